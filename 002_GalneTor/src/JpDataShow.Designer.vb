Partial Class JpDataShow
    Inherits System.Windows.Forms.Form

    Friend WithEvents pTop As System.Windows.Forms.Panel
    Friend WithEvents pBottom As System.Windows.Forms.Panel
    Friend WithEvents pDisplay As System.Windows.Forms.Panel
    Friend WithEvents Dgv As GalneTor.JpDatagridView
    Friend WithEvents Spliter As System.Windows.Forms.Splitter
    Friend WithEvents DgvDet As GalneTor.JpDatagridView
    Friend WithEvents bHapus As System.Windows.Forms.Button
    Friend WithEvents bEdit As System.Windows.Forms.Button
    Friend WithEvents bTambah As System.Windows.Forms.Button
    Friend WithEvents tCari As System.Windows.Forms.TextBox
    Friend WithEvents lCari As System.Windows.Forms.Label
    Friend WithEvents bReload As System.Windows.Forms.Button
    Friend WithEvents bFilter As System.Windows.Forms.Button
    Friend WithEvents bSort As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents cxmenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cxEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cxHapus As System.Windows.Forms.ToolStripMenuItem
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim dataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.pTop = New System.Windows.Forms.Panel()
        Me.tCari = New System.Windows.Forms.TextBox()
        Me.bSort = New System.Windows.Forms.Button()
        Me.bFilter = New System.Windows.Forms.Button()
        Me.lCari = New System.Windows.Forms.Label()
        Me.pBottom = New System.Windows.Forms.Panel()
        Me.bReload = New System.Windows.Forms.Button()
        Me.bHapus = New System.Windows.Forms.Button()
        Me.bEdit = New System.Windows.Forms.Button()
        Me.bTambah = New System.Windows.Forms.Button()
        Me.pDisplay = New System.Windows.Forms.Panel()
        Me.Dgv = New GalneTor.JpDatagridView()
        Me.Spliter = New System.Windows.Forms.Splitter()
        Me.DgvDet = New GalneTor.JpDatagridView()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cxmenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cxEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.cxHapus = New System.Windows.Forms.ToolStripMenuItem()
        Me.pTop.SuspendLayout()
        Me.pBottom.SuspendLayout()
        Me.pDisplay.SuspendLayout()
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DgvDet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cxmenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'pTop
        '
        Me.pTop.AutoSize = True
        Me.pTop.Controls.Add(Me.tCari)
        Me.pTop.Controls.Add(Me.bSort)
        Me.pTop.Controls.Add(Me.bFilter)
        Me.pTop.Controls.Add(Me.lCari)
        Me.pTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pTop.Location = New System.Drawing.Point(0, 0)
        Me.pTop.MinimumSize = New System.Drawing.Size(0, 30)
        Me.pTop.Name = "pTop"
        Me.pTop.Padding = New System.Windows.Forms.Padding(5)
        Me.pTop.Size = New System.Drawing.Size(818, 30)
        Me.pTop.TabIndex = 0
        '
        'tCari
        '
        Me.tCari.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tCari.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tCari.Location = New System.Drawing.Point(41, 5)
        Me.tCari.Name = "tCari"
        Me.tCari.Size = New System.Drawing.Size(720, 23)
        Me.tCari.TabIndex = 1
        '
        'bSort
        '
        Me.bSort.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bSort.Dock = System.Windows.Forms.DockStyle.Right
        Me.bSort.FlatAppearance.BorderSize = 0
        Me.bSort.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bSort.Image = My.Resources.IconSet.Sort16
        Me.bSort.Location = New System.Drawing.Point(761, 5)
        Me.bSort.Name = "bSort"
        Me.bSort.Size = New System.Drawing.Size(26, 20)
        Me.bSort.TabIndex = 3
        Me.bSort.UseVisualStyleBackColor = True
        '
        'bFilter
        '
        Me.bFilter.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bFilter.Dock = System.Windows.Forms.DockStyle.Right
        Me.bFilter.FlatAppearance.BorderSize = 0
        Me.bFilter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bFilter.Image = My.Resources.IconSet.Filter16
        Me.bFilter.Location = New System.Drawing.Point(787, 5)
        Me.bFilter.Name = "bFilter"
        Me.bFilter.Size = New System.Drawing.Size(26, 20)
        Me.bFilter.TabIndex = 2
        Me.bFilter.UseVisualStyleBackColor = True
        '
        'lCari
        '
        Me.lCari.AutoSize = True
        Me.lCari.Dock = System.Windows.Forms.DockStyle.Left
        Me.lCari.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lCari.Location = New System.Drawing.Point(5, 5)
        Me.lCari.Name = "lCari"
        Me.lCari.Padding = New System.Windows.Forms.Padding(1, 1, 2, 0)
        Me.lCari.Size = New System.Drawing.Size(36, 18)
        Me.lCari.TabIndex = 0
        Me.lCari.Text = "Cari"
        '
        'pBottom
        '
        Me.pBottom.Controls.Add(Me.bReload)
        Me.pBottom.Controls.Add(Me.bHapus)
        Me.pBottom.Controls.Add(Me.bEdit)
        Me.pBottom.Controls.Add(Me.bTambah)
        Me.pBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pBottom.Location = New System.Drawing.Point(0, 353)
        Me.pBottom.Name = "pBottom"
        Me.pBottom.Padding = New System.Windows.Forms.Padding(5)
        Me.pBottom.Size = New System.Drawing.Size(818, 41)
        Me.pBottom.TabIndex = 1
        '
        'bReload
        '
        Me.bReload.Dock = System.Windows.Forms.DockStyle.Left
        Me.bReload.Location = New System.Drawing.Point(247, 5)
        Me.bReload.Name = "bReload"
        Me.bReload.Size = New System.Drawing.Size(92, 31)
        Me.bReload.TabIndex = 3
        Me.bReload.Text = "[F5] Reload"
        Me.bReload.UseVisualStyleBackColor = True
        '
        'bHapus
        '
        Me.bHapus.Dock = System.Windows.Forms.DockStyle.Left
        Me.bHapus.Location = New System.Drawing.Point(155, 5)
        Me.bHapus.Name = "bHapus"
        Me.bHapus.Size = New System.Drawing.Size(92, 31)
        Me.bHapus.TabIndex = 2
        Me.bHapus.Text = "[DEL] Hapus"
        Me.bHapus.UseVisualStyleBackColor = True
        '
        'bEdit
        '
        Me.bEdit.Dock = System.Windows.Forms.DockStyle.Left
        Me.bEdit.Location = New System.Drawing.Point(80, 5)
        Me.bEdit.Name = "bEdit"
        Me.bEdit.Size = New System.Drawing.Size(75, 31)
        Me.bEdit.TabIndex = 1
        Me.bEdit.Text = "[F2]  Edit"
        Me.bEdit.UseVisualStyleBackColor = True
        '
        'bTambah
        '
        Me.bTambah.Dock = System.Windows.Forms.DockStyle.Left
        Me.bTambah.Location = New System.Drawing.Point(5, 5)
        Me.bTambah.Name = "bTambah"
        Me.bTambah.Size = New System.Drawing.Size(75, 31)
        Me.bTambah.TabIndex = 0
        Me.bTambah.Text = "[F1] Tambah"
        Me.bTambah.UseVisualStyleBackColor = True
        '
        'pDisplay
        '
        Me.pDisplay.Controls.Add(Me.Dgv)
        Me.pDisplay.Controls.Add(Me.Spliter)
        Me.pDisplay.Controls.Add(Me.DgvDet)
        Me.pDisplay.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pDisplay.Location = New System.Drawing.Point(0, 30)
        Me.pDisplay.Name = "pDisplay"
        Me.pDisplay.Size = New System.Drawing.Size(818, 323)
        Me.pDisplay.TabIndex = 2
        '
        'Dgv
        '
        Me.Dgv.AllowUserToAddRows = False
        Me.Dgv.AllowUserToDeleteRows = False
        Me.Dgv.AllowUserToResizeRows = False
        dataGridViewCellStyle1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Dgv.AlternatingRowsDefaultCellStyle = dataGridViewCellStyle1
        Me.Dgv.BackgroundColor = System.Drawing.Color.White
        Me.Dgv.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.Dgv.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(87, Byte), Integer), CType(CType(154, Byte), Integer))
        dataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        dataGridViewCellStyle2.ForeColor = System.Drawing.Color.White
        dataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Dgv.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle2
        Me.Dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle3.BackColor = System.Drawing.Color.Gainsboro
        dataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        dataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Dgv.DefaultCellStyle = dataGridViewCellStyle3
        Me.Dgv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dgv.EnableHeadersVisualStyles = False
        Me.Dgv.Location = New System.Drawing.Point(0, 0)
        Me.Dgv.MultiSelect = False
        Me.Dgv.Name = "Dgv"
        Me.Dgv.RowHeadersVisible = False
        Me.Dgv.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Dgv.Size = New System.Drawing.Size(573, 323)
        Me.Dgv.TabIndex = 0
        '
        'Spliter
        '
        Me.Spliter.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Spliter.Dock = System.Windows.Forms.DockStyle.Right
        Me.Spliter.Location = New System.Drawing.Point(573, 0)
        Me.Spliter.Name = "Spliter"
        Me.Spliter.Size = New System.Drawing.Size(5, 323)
        Me.Spliter.TabIndex = 2
        Me.Spliter.TabStop = False
        Me.Spliter.Visible = False
        '
        'DgvDet
        '
        Me.DgvDet.AllowUserToAddRows = False
        Me.DgvDet.AllowUserToDeleteRows = False
        Me.DgvDet.AllowUserToResizeRows = False
        dataGridViewCellStyle4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.DgvDet.AlternatingRowsDefaultCellStyle = dataGridViewCellStyle4
        Me.DgvDet.BackgroundColor = System.Drawing.Color.White
        Me.DgvDet.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.DgvDet.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        dataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(87, Byte), Integer), CType(CType(154, Byte), Integer))
        dataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        dataGridViewCellStyle5.ForeColor = System.Drawing.Color.White
        dataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DgvDet.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle5
        Me.DgvDet.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle6.BackColor = System.Drawing.Color.Gainsboro
        dataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        dataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DgvDet.DefaultCellStyle = dataGridViewCellStyle6
        Me.DgvDet.Dock = System.Windows.Forms.DockStyle.Right
        Me.DgvDet.EnableHeadersVisualStyles = False
        Me.DgvDet.Location = New System.Drawing.Point(578, 0)
        Me.DgvDet.MultiSelect = False
        Me.DgvDet.Name = "DgvDet"
        Me.DgvDet.RowHeadersVisible = False
        Me.DgvDet.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DgvDet.Size = New System.Drawing.Size(240, 323)
        Me.DgvDet.TabIndex = 1
        Me.DgvDet.Visible = False
        '
        'cxmenu
        '
        Me.cxmenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cxEdit, Me.cxHapus})
        Me.cxmenu.Name = "cxmenu"
        Me.cxmenu.Size = New System.Drawing.Size(109, 48)
        '
        'cxEdit
        '
        Me.cxEdit.Name = "cxEdit"
        Me.cxEdit.Size = New System.Drawing.Size(108, 22)
        Me.cxEdit.Text = "Edit"
        '
        'cxHapus
        '
        Me.cxHapus.Name = "cxHapus"
        Me.cxHapus.Size = New System.Drawing.Size(108, 22)
        Me.cxHapus.Text = "Hapus"
        '
        'JpDataShow
        '
        Me.ClientSize = New System.Drawing.Size(818, 394)
        Me.Controls.Add(Me.pDisplay)
        Me.Controls.Add(Me.pTop)
        Me.Controls.Add(Me.pBottom)
        Me.Name = "JpDataShow"
        Me.pTop.ResumeLayout(False)
        Me.pTop.PerformLayout()
        Me.pBottom.ResumeLayout(False)
        Me.pDisplay.ResumeLayout(False)
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DgvDet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cxmenu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
