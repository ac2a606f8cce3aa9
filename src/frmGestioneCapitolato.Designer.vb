<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGestioneCapitolato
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
    'Può essere modificata in modalità Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.FGrid1 = New System.Windows.Forms.DataGridView()
        Me.txtOggetto = New System.Windows.Forms.TextBox()
        CType(Me.FGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(152, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(101, 42)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Oggetto dell'Appalto:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FGrid1
        '
        Me.FGrid1.AllowDrop = True
        Me.FGrid1.AllowUserToAddRows = False
        Me.FGrid1.AllowUserToDeleteRows = False
        Me.FGrid1.AllowUserToResizeColumns = False
        Me.FGrid1.AllowUserToResizeRows = False
        Me.FGrid1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FGrid1.BackgroundColor = System.Drawing.SystemColors.Control
        Me.FGrid1.ColumnHeadersHeight = 18
        Me.FGrid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FGrid1.ColumnHeadersVisible = False
        Me.FGrid1.EnableHeadersVisualStyles = False
        Me.FGrid1.Location = New System.Drawing.Point(151, 63)
        Me.FGrid1.Name = "FGrid1"
        Me.FGrid1.ReadOnly = True
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.Yellow
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGrid1.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.FGrid1.RowHeadersVisible = False
        Me.FGrid1.RowHeadersWidth = 20
        Me.FGrid1.RowsDefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGrid1.RowTemplate.Height = 18
        Me.FGrid1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.FGrid1.Size = New System.Drawing.Size(317, 244)
        Me.FGrid1.TabIndex = 5
        '
        'txtOggetto
        '
        Me.txtOggetto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOggetto.Location = New System.Drawing.Point(249, 5)
        Me.txtOggetto.MaxLength = 200
        Me.txtOggetto.Multiline = True
        Me.txtOggetto.Name = "txtOggetto"
        Me.txtOggetto.Size = New System.Drawing.Size(219, 56)
        Me.txtOggetto.TabIndex = 10
        Me.txtOggetto.Text = "Modificato"
        '
        'frmGestioneCapitolato
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(577, 308)
        Me.Controls.Add(Me.txtOggetto)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.FGrid1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MinimizeBox = False
        Me.Name = "frmGestioneCapitolato"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Gestione e Creazione Capitolato Speciale d'Appalto"
        CType(Me.FGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents FGrid1 As System.Windows.Forms.DataGridView
    Friend WithEvents txtOggetto As System.Windows.Forms.TextBox
End Class
