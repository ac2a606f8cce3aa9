<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssociazioni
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.FGrid2 = New System.Windows.Forms.DataGridView
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.FGrid4 = New System.Windows.Forms.DataGridView
        Me.FGrid1 = New System.Windows.Forms.DataGridView
        Me.lbRaggruppamento = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip
        Me.lbGruppo = New System.Windows.Forms.ToolStripStatusLabel
        Me.lbSottoGruppo = New System.Windows.Forms.ToolStripStatusLabel
        Me.lbCapitolo = New System.Windows.Forms.ToolStripStatusLabel
        CType(Me.FGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.FGrid4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FGrid2
        '
        Me.FGrid2.AllowDrop = True
        Me.FGrid2.AllowUserToAddRows = False
        Me.FGrid2.AllowUserToDeleteRows = False
        Me.FGrid2.AllowUserToResizeColumns = False
        Me.FGrid2.AllowUserToResizeRows = False
        Me.FGrid2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.FGrid2.BackgroundColor = System.Drawing.SystemColors.Control
        Me.FGrid2.ColumnHeadersHeight = 18
        Me.FGrid2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FGrid2.ColumnHeadersVisible = False
        Me.FGrid2.EnableHeadersVisualStyles = False
        Me.FGrid2.Location = New System.Drawing.Point(316, 45)
        Me.FGrid2.Name = "FGrid2"
        Me.FGrid2.ReadOnly = True
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGrid2.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.FGrid2.RowHeadersVisible = False
        Me.FGrid2.RowHeadersWidth = 20
        Me.FGrid2.RowTemplate.Height = 19
        Me.FGrid2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FGrid2.ShowCellToolTips = False
        Me.FGrid2.Size = New System.Drawing.Size(282, 140)
        Me.FGrid2.TabIndex = 3
        Me.FGrid2.Tag = "2"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.FGrid4)
        Me.Panel1.Location = New System.Drawing.Point(177, 46)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(60, 173)
        Me.Panel1.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Yellow
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(-4, 58)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 44)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "CAPITOLI" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "???"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FGrid4
        '
        Me.FGrid4.AllowUserToAddRows = False
        Me.FGrid4.AllowUserToDeleteRows = False
        Me.FGrid4.AllowUserToResizeColumns = False
        Me.FGrid4.AllowUserToResizeRows = False
        Me.FGrid4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FGrid4.BackgroundColor = System.Drawing.SystemColors.Control
        Me.FGrid4.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FGrid4.ColumnHeadersVisible = False
        Me.FGrid4.Location = New System.Drawing.Point(1, 44)
        Me.FGrid4.Name = "FGrid4"
        Me.FGrid4.ReadOnly = True
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.Yellow
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGrid4.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.FGrid4.RowHeadersVisible = False
        Me.FGrid4.RowTemplate.Height = 18
        Me.FGrid4.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FGrid4.Size = New System.Drawing.Size(56, 125)
        Me.FGrid4.TabIndex = 12
        '
        'FGrid1
        '
        Me.FGrid1.AllowDrop = True
        Me.FGrid1.AllowUserToAddRows = False
        Me.FGrid1.AllowUserToDeleteRows = False
        Me.FGrid1.AllowUserToResizeColumns = False
        Me.FGrid1.AllowUserToResizeRows = False
        Me.FGrid1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FGrid1.BackgroundColor = System.Drawing.SystemColors.Control
        Me.FGrid1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FGrid1.ColumnHeadersHeight = 18
        Me.FGrid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FGrid1.EnableHeadersVisualStyles = False
        Me.FGrid1.Location = New System.Drawing.Point(4, 27)
        Me.FGrid1.Name = "FGrid1"
        Me.FGrid1.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Yellow
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGrid1.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.FGrid1.RowHeadersVisible = False
        Me.FGrid1.RowHeadersWidth = 20
        Me.FGrid1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FGrid1.RowTemplate.DefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGrid1.RowTemplate.Height = 18
        Me.FGrid1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FGrid1.ShowCellToolTips = False
        Me.FGrid1.Size = New System.Drawing.Size(65, 353)
        Me.FGrid1.TabIndex = 2
        Me.FGrid1.Tag = "1"
        '
        'lbRaggruppamento
        '
        Me.lbRaggruppamento.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lbRaggruppamento.BackColor = System.Drawing.SystemColors.Control
        Me.lbRaggruppamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbRaggruppamento.Location = New System.Drawing.Point(316, 2)
        Me.lbRaggruppamento.Name = "lbRaggruppamento"
        Me.lbRaggruppamento.Size = New System.Drawing.Size(282, 18)
        Me.lbRaggruppamento.TabIndex = 14
        Me.lbRaggruppamento.Text = "Voce del Raggruppamento in evidenza"
        Me.lbRaggruppamento.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(2, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(248, 18)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Articoli del Computo non ancora assegnati"
        '
        'StatusBar1
        '
        Me.StatusBar1.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.StatusBar1.Dock = System.Windows.Forms.DockStyle.None
        Me.StatusBar1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.ImageScalingSize = New System.Drawing.Size(0, 0)
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lbGruppo, Me.lbSottoGruppo, Me.lbCapitolo})
        Me.StatusBar1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.StatusBar1.Location = New System.Drawing.Point(312, 199)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(261, 25)
        Me.StatusBar1.SizingGrip = False
        Me.StatusBar1.TabIndex = 95
        Me.StatusBar1.Text = "StatusStrip1"
        Me.StatusBar1.Visible = False
        '
        'lbGruppo
        '
        Me.lbGruppo.BackColor = System.Drawing.Color.Red
        Me.lbGruppo.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lbGruppo.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.lbGruppo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbGruppo.Name = "lbGruppo"
        Me.lbGruppo.Size = New System.Drawing.Size(68, 20)
        Me.lbGruppo.Text = "Gruppo01"
        '
        'lbSottoGruppo
        '
        Me.lbSottoGruppo.BackColor = System.Drawing.Color.Cyan
        Me.lbSottoGruppo.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lbSottoGruppo.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.lbSottoGruppo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.lbSottoGruppo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbSottoGruppo.Name = "lbSottoGruppo"
        Me.lbSottoGruppo.Size = New System.Drawing.Size(99, 20)
        Me.lbSottoGruppo.Text = "SottoGruppo01"
        '
        'lbCapitolo
        '
        Me.lbCapitolo.BackColor = System.Drawing.Color.White
        Me.lbCapitolo.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lbCapitolo.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.lbCapitolo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCapitolo.Name = "lbCapitolo"
        Me.lbCapitolo.Size = New System.Drawing.Size(79, 20)
        Me.lbCapitolo.Text = "Capitolo01"
        '
        'frmAssociazioni
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(713, 381)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.FGrid2)
        Me.Controls.Add(Me.FGrid1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lbRaggruppamento)
        Me.Controls.Add(Me.Label2)
        Me.MinimizeBox = False
        Me.Name = "frmAssociazioni"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frmAssociazioni"
        CType(Me.FGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.FGrid4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FGrid2 As System.Windows.Forms.DataGridView
    Friend WithEvents FGrid4 As System.Windows.Forms.DataGridView
    Friend WithEvents FGrid1 As System.Windows.Forms.DataGridView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbRaggruppamento As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lbGruppo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbSottoGruppo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbCapitolo As System.Windows.Forms.ToolStripStatusLabel
End Class
