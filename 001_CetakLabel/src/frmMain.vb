' Sets up the main window: it prepares the shared configuration, builds a menu bar from a logo and
' a title, and shows the first of three forms in the disp panel at startup. Each button passes
' disp and one form to JpTools.BukaForm. On closing, only Seting1 is written back to the
' configuration.
Imports GalneTor

Public Class frmMain

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Mulai must run first because it fills the configuration and Seting1, which the close
        ' handler saves later.
        Mulai()
        Dim l As New Label With {.Text = "Aplikasi Cetak Label", .Font = New Font("Times New Roman", 20, FontStyle.Bold)}
        Dim p = New PictureBox With {.Image = My.Resources.logo_jp, .BackColor = Color.White}
        JpTools.AddMenuBar(pMenu, pSubmenu, p, l)
        ' The simulated click runs the same code as a user click, so frmCetakGambar is open in
        ' disp before any button is pressed.
        bGambar.PerformClick()

    End Sub

    Private Sub bGambar_Click(sender As Object, e As EventArgs) Handles bGambar.Click
        JpTools.BukaForm(disp, frmCetakGambar, True, False)
        disp.BorderStyle = BorderStyle.FixedSingle
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        JpTools.BukaForm(disp, frmCetakTulisan, True, False)
        disp.BorderStyle = BorderStyle.FixedSingle
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        JpTools.BukaForm(disp, frmCetakTulisanDinamis, True, False)
        disp.BorderStyle = BorderStyle.FixedSingle
    End Sub

    Private Sub frmMain_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Stores Seting1 under key "cetak1". Seting2 and Seting3 are not written back here.
        JpConfig.Config("cetak1") = Seting1
    End Sub
End Class
