''' <summary>
''' Helpers for WinForms DataGridView pages built inside scrolling panels: they create title labels
''' and borderless grids, size each grid to its rows, place an edit box, button or label over cells,
''' move the cursor with the arrow keys across a stack of grids, and sort rows. A page is built top
''' to bottom with a shared ByRef vertical position P2. AggiungeTitolo adds a subtitle,
''' AggiungeGriglia adds the grid to its right with the same J1 and J2, and HtGriglia is called once
''' the rows exist to fit the grid and advance P2. HtGriglia pairs grid and subtitle by name, so
''' both calls must use the same J1 and J2. FrecceSuGiu finds neighbouring grids by the names in the
''' list it receives, which must follow their top-to-bottom order on the panel.
''' </summary>
Module GestioneDataGrid
    ' qui è possibile spostare il cursore in modo da ottenere un "Edit sull'intera griglia
    Dim txtEdit As TextBox
    ''' <summary>
    ''' Method parameters named Grd hide this module field inside those methods.
    ''' </summary>
    Dim Grd As DataGridView

#Region "dichiarazioni per gestione a linee"
    Friend InizioSel As Short
    Friend FineSel As Short
    Friend StartRow As Short
    Friend StartCol As Short
    Friend NoEnterCell As Boolean
    Friend xMove As Object
    Friend yMove As Object
    Friend mbMoving As Boolean
    Friend LetturaDef As Boolean
#End Region

#Region "dichiarazioni per gestione siti speciali, sesso, menu a tendina con '=V'"
    Friend NoClic() As Short    'inizializzata in form Load (se esiste: principalmente sul sito valore aggiunto)
    Friend FrecciaSu As Boolean

    ''' <summary>
    ''' The body is empty, so a call leaves limCur1 and limCur2 as the caller passed them.
    ''' </summary>
    Sub LimitiCursoreV(ByVal fPadre As Form, ByVal G As DataGridView, ByVal C As Short, ByRef limCur1 As Short, ByRef limCur2 As Short,
                       Optional ByVal YprimaRow As Short = 0, Optional ByVal W As Short = -1)
    End Sub

    ' mostra il pulsante del menu a tendina accanto alla casella di edit
    Sub PulsanteMenu(ByVal A As String, ByVal Ctr As Button, ByVal Img As ImageList)
        ' Any runtime error skips to the next statement, for example when no "txtEdit" control is
        ' found or an image index is out of range.
        On Error Resume Next
        ' Searches every control below the button's parent for the name "txtEdit" and takes the
        ' first match.
        Dim p As TextBox = Ctr.Parent.Controls.Find("txtEdit", True)(0)
        ' Image 1 is the default for every prefix that shows the button; only "testo" switches to
        ' image 0.
        Ctr.Image = Img.Images(1)
        If A.StartsWith("testo") Then
            Ctr.Image = Img.Images(0)
            GoTo 10
        End If
        ' The prefixes "provincia ", "paese " and "si " include a trailing space, so "si" alone
        ' hides the button. For example A = "data nascita" shows it, while A = "numero" hides it
        ' and the text box takes the full client width.
        If A.StartsWith("provincia ") OrElse A.StartsWith("divisa") OrElse A.StartsWith("data") OrElse A.StartsWith("menu") OrElse A.StartsWith("paese ") OrElse A.StartsWith("si ") Then GoTo 10
        Ctr.Visible = False
        p.Width = p.Parent.ClientSize.Width
        Exit Sub
10:
        Ctr.Visible = True
        ' The text box is shortened by the button's width so the button sits beside it.
        p.Width = p.Parent.ClientSize.Width - Ctr.Width
        p.SelectionStart = 0
    End Sub

    Sub VedeNoEdit(ByRef K As Short, ByVal G As DataGridView, ByVal C As Short)
        Dim s As String
        ' Column C of the current row holds the tag that decides whether the cell may be edited.
        s = CStr(G.Item(C, G.CurrentCell.RowIndex).Value)

        ' Up (38), Down (40) and Tab (9) always pass through unchanged. Delete (46) or the value
        ' -1, on a row whose tag starts with "data" or equals "menu", "noedit" or "form", becomes
        ' 0, so the caller receives no key.
        If K = 38 Or K = 40 Or K = 9 Then Exit Sub

        ' vedere il menu a tendina
        If (K = -1 Or K = 46) And (s.StartsWith("data") Or s = "menu" Or s = "noedit" Or s = "form") Then K = 0
    End Sub
#End Region

