' Keeps application settings as name/value rows in a tbsetting table of a local MySQL database,
' with a shared cached copy in dtSetting that the Settings property reads. An instance is built
' with the setting items the program expects. InstallSetting points the shared connection at the
' per-application database, runs the bundled creation script, then calls RefreshSetting, which
' inserts missing items and deletes undeclared rows. Reads return Nothing until JpStartUp.mSetting
' is assigned, and each write goes straight to the table before the whole cache is reloaded.
Imports MySql.Data.MySqlClient
Imports MySql.Data.MySqlClient.MySqlConnection

Public Class JpSetting

    Friend Shared dbsetting As New JpDatabase
    Friend Shared dtSetting As DataTable
    Private Items As List(Of ItemSetting)

    ''' <summary>
    ''' A write updates the row with that name and then reloads the cache, so writing to a name with
    ''' no row changes nothing and later reads still return Nothing.
    ''' </summary>
    Public Shared Property Settings(ByVal NamaSetting As String) As String
        Set(ByVal value As String)
            Update(NamaSetting, value)
            ReloadSetting()
        End Set
        Get
            If JpStartUp.mSetting Is Nothing Then
                Return Nothing
            End If
            Dim s As DataRow() = dtSetting.Select("nama_setting='" & NamaSetting & "'")
            If s.Length = 0 Then
                Return Nothing
            Else
                Return s(0)("nilai")
            End If
        End Get
    End Property

    Public Shared Sub ReloadSetting()
        dtSetting = dbsetting.GetDatatable("select *  from tbsetting", True)
    End Sub

    Private Shared Sub Update(ByVal NamaSetting As String, ByVal Value As String)
        ' Exceptions from the write are caught and dropped, so the setter still reloads and its
        ' caller sees no error.
        Try
            dbsetting.Execute("update tbsetting set `nilai` ='" & MySqlHelper.EscapeString(If(Value, "")) &
                     "' where nama_setting='" & MySqlHelper.EscapeString(If(NamaSetting, "")) &
                     "'", False, True, True)
        Catch ex As Exception
        End Try
    End Sub

    Friend Sub InstallSetting()

        With dbsetting
            .Server = "localhost"
            ' The database name joins IdAplikasi and Versi with underscores, the same prefix that
            ' replaces the ##### marker in the script below.
            .Database = JpStartUp.InfoApp.IdAplikasi &
                "_" & JpStartUp.InfoApp.Versi & "_dbsetting"
            .UserID = JpServer.db.UserID
            .Password = JpServer.db.Password
            .Port = JpServer.db.Port
        End With
        dbsetting.Execute(Replace(
                        My.Resources.dbsetting,
                        "#####",
                        JpStartUp.InfoApp.IdAplikasi & "_" & JpStartUp.InfoApp.Versi),
        True, False, True)

        RefreshSetting()

    End Sub

    Public Sub New(ByVal ParamArray ArrayItem As ItemSetting())
        Try
            Items = ArrayItem.ToList
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Try
            ' The two database entries are appended after the caller's items, so every instance
            ' declares them and RefreshSetting never deletes them.
            Items.Add(New ItemSetting("server", "database", "localhost"))
            Items.Add(New ItemSetting("database", "database", "default db"))

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub


    Private Sub RefreshSetting()
        Dim mQuery As String = ""
        With dbsetting
            ' The extra status column starts at '0' on every row, and rows matched by a declared
            ' item are set to '1'; rows still at '0' are deleted below. For example, items server,
            ' database and theme against rows server and old give inserts for database and theme
            ' and a delete for old.
            Dim dt As DataTable = .GetDatatable(
        "select *,'0' as status from tbsetting", True)
            For Each n As ItemSetting In Items
                Dim row = dt.Select(
                    String.Format("nama_setting='{0}'",
                                  n.NamaItem))
                If row.Length = 0 Then
                    .Add()
                    .Items("nama_setting", n.NamaItem, False)
                    .Items("kategori", n.Kategori, False)
                    .Items("nilai", n.Nilai, False)
                    mQuery &= .Update("tbsetting", False)
                Else
                    row(0)("status") = "1"
                End If
            Next

            Dim rows = dt.Select("status='0'")
            For Each n In rows
                mQuery &= "delete from tbsetting where id_setting=" &
                    n("id_setting") & ";"
            Next
            If mQuery.Length > 0 Then
                .Execute(mQuery, True, True, True)
            End If
            dtSetting = .GetDatatable("select *  from tbsetting", True)
        End With
    End Sub

    Public Class ItemSetting
        Public NamaItem As String
        Public Kategori As String
        Public Nilai As String

        Public Sub New(ByVal sNamaItem As String,
                       ByVal sKategori As String,
                       ByVal sNilai As String)
            NamaItem = sNamaItem
            Kategori = sKategori
            Nilai = sNilai
        End Sub
    End Class


End Class
