''' <summary>
''' Keeps shared access-level and menu definitions and syncs them to the _tblevel and _tbmenu tables
''' through dblevel. JpLevelList and JpLevelListMenu fill ArrLevel and ArrMenu, and dblevel plus
''' both arrays must be set before InstallLevel or RefreshLevel runs. RefreshLevel ends by caching
''' _tbmenu in dtlevel, which Levels reads for permission checks.
''' </summary>
Public Class JpLevel
    Friend Shared dblevel As JpDatabase
    Friend Shared ArrLevel As JpLevelItem()
    Friend Shared ArrMenu As JpLevelMenu()

    Friend Shared RootMenu As New List(Of JpLevelMenu)
    Friend Shared ChildMenu As New List(Of JpLevelMenu)

    Public Shared Function GetFormLevel() As Form
        Return New frmLevel
    End Function

    Public List As JpLevelList
    Public ListMenu As JpLevelListMenu

    Friend Shared dtlevel As DataTable



    ''' <param name="nama_menu">Nama menu yang akan digunakan</param>
    Public Shared ReadOnly Property Levels(ByVal nama_menu As String) As Boolean
        Get
            ' Finds the menu's row by name. With no row the property returns False, since Nothing
            ' converts to False for a Boolean.
            Dim rows As DataRow() = dtlevel.Select("nama_menu='" & nama_menu & "'")
            If rows.Length = 0 Then Return Nothing
            ' nilai holds ';'-separated flags, and the flag at the level_index position decides
            ' access: "1;0;1" with index 1 gives False.
            Return rows(0)("nilai").ToString.Split(";")(JpLog.Log("level_index")) = 1
        End Get
    End Property

    Friend Shared Sub InstallLevel()
        Try
            JpServer.lInfo.Text = "Setup level hak akses "
            Application.DoEvents()
            ' Errors from the setup script are ignored, and the menu sync below runs either way.
            dblevel.Execute(My.Resources.tblevel, True, True, True, Nothing)
        Catch ex As Exception

        End Try

        RefreshLevel()
    End Sub


    Friend Shared Sub RefreshLevel()
        Dim sql As String = ""
        With dblevel
            Dim dtlevel As DataTable = dblevel.GetDatatable("select * from _tblevel", True)
            ' Levels are inserted only into an empty _tblevel, so existing level rows are never
            ' changed.
            If dtlevel.Rows.Count = 0 Then
                'insert level
                For Each x In ArrLevel
                    sql &= String.Format("insert into _tblevel values('','{0}','{1}',{2},1);", x.NamaLevel, x.Keterangan, x.Index)
                Next
            End If

            ' Every row starts with status '0'. Rows matching a defined menu are set to '1', so
            ' rows left at '0' belong to menus no longer defined and are deleted below.
            Dim dt As DataTable = .GetDatatable("select *,'0' as status from _tbmenu", True)

            For Each x In ArrMenu
                Dim rows As DataRow() = dt.Select(String.Format("nama_menu='{0}'", x.NamaMenu))
                If rows.Length = 0 Then
                    .Add()
                    .Items("nama_menu", x.NamaMenu, False)
                    .Items("parent", x.Parent, False)
                    ' The stored nilai is the given flags plus seven zeros: {"1","0"} becomes
                    ' "1;0;0;0;0;0;0;0;0".
                    Dim li = x.ArrNilai.ToList
                    For i = 1 To 7
                        li.Add(0)
                    Next
                    .Items("nilai", String.Join(";", li.ToArray), False)
                    sql &= .Update("_tbmenu", False)
                Else
                    rows(0)("status") = "1"
                End If
            Next


            For Each x As DataRow In dt.Select("status='0'")
                Console.WriteLine("Hapus : " & x("nama_menu"))
                sql &= "delete from _tbmenu where id_menu=" & x("id_menu") & ";"
            Next

            If sql.Length > 0 Then
                ' All inserts and deletes run as one batch, and only if any were queued. The cache
                ' is reloaded either way.
                .Execute(sql, True, True, False, Nothing)
            End If

            ReloadLevel()

        End With

    End Sub


    Friend Shared Sub ReloadLevel()
        dtlevel = dblevel.GetDatatable("select *  from _tbmenu", True)


    End Sub
End Class

Public Class JpLevelList
    Public Sub New(ByVal ParamArray paramItem() As JpLevelItem)
        ' Replaces ArrLevel outright, so the most recently constructed list wins.
        JpLevel.ArrLevel = paramItem
    End Sub
End Class

Public Class JpLevelItem

    Public NamaLevel As String
    Public Keterangan As String
    Public Index As Integer


    Public Sub New(ByVal mNamaLevel As String, ByVal mKeterangan As String, ByVal mIndex As Integer)
        Me.NamaLevel = mNamaLevel
        Me.Index = mIndex
        Me.Keterangan = mKeterangan
    End Sub
End Class

Public Class JpLevelMenu
    Public NamaMenu As String
    Public Parent As String
    Public ArrNilai As String()

    Public Sub New(ByVal namaMenu As String, ByVal parentMenu As String, ByVal ParamArray paramNilai() As String)
        Me.NamaMenu = namaMenu
        Me.Parent = parentMenu
        Me.ArrNilai = paramNilai

        ' Construction alone registers the menu, so creating the same menu twice lists it twice.
        If parentMenu = "root" Then
            JpLevel.RootMenu.Add(Me)
        Else
            JpLevel.ChildMenu.Add(Me)
        End If

    End Sub
End Class

Public Class JpLevelListMenu
    Public Sub New(ByVal ParamArray paramLevel() As JpLevelMenu)
        JpLevel.ArrMenu = paramLevel
    End Sub
End Class
