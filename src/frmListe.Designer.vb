<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListe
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListe))
        Me.btnMove2 = New System.Windows.Forms.Button()
        Me.btnMove1 = New System.Windows.Forms.Button()
        Me.lbNotazioni = New System.Windows.Forms.Label()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnCerca = New System.Windows.Forms.Button()
        Me.btnAltro = New System.Windows.Forms.Button()
        Me.cmdAnnulla = New System.Windows.Forms.Button()
        Me.cmdChiude = New System.Windows.Forms.Button()
        Me.lbEtichetta = New System.Windows.Forms.Label()
        Me.FGrid1 = New System.Windows.Forms.DataGridView()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lbFreccia = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        CType(Me.FGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnMove2
        '
        Me.btnMove2.BackColor = System.Drawing.SystemColors.Control
        Me.btnMove2.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnMove2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMove2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnMove2.Image = CType(resources.GetObject("btnMove2.Image"), System.Drawing.Image)
        Me.btnMove2.Location = New System.Drawing.Point(36, 346)
        Me.btnMove2.Name = "btnMove2"
        Me.btnMove2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnMove2.Size = New System.Drawing.Size(20, 30)
        Me.btnMove2.TabIndex = 114
        Me.btnMove2.TabStop = False
        Me.btnMove2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnMove2.UseVisualStyleBackColor = False
        Me.btnMove2.Visible = False
        '
        'btnMove1
        '
        Me.btnMove1.BackColor = System.Drawing.SystemColors.Control
        Me.btnMove1.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnMove1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMove1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnMove1.Image = CType(resources.GetObject("btnMove1.Image"), System.Drawing.Image)
        Me.btnMove1.Location = New System.Drawing.Point(36, 315)
        Me.btnMove1.Name = "btnMove1"
        Me.btnMove1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnMove1.Size = New System.Drawing.Size(20, 30)
        Me.btnMove1.TabIndex = 113
        Me.btnMove1.TabStop = False
        Me.btnMove1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnMove1.UseVisualStyleBackColor = False
        Me.btnMove1.Visible = False
        '
        'lbNotazioni
        '
        Me.lbNotazioni.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lbNotazioni.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbNotazioni.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNotazioni.Location = New System.Drawing.Point(85, 197)
        Me.lbNotazioni.Name = "lbNotazioni"
        Me.lbNotazioni.Size = New System.Drawing.Size(214, 29)
        Me.lbNotazioni.TabIndex = 137
        Me.lbNotazioni.Text = "lbNotazioni"
        Me.lbNotazioni.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbNotazioni.Visible = False
        '
        'ListBox1
        '
        Me.ListBox1.Location = New System.Drawing.Point(85, 89)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(214, 95)
        Me.ListBox1.TabIndex = 0
        Me.ListBox1.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnCerca)
        Me.Panel1.Controls.Add(Me.btnAltro)
        Me.Panel1.Controls.Add(Me.cmdAnnulla)
        Me.Panel1.Controls.Add(Me.cmdChiude)
        Me.Panel1.Controls.Add(Me.lbEtichetta)
        Me.Panel1.Location = New System.Drawing.Point(21, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(408, 21)
        Me.Panel1.TabIndex = 139
        '
        'btnCerca
        '
        Me.btnCerca.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCerca.BackColor = System.Drawing.SystemColors.Control
        Me.btnCerca.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCerca.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCerca.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCerca.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCerca.Location = New System.Drawing.Point(264, 0)
        Me.btnCerca.Name = "btnCerca"
        Me.btnCerca.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCerca.Size = New System.Drawing.Size(49, 21)
        Me.btnCerca.TabIndex = 139
        Me.btnCerca.TabStop = False
        Me.btnCerca.Text = "Cerca"
        Me.btnCerca.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCerca.UseVisualStyleBackColor = False
        Me.btnCerca.Visible = False
        '
        'btnAltro
        '
        Me.btnAltro.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAltro.BackColor = System.Drawing.SystemColors.Control
        Me.btnAltro.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAltro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAltro.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAltro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAltro.Location = New System.Drawing.Point(138, 0)
        Me.btnAltro.Name = "btnAltro"
        Me.btnAltro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnAltro.Size = New System.Drawing.Size(127, 21)
        Me.btnAltro.TabIndex = 138
        Me.btnAltro.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnAltro.UseVisualStyleBackColor = False
        Me.btnAltro.Visible = False
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAnnulla.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAnnulla.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAnnulla.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAnnulla.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAnnulla.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAnnulla.Location = New System.Drawing.Point(350, 0)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAnnulla.Size = New System.Drawing.Size(58, 21)
        Me.cmdAnnulla.TabIndex = 134
        Me.cmdAnnulla.TabStop = False
        Me.cmdAnnulla.Text = "Annulla"
        Me.cmdAnnulla.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdAnnulla.UseVisualStyleBackColor = False
        '
        'cmdChiude
        '
        Me.cmdChiude.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdChiude.BackColor = System.Drawing.SystemColors.Control
        Me.cmdChiude.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdChiude.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdChiude.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdChiude.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdChiude.Location = New System.Drawing.Point(312, 0)
        Me.cmdChiude.Name = "cmdChiude"
        Me.cmdChiude.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdChiude.Size = New System.Drawing.Size(39, 21)
        Me.cmdChiude.TabIndex = 133
        Me.cmdChiude.TabStop = False
        Me.cmdChiude.Text = "O.K."
        Me.cmdChiude.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdChiude.UseVisualStyleBackColor = False
        '
        'lbEtichetta
        '
        Me.lbEtichetta.BackColor = System.Drawing.Color.Red
        Me.lbEtichetta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbEtichetta.Dock = System.Windows.Forms.DockStyle.Top
        Me.lbEtichetta.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEtichetta.ForeColor = System.Drawing.Color.Yellow
        Me.lbEtichetta.Location = New System.Drawing.Point(0, 0)
        Me.lbEtichetta.Name = "lbEtichetta"
        Me.lbEtichetta.Size = New System.Drawing.Size(408, 21)
        Me.lbEtichetta.TabIndex = 63
        Me.lbEtichetta.Text = "lbEtichetta"
        Me.lbEtichetta.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FGrid1
        '
        Me.FGrid1.AllowUserToAddRows = False
        Me.FGrid1.BackgroundColor = System.Drawing.SystemColors.Window
        Me.FGrid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FGrid1.ColumnHeadersVisible = False
        Me.FGrid1.Location = New System.Drawing.Point(101, 316)
        Me.FGrid1.MultiSelect = False
        Me.FGrid1.Name = "FGrid1"
        Me.FGrid1.ReadOnly = True
        Me.FGrid1.RowHeadersVisible = False
        Me.FGrid1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FGrid1.RowTemplate.ReadOnly = True
        Me.FGrid1.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FGrid1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FGrid1.Size = New System.Drawing.Size(198, 60)
        Me.FGrid1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.lbFreccia)
        Me.Panel2.Controls.Add(Me.TextBox1)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Location = New System.Drawing.Point(21, 51)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(408, 19)
        Me.Panel2.TabIndex = 140
        Me.Panel2.Visible = False
        '
        'lbFreccia
        '
        Me.lbFreccia.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbFreccia.BackColor = System.Drawing.SystemColors.Control
        Me.lbFreccia.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbFreccia.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbFreccia.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbFreccia.Location = New System.Drawing.Point(349, -1)
        Me.lbFreccia.Name = "lbFreccia"
        Me.lbFreccia.Size = New System.Drawing.Size(58, 19)
        Me.lbFreccia.TabIndex = 2
        Me.lbFreccia.Text = " -->"
        Me.lbFreccia.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbFreccia.Visible = False
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.Yellow
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.ForeColor = System.Drawing.Color.Black
        Me.TextBox1.Location = New System.Drawing.Point(114, -1)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(203, 20)
        Me.TextBox1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(-1, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(113, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Testo per la ricerca -->"
        '
        'frmListe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(609, 582)
        Me.ControlBox = False
        Me.Controls.Add(Me.FGrid1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.lbNotazioni)
        Me.Controls.Add(Me.btnMove1)
        Me.Controls.Add(Me.btnMove2)
        Me.Controls.Add(Me.Panel2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Name = "frmListe"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Struttura Prezzario"
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        CType(Me.FGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents btnMove2 As System.Windows.Forms.Button
    Public WithEvents btnMove1 As System.Windows.Forms.Button
    Friend WithEvents lbNotazioni As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents btnAltro As System.Windows.Forms.Button
    Public WithEvents cmdAnnulla As System.Windows.Forms.Button
    Public WithEvents cmdChiude As System.Windows.Forms.Button
    Friend WithEvents lbEtichetta As System.Windows.Forms.Label
    Public WithEvents btnCerca As System.Windows.Forms.Button
    Friend WithEvents FGrid1 As System.Windows.Forms.DataGridView
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbFreccia As System.Windows.Forms.Label
End Class
