''' <summary>
''' Status bar aplikasi: info server dan status lisensi.
''' </summary>
Public Class InfoStatusBar
    Inherits StatusStrip
    Public Shared lServer As New ToolStripStatusLabel
End Class
