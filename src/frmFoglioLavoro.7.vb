Partial Public Class frmFoglioLavoro
    Inherits System.Windows.Forms.Form

    Private ar As Short

    '----------FUNZIONI PER LA COSTRUZIONE DINAMICA DELLA PAGINA----------------------------------------------
    Private Sub ScriveRigoVoceNum(ByVal E As String, Optional ByRef R As Short = -1, Optional ByVal S As Short = 0)
        ' E: dato da Scrivere
        '******Stampa VOCE
        ' Se R=-1 Scrive una durata vuota su tutto lo schermo
        ' Altrimenti Scrive un dato in un punto della schermata
        Dim lSin As Short = 0
        If R = -1 Then lSin = VLinea(0) : R = CurrentRow * hCar
        Fonte(0, 8, 1, 0, 0)
        'é necessario preventivamente cancellare lo spazio occupato con una ampiezza doppia di quella necessaria:
        'questo perchè, con la stampa del Testo sfondo trasparente, i dati non vengono eliminati correttamente
        Rettangolo(FondoCol1, CShort(lSin), R, VLinea(1) - VLinea(0), hCar, Nothing)
        Dim EE = "Voce n." & FunzioniRif(E, "n", "§")
        Testo(EE, TestoCol, 0, 0, Nothing)  ' Scrive il numero Della voce
        Fonte(0, 8, 0, 0, 0)
        If Val(FunzioniRif(E, "c", "§")) <> SubCor Then
            E = " / " & Trim(FunzioniRif(E, "c", "§")) & "  =" & FunzioniRif(E, "q", "§")
        Else
            E = "  =" & FunzioniRif(E, "q", "§")
        End If
        ' Only the area after the item number is cleared before the dimensions are written with
        ' the second font.
        Rettangolo(FondoCol1, CShort(lSin + wTesto(CType(EE, String)).Width), R, VLinea(1) - VLinea(0), hCar, Nothing)
        Testo(E, TestoCol, 0, 0, Nothing)  ' Scrive le dimensioni e la quantità
        ' While the block panel is shown, the label and panel height are left unchanged.
        If pnlBlocco.Visible Then Exit Sub
        E = GrSub.Item(2, CurrentRow + PrimoRigo).Value
        If E Is Nothing Then
            E = "PS"
        ElseIf E.Trim = "" Then
            E = "PS"
        End If
        lbPartiSimili.Text = E
        ' On return R holds the row index, no longer the pixel Y it held on entry.
        R = CurrentRow
        pnlBlocco.Height = hCar
    End Sub

    Private Sub ScriveRigoRiferimento(ByVal E As String, Optional ByRef R As Short = -1)
        '******Stampa riferimento della SUBvoce
        ' Se numRiga =-1 Scrive una durata vuota su tutto lo schermo
        ' Altrimenti Scrive un dato in un punto della schermata
        Dim iCol As Short = CShort(VLinea(0))


        If Not pnlBlocco.Visible Then
            lbPartiSimili.AutoSize = True
            lbPartiSimili.Text = ""
        End If
        If R = -1 Then
            R = CurrentRow * hCar
        Else
            iCol = 0
        End If

        ' 1- Cancella
        If ModSel Then
            lbPartiSimili.Text = ""
        End If


        Rettangolo(FondoCol1, CShort(iCol), R, VLinea(1) - VLinea(0), hCar, Nothing)

        ' 2- Scrive
        Fonte(0, 8, 1, 0, 0)
        ' The internal separator is shown as a space.
        Testo(E.Replace(Sgn, " "), TestoCol, 1, 0, Nothing)   'Scrive il testo
        If pnlBlocco.Visible Then Exit Sub

        R = CurrentRow
        pnlBlocco.Height = hCar
        ScriveLineeVerticali("")

    End Sub

    Private Sub ScriveRigoACorpo(Optional ByRef R As Short = -1)
        Dim T As Short = 0, lSin As Short = CShort(VLinea(0)), D As String = ""
        '******Stampa riferimento della SUBvoce
        ' Se numRiga =-1 Scrive una durata vuota su tutto lo schermo
        ' Altrimenti Scrive un dato in un punto della schermata
        If R = -1 Then
            R = CurrentRow * hCar
        Else
            ' An explicit R writes from the left edge, shortening the cleared area by 20 pixels to
            ' leave room for the "?" label.
            D = "?"
            lSin = 0
            T = 20
        End If
        If ModSel Then
            D = ""
            T = 0
        End If
        Rettangolo(FondoCol1, lSin, R, VLinea(1) - VLinea(0) - T, hCar, Nothing)
        Fonte(0, 8, 1, 0, 0)
        Testo("Prezzo a Corpo", TestoCol, 1, 0, Nothing)
        If pnlBlocco.Visible Then Exit Sub

        lbPartiSimili.AutoSize = True
        lbPartiSimili.Text = ""
        lbPartiSimili.Text = D
        R = CurrentRow
        pnlBlocco.Height = hCar
        ScriveLineeVerticali("3")

    End Sub

    ' Individua il blocco delle medie che contiene il rigo corrente e lo riscrive
    Private Sub VedeBloccoMedie(ByRef R As Short)
        Dim I As Short, H As Short = 0, J As Short, Inizio As Short, T As String = ""
        ' Cerca all'indietro il primo rigo del blocco
        For I = CurrentRow + PrimoRigo - 1 To 1 Step -1
            T = GrSub.Item(0, I).Value
            If T Is Nothing Then T = ""
            If GrSub.Item(1, I).Value = ChrW(15) Or RigoSpeciale(NoEditR.ACorpo, T) Or (T.Contains(Sgn) And InStr(T, Sgn) <> chrPos(2)) Then
                ' If no delimiter row is found, Inizio keeps its default 0.
                Inizio = I + 1
                Exit For
            End If
        Next
        ' Scrive i righi del blocco fino al rigo di chiusura
        For J = Inizio To VScrollBar1.Maximum
            ScriveRigoMedie(J, J - Inizio)
            H = H + hCar
            If GrSub.Item(1, J).Value = ChrW(15) Then
                ' J goes back to the closing row of the block, counted from the block start plus
                ' the rows written; its column 2 text becomes the label text.
                J = Inizio + H / hCar - 1
                T = GrSub.Item(2, J).Value
                If T Is Nothing Then
                    T = ""
                Else
                    T = T.ToString.Trim
                End If
                Exit For
            End If
        Next
        SalvaImmagine()
        R = PrimoRigo
        ' Scrolls up until the first row of the block is visible; the sheet is redrawn only if
        ' PrimoRigo changed.
        Do While Inizio - PrimoRigo < 0
            PrimoRigo = PrimoRigo - 1
        Loop
        If PrimoRigo < R Then
            ScriveFoglio(0)
            R = 0
        End If
        ' On return R holds the block's first row relative to the top of the view, not a pixel
        ' offset.
        R = Inizio - PrimoRigo
        If pnlBlocco.Visible Then Exit Sub
        If T = "" Then
            ' J is reused to receive the column flag set through iCol; a result of 1 shows the
            ' default "PS".
            LunghezzaCommento(J, VLinea(1) - 1, "", "", 0, 0, J)
            If J = 1 Then T = "PS"
        End If
        lbPartiSimili.Text = T
        pnlBlocco.Height = H
    End Sub

    Private Sub ScriveRigoMedie(Optional ByVal R As Short = -1, Optional ByVal X As Short = -1)
        Dim iCol As Short = 0, C As Short = chrPos(2), D As String 'D  è il dato di testo vero e proprio
        '******Stampa voce delle MEDIE 
        ' Preliminare Scrive una durata vuota su tutto lo schermo
        ' Altrimenti Scrive un dato in un punto della schermata
        If R = -1 Then
            iCol = VLinea(0) : R = CurrentRow : X = R * hCar
        Else
            ' An explicit R is a grid row, turned into a visible row; X is the row's offset inside
            ' the block, turned into pixels.
            iCol = Grafica.dMargine : R = R - PrimoRigo : X = X * hCar
        End If

        D = GrSub.Item(0, R + PrimoRigo).Value
        Fonte(0, 8, 1, 0, 0)

        Rettangolo(FondoCol1, CShort(iCol), CShort(X + 1), VLinea(1) - VLinea(0), hCar - 2, Nothing)

        Dim s As String = Trim(Mid(D, 1, C - 1))
        ' The second part starts at a fixed offset measured from sample text, so every row of a
        ' block lines up whatever the length of the first part.
        Dim lSin As Short = wTesto("BmediaP.di ").Width - wTesto("00").Width
        If s <> "" Then Testo(s, TestoCol, 0, 0, Nothing)
        Fonte(0, 8, 0, 0, 0)
        Rettangolo(FondoCol1, CShort(iCol + lSin), X, VLinea(1) - VLinea(0), hCar, Nothing)
        Testo(Mid(D, C + 1), TestoCol, 0, 0, Nothing)

        Exit Sub
    End Sub

    ' Scrive i dati nelle tabelle
    Private Sub CellaDati(ByVal Y As Short, Optional ByVal D As Short = 0)
        ' Y: posizione verticale della cella
        ' D: direzione di scorrimento (se i triangolini non ci sono)

        ' 1:Apertura Tabella
        Dim C As String = "", s As String = "", D1 As String = ""
        Dim Wc As Short, Wp As Short
        Dim R As Short = PrimoRigo, lSin As Short = 0, J As Short = 0, iCol As Short = 1 ' NON MODIFICARE iCol=1
        Dim X As Short = CurrentRow + PrimoRigo
        Dim DefEdit As String = "1;0;E¨w¨¨scatr^%.+-x/()¨¨;0"

        C = GrSub.Item(0, X).Value
        If C Is Nothing Then C = ""
        ' Rows holding the separator, other than mean rows, go straight to Linea2 without reading
        ' the row from Y.
        If C.Contains(Sgn) And (Not RigoSpeciale(NoEditR.M, C)) Then iCol = 0
        'Recupera il p.s. attuale
        If ColonnaCorrente = 1 Then
            'se è a sinistra del prezzo unitario lo mette in giusta lunghezza
            Call LunghezzaCommento(X, VLinea(1) - 1, D1, s, Wc, Wp, 0)
        End If

        If ColonnaCorrente = 2 Then DefEdit = "3;14;-10¨0.0¨2¨.;1"
        If ColonnaCorrente > 2 Then DefEdit = "3;14;-10¨0.0¨2¨+.;1"
        ' Disattiva il segno per la colonna a corpo
        If RigoSpeciale(NoEditR.ACorpo, C) Then DefEdit = "1;0;-4¨1.2¨2¨.;0"
        FEdit.txtTriangolino.Width = 14

        ' 2 Dichiarazione grafica
        If Indice = "CorpiDopera" Then
            ' Pone direttamente la colonna Pezzi
            ColonnaCorrente = 4
            DefEdit = "1;0;7¨3.3¨2¨.;0"
            FEdit.txtTriangolino.Width = 0
        End If
        FEdit.DefDatiCella(False) = DefEdit
        If iCol = 0 Then GoTo Linea2

