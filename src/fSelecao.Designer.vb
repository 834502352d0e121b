<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class fSelecao
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponents()
	End Sub

	<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub InitializeComponents()
		MyBase.ObjectIsInitializing = True
		InitializeComponent()
		cmdPlist = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6CommandButton)(New VBLibrary.VB6CommandButton() {cmdPlist_003, cmdPlist_001, cmdPlist_000})
		optOrdem = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6OptionButton)(New VBLibrary.VB6OptionButton() {optOrdem_000, optOrdem_001})
		optArgum = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6OptionButton)(New VBLibrary.VB6OptionButton() {optArgum_000, optArgum_001})
		optSelecao = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6OptionButton)(New VBLibrary.VB6OptionButton() {optSelecao_002, optSelecao_000, optSelecao_001})
		MyBase.ObjectIsInitializing = False
	End Sub
	
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
    Public cmdPlist As VBLibrary.VB6ControlArray(Of VBLibrary.VB6CommandButton)
    Public optOrdem As VBLibrary.VB6ControlArray(Of VBLibrary.VB6OptionButton)
    Public optArgum As VBLibrary.VB6ControlArray(Of VBLibrary.VB6OptionButton)
    Public optSelecao As VBLibrary.VB6ControlArray(Of VBLibrary.VB6OptionButton)
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fSelecao))
        Me.ImageList1 = New VBLibrary.VB6ImageList()
        Me.ImageList1_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.TWPessoa = New VBLibrary.VB6TreeView()
        Me.cmdRestaura = New VBLibrary.VB6CommandButton()
        Me.cmdProxBloco = New VBLibrary.VB6CommandButton()
        Me.cmdOK = New VBLibrary.VB6CommandButton()
        Me.SSTab1 = New VBLibrary.VB6SSTab()
        Me.SSTab1_TabPage0 = New System.Windows.Forms.TabPage()
        Me.frProcSeletivo = New VBLibrary.VB6Frame()
        Me.cmdPlist_003 = New VBLibrary.VB6CommandButton()
        Me.txCdProcesso = New VBLibrary.VB6TextBox()
        Me.Frame2 = New VBLibrary.VB6Frame()
        Me.cmdBuscaCPF = New VBLibrary.VB6CommandButton()
        Me.txeArgumentoCPF = New VBLibrary.VB6MaskEdBox()
        Me.Label1 = New VBLibrary.VB6Label()
        Me.Frame1 = New VBLibrary.VB6Frame()
        Me.optOrdem_000 = New VBLibrary.VB6OptionButton()
        Me.optOrdem_001 = New VBLibrary.VB6OptionButton()
        Me.Frame3 = New VBLibrary.VB6Frame()
        Me.txTamBloco = New VBLibrary.VB6TextBox()
        Me.frBusca = New VBLibrary.VB6Frame()
        Me.cmdBuscaMat = New VBLibrary.VB6CommandButton()
        Me.txMatricula = New VBLibrary.VB6TextBox()
        Me.lblPessoaID = New VBLibrary.VB6Label()
        Me.frBuscaAlfa = New VBLibrary.VB6Frame()
        Me.chkReduzido = New VBLibrary.VB6CheckBox()
        Me.cmdBuscaNome = New VBLibrary.VB6CommandButton()
        Me.txArgumento = New VBLibrary.VB6TextBox()
        Me.optArgum_000 = New VBLibrary.VB6OptionButton()
        Me.optArgum_001 = New VBLibrary.VB6OptionButton()
        Me.Label5 = New VBLibrary.VB6Label()
        Me.frSelecao = New VBLibrary.VB6Frame()
        Me.optSelecao_002 = New VBLibrary.VB6OptionButton()
        Me.optSelecao_000 = New VBLibrary.VB6OptionButton()
        Me.optSelecao_001 = New VBLibrary.VB6OptionButton()
        Me.lblTituloEEM = New VBLibrary.VB6Label()
        Me.lblEspMatr = New VBLibrary.VB6Label()
        Me.SSTab1_TabPage1 = New System.Windows.Forms.TabPage()
        Me.cmdLimpa = New VBLibrary.VB6CommandButton()
        Me.cmdBusca = New VBLibrary.VB6CommandButton()
        Me.cbFilial = New VBLibrary.VB6ComboBox()
        Me.chkFilial = New VBLibrary.VB6CheckBox()
        Me.cmdPlist_001 = New VBLibrary.VB6CommandButton()
        Me.cmdPlist_000 = New VBLibrary.VB6CommandButton()
        Me.txSelDtDem = New VBLibrary.VB6MaskEdBox()
        Me.cbRelDem = New VBLibrary.VB6ComboBox()
        Me.txSelDtAdm = New VBLibrary.VB6MaskEdBox()
        Me.cbRelAdm = New VBLibrary.VB6ComboBox()
        Me.txSelLotacao = New VBLibrary.VB6TextBox()
        Me.txSelCargo = New VBLibrary.VB6TextBox()
        Me.chkDemissao = New VBLibrary.VB6CheckBox()
        Me.chkAdmissao = New VBLibrary.VB6CheckBox()
        Me.chkLotacao = New VBLibrary.VB6CheckBox()
        Me.chkCargo = New VBLibrary.VB6CheckBox()
        Me.chkTpPessoa = New VBLibrary.VB6CheckBox()
        Me.cbTpPess = New VBLibrary.VB6ComboBox()
        Me.Label2 = New VBLibrary.VB6Label()
        CType(Me.ImageList1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SSTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSTab1.SuspendLayout()
        Me.SSTab1_TabPage0.SuspendLayout()
        Me.frProcSeletivo.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.frBusca.SuspendLayout()
        Me.frBuscaAlfa.SuspendLayout()
        Me.frSelecao.SuspendLayout()
        Me.SSTab1_TabPage1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageList = Me.ImageList1_Control
        Me.ImageList1.MaskColor = System.Drawing.Color.Silver
        Me.ImageList1.Name = "ImageList1"
        Me.ImageList1.Name6 = "ImageList1"
        Me.ImageList1.ParentForm = Me
        '
        'ImageList1_Control
        '
        Me.ImageList1_Control.ImageStream = CType(resources.GetObject("ImageList1_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1_Control.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1_Control.Images.SetKeyName(0, "")
        Me.ImageList1_Control.Images.SetKeyName(1, "")
        Me.ImageList1_Control.Images.SetKeyName(2, "")
        Me.ImageList1_Control.Images.SetKeyName(3, "")
        '
        'TWPessoa
        '
        Me.TWPessoa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TWPessoa.Indent = 38
        Me.TWPessoa.LabelEdit = VBLibrary.MSComctlLib.LabelEditConstants.tvwManual
        Me.TWPessoa.Location = New System.Drawing.Point(328, 8)
        Me.TWPessoa.Name = "TWPessoa"
        Me.TWPessoa.ShowRootLines = False
        Me.TWPessoa.Size = New System.Drawing.Size(437, 409)
        Me.TWPessoa.TabIndex = 21
        '
        'cmdRestaura
        '
        Me.cmdRestaura.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRestaura.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRestaura.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRestaura.Location = New System.Drawing.Point(568, 423)
        Me.cmdRestaura.Name = "cmdRestaura"
        Me.cmdRestaura.Size = New System.Drawing.Size(97, 22)
        Me.cmdRestaura.TabIndex = 24
        Me.cmdRestaura.Text = "&Restaura"
        Me.cmdRestaura.UseVisualStyleBackColor = False
        '
        'cmdProxBloco
        '
        Me.cmdProxBloco.BackColor = System.Drawing.SystemColors.Control
        Me.cmdProxBloco.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdProxBloco.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdProxBloco.Location = New System.Drawing.Point(668, 423)
        Me.cmdProxBloco.Name = "cmdProxBloco"
        Me.cmdProxBloco.Size = New System.Drawing.Size(97, 22)
        Me.cmdProxBloco.TabIndex = 23
        Me.cmdProxBloco.Text = "&Próximo bloco"
        Me.cmdProxBloco.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(242, 396)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(73, 22)
        Me.cmdOK.TabIndex = 22
        Me.cmdOK.Text = "&Sai"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'SSTab1
        '
        Me.SSTab1.Controls.Add(Me.SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me.SSTab1_TabPage1)
        Me.SSTab1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab1.ItemSize = New System.Drawing.Size(62, 20)
        Me.SSTab1.Location = New System.Drawing.Point(8, 12)
        Me.SSTab1.Multiline = True
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 0
        Me.SSTab1.ShowToolTips = True
        Me.SSTab1.Size = New System.Drawing.Size(309, 377)
        Me.SSTab1.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.SSTab1.Tab = 0
        Me.SSTab1.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.SSTab1.TabIndex = 0
        Me.SSTab1.TabMaxWidth = 0.0!
        '
        'SSTab1_TabPage0
        '
        Me.SSTab1_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.SSTab1_TabPage0.Controls.Add(Me.frProcSeletivo)
        Me.SSTab1_TabPage0.Controls.Add(Me.Frame2)
        Me.SSTab1_TabPage0.Controls.Add(Me.Frame1)
        Me.SSTab1_TabPage0.Controls.Add(Me.Frame3)
        Me.SSTab1_TabPage0.Controls.Add(Me.frBusca)
        Me.SSTab1_TabPage0.Controls.Add(Me.frBuscaAlfa)
        Me.SSTab1_TabPage0.Controls.Add(Me.frSelecao)
        Me.SSTab1_TabPage0.Controls.Add(Me.lblTituloEEM)
        Me.SSTab1_TabPage0.Controls.Add(Me.lblEspMatr)
        Me.SSTab1_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab1_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.SSTab1_TabPage0.Name = "SSTab1_TabPage0"
        Me.SSTab1_TabPage0.Size = New System.Drawing.Size(301, 349)
        Me.SSTab1_TabPage0.TabIndex = 0
        Me.SSTab1_TabPage0.Text = "Geral"
        '
        'frProcSeletivo
        '
        Me.frProcSeletivo.BackColor = System.Drawing.SystemColors.Control
        Me.frProcSeletivo.Controls.Add(Me.cmdPlist_003)
        Me.frProcSeletivo.Controls.Add(Me.txCdProcesso)
        Me.frProcSeletivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frProcSeletivo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frProcSeletivo.Location = New System.Drawing.Point(12, 260)
        Me.frProcSeletivo.Name = "frProcSeletivo"
        Me.frProcSeletivo.Size = New System.Drawing.Size(285, 45)
        Me.frProcSeletivo.TabIndex = 49
        Me.frProcSeletivo.TabStop = False
        Me.frProcSeletivo.Text = "Busca por Processo Seletivo (Data Adm. Aprovada)"
        '
        'cmdPlist_003
        '
        Me.cmdPlist_003.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPlist_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPlist_003.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPlist_003.Location = New System.Drawing.Point(256, 15)
        Me.cmdPlist_003.Name = "cmdPlist_003"
        Me.cmdPlist_003.Size = New System.Drawing.Size(24, 22)
        Me.cmdPlist_003.TabIndex = 51
        Me.cmdPlist_003.Text = "..."
        Me.cmdPlist_003.UseVisualStyleBackColor = False
        '
        'txCdProcesso
        '
        Me.txCdProcesso.Enabled = False
        Me.txCdProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txCdProcesso.Location = New System.Drawing.Point(8, 16)
        Me.txCdProcesso.Name = "txCdProcesso"
        Me.txCdProcesso.Size = New System.Drawing.Size(245, 20)
        Me.txCdProcesso.TabIndex = 50
        Me.txCdProcesso.TabStop = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.cmdBuscaCPF)
        Me.Frame2.Controls.Add(Me.txeArgumentoCPF)
        Me.Frame2.Controls.Add(Me.Label1)
        Me.Frame2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(12, 216)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(285, 41)
        Me.Frame2.TabIndex = 45
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Busca por CPF"
        '
        'cmdBuscaCPF
        '
        Me.cmdBuscaCPF.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBuscaCPF.Enabled = False
        Me.cmdBuscaCPF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBuscaCPF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBuscaCPF.Location = New System.Drawing.Point(212, 12)
        Me.cmdBuscaCPF.Name = "cmdBuscaCPF"
        Me.cmdBuscaCPF.Size = New System.Drawing.Size(61, 21)
        Me.cmdBuscaCPF.TabIndex = 46
        Me.cmdBuscaCPF.Text = "&Busca"
        Me.cmdBuscaCPF.UseVisualStyleBackColor = False
        '
        'txeArgumentoCPF
        '
        Me.txeArgumentoCPF.AllowPromptAsInput = False
        Me.txeArgumentoCPF.ClipMode = VBLibrary.MSMask.ClipModeConstants.mskExcludeLiterals
        Me.txeArgumentoCPF.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.txeArgumentoCPF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeArgumentoCPF.HidePromptOnLeave = True
        Me.txeArgumentoCPF.Location = New System.Drawing.Point(72, 16)
        Me.txeArgumentoCPF.Mask = "###.###.###-##"
        Me.txeArgumentoCPF.Name = "txeArgumentoCPF"
        Me.txeArgumentoCPF.ResetOnPrompt = False
        Me.txeArgumentoCPF.ResetOnSpace = False
        Me.txeArgumentoCPF.Size = New System.Drawing.Size(121, 20)
        Me.txeArgumentoCPF.TabIndex = 47
        Me.txeArgumentoCPF.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(41, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(27, 13)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "CPF"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.optOrdem_000)
        Me.Frame1.Controls.Add(Me.optOrdem_001)
        Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(12, 76)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(201, 45)
        Me.Frame1.TabIndex = 16
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Ordem de Exibição"
        '
        'optOrdem_000
        '
        Me.optOrdem_000.BackColor = System.Drawing.SystemColors.Control
        Me.optOrdem_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optOrdem_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOrdem_000.Location = New System.Drawing.Point(8, 20)
        Me.optOrdem_000.Name = "optOrdem_000"
        Me.optOrdem_000.Size = New System.Drawing.Size(97, 17)
        Me.optOrdem_000.TabIndex = 18
        Me.optOrdem_000.TabStop = True
        Me.optOrdem_000.Text = "pela &Matrícula"
        Me.optOrdem_000.UseVisualStyleBackColor = False
        '
        'optOrdem_001
        '
        Me.optOrdem_001.BackColor = System.Drawing.SystemColors.Control
        Me.optOrdem_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optOrdem_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOrdem_001.Location = New System.Drawing.Point(112, 20)
        Me.optOrdem_001.Name = "optOrdem_001"
        Me.optOrdem_001.Size = New System.Drawing.Size(81, 18)
        Me.optOrdem_001.TabIndex = 17
        Me.optOrdem_001.TabStop = True
        Me.optOrdem_001.Text = "pelo &Nome"
        Me.optOrdem_001.UseVisualStyleBackColor = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.txTamBloco)
        Me.Frame3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(224, 76)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Size = New System.Drawing.Size(73, 45)
        Me.Frame3.TabIndex = 14
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Bloco"
        '
        'txTamBloco
        '
        Me.txTamBloco.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txTamBloco.Location = New System.Drawing.Point(8, 20)
        Me.txTamBloco.MaxLength = 3
        Me.txTamBloco.Name = "txTamBloco"
        Me.txTamBloco.Size = New System.Drawing.Size(53, 20)
        Me.txTamBloco.TabIndex = 15
        '
        'frBusca
        '
        Me.frBusca.BackColor = System.Drawing.SystemColors.Control
        Me.frBusca.Controls.Add(Me.cmdBuscaMat)
        Me.frBusca.Controls.Add(Me.txMatricula)
        Me.frBusca.Controls.Add(Me.lblPessoaID)
        Me.frBusca.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frBusca.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frBusca.Location = New System.Drawing.Point(12, 306)
        Me.frBusca.Name = "frBusca"
        Me.frBusca.Size = New System.Drawing.Size(285, 41)
        Me.frBusca.TabIndex = 11
        Me.frBusca.TabStop = False
        Me.frBusca.Text = "Busca Individual"
        Me.frBusca.Visible = False
        '
        'cmdBuscaMat
        '
        Me.cmdBuscaMat.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBuscaMat.Enabled = False
        Me.cmdBuscaMat.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBuscaMat.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBuscaMat.Location = New System.Drawing.Point(212, 12)
        Me.cmdBuscaMat.Name = "cmdBuscaMat"
        Me.cmdBuscaMat.Size = New System.Drawing.Size(61, 21)
        Me.cmdBuscaMat.TabIndex = 43
        Me.cmdBuscaMat.Text = "&Busca"
        Me.cmdBuscaMat.UseVisualStyleBackColor = False
        '
        'txMatricula
        '
        Me.txMatricula.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txMatricula.Location = New System.Drawing.Point(72, 16)
        Me.txMatricula.MaxLength = 10
        Me.txMatricula.Name = "txMatricula"
        Me.txMatricula.Size = New System.Drawing.Size(77, 20)
        Me.txMatricula.TabIndex = 12
        '
        'lblPessoaID
        '
        Me.lblPessoaID.AutoSize = True
        Me.lblPessoaID.BackColor = System.Drawing.SystemColors.Control
        Me.lblPessoaID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPessoaID.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPessoaID.Location = New System.Drawing.Point(17, 19)
        Me.lblPessoaID.Name = "lblPessoaID"
        Me.lblPessoaID.Size = New System.Drawing.Size(52, 13)
        Me.lblPessoaID.TabIndex = 13
        Me.lblPessoaID.Text = "Matrícula"
        '
        'frBuscaAlfa
        '
        Me.frBuscaAlfa.BackColor = System.Drawing.SystemColors.Control
        Me.frBuscaAlfa.Controls.Add(Me.chkReduzido)
        Me.frBuscaAlfa.Controls.Add(Me.cmdBuscaNome)
        Me.frBuscaAlfa.Controls.Add(Me.txArgumento)
        Me.frBuscaAlfa.Controls.Add(Me.optArgum_000)
        Me.frBuscaAlfa.Controls.Add(Me.optArgum_001)
        Me.frBuscaAlfa.Controls.Add(Me.Label5)
        Me.frBuscaAlfa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frBuscaAlfa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frBuscaAlfa.Location = New System.Drawing.Point(12, 124)
        Me.frBuscaAlfa.Name = "frBuscaAlfa"
        Me.frBuscaAlfa.Size = New System.Drawing.Size(285, 89)
        Me.frBuscaAlfa.TabIndex = 5
        Me.frBuscaAlfa.TabStop = False
        Me.frBuscaAlfa.Text = "Busca p/ nome"
        '
        'chkReduzido
        '
        Me.chkReduzido.BackColor = System.Drawing.SystemColors.Control
        Me.chkReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkReduzido.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkReduzido.Location = New System.Drawing.Point(176, 16)
        Me.chkReduzido.Name = "chkReduzido"
        Me.chkReduzido.Size = New System.Drawing.Size(106, 17)
        Me.chkReduzido.TabIndex = 52
        Me.chkReduzido.Text = "Nome Reduzido"
        Me.chkReduzido.UseVisualStyleBackColor = False
        '
        'cmdBuscaNome
        '
        Me.cmdBuscaNome.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBuscaNome.Enabled = False
        Me.cmdBuscaNome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBuscaNome.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBuscaNome.Location = New System.Drawing.Point(212, 56)
        Me.cmdBuscaNome.Name = "cmdBuscaNome"
        Me.cmdBuscaNome.Size = New System.Drawing.Size(61, 21)
        Me.cmdBuscaNome.TabIndex = 9
        Me.cmdBuscaNome.Text = "&Busca"
        Me.cmdBuscaNome.UseVisualStyleBackColor = False
        '
        'txArgumento
        '
        Me.txArgumento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txArgumento.Location = New System.Drawing.Point(72, 56)
        Me.txArgumento.MaxLength = 15
        Me.txArgumento.Name = "txArgumento"
        Me.txArgumento.Size = New System.Drawing.Size(133, 20)
        Me.txArgumento.TabIndex = 8
        '
        'optArgum_000
        '
        Me.optArgum_000.BackColor = System.Drawing.SystemColors.Control
        Me.optArgum_000.Checked = True
        Me.optArgum_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optArgum_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optArgum_000.Location = New System.Drawing.Point(12, 16)
        Me.optArgum_000.Name = "optArgum_000"
        Me.optArgum_000.Size = New System.Drawing.Size(148, 17)
        Me.optArgum_000.TabIndex = 7
        Me.optArgum_000.TabStop = True
        Me.optArgum_000.Text = "Iniciando pelo argumento"
        Me.optArgum_000.UseVisualStyleBackColor = False
        '
        'optArgum_001
        '
        Me.optArgum_001.BackColor = System.Drawing.SystemColors.Control
        Me.optArgum_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optArgum_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optArgum_001.Location = New System.Drawing.Point(12, 36)
        Me.optArgum_001.Name = "optArgum_001"
        Me.optArgum_001.Size = New System.Drawing.Size(192, 17)
        Me.optArgum_001.TabIndex = 6
        Me.optArgum_001.TabStop = True
        Me.optArgum_001.Text = "Argumento em qualquer posição"
        Me.optArgum_001.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(9, 59)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Argumento"
        '
        'frSelecao
        '
        Me.frSelecao.BackColor = System.Drawing.SystemColors.Control
        Me.frSelecao.Controls.Add(Me.optSelecao_002)
        Me.frSelecao.Controls.Add(Me.optSelecao_000)
        Me.frSelecao.Controls.Add(Me.optSelecao_001)
        Me.frSelecao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frSelecao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frSelecao.Location = New System.Drawing.Point(12, 28)
        Me.frSelecao.Name = "frSelecao"
        Me.frSelecao.Size = New System.Drawing.Size(285, 45)
        Me.frSelecao.TabIndex = 1
        Me.frSelecao.TabStop = False
        Me.frSelecao.Text = "Seleção"
        '
        'optSelecao_002
        '
        Me.optSelecao_002.BackColor = System.Drawing.SystemColors.Control
        Me.optSelecao_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSelecao_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSelecao_002.Location = New System.Drawing.Point(204, 20)
        Me.optSelecao_002.Name = "optSelecao_002"
        Me.optSelecao_002.Size = New System.Drawing.Size(57, 18)
        Me.optSelecao_002.TabIndex = 4
        Me.optSelecao_002.TabStop = True
        Me.optSelecao_002.Text = "&Todos"
        Me.optSelecao_002.UseVisualStyleBackColor = False
        '
        'optSelecao_000
        '
        Me.optSelecao_000.BackColor = System.Drawing.SystemColors.Control
        Me.optSelecao_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSelecao_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSelecao_000.Location = New System.Drawing.Point(8, 20)
        Me.optSelecao_000.Name = "optSelecao_000"
        Me.optSelecao_000.Size = New System.Drawing.Size(77, 18)
        Me.optSelecao_000.TabIndex = 3
        Me.optSelecao_000.TabStop = True
        Me.optSelecao_000.Text = "Só &ativos"
        Me.optSelecao_000.UseVisualStyleBackColor = False
        '
        'optSelecao_001
        '
        Me.optSelecao_001.BackColor = System.Drawing.SystemColors.Control
        Me.optSelecao_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSelecao_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSelecao_001.Location = New System.Drawing.Point(100, 20)
        Me.optSelecao_001.Name = "optSelecao_001"
        Me.optSelecao_001.Size = New System.Drawing.Size(89, 18)
        Me.optSelecao_001.TabIndex = 2
        Me.optSelecao_001.TabStop = True
        Me.optSelecao_001.Text = "Só &demitidos"
        Me.optSelecao_001.UseVisualStyleBackColor = False
        '
        'lblTituloEEM
        '
        Me.lblTituloEEM.AutoSize = True
        Me.lblTituloEEM.BackColor = System.Drawing.SystemColors.Control
        Me.lblTituloEEM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTituloEEM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTituloEEM.Location = New System.Drawing.Point(12, 8)
        Me.lblTituloEEM.Name = "lblTituloEEM"
        Me.lblTituloEEM.Size = New System.Drawing.Size(125, 13)
        Me.lblTituloEEM.TabIndex = 20
        Me.lblTituloEEM.Text = "Numeração de Matrícula"
        '
        'lblEspMatr
        '
        Me.lblEspMatr.BackColor = System.Drawing.SystemColors.Control
        Me.lblEspMatr.BorderStyle = VBLibrary.VB6BorderStyleConstants.vb6FixedSolid
        Me.lblEspMatr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEspMatr.ForeColor = System.Drawing.Color.Blue
        Me.lblEspMatr.Location = New System.Drawing.Point(148, 8)
        Me.lblEspMatr.Name = "lblEspMatr"
        Me.lblEspMatr.Size = New System.Drawing.Size(149, 17)
        Me.lblEspMatr.TabIndex = 19
        '
        'SSTab1_TabPage1
        '
        Me.SSTab1_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.SSTab1_TabPage1.Controls.Add(Me.cmdLimpa)
        Me.SSTab1_TabPage1.Controls.Add(Me.cmdBusca)
        Me.SSTab1_TabPage1.Controls.Add(Me.cbFilial)
        Me.SSTab1_TabPage1.Controls.Add(Me.chkFilial)
        Me.SSTab1_TabPage1.Controls.Add(Me.cmdPlist_001)
        Me.SSTab1_TabPage1.Controls.Add(Me.cmdPlist_000)
        Me.SSTab1_TabPage1.Controls.Add(Me.txSelDtDem)
        Me.SSTab1_TabPage1.Controls.Add(Me.cbRelDem)
        Me.SSTab1_TabPage1.Controls.Add(Me.txSelDtAdm)
        Me.SSTab1_TabPage1.Controls.Add(Me.cbRelAdm)
        Me.SSTab1_TabPage1.Controls.Add(Me.txSelLotacao)
        Me.SSTab1_TabPage1.Controls.Add(Me.txSelCargo)
        Me.SSTab1_TabPage1.Controls.Add(Me.chkDemissao)
        Me.SSTab1_TabPage1.Controls.Add(Me.chkAdmissao)
        Me.SSTab1_TabPage1.Controls.Add(Me.chkLotacao)
        Me.SSTab1_TabPage1.Controls.Add(Me.chkCargo)
        Me.SSTab1_TabPage1.Controls.Add(Me.chkTpPessoa)
        Me.SSTab1_TabPage1.Controls.Add(Me.cbTpPess)
        Me.SSTab1_TabPage1.Controls.Add(Me.Label2)
        Me.SSTab1_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab1_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.SSTab1_TabPage1.Name = "SSTab1_TabPage1"
        Me.SSTab1_TabPage1.Size = New System.Drawing.Size(301, 349)
        Me.SSTab1_TabPage1.TabIndex = 1
        Me.SSTab1_TabPage1.Text = "Outros Critérios"
        '
        'cmdLimpa
        '
        Me.cmdLimpa.BackColor = System.Drawing.SystemColors.Control
        Me.cmdLimpa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLimpa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdLimpa.Location = New System.Drawing.Point(152, 324)
        Me.cmdLimpa.Name = "cmdLimpa"
        Me.cmdLimpa.Size = New System.Drawing.Size(69, 21)
        Me.cmdLimpa.TabIndex = 44
        Me.cmdLimpa.Text = "&Limpa"
        Me.cmdLimpa.UseVisualStyleBackColor = False
        '
        'cmdBusca
        '
        Me.cmdBusca.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBusca.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBusca.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBusca.Location = New System.Drawing.Point(224, 324)
        Me.cmdBusca.Name = "cmdBusca"
        Me.cmdBusca.Size = New System.Drawing.Size(69, 21)
        Me.cmdBusca.TabIndex = 42
        Me.cmdBusca.Text = "&Busca"
        Me.cmdBusca.UseVisualStyleBackColor = False
        '
        'cbFilial
        '
        Me.cbFilial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbFilial.Enabled = False
        Me.cbFilial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbFilial.Location = New System.Drawing.Point(32, 44)
        Me.cbFilial.Name = "cbFilial"
        Me.cbFilial.Size = New System.Drawing.Size(266, 21)
        Me.cbFilial.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropDownList
        Me.cbFilial.TabIndex = 41
        '
        'chkFilial
        '
        Me.chkFilial.BackColor = System.Drawing.SystemColors.Control
        Me.chkFilial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFilial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkFilial.Location = New System.Drawing.Point(12, 28)
        Me.chkFilial.Name = "chkFilial"
        Me.chkFilial.Size = New System.Drawing.Size(133, 16)
        Me.chkFilial.TabIndex = 40
        Me.chkFilial.Text = "Filiais"
        Me.chkFilial.UseVisualStyleBackColor = False
        '
        'cmdPlist_001
        '
        Me.cmdPlist_001.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPlist_001.Enabled = False
        Me.cmdPlist_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPlist_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPlist_001.Location = New System.Drawing.Point(274, 171)
        Me.cmdPlist_001.Name = "cmdPlist_001"
        Me.cmdPlist_001.Size = New System.Drawing.Size(24, 22)
        Me.cmdPlist_001.TabIndex = 39
        Me.cmdPlist_001.Text = "..."
        Me.cmdPlist_001.UseVisualStyleBackColor = False
        '
        'cmdPlist_000
        '
        Me.cmdPlist_000.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPlist_000.Enabled = False
        Me.cmdPlist_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPlist_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPlist_000.Location = New System.Drawing.Point(274, 131)
        Me.cmdPlist_000.Name = "cmdPlist_000"
        Me.cmdPlist_000.Size = New System.Drawing.Size(24, 22)
        Me.cmdPlist_000.TabIndex = 38
        Me.cmdPlist_000.Text = "..."
        Me.cmdPlist_000.UseVisualStyleBackColor = False
        '
        'txSelDtDem
        '
        Me.txSelDtDem.ClipMode = VBLibrary.MSMask.ClipModeConstants.mskExcludeLiterals
        Me.txSelDtDem.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.txSelDtDem.Enabled = False
        Me.txSelDtDem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txSelDtDem.HidePromptOnLeave = True
        Me.txSelDtDem.Location = New System.Drawing.Point(168, 260)
        Me.txSelDtDem.Mask = "##/##/####"
        Me.txSelDtDem.Name = "txSelDtDem"
        Me.txSelDtDem.ResetOnPrompt = False
        Me.txSelDtDem.ResetOnSpace = False
        Me.txSelDtDem.Size = New System.Drawing.Size(77, 20)
        Me.txSelDtDem.TabIndex = 37
        Me.txSelDtDem.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'cbRelDem
        '
        Me.cbRelDem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbRelDem.Enabled = False
        Me.cbRelDem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbRelDem.Location = New System.Drawing.Point(32, 260)
        Me.cbRelDem.Name = "cbRelDem"
        Me.cbRelDem.Size = New System.Drawing.Size(129, 21)
        Me.cbRelDem.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropDownList
        Me.cbRelDem.TabIndex = 36
        '
        'txSelDtAdm
        '
        Me.txSelDtAdm.ClipMode = VBLibrary.MSMask.ClipModeConstants.mskExcludeLiterals
        Me.txSelDtAdm.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.txSelDtAdm.Enabled = False
        Me.txSelDtAdm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txSelDtAdm.HidePromptOnLeave = True
        Me.txSelDtAdm.Location = New System.Drawing.Point(168, 216)
        Me.txSelDtAdm.Mask = "##/##/####"
        Me.txSelDtAdm.Name = "txSelDtAdm"
        Me.txSelDtAdm.ResetOnPrompt = False
        Me.txSelDtAdm.ResetOnSpace = False
        Me.txSelDtAdm.Size = New System.Drawing.Size(77, 20)
        Me.txSelDtAdm.TabIndex = 35
        Me.txSelDtAdm.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'cbRelAdm
        '
        Me.cbRelAdm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbRelAdm.Enabled = False
        Me.cbRelAdm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbRelAdm.Location = New System.Drawing.Point(32, 216)
        Me.cbRelAdm.Name = "cbRelAdm"
        Me.cbRelAdm.Size = New System.Drawing.Size(129, 21)
        Me.cbRelAdm.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropDownList
        Me.cbRelAdm.TabIndex = 34
        '
        'txSelLotacao
        '
        Me.txSelLotacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txSelLotacao.Location = New System.Drawing.Point(32, 172)
        Me.txSelLotacao.Name = "txSelLotacao"
        Me.txSelLotacao.Size = New System.Drawing.Size(237, 20)
        Me.txSelLotacao.TabIndex = 33
        '
        'txSelCargo
        '
        Me.txSelCargo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txSelCargo.Location = New System.Drawing.Point(32, 132)
        Me.txSelCargo.Name = "txSelCargo"
        Me.txSelCargo.Size = New System.Drawing.Size(237, 20)
        Me.txSelCargo.TabIndex = 32
        '
        'chkDemissao
        '
        Me.chkDemissao.BackColor = System.Drawing.SystemColors.Control
        Me.chkDemissao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDemissao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDemissao.Location = New System.Drawing.Point(12, 244)
        Me.chkDemissao.Name = "chkDemissao"
        Me.chkDemissao.Size = New System.Drawing.Size(125, 16)
        Me.chkDemissao.TabIndex = 31
        Me.chkDemissao.Text = "Data de Demissão"
        Me.chkDemissao.UseVisualStyleBackColor = False
        '
        'chkAdmissao
        '
        Me.chkAdmissao.BackColor = System.Drawing.SystemColors.Control
        Me.chkAdmissao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAdmissao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAdmissao.Location = New System.Drawing.Point(12, 200)
        Me.chkAdmissao.Name = "chkAdmissao"
        Me.chkAdmissao.Size = New System.Drawing.Size(120, 16)
        Me.chkAdmissao.TabIndex = 30
        Me.chkAdmissao.Text = "Data de Admissão"
        Me.chkAdmissao.UseVisualStyleBackColor = False
        '
        'chkLotacao
        '
        Me.chkLotacao.BackColor = System.Drawing.SystemColors.Control
        Me.chkLotacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLotacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLotacao.Location = New System.Drawing.Point(12, 156)
        Me.chkLotacao.Name = "chkLotacao"
        Me.chkLotacao.Size = New System.Drawing.Size(65, 16)
        Me.chkLotacao.TabIndex = 29
        Me.chkLotacao.Text = "Lotação"
        Me.chkLotacao.UseVisualStyleBackColor = False
        '
        'chkCargo
        '
        Me.chkCargo.BackColor = System.Drawing.SystemColors.Control
        Me.chkCargo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCargo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCargo.Location = New System.Drawing.Point(12, 116)
        Me.chkCargo.Name = "chkCargo"
        Me.chkCargo.Size = New System.Drawing.Size(65, 16)
        Me.chkCargo.TabIndex = 28
        Me.chkCargo.Text = "Cargo"
        Me.chkCargo.UseVisualStyleBackColor = False
        '
        'chkTpPessoa
        '
        Me.chkTpPessoa.BackColor = System.Drawing.SystemColors.Control
        Me.chkTpPessoa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTpPessoa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTpPessoa.Location = New System.Drawing.Point(12, 72)
        Me.chkTpPessoa.Name = "chkTpPessoa"
        Me.chkTpPessoa.Size = New System.Drawing.Size(121, 16)
        Me.chkTpPessoa.TabIndex = 26
        Me.chkTpPessoa.Text = "Tipo de Pessoa"
        Me.chkTpPessoa.UseVisualStyleBackColor = False
        '
        'cbTpPess
        '
        Me.cbTpPess.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTpPess.Enabled = False
        Me.cbTpPess.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbTpPess.Location = New System.Drawing.Point(32, 88)
        Me.cbTpPess.Name = "cbTpPess"
        Me.cbTpPess.Size = New System.Drawing.Size(266, 21)
        Me.cbTpPess.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropDownList
        Me.cbTpPess.TabIndex = 25
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(12, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(193, 13)
        Me.Label2.TabIndex = 27
        Me.Label2.Text = "Marque os critérios adicionais de busca"
        '
        'fSelecao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(771, 446)
        Me.Controls.Add(Me.TWPessoa)
        Me.Controls.Add(Me.cmdRestaura)
        Me.Controls.Add(Me.cmdProxBloco)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.SSTab1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(111, 62)
        Me.MaxButton = False
        Me.MinButton = False
        Me.MinimizeBox = False
        Me.Name = "fSelecao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Seleção"
        CType(Me.ImageList1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SSTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSTab1.ResumeLayout(False)
        Me.SSTab1_TabPage0.ResumeLayout(False)
        Me.SSTab1_TabPage0.PerformLayout()
        Me.frProcSeletivo.ResumeLayout(False)
        Me.frProcSeletivo.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.frBusca.ResumeLayout(False)
        Me.frBusca.PerformLayout()
        Me.frBuscaAlfa.ResumeLayout(False)
        Me.frBuscaAlfa.PerformLayout()
        Me.frSelecao.ResumeLayout(False)
        Me.SSTab1_TabPage1.ResumeLayout(False)
        Me.SSTab1_TabPage1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents ImageList1 As VBLibrary.VB6ImageList
    Public WithEvents TWPessoa As VBLibrary.VB6TreeView
    Public WithEvents cmdRestaura As VBLibrary.VB6CommandButton
    Public WithEvents cmdProxBloco As VBLibrary.VB6CommandButton
    Public WithEvents cmdOK As VBLibrary.VB6CommandButton
    Public WithEvents SSTab1 As VBLibrary.VB6SSTab
    Public WithEvents SSTab1_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents frProcSeletivo As VBLibrary.VB6Frame
    Public WithEvents cmdPlist_003 As VBLibrary.VB6CommandButton
    Public WithEvents txCdProcesso As VBLibrary.VB6TextBox
    Public WithEvents Frame2 As VBLibrary.VB6Frame
    Public WithEvents cmdBuscaCPF As VBLibrary.VB6CommandButton
    Public WithEvents txeArgumentoCPF As VBLibrary.VB6MaskEdBox
    Public WithEvents Label1 As VBLibrary.VB6Label
    Public WithEvents Frame1 As VBLibrary.VB6Frame
    Public WithEvents optOrdem_000 As VBLibrary.VB6OptionButton
    Public WithEvents optOrdem_001 As VBLibrary.VB6OptionButton
    Public WithEvents Frame3 As VBLibrary.VB6Frame
    Public WithEvents txTamBloco As VBLibrary.VB6TextBox
    Public WithEvents frBusca As VBLibrary.VB6Frame
    Public WithEvents cmdBuscaMat As VBLibrary.VB6CommandButton
    Public WithEvents txMatricula As VBLibrary.VB6TextBox
    Public WithEvents lblPessoaID As VBLibrary.VB6Label
    Public WithEvents frBuscaAlfa As VBLibrary.VB6Frame
    Public WithEvents chkReduzido As VBLibrary.VB6CheckBox
    Public WithEvents cmdBuscaNome As VBLibrary.VB6CommandButton
    Public WithEvents txArgumento As VBLibrary.VB6TextBox
    Public WithEvents optArgum_000 As VBLibrary.VB6OptionButton
    Public WithEvents optArgum_001 As VBLibrary.VB6OptionButton
    Public WithEvents Label5 As VBLibrary.VB6Label
    Public WithEvents frSelecao As VBLibrary.VB6Frame
    Public WithEvents optSelecao_002 As VBLibrary.VB6OptionButton
    Public WithEvents optSelecao_000 As VBLibrary.VB6OptionButton
    Public WithEvents optSelecao_001 As VBLibrary.VB6OptionButton
    Public WithEvents lblTituloEEM As VBLibrary.VB6Label
    Public WithEvents lblEspMatr As VBLibrary.VB6Label
    Public WithEvents SSTab1_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents cmdLimpa As VBLibrary.VB6CommandButton
    Public WithEvents cmdBusca As VBLibrary.VB6CommandButton
    Public WithEvents cbFilial As VBLibrary.VB6ComboBox
    Public WithEvents chkFilial As VBLibrary.VB6CheckBox
    Public WithEvents cmdPlist_001 As VBLibrary.VB6CommandButton
    Public WithEvents cmdPlist_000 As VBLibrary.VB6CommandButton
    Public WithEvents txSelDtDem As VBLibrary.VB6MaskEdBox
    Public WithEvents cbRelDem As VBLibrary.VB6ComboBox
    Public WithEvents txSelDtAdm As VBLibrary.VB6MaskEdBox
    Public WithEvents cbRelAdm As VBLibrary.VB6ComboBox
    Public WithEvents txSelLotacao As VBLibrary.VB6TextBox
    Public WithEvents txSelCargo As VBLibrary.VB6TextBox
    Public WithEvents chkDemissao As VBLibrary.VB6CheckBox
    Public WithEvents chkAdmissao As VBLibrary.VB6CheckBox
    Public WithEvents chkLotacao As VBLibrary.VB6CheckBox
    Public WithEvents chkCargo As VBLibrary.VB6CheckBox
    Public WithEvents chkTpPessoa As VBLibrary.VB6CheckBox
    Public WithEvents cbTpPess As VBLibrary.VB6ComboBox
    Public WithEvents Label2 As VBLibrary.VB6Label
    Public WithEvents ImageList1_Control As System.Windows.Forms.ImageList
#End Region
End Class
