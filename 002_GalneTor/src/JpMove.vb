''' <summary>
''' Lets one control drag its parent form and keeps a second form sized to a panel. Calling load
''' assigns the WithEvents fields, which attaches the mouse handlers, so dragging needs load first.
''' The resize handlers need both movePanel and moveForm to be set.
''' </summary>
Public Class JpMove
    Shared x, y As Long
    Shared WithEvents ipnl As Control
    Shared iprnt As Form
    Public Shared WarnaBg As Color = Color.FromArgb(240, 245, 251)
    Public Shared Sub load(ctr As Control, prnt As Form)
        ipnl = ctr
        iprnt = prnt
    End Sub


    Private Shared Sub ipnl_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles ipnl.MouseDoubleClick

        If iprnt.WindowState = FormWindowState.Maximized Then
            iprnt.Size = New Size(iprnt.Width, iprnt.Height)
        Else
        End If
    End Sub

    Private Shared Sub ipnl_MouseDown(sender As Object, e As MouseEventArgs) Handles ipnl.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Saves where the left button went down inside the control.
            x = e.X
            y = e.Y

        End If
    End Sub
    Private Shared Sub ipnl_MouseMove(sender As Object, e As MouseEventArgs) Handles ipnl.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            iprnt.Size = New Size(iprnt.Width, iprnt.Height)
            ' e.X is measured from the control, which moves with the form, so shifting by the
            ' difference from the saved point keeps the cursor over the same spot.
            iprnt.Left -= x - e.X
            iprnt.Top -= y - e.Y
            If iprnt.WindowState = FormWindowState.Maximized Then
            End If
        End If
    End Sub

    Friend Shared WithEvents movePanel As Panel
    Friend Shared WithEvents moveForm As Form


    Private Shared Sub movePanel_SizeChanged(sender As Object, e As EventArgs) Handles movePanel.SizeChanged
        ' The form takes the panel's size whenever the panel is resized.
        moveForm.Size = movePanel.Size
    End Sub

    Private Shared Sub moveForm_VisibleChanged(sender As Object, e As EventArgs) Handles moveForm.VisibleChanged
        ' sender is late-bound, and the size is copied only when the form becomes visible.
        If sender.visible = True Then
            moveForm.Size = movePanel.Size
        End If
    End Sub
    Public Shared ActiveForm As Form

End Class
