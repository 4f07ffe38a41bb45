Partial Class frmOptions
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptions))
        Me.pnlLanguage = New System.Windows.Forms.Panel
        Me.rbnHebrew = New System.Windows.Forms.RadioButton
        Me.rbnEnglish = New System.Windows.Forms.RadioButton
        Me.Tc1 = New System.Windows.Forms.TabControl
        Me.tpAbout = New System.Windows.Forms.TabPage
        Me.lnkUpdate = New System.Windows.Forms.LinkLabel
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.lnkWebsite = New System.Windows.Forms.LinkLabel
        Me.lnkMail = New System.Windows.Forms.LinkLabel
        Me.lblAuthor = New System.Windows.Forms.Label
        Me.pnlLogo = New System.Windows.Forms.Panel
        Me.pctLogo = New System.Windows.Forms.PictureBox
        Me.tpInterface = New System.Windows.Forms.TabPage
        Me.pnlLocation = New System.Windows.Forms.Panel
        Me.rbnHL = New System.Windows.Forms.RadioButton
        Me.rbnEY = New System.Windows.Forms.RadioButton
        Me.lblLocation = New System.Windows.Forms.Label
        Me.pnlJewish = New System.Windows.Forms.Panel
        Me.rbnJewishNo = New System.Windows.Forms.RadioButton
        Me.rbnJewishYes = New System.Windows.Forms.RadioButton
        Me.lblJewish = New System.Windows.Forms.Label
        Me.lblLang = New System.Windows.Forms.Label
        Me.pnlRight = New System.Windows.Forms.Panel
        Me.pnlLeft = New System.Windows.Forms.Panel
        Me.tpFeedback = New System.Windows.Forms.TabPage
        Me.lblFeedBackTitle = New System.Windows.Forms.Label
        Me.lblEmailAddress = New System.Windows.Forms.Label
        Me.lblFeedBack = New System.Windows.Forms.Label
        Me.txtFeedback = New System.Windows.Forms.TextBox
        Me.txtMailAddress = New System.Windows.Forms.TextBox
        Me.btnSendFeedback = New System.Windows.Forms.Button
        Me.tpLicense = New System.Windows.Forms.TabPage
        Me.chkFreeLicence = New System.Windows.Forms.CheckBox
        Me.btnShowDrives = New System.Windows.Forms.Button
        Me.btnImport = New System.Windows.Forms.Button
        Me.btnCheckLicenceStatus = New System.Windows.Forms.Button
        Me.lblLicence = New System.Windows.Forms.Label
        Me.tpOthers = New System.Windows.Forms.TabPage
        Me.btnPackages = New System.Windows.Forms.Button
        Me.chkOnJumper = New System.Windows.Forms.CheckBox
        Me.chkShowPublishBtn = New System.Windows.Forms.CheckBox
        Me.pnlPowerControl0 = New System.Windows.Forms.Panel
        Me.Label5 = New System.Windows.Forms.Label
        Me.lstIpAddresses = New System.Windows.Forms.ListBox
        Me.lblRelays = New System.Windows.Forms.Label
        Me.pnlSelectRc = New System.Windows.Forms.Panel
        Me.btnAllOn = New System.Windows.Forms.Button
        Me.btnTestIP = New System.Windows.Forms.Button
        Me.btnAllOff = New System.Windows.Forms.Button
        Me.cmbRelaysCount = New System.Windows.Forms.ComboBox
        Me.pnlRcData0 = New System.Windows.Forms.Panel
        Me.chkIpActiv = New System.Windows.Forms.CheckBox
        Me.txtIpAddress = New System.Windows.Forms.TextBox
        Me.txtComm = New System.Windows.Forms.TextBox
        Me.txtSerialCode = New System.Windows.Forms.TextBox
        Me.txtRcModel = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.rbnKindVirtual = New System.Windows.Forms.RadioButton
        Me.rbnKindIAHAL = New System.Windows.Forms.RadioButton
        Me.rbnKindAdam = New System.Windows.Forms.RadioButton
        Me.rbnKindSerialPort = New System.Windows.Forms.RadioButton
        Me.chkInternet = New System.Windows.Forms.CheckBox
        Me.chkShowSimulationButton = New System.Windows.Forms.CheckBox
        Me.btnUserAlarm = New System.Windows.Forms.Button
        Me.lblManuelAlarmFile = New System.Windows.Forms.Label
        Me.btnSelectManuelAlarmFile = New System.Windows.Forms.Button
        Me.cmbAudioDevices = New System.Windows.Forms.ComboBox
        Me.chkPowerAddressControl = New System.Windows.Forms.CheckBox
        Me.lblAudioDevices = New System.Windows.Forms.Label
        Me.chkDryContact = New System.Windows.Forms.CheckBox
        Me.lblOthers = New System.Windows.Forms.Label
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tsbHelp = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbShowTables = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbRecord = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbCutMusic = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tpCleverSign = New System.Windows.Forms.TabPage
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.btnProspect = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.btnCleverSignWebSite = New System.Windows.Forms.Button
        Me.tpAlarms = New System.Windows.Forms.TabPage
        Me.txtTestAddress = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtAreaAlarmStr = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbYishuvim = New System.Windows.Forms.ComboBox
        Me.rbnDontCheck = New System.Windows.Forms.RadioButton
        Me.rbnCheckTestWeb = New System.Windows.Forms.RadioButton
        Me.rbnCheckOrefWeb = New System.Windows.Forms.RadioButton
        Me.lblAlarms = New System.Windows.Forms.Label
        Me.nudAlarmSound = New System.Windows.Forms.NumericUpDown
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnPlaySiren = New System.Windows.Forms.Button
        Me.lblAlarmSound = New System.Windows.Forms.Label
        Me.btnAlarmSound = New System.Windows.Forms.Button
        Me.tpAudioSources = New System.Windows.Forms.TabPage
        Me.dgAudioSourceEnable = New System.Windows.Forms.DataGridView
        Me.lblAudioSources = New System.Windows.Forms.Label
        Me.btnTeamViewer = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlRbnOptions = New System.Windows.Forms.Panel
        Me.rbnOther = New System.Windows.Forms.RadioButton
        Me.rbnAudioSources = New System.Windows.Forms.RadioButton
        Me.rbnSiren = New System.Windows.Forms.RadioButton
        Me.rbnCleverSign = New System.Windows.Forms.RadioButton
        Me.rbnLicense = New System.Windows.Forms.RadioButton
        Me.rbnLanguage = New System.Windows.Forms.RadioButton
        Me.rbnFeedback = New System.Windows.Forms.RadioButton
        Me.rbnAbout = New System.Windows.Forms.RadioButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.BtnOK = New System.Windows.Forms.Button
        Me.lblAdvanceOptions = New System.Windows.Forms.Label
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.pnlLanguage.SuspendLayout()
        Me.Tc1.SuspendLayout()
        Me.tpAbout.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLogo.SuspendLayout()
        CType(Me.pctLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpInterface.SuspendLayout()
        Me.pnlLocation.SuspendLayout()
        Me.pnlJewish.SuspendLayout()
        Me.tpFeedback.SuspendLayout()
        Me.tpLicense.SuspendLayout()
        Me.tpOthers.SuspendLayout()
        Me.pnlPowerControl0.SuspendLayout()
        Me.pnlSelectRc.SuspendLayout()
        Me.pnlRcData0.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.tpCleverSign.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpAlarms.SuspendLayout()
        CType(Me.nudAlarmSound, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpAudioSources.SuspendLayout()
        CType(Me.dgAudioSourceEnable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRbnOptions.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlLanguage
        '
        Me.pnlLanguage.BackColor = System.Drawing.Color.Transparent
        Me.pnlLanguage.Controls.Add(Me.rbnHebrew)
        Me.pnlLanguage.Controls.Add(Me.rbnEnglish)
        Me.pnlLanguage.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlLanguage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.pnlLanguage.Location = New System.Drawing.Point(33, 60)
        Me.pnlLanguage.Name = "pnlLanguage"
        Me.pnlLanguage.Size = New System.Drawing.Size(536, 71)
        Me.pnlLanguage.TabIndex = 25
        '
        'rbnHebrew
        '
        Me.rbnHebrew.BackColor = System.Drawing.Color.Transparent
        Me.rbnHebrew.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbnHebrew.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.rbnHebrew.ForeColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.rbnHebrew.Location = New System.Drawing.Point(0, 27)
        Me.rbnHebrew.Name = "rbnHebrew"
        Me.rbnHebrew.Size = New System.Drawing.Size(536, 27)
        Me.rbnHebrew.TabIndex = 2
        Me.rbnHebrew.Text = "עברית"
        Me.rbnHebrew.UseVisualStyleBackColor = False
        '
        'rbnEnglish
        '
        Me.rbnEnglish.BackColor = System.Drawing.Color.Transparent
        Me.rbnEnglish.Checked = True
        Me.rbnEnglish.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbnEnglish.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.rbnEnglish.ForeColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.rbnEnglish.Location = New System.Drawing.Point(0, 0)
        Me.rbnEnglish.Name = "rbnEnglish"
        Me.rbnEnglish.Size = New System.Drawing.Size(536, 27)
        Me.rbnEnglish.TabIndex = 1
        Me.rbnEnglish.TabStop = True
        Me.rbnEnglish.Text = "English"
        Me.rbnEnglish.UseVisualStyleBackColor = False
        '
        'Tc1
        '
        Me.Tc1.Controls.Add(Me.tpAbout)
        Me.Tc1.Controls.Add(Me.tpInterface)
        Me.Tc1.Controls.Add(Me.tpFeedback)
        Me.Tc1.Controls.Add(Me.tpLicense)
        Me.Tc1.Controls.Add(Me.tpOthers)
        Me.Tc1.Controls.Add(Me.tpCleverSign)
        Me.Tc1.Controls.Add(Me.tpAlarms)
        Me.Tc1.Controls.Add(Me.tpAudioSources)
        Me.Tc1.Location = New System.Drawing.Point(-2, 25)
        Me.Tc1.Name = "Tc1"
        Me.Tc1.SelectedIndex = 0
        Me.Tc1.Size = New System.Drawing.Size(610, 428)
        Me.Tc1.TabIndex = 94
        '
        'tpAbout
        '
        Me.tpAbout.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.tpAbout.BackgroundImage = CType(resources.GetObject("tpAbout.BackgroundImage"), System.Drawing.Image)
        Me.tpAbout.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tpAbout.Controls.Add(Me.lnkUpdate)
        Me.tpAbout.Controls.Add(Me.PictureBox4)
        Me.tpAbout.Controls.Add(Me.PictureBox3)
        Me.tpAbout.Controls.Add(Me.PictureBox2)
        Me.tpAbout.Controls.Add(Me.lnkWebsite)
        Me.tpAbout.Controls.Add(Me.lnkMail)
        Me.tpAbout.Controls.Add(Me.lblAuthor)
        Me.tpAbout.Controls.Add(Me.pnlLogo)
        Me.tpAbout.Location = New System.Drawing.Point(4, 22)
        Me.tpAbout.Name = "tpAbout"
        Me.tpAbout.Padding = New System.Windows.Forms.Padding(3)
        Me.tpAbout.Size = New System.Drawing.Size(602, 402)
        Me.tpAbout.TabIndex = 0
        Me.tpAbout.Text = "about"
        '
        'lnkUpdate
        '
        Me.lnkUpdate.BackColor = System.Drawing.Color.Transparent
        Me.lnkUpdate.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.lnkUpdate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.lnkUpdate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lnkUpdate.LinkColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.lnkUpdate.Location = New System.Drawing.Point(23, 331)
        Me.lnkUpdate.Name = "lnkUpdate"
        Me.lnkUpdate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lnkUpdate.Size = New System.Drawing.Size(271, 25)
        Me.lnkUpdate.TabIndex = 126
        Me.lnkUpdate.TabStop = True
        Me.lnkUpdate.Text = "עדכן גירסת התוכנה"
        Me.lnkUpdate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lnkUpdate.Visible = False
        '
        'PictureBox4
        '
        Me.PictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(146, 305)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(25, 24)
        Me.PictureBox4.TabIndex = 123
        Me.PictureBox4.TabStop = False
        Me.PictureBox4.Visible = False
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(422, 174)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(25, 24)
        Me.PictureBox3.TabIndex = 122
        Me.PictureBox3.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(146, 178)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(25, 20)
        Me.PictureBox2.TabIndex = 121
        Me.PictureBox2.TabStop = False
        '
        'lnkWebsite
        '
        Me.lnkWebsite.BackColor = System.Drawing.Color.Transparent
        Me.lnkWebsite.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.lnkWebsite.ForeColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.lnkWebsite.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lnkWebsite.LinkColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.lnkWebsite.Location = New System.Drawing.Point(299, 201)
        Me.lnkWebsite.Name = "lnkWebsite"
        Me.lnkWebsite.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lnkWebsite.Size = New System.Drawing.Size(271, 25)
        Me.lnkWebsite.TabIndex = 16
        Me.lnkWebsite.TabStop = True
        Me.lnkWebsite.Text = "http://www.alarms-vendor.example"
        Me.lnkWebsite.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lnkMail
        '
        Me.lnkMail.BackColor = System.Drawing.Color.Transparent
        Me.lnkMail.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.lnkMail.ForeColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.lnkMail.LinkColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.lnkMail.Location = New System.Drawing.Point(23, 201)
        Me.lnkMail.Name = "lnkMail"
        Me.lnkMail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lnkMail.Size = New System.Drawing.Size(271, 25)
        Me.lnkMail.TabIndex = 23
        Me.lnkMail.TabStop = True
        Me.lnkMail.Text = "support@support-vendor.example"
        Me.lnkMail.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblAuthor
        '
        Me.lblAuthor.BackColor = System.Drawing.Color.Transparent
        Me.lblAuthor.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblAuthor.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.lblAuthor.ForeColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.lblAuthor.Location = New System.Drawing.Point(3, 105)
        Me.lblAuthor.Name = "lblAuthor"
        Me.lblAuthor.Size = New System.Drawing.Size(596, 71)
        Me.lblAuthor.TabIndex = 15
        Me.lblAuthor.Text = "פותח ע""י חברת ספק לדוגמה בע""מ" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "טל' 00-0000000"
        Me.lblAuthor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlLogo
        '
        Me.pnlLogo.BackColor = System.Drawing.Color.Transparent
        Me.pnlLogo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlLogo.Controls.Add(Me.pctLogo)
        Me.pnlLogo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlLogo.Location = New System.Drawing.Point(3, 3)
        Me.pnlLogo.Name = "pnlLogo"
        Me.pnlLogo.Size = New System.Drawing.Size(596, 102)
        Me.pnlLogo.TabIndex = 118
        '
        'pctLogo
        '
        Me.pctLogo.BackColor = System.Drawing.Color.Transparent
        Me.pctLogo.BackgroundImage = CType(resources.GetObject("pctLogo.BackgroundImage"), System.Drawing.Image)
        Me.pctLogo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.pctLogo.Location = New System.Drawing.Point(166, 4)
        Me.pctLogo.Name = "pctLogo"
        Me.pctLogo.Size = New System.Drawing.Size(278, 99)
        Me.pctLogo.TabIndex = 0
        Me.pctLogo.TabStop = False
        '
        'tpInterface
        '
        Me.tpInterface.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.tpInterface.BackgroundImage = CType(resources.GetObject("tpInterface.BackgroundImage"), System.Drawing.Image)
        Me.tpInterface.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tpInterface.Controls.Add(Me.pnlLocation)
        Me.tpInterface.Controls.Add(Me.lblLocation)
        Me.tpInterface.Controls.Add(Me.pnlJewish)
        Me.tpInterface.Controls.Add(Me.lblJewish)
        Me.tpInterface.Controls.Add(Me.pnlLanguage)
        Me.tpInterface.Controls.Add(Me.lblLang)
        Me.tpInterface.Controls.Add(Me.pnlRight)
        Me.tpInterface.Controls.Add(Me.pnlLeft)
        Me.tpInterface.Location = New System.Drawing.Point(4, 22)
        Me.tpInterface.Name = "tpInterface"
        Me.tpInterface.Padding = New System.Windows.Forms.Padding(3)
        Me.tpInterface.Size = New System.Drawing.Size(602, 402)
        Me.tpInterface.TabIndex = 1
        Me.tpInterface.Text = "Interface"
        '
        'pnlLocation
        '
        Me.pnlLocation.BackColor = System.Drawing.Color.Transparent
        Me.pnlLocation.Controls.Add(Me.rbnHL)
        Me.pnlLocation.Controls.Add(Me.rbnEY)
        Me.pnlLocation.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlLocation.ForeColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.pnlLocation.Location = New System.Drawing.Point(33, 290)
        Me.pnlLocation.Name = "pnlLocation"
        Me.pnlLocation.Size = New System.Drawing.Size(536, 61)
        Me.pnlLocation.TabIndex = 28
        '
        'rbnHL
        '
        Me.rbnHL.BackColor = System.Drawing.Color.Transparent
        Me.rbnHL.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbnHL.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.rbnHL.ForeColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.rbnHL.Location = New System.Drawing.Point(0, 27)
        Me.rbnHL.Name = "rbnHL"
        Me.rbnHL.Size = New System.Drawing.Size(536, 27)
        Me.rbnHL.TabIndex = 2
        Me.rbnHL.Text = "חו""ל"
        Me.rbnHL.UseVisualStyleBackColor = False
        Me.rbnHL.Visible = False
        '
        'rbnEY
        '
        Me.rbnEY.BackColor = System.Drawing.Color.Transparent
        Me.rbnEY.Checked = True
        Me.rbnEY.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbnEY.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.rbnEY.ForeColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.rbnEY.Location = New System.Drawing.Point(0, 0)
        Me.rbnEY.Name = "rbnEY"
        Me.rbnEY.Size = New System.Drawing.Size(536, 27)
        Me.rbnEY.TabIndex = 1
        Me.rbnEY.TabStop = True
        Me.rbnEY.Text = "ארץ ישראל"
        Me.rbnEY.UseVisualStyleBackColor = False
        Me.rbnEY.Visible = False
        '
        'lblLocation
        '
        Me.lblLocation.BackColor = System.Drawing.Color.Transparent
        Me.lblLocation.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblLocation.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Underline)
        Me.lblLocation.ForeColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.lblLocation.Location = New System.Drawing.Point(33, 247)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(536, 43)
        Me.lblLocation.TabIndex = 29
        Me.lblLocation.Text = "בחירת מיקום גיאוגרפי"
        Me.lblLocation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblLocation.Visible = False
        '
        'pnlJewish
        '
        Me.pnlJewish.BackColor = System.Drawing.Color.Transparent
        Me.pnlJewish.Controls.Add(Me.rbnJewishNo)
        Me.pnlJewish.Controls.Add(Me.rbnJewishYes)
        Me.pnlJewish.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlJewish.ForeColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.pnlJewish.Location = New System.Drawing.Point(33, 176)
        Me.pnlJewish.Name = "pnlJewish"
        Me.pnlJewish.Size = New System.Drawing.Size(536, 71)
        Me.pnlJewish.TabIndex = 30
        '
        'rbnJewishNo
        '
        Me.rbnJewishNo.BackColor = System.Drawing.Color.Transparent
        Me.rbnJewishNo.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbnJewishNo.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.rbnJewishNo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.rbnJewishNo.Location = New System.Drawing.Point(0, 27)
        Me.rbnJewishNo.Name = "rbnJewishNo"
        Me.rbnJewishNo.Size = New System.Drawing.Size(536, 27)
        Me.rbnJewishNo.TabIndex = 2
        Me.rbnJewishNo.Text = "לא"
        Me.rbnJewishNo.UseVisualStyleBackColor = False
        '
        'rbnJewishYes
        '
        Me.rbnJewishYes.BackColor = System.Drawing.Color.Transparent
        Me.rbnJewishYes.Checked = True
        Me.rbnJewishYes.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbnJewishYes.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.rbnJewishYes.ForeColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.rbnJewishYes.Location = New System.Drawing.Point(0, 0)
        Me.rbnJewishYes.Name = "rbnJewishYes"
        Me.rbnJewishYes.Size = New System.Drawing.Size(536, 27)
        Me.rbnJewishYes.TabIndex = 1
        Me.rbnJewishYes.TabStop = True
        Me.rbnJewishYes.Text = "כן"
        Me.rbnJewishYes.UseVisualStyleBackColor = False
        '
        'lblJewish
        '
        Me.lblJewish.BackColor = System.Drawing.Color.Transparent
        Me.lblJewish.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblJewish.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Underline)
        Me.lblJewish.ForeColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.lblJewish.Location = New System.Drawing.Point(33, 131)
        Me.lblJewish.Name = "lblJewish"
        Me.lblJewish.Size = New System.Drawing.Size(536, 45)
        Me.lblJewish.TabIndex = 31
        Me.lblJewish.Text = "לוח שנה יהודי"
        Me.lblJewish.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLang
        '
        Me.lblLang.BackColor = System.Drawing.Color.Transparent
        Me.lblLang.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblLang.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Underline)
        Me.lblLang.ForeColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.lblLang.Location = New System.Drawing.Point(33, 3)
        Me.lblLang.Name = "lblLang"
        Me.lblLang.Size = New System.Drawing.Size(536, 57)
        Me.lblLang.TabIndex = 27
        Me.lblLang.Text = "בחירת שפת מימשק"
        Me.lblLang.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlRight
        '
        Me.pnlRight.BackColor = System.Drawing.Color.Transparent
        Me.pnlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlRight.Location = New System.Drawing.Point(569, 3)
        Me.pnlRight.Name = "pnlRight"
        Me.pnlRight.Size = New System.Drawing.Size(30, 396)
        Me.pnlRight.TabIndex = 32
        '
        'pnlLeft
        '
        Me.pnlLeft.BackColor = System.Drawing.Color.Transparent
        Me.pnlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeft.Location = New System.Drawing.Point(3, 3)
        Me.pnlLeft.Name = "pnlLeft"
        Me.pnlLeft.Size = New System.Drawing.Size(30, 396)
        Me.pnlLeft.TabIndex = 33
        '
        'tpFeedback
        '
        Me.tpFeedback.BackColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(162, Byte), Integer))
        Me.tpFeedback.BackgroundImage = CType(resources.GetObject("tpFeedback.BackgroundImage"), System.Drawing.Image)
        Me.tpFeedback.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tpFeedback.Controls.Add(Me.lblFeedBackTitle)
        Me.tpFeedback.Controls.Add(Me.lblEmailAddress)
        Me.tpFeedback.Controls.Add(Me.lblFeedBack)
        Me.tpFeedback.Controls.Add(Me.txtFeedback)
        Me.tpFeedback.Controls.Add(Me.txtMailAddress)
        Me.tpFeedback.Controls.Add(Me.btnSendFeedback)
        Me.tpFeedback.Location = New System.Drawing.Point(4, 22)
        Me.tpFeedback.Name = "tpFeedback"
        Me.tpFeedback.Padding = New System.Windows.Forms.Padding(3)
        Me.tpFeedback.Size = New System.Drawing.Size(602, 402)
        Me.tpFeedback.TabIndex = 3
        Me.tpFeedback.Text = "Feedback"
        '
        'lblFeedBackTitle
        '
        Me.lblFeedBackTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblFeedBackTitle.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Underline)
        Me.lblFeedBackTitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.lblFeedBackTitle.Location = New System.Drawing.Point(26, 127)
        Me.lblFeedBackTitle.Name = "lblFeedBackTitle"
        Me.lblFeedBackTitle.Size = New System.Drawing.Size(272, 20)
        Me.lblFeedBackTitle.TabIndex = 125
        Me.lblFeedBackTitle.Text = "תוכן המכתב"
        Me.lblFeedBackTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblEmailAddress
        '
        Me.lblEmailAddress.BackColor = System.Drawing.Color.Transparent
        Me.lblEmailAddress.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Underline)
        Me.lblEmailAddress.ForeColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.lblEmailAddress.Location = New System.Drawing.Point(23, 66)
        Me.lblEmailAddress.Name = "lblEmailAddress"
        Me.lblEmailAddress.Size = New System.Drawing.Size(275, 20)
        Me.lblEmailAddress.TabIndex = 124
        Me.lblEmailAddress.Text = "כתובת דוא""ל של השולח"
        Me.lblEmailAddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFeedBack
        '
        Me.lblFeedBack.BackColor = System.Drawing.Color.Transparent
        Me.lblFeedBack.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblFeedBack.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Underline)
        Me.lblFeedBack.ForeColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.lblFeedBack.Location = New System.Drawing.Point(3, 3)
        Me.lblFeedBack.Name = "lblFeedBack"
        Me.lblFeedBack.Size = New System.Drawing.Size(596, 57)
        Me.lblFeedBack.TabIndex = 123
        Me.lblFeedBack.Text = "משוב"
        Me.lblFeedBack.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFeedback
        '
        Me.txtFeedback.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.txtFeedback.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFeedback.Font = New System.Drawing.Font("Tahoma", 11.0!)
        Me.txtFeedback.ForeColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(162, Byte), Integer))
        Me.txtFeedback.Location = New System.Drawing.Point(23, 150)
        Me.txtFeedback.MaxLength = 0
        Me.txtFeedback.Multiline = True
        Me.txtFeedback.Name = "txtFeedback"
        Me.txtFeedback.Size = New System.Drawing.Size(275, 188)
        Me.txtFeedback.TabIndex = 116
        '
        'txtMailAddress
        '
        Me.txtMailAddress.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.txtMailAddress.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMailAddress.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtMailAddress.ForeColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(162, Byte), Integer))
        Me.txtMailAddress.Location = New System.Drawing.Point(23, 89)
        Me.txtMailAddress.MaxLength = 40
        Me.txtMailAddress.Name = "txtMailAddress"
        Me.txtMailAddress.Size = New System.Drawing.Size(275, 26)
        Me.txtMailAddress.TabIndex = 115
        '
        'btnSendFeedback
        '
        Me.btnSendFeedback.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.btnSendFeedback.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnSendFeedback.ForeColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(162, Byte), Integer))
        Me.btnSendFeedback.Image = CType(resources.GetObject("btnSendFeedback.Image"), System.Drawing.Image)
        Me.btnSendFeedback.Location = New System.Drawing.Point(101, 354)
        Me.btnSendFeedback.Name = "btnSendFeedback"
        Me.btnSendFeedback.Size = New System.Drawing.Size(120, 39)
        Me.btnSendFeedback.TabIndex = 114
        Me.btnSendFeedback.Text = "שלח מכתב"
        Me.btnSendFeedback.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnSendFeedback.UseVisualStyleBackColor = False
        '
        'tpLicense
        '
        Me.tpLicense.BackColor = System.Drawing.SystemColors.Control
        Me.tpLicense.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tpLicense.Controls.Add(Me.chkFreeLicence)
        Me.tpLicense.Controls.Add(Me.btnShowDrives)
        Me.tpLicense.Controls.Add(Me.btnImport)
        Me.tpLicense.Controls.Add(Me.btnCheckLicenceStatus)
        Me.tpLicense.Controls.Add(Me.lblLicence)
        Me.tpLicense.ForeColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(126, Byte), Integer), CType(CType(164, Byte), Integer))
        Me.tpLicense.Location = New System.Drawing.Point(4, 22)
        Me.tpLicense.Name = "tpLicense"
        Me.tpLicense.Padding = New System.Windows.Forms.Padding(3)
        Me.tpLicense.Size = New System.Drawing.Size(602, 402)
        Me.tpLicense.TabIndex = 4
        Me.tpLicense.Text = "License & Updates"
        '
        'chkFreeLicence
        '
        Me.chkFreeLicence.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkFreeLicence.Location = New System.Drawing.Point(304, 370)
        Me.chkFreeLicence.Name = "chkFreeLicence"
        Me.chkFreeLicence.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFreeLicence.Size = New System.Drawing.Size(45, 19)
        Me.chkFreeLicence.TabIndex = 221
        Me.chkFreeLicence.Text = "Mn"
        Me.chkFreeLicence.UseVisualStyleBackColor = True
        '
        'btnShowDrives
        '
        Me.btnShowDrives.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.btnShowDrives.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnShowDrives.FlatAppearance.BorderSize = 0
        Me.btnShowDrives.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.btnShowDrives.ForeColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(162, Byte), Integer))
        Me.btnShowDrives.Location = New System.Drawing.Point(355, 364)
        Me.btnShowDrives.Name = "btnShowDrives"
        Me.btnShowDrives.Size = New System.Drawing.Size(20, 28)
        Me.btnShowDrives.TabIndex = 207
        Me.btnShowDrives.Text = "*"
        Me.btnShowDrives.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnShowDrives.UseVisualStyleBackColor = False
        '
        'btnImport
        '
        Me.btnImport.BackColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnImport.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnImport.ForeColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(162, Byte), Integer))
        Me.btnImport.Location = New System.Drawing.Point(155, 364)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(143, 29)
        Me.btnImport.TabIndex = 117
        Me.btnImport.Text = "ייבא רישיון"
        Me.btnImport.UseVisualStyleBackColor = False
        '
        'btnCheckLicenceStatus
        '
        Me.btnCheckLicenceStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnCheckLicenceStatus.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnCheckLicenceStatus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(162, Byte), Integer))
        Me.btnCheckLicenceStatus.Location = New System.Drawing.Point(6, 364)
        Me.btnCheckLicenceStatus.Name = "btnCheckLicenceStatus"
        Me.btnCheckLicenceStatus.Size = New System.Drawing.Size(143, 29)
        Me.btnCheckLicenceStatus.TabIndex = 115
        Me.btnCheckLicenceStatus.Text = "בדוק מצב רישיון"
        Me.btnCheckLicenceStatus.UseVisualStyleBackColor = False
        '
        'lblLicence
        '
        Me.lblLicence.BackColor = System.Drawing.Color.Transparent
        Me.lblLicence.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblLicence.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Underline)
        Me.lblLicence.ForeColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.lblLicence.Location = New System.Drawing.Point(3, 3)
        Me.lblLicence.Name = "lblLicence"
        Me.lblLicence.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLicence.Size = New System.Drawing.Size(596, 46)
        Me.lblLicence.TabIndex = 109
        Me.lblLicence.Text = "רישיון תוכנה"
        Me.lblLicence.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tpOthers
        '
        Me.tpOthers.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.tpOthers.Controls.Add(Me.chkOnJumper)
        Me.tpOthers.Controls.Add(Me.chkShowPublishBtn)
        Me.tpOthers.Controls.Add(Me.pnlPowerControl0)
        Me.tpOthers.Controls.Add(Me.chkInternet)
        Me.tpOthers.Controls.Add(Me.chkShowSimulationButton)
        Me.tpOthers.Controls.Add(Me.btnUserAlarm)
        Me.tpOthers.Controls.Add(Me.lblManuelAlarmFile)
        Me.tpOthers.Controls.Add(Me.btnSelectManuelAlarmFile)
        Me.tpOthers.Controls.Add(Me.cmbAudioDevices)
        Me.tpOthers.Controls.Add(Me.chkPowerAddressControl)
        Me.tpOthers.Controls.Add(Me.lblAudioDevices)
        Me.tpOthers.Controls.Add(Me.chkDryContact)
        Me.tpOthers.Controls.Add(Me.lblOthers)
        Me.tpOthers.Controls.Add(Me.ToolStrip1)
        Me.tpOthers.Location = New System.Drawing.Point(4, 22)
        Me.tpOthers.Name = "tpOthers"
        Me.tpOthers.Padding = New System.Windows.Forms.Padding(3)
        Me.tpOthers.Size = New System.Drawing.Size(602, 402)
        Me.tpOthers.TabIndex = 9
        Me.tpOthers.Text = "Shonot"
        '
        'btnPackages
        '
        Me.btnPackages.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnPackages.Font = New System.Drawing.Font("Arial", 13.0!)
        Me.btnPackages.ForeColor = System.Drawing.Color.DimGray
        Me.btnPackages.Location = New System.Drawing.Point(20, 288)
        Me.btnPackages.Name = "btnPackages"
        Me.btnPackages.Size = New System.Drawing.Size(159, 39)
        Me.btnPackages.TabIndex = 234
        Me.btnPackages.Text = "חבילות"
        Me.btnPackages.UseVisualStyleBackColor = False
        '
        'chkOnJumper
        '
        Me.chkOnJumper.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkOnJumper.Location = New System.Drawing.Point(193, 223)
        Me.chkOnJumper.Name = "chkOnJumper"
        Me.chkOnJumper.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkOnJumper.Size = New System.Drawing.Size(162, 19)
        Me.chkOnJumper.TabIndex = 221
        Me.chkOnJumper.Text = "On Jumper"
        Me.chkOnJumper.ThreeState = True
        Me.chkOnJumper.UseVisualStyleBackColor = True
        '
        'chkShowPublishBtn
        '
        Me.chkShowPublishBtn.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkShowPublishBtn.Location = New System.Drawing.Point(15, 223)
        Me.chkShowPublishBtn.Name = "chkShowPublishBtn"
        Me.chkShowPublishBtn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkShowPublishBtn.Size = New System.Drawing.Size(162, 19)
        Me.chkShowPublishBtn.TabIndex = 220
        Me.chkShowPublishBtn.Text = "Show Publish Btn"
        Me.chkShowPublishBtn.UseVisualStyleBackColor = True
        '
        'pnlPowerControl0
        '
        Me.pnlPowerControl0.Controls.Add(Me.Label5)
        Me.pnlPowerControl0.Controls.Add(Me.lstIpAddresses)
        Me.pnlPowerControl0.Controls.Add(Me.lblRelays)
        Me.pnlPowerControl0.Controls.Add(Me.pnlSelectRc)
        Me.pnlPowerControl0.Controls.Add(Me.cmbRelaysCount)
        Me.pnlPowerControl0.Controls.Add(Me.pnlRcData0)
        Me.pnlPowerControl0.Controls.Add(Me.rbnKindVirtual)
        Me.pnlPowerControl0.Controls.Add(Me.rbnKindIAHAL)
        Me.pnlPowerControl0.Controls.Add(Me.rbnKindAdam)
        Me.pnlPowerControl0.Controls.Add(Me.rbnKindSerialPort)
        Me.pnlPowerControl0.Location = New System.Drawing.Point(13, 248)
        Me.pnlPowerControl0.Name = "pnlPowerControl0"
        Me.pnlPowerControl0.Size = New System.Drawing.Size(589, 154)
        Me.pnlPowerControl0.TabIndex = 219
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(325, 55)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(119, 23)
        Me.Label5.TabIndex = 236
        Me.Label5.Text = "IP Addresses"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label5.Visible = False
        '
        'lstIpAddresses
        '
        Me.lstIpAddresses.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lstIpAddresses.FormattingEnabled = True
        Me.lstIpAddresses.ItemHeight = 15
        Me.lstIpAddresses.Location = New System.Drawing.Point(325, 81)
        Me.lstIpAddresses.Name = "lstIpAddresses"
        Me.lstIpAddresses.Size = New System.Drawing.Size(120, 64)
        Me.lstIpAddresses.TabIndex = 235
        '
        'lblRelays
        '
        Me.lblRelays.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.lblRelays.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.lblRelays.Location = New System.Drawing.Point(80, 131)
        Me.lblRelays.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblRelays.Name = "lblRelays"
        Me.lblRelays.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRelays.Size = New System.Drawing.Size(108, 23)
        Me.lblRelays.TabIndex = 234
        Me.lblRelays.Text = "מספר המימסרים"
        Me.lblRelays.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblRelays.Visible = False
        '
        'pnlSelectRc
        '
        Me.pnlSelectRc.Controls.Add(Me.btnAllOn)
        Me.pnlSelectRc.Controls.Add(Me.btnTestIP)
        Me.pnlSelectRc.Controls.Add(Me.btnAllOff)
        Me.pnlSelectRc.Location = New System.Drawing.Point(226, 61)
        Me.pnlSelectRc.Name = "pnlSelectRc"
        Me.pnlSelectRc.Size = New System.Drawing.Size(89, 85)
        Me.pnlSelectRc.TabIndex = 231
        '
        'btnAllOn
        '
        Me.btnAllOn.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnAllOn.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnAllOn.ForeColor = System.Drawing.Color.Black
        Me.btnAllOn.Location = New System.Drawing.Point(0, 54)
        Me.btnAllOn.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnAllOn.Name = "btnAllOn"
        Me.btnAllOn.Size = New System.Drawing.Size(83, 27)
        Me.btnAllOn.TabIndex = 235
        Me.btnAllOn.Text = "ALL ON"
        Me.btnAllOn.UseVisualStyleBackColor = False
        '
        'btnTestIP
        '
        Me.btnTestIP.Location = New System.Drawing.Point(0, 0)
        Me.btnTestIP.Name = "btnTestIP"
        Me.btnTestIP.Size = New System.Drawing.Size(83, 27)
        Me.btnTestIP.TabIndex = 233
        Me.btnTestIP.Text = "Test IP"
        Me.btnTestIP.UseVisualStyleBackColor = True
        '
        'btnAllOff
        '
        Me.btnAllOff.BackColor = System.Drawing.Color.Red
        Me.btnAllOff.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnAllOff.ForeColor = System.Drawing.Color.Black
        Me.btnAllOff.Location = New System.Drawing.Point(0, 27)
        Me.btnAllOff.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnAllOff.Name = "btnAllOff"
        Me.btnAllOff.Size = New System.Drawing.Size(83, 27)
        Me.btnAllOff.TabIndex = 234
        Me.btnAllOff.Text = "ALL OFF"
        Me.btnAllOff.UseVisualStyleBackColor = False
        '
        'cmbRelaysCount
        '
        Me.cmbRelaysCount.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.cmbRelaysCount.FormattingEnabled = True
        Me.cmbRelaysCount.Items.AddRange(New Object() {"6", "8", "16", "24", "32"})
        Me.cmbRelaysCount.Location = New System.Drawing.Point(6, 128)
        Me.cmbRelaysCount.Name = "cmbRelaysCount"
        Me.cmbRelaysCount.Size = New System.Drawing.Size(70, 23)
        Me.cmbRelaysCount.TabIndex = 233
        Me.cmbRelaysCount.Text = "16"
        '
        'pnlRcData0
        '
        Me.pnlRcData0.Controls.Add(Me.chkIpActiv)
        Me.pnlRcData0.Controls.Add(Me.txtIpAddress)
        Me.pnlRcData0.Controls.Add(Me.txtComm)
        Me.pnlRcData0.Controls.Add(Me.txtSerialCode)
        Me.pnlRcData0.Controls.Add(Me.txtRcModel)
        Me.pnlRcData0.Controls.Add(Me.Label2)
        Me.pnlRcData0.Location = New System.Drawing.Point(451, 9)
        Me.pnlRcData0.Name = "pnlRcData0"
        Me.pnlRcData0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pnlRcData0.Size = New System.Drawing.Size(122, 136)
        Me.pnlRcData0.TabIndex = 232
        '
        'chkIpActiv
        '
        Me.chkIpActiv.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkIpActiv.Location = New System.Drawing.Point(104, 113)
        Me.chkIpActiv.Name = "chkIpActiv"
        Me.chkIpActiv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIpActiv.Size = New System.Drawing.Size(16, 19)
        Me.chkIpActiv.TabIndex = 223
        Me.ToolTip1.SetToolTip(Me.chkIpActiv, "פעיל כן\לא")
        Me.chkIpActiv.UseVisualStyleBackColor = True
        '
        'txtIpAddress
        '
        Me.txtIpAddress.Location = New System.Drawing.Point(7, 112)
        Me.txtIpAddress.Name = "txtIpAddress"
        Me.txtIpAddress.Size = New System.Drawing.Size(94, 20)
        Me.txtIpAddress.TabIndex = 222
        '
        'txtComm
        '
        Me.txtComm.Location = New System.Drawing.Point(7, 7)
        Me.txtComm.Name = "txtComm"
        Me.txtComm.ReadOnly = True
        Me.txtComm.Size = New System.Drawing.Size(112, 20)
        Me.txtComm.TabIndex = 221
        '
        'txtSerialCode
        '
        Me.txtSerialCode.Location = New System.Drawing.Point(7, 77)
        Me.txtSerialCode.Name = "txtSerialCode"
        Me.txtSerialCode.ReadOnly = True
        Me.txtSerialCode.Size = New System.Drawing.Size(112, 20)
        Me.txtSerialCode.TabIndex = 220
        '
        'txtRcModel
        '
        Me.txtRcModel.Location = New System.Drawing.Point(8, 42)
        Me.txtRcModel.Name = "txtRcModel"
        Me.txtRcModel.ReadOnly = True
        Me.txtRcModel.Size = New System.Drawing.Size(112, 20)
        Me.txtRcModel.TabIndex = 219
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(24, 95)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(77, 20)
        Me.Label2.TabIndex = 209
        Me.Label2.Text = "IP Address:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rbnKindVirtual
        '
        Me.rbnKindVirtual.BackColor = System.Drawing.Color.White
        Me.rbnKindVirtual.Location = New System.Drawing.Point(6, 107)
        Me.rbnKindVirtual.Name = "rbnKindVirtual"
        Me.rbnKindVirtual.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rbnKindVirtual.Size = New System.Drawing.Size(73, 17)
        Me.rbnKindVirtual.TabIndex = 230
        Me.rbnKindVirtual.Text = "Virtual"
        Me.rbnKindVirtual.UseVisualStyleBackColor = False
        '
        'rbnKindIAHAL
        '
        Me.rbnKindIAHAL.BackColor = System.Drawing.Color.White
        Me.rbnKindIAHAL.Location = New System.Drawing.Point(6, 61)
        Me.rbnKindIAHAL.Name = "rbnKindIAHAL"
        Me.rbnKindIAHAL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rbnKindIAHAL.Size = New System.Drawing.Size(73, 17)
        Me.rbnKindIAHAL.TabIndex = 229
        Me.rbnKindIAHAL.Text = "IAHAL"
        Me.rbnKindIAHAL.UseVisualStyleBackColor = False
        '
        'rbnKindAdam
        '
        Me.rbnKindAdam.BackColor = System.Drawing.Color.White
        Me.rbnKindAdam.Location = New System.Drawing.Point(6, 84)
        Me.rbnKindAdam.Name = "rbnKindAdam"
        Me.rbnKindAdam.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rbnKindAdam.Size = New System.Drawing.Size(73, 17)
        Me.rbnKindAdam.TabIndex = 228
        Me.rbnKindAdam.Text = "Adam"
        Me.rbnKindAdam.UseVisualStyleBackColor = False
        '
        'rbnKindSerialPort
        '
        Me.rbnKindSerialPort.BackColor = System.Drawing.Color.White
        Me.rbnKindSerialPort.Checked = True
        Me.rbnKindSerialPort.Enabled = False
        Me.rbnKindSerialPort.Location = New System.Drawing.Point(6, 38)
        Me.rbnKindSerialPort.Name = "rbnKindSerialPort"
        Me.rbnKindSerialPort.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rbnKindSerialPort.Size = New System.Drawing.Size(73, 17)
        Me.rbnKindSerialPort.TabIndex = 227
        Me.rbnKindSerialPort.TabStop = True
        Me.rbnKindSerialPort.Text = "Serial Port"
        Me.rbnKindSerialPort.UseVisualStyleBackColor = False
        '
        'chkInternet
        '
        Me.chkInternet.Enabled = False
        Me.chkInternet.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkInternet.Location = New System.Drawing.Point(16, 182)
        Me.chkInternet.Name = "chkInternet"
        Me.chkInternet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkInternet.Size = New System.Drawing.Size(162, 19)
        Me.chkInternet.TabIndex = 206
        Me.chkInternet.Text = "Internet"
        Me.chkInternet.UseVisualStyleBackColor = True
        '
        'chkShowSimulationButton
        '
        Me.chkShowSimulationButton.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkShowSimulationButton.Location = New System.Drawing.Point(16, 202)
        Me.chkShowSimulationButton.Name = "chkShowSimulationButton"
        Me.chkShowSimulationButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkShowSimulationButton.Size = New System.Drawing.Size(162, 19)
        Me.chkShowSimulationButton.TabIndex = 201
        Me.chkShowSimulationButton.Text = "הצג לחצן זמן מדומה"
        Me.chkShowSimulationButton.UseVisualStyleBackColor = True
        '
        'btnUserAlarm
        '
        Me.btnUserAlarm.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.btnUserAlarm.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnUserAlarm.FlatAppearance.BorderSize = 0
        Me.btnUserAlarm.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.btnUserAlarm.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.btnUserAlarm.Image = CType(resources.GetObject("btnUserAlarm.Image"), System.Drawing.Image)
        Me.btnUserAlarm.Location = New System.Drawing.Point(255, 46)
        Me.btnUserAlarm.Name = "btnUserAlarm"
        Me.btnUserAlarm.Size = New System.Drawing.Size(44, 38)
        Me.btnUserAlarm.TabIndex = 194
        Me.btnUserAlarm.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.btnUserAlarm.UseVisualStyleBackColor = False
        '
        'lblManuelAlarmFile
        '
        Me.lblManuelAlarmFile.BackColor = System.Drawing.Color.Transparent
        Me.lblManuelAlarmFile.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblManuelAlarmFile.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.lblManuelAlarmFile.Location = New System.Drawing.Point(18, 87)
        Me.lblManuelAlarmFile.Name = "lblManuelAlarmFile"
        Me.lblManuelAlarmFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblManuelAlarmFile.Size = New System.Drawing.Size(220, 23)
        Me.lblManuelAlarmFile.TabIndex = 138
        Me.lblManuelAlarmFile.Text = "bell1.mp3"
        Me.lblManuelAlarmFile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSelectManuelAlarmFile
        '
        Me.btnSelectManuelAlarmFile.BackColor = System.Drawing.Color.Transparent
        Me.btnSelectManuelAlarmFile.BackgroundImage = CType(resources.GetObject("btnSelectManuelAlarmFile.BackgroundImage"), System.Drawing.Image)
        Me.btnSelectManuelAlarmFile.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.btnSelectManuelAlarmFile.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.btnSelectManuelAlarmFile.Image = CType(resources.GetObject("btnSelectManuelAlarmFile.Image"), System.Drawing.Image)
        Me.btnSelectManuelAlarmFile.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSelectManuelAlarmFile.Location = New System.Drawing.Point(18, 46)
        Me.btnSelectManuelAlarmFile.Name = "btnSelectManuelAlarmFile"
        Me.btnSelectManuelAlarmFile.Size = New System.Drawing.Size(220, 38)
        Me.btnSelectManuelAlarmFile.TabIndex = 137
        Me.btnSelectManuelAlarmFile.Text = "Manuel Alarm"
        Me.btnSelectManuelAlarmFile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.btnSelectManuelAlarmFile, "Select manuel alarm file")
        Me.btnSelectManuelAlarmFile.UseVisualStyleBackColor = False
        '
        'cmbAudioDevices
        '
        Me.cmbAudioDevices.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.cmbAudioDevices.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmbAudioDevices.FormattingEnabled = True
        Me.cmbAudioDevices.Location = New System.Drawing.Point(15, 147)
        Me.cmbAudioDevices.Name = "cmbAudioDevices"
        Me.cmbAudioDevices.Size = New System.Drawing.Size(340, 26)
        Me.cmbAudioDevices.TabIndex = 133
        '
        'chkPowerAddressControl
        '
        Me.chkPowerAddressControl.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkPowerAddressControl.Location = New System.Drawing.Point(193, 202)
        Me.chkPowerAddressControl.Name = "chkPowerAddressControl"
        Me.chkPowerAddressControl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPowerAddressControl.Size = New System.Drawing.Size(162, 19)
        Me.chkPowerAddressControl.TabIndex = 208
        Me.chkPowerAddressControl.Text = "Power Address Control"
        Me.chkPowerAddressControl.UseVisualStyleBackColor = True
        '
        'lblAudioDevices
        '
        Me.lblAudioDevices.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAudioDevices.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblAudioDevices.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.lblAudioDevices.Image = CType(resources.GetObject("lblAudioDevices.Image"), System.Drawing.Image)
        Me.lblAudioDevices.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblAudioDevices.Location = New System.Drawing.Point(15, 112)
        Me.lblAudioDevices.Name = "lblAudioDevices"
        Me.lblAudioDevices.Size = New System.Drawing.Size(340, 27)
        Me.lblAudioDevices.TabIndex = 134
        Me.lblAudioDevices.Text = "רשימת התקני השמע"
        Me.lblAudioDevices.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'chkDryContact
        '
        Me.chkDryContact.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkDryContact.Location = New System.Drawing.Point(193, 185)
        Me.chkDryContact.Name = "chkDryContact"
        Me.chkDryContact.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDryContact.Size = New System.Drawing.Size(162, 19)
        Me.chkDryContact.TabIndex = 207
        Me.chkDryContact.Text = "Dry Contact"
        Me.chkDryContact.UseVisualStyleBackColor = True
        '
        'lblOthers
        '
        Me.lblOthers.BackColor = System.Drawing.Color.Transparent
        Me.lblOthers.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblOthers.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Underline)
        Me.lblOthers.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.lblOthers.Location = New System.Drawing.Point(3, 3)
        Me.lblOthers.Name = "lblOthers"
        Me.lblOthers.Size = New System.Drawing.Size(596, 46)
        Me.lblOthers.TabIndex = 113
        Me.lblOthers.Text = "שונות"
        Me.lblOthers.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.BackColor = System.Drawing.Color.Transparent
        Me.ToolStrip1.BackgroundImage = CType(resources.GetObject("ToolStrip1.BackgroundImage"), System.Drawing.Image)
        Me.ToolStrip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.GripMargin = New System.Windows.Forms.Padding(0)
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbHelp, Me.ToolStripSeparator3, Me.tsbShowTables, Me.ToolStripSeparator4, Me.tsbRecord, Me.ToolStripSeparator1, Me.tsbCutMusic, Me.ToolStripSeparator2})
        Me.ToolStrip1.Location = New System.Drawing.Point(22, 49)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(281, 56)
        Me.ToolStrip1.TabIndex = 197
        Me.ToolStrip1.Text = "ToolStrip1"
        Me.ToolStrip1.Visible = False
        '
        'tsbHelp
        '
        Me.tsbHelp.AutoSize = False
        Me.tsbHelp.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbHelp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbHelp.Image = CType(resources.GetObject("tsbHelp.Image"), System.Drawing.Image)
        Me.tsbHelp.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbHelp.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHelp.Name = "tsbHelp"
        Me.tsbHelp.Size = New System.Drawing.Size(65, 53)
        Me.tsbHelp.Text = "עזרה"
        Me.tsbHelp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbHelp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 56)
        '
        'tsbShowTables
        '
        Me.tsbShowTables.AutoSize = False
        Me.tsbShowTables.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbShowTables.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbShowTables.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbShowTables.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbShowTables.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbShowTables.Name = "tsbShowTables"
        Me.tsbShowTables.Size = New System.Drawing.Size(65, 53)
        Me.tsbShowTables.Text = "הצג טבלאות"
        Me.tsbShowTables.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbShowTables.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 56)
        '
        'tsbRecord
        '
        Me.tsbRecord.AutoSize = False
        Me.tsbRecord.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbRecord.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbRecord.Image = CType(resources.GetObject("tsbRecord.Image"), System.Drawing.Image)
        Me.tsbRecord.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbRecord.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbRecord.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRecord.Name = "tsbRecord"
        Me.tsbRecord.Size = New System.Drawing.Size(65, 53)
        Me.tsbRecord.Text = "הקלטה"
        Me.tsbRecord.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbRecord.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 56)
        '
        'tsbCutMusic
        '
        Me.tsbCutMusic.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbCutMusic.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbCutMusic.Image = CType(resources.GetObject("tsbCutMusic.Image"), System.Drawing.Image)
        Me.tsbCutMusic.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbCutMusic.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbCutMusic.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCutMusic.Name = "tsbCutMusic"
        Me.tsbCutMusic.Size = New System.Drawing.Size(46, 53)
        Me.tsbCutMusic.Text = "מנגינות"
        Me.tsbCutMusic.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 56)
        '
        'tpCleverSign
        '
        Me.tpCleverSign.BackColor = System.Drawing.Color.White
        Me.tpCleverSign.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.tpCleverSign.Controls.Add(Me.PictureBox5)
        Me.tpCleverSign.Controls.Add(Me.btnProspect)
        Me.tpCleverSign.Controls.Add(Me.PictureBox1)
        Me.tpCleverSign.Controls.Add(Me.btnCleverSignWebSite)
        Me.tpCleverSign.Location = New System.Drawing.Point(4, 22)
        Me.tpCleverSign.Name = "tpCleverSign"
        Me.tpCleverSign.Padding = New System.Windows.Forms.Padding(3)
        Me.tpCleverSign.Size = New System.Drawing.Size(602, 402)
        Me.tpCleverSign.TabIndex = 10
        Me.tpCleverSign.Text = "TabPage1"
        '
        'PictureBox5
        '
        Me.PictureBox5.BackgroundImage = Global.LanneLor.My.Resources.Resources.צג
        Me.PictureBox5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox5.Location = New System.Drawing.Point(10, 15)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(414, 117)
        Me.PictureBox5.TabIndex = 4
        Me.PictureBox5.TabStop = False
        '
        'btnProspect
        '
        Me.btnProspect.BackColor = System.Drawing.Color.White
        Me.btnProspect.Font = New System.Drawing.Font("Arial", 13.0!)
        Me.btnProspect.Image = Global.LanneLor.My.Resources.Resources.new_document
        Me.btnProspect.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnProspect.Location = New System.Drawing.Point(441, 274)
        Me.btnProspect.Name = "btnProspect"
        Me.btnProspect.Size = New System.Drawing.Size(143, 51)
        Me.btnProspect.TabIndex = 3
        Me.btnProspect.Text = "הצג פרוספקט"
        Me.btnProspect.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnProspect.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnProspect.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = Global.LanneLor.My.Resources.Resources.Screen_Sample
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox1.Location = New System.Drawing.Point(8, 138)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(416, 243)
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'btnCleverSignWebSite
        '
        Me.btnCleverSignWebSite.BackColor = System.Drawing.Color.White
        Me.btnCleverSignWebSite.Font = New System.Drawing.Font("Arial", 13.0!)
        Me.btnCleverSignWebSite.Image = Global.LanneLor.My.Resources.Resources.expPng1
        Me.btnCleverSignWebSite.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCleverSignWebSite.Location = New System.Drawing.Point(441, 331)
        Me.btnCleverSignWebSite.Name = "btnCleverSignWebSite"
        Me.btnCleverSignWebSite.Size = New System.Drawing.Size(143, 51)
        Me.btnCleverSignWebSite.TabIndex = 1
        Me.btnCleverSignWebSite.Text = "הכנס לאתר"
        Me.btnCleverSignWebSite.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCleverSignWebSite.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnCleverSignWebSite.UseVisualStyleBackColor = False
        '
        'tpAlarms
        '
        Me.tpAlarms.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.tpAlarms.Controls.Add(Me.txtTestAddress)
        Me.tpAlarms.Controls.Add(Me.Label4)
        Me.tpAlarms.Controls.Add(Me.txtAreaAlarmStr)
        Me.tpAlarms.Controls.Add(Me.Label3)
        Me.tpAlarms.Controls.Add(Me.cmbYishuvim)
        Me.tpAlarms.Controls.Add(Me.rbnDontCheck)
        Me.tpAlarms.Controls.Add(Me.rbnCheckTestWeb)
        Me.tpAlarms.Controls.Add(Me.rbnCheckOrefWeb)
        Me.tpAlarms.Controls.Add(Me.lblAlarms)
        Me.tpAlarms.Controls.Add(Me.nudAlarmSound)
        Me.tpAlarms.Controls.Add(Me.Label1)
        Me.tpAlarms.Controls.Add(Me.btnPlaySiren)
        Me.tpAlarms.Controls.Add(Me.lblAlarmSound)
        Me.tpAlarms.Controls.Add(Me.btnAlarmSound)
        Me.tpAlarms.Location = New System.Drawing.Point(4, 22)
        Me.tpAlarms.Name = "tpAlarms"
        Me.tpAlarms.Size = New System.Drawing.Size(602, 402)
        Me.tpAlarms.TabIndex = 11
        Me.tpAlarms.Text = "tpAlarms"
        '
        'txtTestAddress
        '
        Me.txtTestAddress.Location = New System.Drawing.Point(25, 335)
        Me.txtTestAddress.Multiline = True
        Me.txtTestAddress.Name = "txtTestAddress"
        Me.txtTestAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTestAddress.Size = New System.Drawing.Size(282, 58)
        Me.txtTestAddress.TabIndex = 212
        Me.txtTestAddress.Text = "http://www.alarms-vendor.example/alerts.txt"
        Me.txtTestAddress.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(209, 309)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(73, 13)
        Me.Label4.TabIndex = 210
        Me.Label4.Text = "איזור התרעה"
        '
        'txtAreaAlarmStr
        '
        Me.txtAreaAlarmStr.Location = New System.Drawing.Point(25, 306)
        Me.txtAreaAlarmStr.Name = "txtAreaAlarmStr"
        Me.txtAreaAlarmStr.ReadOnly = True
        Me.txtAreaAlarmStr.Size = New System.Drawing.Size(152, 20)
        Me.txtAreaAlarmStr.TabIndex = 209
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(209, 285)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 13)
        Me.Label3.TabIndex = 208
        Me.Label3.Text = "שם המקום"
        '
        'cmbYishuvim
        '
        Me.cmbYishuvim.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbYishuvim.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbYishuvim.FormattingEnabled = True
        Me.cmbYishuvim.Location = New System.Drawing.Point(24, 277)
        Me.cmbYishuvim.Name = "cmbYishuvim"
        Me.cmbYishuvim.Size = New System.Drawing.Size(154, 21)
        Me.cmbYishuvim.TabIndex = 207
        '
        'rbnDontCheck
        '
        Me.rbnDontCheck.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbnDontCheck.Location = New System.Drawing.Point(26, 234)
        Me.rbnDontCheck.Name = "rbnDontCheck"
        Me.rbnDontCheck.Size = New System.Drawing.Size(277, 32)
        Me.rbnDontCheck.TabIndex = 206
        Me.rbnDontCheck.Text = "ללא התרעות"
        Me.rbnDontCheck.UseVisualStyleBackColor = True
        '
        'rbnCheckTestWeb
        '
        Me.rbnCheckTestWeb.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbnCheckTestWeb.Location = New System.Drawing.Point(27, 204)
        Me.rbnCheckTestWeb.Name = "rbnCheckTestWeb"
        Me.rbnCheckTestWeb.Size = New System.Drawing.Size(277, 32)
        Me.rbnCheckTestWeb.TabIndex = 204
        Me.rbnCheckTestWeb.Text = "בדיקת מערכת"
        Me.rbnCheckTestWeb.UseVisualStyleBackColor = True
        '
        'rbnCheckOrefWeb
        '
        Me.rbnCheckOrefWeb.Checked = True
        Me.rbnCheckOrefWeb.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbnCheckOrefWeb.Location = New System.Drawing.Point(26, 174)
        Me.rbnCheckOrefWeb.Name = "rbnCheckOrefWeb"
        Me.rbnCheckOrefWeb.Size = New System.Drawing.Size(277, 32)
        Me.rbnCheckOrefWeb.TabIndex = 203
        Me.rbnCheckOrefWeb.TabStop = True
        Me.rbnCheckOrefWeb.Text = "התרעות פקוד העורף"
        Me.rbnCheckOrefWeb.UseVisualStyleBackColor = True
        '
        'lblAlarms
        '
        Me.lblAlarms.BackColor = System.Drawing.Color.Transparent
        Me.lblAlarms.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblAlarms.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Underline)
        Me.lblAlarms.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.lblAlarms.Location = New System.Drawing.Point(0, 0)
        Me.lblAlarms.Name = "lblAlarms"
        Me.lblAlarms.Size = New System.Drawing.Size(602, 46)
        Me.lblAlarms.TabIndex = 202
        Me.lblAlarms.Text = "התרעות"
        Me.lblAlarms.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'nudAlarmSound
        '
        Me.nudAlarmSound.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudAlarmSound.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.nudAlarmSound.Location = New System.Drawing.Point(185, 118)
        Me.nudAlarmSound.Name = "nudAlarmSound"
        Me.nudAlarmSound.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.nudAlarmSound.Size = New System.Drawing.Size(55, 26)
        Me.nudAlarmSound.TabIndex = 201
        Me.nudAlarmSound.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(247, 118)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(53, 20)
        Me.Label1.TabIndex = 200
        Me.Label1.Text = "עוצמה"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnPlaySiren
        '
        Me.btnPlaySiren.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.btnPlaySiren.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnPlaySiren.FlatAppearance.BorderSize = 0
        Me.btnPlaySiren.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPlaySiren.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.btnPlaySiren.Image = CType(resources.GetObject("btnPlaySiren.Image"), System.Drawing.Image)
        Me.btnPlaySiren.Location = New System.Drawing.Point(263, 49)
        Me.btnPlaySiren.Name = "btnPlaySiren"
        Me.btnPlaySiren.Size = New System.Drawing.Size(44, 38)
        Me.btnPlaySiren.TabIndex = 199
        Me.btnPlaySiren.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.btnPlaySiren.UseVisualStyleBackColor = False
        '
        'lblAlarmSound
        '
        Me.lblAlarmSound.BackColor = System.Drawing.Color.Transparent
        Me.lblAlarmSound.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAlarmSound.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.lblAlarmSound.Location = New System.Drawing.Point(26, 90)
        Me.lblAlarmSound.Name = "lblAlarmSound"
        Me.lblAlarmSound.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAlarmSound.Size = New System.Drawing.Size(220, 23)
        Me.lblAlarmSound.TabIndex = 198
        Me.lblAlarmSound.Text = "bell1.mp3"
        Me.lblAlarmSound.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnAlarmSound
        '
        Me.btnAlarmSound.BackColor = System.Drawing.Color.Transparent
        Me.btnAlarmSound.BackgroundImage = CType(resources.GetObject("btnAlarmSound.BackgroundImage"), System.Drawing.Image)
        Me.btnAlarmSound.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAlarmSound.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.btnAlarmSound.Image = CType(resources.GetObject("btnAlarmSound.Image"), System.Drawing.Image)
        Me.btnAlarmSound.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAlarmSound.Location = New System.Drawing.Point(26, 49)
        Me.btnAlarmSound.Name = "btnAlarmSound"
        Me.btnAlarmSound.Size = New System.Drawing.Size(220, 38)
        Me.btnAlarmSound.TabIndex = 197
        Me.btnAlarmSound.Text = "בחר קובץ התרעה"
        Me.btnAlarmSound.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.btnAlarmSound, "Select manuel alarm file")
        Me.btnAlarmSound.UseVisualStyleBackColor = False
        '
        'tpAudioSources
        '
        Me.tpAudioSources.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.tpAudioSources.Controls.Add(Me.dgAudioSourceEnable)
        Me.tpAudioSources.Controls.Add(Me.lblAudioSources)
        Me.tpAudioSources.Location = New System.Drawing.Point(4, 22)
        Me.tpAudioSources.Name = "tpAudioSources"
        Me.tpAudioSources.Padding = New System.Windows.Forms.Padding(3)
        Me.tpAudioSources.Size = New System.Drawing.Size(602, 402)
        Me.tpAudioSources.TabIndex = 12
        Me.tpAudioSources.Text = "סוגי שמע"
        '
        'dgAudioSourceEnable
        '
        Me.dgAudioSourceEnable.AllowUserToAddRows = False
        Me.dgAudioSourceEnable.AllowUserToDeleteRows = False
        Me.dgAudioSourceEnable.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgAudioSourceEnable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgAudioSourceEnable.Location = New System.Drawing.Point(3, 49)
        Me.dgAudioSourceEnable.MultiSelect = False
        Me.dgAudioSourceEnable.Name = "dgAudioSourceEnable"
        Me.dgAudioSourceEnable.RowHeadersWidth = 10
        Me.dgAudioSourceEnable.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgAudioSourceEnable.Size = New System.Drawing.Size(596, 350)
        Me.dgAudioSourceEnable.TabIndex = 204
        '
        'lblAudioSources
        '
        Me.lblAudioSources.BackColor = System.Drawing.Color.Transparent
        Me.lblAudioSources.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblAudioSources.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Underline)
        Me.lblAudioSources.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.lblAudioSources.Location = New System.Drawing.Point(3, 3)
        Me.lblAudioSources.Name = "lblAudioSources"
        Me.lblAudioSources.Size = New System.Drawing.Size(596, 46)
        Me.lblAudioSources.TabIndex = 203
        Me.lblAudioSources.Text = "הגדרות מקורות השמע"
        Me.lblAudioSources.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnTeamViewer
        '
        Me.btnTeamViewer.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.btnTeamViewer.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnTeamViewer.FlatAppearance.BorderSize = 0
        Me.btnTeamViewer.Font = New System.Drawing.Font("Arial", 11.0!)
        Me.btnTeamViewer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.btnTeamViewer.Image = Global.LanneLor.My.Resources.Resources.Teamviewer_32
        Me.btnTeamViewer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTeamViewer.Location = New System.Drawing.Point(20, 341)
        Me.btnTeamViewer.Name = "btnTeamViewer"
        Me.btnTeamViewer.Size = New System.Drawing.Size(159, 55)
        Me.btnTeamViewer.TabIndex = 202
        Me.btnTeamViewer.Text = "תמיכה מרחוק"
        Me.btnTeamViewer.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnTeamViewer.UseVisualStyleBackColor = False
        '
        'pnlRbnOptions
        '
        Me.pnlRbnOptions.Controls.Add(Me.btnPackages)
        Me.pnlRbnOptions.Controls.Add(Me.rbnOther)
        Me.pnlRbnOptions.Controls.Add(Me.rbnAudioSources)
        Me.pnlRbnOptions.Controls.Add(Me.rbnSiren)
        Me.pnlRbnOptions.Controls.Add(Me.rbnCleverSign)
        Me.pnlRbnOptions.Controls.Add(Me.rbnLicense)
        Me.pnlRbnOptions.Controls.Add(Me.btnTeamViewer)
        Me.pnlRbnOptions.Controls.Add(Me.rbnLanguage)
        Me.pnlRbnOptions.Controls.Add(Me.rbnFeedback)
        Me.pnlRbnOptions.Controls.Add(Me.rbnAbout)
        Me.pnlRbnOptions.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.pnlRbnOptions.ForeColor = System.Drawing.Color.White
        Me.pnlRbnOptions.Location = New System.Drawing.Point(614, 53)
        Me.pnlRbnOptions.Name = "pnlRbnOptions"
        Me.pnlRbnOptions.Size = New System.Drawing.Size(191, 400)
        Me.pnlRbnOptions.TabIndex = 23
        Me.ToolTip1.SetToolTip(Me.pnlRbnOptions, "Show Drives")
        '
        'rbnOther
        '
        Me.rbnOther.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbnOther.BackColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(162, Byte), Integer))
        Me.rbnOther.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbnOther.Font = New System.Drawing.Font("Arial", 13.0!)
        Me.rbnOther.ForeColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.rbnOther.Location = New System.Drawing.Point(0, 231)
        Me.rbnOther.Name = "rbnOther"
        Me.rbnOther.Size = New System.Drawing.Size(191, 33)
        Me.rbnOther.TabIndex = 29
        Me.rbnOther.Text = "שונות"
        Me.rbnOther.UseVisualStyleBackColor = False
        '
        'rbnAudioSources
        '
        Me.rbnAudioSources.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbnAudioSources.BackColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(162, Byte), Integer))
        Me.rbnAudioSources.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbnAudioSources.Font = New System.Drawing.Font("Arial", 13.0!)
        Me.rbnAudioSources.ForeColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.rbnAudioSources.Location = New System.Drawing.Point(0, 198)
        Me.rbnAudioSources.Name = "rbnAudioSources"
        Me.rbnAudioSources.Size = New System.Drawing.Size(191, 33)
        Me.rbnAudioSources.TabIndex = 203
        Me.rbnAudioSources.Text = "מקורות השמע"
        Me.rbnAudioSources.UseVisualStyleBackColor = False
        '
        'rbnSiren
        '
        Me.rbnSiren.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbnSiren.BackColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(162, Byte), Integer))
        Me.rbnSiren.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbnSiren.Font = New System.Drawing.Font("Arial", 13.0!)
        Me.rbnSiren.ForeColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.rbnSiren.Location = New System.Drawing.Point(0, 165)
        Me.rbnSiren.Name = "rbnSiren"
        Me.rbnSiren.Size = New System.Drawing.Size(191, 33)
        Me.rbnSiren.TabIndex = 32
        Me.rbnSiren.Text = "התרעות "
        Me.rbnSiren.UseVisualStyleBackColor = False
        '
        'rbnCleverSign
        '
        Me.rbnCleverSign.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbnCleverSign.BackColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(162, Byte), Integer))
        Me.rbnCleverSign.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbnCleverSign.Font = New System.Drawing.Font("Arial", 13.0!)
        Me.rbnCleverSign.ForeColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.rbnCleverSign.Location = New System.Drawing.Point(0, 132)
        Me.rbnCleverSign.Name = "rbnCleverSign"
        Me.rbnCleverSign.Size = New System.Drawing.Size(191, 33)
        Me.rbnCleverSign.TabIndex = 31
        Me.rbnCleverSign.Text = "הצג החכם"
        Me.rbnCleverSign.UseVisualStyleBackColor = False
        '
        'rbnLicense
        '
        Me.rbnLicense.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbnLicense.BackColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(162, Byte), Integer))
        Me.rbnLicense.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbnLicense.Font = New System.Drawing.Font("Arial", 13.0!)
        Me.rbnLicense.ForeColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.rbnLicense.Location = New System.Drawing.Point(0, 99)
        Me.rbnLicense.Name = "rbnLicense"
        Me.rbnLicense.Size = New System.Drawing.Size(191, 33)
        Me.rbnLicense.TabIndex = 25
        Me.rbnLicense.Text = "רישיון תוכנה"
        Me.rbnLicense.UseVisualStyleBackColor = False
        '
        'rbnLanguage
        '
        Me.rbnLanguage.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbnLanguage.BackColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(162, Byte), Integer))
        Me.rbnLanguage.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbnLanguage.Font = New System.Drawing.Font("Arial", 13.0!)
        Me.rbnLanguage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.rbnLanguage.Location = New System.Drawing.Point(0, 66)
        Me.rbnLanguage.Name = "rbnLanguage"
        Me.rbnLanguage.Size = New System.Drawing.Size(191, 33)
        Me.rbnLanguage.TabIndex = 24
        Me.rbnLanguage.Text = "בחירת שפה ומיקום"
        Me.rbnLanguage.UseVisualStyleBackColor = False
        '
        'rbnFeedback
        '
        Me.rbnFeedback.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbnFeedback.BackColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(162, Byte), Integer))
        Me.rbnFeedback.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbnFeedback.Font = New System.Drawing.Font("Arial", 13.0!)
        Me.rbnFeedback.ForeColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.rbnFeedback.Location = New System.Drawing.Point(0, 33)
        Me.rbnFeedback.Name = "rbnFeedback"
        Me.rbnFeedback.Size = New System.Drawing.Size(191, 33)
        Me.rbnFeedback.TabIndex = 30
        Me.rbnFeedback.Text = "משוב"
        Me.rbnFeedback.UseVisualStyleBackColor = False
        '
        'rbnAbout
        '
        Me.rbnAbout.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbnAbout.BackColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(162, Byte), Integer))
        Me.rbnAbout.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbnAbout.Font = New System.Drawing.Font("Arial", 13.0!)
        Me.rbnAbout.ForeColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.rbnAbout.Location = New System.Drawing.Point(0, 0)
        Me.rbnAbout.Name = "rbnAbout"
        Me.rbnAbout.Size = New System.Drawing.Size(191, 33)
        Me.rbnAbout.TabIndex = 26
        Me.rbnAbout.Text = "אודות"
        Me.rbnAbout.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Controls.Add(Me.BtnOK)
        Me.Panel1.Controls.Add(Me.lblAdvanceOptions)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(806, 53)
        Me.Panel1.TabIndex = 24
        '
        'BtnOK
        '
        Me.BtnOK.BackColor = System.Drawing.Color.Transparent
        Me.BtnOK.BackgroundImage = CType(resources.GetObject("BtnOK.BackgroundImage"), System.Drawing.Image)
        Me.BtnOK.Font = New System.Drawing.Font("Arial", 11.0!)
        Me.BtnOK.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.BtnOK.Location = New System.Drawing.Point(10, 12)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(81, 28)
        Me.BtnOK.TabIndex = 22
        Me.BtnOK.Text = "Close"
        Me.BtnOK.UseVisualStyleBackColor = False
        '
        'lblAdvanceOptions
        '
        Me.lblAdvanceOptions.BackColor = System.Drawing.Color.Transparent
        Me.lblAdvanceOptions.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblAdvanceOptions.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAdvanceOptions.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(113, Byte), Integer), CType(CType(134, Byte), Integer))
        Me.lblAdvanceOptions.Location = New System.Drawing.Point(406, 0)
        Me.lblAdvanceOptions.Name = "lblAdvanceOptions"
        Me.lblAdvanceOptions.Size = New System.Drawing.Size(400, 53)
        Me.lblAdvanceOptions.TabIndex = 21
        Me.lblAdvanceOptions.Text = "אפשרויות"
        Me.lblAdvanceOptions.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(806, 452)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Tc1)
        Me.Controls.Add(Me.pnlRbnOptions)
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(113, Byte), Integer), CType(CType(134, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Text = "אפשרויות"
        Me.pnlLanguage.ResumeLayout(False)
        Me.Tc1.ResumeLayout(False)
        Me.tpAbout.ResumeLayout(False)
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLogo.ResumeLayout(False)
        CType(Me.pctLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpInterface.ResumeLayout(False)
        Me.pnlLocation.ResumeLayout(False)
        Me.pnlJewish.ResumeLayout(False)
        Me.tpFeedback.ResumeLayout(False)
        Me.tpFeedback.PerformLayout()
        Me.tpLicense.ResumeLayout(False)
        Me.tpOthers.ResumeLayout(False)
        Me.pnlPowerControl0.ResumeLayout(False)
        Me.pnlSelectRc.ResumeLayout(False)
        Me.pnlRcData0.ResumeLayout(False)
        Me.pnlRcData0.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.tpCleverSign.ResumeLayout(False)
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpAlarms.ResumeLayout(False)
        Me.tpAlarms.PerformLayout()
        CType(Me.nudAlarmSound, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpAudioSources.ResumeLayout(False)
        CType(Me.dgAudioSourceEnable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRbnOptions.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
