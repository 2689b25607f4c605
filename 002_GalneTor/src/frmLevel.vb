' Edits which menus each user level may open. Every _tbmenu row keeps a "nilai" string of 0/1
' flags separated by semicolons, one position per level_index. On load the panel is filled with a
' tree of JpLevelControl checkboxes built from RootMenu and ArrMenu, and each one is registered in
' MenuList by menu name. The grid lists levels, and picking a row shows that level's position of
' every nilai string in the tree. Saving writes the checked states back into that position, and
' tampil reloads both tables after each change or when the form becomes visible.
Imports MySql.Data.MySqlClient
Class frmLevel
    ''' <summary>
    ''' Set while tampil rebinds the grid, so the SelectionChanged events raised by the new
    ''' DataSource do not run ShowNilai before the grid columns are set up.
    ''' </summary>
    Dim pending As Boolean = False
    ''' <summary>
    ''' Holds every JpLevelControl in the tree, roots and children alike, keyed by nama_menu, so
    ''' ShowNilai and bSimpan_Click can reach any node by name.
    ''' </summary>
    Private ReadOnly MenuList As New Collection
    Dim dtMenu As DataTable

    Private Sub frmLevel_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        AddLevelToPanel(pLevel)
        DesainButton()
    End Sub

    Sub DesainButton()
        JpBtnImg.SetBtnImg({
      New JpBtnImg(bTambah, My.Resources.IconSet.Add16),
      New JpBtnImg(bEdit, My.Resources.IconSet.Edit16),
      New JpBtnImg(bHapus, My.Resources.IconSet.Delete16),
      New JpBtnImg(bSimpan, My.Resources.IconSet.Save16),
      New JpBtnImg(bReset, My.Resources.IconSet.Refresh16)})
    End Sub

    Function GetImageFromByteArray(bytes As Byte()) As Bitmap
        Return DirectCast(Image.FromStream(New System.IO.MemoryStream(bytes)), Bitmap)
    End Function

    Sub ShowNilai()
        If pending Then Exit Sub
        Dim row As DataGridViewRow = dgv.CurrentRow
        If row Is Nothing Then Exit Sub
        pLevel.SuspendLayout()
        For Each dr As DataRow In dtMenu.Rows
            Dim menu As JpLevelControl = MenuList(dr("nama_menu"))
            ' The selected level_index picks the flag position, e.g. nilai "1;0;1" with
            ' level_index 2 gives "1", so the box is checked.
            menu.Checked = (dr("nilai").ToString.Split(";")(GetDRow(dgv, "level_index")) = 1)
            ' The operator's own level is shown read-only, so they cannot change their own access.
            menu.Enabled = GetDRow(dgv, "level_index") <> Log("level_index")
        Next
        pLevel.ResumeLayout()
    End Sub

    Sub tampil()
        pending = True
        dtMenu = dblevel.GetDatatable("select * from _tbmenu", True)
        ' Only active levels whose index is at least the logged-in operator's level_index are
        ' listed.
        dgv.DataSource = dblevel.GetDatatable("select id_level,level_index,nama_level,keterangan from _tblevel where status=1 and level_index>=" & Log("level_index"), True)
        pending = False
        With dgv
            .Columns("id_level").Visible = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        End With

        Try
            ' Selects the first row; an empty grid makes this throw, which is ignored, and
            ' ShowNilai then returns early because no row is current.
            dgv.setBaris(0, 1)
        Catch ex As Exception

        End Try

        ShowNilai()
    End Sub

#Region "AddControl"
    Sub AddLevelToPanel(ByVal pnl As Panel)
        pnl.SuspendLayout()
        pnl.Controls.Clear()
        pnl.AutoScrollMinSize = New Size(pnl.Width - 200, 10)
        MenuList.Clear()

        For Each menu As JpLevelMenu In RootMenu
            pnl.Controls.Add(New JpLevelControl(pLevel))
            ' A JpLevelControl brings itself to the front, index 0, when it is added.
            With DirectCast(pnl.Controls.Item(0), JpLevelControl)
                .NamaMenu = menu.NamaMenu
                ' Underscores become spaces in proper case, e.g. "data_barang" shows as "Data
                ' Barang".
                .Text = StrConv(Replace(menu.NamaMenu, "_", " "), VbStrConv.ProperCase)
                .ChildName = menu.Parent
            End With
            MenuList.Add(pnl.Controls.Item(0), menu.NamaMenu)

            AddChild(DirectCast(pnl.Controls.Item(0), JpLevelControl))
        Next

        pnl.ResumeLayout()
    End Sub

    Sub AddChild(ByVal mParent As JpLevelControl)
        For Each menu As JpLevelMenu In ArrMenu
            If menu.Parent = mParent.NamaMenu Then
                mParent.Child.Controls.Add(New JpLevelControl(pLevel))
                With DirectCast(mParent.Child.Controls.Item(0), JpLevelControl)
                    .MenuParent = mParent
                    .NamaMenu = menu.NamaMenu
                    ' Drops the parent prefix first, e.g. child "master_barang" under "master"
                    ' shows as "Barang".
                    .Text = StrConv(Replace(Replace(menu.NamaMenu, menu.Parent + "_", ""), "_", " "), VbStrConv.ProperCase)
                    .ChildName = menu.Parent
                End With
                MenuList.Add(mParent.Child.Controls.Item(0), menu.NamaMenu)
                ' Recurses to add this child's own children, and ResizeControl runs only after
                ' that whole subtree is in place.
                AddChild(DirectCast(mParent.Child.Controls.Item(0), JpLevelControl))
                DirectCast(mParent.Child.Controls.Item(0), JpLevelControl).ResizeControl()
            End If
        Next

    End Sub

