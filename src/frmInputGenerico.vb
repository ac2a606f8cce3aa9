''' <summary>
''' Collects values for a list of labelled fields in a grid, edits them through a FormEdit overlay,
''' and shows in a second grid which characters each field accepts. Callers set StringaFormato
''' (format strings, labels, initial values, layout), GrigliaChiamante (target control and callback)
''' and optionally ControlloChiamante before the form loads, because Load builds the rows from them.
''' GestioneCelle is handed to FEdit as its cell callback and is also called directly here. For a
''' real cell it loads the row's format string from hidden column 0 into the editor and refreshes
''' the help grid. lbSalva's Enabled state marks that something changed, and OK then passes FGrid1
''' and the caller's control to the callback.
''' </summary>
Public Class frmInputGenerico

    Private FEdit As FormEdit = New FormEdit, FMenu As New formMenu
    Private NomeRighi(), txtOggetto(), ParamEdit() As String
    Private nRighi As Short
    ''' <summary>
    ''' DgV is handed back untouched to the callback. pForm, when not empty, fixes the form size
    ''' instead of auto-sizing. lbSalva is created in code, and its Enabled flag is used only as the
    ''' "changed" marker shared with FEdit.
    ''' </summary>
    Private DgV As Control, pForm As Point = Nothing, ControlC As Label, lbSalva As Button = New Button
    ''' <summary>
    ''' FtEdit, Tcol1 and Tcol2 are parallel per-row arrays: format string, label and initial value.
    ''' Wc is the label column width, and Al is the label alignment used when drawing column 1.
    ''' </summary>
    Private FtEdit() As String = {}, Tcol1() As String = {}, Tcol2() As String = {}, Wc As Short, Al As ContentAlignment = ContentAlignment.MiddleRight
    ''' <summary>
    ''' Invoked by OK and btnAdHoc with two arguments: the grid (or Nothing) and DgV.
    ''' </summary>
    Private GestioneInputGenerico As [Delegate]
    ''' <summary>
    ''' Optional outside handler. It is invoked with C = -2 and the current row when a non-date cell
    ''' or a column-3 button needs special input.
    ''' </summary>
    Friend DGestioneCelle As [Delegate]

    Public Delegate Sub D_GestioneCelle(ByVal C As Short, ByVal R As Short)

    Public Sub New()

        ' Chiamata richiesta da Progettazione.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent()
        FGrid1.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        ' Rows grow to fit wrapped multi-line values. This matters because ImpostaGriglia turns
        ' "¶" into line breaks.
        FGrid1.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells

        FEdit.CreaFormEdit(FGrid1, False, False, False)
        FEdit.GestioneCelle = New D_GestioneCelle(AddressOf GestioneCelle)
        lbSalva.Enabled = False
        ' FEdit receives the same button, so its edits can enable it and this form can read the
        ' result.
        FEdit.btnSalva = lbSalva
    End Sub

    Private Sub frmInputGenerico_Load(ByVal ignored As Object, ByVal ignoredToo As EventArgs) Handles MyBase.Load
        ' With Annulla hidden, OK is stretched over the space Annulla would occupy.
        If Not btnAnnulla.Visible Then btnOK.Width = btnAnnulla.Left + btnAnnulla.Width - btnOK.Left
        ' visualizzazione della griglia
        Fonte(0, 9, 1, 0, 0)
        Dim S As String
        With FGrid1
            .ColumnCount = 4
            .Columns(0).Visible = False
            .Columns(3).Width = 22
            ' Must run before the layout lines below, because it sets RowCount and fills the cells
            ' from the arrays set through StringaFormato.
            ImpostaGriglia()
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .RowsDefaultCellStyle.Font = Fnt

            .ColumnHeadersVisible = False
            .RowHeadersVisible = False
            .ScrollBars = ScrollBars.Vertical
            .Columns(1).Width = Wc
            .Columns(1).DefaultCellStyle.Alignment = Al
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .ShowCellToolTips = False
            .ReadOnly = True
            .Visible = True
        End With
        With FGrid2
            .Enabled = False
            .ColumnCount = 2
            .RowCount = 0
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .Columns(1).DefaultCellStyle.Font = Fnt
            .ColumnHeadersVisible = False
            .RowHeadersVisible = False
            ' Matches the first help column to the label column so the two grids line up.
            .Columns(0).Width = FGrid1.Columns(1).Width
            .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .AllowUserToResizeColumns = False
            .AllowUserToResizeRows = False
            .Rows.Add("Caratteri consentiti")
            .Rows.Add("Caratteri non consentiti")
            .Rows.Add("Nomero Max di caratteri consentito")
            .DefaultCellStyle.BackColor = Color.LightYellow
            ' Selection colours equal the normal colours, so selecting in the read-only help grid
            ' shows no highlight.
            .DefaultCellStyle.SelectionBackColor = .DefaultCellStyle.BackColor
            .DefaultCellStyle.SelectionForeColor = .DefaultCellStyle.ForeColor
        End With
        Fonte(0, 14, 1, 0, 0)
        FGrid1.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        FGrid1.Columns(3).DefaultCellStyle.ForeColor = Color.Yellow
        FGrid1.Columns(3).DefaultCellStyle.Font = Fnt
        ' lbNotazioni.Text is read as "notes¥size". For example, "Note¥600/40" gives notes "Note",
        ' form width 600 (Val stops at "/"), label height 40 and grid top 40. Without "¥" the size
        ' part is empty and nothing is resized.
        S = lbNotazioni.Text
        If Not S.Contains("¥") Then S &= "¥"
        lbNotazioni.Visible = S.Split("¥"c)(0) <> ""
        lbNotazioni.Text = S.Split("¥"c)(0)
        S = S.Split("¥"c)(1)
        lbNotazioni.Visible = lbNotazioni.Text <> ""
        If Val(S) > 0 Then Me.Width = CInt(Val(S))
        If S.Contains("/") Then
            lbNotazioni.Height = CInt(Val(S.Split("/"c)(1)))
            lbNotazioni.Width = FGrid1.Width
            FGrid1.Top = lbNotazioni.Height
        End If
        RidimensionaForm()
        CenterToParent()
        lbAdHoc.BringToFront()
        btnAdHoc.BringToFront()
    End Sub
    Private Sub frmInputGenerico_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' The Static counter makes the body run only on the first paint, so the editor is placed
        ' on the first value cell once, after the form is shown.
        Static R As Short
        If R > 0 Then Exit Sub
        btnOK.Visible = False : btnAnnulla.Visible = False
        FEdit.CellaGrigliaAttiva(2, 0)
        btnOK.Visible = True : btnAnnulla.Visible = True
        R += 1
    End Sub
    ''' <summary>
    ''' C is a column index for a normal cell change, or a negative code: -2 asks for special input
    ''' (calendar or outside handler), and -32768 syncs the editor height with the row height. Every
    ''' negative code returns before the help labels are touched.
    ''' </summary>
    Private Sub GestioneCelle(ByVal C As Short, ByVal R As Short)
        Dim A, S As String, N As Short, L() As String = {}, d As String = ""
        If FGrid1 Is Nothing OrElse FGrid1.CurrentCell Is Nothing Then Exit Sub
        A = FGrid1(0, FGrid1.CurrentCell.RowIndex).Value
        S = ""
        If C = -2 Then
            ' Field 2 of the format contains "DATA" for date rows. The digit after "¨" selects the
            ' hint passed to the calendar: with a "dd/mm/yyyy" value, 2 gives "yyyy/mm", 4 gives
            ' "yyyy", and anything else gives empty.
            If A.Split(";"c)(2).Contains("DATA") Then
                Dim AAMMDD As String, Fc As Point
                AAMMDD = A.Split(";"c)(2).Split("¨"c)(1)
                A = FGrid1.CurrentCell.Value
                If Val(AAMMDD) = 2 Then
                    AAMMDD = A.Substring(6) & "/" & A.Substring(3, 2)
                Else
                    If Val(AAMMDD) = 4 Then AAMMDD = A.Substring(6) Else AAMMDD = ""
                End If
                S = A
                ' Places the calendar just to the right of the editor overlay, in screen
                ' coordinates.
                Fc = New Point(Left + FEdit.Left + FEdit.Width + 2, Top + FEdit.Top - 30)
                VisualizzaCalendario(Fc, S, AAMMDD, True)
                ' A returned "-" clears the date.
                If S = "-" Then S = ""
                FGrid1.CurrentCell.Value = S
                FEdit.TestoEdit() = S
                lbSalva.Enabled = True
                Exit Sub
            End If
            If DGestioneCelle IsNot Nothing Then
                R = FGrid1.CurrentCell.RowIndex
                C = -2
                DGestioneCelle.DynamicInvoke(C, R)
                ' The outside handler writes into the grid cell, so the editor text is refreshed
                ' from it afterwards.
                FEdit.TestoEdit() = FGrid1.CurrentCell.Value
                Exit Sub
            End If
            N = FGrid1.CurrentCell.RowIndex
            A = FGrid1(0, N).Value
            d = Me.Left.ToString & "/" & Me.Width.ToString
            ' With no handler, the form is widened to 1000 and pulled left so it stays inside the
            ' working area. C is still -2, so the method then exits at the C < 0 check.
            Me.Width = 1000
            If Me.Left > My.Computer.Screen.WorkingArea.Width - 1200 Then Me.Left = My.Computer.Screen.WorkingArea.Width - 1200
            Dim LbX As Short
            LbX = FGrid1.Left + FGrid1.Columns(1).Width + 80
            FEdit.txtEdit.AllowDrop = True : FGrid1.AllowDrop = False
        End If
        If C = -32768 Then ' Resize del rigo nella griglia
            ' K is the row height minus 2. C is reused to hold the old editor height, so the grid
            ' and the form grow by the same difference, leaving a 4-pixel margin below the grid.
            Dim K As Short = FGrid1.Rows(FGrid1.CurrentCell.RowIndex).Height - 2
            If FEdit.Height <> K Then
                C = FEdit.Height
                FEdit.Height = FGrid1.Rows(FGrid1.CurrentCell.RowIndex).Height - 2
                FGrid1.Height += K - C
                Me.Height -= ClientSize.Height - FGrid1.Top - FGrid1.Height - 4
                Exit Sub
            End If
        End If
        If C < 0 Then Exit Sub
        S = FGrid1(0, R).Value
        ' The ";11;" code marks a row with a ">" button. The editor receives the format with ";0;"
        ' instead, and column 3 is shown only while such a row is current.
        If S.Contains(";11;") Then
            S = S.Replace(";11;", ";0;")
            FGrid1.Columns(3).Visible = True
            FGrid1(3, R).Style.BackColor = Color.Blue
            FGrid1(3, R).Value = ">"

        Else
            FGrid1.Columns(3).Visible = False
            FGrid1(3, R).Value = ""
        End If
        FEdit.CelleDaSaltare(New Short() {2, 2, 2}) = ""
        FEdit.DefDatiCella(False) = S
        EtichetteHelp(R)
        ' Set last, after the editor has been given the row's format and the help labels are up to
        ' date.
        FGrid1.CurrentCell = FGrid1(C, R)

    End Sub
    ''' <summary>
    ''' Parameterised setter: the value is the target control, and D is the callback later invoked
    ''' by OK and btnAdHoc.
    ''' </summary>
    Public WriteOnly Property GrigliaChiamante(Optional ByVal D As [Delegate] = Nothing) As Control
        Set(ByVal value As Control)
            DgV = value
            GestioneInputGenerico = D
        End Set
    End Property
    Public WriteOnly Property ControlloChiamante() As Label
        Set(ByVal value As Label)
            ControlC = value
        End Set
    End Property
    ''' <summary>
    ''' value holds the format strings, C1 the labels and C2 the initial values. W1 is the label
    ''' width, W2 (if above 0) the form width, and P a fixed form size. A = 0 means left, 1 means
    ''' centre; any other A keeps the previous alignment, initially right.
    ''' </summary>
    Public WriteOnly Property StringaFormato(ByVal C1() As String, ByVal C2() As String, Optional ByVal W1 As Short = 165, Optional ByVal W2 As Short = 0, Optional ByVal A As Short = 2, Optional ByVal P As Point = Nothing) As String()
        Set(ByVal value As String())
            FtEdit = value
            pForm = P : Tcol1 = C1 : Tcol2 = C2
            Wc = W1
            If W2 > 0 Then Width = W2
            If A = 0 Then Al = ContentAlignment.MiddleLeft
            If A = 1 Then Al = ContentAlignment.MiddleCenter
        End Set
    End Property
    Private Sub ImpostaGriglia()
        Dim S, N As String, R, C As Short
        R = -1 : C = -1
        ' A caller label named "lbProvvisoria" replaces the supplied arrays with one "Nome del
        ' File" row that uses a fixed format and is pre-filled with the label's text.
        If ControlC IsNot Nothing AndAlso ControlC.Name = "lbProvvisoria" Then
            FtEdit = New String() {"1;0;¨20¨1¨1¨¨\/:*?<>|,"";0"}
            Tcol1 = New String() {"Nome del File"}
            Tcol2 = New String() {ControlC.Text}
        End If

        ' FtEdit and Tcol2 must have at least as many entries as Tcol1. A row with an empty label
        ' is hidden and its cells are left empty. A row with an empty format is hidden but still
        ' filled.
        FGrid1.RowCount = Tcol1.Length
        For R = 0 To Tcol1.Length - 1
            If Tcol1(R) = "" Then FGrid1.Rows(R).Visible = False : Continue For
            Dim At() As String
            At = FtEdit(R).Split(";"c)
            N = ""
            FGrid1(0, R).Value = FtEdit(R)
            If FtEdit(R) = "" Then FGrid1.Rows(R).Visible = False
            FGrid1(1, R).Value = Tcol1(R)
            S = Tcol2(R)
            ' "¶" in an initial value stands for a line break.
            If S IsNot Nothing Then S = S.Replace("¶", vbCrLf)
            FGrid1(2, R).Value = S
        Next R
    End Sub

    Private Sub FGrid1_CellMouseUp(ByVal sender As Object, _
                              ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) _
                              Handles FGrid1.CellMouseUp
        Dim C, R As Short

        C = FGrid1.CurrentCell.ColumnIndex
        R = FGrid1.CurrentCell.RowIndex
        ' Columns 0 to 2 move the editor to the clicked cell. Column 3 is the ">" button column.
        If C < 3 Then
            FEdit.CellaGrigliaAttiva(C, R)
        Else
            Dim A As String
            A = FGrid1.CurrentCell.Value
            ' The editor goes back to its previous cell. The button's value was read first, and an
            ' empty value (a row without a button) does nothing more.
            FGrid1.CurrentCell = FGrid1.Item(FEdit.OldC, FEdit.OldR)
            FEdit.Visible = True
            If A = "" Then Exit Sub
            If DGestioneCelle IsNot Nothing Then
                R = FGrid1.CurrentCell.RowIndex
                C = -2
                DGestioneCelle.DynamicInvoke(C, R)
                ' The single-line If makes both statements conditional, so lbSalva is enabled only
                ' when the handler actually changed the text.
                If FEdit.txtEdit.Text <> FGrid1.CurrentCell.Value Then FEdit.TestoEdit() = FGrid1.CurrentCell.Value : lbSalva.Enabled = True
                ' The handler may change the text length, so the editor height is re-synced with
                ' the row.
                GestioneCelle(-32768, R)
                FEdit.txtEdit.Focus()
                Exit Sub
            End If
        End If
    End Sub

    Private Sub FGrid1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FGrid1.CellDoubleClick
        ' Double-click confirms like OK, but only while the notes label is shown.
        If lbNotazioni.Visible Then btnOK_Click(btnOK, Nothing)

    End Sub

    Private Sub FGrid1_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles FGrid1.CellPainting
        ' Only the label column is owner-drawn. Header cells (row -1) keep the default painting.
        If e.ColumnIndex <> 1 Or e.RowIndex = -1 Then Return
        Dim rc As New Rectangle(e.CellBounds.X + 1, e.CellBounds.Y + 1, e.CellBounds.Width - 4, e.CellBounds.Height - 4)
        Dim cellBackground As New SolidBrush(e.CellStyle.BackColor)
        Dim foreGrColor As New SolidBrush(FGrid1.GridColor)
        Dim linePen As New Pen(foreGrColor)
        Try
            e.Graphics.FillRectangle(cellBackground, e.CellBounds)
            e.Graphics.DrawLine(linePen, e.CellBounds.Left, e.CellBounds.Bottom - 1, _
                            e.CellBounds.Right - 1, e.CellBounds.Bottom - 1)
            e.Graphics.DrawLine(linePen, e.CellBounds.Right - 1, e.CellBounds.Top, _
                            e.CellBounds.Right - 1, e.CellBounds.Bottom)
            ' rc is the cell inset by one pixel, drawn as a blue frame. The label text is laid out
            ' inside the same rectangle.
            e.Graphics.DrawRectangle(Pens.Blue, rc)

            If Not e.Value Is Nothing Then
                Using s1 As New StringFormat
                ' Default alignment is right (Far), overridden when Al is left or centre, matching
                ' StringaFormato's A argument.
                s1.Alignment = StringAlignment.Far : s1.LineAlignment = StringAlignment.Center
                If Al = ContentAlignment.MiddleLeft Then s1.Alignment = StringAlignment.Near
                If Al = ContentAlignment.MiddleCenter Then s1.Alignment = StringAlignment.Center
                Fonte(0, 8, 1, 0, 0)
                e.Graphics.DrawString(e.Value, Fnt, Brushes.Blue, rc, s1)
                End Using
            End If
            ' Stops the grid from painting the cell again over the custom drawing.
            e.Handled = True
        Finally
            linePen.Dispose()
            foreGrColor.Dispose()
            cellBackground.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Fills the three help rows (allowed, not allowed, maximum) from the row's format. Field 2 is
    ''' split on "¨", and field 4, when above 0, turns the help into a read-only notice. ReDim
    ''' Preserve pads short formats so missing fields read as empty.
    ''' </summary>
    Private Sub EtichetteHelp(ByVal R As Short)
        Dim H, Tip As String, A() As String, NumMax As Short

        H = FGrid1(0, R).Value
        Tip = H.Split(";"c)(2)
        FGrid2(0, 2).Value = "Nomero Max di caratteri" & vbCrLf & "consentito"
        FGrid2(1, 1).Value = ""
        A = H.Split(";"c) : ReDim Preserve A(4) : NumMax = Val(A(4))
        ' A field 2 that starts with a number marks numeric input: A(0) is the maximum digits,
        ' A(1) the decimals, A(2) the minimum decimals written, and A(3) "," means currency.
        If Val(Tip) <> 0 Then
            FGrid2(0, 2).Value = "Nomero Max di cifre" & vbCrLf & "consentito"
            H = If(Tip.Contains(","), "Input Moneta", "Input Numerico")
            H += vbCrLf & "Tutti i Numeri + il Punto o la Virgola per la separazione dei decimali."
            A = Tip.Split("¨"c) : ReDim Preserve A(3)
            If A(1) = "0" Then H = "Input Numero INTERO"
            FGrid2(1, 0).Value = H
            FGrid2(1, 1).Value = "Invio, Spazio"
            H = A(1) & " decimali"
            If A(1) = "0" Then H = ""
            If A(1) = "?" And A(3) = "," Then H = nDEuro.ToString & " decimali"
            ' The nested If runs only when A(2) is "?". A(2) copies the decimals, or becomes 0
            ' when there are no decimals to show.
            If A(2) = "?" Then A(2) = A(1) : If H = "" Then A(2) = 0
            If A(1) = "!" Then H = " con Interi e Decimali a cifre variabili, fino al numero max consentito."
            If (Val(H) > 0 Or A(1) = "!") And A(2) = "0" Then H += vbCrLf & "In mancanza di decimali il numero sarà scritto come INTERO"
            If A(2) <> "0" Then H = H & vbCrLf & "Ad input ultimato, il numero sarà scritto sempre con un minimo di " & A(2) & " cifre decimali"
            ' Example: with "10¨2¨0", H starts as "2 decimali" plus the INTERO note. Because
            ' Val(H) = 2, the maximum row reads "10 + 2 decimali" followed by that note.
            If H = "" Then H = A(0) Else If Val(H) > 0 Then H = A(0) & " + " & H Else H = A(0) & " " & H
            FGrid2(1, 2).Value = H
        Else
            A = Tip.Split("¨"c)
            ' A maximum of 0 means no length limit.
            If A(1) = "0" Then A(1) = "Illimitato"
            Dim Tl As String
            Tl = A(0)
            FGrid2(1, 2).Value = A(1)
            Dim Cm As Short, sC As String, sCnc As String, sCs As String
            Cm = 0 : sC = "" : sCnc = "" : sCs = ""
            FEdit.CaratteriConsentiti(Cm, sC, sCnc, sCs)
            ' A "☺" splits sCnc. The part before it is kept, and if the part after it holds "¨",
            ' the text after that "¨" is appended.
            If sCnc.Contains("☺") Then A = sCnc.Split("☺"c) : sCnc = A(0) : If A(1).Contains("¨") Then sCnc += A(1).Split("¨"c)(1)
            H = ""
            ' Cm = 0 lists Enter among the non-allowed keys.
            If Cm = 0 Then H = "Invio"
            If sCnc.Contains(" ") Then H += ", Spazio" : sCnc = sCnc.Replace(" ", "")
            If H.StartsWith(",") Then H = H.Substring(2)
            Tip = If(sCnc.Length > 1, " + i caratteri:  ", " + il carattere:  ")
            If sCnc = "" Then Tip = ""
            ' Example: with Cm = 1 and sCnc = "\/ :", H ends as "Spazio + i caratteri:  \/:". When
            ' H was empty, only the character list remains.
            H += Tip & sCnc : If H.StartsWith(" +") Then H = sCnc
            FGrid2(1, 1).Value = H
            sCnc = H
            H = "Tutti i caratteri della tastiera"
            If sCnc <> "" Then H += ", esclusi quelli di cui al rigo ""Caratteri non consentiti"""
            If sCs <> "" Then H += " + quelli di cui al link ""Mappa Altri Caratteri"""
            ' A comma in the text puts each "+" clause on its own line.
            If H.Contains(",") Then H = H.Replace("+", "," & vbCrLf & "+")
            ' The type letters in A(0) can replace the generic "all characters" text with letters,
            ' numbers and selected punctuation.
            CaratteriConsentiti(Tl, H, sC)
            FGrid2(1, 0).Value = H & "."
        End If
        If NumMax > 0 Then
            ' NumMax is reused as the row counter. The first row gets the read-only notice and the
            ' other rows are cleared.
            For NumMax = 0 To FGrid2.RowCount - 1
                If NumMax = 0 Then FGrid2(1, NumMax).Value = "NESSUNO. Il testo è in ""Solo Lettura""." Else FGrid2(1, NumMax).Value = ""
            Next NumMax
        End If
    End Sub
    Private Sub Button0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button0.Click
        FEdit.txtEdit.Focus()
        FEdit.txtEdit.SelectionLength = 0
        ' A caption starting with "M" means the map is closed. Otherwise the click closes the map,
        ' restores the help grid and disposes the first Form found among the controls.
        If Not Button0.Text.StartsWith("M") Then
            Button0.Text = "Mappa altri Caratteri non presenti in tastiera"
            FGrid2.Visible = True
            For Each Co As Control In Controls
                If TypeOf Co Is Form Then Co.Dispose() : Exit Sub
            Next

        Else
            Button0.Text = "Nasconde Mappa altri caratteri"
            FGrid2.Visible = False
            Dim A1() As String = {131, 136, 144, 150, 155, 156}
            Dim A2() As String = {157, 166, 171, 172, 174, 175}
            Dim A3() As String = {212, 230, 232, 234, 235, 241}
            Dim A4() As String = {243, 246, 250, 252, 253, ""}
            Dim B1() As String = {"â", "ê", "É", "û", "ø", "£"}
            Dim B2() As String = {"Ø", "ª", "½", "¼", "»", "»"}
            Dim B3() As String = {"È", "µ", "Þ", "Û ", "Ù", "±"}
            Dim B4() As String = {"¾", cSmS, "·", "³", "²", ""}
            Dim A() As String, B() As String, r, c, T As Short, gr As frmListe, Txt As DataGridView
            'ricordarsi che per inserire il "â" premere Alt + 131 e così via i numeri visualizzati sono i valori Unicode 16bit!!!!
            gr = New frmListe : Txt = gr.FGrid1
            ' Each row has six pairs of columns: an "Alt + code" text followed by its character.
            ' Codes and characters are taken from the A and B arrays by the same index.
            Txt.ColumnCount = A1.Length * 2 : Txt.RowCount = 4
            Fonte(3, 12, 1, 0, 0)
            A$ = A1 : B$ = B1
            For r = 0 To Txt.RowCount - 1
                c = -1
                If r = 1 Then A$ = A2 : B$ = B2
                If r = 2 Then A$ = A3 : B$ = B3
                If r = 3 Then A$ = A4 : B$ = B4
                For T = 0 To A1.Length - 1
                    c += 1 : Txt(c, r).Value = "Alt + " & A$(T)
                    c += 1 : Txt(c, r).Value = B$(T)
                    Txt(c, r).Style.Font = Fnt
                    Txt.Columns(c).DividerWidth = 2
                Next T
            Next r
            gr.tipoLista = 1
            gr.txtEdit = FEdit.txtEdit
            ' The map list is given the editor's text box and is placed over the help grid's
            ' second column at the same height.
            CreaOggetto(gr, Me, FGrid2.Columns(0).Width + 3, FGrid2.Top, FGrid2.Columns(1).Width, 0, 0, "LTB", 1, 0)
            gr.Height = FGrid2.Height
            Txt.Dock = DockStyle.Fill : Txt.BringToFront()
            Txt.CurrentCell = Txt(1, 0)
            FEdit.txtEdit.Focus() : FEdit.txtEdit.SelectionLength = 0

        End If
    End Sub
    ''' <summary>
    ''' OK and Annulla share this handler. GestioneInputGenerico must be set through
    ''' GrigliaChiamante whenever lbSalva can be enabled. Modifiche is true during the callback. If
    ''' the callback leaves it true, the form is closed, otherwise it is closed and disposed (Mono
    ''' enables the forms under a dialog again only when it closes). Either way Modifiche ends
    ''' false.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click, btnAnnulla.Click
        If sender Is btnAnnulla Then
            Modifiche = False
        Else
            ' With lbSalva disabled nothing was changed, so the callback is skipped and the form
            ' is closed and disposed.
            If lbSalva.Enabled Then
                Modifiche = True
                GestioneInputGenerico.DynamicInvoke(FGrid1, DgV)
                If Modifiche Then Modifiche = False : Close() : Exit Sub
            End If
        End If
        Close() : Dispose()

    End Sub

    Private Sub frmInputGenerico_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged

    End Sub
    ''' <summary>
    ''' Builds the allowed-characters text from the type letters in F ("l" letters, "n" numbers) and
    ''' from punctuation found in Cc. With neither letter present, A keeps the text the caller
    ''' passed in.
    ''' </summary>
    Private Sub CaratteriConsentiti(ByVal F As String, ByRef A As String, ByRef Cc As String)
        If F.Contains("l") Then
            A = "Lettere dell'Alfabeto"
            FGrid2(1, 1).Value += " + quelli non compresi tra i caratteri consentiti."
        End If
        If F.Contains("n") Then
            If F.Contains("l") Then A &= ", Numeri" Else A = "Numeri"
        End If
        If Cc.Contains(" ") Then A &= ", Spazio"
        If Cc.Contains("'") Then A &= ", Apostrofo"
        If Cc.Contains(".") Then A &= ", Punto"

    End Sub
    Private Sub btnAdHoc_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdHoc.Click
        ' Appends a blank copy of the first group of rows, stopping where row 0's label appears
        ' again. For example, 3 rows become 6, and 6 become 9, because the For bound is evaluated
        ' once.
        If btnAdHoc.Text.StartsWith("AGGIUNGI") Then
            Dim CD$ = FGrid1(1, 0).Value
            For r As Short = 0 To FGrid1.RowCount - 1
                If r > 0 And CD$ = FGrid1(1, r).Value Then Exit For
                FGrid1.Rows.Add(FGrid1(0, r).Value, FGrid1(1, r).Value, "")
            Next r
            RidimensionaForm()
        Else
            ' Any other caption hands Modifiche and the callback to the caller, passing Nothing
            ' instead of the grid.
            Modifiche = lbSalva.Enabled
            GestioneInputGenerico.DynamicInvoke(Nothing, DgV)
        End If

    End Sub
    Private Sub RidimensionaForm()
        Dim Y As Short
        ' The grid is first made tall so the last row is on screen. Otherwise
        ' GetCellDisplayRectangle with cutOverflow returns an empty rectangle for it.
        FGrid1.Height = 2000
        Y = btnAdHoc.Height : If Not btnAdHoc.Visible Then Y = 0
        FGrid1.Height = FGrid1.GetCellDisplayRectangle(1, FGrid1.RowCount - 1, True).Y + FGrid1.Rows(FGrid1.RowCount - 1).Height + 1
        If pForm = Nothing Then
            ' Form height is the grid bottom plus the non-client border plus 3, plus btnAdHoc's
            ' height when it is visible. The grid then fills the client area below its top.
            Me.Height = FGrid1.Top + FGrid1.Height + Me.Height - ClientSize.Height + 3 + Y
            FGrid1.Height = ClientSize.Height - FGrid1.Top
        Else
            Me.Size() = pForm
        End If
        ' The computed size becomes the minimum, so the form can only be enlarged.
        Me.MinimumSize() = New Point(Me.Width, Me.Height)
    End Sub
    Private Sub FGrid1_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FGrid1.EnabledChanged
        ' Focus returns to the editor whenever the grid is enabled again.
        If FGrid1.Enabled Then FEdit.txtEdit.Focus()
    End Sub

    Private Sub btnOK_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Enter

    End Sub

End Class
