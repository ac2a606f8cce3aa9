<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCerca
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
        Me.btnTrovaGiu = New System.Windows.Forms.Button()
        Me.txtTesto = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.optPrezzario = New System.Windows.Forms.RadioButton()
        Me.optTutto = New System.Windows.Forms.RadioButton()
        Me.optCaptilo = New System.Windows.Forms.RadioButton()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.btnSostituisci = New System.Windows.Forms.Button()
        Me.btnTutto = New System.Windows.Forms.Button()
        Me.txtSostituisciCon = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.optGiu = New System.Windows.Forms.RadioButton()
        Me.optSu = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnTrovaGiu
        '
        Me.btnTrovaGiu.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTrovaGiu.Location = New System.Drawing.Point(263, 278)
        Me.btnTrovaGiu.Name = "btnTrovaGiu"
        Me.btnTrovaGiu.Size = New System.Drawing.Size(116, 22)
        Me.btnTrovaGiu.TabIndex = 2
        Me.btnTrovaGiu.TabStop = False
        Me.btnTrovaGiu.Text = "Trova successivo"
        Me.btnTrovaGiu.UseVisualStyleBackColor = True
        '
        'txtTesto
        '
        Me.txtTesto.Location = New System.Drawing.Point(94, 17)
        Me.txtTesto.Name = "txtTesto"
        Me.txtTesto.Size = New System.Drawing.Size(285, 20)
        Me.txtTesto.TabIndex = 1
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.optPrezzario)
        Me.GroupBox2.Controls.Add(Me.optTutto)
        Me.GroupBox2.Controls.Add(Me.optCaptilo)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 41)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(342, 62)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Cerca in:"
        '
        'optPrezzario
        '
        Me.optPrezzario.AutoSize = True
        Me.optPrezzario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optPrezzario.Location = New System.Drawing.Point(201, 28)
        Me.optPrezzario.Name = "optPrezzario"
        Me.optPrezzario.Size = New System.Drawing.Size(114, 17)
        Me.optPrezzario.TabIndex = 2
        Me.optPrezzario.Text = "&Intero Prezzario"
        Me.optPrezzario.UseVisualStyleBackColor = True
        Me.optPrezzario.Visible = False
        '
        'optTutto
        '
        Me.optTutto.AutoSize = True
        Me.optTutto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTutto.Location = New System.Drawing.Point(9, 37)
        Me.optTutto.Name = "optTutto"
        Me.optTutto.Size = New System.Drawing.Size(118, 17)
        Me.optTutto.TabIndex = 1
        Me.optTutto.Text = "&Tutto il Computo"
        Me.optTutto.UseVisualStyleBackColor = True
        '
        'optCaptilo
        '
        Me.optCaptilo.AutoSize = True
        Me.optCaptilo.Checked = True
        Me.optCaptilo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCaptilo.Location = New System.Drawing.Point(8, 17)
        Me.optCaptilo.Name = "optCaptilo"
        Me.optCaptilo.Size = New System.Drawing.Size(123, 17)
        Me.optCaptilo.TabIndex = 0
        Me.optCaptilo.TabStop = True
        Me.optCaptilo.Text = "&Capitolo Corrente"
        Me.optCaptilo.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox1.Location = New System.Drawing.Point(19, 19)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(145, 17)
        Me.CheckBox1.TabIndex = 12
        Me.CheckBox1.Text = "Maiuscole/minuscole"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'btnSostituisci
        '
        Me.btnSostituisci.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSostituisci.Location = New System.Drawing.Point(17, 278)
        Me.btnSostituisci.Name = "btnSostituisci"
        Me.btnSostituisci.Size = New System.Drawing.Size(116, 22)
        Me.btnSostituisci.TabIndex = 14
        Me.btnSostituisci.TabStop = False
        Me.btnSostituisci.Text = "Sostituisci"
        Me.btnSostituisci.UseVisualStyleBackColor = True
        '
        'btnTutto
        '
        Me.btnTutto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTutto.Location = New System.Drawing.Point(140, 278)
        Me.btnTutto.Name = "btnTutto"
        Me.btnTutto.Size = New System.Drawing.Size(116, 22)
        Me.btnTutto.TabIndex = 15
        Me.btnTutto.TabStop = False
        Me.btnTutto.Text = "Sostituisci tutto"
        Me.btnTutto.UseVisualStyleBackColor = True
        '
        'txtSostituisciCon
        '
        Me.txtSostituisciCon.Location = New System.Drawing.Point(94, 42)
        Me.txtSostituisciCon.Name = "txtSostituisciCon"
        Me.txtSostituisciCon.Size = New System.Drawing.Size(285, 20)
        Me.txtSostituisciCon.TabIndex = 16
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Cerca"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 13)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Sostituisci con"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optGiu)
        Me.GroupBox1.Controls.Add(Me.optSu)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 113)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(130, 58)
        Me.GroupBox1.TabIndex = 19
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Direzione:"
        '
        'optGiu
        '
        Me.optGiu.AutoSize = True
        Me.optGiu.Checked = True
        Me.optGiu.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optGiu.Location = New System.Drawing.Point(8, 37)
        Me.optGiu.Name = "optGiu"
        Me.optGiu.Size = New System.Drawing.Size(81, 17)
        Me.optGiu.TabIndex = 1
        Me.optGiu.TabStop = True
        Me.optGiu.Text = "Cerca &Giù"
        Me.optGiu.UseVisualStyleBackColor = True
        '
        'optSu
        '
        Me.optSu.AutoSize = True
        Me.optSu.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSu.Location = New System.Drawing.Point(8, 17)
        Me.optSu.Name = "optSu"
        Me.optSu.Size = New System.Drawing.Size(77, 17)
        Me.optSu.TabIndex = 0
        Me.optSu.Text = "Cerca &Su"
        Me.optSu.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CheckBox1)
        Me.GroupBox3.Controls.Add(Me.GroupBox1)
        Me.GroupBox3.Controls.Add(Me.GroupBox2)
        Me.GroupBox3.Location = New System.Drawing.Point(17, 81)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(362, 191)
        Me.GroupBox3.TabIndex = 20
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Opzioni ricerca"
        '
        'frmCerca
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(408, 348)
        Me.Controls.Add(Me.btnTutto)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnTrovaGiu)
        Me.Controls.Add(Me.btnSostituisci)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtSostituisciCon)
        Me.Controls.Add(Me.txtTesto)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCerca"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Trova e sostituisci"
        Me.TopMost = True
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnTrovaGiu As System.Windows.Forms.Button
    Friend WithEvents txtTesto As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents optTutto As System.Windows.Forms.RadioButton
    Friend WithEvents optCaptilo As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents btnSostituisci As System.Windows.Forms.Button
    Friend WithEvents btnTutto As System.Windows.Forms.Button
    Friend WithEvents txtSostituisciCon As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents optGiu As System.Windows.Forms.RadioButton
    Friend WithEvents optSu As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents optPrezzario As System.Windows.Forms.RadioButton
End Class
