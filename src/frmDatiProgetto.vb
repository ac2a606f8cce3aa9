Public Class frmDatiProgetto

    ''' <summary>
    ''' frmDatiGenerali assigns both buttons before the page is shown. The conversion of an old
    ''' folder uses the form without showing it, so they stay Nothing there.
    ''' </summary>
    Friend lbSalva As Button
    Friend lbAnnulla As Button

    Private Caricamento As Boolean

    ''' <summary>
    ''' The fields of dProgetto, in their "¶" order, as DatiProgetto(1, i) reads them. Field 4 is
    ''' the logo check box and has no text box here.
    ''' </summary>
    Private Function CampiProgetto() As TextBox()
        Return {txtEnte, txtSede, txtLavori, txtImpresa, Nothing, txtInail, txtPosizione, txtScadenza, txtContratto, txtAttoSottomissione}
    End Function

    Private Function CampiIncrementi() As TextBox()
        Return {txtIncremento1, txtDescrIncremento1, txtIncremento2, txtDescrIncremento2, txtIncremento3, txtDescrIncremento3}
    End Function

    Private Sub frmDatiProgetto_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CaricaDati()
        lbSalva.Enabled = False
        lbAnnulla.Enabled = False

        If SoloLettura Or NoModifiche Then
            For Each c As Control In Controls
                If Not TypeOf c Is Label Then c.Enabled = False
            Next
        End If
    End Sub

    ''' <summary>
    ''' Fills the page from dProgetto, dGara and dIncrementi.
    ''' </summary>
    Private Sub CaricaDati()
        Caricamento = True
        Dim Dp() As String = dProgetto.Split("¶")
        ReDim Preserve Dp(9)
        Dim Tb() As TextBox = CampiProgetto()
        For i As Short = 0 To 9
            If Tb(i) IsNot Nothing Then Tb(i).Text = Dp(i)
        Next

        ' Il Logo Utente si usa solo se i due file esistono (CreaRTF legge LogoUtente.Txt).
        Dim Lg As String = Application.StartupPath & "\LogoUtente"
        chLogo.Enabled = IO.File.Exists(Lg & ".Txt") And IO.File.Exists(Lg & ".Bmp")
        chLogo.Checked = chLogo.Enabled And Dp(4) <> ""

        ' dGara: "-¶12.500" ribasso, "+¶10.000" aumento, "offerta¶" offerta prezzi, "¶" nessuno.
        Dim Gr() As String = dGara.Split("¶")
        ReDim Preserve Gr(1)
        txtPercentuale.Text = Gr(1)
        If Gr(0) = "-" Then
            optRibasso.Checked = True
        ElseIf Gr(0) = "+" Then
            optAumento.Checked = True
        ElseIf Gr(0).StartsWith("offerta") Then
            optOfferta.Checked = True
        ElseIf Val(dGara.Replace("¶", "")) < 0 Then
            optRibasso.Checked = True
            txtPercentuale.Text = Gr(1).Replace("-", "")
        ElseIf Val(dGara.Replace("¶", "")) > 0 Then
            optAumento.Checked = True
        Else
            optNessuno.Checked = True
        End If
        txtPercentuale.Enabled = optRibasso.Checked Or optAumento.Checked

        ' dIncrementi: tre voci "percentuale¥descrizione" separate da "¶".
        Dim Inc() As String = dIncrementi.Split("¶")
        ReDim Preserve Inc(2)
        Tb = CampiIncrementi()
        For i As Short = 0 To 2
            If Inc(i) Is Nothing Then Inc(i) = ""
            Tb(i * 2).Text = Inc(i).Split("¥")(0)
            Tb(i * 2 + 1).Text = ""
            If Inc(i).Contains("¥") Then Tb(i * 2 + 1).Text = Inc(i).Split("¥")(1)
        Next
        Caricamento = False
    End Sub

    ''' <summary>
    ''' Takes the fields of the old "0_dgl" file (read by DatiGeneraliLeggeOld): 0-9 are the
    ''' fields of dProgetto, 10 the increments, 13 and 14 the sign and the rate of the tender.
    ''' </summary>
    Public Sub CaricaDatiProgettoOld(ByVal D() As String)
        Dim S As String = ""
        For i As Short = 0 To 9
            S &= "¶" & D(i)
        Next
        dProgetto = S.Substring(1)
        dIncrementi = D(10)
        dGara = D(13) & "¶" & D(14)
        CaricaDati()
    End Sub

    ''' <summary>
    ''' "a..." reloads the page from the data in memory. Any other value rebuilds dProgetto,
    ''' dGara and dIncrementi from the page, and "s..." also saves DatiGenerali. "v" (the
    ''' conversion) first reloads the page from the data in memory, where the caller may have
    ''' corrected dGara after CaricaDatiProgettoOld, and leaves the buttons alone. A tender
    ''' with no rate sets T to "cancel" and nothing changes.
    ''' </summary>
    Public Sub SalvaAnnulla(Optional ByRef T As String = "s")
        T = T.ToLower
        If T.StartsWith("a") Then
            CaricaDati()
            lbSalva.Enabled = False
            lbAnnulla.Enabled = False
            Exit Sub
        End If
        If T = "v" Then CaricaDati()

        '________________________________________________ Criterio di Gara
        Dim Perc As String = txtPercentuale.Text.Trim.Replace(",", ".").Replace("-", "").Replace("+", "")
        Dim Gara As String = "¶"
        If optOfferta.Checked Then Gara = "offerta¶"
        If optRibasso.Checked Or optAumento.Checked Then
            If Val(Perc) = 0 Then
                If T <> "v" Then
                    MsgBox("Dati non corretti!" & vbNewLine & "Hai selezionato il Ribasso o l'Aumento contrattuale che però non è stato valorizzato.")
                    T = "cancel"
                    Exit Sub
                End If
            Else
                DecimaliNumeri(Perc, 3)
                Gara = IIf(optRibasso.Checked, "-", "+") & "¶" & Perc
            End If
        End If

        '________________________________________________ Dati del Progetto
        Dim Tb() As TextBox = CampiProgetto()
        Dim S As String = ""
        For i As Short = 0 To 9
            If Tb(i) Is Nothing Then
                S &= "¶" & IIf(chLogo.Checked, "1", "")
            Else
                S &= "¶" & Pulisci(Tb(i).Text)
            End If
        Next
        dProgetto = S.Substring(1)
        dGara = Gara

        '________________________________________________ Incrementi
        ' Una percentuale vuota chiude l'elenco, quindi le voci valorizzate vanno per prime.
        Tb = CampiIncrementi()
        S = ""
        Dim n As Short = 0
        For i As Short = 0 To 2
            Dim v As String = Tb(i * 2).Text.Trim.Replace(",", ".")
            If Val(v) = 0 Then Continue For
            n += 1
            Dim Descr As String = Pulisci(Tb(i * 2 + 1).Text).Replace("¥", "")
            If Descr = "" Then Descr = "Incremento n. " & n.ToString
            S &= "¶" & Val(v).ToString(nfi) & "¥" & Descr
        Next
        For i As Short = n To 2
            S &= "¶¥"
        Next
        dIncrementi = S.Substring(1)

        If T.StartsWith("s") Then Call DatiGeneraliSalva()
        CaricaDati()
        If T <> "v" Then
            lbSalva.Enabled = False
            lbAnnulla.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' DatiGenerali is read by lines and dProgetto split on "¶", so neither may be in a field.
    ''' </summary>
    Private Function Pulisci(ByVal A As String) As String
        Return A.Replace("¶", "").Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " ").Trim
    End Function

    Private Sub Modificato(sender As Object, e As EventArgs) Handles txtEnte.TextChanged, txtSede.TextChanged,
            txtLavori.TextChanged, txtImpresa.TextChanged, txtInail.TextChanged, txtPosizione.TextChanged,
            txtScadenza.TextChanged, txtContratto.TextChanged, txtAttoSottomissione.TextChanged, chLogo.CheckedChanged,
            optNessuno.CheckedChanged, optRibasso.CheckedChanged, optAumento.CheckedChanged, optOfferta.CheckedChanged,
            txtPercentuale.TextChanged, txtIncremento1.TextChanged, txtDescrIncremento1.TextChanged,
            txtIncremento2.TextChanged, txtDescrIncremento2.TextChanged, txtIncremento3.TextChanged, txtDescrIncremento3.TextChanged
        txtPercentuale.Enabled = optRibasso.Checked Or optAumento.Checked
        If Caricamento Or lbSalva Is Nothing Then Exit Sub
        lbSalva.Enabled = True
        lbAnnulla.Enabled = True
    End Sub

End Class
