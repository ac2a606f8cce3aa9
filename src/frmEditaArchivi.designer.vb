<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditaArchivi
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
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditaArchivi))
        Me.FGrid2 = New System.Windows.Forms.DataGridView()
        Me.FGrid1 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.lbFileEdit = New System.Windows.Forms.Label()
        Me.pnlMateriali1 = New System.Windows.Forms.Panel()
        Me.lbMateriali1 = New System.Windows.Forms.Label()
        Me.btnMateriali1 = New System.Windows.Forms.Button()
        Me.pnlMateriali2 = New System.Windows.Forms.Panel()
        Me.lbMateriali2 = New System.Windows.Forms.Label()
        Me.btnMateriali2 = New System.Windows.Forms.Button()
        Me.lbCopiaDa = New System.Windows.Forms.Label()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        CType(Me.FGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.pnlMateriali1.SuspendLayout()
        Me.pnlMateriali2.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FGrid2
        '
        Me.FGrid2.AllowUserToAddRows = False
        Me.FGrid2.AllowUserToDeleteRows = False
        Me.FGrid2.AllowUserToResizeColumns = False
        Me.FGrid2.AllowUserToResizeRows = False
        Me.FGrid2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FGrid2.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGrid2.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.FGrid2.ColumnHeadersHeight = 22
        Me.FGrid2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FGrid2.ColumnHeadersVisible = False
        Me.FGrid2.Location = New System.Drawing.Point(4, 55)
        Me.FGrid2.MultiSelect = False
        Me.FGrid2.Name = "FGrid2"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle20.BackColor = System.Drawing.Color.Yellow
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle20.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle20.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGrid2.RowHeadersDefaultCellStyle = DataGridViewCellStyle20
        Me.FGrid2.RowHeadersVisible = False
        Me.FGrid2.RowTemplate.DefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGrid2.RowTemplate.Height = 19
        Me.FGrid2.RowTemplate.ReadOnly = True
        Me.FGrid2.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FGrid2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FGrid2.ShowCellToolTips = False
        Me.FGrid2.Size = New System.Drawing.Size(458, 345)
        Me.FGrid2.TabIndex = 178
        '
        'FGrid1
        '
        Me.FGrid1.AllowDrop = True
        Me.FGrid1.AllowUserToAddRows = False
        Me.FGrid1.AllowUserToDeleteRows = False
        Me.FGrid1.AllowUserToResizeColumns = False
        Me.FGrid1.AllowUserToResizeRows = False
        Me.FGrid1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FGrid1.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.BottomLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGrid1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.FGrid1.ColumnHeadersHeight = 32
        Me.FGrid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FGrid1.ColumnHeadersVisible = False
        Me.FGrid1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn21})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FGrid1.DefaultCellStyle = DataGridViewCellStyle2
        Me.FGrid1.EnableHeadersVisualStyles = False
        Me.FGrid1.Location = New System.Drawing.Point(1, 55)
        Me.FGrid1.MultiSelect = False
        Me.FGrid1.Name = "FGrid1"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.Yellow
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGrid1.RowHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.FGrid1.RowHeadersVisible = False
        Me.FGrid1.RowTemplate.DefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGrid1.RowTemplate.Height = 19
        Me.FGrid1.RowTemplate.ReadOnly = True
        Me.FGrid1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.FGrid1.ShowCellToolTips = False
        Me.FGrid1.Size = New System.Drawing.Size(469, 345)
        Me.FGrid1.TabIndex = 175
        Me.FGrid1.Tag = "0"
        '
        'DataGridViewTextBoxColumn21
        '
        Me.DataGridViewTextBoxColumn21.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.BottomLeft
        Me.DataGridViewTextBoxColumn21.DefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridViewTextBoxColumn21.HeaderText = "Raggruppamenti"
        Me.DataGridViewTextBoxColumn21.Name = "DataGridViewTextBoxColumn21"
        Me.DataGridViewTextBoxColumn21.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn21.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Button12)
        Me.Panel1.Controls.Add(Me.Button8)
        Me.Panel1.Location = New System.Drawing.Point(156, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(28, 251)
        Me.Panel1.TabIndex = 176
        '
        'Button12
        '
        Me.Button12.BackColor = System.Drawing.Color.Yellow
        Me.Button12.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.Button12.FlatAppearance.BorderSize = 2
        Me.Button12.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.Button12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button12.Location = New System.Drawing.Point(-5, -87)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(35, 25)
        Me.Button12.TabIndex = 98
        Me.Button12.Text = "D"
        Me.Button12.UseVisualStyleBackColor = False
        '
        'Button8
        '
        Me.Button8.BackColor = System.Drawing.Color.Yellow
        Me.Button8.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.Button8.FlatAppearance.BorderSize = 2
        Me.Button8.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.Button8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button8.Location = New System.Drawing.Point(-5, -25)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(35, 25)
        Me.Button8.TabIndex = 95
        Me.Button8.Text = "Q"
        Me.Button8.UseVisualStyleBackColor = False
        '
        'lbFileEdit
        '
        Me.lbFileEdit.AutoSize = True
        Me.lbFileEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbFileEdit.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbFileEdit.Location = New System.Drawing.Point(1, 8)
        Me.lbFileEdit.Name = "lbFileEdit"
        Me.lbFileEdit.Size = New System.Drawing.Size(139, 13)
        Me.lbFileEdit.TabIndex = 182
        Me.lbFileEdit.Text = "File in fase di Modifica:"
        Me.lbFileEdit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlMateriali1
        '
        Me.pnlMateriali1.BackColor = System.Drawing.Color.Lime
        Me.pnlMateriali1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlMateriali1.Controls.Add(Me.lbMateriali1)
        Me.pnlMateriali1.Controls.Add(Me.btnMateriali1)
        Me.pnlMateriali1.Location = New System.Drawing.Point(141, 3)
        Me.pnlMateriali1.Name = "pnlMateriali1"
        Me.pnlMateriali1.Size = New System.Drawing.Size(201, 25)
        Me.pnlMateriali1.TabIndex = 181
        '
        'lbMateriali1
        '
        Me.lbMateriali1.AutoSize = True
        Me.lbMateriali1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbMateriali1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbMateriali1.Location = New System.Drawing.Point(2, 4)
        Me.lbMateriali1.Name = "lbMateriali1"
        Me.lbMateriali1.Size = New System.Drawing.Size(72, 13)
        Me.lbMateriali1.TabIndex = 170
        Me.lbMateriali1.Text = "lbMateriali1"
        '
        'btnMateriali1
        '
        Me.btnMateriali1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMateriali1.AutoSize = True
        Me.btnMateriali1.BackColor = System.Drawing.SystemColors.Control
        Me.btnMateriali1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMateriali1.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.btnMateriali1.FlatAppearance.BorderSize = 2
        Me.btnMateriali1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnMateriali1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMateriali1.Image = CType(resources.GetObject("btnMateriali1.Image"), System.Drawing.Image)
        Me.btnMateriali1.Location = New System.Drawing.Point(171, -1)
        Me.btnMateriali1.Name = "btnMateriali1"
        Me.btnMateriali1.Size = New System.Drawing.Size(26, 23)
        Me.btnMateriali1.TabIndex = 155
        Me.btnMateriali1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMateriali1.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnMateriali1.UseVisualStyleBackColor = False
        '
        'pnlMateriali2
        '
        Me.pnlMateriali2.AutoSize = True
        Me.pnlMateriali2.BackColor = System.Drawing.Color.Lime
        Me.pnlMateriali2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlMateriali2.Controls.Add(Me.lbMateriali2)
        Me.pnlMateriali2.Controls.Add(Me.btnMateriali2)
        Me.pnlMateriali2.Location = New System.Drawing.Point(3, 3)
        Me.pnlMateriali2.Name = "pnlMateriali2"
        Me.pnlMateriali2.Size = New System.Drawing.Size(228, 25)
        Me.pnlMateriali2.TabIndex = 180
        '
        'lbMateriali2
        '
        Me.lbMateriali2.AutoSize = True
        Me.lbMateriali2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbMateriali2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbMateriali2.Location = New System.Drawing.Point(2, 4)
        Me.lbMateriali2.Name = "lbMateriali2"
        Me.lbMateriali2.Size = New System.Drawing.Size(72, 13)
        Me.lbMateriali2.TabIndex = 170
        Me.lbMateriali2.Text = "lbMateriali2"
        '
        'btnMateriali2
        '
        Me.btnMateriali2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMateriali2.AutoSize = True
        Me.btnMateriali2.BackColor = System.Drawing.SystemColors.Control
        Me.btnMateriali2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMateriali2.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.btnMateriali2.FlatAppearance.BorderSize = 2
        Me.btnMateriali2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnMateriali2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMateriali2.Image = CType(resources.GetObject("btnMateriali2.Image"), System.Drawing.Image)
        Me.btnMateriali2.Location = New System.Drawing.Point(197, -1)
        Me.btnMateriali2.Name = "btnMateriali2"
        Me.btnMateriali2.Size = New System.Drawing.Size(26, 23)
        Me.btnMateriali2.TabIndex = 155
        Me.btnMateriali2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMateriali2.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnMateriali2.UseVisualStyleBackColor = False
        '
        'lbCopiaDa
        '
        Me.lbCopiaDa.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbCopiaDa.AutoSize = True
        Me.lbCopiaDa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCopiaDa.Location = New System.Drawing.Point(413, 8)
        Me.lbCopiaDa.Name = "lbCopiaDa"
        Me.lbCopiaDa.Size = New System.Drawing.Size(63, 13)
        Me.lbCopiaDa.TabIndex = 183
        Me.lbCopiaDa.Text = "copia da -->"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer1.Location = New System.Drawing.Point(184, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainer1.Panel1.Controls.Add(Me.FGrid1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.pnlMateriali1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lbCopiaDa)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lbFileEdit)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainer1.Panel2.Controls.Add(Me.FGrid2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.pnlMateriali2)
        Me.SplitContainer1.Size = New System.Drawing.Size(956, 404)
        Me.SplitContainer1.SplitterDistance = 476
        Me.SplitContainer1.SplitterWidth = 5
        Me.SplitContainer1.TabIndex = 187
        '
        'frmEditaArchivi
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1138, 404)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmEditaArchivi"
        Me.ShowIcon = False
        Me.Text = "FrmEdiaArchivi"
        CType(Me.FGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.pnlMateriali1.ResumeLayout(False)
        Me.pnlMateriali1.PerformLayout()
        Me.pnlMateriali2.ResumeLayout(False)
        Me.pnlMateriali2.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FGrid2 As System.Windows.Forms.DataGridView
    Friend WithEvents FGrid1 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn21 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents lbFileEdit As System.Windows.Forms.Label
    Friend WithEvents pnlMateriali1 As System.Windows.Forms.Panel
    Friend WithEvents lbMateriali1 As System.Windows.Forms.Label
    Friend WithEvents btnMateriali1 As System.Windows.Forms.Button
    Friend WithEvents pnlMateriali2 As System.Windows.Forms.Panel
    Friend WithEvents lbMateriali2 As System.Windows.Forms.Label
    Friend WithEvents btnMateriali2 As System.Windows.Forms.Button
    Friend WithEvents lbCopiaDa As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
End Class
