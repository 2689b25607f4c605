' A filter box with a caption sits inside this panel, and its data grid is moved onto the panel's
' parent so the list can drop below the panel and outside its bounds. Text in the filter box,
' typed there or forwarded from the host form's key events, is put into a caller-supplied format
' string and passed to the grid's Filter. The grid shows only while the text is non-blank and rows
' remain. Enter, double-click, Delete and the Apps key raise events carrying the current row.
' SetDatasource must run before filtering or form keys take effect, since it supplies the format
' string and the form.
Imports Microsoft.VisualBasic.Strings
Imports Microsoft.VisualBasic.CallType
Imports Microsoft.VisualBasic.VBMath
Imports System.ComponentModel
Imports MySql.Data.MySqlClient

' tambahan pada contructor
<System.ComponentModel.DefaultEvent("DataSelected"), System.ComponentModel.ListBindable(False), System.Reflection.DefaultMember("getTextBoxFilter")> _
Partial Public Class JpTextDatagrid

    Friend dgvcolumns As DataGridViewColumnCollection
    ''' <summary>
    ''' Declared WithEvents, so assigning a form in SetDatasource attaches the KeyPress and KeyDown
    ''' handlers below and detaches them from any earlier form.
    ''' </summary>
    Private WithEvents frmMain As Form

    ''' <summary>
    ''' While any control in this array has focus, characters typed on the form are not copied into
    ''' the filter box.
    ''' </summary>
    Public PreventKeyControl() As Control

    ''' <summary>
    ''' Raised with the grid as sender, on Enter while the grid is visible or on a double-click with
    ''' a current row.
    ''' </summary>
    Public Event DataSelected(ByVal sender As Object, ByVal e As DataGridViewRowEventArgs)
    ''' <summary>
    ''' Raised on the Delete key while the grid is visible; the row passed is the grid's current
    ''' row.
    ''' </summary>
    Public Event DataDeleted(ByVal sender As Object, ByVal e As DataGridViewRowEventArgs)
    ''' <summary>
    ''' Raised on the Apps key while the grid is visible; the key is not marked handled.
    ''' </summary>
    Public Event KeyAppPressed(ByVal sender As Object, ByVal e As DataGridViewRowEventArgs)
    ''' <summary>
    ''' Relays the grid's own event unchanged, so hosts can give per-cell menus even though the
    ''' panel's ContextMenuStrip is hidden.
    ''' </summary>
    Public Event CellContextMenuStripNeeded(ByVal sender As Object, ByVal e As DataGridViewCellContextMenuStripNeededEventArgs)

    ''' <summary>
    ''' Composite format whose {0} receives the filter text with single quotes doubled. It stays
    ''' Nothing until SetDatasource runs, and filtering before then fails inside the Try in
    ''' T_Changed.
    ''' </summary>
    Private filterFormat As String
    ''' <summary>
    ''' Starts True; it gates only the KeyPress forwarding, not the KeyDown navigation.
    ''' </summary>
    Private bKeyPreview As Boolean = True

    Public Sub New()
        ' This call is required by the designer.
        Call InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.


    End Sub

    ''' <summary>
    ''' This and the following overrides only pass through to the base, but the attributes hide them
    ''' from the designer grid and IntelliSense. They also keep them out of designer code, and
    ''' Obsolete with True makes any use from code a compile error.
    ''' </summary>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Obsolete("", True)> Public Overrides Property ContextMenu() As System.Windows.Forms.ContextMenu
        Get
            Return MyBase.ContextMenu
        End Get
        Set(value As System.Windows.Forms.ContextMenu)
            MyBase.ContextMenu = value
        End Set
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Obsolete("", True)> Public Overrides Property ContextMenuStrip() As System.Windows.Forms.ContextMenuStrip
        Get
            Return MyBase.ContextMenuStrip
        End Get
        Set(value As System.Windows.Forms.ContextMenuStrip)
            MyBase.ContextMenuStrip = value
        End Set
    End Property


