<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMedie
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
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMedie))
        Me.FGrid2 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FGrid1 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FGrid3 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grpLu = New System.Windows.Forms.GroupBox()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.lbLu = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.btnLaterali = New System.Windows.Forms.Button()
        Me.btnMove1 = New System.Windows.Forms.Button()
        Me.btnMeno = New System.Windows.Forms.Button()
        Me.btnPiu = New System.Windows.Forms.Button()
        Me.btnMove2 = New System.Windows.Forms.Button()
        Me.grpLa = New System.Windows.Forms.GroupBox()
        Me.RichTextBox2 = New System.Windows.Forms.RichTextBox()
        Me.lbLa = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.optLa3 = New System.Windows.Forms.RadioButton()
        Me.optLa1 = New System.Windows.Forms.RadioButton()
        Me.optLa2 = New System.Windows.Forms.RadioButton()
        Me.grpH = New System.Windows.Forms.GroupBox()
        Me.RichTextBox3 = New System.Windows.Forms.RichTextBox()
        Me.lbH = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.optH3 = New System.Windows.Forms.RadioButton()
        Me.optH1 = New System.Windows.Forms.RadioButton()
        Me.optH2 = New System.Windows.Forms.RadioButton()
        Me.lbPS0 = New System.Windows.Forms.Label()
        Me.lbPartiSimili = New System.Windows.Forms.Label()
        Me.lbRisultato = New System.Windows.Forms.Label()
        Me.lbTotale = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        CType(Me.FGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FGrid3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLu.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.grpLa.SuspendLayout()
        Me.grpH.SuspendLayout()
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
        Me.FGrid2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGrid2.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.FGrid2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FGrid2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column3, Me.Column2, Me.Column5})
        Me.FGrid2.EnableHeadersVisualStyles = False
        Me.FGrid2.Location = New System.Drawing.Point(26, 67)
        Me.FGrid2.Name = "FGrid2"
        Me.FGrid2.ReadOnly = True
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.Yellow
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGrid2.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.FGrid2.RowHeadersVisible = False
        Me.FGrid2.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FGrid2.RowTemplate.Height = 17
        Me.FGrid2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FGrid2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.FGrid2.ShowCellToolTips = False
        Me.FGrid2.Size = New System.Drawing.Size(186, 36)
        Me.FGrid2.TabIndex = 151
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle3
        Me.Column1.HeaderText = "Misura"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column3
        '
        Me.Column3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column3.HeaderText = "x"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column3.Width = 18
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle11
        Me.Column2.HeaderText = "Num."
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column2.Width = 36
        '
        'Column5
        '
        Me.Column5.HeaderText = "SegnoMeno"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Visible = False
        '
        'FGrid1
        '
        Me.FGrid1.AllowUserToAddRows = False
        Me.FGrid1.AllowUserToDeleteRows = False
        Me.FGrid1.AllowUserToResizeColumns = False
        Me.FGrid1.AllowUserToResizeRows = False
        Me.FGrid1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FGrid1.BackgroundColor = System.Drawing.SystemColors.Control
        Me.FGrid1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGrid1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.FGrid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FGrid1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.Column4})
        Me.FGrid1.EnableHeadersVisualStyles = False
        Me.FGrid1.Location = New System.Drawing.Point(26, 38)
        Me.FGrid1.Name = "FGrid1"
        Me.FGrid1.ReadOnly = True
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGrid1.RowHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.FGrid1.RowHeadersVisible = False
        Me.FGrid1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FGrid1.RowTemplate.Height = 17
        Me.FGrid1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FGrid1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.FGrid1.ShowCellToolTips = False
        Me.FGrid1.Size = New System.Drawing.Size(186, 65)
        Me.FGrid1.TabIndex = 152
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle14
        Me.DataGridViewTextBoxColumn1.HeaderText = "Misura"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn2.HeaderText = "x"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn2.Width = 18
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle16
        Me.DataGridViewTextBoxColumn3.HeaderText = "Num."
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn3.Width = 36
        '
        'Column4
        '
        Me.Column4.HeaderText = "SegnoMeno"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Visible = False
        '
        'FGrid3
        '
        Me.FGrid3.AllowUserToAddRows = False
        Me.FGrid3.AllowUserToDeleteRows = False
        Me.FGrid3.AllowUserToResizeColumns = False
        Me.FGrid3.AllowUserToResizeRows = False
        Me.FGrid3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FGrid3.BackgroundColor = System.Drawing.SystemColors.Control
        Me.FGrid3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGrid3.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.FGrid3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FGrid3.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.Column6})
        Me.FGrid3.EnableHeadersVisualStyles = False
        Me.FGrid3.Location = New System.Drawing.Point(26, 67)
        Me.FGrid3.Name = "FGrid3"
        Me.FGrid3.ReadOnly = True
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.Yellow
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGrid3.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.FGrid3.RowHeadersVisible = False
        Me.FGrid3.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FGrid3.RowTemplate.Height = 17
        Me.FGrid3.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FGrid3.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.FGrid3.ShowCellToolTips = False
        Me.FGrid3.Size = New System.Drawing.Size(186, 36)
        Me.FGrid3.TabIndex = 153
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle17
        Me.DataGridViewTextBoxColumn4.HeaderText = "Misura"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn5.HeaderText = "x"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn5.Width = 21
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle18
        Me.DataGridViewTextBoxColumn6.HeaderText = "Num."
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn6.Width = 36
        '
        'Column6
        '
        Me.Column6.HeaderText = "SegnoMeno"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.Visible = False
        '
        'grpLu
        '
        Me.grpLu.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpLu.Controls.Add(Me.RichTextBox1)
        Me.grpLu.Controls.Add(Me.lbLu)
        Me.grpLu.Controls.Add(Me.FGrid1)
        Me.grpLu.Controls.Add(Me.Label1)
        Me.grpLu.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpLu.Location = New System.Drawing.Point(132, 33)
        Me.grpLu.Name = "grpLu"
        Me.grpLu.Size = New System.Drawing.Size(214, 300)
        Me.grpLu.TabIndex = 156
        Me.grpLu.TabStop = False
        Me.grpLu.Text = "Lunghezze (L):"
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RichTextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox1.Location = New System.Drawing.Point(26, 122)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(186, 172)
        Me.RichTextBox1.TabIndex = 161
        Me.RichTextBox1.Text = ""
        '
        'lbLu
        '
        Me.lbLu.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbLu.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbLu.Location = New System.Drawing.Point(27, 21)
        Me.lbLu.Name = "lbLu"
        Me.lbLu.Size = New System.Drawing.Size(184, 16)
        Me.lbLu.TabIndex = 158
        Me.lbLu.Text = "lbLu"
        Me.lbLu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(24, 106)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 157
        Me.Label1.Text = "Label1"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Button12)
        Me.Panel1.Controls.Add(Me.Button8)
        Me.Panel1.Controls.Add(Me.btnLaterali)
        Me.Panel1.Location = New System.Drawing.Point(91, 116)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(22, 121)
        Me.Panel1.TabIndex = 159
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
        'btnLaterali
        '
        Me.btnLaterali.BackColor = System.Drawing.Color.Yellow
        Me.btnLaterali.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.btnLaterali.FlatAppearance.BorderSize = 2
        Me.btnLaterali.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnLaterali.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLaterali.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLaterali.Location = New System.Drawing.Point(-5, -56)
        Me.btnLaterali.Name = "btnLaterali"
        Me.btnLaterali.Size = New System.Drawing.Size(35, 25)
        Me.btnLaterali.TabIndex = 94
        Me.btnLaterali.Text = "C"
        Me.btnLaterali.UseVisualStyleBackColor = False
        '
        'btnMove1
        '
        Me.btnMove1.BackColor = System.Drawing.Color.Yellow
        Me.btnMove1.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.btnMove1.FlatAppearance.BorderSize = 2
        Me.btnMove1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnMove1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMove1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMove1.Image = CType(resources.GetObject("btnMove1.Image"), System.Drawing.Image)
        Me.btnMove1.Location = New System.Drawing.Point(42, 128)
        Me.btnMove1.Name = "btnMove1"
        Me.btnMove1.Size = New System.Drawing.Size(31, 28)
        Me.btnMove1.TabIndex = 96
        Me.btnMove1.UseVisualStyleBackColor = False
        Me.btnMove1.Visible = False
        '
        'btnMeno
        '
        Me.btnMeno.BackColor = System.Drawing.Color.Yellow
        Me.btnMeno.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.btnMeno.FlatAppearance.BorderSize = 2
        Me.btnMeno.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnMeno.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMeno.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMeno.Image = CType(resources.GetObject("btnMeno.Image"), System.Drawing.Image)
        Me.btnMeno.Location = New System.Drawing.Point(42, 209)
        Me.btnMeno.Name = "btnMeno"
        Me.btnMeno.Size = New System.Drawing.Size(31, 28)
        Me.btnMeno.TabIndex = 119
        Me.btnMeno.UseVisualStyleBackColor = False
        Me.btnMeno.Visible = False
        '
        'btnPiu
        '
        Me.btnPiu.BackColor = System.Drawing.Color.Yellow
        Me.btnPiu.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.btnPiu.FlatAppearance.BorderSize = 2
        Me.btnPiu.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnPiu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPiu.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPiu.Image = CType(resources.GetObject("btnPiu.Image"), System.Drawing.Image)
        Me.btnPiu.Location = New System.Drawing.Point(42, 182)
        Me.btnPiu.Name = "btnPiu"
        Me.btnPiu.Size = New System.Drawing.Size(31, 28)
        Me.btnPiu.TabIndex = 118
        Me.btnPiu.UseVisualStyleBackColor = False
        Me.btnPiu.Visible = False
        '
        'btnMove2
        '
        Me.btnMove2.BackColor = System.Drawing.Color.Yellow
        Me.btnMove2.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.btnMove2.FlatAppearance.BorderSize = 2
        Me.btnMove2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnMove2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMove2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMove2.Image = CType(resources.GetObject("btnMove2.Image"), System.Drawing.Image)
        Me.btnMove2.Location = New System.Drawing.Point(42, 155)
        Me.btnMove2.Name = "btnMove2"
        Me.btnMove2.Size = New System.Drawing.Size(31, 28)
        Me.btnMove2.TabIndex = 117
        Me.btnMove2.UseVisualStyleBackColor = False
        Me.btnMove2.Visible = False
        '
        'grpLa
        '
        Me.grpLa.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpLa.Controls.Add(Me.RichTextBox2)
        Me.grpLa.Controls.Add(Me.lbLa)
        Me.grpLa.Controls.Add(Me.FGrid2)
        Me.grpLa.Controls.Add(Me.Label2)
        Me.grpLa.Controls.Add(Me.optLa3)
        Me.grpLa.Controls.Add(Me.optLa1)
        Me.grpLa.Controls.Add(Me.optLa2)
        Me.grpLa.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpLa.Location = New System.Drawing.Point(391, 33)
        Me.grpLa.Name = "grpLa"
        Me.grpLa.Size = New System.Drawing.Size(216, 300)
        Me.grpLa.TabIndex = 157
        Me.grpLa.TabStop = False
        Me.grpLa.Text = "Larghezze (B):"
        '
        'RichTextBox2
        '
        Me.RichTextBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RichTextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox2.Location = New System.Drawing.Point(26, 122)
        Me.RichTextBox2.Name = "RichTextBox2"
        Me.RichTextBox2.Size = New System.Drawing.Size(186, 172)
        Me.RichTextBox2.TabIndex = 162
        Me.RichTextBox2.Text = ""
        '
        'lbLa
        '
        Me.lbLa.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbLa.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbLa.Location = New System.Drawing.Point(27, 50)
        Me.lbLa.Name = "lbLa"
        Me.lbLa.Size = New System.Drawing.Size(184, 16)
        Me.lbLa.TabIndex = 159
        Me.lbLa.Text = "lbLa"
        Me.lbLa.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(24, 106)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 13)
        Me.Label2.TabIndex = 158
        Me.Label2.Text = "Label2"
        '
        'optLa3
        '
        Me.optLa3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optLa3.Location = New System.Drawing.Point(139, 16)
        Me.optLa3.Name = "optLa3"
        Me.optLa3.Size = New System.Drawing.Size(67, 33)
        Me.optLa3.TabIndex = 156
        Me.optLa3.Text = "Sviluppo Lineare"
        Me.optLa3.UseVisualStyleBackColor = True
        '
        'optLa1
        '
        Me.optLa1.AutoSize = True
        Me.optLa1.Checked = True
        Me.optLa1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optLa1.Location = New System.Drawing.Point(26, 17)
        Me.optLa1.Name = "optLa1"
        Me.optLa1.Size = New System.Drawing.Size(100, 17)
        Me.optLa1.TabIndex = 155
        Me.optLa1.TabStop = True
        Me.optLa1.Text = "Media Semplice"
        Me.optLa1.UseVisualStyleBackColor = True
        '
        'optLa2
        '
        Me.optLa2.AutoSize = True
        Me.optLa2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optLa2.Location = New System.Drawing.Point(26, 32)
        Me.optLa2.Name = "optLa2"
        Me.optLa2.Size = New System.Drawing.Size(106, 17)
        Me.optLa2.TabIndex = 154
        Me.optLa2.Text = "Media Ponderata"
        Me.optLa2.UseVisualStyleBackColor = True
        '
        'grpH
        '
        Me.grpH.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpH.Controls.Add(Me.RichTextBox3)
        Me.grpH.Controls.Add(Me.lbH)
        Me.grpH.Controls.Add(Me.FGrid3)
        Me.grpH.Controls.Add(Me.Label3)
        Me.grpH.Controls.Add(Me.optH3)
        Me.grpH.Controls.Add(Me.optH1)
        Me.grpH.Controls.Add(Me.optH2)
        Me.grpH.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpH.Location = New System.Drawing.Point(632, 33)
        Me.grpH.Name = "grpH"
        Me.grpH.Size = New System.Drawing.Size(216, 300)
        Me.grpH.TabIndex = 158
        Me.grpH.TabStop = False
        Me.grpH.Text = "Altezze (H):"
        '
        'RichTextBox3
        '
        Me.RichTextBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RichTextBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox3.Location = New System.Drawing.Point(26, 122)
        Me.RichTextBox3.Name = "RichTextBox3"
        Me.RichTextBox3.Size = New System.Drawing.Size(186, 172)
        Me.RichTextBox3.TabIndex = 163
        Me.RichTextBox3.Text = ""
        '
        'lbH
        '
        Me.lbH.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbH.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbH.Location = New System.Drawing.Point(27, 50)
        Me.lbH.Name = "lbH"
        Me.lbH.Size = New System.Drawing.Size(184, 16)
        Me.lbH.TabIndex = 159
        Me.lbH.Text = "lbH"
        Me.lbH.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(24, 106)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 158
        Me.Label3.Text = "Label3"
        '
        'optH3
        '
        Me.optH3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optH3.Location = New System.Drawing.Point(139, 16)
        Me.optH3.Name = "optH3"
        Me.optH3.Size = New System.Drawing.Size(67, 33)
        Me.optH3.TabIndex = 156
        Me.optH3.Text = "Sviluppo Lineare"
        Me.optH3.UseVisualStyleBackColor = True
        '
        'optH1
        '
        Me.optH1.AutoSize = True
        Me.optH1.Checked = True
        Me.optH1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optH1.Location = New System.Drawing.Point(26, 17)
        Me.optH1.Name = "optH1"
        Me.optH1.Size = New System.Drawing.Size(100, 17)
        Me.optH1.TabIndex = 155
        Me.optH1.TabStop = True
        Me.optH1.Text = "Media Semplice"
        Me.optH1.UseVisualStyleBackColor = True
        '
        'optH2
        '
        Me.optH2.AutoSize = True
        Me.optH2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optH2.Location = New System.Drawing.Point(26, 32)
        Me.optH2.Name = "optH2"
        Me.optH2.Size = New System.Drawing.Size(106, 17)
        Me.optH2.TabIndex = 154
        Me.optH2.Text = "Media Ponderata"
        Me.optH2.UseVisualStyleBackColor = True
        '
        'lbPS0
        '
        Me.lbPS0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPS0.Location = New System.Drawing.Point(131, 8)
        Me.lbPS0.Name = "lbPS0"
        Me.lbPS0.Size = New System.Drawing.Size(55, 16)
        Me.lbPS0.TabIndex = 160
        Me.lbPS0.Text = "Parti Simili"
        Me.lbPS0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbPartiSimili
        '
        Me.lbPartiSimili.BackColor = System.Drawing.Color.Yellow
        Me.lbPartiSimili.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbPartiSimili.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPartiSimili.Location = New System.Drawing.Point(189, 2)
        Me.lbPartiSimili.Name = "lbPartiSimili"
        Me.lbPartiSimili.Size = New System.Drawing.Size(286, 27)
        Me.lbPartiSimili.TabIndex = 161
        Me.lbPartiSimili.Text = "1233"
        Me.lbPartiSimili.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbRisultato
        '
        Me.lbRisultato.AutoSize = True
        Me.lbRisultato.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbRisultato.Location = New System.Drawing.Point(479, 8)
        Me.lbRisultato.Name = "lbRisultato"
        Me.lbRisultato.Size = New System.Drawing.Size(15, 15)
        Me.lbRisultato.TabIndex = 162
        Me.lbRisultato.Text = "="
        Me.lbRisultato.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbTotale
        '
        Me.lbTotale.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbTotale.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotale.Location = New System.Drawing.Point(718, 2)
        Me.lbTotale.Name = "lbTotale"
        Me.lbTotale.Size = New System.Drawing.Size(125, 27)
        Me.lbTotale.TabIndex = 164
        Me.lbTotale.Text = "TT"
        Me.lbTotale.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(585, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(126, 16)
        Me.Label5.TabIndex = 163
        Me.Label5.Text = "Totale Ps+Lu+La+H/P"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmMedie
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(904, 336)
        Me.Controls.Add(Me.btnMove1)
        Me.Controls.Add(Me.lbTotale)
        Me.Controls.Add(Me.btnMeno)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnPiu)
        Me.Controls.Add(Me.lbPartiSimili)
        Me.Controls.Add(Me.btnMove2)
        Me.Controls.Add(Me.lbPS0)
        Me.Controls.Add(Me.lbRisultato)
        Me.Controls.Add(Me.grpLu)
        Me.Controls.Add(Me.grpLa)
        Me.Controls.Add(Me.grpH)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMedie"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Opzioni input dati numerici"
        Me.TopMost = True
        CType(Me.FGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FGrid3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLu.ResumeLayout(False)
        Me.grpLu.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.grpLa.ResumeLayout(False)
        Me.grpLa.PerformLayout()
        Me.grpH.ResumeLayout(False)
        Me.grpH.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FGrid2 As System.Windows.Forms.DataGridView
    Friend WithEvents FGrid1 As System.Windows.Forms.DataGridView
    Friend WithEvents FGrid3 As System.Windows.Forms.DataGridView
    Friend WithEvents grpLu As System.Windows.Forms.GroupBox
    Friend WithEvents grpLa As System.Windows.Forms.GroupBox
    Friend WithEvents optLa3 As System.Windows.Forms.RadioButton
    Friend WithEvents optLa1 As System.Windows.Forms.RadioButton
    Friend WithEvents optLa2 As System.Windows.Forms.RadioButton
    Friend WithEvents grpH As System.Windows.Forms.GroupBox
    Friend WithEvents optH3 As System.Windows.Forms.RadioButton
    Friend WithEvents optH1 As System.Windows.Forms.RadioButton
    Friend WithEvents optH2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnMove1 As System.Windows.Forms.Button
    Friend WithEvents btnMeno As System.Windows.Forms.Button
    Friend WithEvents btnPiu As System.Windows.Forms.Button
    Friend WithEvents btnMove2 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents btnLaterali As System.Windows.Forms.Button
    Friend WithEvents lbLu As System.Windows.Forms.Label
    Friend WithEvents lbLa As System.Windows.Forms.Label
    Friend WithEvents lbH As System.Windows.Forms.Label
    Friend WithEvents lbPS0 As System.Windows.Forms.Label
    Friend WithEvents lbPartiSimili As System.Windows.Forms.Label
    Friend WithEvents lbRisultato As System.Windows.Forms.Label
    Friend WithEvents lbTotale As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents RichTextBox2 As System.Windows.Forms.RichTextBox
    Friend WithEvents RichTextBox3 As System.Windows.Forms.RichTextBox
End Class