Linea1:
        ' 3 Recupera:
        '   2.1 Riga corrispondente
        X = CShort(Int(Y / hCar))
        CurrentRow = X
        X = PrimoRigo + X

        '   2.3 Commento: ottiene C e D
        If Indice = "CorpiDopera" Then
            ' Se è la scheda della manodopera ignora il commento/codice e vede solo cosa c'è nella colonna "CodLavRif"
            MetteTxt(0, "")
            C = GrSub.Item(7, X).Value
            GoTo Linea4
        End If

        C = GrSub.Item(0, X).Value
        s = GrSub.Item(2, X).Value

        ' 4 Corrispondenza per dato attuale con il dato in archivio
        If ColonnaCorrente > 1 Then
            J = ColonnaCorrente
            ' A Nothing value is checked before Trim so an empty cell skips the row instead of
            ' throwing.
            If GrSub.Item(1, X).Value Is Nothing Then
                J = -1 : GoTo Linea2
            ElseIf GrSub.Item(1, X).Value.ToString.Trim = "" Then
                J = -1 : GoTo Linea2
            End If
            'Blocca per Formule nella colonna di testo della quantita (Modificato il 22.04.2016)
            If RigoSpeciale(NoEditR.ACorpo, C) Then
                ' For a lump-sum row, a fresh entry goes to column 2; when moving, any column
                ' other than 2 makes the row be skipped.
                If D = 0 Then
                    J = 2
                    ColonnaCorrente = J
                Else
                    If ColonnaCorrente <> 2 Then J = -1
                End If
                iCol = 0
                GoTo Linea2
            End If

            C = GrSub.Item(ColonnaCorrente + 1, X).Value
            'fine modifica del 22.04.2016

            If C Is Nothing Then C = ""
            ' A value containing a comma opens the editor read-only through MetteTxt, and no
            ' further setup is done.
            If C.Contains(",") Then
                FEdit.DefDatiCella(True) = "1;14;¨¨¨;0;1"
                FEdit.txtEdit.Text = C
                MetteTxt(1, C)
                Exit Sub
            End If
            'se è posizione S.M.S. imposta il controllo di decimali al valore imposto nel registro di configurazione di Windows
            If C.Contains(cSmS) Then
                ' Decimals come from Lsm minus one; for example Lsm 3 puts 2 in the definition.
                FEdit.DefDatiCella(False) = "1;14;" & (Lsm - 1).ToString & "¨0.0¨2//0.00¨+.;0"
            End If
        End If
        If ColonnaCorrente > 0 Then SoloQuantità2(-1)

        ' 5 Immissione normale
