Imports MySql.Data.MySqlClient
''' <summary>
''' Meminta password administrator database sebelum database dihapus.
''' </summary>
Friend Class frmInputPassword
    Inherits Form
    ''' <summary>
    ''' The database whose tbadmin table the password is checked against.
    ''' </summary>
    Private Database As JpDatabase
    Friend WithEvents tPassword As New TextBox With {.PasswordChar = "*"c, .Location = New Point(12, 32), .Width = 260}
    Friend WithEvents bOk As New Button With {.Text = "OK", .Location = New Point(116, 64)}
    Friend WithEvents bBatal As New Button With {.Text = "Batal", .Location = New Point(197, 64), .DialogResult = DialogResult.Cancel}

    Public Sub New(ByVal database As JpDatabase)
        Me.Database = database
        Text = "Hapus Database"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        ClientSize = New Size(284, 99)
        Controls.AddRange(New Control() {New Label With {.Text = "Password administrator database", .Location = New Point(12, 12), .AutoSize = True}, tPassword, bOk, bBatal})
        AcceptButton = bOk
        CancelButton = bBatal
    End Sub

    ''' <summary>
    ''' OK closes the form only when the password is that of an administrator (tbadmin) of the
    ''' database; an empty or wrong one is refused and the form stays.
    ''' </summary>
    Private Sub bOk_Click(sender As Object, e As EventArgs) Handles bOk.Click
        ' A password made only of spaces counts as empty.
        If tPassword.Text.Trim.Length = 0 Then
            MsgBox("Harap isi password", MsgBoxStyle.Exclamation, "Data Kurang Lengkap")
            tPassword.Focus()
            Exit Sub
        End If
        Dim found As Boolean = False
        ' If Connect(True) returns False, found stays False and the wrong-password message is
        ' shown.
        If Database.Connect(True) Then
            ' The database name is put in backticks with any backtick doubled, so the query names
            ' tbadmin of that database; the password is passed as a parameter.
            Using c As New MySqlCommand("select count(*) from `" & Replace(Database.Database, "`", "``") & "`.tbadmin where password=@password", Database.Connection)
                ' The typed password is compared in the form TulisKode2 returns.
                c.Parameters.AddWithValue("@password", JpGenerator.TulisKode2(tPassword.Text))
                Try
                    ' Any count above zero is accepted; a query error is shown and leaves found
                    ' False.
                    found = c.ExecuteScalar > 0
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Information, "Kesalahan")
                End Try
            End Using
        End If
        If Not found Then
            MsgBox("Password Salah", MsgBoxStyle.Exclamation, "Hapus Database")
            tPassword.Clear()
            tPassword.Focus()
            Exit Sub
        End If
        ' OK is set only here; Batal closes the form with Cancel.
        DialogResult = DialogResult.OK
    End Sub
End Class
