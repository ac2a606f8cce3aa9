' Shows a picker dialog whose mode the caller chooses through tipoLista before Load. Mode 1 lays
' out FGrid1 as a character map whose double-clicked symbols go into txtEdit, mode 3 fills FGrid1
' from the tab-separated rows in Lst with a layout driven by the dimColonne string, and mode 4
' fills ListBox1 from Lst. The caller sets the Friend fields first, and Load parses the "|" suffix
' of dimColonne and runs the builder for the mode. OK, list or grid double-click, Enter, btnAltro
' and click-to-close mode all call cmdChiude_Click, while Escape and Cancel call cmdAnnulla_Click.
' The result goes back either through the D_Liste callback, which receives the grid and a row
' index, or as text left in lbNotazioni.
Imports System.Math
Imports System.Drawing.Color
Imports System.Drawing
Imports System.Windows.Forms
Imports CompWord24.Grafica

Public Class frmListe
    Private Cls1 As New ClsSelezioni
    Private Sel As Boolean
    Private oldPercorso As String
    Private FrecciaSu As Boolean = True
    Private NoTree As Boolean
    Private RigTreeView As Int16 = 1
    Private ClicControl As Short
    Private CtrDelegato As Control
    ''' <summary>
    ''' Row template height for list rows, used unless a "b" width entry is present.
    ''' </summary>
    Friend SizeH As Short = 18
    ''' <summary>
    ''' Row sizing applied to FGrid1 after ListaElementi has filled it; an "a" in the widths
    ''' switches it to AllCells.
    ''' </summary>
    Friend SizeMode As DataGridViewAutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
    Friend dimColonne As String
    ''' <summary>
    ''' Column returned by OK in list mode; -1 returns every column of the row, tab-joined. A third
    ''' "-" field in the widths sets it only while it is still -1.
    ''' </summary>
    Friend daLeggere As Short = -1
    ''' <summary>
    ''' Set to 1 when dimColonne ends in "|1"; then any click on the grid confirms the row under the
    ''' mouse.
    ''' </summary>
    Friend SelMove As Short
    ''' <summary>
    ''' Chooses the builder run by Load: 1 is the character map, 3 the grid list and 4 the plain
    ''' list, while 2 runs an empty builder.
    ''' </summary>
    Friend tipoLista As Int16
    Friend GestioneChiamante As [Delegate]
    ''' <summary>
    ''' Rows for modes 3 and 4; in mode 3 each row is tab-separated and the first one fixes the
    ''' column count.
    ''' </summary>
    Friend Lst As List(Of String)
    Friend FCerca As Form
    ''' <summary>
    ''' Compared with column 0, trimmed and case-insensitively, to choose the row selected on
    ''' opening; the last matching row wins.
    ''' </summary>
    Friend ValoreCorrente As String
    ''' <summary>
    ''' Target of character map insertions, made at its caret.
    ''' </summary>
    Friend txtEdit As TextBox
    Friend EditaTesto As Boolean
    Friend DgV As DataGridView
    Private FEdit As New FormEdit
    Dim frmInputGenerico As New frmInputGenerico
    ''' <summary>
    ''' Callback taking (DataGridView, Short row); cmdChiude_Click and cmdAnnulla_Click describe how
    ''' its outcome is used.
    ''' </summary>
    Friend D_Liste As [Delegate]

    Private Sub frmListe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        FGrid1.DoubleBuffered(True)
        ' e.g. "300;400;40,200|1" sets SelMove = 1 and leaves dimColonne = "300;400;40,200".
        If dimColonne IsNot Nothing Then
            If dimColonne.Contains("|") Then
                SelMove = Val(dimColonne.Split("|"c)(1))
                dimColonne = dimColonne.Split("|"c)(0)
            End If
        End If

        Select Case tipoLista
            Case 1
                MappaCaratteri()
            Case 2
                ArticoliDiRiferimento()
            Case 3
                ListaElementi()
                ' SizeMode is applied only after the list is built, because ListaElementi may
                ' change it.
                If EditaTesto Then VisualizzaEdit()
                FGrid1.AutoSizeRowsMode = SizeMode
                FGrid1.Focus()
            Case Is = 4
                ListaVeloce()
        End Select
        ' btnAltro appears only when the caller gave it text; clicking it confirms with row -1.
        btnAltro.Visible = btnAltro.Text <> ""
        If Not btnCerca.Visible And Not btnAltro.Visible Then btnAltro.Left = cmdChiude.Left - btnAltro.Width + 1
        ' Panel2 holds the search box; when it is visible it sits between Panel1 and the grid, the
        ' grid takes the remaining client height, and TextBox1 stretches to the right edge,
        ' leaving room for lbFreccia when that is shown.
        If Panel2.Visible Then
            Panel2.Left = FGrid1.Left
            Panel2.Width = FGrid1.Width
            Panel2.Top = Panel1.Height
            FGrid1.Top = Panel2.Top + Panel2.Height
            FGrid1.Height = ClientSize.Height - FGrid1.Top
            TextBox1.Width = ClientSize.Width - TextBox1.Left
            If lbFreccia.Visible Then TextBox1.Width = TextBox1.Width - lbFreccia.Width
        End If

        ' A Left or Top of -1 set by the caller asks for centring; a valid Left is then restored,
        ' so Left = 200 with Top = -1 centres the form only vertically.
        Dim Xf, Yf As Int16
        Xf = Me.Left : Yf = Me.Top
        If Xf = -1 Or Yf = -1 Then CenterToScreen()
        If Xf > -1 Then Me.Left = Xf
    End Sub

    Private Sub FGrid1_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles FGrid1.CellMouseDown
        ' Click-to-close mode is SelMove = 1, or a "b" width entry that paints the grid lines in
        ' the cell background colour; any click then confirms the row that CellMouseMove already
        ' made current.
        If SelMove = 1 Or FGrid1.GridColor = FGrid1.DefaultCellStyle.BackColor Then
            cmdChiude_Click(Nothing, Nothing)
            Exit Sub
        End If
        ' ListaElementi marks every column NotSortable, so header sorting happens only if column
        ' 0's sort mode is changed afterwards; clicks on data rows never sort.
        If FGrid1.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable Then Exit Sub
        If e.RowIndex > -1 Then Exit Sub
        Dim rc As New GestioneDataGrid.RowComparer(SortOrder.Ascending, 1, 2)
        ' A click on the header of column 2 builds the comparer with 2,1; any other header uses
        ' 1,2.
        If e.ColumnIndex = 2 Then rc = New GestioneDataGrid.RowComparer(SortOrder.Ascending, 2, 1)
        FGrid1.Sort(rc)
    End Sub

    Private Sub FGrid1_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles FGrid1.CellMouseUp
        ' Only in edit mode: passes the clicked cell's value to FEdit as TestoEdit(column, -1),
        ' then GestioneCelle makes that cell current again.
        If Not EditaTesto Then Exit Sub
        Dim C, R As Int16
        C = FGrid1.CurrentCell.ColumnIndex : R = FGrid1.CurrentCell.RowIndex
        FEdit.TestoEdit(C, -1) = FGrid1.CurrentCell.Value
        GestioneCelle(C, R)
    End Sub

    ''' <summary>
    ''' Configures the character map frame: explanatory labels, hidden OK and Cancel buttons, and
    ''' single-cell selection so that hover and double-click act on one symbol at a time.
    ''' </summary>
    Private Sub MappaCaratteri()
        Me.Panel1.Dock = DockStyle.Top
        lbEtichetta.Text = "DoppioClic sul simbolo per inserirlo nel testo in corrispondenza del cursore."
        lbEtichetta.Font = New System.Drawing.Font(lbEtichetta.Font, System.Drawing.FontStyle.Regular)
        cmdChiude.Visible = False : cmdAnnulla.Visible = False

        Me.Text = "Mappa altri Caratteri non presenti in tastiera"
        Dim Lbl1 As New Label()
        Me.Controls.Add(Lbl1)
        Lbl1.Height = 30 : Lbl1.BorderStyle = BorderStyle.FixedSingle : Lbl1.BackColor = Color.Yellow
        Lbl1.Text = _
        "E' anche possibile inserire direttamente il simbolo desiderato, " _
        & "tenendo premuto il tasto ""ALT"" e digitando, dal tastierino numerico, il numero riportato nella mappa " _
        & "in corrispondenza del simbolo stesso."
        Lbl1.BringToFront()
        Lbl1.Dock = DockStyle.Top

        With FGrid1
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCells
            .RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font(.Font, FontStyle.Bold)
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .GridColor = SystemColors.ControlDark
            .Visible = True
        End With
        Me.CenterToParent()
    End Sub

    Private Sub ArticoliDiRiferimento()

    End Sub

    ''' <summary>
    ''' Has no Handles clause; records whether the last key pressed was the up arrow.
    ''' </summary>
    Private Sub TreeView1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        FrecciaSu = (e.KeyCode = Keys.Up)

    End Sub

    Private Sub cmdChiude_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChiude.Click
        Dim strRitorno As String = ""

        ' With a callback set, the caller receives the grid and the row, or -1 from btnAltro. If
        ' the callback clears CurrentCell the form stays open. Otherwise it is disposed and
        ' lbNotazioni is left untouched. OK with no current row does nothing.
        If D_Liste IsNot Nothing Then
            Dim r As Short = -1
            If FGrid1.CurrentCell IsNot Nothing Then r = FGrid1.CurrentCell.RowIndex
            If r = -1 And sender IsNot btnAltro Then Exit Sub
            If sender Is btnAltro Then r = -1
            D_Liste.DynamicInvoke(New Object() {FGrid1, r})
            If FGrid1.CurrentCell Is Nothing Then
                Exit Sub
            End If
            ' Closed before disposed: Mono enables the forms under a dialog again only when it closes.
            Me.Close() : Me.Dispose()
            Exit Sub
        End If

        ' Without a callback the result is left as text in lbNotazioni; modes 1 and 2 leave it
        ' unchanged.
        Select Case tipoLista
            Case 1

            Case 2

            Case 3
                Dim R As Short = FGrid1.CurrentCell.RowIndex
                ' Multi-select: joins column 1 of the rows whose column 0 Tag is "1" with CRLF;
                ' when no row is checked it behaves like Cancel.
                If Sel Then
                    For S As Short = 0 To FGrid1.RowCount - 1
                        If FGrid1(0, S).Tag = "1" Then strRitorno = strRitorno + vbCrLf + FGrid1(1, S).Value
                    Next
                    If strRitorno = "" Then cmdAnnulla_Click(Nothing, Nothing) : Exit Sub
                    ' Drops only the CR of the leading CRLF; the Substring(1) applied when
                    ' lbNotazioni is set drops the LF, so "\r\nA\r\nB" ends up as "A\r\nB".
                    strRitorno = strRitorno.Substring(1)
                Else

                    ' e.g. row {"", "B"} under row {"A", "x"} gives "\tA\tB", returned as "A\tB":
                    ' a blank first cell on any row but the first takes the first cell of the row
                    ' above, one level only.
                    If daLeggere = -1 Then
                        For C As Short = 0 To FGrid1.ColumnCount - 1
                            Dim T As String = FGrid1(C, R).Value
                            If R > 0 And C = 0 And T = "" Then
                                T = FGrid1(C, R - 1).Value
                            End If
                            strRitorno &= vbTab & T
                        Next
                    Else
                        strRitorno = vbTab + FGrid1(daLeggere, FGrid1.CurrentCell.RowIndex).Value
                    End If

                    ' A non-breaking space (Chr(160)) anywhere in the returned text marks the row
                    ' as unavailable, and the form stays open.
                    If strRitorno.Contains(Chr(160)) Then
                        MsgBox("Elemento non disponibile.")
                        Exit Sub
                    End If
                End If
                lbNotazioni.Text = strRitorno.Substring(1)
                Me.Close()
            Case Is = 4
                ' Mode 4 returns the selected item's text; with no selection the form stays open.
                If ListBox1.SelectedIndex = -1 Then
                    MsgBox("Nessun elemento selezionato.")
                    Exit Sub
                End If
                lbNotazioni.Text = ListBox1.Items(ListBox1.SelectedIndex)
                Me.Close()
        End Select
        ' FCerca, when supplied, is disposed once a result is accepted; the callback path returns
        ' before reaching this.
        If FCerca IsNot Nothing Then FCerca.Dispose()

    End Sub

    Private Sub cmdAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        ' Cancel with a callback reports row -1; if the callback clears CurrentCell the form stays
        ' open, otherwise it closes with an empty lbNotazioni and without the Dispose that OK
        ' performs.
        If D_Liste IsNot Nothing Then
            Dim r As Short = -1
            D_Liste.DynamicInvoke(New Object() {FGrid1, r})
            If FGrid1.CurrentCell Is Nothing Then Exit Sub
        End If

        lbNotazioni.Text = ""
        Me.Close()
        If FCerca IsNot Nothing Then FCerca.Dispose()
    End Sub

    Private Sub FGrid1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FGrid1.CellDoubleClick
        ' Multi-select grids and header-row clicks ignore double-click; in mode 3 a double-click
        ' confirms, otherwise it inserts into txtEdit.
        If Sel Or e.RowIndex = -1 Then Exit Sub
        If tipoLista = 3 Then
            cmdChiude_Click(Nothing, Nothing) : Exit Sub
        End If
        Dim Stringa As String = txtEdit.Text
        Dim P As Int16 = txtEdit.SelectionStart
        ' Each even column is paired with the odd column to its right, whose value is inserted at
        ' the caret; the caret then moves one character past the insertion point.
        If e.ColumnIndex Mod 2 = 0 Then FGrid1.CurrentCell = FGrid1(e.ColumnIndex + 1, e.RowIndex)
        txtEdit.Text = Stringa.Insert(P, FGrid1.CurrentCell.Value)
        txtEdit.SelectionStart = P + 1
        txtEdit.Focus()
    End Sub

    Private Sub FGrid1_CellMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles FGrid1.CellMouseMove
        ' In click-to-close mode the current cell follows the mouse, so the next click confirms
        ' the hovered row.
        If SelMove = 1 Or FGrid1.GridColor = FGrid1.DefaultCellStyle.BackColor Then
            FGrid1.CurrentCell = FGrid1(e.ColumnIndex, e.RowIndex)
        Else
            If tipoLista = 3 Then Exit Sub
            If ClicControl = 3 Then Exit Sub
            If e.ColumnIndex = -1 Or e.RowIndex = -1 Then Exit Sub
            FGrid1.CurrentCell = FGrid1(e.ColumnIndex, e.RowIndex)
            ' In the character map, hovering an even column hides its selection highlight by
            ' matching the normal colours, and moves the current cell to the odd column beside it,
            ' which is the one a double-click inserts.
            If e.ColumnIndex Mod 2 = 0 Then
                FGrid1(e.ColumnIndex, e.RowIndex).Style.SelectionBackColor = FGrid1.DefaultCellStyle.BackColor
                FGrid1(e.ColumnIndex, e.RowIndex).Style.SelectionForeColor = FGrid1.DefaultCellStyle.ForeColor
                FGrid1.CurrentCell = FGrid1(e.ColumnIndex + 1, e.RowIndex)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds the grid list from Lst and from dimColonne, laid out as
    ''' "[x]width;height;widths[-startColumn[-readColumn]]". A leading "x" enables multi-select, a
    ''' height of 0 becomes Short.MaxValue, "/" fits the height to the rows, and widths has one
    ''' comma entry per column. e.g. "x300;/;40,200-1" gives a multi-select list 300 wide, fitted to
    ''' its rows and starting on column 1.
    ''' </summary>
    Private Sub ListaElementi()
        Panel1.Dock = DockStyle.Top
        lbEtichetta.Text = "DoppioClic = OK"

        Sel = dimColonne.StartsWith("x")
        If Sel Then
            dimColonne = dimColonne.Substring(1)
            lbEtichetta.Text = "Selezionare/Deselezionare in Prima Colonna e accettare con OK"
        End If

        Dim R As Short = 0
        Dim C As Short = 0

        Dim MaxColonne As Short = 0
        ' dimColonne must hold at least three ";"-separated fields at this point.
        Dim F As String = dimColonne.Split(";"c)(1)
        Dim ColDaNascondere As Short = 0
        Dim ColFissata As Short = Val(F)
        If ColFissata = 0 Then ColFissata = Short.MaxValue

        With FGrid1
            .Location = New Point(0, cmdChiude.Height)
            .Size = New Point(ClientSize.Width, ClientSize.Height - .Top)
            .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            .RowCount = 0

            Dim RigaDaSelezionare As Short = 0

            ' Lst needs at least one entry, since its first row fixes the column count.
            Dim array() As String = Lst(0).Split(vbTab)
            Dim TS As Short = 0
            Dim IC As Short = 0
            .ColumnCount = array.Length

            For R = 0 To Lst.Count - 1
                ' Empty entries are skipped, so grid rows and Lst indices can differ; IC tracks
                ' the grid row just added.
                If Lst(R) = "" Then Continue For
                If .ColumnCount = 1 Then .Rows.Add(Lst(R))
                If .ColumnCount > 1 Then
                    array = Lst(R).Split(vbTab)
                    .Rows.Add(array)
                End If
                IC = .RowCount - 1

                If Lst(R).StartsWith("/") Then

                End If

                ' Cell markup: "-" shows blank; text containing a line feed shows only its first
                ' line, right-aligned when the feed is followed by ">", e.g. "12\n>" shows "12" on
                ' the right.
                For C = 0 To .ColumnCount - 1
                    Dim S As String = .Item(C, IC).Value
                    If S = "-" Then .Item(C, IC).Value = ""
                    If S Is Nothing OrElse S.Contains(vbLf) = False Then Continue For
                    .Item(C, IC).Value = S.Split(vbLf)(0)
                    If S.Contains(vbLf & ">") Then .Item(C, IC).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                Next
                If ValoreCorrente Is Nothing Then Continue For
                If .Item(0, IC).Value.ToLower.Trim = ValoreCorrente.ToLower.Trim Then
                    RigaDaSelezionare = IC
                End If
            Next
            ' Width and height come from the first two fields, and dimColonne then keeps only the
            ' third.
            Me.Width = Val(dimColonne.Split(";"c)(0))
            Me.Height = ColFissata
            dimColonne = dimColonne.Split(";"c)(2)

            If dimColonne.Contains("-") Then
                Dim S() As String = dimColonne.Split("-")
                ' A third "-" field sets daLeggere only when the caller left it at -1.
                If S.Length = 3 Then
                    If daLeggere = -1 Then daLeggere = S(2)
                End If

                ColDaNascondere = S(1)
                dimColonne = S(0)
            End If
            .Width = ClientSize.Width
            ' "a" anywhere in the widths auto-sizes and wraps rows. Without any "b", the row
            ' template gets the fixed SizeH height; the rows added above keep their own.
            If Not dimColonne.Contains("b") Then .RowTemplate.Height = SizeH
            If dimColonne.Contains("a") Then SizeMode = DataGridViewAutoSizeRowsMode.AllCells : FGrid1.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells : FGrid1.DefaultCellStyle.WrapMode = DataGridViewTriState.True

            ' For each column entry, a positive number is the width; otherwise "f" fills and
            ' exactly "0" hides the column. Val reads only the leading number, so "120f" is simply
            ' width 120. Every column also gets the font reset and sorting disabled.
            For C = 0 To FGrid1.ColumnCount - 1
                Fonte(0, 8)
                FGrid1.Columns(C).SortMode = DataGridViewColumnSortMode.NotSortable
                ' dimColonne needs one comma entry per grid column.
                Dim s As String = dimColonne.Split(","c)(C)
                ' A "b" entry enlarges the font and the row template height and sets the grid
                ' colour to the cell background, which is the test for click-to-close mode used
                ' elsewhere in the form.
                If s.Contains("b") Then
                    Fonte(0, 11, 1)
                    FGrid1.RowTemplate.Height = 50
                    FGrid1.GridColor = FGrid1.DefaultCellStyle.BackColor
                End If
                FGrid1.Columns(C).DefaultCellStyle.Font = Fnt
                If Val(s) > 0 Then
                    .Columns(C).Width = Val(s)
                Else
                    If s.Contains("f") Then .Columns(C).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                    If Val(s) = 0 And s = "0" Then .Columns(C).Visible = False
                End If
            Next
            ' Notes preset by the caller in lbNotazioni appear above the grid, which is pushed
            ' down by the label's wrapped height.
            lbNotazioni.Location = .Location
            lbNotazioni.AutoSize = True
            lbNotazioni.MaximumSize = New Point(FGrid1.Width, 0)
            lbNotazioni.MinimumSize = New Point(FGrid1.Width, 30)
            lbNotazioni.Visible = lbNotazioni.Text <> ""
            If lbNotazioni.Visible Then FGrid1.Top = FGrid1.Top + lbNotazioni.Height

            .Height = ClientSize.Height - .Top
            ' The starting column is the first visible one at or after startColumn.
            While Not .Columns(ColDaNascondere).Visible
                ColDaNascondere += 1
            End While
            .CurrentCell = FGrid1(ColDaNascondere, RigaDaSelezionare) 'causa lento Visible iniziale DGV 
            .FirstDisplayedCell = .CurrentCell
            .Visible = True
            ' Click-to-close mode hides OK, since a click on a row already confirms it.
            If SelMove = 1 Or FGrid1.GridColor = FGrid1.DefaultCellStyle.BackColor Then
                Me.cmdChiude.Visible = False
                lbEtichetta.Text = "Clic sul Rigo selezionato"
            End If

            Dim Adatta As Boolean = (F = "/")
            For R = 0 To FGrid1.RowCount - 1
                Debug.Print(FGrid1.Rows(R).Visible)
                If FGrid1.Rows(R).Visible = False Then
                    Stop
                End If
                F = FGrid1.Rows(R).Height
            Next
            ' Fits the form so the client area ends one pixel below the last row. The height is
            ' that row's display Y in the first visible column plus its height, plus the grid's
            ' Top, plus the frame size (Height minus ClientSize.Height).
            If Adatta Then
                ColDaNascondere = -1
                Do
                    ColDaNascondere += 1 'causa lento Visible iniziale DGV 
                Loop Until FGrid1.Columns(ColDaNascondere).Visible Or ColDaNascondere = ColDaNascondere - 1

                F = FGrid1.GetCellDisplayRectangle(ColDaNascondere, FGrid1.RowCount - 1, True).Y _
                    + FGrid1.Rows(FGrid1.RowCount - 1).Height + 1
                Me.Height = F + FGrid1.Top + Me.Height - ClientSize.Height
            End If

        End With

        ' Multi-select: after FGrid1 is handed to Cls1 for its selection column, rows whose column
        ' 1 text begins with "/" lose the slash, turn blue and get image 11 with Tag "-1" in
        ' column 0. An opening selection on such a row moves to the row below.
        If Sel Then
            Cls1.DgvSel(0, 1, 1, 1) = FGrid1
            FGrid1.AllowUserToResizeColumns = False
            Cls1.CreaColonnaSel()
            FGrid1.SelectionMode = DataGridViewSelectionMode.CellSelect

            For R = 0 To FGrid1.RowCount - 1
                Dim S1 As String = FGrid1(1, R).Value
                If S1.StartsWith("/") Then
                    Fonte(0, 8, 1)
                    FGrid1(1, R).Value = S1.Substring(1)
                    FGrid1(1, R).Style.Font = Fnt
                    FGrid1(1, R).Style.ForeColor = Color.Blue
                    FGrid1.Item(0, R).Value = FormAvvio.ImageList1.Images(11)
                    FGrid1.Item(0, R).Tag = "-1"
                End If
            Next
            C = FGrid1.CurrentCell.RowIndex
            If FGrid1.Item(0, C).Tag = "-1" Then FGrid1.CurrentCell = FGrid1(1, C + 1)

        End If
    End Sub

    ''' <summary>
    ''' Fills ListBox1 with the Lst entries in their given order, over the whole area below the
    ''' buttons; a null Lst leaves it empty.
    ''' </summary>
    Private Sub ListaVeloce()
        Panel1.Dock = DockStyle.Top
        Fonte(0, 8)
        lbEtichetta.Font = Fnt
        lbEtichetta.Text = "DoppioClic = OK"
        With ListBox1
            .BackColor = Color.White
            .ForeColor = Color.Black
            .Sorted = False
            .Location = New Point(0, cmdChiude.Height)
            .Size = New Point(ClientSize.Width, ClientSize.Height - .Top)
            If Not Lst Is Nothing Then
                Fonte(5, 10)
                ListBox1.Font = Fnt
                For F As Short = 0 To Lst.Count - 1
                    ListBox1.Items.Add(Lst(F))
                Next
            End If
            ListBox1.Visible = True
            ListBox1.BringToFront()
            .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        End With
    End Sub


    ''' <summary>
    ''' Has no Handles clause; moves the ListBox1 selection with the arrows, PageUp/PageDown and
    ''' Ctrl+Home/End, clamped to the list. A page is the display height divided by the first item's
    ''' height. For PageDown with items 16 high in a 160-high box, selection 25 and TopIndex 20, it
    ''' selects 35 and sets TopIndex 30, keeping the selection 5 rows from the top.
    ''' </summary>
    Private Sub txtCerca_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim C As Short = e.KeyCode
        Dim RigaAttuale As Int16 = ListBox1.SelectedIndex
        Dim pgScroll As Short = 0
        Dim oFAttuale As Short = 1
        Select Case C
            Case Keys.Up
                RigaAttuale -= 1
            Case Keys.Down
                RigaAttuale += 1
            Case Keys.PageUp, Keys.PageDown
                pgScroll = RigaAttuale - ListBox1.TopIndex
                If C = Keys.PageUp Then oFAttuale = -1
                RigaAttuale += oFAttuale * ListBox1.DisplayRectangle.Height / ListBox1.GetItemRectangle(0).Height
            Case Keys.Home, Keys.End
                ' Plain Home and End are left to the control's default handling.
                If Not e.Control Then Exit Sub
                If C = Keys.End Then
                    RigaAttuale = ListBox1.Items.Count - 1
                Else
                    RigaAttuale = 0
                End If
            Case Else
                Exit Sub
        End Select
        If RigaAttuale < 0 Then RigaAttuale = 0
        If RigaAttuale > ListBox1.Items.Count - 1 Then RigaAttuale = ListBox1.Items.Count - 1
        ListBox1.SetSelected(RigaAttuale, True)
        e.Handled = True
        ' When the selection is on the top visible row, pgScroll is 0 and TopIndex is left to
        ' SetSelected.
        If pgScroll > 0 Then
            If C = Keys.PageUp Then
                ListBox1.TopIndex -= pgScroll
            Else
                ListBox1.TopIndex = RigaAttuale - pgScroll
            End If
        End If
    End Sub

    ''' <summary>
    ''' Passes the raw wheel delta on; Rotellina uses only its sign.
    ''' </summary>
    Private Sub txtCerca_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim Delta As Single = e.Delta / WHEEL_DELTA
        If e.Delta < 0 Then Delta = -1 Else Delta = 1
        Rotellina(e.Delta)
    End Sub

    Private Sub lista_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        cmdChiude_Click(sender, e)
    End Sub

    Private Sub lista_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseUp

    End Sub

    ''' <summary>
    ''' Scrolls ListBox1 by one item per call without changing the selection: a positive D moves up
    ''' and a negative one down, stopping at the first and the last item.
    ''' </summary>
    Public Sub Rotellina(ByVal D As Short)
        With ListBox1

            Dim RigaOrigine As Long
            Dim RTot As Long = .Items.Count

            RigaOrigine = ListBox1.TopIndex
            If D > 0 And RigaOrigine > 0 Then
                RigaOrigine -= 1
                .TopIndex = RigaOrigine
            End If
            If D < 0 And RigaOrigine < RTot - 1 Then
                RigaOrigine += 1
                .TopIndex = RigaOrigine
            End If
        End With
    End Sub

    ''' <summary>
    ''' Also registered with FEdit as its cell callback. A negative column only calls
    ''' FormAvvio.AttivaTimer; otherwise FEdit receives its skip list and its cell definition string
    ''' before the current cell moves to (C, R).
    ''' </summary>
    Private Sub GestioneCelle(ByVal C As Short, ByVal R As Short)

        If C < 0 Then
            FormAvvio.AttivaTimer()
        End If

        Dim Parametri As String = "1;10;¨100¨1¨¨¨;0"
        If C < 0 Then Exit Sub
        Dim LstCellSkip() As Short = {1, 1, 1}
        FEdit.CelleDaSaltare(LstCellSkip) = ""
        FEdit.DefDatiCella = Parametri
        FGrid1.CurrentCell = FGrid1(C, R)

    End Sub

    Private Sub btnCerca_Click(sender As Object, e As System.EventArgs) Handles btnCerca.Click

    End Sub

