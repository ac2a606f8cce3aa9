<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTondini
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
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTondini))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle42 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lbLa = New System.Windows.Forms.Label()
        Me.grpH = New System.Windows.Forms.GroupBox()
        Me.lbH = New System.Windows.Forms.Label()
        Me.FGrid3 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.optH3 = New System.Windows.Forms.RadioButton()
        Me.optH1 = New System.Windows.Forms.RadioButton()
        Me.optH2 = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnMove1 = New System.Windows.Forms.Button()
        Me.btnMeno = New System.Windows.Forms.Button()
        Me.btnPiu = New System.Windows.Forms.Button()
        Me.btnMove2 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.btnLaterali = New System.Windows.Forms.Button()
        Me.lbTotale = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lbPartiSimili = New System.Windows.Forms.Label()
        Me.lbPS0 = New System.Windows.Forms.Label()
        Me.lbRisultato = New System.Windows.Forms.Label()
        Me.FGrid2 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.optLa3 = New System.Windows.Forms.RadioButton()
        Me.FGrid1 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grpLu = New System.Windows.Forms.GroupBox()
        Me.lbLu = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.optLa1 = New System.Windows.Forms.RadioButton()
        Me.optLa2 = New System.Windows.Forms.RadioButton()
        Me.grpLa = New System.Windows.Forms.GroupBox()
        Me.grpH.SuspendLayout()
        CType(Me.FGrid3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.FGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLu.SuspendLayout()
        Me.grpLa.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbLa
        '
        Me.lbLa.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbLa.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbLa.Location = New System.Drawing.Point(3, 50)
        Me.lbLa.Name = "lbLa"
        Me.lbLa.Size = New System.Drawing.Size(190, 16)
        Me.lbLa.TabIndex = 159
        Me.lbLa.Text = "lbLa"
        Me.lbLa.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpH
        '
        Me.grpH.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpH.Controls.Add(Me.lbH)
        Me.grpH.Controls.Add(Me.FGrid3)
        Me.grpH.Controls.Add(Me.Label3)
        Me.grpH.Controls.Add(Me.optH3)
        Me.grpH.Controls.Add(Me.optH1)
        Me.grpH.Controls.Add(Me.optH2)
        Me.grpH.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpH.Location = New System.Drawing.Point(514, 67)
        Me.grpH.Name = "grpH"
        Me.grpH.Size = New System.Drawing.Size(197, 345)
        Me.grpH.TabIndex = 167
        Me.grpH.TabStop = False
        Me.grpH.Text = "H/Peso:"
        '
        'lbH
        '
        Me.lbH.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbH.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbH.Location = New System.Drawing.Point(3, 50)
        Me.lbH.Name = "lbH"
        Me.lbH.Size = New System.Drawing.Size(190, 16)
        Me.lbH.TabIndex = 159
        Me.lbH.Text = "lbH"
        Me.lbH.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGrid3.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.FGrid3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FGrid3.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.Column6})
        Me.FGrid3.EnableHeadersVisualStyles = False
        Me.FGrid3.Location = New System.Drawing.Point(3, 67)
        Me.FGrid3.Name = "FGrid3"
        Me.FGrid3.ReadOnly = True
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.Yellow
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGrid3.RowHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.FGrid3.RowHeadersVisible = False
        Me.FGrid3.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FGrid3.RowTemplate.Height = 17
        Me.FGrid3.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FGrid3.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.FGrid3.ShowCellToolTips = False
        Me.FGrid3.Size = New System.Drawing.Size(191, 259)
        Me.FGrid3.TabIndex = 153
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridViewTextBoxColumn4.HeaderText = "Misura"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn4.Width = 90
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
        Me.DataGridViewTextBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridViewTextBoxColumn6.HeaderText = "   Num."
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column6
        '
        Me.Column6.HeaderText = "SegnoMeno"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 329)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 158
        Me.Label3.Text = "Label3"
        '
        'optH3
        '
        Me.optH3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optH3.Location = New System.Drawing.Point(117, 16)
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
        Me.optH1.Location = New System.Drawing.Point(4, 17)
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
        Me.optH2.Location = New System.Drawing.Point(4, 32)
        Me.optH2.Name = "optH2"
        Me.optH2.Size = New System.Drawing.Size(106, 17)
        Me.optH2.TabIndex = 154
        Me.optH2.Text = "Media Ponderata"
        Me.optH2.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnMove1)
        Me.Panel1.Controls.Add(Me.btnMeno)
        Me.Panel1.Controls.Add(Me.btnPiu)
        Me.Panel1.Controls.Add(Me.btnMove2)
        Me.Panel1.Controls.Add(Me.Button12)
        Me.Panel1.Controls.Add(Me.Button8)
        Me.Panel1.Controls.Add(Me.btnLaterali)
        Me.Panel1.Location = New System.Drawing.Point(90, 118)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(26, 121)
        Me.Panel1.TabIndex = 168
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
        Me.btnMove1.Location = New System.Drawing.Point(-2, 0)
        Me.btnMove1.Name = "btnMove1"
        Me.btnMove1.Size = New System.Drawing.Size(31, 28)
        Me.btnMove1.TabIndex = 96
        Me.btnMove1.UseVisualStyleBackColor = False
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
        Me.btnMeno.Location = New System.Drawing.Point(-2, 81)
        Me.btnMeno.Name = "btnMeno"
        Me.btnMeno.Size = New System.Drawing.Size(31, 28)
        Me.btnMeno.TabIndex = 119
        Me.btnMeno.UseVisualStyleBackColor = False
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
        Me.btnPiu.Location = New System.Drawing.Point(-2, 54)
        Me.btnPiu.Name = "btnPiu"
        Me.btnPiu.Size = New System.Drawing.Size(31, 28)
        Me.btnPiu.TabIndex = 118
        Me.btnPiu.UseVisualStyleBackColor = False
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
        Me.btnMove2.Location = New System.Drawing.Point(-2, 27)
        Me.btnMove2.Name = "btnMove2"
        Me.btnMove2.Size = New System.Drawing.Size(31, 28)
        Me.btnMove2.TabIndex = 117
        Me.btnMove2.UseVisualStyleBackColor = False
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
        'lbTotale
        '
        Me.lbTotale.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbTotale.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotale.Location = New System.Drawing.Point(581, 39)
        Me.lbTotale.Name = "lbTotale"
        Me.lbTotale.Size = New System.Drawing.Size(125, 23)
        Me.lbTotale.TabIndex = 173
        Me.lbTotale.Text = "TT"
        Me.lbTotale.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(545, 42)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(42, 16)
        Me.Label5.TabIndex = 172
        Me.Label5.Text = "Totale"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbPartiSimili
        '
        Me.lbPartiSimili.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbPartiSimili.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPartiSimili.Location = New System.Drawing.Point(175, 39)
        Me.lbPartiSimili.Name = "lbPartiSimili"
        Me.lbPartiSimili.Size = New System.Drawing.Size(286, 23)
        Me.lbPartiSimili.TabIndex = 170
        Me.lbPartiSimili.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbPS0
        '
        Me.lbPS0.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPS0.Location = New System.Drawing.Point(117, 43)
        Me.lbPS0.Name = "lbPS0"
        Me.lbPS0.Size = New System.Drawing.Size(55, 16)
        Me.lbPS0.TabIndex = 169
        Me.lbPS0.Text = "Parti Simili"
        Me.lbPS0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbRisultato
        '
        Me.lbRisultato.AutoSize = True
        Me.lbRisultato.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbRisultato.Location = New System.Drawing.Point(465, 43)
        Me.lbRisultato.Name = "lbRisultato"
        Me.lbRisultato.Size = New System.Drawing.Size(13, 14)
        Me.lbRisultato.TabIndex = 171
        Me.lbRisultato.Text = "="
        Me.lbRisultato.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.FGrid2.Location = New System.Drawing.Point(3, 67)
        Me.FGrid2.Name = "FGrid2"
        Me.FGrid2.ReadOnly = True
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.Yellow
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGrid2.RowHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.FGrid2.RowHeadersVisible = False
        Me.FGrid2.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FGrid2.RowTemplate.Height = 17
        Me.FGrid2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FGrid2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.FGrid2.ShowCellToolTips = False
        Me.FGrid2.Size = New System.Drawing.Size(191, 259)
        Me.FGrid2.TabIndex = 151
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle2
        Me.Column1.HeaderText = "Misura"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column1.Width = 90
        '
        'Column3
        '
        Me.Column3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column3.HeaderText = "x"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column3.Width = 16
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle3
        Me.Column2.HeaderText = "   Num."
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column5
        '
        Me.Column5.HeaderText = "SegnoMeno"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Visible = False
        '
        'optLa3
        '
        Me.optLa3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optLa3.Location = New System.Drawing.Point(117, 16)
        Me.optLa3.Name = "optLa3"
        Me.optLa3.Size = New System.Drawing.Size(67, 33)
        Me.optLa3.TabIndex = 156
        Me.optLa3.Text = "Sviluppo Lineare"
        Me.optLa3.UseVisualStyleBackColor = True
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
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGrid1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.FGrid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FGrid1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.Column4})
        Me.FGrid1.EnableHeadersVisualStyles = False
        Me.FGrid1.Location = New System.Drawing.Point(3, 38)
        Me.FGrid1.Name = "FGrid1"
        Me.FGrid1.ReadOnly = True
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle22.BackColor = System.Drawing.Color.Yellow
        DataGridViewCellStyle22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle22.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle22.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle22.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle22.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGrid1.RowHeadersDefaultCellStyle = DataGridViewCellStyle22
        Me.FGrid1.RowHeadersVisible = False
        Me.FGrid1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FGrid1.RowTemplate.Height = 17
        Me.FGrid1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FGrid1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.FGrid1.ShowCellToolTips = False
        Me.FGrid1.Size = New System.Drawing.Size(191, 288)
        Me.FGrid1.TabIndex = 152
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle32
        Me.DataGridViewTextBoxColumn1.HeaderText = "Misura"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn1.Width = 90
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn2.HeaderText = "x"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn2.Width = 16
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle42.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle42
        Me.DataGridViewTextBoxColumn3.HeaderText = "   Num."
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column4
        '
        Me.Column4.HeaderText = "SegnoMeno"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Visible = False
        '
        'grpLu
        '
        Me.grpLu.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpLu.Controls.Add(Me.lbLu)
        Me.grpLu.Controls.Add(Me.FGrid1)
        Me.grpLu.Controls.Add(Me.Label1)
        Me.grpLu.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpLu.Location = New System.Drawing.Point(116, 67)
        Me.grpLu.Name = "grpLu"
        Me.grpLu.Size = New System.Drawing.Size(197, 345)
        Me.grpLu.TabIndex = 165
        Me.grpLu.TabStop = False
        Me.grpLu.Text = "Lunghezze:"
        '
        'lbLu
        '
        Me.lbLu.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbLu.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbLu.Location = New System.Drawing.Point(3, 21)
        Me.lbLu.Name = "lbLu"
        Me.lbLu.Size = New System.Drawing.Size(190, 16)
        Me.lbLu.TabIndex = 158
        Me.lbLu.Text = "lbLu"
        Me.lbLu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 329)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 157
        Me.Label1.Text = "Label1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 329)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 13)
        Me.Label2.TabIndex = 158
        Me.Label2.Text = "Label2"
        '
        'optLa1
        '
        Me.optLa1.AutoSize = True
        Me.optLa1.Checked = True
        Me.optLa1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optLa1.Location = New System.Drawing.Point(4, 17)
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
        Me.optLa2.Location = New System.Drawing.Point(4, 32)
        Me.optLa2.Name = "optLa2"
        Me.optLa2.Size = New System.Drawing.Size(106, 17)
        Me.optLa2.TabIndex = 154
        Me.optLa2.Text = "Media Ponderata"
        Me.optLa2.UseVisualStyleBackColor = True
        '
        'grpLa
        '
        Me.grpLa.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpLa.Controls.Add(Me.lbLa)
        Me.grpLa.Controls.Add(Me.FGrid2)
        Me.grpLa.Controls.Add(Me.Label2)
        Me.grpLa.Controls.Add(Me.optLa3)
        Me.grpLa.Controls.Add(Me.optLa1)
        Me.grpLa.Controls.Add(Me.optLa2)
        Me.grpLa.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpLa.Location = New System.Drawing.Point(315, 67)
        Me.grpLa.Name = "grpLa"
        Me.grpLa.Size = New System.Drawing.Size(197, 345)
        Me.grpLa.TabIndex = 166
        Me.grpLa.TabStop = False
        Me.grpLa.Text = "Larghezze:"
        '
        'frmTondini
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.grpH)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lbTotale)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lbPartiSimili)
        Me.Controls.Add(Me.lbPS0)
        Me.Controls.Add(Me.lbRisultato)
        Me.Controls.Add(Me.grpLu)
        Me.Controls.Add(Me.grpLa)
        Me.Name = "frmTondini"
        Me.Text = "frmTondini"
        Me.grpH.ResumeLayout(False)
        Me.grpH.PerformLayout()
        CType(Me.FGrid3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.FGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLu.ResumeLayout(False)
        Me.grpLu.PerformLayout()
        Me.grpLa.ResumeLayout(False)
        Me.grpLa.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbLa As System.Windows.Forms.Label
    Friend WithEvents grpH As System.Windows.Forms.GroupBox
    Friend WithEvents lbH As System.Windows.Forms.Label
    Friend WithEvents FGrid3 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents optH3 As System.Windows.Forms.RadioButton
    Friend WithEvents optH1 As System.Windows.Forms.RadioButton
    Friend WithEvents optH2 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnMove1 As System.Windows.Forms.Button
    Friend WithEvents btnMeno As System.Windows.Forms.Button
    Friend WithEvents btnPiu As System.Windows.Forms.Button
    Friend WithEvents btnMove2 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents btnLaterali As System.Windows.Forms.Button
    Friend WithEvents lbTotale As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lbPartiSimili As System.Windows.Forms.Label
    Friend WithEvents lbPS0 As System.Windows.Forms.Label
    Friend WithEvents lbRisultato As System.Windows.Forms.Label
    Friend WithEvents FGrid2 As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents optLa3 As System.Windows.Forms.RadioButton
    Friend WithEvents FGrid1 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grpLu As System.Windows.Forms.GroupBox
    Friend WithEvents lbLu As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents optLa1 As System.Windows.Forms.RadioButton
    Friend WithEvents optLa2 As System.Windows.Forms.RadioButton
    Friend WithEvents grpLa As System.Windows.Forms.GroupBox
End Class
