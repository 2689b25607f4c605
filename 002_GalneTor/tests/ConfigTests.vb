Imports System.Reflection
Imports GalneTor

''' <summary>
''' JpConfig's values in config.bin, from a program's start on.
''' </summary>
Public Class ConfigTests
    ' A new start of the program: config.bin not read yet.
    Private Sub Start()
        GetType(JpConfig).GetField("Konfig", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, New JpConfig)
        JpConfig.HasLoad = False
    End Sub

    <Fact>
    Sub Config_FileReadOnceFromTheStart_AWriteKeepsWhatItHolds()
        IO.File.Delete("config.bin")
        Start()
        Dim daftar As New List(Of String)
        JpConfig.NewConfig("daftar") = daftar
        JpConfig.Config("jumlah") = 30                      ' writes config.bin
        Assert.Same(daftar, JpConfig.Config("daftar"))      ' still the object the program edits

        Start()
        JpConfig.Config("judul") = "Toko"                   ' a write before any read
        Start()
        Assert.Equal({30, "Toko"}, {JpConfig.Config("jumlah"), JpConfig.Config("judul")})

        IO.File.WriteAllText("config.bin", "rusak")         ' a damaged file: no values, and saving works
        Start()
        Assert.Null(JpConfig.Config("jumlah"))
        JpConfig.Config("jumlah") = 31
        Start()
        Assert.Equal(31, JpConfig.Config("jumlah"))
    End Sub
End Class
