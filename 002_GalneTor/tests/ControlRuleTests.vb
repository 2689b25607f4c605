Imports System.Drawing.Printing
Imports System.Globalization
Imports GalneTor

''' <summary>
''' Rules of JpIntTextbox and JpPreview as this program's users meet them (Indonesian number marks).
''' </summary>
Public Class ControlRuleTests

    ' Types as a user does: each key goes through the box's KeyPress rule before it lands at the caret.
    Class Box : Inherits JpIntTextbox
        ''' <summary>
        ''' Each character goes to the box's OnKeyPress as its own KeyPressEventArgs. A character
        ''' the rule marks Handled is dropped. Any other character replaces the current selection
        ''' and lands at the caret. So after SelectAll, the first accepted key overwrites the whole
        ''' text.
        ''' </summary>
        Sub Ketik(ByVal s As String)
            For Each ch In s
                Dim e As New KeyPressEventArgs(ch)
                OnKeyPress(e)
                If Not e.Handled Then SelectedText = ch
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Runs the test under id-ID, where the decimal mark is a comma and the thousands mark a dot.
    ''' The Finally restores the thread's previous culture even when an assertion throws, so later
    ''' tests on the same thread keep theirs.
    ''' </summary>
    Private Sub Indonesian(ByVal test As Action)
        Dim old = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("id-ID")
        Try
            test()
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = old
        End Try
    End Sub

    <Fact>
    Sub IntTextbox_ShowsThousandsAndDecimalsAndValueDropsTheThousands()
        ' Value is expected to drop the thousands dots but keep the decimal comma. So 1234567
        ' shows as 1.234.567 and gives 1234567, while 1234,5 shows as 1.234,5 and gives 1234,5.
        Indonesian(Sub()
                       Dim t As New JpIntTextbox
                       t.Text = "1234567"
                       Assert.Equal("1.234.567", t.Text)
                       Assert.Equal("1234567", t.Value)
                       t.Text = "1234,5"
                       Assert.Equal("1.234,5", t.Text)
                       Assert.Equal("1234,5", t.Value)
                       t.Text = "12,"            ' a decimal mark being typed stays
                       Assert.Equal("12,", t.Text)
                       t.Text = "0,12345"        ' at most three decimals
                       Assert.Equal("0,123", t.Text)
                       t.Text = ""
                       Assert.Equal("0", t.Text)
                   End Sub)
    End Sub

    <Fact>
    Sub IntTextbox_TypingTakesDigitsOneSignAndOneDecimalMark()
        Indonesian(Sub()
                       Dim t As New Box
                       t.SelectAll()
                       ' From 1a2-,5, the letter and the second comma are refused. The minus is
                       ' typed after the digits yet ends up as the leading sign, giving -12,5.
                       t.Ketik("1a2-,5,")
                       Assert.Equal("-12,5", t.Text)
                       Assert.Equal("-12,5", t.Value)
                   End Sub)
    End Sub

    <Fact>
    Sub Preview_ListsTheRenderedPagesAndStepsThroughThem()
        Dim f As New Form With {.Size = New Size(700, 500)}
        Dim pv As New JpPreview With {.Dock = DockStyle.Fill}
        f.Controls.Add(pv)
        ' n counts pages within one print run. BeginPrint resets it, so each re-render starts at
        ' page 1. HasMorePages stays True until n reaches total, so total alone sets the page
        ' count.
        Dim d As New PrintDocument, n = 0, total = 3
        AddHandler d.BeginPrint, Sub() n = 0
        AddHandler d.PrintPage, Sub(s, e)
                                    n += 1
                                    e.HasMorePages = n < total
                                End Sub
        pv.Document = d
        f.Show()
        ' Pumps the message loop while the preview renders, until the page label reads the given
        ' text or 10 seconds pass. A timeout does not fail here; the assertions that follow do.
        Dim wait = Sub(text As String)
                       Dim t = Now.AddSeconds(10)
                       While pv.lPage.Text <> text AndAlso Now < t
                           Application.DoEvents()
                           Threading.Thread.Sleep(20)
                       End While
                   End Sub
        wait("/3")
        Assert.Equal({1, 2, 3}, pv.cPage.Items.Cast(Of Integer))
        ' Three pages are listed. On the first, only Next is enabled.
        Assert.Equal({False, True}, {pv.bPrev.Enabled, pv.bNext.Enabled})
        pv.bNext.PerformClick()
        ' StartPage counts from 0, so one Next click gives 1 and a second gives 2. That is the
        ' last of three pages, where Next turns off.
        Assert.Equal(1, pv.Preview.StartPage)
        Assert.Equal({True, True}, {pv.bPrev.Enabled, pv.bNext.Enabled})
        pv.bNext.PerformClick()
        Assert.Equal(2, pv.Preview.StartPage)
        Assert.Equal({True, False}, {pv.bPrev.Enabled, pv.bNext.Enabled})

        ' Lowering total and re-rendering leaves one page, on which both Prev and Next are off.
        total = 1
        pv.RefreshPreview()
        wait("/1")
        Assert.Equal({False, False}, {pv.bPrev.Enabled, pv.bNext.Enabled})

        ' Cetak: the print dialog answered with OK sends the pages to the stand-in printer (a CUPS queue).
        Dim jobs = Function() Process.Start(New ProcessStartInfo("lpstat", "-W all -o") With {.RedirectStandardOutput = True, .UseShellExecute = False}).StandardOutput.ReadToEnd.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(l) CInt(l.Split(" "c)(0).Split("-"c).Last)).DefaultIfEmpty(0).Max
        ' jobs reads lpstat's list of all jobs and takes the number after the last hyphen of each
        ' job id. It returns the highest, or 0 with no jobs, so a higher value after printing
        ' shows a new job was queued.
        Dim before = jobs()     ' the newest job number
        ' bPrint's click blocks while the modal print dialog is up. This timer fires inside that
        ' dialog's message loop every 200 ms and clicks OK on each open modal form, which lets
        ' PerformClick return.
        Dim tm As New Timer With {.Interval = 200}
        AddHandler tm.Tick, Sub()
                                For Each fm In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToArray
                                    fm.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                                Next
                            End Sub
        tm.Start()
        pv.bPrint.PerformClick()
        tm.Stop()
        Assert.True(jobs() > before)
        f.Close()
    End Sub
End Class
