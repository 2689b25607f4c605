''' <summary>
''' Isi aplikasi yang diserahkan ke start-up.
''' </summary>
Public Class JpClass
    Public Method As JpMethod
    Public FrmMain As Form
    Public DatabaseProperty As JpDatabaseProperty
    Public InfoApp As JpInfoApp
    Public Settings As JpSetting
    Public Key As String
    Public Level As JpLevel
End Class
