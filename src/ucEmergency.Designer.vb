<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucEmergency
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgEmergency = New System.Windows.Forms.DataGridView()
        Me.tsEmergency = New System.Windows.Forms.ToolStrip()
        Me.tsbPlay = New System.Windows.Forms.ToolStripButton()
        Me.tsbStop = New System.Windows.Forms.ToolStripButton()
        Me.tsbEditEvent = New System.Windows.Forms.ToolStripButton()
        Me.tsbAddEvent = New System.Windows.Forms.ToolStripButton()
        Me.tsbDeleteEvent = New System.Windows.Forms.ToolStripButton()
        Me.tsbSave = New System.Windows.Forms.ToolStripButton()
        Me.tmrEmergency = New System.Windows.Forms.Timer(Me.components)
        Me.lblEmergency = New System.Windows.Forms.Label()
        CType(Me.dgEmergency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsEmergency.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgEmergency
        '
        Me.dgEmergency.AllowUserToAddRows = False
        Me.dgEmergency.AllowUserToDeleteRows = False
        Me.dgEmergency.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgEmergency.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgEmergency.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgEmergency.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgEmergency.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgEmergency.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 11.0!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgEmergency.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgEmergency.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgEmergency.Location = New System.Drawing.Point(0, 65)
        Me.dgEmergency.MultiSelect = False
        Me.dgEmergency.Name = "dgEmergency"
        Me.dgEmergency.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgEmergency.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgEmergency.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgEmergency.Size = New System.Drawing.Size(676, 391)
        Me.dgEmergency.TabIndex = 0
        '
        'tsEmergency
        '
        Me.tsEmergency.AutoSize = False
        Me.tsEmergency.BackColor = System.Drawing.SystemColors.Control
        Me.tsEmergency.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tsEmergency.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.tsEmergency.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsEmergency.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbPlay, Me.tsbStop, Me.tsbEditEvent, Me.tsbAddEvent, Me.tsbDeleteEvent, Me.tsbSave})
        Me.tsEmergency.Location = New System.Drawing.Point(0, 22)
        Me.tsEmergency.Name = "tsEmergency"
        Me.tsEmergency.Size = New System.Drawing.Size(676, 43)
        Me.tsEmergency.TabIndex = 74
        Me.tsEmergency.Text = "ToolStrip1"
        '
        'tsbPlay
        '
        Me.tsbPlay.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbPlay.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbPlay.Image = Global.LanneLor.My.Resources.Resources.Z_Play
        Me.tsbPlay.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbPlay.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPlay.Name = "tsbPlay"
        Me.tsbPlay.Size = New System.Drawing.Size(56, 40)
        Me.tsbPlay.Text = "הפעל"
        '
        'tsbStop
        '
        Me.tsbStop.Enabled = False
        Me.tsbStop.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbStop.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbStop.Image = Global.LanneLor.My.Resources.Resources.Z_Pause
        Me.tsbStop.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbStop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbStop.Name = "tsbStop"
        Me.tsbStop.Size = New System.Drawing.Size(58, 40)
        Me.tsbStop.Text = "הפסק"
        '
        'tsbEditEvent
        '
        Me.tsbEditEvent.Enabled = False
        Me.tsbEditEvent.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbEditEvent.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbEditEvent.Image = Global.LanneLor.My.Resources.Resources.Z_Edit
        Me.tsbEditEvent.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbEditEvent.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEditEvent.Name = "tsbEditEvent"
        Me.tsbEditEvent.Size = New System.Drawing.Size(64, 40)
        Me.tsbEditEvent.Text = "ערוך"
        Me.tsbEditEvent.ToolTipText = "עבור למצב עריכה"
        '
        'tsbAddEvent
        '
        Me.tsbAddEvent.Enabled = False
        Me.tsbAddEvent.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbAddEvent.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbAddEvent.Image = Global.LanneLor.My.Resources.Resources.Z_Add
        Me.tsbAddEvent.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbAddEvent.ImageTransparentColor = System.Drawing.Color.White
        Me.tsbAddEvent.Name = "tsbAddEvent"
        Me.tsbAddEvent.Size = New System.Drawing.Size(55, 40)
        Me.tsbAddEvent.Text = "הוסף"
        Me.tsbAddEvent.ToolTipText = "Add New Event"
        '
        'tsbDeleteEvent
        '
        Me.tsbDeleteEvent.Enabled = False
        Me.tsbDeleteEvent.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbDeleteEvent.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbDeleteEvent.Image = Global.LanneLor.My.Resources.Resources.Z_Delete
        Me.tsbDeleteEvent.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbDeleteEvent.Name = "tsbDeleteEvent"
        Me.tsbDeleteEvent.RightToLeftAutoMirrorImage = True
        Me.tsbDeleteEvent.Size = New System.Drawing.Size(63, 40)
        Me.tsbDeleteEvent.Text = "מחק"
        Me.tsbDeleteEvent.ToolTipText = "Delete Event"
        '
        'tsbSave
        '
        Me.tsbSave.Enabled = False
        Me.tsbSave.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbSave.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbSave.Image = Global.LanneLor.My.Resources.Resources.z_save
        Me.tsbSave.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSave.Name = "tsbSave"
        Me.tsbSave.Size = New System.Drawing.Size(68, 40)
        Me.tsbSave.Text = "שמור"
        Me.tsbSave.Visible = False
        '
        'tmrEmergency
        '
        '
        'lblEmergency
        '
        Me.lblEmergency.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblEmergency.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblEmergency.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblEmergency.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblEmergency.Location = New System.Drawing.Point(0, 0)
        Me.lblEmergency.Name = "lblEmergency"
        Me.lblEmergency.Size = New System.Drawing.Size(676, 22)
        Me.lblEmergency.TabIndex = 75
        Me.lblEmergency.Text = "הודעות לשעת חירום"
        Me.lblEmergency.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ucEmergency
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dgEmergency)
        Me.Controls.Add(Me.tsEmergency)
        Me.Controls.Add(Me.lblEmergency)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ucEmergency"
        Me.Size = New System.Drawing.Size(676, 456)
        CType(Me.dgEmergency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsEmergency.ResumeLayout(False)
        Me.tsEmergency.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgEmergency As System.Windows.Forms.DataGridView
    Friend WithEvents tsEmergency As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbEditEvent As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbAddEvent As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbStop As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPlay As System.Windows.Forms.ToolStripButton
    Friend WithEvents tmrEmergency As System.Windows.Forms.Timer
    Friend WithEvents tsbDeleteEvent As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblEmergency As System.Windows.Forms.Label

End Class
