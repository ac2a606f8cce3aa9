' Worksheet commands for a computation split into chapters, each chapter held as a grid in lstQ.
' The commands are text search, removal of empty rows, an extra amount, articles typed by hand or
' taken from price lists, and the insertion or deletion of article blocks. Every edit to rows in
' lstQ must be matched by updates to GrRiepiloghi (column 4 chapter, column 5 row, column 0
' number), to FGrid1 and to the per-chapter counters in NumPrezSub. After that,
' SelezionaRigoFoglio or ClicSuRigo plus ScriveFoglio put the caret back and redraw the sheet. The
' shared view state is SubCor, RigoCorrente, PrimoRigo and CurrentRow.
Partial Public Class frmFoglioLavoro
    Inherits System.Windows.Forms.Form

#Region "FORM"

    ''' <summary>
    ''' A real click (non-null e) only opens the search dialog. When e is Nothing, the handler runs
    ''' one "find next" step using the dialog's options.
    ''' </summary>
    Public Sub bt_Cerca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Cerca.Click
        If e IsNot Nothing Then
            ' Owned by the worksheet, it stays in front of it; Show(owner) would throw on Windows if
            ' the dialog were still open.
            frmCerca.Owner = Me
            frmCerca.Show()
            Exit Sub
        End If
        '/// RIGO SUCCESSIVO
        Dim D As Int16 = 1, txt, txtOr As String
        ' D is both the loop step and the row or chapter offset: 1 searches down, -1 searches up.
        If frmCerca.optSu.Checked Then D = -1
        txt = frmCerca.txtTesto.Text
        txtOr = frmCerca.txtTesto.Text
        ' Unless CheckBox1 is checked, the search text and every scanned row are lowercased, so
        ' matching ignores case.
        If frmCerca.CheckBox1.Checked = False Then txt = txt.ToLower
        Dim C, U, RS, RU, T As Int16
        C = SubCor
        Dim SubIniz As Int16 = SubCor
        ' U is the last chapter to scan. The last chapter is left out when its first cell marks it
        ' as lump-sum works for LavoriACorpo.
        U = lstQ.Length - 1
        RS = RigoCorrente
        RU = lstQ(C).RowCount - 1
        ' In selection mode the scan starts one row past the current row, in the search direction.
        If ModSel Then RS += D
        Dim Q As String = lstQ(U).Item(0, 0).Value
        If LavoriACorpo(Q) Then U = U - 1
        ' Searching up, both limits become 1, so chapters and rows count down to 1. Row 0 of a
        ' chapter is never searched.
        If D = -1 Then
            U = 1
            RU = 1
        End If
        For C = C To U Step D
            ' On entering another chapter, the chapter list selection moves by D and that chapter
            ' is opened. It is then scanned whole: from row 1 down to its last row, or, going up,
            ' from its last row back to row 1.
            If C > SubIniz Or C < SubIniz Then
                GrCapitoli.CurrentCell = GrCapitoli.Item(0, GrCapitoli.CurrentCell.RowIndex + D)
                Call ApreSUB(True)
                RS = 1
                RU = lstQ(C).RowCount - 1
                If C < SubIniz Then
                    RS = lstQ(C).RowCount - 1
                    RU = 1
                End If
                Call SelezionaRigoFoglio(RS)
            End If
            ' Header rows and rows containing Sgn are skipped without being matched.
            For T = RS To RU Step D
                Q = lstQ(C).Item(0, T).Value
                If frmCerca.CheckBox1.Checked = False Then Q = Q.ToLower
                'Verifica:
                '1. Se il rigo contiene TXT 
                '2. Se non contiene TXT chiave oppure è Rigo Speciale)
                If Q.Contains(Sgn) Or RigoSpeciale(NoEditR.C, Q) Then Continue For
                'Caso particolare: Sono sullo stesso rigo
                If C = SubIniz And T = RigoCorrente Then
                    'verificare che la ricerca non ricada sullo stesso testo
                    Dim P As Int16
                    Dim q1 As String = TxtWord.Text
                    If frmCerca.CheckBox1.Checked = False Then q1 = q1.ToLower
                    P = q1.IndexOf(txt)
                    ' The match selected is the first one of the open block, so a search down
                    ' goes on after the block's last row.
                    If P = TxtWord.SelectionStart Then
                        ' Example: a block 60 pixels high with hCar 15 spans 4 rows. T grows by 3
                        ' and the Next step adds 1, so the scan resumes at the first row after the
                        ' block.
                        If D = 1 Then T = T + CShort(pnlBlocco.Height / hCar) - 1
                        Continue For
                    End If
                End If
                If Q.Contains(txt) Then
                    'Esiste il testo nel rigo
                    Dim Dif As Int16 = T - PrimoRigo
                    ' A row already on screen (PrimoRigo up to PrimoRigo+LargeChange-1) only
                    ' changes CurrentRow. Otherwise the sheet scrolls so the row sits a quarter
                    ' page down. Example: LargeChange 40 and T 100 give PrimoRigo 90 and
                    ' CurrentRow 10.
                    If Dif >= 0 And Dif < VScrollBar1.LargeChange Then
                        CurrentRow = Dif
                    Else
                        Dif = T - (VScrollBar1.LargeChange * 0.25)
                        If Dif < 1 Then Dif = 1
                        PrimoRigo = Dif
                        T = T - Dif
                        VScrollBar1.Value = PrimoRigo
                        ScriveFoglio(0)
                        CurrentRow = T
                    End If
                    ' Clicking at the first column line puts the editor on the found row. In
                    ' selection mode the row is selected through the mouse-up handler instead of
                    ' highlighting text.
                    ClicSuRigo(VLinea(0), CurrentRow * hCar, -1, Nothing)
                    ScriveFoglio(0)
                    If ModSel Then pnlBlocco.Visible = False : Call picForm_MouseUp(Nothing, Nothing) : Exit Sub
                    Q = TxtWord.Text
                    If frmCerca.CheckBox1.Checked = False Then Q = Q.ToLower
                    ' The editor text is folded the same way as the search, so IndexOf finds the
                    ' same match that Contains found.
                    TxtWord.SelectionStart = Q.IndexOf(txt)
                    TxtWord.SelectionLength = txt.Length
                    Exit Sub
                End If
            Next
            ' With optCaptilo checked, the search stays inside the current chapter.
            If frmCerca.optCaptilo.Checked Then Exit Sub
        Next
    End Sub
    ''' <summary>
    ''' Scrolls so that absolute row R is on screen, sets CurrentRow and clicks in a column chosen
    ''' by C. Sel forces a scroll even when R is visible. Flag stops after positioning, with no
    ''' click. Flag2 stops after the click, with no redraw.
    ''' </summary>
    Private Sub SelezionaRigoFoglio(ByVal R As Int16, Optional ByVal Sel As Boolean = False, Optional ByVal Flag As Boolean = False, Optional ByVal C As Int16 = 0, Optional ByVal Flag2 As Boolean = False)
        Dim Dif As Int16 = R - PrimoRigo
        If Not Sel And Dif >= 0 And Dif < VScrollBar1.LargeChange Then
            CurrentRow = Dif
            If Flag Then Exit Sub
        Else
            Dif = R - (VScrollBar1.LargeChange * 0.25)
            If Dif < 1 Then Dif = 1
            PrimoRigo = Dif
            R = R - Dif
            ' PrimoRigo is lowered one step at a time until it is no greater than Maximum, because
            ' setting the scrollbar Value above Maximum throws.
            Do
                If PrimoRigo <= VScrollBar1.Maximum Then Exit Do
                If PrimoRigo > VScrollBar1.Maximum Then PrimoRigo -= 1
            Loop
            VScrollBar1.Value = PrimoRigo
            CurrentRow = R
            If Flag Then Exit Sub
        End If
        ' C chooses the click's x position: 0 gives VLinea(0), 1 gives one pixel left of
        ' VLinea(1), and any other value gives VLinea(C-1).
        If C = 0 Then
            C = VLinea(0)
        ElseIf C = 1 Then
            C = VLinea(C) - 1
        Else
            C = VLinea(C - 1)
        End If
        ClicSuRigo(C, CurrentRow * hCar, -1, Nothing)
        If Flag2 Then Exit Sub
        ScriveFoglio(0)
        If ModSel Then pnlBlocco.Visible = False : Call picForm_MouseUp(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Removes empty rows from every chapter, counting them in rD. For the current chapter it
    ''' lowers the stored row of each article header by the rows removed above it. The caret row PoS
    ''' is moved up with them.
    ''' </summary>
    Private Sub btnStringe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStringe.Click
        Dim C, U, R, RU, T, PoS, rD, rS As Int16
        PoS = RigoCorrente
        rD = 0 : rS = 0
        U = lstQ.Count - 1
        For C = 1 To U
            datiSub(0, C) = PrimoRigo
            datiSub(1, C) = CurrentRow
            datiSub(2, C) = TxtWord.SelectionStart
            datiSub(3, C) = pnlBlocco.Visible
            datiSub(4, SubCor) = FEdit.Visible
            R = lstQ(C).RowCount - 2
            For T = 1 To R
                ' R is fixed when the loop starts, so this check ends the loop once removals have
                ' shortened the grid.
                If T > lstQ(C).RowCount - 2 Then Exit For
                Dim Q, u2, u3 As String
                Q = lstQ(C).Item(0, T).Value
                If RigoSpeciale(NoEditR.C, Q) Then
                    If C = SubCor Then
                        ' The item number minus numPrez gives the GrRiepiloghi row. The matching
                        ' FGrid1 row leaves out the previous chapters' items and is one less.
                        Dim Ar As Int16 = Val(Q) - numPrez
                        ' Example: a header stored at row 30 with 2 empty rows removed above it
                        ' moves to row 28 in both grids.
                        rS = Val(GrRiepiloghi.Item(5, Ar).Value) - rD
                        GrRiepiloghi.Item(5, Ar).Value = rS.ToString
                        FGrid1.Item(1, Ar - NumPrezSub(SubCor - 1) - 1).Value = rS.ToString
                    End If
                Else
                    u2 = "" : LeggeRigoGriglia(u2, lstQ(C), T, 0, 0)
                    ' A row that reads back as only Chr(15) is empty. It is kept when the next row
                    ' is a header.
                    If u2.Trim = Chr(15) Then
                        If T < lstQ(C).RowCount - 1 Then
                            If RigoSpeciale(NoEditR.C, lstQ(C).Item(0, T + 1).Value) Then Continue For
                        End If
                        lstQ(C).Rows.RemoveAt(T)
                        rD += 1
                        If C = SubCor And PoS >= T Then PoS -= 1
                        ' T steps back so the row that moved up into position T is examined too.
                        T -= 1
                    End If
                End If
            Next
        Next
        ' The caret returns to its adjusted row, and the computation is flagged as modified and in
        ' need of a backup.
        RigoCorrente = PoS
        Call SelezionaRigoFoglio(RigoCorrente)
        compModificato = True : compBackup = True
        If ModSel Then Call AttivaSelezione(0, 0) Else ScriveFoglio(0)
    End Sub
    Private Sub btnData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnData.Click
        frmRiepilogo.ShowDialog()
    End Sub

    Private Sub btnImportoExtra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImportoExtra.Click
        Dim l As String = ImportoExtra
        InputGenerico(btnImportoExtra, _
        New D_GestioneInputGenerico(AddressOf GestioneInputGenerico), _
        {"0.25"}, _
        "ImportoExtra", _
        "¶¶Può capitare di dover redigere un Computo il cui importo finale deve essere perentoriamente UGUALE ad un importo prefissato." & _
        "¶¶In genere ciò si ottiene, dopo aver raggiunto una cifra molto vicina a quella imposta, modificando, quà e là, nel computo, alcune misure di quel tanto che basta per ottenere il giusto risultato." & _
        "¶Ma non sempre ciò si verifica, e, in tal caso, si può ricorrere all'Importo Extra, il verrà aggiunto, o sottratto se negativo, all'Importo finale." & _
        "¶¶Si tratta ovviamente di una forzatura la cui evidenza verrà fuori solo se per controllo, si riterrà opportuno eseguire la somma delle singole voci di computo." & _
        "¶¶E' per tale motivo che si consiglia di assegnare all'Importo Extra, qualora se ne ravvisi la necessità, un valore il più piccolo possibile, sicché, considerato un banale errore di battitura, potrà essere tranquillamente accettato." & _
        "¥500/260", _
        {"Importo Extra"}, _
        {"1;0;-5¨2.2¨2¨,;0"})
        ' An unchanged value leaves the button text and the totals as they are.
        If ImportoExtra = l Then Exit Sub
        If ImportoExtra = "" Then
            btnImportoExtra.Text = "Importo Extra = 0,00"
        Else
            btnImportoExtra.Text = "Importo Extra = " & ImportoExtra
        End If
        ' Gross total is the previous SAL totals plus the general total plus the extra: 1000 +
        ' 5000 + "-0,25" gives 5999.75.
        ssTotLordo.Text = Formatta(TotSalPrecedenti(0) + TotalGen(0) + Val(CompattaMoneta(ImportoExtra)), "", "0,00")
    End Sub

    ''' <summary>
    ''' Adds (Nuovo) or edits an article that has no price-list code, using frmEditaArticoli. For an
    ''' edit, the dialog is seeded with the description (column 14), unit (column 6) and price
    ''' (column 3) of GrRiepiloghi row Prz.
    ''' </summary>
    Private Sub SenzaCodice(Optional ByVal Nuovo As Boolean = True)
        If ModSel Then Call AttivaSelezione(0, 0)
        Dim P() As String = {"¥", "", "", "", "0,00"}, m As String = "", r As Int16 = Prz
        'Leggo la riga selezionata: Unità misura e DB Costi
        With GrRiepiloghi
            If Nuovo = False Then
                m = .Item(6, r).Value
                P = {"¥", .Item(14, r).Value, "", m, Formatta(Val(.Item(3, r).Value), "", "")}
            End If
            frmEditaArticoli.idArticolo = P
            frmEditaArticoli.ShowDialog()
            With frmEditaArticoli.FGrid1
                ' An empty dialog grid means nothing was entered, so the dialog is disposed and
                ' nothing changes.
                If .Rows.Count = 0 Then frmEditaArticoli.Dispose() : Exit Sub
                P = New String(21) {}
                Articolo = "SenzaCodice" : Indice = ""
                ' A 22-slot article row is built. The description goes to slots 0 and 14, and the
                ' unit to slot 6, where any unit containing "corp" becomes "Acorpo". The compacted
                ' price goes to slot 3, and "SenzaCodice" goes to slot 2.
                P(0) = .Item(1, 1).Value : P(14) = .Item(1, 1).Value
                Dim m1 As String = .Item(1, 3).Value
                If m1.ToString.ToLower.Contains("corp") Then m1 = "Acorpo"
                P(6) = m1
                P(3) = .Item(1, 4).Value : CompattaLire(P(3)) : P(2) = Articolo : P(16) = ""
                ' With no current article (Prz = 0) the new one is the chapter's first: list row 0.
                Dim M3 As Object = If(FGrid1.CurrentCell Is Nothing, -1, FGrid1.CurrentCell.RowIndex)
                If Nuovo Then
                    Call InserimentoDiretto(P)
                    Call GrigliaArticoli()
                    If Prz = r + 1 Or M3 < 0 Then M3 += 1
                Else
                    'Eliminare il denominatore
                    If m = "Acorpo" And m <> P(6) Then lstQ(SubCor).Item(0, RigoCorrente + 1).Value = ""
                    ' Switching to lump-sum is refused if any row of the article, up to the next
                    ' header, has a value in column 7 or column 2.
                    If m <> "Acorpo" And P(6) = "Acorpo" Then
                        For I As Int16 = RigoCorrente + 1 To lstQ(SubCor).Rows.Count - 1
                            m1 = lstQ(SubCor).Item(0, I).Value
                            If RigoSpeciale(NoEditR.C, m1) Then Exit For
                            m1 = lstQ(SubCor).Item(7, I).Value
                            If m1 = "" And lstQ(SubCor).Item(2, I).Value = "" Then Continue For
                            MsgBox("Impossibile modificare") : frmEditaArticoli.Dispose() : Exit Sub
                        Next
                        lstQ(SubCor).Item(0, RigoCorrente + 1).Value = ""
                    End If
                    GrRiepiloghi.Item(6, Prz).Value = P(6)
                    GrRiepiloghi.Item(3, Prz).Value = P(3)
                    Call AggiornaComputo(False, True) : AggiornaPrimirighi()
                End If
                FMenu.lbSalva.Enabled = True : FMenu.lbAnnulla.Enabled = True
                ' M3 is the FGrid1 row to reselect. It moves down one when a new article lands
                ' just after the old one, or when there was no current row.
                FGrid1.CurrentCell = FGrid1.Item(3, M3)
            End With
        End With
        frmEditaArticoli.Dispose()
    End Sub

    ''' <summary>
    ''' Remembers the caret of whichever editor is visible and runs the code-input dialog. The
    ''' article grid is rebuilt only if GrRiepiloghi gained rows. The caret and focus are then
    ''' restored.
    ''' </summary>
    Private Sub DaTariffe()
        If ModSel Then Call AttivaSelezione(0, 0)
        Dim npos As Int16
        npos = FEdit.txtEdit.SelectionStart
        If TxtWord.Visible Then npos = TxtWord.SelectionStart
        Dim I As Int16 = GrRiepiloghi.RowCount
        frmInputCodice.ShowDialog() 'Non Modificare
        If GrRiepiloghi.RowCount > I Then
            Call GrigliaArticoli()
        End If
        If FEdit.Visible Then FEdit.txtEdit.Focus() : FEdit.txtEdit.SelectionStart = npos Else TxtWord.SelectionStart = npos : TxtWord.Focus()
    End Sub

    ''' <summary>
    ''' Inserts a new article at RigoCorrente as a header row plus one row below it. The article is
    ''' then registered, the following articles are renumbered up by one, and the caret moves onto
    ''' the header unless Flag is set.
    ''' </summary>
    Public Sub InserimentoDiretto(ByVal P() As String, Optional ByVal Flag As Boolean = False, Optional ByVal Ultimo As Boolean = False)
        Dim NR As Int16
        UltimoArticolo = NumPrezSub(SubCor - 1)
        Dim ManoOpera As Boolean = False
        ControlloIncolla(ManoOpera, -1)
        If Prz > 0 Then UltimoArticolo = Prz - 1
        If Not Ultimo Then Call ProssimoArticolo(0)
        Articolo = P(2) : Indice = P(16) 'Ricavabili anche dal prezzario oltre che dal codice
        Dim N As String = "" : Dim M1 As String = ""
        Dim PInt() As String
        If lstQ(SubCor).Rows.Count > 1 Then N = lstQ(SubCor).Item(0, RigoCorrente).Value
        N = Val(N).ToString
        ' The number is taken from the current row. When that gives 0, it is numPrez + Prz
        ' instead.
        If Val(N) = 0 Then NR = numPrez + Prz : N = NR.ToString
        If Indice = "CorpiDopera" Then P(6) = "%%"
        ' Example: N "7" becomes "   7" (padded to 4 characters).
        P(0) = Space(4 - Len(N)) & N 'Soltanto per fare calcolare il Totale del Rigo corrente
        GrBloccoArticoli.RowCount = 0 : GrBloccoArticoli.Rows.Add(P)
        If Indice = "Prezzi Interni" Or Indice = "CorpiDopera" Then
            If Indice = "CorpiDopera" Then
                'CERCA importo Corpi d'Opera
                M1 = lbTotaleCorpi.Text : M1 = M1.Split("€")(1).Trim : CompattaLire(M1)
                'Esiste lbtotalecorpi.Text sulla Griglia?
                M1 = "€ " & Formatta(Val(P(3)), "", "") & " = " &
                    (Val(P(3)) / Val(M1) * 100).ToString("0.000") & "% dei Lavori a Corpo (" &
                    lbTotaleCorpi.Text.Split("€")(1).Trim & ")"
                'sto sul rigo del cappello e CercaArticolo, già che c'è aggiorna Totali
                Call CercaArticolo(0)
            End If
            If Indice = "PrezziInterni" Then Stop : NR = ListaInterni.IndexOf(Articolo) : PInt = (ListaInterni(NR + 1).Split(Chr(9)))
            '____________________________________________________________________________________________
        Else
            If Not Indice = "" Then Call CercaArticolo(0)
        End If
        If Not Flag Then QuantitàVoce_Aggiorna(Nothing, 1)
        '____________________________________________________________________________________________
        N = N & Space(4 - Len(N)) & " " & Space(chrPos(4) - 5 - 1) & Sgn
        lstQ(SubCor).Rows.Insert(RigoCorrente, {N, Chr(15)})
        If Indice = "CorpiDopera" Then
            lstQ(SubCor).Rows.Insert(RigoCorrente + 1, {M1, Chr(15)})
        Else
            ' P(17) holds a reference article. Its first ¶-separated part becomes the second row.
            ' With no reference, the second row is empty, or, for lump-sum, filled as quantity 1 =
            ' 1.00.
            Dim Q As String = P(17)
            If Q = "" Then
                lstQ(SubCor).Rows.Insert(RigoCorrente + 1, {"", Chr(15)})
                If P(6) = "Acorpo" Then
                    lstQ(SubCor).Item(0, RigoCorrente + 1).Value = "Prezzo" & Chr(16) & "a Corpo"
                    lstQ(SubCor).Item(3, RigoCorrente + 1).Value = "1.00"
                    lstQ(SubCor).Item(5, RigoCorrente + 1).Value = "Acorpo"
                    lstQ(SubCor).Item(6, RigoCorrente + 1).Value = "="
                    lstQ(SubCor).Item(7, RigoCorrente + 1).Value = "1.00"
                End If
            Else
                lstQ(SubCor).Rows.Insert(RigoCorrente + 1, {"Articolo di riferimento  " & Sgn & Q.Split("¶")(0), Chr(15)})
            End If
        End If
        ' After registering the article, RinumeraArticoli(1) shifts the numbers of the following
        ' articles up by one. With Flag set, the caret and redraw are left to the caller.
        ReDim nPGr(1) : nPGr(1) = 0
        NR = 1 : Dim FLagNuovo As Boolean = True
        Call AggiungiArticolo(NR, FLagNuovo, -1)
        Call RinumeraArticoli(1)
        If Flag = True Then Exit Sub
        ClicSuRigo(VLinea(0) + 1, CurrentRow * hCar, -1, Nothing)
        ResizeEvent()
        Prz = 0
        Call LeggeArticolo(0)
        If Not Indice = "" Then
            If frmPrezzari.FGrid1.CurrentCell.RowIndex = 0 Then
                frmPrezzari.FGrid1.CurrentCell = frmPrezzari.FGrid1.Item(0, 1)
            End If
            frmInputCodice.Close()
        End If
    End Sub

    ''' <summary>
    ''' Appends an empty row only when the caret is on GrSub's last row and the index is not
    ''' CorpiDopera. It sets RigoAggiunto and recomputes the sheet height.
    ''' </summary>
    Private Sub AggiungiUltimoRigo(Optional ByRef RigoAggiunto As Boolean = False)
        If RigoCorrente < GrSub.RowCount - 1 Then Exit Sub
        If Indice = "CorpiDopera" Then Exit Sub
        GrSub.Rows.Add({"", Chr(15)})
        compModificato = True : compBackup = True
        RigoAggiunto = True
        Call HpicForm()
    End Sub

    Private Sub ssSalPrecedentiL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ssSalPrecedentiL.Click
        frmReportSal.CaricaDatiSal() : frmReportSal.ShowDialog()
    End Sub
    ''' <summary>
    ''' Deletes rows InizBl to FineBl of the current chapter, where Prezzi is the number of articles
    ''' they contain. The numbering is first shifted down from the nearest header at or above
    ''' InizBl.
    ''' </summary>
    Private Sub TagliaBlocchiArticoli(ByVal Prezzi As Int16)
        Dim VI As Int16 = 0, BL As String = ""
        Dim I As Int16 = InizBl
        For I = I To 1 Step -1
            BL = lstQ(SubCor).Item(0, I).Value
            If RigoSpeciale(NoEditR.C, BL) Then VI = Val(BL) : Exit For
        Next
        Call RinumeraArticoli(-Prezzi, VI)
        ' Rows are removed bottom-up so the rows still to be removed keep their indices. Each
        ' removed header has its amount (column 7) taken off the totals, and its GrRiepiloghi and
        ' FGrid1 rows are deleted.
        For I = FineBl To InizBl Step -1
            BL = lstQ(SubCor).Item(0, I).Value
            lstQ(SubCor).Rows.RemoveAt(I)
            If RigoSpeciale(NoEditR.C, BL) Then
                ' The header's number was already lowered by Prezzi, so Prezzi is added back to
                ' find its GrRiepiloghi row.
                VI = Val(BL) - numPrez + Prezzi
                Dim P As Int16 = VI - NumPrezSub(SubCor - 1) - 1
                Dim Imp As Double = -Val(GrRiepiloghi.Item(7, VI).Value), Imp2 As Double = Imp
                Call ImportoQuantità(VI, Imp2, 0) : Call AggiornaTotaleGenerale(Single.MaxValue, Imp2, 0)
                GrRiepiloghi.Rows.RemoveAt(VI) : FGrid1.Rows.RemoveAt(P)
            End If
        Next
        If Not lbTotaleCorpi.Visible Then Call AggiornaQuantitàCollegate("")
        ' Headers from InizBl down now sit at new indices. Their padded number, row index and
        ' FGrid1 columns 1 and 2 are rewritten.
        For I = InizBl To lstQ(SubCor).RowCount - 1
            Dim L As String = lstQ(SubCor).Item(0, I).Value
            If RigoSpeciale(NoEditR.C, L) Then
                Dim In0 As Double = Val(L)
                BL = In0.ToString
                VI = Val(BL) - numPrez
                Dim P As Int16 = VI - NumPrezSub(SubCor - 1) - 1
                GrRiepiloghi.Item(0, VI).Value = Space(4 - Len(BL)) & BL
                GrRiepiloghi.Item(5, VI).Value = I.ToString
                FGrid1.Item(1, P).Value = I.ToString : FGrid1.Item(2, P).Value = BL
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds Np to the number of every article from GrRiepiloghi row P (Prz by default) onward. Each
    ''' header is found in lstQ through columns 4 and 5. When Np is positive, rows of the current
    ''' chapter are skipped.
    ''' </summary>
    Private Sub RinumeraArticoli(ByVal Np As Int16, Optional ByVal P As Int16 = 0)
        If P = 0 Then P = Prz
        Dim i As Int16 = P
        For i = i To GrRiepiloghi.RowCount - 1
            Dim s1, s2, s3, s4 As String, s5, s6 As Int16
            s5 = Val(GrRiepiloghi.Item(4, i).Value) : s6 = Val(GrRiepiloghi.Item(5, i).Value) : s1 = lstQ(s5).Item(0, s6).Value
            s2 = (Val(s1) + Np).ToString : If s5 = SubCor And Np > 0 Then Continue For
            If s5 = SubCor And Np > 0 Then s2 = Val(s1).ToString
            ' The first 5 characters of the header hold the number. Example: with Np -2, "15   …"
            ' becomes "13   …".
            lstQ(s5).Item(0, s6).Value = s2 & Space(5 - s2.Length) & s1.Substring(5)
            GrRiepiloghi.Item(0, i).Value = Space(4 - s2.Length) & s2
        Next
        ' The per-chapter article counters from the current chapter onward shift by the same
        ' amount.
        For i = SubCor To SubNum : NumPrezSub(i) += Np : Next
    End Sub

#End Region

End Class
