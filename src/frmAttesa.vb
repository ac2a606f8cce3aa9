''' <summary>
''' Shows a wait screen whose Button1 fills the whole form, so a click anywhere on it closes the
''' form.
''' </summary>
Public Class frmAttesa

    Public Sub New()

        ' Chiamata richiesta dalla Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent()
        Button1.BringToFront()
        Button1.Dock = DockStyle.Fill

    End Sub

    Private Sub frmAttesa_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The form is centered and borderless only as a top-level window; when it is hosted inside
        ' another control, both steps are skipped.
        If TopLevel Then
            CenterToScreen()
            FormBorderStyle = Windows.Forms.FormBorderStyle.None
        End If

    End Sub

    Private Sub frmAttesa_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Visible = False
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

End Class
