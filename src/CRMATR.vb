' Implements a user control that finds one person by registration number, or through search
' dialogs, and exposes the chosen person's data through read-only properties. The host sets the
' CR_i properties and then calls CR_Inicializa. That call checks the required settings, builds the
' shared PROP object, loads person types and branches, creates oMatr and enables the input box and
' button. Pressing Enter in the box or clicking the button runs sExibe. sExibe fills the mat
' fields either from oMatr directly or from PROP after the fMatriculas or fSelecao dialog closes.
' The result reaches the host through the Resposta and Erro events, and ValidaAntes lets the host
' veto an edit or a lookup beforehand.
Imports ADODB
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports CRLib80
Imports VBLibrary
Imports VBLibrary.VB6Methods
<ProgId("SolvaVia.CRMATR"), _
 VB6Object("SolvaVia.CRMATR"), _
 ToolboxItem(True)> _
Public Class CRMATR
    Inherits VBLibrary.VB6UserControl

    '
    ' Variaveis com escopo no modulo.
    '
    Private matComponenteAtivado As Boolean
    ''' <summary>
    ''' Set by each lookup: True only when a person was actually chosen; drives the Resposta event
    ''' and whether the labels are refreshed.
    ''' </summary>
    Private matResposta As Boolean
    ''' <summary>
    ''' One-shot flag that makes the next SizeChanged call do nothing, so a width the handler sets
    ''' itself does not run the layout twice.
    ''' </summary>
    Private matNoResize As Boolean
    ''' <summary>
    ''' Set only by the Enter key so that cmdExecuta_Click searches for the typed number instead of
    ''' opening the selection screen; reset after every click.
    ''' </summary>
    Private matMatrDireta As Boolean
    ''' <summary>
    ''' Raised while code writes to the text box so that the Change handler skips the ValidaAntes
    ''' and clearing logic.
    ''' </summary>
    Private matLoading As Boolean
    ''' <summary>
    ''' Last number accepted by a lookup; the Change handler puts it back when the host cancels an
    ''' edit through ValidaAntes.
    ''' </summary>
    Private matMatricAnterior As String = ""
    ''' <summary>
    ''' Passed ByRef through the ValidaAntes event; a handler that sets it to True vetoes the edit
    ''' or the Enter lookup.
    ''' </summary>
    Private matCancelado As Boolean
    ''' <summary>
    ''' Restriction SQL built on the first initialisation and handed back to the new PROP on later
    ''' ones, so it is not rebuilt each time.
    ''' </summary>
    Private matStrRestr As String = ""

    ' Variaveis para tratamento de erro 
    Private matCodErro As Integer
    ''' <summary>
    ''' Last error, readable through CR_oCodErro, CR_oMsgErro and CR_oTipoErro and also sent with
    ''' the Erro event.
    ''' </summary>
    Private matMsgErro As String = ""
    Private matTipoErro As crEnumTipoErro

    '
    ' Variaveis diretamente ligadas as propriedades do producto.
    '
    Private matDBClasse As Short
    ''' <summary>
    ''' Selects per-company or per-branch numbering; CR_Inicializa maps any out-of-range value back
    ''' to per-company.
    ''' </summary>
    Private matEspacoMatricula As crEnumEspacoEndMatricula
    Private matTituloFrame As String = ""
    Private matCandidato As Boolean
    ''' <summary>
    ''' Only 0 and 1 survive CR_Inicializa; any other value is replaced by 0.
    ''' </summary>
    Private matOrdemDefault As Short
    Private matTpPessDefault As String = ""
    Private matCodEmpresa As String = ""

    ''' <summary>
    ''' Situation code of the chosen person; in the results tree a value of "3" is shown with the
    ''' "Dem -" prefix and any other with "Ativ -".
    ''' </summary>
    Private matUltimaSituacao As String = ""
    Private matPermiteSelecao As Boolean
    Private matPermitePesqIndiv As Boolean
    Private matModoSituacao As crEnumUltimaSituacao

    Private matTipoPessoa As crEnumTipoPessoa
    Private matTipoCadastro As crEnumTipoCadastro
    Private matUsrID As String = ""
    Private matUsrGrupo As Short
    Private matUsrRestricao As Short
    Private matUsrPerfis As String = ""
    Private matUsrSupervisor As Short
    Private matBloqueado As Boolean
    Private matCandidatoEspecif As Short

    ''' <summary>
    ''' The chosen person's branch and type code also act as filters on the next direct lookup when
    ''' the selection screen's branch or type checkbox is ticked.
    ''' </summary>
    Private matFilialNro As Short
    Private matNroMatricula As Integer
    Private matCodPessoa As Integer
    Private matCodLotacao As String = ""
    Private matTpPessoaCodigo As String = ""
    Private matTpPessoaDenom As String = ""
    Private matTpPessoaCad As Short
    Private matTpPessoaFis As Short
    Private matCodAgrupMatr As String = ""
    Private matNomePessoa As String = ""
    Private matReserva As String = ""

    ''' <summary>
    ''' Raised by cmdExecuta_Click when sExibe fails, carrying the stored error code, message, the
    ''' routine name and the error type.
    ''' </summary>
    Public Event Erro(ByVal CodErro As Integer, ByVal Descricao As String, ByVal Onde As String, ByVal Tipo As Short)
    ''' <summary>
    ''' Raised with True after a successful choice and with False after a cancelled dialog, a failed
    ''' CR_SetPessoa or a cleared input box.
    ''' </summary>
    Public Event Resposta As VBLibrary.Events.VB6BooleanEventHandler
    ''' <summary>
    ''' Raised before a typed edit and before an Enter lookup; a handler setting the cancel flag
    ''' stops either one.
    ''' </summary>
    Public Event ValidaAntes As VBLibrary.Events.VB6CancelEventHandler

#Region "Definicao campos externos do controle"

    <Browsable(False), _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public WriteOnly Property CR_iCandidato() As Boolean
        Set(ByVal Value As Boolean)
            matCandidato = Value
        End Set
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public WriteOnly Property CR_iCandidatoEspecif() As Short
        Set(ByVal Value As Short)
            matCandidatoEspecif = Value
        End Set
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public WriteOnly Property CR_iEspacoMatricula() As crEnumEspacoEndMatricula
        Set(ByVal Value As crEnumEspacoEndMatricula)
            ' Changing the numbering mode marks the control as not activated, so no lookup runs
            ' until CR_Inicializa is called again.
            If matEspacoMatricula <> Value Then
                matComponenteAtivado = False
            End If

            matEspacoMatricula = Value
        End Set
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public WriteOnly Property CR_iTipoDeCadastro() As crEnumTipoCadastro
        Set(ByVal Value As crEnumTipoCadastro)
            ' PROP exists only after CR_Inicializa, so before that the second assignment fails
            ' silently; the field keeps the value and CR_Inicializa copies it into PROP later.
            On Error Resume Next

            matTipoCadastro = Value
            PROP.FixTipoCadastro = matTipoCadastro
        End Set
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public WriteOnly Property CR_iTipoDePessoa() As crEnumTipoPessoa
        Set(ByVal Value As crEnumTipoPessoa)
            On Error Resume Next

            matTipoPessoa = Value
            PROP.FixTipoDePessoa = matTipoPessoa
        End Set
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public WriteOnly Property CR_iPermiteSelecao() As Boolean
        Set(ByVal Value As Boolean)
            On Error Resume Next

            matPermiteSelecao = Value
            PROP.PermiteSelecao = matPermiteSelecao
        End Set
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public WriteOnly Property CR_iPermitePesqIndiv() As Boolean
        Set(ByVal Value As Boolean)
            matPermitePesqIndiv = Value
        End Set
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public WriteOnly Property CR_iBloqueado() As Boolean
        Set(ByVal Value As Boolean)
            matBloqueado = Value

            ' Locking disables both the input box and the button, so neither the keyboard nor the
            ' mouse can start a lookup.
            If matBloqueado Then
                cmdExecuta.Enabled = False
                txNroMatInscricao.Enabled = False
            Else
                cmdExecuta.Enabled = True
                txNroMatInscricao.Enabled = True
            End If
        End Set
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property CR_oUltimaSituacao() As String
        Get
            CR_oUltimaSituacao = matUltimaSituacao
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public WriteOnly Property CR_iModoSituacao() As crEnumUltimaSituacao
        Set(ByVal Value As crEnumUltimaSituacao)
            On Error Resume Next

            matModoSituacao = Value

            ' Out-of-range modes fall back to active-only; for example, a value one above
            ' cr2UltSitAmbos is stored as cr0UltSitSoAtivos before it reaches PROP.
            If matModoSituacao < 0 Or matModoSituacao > crEnumUltimaSituacao.cr2UltSitAmbos Then
                matModoSituacao = crEnumUltimaSituacao.cr0UltSitSoAtivos
            End If

            PROP.ModoSituacao = matModoSituacao
        End Set
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property CR_oNroFilial() As Short
        Get
            CR_oNroFilial = matFilialNro
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property CR_oMatricula() As Integer
        Get
            CR_oMatricula = matNroMatricula
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property CR_oCodPessoa() As Integer
        Get
            CR_oCodPessoa = matCodPessoa
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property CR_oNomePessoa() As String
        Get
            CR_oNomePessoa = matNomePessoa
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property CR_oReserva() As String
        Get
            CR_oReserva = matReserva
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public WriteOnly Property CR_iOrdemDefault() As Short
        Set(ByVal Value As Short)
            matOrdemDefault = Value
        End Set
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property CR_oCodLotacao() As String
        Get
            CR_oCodLotacao = matCodLotacao
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property CR_oTpPessoaCodigo() As String
        Get
            CR_oTpPessoaCodigo = matTpPessoaCodigo
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property CR_oTpPessoaDenom() As String
        Get
            CR_oTpPessoaDenom = matTpPessoaDenom
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property CR_oTpPessoaCadastro() As Short
        Get
            CR_oTpPessoaCadastro = matTpPessoaCad
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property CR_oTpPessoaFisica() As Short
        Get
            CR_oTpPessoaFisica = matTpPessoaFis
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public WriteOnly Property CR_iTituloQuadro() As String
        Set(ByVal Value As String)
            matTituloFrame = Trim(Value)
        End Set
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property CR_oCodAgrupMatr() As String
        Get
            CR_oCodAgrupMatr = matCodAgrupMatr
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public WriteOnly Property CR_iTpPessoaDefault() As String
        Set(ByVal Value As String)
            '
            ' Coloca o flag de vinculo com folha do tipo da pessoa como default.
            ' no terminal deveria ter sido colocado o setador PROP.TipoPessoaDefault.
            ' Em virtude de que outros ctls dependem de que esta propriedade do terminal
            ' seja alimentada e que no momento do upgrade todos os terminais não estao
            ' com versao OK, isso foi feito como hack nesta rotina.
            '
            If Strings.Right(Value, 1) = "*" Then
                ' A trailing asterisk sends the code to the payroll-link default instead; for
                ' example, "12*" stores "12" there and leaves matTpPessDefault unchanged.
                TpPessVincFolha = Strings.Left(Value, Len6(Value) - 1)
            Else
                matTpPessDefault = Value
            End If

        End Set
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public WriteOnly Property CR_iReserva() As String
        Set(ByVal Value As String)
            matReserva = Value
        End Set
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public WriteOnly Property CR_iDBClasse() As Short
        Set(ByVal Value As Short)
            matDBClasse = Value
        End Set
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property CR_iDBConexao() As Connection
        Get
            ' The connection lives in the shared goConexao rather than in a field, so every user
            ' of that global sees the same connection.
            Return goConexao
        End Get
        Set(ByVal Value As Connection)
            goConexao = Value
        End Set
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public WriteOnly Property CR_iCodEmpresa() As String
        Set(ByVal Value As String)
            matCodEmpresa = Value
        End Set
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public WriteOnly Property CR_iUsrID() As String
        Set(ByVal Value As String)
            matUsrID = Value
        End Set
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public WriteOnly Property CR_iUsrPerfis() As String
        Set(ByVal Value As String)
            matUsrPerfis = Value
        End Set
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public WriteOnly Property CR_iUsrGrupo() As Short
        Set(ByVal Value As Short)
            matUsrGrupo = Value
        End Set
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public WriteOnly Property CR_iUsrSupervisor() As Short
        Set(ByVal Value As Short)
            matUsrSupervisor = Value
        End Set
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public WriteOnly Property CR_iUsrRestricao() As Short
        Set(ByVal Value As Short)
            matUsrRestricao = Value
        End Set
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property CR_oCodErro() As Integer
        Get
            CR_oCodErro = matCodErro
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property CR_oMsgErro() As String
        Get
            CR_oMsgErro = matMsgErro
        End Get
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property CR_oTipoErro() As crEnumTipoErro
        Get
            CR_oTipoErro = matTipoErro
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Runs one lookup and fills the mat result fields. A non-empty argument is searched directly:
    ''' a single hit is copied at once, and several hits are shown in the fMatriculas tree for the
    ''' user to pick from. An empty argument opens fSelecao. Both dialogs leave their result in
    ''' PROP, which is read at Verifica_Retorno. The function returns False only on a lookup or
    ''' runtime error, and the caller then raises Erro. A dialog closed without a choice returns
    ''' True with matResposta False.
    ''' </summary>
    Private Function sExibe(ByVal pNroMatr As String) As Boolean
        ' Any runtime error, including CInt on a non-numeric entry, lands in Trata_Erro and is
        ' reported as a system error.
        On Error GoTo Trata_Erro
        '
        'Objetivo: Padronizar a mascara de matricula e inscricao
        '
        Dim wTpPess As String
        Dim wTpPessAnt As String
        Dim iRetorno As Integer
        Dim ilFilialAnt As Short
        Dim ilFilialAtu As Short
        Dim slSituacao As String
        Dim oMatrN As oMatrExterna
        Dim twPessoa As VBLibrary.VB6TreeView
        '
        wTpPess = ""
        wTpPessAnt = ""
        slSituacao = ""
        matResposta = False

        '
        ' Verifica se o parametro é a matricula pessoal ou o numero
        ' de Matricula.
        '
        sExibe = False

        ' A blank entry, spaces included, goes to the selection screen instead of a direct search.
        If Trim(pNroMatr) <> "" Then
            '
            ' Le o numero de Matricula/pessoa informado pelo usuario.
            '
            oMatrN = oMatr
            ' The search is always made with the ultimate-situation mode set to both, whatever
            ' mode the host chose, and the control's own candidate setting overrides the candidate
            ' filter.
            oMatrN.NroMatrExterno = CInt(pNroMatr)
            oMatrN.Candidato = matCandidatoEspecif
            oMatrN.StringRestricao = PROP.StringRestricao
            oMatrN.FixTipoCadastro = PROP.FixTipoCadastro
            oMatrN.FixTipoFisJur = PROP.FixTipoDePessoa
            oMatrN.SetUltSit = crEnumUltimaSituacao.cr2UltSitAmbos
            oMatrN.CodEmpresa = matCodEmpresa
            '
            'Verifica se deve restringir por filial
            '
            If SelecaoCarregada Then

                ' The selection screen's checkboxes are consulted only once it has been opened;
                ' each ticked box narrows the search to the branch or person type of the previous
                ' result.
                If fSelecao.chkFilial.Value = VBRUN.CheckBoxConstants.vbChecked Then
                    oMatrN.NroFilial = matFilialNro
                End If

                If fSelecao.chkTpPessoa.Value = VBRUN.CheckBoxConstants.vbChecked Then
                    oMatrN.TipoPessoa = matTpPessoaCodigo
                End If

            End If

            ' BuscaMatricula's return value gives the number of matches, while Retorno reports
            ' success (0), not found (1) or a failure carrying its own error details (2).
            iRetorno = oMatrN.BuscaMatricula

            ' With exactly one match the result is copied straight from the search object; any
            ' other count builds the selection tree.
            If oMatrN.Retorno = 0 Then
                '
                ' Caso encontre alguns registros, conta quantos sao.
                '
                If iRetorno = 1 Then
                    '
                    ' Caso so haja 1 registro na tabela, evento executado apenas 1 vez.
                    '
                    matCodPessoa = oMatrN.CodPessoa
                    ' CR_sBuscaDadosTpPess loads the type's details into PROP, which is why the
                    ' registration and physical/legal flags and the grouping code are read from
                    ' PROP and not from oMatrN.
                    matNroMatricula = oMatrN.NroMatrExterno
                    matNomePessoa = oMatrN.NomeExtenso
                    matFilialNro = oMatrN.NroFilial
                    matTpPessoaCodigo = oMatrN.TipoPessoa
                    matUltimaSituacao = oMatrN.UltSituacao

                    'Atribui campos depdendentes do código de tipo de pessoa
                    matCodLotacao = oMatrN.CodLotacao
                    matTpPessoaDenom = oMatrN.TipoPessoaDenominacao
                    CR_sBuscaDadosTpPess(matTpPessoaCodigo)

                    matTpPessoaCad = PROP.TipoPessoaCadastro
                    matTpPessoaFis = PROP.TipoPessoaFisJur
                    matCodAgrupMatr = PROP.CodAgrupMatricula
                    matReserva = oMatrN.Reserva
                    sExibe = True
                    matResposta = True
                Else
                    Load6(My.Forms.fMatriculas)
                    twPessoa = My.Forms.fMatriculas.TWPessoa

                    'Rotina de exibicao de matriculas
                    twPessoa.Nodes.Clear()
                    ' The tree is rebuilt from scratch on every multi-match search, with a root
                    ' captioned by candidate mode and by company or four-digit branch number.
                    twPessoa.Style = MSComctlLib.TreeStyleConstants.tvwTreelinesPlusMinusPictureText
                    twPessoa.Indentation = 2
                    twPessoa.LabelEdit = MSComctlLib.LabelEditConstants.tvwManual
                    twPessoa.ImageList = My.Forms.fMatriculas.ImageList1

                    'Adiciona nó raiz
                    My.Forms.fMatriculas.No = twPessoa.Nodes.Add(Nothing, 2, "Root", If(PROP.Candidato = 1, "Candidatos", "Colaboradores") _
                                                & If(PROP.FilialNro = 0, " - Empresa", " - Filial " _
                                                & Format6(PROP.FilialNro, "000#")))
                    My.Forms.fMatriculas.No.Image = 3
                    My.Forms.fMatriculas.No.Expanded = True

                    twPessoa = Nothing
                    '
                    ' Caso haja mais de 1 registro, para cada um deles.
                    '
                    wTpPessAnt = ""
                    ilFilialAnt = 0

                    ' Rows are grouped by watching where the branch or type changes, so they must
                    ' arrive ordered by branch and then by type. A branch reappearing after
                    ' another one would reuse its key "F" plus number, which the TreeView rejects
                    ' with an error that ends in Trata_Erro.
                    Do While oMatrN.Retorno = 0
                        ilFilialAtu = oMatrN.NroFilial

                        If ilFilialAnt <> ilFilialAtu Then

                            ' Node keys build on each other so children can find their parent; for
                            ' branch 2, type "05" and person 123 the keys are "F2", then "T052",
                            ' then "P05123".
                            My.Forms.fMatriculas.No = My.Forms.fMatriculas.TWPessoa.Nodes.Add("Root", MSComctlLib.TreeRelationshipConstants.tvwChild, "F" & ilFilialAtu, "Filial: " & oMatrN.NroFilial)

                            My.Forms.fMatriculas.No.Image = 3
                            My.Forms.fMatriculas.No.Expanded = True
                            wTpPessAnt = ""

                            ilFilialAnt = ilFilialAtu
                        End If

                        wTpPess = oMatrN.TipoPessoa

                        If wTpPessAnt <> wTpPess Then

                            My.Forms.fMatriculas.No = My.Forms.fMatriculas.TWPessoa.Nodes.Add("F" & ilFilialAtu, MSComctlLib.TreeRelationshipConstants.tvwChild, "T" & wTpPess & ilFilialAtu, oMatrN.TipoPessoa & "-" & oMatrN.TipoPessoaDenominacao)
                            My.Forms.fMatriculas.No.Image = 4
                            My.Forms.fMatriculas.No.Expanded = True

                            wTpPessAnt = wTpPess

                        End If


                        'Padronizacao da mascara de matricula
                        If (oMatrN.UltSituacao) <> "3" Then
                            ' Situation "3" gets the "Dem -" prefix and any other value gets "Ativ
                            ' -", so the tree label reads, for example, "Ativ -(4711)-" followed
                            ' by the name.
                            slSituacao = "Ativ -"
                        Else
                            slSituacao = "Dem -"
                        End If


                        ' The Tag keeps the person code as text for the dialog; the person-level
                        ' key includes the type code, so one person listed under two types still
                        ' gets distinct keys.
                        My.Forms.fMatriculas.No = My.Forms.fMatriculas.TWPessoa.Nodes.Add("T" & wTpPess & ilFilialAtu, MSComctlLib.TreeRelationshipConstants.tvwChild, "P" & wTpPess & oMatrN.CodPessoa, slSituacao & "(" & oMatrN.NroMatrExterno & ")" & "-" & oMatrN.NomeExtenso)
                        My.Forms.fMatriculas.No.Tag = CStr(oMatrN.CodPessoa)
                        My.Forms.fMatriculas.No.Image = 1
                        My.Forms.fMatriculas.No.Expanded = True

                        oMatrN.LeProximo()
                        DoEvents6()

                    Loop
                    '
                    ' No final, apresenta os registros em grid.
                    '
                    My.Forms.fMatriculas.Show(1)

                    ' After the modal tree closes, the picked person is read from PROP just as
                    ' after the selection screen.
                    GoTo Verifica_Retorno

                End If
            Else
                ' When nothing is found, the code is set to 128 and the function still returns
                ' False, so the caller raises Erro.
                If oMatrN.Retorno = 1 Then
                    matCodErro = 128
                    matMsgErro = ""
                    matTipoErro = crEnumTipoErro.cr1Interno
                ElseIf oMatrN.Retorno = 2 Then
                    matCodErro = oMatrN.CodErro
                    matMsgErro = oMatrN.MsgErro
                    matTipoErro = oMatrN.TipoErro
                End If
            End If

            oMatrN = Nothing

            Exit Function

        Else
            '
            'Apresenta indice para selecao de pessoal caso o usuario informe em branco
            'no campo de matricula
            '
            SelecaoCarregada = True
            ' Setting SelecaoCarregada before showing the screen is what lets later direct
            ' searches read its checkboxes.
            My.Forms.fSelecao.Show(1)

        End If

' PROP.Retorno 0 means a person was chosen and 1 means an error. Any other value means the dialog
' closed without a choice, which returns True but leaves matResposta False so nothing is
' refreshed.
Verifica_Retorno:
        If PROP.Retorno = 0 Then
            matCodPessoa = PROP.CodPessoa
            matNroMatricula = PROP.Matricula
            matNomePessoa = PROP.NomePessoa
            matFilialNro = PROP.NroFilialColab
            matCodLotacao = PROP.CodLotacao
            matTpPessoaCodigo = PROP.TipoPessoaCodigo
            matTpPessoaDenom = PROP.TipoPessoaDenom
            matTpPessoaCad = PROP.TipoPessoaCadastro
            matTpPessoaFis = PROP.TipoPessoaFisJur
            matCodAgrupMatr = PROP.CodAgrupMatricula
            matUltimaSituacao = PROP.UltimaSituacao
            matReserva = PROP.Reserva
            sExibe = True
            matResposta = True
            Exit Function
        ElseIf PROP.Retorno = 1 Then
            matCodErro = PROP.CodErro
            matMsgErro = PROP.MsgErro
            matTipoErro = PROP.TipoErro
        Else
            sExibe = True
            matResposta = False
        End If

        Exit Function

Trata_Erro:
        matCodErro = Err.Number
        matMsgErro = Err.Description
        matTipoErro = crEnumTipoErro.cr0Sistema
        sExibe = False

    End Function

    '
    ' Metodos para uso externo do controle.
    '
    Public Sub CR_Reset()
        '
        ' Reinicializa o sistema sem liberar memoria.
        '
        matLoading = False
        ' Clearing the text runs the Change handler, which clears the labels and raises Resposta
        ' with False unless the host cancels it in ValidaAntes.
        txNroMatInscricao.Text = ""

    End Sub

    ''' <summary>
    ''' Loads a person by internal code without any dialog and fills the labels directly. The
    ''' Resposta event is raised on every outcome, because the error path resumes at Exit_Function.
    ''' </summary>
    Public Function CR_SetPessoa(ByVal pCodPessoa As Integer) As Boolean
        Dim oMatrN As oMatrExterna
        On Error GoTo Trata_Erro
        '
        ' Le os dados da pessoa informada.
        '
        oMatrN = oMatr
        oMatrN.CodPessoa = pCodPessoa
        oMatrN.BuscaPessoa()

        If oMatrN.Retorno = 0 Then
            matCodPessoa = oMatrN.CodPessoa
            matNroMatricula = oMatrN.NroMatrExterno
            matNomePessoa = oMatrN.NomeExtenso
            matFilialNro = oMatrN.NroFilial
            matUltimaSituacao = oMatrN.UltSituacao
            CR_sBuscaDadosTpPess(oMatrN.TipoPessoa)
            matCodLotacao = oMatrN.CodLotacao
            matReserva = oMatrN.Reserva

            'Usa propriedades carregadas de tipo de pessoa.
            matTpPessoaCodigo = PROP.TipoPessoaCodigo
            matTpPessoaDenom = PROP.TipoPessoaDenom
            matTpPessoaCad = PROP.TipoPessoaCadastro
            matTpPessoaFis = PROP.TipoPessoaFisJur
            matCodAgrupMatr = PROP.CodAgrupMatricula

            txNroMatInscricao.Text = matNroMatricula
            lblFilial.Caption = "Filial: " & matFilialNro & "-" & CR_fGetFilial(matFilialNro)
            lblTpPessoa.Caption = "Tipo: " & matTpPessoaCodigo & "-" & matTpPessoaDenom
            lblNome.Caption = matNomePessoa
            matResposta = True

        Else
            matCodErro = oMatrN.CodErro
            matMsgErro = oMatrN.MsgErro
            matTipoErro = oMatrN.TipoErro
            matResposta = False
        End If

        oMatrN = Nothing

Exit_Function:
        '
        ' Gera o evento.
        '
        VBLibrary.Events.VB6BooleanEventDispatcher.Raise(Me, "Resposta", matResposta)

        ' The return value and the event argument are the same flag, so callers may use either
        ' one.
        CR_SetPessoa = matResposta

        Exit Function

Trata_Erro:
        matCodErro = Err.Number
        matMsgErro = Err.Description
        matTipoErro = crEnumTipoErro.cr0Sistema
        matResposta = False

        Resume Exit_Function

    End Function

    ''' <summary>
    ''' Releases PROP, oMatr and the type and branch arrays built by CR_Inicializa; another
    ''' CR_Inicializa is needed before lookups can run again.
    ''' </summary>
    Public Sub CR_Termina()

        '
        ' Reinicializa o sistema liberando memoria.
        '
        On Error Resume Next

        PROP = Nothing
        oMatr = Nothing

        '
        ' Liberação de memória usada no carregamento de código tipo de pessoa.
        '
        VBLibrary.VB6ArrayMethods.Erase6(FIL)
        ' FIL and TPP are filled by CR_fCarregaFiliais and CR_fCarregaTpPess during
        ' initialisation.
        VBLibrary.VB6ArrayMethods.Erase6(TPP)

    End Sub

    ''' <summary>
    ''' Checks the required settings in a fixed order and stops at the first missing one with its
    ''' own error code, leaving the control disabled and returning False. The -1 values checked here
    ''' are the "not set" markers written in UserControl_Initialize_VB6, so each of those properties
    ''' must be assigned first. On success it rebuilds PROP and oMatr and enables the input.
    ''' </summary>
    Public Function CR_Inicializa() As Boolean
        '
        ' Tentativa de inicializar o sistema em ACTIVEX sem uma conexao valida.
        ' Provoca erro que deve ser tratado antes da inicializacao do sistema.
        '
        On Error GoTo Trata_Erro
        '
        ' Marco de inicializacao ainda não operacional.
        '
        matComponenteAtivado = False
        ' The inputs are disabled up front, so any early exit leaves them unusable until a later
        ' call succeeds.
        txNroMatInscricao.Enabled = False
        cmdExecuta.Enabled = False

        If goConexao Is Nothing Then
            matCodErro = 1002
            matMsgErro = ""
            matTipoErro = crEnumTipoErro.cr1Interno
            Exit Function

        ElseIf matDBClasse = -1 Then
            matCodErro = 1020
            matMsgErro = ""
            matTipoErro = crEnumTipoErro.cr1Interno
            Exit Function

        ElseIf matCodEmpresa = "" Then
            matCodErro = 616
            matMsgErro = ""
            matTipoErro = crEnumTipoErro.cr1Interno
            Exit Function

        ElseIf matUsrID = "" Then
            matCodErro = 1004
            matMsgErro = ""
            matTipoErro = crEnumTipoErro.cr1Interno
            Exit Function

        ElseIf matUsrSupervisor = -1 Then
            matCodErro = 1008
            matMsgErro = ""
            matTipoErro = crEnumTipoErro.cr1Interno
            Exit Function

        ElseIf matUsrRestricao = -1 Then
            matCodErro = 1026
            matMsgErro = ""
            matTipoErro = crEnumTipoErro.cr1Interno
            Exit Function

        End If

        ' The database class goes into the shared giDBClasse before oSql is configured from it.
        giDBClasse = matDBClasse

        Frame1.Caption = matTituloFrame

        PROP = Nothing
        PROP = New oSelect
        ' Starts from the restriction saved by an earlier successful call; an empty string here
        ' lets one be built further down.
        PROP.StringRestricao = matStrRestr
        With oSql
            .CR_DBClasse = giDBClasse
            .CR_DBEsquema = ""
        End With
        PROP.CodigoEmpresa = matCodEmpresa
        PROP.FixTipoCadastro = matTipoCadastro
        PROP.FixTipoDePessoa = matTipoPessoa
        PROP.TipoPessoaDefaultIdx = 0
        PROP.TipoPessoaDefault = matTpPessDefault

        PROP.PermitePesqIndiv = matPermitePesqIndiv

        ' PROP receives the numbering mode before the range check that follows, so only the field
        ' is normalised there.
        PROP.EEM = matEspacoMatricula

        If matEspacoMatricula < 0 Or matEspacoMatricula > crEnumEspacoEndMatricula.cr1EEMPorFilial Then
            matEspacoMatricula = crEnumEspacoEndMatricula.cr0EEMPorEmpresa
        End If

        If matModoSituacao < 0 Or matModoSituacao > crEnumUltimaSituacao.cr2UltSitAmbos Then
            matModoSituacao = crEnumUltimaSituacao.cr0UltSitSoAtivos
        End If

        PROP.ModoSituacao = matModoSituacao

        PROP.PermiteSelecao = matPermiteSelecao

        ' Values 0 to 3 map to the candidate modes, and only 1 relabels the field for enrolment;
        ' any other value leaves PROP.Candidato and the label as they were.
        If matCandidatoEspecif = 1 Then
            PROP.Candidato = crEnumBooleano.cr1Sim
            lblMatrInscricao.Caption = "Inscrição"
        ElseIf matCandidatoEspecif = 0 Then
            PROP.Candidato = crEnumBooleano.cr0Nao
            lblMatrInscricao.Caption = "Matrícula"
        ElseIf matCandidatoEspecif = 2 Then
            PROP.Candidato = crEnumBooleano.cr2Ambos
            lblMatrInscricao.Caption = "Matrícula"
        ElseIf matCandidatoEspecif = 3 Then
            PROP.Candidato = crEnumBooleano.cr3EnvioPesquisa
            lblMatrInscricao.Caption = "Matrícula"
        End If

        ' Any ordering other than 0 or 1 falls back to 0, so for example 5 becomes 0 before it
        ' reaches PROP.
        If matOrdemDefault <> 0 And matOrdemDefault <> 1 Then
            matOrdemDefault = 0
        End If

        PROP.OrdemDefault = matOrdemDefault
        PROP.UsrSupervisor = matUsrSupervisor
        PROP.UsrID = matUsrID
        PROP.UsrRestricao = matUsrRestricao

        ' Person types are loaded before branches, and a failure in either copies PROP's error
        ' details and aborts without activating the control.
        If Not CR_fCarregaTpPess() Then
            matCodErro = PROP.CodErro
            matMsgErro = PROP.MsgErro
            matTipoErro = PROP.TipoErro
            Exit Function

        ElseIf Not CR_fCarregaFiliais() Then
            matCodErro = PROP.CodErro
            matMsgErro = PROP.MsgErro
            matTipoErro = PROP.TipoErro
            Exit Function
        Else
            PROP.FilialNro = 0

            ' A restriction is generated only when none exists and the user's restriction level is
            ' above 1; it is cached in matStrRestr for the next initialisation.
            If PROP.StringRestricao = "" Then
                If PROP.UsrRestricao > 1 Then
                    PROP.StringRestricao = CR_fGetSqlAplRestricao(matUsrRestricao)
                    matStrRestr = PROP.StringRestricao
                End If
            End If

            ' A new search object replaces the old one on each successful call; sExibe and
            ' CR_SetPessoa both work through it.
            oMatr = Nothing
            oMatr = New oMatrExterna
            PROP.TelaAtiva = False
            matComponenteAtivado = True
            txNroMatInscricao.Enabled = True
            cmdExecuta.Enabled = True
        End If

        ' Reached only on success; every early exit leaves the function's default value of False.
        CR_Inicializa = matComponenteAtivado
        Exit Function

Trata_Erro:
        matCodErro = Err.Number
        matMsgErro = Err.Description
        matTipoErro = crEnumTipoErro.cr0Sistema

    End Function

    '
    ' Metodos para uso no mecanismo interno do controle.
    '
    Private Sub cmdExecuta_Click() Handles cmdExecuta.Click
        ' Sends the entered number, or an empty string for the selection screen, through sExibe;
        ' on success it shows the chosen person, and it reports the outcome through Erro or
        ' Resposta.
        Dim sNroMatr As String

        ' Only an initialised control looks anyone up.
        If Not matComponenteAtivado Then
            ' The direct-entry flag is still cleared, so a later button click does not reuse a
            ' stale Enter request.
            matMatrDireta = False
            Exit Sub
        End If

        ' A number typed with Enter is looked up directly; the button opens the search screen.
        If matMatrDireta Then
            sNroMatr = txNroMatInscricao.Text
        Else
            sNroMatr = ""
        End If
        matMatrDireta = False

        ' Only lookup or runtime errors land here; a not-found number also returns False and is
        ' reported as an error.
        If Not sExibe(sNroMatr) Then
            ErroEventDispatcher.Raise(Me, "Erro", matCodErro, matMsgErro, "CRMATR.cmdExecuta_Click", matTipoErro)
            Exit Sub
        End If

        ' A dialog closed without a choice leaves the box and the labels as they were.
        If matResposta Then
            ' Writing the number back while matLoading is set keeps the Change handler from
            ' raising ValidaAntes for the control's own update.
            matLoading = True
            txNroMatInscricao.Text = matNroMatricula
            matLoading = False
            ' The value read back from the box becomes the one restored when the host cancels a
            ' later edit.
            matMatricAnterior = txNroMatInscricao.Text

            lblFilial.Caption = "Filial: " & matFilialNro & "-" & CR_fGetFilial(matFilialNro)
            lblTpPessoa.Caption = "Tipo: " & matTpPessoaCodigo & "-" & matTpPessoaDenom
            lblNome.Caption = matNomePessoa
        End If

        ' Raised even after a cancelled dialog, with False in that case, so the host always learns
        ' that the lookup finished.
        VBLibrary.Events.VB6BooleanEventDispatcher.Raise(Me, "Resposta", matResposta)

    End Sub

    ''' <summary>
    ''' Typing alone never starts a search; it only asks the host for permission and clears the
    ''' display when the box is emptied.
    ''' </summary>
    Private Sub txNroMatInscricao_Change() Handles txNroMatInscricao.Change
        On Error Resume Next

        ' Updates made by the control itself are ignored here.
        If matLoading Then Exit Sub

        ' The flag is reset before each event so an earlier veto does not carry over.
        matCancelado = False
        VBLibrary.Events.VB6CancelEventDispatcher.Raise(Me, "ValidaAntes", matCancelado)
        DoEvents6()

        If matCancelado Then
            matLoading = True
            txNroMatInscricao.Text = matMatricAnterior
            matLoading = False

        ElseIf Trim(txNroMatInscricao.Text) = "" Then
            ' Clearing the box invalidates the shown person, so the labels are blanked and the
            ' host gets Resposta with False; the mat fields keep the previous person's values.
            lblFilial.Caption = ""
            lblTpPessoa.Caption = ""
            lblNome.Caption = ""
            VBLibrary.Events.VB6BooleanEventDispatcher.Raise(Me, "Resposta", False)

        End If

    End Sub

    Private Sub txNroMatInscricao_GotFocus() Handles txNroMatInscricao.GotFocus

        ' Selecting the whole entry on focus lets a new number overwrite the old one.
        txNroMatInscricao.SelStart = 0
        txNroMatInscricao.SelLength = Len6(txNroMatInscricao.Text)

    End Sub

    Private Sub txNroMatInscricao_KeyPress(ByRef KeyAscii As Short) Handles txNroMatInscricao.KeyPress

        ' KeyAscii 13 is Enter: after ValidaAntes, unless vetoed, it runs a direct lookup of the
        ' typed number through cmdExecuta_Click.
        If KeyAscii = 13 Then
            '
            ' O usuario digitou a tecla Enter.
            '
            matCancelado = False
            VBLibrary.Events.VB6CancelEventDispatcher.Raise(Me, "ValidaAntes", matCancelado)
            DoEvents6()

            If Not matCancelado Then
                matMatrDireta = True
                cmdExecuta_Click()
            End If

            ' Zeroing the key swallows Enter in every case, so the box never receives it.
            KeyAscii = 0
        End If

    End Sub

    Private Sub UserControl_EnterFocus() Handles MyBase.EnterFocus
        On Error Resume Next

        ' Focus entering the control is passed to the input box; errors are ignored, for example
        ' when the box is disabled and cannot take focus.
        txNroMatInscricao.SetFocus()

    End Sub

    '
    ' Metodo que protegem os dados do producto de eventos externos.
    '
    Protected Overrides Sub UserControl_Initialize_VB6()
        '
        ' Garante a inicializacao das variaveis do producto.
        ' O resto das variaveis externas são cadastradas pelo usuario
        '
        On Error Resume Next
        '
        EnsureVB6LibraryInitialization()

        ' The -1 values mark properties the host has not set; CR_Inicializa refuses to start while
        ' any of them remain.
        matDBClasse = -1
        matEspacoMatricula = crEnumEspacoEndMatricula.cr0EEMPorEmpresa
        matUsrSupervisor = -1
        matUsrRestricao = -1
        gfCarregado = False

    End Sub

    Protected Overrides Sub UserControl_Terminate_VB6()
        '
        ' caso seja necessario algum processamento adicional da classe ao qual deva
        ' ser tratado aqui.
        '
        On Error Resume Next

        ' The dialogs are unloaded and released so the next use creates fresh instances.
        Unload6(My.Forms.fSelecao)
        My.Forms.fSelecao = Nothing

        Unload6(My.Forms.fMatriculas)
        My.Forms.fMatriculas = Nothing

        My.Forms.fPickList = Nothing
    End Sub


#Region " VB6 disposable fields auto-cleanup "

    ' Automatically added to the user control to make sure VB6 disposable fields
    ' get cleaned-up.


    Private Sub ClearDisposableFields()

        ' Cleanup reuses the terminate routine, so dialogs are released both here and on
        ' terminate.
        Me.UserControl_Terminate_VB6()

    End Sub

#End Region


    ''' <summary>
    ''' Lays out the labels for one of two widths. Above 6575 twips there is a wide single-frame
    ''' layout, capped at 10415. At 6575 or below the control is fixed at 6095 twips wide. Each
    ''' branch sets matNoResize before changing the width itself, so the SizeChanged call that
    ''' follows is skipped once.
    ''' </summary>
    Private Sub CRMATR_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged

        On Error Resume Next

        'Objetivo: Padronizar o tamanho dos campos no programa
        '
        If (matNoResize = True) Then
            ' This call was caused by the handler's own resize, so it only clears the flag.
            matNoResize = False
        ElseIf (Me.WidthTwips > 6575) Then

            ' Widths above 10415 twips are capped; the flag stops the resulting SizeChanged call
            ' from laying out a second time.
            If (Me.WidthTwips > 10415) Then
                matNoResize = True
                Me.WidthTwips = 10415
            End If

            Dim liTwipsW As Single
            ' The wide layout keeps the height at 1140 twips; the frame width is converted from
            ' twips by 15, so a width of 8000 gives (8000 - 85) / 15, about 527.7.
            Me.HeightTwips = 1140
            Frame1.Height = 72
            Frame1.Width = (Me.WidthTwips - 85) / 15
            lblTpPessoa.Top = TwipsToScale(240)
            lblNome.Top = TwipsToScale(600)
            lblNome.Left = lblFilial.Left

            ' The space left after margins and the left caption is split evenly between the branch
            ' and type labels; for 8000 twips that is 8000 - 85 - 2040 = 5875, giving 2937.5 for
            ' each label at run time.
            liTwipsW = Me.WidthTwips - 85 - 2040

            lblFilial.Width = TwipsToScale(liTwipsW) / 2
            lblTpPessoa.Width = lblFilial.Width
            lblTpPessoa.Left = TwipsToScale(1920) + lblFilial.Width
            lblNome.Width = lblFilial.Width + lblTpPessoa.Width + TwipsToScale(120)
        Else
            ' The narrow layout always forces the fixed width, so its own resize must be skipped
            ' once.
            matNoResize = True
            If Me.WidthTwips < TwipsToScale(6095) Then
                matNoResize = True
                Me.WidthTwips = TwipsToScale(6095)
            End If
            Me.WidthTwips = TwipsToScale(6095)
            Me.HeightTwips = 1530
            Frame1.Height = TwipsToScale(1300)
            Frame1.Width = TwipsToScale(6060)
            lblTpPessoa.Top = TwipsToScale(600)
            lblTpPessoa.Left = TwipsToScale(1800)
            lblNome.Top = TwipsToScale(960)
            lblNome.Left = TwipsToScale(120)
            lblFilial.Width = TwipsToScale(4155)
            lblTpPessoa.Width = TwipsToScale(4155)
            lblNome.Width = TwipsToScale(5835)
        End If

    End Sub

    ''' <summary>
    ''' In design mode values are divided by 15 to turn twips into the designer's units, for example
    ''' 240 becomes 16; at run time the value is returned unchanged.
    ''' </summary>
    Private Function TwipsToScale(ByVal value As Single) As Single
        'Verifica se e runtime ou designtime
        'e converte de Twips para a escala do controle
        If Me.DesignMode = True Then
            TwipsToScale = value / 15
        Else
            TwipsToScale = value
        End If
    End Function

    ''' <summary>
    ''' Routes the Erro event's four arguments, packed in the order code, description, location and
    ''' type, to either a plain handler or an indexed one.
    ''' </summary>
    Public Class ErroEventDispatcher
        Inherits VBLibrary.Events.VB6EventDispatcherBase

        Public Sub New()
        End Sub

        ''' <summary>
        ''' The arguments are unpacked in the same order that Raise packs them; Tipo arrives as the
        ''' error-type enum and is narrowed to Short.
        ''' </summary>
        Public Overrides Sub Dispatch(ByVal handler_ As System.Delegate, ByVal index_ As Short, ByVal ParamArray args_() As Object)
            Dim CodErro As Integer = CInt(args_(0))
            Dim Descricao As String = CStr(args_(1))
            Dim Onde As String = CStr(args_(2))
            Dim Tipo As Short = CShort(args_(3))
            ' A negative index marks a plain handler; zero or above calls the array handler and
            ' passes the index first.
            If index_ < 0 Then
                DirectCast(handler_, CRMATR.ErroEventHandler).Invoke(CodErro, Descricao, Onde, Tipo)
                Return
            End If
            DirectCast(handler_, CRMATR.ErroEventDispatcher.ArrayEventHandler).Invoke(index_, CodErro, Descricao, Onde, Tipo)
        End Sub

        ''' <summary>
        ''' Repacks the arguments in the same order and passes them to the base class interceptor.
        ''' </summary>
        Public Sub EventHandler(ByVal CodErro As Integer, ByVal Descricao As String, ByVal Onde As String, ByVal Tipo As Short)
            Dim args As Object() = New Object() {CodErro, Descricao, Onde, Tipo}
            MyBase.Interceptor.DispatchEvent(args)
        End Sub

        ''' <summary>
        ''' Called by cmdExecuta_Click with the event name "Erro"; the argument order must match
        ''' Dispatch.
        ''' </summary>
        Public Shared Sub Raise(ByVal sender As VBLibrary.IVB6Component, ByVal eventName As String, ByVal CodErro As Integer, ByVal Descricao As String, ByVal Onde As String, ByVal Tipo As Short)
            Dim args As Object() = New Object() {CodErro, Descricao, Onde, Tipo}
            VBLibrary.VB6Utils.DispatchEvent(sender, eventName, args)
        End Sub

        ''' <summary>
        ''' Signature used for indexed handlers, with the index passed ByRef ahead of the four event
        ''' arguments.
        ''' </summary>
        Public Delegate Sub ArrayEventHandler(ByRef index_ As Short, ByVal CodErro As Integer, ByVal Descricao As String, ByVal Onde As String, ByVal Tipo As Short)
    End Class

End Class
