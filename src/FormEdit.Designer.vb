<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormEdit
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormEdit))
        Me.lbQuestion = New System.Windows.Forms.Label()
        Me.pnlHelp = New System.Windows.Forms.Panel()
        Me.lbHelp = New System.Windows.Forms.Label()
        Me.txtTriangolino = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtEdit = New System.Windows.Forms.TextBox()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AnnullaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RipristinaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TagliaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopiaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IncollaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EliminaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.SelezionaTuttoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlHelp.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbQuestion
        '
        Me.lbQuestion.BackColor = System.Drawing.Color.Cyan
        Me.lbQuestion.Image = CType(resources.GetObject("lbQuestion.Image"), System.Drawing.Image)
        Me.lbQuestion.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbQuestion.Location = New System.Drawing.Point(141, 36)
        Me.lbQuestion.Name = "lbQuestion"
        Me.lbQuestion.Size = New System.Drawing.Size(18, 20)
        Me.lbQuestion.TabIndex = 18
        Me.lbQuestion.Visible = False
        '
        'pnlHelp
        '
        Me.pnlHelp.BackColor = System.Drawing.Color.White
        Me.pnlHelp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlHelp.Controls.Add(Me.lbHelp)
        Me.pnlHelp.Controls.Add(Me.txtTriangolino)
        Me.pnlHelp.Location = New System.Drawing.Point(0, 36)
        Me.pnlHelp.Name = "pnlHelp"
        Me.pnlHelp.Size = New System.Drawing.Size(126, 21)
        Me.pnlHelp.TabIndex = 16
        Me.pnlHelp.Visible = False
        '
        'lbHelp
        '
        Me.lbHelp.BackColor = System.Drawing.Color.White
        Me.lbHelp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbHelp.Location = New System.Drawing.Point(18, 0)
        Me.lbHelp.Name = "lbHelp"
        Me.lbHelp.Size = New System.Drawing.Size(60, 21)
        Me.lbHelp.TabIndex = 8
        Me.lbHelp.Text = "lbHelp"
        Me.lbHelp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbHelp.Visible = False
        '
        'txtTriangolino
        '
        Me.txtTriangolino.BackColor = System.Drawing.Color.Blue
        Me.txtTriangolino.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtTriangolino.ImageList = Me.ImageList1
        Me.txtTriangolino.Location = New System.Drawing.Point(0, 0)
        Me.txtTriangolino.Name = "txtTriangolino"
        Me.txtTriangolino.Size = New System.Drawing.Size(18, 19)
        Me.txtTriangolino.TabIndex = 9
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "TriangoloDestra.ico")
        Me.ImageList1.Images.SetKeyName(1, "TriangoloGiu.ico")
        Me.ImageList1.Images.SetKeyName(2, "blue-document-resize.png")
        Me.ImageList1.Images.SetKeyName(3, "TriangoloGiu.ico")
        Me.ImageList1.Images.SetKeyName(4, "Rombo.ico")
        Me.ImageList1.Images.SetKeyName(5, "Menu.ico")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(120, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Label1"
        Me.Label1.Visible = False
        '
        'txtEdit
        '
        Me.txtEdit.AcceptsTab = True
        Me.txtEdit.BackColor = System.Drawing.Color.Yellow
        Me.txtEdit.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEdit.ForeColor = System.Drawing.Color.Black
        Me.txtEdit.Location = New System.Drawing.Point(0, 0)
        Me.txtEdit.Multiline = True
        Me.txtEdit.Name = "txtEdit"
        Me.txtEdit.Size = New System.Drawing.Size(92, 18)
        Me.txtEdit.TabIndex = 15
        Me.txtEdit.Text = "txtEdit"
        Me.txtEdit.WordWrap = False
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem4})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip2.ShowImageMargin = False
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(81, 26)
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(80, 22)
        Me.ToolStripMenuItem4.Text = "Copia"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AnnullaToolStripMenuItem, Me.RipristinaToolStripMenuItem, Me.ToolStripSeparator1, Me.TagliaToolStripMenuItem, Me.CopiaToolStripMenuItem, Me.IncollaToolStripMenuItem, Me.EliminaToolStripMenuItem, Me.ToolStripSeparator2, Me.SelezionaTuttoToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.ShowImageMargin = False
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(130, 170)
        '
        'AnnullaToolStripMenuItem
        '
        Me.AnnullaToolStripMenuItem.Enabled = False
        Me.AnnullaToolStripMenuItem.Name = "AnnullaToolStripMenuItem"
        Me.AnnullaToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.AnnullaToolStripMenuItem.Text = "Annulla"
        '
        'RipristinaToolStripMenuItem
        '
        Me.RipristinaToolStripMenuItem.Enabled = False
        Me.RipristinaToolStripMenuItem.Name = "RipristinaToolStripMenuItem"
        Me.RipristinaToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.RipristinaToolStripMenuItem.Text = "Ripristina"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(126, 6)
        '
        'TagliaToolStripMenuItem
        '
        Me.TagliaToolStripMenuItem.Enabled = False
        Me.TagliaToolStripMenuItem.Name = "TagliaToolStripMenuItem"
        Me.TagliaToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.TagliaToolStripMenuItem.Text = "Taglia"
        '
        'CopiaToolStripMenuItem
        '
        Me.CopiaToolStripMenuItem.Enabled = False
        Me.CopiaToolStripMenuItem.Name = "CopiaToolStripMenuItem"
        Me.CopiaToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.CopiaToolStripMenuItem.Text = "Copia"
        '
        'IncollaToolStripMenuItem
        '
        Me.IncollaToolStripMenuItem.Enabled = False
        Me.IncollaToolStripMenuItem.Name = "IncollaToolStripMenuItem"
        Me.IncollaToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.IncollaToolStripMenuItem.Text = "Incolla"
        '
        'EliminaToolStripMenuItem
        '
        Me.EliminaToolStripMenuItem.Enabled = False
        Me.EliminaToolStripMenuItem.Name = "EliminaToolStripMenuItem"
        Me.EliminaToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.EliminaToolStripMenuItem.Text = "Elimina"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(126, 6)
        '
        'SelezionaTuttoToolStripMenuItem
        '
        Me.SelezionaTuttoToolStripMenuItem.Name = "SelezionaTuttoToolStripMenuItem"
        Me.SelezionaTuttoToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.SelezionaTuttoToolStripMenuItem.Text = "Seleziona Tutto"
        '
        'FormEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(228, 89)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlHelp)
        Me.Controls.Add(Me.lbQuestion)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtEdit)
        Me.KeyPreview = True
        Me.Name = "FormEdit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "FormEdit"
        Me.pnlHelp.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbQuestion As System.Windows.Forms.Label
    Friend WithEvents pnlHelp As System.Windows.Forms.Panel
    Friend WithEvents lbHelp As System.Windows.Forms.Label
    Friend WithEvents txtTriangolino As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtEdit As System.Windows.Forms.TextBox
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AnnullaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RipristinaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TagliaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopiaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IncollaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EliminaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SelezionaTuttoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
End Class
