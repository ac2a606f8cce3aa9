''' <summary>
''' Con Pold(0) è il NOME del Prezzario VECCHIO, Pnew è il NOME del Prezzario NUOVO
''' </summary>
Public Class frmSostituisciPrezzario2

    ''' <summary>
    ''' Pold(0) is matched against the name column of the price grid and against column 16 of
    ''' GrRiepiloghi, and Pold(1) is split on "|" into the code groups; Pnew has the same layout,
    ''' and both must be set before the form loads.
    ''' </summary>
    Friend Pold() As String
    Friend Pnew() As String
    ''' <summary>
    ''' Indices of FGrid2 rows whose first cell holds a "--&gt;" reference that found a match in the
    ''' new list; btnEspandI_Click and ControllaRiferimenti both read it.
    ''' </summary>
    Friend Rg As New List(Of Int16)

    ''' <summary>
    ''' Opens frmGestionePrezzi only to read its FGrid1, copies the old list's rows into FGrid2
    ''' columns 0-3, then looks up each code in the new list, writes matches into columns 5-9 and
    ''' pre-checks the rows whose description and text agree.
    ''' </summary>
    Private Sub frmSostituisciPrezzario_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        FGrid2.DoubleBuffered(True)
        Me.Size = New System.Drawing.Size(1500, 800)
        PosizionaForm(Me)
        CenterToScreen()
        Dim F2 As New frmGestionePrezzi
        F2.Show()
        Dim Testo$ = ""
        With F2.FGrid1
            .RowCount = .Rows.Count
            For K As Int16 = 0 To .Rows.Count - 1
                ' The second-to-last column carries the price list name, so only rows of Pold(0)
                ' are copied.
                Testo = CStr(.Item(.Columns.Count - 2, K).Value)
                If Testo$ <> Pold(0) Then Continue For
                FGrid2.Rows.Add(.Item(2, K).Value, .Item(3, K).Value, .Item(7, K).Value, .Item(5, K).Value)
            Next
        End With
        F2.Dispose()
        Dim NuovaColonna As New DataGridViewCheckBoxColumn()
        ' Inserting the check column at index 4 puts it after the four copied columns, so the
        ' match values land in columns 5 to 9; every later index in this class depends on this
        ' layout.
        FGrid2.Columns.Insert(4, NuovaColonna)
        FGrid2.Columns.Item(4).Width = 20
        FGrid2.Columns.Item(4).DefaultCellStyle.BackColor = Drawing.Color.Yellow
        Fonte(3, 8, 1, 0, 0)
        FGrid2.Columns.Item(0).DefaultCellStyle.Font = Fnt
        FGrid2.Columns.Item(5).DefaultCellStyle.Font = Fnt
        FGrid2.Columns.Item(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        FGrid2.Columns.Item(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Dim PoldCodici() As String = Pold(1).Split(CChar("|")), PnewCodici() As String = Pnew(1).Split(CChar("|"))
        ' Both code schemes must have the same number of "|" groups: "A|B|C" against "A|B" gives 3
        ' and 2, so the load stops here and the grid is never resized or shown.
        If PoldCodici.Length <> PnewCodici.Length Then MsgBox("Gli articoli appartenenti ai Prezzari selezionati hanno codifiche non confrontabili.") : Exit Sub
        ' Indice and Articolo are shared state read by ArticoloDiTariffa, so the lookup runs
        ' against the new list.
        Indice = Pnew(0)
        For r As Int16 = 0 To FGrid2.Rows.Count - 1
            Articolo = CStr(FGrid2.Item(0, r).Value)
            ' Keeps the text before the first "-": "A.01 -->B.02" gives "A.01".
            Articolo = Articolo.Split(CChar("-"))(0).Trim
            ' When the two schemes differ, Codifica rewrites Articolo into the new list's code
            ' layout before the lookup.
            If Pold(1) <> Pnew(1) Then Codifica(Pold(1), Pnew(1))
            Dim NewArticolo$ = ""
            Dim newQuantitativo$ = ""
            Dim NewIncidMS$ = "-"
            Dim newPrezzo$ = ""
            Dim VecchioIndice$ = ""
            'Prima di Tutto cerco l'Articolo negli Elenchi PREZZI FINALI
            ArticoloDiTariffa(NewArticolo, newQuantitativo, newPrezzo, NewIncidMS, VecchioIndice)
            ' The "¶" in the returned text becomes a non-breaking space, which matches the
            ' Chr(160) & "cam" ending tested below.
            NewIncidMS = NewIncidMS.Replace("¶", Chr(160))
            ' With no match, columns 5-9 stay empty; the check buttons, the mouse toggle and the
            ' substitution all skip such rows.
            If NewArticolo = "" Then Continue For
            FGrid2.Item(5, r).Value = Articolo
            FGrid2.Item(6, r).Value = NewArticolo
            FGrid2.Item(7, r).Value = newQuantitativo
            FGrid2.Item(8, r).Value = NewIncidMS
            ' IncidMS is split at "/" during the substitution, into columns 19 and 21 of
            ' GrRiepiloghi.
            FGrid2.Item(9, r).Value = IncidMS
            ' RICERCO ARTICOLO_MISURA
            Testo = FGrid2.Item(0, r).Value
            ' A code such as "A.01 -->B.02" also names a referenced article, here "B.02", which is
            ' looked up on its own.
            If Testo.Contains(">") Then
                Articolo = Testo.Split(CChar(">"))(1)
                If Pold(1) <> Pnew(1) Then Codifica(Pold(1), Pnew(1))
                NewArticolo = "" : newQuantitativo = ""
                VecchioIndice = "" : newPrezzo = "-"
                Dim newVoci As String = ""
                ArticoloDiTariffa(NewArticolo, newQuantitativo, VecchioIndice, newPrezzo, newVoci)
                ' If the referenced article has no match, the whole row is cleared and so cannot
                ' be selected.
                If NewArticolo = "" Then
                    FGrid2.Item(5, r).Value = "" : FGrid2.Item(6, r).Value = ""
                    FGrid2.Item(7, r).Value = "" : FGrid2.Item(8, r).Value = ""
                Else
                    ' Column 5 becomes "new -->ref" and column 7 "qty%diRefQty";
                    ' btnSelezionati_Click takes both strings apart again at ">", "-", "i" and
                    ' "%".
                    FGrid2.Item(5, r).Value += " -->" & Articolo
                    FGrid2.Item(6, r).Value = NewArticolo
                    FGrid2.Item(7, r).Value += "%di" & newQuantitativo
                    Rg.Add(r)
                    FGrid2.Rows.Item(r).Height = 30
                    FGrid2.Rows.Item(r).DefaultCellStyle.WrapMode = DataGridViewTriState.[True]
                End If
            End If
            'Sostituzione AUTOMATICA Articoli campo (4)
            Testo = FGrid2.Item(1, r).Value
            ' Descriptions are compared ignoring case; a mismatch marks the new description cyan
            ' and leaves the row unchecked.
            If Testo.ToLower <> NewArticolo.ToLower Then FGrid2.Item(6, r).Style.BackColor = Drawing.Color.Cyan : Continue For
            Testo = FGrid2.Item(3, r).Value
            Testo = Testo.ToLower : NewIncidMS = NewIncidMS.ToLower
            ' A trailing Chr(160) & "cam" (four characters) is dropped from both texts, then
            ' punctuation and accented vowels are removed, so "cad." and "cad" both become "cad".
            If Testo.EndsWith(Chr(160) & "cam") Then Testo = Testo.Substring(0, Testo.Length - 4)
            If NewIncidMS.EndsWith(Chr(160) & "cam") Then NewIncidMS = NewIncidMS.Substring(0, NewIncidMS.Length - 4)
            Dim c() As String = {"(", ")", ",", ".", ";", ":", "-", "/", "%", "^", "?", "ì", "è", "é", "ò", "à", "ù", "="}
            For S As Int16 = 0 To c.Length - 1
                Testo = Testo.Replace(c(S), "")
                NewIncidMS = NewIncidMS.Replace(c(S), "")
            Next
            ' Equality or containment either way checks the row; an empty normalised text is
            ' contained in any string, so it always counts as a match.
            If Testo = NewIncidMS Or Testo.Contains(NewIncidMS) Or NewIncidMS.Contains(Testo) Then
                FGrid2.Item(4, r).Value = True
            Else
                FGrid2.Item(8, r).Style.BackColor = Drawing.Color.Cyan
            End If
        Next
        FGrid2.Size = New Point(Me.ClientSize.Width, Me.ClientSize.Height - FGrid2.Top)
        FGrid2.BringToFront()
        FGrid2.Visible = True
        btnSelezionati.Visible = True
        Label1.Text = "Articoli prezzario da sostituire " & Pold(0)
        Label2.Text = "Articoli corrispondenti nel nuovo prezzario " & Pnew(0)
        ' Label2 starts just past the grid's midpoint, above the new-list half.
        Label2.Left = CInt(FGrid2.Width / 2 + 10)
        CentraOggetto(Me, btnEspande, 0)
        Label3.Width = btnEspande.Left - 10
        Label4.Width = Me.ClientSize.Width
        CentraOggetto(Me, Panel1, 0)
        Label5.Top = Label3.Top + 8
        Label5.Left = btnEspande.Left + btnEspande.Width + 2
    End Sub

    Private Sub frmSostituisciPrezzario_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Rewrites the shared Articolo from scheme A to scheme B: A's groups are read and the code is
    ''' split with them, then B's groups are read into the same arrays before the code is exploded
    ''' into a one-row scratch grid and recomposed.
    ''' </summary>
    Private Sub Codifica(A$, B$)
        Dim GrCodifica As New DataGridView
        GrCodifica.AllowUserToAddRows = False
        Dim GruppiUguali() As String = {}, GruppiXidware() As String = {}
        GruppiSchemaCodici(A, GruppiUguali, GruppiXidware)
        A = Articolo
        SeparaGruppi(A, GruppiUguali)
        'Lo scopo di seguire è di ottenere lo schema del prezzario corrente (Indice)
        GruppiSchemaCodici(B, GruppiUguali, GruppiXidware)
        ' One column for each whitespace-separated part of A, plus one.
        GrCodifica.ColumnCount = A.Split.Length + 1
        GrCodifica.RowCount = 1
        EsplodeCodice(0, GrCodifica, GruppiUguali, A)
        ComponeCodice(0, GrCodifica, GruppiUguali, GruppiXidware, A)
        Articolo = A
    End Sub

    Private Sub btnSelezionati_Click(sender As System.Object, e As System.EventArgs) Handles btnSelezionati.Click, btnAnnulla.Click
        ' btnAnnulla shares this handler and only closes the form.
        If sender Is btnAnnulla Then Close() : Exit Sub
        ' Controllo che non stia sostituendo  un Articolo "riferimento" senza aver modificato anche il suo "riferito"
        Dim PosizioneR As Int16 = 0
        ' ControllaRiferimenti sets PosizioneR to -1 on a conflict; the variable is reused as a
        ' list index further down.
        ControllaRiferimenti(PosizioneR)
        If PosizioneR = -1 Then Exit Sub
        With GrRiepiloghi
            Dim IndiceMem As Object = Indice, ArticoloMem As Object = Articolo
            Dim ArticoloSostituito As New List(Of String)
            Indice = Pnew(0)
            For r As Int16 = 0 To FGrid2.Rows.Count - 1
                If Not FGrid2.Item(4, r).Value And sender Is btnSelezionati Then Continue For
                If FGrid2.Item(5, r).Value = "" Then Continue For
                Dim VecArticolo As String = FGrid2.Item(0, r).Value
                Dim VecArticoloMisura As String = ""
                ' The old referenced code is added to ArticoloSostituito, leaving the list with an
                ' odd count until its new code is added.
                If VecArticolo.Contains(" -->") = True Then
                    VecArticoloMisura = VecArticolo.Split(CChar(">"))(1)
                    VecArticolo = VecArticolo.Split(CChar("-"))(0).Trim
                    ArticoloSostituito.Add(VecArticoloMisura)
                End If
                Dim NewArticolo$ = FGrid2.Item(6, r).Value, NewMisura$ = FGrid2.Item(7, r).Value
                'Ora vado a cercare il Vecchio Articolo e sostituisco il nuovo
                For g As Int16 = 1 To .Rows.Count - 1
                    ' Only summary rows of the old list carrying the same code are rewritten; the
                    ' loop starts at row 1.
                    If .Item(16, g).Value <> Pold(0) Then Continue For
                    If .Item(2, g).Value <> VecArticolo Then Continue For
                    ' A fine corretto aggiungo l'Articolo con codifica originaria nell'elenco di quelli sostituiti
                    Dim CodiceNuovo As String = CStr(FGrid2.Item(5, r).Value)
                    If VecArticoloMisura <> "" Then
                        VecArticoloMisura = CodiceNuovo.Split(CChar(">"))(1)
                        CodiceNuovo = CodiceNuovo.Split(CChar("-"))(0).Trim
                        ' Adding only while the count is odd keeps the list in pairs: old code at
                        ' even positions, new code at the next odd one.
                        If ArticoloSostituito.Count Mod 2 > 0 Then ArticoloSostituito.Add(VecArticoloMisura)
                        .Item(2, g).Value = CodiceNuovo
                        .Item(17, g).Value = VecArticoloMisura
                        ' With "2%di5" in NewMisura, the text after the first "i" is "5", so
                        ' column 18 gets the new description, "¶" and "5".
                        .Item(18, g).Value = FGrid2.Item(6, r).Value + "¶" + NewMisura.Split(CChar("i"))(1)
                        NewArticolo$ = "%"
                        ' The row keeps "%" as its article and the quantity before "%", here "2".
                        NewMisura$ = NewMisura.Split(CChar("%"))(0)
                    End If
                    Articolo = CodiceNuovo
                    .Item(16, g).Value = Pnew(0)
                    .Item(2, g).Value = CodiceNuovo
                    .Item(6, g).Value = NewArticolo
                    .Item(3, g).Value = NewMisura
                    .Item(14, g).Value = FGrid2.Item(8, r).Value
                    CodiceNuovo = CStr(FGrid2.Item(9, r).Value)
                    ' A value "a/b" gives "a" in column 19 and "b" in column 21.
                    .Item(19, g).Value = CodiceNuovo.Split(CChar("/"))(0)
                    .Item(21, g).Value = CodiceNuovo.Split(CChar("/"))(1)
                    frmFoglioLavoro.CercaArticolo(g, GrRiepiloghi)
                Next
                ' If no summary row matched, the old referenced code has no partner and is removed
                ' so the pairs stay aligned.
                If ArticoloSostituito.Count Mod 2 > 0 Then ArticoloSostituito.RemoveAt(ArticoloSostituito.Count - 1)
            Next
            ' Ora rettifico quelli spuntati di Q(Elenco Paragrafi)
            For c As Int16 = 1 To SubNum
                For r As Int16 = 0 To lstQ(c).Rows.Count - 1
                    Dim RigoQ As String = lstQ(c).Item(0, r).Value
                    If Not RigoSpeciale(NoEditR.R, RigoQ) Then Continue For
                    PosizioneR = ArticoloSostituito.IndexOf(RigoQ.Split(CChar(Sgn))(1))
                    If PosizioneR = -1 Or (PosizioneR Mod 2) > 0 Then Continue For
                    lstQ(c).Item(0, r).Value = RigoQ.Replace(ArticoloSostituito(PosizioneR), ArticoloSostituito(PosizioneR + 1))
                Next
            Next
            Comp = "sostituito"
            Me.Close()
            ListaCorretti = ListaCorretti
        End With
    End Sub

    Private Sub RaggruppaAnalisi()
    End Sub

    ''' <summary>
    ''' Button1 checks every matched row and Button2 unchecks them; Button3 checks only rows where
    ''' columns 1 and 6 and columns 3 and 8 are exactly equal, without the normalising done at load.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click, Button2.Click, Button3.Click
        Dim b As Boolean
        For K As Int16 = 0 To FGrid2.Rows.Count - 1
            If CStr(FGrid2.Item(5, K).Value) = "" Then Continue For
            'Se ho premesso il pulsante Tutti(tasto)
            If sender Is Button1 Then
                b = True
            ElseIf sender Is Button2 Then
                b = False
            Else
                b = True
                '  Verifico Prezzo e unità di misura uguali
                If FGrid2.Item(1, K).Value <> FGrid2.Item(6, K).Value Or FGrid2.Item(3, K).Value <> FGrid2.Item(8, K).Value Then b = False
            End If
            FGrid2.Item(4, K).Value = b
        Next
    End Sub

    Private Sub btnEspandI_Click(sender As System.Object, e As System.EventArgs) Handles btnEspande.Click
        EspandeRiduce(btnEspande, FGrid2)
        ' After the toggle, when the caption reads "E S P A N D I", the reference rows get their
        ' 30-pixel height and wrapping back.
        If btnEspande.Text <> "E S P A N D I" Then Exit Sub
        For K As Int16 = 0 To Rg.Count - 1
            FGrid2.Rows.Item(Rg(K)).Height = 30
            FGrid2.Rows.Item(Rg(K)).DefaultCellStyle.WrapMode = DataGridViewTriState.[True]
        Next
    End Sub

    Private Sub FGrid2_CellMouseUp(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles FGrid2.CellMouseUp
        With e
            ' Only clicks on the check column of a data row toggle it, and rows with no match
            ' cannot be checked.
            If .ColumnIndex <> 4 OrElse .RowIndex < 0 Then Exit Sub
            If FGrid2.Item(5, .RowIndex).Value = "" Then Exit Sub
            FGrid2.Item(4, .RowIndex).Value = Not FGrid2.Item(4, .RowIndex).Value
        End With
    End Sub

    ''' <summary>
    ''' For each reference row, searches the rows above it for the referenced code; if the reference
    ''' row is checked but that row is not, shows a message and sets X to -1, so the substitution is
    ''' not run.
    ''' </summary>
    Private Sub ControllaRiferimenti(ByRef X As Int16)
        If Rg.Count = 0 Then Exit Sub
        Dim NewArticolo$ = "", VecchioArticolo$ = ""
        For RigoR As Int16 = 0 To Rg.Count - 1
            NewArticolo$ = FGrid2.Item(0, Rg(RigoR)).Value
            VecchioArticolo$ = NewArticolo.Split(CChar("-"))(0).Trim
            NewArticolo = NewArticolo.Split(CChar(">"))(1)
            For Rigot As Int16 = Rg(RigoR) - 1 To 0 Step -1
                If FGrid2.Item(0, Rigot).Value = NewArticolo Then
                    If FGrid2.Item(4, Rg(RigoR)).Value And Not FGrid2.Item(4, Rigot).Value Then
                        ' The "¶" marks become line breaks when the message is shown.
                        NewArticolo = "Operazione non consentita perchè verrebbe sostituito l'Articolo¶" & Chr(34) & VecchioArticolo & Chr(34) & "¶ " & _
                                   "e non il suo articolo di Riferimento" & Chr(34) & NewArticolo & Chr(34) & ".¶¶"
                        GoTo Errore
                    End If
                End If
            Next
        Next
        Exit Sub
Errore:
        MsgBox(NewArticolo.Replace("¶", vbCrLf) & "Selezionare o Deselezionare entrambi")
        X = -1
    End Sub

End Class
