''' <summary>
''' Command shell yang tetap berjalan untuk perintah server.
''' </summary>
Public Class JpCmd
    Public Shared ProsesCMD As Boolean

    Public Shared Sub CreateCMD()
    End Sub

    Public Shared Sub Write(ByVal perintah As String)
    End Sub
End Class
