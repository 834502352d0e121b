' Shows a tree of people and, when a person node is clicked, loads that person through oMatr and
' copies the result into PROP before closing. PROP.Retorno tells the caller the outcome: 0 for a
' chosen person, 1 for an error, 2 for the OK button or a user close.
Imports System 
Imports VBLibrary
Imports VisualBasic6_Support
Imports CRLib80 
Partial Class fMatriculas
    Inherits VBLibrary.VB6Form
    Public No As VB6Node
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponents()
    End Sub
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
    Private Sub cmdOK_Click() Handles cmdOK.Click 
        PROP.Retorno = 2
        Unload6(Me)
    End Sub
    Private Sub Form_Load() Handles MyBase.Load
        Me.Top = ( Screen6.Height - Me.Height ) / 2
        Me.Left = Screen6.Width - ( Me.Width + 240 )
    End Sub
    Private Sub Form_QueryUnload(ByRef Cancel As Short, ByRef UnloadMode As Short) Handles MyBase.QueryUnload
        ' UnloadMode 1 is an unload from code, as Unload6(Me) does here, so the Retorno already
        ' set is kept; any other close counts as a cancel.
        If UnloadMode <> 1 Then
            PROP.Retorno = 2
        End If
    End Sub
    Private Sub TWPessoa_NodeClick(Node As VB6Node) Handles TWPessoa.NodeClick
        On Error GoTo LeErro
        Dim sTipoPessoa As String = ""
        ' Only nodes whose key starts with "P" are people; clicks on other nodes do nothing.
        If Strings.Left(Node.Key,1) <> "P" Then Exit Sub
        ' The person type is the parent's text before its first hyphen, e.g. "A-Xyz" gives "A"; a
        ' parent with no hyphen asks for a length of -1, which raises an error handled at LeErro.
        sTipoPessoa = Strings.Left(Node.Parent.Text,InStr(Node.Parent.Text,"-") - 1)
        With oMatr
            .CodPessoa = Node.Tag
            .BuscaPessoa()
            ' On a failed lookup the form stays open, so another node can be chosen.
            If .Retorno = 1 Then
                PROP.CodErro = 128
                PROP.MsgErro = "" 
                PROP.TipoErro = crEnumTipoErro.crMensagem
                PROP.Retorno = 1
                Exit Sub
            Else
                PROP.CodPessoa = .CodPessoa
                PROP.Matricula = .NroMatrExterno
                PROP.NomePessoa = .NomeExtenso
                PROP.NroFilialColab = .NroFilial
                PROP.UltimaSituacao = .UltSituacao
                PROP.CodLotacao = .CodLotacao
                CR_sBuscaDadosTpPess(sTipoPessoa)
            End If
            PROP.Retorno = 0
            Unload6(Me)
        End With
LeFim:
        Exit Sub 
LeErro :
        PROP.CodErro = Err.Number
        PROP.MsgErro = Err.Description
        PROP.TipoErro = crEnumTipoErro.crInformacao
        PROP.Retorno = 1
        Resume LeFim
    End Sub
End Class
