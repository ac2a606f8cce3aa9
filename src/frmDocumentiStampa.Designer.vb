<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocumentiStampa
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDocumentiStampa))
        Me.lbNumSal = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.chUltimo = New System.Windows.Forms.CheckBox()
        Me.chFinale = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.optArticoloParziale = New System.Windows.Forms.RadioButton()
        Me.txtRighi1 = New System.Windows.Forms.ComboBox()
        Me.optArticoloTutto = New System.Windows.Forms.RadioButton()
        Me.txtRighi2 = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lbNota = New System.Windows.Forms.Label()
        Me.chOmettiPrezzi = New System.Windows.Forms.CheckBox()
        Me.chOmettiCodice = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lbDataDoc = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chTestata = New System.Windows.Forms.CheckBox()
        Me.chGriglia = New System.Windows.Forms.CheckBox()
        Me.chSaltoPaginaCapitolo = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbNoModifiche = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.chChiuso = New System.Windows.Forms.CheckBox()
        Me.lbDataSal = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lbSepara = New System.Windows.Forms.Label()
        Me.Panel2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbNumSal
        '
        Me.lbNumSal.BackColor = System.Drawing.Color.Cornsilk
        Me.lbNumSal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbNumSal.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNumSal.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbNumSal.Location = New System.Drawing.Point(220, 3)
        Me.lbNumSal.Name = "lbNumSal"
        Me.lbNumSal.Size = New System.Drawing.Size(46, 39)
        Me.lbNumSal.TabIndex = 126
        Me.lbNumSal.Text = "99"
        Me.lbNumSal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(5, 3)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(220, 39)
        Me.Label9.TabIndex = 125
        Me.Label9.Text = "Stato Avanzamento Lavori  N°"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chUltimo
        '
        Me.chUltimo.BackColor = System.Drawing.Color.Cyan
        Me.chUltimo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chUltimo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chUltimo.Location = New System.Drawing.Point(712, 26)
        Me.chUltimo.Name = "chUltimo"
        Me.chUltimo.Size = New System.Drawing.Size(100, 15)
        Me.chUltimo.TabIndex = 117
        Me.chUltimo.Text = "S.A.L. Ultimo"
        Me.chUltimo.UseVisualStyleBackColor = False
        '
        'chFinale
        '
        Me.chFinale.BackColor = System.Drawing.SystemColors.Control
        Me.chFinale.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chFinale.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chFinale.Location = New System.Drawing.Point(869, 15)
        Me.chFinale.Name = "chFinale"
        Me.chFinale.Size = New System.Drawing.Size(103, 16)
        Me.chFinale.TabIndex = 118
        Me.chFinale.Text = "Stato FINALE"
        Me.chFinale.UseVisualStyleBackColor = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(271, 14)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 15)
        Me.Label10.TabIndex = 120
        Me.Label10.Text = "a tutto il"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.GroupBox1)
        Me.Panel2.Controls.Add(Me.lbNota)
        Me.Panel2.Controls.Add(Me.chOmettiPrezzi)
        Me.Panel2.Controls.Add(Me.chOmettiCodice)
        Me.Panel2.Controls.Add(Me.GroupBox4)
        Me.Panel2.Controls.Add(Me.GroupBox3)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Location = New System.Drawing.Point(11, 112)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1000, 215)
        Me.Panel2.TabIndex = 130
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optArticoloParziale)
        Me.GroupBox1.Controls.Add(Me.txtRighi1)
        Me.GroupBox1.Controls.Add(Me.optArticoloTutto)
        Me.GroupBox1.Controls.Add(Me.txtRighi2)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(207, 24)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(784, 63)
        Me.GroupBox1.TabIndex = 162
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Stampa Testo Articoli"
        '
        'optArticoloParziale
        '
        Me.optArticoloParziale.AutoSize = True
        Me.optArticoloParziale.BackColor = System.Drawing.SystemColors.Control
        Me.optArticoloParziale.Checked = True
        Me.optArticoloParziale.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optArticoloParziale.Location = New System.Drawing.Point(16, 19)
        Me.optArticoloParziale.Name = "optArticoloParziale"
        Me.optArticoloParziale.Size = New System.Drawing.Size(131, 17)
        Me.optArticoloParziale.TabIndex = 153
        Me.optArticoloParziale.TabStop = True
        Me.optArticoloParziale.Text = "Stampa PARZIALE"
        Me.optArticoloParziale.UseVisualStyleBackColor = False
        '
        'txtRighi1
        '
        Me.txtRighi1.BackColor = System.Drawing.Color.Blue
        Me.txtRighi1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRighi1.ForeColor = System.Drawing.Color.White
        Me.txtRighi1.ItemHeight = 13
        Me.txtRighi1.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15"})
        Me.txtRighi1.Location = New System.Drawing.Point(242, 11)
        Me.txtRighi1.Name = "txtRighi1"
        Me.txtRighi1.Size = New System.Drawing.Size(42, 21)
        Me.txtRighi1.TabIndex = 160
        Me.txtRighi1.Text = "2"
        '
        'optArticoloTutto
        '
        Me.optArticoloTutto.AutoSize = True
        Me.optArticoloTutto.BackColor = System.Drawing.SystemColors.Control
        Me.optArticoloTutto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optArticoloTutto.Location = New System.Drawing.Point(16, 39)
        Me.optArticoloTutto.Name = "optArticoloTutto"
        Me.optArticoloTutto.Size = New System.Drawing.Size(113, 17)
        Me.optArticoloTutto.TabIndex = 152
        Me.optArticoloTutto.Text = "Stampa TUTTO"
        Me.optArticoloTutto.UseVisualStyleBackColor = False
        '
        'txtRighi2
        '
        Me.txtRighi2.BackColor = System.Drawing.Color.Blue
        Me.txtRighi2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRighi2.ForeColor = System.Drawing.Color.White
        Me.txtRighi2.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15"})
        Me.txtRighi2.Location = New System.Drawing.Point(242, 34)
        Me.txtRighi2.Name = "txtRighi2"
        Me.txtRighi2.Size = New System.Drawing.Size(42, 21)
        Me.txtRighi2.TabIndex = 161
        Me.txtRighi2.Text = "2"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(336, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(433, 53)
        Me.Label8.TabIndex = 158
        Me.Label8.Text = "N.B.: La stampa parziale del testo degli Articoli è prevista solo per gli Articoli" & _
    " appartenenti alle Tariffe Ufficiali, e sempre che a questi non sia stato assegna" & _
    "to anche il  testo in formato RIDOTTO"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(164, 37)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(74, 13)
        Me.Label6.TabIndex = 162
        Me.Label6.Text = "+   gli Ultimi"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(150, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(176, 13)
        Me.Label4.TabIndex = 159
        Me.Label4.Text = "Stampa i Primi               Righi"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbNota
        '
        Me.lbNota.AutoSize = True
        Me.lbNota.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lbNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNota.ForeColor = System.Drawing.Color.Black
        Me.lbNota.Location = New System.Drawing.Point(442, 3)
        Me.lbNota.Name = "lbNota"
        Me.lbNota.Size = New System.Drawing.Size(49, 15)
        Me.lbNota.TabIndex = 140
        Me.lbNota.Text = "lbNota"
        Me.lbNota.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbNota.Visible = False
        '
        'chOmettiPrezzi
        '
        Me.chOmettiPrezzi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chOmettiPrezzi.Location = New System.Drawing.Point(9, 63)
        Me.chOmettiPrezzi.Name = "chOmettiPrezzi"
        Me.chOmettiPrezzi.Size = New System.Drawing.Size(194, 17)
        Me.chOmettiPrezzi.TabIndex = 155
        Me.chOmettiPrezzi.Text = "Ometti Prezzi Unitari e Importi"
        Me.chOmettiPrezzi.UseVisualStyleBackColor = True
        '
        'chOmettiCodice
        '
        Me.chOmettiCodice.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chOmettiCodice.Location = New System.Drawing.Point(9, 44)
        Me.chOmettiCodice.Name = "chOmettiCodice"
        Me.chOmettiCodice.Size = New System.Drawing.Size(195, 17)
        Me.chOmettiCodice.TabIndex = 154
        Me.chOmettiCodice.Text = "Ometti il Codice degli Articoli"
        Me.chOmettiCodice.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.TextBox2)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.TextBox3)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(491, 101)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(500, 101)
        Me.GroupBox4.TabIndex = 93
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Intestazioni Pagine Computo"
        '
        'TextBox2
        '
        Me.TextBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox2.Location = New System.Drawing.Point(5, 32)
        Me.TextBox2.MaxLength = 80
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(485, 20)
        Me.TextBox2.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(6, 55)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(78, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "a Pié di Pagina"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(7, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "inTesta"
        '
        'TextBox3
        '
        Me.TextBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox3.Location = New System.Drawing.Point(5, 71)
        Me.TextBox3.MaxLength = 80
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(485, 20)
        Me.TextBox3.TabIndex = 3
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lbDataDoc)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.chTestata)
        Me.GroupBox3.Controls.Add(Me.chGriglia)
        Me.GroupBox3.Controls.Add(Me.chSaltoPaginaCapitolo)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(207, 101)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(260, 101)
        Me.GroupBox3.TabIndex = 90
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Opzioni relative all'impaginazione"
        '
        'lbDataDoc
        '
        Me.lbDataDoc.BackColor = System.Drawing.Color.White
        Me.lbDataDoc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbDataDoc.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbDataDoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDataDoc.Location = New System.Drawing.Point(164, 27)
        Me.lbDataDoc.Name = "lbDataDoc"
        Me.lbDataDoc.Size = New System.Drawing.Size(86, 20)
        Me.lbDataDoc.TabIndex = 125
        Me.lbDataDoc.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbDataDoc.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(133, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 13)
        Me.Label2.TabIndex = 122
        Me.Label2.Text = "Data"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label2.Visible = False
        '
        'chTestata
        '
        Me.chTestata.AutoSize = True
        Me.chTestata.Location = New System.Drawing.Point(10, 29)
        Me.chTestata.Name = "chTestata"
        Me.chTestata.Size = New System.Drawing.Size(115, 17)
        Me.chTestata.TabIndex = 91
        Me.chTestata.Text = "Stampa Testata"
        Me.chTestata.UseVisualStyleBackColor = True
        '
        'chGriglia
        '
        Me.chGriglia.AutoSize = True
        Me.chGriglia.Checked = True
        Me.chGriglia.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chGriglia.Location = New System.Drawing.Point(10, 71)
        Me.chGriglia.Name = "chGriglia"
        Me.chGriglia.Size = New System.Drawing.Size(108, 17)
        Me.chGriglia.TabIndex = 89
        Me.chGriglia.Text = "Stampa Griglia"
        Me.chGriglia.UseVisualStyleBackColor = True
        '
        'chSaltoPaginaCapitolo
        '
        Me.chSaltoPaginaCapitolo.AutoSize = True
        Me.chSaltoPaginaCapitolo.Checked = True
        Me.chSaltoPaginaCapitolo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chSaltoPaginaCapitolo.Location = New System.Drawing.Point(10, 50)
        Me.chSaltoPaginaCapitolo.Name = "chSaltoPaginaCapitolo"
        Me.chSaltoPaginaCapitolo.Size = New System.Drawing.Size(186, 17)
        Me.chSaltoPaginaCapitolo.TabIndex = 87
        Me.chSaltoPaginaCapitolo.Text = "Salta pagina a Fine Capitolo"
        Me.chSaltoPaginaCapitolo.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(3, -2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(357, 24)
        Me.Label1.TabIndex = 89
        Me.Label1.Text = "Opzioni per la stampa del COMPUTO"
        '
        'lbNoModifiche
        '
        Me.lbNoModifiche.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbNoModifiche.BackColor = System.Drawing.Color.White
        Me.lbNoModifiche.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbNoModifiche.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbNoModifiche.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNoModifiche.ForeColor = System.Drawing.Color.Black
        Me.lbNoModifiche.Location = New System.Drawing.Point(154, 392)
        Me.lbNoModifiche.Name = "lbNoModifiche"
        Me.lbNoModifiche.Size = New System.Drawing.Size(745, 23)
        Me.lbNoModifiche.TabIndex = 140
        Me.lbNoModifiche.Text = "Nessuna modifica è possibile se il SAL risulta CHIUSO"
        Me.lbNoModifiche.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Cornsilk
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(593, 3)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(103, 39)
        Me.Label11.TabIndex = 132
        Me.Label11.Text = "Variante01"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label21)
        Me.Panel1.Controls.Add(Me.chChiuso)
        Me.Panel1.Controls.Add(Me.chFinale)
        Me.Panel1.Controls.Add(Me.lbDataSal)
        Me.Panel1.Controls.Add(Me.chUltimo)
        Me.Panel1.Controls.Add(Me.Label22)
        Me.Panel1.Controls.Add(Me.Label23)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Label24)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.Label25)
        Me.Panel1.Controls.Add(Me.lbNumSal)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Location = New System.Drawing.Point(12, 6)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(999, 94)
        Me.Panel1.TabIndex = 138
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Yellow
        Me.Label21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(5, 44)
        Me.Label21.Name = "Label21"
        Me.Label21.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.Label21.Size = New System.Drawing.Size(988, 45)
        Me.Label21.TabIndex = 138
        Me.Label21.Text = resources.GetString("Label21.Text")
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chChiuso
        '
        Me.chChiuso.BackColor = System.Drawing.Color.Yellow
        Me.chChiuso.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chChiuso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chChiuso.Location = New System.Drawing.Point(712, 6)
        Me.chChiuso.Name = "chChiuso"
        Me.chChiuso.Size = New System.Drawing.Size(111, 15)
        Me.chChiuso.TabIndex = 137
        Me.chChiuso.Text = "S.a.l.  CHIUSO"
        Me.chChiuso.UseVisualStyleBackColor = False
        '
        'lbDataSal
        '
        Me.lbDataSal.BackColor = System.Drawing.Color.Yellow
        Me.lbDataSal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbDataSal.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbDataSal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDataSal.Location = New System.Drawing.Point(332, 10)
        Me.lbDataSal.Name = "lbDataSal"
        Me.lbDataSal.Size = New System.Drawing.Size(86, 26)
        Me.lbDataSal.TabIndex = 141
        Me.lbDataSal.Text = "00/00/0000"
        Me.lbDataSal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Yellow
        Me.Label22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label22.Location = New System.Drawing.Point(831, 23)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(27, 19)
        Me.Label22.TabIndex = 139
        Me.Label22.Text = "? "
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Cyan
        Me.Label23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label23.Location = New System.Drawing.Point(709, 23)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(148, 19)
        Me.Label23.TabIndex = 140
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.Yellow
        Me.Label24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label24.Location = New System.Drawing.Point(709, 3)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(149, 19)
        Me.Label24.TabIndex = 141
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.SystemColors.Control
        Me.Label25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label25.Location = New System.Drawing.Point(866, 13)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(124, 19)
        Me.Label25.TabIndex = 142
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.White
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(424, 3)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(271, 39)
        Me.Label13.TabIndex = 142
        Me.Label13.Text = "Computo di Riferimento -->"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbSepara
        '
        Me.lbSepara.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbSepara.BackColor = System.Drawing.Color.Cyan
        Me.lbSepara.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbSepara.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbSepara.Location = New System.Drawing.Point(-3, 343)
        Me.lbSepara.Name = "lbSepara"
        Me.lbSepara.Size = New System.Drawing.Size(1108, 27)
        Me.lbSepara.TabIndex = 139
        Me.lbSepara.Text = "  Consegna - Sospensioni - Riprese - Ultimazione"
        Me.lbSepara.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmStampaDocumenti
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1102, 650)
        Me.Controls.Add(Me.lbNoModifiche)
        Me.Controls.Add(Me.lbSepara)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmStampaDocumenti"
        Me.ShowInTaskbar = False
        Me.Text = "Documenti Contabili"
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbNumSal As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents chUltimo As System.Windows.Forms.CheckBox
    Friend WithEvents chFinale As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents chTestata As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chChiuso As System.Windows.Forms.CheckBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents lbNota As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents chGriglia As System.Windows.Forms.CheckBox
    Friend WithEvents chSaltoPaginaCapitolo As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbDataDoc As System.Windows.Forms.Label
    Friend WithEvents lbDataSal As System.Windows.Forms.Label
    Friend WithEvents txtRighi1 As System.Windows.Forms.ComboBox
    Friend WithEvents txtRighi2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents optArticoloParziale As System.Windows.Forms.RadioButton
    Friend WithEvents chOmettiPrezzi As System.Windows.Forms.CheckBox
    Friend WithEvents optArticoloTutto As System.Windows.Forms.RadioButton
    Friend WithEvents chOmettiCodice As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lbSepara As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lbNoModifiche As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label

End Class