#Region "EditRiferimenti"
    ''' <summary>
    ''' Edit mode, enabled by EditaTesto in mode 3: hands FGrid1 to FEdit with GestioneCelle as the
    ''' callback and shows the column headers.
    ''' </summary>
    Private Sub VisualizzaEdit()
        FEdit.CreaFormEdit(FGrid1, False, False, True)
        FEdit.GestioneCelle = New D_GestioneCelle(AddressOf GestioneCelle)
        FEdit.CellaGrigliaAttiva(1)
        lbEtichetta.Text = "DoppioClic in Prima Colonna = OK"
        FGrid1.Columns(1).HeaderText = "Rifierimneti Legislativi"
        FGrid1.ColumnHeadersVisible = True
    End Sub

    Private Sub FGrid1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles FGrid1.KeyDown
        If e.KeyCode = Keys.Escape Then
            cmdAnnulla_Click(Nothing, Nothing) : e.Handled = True : Exit Sub
        End If
        If e.KeyCode = Keys.Return Then
            cmdChiude_Click(Nothing, Nothing) : e.Handled = True : Exit Sub
        End If

        ' Tab and Shift+Tab move to the next or previous visible row in the same column, staying
        ' put at either end instead of leaving the grid.
        Dim [OF] As Short = 1
        With FGrid1
            Dim C As Short = .CurrentCell.ColumnIndex
            Dim R As Short = .CurrentCell.RowIndex

            If e.KeyCode = Keys.Tab Then
                If e.Shift Then [OF] = -1
                Do
                    R += [OF]
                    If R < 0 Or R > .RowCount - 1 Then Exit Do
                Loop Until .Rows(R).Visible
                If R >= 0 And R <= .RowCount - 1 Then .CurrentCell = .Item(C, R)
                e.Handled = True
                .Focus()
            End If
        End With
    End Sub
