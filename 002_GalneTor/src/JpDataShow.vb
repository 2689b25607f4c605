''' <summary>
''' A reusable data screen made of a grid, a search box and Add, Edit, Delete and Reload buttons,
''' driven by a database and five callbacks that the caller passes in. Showing the screen or
''' clicking Reload runs the show callback, and each change to the search text runs the filter
''' callback. The buttons, the context menu and a double-click all pass through the buttons' Click
''' events into the matching callback. Datasource and Filter fill and narrow the grid, and the main
''' form's key events are hooked so typing and shortcut keys work anywhere until the screen is
''' disposed.
''' </summary>
Public Class JpDataShow
#Region "Variable"
    ''' <summary>
    ''' Source of the grid's rows, used only by Datasource.
    ''' </summary>
    Private Database As JpDatabase
    Private Table As String
    ''' <summary>
    ''' Callbacks supplied by the constructor; each event handler below does nothing but invoke one
    ''' of them.
    ''' </summary>
    Private CallShow, CallFilter, CallAdd, CallEdit As Action
    Private CallDelete As Action
#End Region
#Region "DataGridView"
    ''' <summary>
    ''' Main form whose keystrokes this screen listens to, so shortcuts work even when focus is
    ''' outside the screen.
    ''' </summary>
    Private WithEvents FrmMain As Form
#End Region
#Region "Declare"
    Public Function getContextMenu() As ContextMenuStrip
        Return cxmenu
    End Function
    Public Function getDatagridview() As DataGridView
        Return Dgv
    End Function
    Sub New(ByVal database As JpDatabase, ByVal callShow As Action, ByVal callFilter As Action, ByVal callAdd As Action, ByVal callEdit As Action, ByVal callDelete As Action)
        ' With On Error Resume Next, any failing step is skipped and the constructor goes on with
        ' the next one.
        On Error Resume Next
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        FrmMain = JpStartUp.FrmMain
        ' KeyPreview lets the form raise KeyPress and KeyDown before the focused child control
        ' gets the key; without it, the handlers hooked below would seldom fire.
        FrmMain.KeyPreview = True
        Me.Database = database
        Me.Table = Table
        Me.CallShow = callShow
        Me.CallFilter = callFilter
        Me.CallAdd = callAdd
        Me.CallEdit = callEdit
        Me.CallDelete = callDelete

        JpBtnImg.SetBtnImg(New JpBtnImg() {New JpBtnImg(bTambah, My.Resources.IconSet.Add16), New JpBtnImg(bEdit, My.Resources.IconSet.Edit16), New JpBtnImg(bHapus, My.Resources.IconSet.Delete16), New JpBtnImg(bReload, My.Resources.IconSet.Refresh16)})

        AddHandler tCari.TextChanged, AddressOf dataFilter
        ' A VisibleChanged event fires both on showing and on hiding; dataShow reloads only on
        ' showing.
        AddHandler Me.VisibleChanged, AddressOf dataShow
        AddHandler bTambah.Click, AddressOf dataAdd
        AddHandler bEdit.Click, AddressOf dataEdit
        AddHandler bHapus.Click, AddressOf dataDelete
        AddHandler bReload.Click, AddressOf dataShow

        ' These handlers live on the main form, not on this screen, so they are removed again in
        ' JpDataShow_Disposed.
        AddHandler FrmMain.KeyPress, AddressOf FrmMain_KeyPress
        AddHandler FrmMain.KeyDown, AddressOf FrmMain_KeyDown
    End Sub
    Public Sub SelectRow(ByVal value As String, Optional ByVal col As Integer = 0)
        Me.Dgv.SetBarisX(value, col)
    End Sub
    Public Function Datasource(ByVal query As String) As DataGridView
        ' The grid is rebound to a fresh table on each call, and it is returned so the caller can
        ' go on setting it up.
        Me.Dgv.DataSource = Me.Database.GetDatatable(query, True)
        Return Me.Dgv
    End Function
    Public Function Filter(ByVal query As String) As TextBox
        ' The query is a format string, and {0} receives the search text, its quotes doubled.
        Me.Dgv.Filter(String.Format(query, Me.tCari.Text.Replace("'", "''")))
        Return Me.tCari
    End Function