Linea2:
        MetteTxt(iCol, "")
        If ColonnaCorrente = 1 AndAlso (GrSub.Item(1, X).Value Is Nothing OrElse GrSub.Item(1, X).Value.ToString.Trim = "") Then J = -1

        ' 6 Impostazione TESTI
        ' 6.1 Se è un testo che va allineato a sinistra dello scritto ne determina il testo
        If J > 1 Then
            ' 6.2 Dovrebbe entrare solo se non c'è una quantità ma c'è una formula
            ' quindi non c'è un testo parallelo che supera la colonna 1
            If GrSub.Item(1, X).Value.ToString.Trim = "" Then J = -1
            ' 6.3 Limita ai dati necessari
            C = GrSub.Item(ColonnaCorrente + 1, X).Value
        End If

        ' 7 Se i dati si sovrappongonoi righi

        If J = -1 Then
            ' On the first pass only, with no direction given and the cursor on the last visible
            ' row, the sheet scrolls one row; lSin serves as the one-shot flag for this.
            If D = 0 And lSin = 0 And hCar * (1 + CurrentRow) = picForm.Height Then lSin = 1 : PrimoRigo = PrimoRigo + 1
            ' A positive D moves the search up one row and anything else moves it down; the loop
            ' then retries at Linea1 until it reaches a row that has data in column 1.
            If D > 0 Then
                Y = Y - hCar
            Else
                Y = Y + hCar
            End If
            ' picForm is one pixel taller than its rows (HpicForm), so a row starting at
            ' Height - 1 is already out of sight.
            If Y >= picForm.Height - 1 Then PrimoRigo = PrimoRigo + 1 : Y = Y - hCar

            ' After the first skip the direction is fixed as downward, so the search keeps going
            ' the same way.
            If D = 0 Then D = -1
            J = ColonnaCorrente : GoTo Linea1
        End If

        ' 9 Elimina il diferimento  dello scorrimento
        If ColonnaCorrente = 1 Then C = s Else C = GrSub.Item(ColonnaCorrente + 1, X).Value
        ' 10 Scorrimento del testo Scroll = true
        If R <> PrimoRigo Then
            ScriveFoglio(0)
            VScrollBar1.Value = CInt(PrimoRigo)
            If D = 1 Then CurrentRow = 0
        End If
        ' 11 Errore corretto il 12.11.2014
        If GrSub.Item(6, X).Value = "" And ColonnaCorrente = 4 Then C = ""
        ' 12 Visualizzazione
