' Part of the worksheet form: it loads the quantities of a progress statement (SAL) into two grids
' and merges them, and it draws the visible page of worksheet rows as a bitmap. It also lays out
' the column boundaries and works out amounts with price, markdown and incidence rules. The
' drawing routines share form state: the VLinea column edges, the row height hCar, CurrentRow,
' PrimoRigo and the current article (Articolo, Indice, Prz) read from lstQ(SubCor). RegolaSchermo
' must fill VLinea and HpicForm must set VScrollBar1.LargeChange before ScriveFoglio can draw a
' page, because ScriveFoglio uses both.
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.IO
Imports Ionic.Zip
Imports System.Runtime.InteropServices
Imports System.Text
Partial Public Class frmFoglioLavoro
    Inherits System.Windows.Forms.Form

    'MODIFICA SALVATAGGIO PROGETTI

    'RIGHE RIOSO

    Public Sub CaricaQuantitàSAL(I As Short, ByRef rTot As String)
        '   SAL
        GrPrV.AllowUserToAddRows = False
        GrPrV.ColumnCount = GrSal.ColumnCount
        ' d is first the folder of the project file; further down it is reused to hold the group
        ' prefix of each article.
        Dim d As String = Path.GetDirectoryName(Cliente) & "\"
        Dim SAL As String = d & "Sal_" & I.ToString("00")
        Dim Prg As String = SAL & "_Prg"
        Dim A() As String, ListaArt() As String
        Dim Griglia As DataGridView, Capitoli As String
        Dim Col As Short, fSup As Single, Ok As Boolean
        Dim s As String, ListaBlocco() As String
        '***LEGGE VARIE SAL ESISTENTI***
        A = LeggeScriveFile(Prg, , "R", False, Encoding.UTF8)
        rTot = A(4).Split("¶")(0) & "¶" & A(4).Split("¶")(1) & "¶" & A(3)
        If I = NumSal Then
            SAL = d & A(6)
        End If

        ' LEGGE ARTICOLI DEL SAL
        Capitoli = ""
        ListaArt = LeggeScriveFile(SAL & "_Art", , "R", True, Nothing)
        Griglia = GrSal
        If I = NumSal Then
            Griglia = GrPrV
            'legge quelli del NUOVO SAL
            ListaBlocco = LeggeScriveFile(SAL, , "R", True, Nothing)
            Col = 0
            For r = 0 To ListaBlocco.Length - 1
                If InStr(ListaBlocco(r), Chr(160) & "/") > 0 Then
                    Col += 1
                    If InStr(ListaBlocco(r), "©") > 0 Then Capitoli &= "," & Col.ToString
                End If
            Next
            If Capitoli <> "" Then Capitoli &= ","
        End If

        For r As Short = 0 To ListaArt.Length - 1
            s = ListaArt(r)
            A = s.Split(vbTab)
            s = "," & A(2) & ","
            ' Articles whose third field is listed in Capitoli are left out of the newest SAL.
            If Capitoli.Contains(s) Then Continue For
            Griglia.Rows.Add(A)

            Col = Griglia.RowCount - 1
            Dim Val4 As String = "0000000000"

            If I < NumSal Then 'la chiave è ORDINAMENTO, PREZZIO, digitazione
                ' Sort key for past SALs: SAL number, third field and fourth field, zero padded.
                ' For example I=2, fields "7" and "15" give "0200700015".
                Val4 = Val(I).ToString("00") & Val(A(2)).ToString("000") & Val((A(3))).ToString("00000")
            End If
            s = Griglia(1, Col).Value
            Griglia(5, Col).Value = ""
            d = s.Split("¶")(0)
            ' Internal prices, entries with no group and work bodies get "zzzz" prefixes so that
            ' they sort after the named price lists.
            Select Case d
                Case "Prezzi Interni" : d = "zzzz1"
                Case "" : d = "zzzz2"
                Case "CorpiDopera" : d = "zzzz3"
            End Select

            If I < NumSal Then Griglia(15, Col).Value = Griglia(0, Col).Value.ToString.Trim
            ' Column 0 becomes the sort key: group prefix, second piece of the code, Val4, then
            ' third piece of the code.
            Griglia(0, Col).Value = d & "¶" & s.Split("¶")(1) & Val4 & s.Split("¶")(2)

            Griglia(10, Col).Value = "" 'NUMERO SAL
            If I < NumSal Then Griglia(10, Col).Value = I.ToString

            ' Columns 2, 3, 6, 7 and 8 are moved into the hidden columns 11 to 14 and then
            ' cleared, so the visible columns can be refilled from the price list below.
            Griglia(11, Col).Value = Griglia(2, Col).Value 'QUANTITA
            Griglia(2, Col).Value = ""

            Griglia(12, Col).Value = Griglia(3, Col).Value 'DIMENSIONI
            Griglia(3, Col).Value = ""

            If d = "zzzz2" Then  'esiste solo  per la raccolta di SAL 
                Griglia(13, Col).Value = Griglia(6, Col).Value 'FORMULA
                Griglia(6, Col).Value = ""
                Griglia(3, Col).Value = Griglia(8, Col).Value 'UDM
                Griglia(8, Col).Value = ""

                Griglia(14, Col).Value = Griglia(7, Col).Value + "/" + Griglia(7, Col).Value
                Griglia(7, Col).Value = "" 'CODICE NUOVO PREZZO
            End If
            If I = NumSal And Griglia(4, Col).Value = "" Then Griglia(4, Col).Value = "0.00"

            If I < NumSal Then
                ' A past SAL keeps the price it was saved with in column 9 and shows an empty
                ' price column.
                Griglia(9, Col).Value = Griglia(4, Col).Value 'PREZZO AL MOMENTO DEL SALVATAGGIO DEL SAL
                Griglia(4, Col).Value = ""
            End If


            '*** cerca articolo come nei preziari
            Dim lc As List(Of String) = ListaCorretti
            Select Case d
                Case "zzzz1" : lc = ListaInterni
                ' For work bodies, the lookup key is only the second ¶-piece of the article code.
                Case "zzzz3" : lc = listaCorpi : A(1) = A(1).Split("¶")(1)
            End Select

            ' A price list holds the key and then its tab-separated data as the next element, so
            ' lc(ir + 1) is that key's data. Articles not found keep only the values copied so
            ' far.
            Dim ir As Short = lc.IndexOf(A(1))
            If ir = -1 Then Continue For
            ' The empty first field moves every data field up by one index. ReDim to 24 entries
            ' lets A(14), A(15) and the index used by PrezzoUnitarioSal exist even for short
            ' entries.
            A = ("" & vbTab & lc(ir + 1)).Split(vbTab)
            ReDim Preserve A(23)
            Griglia(8, Col).Value = A(1) : Griglia(13, Col).Value = A(15)
            If Griglia(13, Col).Value = "" Then Griglia(13, Col).Value = A(14)
            ' Column 3 receives s as it stands after PrezzoUnitarioSal has been called.
            Griglia(14, Col).Value = PrezzoUnitarioSal(A, s)
            Griglia(3, Col).Value = s
            If d = "zzzz3" Then 'IN CORPI D'OPERA ED INTERNIO D'OPERA DEL NUOVO SAL Cè LA % DI MANODOPERA
                Griglia(3, Col).Value = "%" : Griglia(4, Col).Value = "100.00"
            End If
        Next r
        If I < NumSal Then
            ' numPrez counts all articles of past SALs, including those not found in any price
            ' list.
            numPrez += ListaArt.Length

        Else
            ' Both grids must be sorted on the same key before the merge below, which walks them
            ' in step.
            GrSal.Sort(GrSal.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
            GrPrV.Sort(GrPrV.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

            fSup = 0 : Ok = False
            Griglia = GrSal
            For R2 As Short = 0 To 1
                If R2 = 1 Then Griglia = GrPrV
                ' Walks bottom-up so rows can be removed without skipping any. A row whose code
                ' equals the row above adds its quantity to fSup and is removed. The first row of
                ' the group then receives the total. In GrSal (R2 = 0) duplicates are left in
                ' place and Ok stays False.
                For r As Short = Griglia.RowCount - 1 To 0 Step -1
                    s = Griglia(0, r).Value
                    If s.StartsWith("zzzz2") Or s.StartsWith("zzzz3") Then Continue For
                    If r > 0 AndAlso Griglia(1, r).Value = Griglia(1, r - 1).Value Then
                        If R2 = 0 Then Continue For
                        If Griglia(3, r - 1).Value = "" Then Griglia(3, r - 1).Value = Griglia(3, r).Value
                        fSup += Val(Griglia(4, r).Value)
                        Ok = True
                        Griglia.Rows.RemoveAt(r)
                        Continue For
                    End If
                    If Ok = False Then Continue For
                    s = Griglia(4, r).Value
                    If s.Contains(".") Then
                        ' A quantity with one dot splits into two parts, so the format is "0.00".
                        s = "0." & New String("0", s.Split(".").Length)
                    Else
                        s = "0.00"
                    End If

                    fSup += Val(Griglia(4, r).Value)
                    Griglia(4, r).Value = fSup.ToString(s, nfi)
                    fSup = 0 : Ok = False
                Next r
            Next R2
            I = 0
            For r2 As Short = 0 To GrSal.RowCount - 1
                s = GrSal(1, r2).Value
                ' Rows whose code starts with ¶ have no price-list code and are not matched.
                If s.StartsWith("¶") Then Continue For
                For r As Short = I To GrPrV.RowCount - 1
                    If GrPrV(1, r).Value = s Then
                        GrSal(3, r2).Value = GrPrV(3, r).Value
                        GrSal(4, r2).Value = GrPrV(4, r).Value
                        GrSal(13, r2).Value = GrPrV(13, r).Value
                        GrSal(14, r2).Value = GrPrV(14, r).Value
                        If GrSal(8, r2).Value = "" Then GrSal(8, r2).Value = GrPrV(8, r).Value
                        GrPrV.Rows.RemoveAt(r)
                        I = r
                        Exit For
                    End If
                Next r
            Next r2
            ' Articles of the new SAL that have no row in past SALs are appended to GrSal as new
            ' rows.
            For r2 As Short = 0 To GrPrV.RowCount - 1
                LeggeRigoGriglia(s, GrPrV, r2, 0, 0)
                d = GrPrV(1, r2).Value
                GrSal.Rows.Add(s.Split(vbTab))
                Dim r As Short = GrSal.RowCount - 1
                GrSal(14, r).Value = GrSal(14, r).Value
            Next
            'MODIFICA PER ZOOM
            With GrPrV
                .Columns(1).Width = 200
                .Columns(0).Visible = False
                .DoubleBuffered(True)
                .Visible = True
                .Location = New Point(0, 300)
                .Size = New Point(ClientSize.Width, 400)
            End With
            With GrSal
                .Columns(1).Width = 200
                .Columns(0).Visible = False
                .DoubleBuffered(True)
                .Visible = True
                .Location = New Point(0, 420)
                .Size = New Point(ClientSize.Width, 400)
            End With

        End If
    End Sub
    Public Sub ScriveFoglio(Optional CR As Short = 0)
        Dim p2 As Short
        Dim DatiFrammento As Short
        Dim y As Short = 0, y2 As Short = picForm.Height, RigoTitolo As Short = 0
        Dim s As String, APc As Single, A() As String, Principale As Boolean
        Dim IndRiepilogo As String
        Dim LPos As Single
        Dim zz As Short, InizSel As Short, FineSel As Short
        Dim ArtIni As String, IndIni As String, PrzIni As Short
        Dim xi As Short, xf As Short

        ' A CR of 0 means keep the current row. The value is restored at the end because drawing
        ' moves CurrentRow through the page.
        If CR = 0 Then CR = CurrentRow
        InizSel = InizBl : FineSel = FineBl
        ArtIni = Articolo : IndIni = Indice : PrzIni = Prz
        If FineBl < InizBl Then
            ' The selection may have been made upward, so start and end are swapped to keep
            ' InizSel <= FineSel.
            FineSel = InizBl : InizSel = FineBl
        End If

        Grafica.picGrafico = picForm
        picForm.Image = Nothing
        InizializzaGrafica(0, 0)
        CurrentRow = -1
        If PrimoRigo < 1 Then Exit Sub
        ' The rows above the page's first heading belong to the article above the page.
        LeggeArticolo(PrimoRigo)
        TestoCol = Color.Black : LineeCol = Color.Black
        ' Draws at most LargeChange rows, the page height set by HpicForm, and stops at the end of
        ' the list.
        For r As Short = PrimoRigo To PrimoRigo + VScrollBar1.LargeChange - 1
            If r = lstQ(SubCor).RowCount Then Exit For
            s = lstQ(SubCor)(0, r).Value
            xi = 0 : xf = 0 : CurrentRow += 1 'controllare il colore del testo
            TestoCol = Color.Black : FondoCol1 = Color.White : LineeCol = Color.Black
            FondoCol3 = FondoCol2
            If ModSel Or SelFrecce Then
                If Not ListaSel Is Nothing Then xi = ListaSel(r)
                ' Rows inside the block selection with no mark in ListaSel are passed to the row
                ' drawers as -1.
                If xi = 0 And r >= InizSel And r <= FineSel Then xi = -1
                If r >= InizSel And r <= FineSel Then
                    xf = lSel - lSel
                    FondoCol1 = SystemColors.Highlight : TestoCol = Color.White
                    FondoCol3 = FondoCol1
                End If
            End If
            Rettangolo(FondoCol2, xf, CurrentRow * hCar, VLinea(0), hCar, Nothing)

            Rettangolo(FondoCol2, VLinea(4), CurrentRow * hCar, VLinea(6) - VLinea(4), hCar, Nothing)

            If RigoSpeciale(NoEditR.C, s) Then
                LeggeArticolo(r)

                If ModSel = False And SelFrecce = False And TestoCol = Color.Black Then
                    FondoCol1 = Color.Cyan
                End If

                ScriveRigoCodice(s, -1, xi)

                ScriveLineeVerticali("1,2,3")
            Else
                ScriveRigo(s, xi, r)
                ' A row holding only Chr(1) stops after its text is drawn: no fixed columns, lines
                ' or cells.
                If s = Chr(1) Then Continue For
                ScriveColonneFisse(s, r, "")

                ScriveLineeVerticali()

                If Prz > 0 Then
                    ' Within an article, a row under a row with a non-empty comment column gets a
                    ' normal separator line. Otherwise it gets a cyan line, which is not drawn in
                    ' selection mode.
                    If lstQ(SubCor)(1, r - 1).Value <> "" Then
                        Linea(LineeCol, VLinea(0), CurrentRow * hCar, VLinea(6), Nothing, 1)
                    Else
                        If ModSel = False Then
                            Linea(Color.Cyan, VLinea(0), CurrentRow * hCar, VLinea(6), Nothing, 1)
                        End If
                    End If
                End If
                If RigoSpeciale(NoEditR.R, s) Then Continue For
                ScriveCelle(r)
                SemiSomme(r)
            End If
        Next
        Linea(LineeCol, VLinea(0), CurrentRow * hCar, VLinea(6), Nothing, 1)

        ' Closes the page with a line under the last drawn row.
        Linea(LineeCol, 0, (CurrentRow + 1) * hCar, VLinea(6), Nothing, 1)
        SalvaImmagine()
        ' LeggeArticolo changed the current article while drawing, so the article that was current
        ' on entry is restored.
        Articolo = ArtIni : Indice = IndIni : Prz = PrzIni 'al ripristino primitivo sopra le prm righe della singola colonna

        If CR > -1 Then CurrentRow = CR

    End Sub
    Private Sub RegolaSchermo()
        Dim Sx As Short
        Size = New Size(1600, 900) : PosizionaForm(Me)
        Dim xIf As Short = FMenu.Width
        Me.CenterToScreen()
        Dim xMin As Short = xIf
        Panel1.Left = xIf - 1

        pnlVerticale1.Location = New Point(xIf - 1, Panel1.Top + Panel1.Height - 1)
        pnlVerticale1.Height = Short.MaxValue
        xIf = pnlVerticale1.Left + pnlVerticale1.Width

        '* calcolo etichette su PNLscorrevole
        Grafica.picGrafico = picBlocco
        InizializzaGrafica(0, 0)
        Fonte(0, 8, 0, 0, 0)

        ' This width is measured but overwritten: VLinea(0) ends up at lSel + 10.
        Sx = CShort(wTesto("99 9").Width)

        VLinea(0) = Sx + lSel
        VLinea(0) = lSel + 10

        Fonte(0, 9, 0, 0, 0)

        Sx = wCommento
        VLinea(1) = VLinea(0) + Sx
        pnlBlocco.Left = CInt(VLinea(0) + 1)

        TxtWord.Dock = DockStyle.Fill

        Fonte(0, 8, 1, 0, 0)

        ' Columns 2 to 5 each take the width of "999.88+999.999" in the size-8 font with style 1.
        ' The amount column 6 takes the width of "9999.999.999.00".
        Sx = CShort(wTesto("999.88+999.999").Width)
        VLinea(2) = VLinea(1) + Sx
        VLinea(3) = VLinea(2) + Sx

        VLinea(4) = VLinea(3) + Sx

        VLinea(5) = VLinea(4) + Sx

        Sx = CShort(wTesto("9999.999.999.00").Width)
        VLinea(6) = VLinea(5) + Sx
        Button3.Left = xIf + VLinea(5)
        picForm.Location = New Point(xIf, Panel1.Top + Panel1.Height)
        ' The page bitmap is as wide as all columns together. The scrolling panel fills the rest
        ' of the client area to its right.
        picForm.Size = New Size(CInt(VLinea(6)), 1)
        picForm.Anchor = AnchorStyles.Left Or AnchorStyles.Top
        pnlScorrevole.Location = New Point(CInt(VLinea(6) + xIf), Panel1.Top + Panel1.Height)
        pnlScorrevole.Size = New Point(ClientSize.Width - pnlScorrevole.Left, ClientSize.Height - pnlScorrevole.Top)

        GrCapitoli.Columns(0).Width = GrCapitoli.Width
        FGrid1.Left = GrCapitoli.Left + GrCapitoli.Width + 1
        pnlCls1.Left = FGrid1.Left
        FGrid1.Width = pnlScorrevole.Width - FGrid1.Left - 5
        FGrid1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Bottom Or AnchorStyles.Right
        lbCapitoli.Width = GrCapitoli.Left + GrCapitoli.Width - lbCapitoli.Left


        lbLunghezza.Width = CInt(VLinea(2) - VLinea(1))
        lbLarghezza.Width = CInt(VLinea(3) - VLinea(2))
        lbHPeso.Width = CInt(VLinea(4) - VLinea(3))
        lbNomeCapitolo.Left = GrCapitoli.Left + GrCapitoli.Width
        lbNomeCapitolo.BringToFront()

        Dim s2 As String = "al netto del Ribasso"
        ' A positive prcRibasso is an increase, otherwise a markdown. The checkbox text follows
        ' this, matching the formula in ImportoReale.
        If prcRibasso > 0 Then s2 = "con l'Aumento"
        chRibasso.Text = "Visualizza Prezzi Unitari e Importi " & s2
    End Sub

    Public Sub HpicForm()
        Dim H As Short, dRighe As Short

        If Visible = False Then Exit Sub
        H = ClientSize.Height - (Panel1.Top + Panel1.Height)
        ' Number of whole rows that fit. For example H = 610 and hCar = 20 give 30 rows and a
        ' 601-pixel bitmap; the extra pixel holds the closing line.
        dRighe = Int(H / hCar)
        If dRighe <= 0 Then Exit Sub
        picForm.Height = dRighe * hCar + 1
        If lstQ Is Nothing Then Exit Sub

        ' The minimum of 1 matches ScriveFoglio, which never starts at row 0. LargeChange sets how
        ' many rows ScriveFoglio draws.
        VScrollBar1.Minimum = 1
        VScrollBar1.Maximum = lstQ(SubCor).RowCount - 1
        VScrollBar1.LargeChange = dRighe
    End Sub
    ''' <summary>
    ''' Shrinks the size-8 font one point at a time until A fits column 5 (V = 5) or column 6 (any
    ''' other V). It stops at 2 points without measuring again, so very long text may still
    ''' overflow.
    ''' </summary>
    Private Sub AdattaTesto(A As String, ByRef V As Short)

        Dim ImpDE, Inc As Single, FTesto As Single, Col As Single

        FTesto = 8
        If V = 5 Then
            Col = VLinea(5) - VLinea(4)
        Else
            Col = VLinea(6) - VLinea(5)
        End If
        Do
            If FTesto = 2 Then
                Fonte(0, CShort(FTesto), 1, 0, 0)
                Exit Do
            End If
            If wTesto(A).Width <= Col Then
                Exit Do
            Else
                FTesto -= 1
                Fonte(0, CShort(FTesto), 1, 0, 0)
            End If
        Loop

        Exit Sub

    End Sub

    ''' <summary>
    ''' On entry P is the quantity. PrezzoUnitario must return "price/other", because the part after
    ''' "/" is read without a check. For example "12.50/3.00" with P = 4 gives P = 50 and Pc = 12,
    ''' since Val stops at "/". Iy = 0 means the current article Prz.
    ''' </summary>
    Public Sub ImportoQuantità(Iy As Short, ByRef P As Double, Optional ByRef Pc As Double = 0)
        Dim PrezzoUnit As Double, A As String, s As String, s1 As String, PUP As String

        If Iy = 0 Then Iy = Prz
        PrezzoUnit = P
        s = "" : Dim c As String = ""
        PUP = PrezzoUnitario(Iy, s, Nothing, c, False)

        P = Val(PUP)
        Pc = Val(PUP.Split("/")(1))

        P *= PrezzoUnit
        Pc *= PrezzoUnit

        ' Work body quantities are percentages, so both amounts are divided by 100.
        If Indice = "CorpiDopera" Then
            P /= 100
            Pc /= 100
        End If

        c = "" : s = ""
        ' Each amount is rounded by formatting it as currency and reading it back.
        P = Val(CompattaMoneta(Formatta(P, c, s)))

        s = "" : c = ""
        Pc = Val(CompattaMoneta(Formatta(Pc, s, c)))

    End Sub
    ''' <summary>
    ''' Turns the amount Q into its real value. The markdown or increase applies only to the part
    ''' left after the safety (U1) and labour (U0) incidences. For example P = 1000, U1 = 50, U0 =
    ''' 200 and prcRibasso = -10 give 1000 + 750 × -0.1 = 925.
    ''' </summary>
    Private Sub ImportoReale(I As Short, ByRef Q As Double)
        Dim P As Double, S As String, A As String
        Dim U1, U0 As Double
        Dim sm1 As String

        P = Q
        If chIncrementi.Checked Then P = ConIncremento(Q, True)
        IncidenzeSM1(P, I, False)
        U1 = vSicurezza : U0 = vManoDopera

        ' When SM(2) is "4", the second incidence is added to safety and capped at Val(SM(0)).
        ' SM(5) and SM(3) apply the same rule to labour.
        If SM(2) = "4" Then
            IncidenzeSM2(Q, 0)
            U1 += vSicurezza
            If U1 > Val(SM(0)) Then U1 = Val(SM(0))
        Else
            If NumSal > 0 And chOfferta.Checked Then IncidenzeOfferta(Q, 0, U1, False)
        End If

        If SM(5) = "4" Then
            IncidenzeSM2(Q, 0)
            U0 += vManoDopera
            If U0 > Val(SM(3)) Then U0 = Val(SM(3))
        Else
            If NumSal > 0 And chOfferta.Checked Then IncidenzeOfferta(Q, 3, U0, False)
        End If

        Q = P
        If chRibasso.Checked Then
            Q = P + (P - U1 - U0) * prcRibasso / 100
        End If

    End Sub
    ''' <summary>
    ''' Draws the two fixed columns of row T: the value from column 7 of GrSub and the amount for
    ''' the SAL quantity. Negative values lose their sign and get a yellow box right-aligned to the
    ''' text width, capped at the column width.
    ''' </summary>
    Private Sub ScriveColonneFisse(E As String, T As Short, Optional Avanzamento As String = "")
        Dim Riga As Short, p As String = "", A As String
        Dim s As String = T.ToString
        '* chiave del primo rigo
        Fonte(0, 8, 0, 0, 0)
        Rettangolo(FondoCol2, 0, CurrentRow * hCar, lSel, hCar, Nothing)
        If RigoSpeciale(NoEditR.C, E) Then Exit Sub
        p = GrSub(7, T).Value

        If p <> "" Then
            If p.StartsWith("-") Then

                p = p.Substring(1)
                Dim vF As Short

                vF = CShort(wTesto(" " + p).Width)

                If vF > VLinea(5) - VLinea(4) Then vF = CShort(VLinea(5) - VLinea(4))
                Rettangolo(Color.Yellow, VLinea(5) - vF, CurrentRow * hCar + 3, vF, hCar - 5, Nothing)

            Else
                ' A positive value clears column 5, except for the space taken by Button3.
                Rettangolo(FondoCol2, CShort(VLinea(4) + 1), CShort(CurrentRow * hCar + 1), CShort(VLinea(5) - Button3.Width - VLinea(4) - 1), hCar, Nothing)
            End If
        Else
            Rettangolo(FondoCol2, CShort(VLinea(4) + 1), CShort(CurrentRow * hCar + 1), CShort(VLinea(5) - Button3.Width - VLinea(4) - 1), hCar, Nothing)
        End If

        Fonte(0, 8, 0, 0, 0)

        ' The font is fitted to p before Avanzamento replaces it, so the replacement text is drawn
        ' at the size chosen for p.
        AdattaTesto(p, CShort(5))
        If Avanzamento <> "" Then p = Avanzamento
        Testo(p, ColFisse(1, 1), 1, 0, Nothing)

        'MODIFICA ARTICOLI CORRETTI
        Dim gr As DataGridView = GrRiepiloghi
        Dim SAL As Double = Val(lstQ(SubCor)(7, T).Value)
        ' Rows with no quantity in column 7 of lstQ(SubCor) show no amount.
        If SAL = 0 Then Exit Sub

        Riga = RigoGriglia(Prz)
        ' Stop breaks into the debugger when the current article has no row in FGrid1.
        If Riga = -1 Then Stop
        Dim k As Short = 1
        If Indice = "CorpiDopera" Then k = 100
        A = FGrid1(6, Riga).Value

        A = A.Split("=")(0)

        ' Only the part before "=" in the price column counts. For example a price of 25.00 and a
        ' quantity of 4 give 100. For work bodies, 25.00 and 40 give 25 × 40 / 100 = 10.
        Dim db As Double = Val(CompattaMoneta(A)) * SAL / k
        Dim cv1 As String = "", cv2 As String = ""
        A = Formatta(db, cv1, cv2)
        If A.StartsWith("-") Then

            A = A.Substring(1)
            Dim vF As Short = CShort(wTesto(" " + A).Width)
            If vF > VLinea(6) - VLinea(5) Then vF = CShort(VLinea(6) - VLinea(5))
            Rettangolo(Color.Yellow, VLinea(6) - vF, CurrentRow * hCar + 3, vF, hCar - 5, Nothing)
        Else
            Rettangolo(Color.Cyan, VLinea(5), CShort(CurrentRow * hCar + 1), CShort(VLinea(6) - 1 - VLinea(5)), hCar, Nothing)
        End If
        AdattaTesto(A, CShort(6))
        Testo(A, ColFisse(1, 1), 1, 0, Nothing)

    End Sub

    Private Sub ScriveLineeVerticali(Optional A As String = "")
        For i As Short = 0 To 4
            If Indice = "CorpiDopera" And i = 1 Then Continue For
            '* linee verticali
            If A.Contains(i.ToString) Then Continue For
            Linea(ColFoglio(1, 1), VLinea(i), CurrentRow * hCar, Nothing, CurrentRow * hCar + hCar, 1)
        Next

    End Sub



End Class
