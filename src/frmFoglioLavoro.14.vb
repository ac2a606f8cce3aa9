' Handles pasting and cutting blocks of lines in a worksheet form that keeps each subchapter's
' lines in lstQ(SubCor), its prices in FGrid1 and all price entries in GrRiepiloghi.
' ControlloIncolla checks a pending block held in GrBloccoRighi and GrBloccoArticoli, and may move
' the cursor before a paste goes ahead. LeggeBlocco renumbers the block's article rows and adds to
' the N and T counts that ImportaBlocco then receives. ImportaBlocco inserts the rows at
' RigoCorrente and stores each article's block row in nPGr, which AggiungiArticolo reads to add
' summary entries and renumber the following articles. All of them read and change shared form
' state such as Prz, RigoCorrente, SubCor, numPrez and NumPrezSub.
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Class frmFoglioLavoro
    Inherits System.Windows.Forms.Form

    Private Sub ControlloIncolla(ByVal DatiNum As Boolean, ByRef I As Short)
        If I = 0 And GrBloccoRighi.RowCount = 0 And GrBloccoArticoli.RowCount = 0 Then
            MsgBox("N U L L A  da  I N C O L L A R E")
            I = -1
            Exit Sub
        End If
        Dim TipoR As String = "", TipoR_Pr As String = ""
        Dim R As Short = -1, RigoPrecedente As String = ""
        ' rig is column 0 of the current line, and most tests below check whether it is an article
        ' header with RigoSpeciale(NoEditR.C, ...).
        Dim rig As String = lstQ(SubCor)(0, RigoCorrente).Value
        If RigoCorrente > 1 Then RigoPrecedente = lstQ(SubCor)(0, RigoCorrente - 1).Value
        ' On a first call, a block of plain lines with no numeric data and no articles needs no
        ' checks.
        If I = 0 And Not DatiNum And GrBloccoRighi.RowCount > 0 And GrBloccoArticoli.RowCount = 0 Then
            'di normale ci sono solo righiArticolo in BloccoR e il loop viene escluso
            Exit Sub
        End If

        ' R and TipoR are set only when a price is selected. R stays -1 when the grid is empty or
        ' Prz is 0. TipoR takes the type in column 5 of the selected grid row, or of the row above
        ' when the current line is itself a header, because lines inserted at a header's position
        ' end up under the previous article.
        If FGrid1.RowCount > 0 Then
            If Prz > 0 Then
                R = FGrid1.CurrentCell.RowIndex
                TipoR = FGrid1.Item(5, R).Value
                If R > 0 And RigoSpeciale(NoEditR.C, rig) Then
                    TipoR = FGrid1.Item(5, R - 1).Value
                End If
            End If
        End If
        ' Numeric rows have no article to belong to when no price is selected, or when the current
        ' line is the header of the first grid price.
        If DatiNum And (R = -1 Or (R = 0 And RigoSpeciale(NoEditR.C, rig))) Then
            TipoR = "Il Blocco che si vuole incollare contiene? Righi con dati numerici che, se inseriti, non avrebbero un Articolo di riferimento."
            ' The "?" placeholder is removed when the block has no articles, or becomes ",
            ' all'inizio," when it has some, since then only its leading rows lack an article.
            If GrBloccoArticoli.RowCount = 0 Then TipoR = TipoR.Replace("?", "") Else TipoR = TipoR.Replace("?", ", all'inizio,")
        Else
            ' "Acorpo" is the lump-sum type, the same spelling AggiungiArticolo stores after
            ' converting "a Corpo".
            If DatiNum And (TipoR = "Acorpo" Or TipoR_Pr = "Acorpo") Then
                TipoR = "Il Blocco che si vuole incollare contiene? Righi con dati numerici che, se inseriti, risulterebbero associati ad un Articolo «a Corpo»."
                TipoR &= vbCrLf & "Si ricorda che per gli Articoli «a Corpo» è possibile digitare un solo valore numerico nello spazio consentito, e righi di commento."
                If GrBloccoArticoli.RowCount = 0 Then TipoR = TipoR.Replace("?", "") Else TipoR = TipoR.Replace("?", ", all'inizio,")
            Else
                '.a) – in caso di rigo qualsiasi, verrebbe copiato sotto il rigo selezionato.
                '.b) – in caso di rigo selezionato = a Empty e Articoli nel Pr. del Sotto-Capitolo corrente, si posiziona sul primo prezzo del 1. Articolo
                '.c) – In caso di rigo selezionato = a Empty e Articoli presenti in un Pr.successivo, si posiziona sul 1. Pr. del 1.o Articolo successivo
                '.d) - in caso di rigo selezionato = a Empty e Articoli presenti nei Pr.precedenti, si posiziona sul primo Prezzo del 1. Articolo trovato
                If R > -1 And R = FGrid1.RowCount - 1 And (GrBloccoArticoli.RowCount > 0 Or I = -1) Then
                    ' When the last grid price is selected, the current line is the last of the
                    ' subchapter and the line above it is a header, two lines are appended around
                    ' a blank GrSub row. The view is then refreshed and the cursor moves down one
                    ' line, and the paste goes on.
                    If RigoSpeciale(NoEditR.C, lstQ(SubCor)(0, RigoCorrente - 1).Value) And RigoCorrente = lstQ(SubCor).RowCount - 1 Then
                        AggiungiRighi(0, -1)
                        GrSub.Rows.Add("", Chr(15))
                        AggiungiRighi(1, -1)
                        HpicForm()
                        SelezionaRigoFoglio(RigoCorrente + 1, False, False, 0, False)
                        Exit Sub
                    End If
                End If
                '.e) - in caso di rigo selezionato = a Empty e nessun articolo, si posiziona sull'ultimo rigo del Sottocapitolo attuale
                If I = -1 Or (GrBloccoRighi.RowCount > 0 And GrBloccoArticoli.RowCount > 0 Or GrBloccoRighi.RowCount = 0 And GrBloccoArticoli.RowCount > 0) Then
                    ' With no prices in the grid, Prz becomes the subchapter's first price number.
                    ' For example, if earlier subchapters hold 12 prices, Prz becomes 13.
                    If FGrid1.RowCount = 0 Then
                        Prz = NumPrezSub(SubCor - 1) + 1
                        Exit Sub
                    End If
                    ' CRr is the line number of the next grid price from column 1, or the last
                    ' GrSub row when the last price is selected. The cursor moves there so that
                    ' pasted articles go before the next article header.
                    Dim CRr As Short = GrSub.RowCount - 1
                    If R < FGrid1.RowCount - 1 Then
                        CRr = Val(FGrid1.Item(1, R + 1).Value)
                    End If
                    If Not RigoSpeciale(NoEditR.C, rig) And RigoCorrente < CRr Then SelezionaRigoFoglio(CRr, False, False, 0, False)
                    Exit Sub
                ElseIf GrBloccoRighi.RowCount > 0 And GrBloccoArticoli.RowCount = 0 Then
                    ' Plain rows alone leave the current line in place, moving down one line only
                    ' after an R-type line or a lump-sum line when no numeric data is pasted.
                    If RigoSpeciale(NoEditR.R, rig) Or (RigoSpeciale(NoEditR.ACorpo, rig) And Not DatiNum) Then
                        'lascia il rigo corrente e se non è Vuoto muove il cursore in giù
                        SelezionaRigoFoglio(RigoCorrente + 1, False, False, 0, False)
                    End If
                    Exit Sub
                ElseIf I = -1 Then
                    Exit Sub
                End If

            End If
        End If
        ' When no case above applied, TipoR may still hold the grid type string read earlier, and
        ' it is appended to the message.
        MsgBox("Operazione annullata." & vbCrLf & TipoR)
        I = -1
    End Sub

    ''' <summary>
    ''' Serves both buttons, and T tells TagliaBlocco which kind of removal to make: "" for cut,
    ''' "canc" for delete, and "Corpo" while lbTotaleCorpi is visible. Afterwards Prz is cleared,
    ''' the block panel is realigned and the current line is selected again.
    ''' </summary>
    Private Sub bt_Taglia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Taglia.Click, bt_Elimina.Click
        Dim T As String = "canc"
        If sender Is bt_Taglia Then T = ""
        Dim S As String = "il rigo selezionato"
        ' The confirmation text uses the plural when the selection spans more than one line.
        If InizBl < FineBl Then S = "i righi selezionati"

        ' While lbTotaleCorpi is visible, only a Yes answer continues, and both No and Cancel
        ' abort.
        If lbTotaleCorpi.Visible Then
            S = "Si ricorda che in questo Capitolo non è consentito il Copia-Incolla. Per cui i Corpi d'Opera eliminati possono solo essere reinseriti, e la Percentuale d'Avanzamento dovrà essere ridigitata."
            S &= vbCrLf & "Se si vuole modificare l'ordine di inserimento dei Corpi d'Opera UTILIZZARE la Procedura ""Movimenta Articoli"" (vedi menù ""Strumenti"" o barra verticale a sinistra, pulsante ""ma"")."
            If MsgBox(S & vbCrLf & vbCrLf & "Sicuro di volere eliminare il blocco selezionato ?", vbYesNoCancel) <> vbYes Then Exit Sub
            T = "Corpo"
        Else
            Dim ZImp As Short = 0
            ' ControlloTaglia can veto the removal by setting ZImp to -1.
            ControlloTaglia(ZImp)
            If ZImp = -1 Then Exit Sub
            If MsgBox("Sicuro di volere eliminare " & S & "?", vbYesNo) = vbNo Then Exit Sub
        End If

        TagliaBlocco(T)
        Prz = 0
        pnlBlocco.Left = VLinea(0) + 1
        SelezionaRigoFoglio(RigoCorrente, False, False, 0, False)
    End Sub

    ''' <summary>
    ''' Np is the number of pasted articles, and nPGr(1..Np) holds their rows in GrBloccoArticoli.
    ''' Each one is inserted at the same index NrPr, going from Np down to 1, so the summary ends up
    ''' in nPGr order. Then every article header from the current line down is renumbered, and the
    ''' first Np of them get their quantity and amount totalled. RG returns the grid row of the
    ''' first header met when it is passed as -1.
    ''' </summary>
    Private Sub AggiungiArticolo(ByVal Np As Short, Optional ByVal InsDiretto As Boolean = False, Optional ByRef RG As Short = -1)
        Dim i As Short, NrPr As Short, S As String = "", Z As String = ""
        Dim TotLinee As Short, X As Short = Prz, k As Short
        Dim qT As Single = 0, NrArt As Short = 0, N As Short
        i = (NumPrezSub(SubCor))
        NrPr = Prz
        ' With no price selected, the insertion point is just after the prices of the earlier
        ' subchapters.
        If NrPr = 0 Then NrPr = NumPrezSub(SubCor - 1)
        For i = Np To 1 Step -1
            LeggeRigoGriglia(S, GrBloccoArticoli, nPGr(i), 0, 0)
            Dim Campi() As String = S.Split(Chr(9))
            ' Field 4 is always overwritten with the current subchapter, whatever the copied row
            ' held.
            Campi(4) = SubCor.ToString
            GrRiepiloghi.Rows.Insert(NrPr, Campi)
            If GrRiepiloghi.Item(6, NrPr).Value = "a Corpo" Then GrRiepiloghi.Item(6, NrPr).Value = "Acorpo"
            TotLinee = Val(S.Split(Chr(9))(0))
            If i = Np Then
                NrArt = TotLinee - Np
            End If
            ' With InsDiretto set, each article also gets a grid row at RigoGriglia(NrPr), and
            ' lump-sum articles get quantity 1.00 in the summary and in grid column 8.
            If InsDiretto Then
                Dim rif As Short = RigoGriglia(NrPr)
                Dim TipoPr As String = GrRiepiloghi.Item(6, NrPr).Value
                Dim D As String = GrRiepiloghi.Item(3, NrPr).Value
                If TipoPr = "Acorpo" Then
                    Z = "1.00"
                    S = D
                    GrRiepiloghi.Item(7, NrPr).Value = Z
                End If
                FGrid1.Rows.Insert(rif, Nothing, "", TotLinee.ToString, Articolo, "", "", "", "", "", "", "", GrRiepiloghi.Item(14, NrPr).Value)
                If GrRiepiloghi.Item(6, NrPr).Value = "Acorpo" Then FGrid1.Item(8, rif).Value = "1.00"
            End If
        Next
        NrPr = NrArt

        qT = 0 : TotLinee = 0
        'Inserimento dei Prezzi coinvolti nel Capitolo corrente, a partire dal 1.o:
        For N = RigoCorrente To lstQ(SubCor).RowCount - 1
            S = lstQ(SubCor)(0, N).Value
            Dim primoPr As Boolean = False
            Dim Riga As Short = 0
            If RigoSpeciale(NoEditR.C, S) Then
                qT = 0
                NrPr += 1
                Z = NrPr.ToString
                ' Riga is the header's grid row counted from the start of the subchapter, clamped
                ' at 0.
                Riga = CShort(NrPr - NumPrezSub(SubCor - 1) - numPrez) - 1
                If Riga < 0 Then Riga = 0
                If RG = -1 Then RG = Riga
                ' The new number is padded to five characters ahead of the rest of the line: NrPr
                ' 7 gives "7" followed by four spaces, then the text from character 6 onward.
                lstQ(SubCor)(0, N).Value = Z & Space(5 - Len(Z)) & Mid(S, 6)
                NrArt = NrPr - numPrez
                If NrArt <= 0 Then NrArt = 1
                GrRiepiloghi.Item(0, NrArt).Value = Space(4 - Len(Z)) & Z

                GrRiepiloghi.Item(5, NrArt).Value = N.ToString
                If InsDiretto Then
                    FGrid1.Item(1, Riga).Value = N.ToString
                    FGrid1.Item(2, Riga).Value = Z
                Else
                    If TotLinee = Np Then Continue For
                    ' Adds up column 7 of the lines down to the next header, then sets N just
                    ' before that header so the outer loop continues from it.
                    For I = N + 1 To lstQ(SubCor).RowCount - 1
                        If RigoSpeciale(NoEditR.C, lstQ(SubCor)(0, I).Value) Then
                            N = I - 1
                            Exit For
                        Else
                            qT += Val(lstQ(SubCor)(7, I).Value)
                        End If
                    Next
                    ' The total is formatted with sDecim and nfi and read back as V.
                    ' ImportoQuantità derives the amount stored in column 11 from it, and the same
                    ' value goes to AggiornaTotaleGenerale.
                    GrRiepiloghi.Item(7, NrArt).Value = qT.ToString(sDecim, nfi)
                    GrRiepiloghi.Item(13, NrArt).Value = ""
                    Dim V As Double = Val(GrRiepiloghi.Item(7, NrArt).Value)
                    Call ImportoQuantità(NrArt, V, 0)
                    GrRiepiloghi.Item(11, NrArt).Value = V.ToString
                    Call AggiornaTotaleGenerale(Single.MaxValue, V, 0)
                    TotLinee += 1
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Prepares GrBloccoArticoli before ImportaBlocco runs. It numbers the article rows from Rpr +
    ''' 1 upward, adds one to T for each article and one to N for each row, and rewrites the
    ''' quantity-reference rows so they point to the articles' new positions.
    ''' </summary>
    Private Sub LeggeBlocco(ByRef N As Short, ByRef T As Short)
        Dim NrPr As Short = Prz - 1 + numPrez, Rg As String = lstQ(SubCor)(0, RigoCorrente).Value
        If Prz = 0 Or Prz = NumPrezSub(SubCor - 1) Then NrPr = NumPrezSub(SubCor - 1) + numPrez
        ' Val of a line without a leading number gives 0, so Rpr falls back to the count of prices
        ' before the subchapter plus numPrez.
        Dim Rpr As Short = Val(Rg) - 1
        If Rpr = -1 Then Rpr = NumPrezSub(SubCor - 1) + numPrez

        ' When the last price of the subchapter is selected and the current line is not a header,
        ' the block goes after that price, so both counters and Prz move forward by one.
        If Prz = NumPrezSub(SubCor) And Prz > 0 And Not RigoSpeciale(NoEditR.C, Rg) Then
            NrPr += 1
            Rpr = Prz + numPrez
            Prz += 1
        End If

        'individua il largo dell'ultimo Articolo inserito nel Blocco
        NrPr = (NrPr - Val(GrBloccoArticoli(0, 0).Value) + 1)
        Dim PrimoArtBl As Short = Val(GrBloccoArticoli(0, 0).Value)
        Dim ArtBl As Short = PrimoArtBl
        ' ArtBl is the last nonzero article number in the block, found from the bottom up.
        ' References between PrimoArtBl and ArtBl point inside the block.
        For J As Short = GrBloccoArticoli.RowCount - 1 To 0 Step -1
            ArtBl = Val(GrBloccoArticoli(0, J).Value)
            If ArtBl > 0 Then Exit For
        Next

        For K As Short = 0 To GrBloccoArticoli.RowCount - 1
            If GrBloccoArticoli(0, K).Value <> "" Then
                Rpr += 1
                T += 1
                Rg = Rpr.ToString
                GrBloccoArticoli(0, K).Value = Space(4 - Len(Rg)) & Rg
                Dim ModelloUnico As String = GrBloccoArticoli(13, K).Value
                ' An article taken from another model's internal price group loses its code and
                ' index, and its description in column 14 records the original article and model.
                If UCase(DirClient("")) <> UCase(DirClient(ModelloUnico)) Then
                    If GrBloccoArticoli(16, K).Value = "Prezzi Interni" Then
                        'l'Articolo può essere composto da una voce diversa da quella contenuta nel Gruppo Prezzi interno
                        Rg = GrBloccoArticoli(2, K).Value
                        Dim Rg1 As String = GrBloccoArticoli(14, K).Value
                        Rg1 = "Art." & Rg & ", interno di: " & ModelloUnico & ". " & Rg1
                        GrBloccoArticoli(2, K).Value = "SenzaCodice"
                        GrBloccoArticoli(16, K).Value = ""
                        GrBloccoArticoli(14, K).Value = Rg1
                    End If
                End If
                GrBloccoArticoli(13, K).Value = ""
            Else
                Rg = GrBloccoArticoli(1, K).Value
                If RigoSpeciale(NoEditR.Q, Rg) Then
                    Dim N1 As Short = Val(FunzioniRif(Rg, "n", "§"))
                    Dim C1 As Short = Val(FunzioniRif(Rg, "c", "§"))
                    ' A reference that points outside the block's article range or to another
                    ' subchapter gets the "a" prefix. For example, with block articles 4 to 9 in
                    ' subchapter 2, a reference to n=12 or c=3 becomes "a...". Only references
                    ' still starting with "s" get a new n and c.
                    If N1 < PrimoArtBl Or N1 > ArtBl Or C1 <> SubCor Then Rg = "a" & Rg.Substring(1)
                    If Rg.StartsWith("s") Then
                        FunzioniRif(Rg, "n", Format(CShort(N1 + NrPr), ""))
                        FunzioniRif(Rg, "c", SubCor)
                    End If
                    GrBloccoArticoli(1, K).Value = Rg
                End If
            End If
            N += 1
        Next

    End Sub

    ''' <summary>
    ''' Inserts the block at RigoCorrente from its last row to its first, so each insert pushes the
    ''' earlier ones down and the original order is kept. T starts at the count from LeggeBlocco
    ''' plus Prz + numPrez - 1, and each article header lowers it by one. While a plain row is
    ''' handled, T therefore holds the new number of the article above it: three articles with a
    ''' base of 10 give 13, 12 and 11.
    ''' </summary>
    Private Sub ImportaBlocco(ByVal N As Short, ByVal T As Short)
        Dim nq As Short = 0, difP As Boolean, Rg As String

        If Prz = 0 Then Prz = NumPrezSub(SubCor - 1)
        Dim PrezzoArt As Short = UBound(nPGr)
        T = T + (Prz + numPrez - 1)

        If RigoSpeciale(NoEditR.C, lstQ(SubCor)(0, RigoCorrente).Value) Then
            ' If the current line is the header of price Prz, the following lines are already
            ' counted, so T is lowered by one.
            If RigoCorrente = GrRiepiloghi.Item(5, Prz).Value Then
                'i righi successivi sono già stati spostati e sono già compresi in dRig
                T = T - 1
            End If
        End If

        'lo scopo del seguente loop è individuare quali AutoMisure importare fra quelle che appartengono già a Prezzi esistenti
        For nq = GrBloccoArticoli.RowCount - 1 To 0 Step -1
            Dim RigoArt As String = GrBloccoArticoli(0, nq).Value
            Dim z1 As Short = nq
            If RigoArt <> "" Then
                T -= 1
                Dim ModelloUnico As String = GrBloccoArticoli(13, z1).Value
                Articolo = GrBloccoArticoli(2, z1).Value
                Indice = GrBloccoArticoli(16, z1).Value
                GrBloccoArticoli(1, z1).Value = ""

                ' CercaArticolo can change column 0 of the row, so it is read again afterwards.
                If Indice <> "" Then CercaArticolo(z1)
                RigoArt = GrBloccoArticoli(0, z1).Value
                'numera nuovamente in ordine crescente i righi articolo, Ex: 7 18 19 può simere 12 18 19 a seconda dei  vuoti iniziali
                RigoArt &= Space(4 - Len(RigoArt)) & " " & Space(chrPos(4) - 5 - 1) & Sgn
                nPGr(PrezzoArt) = nq
                PrezzoArt -= 1
                lstQ(SubCor).Rows.Insert(RigoCorrente, RigoArt, Chr(15))
            Else
                LeggeRigoGriglia(RigoArt, GrBloccoArticoli, nq, 1, 0)
                lstQ(SubCor).Rows.Insert(RigoCorrente, RigoArt.Split(Chr(9)))
                RigoArt = lstQ(SubCor)(0, RigoCorrente).Value
                difP = False
                ' A reference row is dropped (difP) when it has the "a" prefix, is a "q" row of a
                ' later chapter, or is a "*" row pointing to its own article T. It is also dropped
                ' when it points outside this subchapter, either to a later chapter or past the
                ' earlier prices of a previous one. A "q" row of the current chapter is first
                ' turned into "*".
                If RigoSpeciale(NoEditR.Q, RigoArt) Then
                    Dim NR As Short = Val(FunzioniRif(RigoArt, "n", "§"))
                    If Not RigoArt.StartsWith("a") Then
                        If RigoArt.StartsWith("q") Then
                            If Val(FunzioniRif(RigoArt, "c", "§")) > SubCor Then
                                'Righi ('q' e 's') di Capitoli successivi, non importabili:
                                difP = True
                            Else
                                If Val(FunzioniRif(RigoArt, "c", "§")) = SubCor Then
                                    Mid(RigoArt, 1, 1) = "*"
                                End If
                            End If
                        End If
                        If RigoArt.StartsWith("*") Then
                            If NR >= NumPrezSub(SubCor - 1) + 1 + numPrez And NR <= NumPrezSub(SubCor) + numPrez Then
                                'Righi ('*') di AutoMisure appena aggiunte, da individuare il Blocco di appartenenza:
                                If T = Val(FunzioniRif(RigoArt, "n", "§")) Then
                                    difP = True
                                End If
                            Else
                                'Righi di AutoMisura che erano nel Blocco originario che precedono il Sottocapitolo di Partenza ('*') oppure Capitoli successivi('q') ----> non importabili (difP=True)
                                If Val(FunzioniRif(RigoArt, "c", "§")) < SubCor Then
                                    If NR > NumPrezSub(SubCor - 1) Then
                                        difP = True
                                    End If
                                Else
                                    difP = True
                                End If
                            End If
                        End If
                        ' Rows that are kept are set to "*", and StringaRiferimenti rewrites their
                        ' reference against article T.
                        If RigoSpeciale(NoEditR.Q, RigoArt) Then
                            Mid(RigoArt, 1, 1) = "*"
                            Call StringaRiferimenti(RigoArt, T, 0)
                            'si modifica il riferimento del rigo
                            lstQ(SubCor)(0, RigoCorrente).Value = RigoArt
                        End If
                    Else
                        difP = True
                    End If
                End If
                ' Dropped rows have their quantity cancelled by QuantitàVoce_Annullata, and the
                ' returned text replaces the inserted line.
                If difP Then
                    'gestisce le voci-q che non appartengono al Capitolo(di soglio ad altri Capitoli):
                    'cancella le misurazioni riferite ad un Capitolo precedente o seguente:
                    QuantitàVoce_Annullata(RigoArt, SubCor, RigoCorrente, "")
                    lstQ(SubCor)(0, RigoCorrente).Value = RigoArt
                    Continue For
                End If
            End If
        Next

        'se il Pr. importato è l'ultimo del Capitolo di partenza, inserisce un rigo  Empty
        nq = (RigoCorrente + N - 1)
        Rg = lstQ(SubCor)(0, nq).Value
        If RigoSpeciale(NoEditR.C, Rg) Then
            If nq = lstQ(SubCor).RowCount - 1 OrElse RigoSpeciale(NoEditR.C, lstQ(SubCor)(0, nq + 1).Value) Then
                '...passaggio ad un successivo Capitolo:
                lstQ(SubCor).Rows.Insert(RigoCorrente + N, "", Chr(15))
                N += 1
            End If
        End If

    End Sub

    ''' <summary>
    ''' Works on line InizBl, or the line before the current one when InizBl is 0. It acts only on a
    ''' line with an empty column 1 whose column 0 holds Sgn. Such a line is trimmed, passed through
    ''' ToglieSpazi and marked with Chr(15) in column 1, as ImportaBlocco marks the headers it
    ''' builds.
    ''' </summary>
    Private Sub ToglieSpaziPrima()
        Dim N As Short = InizBl
        If N = 0 Then N = RigoCorrente - 1
        If N = 0 Then Exit Sub
        Dim Rg As String = lstQ(SubCor)(1, N).Value
        If Rg <> "" Then Exit Sub
        Rg = lstQ(SubCor)(0, N).Value
        If Not Rg.Contains(Sgn) Then Exit Sub   'Incolla senza scegliere
        Rg = Rg.TrimEnd
        Call ToglieSpazi(Rg)
        lstQ(SubCor)(0, N).Value = Rg
        lstQ(SubCor)(1, N).Value = Chr(15)
    End Sub

    Function SoloCommento(Optional ByVal S As Short = 0, Optional ByVal R As Short = 0) As Boolean
        Dim hj As String
        If S = 0 Then S = SubCor
        If R = 0 Then R = RigoCorrente
        For N As Short = 0 To 5
            If N <> 1 Then
                hj = lstQ(S)(N, R).Value
                If hj Is Nothing Then hj = ""
                If hj.Trim <> "" Then Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Moves the selection to the next price. It does nothing on a header line, and it only
    ''' increments Prz when the cursor is already below the selected price's line. It selects the
    ''' next grid row when there is one, and otherwise scrolls to the end of the sheet at label 1.
    ''' </summary>
    Private Sub ProssimoArticolo(Optional ByVal Iy As Short = 0)
        Dim S As Short = -1, RPR As Short = 0
        If Iy > 0 Then Stop
        If RigoSpeciale(NoEditR.C, lstQ(SubCor)(0, RigoCorrente).Value) Then Exit Sub
        If FGrid1.RowCount > 0 AndAlso RigoCorrente > Val(FGrid1(1, FGrid1.CurrentCell.RowIndex).Value) Then
            'AggiornaGriglia  ha già effettuato uno spostamento dovuto alle misurazioni
            Prz += 1
            Exit Sub
        End If
        ' A chapter with no prices yet (ControlloIncolla has set Prz to its first) takes the same way.
        If Prz = 0 Or FGrid1.RowCount = 0 Then
            'Possibile solo se chiamata da Prossima Quantità. Aggiunge il 1. Pr. del nuovo Sottocapiotolo:
            If FGrid1.RowCount = 0 Then
                RPR = NumPrezSub(SubCor) + 1 : Prz = 0
                GoTo 1
            ElseIf FGrid1.RowCount > 0 Then
                ' With Prz 0 and prices present, the first grid price is selected and the sheet is
                ' redrawn.
                SelezionaArticolo(0, False, False, True, False)
                ScriveFoglio(0)
                Exit Sub
            End If
        End If
        S = FGrid1.CurrentCell.RowIndex
        ' At the start of a subchapter, S is set to grid row 0, the row of that first price,
        ' rather than the selected grid row.
        If Prz = 0 Or Prz = NumPrezSub(SubCor - 1) + 1 Then S = 0
        ' Selects the following grid price when one exists below S.
        If S < FGrid1.RowCount - 1 Then
            SelezionaArticolo(S + 1, False, False, True, False)
            Exit Sub
        End If
1:      Dim p As Single = 1.0
        ' The number of visible lines is the picture height divided by hCar, less one: a height of
        ' 400 with hCar 20 gives 19.
        Dim VisibleRows As Short = picForm.Height / hCar - 1
        ' When more lines lie below PrimoRigo than fit, less four, only 90% of LargeChange is
        ' scrolled back from the end.
        If GrSub.RowCount - PrimoRigo > VisibleRows - 4 Then p = 0.9
        PrimoRigo = (GrSub.RowCount - VScrollBar1.LargeChange * p)
        CurrentRow = VScrollBar1.LargeChange - 1
        ' Clicks on the line at row LargeChange - 1 of the view, so the cursor lands near the
        ' bottom of the sheet.
        ClicSuRigo(VLinea(0), CurrentRow * hCar, -1, Nothing)
        ScriveFoglio(0)
        If RPR > 0 Then Prz = RPR   'RPR>0 si verifica se stiamo lavorando in riepilogo

    End Sub
End Class
