' Handles a worksheet form's deferred paint-time actions, its list of quantity references,
' keyboard movement between the cells of the sheet grid and its text editing menu, and it copies
' and pastes blocks of rows and articles. The sub-sheet grids lstQ() hold the rows, and
' GrRiepiloghi holds one summary row per article, indexed by article number minus numPrez. lstQ(0)
' is a scratch list: ListaDiControllo fills it from the InizBl..FineBl range of sub-sheet SubCor,
' and the copy routines read it into GrBloccoArticoli and then empty it. Navigation works through
' shared cursor state (RigoCorrente, ColonnaCorrente, PrimoRigo, CurrentRow) and ClicSuRigo, which
' takes pixel positions built from VLinea and hCar.
Option Explicit On
Imports System.Text.RegularExpressions
Imports Ionic.Zip
Partial Public Class frmFoglioLavoro
    Inherits System.Windows.Forms.Form

    Private Sub frmFoglioLavoro_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If NoModifiche And msgNoModifiche <> "" Then
            Dim M As String = msgNoModifiche
            ' The message is cleared before MsgBox because the modal box can raise more Paint
            ' events, and those must not show it again; "¶" marks the line breaks.
            msgNoModifiche = ""
            MsgBox(M.Replace("¶", vbCrLf))
        End If
        If Riapertura Then
            ' Riapertura is a one-shot flag, so it is reset before acting on it.
            Riapertura = False
            If Indice = "CorpiDopera" And RigoCorrente = 2 Then
                Call MetteTxt(5, "", False)
                FEdit.txtEdit.SelectionLength = 0
            Else
                TxtWord.Focus() 'Per riportare il cursore dello Schedario sul foglio di lavoro (evita grafica statica)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills frmListaRiferimenti.FGrid1 from a sub-sheet. With Sc = 0 it runs fully on SubCor,
    ''' converts invalid references and shows the dialog. With Sc &gt; 0 it only checks sheet Sc: it
    ''' sets Sc to -1 and returns at the first invalid or inconsistent reference, and it never shows
    ''' the dialog.
    ''' </summary>
    Public Sub QuantitàVoce_Lista(Optional ByVal Flag As Boolean = True, Optional ByRef Sc As Short = 0)
        'Lista dei riferimenti alle Quantità della Voce del Foglio di Lavoro
        Dim TestoRif As String = "", CommentoX As String = "", NoRif As String = "", RifQ As String = ""
        Dim Comm As String = "", TestoQ As String = "", Stringa As String = ""
        Dim ErroreQ As Boolean, NoValido As Boolean
        Dim nVoce As Short = 0, nVoceA As Short = 0, nSc As Short
        nSc = Sc
        If nSc = 0 Then
            nSc = SubCor
            StringaRif(nSc) = ""
        End If
        '
        frmListaRiferimenti.FGrid1.RowCount = 0
        ' Row 0 is skipped. An article header row sets nVoceA and TestoRif for the quantity rows
        ' that follow it.
        For J As Short = 1 To CShort(lstQ(nSc).RowCount - 1) 'Dalla prima riga della voce corrente
            Stringa = CStr(lstQ(nSc).Item(0, J).Value)
            Comm = ""
            If RigoSpeciale(NoEditR.C, Stringa) Then 'Riga con "£" - Trova SottoCapitolo
                ' The first five characters hold the article number, e.g. "00012" with numPrez 10
                ' gives GrRiepiloghi index 2. Column 1 is used, or column 2 if column 1 is empty.
                nVoceA = CShort(Val(Stringa.Substring(0, 5)))
                nVoce = CShort(nVoceA - numPrez)
                TestoRif = CStr(GrRiepiloghi(1, nVoce).Value)
                If TestoRif = "" Then
                    TestoRif = CStr(GrRiepiloghi(2, nVoce).Value)
                End If
            End If
            If RigoSpeciale(NoEditR.Q, Stringa) Then 'Riga con "³" - Trova Riferimento
                RifQ = FunzioniRif(Stringa, "n", "§")
                CommentoX = ""
                NoRif = "Non valido"
                nVoce = CShort(Val(RifQ) - numPrez)
                ' A reference is valid only if it falls inside 1..NumPrezSub(nSc) and does not
                ' point to the row's own article nVoceA.
                If nVoce > 0 And nVoce <= NumPrezSub(nSc) And Val(RifQ) <> nVoceA Then 'The reference is on this page
                    CommentoX = CStr(GrRiepiloghi(7, nVoce).Value)
                    Comm = CStr(GrRiepiloghi(5, nVoce).Value)
                    NoRif = CStr(GrRiepiloghi(1, nVoce).Value)
                    If NoRif = "" Then
                        NoRif = CStr(GrRiepiloghi(2, nVoce).Value)
                    End If
                End If
                ' NoRif still holding its initial text means that no summary row was found.
                If NoRif = "Non valido" Then 'Riferimento non trovato in Foglio - Copiato su altro modello
                    If Sc > 0 Then Sc = -1 : Exit Sub
                    ' The row is turned into an ordinary row, written back to the grid, and its
                    ' reference fields are blanked for the listing.
                    QuantitàVoce_Annullata(Stringa, nSc, J, "")
                    lstQ(nSc).Item(0, J).Value = Stringa : RifQ = "" : CommentoX = ""
                    NoValido = True
                Else
                    TestoQ = FunzioniRif(Stringa, "q", "§")
                    ' Only absolute values are compared, so -12.5 and 12.5 count as consistent.
                    If Math.Abs(Val(TestoQ)) <> Math.Abs(Val(CommentoX)) Then
                        TestoQ = "Valori non coerenti"
                        ErroreQ = True
                        If Sc > 0 Then Sc = -1 : Exit Sub
                    End If
                    If Sc = 0 Then Call StringaRiferimenti(Stringa, nVoceA, CShort(Val(RifQ))) 'Correzione posizione Qantità se fuori sequenza
                End If
                ' A reference from another sub-sheet shows that sheet after the number, e.g. "15 /
                ' 3".
                If Val(FunzioniRif(Stringa, "c", "§")) <> SubCor Then RifQ &= " / " & FunzioniRif(Stringa, "c", "§")
                frmListaRiferimenti.FGrid1.Rows.Add(New Object() {TestoRif, Format(nVoceA, ""), Format(J, ""), TestoQ, NoRif, RifQ, "", Comm, CommentoX})
            End If
        Next
        If Sc > 0 Then Exit Sub ' Solo preliminare
        ' The sheet is redrawn once, after all invalid references have been converted.
        If NoValido Then
            Dim msg As String = "Sono stati rilevati Riferimenti non validi che sono diventati, ora, normali righi di computo, e, quindi, editabili."
            msg &= vbCrLf & "Le quantità non sono state toccate ed il commento, per evidenziare l'operazione, è stato sostituito con la scritta ""Ex voce n.""."
            MsgBox(msg)
            Call ScriveFoglio(0)
        End If
        ' The update button is enabled only when an inconsistency was found and editing is
        ' allowed.
        If SoloLettura Or NoModifiche Then Flag = False
        frmListaRiferimenti.btnAggiornaRif.Enabled = ErroreQ And Flag
        If frmListaRiferimenti.FGrid1.RowCount > 0 Then
            frmListaRiferimenti.ShowDialog()
        Else
            MsgBox("Questo Capitolo non contiene Articoli con quantità che fanno riferimento ad altri Articoli" & vbCrLf & _
                 "Per inserire Quantità di Riferimento utilizzare il pulsante ""Q"" nella barra verticale a sinistra del Foglio di Lavoro.")
        End If
    End Sub
    ''' <summary>
    ''' Handles navigation keys for the cell editor. Passing Nothing only calls OpzioniSemiSomma.
    ''' Tab and Enter are mapped onto Left/Right, and Right is mapped onto Down at the last column.
    ''' After the move it scrolls when the editor has left the visible area.
    ''' </summary>
    Private Sub GestioneControl(ByVal e As KeyEventArgs)
        Dim SubRig As String, Spos As Short = 0, Riga As String = ""
        If e Is Nothing Then OpzioniSemiSomma("") : Exit Sub
        Application.DoEvents()
        Dim CWEvent As Short = CShort(e.KeyCode), nSpos As Short
        Dim PrecRigo As Short = PrimoRigo
        ' Left/Right arrows are left to the editor; only Tab produces horizontal moves here.
        If CWEvent = Keys.Left Or CWEvent = Keys.Right Then Exit Sub
        If CWEvent = Keys.Tab Then
            If e.Shift Then
                CWEvent = Keys.Left
            Else
                CWEvent = Keys.Right
            End If
        End If
        If CWEvent = Keys.Enter Then CWEvent = Keys.Right
        If CWEvent = Keys.Right Then
            ' And binds tighter than Or, so this means column 4, or column 2 on an ACorpo row.
            If ColonnaCorrente = 4 Or ColonnaCorrente = 2 And RigoSpeciale(NoEditR.ACorpo, CStr(lstQ(SubCor).Item(0, RigoCorrente).Value)) Then CWEvent = Keys.Down
        End If
        Select Case CWEvent
            Case Keys.End, Keys.Home
                Exit Sub
            Case Keys.PageUp, Keys.PageDown
                Call txtWord_KeyDown(Nothing, e)
            Case Keys.Left
                nSpos = ColonnaCorrente
                ' The loop body always leaves on its first pass. From column 3 or higher it clicks
                ' into the previous column, and column 2 falls back to the click after the loop
                ' when LunghezzaCommento zeroes CWEvent or the row is ACorpo.
                For Spos = nSpos To 2 Step -1
                    SubRig = CStr(GrSub(Spos, CShort(CurrentRow + PrimoRigo)).Value)
                    If SubRig Is Nothing Then SubRig = ""
                    If Spos = 2 Then
                        Dim O As String = "", TTT As String = ""
                        Dim O1 As Short = 0, O2 As Short = 0
                        LunghezzaCommento(2, CShort(VLinea(1) - 1), O, TTT, O1, O2, CWEvent)
                        If CWEvent = 0 Then Exit For
                        If RigoSpeciale(NoEditR.ACorpo, CStr(GrSub(0, CShort(CurrentRow + PrimoRigo)).Value)) Then Exit For
                    End If
                    ' The click is one pixel left of boundary VLinea(Spos-1), at the current
                    ' visible row height.
                    Call ClicSuRigo(CShort(VLinea(Spos - 1) - 1), CShort(CurrentRow * hCar), -1, Nothing)
                    Exit Sub
                Next
                Call ClicSuRigo(CShort(VLinea(0) + 1), CShort(CurrentRow * hCar), -1, Nothing)
                Exit Sub
            Case Keys.Right
                SubRig = CStr(GrSub(0, CShort(CurrentRow + PrimoRigo)).Value)
                If RigoSpeciale(NoEditR.ACorpo, SubRig) Then ColonnaCorrente = 1
                ' Only the first pass runs: it clicks one pixel right of boundary VLinea(Spos).
                ' The code after the loop runs only when ColonnaCorrente exceeds 3.
                For Spos = ColonnaCorrente To 3
                    SubRig = CStr(GrSub(Spos + 2, CShort(CurrentRow + PrimoRigo)).Value)
                    Call ClicSuRigo(CShort(VLinea(Spos) + 1), CShort(CurrentRow * hCar), -1, Nothing)
                    Exit Sub
                Next
                ' On the last row, a new row is appended only if one of columns 2 to 5 holds
                ' something, so blank rows do not pile up.
                If RigoCorrente = lstQ(SubCor).RowCount - 1 Then 'Righi insufficienti, aggiunge altri righi
                    For I As Short = 2 To 5
                        If lstQ(SubCor)(I, RigoCorrente).Value <> "" Then
                            lstQ(SubCor).Rows.Add(New Object() {"+", ChrW(15)}) 'Aggiunge una linea a fondo Voce nei righi di Quantità (Escluso Totale)
                            ResizeEvent()
                            Exit For
                        End If
                    Next
                End If
                SoloQuantità2(0)
                iTime = 0 : ColonnaCorrente = 0
                Call txtWord_KeyDown(Nothing, e) 'sposta il focus sulla prima colonne corpo misure
            Case Keys.Up, Keys.Down
                ' The move is blocked at row 1 going up and at the scrollbar maximum going down.
                If CWEvent = Keys.Up And CShort(CurrentRow + PrimoRigo) = 1 Then Exit Sub
                If CWEvent = Keys.Down And CShort(CurrentRow + PrimoRigo) >= VScrollBar1.Maximum Then Exit Sub
                Dim Inc As Short = 1 : If CWEvent = Keys.Up Then Inc = -1
                Dim hScr As Short = CShort(VScrollBar1.Maximum) : If CWEvent = Keys.Up Then hScr = 1
                Dim PrzPrec As Short = Prz
                ' The scan looks for the next row that can be edited, skipping header, R and
                ' ACorpo rows (ACorpo is allowed in column 2), rows with an empty column 1 and, in
                ' column 1, rows rejected by LunghezzaCommento.
                For I As Short = CShort(RigoCorrente + Inc) To hScr Step Inc
                    If I = GrSub.RowCount Then Exit Sub 'Cursor Arrived at the end of Foglio Word
                    Riga = CStr(GrSub(0, I).Value)
                    If RigoSpeciale(NoEditR.C, Riga) Then Continue For
                    If RigoSpeciale(NoEditR.ACorpo, Riga) And ColonnaCorrente <> 2 Then Continue For
                    If RigoSpeciale(NoEditR.R, Riga) Then Continue For
                    Riga = CStr(GrSub(1, I).Value)
                    If Riga Is Nothing OrElse Riga = "" Then Continue For
                    If ColonnaCorrente = 1 Then
                        Dim cks As Short = 1
                        Call LunghezzaCommento(I, CShort(VLinea(1) - 1), "", "", 0, 0, cks)
                        If cks = 0 Then Continue For
                    End If
                    If ColonnaCorrente = 4 Then 'Data Field
                        ColonnaCorrente = 0
                    End If
                    'Trovata la prima Riga utile 
                    Call ClicSuRigo(CShort(VLinea(ColonnaCorrente) - 1), CShort((I - PrimoRigo) * hCar), PrzPrec, Nothing)
                    ' PrecRigo now holds how far ClicSuRigo scrolled PrimoRigo; the bottom-edge
                    ' adjustment below subtracts it.
                    PrecRigo = CShort(PrimoRigo - PrecRigo)
                    Exit For
                Next
                If PrzPrec <> Prz Then SelezionaRigoCorrente(False) 'Necessario quando entro nella prima riga dopo uno scorrimento, perchè la griglia ha perso il focus.
        End Select
        ' When the editor is above the top or within one row of the bottom, the view scrolls.
        ' Going up makes the current row the first visible row. Going down places it on the last
        ' visible line, e.g. PrimoRigo 10, CurrentRow 20, LargeChange 20, PrecRigo 0 gives
        ' PrimoRigo 11, CurrentRow 19, and row 30 stays in view.
        If FEdit.Top >= picForm.Height - hCar Or FEdit.Top < 0 Then
            If FEdit.Top < 0 Then
                PrimoRigo = CShort(PrimoRigo + CurrentRow)
                CurrentRow = 0
            Else
                PrimoRigo = CShort(CShort(PrimoRigo + CurrentRow) - VScrollBar1.LargeChange + 1 - PrecRigo)
                CurrentRow = CShort(VScrollBar1.LargeChange - 1)
            End If
            If PrimoRigo < 1 Then PrimoRigo = 1
            Call ScriveFoglio(0)
            If FEdit.Top < 0 Then CurrentRow = 0
            FEdit.Top = CShort(CurrentRow * hCar) + 1
            VScrollBar1.Value = PrimoRigo
        End If
        ' Early exits (End, Home, bounds, arrows) leave the key unhandled.
        e.Handled = True
    End Sub
    ''' <summary>
    ''' rMax is set to 50. The function counts non-header rows whose eighth tab field is nonzero,
    ''' across sub-sheets 1..SubNum. At the 50th such row it returns "sheet/row", e.g. "3/12"; with
    ''' fewer than 50 it returns "". K counts every row, skipped ones included, so it matches J.
    ''' </summary>
    Private Function RighiPerDemo(ByRef rMax As Short) As String
        rMax = 50
        Dim I As Short, K As Short
        Dim rT As Short = 0
        For I = 1 To SubNum
            K = 0
            For J As Short = 1 To CShort(lstQ(I).Rows.Count - 1)
                K += 1
                Dim Stringa As String = CStr(lstQ(I).Item(0, J).Value)
                If RigoSpeciale(NoEditR.C, Stringa) Then Continue For
                Call LeggeRigoGriglia(Stringa, lstQ(I), J, 0, 0)
                Dim pt() As String = Stringa.Split(vbTab)
                If Val(pt(7)) = 0 Then Continue For
                rT += 1
                If rT = rMax Then Return I.ToString & "/" & K.ToString
            Next
        Next
        Return ""
    End Function
    ''' <summary>
    ''' Copies the current block into GrBloccoArticoli and hands it to BloccoCWD. Article header
    ''' rows are replaced by their GrRiepiloghi summary row, tagged with Cliente in column 13.
    ''' </summary>
    Private Sub CreaBlocco()
        Dim Arr2 As Short = CShort(InizBl - 1), Arr3 As Short = FineBl, Inc As Short = -1
        Dim FCwb As Short = CShort(FreeFile())
        ' When Comp is positive, the loop bounds come from Comp instead of InizBl..FineBl.
        If Val(Comp) > 0 Then Arr2 = 1 : Arr3 = CShort(Val(Comp))
        GrBloccoArticoli.RowCount = 0 'Clear
        Call ListaDiControllo()
        If lstQ(0).RowCount = 0 Then Exit Sub
        ' Arr2 is incremented before use, so lstQ(0) is read from index 0. Inc tracks the index of
        ' the row just added to GrBloccoArticoli.
        While Arr2 < Arr3
            Inc += 1
            Arr2 += 1
            Dim Testo As String = ""
            Call LeggeRigoGriglia(Testo, lstQ(0), CShort(Arr2 - InizBl), 0, 0)
            If InStr(Testo, "œ") = chrPos(4) Then
                Dim nVoceA As Short = CShort(Val(Testo.Substring(0, 5)) - numPrez)
                Dim Riga As String = ""
                Call LeggeRigoGriglia(Riga, GrRiepiloghi, nVoceA, 0, 0)
                GrBloccoArticoli.Rows.Add(Riga.Split(vbTab))
                GrBloccoArticoli.Item(13, Inc).Value = Cliente
            Else
                ' The leading tab shifts each field one column right, leaving the first column
                ' empty.
                Testo = vbTab & Testo
                GrBloccoArticoli.Rows.Add(Testo.Split(vbTab))
            End If
        End While
        ' lstQ(0) is scratch space and is emptied once it has been copied.
        lstQ(0).RowCount = 0
        Call BloccoCWD(0)
    End Sub
    ''' <summary>
    ''' Rebuilds lstQ(0) from rows InizBl..FineBl of SubCor and marks reference rows. It first finds
    ''' the first and last article numbers in the block by scanning forward and then backward for
    ''' header rows. When NoRif is set it returns without clearing or filling lstQ(0).
    ''' </summary>
    Private Sub ListaDiControllo()
        Dim Prima As Short = 0, Ultima As Short = 0
        If NoRif Then Exit Sub
        lstQ(0).RowCount = 0
        For I As Short = InizBl To FineBl
            Dim TestoT As String = CStr(lstQ(SubCor).Item(0, I).Value)
            If InStr(TestoT, "œ") = chrPos(4) Then Prima = CShort(Val(TestoT.Substring(0, 5))) : Exit For
        Next
        For I As Short = FineBl To InizBl Step -1
            Dim TestoT As String = CStr(lstQ(SubCor).Item(0, I).Value)
            If InStr(TestoT, "œ") = chrPos(4) Then Ultima = CShort(Val(TestoT.Substring(0, 5))) : Exit For
        Next
        For I As Short = InizBl To FineBl
            Dim TestoT As String = CStr(lstQ(SubCor).Item(0, I).Value), riferimento As String = ""
            ' For a reference row, "q" marks a reference to another sub-sheet. "s" marks a
            ' same-sheet reference to an article inside the block, e.g. a block spanning articles
            ' 12..15 marks a reference to 14 but not one to 20.
            If InStr(TestoT, "œ") = chrPos(0) Then
                If Val(FunzioniRif(TestoT, "c", "§")) <> SubCor Then
                    riferimento = "q"
                Else
                    Dim nVoce As Short = CShort(Val(FunzioniRif(TestoT, "n", "§")))
                    If nVoce >= Prima And nVoce <= Ultima Then riferimento = "s"
                End If
            End If
            ' TestoT is replaced by the full tab-joined row, so the marker overwrites that row's
            ' first character.
            Call LeggeRigoGriglia(TestoT, lstQ(SubCor), I, 0, 0)
            If riferimento <> "" Then Mid(TestoT, 1, 1) = riferimento
            lstQ(0).Rows.Add(TestoT.Split(vbTab))
        Next
    End Sub

    ''' <summary>
    ''' NoAdd stays raised while the restored text and cursor are written back, then both menu items
    ''' follow the stack state.
    ''' </summary>
    Private Sub AnnullaToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AnnullaToolStripMenuItem.Click
        NoAdd = True
        URC.Undo()
        TxtWord.Text = URC.CurrentItem
        TxtWord.SelectionStart = URC.CurrentCur
        AnnullaToolStripMenuItem.Enabled = URC.CanUndo()
        RipristinaToolStripMenuItem.Enabled = URC.CanRedo()
        NoAdd = False
    End Sub
    Private Sub RipristinaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RipristinaToolStripMenuItem.Click
        NoAdd = True
        URC.Redo()
        TxtWord.Text = URC.CurrentItem
        TxtWord.SelectionStart = URC.CurrentCur
        AnnullaToolStripMenuItem.Enabled = URC.CanUndo()
        RipristinaToolStripMenuItem.Enabled = URC.CanRedo()
        NoAdd = False
    End Sub

    ''' <summary>
    ''' After a cut the selection is empty, so Cut and Delete are disabled and Paste is enabled.
    ''' </summary>
    Private Sub TagliaToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TagliaToolStripMenuItem.Click
        TxtWord.Cut()
        AnnullaToolStripMenuItem.Enabled = True
        IncollaToolStripMenuItem.Enabled = True
        TagliaToolStripMenuItem.Enabled = False
        EliminaToolStripMenuItem.Enabled = False
    End Sub

    Private Sub CopiaToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopiaToolStripMenuItem.Click
        TxtWord.Copy()
        IncollaToolStripMenuItem.Enabled = True
    End Sub

    ''' <summary>
    ''' Before pasting, the clipboard text is flattened to one line: trimmed, tabs and CRLFs become
    ''' spaces, and whitespace runs collapse, e.g. "a\t\tb\r\n c" becomes "a b c". It is cut to 2200
    ''' characters and written back to the clipboard. If it is empty after trimming, the clipboard
    ''' is left as it was.
    ''' </summary>
    Private Sub IncollaToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles IncollaToolStripMenuItem.Click
        ' Going through a RichTextBox yields its plain Text.
        Dim Tj As New RichTextBox : Tj.Text = Clipboard.GetText
        Dim Testo As String = Tj.Text.Trim
        Testo = Testo.Replace(vbTab, " ")
        Testo = Testo.Replace(vbCrLf, " ")
        Testo = Regex.Replace(Testo, "\s+", " ")
        Dim NC As Short = 2200
        If Testo.Length > NC Then Testo = Testo.Substring(0, NC)
        If Testo <> "" Then Clipboard.SetText(Testo)
        Tj.Dispose()
        TxtWord.Paste()
        AnnullaToolStripMenuItem.Enabled = True
    End Sub

    Private Sub EliminaToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EliminaToolStripMenuItem.Click
        TxtWord.SelectedText = ""
    End Sub
    Private Sub SelezionaTuttoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelezionaTuttoToolStripMenuItem.Click
        TxtWord.SelectAll()
    End Sub

    Private Sub TxtWord_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWord.SelectionChanged
        If TxtWord.SelectedText <> "" Then
            CopiaToolStripMenuItem.Enabled = True
            TagliaToolStripMenuItem.Enabled = True
            EliminaToolStripMenuItem.Enabled = True
        Else
            CopiaToolStripMenuItem.Enabled = False
            TagliaToolStripMenuItem.Enabled = False
            EliminaToolStripMenuItem.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Does the same as CreaBlocco, except that header rows are detected with
    ''' RigoSpeciale(NoEditR.C).
    ''' </summary>
    Private Sub bt_Copia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Copia.Click
        Dim Arr2 As Short = CShort(InizBl - 1), Arr3 As Short = FineBl, Inc As Short = -1
        Dim FCwb As Short = CShort(FreeFile())
        If Val(Comp) > 0 Then Arr2 = 1 : Arr3 = CShort(Val(Comp))
        GrBloccoArticoli.RowCount = 0 'Clear
        Call ListaDiControllo()
        If lstQ(0).RowCount = 0 Then Exit Sub
        While Arr2 < Arr3
            Inc += 1
            Arr2 += 1
            Dim Testo As String = ""
            Call LeggeRigoGriglia(Testo, lstQ(0), CShort(Arr2 - InizBl), 0, 0)
            If RigoSpeciale(NoEditR.C, Testo) Then
                Dim nVoceA As Short = CShort(Val(Testo.Substring(0, 5)) - numPrez)
                Dim Riga As String = ""
                Call LeggeRigoGriglia(Riga, GrRiepiloghi, nVoceA, 0, 0)
                GrBloccoArticoli.Rows.Add(Riga.Split(vbTab))
                GrBloccoArticoli.Item(13, Inc).Value = Cliente
            Else
                Testo = vbTab & Testo
                GrBloccoArticoli.Rows.Add(Testo.Split(vbTab))
            End If
        End While
        lstQ(0).RowCount = 0
        Call BloccoCWD(0)
    End Sub
    ''' <summary>
    ''' Pastes the stored block at RigoCorrente. Loose rows from GrBloccoRighi go in first, then
    ''' whole articles from GrBloccoArticoli, and the pasted range InizBl..FineBl is left selected.
    ''' ControlloIncolla can cancel the paste by setting Spos to -1.
    ''' </summary>
    Private Sub bt_Incolla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Incolla.Click
        Dim Spos As Short = 0, TotalImp As Double = 0
        Dim TotalQta As Single = 0, AD As Boolean, Origine As String
        Call LeggeBloccoCwd(AD)
        Dim Conta As Short = CShort(GrBloccoRighi.RowCount)
        If Conta = 0 And GrBloccoArticoli.RowCount = 0 Then Exit Sub
        Call ControlloIncolla(AD, Spos)
        If Spos = -1 Then Exit Sub
        Dim RigoAppoggio As Short = 0, Articolo As Short = 0
        Dim ArrayArticolo() As Short, PosInd As Short = RigoCorrente
        InizBl = PosInd
        Origine = CStr(lstQ(SubCor).Item(0, RigoCorrente).Value)
        If GrBloccoRighi.RowCount > 0 Then 'Crea i righi nella loro sede di destinazione
            Call AggiungiRighi(0, -1) ' Ritorna sul posto originario
            Dim ImpoArt As Double, Str As String = CStr(lstQ(SubCor)(0, RigoCorrente).Value)
            If RigoSpeciale(NoEditR.C, Str) Then Prz -= 1
            ' Rows are inserted from last to first at the same index, so they end up in their
            ' original order; Spos counts them.
            For I As Short = CShort(GrBloccoRighi.RowCount - 1) To 0 Step -1
                Str = ""
                Call LeggeRigoGriglia(Str, GrBloccoRighi, I, 1, 0)
                Spos += 1
                lstQ(SubCor).Rows.Insert(PosInd, Str.Split(vbTab))
                If AD Then
                    Dim Qta As Single = CSng(Val(lstQ(SubCor).Item(7, PosInd).Value))
                    ' A nonzero Single converts to True. Each quantity is turned into an amount by
                    ' ImportoQuantità and added to the running totals.
                    If Qta Then
                        ImpoArt = Qta
                        Call ImportoQuantità(0, ImpoArt, 0)
                        TotalImp += ImpoArt
                        TotalQta += Qta
                    End If
                End If
            Next
            ' With no articles and AD clear, the paste ends after the rows.
            If GrBloccoArticoli.RowCount = 0 And Not AD Then Call AggiungiRighi(1, -1) : GoTo A1
            AD = False
            If TotalQta <> 0 Then
                Call AggiornaTotaleGenerale(TotalQta, TotalImp, 0)
                Call AggiungiRighi(1, -1) : Call AggiornaQuantitàCollegate("")
            End If
        End If
        If GrBloccoArticoli.RowCount = 0 Then GoTo A1
        ' The article insertion point moves past the rows just inserted, and Spos is reset so
        ' FineBl is not counted twice.
        If GrBloccoRighi.RowCount > 0 Then
            RigoCorrente += Spos
            CurrentRow += Spos : Spos = 0
        End If
        Call LeggeBlocco(RigoAppoggio, Articolo)
        ' UltimoArticolo is set one below the first pasted article's number in column 0.
        UltimoArticolo = CShort(Val(GrBloccoArticoli.Item(0, 0).Value) - 1)
        Call QuantitàVoce_Aggiorna(ArrayArticolo, Articolo)
        ReDim nPGr(Articolo)
        Call ImportaBlocco(RigoAppoggio, Articolo)
        PosInd = -1
        Call AggiungiArticolo(Articolo, False, PosInd)
        Call RinumeraArticoli(Articolo, 0)
' Every path ends here to refresh the views and select the pasted range.
A1:
        Call HpicForm()
        FineBl = CShort(CShort(RigoCorrente + Spos) + RigoAppoggio - 1)
        RigoCorrente = InizBl
        ' ListaSel marks only the two ends of the selection with -1.
        ReDim ListaSel(GrSub.RowCount) : ListaSel(InizBl) = -1 : ListaSel(FineBl) = -1
        Call AttivaSelezione(-1, 0)
        TxtWord.Focus()
        Call AggiornaComputo(False, True)
        Call GrigliaArticoli()
        Call ScriveFoglio(0)
        Call AggiornaPrimirighi()
        RigoCorrente = InizBl
        Call SelezionaRigoCorrente(True)
    End Sub
End Class