#Region "etichetta sulla griglia"
    ' idem le etichette
    Sub EtichettaGriglia(ByVal A As String, ByVal G As DataGridView, ByVal C1 As Short, ByVal C2 As Short, ByVal R1 As Short, ByVal R2 As Short,
                         Optional ByVal C As Short = 0, Optional ByVal BS As Short = 1, Optional ByRef Lb As Label = Nothing)

        ' A label passed in Lb is reused. Because it already has a name, the setup block below is
        ' skipped and only its position and size are refreshed.
        Dim Lab As New Label
        If Not Lb Is Nothing Then Lab = Lb
        Dim wd, wB, hB As Short
        Dim X1, Y1 As Short

        ' The rectangles are cut to the visible area, so the label covers only the displayed part
        ' of the cell range. For example, C1 at X=10 and C2 at X=110 with width 50 give wB = 150.
        X1 = G.GetCellDisplayRectangle(C1, R1, True).X
        wB = G.GetCellDisplayRectangle(C2, R2, True).X - X1

        wB += G.GetCellDisplayRectangle(C2, R2, True).Width
        Y1 = G.GetCellDisplayRectangle(C1, R1, True).Y
        hB = G.GetCellDisplayRectangle(C2, R2, True).Y - Y1
        hB += G.GetCellDisplayRectangle(C2, R2, True).Height
        ' Only a new, unnamed label gets text, style and a name. The name is the grid name plus C1
        ' and R1 as two digits each, so grid "Grd0101" with C1=3 and R1=0 gives "Grd01010300".
        If Lab.Name = "" Then
            Lab.Text = A
            A = C1.ToString("00") + R1.ToString("00")
            Lab.Name = G.Name + A
            ' C chooses left (0), centre (1) or right (2) alignment; other values keep the label's
            ' default.
            If C = 0 Then Lab.TextAlign = ContentAlignment.MiddleLeft
            If C = 1 Then Lab.TextAlign = ContentAlignment.MiddleCenter
            If C = 2 Then Lab.TextAlign = ContentAlignment.MiddleRight
            ' With no border, wd=1 trims one pixel from width and height. BS also shifts the label
            ' left by BS pixels.
            If BS = 0 Then
                Lab.BorderStyle = BorderStyle.None
                wd = 1
            End If
            If BS = 1 Then Lab.BorderStyle = BorderStyle.FixedSingle
            If BS = 2 Then Lab.BorderStyle = BorderStyle.Fixed3D
            Lab.BackColor = G.ColumnHeadersDefaultCellStyle.BackColor

            ' The label goes on the grid's parent, which is why the location adds G.Left and G.Top
            ' to the grid-relative cell coordinates.
            If Not G.Parent.Controls.Contains(Lab) Then G.Parent.Controls.Add(Lab)

        End If

        'sistema i punti riferimento
        Lab.Location = New Point(X1 + G.Left - BS, Y1 + G.Top)
        ' The height is also reduced by the shared DivH value.
        Lab.Size = New Point(CShort(wB - wd), CShort(CShort(hB - wd) - DivH))
        Lab.BringToFront()
        ' The label is handed back so the caller can pass it again on the next call and reposition
        ' it.
        Lb = Lab
    End Sub
#End Region

#Region "attacco griglie"
    ''' <summary>
    ''' Grd1 takes Grd0's width, starts 3 pixels above Grd0's bottom so the borders overlap, and
    ''' stretches to the bottom of Grd0's parent.
    ''' </summary>
    Sub AccodaGriglia(ByVal Grd0 As DataGridView, ByVal Grd1 As DataGridView, Optional ByVal A As String = "1111")
        Grd1.Location = Grd0.Location
        Grd1.Size = Grd0.Size
        Grd1.Top = Grd0.Top + Grd0.Height - 3
        Grd1.Height = Grd0.Parent.ClientSize.Height - Grd1.Top
        Dim ancoradefG(3) As AnchorStyles
        ' A holds four flags for Left, Top, Right and Bottom. "1010" anchors left and right only;
        ' a missing character makes Mid return "", which counts as no anchor.
        If Mid(A, 1, 1) = "1" Then ancoradefG(0) = AnchorStyles.Left Else ancoradefG(0) = AnchorStyles.None
        If Mid(A, 2, 1) = "1" Then ancoradefG(1) = AnchorStyles.Top Else ancoradefG(1) = AnchorStyles.None
        If Mid(A, 3, 1) = "1" Then ancoradefG(2) = AnchorStyles.Right Else ancoradefG(2) = AnchorStyles.None
        If Mid(A, 4, 1) = "1" Then ancoradefG(3) = AnchorStyles.Bottom Else ancoradefG(3) = AnchorStyles.None

        Grd1.Anchor = ancoradefG(0) Or ancoradefG(1) Or ancoradefG(2) Or ancoradefG(3)
    End Sub
#End Region

#Region "procedure varie"
    ' fa diventare la casella gialla
    Sub MetteColore(ByVal Grd As DataGridView, ByVal C As Short, ByVal R As Short, Optional ByVal Ch As String = "")
        Dim cl As Color
        ' The cell value is read as a string, so the marker test works on its text.
        Dim s As String = Grd(C, R).Value
        Dim S1 As String = ""

        ' The default marker is Chr(160), the non-breaking space.
        If Ch = "" Then Ch = (Chr(160))
        ' Empty cells are left unchanged and uncoloured.
        If s = "" Then Exit Sub

        ' The marker toggles. "abc" becomes "abc" plus the marker on yellow, and a second call
        ' removes every occurrence of the marker and restores the default back colour.
        If s.Contains(Ch) Then
            Grd.Item(C, R).Value = Replace(s, Ch, "")
            cl = Grd.DefaultCellStyle.BackColor
        Else
            Grd.Item(C, R).Value = s + Ch
            cl = Color.Yellow
        End If
        Grd(C, R).Style.BackColor = cl
    End Sub

    ' da un lato non ci sono le barre, poi servono meno colonne
    Sub AdattaColDataGrid(ByVal Grd As DataGridView, ByVal J As Short, Optional ByVal wB As Short = -1)

        ' With -1, the reserve is the shared scrollbar width plus 4; row headers, when shown, add
        ' their width.
        If wB = -1 Then wB = wBarScroll + 4
        If Grd.RowHeadersVisible Then wB += Grd.RowHeadersWidth

        Dim i, w, L As Short
        With Grd
            ' Sums the widths of all visible columns except J, so hidden columns take no space.
            For i = 0 To Grd.ColumnCount - 1
                w = .Columns(i).Width
                If i <> J And .Columns(i).Visible Then
                    L += w
                End If
            Next
            ' Column J takes what remains: a grid 500 wide with wB 0 and other columns of 100 and
            ' 150 gives 500-0-250-3 = 247. The result must not fall below the column's
            ' MinimumWidth, or the assignment throws.
            .Columns(J).Width = Grd.Width - wB - L - 3
        End With

    End Sub
