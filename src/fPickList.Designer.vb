<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fPickList
    Inherits VBLibrary.VB6Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fPickList))
        Me.grSel = New VBLibrary.VB6MSFlexGrid()
        CType(Me.grSel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grSel
        '
        Me.grSel.AllowBigSelection = False
        Me.grSel.AllowUserResizing = VBLibrary.MSFlexGridLib.AllowUserResizeSettings.flexResizeColumns
        Me.grSel.Appearance = VBLibrary.MSFlexGridLib.AppearanceSettings.flexFlat
        Me.grSel.BackColorBkg = System.Drawing.Color.Empty
        Me.grSel.BackColorFixed = System.Drawing.Color.Empty
        Me.grSel.BackColorSel = System.Drawing.Color.Empty
        Me.grSel.BorderStyle = VBLibrary.MSFlexGridLib.BorderStyleSettings.flexBorderNone
        Me.grSel.FixedCols = 0
        Me.grSel.FocusRect = VBLibrary.MSFlexGridLib.FocusRectSettings.flexFocusHeavy
        Me.grSel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grSel.ForeColorFixed = System.Drawing.Color.Empty
        Me.grSel.ForeColorSel = System.Drawing.Color.Red
        Me.grSel.FormatString = Nothing
        Me.grSel.GridColor = System.Drawing.Color.Empty
        Me.grSel.GridColorFixed = System.Drawing.Color.Empty
        Me.grSel.GridLines = VBLibrary.MSFlexGridLib.GridLineSettings.flexGridNone
        Me.grSel.GridLinesFixed = VBLibrary.MSFlexGridLib.GridLineSettings.flexGridNone
        Me.grSel.GridLineWidth = CType(0, Short)
        Me.grSel.HighLight = VBLibrary.MSFlexGridLib.HighLightSettings.flexHighlightWithFocus
        Me.grSel.Location = New System.Drawing.Point(4, 4)
        Me.grSel.Name = "grSel"
        Me.grSel.Redraw = False
        Me.grSel.Rows = 3
        Me.grSel.SelectionMode = VBLibrary.MSFlexGridLib.SelectionModeSettings.flexSelectionByRow
        Me.grSel.Size = New System.Drawing.Size(330, 469)
        Me.grSel.TabIndex = 0
        Me.grSel.WordWrap = True
        '
        'fPickList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(338, 478)
        Me.Controls.Add(Me.grSel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(0, -3)
        Me.MaxButton = False
        Me.MinButton = False
        Me.MinimizeBox = False
        Me.Name = "fPickList"
        Me.Text = "Seletor"
        CType(Me.grSel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents grSel As VBLibrary.VB6MSFlexGrid
End Class
