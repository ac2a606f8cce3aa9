<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInputGenerico
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.FGrid1 = New System.Windows.Forms.DataGridView()
        Me.FGrid2 = New System.Windows.Forms.DataGridView()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnAnnulla = New System.Windows.Forms.Button()
        Me.lbNotazioni = New System.Windows.Forms.Label()
        Me.btnAdHoc = New System.Windows.Forms.Button()
        Me.lbAdHoc = New System.Windows.Forms.Label()
        Me.Button0 = New System.Windows.Forms.Button()
        CType(Me.FGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FGrid1
        '
        Me.FGrid1.AllowDrop = True
        Me.FGrid1.AllowUserToAddRows = False
        Me.FGrid1.AllowUserToDeleteRows = False
        Me.FGrid1.AllowUserToResizeColumns = False
        Me.FGrid1.AllowUserToResizeRows = False
        Me.FGrid1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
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
        Me.FGrid1.EnableHeadersVisualStyles = False
        Me.FGrid1.Location = New System.Drawing.Point(2, 153)
        Me.FGrid1.MultiSelect = False
        Me.FGrid1.Name = "FGrid1"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.Yellow
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGrid1.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.FGrid1.RowHeadersVisible = False
        Me.FGrid1.RowTemplate.DefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGrid1.RowTemplate.Height = 18
        Me.FGrid1.RowTemplate.ReadOnly = True
        Me.FGrid1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FGrid1.ShowCellToolTips = False
        Me.FGrid1.Size = New System.Drawing.Size(679, 193)
        Me.FGrid1.TabIndex = 179
        Me.FGrid1.Tag = "0"
        '
        'FGrid2
        '
        Me.FGrid2.AllowUserToAddRows = False
        Me.FGrid2.AllowUserToDeleteRows = False
        Me.FGrid2.AllowUserToResizeColumns = False
        Me.FGrid2.AllowUserToResizeRows = False
        Me.FGrid2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FGrid2.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGrid2.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.FGrid2.ColumnHeadersHeight = 22
        Me.FGrid2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FGrid2.ColumnHeadersVisible = False
        Me.FGrid2.Location = New System.Drawing.Point(32, 183)
        Me.FGrid2.Name = "FGrid2"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.Yellow
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGrid2.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.FGrid2.RowHeadersVisible = False
        Me.FGrid2.RowTemplate.DefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGrid2.RowTemplate.Height = 34
        Me.FGrid2.RowTemplate.ReadOnly = True
        Me.FGrid2.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FGrid2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.FGrid2.ShowCellToolTips = False
        Me.FGrid2.Size = New System.Drawing.Size(322, 101)
        Me.FGrid2.TabIndex = 180
        Me.FGrid2.Visible = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.AutoSize = True
        Me.btnOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(572, 1)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(50, 23)
        Me.btnOK.TabIndex = 181
        Me.btnOK.Text = "O.K."
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnAnnulla
        '
        Me.btnAnnulla.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAnnulla.AutoSize = True
        Me.btnAnnulla.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAnnulla.Location = New System.Drawing.Point(622, 1)
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.Size = New System.Drawing.Size(60, 23)
        Me.btnAnnulla.TabIndex = 182
        Me.btnAnnulla.Text = "Annulla"
        Me.btnAnnulla.UseVisualStyleBackColor = True
        '
        'lbNotazioni
        '
        Me.lbNotazioni.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbNotazioni.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbNotazioni.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNotazioni.Location = New System.Drawing.Point(2, 2)
        Me.lbNotazioni.Name = "lbNotazioni"
        Me.lbNotazioni.Size = New System.Drawing.Size(679, 82)
        Me.lbNotazioni.TabIndex = 184
        Me.lbNotazioni.Text = "¥"
        Me.lbNotazioni.Visible = False
        '
        'btnAdHoc
        '
        Me.btnAdHoc.AutoSize = True
        Me.btnAdHoc.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnAdHoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdHoc.Location = New System.Drawing.Point(0, 326)
        Me.btnAdHoc.Name = "btnAdHoc"
        Me.btnAdHoc.Size = New System.Drawing.Size(685, 23)
        Me.btnAdHoc.TabIndex = 185
        Me.btnAdHoc.Text = "O.K."
        Me.btnAdHoc.UseVisualStyleBackColor = True
        Me.btnAdHoc.Visible = False
        '
        'lbAdHoc
        '
        Me.lbAdHoc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbAdHoc.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbAdHoc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbAdHoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAdHoc.Location = New System.Drawing.Point(3, 129)
        Me.lbAdHoc.Name = "lbAdHoc"
        Me.lbAdHoc.Size = New System.Drawing.Size(569, 25)
        Me.lbAdHoc.TabIndex = 186
        Me.lbAdHoc.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbAdHoc.Visible = False
        '
        'Button0
        '
        Me.Button0.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button0.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button0.FlatAppearance.BorderSize = 2
        Me.Button0.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button0.ForeColor = System.Drawing.Color.Blue
        Me.Button0.Location = New System.Drawing.Point(503, 183)
        Me.Button0.Name = "Button0"
        Me.Button0.Size = New System.Drawing.Size(108, 126)
        Me.Button0.TabIndex = 183
        Me.Button0.Text = "Mappa altri Caratteri non presenti in tastiera"
        Me.Button0.UseVisualStyleBackColor = True
        Me.Button0.Visible = False
        '
        'frmInputGenerico
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(685, 349)
        Me.ControlBox = False
        Me.Controls.Add(Me.Button0)
        Me.Controls.Add(Me.btnAdHoc)
        Me.Controls.Add(Me.lbAdHoc)
        Me.Controls.Add(Me.btnAnnulla)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.FGrid2)
        Me.Controls.Add(Me.FGrid1)
        Me.Controls.Add(Me.lbNotazioni)
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Name = "frmInputGenerico"
        Me.ShowIcon = False
        Me.Text = "frmInputGenerico"
        Me.TopMost = True
        CType(Me.FGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FGrid1 As System.Windows.Forms.DataGridView
    Friend WithEvents FGrid2 As System.Windows.Forms.DataGridView
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnAnnulla As System.Windows.Forms.Button
    Friend WithEvents lbNotazioni As System.Windows.Forms.Label
    Friend WithEvents btnAdHoc As System.Windows.Forms.Button
    Friend WithEvents lbAdHoc As System.Windows.Forms.Label
    Friend WithEvents Button0 As System.Windows.Forms.Button
End Class