#End Region

#Region "Titoli, griglie e etichette"
    Sub AggiungeTitolo(ByVal J1 As Short, ByVal J2 As Short, ByVal A As String, ByVal W As Short,
                       ByVal P1 As Short, ByRef P2 As Int32, ByVal Pnl As UtilitàVarie.PanelEx, ByVal C As String,
                       ByRef Lab As Control)
        ' Tabs are stripped from the caption before it is shown.
        A = Replace(A, vbTab, "")
        Dim h As Short = 22, xLabNome As String
        Dim Lb As Label
        ' qua si mette il numero della sezione
        ' i titoli vanno bene per finanziarie
        ' i sottotitoli o agganciati,o allungati, o posizionati sopra

        Lb = New Label
        ' W = 0 makes the label span the panel width less the shared scrollbar width.
        If W = 0 Then W = Pnl.Width - wBarScroll
        With Lb
            ' With J1=2 and J2=3 the name is "SubTit0203"; C = "-" gives "Titolo02", and C = "-1"
            ' gives "Titolo0203" and is then handled like "-". HtGriglia finds a subtitle through
            ' this "SubTit" name.
            xLabNome = "SubTit" + J1.ToString("00") + J2.ToString("00")
            If C = "-" Then xLabNome = "Titolo" + J1.ToString("00")
            If C = "-1" Then
                C = "-"
                xLabNome = Replace(xLabNome, "SubTit", "Titolo")
            End If
            .Name = xLabNome
            .Text = A
            .Location = New Point(P1, P2)
            .Size = New Size(W, h)

            ' Subtitles have minimum and maximum width both equal to W and no height limit, so
            ' auto-size can only grow them taller as the text wraps.
            If C <> "-" Then
                .AutoSize = True
                .MaximumSize = New Point(W, 0)
                .MinimumSize = New Point(W, 0)
            End If
            .BorderStyle = BorderStyle.Fixed3D

            ' Titles are yellow. Subtitles get a QBColor palette colour (light green on the form
            ' named "frmTavZ2") and a hand cursor.
            If .Name.StartsWith("Titolo") Then
                .BackColor = Color.Yellow
            Else
                .BackColor = ColorTranslator.FromOle(QBColor(11))
                If Pnl.FindForm.Name = "frmTavZ2" Then .BackColor = Color.LightGreen
                .Cursor = Cursors.Hand
            End If

            Dim bb As Short = 8
            ' Titles use 10-point type, subtitles 8-point.
            If C = "-" Then bb = 10
            .Font = New Font("Tahoma", bb, FontStyle.Bold, GraphicsUnit.Point, 0)
            .ForeColor = Color.Black
            ' Only titles advance P2. A subtitle stays at the same P2 so the grid that
            ' AggiungeGriglia adds next sits beside it, shifted right by W.
            If C = "-" Then
                .TextAlign = ContentAlignment.MiddleLeft
                P2 += h
            Else
                .TextAlign = ContentAlignment.MiddleCenter
            End If

        End With
        Pnl.Controls.Add(Lb)
        ' Returns the label so the caller can attach handlers or adjust it.
        Lab = Lb

    End Sub

    ' stampa il titolo di una pagina
    Sub NuovoTitolo(ByVal J1 As Short, ByVal J2 As Short, ByVal A As String, ByVal W As Short,
                    ByVal P1 As Short, ByRef P2 As Int32, ByVal Pnl As UtilitàVarie.PanelEx, ByRef Lab As Label)
        ' The label name is only the digits: J1 as two digits, plus J2 as two digits when J2 > 0,
        ' for example "02" or "0203".
        Dim h As Short = 22, xLabNome As String
        Dim Lb As Label

        ' qua si mette il numero della sezione
        Lb = New Label
        ' W = 0 leaves 3 extra pixels beside the scrollbar width.
        If W = 0 Then W = Pnl.Width - wBarScroll - 3
        With Lb
            xLabNome = J1.ToString("00")
            If J2 > 0 Then xLabNome += J2.ToString("00")
            .Name = xLabNome
            .Text = A
            .Location = New Point(P1, P2)
            .Size = New Size(W, h)
            .BorderStyle = BorderStyle.FixedSingle
            .BringToFront()

            Dim bb As Short = 8
            .Font = New Font("Tahoma", bb, FontStyle.Bold, GraphicsUnit.Point, 0)
            .ForeColor = Color.Black
            .TextAlign = ContentAlignment.MiddleLeft
            ' P2 always advances by the fixed height of 22.
            P2 += h
        End With
        Pnl.Controls.Add(Lb)
        Lab = Lb
    End Sub

    ' aggiunge una nuova griglia al pannello, spostata di W a destra
    Sub AggiungeGriglia(ByVal J1 As Short, ByVal J2 As Short, ByVal W As Short,
                        ByVal P1 As Int32, ByRef P2 As Int32, ByRef Grd As DataGridView,
                        ByVal Pnl As UtilitàVarie.PanelEx, Optional ByVal A As String = "Grd")

        ' P2 is not advanced here; HtGriglia does it once the rows are filled and the height is
        ' known.
        Dim xNomeGriglia As String
        Grd = New DataGridView
        GrigliaDef(Grd)
        With Grd
            ' The name is the prefix plus J1 and J2, for example "Grd0203". HtGriglia reads four
            ' characters from position 3, so it expects a three-character prefix like the default.
            xNomeGriglia = A + J1.ToString("00") + J2.ToString("00")
            .Name = xNomeGriglia
            .Location = New Point(P1 + W, P2)
            ' The grid extends from its left edge to the panel's right edge, less the scrollbar
            ' width and one pixel.
            .Width = Pnl.Width - .Left - wBarScroll - 1
        End With
        Pnl.Controls.Add(Grd)

    End Sub

    ' adatta l'altezza della griglia alle righe e all'etichetta del sottotitolo
    Sub HtGriglia(ByVal G As DataGridView, ByRef P2 As Int32, Optional ByVal Gt As DataGridView = Nothing)

        ' Without a grid, P2 is left unchanged.
        If G Is Nothing Then Exit Sub

        Dim Pnl As Panel = G.Parent
        ' For "Grd0203" this gives "0203", the same digits as the subtitle "SubTit0203".
        Dim xf As String = G.Name.Substring(3, 4)
        Dim Lb0, Lb1 As Label
        Dim C0 As Control = Nothing

        Dim c, i As Short
        Dim hF, hR, haRows(), hDiffInut, h2 As Short

        Lb0 = Nothing
        Lb1 = Nothing
        ' Column 5 absorbs the leftover width, which relies on the seven columns set by
        ' GrigliaDef.
        c = 5 ' primacolonna visibile
        AdattaColDataGrid(G, c, 0)
        G.Width -= 2  ' perché c'è il bordo
        ' A very tall grid lays out every row, so the last row's display rectangle is real rather
        ' than cut off; the grid is then set to end at that row's bottom.
        G.Height = 32767

        ' vede altezza fino in fondo all'ultima riga
        hF = G.GetCellDisplayRectangle(c, G.RowCount - 1, True).Y
        hF += G.GetCellDisplayRectangle(c, G.RowCount - 1, True).Height
        G.Height = hF

        ' A label named "SubTit" plus the same four digits must exist in the panel; with none,
        ' indexing the empty result throws. The label is aligned to the grid's top and given its
        ' height.
        C0 = Pnl.Controls.Find("SubTit" + xf, True)(0)
        C0.Height = G.Height
        C0.Top = G.Top

        If C0 IsNot Nothing Then
            ' A label shorter than the rows gets a minimum height equal to them, so it never ends
            ' above the grid's bottom.
            If C0.Height < hF Then C0.MinimumSize = New Point(C0.Width, hF)
            If Lb0 IsNot Nothing Then Lb0.Height = C0.Height
            If C0.Height > hF Then      ' se l'etichetta è più alta aumenta le altezze delle righe
                ' Worked example: label 100 and rows 70 over 4 rows give a difference of 30 and h2
                ' = 7.5, rounded to 8. The first three rows gain 8 each (24), and the last gains
                ' 30-24 = 6, so the total matches exactly.
                hDiffInut = C0.Height - G.Height
                G.Height = C0.Height
                ' The current heights are saved before turning auto-size off, which stops the grid
                ' from recomputing them after they are raised.
                ReDim haRows(G.RowCount - 1)
                For i = 0 To G.RowCount - 1
                    haRows(i) = G.Rows(i).Height
                Next i
                G.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
                h2 = hDiffInut / G.RowCount
                For i = 0 To G.RowCount - 2
                    G.Rows(i).Height = haRows(i) + h2
                    hR += h2
                Next i
                i = G.RowCount - 1
                G.Rows(i).Height = haRows(i) + (hDiffInut - hR)
            End If
        End If

        ' One extra pixel keeps the bottom border of the last row visible.
        G.Height += 1

        ' Moves the shared page position below this grid for the next title or grid.
        P2 += G.Height

    End Sub

    ' altezza della griglia fino alla I-esima riga visibile
    Sub HtGrigliaFissa(ByVal Grd As DataGridView, ByVal I As Short, ByVal C As Short, Optional ByVal Grd0 As DataGridView = Nothing)
        ' A very tall grid lays out every row so the rectangle of any row R can be read.
        Grd.Height = 32767
        Dim R As Integer = Grd.RowCount - 1
        Dim nVis As Short = 0
        Dim j As Short
        Dim wB As Short = 0
        Dim X As Short

        For j = 0 To Grd.RowCount - 1
            If Grd.Rows(j).Visible Then
                nVis += 1
                If Not nVis > I Then R = j
            End If
        Next
        ' C = -1 means measuring column 0 and marks j as -1, so the column fitting below is
        ' skipped and only the scrollbar allowance is added.
        If C = -1 Then
            C = 0
            j = -1
        End If
        ' wB becomes 1 when more rows are visible than the grid will show.
        If nVis > I Then wB = 1

        ' The height reaches the bottom of row R, and the width reaches the right edge of the last
        ' column.
        X = Grd.GetCellDisplayRectangle(C, R, True).Y
        X += Grd.GetCellDisplayRectangle(C, R, False).Height
        Grd.Height = X + 1
        C = Grd.ColumnCount - 1
        X = Grd.GetCellDisplayRectangle(C, R, True).X
        X += Grd.GetCellDisplayRectangle(C, R, False).Width + 1
        Grd.Width = X

        ' After the loop j equals RowCount, so this branch runs unless C was -1. It fits the last
        ' column and does the same for Grd0 when given.
        If Not j < 0 Then
            AdattaColDataGrid(Grd, C, wB)
            If Grd0 IsNot Nothing Then AdattaColDataGrid(Grd0, C, wB)
        Else
            If wB = 0 Then Grd.Width = X Else Grd.Width = X + wBarScroll
        End If
    End Sub

    Sub ImpostaColoreSel(ByVal Grd As DataGridView)

        ' Selection colours equal the normal colours, so selected cells look unselected.
        Grd.DefaultCellStyle.SelectionBackColor = Grd.DefaultCellStyle.BackColor
        Grd.DefaultCellStyle.SelectionForeColor = Grd.DefaultCellStyle.ForeColor

    End Sub

    ' impostazioni standard di una griglia
    Sub GrigliaDef(ByRef Grd As DataGridView)
        ' Scrollbars are off and the height is 0, so each grid must be sized to its content by
        ' HtGriglia or HtGrigliaFissa. Editing happens only from code, and the fixed seven columns
        ' are what HtGriglia's column 5 relies on.
        With Grd
            .BorderStyle = BorderStyle.FixedSingle
            .BackColor = Color.White
            .Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            .ForeColor = Color.Black
            .RowHeadersVisible = False
            .AllowUserToAddRows = False
            .ColumnHeadersVisible = False
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            ' Wrapped text together with AllCells auto-size lets rows grow to fit their text,
            ' which HtGriglia measures.
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
            .BackgroundColor = Color.Bisque
            .DefaultCellStyle.ForeColor = Color.Black
            .DefaultCellStyle.SelectionForeColor = Color.Black
            .DefaultCellStyle.BackColor = Color.Bisque
            .DefaultCellStyle.SelectionBackColor = Color.White
            .AllowUserToResizeColumns = False
            .AllowUserToResizeRows = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .ScrollBars = ScrollBars.None
            .Height = 0
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .ColumnCount = 7
        End With
    End Sub

