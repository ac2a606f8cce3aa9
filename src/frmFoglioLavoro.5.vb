' Renders worksheet rows and cells from grid data, saves and loads the client's price list file,
' saves and loads a block of grid rows in a temp file, and resolves article data from
' ListaCorretti, ListaInterni and listaCorpi. Each of these lists holds a key entry followed by
' its tab-separated data entry, so each lookup finds the key with IndexOf and reads index+1.
' ListaPrezziLegge reads the file and fills GrR rows through the second CercaArticolo. It then
' drops entries that point outside the sheets, sorts the rows, and asks for a recalculation. The
' shared Indice and Articolo values select each lookup, and both are swapped temporarily around
' ArticoloDiTariffa calls.
Imports System.Math
Imports CompWord24.MieVariabili
Imports CompWord24.Module1
Imports CompWord24.GestioneDataGrid
Partial Public Class frmFoglioLavoro
    Inherits System.Windows.Forms.Form



    Private Sub ScriveRigo(ByRef E As String, S As Int16, T As Int16)
        ' e2 keeps the untouched text for the RigoSpeciale tests, because E is rewritten below
        ' and, being ByRef, the caller also receives the rewritten text.
        Dim e2 As String = E

        If S = 1 Then
            Debugger.Break()
            ' S stays 1 only when the row carries the ACorpo marker and is not a No row; otherwise
            ' it falls back to the narrow case.
            If RigoSpeciale(Module1.NoEditR.No, e2) Or Not RigoSpeciale(Module1.NoEditR.ACorpo, e2) Then S = 0
        End If

        ' ChrW(16) is the separator that ListaPrezziLegge puts in "Prezzo" & ChrW(16) & "a Corpo",
        ' so it is shown as a space.
        E = E.Replace(ChrW(16), " ")
        E = E.Replace(Sgn, " ")
        Dim Y As Int16 = CurrentRow * hCar
        Fonte(0, 8, 1, 0, 0)

        ' With S = 0 the width runs from VLinea(0) to VLinea(1), or to VLinea(4) for CorpiDopera;
        ' with S = 1 it always spans to VLinea(4).
        If S = 0 Then
            Dim W As Int16 = CInt(VLinea(1) - VLinea(0))
            If Indice = "CorpiDopera" Then W = CInt(VLinea(4) - VLinea(0))

            Rettangolo(FondoCol1, CInt(VLinea(0)), Y, W, hCar, Nothing)
        Else
            Rettangolo(FondoCol1, CInt(VLinea(0)), Y, CInt(VLinea(4) - VLinea(0)), hCar, Nothing)
        End If


        ' Special rows are checked in the order Q, M, R, ACorpo; the first match hands the row to
        ' its own writer and nothing else is written here.
        If RigoSpeciale(Module1.NoEditR.Q, e2) Then
            ScriveRigoVoceNum(E, -1, S)
            Exit Sub

        ElseIf RigoSpeciale(Module1.NoEditR.M, e2) Then
            ScriveRigoMedie(-1, -1)
            Exit Sub

        ElseIf RigoSpeciale(Module1.NoEditR.R, e2) Then
            ScriveRigoRiferimento(E, -1)
            Exit Sub

        ElseIf RigoSpeciale(Module1.NoEditR.ACorpo, e2) Then
            ScriveRigoACorpo(-1)
            Exit Sub
        End If


        ' Y from CurrentRow * hCar served only the call above; the text call receives 0.
        Y = 0
        If Indice = "CorpiDopera" Then
            ' lstQ is read at row T - 1 in column 0 for the current SubCor sheet.
            AvanzamentoQuantitaCorpi(CStr(lstQ(SubCor)(0, T - 1).Value), E, T)
            Y = 0
        End If


        Fonte(0, 9, 0, 0, 0)
        Testo(E, TestoCol, Y, 0, Nothing)
    End Sub

    Private Sub ScriveCelle(T As Int16)
        ' A row whose column 1 is empty produces no output at all.
        If GrSub(1, T).Value = "" Then Exit Sub


        Fonte(0, 8, 1, 0, 0)

        Dim E As String
        E = CStr(GrSub(2, T).Value)
        Dim Tot As Single = 0
        If E <> "" Then
            Rettangolo(VLinea(0), CurrentRow * hCar, CInt(VLinea(1) - VLinea(0)), hCar)
            Testo(E, TestoCol, 1, 0, Nothing)
        End If

        For y = 1 To 3
            E = CStr(GrSub(y + 2, T).Value)
            If E <> "" Then
                ' Cells containing cSmS are blanked here; SemiSomme writes those cells in columns
                ' 4 and 5.
                If E.Contains(cSmS) Then E = ""
            End If
            ' For CorpiDopera the first of the three cells is skipped, the second shows Tot and
            ' the third shows column 7 of lstQ.
            If Indice = "CorpiDopera" Then
                If y = 1 Then

                    Continue For
                ElseIf y = 2 Then

                    E = Tot.ToString("0.000", nfi) & "%"
                    Fonte(0, 8, 0, 0, 0)

                ElseIf y = 3 Then

                    E = CStr(lstQ(SubCor)(7, T).Value)
                    ' With column 7 holding "12.5", the fixed columns receive "12.500%" from Tot
                    ' plus Val(E), formatted with nfi to three decimals.
                    ScriveColonneFisse("", T, (Tot + Val(E)).ToString("0.000", nfi) & "%")

                    E = E & "%"
                End If
            End If
            If y = 3 And E = "Acorpo" Then E = ""

            ' Cells are inset by one pixel on each side: with VLinea(1)=100 and VLinea(2)=160 the
            ' cell starts at 101 and is 58 wide, and it is hCar-2 high.
            Dim x As Int16 = CInt(VLinea(y + 1))
            Rettangolo(FondoCol1, CInt(VLinea(y) + 1), CurrentRow * hCar + 1, CInt(x - VLinea(y) - 2), hCar - 2, Nothing)
            Testo(E, TestoCol, 1, 0, Nothing)

        Next
    End Sub
    ''' <summary>
    ''' Handles only grid columns 4 and 5 (y = 2 and 3); a cell shows up here only if it contains
    ''' cSmS.
    ''' </summary>
    Private Sub SemiSomme(T As Int16)

        For y = 2 To 3
            Dim e As Object = GrSub(y + 2, T).Value
            If e Is Nothing Then e = ""

            If e.Contains(cSmS) Then
                ' One trailing cSmS is removed before the text is output.
                If e.EndsWith(cSmS) Then e = e.Substring(0, e.Length - 1)
                Fonte(0, 7, 0, 1, 0)
                Rettangolo(FondoCol1, CInt(VLinea(y) + 1), CurrentRow * hCar + 1, CInt(VLinea(y + 1) - VLinea(y) - 4), 10, Nothing)
                Testo(e, TestoCol, 1, 0, Nothing)
                ' The measured width of the text sets the width of the second band, which starts
                ' 11 below the row top and holds "2" in the smaller font.
                Dim h As Int16 = CInt(wTesto(e).Width)
                Fonte(0, 5, 0, 0, 0)
                Rettangolo(FondoCol1, CInt(VLinea(y) + 1), CurrentRow * hCar + 11, CInt(VLinea(y + 1) - h / 2 - VLinea(y)), 8, Nothing)
                Testo("2", TestoCol, 1, 0, Nothing)
            End If
        Next

    End Sub
    Private Sub UltimoRigoVuoto(Optional KeyCode As Int16 = 0)


    End Sub

    Public Sub ListaPrezziScrive()


        Dim Ny As Int16 = GrRiepiloghi.ColumnCount - 1
        ' Exits when the grid holds only row 0, the placeholder that ListaPrezziLegge reinserts
        ' after sorting.
        If GrRiepiloghi.RowCount = 1 Then Exit Sub

        Dim s As Int16 = FreeFile()
        FileOpen(s, Cliente & "_Art", OpenMode.Output)

        Dim GrRigo(GrRiepiloghi.ColumnCount) As String
        Dim Rg As Int16
        For Rg = 1 To GrRiepiloghi.RowCount - 1
            For Cl = 0 To GrRiepiloghi.ColumnCount - 1
                GrRigo(Cl) = GrRiepiloghi(Cl, Rg).Value
            Next
            Dim Riga, CodAlf As String
            Riga = CStr(GrRiepiloghi(0, Rg).Value)
            ' The key joins columns 16, 2 and 17 with ¶, the same three parts that
            ' ListaPrezziLegge and CercaArticolo split back apart.
            CodAlf = GrRiepiloghi(16, Rg).Value + "¶" + GrRiepiloghi(2, Rg).Value + "¶" + GrRiepiloghi(17, Rg).Value
            ' Record fields 0-5 are the trimmed column 0, the key, then columns 4, 5, 7 and 11,
            ' separated by tabs.
            Riga = Riga.Trim + vbTab + CodAlf + vbTab + GrRiepiloghi(4, Rg).Value + vbTab + GrRiepiloghi(5, Rg).Value + vbTab + GrRiepiloghi(7, Rg).Value + vbTab + GrRiepiloghi(11, Rg).Value
            ' With an empty first key part, columns 14, 3, 6, 20 and 22 become fields 6-10, which
            ' the second CercaArticolo reads back as L(6) to L(10).
            If CodAlf.Split("¶"c)(0) = "" Then _
                Riga = Riga + (vbTab + GrRiepiloghi(14, Rg).Value + vbTab + GrRiepiloghi(3, Rg).Value + vbTab + GrRiepiloghi(6, Rg).Value + vbTab + GrRiepiloghi(20, Rg).Value + vbTab + GrRiepiloghi(22, Rg).Value)
            ' TrimEnd drops trailing tabs left by empty columns.
            PrintLine(s, Riga.TrimEnd)
        Next
        FileClose(s)


    End Sub
    Public Sub ListaPrezziLegge(ByRef Lst() As DataGridView, GrR As DataGridView, Optional Cl As String = "", Optional LetturaCorpi As Boolean = False)
        Dim Rg As String, ArtCliente As String
        Dim R As Int16 = 0
        Dim NRes As Int16
        Dim Nriga As Integer
        ' Row 0 is left as a placeholder and removed at the end, so the first record read lands at
        ' R = 1.
        GrR.RowCount = 1
        GrR.ColumnCount = ColListaR
        If Cl = "" Then Cl = Cliente
        ArtCliente = Cl & "_Art"

        Dim FileArt() As String = LeggeScriveFile(Cl & "_Art", "", "R", True, Nothing)

        Dim cmbIndice As String, Inc As String, OldInc As String
        Dim NMis As String, Tar As String, Alf As String
        cmbIndice = "" : Inc = "" : OldInc = "" : NMis = "" : Tar = "" : Alf = ""
        For j As Int16 = 0 To FileArt.Length - 1
            ' Lines without a tab are not records and are skipped.
            If Not FileArt(j).Contains(vbTab) Then Continue For

            Dim v() As String = FileArt(j).Split(vbTab)
            Dim Z() As String = v
            ' Padding to 25 elements lets later indexes such as v(4), or L(9) and L(10) in
            ' CercaArticolo, exist even for short lines.
            ReDim Preserve v(24)
            ' Column 0 is padded to five characters so the text sort below orders numbers: "    7"
            ' comes before "   12".
            GrR.Rows.Add(v(0).PadLeft(5), "", v(1), "", v(2), v(3), "", v(4))
            Dim x As Int16 = GrR.RowCount - 1
            R = R + 1

            CercaArticolo(R, GrR, v, False)
            ' If the lookup left column 16 empty, Indice, Articolo and the third part are taken
            ' straight from the record's key.
            If GrR(16, R).Value = "" Then
                Indice = v(1).Split("¶"c)(0)
                Articolo = v(1).Split("¶"c)(1)

                GrR(17, R).Value = v(1).Split("¶"c)(2)

                GrR(2, R).Value = Articolo
                GrR(16, R).Value = Indice
            End If
            NRes = Val(GrR(4, R).Value)

            ' Records whose sheet number in column 4 exceeds SubNum are removed, and R steps back
            ' so the next record reuses the slot.
            If NRes > Module1.SubNum Then
                If R = 0 Then GrR.RowCount = 0 Else GrR.Rows.RemoveAt(R)
                R -= 1

                Continue For
            End If
            Articolo = CStr(GrR(2, R).Value)

            Indice = CStr(GrR(16, R).Value)


            Nriga = CInt(Val(GrR(4, R).Value))
            ' GrR(5, R).Value + 1 is added numerically, so a stored "3" addresses row 4 of the
            ' sheet.
            NRes = Val(GrR(5, R).Value + 1)
            Dim Col As String = CStr(GrR(6, R).Value)

            ' An entry past its sheet's last row is dropped; later entries are still read.
            If NRes > Lst(Nriga).Rows.Count - 1 Then GrR.Rows.RemoveAt(R) : R -= 1 : Continue For


            Dim cSt As String = Lst(Nriga)(1, NRes).Value
            If cSt Is Nothing Then cSt = ""

            If Col = "Acorpo" Then
                Rg = CStr(GrR(7, R).Value)
                ' A missing, zero or non-numeric quantity becomes "1.00", which is written back to
                ' the grid and to the sheet's columns 3 and 7.
                If Val(Rg) = 0 Then Rg = "1.00"
                GrR(7, R).Value = Rg
                Lst(Nriga)(0, NRes).Value = "Prezzo" & ChrW(16) & "a Corpo"
                Lst(Nriga)(3, NRes).Value = Rg
                Lst(Nriga)(5, NRes).Value = Col
                Lst(Nriga)(6, NRes).Value = "="
                Lst(Nriga)(7, NRes).Value = Rg
            End If

            ' Any other entry clears column 1 of a sheet row that still carries the ACorpo marker.
            If Col <> "Acorpo" And RigoSpeciale(Module1.NoEditR.ACorpo, cSt) Then Lst(Nriga)(1, NRes).Value = ""
        Next
        ' The placeholder row is removed before sorting on column 0 and then reinserted at 0, so
        ' ListaPrezziScrive can start from row 1.
        GrR.Rows.RemoveAt(0)
        OrdinamentoColonna(GrR, 0, 1)
        GrR.Rows.Insert(0)
        If Not (RaffrontoInCorso) Then NuovoRicalcolo(Lst, LetturaCorpi)
    End Sub
    ''' <summary>
    ''' C = -1 loads the temp file into the two grids; any other value writes it from
    ''' GrBloccoArticoli only.
    ''' </summary>
    Private Sub BloccoCWD(C As Int16)

        Dim Intest As String = ""
        Dim ss As Int16 = FreeFile()
        Dim Pth As String = IngObneNix & "Temp\Blocco_Cwd"

        If C = -1 Then
            If Dir(Pth) = "" Then Exit Sub

            FileOpen(ss, Pth, OpenMode.Input)
            While Not (EOF(ss))
                Intest = LineInput(ss)
                ' Leading lines with an empty first field fill GrBloccoRighi; the first line with
                ' a non-empty first field and every line after it go to GrBloccoArticoli.
                If Intest.Split(vbTab)(0) <> "" Then
                    GrBloccoArticoli.Rows.Add(Intest.Split(vbTab))
                    Exit While
                End If
                GrBloccoRighi.Rows.Add(Intest.Split(vbTab))
            End While
            While Not (EOF(ss))
                Intest = LineInput(ss)
                GrBloccoArticoli.Rows.Add(Intest.Split(vbTab))
            End While
        Else

            ' Both exits happen before FileOpen, so no file is left open.
            If GrBloccoArticoli.RowCount = 0 Then Exit Sub

            FileOpen(ss, Pth, OpenMode.Output)

            For cy As Int16 = 0 To GrBloccoArticoli.RowCount - 1
                LeggeRigoGriglia(Intest, GrBloccoArticoli, cy, 0, 0)

                PrintLine(ss, Intest)

            Next

        End If



        FileClose(ss)


    End Sub


    ''' <summary>
    ''' Iy = -1 writes every ListaCorretti entry to ArticoliLavoro, one per line, and returns
    ''' without a lookup.
    ''' </summary>
    Public Sub CercaArticolo(Iy As Int16, Optional GrR As DataGridView = Nothing)
        ' cerca nella lista corretta la riga del codice cWd precedentemente letto
        ' legge la riga e la assegna alla griglia

        Dim Ind As Int16
        Dim S As String = ""

        If Iy = -1 Then

            Dim f As Int16 = FreeFile()
            FileOpen(f, CartellaCorrente & "\" & "ArticoliLavoro", OpenMode.Output)
            For Ind = 0 To ListaCorretti.Count - 1
                PrintLine(f, ListaCorretti(Ind))
            Next
            FileClose(f)
            Exit Sub
        End If
        ' Without a grid argument the lookup fills GrBloccoArticoli.
        If GrR Is Nothing Then GrR = GrBloccoArticoli




        Dim V() As String

        ' variabili della ricerca
        If Indice = "CorpiDopera" Then
            Ind = CInt(listaCorpi.IndexOf(Articolo))
            If Ind = -1 Then Exit Sub
            V = listaCorpi(Ind + 1).Split(vbTab)
        Else
            S = GrR(17, Iy).Value
            If S Is Nothing Then S = ""
            ' The key is Indice¶Articolo¶column 17, matching the layout written by
            ' ListaPrezziScrive.
            Ind = CInt(ListaCorretti.IndexOf(Indice & "¶" & Articolo & "¶" & S))


            ' On a miss, a new key entry and data entry are appended to ListaCorretti from the row
            ' itself, so later lookups find it.
            If Ind = -1 Then
                Dim Tariffa As String = ""
                Dim Descrizi As String = ""
                Dim UMis As String = ""

                ' è stata inserita una nuova voce senza alfa
                ' controlla se esiste tariffa, riferimento e descrizione per l'articolo

                If Indice <> "Prezzi Interni" Then
                    If S <> "" Then
                        CercaArticolo(Iy, GrR, {"-", Indice & "¶" & S & "¶"}, False)
                        If GrR(18, Iy).Value = "¶/" Then
                            ' Articolo is temporarily set to the column 17 code for
                            ' ArticoloDiTariffa, then restored.
                            Dim A As String = Articolo : Articolo = S : Dim B As String = "", C As String = "", D As String = ""
                            Module1.ArticoloDiTariffa(Tariffa, Descrizi, B, C, D)
                            GrR(18, Iy).Value = Tariffa & "¶" & Descrizi & "/"
                            Articolo = A
                        End If
                    End If
                End If

                ListaCorretti.Add(Indice & "¶" & Articolo & "¶" & S)
                S = ""
                For Ind = 1 To GrR.ColumnCount - 1
                    Dim Cella As String = CStr(GrR(Ind, Iy).Value)
                    If Cella Is Nothing Then Cella = ""
                    ' Columns 2, 16 and 17 are already in the key and are stored empty; columns
                    ' 19-22 are stored empty when zero; column 18 is kept.
                    Select Case Ind
                        Case 18
                        Case 2, 16, 17
                            Cella = ""
                        Case 19, 21
                            If Val(Cella) = 0 Then Cella = ""
                        Case 20, 22
                            If Val(Cella) = 0 Then Cella = ""
                    End Select
                    S = S & Cella.Trim & vbTab
                Next
                ' The data entry starts at grid column 1, so data field k belongs to grid column
                ' k+1, which is why the copy below reads V(5) into column 6.
                ListaCorretti.Add(S.TrimEnd)
                Exit Sub

            Else
                V = ListaCorretti(Ind + 1).Split(vbTab)
            End If
        End If
        ReDim Preserve V(23)


        GrR(1, Iy).Value = V(0)
        GrR(6, Iy).Value = V(5)
        GrR(3, Iy).Value = V(2)
        GrR(14, Iy).Value = V(13)
        GrR(15, Iy).Value = V(14)
        GrR(8, Iy).Value = V(7)
        GrR(9, Iy).Value = V(8)
        GrR(19, Iy).Value = V(18)
        GrR(20, Iy).Value = V(19)
        GrR(21, Iy).Value = V(20)
        GrR(22, Iy).Value = V(21)

        ' S still holds column 17 here only after a ListaCorretti hit, and column 18 is then
        ' refreshed through the "-" lookup.
        If S <> "" Then
            CercaArticolo(Iy, GrR, {"-", Indice & "¶" & S & "¶"}, False)
        End If

    End Sub

    Public Sub CercaArticolo(Iy As Int16, GrR As DataGridView, ByRef L() As String, Optional Old As Boolean = False)
        ' se Indice Articolo legge da ListaCorretti e li assegna alla griglia
        'se Indice="-" legge solo i dati del Calepino
        Dim Alfa As String = "", S As String = ""
        Dim V() As String = {}
        Dim Ind As Int16
        ' L(0) = "-" skips the main lookup and resolves only the Alfa key in L(1) into column 18.
        If L(0) = "-" Then
            Alfa = L(1)

        Else

            ' An empty first key part means the record carries its own data, read from file fields
            ' 6-10; Old leaves the row untouched.
            If L(1).Split("¶"c)(0) = "" Then
                If Old Then Exit Sub

                If L.Length > 10 Then
                    GrR(20, Iy).Value = L(9)
                    GrR(22, Iy).Value = L(10)
                End If
                GrR(2, Iy).Value = L(1).Split("¶")(1)
                GrR(14, Iy).Value = L(6)
                GrR(6, Iy).Value = L(8)
                GrR(3, Iy).Value = L(7)
                Exit Sub
            ElseIf L(1).StartsWith("Prezzi Interni¶") Then
                Ind = CInt(ListaInterni.IndexOf(L(1).Split("¶"c)(1)))
                If Ind = -1 Then Exit Sub
                ' A tab is prepended so that V(c) lines up with grid column c.
                S = vbTab & ListaInterni(Ind + 1)
            ElseIf L(1).StartsWith("CorpiDopera¶") Then
                Ind = CInt(listaCorpi.IndexOf(L(1).Split("¶"c)(1)))
                If Ind = -1 Then Exit Sub
                S = vbTab & listaCorpi(Ind + 1)
            Else

                Ind = CInt(ListaCorretti.IndexOf(L(1)))
                If Ind = -1 Then Exit Sub

                S = vbTab & ListaCorretti(Ind + 1)
            End If
            V = S.Split(vbTab)
            ReDim Preserve V(23)
            Alfa = L(1).Split("¶"c)(2)
            ' With no grid, the padded data is handed back through the ByRef L.
            If GrR Is Nothing Then L = V : Exit Sub

            GrR(1, Iy).Value = V(1)
            GrR(2, Iy).Value = L(1).Split("¶"c)(1)
            GrR(6, Iy).Value = V(6)
            GrR(3, Iy).Value = V(3)
            GrR(8, Iy).Value = V(8)
            GrR(9, Iy).Value = V(9)
            GrR(14, Iy).Value = V(14)
            GrR(15, Iy).Value = V(15)
            GrR(16, Iy).Value = L(1).Split("¶"c)(0)
            GrR(17, Iy).Value = Alfa
            GrR(19, Iy).Value = V(19)
            GrR(20, Iy).Value = V(20)
            GrR(21, Iy).Value = V(21)
            GrR(22, Iy).Value = V(22)
        End If

        If Alfa <> "" Then
            ' A bare code becomes the key prefix¶code¶ form used in ListaCorretti.
            If Not Alfa.Contains("¶"c) Then Alfa = L(1).Split("¶"c)(0) & "¶" & Alfa & "¶"c
            Ind = CInt(ListaCorretti.IndexOf(Alfa))

            If Ind >= 0 Then
                S = vbTab & ListaCorretti(Ind + 1)
                V = S.Split(vbTab)
                ' V(6) comes from the tab-prefixed entry, so column 18 receives the entry's sixth
                ' field.
                GrR(18, Iy).Value = V(6)

            Else


                ' Indice is left set to the key's prefix after this branch; only Articolo is
                ' restored.
                Indice = L(1).Split("¶"c)(0)
                Dim Tar As String = "", A As String = Articolo
                Articolo = Alfa.Split("¶"c)(1)


                Dim zM As String = "", Des As String = "", B As String = "", C As String = ""
                Module1.ArticoloDiTariffa(Tar, Des, zM, B, C)
                GrR(18, Iy).Value = Tar & "¶" & Des
                Articolo = A
            End If

        ElseIf GrR Is Nothing Then
            L = V
        End If

    End Sub

    Private Sub QuantitàVoce_Legge(Ny As Int16, R As String, Rif As Int16)
        ' R must contain a tab; the text before the first tab is the code handed to FunzioniRif.
        Dim x As Int16 = CInt(R.IndexOf(vbTab))
        Dim c As String = CStr(R.Substring(0, x))
        R = CStr(R.Substring(x))
        If Ny > 0 Then
            ' For Ny above 0, Rif is subtracted from the number FunzioniRif returns for the code,
            ' and the result goes to StringaRiferimenti with Ny offset by numPrez.
            Dim RifArt As Int16 = CInt(Val(FunzioniRif(c, "n", "§")) - Rif)
            FunzioniRif(c, "n", RifArt.ToString)
            StringaRiferimenti(c, CShort(Ny + Me.numPrez), RifArt)
        End If
        R = c & R
    End Sub
End Class
