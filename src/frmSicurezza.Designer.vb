<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSicurezza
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
    'Può essere modificato in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle37 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle38 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle39 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle40 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle41 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle35 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle42 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle43 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle44 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FGrid2 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lbMisuraCorpoRif = New System.Windows.Forms.Label()
        Me.lbLavoriRif = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FGrid1 = New System.Windows.Forms.DataGridView()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbManodopera = New System.Windows.Forms.Label()
        Me.lbSicurezza = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.lbMisuraCorpo = New System.Windows.Forms.Label()
        Me.lbLavori = New System.Windows.Forms.Label()
        Me.lbCorrente = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lbRiferimento = New System.Windows.Forms.Label()
        Me.lbRiferimento0 = New System.Windows.Forms.Label()
        Me.lbUffciale = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.FGrid22 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FGrid12 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.optManodoperaNo = New System.Windows.Forms.RadioButton()
        Me.optManodoperaSi = New System.Windows.Forms.RadioButton()
        CType(Me.FGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.FGrid22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FGrid12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Column6
        '
        DataGridViewCellStyle36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Column6.DefaultCellStyle = DataGridViewCellStyle36
        Me.Column6.HeaderText = "Column6"
        Me.Column6.Name = "Column6"
        '
        'DataGridViewTextBoxColumn1
        '
        DataGridViewCellStyle37.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle37
        Me.DataGridViewTextBoxColumn1.HeaderText = "Column1"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 25
        '
        'FGrid2
        '
        Me.FGrid2.AllowUserToAddRows = False
        Me.FGrid2.AllowUserToResizeColumns = False
        Me.FGrid2.AllowUserToResizeRows = False
        Me.FGrid2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.FGrid2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FGrid2.ColumnHeadersVisible = False
        Me.FGrid2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column6, Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5})
        Me.FGrid2.Location = New System.Drawing.Point(2, 403)
        Me.FGrid2.Name = "FGrid2"
        Me.FGrid2.RowHeadersVisible = False
        DataGridViewCellStyle38.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle38.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle38.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle38.SelectionForeColor = System.Drawing.Color.Black
        Me.FGrid2.RowsDefaultCellStyle = DataGridViewCellStyle38
        Me.FGrid2.RowTemplate.ReadOnly = True
        Me.FGrid2.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.FGrid2.ShowCellToolTips = False
        Me.FGrid2.Size = New System.Drawing.Size(532, 79)
        Me.FGrid2.TabIndex = 94
        '
        'DataGridViewTextBoxColumn4
        '
        DataGridViewCellStyle39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle39
        Me.DataGridViewTextBoxColumn4.HeaderText = "Column4"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Width = 270
        '
        'DataGridViewTextBoxColumn5
        '
        DataGridViewCellStyle40.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle40.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle40
        Me.DataGridViewTextBoxColumn5.HeaderText = "Column5"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        '
        'Column5
        '
        DataGridViewCellStyle41.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column5.DefaultCellStyle = DataGridViewCellStyle41
        Me.Column5.HeaderText = "Column5"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        '
        'lbMisuraCorpoRif
        '
        Me.lbMisuraCorpoRif.BackColor = System.Drawing.SystemColors.Control
        Me.lbMisuraCorpoRif.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbMisuraCorpoRif.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbMisuraCorpoRif.ForeColor = System.Drawing.Color.Black
        Me.lbMisuraCorpoRif.Location = New System.Drawing.Point(538, 170)
        Me.lbMisuraCorpoRif.Name = "lbMisuraCorpoRif"
        Me.lbMisuraCorpoRif.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbMisuraCorpoRif.Size = New System.Drawing.Size(268, 17)
        Me.lbMisuraCorpoRif.TabIndex = 57
        Me.lbMisuraCorpoRif.Text = "Importo Lavori = €"
        Me.lbMisuraCorpoRif.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbMisuraCorpoRif.Visible = False
        '
        'lbLavoriRif
        '
        Me.lbLavoriRif.BackColor = System.Drawing.SystemColors.Control
        Me.lbLavoriRif.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbLavoriRif.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbLavoriRif.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbLavoriRif.ForeColor = System.Drawing.Color.Black
        Me.lbLavoriRif.Location = New System.Drawing.Point(533, 150)
        Me.lbLavoriRif.Name = "lbLavoriRif"
        Me.lbLavoriRif.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbLavoriRif.Size = New System.Drawing.Size(277, 46)
        Me.lbLavoriRif.TabIndex = 56
        Me.lbLavoriRif.Text = "Importo Lavori = €"
        Me.lbLavoriRif.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lbLavoriRif.Visible = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Yellow
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(533, 65)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(278, 83)
        Me.Label5.TabIndex = 40
        Me.Label5.Text = "Importi relativi al Progetto Ufficiale"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label5.Visible = False
        '
        'Column4
        '
        Me.Column4.HeaderText = "Column4"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Width = 270
        '
        'Column2
        '
        Me.Column2.HeaderText = "Column2"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 25
        '
        'Column1
        '
        Me.Column1.HeaderText = "Column1"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 25
        '
        'FGrid1
        '
        Me.FGrid1.AllowUserToAddRows = False
        Me.FGrid1.AllowUserToDeleteRows = False
        Me.FGrid1.AllowUserToResizeColumns = False
        Me.FGrid1.AllowUserToResizeRows = False
        Me.FGrid1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.FGrid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FGrid1.ColumnHeadersVisible = False
        Me.FGrid1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column4, Me.Column5})
        Me.FGrid1.Location = New System.Drawing.Point(2, 229)
        Me.FGrid1.Name = "FGrid1"
        Me.FGrid1.ReadOnly = True
        Me.FGrid1.RowHeadersVisible = False
        DataGridViewCellStyle42.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle42.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle42.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle42.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle42.SelectionForeColor = System.Drawing.Color.Black
        Me.FGrid1.RowsDefaultCellStyle = DataGridViewCellStyle42
        Me.FGrid1.RowTemplate.ReadOnly = True
        Me.FGrid1.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.FGrid1.ShowCellToolTips = False
        Me.FGrid1.Size = New System.Drawing.Size(532, 143)
        Me.FGrid1.TabIndex = 93
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Yellow
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(2, 65)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(533, 83)
        Me.Label2.TabIndex = 87
        Me.Label2.Text = "Fare clic nella colonna gialla per selezionare l'opzione da adottare." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Importi = 0" & _
            " o Valori NULLI sono possibili solo con l'opzione ""Importo Libero"""
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbManodopera
        '
        Me.lbManodopera.BackColor = System.Drawing.Color.Bisque
        Me.lbManodopera.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbManodopera.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbManodopera.ForeColor = System.Drawing.Color.Black
        Me.lbManodopera.Location = New System.Drawing.Point(2, 372)
        Me.lbManodopera.Name = "lbManodopera"
        Me.lbManodopera.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbManodopera.Size = New System.Drawing.Size(532, 31)
        Me.lbManodopera.TabIndex = 88
        Me.lbManodopera.Text = "Opzioni MANO d'OPERA"
        Me.lbManodopera.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbSicurezza
        '
        Me.lbSicurezza.BackColor = System.Drawing.Color.Bisque
        Me.lbSicurezza.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbSicurezza.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbSicurezza.ForeColor = System.Drawing.Color.Black
        Me.lbSicurezza.Location = New System.Drawing.Point(2, 198)
        Me.lbSicurezza.Name = "lbSicurezza"
        Me.lbSicurezza.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbSicurezza.Size = New System.Drawing.Size(532, 31)
        Me.lbSicurezza.TabIndex = 89
        Me.lbSicurezza.Text = "Opzioni SICUREZZA"
        Me.lbSicurezza.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Button2)
        Me.Panel2.Controls.Add(Me.Button1)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.RadioButton2)
        Me.Panel2.Controls.Add(Me.RadioButton1)
        Me.Panel2.Location = New System.Drawing.Point(2, 490)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(298, 101)
        Me.Panel2.TabIndex = 96
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(147, 74)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(150, 26)
        Me.Button2.TabIndex = 43
        Me.Button2.Text = "Stampa Mano d'Opera"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(-1, 74)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(148, 26)
        Me.Button1.TabIndex = 42
        Me.Button1.Text = "Stampa Sicurezza"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Bisque
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(296, 24)
        Me.Label1.TabIndex = 41
        Me.Label1.Text = "STAMPA DOCUMENTO INCIDENZE"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton2.Location = New System.Drawing.Point(89, 49)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(155, 17)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Per i soli Corpi d'Opera"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton1.Location = New System.Drawing.Point(89, 30)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(145, 17)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Per TUTTI gli Articoli"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'lbMisuraCorpo
        '
        Me.lbMisuraCorpo.BackColor = System.Drawing.SystemColors.Control
        Me.lbMisuraCorpo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbMisuraCorpo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbMisuraCorpo.ForeColor = System.Drawing.Color.Black
        Me.lbMisuraCorpo.Location = New System.Drawing.Point(3, 172)
        Me.lbMisuraCorpo.Name = "lbMisuraCorpo"
        Me.lbMisuraCorpo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbMisuraCorpo.Size = New System.Drawing.Size(337, 16)
        Me.lbMisuraCorpo.TabIndex = 100
        Me.lbMisuraCorpo.Text = "Importo Lavori = €"
        Me.lbMisuraCorpo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbLavori
        '
        Me.lbLavori.BackColor = System.Drawing.SystemColors.Control
        Me.lbLavori.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbLavori.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbLavori.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbLavori.ForeColor = System.Drawing.Color.Black
        Me.lbLavori.Location = New System.Drawing.Point(2, 150)
        Me.lbLavori.Name = "lbLavori"
        Me.lbLavori.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbLavori.Size = New System.Drawing.Size(532, 46)
        Me.lbLavori.TabIndex = 99
        Me.lbLavori.Text = "Importo Lavori = €"
        '
        'lbCorrente
        '
        Me.lbCorrente.AutoSize = True
        Me.lbCorrente.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCorrente.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbCorrente.Location = New System.Drawing.Point(216, 30)
        Me.lbCorrente.Name = "lbCorrente"
        Me.lbCorrente.Size = New System.Drawing.Size(83, 16)
        Me.lbCorrente.TabIndex = 104
        Me.lbCorrente.Text = "Progetto01"
        Me.lbCorrente.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(4, 27)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(124, 19)
        Me.Label9.TabIndex = 103
        Me.Label9.Text = "Computo Corrente"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbRiferimento
        '
        Me.lbRiferimento.AutoSize = True
        Me.lbRiferimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbRiferimento.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbRiferimento.Location = New System.Drawing.Point(448, 30)
        Me.lbRiferimento.Name = "lbRiferimento"
        Me.lbRiferimento.Size = New System.Drawing.Size(83, 16)
        Me.lbRiferimento.TabIndex = 106
        Me.lbRiferimento.Text = "Progetto01"
        Me.lbRiferimento.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbRiferimento.Visible = False
        '
        'lbRiferimento0
        '
        Me.lbRiferimento0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbRiferimento0.Location = New System.Drawing.Point(304, 27)
        Me.lbRiferimento0.Name = "lbRiferimento0"
        Me.lbRiferimento0.Size = New System.Drawing.Size(140, 19)
        Me.lbRiferimento0.TabIndex = 105
        Me.lbRiferimento0.Text = "Computo di Riferimento"
        Me.lbRiferimento0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbRiferimento0.Visible = False
        '
        'lbUffciale
        '
        Me.lbUffciale.AutoSize = True
        Me.lbUffciale.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbUffciale.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbUffciale.Location = New System.Drawing.Point(216, 8)
        Me.lbUffciale.Name = "lbUffciale"
        Me.lbUffciale.Size = New System.Drawing.Size(83, 16)
        Me.lbUffciale.TabIndex = 110
        Me.lbUffciale.Text = "Progetto01"
        Me.lbUffciale.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(4, 6)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(124, 18)
        Me.Label13.TabIndex = 109
        Me.Label13.Text = "Progetto Ufficiale"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FGrid22
        '
        Me.FGrid22.AllowUserToAddRows = False
        Me.FGrid22.AllowUserToResizeColumns = False
        Me.FGrid22.AllowUserToResizeRows = False
        Me.FGrid22.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.FGrid22.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FGrid22.ColumnHeadersVisible = False
        Me.FGrid22.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn7})
        Me.FGrid22.Location = New System.Drawing.Point(533, 403)
        Me.FGrid22.Name = "FGrid22"
        Me.FGrid22.RowHeadersVisible = False
        DataGridViewCellStyle43.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle43.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle43.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle43.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle43.SelectionForeColor = System.Drawing.Color.Black
        Me.FGrid22.RowsDefaultCellStyle = DataGridViewCellStyle43
        Me.FGrid22.RowTemplate.ReadOnly = True
        Me.FGrid22.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.FGrid22.ShowCellToolTips = False
        Me.FGrid22.Size = New System.Drawing.Size(277, 79)
        Me.FGrid22.TabIndex = 112
        Me.FGrid22.Visible = False
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridViewTextBoxColumn7.DefaultCellStyle = DataGridViewCellStyle34
        Me.DataGridViewTextBoxColumn7.HeaderText = "Column5"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        '
        'FGrid12
        '
        Me.FGrid12.AllowUserToAddRows = False
        Me.FGrid12.AllowUserToDeleteRows = False
        Me.FGrid12.AllowUserToResizeColumns = False
        Me.FGrid12.AllowUserToResizeRows = False
        Me.FGrid12.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.FGrid12.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FGrid12.ColumnHeadersVisible = False
        Me.FGrid12.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn11})
        Me.FGrid12.Location = New System.Drawing.Point(533, 229)
        Me.FGrid12.Name = "FGrid12"
        Me.FGrid12.ReadOnly = True
        Me.FGrid12.RowHeadersVisible = False
        DataGridViewCellStyle35.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle35.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle35.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle35.SelectionForeColor = System.Drawing.Color.Black
        Me.FGrid12.RowsDefaultCellStyle = DataGridViewCellStyle35
        Me.FGrid12.RowTemplate.ReadOnly = True
        Me.FGrid12.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.FGrid12.ShowCellToolTips = False
        Me.FGrid12.Size = New System.Drawing.Size(277, 143)
        Me.FGrid12.TabIndex = 111
        Me.FGrid12.Visible = False
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle44.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn11.DefaultCellStyle = DataGridViewCellStyle44
        Me.DataGridViewTextBoxColumn11.HeaderText = "Column5"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Bisque
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(319, 369)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(104, 19)
        Me.Label4.TabIndex = 114
        Me.Label4.Text = "Soggetta a Ribasso"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'optManodoperaNo
        '
        Me.optManodoperaNo.BackColor = System.Drawing.Color.Bisque
        Me.optManodoperaNo.Checked = True
        Me.optManodoperaNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optManodoperaNo.ForeColor = System.Drawing.Color.Black
        Me.optManodoperaNo.Location = New System.Drawing.Point(332, 386)
        Me.optManodoperaNo.Name = "optManodoperaNo"
        Me.optManodoperaNo.Size = New System.Drawing.Size(44, 18)
        Me.optManodoperaNo.TabIndex = 115
        Me.optManodoperaNo.TabStop = True
        Me.optManodoperaNo.Text = "NO"
        Me.optManodoperaNo.UseVisualStyleBackColor = False
        '
        'optManodoperaSi
        '
        Me.optManodoperaSi.BackColor = System.Drawing.Color.Bisque
        Me.optManodoperaSi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optManodoperaSi.ForeColor = System.Drawing.Color.Black
        Me.optManodoperaSi.Location = New System.Drawing.Point(379, 386)
        Me.optManodoperaSi.Name = "optManodoperaSi"
        Me.optManodoperaSi.Size = New System.Drawing.Size(44, 18)
        Me.optManodoperaSi.TabIndex = 116
        Me.optManodoperaSi.Text = "SI"
        Me.optManodoperaSi.UseVisualStyleBackColor = False
        '
        'frmSicurezza
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(831, 617)
        Me.Controls.Add(Me.FGrid2)
        Me.Controls.Add(Me.FGrid1)
        Me.Controls.Add(Me.optManodoperaSi)
        Me.Controls.Add(Me.optManodoperaNo)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lbUffciale)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lbMisuraCorpoRif)
        Me.Controls.Add(Me.lbLavoriRif)
        Me.Controls.Add(Me.lbRiferimento)
        Me.Controls.Add(Me.lbRiferimento0)
        Me.Controls.Add(Me.lbCorrente)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.lbMisuraCorpo)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.lbManodopera)
        Me.Controls.Add(Me.lbSicurezza)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lbLavori)
        Me.Controls.Add(Me.FGrid22)
        Me.Controls.Add(Me.FGrid12)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSicurezza"
        Me.ShowInTaskbar = False
        Me.Text = "frmOneriSicurezza"
        CType(Me.FGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.FGrid22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FGrid12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FGrid2 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents lbMisuraCorpoRif As System.Windows.Forms.Label
    Public WithEvents lbLavoriRif As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FGrid1 As System.Windows.Forms.DataGridView
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents lbManodopera As System.Windows.Forms.Label
    Public WithEvents lbSicurezza As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents lbMisuraCorpo As System.Windows.Forms.Label
    Public WithEvents lbLavori As System.Windows.Forms.Label
    Friend WithEvents lbCorrente As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lbRiferimento As System.Windows.Forms.Label
    Friend WithEvents lbRiferimento0 As System.Windows.Forms.Label
    Friend WithEvents lbUffciale As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents FGrid22 As System.Windows.Forms.DataGridView
    Friend WithEvents FGrid12 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents optManodoperaNo As System.Windows.Forms.RadioButton
    Friend WithEvents optManodoperaSi As System.Windows.Forms.RadioButton
End Class