#End Region

#Region "scroll griglia"

    ' Txt è una Textbox
    Sub ScrollGriglia(ByVal Grd As DataGridView, ByVal Txt As Control, Optional ByVal N As Short = -1)
        Dim i, p As Integer
        Dim c, xAdd As Short

        i = Grd.CurrentCell.RowIndex
        c = Grd.CurrentCell.ColumnIndex

        ' Txt is hidden when the current row or column is scrolled out of view.
        Txt.Visible = Grd.Rows(i).Displayed And Grd.Columns(c).Displayed
        If Txt.Visible Then
            ' Cell coordinates are relative to the grid, so adding Grd.Top and Grd.Left assumes
            ' Txt shares the grid's parent.
            p = Grd.GetCellDisplayRectangle(c, i, True).Y
            Txt.Top = Grd.Top + p
            p = Grd.GetCellDisplayRectangle(c, i, True).X

            ' Only when N names a column and the cell is not in the last column is xAdd computed.
            ' Only a negative xAdd narrows Txt; with N left at -1 the full column width is used.
            If N >= 0 And c < Grd.ColumnCount - 1 Then
                xAdd = Grd.GetCellDisplayRectangle(c + 1, i, True).X - Grd.Columns(c).Width - Grd.Columns(N).Width
            End If
            Txt.Left = Grd.Left + p
            If xAdd < 0 Then
                Txt.Width = Grd.Columns(c).Width + xAdd
            Else
                Txt.Width = Grd.Columns(c).Width
            End If
        End If
    End Sub

    ' idem la txt è una griglia
    Sub AltraGriglia(ByVal G As DataGridView, ByVal Pnl As Panel, Optional ByVal C As Short = 0)
        Dim R, Y, h As Short
        Dim p As Point

        ' Y is the top of the current row in panel client coordinates, measured on column C.
        R = G.CurrentRow.Index
        Y = G.GetCellDisplayRectangle(C, R, True).Y + G.Top - 1
        h = G.Rows(R).Height
        p = Pnl.AutoScrollPosition

        ' AutoScrollPosition reads back negative offsets but is set with positive ones, hence
        ' Math.Abs. Each pass moves the target one more row height up, starting at 2h above the
        ' original offset, until the row top is at or below 0.
        If Y < 0 Then   ' se il rigo è sopra scrolla in sopra
            Dim K As Integer = -h
            Do
                Pnl.AutoScrollPosition = New Point(Math.Abs(Pnl.AutoScrollPosition.X), Math.Abs(p.Y) + K - h)
                If G.GetCellDisplayRectangle(C, R, True).Y + G.Top - 1 >= 0 Then Exit Do
                K -= h
            Loop Until False

            If Y And G.Name = "Grd0101" Then Pnl.AutoScrollPosition = New Point(Math.Abs(Pnl.AutoScrollPosition.X), 0)
        End If

        ' The panel also scrolls when the row is only partly below its bottom edge. Each pass
        ' moves down one more row height, starting at 2h, until the row bottom fits.
        If Y + h > Pnl.Height Then  'basta che sia parzialmente fuori
            Dim K As Integer = h
            Do
                Pnl.AutoScrollPosition = New Point(Math.Abs(Pnl.AutoScrollPosition.X), Math.Abs(p.Y) + K + h)
                If G.GetCellDisplayRectangle(C, R, True).Y + G.Top - 1 + h < Pnl.Height Then Exit Do
                K += h
            Loop
        End If

    End Sub

