''' <summary>
''' Builds a grid that lists article quantities across SAL rows, compares the quantities accounted
''' against those planned, and prints the result as an RTF table. The constructor fixes the sixteen
''' columns. ScriveQuantitàSal then fills the grid from GrRiepiloghi and frmFoglioLavoro.GrSal,
''' sorts it on composite keys, merges and labels the rows, and calls SommaImporti for totals,
''' residuals and excesses. Load expects that fill to have set a current cell. The side menu from
''' CambiaMenu sends clicks through ClicMenu to filtering, printing, closing or the double-click
''' handler, which either sets Comp or starts another instance on a different SAL file;
''' AdattaRegistro rekeys the same grid into register order.
''' </summary>
Public Class frmQuantitàSal
    ''' <summary>
    ''' Side menu panel, cleared and refilled by CambiaMenu. Its child controls are the clickable
    ''' entries wired to ClicMenu.
    ''' </summary>
    Private FMenu As New formMenu

    ''' <summary>
    ''' Sets up FGrid1's columns once. Later code addresses columns only by index (5 accounted, 6
    ''' residual, 7 excess, 8 percent, 9 partial, 10 SAL, 11 chapter, 12 line), so the order of
    ''' NomeCol must stay in step with those indexes.
    ''' </summary>
    Sub New()

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent() .

        ''''   COSTRUZIONE DELLA FGRID1(QUANTITA'SAL)   ''''
        Dim MiaLarghezza() As Single = {300, 40.1, 1, 75, 75.2, 75.2,
                75.2, 85.2, 40.2, 75.2, 28.1, 32.1,
                40.1, -1, 100, 50}
        Dim NomeCol() As String = {"Tariffe", "N.P.", "Articoli",
            "Unità di" & vbCrLf & "Misura", "Quantità" & vbCrLf & "Previste",
            "Quantità" & vbCrLf & "Contabilizzate", "Resti Contabili",
            "Eccedenze", "%", "Quantità Parziali", "SAL", "Cap", "Rigo",
            "Testo Articolo", "Prezzo Unitario", "Registro"}
        FGrid1.ColumnCount = NomeCol.Length
        FGrid1.RowCount = 0
        FGrid1.ColumnHeadersVisible = True
        FGrid1.RowHeadersVisible = False

        Dim I As Short
        For I = 0 To NomeCol.Length - 1
            FGrid1.Columns(I).HeaderText = NomeCol(I)

            ' Each width packs two settings: the integer part is the pixel width and the single
            ' decimal digit is the alignment (0 left, 1 centre, 2 right). For example 75.2 gives
            ' "75.2", so the width is 75 and the alignment is right; -1 gives "-1.0", so the
            ' column fills and aligns left. The split on "." relies on nfi formatting with a dot
            ' separator.
            Dim MW As String = MiaLarghezza(I).ToString("0.0", nfi)
            Dim W As String = MW.Split(".")(0)
            '''''' larghezza colonne ''''''
            If W = "0" Then
                FGrid1.Columns(I).Visible = False
            Else
                If W = "-1" Then
                    FGrid1.Columns(I).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                End If
                ' An entry of 1 (the Articoli column) passes the hide test but not this one, so
                ' that column keeps its default width.
                If Val(W) > 1 Then FGrid1.Columns(I).Width = Val(W)
                '''''' impostazione dell'allineamento sia delle celle che delle ''''''
                If MW.Split(".")(1) = "0" Then FGrid1.Columns(I).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                If MW.Split(".")(1) = "1" Then FGrid1.Columns(I).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                If MW.Split(".")(1) = "2" Then FGrid1.Columns(I).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                FGrid1.Columns(I).SortMode = DataGridViewColumnSortMode.NotSortable
                FGrid1.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End If
        Next
        ' imposta font colonna "Eccedenze"
        Fonte(3, 8, 1, 0, 0)
        ' Fnt is the shared font left by the Fonte call just above, so that call must come first.
        FGrid1.Columns(7).DefaultCellStyle.Font = Fnt
        FGrid1.Columns(7).DefaultCellStyle.BackColor = Color.Yellow ' colonna "Eccedenze"
        FGrid1.DefaultCellStyle.WrapMode = DataGridViewTriState.True ' caratteristiche voci (a capo automatico ecc...)
    End Sub


    ''' <summary>
    ''' Reads FGrid1.CurrentCell without a check, so the grid must already be filled;
    ''' ScriveQuantitàSal makes the row matching frmFoglioLavoro.Prz current.
    ''' </summary>
    Private Sub frmQuantitàSal_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FGrid1.DoubleBuffered(True)
        Me.Size = New Size(1600, 900)
        PosizionaForm(Me)
        Me.CenterToScreen()

        '''' colore selezione primo rigo FGrid1 ''''
        Dim R As Short = FGrid1.CurrentCell.RowIndex
        FGrid1.Rows(R).DefaultCellStyle.BackColor = Color.Bisque
        VisualizzaPrimoRigo(FGrid1, 9, R)
        FGrid1.Focus()
        ' Clears the selection after positioning, so only the Bisque back colour marks the
        ' starting row.
        FGrid1.Rows(R).Selected = False
        CambiaMenu(0)
    End Sub

    Private Sub frmQuantitàSal_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Rebuilds the menu from encoded item strings that FMenu.CreaListaMenu interprets. The same
    ''' array is used whether the form is hosted or top-level; only its first entries change.
    ''' </summary>
    Private Sub CambiaMenu(ByVal I As Short)
        Dim X As Short = FGrid1.Left
        Dim Y As Short = 0
        FMenu.AzzeraMenu(Nothing)
        Dim VoceMenu() As String = {"[/§]FOGLIO di LAVORO",
            "-Articolo Corrente",
            ".-Articolo qui Selezionato",
            "..[12§/]VISUALIZZA|30",
            "-Tutti gli Articoli|25",
            ".-Solo Articoli con¶Resto Contabile|40",
            ".-Solo Articoli con¶Quantità Eccedenti|40",
            "..|0",
            "Seleziona l'Articolo Corrente|40",
            "STAMPA|30",
            "..|"}
        ' As a top-level window the form has no worksheet to return to, so the first entry becomes
        ' a plain back item and the two article entries are replaced with "?".
        If Me.TopLevel = True Then
            VoceMenu(0) = "MENU' PRECEDENTE|30"
            VoceMenu(1) = "?"
            VoceMenu(2) = "?"
        End If
        ' Index 8, "Seleziona l'Articolo Corrente", is overwritten with "?" in every case.
        VoceMenu(VoceMenu.Length - 3) = "?"
        CreaOggetto(FMenu, Me, 0, 0, X, Me.ClientSize.Height, 0, "LTB", 1, 0)
        FMenu.CreaListaMenu(VoceMenu, 0)
        Dim CTR As Control
        For Each CTR In FMenu.Controls
            AddHandler CTR.Click, AddressOf ClicMenu
            CTR.BackColor = FMenu.BackColor
            ' Yellow marks the active filter; "Tutti gli Articoli" starts active because the grid
            ' first shows every row.
            If CTR.Text = "Tutti gli Articoli" Then CTR.BackColor = Color.Yellow
        Next
    End Sub

    ''' <summary>
    ''' Dispatches on the normalised text from formMenu.txtMenu. Entries tagged "/" and the yellow
    ''' (already active) entry are ignored, so clicking the current filter does nothing.
    ''' </summary>
    Private Sub ClicMenu(sender As Object, e As EventArgs)
        If sender.tag = "/" Or CType(sender.BackColor, Color) = Color.Yellow Then Exit Sub
        Dim T As String = formMenu.txtMenu(sender, -1, "")
        Dim V As String = ""
        If T.StartsWith("menu") Then
            Me.Close()
        Else
            If T.StartsWith("articolocor") Then
                Me.Close()
            Else
                If T.EndsWith("selezionato") Then
                    ' Nothing is passed for both arguments; the handler reads only
                    ' FGrid1.CurrentCell.
                    FGrid1_CellMouseDoubleClick(Nothing, Nothing)
                Else
                    If T = "stampa" Then
                        StampaResoconto()
                    Else
                        ' Any other text is a filter; VisualizzaRighi checks it for "tutti" or
                        ' "eccedenti", and SelezionaEtichetta moves the yellow mark to the clicked
                        ' entry.
                        VisualizzaRighi(T)
                        SelezionaEtichetta(FMenu, sender.Text)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Scrive le righe nella tabella riordinate a seconda
    ''' del resto contabile/eccedenze ecc...
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ScriveQuantitàSal(Optional ByRef Ne As Short = 0)
        ' Returns at once if rows exist, so repeated calls never duplicate rows; once
        ' AdattaRegistro has rekeyed the grid, this method will not rebuild it. Ne is passed by
        ' reference into SommaImporti, which adds one for each article with an excess.
        If FGrid1.RowCount > 0 Then Exit Sub
        Dim GrR As DataGridView = GrRiepiloghi
        Dim GrF As DataGridView = frmFoglioLavoro.GrSal
        ' Row index in GrRiepiloghi whose chapter and line (columns 4 and 5) decide which new row
        ' becomes current.
        Dim P As Short = frmFoglioLavoro.Prz

        '''' larghezza colonna articoli ''''
        FGrid1.Columns(0).Width = 100

        ''''   INSERISCE RIGHI CON SAL PRECEDENTI   ''''
        Dim S As String
        Dim Art As String
        Dim J As Short
        ' Starts at 1, so row 0 of GrRiepiloghi is never copied.
        For J = 1 To GrR.RowCount - 1
            S = ""
            LeggeRigoGriglia(S, GrR, J)
            Dim P1() As String = S.Split(vbTab)
            Art = P1(16)
            ' S keeps the original group name; only the sort key below uses the zzzz replacements.
            S = Art & "¶" & P1(2) & "¶" & P1(17)
            ' Replacing these group names with "zzzz" prefixes makes them sort after ordinary
            ' group names in the column 0 sort. Display names are restored after merging.
            If Art = "Prezzi Interni" Then
                Art = "zzzz1"
            ElseIf Art = "" Then
                Art = "zzzz2"
            ElseIf Art = "CorpiDopera" Then
                Art = "zzzz3"
            End If
            Dim SalCum As Short = Val(GrR.Item(4, J).Value)
            Dim SalDec As Short = Val(GrR.Item(5, J).Value)

            FGrid1.Rows.Add()
            Dim R As Short = FGrid1.RowCount - 1
            Dim Riord As String = NumSal.ToString("00") & SalCum.ToString("000") & SalDec.ToString("00000")
            FGrid1.Item(15, R).Value = P1(0).Trim
            ' The column 0 key is group ¶ article, then Riord, then the third part, so the sort
            ' groups rows by group, then article, then SAL, chapter and line.
            FGrid1.Item(0, R).Value = Art & "¶" & S.Split("¶")(1) & Riord & S.Split("¶")(2)
            FGrid1.Item(2, R).Value = S
            Dim UM As String = GrR.Item(6, J).Value
            If UM = "%%" Then UM = "%"
            ' When the third key part is present, the unit comes from the first ¶ piece of
            ' GrRiepiloghi column 18 rather than column 6.
            If S.Split("¶")(2) <> "" Then UM = GrR.Item(18, J).Value.ToString.Split("¶")(0)

            FGrid1.Item(11, R).Value = SalCum.ToString
            FGrid1.Item(12, R).Value = SalDec.ToString
            ' Compares the cell values as text, so column 4 and 5 values formatted differently
            ' from the Short.ToString results will not match.
            If (GrRiepiloghi.Item(4, P).Value = FGrid1.Item(11, R).Value) And (GrRiepiloghi.Item(5, P).Value = FGrid1.Item(12, R).Value) Then
                FGrid1.CurrentCell = FGrid1.Item(0, R)
                FGrid1.CurrentCell.Selected = True
            End If

            Art = GrR.Item(7, J).Value
            ' An empty partial quantity becomes "0.00", so SommaImporti always finds a number.
            If Art = "" Then Art = "0.00"
            FGrid1.Item(9, R).Value = Art
            Art = GrR.Item(15, J).Value
            If Art = "" Then Art = GrR.Item(14, J).Value
            FGrid1.Item(13, R).Value = Art
            FGrid1.Item(10, R).Value = NumSal.ToString
            FGrid1.Item(1, R).Value = GrR.Item(1, J).Value
            FGrid1.Item(3, R).Value = UM
            FGrid1.Item(14, R).Value = PrezzoUnitarioSal(P1, S)
        Next

        ''''   INSERISCE RIGHI NUOVI SENZA CODICE   ''''
        For J = 0 To GrF.RowCount - 1
            S = ""
            LeggeRigoGriglia(S, GrF, J)
            ' GrSal rows are added straight from their tab-separated text, so their field order
            ' must match the grid's. The next three lines then move field 1 into the Articoli
            ' column, field 8 into N.P., and clear field 8.
            FGrid1.Rows.Add(S.Split(vbTab))
            Dim R As Short = FGrid1.RowCount - 1
            FGrid1.Item(2, R).Value = FGrid1.Item(1, R).Value
            FGrid1.Item(1, R).Value = FGrid1.Item(8, R).Value
            FGrid1.Item(8, R).Value = ""
        Next

        ''''   ORDINA FLEX ''''
        FGrid1.Sort(Me.FGrid1.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        ''''   RIMUOVE I RIGHI INVISIBILI
        For J = FGrid1.RowCount - 1 To 0 Step -1
            ' After the ascending sort, rows are walked from the bottom up. Row J is compared with
            ' row J-1 while J-1 is still unchanged, and a row hidden at step J is removed when the
            ' loop reaches J-1.
            If FGrid1.Rows(J).Visible = False Then
                ' Hiding row 0 happens only when it is merged into row 1, so row 1 takes over its
                ' key before the removal.
                If J = 0 Then FGrid1.Item(0, J + 1).Value = FGrid1.Item(0, J).Value
                FGrid1.Rows.RemoveAt(J)
            Else
                If J = 0 Then
                Else
                    S = FGrid1.Item(2, J).Value
                    ' An article key starting with "¶" has an empty group part; it skips merging
                    ' and is labelled "Senza Codice" below.
                    If S.StartsWith("¶") Then GoTo EsciCausaNonImpostato
                    ' Rows of the same article keep their numbers, but the article's descriptive
                    ' fields are blanked so only the first row of the article shows them.
                    If FGrid1.Item(2, J).Value = FGrid1.Item(2, J - 1).Value Then
                        FGrid1.Item(1, J).Value = ""
                        FGrid1.Item(2, J).Value = ""
                        FGrid1.Item(3, J).Value = ""
                        FGrid1.Item(13, J).Value = ""
                        S = FGrid1.Item(0, J - 1).Value
                        ' Only when the previous key holds a run of ten zeros, as a Riord built
                        ' from zero SAL, chapter and line would, is that row treated as a
                        ' placeholder. Its description and planned quantity move down and the
                        ' placeholder is hidden, to be removed next.
                        If S.Contains("0000000000") = False Then GoTo EsciCausaNonImpostato
                        FGrid1.Item(1, J).Value = FGrid1.Item(1, J - 1).Value
                        FGrid1.Item(2, J).Value = FGrid1.Item(2, J - 1).Value
                        FGrid1.Item(3, J).Value = FGrid1.Item(3, J - 1).Value
                        FGrid1.Item(4, J).Value = FGrid1.Item(4, J - 1).Value
                        FGrid1.Item(13, J).Value = FGrid1.Item(13, J - 1).Value
                        FGrid1.Rows(J - 1).Visible = False
                    End If
                End If
' Turns the article key into display text, e.g. "Grp¶A.01¶B" becomes "A.01" followed by ten
' spaces, "->" and "B".
EsciCausaNonImpostato:
                S = FGrid1.Item(2, J).Value
                If S.StartsWith("¶") = True Then
                    FGrid1.Item(2, J).Value = "SenzaCodice"
                    FGrid1.Item(0, J).Value = "Senza Codice"
                Else
                    If S <> "" Then
                        FGrid1.Item(2, J).Value = S.Split("¶")(1)
                        S = S.Split("¶")(2)
                    End If
                    If S <> "" Then FGrid1.Item(2, J).Value += Space(10) + "->" + S
                    S = FGrid1.Item(0, J).Value
                    ' "zzzz2" (empty group) is not mapped back here.
                    If S.StartsWith("zzzz1") Then FGrid1.Item(0, J).Value = "Prezzi Interni"
                    If S.StartsWith("zzzz3") Then FGrid1.Item(0, J).Value = "Corpi d'Opera"
                End If
            End If
        Next

        '''' ELIMINAZIONE COMPARTO DALLA COLONNA N.P. ''''
        For J = FGrid1.RowCount - 1 To 0 Step -1
            ' Keeps only the group part of column 0 and blanks it where the row above has the same
            ' group. The loop runs backwards so the row above still holds its full key when
            ' compared.
            S = FGrid1.Item(0, J).Value
            S = S.Split("¶")(0)
            If J = 0 Then
            Else
                Art = FGrid1.Item(0, J - 1).Value
                Art = Art.Split("¶")(0)
                If S = Art Then S = ""
            End If
            FGrid1.Item(0, J).Value = S
        Next

        '''' SOMMA IMPORTI ''''
        SommaImporti(Ne)
    End Sub

    ''' <summary>
    ''' Treats a row with a non-empty Articoli value and the following rows with an empty one as one
    ''' article block. It sums the block's partial quantities (column 9) into the first row's
    ''' accounted column, then compares that sum with the planned quantity. J is moved to the
    ''' block's last row, so the outer loop resumes at the next article.
    ''' </summary>
    Private Sub SommaImporti(ByRef Ne As Short)
        Dim J As Short
        For J = 0 To FGrid1.RowCount - 1
            Dim nt As String = ""
            Dim A As Double = 0
            Dim t1 As Short = J
            Dim F As Boolean = False
            A = Val(FGrid1.Item(9, J).Value)
            Dim t2 As Short = J
            Dim We As Double = Val(FGrid1.Item(4, J).Value)
            If J = FGrid1.RowCount - 1 Then
            Else
                For K As Short = J + 1 To FGrid1.RowCount - 1
                    ' The last row of the grid, if it is a continuation, ends the block; its
                    ' quantity is still added on the line below.
                    If K = FGrid1.Rows.Count - 1 And FGrid1.Item(2, K).Value = "" Then
                        J = K
                    ElseIf FGrid1.Item(2, K).Value <> "" Then
                        ' The last row of each block gets a thicker divider to separate articles.
                        FGrid1.Rows(K - 1).DividerHeight = 2
                        FGrid1.Rows(K - 1).Height = FGrid1.Rows(K - 1).Height + 2
                        J = K - 1
                        Exit For
                    End If
                    A += Val(FGrid1.Item(9, K).Value)
                Next
            End If
            ''''   SOMMA IMPORTI PER ARTICOLO   ''''
            nt = A.ToString("0.00", nfi)
            ' t2 is the block's first row, the only row that receives totals.
            FGrid1.Item(5, t2).Value = nt
            ''''   CALCOLA RESTI CONTABILI O ECCEDENZE   ''''
            A = We - Val(nt)
            If A = 0 Then
                Dim str As String = ""
                ' Equal quantities are marked with "=" plus three non-breaking spaces, but only
                ' when something was planned. With a planned quantity of 0 and nothing accounted,
                ' the cells stay empty.
                If We <> 0 Then str = "=" + New String(Chr(160), 3)
                FGrid1.Item(6, t2).Value = str
                FGrid1.Item(8, t2).Value = str
            Else
                If A < 0 Then
                    ' A negative difference is an excess: planned 50, accounted 80, so "30.00" is
                    ' shown and Ne is increased.
                    FGrid1.Item(7, t2).Value = Math.Abs(A).ToString("0.00", nfi)
                    Ne += 1
                Else
                    FGrid1.Item(6, t2).Value = A.ToString("0.00", nfi)
                    ' A positive difference is a residual, also shown as a percentage of the
                    ' planned quantity: planned 100, accounted 80, so residual "20.00" and "20.00"
                    ' percent. A zero planned quantity cannot reach this branch, because it always
                    ' gives A <= 0.
                    FGrid1.Item(8, t2).Value = (A / We * 100).ToString("0.00", nfi)
                End If

            End If
        Next
        If FGrid1.Rows.Count = 0 Then Exit Sub
        Dim S1 As String = FGrid1.Item(0, 0).Value
        ' metto font normale su colonna articoli
        Fonte(3, 8, 1, 0, 0)
        FGrid1.Columns(0).DefaultCellStyle.Font = Fnt
        ' Blanks repeated group labels so that only the first row of each run shows one; empty
        ' cells do not reset the current label.
        For J = 1 To FGrid1.RowCount - 1
            If FGrid1.Item(0, J).Value = S1 Then
                FGrid1.Item(0, J).Value = ""
            Else
                If FGrid1.Item(0, J).Value = "" Then
                    Continue For
                Else
                    S1 = FGrid1.Item(0, J).Value
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Rewrites the grid for register order. Each article becomes N.P. ¶ article, blank article,
    ''' unit and text cells are filled down from the last non-empty row, and column 0 is replaced by
    ''' a sort key. The group labels in column 0 are lost.
    ''' </summary>
    Public Sub AdattaRegistro()
        Dim S As String = "", U As String = "", L As String = ""
        For J = 0 To FGrid1.Rows.Count - 1
            If FGrid1.Item(2, J).Value <> "" Then
                FGrid1.Item(2, J).Value = FGrid1.Item(1, J).Value + "¶" + FGrid1.Item(2, J).Value
                S = FGrid1.Item(2, J).Value
            End If
            ' S, U and L carry the last non-empty values down; before any value is found they are
            ' "".
            If FGrid1.Item(2, J).Value = "" Then FGrid1.Item(2, J).Value = S
            If FGrid1.Item(3, J).Value <> "" Then U = FGrid1.Item(3, J).Value
            If FGrid1.Item(3, J).Value = "" Then FGrid1.Item(3, J).Value = U
            If FGrid1.Item(13, J).Value <> "" Then L = FGrid1.Item(13, J).Value
            If FGrid1.Item(13, J).Value = "" Then FGrid1.Item(13, J).Value = L
            FGrid1.Item(0, J).Value = ""
            Dim sSal As Short = Val(FGrid1.Item(10, J).Value)

            ' Rows of other SALs keep an empty key and so sort ahead of the current SAL's rows.
            ' The N.P. prefix above means the "SenzaCodice" test never matches, so the current
            ' SAL's rows without a code are keyed and listed in the Registro like the others.
            If FGrid1.Item(2, J).Value = "SenzaCodice" Or sSal <> NumSal Then Continue For
            Dim M As String = Val(FGrid1.Item(10, J).Value).ToString("00") & Val(FGrid1.Item(11, J).Value).ToString("000") & Val(FGrid1.Item(12, J).Value).ToString("00000")
            FGrid1.Item(0, J).Value = M
        Next
        FGrid1.Sort(Me.FGrid1.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
    End Sub

    ''' <summary>
    ''' "tutti" shows every row. Otherwise the residual (6) or excess (7) column decides: a block
    ''' whose first row has a value is shown with all its continuation rows, and J skips past them.
    ''' Blocks with a zero or "=" value, and their continuation rows, read as 0 through Val and stay
    ''' hidden.
    ''' </summary>
    Private Sub VisualizzaRighi(ByVal T As String)
        ''''   VISUALIZZA O NASCONDE I DIVERSI TIPI DI RIGO   ''''
        For J = 0 To FGrid1.RowCount - 1
            If T.StartsWith("tutti") = True Then
                FGrid1.Rows(J).Visible = True
            Else

                Dim K As Short = 6
                If T.EndsWith("eccedenti") Then K = 7
                ''''   RESTO CONTABILE O ECCEDENZE O =   ''''
                If Val(FGrid1.Item(K, J).Value) = 0 Then
                    FGrid1.Rows(J).Visible = False
                Else
                    FGrid1.Rows(J).Visible = True
                    For jj = J + 1 To FGrid1.RowCount - 1
                        If FGrid1.Item(2, jj).Value <> "" Then
                            J = jj - 1
                            Exit For
                        Else
                            FGrid1.Rows(jj).Visible = True
                            ' Reaching the last row here ends the outer loop, because J now equals
                            ' its upper bound.
                            If jj = FGrid1.RowCount - 1 Then J = jj
                        End If
                    Next
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Opens the SAL of the current row. Column 10 gives the SAL number, and an empty value becomes
    ''' "00" through Val.
    ''' </summary>
    Private Sub FGrid1_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles FGrid1.CellMouseDoubleClick
        Dim R As Short = FGrid1.CurrentCell.RowIndex
        Dim T As String = FGrid1.Item(10, R).Value
        Dim Dire As String = IO.Path.GetDirectoryName(Cliente)
        Dim S As String = Val(T).ToString("00")
        If Cliente.EndsWith(S) Then
            Comp = FGrid1.Item(11, R).Value + "/" + "*" + FGrid1.Item(12, R).Value
        Else
            If S = "00" Then
                T = Dire & "\" & PrimiRighi(6)
            Else
                ' The file name is "Sal_" plus the two-digit number; SAL 00 uses PrimiRighi(6)
                ' instead.
                T = Dire & "\Sal_" & Val(T).ToString("00")
            End If
            Dim ld As Short = 0
            If Processo IsNot Nothing Then ld = Processo.Length
            ' Processo grows by one slot for each started process, keeping earlier ones.
            ReDim Preserve Processo(ld)
            Processo(ld) = Process.Start(Application.ExecutablePath, T)
        End If
        frmFoglioLavoro.RiattivaFoglioLavoro()
        Close()
    End Sub

    ''' <summary>
    ''' Writes the grid as an RTF table through file handle H and opens the result in Word.
    ''' AprePerWord returns -1 in H when no file was opened.
    ''' </summary>
    Private Sub StampaResoconto()
        ''''   Stampa con OFFICE WORD 64 BIT   ''''
        Dim H As Short = 0
        frmOpzioniStampe.AprePerWord(H)
        If H = -1 Then Exit Sub

        BlocchiRTF(H, 1)
        BlocchiRTF(H, 2)
        AttiRTF("QuantitàSal", H)

        PrintLine(H, "}{\par\sect }")
        PrintLine(H, "\sectd \marglsxn851\margrsxn284\linex0\headery709\footery709\colsx709\endnhere\sectdefaultcl \pard\plain \s15\nowidctlpar\widctlpar\adjustright \f2\fs20\lang1040\cgrid")
        PrintLine(H, "\paperw11906\paperh16838\margl851\margr709\margt1134\margb1134")
        PrintLine(H, "\viewkind1")
        Dim Y As String = "", Z As String = "", K As String = "", V As String = ""
        ' Righi and ColR both start with row 0. The first pass adds the rows where the group
        ' label, or the article key, changes, carrying blank cells down from the last non-empty
        ' value. For example, Articoli values "A", "", "B", "" give ColR {0, 2}.
        Dim Righi() As Short = {0}
        Dim Nr As Short = 0
        Dim ColR() As Short = {0}
        Dim Nc As Short = 0

        '''' RICAVA I RIGHI DA STAMPARE (CON INTESTAZIONE ARTICOLO ecc..) ''''
        For J = 1 To FGrid1.RowCount - 1
            If FGrid1.Item(0, J - 1).Value <> "" Then Y = FGrid1.Item(0, J - 1).Value
            If FGrid1.Item(0, J).Value <> "" Then
                Z = FGrid1.Item(0, J).Value
            Else
                Z = Y
            End If
            If Y <> Z Then
                Nr += 1
                ReDim Preserve Righi(Nr)
                Righi(Nr) = J
            End If
            If FGrid1.Item(2, J - 1).Value <> "" Then K = FGrid1.Item(2, J - 1).Value
            If FGrid1.Item(2, J).Value <> "" Then
                V = FGrid1.Item(2, J).Value
            Else
                V = K
            End If
            If K <> V Then
                Nc += 1
                ReDim Preserve ColR(Nc)
                ColR(Nc) = J
            End If
        Next

        ''''   CICLO DI STAMPA   ''''
        Dim R0() As String = {}
        Nc = 0
        For ih = 0 To ColR.Length - 1
            Dim a As String = ""
            Dim b As String = ""
            Dim c As String = ""
            Dim d As String = ""
            Dim S1 As Short = FGrid1.RowCount - 1
            ' A block runs from its own start to the next block's start, or to the last row for
            ' the final block.
            If ih < ColR.Length - 1 Then S1 = ColR(ih + 1)
            Dim S2 As Short = ColR(ih)

            For J = S2 To S1
                '''' INTESTAZIONE SAL, ARTICOLI, TARIFFA ecc... ''''
                If Nc < Righi.Length Then
                    ' A group heading falls on a block boundary row. The J < S1 test leaves that
                    ' row to the following block, so each heading is written once, just before its
                    ' own block.
                    If J = Righi(Nc) And (J < S1 Or ih = ColR.Length - 1) Then
                        Nc += 1
                        ScriveTariffa(H, J)
                    End If
                End If
                ''''   COLONNE RIGHI   ''''
                LeggeRigoGriglia(Y, FGrid1, J)
                Dim L() As String = Y.Split(vbTab)
                ' R0 keeps the fields of the block's first row; these supply most of the printed
                ' cells, while b, c and d collect the other rows' values stacked with \par.
                If J = ColR(ih) Then
                    ReDim R0(L.Length)
                    For jhj = 0 To L.Length - 1
                        R0(jhj) = L(jhj)
                    Next
                End If
                If R0(7) = "=" Then R0(7) += Chr(160) + Chr(160)
                If J < S1 - 1 Then
                    If R0(0) = "SenzaCodice" Then a += R0(4) + "\par "
                    b += L(9) + "\par "
                    c += L(10) + "\par "
                    d += L(11) + "\par "
                End If
            Next
            PrintLine(H, "\qc " + R0(1) + "\cell")
            PrintLine(H, "\ql " + R0(2) + "\cell" + "\ql " + a + R0(3) + "\cell")
            PrintLine(H, "\qr " + R0(4) + "\cell " + R0(5) + "\cell")
            PrintLine(H, "\qr " + R0(6) + "\cell " + R0(7) + "\cell")
            PrintLine(H, "\qc " + R0(8) + "\cell")
            PrintLine(H, "\qr " + b + R0(9) + "\cell")
            PrintLine(H, "\qc " + c + R0(10) + "\cell" + "\qc " + d + R0(11) + "\cell" + "\row")
        Next

        ''''   CHIUDE IL DOCUMENTO RTF ''''
        PrintLine(H, "\pard\plain\s15\ql\li0\ri0\widctlpar\faauto\adjustright\rin0\lin0\itap0\f2\fs20\lang1040\langfe1040\cgrid\langnp1040\langfenp1040")
        PrintLine(H, "\par }")
        FileClose(H)
        ' The path is rebuilt from Cliente rather than taken from H, so it has to name the file
        ' that AprePerWord opened.
        Y = IO.Path.GetDirectoryName(MieVariabili.Cliente) & "\AttiDefinitivi\" & System.IO.Path.GetFileName(MieVariabili.Cliente) & "_TabellaRiassuntiva.Rtf"
        DocumentoInWord(Y)
    End Sub

    Private Sub ScriveTariffa(ByVal Fl As Short, ByVal Y As Short)
        ''''   SecondoRigo ''''
        Dim S() As String = {449, 2655, 3575, 4595, 5615, 6635,
            7655, 8307, 9327, 9896, 10463}

        PrintLine(Fl, "\pard\f1\ql\li0\ri0\widctlpar\faauto\adjustright\rin0\lin0\itap0 ")
        ' Bold heading with the group label in column 0 of row Y.
        PrintLine(Fl, "{\b\ql\fs18 " + FGrid1.Item(0, Y).Value + "\par}")
        ' The eleven values in S go to ImpostaCelleWord, one per cell, matching the eleven \cell
        ' entries in each printed row.
        ImpostaCelleWord(Fl, S, 0, "", "", True, False)
        PrintLine(Fl, "\pard\fs16\li0\ri0\widctlpar\intbl\faauto\rin0\lin0")

        ' The column titles are written only under the heading on row 0, so they appear once at
        ' the top of the table.
        If Y = 0 Then
            PrintLine(Fl, "\qc NP\cell")
            PrintLine(Fl, "\ql Articoli\cell" + "\qc Unità di Misura\cell")
            PrintLine(Fl, "\qc Quantità Previste\cell" + "\charscalex85 Quantità Contabilizzate\cell")
            PrintLine(Fl, "\qc \charscalex100 Resti Contabili\cell " + "Eccedenze\cell")
            PrintLine(Fl, "\qc %\cell" + "\qc Quantità Parziali\cell")
            PrintLine(Fl, "\qc\charscalex85 S.A.L.\cell" + "\charscalex100 Cap.\cell" + "\row")
        End If
    End Sub
End Class
