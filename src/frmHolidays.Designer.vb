<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHolidays
    Inherits System.Windows.Forms.Form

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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHolidays))
        Me.dg1 = New System.Windows.Forms.DataGridView
        Me.ts1 = New System.Windows.Forms.ToolStrip
        Me.tsbEdit = New System.Windows.Forms.ToolStripButton
        Me.tsbAdd = New System.Windows.Forms.ToolStripButton
        Me.tsbDelete = New System.Windows.Forms.ToolStripButton
        Me.tsbDeleteAll = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbSave = New System.Windows.Forms.ToolStripButton
        Me.tsbSaveAs = New System.Windows.Forms.ToolStripButton
        Me.tsbImports = New System.Windows.Forms.ToolStripButton
        Me.tsbToday = New System.Windows.Forms.ToolStripButton
        Me.tsbNew = New System.Windows.Forms.ToolStripButton
        Me.tsbDeleteFile = New System.Windows.Forms.ToolStripButton
        Me.mc1 = New System.Windows.Forms.MonthCalendar
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnToday = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnDownloadUpdateHolidays = New System.Windows.Forms.Button
        Me.lblStateLine = New System.Windows.Forms.Label
        Me.pnl1 = New System.Windows.Forms.Panel
        Me.txtUpdatedAt = New System.Windows.Forms.TextBox
        Me.lblUpdatedAt = New System.Windows.Forms.Label
        Me.lblCurrent = New System.Windows.Forms.Label
        Me.chkAdvance = New System.Windows.Forms.CheckBox
        Me.cmbTables = New System.Windows.Forms.ComboBox
        Me.lblSelect = New System.Windows.Forms.Label
        Me.pnlLeft = New System.Windows.Forms.Panel
        Me.lblMessage = New System.Windows.Forms.Label
        CType(Me.dg1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ts1.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.pnlLeft.SuspendLayout()
        Me.SuspendLayout()
        '
        'dg1
        '
        Me.dg1.AllowUserToAddRows = False
        Me.dg1.AllowUserToDeleteRows = False
        Me.dg1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dg1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dg1.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dg1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dg1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dg1.Location = New System.Drawing.Point(0, 55)
        Me.dg1.MultiSelect = False
        Me.dg1.Name = "dg1"
        Me.dg1.ReadOnly = True
        Me.dg1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dg1.Size = New System.Drawing.Size(527, 521)
        Me.dg1.TabIndex = 77
        '
        'ts1
        '
        Me.ts1.AutoSize = False
        Me.ts1.BackColor = System.Drawing.SystemColors.Control
        Me.ts1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ts1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ts1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbEdit, Me.tsbAdd, Me.tsbDelete, Me.tsbDeleteAll, Me.ToolStripSeparator1, Me.tsbSave, Me.tsbSaveAs, Me.tsbImports, Me.tsbToday, Me.tsbNew, Me.tsbDeleteFile})
        Me.ts1.Location = New System.Drawing.Point(0, 55)
        Me.ts1.Name = "ts1"
        Me.ts1.Size = New System.Drawing.Size(527, 61)
        Me.ts1.TabIndex = 78
        Me.ts1.Text = "ToolStrip1"
        Me.ts1.Visible = False
        '
        'tsbEdit
        '
        Me.tsbEdit.AutoSize = False
        Me.tsbEdit.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbEdit.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbEdit.Image = My.Resources.Resources.Z_Edit
        Me.tsbEdit.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbEdit.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEdit.Name = "tsbEdit"
        Me.tsbEdit.Size = New System.Drawing.Size(50, 60)
        Me.tsbEdit.Text = "ערוך"
        Me.tsbEdit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbEdit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbEdit.ToolTipText = "ערוך נתוני חופשה"
        '
        'tsbAdd
        '
        Me.tsbAdd.AutoSize = False
        Me.tsbAdd.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbAdd.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbAdd.Image = My.Resources.Resources.Z_Add
        Me.tsbAdd.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbAdd.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbAdd.ImageTransparentColor = System.Drawing.Color.White
        Me.tsbAdd.Name = "tsbAdd"
        Me.tsbAdd.Size = New System.Drawing.Size(50, 60)
        Me.tsbAdd.Text = "הוסף"
        Me.tsbAdd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbAdd.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbAdd.ToolTipText = "Add New Holiday"
        '
        'tsbDelete
        '
        Me.tsbDelete.AutoSize = False
        Me.tsbDelete.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbDelete.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbDelete.Image = My.Resources.Resources.Z_Delete
        Me.tsbDelete.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbDelete.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbDelete.Name = "tsbDelete"
        Me.tsbDelete.RightToLeftAutoMirrorImage = True
        Me.tsbDelete.Size = New System.Drawing.Size(50, 60)
        Me.tsbDelete.Text = "מחק"
        Me.tsbDelete.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbDelete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbDelete.ToolTipText = "Delete"
        '
        'tsbDeleteAll
        '
        Me.tsbDeleteAll.AutoSize = False
        Me.tsbDeleteAll.BackColor = System.Drawing.Color.Transparent
        Me.tsbDeleteAll.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbDeleteAll.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbDeleteAll.Image = My.Resources.Resources.Z_DelteAll
        Me.tsbDeleteAll.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbDeleteAll.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbDeleteAll.Name = "tsbDeleteAll"
        Me.tsbDeleteAll.Size = New System.Drawing.Size(50, 60)
        Me.tsbDeleteAll.Text = "מחק הכל"
        Me.tsbDeleteAll.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbDeleteAll.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbDeleteAll.ToolTipText = "Delete All"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 61)
        '
        'tsbSave
        '
        Me.tsbSave.AutoSize = False
        Me.tsbSave.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbSave.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbSave.Image = My.Resources.Resources.Z_Save1
        Me.tsbSave.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbSave.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSave.Name = "tsbSave"
        Me.tsbSave.Size = New System.Drawing.Size(50, 60)
        Me.tsbSave.Text = "שמור"
        Me.tsbSave.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbSaveAs
        '
        Me.tsbSaveAs.AutoSize = False
        Me.tsbSaveAs.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbSaveAs.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbSaveAs.Image = My.Resources.Resources.z_SaveAs1
        Me.tsbSaveAs.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbSaveAs.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbSaveAs.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSaveAs.Name = "tsbSaveAs"
        Me.tsbSaveAs.Size = New System.Drawing.Size(50, 60)
        Me.tsbSaveAs.Text = "שמור כ"
        Me.tsbSaveAs.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbSaveAs.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbImports
        '
        Me.tsbImports.AutoSize = False
        Me.tsbImports.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbImports.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbImports.Image = My.Resources.Resources.Z_Imports
        Me.tsbImports.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbImports.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbImports.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbImports.Name = "tsbImports"
        Me.tsbImports.Size = New System.Drawing.Size(50, 60)
        Me.tsbImports.Text = "ייבא"
        Me.tsbImports.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbImports.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbToday
        '
        Me.tsbToday.AutoSize = False
        Me.tsbToday.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.tsbToday.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbToday.Image = My.Resources.Resources.Z_Today
        Me.tsbToday.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbToday.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbToday.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbToday.Name = "tsbToday"
        Me.tsbToday.Size = New System.Drawing.Size(50, 60)
        Me.tsbToday.Text = "היום"
        Me.tsbToday.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbToday.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbToday.Visible = False
        '
        'tsbNew
        '
        Me.tsbNew.AutoSize = False
        Me.tsbNew.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.tsbNew.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbNew.Image = My.Resources.Resources.Z_NewHoliTable
        Me.tsbNew.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbNew.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNew.Name = "tsbNew"
        Me.tsbNew.Size = New System.Drawing.Size(50, 60)
        Me.tsbNew.Text = "חדש"
        Me.tsbNew.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbNew.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbDeleteFile
        '
        Me.tsbDeleteFile.AutoSize = False
        Me.tsbDeleteFile.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.tsbDeleteFile.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbDeleteFile.Image = My.Resources.Resources.Delete_File
        Me.tsbDeleteFile.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbDeleteFile.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbDeleteFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDeleteFile.Name = "tsbDeleteFile"
        Me.tsbDeleteFile.Size = New System.Drawing.Size(50, 60)
        Me.tsbDeleteFile.Text = "מחק קובץ"
        Me.tsbDeleteFile.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbDeleteFile.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'mc1
        '
        Me.mc1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.mc1.CalendarDimensions = New System.Drawing.Size(1, 2)
        Me.mc1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mc1.Enabled = False
        Me.mc1.FirstDayOfWeek = System.Windows.Forms.Day.Sunday
        Me.mc1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.mc1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.mc1.Location = New System.Drawing.Point(0, 0)
        Me.mc1.Margin = New System.Windows.Forms.Padding(0)
        Me.mc1.MaxSelectionCount = 90
        Me.mc1.MinDate = New Date(1756, 3, 25, 0, 0, 0, 0)
        Me.mc1.Name = "mc1"
        Me.mc1.RightToLeftLayout = True
        Me.mc1.SelectionRange = New System.Windows.Forms.SelectionRange(New Date(2012, 10, 2, 0, 0, 0, 0), New Date(2012, 10, 12, 0, 0, 0, 0))
        Me.mc1.ShowToday = False
        Me.mc1.ShowTodayCircle = False
        Me.mc1.TabIndex = 80
        Me.mc1.TodayDate = New Date(2012, 10, 10, 0, 0, 0, 0)
        '
        'btnToday
        '
        Me.btnToday.FlatAppearance.BorderSize = 0
        Me.btnToday.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnToday.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnToday.Image = My.Resources.Resources.Z_Today
        Me.btnToday.Location = New System.Drawing.Point(740, 9)
        Me.btnToday.Name = "btnToday"
        Me.btnToday.Size = New System.Drawing.Size(41, 45)
        Me.btnToday.TabIndex = 4
        Me.btnToday.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnToday.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.ToolTip1.SetToolTip(Me.btnToday, "הצג תאריך נוכחי")
        Me.btnToday.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.FlatAppearance.BorderSize = 0
        Me.btnOK.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOK.Location = New System.Drawing.Point(11, 23)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(46, 25)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "אשר"
        Me.btnOK.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.ToolTip1.SetToolTip(Me.btnOK, "הצג תאריך נוכחי")
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnDownloadUpdateHolidays
        '
        Me.btnDownloadUpdateHolidays.FlatAppearance.BorderSize = 0
        Me.btnDownloadUpdateHolidays.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnDownloadUpdateHolidays.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDownloadUpdateHolidays.Location = New System.Drawing.Point(561, 23)
        Me.btnDownloadUpdateHolidays.Name = "btnDownloadUpdateHolidays"
        Me.btnDownloadUpdateHolidays.Size = New System.Drawing.Size(164, 25)
        Me.btnDownloadUpdateHolidays.TabIndex = 7
        Me.btnDownloadUpdateHolidays.Text = "הורד עדכוני חופשות"
        Me.btnDownloadUpdateHolidays.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnDownloadUpdateHolidays.UseVisualStyleBackColor = True
        '
        'lblStateLine
        '
        Me.lblStateLine.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStateLine.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblStateLine.Location = New System.Drawing.Point(0, 493)
        Me.lblStateLine.Name = "lblStateLine"
        Me.lblStateLine.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStateLine.Size = New System.Drawing.Size(267, 28)
        Me.lblStateLine.TabIndex = 82
        Me.lblStateLine.Text = "Label1"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.txtUpdatedAt)
        Me.pnl1.Controls.Add(Me.lblUpdatedAt)
        Me.pnl1.Controls.Add(Me.btnDownloadUpdateHolidays)
        Me.pnl1.Controls.Add(Me.lblCurrent)
        Me.pnl1.Controls.Add(Me.btnToday)
        Me.pnl1.Controls.Add(Me.chkAdvance)
        Me.pnl1.Controls.Add(Me.cmbTables)
        Me.pnl1.Controls.Add(Me.btnOK)
        Me.pnl1.Controls.Add(Me.lblSelect)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl1.Location = New System.Drawing.Point(0, 0)
        Me.pnl1.Name = "pnl1"
        Me.pnl1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.pnl1.Size = New System.Drawing.Size(794, 55)
        Me.pnl1.TabIndex = 83
        '
        'txtUpdatedAt
        '
        Me.txtUpdatedAt.Font = New System.Drawing.Font("Arial", 11.0!)
        Me.txtUpdatedAt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.txtUpdatedAt.Location = New System.Drawing.Point(155, 23)
        Me.txtUpdatedAt.Name = "txtUpdatedAt"
        Me.txtUpdatedAt.Size = New System.Drawing.Size(142, 24)
        Me.txtUpdatedAt.TabIndex = 9
        Me.txtUpdatedAt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblUpdatedAt
        '
        Me.lblUpdatedAt.Location = New System.Drawing.Point(171, 0)
        Me.lblUpdatedAt.Name = "lblUpdatedAt"
        Me.lblUpdatedAt.Size = New System.Drawing.Size(112, 22)
        Me.lblUpdatedAt.TabIndex = 8
        Me.lblUpdatedAt.Text = "Updated at"
        Me.lblUpdatedAt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCurrent
        '
        Me.lblCurrent.Location = New System.Drawing.Point(719, -1)
        Me.lblCurrent.Name = "lblCurrent"
        Me.lblCurrent.Size = New System.Drawing.Size(72, 19)
        Me.lblCurrent.TabIndex = 6
        Me.lblCurrent.Text = "תאריך נוכחי"
        Me.lblCurrent.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkAdvance
        '
        Me.chkAdvance.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkAdvance.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkAdvance.Location = New System.Drawing.Point(70, 23)
        Me.chkAdvance.Name = "chkAdvance"
        Me.chkAdvance.Size = New System.Drawing.Size(79, 25)
        Me.chkAdvance.TabIndex = 3
        Me.chkAdvance.Text = "מתקדם"
        Me.chkAdvance.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkAdvance.UseVisualStyleBackColor = True
        '
        'cmbTables
        '
        Me.cmbTables.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmbTables.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.cmbTables.FormattingEnabled = True
        Me.cmbTables.Location = New System.Drawing.Point(303, 22)
        Me.cmbTables.Name = "cmbTables"
        Me.cmbTables.Size = New System.Drawing.Size(239, 25)
        Me.cmbTables.TabIndex = 1
        '
        'lblSelect
        '
        Me.lblSelect.Location = New System.Drawing.Point(392, 0)
        Me.lblSelect.Name = "lblSelect"
        Me.lblSelect.Size = New System.Drawing.Size(60, 22)
        Me.lblSelect.TabIndex = 0
        Me.lblSelect.Text = "Select"
        Me.lblSelect.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlLeft
        '
        Me.pnlLeft.Controls.Add(Me.mc1)
        Me.pnlLeft.Controls.Add(Me.lblMessage)
        Me.pnlLeft.Controls.Add(Me.lblStateLine)
        Me.pnlLeft.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlLeft.Location = New System.Drawing.Point(527, 55)
        Me.pnlLeft.Name = "pnlLeft"
        Me.pnlLeft.Size = New System.Drawing.Size(267, 521)
        Me.pnlLeft.TabIndex = 84
        '
        'lblMessage
        '
        Me.lblMessage.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblMessage.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblMessage.Location = New System.Drawing.Point(0, 428)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblMessage.Size = New System.Drawing.Size(267, 65)
        Me.lblMessage.TabIndex = 83
        Me.lblMessage.Text = "כדי לשנות את ימי החופשות לחץ על כפתור ""מתקדם"" ואח""כ על כפתור  ""ערוך"""
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmHolidays
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(794, 576)
        Me.Controls.Add(Me.dg1)
        Me.Controls.Add(Me.ts1)
        Me.Controls.Add(Me.pnlLeft)
        Me.Controls.Add(Me.pnl1)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "frmHolidays"
        Me.Text = "frmHolidaysNew"
        CType(Me.dg1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ts1.ResumeLayout(False)
        Me.ts1.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.pnl1.PerformLayout()
        Me.pnlLeft.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dg1 As System.Windows.Forms.DataGridView
    Friend WithEvents ts1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents mc1 As System.Windows.Forms.MonthCalendar
    Friend WithEvents tsbImports As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDeleteAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSaveAs As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents tsbToday As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblStateLine As System.Windows.Forms.Label
    Friend WithEvents pnl1 As System.Windows.Forms.Panel
    Friend WithEvents chkAdvance As System.Windows.Forms.CheckBox
    Friend WithEvents cmbTables As System.Windows.Forms.ComboBox
    Friend WithEvents lblSelect As System.Windows.Forms.Label
    Friend WithEvents btnToday As System.Windows.Forms.Button
    Friend WithEvents pnlLeft As System.Windows.Forms.Panel
    Friend WithEvents tsbNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblCurrent As System.Windows.Forms.Label
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents tsbDeleteFile As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnDownloadUpdateHolidays As System.Windows.Forms.Button
    Friend WithEvents txtUpdatedAt As System.Windows.Forms.TextBox
    Friend WithEvents lblUpdatedAt As System.Windows.Forms.Label
End Class