#End Region

#Region "SUB su e giu grid"

    ' sposta in linea precedente e successiva, anche passando alla griglia sopra o sotto
    Sub FrecceSuGiu(ByRef G As DataGridView, ByVal L() As String, ByVal e As System.Windows.Forms.KeyEventArgs,
                    ByVal Pnl As Panel, ByVal C As Short, Optional ByVal Txt As Control = Nothing)

        ' L lists the grid names in top-to-bottom order, and K is G's position in it. Without a
        ' list there is one entry and K stays 0.
        Dim xK As Short = e.KeyCode
        Dim K, i As Short
        Dim Grd1 As DataGridView

        If L Is Nothing Then
            L = {""}
        Else
            K = Array.IndexOf(L, G.Name)
        End If

        ' Tab keeps the current row and only reselects it in column C.
        If xK = 9 Then
            K = G.CurrentRow.Index
        Else
            If Not xK = 38 And Not xK = 40 Then Exit Sub
            ' Up (38) on the first row of the first grid, or Down (40) on the last row of the last
            ' grid, does nothing.
            If K = 0 And G.CurrentRow.Index = 0 And xK = 38 Then Exit Sub
            If K = UBound(L) And G.CurrentRow.Index = G.RowCount - 1 And xK = 40 Then Exit Sub

            ' cambiamento di griglia
            If G.CurrentRow.Index = 0 And xK = 38 Then
                'se è la prima guardare se quella in alto ha righe visibili
                For i = K - 1 To 0 Step -1
                    ' Every name in L must exist on the panel; a missing name makes the indexing
                    ' throw.
                    Grd1 = Pnl.Controls.Find(L(i), True)(0)
                    If Grd1.Visible Then
                        G = Grd1
                        K = G.RowCount - 1
                        GoTo Fatto
                    End If
                Next
                Exit Sub
            End If

            If G.CurrentRow.Index = G.RowCount - 1 And xK = 40 Then
                'se è l'ultima vedere se ci sono sotto righe visibili
                For i = K + 1 To UBound(L)
                    Grd1 = Pnl.Controls.Find(L(i), True)(0)
                    If Grd1.Visible Then
                        G = Grd1
                        K = 0
                        GoTo Fatto
                    End If
                Next
                Exit Sub
            End If

            ' Moving within the same grid is done here only when Txt is given; otherwise the key
            ' is left unhandled for the grid's own processing.
            If Txt IsNot Nothing Then
                If xK = 38 Then
                    K = G.CurrentRow.Index - 1
                    GoTo Fatto
                End If
                If xK = 40 Then
                    K = G.CurrentRow.Index + 1
                    GoTo Fatto
                End If
            End If

            Exit Sub

        End If

