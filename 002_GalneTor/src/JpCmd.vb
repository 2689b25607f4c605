''' <summary>
''' Command shell yang tetap berjalan untuk perintah server.
''' </summary>
Public Class JpCmd
    Public Shared ProsesCMD As Boolean
    Private Shared Cmd As Process

    ''' <summary>
    ''' Starts one hidden cmd.exe that lasts, input and output redirected; its output line
    ''' "---end---" turns ProsesCMD False.
    ''' </summary>
    Public Shared Sub CreateCMD()
        If Cmd IsNot Nothing AndAlso Not Cmd.HasExited Then Exit Sub
        Cmd = New Process With {.StartInfo = New ProcessStartInfo("cmd.exe") With {
            .UseShellExecute = False, .CreateNoWindow = True, .RedirectStandardInput = True,
            .RedirectStandardOutput = True, .RedirectStandardError = True}}
        AddHandler Cmd.OutputDataReceived, AddressOf Cmd_DataReceived
        AddHandler Cmd.ErrorDataReceived, AddressOf Cmd_DataReceived
        Cmd.Start()
        Cmd.BeginOutputReadLine()
        Cmd.BeginErrorReadLine()
    End Sub

    Public Shared Sub Write(ByVal perintah As String)
        Cmd.StandardInput.WriteLine(perintah)
    End Sub

    Private Shared Sub Cmd_DataReceived(sender As Object, e As DataReceivedEventArgs)
        If e.Data = "---end---" Then ProsesCMD = False
    End Sub
End Class
