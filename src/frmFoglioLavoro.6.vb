' Edits one section of a grid-based sheet at a time: GrSub holds the rows of section SubCor (taken
' from lstQ), and GrRiepiloghi holds per-price data found through a number stored in code rows.
' ApreSUB switches sections, saving and restoring each section's view state in datiSub. ClicSuRigo
' turns a click into a row, then opens either a cell editor through CellaDati or a floating block
' through VedeBlocchi. VedeBlocchi paints into picBlocco using VedeParagrafo, ScriveRigoCodice and
' other painters. CurrentRow counts rows within the view, while RigoCorrente = CurrentRow +
' PrimoRigo counts rows in the whole section; the two are kept in step.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO.File
Partial Public Class frmFoglioLavoro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends one fixed-width reference entry to StringaRif for the current section, or to the
    ''' last slot when SubCor is 0. nRif is ByRef state kept across calls: when 0 it is loaded from
    ''' the "n" field of A, and a later call whose Iy equals nRif resets it to 0 and appends
    ''' nothing. Example: Iy 12, nRif 5 and NC 3 append "00120005003,".
    ''' </summary>
    Public Sub StringaRiferimenti(ByVal A As String, ByVal Iy As Short, ByRef nRif As Short)
        If nRif = 0 Then
            nRif = Val(FunzioniRif(A, "n", "§"))
        Else
            If Iy = nRif Then
                nRif = 0
                Exit Sub
            End If
        End If
        Dim Sc As Short = SubCor
        If Sc = 0 Then Sc = StringaRif.Length - 1
        Dim NC As Short = Val(FunzioniRif(A, "c", "§"))
        A = Iy.ToString("0000") & nRif.ToString("0000") & NC.ToString("000")
        StringaRif(Sc) &= A & ","

    End Sub

    ''' <summary>
    ''' Opens the section selected in GrCapitoli, whose rows are 0-based while sections are 1-based,
    ''' hence the +1. With no selected cell it reloads SubCor. When Flag is True, choosing the
    ''' section already open does nothing, and after a switch the sheet is redrawn and scrolled;
    ''' when Flag is False both are skipped.
    ''' </summary>
    Private Sub ApreSUB(Optional ByVal Flag As Boolean = True)
        Dim CA As Boolean
        ' CA records whether the section being left is a-corpo, read before SubCor changes, so the
        ' menus can be rebuilt below if either section is a-corpo.
        If NumSal > 0 Then CA = LavoriACorpo(lstQ(SubCor)(0, 0).Value)
        Dim NSub As Short = -1, I As Short
        If GrCapitoli.CurrentCell Is Nothing Then
            NSub = SubCor
        Else
            NSub = GrCapitoli.CurrentCell.RowIndex + 1
            If NSub = SubCor And Flag Then Exit Sub
            ' Saves the outgoing section's view state in its datiSub column, for restoring when it
            ' is reopened: first visible row, view row, caret, block and editor visibility, and
            ' block bounds.
            datiSub(0, SubCor) = PrimoRigo
            datiSub(1, SubCor) = CurrentRow
            datiSub(2, SubCor) = TxtWord.SelectionStart
            datiSub(3, SubCor) = pnlBlocco.Visible
            datiSub(4, SubCor) = FEdit.Visible
            datiSub(5, SubCor) = InizBl
            datiSub(6, SubCor) = FineBl
        End If
        PrimoRigo = datiSub(0, NSub)
        CurrentRow = datiSub(1, NSub)
        ' A section never opened before has zero saved state, so the first visible row is forced
        ' to 1 and never starts on row 0.
        If PrimoRigo = 0 Then PrimoRigo = 1

        pnlBlocco.Visible = datiSub(3, NSub)
        FEdit.Visible = datiSub(4, NSub)
        pnlBlocco.Left = VLinea(0) + 1
        Indice = ""
        Articolo = ""
        InizBl = 0
        FineBl = 0
        ModSel = False
        SelFrecce = False

        ' RigoCorrente is absolute; for example, PrimoRigo 10 and CurrentRow 3 give row 13.
        RigoCorrente = CurrentRow + PrimoRigo
        Cls1.lbSel.ImageIndex = 12
        SubCor = NSub

        GrSub = lstQ(SubCor)
        oldSubCor = SubCor
        ' Drops trailing blank rows down to row 1. The last non-blank row, or the title row of a
        ' section that has no other, is then followed by a ChrW(15) terminator row if it is not
        ' one. A-corpo sections are left untouched.
        For I = GrSub.Rows.Count - 1 To 0 Step -1
            If LavoriACorpo(lstQ(SubCor)(0, 0).Value) Then Exit For
            Dim Cm As String = ""
            LeggeRigoGriglia(Cm, GrSub, I, 0, 0)
            Cm = Cm.Trim()
            If Cm = "" Then
                GrSub.Rows.RemoveAt(I)
            Else
                If Cm.Trim <> VB.ChrW(15) Then
                    GrSub.Rows.Add(New Object() {"", VB.ChrW(15)})
                End If
                Exit For
            End If
        Next I
        If NumSal > 0 Then
            If CA Or LavoriACorpo(lstQ(SubCor)(0, 0).Value) Then
                ' The pending-save flag is captured before CambiaMenu and written back after it,
                ' so rebuilding the menus leaves ComandoSalva as it was.
                Dim SalvaPendente As Boolean = ComandoSalva
                CambiaMenu()
                ComandoSalva = SalvaPendente
                EtichetteCorpo()
            End If
        End If

        GrigliaArticoli()
        ' An a-corpo section puts Indice into the CorpiDopera mode, which ClicSuRigo and
        ' VedeBlocchi test to change how clicks and blocks behave.
        If LavoriACorpo(lstQ(SubCor)(0, 0).Value) Then Indice = "CorpiDopera"
        ReportImportiComputo()
        ' ListaSel is sized to the section's row count and marks the block's first and last rows
        ' with -1; with no block it is cleared.
        If InizBl > 0 Then
            ReDim ListaSel(GrSub.RowCount)
            ListaSel(InizBl) = -1
            ListaSel(FineBl) = -1
        Else
            ListaSel = Nothing
        End If
        If Flag Then
            HpicForm()
            SelezionaRigoFoglio(RigoCorrente, False, False, 0, False)
            VScrollBar1.Value = PrimoRigo
        End If
        ' The caret is restored whether or not Flag is set.
        TxtWord.SelectionStart = datiSub(2, NSub)
        AttivaSelezione(1, 0)
        If Indice = "CorpiDopera" And lstQ(SubCor).Rows.Count = 2 Then FEdit.Visible = False

        ' With nothing selected in GrCapitoli, the grid is moved to row SubCor-1 to match the open
        ' section, and CalcolaResto is run.
        If GrCapitoli.CurrentCell Is Nothing Then
            GrCapitoli.CurrentCell = GrCapitoli(0, SubCor - 1)
            Call CalcolaResto("", 0)
        End If
    End Sub


    ''' <summary>
    ''' Finds the article owning row R (default RigoCorrente) by scanning upward to row 1 for the
    ''' nearest code row. Val of its first five characters minus numPrez gives Prz, the GrRiepiloghi
    ''' row, and a negative result is forced to 1. Example: a code row starting "00042" with numPrez
    ''' 2 gives Prz 40. Prz stays 0 when no code row is found.
    ''' </summary>
    Private Sub LeggeArticolo(Optional ByVal R As Short = 0)
        Dim Art As String = ""
        Dim I As Short
        Dim Cr As String
        Dim Rr As Short = R
        If R = 0 Then R = RigoCorrente
        Dim Prz0 As Short = Prz
        Prz = 0
        Dim R1 As Short = R
        ' A row past the end is clamped to the last row before scanning.
        If R1 >= GrSub.RowCount Then R1 = GrSub.RowCount - 1
        For I = R1 To 1 Step -1
            Cr = GrSub(0, I).Value
            If RigoSpeciale(NoEditR.C, Cr) Then
                Prz = Val(Cr.Substring(0, 5)) - numPrez
                If Prz < 0 Then Prz = 1
                Indice = VB.Trim(GrRiepiloghi(16, Prz).Value)
                Articolo = GrRiepiloghi(2, Prz).Value
                Exit For
            End If
        Next I
        ' An explicit R only refreshes Prz, Indice and Articolo. The report toggle and reselection
        ' run only for the current row, and only when the price changed.
        If Rr > 0 Or Prz0 = Prz Then Exit Sub

        ReportArticolo.Visible = (Prz > 0 And NumSal > 0)
        If Prz = 0 Then Exit Sub

        Indice = GrRiepiloghi(16, Prz).Value
        Art = GrRiepiloghi(6, Prz).Value
        If Art = "Acorpo" Then Art = "a Corpo"
        Dim Op As String = GrRiepiloghi(18, Prz).Value
        If Art = "%" Then
            Articolo = GrRiepiloghi(2, Prz).Value
            Indice = GrRiepiloghi(16, Prz).Value
        End If
        SelezionaRigoCorrente(False)
    End Sub

    ''' <summary>
    ''' Hides the block panel by moving it far off to the left, and shows Label1 across the text
    ''' column of the current view row.
    ''' </summary>
    Private Sub VisualizzaUnRigo()
        pnlBlocco.left = -32768
        Label1.SetBounds(VLinea(0), CurrentRow * hCar, VLinea(1) - VLinea(0), hCar)
        Label1.Visible = True

    End Sub

    ''' <summary>
    ''' Handles a click at X, Y. The view row is Int(Y / hCar); for example, hCar 15 and Y 47 give
    ''' row 3. The click ends in one of two places: CellaDati for a single cell, or VedeBlocchi for
    ''' a text block.
    ''' </summary>
    Private Sub ClicSuRigo(ByVal X As Short, ByVal Y As Short, Optional ByVal oldPrz As Short = -1, Optional ByVal e As MouseEventArgs = Nothing)
        Dim NA As Short = 1
        ' NA first holds the minimum row count needed before clicks act: one row normally, none in
        ' CorpiDopera mode. Later it holds the chosen column.
        If Indice = "CorpiDopera" Then NA = 0
        If lstQ(SubCor).RowCount <= NA Then
            pnlBlocco.Visible = False
            Exit Sub
        End If

        Dim R1 As Short = Int(Y / hCar)
        Dim Cm As String = ""
        Dim NC As String = ""
        Dim I As Short
        Dim RgOld As Short = RigoCorrente
        ' In CorpiDopera mode every click is treated as landing past column 3.
        If Indice = "CorpiDopera" Then X = VLinea(3) + 1
        ' In oldPrz viene passato il valore della variabile Prz prima che il computer riassegni il suo valore
        If oldPrz = -1 Then oldPrz = Prz

        ' Text and data change handlers are suppressed while the editors are cleared and moved,
        ' and they are re-enabled at fine.
        NoTextChanged = True
        NoDatiChanged = True
        pnlBlocco.Visible = False
        FEdit.Visible = False
        TxtWord.Text = ""
        ' A click below the last scrollable row is pulled back to that row, and Y is recomputed to
        ' its top.
        If R1 + PrimoRigo > VScrollBar1.Maximum Then
            R1 = VScrollBar1.Maximum - PrimoRigo
            Y = R1 * hCar
        End If
        ' When leaving a row whose amount was captured in ImportoPrima, a changed column 7 value
        ' triggers VerificaQuantitàRigo on the old row. The row count is checked again afterwards.
        If Not ImportoPrima Is Nothing And RigoCorrente <> R1 + PrimoRigo Then
            If ImportoPrima <> GrSub(7, RigoCorrente).Value Then VerificaQuantitàRigo(RigoCorrente, "")
        End If
        If lstQ(SubCor).RowCount <= NA Then
            pnlBlocco.Visible = False
            Exit Sub
        End If
        ImportoPrima = Nothing
        CurrentRow = R1
        R1 += PrimoRigo
        RigoCorrente = R1

        ' SoloQuantità1 works with the old price and row before LeggeArticolo changes Prz;
        ' SoloQuantità2 runs after it.
        If RigoCorrente <> RgOld Then SoloQuantità1(oldPrz, RgOld)
        Call LeggeArticolo(0)
        If Prz = 0 Then FGrid1.CurrentCell = Nothing
        If ModSel Then Exit Sub
        If RigoCorrente <> RgOld Then SoloQuantità2(X)
        NC = GrSub(0, R1).Value
        If oldPrz <> Prz Then CalcolaResto("", 0)
        ' Every CorpiDopera click reaches CellaDati. A click on a code row is shifted to the next
        ' row and column 4; any other click keeps column 0.
        If Indice = "CorpiDopera" Then
            If AggiungiCorpo Then GoTo metti
            If RigoSpeciale(NoEditR.C, NC) Then
                CurrentRow += 1
                RigoCorrente += 1
                Y += hCar
                NA = 4
            End If
        Else
            ' The empty branches send the click to the block view in these cases: column 1 is not
            ' the ChrW(15) terminator; the row is a code or reference row; the row lies at or
            ' above the first price; or a plain row sits under an article whose GrRiepiloghi
            ' column 6 is Acorpo.
            If GrSub(1, R1).Value <> VB.ChrW(15) Or RigoSpeciale(NoEditR.C, NC) Or RigoSpeciale(NoEditR.R, NC) Then
            ElseIf R1 <= PosPrimoPrezzo() Then
            ElseIf Not RigoSpeciale(NoEditR.ACorpo, NC) And GrRiepiloghi(6, Prz).Value = "Acorpo" Then
            Else
                ' Picks the column by comparing X with the VLinea boundaries. X between VLinea(2)
                ' and VLinea(3) gives 3; X past VLinea(4) leaves NA at 5 after the loop.
                For NA = 1 To 4
                    If X < VLinea(NA) Then Exit For
                Next
                ' On a-corpo rows only column 2 opens a cell, and any other column falls back to
                ' the block view. Column 1 clicks are resolved by LunghezzaCommento, which may set
                ' NA.
                If RigoSpeciale(NoEditR.ACorpo, NC) And NA <> 2 Then
                    NA = 0
                ElseIf NA < 2 And GrSub(1, R1).Value = "" Then
                    NA = 0
                ElseIf NA = 1 Then
                    Call LunghezzaCommento(R1, X, NC, "", 0, 0, NA)
                End If
                If NA <> 0 Then GoTo metti
            End If

            VedeBlocchi(NC, e)
            GoTo fine
        End If
metti:
        ' Opens the cell editor on column NA at the click height.
        ColonnaCorrente = NA
        CellaDati(Y, 0)
fine:
        NoTextChanged = False
        NoDatiChanged = False
        ' Only in block mode (column 0) is the text recorded in URC with its caret, and paste is
        ' enabled when the clipboard holds text.
        If ColonnaCorrente = 0 Then
            URC.AddItem(TxtWord.Text, TxtWord.SelectionStart)
            If Clipboard.GetText <> "" Then IncollaToolStripMenuItem.Enabled = True
        End If

    End Sub


    ''' <summary>
    ''' Builds the floating block over the clicked row. Drawing routines paint into picGrafico, so
    ''' it is pointed at picBlocco first. The row kind in Cm picks the painter, and TsX comes back
    ''' as the block's first view row, which then sets CurrentRow, RigoCorrente and the panel's Top.
    ''' </summary>
    Private Sub VedeBlocchi(ByVal Cm As String, Optional ByVal e As MouseEventArgs = Nothing)
        If Indice = "CorpiDopera" Then Exit Sub

        Dim TsX As Short = 0
        ' The block spans the text column, or columns 0 to 4 for code rows.
        Dim Ln As Short = VLinea(1) - VLinea(0) - 1
        Dim I As Short
        Dim Sx As Short = 0
        If RigoSpeciale(NoEditR.C, Cm) Then Ln = VLinea(4) - VLinea(0)
        pnlBlocco.Size = New Point(Ln, 32767)
        picGrafico = picBlocco
        Call InizializzaGrafica(0, 0)
        picBlocco.BringToFront()

        lbPartiSimili.AutoSize = True
        lbPartiSimili.Text = ""
        pnlBlocco.Height = hCar

        ' NomeArt is read from the row after the one given by GrRiepiloghi column 5 for the
        ' current price. If that row is an a-corpo row, the parts label is given zero width.
        Dim PrV As Short = Val(GrRiepiloghi(5, Prz).Value)
        Dim NomeArt As String = GrSub(0, PrV + 1).Value
        FondoCol1 = Color.Yellow
        If RigoSpeciale(NoEditR.C, Cm) Then
            ' With Indice empty, lbEditSC is shown over the row, and ScriveRigoCodice pads the
            ' name with 13 spaces to leave room for it.
            If Indice = "" Then
                lbEditSC.Top = 0
                lbEditSC.Height = hCar
                lbEditSC.Visible = True
                lbEditSC.BringToFront()
            End If
            ScriveRigoCodice(Cm, TsX, 0)
        ElseIf RigoSpeciale(NoEditR.R, Cm) Then
            ScriveRigoRiferimento(Cm, TsX)
        ElseIf RigoSpeciale(NoEditR.M, Cm) Then
            VedeBloccoMedie(TsX)
            GoTo dopo
        ElseIf RigoSpeciale(NoEditR.Q, Cm) Then
            ScriveRigoVoceNum(Cm, TsX, 0)
        ElseIf RigoSpeciale(NoEditR.ACorpo, Cm) Then
            NomeArt = ""
            ScriveRigoACorpo(TsX)

        Else
            VedeParagrafo(TsX)
            NoTextChanged = False
            NoDatiChanged = False
            TxtWord.Visible = True
            TxtWord.BringToFront()
            GoTo dopo

        End If

        SalvaImmagine()
