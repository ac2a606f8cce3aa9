' Handles computo-sheet work for this form: adding each summary row into the grand and per-group
' totals, fitting a row amount to a width, locating the current article in FGrid1, and moving the
' text cursor. It also selects row blocks, writes lbDelegato edits back into lstQ, and links a
' row's quantity to another article. The routines share form state: RigoCorrente and
' ColonnaCorrente for the edited cell, Prz as an article offset from numPrez, SubCor for the
' active lstQ grid, and Comp for both mode and picker result. Linking runs
' btnQuantitaDiCuiAl_Click, then QuantitàVoce_Chiama and QuantitàVoce_Assegna, then
' lbDelegato_TextChanged to recompute.
Imports System.Runtime.InteropServices

Partial Public Class frmFoglioLavoro
    Inherits System.Windows.Forms.Form

#Region "Dichiarazioni"

#End Region

    ' ******************************** AggiornaTotali ********************************
    Private Sub AggiornaTotali(Iy As Short)
        ' *******************************************************************************
        Dim DaRis As Short = 0, Unit As Double, PrzUnit As String = "", DePrz As String = ""
        Dim ImpA As Double, ImpD As Double = 0, TTipR As Short, TipR As String
        Dim Rib As Double, cUnit As Double, ImpA1 As Double, cIdx As String

        ' Column 4 of the summary row is the group index: it picks the lstQ grid whose cell (0,0)
        ' holds the group's marker characters, and it is the second index into TotRibInc.
        TTipR = Val(GrRiepiloghi(4, Iy).Value)
        TipR = lstQ(TTipR)(0, 0).Value
        Articolo = GrRiepiloghi(2, Iy).Value : Indice = GrRiepiloghi(16, Iy).Value
        ' Calcolo Prezzo Unitario
        PrzUnit = PrezzoUnitario(Iy, "", GrRiepiloghi, "", False)
        ' PrezzoUnitario returns "a/b". Val stops at the slash, so Unit is a and cUnit is b. For
        ' example, "12.50/3.00" gives Unit 12.5 and cUnit 3.
        Unit = Val(PrzUnit)
        cUnit = Val(PrzUnit.Split(Chr(47))(1))
        DePrz = GrRiepiloghi(6, Iy).Value
        PrzUnit = GrRiepiloghi(7, Iy).Value
        ' With a quantity of 4 in column 7, ImpA is 50 and cUnit is 12. For CorpiDopera the next
        ' line turns these into 0.5 and 0.12.
        ImpA = Unit * Val(PrzUnit) : cUnit = cUnit * Val(PrzUnit)
        If Indice = "CorpiDopera" Then ImpA = ImpA / 100 : cUnit = cUnit / 100
        GrRiepiloghi(11, Iy).Value = ImpA.ToString(nMoneta, nfi)
        ' ImpD repeats the product without the CorpiDopera division. It takes the divided ImpA
        ' only when column 6 is "%%".
        ImpD = Unit * Val(PrzUnit)
        If DePrz = "%%" Then ImpD = ImpA
        IncidenzeSM1(ImpA, Iy, False)
        ' Formatting with nMoneta and reading the result back rounds ImpD to the currency decimals
        ' before it is added to any total.
        ImpD = Val(ImpD.ToString(nMoneta, nfi))
        ' Slot 0 of each total holds amounts, slot 1 the second price part, and slots 2 and 3 the
        ' vSicurezza and vManoDopera values. A group marked "©" is also added into group 0 of
        ' TotRibInc.
        TotalGen(0) += ImpD : TotRibInc(0, TTipR) += ImpD
        If TipR.Contains("©") Then TotRibInc(0, 0) += ImpD
        If TipR.Contains("¥") Then CapitoliSicurezza += ImpD
        TotalGen(1) += cUnit : TotRibInc(1, TTipR) += cUnit
        If TipR.Contains("©") Then TotRibInc(1, 0) += cUnit
        TotalGen(2) += Val(vSicurezza.ToString(nMoneta, nfi))
        TotRibInc(2, TTipR) += Val(vSicurezza.ToString(nMoneta, nfi))
        TotalGen(3) += Val(vManoDopera.ToString(nMoneta, nfi))
        TotRibInc(3, TTipR) += Val(vManoDopera.ToString(nMoneta, nfi))
    End Sub

    ' ********************************** ssResto_Click *******************************
    Private Sub ssResto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ssResto.Click, ssRestoH.Click
        ' ********************************************************************************
        If ModSel Then AttivaSelezione(0, 0)
        ' The quantity form is filled before it is shown modally, so the dialog opens on current
        ' data.
        frmQuantitàSal.ScriveQuantitàSal(0)
        frmQuantitàSal.ShowDialog()

    End Sub

    ' ********************************** chRibasso_Click *****************************
    Sub chRibasso_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chOfferta.Click, chRibasso.Click, chIncrementi.Click
        ' ********************************************************************************

        If ModSel Then AttivaSelezione(0, 0)
        ' One handler serves three check boxes. Checking chOfferta clears and locks chIncrementi,
        ' and unchecking it forces chIncrementi back on. Either way the whole computo is then
        ' recalculated.
        If sender Is chOfferta Then
            If chOfferta.Checked Then
                chIncrementi.Checked = False
                chIncrementi.Enabled = False
            Else
                chIncrementi.Checked = True
                chIncrementi.Enabled = True
            End If
            AggiornaComputo(True, True)
            ReportImportiComputo()
        End If
        If sender Is chIncrementi Then
            ' A call with e = Nothing comes from code, not a click. It does nothing when
            ' chIncrementi is hidden or already checked, and otherwise just checks it.
            If e Is Nothing And (Not chIncrementi.Visible Or chIncrementi.Checked) Then Exit Sub
            If e Is Nothing Then chIncrementi.Checked = True
        End If
        ' chOfferta has already refreshed the report above, and chRibasso skips the refresh, so
        ' only chIncrementi reaches ReportImportiComputo here.
        If Not (sender Is chRibasso Or sender Is chOfferta) Then ReportImportiComputo()
        VisualizzaReportImporti()
        GrigliaArticoli()
        ScriveFoglio(0)
    End Sub

    ' ******************************* CalcolaImportoRigo *************************
    Private Sub CalcolaImportoRigo(ByVal J As Short, Optional ByVal D As String = "")
        ' *************************************************************************
        Dim dfm As String = sDecim, decimM As Short = Decim(1), pezzi As String = GrSub(7, J).Value, vNum As String, K As Short = -1

        ' With no format flag passed, the row's own number sets the decimals. This happens only
        ' when the value sits alone in column 2 (and passes FormatoNumero) or alone in column 3.
        If D = "" Then
            Dim vNumero As String, vDecimali As String, vDecimali1 As String, vDecimali2 As String
            vNumero = GrSub(2, J).Value : vDecimali = GrSub(3, J).Value
            vDecimali1 = GrSub(4, J).Value : vDecimali2 = GrSub(5, J).Value
            If FormatoNumero(vNumero) And vDecimali & vDecimali1 & vDecimali2 = "" Then
                D = "/" : pezzi = vNumero : K = pezzi.IndexOf(".")
            End If
            If vDecimali <> "" And vNumero & vDecimali1 & vDecimali2 = "" Then
                D = "/" : pezzi = vDecimali : K = pezzi.IndexOf(".")
            End If
        End If
        ' K must be above 0, so a value that starts with the point, or a "/" passed in by the
        ' caller, keeps the sDecim format. The derived format never has fewer decimals than
        ' sDecim.
        If D = "/" And K > 0 Then
            dfm = "0." & New String("0"c, pezzi.Substring(K + 1).Length)
            If dfm.Length < sDecim.Length Then dfm = sDecim
        End If
        vNum = ""
        decimM = dfm.Length - 2
        ' Raffronta risultato con formato da non superare
        Do
            If decimM <= 0 Then
                vNum = Val(pezzi).ToString(dfm, nfi)
                Exit Do
            End If
            vNum = Val(pezzi).ToString(dfm, nfi)
            If vNum.Length > Decim(0) Then
                decimM -= 1 : dfm = "0." & New String("0"c, decimM)
                If dfm = "0." Then dfm = "0"
            Else
                Exit Do
            End If
        Loop
        ' A value still too wide with zero decimals is shown as a fill of "#" characters.
        If Len(vNum) > Decim(0) Then vNum = "#######"
        ' The cell is written and the sheet redrawn only when the text actually changes.
        If GrSub(7, J).Value <> vNum Then
            GrSub(7, J).Value = vNum
            ScriveFoglio(0)
        End If
    End Sub

    ' ****************************** SelezionaRigoCorrente ***********************
    Public Sub SelezionaRigoCorrente(Optional ByVal Flag As Boolean = False)
        ' *************************************************************************
        FGrid1.CurrentCell = Nothing
        ' Prz = 0 means no article is chosen, so the first article row is selected.
        If Prz = 0 Then
            If FGrid1.RowCount > 0 Then FGrid1.CurrentCell = FGrid1(2, 0)
        Else
            If Flag Then
                ' Column 1 of FGrid1 holds each article's first sheet row. The search finds the
                ' article whose range contains RigoCorrente, defaulting to the last article. It
                ' then sets Prz from column 2, relative to numPrez.
                Dim Iz As Short = FGrid1.Rows.Count - 1, RigCor As Short = RigoCorrente
                For Iy As Short = 0 To FGrid1.RowCount - 2
                    If RigCor >= Val(FGrid1(1, Iy).Value) And RigCor < Val(FGrid1(1, Iy + 1).Value) Then
                        Iz = Iy
                        Exit For
                    End If
                Next
                FGrid1.CurrentCell = FGrid1(3, Iz)
                Prz = Val(FGrid1(2, Iz).Value) - numPrez
            Else
                ' Without Flag, the row is found the other way round: by matching the absolute
                ' article number Prz + numPrez in column 2.
                For Iy As Short = 0 To FGrid1.RowCount - 1
                    If Val(FGrid1(2, Iy).Value) = Prz + numPrez Then
                        FGrid1.CurrentCell = FGrid1(2, Iy)
                        Exit For
                    End If
                Next
            End If
        End If
    End Sub

    ' ****************************** SommaImportiArticoli ************************
    Public Sub SommaImportiArticoli()
        ' *************************************************************************
        Dim ImpTot As Double = 0, stFm As String = "0,00" : lbRisult.Text = stFm
        Dim Iy As Short, TestoRigo As String
        For Iy = 0 To FGrid1.RowCount - 1
            ' Only rows whose first cell has Tag "1" are added. The amount text in column 8 is
            ' compacted before Val reads it.
            If FGrid1(0, Iy).Tag <> "1" Then Continue For
            TestoRigo = FGrid1(8, Iy).Value
            ImpTot += Val(CompattaMoneta(TestoRigo))
        Next
        ' verifica splittaggio decimali
        Dim Decim As String = "", RepStr As String = ""
        stFm = Formatta(ImpTot, Decim, RepStr) : If ImpTot = 0 Then stFm = "0,00"
        lbRisult.Text = stFm
    End Sub


    ' *************************** ControlloCursore ***************************
    Private Sub ControlloCursore(ByRef K As Short)
        ' *************************************************************************
        ' In caso il contenuto della cella sia più lungo dello spazio a disposizione
        ' gestisce manualmente il cursore del TextBox...

        Dim lung As Short = 0
        Dim vStart As Short = 0, vLine As Short = 0, LineStart As Short = 0
        Dim OldSelect As String = ""

        ' The key codes are the arrow keys: 38 up, 40 down, 37 left, 39 right.
        If K = 38 Then lung = -1
        If K = 40 Then lung = +1

        vStart = TxtWord.SelectionStart : LineStart = TxtWord.GetFirstCharIndexOfCurrentLine
        ' pCursor first holds the caret's column within its text-box line.
        pCursor = CShort(vStart - LineStart)

        If lung = -1 And oldLine = 0 Then Exit Sub

        vLine = TxtWord.GetFirstCharIndexFromLine(oldLine + lung)
        If vLine = -1 Then Exit Sub

        ' contenuto della nova riga
        ' Aggiorna numero di riga attuale (per non perdersi nei testi lunghi...
        If lung <> 0 Then
            OldSelect = GrSub(0, RigoCorrente + oldLine + lung).Value
            ' The sheet row that matches the target line is read from GrSub column 0. If it is
            ' shorter than the current column, the caret is placed at its end, and K becomes 0 so
            ' the key is treated as already handled.
            If pCursor > OldSelect.Length Then
                pCursor = OldSelect.Length
                TxtWord.SelectionStart = TxtWord.GetFirstCharIndexFromLine(oldLine + lung) + pCursor : K = 0
            End If
            oldLine += lung
        End If

        ' Aggiorna numero della colonna attuale
        lung = 0
        If K = 37 Then lung = -1
        If K = 39 Then lung = +1
        ' At the end pCursor holds an absolute character offset, moved by one for left and right.
        ' It is no longer a column.
        pCursor = CShort(vStart + lung)
    End Sub

    ' ***************************** bt_SelTutto_Click ******************************
    Private Sub bt_SelTutto_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bt_SelTutto.Click, bt_SelDati.Click, bt_SelArticolo.Click
        ' Seleziona articolo, lavorazioni e quantità o tutto il CAPITOLO ************
        Dim Iy As Short
        ' ListaSel gets a fresh array only outside selection mode, so an active selection keeps
        ' its marks.
        If Not ModSel Then ReDim ListaSel(GrSub.RowCount)
        If GrSub.RowCount <= 2 Then Exit Sub
        ' With no articles listed, or with bt_SelTutto, the block covers rows 1 to RowCount-2.
        ' This leaves out the first and last grid rows.
        If FGrid1.RowCount = 0 Then
            InizBl = 1 : FineBl = GrSub.RowCount - 2
        Else
            Iy = FGrid1.CurrentCell.RowIndex
            frmCerca.Visible = False
            If sender IsNot bt_SelTutto Then
                SelezionaArticolo(Iy, True, True, False, False)
                InizBl = Val(FGrid1(1, Iy).Value)
                ' bt_SelDati starts one row after the article's first row, so only its data rows
                ' are selected. The block ends just before the next article's first row, or at the
                ' end of lstQ(SubCor) for the last article.
                If sender Is bt_SelDati Then InizBl += 1
                FineBl = lstQ(SubCor).RowCount - 2
                If Iy < FGrid1.RowCount - 1 Then FineBl = Val(FGrid1(1, Iy + 1).Value) - 1
            Else
                InizBl = 1 : FineBl = GrSub.RowCount - 2
            End If
        End If
        ' Only the two block ends are marked with -1. AttivaSelezione then works from these marks.
        ListaSel(InizBl) = -1 : ListaSel(FineBl) = -1

        AttivaSelezione(-1, 0)
        ScriveFoglio(0)
        ' The block keys (Ctrl+C, Ctrl+X, Del) are read by TxtWord, not by the button clicked.
        TxtWord.Focus()

    End Sub

    ' ***************************** lbDelegato_TextChanged *********************************************************************
    Private Sub lbDelegato_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbDelegato.TextChanged
        ' **************************************************************************************************************************
        If Not Visible Then Exit Sub
        If NoDatiChanged = True Then Exit Sub
        If NoModifiche = True Then Exit Sub
        ' "¶" is the reset value written below. Setting it raises this event again, and this line
        ' stops that call.
        If lbDelegato.Text = "¶" Then Exit Sub
        Dim pUnit As Double = 0, dis As Boolean
        Dim pX As Short = FEdit.txtEdit.SelectionStart, pR As Short, pY As Short, Quantita As String, pQ As String

        ' Editing the final row first adds a new last row, so the quantity row written below
        ' always has a row after it.
        If RigoCorrente = lstQ(SubCor).RowCount - 1 Then dis = False : AggiungiUltimoRigo(dis)
        pR = RigoCorrente : pY = ColonnaCorrente + 1
        Quantita = lstQ(SubCor)(pY, pR).Value
        ' A Nothing sender comes from QuantitàVoce_Chiama. In that case the cell has already been
        ' changed and only the recalculation below runs. For CorpiDopera the work uses column 7.
        If sender Is Nothing Then
        ElseIf Indice = "CorpiDopera" Then
            pY = 7
        Else
            lstQ(SubCor)(pY, pR).Value = lbDelegato.Text
            ' QuantitàRigo fills pQ with the row quantity text. If that text is longer than 11
            ' characters, the old cell value and editor text are put back. The caret then moves
            ' back by the added length, but not below 0.
            pQ = "/" : QuantitàRigo(pR, pQ)
            If pQ.Length > 11 Then
                lstQ(SubCor)(pY, pR).Value = Quantita : FEdit.TestoEdit(-1, -1) = Quantita
                pX -= (lbDelegato.Text.Length - Quantita.Length) : If pX < 0 Then pX = 0
                FEdit.txtEdit.SelectionStart = pX
                lbDelegato.Text = "¶"
                Exit Sub
            End If
        End If

        ModificaQuantità(pR, pY, 0)
        ' Before any SAL (NumSal = 0), the contract amount follows the current grand total.
        If NumSal = 0 Then ImportoContratto = TotalGen(0)
        AggiornaPrimirighi()
        ReportImportiComputo()
        ScriveFoglio(0)
        CalcolaResto("", 0)
    End Sub

    ' *********************************** SoloQuantità1 ******************************
    Private Sub SoloQuantità1(ByVal P As Short, ByVal T As Short)
        ' Ricostruisce una riga di computo ad un solo rigo (descrittivo con quantita)**
        If Indice = "CorpiDopera" Then Exit Sub
        ' Nothing is rebuilt when no article is chosen or T is past the last row. A row containing
        ' Sgn is skipped unless it is a special Q row.
        If Prz = 0 Or T > GrSub.Rows.Count - 1 Then Exit Sub
        Dim vTipo As String = GrSub(0, T).Value
        If Not RigoSpeciale(NoEditR.Q, vTipo) Then If vTipo.Contains(Sgn) Then Exit Sub
        Dim iR(6) As String, stAr As String, YesDati As Boolean, nQ As Short
        ' Testi
        iR(0) = "" : iR(1) = ""
        iR(2) = GrSub(2, T).Value
        iR(3) = GrSub(3, T).Value
        iR(4) = GrSub(4, T).Value
        iR(5) = GrSub(5, T).Value
        iR(6) = GrSub(6, T).Value
        ' Verifica se il decimale è solo della MTj e quindi cancellalo..
        stAr = GrRiepiloghi(6, P).Value
        ' If column 5 only repeats the article's value from summary column 6, and column 6 is
        ' empty, it is not counted as data.
        If iR(5) = stAr And iR(6) = "" Then iR(5) = ""
        YesDati = False
        ' Verifica la presenza di qualsiasi altro dato se in Quantita c'è solo la formula EVITA un riscrittura indebita..
        For nQ = 2 To 5
            If iR(nQ) Is Nothing Then iR(nQ) = ""
            If iR(nQ) <> "" And YesDati Then GrSub(6, T).Value = "=" : Exit Sub
            If iR(nQ) <> "" Then YesDati = True
        Next
        If YesDati And RigoSpeciale(NoEditR.Q, vTipo) Then Exit Sub ' dettaglio col simbolo sg8, sg9
        If Not YesDati And RigoSpeciale(NoEditR.Q, vTipo) Then
            ' Va bene il Dettaglio col tasto sg8 o sg9...
        Else
            If Not YesDati Then Exit Sub
            ' For an ordinary row, the single value is cleared only if column 2 has no letters
            ' (lower and upper case are equal). It also needs a zero value or one equal to column
            ' 7.
            If iR(2).ToLower <> iR(2).ToUpper Then Exit Sub
            If Val(iR(2)) <> 0 And Val(iR(2)) <> Val(GrSub(7, T).Value) Then Exit Sub
            For nQ = 2 To 5 : GrSub(nQ, T).Value = "" : Next
        End If
        ' Copia il Decimale dall'articolo
        If stAr = "%" Then stAr = GrRiepiloghi(18, P).Value.split("¶")(0)
        GrSub(5, T).Value = stAr
        GrSub(6, T).Value = ""
        ScriveFoglio(0)

    End Sub

    ' ********************************** SoloQuantità2 ******************************
    Private Sub SoloQuantità2(Optional ByVal X As Short = 0)
        ' ****************************** SoloQuantità2 ******************************
        If Indice = "CorpiDopera" Then Exit Sub
        Dim J As Short = RigoCorrente, P As Short = Prz, T As Short = ColonnaCorrente
        If Prz = 0 Then Exit Sub
        Dim vTipo As String = GrSub(0, J).Value
        If Not RigoSpeciale(NoEditR.Q, vTipo) Then If vTipo.Contains(Sgn) Then Exit Sub
        ' Nothing happens for X = 0 or for a row already marked "=" in column 6.
        If X = 0 Or GrSub(6, J).Value = "=" Then Exit Sub
        '  Elimina ultima riga di computo composta solo dalla dQ=
        Dim YesDati As Boolean
        If X = -1 Then
        Else
            If X > 0 Then
                ' A positive X is compared with the VLinea boundaries. T becomes the first column
                ' whose boundary lies past X. With X = -1, the current column is kept.
                For T = 1 To 4
                    If X < VLinea(T) Then Exit For
                Next
            End If
            If T < 2 And GrSub(1, J).Value = "" Then T = 0 : Exit Sub
            If T = 1 Then LunghezzaCommento(J, X, CStr(GrSub(0, J).Value), "", 0, 0, T)
        End If
        If T = 0 Then Exit Sub
        If T = 1 Then T = 2
        ' Column 5 is cleared before the copy, so for T = 4 the column 7 value ends up in column
        ' 5. Column 6 then gets "=".
        GrSub(5, J).Value = "" : GrSub(T + 1, J).Value = GrSub(7, J).Value : GrSub(6, J).Value = "="
        ' pulisce anche le misure...
        If RigoSpeciale(NoEditR.Q, vTipo) Then
            GrSub(3, J).Value = "" : GrSub(4, J).Value = "" : GrSub(5, J).Value = ""
        End If
        ScriveFoglio(0)
    End Sub

