' Lists codes and descriptions from an oPickList set in a grid and returns the clicked row through
' PROP. PROP.PLModoOperacao picks both the caption suffix and the set that MontaSet and LeProximo
' read. Form_Load fills the grid and grSel_Click writes PLCodRetorno and PLDescricao. Retorno is 0
' for a pick, 1 for an error and 2 for a user close.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System
Imports VBLibrary
Imports CRLib80
Partial Class fPickList
    Inherits VBLibrary.VB6Form
    Dim oPL As oPickList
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
    Private Sub Form_Load() Handles MyBase.Load
        Dim iRow As Short
        On Error GoTo LoadErr
        Me.Top = ( VisualBasic6_Support.Screen6.Height - Me.Height ) / 2
        Me.Left = VisualBasic6_Support.Screen6.Width - ( Me.Width + 240 )
        oPL = New oPickList
        ' Modes 0, 1 and 3 add a caption suffix; any other mode leaves the caption unchanged.
        If PROP.PLModoOperacao = 0 Then
            Me.Caption = Me.Caption & " - Cargos"
        ElseIf PROP.PLModoOperacao = 1 Then
            Me.Caption = Me.Caption & " - Lotações"
        ElseIf PROP.PLModoOperacao = 3 Then
            Me.Caption = Me.Caption & " - Processos Seletivos"
        End If
        grSel.Clear()
        grSel.Cols = 2
        ' Starts with as many rows as fit the grid's height at 255 per row, so empty rows below
        ' the data fill the visible area.
        grSel.Rows = ( grSel.Height / 255 )
        grSel.set_FixedAlignment(0,VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignLeftBottom)
        grSel.set_FixedAlignment(1,VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignLeftBottom)
        grSel.set_ColWidth(0,1250)
        grSel.set_ColWidth(1,5000)
        grSel.Row = 0
        grSel.Col = 0
        grSel.Text = "Código"
        grSel.Col = 1
        grSel.Text = "Denominação"
        With oPL
            .UserID = PROP.UsrID
            .TipoRestricao = PROP.UsrRestricao
            .CodEmpresa = PROP.CodigoEmpresa
            .MontaSet( PROP.PLModoOperacao )
            iRow = 1
            ' MontaSet and LeProximo leave Retorno at 0 while a record is current, so the loop
            ' ends at the first nonzero value.
            Do While .Retorno = 0
                grSel.Row = iRow
                grSel.Col = 0
                grSel.CellAlignment = VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignLeftBottom
                grSel.Text = .Codigo
                grSel.Col = 1
                grSel.CellAlignment = VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignLeftBottom
                grSel.Text = .Descricao
                iRow += 1
                ' Adds a row once the next index passes the last one: with 10 rows, writing row 9
                ' makes iRow 10, so Rows becomes 11.
                If iRow > grSel.Rows - 1 Then grSel.Rows = iRow + 1
                .LeProximo( PROP.PLModoOperacao )
            Loop
        End With
        Exit Sub
LoadErr:
        PROP.CodErro = Err.Number
        PROP.MsgErro = Err.Description
        PROP.TipoErro = crEnumTipoErro.crInformacao
        PROP.Retorno = 1
        Unload6(Me)
    End Sub
    Private Sub Form_QueryUnload(ByRef Cancel As Short ,ByRef UnloadMode As Short) Handles MyBase.QueryUnload
        If UnloadMode <> 1 Then
            PROP.Retorno = 2
        End If
    End Sub
    Private Sub Form_Unload(ByRef Cancel As Short) Handles MyBase.Unload
        On Error Resume Next
        oPL = Nothing
    End Sub
    Private Sub grSel_Click() Handles grSel.Click
        On Error GoTo LoadErr
        grSel.Col = 0
        ' Empty padding rows give a blank code and are ignored, which keeps the form open.
        If Trim(grSel.Text) = "" Then Exit Sub
        With PROP
            .PLCodRetorno = grSel.Text
            grSel.Col = 1
            .PLDescricao = grSel.Text
        End With
        PROP.Retorno = 0
        Unload6( Me )
        Exit Sub
LoadErr:
        PROP.CodErro = Err.Number
        PROP.MsgErro = Err.Description
        PROP.TipoErro = crEnumTipoErro.crInformacao
        PROP.Retorno = 1
        Unload6( Me )
    End Sub
End Class
