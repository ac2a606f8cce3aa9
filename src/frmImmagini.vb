''' <summary>
''' Lets the user choose an image path for a grid cell. On load it shows the image whose path is in
''' lbIndirizzo, or a message when the path is empty or points to a missing file or folder. It then
''' embeds frmCartelle as a browser that shares this form's labels and picture box. OK writes the
''' chosen path into CellaAttiva, which must already be set, and either button frees the image and
''' disposes the form.
''' </summary>
Public Class frmImmagini
    Friend CellaAttiva As DataGridViewCell


    Private Sub frmImmagini_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        lbNoImmagine.Dock = DockStyle.Fill

        Dim Percorso As String = lbIndirizzo.Text
        Dim Msg As String = ""
        Dim Cartella As String = ""

        If Percorso <> "" Then
            Cartella = System.IO.Path.GetDirectoryName(Percorso)
        End If

        ' A missing folder makes the browser fall back to the startup folder, while a missing file
        ' still opens its own folder.
        If Percorso <> "" AndAlso Not IO.Directory.Exists(Cartella) Then
            Msg = "La cartella contenente l'immagine in archivio non esiste"
            Cartella = Application.StartupPath
        ElseIf Percorso <> "" AndAlso Not System.IO.File.Exists(Percorso) Then
            Msg = "L'immagine in archivio non esiste"
        ElseIf Percorso = "" Then
            Msg = "NESSUNA IMMAGINE CARICATA"
            Cartella = Application.StartupPath
        Else

            PicLogo.Visible = True
            PicLogo.Image = System.Drawing.Bitmap.FromFile(Percorso)
            lbImmagine.Text = Percorso
            lbImmagine.BringToFront()
            lbIndirizzo.BringToFront()

        End If
        If Msg <> "" Then
            lbNoImmagine.Text = Msg
            lbNoImmagine.Visible = True
        End If

        ' From here lbIndirizzo holds a folder rather than a file, because frmCartelle navigates
        ' through it.
        lbIndirizzo.Text = Cartella

        lbDimensioni.Visible = Not lbNoImmagine.Visible

        ' The browser fills the client area to the right of Panel2 and below lbIndirizzo.
        Dim Width As Int16 = CInt(Panel2.Width)

        CreaOggetto(frmCartelle, Me, Width, CInt(lbIndirizzo.Height), CInt(Me.ClientSize.Width) - Width, CInt(Me.ClientSize.Height), 0, "R", 1, 0)

        With frmCartelle
            .lbIndirizzo = Me.lbIndirizzo
            .btnAssegnaUtente.Visible = False
            .btnWindows.Visible = True
            .PannelloImmagine(lbImmagine, lbNoImmagine) = PicLogo
            .VisualizzaLista(Cartella, "Lista Immagini (*.bmp, *.jpg, *.png)") = Nothing

        End With


    End Sub

    Private Sub lbImmagine_Click(sender As Object, e As System.EventArgs) Handles lbImmagine.Click
        ' Clears the folder grid, then refills it from the folder of the shown image.
        frmCartelle.GrigliaDir.RowCount = 0

        frmCartelle.PopolaGrigliaDir(IO.Path.GetDirectoryName(Me.lbImmagine.Text))
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click, btnAnnulla.Click
        If sender Is btnOK Then
            Dim Percorso As String = lbImmagine.Text
            ' A visible message label means no valid image, so the cell is cleared.
            If lbNoImmagine.Visible Then Percorso = ""

            CellaAttiva.Value = Percorso
        End If


        ' The image is detached and disposed so that the file opened by Bitmap.FromFile is
        ' released.
        Dim Img As System.Drawing.Image = PicLogo.Image
        PicLogo.Image = Nothing
        If Img IsNot Nothing Then Img.Dispose()
        Dispose()
    End Sub
End Class
