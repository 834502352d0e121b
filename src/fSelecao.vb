' Lets the user pick one person from a tree of people grouped by person type, filtered by branch,
' type, job, location, admission and dismissal dates and last situation. The search can run in
' blocks, by name, by CPF, by registration number or by selection process. Event handlers store
' the criteria in the mvar fields and in MATRBib.PROP. sMontaLista or sMontaListaInd then hand
' them to MATRBib.oMatr and fill TWPessoa from the rows it returns. Clicking a person node copies
' that person into PROP and unloads the form with Retorno 0; errors leave Retorno 1 and cmdOK
' leaves 2. The TPP table keeps each type's first and last listed key, and mvarMaxArg keeps the
' last one, so the next block can go on from there.
Option Strict Off
Option Explicit On
Friend Class fSelecao
	Inherits VBLibrary.VB6Form
    ''' <summary>
    ''' Rows per block passed to MontaSetMat; it comes from the registry or, for one customer code,
    ''' from MATRBib.RegPorBloco, and txTamBloco updates it.
    ''' </summary>
    Dim mvarTamBloco As Short
    Dim mvarTipoBusca As Short
    Dim mvarFilialNro As Short
    Dim mvarCodPessoa As Integer
    ''' <summary>
    ''' Type of the last clicked type or person node; together with a non-empty mvarArgumento it
    ''' limits the next block to that type.
    ''' </summary>
    Dim mvarTipoPessoa As String = ""
    Dim mvarCodAgrupMatr As String = ""
    ''' <summary>
    ''' Key the next block starts from; empty means the list starts from the beginning.
    ''' </summary>
    Dim mvarArgumento As String = ""
    ''' <summary>
    ''' Wildcard that the name search and the name-ordered next block put after or around the text.
    ''' </summary>
    Dim mvarCuringa As String = ""
    Dim mvarArgIni As String = ""
    Dim mvarArgFim As String = ""
    Dim mvarModoSit As String = ""
    ''' <summary>
    ''' Code chosen in the pick list; unchecking chkCargo empties it along with its text box, and
    ''' sMontaLista sends it as CodCargo.
    ''' </summary>
    Dim mvarCodCargo As String = ""
    Dim mvarCodLotac As String = ""
    ''' <summary>
    ''' Comparison operator for the admission date, set from cbRelAdm's list index; it is emptied
    ''' when chkAdmissao is unchecked.
    ''' </summary>
    Dim mvarRelAdm As String = ""
    Dim mvarRelDem As String = ""
    ''' <summary>
    ''' Search mode read by sMontaLista: 0 block, 1 name, 2 CPF, 3 selection process.
    ''' </summary>
    Dim mvarModoBusca As Short
    ''' <summary>
    ''' True only after a block search, so that clicking a type node enables the next-block and
    ''' restore buttons.
    ''' </summary>
    Dim mvarOperBloco As Boolean
    ''' <summary>
    ''' Key of the last row listed by sMontaLista, taken as the start of the next block.
    ''' </summary>
    Dim mvarMaxArg As String = ""
    ''' <summary>
    ''' chkReduzido's value for name searches, 0 otherwise, passed to MontaSetMat.
    ''' </summary>
    Dim mvarNomeReduz As Short
    ''' <summary>
    ''' True while Form_Load runs, so option clicks during loading don't start a search.
    ''' </summary>
    Dim mvarLoading As Boolean
    Dim mvarNoResize As Boolean
    ''' <summary>
    ''' Set in Form_Load so that the first Activate runs the initial block search once.
    ''' </summary>
    Dim mvarStart As Boolean
    Dim mvarCodProcSeletivo As String = ""
	
	
	''' <summary>
	''' Walks TPP for the entry of pTpPes and returns its first key when pModo is 0, otherwise its
	''' last key; a runtime error returns "".
	''' </summary>
	Private Function fBuscaArgBloco(ByVal pTpPes As String, ByVal pModo As Short) As String
		Dim varI As Short
		On Error GoTo TrataErro
		
		For varI = 0 To VBLibrary.VB6ArrayMethods.UBound6(TPP, 1)
			If TPP(varI).Tipo = pTpPes Then
				If pModo = 0 Then
					fBuscaArgBloco = TPP(varI).ArgInicial
				Else
					fBuscaArgBloco = TPP(varI).ArgFinal
				End If
				Exit For
			End If
		Next varI
		Exit Function
TrataErro: 
		fBuscaArgBloco = ""
		Exit Function
	End Function
	
	''' <summary>
	''' pTamanho below 1 reads the block size from the registry; a positive pTamanho is written
	''' there and returned.
	''' </summary>
	Private Function fTamanhoBloco(ByVal pTamanho As Short) As Short
		Dim sValor As String
		Dim lTamanho As Short
		
		On Error GoTo TrataErro
		sValor = ""
		With MATRBib.oReg
			.CR_HKEY = CRRegMgr80.crEnumTipoHKEY.CR_HKEY_LOCAL_MACHINE
			.CR_PermanentKey = "SOFTWARE"
			.CR_SubKey = "Humanus\8.0"
			' Reading falls back to 100 when the value is not numeric or is below 1: "250" gives
			' 250, while "0" or "abc" gives 100.
			If pTamanho < 1 Then
				sValor = .CR_LeValor("Opcoes", "TamBlocoBusca")
				If Not VBLibrary.VB6Methods.IsNumeric6(sValor) Then
					lTamanho = 100
				Else
					lTamanho = CShort(sValor)
					If lTamanho < 1 Then
						lTamanho = 100
					End If
				End If
				fTamanhoBloco = lTamanho
			Else
				sValor = CStr(pTamanho)
                .CR_GravaValor("Opcoes", "TamBlocoBusca", sValor)
				fTamanhoBloco = pTamanho
			End If
		End With 
		Exit Function
TrataErro: 
		' Any runtime error, such as a registry failure or a stored number too large for a Short,
		' yields 100.
		fTamanhoBloco = 100
	End Function
	
	''' <summary>
	''' Stores pArgum as the first key (pModo 0) or last key (otherwise) of pTpPes in TPP; an
	''' unknown type changes nothing.
	''' </summary>
	Private Sub sSetArgBloco(ByVal pTpPes As String, ByVal pModo As Short, ByVal pArgum As String)
		Dim varI As Short
		
		On Error Resume Next
		For varI = 0 To VBLibrary.VB6ArrayMethods.UBound6(TPP, 1)
			If TPP(varI).Tipo = pTpPes Then
				If pModo = 0 Then
					TPP(varI).ArgInicial = pArgum
				Else
					TPP(varI).ArgFinal = pArgum
				End If
				Exit For
			End If
		Next varI
	End Sub
	
	Private Sub cbFilial_Click() Handles cbFilial.Click
		
		On Error Resume Next
		' "TODAS" means all branches and is stored as 0, the value sIniciaArvore shows as the
		' whole company.
		If cbFilial.Text = "TODAS" Then
            MATRBib.PROP.FilialNro = 0
		Else
             ' Entries are built as "0003-Name", so the text before the dash is read as the branch
             ' number: "0003-Name" gives 3.
             MATRBib.PROP.FilialNro = Val(Strings.Left(cbFilial.Text, InStr(cbFilial.Text, "-") - 1))
		End If
	End Sub
	
	Private Sub cbRelAdm_Click() Handles cbRelAdm.Click
		' The indexes follow the order of the items added in Form_Load: igual, maior, menor, maior
		' ou igual, menor ou igual, diferente.
		Select Case cbRelAdm.ListIndex
			Case 0
				mvarRelAdm = "="
			Case 1
				mvarRelAdm = ">"
			Case 2
				mvarRelAdm = "<"
			Case 3
				mvarRelAdm = ">="
			Case 4
				mvarRelAdm = "<="
			Case 5
				mvarRelAdm = "<>"
		End Select
	End Sub
	
	Private Sub cbRelDem_Click() Handles cbRelDem.Click
		' Same mapping as cbRelAdm_Click, for the dismissal date.
		Select Case cbRelDem.ListIndex
			Case 0
				mvarRelDem = "="
			Case 1
				mvarRelDem = ">"
			Case 2
				mvarRelDem = "<"
			Case 3
				mvarRelDem = ">="
			Case 4
				mvarRelDem = "<="
			Case 5
				mvarRelDem = "<>"
		End Select
	End Sub
	
	Private Sub cbTpPess_Click() Handles cbTpPess.Click
		Dim vidxAux As Short
		
		On Error Resume Next
		' ItemData holds the TPP index set in Form_Load, so the chosen entry is read from TPP
		' without depending on the combo's position.
		vidxAux = cbTpPess.ItemData(cbTpPess.ListIndex)
		
		With MATRBib.PROP
			.TipoPessoaCodigo = TPP(vidxAux).Tipo
			.TipoPessoaDenom = TPP(vidxAux).Denom
			.TipoPessoaCadastro = TPP(vidxAux).Cadastro
			.TipoPessoaFisJur = TPP(vidxAux).FisJur
			.CodAgrupMatricula = TPP(vidxAux).CodAgrup
		End With 
	End Sub
	
	Private Sub chkAdmissao_Click() Handles chkAdmissao.Click
		' Unchecking clears the operator and the date, so sMontaLista sends both empty; checking
		' starts with the first operator, igual.
		If chkAdmissao.Value = VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked Then
			cbRelAdm.Enabled = False
			cbRelAdm.ListIndex = -1
			txSelDtAdm.Enabled = False
			txSelDtAdm.Text = ""
			mvarRelAdm = ""
		Else
			cbRelAdm.ListIndex = 0
			cbRelAdm.Enabled = True
			txSelDtAdm.Enabled = True
		End If
	End Sub
	
	Private Sub chkCargo_Click() Handles chkCargo.Click
		If chkCargo.Value = VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked Then
			cmdPlist(0).Enabled = False
			txSelCargo.Text = ""
			mvarCodCargo = ""
		Else
			cmdPlist(0).Enabled = True
		End If
	End Sub
	
	Private Sub chkDemissao_Click() Handles chkDemissao.Click
		If chkDemissao.Value = VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked Then
			cbRelDem.Enabled = False
			cbRelDem.ListIndex = -1
			txSelDtDem.Enabled = False
			txSelDtDem.Text = ""
			mvarRelDem = ""
		Else
			cbRelDem.Enabled = True
			cbRelDem.ListIndex = 0
			txSelDtDem.Enabled = True
		End If
	End Sub
	
	Private Sub chkFilial_Click() Handles chkFilial.Click
		' Unchecking goes back to branch 0, the whole company.
		If chkFilial.Value = VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked Then
			cbFilial.ListIndex = -1
			cbFilial.Enabled = False
            MATRBib.PROP.FilialNro = 0
		Else
			cbFilial.ListIndex = 0
			cbFilial.Enabled = True
		End If
	End Sub
	
	Private Sub chkLotacao_Click() Handles chkLotacao.Click
		If chkLotacao.Value = VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked Then
			cmdPlist(1).Enabled = False
			txSelLotacao.Text = ""
			mvarCodLotac = ""
		Else
			cmdPlist(1).Enabled = True
		End If
	End Sub
	
	Private Sub chkTpPessoa_Click() Handles chkTpPessoa.Click
		
		On Error Resume Next
		If chkTpPessoa.Value = VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked Then
			cbTpPess.ListIndex = -1
			cbTpPess.Enabled = False
            MATRBib.PROP.TipoPessoaCodigo = ""
		Else
            ' Rechecking restores the default type index that Form_Load found in TPP.
            cbTpPess.ListIndex = MATRBib.PROP.TipoPessoaDefaultIdx
			cbTpPess.Enabled = True
		End If
	End Sub
	
	''' <summary>
	''' Starts a block search from the first key; mvarOperBloco lets a clicked type node enable
	''' paging.
	''' </summary>
	Private Sub cmdBusca_Click() Handles cmdBusca.Click
		mvarModoBusca = 0
		mvarArgumento = ""
		mvarOperBloco = True
		sMontaLista()
	End Sub
	
	Private Sub cmdBuscaCPF_Click() Handles cmdBuscaCPF.Click
		
		On Error Resume Next
		mvarModoBusca = 2
		mvarOperBloco = False
		sMontaLista()
	End Sub
	
	Private Sub cmdBuscaMat_Click() Handles cmdBuscaMat.Click
		
		On Error Resume Next
		
        ' The number is validated before sMontaListaInd converts it with CInt.
        If Not MATRBib.oDll.CR_fValidaMatricula(txMatricula.Text) Then
            VBLibrary.VB6Methods.MsgBox6("Matricula inválida", MsgBoxStyle.Critical, "Crítica")
            Exit Sub
        End If

		mvarOperBloco = False
        sMontaListaInd()
	End Sub
	
	Private Sub cmdBuscaNome_Click() Handles cmdBuscaNome.Click
		
		On Error Resume Next
		mvarModoBusca = 1
		mvarOperBloco = False
		sMontaLista()
	End Sub
	
	Private Sub cmdLimpa_Click() Handles cmdLimpa.Click
		sLimpaCriterios()
	End Sub
	
	Private Sub cmdOK_Click() Handles cmdOK.Click
        ' Retorno 2 reports that no person was chosen; the form is unloaded from code, so
        ' Form_QueryUnload keeps this value.
        MATRBib.PROP.Retorno = 2
		VBLibrary.VB6Methods.Unload6(Me)
	End Sub

	
	''' <summary>
	''' Index 0 chooses a job, 1 a location, and other values a selection process. PLModoOperacao
	''' tells fPickList which to list, and the old value is cleared before the pick list is shown
	''' modally. Afterward PROP.Retorno 0 carries the chosen code and description, and 1 carries an
	''' error to show. The tab control stays disabled while the pick list is open.
	''' </summary>
	Private Sub cmdPlist_Click(ByRef Index As Short)
		
		On Error Resume Next
        MATRBib.PROP.PLModoOperacao = Index
		
		SSTab1.Enabled = False
		
		If Index = 0 Then
			mvarCodCargo = ""
			txSelCargo.Text = ""
		ElseIf Index = 1 Then 
			mvarCodLotac = ""
			txSelLotacao.Text = ""
		Else
			mvarCodProcSeletivo = ""
			txCdProcesso.Text = ""
		End If
		My.Forms.fPickList.Show(1, Nothing)
		
		If MATRBib.PROP.Retorno = 0 Then
			If Index = 0 Then
				mvarCodCargo = MATRBib.PROP.PLCodRetorno
				txSelCargo.Text = MATRBib.PROP.PLDescricao
			ElseIf Index = 1 Then 
				mvarCodLotac = MATRBib.PROP.PLCodRetorno
				txSelLotacao.Text = MATRBib.PROP.PLDescricao
			ElseIf Index = 3 Then 
				mvarCodProcSeletivo = MATRBib.PROP.PLCodRetorno
				txCdProcesso.Text = MATRBib.PROP.PLDescricao
				' Picking a selection process searches by it at once.
				mvarModoBusca = 3
				mvarOperBloco = False
				sMontaLista()
			End If
		ElseIf MATRBib.PROP.Retorno = 1 Then 
			VBLibrary.VB6Methods.MsgBox6(CStr(MATRBib.PROP.CodErro) & "-" & MATRBib.PROP.MsgErro, MsgBoxStyle.Critical, "Seleção")
		End If
		
		SSTab1.Enabled = True
	End Sub
	
	Private Sub cmdProxBloco_Click() Handles cmdProxBloco.Click
		
		' The next block goes on from the last key listed. In name order the key becomes a pattern
		' like the name search: "SILVA" gives "SILVA%" for starting-with, or "%SILVA%" otherwise;
		' in number order it is used as is.
		mvarArgIni = mvarMaxArg
		mvarArgumento = mvarMaxArg
		
		If mvarArgIni <> "" And optOrdem(1).Value Then
			If optArgum(0).Value Then
				mvarArgumento = mvarArgIni & mvarCuringa
			Else
				mvarArgumento = mvarCuringa & mvarArgIni & mvarCuringa
			End If
		End If
		sMontaLista()
	End Sub
	
	Private Sub cmdRestaura_Click() Handles cmdRestaura.Click

        Me.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
		' With the argument empty, sMontaLista ignores mvarTipoPessoa and lists the first block
		' again for the type in PROP.
		mvarArgumento = ""
		TWPessoa.Nodes.Clear()
		cmdBusca_Click()

        Me.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
	End Sub
	
	
	
	''' <summary>
	''' Lists in TWPessoa the people that the screen asks for: mvarModoBusca 0 a block (the next block of
	''' mvarTipoPessoa when mvarArgumento holds the key to go on from), 1 by name, 2 by CPF and 3 by
	''' selection process. No row leaves the root alone; an error closes the form with PROP.Retorno 1.
	''' </summary>
	Private Sub sMontaLista()
		
		Dim oNode As VBLibrary.VB6Node
		Dim oNodeP As VBLibrary.VB6Node
		Dim sTpPess As String
		Dim sArgumento As String
		Dim sChave As String
		Dim sTipos As String
		Dim sSituacao As String
		
		On Error GoTo TrataErro
		
		sTpPess = ""
		sArgumento = ""
		sChave = ""
		sTipos = ""
		sSituacao = ""
		
		Me.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
		
		sIniciaArvore()
		
		' The argument of each mode: the block's key, the name with the wildcard after it (starting
		' with) or around it (anywhere), the CPF, or the selection process.
		mvarNomeReduz = 0
		If mvarModoBusca = 0 Then
			sArgumento = mvarArgumento
		ElseIf mvarModoBusca = 1 Then
			If optArgum(0).Value Then
				sArgumento = txArgumento.Text & mvarCuringa
			Else
				sArgumento = mvarCuringa & txArgumento.Text & mvarCuringa
			End If
			' Name searches only pass the reduced-name flag; the other modes keep 0.
			mvarNomeReduz = chkReduzido.Value
		ElseIf mvarModoBusca = 2 Then
			sArgumento = txeArgumentoCPF.Text
		Else
			sArgumento = mvarCodProcSeletivo
		End If
		
		With MATRBib.oMatr
			.CodEmpresa = MATRBib.PROP.CodigoEmpresa
			.NroFilial = MATRBib.PROP.FilialNro
			' The next block goes on with the type whose node was clicked.
			If mvarModoBusca = 0 And mvarArgumento <> "" And mvarTipoPessoa <> "" Then
				.TipoPessoa = mvarTipoPessoa
			Else
				.TipoPessoa = MATRBib.PROP.TipoPessoaCodigo
			End If
			.Candidato = MATRBib.PROP.Candidato
			.SetUltSit = MATRBib.PROP.ModoSituacao
			.CodCargo = mvarCodCargo
			.CodLotacao = mvarCodLotac
			.RelDtAdm = mvarRelAdm
			.DataAdmissao = txSelDtAdm.Text
			.RelDtDem = mvarRelDem
			.DataDemissao = txSelDtDem.Text
			' 1 orders by name and 0 by number, matching the key chosen for each row.
			.OrdemSet = If(optOrdem(1).Value, 1, 0)
			.FixTipoFisJur = MATRBib.PROP.FixTipoDePessoa
			.FixTipoCadastro = MATRBib.PROP.FixTipoCadastro
			.StringRestricao = MATRBib.PROP.StringRestricao
			' MontaSetMat opens the result set. Retorno 2 is an error, and 0 means a row is
			' current; LeProximo moves to the next row until Retorno stops being 0.
			.MontaSetMat(mvarTamBloco, sArgumento, mvarModoBusca, mvarNomeReduz)
			
			If .Retorno = 2 Then
				MATRBib.PROP.CodErro = .CodErro
				MATRBib.PROP.MsgErro = .MsgErro
				MATRBib.PROP.TipoErro = .TipoErro
				
				GoTo SaiErro
			End If
			Do While .Retorno = 0
				sTpPess = .TipoPessoa
				' The key of the row in the order of the list: the next block goes on from the
				' last one, and each type keeps its first and last.
				If optOrdem(1).Value Then
					sChave = .NomeExtenso
				Else
					sChave = CStr(.NroMatrExterno)
				End If
				' The rows come ordered by number or by name, not by type, so a type's node is
				' added the first time the type comes.
				If InStr(sTipos, "|" & sTpPess & "|") = 0 Then
					sTipos = sTipos & "|" & sTpPess & "|"
					oNodeP = TWPessoa.Nodes.Add("Root", VBLibrary.MSComctlLib.TreeRelationshipConstants.tvwChild, "T" & sTpPess, .TipoPessoa & "-" & .TipoPessoaDenominacao, 0, 0)
					oNodeP.Tag = sTpPess
					oNodeP.Image = 4
					' The first key of a type is stored once; the last key is overwritten on every
					' row. With rows A 10, B 11 and A 12, A keeps 10 and 12, B keeps 11 and 11,
					' and mvarMaxArg ends as 12.
					sSetArgBloco(sTpPess, 0, sChave)
				End If
				sSetArgBloco(sTpPess, 1, sChave)
				mvarMaxArg = sChave
				If MATRBib.PROP.Candidato = 0 Then
					' For non-candidates, last situation "3" is labelled "Dem -" and any other
					' value "Ativ -"; candidate rows get no prefix.
					If .UltSituacao <> "3" Then
						sSituacao = "Ativ -"
					Else
						sSituacao = "Dem -"
					End If
				Else
					sSituacao = ""
				End If
				' Keys start with "T" for type nodes and "P" for person nodes, which is how
				' TWPessoa_NodeClick tells them apart; the Tag keeps CodPessoa for BuscaPessoa.
				oNode = TWPessoa.Nodes.Add("T" & sTpPess, VBLibrary.MSComctlLib.TreeRelationshipConstants.tvwChild, "P" & sTpPess & CStr(.CodPessoa), sSituacao & "(" & CStr(.NroMatrExterno) & ")-" & .NomeExtenso, 0, 0)
				oNode.Tag = CStr(.CodPessoa)
				oNode.Image = 1
				oNode.Expanded = True
				.LeProximo()
				' DoEvents lets the form repaint and respond while a long block is listed.
				VBLibrary.VB6Methods.DoEvents6()
			Loop
		End With
		MATRBib.PROP.Retorno = 0
		
		Me.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
		
		Exit Sub
		
' Runtime errors are stored as system errors and then fall into SaiErro, so every failure closes
' the form with Retorno 1.
TrataErro: 
		MATRBib.PROP.CodErro = Err.Number
		MATRBib.PROP.MsgErro = Err.Description
		MATRBib.PROP.TipoErro = crEnumTipoErro.cr0Sistema
SaiErro: 
		MATRBib.PROP.Retorno = 1
		Me.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
		VBLibrary.VB6Methods.Unload6(Me)
		
	End Sub
	
	''' <summary>
	''' Empties TWPessoa and adds its root: the company or the chosen branch.
	''' </summary>
	Private Sub sIniciaArvore()
		Dim oNode As VBLibrary.VB6Node
		
        TWPessoa.Nodes.Clear()
        TWPessoa.Style = VBLibrary.MSComctlLib.TreeStyleConstants.tvwTreelinesPlusMinusPictureText
		TWPessoa.Indentation = 2
		TWPessoa.LabelEdit = VBLibrary.MSComctlLib.LabelEditConstants.tvwManual
		' The root's key "Root" is the parent of every type node. Its text names candidates or
		' collaborators and the branch, with the number padded by "000#": branch 3 shows "Filial
		' 0003".
		oNode = TWPessoa.Nodes.Add(Nothing, 2, "Root", If(MATRBib.PROP.Candidato = 1, "Candidatos", "Colaboradores") & If(MATRBib.PROP.FilialNro = 0, " - Empresa", " - Filial " & VBLibrary.VB6Methods.Format6(MATRBib.PROP.FilialNro, "000#", 0, 0)), 0, 0)
		
		oNode.Image = 3
		oNode.Expanded = True
	End Sub
	
	''' <summary>
	''' Lists the people matching the number typed in txMatricula, grouped under type nodes like
	''' sMontaLista, with no block keys stored and no paging.
	''' </summary>
	Private Sub sMontaListaInd()
		
		Dim oNode As VBLibrary.VB6Node
		Dim oNodeP As VBLibrary.VB6Node
		Dim sTpPess As String
		Dim sTpPessAnt As String
		Dim sSituacao As String
		
		On Error GoTo TrataErro
		
		sTpPess = ""
		sTpPessAnt = ""
		sSituacao = ""
		
		
		
		Me.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
        
		sIniciaArvore()
		
        With MATRBib.oMatr
			.CodEmpresa = MATRBib.PROP.CodigoEmpresa
			.NroFilial = MATRBib.PROP.FilialNro
			.TipoPessoa = MATRBib.PROP.TipoPessoaCodigo
			.Candidato = MATRBib.PROP.Candidato
			.SetUltSit = MATRBib.PROP.ModoSituacao
			' Retorno 1 after MontaSetInd, when nothing is found, is reported as internal error
			' 128 with an empty message, and the form closes.
			.MontaSetInd(CInt(txMatricula.Text))
			
			If .Retorno = 1 Then
				MATRBib.PROP.CodErro = 128
				MATRBib.PROP.MsgErro = ""
                MATRBib.PROP.TipoErro = crEnumTipoErro.cr1Interno
				
				GoTo SaiErro
			ElseIf .Retorno = 2 Then 
                MATRBib.PROP.CodErro = .CodErro
				MATRBib.PROP.MsgErro = .MsgErro
				MATRBib.PROP.TipoErro = .TipoErro
				
				GoTo SaiErro
			End If
			sTpPessAnt = ""
			Do While .Retorno = 0
				sTpPess = .TipoPessoa
				' A type node is added whenever a row's type differs from the previous row's.
				If sTpPessAnt <> sTpPess Then
					oNodeP = TWPessoa.Nodes.Add("Root", VBLibrary.MSComctlLib.TreeRelationshipConstants.tvwChild, "T" & sTpPess, .TipoPessoa & "-" & .TipoPessoaDenominacao, 0, 0)
					oNodeP.Tag = sTpPess
					oNodeP.Image = 4
					sTpPessAnt = sTpPess
				End If
                If MATRBib.PROP.Candidato = 0 Then
					If .UltSituacao <> "3" Then
						sSituacao = "Ativ -"
					Else
						sSituacao = "Dem -"
					End If
				Else
					sSituacao = ""
				End If
				oNode = TWPessoa.Nodes.Add("T" & sTpPess, VBLibrary.MSComctlLib.TreeRelationshipConstants.tvwChild, "P" & sTpPess & CStr(.CodPessoa), sSituacao & "(" & CStr(.NroMatrExterno) & ")-" & .NomeExtenso, 0, 0)
				oNode.Tag = CStr(.CodPessoa)
				oNode.Image = 1
				oNode.Expanded = True
				.LeProximo()
				VBLibrary.VB6Methods.DoEvents6()
			Loop 
		End With 
		MATRBib.PROP.Retorno = 0
		
		Me.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
		
		Exit Sub
		
TrataErro: 
		MATRBib.PROP.CodErro = Err.Number
		MATRBib.PROP.MsgErro = Err.Description
		MATRBib.PROP.TipoErro = crEnumTipoErro.cr0Sistema
SaiErro: 
		MATRBib.PROP.Retorno = 1
		Me.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
		VBLibrary.VB6Methods.Unload6(Me)
		
		
	End Sub
	
	Private Sub Form_Activate() Handles MyBase.Activate
		' Activate can fire each time the form gains focus; the flag limits the automatic search
		' to the first time.
		If mvarStart Then
			mvarStart = False
			cmdBusca_Click()
		End If
	End Sub
	
	Private Sub Form_Load() Handles MyBase.Load

		On Error Resume Next
        ' For customer code CST0049 the block size can't be edited and comes from
        ' MATRBib.RegPorBloco instead of the registry.
        If Trim(MATRBib.sCodCust) = "CST0049" Then txTamBloco.Enabled = False
        If (MATRBib.sCodCust = "CST0027" Or MATRBib.sCodCust = "CST9999") And MATRBib.PROP.Candidato = 1 Then
            frProcSeletivo.Visible = True
        Else
            frProcSeletivo.Visible = False
        End If

		' Centres the form vertically and places it near the right edge of the screen, 240 twips
		' in.
		Me.Top = (VisualBasic6_Support.Screen6.Height - Me.Height) / 2
		Me.Left = VisualBasic6_Support.Screen6.Width - (Me.Width + 240)
		SSTab1.Tab = 0
		frBusca.Enabled = False
		mvarLoading = True
		mvarNoResize = False
		mvarStart = True
        optSelecao(MATRBib.PROP.ModoSituacao).Value = True

        ' Candidato selects the wording: 1 candidates, with the second tab and the selection frame
        ' disabled; 0, 2 and 3 use registration-number wording.
        If MATRBib.PROP.Candidato = 1 Then
            MATRBib.PROP.PermiteSelecao = False
			Me.Caption = "Seleção de Candidatos"
			lblTituloEEM.Caption = "Numeração de Inscrição"
			optOrdem(0).Caption = "pela Inscrição"
			lblPessoaID.Caption = "Inscrição"
			SSTab1.TabEnabled(1) = False
        ElseIf MATRBib.PROP.Candidato = 0 Then
			Me.Caption = "Seleção de Colaboradores"
			lblTituloEEM.Caption = "Numeração de Matrícula"
			optOrdem(0).Caption = "pela Matrícula"
			lblPessoaID.Caption = "Matrícula"
			SSTab1.TabEnabled(1) = True
        ElseIf MATRBib.PROP.Candidato = 2 Then
			Me.Caption = "Seleção de Aprovações"
			lblTituloEEM.Caption = "Numeração de Matrícula"
			optOrdem(0).Caption = "pela Matrícula"
			lblPessoaID.Caption = "Matrícula"
			SSTab1.TabEnabled(1) = True
        ElseIf MATRBib.PROP.Candidato = 3 Then
			Me.Caption = "Seleção de Reprovados"
			lblTituloEEM.Caption = "Numeração de Matrícula"
			optOrdem(0).Caption = "pela Matrícula"
			lblPessoaID.Caption = "Matrícula"
			SSTab1.TabEnabled(1) = True
		End If
		
        If MATRBib.PROP.PermiteSelecao = False Then
			frSelecao.Enabled = False
		End If
		Dim iEEM As Short
        ' "TODAS" is offered only when numbering is per company and the user is not a supervisor.
        If MATRBib.PROP.EEM = 0 Then
			lblEspMatr.Caption = "por Empresa"
			iEEM = 1
		Else
			lblEspMatr.Caption = "por Filial"
			iEEM = 0
		End If
		If iEEM = 1 And MATRBib.PROP.UsrSupervisor = 0 Then
			cbFilial.AddItem("TODAS", - 1)
		End If
		Dim x As Short
        For x = 0 To VBLibrary.VB6ArrayMethods.UBound6(MATRBib.FIL, 1)
			cbFilial.AddItem(VBLibrary.VB6Methods.Format6(MATRBib.FIL(x).numero, "000#", 0, 0) & "-" & MATRBib.FIL(x).Nome, - 1)
		Next 
		chkFilial.Value = VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked
		For x = 0 To VBLibrary.VB6ArrayMethods.UBound6(MATRBib.TPP, 1)
			cbTpPess.AddItem(MATRBib.TPP(x).Tipo & "-" & MATRBib.TPP(x).Denom, - 1)
            ' Stores the TPP index in ItemData, which cbTpPess_Click uses to find the entry.
            cbTpPess.ItemData(cbTpPess.NewIndex) = x
            If MATRBib.TPP(x).Tipo = MATRBib.PROP.TipoPessoaDefault Then
                MATRBib.PROP.TipoPessoaDefaultIdx = x
			End If
		Next 
		chkTpPessoa.Value = VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked
        optOrdem(MATRBib.PROP.OrdemDefault).Value = True

        If Trim(MATRBib.sCodCust) = "CST0049" Then
            mvarTamBloco = MATRBib.RegPorBloco
        Else
            mvarTamBloco = fTamanhoBloco(0)
        End If
		txTamBloco.Text = CStr(mvarTamBloco)
		
		frBusca.Enabled = True
		
        ' mvarCuringa is the wildcard for name patterns.
        If MATRBib.giDBClasse = 0 Then
			mvarCuringa = "%"
		Else
			mvarCuringa = "%"
		End If
		
		cbRelAdm.AddItem("igual", - 1)
		cbRelAdm.AddItem("maior", - 1)
		cbRelAdm.AddItem("menor", - 1)
		cbRelAdm.AddItem("maior ou igual", - 1)
		cbRelAdm.AddItem("menor ou igual", - 1)
		cbRelAdm.AddItem("diferente", - 1)
		
		cbRelDem.AddItem("igual", - 1)
		cbRelDem.AddItem("maior", - 1)
		cbRelDem.AddItem("menor", - 1)
		cbRelDem.AddItem("maior ou igual", - 1)
		cbRelDem.AddItem("menor ou igual", - 1)
		cbRelDem.AddItem("diferente", - 1)
		
		sLimpaCriterios()
        ' With per-branch numbering, the second tab opens with the branch filter checked, which
        ' selects the first entry of cbFilial.
        If MATRBib.PROP.EEM = crEnumEspacoEndMatricula.cr1EEMPorFilial Then
			SSTab1.Tab = 1
			chkFilial.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked
		End If
        ' TelaAtiva stays true while the form is loaded; Form_Unload clears it.
        MATRBib.PROP.TelaAtiva = True
		mvarLoading = False
		
	End Sub
	''' <summary>
	''' Puts every list back to no selection and every criterion checkbox to unchecked.
	''' </summary>
	Private Sub sLimpaCriterios()
		
		cbFilial.ListIndex = -1
		cbTpPess.ListIndex = -1
		cbRelAdm.ListIndex = -1
		cbRelDem.ListIndex = -1
		chkFilial.Value = VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked
		chkTpPessoa.Value = VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked
		chkCargo.Value = VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked
		chkLotacao.Value = VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked
		chkAdmissao.Value = VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked
		chkDemissao.Value = VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked
		chkReduzido.Value = VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked
	End Sub
	
	Private Sub Form_QueryUnload(ByRef Cancel As Short, ByRef UnloadMode As Short) Handles MyBase.QueryUnload
		' UnloadMode 1 is an unload from code, where the caller has already set Retorno; any other
		' way of closing reports 2, no choice.
		If UnloadMode <> 1 Then
            MATRBib.PROP.Retorno = 2
		End If
	End Sub
	
	Private Sub Form_Unload(ByRef Cancel As Short) Handles MyBase.Unload
        On Error Resume Next
        MATRBib.PROP.TelaAtiva = False
        MATRBib.SelecaoCarregada = False
	End Sub
	
	Private Sub optOrdem_Click(ByRef Index As Short)
		' The key changes meaning with the order, name or number, so the list restarts from the
		' first block.
		mvarArgumento = ""
		If Not mvarLoading Then
			cmdBusca_Click()
		End If
	End Sub
	
	Private Sub optSelecao_Click(ByRef Index As Short)
		chkAdmissao.Enabled = True
		chkDemissao.Enabled = True
		
        ' "Only active" turns off the dismissal criterion. ModoSituacao is sent by both list
        ' builders as SetUltSit.
        If optSelecao(0).Value = True Then
            MATRBib.PROP.ModoSituacao = crEnumUltimaSituacao.cr0UltSitSoAtivos
			mvarModoSit = "Ativos"
			chkDemissao.Value = VBLibrary.VBRUN.CheckBoxConstants.vbUnchecked
			chkDemissao.Enabled = False
        ElseIf optSelecao(1).Value = True Then
            MATRBib.PROP.ModoSituacao = crEnumUltimaSituacao.cr1UltSitSoDemitidos
			mvarModoSit = "Demitidos"
		Else
            MATRBib.PROP.ModoSituacao = crEnumUltimaSituacao.cr2UltSitAmbos
			mvarModoSit = "Todos"
		End If
		If Not mvarLoading Then
			cmdBusca_Click()
		End If
	End Sub
	
	''' <summary>
	''' A type node enables paging only after a block search. A person node is read with BuscaPessoa
	''' and copied into PROP, and the form closes with Retorno 0. Clicking the root only disables
	''' both buttons.
	''' </summary>
	Private Sub TWPessoa_NodeClick(ByVal Node As VBLibrary.VB6Node) Handles TWPessoa.NodeClick
		
		On Error GoTo TrataErro
		mvarTipoPessoa = ""
		
		cmdProxBloco.Enabled = False
		cmdRestaura.Enabled = False
		
		
		If Strings.Left(Node.Key, 1) = "T" Then
			If mvarOperBloco Then
				mvarTipoPessoa = Node.Tag
				cmdProxBloco.Enabled = True
				cmdRestaura.Enabled = True
			End If
		End If
		
        If Strings.Left(Node.Key, 1) = "P" Then
			mvarTipoPessoa = Node.Parent.Tag
            With MATRBib.oMatr
				.CodPessoa = CInt(Node.Tag)
				.BuscaPessoa()
				
				' If BuscaPessoa returns 1, internal error 128 is recorded and the form stays
				' open.
				If .Retorno = 1 Then
					MATRBib.PROP.CodErro = 128
					MATRBib.PROP.MsgErro = ""
					MATRBib.PROP.TipoErro = crEnumTipoErro.cr1Interno
					MATRBib.PROP.Retorno = 1
					
					Exit Sub
				End If
                MATRBib.PROP.CodPessoa = .CodPessoa
                MATRBib.PROP.Matricula = .NroMatrExterno
                MATRBib.PROP.NomePessoa = .NomeExtenso
                MATRBib.PROP.NroFilialColab = .NroFilial
                MATRBib.PROP.UltimaSituacao = .UltSituacao
                MATRBib.PROP.CodLotacao = .CodLotacao
                MATRBib.PROP.Reserva = .Reserva
                ' Loads the data of the chosen person's type, taken from the parent type node.
                MATRBib.CR_sBuscaDadosTpPess(mvarTipoPessoa)
                MATRBib.PROP.Retorno = 0
				VBLibrary.VB6Methods.Unload6(Me)
			End With 
		End If
		
		Exit Sub
		
TrataErro: 
		MATRBib.PROP.CodErro = Err.Number
		MATRBib.PROP.MsgErro = Err.Description
		MATRBib.PROP.TipoErro = crEnumTipoErro.cr0Sistema
		MATRBib.PROP.Retorno = 1
		VBLibrary.VB6Methods.Unload6(Me)
		
	End Sub
	
	Private Sub txArgumento_Change() Handles txArgumento.Change
		' Each search button is enabled only while its text box holds text, so no search starts on
		' an empty argument.
		If txArgumento.Text = "" Then
			cmdBuscaNome.Enabled = False
		Else
			cmdBuscaNome.Enabled = True
		End If
	End Sub
	
	Private Sub txeArgumentoCPF_Change() Handles txeArgumentoCPF.Change
		If txeArgumentoCPF.Text = "" Then
			cmdBuscaCPF.Enabled = False
		Else
			cmdBuscaCPF.Enabled = True
		End If
	End Sub
	
	Private Sub txMatricula_Change() Handles txMatricula.Change
		If txMatricula.Text = "" Then
			cmdBuscaMat.Enabled = False
		Else
			cmdBuscaMat.Enabled = True
		End If
	End Sub
	
	Private Sub txMatricula_KeyPress(ByRef KeyAscii As Short) Handles txMatricula.KeyPress
		' Enter (13) starts the registration-number search.
		If KeyAscii = 13 Then
			cmdBuscaMat_Click()
		End If
	End Sub
	
	Private Sub txTamBloco_Change() Handles txTamBloco.Change
		' A numeric size is saved to the registry and used for the next block; below 1
		' fTamanhoBloco only reads the registry instead of writing.
		If VBLibrary.VB6Methods.IsNumeric6(txTamBloco.Text) Then
			fTamanhoBloco(CShort(txTamBloco.Text))
			mvarTamBloco = CShort(txTamBloco.Text)
		End If
	End Sub
	
End Class
