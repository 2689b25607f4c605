Imports MySql.Data
Imports GalneTor.JpDatabase
Imports GalneTor.JpTools
Imports GalneTor.JpError
Imports GalneTor.JpGenerator
''' <summary>
''' Installs, configures and manages a local MySQL server and the application's databases, using
''' only shared state. InstallServer sets the connection settings of three shared JpDatabase
''' objects, resolves folders with GetDir and starts JpCmd. KillServer then redeploys the server
''' files from embedded resources, and RunServer registers and starts the Windows service and seeds
''' dblisensi. SelectDatabase, CreateDatabase and LoadDatabase open or create a database and apply
''' pending update scripts from ArrDb, mapping display names to physical names through SetDbName and
''' GetDbName. AddInfo shows a progress panel on mParent that later steps remove by its name
''' "pinfo".
''' </summary>
Public Class JpServer
    ''' <summary>
    ''' Connects to the system "mysql" schema as set in InstallServer, which exists before any
    ''' application database does. SelectDatabase, CreateDatabase and HapusDb later repoint it, and
    ''' EksDB runs the update scripts through it.
    ''' </summary>
    Friend Shared db As New JpDatabase
    Friend Shared dbol As New JpDatabase
    Friend Shared dblisensi As New JpDatabase

    Friend Shared UserMysql As String = ">,;gsk;pPG$.4tm5fz90468kf54'f[4f_+f0g5"
    Friend Shared PasswordMysql As String = "g4-kb65m0g53-ik3sPI04,g53-ik309540=g54ef,hy-5k6,5-ka-0k\||lfe"

    Friend Shared FS As MyServices.FileSystemProxy = My.Computer.FileSystem
    ''' <summary>
    ''' Ordered update scripts: running entry i brings the schema to version i+1. It starts empty,
    ''' so LoadDatabase applies nothing until it is filled.
    ''' </summary>
    Friend Shared ArrDb As String() = New String(-1) {}
    Friend Shared MySqlBinDir, PublicDir, SystemFolderDir, TempDir, DesktopDir As String
    ''' <summary>
    ''' Settings for the dbol connection, assigned once in InstallServer.
    ''' </summary>
    Friend Shared svrol, dtbol, usrol, prtol, pas As String
    ''' <summary>
    ''' Form that hosts the progress panel. AddInfo dereferences it, so it must be set before
    ''' AddInfo runs.
    ''' </summary>
    Friend Shared mParent As Form
    Private Shared WithEvents pInfo As Panel
    Friend Shared WithEvents lInfo As New Label

    ''' <summary>
    ''' Resolves the folders through the WScript.Shell COM object. %homedrive% expands to a drive
    ''' such as "C:", giving a MySqlBinDir of "C:\appjp\db\bin". KillServer and RunServer build
    ''' their paths from these values, so this must run first.
    ''' </summary>
    Friend Shared Sub GetDir()
        Dim WshShell As Object = CreateObject("WScript.Shell")
        PublicDir = WshShell.ExpandEnvironmentStrings("%Public%")
        SystemFolderDir = WshShell.ExpandEnvironmentStrings("%homedrive%")
        TempDir = WshShell.ExpandEnvironmentStrings("%temp%")
        DesktopDir = WshShell.SpecialFolders("desktop")

        MySqlBinDir = SystemFolderDir & "\appjp\db\bin"
    End Sub

    ''' <summary>
    ''' Both local connections take the port from JpStartUp.mDatabaseProperty, so they follow
    ''' whatever port the server was configured with.
    ''' </summary>
    Friend Shared Sub InstallServer()
        With db
            .Server = "localhost"
            .Port = JpStartUp.mDatabaseProperty.Port
            .UserID = BacaKode(UserMysql)
            .Password = BacaKode(PasswordMysql)
            .Database = "mysql"
        End With

        With dblisensi
            .Server = "localhost"
            .Port = JpStartUp.mDatabaseProperty.Port
            .UserID = BacaKode(UserMysql)
            .Password = BacaKode(PasswordMysql)
            .Database = "dblisensi"
        End With

        ' The dbol settings are each produced by BacaKode2 from fixed strings, not taken from
        ' JpStartUp.
        svrol = BacaKode2("n50695h\g4-kb65m0fel,04-3lls2fplf[gtells2fplf[gtee=40-5f_+f0g5f5SDFvr3gkso4g-f[4>,;gsk;fvm,Ep)$re23fv$#FK>,;gsk;fvm,Epkd4rr3g3d03f,g53-ik3n50695h\09540=g54%rvrrgFf$305;tg4-kb65m0e=40-5$vev,EdfgU()G.msgg53-ik3fz90468k")
        usrol = BacaKode2("g4h640ikvr-345-ka-0klls2fplf[gtekg4-kh65kg4-kh65lls2fplf[gter2g034g45-ih5\n\|Rggr_rgr|lfeh6=4-54=3>,;gsk;fvm,Epf_+f0g5PytbdevG$.4tm5>,;gsk;fvm,Ep")
        dtbol = BacaKode2("g4h640ikvr-345-ka-0klls2fplf[gtekg4-kh65kg4-kh65lls2fplf[gter2g034g45-ih5\n\|Rggr_rgr|lfeh6=4-54=3>,;gsk;fvm,EpPytbdevG$.4tm5fz90468kf5SDFvr3gkso4g-f[4f_+f0g5")
        prtol = BacaKode2("\|Rggr_rgr|lfe\|Rggr_rgr|lfee-3[sfk]vr-345-ka-0k")
        pas = BacaKode2("glfr>R)$h56=h5===5hBPMS2KL,4f_+f0g5g54j9jp3\s]]a[f4r0,f40z69j4g4-kb65m0fbgbg3-fi-z57\|Rggr_rgr|lfe)U)UF32fdeb.bfFEJ04ufesbgt(Tg")
        With dbol
            .Server = svrol
            .Database = dtbol
            .UserID = usrol
            .Password = pas
            .Port = prtol
        End With
        ' GetDir and JpCmd.CreateCMD run last because KillServer and RunServer depend on the
        ' folders and the command channel they set up.
        GetDir()
        JpCmd.CreateCMD()
    End Sub


    ''' <summary>
    ''' Stops any running process with the configured server name, deletes its service, then lays
    ''' down fresh binaries from the embedded db.cab under %homedrive%\DirName. Each file step
    ''' swallows its own errors, so the later steps still run when an earlier one fails.
    ''' </summary>
    Friend Shared Sub KillServer()
        With JpStartUp.mDatabaseProperty
            ' If(.MysqldName, "") keeps a Nothing name from reaching GetProcessesByName.
            Dim sProcesses As Process() = Process.GetProcessesByName(If(.MysqldName, ""))
            For Each sProcess2Kill In sProcesses
                sProcess2Kill.Kill()
            Next

            ' The flag is raised before the command is written, and the command ends by echoing
            ' ---end---. The loop keeps pumping UI messages until JpCmd clears ProsesCMD, so the
            ' next step waits for the service deletion to finish.
            JpCmd.ProsesCMD = True
            JpCmd.Write("sc delete " & .MysqldName & " && echo ---end---")
            Do While JpCmd.ProsesCMD
                Application.DoEvents()
            Loop

            Try
                ' Only the bin folder is removed; other content under DirName stays in place.
                FS.DeleteDirectory(String.Format("{0}\{1}\bin", SystemFolderDir, .DirName), FileIO.DeleteDirectoryOption.DeleteAllContents)
            Catch ex As Exception

            End Try
            Dim WshShell As Object = CreateObject("WScript.Shell")
            System.IO.File.WriteAllBytes(TempDir & "\" & "db.cab", My.Resources.db)
            ' Window style 0 hides the extraction, and the wait argument True blocks until
            ' extrac32 exits, so the copy below sees the extracted files.
            WshShell.Run(String.Format("extrac32.exe  /y /a /e /l ""{0}\{1}"" ""{2}\db.cab""", TempDir, .DirName, TempDir), 0, True)

            Dim sFolder As String = String.Format("{0}\{1}", TempDir, .DirName)
            Dim dFolder As String = String.Format("{0}\{1}", SystemFolderDir, .DirName)
            Try
                ' With overwrite set to False, any file that already exists raises an exception,
                ' which is swallowed here.
                FS.CopyDirectory(sFolder, dFolder, False)
            Catch ex As Exception

            End Try
            Try
                FS.DeleteFile(TempDir & "\" & "db.cab")
                FS.DeleteDirectory(String.Format("{0}\{1}", TempDir, .DirName), FileIO.DeleteDirectoryOption.DeleteAllContents)
            Catch ex As Exception
            End Try

            Try
                ' The rename makes the executable name match MysqldName, the name that
                ' GetProcessesByName and the service commands use.
                FS.RenameFile(String.Format("{0}\bin\mysqld-jp.exe", dFolder), .MysqldName & ".exe")
            Catch ex As Exception
            End Try


            Try
                ' Every "{0}" in the templates is replaced: by the port in my.ini (for port 3307,
                ' each "{0}" becomes 3307) and by the service name in the two batch files.
                System.IO.File.WriteAllText(String.Format("{0}\bin\my.ini", dFolder), Replace(My.Resources.my, "{0}", .Port))
                System.IO.File.WriteAllText(String.Format("{0}\bin\install.bat", dFolder), Replace(My.Resources.install, "{0}", .MysqldName))
                System.IO.File.WriteAllText(String.Format("{0}\bin\remove.bat", dFolder), Replace(My.Resources.remove, "{0}", .MysqldName))
            Catch ex As Exception
            End Try
        End With
    End Sub

    ''' <summary>
    ''' The commands are chained with &amp;&amp;, so each runs only if the previous one succeeded. A
    ''' SystemFolderDir of "C:" is issued first to switch drive, then the cd, then the service
    ''' install with --defaults-file pointing at my.ini, and finally net start.
    ''' </summary>
    Friend Shared Sub RunServer()
        With JpStartUp.mDatabaseProperty
            JpCmd.ProsesCMD = True
            JpCmd.Write(String.Format("{0} && cd ""{0}\" & .DirName & "\bin"" && " & .MysqldName & " --install """ & .MysqldName & """ --defaults-file={0}\" & .DirName & "\bin\my.ini && net start " & .MysqldName & " && echo ---end---", SystemFolderDir))

            Do While JpCmd.ProsesCMD
                Application.DoEvents()
            Loop
        End With

        ' ON DUPLICATE KEY UPDATE id=id leaves an existing row untouched, so the install date is
        ' recorded only on the first run.
        db.Execute("create database if not exists dblisensi;" & _
                   "use dblisensi;" & _
                   "create table if not exists tblisensi(id int,tanggal_install date,primary key(id));" & _
                    "insert into tblisensi " & _
                    "values(1,CURDATE()) ON DUPLICATE key update id=id;", True, False, False, Nothing)
    End Sub

    ''' <summary>
    ''' Builds the physical name. With IdAplikasi "APP", Versi "2" and the name "toko baru", it
    ''' returns "APP_2_dbutama_toko_baru". It returns Nothing when InstallDb is off.
    ''' </summary>
    Friend Shared Function SetDbName(dbname As Object) As String
        If Not JpStartUp.InstallDb Then Return Nothing
        Return JpStartUp.InfoApp.IdAplikasi & "_" & JpStartUp.InfoApp.Versi & "_dbutama_" & Replace(dbname, " ", "_", , , CompareMethod.Text)
    End Function
    ''' <summary>
    ''' Reverses SetDbName. The bare prefix "APP_2_dbutama" (compared case-insensitively) becomes
    ''' "default db". Otherwise the prefix is stripped and underscores become spaces, so
    ''' "APP_2_dbutama_toko_baru" yields "toko baru".
    ''' </summary>
    Friend Shared Function GetDbName(dbname As String) As String
        If Not JpStartUp.InstallDb Then Return Nothing
        If UCase(dbname) = UCase(JpStartUp.InfoApp.IdAplikasi & "_" & JpStartUp.InfoApp.Versi & "_dbutama") Then
            dbname = "default db"
        Else
            dbname = Replace(Replace(dbname, JpStartUp.InfoApp.IdAplikasi & "_" & JpStartUp.InfoApp.Versi & "_dbutama_", "", , , CompareMethod.Text), "_", " ")
        End If
        Return dbname
    End Function

    ''' <summary>
    ''' Clears Database so the connection opens without a schema, then lists the schemas containing
    ''' the application prefix. Each name is rewritten in place to its display form. Returns Nothing
    ''' when the connection is not open.
    ''' </summary>
    Public Shared Function ShowDatabases(database As JpDatabase, Optional ComboBox As ComboBox = Nothing) As DataTable
        With database
            If Not JpStartUp.InstallDb Then Return Nothing
            .Database = ""
            .Connect(True)
            If .Connection.State = ConnectionState.Open Then
                Dim Query As String = "SHOW DATABASES WHERE `Database` LIKE '%" & JpStartUp.InfoApp.IdAplikasi & "_" & JpStartUp.InfoApp.Versi & "_DBUTAMA%'"
                Dim idtbl As DataTable = .GetDatatable(Query, True)

                For i As Integer = 0 To idtbl.Rows.Count - 1
                    idtbl.Rows(i)(0) = GetDbName(idtbl.Rows(i)(0))
                Next

                If ComboBox IsNot Nothing Then
                    ComboBox.DataSource = idtbl
                    ComboBox.DisplayMember = "database"
                    ComboBox.Text = JpSetting.Settings("database")
                End If

                Return idtbl
            End If
        End With

        Return Nothing
    End Function

    ''' <summary>
    ''' dbName must already be the physical name. The database argument is dereferenced below, so
    ''' callers must pass it despite the Optional default.
    ''' </summary>
    Friend Shared Sub CreateDatabase(Optional dbName As String = "", Optional Prompt As Boolean = False, Optional database As JpDatabase = Nothing)
        If Not JpStartUp.InstallDb Then Return
        lInfo.Text = "Sedang membuat database . . ."
        Application.DoEvents()
        Application.UseWaitCursor = True
        db.CreateDatabase(dbName)

        ' The dbutama script marks every place for the schema name with "$$$$$".
        Dim Qr As String = Replace(My.Resources.dbutama, "$$$$$", dbName)
        db.Execute(Qr, True, False, True, Nothing)
        db.Database = dbName
        database.Database = dbName
        LoadDatabase(database)
        Application.UseWaitCursor = False
        If Prompt Then MsgBox("Database berhasil dibuat", MsgBoxStyle.Information, "Buat Database")
    End Sub


    ''' <summary>
    ''' Reads tbaplikasi only when its stored versi is below ArrDb.Count, then applies the scripts
    ''' from that version upward. For example, with versi 2 and five scripts, it runs ArrDb(2) to
    ''' ArrDb(4), and versi becomes 3, 4 and then 5.
    ''' </summary>
    Friend Shared Sub LoadDatabase(database As JpDatabase)
        If Not JpStartUp.InstallDb Then Return
        Try
            With database
                .Reader = .ExecuteReader("select * from tbaplikasi where versi<" & ArrDb.Count, True, True, True)
                If .Reader.HasRows And ArrDb.Count > 0 Then
                    .Reader.Read()
                    Application.DoEvents()

                    For i = .Reader(0) To ArrDb.Count - 1
                        lInfo.Text = "Sedang mengupdate database " & i + 1 & "/" & ArrDb.Count
                        Application.DoEvents()

                        ' bEksDb, set by EksDB, is read right after this call. On failure the loop
                        ' stops with versi left at the last successful script, so the next load
                        ' resumes from there.
                        RunInBackground(AddressOf EksDB, ArrDb(i))
                        If bEksDB Then
                            .Execute("update tbaplikasi set versi=" & i + 1, True, True, True, Nothing)
                        Else
                            Exit For
                        End If
                    Next
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' Level setup errors are ignored so the progress panel is still removed.
        Try
            JpLevel.dblevel = database
            JpLevel.InstallLevel()
        Catch
        End Try
        Try
            If mParent IsNot Nothing Then
                mParent.Controls.Remove(mParent.Controls("pinfo"))
                mParent.Enabled = True
                Application.DoEvents()
            End If
        Catch
        End Try
        ' Stores the display name of db's current schema, not of the database argument.
        JpSetting.Settings("database") = GetDbName(db.Database)
    End Sub
    ''' <summary>
    ''' Checks the selection, asks for confirmation and a password through frmInputPassword, then
    ''' shows progress and calls HapusDb.
    ''' </summary>
    Shared Sub DeleteDb(database As JpDatabase, ComboBox As ComboBox, Optional parent As Form = Nothing)
        If Not JpStartUp.InstallDb Then Return
        If ComboBox.SelectedIndex < 0 Then
            MsgBox("Harap pilih database yang akan dihapus!", MsgBoxStyle.Exclamation, "Hapus Database")
            ComboBox.Focus()
            Exit Sub
        End If

        If MsgBox("Hapus " + ComboBox.Text & " ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Hapus Database") = MsgBoxResult.No Then Exit Sub


        ' The target is set to the physical name before the password form receives the connection.
        database.Database = SetDbName(ComboBox.Text)
        If Not ShowWait(New frmInputPassword(database), parent) Then Exit Sub
        mParent = parent

        Try
            AddInfo("Sedang menghapus database " & ComboBox.Text)
        Catch
        End Try

        HapusDb(database, ComboBox)

        Try
            If mParent IsNot Nothing Then
                mParent.Controls.Remove(mParent.Controls("pinfo"))
                mParent.Enabled = True
                Application.DoEvents()
            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Combobox is read for the progress text before the null check further down, so callers must
    ''' supply it.
    ''' </summary>
    Friend Shared Sub HapusDb(database As JpDatabase, Optional Combobox As ComboBox = Nothing)
        If Not JpStartUp.InstallDb Then Return
        MsgBox("Silahkan ekspor database terlebih dahulu!", MsgBoxStyle.Information, "Hapus Database")

        lInfo.Text = "Sedang mengekspor database " & Combobox.Text & ". . ."
        Application.DoEvents()
        ' The export runs first, and the six-second pause follows it before the drop.
        database.ExportDatabase()
        System.Threading.Thread.Sleep(6000)
        lInfo.Text = "Sedang menghapus database " & Combobox.Text & ". . ."
        Application.DoEvents()
        ' Doubling each backtick keeps the name a single quoted identifier.
        database.Execute("drop database `" & Replace(database.Database, "`", "``") & "`", True, False, True, Nothing)
        db.Database = ""
        If Combobox IsNot Nothing Then ShowDatabases(database, Combobox)
        MsgBox("Database berhasil dihapus!", MsgBoxStyle.Information, "Hapus Database")
    End Sub

    ''' <summary>
    ''' Turns a display name into a physical name, loads the database if it exists and otherwise
    ''' creates it.
    ''' </summary>
    Shared Sub SelectDatabase(dbname As String, database As JpDatabase, Optional Parent As Form = Nothing)
        If Not JpStartUp.InstallDb Then Return
        If dbname = "" Then Return
        mParent = Parent

        If mParent IsNot Nothing Then
            mParent.Enabled = False
            AddInfo("Sedang membuat database " & GetDbName(dbname) & " . . .")
        End If
        dbname = JpStartUp.InfoApp.IdAplikasi & "_" & JpStartUp.InfoApp.Versi & "_dbutama_" & Replace(dbname, " ", "_", , , CompareMethod.Text)
        If database.CheckDatabase(dbname, False) Or UCase(dbname) = UCase(" default db") Then
            database.Database = dbname
            db.Database = dbname
            LoadDatabase(database)
        Else
            CreateDatabase(dbname, False, database)
        End If
    End Sub

    ''' <summary>
    ''' Creates a new label and panel on every call and reassigns the shared lInfo, so later
    ''' progress text goes to the newest panel. The name "pinfo" is what the removal code looks up.
    ''' </summary>
    Friend Shared Sub AddInfo(Pesan As String)
        lInfo = New Label
        pInfo = New Panel

        mParent.Controls.Add(pInfo)
        Application.DoEvents()
        With lInfo
            .Dock = DockStyle.Fill
            .Font = New Font("Microsoft Sans Serif", 10.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            .ForeColor = Color.Gray
            .Location = New Point(0, 0)
            .Name = "linfo"
            .Size = New Size(300, 31)
            .TabIndex = 77
            .Tag = Pesan
            .Text = Pesan
            .TextAlign = ContentAlignment.MiddleCenter
        End With
        With pInfo
            .BackColor = Color.White
            .BorderStyle = BorderStyle.FixedSingle
            .Controls.Add(lInfo)
            .ForeColor = Color.White
            ' This position is overridden below. For an 800×600 form, the panel centers at (250,
            ' 285).
            .Location = New Point(mParent.Width + .Width, 130)
            .Name = "pinfo"
            .Size = New Size(300, 33)
            .TabIndex = 90
            .Location = New Point((mParent.Width / 2) - (.Width / 2), (mParent.Height / 2) - 15)
            .Visible = True
            .BringToFront()
        End With
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Result of the most recent EksDB call.
    ''' </summary>
    Friend Shared bEksDb As Boolean
    Friend Shared Sub EksDB(query As String)
        bEksDb = db.Execute(query, True, True, True, Nothing)
    End Sub

    ''' <summary>
    ''' Targets the saved database, checks that both fields are filled, then loads the active admin
    ''' row joined to its level. BINARY makes the username match case-sensitive, and EscapeString
    ''' quotes the typed text. The stored password is compared with TulisKode2 of the typed one. On
    ''' success, the session details go to JpLog and the status bar.
    ''' </summary>
    Shared Function SubmitAdmin(Username As TextBox, Password As TextBox, database As JpDatabase) As Boolean
        If Not JpStartUp.InstallDb Then Return False
        database.Database = SetDbName(JpSetting.Settings("database"))
        If Username.Text.Trim.Length = 0 Then
            MsgBox("Harap isi username", MsgBoxStyle.Exclamation, "Data Kurang Lengkap")
            Username.Focus()
            Return False
        End If
        If Password.Text.Trim.Length = 0 Then
            MsgBox("Harap isi password", MsgBoxStyle.Exclamation, "Data Kurang Lengkap")
            Password.Focus()
            Return False
        End If

        Dim tblu As DataTable = database.GetDatatable("SELECT * FROM tbadmin,_tblevel " & _
        " WHERE BINARY(username)='" & MySqlClient.MySqlHelper.EscapeString(Username.Text) & "' AND tbadmin.`level`=_tblevel.nama_level AND status=1", True)
        If tblu.Rows.Count = 0 Then
            MsgBox("Username salah", MsgBoxStyle.Exclamation, "Gagal Masuk")
            Username.Clear()
            Username.Focus()
            Return False
        End If
        If tblu.Rows(0)("password") = TulisKode2(Password.Text) Then
            InfoStatusBar.lServer.Text = String.Format("server : {0}  db : {1}", JpSetting.Settings("server").ToLower, JpSetting.Settings("database").ToLower)
            JpLog.Log("username") = Username.Text
            JpLog.Log("level") = tblu.Rows(0)("level")
            JpLog.Log("level_index") = tblu.Rows(0)("level_index")
            JpLog.Log("password") = tblu.Rows(0)("password")
            JpLog.Log("login_time") = Format(TimeOfDay, "HH:mm:ss")
            Return True
        Else
            MsgBox("Password Salah", MsgBoxStyle.Exclamation, "Gagal Masuk")
            Password.Clear()
            Password.Focus()
            Return False
        End If
    End Function

End Class