Fatto:
        ' Hidden rows are skipped in the key's direction. Moving Down from row 2 with row 3 hidden
        ' lands on row 4. Running past the last row leaves without moving the cursor, and K < 0
        ' keeps the current cell.
        Do    'scrollo dentro
            If K < 0 Then Exit Do
            If G.Rows(K).Visible Then
                G.CurrentCell = G.Item(C, K)
                Exit Do
            Else
                If xK = 38 Then K = K - 1 Else K += 1
                If K < 0 Or K = G.RowCount Then Exit Sub
            End If
        Loop Until False

        ' G is ByRef, so the caller receives the grid that now holds the cursor. Handled stops the
        ' grid from moving the row a second time.
        G.CurrentCell.Selected = True
        G.Focus()
        e.Handled = True

    End Sub

    ' idem con valore della chiave invece di shift
    Sub FrecceSuGiu(ByRef G As DataGridView, ByVal L() As String, ByVal K As Short, ByVal Pnl As Panel,
                    ByVal C As Short, Optional ByVal Txt As Control = Nothing)
        ' Same navigation driven by a key code, with N as the list position. It does not mark any
        ' key as handled, and running off either end keeps the current cell.
        Dim N, i As Short
        Dim Grd1 As DataGridView

        If L Is Nothing Then L = {""} Else N = Array.IndexOf(L, G.Name)
        If K = 9 Then
            N = G.CurrentRow.Index
        Else

            If Not K = 38 And Not K = 40 Then Exit Sub
            If N = 0 And G.CurrentRow.Index = 0 And K = 38 Then Exit Sub
            If N = UBound(L) And G.CurrentRow.Index = G.RowCount - 1 And K = 40 Then Exit Sub

            ' cambiamento di griglia
            If G.CurrentRow.Index = 0 And K = 38 Then
                'se è la prima guardare se quella in alto ha righe visibili
                For i = N - 1 To 0 Step -1
                    Grd1 = Pnl.Controls.Find(L(i), True)(0)
                    If Grd1.Visible Then
                        G = Grd1
                        N = G.RowCount - 1
                        GoTo Fatto
                    End If
                Next
                Exit Sub
            End If

            If G.CurrentRow.Index = G.RowCount - 1 And K = 40 Then
                'se è l'ultima vedere se ci sono sotto righe visibili
                For i = N + 1 To UBound(L)
                    Grd1 = Pnl.Controls.Find(L(i), True)(0)
                    If Grd1.Visible Then
                        G = Grd1
                        N = 0
                        GoTo Fatto
                    End If
                Next
                Exit Sub
            End If

            If Txt IsNot Nothing Then
                If K = 38 Then
                    N = G.CurrentRow.Index - 1
                    GoTo Fatto
                End If
                If K = 40 Then
                    N = G.CurrentRow.Index + 1
                    GoTo Fatto
                End If
            End If

            Exit Sub
        End If

