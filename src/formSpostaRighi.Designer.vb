<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class formSpostaRighi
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(formSpostaRighi))
        Me.btnMove1 = New System.Windows.Forms.Button()
        Me.btnMeno = New System.Windows.Forms.Button()
        Me.btnPiu = New System.Windows.Forms.Button()
        Me.btnMove2 = New System.Windows.Forms.Button()
        Me.btnSposta = New System.Windows.Forms.Button()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.SuspendLayout()
        '
        'btnMove1
        '
        Me.btnMove1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMove1.BackColor = System.Drawing.Color.Yellow
        Me.btnMove1.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.btnMove1.FlatAppearance.BorderSize = 2
        Me.btnMove1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnMove1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMove1.Image = CType(resources.GetObject("btnMove1.Image"), System.Drawing.Image)
        Me.btnMove1.Location = New System.Drawing.Point(0, 0)
        Me.btnMove1.Name = "btnMove1"
        Me.btnMove1.Size = New System.Drawing.Size(120, 28)
        Me.btnMove1.TabIndex = 120
        Me.btnMove1.UseVisualStyleBackColor = False
        '
        'btnMeno
        '
        Me.btnMeno.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMeno.BackColor = System.Drawing.Color.Yellow
        Me.btnMeno.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.btnMeno.FlatAppearance.BorderSize = 2
        Me.btnMeno.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnMeno.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMeno.Image = CType(resources.GetObject("btnMeno.Image"), System.Drawing.Image)
        Me.btnMeno.Location = New System.Drawing.Point(0, 123)
        Me.btnMeno.Name = "btnMeno"
        Me.btnMeno.Size = New System.Drawing.Size(120, 28)
        Me.btnMeno.TabIndex = 123
        Me.btnMeno.UseVisualStyleBackColor = False
        Me.btnMeno.Visible = False
        '
        'btnPiu
        '
        Me.btnPiu.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPiu.BackColor = System.Drawing.Color.Yellow
        Me.btnPiu.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.btnPiu.FlatAppearance.BorderSize = 2
        Me.btnPiu.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnPiu.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPiu.Image = CType(resources.GetObject("btnPiu.Image"), System.Drawing.Image)
        Me.btnPiu.Location = New System.Drawing.Point(0, 91)
        Me.btnPiu.Name = "btnPiu"
        Me.btnPiu.Size = New System.Drawing.Size(120, 28)
        Me.btnPiu.TabIndex = 122
        Me.btnPiu.UseVisualStyleBackColor = False
        Me.btnPiu.Visible = False
        '
        'btnMove2
        '
        Me.btnMove2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMove2.BackColor = System.Drawing.Color.Yellow
        Me.btnMove2.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.btnMove2.FlatAppearance.BorderSize = 2
        Me.btnMove2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnMove2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMove2.Image = CType(resources.GetObject("btnMove2.Image"), System.Drawing.Image)
        Me.btnMove2.Location = New System.Drawing.Point(0, 30)
        Me.btnMove2.Name = "btnMove2"
        Me.btnMove2.Size = New System.Drawing.Size(120, 28)
        Me.btnMove2.TabIndex = 121
        Me.btnMove2.UseVisualStyleBackColor = False
        '
        'btnSposta
        '
        Me.btnSposta.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSposta.BackColor = System.Drawing.Color.Yellow
        Me.btnSposta.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.btnSposta.FlatAppearance.BorderSize = 2
        Me.btnSposta.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnSposta.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSposta.Location = New System.Drawing.Point(0, 62)
        Me.btnSposta.Name = "btnSposta"
        Me.btnSposta.Size = New System.Drawing.Size(120, 28)
        Me.btnSposta.TabIndex = 124
        Me.btnSposta.Text = "Sposta"
        Me.btnSposta.UseVisualStyleBackColor = False
        Me.btnSposta.Visible = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.LinkArea = New System.Windows.Forms.LinkArea(54, 9)
        Me.LinkLabel1.Location = New System.Drawing.Point(0, 171)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(70, 96)
        Me.LinkLabel1.TabIndex = 126
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Fare clic sulla Nuova Posizione del Rigo Selezionato" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ANNULLA"
        Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LinkLabel1.UseCompatibleTextRendering = True
        Me.LinkLabel1.Visible = False
        '
        'frmSpostaRighi
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(120, 409)
        Me.ControlBox = False
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.btnSposta)
        Me.Controls.Add(Me.btnMove1)
        Me.Controls.Add(Me.btnMeno)
        Me.Controls.Add(Me.btnPiu)
        Me.Controls.Add(Me.btnMove2)
        Me.Name = "frmSpostaRighi"
        Me.Text = "frmSpostaRighi"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnMove1 As System.Windows.Forms.Button
    Friend WithEvents btnMeno As System.Windows.Forms.Button
    Friend WithEvents btnPiu As System.Windows.Forms.Button
    Friend WithEvents btnMove2 As System.Windows.Forms.Button
    Friend WithEvents btnSposta As System.Windows.Forms.Button
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
End Class
