Imports System.Threading
''' <summary>
''' Shared helpers for forms, images and keys used by the library and its programs.
''' </summary>
Public Class JpTools

    ''' <summary>
    ''' Puts the logo and the title at the left of the menu bar, before its buttons.
    ''' </summary>
    Public Shared Sub AddMenuBar(ByVal pMenu As Panel, ByVal pSubmenu As Panel, ByVal logo As PictureBox, ByVal title As Label)
        With logo
            .SizeMode = PictureBoxSizeMode.Zoom
            .Width = pMenu.Height
            .Dock = DockStyle.Left
        End With
        With title
            .AutoSize = False
            .Width = .PreferredWidth
            .TextAlign = ContentAlignment.MiddleLeft
            .Dock = DockStyle.Left
        End With
        pMenu.Controls.Add(title)
        pMenu.Controls.Add(logo)
        pMenu.Height = Math.Max(pMenu.Height, title.PreferredHeight + 4)
    End Sub

    ''' <summary>
    ''' Opens a form inside a panel, filling it, in place of the form shown there before.
    ''' </summary>
    Public Shared Sub BukaForm(ByVal panel As Panel, ByVal form As Form, Optional ByVal fill As Boolean = True, Optional ByVal topLevel As Boolean = False)
        If JpMove.ActiveForm IsNot Nothing AndAlso JpMove.ActiveForm IsNot form Then JpMove.ActiveForm.Hide()
        JpMove.movePanel = panel
        JpMove.moveForm = form
        JpMove.ActiveForm = form
        With form
            .TopLevel = topLevel
            .FormBorderStyle = FormBorderStyle.None
            If fill Then .Dock = DockStyle.Fill
            If .Parent IsNot panel Then panel.Controls.Add(form)
            .Show()
            .BringToFront()
        End With
    End Sub

    ''' <summary>
    ''' Shows a form over its owner, centred on it.
    ''' </summary>
    Public Shared Sub ShowForm(ByVal form As Form, ByVal owner As Form)
        form.StartPosition = FormStartPosition.CenterParent
        form.Owner = owner
        form.ShowInTaskbar = False
        form.Show()
        form.BringToFront()
    End Sub

    ''' <summary>
    ''' Loads an image without keeping its file locked.
    ''' </summary>
    Public Shared Function GetImage(ByVal fileName As String) As Image
        Using fs As New IO.FileStream(fileName, IO.FileMode.Open, IO.FileAccess.Read)
            Using img = Image.FromStream(fs)
                Return New Bitmap(img)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Runs a step on another thread and keeps the window painting until it ends.
    ''' </summary>
    Public Shared Sub RunInBackground(ByVal method As ParameterizedThreadStart, ByVal param As Object)
        Dim t As New Thread(method)
        t.Start(param)
        While t.IsAlive
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub

    Public Shared Function imgToArray(ByVal img As Image) As Byte()
        Using ms As New IO.MemoryStream
            img.Save(ms, Imaging.ImageFormat.Png)
            Return ms.ToArray
        End Using
    End Function

    ''' <summary>
    ''' Enter moves to the next box.
    ''' </summary>
    Public Shared Sub KeyDownMove(ByVal sender As Object, ByVal e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            Dim c As Control = sender
            c.FindForm().SelectNextControl(c, True, True, True, True)
            e.SuppressKeyPress = True
        End If
    End Sub

    ''' <summary>
    ''' Lets only digits and control keys through.
    ''' </summary>
    Public Shared Sub KeyPressNumber(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If Not Char.IsDigit(e.KeyChar) And Not Char.IsControl(e.KeyChar) Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Shows a form as a dialog over its parent; True when it closes with OK.
    ''' </summary>
    Public Shared Function ShowWait(ByVal form As Form, ByVal parent As Form) As Boolean
        form.StartPosition = FormStartPosition.CenterParent
        Return form.ShowDialog(parent) = DialogResult.OK
    End Function

    ''' <summary>
    ''' The value of a column in the grid's current row.
    ''' </summary>
    Public Shared Function GetDRow(ByVal dgv As DataGridView, ByVal columnName As String) As Object
        If dgv.CurrentRow Is Nothing Then Return Nothing
        Return dgv.CurrentRow.Cells(columnName).Value
    End Function
End Class
