''' <summary>
''' Form pengaturan koneksi database.
''' </summary>
Public Class JpConfigDb
    Inherits Form
    ''' <summary>
    ''' When True, the boxes show JpConfig.Database instead of the kept connection; a Simpan turns
    ''' it False.
    ''' </summary>
    Public IsNew As Boolean
    Friend tServer As New TextBox, tPort As New TextBox, tUser As New TextBox, tPassword As New TextBox With {.PasswordChar = "*"c}
    Friend WithEvents bSimpan As New Button With {.Text = "Simpan"}
    Friend WithEvents bBatal As New Button With {.Text = "Batal", .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Text = "Koneksi Database"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(300, 160)
        ' Rows are 28 pixels apart, at y 12, 40, 68 and 96, with labels at x 12 and boxes at x 90,
        ' so the buttons land at y 124 inside the 160-high client area.
        Dim y As Integer = 12
        For Each t In {New With {.Label = "Server", .Box = tServer}, New With {.Label = "Port", .Box = tPort},
                       New With {.Label = "User", .Box = tUser}, New With {.Label = "Password", .Box = tPassword}}
            Controls.Add(New Label With {.Text = t.Label, .Location = New Point(12, y + 3), .AutoSize = True})
            t.Box.SetBounds(90, y, 198, 20)
            Controls.Add(t.Box)
            y += 28
        Next
        bSimpan.Location = New Point(132, y)
        bBatal.Location = New Point(213, y)
        Controls.AddRange(New Control() {bSimpan, bBatal})
        ' Enter presses Simpan and Escape presses Batal, whose Cancel result closes a modal
        ' showing without saving.
        AcceptButton = bSimpan
        CancelButton = bBatal
    End Sub

    ''' <summary>
    ''' Shows the connection kept in config.bin ("koneksi"), or for a first set-up (IsNew) or when
    ''' none is kept, that of the JpDatabase given to JpConfig.
    ''' </summary>
    Private Sub JpConfigDb_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' The handler also runs on hiding; only a showing refreshes the boxes, so edits that were
        ' never saved are gone the next time.
        If Not Visible Then Exit Sub
        ' The kept value is read as four strings in the order server, port, user, password, the
        ' order Simpan stores them in.
        Dim kept As String() = If(IsNew, Nothing, JpConfig.Config("koneksi"))
        With JpConfig.Database
            If kept Is Nothing Then kept = New String() { .Server, .Port, .UserID, .Password}
        End With
        tServer.Text = kept(0)
        tPort.Text = kept(1)
        tUser.Text = kept(2)
        tPassword.Text = kept(3)
    End Sub

    ''' <summary>
    ''' The same four texts go into JpConfig.Database at once and are also stored under "koneksi"
    ''' for the next showing.
    ''' </summary>
    Private Sub bSimpan_Click(sender As Object, e As EventArgs) Handles bSimpan.Click
        With JpConfig.Database
            .Server = tServer.Text
            .Port = tPort.Text
            .UserID = tUser.Text
            .Password = tPassword.Text
        End With
        JpConfig.Config("koneksi") = New String() {tServer.Text, tPort.Text, tUser.Text, tPassword.Text}
        IsNew = False
        ' Setting DialogResult closes a modal showing and makes ShowDialog return OK.
        DialogResult = DialogResult.OK
    End Sub
End Class
