<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCetakTulisan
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
        Me.doc = New System.Drawing.Printing.PrintDocument()
        Me.pv = New GalneTor.JpPreview()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.tJc = New GalneTor.JpIntTextbox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pg = New System.Windows.Forms.PropertyGrid()
        Me.bPreview = New System.Windows.Forms.Button()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.pb = New System.Windows.Forms.PictureBox()
        Me.bBuat = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.pb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pv
        '
        Me.pv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pv.Document = Nothing
        Me.pv.Location = New System.Drawing.Point(270, 0)
        Me.pv.Name = "pv"
        Me.pv.Size = New System.Drawing.Size(438, 501)
        Me.pv.TabIndex = 5
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Cornsilk
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.Splitter1)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(270, 501)
        Me.Panel1.TabIndex = 6
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.tJc)
        Me.Panel3.Controls.Add(Me.Label7)
        Me.Panel3.Controls.Add(Me.pg)
        Me.Panel3.Controls.Add(Me.bPreview)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 128)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel3.Size = New System.Drawing.Size(270, 373)
        Me.Panel3.TabIndex = 51
        '
        'tJc
        '
        Me.tJc.Location = New System.Drawing.Point(120, 238)
        Me.tJc.Name = "tJc"
        Me.tJc.Size = New System.Drawing.Size(39, 20)
        Me.tJc.TabIndex = 37
        Me.tJc.Text = "3"
        Me.tJc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(5, 238)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(109, 13)
        Me.Label7.TabIndex = 38
        Me.Label7.Text = "Jumlah Label Dicetak"
        '
        'pg
        '
        Me.pg.BackColor = System.Drawing.Color.White
        Me.pg.Dock = System.Windows.Forms.DockStyle.Top
        Me.pg.HelpVisible = False
        Me.pg.Location = New System.Drawing.Point(2, 2)
        Me.pg.Margin = New System.Windows.Forms.Padding(3, 10, 3, 3)
        Me.pg.Name = "pg"
        Me.pg.Size = New System.Drawing.Size(266, 229)
        Me.pg.TabIndex = 6
        Me.pg.ToolbarVisible = False
        '
        'bPreview
        '
        Me.bPreview.Location = New System.Drawing.Point(165, 234)
        Me.bPreview.Name = "bPreview"
        Me.bPreview.Size = New System.Drawing.Size(83, 28)
        Me.bPreview.TabIndex = 36
        Me.bPreview.Text = "Preview"
        Me.bPreview.UseVisualStyleBackColor = True
        '
        'Splitter1
        '
        Me.Splitter1.Cursor = System.Windows.Forms.Cursors.VSplit
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Location = New System.Drawing.Point(0, 118)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(270, 10)
        Me.Splitter1.TabIndex = 52
        Me.Splitter1.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.pb)
        Me.Panel2.Controls.Add(Me.bBuat)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(270, 118)
        Me.Panel2.TabIndex = 4
        '
        'pb
        '
        Me.pb.Image = My.Resources.Resources.images
        Me.pb.Location = New System.Drawing.Point(8, 7)
        Me.pb.Name = "pb"
        Me.pb.Size = New System.Drawing.Size(235, 76)
        Me.pb.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pb.TabIndex = 6
        Me.pb.TabStop = False
        '
        'bBuat
        '
        Me.bBuat.Location = New System.Drawing.Point(148, 89)
        Me.bBuat.Name = "bBuat"
        Me.bBuat.Size = New System.Drawing.Size(95, 23)
        Me.bBuat.TabIndex = 7
        Me.bBuat.Text = "Buat Gambar"
        Me.bBuat.UseVisualStyleBackColor = True
        '
        'frmCetakTulisan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(708, 501)
        Me.Controls.Add(Me.pv)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmCetakTulisan"
        Me.Text = "frmCetakTulisan"
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.pb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents doc As System.Drawing.Printing.PrintDocument
    Friend WithEvents pv As GalneTor.JpPreview
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents tJc As GalneTor.JpIntTextbox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents pg As System.Windows.Forms.PropertyGrid
    Friend WithEvents bPreview As System.Windows.Forms.Button
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents pb As System.Windows.Forms.PictureBox
    Friend WithEvents bBuat As System.Windows.Forms.Button
End Class
