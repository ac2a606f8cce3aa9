' Drives the printing of the accounting documents: the measurement book, progress statement,
' ledger, summary and payment certificate, or the estimate when Comp is "stampaComputo". The form
' reads its print options from PrimiRighi(8) and the closing flags from PrimiRighi(3). It lays
' itself out and hosts FMenu on the left and frmVerbali below the lbSepara separator. Menu clicks
' are checked, may ask to save and are then sent to StampaDocumenti, which builds an RTF file and
' opens it through DocumentoInWord. On closing, changed dates and options are written back to
' PrimiRighi and saved, and Comp is reset to "computo".
Imports System.IO

Public Class frmStampaDocumenti


    ''' <summary>
    ''' Menu panel shared by every CambiaMenu call; it is cleared and refilled each time, so this
    ''' single instance is reused rather than recreated.
    ''' </summary>
    Dim FMenu As New formMenu

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        TextBox2.Text = RigoSopra
        TextBox3.Text = RigoGiù


        ' PrimiRighi(1) holds the SAL date before the first "¶" and other data after it;
        ' FormClosing rebuilds it in the same shape.
        lbDataSal.Text = PrimiRighi(1).Split("¶")(0)
        lbDataDoc.Text = lbDataSal.Text

        ' With a SAL in progress the document date starts as today, while lbDataSal keeps the
        ' stored SAL date.
        If NumSal > 0 Then lbDataDoc.Text = Date.Parse(Now).ToString("dd/MM/yyyy")
        lbNota.Text = ""
    End Sub


    Private Sub frmDocumentiContabili_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AdattaForm()

        Panel1.BringToFront()

        ' Nine comma-separated options, in the same order that FormClosing writes them; each
        ' "True"/"False" text converts implicitly to a Boolean.
        Dim k() As String = PrimiRighi(8).Split(",")

        optArticoloParziale.Checked = k(0)
        optArticoloTutto.Checked = k(1)
        txtRighi1.Text = k(2)
        txtRighi2.Text = k(3)
        chOmettiCodice.Checked = k(4)
        chOmettiPrezzi.Checked = k(5)
        chTestata.Checked = k(6)
        chSaltoPaginaCapitolo.Checked = k(7)
        chGriglia.Checked = k(8)

        ' The code and price omission options can only be used when TipoFile reports a "progetto"
        ' file.
        chOmettiCodice.Enabled = TipoFile("") = "progetto"
        chOmettiPrezzi.Enabled = chOmettiCodice.Enabled

        Me.Size = New Point(1230, 900)
        Me.CenterToScreen()
        ' The verbali below are scaled to a font wider than the designer's 6 x 13 (Mono): the
        ' window widens with them, to the right.
        Me.Width = 1230 * CurrentAutoScaleDimensions.Width / 6

        CambiaMenu()

        ' AdattaForm has already placed lbSepara, so frmVerbali is embedded just below it; in
        ' estimate printing with a SAL open, no frmVerbali is shown.
        If Comp = "stampaComputo" And NumSal > 0 Then
            lbSepara.Visible = False
        Else
            CreaOggetto(frmVerbali, Me, 0, lbSepara.Top + lbSepara.Height + 1, Me.ClientSize.Width, Me.ClientSize.Height, 0, "LTB", 1, 0)
        End If


    End Sub

    Private Sub frmDocumentiContabili_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' The Static counter persists across calls, so the body runs only on the first paint,
        ' after the embedded forms exist; later repaints only increment it.
        Static CallPaint As Short
        CallPaint += 1 : If CallPaint > 1 Then Exit Sub


        If Comp <> "stampaComputo" Then
            ' The third "¶" field of PrimiRighi(3) is a comma list whose positions 6, 7 and 8 hold
            ' the closed, last and final flags; chChiuso_Click writes them back in the same
            ' places.
            Dim k As String = PrimiRighi(3).Split("¶")(2)
            chChiuso.Checked = CBool(k.Split(",")(6))
            chUltimo.Checked = CBool(k.Split(",")(7))
            chFinale.Checked = CBool(k.Split(",")(8))

            ' The flags can only be changed when the current SAL number equals numCm(2); otherwise
            ' they are shown but locked.
            chChiuso.Enabled = NumSal = numCm(2)
            chUltimo.Enabled = chChiuso.Enabled
            chFinale.Enabled = chChiuso.Enabled
        End If


        frmVerbali.OperazioniConsentite()

        If SoloLettura Or NoModifiche Then
            chChiuso.Enabled = False
            chFinale.Enabled = False
            chUltimo.Enabled = False
        End If

    End Sub

    Private Sub frmDocumentiContabili_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '*** Elimina the 3 Form STATICI 
        Dim Modificato As Boolean

        ' In estimate printing with a SAL open, nothing was loaded into frmVerbali, so saving and
        ' write-back are skipped.
        If Not (NumSal > 0 And Comp = "stampaComputo") Then

            If frmVerbali.lbSalva.Enabled Then
                RichiestaSalvataggio()
                ' An empty msgResult from RichiestaSalvataggio means the user backed out, so the
                ' close is cancelled.
                If msgResult = "" Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            frmQuantitàSal.Close() : frmQuantitàSal.Dispose()

            Dim Txt As String = ""
            Dim v As String = lbDataDoc.Text
            If NumSal > 0 Then
                v = lbDataSal.Text
                ' Txt keeps everything from the first "¶" onward; when NumSal is 0 it stays empty,
                ' and the rebuilt entry is the document date alone.
                Txt = PrimiRighi(1).Substring(PrimiRighi(1).IndexOf("¶"))
            End If

            ' The entry is rewritten only when its leading date differs from the chosen one; for
            ' example, a stored SAL date equal to lbDataSal.Text leaves it untouched.
            If PrimiRighi(1).StartsWith(v) = False Then
                PrimiRighi(1) = v & Txt
                Modificato = True
            End If


            ' Same nine-field order that Load reads back from PrimiRighi(8).
            Txt = optArticoloParziale.Checked & "," & optArticoloTutto.Checked.ToString & "," & txtRighi1.Text & "," & txtRighi2.Text & ","
            Txt &= chOmettiCodice.Checked & "," & chOmettiPrezzi.Checked & ","
            Txt &= chTestata.Checked & "," & chSaltoPaginaCapitolo.Checked & "," & chGriglia.Checked

            If PrimiRighi(8) <> Txt Then
                PrimiRighi(8) = Txt
                Modificato = True
            End If

            If Modificato = True Then SalvaPrimiRighi("", "")

            frmVerbali.Close()
        End If

        ' Comp is reset on every close, including the estimate path, so the next form opens in its
        ' default mode.
        Comp = "computo"

        Me.Dispose()
    End Sub

    Private Sub CambiaMenu(Optional ByVal I As Short = 0)
        Dim Larg As Short = 220
        If I <> 0 Then Larg = 224

        Panel1.Left = 220
        Panel2.Left = 220


        FMenu.AzzeraMenu(Nothing)
        'Schema Voci ToolBar: (N/D/<)>Voce menu[/Args][|Colore[/larghezza]] >>> N=Normale D=DEF, Args= ModoSalva/Titolo/altro

        'Schema Voci Menu: (N/D/<)>[GruppoRif.][(Ins,Canc)]Voce menu[/Titolo/][Blocco mano]|Colore Default>>> N=Normale D=DEF, Blocco mano=.

        'N.B.: La voce "/" equivale a MENUOFF; la Voce "?" é una posizione della Griglia a LIVELLO dell'ICONA, ma non usata, qND: Off; Else Sempre On   
        Dim matVociMnu() As String = {"?", "?", "?", "C H I U D I|35", ".LIBRETTO delle Misure|24", ".STATO Avanzamento Lavori|24", _
                                      ".REGISTRO di Contabilità|24", ".SOMMARIO Registro di Contabilità|24", _
                                      ".CERTIFICATO di Pagamento|24", "?", "..|0"}
        ' While Panel2 is disabled for the certificate, the certificate menu offers only a way
        ' back.
        If I <> 0 Then
            matVociMnu = {"?", "?", "?", "|60", "MENU' PRECEDENTE|39", ".|0"}
        End If
        ' Read-only mode puts a "SOLO LETTURA" entry in the first slots; the loop below colours it
        ' yellow, and ClicMenu ignores yellow entries.
        If SoloLettura Or NoModifiche Then
            matVociMnu(0) = "|6" : matVociMnu(1) = ".[10/]SOLO LETTURA|30" : matVociMnu(2) = ".|0"
            If I <> 0 Then matVociMnu(3) = "|20"
        End If

        ' Estimate printing replaces the whole list, read-only entries included, with just back
        ' and print.
        If Comp = "stampaComputo" Then
            matVociMnu = {"MENU' PRECEDENTE|35", "..[10§]S T A M P A|30", "..|0"}
        End If

        FMenu.lbVersione.Height = 0
        CreaOggetto(FMenu, Me, 0, 0, Larg - 1, Me.ClientSize.Height, 0, "LTB", 1, 0)
        FMenu.CreaListaMenu(matVociMnu, 0)

        lbSepara.BringToFront() : lbNoModifiche.BringToFront()

        frmFoglioLavoro.Visible = True

        ' Every control in the rebuilt menu, including the label, gets the same ClicMenu handler;
        ' ClicMenu tells the entries apart by their text.
        For Each ctrl As Control In FMenu.Controls
            If ctrl.Text = "SOLO LETTURA" Then ctrl.BackColor = Color.Yellow
            AddHandler ctrl.Click, AddressOf ClicMenu
        Next

    End Sub

    Private Sub ClicMenu(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' A "/" tag or a yellow background marks entries that must not react, such as the
        ' read-only notice.
        Dim BlocMcl As Boolean = (sender.tag = "/") Or (CType(sender.BackColor, Color) = Color.Yellow)
        If BlocMcl Then Exit Sub

        'RichiamoForm: S.Messaggio()/ menuIndietro/ S.Pag/  S.CodiceImput/ S.LavSing// S.MainDoc/ Stampa/ Form Area/ Disposizione logo
        Dim Cosa As String = formMenu.txtMenu(sender, -1, "")

        ' Closing and going back share one entry. While the certificate is shown, Panel2 is
        ' disabled, and the click returns to the normal menu instead of closing the form.
        If Cosa = "chiudi" Or Cosa.StartsWith("menu") Then
            If Panel2.Enabled Then
                Me.Close()
            Else
                frmCertificato.Close()
                Panel2.Enabled = True
                CambiaMenu()
                Me.Width += 5
                frmVerbali.BringToFront()
            End If
            Exit Sub
        End If

        ' Val reads only the leading number of the date text, so an empty or non-numeric SAL date
        ' gives 0 and blocks printing.
        If (Val(lbDataSal.Text) = 0 And NumSal > 0) Then
            MsgBox("Per la stampa del documento richiesto occorre definire la data di emissione del S.A.L.")
            Exit Sub
        End If

        ' Every document that is built from the current data first offers to save unsaved changes;
        ' estimate printing does so only when no SAL is open.
        If (Cosa.StartsWith("stampa") And NumSal = 0) _
          Or Cosa.EndsWith("pagamento") Or (Cosa.Contains("libretto")) _
          Or (Cosa.StartsWith("sommario")) Or (Cosa.StartsWith("stato")) _
          Or (Cosa.StartsWith("registro")) Then
            RichiestaSalvataggio()
            If msgResult = "" Then Exit Sub
        End If


        If Cosa.StartsWith("stampa") Then
            StampaDocumenti("computo")

        ElseIf Cosa.EndsWith("pagamento") Then
            ' Certificate mode shows a reduced menu, locks Panel2 as a marker read by ClicMenu and
            ' chChiuso_CheckedChanged, and places frmCertificato 100 pixels from the top.
            CambiaMenu(-1)
            Panel2.Enabled = False
            CreaOggetto(frmCertificato, Me, 0, 100, Me.ClientSize.Width, Me.ClientSize.Height, 0, "R", 1, 0)

        Else
            ' Any pending warning in lbNota has to be confirmed before the contract documents are
            ' printed.
            If lbNota.Text <> "" Then
                If MsgBox(lbNota.Text + vbCrLf + vbCrLf + "Vuoi stampare compunque?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
            End If

            If Cosa.Contains("libretto") Then
                StampaDocumenti("libretto")
            End If
            If Cosa.StartsWith("sommario") Then
                StampaDocumenti("sommario")
            End If
            If Cosa.StartsWith("stato") Then
                StampaDocumenti("sal")
            End If
            If Cosa.StartsWith("registro") Then
                StampaDocumenti("registro")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds the estimate or the measurement book through CreaRTF and opens the resulting file.
    ''' </summary>
    Private Sub StampaComputo(ByVal A As String)
        If A = "computo" Then
            With frmFoglioLavoro
                CreaRTF.AvviaStampaComputo("sComputo")
            End With
            A = Path.GetDirectoryName(Cliente) + "\AttiDefinitivi\" + Path.GetFileName(Cliente) + ".Rtf"

        ElseIf A = "libretto" Then
            CreaRTF.AvviaStampaComputo("sLibretto")
            ' In ledger printing (Comp "stampaReg"), the book is only generated, because the
            ' ledger file is the one opened afterwards.
            If Comp = "stampaReg" Then Exit Sub
            ' The file name takes the last two characters of Cliente: for a Cliente ending in
            ' "01", the file is "Libretto01.Rtf" in the AttiDefinitivi folder next to it.
            A = Path.GetDirectoryName(Cliente) + "\AttiDefinitivi\Libretto" + Cliente.Substring(Cliente.Length - 2) + ".Rtf"

        End If
        DocumentoInWord(A)
    End Sub


    ''' <summary>
    ''' Shows the estimate options or the SAL options, then positions lbSepara, which Load uses to
    ''' place frmVerbali.
    ''' </summary>
    Public Sub AdattaForm()
        Dim vOpen As Boolean

        If Comp = "stampaComputo" Then vOpen = True

        GroupBox3.Visible = vOpen
        GroupBox4.Visible = vOpen
        Panel1.Visible = Not vOpen

        ' In estimate mode, Panel1 is hidden, so Panel2 moves up to take its place.
        If vOpen = True Then
            Panel2.Top = Panel1.Top
            Panel2.Height = GroupBox3.Top + GroupBox3.Height + 10
            Label1.Text = "Opzioni per la stampa del COMPUTO"

        Else
            Label11.Text = PrimiRighi(6)
            lbNumSal.Text = NumSal.ToString
            Panel2.Top = Panel1.Top + Panel1.Height + 3
            Panel2.Height = GroupBox1.Top + GroupBox1.Height + 6
            Label1.Text = "Opzioni per la stampa del LIBRETTO delle MISURE"
            Label1.Text = "Opzioni relative alla Stampa del Testo degli Articoli nei Documenti Contabili"
            chOmettiCodice.Visible = False
            chOmettiPrezzi.Visible = False
        End If

        ' Everything below, including the embedded frmVerbali, is placed relative to this
        ' separator.
        lbSepara.Top = Panel2.Top + Panel2.Height + 10

        lbNoModifiche.Top = lbSepara.Top + 2
        lbNoModifiche.Left = 350
        lbNoModifiche.BringToFront()


    End Sub


    ''' <summary>
    ''' Builds the document named by Tipo and opens it. "registro" falls through into the final
    ''' branch, "certificato" does nothing, and "sal" skips the summary and header steps.
    ''' </summary>
    Public Sub StampaDocumenti(ByRef Tipo As String)
        Dim DocIng As String = ""

        ' AprePerWord works on a free file handle. A result of -1 stops printing before anything
        ' is generated; otherwise the handle is closed at once.
        Dim FF As Short = FreeFile()
        frmOpzioniStampe.AprePerWord(FF)
        If FF = -1 Then Exit Sub
        FileClose(FF)


        ' The ledger first needs the measurement book. Comp is switched to "stampaReg" so that
        ' StampaComputo generates it without opening it, and then Comp is set to "computo".
        If Tipo = "registro" Then
            Comp = "stampaReg"
            Me.StampaComputo("libretto")
            Comp = "computo"
            DocIng = "Registro"
            CreaRTF.RegistroRTF()

        End If
        If Tipo = "computo" Or Tipo = "libretto" Then
            Me.StampaComputo(Tipo)

        ElseIf Tipo = "certificato" Then

        Else
            ' The SAL builders read their row count from CarR plus 10.
            CreaRTF.RighiSAL = CarR + 10

            ' The header choice is saved so that it can be put back after the builders run.
            Dim Testata As Boolean = chTestata.Checked
            Dim matSalCapitoli As New List(Of String)
            Dim matDaSaltare As New List(Of String)

            ' Plain "sal" builds the progress statement and jumps directly to opening it; other
            ' "sal…" values print it chapter by chapter.
            If Tipo.StartsWith("sal") Then
                If Tipo = "sal" Then
                    DocIng = "SAL"
                    CreaRTF.salRTF(matSalCapitoli)
                    GoTo ApriDocumento
                Else
                    DocIng = "SalCapitoli"
                    CreaRTF.StampaCapitoliSAL(matSalCapitoli)
                End If
            End If


            If Tipo = "sommario" Then
                DocIng = "Sommario"
                CreaRTF.SommarioDOC()
            End If


            chTestata.Checked = Testata
ApriDocumento:
            ' Same naming as the measurement book: DocIng followed by the last two characters of
            ' Cliente, with an .Rtf extension, in AttiDefinitivi.
            DocIng = Path.GetDirectoryName(Cliente) + "\AttiDefinitivi\" + DocIng + Cliente.Substring(Cliente.Length - 2) + ".Rtf"

            DocumentoInWord(DocIng)

        End If

    End Sub

    Private Sub Label22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label22.Click
        Dim Txt As String

        Txt = "Se i Lavori sono ultimati (o manca veramente poco per la loro ultimazione e si ha fretta di CHIUDERLI perchè In SCADENZA) si può comunque optare di emettere il Certificato di Pagamento, come Ultimo, e di redigere il Certificato di Ultimazione dei Lavori."
        Txt &= "¶¶Sarà così possibile saldare l'Importo dei Lavori Contabilizzati (che potrà anche essere l'importo definitivo), rimandando alla stesura del Certificato di Regolare Esecuzione l'eventuale Saldo dei Lavori e tutte le ritenute previste nel Certificato di pagamento."
        Txt &= "¶¶Ovviamente la scelta di tale opzione é esclusivamente appannaggio della Direzione dei Lavori, e sulla base di sue esclusive considerazioni."

        ' "¶" acts as a paragraph marker in the help text and becomes line breaks for the message
        ' box.
        MsgBox(Txt.Replace("¶", vbCrLf))

    End Sub

    ''' <summary>
    ''' Keeps the three closing flags consistent, marks the current SAL row as closed, and stores
    ''' the flags in PrimiRighi(3).
    ''' </summary>
    Private Sub chChiuso_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chChiuso.Click, chUltimo.Click, chFinale.Click

        ' "Ultimo" and "Finale" exclude each other, and either one forces "Chiuso" on and locks
        ' it; unchecking both unlocks it again.
        If sender Is chUltimo And chUltimo.Checked Then chFinale.Checked = False : chChiuso.Checked = True : chChiuso.Enabled = False
        If sender Is chFinale And chFinale.Checked Then chUltimo.Checked = False : chChiuso.Checked = True : chChiuso.Enabled = False
        If sender Is chUltimo Or sender Is chFinale Then
            If Not chUltimo.Checked And Not chFinale.Checked Then chChiuso.Enabled = True
        End If

        Dim stTxt As String = ""

        If chChiuso.Checked Then
            stTxt = "C"
        End If

        ' The last FGrid5 row is the current SAL; column 1 receives "C" when it is closed.
        Dim i As Short = frmVerbali.FGrid5.Rows.Count - 1
        frmVerbali.FGrid5(1, i).Value = stTxt

        ' Column 5 of that row holds the matching row index in FormAvvio.FGrid1, which gets the
        ' same mark.
        i = Val(frmVerbali.FGrid5(5, i).Value)
        FormAvvio.FGrid1(0, i).Value = stTxt

        ' A closed SAL can no longer have rows added or removed.
        frmVerbali.btnAggiungi.Enabled = stTxt = ""
        frmVerbali.btnRimuovi.Enabled = stTxt = ""

        Dim Txt As String = PrimiRighi(3)
        Dim k() As String = Txt.Split("¶")(2).Split(",")
        ' The first two "¶" fields and the first six comma values are kept, and positions 6 to 8
        ' are rewritten with the flags; any later fields are dropped.
        PrimiRighi(3) = Txt.Split("¶")(0) & "¶" & Txt.Split("¶")(1) & "¶" & k(0) & "," & k(1) & "," & k(2) & "," & k(3) & "," & k(4) & "," & k(5) & ","

        PrimiRighi(3) &= chChiuso.Checked & "," & chUltimo.Checked & "," & chFinale.Checked

        SalvaPrimiRighi("3", "")
    End Sub
    Private Sub chChiuso_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chChiuso.CheckedChanged, chUltimo.CheckedChanged, chFinale.CheckedChanged
        frmVerbali.OperazioniConsentite()

        ' While the certificate is shown (Panel2 disabled), its cell colours follow the flag
        ' changes.
        If Panel2.Enabled = False Then frmCertificato.ColoreCelle()
    End Sub

    ''' <summary>
    ''' Swallowing every key keeps the row range read-only here; its values come from PrimiRighi(8).
    ''' </summary>
    Private Sub txtRighi1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRighi1.KeyPress, txtRighi2.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' The document date is only shown when a header is printed.
    ''' </summary>
    Private Sub chTestata_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chTestata.CheckedChanged
        Label2.Visible = chTestata.Checked
        lbDataDoc.Visible = chTestata.Checked
    End Sub

    ''' <summary>
    ''' Lets the user choose a date from a calendar, checks it against the work timeline, and on
    ''' success stores it in the current FGrid5 row.
    ''' </summary>
    Private Sub lbDataSal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbDataSal.Click, lbDataDoc.Click
        Dim i As Short = frmVerbali.GrSospensioni.Rows.Count
        Dim vTxt As String = sender.Text

        Dim vNote As String = ""
        ' By default, the lower limit is the delivery date; when there is an earlier SAL, its date
        ' is used instead.
        Dim vData As String = frmVerbali.GrConsegna(2, 1).Value
        Dim vUltimoSal As String = frmVerbali.GrGiorni(2, 7).Value
        Dim vSospensione As String = ""
        Dim vRipresa As String = ""

        ' The last suspension and resumption dates are read from the third-last and second-last
        ' rows of GrSospensioni.
        If i > 0 Then
            vSospensione = frmVerbali.GrSospensioni(2, i - 3).Value
            vRipresa = frmVerbali.GrSospensioni(2, i - 2).Value
        End If

        If NumSal > 1 Then vData = frmVerbali.FGrid5(3, NumSal - 2).Value

        Dim lf As Short = Panel1.Left
        Dim tp As Short = Panel1.Top

        ' The document date label sits inside GroupBox3 in Panel2, so the calendar is offset from
        ' there instead of from Panel1.
        If sender Is lbDataDoc Then
            lf = Panel2.Left + GroupBox3.Left
            tp = Panel2.Top + GroupBox3.Top
        End If

        VisualizzaCalendario(sender, New Point(Me.Left + lf + sender.Left + sender.Width + 10, Me.Top + tp + sender.Top - 30), vTxt, "", False, False)

        ' The checks run only when the calendar changed the text. On any failure, the code jumps
        ' to JSJJSS, which restores the old text and shows the reason.
        If sender.Text <> vTxt Then
            vNote = sender.text

            ' The chosen date is compared with today's date text, which is converted implicitly
            ' for the comparison.
            If CDate(vNote) > Date.Parse(Now).ToString("dd/MM/yyyy") Then
                vNote = "Non sono accettate date posteriori a quella corrente."
            Else


                ' An equal date is rejected as well, so each SAL must fall strictly after the
                ' previous one (or after delivery).
                If vData <> "" Then
                    If CDate(vNote) <= CDate(vData) Then
                        vNote = "La data di questo S.A.L. non può essere anteriore o uguale a quella del S.A.L. precedente." : GoTo JSJJSS
                    End If
                End If
                ' With no suspension, the check ends here; only a SAL date is written to the grid.
                If vSospensione = "" Then
                    If sender Is lbDataSal Then frmVerbali.FGrid5(3, frmVerbali.FGrid5.Rows.Count - 1).Value = vNote
                    Exit Sub
                End If


                ' A resumption, when present, replaces the suspension as the limit the date must
                ' exceed.
                If vRipresa <> "" Then vSospensione = vRipresa
                If CDate(vNote) <= CDate(vSospensione) Then
                    vNote = "La data del S.A.L non può essere anteriore o uguale a quella dell'ultima Sospensione o dell'ultima Ripresa dei Lavori."
                Else
                    frmVerbali.FGrid5(3, frmVerbali.FGrid5.Rows.Count - 1).Value = vNote
                    Exit Sub
                End If

            End If

JSJJSS:
            sender.Text = vTxt
            MsgBox(vNote)
        End If


    End Sub

    ''' <summary>
    ''' Changing either option fires this event, so the row-range fields are visible only when the
    ''' partial article text is selected.
    ''' </summary>
    Private Sub optArticoloTutto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optArticoloTutto.CheckedChanged

        Label4.Visible = optArticoloParziale.Checked
        txtRighi1.Visible = Label4.Visible
        txtRighi2.Visible = Label4.Visible
        Label8.Visible = Label4.Visible


    End Sub

    ''' <summary>
    ''' Sets msgResult for the callers: "/" when there is nothing to save, the chosen answer after a
    ''' save or a decline, and "" when the user cancels.
    ''' </summary>
    Private Sub RichiestaSalvataggio()
        If Not frmVerbali.lbSalva.Enabled Then msgResult = "/" : Exit Sub

        Dim Buffer As String() = {}
        formMessaggi.ChiamaMessaggio(Buffer, "", lbSepara.Text)
        ' The first button saves through frmVerbali; the second leaves msgResult as answered, so
        ' the caller goes on without saving.
        If msgResult = Buffer(0) Then
            frmVerbali.SalvaAnnulla("s")
        Else
            If msgResult = Buffer(1) Then Exit Sub
            msgResult = ""
        End If
    End Sub

End Class
