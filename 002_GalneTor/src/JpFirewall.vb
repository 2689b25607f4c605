Friend Class JpFirewall

    Public Enum eProtocol
        ''' <summary>
        ''' Values are the IP protocol numbers the Windows Firewall API expects.
        ''' </summary>
        NET_FW_IP_PROTOCOL_TCP = 6
        NET_FW_IP_PROTOCOL_UDP = 17
    End Enum
    Public Enum eDirection
        NET_FW_RULE_DIR_IN = 1
        NET_FW_RULE_DIR_OUT = 2
    End Enum

    Friend Shared Sub AddPortsRule(RuleName As String, AppName As String, protocol As eProtocol, _
                             direction As eDirection, Ports As Integer, Optional enabled As Boolean = True)

        Dim firewall_object As Object = CreateObject("HNetCfg.FwPolicy2")
        Dim Rules As Object = firewall_object.Rules
        Dim existingRule As Object
        Dim exist As Boolean = False

        For Each existingRule In Rules
            ' Only name, direction and protocol are compared, so an existing rule with this name
            ' but another port or application still prevents adding.
            If (existingRule.name = RuleName) And existingRule.direction = direction And existingRule.Protocol = protocol Then
                exist = True
                Exit For
            End If
        Next

        If Not exist Then
            Dim NewRule As Object

            NewRule = CreateObject("HNetCfg.FwRule")
            NewRule.Enabled = enabled
            NewRule.Name = RuleName
            NewRule.applicationName = AppName
            ' Protocol must be set before LocalPorts, because the firewall rejects ports on a rule
            ' with no TCP or UDP protocol.
            NewRule.Protocol = protocol
            NewRule.Direction = direction
            NewRule.LocalPorts = Ports
            firewall_object.Rules.Add(NewRule)
        End If
    End Sub

End Class