Linea4:
        FEdit.TestoEdit(-1, -1) = C
        lbDelegato.Text = C
        FEdit.Visible = True
        FEdit.txtEdit.Focus()
        If ColonnaCorrente = 1 Then
            ' In column 1 the editor is right-aligned on VLinea(1), sized from the price width
            ' measured at entry.
            FEdit.Width = Wp + 10
            FEdit.Left = VLinea(1) - FEdit.Width
            FEdit.txtEdit.Width = Wp + 10
        End If
        FEdit.AnnullaToolStripMenuItem.Enabled = False
        FEdit.RipristinaToolStripMenuItem.Enabled = False
        If Clipboard.GetText <> "" Then FEdit.IncollaToolStripMenuItem.Enabled = True


    End Sub


    'Gestito
    Private Sub LunghezzaCommento(ByVal T As Short, ByVal X As Short, ByRef Cm As String, ByRef Ps As String, ByRef Wc As Short, ByRef Wp As Short, ByRef iCol As Short)
        'Sgn è il separatore interno tra commento compattato da una parte e prezzo dall'altra
        'Cm = Commento, Ps = Parti simili
        'Wc = Width del Commento, Wp = Width del Prezzo
        Dim R As Short
        Dim L As Short
        Dim lsmAs As Short

        ' Rows above the first price return with all ByRef outputs unchanged.
        If T < PosPrimoPrezzo() Then Exit Sub
        Cm = GrSub.Item(0, T).Value
        Ps = GrSub.Item(2, T).Value
        R = VLinea(1) - VLinea(0)

        Dim R4 As Short = 0 ' Commento

        Fonte(0, 9, 0, 0, 0)
        ' 1° Vede la lunghezza in ASCISSE
        FEdit.Label1.Font = Fnt
        FEdit.Label1.Text = "PS"
        R4 = FEdit.Label1.Width

        FEdit.Label1.Font = Fnt
        FEdit.Label1.Text = Cm
        Wc = FEdit.Label1.Width
        ' Widths are never less than the width of "PS".
        If Wc < R4 Then Wc = R4

        Call Fonte(0, 8, 1, 0, 0)
        ' 2° vede la lunghezza in ORDINATA
        FEdit.Label1.Font = Fnt
        FEdit.Label1.Text = "PS"
        R4 = FEdit.Label1.Width
        FEdit.Label1.Font = Fnt
        FEdit.Label1.Text = Ps
        Wp = FEdit.Label1.Width
        If Wp < R4 Then Wp = R4

        'se c'è l'immissione di una semplice formula senza commento riserva comunque lo spazio per il triangolino 
        ' solo se è posizionato a sinistra: 16.09.2014
        L = Wc : lsmAs = Wp : If iCol = -1 Then lsmAs = lsmAs - 5 '16.09.2014

        If Ps = "" Then
            lbPartiSimili.Text = "PS"
        Else
            lbPartiSimili.Text = Ps
        End If


        If RigoSpeciale(NoEditR.M, Cm) Then
        End If

        ' Se è Quantità allora 99 
        If RigoSpeciale(NoEditR.Q, Cm) Then
            Call Fonte(0, 8, 1, 0, 0)
            Wc = wTesto("Voce n.999").Width
            Call Fonte(0, 8, 0, 0, 0)
            Wc = Wc + wTesto("/999 =99999999999").Width
        End If

        ' X at or right of the price start gives the price what is left after the comment and a 10
        ' pixel gap; for example R 400 and Wc 150 give Wp 240. iCol 0 then means the measured
        ' price does not fit.
        If X >= (VLinea(1) - Wp) Then
            Wp = R - Wc - 10 : iCol = 1
            If lsmAs > Wp Then iCol = 0
        Else
            ' Otherwise the comment gets what the price leaves; iCol becomes -1 when the comment
            ' is longer and there is parts text.
            Wc = R - Wp : iCol = 0
            If L > Wc Then
                If Ps = "" Then
                    lbPartiSimili.AutoSize = True
                    lbPartiSimili.Text = ""
                Else
                    iCol = -1
                End If
            End If
        End If

    End Sub

    Private Sub AggiungiRighi(ByVal N As Short, Optional ByVal J As Short = -1)
        ' Se J = -1 Inserisce un rigo alla posizione attuale
        ' Se J=0 vede se esiste un rigo libero "spaziato" più piccolo e aggiunge se serve
        If J <> 0 Then
            ' With N 0 the current row count is stored; a later call takes N as the rows added
            ' since, for example ar 20 and 23 rows now give N 3.
            If N = 0 Then
                ar = GrSub.RowCount
                Exit Sub
            End If
            N = GrSub.RowCount - ar
            If N = 0 Then Exit Sub
        End If

        compModificato = True
        compBackup = True
        With Module1.GrRiepiloghi
            Dim I As Short, Y As Short = Prz
            Dim iAs As Short
            ' With Prz 0 the start row comes from the current subsection's entry in NumPrezSub.
            If Prz = 0 Then Y = NumPrezSub(SubCor - 1)
            For I = Y + 1 To .RowCount - 1
                ' Stops at the first summary row of a later subsection, so only rows of SubCor are
                ' shifted.
                If Val(.Item(4, I).Value) > SubCor Then Exit Sub
                ' Shifts the stored row number by N and mirrors it in FGrid1.
                iAs = Val(.Item(5, I).Value) + N
                .Item(5, I).Value = iAs.ToString
                FGrid1.Item(1, RigoGriglia(I)).Value = iAs.ToString
            Next

        End With
    End Sub


    Private Sub MetteTxt(ByVal I As Short, ByVal T As String, Optional ByVal Flag As Boolean = False)
        ' Scrive la stringa nella prima cella del Foglio elastico
        ' 1.0 Legge il numero di colonna
        Dim C As Short = ColonnaCorrente
        If T Is Nothing Then T = ""

        ' 1.1
        With FEdit
            .txtEdit.BorderStyle = BorderStyle.None
            .txtEdit.Top = 1
            If C = 1 Then
                .txtEdit.BorderStyle = BorderStyle.FixedSingle
                ' The border of column 1 is offset by moving the box up.
                .txtEdit.Top = -1
            End If

            ' The editor covers column C between VLinea(C-1) and VLinea(C), so C must be at least
            ' 1.
            .Left = VLinea(C - 1) + 1
            .Top = CurrentRow * hCar + 1
            .Width = VLinea(C) - VLinea(C - 1) - 1
            .Height = hCar - 1
            .txtTriangolino.Visible = False
            .TxtEditReadOnly(False, Nothing)
            .txtEdit.Visible = True
            .txtEdit.WordWrap = False
            .txtEdit.Focus()
            .txtEdit.BringToFront()

            ' 3 Ingrandimento
            .txtEdit.Width = .Width - 3 'OK 10.11.2014
            .txtEdit.TextAlign = HorizontalAlignment.Left

            If I = 1 Then
                .txtTriangolino.Visible = True
                Dim W As Short = .txtTriangolino.Width
                ' Adding the triangle widens the editor by half its width and shrinks the text box
                ' by all of it; for example W 14 gives +7 and -14.
                .Width += W / 2
                .txtEdit.Width = .Width - W
            End If

            ' 4 se ci sono le parte entra in modalità scroll
            If Flag Or T.Contains(",") Then
                .Visible = True
                .TxtEditReadOnly(True, Nothing)
                .txtEdit.Focus()
            End If
            'Forza la modalità read only se l'utente ha deciso di rendere il cantiere di sola lettura
            If SoloLettura Or NoModifiche Then
                .TxtEditReadOnly(True, Color.Yellow)
                .txtEdit.Focus()
            End If
        End With
    End Sub


    ' Legge la colonna dei prezzi
    Private Function PosPrimoPrezzo() As Short
        'ritorna il rigo contenente il primo prezzo 
        Try
            PosPrimoPrezzo = Val(FGrid1.Item(1, 0).Value)
        Catch ex As Exception
            Dim I As Short
            For I = 1 To GrSub.RowCount - 1
                If InStr(GrSub.Item(0, I).Value.ToString, Sgn) = chrPos(4) Then Exit For
            Next
            PosPrimoPrezzo = I
        End Try
    End Function

    Public Sub ResizeEvent()
        If Cliente = "" Then Exit Sub
        If Cliente.Contains("/") And IO.Path.DirectorySeparatorChar = "\"c Then Exit Sub
        Dim W As Short
        ' Ridisegna il foglio _____________________________________
        HpicForm()

        ' CurrentRow is restored after the redraw and the row is reselected at its pixel position.
        W = CurrentRow
        If lstQ IsNot Nothing Then
            ScriveFoglio(0)
            CurrentRow = W
            ClicSuRigo(CShort(VLinea(0)), CShort(W * hCar), -1, Nothing)
        End If

    End Sub

    '----------EVENTI DEL FOGLIO LAVORO------------------------------------------------------------------
    Private Sub pnlBlocco_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlBlocco.MouseWheel
        ' One full wheel notch scrolls one unit; CShort rounds half values to even, so half a
        ' notch gives 0.
        ScrollFoglio(CShort(e.Delta / WHEEL_DELTA))
    End Sub
    Public Sub VisualizzaPannelli()
        Dim T As Short, n As Short
        With pnlBlocco
            ' Zum
            n = CInt(.Height / hCar)
            ' Rimette in ordine
            T = Math.Abs(.Top / hCar)
            ' A block dragged above the view scrolls the sheet back by the rows hidden above it.
            If .Top < 0 Then
                .Top = 0
                PrimoRigo = PrimoRigo - T
                ScriveFoglio(0)
                CurrentRow = 0
            Else
                If CurrentRow + n > VScrollBar1.LargeChange Then
                    ' For example with LargeChange 20, a 5-row block and top at row 18, the sheet
                    ' scrolls 3 rows and the block top moves to row 15.
                    T = n - (VScrollBar1.LargeChange - .Top / hCar)
                    .Top = (VScrollBar1.LargeChange - n) * hCar + 1
                    PrimoRigo = PrimoRigo + T
                    ScriveFoglio(0)
                    CurrentRow = CInt(.Top / hCar)
                Else
                    Exit Sub
                End If
            End If
            Try
                If PrimoRigo > 0 Then VScrollBar1.Value = CInt(PrimoRigo)
            Catch ex As Exception

            End Try

        End With
    End Sub


    ' Commenti dei blocchi
    Friend WithEvents lbPartiSimili As Label

    Private Sub lbPartiSimili_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbPartiSimili.Click
        Dim s As String
        Dim J As Short = 1, W As Short = VLinea(1) - 1
        s = lbPartiSimili.Text
        ' Check nuova modifica 04.11.2014 - Error Handler nerr_7 02.12.2014 inizio
        If s = "?" Then
            s = "Per gli articoli il cui importo è assegnato ""a Corpo"" è possibile digitare solamente un DATO NUMERICO in corrispondenza del rigo contenente la dicitura ""Prezzo a Corpo""."
            s = s & vbCrLf & "Questo dato, NON CONTROLLATO dal programma, dovrebbe rappresentare l'aliquota del Prezzo a Corpo che si vuole valutare. Quindi l'utente dovrà digitare ""1"" se lo vuole valutare per intero (ad esempio in caso di Progetto o di Variante), o con un numero inferiore all'unità se ne dovrà certificare il pagamento solo di una parte, ad esempio ""0.65"" se ne deve contabilizzare solamente il 65%."
            s = s & vbCrLf & "Eventuali commenti (e non altri dati numerici) possono essere inseriti nei righi successivi."
            MsgBox(s)
            J = 2 : W = VLinea(2) - 1
        End If
        ' Check nuova modifica 04.11.2014 - Error Handler nerr_7 02.12.2014 fine
        CurrentRow = CurrentRow + pnlBlocco.Height / hCar - 1
        Module1.RigoCorrente = Module1.RigoCorrente + pnlBlocco.Height / hCar - 1
        pnlBlocco.Visible = False

        ColonnaCorrente = J
        CellaDati(CurrentRow * hCar)
    End Sub

End Class