#Region " SelectionChanged event handling. "

    ''' <summary>
    ''' Obtained from the design-time site; at run time Site is normally Nothing and this stays
    ''' unset.
    ''' </summary>
    Private WithEvents SelectionService As System.ComponentModel.Design.ISelectionService

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), _
    DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete("", True)> _
    Public Overrides Property Site() As ISite
        Get
            Return MyBase.Site
        End Get
        Set(ByVal value As ISite)

            ' The old service's handlers are removed before the site changes, so re-siting the
            ' control does not attach them twice.
            If Not SelectionService Is Nothing Then
                RemoveHandler SelectionService.SelectionChanged, AddressOf Me.OnSelectionChanged
                RemoveHandler SelectionService.SelectionChanging, AddressOf Me.OnSelectionChanging
            End If

            MyBase.Site = value

            If MyBase.Site Is Nothing Then
                Return
            End If

            ' Asks the new site for the designer's selection service; a host without one leaves
            ' the handlers unattached.
            SelectionService = CType(Site.GetService(GetType(System.ComponentModel.Design.ISelectionService)), System.ComponentModel.Design.ISelectionService)

            If Not SelectionService Is Nothing Then
                AddHandler SelectionService.SelectionChanging, AddressOf Me.OnSelectionChanging
                AddHandler SelectionService.SelectionChanged, AddressOf Me.OnSelectionChanged
            End If
        End Set
    End Property

    Private Sub OnSelectionChanged(ByVal sender As Object, ByVal args As EventArgs)
        ' In the designer, the detached grid appears only while this control is the primary
        ' selection, so it does not cover other controls on the form.
        dgv.Visible = (GetSelectedComponents() = Name)
        Call dgv.BringToFront()
    End Sub

    Private Sub OnSelectionChanging(ByVal sender As Object, ByVal args As EventArgs)
        ' This event handler is optional. 
    End Sub

    ''' <summary>
    ''' Returns the site name of the primary selection when it is among the selected components,
    ''' otherwise an empty string.
    ''' </summary>
    Private Function GetSelectedComponents() As String
        Dim selectedComponentNames As String = String.Empty
        ' Sized from the count so CopyTo fills it exactly; an empty selection gives a zero-length
        ' array and the loop does not run.
        Dim selectedComponents(SelectionService.GetSelectedComponents().Count - 1) As Object
        SelectionService.GetSelectedComponents().CopyTo(selectedComponents, 0)

        Dim i As Integer
        For i = 0 To selectedComponents.Length - 1
            If SelectionService.PrimarySelection Is selectedComponents(i) Then
                selectedComponentNames = CType(selectedComponents(i), IComponent).Site.Name
            End If
        Next i

        Return selectedComponentNames

    End Function

