''' <summary>
''' Stand-in for the COM objects HNetCfg.FwPolicy2 and HNetCfg.FwRule: the firewall's rule list,
''' kept for the life of the process (this machine has no Windows firewall to hold it).
''' </summary>
<ComVisible(True), ProgId("HNetCfg.FwPolicy2")>
Public Class FwPolicy2
    Private Shared ReadOnly mRules As New FwRules

    Public ReadOnly Property Rules As FwRules
        Get
            Return mRules
        End Get
    End Property
End Class

Public Class FwRules
    Inherits List(Of FwRule)
End Class

<ComVisible(True), ProgId("HNetCfg.FwRule")>
Public Class FwRule
    Public Property Name As String
    Public Property ApplicationName As String
    Public Property Enabled As Boolean
    Public Property Protocol As Integer
    Public Property Direction As Integer
    Public Property LocalPorts As String
End Class
