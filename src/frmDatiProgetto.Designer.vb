<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatiProgetto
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtEnte = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSede = New System.Windows.Forms.TextBox()
        Me.chLogo = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtLavori = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtImpresa = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtContratto = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtAttoSottomissione = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtInail = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtPosizione = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtScadenza = New System.Windows.Forms.TextBox()
        Me.grGara = New System.Windows.Forms.GroupBox()
        Me.optNessuno = New System.Windows.Forms.RadioButton()
        Me.optRibasso = New System.Windows.Forms.RadioButton()
        Me.optAumento = New System.Windows.Forms.RadioButton()
        Me.optOfferta = New System.Windows.Forms.RadioButton()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtPercentuale = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.grIncrementi = New System.Windows.Forms.GroupBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtIncremento1 = New System.Windows.Forms.TextBox()
        Me.txtDescrIncremento1 = New System.Windows.Forms.TextBox()
        Me.txtIncremento2 = New System.Windows.Forms.TextBox()
        Me.txtDescrIncremento2 = New System.Windows.Forms.TextBox()
        Me.txtIncremento3 = New System.Windows.Forms.TextBox()
        Me.txtDescrIncremento3 = New System.Windows.Forms.TextBox()
        Me.grGara.SuspendLayout()
        Me.grIncrementi.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(4, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(404, 16)
        Me.Label1.Text = "Ente Appaltante"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Navy
        Me.Label2.Location = New System.Drawing.Point(18, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(185, 16)
        Me.Label2.Text = "Denominazione"
        '
        'txtEnte
        '
        Me.txtEnte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEnte.Location = New System.Drawing.Point(210, 27)
        Me.txtEnte.Name = "txtEnte"
        Me.txtEnte.Size = New System.Drawing.Size(640, 21)
        Me.txtEnte.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Navy
        Me.Label3.Location = New System.Drawing.Point(18, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(185, 16)
        Me.Label3.Text = "Sede / Ufficio"
        '
        'txtSede
        '
        Me.txtSede.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSede.Location = New System.Drawing.Point(210, 53)
        Me.txtSede.Name = "txtSede"
        Me.txtSede.Size = New System.Drawing.Size(640, 21)
        Me.txtSede.TabIndex = 2
        '
        'chLogo
        '
        Me.chLogo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chLogo.Location = New System.Drawing.Point(210, 79)
        Me.chLogo.Name = "chLogo"
        Me.chLogo.Size = New System.Drawing.Size(640, 20)
        Me.chLogo.TabIndex = 3
        Me.chLogo.Text = "Intestazione dei documenti con il Logo Utente (LogoUtente.Txt e LogoUtente.Bmp nella cartella del programma)"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(4, 108)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(404, 16)
        Me.Label4.Text = "Lavori, Impresa e Contratto"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Navy
        Me.Label5.Location = New System.Drawing.Point(18, 132)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(185, 16)
        Me.Label5.Text = "Oggetto dei Lavori"
        '
        'txtLavori
        '
        Me.txtLavori.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLavori.Location = New System.Drawing.Point(210, 129)
        Me.txtLavori.Name = "txtLavori"
        Me.txtLavori.Size = New System.Drawing.Size(640, 21)
        Me.txtLavori.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Navy
        Me.Label6.Location = New System.Drawing.Point(18, 158)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(185, 16)
        Me.Label6.Text = "Impresa"
        '
        'txtImpresa
        '
        Me.txtImpresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtImpresa.Location = New System.Drawing.Point(210, 155)
        Me.txtImpresa.Name = "txtImpresa"
        Me.txtImpresa.Size = New System.Drawing.Size(640, 21)
        Me.txtImpresa.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Navy
        Me.Label7.Location = New System.Drawing.Point(18, 184)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(185, 16)
        Me.Label7.Text = "Contratto"
        '
        'txtContratto
        '
        Me.txtContratto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContratto.Location = New System.Drawing.Point(210, 181)
        Me.txtContratto.Name = "txtContratto"
        Me.txtContratto.Size = New System.Drawing.Size(640, 21)
        Me.txtContratto.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Navy
        Me.Label8.Location = New System.Drawing.Point(18, 210)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(185, 16)
        Me.Label8.Text = "Atto di Sottomissione"
        '
        'txtAttoSottomissione
        '
        Me.txtAttoSottomissione.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAttoSottomissione.Location = New System.Drawing.Point(210, 207)
        Me.txtAttoSottomissione.Name = "txtAttoSottomissione"
        Me.txtAttoSottomissione.Size = New System.Drawing.Size(640, 21)
        Me.txtAttoSottomissione.TabIndex = 7
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(4, 238)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(404, 16)
        Me.Label9.Text = "Assicurazione INAIL dell'Impresa"
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Navy
        Me.Label10.Location = New System.Drawing.Point(18, 262)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(185, 16)
        Me.Label10.Text = "Sede INAIL di"
        '
        'txtInail
        '
        Me.txtInail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInail.Location = New System.Drawing.Point(210, 259)
        Me.txtInail.Name = "txtInail"
        Me.txtInail.Size = New System.Drawing.Size(300, 21)
        Me.txtInail.TabIndex = 8
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Navy
        Me.Label11.Location = New System.Drawing.Point(18, 288)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(185, 16)
        Me.Label11.Text = "Posizione assicurativa n."
        '
        'txtPosizione
        '
        Me.txtPosizione.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPosizione.Location = New System.Drawing.Point(210, 285)
        Me.txtPosizione.Name = "txtPosizione"
        Me.txtPosizione.Size = New System.Drawing.Size(200, 21)
        Me.txtPosizione.TabIndex = 9
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Navy
        Me.Label12.Location = New System.Drawing.Point(18, 314)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(185, 16)
        Me.Label12.Text = "Scadenza (gg/mm/aaaa)"
        '
        'txtScadenza
        '
        Me.txtScadenza.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtScadenza.Location = New System.Drawing.Point(210, 311)
        Me.txtScadenza.Name = "txtScadenza"
        Me.txtScadenza.Size = New System.Drawing.Size(100, 21)
        Me.txtScadenza.TabIndex = 10
        '
        'grGara
        '
        Me.grGara.Controls.Add(Me.optNessuno)
        Me.grGara.Controls.Add(Me.optRibasso)
        Me.grGara.Controls.Add(Me.optAumento)
        Me.grGara.Controls.Add(Me.optOfferta)
        Me.grGara.Controls.Add(Me.Label13)
        Me.grGara.Controls.Add(Me.txtPercentuale)
        Me.grGara.Controls.Add(Me.Label14)
        Me.grGara.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grGara.Location = New System.Drawing.Point(4, 342)
        Me.grGara.Name = "grGara"
        Me.grGara.Size = New System.Drawing.Size(420, 116)
        Me.grGara.TabIndex = 11
        Me.grGara.TabStop = False
        Me.grGara.Text = "Criterio di Gara"
        '
        'optNessuno
        '
        Me.optNessuno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNessuno.Location = New System.Drawing.Point(12, 20)
        Me.optNessuno.Name = "optNessuno"
        Me.optNessuno.Size = New System.Drawing.Size(190, 20)
        Me.optNessuno.TabIndex = 0
        Me.optNessuno.Text = "Nessuno"
        '
        'optRibasso
        '
        Me.optRibasso.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optRibasso.Location = New System.Drawing.Point(12, 42)
        Me.optRibasso.Name = "optRibasso"
        Me.optRibasso.Size = New System.Drawing.Size(190, 20)
        Me.optRibasso.TabIndex = 1
        Me.optRibasso.Text = "Ribasso Contrattuale"
        '
        'optAumento
        '
        Me.optAumento.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAumento.Location = New System.Drawing.Point(12, 64)
        Me.optAumento.Name = "optAumento"
        Me.optAumento.Size = New System.Drawing.Size(190, 20)
        Me.optAumento.TabIndex = 2
        Me.optAumento.Text = "Aumento Contrattuale"
        '
        'optOfferta
        '
        Me.optOfferta.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optOfferta.Location = New System.Drawing.Point(12, 86)
        Me.optOfferta.Name = "optOfferta"
        Me.optOfferta.Size = New System.Drawing.Size(190, 20)
        Me.optOfferta.TabIndex = 3
        Me.optOfferta.Text = "Offerta Prezzi Unitari"
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Navy
        Me.Label13.Location = New System.Drawing.Point(220, 44)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(100, 16)
        Me.Label13.Text = "Percentuale"
        '
        'txtPercentuale
        '
        Me.txtPercentuale.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPercentuale.Location = New System.Drawing.Point(220, 62)
        Me.txtPercentuale.Name = "txtPercentuale"
        Me.txtPercentuale.Size = New System.Drawing.Size(80, 21)
        Me.txtPercentuale.TabIndex = 4
        Me.txtPercentuale.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(303, 65)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(20, 16)
        Me.Label14.Text = "%"
        '
        'grIncrementi
        '
        Me.grIncrementi.Controls.Add(Me.Label15)
        Me.grIncrementi.Controls.Add(Me.Label16)
        Me.grIncrementi.Controls.Add(Me.txtIncremento1)
        Me.grIncrementi.Controls.Add(Me.txtDescrIncremento1)
        Me.grIncrementi.Controls.Add(Me.txtIncremento2)
        Me.grIncrementi.Controls.Add(Me.txtDescrIncremento2)
        Me.grIncrementi.Controls.Add(Me.txtIncremento3)
        Me.grIncrementi.Controls.Add(Me.txtDescrIncremento3)
        Me.grIncrementi.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grIncrementi.Location = New System.Drawing.Point(432, 342)
        Me.grIncrementi.Name = "grIncrementi"
        Me.grIncrementi.Size = New System.Drawing.Size(420, 116)
        Me.grIncrementi.TabIndex = 12
        Me.grIncrementi.TabStop = False
        Me.grIncrementi.Text = "Incrementi Percentuali sull'Importo dei Lavori"
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Navy
        Me.Label15.Location = New System.Drawing.Point(12, 20)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(70, 16)
        Me.Label15.Text = "%"
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Navy
        Me.Label16.Location = New System.Drawing.Point(90, 20)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(300, 16)
        Me.Label16.Text = "Descrizione"
        '
        'txtIncremento1
        '
        Me.txtIncremento1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIncremento1.Location = New System.Drawing.Point(12, 38)
        Me.txtIncremento1.Name = "txtIncremento1"
        Me.txtIncremento1.Size = New System.Drawing.Size(70, 21)
        Me.txtIncremento1.TabIndex = 0
        Me.txtIncremento1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDescrIncremento1
        '
        Me.txtDescrIncremento1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescrIncremento1.Location = New System.Drawing.Point(90, 38)
        Me.txtDescrIncremento1.Name = "txtDescrIncremento1"
        Me.txtDescrIncremento1.Size = New System.Drawing.Size(318, 21)
        Me.txtDescrIncremento1.TabIndex = 1
        '
        'txtIncremento2
        '
        Me.txtIncremento2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIncremento2.Location = New System.Drawing.Point(12, 62)
        Me.txtIncremento2.Name = "txtIncremento2"
        Me.txtIncremento2.Size = New System.Drawing.Size(70, 21)
        Me.txtIncremento2.TabIndex = 2
        Me.txtIncremento2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDescrIncremento2
        '
        Me.txtDescrIncremento2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescrIncremento2.Location = New System.Drawing.Point(90, 62)
        Me.txtDescrIncremento2.Name = "txtDescrIncremento2"
        Me.txtDescrIncremento2.Size = New System.Drawing.Size(318, 21)
        Me.txtDescrIncremento2.TabIndex = 3
        '
        'txtIncremento3
        '
        Me.txtIncremento3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIncremento3.Location = New System.Drawing.Point(12, 86)
        Me.txtIncremento3.Name = "txtIncremento3"
        Me.txtIncremento3.Size = New System.Drawing.Size(70, 21)
        Me.txtIncremento3.TabIndex = 4
        Me.txtIncremento3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDescrIncremento3
        '
        Me.txtDescrIncremento3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescrIncremento3.Location = New System.Drawing.Point(90, 86)
        Me.txtDescrIncremento3.Name = "txtDescrIncremento3"
        Me.txtDescrIncremento3.Size = New System.Drawing.Size(318, 21)
        Me.txtDescrIncremento3.TabIndex = 5
        '
        'frmDatiProgetto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(860, 462)
        Me.Controls.Add(Me.grIncrementi)
        Me.Controls.Add(Me.grGara)
        Me.Controls.Add(Me.txtScadenza)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtPosizione)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtInail)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtAttoSottomissione)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtContratto)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtImpresa)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtLavori)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.chLogo)
        Me.Controls.Add(Me.txtSede)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtEnte)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.MinimizeBox = False
        Me.Name = "frmDatiProgetto"
        Me.ShowInTaskbar = False
        Me.Text = "Dati Generali del Progetto"
        Me.grGara.ResumeLayout(False)
        Me.grGara.PerformLayout()
        Me.grIncrementi.ResumeLayout(False)
        Me.grIncrementi.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtEnte As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtSede As System.Windows.Forms.TextBox
    Friend WithEvents chLogo As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtLavori As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtImpresa As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtContratto As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtAttoSottomissione As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtInail As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtPosizione As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtScadenza As System.Windows.Forms.TextBox
    Friend WithEvents grGara As System.Windows.Forms.GroupBox
    Friend WithEvents optNessuno As System.Windows.Forms.RadioButton
    Friend WithEvents optRibasso As System.Windows.Forms.RadioButton
    Friend WithEvents optAumento As System.Windows.Forms.RadioButton
    Friend WithEvents optOfferta As System.Windows.Forms.RadioButton
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtPercentuale As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents grIncrementi As System.Windows.Forms.GroupBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtIncremento1 As System.Windows.Forms.TextBox
    Friend WithEvents txtDescrIncremento1 As System.Windows.Forms.TextBox
    Friend WithEvents txtIncremento2 As System.Windows.Forms.TextBox
    Friend WithEvents txtDescrIncremento2 As System.Windows.Forms.TextBox
    Friend WithEvents txtIncremento3 As System.Windows.Forms.TextBox
    Friend WithEvents txtDescrIncremento3 As System.Windows.Forms.TextBox
End Class