#End Region

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), _
    DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete("", True)> _
    Public Overrides Property BindingContext() As System.Windows.Forms.BindingContext
        Get
            Return MyBase.BindingContext
        End Get
        Set(ByVal value As System.Windows.Forms.BindingContext)
            MyBase.BindingContext = value
        End Set
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), _
    DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete("", True)> _
    Public Overrides Sub ResetText()
        MyBase.ResetText()
    End Sub

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), _
    DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete("", True)> _
    Public Overrides Property AllowDrop() As Boolean
        Get
            Return MyBase.AllowDrop
        End Get
        Set(ByVal value As Boolean)
            ' Whatever value is assigned, the base property is set to False, so drops are never
            ' enabled.
            MyBase.AllowDrop = False
        End Set
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), _
    DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete("", True)> _
    Public Overrides Property BackgroundImage() As System.Drawing.Image
        Get
            Return MyBase.BackgroundImage
        End Get
        Set(ByVal value As System.Drawing.Image)
            MyBase.BackgroundImage = value
        End Set
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), _
    DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete("", True)> _
    Public Overrides Property BackgroundImageLayout() As System.Windows.Forms.ImageLayout
        Get
            Return MyBase.BackgroundImageLayout
        End Get
        Set(ByVal value As System.Windows.Forms.ImageLayout)
            MyBase.BackgroundImageLayout = value
        End Set
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), _
    DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete("", True)> _
    Public Overrides Property AutoSize() As Boolean
        Get
            Return MyBase.AutoSize
        End Get
        Set(ByVal value As Boolean)
            MyBase.AutoSize = value
        End Set
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), _
    DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete("", True)> _
    Public Overrides Property AutoScroll() As Boolean
        Get
            Return MyBase.AutoScroll
        End Get
        Set(ByVal value As Boolean)
            MyBase.AutoScroll = value
        End Set
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), _
    DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete("", True)> _
    Public Overrides Property AutoScrollOffset() As System.Drawing.Point
        Get
            Return MyBase.AutoScrollOffset
        End Get
        Set(ByVal value As System.Drawing.Point)
            MyBase.AutoScrollOffset = value
        End Set
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), _
    DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete("", True)> _
    Public Overrides Property AutoSizeMode() As System.Windows.Forms.AutoSizeMode
        Get
            Return MyBase.AutoSizeMode
        End Get
        Set(ByVal value As System.Windows.Forms.AutoSizeMode)
            MyBase.AutoSizeMode = value
        End Set
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), _
    DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete("", True)> _
    Public Overrides ReadOnly Property LayoutEngine() As System.Windows.Forms.Layout.LayoutEngine
        Get
            Return MyBase.LayoutEngine
        End Get
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), _
    DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete("", True)> _
    Public Overrides Property MaximumSize() As System.Drawing.Size
        Get
            Return MyBase.MaximumSize
        End Get
        Set(ByVal value As System.Drawing.Size)
            MyBase.MaximumSize = value
        End Set
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), _
    DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete("", True)> _
    Public Overrides ReadOnly Property DisplayRectangle() As Rectangle
        Get
            Return MyBase.DisplayRectangle
        End Get
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), _
    DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Obsolete("", True)> _
    Public Overrides Property MinimumSize() As System.Drawing.Size
        Get
            Return MyBase.MinimumSize
        End Get
        Set(ByVal value As System.Drawing.Size)
            MyBase.MinimumSize = value
        End Set
    End Property

    Public Overrides Property Font() As System.Drawing.Font
        Get
            Return MyBase.Font
        End Get
        Set(ByVal value As System.Drawing.Font)
            ' The font is pushed to both child controls. The filter box's height can then change,
            ' and T_SizeChanged resizes the panel to match.
            MyBase.Font = value
            tFilter.Font = value
            lCaption.Font = value
        End Set
    End Property

    Private Sub Me_LocationChanged(ByVal s As Object, ByVal e As System.EventArgs) Handles MyBase.LocationChanged
        Call SetLocation()
    End Sub

    ''' <summary>
    ''' Any move of the panel must move the grid too, because the grid belongs to the parent, not
    ''' the panel.
    ''' </summary>
    Private Sub Me_Disposed(ByVal s As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        ' The grid lives in the parent's Controls, not this panel's, so it is disposed explicitly
        ' here; the form's key handlers are let go.
        Call dgv.Dispose()
        frmMain = Nothing
    End Sub


    Private Sub Me_Resize(ByVal s As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Call SetLocation()
    End Sub

    ''' <summary>
    ''' The grid joins the new parent so it can extend past the panel. Sending the caption to the
    ''' back makes it docked first, so it keeps the left edge and the filter box fills the rest.
    ''' </summary>
    Private Sub Me_ParentChanged(ByVal s As Object, ByVal e As System.EventArgs) Handles MyBase.ParentChanged
        If Not Me.Parent Is Nothing Then
            dgv.Parent = Me.Parent
            Call lCaption.SendToBack()
            lCaption.Dock = DockStyle.Left
            tFilter.Dock = DockStyle.Fill
            Call SetLocation()
        End If
    End Sub

    ''' <summary>
    ''' Copying the panel's Text into the filter box fires T_Changed, so setting Text applies a
    ''' filter.
    ''' </summary>
    Private Sub Me_TextChanged(ByVal s As Object, ByVal e As System.EventArgs) Handles MyBase.TextChanged
        tFilter.Text = Me.Text
    End Sub

    ''' <summary>
    ''' Characters typed while focus is elsewhere on the form go into the filter box. If the box
    ''' already has focus it receives them itself, so they are not added twice.
    ''' </summary>
    Private Sub frmMain_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles frmMain.KeyPress
        ' A failing statement is skipped and the handler carries on with the next one.
        On Error Resume Next
        If Me.Enabled = False Then Exit Sub
        If Not KeyPreview Then Exit Sub
        With tFilter
            Dim lControl As Control
            For Each lControl In PreventKeyControl
                If lControl.Focused Then Exit Sub
            Next
            If Not .Focused Then
                If Microsoft.VisualBasic.Asc(e.KeyChar) = 27 Then ' Esc
                    Exit Sub

                ElseIf e.KeyChar = ControlChars.Back Then ' Backspace
                    ' The last character is removed; a box holding "abc" becomes "ab".
                    .Text = Strings.Left(.Text, (Len(.Text) - 1))

                ElseIf Not e.KeyChar = ControlChars.Cr And Not e.KeyChar = ControlChars.Tab Then
                    If .SelectionLength = 0 Then
                        .AppendText(e.KeyChar)
                    Else
                        ' The key takes the selection's place.
                        .SelectedText = e.KeyChar
                    End If

                End If

                ' For character code 1, the branch above has already added it. Focus moves to the
                ' box, that character is removed again, the whole text is selected, and the key
                ' goes no further.
                If Microsoft.VisualBasic.Asc(e.KeyChar) = 1 Then
                    .Focus()
                    .Text = Strings.Left(.Text, (Len(.Text) - 1))
                    .SelectAll()
                    e.Handled = True
                End If

            End If

        End With
    End Sub

    ''' <summary>
    ''' Keys reach this handler before the focused control because SetDatasource turns on the form's
    ''' KeyPreview. Any exception in a branch, such as a missing current row, is caught and ignored.
    ''' </summary>
    Private Sub frmMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles frmMain.KeyDown
        If Not frmMain.Enabled Then Exit Sub
        Try

            Select Case e.KeyCode

                Case Keys.Escape
                    ' Clearing the text runs T_Changed, which hides the grid because the text is
                    ' now blank.
                    If dgv.Visible Then tFilter.Clear()
                    e.Handled = True
                Case Keys.Enter
                    ' berikan event datagridview.doubleclick dari angka yang textnya ter highlight

                    If dgv.Visible And Not dgv.CurrentRow Is Nothing Then
                        RaiseEvent DataSelected(dgv, New DataGridViewRowEventArgs(dgv.CurrentRow))
                        e.Handled = True
                    End If
                Case Keys.Down
                    ' berikan datagridview.down jika kita pencet panah bawah pada keyboard pada tFilter

                    If dgv.Visible Then
                        With dgv
                            .Focus()
                            ' The grid takes focus and moves to the row below. Up does the same
                            ' with Index - 1.
                            .setBaris(.CurrentRow.Index + 1, 1)
                            e.Handled = True
                        End With
                    End If
                Case Keys.Up
                    ' berikan datagridview.up jika kita pencet panah atas pada keyboard pada tFilter

                    If dgv.Visible Then
                        With dgv
                            .Focus()
                            .setBaris(.CurrentRow.Index - 1, 1)
                            e.Handled = True
                        End With
                    End If

                Case Keys.Delete
                    ' Berikan event jika user mau hapus record tertentu
                    If dgv.Visible Then
                        RaiseEvent DataDeleted(dgv, New DataGridViewRowEventArgs(dgv.CurrentRow))
                        e.Handled = True
                    End If

                Case Keys.Apps
                    If dgv.Visible Then
                        ' dipanggil, biar tidak ada spasi pada tFilter.text nantinya
                        RaiseEvent KeyAppPressed(dgv, New DataGridViewRowEventArgs(dgv.CurrentRow))


                    End If

            End Select
        Catch ex As Exception


        End Try
    End Sub


    ''' <summary>
    ''' The panel's height follows the box. A 20-pixel box with top and bottom padding of 2 gives a
    ''' 24-pixel panel, and the grid moves to match.
    ''' </summary>
    Private Sub T_SizeChanged(ByVal s As Object, ByVal e As EventArgs) Handles tFilter.SizeChanged
        Me.Height = tFilter.Height + Me.Padding.Top + Me.Padding.Bottom
        Call SetLocation()
    End Sub

    Private Sub T_Changed(ByVal s As Object, ByVal e As EventArgs) Handles tFilter.TextChanged
        ' Text entered through the form's KeyPress handler also moves focus into the box here, so
        ' later keys go straight to it.
        If Not tFilter.Focused Then tFilter.Focus()

        If tFilter.Text.Contains(Chr(22)) Then
            ' chr(22) adalah paste
            ' we eliminate the chr(22) because it will crash our query
            tFilter.Text = Replace(tFilter.Text, Chr(22), Clipboard.GetText())
            tFilter.SelectionStart = tFilter.TextLength
        End If

        Try
            ' With a format of "Name LIKE '%{0}%'" and the text O'Brien, the grid receives "Name
            ' LIKE '%O''Brien%'". Any error from formatting or filtering is ignored and the
            ' previous filter stays.
            dgv.Filter(String.Format(filterFormat, tFilter.Text.Replace("'", "''")))

        Catch ex As Exception
        End Try

        ' Whitespace-only text hides the grid. Otherwise it shows only when the filter left at
        ' least one row.
        If tFilter.Text.Trim.Length = 0 Then
            dgv.Visible = False
        Else
            dgv.Visible = (dgv.Rows.Count > 0)
        End If

    End Sub

    Private Sub dgv_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv.DoubleClick
        If Not dgv.CurrentRow Is Nothing Then
            RaiseEvent DataSelected(dgv, New DataGridViewRowEventArgs(dgv.CurrentRow))
        End If
    End Sub

    Private Sub DGV_VisibleChanged(ByVal s As Object, ByVal e As EventArgs) Handles dgv.VisibleChanged
        ' The grid is raised above the parent's other controls each time it appears, so the
        ' drop-down is not hidden behind them.
        If dgv.Visible Then dgv.BringToFront()
    End Sub

    Private Sub dgv_CellContextMenuStripNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellContextMenuStripNeededEventArgs) Handles dgv.CellContextMenuStripNeeded
        RaiseEvent CellContextMenuStripNeeded(sender, e)
    End Sub

    ''' <summary>
    ''' Both the panel and the grid sit in the parent's coordinates. With Left 10, Top 20, Height
    ''' 24, tFilter.Left 80, Width 300 and right padding 3, the grid lands at (90, 49) and is 217
    ''' wide.
    ''' </summary>
    Private Sub SetLocation()
        dgv.Location = New Point(Me.Left + tFilter.Left, Me.Top + Me.Height + 5)
        dgv.Width = Me.Width - tFilter.Left - Me.Padding.Right
    End Sub

    ''' <summary>
    ''' True when the grid has no current row, for example before any data is set or when the filter
    ''' matches nothing.
    ''' </summary>
    Public Function IsNothing() As Boolean
        Return (dgv.CurrentRow Is Nothing)
    End Function

    Public Function getTextBoxFilter() As TextBox
        Return tFilter
    End Function


    ''' <summary>
    ''' The format is stored before the box is cleared, so the filter that Clear triggers already
    ''' uses the new format. The grid is then hidden and returned so the caller can set up its
    ''' columns.
    ''' </summary>
    Public Function SetDatasource(ByVal datasource As DataTable, ByVal formatFilter As String, ByVal frmMain As Form) As JpDatagridView

        dgv.DataSource = datasource
        filterFormat = formatFilter
        Me.frmMain = frmMain
        ' KeyPreview makes the form raise KeyPress and KeyDown before the focused control gets
        ' them, which the forwarding and navigation handlers depend on.
        Me.frmMain.KeyPreview = True
        tFilter.Clear()
        dgv.Visible = False
        Return dgv
    End Function

    Property AutoSizeColumnsMode() As DataGridViewAutoSizeColumnsMode
        Get
            Return dgv.AutoSizeColumnsMode
        End Get
        Set(ByVal value As DataGridViewAutoSizeColumnsMode)
            dgv.AutoSizeColumnsMode = value
        End Set
    End Property

    Public Function Columns() As DataGridViewColumnCollection
        Return dgv.Columns
    End Function

    ''' <summary>
    ''' Reads the named column of the current row, or returns Nothing when there is none.
    ''' </summary>
    Public Function Item(ByVal columnName As String) As Object
        If Not dgv.CurrentRow Is Nothing Then
            Return dgv.CurrentRow.Cells(columnName).Value
        Else
            Return Nothing
        End If
    End Function

    Property Caption() As String
        Get
            Return lCaption.Text
        End Get
        Set(ByVal value As String)
            lCaption.Text = value
        End Set
    End Property

    Property DataHeight() As Integer
        Get
            Return dgv.Height
        End Get
        Set(ByVal value As Integer)
            dgv.Height = value
        End Set
    End Property

    Property DataAnchor() As AnchorStyles
        Get
            Return dgv.Anchor
        End Get
        Set(ByVal value As AnchorStyles)
            dgv.Anchor = value
        End Set
    End Property

    ''' <summary>
    ''' Only controls whether typed characters are forwarded; the arrow, Enter, Delete, Esc and Apps
    ''' handling in frmMain_KeyDown ignores it.
    ''' </summary>
    Property KeyPreview() As Boolean
        Get
            Return bKeyPreview
        End Get
        Set(ByVal value As Boolean)
            bKeyPreview = value
        End Set
    End Property

    ''' <summary>
    ''' Exposes the grid's current row directly; it is Nothing when no row is current.
    ''' </summary>
    ReadOnly Property CurrentRow() As DataGridViewRow
        Get
            Return dgv.CurrentRow
        End Get
    End Property


End Class
