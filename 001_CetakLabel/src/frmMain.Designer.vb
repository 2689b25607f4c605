<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.pMenu = New System.Windows.Forms.Panel()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.bGambar = New System.Windows.Forms.Button()
        Me.disp = New System.Windows.Forms.Panel()
        Me.pSubmenu = New System.Windows.Forms.Panel()
        Me.pMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'pMenu
        '
        Me.pMenu.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pMenu.Controls.Add(Me.Button3)
        Me.pMenu.Controls.Add(Me.Button2)
        Me.pMenu.Controls.Add(Me.bGambar)
        Me.pMenu.Dock = System.Windows.Forms.DockStyle.Top
        Me.pMenu.Location = New System.Drawing.Point(0, 0)
        Me.pMenu.Name = "pMenu"
        Me.pMenu.Size = New System.Drawing.Size(708, 44)
        Me.pMenu.TabIndex = 0
        '
        'Button3
        '
        Me.Button3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Button3.Location = New System.Drawing.Point(186, 0)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(109, 42)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = "Cetak Tulisan Dinamis"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Button2.Location = New System.Drawing.Point(93, 0)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(93, 42)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Cetak Tulisan"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'bGambar
        '
        Me.bGambar.Dock = System.Windows.Forms.DockStyle.Left
        Me.bGambar.Location = New System.Drawing.Point(0, 0)
        Me.bGambar.Name = "bGambar"
        Me.bGambar.Size = New System.Drawing.Size(93, 42)
        Me.bGambar.TabIndex = 0
        Me.bGambar.Text = "Cetak Gambar"
        Me.bGambar.UseVisualStyleBackColor = True
        '
        'disp
        '
        Me.disp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.disp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.disp.Location = New System.Drawing.Point(0, 107)
        Me.disp.Name = "disp"
        Me.disp.Size = New System.Drawing.Size(708, 394)
        Me.disp.TabIndex = 2
        '
        'pSubmenu
        '
        Me.pSubmenu.Dock = System.Windows.Forms.DockStyle.Top
        Me.pSubmenu.Location = New System.Drawing.Point(0, 44)
        Me.pSubmenu.Name = "pSubmenu"
        Me.pSubmenu.Size = New System.Drawing.Size(708, 63)
        Me.pSubmenu.TabIndex = 3
        Me.pSubmenu.Visible = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(708, 501)
        Me.Controls.Add(Me.disp)
        Me.Controls.Add(Me.pSubmenu)
        Me.Controls.Add(Me.pMenu)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.Text = "Aplikasi Cetak Label"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pMenu As System.Windows.Forms.Panel
    Friend WithEvents disp As System.Windows.Forms.Panel
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents bGambar As System.Windows.Forms.Button
    Friend WithEvents pSubmenu As System.Windows.Forms.Panel

End Class
