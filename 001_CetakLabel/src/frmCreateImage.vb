' Builds a label image from text pieces on the work panel and hands the combined image to
' frmCetakTulisan when the form closes. bTambah_Click turns one text into a PictureBox and locks
' the buttons until bSelesai_Click fixes the piece or bBatal_Click removes it, with pp holding
' that open piece. pmd stores the grab point in ix and iy, and pmm drags the piece using it, but
' only while the piece keeps its FixedSingle border.
Imports GalneTor

Public Class frmCreateImage
    Dim pp As PictureBox
    Dim ix, iy As Integer
    Private Sub bTambah_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bTambah.Click
        Dim teks As String
        ' An empty answer, which InputBox also returns on Cancel, adds nothing.
        teks = InputBox("Masukkan text")
        If (teks = "") Then Exit Sub
        Dim p As PictureBox
        p = New PictureBox
        With p
            .BackColor = Color.White
            .SizeMode = PictureBoxSizeMode.Normal
            .Location = New Point(10, 10)
            ' The FixedSingle border marks the piece as still editable, and pmd and pmm ignore any
            ' piece without it.
            .BorderStyle = BorderStyle.FixedSingle
            .Cursor = Cursors.Hand
        End With

        Dim f1 As New FontDialog
        Dim fo As Font
        ' Dialog results are not checked, so a cancelled dialog still gives its current Font or
        ' Color.
        f1.ShowDialog()
        fo = f1.Font

        Dim c As New ColorDialog
        c.ShowDialog()
        Dim brush As New SolidBrush(c.Color)

        ' Text is drawn at the top-left of a 500 by 500 canvas. Sizing the box to the measured
        ' text below crops what is shown, and text beyond 500 pixels is lost.
        Dim bm As New Bitmap(500, 500)
        Dim gr As Graphics = Graphics.FromImage(bm)
        gr.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
        gr.DrawString(teks, fo, brush, 0, 0)
        Dim textSize As Size = gr.MeasureString(teks, fo).ToSize()
        gr.Dispose()
        brush.Dispose()
        c.Dispose()
        f1.Dispose()

        p.Image = bm
        p.Size = textSize

        ' The name, such as pic2 when the panel already holds two controls, is what bBatal_Click
        ' matches to find this piece.
        p.Name = "pic" & work.Controls.Count
        work.Controls.Add(p)
        p.BringToFront()
        pp = p

        AddHandler p.MouseDown, AddressOf pmd
        AddHandler p.MouseMove, AddressOf pmm
        ' Only one piece is open at a time: adding and clearing stay off until it is finished or
        ' cancelled.
        bTambah.Enabled = False
        bClear.Enabled = False
        bSelesai.Enabled = True
        bBatal.Enabled = True
    End Sub
    Private Sub pmd(ByVal sender As Object, ByVal e As MouseEventArgs)
        If (Not CType(sender, PictureBox).BorderStyle = BorderStyle.FixedSingle) Then Exit Sub
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ix = e.X
            iy = e.Y
        End If

    End Sub
    Private Sub bClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClear.Click

        ' Removing from the end keeps the remaining indices valid.
        For i As Integer = work.Controls.Count - 1 To 0 Step -1
            work.Controls.RemoveAt(i)
        Next
    End Sub

    Private Sub bSelesai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSelesai.Click
        ' Dropping the border freezes the piece, since the mouse handlers then exit early.
        pp.BorderStyle = BorderStyle.None
        pp.Cursor = Cursors.Default
        bTambah.Enabled = True
        bClear.Enabled = True
        bSelesai.Enabled = False
        bBatal.Enabled = False
    End Sub

    Private Sub bBatal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bBatal.Click
        For Each x In work.Controls
            If x.name = pp.Name Then
                work.Controls.Remove(x)
            End If
        Next
        bTambah.Enabled = True
        bClear.Enabled = True
        bSelesai.Enabled = False
        bBatal.Enabled = False
    End Sub

    Private Sub frmCreateImage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    Private Sub pmm(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If (Not CType(sender, PictureBox).BorderStyle = BorderStyle.FixedSingle) Then Exit Sub
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim p As PictureBox
            p = DirectCast(sender, PictureBox)

            p.Size = New Size(p.Width, p.Height)
            ' e.X is measured from the box itself. With ix at 5 and e.X at 8, Left grows by 3,
            ' which keeps the grab point under the cursor.
            p.Left -= (ix - e.X)
            p.Top -= (iy - e.Y)
        End If
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Close()
    End Sub

    Private Sub frmCreateImage_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Draws every piece at its panel position into one bitmap the size of the panel.
        Dim bm As New Bitmap(work.Width, work.Height)
        Dim gr As Graphics = Graphics.FromImage(bm)
        gr.CompositingQuality = Drawing2D.CompositingQuality.HighQuality

        ' Every control in work must be a PictureBox for this cast; pieces are painted back to
        ' front (the newest is first in Controls), borderless, clipped to the panel.
        For Each x As PictureBox In work.Controls.Cast(Of PictureBox).Reverse
            gr.DrawImage(x.Image, x.Location)
        Next
        gr.Dispose()

        Dim lama As Image = frmCetakTulisan.pb.Image
        frmCetakTulisan.pb.Image = bm
        JpConfig.Config("img2") = bm
        ' The old image is disposed only after pb shows the new one; bm stays alive because pb and
        ' the config entry both reference it.
        If lama IsNot Nothing Then lama.Dispose()

    End Sub

End Class
