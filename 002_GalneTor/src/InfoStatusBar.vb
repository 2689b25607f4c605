''' <summary>
''' Status bar aplikasi: info server dan status lisensi.
''' </summary>
Public Class InfoStatusBar
    Inherits StatusStrip
    Public Shared lServer As New ToolStripStatusLabel

    ''' <summary>
    ''' Holds lServer (written at login) and the licence label that JpLisensi's timer writes.
    ''' </summary>
    Public Sub New()
        Dim lLisensi As New ToolStripStatusLabel With {.Spring = True, .TextAlign = ContentAlignment.MiddleRight}
        Items.AddRange(New ToolStripItem() {lServer, lLisensi})
        JpLisensi.Lisensi.StatusInfo = lLisensi
    End Sub
End Class
