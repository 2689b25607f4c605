''' <summary>
''' Stand-in for the COM object WScript.Shell: environment strings, special folders and Run, which
''' hands the command line to the command shell on PATH (stubs/cmd.exe).
''' </summary>
<ComVisible(True), ProgId("WScript.Shell")>
Public Class Shell

    ''' <summary>
    ''' Replaces each %NAME% by its environment variable, matching the name in any case as Windows
    ''' does; an unknown name stays as it is.
    ''' </summary>
    Public Function ExpandEnvironmentStrings(ByVal text As String) As String
        Dim vars = Environment.GetEnvironmentVariables()
        Return System.Text.RegularExpressions.Regex.Replace(text, "%([^%]+)%",
            Function(m)
                For Each k As String In vars.Keys
                    If String.Equals(k, m.Groups(1).Value, StringComparison.OrdinalIgnoreCase) Then Return vars(k)
                Next
                Return m.Value
            End Function)
    End Function

    Public Function SpecialFolders(ByVal name As String) As String
        Return Environment.GetFolderPath(CType([Enum].Parse(GetType(Environment.SpecialFolder), name, True), Environment.SpecialFolder))
    End Function

    ''' <summary>
    ''' Runs the command line in cmd.exe; with wait True it returns the exit code, else 0.
    ''' </summary>
    Public Function Run(ByVal command As String, Optional ByVal windowStyle As Integer = 1, Optional ByVal wait As Boolean = False) As Integer
        Dim p = Process.Start(New ProcessStartInfo("cmd.exe") With {.UseShellExecute = False, .RedirectStandardInput = True})
        p.StandardInput.WriteLine(command)
        p.StandardInput.WriteLine("exit")
        If Not wait Then Return 0
        p.WaitForExit()
        Return p.ExitCode
    End Function
End Class
