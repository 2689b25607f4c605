Imports GalneTor

''' <summary>
''' The stand-in database server for the tests, started once through stubs/mysqld-service on the
''' port in JPDB_PORT (default 3306) and the data folder in JPDB_DIR.
''' </summary>
Friend Module TestServer
    Friend ReadOnly Port As String = If(Environment.GetEnvironmentVariable("JPDB_PORT"), "3306")
    Friend ReadOnly Stubs As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../stubs"))
    Private Started As Boolean

    ''' <summary>
    ''' A JpDatabase on the stand-in server as the program's super account, on the database given
    ''' (made when missing).
    ''' </summary>
    Function Database(Optional name As String = "") As JpDatabase
        If Not Started Then
            Process.Start("bash", String.Format("""{0}/mysqld-service"" start {1}", Stubs, Port)).WaitForExit()
            Started = True
        End If
        Dim db As New JpDatabase With {.Port = Port, .UserID = JpGenerator.BacaKode(JpServer.UserMysql),
            .Password = JpGenerator.BacaKode(JpServer.PasswordMysql), .Database = ""}
        If name <> "" Then
            db.Execute("create database if not exists `" & name & "`", True, False, False)
            db.Database = name
        End If
        Return db
    End Function

    ''' <summary>
    ''' Stops the stand-in, as a user's first start finds the program's server.
    ''' </summary>
    Sub StopServer()
        Process.Start("bash", String.Format("""{0}/mysqld-service"" stop {1}", Stubs, Port)).WaitForExit()
    End Sub
End Module
