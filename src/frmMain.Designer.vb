<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.pnlUcAlarms = New System.Windows.Forms.Panel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmi1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmrUserAlarm = New System.Windows.Forms.Timer(Me.components)
        Me.tmrCheckStatus = New System.Windows.Forms.Timer(Me.components)
        Me.NotifyIconWarning = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.tmrDelay = New System.Windows.Forms.Timer(Me.components)
        Me.tmrWarningCounter = New System.Windows.Forms.Timer(Me.components)
        Me.tmrCheckForNewVersion = New System.Windows.Forms.Timer(Me.components)
        Me.pnlUpper = New System.Windows.Forms.Panel()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbEditState = New System.Windows.Forms.ToolStripButton()
        Me.tsbSimulation = New System.Windows.Forms.ToolStripButton()
        Me.tsbRealTime = New System.Windows.Forms.ToolStripButton()
        Me.tsbEmergency = New System.Windows.Forms.ToolStripButton()
        Me.tsb_Mic_ON_OFF = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbAdvanceOption = New System.Windows.Forms.ToolStripButton()
        Me.tsbHolidays = New System.Windows.Forms.ToolStripButton()
        Me.tsbMinimize = New System.Windows.Forms.ToolStripButton()
        Me.tsbUserAlarm = New System.Windows.Forms.ToolStripButton()
        Me.tsbPlayDir = New System.Windows.Forms.ToolStripButton()
        Me.tsbMusicDirectory = New System.Windows.Forms.ToolStripButton()
        Me.tsbCutMusic = New System.Windows.Forms.ToolStripButton()
        Me.tsbRecord = New System.Windows.Forms.ToolStripButton()
        Me.tsbHelp = New System.Windows.Forms.ToolStripButton()
        Me.tsbPublish = New System.Windows.Forms.ToolStripButton()
        Me.NotifyIconNewVersion = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.tmrCheckSiren = New System.Windows.Forms.Timer(Me.components)
        Me.tmrSiren = New System.Windows.Forms.Timer(Me.components)
        Me.tmrCheckLastUpdate = New System.Windows.Forms.Timer(Me.components)
        Me.ContextMenuStrip1.SuspendLayout()
        Me.pnlUpper.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlUcAlarms
        '
        Me.pnlUcAlarms.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.pnlUcAlarms.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlUcAlarms.Location = New System.Drawing.Point(0, 58)
        Me.pnlUcAlarms.Name = "pnlUcAlarms"
        Me.pnlUcAlarms.Size = New System.Drawing.Size(1193, 488)
        Me.pnlUcAlarms.TabIndex = 3
        Me.pnlUcAlarms.Visible = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.NotifyIcon1.BalloonTipText = "מערכת צלצולים"
        Me.NotifyIcon1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmi1, Me.tsmi2})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(98, 48)
        '
        'tsmi1
        '
        Me.tsmi1.Name = "tsmi1"
        Me.tsmi1.Size = New System.Drawing.Size(97, 22)
        Me.tsmi1.Text = "הצג"
        '
        'tsmi2
        '
        Me.tsmi2.Name = "tsmi2"
        Me.tsmi2.Size = New System.Drawing.Size(97, 22)
        Me.tsmi2.Text = "סגור"
        '
        'tmrCheckStatus
        '
        Me.tmrCheckStatus.Interval = 30000
        Me.tmrCheckStatus.Tag = "בודק סטטוס הלקוח כל 30 שניות"
        '
        'NotifyIconWarning
        '
        Me.NotifyIconWarning.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Warning
        Me.NotifyIconWarning.ContextMenuStrip = Me.ContextMenuStrip1
        Me.NotifyIconWarning.Icon = CType(resources.GetObject("NotifyIconWarning.Icon"), System.Drawing.Icon)
        '
        'tmrDelay
        '
        Me.tmrDelay.Enabled = True
        Me.tmrDelay.Interval = 500
        Me.tmrDelay.Tag = "אחרי 1 שניות מתחיל לבדוק מצב הרישיון"
        '
        'tmrWarningCounter
        '
        Me.tmrWarningCounter.Interval = 30000
        Me.tmrWarningCounter.Tag = "מוסיף למונה כל שלושים שניות"
        '
        'tmrCheckForNewVersion
        '
        Me.tmrCheckForNewVersion.Enabled = True
        Me.tmrCheckForNewVersion.Interval = 3600000
        '
        'pnlUpper
        '
        Me.pnlUpper.BackgroundImage = My.Resources.Resources.upper_sample
        Me.pnlUpper.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlUpper.Controls.Add(Me.ToolStrip1)
        Me.pnlUpper.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlUpper.Location = New System.Drawing.Point(0, 0)
        Me.pnlUpper.Name = "pnlUpper"
        Me.pnlUpper.Size = New System.Drawing.Size(1193, 58)
        Me.pnlUpper.TabIndex = 1
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.Color.Transparent
        Me.ToolStrip1.BackgroundImage = My.Resources.Resources.upper_sample
        Me.ToolStrip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStrip1.GripMargin = New System.Windows.Forms.Padding(0)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbEditState, Me.tsbSimulation, Me.tsbRealTime, Me.tsbEmergency, Me.tsb_Mic_ON_OFF, Me.ToolStripSeparator1, Me.tsbAdvanceOption, Me.tsbUserAlarm, Me.tsbHolidays, Me.tsbMinimize, Me.tsbPlayDir, Me.tsbMusicDirectory, Me.tsbCutMusic, Me.tsbRecord, Me.tsbHelp, Me.tsbPublish})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1191, 56)
        Me.ToolStrip1.TabIndex = 146
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbEditState
        '
        Me.tsbEditState.AutoSize = False
        Me.tsbEditState.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbEditState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbEditState.Image = My.Resources.Resources.Z_Edit
        Me.tsbEditState.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbEditState.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbEditState.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEditState.Name = "tsbEditState"
        Me.tsbEditState.Size = New System.Drawing.Size(70, 53)
        Me.tsbEditState.Text = "עריכה"
        Me.tsbEditState.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbEditState.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbSimulation
        '
        Me.tsbSimulation.AutoSize = False
        Me.tsbSimulation.Checked = True
        Me.tsbSimulation.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsbSimulation.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbSimulation.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbSimulation.Image = My.Resources.Resources.Z_Simulation
        Me.tsbSimulation.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbSimulation.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbSimulation.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSimulation.Name = "tsbSimulation"
        Me.tsbSimulation.Size = New System.Drawing.Size(65, 53)
        Me.tsbSimulation.Text = "זמן מדומה"
        Me.tsbSimulation.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbSimulation.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbSimulation.Visible = False
        '
        'tsbRealTime
        '
        Me.tsbRealTime.AutoSize = False
        Me.tsbRealTime.BackColor = System.Drawing.SystemColors.Control
        Me.tsbRealTime.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbRealTime.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbRealTime.Image = My.Resources.Resources.Z_RealTime
        Me.tsbRealTime.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbRealTime.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbRealTime.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRealTime.Name = "tsbRealTime"
        Me.tsbRealTime.Size = New System.Drawing.Size(65, 53)
        Me.tsbRealTime.Text = "זמן אמת"
        Me.tsbRealTime.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbRealTime.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbEmergency
        '
        Me.tsbEmergency.AutoSize = False
        Me.tsbEmergency.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbEmergency.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbEmergency.Image = My.Resources.Resources.Z_emergency
        Me.tsbEmergency.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbEmergency.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbEmergency.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEmergency.Name = "tsbEmergency"
        Me.tsbEmergency.Size = New System.Drawing.Size(65, 53)
        Me.tsbEmergency.Text = "חירום"
        Me.tsbEmergency.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbEmergency.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsb_Mic_ON_OFF
        '
        Me.tsb_Mic_ON_OFF.AutoSize = False
        Me.tsb_Mic_ON_OFF.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsb_Mic_ON_OFF.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsb_Mic_ON_OFF.Image = My.Resources.Resources.Z_microphone
        Me.tsb_Mic_ON_OFF.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsb_Mic_ON_OFF.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsb_Mic_ON_OFF.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_Mic_ON_OFF.Name = "tsb_Mic_ON_OFF"
        Me.tsb_Mic_ON_OFF.Size = New System.Drawing.Size(65, 53)
        Me.tsb_Mic_ON_OFF.Text = "מיקרופון"
        Me.tsb_Mic_ON_OFF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsb_Mic_ON_OFF.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsb_Mic_ON_OFF.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 56)
        '
        'tsbAdvanceOption
        '
        Me.tsbAdvanceOption.AutoSize = False
        Me.tsbAdvanceOption.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbAdvanceOption.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbAdvanceOption.Image = My.Resources.Resources.Z_Options
        Me.tsbAdvanceOption.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbAdvanceOption.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbAdvanceOption.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAdvanceOption.Margin = New System.Windows.Forms.Padding(0)
        Me.tsbAdvanceOption.Name = "tsbAdvanceOption"
        Me.tsbAdvanceOption.Size = New System.Drawing.Size(65, 53)
        Me.tsbAdvanceOption.Text = "אפשרויות"
        Me.tsbAdvanceOption.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbAdvanceOption.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbHolidays
        '
        Me.tsbHolidays.AutoSize = False
        Me.tsbHolidays.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbHolidays.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbHolidays.Image = My.Resources.Resources.Z_Holidays
        Me.tsbHolidays.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbHolidays.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbHolidays.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHolidays.Name = "tsbHolidays"
        Me.tsbHolidays.Size = New System.Drawing.Size(65, 53)
        Me.tsbHolidays.Text = "חופשות"
        Me.tsbHolidays.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbHolidays.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbMinimize
        '
        Me.tsbMinimize.AutoSize = False
        Me.tsbMinimize.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbMinimize.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbMinimize.Image = My.Resources.Resources.Z_Minimize
        Me.tsbMinimize.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbMinimize.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbMinimize.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMinimize.Name = "tsbMinimize"
        Me.tsbMinimize.Size = New System.Drawing.Size(65, 53)
        Me.tsbMinimize.Text = "מזעור"
        Me.tsbMinimize.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbMinimize.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbUserAlarm
        '
        Me.tsbUserAlarm.AutoSize = False
        Me.tsbUserAlarm.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbUserAlarm.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbUserAlarm.Image = My.Resources.Resources.Z_Play
        Me.tsbUserAlarm.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbUserAlarm.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbUserAlarm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbUserAlarm.Name = "tsbUserAlarm"
        Me.tsbUserAlarm.Size = New System.Drawing.Size(65, 53)
        Me.tsbUserAlarm.Text = "צלצול ידני"
        Me.tsbUserAlarm.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbUserAlarm.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbPlayDir
        '
        Me.tsbPlayDir.AutoSize = False
        Me.tsbPlayDir.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbPlayDir.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbPlayDir.Image = My.Resources.Resources.Z_Play
        Me.tsbPlayDir.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbPlayDir.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbPlayDir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPlayDir.Name = "tsbPlayDir"
        Me.tsbPlayDir.Size = New System.Drawing.Size(65, 53)
        Me.tsbPlayDir.Text = "נגן"
        Me.tsbPlayDir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbPlayDir.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbMusicDirectory
        '
        Me.tsbMusicDirectory.AutoSize = False
        Me.tsbMusicDirectory.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbMusicDirectory.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbMusicDirectory.Image = My.Resources.Resources.Z_OpenFile
        Me.tsbMusicDirectory.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbMusicDirectory.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbMusicDirectory.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMusicDirectory.Name = "tsbMusicDirectory"
        Me.tsbMusicDirectory.Size = New System.Drawing.Size(65, 53)
        Me.tsbMusicDirectory.Text = "תיקייה"
        Me.tsbMusicDirectory.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbMusicDirectory.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbCutMusic
        '
        Me.tsbCutMusic.AutoSize = False
        Me.tsbCutMusic.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbCutMusic.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbCutMusic.Image = My.Resources.Resources.Z_Cut
        Me.tsbCutMusic.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbCutMusic.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbCutMusic.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCutMusic.Name = "tsbCutMusic"
        Me.tsbCutMusic.Size = New System.Drawing.Size(65, 53)
        Me.tsbCutMusic.Text = "מנגינות"
        Me.tsbCutMusic.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbCutMusic.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbRecord
        '
        Me.tsbRecord.AutoSize = False
        Me.tsbRecord.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbRecord.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbRecord.Image = My.Resources.Resources.record_red
        Me.tsbRecord.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbRecord.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbRecord.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRecord.Name = "tsbRecord"
        Me.tsbRecord.Size = New System.Drawing.Size(65, 53)
        Me.tsbRecord.Text = "הקלטה"
        Me.tsbRecord.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbRecord.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbRecord.Visible = False
        '
        'tsbHelp
        '
        Me.tsbHelp.AutoSize = False
        Me.tsbHelp.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbHelp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbHelp.Image = My.Resources.Resources.Z_Book
        Me.tsbHelp.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbHelp.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHelp.Name = "tsbHelp"
        Me.tsbHelp.Size = New System.Drawing.Size(65, 53)
        Me.tsbHelp.Text = "עזרה"
        Me.tsbHelp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbHelp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbHelp.Visible = False
        '
        'tsbPublish
        '
        Me.tsbPublish.AutoSize = False
        Me.tsbPublish.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tsbPublish.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbPublish.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbPublish.Image = My.Resources.Resources.restart
        Me.tsbPublish.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbPublish.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbPublish.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPublish.Name = "tsbPublish"
        Me.tsbPublish.Size = New System.Drawing.Size(130, 53)
        Me.tsbPublish.Text = "שתף"
        Me.tsbPublish.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbPublish.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbPublish.ToolTipText = "שתף את המידע עם המשתמשים"
        Me.tsbPublish.Visible = False
        '
        'NotifyIconNewVersion
        '
        Me.NotifyIconNewVersion.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.NotifyIconNewVersion.BalloonTipText = "Tip Text"
        Me.NotifyIconNewVersion.BalloonTipTitle = "New Version"
        Me.NotifyIconNewVersion.ContextMenuStrip = Me.ContextMenuStrip1
        Me.NotifyIconNewVersion.Icon = CType(resources.GetObject("NotifyIconNewVersion.Icon"), System.Drawing.Icon)
        Me.NotifyIconNewVersion.Text = "text"
        '
        'tmrCheckSiren
        '
        Me.tmrCheckSiren.Interval = 1000
        Me.tmrCheckSiren.Tag = "tmrAlarms"
        '
        'tmrCheckLastUpdate
        '
        Me.tmrCheckLastUpdate.Enabled = True
        Me.tmrCheckLastUpdate.Interval = 1000
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1193, 546)
        Me.Controls.Add(Me.pnlUcAlarms)
        Me.Controls.Add(Me.pnlUpper)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(483, 400)
        Me.Name = "frmMain"
        Me.Text = "frmMain_New"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.pnlUpper.ResumeLayout(False)
        Me.pnlUpper.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlUcAlarms As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents pnlUpper As System.Windows.Forms.Panel
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmi1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbUserAlarm As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbAdvanceOption As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbHolidays As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbMinimize As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbEditState As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbRealTime As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSimulation As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbHelp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEmergency As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbRecord As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbCutMusic As System.Windows.Forms.ToolStripButton
    Friend WithEvents tmrUserAlarm As System.Windows.Forms.Timer
    Friend WithEvents tmrCheckStatus As System.Windows.Forms.Timer
    Friend WithEvents NotifyIconWarning As System.Windows.Forms.NotifyIcon
    Friend WithEvents tmrDelay As System.Windows.Forms.Timer
    Friend WithEvents tmrWarningCounter As System.Windows.Forms.Timer
    Friend WithEvents tmrCheckForNewVersion As System.Windows.Forms.Timer
    Friend WithEvents NotifyIconNewVersion As System.Windows.Forms.NotifyIcon
    Friend WithEvents tmrCheckSiren As System.Windows.Forms.Timer
    Friend WithEvents tsb_Mic_ON_OFF As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPlayDir As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbMusicDirectory As System.Windows.Forms.ToolStripButton
    Friend WithEvents tmrSiren As System.Windows.Forms.Timer
    Friend WithEvents tsbPublish As System.Windows.Forms.ToolStripButton
    Friend WithEvents tmrCheckLastUpdate As System.Windows.Forms.Timer
End Class
