<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucEvents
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
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbEditEvent = New System.Windows.Forms.ToolStripButton()
        Me.tsbDeleteAll = New System.Windows.Forms.ToolStripButton()
        Me.tsbDeleteEvent = New System.Windows.Forms.ToolStripButton()
        Me.tsbAddEvent = New System.Windows.Forms.ToolStripButton()
        Me.tsbSaveAs = New System.Windows.Forms.ToolStripButton()
        Me.tsbCopy = New System.Windows.Forms.ToolStripButton()
        Me.tsbPaste = New System.Windows.Forms.ToolStripButton()
        Me.tsbSave = New System.Windows.Forms.ToolStripButton()
        Me.tsbMusicEQ = New System.Windows.Forms.ToolStripButton()
        Me.dgEvents = New System.Windows.Forms.DataGridView()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStrip1.SuspendLayout()
        CType(Me.dgEvents, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStrip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStrip1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbEditEvent, Me.tsbDeleteAll, Me.tsbDeleteEvent, Me.tsbAddEvent, Me.tsbSaveAs, Me.tsbCopy, Me.tsbPaste, Me.tsbSave, Me.tsbMusicEQ})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 34)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(914, 54)
        Me.ToolStrip1.TabIndex = 73
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbEditEvent
        '
        Me.tsbEditEvent.AutoSize = False
        Me.tsbEditEvent.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbEditEvent.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbEditEvent.Image = My.Resources.Resources.Z_Edit
        Me.tsbEditEvent.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbEditEvent.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEditEvent.Name = "tsbEditEvent"
        Me.tsbEditEvent.Size = New System.Drawing.Size(60, 62)
        Me.tsbEditEvent.Text = "ערוך אירוע"
        Me.tsbEditEvent.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbEditEvent.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbDeleteAll
        '
        Me.tsbDeleteAll.AutoSize = False
        Me.tsbDeleteAll.BackColor = System.Drawing.Color.Transparent
        Me.tsbDeleteAll.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbDeleteAll.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbDeleteAll.Image = My.Resources.Resources.Z_DelteAll
        Me.tsbDeleteAll.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbDeleteAll.Name = "tsbDeleteAll"
        Me.tsbDeleteAll.Size = New System.Drawing.Size(60, 62)
        Me.tsbDeleteAll.Text = "מחק הכל"
        Me.tsbDeleteAll.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbDeleteAll.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbDeleteAll.ToolTipText = "Delete Event"
        Me.tsbDeleteAll.Visible = False
        '
        'tsbDeleteEvent
        '
        Me.tsbDeleteEvent.AutoSize = False
        Me.tsbDeleteEvent.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbDeleteEvent.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbDeleteEvent.Image = My.Resources.Resources.Z_Delete
        Me.tsbDeleteEvent.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbDeleteEvent.Name = "tsbDeleteEvent"
        Me.tsbDeleteEvent.RightToLeftAutoMirrorImage = True
        Me.tsbDeleteEvent.Size = New System.Drawing.Size(60, 62)
        Me.tsbDeleteEvent.Text = "מחק אירוע"
        Me.tsbDeleteEvent.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbDeleteEvent.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbDeleteEvent.ToolTipText = "Delete Event"
        '
        'tsbAddEvent
        '
        Me.tsbAddEvent.AutoSize = False
        Me.tsbAddEvent.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbAddEvent.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbAddEvent.Image = My.Resources.Resources.Z_Add
        Me.tsbAddEvent.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbAddEvent.Name = "tsbAddEvent"
        Me.tsbAddEvent.RightToLeftAutoMirrorImage = True
        Me.tsbAddEvent.Size = New System.Drawing.Size(60, 62)
        Me.tsbAddEvent.Text = "הוסף אירוע"
        Me.tsbAddEvent.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbAddEvent.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbAddEvent.ToolTipText = "Delete Event"
        '
        'tsbSaveAs
        '
        Me.tsbSaveAs.AutoSize = False
        Me.tsbSaveAs.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbSaveAs.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbSaveAs.Image = My.Resources.Resources.z_SaveAs
        Me.tsbSaveAs.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbSaveAs.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSaveAs.Name = "tsbSaveAs"
        Me.tsbSaveAs.Size = New System.Drawing.Size(60, 62)
        Me.tsbSaveAs.Text = "שמור בשם"
        Me.tsbSaveAs.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbSaveAs.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbCopy
        '
        Me.tsbCopy.AutoSize = False
        Me.tsbCopy.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbCopy.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbCopy.Image = My.Resources.Resources.ZZ_Copy
        Me.tsbCopy.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCopy.Name = "tsbCopy"
        Me.tsbCopy.Size = New System.Drawing.Size(60, 62)
        Me.tsbCopy.Text = "העתק"
        Me.tsbCopy.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbCopy.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbPaste
        '
        Me.tsbPaste.AutoSize = False
        Me.tsbPaste.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbPaste.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbPaste.Image = My.Resources.Resources.ZZ_Paste
        Me.tsbPaste.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbPaste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPaste.Name = "tsbPaste"
        Me.tsbPaste.Size = New System.Drawing.Size(60, 62)
        Me.tsbPaste.Text = "הדבק"
        Me.tsbPaste.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbPaste.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbSave
        '
        Me.tsbSave.AutoSize = False
        Me.tsbSave.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbSave.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbSave.Image = My.Resources.Resources.z_save
        Me.tsbSave.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSave.Name = "tsbSave"
        Me.tsbSave.Size = New System.Drawing.Size(60, 62)
        Me.tsbSave.Text = "שמור"
        Me.tsbSave.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbSave.Visible = False
        '
        'tsbMusicEQ
        '
        Me.tsbMusicEQ.AutoSize = False
        Me.tsbMusicEQ.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbMusicEQ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbMusicEQ.Image = My.Resources.Resources.ZZ_Music_EQ
        Me.tsbMusicEQ.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbMusicEQ.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMusicEQ.Name = "tsbMusicEQ"
        Me.tsbMusicEQ.Size = New System.Drawing.Size(60, 62)
        Me.tsbMusicEQ.Text = "השווה"
        Me.tsbMusicEQ.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbMusicEQ.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'dgEvents
        '
        Me.dgEvents.AllowUserToAddRows = False
        Me.dgEvents.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.dgEvents.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgEvents.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgEvents.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgEvents.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgEvents.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        DataGridViewCellStyle2.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgEvents.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgEvents.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Arial", 11.0!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        DataGridViewCellStyle3.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgEvents.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgEvents.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgEvents.Location = New System.Drawing.Point(0, 88)
        Me.dgEvents.MultiSelect = False
        Me.dgEvents.Name = "dgEvents"
        Me.dgEvents.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgEvents.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgEvents.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.dgEvents.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.dgEvents.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgEvents.Size = New System.Drawing.Size(914, 496)
        Me.dgEvents.TabIndex = 108
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.SystemColors.Control
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.lblTitle.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTitle.Location = New System.Drawing.Point(0, 0)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblTitle.Size = New System.Drawing.Size(914, 34)
        Me.lblTitle.TabIndex = 23
        Me.lblTitle.Text = "חודש כסליו"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(61, 4)
        '
        'ucEvents
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Controls.Add(Me.dgEvents)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.lblTitle)
        Me.Name = "ucEvents"
        Me.Size = New System.Drawing.Size(914, 584)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.dgEvents, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbDeleteEvent As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents tsbDeleteAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEditEvent As System.Windows.Forms.ToolStripButton
    Friend WithEvents dgEvents As System.Windows.Forms.DataGridView
    Friend WithEvents tsbSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSaveAs As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPaste As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbAddEvent As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbMusicEQ As System.Windows.Forms.ToolStripButton
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip


End Class
