<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGestioneArticoli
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGestioneArticoli))
        Dim DataGridViewCellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.FGrid1 = New System.Windows.Forms.DataGridView()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lbIndirizzo = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lbCorpi = New System.Windows.Forms.Label()
        Me.pnlComputo = New System.Windows.Forms.Panel()
        Me.btnEdita = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnApreArticolo = New System.Windows.Forms.Button()
        Me.grComputo = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnCercaSu = New System.Windows.Forms.Button()
        Me.btnCercaGiu = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbCerca = New System.Windows.Forms.Label()
        Me.btnEspande = New System.Windows.Forms.Button()
        Me.txtCerca = New System.Windows.Forms.TextBox()
        Me.btnStampa = New System.Windows.Forms.Button()
        Me.btnCambiaPrezzario = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbAnalisi = New System.Windows.Forms.Label()
        CType(Me.FGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlComputo.SuspendLayout()
        CType(Me.grComputo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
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
        Me.FGrid1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.FGrid1.ColumnHeadersHeight = 40
        Me.FGrid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FGrid1.ColumnHeadersVisible = False
        Me.FGrid1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column3, Me.Column4, Me.Column5})
        Me.FGrid1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnF2
        Me.FGrid1.EnableHeadersVisualStyles = False
        Me.FGrid1.Location = New System.Drawing.Point(245, 51)
        Me.FGrid1.MultiSelect = False
        Me.FGrid1.Name = "FGrid1"
        Me.FGrid1.ReadOnly = True
        Me.FGrid1.RowHeadersVisible = False
        Me.FGrid1.RowTemplate.ReadOnly = True
        Me.FGrid1.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FGrid1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FGrid1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FGrid1.Size = New System.Drawing.Size(784, 419)
        Me.FGrid1.TabIndex = 40
        '
        'Column3
        '
        Me.Column3.HeaderText = ""
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column3.Width = 110
        '
        'Column4
        '
        Me.Column4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column4.HeaderText = ""
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column5
        '
        Me.Column5.HeaderText = ""
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'lbIndirizzo
        '
        Me.lbIndirizzo.BackColor = System.Drawing.Color.White
        Me.lbIndirizzo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIndirizzo.ForeColor = System.Drawing.Color.Black
        Me.lbIndirizzo.Location = New System.Drawing.Point(526, 2)
        Me.lbIndirizzo.Name = "lbIndirizzo"
        Me.lbIndirizzo.Size = New System.Drawing.Size(151, 19)
        Me.lbIndirizzo.TabIndex = 95
        Me.lbIndirizzo.Text = "percorso cartelle non visibile"
        Me.lbIndirizzo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbIndirizzo.Visible = False
        '
        'Label4
        '
        Me.Label4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(22, 144)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(215, 20)
        Me.Label4.TabIndex = 100
        Me.Label4.Text = "Articoli Capitolo Corrente"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbCorpi
        '
        Me.lbCorpi.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbCorpi.AutoSize = True
        Me.lbCorpi.BackColor = System.Drawing.Color.Transparent
        Me.lbCorpi.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCorpi.ForeColor = System.Drawing.Color.Black
        Me.lbCorpi.Location = New System.Drawing.Point(240, 32)
        Me.lbCorpi.Name = "lbCorpi"
        Me.lbCorpi.Size = New System.Drawing.Size(292, 15)
        Me.lbCorpi.TabIndex = 103
        Me.lbCorpi.Text = " Importo complessivo dei Corpi d'Opera = €  "
        Me.lbCorpi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbCorpi.Visible = False
        '
        'pnlComputo
        '
        Me.pnlComputo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pnlComputo.BackColor = System.Drawing.Color.White
        Me.pnlComputo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlComputo.Controls.Add(Me.btnEdita)
        Me.pnlComputo.Controls.Add(Me.Label3)
        Me.pnlComputo.Controls.Add(Me.btnApreArticolo)
        Me.pnlComputo.Controls.Add(Me.grComputo)
        Me.pnlComputo.Controls.Add(Me.Label4)
        Me.pnlComputo.Location = New System.Drawing.Point(2, 0)
        Me.pnlComputo.Name = "pnlComputo"
        Me.pnlComputo.Size = New System.Drawing.Size(241, 472)
        Me.pnlComputo.TabIndex = 104
        Me.pnlComputo.Visible = False
        '
        'btnEdita
        '
        Me.btnEdita.AutoSize = True
        Me.btnEdita.BackColor = System.Drawing.Color.Yellow
        Me.btnEdita.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnEdita.FlatAppearance.BorderSize = 2
        Me.btnEdita.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEdita.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnEdita.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEdita.Location = New System.Drawing.Point(76, 265)
        Me.btnEdita.Name = "btnEdita"
        Me.btnEdita.Size = New System.Drawing.Size(78, 25)
        Me.btnEdita.TabIndex = 266
        Me.btnEdita.Text = "EDITA"
        Me.btnEdita.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEdita.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnEdita.UseVisualStyleBackColor = False
        Me.btnEdita.Visible = False
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(-4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(242, 108)
        Me.Label3.TabIndex = 101
        Me.Label3.Text = resources.GetString("Label3.Text")
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnApreArticolo
        '
        Me.btnApreArticolo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnApreArticolo.BackColor = System.Drawing.Color.Yellow
        Me.btnApreArticolo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnApreArticolo.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnApreArticolo.FlatAppearance.BorderSize = 2
        Me.btnApreArticolo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnApreArticolo.ForeColor = System.Drawing.Color.Black
        Me.btnApreArticolo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnApreArticolo.Location = New System.Drawing.Point(-1, 106)
        Me.btnApreArticolo.Name = "btnApreArticolo"
        Me.btnApreArticolo.Size = New System.Drawing.Size(240, 39)
        Me.btnApreArticolo.TabIndex = 267
        Me.btnApreArticolo.Text = "Evidenzia nel suo Prezzario" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "l'articolo selezionato"
        Me.btnApreArticolo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnApreArticolo.UseVisualStyleBackColor = False
        '
        'grComputo
        '
        Me.grComputo.AllowDrop = True
        Me.grComputo.AllowUserToAddRows = False
        Me.grComputo.AllowUserToDeleteRows = False
        Me.grComputo.AllowUserToResizeColumns = False
        Me.grComputo.AllowUserToResizeRows = False
        Me.grComputo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grComputo.BackgroundColor = System.Drawing.Color.White
        Me.grComputo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grComputo.ColumnHeadersVisible = False
        Me.grComputo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.Column1, Me.Column2})
        Me.grComputo.Location = New System.Drawing.Point(23, 163)
        Me.grComputo.MultiSelect = False
        Me.grComputo.Name = "grComputo"
        Me.grComputo.ReadOnly = True
        Me.grComputo.RowHeadersVisible = False
        Me.grComputo.RowTemplate.Height = 16
        Me.grComputo.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grComputo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grComputo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grComputo.Size = New System.Drawing.Size(215, 306)
        Me.grComputo.TabIndex = 102
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle
        Me.DataGridViewTextBoxColumn1.HeaderText = "999>"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn1.Width = 32
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column1.HeaderText = "Column1"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column2.HeaderText = "Column2"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column2.Visible = False
        Me.Column2.Width = 40
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lbIndirizzo)
        Me.Panel1.Controls.Add(Me.btnCercaSu)
        Me.Panel1.Controls.Add(Me.btnCercaGiu)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.lbCerca)
        Me.Panel1.Controls.Add(Me.btnEspande)
        Me.Panel1.Controls.Add(Me.txtCerca)
        Me.Panel1.Controls.Add(Me.btnStampa)
        Me.Panel1.Location = New System.Drawing.Point(247, 1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(782, 26)
        Me.Panel1.TabIndex = 108
        '
        'btnCercaSu
        '
        Me.btnCercaSu.BackColor = System.Drawing.SystemColors.Control
        Me.btnCercaSu.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCercaSu.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCercaSu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCercaSu.Image = CType(resources.GetObject("btnCercaSu.Image"), System.Drawing.Image)
        Me.btnCercaSu.Location = New System.Drawing.Point(478, 0)
        Me.btnCercaSu.Name = "btnCercaSu"
        Me.btnCercaSu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCercaSu.Size = New System.Drawing.Size(28, 24)
        Me.btnCercaSu.TabIndex = 264
        Me.btnCercaSu.TabStop = False
        Me.btnCercaSu.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCercaSu.UseVisualStyleBackColor = False
        '
        'btnCercaGiu
        '
        Me.btnCercaGiu.BackColor = System.Drawing.SystemColors.Control
        Me.btnCercaGiu.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCercaGiu.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCercaGiu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCercaGiu.Image = CType(resources.GetObject("btnCercaGiu.Image"), System.Drawing.Image)
        Me.btnCercaGiu.Location = New System.Drawing.Point(419, 0)
        Me.btnCercaGiu.Name = "btnCercaGiu"
        Me.btnCercaGiu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCercaGiu.Size = New System.Drawing.Size(28, 24)
        Me.btnCercaGiu.TabIndex = 265
        Me.btnCercaGiu.TabStop = False
        Me.btnCercaGiu.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCercaGiu.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(118, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 13)
        Me.Label1.TabIndex = 263
        Me.Label1.Text = "Testo da cercare"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbCerca
        '
        Me.lbCerca.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbCerca.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCerca.Location = New System.Drawing.Point(446, 6)
        Me.lbCerca.Name = "lbCerca"
        Me.lbCerca.Size = New System.Drawing.Size(35, 13)
        Me.lbCerca.TabIndex = 262
        Me.lbCerca.Text = "Cerca"
        '
        'btnEspande
        '
        Me.btnEspande.AutoSize = True
        Me.btnEspande.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEspande.Image = My.Resources.Resources.arrow_out
        Me.btnEspande.Location = New System.Drawing.Point(0, 0)
        Me.btnEspande.Name = "btnEspande"
        Me.btnEspande.Size = New System.Drawing.Size(115, 24)
        Me.btnEspande.TabIndex = 99
        Me.btnEspande.Text = "E S P A N D E"
        Me.btnEspande.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnEspande.UseVisualStyleBackColor = True
        '
        'txtCerca
        '
        Me.txtCerca.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCerca.Location = New System.Drawing.Point(206, 2)
        Me.txtCerca.Name = "txtCerca"
        Me.txtCerca.Size = New System.Drawing.Size(213, 20)
        Me.txtCerca.TabIndex = 261
        '
        'btnStampa
        '
        Me.btnStampa.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStampa.AutoSize = True
        Me.btnStampa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStampa.Location = New System.Drawing.Point(719, 0)
        Me.btnStampa.Name = "btnStampa"
        Me.btnStampa.Size = New System.Drawing.Size(59, 24)
        Me.btnStampa.TabIndex = 97
        Me.btnStampa.Text = "Stampa"
        Me.btnStampa.UseVisualStyleBackColor = True
        '
        'btnCambiaPrezzario
        '
        Me.btnCambiaPrezzario.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCambiaPrezzario.BackColor = System.Drawing.Color.Yellow
        Me.btnCambiaPrezzario.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCambiaPrezzario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCambiaPrezzario.Location = New System.Drawing.Point(450, 116)
        Me.btnCambiaPrezzario.Name = "btnCambiaPrezzario"
        Me.btnCambiaPrezzario.Size = New System.Drawing.Size(82, 22)
        Me.btnCambiaPrezzario.TabIndex = 268
        Me.btnCambiaPrezzario.TabStop = False
        Me.btnCambiaPrezzario.Text = "CAMBIA"
        Me.btnCambiaPrezzario.UseVisualStyleBackColor = False
        Me.btnCambiaPrezzario.Visible = False
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(271, 114)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(374, 26)
        Me.Label2.TabIndex = 269
        Me.Label2.Text = "Prezzi Interni"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.Label2.Visible = False
        '
        'lbAnalisi
        '
        Me.lbAnalisi.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbAnalisi.BackColor = System.Drawing.Color.Yellow
        Me.lbAnalisi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbAnalisi.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbAnalisi.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAnalisi.ForeColor = System.Drawing.Color.Black
        Me.lbAnalisi.Location = New System.Drawing.Point(362, 223)
        Me.lbAnalisi.Name = "lbAnalisi"
        Me.lbAnalisi.Size = New System.Drawing.Size(374, 26)
        Me.lbAnalisi.TabIndex = 270
        Me.lbAnalisi.Text = "Visualizza Analisi Prezzo  in Sola Lettura"
        Me.lbAnalisi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbAnalisi.Visible = False
        '
        'frmGestioneArticoli
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1099, 472)
        Me.Controls.Add(Me.lbAnalisi)
        Me.Controls.Add(Me.btnCambiaPrezzario)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.pnlComputo)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lbCorpi)
        Me.Controls.Add(Me.FGrid1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "frmGestioneArticoli"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Tag = ""
        Me.Text = "frmGestioneArticoli"
        CType(Me.FGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlComputo.ResumeLayout(False)
        Me.pnlComputo.PerformLayout()
        CType(Me.grComputo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FGrid1 As System.Windows.Forms.DataGridView
    Friend WithEvents lbIndirizzo As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lbCorpi As System.Windows.Forms.Label
    Friend WithEvents pnlComputo As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents grComputo As System.Windows.Forms.DataGridView
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnEspande As System.Windows.Forms.Button
    Friend WithEvents btnStampa As System.Windows.Forms.Button
    Public WithEvents btnCercaSu As System.Windows.Forms.Button
    Public WithEvents btnCercaGiu As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbCerca As System.Windows.Forms.Label
    Friend WithEvents txtCerca As System.Windows.Forms.TextBox
    Friend WithEvents btnEdita As System.Windows.Forms.Button
    Friend WithEvents btnApreArticolo As System.Windows.Forms.Button
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnCambiaPrezzario As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbAnalisi As System.Windows.Forms.Label
End Class