#End Region

    Private Sub btnAltro_Click(sender As Object, e As EventArgs) Handles btnAltro.Click
        cmdChiude_Click(btnAltro, Nothing)
    End Sub


    Private Sub frmListe_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Keeps keyboard focus in the search box whenever the form repaints with Panel2 visible.
        If Panel2.Visible Then TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Finds the first row whose column 0 contains the typed text, ignoring case. Typing searches
    ''' from the top, while Enter (sender Nothing) resumes after the current row. Empty text or no
    ''' match leaves the selection unchanged, and the search does not wrap.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        Dim IR As Short = 0
        Dim T_ As String = TextBox1.Text.ToLower
        If T_ = "" Then Exit Sub
        If sender Is Nothing Then
            IR = FGrid1.CurrentCell.RowIndex + 1
        End If
        For R As Short = IR To FGrid1.RowCount - 1
            Dim ts As String = FGrid1.Item(0, R).Value
            If ts.ToLower.Contains(T_) Then

                FGrid1.CurrentCell = FGrid1(0, R)
                FGrid1.FirstDisplayedCell = FGrid1.CurrentCell
                VisualizzaPrimoRigo(FGrid1, 0, R)
                Exit For
            End If
        Next
    End Sub

    Private Sub TextBox1_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If e.KeyChar = vbCr Then
            TextBox1_TextChanged(Nothing, Nothing)
        End If
    End Sub

    Private Sub Label2_Click(sender As Object, e As EventArgs) Handles lbFreccia.Click

        Dim [OF] As Short = 1
        Dim R_ As String = "9,10,14;9,10,14"

    End Sub

    Private Sub lbEtichetta_Click(sender As Object, e As EventArgs) Handles lbEtichetta.Click
        If sender IsNot Nothing Then Exit Sub
        Stop
    End Sub

    ''' <summary>
    ''' Signature of GestioneCelle, used when registering it with FEdit.
    ''' </summary>
    Delegate Sub D_GestioneCelle(ByVal C As Short, ByVal R As Short)

End Class
