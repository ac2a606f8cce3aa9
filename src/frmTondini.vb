''' <summary>
''' Edits three lists of values, one grid per group box, that are loaded from and written back to a
''' block of rows in frmFoglioLavoro.GrSub. The block starts at RigoCorrente and ends at the row
''' whose column 1 holds Chr(15). Load parses the stored expressions into grid rows. SoloSomma turns
''' each grid into a sum, a simple mean or a weighted mean (through MediaPonderata, weighted by
''' FGrid1's values) and writes it to Label1–Label3. lbPartiSimili_TextChanged then multiplies those
''' values by the evaluated lbPartiSimili expression into lbTotale. SalvaMedie rebuilds the
''' expressions, wraps them into worksheet lines through DisponeSuRighi and the shared Rg array, and
''' replaces the block. Index, the P arrays, Nt and Pm are state shared by these methods, so
''' SoloSomma must run before they are read.
''' </summary>
Public Class frmTondini
    ''' <summary>
    ''' FEdit is the cell editor that is rebound to whichever grid is active, in FGrid1_CellMouseUp;
    ''' F2Edit is bound once, in New, to the lbPartiSimili label.
    ''' </summary>
    Private FEdit As New FormEdit, F2Edit As New FormEdit
    Private FMenu As New formMenu
    Public Delegate Sub D_GestioneControl(ByVal e As System.Windows.Forms.KeyEventArgs)
    Public Delegate Sub D_GestioneCelle(ByVal C As Int16, ByVal R As Int16)
    ''' <summary>
    ''' Worksheet lines built by SalvaMedie through DisponeSuRighi and emptied at each save; each
    ''' line is a seven-character prefix or seven spaces, then Sgn, then part of an expression.
    ''' </summary>
    Private Rg() As String = {}
    ''' <summary>
    ''' GrSub row that closes the block being edited, found in Load and read back there for the
    ''' stored results.
    ''' </summary>
    Private UltimoRigo As Int16
    ''' <summary>
    ''' LGriglie and LGruppi are parallel: index 0, 1, 2 pairs FGrid1 with grpLu, FGrid2 with grpLa,
    ''' FGrid3 with grpH. Index is the grid being edited, -1 until the first click.
    ''' </summary>
    Private LGriglie As New List(Of DataGridView), LGruppi As New List(Of GroupBox), Index As Int16 = -1
    ''' <summary>
    ''' Plain sum of FGrid1 values with counts ignored, shown as the linear total when a weighted
    ''' option is checked.
    ''' </summary>
    Private Pm As Single = 0
    ''' <summary>
    ''' For each grid, element 0 holds the sum of value times count and elements 1..n hold each
    ''' non-zero value in row order, so Length - 1 is the number of entries.
    ''' </summary>
    Private P1() As Single = {}, P2() As Single = {}, P3() As Single = {}, N1() As Single = {}
    ''' <summary>
    ''' Nt(i) is the sum of the count column of grid i, with each blank count taken as 1.
    ''' </summary>
    Private Nt(2) As Int16, List1 As New ListBox
    Private URC As New clsUndoRedo(Of String, Int32)

    Public Sub New()
        InitializeComponent()
        ' FEdit calls back GestioneCelle when the cursor moves, and with C = -32768 to ask for a
        ' recomputation.
        FEdit.GestioneCelle = New D_GestioneCelle(AddressOf GestioneCelle)
        LGruppi.Add(grpLu)
        LGruppi.Add(grpLa)
        LGruppi.Add(grpH)
        LGriglie.Add(FGrid1)
        LGriglie.Add(FGrid2)
        LGriglie.Add(FGrid3)

        Grafica.Fonte(0, 8, 0, 0, 0)
        Dim ig As Int16
        For ig = 0 To LGruppi.Count - 1
            LGriglie(ig).Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            LGriglie(ig).Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            ' Selection colours equal the normal colours, so a selected cell looks like any other.
            LGriglie(ig).DefaultCellStyle.SelectionBackColor = LGriglie(ig).DefaultCellStyle.BackColor
            LGriglie(ig).DefaultCellStyle.SelectionForeColor = LGriglie(ig).DefaultCellStyle.ForeColor
            LGriglie(ig).MultiSelect = False
            LGriglie(ig).ColumnHeadersDefaultCellStyle.Font = Grafica.Fnt
            LGriglie(ig).DefaultCellStyle.Font = Grafica.Fnt
        Next
        With F2Edit
            .CreaFormEdit(Me, False, False, True)
            .PosizionaTextBox(lbPartiSimili, 0)
            lbPartiSimili.Width = F2Edit.Width + 5
            .DefDatiCella(False) = "1;0;E¨w¨¨;0"
            .txtEdit.Focus()
            .Visible = True
            .BringToFront()
        End With
    End Sub
    Private Sub frmSemisomma_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Crea i gestori degli eventi e la barra dei comandi per la Griglia1
        '...................................................................
        FEdit.CreaFormEdit(FGrid1, False, True, False)

        ' Inizializza componenti
        '.......................
        CambiaMenu(0)
        ' List1 is created in code and holds a fixed reference table of sizes with their weight in
        ' kg.
        Me.Controls.Add(List1)
        List1.Items.Add(Chr(216) & "  4   =   Kg 0.098")
        List1.Items.Add(Chr(216) & "  6   =   kg 0.222")
        List1.Items.Add(Chr(216) & "  8   =   kg 0.395")
        List1.Items.Add(Chr(216) & " 10   =   kg 0.617")
        List1.Items.Add(Chr(216) & " 12   =   kg 0.888")
        List1.Items.Add(Chr(216) & " 14   =   kg 1.208")
        List1.Items.Add(Chr(216) & " 16   =   kg 1.578")
        List1.Items.Add(Chr(216) & " 18   =   kg 1.998")
        List1.Items.Add(Chr(216) & " 20   =   kg 2.466")
        List1.Items.Add(Chr(216) & " 22   =   kg 2.984")
        List1.Items.Add(Chr(216) & " 24   =   kg 3.551")
        List1.Items.Add(Chr(216) & " 26   =   kg 4.167")
        List1.Items.Add(Chr(216) & " 28   =   kg 4.834")
        List1.Items.Add(Chr(216) & " 30   =   kg 5.559")
        List1.Items.Add(Chr(216) & " 32   =   kg 6.313")
        Dim Cc As Int16
        With frmFoglioLavoro.GrSub
            Dim s As String = .Item(3, RigoCorrente).Value
            If s Is Nothing Then s = ""
            Dim G As DataGridView = FGrid1
            Dim Vs(2) As String, K As Int16 = 0
            ' Walks GrSub from RigoCorrente, collecting the stored expressions into Vs: 0 for the
            ' line starting with S (FGrid1), 1 for B (FGrid2), 2 for H (FGrid3). The bound 32767
            ' is the Int16 maximum; the loop leaves at the Chr(15) row or at the first row.
            For R As Int16 = RigoCorrente To 32767
                s = .Item(0, R).Value
                If s Is Nothing Then s = ""
                ' When the first row's column 0 has no Sgn, the block is that single row and the
                ' expressions come from columns 3–5. A cSmS in column 4 or 5 joins the two terms
                ' of a simple mean, so "0.3" & cSmS & "0.5" becomes "Bmed.di" & Sgn & "0.3+0.5".
                If R = RigoCorrente And Not s.Contains(Sgn) Then
                    s = .Item(3, R).Value
                    If s <> "" Then Vs(0) = "Svil.di" & Sgn & s
                    s = .Item(4, R).Value
                    If s <> "" Then
                        If s.Contains(cSmS) Then
                            Vs(1) = "Bmed.di" & Sgn & s.Split(cSmS)(0) & "+" & s.Split(cSmS)(1)
                        Else
                            Vs(1) = "Bsvl.di" & Sgn & s
                        End If
                    End If
                    s = .Item(5, R).Value
                    If s <> "" Then
                        If s.Contains(cSmS) Then
                            Vs(2) = "Hmed.di" & Sgn & s.Split(cSmS)(0) & "+" & s.Split(cSmS)(1)
                        Else
                            Vs(2) = "Hsvl.di" & Sgn & s
                        End If
                    End If
                    UltimoRigo = RigoCorrente
                    Exit For
                End If
                ' Rows starting with Sgn, or with no Sgn, add nothing. A row starting with S, B or
                ' H opens a new expression and sets K. Any other row is a continuation appended to
                ' Vs(K).
                If s.StartsWith(Sgn) Or Not s.Contains(Sgn) Then
                ElseIf s.StartsWith("S") Then
                    K = 0 : Vs(K) = s
                ElseIf s.StartsWith("B") Then
                    K = 1 : Vs(K) = s
                ElseIf s.StartsWith("H") Then
                    K = 2 : Vs(K) = s
                Else
                    Vs(K) = Vs(K) & s.Trim
                End If
                ' Chr(15) in column 1 marks the closing row of the block, which also holds the
                ' results.
                If .Item(1, R).Value = Chr(15) Then UltimoRigo = R : Exit For
            Next
            G = FGrid1
            Dim cs() As String
            ' Grids 1 and 2 default to the sum options optLa3/optH3. A stored prefix BmeP/HmeP
            ' switches to the weighted option, and Bmed/Hmed switches to the simple mean.
            For I As Int16 = 0 To 2
                If I = 1 Then
                    G = FGrid2
                ElseIf I = 2 Then
                    G = FGrid3
                End If
                If I = 1 Then
                    optLa3.Checked = True
                ElseIf I = 2 Then
                    optH3.Checked = True
                End If
                s = Vs(I)
                If s = "" Then
                    G.Rows.Add()
                Else
                    If I = 1 Then
                        If s.StartsWith("BmeP") Then
                            optLa2.Checked = True
                        ElseIf s.StartsWith("Bmed") Then
                            optLa1.Checked = True
                        End If
                    End If
                    If I = 2 Then
                        If s.StartsWith("HmeP") Then
                            optH2.Checked = True
                        ElseIf s.StartsWith("Hmed") Then
                            optH1.Checked = True
                        End If
                    End If
                    ' RowCount = 0 empties the grid before it is refilled from the expression.
                    G.RowCount = 0
                    ' Drops the text before chrPos(2), removes Sgn and splits on "+". Each term
                    ' "value x count" fills columns 0 and 2, so "2.5x3+1.2" gives the rows (2.5,
                    ' 3) and (1.2, blank).
                    s = s.Substring(chrPos(2))
                    s = s.Replace(Sgn, "")
                    cs = s.Split("+")
                    For K = 0 To cs.Length - 1
                        G.Rows.Add(cs(K).Split("x")(0))
                        If cs(K).Contains("x") Then G(2, K).Value = cs(K).Split("x")(1)
                    Next
                End If
            Next
            G = FGrid1
            For J As Int16 = 3 To 5
                s = .Item(J, UltimoRigo).Value
                If s Is Nothing Then s = ""
                If J = 4 Then
                    G = FGrid2
                ElseIf J = 5 Then
                    G = FGrid3
                End If
                ' A grid still empty after parsing takes its value from column 3, 4 or 5 of the
                ' closing row; a cSmS there gives two rows and checks the simple mean option.
                If G(0, 0).Value <> "" Then
                Else
                    Dim Parti() As String = s.Split(cSmS)
                    ' ReDim Preserve makes Parti(1) exist even when s has no cSmS.
                    ReDim Preserve Parti(1)
                    If Parti(0) <> "" Then G(0, 0).Value = Parti(0)
                    If Parti(1) <> "" Then G.Rows.Add(Parti(1))
                    If J = 4 And s.Contains(cSmS) Then optLa1.Checked = True
                    If J = 5 And s.Contains(cSmS) Then optH1.Checked = True
                End If
            Next
            lbPartiSimili.Text = .Item(2, UltimoRigo).Value
            F2Edit.TestoEdit(-1, -1) = lbPartiSimili.Text
            s = .Item(5, UltimoRigo).Value
            If s Is Nothing Then s = ""
            ' When column 5 of the closing row holds letters (its ToLower differs from its
            ' ToUpper), FGrid1's first cell takes column 7 and FGrid3's first cell is cleared.
            If s <> "" And s.ToLower <> s.ToUpper Then
                LGriglie(0)(0, 0).Value = .Item(7, UltimoRigo).Value
                LGriglie(2)(0, 0).Value = ""
            End If
        End With
        CenterToScreen()
        Cc = ColonnaCorrente
        FGrid1.CurrentCell = FGrid1(0, 0)
        ' Calls the click handler to bind FEdit to FGrid1 and lay out the groups; the handler does
        ' not read e.
        FGrid1_CellMouseUp(FGrid1, Nothing)
        ' Full recomputation. Save and Annulla are disabled afterwards because
        ' lbPartiSimili_TextChanged, reached from SoloSomma, has just enabled them.
        SoloSomma(True, -1)
        FMenu.lbSalva.Enabled = False
        FMenu.lbAnnulla.Enabled = False
        FEdit.AnnullaToolStripMenuItem.Enabled = False
        FEdit.RipristinaToolStripMenuItem.Enabled = False
        If Clipboard.GetText() <> "" Then FEdit.IncollaToolStripMenuItem.Enabled = True
    End Sub
    Private Sub frmSemisomma_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '-------------------------------
        If FMenu.lbSalva.Enabled Then
            ' Asked only when changes are unsaved. On Yes, SalvaMedie clears s on error and the
            ' close is cancelled; No closes without saving.
            Select Case MsgBox("Vuoi salvare le modifiche prima di chiudere questa procedura?", MsgBoxStyle.YesNoCancel)
                Case MsgBoxResult.Cancel
                    e.Cancel = True : Exit Sub
                Case MsgBoxResult.No
                Case Else
                    Dim s As String = "salva"
                    SalvaMedie(s)
                    If s = "" Then e.Cancel = True : Exit Sub
            End Select
        End If
        MyBase.Dispose()
    End Sub
    Private Sub CambiaMenu(ByVal I As Int16)
        '-------------------------------------------
        Dim NL() As String, L As Int16 = 130

        FMenu.AzzeraMenu(Nothing)
        ' Menu texts given to FMenu.CreaListaMenu; ClicMenu compares against the keys built from
        ' them, and "Medie Semplici" starts highlighted.
        NL = {"C H I U D I|30", ".|1", "[.btn9]Salva e Chiudi", "[btn9]ANNULLA MODIFICHE", "|1",
              ".Medie Semplici", ".Medie Ponderate", ".Tondini/Peso", "."}

        FMenu.lbVersione.Height = 0
        CreaOggetto(FMenu, Me, 0, 0, L, Me.ClientSize.Height, 0, "LTB", 1, 0)
        FMenu.CreaListaMenu(NL, 0)
        '...............
        FEdit.btnSalva = FMenu.lbSalva : FEdit.btnAnnulla = FMenu.lbAnnulla
        ' Every menu control routes to ClicMenu, and a yellow background marks the current choice.
        For Each ctrl As Control In FMenu.Controls
            AddHandler ctrl.Click, AddressOf Me.ClicMenu
            If ctrl.Text = "Medie Semplici" Then ctrl.BackColor = Color.Yellow
        Next
    End Sub
    Public Sub ClicMenu(sender As Object, e As EventArgs)
        '--------------------------------------------------
        Dim S As String

        ' Clicking the highlighted item does nothing.
        If CType(sender.BackColor, Color) = Color.Yellow Then Exit Sub
        S = formMenu.txtMenu(sender, -1, "")
        If S.StartsWith("chiudi") Then
            Me.Close()
        ElseIf S.StartsWith("salva") Then
            ' On error SalvaMedie clears S and the form stays open; on success Comp is set and the
            ' form closes.
            SalvaMedie(S) : If S = "" Then Exit Sub
            Comp = "computo"
            Me.Close()
        Else
            If S.StartsWith("annulla") Then Me.Close()
            ' Turns FGrid3 into a single-column input without headers and forces optH1.
            ' FGrid1_CellMouseUp and GestioneCelle test ColumnHeadersVisible to recognise this
            ' mode.
            If S = "tondini" Then
                optLa2.Visible = False
                optH1.Text = "il peso del tondino selezionato"
                optH2.Text = "Peso da digitare"
                optH3.Visible = False
                FGrid3.ColumnHeadersVisible = False
                FGrid3.Height = Label3.Top + Label3.Height - FGrid3.Top
                FGrid3.Columns(0).Visible = False
                FGrid3.Columns(1).Visible = False
                lbH.Visible = False
                optH1.Checked = True
                optH1_Click(optH1, Nothing)
            End If
            ' Highlights only the menu item whose txtMenu key equals S.
            For Each ctrl As Control In FMenu.Controls
                Dim T As String
                T = formMenu.txtMenu(ctrl, 7, "")
                If T = S Then
                    ctrl.BackColor = Color.Yellow
                Else
                    ctrl.BackColor = FMenu.BackColor
                End If
            Next
        End If
    End Sub
    Private Sub FGrid1_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles FGrid1.CellMouseUp, FGrid2.CellMouseUp, FGrid3.CellMouseUp
        Dim I As Int16, a As String, X As Int16, Y As Int16
        Dim GR As DataGridView = sender

        '--------------------------------------------------------------------------------------------
        a = GR.Name : I = Val(a.Substring(a.Length - 1)) - 1
        X = LGriglie(I).CurrentCell.ColumnIndex : Y = LGriglie(I).CurrentCell.RowIndex
        ' FEdit is rebound only when the click moves to another grid.
        If I <> Index Then FEdit.CreaFormEdit(LGriglie(I), False, False, True)
            ' In the mode set by "tondini" with optH1 checked, FGrid3 is not edited: FEdit is
            ' hidden and CellaGrigliaAttiva is skipped.
            If I = 2 And Not FGrid3.ColumnHeadersVisible Then
                If optH1.Checked Then
                    Index = I : FEdit.Visible = False : Exit Sub
                End If
            Else
                ' Groups are laid out left to right from the menu's right edge with 2-pixel gaps.
                ' The active group is pushed right by Panel1.Width - 2 and Panel1 sits just left
                ' of it. With a menu 130 wide, groups 200 wide, Panel1 30 and I = 1: grpLu is at
                ' 130, grpLa at 332 + 28 = 360 with Panel1 at 330, and grpH at 562.
                LGruppi(0).Left = FMenu.Width
                FEdit.Visible = True
                For ig As Int16 = 0 To LGruppi.Count - 1
                    If ig > 0 Then LGruppi(ig).Left = LGruppi(ig - 1).Left + LGruppi(ig - 1).Width + 2
                    If ig = I Then LGruppi(ig).Left = LGruppi(ig).Left + Panel1.Width - 2
                    If ig = LGruppi.Count - 1 Then Me.Width = LGruppi(ig).Left + LGruppi(ig).Width + 10
                Next
                Panel1.Left = LGruppi(I).Left - Panel1.Width
            End If
        Index = I
        FEdit.CellaGrigliaAttiva(X, Y)
    End Sub
    Private Sub GestioneCelle(ByVal C As Int16, ByVal R As Int16)
        ' In FEdit: "CreaFormEdit". Inizializza le caratteristiche della casella di testo di Editing
        ' In Grigliacelle: "CellaGrigliaattiva", ad ogni spostamento del cursore o click su di un'area della griglia, se tale area
        '   è diversa dall'area corrente, allora chiama "CreaFormEdit", poi esegue il codice necessario al cambio
        'In QUESTO PROGRAMMA, si è copiato lo stesso codice per controllare la TextBox, sia nella routine di GestioneGrigliaCelle che in tutte
        '   quelle di SELEZIONE del MENU
        'Quindi il mio compito qui è quello di sapere in quale dei casi mi trovo:
        '   C = colonna selezionata e se è cambiata allora l'area è cambiata (stessa colonna ma altra riga non mi interessa)
        '   C = quando chiamata dalle routine di selezione delle opzioni del MENU
        '-------------------------------------------------------------------------------------

        If C = -32768 Then
            SoloSomma(False, -1)
            Exit Sub
        End If
        ' Column 1 and negative columns keep the current cell definition.
        If C = 1 Or C < 0 Then Exit Sub

        ' ss is indexed by column: ss(0) for the value column and ss(2) for the count column. s
        ' replaces ss(0) for the option combinations tested below.
        Dim ss() As String = {"1;0;-10¨0.0¨¨.;0", "", "1;0;n¨4¨¨¨¨;0"}, s As String = "1;0;10¨0.0¨¨.;0"
        If Index = 0 And (optLa2.Checked Or optH2.Checked) Then ss(0) = s
        If Index = 1 And (optLa1.Checked Or optLa2.Checked) Then ss(0) = s
        If Index = 2 And (optH1.Checked Or optH2.Checked) Then ss(0) = s
        ' In the "tondini" mode, optH1 leaves without editing; otherwise both columns use the same
        ' definition.
        If Index = 2 And Not FGrid3.ColumnHeadersVisible Then
            If optH1.Checked Then
                Exit Sub
            Else
                ss = {"1;0;9¨!¨2¨.;0", "", "1;0;9¨!¨2¨.;0"}
            End If
        End If
        Dim C0() As Int16 = {0, 0, FGrid1.ColumnCount - 1}
        FEdit.CelleDaSaltare(C0) = ",1,-0"

        ' The definition is set before the cell is moved, so the editor opens the new cell with
        ' it.
        FEdit.DefDatiCella(False) = ss(C)
        LGriglie(Index).CurrentCell = LGriglie(Index)(C, R)
    End Sub
    Private Sub optla1_Click(sender As Object, e As EventArgs) Handles optLa1.Click, _
                                                   optLa2.Click, optLa3.Click, optH1.Click, _
                                                   optH2.Click, optH3.Click
        Dim I As Int16 = 1
        '--------------------------
        If sender Is optH1 Or sender Is optH2 Or sender Is optH3 Then I = 2
        ' SpostaSegnoMeno ends with a full recomputation; the two SoloSomma calls with X only
        ' redraw labels from the stored arrays.
        SpostaSegnoMeno(LGriglie(I))
        SoloSomma(False, 0)
        SoloSomma(False, I)
        Dim r As Int16 = LGriglie(Index).CurrentCell.RowIndex
        ' A weighted option hides FGrid1's count columns, since counts are then taken as 1; grids
        ' 1 and 2 hide theirs under their own weighted option.
        LGriglie(0).Columns(1).Visible = True
        If optLa2.Checked Or optH2.Checked Then LGriglie(0).Columns(1).Visible = False
        LGriglie(0).Columns(2).Visible = LGriglie(0).Columns(1).Visible
        LGriglie(1).Columns(1).Visible = Not optLa2.Checked
        LGriglie(1).Columns(2).Visible = LGriglie(1).Columns(1).Visible
        LGriglie(2).Columns(1).Visible = Not optH2.Checked
        LGriglie(2).Columns(2).Visible = LGriglie(2).Columns(1).Visible
        ' Non viene eseguita, quando in cambio fra Media Semplice e Ponderata ha meno rif. del precedente (direi un bug del DataGrid)
        If Not LGriglie(Index).Columns(1).Visible Then LGriglie(Index).CurrentCell = LGriglie(Index)(0, r)
        ' Moves the current cell back to column 0 of the same row, because a hidden column cannot
        ' hold it.
        LGriglie(Index).CurrentCell = LGriglie(Index)(0, r)
    End Sub
    Private Sub optH1_Click(sender As Object, e As EventArgs) Handles optH1.Click, _
                                                   optH2.Click
    End Sub
    Private Sub lbPartiSimili_TextChanged(sender As Object, e As EventArgs) Handles lbPartiSimili.TextChanged
        '------------------------------------------------------------------------------------------------------
        If Not Label1.Text.Contains("=") Then Exit Sub
        Dim cs As String, N As Double, Sb As String, Sl As String, Sh As String
        cs = lbPartiSimili.Text.ToLower : N = 1
        ' N stays 1 when the text is empty; CalcolaEspressione writes its result into N.
        If cs <> "" Then Calcolatrice.CalcolaEspressione(cs, N, 0)
        lbRisultato.Text = "= " & N.ToString("0.000", nfi)
        If cs.StartsWith("a") Or cs.StartsWith("c") Then lbRisultato.Text = cs
        ' Each factor is the number after "=", used only when positive, otherwise 1. So a failed
        ' mean shown as -1 does not change the total: N = 2, Label1 3.50, Label2 0.30 and Label3
        ' -1 give 2 × 3.5 × 0.3 × 1 = 2.1.
        Sb = "1" : If Label1.Text.Contains("=") AndAlso Val(Label1.Text.Split("=")(1)) > 0 Then Sb = Label1.Text.Split("=")(1)
        Sl = "1" : If Label2.Text.Contains("=") AndAlso Val(Label2.Text.Split("=")(1)) > 0 Then Sl = Label2.Text.Split("=")(1)
        Sh = "1" : If Label3.Text.Contains("=") AndAlso Val(Label3.Text.Split("=")(1)) > 0 Then Sh = Label3.Text.Split("=")(1)
        lbTotale.Text = (N * Val(Sb) * Val(Sl) * Val(Sh)).ToString(sDecim, nfi)
        ' Any recomputation marks the form as changed.
        FMenu.lbSalva.Enabled = True : FMenu.lbAnnulla.Enabled = True
    End Sub
    ''' <summary>
    ''' Flag True recomputes all three grids, and Flag False only the grid at Index. X ≥ 0 skips
    ''' recomputation and just redraws grid X from P1–P3, Nt and Pm.
    ''' </summary>
    Private Sub SoloSomma(Optional ByVal Flag As Boolean = False, Optional ByVal X As Int16 = -1)
        '-------------------------------------------------------------------------------------------
        Dim I As Int16, Fg As Int16 = Index, R As DataGridView, Y As Int16, T As Single, M As Int16

        For I = 0 To 2
            R = LGriglie(I) : T = 0 : Y = 0
            If X > -1 Then
                If I = X Then GoTo Visualizza
                Continue For
            End If
            If Not Flag And I <> Fg Then Continue For
            If I = 0 Then
                Nt(0) = 0 : Pm = 0 : ReDim P1(0)
            ElseIf I = 1 Then
                Nt(1) = 0 : ReDim P2(0)
            Else
                Nt(2) = 0 : ReDim P3(0)
            End If
            Dim cs As String
            For M = 0 To R.RowCount - 1
                cs = R(0, M).Value : Dim s2 As String = R(2, M).Value
                ' Rows whose value is zero or not numeric are skipped.
                If Val(cs) = 0 Then Continue For
                ' The count comes from column 2 and is 1 when blank or zero, or when a weighted
                ' option is checked. Rows (2.5, 3) and (1.2, blank) give P(0) = 7.5 + 1.2 = 8.7,
                ' Nt = 4 and entries 2.5, 1.2.
                If Val(s2) = 0 Or optLa2.Checked Or optH2.Checked Then s2 = "1"
                T = Val(cs) * Val(s2)
                Nt(I) = Nt(I) + Val(s2)
                Y = Y + 1
                If I = 0 Then
                    P1(0) = P1(0) + T : ReDim Preserve P1(Y) : P1(Y) = Val(cs) : Pm = Pm + Val(cs)
                End If
                If I = 1 Then
                    P2(0) = P2(0) + T : ReDim Preserve P2(Y) : P2(Y) = Val(cs)
                End If
                If I = 2 Then
                    P3(0) = P3(0) + T : ReDim Preserve P3(Y) : P3(Y) = Val(cs)
                End If
            Next
