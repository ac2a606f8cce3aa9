<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImmagini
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
		Me.Panel2 = New System.Windows.Forms.Panel()
		Me.lbNoImmagine = New System.Windows.Forms.Label()
		Me.PicLogo = New System.Windows.Forms.PictureBox()
		Me.lbDimensioni = New System.Windows.Forms.Label()
		Me.lbImmagine = New System.Windows.Forms.Label()
		Me.lbIndirizzo = New System.Windows.Forms.Label()
		Me.btnOK = New System.Windows.Forms.Button()
		Me.btnAnnulla = New System.Windows.Forms.Button()
		Me.Panel2.SuspendLayout()
		CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Panel2
		'
		Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Panel2.BackColor = System.Drawing.Color.Cyan
		Me.Panel2.Controls.Add(Me.lbNoImmagine)
		Me.Panel2.Controls.Add(Me.PicLogo)
		Me.Panel2.Controls.Add(Me.lbImmagine)
		Me.Panel2.Controls.Add(Me.lbDimensioni)
		Me.Panel2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Panel2.Location = New System.Drawing.Point(0, 25)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Size = New System.Drawing.Size(352, 398)
		Me.Panel2.TabIndex = 130
		'
		'lbNoImmagine
		'
		Me.lbNoImmagine.BackColor = System.Drawing.Color.White
		Me.lbNoImmagine.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbNoImmagine.ForeColor = System.Drawing.Color.Black
		Me.lbNoImmagine.Location = New System.Drawing.Point(83, 95)
		Me.lbNoImmagine.Name = "lbNoImmagine"
		Me.lbNoImmagine.Size = New System.Drawing.Size(209, 23)
		Me.lbNoImmagine.TabIndex = 141
		Me.lbNoImmagine.Text = "lbNoImmagine"
		Me.lbNoImmagine.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.lbNoImmagine.Visible = False
		'
		'PicLogo
		'
		Me.PicLogo.BackColor = System.Drawing.Color.White
		Me.PicLogo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.PicLogo.Cursor = System.Windows.Forms.Cursors.Default
		Me.PicLogo.Location = New System.Drawing.Point(6, 41)
		Me.PicLogo.Name = "PicLogo"
		Me.PicLogo.Size = New System.Drawing.Size(338, 147)
		Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		Me.PicLogo.TabIndex = 37
		Me.PicLogo.TabStop = False
		'
		'lbDimensioni
		'
		Me.lbDimensioni.BackColor = System.Drawing.Color.Aqua
		Me.lbDimensioni.Cursor = System.Windows.Forms.Cursors.Hand
		Me.lbDimensioni.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbDimensioni.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbDimensioni.Location = New System.Drawing.Point(11, 188)
		Me.lbDimensioni.Name = "lbDimensioni"
		Me.lbDimensioni.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbDimensioni.Size = New System.Drawing.Size(338, 30)
		Me.lbDimensioni.TabIndex = 143
		Me.lbDimensioni.Text = "Adattare il logo alle dimensioni del sovrastante riquadro bianco, che sono quelle " & _
    "che meglio si adattano alla stampa del documento." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
		Me.lbDimensioni.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lbImmagine
		'
		Me.lbImmagine.AutoEllipsis = True
		Me.lbImmagine.BackColor = System.Drawing.Color.Transparent
		Me.lbImmagine.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lbImmagine.Cursor = System.Windows.Forms.Cursors.Hand
		Me.lbImmagine.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbImmagine.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lbImmagine.Location = New System.Drawing.Point(6, 7)
		Me.lbImmagine.Name = "lbImmagine"
		Me.lbImmagine.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbImmagine.Size = New System.Drawing.Size(338, 33)
		Me.lbImmagine.TabIndex = 35
		Me.lbImmagine.Text = "lbImmagine"
		Me.lbImmagine.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lbIndirizzo
		'
		Me.lbIndirizzo.AutoEllipsis = True
		Me.lbIndirizzo.BackColor = System.Drawing.Color.Transparent
		Me.lbIndirizzo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lbIndirizzo.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbIndirizzo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbIndirizzo.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lbIndirizzo.Location = New System.Drawing.Point(0, 0)
		Me.lbIndirizzo.Name = "lbIndirizzo"
		Me.lbIndirizzo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbIndirizzo.Size = New System.Drawing.Size(934, 24)
		Me.lbIndirizzo.TabIndex = 144
		Me.lbIndirizzo.Text = "Indirizzo"
		Me.lbIndirizzo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'btnOK
		'
		Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnOK.AutoSize = True
		Me.btnOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnOK.Location = New System.Drawing.Point(878, 0)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.Size = New System.Drawing.Size(56, 23)
		Me.btnOK.TabIndex = 145
		Me.btnOK.Text = "O.K."
		Me.btnOK.UseVisualStyleBackColor = True
		'
		'btnAnnulla
		'
		Me.btnAnnulla.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnAnnulla.AutoSize = True
		Me.btnAnnulla.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnAnnulla.Location = New System.Drawing.Point(817, 0)
		Me.btnAnnulla.Name = "btnAnnulla"
		Me.btnAnnulla.Size = New System.Drawing.Size(62, 23)
		Me.btnAnnulla.TabIndex = 146
		Me.btnAnnulla.Text = "Annulla"
		Me.btnAnnulla.UseVisualStyleBackColor = True
		'
		'frmImmagini
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.White
		Me.ClientSize = New System.Drawing.Size(934, 424)
		Me.ControlBox = False
		Me.Controls.Add(Me.btnAnnulla)
		Me.Controls.Add(Me.btnOK)
		Me.Controls.Add(Me.lbIndirizzo)
		Me.Controls.Add(Me.Panel2)
		Me.Name = "frmImmagini"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "frmImmagini"
		Me.Panel2.ResumeLayout(false)
		CType(Me.PicLogo,System.ComponentModel.ISupportInitialize).EndInit
		Me.ResumeLayout(false)
		Me.PerformLayout

End Sub
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Public WithEvents lbDimensioni As System.Windows.Forms.Label
    Public WithEvents lbImmagine As System.Windows.Forms.Label
    Public WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents lbNoImmagine As System.Windows.Forms.Label
    Public WithEvents lbIndirizzo As System.Windows.Forms.Label
	Friend WithEvents btnOK As System.Windows.Forms.Button
	Friend WithEvents btnAnnulla As Button
End Class
