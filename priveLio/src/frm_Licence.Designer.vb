Partial Class frm_Licence
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Licence))
		Me.txtLicType2 = New System.Windows.Forms.TextBox()
		Me.lblLicType2 = New System.Windows.Forms.Label()
		Me.lblLicModel = New System.Windows.Forms.Label()
		Me.txtLicType3 = New System.Windows.Forms.TextBox()
		Me.cmbLicModel = New System.Windows.Forms.ComboBox()
		Me.txtLicType1 = New System.Windows.Forms.TextBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.txtExecLimit = New System.Windows.Forms.TextBox()
		Me.lblExecLimit = New System.Windows.Forms.Label()
		Me.lblLicType1 = New System.Windows.Forms.Label()
		Me.lblLicType = New System.Windows.Forms.Label()
		Me.cmbLicType = New System.Windows.Forms.ComboBox()
		Me.lblLicType3 = New System.Windows.Forms.Label()
		Me.grpMatchType = New System.Windows.Forms.GroupBox()
		Me.optMatchType_3 = New System.Windows.Forms.RadioButton()
		Me.optMatchType_5 = New System.Windows.Forms.RadioButton()
		Me.optMatchType_4 = New System.Windows.Forms.RadioButton()
		Me.optMatchType_0 = New System.Windows.Forms.RadioButton()
		Me.optMatchType_2 = New System.Windows.Forms.RadioButton()
		Me.optMatchType_1 = New System.Windows.Forms.RadioButton()
		Me.btnAbout = New System.Windows.Forms.Button()
		Me.stbStatus = New System.Windows.Forms.StatusBar()
		Me.lblMaxExecLimit = New System.Windows.Forms.Label()
		Me.btnGenKey = New System.Windows.Forms.Button()
		Me.grpCreateLicKey = New System.Windows.Forms.GroupBox()
		Me.btnNew = New System.Windows.Forms.Button()
		Me.btnCreateLicFile = New System.Windows.Forms.Button()
		Me.btnLoadKey = New System.Windows.Forms.Button()
		Me.lblMultiRange = New System.Windows.Forms.Label()
		Me.lblDivi = New System.Windows.Forms.Label()
		Me.lblMulti = New System.Windows.Forms.Label()
		Me.grpTypeOfKey = New System.Windows.Forms.GroupBox()
		Me.optTypeOfKey_0 = New System.Windows.Forms.RadioButton()
		Me.optTypeOfKey_2 = New System.Windows.Forms.RadioButton()
		Me.optTypeOfKey_1 = New System.Windows.Forms.RadioButton()
		Me.grpCheckLicKey = New System.Windows.Forms.GroupBox()
		Me.imgTLred = New System.Windows.Forms.PictureBox()
		Me.imgTLgreen = New System.Windows.Forms.PictureBox()
		Me.btnBrand = New System.Windows.Forms.Button()
		Me.btnCheck = New System.Windows.Forms.Button()
		Me.PictureBox1 = New System.Windows.Forms.PictureBox()
		Me.chkSerialNo = New System.Windows.Forms.CheckBox()
		Me.lblDiviRange = New System.Windows.Forms.Label()
		Me.lblAppl = New System.Windows.Forms.Label()
		Me.txtDivi = New System.Windows.Forms.TextBox()
		Me.txtMulti = New System.Windows.Forms.TextBox()
		Me.txtExpDate = New System.Windows.Forms.TextBox()
		Me.txtVSN = New System.Windows.Forms.TextBox()
		Me.txtLizenzNr = New System.Windows.Forms.TextBox()
		Me.txtSerienNr = New System.Windows.Forms.TextBox()
		Me.txtCompany = New System.Windows.Forms.TextBox()
		Me.txtUsr = New System.Windows.Forms.TextBox()
		Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
		Me.cmbAppl = New System.Windows.Forms.ComboBox()
		Me.lblMaxChar1 = New System.Windows.Forms.Label()
		Me.lblMaxChar2 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.cmbApplVersion = New System.Windows.Forms.ComboBox()
		Me.btnHelp = New System.Windows.Forms.Button()
		Me.btnExit = New System.Windows.Forms.Button()
		Me.lblExpDate = New System.Windows.Forms.Label()
		Me.lblApplVersion = New System.Windows.Forms.Label()
		Me.lblVSN = New System.Windows.Forms.Label()
		Me.lblLizenzNr = New System.Windows.Forms.Label()
		Me.lblSerienNr = New System.Windows.Forms.Label()
		Me.lblCompany = New System.Windows.Forms.Label()
		Me.lblUsr = New System.Windows.Forms.Label()
		Me.btAboutBox = New btAbout.btAboutBox()
		Me.btnLicCheck = New System.Windows.Forms.Button()
		Me.TabControl1 = New System.Windows.Forms.TabControl()
		Me.tabLicence = New System.Windows.Forms.TabPage()
		Me.lblNumberLicences = New System.Windows.Forms.Label()
		Me.cmbLicFileCount = New System.Windows.Forms.ComboBox()
		Me.cmbTrialPeriod = New System.Windows.Forms.ComboBox()
		Me.lblTrialPeriod = New System.Windows.Forms.Label()
		Me.btnApplyLanguage = New System.Windows.Forms.Button()
		Me.lblLanguage = New System.Windows.Forms.Label()
		Me.cmbLanguage = New System.Windows.Forms.ComboBox()
		Me.picConnected = New System.Windows.Forms.PictureBox()
		Me.picNotConnected = New System.Windows.Forms.PictureBox()
		Me.btnLicServerReConnect = New System.Windows.Forms.Button()
		Me.btnLicServerKeepAlive = New System.Windows.Forms.Button()
		Me.chkUseLicenceServer = New System.Windows.Forms.CheckBox()
		Me.tabServerOption = New System.Windows.Forms.TabPage()
		Me.grpLicServerConfig = New System.Windows.Forms.GroupBox()
		Me.lblLicNumLicences = New System.Windows.Forms.Label()
		Me.cmbNumOfLicences = New System.Windows.Forms.ComboBox()
		Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.timLicStatusChecker = New System.Windows.Forms.Timer(Me.components)
		Me.timKeepAlive = New System.Windows.Forms.Timer(Me.components)
		Me.conMenu = New System.Windows.Forms.MainMenu(Me.components)
		Me.mnuOptions = New System.Windows.Forms.MenuItem()
		Me.mnuCheck4Updates = New System.Windows.Forms.MenuItem()
		Me.mnuSetAutoUpdateCheck = New System.Windows.Forms.MenuItem()
		Me.grpMatchType.SuspendLayout()
		Me.grpCreateLicKey.SuspendLayout()
		Me.grpTypeOfKey.SuspendLayout()
		Me.grpCheckLicKey.SuspendLayout()
		CType(Me.imgTLred, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.imgTLgreen, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TabControl1.SuspendLayout()
		Me.tabLicence.SuspendLayout()
		CType(Me.picConnected, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.picNotConnected, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.tabServerOption.SuspendLayout()
		Me.grpLicServerConfig.SuspendLayout()
		CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'txtLicType2
		'
		Me.txtLicType2.AcceptsReturn = True
		Me.txtLicType2.BackColor = System.Drawing.SystemColors.Window
		Me.txtLicType2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtLicType2.ForeColor = System.Drawing.Color.Black
		Me.txtLicType2.Location = New System.Drawing.Point(128, 116)
		Me.txtLicType2.MaxLength = 0
		Me.txtLicType2.Name = "txtLicType2"
		Me.txtLicType2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtLicType2.Size = New System.Drawing.Size(164, 20)
		Me.txtLicType2.TabIndex = 252
		'
		'lblLicType2
		'
		Me.lblLicType2.BackColor = System.Drawing.SystemColors.Control
		Me.lblLicType2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblLicType2.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblLicType2.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.lblLicType2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblLicType2.Location = New System.Drawing.Point(8, 116)
		Me.lblLicType2.Name = "lblLicType2"
		Me.lblLicType2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblLicType2.Size = New System.Drawing.Size(120, 20)
		Me.lblLicType2.TabIndex = 253
		Me.lblLicType2.Text = "Label"
		'
		'lblLicModel
		'
		Me.lblLicModel.BackColor = System.Drawing.SystemColors.Control
		Me.lblLicModel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblLicModel.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblLicModel.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.lblLicModel.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblLicModel.Location = New System.Drawing.Point(8, 44)
		Me.lblLicModel.Name = "lblLicModel"
		Me.lblLicModel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblLicModel.Size = New System.Drawing.Size(120, 20)
		Me.lblLicModel.TabIndex = 255
		Me.lblLicModel.Text = "Licenceing model"
		'
		'txtLicType3
		'
		Me.txtLicType3.AcceptsReturn = True
		Me.txtLicType3.BackColor = System.Drawing.SystemColors.Window
		Me.txtLicType3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtLicType3.ForeColor = System.Drawing.Color.Black
		Me.txtLicType3.Location = New System.Drawing.Point(128, 140)
		Me.txtLicType3.MaxLength = 0
		Me.txtLicType3.Name = "txtLicType3"
		Me.txtLicType3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtLicType3.Size = New System.Drawing.Size(164, 20)
		Me.txtLicType3.TabIndex = 256
		'
		'cmbLicModel
		'
		Me.cmbLicModel.BackColor = System.Drawing.SystemColors.Window
		Me.cmbLicModel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbLicModel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbLicModel.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbLicModel.Location = New System.Drawing.Point(128, 44)
		Me.cmbLicModel.Name = "cmbLicModel"
		Me.cmbLicModel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbLicModel.Size = New System.Drawing.Size(164, 21)
		Me.cmbLicModel.TabIndex = 254
		'
		'txtLicType1
		'
		Me.txtLicType1.AcceptsReturn = True
		Me.txtLicType1.BackColor = System.Drawing.SystemColors.Window
		Me.txtLicType1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtLicType1.ForeColor = System.Drawing.Color.Black
		Me.txtLicType1.Location = New System.Drawing.Point(128, 92)
		Me.txtLicType1.MaxLength = 0
		Me.txtLicType1.Name = "txtLicType1"
		Me.txtLicType1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtLicType1.Size = New System.Drawing.Size(164, 20)
		Me.txtLicType1.TabIndex = 248
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.Black
		Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Label4.Location = New System.Drawing.Point(4, 194)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(456, 4)
		Me.Label4.TabIndex = 350
		Me.Label4.Text = "Label4"
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Black
		Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Label2.Location = New System.Drawing.Point(4, 102)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(456, 4)
		Me.Label2.TabIndex = 349
		Me.Label2.Text = "Label2"
		'
		'txtExecLimit
		'
		Me.txtExecLimit.AcceptsReturn = True
		Me.txtExecLimit.BackColor = System.Drawing.SystemColors.Window
		Me.txtExecLimit.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtExecLimit.ForeColor = System.Drawing.Color.Black
		Me.txtExecLimit.Location = New System.Drawing.Point(92, 286)
		Me.txtExecLimit.MaxLength = 0
		Me.txtExecLimit.Name = "txtExecLimit"
		Me.txtExecLimit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtExecLimit.Size = New System.Drawing.Size(64, 20)
		Me.txtExecLimit.TabIndex = 343
		'
		'lblExecLimit
		'
		Me.lblExecLimit.BackColor = System.Drawing.SystemColors.Control
		Me.lblExecLimit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblExecLimit.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblExecLimit.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.lblExecLimit.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblExecLimit.Location = New System.Drawing.Point(4, 286)
		Me.lblExecLimit.Name = "lblExecLimit"
		Me.lblExecLimit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblExecLimit.Size = New System.Drawing.Size(88, 20)
		Me.lblExecLimit.TabIndex = 342
		Me.lblExecLimit.Text = "Executions limit"
		'
		'lblLicType1
		'
		Me.lblLicType1.BackColor = System.Drawing.SystemColors.Control
		Me.lblLicType1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblLicType1.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblLicType1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.lblLicType1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblLicType1.Location = New System.Drawing.Point(8, 92)
		Me.lblLicType1.Name = "lblLicType1"
		Me.lblLicType1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblLicType1.Size = New System.Drawing.Size(120, 20)
		Me.lblLicType1.TabIndex = 249
		Me.lblLicType1.Text = "Label"
		'
		'lblLicType
		'
		Me.lblLicType.BackColor = System.Drawing.SystemColors.Control
		Me.lblLicType.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblLicType.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblLicType.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.lblLicType.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblLicType.Location = New System.Drawing.Point(8, 68)
		Me.lblLicType.Name = "lblLicType"
		Me.lblLicType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblLicType.Size = New System.Drawing.Size(120, 20)
		Me.lblLicType.TabIndex = 251
		Me.lblLicType.Text = "Licence type"
		'
		'cmbLicType
		'
		Me.cmbLicType.BackColor = System.Drawing.SystemColors.Window
		Me.cmbLicType.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbLicType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbLicType.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbLicType.Location = New System.Drawing.Point(128, 68)
		Me.cmbLicType.Name = "cmbLicType"
		Me.cmbLicType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbLicType.Size = New System.Drawing.Size(164, 21)
		Me.cmbLicType.TabIndex = 250
		'
		'lblLicType3
		'
		Me.lblLicType3.BackColor = System.Drawing.SystemColors.Control
		Me.lblLicType3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblLicType3.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblLicType3.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.lblLicType3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblLicType3.Location = New System.Drawing.Point(8, 140)
		Me.lblLicType3.Name = "lblLicType3"
		Me.lblLicType3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblLicType3.Size = New System.Drawing.Size(120, 20)
		Me.lblLicType3.TabIndex = 257
		Me.lblLicType3.Text = "Label"
		'
		'grpMatchType
		'
		Me.grpMatchType.Controls.Add(Me.optMatchType_3)
		Me.grpMatchType.Controls.Add(Me.optMatchType_5)
		Me.grpMatchType.Controls.Add(Me.optMatchType_4)
		Me.grpMatchType.Controls.Add(Me.optMatchType_0)
		Me.grpMatchType.Controls.Add(Me.optMatchType_2)
		Me.grpMatchType.Controls.Add(Me.optMatchType_1)
		Me.grpMatchType.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.grpMatchType.Location = New System.Drawing.Point(264, 110)
		Me.grpMatchType.Name = "grpMatchType"
		Me.grpMatchType.Size = New System.Drawing.Size(192, 80)
		Me.grpMatchType.TabIndex = 348
		Me.grpMatchType.TabStop = False
		Me.grpMatchType.Text = "Match type"
		'
		'optMatchType_3
		'
		Me.optMatchType_3.BackColor = System.Drawing.SystemColors.Control
		Me.optMatchType_3.Cursor = System.Windows.Forms.Cursors.Default
		Me.optMatchType_3.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.optMatchType_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optMatchType_3.Location = New System.Drawing.Point(100, 16)
		Me.optMatchType_3.Name = "optMatchType_3"
		Me.optMatchType_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optMatchType_3.Size = New System.Drawing.Size(88, 17)
		Me.optMatchType_3.TabIndex = 33
		Me.optMatchType_3.TabStop = True
		Me.optMatchType_3.Text = "MAC address"
		Me.optMatchType_3.UseVisualStyleBackColor = False
		'
		'optMatchType_5
		'
		Me.optMatchType_5.BackColor = System.Drawing.SystemColors.Control
		Me.optMatchType_5.Cursor = System.Windows.Forms.Cursors.Default
		Me.optMatchType_5.Enabled = False
		Me.optMatchType_5.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.optMatchType_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optMatchType_5.Location = New System.Drawing.Point(100, 56)
		Me.optMatchType_5.Name = "optMatchType_5"
		Me.optMatchType_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optMatchType_5.Size = New System.Drawing.Size(88, 17)
		Me.optMatchType_5.TabIndex = 35
		Me.optMatchType_5.TabStop = True
		Me.optMatchType_5.Text = "n/a"
		Me.optMatchType_5.UseVisualStyleBackColor = False
		'
		'optMatchType_4
		'
		Me.optMatchType_4.BackColor = System.Drawing.SystemColors.Control
		Me.optMatchType_4.Cursor = System.Windows.Forms.Cursors.Default
		Me.optMatchType_4.Enabled = False
		Me.optMatchType_4.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.optMatchType_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optMatchType_4.Location = New System.Drawing.Point(100, 36)
		Me.optMatchType_4.Name = "optMatchType_4"
		Me.optMatchType_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optMatchType_4.Size = New System.Drawing.Size(88, 17)
		Me.optMatchType_4.TabIndex = 34
		Me.optMatchType_4.TabStop = True
		Me.optMatchType_4.Text = "n/a"
		Me.optMatchType_4.UseVisualStyleBackColor = False
		'
		'optMatchType_0
		'
		Me.optMatchType_0.BackColor = System.Drawing.SystemColors.Control
		Me.optMatchType_0.Cursor = System.Windows.Forms.Cursors.Default
		Me.optMatchType_0.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.optMatchType_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optMatchType_0.Location = New System.Drawing.Point(8, 16)
		Me.optMatchType_0.Name = "optMatchType_0"
		Me.optMatchType_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optMatchType_0.Size = New System.Drawing.Size(88, 17)
		Me.optMatchType_0.TabIndex = 29
		Me.optMatchType_0.TabStop = True
		Me.optMatchType_0.Text = "NO check"
		Me.optMatchType_0.UseVisualStyleBackColor = False
		'
		'optMatchType_2
		'
		Me.optMatchType_2.BackColor = System.Drawing.SystemColors.Control
		Me.optMatchType_2.Cursor = System.Windows.Forms.Cursors.Default
		Me.optMatchType_2.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.optMatchType_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optMatchType_2.Location = New System.Drawing.Point(8, 56)
		Me.optMatchType_2.Name = "optMatchType_2"
		Me.optMatchType_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optMatchType_2.Size = New System.Drawing.Size(88, 17)
		Me.optMatchType_2.TabIndex = 32
		Me.optMatchType_2.TabStop = True
		Me.optMatchType_2.Text = "CPU ID"
		Me.optMatchType_2.UseVisualStyleBackColor = False
		'
		'optMatchType_1
		'
		Me.optMatchType_1.BackColor = System.Drawing.SystemColors.Control
		Me.optMatchType_1.Cursor = System.Windows.Forms.Cursors.Default
		Me.optMatchType_1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.optMatchType_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optMatchType_1.Location = New System.Drawing.Point(8, 36)
		Me.optMatchType_1.Name = "optMatchType_1"
		Me.optMatchType_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optMatchType_1.Size = New System.Drawing.Size(88, 17)
		Me.optMatchType_1.TabIndex = 30
		Me.optMatchType_1.TabStop = True
		Me.optMatchType_1.Text = "Volume S/N"
		Me.optMatchType_1.UseVisualStyleBackColor = False
		'
		'btnAbout
		'
		Me.btnAbout.BackColor = System.Drawing.SystemColors.Control
		Me.btnAbout.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnAbout.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.btnAbout.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnAbout.Location = New System.Drawing.Point(580, 234)
		Me.btnAbout.Name = "btnAbout"
		Me.btnAbout.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnAbout.Size = New System.Drawing.Size(66, 25)
		Me.btnAbout.TabIndex = 346
		Me.btnAbout.Text = "About..."
		Me.btnAbout.UseVisualStyleBackColor = False
		'
		'stbStatus
		'
		Me.stbStatus.Location = New System.Drawing.Point(0, 430)
		Me.stbStatus.Name = "stbStatus"
		Me.stbStatus.Size = New System.Drawing.Size(672, 22)
		Me.stbStatus.TabIndex = 345
		'
		'lblMaxExecLimit
		'
		Me.lblMaxExecLimit.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.lblMaxExecLimit.Location = New System.Drawing.Point(160, 290)
		Me.lblMaxExecLimit.Name = "lblMaxExecLimit"
		Me.lblMaxExecLimit.Size = New System.Drawing.Size(292, 20)
		Me.lblMaxExecLimit.TabIndex = 344
		Me.lblMaxExecLimit.Text = "max. no of execution  before appl. will  die"
		'
		'btnGenKey
		'
		Me.btnGenKey.BackColor = System.Drawing.SystemColors.Control
		Me.btnGenKey.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnGenKey.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.btnGenKey.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnGenKey.Location = New System.Drawing.Point(80, 52)
		Me.btnGenKey.Name = "btnGenKey"
		Me.btnGenKey.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnGenKey.Size = New System.Drawing.Size(66, 25)
		Me.btnGenKey.TabIndex = 0
		Me.btnGenKey.Text = "Generate"
		Me.btnGenKey.UseVisualStyleBackColor = False
		'
		'grpCreateLicKey
		'
		Me.grpCreateLicKey.Controls.Add(Me.btnGenKey)
		Me.grpCreateLicKey.Controls.Add(Me.btnNew)
		Me.grpCreateLicKey.Controls.Add(Me.btnCreateLicFile)
		Me.grpCreateLicKey.Controls.Add(Me.btnLoadKey)
		Me.grpCreateLicKey.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.grpCreateLicKey.Location = New System.Drawing.Point(500, 6)
		Me.grpCreateLicKey.Name = "grpCreateLicKey"
		Me.grpCreateLicKey.Size = New System.Drawing.Size(152, 84)
		Me.grpCreateLicKey.TabIndex = 340
		Me.grpCreateLicKey.TabStop = False
		Me.grpCreateLicKey.Text = "Create Licence Key"
		'
		'btnNew
		'
		Me.btnNew.BackColor = System.Drawing.SystemColors.Control
		Me.btnNew.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnNew.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.btnNew.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnNew.Location = New System.Drawing.Point(8, 20)
		Me.btnNew.Name = "btnNew"
		Me.btnNew.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnNew.Size = New System.Drawing.Size(66, 25)
		Me.btnNew.TabIndex = 23
		Me.btnNew.Text = "New"
		Me.btnNew.UseVisualStyleBackColor = False
		'
		'btnCreateLicFile
		'
		Me.btnCreateLicFile.BackColor = System.Drawing.SystemColors.Control
		Me.btnCreateLicFile.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnCreateLicFile.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.btnCreateLicFile.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnCreateLicFile.Location = New System.Drawing.Point(8, 52)
		Me.btnCreateLicFile.Name = "btnCreateLicFile"
		Me.btnCreateLicFile.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnCreateLicFile.Size = New System.Drawing.Size(66, 25)
		Me.btnCreateLicFile.TabIndex = 246
		Me.btnCreateLicFile.Text = "Template"
		Me.btnCreateLicFile.UseVisualStyleBackColor = False
		'
		'btnLoadKey
		'
		Me.btnLoadKey.BackColor = System.Drawing.SystemColors.Control
		Me.btnLoadKey.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnLoadKey.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.btnLoadKey.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnLoadKey.Location = New System.Drawing.Point(80, 20)
		Me.btnLoadKey.Name = "btnLoadKey"
		Me.btnLoadKey.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnLoadKey.Size = New System.Drawing.Size(66, 25)
		Me.btnLoadKey.TabIndex = 305
		Me.btnLoadKey.Text = "Load"
		Me.btnLoadKey.UseVisualStyleBackColor = False
		'
		'lblMultiRange
		'
		Me.lblMultiRange.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.lblMultiRange.Location = New System.Drawing.Point(160, 410)
		Me.lblMultiRange.Name = "lblMultiRange"
		Me.lblMultiRange.Size = New System.Drawing.Size(128, 20)
		Me.lblMultiRange.TabIndex = 336
		Me.lblMultiRange.Text = "between 1,000-9,999"
		'
		'lblDivi
		'
		Me.lblDivi.BackColor = System.Drawing.SystemColors.Control
		Me.lblDivi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblDivi.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblDivi.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.lblDivi.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblDivi.Location = New System.Drawing.Point(4, 430)
		Me.lblDivi.Name = "lblDivi"
		Me.lblDivi.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblDivi.Size = New System.Drawing.Size(88, 20)
		Me.lblDivi.TabIndex = 334
		Me.lblDivi.Text = "Divisor value"
		'
		'lblMulti
		'
		Me.lblMulti.BackColor = System.Drawing.SystemColors.Control
		Me.lblMulti.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblMulti.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblMulti.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.lblMulti.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblMulti.Location = New System.Drawing.Point(4, 406)
		Me.lblMulti.Name = "lblMulti"
		Me.lblMulti.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblMulti.Size = New System.Drawing.Size(88, 20)
		Me.lblMulti.TabIndex = 332
		Me.lblMulti.Text = "Multiplier value"
		'
		'grpTypeOfKey
		'
		Me.grpTypeOfKey.Controls.Add(Me.optTypeOfKey_0)
		Me.grpTypeOfKey.Controls.Add(Me.optTypeOfKey_2)
		Me.grpTypeOfKey.Controls.Add(Me.optTypeOfKey_1)
		Me.grpTypeOfKey.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.grpTypeOfKey.Location = New System.Drawing.Point(264, 202)
		Me.grpTypeOfKey.Name = "grpTypeOfKey"
		Me.grpTypeOfKey.Size = New System.Drawing.Size(192, 80)
		Me.grpTypeOfKey.TabIndex = 331
		Me.grpTypeOfKey.TabStop = False
		Me.grpTypeOfKey.Text = "Licence type"
		'
		'optTypeOfKey_0
		'
		Me.optTypeOfKey_0.BackColor = System.Drawing.SystemColors.Control
		Me.optTypeOfKey_0.Cursor = System.Windows.Forms.Cursors.Default
		Me.optTypeOfKey_0.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.optTypeOfKey_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTypeOfKey_0.Location = New System.Drawing.Point(8, 16)
		Me.optTypeOfKey_0.Name = "optTypeOfKey_0"
		Me.optTypeOfKey_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optTypeOfKey_0.Size = New System.Drawing.Size(180, 17)
		Me.optTypeOfKey_0.TabIndex = 29
		Me.optTypeOfKey_0.TabStop = True
		Me.optTypeOfKey_0.Text = "30 days Trial Key"
		Me.optTypeOfKey_0.UseVisualStyleBackColor = False
		'
		'optTypeOfKey_2
		'
		Me.optTypeOfKey_2.BackColor = System.Drawing.SystemColors.Control
		Me.optTypeOfKey_2.Cursor = System.Windows.Forms.Cursors.Default
		Me.optTypeOfKey_2.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.optTypeOfKey_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTypeOfKey_2.Location = New System.Drawing.Point(8, 56)
		Me.optTypeOfKey_2.Name = "optTypeOfKey_2"
		Me.optTypeOfKey_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optTypeOfKey_2.Size = New System.Drawing.Size(180, 17)
		Me.optTypeOfKey_2.TabIndex = 32
		Me.optTypeOfKey_2.TabStop = True
		Me.optTypeOfKey_2.Text = "Unlimited Licence Key"
		Me.optTypeOfKey_2.UseVisualStyleBackColor = False
		'
		'optTypeOfKey_1
		'
		Me.optTypeOfKey_1.BackColor = System.Drawing.SystemColors.Control
		Me.optTypeOfKey_1.Cursor = System.Windows.Forms.Cursors.Default
		Me.optTypeOfKey_1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.optTypeOfKey_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTypeOfKey_1.Location = New System.Drawing.Point(8, 36)
		Me.optTypeOfKey_1.Name = "optTypeOfKey_1"
		Me.optTypeOfKey_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optTypeOfKey_1.Size = New System.Drawing.Size(180, 17)
		Me.optTypeOfKey_1.TabIndex = 30
		Me.optTypeOfKey_1.TabStop = True
		Me.optTypeOfKey_1.Text = "Individual Trial Key (5-30 days)"
		Me.optTypeOfKey_1.UseVisualStyleBackColor = False
		'
		'grpCheckLicKey
		'
		Me.grpCheckLicKey.Controls.Add(Me.imgTLred)
		Me.grpCheckLicKey.Controls.Add(Me.imgTLgreen)
		Me.grpCheckLicKey.Controls.Add(Me.btnBrand)
		Me.grpCheckLicKey.Controls.Add(Me.btnCheck)
		Me.grpCheckLicKey.Controls.Add(Me.PictureBox1)
		Me.grpCheckLicKey.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.grpCheckLicKey.Location = New System.Drawing.Point(500, 110)
		Me.grpCheckLicKey.Name = "grpCheckLicKey"
		Me.grpCheckLicKey.Size = New System.Drawing.Size(152, 80)
		Me.grpCheckLicKey.TabIndex = 339
		Me.grpCheckLicKey.TabStop = False
		Me.grpCheckLicKey.Text = "Check Licence Key"
		'
		'imgTLred
		'
		Me.imgTLred.BackColor = System.Drawing.Color.Transparent
		Me.imgTLred.Cursor = System.Windows.Forms.Cursors.Default
		Me.imgTLred.Image = CType(resources.GetObject("imgTLred.Image"), System.Drawing.Image)
		Me.imgTLred.Location = New System.Drawing.Point(88, 52)
		Me.imgTLred.Name = "imgTLred"
		Me.imgTLred.Size = New System.Drawing.Size(48, 20)
		Me.imgTLred.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		Me.imgTLred.TabIndex = 296
		Me.imgTLred.TabStop = False
		'
		'imgTLgreen
		'
		Me.imgTLgreen.BackColor = System.Drawing.Color.Transparent
		Me.imgTLgreen.Cursor = System.Windows.Forms.Cursors.Default
		Me.imgTLgreen.Image = CType(resources.GetObject("imgTLgreen.Image"), System.Drawing.Image)
		Me.imgTLgreen.Location = New System.Drawing.Point(88, 52)
		Me.imgTLgreen.Name = "imgTLgreen"
		Me.imgTLgreen.Size = New System.Drawing.Size(48, 20)
		Me.imgTLgreen.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		Me.imgTLgreen.TabIndex = 295
		Me.imgTLgreen.TabStop = False
		'
		'btnBrand
		'
		Me.btnBrand.BackColor = System.Drawing.SystemColors.Control
		Me.btnBrand.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnBrand.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.btnBrand.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnBrand.Location = New System.Drawing.Point(8, 20)
		Me.btnBrand.Name = "btnBrand"
		Me.btnBrand.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnBrand.Size = New System.Drawing.Size(66, 25)
		Me.btnBrand.TabIndex = 4
		Me.btnBrand.Text = "Brand"
		Me.btnBrand.UseVisualStyleBackColor = False
		'
		'btnCheck
		'
		Me.btnCheck.BackColor = System.Drawing.SystemColors.Control
		Me.btnCheck.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnCheck.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.btnCheck.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnCheck.Location = New System.Drawing.Point(80, 20)
		Me.btnCheck.Name = "btnCheck"
		Me.btnCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnCheck.Size = New System.Drawing.Size(66, 25)
		Me.btnCheck.TabIndex = 3
		Me.btnCheck.Text = "Check"
		Me.btnCheck.UseVisualStyleBackColor = False
		'
		'PictureBox1
		'
		Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
		Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Default
		Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
		Me.PictureBox1.Location = New System.Drawing.Point(88, 52)
		Me.PictureBox1.Name = "PictureBox1"
		Me.PictureBox1.Size = New System.Drawing.Size(48, 20)
		Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		Me.PictureBox1.TabIndex = 297
		Me.PictureBox1.TabStop = False
		'
		'chkSerialNo
		'
		Me.chkSerialNo.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.chkSerialNo.Location = New System.Drawing.Point(264, 82)
		Me.chkSerialNo.Name = "chkSerialNo"
		Me.chkSerialNo.Size = New System.Drawing.Size(148, 16)
		Me.chkSerialNo.TabIndex = 338
		Me.chkSerialNo.Text = "Serial no = Version no"
		'
		'lblDiviRange
		'
		Me.lblDiviRange.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.lblDiviRange.Location = New System.Drawing.Point(160, 434)
		Me.lblDiviRange.Name = "lblDiviRange"
		Me.lblDiviRange.Size = New System.Drawing.Size(128, 20)
		Me.lblDiviRange.TabIndex = 337
		Me.lblDiviRange.Text = "between 1,000-9,999"
		'
		'lblAppl
		'
		Me.lblAppl.BackColor = System.Drawing.SystemColors.Control
		Me.lblAppl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblAppl.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblAppl.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.lblAppl.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblAppl.Location = New System.Drawing.Point(4, 358)
		Me.lblAppl.Name = "lblAppl"
		Me.lblAppl.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblAppl.Size = New System.Drawing.Size(88, 20)
		Me.lblAppl.TabIndex = 330
		Me.lblAppl.Text = "Application"
		'
		'txtDivi
		'
		Me.txtDivi.AcceptsReturn = True
		Me.txtDivi.BackColor = System.Drawing.SystemColors.Window
		Me.txtDivi.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtDivi.Enabled = False
		Me.txtDivi.ForeColor = System.Drawing.Color.Black
		Me.txtDivi.Location = New System.Drawing.Point(92, 430)
		Me.txtDivi.MaxLength = 0
		Me.txtDivi.Name = "txtDivi"
		Me.txtDivi.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtDivi.Size = New System.Drawing.Size(64, 20)
		Me.txtDivi.TabIndex = 335
		'
		'txtMulti
		'
		Me.txtMulti.AcceptsReturn = True
		Me.txtMulti.BackColor = System.Drawing.SystemColors.Window
		Me.txtMulti.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtMulti.Enabled = False
		Me.txtMulti.ForeColor = System.Drawing.Color.Black
		Me.txtMulti.Location = New System.Drawing.Point(92, 406)
		Me.txtMulti.MaxLength = 0
		Me.txtMulti.Name = "txtMulti"
		Me.txtMulti.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtMulti.Size = New System.Drawing.Size(64, 20)
		Me.txtMulti.TabIndex = 333
		'
		'txtExpDate
		'
		Me.txtExpDate.AcceptsReturn = True
		Me.txtExpDate.BackColor = System.Drawing.SystemColors.Window
		Me.txtExpDate.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtExpDate.Enabled = False
		Me.txtExpDate.ForeColor = System.Drawing.Color.Black
		Me.txtExpDate.Location = New System.Drawing.Point(92, 202)
		Me.txtExpDate.MaxLength = 0
		Me.txtExpDate.Name = "txtExpDate"
		Me.txtExpDate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtExpDate.Size = New System.Drawing.Size(64, 20)
		Me.txtExpDate.TabIndex = 324
		Me.txtExpDate.Text = "00:00:00"
		'
		'txtVSN
		'
		Me.txtVSN.AcceptsReturn = True
		Me.txtVSN.BackColor = System.Drawing.SystemColors.Window
		Me.txtVSN.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtVSN.ForeColor = System.Drawing.Color.Black
		Me.txtVSN.Location = New System.Drawing.Point(92, 110)
		Me.txtVSN.MaxLength = 0
		Me.txtVSN.Name = "txtVSN"
		Me.txtVSN.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtVSN.Size = New System.Drawing.Size(164, 20)
		Me.txtVSN.TabIndex = 319
		'
		'txtLizenzNr
		'
		Me.txtLizenzNr.AcceptsReturn = True
		Me.txtLizenzNr.BackColor = System.Drawing.SystemColors.Window
		Me.txtLizenzNr.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtLizenzNr.Enabled = False
		Me.txtLizenzNr.ForeColor = System.Drawing.Color.Black
		Me.txtLizenzNr.Location = New System.Drawing.Point(92, 322)
		Me.txtLizenzNr.MaxLength = 0
		Me.txtLizenzNr.Name = "txtLizenzNr"
		Me.txtLizenzNr.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtLizenzNr.Size = New System.Drawing.Size(164, 20)
		Me.txtLizenzNr.TabIndex = 315
		'
		'txtSerienNr
		'
		Me.txtSerienNr.AcceptsReturn = True
		Me.txtSerienNr.BackColor = System.Drawing.SystemColors.Window
		Me.txtSerienNr.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtSerienNr.ForeColor = System.Drawing.Color.Black
		Me.txtSerienNr.Location = New System.Drawing.Point(92, 78)
		Me.txtSerienNr.MaxLength = 0
		Me.txtSerienNr.Name = "txtSerienNr"
		Me.txtSerienNr.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtSerienNr.Size = New System.Drawing.Size(164, 20)
		Me.txtSerienNr.TabIndex = 314
		'
		'txtCompany
		'
		Me.txtCompany.AcceptsReturn = True
		Me.txtCompany.BackColor = System.Drawing.SystemColors.Window
		Me.txtCompany.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtCompany.ForeColor = System.Drawing.Color.Black
		Me.txtCompany.Location = New System.Drawing.Point(92, 54)
		Me.txtCompany.MaxLength = 0
		Me.txtCompany.Name = "txtCompany"
		Me.txtCompany.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtCompany.Size = New System.Drawing.Size(164, 20)
		Me.txtCompany.TabIndex = 313
		'
		'txtUsr
		'
		Me.txtUsr.AcceptsReturn = True
		Me.txtUsr.BackColor = System.Drawing.SystemColors.Window
		Me.txtUsr.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtUsr.ForeColor = System.Drawing.Color.Black
		Me.txtUsr.Location = New System.Drawing.Point(92, 30)
		Me.txtUsr.MaxLength = 0
		Me.txtUsr.Name = "txtUsr"
		Me.txtUsr.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtUsr.Size = New System.Drawing.Size(164, 20)
		Me.txtUsr.TabIndex = 311
		'
		'cmbAppl
		'
		Me.cmbAppl.BackColor = System.Drawing.SystemColors.Window
		Me.cmbAppl.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbAppl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbAppl.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbAppl.Location = New System.Drawing.Point(92, 358)
		Me.cmbAppl.Name = "cmbAppl"
		Me.cmbAppl.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbAppl.Size = New System.Drawing.Size(164, 21)
		Me.cmbAppl.TabIndex = 329
		'
		'lblMaxChar1
		'
		Me.lblMaxChar1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.lblMaxChar1.Location = New System.Drawing.Point(260, 34)
		Me.lblMaxChar1.Name = "lblMaxChar1"
		Me.lblMaxChar1.Size = New System.Drawing.Size(84, 20)
		Me.lblMaxChar1.TabIndex = 328
		Me.lblMaxChar1.Text = "max. 15 Chars."
		'
		'lblMaxChar2
		'
		Me.lblMaxChar2.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.lblMaxChar2.Location = New System.Drawing.Point(260, 58)
		Me.lblMaxChar2.Name = "lblMaxChar2"
		Me.lblMaxChar2.Size = New System.Drawing.Size(84, 20)
		Me.lblMaxChar2.TabIndex = 327
		Me.lblMaxChar2.Text = "max. 15 Chars."
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Black
		Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Label1.Location = New System.Drawing.Point(4, 350)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(456, 4)
		Me.Label1.TabIndex = 326
		Me.Label1.Text = "Label1"
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Black
		Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Label3.Location = New System.Drawing.Point(4, 314)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(456, 4)
		Me.Label3.TabIndex = 325
		Me.Label3.Text = "Label3"
		'
		'cmbApplVersion
		'
		Me.cmbApplVersion.BackColor = System.Drawing.SystemColors.Window
		Me.cmbApplVersion.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbApplVersion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbApplVersion.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbApplVersion.Location = New System.Drawing.Point(92, 382)
		Me.cmbApplVersion.Name = "cmbApplVersion"
		Me.cmbApplVersion.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbApplVersion.Size = New System.Drawing.Size(164, 21)
		Me.cmbApplVersion.TabIndex = 321
		'
		'btnHelp
		'
		Me.btnHelp.BackColor = System.Drawing.SystemColors.Control
		Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnHelp.Location = New System.Drawing.Point(580, 202)
		Me.btnHelp.Name = "btnHelp"
		Me.btnHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnHelp.Size = New System.Drawing.Size(66, 25)
		Me.btnHelp.TabIndex = 310
		Me.btnHelp.Text = "Help"
		Me.btnHelp.UseVisualStyleBackColor = False
		'
		'btnExit
		'
		Me.btnExit.BackColor = System.Drawing.SystemColors.Control
		Me.btnExit.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnExit.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.btnExit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnExit.Location = New System.Drawing.Point(508, 202)
		Me.btnExit.Name = "btnExit"
		Me.btnExit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnExit.Size = New System.Drawing.Size(66, 25)
		Me.btnExit.TabIndex = 309
		Me.btnExit.Text = "Exit"
		Me.btnExit.UseVisualStyleBackColor = False
		'
		'lblExpDate
		'
		Me.lblExpDate.BackColor = System.Drawing.SystemColors.Control
		Me.lblExpDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblExpDate.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblExpDate.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.lblExpDate.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblExpDate.Location = New System.Drawing.Point(4, 202)
		Me.lblExpDate.Name = "lblExpDate"
		Me.lblExpDate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblExpDate.Size = New System.Drawing.Size(88, 20)
		Me.lblExpDate.TabIndex = 323
		Me.lblExpDate.Text = "Expiration date"
		'
		'lblApplVersion
		'
		Me.lblApplVersion.BackColor = System.Drawing.SystemColors.Control
		Me.lblApplVersion.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblApplVersion.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblApplVersion.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.lblApplVersion.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblApplVersion.Location = New System.Drawing.Point(4, 382)
		Me.lblApplVersion.Name = "lblApplVersion"
		Me.lblApplVersion.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblApplVersion.Size = New System.Drawing.Size(88, 20)
		Me.lblApplVersion.TabIndex = 322
		Me.lblApplVersion.Text = "Version no"
		'
		'lblVSN
		'
		Me.lblVSN.BackColor = System.Drawing.SystemColors.Control
		Me.lblVSN.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblVSN.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblVSN.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.lblVSN.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblVSN.Location = New System.Drawing.Point(4, 110)
		Me.lblVSN.Name = "lblVSN"
		Me.lblVSN.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblVSN.Size = New System.Drawing.Size(88, 20)
		Me.lblVSN.TabIndex = 320
		Me.lblVSN.Text = "Volume S/N"
		'
		'lblLizenzNr
		'
		Me.lblLizenzNr.BackColor = System.Drawing.SystemColors.Control
		Me.lblLizenzNr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblLizenzNr.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblLizenzNr.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.lblLizenzNr.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblLizenzNr.Location = New System.Drawing.Point(4, 322)
		Me.lblLizenzNr.Name = "lblLizenzNr"
		Me.lblLizenzNr.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblLizenzNr.Size = New System.Drawing.Size(88, 20)
		Me.lblLizenzNr.TabIndex = 318
		Me.lblLizenzNr.Text = "Licence key"
		'
		'lblSerienNr
		'
		Me.lblSerienNr.BackColor = System.Drawing.SystemColors.Control
		Me.lblSerienNr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblSerienNr.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblSerienNr.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.lblSerienNr.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblSerienNr.Location = New System.Drawing.Point(4, 78)
		Me.lblSerienNr.Name = "lblSerienNr"
		Me.lblSerienNr.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblSerienNr.Size = New System.Drawing.Size(88, 20)
		Me.lblSerienNr.TabIndex = 317
		Me.lblSerienNr.Text = "Serial no"
		'
		'lblCompany
		'
		Me.lblCompany.BackColor = System.Drawing.SystemColors.Control
		Me.lblCompany.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblCompany.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblCompany.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.lblCompany.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblCompany.Location = New System.Drawing.Point(4, 54)
		Me.lblCompany.Name = "lblCompany"
		Me.lblCompany.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblCompany.Size = New System.Drawing.Size(88, 20)
		Me.lblCompany.TabIndex = 316
		Me.lblCompany.Text = "Company"
		'
		'lblUsr
		'
		Me.lblUsr.BackColor = System.Drawing.SystemColors.Control
		Me.lblUsr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblUsr.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblUsr.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.lblUsr.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblUsr.Location = New System.Drawing.Point(4, 30)
		Me.lblUsr.Name = "lblUsr"
		Me.lblUsr.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblUsr.Size = New System.Drawing.Size(88, 20)
		Me.lblUsr.TabIndex = 312
		Me.lblUsr.Text = "User name"
		'
		'btAboutBox
		'
		Me.btAboutBox.BackColor = System.Drawing.Color.White
		Me.btAboutBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btAboutBox.Location = New System.Drawing.Point(116, 73)
		Me.btAboutBox.Name = "btAboutBox"
		Me.btAboutBox.Size = New System.Drawing.Size(452, 276)
		Me.btAboutBox.TabIndex = 347
		Me.btAboutBox.Visible = False
		'
		'btnLicCheck
		'
		Me.btnLicCheck.BackColor = System.Drawing.SystemColors.Control
		Me.btnLicCheck.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnLicCheck.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.btnLicCheck.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnLicCheck.Location = New System.Drawing.Point(508, 234)
		Me.btnLicCheck.Name = "btnLicCheck"
		Me.btnLicCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnLicCheck.Size = New System.Drawing.Size(66, 25)
		Me.btnLicCheck.TabIndex = 351
		Me.btnLicCheck.Text = "Lic Check"
		Me.btnLicCheck.UseVisualStyleBackColor = False
		'
		'TabControl1
		'
		Me.TabControl1.Controls.Add(Me.tabLicence)
		Me.TabControl1.Controls.Add(Me.tabServerOption)
		Me.TabControl1.Location = New System.Drawing.Point(4, 4)
		Me.TabControl1.Name = "TabControl1"
		Me.TabControl1.SelectedIndex = 0
		Me.TabControl1.Size = New System.Drawing.Size(668, 488)
		Me.TabControl1.TabIndex = 352
		'
		'tabLicence
		'
		Me.tabLicence.BackColor = System.Drawing.SystemColors.Control
		Me.tabLicence.Controls.Add(Me.lblNumberLicences)
		Me.tabLicence.Controls.Add(Me.cmbLicFileCount)
		Me.tabLicence.Controls.Add(Me.cmbTrialPeriod)
		Me.tabLicence.Controls.Add(Me.lblTrialPeriod)
		Me.tabLicence.Controls.Add(Me.btnApplyLanguage)
		Me.tabLicence.Controls.Add(Me.lblLanguage)
		Me.tabLicence.Controls.Add(Me.cmbLanguage)
		Me.tabLicence.Controls.Add(Me.picConnected)
		Me.tabLicence.Controls.Add(Me.picNotConnected)
		Me.tabLicence.Controls.Add(Me.btnLicServerReConnect)
		Me.tabLicence.Controls.Add(Me.btnLicServerKeepAlive)
		Me.tabLicence.Controls.Add(Me.chkUseLicenceServer)
		Me.tabLicence.Controls.Add(Me.lblUsr)
		Me.tabLicence.Controls.Add(Me.btnLicCheck)
		Me.tabLicence.Controls.Add(Me.Label4)
		Me.tabLicence.Controls.Add(Me.lblCompany)
		Me.tabLicence.Controls.Add(Me.Label2)
		Me.tabLicence.Controls.Add(Me.lblSerienNr)
		Me.tabLicence.Controls.Add(Me.txtExecLimit)
		Me.tabLicence.Controls.Add(Me.lblLizenzNr)
		Me.tabLicence.Controls.Add(Me.lblExecLimit)
		Me.tabLicence.Controls.Add(Me.lblVSN)
		Me.tabLicence.Controls.Add(Me.grpMatchType)
		Me.tabLicence.Controls.Add(Me.lblApplVersion)
		Me.tabLicence.Controls.Add(Me.btnAbout)
		Me.tabLicence.Controls.Add(Me.lblExpDate)
		Me.tabLicence.Controls.Add(Me.btnExit)
		Me.tabLicence.Controls.Add(Me.lblMaxExecLimit)
		Me.tabLicence.Controls.Add(Me.btnHelp)
		Me.tabLicence.Controls.Add(Me.grpCreateLicKey)
		Me.tabLicence.Controls.Add(Me.cmbApplVersion)
		Me.tabLicence.Controls.Add(Me.lblMultiRange)
		Me.tabLicence.Controls.Add(Me.Label3)
		Me.tabLicence.Controls.Add(Me.lblDivi)
		Me.tabLicence.Controls.Add(Me.Label1)
		Me.tabLicence.Controls.Add(Me.lblMulti)
		Me.tabLicence.Controls.Add(Me.lblMaxChar2)
		Me.tabLicence.Controls.Add(Me.grpTypeOfKey)
		Me.tabLicence.Controls.Add(Me.lblMaxChar1)
		Me.tabLicence.Controls.Add(Me.grpCheckLicKey)
		Me.tabLicence.Controls.Add(Me.cmbAppl)
		Me.tabLicence.Controls.Add(Me.chkSerialNo)
		Me.tabLicence.Controls.Add(Me.txtUsr)
		Me.tabLicence.Controls.Add(Me.lblDiviRange)
		Me.tabLicence.Controls.Add(Me.txtCompany)
		Me.tabLicence.Controls.Add(Me.lblAppl)
		Me.tabLicence.Controls.Add(Me.txtSerienNr)
		Me.tabLicence.Controls.Add(Me.txtDivi)
		Me.tabLicence.Controls.Add(Me.txtLizenzNr)
		Me.tabLicence.Controls.Add(Me.txtMulti)
		Me.tabLicence.Controls.Add(Me.txtVSN)
		Me.tabLicence.Controls.Add(Me.txtExpDate)
		Me.tabLicence.Location = New System.Drawing.Point(4, 22)
		Me.tabLicence.Name = "tabLicence"
		Me.tabLicence.Padding = New System.Windows.Forms.Padding(3)
		Me.tabLicence.Size = New System.Drawing.Size(660, 462)
		Me.tabLicence.TabIndex = 0
		Me.tabLicence.Text = "Licence data"
		'
		'lblNumberLicences
		'
		Me.lblNumberLicences.BackColor = System.Drawing.SystemColors.Control
		Me.lblNumberLicences.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblNumberLicences.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblNumberLicences.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.lblNumberLicences.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblNumberLicences.Location = New System.Drawing.Point(4, 6)
		Me.lblNumberLicences.Name = "lblNumberLicences"
		Me.lblNumberLicences.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblNumberLicences.Size = New System.Drawing.Size(88, 20)
		Me.lblNumberLicences.TabIndex = 452
		Me.lblNumberLicences.Text = "Number Licences"
		'
		'cmbLicFileCount
		'
		Me.cmbLicFileCount.BackColor = System.Drawing.SystemColors.Window
		Me.cmbLicFileCount.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbLicFileCount.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbLicFileCount.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "10", "20", "50", "100"})
		Me.cmbLicFileCount.Location = New System.Drawing.Point(92, 6)
		Me.cmbLicFileCount.Name = "cmbLicFileCount"
		Me.cmbLicFileCount.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbLicFileCount.Size = New System.Drawing.Size(164, 21)
		Me.cmbLicFileCount.TabIndex = 451
		Me.cmbLicFileCount.Text = "1"
		'
		'cmbTrialPeriod
		'
		Me.cmbTrialPeriod.BackColor = System.Drawing.SystemColors.Window
		Me.cmbTrialPeriod.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbTrialPeriod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbTrialPeriod.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbTrialPeriod.Items.AddRange(New Object() {"5", "10", "15", "20", "25", "30"})
		Me.cmbTrialPeriod.Location = New System.Drawing.Point(92, 228)
		Me.cmbTrialPeriod.Name = "cmbTrialPeriod"
		Me.cmbTrialPeriod.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbTrialPeriod.Size = New System.Drawing.Size(64, 21)
		Me.cmbTrialPeriod.TabIndex = 450
		'
		'lblTrialPeriod
		'
		Me.lblTrialPeriod.BackColor = System.Drawing.SystemColors.Control
		Me.lblTrialPeriod.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblTrialPeriod.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTrialPeriod.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.lblTrialPeriod.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblTrialPeriod.Location = New System.Drawing.Point(4, 228)
		Me.lblTrialPeriod.Name = "lblTrialPeriod"
		Me.lblTrialPeriod.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTrialPeriod.Size = New System.Drawing.Size(88, 20)
		Me.lblTrialPeriod.TabIndex = 449
		Me.lblTrialPeriod.Text = "Trial period"
		'
		'btnApplyLanguage
		'
		Me.btnApplyLanguage.BackColor = System.Drawing.SystemColors.Control
		Me.btnApplyLanguage.BackgroundImage = Global.priveLio.My.Resources.Resources.Apply
		Me.btnApplyLanguage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
		Me.btnApplyLanguage.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnApplyLanguage.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnApplyLanguage.Location = New System.Drawing.Point(632, 432)
		Me.btnApplyLanguage.Name = "btnApplyLanguage"
		Me.btnApplyLanguage.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnApplyLanguage.Size = New System.Drawing.Size(20, 20)
		Me.btnApplyLanguage.TabIndex = 446
		Me.ToolTip1.SetToolTip(Me.btnApplyLanguage, "Start / Stop timer" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This is a one time functi" &
				"on and runs only during application execution." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To keep it permanently use [Settin" &
				"gs] => [Use Timer] instead.")
		Me.btnApplyLanguage.UseVisualStyleBackColor = False
		'
		'lblLanguage
		'
		Me.lblLanguage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblLanguage.Location = New System.Drawing.Point(400, 432)
		Me.lblLanguage.Name = "lblLanguage"
		Me.lblLanguage.Size = New System.Drawing.Size(116, 20)
		Me.lblLanguage.TabIndex = 445
		Me.lblLanguage.Text = "Language Settings"
		Me.lblLanguage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'cmbLanguage
		'
		Me.cmbLanguage.FormattingEnabled = True
		Me.cmbLanguage.Location = New System.Drawing.Point(520, 432)
		Me.cmbLanguage.Margin = New System.Windows.Forms.Padding(2)
		Me.cmbLanguage.Name = "cmbLanguage"
		Me.cmbLanguage.Size = New System.Drawing.Size(108, 21)
		Me.cmbLanguage.TabIndex = 444
		'
		'picConnected
		'
		Me.picConnected.Image = Global.priveLio.My.Resources.Resources.high_connection_128
		Me.picConnected.Location = New System.Drawing.Point(596, 272)
		Me.picConnected.Name = "picConnected"
		Me.picConnected.Size = New System.Drawing.Size(48, 48)
		Me.picConnected.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		Me.picConnected.TabIndex = 355
		Me.picConnected.TabStop = False
		'
		'picNotConnected
		'
		Me.picNotConnected.Image = Global.priveLio.My.Resources.Resources.no_connection_128
		Me.picNotConnected.Location = New System.Drawing.Point(596, 272)
		Me.picNotConnected.Name = "picNotConnected"
		Me.picNotConnected.Size = New System.Drawing.Size(48, 48)
		Me.picNotConnected.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		Me.picNotConnected.TabIndex = 356
		Me.picNotConnected.TabStop = False
		'
		'btnLicServerReConnect
		'
		Me.btnLicServerReConnect.BackColor = System.Drawing.SystemColors.Control
		Me.btnLicServerReConnect.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnLicServerReConnect.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.btnLicServerReConnect.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnLicServerReConnect.Location = New System.Drawing.Point(508, 364)
		Me.btnLicServerReConnect.Name = "btnLicServerReConnect"
		Me.btnLicServerReConnect.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnLicServerReConnect.Size = New System.Drawing.Size(66, 25)
		Me.btnLicServerReConnect.TabIndex = 354
		Me.btnLicServerReConnect.Text = "Re-Connect"
		Me.ToolTip1.SetToolTip(Me.btnLicServerReConnect, "Re-connect to licence server")
		Me.btnLicServerReConnect.UseVisualStyleBackColor = False
		'
		'btnLicServerKeepAlive
		'
		Me.btnLicServerKeepAlive.BackColor = System.Drawing.SystemColors.Control
		Me.btnLicServerKeepAlive.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnLicServerKeepAlive.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.btnLicServerKeepAlive.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnLicServerKeepAlive.Location = New System.Drawing.Point(508, 332)
		Me.btnLicServerKeepAlive.Name = "btnLicServerKeepAlive"
		Me.btnLicServerKeepAlive.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnLicServerKeepAlive.Size = New System.Drawing.Size(66, 25)
		Me.btnLicServerKeepAlive.TabIndex = 353
		Me.btnLicServerKeepAlive.Text = "Keep Alive"
		Me.ToolTip1.SetToolTip(Me.btnLicServerKeepAlive, "Keep alive check to licence server")
		Me.btnLicServerKeepAlive.UseVisualStyleBackColor = False
		'
		'chkUseLicenceServer
		'
		Me.chkUseLicenceServer.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.chkUseLicenceServer.Location = New System.Drawing.Point(268, 324)
		Me.chkUseLicenceServer.Name = "chkUseLicenceServer"
		Me.chkUseLicenceServer.Size = New System.Drawing.Size(148, 16)
		Me.chkUseLicenceServer.TabIndex = 352
		Me.chkUseLicenceServer.Text = "Use Licence Server"
		'
		'tabServerOption
		'
		Me.tabServerOption.BackColor = System.Drawing.SystemColors.Control
		Me.tabServerOption.Controls.Add(Me.grpLicServerConfig)
		Me.tabServerOption.Location = New System.Drawing.Point(4, 22)
		Me.tabServerOption.Name = "tabServerOption"
		Me.tabServerOption.Padding = New System.Windows.Forms.Padding(3)
		Me.tabServerOption.Size = New System.Drawing.Size(660, 462)
		Me.tabServerOption.TabIndex = 1
		Me.tabServerOption.Text = "Server option"
		'
		'grpLicServerConfig
		'
		Me.grpLicServerConfig.Controls.Add(Me.lblLicNumLicences)
		Me.grpLicServerConfig.Controls.Add(Me.cmbLicModel)
		Me.grpLicServerConfig.Controls.Add(Me.cmbNumOfLicences)
		Me.grpLicServerConfig.Controls.Add(Me.lblLicType2)
		Me.grpLicServerConfig.Controls.Add(Me.txtLicType3)
		Me.grpLicServerConfig.Controls.Add(Me.txtLicType1)
		Me.grpLicServerConfig.Controls.Add(Me.txtLicType2)
		Me.grpLicServerConfig.Controls.Add(Me.lblLicType3)
		Me.grpLicServerConfig.Controls.Add(Me.lblLicType1)
		Me.grpLicServerConfig.Controls.Add(Me.cmbLicType)
		Me.grpLicServerConfig.Controls.Add(Me.lblLicType)
		Me.grpLicServerConfig.Controls.Add(Me.lblLicModel)
		Me.grpLicServerConfig.Location = New System.Drawing.Point(4, 4)
		Me.grpLicServerConfig.Name = "grpLicServerConfig"
		Me.grpLicServerConfig.Size = New System.Drawing.Size(300, 172)
		Me.grpLicServerConfig.TabIndex = 355
		Me.grpLicServerConfig.TabStop = False
		Me.grpLicServerConfig.Text = "Licence Configuration"
		'
		'lblLicNumLicences
		'
		Me.lblLicNumLicences.BackColor = System.Drawing.SystemColors.Control
		Me.lblLicNumLicences.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblLicNumLicences.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblLicNumLicences.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.lblLicNumLicences.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblLicNumLicences.Location = New System.Drawing.Point(8, 20)
		Me.lblLicNumLicences.Name = "lblLicNumLicences"
		Me.lblLicNumLicences.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblLicNumLicences.Size = New System.Drawing.Size(120, 20)
		Me.lblLicNumLicences.TabIndex = 354
		Me.lblLicNumLicences.Text = "Number of licences"
		'
		'cmbNumOfLicences
		'
		Me.cmbNumOfLicences.BackColor = System.Drawing.SystemColors.Window
		Me.cmbNumOfLicences.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbNumOfLicences.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbNumOfLicences.Location = New System.Drawing.Point(128, 20)
		Me.cmbNumOfLicences.Name = "cmbNumOfLicences"
		Me.cmbNumOfLicences.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbNumOfLicences.Size = New System.Drawing.Size(164, 21)
		Me.cmbNumOfLicences.TabIndex = 353
		'
		'ErrorProvider1
		'
		Me.ErrorProvider1.ContainerControl = Me
		'
		'conMenu
		'
		Me.conMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuOptions})
		'
		'mnuOptions
		'
		Me.mnuOptions.Index = 0
		Me.mnuOptions.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCheck4Updates, Me.mnuSetAutoUpdateCheck})
		Me.mnuOptions.Text = "Options"
		'
		'mnuCheck4Updates
		'
		Me.mnuCheck4Updates.Index = 0
		Me.mnuCheck4Updates.Text = "Check for Updates..."
		'
		'mnuSetAutoUpdateCheck
		'
		Me.mnuSetAutoUpdateCheck.Index = 1
		Me.mnuSetAutoUpdateCheck.Text = "Automatic Update Check (ON/OFF)"
		'
		'frm_Licence
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(672, 514)
		Me.Controls.Add(Me.btAboutBox)
		Me.Controls.Add(Me.TabControl1)
		Me.Controls.Add(Me.stbStatus)
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Menu = Me.conMenu
		Me.Name = "frm_Licence"
		Me.Text = "Form2"
		Me.grpMatchType.ResumeLayout(False)
		Me.grpCreateLicKey.ResumeLayout(False)
		Me.grpTypeOfKey.ResumeLayout(False)
		Me.grpCheckLicKey.ResumeLayout(False)
		CType(Me.imgTLred, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.imgTLgreen, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TabControl1.ResumeLayout(False)
		Me.tabLicence.ResumeLayout(False)
		Me.tabLicence.PerformLayout()
		CType(Me.picConnected, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picNotConnected, System.ComponentModel.ISupportInitialize).EndInit()
		Me.tabServerOption.ResumeLayout(False)
		Me.grpLicServerConfig.ResumeLayout(False)
		Me.grpLicServerConfig.PerformLayout()
		CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
