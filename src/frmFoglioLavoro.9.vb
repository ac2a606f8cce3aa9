' Handles the worksheet's mouse selection and wheel scrolling, and computes prices, remaining
' quantities and the totals report. On mouse-up, a dragged block of rows (InizBl..FineBl) is
' normalized and widened to whole groups, using special rows and rows whose column 1 holds
' ChrW(15) as group boundaries. A right-click inside the block opens a Copy/Cut/Delete menu.
' PrezzoUnitario reads a price pair from a summary grid row and delegates percentage units to
' PrezzoPercentuale, which also sets the shared Indice and Articolo fields. CalcolaResto and
' ReportImportiComputo write their results into the form's status labels.
Imports System.Drawing.Printing

Partial Public Class frmFoglioLavoro
    Inherits System.Windows.Forms.Form

    '++++++++++++++++++++++++++++++++ SELEZIONE ++++++++++++++++++++++++++++++++

    Private Sub picForm_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picForm.MouseUp
        Dim T As Short, F As Short
        ' Mouse-up only acts while a selection is being made, either by mouse (ModSel) or by arrow
        ' keys (SelFrecce).
        If ModSel = False And SelFrecce = False Then Exit Sub
        If e IsNot Nothing Then
#Disable Warning BC42016 ' Conversione implicita da "System.Windows.Forms.MouseButtons" a "Boolean".
            If e.Button = Windows.Forms.MouseButtons.Right Then