#End Region

    Private Sub frmLevel_VisibleChanged(sender As Object, e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then tampil()
    End Sub

    Private Sub dgv_SelectionChanged(sender As Object, e As System.EventArgs) Handles dgv.SelectionChanged
        ShowNilai()
    End Sub

    Private Sub tCari_TextChanged(sender As System.Object, e As System.EventArgs) Handles tCari.TextChanged
        dgv.Filter("nama_level like '%" & Replace(tCari.Text, "'", "''") & "%'")
    End Sub

    Private Sub bReset_Click(sender As System.Object, e As System.EventArgs) Handles bReset.Click
        ShowNilai()
    End Sub

    Private Sub bSimpan_Click(sender As Object, e As System.EventArgs) Handles bSimpan.Click
        Dim row As DataGridViewRow = dgv.CurrentRow
        If row Is Nothing Then Exit Sub
        Dim level As Integer = row.Cells("level_index").Value
        ' Reread so that the positions of other levels are copied from the current database
        ' values, not from the copy loaded at display time.
        dtMenu = dblevel.GetDatatable("select * from _tbmenu", True)
        For Each jlvl As JpLevelControl In MenuList
            Dim x As DataRow = dtMenu.Select("nama_menu='" & jlvl.NamaMenu & "'")(0)
            Dim arr As String() = x("nilai").ToString.Split(";")
            Dim s As List(Of String) = New List(Of String)
            ' Rebuilds the flag list and replaces only the selected level's position, e.g. "1;0;1"
            ' at level 1 with the box checked becomes "1;1;1".
            For i = 0 To arr.Length - 1 Step 1
                If i = level Then
                    s.Add(IIf(jlvl.Checked, 1, 0))
                Else
                    s.Add(arr(i))
                End If
            Next
            dblevel.Execute(String.Format("update _tbmenu set nilai='{0}' where nama_menu='{1}'", String.Join(";", s.ToArray), jlvl.NamaMenu), True, True, True, Nothing)
        Next
        ' JpLevel.Levels answers from the saved values.
        ReloadLevel()

        MsgBox("Perubahan berhasil disimpan", MsgBoxStyle.Information, "Simpan Level")
        tampil()
        ' Selects the saved level's row again after tampil rebinds the grid.
        dgv.SetBarisX(level, 1)
        ShowNilai()
    End Sub

    Function diLevel() As JpDataInput
        Return New JpDataInput(dblevel, "_tblevel",
                    JpDataItem.CreateItem("Nama_Level", JpDataItem.JpJenisItem.StringData, True, JpDataItem.JpUnique.Unique, "status=1", True, Nothing),
                    JpDataItem.CreateItem("Keterangan", JpDataItem.JpJenisItem.StringData, True, JpDataItem.JpUnique.NoUnique, "", False, Nothing),
                    JpDataItem.CreateItem("Level_Index", New JpListCollection({0, 1, 2, 3, 4, 5, 6, 7, 8, 9}), ComboBoxStyle.DropDownList, True, JpDataItem.JpUnique.Unique, "status=1", False, Nothing))
    End Function

    Private Sub bTambah_Click(sender As System.Object, e As System.EventArgs) Handles bTambah.Click
        diLevel().ShowAdd(Me, "Tambah Level", AddressOf TambahLevel)
    End Sub

    Private Sub bEdit_Click(sender As System.Object, e As System.EventArgs) Handles bEdit.Click
        diLevel().ShowEdit(Me, "Edit Level", dgv, "nama_level", AddressOf EditLevel, Nothing)
    End Sub

    Sub TambahLevel(ByVal itmbaru As Collection)
        tampil()
        dgv.SetBarisX(itmbaru("level_index"), 1)
        ShowNilai()
    End Sub

    Sub EditLevel(ByVal itmlama As Collection, ByVal itmbaru As Collection)
        ' tbadmin stores a user's level by name, so renaming a level also renames it on every
        ' admin row that held the old name.
        dblevel.Execute("update tbadmin set level='" & MySqlHelper.EscapeString(itmbaru("nama_level") & "") & "' where level='" & MySqlHelper.EscapeString(itmlama("nama_level") & "") & "'", True, True, True, Nothing)
        tampil()
        dgv.SetBarisX(itmbaru("level_index"), 1)
        ShowNilai()
    End Sub

    Private Sub bHapus_Click(sender As System.Object, e As System.EventArgs) Handles bHapus.Click
        ' Deletion only sets status=0. handleDelete stops the operator from deleting their own
        ' level.
        diLevel().Delete(dgv, "nama_level", "", AddressOf tampil, False, "status=0", AddressOf handleDelete)
    End Sub

    Function handleDelete() As Boolean
        If (Log("level_index") = GetDRow(dgv, "level_index")) Then
            MsgBox("Tidak dapat menghapus level operator yang sedang aktif", MsgBoxStyle.Exclamation, "Kesalahan")
            Return True
        End If
        Return False
    End Function
End Class
