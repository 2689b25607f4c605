' Prints the lines typed in rtc as centered text in a grid of label cells, one line per cell, with
' a live preview in pv. BeginPrint sets the custom paper size, resets iKonten and splits the text
' into strList. PrintPage then fills cells row by row from iKonten and saves the next index when a
' page is full. Font and colour come from a clsTeks object kept in JpConfig under "teks" and
' edited in pg2, while the layout values come from Seting3, which is edited in pg.
Imports System.Drawing.Printing
Imports GalneTor

Public Class frmCetakTulisanDinamis
   Dim teks As clsTeks
   ''' <summary>
   ''' Default text style, used only when the config has no stored "teks" entry.
   ''' </summary>
   <Serializable()> Public Class clsTeks
      Public Property Font As Font
      Public Property Color As Color
      Public Sub New()
         Font = New Font("Times New Roman", 20)
         Color = Color.Black
      End Sub
   End Class
   Private Sub frmCetakTulisanDinamis_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
      ' Storing a default here means teks always has a Font and Color by the time PrintPage reads
      ' them.
      If JpConfig.Config("teks") Is Nothing Then
         JpConfig.NewConfig("teks") = New clsTeks
      End If
      teks = JpConfig.Config("teks")
      rtc.Text = JpConfig.Config("list")
      pv.Document = doc
      pg.SelectedObject = Seting3
      pg2.SelectedObject = teks
   End Sub

   Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
      pv.RefreshPreview()
   End Sub


   ''' <summary>
   ''' Index into strList of the next line to print, which carries the position from one page to the
   ''' next.
   ''' </summary>
   Dim iKonten As Integer = 1
   Private Sub doc_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles doc.PrintPage
      With e.Graphics
         .CompositingQuality = Drawing2D.CompositingQuality.HighQuality
         Dim jumlahKonten, kolom As Integer
         kolom = 0
         jumlahKonten = 0
         Dim colX As Integer = Seting3.MarginLeftLabel * 3.8 + CInt(Seting3.MarginLeftKertas * 3.8)
         Dim colY As Integer = Seting3.MarginTopLabel * 3.8 + CInt(Seting3.MarginTopKertas * 3.8)
         For i = iKonten To strList.Length - 1
            ' When a row is full, move down one label height plus the top margin and return x to
            ' the left margin.
            If kolom = Seting3.JumlahKolom Then
               colY += CInt(Seting3.TinggiLabel * 3.8) + CInt(Seting3.MarginTopLabel * 3.8)
               kolom = 0 'kembali ke kolom 0 pada baris baru
               colX = Seting3.MarginLeftKertas * 3.8 + CInt(Seting3.MarginLeftLabel * 3.8)
            End If

            Dim centerString As New StringFormat
            centerString.Alignment = StringAlignment.Center
            Dim brush As New SolidBrush(teks.Color)

            ' x is the cell centre, drawn with Center alignment; y is the cell middle minus half
            ' the font height, e.g. TinggiLabel 20 gives 20/2*3.8 = 38.
            .DrawString(strList(i), teks.Font, brush, colX + (Seting3.LebarLabel / 2 * 3.8), colY + ((Seting3.TinggiLabel / 2) * 3.8 - (teks.Font.Height / 2)), centerString)
            brush.Dispose()
            centerString.Dispose()

            colX += CInt(Seting3.LebarLabel * 3.8) + CInt(Seting3.MarginLeftLabel * 3.8)
            kolom += 1
            jumlahKonten += 1
            ' For example, with 3 rows and 2 columns a page ends after 6 cells only if lines
            ' remain; an exact fill ends the job.
            If jumlahKonten = Seting3.JumlahBaris * Seting3.JumlahKolom And strList.Length - 1 > i Then
               e.HasMorePages = True
               iKonten = i + 1
               Exit Sub
            End If
         Next

         e.HasMorePages = False
      End With
   End Sub

   Dim strList() As String
   Private Sub doc_BeginPrint(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles doc.BeginPrint
      doc.DefaultPageSettings.PaperSize = New PaperSize("Custom", Seting3.LebarKertas * 3.8, Seting3.TinggiKertas * 3.8)
      iKonten = 0
      ' Every line-feed-separated piece fills one cell, including empty pieces from blank or
      ' trailing lines.
      strList = rtc.Text.Split(ControlChars.Lf)
   End Sub

   Private Sub frmCetakTulisanDinamis_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

   End Sub

   Private Sub rtc_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles rtc.Leave
      ' The text is saved when the box loses focus, so the next Load restores it.
      JpConfig.Config("list") = rtc.Text
   End Sub

   Private Sub pg2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pg2.Click

   End Sub

   Private Sub pg2_PropertyValueChanged(ByVal s As System.Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles pg2.PropertyValueChanged
      teks = JpConfig.Config("teks")
   End Sub
End Class
