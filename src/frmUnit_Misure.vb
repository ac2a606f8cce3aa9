''' <summary>
''' Lets the user pick a unit of measure from four grids and return it to a caller's text box and
''' grid cell, and edit the user-defined units kept in FGrid0. A caller opens it by assigning a
''' location to the default property, which stores the caller's controls and the flags and then
''' shows the form modally. Load fills the grids from UnitaMisura: entry 0 goes to FGrid1, 1 to
''' FGrid2, 2 to FGrid3 and 3 to FGrid0. A mouse down records the unit under the pointer in UM, and
''' a double click or Chiudi writes it back. Text "EDITA" or "CHIUDI" on btnEdit marks selection or
''' edit mode, and in edit mode FEdit edits FGrid0 and saving rewrites Gruppi\Unità.txt together
''' with UnitaMisura(3).
''' </summary>
Public Class frmUnitàMisure
    '
    Delegate Sub D_GestioneCelle(ByVal C As Short, ByVal R As Short)
    ''' <summary>
    ''' Callback signature passed to FSposta, which calls GestioneFocus with a grid and a row.
    ''' </summary>
    Delegate Sub D_GestioneFocus(ByVal G As DataGridView, ByVal R As Short)
    '
    Private Lx As Short
    Private Ly As Short
    Private currentX As Integer
    Private currentY As Integer
    Private isDragging As Boolean = False
    ''' <summary>
    ''' Caller's grid, set by the default property; btnChiudi_Click writes the chosen unit into its
    ''' current cell.
    ''' </summary>
    Private DgV As DataGridView
    ''' <summary>
    ''' Last unit code picked by mouse down or double click, returned by btnChiudi_Click.
    ''' </summary>
    Private UM As String
    Private oldRowIndex As Short = 0
    '
    Dim FEdit As New FormEdit
    Dim FMenu As New formMenu
    '
    Dim FSposta As New formSpostaRighi
    ''' <summary>
    ''' Caller's text box; it receives the chosen unit and is disabled while edit mode is on.
    ''' </summary>
    Private txtEdit As TextBox
    Private PosForm As New Point
    Private UmInCorso As String
    ''' <summary>
    ''' When True, an "a Corpo" row is added first in FGrid2 during loading.
    ''' </summary>
    Private Acorpo As Boolean
    '
    Sub New()
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        '
        ' devono essere definiti nei FORM CHIAMANTE
        FEdit.GestioneCelle = New D_GestioneCelle(AddressOf GestioneCelle)
        FSposta.GestioneFocus = New D_GestioneFocus(AddressOf GestioneFocus)
        '
        FEdit.CreaFormEdit(FGrid0, False, False, True)
        FEdit.btnSalva = btnSalva
        FEdit.btnAnnulla = btnAnnullaEdit
        '
        MyBase.Size = New System.Drawing.Point(800, 700)
        '
    End Sub

    Private Sub frmGestioneUM_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '
        FGrid0.DoubleBuffered(True)
        FGrid1.DoubleBuffered(True)
        FGrid2.DoubleBuffered(True)
        FGrid3.DoubleBuffered(True)
        '
        Me.Location = PosForm
        '
        CaricaUnitàDiMisura()
        '
        ' --- gestione FrameSpostamento
        Dim OpzioniSpostam As String = "LT"
        MieVariabili.CreaOggetto(FSposta, Me, 2, FGrid0.Top, CShort(FGrid0.Left - 3), 0, 0, OpzioniSpostam, 1, 0)
        '
        FSposta(True, False, True, True, -1, 0, 0, 0) = FGrid0
        FSposta.FrecceMobili(btnSalva, btnAnnullaEdit) = True
        ' The move frame starts disabled, and btnEdit_Click enables it only in edit mode.
        FSposta.Enabled = False
        '                   
    End Sub

    Private Sub frmUnitàMisure_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Splits the width right of FGrid1 between FGrid1 and FGrid3, with their labels: with a
        ' client width of 780 and FGrid1.Left of 10, GridW is 768, each grid is 384 wide and
        ' FGrid3.Left becomes 395.
        Dim GridW As Short = (Me.ClientSize.Width - 2) - FGrid1.Left
        Dim Vg As New List(Of DataGridView)
        Dim Vl As New List(Of Label)
        Vg.Add(FGrid1) : Vg.Add(FGrid3)
        Vl.Add(Label1) : Vl.Add(Label3)
        For I As Short = 0 To 1
            Vg(I).Width = CInt(GridW / 2)
            Vl(I).Width = CInt(GridW / 2)
            If I = 0 Then Continue For
            Vg(I).Left = (Vg(I - 1).Left + Vg(I - 1).Width) + 1
            Vl(I).Left = (Vl(I - 1).Left + Vl(I - 1).Width) + 1
        Next
    End Sub

    Private Sub frmGestioneUM_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dispose()
    End Sub

    Sub ClicMenu(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim CL As Color = CType(sender.BackColor, Color)
        ' A yellow item is ignored, and the key returned by txtMenu selects close, save or cancel.
        If CL = Color.Yellow Then Exit Sub
        Dim MNU As String = My.Forms.formMenu.txtMenu(sender, 5, "")
        Select Case MNU
            Case "chiud"
                Me.Close()
            Case "salva"
                GoTo salvaInDefinitivo
            Case "annul"
                GoTo annullaModifiche
        End Select
        Exit Sub
salvaInDefinitivo:
        FMenu.lbSalva.Enabled = False
        FMenu.lbAnnulla.Enabled = False
        Exit Sub
annullaModifiche:
    End Sub

    ''' <summary>
    ''' Write-only default property used as the form's entry point; the setter stores the caller's
    ''' state and only returns when the modal dialog closes.
    ''' </summary>
    Default Public WriteOnly Property FormChiamamnte(ByVal T As TextBox, ByVal G As DataGridView, Optional ByVal A As String = "", Optional ByVal Cp As Boolean = False) As Point
        Set(ByVal PF As Point)
            PosForm = PF
            txtEdit = T
            DgV = G
            UmInCorso = A
            Acorpo = Cp
            '
            ShowDialog()
            '
        End Set
    End Property

    Private Sub lbTitolo_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If isDragging Then
            Me.Top += (e.Y - Me.currentY)
            Me.Left += (e.X - Me.currentX)
        End If
    End Sub

    Public Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Dim EditON As Boolean
        ' Entering edit mode adds a row to an empty FGrid0 so that CurrentCell exists; EditON
        ' stays False, so the caller's box, the other grids and Chiudi are disabled and FEdit is
        ' shown.
        If btnEdit.Text = "EDITA" Then
            '
            If FGrid0.RowCount = 0 Then FGrid0.Rows.Add()
            Dim R As Short = CShort(FGrid0.CurrentCell.RowIndex)
            FEdit.CellaGrigliaAttiva(0, R)
            '
            lbEtichetta.Text = "Si sta editando le Unità di Misura UTENTE. Non è possibile assegnare unità di misura."
            btnEdit.Text = "CHIUDI"
            '
        Else
            '
            lbEtichetta.Text = "Per assegnare l'Unità di Misura SELEZIONARE e TRASCINARE nell'etichetta azzurra dell'analisi attiva."
            '
            SalvaUmUtente()
            ' The save was refused, failed validation or was cancelled, so edit mode stays on.
            If btnSalva.Enabled = True Then Exit Sub
            '
            btnEdit.Text = "EDITA"
            EditON = True
            '
        End If
        txtEdit.Enabled = EditON
        FEdit.Visible = Not EditON
        FEdit.BringToFront()
        FSposta.Enabled = Not EditON
        FGrid1.Enabled = EditON
        FGrid2.Enabled = EditON
        FGrid3.Enabled = EditON
        btnChiudi.Enabled = EditON
    End Sub

    Private Sub FGrid0_CellMouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles FGrid2.CellMouseDoubleClick, FGrid1.CellMouseDoubleClick, FGrid0.CellMouseDoubleClick, FGrid3.CellMouseDoubleClick
        ' Picks are ignored in edit mode; columns 1, 3 and 5 shift to the code column on their
        ' left, so a double click at (3,2) takes the value of (2,2), then confirms at once as
        ' Chiudi does.
        If btnEdit.Text = "CHIUDI" Then Exit Sub
        Dim DV As DataGridView = CType(sender, DataGridView)
        Dim C As Short = -1
        Dim R As Short = -1
        If Not e Is Nothing Then
            C = CShort(e.ColumnIndex)
            R = CShort(e.RowIndex)
        End If
        If C = -1 Or R = -1 Then Exit Sub
        If (C = 1 Or C = 3) Or C = 5 Then
            C -= 1
            DV.CurrentCell = DV(C, R)
        End If
        If Not DV.Item(C, R).Value Is Nothing Then
            UM = CStr(DV.Item(C, R).Value)
            btnChiudi_Click(btnChiudi, Nothing)
        End If
    End Sub

    Private Sub FGrid0_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FGrid0.MouseDown, FGrid1.MouseDown, FGrid2.MouseDown, FGrid3.MouseDown
        If btnEdit.Text = "CHIUDI" Then Exit Sub
        ' Clears the highlight in the other grids, so that only the newly picked cell looks
        ' selected.
        FGrid1.CurrentCell.Selected = False
        FGrid2.CurrentCell.Selected = False
        FGrid3.CurrentCell.Selected = False
        '
        Dim DV As DataGridView = CType(sender, DataGridView)
        '
        Dim C As Short = -1
        Dim R As Short = -1
        If Not e Is Nothing Then
            ' HitTest gives -1 outside cells, for example on headers or empty area, and the next
            ' check exits.
            C = CShort(DV.HitTest(e.X, e.Y).ColumnIndex)
            R = CShort(DV.HitTest(e.X, e.Y).RowIndex)
        End If
        If C = -1 Or R = -1 Then Exit Sub
        If (C = 1 Or C = 3) Or C = 5 Then
            C -= 1
            DV.CurrentCell = DV(C, R)
        End If
        If Not DV.Item(C, R).Value Is Nothing Then
            UM = CStr(DV.Item(C, R).Value)
        End If
    End Sub

    Private Sub DataGridview_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs)
        ' Paints a white heading across the first two columns of FGrid1 on rows 0 ("Utilizzate più
        ' di frequente") and 6 ("Altre in ordine alfabetico"), clipped to that band, and gives
        ' those cells the grid colour even when selected.
        Dim Rettangolo As New Rectangle(0, e.RowBounds.Top, FGrid1.Columns(0).Width + FGrid1.Columns(1).Width, e.RowBounds.Height)
        Dim sb As New SolidBrush(Color.White)
        Try
            '
            Dim R As Short = CShort(e.RowIndex)
            Dim Desc As String = CStr(FGrid1.Item(0, e.RowIndex).Value)
            Dim Etichetta As String = "Utilizzate più di frequente"
            If R = 6 Then Etichetta = "Altre in ordine alfabetico"
            Dim rett As New Rectangle
            rett = Rettangolo
            If R = 0 Or R = 6 Then
                Dim RF As RectangleF = rett
                Dim Old As RectangleF = e.Graphics.ClipBounds
                e.Graphics.SetClip(RF)
                Grafica.Fonte(0, 8, 1, 0, 0)
                e.Graphics.DrawString(Etichetta, Grafica.Fnt, sb, rett)
                e.Graphics.SetClip(Old)
                FGrid1.Item(0, R).Style.BackColor = FGrid1.GridColor
                FGrid1.Item(1, R).Style.BackColor = FGrid1.GridColor
                FGrid1.Item(0, R).Style.SelectionBackColor = FGrid1.GridColor
                FGrid1.Item(1, R).Style.SelectionBackColor = FGrid1.GridColor
            End If
        Finally
            sb.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns True after showing a message and moving to the first bad row; a code spelled
    ''' "acorpo" in any case is rejected, and a row with a code but no description (or the reverse)
    ''' fails, while fully empty rows pass.
    ''' </summary>
    Private Function ControllaUM() As Boolean
        Dim MsgErr As String
        Dim r As Short
        For r = 0 To FGrid0.RowCount - 1
            MsgErr = CStr(FGrid0.Item(0, r).Value)
            If MsgErr Is Nothing Then MsgErr = ""
            If MsgErr.ToLower = "acorpo" Then
                MsgErr = "L'Unità di Misura ""a Corpo"", comunque scritta, non può essere accettata perchè riservata al Programma."
            ElseIf ((MsgErr = "" And FGrid0.Item(1, r).Value <> "") Or (MsgErr <> "" And FGrid0.Item(1, r).Value = "")) Then
                MsgErr = "Le Unità di Misura sono accettate se risultano validati entrambi i campi."
            Else
                Continue For
            End If
            GoTo Errore
        Next
        Return False
Errore:
        MsgBox(MsgErr)
        FGrid0.CurrentCell = FGrid0.Item(0, r)
        Return True
    End Function

    Private Sub VisualizzaCellaAttiva()
        ' Scrolls the caller's grid to its current cell only when the form holding the caller's
        ' text box has zero height.
        If txtEdit.FindForm.Height = 0 Then
            DgV.FirstDisplayedCell = DgV.CurrentCell
        End If
    End Sub

    ' addresso = GestioneCelle
    Public Sub GestioneCelle(ByVal C As Short, ByVal R As Short)
        ' C indexes FmtCelle, so column 0 gets the first format and column 1 the second; a
        ' negative C exits before FEdit is touched.
        Dim FmtCelle() = {"1;0;¨10¨1¨1¨¨ %;0", "1;0;¨30¨1¨1¨¨;0"}
        Dim C0 As Short = CShort(FGrid1.CurrentCell.ColumnIndex)
        Dim R0 As Short = CShort(FGrid1.CurrentCell.RowIndex)
        If C < 0 Then Exit Sub
        FEdit.DefDatiCella(False) = FmtCelle(C)
        Dim Sl() As Short = {0, 0, 1}
        FEdit.CelleDaSaltare(Sl) = ""
        FGrid0.CurrentCell = FGrid0(C, R)
        FEdit.txtEdit.Focus()
    End Sub

    Private Sub SalvaUmUtente()
        ' Nothing is pending unless btnSalva is enabled; a validation failure returns with the
        ' buttons still enabled.
        If btnSalva.Enabled = False Then Exit Sub
        If ControllaUM() Then Exit Sub
        Dim MsgOpz As String() = {}
        My.Forms.formMessaggi.ChiamaMessaggio(MsgOpz, "", "Unità di Misura Utente")
        ' The reply matching option 2 leaves the edits pending, option 1 discards them by
        ' reloading FGrid0 without the confirmation prompt, and any other reply writes the file.
        If MieVariabili.msgResult = MsgOpz(2) Then Exit Sub
        If MieVariabili.msgResult = MsgOpz(1) Then
            btnSalva_Click(btnAnnullaEdit, Nothing)
        Else
            'modificato 19/10/2013
            Dim F As Short = FreeFile()
            ' OpenMode.Output replaces the file; each row with a code becomes one line, code tab
            ' description.
            FileOpen(F, Application.StartupPath & "\Gruppi\Unità.txt", OpenMode.Output)
            Dim Nuove As String = ""
            For R As Short = 0 To FGrid0.RowCount - 1
                If FGrid0.Item(0, R).Value = "" Then Continue For
                PrintLine(F, FGrid0.Item(0, R).Value.ToString & Chr(9) & FGrid0.Item(1, R).Value.ToString)
                ' The same rows are joined with "¥" into the in-memory list: rows kg/chilogrammi
                ' and m/metri give "kg", tab, "chilogrammi¥m", tab, "metri".
                Nuove &= If(Nuove = "", "", "¥") & FGrid0.Item(0, R).Value.ToString & Chr(9) & FGrid0.Item(1, R).Value.ToString
            Next
            FileClose(F)
            UnitaMisura(3) = Nuove
        End If
        ' Disabling both buttons marks the edits as settled, which lets btnEdit_Click leave edit
        ' mode.
        btnSalva.Enabled = False
        btnAnnullaEdit.Enabled = False
    End Sub

    Private Sub CaricaUnitàDiMisura()
        Dim G As DataGridView = FGrid1
        ' G is switched only at indices 1, 2 and 3; each entry splits on "¥" into rows and on tab
        ' into cells, and entries that are Nothing are skipped.
        For I As Short = 0 To UnitaMisura.Length - 1
            If I = 1 Then G = FGrid2
            If I = 2 Then G = FGrid3
            If I = 3 Then G = FGrid0
            If UnitaMisura(I) Is Nothing Then Continue For
            Dim V As String() = UnitaMisura(I).Split("¥"c)
            ' "a Corpo" is inserted before FGrid2's own rows; btnChiudi_Click returns it as
            ' "Acorpo".
            If I = 1 And Acorpo Then G.Rows.Add(New Object() {"a Corpo"})
            For X As Short = 0 To V.Length - 1
                G.Rows.Add(CType(V(X).Split(Chr(9)), Object()))
            Next
            G.CurrentCell.Selected = False
        Next
    End Sub

    Private Sub btnSalva_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSalva.Click, btnAnnullaEdit.Click
        If sender Is btnSalva Then
            SalvaUmUtente()
        Else
            ' Only a real click (e not Nothing) asks for confirmation; internal calls with Nothing
            ' reload directly.
            If e Is Nothing = False Then
                If MsgBox("Confermi l'annullamento delle modifiche?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
            End If
            FGrid0.RowCount = 0
            For X As Short = 0 To UnitaMisura(3).Split("¥"c).Length - 1
                FGrid0.Rows.Add(CType(UnitaMisura(3).Split("¥"c)(X).Split(Chr(9)), Object()))
            Next
            ' FGrid0 keeps at least one row, so the current cell can be set at (0,0) and formatted
            ' by GestioneCelle.
            If FGrid0.RowCount = 0 Then FGrid0.Rows.Add()
            FGrid0.CurrentCell = FGrid0(0, 0)
            GestioneCelle(0, 0)
            btnAnnullaEdit.Enabled = False
        End If
    End Sub

    Private Sub btnChiudi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChiudi.Click, btnAnnulla.Click
        ' Only Chiudi writes back; btnAnnulla closes leaving the caller's box and grid unchanged.
        If sender Is btnChiudi Then
            If UM = "a Corpo" Then UM = "Acorpo"
            txtEdit.Text = UM
            DgV.CurrentCell.Value = UM
        End If
        Me.Close()
    End Sub

    ' addresso
    Private Sub GestioneFocus(ByVal G As DataGridView, ByVal R As Short)
        ' Sends the current cell of G to FEdit, so the editor follows the cell after a move.
        FEdit.CellaGrigliaAttiva(CShort(G.CurrentCell.ColumnIndex), CShort(G.CurrentCell.RowIndex))
    End Sub


End Class
