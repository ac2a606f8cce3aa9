' Builds a side-by-side comparison of two computi, the project (Prg) and the variant (Var), in
' three grids that share one area, and can print the visible grid as an RTF table.
' CaricaListeRaffronto reads both computi through frmFoglioLavoro and frmRiepilogo and stages
' their rows in FGrid1. It then regroups the rows by chapter title into FGrid2, where
' OrdinaArticoli merges rows that share a key and adds chapter totals. The summary grid FGrid3 and
' the per-article grid FGrid1 are then derived from FGrid2. ImpostaGriglia and AggiornaOpzioni
' must run before loading, because loading needs the 15 columns and the checkbox states they set.
' The side menu only switches which grid is visible, and a click on any option checkbox empties
' and rebuilds all three grids.
Option Strict Off
Option Explicit On
Imports System.Windows.Forms

Public Class frmRaffronto
    ''' <summary>
    ''' GrR(1) and GrR(2) hold the price lists read for the project and the variant, and index 0 is
    ''' not used. Each load replaces both with new grids.
    ''' </summary>
    Private GrR(2) As DataGridView
    ''' <summary>
    ''' GrC(J) receives the rows that frmRiepilogo.CaricaGriglia builds for computo J (1 project, 2
    ''' variant). It is recreated on every read, including once for each SAL file of a computo.
    ''' </summary>
    Private GrC(2) As DataGridView
    ''' <summary>
    ''' Paths of the two computi being compared, taken from frmGestioneApertura on load. Only their
    ''' file names appear in the labels and in the name of the printed file.
    ''' </summary>
    Private Prg As String
    Private Var As String
    Private Ip1() As String
    Private Ip2() As String
    Private TcP As Double
    Private TcV As Double
    Private PrO(,,) As String

    ''' <summary>
    ''' Marker written in column 2 of each chapter subtotal row. GrigliaSintetica finds subtotals by
    ''' exact equality with this value, so the grand total row never matches, because it appends
    ''' more text to the marker.
    ''' </summary>
    Private RigoTot As String = "T O T A L I" & Chr(160)
    ''' <summary>
    ''' One-element array passed to frmFoglioLavoro's reading methods and to
    ''' frmRiepilogo.CaricaGriglia. It is rebuilt for every computo file that is read.
    ''' </summary>
    Private listaCap() As DataGridView
    ''' <summary>
    ''' Side menu built in CambiaMenu. A click on any of its controls goes to ClicMenu.
    ''' </summary>
    Private FMenu As New formMenu
    '
    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent()
        FGrid2.Size = New Point(Me.ClientSize.Width - FGrid2.Left, Me.ClientSize.Height - FGrid2.Top)
        ' FGrid3 and FGrid1 are placed exactly over FGrid2, so the three views occupy one area and
        ' only the Visible property decides which one is seen.
        FGrid3.Location = FGrid2.Location
        FGrid3.Size = FGrid2.Size
        FGrid1.Location = FGrid2.Location
        FGrid1.Size = FGrid2.Size
        ' Anchoring all three grids on every side makes them follow the form when Load later
        ' resizes it to 1600 x 900 or clamps it to the screen.
        FGrid2.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
        FGrid3.Anchor = FGrid2.Anchor
        FGrid1.Anchor = FGrid2.Anchor
        Me.Text = "Quadro di Raffronto tra due Computi della Cartella di Lavoro: " & CartellaCorrente
        '
        Call CambiaMenu(0)
    End Sub

    ''' <summary>
    ''' Order matters here. ImpostaGriglia must create the columns before any row is added, and
    ''' AggiornaOpzioni sets the ribasso checkboxes whose Checked values CaricaListeRaffronto copies
    ''' to frmFoglioLavoro.
    ''' </summary>
    Private Sub frmRaffronto_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The menu is made in New, before ShowDialog: Mono's ShowDialog disables it with the open forms.
        FMenu.Enabled = True
        FGrid2.DoubleBuffered(True)
        FGrid3.DoubleBuffered(True)
        FGrid1.DoubleBuffered(True)
        Call ImpostaGriglia()
        '
        Prg = frmGestioneApertura.lbProgetto.Text
        Var = frmGestioneApertura.lbVariante.Text
        '
        Call AggiornaOpzioni()
        '
        '---------------------------------
        chRibassoP.Visible = (prcRibasso <> 0)
        chRibassoV.Visible = (prcRibasso <> 0)
        '---------------------------------
        Call CaricaListeRaffronto()
        '
        FGrid1.Visible = True
        ' FGrid1 is the view shown first, and the menu label with the matching text is selected to
        ' agree with it.
        Call SelezionaEtichetta(FMenu, "Per Articoli")
        '
        Me.Size = New Size(1600, 900)
        Dim hY As Int16 = Me.Height - Me.ClientSize.Height
        If Me.Width > My.Computer.Screen.WorkingArea.Width Then Me.Width = My.Computer.Screen.WorkingArea.Width - 10
        Me.CenterToScreen()
        If Me.Height > My.Computer.Screen.WorkingArea.Height Then Me.Height = My.Computer.Screen.WorkingArea.Height - 10 : Me.Top = 0
    End Sub
    '
    '
    Private Sub frmRaffronto_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Disposing on close releases the form and its grids, so this instance cannot be shown
        ' again after it closes.
        Me.Dispose()
    End Sub
    '
    Private Sub CambiaMenu(ByVal I As Int16)
        ' The menu fills the strip to the left of the grids, from x 0 to one pixel before FGrid2's
        ' left edge, over the whole client height.
        Dim newLeft As Int16 = FGrid2.Left - 1
        Dim oldLeft As Int16 = 0
        Dim Stl As String = ""
        '
        FMenu.AzzeraMenu(Nothing)
        ' FMenu.CreaListaMenu turns these strings into labels. The keys that ClicMenu compares
        ' against (chiudi, perarticoli, completo, sintetico, stampa) are produced from a clicked
        ' label by formMenu.txtMenu.
        Dim stringaPerMenu() As String = {"C H I U D I|30", "..[§/]Visualizzazioni Raffronto", "-Per Articoli", "[/]-PER CAPITOLI", "☺10", "|-4", "-Completo", "-Sintetico", "☺0", "..STAMPA|25", "..|1"}
        Call CreaOggetto(FMenu, Me, 0, 0, newLeft, Me.ClientSize.Height, 0, "LTB", 1, 0)
        ' In testa alla Finestra
        Call FMenu.CreaListaMenu(stringaPerMenu, 0)
        ' Panel1 is placed 10 pixels below the menu's TopLabel value and brought to the front.
        ' AggiornaOpzioni later sizes its height.
        Panel1.Top = Val(FMenu.TopLabel) + 10
        Panel1.BringToFront()
        '
        For Each c As Control In FMenu.Controls
            ' Every control of the menu gets the same handler, and ClicMenu tells the entries
            ' apart by their text key.
            AddHandler CType(c, Windows.Forms.Control).Click, AddressOf ClicMenu
        Next
    End Sub
    '
    Sub ClicMenu(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A label whose back colour is yellow is ignored, so clicking it again does nothing. Under
        ' Option Strict Off, sender is accessed late-bound.
        If sender.BackColor = System.Drawing.Color.Yellow Then Exit Sub
        Dim K As String = formMenu.txtMenu(sender, -1, "")
        Dim iM As String = ""
        '
        If K = "chiudi" Then Me.Close() : Exit Sub
        ' The three view keys only toggle Visible. The grids already hold their data from
        ' CaricaListeRaffronto, so switching views does not reload anything.
        If K = "perarticoli" Then FGrid1.Visible = True : FGrid2.Visible = False : FGrid3.Visible = False
        If K = "completo" Then FGrid1.Visible = False : FGrid2.Visible = True : FGrid3.Visible = False
        If K = "sintetico" Then FGrid1.Visible = False : FGrid2.Visible = False : FGrid3.Visible = True
        '
        If K = "stampa" Then Call RaffrontoRTF() : Exit Sub
        '
        Call SelezionaEtichetta(FMenu, sender.Text)

    End Sub
    '
    '▬ Carica Liste  ▬▬▬▬▬▬▬
    Public Sub CaricaListeRaffronto()
        ' riT1 and riT2 collect, through OrdinaArticoli's ByRef arguments, the project and variant
        ' totals of every chapter. They become the grand totals of FGrid2.
        Dim riT1 As Double, riT2 As Double
        '----------------------
        GrR(1) = New DataGridView
        GrR(1).AllowUserToAddRows = False
        GrR(1).RowCount = 0
        '
        GrR(2) = New DataGridView
        GrR(2).AllowUserToAddRows = False
        GrR(2).RowCount = 0
        '
        lbProgetto.Text = System.IO.Path.GetFileName(Prg)
        lbVariante.Text = System.IO.Path.GetFileName(Var)
        '
        Dim Vp As Short = 0, vV As Short = 0
        Dim IFile As Short = FreeFile()
        '
        If VedeSAL(Prg) > 0 Then Vp = Val(Prg.Substring(Prg.Length - 2))
        If VedeSAL(Var) > 0 Then vV = Val(Var.Substring(Var.Length - 2))
        '
        Dim Riga As String = ""

        ' Pass 1 reads the project and pass 2 the variant, each with its own ribasso checkbox. The
        ' inner loop runs once for an ordinary computo and once per SAL file otherwise.
        For J As Short = 1 To 2
            Dim ck As CheckBox = chRibassoP
            If J = 2 Then ck = chRibassoV
            Dim i As Short = 0
            Dim fXl As Short = Vp '--> lunghezza SAL
            If J = 2 Then fXl = vV
            If J = 1 And fXl = 0 Then fXl = 1
            If J = 2 And fXl = 0 Then fXl = 1
            For l As Short = 1 To fXl
                ReDim listaCap(0)
                listaCap(0) = New DataGridView
                listaCap(0).AllowUserToAddRows = False
                listaCap(0).ColumnCount = ColListaQ
                '
                '--------------------
                Cliente = Prg
                If J = 2 Then Cliente = Var
                If VedeSAL(Cliente) > 0 Then
                    i += 1
                    Cliente = CartellaCorrente & "\Sal_" & Format(i, "00")
                End If
                SubNum = 0
                ' The steps run in this order: the computo is read into listaCap, its prices into
                ' GrR(J), the checkbox state is copied to frmFoglioLavoro, and then CaricaGriglia
                ' combines them into GrC(J).
                frmFoglioLavoro.LeggeComputo(listaCap, "", False)
                frmFoglioLavoro.ListaPrezziLegge(listaCap, GrR(J), "", False)

                ' The checkbox state is copied after the price list is read and before
                ' CaricaGriglia runs. The project's box is used on pass 1 and the variant's on
                ' pass 2.
                frmFoglioLavoro.chRibasso.Checked = ck.Checked
                '
                GrC(J) = New DataGridView
                GrC(J).ColumnCount = 13
                frmRiepilogo.CaricaGriglia(GrR(J), GrC(J), listaCap)
                '
                For k As Short = 0 To GrC(J).Rows.Count - 1
                    ' LeggeRigoGriglia fills Riga with row k as tab-separated text, and Split
                    ' turns it back into fields. Fields 1, 3, 5, 7, 8, 9, 10 and 12 are used
                    ' below.
                    LeggeRigoGriglia(Riga, GrC(J), k, 0, 0)
                    '
                    Dim Rg() As String = Riga.Split(Chr(9))
                    Dim cTi As String = Rg(1)
                    ' The key for hidden column 0 is the part of field 1 before the first ¶, then
                    ' a ¶, then field 5. Rows of both computi with the same key sort together, and
                    ' OrdinaArticoli merges them within a chapter. Every key contains ¶, so it is
                    ' never empty.
                    cTi = cTi.Split("¶")(0) & "¶" & Rg(5)

                    ' A field 3 that starts with ¥ marks a chapter title. It is staged as a row of
                    ' its own, with the text in column 2, ahead of the row it came from.
                    If Rg(3).StartsWith("¥") Then FGrid1.Rows.Add("", "", Rg(3))
                    ' Project values go into columns 4 to 6 and variant values into columns 7 to
                    ' 9, leaving the other side's columns empty. OrdinaArticoli relies on this
                    ' split to merge a project row with a variant row.
                    If J = 1 Then
                        FGrid1.Rows.Add(cTi, Rg(5), Rg(12), Rg(7), Rg(9), Rg(8), Rg(10))
                    Else
                        FGrid1.Rows.Add(cTi, Rg(5), Rg(12), Rg(7), "", "", "", Rg(9), Rg(8), Rg(10))
                    End If
                Next
                '
            Next
        Next
        '
        Dim Ti As String
        ' Regrouping uses FGrid1 only as staging, and it ends empty. Each pass moves the first
        ' title and its rows to FGrid2, then moves in the rows of every later block whose title
        ' matches, without their title row. Example: staging T1 a b, T2 c, T1' d, where T1'
        ' matches T1, gives FGrid2 T1 a b d on the first pass and T2 c on the next.
        Dim TiP As Short
        Do
            Ti = ""
            TiP = 0
            ' Rows are taken from the top. Each moved row is removed and ii is stepped back, so
            ' the same index reads the next row. The loop stops at the second title, which starts
            ' the next block.
            For ii As Short = 0 To FGrid1.Rows.Count - 1
                Riga = FGrid1.Item(2, ii).Value
                If Riga.StartsWith("¥") Then
                    If Ti = "" Then
                        Ti = FGrid1.Item(2, ii).Value
                    Else
                        Exit For
                    End If
                End If
                LeggeRigoGriglia(Riga, FGrid1, ii, 0, 0)
                FGrid2.Rows.Add(Riga.Split(Chr(9)))
                FGrid1.Rows.RemoveAt(ii)
                ii -= 1
                If FGrid1.Rows.Count = 0 Then Exit For
            Next
            '
PrimoPerCapitoli:
            ' Titles are compared on their text before the first þ, ignoring case. A matching
            ' title row is dropped, and the rows under it are moved until the end or the next
            ' title. The scan then restarts from that index through the label, because rows were
            ' removed under the loop index.
            For ii As Short = TiP To FGrid1.Rows.Count - 1
                If Ti.Split("þ")(0).ToLower = FGrid1.Item(2, ii).Value.Split("þ")(0).ToLower Then
                    FGrid1.Rows.RemoveAt(ii)
                    Do
                        LeggeRigoGriglia(Riga, FGrid1, ii, 0, 0)
                        FGrid2.Rows.Add(Riga.Split(Chr(9)))
                        FGrid1.Rows.RemoveAt(ii)
                        If ii = FGrid1.Rows.Count Then
                            TiP = ii
                            GoTo PrimoPerCapitoli
                        ElseIf FGrid1.Item(2, ii).Value.StartsWith("¥") Then
                            TiP = ii
                            GoTo PrimoPerCapitoli
                        End If
                    Loop
                End If
            Next
            ' Regrouping ends once every staged row has been moved.
            If FGrid1.Rows.Count <= 0 Then Exit Do
            Ti = ""
        Loop
        '
        For i As Int16 = 0 To Int16.MaxValue
            If i >= FGrid2.Rows.Count - 1 Then Exit For
            Riga = FGrid2.Item(2, i).Value
            If Riga.StartsWith("¥") Then
                ' The leading ¥ is stripped, and NuovoTitoloSUB yields the text Ti shown in column
                ' 2 and the value Titolo. When Titolo contains ¶, column 1 shows its second
                ' ¶-field without the first four characters.
                Riga = Riga.Substring(1)
                Dim Titolo As String = ""
                Dim tit As String = ""
                Dim Capitolo As String = ""
                Dim SubCap As String = ""
                Call NuovoTitoloSUB(Riga, 0, Ti, "", Titolo)
                Call ScomponeTitolo(Capitolo, SubCap, Ti, "")
                Riga = Ti
                If SubCap <> "" Then Riga = SubCap & Chr(160) & "/" & Riga
                If Capitolo <> "" Then Riga = Capitolo & Chr(160) & "/" & Riga
                If Titolo.Contains("¶") Then
                    Titolo = Titolo.Split("¶")(1)
                    Titolo = Titolo.Substring(4)
                End If
                FGrid2.Item(1, i).Value = Titolo
                FGrid2.Item(2, i).Value = Ti
                '
                Fonte(3, 8, 1, 0, 0)
                FGrid2.Rows(i).DefaultCellStyle.Font = Fnt
                FGrid2.Rows(i).DefaultCellStyle.BackColor = Color.Cyan
                '
                Dim j As Short = i + 1
                '
                Call OrdinaArticoli(i, j, riT1, riT2)
                i -= 1
            End If
        Next
        ' The grand total is appended to FGrid2 before GrigliaSintetica runs, so the summary
        ' copies it as well. GrigliaPerArticoli then refills FGrid1 from FGrid2's article rows and
        ' adds its own total.
        Call MetteTotali(FGrid2, riT1, riT2)
        '
        Call GrigliaSintetica()
        '
        Call GrigliaPerArticoli()
    End Sub
    '
    '
    Private Sub OrdinaArticoli(ByRef I As Short, ByVal X As Short, ByRef P1 As Double, ByRef P2 As Double)
        ' Works on one chapter of FGrid2: the rows from X up to the next row with an empty column
        ' 3 (a title or a total) or to the end.
        Dim G1 As DataGridView = FGrid2
        ' voci is an off-screen scratch grid with FGrid2's column count, used to sort and merge
        ' the chapter's rows.
        Dim voci As New DataGridView
        voci.AllowUserToAddRows = False
        voci.RowCount = 0
        voci.ColumnCount = G1.ColumnCount
        '
        Dim xj As Double, xS As Double
        For I = X To G1.Rows.Count - 1
            Dim Ry As String = ""
            If I = G1.Rows.Count OrElse G1.Item(3, I).Value = "" Then Exit For
            LeggeRigoGriglia(Ry, G1, I, 0, 0)
            voci.Rows.Add(Ry.Split(Chr(9)))
            G1.Rows.RemoveAt(I)
            I -= 1
        Next
        '
        voci.Sort(voci.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        '
        For X = voci.Rows.Count - 1 To 0 Step -1
            xj = 0 : xS = 0
            ' For X = 0, rigoPrec is an empty string, and keys always contain ¶, so the first row
            ' never counts as a repeat.
            Dim rigoPrec As String = "" : If X > 0 Then rigoPrec = voci.Item(0, X - 1).Value
            If voci.Item(0, X).Value = rigoPrec Then
                ' Step 3 visits only J = 5 (project quantity and amount) and J = 8 (variant
                ' quantity and amount). Because of Exit For, at most one side is summed for each
                ' pair of rows.
                For J As Short = 5 To 8 Step 3
                    If (voci.Item(J, X).Value <> "" And voci.Item(J, X - 1).Value <> "") Or (voci.Item(J + 1, X).Value <> "" And voci.Item(J + 1, X - 1).Value <> "") Then
                        xj = Val(voci.Item(J, X).Value) + Val(voci.Item(J, X - 1).Value)
                        ' Amounts pass through CompattaMoneta before Val, while quantities go to
                        ' Val directly. The sums are written back with sDecim and nfi for the
                        ' quantity and with Formatta for the amount.
                        xS = Val(CompattaMoneta(voci.Item(J + 1, X).Value)) + Val(CompattaMoneta(voci.Item(J + 1, X - 1).Value))
                        voci.Item(J, X - 1).Value = xj.ToString(sDecim, nfi)
                        voci.Item(J + 1, X - 1).Value = Formatta(xS, "", "")
                        Exit For
                    End If
                Next
                For t As Short = 0 To voci.Columns.Count - 1
                    If voci.Item(t, X - 1).Value = "" Then voci.Item(t, X - 1).Value = voci.Item(t, X).Value
                Next
                voci.Rows.RemoveAt(X)
            End If
        Next
        '
        Dim strx As String
        ' xj and xS are zero at this point, because every merge pass resets them. From here on
        ' they total the chapter's project amounts (column 6) and variant amounts (column 9).
        For X = 0 To voci.Rows.Count - 1
            strx = ""
            LeggeRigoGriglia(strx, voci, X, 0, 0)
            G1.Rows.Insert(I, strx.Split(Chr(9)))
            xj += Val(CompattaMoneta(G1.Item(6, I).Value))
            xS += Val(CompattaMoneta(G1.Item(9, I).Value))
            '
            Dim doF As Double = Val(G1.Item(5, I).Value)
            Dim doV As Double = Val(G1.Item(8, I).Value)
            doV = doV - doF
            strx = doV.ToString(sDecim, nfi)
            If doV > 0 Then
                G1.Item(10, I).Value = strx
            ElseIf doV < 0 Then
                G1.Item(11, I).Value = strx.Substring(1)
            End If
            G1.Item(14, I).Value = (doV / doF * 100).ToString("0.00", nfi)
            '
            doF = Val(CompattaMoneta(G1.Item(6, I).Value))
            doV = Val(CompattaMoneta(G1.Item(9, I).Value))
            doV = doV - doF
            Dim ptw As String = "" : Dim ptD As String = ""
            strx = Formatta(doV, ptD, ptw)
            If doV > 0 Then
                G1.Item(12, I).Value = strx
            ElseIf doV < 0 Then
                G1.Item(13, I).Value = strx.Substring(1)
            End If
            I += 1
        Next
        '
        P1 += xj : P2 += xS
        '
        G1.Rows.Insert(I, "", "", RigoTot, "", "", "", Formatta(xj, "", ""), "", "", Formatta(xS, "", ""))
        xj = xS - xj
        strx = Formatta(xj, "", "")
        If xj > 0 Then
            G1.Item(12, I).Value = strx
        ElseIf xj < 0 Then
            G1.Item(13, I).Value = strx.Substring(1)
        End If
        Fonte(3, 8, 1, 0, 0)
        G1.Rows(I).DefaultCellStyle.Font = Fnt
        I += 1
        '
        FGrid2.Rows(I - 2).DividerHeight = 2
        FGrid2.Rows(I - 1).DividerHeight = 2
    End Sub

    Private Sub GrigliaPerArticoli()
        Dim rg As String = ""
        Dim t1 As Double, t2 As Double
        '
        For i As Int16 = 0 To FGrid2.RowCount - 1
            If FGrid2.Item(3, i).Value = "" Then Continue For
            Dim Ry As String = ""
            LeggeRigoGriglia(Ry, FGrid2, i, 0, 0)
            FGrid1.Rows.Add(Ry.Split(Chr(9)))
            Dim n1 As Int16 = FGrid1.RowCount - 1
            '
            t1 += Val(CompattaMoneta(FGrid1.Item(6, n1).Value))
            t2 += Val(CompattaMoneta(FGrid1.Item(9, n1).Value))
        Next
        ' Sorting on the hidden key brings each article's lines together. The grand total is added
        ' after the sort, so it stays last.
        FGrid1.Sort(FGrid1.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        Call MetteTotali(FGrid1, t1, t2)
    End Sub
    '
    Private Sub GrigliaSintetica()
        Dim rg As String = ""
        ' Only rows with an empty column 3 are copied: chapter titles and the grand total. The
        ' article and subtotal rows behind each title are skipped.
        For i As Int16 = 0 To FGrid2.RowCount - 1
            If FGrid2.Item(3, i).Value <> "" Then Continue For
            Dim Riga As String = ""
            LeggeRigoGriglia(Riga, FGrid2, i, 0, 0)
            FGrid3.Rows.Add(Riga.Split(Chr(9)))
            Dim xRig As Int16 = FGrid3.Rows.Count - 1
            Fonte(3, 8, 1, 0, 0)
            FGrid3.Rows(xRig).DefaultCellStyle.Font = Fnt
            '
            Dim j As Int16 = i + 1
            ' Scans ahead for the chapter subtotal (column 2 equal to RigoTot) and copies its two
            ' amounts into the title row. i advances together with p, so the outer loop resumes
            ' after the subtotal. The grand total is the last row, so for it this scan has nothing
            ' to visit.
            For p As Int16 = j To FGrid2.RowCount - 1
                i += 1
                If FGrid2.Item(2, p).Value = RigoTot Then
                    FGrid3.Item(6, xRig).Value = FGrid2.Item(6, p).Value
                    FGrid3.Item(9, xRig).Value = FGrid2.Item(9, p).Value
                    Exit For
                End If
            Next
        Next
        ' The last chapter row and the grand total get thicker dividers. This needs at least two
        ' rows in FGrid3.
        Dim xRg As Int16 = FGrid3.RowCount - 1
        FGrid3.Columns(2).DividerWidth = 2
        '
        FGrid3.Rows(xRg - 1).DividerHeight = 2
        FGrid3.Rows(xRg).DividerHeight = 2
        FGrid3.Rows(xRg - 1).Height += 2
        '
        FGrid3.Columns(3).Visible = False
        FGrid3.Columns(4).Visible = False
        FGrid3.Columns(5).Visible = False
        FGrid3.Columns(7).Visible = False
        FGrid3.Columns(8).Visible = False

    End Sub
    Private Sub MetteTotali(ByVal G As DataGridView, ByVal T1 As Double, ByVal T2 As Double)
        ' Column 2 holds RigoTot followed by more text, so this row never matches RigoTot exactly.
        G.Rows.Add("", "", RigoTot & "  C O M P L E S S I V I", "", "", "", Formatta(T1, "", ""), "", "", Formatta(T2, "", ""))
        '
        Dim sT As String
        Dim xRg As Int16 = G.RowCount - 1
        Fonte(3, 8, 1, 0, 0)
        G.Rows(xRg).DefaultCellStyle.Font = Fnt
        '
        T1 = T2 - T1
        sT = Formatta(T1, "", "")
        If T1 > 0 Then
            G.Item(12, xRg).Value = sT
        ElseIf T1 < 0 Then
            G.Item(13, xRg).Value = sT.Substring(1)
        End If
        ' Rows(xRg - 1) requires at least one row above the total.
        G.Rows(xRg - 1).DividerHeight = 2
        G.Rows(xRg).DividerHeight = 2
        G.Rows(xRg - 1).Height += 2
        ' Setting CurrentCell to column 4 of the first row moves the selection, and the scroll
        ' position, back to the top.
        G.CurrentCell = G.Item(4, 0)
    End Sub
    '
    Private Sub RaffrontoRTF()
        ' The visible grid is the one printed. FGrid2 is used when neither of the other two is
        ' visible.
        Dim p = FGrid2
        If FGrid3.Visible Then
            p = FGrid3
        ElseIf FGrid1.Visible Then
            p = FGrid1
        End If
        '
        Dim intFGrid As Int16 = 0
        ' AprePerWord returns the file number to write to, or -1 when nothing was opened, which
        ' ends printing. BlocchiRTF writes its two blocks, in order, before the page setup.
        Call frmOpzioniStampe.AprePerWord(intFGrid)
        If intFGrid = -1 Then Exit Sub
        Call BlocchiRTF(intFGrid, 1)
        Call BlocchiRTF(intFGrid, 2)
        ' 16840 x 11907 twips is A4 landscape, matching \lndscpsxn. Margins and header and footer
        ' distances are also given in twips.
        PrintLine(intFGrid, "\paperw16840\paperh11907\margl1418\margr1032\margt567\margb1134\deftab709\widowctrl\ftnbj\aenddoc\hyphhotz283\noxlattoyen\expshrtn\noultrlspc\dntblnsbdb\nospaceforul\hyphcaps0\formshade\horzdoc\dghspace120\dgvspace120\dghorigin1701\dgvorigin1984\dghshow0")
        PrintLine(intFGrid, "\dgvshow3\jcompress\viewkind1\viewscale100\pgbrdrhead\pgbrdrfoot\nolnhtadjtbl\fet0\sectd\lndscpsxn\psz9\linex0\headery709\footery709\colsx709\endnhere\sectdefaultcl ")
        ' The page header holds a three-row table heading. Each cell ends at a \cellx right edge
        ' in twips. \clvmgf starts a vertical merge and \clvmrg continues it, so N., codes,
        ' description, unit and percentage each span all three rows.
        PrintLine(intFGrid, "{\header\trowd\trgaph70\trrh-300\trleft-284\trkeep\trbrdrt\brdrs\brdrw10\trbrdrl")
        PrintLine(intFGrid, "\brdrs\brdrw10\trbrdrb\brdrs\brdrw10\trbrdrr\brdrs\brdrw10\trbrdrh\brdrs\brdrw10\trbrdrv\brdrs\brdrw10\trftsWidth1\trpaddl70\trpaddr70\trpaddfl3\trpaddfr3\clvmgf")
        PrintLine(intFGrid, "\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr")
        PrintLine(intFGrid, "\brdrs\brdrw10\cltxlrtb\clftsWidth3\clwWidth426")
        PrintLine(intFGrid, "\cellx142\clvmgf")
        PrintLine(intFGrid, "\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb\clftsWidth3\clwWidth992")
        PrintLine(intFGrid, "\cellx1134\clvmgf")
        PrintLine(intFGrid, "\clvertalc\clbrdrt\brdrs\brdrw10 ")
        PrintLine(intFGrid, "\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb\clftsWidth3\clwWidth2835")
        PrintLine(intFGrid, "\cellx3969\clvmgf")
        PrintLine(intFGrid, "\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10 ")
        PrintLine(intFGrid, "\cltxlrtb\clftsWidth3\clwWidth709")
        PrintLine(intFGrid, "\cellx4678")
        PrintLine(intFGrid, "\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb\clftsWidth3\clwWidth2977")
        PrintLine(intFGrid, "\cellx7655")
        PrintLine(intFGrid, "\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb")
        PrintLine(intFGrid, "\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb\clftsWidth3\clwWidth2977")
        PrintLine(intFGrid, "\cellx10632")
        PrintLine(intFGrid, "\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb\clftsWidth3\clwWidth3118")
        PrintLine(intFGrid, "\cellx13750\clvmgf")
        PrintLine(intFGrid, "\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb\clftsWidth3\clwWidth567")
        PrintLine(intFGrid, "\cellx14317")
        PrintLine(intFGrid, "\pard\plain\qc\li0\ri0\sl-260\slmult0\widctlpar\intbl\faauto\adjustright\rin0\lin0 ")
        ' First heading row: the file names from lbProgetto and lbVariante head the project and
        ' variant groups, followed by DISCOSTAMENTI and VAR. IN PERC with %.
        PrintLine(intFGrid, "\fs20\lang1040\langfe1040\cgrid\langnp1040\langfenp1040 {\f1\fs18 N.\cell }{\f1\fs18\expnd-2\expndtw-10 Codici Prezzi\cell }{\f1\expnd-2\expndtw-10 DESCRIZIONE DEI LAVORI\cell }{\f1\fs18\expnd-2\expndtw-10 Unit\'e0")
        PrintLine(intFGrid, "\par di misura\cell }{\f1\fs22\expnd-2\expndtw-10 " & lbProgetto.Text & "\cell " & lbVariante.Text & "\cell DISCOSTAMENTI\cell }\pard\qc\li0\ri0\sl-160\slmult0\widctlpar\intbl\faauto\adjustright\rin0\lin0 {\f1\fs16\expnd-2\expndtw-10 VAR. IN")
        PrintLine(intFGrid, "\par PERC\par }\pard\qc\li0\ri0\sl-260\slmult0\widctlpar\intbl\faauto\adjustright\rin0\lin0 {%}{\f1\fs16\expnd-2\expndtw-10\cell }\pard\ql\li0\ri0\widctlpar\intbl\faauto\adjustright\rin0\lin0 ")
        PrintLine(intFGrid, "{\f1\fs18\trowd\trgaph70\trrh-300\trleft-284\trkeep\trbrdrt")
        PrintLine(intFGrid, "\brdrs\brdrw10\trbrdrl\brdrs\brdrw10\trbrdrb\brdrs\brdrw10\trbrdrr\brdrs\brdrw10\trbrdrh\brdrs\brdrw10\trbrdrv\brdrs\brdrw10\trftsWidth1\trpaddl70\trpaddr70\trpaddfl3\trpaddfr3\clvmgf")
        PrintLine(intFGrid, "\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb")
        PrintLine(intFGrid, "\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb\clftsWidth3\clwWidth426")
        PrintLine(intFGrid, "\cellx142\clvmgf")
        PrintLine(intFGrid, "\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb\clftsWidth3\clwWidth992")
        PrintLine(intFGrid, "\cellx1134\clvmgf")
        PrintLine(intFGrid, "\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb\clftsWidth3\clwWidth2835")
        PrintLine(intFGrid, "\cellx3969\clvmgf")
        PrintLine(intFGrid, "\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10 ")
        PrintLine(intFGrid, "\cltxlrtb\clftsWidth3\clwWidth709")
        PrintLine(intFGrid, "\cellx4678")
        PrintLine(intFGrid, "\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb\clftsWidth3\clwWidth2977")
        PrintLine(intFGrid, "\cellx7655")
        PrintLine(intFGrid, "\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb")
        PrintLine(intFGrid, "\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb\clftsWidth3\clwWidth2977")
        PrintLine(intFGrid, "\cellx10632")
        PrintLine(intFGrid, "\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb\clftsWidth3\clwWidth3118")
        PrintLine(intFGrid, "\cellx13750\clvmgf")
        PrintLine(intFGrid, "\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb\clftsWidth3\clwWidth567")
        PrintLine(intFGrid, "\cellx14317\row }")
        ' Second heading row: each computo is split into quantity, unit price and amount, and the
        ' differences into quantity and amount.
        PrintLine(intFGrid, "\trowd\trgaph70\trrh253\trleft-284\trkeep\trbrdrt\brdrs\brdrw10\trbrdrl\brdrs\brdrw10\trbrdrb\brdrs\brdrw10 ")
        PrintLine(intFGrid, "\trbrdrr\brdrs\brdrw10\trbrdrh\brdrs\brdrw10\trbrdrv\brdrs\brdrw10\trftsWidth1\trpaddl70\trpaddr70\trpaddfl3\trpaddfr3\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(intFGrid, "\cellx142")
        PrintLine(intFGrid, "\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(intFGrid, "\cellx1134\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb ")
        PrintLine(intFGrid, "\cellx3969\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(intFGrid, "\cellx4678\clvmgf\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10 ")
        PrintLine(intFGrid, "\cltxlrtb\clftsWidth3\clwWidth851")
        PrintLine(intFGrid, "\cellx5529\clvmgf\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb\clftsWidth3\clwWidth992")
        PrintLine(intFGrid, "\cellx6521\clvmgf\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl")
        PrintLine(intFGrid, "\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb\clftsWidth3\clwWidth1134")
        PrintLine(intFGrid, "\cellx7655\clvmgf\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb\clftsWidth3\clwWidth850 ")
        PrintLine(intFGrid, "\cellx8505\clvmgf\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb\clftsWidth3\clwWidth993")
        PrintLine(intFGrid, "\cellx9498\clvmgf\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10 ")
        PrintLine(intFGrid, "\clbrdrr\brdrs\brdrw10\cltxlrtb\clftsWidth3\clwWidth1134")
        PrintLine(intFGrid, "\cellx10632\clvmgf\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb\clftsWidth3\clwWidth850")
        PrintLine(intFGrid, "\cellx11482\clvertalc\clbrdrt")
        PrintLine(intFGrid, "\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb\clftsWidth3\clwWidth2268")
        PrintLine(intFGrid, "\cellx13750\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb ")
        PrintLine(intFGrid, "\cellx14317\pard\qc\li0\ri0\sl-260\slmult0\widctlpar\intbl\faauto\adjustright\rin0\lin0 {\f1\fs18\cell }{\f1\fs18\expnd-2\expndtw-10\cell }{\f2\fs18\expnd-2\expndtw-10\cell\cell }{\f1\fs18\expnd-2\expndtw-10 Quantit\'e0\cell Prezzi")
        PrintLine(intFGrid, "\par Unitari\cell IMPORTI\cell Quantità\cell Prezzi")
        PrintLine(intFGrid, "\par Unitari\cell IMPORTI\cell DIFF. Quantità\cell }{\f1\expnd-2\expndtw-10\charscalex150 IMPORTI\cell }{\f2\fs18\expnd-2\expndtw-10\cell }\pard\ql\li0\ri0\widctlpar\intbl\faauto\adjustright\rin0\lin0 ")
        PrintLine(intFGrid, "{\f1\fs18\trowd\trgaph70\trrh253\trleft-284\trkeep")
        PrintLine(intFGrid, "\trbrdrt\brdrs\brdrw10\trbrdrl\brdrs\brdrw10\trbrdrb\brdrs\brdrw10\trbrdrr\brdrs\brdrw10\trbrdrh\brdrs\brdrw10\trbrdrv\brdrs\brdrw10\trftsWidth1\trpaddl70\trpaddr70\trpaddfl3\trpaddfr3\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10 ")
        PrintLine(intFGrid, "\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(intFGrid, "\cellx142\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(intFGrid, "\cellx1134\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl")
        PrintLine(intFGrid, "\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(intFGrid, "\cellx3969\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(intFGrid, "\cellx4678\clvmgf\clvertalc\clbrdrt\brdrs\brdrw10 ")
        PrintLine(intFGrid, "\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb\clftsWidth3\clwWidth851")
        PrintLine(intFGrid, "\cellx5529\clvmgf\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10 ")
        PrintLine(intFGrid, "\cltxlrtb\clftsWidth3\clwWidth992")
        PrintLine(intFGrid, "\cellx6521\clvmgf\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb\clftsWidth3\clwWidth1134")
        PrintLine(intFGrid, "\cellx7655\clvmgf\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl")
        PrintLine(intFGrid, "\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb\clftsWidth3\clwWidth850")
        PrintLine(intFGrid, "\cellx8505\clvmgf\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb\clftsWidth3\clwWidth993 ")
        PrintLine(intFGrid, "\cellx9498\clvmgf\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb\clftsWidth3\clwWidth1134")
        PrintLine(intFGrid, "\cellx10632\clvmgf\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10 ")
        PrintLine(intFGrid, "\clbrdrr\brdrs\brdrw10\cltxlrtb\clftsWidth3\clwWidth850")
        PrintLine(intFGrid, "\cellx11482\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb\clftsWidth3\clwWidth2268")
        PrintLine(intFGrid, "\cellx13750\clvmrg\clvertalc\clbrdrt")
        PrintLine(intFGrid, "\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(intFGrid, "\cellx14317\row }")
        ' Third heading row: the amount difference is split into In più and In meno, matching grid
        ' columns 12 and 13.
        PrintLine(intFGrid, "\trowd\trgaph70\trrh253\trleft-284\trkeep\trbrdrt\brdrs\brdrw10\trbrdrl\brdrs\brdrw10\trbrdrb\brdrs\brdrw10\trbrdrr\brdrs\brdrw10\trbrdrh")
        PrintLine(intFGrid, "\brdrs\brdrw10\trbrdrv\brdrs\brdrw10\trftsWidth1\trpaddl70\trpaddr70\trpaddfl3\trpaddfr3\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(intFGrid, "\cellx142\clvmrg\clvertalc\clbrdrt")
        PrintLine(intFGrid, "\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(intFGrid, "\cellx1134\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(intFGrid, "\cellx3969\clvmrg\clvertalc")
        PrintLine(intFGrid, "\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(intFGrid, "\cellx4678\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(intFGrid, "\cellx5529")
        PrintLine(intFGrid, "\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(intFGrid, "\cellx6521\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb ")
        PrintLine(intFGrid, "\cellx7655\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(intFGrid, "\cellx8505\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10 ")
        PrintLine(intFGrid, "\cltxlrtb")
        PrintLine(intFGrid, "\cellx9498\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(intFGrid, "\cellx10632\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr")
        PrintLine(intFGrid, "\brdrs\brdrw10\cltxlrtb")
        PrintLine(intFGrid, "\cellx11482\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb\clftsWidth3\clwWidth1134")
        PrintLine(intFGrid, "\cellx12616\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb")
        PrintLine(intFGrid, "\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb\clftsWidth3\clwWidth1134")
        PrintLine(intFGrid, "\cellx13750\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(intFGrid, "\cellx14317\pard\qc\li0\ri0\sl-260\slmult0")
        PrintLine(intFGrid, "\widctlpar\intbl\faauto\adjustright\rin0\lin0 {\f1\fs18\cell }{\f1\fs18\expnd-2\expndtw-10\cell }{\f2\fs18\expnd-2\expndtw-10\cell\cell }{\f1\fs18\expnd-2\expndtw-10\cell\cell\cell\cell\cell\cell\cell }{\f1\fs24\expnd-2\expndtw-10 In  più")
        PrintLine(intFGrid, "\cell In meno\cell }{\f2\fs18\expnd-2\expndtw-10\cell }\pard\ql\li0\ri0\widctlpar\intbl\faauto\adjustright\rin0\lin0 ")
        PrintLine(intFGrid, "{\f1\fs18\trowd\trgaph70\trrh253\trleft-284\trkeep\trbrdrt\brdrs\brdrw10\trbrdrl\brdrs\brdrw10\trbrdrb\brdrs\brdrw10\trbrdrr")
        PrintLine(intFGrid, "\brdrs\brdrw10\trbrdrh\brdrs\brdrw10\trbrdrv\brdrs\brdrw10\trftsWidth1\trpaddl70\trpaddr70\trpaddfl3\trpaddfr3\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(intFGrid, "\cellx142")
        PrintLine(intFGrid, "\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(intFGrid, "\cellx1134\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb ")
        PrintLine(intFGrid, "\cellx3969\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(intFGrid, "\cellx4678\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10 ")
        PrintLine(intFGrid, "\cltxlrtb")
        PrintLine(intFGrid, "\cellx5529\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(intFGrid, "\cellx6521\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr")
        PrintLine(intFGrid, "\brdrs\brdrw10\cltxlrtb")
        PrintLine(intFGrid, "\cellx7655\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(intFGrid, "\cellx8505\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10 ")
        PrintLine(intFGrid, "\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(intFGrid, "\cellx9498\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(intFGrid, "\cellx10632\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb")
        PrintLine(intFGrid, "\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(intFGrid, "\cellx11482\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb\clftsWidth3\clwWidth1134")
        PrintLine(intFGrid, "\cellx12616\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl")
        PrintLine(intFGrid, "\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb\clftsWidth3\clwWidth1134")
        PrintLine(intFGrid, "\cellx13750\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(intFGrid, "\cellx14317\row }")
        ' Closes the header and writes the paragraph-numbering level definitions before the body
        ' rows.
        PrintLine(intFGrid, "\pard\plain\s18\ql\li0\ri0\widctlpar\tqc\tx4819\tqr\tx9638\faauto\adjustright\rin0\lin0\itap0\fs20\lang1040\langfe1040\cgrid\langnp1040\langfenp1040 {")
        PrintLine(intFGrid, "\par }}{\*\pnseclvl1\pnucrm\pnstart1\pnindent720\pnhang{\pntxta .}}{\*\pnseclvl2\pnucltr\pnstart1\pnindent720\pnhang{\pntxta .}}{\*\pnseclvl3\pndec\pnstart1\pnindent720\pnhang{\pntxta .}}{\*\pnseclvl4\pnlcltr\pnstart1\pnindent720\pnhang{\pntxta )}}")
        PrintLine(intFGrid, "{\*\pnseclvl5\pndec\pnstart1\pnindent720\pnhang{\pntxtb (}{\pntxta )}}{\*\pnseclvl6\pnlcltr\pnstart1\pnindent720\pnhang{\pntxtb (}{\pntxta )}}{\*\pnseclvl7\pnlcrm\pnstart1\pnindent720\pnhang{\pntxtb (}{\pntxta )}}{\*\pnseclvl8")
        PrintLine(intFGrid, "\pnlcltr\pnstart1\pnindent720\pnhang{\pntxtb (}{\pntxta )}}{\*\pnseclvl9\pnlcrm\pnstart1\pnindent720\pnhang{\pntxtb (}{\pntxta )}}")

        Dim x As String
        Dim vi As String
        Dim Ra(6) As String
        Dim co As String
        Dim rg As String
        Dim ru As String
        Dim Volte As Short
        Dim RbaP As String    '--> Ribasso Positivo 

        ' There are two body layouts. The per-article view adds text obtained through
        ' PrezzoComputo. The chapter views print the grid text, shortened, with title rows bold
        ' and unnumbered. Every row begins with ImpostaTabella, so its 14 cells line up with the
        ' heading.
        If FGrid1.Visible Then
            For i As Short = 0 To p.RowCount - 1
                Call ImpostaTabella(intFGrid)
                x = p.Item(2, i).Value
                ' ru ends up empty, so per-article rows are not bold, and Volte numbers every row,
                ' including the grand total.
                ru = "\b" : Volte += 1 : ru = ""
                Dim Discordanza As String = "200¥¥¥¥" & x
                Dim pp As String = p.Item(1, i).Value
                Dim pp1 As String = ""
                ' PrezzoComputo rewrites Discordanza, which starts as a fixed prefix followed by
                ' the row text x. The part before its first ¥ is added in parentheses after the
                ' bold code. When the result begins with ¥, its second ¥-field becomes the text
                ' printed under the code.
                Call PrezzoComputo(Nothing, 0, Discordanza, "", 2, 2)
                pp1 = Discordanza.Split("¥")(0)
                If Discordanza.StartsWith("¥") Then Discordanza = Discordanza.Split("¥")(1)
                pp = "\b\fs18 " & pp & "\b0 "
                If pp1 <> "" Then pp &= " (" & pp1 & ")"
                Discordanza = pp & "\fs16\par " & Discordanza
                PrintLine(intFGrid, "\pard\plain\qj\li0\ri0\sl-260\slmult0\widctlpar\intbl\faauto\adjustright\rin0\lin0\fs20\lang1040\langfe1040\cgrid\langnp1040\langfenp1040")

                PrintLine(intFGrid, "{\f1\fs16 " + Volte.ToString + "\cell " + p.Item(1, i).Value + "\cell }")
                PrintLine(intFGrid, "{" + ru + "\f1\fs16 " + Discordanza + "\cell " + p.Item(3, i).Value + "\cell }")
                PrintLine(intFGrid, "\pard\qr\li0\ri0\sl-260\slmult0\widctlpar\intbl\faauto\adjustright\rin0\lin0 ")

                ' Ra is filled so that the printed order for each computo is quantity, unit price,
                ' amount, matching the heading, while the grid stores the unit price before the
                ' quantity. Ra(6) starts as the positive quantity difference.
                Ra(0) = p.Item(5, i).Value
                Ra(1) = p.Item(4, i).Value
                Ra(2) = p.Item(6, i).Value
                Ra(4) = p.Item(8, i).Value
                Ra(3) = p.Item(7, i).Value
                Ra(5) = p.Item(9, i).Value
                Ra(6) = p.Item(10, i).Value

                ' The differences as on screen: quantity (a decrease with its sign), amount
                ' in più and in meno, then the percentage.
                If p.Item(11, i).Value <> "" Then Ra(6) = "-" & p.Item(11, i).Value
                rg = p.Item(12, i).Value : RbaP = p.Item(13, i).Value
                co = p.Item(14, i).Value

                ' For rows whose text contains a non-breaking space followed by a slash, the
                ' quantity difference is printed in the first amount-difference cell and its own
                ' cell is left blank.
                If InStr(x, Chr(160) & "/") > 0 Then
                    rg = Ra(6) : Ra(6) = ""
                End If
                '
                PrintLine(intFGrid, "{" & ru & "\f1\fs16\ " & Ra(0) & "\cell " & Ra(1) & "\cell " & Ra(2) & "\cell " & Ra(4) & "\cell " & Ra(3) & "\cell " & Ra(5) & "\cell " & Ra(6) & "\cell " & rg & "\cell " & RbaP & "\cell " & co & "\cell\row }")
            Next
        Else
            For i As Short = 0 To p.RowCount - 1
                Call ImpostaTabella(intFGrid)
                ru = ""
                Volte += 1
                ' Volte counts the printed article rows, and Format(Volte, "") gives its plain
                ' text for the number cell.
                vi = Format(Volte, "")
                x = p.Item(2, i).Value
                Dim t As String = p.Item(3, i).Value & p.Item(3, i).Value
                ' t is empty only when column 3 is empty, which marks a title line. It is printed
                ' bold and unnumbered, and the counter does not advance.
                If t = "" Then 'titolo articoli
                    Volte -= 1
                    ru = "\b"
                    vi = ""
                Else
                    ' Only article text is shortened by TestoPerStampa; titles are printed in
                    ' full.
                    Call TestoPerStampa(x)
                End If
                '
                PrintLine(intFGrid, "\pard\plain\qj\li0\ri0\sl-260\slmult0\widctlpar\intbl\faauto\adjustright\rin0\lin0\fs20\lang1040\langfe1040\cgrid\langnp1040\langfenp1040")

                t = p.Item(1, i).Value
                PrintLine(intFGrid, "{\f1\fs16 " & vi & "\cell " & t & "\cell }")

                PrintLine(intFGrid, "{" + ru + "\f1\fs16 " + x + "\cell " + p.Item(3, i).Value + "\cell }")
                ' \qr right-aligns the numeric cells that follow.
                PrintLine(intFGrid, "\pard\qr\li0\ri0\sl-260\slmult0\widctlpar\intbl\faauto\adjustright\rin0\lin0 ")

                Ra(1) = p.Item(4, i).Value
                Ra(0) = p.Item(5, i).Value
                Ra(2) = p.Item(6, i).Value
                Ra(3) = p.Item(7, i).Value
                Ra(4) = p.Item(8, i).Value
                Ra(5) = p.Item(9, i).Value
                Ra(6) = p.Item(10, i).Value

                If p.Item(11, i).Value <> "" Then Ra(6) = "-" & p.Item(11, i).Value
                rg = p.Item(12, i).Value : RbaP = p.Item(13, i).Value
                co = p.Item(14, i).Value
                If InStr(x, Chr(160) & "/") > 0 Then
                    rg = Ra(6) : Ra(6) = ""
                End If
                '
                PrintLine(intFGrid, "{" & ru & "\f1\fs16\ " & Ra(0) & "\cell " & Ra(1) & "\cell " & Ra(2) & "\cell " & Ra(4) & "\cell " & Ra(3) & "\cell " & Ra(5) & "\cell " & Ra(6) & "\cell " & rg & "\cell " & RbaP & "\cell " & co & "\cell\row }")
                ' Each row is followed by a plain paragraph outside the table that resets the
                ' formatting.
                PrintLine(intFGrid, "\pard\plain\s18\ql\li0\ri0\widctlpar\faauto\adjustright\rin0\lin0\itap0\fs20\lang1040\langfe1040\cgrid\langnp1040\langfenp1040 ")
            Next
        End If
        PrintLine(intFGrid, "{\par }}")
        PrintLine(intFGrid, "}}")
        '
        FileClose(intFGrid)
        ' The output name is CartellaCorrente\AttiDefinitivi\Raffronto-<project file
        ' name>-<variant file name>. Example: computi named Progetto and Variante give
        ' Raffronto-Progetto-Variante.
        Dim FileName As String = CartellaCorrente & "\AttiDefinitivi\Raffronto"
        Dim nomeComputo As String = Prg
        FileName = FileName & "-" & System.IO.Path.GetFileName(nomeComputo)
        nomeComputo = Var
        FileName = FileName & "-" & System.IO.Path.GetFileName(nomeComputo)
        ' When CodiceFile differs from CodiceCreato, FileTemp is deleted unless CodiceFile is
        ' "RIGO RISERVATO". On Error Resume Next then stays in force to the end of the method, so
        ' errors raised by Kill or by SalvaComeDOC are passed over.
        If CodiceFile <> CodiceCreato Then
            On Error Resume Next
            If CodiceFile <> "RIGO RISERVATO" Then Kill(FileTemp)
        End If
        '
        Call SalvaComeDOC(FileName)
    End Sub
    '
    '
    Public Sub TestoPerStampa(ByRef A As String)
        'Elimina dall'ottantesimo carattere successivo lo spazio. Poi taglia e inserisce i puntini
        Dim lgMax As Short = 80
        ' A is ByRef, so the caller's text is changed. Trimmed text shorter than 170 characters (2
        ' × 80 + 10) is left as is, and so is text with no space in its first 80 characters.
        Dim strFin As String = ""
        Dim spz As Short
        A = Trim(A)
        If A.Length < 2 * lgMax + 10 Then Exit Sub
        spz = InStrRev(A, " ", lgMax, vbTextCompare)
        If spz = 0 Then Exit Sub '-->se non trova lo spazio esce
        strFin = A.Substring(spz).Trim

        spz = InStr(lgMax, A, " ", vbTextCompare)
        If spz > 0 Then A = A.Substring(0, spz - 1).Trim
        ' The pieces are joined by a non-breaking space, "..." and another non-breaking space, so
        ' the marker does not break across lines.
        A &= Chr(160) & "..." & Chr(160) & strFin
    End Sub

    Private Sub ImpostaTabella(ByVal Fl As Short)
        ' Defines one body row: 14 bordered cells whose right edges in WidtCell are the same
        ' \cellx twip positions used in the heading, so body and heading columns line up. The
        ' first three cells (number, code, description) align to the top and the rest to the
        ' bottom.
        PrintLine(Fl, "\trowd\trgaph70\trrh184\trleft-284\trkeep\trbrdrt\brdrs\brdrw10\trbrdrl\brdrs\brdrw10\trbrdrb\brdrs\brdrw10\trbrdrr\brdrs\brdrw10\trbrdrh\brdrs\brdrw10\trbrdrv\brdrs\brdrw10\trftsWidth1\trpaddl70\trpaddr70\trpaddfl3\trpaddfr3")
        Dim WidtCell() As String = {142, 1134, 3969, 4678, 5529, 6521, 7655, 8505, 9498, 10632, 11482, 12616, 13750, 14317}
        For i As Int16 = 0 To WidtCell.Length - 1
            Dim strx As String = "\clvertalt"
            If i > 2 Then strx = "\clvertalb"
            strx &= "\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb"
            PrintLine(Fl, strx)
            PrintLine(Fl, "\cellx" & WidtCell(i).ToString)
        Next
    End Sub
    '
    Private Sub ImpostaGriglia()
        '
        Dim Griglia = FGrid1
        ' The same 15-column layout is applied to all three grids; only FGrid3 renames columns 1
        ' and 2.
        For i As Int16 = 1 To 3
            If i = 2 Then Griglia = FGrid2
            If i = 3 Then Griglia = FGrid3
            Griglia.RowTemplate.Height = 18
            Griglia.AllowUserToResizeColumns = False
            Griglia.AllowUserToResizeRows = False
            Griglia.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            '
            If i = 2 Then Griglia = FGrid2
            If i = 3 Then Griglia = FGrid3
            Dim j As Short
            ' colCoE sets each column's width: 0 hides the column (the key in column 0), and -1
            ' makes the description column fill the remaining width.
            Dim colCoE() As Short = {0, 100, -1, 65, 80, 80, 100, 80, 80, 100, 80, 80, 100, 100, 45}
            Dim coLab() As String = {"", "Articolo", "Testo dell'Articolo", "Un.Mis.", "P.Unitario", "Quantità", "Importo", "P.Unitario", "Quantità", "Importo", "Dif.Quantità +", "Dif.Quantità -", "Dif.Importo +", "Dif.Importo -", "%"}

            Griglia.RowCount = 0
            Griglia.ColumnCount = coLab.Length
            If Griglia Is FGrid3 Then
                coLab(1) = "Codice"
                coLab(2) = "Titolo del Capitolo"
            End If
            '
            For j = 0 To coLab.Length - 1
                Griglia.Columns(j).HeaderCell.Value = coLab(j)
                ' NotSortable keeps header clicks from reordering rows. Reordering would break the
                ' title, articles and subtotal sequence that GrigliaSintetica and the printout
                ' rely on.
                Griglia.Columns(j).SortMode = DataGridViewColumnSortMode.NotSortable
                ' Columns after the unit (4 to 14) hold numbers and are right-aligned.
                If j > 3 Then Griglia.Columns(j).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                If colCoE(j) = -1 Then
                    Griglia.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                    Griglia.Columns(j).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                ElseIf colCoE(j) = 0 Then
                    Griglia.Columns(j).Visible = False
                Else
                    Griglia.Columns(j).Width = colCoE(j)
                End If
            Next
            ' Thicker dividers after the unit, project amount, variant amount, quantity difference
            ' and amount difference columns mark the column groups.
            Griglia.Columns(3).DividerWidth = 2
            Griglia.Columns(6).DividerWidth = 2
            Griglia.Columns(9).DividerWidth = 2
            Griglia.Columns(11).DividerWidth = 2
            Griglia.Columns(13).DividerWidth = 2
            '
        Next
    End Sub
    '
    Private Sub AggiornaOpzioni()
        Dim lblPos As Short
        Dim Inc As String
        Dim Gr() As String
        '
        '--> Incrementi comuni
        pnlIncrementiP.Top = lbProgetto.Top + lbProgetto.Height + 1
        '
        pnlIncrementiP.Height = 42
        pnlIncrementiV.Height = 42
        '
        Inc = dIncrementi
        Gr = dGara.Split("¶")
        pnlIncrementiP.Visible = True
        Dim ck As CheckBox = chRibassoP
        Dim chI As CheckBox = chIncrementiP
        Dim chO As CheckBox = chOffertaP
        Dim fileComputo As String = Prg
        '
        Dim PosRib As Short = ck.Top + 1
        ' Pass 1 sets up the project's checkboxes and pass 2 the variant's. Ribasso is offered
        ' when prcRibasso is not zero, offerta when offertaPrezzi is set, and incrementi when
        ' dIncrementi has a non-zero value. A hidden box is always unchecked.
        For i As Int16 = 1 To 2
            If i = 2 Then
                ck = chRibassoV
                chI = chIncrementiV
                chO = chOffertaV
                fileComputo = Var
            End If
            ck.Visible = (prcRibasso <> 0)
            If ck.Visible = False Then ck.Checked = False
            chO.Visible = offertaPrezzi
            If chO.Visible = False Then chO.Checked = False
            '
            chI.Visible = (Val(dIncrementi) <> 0)
            If chI.Visible = False Then chI.Checked = False
            Dim J As Boolean = pnlIncrementiP.Visible
            Dim r1 As Boolean = ck.Checked
            Dim r2 As Boolean = chI.Checked
            '
            If ck.Visible Then ck.Checked = TipoFile(fileComputo) <> "progetto"
            If chO.Visible Then chO.Checked = TipoFile(fileComputo) <> "progetto"
            pnlIncrementiP.Visible = ck.Visible Or chO.Visible Or chI.Visible
            '
            If chO.Checked Then chI.Checked = False : chI.Enabled = False
            ' For the two-row layout, y1 is a third of the space left after two checkbox heights,
            ' and Y2 is the top of the second row. Example: 17-pixel boxes in a 42-pixel panel
            ' give y1 = 8 / 3 ≈ 2.67, stored as 3, and Y2 = 23. The single-row top is 21 - 8.5 =
            ' 12.5, which conversion to Short rounds to the even value 12.
            Dim DimY As Short = ck.Height
            Dim y1 As Short = (pnlIncrementiP.Height - DimY * 2) / 3
            Dim Y2 As Short = y1 + DimY + y1

            DimY = pnlIncrementiP.Height / 2 - (DimY / 2)
            ck.Top = DimY
            chO.Top = DimY
            chI.Top = DimY
            '---------------------------------------------
            If chI.Visible Then
                If ck.Visible Or chO.Visible Then
                    chI.Top = Y2
                    ck.Top = y1
                    chO.Top = y1
                End If
            End If
            '-----------------------------------------------
            '---------------------------------------------
            lblPos = pnlIncrementiP.Left - 3
            If pnlIncrementiP.Visible Then lblPos += pnlIncrementiP.Width
            '
            If ck.Visible = False Then ck.Checked = False
            If chI.Visible = False Then chI.Checked = False
            ' With a single visible option, or whenever offerta is shown, all boxes return to the
            ' project ribasso box's original top plus one, and this pass's panel shrinks to 25
            ' pixels.
            If (ck.Visible And chI.Visible = False And chO.Visible = False) _
            Or (ck.Visible = False And chI.Visible And chO.Visible = False) _
            Or chO.Visible Then
                ck.Top = PosRib
                chI.Top = PosRib
                chO.Top = PosRib
                If i = 1 Then pnlIncrementiP.Height = 25 Else pnlIncrementiV.Height = 25
            End If
        Next

        '-----------------------------------------------------------------
        lbVariante.Top = lbProgetto.Top + lbProgetto.Height + 2
        ' The variant label goes below the project panel when that panel is visible. The variant
        ' panel goes below the label, and Panel1 is sized to end at the lowest of them.
        If pnlIncrementiP.Visible Then lbVariante.Top = pnlIncrementiP.Top + pnlIncrementiP.Height
        pnlIncrementiV.Top = lbVariante.Top + lbVariante.Height + 1
        Panel1.Height = lbVariante.Top + lbVariante.Height + 1
        If pnlIncrementiV.Visible Then Panel1.Height = pnlIncrementiV.Top + pnlIncrementiV.Height
    End Sub


    Private Sub chRibassoP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chRibassoP.Click, chRibassoV.Click, chOffertaP.Click, chOffertaV.Click, chIncrementiP.Click, chIncrementiV.Click
        ' Any of the six option checkboxes triggers a full rebuild. The grids are emptied first
        ' because CaricaListeRaffronto only adds rows. Scrollbars are hidden during the reload and
        ' then restored as vertical only.
        FGrid1.RowCount = 0
        FGrid2.RowCount = 0
        FGrid3.RowCount = 0
        FGrid1.ScrollBars = ScrollBars.None
        FGrid2.ScrollBars = ScrollBars.None
        FGrid3.ScrollBars = ScrollBars.None
        CaricaListeRaffronto()
        FGrid1.ScrollBars = ScrollBars.Vertical
        FGrid2.ScrollBars = ScrollBars.Vertical
        FGrid3.ScrollBars = ScrollBars.Vertical
    End Sub
    '
    Private Sub TextBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.Click
        ' Clicking TextBox2 moves the focus to TextBox1.
        TextBox1.Focus()
    End Sub
End Class
