Imports System.Drawing.Printing
Imports Cetak_Label
Imports Cetak_Label.My.MyProject
Imports GalneTor

''' <summary>
''' Cetak Gambar, Cetak Tulisan, Cetak Tulisan Dinamis and the settings kept between starts,
''' through the program's own default forms, as frmMain opens them.
''' </summary>
Public Class CetakJobTests

    ' A test that failed leaves its windows open; close them so the next one starts clean.
    Sub New()
        For Each f In Application.OpenForms.Cast(Of Form).ToArray : f.Close() : Next
    End Sub

    ' Renders a document the way the preview does and returns its page images (1 pixel a unit).
    Private Function Render(ByVal doc As PrintDocument) As List(Of Bitmap)
        Dim c As New PreviewPrintController, old = doc.PrintController
        doc.PrintController = c
        doc.Print()
        doc.PrintController = old
        Return c.GetPreviewPageInfo().Select(Function(p) CType(p.Image, Bitmap)).ToList()
    End Function

    ' The centre of label slot k (0-based on its page) as the settings place it.
    Private Function Centre(ByVal s As clsSetting, ByVal k As Integer) As Point
        Dim r = k \ s.JumlahKolom, c = k Mod s.JumlahKolom
        Return New Point(CInt(((s.MarginLeftKertas + s.MarginLeftLabel) + c * (s.LebarLabel + s.MarginLeftLabel) + s.LebarLabel / 2) * 3.8),
                         CInt(((s.MarginTopKertas + s.MarginTopLabel) + r * (s.TinggiLabel + s.MarginTopLabel) + s.TinggiLabel / 2) * 3.8))
    End Function

    Private Sub WaitFor(ByVal cond As Func(Of Boolean))
        Dim t = Now.AddSeconds(10)
        While Not cond() AndAlso Now < t
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ' Answers the modal dialogs (InputBox, FontDialog, ColorDialog) as a user pressing OK would.
    Private Function AnswerDialogs(ByVal text As String) As Timer
        Dim tm As New Timer With {.Interval = 200}
        AddHandler tm.Tick, Sub()
                                For Each fm In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToArray
                                    For Each tb In fm.Controls.OfType(Of TextBox)().Where(Function(x) x.Text = "")
                                        tb.Text = text
                                    Next
                                    fm.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                                Next
                            End Sub
        tm.Start()
        Return tm
    End Function

    <Fact>
    Sub CetakGambar_PreviewLaysOutRowsTimesColumnsAPage()
        Forms.frmMain.Show()
        Dim g = Forms.frmCetakGambar
        Seting1.JumlahBaris = 2 : Seting1.JumlahKolom = 3
        Dim img As New Bitmap(10, 10)
        Using gr = Graphics.FromImage(img) : gr.Clear(Color.Red) : End Using
        g.pb.Image = img
        g.tJc.Text = "10"
        g.bPreview.PerformClick()
        WaitFor(Function() g.pv.Controls.Find("lPage", True)(0).Text = "/2")
        Assert.Equal("/2", g.pv.Controls.Find("lPage", True)(0).Text)

        Dim pages = Render(g.doc)
        Assert.Equal(2, pages.Count)
        For k = 0 To 5     ' labels 1–6 on page 1, 7–10 on page 2
            Dim p = Centre(Seting1, k)
            Assert.Equal(Color.Red.ToArgb, pages(0).GetPixel(p.X, p.Y).ToArgb)
            Assert.Equal(If(k < 4, Color.Red, Color.White).ToArgb, pages(1).GetPixel(p.X, p.Y).ToArgb)
        Next
        Forms.frmMain.Close()
    End Sub

    <Fact>
    Sub CetakTulisan_CanvasBecomesTheLabelImage()
        Forms.frmMain.Show()
        Forms.frmMain.Button2.PerformClick()
        Forms.frmCetakTulisan.bBuat.PerformClick()
        Dim ci = Forms.frmCreateImage
        Assert.Same(Forms.frmMain, ci.Owner)

        Dim tm = AnswerDialogs("Halo")
        ci.bTambah.PerformClick()
        tm.Stop()
        Assert.Single(ci.work.Controls)
        ci.bSelesai.PerformClick()
        ci.Button1.PerformClick()     ' Tutup

        Dim img As Bitmap = Forms.frmCetakTulisan.pb.Image
        Assert.Same(img, JpConfig.Config("img2"))
        Assert.Contains(Enumerable.Range(0, 40), Function(x) Enumerable.Range(0, 20).Any(Function(y) img.GetPixel(x, y).A > 0))

        ' The closed window is disposed; Buat opens a fresh one.
        Forms.frmCetakTulisan.bBuat.PerformClick()
        Assert.NotSame(ci, Forms.frmCreateImage)
        Assert.True(Forms.frmCreateImage.Visible)
        Assert.Empty(Forms.frmCreateImage.work.Controls)
        Forms.frmCreateImage.Close()
        Forms.frmMain.Close()
    End Sub

    <Fact>
    Sub CetakTulisanDinamis_OneLabelPerLine()
        Forms.frmMain.Show()
        Forms.frmMain.Button3.PerformClick()
        Dim d = Forms.frmCetakTulisanDinamis
        Seting3.JumlahBaris = 10 : Seting3.JumlahKolom = 2
        d.rtc.Text = "ANA" & vbLf & "BUDI" & vbLf & "CICI"
        CType(d.pg2.SelectedObject, frmCetakTulisanDinamis.clsTeks).Color = Color.Red

        Dim pages = Render(d.doc)
        Assert.Single(pages)
        Dim ink = Function(k As Integer)
                      Dim c = Centre(Seting3, k)
                      Return Enumerable.Range(c.X - 60, 120).Any(Function(x) Enumerable.Range(c.Y - 25, 50).Any(Function(y) pages(0).GetPixel(x, y).R > 200 AndAlso pages(0).GetPixel(x, y).G < 80))
                  End Function
        Assert.Equal({True, True, True, False}, Enumerable.Range(0, 4).Select(ink).ToArray)
        Forms.frmMain.Close()
    End Sub

    ' A new start of the program: config.bin not read yet.
    Private Sub Restart()
        Dim f = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static
        GetType(JpConfig).GetField("Konfig", f).SetValue(Nothing, New JpConfig)
        GetType(JpConfig).GetField("HasLoad", f).SetValue(Nothing, False)
    End Sub

    <Fact>
    Sub Settings_ComeBackAfterRestart()
        ' The first start, in a folder with no config.bin.
        IO.File.Delete("config.bin")
        Restart()
        Forms.frmMain.Show()
        Forms.frmMain.Button3.PerformClick()
        Dim d = Forms.frmCetakTulisanDinamis
        d.rtc.Text = "ANA"
        ' Leaving the list writes config.bin (Mono raises no Leave here for a focus moved in code).
        GetType(Control).GetMethod("OnLeave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(d.rtc, {EventArgs.Empty})
        Forms.frmMain.Button2.PerformClick()    ' and Cetak Tulisan reads it
        Seting1.JumlahKolom = 4
        Seting3.JumlahBaris = 7
        CType(d.pg2.SelectedObject, frmCetakTulisanDinamis.clsTeks).Color = Color.Blue
        Forms.frmMain.Close()           ' writes config.bin

        ' A restart: config.bin is read again and the screens show what it holds.
        Restart()
        Dim old = Seting1
        Forms.frmMain.Show()
        Assert.NotSame(old, Seting1)
        Assert.Equal(4, Seting1.JumlahKolom)
        Assert.Equal(7, Seting3.JumlahBaris)
        Assert.Equal({"ANA", Color.Blue.Name}, {JpConfig.Config("list"), JpConfig.Config("teks").Color.Name})
        Assert.Same(Seting1, Forms.frmCetakGambar.pg.SelectedObject)
        Forms.frmMain.Close()
    End Sub
End Class
