Imports GalneTor

''' <summary>
''' The library's start-up, trial licence, settings, company databases and login, as the example
''' program joins them.
''' </summary>
Public Class StartUpTests
    Implements IDisposable

    ''' <summary>
    ''' A dialog none of these tests expects is closed (and its caption marked) instead of blocking.
    ''' </summary>
    Public Sub New()
        ' With no answers queued, every modal dialog that opens before a test calls Answer is
        ' closed, and Captions starts empty for each test.
        Answer()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Stops the module's shared Answerer timer, so no dialog is answered between tests; the
        ' next test's constructor starts it again.
        StopAnswering()
    End Sub

    <Fact>
    Public Sub StartBringsUpTheStoppedServerAndShowsTheNextForm_ASecondStartFindsItRunning()
        ' With the server stopped, Start goes through the library's first-start path and has to
        ' bring the server up itself.
        TestServer.StopServer()
        Dim first As Form = Start()
        Assert.True(first.Visible)
        ' The Tag is set only by the JpMethodInfo action passed to JpClass in Start, so this shows
        ' that the registered step ran.
        Assert.Equal("langkah uji", first.Tag)
        Assert.True(Db.Connect(False))
        Dim second As Form = Start()
        Assert.True(second.Visible)
        Dim rules = New WinHost.FwPolicy2().Rules.Where(Function(r) r.Name.EndsWith(" " & TestServer.Port))
        ' Exactly one inbound (1) and one outbound (2) rule means the second start added no
        ' duplicates.
        Assert.Equal({1, 2}, rules.Select(Function(r) r.Direction).OrderBy(Function(d) d))
        ' Closing the next form ends the program: every form closes, once.
        second.Close()
        Assert.Empty(Application.OpenForms)
        ' Cleared so that the next EnsureStarted starts the library again instead of using a
        ' closed form.
        Main = Nothing
    End Sub

    Private Sub SetInstallDate(ByVal d As Date)
        ' Both values are written through JpGenerator.TulisKode, and the serial comes from this
        ' machine's drive, so the licence row matches where the tests run.
        TestServer.Database("UJI_1_dblisensi").Execute("update tblisensi set tanggal_instal={0}, serihd={1}",
            JpGenerator.TulisKode(Format(d, "dd/MM/yyyy")), JpGenerator.TulisKode(JpLisensi.GetDriveSerialNumber()))
    End Sub

    <Fact>
    Public Sub TrialTextInTheStatusBar_WritesRefusedOnceTheInstallDateLiesPastTheTrial()
        EnsureStarted()
        SetInstallDate(Today)
        Start()
        Wait(Function() JpLisensi.Lisensi.GetStatusInfo <> "", 3)
        ' With today as the install date, the full 30 trial days remain.
        Assert.Equal("Versi Trial - Masa Aktif Sisa 30 Hari.", JpLisensi.Lisensi.GetStatusInfo)
        Assert.True(Db.Execute("do 1", True, False, False))
        Try
            ' Forty days back lies past the 30-day trial, so the licence locks and Db.Execute
            ' returns False.
            SetInstallDate(Today.AddDays(-40))
            Start()
            Assert.False(Db.Execute("do 1", True, False, False))
            Wait(Function() JpLisensi.Lisensi.GetStatusInfo.Contains("Habis"), 3)
            Assert.Equal("Versi Trial - Masa Aktif Habis. Aplikasi Dikunci!", JpLisensi.Lisensi.GetStatusInfo)
        Finally
            ' Restores a valid install date even if an assert fails, so the other tests find an
            ' unlocked licence.
            SetInstallDate(Today)
            Start()
        End Try
    End Sub

    <Fact>
    Public Sub SettingWrittenIsThereAtTheNextStart_UndeclaredOnesRemoved()
        EnsureStarted()
        JpSetting.Settings("judul") = "Judul baru"
        ' The "lama" row is not declared in JpSetting, so the next Start is expected to drop it.
        TestServer.Database("UJI_1_dbsetting").Execute("insert into tbsetting (nama_setting, kategori, nilai) values ({0}, {1}, {2})", "lama", "x", "y")
        Start()
        Assert.Equal("Judul baru", JpSetting.Settings("judul"))
        Assert.Null(JpSetting.Settings("lama"))
    End Sub

    <Fact>
    Public Sub CompanyDatabaseCreatedListedSelected_DeletedAfterItsPasswordAndExport()
        EnsureStarted()
        TestServer.Database().Execute("drop database if exists UJI_1_dbutama_toko_hapus", True, False, False)
        Dim combo As New ComboBox
        Main.Controls.Add(combo)
        JpServer.SelectDatabase("toko hapus", Db)          ' no form to show progress on
        Db.Execute("insert into tbadmin values ({0}, {1}, {2})", "kasir", "k", "Administrator")
        JpServer.SelectDatabase("toko hapus", Db, Main)
        ' Two rows: the kasir row added between the calls survives the second selection, beside
        ' one other row.
        Assert.Equal(2, Db.GetDatatable("select * from tbadmin").Rows.Count)
        JpServer.ShowDatabases(Db, combo)
        combo.SelectedIndex = combo.FindStringExact("toko hapus")
        Assert.Equal("toko hapus", combo.Text)
        Assert.Equal("toko hapus", JpSetting.Settings("database"))

        Dim dump As String = IO.Path.Combine(IO.Path.GetTempPath(), "hapus-" & TestServer.Port & ".sql")
        IO.File.Delete(dump)
        Dim password = Function(p As String) New Action(Of Form)(Sub(f)
                                                                     AllControls(f).OfType(Of TextBox).First.Text = p
                                                                     Click(f, "OK")
                                                                 End Sub)
        ' In order: confirm, a wrong password and its refusal, the right password and its OK, the
        ' save dialog pointed at the dump file, and the closing message.
        Answer("Yes", password("salah"), "OK", password("admin"), "OK", New Action(Of Form)(Sub(f)
                                                                                              AllControls(f).OfType(Of ComboBox).First(Function(c) c.Text = "MyDatabase.sql").Text = dump
                                                                                              Click(f, "Save")
                                                                                          End Sub), "OK")
        JpServer.DeleteDb(Db, combo, Main)
        ' Seven captions, one per queued answer; a dialog nobody expected would add an eighth,
        ' marked "!".
        Assert.Equal(7, Captions.Count)
        Assert.False(TestServer.Database().CheckDatabase("UJI_1_dbutama_toko_hapus"))
        Assert.Contains("tbadmin", IO.File.ReadAllText(dump))
    End Sub

    <Fact>
    Public Sub LoginAccepted_RefusedForAnEmptyFieldAWrongNameAWrongPassword()
        EnsureStarted()
        JpServer.SelectDatabase("toko masuk", Db, Main)
        Dim user As New TextBox, pass As New TextBox
        ' One OK for each of the four refused logins.
        Answer("OK", "OK", "OK", "OK")
        Assert.False(JpServer.SubmitAdmin(user, pass, Db))
        user.Text = "admin"
        Assert.False(JpServer.SubmitAdmin(user, pass, Db))
        user.Text = "tamu"
        pass.Text = "admin"
        Assert.False(JpServer.SubmitAdmin(user, pass, Db))
        ' A wrong name leaves the name field empty.
        Assert.Equal("", user.Text)
        user.Text = "admin"
        pass.Text = "salah"
        Assert.False(JpServer.SubmitAdmin(user, pass, Db))
        ' A wrong password keeps the name and empties only the password field.
        Assert.Equal({"admin", ""}, {user.Text, pass.Text})
        Assert.Equal({"Data Kurang Lengkap", "Data Kurang Lengkap", "Gagal Masuk", "Gagal Masuk"}, Captions)
        pass.Text = "admin"
        Assert.True(JpServer.SubmitAdmin(user, pass, Db))
        Assert.Equal("server : localhost  db : toko masuk", InfoStatusBar.lServer.Text)
        Assert.Equal("Administrator", JpLog.Log("level"))
        JpLog.Log("level") = Nothing
        Assert.Null(JpLog.Log("level"))
    End Sub
End Class
