Imports Cetak_Label

Public Class MainFormTests
    <Fact>
    Sub Start_ShowsMenuBarAndCetakGambar()
        Dim f As New frmMain
        f.Show()
        ' Handles pending window messages so the checks see the form as it stands once shown.
        Application.DoEvents()
        Assert.Contains(f.pMenu.Controls.OfType(Of Label)(), Function(l) l.Text = "Aplikasi Cetak Label")
        Assert.Contains(f.disp.Controls.OfType(Of Form)(), Function(x) TypeOf x Is frmCetakGambar AndAlso x.Visible)
        f.Close()
    End Sub
End Class
