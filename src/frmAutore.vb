' Fills in the version and project name on a form, re-aligning its labels on every repaint.
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D

Public Class frmAutore

    Public Sub New()
        InitializeComponent()
        lbVersione.Text = FormAvvio.EtVersione
        ' A height of 2 docked to the top makes this label a thin rule across the form.
        lbLinea.Height = 2
        lbLinea.Dock = DockStyle.Top
    End Sub

    Private Sub lbMioSito_Click(sender As Object, ByVal e As EventArgs) Handles lbMioSito.Click
        System.Diagnostics.Process.Start("http://www.studio-tecnico.example")
    End Sub

    Private Sub lbMiaMail_Click(sender As Object, ByVal e As EventArgs)
        Try
            System.Diagnostics.Process.Start("mailto:info@studio-tecnico.example")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub frmAutore_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Keeping the right edge makes Label2 grow leftward: edge 300 and new width 120 give Left
        ' 180, and Label1 then sits just left of it.
        Dim xr As Int16 = Label2.Left + Label2.Width
        Label2.Text = FormAvvio.NomeProgetto
        Label2.Left = xr - Label2.Width
        Label1.Left = Label2.Left - Label1.Width

        CentraOggetto(lbVersione, Label6, 2)
    End Sub

End Class
