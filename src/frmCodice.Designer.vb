Partial Class frmCodice
#Region "Windows Form Designer generated code "
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents lbHardWare As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents BtnOK1 As System.Windows.Forms.Button
	Public WithEvents BxUtente As System.Windows.Forms.TextBox
	Public WithEvents lbHelp As System.Windows.Forms.Label
	Public WithEvents lbIngSa As System.Windows.Forms.Label
	Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Public WithEvents BtnOK0 As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCodice))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BtnOK1 = New System.Windows.Forms.Button()
        Me.BxUtente = New System.Windows.Forms.TextBox()
        Me.BtnOK0 = New System.Windows.Forms.Button()
        Me.lbHardWare = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbHelp = New System.Windows.Forms.Label()
        Me.lbIngSa = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.SuspendLayout()
        '
        'BtnOK1
        '
        Me.BtnOK1.BackColor = System.Drawing.SystemColors.Control
        Me.BtnOK1.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnOK1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnOK1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnOK1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnOK1.Location = New System.Drawing.Point(564, -1)
        Me.BtnOK1.Name = "BtnOK1"
        Me.BtnOK1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnOK1.Size = New System.Drawing.Size(70, 26)
        Me.BtnOK1.TabIndex = 5
        Me.BtnOK1.Text = "&O.K."
        Me.BtnOK1.UseVisualStyleBackColor = False
        '
        'BxUtente
        '
        Me.BxUtente.AcceptsReturn = True
        Me.BxUtente.BackColor = System.Drawing.Color.Yellow
        Me.BxUtente.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.BxUtente.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BxUtente.ForeColor = System.Drawing.Color.Black
        Me.BxUtente.Location = New System.Drawing.Point(547, 243)
        Me.BxUtente.MaxLength = 14
        Me.BxUtente.Name = "BxUtente"
        Me.BxUtente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BxUtente.Size = New System.Drawing.Size(166, 26)
        Me.BxUtente.TabIndex = 0
        Me.BxUtente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'BtnOK0
        '
        Me.BtnOK0.BackColor = System.Drawing.SystemColors.Control
        Me.BtnOK0.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnOK0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnOK0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnOK0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnOK0.Location = New System.Drawing.Point(635, -1)
        Me.BtnOK0.Name = "BtnOK0"
        Me.BtnOK0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnOK0.Size = New System.Drawing.Size(78, 26)
        Me.BtnOK0.TabIndex = 1
        Me.BtnOK0.Text = "&Annulla"
        Me.BtnOK0.UseVisualStyleBackColor = False
        '
        'lbHardWare
        '
        Me.lbHardWare.BackColor = System.Drawing.Color.Black
        Me.lbHardWare.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbHardWare.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbHardWare.Font = New System.Drawing.Font("Comic Sans MS", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbHardWare.ForeColor = System.Drawing.Color.Yellow
        Me.lbHardWare.Location = New System.Drawing.Point(275, 24)
        Me.lbHardWare.Name = "lbHardWare"
        Me.lbHardWare.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbHardWare.Size = New System.Drawing.Size(157, 31)
        Me.lbHardWare.TabIndex = 3
        Me.lbHardWare.Text = "lbHardWare"
        Me.lbHardWare.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(96, 34)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(175, 15)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "CODICE UTENTE -->"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(238, 250)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(303, 15)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Digitare qui il CODICE di ATTIVAZIONE --->>"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbHelp
        '
        Me.lbHelp.BackColor = System.Drawing.Color.White
        Me.lbHelp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbHelp.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbHelp.ForeColor = System.Drawing.Color.Black
        Me.lbHelp.Location = New System.Drawing.Point(7, 58)
        Me.lbHelp.Name = "lbHelp"
        Me.lbHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbHelp.Size = New System.Drawing.Size(706, 157)
        Me.lbHelp.TabIndex = 8
        Me.lbHelp.Text = resources.GetString("lbHelp.Text")
        '
        'lbIngSa
        '
        Me.lbIngSa.BackColor = System.Drawing.Color.Cyan
        Me.lbIngSa.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIngSa.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbIngSa.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbIngSa.ForeColor = System.Drawing.Color.Black
        Me.lbIngSa.Location = New System.Drawing.Point(7, 218)
        Me.lbIngSa.Name = "lbIngSa"
        Me.lbIngSa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbIngSa.Size = New System.Drawing.Size(706, 18)
        Me.lbIngSa.TabIndex = 9
        Me.lbIngSa.Text = "Il Programma è reso in forma gratuita ai soli Ingegneri dell'Ordine della Provinc" & _
            "ia di Vallealta"
        Me.lbIngSa.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel1
        '
        Me.LinkLabel1.BackColor = System.Drawing.Color.White
        Me.LinkLabel1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.Location = New System.Drawing.Point(157, 84)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(154, 17)
        Me.LinkLabel1.TabIndex = 10
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "www.studio-tecnico.example"
        Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Comic Sans MS", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(108, 36)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = resources.GetString("Label1.Text")
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label1.Visible = False
        '
        'LinkLabel2
        '
        Me.LinkLabel2.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel2.Location = New System.Drawing.Point(438, 32)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(253, 17)
        Me.LinkLabel2.TabIndex = 12
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Memorizza il Codice Utente"
        Me.LinkLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmCodice
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(714, 290)
        Me.Controls.Add(Me.BtnOK0)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.lbIngSa)
        Me.Controls.Add(Me.BxUtente)
        Me.Controls.Add(Me.lbHardWare)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.BtnOK1)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.lbHelp)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(271, 175)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCodice"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Installazione Codice"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
