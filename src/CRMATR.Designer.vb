Partial Class CRMATR
    Inherits VBLibrary.VB6UserControl

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponents()

        'Add any initialization after the InitializeComponent() call.

    End Sub
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        ObjectIsInitializing = True

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ObjectIsInitializing = False
    End Sub
    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Private WithEvents Frame1 As VBLibrary.VB6Frame
    Private WithEvents cmdExecuta As VBLibrary.VB6CommandButton
    Private WithEvents txNroMatInscricao As VBLibrary.VB6TextBox
    Private WithEvents lblTpPessoa As VBLibrary.VB6Label
    Private WithEvents lblFilial As VBLibrary.VB6Label
    Private WithEvents lblNome As VBLibrary.VB6Label
    Private WithEvents lblMatrInscricao As VBLibrary.VB6Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Frame1 = New VBLibrary.VB6Frame()
        Me.cmdExecuta = New VBLibrary.VB6CommandButton()
        Me.txNroMatInscricao = New VBLibrary.VB6TextBox()
        Me.lblTpPessoa = New VBLibrary.VB6Label()
        Me.lblFilial = New VBLibrary.VB6Label()
        Me.lblNome = New VBLibrary.VB6Label()
        Me.lblMatrInscricao = New VBLibrary.VB6Label()
        Me.Frame1.SuspendLayout()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.cmdExecuta)
        Me.Frame1.Controls.Add(Me.txNroMatInscricao)
        Me.Frame1.Controls.Add(Me.lblTpPessoa)
        Me.Frame1.Controls.Add(Me.lblFilial)
        Me.Frame1.Controls.Add(Me.lblNome)
        Me.Frame1.Controls.Add(Me.lblMatrInscricao)
        Me.Frame1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(5, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(404, 93)
        Me.Frame1.TabIndex = 2
        Me.Frame1.TabStop = False
        '
        'cmdExecuta
        '
        Me.cmdExecuta.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExecuta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExecuta.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExecuta.Location = New System.Drawing.Point(88, 39)
        Me.cmdExecuta.Name = "cmdExecuta"
        Me.cmdExecuta.Size = New System.Drawing.Size(24, 22)
        Me.cmdExecuta.TabIndex = 1
        Me.cmdExecuta.Text = "..."
        Me.cmdExecuta.UseVisualStyleBackColor = False
        '
        'txNroMatInscricao
        '
        Me.txNroMatInscricao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txNroMatInscricao.Location = New System.Drawing.Point(8, 40)
        Me.txNroMatInscricao.Name = "txNroMatInscricao"
        Me.txNroMatInscricao.Size = New System.Drawing.Size(77, 20)
        Me.txNroMatInscricao.TabIndex = 0
        '
        'lblTpPessoa
        '
        Me.lblTpPessoa.BackColor = System.Drawing.SystemColors.Control
        Me.lblTpPessoa.BorderStyle = VBLibrary.VB6BorderStyleConstants.[Single]
        Me.lblTpPessoa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTpPessoa.ForeColor = System.Drawing.Color.Blue
        Me.lblTpPessoa.Location = New System.Drawing.Point(120, 40)
        Me.lblTpPessoa.Name = "lblTpPessoa"
        Me.lblTpPessoa.Size = New System.Drawing.Size(277, 17)
        Me.lblTpPessoa.TabIndex = 6
        '
        'lblFilial
        '
        Me.lblFilial.BackColor = System.Drawing.SystemColors.Control
        Me.lblFilial.BorderStyle = VBLibrary.VB6BorderStyleConstants.[Single]
        Me.lblFilial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFilial.ForeColor = System.Drawing.Color.Blue
        Me.lblFilial.Location = New System.Drawing.Point(120, 16)
        Me.lblFilial.Name = "lblFilial"
        Me.lblFilial.Size = New System.Drawing.Size(277, 17)
        Me.lblFilial.TabIndex = 5
        '
        'lblNome
        '
        Me.lblNome.BackColor = System.Drawing.SystemColors.Control
        Me.lblNome.BorderStyle = VBLibrary.VB6BorderStyleConstants.[Single]
        Me.lblNome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNome.ForeColor = System.Drawing.Color.Blue
        Me.lblNome.Location = New System.Drawing.Point(8, 65)
        Me.lblNome.Name = "lblNome"
        Me.lblNome.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.lblNome.Size = New System.Drawing.Size(389, 17)
        Me.lblNome.TabIndex = 4
        '
        'lblMatrInscricao
        '
        Me.lblMatrInscricao.AutoSize = True
        Me.lblMatrInscricao.BackColor = System.Drawing.SystemColors.Control
        Me.lblMatrInscricao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMatrInscricao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMatrInscricao.Location = New System.Drawing.Point(8, 22)
        Me.lblMatrInscricao.Name = "lblMatrInscricao"
        Me.lblMatrInscricao.Size = New System.Drawing.Size(50, 13)
        Me.lblMatrInscricao.TabIndex = 3
        Me.lblMatrInscricao.Text = "Matricula"
        '
        'CRMATR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackStyle = VBLibrary.VB6BackStyleConstants.Transparent
        Me.Controls.Add(Me.Frame1)
        Me.MaximumSize = New System.Drawing.Size(694, 98)
        Me.MinimumSize = New System.Drawing.Size(414, 76)
        Me.Name = "CRMATR"
        Me.ScaleMode = VBLibrary.VBRUN.ScaleModeConstants.vbPixels
        Me.Size = New System.Drawing.Size(419, 98)
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