#Region "Doppio click su una cella"

    ' *************************** btnQuantitaDiCuiAl_Click ************************
    Private Sub btnQuantitaDiCuiAl_Click(sender As Object, e As EventArgs)
        ' *****************************************************************************
        Dim vTipo As String = GrSub(0, RigoCorrente).Value, rg As Short = -1
        If FGrid1.RowCount > 0 Then rg = FGrid1.CurrentCell.RowIndex

        ' This default text explains the refusal when no article is chosen.
        Dim msg As String = "a finire In testa al Capitolo dove non sono ammessi dati numerici."

        If Prz = 0 Then

        Else
            Dim msg1 As String = "ad associarsi all'Art. """ + FGrid1(3, Math.Max(rg - 1, 0)).Value + """ che è un Prezzo ""a Corpo""."
            vTipo = GrSub(0, RigoCorrente).Value
            ' On a special C row, the check uses the previous article (rg-1). At the first article
            ' (rg = 0) the default text is shown.
            If RigoSpeciale(NoEditR.C, vTipo) Then
                ' Messaggio dei Tag speciali
                If rg = 0 Then GoTo btnQuantitaAppoggio_Click_01
                If FGrid1(5, rg - 1).Value = "Acorpo" Then
                    msg = msg1
                    GoTo btnQuantitaAppoggio_Click_01
                End If
            Else
                If FGrid1(5, rg).Value = "Acorpo" Then
                    msg = msg1
                    GoTo btnQuantitaAppoggio_Click_01
                End If
            End If

            ' Aggiunge il Rigo Speciale
            AggiungiRighi(0, -1) : If RigoSpeciale(NoEditR.R, vTipo) Then CurrentRow += 1 : ClicSuRigo(VLinea(0) + 1, CurrentRow * hCar, -1, Nothing) : VisualizzaPannelli()

            ' Se üDati allora aggiungi una riga prima e metti "Appoggio" (Tag QuantitàDiCuiAl)
            If GrSub(0, RigoCorrente).Value <> "" Or RigoCorrente = GrSub.RowCount - 1 Then
                ' A blank row is inserted when the current row has text or is the last row.
                ' Clearing msg records that the insert happened.
                msg = "" : GrSub.Rows.Insert(RigoCorrente, "", Chr(15))
            End If

            ' Chiama per associare l'articolo Sorgente
            QuantitàVoce_Chiama("")
            ' If Comp is still "rif" after the picker, no source was chosen, so the inserted row
            ' is removed again.
            If Comp = "rif" And msg = "" Then GrSub.Rows.RemoveAt(RigoCorrente)

            AggiungiRighi(1, -1)
            ' Comp is reset to "computo" here, because QuantitàVoce_Chiama leaves it as "rif" when
            ' the picker is cancelled.
            HpicForm() : Comp = "computo" : TxtWord.Focus() : Exit Sub

        End If

btnQuantitaAppoggio_Click_01:
        MsgBox("Operazione non consentita!" & vbCrLf & "La quantità di cui al numero ? andrebbe " & msg)
        TxtWord.Focus()
    End Sub

    ' ************************************* QuantitàVoce_Chiama **********************
    Private Sub QuantitàVoce_Chiama(Optional ByVal F As String = "")
        ' **********************************************************************************

        Dim bkpComp As String = Comp : Comp = "rif"
        ' Comp tells frmRiepilogo to run as a picker, optionally with the n field taken from F.
        ' After the dialog, a value still starting with "rif" means no choice was made.
        If F <> "" Then Comp = "rif" & FunzioniRif(F, "n", "§")
        frmRiepilogo.ShowDialog()
        If Comp.StartsWith("rif") Then Exit Sub

        ' Rigo Corrente
        Dim RigCor, RigRif As Short, PrzRif As Short, Ok As Boolean, [oR] As String, Iy As Short, vocVT As String
        RigCor = RigoCorrente : vocVT = GrSub(0, RigCor).Value : Ok = False
        ' The picker leaves "x/y" in Comp. PrzRif comes from x (made positive) and RigRif from y.
        ' Comp then goes back to its earlier value.
        PrzRif = Math.Abs(Val(Comp.Split(Chr(47))(0))) : RigRif = Val(Comp.Split(Chr(47))(1))
        Comp = bkpComp

        ' Rigo Sorgente
        [oR] = "*" & Sgn : FunzioniRif([oR], "n", RigRif.ToString)
        FunzioniRif([oR], "c", PrzRif.ToString)
        ' Converte dal riferimento assoluto a quello relativo
        RigRif -= numPrez
        ' GrRiepiloghi is indexed relative to numPrez, so the absolute number is shifted before
        ' column 7 (the quantity) is read. The number is restored afterwards.
        Iy = RigRif
        ' Aggiorna la tag Quantità di cui a..
        Dim Qnt As String = GrRiepiloghi(7, Iy).Value : FunzioniRif([oR], "q", Qnt)

        ' *** Prepara la stringa per i riferimenti (con assegnazione eventuale)...
        RigRif += numPrez
        QuantitàVoce_Assegna([oR], RigRif)
        ' QuantitàVoce_Assegna sets RigRif to 0 when the link would form a cycle. The row is then
        ' left unchanged.
        If RigRif = 0 Then TxtWord.Focus() : Exit Sub
        GrSub(0, RigoCorrente).Value = [oR] : ClicSuRigo(VLinea(0) + 1, CurrentRow * hCar, -1, Nothing)
        ' Lancia la procedura che aggiorna il testo
        StringaRiferimenti([oR], Prz + numPrez, RigRif)

        ' A Nothing sender makes the handler skip the label text and only recalculate quantities
        ' and totals.
        lbDelegato_TextChanged(Nothing, Nothing)

    End Sub

    ' *************************************** QuantitàVoce_Assegna **************************
    Private Sub QuantitàVoce_Assegna(ByVal RigCor As String, ByRef Iy As Short)
        '*******************************************************************************
        Dim J As Short = SubCor
        J = Val(FunzioniRif(RigCor, "c", "§"))
        ' rifArt lists eight-digit pairs of four-digit article numbers separated by commas. ArtAtt
        ' is the calling article's number.
        Dim rifArt As String = "," & StringaRif(J), ArtAtt As String = (Prz + numPrez).ToString("0000")
        Dim nuovoArt As String = Chr(44) & Iy.ToString("0000"), oldPos As Short
        ' A pair "Iy followed by ArtAtt" already in the list is a direct loop. That branch is
        ' empty, so it falls through to the refusal below.
        If rifArt.Contains(nuovoArt.Substring(1) & ArtAtt) Then
            ' Già associato
        Else
            ' Verifica eventuale ciclo chiuso
            Do
                ' Each ",Iy" occurrence is checked in turn. When none are left, the link is
                ' accepted and Iy keeps its value.
                oldPos = InStr(oldPos + 1, rifArt, nuovoArt)
                If oldPos = 0 Then Exit Sub
                ' OldAtt is the four digits after ",Iy". If OldAtt is paired with ArtAtt, the loop
                ' is indirect. For example, with ",00120034,00340007", Iy 12 and ArtAtt 0007,
                ' OldAtt is 0034 and "00340007" is found.
                Dim OldAtt As String = Mid(rifArt, oldPos + 5, 4)
                If InStr(rifArt, OldAtt & ArtAtt) > 0 Then Exit Do
            Loop
        End If
        ' RigCor is reused as the message text. Setting Iy to 0 tells the caller to abandon the
        ' link.
        RigCor = "Impossibile assegnare la quantità di cui al n." & Format(Iy, "") & " perchè questo contiene un riferimento (diretto o indiretto) proprio all'articolo chiamante."
        RigCor &= vbCrLf & "Ciò renderebbe impossibile la convergenza delle quantità in gioco."
        MsgBox(RigCor) : Iy = 0 : Exit Sub
    End Sub

#End Region

    ' *************************** btnQuantitaVociLista_Click *****************
    Private Sub btnQuantitaVociLista_Click(sender As Object, e As EventArgs) Handles btnQuantitaVociLista.Click
        '*********************************************************************
        Dim vAdd As Boolean = True, gruppo As Short = 0
        ' QuantitàVoce_Lista receives vAdd as True and group 0.
        QuantitàVoce_Lista(vAdd, gruppo)

    End Sub

End Class
