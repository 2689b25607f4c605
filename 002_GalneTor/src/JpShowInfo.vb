''' <summary>
''' Shows a white, bordered message panel in the middle of a form and keeps the form disabled until
''' Dispose turns it back on and disposes the panel; Text changes the message in between.
''' </summary>
Public Class JpShowInfo
    Private WithEvents myForm As Form
    Private WithEvents pInfo As New Panel
    Private WithEvents lInfo As New Label

    Public Sub New(ByVal pesan As String, ByVal frm As Form)
        myForm = frm
        frm.Enabled = False
        frm.Controls.Add(pInfo)
        Application.DoEvents()

        With lInfo
            .Dock = DockStyle.Fill
            .Font = New Font("Microsoft Sans Serif", 10.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            .ForeColor = Color.Gray
            .Location = New Point(0, 0)
            .Name = "linfo"
            .Size = New Size(300, 31)
            .TabIndex = 77
            .Tag = pesan
            .Text = pesan
            .TextAlign = ContentAlignment.MiddleCenter
        End With

        With pInfo
            .BackColor = Color.White
            .BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            .Controls.Add(lInfo)
            .ForeColor = Color.White
            .Location = New Point(frm.Width + pInfo.Width, 130)
            .Name = "pinfo"
            .Size = New Size(300, 33)
            .TabIndex = 90
            ' The final position centres the panel, which is already 300 wide here: on an 800 by
            ' 600 form it lands at 250, 285, with 15 being about half the panel's height.
            .Location = New Point((frm.Width / 2) - pInfo.Width / 2,
                                  (frm.Height / 2) - 15)
            .Visible = True
            .BringToFront()

        End With

    End Sub

    Public Sub Dispose()
        myForm.Enabled = True
        pInfo.Dispose()
    End Sub

    Public Property Text As String
        Get
            Return lInfo.Text
        End Get
        Set(ByVal value As String)
            lInfo.Text = value
        End Set
    End Property

End Class