dopo:
        pnlBlocco.Height -= 1
        ColonnaCorrente = 0
        CurrentRow = TsX

        RigoCorrente = TsX + PrimoRigo
        pnlBlocco.Top = CShort(TsX * hCar) + 1
        Ln = lbPartiSimili.Width
        If RigoSpeciale(NoEditR.ACorpo, NomeArt) Then
            Ln = 0
            lbPartiSimili.Text = ""
        End If
        lbPartiSimili.AutoSize = False
        lbPartiSimili.Size = New Point(Ln, hCar + 1)
        ' lbPartiSimili sits at the bottom-right of the panel, with the width its AutoSize
        ' measured. It is cleared on the section's first row.
        lbPartiSimili.Location = New Point(pnlBlocco.ClientSize.Width - lbPartiSimili.Width + 1, pnlBlocco.ClientSize.Height - hCar)
        If CurrentRow + PrimoRigo = 1 Then lbPartiSimili.Text = ""
        lbPartiSimili.BringToFront()

        TxtWord.Dock = DockStyle.Fill
        ' When SospendeVistaBlocco is set, the block is built without being shown or focused.
        If Not SospendeVistaBlocco Then
            pnlBlocco.Visible = True
            TxtWord.Focus()
            TxtWord.SelectionStart = 0

        End If
        If lbPartiSimili.Text = "" Then lbPartiSimili.Width = 0
        If RigoSpeciale(NoEditR.M, Cm) Then
            VisualizzaPannelli()
        ElseIf RigoSpeciale(NoEditR.ACorpo, NomeArt) Then
        ElseIf TxtWord.Text.Length > 0 Then

            Dim ListaLinee As New List(Of String)
            ListaLinee = UtilitàVarie.GetTextBoxLines(TxtWord)
            TsX = 0
            ' Places the caret from the mouse event or, when there is none, from the view row
            ' tastoSU. For a mouse event, X is taken relative to the panel and Y is snapped down
            ' to a multiple of 15 per block line.
            If Not e Is Nothing Or tastoSU > -1 Then
                Sx = 1
                TsX = tastoSU * hCar - pnlBlocco.Top
                If Not e Is Nothing Then
                    Sx = e.X - pnlBlocco.Left
                    TsX = e.Y - pnlBlocco.Top
                    TsX = Int(TsX / hCar) * 15
                End If
                Dim Sp As Short = TxtWord.GetCharIndexFromPosition(New Point(Sx, TsX))


                TxtWord.SelectionStart = Sp
                Sp = TxtWord.GetLineFromCharIndex(Sp)
                Dim X0 As Point = TxtWord.GetPositionFromCharIndex(TxtWord.GetFirstCharIndexFromLine(Sp))
                ' If the line found at the left edge (gg) is one above the line of the hit index,
                ' the hit spilled onto the next line. The caret is then put at the end of line
                ' Sp-1, using the length of that row's grid text.
                Dim gg As Short = TxtWord.GetLineFromCharIndex(TxtWord.GetCharIndexFromPosition(New Point(1, TsX)))
                If gg = Sp - 1 Then
                    Dim T As String = GrSub(0, RigoCorrente + Sp - 1).Value
                    TxtWord.SelectionStart = TxtWord.GetFirstCharIndexFromLine(Sp - 1) + T.Length
                End If
                Sp = TxtWord.SelectionStart
                pCursor = Sp
                oldLine = TxtWord.GetLineFromCharIndex(Sp)

            End If
            ' On the last line, a click beyond the measured width of its text puts the caret at
            ' the very end.
            If TxtWord.GetLineFromCharIndex(TxtWord.SelectionStart) = ListaLinee.Count - 1 Then
                Fonte(0, 9, 0, 0, 0)
                If Sx >= wTesto(ListaLinee(ListaLinee.Count - 1)).Width Then TxtWord.SelectionStart = TxtWord.Text.Length
            End If
            VisualizzaPannelli()
        End If
    End Sub

    ''' <summary>
    ''' Loads the paragraph containing the current row into TxtWord and sizes the panel to it; R
    ''' returns the paragraph's first row in view terms. The upward scan stops at any of these rows:
    ''' a ChrW(15) in column 1, a non-blank column 2, or an a-corpo or Sgn row. The paragraph starts
    ''' one row below that stop.
    ''' </summary>
    Private Sub VedeParagrafo(ByRef R As Short)
        Dim I As Int16
        Dim Testo As String = ""
        Dim Pr As String = ""
        Dim I1 As Short = CurrentRow + PrimoRigo - 1
        For I = I1 To 1 Step -1
            If GrSub(1, I).Value = VB.ChrW(15) Then Exit For
            Pr = GrSub(2, I).Value
            If Pr Is Nothing Then Pr = ""
            If Pr.Trim <> "" Then Exit For
            Pr = GrSub(0, I).Value
            If RigoSpeciale(NoEditR.ACorpo, Pr) Or Pr.Contains(Sgn) Then Exit For
        Next I
        ' Joins the column 0 texts with spaces. An a-corpo or Sgn row ends the paragraph without
        ' being included, while a row with ChrW(15) or other text in column 1 is included as its
        ' last row.
        For I1 = I + 1 To GrSub.RowCount - 1
            Pr = GrSub(0, I1).Value
            If RigoSpeciale(NoEditR.ACorpo, Pr) Or Pr.Contains(Sgn) Then
                I1 -= 1
                Exit For
            End If
            Testo &= Pr & " "
            If GrSub(1, I1).Value = VB.ChrW(15) Then Exit For
            Pr = GrSub(1, I1).Value
            If Pr Is Nothing Then Pr = ""
            If Pr.Trim <> "" Then Exit For
        Next I1
        If Testo.EndsWith(vbCrLf) Then Testo = Testo.Substring(0, Testo.Length - 2)
        R = I + 1 - PrimoRigo
        TxtWord.Text = Testo.TrimEnd
        ' The height covers rows I+1 through I1; for example, I 4 and I1 7 give three rows.
        pnlBlocco.Height = (I1 - I) * hCar
        ' Above the first price the parts label is not filled.
        If I = -1 Or RigoCorrente < PosPrimoPrezzo() Then Exit Sub
        ' The label shows column 2 of the paragraph's last row, or "PS" when the paragraph reaches
        ' the last grid row. A blank value is resolved through LunghezzaCommento, and an I1 of 1
        ' afterwards also gives "PS".
        Pr = "PS"
        If I1 < GrSub.RowCount - 1 Then
            Pr = GrSub(2, I1).Value
            If Not Pr Is Nothing Then Pr = Pr.ToString.Trim
            If Pr = "" Then
                Call LunghezzaCommento(I1, VLinea(1) - 1, "", "", 0, 0, I1)
                If I1 = 1 Then Pr = "PS"
            End If
        End If
        lbPartiSimili.Text = Pr

    End Sub


    ''' <summary>
    ''' Paints a code row. When R is -1, drawing goes onto the sheet: x starts at VLinea(0) and R
    ''' becomes the pixel top of CurrentRow. Any other R is a pixel top inside the block, which gets
    ''' a yellow background spanning columns 0 to 4. The price row PrV is Val(E) minus numPrez,
    ''' never below 1.
    ''' </summary>
    Private Sub ScriveRigoCodice(ByVal E As String, ByRef R As Short, Optional ByVal Sel As Short = 0)
        Dim FCol As Color = FondoCol3
        Dim TsX As Short = 0

        Dim PrV As Short
        If R = -1 Then
            TsX = VLinea(0)
            R = CurrentRow * hCar
        Else
            FondoCol3 = Color.Yellow
            pnlBlocco.Width = VLinea(4) - VLinea(0) - 1
        End If
        PrV = Val(E) - numPrez
        If PrV < 1 Then PrV = 1
        Dim Ct As String = GrRiepiloghi(13, PrV).Value
        If Ct Is Nothing Then Ct = ""
        Ct = Ct.Trim
        ' Only the text after a ChrW(19) in column 13 is kept; a non-empty result puts a "^"
        ' before the number drawn on the sheet.
        Dim J1 As String = Ct.IndexOf(VB.ChrW(19))
        If J1 > -1 Then Ct = Ct.Substring(J1 + 1).Trim

        Rettangolo(FondoCol3, TsX, R, VLinea(4) - VLinea(0), hCar, Nothing)
        If FondoCol3 <> Color.Yellow Then Linea(LineeCol, VLinea(0), R, VLinea(6), Nothing, 1)
        ' The row number, and later the column 7 and FGrid1 values, are drawn only when painting
        ' the sheet itself (picForm).
        If picGrafico.Name = "picForm" Then
            E = Val(E).ToString
            If Ct <> "" Then E = "^" & E
            Rettangolo(FondoCol2, 0, R, VLinea(0), hCar, Nothing)
            Fonte(0, 9, 1, 0, 0)
            Testo(E, Color.Blue, 1, 0, Nothing)
        End If
        E = GrRiepiloghi(2, PrV).Value
        Dim Nome As String = E
        Dim F As String = GrRiepiloghi(1, PrV).Value
        If F Is Nothing Then F = ""
        F = F.Trim
        ' A non-blank column 1 becomes the main label, and the column 2 name moves into the small
        ' index text after it.
        If F <> "" Then
            E = F
            F = Nome
        End If
        Rettangolo(TsX, R, VLinea(1) - VLinea(0), hCar)
        If Indice = "" And FondoCol3 = Color.Yellow Then
            E = Space(13) & E
        End If
        Fonte(0, 9, 1, 0, 0)
        Testo(E, TestoCol, 0, 0, Nothing)
        Dim Ii As Int16 = TsX + wTesto(E).Width
        Ct = Indice
        If Indice = "CorpiDopera" Then Ct = ""
        If F <> "" Then Ct = (F & " " & Ct).ToString.Trim

        Rettangolo(Ii + 1, R, VLinea(1) - VLinea(0), hCar)
        Fonte(0, 7, 0, 1, 1)
        Testo(Ct, TestoCol, 0, 1, Nothing)
        Ii += wTesto(Ct).Width
        ' The description comes from column 15, or from column 14 when 15 is empty, and ¶ marks
        ' become ChrW(1). With the "...(come all'art." marker, the text becomes the part before
        ' the marker, then "... ", then the part after the first ChrW(1).
        E = GrRiepiloghi(15, PrV).Value
        If E = "" Then
            E = GrRiepiloghi(14, PrV).Value
            If E Is Nothing Then E = ""
        End If
        E = E.Replace("¶", VB.ChrW(1))
        If E Is Nothing Then E = ""
        J1 = E.IndexOf(" ...(come all'art. ")
        If J1 >= 0 Then
            Ct = E.Substring(0, J1)
            E = "... " & E.Substring(E.IndexOf(VB.ChrW(1)) + 1)
            E = Ct & E
        End If
        Rettangolo(FondoCol3, Ii + 1, R + 2, VLinea(4) - Ii, 12, Nothing)
        Fonte(0, 8, 0, 0, 0)
        Testo(E, TestoCol, 0, 0, Nothing)
        If picGrafico.Name = "picForm" Then
            Ct = GrRiepiloghi(6, PrV).Value
            If Ct Is Nothing Then Ct = ""
            ' A GrRiepiloghi column 6 of "%%" suppresses the column 7 value and the FGrid1 column
            ' 8 value.
            If Ct.Trim <> "%%" Then
                E = GrRiepiloghi(7, PrV).Value
                Rettangolo(VLinea(4), R, VLinea(5) - Button3.Width - VLinea(4), hCar)
                Fonte(0, 8, 1, 0, 0)
                AdattaTesto(E, 5)
                Testo(E, Color.Black, 1, 0, Nothing)
                Rettangolo(VLinea(5), R, VLinea(6) - 1 - VLinea(5), hCar)
                Ct = FGrid1(8, RigoGriglia(PrV)).Value
                AdattaTesto(Ct, 6)
                Testo(Ct, Color.Black, 1, 0, Nothing)
            End If
        End If
        ' While the block panel is hidden, the parts label is cleared, R is handed back as
        ' CurrentRow, and FondoCol3 is restored. While the panel is visible, the yellow stays in
        ' FondoCol3.
        If pnlBlocco.Visible Then
        Else
            lbPartiSimili.Text = ""
            R = CurrentRow
            FondoCol3 = FCol
        End If
    End Sub
End Class
