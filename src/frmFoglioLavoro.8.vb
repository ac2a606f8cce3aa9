' Routes keyboard and mouse input for the editing textbox TxtWord and the sheet panel picForm into
' row and caret moves on the grid GrSub, where PrimoRigo is the first visible grid row and
' CurrentRow is the panel row being edited. KeyDown handles clipboard keys during a selection,
' blocks clipboard edits on special rows, and moves between rows; KeyUp then finishes Up and Down
' using the iTime and pVeloce values that KeyDown left. KeyPress turns Enter into inserted grid
' rows, and TextChanged rewrites the grid rows under the block so that they match the textbox's
' wrapped lines, resizing pnlBlocco to fit. The picForm mouse handlers place the caret or build a
' row selection in ListaSel from InizBl to FineBl. While dragging outside the panel, they scroll
' one row at a time.
Partial Public Class frmFoglioLavoro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs in order: clipboard keys while selecting, clipboard blocking on special rows,
    ''' Shift+arrow selection, a first Select that filters keys and records the caret position, then
    ''' a second Select that navigates; Down falls through to the shared row-advance code after it.
    ''' </summary>
    Private Sub txtWord_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtWord.KeyDown

        Dim bC As Boolean
        Dim bA As Boolean
        Dim CL As Short
        Dim i As Short
        Dim s As Short
        Dim e1 As Short

        ' No DoEvents here: under Mono it runs the keys typed after this one first, so fast typing landed reversed.
        iTime = -1

        ' While a selection is active, Ctrl+C or Ctrl+Insert copies and Shift+Delete or Ctrl+X
        ' cuts; plain Delete also goes through the cut handler but with bt_Elimina as sender.
        ' Shift+Delete is matched before plain Delete, so it cuts rather than deletes.
        If ModSel Or SelFrecce Then

            'copia 
            If (e.Control And (e.KeyCode = Keys.C)) Or (e.Control And (e.KeyCode = Keys.Insert)) Then
                bt_Copia_Click(bt_Copia, Nothing)
                e.Handled = True
                Exit Sub
            End If
            'taglia
            If (e.Shift And (e.KeyCode = Keys.Delete)) Or (e.Control And (e.KeyCode = Keys.X)) Then
                bt_Taglia_Click(bt_Taglia, Nothing)
                e.Handled = True
                Exit Sub
            End If
            'elimina
            If (e.KeyCode = Keys.Delete) Then
                bt_Taglia_Click(bt_Elimina, Nothing)
                e.Handled = True
                Exit Sub
            End If

        End If

        ' Column 0 of the current grid row holds the row text used to classify special rows.
        Dim testo As String = GrSub(0, RigoCorrente).Value


        ' On rows of any of these five special kinds, paste and cut shortcuts are swallowed, so
        ' the row text cannot change through the clipboard.
        If RigoSpeciale(NoEditR.C, testo) Or RigoSpeciale(NoEditR.R, testo) Or RigoSpeciale(NoEditR.ACorpo, testo) Or RigoSpeciale(NoEditR.M, testo) Or RigoSpeciale(NoEditR.Q, testo) Then

            If bC Or bA Then
                e.Handled = True
                Exit Sub
            End If

            If (e.Control And (e.KeyCode = Keys.V)) Or (e.Shift And (e.KeyCode = Keys.Insert)) Then
                e.Handled = True
                Exit Sub
            End If

            If (e.Shift And (e.KeyCode = Keys.Delete)) Or (e.Control And (e.KeyCode = Keys.X)) Then
                e.Handled = True
                Exit Sub
            End If

            If (e.Shift And (e.KeyCode = Keys.Delete)) Or (e.Control And (e.KeyCode = Keys.X)) Then
                e.Handled = True
                Exit Sub
            End If

        End If

        ' Shift with Up or Down extends the row selection through SelConFrecce instead of moving
        ' the caret.
        If e.Shift Then
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
                e.Handled = True
                Call SelConFrecce(e.KeyCode)
                Exit Sub
            End If

        End If

        i = e.KeyCode

        Select Case i

            ' Enter only keeps focus here; the row insertion for Enter is done in txtWord_KeyPress
            ' on Chr(13).
            Case Keys.Enter
                e.Handled = True
                Me.TxtWord.Focus()
                Exit Sub

            ' Left and Right are left to the textbox; iTime 0 makes txtWord_KeyUp just reset it
            ' and skip row repositioning.
            Case Keys.Left, Keys.Right
                iTime = 0
                Exit Sub

            Case Else

                ' Delete with the caret at or past the end of the trimmed text merges the next
                ' paragraph in. For example, with "abc  " and the caret at 3, UnisceParagrafi
                ' runs; with the caret at 1, the textbox deletes a character.
                If i = Keys.Delete Then
                    If Me.TxtWord.SelectionStart < TxtWord.Text.TrimEnd.Length Then

                    Else
                        e.Handled = True
                        Call UnisceParagrafi(i)
                        Exit Sub

                    End If
                End If

                ' A Tab arriving with no sender comes from code, not from the textbox, and is
                ' treated as Down.
                If sender Is Nothing And i = 9 Then
                    i = Keys.Down
                    iTime = 0
                Else

                    ' e1 is the wrapped line the caret sat on before the key; Up and the advance
                    ' code use it to let the textbox move inside multi-line text.
                    e1 = TxtWord.GetLineFromCharIndex(TxtWord.SelectionStart)
                    ControlloCursore(i)

                    ' When i is 0 after ControlloCursore, the key is dropped entirely.
                    If i = 0 Then
                        iTime = 0
                        e.Handled = True
                        Exit Sub
                    End If


                    If Not (iTime = -100) Then
                        iTime += 1
                    End If
                    ' pVeloce is the caret's column within its wrapped line, for example
                    ' SelectionStart 17 on a line starting at 10 gives 7; txtWord_KeyUp restores
                    ' that column on the new row.
                    If iTime = 0 Then
                        pVeloce = TxtWord.SelectionStart - TxtWord.GetFirstCharIndexOfCurrentLine
                    End If
                End If

        End Select

        Select Case i

            Case Keys.Tab
                ' Mono inserts the Tab after KeyDown, into the emptied box, over the row's text.
                e.Handled = True
                ' i is reused as the absolute row of the block's first line; PosPrimoPrezzo's row
                ' is compared against it.
                i = CurrentRow + PrimoRigo
                CL = PosPrimoPrezzo()

                ' When PosPrimoPrezzo's row lies past the current absolute row, Tab only clicks at
                ' panel row CL-1 and stops.
                If CL > i Then
                    ClicSuRigo(CShort(VLinea(0) + 1), CShort((CL - 1) * hCar), -1, Nothing)
                    Exit Sub
                End If

                ' CL is the block's last panel row: with CurrentRow 3 and a two-line block, it is
                ' 2 + 3 - 1 = 4. That row's text decides where Tab goes.
                CL = CShort(pnlBlocco.Height / hCar + CurrentRow - 1)
                testo = GrSub(0, CL + PrimoRigo).Value
                s = InStr(testo, Sgn)
                ' For an R row on the last visible row, Exit Select continues into the row-advance
                ' code below.
                If RigoSpeciale(NoEditR.R, testo) And CurrentRow = VScrollBar1.LargeChange - 1 Then
                    Exit Select
                End If

                ' i = -1 now flags "move to the start of the row after the block" instead of
                ' entering a column.
                If RigoSpeciale(NoEditR.R, testo) Or RigoSpeciale(NoEditR.C, testo) Then
                    'se è una riga alla prima colonna riposiziona altrimenti salta al rigo sotto
                    'se alcune righe sono coalleo e altre no salta le colonne dei coalleo
                    i = -1

                End If
                If GrRiepiloghi(6, Prz).Value = "Acorpo" And Not RigoSpeciale(NoEditR.ACorpo, testo) Then
                    i = -1
                End If

                If i = -1 Then

                    ClicSuRigo(CShort(VLinea(0) + 1), CShort((CL + 1) * hCar), -1, Nothing)
                    Exit Sub
                End If

                ' LunghezzaCommento may set s to a column index; when it stays 0, Tab lands in
                ' column VLinea(2) of the block's last row.
                s = 0
                If Not RigoSpeciale(NoEditR.ACorpo, testo) Then

                    Call LunghezzaCommento(CL + PrimoRigo, CShort(VLinea(1) - 1), "", "", 0, 0, s)
                End If

                If s = 0 Then
                    s = 2
                End If

                ClicSuRigo(CShort(VLinea(s) - 1), CShort((CL) * hCar), -1, Nothing)

                If InizBl > 0 Then
                    AttivaSelezione(0, 0)
                End If
                Exit Sub


            ' Ctrl+PageUp jumps to grid row 1, skipping the selection refresh at riga1. A plain
            ' PageUp scrolls one page and clamps: PrimoRigo 5 with LargeChange 20 gives -15, so
            ' PrimoRigo becomes 1 and CurrentRow 0.
            Case Keys.PageUp

                If e.Control Then
                    PrimoRigo = 1
                    CurrentRow = 0
                Else

                    PrimoRigo -= VScrollBar1.LargeChange
                    If PrimoRigo < 1 Then
                        PrimoRigo = 1
                        CurrentRow = 0
                    End If
                End If
                Select Case True
                    Case e.Control
                        GoTo riga2

                    Case Else
                        GoTo riga1

                End Select

            ' Keys.Next is PageDown. Ctrl puts the top at RowCount minus half a page, with the
            ' caret on the last visible row. Otherwise, an overshoot restores the old top and
            ' moves the caret instead: RowCount 30, PrimoRigo 15 and LargeChange 20 give 35 > 29,
            ' so PrimoRigo stays 15 and CurrentRow becomes 15.
            Case Keys.Next
                If e.Control Then
                    PrimoRigo = CShort(GrSub.RowCount - VScrollBar1.LargeChange / 2)
                    CurrentRow = VScrollBar1.LargeChange - 1
                Else
                    CL = PrimoRigo
                    PrimoRigo += VScrollBar1.LargeChange
                    If PrimoRigo > GrSub.RowCount - 1 Then
                        PrimoRigo = CL
                        CurrentRow = CShort((GrSub.RowCount - CL))
                    End If
                End If
                Select Case True
                    Case e.Control
                        GoTo riga1

                    Case Else
                        GoTo riga1

                End Select


            Case 35 'FINE
                Exit Sub


            Case Keys.Left
                Application.DoEvents()
                iTime = 0

                e.Handled = True
                Exit Sub

            Case Keys.Up
                ' Up does nothing on absolute row 1, and leaves multi-line text to the textbox
                ' unless the caret is on the first wrapped line.
                If CurrentRow + PrimoRigo = 1 Then
                    'visualizza lo stesso rigo
                    Exit Sub
                End If
                If e1 > 0 Then
                    'testo multiriga
                    Exit Sub
                End If
                CurrentRow -= 1
                ' Moving above the panel scrolls the view up one row, redraws it and syncs the
                ' scrollbar.
                If CurrentRow = -1 Then
                    PrimoRigo -= 1
                    Call ScriveFoglio(0)
                    CurrentRow = 0
                    VScrollBar1.Value = PrimoRigo

                End If
                ' A fresh press clicks onto the new row, then puts the caret on its last wrapped
                ' line at offset pCursor; during arrow selection, the block end shrinks by one
                ' row.
                If iTime = 0 Or iTime = -100 Then
                    ClicSuRigo(CShort(VLinea(0) + 1), CShort(CurrentRow * hCar), -1, Nothing)
                    i = TxtWord.GetLineFromCharIndex(TxtWord.Text.Length)
                    i = TxtWord.GetFirstCharIndexFromLine(i)
                    TxtWord.SelectionStart = i + pCursor

                    If SelFrecce Then
                        FineBl -= 1
                    End If
                Else
                    Call VisualizzaUnRigo()
                End If
                e.Handled = True

                If InizBl > 0 Then
                    AttivaSelezione(0, 0)
                End If
                Exit Sub

            ' Keys.Down has no body, so it falls through to the row-advance code after the Select.
            Case 40



            ' Other keys are left to the textbox, except in read-only or no-edit mode, where they
            ' are suppressed.
            Case Else
                If SoloLettura Or NoModifiche Then
                    e.Handled = True
                    Exit Sub
                End If
                Exit Sub


        End Select
        ' Advancing stops at the scrollbar maximum, and while the caret is not on the block's last
        ' wrapped line, so the textbox first moves down within its own text.
        If RigoCorrente >= VScrollBar1.Maximum Then
            Exit Sub
        End If
        If e1 < TxtWord.GetLineFromCharIndex(TxtWord.Text.Length) Then
            Exit Sub
        End If

        ' A fresh press moves CurrentRow past the whole block: row 5 with a three-line block gives
        ' 8. If that is beyond the visible rows, the view scrolls one row, and the caret is pinned
        ' to the last visible row.
        If iTime = 0 Or iTime = -100 Then
            CurrentRow = CShort(CurrentRow + pnlBlocco.Height / hCar)
            If CurrentRow >= VScrollBar1.LargeChange Then
                PrimoRigo += 1
                RigoCorrente += 1
                If Not sender Is Nothing Then Call ScriveFoglio(0)
                VScrollBar1.Value = PrimoRigo
                CurrentRow = VScrollBar1.LargeChange - 1
            End If

            ClicSuRigo(CShort(VLinea(0) + 1), CShort(CurrentRow * hCar), -1, Nothing)
            TxtWord.SelectionStart = pCursor
        Else
            ' On the last wrapped line, CurrentRow skips the block's extra lines, and the box is
            ' cleared under NoTextChanged so that txtWord_TextChanged does not write empty text
            ' into the grid.
            Dim alinee As New List(Of String)
            alinee = GetTextBoxLines(TxtWord)
            If alinee.Count > 0 Then

                If TxtWord.GetLineFromCharIndex(TxtWord.SelectionStart) = alinee.Count - 1 Then
                    CurrentRow += alinee.Count - 1
                    NoTextChanged = True
                    TxtWord.Text = ""
                    NoTextChanged = False

                End If

            End If

            If CurrentRow < VScrollBar1.LargeChange - 1 Then

                CurrentRow += 1
                RigoCorrente += 1
            Else

                ' At the bottom of the view, scrolling stops once the page reaches the end of
                ' lstQ(SubCor).
                If PrimoRigo + VScrollBar1.LargeChange >= lstQ(SubCor).RowCount Then Exit Sub
                If PrimoRigo = lstQ(SubCor).RowCount - 1 Then Exit Sub
                PrimoRigo += 1
                Call ScriveFoglio(0)
                VScrollBar1.Value = PrimoRigo
                CurrentRow = VScrollBar1.LargeChange - 1
            End If
            Call VisualizzaUnRigo()

        End If

        If Not e Is Nothing Then

            e.Handled = True
        End If

        If InizBl > 0 Then
            AttivaSelezione(0, 0)
        End If

        Exit Sub
' PageUp and PageDown finish here; riga1 re-applies the selection highlight, and riga2 clicks with
' x = -1 on the caret row, syncs the scrollbar and redraws.
riga1:
        If InizBl > 0 Then
            AttivaSelezione(0, 0)
        End If

riga2:
        e.Handled = True

        Call ClicSuRigo(-1, CShort(CurrentRow * hCar), -1, Nothing)
        VScrollBar1.Value = PrimoRigo
        Call ScriveFoglio(0)

    End Sub

    ''' <summary>
    ''' Accepts characters only when editing is allowed and CurrentRow is a visible panel row (0 to
    ''' LargeChange-1). A call with no sender skips straight to inserting a row at riga1.
    ''' </summary>
    Private Sub txtWord_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtWord.KeyPress

        Dim testo As String
        Dim s As Short
        Dim valore = ""

        If SoloLettura Or NoModifiche Then
            e.Handled = True
            Exit Sub
        End If

        If CurrentRow < 0 Then
            e.Handled = True
            Exit Sub
        End If
        If Not CurrentRow < VScrollBar1.LargeChange Then
            e.Handled = True
            Exit Sub
        End If

        ' No DoEvents here either (see txtWord_KeyDown).

        testo = GrSub(0, RigoCorrente).Value
        s = CShort(TxtWord.SelectionStart)

        Dim posLinee As Short = 0
        Dim posFine As Short = 0
        Dim posCurr As Short = 0

        If sender Is Nothing Then
            GoTo riga1
        End If

        ' Rows containing Sgn accept only Enter; Tab and any key typed while FineBl > 0 are
        ' dropped.
        If testo.Contains(Sgn) And e.KeyChar <> Chr(13) Then
            e.Handled = True
            Exit Sub
        End If

        If FineBl > 0 Or e.KeyChar = ChrW(Keys.Tab) Then
            e.Handled = True
            Exit Sub
        End If

        ' Backspace at caret 0 merges the paragraph into the previous one through UnisceParagrafi.
        If e.KeyChar = Chr(8) Then
            If s = 0 Then
                e.Handled = True
                Call UnisceParagrafi(8)
                Exit Sub
            End If
        End If

        ' Non-Enter characters go to riga4, where the textbox inserts them and an emptied box
        ' makes AggiungiUltimoRigo run.
        If e.KeyChar <> Chr(13) Then
            GoTo riga4
        End If
        e.Handled = True
        ' Enter on an M row inserts a row through riga2 with posLinee, posFine and posCurr all 0.
        ' On R or ACorpo rows, Enter only moves down one row.
        If RigoSpeciale(NoEditR.M, testo) Then
            GoTo riga2
        End If

        If RigoSpeciale(NoEditR.R, testo) Or RigoSpeciale(NoEditR.ACorpo, testo) Then
            CurrentRow += 1
            Call ClicSuRigo(CShort(VLinea(0) + 1), CShort(CurrentRow * hCar), -1, Nothing)
            Call VisualizzaPannelli()

            Exit Sub
        End If


        valore = TxtWord.Text
        posCurr = CShort(TxtWord.SelectionStart)

        ' Enter on a C row inserts an empty row through riga1; other rows split according to the
        ' caret position.
        If RigoSpeciale(NoEditR.C, testo) Then
            valore = ""
        Else

            If valore.Trim = "" Then
                TxtWord.Text = valore.Trim
                TxtWord.SelectionStart = 0
                s = 0

            End If

            ' Only whitespace before the caret counts as the caret being at 0: the leading blanks
            ' are stripped, and Enter inserts a row at the current position through riga2.
            If (valore.Substring(0, s).Trim = "") Then

                TxtWord.Text = valore.TrimStart
                TxtWord.SelectionStart = 0
                s = 0

            End If

            If s = 0 Then
                posFine = 1
                GoTo riga2

            End If

            posCurr = -1

            ' Enter at or after the end of the trimmed text inserts the new row after the whole
            ' block (posLinee is the block's line count), and the caret moves there.
            If s >= TxtWord.Text.TrimEnd.Length Then
                posLinee = CShort(Me.pnlBlocco.Height / hCar)
                posFine = posLinee
                GoTo riga2
            End If

            ' For a split in the middle, the panel is hidden and detached and SospendeVistaBlocco
            ' is set, so txtWord_TextChanged skips redraws while the text is reassigned. The text
            ' before the caret is kept in valore, and the trimmed text after it stays in the box.
            pnlBlocco.Visible = False
            SospendeVistaBlocco = True
            Me.picForm.Controls.Remove(Me.pnlBlocco)
            valore = TxtWord.Text
            posCurr = CShort(TxtWord.SelectionStart)
            valore = TxtWord.Text.Substring(0, posCurr)
            TxtWord.Text = TxtWord.Text.Substring(posCurr).TrimStart

        End If

riga1:
        AggiungiRighi(0, -1)


        ' The new row is inserted at RigoCorrente, above the row now holding the tail, and then
        ' receives valore. Setting SelectionStart to 32767 puts the caret at the end of that text.
        GrSub.Rows.Insert(RigoCorrente, "", ChrW(15))

        ClicSuRigo(CShort(VLinea(0) + 1), CShort(CurrentRow * hCar), -1, Nothing)


        AggiungiRighi(1, -1)

        pnlBlocco.Visible = True
        SospendeVistaBlocco = False
        TxtWord.Text = valore.TrimEnd
        TxtWord.SelectionStart = 32767
        TxtWord.Focus()

        Me.picForm.Controls.Add(Me.pnlBlocco)
        Call ScriveFoglio(0)
riga4:
        If TxtWord.Text = "" Then
            AggiungiUltimoRigo(False)
        End If

        Exit Sub
' In riga2, when posCurr is non-zero, columns 2 to 7 of row s-1 are moved into the new row s and
' cleared on s-1.
riga2:
        'riga con column
        AggiungiRighi(0, -1)
        s = CShort(RigoCorrente + posLinee)
        GrSub.Rows.Insert(s, "", ChrW(15))
        If posCurr Then
            posCurr = 2
            Do While posCurr <= 7
                GrSub(posCurr, s).Value = GrSub(posCurr, s - 1).Value
                GrSub(posCurr, s - 1).Value = ""
                posCurr += 1
            Loop
        End If

        AggiungiRighi(1, -1)

        Call HpicForm()

        Call ScriveFoglio(0)

        ' After Enter at the start, the caret goes down one row only if the next grid row's text
        ' is empty.
        If posFine = 1 And GrSub(0, RigoCorrente + 1).Value <> "" Then
            posFine = 0
        End If
        Call ClicSuRigo(CShort(VLinea(0) + 1), CShort((CurrentRow + posFine) * hCar), -1, Nothing)
        If CurrentRow >= VScrollBar1.LargeChange Then
            Call VisualizzaPannelli()
        End If
    End Sub

    ''' <summary>
    ''' Copy, Cut and Delete in FEdit's menu are enabled only while the textbox has selected text.
    ''' </summary>
    Private Sub TxtWord_MouseUp(sender As Object, e As MouseEventArgs) Handles TxtWord.MouseUp

        Dim abilita As Boolean
        abilita = Not TxtWord.SelectedText = ""
        FEdit.CopiaToolStripMenuItem.Enabled = abilita
        FEdit.TagliaToolStripMenuItem.Enabled = abilita
        FEdit.EliminaToolStripMenuItem.Enabled = abilita
    End Sub

    Private Sub txtWord_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtWord.KeyUp

        Dim i As Short
        Dim newLine As Short


        ' During arrow selection, releasing the key finishes the selection through
        ' picForm_MouseUp.
        If SelFrecce Then
            Call picForm_MouseUp(TxtWord, Nothing)
            Exit Sub
        End If


        ' Setting -100 when Label1 was showing stops the early exit just below, so the arrow key
        ' still repositions the caret.
        If Label1.Visible Then
            iTime = -100
        End If
        Label1.Visible = False
        pnlBlocco.Left = CInt(VLinea(0) + 1)
        If iTime = 0 Then
            iTime = -1
            Exit Sub
        End If


        i = e.KeyCode
        iTime = -1
        If Not (i = Keys.Up Or i = Keys.Down) Then Exit Sub

        newLine = -1

        ' If the panel has not moved, the caret only changed wrapped line, so CurrentRow advances
        ' by that line index. The caret offset is kept and restored after ClicSuRigo.
        If CurrentRow * hCar = pnlBlocco.Top Then
            CurrentRow = CShort(CurrentRow + TxtWord.GetLineFromCharIndex(TxtWord.SelectionStart))
            newLine = CShort(TxtWord.SelectionStart)

        End If
        ' tastoSU is set to CurrentRow + 1 only for the duration of this ClicSuRigo call.
        tastoSU = (CurrentRow + 1)
        Call ClicSuRigo(CShort(VLinea(0) + 1), CShort(CurrentRow * hCar), -1, Nothing)
        tastoSU = -1
        If newLine >= 0 Then
            TxtWord.SelectionStart = newLine
        Else
            ' Otherwise, the caret goes to column pVeloce of the new row's first line; that
            ' becomes pCursor, and pVeloce is cleared.
            TxtWord.SelectionStart = TxtWord.GetFirstCharIndexOfCurrentLine + pVeloce

            pCursor = CShort(TxtWord.SelectionStart)
            pVeloce = 0

        End If

    End Sub

    Private Sub txtWord_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TxtWord.MouseDown

        Dim l As Short = CShort(TxtWord.GetLineFromCharIndex(TxtWord.SelectionStart))
        oldLine = l

    End Sub

    Private Sub txtWord_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TxtWord.MouseWheel

        ' e.Delta divided by WHEEL_DELTA gives wheel notches, rounded to the nearest whole number
        ' by CShort.
        ScrollFoglio(CShort(e.Delta / WHEEL_DELTA))


    End Sub

    ''' <summary>
    ''' Writes each wrapped line of the textbox into consecutive grid rows starting at CurrentRow +
    ''' PrimoRigo. NoTextChanged skips everything, while NoAdd skips only the undo and redo
    ''' recording.
    ''' </summary>
    Private Sub txtWord_TextChanged(sender As Object, e As System.EventArgs) Handles TxtWord.TextChanged

        Dim testo As String
        Dim h As Short
        Dim s As Short
        Dim alinee As List(Of String)
        Dim NLinee As Short
        Dim i As Short
        Dim n2 As Short
        Dim r1 As Short
        Dim Fine As Short
        Dim oldRiga As Short

        If NoTextChanged Then
            Exit Sub
        End If
        If Not (NoAdd) Then
            URC.AddItem(TxtWord.Text, TxtWord.SelectionStart)
            AnnullaToolStripMenuItem.Enabled = URC.CanUndo
            RipristinaToolStripMenuItem.Enabled = URC.CanRedo
        End If

        testo = TxtWord.Text
        ' h is the block's old line count, read from the panel height before it is resized. For
        ' any hCar above 2, CShort rounds (n*hCar - 1)/hCar back to n.
        h = CShort(pnlBlocco.Height / hCar)
        s = CShort(TxtWord.SelectionStart)

        alinee = New List(Of String)
        NLinee = 0
        alinee = GetTextBoxLines(TxtWord)
        If alinee.Count = 0 Then
            alinee.Add("")
        End If
        NLinee = CShort(alinee.Count)
        pnlBlocco.Height = NLinee * hCar - 1
        oldRiga = CShort(CurrentRow + PrimoRigo)
        ' n2 is the change in line count, and rows are inserted or removed at the block's start by
        ' that amount. For example, a two-line block that now wraps to three lines gets one
        ' inserted row, then all three rows are overwritten.
        n2 = CShort(alinee.Count - h)

        If Not n2 = 0 Then
            TxtWord.SelectionStart = 0
            TxtWord.SelectionStart = s

            For i = 1 To Math.Abs(n2)
                If n2 < 0 Then
                    Me.GrSub.Rows.RemoveAt(oldRiga)
                Else
                    GrSub.Rows.Insert(oldRiga, "")
                End If
            Next
        End If

        For r1 = 0 To alinee.Count - 1
            GrSub(0, oldRiga).Value = alinee(r1).TrimEnd
            oldRiga += 1
        Next
        ' The block's last row is the one that carries the parts text.
        oldRiga = CShort(CurrentRow + PrimoRigo + alinee.Count - 1)
        Fine = 0
        ' When LunghezzaCommento reports Fine = -1, a row holding the full text is inserted at the
        ' block's last row, the row after it is cleared, and the label shows "PS".
        Call LunghezzaCommento((oldRiga), -1, "", "", 0, 0, Fine)
        If Fine = -1 Then
            GrSub.Rows.Insert(oldRiga, testo, ChrW(15))
            GrSub(0, oldRiga + 1).Value = ""
            n2 = 1
            lbPartiSimili.AutoSize = True
            lbPartiSimili.Text = ""
            lbPartiSimili.Text = "PS"

        End If

        testo = lbPartiSimili.Text
        ' A label that holds text but has width 0 is given its text again with AutoSize on, so it
        ' gets a width before it is placed in the panel's bottom-right corner.
        If testo <> "" And lbPartiSimili.Width = 0 Then
            lbPartiSimili.AutoSize = True
            lbPartiSimili.Text = ""
            lbPartiSimili.Text = testo
        End If

        If Not n2 = 0 Then AggiungiRighi(n2, 0)
        ' During a split in txtWord_KeyPress, redraws wait here until the panel is added back.
        If SospendeVistaBlocco Then Exit Sub
        Call ScriveFoglio(0)
        Call VisualizzaPannelli()

        lbPartiSimili.Location = New Point(pnlBlocco.ClientSize.Width - lbPartiSimili.Width + 2, pnlBlocco.ClientSize.Height - hCar + 1)

        ' ComandoSalva marks the sheet as changed.
        ComandoSalva = True

    End Sub

    Private Sub picForm_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles picForm.MouseDoubleClick
        ' Double-clicks are ignored in selection mode.
        If ModSel Then Exit Sub
        Call picBlocco_DoubleClick(Nothing, Nothing)

    End Sub

    Private Sub PicForm_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles picForm.MouseDown
        Dim X As Short
        Dim Y As Short
        Dim Riga As Short

        If Not e.Button = Windows.Forms.MouseButtons.Left Then Exit Sub

        X = CShort(e.X)
        Y = CShort(e.Y)
        ' The clicked grid row is the pixel row plus the first visible row: Y 45, hCar 15 and
        ' PrimoRigo 10 give row 13. Clicks below the last row are ignored.
        Riga = CShort(Int(Y / hCar) + PrimoRigo)

        If Riga > GrSub.RowCount - 1 Then Exit Sub

        ' A click in the left margin, or a call with no sender, starts selection mode, which is
        ' refused when lstQ(SubCor) has only two rows.
        If (sender Is Nothing Or X < VLinea(0)) And Not ModSel And Not SelFrecce Then

            If lstQ(SubCor).Rows.Count = 2 Then
                MsgBox("La selezione non è consentita se è presente un solo rigo")
                Exit Sub
            End If
            AttivaSelezione(-1, 0)
        End If

        If ModSel Or SelFrecce Then

            ' In selection mode, clicks right of VLinea(4) are ignored, and a click in the text
            ' columns ends the selection and places the caret.
            If X > VLinea(4) Then Exit Sub

            SelFrecce = False
            ModSel = True
            pnlBlocco.Left = CInt(VLinea(0) + 1)
            If X > VLinea(0) And X < VLinea(4) Then

                AttivaSelezione(0, -1)
                ClicSuRigo(X, Y, -1, e)

            Else
                SelFrecce = False
                ClicSuRigo(X, Y, -1, e)
                ' A margin click starts a new block. ListaSel gets indices 0 to RowCount, the
                ' block starts and ends at the clicked row, and ClicSel = -1 lets
                ' picForm_MouseMove extend it by dragging.
                ReDim ListaSel(GrSub.RowCount)

                InizBl = Riga
                FineBl = InizBl
                ClicSel = -1
                ListaSel(InizBl) = -1
                FEdit.Visible = False

                ScriveFoglio(0)

                Exit Sub


            End If


        Else

            If X > -1 Then

                ' Outside selection mode, clicks past VLinea(5) are ignored unless lbLunghezza is
                ' shown. When it is shown, clicks past VLinea(4) go to the column just after
                ' VLinea(3).
                If Not lbLunghezza.Visible And X > VLinea(5) Then Exit Sub

                If X < VLinea(0) Then Exit Sub

                If lbLunghezza.Visible And X > VLinea(4) Then X = CShort(VLinea(3) + 1)

            End If
            ClicSuRigo(X, Y, -1, e)

        End If


    End Sub

    Private Sub picForm_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles picForm.MouseMove

        Dim X As Short
        Dim Y As Short
        Dim Riga As Short
        Dim Old_FineBl As Short
        Dim Altezza As Short

        X = CShort(e.X)
        Y = CShort(Int(e.Y / hCar))
        Riga = CShort(Y + PrimoRigo)

        Old_FineBl = FineBl


        ' The split cursor shows only over the margin of rows that exist.
        If X <= VLinea(0) And Riga <= GrSub.RowCount - 1 Then
            Me.picForm.Cursor = Cursors.HSplit
        Else
            Me.picForm.Cursor = Cursors.Default
        End If

        If Not ModSel Then Exit Sub
        If Not ClicSel Then Exit Sub
        ' Dragging extends the block only in selection mode after a margin click, and only for
        ' rows from 1 to RowCount.
        If Riga < 1 Or Riga > GrSub.RowCount Then Exit Sub

        ListaSel(Riga) = -1
        ' Dragging back toward InizBl unmarks the old end, so the block shrinks. For example, with
        ' InizBl 5, FineBl 9 and the mouse on 7, row 9 is cleared and FineBl becomes 7. The last
        ' row index of lstQ(SubCor) is never taken as the end.
        If Riga >= InizBl And Riga < FineBl Then ListaSel(FineBl) = 0
        If Riga <= InizBl And Riga > FineBl Then ListaSel(FineBl) = 0
        If Not Riga = FineBl Then
            If Riga = lstQ(SubCor).RowCount - 1 Then Riga -= 1
            FineBl = Riga

            Call ScriveFoglio(0)

        End If

        ' Altezza is compared with the screen cursor position. While the cursor is above it, the
        ' view scrolls up one row at a time, extending the block to the top row; DoEvents repaints
        ' between steps, until row 1 or until the cursor returns.
        Altezza = CShort(Top + picForm.Top)
        If Old_FineBl > FineBl Then
Riga4:
            If System.Windows.Forms.Cursor.Position.Y > Altezza Then
                Exit Sub
            End If
            If PrimoRigo = 1 Then Exit Sub
            PrimoRigo -= 1
            FineBl = PrimoRigo
            ListaSel(FineBl) = -1
            ScriveFoglio(0)
            Application.DoEvents()
            VScrollBar1.Value = PrimoRigo
            If PrimoRigo = 1 Then Exit Sub
            GoTo Riga4
        End If
Riga3:
        ' While the cursor is below the panel, the view scrolls down one row at a time and the
        ' block end follows one page below the top, clamped to the last grid row. The loop stops
        ' once the page reaches the end of the grid.
        If PrimoRigo + VScrollBar1.LargeChange >= GrSub.RowCount Then Exit Sub
        'fine
        If Not System.Windows.Forms.Cursor.Position.Y > Altezza + Me.picForm.Height Then Exit Sub
        'bottom
        PrimoRigo += 1
        FineBl = CShort(PrimoRigo + VScrollBar1.LargeChange)

        If FineBl > GrSub.RowCount - 1 Then FineBl = CShort(GrSub.RowCount - 1)

        ListaSel(FineBl) = -1
        ScriveFoglio(0)
        Application.DoEvents()
        VScrollBar1.Value = PrimoRigo
        If PrimoRigo + VScrollBar1.LargeChange >= GrSub.RowCount Then Exit Sub
        GoTo Riga3

    End Sub

End Class
