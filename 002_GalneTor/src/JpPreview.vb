' Shows a print document in the Preview control, with combo boxes for zoom and page and buttons to
' step, refresh and print. Assigning Document hooks page counting: BeginPrint zeroes Page, each
' PrintPage adds one, and EndPrint rebuilds the page list from the count. Edits to either combo's
' text flow into Preview.Zoom or Preview.StartPage through the TextChanged handlers.
Imports System.Drawing.Printing

Public Class JpPreview

    Private Page As Int32

    Private Sub bZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bZoomIn.Click
        ' Val reads the leading number, so "100%" becomes "101%"; setting Text raises
        ' cZoom_TextChanged, which applies the zoom.
        cZoom.Text = Val(cZoom.Text) + 1 & "%"
    End Sub

    Private Sub bZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bZoomOut.Click
        cZoom.Text = Val(cZoom.Text) - 1 & "%"
    End Sub

    ''' <summary>
    ''' Owner-drawn items are centred; an Index of -1 draws empty text.
    ''' </summary>
    Private Sub cZoom_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cZoom.DrawItem
        e.DrawBackground()

        Dim str As String = ""

        If e.Index >= 0 Then
            str = sender.Items(e.Index).ToString()
        End If

        TextRenderer.DrawText(e.Graphics, str, e.Font, e.Bounds, _
                              e.ForeColor, TextFormatFlags.HorizontalCenter)
        e.DrawFocusRectangle()
    End Sub

    Private Sub cZoom_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cZoom.TextChanged
        Try
            ' "150%" gives a Zoom of 1.5; if the assignment throws, the text resets to "100%" and
            ' the zoom to 1.
            Preview.Zoom = Val(cZoom.Text) / 100
        Catch ex As Exception
            cZoom.Text = "100%"
            Preview.Zoom = Val(cZoom.Text) / 100
        End Try
    End Sub

    Private Sub bnext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bNext.Click
        ' Text is a string, so this relies on implicit conversion: "3" becomes 4, and the new text
        ' moves the preview through cPage_TextChanged.
        cPage.Text += 1
    End Sub

    Private Sub bprev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bPrev.Click
        cPage.Text -= 1
    End Sub

    Private Sub cPage_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cPage.SelectedIndexChanged
        bPrev.Enabled = True
        bNext.Enabled = True
        ' Prev is disabled on the first item and Next on the last, so a single page disables both.
        If cPage.SelectedIndex = 0 Then
            bPrev.Enabled = False
        End If
        If cPage.SelectedIndex = cPage.Items.Count - 1 Then
            bNext.Enabled = False
        End If
    End Sub

    Private Sub cPage_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cPage.TextChanged
        Try
            ' Listed pages are 1-based and StartPage is 0-based, so "3" gives 2; text that fails
            ' to convert resets to page 1.
            Preview.StartPage = cPage.Text - 1
        Catch ex As Exception
            cPage.Text = 1
        End Try
    End Sub

    Private Sub bPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bPrint.Click
        Dim p As New PrintDialog
        ' The dialog works on the document's own settings object, so the chosen printer is used by
        ' Print.
        p.PrinterSettings = Preview.Document.PrinterSettings
        p.Document = Preview.Document

        If p.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
        ' Mono's preview leaves its own controller on the document; without this the pages go
        ' back into the preview instead of to the printer.
        p.Document.PrintController = New StandardPrintController
        p.Document.Print()
    End Sub

    Private Sub bRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bRefresh.Click
        Preview.InvalidatePreview()
    End Sub

    Public Sub RefreshPreview()
        Preview.InvalidatePreview()
    End Sub

    ''' <summary>
    ''' Setting a non-null document attaches the counters, so every render, preview or print,
    ''' refreshes the page list.
    ''' </summary>
    Public Property Document() As System.Drawing.Printing.PrintDocument
        Get
            Document = Preview.Document
        End Get
        Set(ByVal value As System.Drawing.Printing.PrintDocument)
            Preview.Document = value
            If Not value Is Nothing Then
                AddHandler Preview.Document.BeginPrint, AddressOf Doc_BeginPrint
                AddHandler Preview.Document.EndPrint, AddressOf Doc_EndPrint
                AddHandler Preview.Document.PrintPage, AddressOf Doc_Print
            End If
        End Set
    End Property

    Private Sub Doc_Print(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Page += 1
    End Sub

    Private Sub Doc_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)
        Page = 0
    End Sub

    Private Sub Doc_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)
        ' After a render of 5 pages the label reads "/5" and the list holds 1 to 5; the text is
        ' then set back to the current StartPage so the view stays on its page.
        lPage.Text = "/" & Page

        cPage.Tag = Page
        If Page = 0 Then bNext.Enabled = False
        cPage.Items.Clear()
        For i As Int32 = 1 To Page
            cPage.Items.Add(i)
        Next
        cPage.SelectedIndex = 0
        cPage.Text = Preview.StartPage + 1
    End Sub
End Class
