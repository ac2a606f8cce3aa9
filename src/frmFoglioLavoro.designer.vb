Partial Class frmFoglioLavoro
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFoglioLavoro))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.ssRestoH = New System.Windows.Forms.ToolStripStatusLabel
        Me.ssResto = New System.Windows.Forms.ToolStripStatusLabel
        Me.ReportArticolo = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ssArticolo = New System.Windows.Forms.ToolStripStatusLabel
        Me.ssQuantità = New System.Windows.Forms.ToolStripStatusLabel
        Me.lbImporti = New System.Windows.Forms.ToolStripStatusLabel
        Me.lbQuantità = New System.Windows.Forms.ToolStripStatusLabel
        Me.lbHPeso = New System.Windows.Forms.ToolStripStatusLabel
        Me.SelezionaTuttoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.EliminaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.lbDelegato = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.AnnullaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RipristinaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.TagliaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopiaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.IncollaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.lbLarghezza = New System.Windows.Forms.ToolStripStatusLabel
        Me.lbLunghezza = New System.Windows.Forms.ToolStripStatusLabel
        Me.txtArticolo = New System.Windows.Forms.TextBox
        Me.lbCapitoli = New System.Windows.Forms.Label
        Me.btnStringe = New System.Windows.Forms.Button
        Me.GrCapitoli = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar
        Me.lbPartiSimili = New System.Windows.Forms.Label
        Me.TxtWord = New System.Windows.Forms.RichTextBox
        Me.picBlocco = New System.Windows.Forms.PictureBox
        Me.pnlScorrevole = New System.Windows.Forms.Panel
        Me.Button5 = New System.Windows.Forms.Button
        Me.chRibasso = New System.Windows.Forms.CheckBox
        Me.FGrid1 = New System.Windows.Forms.DataGridView
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.lbNomeCapitolo = New System.Windows.Forms.Label
        Me.btnMove = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnlBlocco = New System.Windows.Forms.Panel
        Me.lbEditSC = New System.Windows.Forms.Label
        Me.Button3 = New System.Windows.Forms.Button
        Me.pnlIncrementi = New System.Windows.Forms.Panel
        Me.chOfferta = New System.Windows.Forms.CheckBox
        Me.chIncrementi = New System.Windows.Forms.CheckBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.pnlHelp = New System.Windows.Forms.Panel
        Me.lbHelp1 = New System.Windows.Forms.Label
        Me.RigoIntestazioni = New System.Windows.Forms.StatusStrip
        Me.lbPSimili = New System.Windows.Forms.ToolStripStatusLabel
        Me.bt_Elimina = New System.Windows.Forms.Button
        Me.bt_Taglia = New System.Windows.Forms.Button
        Me.bt_Copia = New System.Windows.Forms.Button
        Me.btnImportoExtra = New System.Windows.Forms.Button
        Me.ReportCapitolo = New System.Windows.Forms.StatusStrip
        Me.ssQuestoCapitolo = New System.Windows.Forms.ToolStripStatusLabel
        Me.ssCapitolo = New System.Windows.Forms.ToolStripStatusLabel
        Me.ssCapLordo = New System.Windows.Forms.ToolStripStatusLabel
        Me.ssCapSicurezzaL = New System.Windows.Forms.ToolStripStatusLabel
        Me.ssCapSicurezza = New System.Windows.Forms.ToolStripStatusLabel
        Me.ssCapManoDoperaL = New System.Windows.Forms.ToolStripStatusLabel
        Me.ssCapManoDopera = New System.Windows.Forms.ToolStripStatusLabel
        Me.ssCapSommanoL = New System.Windows.Forms.ToolStripStatusLabel
        Me.ssCapSommano = New System.Windows.Forms.ToolStripStatusLabel
        Me.ssCapRib = New System.Windows.Forms.ToolStripStatusLabel
        Me.ssCapRibassoL = New System.Windows.Forms.ToolStripStatusLabel
        Me.ssCapRibasso = New System.Windows.Forms.ToolStripStatusLabel
        Me.ssCapNettoL = New System.Windows.Forms.ToolStripStatusLabel
        Me.ssCapNetto = New System.Windows.Forms.ToolStripStatusLabel
        Me.picForm = New System.Windows.Forms.PictureBox
        Me.pnlVerticale2 = New System.Windows.Forms.Panel
        Me.btnFi = New System.Windows.Forms.Button
        Me.btnAltriComandi = New System.Windows.Forms.Button
        Me.btnSimboli = New System.Windows.Forms.Button
        Me.btnMedie = New System.Windows.Forms.Button
        Me.btnTondini = New System.Windows.Forms.Button
        Me.btnQuantitaVociLista = New System.Windows.Forms.Button
        Me.btnQuantitaDiCuiAl = New System.Windows.Forms.Button
        Me.btnData = New System.Windows.Forms.Button
        Me.pnlVerticale1 = New System.Windows.Forms.Panel
        Me.lbLinea2 = New System.Windows.Forms.Label
        Me.bt_SelDati = New System.Windows.Forms.Button
        Me.bt_SelArticolo = New System.Windows.Forms.Button
        Me.bt_Cerca = New System.Windows.Forms.Button
        Me.bt_SelTutto = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.btnLaterali = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.bt_Incolla = New System.Windows.Forms.Button
        Me.lbTotaleCorpi = New System.Windows.Forms.Label
        Me.ssSalPrecedentiL = New System.Windows.Forms.ToolStripStatusLabel
        Me.ssTotale = New System.Windows.Forms.ToolStripStatusLabel
        Me.ssTotLordo = New System.Windows.Forms.ToolStripStatusLabel
        Me.ssTotNettoL = New System.Windows.Forms.ToolStripStatusLabel
        Me.ssTotNetto = New System.Windows.Forms.ToolStripStatusLabel
        Me.ssTotRibassoL = New System.Windows.Forms.ToolStripStatusLabel
        Me.ssTotRibasso = New System.Windows.Forms.ToolStripStatusLabel
        Me.ReportTotali = New System.Windows.Forms.StatusStrip
        Me.ssTotSicurezzaL = New System.Windows.Forms.ToolStripStatusLabel
        Me.ssTotSicurezza = New System.Windows.Forms.ToolStripStatusLabel
        Me.ssTotManoDoperaL = New System.Windows.Forms.ToolStripStatusLabel
        Me.ssTotManoDopera = New System.Windows.Forms.ToolStripStatusLabel
        Me.ssTotSommanoL = New System.Windows.Forms.ToolStripStatusLabel
        Me.ssTotSommano = New System.Windows.Forms.ToolStripStatusLabel
        Me.ssTotRib = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip
        Me.TsFile = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.tsChiudi = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton
        Me.CercaStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lbPercorso = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnCartella = New System.Windows.Forms.Label
        Me.lbCartella = New System.Windows.Forms.Label
        Me.btnChiudi = New System.Windows.Forms.Button
        Me.lbComputo = New System.Windows.Forms.Label
        Me.gSal = New System.Windows.Forms.DataGridView
        Me.ReportArticolo.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.GrCapitoli, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBlocco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlScorrevole.SuspendLayout()
        CType(Me.FGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBlocco.SuspendLayout()
        Me.pnlIncrementi.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlHelp.SuspendLayout()
        Me.RigoIntestazioni.SuspendLayout()
        Me.ReportCapitolo.SuspendLayout()
        CType(Me.picForm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlVerticale2.SuspendLayout()
        Me.pnlVerticale1.SuspendLayout()
        Me.ReportTotali.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.gSal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ssRestoH
        '
        Me.ssRestoH.BackColor = System.Drawing.SystemColors.Control
        Me.ssRestoH.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.ssRestoH.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssRestoH.ForeColor = System.Drawing.Color.Blue
        Me.ssRestoH.IsLink = True
        Me.ssRestoH.Name = "ssRestoH"
        Me.ssRestoH.Size = New System.Drawing.Size(147, 18)
        Me.ssRestoH.Text = "Resoconto Quantità SAL"
        Me.ssRestoH.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ssResto
        '
        Me.ssResto.BackColor = System.Drawing.Color.Yellow
        Me.ssResto.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.ssResto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ssResto.ForeColor = System.Drawing.Color.Black
        Me.ssResto.Name = "ssResto"
        Me.ssResto.Size = New System.Drawing.Size(55, 18)
        Me.ssResto.Text = "9.999,00"
        Me.ssResto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ReportArticolo
        '
        Me.ReportArticolo.AutoSize = False
        Me.ReportArticolo.BackColor = System.Drawing.Color.Bisque
        Me.ReportArticolo.Dock = System.Windows.Forms.DockStyle.None
        Me.ReportArticolo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReportArticolo.GripStyle = System.Windows.Forms.ToolStripGripStyle.Visible
        Me.ReportArticolo.ImageScalingSize = New System.Drawing.Size(0, 0)
        Me.ReportArticolo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ssArticolo, Me.ssQuantità, Me.ssResto, Me.ssRestoH})
        Me.ReportArticolo.Location = New System.Drawing.Point(715, 24)
        Me.ReportArticolo.Name = "ReportArticolo"
        Me.ReportArticolo.Size = New System.Drawing.Size(561, 23)
        Me.ReportArticolo.SizingGrip = False
        Me.ReportArticolo.Stretch = False
        Me.ReportArticolo.TabIndex = 142
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(42, 18)
        Me.ToolStripStatusLabel1.Text = "Articolo"
        Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ssArticolo
        '
        Me.ssArticolo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssArticolo.Name = "ssArticolo"
        Me.ssArticolo.Size = New System.Drawing.Size(102, 18)
        Me.ssArticolo.Text = "Articolo Corrente"
        Me.ssArticolo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ssQuantità
        '
        Me.ssQuantità.BackColor = System.Drawing.SystemColors.Control
        Me.ssQuantità.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.ssQuantità.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssQuantità.ForeColor = System.Drawing.Color.Blue
        Me.ssQuantità.Name = "ssQuantità"
        Me.ssQuantità.Size = New System.Drawing.Size(120, 18)
        Me.ssQuantità.Text = ">>Quantità ECCEDENTE"
        Me.ssQuantità.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbImporti
        '
        Me.lbImporti.AutoSize = False
        Me.lbImporti.BackColor = System.Drawing.Color.Cyan
        Me.lbImporti.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lbImporti.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedOuter
        Me.lbImporti.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbImporti.Name = "lbImporti"
        Me.lbImporti.Size = New System.Drawing.Size(86, 18)
        Me.lbImporti.Text = "Importi"
        '
        'lbQuantità
        '
        Me.lbQuantità.AutoSize = False
        Me.lbQuantità.BackColor = System.Drawing.Color.Cyan
        Me.lbQuantità.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbQuantità.Name = "lbQuantità"
        Me.lbQuantità.Size = New System.Drawing.Size(83, 18)
        Me.lbQuantità.Text = "Quantità"
        '
        'lbHPeso
        '
        Me.lbHPeso.AutoSize = False
        Me.lbHPeso.BackColor = System.Drawing.Color.Lime
        Me.lbHPeso.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.lbHPeso.BorderStyle = System.Windows.Forms.Border3DStyle.Raised
        Me.lbHPeso.Name = "lbHPeso"
        Me.lbHPeso.Size = New System.Drawing.Size(48, 18)
        Me.lbHPeso.Text = "H/Peso"
        '
        'SelezionaTuttoToolStripMenuItem
        '
        Me.SelezionaTuttoToolStripMenuItem.Name = "SelezionaTuttoToolStripMenuItem"
        Me.SelezionaTuttoToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.SelezionaTuttoToolStripMenuItem.Text = "Seleziona Tutto"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(207, 6)
        '
        'EliminaToolStripMenuItem
        '
        Me.EliminaToolStripMenuItem.Enabled = False
        Me.EliminaToolStripMenuItem.Name = "EliminaToolStripMenuItem"
        Me.EliminaToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.EliminaToolStripMenuItem.Text = "Elimina"
        '
        'lbDelegato
        '
        Me.lbDelegato.BackColor = System.Drawing.SystemColors.Control
        Me.lbDelegato.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbDelegato.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDelegato.Location = New System.Drawing.Point(455, 147)
        Me.lbDelegato.Name = "lbDelegato"
        Me.lbDelegato.Size = New System.Drawing.Size(98, 14)
        Me.lbDelegato.TabIndex = 144
        Me.lbDelegato.Text = "lbDelegato"
        Me.lbDelegato.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lbDelegato.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        Me.Timer1.Tag = "0"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripSeparator3, Me.AnnullaToolStripMenuItem, Me.RipristinaToolStripMenuItem, Me.ToolStripSeparator1, Me.TagliaToolStripMenuItem, Me.CopiaToolStripMenuItem, Me.IncollaToolStripMenuItem, Me.EliminaToolStripMenuItem, Me.ToolStripSeparator2, Me.SelezionaTuttoToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.ShowImageMargin = False
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(211, 198)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(210, 22)
        Me.ToolStripMenuItem1.Text = "Comandi relativi a questa cella"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(207, 6)
        '
        'AnnullaToolStripMenuItem
        '
        Me.AnnullaToolStripMenuItem.Enabled = False
        Me.AnnullaToolStripMenuItem.Name = "AnnullaToolStripMenuItem"
        Me.AnnullaToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.AnnullaToolStripMenuItem.Text = "Annulla"
        '
        'RipristinaToolStripMenuItem
        '
        Me.RipristinaToolStripMenuItem.Enabled = False
        Me.RipristinaToolStripMenuItem.Name = "RipristinaToolStripMenuItem"
        Me.RipristinaToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.RipristinaToolStripMenuItem.Text = "Ripristina"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(207, 6)
        '
        'TagliaToolStripMenuItem
        '
        Me.TagliaToolStripMenuItem.Enabled = False
        Me.TagliaToolStripMenuItem.Name = "TagliaToolStripMenuItem"
        Me.TagliaToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.TagliaToolStripMenuItem.Text = "Taglia"
        '
        'CopiaToolStripMenuItem
        '
        Me.CopiaToolStripMenuItem.Enabled = False
        Me.CopiaToolStripMenuItem.Name = "CopiaToolStripMenuItem"
        Me.CopiaToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.CopiaToolStripMenuItem.Text = "Copia"
        '
        'IncollaToolStripMenuItem
        '
        Me.IncollaToolStripMenuItem.Enabled = False
        Me.IncollaToolStripMenuItem.Name = "IncollaToolStripMenuItem"
        Me.IncollaToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.IncollaToolStripMenuItem.Text = "Incolla"
        '
        'lbLarghezza
        '
        Me.lbLarghezza.AutoSize = False
        Me.lbLarghezza.BackColor = System.Drawing.Color.Lime
        Me.lbLarghezza.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.lbLarghezza.BorderStyle = System.Windows.Forms.Border3DStyle.Raised
        Me.lbLarghezza.Name = "lbLarghezza"
        Me.lbLarghezza.Size = New System.Drawing.Size(75, 18)
        Me.lbLarghezza.Text = "Larg."
        '
        'lbLunghezza
        '
        Me.lbLunghezza.AutoSize = False
        Me.lbLunghezza.BackColor = System.Drawing.Color.Lime
        Me.lbLunghezza.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.lbLunghezza.BorderStyle = System.Windows.Forms.Border3DStyle.Raised
        Me.lbLunghezza.Name = "lbLunghezza"
        Me.lbLunghezza.Size = New System.Drawing.Size(38, 18)
        Me.lbLunghezza.Text = "Lung."
        '
        'txtArticolo
        '
        Me.txtArticolo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtArticolo.Location = New System.Drawing.Point(0, 378)
        Me.txtArticolo.Multiline = True
        Me.txtArticolo.Name = "txtArticolo"
        Me.txtArticolo.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtArticolo.Size = New System.Drawing.Size(216, 60)
        Me.txtArticolo.TabIndex = 90
        '
        'lbCapitoli
        '
        Me.lbCapitoli.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lbCapitoli.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbCapitoli.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbCapitoli.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCapitoli.ForeColor = System.Drawing.Color.Blue
        Me.lbCapitoli.Location = New System.Drawing.Point(-5, 24)
        Me.lbCapitoli.Name = "lbCapitoli"
        Me.lbCapitoli.Size = New System.Drawing.Size(81, 24)
        Me.lbCapitoli.TabIndex = 0
        Me.lbCapitoli.Text = "CAPITOLI"
        Me.lbCapitoli.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnStringe
        '
        Me.btnStringe.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnStringe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType(((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic) _
                        Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStringe.Image = CType(resources.GetObject("btnStringe.Image"), System.Drawing.Image)
        Me.btnStringe.Location = New System.Drawing.Point(-2, 145)
        Me.btnStringe.Name = "btnStringe"
        Me.btnStringe.Size = New System.Drawing.Size(44, 30)
        Me.btnStringe.TabIndex = 86
        Me.btnStringe.TabStop = False
        Me.btnStringe.UseVisualStyleBackColor = True
        '
        'GrCapitoli
        '
        Me.GrCapitoli.AllowUserToAddRows = False
        Me.GrCapitoli.AllowUserToDeleteRows = False
        Me.GrCapitoli.AllowUserToResizeColumns = False
        Me.GrCapitoli.AllowUserToResizeRows = False
        Me.GrCapitoli.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GrCapitoli.BackgroundColor = System.Drawing.Color.White
        Me.GrCapitoli.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.GrCapitoli.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GrCapitoli.ColumnHeadersVisible = False
        Me.GrCapitoli.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1})
        Me.GrCapitoli.Location = New System.Drawing.Point(21, 48)
        Me.GrCapitoli.MultiSelect = False
        Me.GrCapitoli.Name = "GrCapitoli"
        Me.GrCapitoli.ReadOnly = True
        Me.GrCapitoli.RowHeadersVisible = False
        Me.GrCapitoli.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrCapitoli.RowTemplate.Height = 19
        Me.GrCapitoli.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GrCapitoli.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.GrCapitoli.ShowCellToolTips = False
        Me.GrCapitoli.Size = New System.Drawing.Size(54, 330)
        Me.GrCapitoli.TabIndex = 42
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewTextBoxColumn1.HeaderText = "Cap."
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn1.Width = 35
        '
        'VScrollBar1
        '
        Me.VScrollBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.VScrollBar1.Location = New System.Drawing.Point(0, 71)
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(20, 307)
        Me.VScrollBar1.TabIndex = 0
        '
        'lbPartiSimili
        '
        Me.lbPartiSimili.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lbPartiSimili.BackColor = System.Drawing.Color.White
        Me.lbPartiSimili.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbPartiSimili.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.lbPartiSimili.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPartiSimili.Location = New System.Drawing.Point(129, 26)
        Me.lbPartiSimili.Name = "lbPartiSimili"
        Me.lbPartiSimili.Size = New System.Drawing.Size(86, 21)
        Me.lbPartiSimili.TabIndex = 0
        Me.lbPartiSimili.Text = "lbPartiSimili"
        Me.lbPartiSimili.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtWord
        '
        Me.TxtWord.AcceptsTab = True
        Me.TxtWord.BackColor = System.Drawing.Color.Yellow
        Me.TxtWord.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtWord.DetectUrls = False
        Me.TxtWord.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWord.Location = New System.Drawing.Point(18, 29)
        Me.TxtWord.MaxLength = 750
        Me.TxtWord.Name = "TxtWord"
        Me.TxtWord.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.TxtWord.Size = New System.Drawing.Size(89, 29)
        Me.TxtWord.TabIndex = 8
        Me.TxtWord.Text = ""
        '
        'picBlocco
        '
        Me.picBlocco.BackColor = System.Drawing.Color.White
        Me.picBlocco.Location = New System.Drawing.Point(55, 0)
        Me.picBlocco.Name = "picBlocco"
        Me.picBlocco.Size = New System.Drawing.Size(115, 23)
        Me.picBlocco.TabIndex = 7
        Me.picBlocco.TabStop = False
        '
        'pnlScorrevole
        '
        Me.pnlScorrevole.BackColor = System.Drawing.SystemColors.Control
        Me.pnlScorrevole.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlScorrevole.Controls.Add(Me.GrCapitoli)
        Me.pnlScorrevole.Controls.Add(Me.Button5)
        Me.pnlScorrevole.Controls.Add(Me.chRibasso)
        Me.pnlScorrevole.Controls.Add(Me.FGrid1)
        Me.pnlScorrevole.Controls.Add(Me.lbCapitoli)
        Me.pnlScorrevole.Controls.Add(Me.txtArticolo)
        Me.pnlScorrevole.Controls.Add(Me.VScrollBar1)
        Me.pnlScorrevole.Controls.Add(Me.LinkLabel1)
        Me.pnlScorrevole.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlScorrevole.Location = New System.Drawing.Point(1046, 93)
        Me.pnlScorrevole.Name = "pnlScorrevole"
        Me.pnlScorrevole.Size = New System.Drawing.Size(218, 440)
        Me.pnlScorrevole.TabIndex = 132
        '
        'Button5
        '
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType(((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic) _
                        Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.Image = CType(resources.GetObject("Button5.Image"), System.Drawing.Image)
        Me.Button5.Location = New System.Drawing.Point(-3, 48)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(25, 20)
        Me.Button5.TabIndex = 87
        Me.Button5.TabStop = False
        Me.Button5.UseVisualStyleBackColor = True
        '
        'chRibasso
        '
        Me.chRibasso.AutoSize = True
        Me.chRibasso.BackColor = System.Drawing.Color.Yellow
        Me.chRibasso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chRibasso.Location = New System.Drawing.Point(106, 4)
        Me.chRibasso.Name = "chRibasso"
        Me.chRibasso.Size = New System.Drawing.Size(71, 17)
        Me.chRibasso.TabIndex = 0
        Me.chRibasso.Text = "Ribasso"
        Me.chRibasso.UseVisualStyleBackColor = False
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
        Me.FGrid1.BackgroundColor = System.Drawing.Color.White
        Me.FGrid1.ColumnHeadersHeight = 18
        Me.FGrid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FGrid1.EnableHeadersVisualStyles = False
        Me.FGrid1.Location = New System.Drawing.Point(77, 48)
        Me.FGrid1.MultiSelect = False
        Me.FGrid1.Name = "FGrid1"
        Me.FGrid1.ReadOnly = True
        Me.FGrid1.RowHeadersVisible = False
        Me.FGrid1.RowTemplate.Height = 18
        Me.FGrid1.RowTemplate.ReadOnly = True
        Me.FGrid1.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FGrid1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FGrid1.Size = New System.Drawing.Size(121, 330)
        Me.FGrid1.TabIndex = 146
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel1.BackColor = System.Drawing.Color.Yellow
        Me.LinkLabel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LinkLabel1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.Location = New System.Drawing.Point(-3, 0)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(218, 24)
        Me.LinkLabel1.TabIndex = 168
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "RIEPILOGO"
        Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbNomeCapitolo
        '
        Me.lbNomeCapitolo.AutoSize = True
        Me.lbNomeCapitolo.BackColor = System.Drawing.Color.Yellow
        Me.lbNomeCapitolo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbNomeCapitolo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNomeCapitolo.Location = New System.Drawing.Point(895, 174)
        Me.lbNomeCapitolo.Name = "lbNomeCapitolo"
        Me.lbNomeCapitolo.Size = New System.Drawing.Size(104, 18)
        Me.lbNomeCapitolo.TabIndex = 166
        Me.lbNomeCapitolo.Text = "Nome Capitolo"
        Me.lbNomeCapitolo.Visible = False
        '
        'btnMove
        '
        Me.btnMove.BackColor = System.Drawing.Color.Yellow
        Me.btnMove.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.btnMove.FlatAppearance.BorderSize = 2
        Me.btnMove.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnMove.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnMove.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMove.Image = CType(resources.GetObject("btnMove.Image"), System.Drawing.Image)
        Me.btnMove.Location = New System.Drawing.Point(-2, 114)
        Me.btnMove.Name = "btnMove"
        Me.btnMove.Size = New System.Drawing.Size(44, 30)
        Me.btnMove.TabIndex = 117
        Me.btnMove.Tag = ""
        Me.btnMove.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Yellow
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Location = New System.Drawing.Point(364, 146)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 17)
        Me.Label1.TabIndex = 131
        Me.Label1.Visible = False
        '
        'pnlBlocco
        '
        Me.pnlBlocco.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.pnlBlocco.Controls.Add(Me.lbEditSC)
        Me.pnlBlocco.Controls.Add(Me.lbPartiSimili)
        Me.pnlBlocco.Controls.Add(Me.TxtWord)
        Me.pnlBlocco.Controls.Add(Me.picBlocco)
        Me.pnlBlocco.Location = New System.Drawing.Point(213, 201)
        Me.pnlBlocco.Name = "pnlBlocco"
        Me.pnlBlocco.Size = New System.Drawing.Size(223, 72)
        Me.pnlBlocco.TabIndex = 130
        Me.pnlBlocco.Visible = False
        '
        'lbEditSC
        '
        Me.lbEditSC.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lbEditSC.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbEditSC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEditSC.ForeColor = System.Drawing.Color.White
        Me.lbEditSC.Location = New System.Drawing.Point(0, 4)
        Me.lbEditSC.Name = "lbEditSC"
        Me.lbEditSC.Size = New System.Drawing.Size(46, 14)
        Me.lbEditSC.TabIndex = 145
        Me.lbEditSC.Text = "EDITA"
        Me.lbEditSC.Visible = False
        '
        'Button3
        '
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Location = New System.Drawing.Point(273, 143)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(70, 23)
        Me.Button3.TabIndex = 129
        Me.Button3.TabStop = False
        Me.Button3.Text = "LineaV2"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'pnlIncrementi
        '
        Me.pnlIncrementi.BackColor = System.Drawing.Color.Yellow
        Me.pnlIncrementi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlIncrementi.Controls.Add(Me.chOfferta)
        Me.pnlIncrementi.Controls.Add(Me.chIncrementi)
        Me.pnlIncrementi.Location = New System.Drawing.Point(1, -1)
        Me.pnlIncrementi.Name = "pnlIncrementi"
        Me.pnlIncrementi.Size = New System.Drawing.Size(104, 47)
        Me.pnlIncrementi.TabIndex = 99
        '
        'chOfferta
        '
        Me.chOfferta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chOfferta.Location = New System.Drawing.Point(4, 22)
        Me.chOfferta.Name = "chOfferta"
        Me.chOfferta.Size = New System.Drawing.Size(99, 16)
        Me.chOfferta.TabIndex = 2
        Me.chOfferta.Text = "Prezzi Offerti"
        Me.chOfferta.UseVisualStyleBackColor = True
        Me.chOfferta.Visible = False
        '
        'chIncrementi
        '
        Me.chIncrementi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chIncrementi.Location = New System.Drawing.Point(4, 2)
        Me.chIncrementi.Name = "chIncrementi"
        Me.chIncrementi.Size = New System.Drawing.Size(86, 17)
        Me.chIncrementi.TabIndex = 1
        Me.chIncrementi.Text = "Incrementi"
        Me.chIncrementi.UseVisualStyleBackColor = True
        Me.chIncrementi.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Bisque
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.pnlHelp)
        Me.Panel1.Controls.Add(Me.ReportArticolo)
        Me.Panel1.Controls.Add(Me.RigoIntestazioni)
        Me.Panel1.Controls.Add(Me.bt_Elimina)
        Me.Panel1.Controls.Add(Me.bt_Taglia)
        Me.Panel1.Controls.Add(Me.bt_Copia)
        Me.Panel1.Controls.Add(Me.btnImportoExtra)
        Me.Panel1.Location = New System.Drawing.Point(-2, 49)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1277, 48)
        Me.Panel1.TabIndex = 127
        '
        'pnlHelp
        '
        Me.pnlHelp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlHelp.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.pnlHelp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlHelp.Controls.Add(Me.lbHelp1)
        Me.pnlHelp.ForeColor = System.Drawing.Color.White
        Me.pnlHelp.Location = New System.Drawing.Point(-1, 0)
        Me.pnlHelp.Name = "pnlHelp"
        Me.pnlHelp.Size = New System.Drawing.Size(1280, 25)
        Me.pnlHelp.TabIndex = 168
        '
        'lbHelp1
        '
        Me.lbHelp1.AutoSize = True
        Me.lbHelp1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbHelp1.ForeColor = System.Drawing.Color.White
        Me.lbHelp1.Location = New System.Drawing.Point(1, 3)
        Me.lbHelp1.Name = "lbHelp1"
        Me.lbHelp1.Size = New System.Drawing.Size(309, 15)
        Me.lbHelp1.TabIndex = 168
        Me.lbHelp1.Text = "COME SELEZIONARE righi nel Foglio di Lavoro"
        '
        'RigoIntestazioni
        '
        Me.RigoIntestazioni.BackColor = System.Drawing.Color.Bisque
        Me.RigoIntestazioni.Dock = System.Windows.Forms.DockStyle.None
        Me.RigoIntestazioni.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RigoIntestazioni.GripStyle = System.Windows.Forms.ToolStripGripStyle.Visible
        Me.RigoIntestazioni.ImageScalingSize = New System.Drawing.Size(0, 0)
        Me.RigoIntestazioni.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lbPSimili, Me.lbLunghezza, Me.lbLarghezza, Me.lbHPeso, Me.lbQuantità, Me.lbImporti})
        Me.RigoIntestazioni.Location = New System.Drawing.Point(283, 24)
        Me.RigoIntestazioni.Name = "RigoIntestazioni"
        Me.RigoIntestazioni.Size = New System.Drawing.Size(409, 23)
        Me.RigoIntestazioni.SizingGrip = False
        Me.RigoIntestazioni.Stretch = False
        Me.RigoIntestazioni.TabIndex = 100
        Me.RigoIntestazioni.Text = "StatusStrip1"
        '
        'lbPSimili
        '
        Me.lbPSimili.BackColor = System.Drawing.Color.Lime
        Me.lbPSimili.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.lbPSimili.BorderStyle = System.Windows.Forms.Border3DStyle.Raised
        Me.lbPSimili.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPSimili.ForeColor = System.Drawing.Color.White
        Me.lbPSimili.IsLink = True
        Me.lbPSimili.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lbPSimili.Name = "lbPSimili"
        Me.lbPSimili.Size = New System.Drawing.Size(53, 18)
        Me.lbPSimili.Text = "P. Simili"
        '
        'bt_Elimina
        '
        Me.bt_Elimina.BackColor = System.Drawing.Color.Bisque
        Me.bt_Elimina.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.bt_Elimina.FlatAppearance.BorderSize = 0
        Me.bt_Elimina.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.bt_Elimina.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bt_Elimina.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_Elimina.Image = CType(resources.GetObject("bt_Elimina.Image"), System.Drawing.Image)
        Me.bt_Elimina.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_Elimina.Location = New System.Drawing.Point(126, 23)
        Me.bt_Elimina.Name = "bt_Elimina"
        Me.bt_Elimina.Size = New System.Drawing.Size(70, 25)
        Me.bt_Elimina.TabIndex = 124
        Me.bt_Elimina.Tag = ""
        Me.bt_Elimina.Text = "Elimina"
        Me.bt_Elimina.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_Elimina.UseVisualStyleBackColor = False
        '
        'bt_Taglia
        '
        Me.bt_Taglia.BackColor = System.Drawing.Color.Bisque
        Me.bt_Taglia.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.bt_Taglia.FlatAppearance.BorderSize = 0
        Me.bt_Taglia.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.bt_Taglia.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bt_Taglia.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_Taglia.Image = CType(resources.GetObject("bt_Taglia.Image"), System.Drawing.Image)
        Me.bt_Taglia.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_Taglia.Location = New System.Drawing.Point(62, 23)
        Me.bt_Taglia.Name = "bt_Taglia"
        Me.bt_Taglia.Size = New System.Drawing.Size(61, 25)
        Me.bt_Taglia.TabIndex = 123
        Me.bt_Taglia.Tag = ""
        Me.bt_Taglia.Text = "Taglia"
        Me.bt_Taglia.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_Taglia.UseVisualStyleBackColor = False
        '
        'bt_Copia
        '
        Me.bt_Copia.BackColor = System.Drawing.Color.Bisque
        Me.bt_Copia.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.bt_Copia.FlatAppearance.BorderSize = 0
        Me.bt_Copia.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.bt_Copia.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bt_Copia.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_Copia.Image = CType(resources.GetObject("bt_Copia.Image"), System.Drawing.Image)
        Me.bt_Copia.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_Copia.Location = New System.Drawing.Point(0, 23)
        Me.bt_Copia.Name = "bt_Copia"
        Me.bt_Copia.Size = New System.Drawing.Size(64, 25)
        Me.bt_Copia.TabIndex = 122
        Me.bt_Copia.Tag = "3"
        Me.bt_Copia.Text = "Copia"
        Me.bt_Copia.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_Copia.UseVisualStyleBackColor = False
        '
        'btnImportoExtra
        '
        Me.btnImportoExtra.BackColor = System.Drawing.Color.Silver
        Me.btnImportoExtra.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.btnImportoExtra.FlatAppearance.BorderSize = 2
        Me.btnImportoExtra.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnImportoExtra.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnImportoExtra.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImportoExtra.Location = New System.Drawing.Point(191, 26)
        Me.btnImportoExtra.Margin = New System.Windows.Forms.Padding(0)
        Me.btnImportoExtra.Name = "btnImportoExtra"
        Me.btnImportoExtra.Size = New System.Drawing.Size(130, 19)
        Me.btnImportoExtra.TabIndex = 118
        Me.btnImportoExtra.Tag = "2"
        Me.btnImportoExtra.Text = "Importo Extra"
        Me.btnImportoExtra.UseVisualStyleBackColor = False
        Me.btnImportoExtra.Visible = False
        '
        'ReportCapitolo
        '
        Me.ReportCapitolo.BackColor = System.Drawing.SystemColors.Control
        Me.ReportCapitolo.Dock = System.Windows.Forms.DockStyle.None
        Me.ReportCapitolo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReportCapitolo.GripStyle = System.Windows.Forms.ToolStripGripStyle.Visible
        Me.ReportCapitolo.ImageScalingSize = New System.Drawing.Size(0, 0)
        Me.ReportCapitolo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ssQuestoCapitolo, Me.ssCapitolo, Me.ssCapLordo, Me.ssCapSicurezzaL, Me.ssCapSicurezza, Me.ssCapManoDoperaL, Me.ssCapManoDopera, Me.ssCapSommanoL, Me.ssCapSommano, Me.ssCapRib, Me.ssCapRibassoL, Me.ssCapRibasso, Me.ssCapNettoL, Me.ssCapNetto})
        Me.ReportCapitolo.Location = New System.Drawing.Point(128, 23)
        Me.ReportCapitolo.Name = "ReportCapitolo"
        Me.ReportCapitolo.Size = New System.Drawing.Size(744, 22)
        Me.ReportCapitolo.SizingGrip = False
        Me.ReportCapitolo.Stretch = False
        Me.ReportCapitolo.TabIndex = 144
        '
        'ssQuestoCapitolo
        '
        Me.ssQuestoCapitolo.BackColor = System.Drawing.SystemColors.Control
        Me.ssQuestoCapitolo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssQuestoCapitolo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ssQuestoCapitolo.Name = "ssQuestoCapitolo"
        Me.ssQuestoCapitolo.Size = New System.Drawing.Size(97, 17)
        Me.ssQuestoCapitolo.Text = "Questo Capitolo -->"
        '
        'ssCapitolo
        '
        Me.ssCapitolo.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ssCapitolo.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ssCapitolo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssCapitolo.ForeColor = System.Drawing.Color.White
        Me.ssCapitolo.Name = "ssCapitolo"
        Me.ssCapitolo.Size = New System.Drawing.Size(41, 17)
        Me.ssCapitolo.Text = "Totale"
        Me.ssCapitolo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ssCapLordo
        '
        Me.ssCapLordo.BackColor = System.Drawing.Color.Yellow
        Me.ssCapLordo.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.ssCapLordo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ssCapLordo.Name = "ssCapLordo"
        Me.ssCapLordo.Size = New System.Drawing.Size(31, 17)
        Me.ssCapLordo.Text = "0,00"
        '
        'ssCapSicurezzaL
        '
        Me.ssCapSicurezzaL.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ssCapSicurezzaL.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ssCapSicurezzaL.ForeColor = System.Drawing.Color.White
        Me.ssCapSicurezzaL.Name = "ssCapSicurezzaL"
        Me.ssCapSicurezzaL.Size = New System.Drawing.Size(57, 17)
        Me.ssCapSicurezzaL.Text = "Sicurezza"
        '
        'ssCapSicurezza
        '
        Me.ssCapSicurezza.BackColor = System.Drawing.Color.Yellow
        Me.ssCapSicurezza.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssCapSicurezza.Name = "ssCapSicurezza"
        Me.ssCapSicurezza.Size = New System.Drawing.Size(32, 17)
        Me.ssCapSicurezza.Text = "0,00"
        '
        'ssCapManoDoperaL
        '
        Me.ssCapManoDoperaL.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ssCapManoDoperaL.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ssCapManoDoperaL.ForeColor = System.Drawing.Color.White
        Me.ssCapManoDoperaL.Name = "ssCapManoDoperaL"
        Me.ssCapManoDoperaL.Size = New System.Drawing.Size(78, 17)
        Me.ssCapManoDoperaL.Text = "Mano d'Opera"
        '
        'ssCapManoDopera
        '
        Me.ssCapManoDopera.BackColor = System.Drawing.Color.Yellow
        Me.ssCapManoDopera.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssCapManoDopera.Name = "ssCapManoDopera"
        Me.ssCapManoDopera.Size = New System.Drawing.Size(32, 17)
        Me.ssCapManoDopera.Text = "0,00"
        '
        'ssCapSommanoL
        '
        Me.ssCapSommanoL.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ssCapSommanoL.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ssCapSommanoL.ForeColor = System.Drawing.Color.White
        Me.ssCapSommanoL.Name = "ssCapSommanoL"
        Me.ssCapSommanoL.Size = New System.Drawing.Size(82, 17)
        Me.ssCapSommanoL.Text = "Totale Capitolo"
        '
        'ssCapSommano
        '
        Me.ssCapSommano.BackColor = System.Drawing.Color.Yellow
        Me.ssCapSommano.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssCapSommano.Name = "ssCapSommano"
        Me.ssCapSommano.Size = New System.Drawing.Size(32, 17)
        Me.ssCapSommano.Text = "0,00"
        '
        'ssCapRib
        '
        Me.ssCapRib.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ssCapRib.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ssCapRib.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssCapRib.ForeColor = System.Drawing.Color.White
        Me.ssCapRib.Name = "ssCapRib"
        Me.ssCapRib.Size = New System.Drawing.Size(58, 17)
        Me.ssCapRib.Text = "RIBASSO"
        '
        'ssCapRibassoL
        '
        Me.ssCapRibassoL.AccessibleRole = System.Windows.Forms.AccessibleRole.Cursor
        Me.ssCapRibassoL.Name = "ssCapRibassoL"
        Me.ssCapRibassoL.Size = New System.Drawing.Size(45, 17)
        Me.ssCapRibassoL.Text = "Ribasso"
        '
        'ssCapRibasso
        '
        Me.ssCapRibasso.AccessibleRole = System.Windows.Forms.AccessibleRole.Cursor
        Me.ssCapRibasso.BackColor = System.Drawing.Color.Yellow
        Me.ssCapRibasso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssCapRibasso.Name = "ssCapRibasso"
        Me.ssCapRibasso.Size = New System.Drawing.Size(32, 17)
        Me.ssCapRibasso.Text = "0,00"
        '
        'ssCapNettoL
        '
        Me.ssCapNettoL.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ssCapNettoL.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ssCapNettoL.ForeColor = System.Drawing.Color.White
        Me.ssCapNettoL.Name = "ssCapNettoL"
        Me.ssCapNettoL.Size = New System.Drawing.Size(70, 17)
        Me.ssCapNettoL.Text = "Totale Netto"
        '
        'ssCapNetto
        '
        Me.ssCapNetto.BackColor = System.Drawing.Color.Yellow
        Me.ssCapNetto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssCapNetto.Name = "ssCapNetto"
        Me.ssCapNetto.Size = New System.Drawing.Size(31, 17)
        Me.ssCapNetto.Text = "0,00"
        '
        'picForm
        '
        Me.picForm.BackColor = System.Drawing.Color.White
        Me.picForm.Cursor = System.Windows.Forms.Cursors.Default
        Me.picForm.Location = New System.Drawing.Point(286, 278)
        Me.picForm.Name = "picForm"
        Me.picForm.Size = New System.Drawing.Size(150, 55)
        Me.picForm.TabIndex = 128
        Me.picForm.TabStop = False
        '
        'pnlVerticale2
        '
        Me.pnlVerticale2.BackColor = System.Drawing.Color.White
        Me.pnlVerticale2.Controls.Add(Me.btnStringe)
        Me.pnlVerticale2.Controls.Add(Me.btnFi)
        Me.pnlVerticale2.Controls.Add(Me.btnMove)
        Me.pnlVerticale2.Controls.Add(Me.btnAltriComandi)
        Me.pnlVerticale2.Controls.Add(Me.btnSimboli)
        Me.pnlVerticale2.Controls.Add(Me.btnMedie)
        Me.pnlVerticale2.Controls.Add(Me.btnTondini)
        Me.pnlVerticale2.Location = New System.Drawing.Point(76, 98)
        Me.pnlVerticale2.Name = "pnlVerticale2"
        Me.pnlVerticale2.Size = New System.Drawing.Size(41, 386)
        Me.pnlVerticale2.TabIndex = 156
        Me.pnlVerticale2.Visible = False
        '
        'btnFi
        '
        Me.btnFi.BackColor = System.Drawing.Color.Bisque
        Me.btnFi.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.btnFi.FlatAppearance.BorderSize = 0
        Me.btnFi.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnFi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFi.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFi.Location = New System.Drawing.Point(-6, 87)
        Me.btnFi.Name = "btnFi"
        Me.btnFi.Size = New System.Drawing.Size(52, 24)
        Me.btnFi.TabIndex = 120
        Me.btnFi.Text = "Ø"
        Me.btnFi.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnFi.UseVisualStyleBackColor = False
        '
        'btnAltriComandi
        '
        Me.btnAltriComandi.BackColor = System.Drawing.Color.Bisque
        Me.btnAltriComandi.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnAltriComandi.FlatAppearance.BorderSize = 2
        Me.btnAltriComandi.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnAltriComandi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAltriComandi.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAltriComandi.Location = New System.Drawing.Point(-10, 315)
        Me.btnAltriComandi.Name = "btnAltriComandi"
        Me.btnAltriComandi.Size = New System.Drawing.Size(58, 65)
        Me.btnAltriComandi.TabIndex = 121
        Me.btnAltriComandi.Tag = "5"
        Me.btnAltriComandi.Text = "Altri Comandi"
        Me.btnAltriComandi.UseVisualStyleBackColor = False
        Me.btnAltriComandi.Visible = False
        '
        'btnSimboli
        '
        Me.btnSimboli.BackColor = System.Drawing.Color.Bisque
        Me.btnSimboli.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnSimboli.FlatAppearance.BorderSize = 2
        Me.btnSimboli.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnSimboli.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSimboli.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSimboli.Location = New System.Drawing.Point(-6, 52)
        Me.btnSimboli.Name = "btnSimboli"
        Me.btnSimboli.Size = New System.Drawing.Size(52, 61)
        Me.btnSimboli.TabIndex = 119
        Me.btnSimboli.Text = "Sim" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "boli"
        Me.btnSimboli.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSimboli.UseVisualStyleBackColor = False
        '
        'btnMedie
        '
        Me.btnMedie.BackColor = System.Drawing.Color.Bisque
        Me.btnMedie.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnMedie.FlatAppearance.BorderSize = 2
        Me.btnMedie.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnMedie.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMedie.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMedie.Location = New System.Drawing.Point(-6, 0)
        Me.btnMedie.Name = "btnMedie"
        Me.btnMedie.Size = New System.Drawing.Size(53, 28)
        Me.btnMedie.TabIndex = 118
        Me.btnMedie.Text = "Medie"
        Me.btnMedie.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMedie.UseVisualStyleBackColor = False
        '
        'btnTondini
        '
        Me.btnTondini.BackColor = System.Drawing.Color.Bisque
        Me.btnTondini.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnTondini.FlatAppearance.BorderSize = 2
        Me.btnTondini.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnTondini.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTondini.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTondini.Location = New System.Drawing.Point(-6, 27)
        Me.btnTondini.Name = "btnTondini"
        Me.btnTondini.Size = New System.Drawing.Size(52, 26)
        Me.btnTondini.TabIndex = 97
        Me.btnTondini.Text = "Peso"
        Me.btnTondini.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnTondini.UseVisualStyleBackColor = False
        '
        'btnQuantitaVociLista
        '
        Me.btnQuantitaVociLista.BackColor = System.Drawing.Color.Bisque
        Me.btnQuantitaVociLista.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnQuantitaVociLista.FlatAppearance.BorderSize = 2
        Me.btnQuantitaVociLista.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnQuantitaVociLista.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnQuantitaVociLista.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnQuantitaVociLista.Location = New System.Drawing.Point(-7, 173)
        Me.btnQuantitaVociLista.Name = "btnQuantitaVociLista"
        Me.btnQuantitaVociLista.Size = New System.Drawing.Size(52, 48)
        Me.btnQuantitaVociLista.TabIndex = 117
        Me.btnQuantitaVociLista.Text = "Lista"
        Me.btnQuantitaVociLista.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnQuantitaVociLista.UseVisualStyleBackColor = False
        '
        'btnQuantitaDiCuiAl
        '
        Me.btnQuantitaDiCuiAl.BackColor = System.Drawing.Color.Bisque
        Me.btnQuantitaDiCuiAl.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnQuantitaDiCuiAl.FlatAppearance.BorderSize = 0
        Me.btnQuantitaDiCuiAl.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnQuantitaDiCuiAl.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnQuantitaDiCuiAl.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnQuantitaDiCuiAl.Location = New System.Drawing.Point(-7, 176)
        Me.btnQuantitaDiCuiAl.Name = "btnQuantitaDiCuiAl"
        Me.btnQuantitaDiCuiAl.Size = New System.Drawing.Size(52, 21)
        Me.btnQuantitaDiCuiAl.TabIndex = 123
        Me.btnQuantitaDiCuiAl.Text = "Q"
        Me.btnQuantitaDiCuiAl.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnQuantitaDiCuiAl.UseVisualStyleBackColor = False
        '
        'btnData
        '
        Me.btnData.BackColor = System.Drawing.Color.Yellow
        Me.btnData.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnData.FlatAppearance.BorderSize = 2
        Me.btnData.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnData.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnData.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnData.Location = New System.Drawing.Point(-9, 220)
        Me.btnData.Name = "btnData"
        Me.btnData.Size = New System.Drawing.Size(58, 43)
        Me.btnData.TabIndex = 122
        Me.btnData.Text = "Data Misure"
        Me.btnData.UseVisualStyleBackColor = False
        '
        'pnlVerticale1
        '
        Me.pnlVerticale1.BackColor = System.Drawing.Color.White
        Me.pnlVerticale1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlVerticale1.Controls.Add(Me.lbLinea2)
        Me.pnlVerticale1.Controls.Add(Me.bt_SelDati)
        Me.pnlVerticale1.Controls.Add(Me.bt_SelArticolo)
        Me.pnlVerticale1.Controls.Add(Me.btnQuantitaDiCuiAl)
        Me.pnlVerticale1.Controls.Add(Me.bt_Cerca)
        Me.pnlVerticale1.Controls.Add(Me.bt_SelTutto)
        Me.pnlVerticale1.Controls.Add(Me.btnData)
        Me.pnlVerticale1.Controls.Add(Me.Button8)
        Me.pnlVerticale1.Controls.Add(Me.btnLaterali)
        Me.pnlVerticale1.Controls.Add(Me.Button1)
        Me.pnlVerticale1.Controls.Add(Me.btnQuantitaVociLista)
        Me.pnlVerticale1.Location = New System.Drawing.Point(13, 98)
        Me.pnlVerticale1.Name = "pnlVerticale1"
        Me.pnlVerticale1.Size = New System.Drawing.Size(41, 386)
        Me.pnlVerticale1.TabIndex = 154
        '
        'lbLinea2
        '
        Me.lbLinea2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbLinea2.Location = New System.Drawing.Point(1, 104)
        Me.lbLinea2.Name = "lbLinea2"
        Me.lbLinea2.Size = New System.Drawing.Size(36, 5)
        Me.lbLinea2.TabIndex = 129
        '
        'bt_SelDati
        '
        Me.bt_SelDati.BackColor = System.Drawing.Color.Bisque
        Me.bt_SelDati.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.bt_SelDati.FlatAppearance.BorderSize = 0
        Me.bt_SelDati.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.bt_SelDati.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bt_SelDati.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_SelDati.Location = New System.Drawing.Point(-9, 106)
        Me.bt_SelDati.Margin = New System.Windows.Forms.Padding(0)
        Me.bt_SelDati.Name = "bt_SelDati"
        Me.bt_SelDati.Size = New System.Drawing.Size(57, 37)
        Me.bt_SelDati.TabIndex = 127
        Me.bt_SelDati.Tag = "2"
        Me.bt_SelDati.Text = "Solo Dati"
        Me.bt_SelDati.UseVisualStyleBackColor = False
        '
        'bt_SelArticolo
        '
        Me.bt_SelArticolo.BackColor = System.Drawing.Color.Bisque
        Me.bt_SelArticolo.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.bt_SelArticolo.FlatAppearance.BorderSize = 0
        Me.bt_SelArticolo.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.bt_SelArticolo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bt_SelArticolo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_SelArticolo.Location = New System.Drawing.Point(-9, 84)
        Me.bt_SelArticolo.Margin = New System.Windows.Forms.Padding(0)
        Me.bt_SelArticolo.Name = "bt_SelArticolo"
        Me.bt_SelArticolo.Size = New System.Drawing.Size(57, 24)
        Me.bt_SelArticolo.TabIndex = 126
        Me.bt_SelArticolo.Tag = "2"
        Me.bt_SelArticolo.Text = "Tutto"
        Me.bt_SelArticolo.UseVisualStyleBackColor = False
        '
        'bt_Cerca
        '
        Me.bt_Cerca.BackColor = System.Drawing.Color.Bisque
        Me.bt_Cerca.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.bt_Cerca.FlatAppearance.BorderSize = 2
        Me.bt_Cerca.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.bt_Cerca.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bt_Cerca.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_Cerca.Image = CType(resources.GetObject("bt_Cerca.Image"), System.Drawing.Image)
        Me.bt_Cerca.Location = New System.Drawing.Point(-8, 145)
        Me.bt_Cerca.Name = "bt_Cerca"
        Me.bt_Cerca.Size = New System.Drawing.Size(52, 29)
        Me.bt_Cerca.TabIndex = 122
        Me.bt_Cerca.Tag = "4"
        Me.bt_Cerca.UseVisualStyleBackColor = False
        '
        'bt_SelTutto
        '
        Me.bt_SelTutto.BackColor = System.Drawing.Color.Bisque
        Me.bt_SelTutto.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.bt_SelTutto.FlatAppearance.BorderSize = 2
        Me.bt_SelTutto.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.bt_SelTutto.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bt_SelTutto.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_SelTutto.Location = New System.Drawing.Point(-8, -2)
        Me.bt_SelTutto.Margin = New System.Windows.Forms.Padding(0)
        Me.bt_SelTutto.Name = "bt_SelTutto"
        Me.bt_SelTutto.Size = New System.Drawing.Size(57, 44)
        Me.bt_SelTutto.TabIndex = 117
        Me.bt_SelTutto.Tag = "2"
        Me.bt_SelTutto.Text = "Selez. Tutto"
        Me.bt_SelTutto.UseVisualStyleBackColor = False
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
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Bisque
        Me.Button1.Enabled = False
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.Button1.FlatAppearance.BorderSize = 2
        Me.Button1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(-9, 41)
        Me.Button1.Margin = New System.Windows.Forms.Padding(0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(57, 105)
        Me.Button1.TabIndex = 125
        Me.Button1.Tag = "2"
        Me.Button1.Text = "Seleziona Articolo Corrente"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button1.UseVisualStyleBackColor = False
        '
        'bt_Incolla
        '
        Me.bt_Incolla.BackColor = System.Drawing.Color.Bisque
        Me.bt_Incolla.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.bt_Incolla.FlatAppearance.BorderSize = 0
        Me.bt_Incolla.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.bt_Incolla.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bt_Incolla.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_Incolla.Image = CType(resources.GetObject("bt_Incolla.Image"), System.Drawing.Image)
        Me.bt_Incolla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_Incolla.Location = New System.Drawing.Point(274, 100)
        Me.bt_Incolla.Name = "bt_Incolla"
        Me.bt_Incolla.Size = New System.Drawing.Size(196, 26)
        Me.bt_Incolla.TabIndex = 119
        Me.bt_Incolla.Tag = ""
        Me.bt_Incolla.Text = "Incolla il Blocco Memorizzato"
        Me.bt_Incolla.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bt_Incolla.UseVisualStyleBackColor = False
        '
        'lbTotaleCorpi
        '
        Me.lbTotaleCorpi.AutoSize = True
        Me.lbTotaleCorpi.BackColor = System.Drawing.Color.Bisque
        Me.lbTotaleCorpi.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbTotaleCorpi.Location = New System.Drawing.Point(471, 107)
        Me.lbTotaleCorpi.Name = "lbTotaleCorpi"
        Me.lbTotaleCorpi.Size = New System.Drawing.Size(82, 13)
        Me.lbTotaleCorpi.TabIndex = 161
        Me.lbTotaleCorpi.Text = "lbTotaleCorpi"
        Me.lbTotaleCorpi.Visible = False
        '
        'ssSalPrecedentiL
        '
        Me.ssSalPrecedentiL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssSalPrecedentiL.IsLink = True
        Me.ssSalPrecedentiL.Name = "ssSalPrecedentiL"
        Me.ssSalPrecedentiL.Size = New System.Drawing.Size(182, 18)
        Me.ssSalPrecedentiL.Text = " VISUALIZZA IMPORTI S.A.L. "
        Me.ssSalPrecedentiL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ssTotale
        '
        Me.ssTotale.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ssTotale.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ssTotale.ForeColor = System.Drawing.Color.White
        Me.ssTotale.Name = "ssTotale"
        Me.ssTotale.Size = New System.Drawing.Size(53, 18)
        Me.ssTotale.Text = "TOTALE"
        Me.ssTotale.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ssTotLordo
        '
        Me.ssTotLordo.BackColor = System.Drawing.Color.Yellow
        Me.ssTotLordo.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.ssTotLordo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ssTotLordo.Name = "ssTotLordo"
        Me.ssTotLordo.Size = New System.Drawing.Size(31, 18)
        Me.ssTotLordo.Text = "0,00"
        '
        'ssTotNettoL
        '
        Me.ssTotNettoL.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ssTotNettoL.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ssTotNettoL.ForeColor = System.Drawing.Color.White
        Me.ssTotNettoL.Name = "ssTotNettoL"
        Me.ssTotNettoL.Size = New System.Drawing.Size(93, 18)
        Me.ssTotNettoL.Text = "TOTALE NETTO"
        '
        'ssTotNetto
        '
        Me.ssTotNetto.BackColor = System.Drawing.Color.Yellow
        Me.ssTotNetto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssTotNetto.Name = "ssTotNetto"
        Me.ssTotNetto.Size = New System.Drawing.Size(32, 18)
        Me.ssTotNetto.Text = "0,00"
        '
        'ssTotRibassoL
        '
        Me.ssTotRibassoL.Name = "ssTotRibassoL"
        Me.ssTotRibassoL.Size = New System.Drawing.Size(45, 18)
        Me.ssTotRibassoL.Text = "Ribasso"
        '
        'ssTotRibasso
        '
        Me.ssTotRibasso.BackColor = System.Drawing.Color.Yellow
        Me.ssTotRibasso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssTotRibasso.Name = "ssTotRibasso"
        Me.ssTotRibasso.Size = New System.Drawing.Size(32, 18)
        Me.ssTotRibasso.Text = "0,00"
        '
        'ReportTotali
        '
        Me.ReportTotali.AutoSize = False
        Me.ReportTotali.BackColor = System.Drawing.SystemColors.Control
        Me.ReportTotali.Dock = System.Windows.Forms.DockStyle.None
        Me.ReportTotali.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReportTotali.GripStyle = System.Windows.Forms.ToolStripGripStyle.Visible
        Me.ReportTotali.ImageScalingSize = New System.Drawing.Size(0, 0)
        Me.ReportTotali.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ssSalPrecedentiL, Me.ssTotale, Me.ssTotLordo, Me.ssTotSicurezzaL, Me.ssTotSicurezza, Me.ssTotManoDoperaL, Me.ssTotManoDopera, Me.ssTotSommanoL, Me.ssTotSommano, Me.ssTotRib, Me.ssTotRibassoL, Me.ssTotRibasso, Me.ssTotNettoL, Me.ssTotNetto})
        Me.ReportTotali.Location = New System.Drawing.Point(125, 1)
        Me.ReportTotali.Name = "ReportTotali"
        Me.ReportTotali.Size = New System.Drawing.Size(1220, 23)
        Me.ReportTotali.SizingGrip = False
        Me.ReportTotali.Stretch = False
        Me.ReportTotali.TabIndex = 143
        '
        'ssTotSicurezzaL
        '
        Me.ssTotSicurezzaL.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ssTotSicurezzaL.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ssTotSicurezzaL.ForeColor = System.Drawing.Color.White
        Me.ssTotSicurezzaL.Name = "ssTotSicurezzaL"
        Me.ssTotSicurezzaL.Size = New System.Drawing.Size(57, 18)
        Me.ssTotSicurezzaL.Text = "Sicurezza"
        '
        'ssTotSicurezza
        '
        Me.ssTotSicurezza.BackColor = System.Drawing.Color.Yellow
        Me.ssTotSicurezza.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssTotSicurezza.Name = "ssTotSicurezza"
        Me.ssTotSicurezza.Size = New System.Drawing.Size(32, 18)
        Me.ssTotSicurezza.Text = "0,00"
        '
        'ssTotManoDoperaL
        '
        Me.ssTotManoDoperaL.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ssTotManoDoperaL.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ssTotManoDoperaL.ForeColor = System.Drawing.Color.White
        Me.ssTotManoDoperaL.Name = "ssTotManoDoperaL"
        Me.ssTotManoDoperaL.Size = New System.Drawing.Size(78, 18)
        Me.ssTotManoDoperaL.Text = "Mano d'Opera"
        '
        'ssTotManoDopera
        '
        Me.ssTotManoDopera.BackColor = System.Drawing.Color.Yellow
        Me.ssTotManoDopera.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssTotManoDopera.Name = "ssTotManoDopera"
        Me.ssTotManoDopera.Size = New System.Drawing.Size(32, 18)
        Me.ssTotManoDopera.Text = "0,00"
        '
        'ssTotSommanoL
        '
        Me.ssTotSommanoL.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ssTotSommanoL.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ssTotSommanoL.ForeColor = System.Drawing.Color.White
        Me.ssTotSommanoL.Name = "ssTotSommanoL"
        Me.ssTotSommanoL.Size = New System.Drawing.Size(114, 18)
        Me.ssTotSommanoL.Text = "TOTALE GENERALE"
        '
        'ssTotSommano
        '
        Me.ssTotSommano.BackColor = System.Drawing.Color.Yellow
        Me.ssTotSommano.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssTotSommano.Name = "ssTotSommano"
        Me.ssTotSommano.Size = New System.Drawing.Size(32, 18)
        Me.ssTotSommano.Text = "0,00"
        '
        'ssTotRib
        '
        Me.ssTotRib.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ssTotRib.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ssTotRib.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssTotRib.ForeColor = System.Drawing.Color.White
        Me.ssTotRib.Name = "ssTotRib"
        Me.ssTotRib.Size = New System.Drawing.Size(58, 18)
        Me.ssTotRib.Text = "RIBASSO"
        '
        'ToolStrip2
        '
        Me.ToolStrip2.AutoSize = False
        Me.ToolStrip2.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsFile, Me.ToolStripSeparator5, Me.ToolStripSeparator6, Me.tsChiudi, Me.ToolStripButton4, Me.ToolStripButton5, Me.CercaStripButton1})
        Me.ToolStrip2.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ToolStrip2.Location = New System.Drawing.Point(480, 248)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.ShowItemToolTips = False
        Me.ToolStrip2.Size = New System.Drawing.Size(234, 21)
        Me.ToolStrip2.TabIndex = 163
        Me.ToolStrip2.Text = "ToolStrip3"
        '
        'TsFile
        '
        Me.TsFile.AutoSize = False
        Me.TsFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TsFile.DoubleClickEnabled = True
        Me.TsFile.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TsFile.Image = CType(resources.GetObject("TsFile.Image"), System.Drawing.Image)
        Me.TsFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsFile.Name = "TsFile"
        Me.TsFile.Size = New System.Drawing.Size(50, 16)
        Me.TsFile.Text = "File"
        Me.TsFile.ToolTipText = "File"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 21)
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 21)
        '
        'tsChiudi
        '
        Me.tsChiudi.AutoSize = False
        Me.tsChiudi.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsChiudi.DoubleClickEnabled = True
        Me.tsChiudi.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tsChiudi.Image = CType(resources.GetObject("tsChiudi.Image"), System.Drawing.Image)
        Me.tsChiudi.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsChiudi.Name = "tsChiudi"
        Me.tsChiudi.Size = New System.Drawing.Size(52, 16)
        Me.tsChiudi.Text = "CHIUDI"
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(23, 18)
        Me.ToolStripButton4.Text = "&Taglia"
        Me.ToolStripButton4.Visible = False
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton5.Image = CType(resources.GetObject("ToolStripButton5.Image"), System.Drawing.Image)
        Me.ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Size = New System.Drawing.Size(23, 18)
        Me.ToolStripButton5.Text = "&Copia"
        Me.ToolStripButton5.Visible = False
        '
        'CercaStripButton1
        '
        Me.CercaStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CercaStripButton1.Image = CType(resources.GetObject("CercaStripButton1.Image"), System.Drawing.Image)
        Me.CercaStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CercaStripButton1.Name = "CercaStripButton1"
        Me.CercaStripButton1.Size = New System.Drawing.Size(23, 18)
        Me.CercaStripButton1.Text = "ToolStripButton1"
        Me.CercaStripButton1.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(1050, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 18)
        Me.Label2.TabIndex = 164
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(1098, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 18)
        Me.Label3.TabIndex = 165
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Yellow
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.lbPercorso)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.btnCartella)
        Me.Panel2.Controls.Add(Me.lbCartella)
        Me.Panel2.Controls.Add(Me.btnChiudi)
        Me.Panel2.Controls.Add(Me.lbComputo)
        Me.Panel2.Location = New System.Drawing.Point(213, 353)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(182, 169)
        Me.Panel2.TabIndex = 166
        '
        'lbPercorso
        '
        Me.lbPercorso.BackColor = System.Drawing.Color.Bisque
        Me.lbPercorso.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbPercorso.Dock = System.Windows.Forms.DockStyle.Top
        Me.lbPercorso.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPercorso.Location = New System.Drawing.Point(0, 50)
        Me.lbPercorso.Name = "lbPercorso"
        Me.lbPercorso.Size = New System.Drawing.Size(180, 18)
        Me.lbPercorso.TabIndex = 148
        Me.lbPercorso.Text = "Percorso:"
        Me.lbPercorso.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Bisque
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(0, 45)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(180, 5)
        Me.Label4.TabIndex = 147
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnCartella
        '
        Me.btnCartella.BackColor = System.Drawing.Color.Bisque
        Me.btnCartella.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCartella.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnCartella.Font = New System.Drawing.Font("Consolas", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCartella.Location = New System.Drawing.Point(0, 111)
        Me.btnCartella.Name = "btnCartella"
        Me.btnCartella.Size = New System.Drawing.Size(180, 56)
        Me.btnCartella.TabIndex = 146
        Me.btnCartella.Text = "Cartella di Lavoro" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "aaaaaaaaaaaaaaaaa" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "aaaaaaaaaaaaaaaaaaa"
        Me.btnCartella.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbCartella
        '
        Me.lbCartella.BackColor = System.Drawing.Color.Yellow
        Me.lbCartella.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbCartella.Dock = System.Windows.Forms.DockStyle.Top
        Me.lbCartella.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCartella.Location = New System.Drawing.Point(0, 26)
        Me.lbCartella.Name = "lbCartella"
        Me.lbCartella.Size = New System.Drawing.Size(180, 19)
        Me.lbCartella.TabIndex = 145
        Me.lbCartella.Text = "Cartella di Lavoro:"
        Me.lbCartella.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnChiudi
        '
        Me.btnChiudi.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnChiudi.BackColor = System.Drawing.Color.Bisque
        Me.btnChiudi.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.ControlDark
        Me.btnChiudi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnChiudi.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChiudi.Location = New System.Drawing.Point(91, 0)
        Me.btnChiudi.Name = "btnChiudi"
        Me.btnChiudi.Size = New System.Drawing.Size(90, 26)
        Me.btnChiudi.TabIndex = 2
        Me.btnChiudi.Text = "C H I U D I"
        Me.btnChiudi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChiudi.UseVisualStyleBackColor = False
        '
        'lbComputo
        '
        Me.lbComputo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbComputo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lbComputo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbComputo.Location = New System.Drawing.Point(0, 0)
        Me.lbComputo.Name = "lbComputo"
        Me.lbComputo.Size = New System.Drawing.Size(180, 26)
        Me.lbComputo.TabIndex = 0
        Me.lbComputo.Text = "Label4"
        Me.lbComputo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'gSal
        '
        Me.gSal.AllowDrop = True
        Me.gSal.AllowUserToAddRows = False
        Me.gSal.AllowUserToDeleteRows = False
        Me.gSal.AllowUserToResizeColumns = False
        Me.gSal.AllowUserToResizeRows = False
        Me.gSal.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gSal.BackgroundColor = System.Drawing.Color.White
        Me.gSal.ColumnHeadersHeight = 20
        Me.gSal.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.gSal.EnableHeadersVisualStyles = False
        Me.gSal.Location = New System.Drawing.Point(578, 106)
        Me.gSal.MultiSelect = False
        Me.gSal.Name = "gSal"
        Me.gSal.ReadOnly = True
        Me.gSal.RowHeadersVisible = False
        Me.gSal.RowTemplate.Height = 18
        Me.gSal.RowTemplate.ReadOnly = True
        Me.gSal.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.gSal.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gSal.Size = New System.Drawing.Size(113, 106)
        Me.gSal.TabIndex = 167
        Me.gSal.Visible = False
        '
        'frmFoglioLavoro
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1276, 575)
        Me.Controls.Add(Me.lbNomeCapitolo)
        Me.Controls.Add(Me.gSal)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ReportTotali)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ReportCapitolo)
        Me.Controls.Add(Me.lbTotaleCorpi)
        Me.Controls.Add(Me.bt_Incolla)
        Me.Controls.Add(Me.pnlVerticale2)
        Me.Controls.Add(Me.pnlIncrementi)
        Me.Controls.Add(Me.pnlVerticale1)
        Me.Controls.Add(Me.lbDelegato)
        Me.Controls.Add(Me.pnlScorrevole)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pnlBlocco)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.picForm)
        Me.Controls.Add(Me.ToolStrip2)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frmFoglioLavoro"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "frmFoglioLavoro"
        Me.ReportArticolo.ResumeLayout(False)
        Me.ReportArticolo.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.GrCapitoli, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBlocco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlScorrevole.ResumeLayout(False)
        Me.pnlScorrevole.PerformLayout()
        CType(Me.FGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBlocco.ResumeLayout(False)
        Me.pnlIncrementi.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlHelp.ResumeLayout(False)
        Me.pnlHelp.PerformLayout()
        Me.RigoIntestazioni.ResumeLayout(False)
        Me.RigoIntestazioni.PerformLayout()
        Me.ReportCapitolo.ResumeLayout(False)
        Me.ReportCapitolo.PerformLayout()
        CType(Me.picForm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlVerticale2.ResumeLayout(False)
        Me.pnlVerticale1.ResumeLayout(False)
        Me.ReportTotali.ResumeLayout(False)
        Me.ReportTotali.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.gSal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