#End Region
#Region "Event"
    Private Sub dataShow(ByVal sender As Object, ByVal e As EventArgs)
        If Me.Visible Then CallShow.Invoke()
    End Sub
    Private Sub dataFilter(ByVal sender As Object, ByVal e As EventArgs)
        ' Each text change pulls focus into the search box, so once a key typed elsewhere lands
        ' there, the following keys go to the box directly.
        If Not tCari.Focused Then tCari.Focus()
        ' Chr(22) is Ctrl+V typed through FrmMain_KeyPress; it is swapped for the clipboard text.
        If tCari.Text.Contains(Chr(22)) Then
            tCari.Text = Replace(tCari.Text, Chr(22), Clipboard.GetText())
            tCari.SelectionStart = tCari.TextLength

        End If
        CallFilter.Invoke()
    End Sub
    Private Sub dataAdd(ByVal sender As Object, ByVal e As EventArgs)
        CallAdd.Invoke()
    End Sub
    Private Sub dataEdit(ByVal sender As Object, ByVal e As EventArgs)
        CallEdit.Invoke()
    End Sub
    Private Sub dataDelete(ByVal sender As Object, ByVal e As EventArgs)
        CallDelete.Invoke()
    End Sub
#End Region
#Region "Button Tambah Edit Tampil Delete"
    Private Sub FrmMain_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        On Error Resume Next
        ' Since the hooks sit on the shared main form, a hidden or disabled screen must ignore
        ' keys.
        If Not Me.Enabled Or Not Me.Visible Then Return
        With tCari
            ' When the box already has focus it handles the key itself, so keys are copied only
            ' when focus is elsewhere.
            If Not .Focused Then
                ' Esc is not typed; FrmMain_KeyDown clears the box instead.
                If Asc(e.KeyChar) = 27 Then Exit Sub
                If e.KeyChar = ControlChars.Back Then
                    ' On an empty box Left gets a length of -1 and raises an error, which On Error
                    ' Resume Next skips, so the box stays empty.
                    .Text = Microsoft.VisualBasic.Left(.Text, Len(.Text) - 1)
                Else
                    ' Enter and Tab are not typed into the box; Enter opens Edit in FrmMain_KeyDown.
                    If Not e.KeyChar = ControlChars.Cr And Not e.KeyChar = ControlChars.Tab Then
                        ' With a selection, for instance after Ctrl+A, the typed character
                        ' replaces the whole selected text instead of being added at the end.
                        If .SelectionLength = 0 Then
                            .AppendText(e.KeyChar)
                        Else
                            .SelectedText = e.KeyChar
                        End If
                    End If
                End If

                ' Char 1 is Ctrl+A, which the branch above has already appended. For "abc" the box
                ' briefly holds "abc" plus Chr(1), is cut back to "abc", and then all of it is
                ' selected.
                If Asc(e.KeyChar) = 1 Then
                    .Focus()
                    .Text = Microsoft.VisualBasic.Left(.Text, Len(.Text) - 1)
                    .SelectAll()
                    e.Handled = True
                End If

            End If

        End With
    End Sub
    Private Sub FrmMain_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        If Not Me.Enabled Or Not Me.Visible Then Return
        Try
            Select Case e.KeyCode

                Case Keys.Escape
                    ' Clearing the box fires TextChanged, so the filter callback runs with empty
                    ' search text.
                    If Dgv.Visible Then tCari.Clear()
                    e.Handled = True
                Case Keys.Down
                    If Dgv.Visible Then
                        With Dgv
                            .Focus()
                            ' If the grid has no current row, CurrentRow is Nothing and the Try
                            ' below swallows the error, so the key does nothing.
                            .setBaris(.CurrentRow.Index + 1, 1)
                            e.Handled = True
                        End With
                    End If
                Case Keys.Up
                    If Dgv.Visible Then
                        With Dgv
                            .Focus()
                            .setBaris(.CurrentRow.Index - 1, 1)
                            e.Handled = True
                        End With
                    End If
                Case Keys.Apps
                ' Only F1, F2/Enter, F5 and Delete choose a button here; every other key leaves by
                ' Exit Sub, so tombol is always set when it reaches PerformClick.
                Case Else
                    Dim tombol As Button
                    If e.KeyCode = Keys.F1 Then
                        tombol = bTambah

                    ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.Return Then
                        tombol = bEdit
                        e.Handled = True
                    ElseIf e.KeyCode = Keys.F5 Then
                        tombol = bReload
                    ElseIf e.KeyCode = Keys.Delete Then
                        ' Delete in a text box erases text there.
                        Dim fokus As Control = FrmMain.ActiveControl
                        ' The walk goes through nested containers to reach the control that really
                        ' has focus. If it ends on a text box, such as tCari, Delete is left to
                        ' edit that text and no record is deleted.
                        While TypeOf fokus Is ContainerControl
                            fokus = CType(fokus, ContainerControl).ActiveControl
                        End While
                        If TypeOf fokus Is TextBoxBase Then Exit Sub
                        tombol = bHapus
                    Else
                        Exit Sub
                    End If

                    ' Pressing the button rather than calling the callback keeps keys, menu items
                    ' and clicks on a single path.
                    tombol.PerformClick()
                    e.Handled = True
            End Select
        Catch ex As Exception
        End Try

    End Sub
