' Stand-in for the VB6 migration runtime (VBLibrary): the MSFlexGrid over a Windows Forms
' DataGridView. Row and Col choose the current cell that Text reads and writes, row 0 is the
' fixed (header) row, widths are in twips, and Click comes with Row and Col on the clicked cell.
' The designer's other properties are kept as they are set.

Imports System.ComponentModel
Imports System.Drawing

Namespace VBLibrary

    Public Class VB6MSFlexGrid
        Inherits DataGridView

        Public Shadows Event Click As EventHandler

        Public Sub New()
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            Me.ReadOnly = True
            RowHeadersVisible = False
            ColumnHeadersVisible = False
            ColumnCount = 2
            RowCount = 2
        End Sub

        Public Shadows Property Rows As Integer
            Get
                Return RowCount
            End Get
            Set(ByVal Value As Integer)
                RowCount = Value
            End Set
        End Property

        Public Property Cols As Integer
            Get
                Return ColumnCount
            End Get
            Set(ByVal Value As Integer)
                ColumnCount = Value
            End Set
        End Property

        Public Property Row As Integer
        Public Property Col As Integer

        Public Overrides Property Text As String
            Get
                Return CStr(MyBase.Rows(Row).Cells(Col).Value) & ""
            End Get
            Set(ByVal Value As String)
                MyBase.Rows(Row).Cells(Col).Value = Value
            End Set
        End Property

        Public WriteOnly Property CellAlignment As MSFlexGridLib.AlignmentSettings
            Set(ByVal Value As MSFlexGridLib.AlignmentSettings)
                MyBase.Rows(Row).Cells(Col).Style.Alignment = Alinhamento(Value)
            End Set
        End Property

        Public Sub set_ColWidth(ByVal Index As Integer, ByVal Value As Integer)
            Columns(Index).Width = CInt(Value / TwipsPorPixel)
        End Sub

        Public Sub set_FixedAlignment(ByVal Index As Integer, ByVal Value As MSFlexGridLib.AlignmentSettings)
            MyBase.Rows(0).Cells(Index).Style.Alignment = Alinhamento(Value)
        End Sub

        ''' <summary>Empties every cell and keeps the rows and columns.</summary>
        Public Sub Clear()
            For Each oLinha As DataGridViewRow In MyBase.Rows
                For Each oCelula As DataGridViewCell In oLinha.Cells
                    oCelula.Value = Nothing
                Next
            Next
        End Sub

        Public Shadows Property Height As Single
            Get
                Return MyBase.Height * Fator(Me)
            End Get
            Set(ByVal Value As Single)
                MyBase.Height = CInt(Value / Fator(Me))
            End Set
        End Property

        ' A flex grid alignment n is column n \ 3 (left, centre, right) and row n Mod 3 (top,
        ' centre, bottom); DataGridViewContentAlignment goes 1, 2, 4 across and times 16 down.
        Private Shared Function Alinhamento(ByVal pValor As MSFlexGridLib.AlignmentSettings) As DataGridViewContentAlignment
            Return CType((2 ^ (pValor \ 3)) * (16 ^ (pValor Mod 3)), DataGridViewContentAlignment)
        End Function

        Protected Overrides Sub OnCellClick(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellClick(e)
            If e.RowIndex < 0 Or e.ColumnIndex < 0 Then Exit Sub
            Row = e.RowIndex
            Col = e.ColumnIndex
            RaiseEvent Click(Me, e)
        End Sub

        Public Property AllowBigSelection As Boolean
        Public Property AllowUserResizing As MSFlexGridLib.AllowUserResizeSettings
        Public Property Appearance As MSFlexGridLib.AppearanceSettings
        Public Property BackColorBkg As Color
        Public Property BackColorFixed As Color
        Public Property BackColorSel As Color
        Public Shadows Property BorderStyle As MSFlexGridLib.BorderStyleSettings
        Public Property FixedCols As Integer
        Public Property FocusRect As MSFlexGridLib.FocusRectSettings
        Public Property ForeColorFixed As Color
        Public Property ForeColorSel As Color
        Public Property FormatString As String
        Public Shadows Property GridColor As Color
        Public Property GridColorFixed As Color
        Public Property GridLines As MSFlexGridLib.GridLineSettings
        Public Property GridLinesFixed As MSFlexGridLib.GridLineSettings
        Public Property GridLineWidth As Short
        Public Property HighLight As MSFlexGridLib.HighLightSettings
        Public Property Redraw As Boolean
        Public Shadows Property SelectionMode As MSFlexGridLib.SelectionModeSettings
        Public Property WordWrap As Boolean

    End Class

End Namespace
