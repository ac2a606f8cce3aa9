' Keeps the work sheet's quantities and totals consistent and handles a few editing tools.
' Cross-referenced quantities are pushed from the summary grid GrRiepiloghi into the reference
' rows of each work body's list lstQ(SubCor), repeating until nothing changes. QuantitàRigo and
' VerificaQuantitàRigo compute and format a row's quantity as the product of its factors.
' NuovoRicalcolo and AggiornaComputo rebuild TotalGen and TotRibInc through AggiornaTotali. Many
' routines temporarily switch the shared SubCor, RigoCorrente, CurrentRow and Prz and restore them
' afterwards, because the routines they call read that state.
Imports System.IO

Partial Public Class frmFoglioLavoro
    Inherits Form

#Region "Verifiche al Riferimenti Incrociati"
    ''' <summary>
    ''' Propagates linked quantities for the current work body and, when SubNo is empty, also for
    ''' every following body that has a reference list. SubCor is saved first and restored at the
    ''' end because each pass sets SubCor to the body being checked.
    ''' </summary>
    Public Sub AggiornaQuantitàCollegate(Optional SubNo As String = "")
        If Indice = "CorpiDopera" Then Exit Sub
        Dim FxRif(-1) As String, Articoli As New ArrayList
        Dim SalvaSubCor As Short = SubCor
        Dim K As Object = StringaRif(SubCor)
        If StringaRif(SubCor) <> "" Then
            'prima carichiamo la lista del Corpo Lavoro in cui eravamo 
            'scorriamo tutte le voci che sono nella lista delle quantità collegate
            FxRif = K.Split(",")
            ' StringaRif ends with a comma, so the last split element is empty and is skipped:
            ' "a,b," splits into a, b and an empty string, and only a and b are added.
            For I As Short = 0 To FxRif.Length - 2
                Articoli.Add(FxRif(I))
            Next
            AggiornaQuantità(Articoli, SubNo)
        End If
        ' With a SubNo given, only the starting body is checked.
        If SubNo = "" Then
            'scorriamo tutti i Corpi Lavoro successivi
            For ProssimoSubCor As Short = oldSubCor + 1 To SubNum
                If StringaRif(ProssimoSubCor) = "" Then Continue For
                'carichiamo l'elenco
                FxRif = StringaRif(ProssimoSubCor).Split(",")
                Articoli.Clear()
                For I As Short = 0 To FxRif.Length - 2
                    Articoli.Add(FxRif(I))
                Next
                'Facciamo ora il controllo dell'aggiornameto delle quantità
                SubCor = ProssimoSubCor
                ' SubCor must point to the body under check because AggiornaQuantità reads
                ' lstQ(SubCor).
                AggiornaQuantità(Articoli)
            Next
        End If
        SubCor = SalvaSubCor
    End Sub
    ''' <summary>
    ''' Runs up to IterazioniRiferimenti passes. In each pass, the reference rows in the current
    ''' body that disagree with the summary quantity are rewritten, and ModificaQuantità is rerun on
    ''' them. The passes stop as soon as one pass changes nothing.
    ''' </summary>
    Private Sub AggiornaQuantità(L As ArrayList, Optional SubNo As String = "")
        Dim SubCor1, Rg, iRig, RigoV, RigoPrz, iVoce As Short
        Dim Articolo, Qta As String, Flag As Boolean
        Dim OldRibasso As Boolean = chRibasso.Checked
        For I As Short = 1 To IterazioniRiferimenti
            Flag = False
            'scorriamo tutto l'elenco degli Articoli che fanno riferimento al Corpo di Lavoro attivo
            For iRig = 0 To L.Count - 1
                Articolo = L.Item(iRig) : If Articolo.Trim = "" Then Continue For
                ' Each list entry holds the work-body number in characters 0 to 3 and the
                ' progressive number in characters 4 to 7. Subtracting numPrez turns the
                ' progressive number into a GrRiepiloghi row index.
                RigoPrz = Val(Articolo.Substring(4, 4)) - numPrez 'Valore iniziale Array
                Qta = GrRiepiloghi(7, RigoPrz).Value 'valore in Array
                ' A leading minus sign is dropped, so the quantity compared and written is always
                ' unsigned.
                If Qta.StartsWith("-") Then Qta = Qta.Substring(1)
                'qui cerchiamo, nella stessa lista di riferimenti della riga corrente dell'Array, quale è l'articolo che corrisponde al 
                'CorpoLavoro / Progressivo.
                'Se questo articolo nella griglia della lista di riferimento ha quantità diversa da Qta, allora cambiamo
                For J As Short = 0 To L.Count - 1
                    Articolo = L.Item(J) : If Articolo.Trim = "" Then Continue For
                    'Articoli della lista dei riferimenti incrociati
                    If Val(Articolo.Substring(4, 4)) - numPrez = RigoPrz Then
                        'Trovato l'Articolo controlliamo che il Corpo Lavoro sia lo stesso della prima colonna della Lista
                        SubCor1 = Val(Articolo.Substring(0, 4)) : Rg = SubCor1 - numPrez
                        ' Column 5 of the summary row gives the grid row after which the scan for
                        ' this entry's reference rows starts.
                        RigoV = Val(GrRiepiloghi(5, Rg).Value)
                        For iVoce = RigoV + 1 To lstQ(SubCor).RowCount - 1
                            Articolo = lstQ(SubCor)(0, iVoce).Value
                            ' The scan stops at the next C-type row, so only the rows belonging to
                            ' this item are examined.
                            If RigoSpeciale(NoEditR.C, Articolo) Then Exit For
                            'Nella lista DEL CORPO LAVORO FORSE CORRETTO, cerchiamo una funzione di riferimento che
                            'ci dà un progressivo uguale a quello che cerchiamo.
                            If RigoSpeciale(NoEditR.Q, Articolo) Then
                                ' Only reference rows whose "n" function points back to the same
                                ' summary row are candidates for an update.
                                If Val(FunzioniRif(Articolo, "n", "§")) - numPrez = RigoPrz Then
                                    'ACCIDENTI, invece SI ! La riga riferimento da aggiornare c'è in questo Corpo Lavoro
                                    If FunzioniRif(Articolo, "q", "§") <> Qta Then 'Non ci fidiamo e cambiamo prima la quantità
                                        Dim OldVoce As String = Articolo, OldIncid As String = lstQ(SubCor)(7, iVoce).Value
                                        ' Articolo, once FunzioniRif has been called with the new
                                        ' quantity, is what gets stored back in column 0.
                                        FunzioniRif(Articolo, "q", Qta)
                                        lstQ(SubCor)(0, iVoce).Value = Articolo
                                        ' The discount checkbox is cleared and Prz is switched to
                                        ' the entry's work body only for the duration of
                                        ' ModificaQuantità; both are restored right after.
                                        chRibasso.Checked = False
                                        Dim oPrz = Prz : Prz = SubCor1 - numPrez
                                        ModificaQuantità(iVoce, -1, 0)
                                        chRibasso.Checked = OldRibasso : Prz = oPrz
                                        ' One changed row ends the scan of this entry and marks
                                        ' the pass as productive, so another pass will run.
                                        Flag = True
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
            Next
            If Not Flag Then Exit For
        Next
        ' Flag is still True only when the final allowed pass also changed something, meaning the
        ' values never settled within IterazioniRiferimenti passes.
        If Flag Then
            ' When a SubNo is given, the body number is appended to it instead of showing the
            ' message box.
            If SubNo <> "" Then
                SubNo = SubNo & " " & Format(SubCor) & ","
            Else
                Articolo = "Quantità di riferimento NON AGGIORNATE."
                Articolo += vbNewLine & "Ciò è dovuto, certamente, all'inserimento di Riferimenti incrociati sfuggiti al controllo del Programma e che sarebbe il caso di rimuovere."
                Articolo += vbNewLine & "Per visualizzare la lista dei riferimenti FARE CLICK sul pulsante giallo ""lstQ"" della barra verticale a sinistra del Foglio di Lavoro."
                Articolo += vbNewLine & "Da qui l'utente potrà non solo effettuare ulteriori tentativi di aggiornamento, ma anche modificare il numero delle iterazioni da fare eseguire al programma."
                If SubNo = "" Then MsgBox(Articolo)
            End If
        End If
    End Sub

