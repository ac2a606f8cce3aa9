Partial Class frmFoglioLavoro
    Inherits System.Windows.Forms.Form


    Friend WithEvents ssRestoH As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ssResto As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ReportArticolo As System.Windows.Forms.StatusStrip
    Friend WithEvents lbImporti As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbQuantità As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbHPeso As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SelezionaTuttoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EliminaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lbDelegato As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AnnullaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RipristinaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TagliaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopiaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IncollaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lbLarghezza As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbLunghezza As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents txtArticolo As System.Windows.Forms.TextBox
    Friend WithEvents lbCapitoli As System.Windows.Forms.Label
    Friend WithEvents btnStringe As System.Windows.Forms.Button
    Friend WithEvents GrCapitoli As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
    Friend WithEvents TxtWord As System.Windows.Forms.RichTextBox
    Friend WithEvents picBlocco As System.Windows.Forms.PictureBox
    Friend WithEvents pnlScorrevole As System.Windows.Forms.Panel
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlBlocco As System.Windows.Forms.Panel
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents pnlIncrementi As System.Windows.Forms.Panel
    Friend WithEvents chIncrementi As System.Windows.Forms.CheckBox
    Friend WithEvents chRibasso As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents RigoIntestazioni As System.Windows.Forms.StatusStrip
    Friend WithEvents lbPSimili As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents picForm As System.Windows.Forms.PictureBox
    Friend WithEvents pnlVerticale2 As System.Windows.Forms.Panel
    Friend WithEvents btnQuantitaVociLista As System.Windows.Forms.Button
    Friend WithEvents btnFi As System.Windows.Forms.Button
    Friend WithEvents btnQuantitaDiCuiAl As System.Windows.Forms.Button
    Friend WithEvents btnData As System.Windows.Forms.Button
    Friend WithEvents btnAltriComandi As System.Windows.Forms.Button
    Friend WithEvents btnSimboli As System.Windows.Forms.Button
    Friend WithEvents btnMedie As System.Windows.Forms.Button
    Friend WithEvents btnTondini As System.Windows.Forms.Button
End Class