Visualizza:
            cs = "Sviluppo Lineare = "
            If I = 0 Then
                ' In weighted mode the count is the number of entries and the total is Pm.
                Y = Nt(0) : If optLa2.Checked Or optH2.Checked Then Y = P1.Length - 1
                lbLu.Text = "Numero Addendi = " & Y.ToString
                T = P1(0) : If optLa2.Checked Or optH2.Checked Then T = Pm
                Label1.Text = cs & T.ToString(sDecim, nfi)
            End If
            ' With optLa2 checked, Label2 is refreshed on every pass, because the weighted mean
            ' also depends on FGrid1.
            If I = 1 Or optLa2.Checked Then
                Y = Nt(1)
                If optLa2.Checked Then
                    cs = "Media Ponderata = "
                    MediaPonderata(1, T)
                    Y = P2.Length - 1
                End If
                lbLa.Text = "Numero Addendi = " & Y.ToString
                ' A single entry counts as 2, so 0.30 alone gives 0.15, while 0.30 and 0.50 give
                ' 0.80 / 2 = 0.40. With no entries T becomes -1.
                If Y = 1 Then Y = 2
                If optLa1.Checked Then
                    cs = "Media Semplice = "
                    ' Assigning the "0.00" string back to the Single rounds the mean to two
                    ' decimals.
                    If Y > 0 Then T = P2(0) / Y : T = T.ToString("0.00") Else T = -1
                End If
                ' The sum options show P2(0), or P3(0) below, without dividing.
                If optLa3.Checked Then T = P2(0)
                Label2.Text = cs & T.ToString(sDecim, nfi)
            End If
            If I = 2 Or optH2.Checked Then
                Y = Nt(2)
                If optH2.Checked Then
                    cs = "Media Ponderata = "
                    MediaPonderata(2, T)
                    Y = P3.Length - 1
                End If
                lbH.Text = "Numero Addendi = " & Y.ToString
                If Y = 1 Then Y = 2
                If optH1.Checked Then
                    cs = "Media Semplice = "
                    If Y > 0 Then T = P3(0) / Y.ToString("0.00") Else T = -1
                End If
                If optH3.Checked Then T = P3(0)
                Label3.Text = cs & T.ToString(sDecim, nfi)
            End If
        Next
        ' Restores Index, the grid being edited.
        Index = Fg
        lbPartiSimili_TextChanged(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Weighted mean of the FGrid2 (I = 1) or FGrid3 (I = 2) entries, using FGrid1's entries as
    ''' weights; T gets the result, or -1 when the counts do not fit.
    ''' </summary>
    Private Sub MediaPonderata(ByVal I As Int16, ByRef T As Single)
        '--------------------------------------------------------------------------
        Dim l() As Single
        l = P2
        If I = 2 Then l = P3
        Dim AP(l.Length - 1) As String
        ' Valid only when P1 has as many slots as l or one fewer; any other pairing gives -1.
        If P1.Length = 0 Or P1.Length < l.Length - 1 Or P1.Length > l.Length Then
            T = -1 : Exit Sub
        End If
        ' One more value than weights means each weight applies to the midpoint of two consecutive
        ' values; otherwise values and weights pair one to one.
        If l.Length > P1.Length Then
            For I = 1 To l.Length - 2
                AP(I) = (l(I) + l(I + 1)) / 2
            Next
        Else
            For I = 1 To P1.Length - 1
                AP(I) = l(I)
            Next
        End If
        T = 0
        ' Weights 2 and 3 with values 0.3, 0.5, 0.7 give midpoints 0.4 and 0.6, and T = (2 × 0.4 +
        ' 3 × 0.6) / 5 = 0.52.
        For I = 1 To P1.Length - 1
            T = T + P1(I) : AP(0) = AP(0) + P1(I) * AP(I)
        Next
        T = Val(AP(0) / T).ToString("0.00")
    End Sub
    ''' <summary>
    ''' Writes the three grids back into GrSub. On failure it shows C and clears it, which is what
    ''' the callers test; on success C is left non-empty.
    ''' </summary>
    Private Sub SalvaMedie(ByRef C As String)
        '---------------------------------------
        Dim T As New TextBox, s As String, NRR As Int16, i As Int16
        Dim GR As DataGridView, L1 As Int16, VetTot(1, 2) As String, lb As Label, W As String, ss As String(), yy As String
        Dim Ml As Int16

        ' NRR briefly holds the worksheet column width between VLinea(0) and VLinea(1).
        NRR = VLinea(1) - VLinea(0)
        Ml = frmFoglioLavoro.Lsm
        s = lbTotale.Text
        W = "" : yy = "" : ReDim Rg(-1)
        ' Totals longer than 11 characters are rejected.
        If s.Length > 11 Then
            C = "Il risultato delle operazioni in corso (" & s & ") non può essere accettato perchè è un numero con più di 11 cifre."
            GoTo Errore
        End If
        Grafica.Fonte(0, 8, 1, 0, 0)
        ' The hidden TextBox is sized to the column width less the prefix and "00" widths, plus 5,
        ' so that GetTextBoxLines wraps the way the worksheet lines must.
        T.Width = NRR - Grafica.wTesto("BmediaP.di ").Width - Grafica.wTesto("00").Width + 5
        Grafica.Fonte(0, 8, 0, 0, 0)
        T.Font = Grafica.Fnt : T.Multiline = True
        GR = FGrid1 : lb = Label1 : ss = {"", Chr(15), Label1.Text, Label1.Text, Label1.Text, "", "="}
        s = frmFoglioLavoro.TxtWord.Text
        For I = 0 To 2
            If I = 1 Then
                GR = FGrid2 : lb = Label2
            ElseIf I = 2 Then
                GR = FGrid3 : lb = Label3
            End If
            NRR = 0 : L1 = Rg.Length : W = ""
            For r As Int16 = 0 To GR.RowCount - 1
                s = GR(0, r).Value
                If GR(0, r).Value = "" Then Continue For
                ' Leading ".5" becomes "0.5" and "-.5" becomes "-0.5"; every term then carries a
                ' sign so the terms can be joined directly.
                If s.StartsWith(".") Then s = "0" & s
                If s.StartsWith("-.") Then s = "-0" & s.Substring(1)
                ' The count is written only while column 2 is visible, so weighted-mode counts are
                ' dropped.
                If GR(2, r).Value <> "" And GR.Columns(2).Visible Then s = s + "x" + GR(2, r).Value
                If Not s.StartsWith("-") Then s = "+" & s
                VetTot(0, I) = VetTot(0, I) & s : NRR = NRR + 1 : W = W & s
                ' Called after each term, so a line is closed as soon as the new term makes it
                ' wrap; the call after the loop closes the last line and adds the prefixes from
                ' row L1.
                DisponeSuRighi(T, W, s)
            Next
            DisponeSuRighi(T, W, , I, L1)
            If NRR = 0 Then
                VetTot(0, I) = "" : VetTot(1, I) = ""
            Else
                If VetTot(0, I).StartsWith("+") Then VetTot(0, I) = VetTot(0, I).Substring(1)
                s = lb.Text : s = s.Split("=")(1).Trim
                If s.Contains(".") Then
                    If s.Split(".")(1).Length = 1 Then s = s & "0"
                Else
                    s = Val(s).ToString("0.00", nfi)
                End If
                VetTot(1, I) = s
                ' A single term of FGrid1, or of a grid in sum mode, equals its result, so no
                ' expression is kept.
                If NRR = 1 Then
                    If I = 0 Or I = 1 And optLa3.Checked Or I = 2 And optH3.Checked Then VetTot(0, I) = ""
                End If
                ' Alongside an expression, the result is stored with a comma as decimal mark.
                If VetTot(0, I) <> "" Then VetTot(1, I) = VetTot(1, I).Replace(".", ",")
                ' The result may have at most 10 characters, or an expression of two terms in
                ' simple mean mode at most Ml, since it is later stored as a cSmS pair.
                L1 = 10
                If I = 1 And optLa1.Checked And NRR = 2 Or
                   I = 2 And optH1.Checked And NRR = 2 Then L1 = Ml
                If L1 = Ml And VetTot(0, I).Length > L1 Then L1 = 10

                If I = 0 Then s = Label1.Text : yy = grpLu.Text
                If I = 1 Then s = Label2.Text : yy = grpLa.Text
                If I = 2 Then s = Label3.Text : yy = grpH.Text
                C = "Risultato non corretto in " & yy
                If L1 = 10 And VetTot(1, I).Length > L1 Or L1 = Ml And VetTot(0, I).Length > L1 Then
                    s = " (" & s.Split("=")(0).Trim & ")" & vbCrLf & "Il numero:  " & VetTot(1, I)
                    If L1 = Ml Then s = " (Semisomma)" & vbCrLf & "L'espressione:  " & VetTot(0, I)
                    C = C & s & vbCrLf & "contiene più di " & L1.ToString & " caratteri"
                    GoTo Errore
                End If
            End If
        Next
        ' The rebuilt block may not exceed 15 worksheet lines.
        If Rg.Length > 15 Then C = "Input troppo lungo. Il blocco medio non deve superare, complessivamente, i 15 righi" : GoTo Errore
        With frmFoglioLavoro
            L1 = 2 : lb = Label3
            ' Walks the lines backwards. L1 drops at each prefixed line (not starting with a
            ' space), so the last prefixed line pairs with Label3, then Label2, then Label1.
            For i = Rg.Length - 1 To 0 Step -1
                If L1 = 1 Then lb = Label2 Else If L1 = 0 Then lb = Label1
                s = Rg(i).Split(Sgn)(1)
                W = lb.Text.Split("=")(1).Trim
                If Not Rg(i).StartsWith(" ") Then
                    ' A plain number equal to the result is dropped.
                    If Val(s) = Val(W) And Not s.Contains("+") And Not s.Contains("x") Then s = ""
                    If Rg(i).StartsWith("B") And optLa1.Checked Then
                        ' A simple mean of one positive value, or of two terms within Ml, goes
                        ' into column 4 as value(s) joined by cSmS, which Load splits back. The
                        ' line is reduced to Sgn so it is skipped when inserting.
                        If Not s.Contains("+") And Val(s) > 0 Then VetTot(1, 1) = s & cSmS : s = "" : Rg(i) = Sgn
                        If s.Split("+").Length = 2 And s.Length <= Ml Then VetTot(1, 1) = s.Replace("+", cSmS) : s = "" : Rg(i) = Sgn
                    End If
                    If Rg(i).StartsWith("H") And optH1.Checked Then
                        If Not s.Contains("+") And Val(s) > 0 Then VetTot(1, 2) = s & cSmS : s = "" : Rg(i) = Sgn
                        If s.Split("+").Length = 2 And s.Length <= Ml Then VetTot(1, 2) = s.Replace("+", cSmS) : s = "" : Rg(i) = Sgn
                    End If
                End If
                If Not Rg(i).StartsWith(" ") Then L1 = L1 - 1
            Next
            ' Deletes the old block through the Chr(15) row; r = r - 1 makes the loop re-read the
            ' index that removal shifted.
            For r As Int16 = RigoCorrente To .GrSub.RowCount - 1
                s = .GrSub(1, r).Value : .GrSub.Rows.RemoveAt(r) : r = r - 1
                If s = Chr(15) Then Exit For
            Next
            ' Lines followed by a continuation line get a trailing "+".
            For r As Int16 = 0 To Rg.Length - 2
                s = Rg(r + 1)
                If s.StartsWith(" ") Then Rg(r) = Rg(r) & "+"
            Next
            NRR = RigoCorrente - 1
            ' Inserting at RigoCorrente in reverse order leaves the lines in their original order.
            ' NRR ends on the last inserted row, which then receives the results.
            For r As Int16 = Rg.Length - 1 To 0 Step -1
                If Rg(r).EndsWith(Sgn) Then Continue For
                s = Rg(r).Split(Sgn)(1)
                If Not s.Contains("+") And Not s.Contains("x") Then s = ""
                If Rg(r).StartsWith("H") And s = "" Then Continue For
                If Rg(r).StartsWith("B") And s = "" Then Continue For
                If Rg(r).StartsWith("S") And s = "" Then Continue For
                .GrSub.Rows.Insert(RigoCorrente, Rg(r))
                NRR = NRR + 1
            Next
            ' When no line was inserted, a blank row carries the results.
            If NRR = RigoCorrente - 1 Then
                .GrSub.Rows.Insert(RigoCorrente, "") : NRR = NRR + 1
            End If

            ' Closing row: the Chr(15) marker, the lbPartiSimili text, "=" and the three results,
            ' in the layout Load reads.
            .GrSub(1, NRR).Value = Chr(15) : .GrSub(2, NRR).Value = lbPartiSimili.Text
            .GrSub(6, NRR).Value = "="
            .GrSub(3, NRR).Value = VetTot(1, 0) : .GrSub(4, NRR).Value = VetTot(1, 1) : .GrSub(5, NRR).Value = VetTot(1, 2)
        End With
        Comp = "computo"
        FMenu.lbSalva.Enabled = False
        Exit Sub
Errore:
        MsgBox(C) : C = ""
    End Sub
    ''' <summary>
    ''' Adds worksheet lines to Rg. R accumulates the current line's text and A is the term just
    ''' added. With A empty it closes the last line and puts prefixes on this grid's lines, from
    ''' index N0 on.
    ''' </summary>
    Private Sub DisponeSuRighi(ByVal Txt As TextBox, ByRef R As String, Optional ByVal A As String = "", Optional ByVal I As Int16 = -1, Optional ByVal N0 As Int16 = -1)
        '--------------------------------------------------------------------------
        Dim r1 As List(Of String) = New List(Of String), N As Int16, s As String
        If R.StartsWith("+") Then R = R.Substring(1)
        Txt.Text = R : r1 = GetTextBoxLines(Txt) : N = Rg.Length
        ' If adding A made the text wrap, or at the final call, the text before A becomes a new
        ' line and A starts the next one.
        If r1.Count > 1 Or A = "" Then
            ReDim Preserve Rg(N) : Rg(N) = R.Substring(0, R.Length - A.Length) : R = A
        End If
        If A = "" Then
            Dim lb As Label = Me.Label1
            If I = 1 Then
                lb = Me.Label2
            ElseIf I = 2 Then
                lb = Me.Label3
            End If
            ' The prefix depends on the grid and on the label kind (sum, simple mean or weighted),
            ' matching the prefixes Load tests.
            s = lb.Text : s = s.Split("=")(0).Trim
            If I = 0 Then s = "SviL.di"
            If I = 1 Then
                If s.StartsWith("S") Then s = "Bsvl.di"
                If s.StartsWith("Media S") Then s = "Bmed.di"
                If s.StartsWith("Media P") Then s = "BmeP.di"
            End If
            If I = 2 Then
                If s.StartsWith("S") Then s = "Hsvl.di"
                If s.StartsWith("Media S") Then s = "Hmed.di"
                If s.StartsWith("Media P") Then s = "HmeP.di"
            End If

            ' The first line of the grid gets the prefix; following lines get Space(7), the same
            ' width as prefixes such as "Bsvl.di", then Sgn.
            For k As Int16 = N0 To Rg.Length - 1
                If k = N0 Then Rg(k) = s & (Sgn & "") & Rg(k) Else Rg(k) = Space(7) & (Sgn & "") & Rg(k)
            Next
        End If
    End Sub
    ''' <summary>
    ''' For a grid in mean mode, moves each leading "-" from column 0 into column 3, and in weighted
    ''' mode does the same for FGrid1. In sum mode it puts the signs back. Afterwards everything is
    ''' recomputed.
    ''' </summary>
    Private Sub SpostaSegnoMeno(ByVal G As DataGridView)
        '----------------------------------------
        Dim Y As Int16
        If (G Is LGriglie(1) And Not optLa3.Checked) Or (G Is LGriglie(2) And Not optH3.Checked) Then
ScambiaSegniInNegativo:
            For Y = 0 To G.RowCount - 1
                Dim S As String = G(0, Y).Value
                If S Is Nothing Then S = ""
                If S.StartsWith("-") Then
                    G(0, Y).Value = S.Substring(1) : G(3, Y).Value = "-"
                End If
            Next
            If G Is LGriglie(0) Then GoTo Fine
            ' Weighted mode strips FGrid1's signs too; simple mean mode restores FGrid1's signs
            ' instead.
            If optLa2.Checked Or optH2.Checked Then G = LGriglie(0) : GoTo ScambiaSegniInNegativo
            G = LGriglie(0)
        End If
RipristinaSegni:
        For Y = 0 To G.RowCount - 1
            If G(3, Y).Value = "-" Then
                G(0, Y).Value = "-" + G(0, Y).Value : G(3, Y).Value = ""
            End If
        Next
        If G IsNot LGriglie(0) Then
            ' After the sum-mode grid's signs are restored, FGrid1's are restored too unless a
            ' weighted option is checked.
            If Not optLa2.Checked And Not optH2.Checked Then G = LGriglie(0) : GoTo RipristinaSegni
        End If
Fine:
        ' Syncs the editor with the current cell, whose text may have changed, then recomputes all
        ' grids.
        FEdit.TestoEdit(-1, -1) = LGriglie(Index).CurrentCell.Value
        SoloSomma(True, -1)
    End Sub
    Private Sub btnPiu_Click(sender As Object, e As EventArgs) Handles btnMeno.Click, btnPiu.Click
        Dim Y As Int16 = LGriglie(Index).CurrentCell.RowIndex
        ' Plus inserts an empty row above the current one and selects it.
        If sender Is btnPiu Then LGriglie(Index).Rows.Insert(Y) : LGriglie(Index).CurrentCell = LGriglie(Index)(0, Y)
        If sender Is btnMeno Then
            ' Minus never removes the last row.
            If Y < LGriglie(Index).RowCount - 1 Then LGriglie(Index).Rows.RemoveAt(Y)
        End If
        FEdit.TestoEdit(-1, -1) = LGriglie(Index).CurrentCell.Value : FEdit.txtEdit.Focus()
    End Sub

End Class
