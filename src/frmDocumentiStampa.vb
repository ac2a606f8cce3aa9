''' <summary>
''' Form that collects print options and dates for the accounting documents and starts their
''' generation. It also holds a standalone generator for the tender price list. On load and on the
''' Shown event it reads its options from comma-separated entries of the shared PrimiRighi array,
''' and on closing it writes them back; the closed, last and final flags are saved immediately on
''' each click. A side menu built by CambiaMenu sends every click to ClicMenu, which checks the SAL
''' date, asks to save pending edits through RichiestaSalvataggio and calls StampaDocumenti; that
''' method runs the matching RTF builder and opens the result with DocumentoInWord. The shared Comp
''' value chooses between the estimate layout ("stampaComputo") and the contract-document layout, is
''' read from Load onward and is reset to "computo" on closing.
''' </summary>
Public Class frmDocumentiStampa

    ''' <summary>
    ''' Side menu owned by this form; CambiaMenu clears and refills it each time it runs and places
    ''' it in the left strip of the form.
    ''' </summary>
    Private FMenu As New formMenu
    ''' <summary>
    ''' Set while Shown loads the saved flags into the three check boxes, so chChiuso_CheckedChanged
    ''' ignores those changes made by code; it is cleared before the single explicit call that
    ''' follows them.
    ''' </summary>
    Private NoCambio As Boolean

    Public Sub New()

        InitializeComponent()
        TextBox2.Text = RigoSopra
        TextBox3.Text = RigoGiù

        ' The SAL date is the text before the first "¶" of PrimiRighi(1), and the document date
        ' starts equal to it.
        lbDataSal.Text = PrimiRighi(1).Split("¶")(0)
        lbDataDoc.Text = lbDataSal.Text
        ' With NumSal above zero the document date defaults to today in dd/MM/yyyy form, so the
        ' two labels can differ; FormClosing then stores the SAL date, not this one.
        If NumSal > 0 Then lbDataDoc.Text = Date.Parse(Now).ToString("dd/MM/yyyy")
        lbNota.Text = ""

    End Sub

    Private Sub frmDocumentiStampa_Load(sender As Object, e As EventArgs) Handles Me.Load

        AdattaForm()
        Panel1.BringToFront()
        ' PrimiRighi(8) holds nine comma-separated print settings in a fixed order: partial text,
        ' full text, the two row counts, omit code, omit prices, header, page break per chapter
        ' and grid. FormClosing rebuilds the string in this same order, e.g.
        ' "True,False,3,2,False,False,True,False,True", and CBool reads each "True"/"False" field
        ' back.
        Dim DatiSTamp() = PrimiRighi(8).Split(",")
        optArticoloParziale.Checked = CBool(DatiSTamp(0))
        optArticoloTutto.Checked = CBool(DatiSTamp(1))
        txtRighi1.Text = DatiSTamp(2)
        txtRighi2.Text = DatiSTamp(3)
        chOmettiCodice.Checked = CBool(DatiSTamp(4))
        chOmettiPrezzi.Checked = CBool(DatiSTamp(5))
        chTestata.Checked = CBool(DatiSTamp(6))
        chSaltoPaginaCapitolo.Checked = CBool(DatiSTamp(7))
        chGriglia.Checked = CBool(DatiSTamp(8))
        ' Omit code and omit prices can be changed only when TipoFile("") returns "progetto"; on
        ' the contract-document layout AdattaForm also hides them.
        chOmettiCodice.Enabled = TipoFile("") = "progetto"
        chOmettiPrezzi.Enabled = chOmettiCodice.Enabled
        Size = New Point(1230, 900)
        CenterToScreen()
        CambiaMenu()
        ' In estimate mode with a SAL open, frmVerbali is not embedded and the separator is
        ' hidden. Otherwise frmVerbali fills the area below lbSepara, whose position AdattaForm
        ' has just computed.
        If Comp = "stampaComputo" And NumSal > 0 Then
            lbSepara.Visible = False
        Else
            CreaOggetto(frmVerbali, Me, 0, lbSepara.Top + lbSepara.Height + 1, ClientSize.Width, ClientSize.Height, 0, "LTB", 1, 0)
        End If
    End Sub

    Private Sub frmDocumentiStampa_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' The closed, last and final flags apply only to contract documents. They are fields 6, 7
        ' and 8 of the comma list in the third "¶" segment of PrimiRighi(3), the same slots that
        ' chChiuso_Click rewrites.
        If Comp <> "stampaComputo" Then
            NoCambio = True
            Dim Dati() = PrimiRighi(3).Split("¶")(2).Split(",")
            chChiuso.Checked = Dati(6)
            chUltimo.Checked = Dati(7)
            chFinale.Checked = Dati(8)
            ' The flags can be edited only when NumSal equals numCm(2). A checked last or final
            ' flag also locks chChiuso, which is the same rule chChiuso_Click enforces.
            chChiuso.Enabled = NumSal = numCm(2)
            chUltimo.Enabled = chChiuso.Enabled
            chFinale.Enabled = chChiuso.Enabled
            If chUltimo.Checked Or chFinale.Checked Then chChiuso.Enabled = False
            ' NoCambio is cleared first so the explicit call below really runs. It refreshes the
            ' frmVerbali permissions and NoModifiche once from the loaded state, not once per
            ' check box.
            NoCambio = False
            chChiuso_CheckedChanged(Nothing, Nothing)
        End If
        ' Read-only mode overrides everything above and locks all three flags.
        If SoloLettura Then
            chChiuso.Enabled = False
            chFinale.Enabled = False
            chUltimo.Enabled = False
        End If
    End Sub

    Private Sub frmDocumentiStampa_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Estimate printing with a SAL open saves nothing. Every other case saves pending edits,
        ' the date and the settings before the form closes.
        If NumSal > 0 And Comp = "stampaComputo" Then
        Else
            ' If RichiestaSalvataggio leaves msgResult empty, the user cancelled, so the close is
            ' aborted and the form stays open.
            If frmVerbali.lbSalva.Enabled Then
                RichiestaSalvataggio()
                If msgResult = "" Then e.Cancel = True : Exit Sub
            End If
            frmQuantitàSal.Close()
            frmQuantitàSal.Dispose()
            Dim SalvaPR As Boolean

            Dim Rig = ""
            Dim Dta = lbDataDoc.Text
            ' Contract documents with a SAL store the SAL date and keep the rest of PrimiRighi(1)
            ' from the first "¶" onward. Otherwise the document date is stored and Rig stays
            ' empty, so the line becomes the date alone.
            If NumSal > 0 Then Dta = lbDataSal.Text : Rig = PrimiRighi(1).Substring(PrimiRighi(1).IndexOf("¶"))

            ' The line is rewritten, and the save is flagged, only when it does not already start
            ' with the chosen date.
            If Not PrimiRighi(1).StartsWith(Dta) Then
                PrimiRighi(1) = Dta & Rig
                SalvaPR = True
            End If
            ' Rebuilds the nine settings in the order Load reads them; joining a Boolean to a
            ' string gives "True" or "False", which CBool reads back.
            Rig = CStr(optArticoloParziale.Checked) & "," & optArticoloTutto.Checked.ToString & "," & txtRighi1.Text & "," & txtRighi2.Text & ","
            Rig &= chOmettiCodice.Checked & "," & chOmettiPrezzi.Checked & ","
            Rig &= chTestata.Checked & "," & chSaltoPaginaCapitolo.Checked & "," & chGriglia.Checked
            If PrimiRighi(8) <> Rig Then
                PrimiRighi(8) = Rig
                SalvaPR = True
            End If
            ' SalvaPrimiRighi runs at most once, and only if the date line or the settings
            ' changed.
            If SalvaPR Then SalvaPrimiRighi("", "")
            frmVerbali.Close()
        End If
        ' Comp is reset on every close path, including the estimate path that saves nothing.
        Comp = "computo"
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Builds the side menu. I = 0 gives the main list of documents, with a strip 220 pixels wide.
    ''' Any other value gives the short submenu used while the payment certificate is shown, with a
    ''' strip 224 pixels wide. Entries are "caption|number" strings as FMenu.CreaListaMenu expects
    ''' them, and "¶" splits a caption over two lines.
    ''' </summary>
    Private Sub CambiaMenu(Optional I As Short = 0)

        Dim A As Short = 220
        If I <> 0 Then A = 224

        Panel1.Left = 220
        Panel2.Left = 220

        FMenu.AzzeraMenu(Nothing)
        Dim ArrayMenu() As String = {"?", "?", "?", "C H I U D I|35", ".LISTA Lavori in Economia¶in preparazione|32", ".LIBRETTO delle Misure|24", ".STATO Avanzamento Lavori|24" _
                                                    , ".REGISTRO di Contabilità|24", ".SOMMARIO Registro di Contabilità|24", ".CERTIFICATO di Pagamento|24", "?", "..|0"}

        If I <> 0 Then ArrayMenu = {"?", "?", "?", "|60", "MENU' PRECEDENTE|39", ".|0"}

        ' Read-only or locked books replace the first three entries with a SOLO LETTURA banner; in
        ' the submenu the spacer entry is also shortened.
        If SoloLettura Or NoModifiche Then
            ArrayMenu(0) = "|6"
            ArrayMenu(1) = ".[10/]SOLO LETTURA|30"
            ArrayMenu(2) = ".|0"
            If I <> 0 Then ArrayMenu(3) = "|20"
        End If
        ' Estimate mode discards everything above and shows only the back and print entries.
        If Comp = "stampaComputo" Then
            ArrayMenu = {"MENU' PRECEDENTE|35", "..[10§]S T A M P A¶C O M P U T O|50", "..|0"}
        End If
        FMenu.lbVersione.Height = 0
        ' FMenu is placed at the left edge, A - 1 pixels wide and as tall as the client area,
        ' before its items are created.
        CreaOggetto(FMenu, Me, 0, 0, A - 1, ClientSize.Height, 0, "LTB", 1, 0)
        FMenu.CreaListaMenu(ArrayMenu, 0)
        lbSepara.BringToFront()
        lbNoModifiche.BringToFront()
        frmFoglioLavoro.Visible = True
        ' Every menu control is wired to ClicMenu. The yellow background given to the banner is
        ' what ClicMenu later uses to ignore it.
        For Each Ctl As Control In FMenu.Controls
            If Ctl.Text = "SOLO LETTURA" Then Ctl.BackColor = Color.Yellow
            AddHandler Ctl.Click, AddressOf ClicMenu
        Next
    End Sub

    Private Sub ClicMenu(sender As Object, e As EventArgs)

        Dim Ritorno As String

        ' Items tagged "/" and the yellow read-only banner are not actions.
        If (sender.tag = "/" Or CType(sender.BackColor, Color) = Color.Yellow) Then Exit Sub
        ' txtMenu turns the clicked item into a keyword. The tests below look only at its prefix,
        ' suffix or contents: "chiudi", "menu", "stampa", "lista", "libretto", "sommario",
        ' "stato", "registro", or a word ending in "pagamento".
        Ritorno = formMenu.txtMenu(sender, -1, "")
        ' Panel2 is disabled only while the certificate submenu is shown. So back or close from
        ' the main menu closes the form, while from the submenu it closes frmCertificato and
        ' restores the main menu.
        If Ritorno = "chiudi" Or Ritorno.StartsWith("menu") Then
            If Panel2.Enabled Then Me.Close() : Exit Sub
            frmCertificato.Close() : Panel2.Enabled = True
            CambiaMenu() : Me.Width += 5
            frmVerbali.BringToFront()
            Exit Sub
        End If
        ' Val returns 0 when the SAL date label has no leading number, for example when no date
        ' has been set; nothing can be printed until a date is chosen.
        If Val(lbDataSal.Text) = 0 And NumSal > 0 Then
            MsgBox("Per la stampa del documento richiesto occorre definire la data di emissione del S.A.L.")
            Exit Sub
        End If
        If Ritorno.Contains("lista") Then Exit Sub
        ' These actions need saved data; the estimate print is included only when NumSal is 0. A
        ' cancelled save request (empty msgResult) stops the action.
        If (Ritorno.StartsWith("stampa") And NumSal = 0) Or Ritorno.EndsWith("pagamento") Or _
                Ritorno.Contains("libretto") Or Ritorno.StartsWith("sommario") Or Ritorno.StartsWith("stato") Or Ritorno.StartsWith("registro") Then
            RichiestaSalvataggio()
            If msgResult = "" Then Exit Sub
        End If

        If Ritorno.StartsWith("stampa") Then
            StampaDocumenti("computo")
        ElseIf Ritorno.EndsWith("pagamento") Then
            ' The payment certificate is not printed here. The form switches to the submenu,
            ' disables Panel2 and shows frmCertificato 100 pixels from the top.
            CambiaMenu(-1) : Panel2.Enabled = False
            CreaOggetto(frmCertificato, Me, 0, 100, ClientSize.Width, ClientSize.Height, 0, "R", 1, 0)
        Else
            ' A non-empty note is shown as a warning, and the user may drop the print.
            If lbNota.Text <> "" Then
                If MsgBox(lbNota.Text & vbCrLf & vbCrLf & "Vuoi stampare compunque?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
            End If
            ' Each keyword maps to one document type; "stato" prints the SAL.
            If Ritorno.Contains("libretto") Then StampaDocumenti("libretto")
            If Ritorno.StartsWith("sommario") Then StampaDocumenti("sommario")
            If Ritorno.StartsWith("stato") Then StampaDocumenti("sal")
            If Ritorno.StartsWith("registro") Then StampaDocumenti("registro")
        End If
    End Sub

    Private Sub StampaComputo(A As String)

        If A = "computo" Then
            With frmFoglioLavoro
                AvviaStampaComputo("sComputo")
                A = IO.Path.GetDirectoryName(Cliente) & "\AttiDefinitivi\" & IO.Path.GetFileName(Cliente) & ".Rtf"
            End With
        ElseIf A = "libretto" Then
            AvviaStampaComputo("sLibretto")
            ' While Comp is "stampaReg", set by StampaDocumenti for the register, the book is
            ' generated but not opened, because the register follows it.
            If Comp = "stampaReg" Then Exit Sub
            A = IO.Path.GetDirectoryName(Cliente) & "\AttiDefinitivi\Libretto" & Cliente.Substring(Cliente.Length - 2) & ".Rtf"
        Else

        End If
        DocumentoInWord(A)
    End Sub

    ''' <summary>
    ''' Lays the form out for Comp. Estimate mode shows GroupBox3 and GroupBox4 and moves Panel2 up
    ''' in place of the hidden Panel1. Otherwise Panel1 shows the SAL data and Panel2 sits below it.
    ''' In both cases lbSepara, and so the frmVerbali that Load places under it, starts 10 pixels
    ''' below Panel2.
    ''' </summary>
    Public Sub AdattaForm()

        Dim A As Boolean
        If Comp = "stampaComputo" Then A = True
        GroupBox3.Visible = A : GroupBox4.Visible = A
        Panel1.Visible = Not A
        If A Then ' al computo metrico
            Panel2.Top = Panel1.Top
            Panel2.Height = GroupBox3.Top + GroupBox3.Height + 10
            Label1.Text = "Opzioni per la stampa del COMPUTO"
        Else ' al libretto delle misure
            Label11.Text = PrimiRighi(6)
            lbNumSal.Text = NumSal.ToString
            Panel2.Top = Panel1.Top + Panel1.Height + 3
            Panel2.Height = GroupBox1.Top + GroupBox1.Height + 6
            Label1.Text = "Opzioni per la stampa del LIBRETTO delle MISURE"
            Label1.Text = "Opzioni relative alla Stampa del Testo degli Articoli nei Documenti Contabili"
            chOmettiCodice.Visible = False
            chOmettiPrezzi.Visible = False
        End If
        lbSepara.Top = Panel2.Top + Panel2.Height + 10
        lbNoModifiche.Top = lbSepara.Top + 2
        lbNoModifiche.Left = 350
        lbNoModifiche.BringToFront()
    End Sub

    ''' <summary>
    ''' Common entry point for every printout. AprePerWord is called only as a check: if it leaves
    ''' NF at -1 the print is dropped, otherwise the opened file is closed at once and each
    ''' generator writes its own output.
    ''' </summary>
    Public Sub StampaDocumenti(ByRef Tipo As String)

        Dim NomeFileC As String = ""
        Dim NF As Short = FreeFile()
        frmOpzioniStampe.AprePerWord(NF)
        If NF = -1 Then Exit Sub

        FileClose(NF)

        ' The register needs the measurement book first. Comp is switched to "stampaReg" so
        ' StampaComputo generates the book without opening it, then Comp is reset before
        ' RegistroRTF. The register then falls through to the shared tail, which opens Registro
        ' plus the suffix.
        If Tipo = "registro" Then
            Comp = "stampaReg"
            StampaComputo("libretto")
            Comp = "computo"
            NomeFileC = "Registro"
            RegistroRTF()
        End If
        ' The estimate and the book open their own file in StampaComputo, and the certificate
        ' prints nothing here, so all three return before the shared tail.
        If Tipo = "computo" Or Tipo = "libretto" Then
            StampaComputo(Tipo)
            Exit Sub
        End If
        If Tipo = "certificato" Then Exit Sub
        RighiSAL = CarR + 10
        ' The header option is saved before generation and restored afterwards for every type
        ' except "sal".
        Dim Test = chTestata.Checked
        Dim Capitoli As New List(Of String)
        Dim Elenco As New List(Of String)
        ' "sal" prints the SAL through salRTF; any other type starting with "sal" prints it by
        ' chapters through StampaCapitoliSAL. Both receive the Capitoli list.
        If Tipo.StartsWith("sal") Then
            If Tipo = "sal" Then
                NomeFileC = "SAL"
                salRTF(Capitoli)
            Else
                NomeFileC = "SalCapitoli"
                StampaCapitoliSAL(Capitoli)
            End If
        End If
        If Tipo = "sommario" Then
            NomeFileC = "Sommario"
            SommarioDOC()
        End If
        If Tipo <> "sal" Then chTestata.Checked = Test
        ' The output path follows the book's pattern: the chosen base name plus the last two
        ' characters of Cliente. For example, "Sommario" and a Cliente ending in "01" give
        ' AttiDefinitivi\Sommario01.Rtf.
        NomeFileC = IO.Path.GetDirectoryName(Cliente) & "\AttiDefinitivi\" & NomeFileC & Cliente.Substring(Cliente.Length - 2) & ".Rtf"
        DocumentoInWord(NomeFileC)
    End Sub

    Private Sub Label22_Click(sender As Object, e As EventArgs) Handles Label22.Click
        Dim A = "Se i Lavori sono ultimati (o manca veramente poco per la loro ultimazione e si ha fretta di CHIUDERLI perchè In SCADENZA) si può comunque optare di emettere il Certificato di Pagamento, come Ultimo, e di redigere il Certificato di Ultimazione dei Lavori."
        A &= "¶¶Sarà così possibile saldare l'Importo dei Lavori Contabilizzati (che potrà anche essere l'importo definitivo), rimandando alla stesura del Certificato di Regolare Esecuzione l'eventuale Saldo dei Lavori e tutte le ritenute previste nel Certificato di pagamento."
        A &= "¶¶Ovviamente la scelta di tale opzione é esclusivamente appannaggio della Direzione dei Lavori, e sulla base di sue esclusive considerazioni."
        ' The text uses "¶" as a paragraph mark, which becomes a line break before display.
        MsgBox(A.Replace("¶", vbCrLf))
    End Sub

    ''' <summary>
    ''' Handles user clicks on the three flags. Last and final exclude each other, and either one
    ''' forces closed on and locks it; clearing both unlocks closed again. The result is pushed to
    ''' the grids and saved at once.
    ''' </summary>
    Private Sub chChiuso_Click(sender As Object, e As EventArgs) Handles chChiuso.Click, chFinale.Click, chUltimo.Click

        If sender Is chUltimo And chUltimo.Checked Then
            chFinale.Checked = False : chChiuso.Checked = True : chChiuso.Enabled = False
        End If
        If sender Is chFinale And chFinale.Checked Then
            chUltimo.Checked = False : chChiuso.Checked = True : chChiuso.Enabled = False
        End If
        If sender Is chUltimo Or sender Is chFinale Then
            If Not chUltimo.Checked And Not chFinale.Checked Then chChiuso.Enabled = True
        End If

        ' The closed state is written as "C", or left empty, in column 1 of the last row of
        ' frmVerbali.FGrid5. Column 5 of that row gives the matching row of FormAvvio.FGrid1,
        ' which gets the same mark. While closed, adding and removing rows in frmVerbali is
        ' disabled.
        Dim Flag = ""
        If chChiuso.Checked Then Flag = "C"
        Dim I = CShort(frmVerbali.FGrid5.Rows.Count - 1)
        frmVerbali.FGrid5(1, I).Value = Flag
        I = Val(frmVerbali.FGrid5(5, I).Value) ' il S.A.L. corrispondente del FGrid1
        FormAvvio.FGrid1(0, I).Value = Flag
        frmVerbali.btnAggiungi.Enabled = Flag = ""
        frmVerbali.btnRimuovi.Enabled = Flag = ""

        ' Rebuilds PrimiRighi(3) from its first two "¶" segments and the first six comma fields of
        ' the third. It then appends the three flags as fields 6 to 8, the slots Shown reads;
        ' anything after those is dropped.
        Dim Rig = PrimiRighi(3)
        Dim Righe() As String = Rig.Split("¶")(2).Split(",")

        PrimiRighi(3) = Rig.Split("¶")(0) & "¶" & Rig.Split("¶")(1) & "¶" & Righe(0) & "," & Righe(1) & "," & Righe(2) & "," & Righe(3) & "," & Righe(4) & "," & Righe(5) & ","
        PrimiRighi(3) &= chChiuso.Checked & "," & chUltimo.Checked & "," & chFinale.Checked
        SalvaPrimiRighi("3", "")
    End Sub

    ''' <summary>
    ''' Runs on every change to the flags, including changes made by code and by chChiuso_Click;
    ''' NoCambio suppresses it during loading. It refreshes the allowed operations in frmVerbali and
    ''' recolours the certificate cells while the certificate submenu is active. It also sets
    ''' NoModifiche, which CambiaMenu reads to show the read-only banner.
    ''' </summary>
    Private Sub chChiuso_CheckedChanged(sender As Object, e As EventArgs) Handles chChiuso.CheckedChanged, chFinale.CheckedChanged, chUltimo.CheckedChanged
        If NoCambio Then Exit Sub
        frmVerbali.OperazioniConsentite()
        If Not Panel2.Enabled Then frmCertificato.ColoreCelle()
        NoModifiche = chChiuso.Checked Or chUltimo.Checked Or chFinale.Checked
    End Sub

    ''' <summary>
    ''' Every typed character is swallowed, so the row counts cannot be edited from the keyboard.
    ''' </summary>
    Private Sub txtRighi1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtRighi1.KeyPress, txtRighi2.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' The document date is shown only when a header is printed.
    ''' </summary>
    Private Sub chTestata_CheckedChanged(sender As Object, e As EventArgs) Handles chTestata.CheckedChanged
        Label2.Visible = chTestata.Checked
        lbDataDoc.Visible = chTestata.Checked
    End Sub

    ''' <summary>
    ''' Lets the user pick the SAL date or the document date from a calendar. The date is checked
    ''' against today, the previous SAL and the last suspension or resumption. The previous date
    ''' comes from GrConsegna(2, 1) for the first SAL and from column 3 of FGrid5 row NumSal - 2
    ''' afterwards; with NumSal = 3 it is row 1. The last suspension and resumption dates are read
    ''' from rows M - 3 and M - 2 of GrSospensioni.
    ''' </summary>
    Private Sub lbDataSal_Click(sender As Object, e As EventArgs) Handles lbDataSal.Click, lbDataDoc.Click
        Dim M As Short = frmVerbali.GrSospensioni.Rows.Count
        Dim D As String = sender.Text
        Dim V = ""
        Dim ConS As String = frmVerbali.GrConsegna(2, 1).Value
        Dim Inizio As String = frmVerbali.GrGiorni(2, 7).Value
        Dim DaUtente = "" : Dim AUtente = ""
        If M > 0 Then
            DaUtente = frmVerbali.GrSospensioni(2, M - 3).Value
            AUtente = frmVerbali.GrSospensioni(2, M - 2).Value
        End If


        If NumSal > 1 Then ConS = frmVerbali.FGrid5(3, NumSal - 2).Value
        Dim Lx As Short = Panel1.Left
        Dim Ty As Short = Panel1.Top
        If sender Is lbDataDoc Then Lx = Panel2.Left + GroupBox3.Left : Ty = Panel2.Top + GroupBox3.Top
        ' The calendar opens to the right of the clicked label, in screen coordinates built from
        ' the form position plus the offset of the panel that holds the label; for the document
        ' date that offset is GroupBox3 inside Panel2.
        MieVariabili.VisualizzaCalendario(sender, New Point(Me.Left + Lx + sender.Left + sender.Width + 10, Me.Top + Ty + sender.Top - 30), D, "", False, False)

        ' The calendar updates sender.Text, so an unchanged text means nothing was picked.
        If sender.Text = D Then Exit Sub
        V = sender.text

        ' Each rejection puts a message in V and ends at ErrMsg, which restores the old text D.
        If CDate(V) > Date.Parse(Now).ToString("dd/MM/yyyy") Then
            V = "Non sono accettate date posteriori a quella corrente."
        Else
            ' The new date must be strictly later than the previous SAL date; an empty previous
            ' date skips this check.
            If ConS <> "" Then If CDate(V) <= ConS Then V = "La data di questo S.A.L. non può essere anteriore o uguale a quella del S.A.L. precedente." : GoTo ErrMsg


            ' Without a suspension the date is accepted. Only the SAL date is copied to column 3
            ' of the last FGrid5 row; the document date stays on its label only.
            If DaUtente = "" Then
                If sender Is lbDataSal Then frmVerbali.FGrid5(3, frmVerbali.FGrid5.Rows.Count - 1).Value = V
                Exit Sub
            End If
            ' A resumption date, when present, replaces the suspension date as the lower bound, so
            ' the new date must be strictly later than the more recent of the two.
            If AUtente <> "" Then DaUtente = AUtente
            If CDate(V) <= DaUtente Then
                V = "La data del S.A.L non può essere anteriore o uguale a quella dell'ultima Sospensione o dell'ultima Ripresa dei Lavori."
            Else
                ' Past this check the date is stored in FGrid5, whichever label was clicked.
                frmVerbali.FGrid5(3, frmVerbali.FGrid5.Rows.Count - 1).Value = V
                Exit Sub
            End If
        End If
ErrMsg:
        sender.Text = D
        MsgBox(V)
    End Sub

    ''' <summary>
    ''' The row-count fields and their labels are visible only while partial article text is
    ''' selected.
    ''' </summary>
    Private Sub optArticoloTutto_CheckedChanged(sender As Object, e As EventArgs) Handles optArticoloTutto.CheckedChanged
        Label4.Visible = optArticoloParziale.Checked
        txtRighi1.Visible = Label4.Visible
        txtRighi2.Visible = Label4.Visible
        Label8.Visible = Label4.Visible
    End Sub

    ''' <summary>
    ''' Sets msgResult for its callers. It is "/" when frmVerbali has nothing to save, the first
    ''' caption after saving through SalvaAnnulla("s"), and the second caption when the user
    ''' declines to save. In any other case it is "", which callers treat as cancel. M starts empty
    ''' and is read after ChiamaMessaggio, so that call must supply at least two captions.
    ''' </summary>
    Private Sub RichiestaSalvataggio()
        If Not frmVerbali.lbSalva.Enabled Then msgResult = "/" : Exit Sub
        Dim M() As String = {}
        formMessaggi.ChiamaMessaggio(M, "", lbSepara.Text)
        If msgResult = M(0) Then         ' Salva
            frmVerbali.SalvaAnnulla("s")
        ElseIf msgResult = M(1) Then
            Exit Sub
        Else
            msgResult = ""
        End If
    End Sub

    ''' <summary>
    ''' Writes the tender price list as an RTF document and then stores it as a .Doc through
    ''' SalvaComeDOC. The document has a portrait cover page, then a landscape section whose
    ''' repeated header and footer frame one table row per work item. It ends with a portrait page
    ''' for notes and totals.
    ''' </summary>
    Public Sub PerAppaltoRTF()

        Dim A = ""
        Dim Tv As Short
        ' The base amount excludes TotalGen(2) and TotalGen(3), which are listed separately; e.g.
        ' 100000 - 3000 - 20000 = 77000 is printed as the base.
        Dim Tg = TotalGen(0) - TotalGen(2) - TotalGen(3) : Dim TgStr = Formatta(Tg)
        Dim F As Short
        ' If AprePerWord leaves F at -1, the file could not be prepared and nothing is written.
        frmOpzioniStampe.AprePerWord(F)
        If F = -1 Then Exit Sub
        BlocchiRTF(F, 1) : BlocchiRTF(F, 2)
        PrintLine(F, "")
        PrintLine(F, "\pard\plain \s1\qc\sl-260\slmult0\keepn\nowidctlpar\widctlpar\tx2552\outlinelevel0\adjustright \f1\lang1040\cgrid ")
        PrintLine(F, "{\fs28\charscalex200 " & DatiProgetto(1, 0) & "\par }")
        PrintLine(F, "\pard\plain \qc\sl-260\slmult0\nowidctlpar\widctlpar\tx2552\adjustright \fs20\lang1040\cgrid ")
        PrintLine(F, "{\f1 " & DatiProgetto(1, 1) & "\par \par \par \par \par \par }")
        PrintLine(F, "\pard\plain \s6\qc\sl-260\slmult0\keepn\nowidctlpar\widctlpar\tx2552\outlinelevel5\adjustright \b\f1\fs28\lang1040\cgrid ")
        PrintLine(F, "{OGGETTO:\par \par }")
        PrintLine(F, "\pard\plain \qc\sl-260\slmult0\nowidctlpar\widctlpar\tx2552\adjustright \fs20\lang1040\cgrid ")
        PrintLine(F, "{\b\f1\fs24 " & DatiProgetto(1, 2) & "\par \par }")
        PrintLine(F, "\pard\plain\qc\nowidctlpar\widctlpar\tx2552\adjustright\fs20\lang1040\cgrid")
        PrintLine(F, "{\b\f1\fs24 Importo a Base d'Asta  " & SimbMon & "  " & TgStr & "\par }")
        PrintLine(F, "{\b ------------------------------------------------------------------------------------------------\par }")
        ' The safety amount line is printed only when it is positive; the labour line only when
        ' ManoDoperaSi is set and the amount is positive.
        If TotalGen(2) > 0 Then ' sicurezza 
            PrintLine(F, "{\f1\fs20 (Importo per il Piano della Sicurezza  " & SimbMon & "  " & Formatta(TotalGen(2)) & ")\par }")
        End If
        If ManoDoperaSi And TotalGen(3) > 0 Then ' Mano d'opera
            PrintLine(F, "{\f1\fs20 (Importo Costo Mano d'Opera  " & SimbMon & "  " & Formatta(TotalGen(3)) & ")\par }")
        End If
        PrintLine(F, "{\f1 \par \par \par \par }")
        PrintLine(F, "\pard\plain\qc\sl-260\slmult0\nowidctlpar\widctlpar\tx2552\adjustright \fs20\lang1040\cgrid ")
        PrintLine(F, "\pard \qc\sl-300\slmult0\nowidctlpar\widctlpar\tx2552\adjustright {\f1\fs28\charscalex165 ESPERIMENTO DI GARA DEL GIORNO")
        PrintLine(F, "\par \par ___________________")
        PrintLine(F, "\par")
        PrintLine(F, "\par MEDIANTE OFFERTA A PREZZI UNITARI\par}{\fs28\charscalex165 }")
        PrintLine(F, "\pard \qc\sl-260\slmult0\nowidctlpar\widctlpar\tx2552\adjustright")
        PrintLine(F, "{\par\par}")
        PrintLine(F, "\trowd \trgaph70\trrh1557\trleft-309\trbrdrt\brdrs\brdrw10 \trbrdrl\brdrs\brdrw10 \trbrdrb\brdrs\brdrw10 \trbrdrr\brdrs\brdrw10 \trbrdrh\brdrs\brdrw10 \trbrdrv\brdrs\brdrw10 \clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10")
        PrintLine(F, "\clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx9356\pard\plain \s16\qc\sl-440\slmult0\nowidctlpar\widctlpar\intbl\tx2552\adjustright \b\f1\fs28\lang1040\cgrid {\charscalex175 LISTA DELLE CATEGORIE DI LAVORO")
        PrintLine(F, "\par E DELLE FORNITURE PREVISTE")
        PrintLine(F, "\par PER L'ESECUZIONE DELL'APPALTO\cell }")
        PrintLine(F, "\pard\plain \nowidctlpar\widctlpar\intbl\adjustright \fs20\lang1040\cgrid {\f1\charscalex175 \row }")
        PrintLine(F, "\pard \qc\li4962\sl-260\slmult0\nowidctlpar\widctlpar\adjustright ")
        PrintLine(F, "\pard\plain \s4\qc\li4253\sl-260\slmult0\keepn\nowidctlpar\widctlpar\outlinelevel3\adjustright \f1\lang1040\cgrid ")
        PrintLine(F, "{\par IL RESPONSABILE del PROCEDIMENTO\par\par ___________________________\par \par \par}")
        PrintLine(F, "\trowd \trgaph70\trrh321\trleft-426\trbrdrt\brdrs\brdrw10 \trbrdrl\brdrs\brdrw10 \trbrdrb\brdrs\brdrw10 \trbrdrr\brdrs\brdrw10 \trbrdrh\brdrs\brdrw10 \trbrdrv\brdrs\brdrw10 \clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10")
        PrintLine(F, "\clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx4678\pard\plain \s5\ri-285\keepn\nowidctlpar\widctlpar\intbl\outlinelevel4\adjustright \b\f1\lang1040\cgrid ")
        PrintLine(F, "{PARTE RISERVATA AL CONCORRENTE\cell }")
        PrintLine(F, "\pard\plain \nowidctlpar\widctlpar\intbl\adjustright\fs20\lang1040\cgrid ")
        PrintLine(F, "{\row }")
        PrintLine(F, "\pard \li-284\ri-285\nowidctlpar\widctlpar\adjustright ")
        PrintLine(F, "{\f1\par}")
        PrintLine(F, "\pard\plain \s19\li-284\ri-284\sl360\slmult1\nowidctlpar\widctlpar\adjustright \f1\fs22\lang1040\cgrid ")
        PrintLine(F, "\pard \s19\li-426\ri-427\sl360\slmult1\nowidctlpar\widctlpar\adjustright ")
        PrintLine(F, "{La sottoscritta Impresa ______________________________________________________________")
        PrintLine(F, "\par ________________________________________________________________________________")
        PrintLine(F, "\par con sede in_______________________________________________________________________")
        PrintLine(F, "\par }\pard \s19\li-426\ri-427\nowidctlpar\widctlpar\adjustright {e con domicilio eletto agli effetti della presente in _________________________________________")

        PrintLine(F, "\par }\pard \s19\qj\li-426\ri-427\nowidctlpar\widctlpar\adjustright ")
        PrintLine(F, "{\fs20 presso la sede della stazione appaltante, presa visione degli elaborati progettuali e del capitolato speciale d'appalto dei lavori in oggetto, nonchè dei luoghi dove devono essere eseguite le opere, dichiara di essere disposta ad offrire i seguenti prezzi unitari per ogni voce relativa alle varie categorie di lavoro")
        PrintLine(F, "\par\par data __________________\par }")
        PrintLine(F, "\pard \qc\li5387\ri-427\nowidctlpar\widctlpar\adjustright")
        PrintLine(F, "{\f1\fs24 l'Impresa\par \par \par ____________________________\par }")
        PrintLine(F, "\pard\plain \nowidctlpar\widctlpar\adjustright \fs20\lang1040\cgrid ")
        PrintLine(F, "{\par }")
        ' Section break to a landscape page: the width of 16840 twips and height of 11907 twips
        ' are the A4 sides swapped.
        PrintLine(F, "{\sect }")
        PrintLine(F, "\sectd\lndscpsxn\pgwsxn16840\pghsxn11907\marglsxn964\margrsxn1032\margtsxn284\margbsxn295\psz9\linex0\headery709\footery709\colsx709\endnhere\sectdefaultcl")
        PrintLine(F, "{\header")
        ' Header table: its cellx boundaries (1020, 4988, 5838, 6830, 12927 and 14628 twips) match
        ' the item rows written by PerAppaltoRTFSub. So every page repeats column headings that
        ' line up with the body rows.
        PrintLine(F, "\trowd \trgaph70\trrh-240\trleft-284\trkeep\trbrdrt\brdrs\brdrw10 \trbrdrl\brdrs\brdrw10 \trbrdrb\brdrs\brdrw10 \trbrdrr\brdrs\brdrw10 \trbrdrh\brdrs\brdrw10 \trbrdrv\brdrs\brdrw10 \clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb")
        PrintLine(F, "\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx6830\clvertalt\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx14628\pard\plain \qc\nowidctlpar\widctlpar\intbl\adjustright")
        PrintLine(F, "\fs20\lang1040\cgrid {\f1\fs18 PARTE PRIMA (riservata alla Stazione Appaltante)\cell PARTE SECONDA (riservata alla Ditta Concorrente)\~\~\~\~\~\~\~\~\~\~\~\~\~\~\~\~\~\~\~\cell }\pard \nowidctlpar\widctlpar\intbl\adjustright {\f1\fs18 \row }\trowd")
        PrintLine(F, "\trgaph70\trrh-240\trleft-284\trkeep\trbrdrt\brdrs\brdrw10 \trbrdrl\brdrs\brdrw10 \trbrdrb\brdrs\brdrw10 \trbrdrr\brdrs\brdrw10 \trbrdrh\brdrs\brdrw10 \trbrdrv\brdrs\brdrw10 \clvmgf\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb")
        PrintLine(F, "\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx1020\clvmgf\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx4988\clvmgf\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10")
        PrintLine(F, "\clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx5838\clvmgf\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \cltxlrtb \cellx6830\clvertalt\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10")
        PrintLine(F, "\clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx12927\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx14628\pard \qc\nowidctlpar\widctlpar\intbl\adjustright {\f1\fs16 N. di rif. Elenco descrittivo voci\cell }")
        PrintLine(F, "{\f1\fs18 Categorie di lavoro riferite all'elenco descrittivo delle voci\cell Unità di Misura\cell Quantità\cell PREZZI UNITARI OFFERTI\cell Prodotto Quantità x Prezzo\cell }")
        PrintLine(F, "\pard \nowidctlpar\widctlpar\intbl\adjustright {\f1\fs18 \row }")
        PrintLine(F, "\trowd\trgaph70\trrh-240\trleft-284\trkeep\trbrdrt\brdrs\brdrw10 \trbrdrl\brdrs\brdrw10 \trbrdrb\brdrs\brdrw10 \trbrdrr\brdrs\brdrw10 \trbrdrh\brdrs\brdrw10 \trbrdrv\brdrs\brdrw10 \clvmrg\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb")
        PrintLine(F, "\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx1020\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx4988\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10")
        PrintLine(F, "\clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx5838\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx6830\clvertalt\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10")
        PrintLine(F, "\clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx8107\clvertalt\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx12927\clvertalt\clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr")
        PrintLine(F, "\brdrs\brdrw10 \cltxlrtb \cellx14628\pard \qc\nowidctlpar\widctlpar\intbl\adjustright {\f1\fs18 \cell }\pard \nowidctlpar\widctlpar\intbl\adjustright {\f1\fs18 \cell }\pard \qc\nowidctlpar\widctlpar\intbl\adjustright {\f1\fs18 \cell \cell In cifre\cell")
        PrintLine(F, "In lettere\cell Quantità x Prezzo\cell }\pard \nowidctlpar\widctlpar\intbl\adjustright {\f1\fs18 \row }\pard \li-284\ri-1278\sl-20\slmult0\nowidctlpar\widctlpar\tqc\tx4819\tqr\tx9638\adjustright {")
        PrintLine(F, "\par }}")
        PrintLine(F, "{\footer")
        PrintLine(F, "\trowd \trgaph70\trrh730\trleft-284\trkeep\trbrdrt\brdrs\brdrw10 \trbrdrl\brdrs\brdrw10 \trbrdrb\brdrs\brdrw10 \trbrdrr\brdrs\brdrw10 \trbrdrh\brdrs\brdrw10 \trbrdrv\brdrs\brdrw10 \clvmgf\clvertalt\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10")
        PrintLine(F, "\clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx3828\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \cltxlrtb \cellx9781\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \cltxlrtb \cellx11340\clvertalc")
        PrintLine(F, "\clbrdrt\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx14628\pard\plain \nowidctlpar\widctlpar\intbl\adjustright \fs20\lang1040\cgrid {\f1\fs18 Per l\rquote Ente Appaltante\cell }\pard")
        PrintLine(F, "\qr\nowidctlpar\widctlpar\intbl\adjustright")
        PrintLine(F, "{\f1\fs18 IMPORTO\cell }")
        PrintLine(F, "\pard\qc\keepn\nowidctlpar\widctlpar\intbl\outlinelevel0\adjustright")
        PrintLine(F, "{\f1\fs18\ul \~\~\~\~PARZIALE\~\~\~\~\par }")
        PrintLine(F, "\pard \qc\nowidctlpar\widctlpar\intbl\adjustright")
        PrintLine(F, "{\f1\fs18 COMPLESSIVO\cell }")
        PrintLine(F, "\pard \nowidctlpar\widctlpar\intbl\adjustright")
        PrintLine(F, "{\f1\fs18 OFFERTO \'80_____________________\cell }")
        PrintLine(F, "\pard \nowidctlpar\widctlpar\intbl\adjustright {\f1\fs18 \row }\trowd")
        PrintLine(F, "\trgaph70\trrh389\trleft-284\trkeep\trbrdrt\brdrs\brdrw10 \trbrdrl\brdrs\brdrw10 \trbrdrb\brdrs\brdrw10 \trbrdrr\brdrs\brdrw10 \trbrdrh\brdrs\brdrw10 \trbrdrv\brdrs\brdrw10 \clvmrg\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb")
        PrintLine(F, "\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx3828\clvertalb\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx14628\pard \qc\nowidctlpar\widctlpar\intbl\adjustright")
        PrintLine(F, "{\f1\fs18 \cell }")
        PrintLine(F, "\pard\nowidctlpar\widctlpar\intbl\adjustright")
        PrintLine(F, "{\f1\fs24 Pagina}{\b\f1\fs24  }")
        ' PAGE and NUMPAGES are Word fields; the "2" results are placeholders until Word updates
        ' the fields.
        PrintLine(F, "{\field{\*\fldinst {\f1\fs24  PAGE }}")
        PrintLine(F, "{\fldrslt {\f1\fs24\lang1024 2}}}{\f1\fs24  di }{\field{\*\fldinst {\f1\fs24  NUMPAGES }}")
        PrintLine(F, "{\fldrslt {\f1\fs24\lang1024 2}}}{\b\f1\fs24                                                }")
        PrintLine(F, "{\f1\fs18 FIRMA DELL'IMPRESA\~\cell }")
        PrintLine(F, "\pard \nowidctlpar\widctlpar\intbl\adjustright")
        PrintLine(F, "{\f1\fs18 \row }")
        PrintLine(F, "\pard\plain \s15\nowidctlpar\widctlpar")
        PrintLine(F, "\tqc\tx4819\tqr\tx9638\adjustright \fs20\lang1040\cgrid {")
        PrintLine(F, "\par }}")

        RighiSAL = CarR + 10
        ' ectC collects measured items and ectCC collects lump-sum items, and ectM points to the
        ' list the current row belongs to. Each list holds pairs: the item code at an even index,
        ' then "column 14 TAB column 6 TAB column 7" of GrRiepiloghi right after it.
        Dim ectM As New List(Of String)
        Dim ectC As New List(Of String)
        Dim ectCC As New List(Of String)
        Dim Pvx As Short
        Dim X = 1
        Dim ValQ As Single

        For I = 1 To GrRiepiloghi.Rows.Count - 1
            A = GrRiepiloghi(2, I).Value
            Tv = Val(GrRiepiloghi(4, I).Value)
            ' Column 4 of the summary row is an index into lstQ. Rows whose lstQ entry has "©" in
            ' its first cell go to the lump-sum list.
            Dim Qs = lstQ(Tv)
            If Qs(0, 0).Value.ToString.Contains("©") Then
                ectM = ectCC
            Else
                ectM = ectC
            End If

            ' A repeated code is merged by adding its quantity to the third field of the stored
            ' value, formatted with nfi. For example, quantities 2.5 and 1.5 for the same code
            ' give one entry with 4.
            Pvx = ectM.IndexOf(A)
            If Pvx = -1 Then
                ectM.Add(A)
                ectM.Add(GrRiepiloghi(14, I).Value + vbTab + GrRiepiloghi(6, I).Value + vbTab + GrRiepiloghi(7, I).Value)
            Else
                A = ectM(Pvx + 1)
                ValQ = Val(GrRiepiloghi(7, I).Value) + Val(A.Split(vbTab)(2))
                ectM(Pvx + 1) = A.Split(vbTab)(0) & vbTab & A.Split(vbTab)(1) & vbTab & ValQ.ToString(nfi)
            End If
        Next

        Dim testP() As String = {}
        Dim testO() As String = {}
        Dim testE() As String = {}
        Dim Cont = -1
        ' Each pair becomes a "code TAB text TAB unit TAB quantity" string, and the strings are
        ' sorted by code. A description ending in a non-breaking space plus "CAM" adds a CAM line
        ' under the code.
        For X = 0 To ectC.Count - 1 Step 2
            A = ectC(X)
            Dim C = ectC(X + 1).Split(vbTab)(0)
            If C.EndsWith(Chr(160) & "CAM") Then A &= "\par CAM"
            Cont += 1
            ReDim Preserve testO(Cont) : testO(Cont) = A & vbTab & ectC(X + 1)
        Next : Array.Sort(testO)

        Cont = -1
        For X = 0 To ectCC.Count - 1 Step 2
            A = ectCC(X)
            Dim C = ectCC(X + 1).Split(vbTab)(0)
            If C.EndsWith(Chr(160) & "CAM") Then A &= "\par CAM"
            Cont += 1
            ReDim Preserve testE(Cont) : testE(Cont) = A & vbTab & ectCC(X + 1)
        Next : Array.Sort(testE)
        ectC.Clear() : ectM.Clear() : ectCC.Clear()

        ' Pass 1 prints the measured items and pass 2 the lump-sum ones, each under a full-width
        ' heading row. Each sorted string splits back into the four filled cells of an item row.
        For J As Short = 1 To 2
            If J = 1 Then
                testP = testO
                A = Space(16) & "L A V O R I   a   M I S U R A"
            Else
                testP = testE
                A = Space(16) & "L A V O R I   a   C O R P O"
            End If
            PerAppaltoRTFSub(F, A, "", "", "", 1)
            For X = 0 To testP.Count - 1
                Dim rg = testP(X).Split(vbTab)
                PerAppaltoRTFSub(F, rg(0), rg(1), rg(2), rg(3), 2)
            Next
        Next

        ' Final portrait section with its own first-page header. It holds 20 ruled note lines of
        ' 81 underscores, the offered and base totals, and the average discount formula left blank
        ' for the bidder.
        PrintLine(F, "\pard \sl-260\slmult0\nowidctlpar\widctlpar\tx2552\adjustright")
        PrintLine(F, "{\sect }")
        PrintLine(F, "\sectd\pgwsxn11907\pghsxn16840\marglsxn1418\margrsxn1418\margtsxn1418\margbsxn1418\psz9\sbkodd\linex0\headery709\footery709\colsx709\endnhere\titlepg\sectdefaultcl")
        PrintLine(F, "{\headerf")
        PrintLine(F, "\pard\plain \nowidctlpar\widctlpar\tqc\tx4819\tqr\tx9638\adjustright \fs20\lang1040\cgrid {\cs16")
        PrintLine(F, "\par }}")
        PrintLine(F, "\pard\plain\sl-420\slmult0\nowidctlpar\widctlpar\tx2552\adjustright\fs20\lang1040\cgrid ")
        PrintLine(F, "{\f1 N O T E :\par ")
        For I = 1 To 20
            PrintLine(F, New String("_", 81) & "\par ")
        Next
        PrintLine(F, "\par}")
        PrintLine(F, "{\f1\ul\fs24 Importo complessivo Offerto   " & SimbMon & "\~\~\~\~\~\~\~\~\~\~\~\~\~\~\~\~\~\~\~\~\~\~\~\~\~\~\~\~\~\~\~\~\~\~\~\~\~\~\~\par}")
        PrintLine(F, "{\f1\ul\fs24 Importo complessivo a Base d'Asta  " & SimbMon & "   " & TgStr & "\~\~\~\~\par\par}")
        PrintLine(F, "{\f1\ul\fs24 Ribasso Medio = " & Space(25) & " / " & TgStr & " = " & Space(10) & "%\~\~\~\~\par}")
        PrintLine(F, "{\par\par data __________________\par \par}")
        PrintLine(F, "\pard \qc\li5387\ri-427\nowidctlpar\widctlpar\adjustright")
        PrintLine(F, "{\f1\fs24 l'Impresa\par \par \par ____________________________\par }")
        ' Closes the outermost RTF group before the file is closed.
        PrintLine(F, "}")
        FileClose(F)
        ' The output goes to AttiDefinitivi under CartellaCorrente, named after the Cliente file
        ' with "_ListaGara.Doc" appended.
        A = CartellaCorrente & "\AttiDefinitivi\" & System.IO.Path.GetFileName(Cliente) & "_ListaGara.Doc"
        ' The temporary file is deleted unless CodiceFile equals CodiceCreato or "RIGO RISERVATO".
        ' On Error Resume Next applies only to the deletion.
        If CodiceFile <> CodiceCreato Then
            On Error Resume Next
            If CodiceFile <> "RIGO RISERVATO" Then Kill(FileTemp)
        End If
        On Error GoTo 0
        SalvaComeDOC(A)
    End Sub

    ''' <summary>
    ''' Writes one RTF table row to file Fl. Flag 1 writes a single full-width cell with the heading
    ''' Ar in wide characters. Flag 2 writes the seven-column item row: code, description, unit and
    ''' a right-aligned quantity, then three empty cells for the price in figures, the price in
    ''' words and the product. Any other Flag value writes nothing.
    ''' </summary>
    Public Sub PerAppaltoRTFSub(Fl As Short, Ar As String, Ts As String, Um As String, Qt As String, Flag As Short)

        Select Case Flag
            Case 1
                PrintLine(Fl, "\trowd\trgaph70\trleft-284\trbrdrt\brdrs\brdrw10\trbrdrl\brdrs\brdrw10\trbrdrb\brdrs\brdrw10\trbrdrr\brdrs\brdrw10\trbrdrh\brdrs\brdrw10\trbrdrv\brdrs\brdrw10\clvertalt\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
                PrintLine(Fl, "\cellx14628")
                PrintLine(Fl, "\pard\plain\sl-260\slmult0\nowidctlpar\widctlpar\intbl\adjustright\fs20\lang1040\cgrid")
                PrintLine(Fl, "{\f1\fs20\charscalex150 " & Ar & "\cell }")
                PrintLine(Fl, "\pard \nowidctlpar\widctlpar\intbl\adjustright")
                PrintLine(Fl, "{\f1\fs16\charscalex90 \row }")
            Case 2
                PrintLine(Fl, "\trowd\trgaph70\trleft-284\trbrdrt\brdrs\brdrw10\trbrdrl\brdrs\brdrw10\trbrdrb\brdrs\brdrw10\trbrdrr\brdrs\brdrw10\trbrdrh\brdrs\brdrw10\trbrdrv\brdrs\brdrw10\clvertalt\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
                PrintLine(Fl, "\cellx1020")
                PrintLine(Fl, "\clvertalt\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
                PrintLine(Fl, "\cellx4988")
                PrintLine(Fl, "\clvertalb\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
                PrintLine(Fl, "\cellx5838")
                PrintLine(Fl, "\clvertalb\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
                PrintLine(Fl, "\cellx6830")
                PrintLine(Fl, "\clvertalb\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
                PrintLine(Fl, "\cellx8107")
                PrintLine(Fl, "\clvertalb\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
                PrintLine(Fl, "\cellx12927")
                PrintLine(Fl, "\clvertalb\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
                PrintLine(Fl, "\cellx14628")
                PrintLine(Fl, "\pard\plain\sl-260\slmult0\nowidctlpar\widctlpar\intbl\adjustright\fs20\lang1040\cgrid")
                PrintLine(Fl, "{\f1\fs16\charscalex85 " & Ar & "\cell }")
                PrintLine(Fl, "\pard \qj\sl-200\slmult0\nowidctlpar\widctlpar\intbl\adjustright")
                PrintLine(Fl, "{\f1\fs16 " & Ts & "\cell }")
                PrintLine(Fl, "\pard \sl-260\slmult0\nowidctlpar\widctlpar\intbl\adjustright")
                PrintLine(Fl, "{\f1\fs16\charscalex90 " & Um & "\cell }")
                PrintLine(Fl, "\pard \qr\sl-260\slmult0\nowidctlpar\widctlpar\intbl\adjustright")
                PrintLine(Fl, "{\f1\fs16\charscalex90 " & Qt & "\cell \cell \cell \cell }")
                PrintLine(Fl, "\pard \nowidctlpar\widctlpar\intbl\adjustright")
                PrintLine(Fl, "{\f1\fs16\charscalex90 \row }")
        End Select
    End Sub

End Class
