<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucMonthlyCal_A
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
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnPrev = New System.Windows.Forms.Button()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.lblTime = New System.Windows.Forms.Label()
        Me.chkTimer = New System.Windows.Forms.CheckBox()
        Me.rbnCivil = New System.Windows.Forms.RadioButton()
        Me.rbnHebrw = New System.Windows.Forms.RadioButton()
        Me.pnlRightMargin = New System.Windows.Forms.Panel()
        Me.pnlDays = New System.Windows.Forms.Panel()
        Me.tmrCalendar = New System.Windows.Forms.Timer(Me.components)
        Me.pnlTop.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.lblTitle)
        Me.pnlTop.Controls.Add(Me.btnNext)
        Me.pnlTop.Controls.Add(Me.btnPrev)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(272, 22)
        Me.pnlTop.TabIndex = 0
        '
        'lblTitle
        '
        Me.lblTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.lblTitle.Location = New System.Drawing.Point(24, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(224, 22)
        Me.lblTitle.TabIndex = 2
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnNext
        '
        Me.btnNext.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnNext.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnNext.Location = New System.Drawing.Point(0, 0)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(24, 22)
        Me.btnNext.TabIndex = 1
        Me.btnNext.Text = "<"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnPrev
        '
        Me.btnPrev.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnPrev.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnPrev.Location = New System.Drawing.Point(248, 0)
        Me.btnPrev.Name = "btnPrev"
        Me.btnPrev.Size = New System.Drawing.Size(24, 22)
        Me.btnPrev.TabIndex = 0
        Me.btnPrev.Text = ">"
        Me.btnPrev.UseVisualStyleBackColor = True
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.lblTime)
        Me.pnlBottom.Controls.Add(Me.chkTimer)
        Me.pnlBottom.Controls.Add(Me.rbnCivil)
        Me.pnlBottom.Controls.Add(Me.rbnHebrw)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 152)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(272, 26)
        Me.pnlBottom.TabIndex = 2
        '
        'lblTime
        '
        Me.lblTime.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTime.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTime.Location = New System.Drawing.Point(110, 0)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTime.Size = New System.Drawing.Size(112, 26)
        Me.lblTime.TabIndex = 3
        Me.lblTime.Text = "00:00:00"
        Me.lblTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkTimer
        '
        Me.chkTimer.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkTimer.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkTimer.Location = New System.Drawing.Point(222, 0)
        Me.chkTimer.Name = "chkTimer"
        Me.chkTimer.Size = New System.Drawing.Size(50, 26)
        Me.chkTimer.TabIndex = 2
        Me.chkTimer.Text = "שעון"
        Me.chkTimer.UseVisualStyleBackColor = True
        '
        'rbnCivil
        '
        Me.rbnCivil.Dock = System.Windows.Forms.DockStyle.Left
        Me.rbnCivil.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.rbnCivil.Location = New System.Drawing.Point(55, 0)
        Me.rbnCivil.Name = "rbnCivil"
        Me.rbnCivil.Size = New System.Drawing.Size(55, 26)
        Me.rbnCivil.TabIndex = 1
        Me.rbnCivil.Text = "לועזי"
        Me.rbnCivil.UseVisualStyleBackColor = True
        '
        'rbnHebrw
        '
        Me.rbnHebrw.Checked = True
        Me.rbnHebrw.Dock = System.Windows.Forms.DockStyle.Left
        Me.rbnHebrw.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.rbnHebrw.Location = New System.Drawing.Point(0, 0)
        Me.rbnHebrw.Name = "rbnHebrw"
        Me.rbnHebrw.Size = New System.Drawing.Size(55, 26)
        Me.rbnHebrw.TabIndex = 0
        Me.rbnHebrw.TabStop = True
        Me.rbnHebrw.Text = "עברי"
        Me.rbnHebrw.UseVisualStyleBackColor = True
        '
        'pnlRightMargin
        '
        Me.pnlRightMargin.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlRightMargin.Location = New System.Drawing.Point(272, 0)
        Me.pnlRightMargin.Name = "pnlRightMargin"
        Me.pnlRightMargin.Size = New System.Drawing.Size(4, 178)
        Me.pnlRightMargin.TabIndex = 3
        '
        'pnlDays
        '
        Me.pnlDays.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDays.Location = New System.Drawing.Point(0, 22)
        Me.pnlDays.Name = "pnlDays"
        Me.pnlDays.Size = New System.Drawing.Size(272, 130)
        Me.pnlDays.TabIndex = 1
        '
        'tmrCalendar
        '
        Me.tmrCalendar.Interval = 1000
        '
        'ucMonthlyCal_A
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlDays)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.pnlRightMargin)
        Me.Name = "ucMonthlyCal_A"
        Me.Size = New System.Drawing.Size(276, 178)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnPrev As System.Windows.Forms.Button
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents chkTimer As System.Windows.Forms.CheckBox
    Friend WithEvents rbnCivil As System.Windows.Forms.RadioButton
    Friend WithEvents rbnHebrw As System.Windows.Forms.RadioButton
    Friend WithEvents pnlRightMargin As System.Windows.Forms.Panel
    Friend WithEvents pnlDays As System.Windows.Forms.Panel
    Friend WithEvents tmrCalendar As System.Windows.Forms.Timer
End Class
