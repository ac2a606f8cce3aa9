<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGestionePrezzari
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGestionePrezzari))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.grpUtentePrez = New System.Windows.Forms.GroupBox()
        Me.txtUtente = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPrefisso = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.grpCopiaPrez = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.grpUtentePrez.SuspendLayout()
        Me.grpCopiaPrez.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(9, 258)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(288, 38)
        Me.Button1.TabIndex = 121
        Me.Button1.Text = "Crea un Nuovo Prezzario Utente con il Prefisso e il Nome sopra indicati"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Cornsilk
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(7, 23)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(292, 175)
        Me.Label3.TabIndex = 122
        Me.Label3.Text = resources.GetString("Label3.Text")
        '
        'grpUtentePrez
        '
        Me.grpUtentePrez.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpUtentePrez.Controls.Add(Me.txtUtente)
        Me.grpUtentePrez.Controls.Add(Me.Label2)
        Me.grpUtentePrez.Controls.Add(Me.txtPrefisso)
        Me.grpUtentePrez.Controls.Add(Me.Label5)
        Me.grpUtentePrez.Controls.Add(Me.Label3)
        Me.grpUtentePrez.Controls.Add(Me.Button1)
        Me.grpUtentePrez.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpUtentePrez.Location = New System.Drawing.Point(16, 12)
        Me.grpUtentePrez.Name = "grpUtentePrez"
        Me.grpUtentePrez.Size = New System.Drawing.Size(310, 342)
        Me.grpUtentePrez.TabIndex = 127
        Me.grpUtentePrez.TabStop = False
        Me.grpUtentePrez.Text = "Prezzari UTENTE"
        '
        'txtUtente
        '
        Me.txtUtente.Location = New System.Drawing.Point(67, 227)
        Me.txtUtente.MaxLength = 20
        Me.txtUtente.Name = "txtUtente"
        Me.txtUtente.Size = New System.Drawing.Size(230, 22)
        Me.txtUtente.TabIndex = 125
        Me.txtUtente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(66, 210)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(158, 13)
        Me.Label2.TabIndex = 126
        Me.Label2.Text = "Nome del Prezzario Utente"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPrefisso
        '
        Me.txtPrefisso.Location = New System.Drawing.Point(7, 227)
        Me.txtPrefisso.MaxLength = 3
        Me.txtPrefisso.Name = "txtPrefisso"
        Me.txtPrefisso.Size = New System.Drawing.Size(51, 22)
        Me.txtPrefisso.TabIndex = 123
        Me.txtPrefisso.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(6, 210)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 13)
        Me.Label5.TabIndex = 124
        Me.Label5.Text = "Prefisso"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpCopiaPrez
        '
        Me.grpCopiaPrez.Controls.Add(Me.Label1)
        Me.grpCopiaPrez.Controls.Add(Me.TextBox3)
        Me.grpCopiaPrez.Controls.Add(Me.Label6)
        Me.grpCopiaPrez.Controls.Add(Me.Label7)
        Me.grpCopiaPrez.Controls.Add(Me.Button2)
        Me.grpCopiaPrez.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpCopiaPrez.Location = New System.Drawing.Point(16, 372)
        Me.grpCopiaPrez.Name = "grpCopiaPrez"
        Me.grpCopiaPrez.Size = New System.Drawing.Size(310, 254)
        Me.grpCopiaPrez.TabIndex = 128
        Me.grpCopiaPrez.TabStop = False
        Me.grpCopiaPrez.Text = "Copia da Prezzari UFFICIALI"
        Me.grpCopiaPrez.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Cornsilk
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 201)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(293, 31)
        Me.Label1.TabIndex = 125
        Me.Label1.Text = "Valorizzare il Campo % se si vuole copiare il prezzario incrementando i prezzi de" & _
            "i singoli articoli con il valore digitato"
        '
        'TextBox3
        '
        Me.TextBox3.Enabled = False
        Me.TextBox3.Location = New System.Drawing.Point(7, 174)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(69, 22)
        Me.TextBox3.TabIndex = 123
        Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(6, 143)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 26)
        Me.Label6.TabIndex = 124
        Me.Label6.Text = "Incremento" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(%)"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Cornsilk
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(7, 23)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(292, 119)
        Me.Label7.TabIndex = 122
        Me.Label7.Text = resources.GetString("Label7.Text")
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(84, 145)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(178, 53)
        Me.Button2.TabIndex = 121
        Me.Button2.Text = "Copia il Prezzario Selezionato"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.grpCopiaPrez)
        Me.Panel1.Controls.Add(Me.grpUtentePrez)
        Me.Panel1.Location = New System.Drawing.Point(250, 1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(343, 644)
        Me.Panel1.TabIndex = 129
        '
        'frmGestionePrezzari
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(597, 648)
        Me.Controls.Add(Me.Panel1)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frmGestionePrezzari"
        Me.ShowIcon = False
        Me.Text = "Gestione Prezzari"
        Me.grpUtentePrez.ResumeLayout(False)
        Me.grpUtentePrez.PerformLayout()
        Me.grpCopiaPrez.ResumeLayout(False)
        Me.grpCopiaPrez.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents grpUtentePrez As System.Windows.Forms.GroupBox
    Friend WithEvents txtPrefisso As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents grpCopiaPrez As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents txtUtente As TextBox
    Friend WithEvents Label2 As Label
End Class
