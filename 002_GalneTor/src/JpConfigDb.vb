''' <summary>
''' Form pengaturan koneksi database.
''' </summary>
Public Class JpConfigDb
    Inherits Form
    Public IsNew As Boolean
End Class
