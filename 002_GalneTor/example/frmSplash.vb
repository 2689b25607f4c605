''' <summary>
''' The example's splash: it fills a JpClass and hands itself, the main form and the JpClass to the
''' library's start, which brings up the database server and then shows the main form.
''' </summary>
Public Class frmSplash
    Inherits Form

    Private Sub frmSplash_Load(sender As Object, e As EventArgs) Handles Me.Load
        StartPosition = FormStartPosition.CenterScreen
        Dim main As New frmMain
        Dim jc As New JpClass With {
            .FrmMain = main,
            .InfoApp = New JpInfoApp With {.IdAplikasi = "CONTOH", .NamaAplikasi = "Contoh GalneTor", .Versi = "1"},
            .DatabaseProperty = New JpDatabaseProperty With {.Port = frmMain.Port, .UserMysql = frmMain.db.UserID, .PasswordMysql = frmMain.db.Password},
            .Settings = New JpSetting(New JpSetting.ItemSetting("judul", "tampilan", "Contoh GalneTor")),
            .Level = New JpLevel With {
                .List = New JpLevelList(New JpLevelItem("Administrator", "Semua menu", 0), New JpLevelItem("Kasir", "Penjualan", 1)),
                .ListMenu = New JpLevelListMenu(New JpLevelMenu("Data", "root", "1", "1"), New JpLevelMenu("Data Admin", "Data", "1", "0"))},
            .Method = New JpMethod(New JpMethodInfo(AddressOf main.Mulai, "Menyiapkan contoh"))}
        JpClass.StartUp(Me, main, True, jc)
    End Sub
End Class
