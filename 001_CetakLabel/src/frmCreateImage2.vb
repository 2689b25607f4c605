''' <summary>
''' Form whose add-button handler is empty, so it creates no pieces.
''' </summary>
Public Class frmCreateImage2

    Private Sub bTambah_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bTambah.Click

    End Sub
End Class