#Enable Warning BC42016 ' Conversione implicita da "System.Windows.Forms.MouseButtons" a "Boolean".
                'sono nel clic destro
                Dim X As Short, Y As Short
                Dim temp As Short
                X = e.X
                Y = e.Y
                ' The row under the cursor is the pixel row divided by the row height plus the
                ' first visible row, e.g. Y=65, hCar=20, PrimoRigo=10 gives Int(3.25)+10=13. The
                ' menu only opens when that row lies inside the block.
                temp = Int((Y / hCar)) + PrimoRigo
                If temp < InizBl Or temp > FineBl Then Exit Sub
                Dim mnuPopUpArt As New System.Windows.Forms.ContextMenu
                Dim Comandi() As String = {"Comandi relativi al Blocco Selezionato", "-", "Copia", "Taglia", "Elimina"}
                Dim N As Short
                Dim h As Short

                N = UBound(Comandi)

                For h = 0 To N
                    ' Every entry is routed to ComandiSel_Click, which matches on the text. The
                    ' header entry matches no command, and a WinForms MenuItem with text "-" is
                    ' shown as a separator.
                    mnuPopUpArt.MenuItems.Add(New System.Windows.Forms.MenuItem(Comandi(h), AddressOf ComandiSel_Click))
                Next h

                picForm.ContextMenu = mnuPopUpArt
                picForm.ContextMenu.Show(picForm, New Point(X, Y))

                ' The items are cleared once Show returns, so the menu is rebuilt on every
                ' right-click.
                mnuPopUpArt.MenuItems.Clear()

                Exit Sub
            End If
        End If
        ' A ClicSel of -2 consumes one mouse-up without finalizing the selection.
        If ClicSel = -2 Then
            ClicSel = 0
        Else
            F = InizBl : T = FineBl
            Dim A As Short
            ' Swaps the bounds so InizBl <= FineBl after an upward drag. If the current row was
            ' the old start, it moves to the new start and that row's article is reloaded.
            If FineBl < InizBl Then
                A = InizBl : InizBl = FineBl : FineBl = A
                If RigoCorrente = FineBl Then
                    SelezionaRigoFoglio(InizBl, False, True, 0, False)
                    RigoCorrente = InizBl
                    LeggeArticolo(0)
                End If
            End If
            ' A call with no sender collapses the block to the current row before it is widened.
            If sender Is Nothing Then
                InizBl = RigoCorrente : FineBl = RigoCorrente
            End If
            ClicSel = 0
            TxtWord.Focus()
            ' For CorpiDopera, the end steps one row further when it sits on a C row, and the
            ' start steps back one row unless it is a C row.
            If Indice = "CorpiDopera" Then
                If RigoSpeciale(NoEditR.C, CStr(GrSub.Rows(FineBl).Cells(0).Value)) Then FineBl += 1
                If Not RigoSpeciale(NoEditR.C, CStr(GrSub.Rows(InizBl).Cells(0).Value)) Then InizBl -= 1
            Else
                'inizio
                If RigoSpeciale(NoEditR.ACorpo, CStr(GrSub.Rows(InizBl).Cells(0).Value)) Or RigoSpeciale(NoEditR.R, CStr(GrSub.Rows(InizBl).Cells(0).Value)) Then
                    InizBl -= 1
                Else
                    ' Walks backward until a C row or a ChrW(15) row is found, so the block starts
                    ' just after that boundary. For example, InizBl=7 with row 5 marked ChrW(15)
                    ' stops at InizBl=6.
                    For I As Short = InizBl - 1 To 0 Step -1
                        If RigoSpeciale(NoEditR.C, CStr(GrSub.Rows(I).Cells(0).Value)) Then Exit For
                        If GrSub.Rows(I).Cells(1).Value = ChrW(15) Then Exit For
                        InizBl -= 1
                    Next
                End If
                '----
                'fine
                If FineBl >= GrSub.RowCount - 1 Then
                    FineBl = GrSub.RowCount - 2
                Else
                    If RigoSpeciale(NoEditR.ACorpo, CStr(GrSub.Rows(FineBl + 1).Cells(0).Value)) Or RigoSpeciale(NoEditR.R, CStr(GrSub.Rows(FineBl + 1).Cells(0).Value)) Then
                        FineBl += 1
                    ElseIf GrSub.Rows(FineBl).Cells(1).Value <> ChrW(15) And Not RigoSpeciale(NoEditR.C, CStr(GrSub.Rows(FineBl).Cells(0).Value)) Then
                        ' Walks forward and includes the first ChrW(15) row found. For example,
                        ' FineBl=10 with row 12 marked gives FineBl=12. With no marker, the block
                        ' runs to RowCount-1.
                        For I As Short = FineBl + 1 To GrSub.RowCount - 1
                            FineBl += 1
                            If GrSub.Rows(I).Cells(1).Value = ChrW(15) Then Exit For
                        Next
                    End If
                End If
            End If
            ScriveFoglio(0)
            RigoCorrente = FineBl
            CurrentRow = RigoCorrente - PrimoRigo
            ' ModSel is cleared only for the simulated click on the block's last row, then both
            ' selection flags are set again. The block panel is parked off-screen at -32768.
            ModSel = False
            ClicSuRigo(VLinea(0) + 1, CurrentRow * hCar, -1, Nothing)
            ModSel = True : SelFrecce = True
            pnlBlocco.Left = -32768
            TxtWord.Focus()
        End If
    End Sub

    Private Sub picForm_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picForm.MouseWheel
        Dim d As Short
        ' Converts the wheel delta into notches, with the result rounded into a Short, and scrolls
        ' by that many.
        d = e.Delta / WHEEL_DELTA
        ScrollFoglio(d)
    End Sub

    Public Sub RecuperaDatiMancanti(Optional I1 As Short = 0, Optional I2 As Short = 0, Optional Grd As System.Windows.Forms.DataGridView = Nothing)

    End Sub

    Public Function PrezzoUnitario(Iy As Short, Optional ByRef Prif As String = "", Optional GrR As DataGridView = Nothing, Optional ByRef Um As String = "", Optional ImpReale As Boolean = False) As String
        'sarà pure metrico se restituisce il prezzo 0 nello stesso formato come valore scritto
        Dim P = "", Pc = "" 'PREZZO CONSIDERAZIONE
        Prif = ""
        If GrR Is Nothing Then GrR = GrRiepiloghi
        ' Column 8 holds the price, with column 3 as fallback, and column 9 holds the considered
        ' price, which falls back to the price. Column 16 overwrites the form-level Indice as a
        ' side effect.
        P = GrR.Rows(Iy).Cells(8).Value
        If P = "" Then P = GrR.Rows(Iy).Cells(3).Value
        Pc = GrR.Rows(Iy).Cells(9).Value
        If Pc = "" Then Pc = P
        Indice = GrR.Rows(Iy).Cells(16).Value
        If Indice <> "" And Indice <> "Prezzi Interni" And Um = "" Then
            'SOLO PER CORRETTI ANALISI, SE HO SELEZIONATO TARIFFA ++++++++++++++
        End If
        Um = GrR.Rows(Iy).Cells(6).Value
        '**************************** PERCENTUALE
        If Um = "%" Then
            ' For "%" units, Articolo is set to column 17, the base article, for the lookup and
            ' then restored from column 2.
            Articolo = GrR.Rows(Iy).Cells(17).Value
            PrezzoPercentuale(Iy, P, Pc, Um, Prif, ImpReale)
            Articolo = GrR.Rows(Iy).Cells(2).Value
        End If
        '**************************************************
        If Indice = "" And P = "" Then Return "/"
        P = P.Replace(",", ".")
        If Pc = "" Then Pc = P

        Return P.Replace(",", ".") + "/" + Pc

    End Function

    Public Sub PrezzoPercentuale(Iy As Short, ByRef P As String, ByRef Pc As String, ByRef Um As String, ByRef Prif As String, ImpReale As Boolean)
        '---- Cerco Prezzo
        Dim UmO = Um
        Dim Pa = P
        Dim PF As Double = Val(P)
        Dim FC As Double = Val(Pc)
        ' Looks up the base article in ListaCorretti by its "Indice¶Articolo¶" key. The following
        ' entry is a tab-separated record, and the empty field added in front shifts it so S(n)
        ' lines up with grid column n.
        Dim I As Short = ListaCorretti.IndexOf(Indice & "¶" & Articolo & "¶")
        Dim Pref As Double
        If I = -1 Then
            ' When the key is not listed, ArticoloDiTariffa supplies the unit and price.
            ArticoloDiTariffa(Um, P, "", "", "")
            Pc = P
        Else
            Dim S() As String = ("" & vbTab & ListaCorretti(I + 1)).Split(vbTab)
            Um = S(6) : P = S(8)
            If P = "" Then P = S(3)
            Pc = S(9)
            If Pc = "" Then Pc = P
        End If
        ' With Iy=0 the caller gets the base article's unit and prices unchanged, with no
        ' percentage applied.
        If Iy = 0 Then Exit Sub

        PF = Val(P)
        ' The base price is adjusted by ImportoReale only when a real amount is requested and
        ' offer mode is off.
        If ImpReale Then If Not chOfferta.Checked Then ImportoReale(Iy, PF)
        Pref = Val(PF)
        UmO = Val(Pref).ToString("0.000", nfi)
        ' Three decimals with one trailing zero dropped, e.g. 250 becomes "250.00". Prif then
        ' reads like "10% di 250.00".
        If UmO.EndsWith("0") Then UmO = UmO.Substring(0, UmO.Length - 1)
        Prif = Pa & "% di " & UmO

        ' The percentage row's own value (Pa) is applied to the base price, e.g. Pa=10 and base
        ' 250 give 25.000 and then "25.00". The considered price uses the original considered
        ' percentage (FC) against the base considered price in the same way.
        P = (Val(Pa) * Pref / 100).ToString("0.000", nfi)
        If P.EndsWith("0") Then P = P.Substring(0, P.Length - 1)
        Pc = (FC * Val(Pc) / 100).ToString("0.000", nfi)
        If Pc.EndsWith("0") Then Pc = Pc.Substring(0, Pc.Length - 1)
    End Sub

    ''' <summary>
    ''' Computes the remaining quantity as the contract quantity minus earlier quantities minus
    ''' current quantities. When A is given, R is taken as the current quantity and the result comes
    ''' back through R with no status update.
    ''' </summary>
    Public Sub CalcolaResto(Optional A As String = "", Optional ByRef R As Single = 0)
        'aggiorno resto nel riga degli importi
        Dim QP As Single, QS As Single
        Dim NM As Boolean
        If NumSal = 0 Or Indice = "" Or Articolo = "" Then Exit Sub
        If GrCapitoli.CurrentCell Is Nothing Then Exit Sub
        Dim Pr As Single = 0
        If A <> "" Then
            Pr = R
            NM = True
        Else
            ' Without A, the key is built from the row at Prz, and column 7 is summed over every
            ' matching GrRiepiloghi row from row 1.
            A = Indice & "¶" & Articolo & "¶" + GrRiepiloghi.Rows(Prz).Cells(17).Value
            For I As Short = 1 To GrRiepiloghi.RowCount - 1
                If GrRiepiloghi.Rows(I).Cells(16).Value + "¶" + GrRiepiloghi.Rows(I).Cells(2).Value + "¶" + GrRiepiloghi.Rows(I).Cells(17).Value <> A Then Continue For
                Pr += Val(GrRiepiloghi.Rows(I).Cells(7).Value)
            Next
        End If
        For I As Short = 0 To GrSal.RowCount - 1
            ' Only the first matching GrSal row supplies the contract quantity (column 4). Earlier
            ' quantities (column 9) are summed over the consecutive rows with the same key, so
            ' those rows must be contiguous.
            If GrSal.Rows(I).Cells(1).Value <> A Then Continue For
            QS = Val(GrSal.Rows(I).Cells(4).Value)
            QP = Val(GrSal.Rows(I).Cells(9).Value)
            For J As Short = I + 1 To GrSal.RowCount - 1
                If GrSal.Rows(J).Cells(1).Value <> A Then Exit For
                QP += Val(GrSal.Rows(J).Cells(9).Value)
            Next J
            Exit For
        Next I
        ' From here A is reused as the number format. For CorpiDopera the total is fixed at 100
        ' percent with three decimals.
        A = sDecim
        If Indice = "CorpiDopera" Then QS = "100" : A = "0.000"
        ' For example, QS=50, QP=30 and Pr=25 give R=-5, shown as an excess of 5 on red.
        R = QS - (QP + Pr)
        If NM = True Then Exit Sub
        ssArticolo.Text = Articolo

        ssQuantità.Text = ">>QUANTITA' restante"
        ssResto.Text = Math.Abs(R).ToString(A, nfi)
        If Indice = "CorpiDopera" Then
            ssResto.Text &= "%"
        End If
        If R < 0 Then
            ssQuantità.Text = ">>QUANTITA' eccedente"
            ssResto.BackColor = Color.Red
        Else
            ssResto.BackColor = Color.Yellow
        End If
    End Sub

    Private Sub btnAltriComandi_Click(sender As Object, e As EventArgs) Handles btnAltriComandi.Click
        ' The menu is rebuilt on each click and opened at the button's right edge. All entries go
        ' to AltriComandi_Click.
        If SoloLettura Then Label1.Text = "Riepilogo"
        Dim mnuPopUpArt As New System.Windows.Forms.ContextMenu
        mnuPopUpArt.MenuItems.Clear()
        Dim Comandi() As String = {"Rilegge Articoli da Tariffe", "Sostituisce ARTICOLO", "Sostituisce TARIFFA", "Elimina TUTTI i Dati Numerici", "ELIMINA Righi Vuoti"}
        Dim N As Integer = UBound(Comandi)
        For h As Integer = 0 To N
            mnuPopUpArt.MenuItems.Add(New System.Windows.Forms.MenuItem(Comandi(h), AddressOf AltriComandi_Click))
        Next h
        btnAltriComandi.ContextMenu = mnuPopUpArt
        btnAltriComandi.ContextMenu.Show(btnAltriComandi, New Point(btnAltriComandi.Width - 1, 2))
    End Sub

    Private Sub AltriComandi_Click(sender As Object, e As EventArgs)
        Stop
    End Sub

    Private Sub ComandiSel_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Cut and Delete share bt_Taglia_Click, which tells them apart by the button passed as
        ' sender.
        Select Case CType(sender, MenuItem).Text.ToLower
            Case "copia" : bt_Copia_Click(Nothing, Nothing)
            Case "taglia" : bt_Taglia_Click(bt_Taglia, Nothing)
            Case "elimina" : bt_Taglia_Click(bt_Elimina, Nothing)
        End Select
    End Sub

    Private Sub btnMedie_Click(sender As Object, e As EventArgs) Handles btnQuantitaDiCuiAl.Click, btnMedie.Click
        Dim ROrig As Short = -1, Ss As String
        'inserisce il prossimo rigo di misurazioni
        If FGrid1.RowCount > 0 Then ROrig = FGrid1.CurrentCell.RowIndex
        Ss = lstQ(SubCor)(0, RigoCorrente).Value
        ' ControllaRigo validates the current row and returns -2 in ROrig to cancel. A row of kind
        ' R is validated a second time.
        ControllaRigo(ROrig)
        If ROrig = -2 Then Exit Sub
        Ss = lstQ(SubCor)(0, RigoCorrente).Value
        If RigoSpeciale(NoEditR.R, Ss) Then
            ControllaRigo(ROrig)
        End If
        Ss = lstQ(SubCor)(0, RigoCorrente).Value
        ' A C row is first processed through txtWord_KeyPress with no event.
        If RigoSpeciale(NoEditR.C, Ss) Then txtWord_KeyPress(Nothing, Nothing)
        If sender Is btnMedie Then
            OpzioniSemiSomma("+")
            Dim Prz As Boolean = False
            AggiungiUltimoRigo(Prz)
        Else
            'qmedie, qsemisomma
            Ss = GrSub.Rows(RigoCorrente).Cells(0).Value
            Call AggiungiRighi(0, -1)
            ' A ChrW(15) marker row is inserted when the current row is not empty or is the last
            ' one. If QuantitàVoce_Chiama leaves Comp at "rif", the row at RigoCorrente is removed
            ' again, and Comp is then reset to "computo".
            If Ss <> "" Or RigoCorrente = GrSub.RowCount - 1 Then GrSub.Rows.Insert(RigoCorrente, New Object() {"", ChrW(15)})
            QuantitàVoce_Chiama("")
            If Comp = "rif" Then GrSub.Rows.RemoveAt(RigoCorrente)
            Call AggiungiRighi(1, -1)
            HpicForm()
            Comp = "computo"
            TxtWord.Focus()
        End If
    End Sub

    Private Sub btnTondini_Click(sender As Object, e As EventArgs) Handles btnTondini.Click
        Stop
    End Sub

    Private Sub ReportImportiComputo()
        '*********************************************
        'IMPORTI DEL COMPUTO
        '***************************************************************
        Dim img As String = ImportoExtra
        ' The extra amount is cut to its first whitespace-separated token when it contains "°".
        If img.Contains("°") Then img = img.Split()(0)
        Dim X As Double = Val(CompattaMoneta(img))
        Dim Y As Double = TotalGen(0), Ty As Double = Y
        ' In offer mode the extra amount is ignored and the offer total replaces the plain total.
        If chOfferta.Checked Then X = 0 : Y = TotalGen(1) : Ty = Y
        Y += TotSalPrecedenti(0) + X 'SOMMA DELLE VOCI
        If chIncrementi.Checked Then Y = ConIncremento(Y, True)
        ssTotLordo.Text = Formatta(Y, "", "0,00")
        If prcRibasso <> 0 Then
            ssTotale.Text = "TOTALE LORDO"
            ssCapitolo.Text = "TOTALE LORDO"
        End If

        Dim S As Double = TotSalPrecedenti(2), M As Double = TotSalPrecedenti(3)
        Dim SC As Double = TotRibInc(2, SubCor), MC As Double = TotRibInc(3, SubCor)
        ' A mode of "4" computes the safety costs (S) through IncidenzeSM2 and caps them at SM(0).
        ' Otherwise, offer mode with a SAL computes them through IncidenzeOfferta, or else current
        ' totals are added and increments applied.
        If SM(2) = "4" Then
            '-------------------------------------------------------------
            IncidenzeSM2(Ty, 0)
            TotalGen(2) = Val(vSicurezza.ToString(nMoneta(""), nfi))
            S += TotalGen(2)
            If S > Val(SM(0)) Then S = Val(SM(0))
            '-------------------------------------------------------------
            IncidenzeSM2(TotRibInc(0, SubCor), SubCor)
            TotRibInc(2, SubCor) = Val(vSicurezza.ToString(nMoneta(""), nfi))
            SC = TotRibInc(2, SubCor)
            If SC > Val(SM(0)) Then SC = Val(SM(0))
        Else
            If NumSal > 0 And chOfferta.Checked Then
                IncidenzeOfferta(Ty, 0, S, True)
                SC = TotRibInc(2, SubCor)
            Else
                S += TotalGen(2)
                If chIncrementi.Checked Or chOfferta.Checked Then
                    S = ConIncremento(S, True)
                    SC = ConIncremento(SC, True)
                End If
            End If
        End If
        ' Labour (M) follows the same scheme with SM(5) and the cap at SM(3), and is zero when
        ' labour is not tracked.
        If Not ManoDoperaSi Then M = 0 : MC = 0
        If ManoDoperaSi Then
            If SM(5) = "4" Then
                '-----------------------------------
                IncidenzeSM2(Ty, 0)
                TotalGen(3) = Val(vManoDopera.ToString(nMoneta(""), nfi))
                M += TotalGen(3)
                If M > Val(SM(3)) Then M = Val(SM(3))
                '-----------------------------------
                IncidenzeSM2(TotRibInc(0, SubCor), SubCor)
                TotRibInc(3, SubCor) = Val(vManoDopera.ToString(nMoneta(""), nfi))
                MC = TotRibInc(3, SubCor)
                If MC > Val(SM(3)) Then MC = Val(SM(3))
            Else
                If NumSal > 0 And chOfferta.Checked Then
                    IncidenzeOfferta(Ty, 3, M, True)
                    MC = TotRibInc(3, SubCor)
                Else
                    M += TotalGen(3)
                    If chIncrementi.Checked Or chOfferta.Checked Then
                        M = ConIncremento(M, True)
                        MC = ConIncremento(MC, True)
                    End If
                End If
            End If
        End If

        ' The percentage is shown without sign. A positive prcRibasso is labelled as an increase.
        Dim RibS = prcRibasso.ToString("0.000", nfi).Replace("-", "")
        Dim NewRib As String = " Ribasso"
        If prcRibasso > 0 Then NewRib = " Aumento"
        ssTotRib.Text = NewRib
        Dim TIS As String = ""
        If S > 0 Then TIS = " - " & Formatta(S, "", "")
        If M > 0 Then TIS &= " - " & Formatta(M, "", "")
        ssTotSommano.Text = Formatta(Y + S + M, "", "")
        ssTotSicurezza.Text = Formatta(S, "", "")
        ssTotManoDopera.Text = Formatta(M, "", "")

        If TIS <> "" Then TIS = "=  (" & ssTotLordo.Text & TIS & ")" Else If prcRibasso <> 0 Then TIS = ssTotLordo.Text Else TIS = ""
        ' The discount applies to gross minus S and M. For an increase, S and M are zeroed so it
        ' applies to the whole gross.
        If prcRibasso > 0 Then TIS = "= " & ssTotLordo.Text : S = 0 : M = 0

        ssTotRibassoL.Text = TIS & " x " & RibS & "% ="
        ' For example, gross 1000, S 100 and prcRibasso -10 give (1000-100)*10/100=90, and the net
        ' is 1000-90=910.
        ssTotRibasso.Text = Formatta((Y - S - M) * Val(RibS) / 100, "", "")
        X = Val(CompattaMoneta(ssTotRibasso.Text))
        If prcRibasso < 0 Then X = -X
        ssTotNetto.Text = Formatta(Val(CompattaMoneta(ssTotLordo.Text)) + X, "", "")
        '*******************************************
        img = ImportoExtra
        If img.Contains("°") Then img = img.Split()(0)
        X = Val(CompattaMoneta(img))
        ' Repeats the computation for the current chapter (SubCor) using TotRibInc.
        Y = TotRibInc(0, SubCor)
        If chIncrementi.Checked Then Y = ConIncremento(TotRibInc(0, SubCor), True)
        Y += X
        If chOfferta.Checked Then Y = TotRibInc(1, SubCor)
        ssCapLordo.Text = Formatta(Y, "", "0,00")
        ssCapRib.Text = NewRib

        TIS = "" : If SC > 0 Then TIS = " - " & Formatta(SC, "", "")
        If MC > 0 Then TIS &= " - " & Formatta(MC, "", "")
        ssCapSommano.Text = Formatta(Y + SC + MC, "", "")
        ssCapSicurezza.Text = Formatta(SC, "", "")
        ssCapManoDopera.Text = Formatta(MC, "", "")

        If TIS <> "" Then TIS = "=  (" & ssCapLordo.Text & TIS & ")" Else If prcRibasso <> 0 Then TIS = ssCapLordo.Text Else TIS = ""

        ssCapRibassoL.Text = TIS & " x " & RibS & "% ="
        ssCapRibasso.Text = Formatta((Y - SC - MC) * Val(RibS) / 100, "", "")
        ' Math.Sign(-prcRibasso) subtracts the amount for a discount and adds it for an increase,
        ' e.g. -10 gives sign 1, so it is subtracted.
        ssCapNetto.Text = Formatta(Val(CompattaMoneta(ssCapLordo.Text)) - Math.Sign(-prcRibasso) * Val(CompattaMoneta(ssCapRibasso.Text)), "", "")
        '***************************************************************
        '***************************************************************

        VisualizzaReportImporti()
    End Sub

End Class
