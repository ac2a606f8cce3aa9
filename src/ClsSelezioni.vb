' Adds tick-box row selection to a DataGridView: each row's cell in column nCol holds an icon and
' a Tag ("1" ticked; "", "0" or "2" unticked; "-1" and "2" left out of bulk changes). A small
' panel above the grid holds a summary icon (lbSel), a menu and optional command labels. Dragging
' the mouse down the tick column clips the cursor to that column, and on release VedeSel toggles
' the rows and sets the summary icon to 12, 13 or 14. Repainting that icon enables or disables the
' command labels. DgvSel must be set before Pannello and CreaColonnaSel, and Pannello before
' Elimina and Varie, since each uses the controls the earlier one sets up.
Imports System.Windows.Forms

Public Class ClsSelezioni

    Dim DgV As DataGridView
    Dim GrigliaIn As DataGridView
    Dim FormEdit As Form, Cancella As Boolean
    ''' <summary>
    ''' iDown holds the row where a press in the tick column started, or -1 when no range is being
    ''' dragged. MouseMove and MouseUp do nothing while it is -1. iFocus picks the column made
    ''' current after a range selection. iSel1..iSel2 is the column range that CellPainting
    ''' highlights on ticked rows.
    ''' </summary>
    Dim iDown As Int16 = -1, nCol As Int16, iFocus As Int16, iSel1 As Int16, iSel2 As Int16, NomeForm As String
    Dim lbMenu As New Label, lbHelp As New Label, lbEsegue1 As New Label, lbEsegue2 As New Label, pnlCls As New Panel
    ''' <summary>
    ''' When VarieAttiva is True, lbSel_Paint enables and disables lbSecondoComando with the
    ''' selection. When it is False, the label keeps the state Varie gave it.
    ''' </summary>
    Dim btnSalva As Button, btnAnnulla As Button, Delegato As [Delegate], VarieAttiva As Boolean
    Dim Contenitore As Form, CursorLeft As Int16, CursorTop As Int16
    ''' <summary>
    ''' Invoked with (grid, row index) just before each ticked row is deleted, and once more with
    ''' (grid, -1) after all deletions.
    ''' </summary>
    Friend GestioneFocus As [Delegate]
    ''' <summary>
    ''' Receives only "elimina" after a delete, but (grid, "varie") from the second command.
    ''' </summary>
    Friend OpzioniSelezione As [Delegate]
    Friend lbSel As New Label, lbElimina As New Label, lbSecondoComando As New Label

    ''' <summary>
    ''' Default indexed property: setting it with (L, T) stores the form that LimitiCursoreV later
    ''' receives, together with the two coordinates.
    ''' </summary>
    Default WriteOnly Property FormPrincipale([L], [T]) As Form
        Set(value As Form)
            Contenitore = value
            CursorLeft = L
            CursorTop = T
        End Set
    End Property

    ''' <summary>
    ''' Places the delete command to the right of lbHelp, so Pannello must have run first. The label
    ''' starts disabled; lbSel_Paint enables it once the summary icon is not 12.
    ''' </summary>
    WriteOnly Property Elimina As String
        Set(ByVal value As String)
            pnlCls.Controls.Add(lbElimina)
            With lbElimina
                .ForeColor = Color.Blue
                .Font = New Font(lbElimina.Font, FontStyle.Bold Or FontStyle.Underline)
                .Enabled = False
                .AutoSize = True
                .Location = New Point(lbHelp.Left + lbHelp.Width + 2, lbSel.Top + 2)
                .Text = value
                AddHandler lbElimina.Click, AddressOf lbElimina_Click
            End With
        End Set
    End Property

    ''' <summary>
    ''' T moves the label down from the panel's top row. With Flag True it is drawn bold and
    ''' underlined, starts disabled, and then follows the selection like the delete label. With Flag
    ''' False it stays enabled and lbSel_Paint leaves it alone.
    ''' </summary>
    WriteOnly Property Varie(Optional ByVal T As Int16 = 0, Optional ByVal Flag As Boolean = True) As String
        Set(ByVal value As String)
            pnlCls.Controls.Add(lbSecondoComando)
            With lbSecondoComando
                If Flag Then
                    .ForeColor = Color.Blue
                    .Font = New Font(lbSecondoComando.Font, FontStyle.Bold Or FontStyle.Underline)
                End If
                .Enabled = Not Flag
                .AutoSize = True
                .Visible = True
                .Location = New Point(lbHelp.Left + lbHelp.Width + 2, lbSel.Top + T + 2)
                .Text = value
                AddHandler lbSecondoComando.Click, AddressOf lbVarie_Click
            End With
            VarieAttiva = Flag
        End Set
    End Property

    ''' <summary>
    ''' The stored delegate is invoked as (grid, action), where action is one of "down", "up",
    ''' "elimina", "varie" or "clicSel".
    ''' </summary>
    WriteOnly Property AssegnaDelegato As [Delegate]
        Set(ByVal value As [Delegate])
            Delegato = value
        End Set
    End Property

    ' Griglia (G) e form (F) che ricevono i righi scelti per una quantità di riferimento; Nothing non ne assegna.
    WriteOnly Property CaricaRefQta(ByVal G As DataGridView, ByVal F As Form) As Object
        Set(ByVal value As Object)
            ' The assigned value is ignored; only G and F are kept. The drag-and-drop handlers on
            ' the receiving grid are attached only by DgvSel, not here.
            GrigliaIn = G
            FormEdit = F
        End Set
    End Property

    WriteOnly Property SiModifiche As Button
        Set(ByVal value As Button)
            btnSalva = value
        End Set
    End Property

    WriteOnly Property NoModifiche As Button
        Set(ByVal value As Button)
            btnAnnulla = value
        End Set
    End Property

    WriteOnly Property IndexOld As Int16
        Set(value As Int16)
            ' Lets a caller preset the range's start row before calling VedeSel directly.
            iDown = value
        End Set
    End Property

    WriteOnly Property DgvSel(Optional ByVal C As Int16 = 0, Optional ByVal I As Int16 = -1, Optional ByVal J1 As Int16 = -1, Optional ByVal J2 As Int16 = -1, Optional ByVal G As Control = Nothing, Optional ByVal F As Form = Nothing, Optional ByVal Canc As Boolean = False) As DataGridView
        Set(ByVal Griglia As DataGridView)
            DgV = Griglia
            nCol = C
            ' FindForm returns Nothing for a grid that is not yet on a form, so the grid must
            ' already be parented when this is set.
            NomeForm = DgV.FindForm.Name
            iFocus = I
            iSel1 = J1
            iSel2 = J2
            GrigliaIn = G
            FormEdit = F
            Cancella = Canc
            ' Each assignment attaches the handlers again.
            AddHandler DgV.MouseDown, AddressOf DgV_MouseDown
            AddHandler DgV.MouseMove, AddressOf DgV_MouseMove
            AddHandler DgV.MouseUp, AddressOf DgV_MouseUp
            ' The custom highlight painting is hooked only when a highlight column range is given.
            If iSel1 > -1 Then AddHandler DgV.CellPainting, AddressOf DgV_CellPainting
            'Multiselect
            If G IsNot Nothing Then
                ' These handlers make G the drop target for ticked rows dragged out of DgV.
                AddHandler GrigliaIn.MouseDown, AddressOf GrigliaIn_MouseDown
                AddHandler GrigliaIn.DragDrop, AddressOf GrigliaIn_DragDrop
                AddHandler GrigliaIn.DragOver, AddressOf GrigliaIn_DragOver
                AddHandler GrigliaIn.DragEnter, AddressOf GrigliaIn_DragEnter
            End If
        End Set
    End Property


    WriteOnly Property Pannello(Optional ByVal T As Int16 = 32767, Optional ByVal H As Int16 = 20) As Panel
        Set(ByVal pnl As Panel)
            ' The panel is added to the grid's own parent. Its labels sit left to right: lbSel at
            ' X 0, lbMenu at 0+18+2 = 20, and lbHelp at 20+17+2 = 39.
            pnlCls = pnl
            DgV.Parent.Controls.Add(pnlCls)
            pnlCls.Controls.AddRange(New Control() {lbSel, lbMenu, lbHelp})
            With lbSel
                .Size = New Point(18, 18)
                .Location = New Point(0, 0)
                .ImageList = FormAvvio.ImageList1
                .Visible = True
                .ImageIndex = 12
                AddHandler lbSel.Click, AddressOf lbSel_Click
                AddHandler lbSel.Paint, AddressOf lbSel_Paint
            End With
            With lbMenu
                .Size = New Point(17, 16)
                .Location = New Point(lbSel.Left + lbSel.Width + 2, lbSel.Top + 2)
                .Visible = True
                .ImageList = FormAvvio.ImageList1
                .ImageIndex = 16
                AddHandler lbMenu.Click, AddressOf lbMenu_Click
            End With
            With lbHelp
                .Size = New Point(17, 16)
                .Location = New Point(lbMenu.Left + lbMenu.Width + 2, lbSel.Top + 1)
                .Visible = True
                .ImageList = FormAvvio.ImageList1
                .ImageIndex = 9
                AddHandler lbHelp.Click, AddressOf lbHelp_Click
            End With
            ' Width 0 with AutoSize lets the panel grow to fit whatever labels are added later.
            pnlCls.Size = New Point(0, H)
            pnlCls.AutoSize = True
            ' 32767 means "not given": the panel then sits directly above the grid. For example, a
            ' grid Top of 100 with H = 20 puts the panel at Y 80.
            If T = 32767 Then T = DgV.Top - H
            pnlCls.Location = New Point(DgV.Left, T)
        End Set
    End Property

    Sub CreaColonnaSel()
        Dim ImgColSel As New DataGridViewImageColumn
        ImgColSel.Image = FormAvvio.ImageList1.Images(12)
        ' Inserts a new image column at nCol with a fixed width of 15.
        DgV.Columns.Insert(nCol, ImgColSel)
        DgV.Columns(nCol).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DgV.Columns(nCol).Width = 15
    End Sub

    Sub CreaColonnaSel(Optional ByVal W As Int16 = 0)
        Dim ImgColSel As New DataGridViewImageColumn
        ' With W > 0 no column is inserted; the existing first column is taken as the image
        ' column, so it must be a DataGridViewImageColumn. Only the width W is applied, and it
        ' goes to column nCol.
        If W > 0 Then ImgColSel = DgV.Columns(0)
        ImgColSel.Image = FormAvvio.ImageList1.Images(12)
        If W = 0 Then DgV.Columns.Insert(nCol, ImgColSel)
        If W = 0 Then W = 15
        DgV.Columns(nCol).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DgV.Columns(nCol).Width = W
    End Sub

    ''' <summary>
    ''' A press outside the tick column makes that cell current and then either starts a drag to the
    ''' receiving grid or reports "down". A press inside the tick column begins a range selection.
    ''' </summary>
    Private Sub DgV_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim C As Int16 = DgV.HitTest(e.X, e.Y).ColumnIndex
        Dim iRow As Int16 = DgV.HitTest(e.X, e.Y).RowIndex
        iDown = -1
        ' A press on a header or outside the cells leaves iDown at -1, which cancels any range
        ' handling in MouseMove and MouseUp.
        If C = -1 Or iRow = -1 Then Exit Sub
        If C <> nCol Then
            DgV.CurrentCell = DgV.Item(C, iRow)
            If GrigliaIn IsNot Nothing Then
                DgV.AllowDrop = False
                GrigliaIn.AllowDrop = True
                ' The drag starts only from a row whose first-column Tag is "1". The payload is
                ' empty because the drop copies the rows straight from DgV.
                If DgV.Item(0, iRow).Tag = "1" Then
                    DgV.DoDragDrop("", DragDropEffects.All)
                End If
            Else
                If Delegato IsNot Nothing Then Delegato.DynamicInvoke(DgV, "down")
            End If
        Else
            'Forza multisel
            DgV.MultiSelect = True
            Dim HeadH As Int16 = 0
            If DgV.ColumnHeadersVisible = True Then HeadH = DgV.ColumnHeadersHeight
            ' HeadH becomes the top offset, so the clip starts below the column headers. W = 0
            ' makes the clip a zero-width strip through the middle of the tick cells, which pins
            ' the pointer to that column.
            LimitiCursoreV(Contenitore, DgV, nCol, HeadH, 2, -2, 0)
            iDown = iRow
        End If
    End Sub

    ''' <summary>
    ''' e.X and e.Y are screen coordinates, hence PointToClient. Making the hovered row current in
    ''' column 1 gives the insert position that DragDrop reads. Full-row highlighting shows that
    ''' target while the edit form is hidden.
    ''' </summary>
    Private Sub GrigliaIn_DragOver(ByVal sender As Object, ByVal e As DragEventArgs)
        If FormEdit IsNot Nothing Then FormEdit.Visible = False
        GrigliaIn.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        GrigliaIn.DefaultCellStyle.SelectionBackColor = SystemColors.Highlight
        GrigliaIn.DefaultCellStyle.SelectionForeColor = SystemColors.HighlightText
        Dim pointCoord As Point = GrigliaIn.PointToClient(New Point(e.X, e.Y))
        Dim iVedo = GrigliaIn.HitTest(pointCoord.X, pointCoord.Y).RowIndex
        If iVedo = -1 Then Exit Sub
        ScorreGriglia(GrigliaIn, 1, iVedo)
        GrigliaIn.CurrentCell = GrigliaIn.Item(1, CInt(iVedo))
    End Sub

    Private Sub GrigliaIn_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs)
        ' Without an effect set here the grid would refuse the drop and DragDrop would never run.
        e.Effect = DragDropEffects.All
    End Sub

    ''' <summary>
    ''' Rows are walked bottom-up and each ticked one is inserted at the same index, so their order
    ''' is kept. For example, with rows 2 and 5 ticked, 5 is inserted first and 2 then lands above
    ''' it. Walking bottom-up also keeps indices valid when Cancella removes source rows. Values are
    ''' copied by column index, so GrigliaIn needs at least DgV.ColumnCount columns.
    ''' </summary>
    Private Sub GrigliaIn_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs)
        Dim riga As Int16 = 0
        ' With no current cell the rows go in at the top.
        If GrigliaIn.CurrentCell IsNot Nothing Then riga = GrigliaIn.CurrentCell.RowIndex
        For ir As Int16 = DgV.RowCount - 1 To 0 Step -1
            If DgV.Item(0, ir).Tag <> "1" Then Continue For
            GrigliaIn.Rows.Insert(riga)
            For ic As Int16 = 0 To DgV.ColumnCount - 1
                GrigliaIn.Item(ic, riga).Value = DgV.Item(ic, ir).Value
                DgV.Item(0, ir).Tag = ""
                DgV.Item(0, ir).Value = FormAvvio.ImageList1.Images(18)
                GrigliaIn.Item(0, riga).Value = FormAvvio.ImageList1.Images(17)
            Next
            If Cancella Then DgV.Rows.RemoveAt(ir)
        Next
        lbSel.ImageIndex = 12
    End Sub

    Private Sub GrigliaIn_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        ' Undoes what DragOver set: it shows the edit form again and returns to cell selection
        ' with plain colors.
        If FormEdit IsNot Nothing AndAlso FormEdit.Visible = False Then
            FormEdit.Visible = True
            GrigliaIn.SelectionMode = DataGridViewSelectionMode.CellSelect
            GrigliaIn.DefaultCellStyle.SelectionBackColor = Color.White
            GrigliaIn.DefaultCellStyle.SelectionForeColor = Color.Black
        End If
    End Sub

    Private Sub DgV_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim C As Int16 = DgV.HitTest(e.X, e.Y).ColumnIndex
        Dim iRow As Int16 = DgV.HitTest(e.X, e.Y).RowIndex
        If iRow = -1 Or C <> nCol Or iDown = -1 Then Exit Sub
        ' While a range drag is in progress, reaching the first or last displayed row scrolls the
        ' grid by one visible row.
        If iDown <> iRow Then ScorreGriglia(DgV, nCol, iRow)
    End Sub

    Private Sub DgV_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim iUp As Int16 = DgV.HitTest(e.X, e.Y).RowIndex
        If iDown = -1 Then Exit Sub
        ' Releases the cursor clip that MouseDown set.
        Cursor.Clip = Nothing
        ' A release below the last row hits no row (-1) and is treated as the last row. For
        ' example, with 8 rows, iUp becomes 7.
        If iUp = -1 Then iUp = DgV.RowCount - 1
        If e.Y >= (DgV.Height - DgV.Rows(DgV.RowCount - 1).Height) And iUp = -1 Then iUp = DgV.RowCount - 1
        VedeSel(iUp)
        iDown = -1
        ' An iFocus of -1 leaves the current cell alone. A value of 0 or more starts the search at
        ' that column. Any other negative value starts at the first column after the tick column.
        ' If no visible column is found, the start column is used as is.
        If iFocus <> -1 Then
            Dim J As Int16 = nCol + 1
            If iFocus >= 0 Then J = iFocus
            For j1 As Int16 = J To DgV.ColumnCount - 1
                If DgV.Columns(j1).Visible = True Then J = j1 : Exit For
            Next
            ' Hidden rows cannot become current, so the nearest visible row at or above the
            ' release row is used instead.
            For iu2 As Int16 = iUp To 0 Step -1
                If DgV.Rows(iu2).Visible Then iUp = iu2 : Exit For
            Next
            DgV.CurrentCell = DgV(J, iUp)
        End If
        DgV.MultiSelect = False
        If Delegato IsNot Nothing Then Delegato.DynamicInvoke(DgV, "up")
    End Sub

    ''' <summary>
    ''' Swaps the ends so the range runs downward, then flips each row in it. Rows tagged "2" are
    ''' skipped. Deselezione and Selezione become -1 when the range produced unticked and ticked
    ''' rows respectively.
    ''' </summary>
    Public Sub VedeSel(ByVal iUp As Int16)
        Dim iDwn As Int16 = iDown
        Dim Deselezione As Int16 = 0
        Dim Selezione As Int16 = 0
        Dim UnaIcona As Int16 = 13       'Selezione misto
        If iUp < iDown Then
            iDwn = iUp
            iUp = iDown
        End If
        iDown = iDwn
        If iDwn = -1 Then Stop : Exit Sub
        For iu As Int16 = iDown To iUp
            Select Case DgV.Item(nCol, iu).Tag
                Case "2" 'Lascia invariata ma per ora nessuna delle due icone è accesa
                    Continue For
                Case "1"
                    DgV.Item(nCol, iu).Tag = "" : DgV.Item(nCol, iu).Value = FormAvvio.ImageList1.Images(12)
                    Deselezione = -1
                Case Else
                    DgV.Item(nCol, iu).Tag = "1" : DgV.Item(nCol, iu).Value = FormAvvio.ImageList1.Images(14)
                    Selezione = -1
            End Select
        Next
        ' If the range produced both states, the icon stays 13 (mixed). Otherwise the rows outside
        ' the range decide. For example, in 10 unticked rows, ticking 2..4 makes the outside rows
        ' count as unticked, so the result is mixed.
        If (Deselezione And Selezione) = 0 Then
            For i2 As Int16 = 0 To DgV.RowCount - 1
                If i2 = iDown Then
                    ' Jumps over the range just toggled, since its rows were already counted in
                    ' the first loop.
                    i2 = iUp + 1
                    If i2 > DgV.RowCount - 1 Then Exit For
                End If
                ' Rows tagged "-1" do not count toward the summary, and "2" counts as unticked.
                If DgV.Item(nCol, i2).Tag = "-1" Then Continue For
                If DgV.Item(nCol, i2).Tag = "" Or DgV.Item(nCol, i2).Tag = "0" Or DgV.Item(nCol, i2).Tag = "2" Then
                    Deselezione = -1
                Else
                    Selezione = -1
                End If
                If Deselezione = -1 And Selezione = -1 Then Exit For : 'Misto
            Next
            ' With no unticked row the icon becomes 14, even when no row counted at all.
            If Deselezione = 0 Then UnaIcona = 14 : 'tutto selez
            If Deselezione = -1 And Selezione = 0 Then UnaIcona = 12 : ' tutto desel
        End If
        lbSel.ImageIndex = UnaIcona
    End Sub

    Private Sub lbElimina_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Walks bottom-up so removing a row does not shift the rows still to be checked.
        For i0 As Int16 = DgV.RowCount - 1 To 0 Step -1
            If DgV.Item(nCol, i0).Tag = "1" Then
                If GestioneFocus Is Nothing = False Then GestioneFocus.DynamicInvoke(DgV, i0)
                DgV.Rows.RemoveAt(i0)
            End If
        Next
        lbSel.ImageIndex = 12
        ' An empty grid hides the edit form.
        If DgV.RowCount = 0 And FormEdit IsNot Nothing Then FormEdit.Visible = False
        If Delegato IsNot Nothing Then Delegato.DynamicInvoke(DgV, "elimina")
        If OpzioniSelezione IsNot Nothing Then OpzioniSelezione.DynamicInvoke("elimina")
        If GestioneFocus IsNot Nothing Then GestioneFocus.DynamicInvoke(DgV, CShort(-1))
    End Sub

    Private Sub lbVarie_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' With a receiving grid, the command ("COPIA i Righi Selezionati") copies the ticked rows
        ' as a drop on that grid does.
        If GrigliaIn IsNot Nothing Then GrigliaIn_DragDrop(GrigliaIn, Nothing)
        If Delegato IsNot Nothing Then Delegato.DynamicInvoke(DgV, "varie")
        If OpzioniSelezione IsNot Nothing Then OpzioniSelezione.DynamicInvoke(DgV, "varie")
    End Sub

    ''' <summary>
    ''' Runs whenever lbSel repaints, which includes each change of its ImageIndex. T is -1 (True)
    ''' for icons 13 and 14 and 0 (False) for 12, so the commands are enabled only while something
    ''' is ticked.
    ''' </summary>
    Private Sub lbSel_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        Dim T As Int16 = 0
        If lbSel.ImageIndex <> 12 Then T = -1
        If lbElimina IsNot Nothing Then
            lbElimina.Enabled = T
            If T Then lbElimina.Cursor = Cursors.Hand Else lbElimina.Cursor = Cursors.Default
        End If
        If lbSecondoComando IsNot Nothing Then
            If VarieAttiva Then
                lbSecondoComando.Enabled = T
                If T Then lbSecondoComando.Cursor = Cursors.Hand Else lbSecondoComando.Cursor = Cursors.Default
            End If
        End If
        If Me.lbEsegue1 IsNot Nothing Then
            lbEsegue1.Enabled = T
            If T Then lbEsegue1.Cursor = Cursors.Hand Else lbEsegue1.Cursor = Cursors.Default
        End If
        If Me.lbEsegue2 IsNot Nothing Then
            lbEsegue2.Enabled = T
            If T Then lbEsegue2.Cursor = Cursors.Hand Else lbEsegue2.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub lbSel_Click(ByVal sender As Object, ByVal e As EventArgs)
        If DgV.CurrentCell Is Nothing Then Exit Sub
        Dim TagI As String = ""
        Dim o1 As Int16 = DgV.CurrentCell.RowIndex
        ' From 12 (none ticked) every row is ticked. From 13 or 14 every row is set to "0". Any
        ' other index leaves TagI empty.
        Select Case lbSel.ImageIndex
            Case 12 : lbSel.ImageIndex = 14 : TagI = "1"
            Case 13, 14 : lbSel.ImageIndex = 12 : TagI = "0"
        End Select
        For iu As Int16 = 0 To DgV.RowCount - 1
            If DgV.Item(nCol, iu).Tag = "-1" Or DgV.Item(nCol, iu).Tag = "2" Then Continue For
            ' Each row takes the icon lbSel has just switched to.
            DgV.Item(nCol, iu).Value = lbSel.Image
            DgV.Item(nCol, iu).Tag = TagI
            ' When a highlight range exists, the current cell is moved through each row's
            ' highlighted column. It is then returned to the row that was current before.
            If iSel1 >= 0 Then DgV.CurrentCell = DgV.Item(iSel1, iu)
        Next
        If iSel1 >= 0 Then DgV.CurrentCell = DgV.Item(iSel1, o1)
        If Delegato IsNot Nothing Then Delegato.DynamicInvoke(DgV, "clicSel")
    End Sub

    Private Sub lbMenu_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim menu As New System.Windows.Forms.ContextMenu
        Dim str As String = ""
        Dim Menu1() As String = {"Seleziona Tutto", "DeSeleziona Tutto", "Inverte Selezione"}
        For I As Int16 = 0 To Menu1.Length - 1
            ' All three items share one handler, which tells them apart by the first letter of
            ' their text.
            menu.MenuItems.Add(Menu1(I), AddressOf MenùSelezione)
        Next
        menu.MenuItems.Item(2).Enabled = (lbSel.ImageIndex <> 11)
        ' The previous menu is disposed, so each click builds a fresh menu without keeping the old
        ' ones.
        If lbMenu.ContextMenu IsNot Nothing Then lbMenu.ContextMenu.Dispose()
        lbMenu.ContextMenu = menu
        lbMenu.ContextMenu.Show(lbMenu, New Point(0, lbMenu.Height))
    End Sub

    Private Sub lbHelp_Click(ByVal sender As Object, ByVal e As EventArgs)
        MsgBox("AAAAAAAAAAA")
    End Sub

    ''' <summary>
    ''' "S…" ticks every row (icon 14), "D…" unticks every row (icon 12), and any other text inverts
    ''' each row. Rows tagged "-1" or "2" are left alone. SelezU and Selez count the rows left
    ''' unticked and ticked, and these counts set the final icon.
    ''' </summary>
    Sub MenùSelezione(ByVal sender As Object, ByVal e As EventArgs)
        Dim MenuItemClicked As MenuItem = sender
        Dim TutteDeselez As Int16 = 0
        Dim i As Int16 = -1, SelezU As Int16, Selez As Int16
        If MenuItemClicked.Text.StartsWith("S") Then TutteDeselez = 14
        If MenuItemClicked.Text.StartsWith("D") Then TutteDeselez = 12
        For I1 As Int16 = 0 To DgV.RowCount - 1
            If DgV.Item(nCol, I1).Tag = "-1" Or DgV.Item(nCol, I1).Tag = "2" Then Continue For
            If TutteDeselez = 0 Then
                If DgV.Item(nCol, I1).Tag = "1" Then
                    DgV.Item(nCol, I1).Tag = ""
                    DgV.Item(nCol, I1).Value = FormAvvio.ImageList1.Images(12)
                    SelezU += 1
                Else
                    If DgV.Item(nCol, I1).Tag <> "1" Then
                        DgV.Item(nCol, I1).Tag = "1"
                        DgV.Item(nCol, I1).Value = FormAvvio.ImageList1.Images(14)
                        ' i remembers the last row ticked by the inversion; the end of the method
                        ' makes that cell current.
                        Selez += 1 : i = I1
                    End If
                End If
            Else
                DgV.Item(nCol, I1).Value = FormAvvio.ImageList1.Images(TutteDeselez)
                lbSel.ImageIndex = TutteDeselez
                ' An inversion over "1", "", "" leaves SelezU = 1 and Selez = 2, which gives the
                ' mixed icon 13 below.
                If TutteDeselez = 12 Then DgV.Item(nCol, I1).Tag = "" : SelezU += 1 Else DgV.Item(nCol, I1).Tag = "1" : Selez += 1
            End If
            If iSel1 > -1 Then
                DgV.CurrentCell = DgV.Item(nCol, I1)
                If i = -1 Then i = I1
            End If
        Next
        'Misto
        If SelezU > 0 And Selez > 0 Then lbSel.ImageIndex = 13
        If SelezU = 0 And Selez > 0 Then lbSel.ImageIndex = 14
        If Selez = 0 And SelezU > 0 Then lbSel.ImageIndex = 12
        If iSel1 > -1 Then
            If i > -1 Then
                DgV.CurrentCell = DgV.Item(nCol, i)
                ' The final current cell is left selected only after clearing everything.
                DgV.CurrentCell.Selected = (TutteDeselez = 12)
            End If
        End If
        If Delegato IsNot Nothing Then Delegato.DynamicInvoke(DgV, "up")
    End Sub

    ''' <summary>
    ''' Turns the tick column's visible rows into a screen rectangle and clips the cursor to it.
    ''' Here Y carries the horizontal coordinate and X the vertical one. On return, limCur1 and
    ''' limCur2 hold the clip's top and bottom in screen coordinates.
    ''' </summary>
    Public Shared Sub LimitiCursoreV(ByVal fPadre As Form, ByVal G As DataGridView, ByVal C As Int16, ByRef limCur1 As Int16, ByRef limCur2 As Int16, Optional ByVal YprimaRow As Int16 = 0, Optional ByVal W As Int16 = -1)
        Dim Y As Int16 = 0, X As Int16 = 0, IT As Int16 = limCur1, IB As Int16 = limCur2
        If W = -1 Then W = My.Computer.Screen.WorkingArea.Width
        Dim ct As Control
        ct = G.Parent
        Y = ct.Left
        X = ct.Top + YprimaRow
        ' Adds up the offsets of each container. At the top-level window, half the width
        ' difference is added for the side border and the full height difference for the title bar
        ' and border.
        Do
            If ct.Parent Is Nothing Then
                Y += (ct.Width - ct.ClientSize.Width) / 2
                X += ((ct.Height - ct.ClientSize.Height))
                Exit Do
            Else
                ct = ct.Parent
                Y += ct.Left
                X += ct.Top
            End If
        Loop
        ' Leading rows tagged "-1" push the top of the clip down by their heights.
        For j1 As Int16 = 0 To G.RowCount - 1
            If G.Item(C, j1).Tag <> "-1" Then
                Exit For
            Else
                IT = (IT + G.Rows(j1).Height)
            End If
        Next
        ' Example: a form at Top 100 with a height of 500 and a client height of 470, YprimaRow
        ' -2, a grid Top of 10 and a header of 20 gives 100 - 2 + 30 + 10 + 20 = 158.
        limCur1 = (X + G.Top + IT)
        Y = Y + G.Left - 3
        Dim ii As Int16
        ii = G.RowCount - 1
        limCur2 = G.GetCellDisplayRectangle(C, ii, True).Y
        ' GetCellDisplayRectangle returns an empty rectangle for a row that is not on screen. That
        ' case, or a last row tagged "-1", makes the search step upward to the lowest displayed
        ' row that counts.
        If G.Item(C, G.RowCount - 1).Tag = "-1" Then limCur2 = 0
        If limCur2 = 0 Then
            For ii = G.RowCount - 2 To 0 Step -1
                limCur2 = G.GetCellDisplayRectangle(C, ii, True).Y
                If G.Item(C, ii).Tag = "-1" Then limCur2 = 0
                If limCur2 > 0 Then Exit For
            Next
        End If
        limCur2 = (X + G.Top + limCur2) + G.GetCellDisplayRectangle(C, ii, True).Height + IB
        ' The default W (the full screen width) starts the clip at screen X 0. Any other W starts
        ' it at the middle of the tick cell.
        If W = My.Computer.Screen.WorkingArea.Width Then
            Y = 0
        Else
            Y = ((Y + G.GetCellDisplayRectangle(C, ii, True).X)) + G.GetCellDisplayRectangle(C, ii, True).Width / 2
        End If
        Dim c1, c2 As New System.Drawing.Point
        c1 = New Point(Y, limCur1)
        c2 = New Point(W, (limCur2 - limCur1))
        Cursor.Clip = New Rectangle(c1, c2)
    End Sub

    ''' <summary>
    ''' Scrolls by one visible row when R is the first or the last fully displayed row, and does
    ''' nothing otherwise. Example: with rows 5..14 displayed and R = 14, the next visible row after
    ''' 5 becomes the first displayed row.
    ''' </summary>
    Public Shared Sub ScorreGriglia(ByVal G As DataGridView, ByVal C As Int16, ByVal R As Int16)
        Dim R1 As Int16 = 0
        Dim RigaVis As DataGridViewCell = G.FirstDisplayedCell
        Dim ContaVis As Int16 = G.DisplayedRowCount(False)
        'Se più in alto vuol dire iFirstRowVis esce dal display (riga scorre verso l'alto)
        If R = RigaVis.RowIndex Then
            ' Already at the top, so there is nothing above to bring into view.
            If RigaVis.RowIndex = 0 Then Exit Sub
            R1 = -1
        End If
        'Se più in basso vuol dire riga scende nel display (riga scorre verso il basso)
        If R = RigaVis.RowIndex + (ContaVis - 1) Then R1 = 1
        If R1 = 0 Then Exit Sub       'Non ci siamo
        Dim w As Int16 = RigaVis.RowIndex
        Do
            w = w + R1 'UorD = -1 or 1
            ' Reaching either end without finding a visible row leaves the scroll position
            ' unchanged.
            If w < 0 Or w >= G.RowCount Then Exit Sub
            If G.Rows(w).Visible = True Then Exit Do   'trovata riga visibile
        Loop
        G.FirstDisplayedCell = G.Item(C, w) 'Scorre la riga
    End Sub

    Private Sub DgV_CellPainting(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs)
        If iSel1 = -1 Or e.RowIndex < 0 Then Exit Sub
        ' With no end column given, only column iSel1 is highlighted.
        If iSel2 = -1 Then iSel2 = iSel1
        If e.ColumnIndex < iSel1 Or e.ColumnIndex > iSel2 Then Exit Sub
        ' Unticked rows get the grid's default background back, which clears any cyan set while
        ' they were ticked.
        If DgV.Item(nCol, e.RowIndex).Tag <> "1" Then
            DgV.Item(e.ColumnIndex, e.RowIndex).Style.BackColor = DgV.DefaultCellStyle.BackColor
        Else
            Dim pr As New Rectangle(e.CellBounds.X + 4, e.CellBounds.Y, e.CellBounds.Width + Short.MaxValue, e.CellBounds.Height)
            Dim ColoreSfondo As New SolidBrush(e.CellStyle.BackColor)
            Dim ColoreSfondoSel As New SolidBrush(Color.Cyan)
            Dim Penna As New Pen(ColoreSfondoSel)
            Try
                ' The fill uses the back color the style had when this paint began. The cyan set
                ' below applies to later paints of the cell.
                e.Graphics.FillRectangle(ColoreSfondo, e.CellBounds)
                If e.Value IsNot Nothing Then
                    Dim sf As New StringFormat()
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Center
                    ' The text is drawn in black, 4 pixels in from the left edge and centered
                    ' vertically.
                    e.Graphics.DrawString(e.Value, e.CellStyle.Font, Brushes.Black, CType(pr, RectangleF), sf)
                    sf.Dispose()
                    DgV.Item(e.ColumnIndex, e.RowIndex).Style.BackColor = Color.Cyan
                End If
                ' Marking the event handled stops the grid from painting the cell over this
                ' drawing.
                e.Handled = True
            Finally
                Penna.Dispose()
                ColoreSfondoSel.Dispose()
                ColoreSfondo.Dispose()
            End Try
        End If
    End Sub

End Class
