Imports System.Drawing
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient

''' <summary>
''' Builds an entry form at run time from the JpDataItem list given to the constructor, with labels
''' in one column and inputs in another. It fills the form from a grid row when editing, checks the
''' input, and writes one row of Table through JpDatabase. It also deletes the grid's current row
''' after asking for confirmation.
''' </summary>
Public Class JpDataInput
    Private WithEvents frm As Form = New Form
    Private WithEvents Owner As Form = New Form
    ''' <summary>
    ''' Item a and ListControl(a) describe the same field. LoadForm adds exactly one control per
    ''' item, and Kosongkan and SimpanData look controls up by that shared index.
    ''' </summary>
    Private ListItem As List(Of JpDataItem) = New List(Of JpDataItem)
    Private Database As JpDatabase
    Private Table As String
    ''' <summary>
    ''' Holds a placeholder Label for each ItemID and AdaptifItem entry and the input control for
    ''' every other kind. A password retype box is not stored here; it is reached through
    ''' JpPasswordData.RePassword.
    ''' </summary>
    Private ListControl As New List(Of Control)
    ''' <summary>
    ''' Every action in this array runs, in order, after each successful save, whichever mode the
    ''' form is in.
    ''' </summary>
    Private CallBack() As Action
    ''' <summary>
    ''' After a successful edit, receives DataLama as the first argument and DataBaru as the second.
    ''' </summary>
    Private CallBackEdit As Action(Of Collection, Collection)
    Private HandlerEdit As Action(Of Collection, Collection)
    ''' <summary>
    ''' After a successful insert, receives DataBaru, just before the form is cleared for the next
    ''' entry.
    ''' </summary>
    Private CallBackAdd As Action(Of Collection)
    ''' <summary>
    ''' Called after a successful save, before the CallBack actions; its return value is stored in
    ''' ResultFunc.
    ''' </summary>
    Private CallFunc As Func(Of Object)
    ''' <summary>
    ''' Chooses the edit or add path in LoadForm, SimpanData and CheckDuplicate: fill from dgvRow or
    ''' start blank, Edit or Add, and close or reset after saving.
    ''' </summary>
    Private IsEdit As Boolean
    ''' <summary>
    ''' The row the default property reads and writes. ShowEdit and Delete set it, and the default
    ''' property is only usable after one of them has run.
    ''' </summary>
    Private dgvRow As DataGridViewRow
    ''' <summary>
    ''' Name of the key column. Its value in dgvRow forms the WHERE clause of an edit and of a
    ''' delete.
    ''' </summary>
    Private ID As String
    ''' <summary>
    ''' When set, it is joined with " and " onto the edit's key condition, so it must be a bare SQL
    ''' condition.
    ''' </summary>
    Private Filter As String
    Public ResultFunc As Object
    Private Sub SendResult(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    ''' <summary>
    ''' Filled by LoadForm in edit mode with each field's text as loaded from the row, keyed by item
    ''' name. For passwords this is the stored form, before decoding.
    ''' </summary>
    Private DataLama As Collection
    ''' <summary>
    ''' Rebuilt on every save with the values written, keyed by item name. Adaptive fields are not
    ''' included.
    ''' </summary>
    Private DataBaru As Collection

    ''' <summary>
    ''' The order of DataItem sets both the order of the fields on the form and the index pairing
    ''' with ListControl. Every query runs against table through database.
    ''' </summary>
    Sub New(ByVal database As JpDatabase, ByVal table As String, ByVal ParamArray DataItem() As JpDataItem)
        ListItem = DataItem.ToList
        Me.Database = database
        Me.Table = table
    End Sub

    ''' <summary>
    ''' Add mode: after each successful insert the callbacks run and the form is cleared instead of
    ''' closed, so several rows can be entered in one session.
    ''' </summary>
    Sub ShowAdd(ByVal owner As Form, ByVal judulForm As String, ByVal ParamArray callback() As Action)
        Me.CallBack = callback
        Me.IsEdit = False
        Me.Owner = owner
        frm.Text = judulForm
        AddHandler frm.Load, AddressOf LoadForm
        JpTools.ShowForm(frm, owner)
    End Sub

    ''' <summary>
    ''' Add mode whose callback receives the saved values (DataBaru) after each successful insert.
    ''' </summary>
    Sub ShowAdd(ByVal owner As Form, ByVal judulForm As String, ByVal callBackAdd As Action(Of Collection))
        Me.CallBackAdd = callBackAdd
        Me.IsEdit = False
        Me.Owner = owner
        frm.Text = judulForm
        AddHandler frm.Load, AddressOf LoadForm
        JpTools.ShowForm(frm, owner)
    End Sub

    ''' <summary>
    ''' Add mode that also calls callfunc after each successful insert and keeps its result in
    ''' ResultFunc for the caller.
    ''' </summary>
    Sub ShowAdd(ByVal owner As Form, ByVal judulForm As String, ByVal callfunc As Func(Of Object), ByVal ParamArray callback() As Action)
        Me.CallFunc = callfunc
        Me.CallBack = callback
        Me.IsEdit = False
        Me.Owner = owner
        frm.Text = judulForm
        AddHandler frm.Load, AddressOf LoadForm
        AddHandler frm.FormClosed, AddressOf SendResult
        JpTools.ShowForm(frm, owner)
    End Sub

    ''' <summary>
    ''' Edit mode for the grid's current row; with no current row the form is not shown. The row is
    ''' later updated WHERE ID = that row's value.
    ''' </summary>
    Sub ShowEdit(ByVal owner As Form, ByVal judulForm As String, ByVal dgv As DataGridView, ByVal ID As String, _
                 ByVal callBackEdit As Action(Of Collection, Collection), _
                 Optional ByVal handlerEdit As Action(Of Collection, Collection, Boolean) = Nothing)
        Dim r = dgv.CurrentRow
        If r Is Nothing Then Exit Sub
        Me.dgvRow = r
        Me.CallBackEdit = callBackEdit
        Me.IsEdit = True
        Me.ID = ID
        Me.Owner = owner
        frm.Text = judulForm
        AddHandler frm.Load, AddressOf LoadForm
        JpTools.ShowForm(frm, owner)
    End Sub

    ''' <summary>
    ''' Same as the overload without filter, except the filter condition is added to the update's
    ''' WHERE clause.
    ''' </summary>
    Sub ShowEdit(ByVal owner As Form, ByVal judulForm As String, ByVal dgv As DataGridView, ByVal ID As String, ByVal filter As String, _
                 ByVal callBackEdit As Action(Of Collection, Collection), _
                 Optional ByVal handlerEdit As Action(Of Collection, Collection, Boolean) = Nothing)
        Dim r = dgv.CurrentRow
        If r Is Nothing Then Exit Sub
        Me.dgvRow = r
        Me.CallBackEdit = callBackEdit
        Me.IsEdit = True
        Me.ID = ID
        Me.Owner = owner
        frm.Text = judulForm
        Me.Filter = filter
        AddHandler frm.Load, AddressOf LoadForm
        JpTools.ShowForm(frm, owner)
    End Sub

    ''' <summary>
    ''' Edit mode whose actions run after a successful update; with no current row nothing is shown.
    ''' </summary>
    Sub ShowEdit(ByVal owner As Form, ByVal judulForm As String, ByVal dgv As DataGridView, ByVal ID As String,
                 ByVal ParamArray callback() As Action)
        Dim r = dgv.CurrentRow
        If r Is Nothing Then Exit Sub
        Me.dgvRow = r
        Me.CallBack = callback
        Me.IsEdit = True
        Me.ID = ID
        Me.Owner = owner
        frm.Text = judulForm
        AddHandler frm.Load, AddressOf LoadForm
        JpTools.ShowForm(frm, owner)
    End Sub

    ''' <summary>
    ''' Edit mode with both an extra WHERE condition and plain actions to run after the update.
    ''' </summary>
    Sub ShowEdit(ByVal owner As Form, ByVal judulForm As String, ByVal dgv As DataGridView, ByVal ID As String, ByVal filter As String,
                 ByVal ParamArray callback() As Action)
        Dim r = dgv.CurrentRow
        If r Is Nothing Then Exit Sub
        Me.dgvRow = r
        Me.CallBack = callback
        Me.IsEdit = True
        Me.ID = ID
        Me.Owner = owner
        frm.Text = judulForm
        Me.Filter = filter
        AddHandler frm.Load, AddressOf LoadForm
        JpTools.ShowForm(frm, owner)
    End Sub

    ''' <summary>
    ''' Deletes the grid's current row by its ID value. With clear False the row is kept and cmd is
    ''' applied as an UPDATE SET clause instead. A handler that returns True stops everything before
    ''' the confirmation prompt.
    ''' </summary>
    Sub Delete(ByVal dgv As DataGridView, ByVal ID As String, Optional ByVal caption As String = "", _
               Optional ByVal callbackdelete As Action(Of Collection) = Nothing, Optional ByVal clear As Boolean = True, _
               Optional ByVal cmd As String = "status=0", Optional ByVal handler As Func(Of Collection, Boolean) = Nothing)
        Dim r = dgv.CurrentRow
        If r Is Nothing Then Exit Sub
        Dim DataDelete As Collection = New Collection
        ' Every cell value is collected under its column name. Collection.Add throws on a repeated
        ' key, so the grid's column names must be distinct.
        For Each c As DataGridViewCell In r.Cells
            DataDelete.Add(c.Value, dgv.Columns(c.ColumnIndex).Name)
        Next
        If Not handler Is Nothing Then
            If handler.Invoke(DataDelete) Then
                Exit Sub
            End If
        End If
        ' Must be set before Me(caption) and Me(ID) below, since the default property reads
        ' dgvRow.
        Me.dgvRow = r
        ' The prompt shows the value of the caption column, falling back to the key column's
        ' value.
        If caption = "" Then caption = ID
        If MsgBox("Apakah anda akan menghapus " & Me(caption) & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Hapus Data") = MsgBoxResult.No Then Exit Sub
        If clear Then
            ' Doubling single quotes keeps the value inside the SQL literal; for example, it's
            ' becomes it''s.
            Database.Delete(Table, ID & "='" & Replace(Me(ID), "'", "''") & "'")
        Else : Database.Execute("update " & Table & " set " & cmd & " where " & ID & "='" & Replace(Me(ID), "'", "''") & "'", True, True, True, Nothing)
        End If
        If Not callbackdelete Is Nothing Then callbackdelete.Invoke(DataDelete)
    End Sub
    Private flp1 As FlowLayoutPanel
    Private flp2 As FlowLayoutPanel
    ''' <summary>
    ''' Runs on the form's Load event. It puts labels in flp1 and inputs in flp2, fills them from
    ''' the row in edit mode, adds the two buttons, lines each label up with its input, and sizes
    ''' the form. Add mode ends by clearing the fields.
    ''' </summary>
    Private Sub LoadForm(ByVal sender As Object, ByVal e As EventArgs)
        ' Reset on every load, so DataLama holds only this showing's original values.
        DataLama = New Collection
        With frm
            flp1 = New FlowLayoutPanel
            flp2 = New FlowLayoutPanel
            .Controls.Add(flp1)
            .Controls.Add(flp2)
            With flp1
                .Dock = DockStyle.Left
                .Padding = New Padding(10, 15, 5, 0)
                .AutoSize = True
                .FlowDirection = Windows.Forms.FlowDirection.TopDown
            End With
            With flp2
                .Dock = DockStyle.Left
                .Padding = New Padding(0, 15, 15, 0)
                .AutoSize = True
                .FlowDirection = Windows.Forms.FlowDirection.RightToLeft
                ' One box a row (200 wide, margins and padding), as Windows' docking lays it out; Mono's
                ' docking would put them all in one row.
                .MaximumSize = New Size(221, 0)
                ' Both panels dock left. Bringing flp2 to the front makes it dock after flp1, so
                ' the inputs sit to the right of the labels.
                .BringToFront()
            End With

            For a = 0 To ListItem.Count - 1
                Dim item = ListItem(a)
                ' An ID has no visible input. Its value is generated at save time, and the Label
                ' only keeps ListControl aligned with ListItem.
                If item.KelasItem = JpDataItem.JpKelasItem.ItemID Then
                    ListControl.Add(New Label)
                ElseIf item.KelasItem = JpDataItem.JpKelasItem.AdaptifItem Then
                    ' Each row of itm.Rows becomes one label and input. The row's Name column
                    ' gives the label text, and its Type column picks the input kind. All the
                    ' inputs share AccessibleName = NamaItem, which is how Kosongkan and
                    ' SimpanData find them again, in flp2 order.
                    Dim itm = CType(item.Items, JpAdaptifItem)
                    ListControl.Add(New Label)
                    For b = 0 To itm.Rows.Count - 1
                        Dim row = itm.Rows(b)
                        Dim Label2 As Label = New Label
                        With Label2
                            .Text = row.Item(itm.Name)
                            .Padding = New Padding(0, 3, 0, 8)
                            .Font = New Font(.Font.FontFamily, 10)
                            .AutoSize = True
                        End With
                        Dim adaptifItem As Control = Nothing
                        With row
                            Select Case .Item(itm.Type)
                                Case "Text"
                                    adaptifItem = New TextBox
                                Case "Number"
                                    adaptifItem = New JpIntTextbox
                                Case "List"
                                    Dim cb As New ComboBox
                                    With cb
                                        .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                                        .AutoCompleteSource = AutoCompleteSource.ListItems
                                        .FormattingEnabled = True
                                        ' Lists the distinct values of field b+1 of the
                                        ' '|'-separated column. For "red|M|cotton" with b = 1, the
                                        ' inner substring_index gives "red|M" and the outer one
                                        ' with -1 gives "M".
                                        .DataSource = Database.GetDatatable("select distinct(substring_index(substring_index(" & item.NamaItem & ",'|'," & b + 1 & "),'|',-1) ) as kategori from " & Table, True)
                                        .DisplayMember = "kategori"
                                    End With
                                    adaptifItem = cb
                            End Select
                        End With
                        flp1.Controls.Add(Label2)
                        flp2.Controls.Add(adaptifItem)
                        With adaptifItem
                            .Font = New Font(.Font.FontFamily, 10)
                            ' A width of 163 is kept so a "+" button can share the row; every
                            ' other input becomes 200 wide.
                            If Not .Width = 163 Then .Width = 200
                            ' The label text kept in Tag is what the validation and duplicate
                            ' messages show for this input.
                            .Tag = Label2.Text
                            .AccessibleName = item.NamaItem
                            AddHandler .KeyDown, AddressOf JpTools.KeyDownMove
                            ' Part b of the stored '|'-separated value. A value with fewer parts
                            ' yields Nothing for the missing ones.
                            If IsEdit Then adaptifItem.Text = Split(Me(item.NamaItem), "|").ElementAtOrDefault(b)
                        End With
                    Next
                Else
                    Dim Label As New Label
                    flp1.Controls.Add(Label)
                    With Label
                        ' A name such as unit_price is shown as "unit price".
                        .Text = Replace(item.NamaItem, "_", " ")
                        .Padding = New Padding(0, 3, 0, 8)
                        .Font = New Font(.Font.FontFamily, 10)
                        .AutoSize = True
                    End With
                    Dim control As Control = Nothing
                    Select Case item.KelasItem
                        Case JpDataItem.JpKelasItem.ItemPassword
                            Label.Padding = New Padding(0, 3, 0, 9)
                            control = New TextBox
                            With CType(control, TextBox)
                                Dim t As JpPasswordData = item.Items
                                ' With no PasswordChar given, the system password character masks
                                ' the box.
                                If t.PasswordChar = "" Then
                                    .UseSystemPasswordChar = True
                                Else : .PasswordChar = t.PasswordChar
                                End If
                            End With
                        Case JpDataItem.JpKelasItem.ItemCode
                            Label.Padding = New Padding(0, 3, 0, 9)
                            Dim t As JpItemCode = item.Items
                            ' Uses the textbox that JpItemCode owns rather than a new one, so that
                            ' object can reach the control shown here.
                            control = t.textbox
                        Case JpDataItem.JpKelasItem.Reguler
                            Label.Padding = New Padding(0, 3, 0, 9)
                            Select Case item.JenisItem
                                Case JpDataItem.JpJenisItem.StringData
                                    control = New TextBox
                                Case JpDataItem.JpJenisItem.NumberData
                                    control = New TextBox
                                    ' Key presses pass through JpTools.KeyPressNumber.
                                    AddHandler control.KeyPress, AddressOf JpTools.KeyPressNumber
                                Case JpDataItem.JpJenisItem.AccountingData
                                    control = New JpIntTextbox
                            End Select
                        ' The remaining kinds are combo boxes whose DropDownStyle comes from
                        ' item.Style.
                        Case Else
                            control = New ComboBox
                            With CType(control, ComboBox)
                                .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                                .AutoCompleteSource = AutoCompleteSource.ListItems
                                .DropDownStyle = item.Style
                                .FormattingEnabled = True
                            End With
                            Select Case item.KelasItem
                                Case JpDataItem.JpKelasItem.DistinctCollection
                                    Dim p As JpDistinctCollection = item.Items
                                    ' p.Filter is placed right after the table name, so it must be
                                    ' a whole clause. For example, column city on table customer
                                    ' with filter "where status=1" gives "select distinct(city) as
                                    ' city from customer where status=1".
                                    CType(control, ComboBox).DataSource = Database.GetDatatable(String.Format("select distinct({0}) as {0} from {1} {2}", item.NamaItem, Table, p.Filter), True)
                                    CType(control, ComboBox).DisplayMember = item.NamaItem
                                Case JpDataItem.JpKelasItem.ListCollection
                                    Dim p As JpListCollection = item.Items
                                    CType(control, ComboBox).Items.AddRange(p.Items)
                                    ' With an empty list, setting index 0 throws; the empty Catch
                                    ' leaves the combo with no selection.
                                    Try : CType(control, ComboBox).SelectedIndex = 0 : Catch ex As Exception : End Try
                                Case JpDataItem.JpKelasItem.DatasourceCollection
                                    Dim p As JpDatasourceCollection = item.Items
                                    CType(control, ComboBox).DataSource = p.Datasource
                                    CType(control, ComboBox).DisplayMember = p.DisplayMember
                                    ' With FuncAdd, the combo narrows to 163 so the "+" button
                                    ' fits beside it. 163 + 6 margin + 30 + 6 margin + 15 padding
                                    ' = 220, which is within flp2's 221 maximum. The button is
                                    ' added before the combo, so RightToLeft flow puts it on the
                                    ' right.
                                    If Not p.FuncAdd Is Nothing Then
                                        p.ComboBox = control
                                        control.Width = 163
                                        flp2.Controls.Add(p.BtnAdd)
                                        With p.BtnAdd
                                            .TabStop = False
                                            .Margin = New Padding(3, 2, 3, 3)
                                            .Size = New Size(30, 26)
                                            .Text = "+"
                                            .BackColor = Color.FromKnownColor(KnownColor.Control)
                                            .Visible = True
                                        End With
                                    End If
                            End Select
                    End Select
                    ' Only the first control is recorded, so the retype box added on a second loop
                    ' pass never gets a ListControl slot.
                    ListControl.Add(control)
                    Dim process As Boolean = True
                    ' Runs once for most items. A password with ReType runs a second pass for
                    ' RePassword, with process False: that box is left blank in edit mode, stays
                    ' out of DataLama, and the loop exits after it.
                    While True
                        flp2.Controls.Add(control)
                        With control
                            .Font = New Font(.Font.FontFamily, 10)
                            If Not .Width = 163 Then .Width = 200
                            ' On the retype pass Label still refers to the first label, so the
                            ' retype box carries the password label's text, not the text of the
                            ' label added below.
                            .Tag = Label.Text
                            If IsEdit Then
                                If process Then
                                    ' Keeps the value loaded from the row so CheckDuplicate can
                                    ' exclude the row's own value while editing.
                                    control.AccessibleDescription = Me(item.NamaItem)
                                    control.Text = Me(item.NamaItem)
                                    ' Stored before any decoding, so for an encrypted password
                                    ' DataLama holds the encoded form.
                                    DataLama.Add(control.Text, item.NamaItem)
                                    If item.KelasItem = JpDataItem.JpKelasItem.ItemPassword Then
                                        ' The box shows the decoded value. On save, TulisKode2 is
                                        ' applied again when Encrypt is set.
                                        If item.Items.encrypt Then control.Text = JpGenerator.BacaKode2(control.Text)
                                    End If
                                Else : .Text = ""
                                End If
                            Else
                                If Not item.NilaiAwal Is Nothing Then .Text = item.NilaiAwal
                            End If
                            AddHandler .KeyDown, AddressOf JpTools.KeyDownMove
                        End With
                        If item.Focus Then control.Focus()
                        If item.KelasItem = JpDataItem.JpKelasItem.ItemPassword And process Then
                            Dim p As JpPasswordData = item.Items
                            If p.ReType Then
                                ' The next pass works on the retype box, under a new label built
                                ' from the same item name.
                                control = p.RePassword
                                Dim l As New Label
                                flp1.Controls.Add(l)
                                With l
                                    .Text = "Ulangi " & Replace(item.NamaItem, "_", " ")
                                    .Padding = New Padding(0, 3, 0, 9)
                                    .Font = New Font(.Font.FontFamily, 10)
                                    .AutoSize = True
                                End With
                                process = False
                            Else : Exit While
                            End If
                        Else : Exit While
                        End If
                    End While
                End If
            Next
            ' The save button runs SimpanData in both modes; only its caption differs.
            Dim Button As New Button
            flp2.Controls.Add(Button)
            With Button
                .BackColor = Color.FromKnownColor(KnownColor.Control)
                .Margin = New Padding(3, 10, 3, 3)
                .Font = New Font(.Font.FontFamily, 9)
                .Size = New Size(83, 30)

                If IsEdit Then
                    .Text = "Update Data"
                Else : .Text = "Simpan"
                End If
                AddHandler .Click, AddressOf SimpanData
            End With
            ' Closes the form in edit mode; in add mode it clears the fields through Kosongkan.
            Dim Button2 As New Button
            flp2.Controls.Add(Button2)
            With Button2
                .BackColor = Color.FromKnownColor(KnownColor.Control)
                .Margin = New Padding(3, 10, 3, 3)
                .Font = New Font(.Font.FontFamily, 9)
                .Size = New Size(83, 30)
                If IsEdit Then
                    .Text = "Batal"
                    AddHandler .Click, AddressOf TutupForm
                    JpBtnImg.SetBtnImg(New JpBtnImg() {New JpBtnImg(Button, My.Resources.IconSet.Save16), _
                                              New JpBtnImg(Button2, My.Resources.IconSet.Close16)})
                Else
                    .Text = "Reset"
                    AddHandler .Click, AddressOf Kosongkan
                    JpBtnImg.SetBtnImg(New JpBtnImg() {New JpBtnImg(Button, My.Resources.IconSet.Save16), _
                                              New JpBtnImg(Button2, My.Resources.IconSet.Refresh16)})

                End If
            End With
            ' Mono draws a label taller than its box and may start the boxes higher than the padding
            ' says: each label takes the height of its box's row, level with it (the boxes are flp2's
            ' controls other than buttons, in the labels' order).
            Dim boxes = flp2.Controls.Cast(Of Control).Where(Function(c) Not TypeOf c Is Button).ToArray
            ' The labels in flp1 and the non-button boxes in flp2 are added in matching pairs.
            ' ItemID adds neither, each adaptive row adds one of each, and a retype box comes with
            ' its own label. So index b refers to the same field in both.
            For b = 0 To flp1.Controls.Count - 1
                ' Starts the first label at the first box's outer top, so the two columns begin
                ' level.
                If b = 0 Then flp1.Padding = New Padding(10, boxes(0).Top - boxes(0).Margin.Top, 5, 0)
                With flp1.Controls(b)
                    .AutoSize = False
                    ' This replaces the paddings set earlier, since each label's height now comes
                    ' from its box.
                    .Padding = New Padding(0, 3, 0, 0)
                    ' A box 26 high with the default margins of 3 above and 3 below gives its
                    ' label a height of 32, which keeps each later label level with its box.
                    .Height = boxes(b).Height + boxes(b).Margin.Vertical
                End With
            Next
            ' Both panels autosize, so the form is exactly as wide as the two columns.
            .Width = flp1.Width + flp2.Width
            .Height = Button2.Top + 70
        End With
        ' A new entry starts from cleared fields.
        If Not IsEdit Then Kosongkan(sender, e)
    End Sub

    Sub TutupForm(ByVal sender As Object, ByVal e As EventArgs)
        frm.Close()
    End Sub

    ''' <summary>
    ''' Resets the form for another entry. On Error Resume Next makes any failing statement skip to
    ''' the next one, so an empty list or a failed cast does not stop the reset. Distinct lists are
    ''' reloaded so a value saved just now appears in them.
    ''' </summary>
    Sub Kosongkan(ByVal sender As Object, ByVal e As EventArgs)
        On Error Resume Next
        For a = 0 To ListItem.Count - 1
            Dim item = ListItem(a)
            Dim ctrl As Control = ListControl(a)
            If Not item.KelasItem = JpDataItem.JpKelasItem.ItemID Then
                If item.KelasItem = JpDataItem.JpKelasItem.DistinctCollection Then
                    Dim p As JpDistinctCollection = item.Items
                    With CType(ctrl, ComboBox)
                        .DataSource = Database.GetDatatable(String.Format("select distinct({0}) as {0} from {1} {2}", item.NamaItem, Table, p.Filter), True)
                        .DisplayMember = item.NamaItem
                    End With
                End If
                If item.Style = ComboBoxStyle.DropDownList Then
                    Dim d As ComboBox = CType(ctrl, ComboBox)
                    d.SelectedIndex = 0
                Else : ctrl.Text = ""
                End If
                If item.KelasItem = JpDataItem.JpKelasItem.ItemPassword Then
                    Dim p As JpPasswordData = item.Items
                    p.RePassword.Text = ""
                ElseIf item.KelasItem = JpDataItem.JpKelasItem.ItemCode Then
                    ' Shows the placeholder that SimpanData replaces with a generated code when
                    ' saving.
                    ctrl.Text = "OTOMATIS"
                ElseIf item.KelasItem = JpDataItem.JpKelasItem.AdaptifItem Then
                    ' Starts at 1 because substring_index counts fields from 1. This gives the
                    ' same field numbers as b + 1 in LoadForm.
                    Dim idx As Integer = 1
                    For Each obj As Control In flp2.Controls
                        If obj.AccessibleName = item.NamaItem Then
                            ' Only controls whose type is exactly ComboBox reload their list; text
                            ' and number boxes are just cleared.
                            If obj.GetType Is GetType(ComboBox) Then
                                Dim adaptifItem As ComboBox = obj
                                With adaptifItem
                                    .DataSource = Database.GetDatatable("select distinct(substring_index(substring_index(" & item.NamaItem & ",'|'," & idx & "),'|',-1) ) as kategori from " & Table, True)
                                    .DisplayMember = "kategori"
                                End With
                            End If
                            obj.Text = ""
                            idx += 1
                        End If
                    Next
                Else : ctrl.Text = ""
                End If
            Else : ctrl.Text = ""
            End If
            If item.Focus Then
                ctrl.Focus()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Me(column) reads or writes that column's cell in dgvRow, so it needs ShowEdit or Delete to
    ''' have set the row.
    ''' </summary>
    Default Friend Property GetRow(ByVal columnName As String) As String
        Get
            ' A database null reads as Nothing.
            If IsDBNull(dgvRow.Cells(columnName).Value) Then Return Nothing
            Return dgvRow.Cells(columnName).Value
        End Get
        Set(ByVal value As String)
            dgvRow.Cells(columnName).Value = value
        End Set
    End Property

    ''' <summary>
    ''' Checks all fields first; the first failure shows a message, focuses the control and returns
    ''' before anything is written. It then loads the row into the database object with Edit or Add,
    ''' one Items call per column, and Execute on Update. Only when Execute succeeds do the
    ''' callbacks run and the form close or reset.
    ''' </summary>
    Private Sub SimpanData(ByVal sender As Object, ByVal e As EventArgs)
        With Database
            For a = 0 To ListItem.Count() - 1
                Dim itm As JpDataItem = ListItem(a)
                If itm.KelasItem = JpDataItem.JpKelasItem.AdaptifItem Then
                    For Each ctrl As Control In flp2.Controls
                        If ctrl.AccessibleName = itm.NamaItem Then
                            ' Every part of an adaptive field is needed whether or not the item is
                            ' Required; empty text or "0" stops the save.
                            If ctrl.Text = "" Or ctrl.Text = "0" Then
                                MsgBox("Harap isi " & ctrl.Tag, MsgBoxStyle.Exclamation, "Data Kurang Lengkap")
                                ctrl.Focus()
                                Exit Sub
                            End If
                        End If
                    Next
                ElseIf itm.KelasItem = JpDataItem.JpKelasItem.ItemPassword Then
                    Dim ctrl As TextBox = ListControl(a)
                    If ctrl.Text.Length = 0 And itm.Required Then
                        MsgBox("Harap isi " & ctrl.Tag, MsgBoxStyle.Exclamation, "Data Kurang Lengkap") : ctrl.Focus() : Exit Sub
                    End If
                    Dim passdata As JpPasswordData = itm.Items
                    ' Checked even when the field is optional: with MinLength 6, "abc" is 3
                    ' characters and is rejected, and an empty box fails the same way.
                    If ctrl.Text.Length < passdata.MinLength Then
                        MsgBox(itm.NamaItem & " harus terdiri dari minimal " & passdata.MinLength & " digit karakter", MsgBoxStyle.Exclamation, "Kesalahan")
                        ctrl.Focus()
                        Exit Sub
                    End If
                    If passdata.ReType Then
                        Dim rp As TextBox = passdata.RePassword
                        ' The retype box must match exactly.
                        If rp.Text <> ctrl.Text Then
                            MsgBox("Harap ulangi " & itm.NamaItem & " dengan benar", MsgBoxStyle.Exclamation, "Kesalahan") : rp.Focus() : Exit Sub
                        End If
                    End If
                ElseIf itm.KelasItem = JpDataItem.JpKelasItem.ItemCode Then
                    Dim ctrl As TextBox = ListControl(a)
                    If ctrl.Text.Length = 0 And itm.Required Then
                        MsgBox("Harap isi " & ctrl.Tag, MsgBoxStyle.Exclamation, "Data Kurang Lengkap") : ctrl.Focus() : Exit Sub
                    End If
                    ' The placeholder is skipped because a fresh code is generated while saving.
                    If ctrl.Text = "OTOMATIS" Then
                    Else
                        If CheckDuplicate(itm, ctrl) Then Exit Sub
                    End If
                ElseIf itm.KelasItem = JpDataItem.JpKelasItem.Reguler Then
                    If itm.JenisItem = JpDataItem.JpJenisItem.AccountingData Then
                        Dim ctrl As JpIntTextbox = ListControl(a)
                        ' For accounting input, a Value of 0 counts as empty. The duplicate check
                        ' below reads the Value property instead of Text.
                        If ctrl.Value = 0 And itm.Required Then
                            MsgBox("Harap isi " & ctrl.Tag, MsgBoxStyle.Exclamation, "Data Kurang Lengkap") : ctrl.Focus()
                            Exit Sub
                        End If
                        If CheckDuplicate(itm, ctrl, "Value") Then Exit Sub
                    Else
                        Dim ctrl As TextBox = ListControl(a)
                        If ctrl.Text.Length = 0 And itm.Required Then
                            MsgBox("Harap isi " & ctrl.Tag, MsgBoxStyle.Exclamation, "Data Kurang Lengkap") : ctrl.Focus()
                            Exit Sub
                        End If
                        If CheckDuplicate(itm, ctrl) Then Exit Sub
                    End If
                ElseIf itm.KelasItem <> JpDataItem.JpKelasItem.ItemID Then
                    Dim ctrl As ComboBox = ListControl(a)
                    ' For lists whose entries are fixed, a required field needs a real selection:
                    ' an index of -1 or blank text fails.
                    If itm.Style = ComboBoxStyle.DropDownList Or itm.KelasItem = JpDataItem.JpKelasItem.DatasourceCollection Or itm.KelasItem = JpDataItem.JpKelasItem.ListCollection Then
                        If (ctrl.SelectedIndex < 0 Or ctrl.Text.Trim = "") And itm.Required Then
                            MsgBox("Harap pilih " & ctrl.Tag & " dengan benar", MsgBoxStyle.Exclamation, "Data Kurang Lengkap") : ctrl.Focus() : Exit Sub
                        End If
                    Else
                        If ctrl.Text.Length = 0 And itm.Required Then
                            MsgBox("Harap isi " & ctrl.Tag, MsgBoxStyle.Exclamation, "Data Kurang Lengkap") : ctrl.Focus() : Exit Sub
                        End If
                    End If
                    If CheckDuplicate(itm, ctrl) Then Exit Sub
                End If
            Next

            DataBaru = New Collection()
            If IsEdit Then
                ' With ID "kode" and a row value A'1, the condition is kode='A''1', with " and "
                ' plus Filter added when a filter is set.
                If ID.Length > 0 Then
                    .Edit(ID & "='" & Replace(Me(ID), "'", "''") & "' " & IIf(Filter = "", "", " and " & Filter))
                Else
                    Dim item As JpDataItem = ListItem.Where(Function(w) w.NamaItem.ToLower = ID.ToLower()).ElementAtOrDefault(0)
                    .Edit(item.NamaItem & "='" & Replace(Me(ID), "'", "''") & "' " & IIf(item.Filter = "", "", " and " & item.Filter))
                End If
            Else : .Add()
            End If

            'Manage Data Post
            For a = 0 To ListItem.Count() - 1
                Dim item As JpDataItem = ListItem(a)
                If item.KelasItem = JpDataItem.JpKelasItem.AdaptifItem Then
                    Dim parts As New List(Of String)
                    For Each ctrl As Control In flp2.Controls
                        If ctrl.AccessibleName = item.NamaItem Then
                            parts.Add(ctrl.Text)
                        End If
                    Next
                    ' The parts are joined in flp2 order, which is their row order, so "red" and
                    ' "M" are saved as "red|M". This matches the field numbers LoadForm reads
                    ' back.
                    .Items(item.NamaItem, String.Join("|", parts.ToArray), False)
                ElseIf item.KelasItem = JpDataItem.JpKelasItem.ItemPassword Then
                    Dim ctrl As TextBox = ListControl(a)
                    Dim passdata As JpPasswordData = item.Items
                    ' DataBaru gets the typed text, while the column gets the TulisKode2 form when
                    ' Encrypt is set.
                    DataBaru.Add(ctrl.Text, item.NamaItem)
                    .Items(item.NamaItem, IIf(passdata.Encrypt, JpGenerator.TulisKode2(ctrl.Text), ctrl.Text))
                ElseIf item.KelasItem = JpDataItem.JpKelasItem.ItemCode Then
                    Dim ctrl As TextBox = ListControl(a)
                    Dim itm As JpItemCode = item.Items
                    If ctrl.Text = "OTOMATIS" Then
                        ' The generated code is written back into the box so that DataBaru and the
                        ' form both show it.
                        ctrl.Text = itm.GetCode(Database, Table, item.NamaItem)
                    End If
                    DataBaru.Add(ctrl.Text, item.NamaItem)
                    .Items(item.NamaItem, ctrl.Text, False)
                ElseIf item.KelasItem = JpDataItem.JpKelasItem.Reguler Then
                    If item.JenisItem = JpDataItem.JpJenisItem.AccountingData Then
                        Dim ctrl As JpIntTextbox = ListControl(a)
                        .Items(item.NamaItem, ctrl.Value, False)
                        DataBaru.Add(ctrl.Value, item.NamaItem)
                    Else
                        Dim ctrl As TextBox = ListControl(a)
                        .Items(item.NamaItem, ctrl.Text, False)
                        DataBaru.Add(ctrl.Text, item.NamaItem)
                    End If
                ElseIf item.KelasItem = JpDataItem.JpKelasItem.ItemID Then
                    ' An edited row keeps its id.
                    If IsEdit Then Continue For
                    Dim itm As JpItemID = item.Items
                    Dim value As String
                    ' JpItemID produces the value for the new row from the database, the table and
                    ' the column.
                    value = itm.GetID(Database, Table, item.NamaItem)
                    .Items(item.NamaItem, value, False)
                    DataBaru.Add(value, item.NamaItem)
                ElseIf item.KelasItem <> JpDataItem.JpKelasItem.AdaptifItem Then
                    Dim ctrl As ComboBox = ListControl(a)
                    .Items(item.NamaItem, ctrl.Text, False)
                    DataBaru.Add(ctrl.Text, item.NamaItem)
                End If
            Next

            ' On failure nothing below runs, and the form keeps the entered values.
            If .Execute(.Update(Table, False), True, True, True, Nothing) Then
                If Not CallFunc Is Nothing Then ResultFunc = CallFunc.Invoke()
                If Not CallBack Is Nothing Then
                    For Each c In CallBack
                        c.Invoke()
                    Next
                End If
                If IsEdit Then
                    ' Edit mode passes the loaded values and the saved values, then closes the
                    ' form.
                    If Not CallBackEdit Is Nothing Then CallBackEdit.Invoke(DataLama, DataBaru)
                    frm.Close()
                Else
                    If Not CallBackAdd Is Nothing Then
                        CallBackAdd.Invoke(DataBaru)
                    End If
                    ' Add mode clears the form so the next row can be typed.
                    Kosongkan(sender, e)
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Returns True when the save must stop. With Prompt, the user may keep a duplicate by
    ''' answering Yes, and the check then returns False. Any mode other than NoUnique or Prompt
    ''' always stops on a duplicate.
    ''' </summary>
    Private Function CheckDuplicate(ByVal itm As JpDataItem, ByVal t As Control, Optional ByVal valueProperty As String = "Text") As Boolean
        If itm.Unique = JpDataItem.JpUnique.NoUnique Then Return False
        ' Reads the value through the named property, Text or Value, so one check serves text
        ' boxes and JpIntTextbox.
        Dim value As String = CallByName(t, valueProperty, CallType.Get)
        ' Adding "kode" with the value K01 and no filter gives "select kode from <table> where
        ' kode='K01'". When editing, the row's original value from AccessibleDescription is
        ' excluded, so an unchanged key does not count as its own duplicate.
        Dim dt As DataTable = Database.GetDatatable(String.Format("select {0} from {1} where {0}='{2}' {3} {4}", itm.NamaItem, Table, SqlText(value), IIf(itm.Filter = "", "", " and " & itm.Filter), IIf(IsEdit, " and " & itm.NamaItem & "<>'" & SqlText(t.AccessibleDescription) & "'", "")), True)
        If dt.Rows.Count > 0 Then
            MsgBox(String.Format("{0} {1} telah digunakan", t.Tag, value), MsgBoxStyle.Exclamation, "Data Ganda")
            If itm.Unique = JpDataItem.JpUnique.Prompt Then
                If MsgBox(String.Format("Apakah anda akan tetap menggunakan {0} ini ", StrConv(Replace(itm.NamaItem, "_", " "), VbStrConv.Lowercase)), MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Data Ganda") = MsgBoxResult.No Then t.Focus() : Return True
            Else : t.Focus() : Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Nothing is returned unchanged. Any other value goes through MySqlHelper.EscapeString so that
    ''' quote characters stay inside the quoted literal.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        If value Is Nothing Then Return value
        Return MySqlHelper.EscapeString(value)
    End Function

End Class
