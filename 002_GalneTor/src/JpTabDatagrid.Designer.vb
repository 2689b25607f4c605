<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JpTabDatagrid
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.pTop = New System.Windows.Forms.Panel()
        Me.tCari = New System.Windows.Forms.TextBox()
        Me.bSort = New System.Windows.Forms.Button()
        Me.bFilter = New System.Windows.Forms.Button()
        Me.lCari = New System.Windows.Forms.Label()
        Me.pTab = New System.Windows.Forms.Panel()
        Me.JpTabButton3 = New GalneTor.JpTabButton()
        Me.JpTabButton2 = New GalneTor.JpTabButton()
        Me.JpTabButton1 = New GalneTor.JpTabButton()
        Me.dgv = New GalneTor.JpDatagridView()
        Me.pTop.SuspendLayout()
        Me.pTab.SuspendLayout()
        CType(Me.dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pTop
        '
        Me.pTop.AutoSize = True
        Me.pTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(87, Byte), Integer), CType(CType(154, Byte), Integer))
        Me.pTop.Controls.Add(Me.tCari)
        Me.pTop.Controls.Add(Me.bSort)
        Me.pTop.Controls.Add(Me.bFilter)
        Me.pTop.Controls.Add(Me.lCari)
        Me.pTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pTop.Location = New System.Drawing.Point(0, 30)
        Me.pTop.Margin = New System.Windows.Forms.Padding(0)
        Me.pTop.MinimumSize = New System.Drawing.Size(0, 30)
        Me.pTop.Name = "pTop"
        Me.pTop.Padding = New System.Windows.Forms.Padding(5)
        Me.pTop.Size = New System.Drawing.Size(526, 30)
        Me.pTop.TabIndex = 1
        '
        'tCari
        '
        Me.tCari.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tCari.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tCari.Location = New System.Drawing.Point(41, 5)
        Me.tCari.Name = "tCari"
        Me.tCari.Size = New System.Drawing.Size(428, 23)
        Me.tCari.TabIndex = 1
        '
        'bSort
        '
        Me.bSort.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bSort.Dock = System.Windows.Forms.DockStyle.Right
        Me.bSort.FlatAppearance.BorderSize = 0
        Me.bSort.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bSort.Image = My.Resources.IconSet.Sort16White
        Me.bSort.Location = New System.Drawing.Point(469, 5)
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
        Me.bFilter.Image = My.Resources.IconSet.Filter16White
        Me.bFilter.Location = New System.Drawing.Point(495, 5)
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
        Me.lCari.ForeColor = System.Drawing.Color.White
        Me.lCari.Location = New System.Drawing.Point(5, 5)
        Me.lCari.Name = "lCari"
        Me.lCari.Padding = New System.Windows.Forms.Padding(1, 1, 2, 0)
        Me.lCari.Size = New System.Drawing.Size(36, 18)
        Me.lCari.TabIndex = 0
        Me.lCari.Text = "Cari"
        '
        'pTab
        '
        Me.pTab.Controls.Add(Me.JpTabButton3)
        Me.pTab.Controls.Add(Me.JpTabButton2)
        Me.pTab.Controls.Add(Me.JpTabButton1)
        Me.pTab.Dock = System.Windows.Forms.DockStyle.Top
        Me.pTab.Location = New System.Drawing.Point(0, 0)
        Me.pTab.Margin = New System.Windows.Forms.Padding(0)
        Me.pTab.MinimumSize = New System.Drawing.Size(0, 30)
        Me.pTab.Name = "pTab"
        Me.pTab.Size = New System.Drawing.Size(526, 30)
        Me.pTab.TabIndex = 2
        Me.pTab.Visible = False
        '
        'JpTabButton3
        '
        Me.JpTabButton3.CornerRadius = 18
        Me.JpTabButton3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.JpTabButton3.Dock = System.Windows.Forms.DockStyle.Left
        Me.JpTabButton3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.JpTabButton3.IsSelected = False
        Me.JpTabButton3.Location = New System.Drawing.Point(250, 0)
        Me.JpTabButton3.Name = "JpTabButton3"
        Me.JpTabButton3.Size = New System.Drawing.Size(125, 30)
        Me.JpTabButton3.TabIndex = 2
        Me.JpTabButton3.Text = "Menu 1"
        Me.JpTabButton3.UseVisualStyleBackColor = True
        '
        'JpTabButton2
        '
        Me.JpTabButton2.CornerRadius = 18
        Me.JpTabButton2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.JpTabButton2.Dock = System.Windows.Forms.DockStyle.Left
        Me.JpTabButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.JpTabButton2.IsSelected = False
        Me.JpTabButton2.Location = New System.Drawing.Point(125, 0)
        Me.JpTabButton2.Name = "JpTabButton2"
        Me.JpTabButton2.Size = New System.Drawing.Size(125, 30)
        Me.JpTabButton2.TabIndex = 1
        Me.JpTabButton2.Text = "Menu 1"
        Me.JpTabButton2.UseVisualStyleBackColor = True
        '
        'JpTabButton1
        '
        Me.JpTabButton1.CornerRadius = 18
        Me.JpTabButton1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.JpTabButton1.Dock = System.Windows.Forms.DockStyle.Left
        Me.JpTabButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.JpTabButton1.IsSelected = True
        Me.JpTabButton1.Location = New System.Drawing.Point(0, 0)
        Me.JpTabButton1.Name = "JpTabButton1"
        Me.JpTabButton1.Size = New System.Drawing.Size(125, 30)
        Me.JpTabButton1.TabIndex = 0
        Me.JpTabButton1.Text = "Menu 1"
        Me.JpTabButton1.UseVisualStyleBackColor = True
        '
        'dgv
        '
        Me.dgv.AllowUserToAddRows = False
        Me.dgv.AllowUserToDeleteRows = False
        Me.dgv.AllowUserToResizeRows = False
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        Me.dgv.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv.BackgroundColor = System.Drawing.Color.White
        Me.dgv.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgv.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgv.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(87, Byte), Integer), CType(CType(154, Byte), Integer))
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle6.Padding = New System.Windows.Forms.Padding(0, 3, 0, 2)
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.Gainsboro
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgv.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv.EnableHeadersVisualStyles = False
        Me.dgv.Location = New System.Drawing.Point(0, 60)
        Me.dgv.MultiSelect = False
        Me.dgv.Name = "dgv"
        Me.dgv.RowHeadersVisible = False
        Me.dgv.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv.Size = New System.Drawing.Size(526, 216)
        Me.dgv.TabIndex = 3
        '
        'JpTabDatagrid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dgv)
        Me.Controls.Add(Me.pTop)
        Me.Controls.Add(Me.pTab)
        Me.Name = "JpTabDatagrid"
        Me.Size = New System.Drawing.Size(526, 276)
        Me.pTop.ResumeLayout(False)
        Me.pTop.PerformLayout()
        Me.pTab.ResumeLayout(False)
        CType(Me.dgv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pTop As System.Windows.Forms.Panel
    Public WithEvents tCari As System.Windows.Forms.TextBox
    Friend WithEvents bSort As System.Windows.Forms.Button
    Friend WithEvents bFilter As System.Windows.Forms.Button
    Friend WithEvents lCari As System.Windows.Forms.Label
    Friend WithEvents pTab As System.Windows.Forms.Panel
    Public WithEvents dgv As GalneTor.JpDatagridView
    Friend WithEvents JpTabButton3 As GalneTor.JpTabButton
    Friend WithEvents JpTabButton2 As GalneTor.JpTabButton
    Friend WithEvents JpTabButton1 As GalneTor.JpTabButton

End Class