#End Region

    Private Sub JpDataShow_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        With ToolTip1
            .SetToolTip(bSort, "Urut berdasarkan")
            .SetToolTip(bFilter, "Filter berdasarkan")
        End With
    End Sub

    Private Sub cxEdit_Click(sender As System.Object, e As System.EventArgs) Handles cxEdit.Click
        bEdit.PerformClick()
    End Sub

    Private Sub cxHapus_Click(sender As System.Object, e As System.EventArgs) Handles cxHapus.Click
        bHapus.PerformClick()
    End Sub
    Private Sub Dgv_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Dgv.CellContentClick
    End Sub
    Private Sub Dgv_CellContextMenuStripNeeded(sender As Object, e As System.Windows.Forms.DataGridViewCellContextMenuStripNeededEventArgs) Handles Dgv.CellContextMenuStripNeeded
        ' A header row has index -1 and gets no menu.
        If e.RowIndex < 0 Then Return
        Try
            ' Because sender is Object, setBaris is bound late at run time. Any error there is
            ' swallowed and leaves e.ContextMenuStrip unset.
            sender.setBaris(e.RowIndex)
            e.ContextMenuStrip = Me.cxmenu
            e.ContextMenuStrip.Show()
        Catch ex As Exception
        End Try
        Return
    End Sub

    ''' <summary>
    ''' Mono's grid never raises CellContextMenuStripNeeded, so a right click on a cell raises it
    ''' here and shows the menu it hands back at the pointer, as Windows' grid does.
    ''' </summary>
    Private Sub Dgv_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles Dgv.CellMouseDown
        If e.Button <> MouseButtons.Right Then Return
        ' The arguments start with no menu, so if the handler returns early for a header row,
        ' nothing is shown.
        Dim args As New DataGridViewCellContextMenuStripNeededEventArgs(e.ColumnIndex, e.RowIndex)
        Dgv_CellContextMenuStripNeeded(sender, args)
        If args.ContextMenuStrip IsNot Nothing Then args.ContextMenuStrip.Show(Cursor.Position)
    End Sub

    ''' <summary>
    ''' The main form outlives this screen, so its key handlers are let go with the screen.
    ''' </summary>
    Private Sub JpDataShow_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' RemoveHandler on a form that is Nothing would raise an error.
        If FrmMain Is Nothing Then Return
        RemoveHandler FrmMain.KeyPress, AddressOf FrmMain_KeyPress
        RemoveHandler FrmMain.KeyDown, AddressOf FrmMain_KeyDown
    End Sub

    ''' <summary>
    ''' A double-click takes the same route as the Edit button.
    ''' </summary>
    Private Sub Dgv_CellMouseDoubleClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles Dgv.CellMouseDoubleClick
        bEdit.PerformClick()
    End Sub
End Class
