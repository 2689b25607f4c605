Imports GalneTor

''' <summary>
''' Answers the modal dialogs the code opens, one reply each in turn: a file dialog gets the file
''' name and its Save/Open button, a message box the button named. Each one seen is kept as
''' "caption: message".
''' </summary>
Friend Class Dialogs
    Implements IDisposable
    ''' <summary>
    ''' Replies are used in the order the constructor received them, one per dialog answered.
    ''' </summary>
    Private ReadOnly Replies As New Queue(Of String)
    Private WithEvents Clock As New Timer With {.Interval = 250}
    ''' <summary>
    ''' Counts consecutive ticks with a modal form open, and falls back to 0 whenever none is.
    ''' </summary>
    Private Ticks As Integer
    Friend ReadOnly Seen As New List(Of String)

    Sub New(ParamArray replies() As String)
        For Each r In replies
            Me.Replies.Enqueue(r)
        Next
        Clock.Start()
    End Sub

    Private Sub Clock_Tick(sender As Object, e As EventArgs) Handles Clock.Tick
        ' The last modal form is answered first, so a box shown over a dialog is handled before
        ' the dialog.
        Dim f As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal)
        ' Mono's file dialog hangs when it closes while still drawing the folder's thumbnails.
        ' One left open with no reply waiting is cancelled after 10 s rather than hanging the test.
        Ticks = If(f Is Nothing, 0, Ticks + 1)
        ' At 250 ms a tick, a waiting reply is sent after 6 ticks (1.5 s). With no reply left, the
        ' form waits 40 ticks and then gets Cancel.
        If Ticks < If(Replies.Count = 0, 40, 6) Then Return
        Ticks = 0
        ' The message text is read from the form's private msgbox_text field. A form without that
        ' field is recorded with an empty message.
        Dim text = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Seen.Add(f.Text & ": " & If(text Is Nothing, "", text.GetValue(f)))
        Dim reply = If(Replies.Count = 0, "Cancel", Replies.Dequeue)
        Dim name = f.Controls.OfType(Of ComboBox).FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
        ' A file dialog is told apart by its editable file-name combo box. The reply goes into it,
        ' and the button sought becomes whichever of Save or Open it has. Cancel skips this, so
        ' the dialog's Cancel button is clicked.
        If name IsNot Nothing And reply <> "Cancel" Then name.Text = reply : reply = "Save Open"
        Dim buttons = f.Controls.OfType(Of Button).ToList
        ' Picks the button whose text, with & removed, occurs in the reply, so Yes matches a Yes
        ' button. With none matching, the first button is used.
        Dim b = If(buttons.FirstOrDefault(Function(x) reply.Contains(x.Text.Replace("&", ""))), buttons(0))
        ' BeginInvoke posts the click, so this Tick handler returns before the dialog closes and
        ' its modal loop ends.
        f.BeginInvoke(New Action(AddressOf b.PerformClick))
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        Clock.Dispose()
    End Sub
End Class

Public Class DatabaseTests
    ''' <summary>
    ''' Every test here creates or replaces its own tables in jp_data.
    ''' </summary>
    Private ReadOnly db As JpDatabase = TestServer.Database("jp_data")

    ''' <summary>
    ''' Fields are joined with commas and rows with |, so rows (1,satu) and (2,dua) give
    ''' 1,satu|2,dua. A null becomes an empty field, since DBNull's text is empty.
    ''' </summary>
    Private Function Rows(query As String) As String
        Return String.Join("|", db.GetDatatable(query, False).Rows.Cast(Of DataRow).Select(Function(r) String.Join(",", r.ItemArray)))
    End Function

    ''' <summary>
    ''' A new temp path on each call, so no run ever reuses a file from another.
    ''' </summary>
    Private Shared Function TempFile(ext As String) As String
        Return IO.Path.Combine(IO.Path.GetTempPath, "jp" & Guid.NewGuid.ToString("N") & ext)
    End Function

    <Fact>
    Sub BuilderInsertsThenUpdates()
        db.Execute("create or replace table tbbarang (kode varchar(9) primary key, nama varchar(30), harga double, stok int)", True, True, False)
        ' Add starts a new row, each Items call sets one column, and Update builds the statement
        ' for the named table. The name's quotes and backslash are expected to come back
        ' unchanged.
        db.Add()
        db.Items("kode", "B01")
        db.Items("nama", "Kopi 'Aceh' C:\gudang")
        db.Items("harga", "12500,5")
        db.Items("stok", 3)
        Assert.True(db.Execute(db.Update("tbbarang"), True, True, False))
        db.Edit("kode='B01'")
        db.Items("harga", "13000,25")
        ' True makes stok+2 an expression on the column rather than text, so stok goes from 3 to
        ' 5.
        db.Items("stok", "stok+2", True)
        ' The same statement can also be queued in Queries and run with ExecuteQueries.
        db.Queries = db.Update("tbbarang")
        db.ExecuteQueries()
        Assert.Equal("B01,Kopi 'Aceh' C:\gudang,13000,25,5", Rows("select * from tbbarang"))
    End Sub

    <Fact>
    Sub ImageIsStoredAsThePicture()
        db.Execute("create or replace table tbgambar (id int, gambar longblob)", True, True, False)
        Dim bmp As New Bitmap(3, 2)
        bmp.SetPixel(0, 0, Color.Red)
        bmp.SetPixel(2, 1, Color.Blue)
        ' {0} and {1} take the arguments in order. The Bitmap is stored as image bytes that load
        ' back with the same size and pixels.
        Assert.True(db.Execute("insert into tbgambar values ({0}, {1})", 7, bmp))
        Dim back As New Bitmap(New IO.MemoryStream(CType(db.GetDatatable("select gambar from tbgambar where id=7").Rows(0)(0), Byte())))
        Assert.Equal(bmp.Size, back.Size)
        Assert.Equal(Color.Red.ToArgb, back.GetPixel(0, 0).ToArgb)
        Assert.Equal(Color.Blue.ToArgb, back.GetPixel(2, 1).ToArgb)
    End Sub

    <Fact>
    Sub NotisGivesNextFreeCode()
        db.Execute("create or replace table tbdatakode (id int)", True, True, False)
        db.Execute("insert into tbdatakode values (1)", True, True, False)
        db.Execute("create or replace table tbjual (nota varchar(9))", True, True, False)
        ' Notis gives NT plus a four-digit number after the highest in use. It yields NT0001, then
        ' NT0002 with nothing inserted, and NT0004 once NT0003 is stored.
        Assert.Equal("NT0001", db.Notis("tbjual", "nota", "NT"))
        Assert.Equal("NT0002", db.Notis("tbjual", "nota", "NT"))
        db.Execute("insert into tbjual values ('NT0003')", True, True, False)
        Assert.Equal("NT0004", db.Notis("tbjual", "nota", "NT"))
        Using d As New Dialogs("OK")                          ' the free-code check fails once, shown
            ' tidak_ada is not a column of tbjual, so the extra condition fails once with a
            ' message, and the result still advances to NT0005.
            Assert.Equal("NT0005", db.Notis("tbjual", "nota", "NT", 4, "tidak_ada=1"))
            Assert.Single(d.Seen)
        End Using
    End Sub

    <Fact>
    Sub CsvExportThenImportGivesSameRows()
        db.Execute("create or replace table tbcsv (kode varchar(9), nama varchar(30), harga double)", True, True, False)
        ' The rows hold double quotes, a semicolon, a null and a backslash, each of which must
        ' survive the CSV round trip.
        db.Execute("insert into tbcsv values ('A1','Teh ""Manis""',1500.5),('A2','Kopi; Susu',null),('A3','C:\data',3)", True, True, False)
        Dim before = Rows("select * from tbcsv")
        Dim file = TempFile(".csv")
        ' The save dialog is answered with the temp path.
        Using New Dialogs(file)
            Assert.True(db.ExportCSV("select * from tbcsv", "tbcsv.csv"))
        End Using
        db.Execute("insert into tbcsv values ('X','lain',1)", True, True, False)
        ' ImportCSV opens the file dialog, then asks whether to replace the data. Yes replaces it,
        ' so the extra X row is gone.
        Using d As New Dialogs(file, "Yes")
            Assert.True(db.ImportCSV("tbcsv"))
            Assert.Equal("Impor Data: Ganti Data ?", d.Seen(1))
        End Using
        Assert.Equal(before, Rows("select * from tbcsv"))
    End Sub

    <Fact>
    Sub ListsDatabasesAndTables()
        db.Execute("create or replace table tbdaftar (id int)", True, True, False)
        Assert.Contains("jp_data", db.GetDatabases.Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
        Assert.Contains("tbdaftar", db.GetTables("jp_data").Cast(Of String))
        Assert.True(db.CheckDatabase("jp_data"))
        Assert.False(db.CheckDatabase("jp_tidak_ada"))
        ' count(*) comes back as a Long, hence 0L.
        Using r = db.ExecuteReader("select count(*) from tbdaftar")
            Assert.True(r.Read)
            Assert.Equal(0L, r(0))
        End Using
    End Sub

    <Fact>
    Sub DuplicatesFoundAndNotFound()
        db.Execute("create or replace table tbdup (kode varchar(9), nama varchar(9))", True, True, False)
        db.Execute("insert into tbdup values ('K1','satu'),('K2','dua')", True, True, False)
        ' CheckDuplicateInsert is True when the value already exists. CheckDuplicateUpdate with
        ' new K2 and old K1 is True because K2 belongs to another row. It is False when the value
        ' is unchanged.
        Assert.True(db.CheckDuplicateInsert("K1", "kode", "tbdup"))
        Assert.False(db.CheckDuplicateInsert("K3", "kode", "tbdup"))
        Assert.True(db.CheckDuplicateUpdate("K2", "K1", "kode", "tbdup"))
        Assert.False(db.CheckDuplicateUpdate("K1", "K1", "kode", "tbdup"))
        ' CheckID gives False when K1 belongs to the row whose nama is satu. K2 belongs to dua, so
        ' it shows the duplicate message naming dua and gives True.
        Assert.False(db.CheckID("tbdup", "kode", "K1", "nama", "satu", "nama"))
        Using d As New Dialogs("OK")
            Assert.True(db.CheckID("tbdup", "kode", "K2", "nama", "satu", "nama"))
            Assert.Equal("Duplikat kode: K2 telah dipakai dua", d.Seen(0))
        End Using
    End Sub

    <Fact>
    Sub KonSQLDropsCommentAndLockLines()
        ' The import goes into jp_impor, which is created first. The file mixes comment lines,
        ' conditional comments and LOCK/UNLOCK lines, none of which may remain after KonSQL.
        db.Database = "jp_impor"
        db.Execute("create database if not exists jp_impor", True, False, False)
        Dim file = TempFile(".sql")
        IO.File.WriteAllText(file, "-- dump" & vbLf & vbLf & "/*!40101 SET NAMES utf8 */;" & vbLf & vbLf & "--" & vbLf & "-- Table" & vbLf & "--" & vbLf & vbLf &
            "DROP TABLE IF EXISTS `a`;" & vbLf & "CREATE TABLE `a` (id int);" & vbLf & vbLf & "--" & vbLf & "-- Dumping data" & vbLf & "--" & vbLf & vbLf &
            "LOCK TABLES `a` WRITE;" & vbLf & "/*!40000 ALTER TABLE `a` DISABLE KEYS */;" & vbLf & "INSERT INTO `a` VALUES (1),(2);" & vbLf &
            "/*!40000 ALTER TABLE `a` ENABLE KEYS */;" & vbLf & "UNLOCK TABLES;" & vbLf & vbLf & "-- Dump completed" & vbLf)
        Dim sql = db.KonSQL(IO.File.ReadAllText(file))
        Assert.DoesNotContain("LOCK", sql)
        Assert.DoesNotContain("--", sql)
        Assert.DoesNotContain("/*", sql)
        ' Importing the file still creates table a and inserts both rows.
        Assert.True(db.ImportDatabase(file))
        Assert.Equal("1|2", Rows("select * from a"))
    End Sub

    ''' <summary>The program's own account on its database, as the caller's JpDatabase holds it.</summary>
    Private Function AppDatabase() As JpDatabase
        ' The account is created for localhost and for any host, so a connection matches either
        ' way.
        For Each host In {"localhost", "%"}
            db.Execute("create user if not exists 'jpapp'@'" & host & "' identified by 'rahasia';grant all on jp_data.* to 'jpapp'@'" & host & "'", True, False, False)
        Next
        ' The start-up's JpServer.GetDir sets these from the shell's %homedrive%.
        JpServer.SystemFolderDir = "C:"
        JpServer.MySqlBinDir = "C:\appjp\db\bin"
        ' A second JpDatabase on the same server port under the app account. ExportDatabase,
        ' Restore and BackUp are called on it.
        Return New JpDatabase With {.Port = TestServer.Port, .UserID = "jpapp", .Password = "rahasia", .Database = "jp_data"}
    End Function

    <Fact>
    Sub ExportThenRestoreDatabase()
        db.Execute("create or replace table tbsimpan (id int, nama varchar(9))", True, True, False)
        db.Execute("insert into tbsimpan values (1,'satu'),(2,'dua')", True, True, False)
        Dim app = AppDatabase()
        Dim file = TempFile(".sql")
        Using New Dialogs(file)
            app.ExportDatabase()
        End Using
        ' The dump file may still be written after ExportDatabase returns. The loop waits up to 10
        ' s (50 × 200 ms) for its closing Dump completed line.
        For i = 1 To 50
            If IO.File.Exists(file) AndAlso IO.File.ReadAllText(file).Contains("Dump completed") Then Exit For
            Threading.Thread.Sleep(200)
        Next
        db.Execute("delete from tbsimpan", True, True, False)
        ' Restore opens the file dialog, then a message box, which is Seen(1).
        Using d As New Dialogs(file, "OK")
            app.Restore()
            Assert.Equal("Impor Database: Database berhasil diimpor", d.Seen(1))
        End Using
        Assert.Equal("1,satu|2,dua", Rows("select * from tbsimpan"))
    End Sub

    <Fact>
    Sub BackUpWritesDumpInDatedFolder()
        db.Execute("create or replace table tbcadang (id int)", True, True, False)
        Dim folder = "c:/BACKUP DATA/jp_uji" ' where Mono puts the program's c:\BACKUP DATA\jp_uji
        If IO.Directory.Exists(folder) Then IO.Directory.Delete(folder, True)
        AppDatabase().BackUp("jp_uji")
        Dim files = {""}
        ' Waits up to 10 s for exactly one finished dump file under the folder.
        For i = 1 To 50
            files = IO.Directory.GetFiles(folder, "*.sql", IO.SearchOption.AllDirectories)
            If files.Length = 1 AndAlso IO.File.ReadAllText(files(0)).Contains("Dump completed") Then Exit For
            Threading.Thread.Sleep(200)
        Next
        Dim file = Assert.Single(files)
        Dim dump = IO.File.ReadAllText(file)
        IO.Directory.Delete(folder, True)
        ' Expects four nested levels under jp_uji: a four-digit folder, a word folder, a
        ' two-digit_word folder, and a file of a four-digit group followed by five two-digit
        ' groups.
        Assert.Matches("jp_uji/\d{4}/\w+/\d\d_\w+/\d{4}(_\d\d){5}\.sql$", file)
        Assert.Contains("CREATE TABLE `tbcadang`", dump)
    End Sub

    <Fact>
    Sub CreateDatabaseGrantsTheAppUser()
        Dim app = AppDatabase()
        Dim keep = JpStartUp.mDatabaseProperty
        ' The app user named in mDatabaseProperty is expected to get rights on the new database.
        ' The app account's create table then proves it. The old property is put back in Finally.
        JpStartUp.mDatabaseProperty = New JpDatabaseProperty With {.UserMysql = "jpapp", .PasswordMysql = "rahasia"}
        db.Execute("drop database if exists jp_baru", True, False, False)
        Try
            Assert.True(db.CreateDatabase("jp_baru"))
        Finally
            JpStartUp.mDatabaseProperty = keep
        End Try
        app.Database = "jp_baru"
        Assert.True(app.Execute("create table tbbaru (id int)", True, True, False))
    End Sub

    <Fact>
    Sub RestoreRefusesFileWithoutMark_ReportsAFailedImport()
        db.Execute("create or replace table tbtolak (id int)", True, True, False)
        Dim file = TempFile(".sql")
        ' The file lacks a leading -- line naming the database, so it is refused with File salah!
        ' and tbtolak stays empty.
        IO.File.WriteAllText(file, "insert into tbtolak values (1);")
        Using d As New Dialogs(file, "OK")
            AppDatabase().Restore("jp_data")
            Assert.StartsWith("Impor Database: File salah!", d.Seen(1))
        End Using
        ' Waits half a second before checking that no row arrived.
        Threading.Thread.Sleep(500)
        Assert.Equal("", Rows("select * from tbtolak"))
        ' With the -- jp_data line present the file gets past that check, but its SQL is broken,
        ' so the import reports failure.
        IO.File.WriteAllText(file, "-- jp_data" & vbLf & "insert into tbtolak values (1;")
        Using d As New Dialogs(file, "OK")
            AppDatabase().Restore("jp_data")
            Assert.Equal("Impor Database: Database gagal diimpor", d.Seen(1))
        End Using
    End Sub

    <Fact>
    Sub ErrorsGiveFalseAndEmptyTable()
        ' A missing table gives an empty DataTable with no columns instead of throwing.
        Assert.Equal(0, db.GetDatatable("select * from tbtidakada", False).Columns.Count)
        db.Password = "salah"
        ' Connect(False) fails without a message. Connect() shows the server's error after
        ' Kesalahan.
        Assert.False(db.Connect(False))
        Using d As New Dialogs("OK")
            Assert.False(db.Connect())
            Assert.Matches("^Kesalahan: .*Access denied", d.Seen(0))
        End Using
    End Sub
End Class
