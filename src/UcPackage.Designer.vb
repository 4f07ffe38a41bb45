<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UcPackage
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
        Me.btnOnOff = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnOnOff
        '
        Me.btnOnOff.BackColor = System.Drawing.Color.LightSlateGray
        Me.btnOnOff.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnOnOff.FlatAppearance.BorderSize = 0
        Me.btnOnOff.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOnOff.ForeColor = System.Drawing.Color.Black
        Me.btnOnOff.Location = New System.Drawing.Point(0, 0)
        Me.btnOnOff.Name = "btnOnOff"
        Me.btnOnOff.Size = New System.Drawing.Size(150, 86)
        Me.btnOnOff.TabIndex = 2
        Me.btnOnOff.Text = "PPP"
        Me.btnOnOff.UseVisualStyleBackColor = False
        '
        'UcPackage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnOnOff)
        Me.Name = "UcPackage"
        Me.Size = New System.Drawing.Size(150, 86)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOnOff As System.Windows.Forms.Button

End Class
