<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMicrophone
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
        Me.lblMicrophone = New System.Windows.Forms.Label()
        Me.cmbMicrophones = New System.Windows.Forms.ComboBox()
        Me.lblVolume = New System.Windows.Forms.Label()
        Me.tbVolume = New System.Windows.Forms.TrackBar()
        Me.lblVolumeValue = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        CType(Me.tbVolume, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblMicrophone
        '
        Me.lblMicrophone.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblMicrophone.Location = New System.Drawing.Point(12, 12)
        Me.lblMicrophone.Name = "lblMicrophone"
        Me.lblMicrophone.Size = New System.Drawing.Size(300, 20)
        Me.lblMicrophone.TabIndex = 0
        Me.lblMicrophone.Text = "בחר מיקרופון"
        '
        'cmbMicrophones
        '
        Me.cmbMicrophones.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMicrophones.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmbMicrophones.FormattingEnabled = True
        Me.cmbMicrophones.Location = New System.Drawing.Point(12, 36)
        Me.cmbMicrophones.Name = "cmbMicrophones"
        Me.cmbMicrophones.Size = New System.Drawing.Size(300, 24)
        Me.cmbMicrophones.TabIndex = 1
        '
        'lblVolume
        '
        Me.lblVolume.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblVolume.Location = New System.Drawing.Point(12, 72)
        Me.lblVolume.Name = "lblVolume"
        Me.lblVolume.Size = New System.Drawing.Size(240, 20)
        Me.lblVolume.TabIndex = 2
        Me.lblVolume.Text = "עוצמה"
        '
        'tbVolume
        '
        Me.tbVolume.LargeChange = 10
        Me.tbVolume.Location = New System.Drawing.Point(12, 96)
        Me.tbVolume.Maximum = 100
        Me.tbVolume.Name = "tbVolume"
        Me.tbVolume.Size = New System.Drawing.Size(300, 45)
        Me.tbVolume.TabIndex = 3
        Me.tbVolume.TickFrequency = 10
        Me.tbVolume.Value = 100
        '
        'lblVolumeValue
        '
        Me.lblVolumeValue.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblVolumeValue.Location = New System.Drawing.Point(258, 72)
        Me.lblVolumeValue.Name = "lblVolumeValue"
        Me.lblVolumeValue.Size = New System.Drawing.Size(54, 20)
        Me.lblVolumeValue.TabIndex = 4
        Me.lblVolumeValue.Text = "100"
        Me.lblVolumeValue.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnOK
        '
        Me.btnOK.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnOK.Location = New System.Drawing.Point(62, 152)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(90, 30)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "אשר"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(172, 152)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 30)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "בטל"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmMicrophone
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(324, 194)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblVolumeValue)
        Me.Controls.Add(Me.tbVolume)
        Me.Controls.Add(Me.lblVolume)
        Me.Controls.Add(Me.cmbMicrophones)
        Me.Controls.Add(Me.lblMicrophone)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMicrophone"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "מיקרופון"
        CType(Me.tbVolume, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblMicrophone As System.Windows.Forms.Label
    Friend WithEvents cmbMicrophones As System.Windows.Forms.ComboBox
    Friend WithEvents lblVolume As System.Windows.Forms.Label
    Friend WithEvents tbVolume As System.Windows.Forms.TrackBar
    Friend WithEvents lblVolumeValue As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
