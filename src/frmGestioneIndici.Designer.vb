<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGestioneIndici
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
        Me.FGrid1 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lbPrezzario = New System.Windows.Forms.Label()
        Me.lbG = New System.Windows.Forms.Label()
        Me.lbSG = New System.Windows.Forms.Label()
        Me.lbC = New System.Windows.Forms.Label()
        Me.lbClick = New System.Windows.Forms.Label()
        Me.btnAggiunge = New System.Windows.Forms.Button()
        Me.btnElimina = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnEditaCap = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnSalva = New System.Windows.Forms.Button()
        Me.btnCambiaPrezzario = New System.Windows.Forms.Button()
        CType(Me.FGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.FGrid1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.FGrid1.BackgroundColor = System.Drawing.Color.White
        Me.FGrid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FGrid1.ColumnHeadersVisible = False
        Me.FGrid1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn8})
        Me.FGrid1.EnableHeadersVisualStyles = False
        Me.FGrid1.GridColor = System.Drawing.Color.Cyan
        Me.FGrid1.Location = New System.Drawing.Point(0, 128)
        Me.FGrid1.MultiSelect = False
        Me.FGrid1.Name = "FGrid1"
        Me.FGrid1.ReadOnly = True
        Me.FGrid1.RowHeadersVisible = False
        Me.FGrid1.RowTemplate.Height = 18
        Me.FGrid1.RowTemplate.ReadOnly = True
        Me.FGrid1.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FGrid1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FGrid1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FGrid1.Size = New System.Drawing.Size(267, 186)
        Me.FGrid1.StandardTab = True
        Me.FGrid1.TabIndex = 41
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.HeaderText = ""
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn8.Width = 20
        '
        'lbPrezzario
        '
        Me.lbPrezzario.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbPrezzario.BackColor = System.Drawing.Color.Red
        Me.lbPrezzario.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbPrezzario.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPrezzario.ForeColor = System.Drawing.Color.Yellow
        Me.lbPrezzario.Location = New System.Drawing.Point(-2, 26)
        Me.lbPrezzario.Name = "lbPrezzario"
        Me.lbPrezzario.Size = New System.Drawing.Size(269, 24)
        Me.lbPrezzario.TabIndex = 42
        Me.lbPrezzario.Text = "Label1"
        Me.lbPrezzario.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbG
        '
        Me.lbG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbG.BackColor = System.Drawing.Color.Red
        Me.lbG.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbG.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbG.Location = New System.Drawing.Point(-2, 50)
        Me.lbG.Name = "lbG"
        Me.lbG.Size = New System.Drawing.Size(269, 18)
        Me.lbG.TabIndex = 43
        Me.lbG.Text = "Label2"
        Me.lbG.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbSG
        '
        Me.lbSG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbSG.BackColor = System.Drawing.Color.Red
        Me.lbSG.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbSG.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbSG.Location = New System.Drawing.Point(-2, 68)
        Me.lbSG.Name = "lbSG"
        Me.lbSG.Size = New System.Drawing.Size(269, 18)
        Me.lbSG.TabIndex = 44
        Me.lbSG.Text = "Label3"
        Me.lbSG.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbC
        '
        Me.lbC.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbC.BackColor = System.Drawing.Color.Red
        Me.lbC.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbC.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbC.Location = New System.Drawing.Point(-2, 86)
        Me.lbC.Name = "lbC"
        Me.lbC.Size = New System.Drawing.Size(269, 18)
        Me.lbC.TabIndex = 45
        Me.lbC.Text = "Label4"
        Me.lbC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbClick
        '
        Me.lbClick.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbClick.BackColor = System.Drawing.Color.Red
        Me.lbClick.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbClick.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbClick.ForeColor = System.Drawing.Color.Yellow
        Me.lbClick.Location = New System.Drawing.Point(-2, 104)
        Me.lbClick.Name = "lbClick"
        Me.lbClick.Size = New System.Drawing.Size(269, 22)
        Me.lbClick.TabIndex = 46
        Me.lbClick.Text = "Click QUI per la lista dei Capitoli"
        Me.lbClick.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnAggiunge
        '
        Me.btnAggiunge.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAggiunge.BackColor = System.Drawing.SystemColors.Control
        Me.btnAggiunge.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAggiunge.Enabled = False
        Me.btnAggiunge.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAggiunge.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAggiunge.Location = New System.Drawing.Point(130, 1)
        Me.btnAggiunge.Name = "btnAggiunge"
        Me.btnAggiunge.Size = New System.Drawing.Size(92, 24)
        Me.btnAggiunge.TabIndex = 47
        Me.btnAggiunge.Text = "Aggiungi"
        Me.btnAggiunge.UseVisualStyleBackColor = False
        '
        'btnElimina
        '
        Me.btnElimina.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnElimina.BackColor = System.Drawing.SystemColors.Control
        Me.btnElimina.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnElimina.Enabled = False
        Me.btnElimina.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnElimina.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnElimina.Location = New System.Drawing.Point(130, 25)
        Me.btnElimina.Name = "btnElimina"
        Me.btnElimina.Size = New System.Drawing.Size(92, 24)
        Me.btnElimina.TabIndex = 48
        Me.btnElimina.Text = "Elimina Ultimo"
        Me.btnElimina.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(-2, -1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(269, 26)
        Me.Label1.TabIndex = 49
        Me.Label1.Text = "Prezzario Corrente:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'btnEditaCap
        '
        Me.btnEditaCap.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEditaCap.BackColor = System.Drawing.Color.Yellow
        Me.btnEditaCap.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEditaCap.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEditaCap.ForeColor = System.Drawing.Color.Blue
        Me.btnEditaCap.Location = New System.Drawing.Point(1, 1)
        Me.btnEditaCap.Name = "btnEditaCap"
        Me.btnEditaCap.Size = New System.Drawing.Size(130, 48)
        Me.btnEditaCap.TabIndex = 50
        Me.btnEditaCap.Text = "EDITA" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " C a p i t o li"
        Me.btnEditaCap.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.Red
        Me.Panel1.Controls.Add(Me.btnSalva)
        Me.Panel1.Controls.Add(Me.btnElimina)
        Me.Panel1.Controls.Add(Me.btnEditaCap)
        Me.Panel1.Controls.Add(Me.btnAggiunge)
        Me.Panel1.Location = New System.Drawing.Point(1, 149)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(266, 51)
        Me.Panel1.TabIndex = 51
        '
        'btnSalva
        '
        Me.btnSalva.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSalva.BackColor = System.Drawing.SystemColors.Control
        Me.btnSalva.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSalva.Enabled = False
        Me.btnSalva.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSalva.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSalva.Location = New System.Drawing.Point(221, 1)
        Me.btnSalva.Name = "btnSalva"
        Me.btnSalva.Size = New System.Drawing.Size(43, 48)
        Me.btnSalva.TabIndex = 51
        Me.btnSalva.Text = "Salva"
        Me.btnSalva.UseVisualStyleBackColor = False
        '
        'btnCambiaPrezzario
        '
        Me.btnCambiaPrezzario.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCambiaPrezzario.BackColor = System.Drawing.Color.Yellow
        Me.btnCambiaPrezzario.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCambiaPrezzario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCambiaPrezzario.Location = New System.Drawing.Point(184, 1)
        Me.btnCambiaPrezzario.Name = "btnCambiaPrezzario"
        Me.btnCambiaPrezzario.Size = New System.Drawing.Size(82, 22)
        Me.btnCambiaPrezzario.TabIndex = 52
        Me.btnCambiaPrezzario.TabStop = False
        Me.btnCambiaPrezzario.Text = "CAMBIA"
        Me.btnCambiaPrezzario.UseVisualStyleBackColor = False
        '
        'frmGestioneIndici
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Bisque
        Me.ClientSize = New System.Drawing.Size(267, 314)
        Me.Controls.Add(Me.btnCambiaPrezzario)
        Me.Controls.Add(Me.lbPrezzario)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbClick)
        Me.Controls.Add(Me.lbC)
        Me.Controls.Add(Me.lbSG)
        Me.Controls.Add(Me.lbG)
        Me.Controls.Add(Me.FGrid1)
        Me.Name = "frmGestioneIndici"
        Me.ShowInTaskbar = False
        Me.Text = "frmGrigliaIndici"
        CType(Me.FGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FGrid1 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lbPrezzario As System.Windows.Forms.Label
    Friend WithEvents lbG As System.Windows.Forms.Label
    Friend WithEvents lbSG As System.Windows.Forms.Label
    Friend WithEvents lbC As System.Windows.Forms.Label
    Friend WithEvents lbClick As System.Windows.Forms.Label
    Friend WithEvents btnAggiunge As System.Windows.Forms.Button
    Friend WithEvents btnElimina As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnEditaCap As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnSalva As System.Windows.Forms.Button
    Friend WithEvents btnCambiaPrezzario As System.Windows.Forms.Button
End Class
