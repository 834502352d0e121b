Imports SolvaVia

''' <summary>
''' Tests the fSelecao search screen that "..." opens. Each test goes through Pesquisa, which writes
''' the block size to the registry, queues the action with AoAbrir and clicks the button. The action
''' therefore runs inside the modal loop and must leave the screen itself, with cmdOK or by picking
''' a person. A screen opened from fSelecao, such as fPickList or the message box, is queued the
''' same way just before the click that opens it. Pessoas reads the person nodes in tree order,
''' grouped under their type nodes.
''' </summary>
Public Class PesquisaTests

    <Fact>
    Public Sub AbreListandoOPrimeiroBlocoPorNumeroEPorNome()
        Using h As New Hospedeiro
            h.Ctl.CR_Inicializa()
            ' The default order is by number. Choosing order 1 sorts by name within each type: the
            ' three people of type 01 first, then CARLA and FABIO of type 02. Leaving with cmdOK
            ' answers False.
            Pesquisa(h, Sub(f)
                            Dim aNumero() As String = Pessoas(f.TWPessoa)
                            Assert.Equal(5, aNumero.Length)
                            Assert.Equal("BRUNO COSTA", aNumero(2))
                            Assert.Equal({"CARLA DIAS", "FABIO NUNES"}, aNumero.Skip(3))
                            f.optOrdem(1).Value = True
                            Assert.Equal({"ANA SILVA", "BRUNO COSTA", "EDUARDO LIMA", "CARLA DIAS", "FABIO NUNES"}, Pessoas(f.TWPessoa))
                            Clica(f.cmdOK)
                        End Sub)
            Assert.Equal({False}, h.Respostas)
        End Using
    End Sub

    <Fact>
    Public Sub CliqueNumaPessoaDevolveAoControle()
        Using h As New Hospedeiro
            h.Ctl.CR_Inicializa()
            ' Clicking a person node closes the screen and hands that person to the control, which
            ' fills the box and the labels.
            Pesquisa(h, Sub(f) ClicaNo(f.TWPessoa, "P026"))
            Assert.Equal({True}, h.Respostas)
            Assert.Equal(6, h.Ctl.CR_oCodPessoa)
            Assert.Equal(104, h.Ctl.CR_oMatricula)
            Assert.Equal("02", h.Ctl.CR_oTpPessoaCodigo)
            Assert.Equal("104", h.Caixa.Text)
            Assert.Equal("FABIO NUNES", h.Rotulo("lblNome"))
        End Using
    End Sub

    <Fact>
    Public Sub PessoaQueSumiuDaListaNaoEDevolvida()
        Using h As New Hospedeiro
            h.Ctl.CR_Inicializa()
            Pesquisa(h, Sub(f)
                            ' While the list is on screen, the person's row gets another code, so
                            ' the click finds nothing. The result is error 128, and the screen
                            ' stays open. The Finally puts the row back before any assertion can
                            ' fail.
                            Executa("UPDATE MATRICULA_EXTERNA SET mteCodPessoa = 60 WHERE mteCodPessoa = 6")
                            Try
                                ClicaNo(f.TWPessoa, "P026")
                            Finally
                                Executa("UPDATE MATRICULA_EXTERNA SET mteCodPessoa = 6 WHERE mteCodPessoa = 60")
                            End Try
                            Assert.Equal(128, MATRBib.PROP.CodErro)
                            Assert.True(f.Visible)
                            Clica(f.cmdOK)
                        End Sub)
            Assert.Equal({False}, h.Respostas)
        End Using
    End Sub

    <Fact>
    Public Sub ProximoBlocoDeUmTipoERestaura()
        Using h As New Hospedeiro
            h.Ctl.CR_Inicializa()
            ' Block size 4 lists four people. Selecting type node T02 enables cmdProxBloco, which
            ' lists the rest of that type. cmdRestaura, with the type node selected again, brings
            ' back the first block.
            Pesquisa(h, Sub(f)
                            Assert.Equal(4, Pessoas(f.TWPessoa).Length)
                            ClicaNo(f.TWPessoa, "T02")
                            Assert.True(f.cmdProxBloco.Enabled)
                            Clica(f.cmdProxBloco)
                            Assert.Equal({"CARLA DIAS", "FABIO NUNES"}, Pessoas(f.TWPessoa))
                            ClicaNo(f.TWPessoa, "T02")
                            Clica(f.cmdRestaura)
                            Assert.Equal(4, Pessoas(f.TWPessoa).Length)
                            Clica(f.cmdOK)
                        End Sub, 4)
        End Using
    End Sub

    <Fact>
    Public Sub TamanhoDoBlocoFicaNoRegistro()
        Using h As New Hospedeiro
            h.Ctl.CR_Inicializa()
            ' The size typed on the screen persists to the next opening. That opening is queued
            ' with AoAbrir and opened by h.Pesquisa, which does not write the registry, so it
            ' shows 2. The action then sets 100 back.
            Pesquisa(h, Sub(f)
                            f.txTamBloco.Text = "2"
                            Clica(f.cmdOK)
                        End Sub)
            Dim sTamanho As String = ""
            AoAbrir(Of fSelecao)(Sub(f)
                                     sTamanho = f.txTamBloco.Text
                                     f.txTamBloco.Text = "100"
                                     Clica(f.cmdOK)
                                 End Sub)
            h.Pesquisa()
            Assert.Equal("2", sTamanho)
        End Using
    End Sub

    <Fact>
    Public Sub SituacaoEBuscasPorNomeCpfENumero()
        Using h As New Hospedeiro
            h.Ctl.CR_Inicializa()
            Dim sTitulo As String = ""
            Pesquisa(h, Sub(f)
                            ' optSelecao(1) lists only DANIEL SILVA, and optSelecao(2) lists all
                            ' six. The name, CPF and number searches each replace the list with
                            ' their matches.
                            f.optSelecao(1).Value = True
                            Assert.Equal({"DANIEL SILVA"}, Pessoas(f.TWPessoa))
                            f.optSelecao(2).Value = True
                            Assert.Equal(6, Pessoas(f.TWPessoa).Length)
                            f.txArgumento.Text = "DANIEL"
                            Clica(f.cmdBuscaNome)
                            Assert.Equal({"DANIEL SILVA"}, Pessoas(f.TWPessoa))
                            f.optArgum(1).Value = True
                            f.txArgumento.Text = "SILVA"
                            Clica(f.cmdBuscaNome)
                            Assert.Equal({"ANA SILVA", "DANIEL SILVA"}, Pessoas(f.TWPessoa))
                            f.chkReduzido.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked
                            f.txArgumento.Text = "EDU"
                            Clica(f.cmdBuscaNome)
                            Assert.Equal({"EDUARDO LIMA"}, Pessoas(f.TWPessoa))
                            f.txeArgumentoCPF.Text = "22222222222"
                            Clica(f.cmdBuscaCPF)
                            Assert.Equal({"BRUNO COSTA"}, Pessoas(f.TWPessoa))
                            f.txMatricula.Text = "102"
                            Clica(f.cmdBuscaMat)
                            Assert.Equal({"CARLA DIAS"}, Pessoas(f.TWPessoa))
                            ' The message box is a Form captioned "Crítica", and reflection reads
                            ' its text from the private field msgbox_text. It is queued before
                            ' Enter on "1x", because the invalid number opens it modally and
                            ' leaves the list unchanged.
                            AoAbrir(Of Form)(Sub(m)
                                                 sTitulo = m.Text & ": " & CStr(m.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(m))
                                                 m.Close()
                                             End Sub, "Crítica")
                            f.txMatricula.Text = "1x"
                            Tecla(f.txMatricula, ChrW(13))
                            Assert.Equal({"CARLA DIAS"}, Pessoas(f.TWPessoa))
                            Clica(f.cmdOK)
                        End Sub)
            Assert.Equal("Crítica: Matricula inválida", sTitulo)
        End Using
    End Sub

    <Fact>
    Public Sub CriteriosFilialTipoCargoLotacaoEDatas()
        Using h As New Hospedeiro
            h.Ctl.CR_Inicializa()
            Pesquisa(h, Sub(f)
                            ' Each criterion is ticked and then applied with cmdBusca, and
                            ' cmdLimpa clears the criteria between groups. Where several people
                            ' match, the names are sorted before comparing, so their order in the
                            ' tree does not matter.
                            f.SSTab1.Tab = 1
                            f.chkFilial.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked
                            f.cbFilial.ListIndex = 2
                            Clica(f.cmdBusca)
                            Assert.Equal({"EDUARDO LIMA", "CARLA DIAS"}, Pessoas(f.TWPessoa))
                            f.chkFilial.Value = VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked
                            f.chkTpPessoa.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked
                            f.cbTpPess.ListIndex = 1
                            Clica(f.cmdBusca)
                            Assert.Equal({"CARLA DIAS", "FABIO NUNES"}, Pessoas(f.TWPessoa))
                            Clica(f.cmdLimpa)
                            f.chkCargo.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked
                            AoAbrir(Of fPickList)(Sub(p)
                                                      Assert.Equal("Seletor - Cargos", p.Text)
                                                      ' The cell arguments are column 1, row 2. Clicking
                                                      ' that cell picks "Gerente", and cmdPlist(0) puts it
                                                      ' in txSelCargo.
                                                      Dispara(p.grSel, "OnCellClick", New DataGridViewCellEventArgs(1, 2))
                                                  End Sub)
                            Clica(f.cmdPlist(0))
                            Assert.Equal("Gerente", f.txSelCargo.Text)
                            Clica(f.cmdBusca)
                            Assert.Equal({"BRUNO COSTA", "EDUARDO LIMA", "FABIO NUNES"}, Pessoas(f.TWPessoa).OrderBy(Function(n) n))
                            f.chkCargo.Value = VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked
                            f.chkLotacao.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked
                            AoAbrir(Of fPickList)(Sub(p) Dispara(p.grSel, "OnCellClick", New DataGridViewCellEventArgs(0, 1)))
                            Clica(f.cmdPlist(1))
                            Assert.Equal("Vendas", f.txSelLotacao.Text)
                            Clica(f.cmdBusca)
                            Assert.Equal({"ANA SILVA", "CARLA DIAS", "FABIO NUNES"}, Pessoas(f.TWPessoa).OrderBy(Function(n) n))
                            Clica(f.cmdLimpa)
                            f.chkAdmissao.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked
                            f.cbRelAdm.ListIndex = 1
                            f.txSelDtAdm.Text = "01012021"
                            Clica(f.cmdBusca)
                            Assert.Equal({"BRUNO COSTA", "CARLA DIAS", "FABIO NUNES"}, Pessoas(f.TWPessoa).OrderBy(Function(n) n))
                            Clica(f.cmdLimpa)
                            f.optSelecao(2).Value = True
                            ' A filter on the dismissal date finds DANIEL SILVA only once
                            ' situation 2 includes everyone.
                            f.chkDemissao.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked
                            f.txSelDtDem.Text = "30/06/2023"
                            Clica(f.cmdBusca)
                            Assert.Equal({"DANIEL SILVA"}, Pessoas(f.TWPessoa))
                            Clica(f.cmdLimpa)
                            Clica(f.cmdBusca)
                            Assert.Equal(6, Pessoas(f.TWPessoa).Length)
                            Clica(f.cmdOK)
                        End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub ProcessoSeletivoListaSeusCandidatosAprovados()
        ' With CST0027 and candidate mode, the screen shows the selection-process frame and lists
        ' the candidates. Picking a process in fPickList narrows the list to GABRIELA ROCHA.
        Executa("UPDATE PARAMETRO_GLOBAL SET parGloConteudoParam = 'CST0027' WHERE parGloNroSequencial = 6")
        Try
            Using h As New Hospedeiro
                h.Ctl.CR_iCandidatoEspecif = 1
                h.Ctl.CR_Inicializa()
                Pesquisa(h, Sub(f)
                                Assert.True(f.frProcSeletivo.Visible)
                                Assert.Equal({"GABRIELA ROCHA", "HELENA MOURA"}, Pessoas(f.TWPessoa))
                                AoAbrir(Of fPickList)(Sub(p) Dispara(p.grSel, "OnCellClick", New DataGridViewCellEventArgs(0, 1)))
                                Clica(f.cmdPlist(3))
                                Assert.Equal("Processo 2024", f.txCdProcesso.Text)
                                Assert.Equal({"GABRIELA ROCHA"}, Pessoas(f.TWPessoa))
                                Clica(f.cmdOK)
                            End Sub)
            End Using
        Finally
            Executa("UPDATE PARAMETRO_GLOBAL SET parGloConteudoParam = '' WHERE parGloNroSequencial = 6")
        End Try
    End Sub

End Class
