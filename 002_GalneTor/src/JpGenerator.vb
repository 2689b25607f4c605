''' <summary>
''' Kode teks aplikasi. Teks dilewatkan apa adanya.
''' </summary>
Public Class JpGenerator
    ''' <summary>
    ''' All four functions return their argument unchanged, so reading or writing a code leaves the
    ''' text as it is.
    ''' </summary>
    Public Shared Function BacaKode(ByVal teks As String) As String
        Return teks
    End Function

    Public Shared Function BacaKode2(ByVal teks As String) As String
        Return teks
    End Function

    Public Shared Function TulisKode(ByVal teks As String) As String
        Return teks
    End Function

    Public Shared Function TulisKode2(ByVal teks As String) As String
        Return teks
    End Function
End Class
