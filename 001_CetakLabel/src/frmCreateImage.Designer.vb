<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateImage
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.bClear = New System.Windows.Forms.Button
        Me.bBatal = New System.Windows.Forms.Button
        Me.bSelesai = New System.Windows.Forms.Button
        Me.bTambah = New System.Windows.Forms.Button
        Me.work = New System.Windows.Forms.Panel
        Me.Button1 = New System.Windows.Forms.Button
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.bClear)
        Me.Panel1.Controls.Add(Me.bBatal)
        Me.Panel1.Controls.Add(Me.bSelesai)
        Me.Panel1.Controls.Add(Me.bTambah)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(374, 29)
        Me.Panel1.TabIndex = 1
        '
        'bClear
        '
        Me.bClear.Dock = System.Windows.Forms.DockStyle.Left
        Me.bClear.Location = New System.Drawing.Point(228, 0)
        Me.bClear.Name = "bClear"
        Me.bClear.Size = New System.Drawing.Size(69, 29)
        Me.bClear.TabIndex = 1
        Me.bClear.Text = "Clear"
        Me.bClear.UseVisualStyleBackColor = True
        '
        'bBatal
        '
        Me.bBatal.Dock = System.Windows.Forms.DockStyle.Left
        Me.bBatal.Enabled = False
        Me.bBatal.Location = New System.Drawing.Point(159, 0)
        Me.bBatal.Name = "bBatal"
        Me.bBatal.Size = New System.Drawing.Size(69, 29)
        Me.bBatal.TabIndex = 3
        Me.bBatal.Text = "Batal"
        Me.bBatal.UseVisualStyleBackColor = True
        '
        'bSelesai
        '
        Me.bSelesai.Dock = System.Windows.Forms.DockStyle.Left
        Me.bSelesai.Enabled = False
        Me.bSelesai.Location = New System.Drawing.Point(90, 0)
        Me.bSelesai.Name = "bSelesai"
        Me.bSelesai.Size = New System.Drawing.Size(69, 29)
        Me.bSelesai.TabIndex = 2
        Me.bSelesai.Text = "Selesai"
        Me.bSelesai.UseVisualStyleBackColor = True
        '
        'bTambah
        '
        Me.bTambah.Dock = System.Windows.Forms.DockStyle.Left
        Me.bTambah.Location = New System.Drawing.Point(0, 0)
        Me.bTambah.Name = "bTambah"
        Me.bTambah.Size = New System.Drawing.Size(90, 29)
        Me.bTambah.TabIndex = 0
        Me.bTambah.Text = "Tambah Text"
        Me.bTambah.UseVisualStyleBackColor = True
        '
        'work
        '
        Me.work.BackColor = System.Drawing.Color.White
        Me.work.Dock = System.Windows.Forms.DockStyle.Fill
        Me.work.Location = New System.Drawing.Point(0, 29)
        Me.work.Name = "work"
        Me.work.Size = New System.Drawing.Size(374, 121)
        Me.work.TabIndex = 2
        '
        'Button1
        '
        Me.Button1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Button1.Location = New System.Drawing.Point(297, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(69, 29)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Tutup"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'frmCreateImage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(374, 150)
        Me.Controls.Add(Me.work)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmCreateImage"
        Me.Text = "Create Image"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents bClear As System.Windows.Forms.Button
    Friend WithEvents bTambah As System.Windows.Forms.Button
    Friend WithEvents work As System.Windows.Forms.Panel
    Friend WithEvents bSelesai As System.Windows.Forms.Button
    Friend WithEvents bBatal As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