Fatto:
        Do    'scrollo dentro
            If N < 0 Or N = G.RowCount Then Exit Do
            If G.Rows(N).Visible Then
                G.CurrentCell = G.Item(C, N)
                Exit Do
            Else
                If K = 38 Then N = N - 1 Else N = N + 1
            End If
        Loop Until False

        G.CurrentCell.Selected = True

        G.Focus()

    End Sub

#End Region

#Region " cambia colore-sposta dx-rimodella-xxx"

    ' mette colore per la politica
    Sub MetteX(ByVal G As DataGridView, ByVal C As Short, ByVal R As Short, Optional ByVal A As String = "x")

        ' If column C already holds A, column 0 is cleared; otherwise column 0 receives A. With C
        ' = 0 this is a simple toggle.
        If G(C, R).Value = A Then G(0, R).Value = "" Else G(0, R).Value = A
        G(C, R).Style.Font = New Font(G.Font, FontStyle.Bold)
        ' Column 0 takes the back colour of column C's default style.
        G(0, R).Style.BackColor = G.Columns(C).DefaultCellStyle.BackColor

    End Sub

    Function UltimaVisibile(ByVal R As Short, ByVal G As DataGridView) As Boolean
        Dim i, N As Short
        N = G.RowCount - 1
        ' Scans from the bottom; with no visible row, i ends at -1, so the result is True only for
        ' R = -1.
        For i = N To 0 Step -1
            If G.Rows(i).Visible Then Exit For
        Next
        UltimaVisibile = R = i
    End Function

#End Region

