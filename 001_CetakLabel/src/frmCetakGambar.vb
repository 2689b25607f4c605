' Prints one chosen image many times as a grid of labels on a custom paper size. The image and
' label count are restored from JpConfig on load and saved back when changed, and Seting1, edited
' in the property grid, supplies the layout. BeginPrint sets the paper size and resets iKonten.
' PrintPage then draws labels from iKonten up to the count, row by row, and ends a page when it is
' full, recording where the next page resumes.
Imports GalneTor

Public Class frmCetakGambar

    ''' <summary>
    ''' 1-based number of the next label to draw; it carries over between PrintPage calls.
    ''' </summary>
    Private iKonten As Integer = 1

    Private Sub frmCetakGambar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        pb.Image = JpConfig.Config("img")
        pv.Document = doc

        pg.SelectedObject = Seting1
        tJc.Text = JpConfig.Config("jc1")

        JpBtnImg.SetBtnImg( _
            New JpBtnImg(bPreview, My.Resources.IconSet.File16))

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim ofd = New OpenFileDialog
        With ofd
            .Title = "Pilih Gambar"
            .Filter = "File Gambar (.JPG)|*.jpg"
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                pb.Image = JpTools.GetImage(ofd.FileName)
                tFile.Text = ofd.FileName
                ' Stores the loaded image so it is restored next time the form opens.
                JpConfig.Config("img") = pb.Image
            End If
        End With

    End Sub

    Private Sub bPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bPreview.Click
        pv.RefreshPreview()

    End Sub

    Private Sub doc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles doc.PrintPage

        Dim g As Graphics = e.Graphics
        g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality

        Dim kolom As Integer = 0
        ' Every Seting1 measurement is multiplied by 3.8 before drawing; the first label starts
        ' after both the paper margin and the label margin.
        Dim lebarSementara As Integer = (Seting1.MarginLeftLabel * 3.8) + CInt(Seting1.MarginLeftKertas * 3.8)
        Dim tinggiSementara As Integer = (Seting1.MarginTopLabel * 3.8) + CInt(Seting1.MarginTopKertas * 3.8)

        Dim jumlahKonten As Integer = 0

        For i As Integer = iKonten To tJc.Value

            ' A row holds JumlahKolom labels, so the next label drops by one label height plus the
            ' top margin and returns to the left start.
            If kolom = Seting1.JumlahKolom Then   'cek kolom
                tinggiSementara += (CInt(Seting1.TinggiLabel * 3.8) + CInt(Seting1.MarginTopLabel * 3.8))

                kolom = 0
                lebarSementara = (Seting1.MarginLeftKertas * 3.8) + CInt(Seting1.MarginLeftLabel * 3.8)
            End If

            g.DrawImage(pb.Image, lebarSementara, tinggiSementara, CInt(Seting1.LebarLabel * 3.8), CInt(Seting1.TinggiLabel * 3.8)) 'gambar

            lebarSementara += (CInt(Seting1.LebarLabel * 3.8) + CInt(Seting1.MarginLeftLabel * 3.8))
            kolom += 1
            jumlahKonten += 1

            ' With 3 columns, 2 rows and a count of 10, page one draws labels 1–6 and sets iKonten
            ' to 7, and page two draws 7–10. The tJc.Value > i test stops a blank extra page when
            ' the last label exactly fills a page.
            If jumlahKonten = (Seting1.JumlahBaris * Seting1.JumlahKolom) And tJc.Value > i Then
                e.HasMorePages = True
                iKonten = i + 1
                Return
            End If

        Next

        e.HasMorePages = False


    End Sub

    Private Sub doc_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles doc.BeginPrint

        doc.DefaultPageSettings.PaperSize = New Printing.PaperSize("Custom", Seting1.LebarKertas * 3.8, Seting1.TinggiKertas * 3.8)
        ' Without this reset, a second preview or print would resume where the last one stopped.
        iKonten = 1

    End Sub


    Private Sub tJc_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tJc.Leave
        JpConfig.Config("jc1") = tJc.Value
    End Sub


End Class
