Imports GalneTor

''' <summary>
''' The grid controls as a program's form uses them.
''' </summary>
Public Class ControlTests
    ''' <summary>
    ''' Four rows with an integer no column and a text nama column. For the filters below: an
    ''' matches Ani and Andi, and w matches only Wati.
    ''' </summary>
    Private Function Names() As DataTable
        Dim dt As New DataTable
        dt.Columns.Add("no", GetType(Integer)) : dt.Columns.Add("nama")
        dt.Rows.Add(1, "Ani") : dt.Rows.Add(2, "Budi") : dt.Rows.Add(3, "Andi") : dt.Rows.Add(4, "Wati")
        Return dt
    End Function

    <Fact>
    Sub TextDatagrid_TypingFiltersTheDropDownAndEnterSelectsTheRow()
        Dim f As New Host With {.Size = New Size(400, 300)}
        Dim t As New JpTextDatagrid With {.Location = New Point(10, 10)}
        f.Controls.Add(t)
        Dim other As New TextBox With {.Location = New Point(10, 250)}
        f.Controls.Add(other)
        ' PreventKeyControl lists controls that keep their own typed keys. A key typed anywhere
        ' else on the form is expected to go to the filter box.
        t.PreventKeyControl = {other}
        ' The filter box's text fills {0} of this row filter. SetDatasource returns the drop-down
        ' grid, which stays hidden until a filter leaves rows.
        Dim grid = t.SetDatasource(Names(), "nama like '%{0}%'", f)
        Dim selected As String = Nothing
        AddHandler t.DataSelected, Sub(s, e) selected = e.Row.Cells("nama").Value
        f.Show()
        Assert.False(grid.Visible)

        other.Focus()
        f.Ketik("x")                     ' typed into a box that keeps its keys
        Assert.Equal("", t.getTextBoxFilter.Text)
        f.Controls.Add(New Button)
        f.Controls(f.Controls.Count - 1).Focus()
        f.Ketik("w")                     ' typed elsewhere on the form
        Assert.Equal("w", t.getTextBoxFilter.Text)
        Assert.True(t.getTextBoxFilter.Focused)
        Assert.True(grid.Visible)
        Assert.Equal({"Wati"}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("nama").Value.ToString))
        t.getTextBoxFilter.Text = "an"
        Assert.Equal(2, grid.Rows.Count)
        ' Row 0 is Ani, so one Down moves to Andi, and Enter raises DataSelected with that row.
        grid.setBaris(0)
        f.Tekan(Keys.Down)
        f.Tekan(Keys.Enter)
        Assert.Equal("Andi", selected)
        ' Escape is expected to empty the filter box and hide the drop-down.
        f.Tekan(Keys.Escape)
        Assert.Equal("", t.getTextBoxFilter.Text)
        Assert.False(grid.Visible)
        t.getTextBoxFilter.Text = "zz"   ' nothing matches: no drop-down
        Assert.False(grid.Visible)
        f.Close()
    End Sub

    <Fact>
    Sub TabButton_SelectingOneDeselectsTheOthers()
        Dim f As New Form
        Dim tabs = {New JpTabButton, New JpTabButton, New JpTabButton}
        f.Controls.AddRange(tabs)
        f.Show()
        ' Once the form is shown, the last tab added is the selected one. SelectItem on the first
        ' clears the selection from the other two.
        Assert.Equal({False, False, True}, tabs.Select(Function(t) t.IsSelected))   ' the last one added
        tabs(0).SelectItem()
        Assert.Equal({True, False, False}, tabs.Select(Function(t) t.IsSelected))
        f.Close()
    End Sub

    <Fact>
    Sub DatagridView_SetBarisXSelectsTheRowHoldingTheValueAndFilterCounts()
        Dim f As New Form
        Dim g As New JpDatagridView
        f.Controls.Add(g)
        f.Show()
        g.DataSource = Names()
        ' SetBarisX searches the given column index (1 is nama) and selects the matching row. With
        ' no index, "4" still reaches row 3, whose no is 4. A value found nowhere leaves the
        ' current row where it was.
        g.SetBarisX("Andi", 1)
        Assert.Equal(2, g.CurrentRow.Index)
        Assert.True(g.Rows(2).Selected)
        g.SetBarisX("4")
        Assert.Equal(3, g.CurrentRow.Index)
        g.SetBarisX("Tidak ada", 1)
        Assert.Equal(3, g.CurrentRow.Index)
        ' The integer column gets the thousands format #,##0 once the table is bound.
        Assert.Equal("#,##0", g.Columns("no").DefaultCellStyle.Format)

        ' Filter returns the number of rows it leaves, 2 here, and StrFilter keeps the expression
        ' applied.
        Assert.Equal(2, g.Filter("nama like 'A%'"))
        Assert.Equal({"Ani", "Andi"}, g.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("nama").Value.ToString))
        Assert.Equal("nama like 'A%'", g.StrFilter)
        Assert.Equal(2, g.Filter("nama like 'A%' and"))    ' a broken filter changes nothing
        Assert.Equal({"Ani", "Andi"}, g.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("nama").Value.ToString))
        f.Close()
    End Sub
End Class
