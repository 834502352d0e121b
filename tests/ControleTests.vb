Imports SolvaVia

''' <summary>
''' Tests the control's public methods and settings other than the lookup box: choosing a person by
''' code, resetting and ending, access restriction per user, candidate and default-type modes, the
''' frame and selection-screen settings, customisations read from PARAMETRO_GLOBAL, and the layout
''' at several widths. Every test works on the one database built for the run, and tests run one at
''' a time. Any test that changes a database row puts the row back in a Finally block, so later
''' tests find the data as it was loaded.
''' </summary>
Public Class ControleTests

    <Fact>
    Public Sub SetPessoaMostraAPessoaOuRespondeFalso()
        Using h As New Hospedeiro
            h.Ctl.CR_Inicializa()
            ' CR_SetPessoa takes a person code, not a number: code 3 shows number 102, branch 2,
            ' type 02. The unknown code 999 returns False and also raises Resposta False, which
            ' gives {True, False}.
            Assert.True(h.Ctl.CR_SetPessoa(3))
            Assert.Equal("102", h.Caixa.Text)
            Assert.Equal("Filial: 2-Filial Sul", h.Rotulo("lblFilial"))
            Assert.Equal("Tipo: 02-Estagiario", h.Rotulo("lblTpPessoa"))
            Assert.False(h.Ctl.CR_SetPessoa(999))
            Assert.Equal({True, False}, h.Respostas)
        End Using
    End Sub

    <Fact>
    Public Sub ResetEsvaziaTerminaLiberaAteNovaInicializacao()
        Using h As New Hospedeiro
            h.Ctl.CR_Inicializa()
            h.Busca("101")
            h.Ctl.CR_Reset()
            Assert.Equal("", h.Caixa.Text)
            Assert.Equal("", h.Rotulo("lblNome"))
            ' CR_Termina sets MATRBib.PROP to Nothing. After that CR_SetPessoa fails with code 91
            ' until CR_Inicializa runs again.
            h.Ctl.CR_Termina()
            Assert.Null(MATRBib.PROP)
            Assert.False(h.Ctl.CR_SetPessoa(2))
            Assert.Equal(91, h.Ctl.CR_oCodErro)
            Assert.True(h.Ctl.CR_Inicializa())
            Assert.True(h.Ctl.CR_SetPessoa(2))
        End Using
    End Sub

    <Fact>
    Public Sub RestricaoPorFilialEPorFilialELotacao()
        ' Restriction 2 limits this user to branch 2. Number 100, which otherwise needs the
        ' fMatriculas choice, now resolves at once to person 5. Number 101, in branch 1, gives
        ' error 128 and leaves person 5 in place.
        Using h As New Hospedeiro(pUsuario:="RESTRITO", pSupervisor:=1, pRestricao:=2)
            h.Ctl.CR_Inicializa()
            h.Busca("100")
            h.Busca("101")
            Assert.Equal(5, h.Ctl.CR_oCodPessoa)
            Assert.Equal({128}, h.Erros)
        End Using
        ' Restriction 3 also checks the department, as the clause shows. Number 102 resolves to
        ' person 3, and 100 fails with 128.
        Using h As New Hospedeiro(pUsuario:="RESTRITO", pSupervisor:=1, pRestricao:=3)
            h.Ctl.CR_Inicializa()
            Assert.Equal(" AND ((ME.mteNroFilial = %2 AND PFU.pfuCodLotacao = $[L1]))", MATRBib.PROP.StringRestricao)
            h.Busca("102")
            h.Busca("100")
            Assert.Equal(3, h.Ctl.CR_oCodPessoa)
            Assert.Equal({128}, h.Erros)
        End Using
        ' No department granted: no clause, and the lookup runs.
        Using h As New Hospedeiro(pRestricao:=3)
            h.Ctl.CR_Inicializa()
            Assert.Equal("", MATRBib.PROP.StringRestricao)
            h.Busca("101")
            Assert.Equal(2, h.Ctl.CR_oCodPessoa)
        End Using
    End Sub

    <Fact>
    Public Sub CandidatosEVinculoComFolha()
        Using h As New Hospedeiro
            ' CR_iCandidatoEspecif is set before CR_Inicializa. In that mode the box is labelled
            ' "Inscrição" and number 500 finds a candidate.
            h.Ctl.CR_iCandidatoEspecif = 1
            h.Ctl.CR_Inicializa()
            Assert.Equal("Inscrição", h.Rotulo("lblMatrInscricao"))
            h.Busca("500")
            Assert.Equal("GABRIELA ROCHA", h.Ctl.CR_oNomePessoa)
        End Using
        Using h As New Hospedeiro
            ' With default type "02*", number 100 (type 01) fails with 128 and 102 (type 02)
            ' resolves to person 3. The Finally sets the property back before the host is
            ' disposed.
            h.Ctl.CR_iTpPessoaDefault = "02*"
            Try
                h.Ctl.CR_Inicializa()
                h.Busca("100")
                h.Busca("102")
            Finally
                h.Ctl.CR_iTpPessoaDefault = "*"
            End Try
            Assert.Equal({128}, h.Erros)
            Assert.Equal(3, h.Ctl.CR_oCodPessoa)
        End Using
    End Sub

    <Fact>
    Public Sub BloqueadoTituloEModosDaTelaDeSelecao()
        Using h As New Hospedeiro
            ' All these settings are made before CR_Inicializa. The frame shows the title without
            ' its spaces. The search screen opens on tab 1 with branch 0001-Matriz, name order and
            ' the selection frame enabled. Ticking the type box fills the type combo with the
            ' default type 02.
            h.Ctl.CR_iTituloQuadro = " Colaborador "
            h.Ctl.CR_iEspacoMatricula = crEnumEspacoEndMatricula.cr1EEMPorFilial
            h.Ctl.CR_iOrdemDefault = 1
            h.Ctl.CR_iModoSituacao = crEnumUltimaSituacao.cr2UltSitAmbos
            h.Ctl.CR_iTpPessoaDefault = "02"
            h.Ctl.CR_iPermiteSelecao = True
            h.Ctl.CR_Inicializa()
            Assert.Equal("Colaborador", Controle(Of Control)(h.Ctl, "Frame1").Text)
            Pesquisa(h, Sub(f)
                            Assert.Equal("Seleção de Colaboradores", f.Text)
                            Assert.Equal(1, f.SSTab1.Tab)
                            Assert.Equal("0001-Matriz", f.cbFilial.Text)
                            Assert.True(f.optOrdem(1).Value)
                            Assert.True(f.frSelecao.Enabled)
                            Assert.Equal({"ANA SILVA", "BRUNO COSTA", "DANIEL SILVA", "FABIO NUNES"}, Pessoas(f.TWPessoa))
                            f.chkTpPessoa.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked
                            Assert.Equal("02-Estagiario", f.cbTpPess.Text)
                            Clica(f.cmdOK)
                        End Sub)
            ' Setting CR_iBloqueado after initialisation disables the box at once.
            h.Ctl.CR_iBloqueado = True
            Assert.False(h.Caixa.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub CustomizacoesCST0007ECST0049()
        ' Global parameter 6 selects a customisation. CST0007 leaves only type 01 loaded. CST0049
        ' locks the block size at 2, although Pesquisa wrote 100 to the registry, so only two
        ' people are listed.
        Executa("UPDATE PARAMETRO_GLOBAL SET parGloConteudoParam = 'CST0007' WHERE parGloNroSequencial = 6")
        Try
            Using h As New Hospedeiro
                h.Ctl.CR_Inicializa()
                Assert.Equal({"01"}, MATRBib.TPP.Select(Function(t) t.Tipo))
            End Using
            Executa("UPDATE PARAMETRO_GLOBAL SET parGloConteudoParam = 'CST0049' WHERE parGloNroSequencial = 6")
            Using h As New Hospedeiro
                h.Ctl.CR_Inicializa()
                Pesquisa(h, Sub(f)
                                Assert.False(f.txTamBloco.Enabled)
                                Assert.Equal("2", f.txTamBloco.Text)
                                Assert.Equal(2, Pessoas(f.TWPessoa).Length)
                                Clica(f.cmdOK)
                            End Sub)
            End Using
        Finally
            ' Resets parameter 6 even if an assertion failed, because later tests share this
            ' database.
            Executa("UPDATE PARAMETRO_GLOBAL SET parGloConteudoParam = '' WHERE parGloNroSequencial = 6")
        End Try
    End Sub

    <Fact>
    Public Sub LayoutEstreitoELargoMantemOsRotulosNoQuadro()
        Using h As New Hospedeiro
            Dim oQuadro As Control = Controle(Of Control)(h.Ctl, "Frame1")
            Dim fDentro As Action =
                Sub()
                    For Each sNome As String In {"lblFilial", "lblTpPessoa", "lblNome", "txNroMatInscricao", "cmdExecuta"}
                        ' The rectangle at (-Left, -Top) with the control's size is the whole
                        ' control in the frame's coordinates. Each child must lie inside both the
                        ' frame's client area and that rectangle, so it stays visible.
                        Dim oLimite As Rectangle = Rectangle.Intersect(oQuadro.ClientRectangle, New Rectangle(-oQuadro.Left, -oQuadro.Top, h.Ctl.Width, h.Ctl.Height))
                        Assert.True(oLimite.Contains(Controle(Of Control)(h.Ctl, sNome).Bounds), sNome)
                    Next
                End Sub
            fDentro()
            Assert.True(Controle(Of Control)(h.Ctl, "lblTpPessoa").Top > Controle(Of Control)(h.Ctl, "lblFilial").Top)
            ' At 8000 twips the frame is 527 pixels wide and the type label moves up beside the
            ' branch label, where at the starting width it sat below. A width of 12000 is capped
            ' at 10410 twips.
            h.Ctl.WidthTwips = 8000
            Assert.Equal(527, oQuadro.Width)
            fDentro()
            Assert.Equal(Controle(Of Control)(h.Ctl, "lblFilial").Top, Controle(Of Control)(h.Ctl, "lblTpPessoa").Top)
            h.Ctl.WidthTwips = 12000
            Assert.Equal(10410.0!, h.Ctl.WidthTwips)
            fDentro()
        End Using
    End Sub

End Class