#Region "SUB sort"
    ' confronta e ordina le righe su due colonne
    Class RowComparer
        Implements IComparer
        ''' <summary>
        ''' SortOrder.None keeps 1, which means ascending.
        ''' </summary>
        Private sortOrderModifier As Integer = 1
        Private C1, C2 As Short

        Public Sub New(ByVal sortOrder As System.Windows.Forms.SortOrder, ByVal C1 As Short, ByVal C2 As Short)
            Me.C1 = C1
            Me.C2 = C2
            If (sortOrder = SortOrder.Descending) Then
                sortOrderModifier = -1
            ElseIf (sortOrder = SortOrder.Ascending) Then
                sortOrderModifier = 1
            End If
        End Sub

        ''' <summary>
        ''' Rows are compared on the text of column C1 with String.Compare. A tie is broken on C2
        ''' only when both C2 values exist; otherwise the rows count as equal.
        ''' </summary>
        Public Function Compare(ByVal x, ByVal y) As Integer Implements System.Collections.IComparer.Compare
            Dim DataGridViewRow1 As DataGridViewRow = CType(x, DataGridViewRow)
            Dim DataGridViewRow2 As DataGridViewRow = CType(y, DataGridViewRow)

            ' Compare the two items.
            Dim cmann As Integer = String.Compare(CStr(DataGridViewRow1.Cells(C1).Value), CStr(DataGridViewRow2.Cells(C1).Value))

            ' If they are of the same value and the second column is not Nothing.
            If (cmann = 0) Then
                If DataGridViewRow1.Cells(C2).Value IsNot Nothing AndAlso DataGridViewRow2.Cells(C2).Value IsNot Nothing Then
                    ' Compare the two items.
                    cmann = String.Compare(CStr(DataGridViewRow1.Cells(C2).Value), CStr(DataGridViewRow2.Cells(C2).Value))
                End If
            End If

            ' Ascending rows ("B","2") and ("B","1") tie on C1, compare positive on C2, and so
            ' ("B","1") comes first; -1 reverses every result.
            Return (cmann * Me.sortOrderModifier)
        End Function
    End Class 'RowComparer

    Sub SortSuDueColonneOld(ByVal Grd As DataGridView, ByVal I As Short, ByRef e As System.Windows.Forms.DataGridViewSortCompareEventArgs,
                            ByVal J1 As Short, ByVal J2 As Short)
        Dim c1, c2 As String
        Dim n1, n2 As Double

        Dim row1 As DataGridViewRow
        Dim row2 As DataGridViewRow

        ' When either value is Nothing, e.SortResult keeps whatever it held before.
        If e.CellValue1 Is Nothing Then Exit Sub
        If e.CellValue2 Is Nothing Then Exit Sub

        c1 = e.CellValue1.ToString()
        c2 = e.CellValue2.ToString()

        ' Numbers are zero-padded to a fixed width and numeric and currency columns are
        ' compared by value. For example, 5 becomes "00000005.00" and 12 becomes "00000012.00".
        If J1 = -1 Then    ' valore numerico
            n1 = Val(c1)
            n2 = Val(c2)
            c1 = n1.ToString("00000000.00")
            c2 = n2.ToString("00000000.00")
        End If

        If J1 = -2 Then    ' valuta
            n1 = Val(CompattaMoneta(c1))
            n2 = Val(CompattaMoneta(c2))
            c1 = n1.ToString("00000000.00")
            c2 = n2.ToString("00000000.00")
        End If

        If J1 = -3 Then     ' data
            ' A value containing ";" keeps only its first 8 characters as the date.
            If c1.Contains(";") Then c1 = c1.Substring(0, 8)
            If c2.Contains(";") Then c2 = c2.Substring(0, 8)

            ' The year-month-day text makes string order follow date order within the same
            ' century.
            If c1 <> "" Then c1 = Date.Parse(c1).ToString("yy/MM/dd")
            If c2 <> "" Then c2 = Date.Parse(c2).ToString("yy/MM/dd")
        End If

        e.SortResult = String.Compare(c1, c2)
        ' Numbers and currency are finally compared as Doubles, so signs order correctly even
        ' though their padded strings would not.
        If J1 = -1 Or J1 = -2 Then e.SortResult = n1.CompareTo(n2)
        row1 = Grd.Rows(e.RowIndex1)
        row2 = Grd.Rows(e.RowIndex2)

        If I < 0 Then Exit Sub
        If e.SortResult = 0 Then
            If row1.Cells(I).Value Is Nothing Then Exit Sub
            If row2.Cells(I).Value Is Nothing Then Exit Sub

            c1 = CStr(row1.Cells(I).Value)
            c2 = CStr(row2.Cells(I).Value)

            ' J2 = -1 pads both values as numbers: "5" and "12" become "00000005.00" and
            ' "00000012.00", so 5 sorts first, whereas plain "12" < "5".
            If J2 = -1 Then
                c1 = Val(c1).ToString("00000000.00")
                c2 = Val(c2).ToString("00000000.00")
            End If
            e.SortResult = String.Compare(c1, c2)
        End If

    End Sub 'old

#End Region

#Region "Cursore e scroll su pagine"

    ' cerca la prima riga non vuota sopra o sotto; se non c'è annulla il tasto
    Sub SaltoRigo(ByVal Grd As DataGridView, ByRef K As Short, ByVal C As Short, ByVal R As Short, Optional ByVal Up As Boolean = False)

        ' Acts only on Page Up (33), Up (38), Page Down (34) and Down (40). A Nothing cell counts
        ' as "" in the comparison, so only cells with text stop the search.
        Dim i, xVari As Short

        If Not K = 33 And Not K = 38 And Not K = 34 And Not K = 40 Then Exit Sub
        xVari = 1
        ' With Up set, the search starts at row R itself, any key other than Up searches downward,
        ' and a found row becomes the current cell in the same column.
        If Up Then
            xVari = 0
            If Not K = 38 Then K = 40
        End If

        ' From R=4 with rows 5 and 6 empty and row 7 filled, a downward search finds row 7; if no
        ' such row exists, K becomes -1 so the caller can ignore the key.
        If K = 40 Or K = 34 Then
            For i = R + xVari To Grd.RowCount - 1
                If Grd.Item(C, i).Value <> "" Then
                    If Up Then Grd.CurrentCell = Grd.Item(Grd.CurrentCell.ColumnIndex, i)
                    Exit Sub
                End If
            Next
        Else
            For i = R - xVari To 0 Step -1
                If Grd.Item(C, i).Value <> "" Then
                    If Up Then Grd.CurrentCell = Grd.Item(Grd.CurrentCell.ColumnIndex, i)
                    Exit Sub
                End If
            Next
        End If
        K = -1

    End Sub

#End Region

#Region "Varie"

    Sub OrdinamentoColonna(ByVal Grd As DataGridView, ByVal C As Short, Optional ByVal D As Short = 1)
        Dim Col, ColOrd1 As DataGridViewColumn

        Col = Grd.Columns(C)
        ColOrd1 = Grd.SortedColumn

        Dim Ordinam As System.ComponentModel.ListSortDirection
        ' D = 1 sorts ascending; any other value sorts descending.
        If D = 1 Then Ordinam = ComponentModel.ListSortDirection.Ascending Else Ordinam = ComponentModel.ListSortDirection.Descending

        Grd.Sort(Col, Ordinam)

    End Sub

#End Region

    ' Durante il trascinamento tiene in vista il rigo R: al bordo alto o basso la griglia scorre di un rigo.
    Sub ScorreGriglia(ByVal G As DataGridView, ByVal C As Short, ByVal R As Short)
        ' FirstDisplayedScrollingRowIndex is -1 when no row is shown, and then nothing scrolls.
        Dim Primo As Integer = G.FirstDisplayedScrollingRowIndex
        If Primo < 0 Or R < 0 Then Exit Sub
        If R <= Primo And Primo > 0 Then
            G.FirstDisplayedScrollingRowIndex = Primo - 1
        ElseIf R >= Primo + G.DisplayedRowCount(False) - 1 And R < G.RowCount - 1 Then
            G.FirstDisplayedScrollingRowIndex = Primo + 1
        End If
    End Sub

    ' Espande le righe della griglia al testo intero o le riporta a un solo rigo, e scambia testo e immagine del tasto.
    Sub EspandeRiduce(ByVal B As Button, ByVal G As DataGridView)
        ' The mode is kept in the button text: exactly "E S P A N D E" expands, and any other text
        ' collapses.
        If B.Text = "E S P A N D E" Then
            B.Image = FormAvvio.ImageList1.Images(6)
            B.Text = "S T R I N G E"
            ' DisplayedCells auto-size with wrapping lets the visible rows grow to their full
            ' text.
            G.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCells
            G.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        Else
            B.Image = FormAvvio.ImageList1.Images(5)
            B.Text = "E S P A N D E"
            G.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            G.DefaultCellStyle.WrapMode = DataGridViewTriState.False
            ' With auto-size off and no wrapping, one AutoResizeRows call shrinks the rows back to
            ' one line of text.
            G.AutoResizeRows()
        End If
    End Sub

End Module
