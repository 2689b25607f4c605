Imports System.Threading
''' <summary>
''' Holds an ordered list of thread-start delegates, each paired with an info string, built from the
''' constructor's arguments.
''' </summary>
Public Class JpMethod
    Public Items As List(Of JpMethodInfo)
    Public Sub New(ParamArray method As JpMethodInfo())
        Items = method.ToList
    End Sub
End Class

Public Class JpMethodInfo
    Public Method As ParameterizedThreadStart
    Public Info As String
    Public Sub New(Method As ParameterizedThreadStart, Info As String)
        Me.Method = Method
        Me.Info = Info
    End Sub
End Class
