<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCetakTulisanDinamis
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.pg = New System.Windows.Forms.PropertyGrid()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.rtc = New System.Windows.Forms.RichTextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.doc = New System.Drawing.Printing.PrintDocument()
        Me.pv = New GalneTor.JpPreview()
        Me.pg2 = New System.Windows.Forms.PropertyGrid()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Cornsilk
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.Splitter1)
        Me.Panel1.Controls.Add(Me.rtc)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(270, 740)
        Me.Panel1.TabIndex = 4
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.pg)
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Controls.Add(Me.Button2)
        Me.Panel2.Controls.Add(Me.pg2)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 183)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel2.Size = New System.Drawing.Size(270, 557)
        Me.Panel2.TabIndex = 6
        '
        'pg
        '
        Me.pg.Dock = System.Windows.Forms.DockStyle.Top
        Me.pg.HelpVisible = False
        Me.pg.Location = New System.Drawing.Point(2, 80)
        Me.pg.Margin = New System.Windows.Forms.Padding(3, 10, 3, 3)
        Me.pg.Name = "pg"
        Me.pg.Size = New System.Drawing.Size(266, 279)
        Me.pg.TabIndex = 6
        Me.pg.ToolbarVisible = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(181, 365)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(83, 28)
        Me.Button2.TabIndex = 36
        Me.Button2.Text = "Preview"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Splitter1
        '
        Me.Splitter1.Cursor = System.Windows.Forms.Cursors.VSplit
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Location = New System.Drawing.Point(0, 173)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(270, 10)
        Me.Splitter1.TabIndex = 50
        Me.Splitter1.TabStop = False
        '
        'rtc
        '
        Me.rtc.Dock = System.Windows.Forms.DockStyle.Top
        Me.rtc.Location = New System.Drawing.Point(0, 39)
        Me.rtc.Name = "rtc"
        Me.rtc.Size = New System.Drawing.Size(270, 134)
        Me.rtc.TabIndex = 6
        Me.rtc.Text = ""
        '
        'Label12
        '
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label12.Location = New System.Drawing.Point(0, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(270, 39)
        Me.Label12.TabIndex = 49
        Me.Label12.Text = "Masukkan teks yang akan dicetak dipisahkan dengan baris"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'doc
        '
        '
        'pv
        '
        Me.pv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pv.Document = Nothing
        Me.pv.Location = New System.Drawing.Point(270, 0)
        Me.pv.Name = "pv"
        Me.pv.Size = New System.Drawing.Size(438, 740)
        Me.pv.TabIndex = 5
        '
        'pg2
        '
        Me.pg2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pg2.HelpVisible = False
        Me.pg2.Location = New System.Drawing.Point(2, 2)
        Me.pg2.Margin = New System.Windows.Forms.Padding(3, 10, 3, 3)
        Me.pg2.Name = "pg2"
        Me.pg2.Size = New System.Drawing.Size(266, 63)
        Me.pg2.TabIndex = 38
        Me.pg2.ToolbarVisible = False
        '
        'Panel3
        '
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(2, 65)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(266, 15)
        Me.Panel3.TabIndex = 6
        '
        'frmCetakTulisanDinamis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(708, 740)
        Me.Controls.Add(Me.pv)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmCetakTulisanDinamis"
        Me.Text = "frmCetakTulisanDinamis"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents doc As System.Drawing.Printing.PrintDocument
    Friend WithEvents pv As GalneTor.JpPreview
    Friend WithEvents rtc As System.Windows.Forms.RichTextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents pg As System.Windows.Forms.PropertyGrid
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents pg2 As System.Windows.Forms.PropertyGrid
End Class
