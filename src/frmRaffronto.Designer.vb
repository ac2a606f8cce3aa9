<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRaffronto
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
        Me.FGrid2 = New System.Windows.Forms.DataGridView()
        Me.FGrid3 = New System.Windows.Forms.DataGridView()
        Me.FGrid1 = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnlIncrementiV = New System.Windows.Forms.Panel()
        Me.chOffertaV = New System.Windows.Forms.CheckBox()
        Me.chIncrementiV = New System.Windows.Forms.CheckBox()
        Me.chRibassoV = New System.Windows.Forms.CheckBox()
        Me.pnlIncrementiP = New System.Windows.Forms.Panel()
        Me.chOffertaP = New System.Windows.Forms.CheckBox()
        Me.chIncrementiP = New System.Windows.Forms.CheckBox()
        Me.chRibassoP = New System.Windows.Forms.CheckBox()
        Me.lbVariante = New System.Windows.Forms.Label()
        Me.lbProgetto = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        CType(Me.FGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FGrid3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.pnlIncrementiV.SuspendLayout()
        Me.pnlIncrementiP.SuspendLayout()
        Me.SuspendLayout()
        '
        'FGrid2
        '
        Me.FGrid2.AllowUserToAddRows = False
        Me.FGrid2.AllowUserToDeleteRows = False
        Me.FGrid2.AllowUserToResizeColumns = False
        Me.FGrid2.AllowUserToResizeRows = False
        Me.FGrid2.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGrid2.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.FGrid2.ColumnHeadersHeight = 30
        Me.FGrid2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FGrid2.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.FGrid2.EnableHeadersVisualStyles = False
        Me.FGrid2.Location = New System.Drawing.Point(154, 30)
        Me.FGrid2.MultiSelect = False
        Me.FGrid2.Name = "FGrid2"
        Me.FGrid2.ReadOnly = True
        Me.FGrid2.RowHeadersVisible = False
        Me.FGrid2.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FGrid2.RowTemplate.Height = 20
        Me.FGrid2.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FGrid2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FGrid2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FGrid2.Size = New System.Drawing.Size(428, 69)
        Me.FGrid2.TabIndex = 93
        Me.FGrid2.Visible = False
        '
        'FGrid3
        '
        Me.FGrid3.AllowUserToAddRows = False
        Me.FGrid3.AllowUserToDeleteRows = False
        Me.FGrid3.AllowUserToResizeColumns = False
        Me.FGrid3.AllowUserToResizeRows = False
        Me.FGrid3.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGrid3.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.FGrid3.ColumnHeadersHeight = 30
        Me.FGrid3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FGrid3.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.FGrid3.EnableHeadersVisualStyles = False
        Me.FGrid3.Location = New System.Drawing.Point(154, 107)
        Me.FGrid3.MultiSelect = False
        Me.FGrid3.Name = "FGrid3"
        Me.FGrid3.ReadOnly = True
        Me.FGrid3.RowHeadersVisible = False
        Me.FGrid3.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FGrid3.RowTemplate.Height = 20
        Me.FGrid3.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FGrid3.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FGrid3.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FGrid3.Size = New System.Drawing.Size(428, 69)
        Me.FGrid3.TabIndex = 94
        Me.FGrid3.Visible = False
        '
        'FGrid1
        '
        Me.FGrid1.AllowUserToAddRows = False
        Me.FGrid1.AllowUserToDeleteRows = False
        Me.FGrid1.AllowUserToResizeColumns = False
        Me.FGrid1.AllowUserToResizeRows = False
        Me.FGrid1.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGrid1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.FGrid1.ColumnHeadersHeight = 30
        Me.FGrid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FGrid1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.FGrid1.EnableHeadersVisualStyles = False
        Me.FGrid1.Location = New System.Drawing.Point(154, 184)
        Me.FGrid1.MultiSelect = False
        Me.FGrid1.Name = "FGrid1"
        Me.FGrid1.ReadOnly = True
        Me.FGrid1.RowHeadersVisible = False
        Me.FGrid1.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FGrid1.RowTemplate.Height = 20
        Me.FGrid1.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FGrid1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FGrid1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FGrid1.Size = New System.Drawing.Size(428, 69)
        Me.FGrid1.TabIndex = 95
        Me.FGrid1.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Navy
        Me.Label1.Location = New System.Drawing.Point(158, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(197, 25)
        Me.Label1.TabIndex = 103
        Me.Label1.Text = "Etichetta per la stampa del Frontalino -->"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Bisque
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.pnlIncrementiV)
        Me.Panel1.Controls.Add(Me.pnlIncrementiP)
        Me.Panel1.Controls.Add(Me.lbVariante)
        Me.Panel1.Controls.Add(Me.lbProgetto)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Location = New System.Drawing.Point(2, 30)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(150, 275)
        Me.Panel1.TabIndex = 106
        '
        'pnlIncrementiV
        '
        Me.pnlIncrementiV.BackColor = System.Drawing.Color.Bisque
        Me.pnlIncrementiV.Controls.Add(Me.chOffertaV)
        Me.pnlIncrementiV.Controls.Add(Me.chIncrementiV)
        Me.pnlIncrementiV.Controls.Add(Me.chRibassoV)
        Me.pnlIncrementiV.Location = New System.Drawing.Point(9, 178)
        Me.pnlIncrementiV.Name = "pnlIncrementiV"
        Me.pnlIncrementiV.Size = New System.Drawing.Size(110, 80)
        Me.pnlIncrementiV.TabIndex = 106
        '
        'chOffertaV
        '
        Me.chOffertaV.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chOffertaV.Location = New System.Drawing.Point(3, 54)
        Me.chOffertaV.Name = "chOffertaV"
        Me.chOffertaV.Size = New System.Drawing.Size(103, 16)
        Me.chOffertaV.TabIndex = 2
        Me.chOffertaV.Text = "Prezzi Offerta"
        Me.chOffertaV.UseVisualStyleBackColor = True
        Me.chOffertaV.Visible = False
        '
        'chIncrementiV
        '
        Me.chIncrementiV.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chIncrementiV.Location = New System.Drawing.Point(3, 19)
        Me.chIncrementiV.Name = "chIncrementiV"
        Me.chIncrementiV.Size = New System.Drawing.Size(86, 16)
        Me.chIncrementiV.TabIndex = 1
        Me.chIncrementiV.Text = "Incrementi"
        Me.chIncrementiV.UseVisualStyleBackColor = True
        Me.chIncrementiV.Visible = False
        '
        'chRibassoV
        '
        Me.chRibassoV.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chRibassoV.Location = New System.Drawing.Point(3, 2)
        Me.chRibassoV.Name = "chRibassoV"
        Me.chRibassoV.Size = New System.Drawing.Size(95, 16)
        Me.chRibassoV.TabIndex = 0
        Me.chRibassoV.Text = "Importi Netti"
        Me.chRibassoV.UseVisualStyleBackColor = True
        Me.chRibassoV.Visible = False
        '
        'pnlIncrementiP
        '
        Me.pnlIncrementiP.BackColor = System.Drawing.Color.Bisque
        Me.pnlIncrementiP.Controls.Add(Me.chOffertaP)
        Me.pnlIncrementiP.Controls.Add(Me.chIncrementiP)
        Me.pnlIncrementiP.Controls.Add(Me.chRibassoP)
        Me.pnlIncrementiP.Location = New System.Drawing.Point(9, 62)
        Me.pnlIncrementiP.Name = "pnlIncrementiP"
        Me.pnlIncrementiP.Size = New System.Drawing.Size(110, 80)
        Me.pnlIncrementiP.TabIndex = 105
        '
        'chOffertaP
        '
        Me.chOffertaP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chOffertaP.Location = New System.Drawing.Point(3, 54)
        Me.chOffertaP.Name = "chOffertaP"
        Me.chOffertaP.Size = New System.Drawing.Size(103, 16)
        Me.chOffertaP.TabIndex = 2
        Me.chOffertaP.Text = "Prezzi Offerta"
        Me.chOffertaP.UseVisualStyleBackColor = True
        Me.chOffertaP.Visible = False
        '
        'chIncrementiP
        '
        Me.chIncrementiP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chIncrementiP.Location = New System.Drawing.Point(3, 19)
        Me.chIncrementiP.Name = "chIncrementiP"
        Me.chIncrementiP.Size = New System.Drawing.Size(86, 16)
        Me.chIncrementiP.TabIndex = 1
        Me.chIncrementiP.Text = "Incrementi"
        Me.chIncrementiP.UseVisualStyleBackColor = True
        Me.chIncrementiP.Visible = False
        '
        'chRibassoP
        '
        Me.chRibassoP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chRibassoP.Location = New System.Drawing.Point(3, 2)
        Me.chRibassoP.Name = "chRibassoP"
        Me.chRibassoP.Size = New System.Drawing.Size(95, 16)
        Me.chRibassoP.TabIndex = 0
        Me.chRibassoP.Text = "Importi Netti"
        Me.chRibassoP.UseVisualStyleBackColor = True
        Me.chRibassoP.Visible = False
        '
        'lbVariante
        '
        Me.lbVariante.BackColor = System.Drawing.Color.White
        Me.lbVariante.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbVariante.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbVariante.ForeColor = System.Drawing.Color.Navy
        Me.lbVariante.Location = New System.Drawing.Point(-1, 146)
        Me.lbVariante.Name = "lbVariante"
        Me.lbVariante.Size = New System.Drawing.Size(150, 25)
        Me.lbVariante.TabIndex = 104
        Me.lbVariante.Text = "Variante01"
        Me.lbVariante.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbProgetto
        '
        Me.lbProgetto.BackColor = System.Drawing.Color.White
        Me.lbProgetto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbProgetto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbProgetto.ForeColor = System.Drawing.Color.Navy
        Me.lbProgetto.Location = New System.Drawing.Point(-1, 32)
        Me.lbProgetto.Name = "lbProgetto"
        Me.lbProgetto.Size = New System.Drawing.Size(150, 25)
        Me.lbProgetto.TabIndex = 103
        Me.lbProgetto.Text = "Progetto01"
        Me.lbProgetto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.BackColor = System.Drawing.Color.Yellow
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Navy
        Me.Label5.Location = New System.Drawing.Point(-1, -1)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(150, 31)
        Me.Label5.TabIndex = 102
        Me.Label5.Text = "Computi a confronto"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.BackColor = System.Drawing.Color.White
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(531, 4)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(462, 21)
        Me.TextBox1.TabIndex = 107
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.Color.White
        Me.TextBox2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(354, 4)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(179, 21)
        Me.TextBox2.TabIndex = 108
        Me.TextBox2.Text = "QUADRO DI RAFFRONTO"
        '
        'frmRaffronto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(996, 529)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.FGrid1)
        Me.Controls.Add(Me.FGrid3)
        Me.Controls.Add(Me.FGrid2)
        Me.Name = "frmRaffronto"
        Me.ShowInTaskbar = False
        Me.Text = "frmRaffronto"
        CType(Me.FGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FGrid3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.pnlIncrementiV.ResumeLayout(False)
        Me.pnlIncrementiP.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FGrid2 As System.Windows.Forms.DataGridView
    Friend WithEvents FGrid3 As System.Windows.Forms.DataGridView
    Friend WithEvents FGrid1 As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbVariante As System.Windows.Forms.Label
    Friend WithEvents lbProgetto As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pnlIncrementiV As System.Windows.Forms.Panel
    Friend WithEvents chOffertaV As System.Windows.Forms.CheckBox
    Friend WithEvents chIncrementiV As System.Windows.Forms.CheckBox
    Friend WithEvents chRibassoV As System.Windows.Forms.CheckBox
    Friend WithEvents pnlIncrementiP As System.Windows.Forms.Panel
    Friend WithEvents chOffertaP As System.Windows.Forms.CheckBox
    Friend WithEvents chIncrementiP As System.Windows.Forms.CheckBox
    Friend WithEvents chRibassoP As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
End Class
