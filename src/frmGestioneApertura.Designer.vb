<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGestioneApertura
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
    'Non modificarla con l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGestioneApertura))
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lbNuovoComputo = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lbCartellaCopia = New System.Windows.Forms.Label()
        Me.lbNome = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnAnnulla = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lbEtichetta = New System.Windows.Forms.Label()
        Me.btnCompRif = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnConverti = New System.Windows.Forms.Button()
        Me.FGrid2 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FGrid3 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.pnlConfronto = New System.Windows.Forms.Panel()
        Me.btnRaffronto = New System.Windows.Forms.Button()
        Me.lbVariante = New System.Windows.Forms.Label()
        Me.txtVariante = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lbProgetto = New System.Windows.Forms.Label()
        Me.txtProgetto = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.FGrid1 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lbRibasso = New System.Windows.Forms.Label()
        Me.pnlCreaNuovo = New System.Windows.Forms.Panel()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.chCopia = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnCopia = New System.Windows.Forms.Button()
        Me.lbCopiaCartella = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lbCartella = New System.Windows.Forms.Label()
        Me.btnCartella = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnCrea = New System.Windows.Forms.Button()
        Me.txtLavoro = New System.Windows.Forms.TextBox()
        Me.lbIndirizzo = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdInstallaCodice = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lbCartellaLavoro = New System.Windows.Forms.Label()
        Me.lb01Cartella = New System.Windows.Forms.Label()
        Me.lb02Cartella = New System.Windows.Forms.Label()
        Me.lbAutorizzazione = New System.Windows.Forms.Label()
        Me.Panel2.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.FGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FGrid3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlConfronto.SuspendLayout()
        CType(Me.FGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCreaNuovo.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Panel6)
        Me.Panel2.Controls.Add(Me.btnCompRif)
        Me.Panel2.Controls.Add(Me.Panel4)
        Me.Panel2.Controls.Add(Me.pnlCreaNuovo)
        Me.Panel2.Controls.Add(Me.lbIndirizzo)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Panel2.Location = New System.Drawing.Point(282, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(951, 794)
        Me.Panel2.TabIndex = 0
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.Label16)
        Me.Panel6.Controls.Add(Me.lbNuovoComputo)
        Me.Panel6.Controls.Add(Me.Label13)
        Me.Panel6.Controls.Add(Me.lbCartellaCopia)
        Me.Panel6.Controls.Add(Me.lbNome)
        Me.Panel6.Controls.Add(Me.Label5)
        Me.Panel6.Controls.Add(Me.btnAnnulla)
        Me.Panel6.Controls.Add(Me.btnOK)
        Me.Panel6.Controls.Add(Me.lbEtichetta)
        Me.Panel6.Location = New System.Drawing.Point(0, 591)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(682, 170)
        Me.Panel6.TabIndex = 122
        Me.Panel6.Visible = False
        '
        'Label16
        '
        Me.Label16.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.White
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(5, 71)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(133, 16)
        Me.Label16.TabIndex = 53
        Me.Label16.Text = "con il contenuto di"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbNuovoComputo
        '
        Me.lbNuovoComputo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbNuovoComputo.BackColor = System.Drawing.Color.Red
        Me.lbNuovoComputo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbNuovoComputo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbNuovoComputo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNuovoComputo.ForeColor = System.Drawing.Color.Yellow
        Me.lbNuovoComputo.Location = New System.Drawing.Point(144, 20)
        Me.lbNuovoComputo.Name = "lbNuovoComputo"
        Me.lbNuovoComputo.Size = New System.Drawing.Size(89, 22)
        Me.lbNuovoComputo.TabIndex = 52
        Me.lbNuovoComputo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.White
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(20, 22)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(118, 16)
        Me.Label13.TabIndex = 51
        Me.Label13.Text = "Crea il Computo"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbCartellaCopia
        '
        Me.lbCartellaCopia.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbCartellaCopia.BackColor = System.Drawing.Color.Yellow
        Me.lbCartellaCopia.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbCartellaCopia.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbCartellaCopia.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCartellaCopia.ForeColor = System.Drawing.Color.Black
        Me.lbCartellaCopia.Location = New System.Drawing.Point(6, 121)
        Me.lbCartellaCopia.Name = "lbCartellaCopia"
        Me.lbCartellaCopia.Size = New System.Drawing.Size(670, 22)
        Me.lbCartellaCopia.TabIndex = 50
        Me.lbCartellaCopia.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbNome
        '
        Me.lbNome.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbNome.BackColor = System.Drawing.Color.Yellow
        Me.lbNome.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbNome.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbNome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNome.ForeColor = System.Drawing.Color.Black
        Me.lbNome.Location = New System.Drawing.Point(144, 67)
        Me.lbNome.Name = "lbNome"
        Me.lbNome.Size = New System.Drawing.Size(89, 22)
        Me.lbNome.TabIndex = 49
        Me.lbNome.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(6, 94)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(227, 21)
        Me.Label5.TabIndex = 48
        Me.Label5.Text = "relativo alla cartella di Lavoro"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnAnnulla
        '
        Me.btnAnnulla.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAnnulla.BackColor = System.Drawing.SystemColors.Control
        Me.btnAnnulla.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAnnulla.FlatAppearance.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnAnnulla.FlatAppearance.BorderSize = 2
        Me.btnAnnulla.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAnnulla.ForeColor = System.Drawing.Color.Black
        Me.btnAnnulla.Location = New System.Drawing.Point(607, 20)
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.Size = New System.Drawing.Size(69, 24)
        Me.btnAnnulla.TabIndex = 46
        Me.btnAnnulla.TabStop = False
        Me.btnAnnulla.Text = "Annulla"
        Me.btnAnnulla.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOK.FlatAppearance.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnOK.FlatAppearance.BorderSize = 2
        Me.btnOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.ForeColor = System.Drawing.Color.Black
        Me.btnOK.Location = New System.Drawing.Point(537, 20)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(69, 24)
        Me.btnOK.TabIndex = 45
        Me.btnOK.TabStop = False
        Me.btnOK.Text = "O.K."
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'lbEtichetta
        '
        Me.lbEtichetta.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbEtichetta.BackColor = System.Drawing.Color.Yellow
        Me.lbEtichetta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbEtichetta.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbEtichetta.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEtichetta.ForeColor = System.Drawing.Color.Black
        Me.lbEtichetta.Location = New System.Drawing.Point(237, 67)
        Me.lbEtichetta.Name = "lbEtichetta"
        Me.lbEtichetta.Size = New System.Drawing.Size(439, 48)
        Me.lbEtichetta.TabIndex = 44
        Me.lbEtichetta.Text = "Fare CLIC sul computo di cui si vuole copiare il contenuto." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Sono accettati anche Computi app" & _
    "artenenti ad altre Cartelle di Lavoro."
        Me.lbEtichetta.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnCompRif
        '
        Me.btnCompRif.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCompRif.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCompRif.Location = New System.Drawing.Point(680, 3)
        Me.btnCompRif.Name = "btnCompRif"
        Me.btnCompRif.Size = New System.Drawing.Size(266, 21)
        Me.btnCompRif.TabIndex = 121
        Me.btnCompRif.Text = "Progetto Ufficiale - Computi di Riferimento"
        Me.btnCompRif.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Panel5)
        Me.Panel4.Controls.Add(Me.FGrid2)
        Me.Panel4.Controls.Add(Me.FGrid3)
        Me.Panel4.Controls.Add(Me.RadioButton2)
        Me.Panel4.Controls.Add(Me.RadioButton1)
        Me.Panel4.Controls.Add(Me.pnlConfronto)
        Me.Panel4.Controls.Add(Me.FGrid1)
        Me.Panel4.Controls.Add(Me.lbRibasso)
        Me.Panel4.Location = New System.Drawing.Point(-1, 44)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(932, 359)
        Me.Panel4.TabIndex = 120
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Yellow
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.Label3)
        Me.Panel5.Controls.Add(Me.btnConverti)
        Me.Panel5.Location = New System.Drawing.Point(90, 305)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(743, 51)
        Me.Panel5.TabIndex = 122
        Me.Panel5.Visible = False
        '
        'Label3
        '
        Me.Label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(7, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(506, 35)
        Me.Label3.TabIndex = 123
        Me.Label3.Text = " Cartella Formato CompWord Vecchia Versione." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " I computi in essa contenuti saranno disponi" & _
    "bili solo se convertiti nel Nuovo Formato."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnConverti
        '
        Me.btnConverti.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnConverti.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnConverti.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConverti.Location = New System.Drawing.Point(530, -1)
        Me.btnConverti.Name = "btnConverti"
        Me.btnConverti.Size = New System.Drawing.Size(212, 51)
        Me.btnConverti.TabIndex = 122
        Me.btnConverti.Text = "Copia come Cartella ""_Cwd24""" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "e" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Converti i Fil" & _
    "es nel Nuovo formato"
        Me.btnConverti.UseVisualStyleBackColor = True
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
        Me.FGrid2.BackgroundColor = System.Drawing.Color.White
        Me.FGrid2.ColumnHeadersHeight = 30
        Me.FGrid2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FGrid2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn5})
        Me.FGrid2.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnF2
        Me.FGrid2.EnableHeadersVisualStyles = False
        Me.FGrid2.GridColor = System.Drawing.SystemColors.Control
        Me.FGrid2.Location = New System.Drawing.Point(421, 183)
        Me.FGrid2.MultiSelect = False
        Me.FGrid2.Name = "FGrid2"
        Me.FGrid2.RowHeadersVisible = False
        Me.FGrid2.RowTemplate.Height = 18
        Me.FGrid2.RowTemplate.ReadOnly = True
        Me.FGrid2.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FGrid2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FGrid2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FGrid2.ShowCellToolTips = False
        Me.FGrid2.Size = New System.Drawing.Size(259, 79)
        Me.FGrid2.TabIndex = 126
        Me.FGrid2.Visible = False
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewTextBoxColumn5.HeaderText = "Salva come"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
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
        Me.FGrid3.BackgroundColor = System.Drawing.Color.White
        Me.FGrid3.ColumnHeadersHeight = 30
        Me.FGrid3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FGrid3.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn3})
        Me.FGrid3.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnF2
        Me.FGrid3.EnableHeadersVisualStyles = False
        Me.FGrid3.GridColor = System.Drawing.SystemColors.Control
        Me.FGrid3.Location = New System.Drawing.Point(586, 183)
        Me.FGrid3.MultiSelect = False
        Me.FGrid3.Name = "FGrid3"
        Me.FGrid3.RowHeadersVisible = False
        Me.FGrid3.RowTemplate.Height = 18
        Me.FGrid3.RowTemplate.ReadOnly = True
        Me.FGrid3.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FGrid3.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FGrid3.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FGrid3.ShowCellToolTips = False
        Me.FGrid3.Size = New System.Drawing.Size(243, 79)
        Me.FGrid3.TabIndex = 125
        Me.FGrid3.Visible = False
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewTextBoxColumn3.HeaderText = "File Pwe o XPwe presenti nella cartella selezionata"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        '
        'RadioButton2
        '
        Me.RadioButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton2.Location = New System.Drawing.Point(419, 154)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(418, 21)
        Me.RadioButton2.TabIndex = 124
        Me.RadioButton2.Text = "Visualizza i Files Pwe e XPwe della cartella selezionata"
        Me.RadioButton2.UseVisualStyleBackColor = True
        Me.RadioButton2.Visible = False
        '
        'RadioButton1
        '
        Me.RadioButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton1.Location = New System.Drawing.Point(419, 96)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(327, 21)
        Me.RadioButton1.TabIndex = 123
        Me.RadioButton1.Text = "Visualizza  i Computi della cartella_Cwd selezionata"
        Me.RadioButton1.UseVisualStyleBackColor = True
        Me.RadioButton1.Visible = False
        '
        'pnlConfronto
        '
        Me.pnlConfronto.Controls.Add(Me.btnRaffronto)
        Me.pnlConfronto.Controls.Add(Me.lbVariante)
        Me.pnlConfronto.Controls.Add(Me.txtVariante)
        Me.pnlConfronto.Controls.Add(Me.Label8)
        Me.pnlConfronto.Controls.Add(Me.lbProgetto)
        Me.pnlConfronto.Controls.Add(Me.txtProgetto)
        Me.pnlConfronto.Controls.Add(Me.Label2)
        Me.pnlConfronto.Controls.Add(Me.Label9)
        Me.pnlConfronto.Controls.Add(Me.Label10)
        Me.pnlConfronto.Location = New System.Drawing.Point(5, 55)
        Me.pnlConfronto.Name = "pnlConfronto"
        Me.pnlConfronto.Size = New System.Drawing.Size(404, 239)
        Me.pnlConfronto.TabIndex = 118
        Me.pnlConfronto.Visible = False
        '
        'btnRaffronto
        '
        Me.btnRaffronto.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRaffronto.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnRaffronto.BackColor = System.Drawing.Color.Cyan
        Me.btnRaffronto.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRaffronto.FlatAppearance.BorderSize = 3
        Me.btnRaffronto.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRaffronto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRaffronto.Location = New System.Drawing.Point(2, 209)
        Me.btnRaffronto.Name = "btnRaffronto"
        Me.btnRaffronto.Size = New System.Drawing.Size(402, 28)
        Me.btnRaffronto.TabIndex = 104
        Me.btnRaffronto.Text = " Esegui il Raffronto"
        Me.btnRaffronto.UseVisualStyleBackColor = False
        '
        'lbVariante
        '
        Me.lbVariante.AllowDrop = True
        Me.lbVariante.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbVariante.BackColor = System.Drawing.Color.Yellow
        Me.lbVariante.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbVariante.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbVariante.ForeColor = System.Drawing.Color.Black
        Me.lbVariante.Location = New System.Drawing.Point(4, 177)
        Me.lbVariante.Name = "lbVariante"
        Me.lbVariante.Size = New System.Drawing.Size(397, 19)
        Me.lbVariante.TabIndex = 5
        Me.lbVariante.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtVariante
        '
        Me.txtVariante.AllowDrop = True
        Me.txtVariante.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVariante.BackColor = System.Drawing.Color.White
        Me.txtVariante.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVariante.ForeColor = System.Drawing.Color.Black
        Me.txtVariante.Location = New System.Drawing.Point(4, 155)
        Me.txtVariante.Name = "txtVariante"
        Me.txtVariante.Size = New System.Drawing.Size(397, 23)
        Me.txtVariante.TabIndex = 4
        Me.txtVariante.Text = "Variante"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(4, 141)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(380, 13)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "Digitare sotto il Nome del 2° Computo da confrontare (Progetto, Variante o altro)"
        '
        'lbProgetto
        '
        Me.lbProgetto.AllowDrop = True
        Me.lbProgetto.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbProgetto.BackColor = System.Drawing.Color.Yellow
        Me.lbProgetto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbProgetto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbProgetto.ForeColor = System.Drawing.Color.Black
        Me.lbProgetto.Location = New System.Drawing.Point(4, 120)
        Me.lbProgetto.Name = "lbProgetto"
        Me.lbProgetto.Size = New System.Drawing.Size(397, 19)
        Me.lbProgetto.TabIndex = 2
        Me.lbProgetto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtProgetto
        '
        Me.txtProgetto.AllowDrop = True
        Me.txtProgetto.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtProgetto.BackColor = System.Drawing.Color.White
        Me.txtProgetto.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProgetto.ForeColor = System.Drawing.Color.Black
        Me.txtProgetto.Location = New System.Drawing.Point(4, 98)
        Me.txtProgetto.Name = "txtProgetto"
        Me.txtProgetto.Size = New System.Drawing.Size(397, 23)
        Me.txtProgetto.TabIndex = 1
        Me.txtProgetto.Text = "Progetto"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 84)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(380, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Digitare sotto il Nome del 1° Computo da confrontare (Progetto, Variante o altro)"
        '
        'Label9
        '
        Me.Label9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Location = New System.Drawing.Point(3, 40)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(400, 28)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "Selezionare e Trascinare in una delle due etichette gialle i computi da confronta" & _
    "re." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ripetere l'operazione per sostituire elementi già inseriti."
        '
        'Label10
        '
        Me.Label10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(0, -1)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(404, 21)
        Me.Label10.TabIndex = 105
        Me.Label10.Text = "Procedura per l'assegnazione dei Computi da sottoporre a Confronto:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.FGrid1.BackgroundColor = System.Drawing.Color.White
        Me.FGrid1.ColumnHeadersHeight = 30
        Me.FGrid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FGrid1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.Column3, Me.Column6, Me.Column4, Me.Column5})
        Me.FGrid1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.FGrid1.EnableHeadersVisualStyles = False
        Me.FGrid1.GridColor = System.Drawing.SystemColors.Control
        Me.FGrid1.Location = New System.Drawing.Point(1, 22)
        Me.FGrid1.MultiSelect = False
        Me.FGrid1.Name = "FGrid1"
        Me.FGrid1.RowHeadersVisible = False
        Me.FGrid1.RowTemplate.Height = 18
        Me.FGrid1.RowTemplate.ReadOnly = True
        Me.FGrid1.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FGrid1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FGrid1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FGrid1.ShowCellToolTips = False
        Me.FGrid1.Size = New System.Drawing.Size(929, 281)
        Me.FGrid1.TabIndex = 92
        '
        'DataGridViewTextBoxColumn1
        '
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Cyan
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewTextBoxColumn1.HeaderText = ""
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 20
        '
        'DataGridViewTextBoxColumn2
        '
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewTextBoxColumn2.HeaderText = "Computi"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 75
        '
        'Column3
        '
        Me.Column3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column3.HeaderText = "Annotazioni (DoppioClick sul nome del Computo per aprirlo)"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        '
        'Column6
        '
        Me.Column6.HeaderText = "Data"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.Width = 70
        '
        'Column4
        '
        Me.Column4.HeaderText = "Importi a Misura"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Width = 87
        '
        'Column5
        '
        Me.Column5.HeaderText = "Importi a Corpo"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Width = 87
        '
        'lbRibasso
        '
        Me.lbRibasso.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbRibasso.BackColor = System.Drawing.Color.Yellow
        Me.lbRibasso.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbRibasso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbRibasso.Location = New System.Drawing.Point(1, 1)
        Me.lbRibasso.Name = "lbRibasso"
        Me.lbRibasso.Size = New System.Drawing.Size(929, 20)
        Me.lbRibasso.TabIndex = 115
        Me.lbRibasso.Text = "Ribasso contrattuale = 10.000%"
        Me.lbRibasso.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlCreaNuovo
        '
        Me.pnlCreaNuovo.Controls.Add(Me.Label15)
        Me.pnlCreaNuovo.Controls.Add(Me.Label14)
        Me.pnlCreaNuovo.Controls.Add(Me.chCopia)
        Me.pnlCreaNuovo.Controls.Add(Me.Label12)
        Me.pnlCreaNuovo.Controls.Add(Me.GroupBox1)
        Me.pnlCreaNuovo.Controls.Add(Me.Label11)
        Me.pnlCreaNuovo.Controls.Add(Me.GroupBox2)
        Me.pnlCreaNuovo.Controls.Add(Me.GroupBox3)
        Me.pnlCreaNuovo.Location = New System.Drawing.Point(0, 415)
        Me.pnlCreaNuovo.Name = "pnlCreaNuovo"
        Me.pnlCreaNuovo.Size = New System.Drawing.Size(682, 170)
        Me.pnlCreaNuovo.TabIndex = 119
        Me.pnlCreaNuovo.Visible = False
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(2, 37)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(63, 15)
        Me.Label15.TabIndex = 124
        Me.Label15.Text = "(eventuale)"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(2, 120)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(63, 34)
        Me.Label14.TabIndex = 123
        Me.Label14.Text = "Passo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "n.3"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chCopia
        '
        Me.chCopia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chCopia.Location = New System.Drawing.Point(72, 9)
        Me.chCopia.Name = "chCopia"
        Me.chCopia.Size = New System.Drawing.Size(118, 46)
        Me.chCopia.TabIndex = 2
        Me.chCopia.Text = "Copiare il contenuto di un altro di Lavoro"
        Me.chCopia.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(2, 62)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(63, 34)
        Me.Label12.TabIndex = 122
        Me.Label12.Text = "Passo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "n.2"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.btnCopia)
        Me.GroupBox1.Controls.Add(Me.lbCopiaCartella)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(195, -4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(481, 57)
        Me.GroupBox1.TabIndex = 118
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Visible = False
        '
        'btnCopia
        '
        Me.btnCopia.AutoSize = True
        Me.btnCopia.Location = New System.Drawing.Point(10, 11)
        Me.btnCopia.Name = "btnCopia"
        Me.btnCopia.Size = New System.Drawing.Size(349, 23)
        Me.btnCopia.TabIndex = 4
        Me.btnCopia.Text = "CLIC QUI per COPIARE il contenuto del lavoro selezionato"
        Me.btnCopia.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCopia.UseVisualStyleBackColor = True
        '
        'lbCopiaCartella
        '
        Me.lbCopiaCartella.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbCopiaCartella.BackColor = System.Drawing.Color.White
        Me.lbCopiaCartella.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbCopiaCartella.Location = New System.Drawing.Point(11, 35)
        Me.lbCopiaCartella.Name = "lbCopiaCartella"
        Me.lbCopiaCartella.Size = New System.Drawing.Size(462, 17)
        Me.lbCopiaCartella.TabIndex = 3
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(2, 10)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(63, 30)
        Me.Label11.TabIndex = 121
        Me.Label11.Text = "Passo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "n.1"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.lbCartella)
        Me.GroupBox2.Controls.Add(Me.btnCartella)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(71, 52)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(605, 56)
        Me.GroupBox2.TabIndex = 119
        Me.GroupBox2.TabStop = False
        '
        'lbCartella
        '
        Me.lbCartella.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbCartella.BackColor = System.Drawing.Color.White
        Me.lbCartella.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbCartella.Location = New System.Drawing.Point(7, 34)
        Me.lbCartella.Name = "lbCartella"
        Me.lbCartella.Size = New System.Drawing.Size(590, 17)
        Me.lbCartella.TabIndex = 5
        '
        'btnCartella
        '
        Me.btnCartella.AutoSize = True
        Me.btnCartella.Location = New System.Drawing.Point(6, 11)
        Me.btnCartella.Name = "btnCartella"
        Me.btnCartella.Size = New System.Drawing.Size(385, 23)
        Me.btnCartella.TabIndex = 4
        Me.btnCartella.Text = "CLIC QUI per CREARE il Nuovo Lavoro nella cartella selezionata"
        Me.btnCartella.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCartella.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.btnCrea)
        Me.GroupBox3.Controls.Add(Me.txtLavoro)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(71, 107)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(605, 54)
        Me.GroupBox3.TabIndex = 120
        Me.GroupBox3.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(4, 10)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(450, 13)
        Me.Label7.TabIndex = 117
        Me.Label7.Text = "Digitare QUI il Nome per il Nuovo Lavoro (al netto del percorso che và assegnato c" & _
    "ome sopra)"
        '
        'btnCrea
        '
        Me.btnCrea.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCrea.BackColor = System.Drawing.Color.GreenYellow
        Me.btnCrea.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCrea.FlatAppearance.BorderSize = 3
        Me.btnCrea.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCrea.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCrea.Location = New System.Drawing.Point(470, 9)
        Me.btnCrea.Name = "btnCrea"
        Me.btnCrea.Size = New System.Drawing.Size(130, 41)
        Me.btnCrea.TabIndex = 114
        Me.btnCrea.Text = "CREA il Nuovo Lavoro"
        Me.btnCrea.UseVisualStyleBackColor = False
        '
        'txtLavoro
        '
        Me.txtLavoro.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtLavoro.BackColor = System.Drawing.Color.Yellow
        Me.txtLavoro.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLavoro.ForeColor = System.Drawing.Color.Navy
        Me.txtLavoro.Location = New System.Drawing.Point(6, 26)
        Me.txtLavoro.Name = "txtLavoro"
        Me.txtLavoro.Size = New System.Drawing.Size(461, 23)
        Me.txtLavoro.TabIndex = 116
        '
        'lbIndirizzo
        '
        Me.lbIndirizzo.BackColor = System.Drawing.Color.White
        Me.lbIndirizzo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIndirizzo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lbIndirizzo.ForeColor = System.Drawing.Color.Black
        Me.lbIndirizzo.Location = New System.Drawing.Point(0, 27)
        Me.lbIndirizzo.Name = "lbIndirizzo"
        Me.lbIndirizzo.Size = New System.Drawing.Size(949, 19)
        Me.lbIndirizzo.TabIndex = 84
        Me.lbIndirizzo.Text = "Indirizzo:"
        Me.lbIndirizzo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Yellow
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(949, 27)
        Me.Label1.TabIndex = 82
        Me.Label1.Text = "Selezionare disco e cartelle per visualizzare i documenti esistenti"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdInstallaCodice
        '
        Me.cmdInstallaCodice.BackColor = System.Drawing.Color.Yellow
        Me.cmdInstallaCodice.CausesValidation = False
        Me.cmdInstallaCodice.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdInstallaCodice.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdInstallaCodice.FlatAppearance.BorderSize = 3
        Me.cmdInstallaCodice.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdInstallaCodice.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdInstallaCodice.ForeColor = System.Drawing.Color.Blue
        Me.cmdInstallaCodice.Location = New System.Drawing.Point(106, 0)
        Me.cmdInstallaCodice.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdInstallaCodice.Name = "cmdInstallaCodice"
        Me.cmdInstallaCodice.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdInstallaCodice.Size = New System.Drawing.Size(90, 42)
        Me.cmdInstallaCodice.TabIndex = 98
        Me.cmdInstallaCodice.Text = "Installa Codice"
        Me.cmdInstallaCodice.UseVisualStyleBackColor = False
        Me.cmdInstallaCodice.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Location = New System.Drawing.Point(3, 281)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(242, 154)
        Me.Panel1.TabIndex = 166
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Silver
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.ImageLocation = ""
        Me.PictureBox1.Location = New System.Drawing.Point(0, 36)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(242, 118)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 93
        Me.PictureBox1.TabStop = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.Controls.Add(Me.lbCartellaLavoro)
        Me.Panel3.Controls.Add(Me.lb01Cartella)
        Me.Panel3.Controls.Add(Me.lb02Cartella)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(242, 36)
        Me.Panel3.TabIndex = 167
        Me.Panel3.Visible = False
        '
        'lbCartellaLavoro
        '
        Me.lbCartellaLavoro.AutoSize = True
        Me.lbCartellaLavoro.BackColor = System.Drawing.Color.Transparent
        Me.lbCartellaLavoro.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbCartellaLavoro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCartellaLavoro.ForeColor = System.Drawing.Color.Blue
        Me.lbCartellaLavoro.Location = New System.Drawing.Point(7, 9)
        Me.lbCartellaLavoro.Name = "lbCartellaLavoro"
        Me.lbCartellaLavoro.Size = New System.Drawing.Size(107, 13)
        Me.lbCartellaLavoro.TabIndex = 202
        Me.lbCartellaLavoro.Text = "Cartella di Lavoro"
        Me.lbCartellaLavoro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lb01Cartella
        '
        Me.lb01Cartella.AutoSize = True
        Me.lb01Cartella.BackColor = System.Drawing.Color.Transparent
        Me.lb01Cartella.Cursor = System.Windows.Forms.Cursors.Default
        Me.lb01Cartella.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb01Cartella.ForeColor = System.Drawing.Color.Black
        Me.lb01Cartella.Location = New System.Drawing.Point(118, 3)
        Me.lb01Cartella.Name = "lb01Cartella"
        Me.lb01Cartella.Size = New System.Drawing.Size(107, 13)
        Me.lb01Cartella.TabIndex = 157
        Me.lb01Cartella.Text = "Cartella di Lavoro"
        Me.lb01Cartella.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lb02Cartella
        '
        Me.lb02Cartella.AutoSize = True
        Me.lb02Cartella.BackColor = System.Drawing.Color.Transparent
        Me.lb02Cartella.Cursor = System.Windows.Forms.Cursors.Default
        Me.lb02Cartella.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb02Cartella.ForeColor = System.Drawing.Color.Black
        Me.lb02Cartella.Location = New System.Drawing.Point(118, 16)
        Me.lb02Cartella.Name = "lb02Cartella"
        Me.lb02Cartella.Size = New System.Drawing.Size(81, 16)
        Me.lb02Cartella.TabIndex = 158
        Me.lb02Cartella.Text = "nomeUtente"
        Me.lb02Cartella.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbAutorizzazione
        '
        Me.lbAutorizzazione.BackColor = System.Drawing.Color.Red
        Me.lbAutorizzazione.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.lbAutorizzazione.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAutorizzazione.ForeColor = System.Drawing.Color.Yellow
        Me.lbAutorizzazione.Location = New System.Drawing.Point(12, 228)
        Me.lbAutorizzazione.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lbAutorizzazione.Name = "lbAutorizzazione"
        Me.lbAutorizzazione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbAutorizzazione.Size = New System.Drawing.Size(200, 30)
        Me.lbAutorizzazione.TabIndex = 167
        Me.lbAutorizzazione.Text = "lbAutorizzazione"
        Me.lbAutorizzazione.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbAutorizzazione.Visible = False
        '
        'frmGestioneApertura
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1319, 795)
        Me.Controls.Add(Me.lbAutorizzazione)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cmdInstallaCodice)
        Me.Controls.Add(Me.Panel2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmGestioneApertura"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.Text = "frmGestioneApertura"
        Me.Panel2.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        CType(Me.FGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FGrid3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlConfronto.ResumeLayout(False)
        Me.pnlConfronto.PerformLayout()
        CType(Me.FGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCreaNuovo.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lbIndirizzo As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents cmdInstallaCodice As System.Windows.Forms.Button
    Friend WithEvents btnCrea As System.Windows.Forms.Button
    Friend WithEvents lbRibasso As System.Windows.Forms.Label
    Friend WithEvents txtLavoro As System.Windows.Forms.TextBox
    Friend WithEvents pnlConfronto As System.Windows.Forms.Panel
    Friend WithEvents lbVariante As System.Windows.Forms.Label
    Friend WithEvents txtVariante As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lbProgetto As System.Windows.Forms.Label
    Friend WithEvents txtProgetto As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnRaffronto As System.Windows.Forms.Button
    Friend WithEvents pnlCreaNuovo As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnCopia As System.Windows.Forms.Button
    Friend WithEvents lbCopiaCartella As System.Windows.Forms.Label
    Friend WithEvents chCopia As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnCartella As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lbCartella As System.Windows.Forms.Label
    Friend WithEvents FGrid1 As System.Windows.Forms.DataGridView
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lbCartellaLavoro As System.Windows.Forms.Label
    Friend WithEvents lb01Cartella As System.Windows.Forms.Label
    Friend WithEvents lb02Cartella As System.Windows.Forms.Label
    Public WithEvents lbAutorizzazione As System.Windows.Forms.Label
    Friend WithEvents btnCompRif As System.Windows.Forms.Button
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents FGrid3 As System.Windows.Forms.DataGridView
    Friend WithEvents FGrid2 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnConverti As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents lbCartellaCopia As System.Windows.Forms.Label
    Friend WithEvents lbNome As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnAnnulla As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lbEtichetta As System.Windows.Forms.Label
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lbNuovoComputo As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
End Class
