Imports SolvaVia

''' <summary>
''' Tests the direct lookup: each test builds a Hospedeiro and calls CR_Inicializa, then Busca types
''' a number and presses Enter, and the test checks the Resposta events, the CR_o output properties
''' and the label texts. When a lookup opens a modal screen, the test queues the screen's action
''' with AoAbrir before calling Busca, because Busca does not return until that screen closes.
''' </summary>
Public Class BuscaDiretaTests

    <Fact>
    Public Sub NumeroComEnterMostraAPessoa()
        Using h As New Hospedeiro
            h.Ctl.CR_Inicializa()
            h.Busca("101")
            Assert.Equal({True}, h.Respostas)
            Assert.Equal(2, h.Ctl.CR_oCodPessoa)
            Assert.Equal(101, h.Ctl.CR_oMatricula)
            Assert.Equal("BRUNO COSTA", h.Ctl.CR_oNomePessoa)
            Assert.Equal(1S, h.Ctl.CR_oNroFilial)
            Assert.Equal("L2", h.Ctl.CR_oCodLotacao)
            Assert.Equal("Empregado", h.Ctl.CR_oTpPessoaDenom)
            Assert.Equal("Filial: 1-Matriz", h.Rotulo("lblFilial"))
            Assert.Equal("Tipo: 01-Empregado", h.Rotulo("lblTpPessoa"))
            Assert.Equal("BRUNO COSTA", h.Rotulo("lblNome"))
        End Using
    End Sub

    <Fact>
    Public Sub NumeroEmDuasFiliaisEscolheEmFMatriculas()
        Using h As New Hospedeiro
            h.Ctl.CR_Inicializa()
            Dim aVistos() As String = Nothing
            ' Number 100 has a row in two branches, so the lookup opens fMatriculas instead of
            ' answering. Clicking node P015 picks the person from branch 2, as the assertions
            ' below expect.
            AoAbrir(Of fMatriculas)(Sub(f)
                                        aVistos = Pessoas(f.TWPessoa)
                                        Assert.NotNull(No(f.TWPessoa, "T012"))
                                        ClicaNo(f.TWPessoa, "P015")
                                    End Sub)
            h.Busca("100")
            ' Any assertion that failed inside the dialog is thrown here, so it fails this test.
            VerificaDialogos()
            Assert.Equal({"ANA SILVA", "EDUARDO LIMA"}, aVistos)
            Assert.Equal({True}, h.Respostas)
            Assert.Equal(5, h.Ctl.CR_oCodPessoa)
            Assert.Equal(2S, h.Ctl.CR_oNroFilial)
            Assert.Equal("100", h.Caixa.Text)
            Assert.Equal("Filial: 2-Filial Sul", h.Rotulo("lblFilial"))
        End Using
    End Sub

    <Fact>
    Public Sub SemPessoaOuTextoNaoNumericoLevantaErro()
        Using h As New Hospedeiro
            h.Ctl.CR_Inicializa()
            h.Busca("999")
            h.Busca("abc")
            ' Each lookup adds one error, in order: the unknown number 999 gives 128 of the
            ' internal type, and the text "abc" gives 13 of the system type. Neither one raises
            ' Resposta.
            Assert.Equal({128, 13}, h.Erros)
            Assert.Equal({CShort(CRLib80.crEnumTipoErro.cr1Interno), CShort(CRLib80.crEnumTipoErro.cr0Sistema)}, h.TiposErro)
            Assert.Empty(h.Respostas)
        End Using
    End Sub

    <Fact>
    Public Sub ValidaAntesCanceladoDevolveONumeroAnterior()
        Using h As New Hospedeiro
            h.Ctl.CR_Inicializa()
            h.Busca("101")
            h.Cancela = True
            ' With Cancela set, the ValidaAntes handler cancels the change, so the box goes back
            ' to 101 and the later Busca cannot replace person 2.
            h.Caixa.Text = "102"
            Assert.Equal("101", h.Caixa.Text)
            h.Busca("102")
            Assert.Equal(2, h.Ctl.CR_oCodPessoa)
        End Using
    End Sub

    <Fact>
    Public Sub CaixaVaziaLimpaOsRotulosEResponde()
        Using h As New Hospedeiro
            h.Ctl.CR_Inicializa()
            h.Busca("101")
            ' Emptying the box, without pressing Enter, raises Resposta False and blanks the
            ' labels.
            h.Caixa.Text = ""
            Assert.Equal({True, False}, h.Respostas)
            Assert.Equal("", h.Rotulo("lblNome"))
            Assert.Equal("", h.Rotulo("lblFilial"))
        End Using
    End Sub

End Class
