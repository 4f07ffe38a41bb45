<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucMain
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucMain))
        Me.SC1 = New System.Windows.Forms.SplitContainer()
        Me.pnlAllTables = New System.Windows.Forms.Panel()
        Me.tc1 = New System.Windows.Forms.TabControl()
        Me.tpEmergency = New System.Windows.Forms.TabPage()
        Me.tpTables = New System.Windows.Forms.TabPage()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlCalendar = New System.Windows.Forms.Panel()
        Me.lblCalendarTitle = New System.Windows.Forms.Label()
        Me.pnlOneTable = New System.Windows.Forms.Panel()
        Me.pnlButtom = New System.Windows.Forms.Panel()
        Me.tcRelaysOrPackages = New System.Windows.Forms.TabControl()
        Me.tpRelays = New System.Windows.Forms.TabPage()
        Me.tcRelayesStatus = New System.Windows.Forms.TabControl()
        Me.tp0 = New System.Windows.Forms.TabPage()
        Me.tp1 = New System.Windows.Forms.TabPage()
        Me.tp2 = New System.Windows.Forms.TabPage()
        Me.tpPackages = New System.Windows.Forms.TabPage()
        Me.pnlAllOnOff = New System.Windows.Forms.Panel()
        Me.btnAllOff = New System.Windows.Forms.Button()
        Me.btnAllOn = New System.Windows.Forms.Button()
        Me.btnPackages = New System.Windows.Forms.Button()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.tmrDryContact = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.SC1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SC1.Panel1.SuspendLayout()
        Me.SC1.Panel2.SuspendLayout()
        Me.SC1.SuspendLayout()
        Me.pnlAllTables.SuspendLayout()
        Me.tc1.SuspendLayout()
        Me.pnlButtom.SuspendLayout()
        Me.tcRelaysOrPackages.SuspendLayout()
        Me.tpRelays.SuspendLayout()
        Me.tcRelayesStatus.SuspendLayout()
        Me.pnlAllOnOff.SuspendLayout()
        Me.SuspendLayout()
        '
        'SC1
        '
        Me.SC1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SC1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SC1.Location = New System.Drawing.Point(0, 0)
        Me.SC1.Name = "SC1"
        '
        'SC1.Panel1
        '
        Me.SC1.Panel1.Controls.Add(Me.pnlAllTables)
        Me.SC1.Panel1.Controls.Add(Me.pnlCalendar)
        Me.SC1.Panel1.Controls.Add(Me.lblCalendarTitle)
        '
        'SC1.Panel2
        '
        Me.SC1.Panel2.Controls.Add(Me.pnlOneTable)
        Me.SC1.Panel2.Controls.Add(Me.pnlButtom)
        Me.SC1.Size = New System.Drawing.Size(1024, 811)
        Me.SC1.SplitterDistance = 278
        Me.SC1.SplitterWidth = 8
        Me.SC1.TabIndex = 26
        '
        'pnlAllTables
        '
        Me.pnlAllTables.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlAllTables.Controls.Add(Me.tc1)
        Me.pnlAllTables.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlAllTables.Location = New System.Drawing.Point(0, 198)
        Me.pnlAllTables.Name = "pnlAllTables"
        Me.pnlAllTables.Size = New System.Drawing.Size(276, 611)
        Me.pnlAllTables.TabIndex = 0
        '
        'tc1
        '
        Me.tc1.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.tc1.Controls.Add(Me.tpEmergency)
        Me.tc1.Controls.Add(Me.tpTables)
        Me.tc1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tc1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.tc1.ImageList = Me.ImageList1
        Me.tc1.ItemSize = New System.Drawing.Size(125, 42)
        Me.tc1.Location = New System.Drawing.Point(0, 0)
        Me.tc1.Margin = New System.Windows.Forms.Padding(0)
        Me.tc1.Name = "tc1"
        Me.tc1.Padding = New System.Drawing.Point(2, 3)
        Me.tc1.SelectedIndex = 0
        Me.tc1.Size = New System.Drawing.Size(274, 609)
        Me.tc1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tc1.TabIndex = 0
        '
        'tpEmergency
        '
        Me.tpEmergency.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tpEmergency.ImageIndex = 0
        Me.tpEmergency.Location = New System.Drawing.Point(4, 46)
        Me.tpEmergency.Margin = New System.Windows.Forms.Padding(0)
        Me.tpEmergency.Name = "tpEmergency"
        Me.tpEmergency.Padding = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.tpEmergency.Size = New System.Drawing.Size(266, 559)
        Me.tpEmergency.TabIndex = 0
        Me.tpEmergency.Text = "Emergency"
        Me.tpEmergency.UseVisualStyleBackColor = True
        '
        'tpTables
        '
        Me.tpTables.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.tpTables.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tpTables.ImageIndex = 1
        Me.tpTables.Location = New System.Drawing.Point(4, 46)
        Me.tpTables.Margin = New System.Windows.Forms.Padding(0)
        Me.tpTables.Name = "tpTables"
        Me.tpTables.Padding = New System.Windows.Forms.Padding(3)
        Me.tpTables.Size = New System.Drawing.Size(266, 559)
        Me.tpTables.TabIndex = 1
        Me.tpTables.Text = "Tables"
        Me.tpTables.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "1346242204_emergency.png")
        Me.ImageList1.Images.SetKeyName(1, "Z_Tab2.png")
        '
        'pnlCalendar
        '
        Me.pnlCalendar.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCalendar.Location = New System.Drawing.Point(0, 20)
        Me.pnlCalendar.Name = "pnlCalendar"
        Me.pnlCalendar.Size = New System.Drawing.Size(276, 178)
        Me.pnlCalendar.TabIndex = 133
        '
        'lblCalendarTitle
        '
        Me.lblCalendarTitle.BackColor = System.Drawing.SystemColors.Control
        Me.lblCalendarTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCalendarTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCalendarTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblCalendarTitle.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblCalendarTitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.lblCalendarTitle.Location = New System.Drawing.Point(0, 0)
        Me.lblCalendarTitle.Name = "lblCalendarTitle"
        Me.lblCalendarTitle.Size = New System.Drawing.Size(276, 20)
        Me.lblCalendarTitle.TabIndex = 137
        Me.lblCalendarTitle.Text = "תאריך ושעה"
        Me.lblCalendarTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlOneTable
        '
        Me.pnlOneTable.BackColor = System.Drawing.Color.LightSteelBlue
        Me.pnlOneTable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlOneTable.Location = New System.Drawing.Point(0, 0)
        Me.pnlOneTable.Name = "pnlOneTable"
        Me.pnlOneTable.Size = New System.Drawing.Size(736, 568)
        Me.pnlOneTable.TabIndex = 135
        '
        'pnlButtom
        '
        Me.pnlButtom.Controls.Add(Me.tcRelaysOrPackages)
        Me.pnlButtom.Controls.Add(Me.pnlAllOnOff)
        Me.pnlButtom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButtom.Location = New System.Drawing.Point(0, 568)
        Me.pnlButtom.Name = "pnlButtom"
        Me.pnlButtom.Size = New System.Drawing.Size(736, 241)
        Me.pnlButtom.TabIndex = 151
        '
        'tcRelaysOrPackages
        '
        Me.tcRelaysOrPackages.Controls.Add(Me.tpRelays)
        Me.tcRelaysOrPackages.Controls.Add(Me.tpPackages)
        Me.tcRelaysOrPackages.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcRelaysOrPackages.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.tcRelaysOrPackages.Location = New System.Drawing.Point(0, 0)
        Me.tcRelaysOrPackages.Name = "tcRelaysOrPackages"
        Me.tcRelaysOrPackages.SelectedIndex = 0
        Me.tcRelaysOrPackages.Size = New System.Drawing.Size(672, 241)
        Me.tcRelaysOrPackages.TabIndex = 153
        '
        'tpRelays
        '
        Me.tpRelays.Controls.Add(Me.tcRelayesStatus)
        Me.tpRelays.Location = New System.Drawing.Point(4, 28)
        Me.tpRelays.Name = "tpRelays"
        Me.tpRelays.Padding = New System.Windows.Forms.Padding(3)
        Me.tpRelays.Size = New System.Drawing.Size(664, 209)
        Me.tpRelays.TabIndex = 1
        Me.tpRelays.Text = "מימסרים"
        Me.tpRelays.UseVisualStyleBackColor = True
        '
        'tcRelayesStatus
        '
        Me.tcRelayesStatus.Controls.Add(Me.tp0)
        Me.tcRelayesStatus.Controls.Add(Me.tp1)
        Me.tcRelayesStatus.Controls.Add(Me.tp2)
        Me.tcRelayesStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcRelayesStatus.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.tcRelayesStatus.Location = New System.Drawing.Point(3, 3)
        Me.tcRelayesStatus.Name = "tcRelayesStatus"
        Me.tcRelayesStatus.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.tcRelayesStatus.RightToLeftLayout = True
        Me.tcRelayesStatus.SelectedIndex = 0
        Me.tcRelayesStatus.Size = New System.Drawing.Size(658, 203)
        Me.tcRelayesStatus.TabIndex = 152
        '
        'tp0
        '
        Me.tp0.BackColor = System.Drawing.Color.SteelBlue
        Me.tp0.Location = New System.Drawing.Point(4, 25)
        Me.tp0.Name = "tp0"
        Me.tp0.Padding = New System.Windows.Forms.Padding(3)
        Me.tp0.Size = New System.Drawing.Size(650, 174)
        Me.tp0.TabIndex = 0
        Me.tp0.Text = "קבוצה א"
        '
        'tp1
        '
        Me.tp1.BackColor = System.Drawing.Color.SteelBlue
        Me.tp1.Location = New System.Drawing.Point(4, 25)
        Me.tp1.Name = "tp1"
        Me.tp1.Padding = New System.Windows.Forms.Padding(3)
        Me.tp1.Size = New System.Drawing.Size(650, 174)
        Me.tp1.TabIndex = 1
        Me.tp1.Text = "קבוצה ב"
        '
        'tp2
        '
        Me.tp2.BackColor = System.Drawing.Color.SteelBlue
        Me.tp2.Location = New System.Drawing.Point(4, 25)
        Me.tp2.Name = "tp2"
        Me.tp2.Size = New System.Drawing.Size(650, 174)
        Me.tp2.TabIndex = 2
        Me.tp2.Text = "קבוצה ג"
        '
        'tpPackages
        '
        Me.tpPackages.Location = New System.Drawing.Point(4, 28)
        Me.tpPackages.Name = "tpPackages"
        Me.tpPackages.Padding = New System.Windows.Forms.Padding(3)
        Me.tpPackages.Size = New System.Drawing.Size(664, 209)
        Me.tpPackages.TabIndex = 0
        Me.tpPackages.Text = "חבילות"
        Me.tpPackages.UseVisualStyleBackColor = True
        '
        'pnlAllOnOff
        '
        Me.pnlAllOnOff.Controls.Add(Me.btnAllOff)
        Me.pnlAllOnOff.Controls.Add(Me.btnAllOn)
        Me.pnlAllOnOff.Controls.Add(Me.btnPackages)
        Me.pnlAllOnOff.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlAllOnOff.Location = New System.Drawing.Point(672, 0)
        Me.pnlAllOnOff.Name = "pnlAllOnOff"
        Me.pnlAllOnOff.Size = New System.Drawing.Size(64, 241)
        Me.pnlAllOnOff.TabIndex = 0
        '
        'btnAllOff
        '
        Me.btnAllOff.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnAllOff.Image = Global.LanneLor.My.Resources.Resources.P_Power_Red
        Me.btnAllOff.Location = New System.Drawing.Point(0, 67)
        Me.btnAllOff.Name = "btnAllOff"
        Me.btnAllOff.Size = New System.Drawing.Size(64, 38)
        Me.btnAllOff.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.btnAllOff, "all OFF")
        Me.btnAllOff.UseVisualStyleBackColor = True
        '
        'btnAllOn
        '
        Me.btnAllOn.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnAllOn.Image = Global.LanneLor.My.Resources.Resources.P_Power_Green
        Me.btnAllOn.Location = New System.Drawing.Point(0, 29)
        Me.btnAllOn.Name = "btnAllOn"
        Me.btnAllOn.Size = New System.Drawing.Size(64, 38)
        Me.btnAllOn.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.btnAllOn, "all ON")
        Me.btnAllOn.UseVisualStyleBackColor = True
        '
        'btnPackages
        '
        Me.btnPackages.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPackages.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnPackages.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnPackages.Location = New System.Drawing.Point(0, 0)
        Me.btnPackages.Name = "btnPackages"
        Me.btnPackages.Size = New System.Drawing.Size(64, 29)
        Me.btnPackages.TabIndex = 2
        Me.btnPackages.Text = "עריכה"
        Me.btnPackages.UseVisualStyleBackColor = False
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.SystemColors.Control
        Me.lblStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblStatus.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.Black
        Me.lblStatus.Location = New System.Drawing.Point(0, 811)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(1024, 38)
        Me.lblStatus.TabIndex = 150
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tmrDryContact
        '
        Me.tmrDryContact.Interval = 500
        '
        'ucMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SC1)
        Me.Controls.Add(Me.lblStatus)
        Me.Name = "ucMain"
        Me.Size = New System.Drawing.Size(1024, 849)
        Me.SC1.Panel1.ResumeLayout(False)
        Me.SC1.Panel2.ResumeLayout(False)
        CType(Me.SC1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SC1.ResumeLayout(False)
        Me.pnlAllTables.ResumeLayout(False)
        Me.tc1.ResumeLayout(False)
        Me.pnlButtom.ResumeLayout(False)
        Me.tcRelaysOrPackages.ResumeLayout(False)
        Me.tpRelays.ResumeLayout(False)
        Me.tcRelayesStatus.ResumeLayout(False)
        Me.pnlAllOnOff.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlAllTables As System.Windows.Forms.Panel
    Friend WithEvents pnlCalendar As System.Windows.Forms.Panel
    Friend WithEvents pnlOneTable As System.Windows.Forms.Panel
    Friend WithEvents SC1 As System.Windows.Forms.SplitContainer
    Friend WithEvents lblCalendarTitle As System.Windows.Forms.Label
    Friend WithEvents tc1 As System.Windows.Forms.TabControl
    Friend WithEvents tpEmergency As System.Windows.Forms.TabPage
    Friend WithEvents tpTables As System.Windows.Forms.TabPage
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents tmrDryContact As System.Windows.Forms.Timer
    Friend WithEvents pnlButtom As System.Windows.Forms.Panel
    Friend WithEvents pnlAllOnOff As System.Windows.Forms.Panel
    Friend WithEvents btnAllOff As System.Windows.Forms.Button
    Friend WithEvents btnAllOn As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents tcRelayesStatus As System.Windows.Forms.TabControl
    Friend WithEvents tp0 As System.Windows.Forms.TabPage
    Friend WithEvents tp1 As System.Windows.Forms.TabPage
    Friend WithEvents tp2 As System.Windows.Forms.TabPage
    Friend WithEvents tcRelaysOrPackages As System.Windows.Forms.TabControl
    Friend WithEvents tpPackages As System.Windows.Forms.TabPage
    Friend WithEvents tpRelays As System.Windows.Forms.TabPage
    Friend WithEvents btnPackages As System.Windows.Forms.Button

End Class
