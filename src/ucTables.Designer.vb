<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucTables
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
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbFindTable = New System.Windows.Forms.ToolStripButton()
        Me.tsbAddTable = New System.Windows.Forms.ToolStripButton()
        Me.tsbImport = New System.Windows.Forms.ToolStripButton()
        Me.tsbDeleteTable = New System.Windows.Forms.ToolStripButton()
        Me.tsbEdit = New System.Windows.Forms.ToolStripButton()
        Me.tsbRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tslIndex = New System.Windows.Forms.ToolStripLabel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.dgTables = New System.Windows.Forms.DataGridView()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.dgTables, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStrip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStrip1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbFindTable, Me.tsbAddTable, Me.tsbImport, Me.tsbDeleteTable, Me.tsbEdit, Me.tsbRefresh, Me.tslIndex})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 22)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(474, 48)
        Me.ToolStrip1.TabIndex = 73
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbFindTable
        '
        Me.tsbFindTable.AutoSize = False
        Me.tsbFindTable.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.tsbFindTable.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbFindTable.Image = Global.LanneLor.My.Resources.Resources.Z_Find
        Me.tsbFindTable.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbFindTable.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbFindTable.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFindTable.Name = "tsbFindTable"
        Me.tsbFindTable.Size = New System.Drawing.Size(50, 51)
        Me.tsbFindTable.Text = "מצא"
        Me.tsbFindTable.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbFindTable.ToolTipText = "מצא את הטבלה המתאימה לתאריך נוכחי"
        '
        'tsbAddTable
        '
        Me.tsbAddTable.AutoSize = False
        Me.tsbAddTable.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.tsbAddTable.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbAddTable.Image = Global.LanneLor.My.Resources.Resources.Z_Add
        Me.tsbAddTable.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbAddTable.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbAddTable.ImageTransparentColor = System.Drawing.Color.White
        Me.tsbAddTable.Name = "tsbAddTable"
        Me.tsbAddTable.Size = New System.Drawing.Size(50, 51)
        Me.tsbAddTable.Text = "הוסף"
        Me.tsbAddTable.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbAddTable.ToolTipText = "הוסף טבלת אירועים לרשימה"
        '
        'tsbImport
        '
        Me.tsbImport.AutoSize = False
        Me.tsbImport.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.tsbImport.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbImport.Image = Global.LanneLor.My.Resources.Resources.Z_Imports
        Me.tsbImport.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbImport.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbImport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbImport.Name = "tsbImport"
        Me.tsbImport.Size = New System.Drawing.Size(50, 51)
        Me.tsbImport.Text = "ייבא"
        Me.tsbImport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbImport.ToolTipText = "ייבא קובץ אירועים מספריה אחרת"
        '
        'tsbDeleteTable
        '
        Me.tsbDeleteTable.AutoSize = False
        Me.tsbDeleteTable.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.tsbDeleteTable.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbDeleteTable.Image = Global.LanneLor.My.Resources.Resources.Z_Delete
        Me.tsbDeleteTable.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbDeleteTable.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbDeleteTable.Name = "tsbDeleteTable"
        Me.tsbDeleteTable.RightToLeftAutoMirrorImage = True
        Me.tsbDeleteTable.Size = New System.Drawing.Size(50, 51)
        Me.tsbDeleteTable.Text = "מחק"
        Me.tsbDeleteTable.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbDeleteTable.ToolTipText = "מחק טבלת אירועים מהרשימה"
        '
        'tsbEdit
        '
        Me.tsbEdit.AutoSize = False
        Me.tsbEdit.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.tsbEdit.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbEdit.Image = Global.LanneLor.My.Resources.Resources.Z_Edit
        Me.tsbEdit.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbEdit.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEdit.Name = "tsbEdit"
        Me.tsbEdit.Size = New System.Drawing.Size(50, 51)
        Me.tsbEdit.Text = "ערוך"
        Me.tsbEdit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbEdit.ToolTipText = "ערוך טבלת אירועים"
        '
        'tsbRefresh
        '
        Me.tsbRefresh.AutoSize = False
        Me.tsbRefresh.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.tsbRefresh.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbRefresh.Image = Global.LanneLor.My.Resources.Resources.Z_Refresh
        Me.tsbRefresh.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbRefresh.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRefresh.Name = "tsbRefresh"
        Me.tsbRefresh.Size = New System.Drawing.Size(55, 51)
        Me.tsbRefresh.Text = "Refresh"
        Me.tsbRefresh.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbRefresh.Visible = False
        '
        'tslIndex
        '
        Me.tslIndex.Name = "tslIndex"
        Me.tslIndex.Size = New System.Drawing.Size(93, 45)
        Me.tslIndex.Text = "ToolStripLabel1"
        Me.tslIndex.Visible = False
        '
        'lblTitle
        '
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.lblTitle.Location = New System.Drawing.Point(0, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(474, 22)
        Me.lblTitle.TabIndex = 192
        Me.lblTitle.Text = "טבלאות"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dgTables
        '
        Me.dgTables.AllowUserToAddRows = False
        Me.dgTables.AllowUserToDeleteRows = False
        Me.dgTables.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgTables.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgTables.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgTables.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgTables.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgTables.Location = New System.Drawing.Point(0, 70)
        Me.dgTables.Name = "dgTables"
        Me.dgTables.ReadOnly = True
        Me.dgTables.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgTables.Size = New System.Drawing.Size(474, 223)
        Me.dgTables.TabIndex = 193
        '
        'ucTables
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dgTables)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.lblTitle)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ucTables"
        Me.Size = New System.Drawing.Size(474, 293)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.dgTables, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbFindTable As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbAddTable As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDeleteTable As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbImport As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents dgTables As System.Windows.Forms.DataGridView
    Friend WithEvents tslIndex As System.Windows.Forms.ToolStripLabel

End Class
