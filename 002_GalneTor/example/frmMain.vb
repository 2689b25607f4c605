''' <summary>
''' The example's main form: company databases, the administrator's login, one setting of its own
''' and the library's screens, with the library's status bar.
''' </summary>
Public Class frmMain
    Inherits Form
    ' The stand-in server's port: JPDB_PORT as for the tests, else MySQL's own.
    Friend Shared ReadOnly Port As String = If(Environment.GetEnvironmentVariable("JPDB_PORT"), "3306")
    Friend Shared db As New JpDatabase With {.Port = Port, .UserID = "contoh", .Password = "contoh123"}

    Friend cbDatabase As New ComboBox With {.Width = 200}
    Friend WithEvents bPilih As New Button With {.Text = "Pilih"}, bHapus As New Button With {.Text = "Hapus"}
    Friend tUser As New TextBox, tPassword As New TextBox With {.PasswordChar = "*"c}
    Friend WithEvents bMasuk As New Button With {.Text = "Masuk"}
    Friend tJudul As New TextBox With {.Width = 200}
    Friend WithEvents bSimpan As New Button With {.Text = "Simpan"}
    Friend WithEvents bLevel As New Button With {.Text = "Level", .Width = 100}, bAdmin As New Button With {.Text = "Data Admin", .Width = 100},
        bKoneksi As New Button With {.Text = "Koneksi", .Width = 100}
    Friend lInfo As New Label With {.AutoSize = True}
    Friend disp As New Panel With {.Dock = DockStyle.Fill}

    Public Sub New()
        ClientSize = New Size(800, 600)
        StartPosition = FormStartPosition.CenterScreen
        Dim flow As New FlowLayoutPanel With {.Dock = DockStyle.Top, .AutoSize = True, .FlowDirection = FlowDirection.TopDown, .Padding = New Padding(8)}
        flow.Controls.AddRange(New Control() {
            Baris("Database", cbDatabase, bPilih, bHapus), Baris("Username", tUser), Baris("Password", tPassword, bMasuk),
            Baris("Judul", tJudul, bSimpan), Baris("", bLevel, bAdmin, bKoneksi), lInfo})
        Controls.AddRange(New Control() {disp, flow, New InfoStatusBar})
    End Sub

    Private Function Baris(ByVal judul As String, ByVal ParamArray c() As Control) As Control
        Dim p As New FlowLayoutPanel With {.AutoSize = True, .WrapContents = False}
        p.Controls.Add(New Label With {.Text = judul, .Width = 80, .TextAlign = ContentAlignment.MiddleLeft})
        p.Controls.AddRange(c)
        Return p
    End Function

    ''' <summary>
    ''' The example's own start-up step (JpMethod), run by the library before this form is shown.
    ''' </summary>
    Friend Sub Mulai(ByVal o As Object)
        lInfo.Text = "Dimulai " & Format(Now, "HH:mm:ss")
    End Sub

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles Me.Load
        Urutan(False, False)
        JpServer.ShowDatabases(db, cbDatabase)
        tJudul.Text = JpSetting.Settings("judul")
    End Sub

    Private Sub bPilih_Click(sender As Object, e As EventArgs) Handles bPilih.Click
        JpServer.SelectDatabase(cbDatabase.Text, db, Me)
        Urutan(cbDatabase.Text <> "", False)
        JpServer.ShowDatabases(db, cbDatabase)
    End Sub

    Private Sub bHapus_Click(sender As Object, e As EventArgs) Handles bHapus.Click
        Urutan(False, False)
        JpServer.DeleteDb(db, cbDatabase, Me)
    End Sub

    Private Sub bMasuk_Click(sender As Object, e As EventArgs) Handles bMasuk.Click
        If JpServer.SubmitAdmin(tUser, tPassword, db) Then lInfo.Text = "Masuk sebagai " & JpLog.Log("username") & " (" & JpLog.Log("level") & ")" : Urutan(True, True)
    End Sub

    ''' <summary>
    ''' The library's order: Masuk on the database chosen with Pilih, then Level and Data Admin, until
    ''' a later Pilih or Hapus undoes the login. Their input forms are closed then, and their screens
    ''' hidden, which keeps them from the main form's keys.
    ''' </summary>
    Private Sub Urutan(ByVal dipilih As Boolean, ByVal masuk As Boolean)
        bMasuk.Enabled = dipilih
        bLevel.Enabled = masuk : bAdmin.Enabled = masuk
        If masuk Then Return
        OwnedForms.ToList.ForEach(Sub(o) o.Close())
        For Each f In disp.Controls.OfType(Of Form)
            f.OwnedForms.ToList.ForEach(Sub(o) o.Close())
            f.Hide()
        Next
    End Sub

    Private Sub bSimpan_Click(sender As Object, e As EventArgs) Handles bSimpan.Click
        JpSetting.Settings("judul") = tJudul.Text
    End Sub

    Private Sub bLevel_Click(sender As Object, e As EventArgs) Handles bLevel.Click
        JpTools.BukaForm(disp, JpLevel.GetFormLevel(), True, False)
    End Sub

    Private Sub bKoneksi_Click(sender As Object, e As EventArgs) Handles bKoneksi.Click
        JpConfig.Config(db).ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' The input form of tbadmin, made anew for each use since a closed form is disposed.
    ''' </summary>
    Private Function diAdmin() As JpDataInput
        Return New JpDataInput(db, "tbadmin",
            JpDataItem.CreateItem("username", JpDataItem.JpJenisItem.StringData, True, JpDataItem.JpUnique.Unique, "", True, ""),
            JpDataItem.CreateItem("password", New JpPasswordData With {.ReType = True, .MinLength = 4}, ComboBoxStyle.Simple, True, JpDataItem.JpUnique.NoUnique, "", False, Nothing),
            JpDataItem.CreateItem("level", New JpDistinctCollection, ComboBoxStyle.DropDown, True, JpDataItem.JpUnique.NoUnique, "", False, Nothing))
    End Function

    ''' <summary>
    ''' A list screen of tbadmin with its input form, opened inside this form, whose keys it takes.
    ''' </summary>
    Private Sub bAdmin_Click(sender As Object, e As EventArgs) Handles bAdmin.Click
        Dim show As JpDataShow = Nothing
        Dim tampil As Action = Sub() show.Datasource("select username, password, level from tbadmin").Columns("password").Visible = False
        show = New JpDataShow(db, tampil, Sub() show.Filter("username like '%{0}%'"),
                              Sub() diAdmin().ShowAdd(Me, "Tambah Admin", tampil),
                              Sub() diAdmin().ShowEdit(Me, "Edit Admin", show.getDatagridview, "username", tampil),
                              Sub() diAdmin().Delete(show.getDatagridview, "username", "username", Sub(c) tampil()))
        show.Text = "Data Admin"
        JpTools.BukaForm(disp, show, True, False)
    End Sub
End Class
