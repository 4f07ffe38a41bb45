''' <summary>
''' Dialog that shows an area name: prArea reads and writes the label text directly, so setting it
''' updates the display at once, and OK closes the form.
''' </summary>
Public Class frmSiren

    Public Property prArea() As String
        Get
            Return lblArea.Text
        End Get
        Set(ByVal value As String)
            lblArea.Text = value
        End Set
    End Property

    Private Sub frmSiren_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Close()
    End Sub
End Class
