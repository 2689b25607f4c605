' Prints copies of the image shown in pb as a grid of labels, laying out as many as the count in
' tJc across as many pages as needed. On load the property grid edits Seting2, and the label count
' and image come back from JpConfig. The preview control is bound to doc, so each preview runs
' BeginPrint first and then PrintPage once per page. All sizes and margins from Seting2 are
' multiplied by 3.8 before drawing.
Imports System.Drawing.Printing
Imports System.Math
Imports GalneTor
Public Class frmCetakTulisan


    Private Sub bCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        JpTools.ShowForm(frmCreateImage, frmMain)

    End Sub

    Private Sub frmCetakTulisan_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        pg.SelectedObject = Seting2

        tJc.Text = JpConfig.Config("jc2")

        pb.Image = JpConfig.Config("img2")
        pv.Document = doc

        JpBtnImg.SetBtnImg({New JpBtnImg(bPreview, My.Resources.IconSet.File16)})

    End Sub

    Private Sub bPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bPreview.Click

        pv.RefreshPreview()

    End Sub
    ''' <summary>
    ''' One-based number of the next label to draw. It carries the position from one PrintPage call
    ''' to the next, and BeginPrint resets it to 1.
    ''' </summary>
    Private iKonten As Integer = 1
    'Sub untuk mencetak, akan diperiksa besar halaman kertas
    Private Sub doc_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles doc.PrintPage

        Dim g As Graphics = e.Graphics

        g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality

        'Penambahan variabel untuk mencetak kolom
        Dim jumlah_kolom As Integer = 0
        ' Both pages and rows start at the paper margin plus one label margin, so the first label
        ' is offset the same way as the gaps between labels.
        Dim lebarSementara As Integer = CInt(Seting2.MarginLeftKertas * 3.8 + CInt(Seting2.MarginLeftLabel * 3.8))
        Dim tinggiSementara As Integer = CInt(Seting2.MarginTopKertas * 3.8 + CInt(Seting2.MarginTopLabel * 3.8))
        Dim lblCount As Integer = 0

        For i As Integer = iKonten To tJc.Value

            'Jika jumlah kolom = batas kolom, berpindah ke baris berikutnya
            If jumlah_kolom = Seting2.JumlahKolom Then
                tinggiSementara = tinggiSementara + (CInt(Seting2.TinggiLabel * 3.8) + CInt(Seting2.MarginTopLabel * 3.8))
                jumlah_kolom = 0
                lebarSementara = CInt(Seting2.MarginLeftKertas * 3.8 + CInt(Seting2.MarginLeftLabel * 3.8))
            End If
            'Gambarkan di pageGraphic
            g.DrawImage(pb.Image, lebarSementara, tinggiSementara, CInt(Seting2.LebarLabel * 3.8), CInt(Seting2.TinggiLabel * 3.8))
            'Ubah Margin dan counter
            lebarSementara = lebarSementara + (CInt(Seting2.LebarLabel * 3.8) + CInt(Seting2.MarginLeftLabel * 3.8))
            jumlah_kolom = jumlah_kolom + 1
            'Pembentukan halaman baru
            lblCount += 1
            ' Example with 3 columns, 2 rows and a count of 10: page one draws labels 1–6, then
            ' iKonten becomes 7, and page two draws labels 7–10. The i check stops an empty page
            ' when the count fills a page exactly.
            If (lblCount = (Seting2.JumlahBaris * Seting2.JumlahKolom)) And (tJc.Value > i) Then
                e.HasMorePages = True
                iKonten = i + 1
                Exit Sub
            End If
        Next
        e.HasMorePages = False
        'Use this statement at the last piece of PrintPage handler to reset HasMorePages to false
    End Sub

    Private Sub doc_BeginPrint(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles doc.BeginPrint
        doc.DefaultPageSettings.PaperSize = New PaperSize("Custom", CInt(Seting2.LebarKertas * 3.8), CInt(Seting2.TinggiKertas * 3.8))
        ' Without this reset, a second preview would resume after the last label.
        iKonten = 1
    End Sub

    Private Sub tJc_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tJc.Leave
        ' Saving on Leave lets Load restore the count next time.
        JpConfig.Config("jc2") = tJc.Value
    End Sub

    Private Sub bBuat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bBuat.Click

        JpTools.ShowForm(frmCreateImage, frmMain)

    End Sub
End Class
