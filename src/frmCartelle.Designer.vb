<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCartelle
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.FGrid2 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnAssegnaUtente = New System.Windows.Forms.Button()
        Me.btnWindows = New System.Windows.Forms.Button()
        Me.btnRete = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lstComputer = New System.Windows.Forms.ListBox()
        Me.btnDocumenti = New System.Windows.Forms.Button()
        Me.btnDeskTop = New System.Windows.Forms.Button()
        Me.btnProgramma = New System.Windows.Forms.Button()
        Me.btnUtente = New System.Windows.Forms.Button()
        Me.btnCondivisi = New System.Windows.Forms.Button()
        Me.btnOrigine = New System.Windows.Forms.Button()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GrigliaDir = New System.Windows.Forms.DataGridView()
        CType(Me.FGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.GrigliaDir, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FGrid2
        '
        Me.FGrid2.AllowUserToAddRows = False
        Me.FGrid2.AllowUserToResizeColumns = False
        Me.FGrid2.AllowUserToResizeRows = False
        Me.FGrid2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.FGrid2.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.FGrid2.BackgroundColor = System.Drawing.Color.White
        Me.FGrid2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FGrid2.ColumnHeadersVisible = False
        Me.FGrid2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4})
        Me.FGrid2.Cursor = System.Windows.Forms.Cursors.Default
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FGrid2.DefaultCellStyle = DataGridViewCellStyle2
        Me.FGrid2.Location = New System.Drawing.Point(255, 2)
        Me.FGrid2.MultiSelect = False
        Me.FGrid2.Name = "FGrid2"
        Me.FGrid2.ReadOnly = True
        Me.FGrid2.RowHeadersVisible = False
        Me.FGrid2.Size = New System.Drawing.Size(280, 470)
        Me.FGrid2.TabIndex = 146
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewTextBoxColumn3.HeaderText = "Column2"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "Column1"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Width = 35
        '
        'btnAssegnaUtente
        '
        Me.btnAssegnaUtente.BackColor = System.Drawing.Color.Yellow
        Me.btnAssegnaUtente.CausesValidation = False
        Me.btnAssegnaUtente.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAssegnaUtente.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.btnAssegnaUtente.FlatAppearance.BorderSize = 2
        Me.btnAssegnaUtente.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnAssegnaUtente.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnAssegnaUtente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAssegnaUtente.ForeColor = System.Drawing.Color.Blue
        Me.btnAssegnaUtente.Location = New System.Drawing.Point(278, 263)
        Me.btnAssegnaUtente.Margin = New System.Windows.Forms.Padding(0)
        Me.btnAssegnaUtente.Name = "btnAssegnaUtente"
        Me.btnAssegnaUtente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnAssegnaUtente.Size = New System.Drawing.Size(230, 33)
        Me.btnAssegnaUtente.TabIndex = 153
        Me.btnAssegnaUtente.Text = "Salva la Cartella selezionata " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "come U T E N TE"
        Me.btnAssegnaUtente.UseVisualStyleBackColor = False
        '
        'btnWindows
        '
        Me.btnWindows.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnWindows.FlatAppearance.BorderSize = 3
        Me.btnWindows.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnWindows.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWindows.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnWindows.Location = New System.Drawing.Point(2, 226)
        Me.btnWindows.Name = "btnWindows"
        Me.btnWindows.Size = New System.Drawing.Size(251, 22)
        Me.btnWindows.TabIndex = 157
        Me.btnWindows.Text = "Explorer di WINDOWS"
        Me.btnWindows.UseVisualStyleBackColor = False
        '
        'btnRete
        '
        Me.btnRete.BackColor = System.Drawing.SystemColors.Control
        Me.btnRete.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnRete.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnRete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRete.Location = New System.Drawing.Point(3, 94)
        Me.btnRete.Name = "btnRete"
        Me.btnRete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnRete.Size = New System.Drawing.Size(90, 22)
        Me.btnRete.TabIndex = 157
        Me.btnRete.Text = "Risorse di Rete"
        Me.btnRete.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnRete)
        Me.Panel1.Controls.Add(Me.lstComputer)
        Me.Panel1.Controls.Add(Me.btnDocumenti)
        Me.Panel1.Controls.Add(Me.btnDeskTop)
        Me.Panel1.Controls.Add(Me.btnProgramma)
        Me.Panel1.Controls.Add(Me.btnUtente)
        Me.Panel1.Controls.Add(Me.btnCondivisi)
        Me.Panel1.Location = New System.Drawing.Point(-2, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(255, 118)
        Me.Panel1.TabIndex = 155
        '
        'lstComputer
        '
        Me.lstComputer.BackColor = System.Drawing.Color.White
        Me.lstComputer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstComputer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstComputer.ForeColor = System.Drawing.Color.Black
        Me.lstComputer.IntegralHeight = False
        Me.lstComputer.Items.AddRange(New Object() {"Drive"})
        Me.lstComputer.Location = New System.Drawing.Point(3, 2)
        Me.lstComputer.Name = "lstComputer"
        Me.lstComputer.Size = New System.Drawing.Size(90, 91)
        Me.lstComputer.TabIndex = 89
        '
        'btnDocumenti
        '
        Me.btnDocumenti.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDocumenti.BackColor = System.Drawing.SystemColors.Control
        Me.btnDocumenti.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnDocumenti.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnDocumenti.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDocumenti.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDocumenti.Location = New System.Drawing.Point(96, 2)
        Me.btnDocumenti.Name = "btnDocumenti"
        Me.btnDocumenti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnDocumenti.Size = New System.Drawing.Size(157, 22)
        Me.btnDocumenti.TabIndex = 150
        Me.btnDocumenti.Text = "Documenti"
        Me.btnDocumenti.UseVisualStyleBackColor = False
        '
        'btnDeskTop
        '
        Me.btnDeskTop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDeskTop.BackColor = System.Drawing.SystemColors.Control
        Me.btnDeskTop.FlatAppearance.BorderSize = 3
        Me.btnDeskTop.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnDeskTop.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDeskTop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDeskTop.Location = New System.Drawing.Point(96, 48)
        Me.btnDeskTop.Name = "btnDeskTop"
        Me.btnDeskTop.Size = New System.Drawing.Size(157, 22)
        Me.btnDeskTop.TabIndex = 103
        Me.btnDeskTop.Text = "DeskTop"
        Me.btnDeskTop.UseVisualStyleBackColor = False
        '
        'btnProgramma
        '
        Me.btnProgramma.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnProgramma.BackColor = System.Drawing.SystemColors.Control
        Me.btnProgramma.FlatAppearance.BorderSize = 3
        Me.btnProgramma.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnProgramma.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnProgramma.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnProgramma.Location = New System.Drawing.Point(96, 71)
        Me.btnProgramma.Name = "btnProgramma"
        Me.btnProgramma.Size = New System.Drawing.Size(157, 22)
        Me.btnProgramma.TabIndex = 149
        Me.btnProgramma.Text = "Cartella PROGRAMMA"
        Me.btnProgramma.UseVisualStyleBackColor = False
        '
        'btnUtente
        '
        Me.btnUtente.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUtente.BackColor = System.Drawing.SystemColors.Control
        Me.btnUtente.FlatAppearance.BorderSize = 3
        Me.btnUtente.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnUtente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUtente.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnUtente.Location = New System.Drawing.Point(96, 94)
        Me.btnUtente.Name = "btnUtente"
        Me.btnUtente.Size = New System.Drawing.Size(157, 22)
        Me.btnUtente.TabIndex = 107
        Me.btnUtente.Text = "Cartella U T E N T E"
        Me.btnUtente.UseVisualStyleBackColor = False
        '
        'btnCondivisi
        '
        Me.btnCondivisi.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCondivisi.BackColor = System.Drawing.SystemColors.Control
        Me.btnCondivisi.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCondivisi.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCondivisi.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCondivisi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCondivisi.Location = New System.Drawing.Point(96, 25)
        Me.btnCondivisi.Name = "btnCondivisi"
        Me.btnCondivisi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCondivisi.Size = New System.Drawing.Size(157, 22)
        Me.btnCondivisi.TabIndex = 151
        Me.btnCondivisi.Text = "Doc. Condivisi"
        Me.btnCondivisi.UseVisualStyleBackColor = False
        '
        'btnOrigine
        '
        Me.btnOrigine.BackColor = System.Drawing.Color.Yellow
        Me.btnOrigine.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOrigine.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOrigine.Location = New System.Drawing.Point(1, 120)
        Me.btnOrigine.Name = "btnOrigine"
        Me.btnOrigine.Size = New System.Drawing.Size(253, 24)
        Me.btnOrigine.TabIndex = 148
        Me.btnOrigine.Text = "Dati d'origine"
        Me.btnOrigine.UseVisualStyleBackColor = False
        Me.btnOrigine.Visible = False
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Column1"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 35
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridViewTextBoxColumn1.HeaderText = "Column2"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column2.HeaderText = "Column2"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        '
        'Column1
        '
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle6
        Me.Column1.HeaderText = "Column1"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Visible = False
        Me.Column1.Width = 200
        '
        'GrigliaDir
        '
        Me.GrigliaDir.AllowUserToAddRows = False
        Me.GrigliaDir.AllowUserToDeleteRows = False
        Me.GrigliaDir.AllowUserToResizeColumns = False
        Me.GrigliaDir.AllowUserToResizeRows = False
        Me.GrigliaDir.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GrigliaDir.BackgroundColor = System.Drawing.Color.White
        Me.GrigliaDir.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.GrigliaDir.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GrigliaDir.ColumnHeadersVisible = False
        Me.GrigliaDir.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        Me.GrigliaDir.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.GrigliaDir.EnableHeadersVisualStyles = False
        Me.GrigliaDir.GridColor = System.Drawing.SystemColors.Control
        Me.GrigliaDir.Location = New System.Drawing.Point(2, 121)
        Me.GrigliaDir.MultiSelect = False
        Me.GrigliaDir.Name = "GrigliaDir"
        Me.GrigliaDir.ReadOnly = True
        Me.GrigliaDir.RowHeadersVisible = False
        Me.GrigliaDir.RowTemplate.Height = 17
        Me.GrigliaDir.RowTemplate.ReadOnly = True
        Me.GrigliaDir.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GrigliaDir.Size = New System.Drawing.Size(251, 351)
        Me.GrigliaDir.TabIndex = 76
        '
        'frmCartelle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(536, 474)
        Me.Controls.Add(Me.btnWindows)
        Me.Controls.Add(Me.btnAssegnaUtente)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnOrigine)
        Me.Controls.Add(Me.FGrid2)
        Me.Controls.Add(Me.GrigliaDir)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "frmCartelle"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Gestione Cartelle"
        CType(Me.FGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.GrigliaDir, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

End Sub
    Friend WithEvents FGrid2 As System.Windows.Forms.DataGridView
    Public WithEvents btnAssegnaUtente As System.Windows.Forms.Button
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnWindows As System.Windows.Forms.Button
    Public WithEvents btnRete As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lstComputer As System.Windows.Forms.ListBox
    Public WithEvents btnDocumenti As System.Windows.Forms.Button
    Friend WithEvents btnDeskTop As System.Windows.Forms.Button
    Friend WithEvents btnProgramma As System.Windows.Forms.Button
    Friend WithEvents btnUtente As System.Windows.Forms.Button
    Public WithEvents btnCondivisi As System.Windows.Forms.Button
    Friend WithEvents btnOrigine As System.Windows.Forms.Button
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GrigliaDir As System.Windows.Forms.DataGridView
End Class
