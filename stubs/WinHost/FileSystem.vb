''' <summary>
''' Stand-in for the COM object Scripting.FileSystemObject: drive names and a drive's serial number,
''' which is the low 32 bits of the volume's own file system id (stat -f).
''' </summary>
<ComVisible(True), ProgId("Scripting.FileSystemObject")>
Public Class FileSystemObject

    ''' <summary>
    ''' The root of the path; Mono's Environment.SystemDirectory is empty, and its drive is "/".
    ''' </summary>
    Public Function GetDriveName(ByVal path As String) As String
        If path = "" Then Return "/"
        Return IO.Path.GetPathRoot(IO.Path.GetFullPath(path))
    End Function

    Public Function GetDrive(ByVal name As String) As Drive
        Return New Drive With {.Path = name}
    End Function
End Class

Public Class Drive
    Public Path As String

    Public ReadOnly Property IsReady As Boolean
        Get
            Return IO.Directory.Exists(Path)
        End Get
    End Property

    Public ReadOnly Property SerialNumber As Integer
        Get
            Dim p = Process.Start(New ProcessStartInfo("stat", "-f -c %i """ & Path & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim id As String = p.StandardOutput.ReadToEnd.Trim
            p.WaitForExit()
            Return BitConverter.ToInt32(BitConverter.GetBytes(ULong.Parse(id, Globalization.NumberStyles.HexNumber)), 0)
        End Get
    End Property
End Class
