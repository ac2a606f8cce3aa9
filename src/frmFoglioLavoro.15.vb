' Cuts, stores and reorders blocks of rows in the current chapter grid lstQ(SubCor). In that grid,
' the marker rows (those RigoSpeciale accepts with NoEditR.C) carry an article number in their
' first five characters; that number, less numPrez, indexes a row of GrRiepiloghi. ControlloTaglia
' vets a cut of the rows InizBl..FineBl before TagliaBlocco performs it, and TagliaBlocco calls
' MemorizzaBlocco to copy the block into frmRecupero.FGrid1 before removing rows and correcting
' the totals. btnMove_Click rebuilds the chapter in the order chosen in frmSpostaArticoli, using
' lstQ(0) as scratch space, and renumbers the articles in both grids. EtichetteCorpo switches
' headings and controls between project and lump-sum layouts, and FileArticoliRTF appends an
' article heading to an RTF string.
Imports System.ComponentModel

Partial Public Class frmFoglioLavoro
    Inherits System.Windows.Forms.Form

    Private Sub ControlloTaglia(ByRef I As Short)
        'esegue controlli irrevocabili prima del taglio
        Dim ReportErr$ = ""
        Dim GrP As DataGridView = GrRiepiloghi
        ' Keys join the GrRiepiloghi column 16 value and an article code with ChrW(182), the
        ' pilcrow, so equal codes under different column 16 values never match.
        Dim RLg1 As New List(Of String)    'blocco da eliminare
        Dim RLgR1 As New List(Of String)  'riferimenti interni a quanto da eliminare
        Dim RLgR2 As New List(Of String)  'riferimenti interni a quanto da conservare
        ' Only FGrid1 rows with a real column 16 entry are classified. Rows inside the block add
        ' their own code to RLg1, once each. Rows outside add the code they reference (column 17)
        ' to RLgR1, or their own code to RLgR2.
        For I = 0 To FGrid1.Rows.Count - 1
            'acquisisce l'indice del riferimento nella lista dei prezzi unitari (GrRiePrezzi)
            Dim PRif As Short = Val(FGrid1(1, I).Value)
            Dim RefArticolo$ = ""
            Dim numRiga As Short = Val(FGrid1(2, I).Value) - numPrez
            'Esclude i rigonzoli e gli articoli da listino extra o da elenco prezzi simili 
            If GrP(16, numRiga).Value = "" OrElse
                GrP(16, numRiga).Value = "Prezzi Interni" OrElse
                GrP(16, numRiga).Value.StartsWith("§") Then Continue For
            ReportErr = GrP(17, numRiga).Value
            'Selezionamento eventuali problemi in fase di inserimento
            If PRif >= InizBl And PRif <= FineBl Then
                If ReportErr = "" Then
                    RefArticolo = GrP(16, numRiga).Value + ChrW(182) + GrP(2, numRiga).Value
                    If RLg1.IndexOf(RefArticolo) < 0 Then
                        RLg1.Add(RefArticolo)
                    End If
                End If
            Else
                If ReportErr <> "" Then
                    RefArticolo = GrP(16, numRiga).Value + ChrW(182) + ReportErr
                    If RLgR1.IndexOf(RefArticolo) < 0 Then
                        RLgR1.Add(RefArticolo)
                    End If
                End If
                If ReportErr = "" Then
                    RefArticolo = GrP(16, numRiga).Value + ChrW(182) + GrP(2, numRiga).Value
                    RLgR2.Add(RefArticolo)
                End If
            End If
        Next
        'individua lo stile del riferimento all'interno del blocco da tagliare
        For I = 0 To RLg1.Count - 1
            ' A block article is refused when some outside row references it and no copy of the
            ' same article stays outside. Example: the block holds X¶A1 and an outside row under X
            ' has column 17 = A1, so RLgR1 holds X¶A1; unless RLgR2 also holds X¶A1, the cut
            ' stops.
            If RLgR1.IndexOf(RLg1(I)) >= 0 And RLgR2.IndexOf(RLg1(I)) < 0 Then
                ReportErr = "Il blocco selezionato non può essere eliminato perchè contiene l'Articolo " +
                    RLg1(I).Split(ChrW(182))(1) +
                    " che è di riferimento per uno o alcuni degli altri Articoli inseriti nel capitolo corrente."
                ReportErr += ChrW(182) + ChrW(182) + "Se Vuoi Tagliarlo, per Ricopiarlo in altra posizione, puoi farlo seguendo la seguente procedura: lo Copi, lo Incolli nella posizione desiderata, e poi lo Elimini."
                ReportErr += ChrW(182) + "oppure:" + ChrW(182) + "attiva la procedura SPOSTA ARTICOLI (pulsante a destra, sopra la barra di scorrimento verticale, raffigurato da due frecce Su/Giù)."
                ' The pilcrows used as separators become line breaks for display.
                MsgBox(ReportErr.Replace(ChrW(182), vbCrLf))
                I = -1 : Exit Sub
            End If
        Next
        'individua il titolo alla cui appartenenza il blocco
        'cmq fa riferimento
        For I = InizBl - 1 To 1 Step -1
            'acquisisce eventuale titolo
            ReportErr = lstQ(SubCor)(0, I).Value
            If RigoSpeciale(NoEditR.C, ReportErr) Then
                I = Val(ReportErr.Substring(0, 5)) - numPrez
                ReportErr = GrRiepiloghi(6, I).Value : Exit For
            End If
        Next
        ' When that value is "Acorpo", any row after the block that carries a column 7 value
        ' before the next marker row blocks the cut.
        If ReportErr = "Acorpo" Then
            'controlla eventuali righi in prezzo a corpo
            For I = FineBl + 1 To lstQ(SubCor).RowCount - 1
                ReportErr = lstQ(SubCor)(0, I).Value
                If RigoSpeciale(NoEditR.C, ReportErr) Then Exit For
                '----------------------------------------------
                If lstQ(SubCor)(7, I).Value <> "" Then
                    MsgBox("Impossibile eliminare questo blocco (o rigo) perchè, a seguito di questa operazione, " +
                    "si avrebbero nel computo dati numerici associati ad un «Prezzo A Corpo»")
                    I = -1 : Exit Sub
                End If
            Next
        End If
        ' A marker row anywhere above the block accepts the cut. Otherwise the rows after the
        ' block, up to the next marker row, must have no column 7 value.
        For I = InizBl - 1 To 1 Step -1
            If RigoSpeciale(NoEditR.C, lstQ(SubCor)(0, I).Value) Then Exit Sub
        Next
        For I = FineBl + 1 To lstQ(SubCor).RowCount - 1
            If RigoSpeciale(NoEditR.C, lstQ(SubCor)(0, I).Value) Then Exit Sub
            '----------------------------------------------
            If lstQ(SubCor)(7, I).Value <> "" Then
                MsgBox("Impossibile eliminare questo blocco (o rigo) perchè, a seguito di questa operazione, " +
                "si avrebbero nel computo dati numerici senza prezzo di riferimento.")
                I = -1 : Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' crea memorizzazione delle variabili a parte, per il blocco che qui si taglia
    ''' </summary>
    ''' <param name="C">Identificatore di blocco (Corpo o Stringa vuota (elaborazione del blocco corrente))</param>
    Private Sub TagliaBlocco(ByVal C$)
        ' S2 stays empty when the block ends on the last row or when C is "Corpo".
        Dim S1$ = "", S2$ = ""
        Dim p2 As Short = 0
        ' With "Corpo", p2 is half the block's row count, stored in a Short with banker's
        ' rounding: rows 10..15 give 3, seven rows give 3.5 which becomes 4, and five rows give
        ' 2.5 which becomes 2. Otherwise MemorizzaBlocco sets p2 to the number of marker rows in
        ' the block.
        If C = "Corpo" Then
            p2 = ((FineBl - InizBl + 1) / 2)
        Else
            MemorizzaBlocco(p2)
            If C = "" Then
                CreaBlocco()
            End If
            '------------------------------------------------------------------------
            S1 = lstQ(SubCor)(0, InizBl - 1).Value
            If FineBl < lstQ(SubCor).Rows.Count - 1 Then S2 = lstQ(SubCor)(0, FineBl + 1).Value
            ' When both neighbours of the block are marker rows, a row (empty text, ChrW(15)) is
            ' inserted into GrSub at InizBl and both bounds shift by one.
            If RigoSpeciale(NoEditR.C, S1) And RigoSpeciale(NoEditR.C, S2) Then
                AggiungiRighi(0, -1)
                GrSub.Rows.Insert(InizBl, "", ChrW(15))
                InizBl += 1 : FineBl += 1
                AggiungiRighi(1, -1)
            End If
        End If
        Dim Importo As Double, TotPrezzo As Double, TotQuantità As Double
        Dim RaggCorpo As Boolean
        Dim FBl As Short = FineBl
        ' The leading rows of the block, up to its first marker row, are removed here. A block
        ' that starts on a marker row skips this step and leaves RaggCorpo False.
        If Not RigoSpeciale(NoEditR.C, lstQ(SubCor)(0, InizBl).Value) Then
            AggiungiRighi(0, -1)
            For I As Short = InizBl To FineBl
                ' FBl ends one row above the first marker row inside the block, or stays at FineBl
                ' if there is none.
                If RigoSpeciale(NoEditR.C, lstQ(SubCor)(0, I).Value) Then FBl = I - 1 : Exit For
            Next
            '------------------------------------------------
            'Rimozione blocco
            '------------------------------------------------
            Dim t1 As Single
            ' Removes rows bottom-up so the indices of rows still to go do not shift. Each
            ' non-zero column 7 value is turned into an amount by ImportoQuantità, and both totals
            ' build up as negatives: quantities 2 then 3 give TotQuantità = -5.
            For I As Short = FBl To InizBl Step -1
                If RigoSpeciale(NoEditR.C, lstQ(SubCor)(0, I).Value) Then Exit For
                t1 = Val(lstQ(SubCor)(7, I).Value)
                If t1 <> 0 Then
                    Importo = t1
                    ImportoQuantità(0, Importo, 0)
                    TotPrezzo -= Importo
                    TotQuantità -= t1
                End If
                lstQ(SubCor).Rows.RemoveAt(I)
                FineBl -= 1
            Next
            RaggCorpo = True
            ' The negative totals are posted once, then reset so the next step starts from zero.
            AggiornaTotaleGenerale(TotQuantità, TotPrezzo, 0)
            AggiungiRighi(1, -1)
            AggiornaQuantitàCollegate("")
            TotQuantità = 0 : TotPrezzo = 0
        End If
        ' Sums the rows after the block, up to the next marker row, and posts them as positive
        ' totals. Prz is lowered by one around this only when no leading rows were removed, and is
        ' restored afterwards.
        If p2 > 0 And Not RigoSpeciale(NoEditR.C, S2) And FineBl < GrSub.RowCount - 2 Then
            If Not RaggCorpo Then
                Prz -= 1
            End If
            Dim t1 As Single
            For I As Short = FineBl + 1 To GrSub.RowCount - 1
                If RigoSpeciale(NoEditR.C, lstQ(SubCor)(0, I).Value) Then Exit For
                t1 = Val(lstQ(SubCor)(7, I).Value)
                If t1 = 0 Then Continue For
                Importo = t1
                ImportoQuantità(0, Importo, 0)
                TotPrezzo += Importo
                TotQuantità += t1
            Next
            AggiornaTotaleGenerale(TotQuantità, TotPrezzo, 0)
            If Not RaggCorpo Then
                Prz += 1
            End If
        End If
        ' QuantitàVoce_Aggiorna receives -p2 only while lbTotaleCorpi is hidden, which
        ' EtichetteCorpo sets for the project layout.
        If p2 > 0 Then
            If Not lbTotaleCorpi.Visible Then
                QuantitàVoce_Aggiorna(Nothing, -p2)
                If RaggCorpo Then
                    ' After leading rows were removed, the selection moves one FGrid1 row down in
                    ' column 2 and Prz rises by one.
                    FGrid1.CurrentCell = FGrid1(2, FGrid1.CurrentCell.RowIndex + 1)
                    Prz += 1
                End If
            End If
            TagliaBlocchiArticoli(p2)
        End If
        ' A chapter left with a single row gets a placeholder row holding ChrW(9)+ChrW(15) in its
        ' second cell.
        If lstQ(SubCor).Rows.Count = 1 Then
            lstQ(SubCor).Rows.Add("", ChrW(9) + ChrW(15))
        End If
        'aggiorna i valori incidenti con tetto e aggiornamento dei parziali quantità di lavorazione
        If Not lbTotaleCorpi.Visible Then
            AggiornaQuantitàCollegate("")
        End If
        HpicForm()
        AttivaSelezione(0, 0)
        AggiornaComputo(False, True)
        AggiornaPrimirighi()
        ComandoSalva = True

        ' Both flags mark the work as changed once the cut completes.
        compModificato = True
        compBackup = True
    End Sub

    ''' <summary>
    ''' Copies the block into frmRecupero.FGrid1 by walking bottom-up and inserting each row at
    ''' index 0, so the copy ends up in top-down order above any rows already there. P grows by one
    ''' for each marker row, on top of its incoming value.
    ''' </summary>
    Public Sub MemorizzaBlocco(ByRef P As Short)
        'memorizza parametri per copia (o taglio) blocco
        'memorizza in inizio lista puntando ai corrispondenti articoli di origine
        'e così ricupera quasi immediatamente tutte le variabili originali senza
        'appesantimenti di sorta.
        'In particolare, sfrutta le variabili del titolo che precede l'inizio dell'area di memorizzazione
        PrimoArticolo = 0
        UltimoArticolo = 0
        For I As Short = FineBl To InizBl Step -1
            Dim Stringa$ = lstQ(SubCor)(0, I).Value
            'Al momento memorizza soltanto gli articoli di riferimento:
            'scarta le variabili descrittive senza articolo
            If SoloCommento(0, I) Then Continue For
            If RigoSpeciale(NoEditR.C, Stringa) Then
                PrimoArticolo = Val(Stringa)
                If UltimoArticolo = 0 Then UltimoArticolo = Val(Stringa)
                Dim W As Short = Val(Stringa.Substring(0, 5)) - numPrez
                P += 1
                LeggeRigoGriglia(Stringa, GrRiepiloghi, W, 0, 0)
                ' A marker row is shown as two lines. The first joins column 2 of the inserted
                ' row, the column 1 ID in parentheses, column 16 in angle brackets, and column 10
                ' over column 6. The second is column 15 prefixed by "Testo Ridotto: ", or column
                ' 14 when column 15 is empty.
                frmRecupero.FGrid1.Rows.Insert(0, Stringa.Split(ChrW(9)))
                Stringa = frmRecupero.FGrid1(2, 0).Value
                Dim ID As String = GrRiepiloghi(1, W).Value
                If ID <> "" Then
                    ID = " (" + ID + ")" 'id atc_parametrico
                Else
                    ID = " "
                End If
                Stringa = Stringa + ID + " <" + GrRiepiloghi(16, W).Value +
                    ">  Prezzo adottato = € " + GrRiepiloghi(10, W).Value + "/" + GrRiepiloghi(6, W).Value
                ID = GrRiepiloghi(15, W).Value
                If ID <> "" Then
                    ID = "Testo Ridotto: " + ID
                Else
                    ID += GrRiepiloghi(14, W).Value
                End If
                frmRecupero.FGrid1.Rows(0).Height = 30
                ' Spaces become Chr(160) non-breaking spaces so the cell does not break lines at
                ' spaces; the only break is the vbCrLf within the 30-pixel row.
                frmRecupero.FGrid1(0, 0).Value = Stringa.Replace(" ", Chr(160)) + vbCrLf + ID.Replace(" ", Chr(160))
            Else
                LeggeRigoGriglia(Stringa, lstQ(SubCor), I, 0, 0)
                ' Plain rows are copied as read, except that a row whose first field passes
                ' RigoSpeciale with NoEditR.Q has its first character replaced by "q".
                If RigoSpeciale(NoEditR.Q, Stringa.Split(ChrW(9))(0)) Then Mid(Stringa, 1, 1) = "q"
                frmRecupero.FGrid1.Rows.Insert(0, Stringa.Split(ChrW(9)))
            End If
        Next
    End Sub

    'Impostazione delle intestazioni nuovo ambiente
    '------------------------------------------------------------------
    Private Sub EtichetteCorpo()
        ' btnImportoExtra shows only while NumSal is 0.
        btnImportoExtra.Visible = NumSal = 0
        bt_Elimina.Left = bt_Taglia.Left + bt_Taglia.Width
        bt_Incolla.BringToFront()
        ' Proget becomes False when LavoriACorpo accepts the chapter's first cell; that selects
        ' the progress layout below and shows lbTotaleCorpi.
        Dim Proget As Boolean = True
        If LavoriACorpo(lstQ(SubCor)(0, 0).Value) Then
            Proget = False
        End If
        lbTotaleCorpi.Visible = Not Proget
        '------------------------------------
        lbPSimili.Text = "P.Simili" 'codice, variante ecc.
        lbLarghezza.Text = "Lung."
        lbHPeso.Text = "H/Peso"
        lbQuantità.Text = "Quantità"

        RigoIntestazioni.Left = VLinea(1) - lbPSimili.Width + pnlVerticale1.Width - 1
        pnlVerticale2.Visible = Proget
        lbLunghezza.Visible = Proget
        bt_Elimina.Visible = Proget
        ' Read-only mode overrides the visibility just set from Proget, so it must come after
        ' those assignments.
        If (SoloLettura Or NoModifiche) Then
            pnlVerticale2.Visible = False
            btnQuantitaDiCuiAl.Visible = False
        End If
        'forza le appartenneze delle etichette e dei sortcut alla tipologia di computo
        Button1.Visible = Proget
        bt_SelArticolo.Visible = Proget
        bt_SelDati.Visible = Proget
        bt_Cerca.Visible = Proget
        bt_Incolla.Visible = Proget
        lbLinea2.Visible = Proget 'linea in calce alla prima riga di intestazione (solo per computi di progetto o variante)
        'posiziona l'etichetta per l'importo extra
        btnImportoExtra.Left = RigoIntestazioni.Left - btnImportoExtra.Width - 1
        FGrid1.Columns(3).HeaderText = "Articolo"
        FGrid1.Columns(8).HeaderText = "Quantità"
        ' In the non-project layout the headings switch to code and percentage wording, the
        ' heading row aligns on VLinea(2), and column 6 is shown in place of column 7.
        If Not Proget Then
            FGrid1.Columns(3).HeaderText = "Codice"
            FGrid1.Columns(8).HeaderText = "%"
            lbPSimili.Text = "Info"
            lbLarghezza.Text = "% Liquidata"
            lbHPeso.Text = "questo SAL"
            lbQuantità.Text = "Avanzamento"
            lbQuantità.Font = btnQuantitaVociLista.Font
            RigoIntestazioni.Left = VLinea(2) - lbPSimili.Width + pnlVerticale1.Width - 1
            lbTotaleCorpi.Location = New Point(RigoIntestazioni.Left - 20 - lbTotaleCorpi.Width, 4)
            bt_Elimina.Left = bt_Copia.Left
            ' Switching the index to "CorpiDopera" also clears Articolo; an index already set to
            ' it keeps its Articolo.
            If Indice <> "CorpiDopera" Then Indice = "CorpiDopera" : Articolo = ""
            frmCerca.Close()
            FGrid1.Columns(6).Visible = True : FGrid1.Columns(7).Visible = False
        End If
        ReportArticolo.Left = RigoIntestazioni.Left + RigoIntestazioni.Width - 26
        ReportArticolo.BringToFront()
        FGrid1.Columns(4).Visible = Proget
        FGrid1.Columns(5).Visible = Proget
    End Sub

    Private Sub cmdTagliaCorpi_Click(sender As Object, e As EventArgs)
        Dim M$
        ' Refuses when the client folder already holds the file for the next SAL; for example,
        ' NumSal = 3 looks for "SAL_04".
        If Dir(DirClient("") + "SAL_" + Format(NumSal + 1, "00")) <> "" Then
            M = "Operazione non consentita perchè il lavoro contiene SAL di ordine superiore."
            MsgBox(M) : Exit Sub
        End If

        ' Builds the confirmation text: only the reference file is removed, and the chapter is
        ' emptied.
        M = "Con questa opzione non vengono eliminati i corpi d'opera elaborati " +
            "nei computi di progetto o di variante, ma solo il file che ad esso fa riferimento."
        M += vbCrLf + "Il capitolo verrà svuotato e i dati persi dovranno essere ridigitati dopo l'attivazione della procedura ""Riferimento a..""."
        M += vbCrLf + "Se il capitolo per la contabilità dei Corpi d'opera non dovesse più essere necessario, lo si può eliminare attivando la procedura ""Gestione Capitoli""."
        M += vbCrLf + "Sicuro di voler rimuovere il Riferimento corrente per i Corpi d'Opera ?"
    End Sub

    ''' <summary>
    ''' Appends one article heading to the RTF in T, writing the document header first when T is
    ''' empty. No closing brace is added, so later calls keep appending to the same T. Incidenze is
    ''' changed in place: entries 0 and 1 whose Val is 0 become "0.00".
    ''' </summary>
    Private Sub FileArticoliRTF(ByRef T$, Incidenze$(), ByRef TotPrezzo As Double, Cd As String, TitCorpo As String)
        If T = "" Then
            T = "{\rtf1\ansi\ansicpg1252\deff0\deflang1040{\fonttbl{\f0\fswiss\fprq2\fcharset0 MS Sans Serif;}}"
            ' Colour indices after the empty default entry are \cf1 black, \cf2 red and \cf3 blue,
            ' used below for the title, the incidence line and the article line.
            T += "{\colortbl ;\red0\green0\blue0;\red255\green0\blue0;\red0\green0\blue255;}"
            T += "\viewkind4\uc1\pard"
        End If
        ' The formatted total is repeated around a slash, so a formatted "12.50" becomes
        ' "12.50/12.50".
        Dim s$ = TotPrezzo.ToString(nMoneta(""), nfi)
        s += "/" + s
        Dim L As String = "Art. " + Cd + "  %%¨" + s
        Dim L1 As String = ""
        If Val(Incidenze(0)) = 0 Then Incidenze(0) = "0.00"
        If Val(Incidenze(1)) = 0 Then Incidenze(1) = "0.00"
        Dim L2 As String = "Manodopera=" + Incidenze(0) + "% Sicurezza=" + Incidenze(1) + "%"
        L1 += "«" + L2 + "»"
        T += vbCrLf + "\cf3\b0\f0\fs20 " + L + "\par "
        '------------------------------------------------------
        '  rtf: identificazione dell'articolo
        '------------------------------------------------------
        T += vbCrLf + "\cf1\b0\fs20 " + TitCorpo + "\par "
        ' \fs counts half-points, so the incidence line prints at 8 points against 10 for the
        ' other lines.
        T += vbCrLf + "\cf2\fs16 " + L1 + "\par "
        '------------------------------------------------------
    End Sub

    Private Sub AvanzamentoQuantitaCorpi(A As String, ByRef Q$, Optional T As Short = 0)
        Dim I As Short
        Dim G As DataGridView
        Dim J As Short
        Dim Incidenze$(), RifArticolo$
        Dim parzCorpo As Boolean, RaggCorpo As Boolean
        Dim TotPrezzo As Double
        Dim L1 As String, L2 As String
    End Sub


    Private Sub btnMove_Click(sender As Object, e As EventArgs) Handles btnMove.Click
        ' Edits are refused unless cLsL() returns Cliente.
        If cLsL() <> Cliente Then MsgBox("Impossibile apportare modifiche ad un Computo in Solo Lettura.") : Exit Sub
        If FGrid1.RowCount < 2 Then Exit Sub
        AggiungiRighi(0, -1)
        frmSpostaArticoli.ShowDialog()
        ' The dialog's Label1 text, read after the dialog closes, decides whether to go on; an
        ' empty text means nothing is moved.
        Dim VL = frmSpostaArticoli.Label1.Text
        If VL <> "" Then
            Dim Stringa As String, I As Short
            'Crea lista preliminare con il servello nuovo da spostare
            '------------------------------------------------------
            Dim G As DataGridView = frmSpostaArticoli.FGrid1
            ' lstQ(0) is emptied and used as scratch space, starting with the chapter's rows above
            ' its first marker row.
            lstQ(0).RowCount = 0
            For I = 0 To lstQ(SubCor).RowCount - 1
                LeggeRigoGriglia(VL, lstQ(SubCor), I, 0, 0)
                If RigoSpeciale(NoEditR.C, VL) Then Exit For
                lstQ(0).Rows.Add(VL.Split(ChrW(9)))
            Next
            '-----------------------------------------------------
            ' ORGANIZZAZIONE DI ESPIANTO
            '-----------------------------------------------------
            Dim MovimentoR(G.RowCount - 1) As String
            Dim ord As Short = 0, ID1 As Short = 0, J As Short
            ' Column 0 of each dialog row gives the chapter row of a marker row. That row and the
            ' rows under it, up to the next marker, are appended, so the articles land in dialog
            ' order. ID1 keeps the highest such row, and MovimentoR keeps the column 1 values.
            For I = 0 To G.RowCount - 1
                ord = Val(G(0, I).Value)
                If ID1 < ord Then ID1 = ord
                MovimentoR(I) = Val(G(1, I).Value)
                LeggeRigoGriglia(VL, lstQ(SubCor), ord, 0, 0)
                lstQ(0).Rows.Add(VL.Split(ChrW(9)))
                For J = ord + 1 To lstQ(SubCor).RowCount - 1
                    LeggeRigoGriglia(VL, lstQ(SubCor), J, 0, 0)
                    If RigoSpeciale(NoEditR.C, VL) Then Exit For
                    lstQ(0).Rows.Add(VL.Split(ChrW(9)))
                Next
            Next
            '------------------------------------------------------
            'SVUOTAMENTO DEL CAMPO INIZIALE E RICARICATURA
            '------------------------------------------------------
            lstQ(SubCor).RowCount = 0
            ' The chapter is cleared and refilled from lstQ(0) in the new order.
            For I = 0 To lstQ(0).RowCount - 1
                LeggeRigoGriglia(VL, lstQ(0), I, 0, 0)
                lstQ(SubCor).Rows.Add(VL.Split(ChrW(9)))
            Next
            '------------------------------------------------------
            '  AGGIORNAMENTI
            '------------------------------------------------------
            Dim ord1 As Short = NumPrezSub(SubCor - 1)
            Dim B As Short = 0
            J = 0
            ' Each moved article's GrRiepiloghi row (its column 1 value less numPrez) gets a new
            ' column 0 key. VL is a string plus the number numPrez, which VB adds numerically: I =
            ' 0, ord1 = 10 and numPrez = 2 give "13", padded to "  13".
            For I = 0 To G.RowCount - 1
                J = Val(G(1, I).Value)
                Dim P0 As Short = J - numPrez
                VL = Format(I + 1 + ord1, "") + numPrez
                GrRiepiloghi(0, P0).Value = Space(4 - Len(VL)) + VL
            Next
            ' The first row is taken out, the rows are sorted on the padded text of column 0, and
            ' an empty first row is put back. Padding to four characters makes text order match
            ' numeric order, so "   9" sorts before "  10".
            GrRiepiloghi.Rows.RemoveAt(0) : GrRiepiloghi.Sort(GrRiepiloghi.Columns(0), System.ComponentModel.ListSortDirection.Ascending) : GrRiepiloghi.Rows.Insert(0)
            J = ord1 + numPrez
            I = 0
            Do
                I += 1 : If I = lstQ(SubCor).RowCount - 1 Then Exit Do
                VL = lstQ(SubCor)(0, I).Value
                If RigoSpeciale(NoEditR.C, VL) Then
                    J += 1
                    Stringa = Format(J, "")
                    Stringa += Space(5 - Len(Stringa))
                    lstQ(SubCor)(0, I).Value = Stringa + VL.Substring(5)
                    Dim P0 As Short = J - numPrez
                    GrRiepiloghi(5, P0).Value = I.ToString
                    If I < lstQ(SubCor).RowCount - 1 Then
                        ' Two adjacent marker rows get an empty row (ChrW(15)) inserted between
                        ' them, and the next pass lands on the second marker.
                        If RigoSpeciale(NoEditR.C, lstQ(SubCor)(0, I + 1).Value) Then
                            I += 1
                            lstQ(SubCor).Rows.Insert(I, "", ChrW(15))
                        End If
                    End If
                End If
            Loop
            ' A trailing row is added when the last article in the new order was not the one lying
            ' lowest in the chapter before the move.
            If ord < ID1 Then lstQ(SubCor).Rows.Add("", ChrW(9) + ChrW(15))
            GrigliaArticoli()
            ScriveFoglio(0)
            FMenu.lbSalva.Enabled = True
            FMenu.lbAnnulla.Enabled = True
            ' The article at the dialog's current row is selected afterwards.
            I = G.CurrentCell.RowIndex
            SelezionaArticolo(I, False, False, True, False)
            FGrid1.CurrentCell = FGrid1(2, I)

            compModificato = True
            compBackup = True
        End If
        ' The dialog is disposed on every path that reaches here, including when nothing was
        ' moved.
        frmSpostaArticoli.Dispose()
    End Sub
End Class