#End Region

#Region "Funzioni degli Strumenti di Gestione"
    ''' <summary>
    ''' Joins the current text block with a neighbouring line. K = 46 merges with the rows after the
    ''' block, and K = 8 first moves to the previous row and merges into it. The join is refused
    ''' when the neighbour holds numeric data or is a special row.
    ''' </summary>
    Private Sub UnisceParagrafi(K As Short)
        If RigoCorrente >= GrSub.RowCount - 1 Then Exit Sub
        'Serve a riunire i paragrafi
        Dim isRig As Short = CurrentRow + PrimoRigo
        Dim Selezione As String
        ' nRighi is the number of text lines the block panel currently covers.
        Dim nRighi As Short = pnlBlocco.Height / hCar

        ' TrimEnd with an empty array trims trailing white space; one space is then added as the
        ' joining separator.
        Selezione = TxtWord.Text.TrimEnd(New Char() {}) & " "
        If K = 46 AndAlso RigoDatiNumerici(isRig + nRighi) Then Exit Sub
        If K = 8 AndAlso (isRig = 1 Or RigoDatiNumerici(isRig - 1)) Then Exit Sub
        Dim Rg As String = GrSub.Item(0, RigoCorrente + nRighi).Value
        ' A special row after the block can only be absorbed when the block is a single empty
        ' line.
        If RigoSpeciale(NoEditR.C, Rg) Or RigoSpeciale(NoEditR.M, Rg) Or RigoSpeciale(NoEditR.Q, Rg) Then
            If Selezione.Trim <> "" Or nRighi > 1 Then Exit Sub
        End If
        ' Block redraw is suspended while rows are removed and the caret is moved.
        SospendeVistaBlocco = True
        If K = 8 Then
            ' Backspace case: clicking one row above makes the previous row current, so the
            ' removal below drops that row's lines and its text is carried back in front.
            ClicSuRigo(VLinea(0) + 1, (CurrentRow - 1) * hCar + 10, -1, Nothing)
            Selezione = TxtWord.Text.TrimEnd(New Char() {}) & " "
            isRig = CurrentRow + PrimoRigo
            nRighi = pnlBlocco.Height / hCar
        End If

        If Selezione = " " Then Selezione = ""
        ' RemoveAt always uses isRig because the following rows shift up after each removal.
        For I As Short = isRig To isRig + nRighi - 1
            GrSub.Rows.RemoveAt(isRig)
        Next
        AggiungiRighi(-nRighi, 0)
        ScriveFoglio(0)
        SospendeVistaBlocco = False
        ClicSuRigo(VLinea(0) + 1, (CurrentRow * hCar) + 10, -1, Nothing)

        ' The caret is placed at the join point. For example, "abc " prepended to "def" gives "abc
        ' def" with the caret at 4, capped at the text length.
        Dim NuovaStart As Short = Selezione.Length
        TxtWord.Text = Selezione & TxtWord.Text
        TxtWord.Text = TxtWord.Text.TrimEnd(New Char() {})
        If NuovaStart > TxtWord.Text.Length Then NuovaStart = TxtWord.Text.Length
        TxtWord.SelectionStart = NuovaStart
    End Sub

#End Region
#Region "Funzioni di diverso uso"
    ''' <summary>
    ''' A row counts as numeric data if column 0 contains Sgn, if it is an ACorpo special row, or if
    ''' column 2 or column 7 holds a value. With no argument, the current absolute row is used.
    ''' </summary>
    Private Function RigoDatiNumerici(Optional I As Short = -1) As Boolean
        If I = -1 Then I = CurrentRow + PrimoRigo
        Dim x As String = GrSub.Item(0, I).Value
        If x.Contains(Sgn) Or RigoSpeciale(NoEditR.ACorpo, x) Then
            Return True
        ElseIf GrSub.Item(2, I).Value <> "" Or GrSub.Item(7, I).Value <> "" Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region
    ''' <summary>
    ''' The view state of the current body is stored in datiSub before the chapters dialog, and
    ''' ApreSUB then reopens the sheet after the dialog closes.
    ''' </summary>
    Private Sub btnCapitoli_Click(sender As Object, e As EventArgs) Handles lbCapitoli.Click
        'SALVIAMO I DATI DEL SUBCOR
        datiSub(0, SubCor) = PrimoRigo
        datiSub(1, SubCor) = CurrentRow
        datiSub(2, SubCor) = TxtWord.SelectionStart
        datiSub(3, SubCor) = pnlBlocco.Visible
        datiSub(4, SubCor) = FEdit.Visible
        datiSub(5, SubCor) = InizBl
        datiSub(6, SubCor) = FineBl
        frmCapitoli.ShowDialog()
        ApreSUB(True) : AggiornaPrimirighi()
        GrCapitoli_CellMouseMove(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Double-clicking the block opens the tool that matches the current row's type: the quantity
    ''' reference, the semisum options, or an insertion through the menu handler.
    ''' </summary>
    Private Sub picBlocco_DoubleClick(sender As Object, e As EventArgs) Handles picBlocco.DoubleClick
        Dim Rg As String = GrSub.Item(ColonnaCorrente, RigoCorrente).Value
        If RigoSpeciale(NoEditR.Q, Rg) Then QuantitàVoce_Chiama(Rg)
        If RigoSpeciale(NoEditR.M, Rg) Then OpzioniSemiSomma()
        If RigoSpeciale(NoEditR.C, Rg) Then
            ' A Label with the text "inserisci" is built so that ClicMenu behaves as if that menu
            ' entry had been clicked.
            Dim ObjLabel As New System.Windows.Forms.Label
            ObjLabel.Text = "inserisci"
            ClicMenu(ObjLabel, Nothing, "")
        End If
    End Sub
    ''' <summary>
    ''' Opens frmMedie to insert or edit a mean/semisum. A row marked with Chr(15) in column 1 tells
    ''' the dialog where to work. If Comp is still "medie" after the dialog, everything is undone.
    ''' Otherwise the marker row's quantity is rebuilt, and the sheet is refreshed.
    ''' </summary>
    Public Sub OpzioniSemiSomma(Optional F As String = "")
        'Serve ad inserire delle Sub medie / scale semisomma o a modificare quella su cui si è fatto clic
        Dim R1 As Short = CurrentRow
        Dim Rg1 As Short = RigoCorrente
        Dim I As Short

        Dim ApCapSemiSomma As Boolean = False
        ' AggiungiUltimoRigo may add a trailing row, and ApCapSemiSomma records this so that the
        ' row can be removed on cancel.
        AggiungiUltimoRigo(ApCapSemiSomma)

        If GrSub.Item(0, RigoCorrente).Value.ToString.Contains(Sgn) Then
            If ColonnaCorrente > 0 Then ClicSuRigo(VLinea(0) + 1, CurrentRow * hCar, -1, Nothing)
        Else
            ' With no F, the work moves to the next row and F becomes "-", so the previous row's
            ' quantities are copied into the new marker row.
            If F = "" Then
                'Quando F = ""  vuol dire che si è fatto clic su "*";  quindi sulla colonna semisomma
                CurrentRow = R1 + 1
                RigoCorrente = Rg1 + 1
                F = "-"
            End If
        End If
        R1 = CurrentRow : Rg1 = RigoCorrente
        Dim C As Short = GrSub.RowCount
        AggiungiRighi(0, -1)
        Comp = "medie"
        ' The marker row is inserted with an empty column 0 and Chr(15) in column 1.
        If F <> "" Then GrSub.Rows.Insert(RigoCorrente, "", Chr(15))

        If F = "-" Then
            'recuperiamo le quantità
            For Fl As Short = 2 To 7
                GrSub.Item(Fl, RigoCorrente).Value = GrSub.Item(Fl, RigoCorrente - 1).Value
            Next
        End If
        For I = RigoCorrente To GrSub.RowCount - 1
            Dim Trovato As String = GrSub.Item(1, I).Value
            If Trovato = Chr(15) Then
                Exit For
            End If
        Next
        Dim Q As Single = Val(lstQ(SubCor)(7, I).Value)
        Comp = "medie"
        frmMedie.ShowDialog()
        ' Comp left unchanged by the dialog means cancel. The marker row, the shifted positions
        ' and any added last row are reverted.
        If Comp = "medie" Then
            If F <> "" Then GrSub.Rows.RemoveAt(RigoCorrente)
            If F = "-" Then
                CurrentRow = R1 - 1
                RigoCorrente = Rg1 - 1
            End If
            If ApCapSemiSomma = True Then GrSub.Rows.RemoveAt(GrSub.RowCount - 1)
            Comp = "computo"
            Exit Sub
        Else
            ' The quantities copied earlier are cleared from the source row, and that row is
            ' dropped if its column 0 is empty.
            If F = "-" Then
                For J As Short = 2 To 7
                    GrSub.Item(J, Rg1 - 1).Value = ""
                Next
                I = RigoCorrente
                If GrSub.Item(0, Rg1 - 1).Value = "" Then GrSub.Rows.RemoveAt(Rg1 - 1)
                ' C was taken before the marker insert. Inserting the marker and removing the
                ' source row leaves the count back at C, so all saved positions move up by one.
                If GrSub.RowCount - C = 0 Then CurrentRow -= 1 : RigoCorrente -= 1 : R1 -= 1 : Rg1 -= 1 : I = RigoCorrente

            Else
                For I = RigoCorrente To GrSub.RowCount - 1
                    Dim Trovato As String = GrSub.Item(1, I).Value
                    If Trovato = Chr(15) Then Exit For
                Next
            End If
            Dim Dec As Short = -1
            If GrSub.Item(2, I).Value <> "" Then
                Dim RigA As String = ""
                Dim RigB As String = ""
                Dim posDesc As Short = 0, posDim As Short = 0
                LunghezzaCommento(I, VLinea(1) - 1, RigA, RigB, posDesc, posDim, Dec)
                ' When LunghezzaCommento returns Dec = 0, the quantities are moved down onto a new
                ' row whose column 0 is seven spaces followed by Sgn.
                If Dec = 0 Then
                    I += 1
                    GrSub.Rows.Insert(I, New String() {Space(7) & Sgn})
                    For fl As Short = 1 To 7
                        GrSub.Item(fl, I).Value = GrSub.Item(fl, I - 1).Value
                        GrSub.Item(fl, I - 1).Value = ""
                    Next
                End If
            End If
            AggiungiRighi(1, -1)
            HpicForm()
            'in caso ora convertiamo la voce del computo in voce da quantità
            ModificaQuantità(I, 3, Q)
            CurrentRow = R1 + (I - RigoCorrente)
            RigoCorrente = I : I = FGrid1.CurrentCell.RowIndex
            FGrid1.CurrentCell = FGrid1.Item(3, I)
            CurrentRow = R1 : RigoCorrente = Rg1
            ClicSuRigo(VLinea(0) + 1, CurrentRow * hCar, -1, Nothing)
            AggiornaPrimirighi()
            ReportImportiComputo()
            ScriveFoglio(0)
            CalcolaResto("", 0)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Computes row J's quantity as the product of the reference quantity, the column 2 expression
    ''' and columns 3 to 5. Each zero or missing factor counts as 1. With D = "/" the result is
    ''' returned in D only; otherwise it is written to column 7.
    ''' </summary>
    Public Sub QuantitàRigo(Optional J As Short = 0, Optional ByRef D As String = "")
        Dim Numeri(2) As String, Espressione As String = "", I As Short = 0
        Dim Fattore1 As Double = 0, Fattore2 As Double = 1, FunzioneConDecimali As Short = 0
        If Indice = "CorpiDopera" Then Exit Sub
        Fattore1 = 1 : Fattore2 = 1
        If J = 0 Then J = RigoCorrente
        Espressione = lstQ(SubCor)(0, J).Value
        If RigoSpeciale(NoEditR.Q, Espressione) Then
            ' For a Q reference row, the referenced quantity becomes the first factor.
            Fattore1 = Val(FunzioniRif(Espressione, "q", "§"))
            If Fattore1 = 0 Then Fattore1 = 1
        End If
        Espressione = lstQ(SubCor)(2, J).Value
        If Espressione <> "" Then
            ' Calcolatrice evaluates the column 2 expression into Fattore2. A nonzero result marks
            ' the row as having a real factor.
            Call Calcolatrice.CalcolaEspressione(Espressione, Fattore2, 0)
            If Fattore2 = 0 Then
                Fattore2 = 1
            Else
                FunzioneConDecimali = -1
            End If
        End If
        Fattore1 = Fattore1 * Fattore2 : I = 0
        Do Until I > 2
            Numeri(I) = lstQ(SubCor)(I + 3, J).Value
            If Numeri(I) Is Nothing Then Numeri(I) = ""
            ' Commas are replaced with dots because Val only reads a dot as the decimal separator.
            Numeri(I) = Numeri(I).Replace(",", ".")
            Dim Q1() As String = Numeri(I).Split(cSmS)
            If Q1.Length = 1 Then
                Fattore2 = Val(Numeri(I))
            Else
                ' Two parts separated by cSmS are averaged: 4 and 6 give 5. With columns "2" and
                ' "3,5" plus an empty one, the product is 2 × 3.5 × 1 = 7.
                Fattore2 = (Val(Q1(0)) + Val(Q1(1))) / 2
            End If
            If Fattore2 = 0 Then
                Fattore2 = 1
            Else
                FunzioneConDecimali = -1
            End If
            Fattore1 = Fattore1 * Fattore2 : I += 1
        Loop
        If D = "/" Then
            D = Fattore1.ToString(sDecim, nfi) 'Il risultato della divisione
        Else
            ' A product of 1 with no real factor leaves column 7 empty, so an unmeasured row shows
            ' no quantity.
            If Fattore1 = 1 And FunzioneConDecimali = 0 Then
                lstQ(SubCor)(7, J).Value = ""
            Else
                lstQ(SubCor)(7, J).Value = Fattore1.ToString(sDecim, nfi)
            End If
            If Espressione IsNot Nothing Then
                ' A column 2 value starting with "a" or "c" is shown as text in column 7 instead
                ' of the computed number.
                If Espressione.StartsWith("a") Or Espressione.StartsWith("c") Then
                    lstQ(SubCor)(7, J).Value = Espressione
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reformats column 7 of GrSub row J so that it fits within Decim(0) characters, and writes it
    ''' back only when the text changes.
    ''' </summary>
    Private Sub VerificaQuantitàRigo(J As Short, Optional D As String = "")
        Dim Fmt As String = sDecim : Dim i As Short = Decim(1)
        Dim Q As String = GrSub.Item(7, J).Value : Dim P As Short = -1
        If D = "" Then
            Dim A As String = GrSub.Item(2, J).Value, B As String = GrSub.Item(3, J).Value, C As String = GrSub.Item(4, J).Value, E As String = GrSub.Item(5, J).Value
            ' When only column 2 or only column 3 holds a value, that value is used and its own
            ' decimals set the format.
            If FormatoNumero(A) And B & C & E = "" Then
                D = "/" : Q = A : P = Q.IndexOf(".")
            Else
                If B <> "" And A & C & E = "" Then
                    D = "/" : Q = B : P = Q.IndexOf(".")
                End If
            End If
        End If
        If D = "/" And P > 0 Then
            ' For Q "12.3456", Fmt becomes "0.0000"; a pattern shorter than sDecim is replaced by
            ' sDecim.
            Fmt = "0." & "".PadLeft(Q.Substring(P + 1).Length, "0")
            If Fmt.Length < sDecim.Length Then Fmt = sDecim
        End If
        Dim T As String = ""
        i = Fmt.Length - 2
        Do
            T = Val(Q).ToString(Fmt, nfi)
            ' Decimals are dropped one at a time while the text is too long. With Decim(0) = 6,
            ' "12.3456" becomes "12.346".
            If i > 0 AndAlso T.Length > Decim(0) Then
                i -= 1 : Fmt = "0." & "".PadLeft(i, "0") : If Fmt = "0." Then Fmt = "0"
            Else
                Exit Do
            End If
        Loop
        ' A value that still does not fit after all decimals are removed is shown as "#######".
        If Len(T) > Decim(0) Then T = "#######"
        If GrSub.Item(7, J).Value <> T Then
            GrSub.Item(7, J).Value = T
            ScriveFoglio(0)
        End If
    End Sub
#Region "Calcolo dei Totali"

    ''' <summary>
    ''' Rebuilds all totals from scratch. SM is taken from the last two "¶" parts of PrimiRighi(4)
    ''' before "/", or from the base project file for a "sal". Then each GrRiepiloghi row is run
    ''' through AggiornaTotali while NumPrezSub and the row numbers are rebuilt.
    ''' </summary>
    Public Sub NuovoRicalcolo(Optional Lst() As DataGridView = Nothing, Optional LetturaCorpi As Boolean = False)
        'This sub serves to recalculate all row totals
        TotalGen = New Double(3) {}
        TotRibInc = New Double(3, SubNum) {}
        CapitoliSicurezza = 0
        ReDim NumPrezSub(SubNum)
        Dim LastRow As Short
        ' The two fields are joined with "¥" and split again, so SM holds the parts of both fields
        ' in a single array.
        Dim Rg As String = PrimiRighi(4).Split("/")(0)
        Dim Righi() As String = Rg.Split("¶")
        Dim X As Short = Righi.Length - 1
        Dim S As String = Righi(X - 1)
        Dim S1 As String = Righi(X)
        If ConversioneInCorso = False Or (ConversioneInCorso = True And TipoFile("") <> "sal") Then
            S = S & "¥" & S1
            SM = S.Split("¥")
        End If
        'Totali computo originale
        If TipoFile("") = "sal" Then
            ' For a "sal", the file named by PrimiRighi(6) plus "_Prg" in the directory of Cliente
            ' provides SM and ImportoContratto. An empty read falls back to the normal path.
            Rg = PrimiRighi(6)
            Dim F As String() = PrimiRighi.Clone
            Dim I As Short = 0
            If offertaPrezzi = True Then I = 1
            F = LeggeScriveFile(Path.GetDirectoryName(Cliente) & "\" & Rg & "_Prg", "", "R", False, System.Text.Encoding.UTF8)
            If F.Length = 0 Then GoTo ProcediNormale
            Rg = F(4).Split("/")(0)
            Dim R() As String = Rg.Split("¶")
            S = R(2) & "¥" & R(3)
            SM = S.Split("¥")
            ImportoContratto = Val(F(4).Split("¶")(I))
        End If

ProcediNormale:

        ' A leading "¶" in PrimiRighi(1) marks an imported computo, which is processed first; the
        ' marker is removed and the computo saved at the end.
        If PrimiRighi(1).StartsWith("¶") Then ComputoImportato() : SubCor = 0
        PrimiRighi = PrimiRighi

        With GrRiepiloghi
            Dim RigoNonSub As String = ""
            Dim ContaSub As Short = 0
            For RigoSub As Short = 1 To .RowCount
                If .RowCount = 1 Then Exit For
                Rg = .Item(4, RigoSub - 1).Value
                Dim NewRg As String
                Dim NuovoSub As Boolean = True
                ' On the final pass there is no next row, so LastRow is set beyond SubNum and only
                ' the filling of work bodies with no rows is done before the loop exits.
                If RigoSub = .Rows.Count Then
                    NewRg = ""
                    LastRow = SubNum + 1
                Else
                    NewRg = .Item(4, RigoSub).Value
                    LastRow = Val(NewRg)
                    ' Column 4 holds each row's work-body number, and a change from one row to the
                    ' next starts a new body.
                    NuovoSub = Rg <> NewRg And Rg <> ""
                    If NuovoSub Then
                        RigoNonSub = lstQ(LastRow)(0, 0).Value
                    End If
                End If
                If NuovoSub Then
                    ' Work bodies between two consecutive numbers that have no rows inherit the
                    ' count of the previous body.
                    For I As Short = Val(Rg) + 1 To LastRow - 1
                        NumPrezSub(I) = NumPrezSub(Val(Rg))
                    Next
                    If LastRow > SubNum Then Exit For
                End If
                AggiornaTotali(RigoSub)
                ContaSub += 1 : NumPrezSub(LastRow) = ContaSub
                ' Row numbers are right-aligned to four characters: RigoSub + numPrez = 12 gives "
                ' 12".
                Rg = (RigoSub + numPrez).ToString : Rg = Space(4 - Len(Rg)) + Rg : .Item(0, RigoSub).Value = Rg
            Next
        End With

        If NumSal = 0 Then ImportoContratto = TotalGen(0)
        If PrimiRighi(1).StartsWith("¶") Then PrimiRighi(1) = PrimiRighi(1).Substring(1) : AggiornaPrimirighi() : SalvaComputo(1, "")
        PrimiRighi = PrimiRighi
    End Sub
    ''' <summary>
    ''' Recomputes totals for summary rows 1 onwards without renumbering, adds the safety and labour
    ''' amounts, and refreshes reports and the grid unless a conversion is running.
    ''' </summary>
    Public Sub AggiornaComputo(Optional Flag As Boolean = False, Optional cmdSalva As Boolean = True)
        'Questa funzione sostituisce la Sub Ricalcolo
        TotalGen = New Double(3) {}
        TotRibInc = New Double(3, SubNum) {}
        CapitoliSicurezza = 0
        Dim C As Short
        With GrRiepiloghi
            C = .RowCount - 1
            For daRowSub As Short = 1 To C
                AggiornaTotali(daRowSub)
            Next
        End With

        Prz = Prz
        ' The "CorpiDopera" index mode is left when the first of several work bodies is current.
        If SubCor = 1 And SubNum > 1 And Indice = "CorpiDopera" Then Indice = ""
        ' For a "variante" with the offer option set, the safety and labour totals come from SM(0)
        ' and SM(3) rather than from the computed amounts.
        If TipoFile("") = "variante" And chOfferta.Checked Then
            TotalGen(2) = Val(SM(0))
            TotalGen(3) = Val(SM(3))
        Else
            IncidenzeSM2(TotalGen(0), 0)
            ' The amounts are formatted with the currency pattern and read back, so they are added
            ' rounded to the displayed currency format.
            TotalGen(2) += Val(vSicurezza.ToString(nMoneta(""), nfi))
            TotalGen(3) += Val(vManoDopera.ToString(nMoneta(""), nfi))
        End If

        ' During a conversion only the totals are needed, so no report, save flag or redraw
        ' happens.
        If ConversioneInCorso = True Then Exit Sub

        If NumSal = 0 Then ImportoContratto = TotalGen(0)
        ' Flag = True skips the reports; cmdSalva only decides whether a save is requested.
        If Flag = False Then ReportImportiComputo() : CalcolaResto("", 0) : If cmdSalva = True Then ComandoSalva = True
        GrigliaArticoli()
        ScriveFoglio(0)
    End Sub

#End Region
End Class
