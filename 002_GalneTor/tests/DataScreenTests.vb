Imports GalneTor
Imports GalneTor.JpDataItem

''' <summary>
''' The data entry form (JpDataInput) over a table holding one item of each kind, the list screen
''' (JpDataShow) and the level screen, driven as their users drive them.
''' </summary>
Public Class DataScreenTests
    ''' <summary>
    ''' Shared by every test in the class. The tests that use tbuji call NewTable first, so none of
    ''' them sees rows another left.
    ''' </summary>
    Private ReadOnly db As JpDatabase = TestServer.Database("jpuji_layar")

    ''' <summary>
    ''' Builds a new JpDataInput on each call, with one item per column of tbuji. The items are: an
    ''' id, a code with prefix K, a unique nama with condition status=1, a number, an accounting
    ''' amount, a fixed list A/B, and a distinct-values list that only prompts on duplicates. They
    ''' also include a table-backed list whose FuncAdd adds ons, a password of at least 4 characters
    ''' typed twice, and an adaptive item whose parts are bagian's rows.
    ''' </summary>
    Private Function Input() As JpDataInput
        Dim satuan As New DataTable
        satuan.Columns.Add("satuan")
        satuan.Rows.Add("pcs") : satuan.Rows.Add("kg")
        Dim bagian As New DataTable
        bagian.Columns.Add("label") : bagian.Columns.Add("jenis")
        bagian.Rows.Add("Panjang", "Number") : bagian.Rows.Add("Warna", "Text") : bagian.Rows.Add("Bahan", "List")
        Return New JpDataInput(db, "tbuji",
            CreateItem("id", New JpItemID, ComboBoxStyle.Simple, False, JpUnique.NoUnique, "", False, Nothing),
            CreateItem("kode", New JpItemCode With {.Prefix = "K"}, ComboBoxStyle.Simple, True, JpUnique.Unique, "", False, Nothing),
            CreateItem("nama", JpJenisItem.StringData, True, JpUnique.Unique, "status=1", True, Nothing),
            CreateItem("umur", JpJenisItem.NumberData, False, JpUnique.NoUnique, "", False, Nothing),
            CreateItem("harga", JpJenisItem.AccountingData, True, JpUnique.NoUnique, "", False, Nothing),
            CreateItem("jenis", New JpListCollection({"A", "B"}), ComboBoxStyle.DropDownList, True, JpUnique.NoUnique, "", False, Nothing),
            CreateItem("kota", New JpDistinctCollection, ComboBoxStyle.DropDown, True, JpUnique.Prompt, "", False, Nothing),
            CreateItem("satuan", New JpDatasourceCollection With {.Datasource = satuan, .DisplayMember = "satuan",
                       .FuncAdd = Function() satuan.Rows.Add("ons").Table}, ComboBoxStyle.DropDownList, True, JpUnique.NoUnique, "", False, Nothing),
            CreateItem("sandi", New JpPasswordData With {.MinLength = 4, .ReType = True}, ComboBoxStyle.Simple, True, JpUnique.NoUnique, "", False, Nothing),
            CreateItem("ukuran", New JpAdaptifItem With {.Name = "label", .Type = "jenis", .Rows = bagian.Rows}, ComboBoxStyle.Simple, True, JpUnique.NoUnique, "", False, Nothing))
    End Function

    ''' <summary>
    ''' Recreates tbuji with every item's column plus status, which defaults to 1. It also recreates
    ''' tbdatakode with a single row. The first row saved afterwards gets id 1 and code K0001.
    ''' </summary>
    Private Sub NewTable()
        db.Execute("drop table if exists tbuji, tbdatakode;" &
                   "create table tbuji (id int, kode varchar(20), nama varchar(50), umur int, harga decimal(15,2), jenis varchar(20)," &
                   " kota varchar(50), satuan varchar(20), sandi varchar(50), ukuran varchar(100), status int default 1);" &
                   "create table tbdatakode (id_datakode int not null primary key); insert into tbdatakode values (1)", True, True, False)
    End Sub

    Private Function Rows(ByVal sql As String) As DataTable
        Return db.GetDatatable(sql, False)
    End Function

    ''' <summary>
    ''' Sets every item to a valid value except nama, kota and the two sandi boxes, which the caller
    ''' passes. SelectedIndex 1 picks B for jenis and kg for satuan. harga is typed with a decimal
    ''' comma. Index 1 of sandi is the re-type box. Panjang, Warna and Bahan are the adaptive parts
    ''' named by bagian's labels.
    ''' </summary>
    Private Sub Fill(ByVal f As Form, ByVal nama As String, ByVal kota As String, ByVal sandi As String, ByVal ulang As String)
        Box(f, "nama").Text = nama
        Box(f, "umur").Text = "30"
        Box(f, "harga").Text = "1500,5"
        CType(Box(f, "jenis"), ComboBox).SelectedIndex = 1
        Box(f, "kota").Text = kota
        CType(Box(f, "satuan"), ComboBox).SelectedIndex = 1
        Box(f, "sandi").Text = sandi
        Box(f, "sandi", 1).Text = ulang
        Box(f, "Panjang").Text = "12"
        Box(f, "Warna").Text = "Merah"
        Box(f, "Bahan").Text = "Kayu"
    End Sub

    ' The add form over a new table holding the row given.
    Private Function AddForm(ByVal owner As Form, ByVal insert As String) As Form
        NewTable()
        db.Execute(insert, True, True, False)
        owner.Show()
        ' ShowAdd returns with the form still open, so OpenForm can find it by its caption. The
        ' saved callback here does nothing.
        Input().ShowAdd(owner, "Tambah Uji", Sub(c As Collection)
                                             End Sub)
        Return OpenForm("Tambah Uji")
    End Function

    <Fact>
    Sub DataInput_AddsThenEditsThenDeletesARowOfEveryItemKind()
        NewTable()
        Dim owner As New Form
        owner.Show()
        Dim added As Collection = Nothing
        ' added receives the saved row's values keyed by column name, so added("kode") holds the
        ' code the save generated.
        Input().ShowAdd(owner, "Tambah Uji", Sub(c As Collection) added = c)
        Dim f = OpenForm("Tambah Uji")
        ' Before any save, the code box reads OTOMATIS.
        Assert.Equal("OTOMATIS", Box(f, "kode").Text)
        Assert.Equal({"pcs", "kg"}, CType(Box(f, "satuan"), ComboBox).Items.Cast(Of DataRowView).Select(Function(x) x(0).ToString))
        ' The + button runs FuncAdd, which adds ons to satuan and returns the table, so the list
        ' grows from 2 entries to 3.
        CType(Box(f, "+"), Button).PerformClick()
        Assert.Equal(3, CType(Box(f, "satuan"), ComboBox).Items.Count)
        Fill(f, "Budi", "Bandung", "rahasia", "rahasia")
        Assert.Equal("1.500,5", Box(f, "harga").Text)
        CType(Box(f, "Simpan"), Button).PerformClick()
        Dim r = Rows("select * from tbuji").Rows.Cast(Of DataRow).Single
        ' harga reads back through InvariantCulture with two decimals from its decimal(15,2)
        ' column. ukuran holds the three adaptive parts joined with | in bagian's row order.
        Assert.Equal({"1", "K0001", "Budi", "30", "1500.50", "B", "Bandung", "kg", "rahasia", "12|Merah|Kayu"},
                     {r!id, r!kode, r!nama, r!umur, CDec(r!harga).ToString(Globalization.CultureInfo.InvariantCulture), r!jenis, r!kota, r!satuan, r!sandi, r!ukuran}.Select(Function(v) v.ToString))
        Assert.Equal("K0001", added("kode"))
        Assert.Equal({"OTOMATIS", ""}, {Box(f, "kode").Text, Box(f, "nama").Text})     ' emptied for the next one
        f.Close()

        ' The grid holds the one saved row. ShowEdit is given it, the key column id and the
        ' condition status=1.
        Dim dgv As New JpDatagridView With {.DataSource = Rows("select * from tbuji")}
        owner.Controls.Add(dgv)
        Dim lama As Collection = Nothing, baru As Collection = Nothing
        Input().ShowEdit(owner, "Edit Uji", dgv, "id", "status=1", Sub(a As Collection, b As Collection)
                                                                       lama = a : baru = b
                                                                   End Sub)
        f = OpenForm("Edit Uji")
        ' The edit form shows the stored values, with harga formatted as 1.500,50. The re-type
        ' sandi box starts empty, and the test fills it before updating.
        Assert.Equal({"K0001", "Budi", "1.500,50", "B", "Bandung", "kg", "rahasia", "", "12", "Merah", "Kayu"},
                     {"kode", "nama", "harga", "jenis", "kota", "satuan", "sandi"}.Select(Function(n) Box(f, n).Text).
                     Concat({Box(f, "sandi", 1).Text, Box(f, "Panjang").Text, Box(f, "Warna").Text, Box(f, "Bahan").Text}))
        Box(f, "nama").Text = "Budi Santoso"
        Box(f, "sandi", 1).Text = "rahasia"
        Box(f, "Warna").Text = "Biru"
        CType(Box(f, "Update Data"), Button).PerformClick()
        r = Rows("select * from tbuji").Rows.Cast(Of DataRow).Single
        Assert.Equal({"1", "K0001", "Budi Santoso", "12|Biru|Kayu"}, {r!id.ToString, r!kode, r!nama, r!ukuran})
        Assert.Equal({"Budi", "Budi Santoso"}, {lama("nama"), baru("nama")})
        ' After Update Data, no form with that caption is open.
        Assert.Null(OpenForm("Edit Uji"))

        ' MsgBoxes answers Yes and records each message in order. The question names the row by
        ' the nama column passed to Delete.
        Using m As New MsgBoxes("Yes")
            Input().Delete(dgv, "id", "nama")
            Assert.Equal({"Apakah anda akan menghapus Budi?"}, m.Texts)
        End Using
        Assert.Equal(0, Rows("select * from tbuji").Rows.Count)
        owner.Close()
    End Sub

    <Fact>
    Sub DataInput_RefusesEachBadEntryWithItsMessage()
        Dim owner As New Form
        Dim f = AddForm(owner, "insert into tbuji (id, kode, nama, kota) values (1, 'K0009', 'Budi', 'Bandung')")
        ' Each refusal clicks Simpan with the given replies queued. It then checks the messages in
        ' order and that tbuji still holds only its first row.
        Dim refuse = Sub(expected As String(), answers As String())
                         Using m As New MsgBoxes(answers)
                             CType(Box(f, "Simpan"), Button).PerformClick()
                             Assert.Equal(expected, m.Texts)
                         End Using
                         Assert.Equal(1, Rows("select * from tbuji").Rows.Count)
                     End Sub
        Fill(f, "", "Bogor", "rahasia", "rahasia")
        ' An empty nama is refused first, and the focus moves to the nama box.
        refuse({"Harap isi nama"}, {})
        Assert.Same(Box(f, "nama"), f.ActiveControl)
        Box(f, "nama").Text = "Budi"
        ' Budi is the nama of the row already in tbuji, so the unique item refuses it.
        refuse({"nama Budi telah digunakan"}, {})
        Box(f, "nama").Text = "Ani"
        Box(f, "kota").Text = "Bandung"
        ' kota is a Prompt item: after the duplicate notice, answered OK, it asks whether to keep
        ' the value, and No stops the save.
        refuse({"kota Bandung telah digunakan", "Apakah anda akan tetap menggunakan kota ini "}, {"OK", "No"})
        Box(f, "kota").Text = "Bogor"
        Box(f, "sandi").Text = "abc" : Box(f, "sandi", 1).Text = "abc"
        ' The password rules are checked in turn with every other item valid: first the minimum
        ' length of 4, then the re-type match. A mismatch sends the focus to the re-type box.
        refuse({"sandi harus terdiri dari minimal 4 digit karakter"}, {})
        Box(f, "sandi").Text = "abcd" : Box(f, "sandi", 1).Text = "abce"
        refuse({"Harap ulangi sandi dengan benar"}, {})
        Assert.Same(Box(f, "sandi", 1), f.ActiveControl)
        ' An empty adaptive part is refused by its own label, Warna.
        Box(f, "Warna").Text = ""
        Box(f, "sandi", 1).Text = "abcd"
        refuse({"Harap isi Warna"}, {})

        ' Prompt asks, and Yes keeps the value.
        Box(f, "Warna").Text = "Merah"
        Box(f, "kota").Text = "Bandung"
        ' OK answers the duplicate notice and Yes the question, so a second row with kota Bandung
        ' is saved.
        Using New MsgBoxes("OK", "Yes")
            CType(Box(f, "Simpan"), Button).PerformClick()
        End Using
        Assert.Equal({"Budi", "Ani"}, Rows("select nama from tbuji where kota='Bandung'").Rows.Cast(Of DataRow).Select(Function(x) x(0).ToString))
        f.Close()
        owner.Close()
    End Sub

    <Fact>
    Sub DataInput_AdaptiveListPartOffersItsOwnValuesInAddAndAfterASave()
        Dim owner As New Form
        Dim f = AddForm(owner, "insert into tbuji (id, nama, ukuran) values (1, 'Budi', '12|Merah|Kayu')")
        ' bahan lists the Bahan part's choices as the combo box holds them.
        Dim bahan = Function() CType(Box(f, "Bahan"), ComboBox).Items.Cast(Of DataRowView).Select(Function(x) x(0).ToString)
        ' Only Kayu is offered at first, the third part of the inserted row 12|Merah|Kayu.
        Assert.Equal({"Kayu"}, bahan())
        Fill(f, "Ani", "Bogor", "rahasia", "rahasia")
        Box(f, "Bahan").Text = "Besi"
        CType(Box(f, "Simpan"), Button).PerformClick()
        ' After Besi is saved, the choices include it as well.
        Assert.Equal({"Kayu", "Besi"}, bahan())
        f.Close()
        owner.Close()
    End Sub

    <Fact>
    Sub DataInput_EditsThenDeletesARowWithEmptyColumnsAndAQuotedName()
        NewTable()
        ' Ma''ruf stores Ma'ruf. Only id and nama are set, so every other column is null.
        db.Execute("insert into tbuji (id, nama) values (1, 'Ma''ruf')", True, True, False)
        Dim owner As New Form
        owner.Show()
        Dim dgv As New JpDatagridView With {.DataSource = Rows("select * from tbuji")}
        owner.Controls.Add(dgv)
        Input().ShowEdit(owner, "Edit Uji", dgv, "id", Sub(a As Collection, b As Collection)
                                                       End Sub)
        Dim f = OpenForm("Edit Uji")
        ' Null columns show as empty text, except Panjang, a Number part, which shows 0.
        Assert.Equal({"Ma'ruf", "", "0", ""}, {Box(f, "nama").Text, Box(f, "kota").Text, Box(f, "Panjang").Text, Box(f, "Bahan").Text})
        f.Close()
        Using New MsgBoxes("Yes")
            ' Delete is given only nama here. The row is expected to go even though its name holds
            ' a quote.
            Input().Delete(dgv, "nama")
        End Using
        Assert.Equal(0, Rows("select * from tbuji").Rows.Count)
        owner.Close()
    End Sub

    <Fact>
    Sub DataShow_RoutesTheMainFormsKeysAndMenuToItsCallbacks()
        ' The main form whose keys are routed is JpStartUp.FrmMain. The test sets it to its Host
        ' and puts the old one back in Finally.
        Dim main As New Host, old = JpStartUp.FrmMain
        JpStartUp.FrmMain = main
        Try
            Dim calls As New List(Of String), show As JpDataShow = Nothing
            Dim dt As New DataTable
            dt.Columns.Add("no", GetType(Integer)) : dt.Columns.Add("nama")
            dt.Rows.Add(1, "Ani") : dt.Rows.Add(2, "Budi") : dt.Rows.Add(3, "Banu")
            ' The callbacks are, in order: show, filter, add, edit and delete, and each records
            ' its name. show fills the grid, and filter puts the search text into {0}. The lambdas
            ' read show, which is assigned before any of them runs.
            show = New JpDataShow(db, Sub()
                                          calls.Add("show")
                                          show.getDatagridview.DataSource = dt
                                      End Sub,
                                  Sub()
                                      calls.Add("filter")
                                      show.Filter("nama like '%{0}%'")
                                  End Sub,
                                  Sub() calls.Add("add"), Sub() calls.Add("edit"), Sub() calls.Add("delete"))
            ' TopLevel False lets the screen sit docked inside main as a child control.
            show.TopLevel = False
            show.Dock = DockStyle.Fill
            main.Controls.Add(show)
            main.Show()
            show.Show()
            Dim grid As JpDatagridView = show.getDatagridview
            ' Showing the screen calls the show callback once.
            Assert.Equal({"show"}, calls)

            grid.Focus()
            ' A letter typed on the main form lands in the search box. b leaves Budi and Banu.
            main.Ketik("b")
            Assert.Equal("b", show.tCari.Text)
            Assert.True(show.tCari.Focused)
            main.Tekan(Keys.Delete)             ' erases in the search box, deletes no row
            Assert.DoesNotContain("delete", calls)
            Assert.Equal(2, grid.Rows.Count)
            main.Tekan(Keys.Escape)
            ' Escape empties the search, and all three rows return.
            Assert.Equal({"", "3"}, {show.tCari.Text, grid.Rows.Count.ToString})
            grid.setBaris(0)
            main.Tekan(Keys.Down)
            Assert.Equal(1, grid.CurrentRow.Index)
            main.Tekan(Keys.Up)
            Assert.Equal(0, grid.CurrentRow.Index)
            calls.Clear()
            ' Expected mapping: F1 add, F2 edit, Enter edit, Delete delete, F5 show. The context
            ' menu's cxEdit and cxHapus then call edit and delete.
            For Each k In {Keys.F1, Keys.F2, Keys.Enter, Keys.Delete, Keys.F5}
                main.Tekan(k)
            Next
            show.cxEdit.PerformClick()
            show.cxHapus.PerformClick()
            Assert.Equal({"add", "edit", "edit", "delete", "show", "edit", "delete"}, calls)
            main.Close()
        Finally
            JpStartUp.FrmMain = old
        End Try
    End Sub

    <Fact>
    Sub LevelScreen_SavesTicksThatLevelsReportsAndKeepsTheOperatorsOwnLevel()
        ' tbadmin holds one operator, gudang1, at level Gudang. It is used to check that renaming
        ' a level moves its operators.
        db.Execute("drop table if exists _tblevel, _tbmenu, tbadmin;" &
                   "create table tbadmin (username varchar(100), password varchar(255), level varchar(100));" &
                   "insert into tbadmin values ('gudang1', 'x', 'Gudang')", True, True, False)
        ' RootMenu and ChildMenu are Shared, so they are cleared before this menu set is built.
        JpLevel.RootMenu.Clear() : JpLevel.ChildMenu.Clear()
        ' Three levels with indexes 0 to 2. After its parent, each JpLevelMenu holds one tick per
        ' level index. So data is on for all, data_barang for indexes 0 and 2, and laporan for
        ' index 0 only.
        Dim lv As New JpLevel With {
            .List = New JpLevelList(New JpLevelItem("Administrator", "Semua", 0), New JpLevelItem("Kasir", "Jual", 1), New JpLevelItem("Gudang", "Stok", 2)),
            .ListMenu = New JpLevelListMenu(New JpLevelMenu("data", "root", "1", "1", "1"), New JpLevelMenu("data_barang", "data", "1", "0", "1"),
                                            New JpLevelMenu("laporan", "root", "1", "0", "0"))}
        JpLevel.dblevel = db
        JpLevel.InstallLevel()
        Dim oldSetting = JpStartUp.mSetting
        JpStartUp.mSetting = New JpSetting()
        ' level_index is the operator's own level, 1 here, which is Kasir.
        JpLog.Log("level_index") = "1"
        Dim f As frmLevel = JpLevel.GetFormLevel()
        Try
            f.Show()
            Dim menus = AllControls(f.pLevel).OfType(Of JpLevelControl).ToDictionary(Function(m) m.NamaMenu)
            Dim levels = Function() f.dgv.Rows.Cast(Of DataGridViewRow).Select(Function(x) x.Cells("nama_level").Value.ToString)
            ' The grid lists Kasir and Gudang, not Administrator.
            Assert.Equal({"Kasir", "Gudang"}, levels())
            ' The operator's own level: its ticks cannot be changed, and it cannot be deleted.
            Assert.Equal({True, False, False}, {menus("data").Checked, menus("data_barang").Checked, menus("laporan").Checked})
            Assert.False(menus("laporan").Enabled)
            Using m As New MsgBoxes
                f.bHapus.PerformClick()
                Assert.Equal({"Tidak dapat menghapus level operator yang sedang aktif"}, m.Texts)
            End Using

            ' Row 1 is Gudang, whose ticks come from index 2 of each menu: 1, 1 and 0.
            f.dgv.setBaris(1)
            Assert.Equal({True, True, False}, {menus("data").Checked, menus("data_barang").Checked, menus("laporan").Checked})
            menus("laporan").Checked = True
            Using m As New MsgBoxes
                f.bSimpan.PerformClick()
                Assert.Equal({"Perubahan berhasil disimpan"}, m.Texts)
            End Using
            ' The stored value keeps ten slots, one per level index. Ticking laporan for index 2
            ' turns 1;0;0 into 1;0;1, with the remaining slots 0.
            Assert.Equal("1;0;1;0;0;0;0;0;0;0", Rows("select nilai from _tbmenu where nama_menu='laporan'").Rows(0)(0))
            Assert.Equal("Gudang", JpTools.GetDRow(f.dgv, "nama_level"))
            ' Levels reads the tick at the current level_index: false for 1, true once it is 2.
            Assert.False(JpLevel.Levels("laporan"))
            JpLog.Log("level_index") = "2"
            Assert.True(JpLevel.Levels("laporan"))
            JpLog.Log("level_index") = "1"

            ' Renaming a level moves its operators to the new name.
            f.bEdit.PerformClick()
            Dim fe = OpenForm("Edit Level")
            Assert.Equal({"Gudang", "2"}, {Box(fe, "Nama Level").Text, Box(fe, "Level Index").Text})
            Box(fe, "Nama Level").Text = "Logistik"
            CType(Box(fe, "Update Data"), Button).PerformClick()
            Assert.Equal({"Kasir", "Logistik"}, levels())
            Assert.Equal("Logistik", Rows("select level from tbadmin").Rows(0)(0))

            Using New MsgBoxes("Yes")
                f.bHapus.PerformClick()
            End Using
            Assert.Equal({"Kasir"}, levels())
            ' Deleting leaves the level's row in _tblevel with status 0.
            Assert.Equal("0", Rows("select status from _tblevel where nama_level='Logistik'").Rows(0)(0).ToString)
        Finally
            f.Close()
            JpStartUp.mSetting = oldSetting
        End Try
    End Sub
End Class
