Imports System.Diagnostics
Imports MySql.Data.MySqlClient
Imports System.Globalization
Imports System.Text
Imports System.Drawing
''' <summary>
''' Wraps a single MySqlConnection that every query method rebuilds through Connect. It offers an
''' insert and update builder (Add/Edit, Items, Update), plain and parameterised execution, reader
''' and DataTable queries, and code generation. It also runs mysqldump and mysql through a hidden
''' cmd.exe for dump, backup and restore.
''' </summary>
Public Class JpDatabase
    ''' <summary>
    ''' Connection settings read by Connect, ExportDatabase, BackUp and Restore. Database is put in
    ''' front of commands as a "use" statement by GetDatatable, Execute and ExecuteReader, and
    ''' GetTables overwrites it.
    ''' </summary>
    Public Server As String = "localhost"
    Public Database As String = "mysql"
    Public Port As String = "3306"
    Public Password As String = ""
    Public UserID As String = "root"


    ''' <summary>
    ''' Connect replaces this object on every call after closing the old one, so a reader still open
    ''' on the previous connection stops being usable after any later query call.
    ''' </summary>
    Public Connection As New MySqlConnection 'Connection dari MySQL
    Private DataAdapter As New MySqlDataAdapter 'Adapter 
    ''' <summary>
    ''' Set only after a successful Connect. The local variable of the same name in Connect hides
    ''' it, which is why that method writes Me.ConnectionString.
    ''' </summary>
    Private ConnectionString As String 'Connection String terakhir 
    'Edit Properties
    Private ReadOnly ItemColumns As New List(Of String)
    ''' <summary>
    ''' ItemColumns and ItemValues are parallel: entry i of one pairs with entry i of the other in
    ''' Update. ItemObject holds the objects whose "{n}" placeholders the Object overload of Items
    ''' writes into ItemValues; Execute binds them and then clears this list.
    ''' </summary>
    Private ReadOnly ItemValues As New List(Of String)
    Private ReadOnly ItemObject As New List(Of Object)

    ''' <summary>
    ''' Decides in Update whether the collected items become an INSERT (True, set by Add) or an
    ''' UPDATE (False, set by Edit).
    ''' </summary>
    Private AddNew As Boolean = True 'Status TambahBaru\EditData , Apakah status saat ini menambah data baru atau sedang melakukan editing ? 
    Private EditQuery As String 'Default Query Untuk Edit()\Query yang digunakan untuk proses editing data

    ''' <summary>
    ''' Replaced only when GetDatatable fills successfully; a failed query leaves the previous table
    ''' here.
    ''' </summary>
    Public ActiveTable As DataTable 'Semua Data di table terakhir , Table yang terbentuk oleh Last Query
    ''' <summary>
    ''' Shared by ExecuteReader, CheckDatabase, Notis, CheckID and the duplicate checks, so each of
    ''' them overwrites whatever reader a caller got earlier.
    ''' </summary>
    Public Reader As MySqlDataReader 'Terisi oleh data yang dikirim oleh Server MysQL , Sesaat aktif ketika hasil dari querynya ExecuteReader

    ''' <summary>
    ''' Callers append the strings returned by Update here; ExecuteQueries sends the whole text as
    ''' one command and does not clear it.
    ''' </summary>
    Public Queries As String 'Kumpulan String Query , hasil generate SQL oleh function Update  

    Private ReadOnly PathDump As String = IO.Path.GetDirectoryName(Application.ExecutablePath)
    ''' <summary>
    ''' Drive root with the backslash removed, for example "C:\" becomes "C:", so it can be typed as
    ''' a drive-switch command in cmd.
    ''' </summary>
    Private ReadOnly PathDrive As String = Replace(IO.Path.GetPathRoot(Application.ExecutablePath), "\", "")
    'Jika Properti Proses sudah True berarti Import \ Restore sudah selesai
    Public Proses As Boolean = True

    Private RootConnection As MySqlConnection

    ''' <summary>
    ''' Opens its own connection with the credentials JpGenerator.BacaKode returns for
    ''' JpServer.UserMysql and JpServer.PasswordMysql. In one batch it creates the schema if
    ''' missing, grants all rights to JpStartUp.mDatabaseProperty.UserMysql for both 'localhost' and
    ''' '%', then flushes privileges. Any failure is shown in a message box and gives False.
    ''' </summary>
    Public Function CreateDatabase(ByVal NamaDatabase As String) As Boolean
        ' Any exception here, including RootConnection being Nothing, is swallowed so the create
        ' step below still runs.
        Try
            'Test Access to root
            If RootConnection.State = ConnectionState.Open Then RootConnection.Close()
        Catch ex As Exception
            'BYPASS
            'Not connected
        End Try
        Try
            'RESET CONNECTION
            Dim Configstr As String = New MySqlConnectionStringBuilder("Allow User Variables=True") With {
                .Server = Server, .UserID = JpGenerator.BacaKode(JpServer.UserMysql),
                .Password = JpGenerator.BacaKode(JpServer.PasswordMysql), .Port = Port}.ConnectionString

            Using c As New MySqlConnection(Configstr)
                c.Open()
                Dim cmd As MySqlCommand = c.CreateCommand
                ' {0} is the database name in all three statements and {1} is the grantee, so one
                ' command string carries the create, both grants and the flush.
                cmd.CommandText = String.Format("create database if not exists `{0}`;GRANT ALL ON {0}.* TO '{1}'@'localhost';GRANT ALL ON {0}.* TO '{1}'@'%';FLUSH PRIVILEGES", NamaDatabase, JpStartUp.mDatabaseProperty.UserMysql)
                cmd.ExecuteNonQuery()
                cmd = Nothing
            End Using
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Always builds a fresh connection from the current Server, UserID, Password and Port fields,
    ''' so changing a field takes effect on the next query. Every query method calls this first.
    ''' Prompt only controls whether an open failure is shown; the result is False either way.
    ''' </summary>
    Public Function Connect(Optional ByVal Prompt As Boolean = True) As Boolean
        Dim ConnectionString As String
        ConnectionString = New MySqlConnectionStringBuilder("Allow User Variables=True") With {
            .Server = Server, .UserID = UserID, .Password = Password, .Port = Port}.ConnectionString

        Try
            ' If closing the old connection throws, the method gives up without opening a new one.
            If Connection.State = ConnectionState.Open Then Connection.Close()
        Catch ex As Exception
            Return False
        End Try
        Connection = New MySqlConnection(ConnectionString)
        Try
            Connection.Open()
        Catch ex As Exception 'Global error Handler
            If Prompt Then MsgBox(ex.Message, MsgBoxStyle.Information, "Kesalahan")
            Return False
        End Try
        Me.ConnectionString = Connection.ConnectionString
        ' True for any state other than Closed, so a connection still in Connecting or Open counts
        ' as success.
        Return Connection.State <> ConnectionState.Closed
    End Function
    Public Function GetDatabases() As DataTable
        Return GetDatatable("SHOW DATABASES;")
    End Function
    Public Function CheckDatabase(ByVal dbName As String, Optional ByVal Adv As Boolean = False) As Boolean
        If Connect(False) = False Then Return False
        If Connection.State = ConnectionState.Closed Then
            Return False
        End If
        Dim Cmd As New MySqlCommand("select schema_name from information_schema.schemata where schema_name like " & If(Adv, dbName, "@dbName") & ";", Connection)
        If Adv = False Then Cmd.Parameters.AddWithValue("@dbName", dbName)
        Try
            Reader = Cmd.ExecuteReader
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Kesalahan")
            Return False
        End Try
        Return Reader.HasRows
    End Function

    ''' <summary>
    ''' Also sets Database to db, so later queries of this object run against that schema. On a
    ''' query error the message is shown and the collection returned holds whatever names were read
    ''' before the error, possibly none.
    ''' </summary>
    Public Function GetTables(ByVal db As String) As Collection
        Connect()
        Me.Database = db
        ' "use" returns no result set, so the reader's first result is SHOW TABLES and column 0 is
        ' the table name.
        Dim q As String = "use " & db & ";SHOW TABLES;"
        Dim cmd As New MySqlCommand(q, Connection)
        Dim c As New Collection
        Try
            Dim rd As MySqlDataReader = cmd.ExecuteReader()
            While rd.Read
                c.Add(rd(0).ToString)
            End While
            rd.Close()
            rd.Dispose()
            cmd.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Kesalahan")
        End Try
        Return c
    End Function

    ''' <summary>
    ''' Returns an empty DataTable instead of Nothing on failure, so callers can read Rows without a
    ''' null check. The result of Connect is ignored; a failed connection makes Fill throw and lands
    ''' in the Catch.
    ''' </summary>
    Public Function GetDatatable(ByVal Query As String, Optional ByVal Prompt As Boolean = True) As DataTable
        'Generate DataTable  oleh MySQL Server
        'GetDataTable("Select * From Table")

        Connect(Prompt)
        ' For example, Database "toko" and Query "select 1" become "use toko;select 1;". When
        ' Database is empty the query is sent unchanged.
        If Database <> "" Then Query = "use " & Database & ";" & Query & ";"
        DataAdapter = New MySqlDataAdapter(Query, Connection)
        Dim TmpTable As New DataSet
        Try
            DataAdapter.Fill(TmpTable)
            ' Tables(0) is the first result set the batch produced; "use" adds none, so this is
            ' the caller's query.
            ActiveTable = TmpTable.Tables(0)
            Return ActiveTable
        Catch ex As Exception
            If Prompt Then MsgBox(ex.Message, MsgBoxStyle.Information, "Kesalahan")
            Return New DataTable
        End Try
    End Function

    ''' <summary>
    ''' Starts an insert session. All three item lists are cleared so values from an earlier
    ''' statement cannot leak into this one.
    ''' </summary>
    Public Sub Add()
        'Memulai tambah data baru
        AddNew = True
        ItemColumns.Clear()
        ItemValues.Clear()
        ItemObject.Clear()
    End Sub
    Public Sub Edit(Optional Query As String = "")
        'Memulai Modifikasi data
        'Query SET Otomatis Ditambahkan \Query Where Opsional
        AddNew = False
        ' Edit("id=5") stores " WHERE id=5". Edit() stores an empty string, so the UPDATE built
        ' later has no WHERE and applies to every row.
        If Query <> "" Then Query = " WHERE " & Query
        EditQuery = Query
        ItemColumns.Clear()
        ItemValues.Clear()
        ItemObject.Clear()
    End Sub
    ''' <summary>
    ''' Value is Object, so Contains and Replace are late-bound. They work for a String; for other
    ''' types such as numbers or a Bitmap the call throws, the Catch skips it, and the value is kept
    ''' as is. The value is never quoted: it becomes a placeholder that Execute binds as a
    ''' parameter.
    ''' </summary>
    Public Sub Items(ByVal ColumnName As String, ByVal Value As Object)
        'Menyusun Item-item Column untuk query
        'Digunakan setelah Properti Add() & Edit()
        ItemColumns.Add("`" & ColumnName & "`")
        Try
            ' "1,5" has a numeric form without the comma, so it becomes "1.5". "2,5*3" contains an
            ' operator, so it becomes "2.5*3".
            If Value.Contains(",") Then
                If IsNumeric(Value.Replace(",", "")) Then
                    Value = Replace(Value, ",", ".")
                End If
                If Value.Contains("+") Or Value.Contains("-") Or Value.Contains("*") Or Value.Contains("/") Then
                    Value = Replace(Value, ",", ".")
                End If
            End If
        Catch ex As Exception
            'BYPASS
        End Try
        ' The placeholder number is ItemObject.Count before the add, so the first object is "{0}".
        ' Items added with the String overload add nothing to ItemObject, so mixing both overloads
        ' keeps this numbering in step with the objects.
        ItemValues.Add("{" & ItemObject.Count & "}")
        ItemObject.Add(Value)
    End Sub
    ''' <summary>
    ''' With Advanced False the value is turned into a quoted SQL literal. With Advanced True it is
    ''' inserted raw, so the caller can pass expressions such as a function call or column
    ''' arithmetic.
    ''' </summary>
    Public Sub Items(ByVal ColumnName As String, ByVal Value As String, Optional ByVal Advanced As Boolean = False)
        'Menyusun Item-item Column untuk query
        'Digunakan setelah Properti Add() & Edit()

        ItemColumns.Add("`" & ColumnName & "`")
        'If Contains in value equals (,) like currency or nominal, convert to (.)
        If Value.Contains(",") Then
            ' "12,5" becomes "12.5" because "125" is numeric. "a,b" is left alone.
            If IsNumeric(Value.Replace(",", "")) Then
                Value = Replace(Value, ",", ".")
            End If
        End If
        If Advanced = False Then
            ' Single quotes are doubled before quoting, so O'Neil becomes 'O''Neil'.
            Value = "'" & Replace(Value, "'", "''") & "'"
        Else
            If Value.Contains(",") Then
                If Value.Contains("+") Or Value.Contains("-") Or Value.Contains("*") Or Value.Contains("/") Then
                    Value = Replace(Value, ",", ".")
                End If
            End If
        End If
        ItemValues.Add(Value)
    End Sub
    ''' <summary>
    ''' Doubles every single quote and backslash, so a'b\c becomes a''b\\c. ExportCSV and the CSV
    ''' imports use it to put a file path inside a quoted SQL literal.
    ''' </summary>
    Public Function CheckString(ByVal Value As String) As String
        'Proteksi ketika memasukan string ke database MySql
        Dim Del() As String = {"'", "\"}
        For Each D In Del
            Value = Replace(Value, D, D & D, , , CompareMethod.Text)
        Next
        Return Value
    End Function
    ''' <summary>
    ''' Only builds SQL text from the current item lists; nothing is executed, and the lists are not
    ''' cleared. Example: after Add, Items("nama","Budi") and Items("umur","20"), Update("t") gives
    ''' INSERT INTO `t` (`nama`,`umur`) VALUES ('Budi','20'); followed by blank lines. The trailing
    ''' line breaks keep statements appended to Queries apart.
    ''' </summary>
    Public Function Update(ByVal TableName As String, Optional adv As Boolean = False) As String
        Dim Columns As String = "", _
            Values As String = ""
        For i As Integer = 0 To ItemColumns.Count - 1
            If AddNew = True Then 'Insert Table
                ' The first item is detected by the text still being empty, so no leading comma is
                ' written.
                If Columns = "" Then
                    Columns = ItemColumns(i)
                    Values = ItemValues(i)
                Else
                    Columns &= "," & ItemColumns(i)
                    Values &= "," & ItemValues(i)
                End If
            Else 'Update Table
                If Values = "" Then
                    Values = ItemColumns(i) & "=" & ItemValues(i)
                Else
                    Values &= "," & ItemColumns(i) & "=" & ItemValues(i)
                End If
            End If
        Next
        ' adv True always yields an INSERT without the trailing blank lines, whatever Add or Edit
        ' chose.
        If adv = True Then
            Return "INSERT INTO `" & TableName & "` (" & Columns & ") VALUES (" & Values & ");"
        Else
            If AddNew = True Then
                Return "INSERT INTO `" & TableName & "` (" & Columns & ") VALUES (" & Values & ");" & vbCrLf & vbCrLf
            Else
                ' Produces `table` SET `a`=x,`b`=y followed by the WHERE stored by Edit.
                Return "UPDATE `" & TableName & "` SET " & Values & " " & EditQuery & " ;" & vbNewLine & vbCrLf
            End If
        End If
    End Function
    ''' <summary>
    ''' A non-empty condition gets "where" put in front. An empty one deletes every row of the
    ''' table.
    ''' </summary>
    Public Sub Delete(ByVal TableName As String, Optional Query As String = "")
        If Query <> "" Then
            Query = "where " & Query
        End If
        ' Execute is called with setDB True, so a second "use" is added in front of this one.
        Execute("use " & Database & ";DELETE FROM " & TableName & " " & Query & " ;", True, True, True)
    End Sub
    Public Function Execute(ByVal query As String, ByVal ParamArray contentParam As Object()) As Object
        Return Execute(query, True, True, True, contentParam)
    End Function
    ''' <summary>
    ''' Runs a statement with no result rows and returns True on success. Before sending, it may
    ''' refuse the write based on the JpLisensi state. It fills parameters either from paramObject
    ''' or from values queued by Items, doubles backslashes when CheckStr is set, and adds "use
    ''' Database" when setDB is set.
    ''' </summary>
    Public Function Execute(ByVal CommandText As String, Optional CheckStr As Boolean = True, Optional ByVal setDB As Boolean = True, Optional ByVal Prompt As Boolean = True, Optional paramObject() As Object = Nothing) As Boolean
        'Menjalankan Query dengan tidak Mengembalikan hasil Data
        If JpStartUp.pStartUp IsNot Nothing Then
            If JpStartUp.InstallDb = True Then
                ' The trial check runs only when both UserID and Password differ from the decoded
                ' JpServer credentials.
                If UserID <> JpGenerator.BacaKode(JpServer.UserMysql) And Password <> JpGenerator.BacaKode(JpServer.PasswordMysql) Then
                    With JpLisensi.Lisensi
                        If .isLisenced = False Then
                            With JpLisensi.Lisensi
                                'INI MASIH TRIAL MENJAWAB APAKAH SUDAH HABIS MASA TRIAL-NYA ? 

                                If .MasaAktif - .SisaTrial >= .MasaAktif Then 'the Trial Expired

                                    If Prompt Then MsgBox("Data gagal disimpan, silahkan lakukan aktifasi produk! ", MsgBoxStyle.Exclamation, "Masa trial sudah habis")
                                    Return False
                                End If

                                'INI SISA TRIAL > 0 (MASIH TRIAL) MENJAWAB APAKAH TERJADI DETEKSI KECURANGAN PENGUBAHAN TANGGAL

                                If .SisaTrial - .MasaAktif > 0 Then
                                    If Prompt Then MsgBox("Data gagal disimpan, silahkan lakukan aktifasi produk! ", MsgBoxStyle.Exclamation, "Tanggal dimundurkan terdeteksi")

                                    Return False
                                End If
                            End With
                        End If
                    End With
                End If
            End If
        End If

        ' Without explicit parameters, the objects queued by Items are taken and the queue is
        ' cleared. This happens even if the statement later fails, so the queued values are used
        ' by one statement only.
        If paramObject Is Nothing And ItemObject.Count > 0 Then
            paramObject = ItemObject.ToArray
            ItemObject.Clear()
        End If
        Connect(Prompt)
        Dim c As MySqlCommand
        ' Every backslash in the whole text is doubled, including inside literals, so C:\a is sent
        ' as C:\\a and MySQL reads it back as C:\a. Callers that already escaped the text pass
        ' False.
        If CheckStr = True Then CommandText = Replace(CommandText, "\", "\\", , , CompareMethod.Text)
        If Connection.State = ConnectionState.Closed Then
            Return False
        End If

        If setDB = True Then
            CommandText = "use " & Database & ";" & CommandText
        End If

        c = New MySqlCommand
        Try
            With c
                .Connection = Connection

                Dim idx As New List(Of String)
                ' String.Format turns {i} into @parami. For example "values ({0},{1})" becomes
                ' "values (@param0,@param1)". Any other brace in the SQL text must be doubled,
                ' otherwise Format throws and the Catch returns False.
                If paramObject IsNot Nothing Then
                    For i As Integer = 0 To paramObject.Length - 1
                        idx.Add("@param" & i)
                        ' A Bitmap is stored as the byte array from JpTools.imgToArray. Every
                        ' other value, including Nothing, is bound as it is.
                        Select Case paramObject(i)?.GetType
                            Case GetType(Bitmap)
                                .Parameters.AddWithValue("@param" & i, JpTools.imgToArray(paramObject(i)))
                            Case Else
                                .Parameters.AddWithValue("@param" & i, paramObject(i))
                        End Select
                    Next
                    CommandText = String.Format(CommandText, idx.ToArray)
                End If
                .CommandText = CommandText
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
            Try
                ' The message shows the full command text after parameter and "use" substitution.
                If Prompt Then MsgBox(ex.Message & vbCrLf & vbCrLf & CommandText, MsgBoxStyle.Information, "Kesalahan")
                Return False
            Catch e As MySqlException
                Return False
            End Try
        End Try
        c.Dispose()
        Return True
    End Function
    ''' <summary>
    ''' Returns the open reader and also stores it in Reader. The reader lives only until the next
    ''' call that goes through Connect, which closes its connection, so callers must read it before
    ''' running another query. Gives Nothing when the connection is closed or the command fails.
    ''' </summary>
    Public Function ExecuteReader(ByVal CommandText As String, Optional CheckStr As Boolean = True, Optional ByVal Prompt As Boolean = True, Optional setDB As Boolean = True) As MySql.Data.MySqlClient.MySqlDataReader
        'Menjalankan SQl Biasa yang Menghasilkan DataRow
        Connect(Prompt)
        If CheckStr = True Then CommandText = Replace(CommandText, "\", "\\", , , CompareMethod.Text)

        If Connection.State = ConnectionState.Closed Then
            Return Nothing
        End If

        If setDB = True Then
            CommandText = "use " & Database & ";" & CommandText
        End If

        Dim c As New MySqlCommand(CommandText & ";", Connection)
        Try
            Reader = c.ExecuteReader
            Return Reader
        Catch ex As Exception
            If Prompt Then MsgBox(ex.Message, MsgBoxStyle.Information, "Kesalahan")
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Sends all of Queries as one command with the default options, so backslashes are doubled,
    ''' "use" is added, and any values queued by Items are bound.
    ''' </summary>
    Public Sub ExecuteQueries()
        'Eksekusi group of Query untuk memastikan semuanya sukses tertulis di database
        Execute(Queries, , , , Nothing)
    End Sub
    ''' <summary>
    ''' Adds an INTO OUTFILE clause to the SELECT. Rows are written with fields quoted by ",
    ''' separated by ;, and lines ending in CRLF. Returns False if the dialog is cancelled,
    ''' otherwise the result of Execute.
    ''' </summary>
    Public Function ExportCSV(ByVal Query As String, ByVal FNAME As String)
        'Eksport Via Query
        'SELECT * FROM TABLE1
        'WITH "koneksi table1 ke tabel penuh Dari Table2" PAKAI United
        'SELECT * FROM TABLE1 UNITED TABLE2 ON ON TABLE2.FK=TABLE1.FK
        Dim DLG As New SaveFileDialog With {.FileName = FNAME, .Filter = "CSV File(*.csv)|*.csv|All files (*.*)|*.*"}
        If DLG.ShowDialog = DialogResult.Cancel Then Return False
        ' The path is escaped here by CheckString, so Execute is called with CheckStr False to
        ' avoid doubling the backslashes a second time.
        Query &= " INTO OUTFILE '" & CheckString(DLG.FileName) & "' FIELDS ENCLOSED BY '""' TERMINATED BY ';' ESCAPED BY '\\' LINES TERMINATED BY '\r\n';"
        Return Execute(Query, False)
    End Function

    Public Sub ExportDatabase()
        Dim DLG As New SaveFileDialog With {.FileName = "MyDatabase.sql", .Filter = "SQL File(*.sql)|*.sql|All files (*.*)|*.*"}
        If DLG.ShowDialog = DialogResult.Cancel Then Return
        ' Steps are joined by &&, so cmd runs each one only if the previous succeeded. "--end--"
        ' is therefore printed, and Proses set to True, only after mysqldump succeeds; the last
        ' step opens the folder of the dump file.
        Dim param As String = String.Format("{0} && cd {1}\ " & _
                                            " && mysqldump -h{2} -P{3} -u{4} -p{5} {6} -r ""{7}"" && echo --end-- && start """" ""{8}", _
                                            JpServer.SystemFolderDir, JpServer.MySqlBinDir, Server, Port, _
                                            UserID, Password, Database, DLG.FileName, System.IO.Path.GetDirectoryName(DLG.FileName))
        SendCommand(param)
    End Sub
    Public Sub BackUp(Optional parram As String = "App")
        Try
            Dim KeyFile As String = "c:\BACKUP DATA\" & parram & "\" & Format(Now, "yyyy/MMMM/dd_dddd/yyyy_MM_dd_HH_mm_ss") & ".sql"
            KeyFile = Replace(KeyFile, "/", "\")
            ' Creates the whole folder chain first, because mysqldump -r does not create missing
            ' directories.
            My.Computer.FileSystem.CreateDirectory(System.IO.Path.GetDirectoryName(KeyFile))
            SendCommand(PathDrive & "  cd " & PathDump & " && mysqldump -h " & Server & " -P " & Port & " " _
                        & "-u " & UserID & " -p" & Password & " " & Database & " -r """ & KeyFile & """ && echo --end--")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Backup Database")
        End Try

    End Sub

    ''' <summary>
    ''' A non-empty param is a marker that must appear in the chosen file, compared without regard
    ''' to case. If removing it leaves the length unchanged, the marker is absent and the file is
    ''' rejected. Otherwise the file is fed to the mysql client through input redirection, and
    ''' Proses afterwards tells whether "--end--" was printed.
    ''' </summary>
    Public Sub Restore(Optional param As String = "")
        Try
            Dim DLG As New OpenFileDialog With {.Filter = "SQL File(*.sql)|*.sql|All files (*.*)|*.*"}
            If DLG.ShowDialog = DialogResult.Cancel Then Return
            Dim Konten As String = My.Computer.FileSystem.ReadAllText(DLG.FileName)
            If param <> "" And Konten.Length = Replace(Konten, param, "", , , CompareMethod.Text).Length Then
                MsgBox("File salah! Pastikan file diimpor dari hasil ekspor aplikasi yang sama", MsgBoxStyle.Exclamation, "Impor Database")
                Return
            End If
            SendCommand(PathDrive & "  cd " & PathDump & "\ " & "&& " & " mysql -h " & Server & " -P " & Port & " " & _
                        "-u " & UserID & " -p" & Password & " " & Database & " < """ & DLG.FileName & """ && echo --end--")
            If Proses Then
                MsgBox("Database berhasil diimpor", MsgBoxStyle.Information, "Impor Database")
            Else
                MsgBox("Database gagal diimpor", MsgBoxStyle.Exclamation, "Impor Database")
            End If
            Return

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Impor Database")
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Restores through this connection instead of the mysql client. The dump text is filtered by
    ''' KonSQL and executed with CheckStr False, so the backslash escapes in the dump stay as they
    ''' are. Returns False on cancel, otherwise the result of Execute.
    ''' </summary>
    Public Function ImportDatabase(Optional FILENAME As String = "")
        Dim DLG As New OpenFileDialog
        If FILENAME = "" Then
            DLG.Filter = "SQL File(*.sql)|*.sql|All files (*.*)|*.*"
            If DLG.ShowDialog = DialogResult.Cancel Then Return False
            FILENAME = DLG.FileName
        End If
        Dim Konten As String = My.Computer.FileSystem.ReadAllText(FILENAME)

        Return Execute(KonSQL(Konten), False)
    End Function



    Public Function KonSQL(ByVal str As String) As String
        Dim a() As String = str.Split(";")
        str = ""
        For i As Integer = 0 To a.Length - 1
            If Mid(a(i), 2, 2) <> "/*" And _
            Mid(a(i), 3, 2) <> "--" And _
            Mid(a(i), 2, 6) <> "UNLOCK" And _
            Right(a(i), 2) <> "*/" Then
                str &= a(i) & ";"
            End If
        Next
        Return "create or replace database " & Database & ";use " & Database & ";" & str
    End Function
    ''' <summary>
    ''' Starts a hidden cmd.exe, writes the command and then "exit" to its input, and waits for the
    ''' shell to end. Output and errors are read asynchronously so Async_Data_Received can watch for
    ''' the end marker.
    ''' </summary>
    Private Sub SendCommand(ByVal command As String)
        Dim info As New ProcessStartInfo("cmd.exe")
        ' Console programs write in the OEM code page, so decoding with it keeps non-ASCII
        ' messages readable.
        Dim Encoding As Encoding = System.Text.Encoding.GetEncoding(CultureInfo.CurrentUICulture.TextInfo.OEMCodePage)

        With info
            .UseShellExecute = False
            .RedirectStandardError = True
            .RedirectStandardOutput = True
            .RedirectStandardInput = True
            .CreateNoWindow = True
            .StandardOutputEncoding = Encoding
            .StandardErrorEncoding = Encoding
        End With

        Dim p As New Process() With {.StartInfo = info, .EnableRaisingEvents = True}
        ' Both streams go to the same handler, so the marker is seen whichever stream carries it.
        AddHandler p.ErrorDataReceived, AddressOf Async_Data_Received
        AddHandler p.OutputDataReceived, AddressOf Async_Data_Received

        Proses = False
        p.Start()
        p.BeginOutputReadLine()
        p.BeginErrorReadLine()

        p.StandardInput.WriteLine(command)
        p.StandardInput.WriteLine("exit")
        ' The shell ends after the command; its output is read to the end before it is let go.
        Do Until p.HasExited
            ' Keeps the window repainting and responding while the shell runs. Other UI events can
            ' run here, including ones that use this object.
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        p.WaitForExit()
        p.Dispose()
        info = Nothing
    End Sub
    ''' <summary>
    ''' Runs on a pool thread for each line. The comparison needs an exact match, so the echoed
    ''' command line, which contains "--end--" among other text, does not trigger it. The final
    ''' Nothing that ends a stream is ignored.
    ''' </summary>
    Private Sub Async_Data_Received(sender As Object, e As DataReceivedEventArgs)
        If e.Data = "--end--" Then
            Proses = True
        End If
    End Sub
    'GenerateID()
    Public Function Notis(ByVal TableName As String, ByVal ColumnName As String, ByVal Prefix As String, Optional ByVal digit As Integer = 4, Optional ByVal filter As String = "") As String
        If filter <> "" Then filter = " and " & filter
hitung:
        Dim q As String
        Dim anyColumn As MySql.Data.MySqlClient.MySqlDataReader
        anyColumn = ExecuteReader(String.Format("SELECT null FROM INFORMATION_SCHEMA.COLUMNS " & _
                                  " WHERE table_name = 'tbdatakode' AND table_schema ='{0}' AND column_name = '{1}'", Database, TableName & ColumnName))
        ' For example, with Prefix "BRG", digit 4 and a counter that reaches 12, the code is
        ' BRG0012.
        If anyColumn.HasRows = False Then
            Reader = ExecuteReader("ALTER TABLE tbdatakode add column " & TableName & ColumnName & " int(5) not null default 0;" &
                                     "UPDATE tbdatakode set " & TableName & ColumnName & "=" & TableName & ColumnName & "+1;" &
                                                   "SELECT  concat('" & Prefix & "',lpad(" & TableName & ColumnName & "," & digit & ",0)) as kode from tbdatakode;")
        Else
            Reader = ExecuteReader("UPDATE tbdatakode set " & TableName & ColumnName & "=" & TableName & ColumnName & "+1;" & _
                                                "SELECT  concat('" & Prefix & "',lpad(" & TableName & ColumnName & "," & digit & ",0)) as kode from tbdatakode;")
        End If
        ' Re-reads the counter in a separate query. The readers from the batches above are not
        ' read, and this call's Connect closes them.
        Reader = ExecuteReader("SELECT  concat('" & Prefix & "',lpad(" & TableName & ColumnName & "," & digit & ",0)) as kode from tbdatakode ;")
        Dim Ret As String = ""
        If Reader.HasRows Then
            Reader.Read()
            Ret = Reader("KODE")
        End If
        Reader.Dispose()
        q = "select " & ColumnName & " from " & TableName & " where " & ColumnName & "='" & Ret & "' " & filter & ";"
        Reader = ExecuteReader(q)
        ' A failed lookup returns the code without checking for duplicates.
        If Reader Is Nothing Then
            Return Ret
        Else
            If Reader.HasRows Then
                GoTo hitung
            End If
        End If
        Reader.Dispose()
        Return Ret
    End Function

    'IMPORT\EXPORT MENGGUNANAKAN STRUKTUR CSV
    'Digunakan untuk meningkatkan kinerja penyimpanan data dalam jumlah yang besar \\dengan kenyamanan bila ingin 
    'mengedit dengan Ms.Excel
    Public Function ImportCSV(ByVal TableName As String)
        'Library yang direct cepat tanpa serangkaian query yang banyak
        'Urutan Kolom harus sama
        Dim DLG As New OpenFileDialog With {.FileName = "", .Filter = "CSV File(*.csv)|*.csv|All files (*.*)|*.*"}
        If DLG.ShowDialog = DialogResult.Cancel Then Return False
        If MsgBox("Ganti Data ?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Impor Data") = MsgBoxResult.Yes Then
            Delete(TableName)
        End If
        Execute("LOAD DATA INFILE '" & CheckString(DLG.FileName) & "' REPLACE INTO TABLE `" & TableName & "` FIELDS TERMINATED BY ';' ENCLOSED BY '""' ESCAPED BY '\\' LINES TERMINATED BY '\r\n'", False)
        Return True
    End Function
    ''' <summary>
    ''' Same load as ImportCSV with no dialogs; every existing row is always deleted first.
    ''' </summary>
    Public Sub ImporCSVSilent(ByVal TableName As String, ByVal filename As String)
        Delete(TableName)
        Execute("LOAD DATA INFILE '" & CheckString(filename) & "' REPLACE INTO TABLE `" & TableName & "` FIELDS TERMINATED BY ';' ENCLOSED BY '""' ESCAPED BY '\\' LINES TERMINATED BY '\r\n'", False)
    End Sub
    'Public Propertis 
    Public Function CheckID(ByVal TableName As String, ByVal ColumnName As String, ByVal ID As String, ByVal ResponseColumn As String, ByVal ResponseValue As String, Optional ByVal ColumnParam As String = "", Optional ByVal filter As String = "") As Boolean
        'Cek kode baru dengan original kode/
        'Kenapa sih , kolom kita punya namanya ID, tapi kita punya properti ResponseColumn dan juga ColumnParam?
        'Misal Kita Punya Produk dengan KODE='1'
        'Lalu Akan di ganti KODE='3'
        'Jika Terjadi Duplikat yaitu ada data lain dengan KODE='3', nah misal data kita jadi KODE='1' , cek apakah kode yang ada tidak sama dan kode tidak sama dengan 3?
        'Nah kalo kita tanpa columnparam, kodenya '1' dan nilainya '3' tidak ada yang sama , berarti tidak duplikat
        If ColumnParam = "" Then ColumnParam = ColumnName
        ' Looks for rows holding the new ID whose ColumnParam differs from ResponseValue, so the
        ' record being edited does not count against itself. On a hit, the message names the first
        ' row's ResponseColumn value.
        Dim q As String = "select " & ResponseColumn & " from " & TableName & " where " & ColumnName & "='" & Replace(ID, "'", "''") & "' and " & ColumnParam & "<>'" & Replace(ResponseValue, "'", "''") & "' " & IIf(filter = "", "", " and " & filter)
        Reader = ExecuteReader(q)
        If Reader.HasRows Then
            Reader.Read()
            MsgBox(ID & " telah dipakai " & Reader(0), MsgBoxStyle.Exclamation, "Duplikat " & Replace(ColumnName, "_", " "))
            Return True
        Else

            Return False
        End If
    End Function
    ''' <summary>
    ''' True when another row already has newValue. If newValue equals oldValue, the &lt;&gt;
    ''' condition removes every match, so the result is False.
    ''' </summary>
    Public Function CheckDuplicateUpdate(newValue As String, oldValue As String, colName As String, oTable As String) As Boolean
        Dim q As String = String.Format("select {0} from {3} where {0}='{1}' and {0}<>'{2}'", colName, Replace(newValue, "'", "''"), Replace(oldValue, "'", "''"), oTable)
        Me.Reader = Me.ExecuteReader(q)
        Return Reader.HasRows

    End Function
    ''' <summary>
    ''' True when any row already holds newValue in colName; used before an insert, where there is
    ''' no own row to exclude.
    ''' </summary>
    Public Function CheckDuplicateInsert(newValue As String, colName As String, oTable As String) As Boolean
        Dim q As String = String.Format("select {0} from {2} where {0}='{1}'", colName, Replace(newValue, "'", "''"), oTable)
        Me.Reader = Me.ExecuteReader(q)
        Return Reader.HasRows

    End Function
End Class
