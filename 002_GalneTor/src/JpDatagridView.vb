''' <summary>
''' A DataGridView with fixed read-only styling, helpers that select a row and scroll it into view,
''' a value lookup and filtering. When data is bound, DataSourceChanged restyles headers and numeric
''' columns. Filter works only when DataSource is a DataTable, because it sets the filter on that
''' table's DefaultView and records the expression in StrFilter. Image columns are sized as they are
''' added.
''' </summary>
Public Class JpDatagridView
    Inherits DataGridView
    Private AllColumnWidth As Long

    Public Sub New()
        MyBase.New()
        Me.RowHeadersVisible = False
        Me.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Me.EnableHeadersVisualStyles = False
        Me.CellBorderStyle = DataGridViewCellBorderStyle.None
        Me.DefaultCellStyle.BackColor = Color.Gainsboro
        Me.AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
        Me.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.None
        Me.AllowUserToResizeRows = False
        Me.AllowUserToAddRows = False
        Me.AllowUserToDeleteRows = False
        Me.MultiSelect = False
        Me.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        Me.ColumnHeadersDefaultCellStyle.Font = New Font(Me.Font.FontFamily, 10)
        Me.ColumnHeadersDefaultCellStyle.BackColor = Color.FromArgb(43, 87, 154)
        Me.ColumnHeadersDefaultCellStyle.ForeColor = Color.White
        Me.BackgroundColor = Color.White
    End Sub

    ''' <summary>
    ''' The last expression passed to Filter. It is set even if applying that expression failed.
    ''' </summary>
    Public StrFilter As String

    ''' <summary>
    ''' Selects row i by making a cell in column col, or the next visible column after it, current.
    ''' It then scrolls that row to the top. Any exception is swallowed, so an empty grid, where
    ''' Rows.Count - 1 is -1, leaves nothing selected.
    ''' </summary>
    Public Sub setBaris(i As Integer, Optional col As Integer = 1)
        Try
            ' A negative i selects the first row, and i at or past Rows.Count selects the last.
            If i < 0 Then
                i = 0
            ElseIf i >= Rows.Count Then
                i = Rows.Count - 1
            End If
            ClearSelection()
            ' If every column from col onward is hidden, col runs past the last column and the
            ' resulting exception ends the call.
            While Not Columns(col).Visible
                col += 1
            End While
            CurrentCell = Rows(i).Cells(col)
            Rows(i).Selected = True
            FirstDisplayedScrollingRowIndex = i
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Selects the first row whose cell in column col equals str. The current cell is always set in
    ''' column 1, whatever col is. Errors are swallowed, and if no row matches, the selection is
    ''' unchanged.
    ''' </summary>
    Public Sub SetBarisX(str As String, Optional col As Integer = 0)
        Try
            For a = 0 To Rows.Count - 1
                If Rows(a).Cells(col).Value = str Then
                    ClearSelection()
                    CurrentCell = Rows(a).Cells(1)
                    Rows(a).Selected = True
                    FirstDisplayedScrollingRowIndex = a
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Returns True as soon as any row's cell in the named column equals val. An empty grid returns
    ''' False. This method has no error handling, so an unknown column name throws.
    ''' </summary>
    Public Function Check(Col As String, val As String) As Boolean
        For a = 0 To Me.Rows.Count - 1
            If Me(Col, a).Value = val Then
                Return True
            End If
        Next
        Return False
    End Function

    Private Sub JpDatagridView_DataSourceChanged(sender As Object, e As EventArgs) Handles Me.DataSourceChanged
        ' Virtual mode is switched on only while no data source is bound.
        VirtualMode = IsNothing(DataSource)
        Me.ReadOnly = True
        Me.AllColumnWidth = 0

        ColumnHeadersDefaultCellStyle.Font = New Font(Me.Font.FontFamily, 10)
        DefaultCellStyle.Font = New Font(Me.Font.FontFamily, 10)
        ColumnHeadersDefaultCellStyle.BackColor = Color.FromArgb(43, 87, 154)
        ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.[False]

        For a = 0 To Me.ColumnCount - 1
            ' For example, "unit_price" becomes "UNIT PRICE".
            Columns(a).HeaderText = UCase(Replace(Me.Columns(a).HeaderText, "_", " "))
            If Columns(a).ValueType Is GetType(Integer) Or Columns(a).ValueType Is GetType(Long) Then
                ' Integer and Long columns get thousands separators, so 1234567 shows as
                ' "1,234,567".
                Columns(a).DefaultCellStyle.Format = "#,##0"
                Columns(a).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                Columns(a).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                Columns(a).DefaultCellStyle.Padding = New Padding(0, 0, 20, 0)
            ElseIf Columns(a).ValueType Is GetType(Double) Then
                ' "R" is the round-trip format, so Double values show all their significant
                ' digits.
                Columns(a).DefaultCellStyle.Format = "R"
                Columns(a).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                Columns(a).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                Columns(a).DefaultCellStyle.Padding = New Padding(0, 0, 20, 0)
            End If
        Next
    End Sub

    Public Function Filter(str) As Integer
        ' Each failing line is skipped, so an unbound grid or a bad filter expression raises no
        ' error.
        On Error Resume Next
            Dim df As DataTable = DataSource
            df.DefaultView.RowFilter = str
            StrFilter = str
            Return df.DefaultView.Count
    End Function

    Private Sub JpDatagridView_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
    End Sub

    Private Sub JpDatagridView_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

    End Sub

    Private Sub JpDatagridView_Scroll(sender As Object, e As ScrollEventArgs) Handles Me.Scroll

    End Sub

    Private Sub JpDatagridView_ColumnAdded(sender As Object, e As DataGridViewColumnEventArgs) Handles Me.ColumnAdded
        If e.Column.GetType Is GetType(DataGridViewImageColumn) Then
            e.Column.Width = 200
            ' Only rows created after this change get the 100-pixel height.
            Me.RowTemplate.Height = 100
            Dim img As DataGridViewImageColumn = e.Column
            img.ImageLayout = DataGridViewImageCellLayout.Stretch
            img.DefaultCellStyle.Padding = New Padding(5)
        End If
    End Sub
End Class
