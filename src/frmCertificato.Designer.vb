<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCertificato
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
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle35 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle37 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle38 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle39 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle40 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle41 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lbSicPrecedente = New System.Windows.Forms.Label()
        Me.lbSicSal = New System.Windows.Forms.Label()
        Me.lbMdoSal = New System.Windows.Forms.Label()
        Me.lbMdoPrecedente = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lbTotSicurezza = New System.Windows.Forms.Label()
        Me.lbTotManodopera = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.FGrid2 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.optArrotonda1 = New System.Windows.Forms.RadioButton()
        Me.optArrotonda0 = New System.Windows.Forms.RadioButton()
        Me.optArrotonda2 = New System.Windows.Forms.RadioButton()
        Me.optArrotonda3 = New System.Windows.Forms.RadioButton()
        Me.txtTonda = New System.Windows.Forms.Label()
        Me.txtDaPagare = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.lbAcconti = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txtResto = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.lbSoggettoAribasso = New System.Windows.Forms.Label()
        Me.lbSoggettoAribassoL = New System.Windows.Forms.Label()
        Me.lbGiacenti3 = New System.Windows.Forms.Label()
        Me.txtGiacenti3 = New System.Windows.Forms.Label()
        Me.lbGiacenti2 = New System.Windows.Forms.Label()
        Me.txtGiacenti2 = New System.Windows.Forms.Label()
        Me.lbGiacenti1 = New System.Windows.Forms.Label()
        Me.txtGiacenti1 = New System.Windows.Forms.Label()
        Me.lbSAL = New System.Windows.Forms.Label()
        Me.lbLavori = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lbTotaleLordoL = New System.Windows.Forms.Label()
        Me.lbVentesimo = New System.Windows.Forms.Label()
        Me.lbRecupero = New System.Windows.Forms.Label()
        Me.lb3AltraRitenuta = New System.Windows.Forms.Label()
        Me.lbInfortuni = New System.Windows.Forms.Label()
        Me.chVentesimo = New System.Windows.Forms.CheckBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lbAltraRitenuta = New System.Windows.Forms.Label()
        Me.chInfortuni = New System.Windows.Forms.CheckBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txtAltraRitenuta = New System.Windows.Forms.Label()
        Me.lbAnticipazione = New System.Windows.Forms.Label()
        Me.lbPercento1 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.txtRecupero = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtRitenute = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.lbRibasso = New System.Windows.Forms.Label()
        Me.lbRibassoL = New System.Windows.Forms.Label()
        Me.FGrid1 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lbTotaleNetto = New System.Windows.Forms.Label()
        Me.lbTotaleLordo = New System.Windows.Forms.Label()
        Me.FGrid0 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel2.SuspendLayout()
        CType(Me.FGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.FGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FGrid0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Bisque
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.lbSicPrecedente)
        Me.Panel2.Controls.Add(Me.lbSicSal)
        Me.Panel2.Controls.Add(Me.lbMdoSal)
        Me.Panel2.Controls.Add(Me.lbMdoPrecedente)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.Label23)
        Me.Panel2.Controls.Add(Me.Label24)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.lbTotSicurezza)
        Me.Panel2.Controls.Add(Me.lbTotManodopera)
        Me.Panel2.Controls.Add(Me.Label30)
        Me.Panel2.Location = New System.Drawing.Point(226, 183)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(382, 97)
        Me.Panel2.TabIndex = 273
        '
        'lbSicPrecedente
        '
        Me.lbSicPrecedente.BackColor = System.Drawing.Color.Cyan
        Me.lbSicPrecedente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbSicPrecedente.Location = New System.Drawing.Point(160, 10)
        Me.lbSicPrecedente.Name = "lbSicPrecedente"
        Me.lbSicPrecedente.Size = New System.Drawing.Size(108, 18)
        Me.lbSicPrecedente.TabIndex = 106
        Me.lbSicPrecedente.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbSicSal
        '
        Me.lbSicSal.BackColor = System.Drawing.Color.Cyan
        Me.lbSicSal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbSicSal.Location = New System.Drawing.Point(160, 27)
        Me.lbSicSal.Name = "lbSicSal"
        Me.lbSicSal.Size = New System.Drawing.Size(108, 18)
        Me.lbSicSal.TabIndex = 107
        Me.lbSicSal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbMdoSal
        '
        Me.lbMdoSal.BackColor = System.Drawing.Color.Cyan
        Me.lbMdoSal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbMdoSal.Location = New System.Drawing.Point(160, 67)
        Me.lbMdoSal.Name = "lbMdoSal"
        Me.lbMdoSal.Size = New System.Drawing.Size(108, 18)
        Me.lbMdoSal.TabIndex = 107
        Me.lbMdoSal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbMdoPrecedente
        '
        Me.lbMdoPrecedente.BackColor = System.Drawing.Color.Cyan
        Me.lbMdoPrecedente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbMdoPrecedente.Location = New System.Drawing.Point(160, 50)
        Me.lbMdoPrecedente.Name = "lbMdoPrecedente"
        Me.lbMdoPrecedente.Size = New System.Drawing.Size(108, 18)
        Me.lbMdoPrecedente.TabIndex = 106
        Me.lbMdoPrecedente.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Bisque
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(85, 70)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 14)
        Me.Label5.TabIndex = 232
        Me.Label5.Text = "In questo Sal"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Bisque
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(85, 53)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(76, 14)
        Me.Label7.TabIndex = 231
        Me.Label7.Text = "Precedenti Sal"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Bisque
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(85, 30)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(76, 14)
        Me.Label23.TabIndex = 189
        Me.Label23.Text = "In questo Sal"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.Bisque
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(85, 13)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(76, 14)
        Me.Label24.TabIndex = 188
        Me.Label24.Text = "Precedenti Sal"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Bisque
        Me.Label9.Location = New System.Drawing.Point(-2, 18)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(90, 18)
        Me.Label9.TabIndex = 230
        Me.Label9.Text = "Sicurezza"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbTotSicurezza
        '
        Me.lbTotSicurezza.BackColor = System.Drawing.Color.Cyan
        Me.lbTotSicurezza.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbTotSicurezza.Location = New System.Drawing.Point(270, 18)
        Me.lbTotSicurezza.Name = "lbTotSicurezza"
        Me.lbTotSicurezza.Size = New System.Drawing.Size(109, 18)
        Me.lbTotSicurezza.TabIndex = 177
        Me.lbTotSicurezza.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbTotManodopera
        '
        Me.lbTotManodopera.BackColor = System.Drawing.Color.Cyan
        Me.lbTotManodopera.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbTotManodopera.Location = New System.Drawing.Point(270, 57)
        Me.lbTotManodopera.Name = "lbTotManodopera"
        Me.lbTotManodopera.Size = New System.Drawing.Size(109, 18)
        Me.lbTotManodopera.TabIndex = 179
        Me.lbTotManodopera.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.Bisque
        Me.Label30.Location = New System.Drawing.Point(-1, 56)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(90, 18)
        Me.Label30.TabIndex = 178
        Me.Label30.Text = "Mano d'Opera"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FGrid2
        '
        Me.FGrid2.AllowUserToAddRows = False
        Me.FGrid2.AllowUserToDeleteRows = False
        Me.FGrid2.AllowUserToResizeColumns = False
        Me.FGrid2.AllowUserToResizeRows = False
        Me.FGrid2.BackgroundColor = System.Drawing.Color.White
        Me.FGrid2.ColumnHeadersHeight = 30
        Me.FGrid2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FGrid2.ColumnHeadersVisible = False
        Me.FGrid2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4})
        Me.FGrid2.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.FGrid2.EnableHeadersVisualStyles = False
        Me.FGrid2.Location = New System.Drawing.Point(610, 583)
        Me.FGrid2.MultiSelect = False
        Me.FGrid2.Name = "FGrid2"
        Me.FGrid2.ReadOnly = True
        Me.FGrid2.RowHeadersVisible = False
        Me.FGrid2.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FGrid2.RowTemplate.Height = 18
        Me.FGrid2.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FGrid2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FGrid2.Size = New System.Drawing.Size(359, 21)
        Me.FGrid2.TabIndex = 263
        '
        'DataGridViewTextBoxColumn1
        '
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle32
        Me.DataGridViewTextBoxColumn1.HeaderText = "S.A.L."
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 50
        '
        'DataGridViewTextBoxColumn2
        '
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle33
        Me.DataGridViewTextBoxColumn2.HeaderText = "Importo Stato Avanzamento"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'DataGridViewTextBoxColumn3
        '
        DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle34
        Me.DataGridViewTextBoxColumn3.HeaderText = "Importo liquidato"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        '
        'DataGridViewTextBoxColumn4
        '
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle35
        Me.DataGridViewTextBoxColumn4.HeaderText = "Data"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Width = 106
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Yellow
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(610, 623)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(111, 13)
        Me.Label2.TabIndex = 270
        Me.Label2.Text = "Arrotondamenti -->"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'optArrotonda1
        '
        Me.optArrotonda1.AutoSize = True
        Me.optArrotonda1.BackColor = System.Drawing.Color.Yellow
        Me.optArrotonda1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optArrotonda1.Location = New System.Drawing.Point(784, 621)
        Me.optArrotonda1.Name = "optArrotonda1"
        Me.optArrotonda1.Size = New System.Drawing.Size(55, 17)
        Me.optArrotonda1.TabIndex = 269
        Me.optArrotonda1.Text = "##.#0"
        Me.optArrotonda1.UseVisualStyleBackColor = False
        '
        'optArrotonda0
        '
        Me.optArrotonda0.AutoSize = True
        Me.optArrotonda0.BackColor = System.Drawing.Color.Yellow
        Me.optArrotonda0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optArrotonda0.Location = New System.Drawing.Point(723, 621)
        Me.optArrotonda0.Name = "optArrotonda0"
        Me.optArrotonda0.Size = New System.Drawing.Size(56, 17)
        Me.optArrotonda0.TabIndex = 268
        Me.optArrotonda0.Text = "##.##"
        Me.optArrotonda0.UseVisualStyleBackColor = False
        '
        'optArrotonda2
        '
        Me.optArrotonda2.AutoSize = True
        Me.optArrotonda2.BackColor = System.Drawing.Color.Yellow
        Me.optArrotonda2.Checked = True
        Me.optArrotonda2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optArrotonda2.Location = New System.Drawing.Point(847, 621)
        Me.optArrotonda2.Name = "optArrotonda2"
        Me.optArrotonda2.Size = New System.Drawing.Size(54, 17)
        Me.optArrotonda2.TabIndex = 267
        Me.optArrotonda2.TabStop = True
        Me.optArrotonda2.Text = "##.00"
        Me.optArrotonda2.UseVisualStyleBackColor = False
        '
        'optArrotonda3
        '
        Me.optArrotonda3.AutoSize = True
        Me.optArrotonda3.BackColor = System.Drawing.Color.Yellow
        Me.optArrotonda3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optArrotonda3.Location = New System.Drawing.Point(908, 621)
        Me.optArrotonda3.Name = "optArrotonda3"
        Me.optArrotonda3.Size = New System.Drawing.Size(53, 17)
        Me.optArrotonda3.TabIndex = 266
        Me.optArrotonda3.Text = "#0.00"
        Me.optArrotonda3.UseVisualStyleBackColor = False
        '
        'txtTonda
        '
        Me.txtTonda.BackColor = System.Drawing.Color.Blue
        Me.txtTonda.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTonda.ForeColor = System.Drawing.Color.Yellow
        Me.txtTonda.Location = New System.Drawing.Point(497, 617)
        Me.txtTonda.Name = "txtTonda"
        Me.txtTonda.Size = New System.Drawing.Size(109, 24)
        Me.txtTonda.TabIndex = 265
        Me.txtTonda.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDaPagare
        '
        Me.txtDaPagare.BackColor = System.Drawing.Color.Cyan
        Me.txtDaPagare.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDaPagare.Location = New System.Drawing.Point(497, 586)
        Me.txtDaPagare.Name = "txtDaPagare"
        Me.txtDaPagare.Size = New System.Drawing.Size(109, 18)
        Me.txtDaPagare.TabIndex = 260
        Me.txtDaPagare.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label52
        '
        Me.Label52.BackColor = System.Drawing.SystemColors.Control
        Me.Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.Color.Blue
        Me.Label52.Location = New System.Drawing.Point(372, 587)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(117, 18)
        Me.Label52.TabIndex = 259
        Me.Label52.Text = "R E S T A N O"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbAcconti
        '
        Me.lbAcconti.BackColor = System.Drawing.Color.Cyan
        Me.lbAcconti.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbAcconti.Location = New System.Drawing.Point(497, 566)
        Me.lbAcconti.Name = "lbAcconti"
        Me.lbAcconti.Size = New System.Drawing.Size(109, 18)
        Me.lbAcconti.TabIndex = 258
        Me.lbAcconti.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label44
        '
        Me.Label44.BackColor = System.Drawing.SystemColors.Control
        Me.Label44.Location = New System.Drawing.Point(257, 566)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(234, 18)
        Me.Label44.TabIndex = 257
        Me.Label44.Text = "a detrarre gli ACCONTI RICEVUTI"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtResto
        '
        Me.txtResto.BackColor = System.Drawing.Color.Cyan
        Me.txtResto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtResto.Location = New System.Drawing.Point(497, 547)
        Me.txtResto.Name = "txtResto"
        Me.txtResto.Size = New System.Drawing.Size(109, 18)
        Me.txtResto.TabIndex = 256
        Me.txtResto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label46
        '
        Me.Label46.BackColor = System.Drawing.SystemColors.Control
        Me.Label46.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.Blue
        Me.Label46.Location = New System.Drawing.Point(312, 547)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(179, 18)
        Me.Label46.TabIndex = 255
        Me.Label46.Text = "Resta l'ammontare NETTO"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbSoggettoAribasso
        '
        Me.lbSoggettoAribasso.BackColor = System.Drawing.Color.Cyan
        Me.lbSoggettoAribasso.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbSoggettoAribasso.Location = New System.Drawing.Point(497, 293)
        Me.lbSoggettoAribasso.Name = "lbSoggettoAribasso"
        Me.lbSoggettoAribasso.Size = New System.Drawing.Size(110, 18)
        Me.lbSoggettoAribasso.TabIndex = 250
        Me.lbSoggettoAribasso.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbSoggettoAribassoL
        '
        Me.lbSoggettoAribassoL.BackColor = System.Drawing.SystemColors.Control
        Me.lbSoggettoAribassoL.Location = New System.Drawing.Point(277, 293)
        Me.lbSoggettoAribassoL.Name = "lbSoggettoAribassoL"
        Me.lbSoggettoAribassoL.Size = New System.Drawing.Size(216, 18)
        Me.lbSoggettoAribassoL.TabIndex = 249
        Me.lbSoggettoAribassoL.Text = "Importo soggetto a ribasso"
        Me.lbSoggettoAribassoL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbGiacenti3
        '
        Me.lbGiacenti3.BackColor = System.Drawing.Color.White
        Me.lbGiacenti3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbGiacenti3.ForeColor = System.Drawing.Color.Black
        Me.lbGiacenti3.Location = New System.Drawing.Point(498, 116)
        Me.lbGiacenti3.Name = "lbGiacenti3"
        Me.lbGiacenti3.Size = New System.Drawing.Size(109, 18)
        Me.lbGiacenti3.TabIndex = 246
        Me.lbGiacenti3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtGiacenti3
        '
        Me.txtGiacenti3.BackColor = System.Drawing.Color.White
        Me.txtGiacenti3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtGiacenti3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGiacenti3.ForeColor = System.Drawing.Color.Black
        Me.txtGiacenti3.Location = New System.Drawing.Point(226, 116)
        Me.txtGiacenti3.Name = "txtGiacenti3"
        Me.txtGiacenti3.Size = New System.Drawing.Size(269, 18)
        Me.txtGiacenti3.TabIndex = 245
        Me.txtGiacenti3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbGiacenti2
        '
        Me.lbGiacenti2.BackColor = System.Drawing.Color.White
        Me.lbGiacenti2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbGiacenti2.ForeColor = System.Drawing.Color.Black
        Me.lbGiacenti2.Location = New System.Drawing.Point(498, 99)
        Me.lbGiacenti2.Name = "lbGiacenti2"
        Me.lbGiacenti2.Size = New System.Drawing.Size(109, 18)
        Me.lbGiacenti2.TabIndex = 244
        Me.lbGiacenti2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtGiacenti2
        '
        Me.txtGiacenti2.BackColor = System.Drawing.Color.White
        Me.txtGiacenti2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtGiacenti2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGiacenti2.ForeColor = System.Drawing.Color.Black
        Me.txtGiacenti2.Location = New System.Drawing.Point(226, 99)
        Me.txtGiacenti2.Name = "txtGiacenti2"
        Me.txtGiacenti2.Size = New System.Drawing.Size(269, 18)
        Me.txtGiacenti2.TabIndex = 243
        Me.txtGiacenti2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbGiacenti1
        '
        Me.lbGiacenti1.BackColor = System.Drawing.Color.White
        Me.lbGiacenti1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbGiacenti1.ForeColor = System.Drawing.Color.Black
        Me.lbGiacenti1.Location = New System.Drawing.Point(498, 82)
        Me.lbGiacenti1.Name = "lbGiacenti1"
        Me.lbGiacenti1.Size = New System.Drawing.Size(109, 18)
        Me.lbGiacenti1.TabIndex = 242
        Me.lbGiacenti1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtGiacenti1
        '
        Me.txtGiacenti1.BackColor = System.Drawing.Color.Cyan
        Me.txtGiacenti1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtGiacenti1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGiacenti1.ForeColor = System.Drawing.Color.Black
        Me.txtGiacenti1.Location = New System.Drawing.Point(226, 82)
        Me.txtGiacenti1.Name = "txtGiacenti1"
        Me.txtGiacenti1.Size = New System.Drawing.Size(269, 18)
        Me.txtGiacenti1.TabIndex = 241
        Me.txtGiacenti1.Text = "Per materiali giacenti in cantiere"
        Me.txtGiacenti1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbSAL
        '
        Me.lbSAL.BackColor = System.Drawing.Color.Cyan
        Me.lbSAL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbSAL.Location = New System.Drawing.Point(387, 64)
        Me.lbSAL.Name = "lbSAL"
        Me.lbSAL.Size = New System.Drawing.Size(27, 19)
        Me.lbSAL.TabIndex = 240
        Me.lbSAL.Text = "1"
        Me.lbSAL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbLavori
        '
        Me.lbLavori.BackColor = System.Drawing.Color.Cyan
        Me.lbLavori.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbLavori.Location = New System.Drawing.Point(498, 63)
        Me.lbLavori.Name = "lbLavori"
        Me.lbLavori.Size = New System.Drawing.Size(109, 20)
        Me.lbLavori.TabIndex = 239
        Me.lbLavori.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Cyan
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(226, 63)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(269, 20)
        Me.Label1.TabIndex = 238
        Me.Label1.Text = "Lavori a tutto il SAL n."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label55
        '
        Me.Label55.BackColor = System.Drawing.Color.Yellow
        Me.Label55.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label55.Location = New System.Drawing.Point(610, 63)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(359, 22)
        Me.Label55.TabIndex = 262
        Me.Label55.Text = "Certificati EMESSI"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label54
        '
        Me.Label54.BackColor = System.Drawing.Color.Yellow
        Me.Label54.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label54.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label54.Location = New System.Drawing.Point(226, 606)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(743, 45)
        Me.Label54.TabIndex = 264
        Me.Label54.Text = "                            IMPORTO CERTIFICATO"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Bisque
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label6.Location = New System.Drawing.Point(226, 166)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(170, 18)
        Me.Label6.TabIndex = 275
        Me.Label6.Text = "Sicurezza e Mano d'Opera"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Bisque
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.Location = New System.Drawing.Point(226, 360)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(170, 18)
        Me.Label4.TabIndex = 274
        Me.Label4.Text = "Ritenute e Anticipazione"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Yellow
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label10.Location = New System.Drawing.Point(610, 561)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(359, 24)
        Me.Label10.TabIndex = 277
        Me.Label10.Text = "Questo SAL"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbTotaleLordoL
        '
        Me.lbTotaleLordoL.BackColor = System.Drawing.SystemColors.Control
        Me.lbTotaleLordoL.Location = New System.Drawing.Point(278, 138)
        Me.lbTotaleLordoL.Name = "lbTotaleLordoL"
        Me.lbTotaleLordoL.Size = New System.Drawing.Size(216, 18)
        Me.lbTotaleLordoL.TabIndex = 247
        Me.lbTotaleLordoL.Text = "Totale Lordo"
        Me.lbTotaleLordoL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbVentesimo
        '
        Me.lbVentesimo.BackColor = System.Drawing.Color.Cyan
        Me.lbVentesimo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbVentesimo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbVentesimo.Location = New System.Drawing.Point(270, 4)
        Me.lbVentesimo.Name = "lbVentesimo"
        Me.lbVentesimo.Size = New System.Drawing.Size(109, 18)
        Me.lbVentesimo.TabIndex = 184
        Me.lbVentesimo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbRecupero
        '
        Me.lbRecupero.BackColor = System.Drawing.Color.Cyan
        Me.lbRecupero.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbRecupero.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbRecupero.ForeColor = System.Drawing.Color.Black
        Me.lbRecupero.Location = New System.Drawing.Point(270, 90)
        Me.lbRecupero.Name = "lbRecupero"
        Me.lbRecupero.Size = New System.Drawing.Size(109, 18)
        Me.lbRecupero.TabIndex = 232
        Me.lbRecupero.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lb3AltraRitenuta
        '
        Me.lb3AltraRitenuta.BackColor = System.Drawing.Color.Cyan
        Me.lb3AltraRitenuta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lb3AltraRitenuta.ForeColor = System.Drawing.Color.Black
        Me.lb3AltraRitenuta.Location = New System.Drawing.Point(270, 43)
        Me.lb3AltraRitenuta.Name = "lb3AltraRitenuta"
        Me.lb3AltraRitenuta.Size = New System.Drawing.Size(109, 18)
        Me.lb3AltraRitenuta.TabIndex = 182
        Me.lb3AltraRitenuta.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbInfortuni
        '
        Me.lbInfortuni.BackColor = System.Drawing.Color.Cyan
        Me.lbInfortuni.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbInfortuni.ForeColor = System.Drawing.Color.Black
        Me.lbInfortuni.Location = New System.Drawing.Point(270, 23)
        Me.lbInfortuni.Name = "lbInfortuni"
        Me.lbInfortuni.Size = New System.Drawing.Size(109, 18)
        Me.lbInfortuni.TabIndex = 183
        Me.lbInfortuni.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chVentesimo
        '
        Me.chVentesimo.BackColor = System.Drawing.Color.Bisque
        Me.chVentesimo.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.chVentesimo.FlatAppearance.BorderSize = 2
        Me.chVentesimo.Location = New System.Drawing.Point(112, 6)
        Me.chVentesimo.Name = "chVentesimo"
        Me.chVentesimo.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chVentesimo.Size = New System.Drawing.Size(156, 16)
        Me.chVentesimo.TabIndex = 185
        Me.chVentesimo.Text = "Ritenuta del ventesimo"
        Me.chVentesimo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chVentesimo.UseVisualStyleBackColor = False
        '
        'Label50
        '
        Me.Label50.BackColor = System.Drawing.SystemColors.Control
        Me.Label50.Location = New System.Drawing.Point(312, 332)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(179, 18)
        Me.Label50.TabIndex = 253
        Me.Label50.Text = "Totale NETTO"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Bisque
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.Label16)
        Me.Panel3.Controls.Add(Me.Label13)
        Me.Panel3.Controls.Add(Me.lb3AltraRitenuta)
        Me.Panel3.Controls.Add(Me.lbAltraRitenuta)
        Me.Panel3.Controls.Add(Me.lbVentesimo)
        Me.Panel3.Controls.Add(Me.lbRecupero)
        Me.Panel3.Controls.Add(Me.lbInfortuni)
        Me.Panel3.Controls.Add(Me.chVentesimo)
        Me.Panel3.Controls.Add(Me.chInfortuni)
        Me.Panel3.Controls.Add(Me.Label42)
        Me.Panel3.Controls.Add(Me.txtAltraRitenuta)
        Me.Panel3.Controls.Add(Me.lbAnticipazione)
        Me.Panel3.Controls.Add(Me.lbPercento1)
        Me.Panel3.Controls.Add(Me.Label40)
        Me.Panel3.Controls.Add(Me.Label38)
        Me.Panel3.Controls.Add(Me.txtRecupero)
        Me.Panel3.Controls.Add(Me.Label25)
        Me.Panel3.Controls.Add(Me.Label15)
        Me.Panel3.Location = New System.Drawing.Point(226, 377)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(382, 135)
        Me.Panel3.TabIndex = 276
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Bisque
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(205, 100)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(55, 15)
        Me.Label16.TabIndex = 236
        Me.Label16.Text = "Recupero"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Bisque
        Me.Label13.Location = New System.Drawing.Point(102, 88)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(83, 18)
        Me.Label13.TabIndex = 233
        Me.Label13.Text = "Anticipazione"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbAltraRitenuta
        '
        Me.lbAltraRitenuta.BackColor = System.Drawing.Color.White
        Me.lbAltraRitenuta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbAltraRitenuta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAltraRitenuta.ForeColor = System.Drawing.Color.Black
        Me.lbAltraRitenuta.Location = New System.Drawing.Point(225, 43)
        Me.lbAltraRitenuta.Name = "lbAltraRitenuta"
        Me.lbAltraRitenuta.Size = New System.Drawing.Size(42, 18)
        Me.lbAltraRitenuta.TabIndex = 215
        Me.lbAltraRitenuta.Text = "15.15"
        Me.lbAltraRitenuta.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chInfortuni
        '
        Me.chInfortuni.BackColor = System.Drawing.Color.Bisque
        Me.chInfortuni.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.chInfortuni.FlatAppearance.BorderSize = 2
        Me.chInfortuni.Location = New System.Drawing.Point(60, 25)
        Me.chInfortuni.Name = "chInfortuni"
        Me.chInfortuni.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chInfortuni.Size = New System.Drawing.Size(208, 16)
        Me.chInfortuni.TabIndex = 186
        Me.chInfortuni.Text = "Ritenuta dello 0,5% per infortuni"
        Me.chInfortuni.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chInfortuni.UseVisualStyleBackColor = False
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.Bisque
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(202, 71)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(66, 18)
        Me.Label42.TabIndex = 193
        Me.Label42.Text = "Importo €"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtAltraRitenuta
        '
        Me.txtAltraRitenuta.BackColor = System.Drawing.Color.White
        Me.txtAltraRitenuta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAltraRitenuta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAltraRitenuta.ForeColor = System.Drawing.Color.Black
        Me.txtAltraRitenuta.Location = New System.Drawing.Point(74, 43)
        Me.txtAltraRitenuta.Name = "txtAltraRitenuta"
        Me.txtAltraRitenuta.Size = New System.Drawing.Size(125, 18)
        Me.txtAltraRitenuta.TabIndex = 227
        Me.txtAltraRitenuta.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbAnticipazione
        '
        Me.lbAnticipazione.BackColor = System.Drawing.Color.White
        Me.lbAnticipazione.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbAnticipazione.Location = New System.Drawing.Point(270, 71)
        Me.lbAnticipazione.Name = "lbAnticipazione"
        Me.lbAnticipazione.Size = New System.Drawing.Size(109, 18)
        Me.lbAnticipazione.TabIndex = 194
        Me.lbAnticipazione.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbPercento1
        '
        Me.lbPercento1.BackColor = System.Drawing.Color.Bisque
        Me.lbPercento1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPercento1.Location = New System.Drawing.Point(200, 43)
        Me.lbPercento1.Name = "lbPercento1"
        Me.lbPercento1.Size = New System.Drawing.Size(31, 18)
        Me.lbPercento1.TabIndex = 228
        Me.lbPercento1.Text = "in % "
        Me.lbPercento1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.Color.Bisque
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(204, 90)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(66, 18)
        Me.Label40.TabIndex = 195
        Me.Label40.Text = "%"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label38
        '
        Me.Label38.BackColor = System.Drawing.Color.Bisque
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(202, 109)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(66, 18)
        Me.Label38.TabIndex = 197
        Me.Label38.Text = "€"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtRecupero
        '
        Me.txtRecupero.BackColor = System.Drawing.Color.Cyan
        Me.txtRecupero.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtRecupero.Location = New System.Drawing.Point(270, 109)
        Me.txtRecupero.Name = "txtRecupero"
        Me.txtRecupero.Size = New System.Drawing.Size(109, 18)
        Me.txtRecupero.TabIndex = 198
        Me.txtRecupero.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.Bisque
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(1, 43)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(83, 19)
        Me.Label25.TabIndex = 181
        Me.Label25.Text = "Altra Ritenuta"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label15.Location = New System.Drawing.Point(196, 73)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(54, 54)
        Me.Label15.TabIndex = 235
        '
        'txtRitenute
        '
        Me.txtRitenute.BackColor = System.Drawing.Color.Cyan
        Me.txtRitenute.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtRitenute.Location = New System.Drawing.Point(497, 521)
        Me.txtRitenute.Name = "txtRitenute"
        Me.txtRitenute.Size = New System.Drawing.Size(110, 18)
        Me.txtRitenute.TabIndex = 204
        Me.txtRitenute.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label48
        '
        Me.Label48.BackColor = System.Drawing.SystemColors.Control
        Me.Label48.Location = New System.Drawing.Point(251, 521)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(240, 18)
        Me.Label48.TabIndex = 203
        Me.Label48.Text = "Totale Ritenute e Anticipazione"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbRibasso
        '
        Me.lbRibasso.BackColor = System.Drawing.Color.Cyan
        Me.lbRibasso.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbRibasso.Location = New System.Drawing.Point(497, 312)
        Me.lbRibasso.Name = "lbRibasso"
        Me.lbRibasso.Size = New System.Drawing.Size(110, 18)
        Me.lbRibasso.TabIndex = 252
        Me.lbRibasso.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbRibassoL
        '
        Me.lbRibassoL.BackColor = System.Drawing.SystemColors.Control
        Me.lbRibassoL.Location = New System.Drawing.Point(312, 312)
        Me.lbRibassoL.Name = "lbRibassoL"
        Me.lbRibassoL.Size = New System.Drawing.Size(179, 18)
        Me.lbRibassoL.TabIndex = 251
        Me.lbRibassoL.Text = "Ribasso Contrattuale"
        Me.lbRibassoL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FGrid1
        '
        Me.FGrid1.AllowUserToAddRows = False
        Me.FGrid1.AllowUserToDeleteRows = False
        Me.FGrid1.AllowUserToResizeColumns = False
        Me.FGrid1.AllowUserToResizeRows = False
        Me.FGrid1.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle36.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle36.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle36.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle36.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle36.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle36.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGrid1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle36
        Me.FGrid1.ColumnHeadersHeight = 33
        Me.FGrid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FGrid1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4})
        Me.FGrid1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.FGrid1.EnableHeadersVisualStyles = False
        Me.FGrid1.Location = New System.Drawing.Point(610, 80)
        Me.FGrid1.MultiSelect = False
        Me.FGrid1.Name = "FGrid1"
        Me.FGrid1.ReadOnly = True
        Me.FGrid1.RowHeadersVisible = False
        Me.FGrid1.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FGrid1.RowTemplate.Height = 18
        Me.FGrid1.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FGrid1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FGrid1.Size = New System.Drawing.Size(359, 479)
        Me.FGrid1.TabIndex = 261
        '
        'Column1
        '
        DataGridViewCellStyle37.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle37
        Me.Column1.HeaderText = "S.A.L."
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 50
        '
        'Column2
        '
        DataGridViewCellStyle38.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle38
        Me.Column2.HeaderText = "Importo Stato Avanzamento"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        '
        'Column3
        '
        DataGridViewCellStyle39.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle39
        Me.Column3.HeaderText = "Importo liquidato"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        '
        'Column4
        '
        DataGridViewCellStyle40.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column4.DefaultCellStyle = DataGridViewCellStyle40
        Me.Column4.HeaderText = "Data"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Width = 106
        '
        'lbTotaleNetto
        '
        Me.lbTotaleNetto.BackColor = System.Drawing.Color.Cyan
        Me.lbTotaleNetto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbTotaleNetto.Location = New System.Drawing.Point(497, 331)
        Me.lbTotaleNetto.Name = "lbTotaleNetto"
        Me.lbTotaleNetto.Size = New System.Drawing.Size(110, 18)
        Me.lbTotaleNetto.TabIndex = 254
        Me.lbTotaleNetto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbTotaleLordo
        '
        Me.lbTotaleLordo.BackColor = System.Drawing.Color.Cyan
        Me.lbTotaleLordo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbTotaleLordo.Location = New System.Drawing.Point(498, 138)
        Me.lbTotaleLordo.Name = "lbTotaleLordo"
        Me.lbTotaleLordo.Size = New System.Drawing.Size(109, 18)
        Me.lbTotaleLordo.TabIndex = 248
        Me.lbTotaleLordo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FGrid0
        '
        Me.FGrid0.AllowUserToAddRows = False
        Me.FGrid0.AllowUserToDeleteRows = False
        Me.FGrid0.AllowUserToResizeColumns = False
        Me.FGrid0.AllowUserToResizeRows = False
        Me.FGrid0.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle41.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle41.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle41.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle41.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle41.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle41.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle41.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGrid0.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle41
        Me.FGrid0.ColumnHeadersHeight = 33
        Me.FGrid0.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FGrid0.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.Column7, Me.Column5, Me.DataGridViewTextBoxColumn8, Me.Column6})
        Me.FGrid0.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.FGrid0.EnableHeadersVisualStyles = False
        Me.FGrid0.Location = New System.Drawing.Point(226, 3)
        Me.FGrid0.MultiSelect = False
        Me.FGrid0.Name = "FGrid0"
        Me.FGrid0.ReadOnly = True
        Me.FGrid0.RowHeadersVisible = False
        Me.FGrid0.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FGrid0.RowTemplate.Height = 18
        Me.FGrid0.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FGrid0.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FGrid0.Size = New System.Drawing.Size(743, 56)
        Me.FGrid0.TabIndex = 279
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn5.HeaderText = "Computo di" & Global.Microsoft.VisualBasic.ChrW(160) & "Riferimento"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "Importo di" & Global.Microsoft.VisualBasic.ChrW(160) & "Progeto"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "Ribasso Contrattuale"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column7
        '
        Me.Column7.HeaderText = "Importo Sicurezza"
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        Me.Column7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column5
        '
        Me.Column5.HeaderText = "Importo Mano" & Global.Microsoft.VisualBasic.ChrW(160) & "d'Opera"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.HeaderText = "Importo Ribasso"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column6
        '
        Me.Column6.HeaderText = "Importo di" & Global.Microsoft.VisualBasic.ChrW(160) & "Contratto"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'frmCertificato
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1371, 794)
        Me.Controls.Add(Me.FGrid0)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.FGrid2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.optArrotonda1)
        Me.Controls.Add(Me.optArrotonda0)
        Me.Controls.Add(Me.optArrotonda2)
        Me.Controls.Add(Me.txtRitenute)
        Me.Controls.Add(Me.Label48)
        Me.Controls.Add(Me.optArrotonda3)
        Me.Controls.Add(Me.txtTonda)
        Me.Controls.Add(Me.txtDaPagare)
        Me.Controls.Add(Me.Label52)
        Me.Controls.Add(Me.lbAcconti)
        Me.Controls.Add(Me.Label44)
        Me.Controls.Add(Me.txtResto)
        Me.Controls.Add(Me.Label46)
        Me.Controls.Add(Me.lbSoggettoAribasso)
        Me.Controls.Add(Me.lbSoggettoAribassoL)
        Me.Controls.Add(Me.lbGiacenti3)
        Me.Controls.Add(Me.txtGiacenti3)
        Me.Controls.Add(Me.lbGiacenti2)
        Me.Controls.Add(Me.txtGiacenti2)
        Me.Controls.Add(Me.lbGiacenti1)
        Me.Controls.Add(Me.txtGiacenti1)
        Me.Controls.Add(Me.lbSAL)
        Me.Controls.Add(Me.lbLavori)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label55)
        Me.Controls.Add(Me.Label54)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.lbTotaleLordoL)
        Me.Controls.Add(Me.Label50)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.lbRibasso)
        Me.Controls.Add(Me.lbRibassoL)
        Me.Controls.Add(Me.FGrid1)
        Me.Controls.Add(Me.lbTotaleNetto)
        Me.Controls.Add(Me.lbTotaleLordo)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.Name = "frmCertificato"
        Me.ShowInTaskbar = False
        Me.Text = "GESTIONE CERTIFICATO di PAGAMENTO"
        Me.Panel2.ResumeLayout(False)
        CType(Me.FGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        CType(Me.FGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FGrid0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lbSicPrecedente As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents lbMdoSal As System.Windows.Forms.Label
    Friend WithEvents lbMdoPrecedente As System.Windows.Forms.Label
    Friend WithEvents lbSicSal As System.Windows.Forms.Label
    Friend WithEvents lbTotSicurezza As System.Windows.Forms.Label
    Friend WithEvents lbTotManodopera As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents FGrid2 As System.Windows.Forms.DataGridView
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents optArrotonda1 As System.Windows.Forms.RadioButton
    Friend WithEvents optArrotonda0 As System.Windows.Forms.RadioButton
    Friend WithEvents optArrotonda2 As System.Windows.Forms.RadioButton
    Friend WithEvents optArrotonda3 As System.Windows.Forms.RadioButton
    Friend WithEvents txtTonda As System.Windows.Forms.Label
    Friend WithEvents txtDaPagare As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents lbAcconti As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents txtResto As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents lbSoggettoAribasso As System.Windows.Forms.Label
    Friend WithEvents lbSoggettoAribassoL As System.Windows.Forms.Label
    Friend WithEvents lbGiacenti3 As System.Windows.Forms.Label
    Friend WithEvents txtGiacenti3 As System.Windows.Forms.Label
    Friend WithEvents lbGiacenti2 As System.Windows.Forms.Label
    Friend WithEvents txtGiacenti2 As System.Windows.Forms.Label
    Friend WithEvents lbGiacenti1 As System.Windows.Forms.Label
    Friend WithEvents txtGiacenti1 As System.Windows.Forms.Label
    Friend WithEvents lbSAL As System.Windows.Forms.Label
    Friend WithEvents lbLavori As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lbTotaleLordoL As System.Windows.Forms.Label
    Friend WithEvents lbVentesimo As System.Windows.Forms.Label
    Friend WithEvents lbRecupero As System.Windows.Forms.Label
    Friend WithEvents lb3AltraRitenuta As System.Windows.Forms.Label
    Friend WithEvents lbInfortuni As System.Windows.Forms.Label
    Friend WithEvents chVentesimo As System.Windows.Forms.CheckBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents chInfortuni As System.Windows.Forms.CheckBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents txtAltraRitenuta As System.Windows.Forms.Label
    Friend WithEvents lbAnticipazione As System.Windows.Forms.Label
    Friend WithEvents lbPercento1 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents txtRecupero As System.Windows.Forms.Label
    Friend WithEvents lbAltraRitenuta As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtRitenute As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents lbRibasso As System.Windows.Forms.Label
    Friend WithEvents lbRibassoL As System.Windows.Forms.Label
    Friend WithEvents FGrid1 As System.Windows.Forms.DataGridView
    Friend WithEvents lbTotaleNetto As System.Windows.Forms.Label
    Friend WithEvents lbTotaleLordo As System.Windows.Forms.Label
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FGrid0 As System.Windows.Forms.DataGridView
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
