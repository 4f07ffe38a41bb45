''' <summary>
''' Shows the DtProtocol table in a read-only grid on load.
''' </summary>
Public Class frmProtocol

    Private Sub frmProtocol_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dg1.DataSource = DtProtocol
        dg1.ReadOnly = True
    End Sub

End Class
