''' <summary>
''' Centred dialog whose clicked button leaves "apri", "lettura" or, for btnAnnulla, an empty string
''' in Label1.Text.
''' </summary>
Public Class frmOpzioniApertura
    Private Sub frmOpzioniApertura_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.CenterToScreen()
        Me.Text = "Opzioni Apertura"
    End Sub

    Private Sub btnAnnulla_Click(sender As Object, e As EventArgs) Handles btnAnnulla.Click, Button2.Click, Button1.Click
        Label1.Text = ""
        If sender Is Button1 Then Label1.Text = "apri"
        If sender Is Button2 Then Label1.Text = "lettura"
        Me.Close()
    End Sub

End Class
