<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSpostamenti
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSpostamenti))
        Me.lbTitolo = New System.Windows.Forms.Label()
        Me.Finestra1 = New System.Windows.Forms.Label()
        Me.Finestra0 = New System.Windows.Forms.Label()
        Me.Finestra2 = New System.Windows.Forms.Label()
        Me.Finestra3 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuIngrandisce = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRipristina = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuChiude = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbTitolo
        '
        Me.lbTitolo.BackColor = System.Drawing.Color.Blue
        Me.lbTitolo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbTitolo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lbTitolo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTitolo.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lbTitolo.Location = New System.Drawing.Point(0, 0)
        Me.lbTitolo.Name = "lbTitolo"
        Me.lbTitolo.Size = New System.Drawing.Size(267, 24)
        Me.lbTitolo.TabIndex = 13
        Me.lbTitolo.Text = "     Barra Titolo"
        Me.lbTitolo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Finestra1
        '
        Me.Finestra1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Finestra1.BackColor = System.Drawing.Color.White
        Me.Finestra1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Finestra1.Image = CType(resources.GetObject("Finestra1.Image"), System.Drawing.Image)
        Me.Finestra1.Location = New System.Drawing.Point(222, 2)
        Me.Finestra1.Name = "Finestra1"
        Me.Finestra1.Size = New System.Drawing.Size(21, 21)
        Me.Finestra1.TabIndex = 17
        Me.Finestra1.Tag = "1"
        '
        'Finestra0
        '
        Me.Finestra0.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Finestra0.BackColor = System.Drawing.Color.White
        Me.Finestra0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Finestra0.Image = CType(resources.GetObject("Finestra0.Image"), System.Drawing.Image)
        Me.Finestra0.Location = New System.Drawing.Point(244, 2)
        Me.Finestra0.Name = "Finestra0"
        Me.Finestra0.Size = New System.Drawing.Size(21, 21)
        Me.Finestra0.TabIndex = 18
        Me.Finestra0.Tag = "0"
        '
        'Finestra2
        '
        Me.Finestra2.BackColor = System.Drawing.Color.White
        Me.Finestra2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Finestra2.Image = CType(resources.GetObject("Finestra2.Image"), System.Drawing.Image)
        Me.Finestra2.Location = New System.Drawing.Point(152, 2)
        Me.Finestra2.Name = "Finestra2"
        Me.Finestra2.Size = New System.Drawing.Size(21, 21)
        Me.Finestra2.TabIndex = 19
        Me.Finestra2.Tag = "2"
        Me.Finestra2.Visible = False
        '
        'Finestra3
        '
        Me.Finestra3.BackColor = System.Drawing.Color.White
        Me.Finestra3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Finestra3.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Finestra3.Image = CType(resources.GetObject("Finestra3.Image"), System.Drawing.Image)
        Me.Finestra3.Location = New System.Drawing.Point(0, 2)
        Me.Finestra3.Name = "Finestra3"
        Me.Finestra3.Size = New System.Drawing.Size(21, 21)
        Me.Finestra3.TabIndex = 20
        Me.Finestra3.Tag = "3"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuIngrandisce, Me.mnuRipristina, Me.ToolStripSeparator2, Me.mnuChiude})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(142, 76)
        '
        'mnuIngrandisce
        '
        Me.mnuIngrandisce.Image = CType(resources.GetObject("mnuIngrandisce.Image"), System.Drawing.Image)
        Me.mnuIngrandisce.Name = "mnuIngrandisce"
        Me.mnuIngrandisce.Size = New System.Drawing.Size(141, 22)
        Me.mnuIngrandisce.Tag = "1"
        Me.mnuIngrandisce.Text = "Ingrandisce"
        '
        'mnuRipristina
        '
        Me.mnuRipristina.Enabled = False
        Me.mnuRipristina.Image = CType(resources.GetObject("mnuRipristina.Image"), System.Drawing.Image)
        Me.mnuRipristina.Name = "mnuRipristina"
        Me.mnuRipristina.Size = New System.Drawing.Size(141, 22)
        Me.mnuRipristina.Tag = "2"
        Me.mnuRipristina.Text = "Ripristina"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(138, 6)
        '
        'mnuChiude
        '
        Me.mnuChiude.Image = CType(resources.GetObject("mnuChiude.Image"), System.Drawing.Image)
        Me.mnuChiude.Name = "mnuChiude"
        Me.mnuChiude.Size = New System.Drawing.Size(141, 22)
        Me.mnuChiude.Tag = "0"
        Me.mnuChiude.Text = "Chiude"
        '
        'frmSpostamenti
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(267, 90)
        Me.Controls.Add(Me.Finestra3)
        Me.Controls.Add(Me.Finestra0)
        Me.Controls.Add(Me.Finestra2)
        Me.Controls.Add(Me.Finestra1)
        Me.Controls.Add(Me.lbTitolo)
        Me.Name = "frmSpostamenti"
        Me.Text = "frmSpostamenti"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbTitolo As System.Windows.Forms.Label
    Friend WithEvents Finestra1 As System.Windows.Forms.Label
    Friend WithEvents Finestra0 As System.Windows.Forms.Label
    Friend WithEvents Finestra2 As System.Windows.Forms.Label
    Friend WithEvents Finestra3 As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuIngrandisce As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRipristina As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuChiude As System.Windows.Forms.ToolStripMenuItem
End Class
