' Shows the priced items of GrRiepiloghi as a sortable summary grid. From it the user can print a
' chapter-by-chapter RTF report, view per-article quantity totals, or double-click a row to return
' its chapter and number through the shared Comp string. The constructor hooks FEdit's cell
' callback to GestioneCelle; Load builds the columns (ImpostaGriglia), fills the rows
' (CaricaGriglia) and builds the side menu; header clicks re-sort the rows and then rebuild the
' chapter column. A Comp value starting with "rif" switches the form into a reference-picking mode
' that limits rows, sorting and menu, and FormClosing then reduces Comp to the picked
' "chapter/number" pair.
Imports System.ComponentModel

Public Class frmRiepilogo

    ''' <summary>
    ''' Ordinamento is the index of the column the rows are currently ordered by. It starts at 2,
    ''' and the value 5 is a totals mode in which subtotal rows are inserted. iSort records the
    ''' column last seen by SortCompare.
    ''' </summary>
    Dim iSort As Short = 4,
        oldComp As String = "",
        Ordinamento As Short = 2,
        Caricamento As Boolean = True,
        FEdit As New FormEdit,
        FMenu As New formMenu,
        Cls1 As New ClsSelezioni
    ''' <summary>
    ''' pnlCls1 is handed to Cls1 as its panel and hosts lbRisult, which shows the total computed by
    ''' SommaImportiArticoli.
    ''' </summary>
    Private pnlCls1 As New Panel, lbRisult As New Label
    ''' <summary>
    ''' Signature of the column/row callback that FEdit invokes; the constructor binds it to
    ''' GestioneCelle.
    ''' </summary>
    Delegate Sub D_GestioneCelle(ByVal C As Short, ByVal R As Short)


    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' From here on FEdit can call GestioneCelle for the cell it activates, which in SAL mode
        ' chooses the edit definition for that cell.
        FEdit.GestioneCelle = New D_GestioneCelle(AddressOf GestioneCelle)
        FEdit.CreaFormEdit(FGrid1, False, False, True)

    End Sub

    Private Sub frmRiepilogo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ExtensionMethods.DoubleBuffered(FGrid1, True)
        ' oldComp keeps the Comp value the form opened with, before a double-click appends the
        ' chosen reference to Comp.
        oldComp = Comp
        ' Columns must exist before CaricaGriglia adds rows, since each row is added as 13 values
        ' laid out by column index.
        ImpostaGriglia()
        CaricaGriglia()
        CambiaMenu(0)
        Me.Size = New System.Drawing.Size(1400, 800)
        PosizionaForm(Me)
        Me.CenterToScreen()
        ' In reference mode the amount column is hidden and automatic column sorting is switched
        ' off for every column.
        If Comp.StartsWith("rif") Then
            FGrid1.Columns(10).Visible = False
            For cn As Short = 0 To FGrid1.ColumnCount - 1
                FGrid1.Columns(cn).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End If
        ' With SAL data present the editor starts on column 11 of the first row, the column that
        ' ImpostaGriglia shows only when NumSal > 0.
        If NumSal > 0 Then
            FEdit.CellaGrigliaAttiva(11, 0)
        End If
    End Sub
    Private Sub frmRiepilogo_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Focus goes back to FEdit's edit box on every repaint of the form.
        FEdit.txtEdit.Focus()
    End Sub
    Private Sub frmRiepiloghi_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' A "/" means a row was picked: the double-click turned Comp into
        ' "<old>*<chapter>/<number>", and only the part after "*" is kept, so "rif*3/12" becomes
        ' "3/12". The worksheet is reactivated only when the original Comp was not a reference
        ' request.
        If Comp.Contains("/") Then
            Dim sC = Comp
            Comp = Comp.Split("*")(1)
            If Not sC.StartsWith("rif") Then frmFoglioLavoro.RiattivaFoglioLavoro()
        End If
        MyBase.Dispose()
    End Sub
    Private Sub CambiaMenu(ByVal I As Short)
        ' The grid's left edge is captured before the menu reset and put back after, and that
        ' width becomes the menu's width, so the menu fills the strip left of the grid over the
        ' full client height.
        Dim L As Short = FGrid1.Left
        Dim N As Short = 0, T = ""
        FMenu.AzzeraMenu(Nothing)
        FGrid1.Left = L
        ' Entries are close, a second slot that holds "?" unless SAL data exists, and print. In
        ' reference mode the print entry is replaced by a help text on which articles may be
        ' referenced, and the second slot stays "?".
        Dim sV() = {"C H I U D I|35", "?", ".S T A M P A"}
        If NumSal > 0 Then sV(1) = ".Resoconto Quantità SAL"
        If Comp.StartsWith("rif") Then
            sV(1) = "?" : sV(2) = "..[10/§-]¶Il riferimento è consentito per tutti gli articoli del capitolo corrente e per quelli dei Capitoli precedenti a quello corrente.¶¶DoppioClik sul rigo contenente l'Articolo al quale fare riferimento per la quantità.¶¶L'articolo corrente oppure tutti gli articoli con Unità di Misura ""aCorpo"" non vengono accettati.|120"
        End If
        CreaOggetto(FMenu, Me, 0, 0, L, ClientSize.Height, 0, "LTB", 1, 0)
        FMenu.CreaListaMenu(sV, 0)
        ' Every menu control gets ClicMenu, which tells the entries apart by their text.
        For Each ctl As Control In FMenu.Controls
            AddHandler ctl.Click, AddressOf Me.ClicMenu
        Next
    End Sub
    Private Sub ClicMenu(ByVal sender As Object, ByVal e As EventArgs)
        Dim BackColor As Color = sender.BackColor
        ' Entries painted yellow are ignored.
        If BackColor = Color.Yellow Then
            Return
        End If
        ' txtMenu returns the entry text in the form compared below, such as "chiudi" for the
        ' close entry.
        Dim T = formMenu.txtMenu(sender, -1, "")
        Dim Al = ""
        If T = "chiudi" Then Me.Close()
        If T.StartsWith("resoconto") Then
            frmQuantitàSal.ScriveQuantitàSal(0)
            frmQuantitàSal.ShowDialog()
        End If
        If T = "stampa" Then
            ' Orderings above 3 are reset first by calling the header handler with no event args,
            ' which drops subtotal rows and re-sorts by column 2. The report relies on the chapter
            ' column being filled only on each chapter's first row.
            If Ordinamento > 3 Then FGrid1_ColumnHeaderMouseClick(Nothing, Nothing)
            StampaRiepilogo()
        End If

    End Sub
    Private Sub ImpostaGriglia()
        ' LC holds widths for columns 1 onward (LC(N-1) for column N): 0 hides the column, -1
        ' makes it fill the remaining width, any other value is a pixel width. Column 1, the
        ' composite sort key, gets 0 and stays hidden. LC(11) = -1 only applies if the grid has a
        ' 13th column by the loop, as the 13-value rows of CaricaGriglia require.
        Dim LC() As Short = {0, 30, 35, 100, 100, 55, 60, 100, 100, 100, 85, -1}, DTesta() As String =
            {"tariffa", "N.", "Cap", "Tariffa", "Articolo", "N.P.", _
             "U.M.", "Quantità", "P.Unitario", "Importo", StrDup(6, Chr(160)) & "Data" & StrDup(5, Chr(160)), _
             "Testo dell'articolo"},
            N As Short
        ' The date header is padded on both sides with non-breaking spaces (Chr(160)), which keep
        ' their width in the header text.
        FGrid1.ColumnCount = DTesta.Length
        FGrid1.RowCount = 0
        For N = 0 To FGrid1.ColumnCount - 1
            FGrid1.Columns(N).HeaderText = DTesta(N)
        Next
        ' Cls1 is pointed at this grid and given pnlCls1 and the delegate before CreaColonnaSel
        ' builds its selection column.
        Cls1.DgvSel(0, -1, -1, -1, Nothing, Nothing, False) = FGrid1
        Cls1.Pannello(2, 20) = Me.pnlCls1
        pnlCls1.Controls.Add(lbRisult)
        Cls1.CaricaRefQta(Nothing, Nothing) = Nothing
        Cls1.AssegnaDelegato = ClsDelegato
        lbRisult.BorderStyle = BorderStyle.FixedSingle
        lbRisult.AutoSize = True
        lbRisult.Location = New System.Drawing.Point(62, 1)
        lbRisult.Size = New System.Drawing.Point(100, 18)
        lbRisult.Text = "0,00"
        Cls1.CreaColonnaSel()

        FGrid1.Columns(1).Visible = True  'la colonna 1 è quella selezionata
        FGrid1.Columns(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ' The date column is shown only when SAL entries exist.
        FGrid1.Columns(11).Visible = NumSal > 0
        Fonte(0, 8, 0)
        For N = 1 To FGrid1.ColumnCount - 1
            FGrid1.Columns(N).SortMode = DataGridViewColumnSortMode.NotSortable
            FGrid1.Columns(4).SortMode = DataGridViewColumnSortMode.NotSortable
            If N = 6 Or N = 7 Or N = 8 Then
                FGrid1.Columns(N).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            If LC(N - 1) = 0 Then
                FGrid1.Columns(N).Visible = False
            ElseIf LC(N - 1) = -1 Then
                FGrid1.Columns(N).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            Else
                FGrid1.Columns(N).Width = LC(N - 1)
            End If
        Next
        FGrid1.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        FGrid1.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        FGrid1.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        FGrid1.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        FGrid1.Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        FGrid1.Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        ' Fonte fills the shared Fnt, which is read immediately after; it is called again before
        ' each use that needs it.
        Fonte(3, 8, 1)
        FGrid1.Columns(3).DefaultCellStyle.Font = Fnt
        FGrid1.Columns(3).DefaultCellStyle.BackColor = SystemColors.Control
        FGrid1.Width = ClientSize.Width - FGrid1.Left
        FGrid1.RowTemplate.Height = 18
        FGrid1.AllowUserToResizeColumns = False
        FGrid1.AllowUserToResizeRows = False

        Fonte(3, 8, 1)
        FGrid1.ColumnHeadersDefaultCellStyle.Font = Fnt
        ' The header of the current ordering column is painted red; the header handler moves this
        ' marker.
        FGrid1.Columns(Ordinamento).HeaderCell.Style.BackColor = Color.Red
    End Sub
    Public Sub CaricaGriglia(Optional GrR As DataGridView = Nothing, Optional GrC As DataGridView = Nothing, Optional Lst() As DataGridView = Nothing)
        Dim I As Short, T = "", Dimp = 0, S = "", SubPrec As Short = 0, PrEs As Boolean
        ' In a single-line If both statements depend on the condition, so GrC defaults to FGrid1
        ' only when GrR was omitted too.
        If GrR Is Nothing Then GrR = GrRiepiloghi : GrC = FGrid1
        GrC.AllowUserToAddRows = False
        GrC.RowCount = 0
        GrC.Columns(7).Width = 60
        ' SubPrec is the number of the item selected in the worksheet: its row index plus one plus
        ' NumPrezSub for the current chapter. The matching row is highlighted below.
        If frmFoglioLavoro.FGrid1.CurrentCell IsNot Nothing Then SubPrec = frmFoglioLavoro.FGrid1.CurrentCell.RowIndex + 1 + frmFoglioLavoro.NumPrezSub(SubCor - 1)
        PrEs = frmFoglioLavoro.chRibasso.Visible And frmFoglioLavoro.chRibasso.Checked
        For I = 1 To GrR.RowCount - 1
            Dim C As String = GrR(4, I).Value, D As Short = Val(GrR(0, I).Value)
            ' Reference mode stops at the first row of a later chapter, which assumes the source
            ' rows come in chapter order.
            If Comp.StartsWith("rif") And Val(C) > SubCor Then Exit For       'per i riferimenti non carica Cap. successivi
            Dim te As String = GrR(15, I).Value
            ' Column 15 text is used, falling back to column 14 when empty.
            If te = "" Then te = GrR(14, I).Value
            Dim Iv As String = GrR(2, I).Value, U As String = GrR(6, I).Value
            If U = "%%" Then U = "%"
            Dim cl As String = GrR(16, I).Value
            ' An empty category becomes "zz" and "Prezzi Interni" becomes "z". This pushes those
            ' rows after named categories in an ascending sort on the key, with internal prices
            ' ahead of uncategorised ones.
            If cl = "" Then
                cl = "zz"
            Else
                If cl = "Prezzi Interni" Then cl = "z"
            End If
            ' The key is category, "¶", tariff code, number padded to 4, then chapter padded to 4.
            ' The last four characters therefore hold the chapter, which the double-click and
            ' header handlers read back. Example: "Opere", "A.01", 12, "3" gives "Opere¶A.01  12
            ' 3", whose last four characters trim to "3".
            cl = cl & "¶" & Iv & D.ToString.PadLeft(4, " ") & C.PadLeft(4, " ")
            ' Values by column: 0 selection cell, 1 key, 2 number, 3 chapter, 4 category, 5 tariff
            ' code, 6 source column 1, 7 unit, 8 quantity, 9 unit price, 10 amount, 11 source
            ' column 13, 12 text.
            Dim arrigoN As String() = {Nothing, cl, D.ToString, C, GrR(16, I).Value, Iv, GrR(1, I).Value, U, GrR(7, I).Value, "", "", GrR(13, I).Value, te}
            GrC.Rows.Add(arrigoN)
            Dimp = GrC.RowCount - 1
            ' cl is emptied so that a non-empty value after PrezzoUnitario signals extra text to
            ' show beside the price.
            cl = ""
            Dim P = frmFoglioLavoro.PrezzoUnitario(I, cl, GrR, "", False)
            Dim N = Val(P)
            ' When the offer checkbox is ticked, the price is the part of P after "/".
            If frmFoglioLavoro.chOfferta.Checked Then N = Val(P.Split("/")(1))
            GrC(9, Dimp).Value = mdlNumeri.Formatta(N, "", "")
            ' Such rows get double height with wrapping. The price cell gets " =" plus the
            ' returned text, formatted with nDEuro set to 3 for this call only. The code cell gets
            ' " ->" plus source column 17, and the unit comes from source column 18 up to its
            ' first "¶".
            If cl <> "" Then
                nDEuro = 3
                GrC(9, Dimp).Value = mdlNumeri.Formatta(N, "", "") & " =" & cl
                nDEuro = 2
                cl = GrR(17, I).Value
                GrC(5, Dimp).Value += " ->" & cl
                cl = GrR(18, I).Value
                GrC(7, Dimp).Value = cl.Split("¶")(0)
                GrC.Rows(Dimp).Height = 32
                GrC(5, Dimp).Style.WrapMode = DataGridViewTriState.[True]
                GrC(9, Dimp).Style.WrapMode = DataGridViewTriState.[True]
            End If
            ' Amount is price times quantity: price 12.5 and quantity "4" give 50 before
            ' formatting. Val reads the quantity text.
            GrC(10, Dimp).Value = mdlNumeri.Formatta(N * Val(GrC(8, Dimp).Value), "", "")
            ' While ordered by column 2 or 3, the chapter cell is blanked when it repeats the
            ' previous row's chapter.
            OrdinaCapitoli(Dimp, T, C, GrC)
            ' The row for the worksheet's current chapter and item becomes the current cell and is
            ' painted cyan.
            If Val(C) = SubCor And D = SubPrec Then
                GrC.CurrentCell = GrC(2, GrC.RowCount - 1)
                GrC.Rows(GrC.RowCount - 1).DefaultCellStyle.BackColor = Color.Cyan
            End If
        Next
        ' During RaffrontoInCorso each non-blank chapter cell is replaced by "¥" and the first
        ' cell of that chapter's grid in Lst, so Lst is expected in this case.
        If RaffrontoInCorso Then
            For I = 0 To GrC.RowCount - 1
                Dim C As String = GrC(3, I).Value
                If Val(C) > 0 Then GrC(3, I).Value = "¥" + Lst(Val(C))(0, 0).Value
            Next
        End If
    End Sub
    Private Sub FGrid1_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles FGrid1.CellMouseDoubleClick
        Dim Rg As Short = FGrid1.CurrentCell.RowIndex
        Dim T As String = FGrid1(1, Rg).Value
        ' Subtotal rows carry Chr(160) in the key column and cannot be chosen.
        If T = Chr(160) Then
            MsgBox("Rigo non valido per il rientro nel Computo")
            Return
        End If
        ' The last four key characters hold the chapter, as built in CaricaGriglia.
        T = T.Substring(T.Length - 4).Trim
        If Comp.StartsWith("rif") Then
            Dim Rf As String = ""
            Dim UM = FGrid1(7, Rg).Value
            ' Lump-sum items (unit exactly "Acorpo") and the item being edited (Prz + numPrez
            ' matched against column 2) are refused with a message, and the form stays open.
            If UM = "Acorpo" Then Rf = "I Prezzi ""a Corpo"" non sono riferimenti validi." : GoTo Erro
            Dim Pr = frmFoglioLavoro.Prz + frmFoglioLavoro.numPrez
            Dim Sb = FGrid1(2, Rg).Value
            If Pr = Val(Sb) Then Rf = "Non è possibile fare riferimento al prezzo corrente." : GoTo Erro
            GoTo E_g
Erro:       MsgBox("Operazione annullata!" & vbCrLf & Rf)
            Return

        End If
' Comp becomes "<Comp>*<chapter>/<number>", such as "rif*3/12"; closing runs FormClosing, which
' keeps only "3/12".
E_g:    Comp = Comp + "*" + T + "/" + FGrid1(2, Rg).Value
        Me.Close()
    End Sub
    Private Sub FGrid1_CellMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles FGrid1.CellMouseMove
        ' Tooltips appear only over the last column, the article text.
        If e.ColumnIndex = FGrid1.ColumnCount - 1 Then
            FGrid1.ShowCellToolTips = True
        Else
            FGrid1.ShowCellToolTips = False
        End If
    End Sub
    Public Sub FGrid1_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles FGrid1.ColumnHeaderMouseClick
        ' When sender is m_frmElencoPrezzi, totals mode (5) is set and the clearing and ordering
        ' checks are skipped.
        If sender Is My.Forms.m_frmElencoPrezzi Then Ordinamento = 5 : GoTo Salta
        ' A Nothing event comes from the print entry: subtotal rows are dropped and ordering
        ' returns to column 2.
        If e Is Nothing Then
            FGrid1.Columns(Ordinamento).HeaderCell.Style.BackColor = SystemColors.ControlDark
            RighiCapitoli(True)

        Else
            ' Clicks on the current ordering column or on column 0 do nothing.
            If (Ordinamento = e.ColumnIndex) Or e.ColumnIndex = 0 Then Return
            FGrid1.Columns(Ordinamento).HeaderCell.Style.BackColor = SystemColors.ControlDark
            ' Switching between columns 2 and 3 skips re-sorting and jumps to the final step,
            ' which only moves the red marker and rebuilds the chapter column.
            If Ordinamento = 2 And e.ColumnIndex = 3 Then Ordinamento = 3 : GoTo Esci
            If Ordinamento = 3 And e.ColumnIndex = 2 Then Ordinamento = 2 : GoTo Esci
            If (Ordinamento = 2 Or Ordinamento = 3) And Not Ordinamento = e.ColumnIndex Then
                RighiCapitoli(True)
            End If
        End If
        ' Leaving totals mode removes the inserted subtotal rows before the new sort.
        If Ordinamento = 5 Then RighiCapitoli(True)
        If e IsNot Nothing Then Ordinamento = e.ColumnIndex Else Ordinamento = 2
Salta:
        Dim IMp As Short = -1, UMp As Short = -1
        ' Columns 4 and 5 are ordered through the hidden key column 1 (category, code, number,
        ' chapter); other columns by themselves. SortCompare handles columns 2, 3, 7, 8, 9 and 10.
        If Ordinamento = 7 Or Ordinamento = 12 Then
            FGrid1.Sort(FGrid1.Columns(Ordinamento), System.ComponentModel.ListSortDirection.Ascending)
        ElseIf Ordinamento = 4 Or Ordinamento = 5 Then
            FGrid1.Sort(FGrid1.Columns(1), System.ComponentModel.ListSortDirection.Ascending)
        Else
            FGrid1.Sort(FGrid1.Columns(Ordinamento), System.ComponentModel.ListSortDirection.Ascending)
        End If
        If Ordinamento = 0 Or Ordinamento = 4 Then RighiCapitoli(False)
        Dim I As Short = 0, T = "", S = "", Im As Double = 0, IMg As Double = 0, _
            N As Short = 0, Old As String = ""
        ' Consecutive rows with the same column-5 code are summed: quantity from column 8, amount
        ' from column 10 via CompattaMoneta. A blue subtotal row marked with Chr(160) is inserted
        ' where the code changes. With codes A, A, B: at index 2, B differs, so A's subtotal is
        ' inserted there and B shifts to 3. The counters reset and B starts a new group.
        If Ordinamento = 5 Then 'totali articoli

            Dim Dimp As Short = 0
            Fonte(3, 8, 1, 0, 0)
            Do
                If Dimp >= FGrid1.RowCount Then Exit Do
                If T = "" Then
                    T = FGrid1(5, Dimp).Value
                    ' Old is passed to ControllaQuantitàSAL. It is category "¶" code "¶", or for
                    ' "X ->Y" codes category "¶" X "¶" Y, with X taken before "-" and Y after ">".
                    Old = FGrid1(4, Dimp).Value + "¶"
                    If Not T.Contains("-") Then
                        Old += T & "¶"
                    Else
                        Old += T.Split("-")(0).Trim & "¶" & T.Split(">")(1).Trim
                    End If

                End If
                If FGrid1(5, Dimp).Value = T Then
                    S = FGrid1(8, Dimp).Value
                    If S <> "" Then _
                        Im += Val(S.Trim)
                    S = FGrid1(10, Dimp).Value
                    If S <> "" Then _
                        IMg += Val(CompattaMoneta(S.Trim))

                    N += 1

                Else
                    If N > 0 Then
                        FGrid1.Rows.Insert(Dimp, New Object() {Nothing, Chr(160)})
                        FGrid1(8, Dimp).Value = Im.ToString("0.00", nfi)
                        FGrid1(10, Dimp).Value = mdlNumeri.Formatta(IMg, "", "")
                        FGrid1.Rows(Dimp).DefaultCellStyle.Font = Fnt
                        FGrid1.Rows(Dimp).DefaultCellStyle.ForeColor = Color.Blue
                        FGrid1.Rows(Dimp).DividerHeight = 2
                        ControllaQuantitàSAL(Dimp, Old)
                    End If
                    ' T is cleared so the row that broke the group, now one position lower, starts
                    ' the next group after Dimp += 1.
                    Im = 0 : IMg = 0 : N = 0 : T = ""
                End If
                Dimp += 1
            Loop

            ' The last group has no following row to trigger it, so its subtotal is appended here.
            FGrid1.Rows.Add(New Object() {Nothing, Chr(160)})
            Dimp = FGrid1.RowCount - 1
            FGrid1(8, Dimp).Value = Im.ToString("0.00", nfi)
            FGrid1(10, Dimp).Value = mdlNumeri.Formatta(IMg, "", "")
            FGrid1.Rows(Dimp).DefaultCellStyle.Font = Fnt
            FGrid1.Rows(Dimp).DefaultCellStyle.ForeColor = Color.Blue
            FGrid1.Rows(Dimp).DividerHeight = 2
            ControllaQuantitàSAL(Dimp, Old)
        End If


        Me.Cursor = Cursors.Default
Esci:
        ' Final step for every path: red marker on the ordering column, the editor moved to the
        ' current cell, and column 3 rebuilt.
        FGrid1.Columns(Ordinamento).HeaderCell.Style.BackColor = Color.Red
        VisualizzaPrimoRigo(FGrid1, Ordinamento, FGrid1.CurrentCell.RowIndex)
        Dim ll As Short = FGrid1.CurrentCell.ColumnIndex, R As Short = FGrid1.CurrentCell.RowIndex
        FEdit.CellaGrigliaAttiva(ll, R)
        Dim OldTOp = ""

        If Ordinamento = 2 Or Ordinamento = 3 Then
            Fonte(3, 9, 1, 0, 0)
            FGrid1.Columns(3).DefaultCellStyle.Font = Fnt
        Else
            Fonte(3, 9, 1, 0, 0)
            FGrid1.Columns(3).DefaultCellStyle.Font = FGrid1.DefaultCellStyle.Font
        End If
        ' Subtotal rows get image 11 and Tag "2". Other rows get the chapter restored in column 3
        ' from the key's last four characters, blanked for repeats when ordered by column 2 or 3.
        For R = 0 To FGrid1.RowCount - 1
            Old = FGrid1(1, R).Value
            If Old = Chr(160) Then
                FGrid1(0, R).Value = FormAvvio.ImageList1.Images(11) : FGrid1(0, R).Tag = "2" : GoTo S_ot
            End If
            ll = Old.Substring(Old.Length - 4).Trim
            FGrid1(3, R).Value = ll
            If Ordinamento = 2 Or Ordinamento = 3 Then
                OrdinaCapitoli(R, OldTOp, ll)
            End If

S_ot:
        Next
        Return

    End Sub
    Private Sub FGrid1_SortCompare(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewSortCompareEventArgs) Handles FGrid1.SortCompare
        Dim IMp As Short = -1, UMp As Short = 0, PMp As Short = 0
        ' Column choice sets the parameters for SortSuDueColonne: 2 and 3 use each other as
        ' secondary column, 7 and 8 use column 1, 9 and 10 only change UMp. Other columns keep the
        ' grid's default comparison because Handled stays False.
        iSort = e.Column.Index
        Select Case iSort
            Case Is = 2, Is = 3
                If iSort = 2 Then IMp = 3 Else IMp = 2
                UMp = -1 : PMp = -1
            Case Is = 7
                IMp = 1
            Case Is = 8
                IMp = 1 : UMp = -1
            Case Is = 9, Is = 10
                UMp = -2
            Case Else : Return
        End Select
        SortSuDueColonne(FGrid1, IMp, e, UMp, PMp)
        e.Handled = True
    End Sub

    Private Sub ControllaQuantitàSAL(ByVal R As Short, ByVal A As String)
        ' Runs only with SAL data. CalcolaResto receives the subtotal quantity with the key built
        ' in the totals loop. A negative S afterwards marks the row with "--->" and a red
        ' quantity.
        If NumSal = 0 Then Return
        Dim S As Single = Val(FGrid1(8, R).Value)
        frmFoglioLavoro.CalcolaResto(A, S)
        If S < 0 Then
            FGrid1(7, R).Value = "--->"
            FGrid1(8, R).Style.ForeColor = Color.Red
        End If
    End Sub
    Public Sub LeggeTitolo(ByVal J As Short, ByRef A As String, ByRef B As String)
        ' Reads the title from the first cell of chapter J's grid in lstQ. B takes the text after
        ' "©"; if "¶" occurs, B is instead the text after "¶" minus its first word. A is cut at
        ' "þ". Without "©", B becomes "Cap. J°", such as "Cap. 3°", which StampaTitoli leaves out
        ' of the code cell.
        A = lstQ(J)(0, 0).Value
        Dim N As Short = A.IndexOf("©")
        If N > -1 Then B = A.Substring(N + 1)
        Dim P As Short = A.IndexOf("¶")
        If P > -1 Then B = A.Substring(P + 1) : P = B.IndexOf(" ") : B = B.Substring(P + 1).Trim
        P = A.IndexOf("þ") : A = A.Substring(0, P)
        If N = -1 Then B = "Cap. " & Format(J, "") & "°"
    End Sub
    Private Sub StampaRiepilogo()
        Dim Fl As Short
        ' Fl is the file number from AprePerWord; -1 means nothing was opened and printing stops.
        frmOpzioniStampe.AprePerWord(Fl)
        If Fl = -1 Then Return
        Dim A = "", B = "", S As Short = 0
        RighiSAL = CarR + 10
        ' Right edges, in twips, of the eight table cells used by every row of the report.
        Dim Mis() As String = {638, 2623, 3120, 8365, 9173, 10590, 12149, 13709}
        BlocchiRTF(Fl, 1) 'definizione
        BlocchiRTF(Fl, 2)
        ' A page width greater than its height, plus \lndscpsxn, gives a landscape section.
        PrintLine(Fl, "\paperw15842\paperh12242\margl1418\margr964\margt1134\margb1134\widowctrl\ftnbj\aenddoc\hyphhotz283\hyphcaps0\viewkind1\viewscale100\fet0\sectd\lndscpsxn\psz1\linex0\headery709\footery709\colsx709\sectdefaultcl")
        Dim W As Double
        For I As Short = 0 To FGrid1.RowCount - 1
            ' Relies on column 3 being filled only on each chapter's first row (ordering 2 or 3,
            ' enforced from ClicMenu). A larger value opens the next chapter heading and table,
            ' and S rises by one per heading.
            If Val(FGrid1(3, I).Value) > S Then
                S += 1
                PrintLine(Fl, "\pard\plain \li150\nowidctlpar\widctlpar\tx1700\adjustright\fs20\lang1040\cgrid")
                If I > 0 Then PrintLine(Fl, "{\par }")
                LeggeTitolo(S, A, B)
                A = B & " - " & A
                PrintLine(Fl, "{\b\fs24 " & A & "\par }")
                ImpostaCelleWord(Fl, Mis, 142, "", "", True, False)
                PrintLine(Fl, "\pard \qc\nowidctlpar\intbl\adjustright")
                PrintLine(Fl, "{\f1\fs18\cgrid0 N.\cell }\pard\nowidctlpar\intbl\adjustright {\f1\fs18\cgrid0 Articolo\cell }\pard\qc\nowidctlpar\intbl\adjustright {\f1\fs18\cgrid0 Np\cell }\pard \nowidctlpar\intbl\adjustright {\f1\fs16\cgrid0 Descrizione articolo\cell }")
                PrintLine(Fl, "\pard \qr\nowidctlpar\intbl\adjustright {\f1\fs18\cgrid0 Unità di Misura\cell Quantità\cell Importo Unitario\cell Importo Totale\cell}")
                PrintLine(Fl, "\pard \nowidctlpar\widctlpar\intbl\adjustright {\f1\fs16\cgrid0 \row }")
                Do
                    W = 0
                    Dim M1 As String = FGrid1(3, I).Value
                    If Val(M1) > S Then I -= 1 : Exit Do

                    ImpostaCelleWord(Fl, Mis, 142, "", "", True, False)
                    Dim P = "345¥", nw As New List(Of String), Pr = ""
                    ' P starts as "345¥" and comes back as two "¥"-separated parts. A non-empty
                    ' first part adds a "Cam" line under the article code; the second is the
                    ' description printed. I + 1 mirrors the offset between grid rows and
                    ' GrRiepiloghi rows in CaricaGriglia.
                    PrezzoComputo(nw, I + 1, P, Pr, 0, 0)
                    Dim ci = P.Split("¥")(0)
                    P = P.Split("¥")(1)
                    If ci <> "" Then ci = "\par Cam"
                    PrintLine(Fl, "\pard \qc\nowidctlpar\intbl\adjustright ")
                    PrintLine(Fl, "{\f1\fs18\cgrid0 " + FGrid1(2, I).Value + "\cell }")
                    PrintLine(Fl, "\pard \nowidctlpar\intbl\adjustright ")

                    PrintLine(Fl, "{\f1\fs18\cgrid0 " + FGrid1(5, I).Value + ci + "\cell }")
                    PrintLine(Fl, "\pard\qc\nowidctlpar\intbl\adjustright ")
                    M1 = FGrid1(6, I).Value
                    ' Only the last three characters of the N.P. value are printed.
                    If M1 <> "" Then M1 = M1.Substring(M1.Length - 3)
                    PrintLine(Fl, "{\f1\fs18\cgrid0 " + M1 + "\cell }")
                    PrintLine(Fl, "\pard \nowidctlpar\intbl\adjustright ")
                    Dim m5 As String = FGrid1(7, I).Value, m10 As String = FGrid1(9, I).Value
                    PrintLine(Fl, "{\f1\fs16\cgrid0 " + P + "\cell }")
                    PrintLine(Fl, "\pard \qc\nowidctlpar\intbl\adjustright ")
                    PrintLine(Fl, "{\f1\fs18\cgrid0 " + m5 + "\cell}")
                    PrintLine(Fl, "\pard \qr\nowidctlpar\intbl\adjustright ")
                    PrintLine(Fl, "{\f1\fs18\cgrid0 " + FGrid1(8, I).Value + "\cell " + FGrid1(9, I).Value.ToString + "\cell " + FGrid1(10, I).Value + "\cell }")

                    PrintLine(Fl, "\pard \nowidctlpar\widctlpar\intbl\adjustright {\f1\fs16\cgrid0 \row }")
                    I += 1
                    If I = FGrid1.RowCount Then Exit Do
                Loop
                ' Each chapter table ends with its totals row (empty title), showing the chapter
                ' amount.
                StampaTitoli(Fl, S, "", "", Mis)
            End If
        Next
        ' With more than one chapter a recap table follows: one row per chapter, then a grand
        ' total row once S passes SubNum.
        If SubNum > 1 Then
            PrintLine(Fl, "\pard \ql \li150\ri0\widctlpar\tx1700\faauto\adjustright\rin0\lin150\itap0")
            PrintLine(Fl, "{\par\par\b\fs24     Riepilogo Capitoli \par }")
            ImpostaCelleWord(Fl, Mis, 142, "", "", True, False)
            PrintLine(Fl, "\pard \qc\nowidctlpar\intbl\adjustright")
            PrintLine(Fl, "{\f1\fs18\cgrid0 N.\cell }\pard\nowidctlpar\intbl\adjustright {\f1\fs18\cgrid0 Codice\cell }\pard\qc\nowidctlpar\intbl\adjustright {\f1\fs18\cgrid0 \cell }\pard \nowidctlpar\intbl\adjustright {\f1\b\fs16\cgrid0 T I T O L I\cell }")
            PrintLine(Fl, "\pard \qr\nowidctlpar\intbl\adjustright {\f1\b\fs18\cgrid0 \cell \cell \cell I M P O R T I\cell}")
            PrintLine(Fl, "\pard \nowidctlpar\widctlpar\intbl\adjustright {\f1\fs16\cgrid0 \row }")
            For S = 1 To SubNum + 1
                PrintLine(Fl, "\pard\plain \li150\nowidctlpar\widctlpar\tx1700\adjustright\fs20\lang1040\cgrid")
                ' Setting S to 0 selects the grand total in StampaTitoli. Exit For is needed
                ' because Next would otherwise carry S from 0 back to 1 and repeat the chapters.
                If S <= SubNum Then LeggeTitolo(S, A, B) Else S = 0 : A = "" : B = ""
                StampaTitoli(Fl, S, A, B, Mis)
                If S = 0 Then Exit For
            Next
        End If

        PrintLine(Fl, "\pard\plain \li150\nowidctlpar\widctlpar\tx1700\adjustright\fs20\lang1040\cgrid")
        PrintLine(Fl, "\par }")
        FileClose(Fl)

        ' The report is opened from AttiDefinitivi beside the Cliente file, named after it:
        ' Cliente "D:\x\Job" gives "D:\x\AttiDefinitivi\Job_Rpg.Rtf".
        A = System.IO.Path.GetDirectoryName(Cliente) + "\AttiDefinitivi\" + System.IO.Path.GetFileName(Cliente) + "_Rpg.Rtf"
        DocumentoInWord(A)
    End Sub
    Private Sub StampaTitoli(ByVal Fl As Short, ByVal S As Short, ByVal C As String, ByVal D As String, ByVal Ar() As String)
        ' Writes one row of the eight-cell table. An empty D makes it a totals row: a bold "S O M
        ' M A N O" label, plus an incidences line for offers outside a "progetto" file. Otherwise
        ' it is a recap row with chapter number, code and title.
        Dim A = "", b = "", Td = "", Im As Double, W As Double
        ImpostaCelleWord(Fl, Ar, 142, "", "", True, False)
        If D = "" Then
            A = "\par S O M M A N O"
            If offertaPrezzi And TipoFile("") <> "progetto" Then A = "S O M M A N O\par Compreso incidenze"
        Else
            A = C : b = Format(S, "") : Td = D
            If D.StartsWith("Cap. ") Then Td = ""
        End If
        PrintLine(Fl, "\pard \qc\nowidctlpar\intbl\adjustright ")
        PrintLine(Fl, "{\f1\fs18\cgrid0 " & b & "\cell }")
        PrintLine(Fl, "\pard \nowidctlpar\intbl\adjustright ")
        PrintLine(Fl, "{\f1\fs18\cgrid0 " & Td & "\cell }")
        PrintLine(Fl, "\pard\qc\nowidctlpar\intbl\adjustright ")
        PrintLine(Fl, "{\f1\fs18\cgrid0 \cell }")
        PrintLine(Fl, "\pard \nowidctlpar\intbl\adjustright ")
        If D = "" Then
            PrintLine(Fl, "{\b\f1\fs16\cgrid0" & A & "\cell }")
        Else
            PrintLine(Fl, "{\f1\fs16\cgrid0 " & A & "\cell }")
        End If

        PrintLine(Fl, "\pard \qc\nowidctlpar\intbl\adjustright ")
        PrintLine(Fl, "{\f1\fs18\cgrid0 \cell}")
        PrintLine(Fl, "\pard \qr\nowidctlpar\intbl\adjustright ")
        ' Chapter rows (S > 0) show TotRibInc(0, S) plus PgI(-1, S); S = 0 shows TotalGen(0).
        If S > 0 Then
            Im = TotRibInc(0, S) + PgI(-1, S)
            A = mdlNumeri.Formatta(Im, "", "")
        Else
            A = mdlNumeri.Formatta(TotalGen(S), "", "")
        End If
        If W > 0 Then
            A &= "\par " & mdlNumeri.Formatta(W, "", "")
        End If
        ' On totals rows the "\par" moves the amount down one line, level with the label's last
        ' line.
        If D = "" And W = 0 Then A = "\par " & A
        PrintLine(Fl, "{\f1\b\fs18\cgrid0 \cell \cell " & A & "\cell }")
        PrintLine(Fl, "\pard \nowidctlpar\widctlpar\intbl\adjustright {\f1\fs16\cgrid0 \row }")
    End Sub

    Private Sub GestioneCelle(C As Short, R As Short)
        ' Acts only with SAL data and a real column. Rows whose column 2 is empty, such as
        ' subtotal rows, get a different cell definition.
        If NumSal = 0 Or C < 0 Then Return
        Dim Ds As String = "1;11;n¨6¨¨DATA¨¨;0"
        If FGrid1(2, R).Value = "" Then Ds = "1;0;¨¨¨¨¨;0;1"
        FEdit.DefDatiCella = Ds
        FEdit.CelleDaSaltare({11, 11, 11}) = ""
        FGrid1.CurrentCell = FGrid1(C, R)
    End Sub
    Private Sub RighiCapitoli(Optional ByVal Rimuovi As Boolean = True)
        If Rimuovi Then
            ' Walks backwards so a removal does not shift rows still to be visited; rows are
            ' removed only in totals mode (5).
            For I As Short = FGrid1.RowCount - 1 To 0 Step -1
                If Ordinamento = 5 And FGrid1(1, I).Value = Chr(160) Then

                    FGrid1.Rows.RemoveAt(I)
                End If
            Next
        Else

        End If
    End Sub
    Private Sub OrdinaCapitoli(ByVal R As Short, ByRef Cap As String, ByVal C As String, Optional G As DataGridView = Nothing)
        If G Is Nothing Then G = FGrid1
        ' Cap carries the last chapter between calls, so chapters 1, 1, 2 read in that order
        ' display as "1", "", "2".
        If Ordinamento = 2 Or Ordinamento = 3 Then
            If Cap = C Then G(3, R).Value = ""
            Cap = C
        End If
    End Sub
    Public Sub SommaImportiArticoli()
        ' Only rows whose selection cell has Tag "1" count, so subtotal rows (Tag "2") never add.
        ' Amounts are parsed back with CompattaMoneta, and a zero total shows "0,00".
        Dim Imp As Double = 0, Imp_ As String = "0,00"
        lbRisult.Text = Imp_
        For J As Short = 0 To FGrid1.RowCount - 1
            If FGrid1(0, J).Tag <> "1" Then Continue For
            Imp_ = FGrid1(10, J).Value
            Imp += Val(CompattaMoneta(Imp_))
        Next
        Imp_ = mdlNumeri.Formatta(Imp, "", "")
        If Imp = 0 Then Imp_ = "0,00"
        lbRisult.Text = Imp_
    End Sub


End Class
