<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmb_suoni = New System.Windows.Forms.ComboBox()
        Me.pbx_img = New System.Windows.Forms.PictureBox()
        Me.rtb_testo = New System.Windows.Forms.RichTextBox()
        CType(Me.pbx_img, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmb_suoni
        '
        Me.cmb_suoni.FormattingEnabled = True
        Me.cmb_suoni.Location = New System.Drawing.Point(19, 34)
        Me.cmb_suoni.Name = "cmb_suoni"
        Me.cmb_suoni.Size = New System.Drawing.Size(135, 21)
        Me.cmb_suoni.TabIndex = 0
        '
        'pbx_img
        '
        Me.pbx_img.Location = New System.Drawing.Point(18, 75)
        Me.pbx_img.Name = "pbx_img"
        Me.pbx_img.Size = New System.Drawing.Size(136, 116)
        Me.pbx_img.TabIndex = 1
        Me.pbx_img.TabStop = False
        '
        'rtb_testo
        '
        Me.rtb_testo.Location = New System.Drawing.Point(171, 72)
        Me.rtb_testo.Name = "rtb_testo"
        Me.rtb_testo.Size = New System.Drawing.Size(102, 118)
        Me.rtb_testo.TabIndex = 2
        Me.rtb_testo.Text = ""
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 266)
        Me.Controls.Add(Me.rtb_testo)
        Me.Controls.Add(Me.pbx_img)
        Me.Controls.Add(Me.cmb_suoni)
        Me.Name = "FormMain"
        Me.Text = "FormMain"
        CType(Me.pbx_img, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmb_suoni As System.Windows.Forms.ComboBox
    Friend WithEvents pbx_img As System.Windows.Forms.PictureBox
    Friend WithEvents rtb_testo As System.Windows.Forms.RichTextBox

End Class
