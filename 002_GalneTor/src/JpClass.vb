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

    ''' <summary>
    ''' The library's start: the splash form shows progress of the start-up steps when it is shown,
    ''' then NextForm is shown; closing NextForm ends the program.
    ''' </summary>
    Public Shared Sub StartUp(ByVal frmStartUp As Form, ByVal NextForm As Form,
                              Optional ByVal InstallDb As Boolean = False, Optional ByVal jpClass As JpClass = Nothing)
        JpStartUp.pStartUp = New JpStartUp(frmStartUp, NextForm, InstallDb, jpClass)
    End Sub
End Class
