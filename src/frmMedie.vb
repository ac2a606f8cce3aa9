''' <summary>
''' Edits one measurement block of the worksheet grid frmFoglioLavoro.GrSub as three parallel
''' editors for lengths, widths and heights, each made of a DataGridView, a GroupBox and a
''' RichTextBox held at the same position in LGriglie, LGruppi and lTesti. On load, the block's rows
''' are read from RigoCorrente down to the row marked ChrW(15) in column 1, and their tagged
''' expressions are split into grid rows by DivideEspressione. SoloSomma then computes the length
''' development and the simple or weighted means, and lbPartiSimili_TextChanged turns them into the
''' total. Grid edits are merged back into the text box by UnisceRighiGriglia, and text edits are
''' re-split into the grid; Index names the active editor, and -1 makes those handlers stand aside.
''' SalvaMedie rebuilds the block's rows in GrSub through DisponeSuRighi and EstraRighi, and the
''' Enabled state of FMenu.lbSalva acts as the unsaved-changes flag checked on closing.
''' </summary>
Public Class frmMedie
    ''' <summary>
    ''' FEdit is the in-cell editor, rebound to whichever grid or label is active. FMenu is the side
    ''' menu whose lbSalva.Enabled doubles as the unsaved-changes flag. FSposta is the row-moving
    ''' panel placed beside the active grid.
    ''' </summary>
    Dim FEdit As New FormEdit, FMenu As New formMenu, FSposta As New formSpostaRighi
    ''' <summary>
    ''' Rg collects the tagged rows built at save time. UltimoRigo is the GrSub row that closes the
    ''' block: either the ChrW(15) row found on load or RigoCorrente itself for a plain row.
    ''' </summary>
    Dim Rg As New List(Of String), UltimoRigo As Short
    ''' <summary>
    ''' The three lists are parallel: position 0 is lengths, 1 widths and 2 heights. Index is the
    ''' active position, or -1 when no grid is active, which makes GestioneCelle and the text-box
    ''' TextChanged handler return early.
    ''' </summary>
    Dim LGriglie As New List(Of DataGridView), LGruppi As New List(Of GroupBox), lTesti As New List(Of RichTextBox), Index As Short = -1
    ''' <summary>
    ''' Adn(i) is the comma-separated list of grid i's evaluated addends, each repeated by its
    ''' multiplier; SoloSomma rebuilds it and MediaPonderata reads it. ag counts Paint events so
    ''' that the first-paint setup runs once.
    ''' </summary>
    Dim Adn() As String = New String(2) {}, ag As Short

    ''' <summary>
    ''' Wires the helper callbacks, fills the parallel lists and styles the grids before Load reads
    ''' any data.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        ' FEdit calls GestioneCelle whenever the editor moves to a cell, and FSposta calls
        ' GestioneFocus after it has moved rows.
        FEdit.GestioneCelle = New D_GestioneCelle(AddressOf GestioneCelle)
        FSposta.GestioneFocus = New D_GestioneFocus(AddressOf GestioneFocus)
        ' The add order must match the grid and text-box lists below, because every method indexes
        ' all three lists with the same Index.
        LGruppi.Add(grpLu) : LGruppi.Add(grpLa) : LGruppi.Add(grpH)
        LGriglie.Add(FGrid1) : LGriglie.Add(FGrid2) : LGriglie.Add(FGrid3)
        lTesti.Add(RichTextBox1) : lTesti.Add(RichTextBox2) : lTesti.Add(RichTextBox3)
        Fonte(, 8)
        For i As Short = 0 To LGruppi.Count - 1
            LGriglie(i).Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            LGriglie(i).Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            ' Making the selection colours equal to the normal colours hides the row highlight.
            LGriglie(i).DefaultCellStyle.SelectionBackColor = LGriglie(i).DefaultCellStyle.BackColor
            LGriglie(i).DefaultCellStyle.SelectionForeColor = LGriglie(i).DefaultCellStyle.ForeColor
            LGriglie(i).MultiSelect = False
            ' The header and cell font is whatever Fnt holds right after this Fonte call.
            Fonte(5, 8) : LGriglie(i).ColumnHeadersDefaultCellStyle.Font = Fnt
            LGriglie(i).DefaultCellStyle.Font = Fnt
        Next

        ' In read-only or no-change mode the editing panel is hidden, the dimension options are
        ' disabled and the expression boxes become read-only.
        If SoloLettura Or NoModifiche Then
            Panel1.Visible = False
            optLa1.Enabled = False : optLa1.Enabled = False : optLa2.Enabled = False : optLa3.Enabled = False
            optH1.Enabled = False : optH2.Enabled = False : optH3.Enabled = False
            RichTextBox1.ReadOnly = True : RichTextBox2.ReadOnly = True : RichTextBox3.ReadOnly = True
        End If
    End Sub

    Private Sub frmMedie_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' FEdit starts on the lengths grid. The menu is built here, and lbPartiSimili_TextChanged
        ' returns while FMenu.lbSalva is still Nothing.
        FEdit.CreaFormEdit(FGrid1)
        CambiaMenu(0)

        'Istruzioni correlate al contesto del Computo per proporre le sigle delle Dimensioni.
        Dim GrSub As DataGridView = frmFoglioLavoro.GrSub, v As String = GrSub(3, RigoCorrente).Value
        If v Is Nothing Then v = ""

        ' Vn gathers each dimension's tagged expression, tag included, as rows are read. fase is
        ' the dimension that untagged continuation rows are appended to.
        Dim Vn(2) As String, fase As Short = 0, G As DataGridView = FGrid1
        ' The loop ends only by Exit For: either at the edited row when its column 0 has no Sgn,
        ' or at the row whose column 1 is ChrW(15). Rows whose column 0 starts with Sgn, or lacks
        ' it, add nothing to Vn but are still checked for that marker.
        For i As Short = RigoCorrente To Short.MaxValue
            v = GrSub(0, i).Value : If v Is Nothing Then v = ""

            ' A current row without Sgn in column 0 is a plain row, so its own columns 3 to 5
            ' become the expressions. A value containing cSmS is a pair turned into a simple mean:
            ' for example, width "2.5" & cSmS & "3.5" gives "Bmed.di" & Sgn & "2.5+3.5".
            If i = RigoCorrente And Not v.Contains(Sgn) Then
                v = GrSub(3, i).Value
                If v <> "" Then Vn(0) = "Svil.di" & Sgn & v

                v = GrSub(4, i).Value
                If v <> "" Then
                    If v.Contains(cSmS) Then : Vn(1) = "Bmed.di" & Sgn & v.Split(cSmS)(0) & "+" &
                            v.Split(cSmS)(1)
                    Else : Vn(1) = "Bsvl.di" & Sgn & v
                    End If
                End If
                v = GrSub(5, i).Value
                If v <> "" Then
                    If v.Contains(cSmS) Then : Vn(2) = "Hmed.di" & Sgn & v.Split(cSmS)(0) & "+" &
                            v.Split(cSmS)(1)
                    Else : Vn(2) = "Hsvl.di" & Sgn & v
                    End If
                End If
                UltimoRigo = RigoCorrente : Exit For
            ElseIf v.StartsWith(Sgn) Or Not v.Contains(Sgn) Then
            ElseIf v.StartsWith("S") Then
                ' The tag's first letter picks the dimension (S for lengths, B for widths, H for
                ' heights), and the whole tagged text starts that dimension's expression.
                fase = 0 : Vn(fase) = v
            ElseIf v.StartsWith("B") Then
                fase = 1 : Vn(fase) = v
            ElseIf v.StartsWith("H") Then
                fase = 2 : Vn(fase) = v
            Else
                ' Any other row is a continuation, such as the Space(7) & Sgn lines written by
                ' DisponeSuRighi, so its text after Sgn extends the current dimension.
                Vn(fase) = Vn(fase) & v.Split(Sgn)(1)
            End If
            ' ChrW(15) in column 1 marks the row that closes the block and carries its totals.
            If GrSub(1, i).Value = ChrW(15) Then UltimoRigo = i : Exit For
        Next

        'Completamento Griglie con l'elaborazione del Blocco
        For f As Short = 0 To 2
            ' Widths and heights default to a plain sum (option 3); the tag overrides this below,
            ' with BmeP/HmeP selecting the weighted mean and Bmed/Hmed the simple mean.
            If f = 0 Then : G = FGrid1
            ElseIf f = 1 Then : G = FGrid2
            ElseIf f = 2 Then : G = FGrid3
            End If
            If f = 1 Then : optLa3.Checked = True
            ElseIf f = 2 Then : optH3.Checked = True
            End If

            ' An empty dimension still gets one row, so its grid always has a cell to edit.
            v = Vn(f)
            If v = "" Then
                G.Rows.Add()
                Continue For
            End If

            If f = 1 Then
                If v.StartsWith("BmeP") Then : optLa2.Checked = True
                ElseIf v.StartsWith("Bmed") Then : optLa1.Checked = True
                End If
            End If
            If f = 2 Then
                If v.StartsWith("HmeP") Then : optH2.Checked = True
                ElseIf v.StartsWith("Hmed") Then : optH1.Checked = True
                End If
            End If
            ' The expression after Sgn is split into grid rows. Passing f also writes it into the
            ' matching text box, whose TextChanged handler does nothing while Index is still -1.
            DivideEspressione(G, v.Split(Sgn)(1), f)
            G.Rows.Add()
        Next

        'Trasferimento dati dal rigo iniziale alle Griglie
        G = FGrid1
        ' The closing row's own values fill only a grid whose first cell is still empty. A cSmS
        ' pair becomes two rows and selects the simple mean: for example, "2" & cSmS & "3" gives
        ' width rows 2 and 3.
        For f As Short = 3 To 5
            v = GrSub(f, UltimoRigo).Value : If v Is Nothing Then v = ""
            If f = 4 Then : G = FGrid2
            ElseIf f = 5 Then : G = FGrid3
            End If
            If G(0, 0).Value <> "" Then Continue For

            ' ReDim Preserve guarantees that Dati(1) exists. Without cSmS it is Nothing, which
            ' compares equal to "", so no second row is added.
            Dim Dati() As String = v.Split(cSmS) : ReDim Preserve Dati(1)
            If Dati(0) <> "" Then G(0, 0).Value = Dati(0)
            If Dati(1) <> "" Then G.Rows.Add(Dati(1))
            If f = 4 And v.Contains(cSmS) Then optLa1.Checked = True
            If f = 5 And v.Contains(cSmS) Then optH1.Checked = True
        Next
        ' Setting this text fires lbPartiSimili_TextChanged.
        lbPartiSimili.Text = GrSub(2, UltimoRigo).Value
        v = GrSub(5, UltimoRigo).Value : If v Is Nothing Then v = ""
        ' A height value containing letters is text rather than a number. In that case column 7 of
        ' the closing row goes into the first length cell and the height cell is cleared.
        If v <> "" And v.ToLower <> v.ToUpper Then
            LGriglie(0)(0, 0).Value = GrSub(7, UltimoRigo).Value
            LGriglie(2)(0, 0).Value = ""
        End If

        GrSub = Nothing

        ' Pinning both the minimum and maximum size fixes the form at 1200 by 700.
        Size = New Point(1200, 700) : MaximumSize = New Point(1200, 700) : MinimumSize = MaximumSize
        CenterToScreen() : Dim col As Short = ColonnaCorrente

        ' Every grid is recomputed once. That recomputation enables Salva and Annulla through
        ' lbPartiSimili_TextChanged, so both are disabled again to start with no pending changes.
        SoloSomma(True)
        FMenu.lbSalva.Enabled = False : FMenu.lbAnnulla.Enabled = False
        ' Under a weighted mean, the multiplier column is hidden on the lengths grid and on the
        ' weighted dimension's grid, matching what optLa1_MouseDown does.
        If optLa2.Checked Or optH2.Checked Then FGrid1.Columns(2).Visible = False
        If optLa2.Checked Then FGrid2.Columns(2).Visible = False
        If optH2.Checked Then FGrid3.Columns(2).Visible = False

        FEdit.AnnullaToolStripMenuItem.Enabled = False
        FEdit.RipristinaToolStripMenuItem.Enabled = False
        ' Undo and redo start disabled, and paste is offered only when the clipboard holds text.
        If Clipboard.GetText <> "" Then FEdit.IncollaToolStripMenuItem.Enabled = True
    End Sub

    Private Sub frmMedie_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' The dialog's answer comes back in msgResult as one of the Mess captions.
        Dim Mess() As String = {"Salva", "Non Salvare", "Annulla"}, avviso As String = "Alcuni dati sono stati modificati."
        If FMenu.lbSalva.Enabled Then
            formMessaggi(Mess) = "Attenzione. Sono state effettuate modifiche."
            formMessaggi.Text = "Medie e Sviluppi Lineari" : formMessaggi.ShowDialog()
            ' Annulla keeps the form open. Any answer other than Non Salvare saves, and if
            ' SalvaMedie clears Y the save has failed, so the form also stays open.
            If msgResult = Mess(2) Then e.Cancel = True : Exit Sub
            If msgResult <> Mess(1) Then
                Dim Y As String = Mess(0)
                SalvaMedie(Y) : If Y = "" Then e.Cancel = True : Exit Sub
            End If
        End If
        Dispose()
    End Sub

    'Griglia----------------------------------------------------------------------
    Public Delegate Sub D_GestioneCelle(ByVal C As Short, ByVal R As Short)
    ''' <summary>
    ''' FSposta calls back through this delegate with the grid whose rows it changed and a row
    ''' number.
    ''' </summary>
    Public Delegate Sub D_GestioneFocus(ByVal G As DataGridView, ByVal R As Short)
#Region "Menu dinamico"
    Private Sub CambiaMenu(ByVal I As Short)
        ' Places the side menu at the left edge of the lengths group, with Chiudi, Salva e Chiudi
        ' and Annulla Modifiche entries. It also hands FEdit the menu's Salva and Annulla labels
        ' so that edits can enable them.
        Dim M() As String, x As Short = grpLu.Left - 2 : FMenu.AzzeraMenu()

        M = {"C H I U D I|30", ".|1", "[btn9],Salva e Chiudi",
             "[btn9]ANNULLA MODIFICHE", "|1", "."}

        FMenu.lbVersione.Height = 0
        CreaOggetto(FMenu, Me, , , x, ClientSize.Height, , "LTB")
        FMenu.CreaListaMenu(M) : FEdit.btnSalva = FMenu.lbSalva : FEdit.btnAnnulla = FMenu.lbAnnulla

        ' Every menu control routes its clicks to ClicMenu.
        For Each objMenu As Control In FMenu.Controls
            AddHandler objMenu.Click, AddressOf ClicMenu
            If objMenu.Text = "Medie Semplici" Then objMenu.BackColor = Color.Yellow
        Next
    End Sub
    Public Sub ClicMenu(ByVal sender As Object, ByVal e As EventArgs)
        ' A yellow item is the one already selected, so clicking it again does nothing.
        If CType(sender.BackColor, Color) = Color.Yellow Then Exit Sub
        ' Rif is the item's reference text from formMenu.txtMenu; its prefix picks the action.
        Dim Rif As String = formMenu.txtMenu(sender, -1, "")
        If Rif.StartsWith("chiudi") Then
            Me.Close()
        ElseIf Rif.StartsWith("salva") Then
            ' SalvaMedie clears Rif when the save is refused. After a good save it has already
            ' disabled lbSalva, so closing does not prompt again.
            Me.Location = New Point(1200, 700) : SalvaMedie(Rif)
            If Rif = "" Then Exit Sub
            Comp = "computo" : Me.Close()
        Else
            ' An annulla item closes the form; any other item becomes the yellow selection.
            If Rif.StartsWith("annulla") Then Me.Close()
            For Each objMenu As Control In FMenu.Controls
                If formMenu.txtMenu(objMenu, 7, "") = Rif Then : objMenu.BackColor = Color.Yellow
                Else : objMenu.BackColor = FMenu.BackColor
                End If
            Next
        End If
    End Sub
#End Region

    Private Sub FGrid1_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles FGrid1.CellMouseUp, FGrid2.CellMouseUp, FGrid3.CellMouseUp
        Dim G As DataGridView = sender
        Dim k As String = G.Name
        ' The grid index comes from the last character of the control name, so FGrid2 gives 1. The
        ' handler is also called directly with e set to Nothing, which it never reads.
        Dim I As Short = CShort(Val(k.Substring(k.Length - 1))) - 1
        Dim GBox As GroupBox = grpLu
        If I = 1 Then
            GBox = grpLa
        ElseIf I = 2 Then
            GBox = grpH
        End If

        ' The current cell is read before the early exit, so the grid must already have one.
        Dim C As Short = LGriglie(I).CurrentCell.ColumnIndex, R As Short = LGriglie(I).CurrentCell.RowIndex
        ' Clicking inside the grid that is already active leaves the editor where it is.
        If I = Index Then Exit Sub
        Index = I

        ' Activating a grid moves the editor, the button panel and the row mover into that grid's
        ' group box, just below its header row.
        FEdit.CreaFormEdit(LGriglie(I), , False)
        LGruppi(I).Controls.Add(Panel1) : Panel1.Left = 2 : Panel1.Top = LGriglie(I).Top + LGriglie(I).ColumnHeadersHeight

        CreaOggetto(FSposta, GBox, LGriglie(I).Top, LGriglie(I).Left)
        FSposta.Top = LGriglie(I).Top + LGriglie(I).ColumnHeadersHeight
        FSposta(True, False, False, True) = LGriglie(I) : FSposta.Enabled = Not SoloLettura

        FEdit.CellaGrigliaAttiva(C, R)
    End Sub
    Private Sub GestioneCelle(ByVal C As Short, ByVal R As Short)
        ' Called by FEdit on each cell move. It picks the input format for the target column,
        ' passes it unchanged to FEdit.DefDatiCella and then moves the grid's current cell.
        If Index = -1 Then Exit Sub
        Dim F() As String = New String() {"1;0;n¨48¨¨.+¨¨;0", "", "1;0;n¨4¨¨¨¨;0"}, Qm As String = ""
        If SoloLettura Or NoModifiche Then
            F = New String() {"1;0;¨¨¨¨¨;0;1", "", "1;0;¨¨¨¨¨;0;1"}
        End If

        ' Short.MinValue is a request to merge the grid rows back into the text box. Column 1
        ' holds only the "x" or "er" markers set by SoloSomma and is never edited.
        If C = Short.MinValue Then
            UnisceRighiGriglia() : Exit Sub
        ElseIf C = 1 Or C < 0 Then
            Exit Sub
        End If

        ' Removing "-" from the column 0 format bars subtractions wherever a mean applies: lengths
        ' under a weighted mean, and widths or heights under either mean.
        Qm = F(0).Replace("-", "")
        If Index = 0 And (optLa2.Checked Or optH2.Checked) Then F(0) = Qm
        If Index = 1 And (optLa1.Checked Or optLa2.Checked) Then F(0) = Qm
        If Index = 2 And (optH1.Checked Or optH2.Checked) Then F(0) = Qm

        ' Qm is reused here as "-2" when the multiplier column is visible and "-0" otherwise,
        ' appended to the cells FEdit skips.
        Dim Dx() As Short = New Short() {0, 0, FGrid1.ColumnCount - 1} : Qm = "-0"
        If LGriglie(Index).Columns(2).Visible Then Qm = "-2"
        FEdit.CelleDaSaltare(Dx) = ",1," & Qm : FEdit.DefDatiCella(False) = F(C)

        LGriglie(Index).CurrentCell = LGriglie(Index).Item(C, R)
    End Sub

    ''' <summary>
    ''' Runs on MouseDown, before the button checks itself, so it can refuse the change and checks
    ''' the button itself only when the change is accepted. Names ending in 1, 2 and 3 select simple
    ''' mean, weighted mean and plain sum; names containing H act on heights (grid 2), the others on
    ''' widths (grid 1).
    ''' </summary>
    Private Sub optLa1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles optLa1.MouseDown, optLa2.MouseDown, optLa3.MouseDown, optH1.MouseDown, optH2.MouseDown, optH3.MouseDown
        Dim rd As RadioButton = sender
        If rd.Checked Then Exit Sub
        Dim k As String = rd.Name, j As Short = 1, h As Short = 1

        If k.Contains("H") Then h = 2 Else h = 1
        Dim NegL As Boolean = False, MltL As Boolean = False, MxMlt As Boolean = False
        Dim AltezzaForm As Short = 650, Nt As String, Ms As Short

        ' For either mean, the target grid is scanned for subtractions and multipliers, skipping
        ' its last row.
        If Not k.EndsWith("3") Then
            For i As Short = 0 To LGriglie(h).Rows.Count - 2
                Dim s As String = LGriglie(h)(0, i).Value, Molt As String = LGriglie(h)(2, i).Value
                If s IsNot Nothing AndAlso s.Contains("-") Then NegL = True : MxMlt = True
                If Val(Molt) > 0 Then MltL = True : MxMlt = True
            Next
            If k.EndsWith("1") Then
                ' A simple mean is refused when any addend is subtracted.
                If NegL Then MsgBox("Opzione consentita solo se tra gli addendi non ci sono elementi in detrazione.") : Exit Sub
            End If
        End If

        If Not k.EndsWith("2") Then LGriglie(h).Columns(2).Visible = True
        ' A weighted mean first shows a report on both conditions for the lengths grid and the
        ' target grid. Any failure, recorded in NegL, MltL or MxMlt, cancels the change after the
        ' report.
        If k.EndsWith("2") Then
            k = "Larghezze" : If h = 2 Then k = "Altezze"
            k = "¶¶Relativamente alle " & k & ":¶"
            k &= "\t 1) Assenza di Elementi in detrazione"
            If NegL Then k &= " (Condizione non verificata.)" Else k &= " (Condizione verificata.)"
            k &= "¶\t 2) Assenza di moltiplicatori" : If MltL Then k &= " (Condizione non verificata.)" Else k &= " (Condizione verificata.)"

            Nt = "\b L'Opzione " + Chr(34) + "Media Ponderata" + Chr(34) + " è consentita solo se sono rispettate le seguanti condizioni:"

            ' NegL and MltL are reused for the lengths grid, while MxMlt keeps the target grid's
            ' result.
            NegL = False : MltL = False
            For i As Short = 0 To FGrid1.Rows.Count - 2
                Dim s As String = FGrid1(0, i).Value, Molt As String = FGrid1(2, i).Value
                If s IsNot Nothing AndAlso s.Contains("-") Then NegL = True
                If Val(Molt) > 0 Then MltL = True
            Next

            Nt &= "¶¶Relativamente alle lunghezze:"
            Nt &= "¶\t 1) Assenza di Elementi in detrazione"
            If NegL Then Nt &= " (Condizione non verificata.)" Else Nt &= " (Condizione verificata.)"
            Nt &= "¶\t 2) Assenza di moltiplicatori" : If MltL Then Nt &= " (Condizione non verificata.)" Else Nt &= " (Condizione verificata.)"
            Nt &= k

            If NegL Or MltL Or MxMlt Then
                Nt &= "¶¶\b Operazione annullata perchè non tutte le condizioni sono rispettate."
                Nt &= "¶ Ripetere la richiesta dopo avere effettuato le necessarie modifiche."
            Else
                ' When every condition holds, the report is replaced by the rules on addend counts
                ' that MediaPonderata applies.
                Nt = "\b Avvertenze:" : AltezzaForm = 750
                Nt &= "¶¶\b La media Ponderata verrà regolarmente eseguita se e solo se:"
                Nt &= "¶¶\t 1) il numero degli Addendi in " &
                    Chr(34) & "Lunghezza" & Chr(34) & " è UGUALE a quello degli addendi in " &
                    Chr(34) & "Larghezza (B)" & Chr(34) & " e/o in ""Altezza (H)"","
                Nt &= "¶\t      In tal caso gli Addendi di (B) e/o di (H) saranno essi stessi segmenti di larghezza e/o altezza costanti o già mediati."
                Nt &= "¶¶\t 2) il numero degli Addendi in " &
                    Chr(34) & "Lunghezza" & Chr(34) & " è INFERIORE di UNO a quelli in " &
                    Chr(34) & "Larghezza (B)" & Chr(34) & " e/o in " & Chr(34) & "Altezza(H)" & Chr(34) & ","
                Nt &= "¶\t      In tal caso gli addendi in B() e/o in (H) saranno i valori degli estremi dei segmenti corrispondenti agli Addendi in " &
                    Chr(34) & "Lunghezza" & Chr(34) & "."
            End If
            formMessaggi(E:={"O.K."}) = Nt : formMessaggi.Text = "Gestione Medie Ponderate" : formMessaggi.ShowDialog()
            If NegL Or MltL Or MxMlt Then Exit Sub
            ' A weighted mean takes no multipliers, so both multiplier columns are hidden.
            FGrid1.Columns(2).Visible = False : LGriglie(h).Columns(2).Visible = False
        End If

        ' The editor stays on its row when the target grid is already active; otherwise it is
        ' rebound to that grid and starts on row 0.
        Dim x As Short = 0 : If Index = h Then x = LGriglie(h).CurrentCell.RowIndex
        If Not (Index = h) Then FEdit.CreaFormEdit(LGriglie(h)) : Index = h : x = 0
        rd.Checked = True : LGriglie(h).CurrentCell = LGriglie(h).Item(0, x)
        ' The lengths grid's multiplier column is visible only while neither dimension uses a
        ' weighted mean.
        FEdit.CellaGrigliaAttiva(0, x) : FGrid1.Columns(2).Visible = Not optLa2.Checked And Not optH2.Checked

        SoloSomma()
    End Sub

    'Somma------------------------------------------------------------------------
    Private Sub lbPartiSimili_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbPartiSimili.TextChanged
        ' Returns until the menu exists and a result containing "=" is in Label1.
        If FMenu.lbSalva Is Nothing Then Exit Sub
        If Not Label1.Text.Contains("=") Then Exit Sub

        ' An empty parts count means 1. Otherwise CalcolaEspressione evaluates the text into V,
        ' and text starting with a or c is shown as it is instead of a number.
        Dim p As String = lbPartiSimili.Text.ToLower, V As Double = 1
        If p <> "" Then : Dim Tst As Short = 0 : CalcolaEspressione(p, V, Tst) : End If
        lbRisultato.Text = "= " & V.ToString("0.000", nfi) : If p.StartsWith("a") Or p.StartsWith("c") Then lbRisultato.Text = p

        ' Each dimension factor is the label's value after "=", or 1 when that value is missing or
        ' not positive, such as the -1 shown for a mean with no addends. For example, parts 2,
        ' length 10, width mean 3 and no heights give 2 x 10 x 3 x 1 = 60.
        Dim Ps_1 As String = "1" : If Label1.Text.Contains("=") Then If Val(Label1.Text.Split("=")(1)) > 0 Then Ps_1 = Label1.Text.Split("=")(1)
        Dim Ps_2 As String = "1" : If Label2.Text.Contains("=") Then If Val(Label2.Text.Split("=")(1)) > 0 Then Ps_2 = Label2.Text.Split("=")(1)
        Dim Ps_3 As String = "1" : If Label3.Text.Contains("=") Then If Val(Label3.Text.Split("=")(1)) > 0 Then Ps_3 = Label3.Text.Split("=")(1)

        lbTotale.Text = (V * Val(Ps_1) * Val(Ps_2) * Val(Ps_3)).ToString(sDecim, nfi)
        ' A "(" in any label comes from a MediaPonderata error message, so the total becomes
        ' Errore.
        If Label1.Text.Contains("(") Or Label2.Text.Contains("(") Or Label3.Text.Contains("(") Then lbTotale.Text = "Errore"
        ' Every recomputation counts as a change and enables Salva and Annulla.
        FMenu.lbSalva.Enabled = True : FMenu.lbAnnulla.Enabled = True
    End Sub
    ''' <summary>
    ''' With Flag set, all three grids are recomputed; otherwise only the active one. Each non-empty
    ''' row is evaluated and added to Adn as many times as its multiplier, and the dimension's label
    ''' then shows the sum, the simple mean or the weighted mean.
    ''' </summary>
    Private Sub SoloSomma(Optional ByVal Flag As Boolean = False)
        Dim V As Double : Dim Pss(2) As Short
        For i As Short = 0 To 2
            If Not Flag And i <> Index Then Continue For
            Adn(i) = "" : Dim G As DataGridView = LGriglie(i), s As Single = 0, c As Short = 0
            ' Column 1 is cleared first so that stale "x" or "er" markers disappear.
            For r As Short = 0 To G.RowCount - 1 : G(1, r).Value = "" : Dim Tx As String = G(0, r).Value
                If Tx = "" Then Continue For
                Dim Sg As String = ""
                ' The leading minus is noted before CalcolaEspressione, which can rewrite Tx, and
                ' is put back in front of the text the call leaves.
                If Tx.StartsWith("-") Then Sg = "-"
                Dim Vn As String = G(2, r).Value : Dim p As Short = 0 : CalcolaEspressione(Tx, V, p)
                ' Evaluated text starting with correggi marks a bad row. The row gets "er", the
                ' labels show Errore, and later rows and the total are left untouched.
                If Tx.StartsWith("correggi") Then G(1, r).Value = "er" : EtichettaErrore() : Exit Sub
                Tx = Sg & Tx
                ' A blank or 0 multiplier counts once; a real multiplier is flagged with "x" in
                ' column 1.
                Pss(i) = Val(G(2, r).Value) : If Pss(i) = 0 Then Pss(i) = 1 Else G(1, r).Value = "x"

                ' "@" in the evaluated text becomes a separator, so one row can give several
                ' addends. For example, a row 2.5 with multiplier 3 adds ",2.5,2.5,2.5".
                Tx = Tx.Replace("@", ",") : Adn(i) &= "," & Tx
                For x As Short = 1 To Pss(i) - 1 : Adn(i) &= "," & Tx : Next
            Next
            If Not Adn(i) = "" Then Adn(i) = Adn(i).Substring(1)

            s = 0 : Dim Add() As String = Adn(i).Split(","), St As String = "Sviluppo Lineare = "
            ' Splitting an empty list yields one empty element, so the count is forced to 0.
            c = Add.Length : If Adn(i) = "" Then c = 0
            For x As Short = 0 To c - 1 : s += Val(Add(x)) : Next

            ' For lengths, the weighted means that depend on them are refreshed. Outside a full
            ' recompute the loop then stops, since the other width and height results do not use
            ' lengths.
            If i = 0 Then
                lbLu.Text = "Numero Addendi = " & c.ToString : Label1.Text = St & s.ToString(sDecim, nfi)
                If Flag Then Continue For
                If optLa2.Checked Then MediaPonderata(1)
                If optH2.Checked Then MediaPonderata(2)
                Exit For
            End If
            If i = 1 Then
                lbLa.Text = "Numero Addendi = " & c.ToString
                If optLa2.Checked Then
                    St = "Media Ponderata = " : MediaPonderata(1) : Continue For
                Else
                    ' A simple mean of a single addend divides by 2, so width 3 gives 1.50. The
                    ' mean is rounded to two decimals, and no addends gives -1. With neither mean
                    ' chosen, the label shows the plain sum.
                    If c = 1 And optLa1.Checked Then c = 2
                    If optLa1.Checked Then
                        St = "Media Semplice = " : If c > 0 Then s /= c : s = CSng(s.ToString("0.00")) Else s = -1
                    End If : Label2.Text = St & s.ToString(sDecim, nfi)
                End If
            End If

            If i = 2 Then
                lbH.Text = "Numero Addendi = " & c.ToString
                If optH2.Checked Then
                    St = "Media Ponderata = " : MediaPonderata(2)
                Else
                    If c = 1 And optH1.Checked Then c = 2
                    If optH1.Checked Then
                        St = "Media Semplice = " : If c > 0 Then s /= c : s = CSng(s.ToString("0.00")) Else s = -1
                    End If : Label3.Text = St & s.ToString(sDecim, nfi)
                End If
            End If
        Next
        ' The total is refreshed from the new labels.
        lbPartiSimili_TextChanged(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Writes Errore into the active dimension's count and result labels and into the total,
    ''' keeping the label prefix of the chosen option.
    ''' </summary>
    Private Sub EtichettaErrore()
        Dim L As Label = lbLu, l1 As Label = Label1, St As String = "Sviluppo Lineare = "
        Select Case Index
            Case 1 : L = lbLa : l1 = Label2
                If optLa2.Checked Then St = "Media Ponderata = "
                If optLa1.Checked Then St = "Media Semplice = "
            Case 2 : L = lbH : l1 = Label3
                If optH2.Checked Then St = "Media Ponderata = "
                If optH1.Checked Then St = "Media Semplice = "
        End Select
        L.Text = "Numero Addendi = Errore" : l1.Text = St & "Errore" : lbTotale.Text = "Errore"
    End Sub
    ''' <summary>
    ''' Computes the weighted mean of widths (I = 1) or heights (I = 2) over the lengths in Adn(0):
    ''' the sum of each length times its paired value, divided by the sum of lengths. Equal counts
    ''' pair each value with a length. One value more than the lengths treats the values as segment
    ''' ends and pairs each length with the average of two consecutive ends. Any other count gives
    ''' an error message.
    ''' </summary>
    Private Sub MediaPonderata(ByVal I As Short)
        If I = 0 Then Stop
        Dim L As Label = Label2, x As String = "Larghezze"
        If I = 2 Then L = Label3 : x = "Altezze"
        Dim Ma() As String = Adn(0).Split(","), Mb() As String = Adn(I).Split(",")

        Dim Bm(Mb.Length - 1) As Single
        If Ma.Length < Mb.Length - 1 Then L.Text = "Media Ponderata = Errore (" & x & " < Lunghezze-1)" : Exit Sub
        If Ma.Length > Mb.Length Then L.Text = "Media Ponderata = Errore (" & x & " > Lunghezze)" : Exit Sub
        If Mb.Length > Ma.Length Then
            For I = 0 To Mb.Length - 2 : Bm(I) = CSng((Val(Mb(I)) + Val(Mb(I + 1))) / 2) : Next
        Else : For I = 0 To Mb.Length - 1 : Bm(I) = Val(Mb(I)) : Next
        End If

        Dim Sa As Single = 0, Sb As Single = 0
        ' For example, lengths 2 and 3 with widths 4, 6 and 8 give paired values 5 and 7, so (2x5
        ' + 3x7) / 5 = 6.2. With widths 4 and 6 the result is (8 + 18) / 5 = 5.2.
        For I = 0 To Ma.Length - 1 : Sa += Val(Ma(I)) : Sb += Val(Ma(I)) * Bm(I) : Next

        Sa = Sb / Sa
        L.Text = "Media Ponderata = " & Sa.ToString(sDecim, nfi)
    End Sub

    'Comuni-----------------------------------------------------------------------
    Private Sub btnMove1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMove1.Click, btnMove2.Click
        'spostamento Righi della griglia attiva
        Dim s As Short = -1 : If sender Is btnMove2 Then s = 1
        ' Moves the active grid's current row up (btnMove1) or down (btnMove2). A grid must be
        ' active, since Index is used directly as a list position.
        Dim G As DataGridView = LGriglie(Index)
        ' Annulla follows whatever Salva state SpostaRighi leaves, and the editor is then placed
        ' on the moved cell.
        formSpostaRighi.SpostaRighi(G, s, FMenu.lbSalva) : FMenu.lbAnnulla.Enabled = FMenu.lbSalva.Enabled
        Dim c As Short = G.CurrentCell.ColumnIndex, r As Short = G.CurrentCell.RowIndex
        FEdit.CellaGrigliaAttiva(c, r)
    End Sub

    'GridSub----------------------------------------------------------------------
    Private Sub SalvaMedie(ByRef Y As String)
        ' Lsm is the worksheet limit that a two-value text must fit before it is packed into one
        ' cell.
        Dim Lsm As Short = frmFoglioLavoro.Lsm
        Dim s As String = lbTotale.Text, Lk As String = "", v As String = ""

        ' Every failure path clears Y, which is how FormClosing and ClicMenu know the save was
        ' refused.
        If s = "Errore" Then
            MsgBox("Prima di salvare occorre correggere gli errori di INPUT nei righi segnalati in Seconda colonna con la sigla ""er"".") : Y = "" : Exit Sub
        End If

        ' A total longer than 11 characters is rejected.
        If Not s.Length <= 11 Then
            Y = "Il risultato delle operazioni In corso (" & s & ") non può essere accettato perchè è un numero con più di 11 cifre."
            GoTo UscitaImp
        End If

        ' Dt(1, i) holds the value written to column 3 + i of the closing row.
        Dim Dt(1, 2) As String, G As DataGridView = FGrid1, lb As Label = Label1
        Dim Tst() As String = {"", ChrW(15), Label1.Text, Label1.Text, Label1.Text, "", "="}

        Rg.Clear()
        For i As Short = 0 To 2
            If i = 1 Then G = FGrid2 : lb = Label2
            If i = 2 Then G = FGrid3 : lb = Label3

            ' A dimension with empty text adds no rows and leaves its closing value empty.
            Lk = lTesti(i).Text : If Lk = "" Then Continue For

            ' The stored value is the label's result. When the text is more than that single
            ' number, the result's point becomes a comma: text 2+3 (Val 2) against result 5.00
            ' gives "5,00".
            DisponeSuRighi(Lk, i) : s = lb.Text : s = s.Split("=")(1).Trim
            If Val(Lk) = Val(s) Then Dt(1, i) = s Else Dt(1, i) = s.Replace(".", ",")
        Next
        ' The rebuilt block may span at most 15 rows.
        If Rg.Count > 15 Then Y = "Input troppo lungo. Il blocco medio non deve superare, complessivamente, i 15 righi" : GoTo UscitaImp

        'Se il Blocco è stato modificato, si procede con i dati della griglia
        With frmFoglioLavoro
            ' Rg is walked backward so that the tagged head rows meet the dimensions from heights
            ' down to lengths. F steps down after each head row, meaning each row that does not
            ' start with a space.
            Dim F As Short = 2 : lb = Label3
            For I As Short = Rg.Count - 1 To 0 Step -1
                If F = 1 Then
                    lb = Label2
                ElseIf F = 0 Then
                    lb = Label1
                End If
                v = Rg(I).Split(Sgn)(1) : Lk = lb.Text.Split("=")(1).Trim

                If Not Rg(I).StartsWith(" ") Then
                    ' A head row that is just its result, with no + or x, needs no expression row
                    ' and is blanked.
                    If Val(v) = Val(Lk) And Not v.Contains("+") And Not v.Contains("x") Then v = ""
                End If

                'Le Somme disponibili vengono collocate nel newGridSub
                If Not Rg(I).StartsWith(" ") Then
                    ' With a simple mean, a single positive value, or a two-term sum that fits
                    ' Lsm, goes into the closing row as a cSmS pair, the reverse of the parsing in
                    ' Load. The row is then reduced to Sgn so that the insertion loop skips it:
                    ' for example, 2.5+3.5 becomes "2.5" & cSmS & "3.5".
                    If Rg(I).StartsWith("B") And optLa1.Checked Then
                        If Not v.Contains("+") And Val(v) > 0 Then Dt(1, 1) = v & cSmS : v = "" : Rg(I) = Sgn
                        If v.Split("+").Length = 2 And v.Length <= Lsm Then Dt(1, 1) = v.Replace("+", cSmS) : v = "" : Rg(I) = Sgn
                    End If
                    If Rg(I).StartsWith("H") And optH1.Checked Then
                        If Not v.Contains("+") And Val(v) > 0 Then Dt(1, 2) = v & cSmS : v = "" : Rg(I) = Sgn
                        If v.Split("+").Length = 2 And v.Length <= Lsm Then Dt(1, 2) = v.Replace("+", cSmS) : v = "" : Rg(I) = Sgn
                    End If
                End If

                If Not Rg(I).StartsWith(" ") Then F -= 1
            Next

            ' The old block is removed from RigoCorrente through its ChrW(15) row. I -= 1 keeps
            ' the index on the row that slides into place.
            For I As Short = RigoCorrente To .GrSub.RowCount - 1
                v = .GrSub(1, I).Value : .GrSub.Rows.RemoveAt(I) : I -= 1
                If v = ChrW(15) Then Exit For
            Next

            ' A tracks the last inserted row, so A = RigoCorrente - 1 means nothing was inserted.
            Dim A As Short = RigoCorrente - 1
            ' Inserting backward at RigoCorrente leaves the rows in their original order. Head
            ' rows consumed into the closing row, or holding a single value, are skipped, while
            ' continuation rows always go in.
            For I As Short = Rg.Count - 1 To 0 Step -1
                If Rg(I).EndsWith(Sgn) Then Continue For
                v = Rg(I).Split(Sgn)(1) : If Not v.Contains("+") And Not v.Contains("x") Then v = ""
                If Rg(I).StartsWith("H") And v = "" Then Continue For
                If Rg(I).StartsWith("B") And v = "" Then Continue For
                If Rg(I).StartsWith("S") And v = "" Then Continue For

                .GrSub.Rows.Insert(RigoCorrente, Rg(I)) : A += 1
            Next

            ' The last inserted row, or a new empty one, becomes the closing row carrying the
            ' marker, the parts count, "=" and the three values, so it can also hold the last
            ' expression line.
            If A = RigoCorrente - 1 Then .GrSub.Rows.Insert(RigoCorrente, "") : A += 1
            .GrSub(1, A).Value = ChrW(15) : .GrSub(2, A).Value = lbPartiSimili.Text
            .GrSub(6, A).Value = "=" : .GrSub(3, A).Value = Dt(1, 0) : .GrSub(4, A).Value = Dt(1, 1)
            .GrSub(5, A).Value = Dt(1, 2)

            Dim zs As Short = RigoCorrente : RigoCorrente = A : RigoCorrente = zs
        End With
        ' Disabling Salva marks the block as saved, so closing does not prompt.
        Comp = "computo" : FMenu.lbSalva.Enabled = False
        Exit Sub
UscitaImp:
        ' Shows the reason and clears Y so that callers treat the save as failed.
        MsgBox(Y) : Y = ""
    End Sub
    ''' <summary>
    ''' Appends dimension I's text to Rg as wrapped rows, each with Sgn before its text. The first
    ''' row is tagged from the label's prefix and the rest are indented by Space(7); for example,
    ''' "Media Semplice = 1.50" in Label2 gives the tag "Bmed.di".
    ''' </summary>
    Private Sub DisponeSuRighi(ByVal R As String, ByVal I As Short)
        Dim L As Label = Label1 : If I = 1 Then L = Label2 Else If I = 2 Then L = Label3
        ' Lengths are always tagged SviL.di. Load tests only the first letter, so this still reads
        ' back as lengths.
        Dim St As String = L.Text : St = St.Split("=")(0).Trim : If I = 0 Then St = "SviL.di"
        If I = 1 Then
            If St.StartsWith("S") Then St = "Bsvl.di"
            If St.StartsWith("Media S") Then St = "Bmed.di"
            If St.StartsWith("Media P") Then St = "BmeP.di"
        End If
        If I = 2 Then
            If St.StartsWith("S") Then St = "Hsvl.di"
            If St.StartsWith("Media S") Then St = "Hmed.di"
            If St.StartsWith("Media P") Then St = "HmeP.di"
        End If

        Dim Ix As New List(Of String)
        EstraRighi(I, Ix)
        For h As Short = 0 To Ix.Count - 1
            If h = 0 Then : Ix(h) = St & Sgn & Ix(h)
            Else : Ix(h) = Space(7) & Sgn & Ix(h)
            End If
            Rg.Add(Ix(h))
        Next
    End Sub
    ''' <summary>
    ''' Inserts a blank row above the current one, or removes the current row unless it is the last
    ''' and then rebuilds the text box through UnisceRighiGriglia. In both cases the editor is
    ''' reloaded from the current cell.
    ''' </summary>
    Private Sub btnPiu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPiu.Click, btnMeno.Click
        If Index = -1 Then Exit Sub
        Dim R As Short = LGriglie(Index).CurrentCell.RowIndex
        If sender Is btnPiu Then LGriglie(Index).Rows.Insert(R) : LGriglie(Index).CurrentCell = LGriglie(Index)(0, R)
        If sender Is btnMeno Then
            If R = LGriglie(Index).RowCount - 1 Then Exit Sub
            LGriglie(Index).Rows.RemoveAt(R) : UnisceRighiGriglia()
        End If
        FEdit.TestoEdit(, ) = LGriglie(Index).CurrentCell.Value : FEdit.txtEdit.Focus()
    End Sub
    Private Sub lbPartiSimili_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbPartiSimili.Click
        If SoloLettura Or NoModifiche Then Exit Sub
        ' Moves the editor onto the parts-count label. Setting Index to -1 keeps GestioneCelle and
        ' the text-box handler from acting on a grid while the label is edited.
        FEdit.CreaFormEdit(lbPartiSimili, , , True)
        FEdit.DefDatiCella(False) = "1;0;E¨w¨¨scatr^%.+-xX/()¨¨;0"
        FEdit.CellaGrigliaAttiva(0, 0)
        Index = -1 : FEdit.txtEdit.TextAlign = HorizontalAlignment.Left
    End Sub
    Private Sub frmSemisomma_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The count check covers Resize firing before the constructor fills LGruppi. The width
        ' beside the menu is split into three slots: a 1184-pixel client with a 200-pixel menu
        ' gives (1184 - 200 - 2) / 3, about 327 per slot, with groups 325 wide.
        If LGruppi.Count = 0 Then Exit Sub
        Dim Ltot As Short = (ClientSize.Width - FMenu.Width - 2) / 3
        LGruppi(0).Width = Ltot - 2
        For i As Short = 1 To LGruppi.Count - 1
            LGruppi(i).Left = LGruppi(i - 1).Left + Ltot : LGruppi(i).Width = Ltot - 2
        Next
    End Sub
    ''' <summary>
    ''' Sets up a five-column grid with fixed headers and wrapping rows. A width of -1 hides a
    ''' column, 0 makes it fill, and columns 1 and 2 are centred.
    ''' </summary>
    Private Sub ImpostaGriglie(ByVal G As DataGridView)
        Dim L() As Short = New Short() {200, 110, 80, 300, 0}, s() As String = {"Richiedente", "Promemoria", "Destinatario", "Contatti", "Note"}
        G.AllowUserToAddRows = False : G.ColumnCount = L.Length : G.ColumnHeadersHeight = 30
        For i As Short = 0 To G.ColumnCount - 1
            If L(i) = -1 Then G.Columns(i).Visible = False : Continue For
            G.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable : G.Columns(i).Width = L(i)
            G.Columns(i).Name = s(i) : G.Columns(i).HeaderText = s(i).Replace("¶", vbCrLf)
            If L(i) = 0 Then G.Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            If i = 1 Or i = 2 Then
                G.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                G.Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            End If
        Next
        Fonte(3, 10) : G.Columns(0).DefaultCellStyle.Font = Fnt
        G.Columns(3).DefaultCellStyle.Font = Fnt : G.Columns(4).DefaultCellStyle.Font = Fnt
        G.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        G.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
        G.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or
                    AnchorStyles.Left Or AnchorStyles.Right
    End Sub

    Private Sub frmSemisomma_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Only the first Paint activates the lengths grid at cell 0,0 and focuses the editor;
        ' later paints just increment ag.
        ag += 1 : If ag > 1 Then Exit Sub
        FGrid1.CurrentCell = FGrid1(0, 0) : FGrid1_CellMouseUp(FGrid1, Nothing)
        FEdit.txtEdit.Focus()
    End Sub

#Region "Elaborazione di Espressioni"
    ''' <summary>
    ''' Splits an expression into grid rows, turning "-" into "+-" so that splitting on "+" keeps
    ''' signs. Plain terms collect into one row until it would pass t = 48 characters; a term with x
    ''' becomes its own row of value, "x" and multiplier; a "(" opens a bracket that gathers terms
    ''' until the term with x closes it. For example, "2+3+(4+5)x2" gives the rows "2+3" and "4+5",
    ''' "x", "2".
    ''' </summary>
    Private Sub DivideEspressione(ByVal G As DataGridView, ByVal A As String, Optional ByVal i As Short = -1)
        If i = -1 Then i = Index
        G.Rows.Clear()
        ' An empty or Nothing A reads the text box; any other A is written into it. The parameter
        ' i is then reused as the loop counter.
        If A = Nothing Then A = lTesti(i).Text Else lTesti(i).Text = A
        Dim n As Short = 0, t As Short = 48, Sg As String = ""

        Dim EspInterna As Boolean, s As String = ""
        If A.StartsWith("-") Then : A = A.Substring(1) : Sg = "-"
        End If
        A = A.Replace("-", "+-")

        Dim Ti() As String = A.Split("+") : A = ""
' Each GoTo Aa restarts the loop at n: the term after the last row written, or the same term when
' it overflowed.
Aa:     For i = n To Ti.Length - 1
            If Ti(i).Contains("(") Then
                If Not A = "" Then G.Rows.Add(Sg & A.Substring(1).Replace("+-", "-")) : Sg = ""
                Ti(i) = Ti(i).Replace("(", "") : EspInterna = True : A = "+" & Ti(i) : n = i + 1 : GoTo Aa
            End If
            If Ti(i).Contains("x") Then
                If EspInterna Then
                    A &= "+" & Ti(i).Replace(")", "") : A = A.Substring(1) : A = A.Replace("+-", "-") : A = A.Replace("x", "|x|")
                    G.Rows.Add(A.Split("|")) : EspInterna = False : A = "" : Sg = "" : n = i + 1
                    GoTo Aa
                Else
                    If Not A = "" Then G.Rows.Add(Sg & A.Substring(1).Replace("+-", "-")) : A = "" : Sg = ""
                    G.Rows.Add(Sg & Ti(i).Split("x")(0), "x", Ti(i).Split("x")(1)) : Sg = "" : n = i + 1
                    GoTo Aa
                End If
            End If

            Dim Acr As String = "" : If Not A = "" Then Acr = A.Substring(1)
            A &= "+" & Ti(i) : s = A.Substring(1)

            ' When adding a term passes the limit, the row without that term is written and the
            ' term starts the next row.
            If s.Length > t Then
                G.Rows.Add(Sg & Acr.Replace("+-", "-")) : A = "" : Sg = "" : n = i : GoTo Aa
            End If
        Next
        A = A.Replace("+-", "-")
        If A.StartsWith("+") Then A = A.Substring(1)
        If Not A = "" Then G.Rows.Add(Sg & A)
    End Sub
    ''' <summary>
    ''' Maps X and * to x and the comma to a point, then allows only backspace, +, the point and
    ''' digits. x and brackets are also allowed when the box's dimension uses a plain sum or simple
    ''' mean, or, for the lengths box, when neither dimension uses a weighted mean.
    ''' </summary>
    Private Sub RichTextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RichTextBox1.KeyPress, RichTextBox2.KeyPress, RichTextBox3.KeyPress
        Dim r As RichTextBox = sender, sS As Short = r.SelectionStart
        If CStr(e.KeyChar) = "X" Or CStr(e.KeyChar) = "*" Then e.KeyChar = "x"
        If CStr(e.KeyChar) = "," Then e.KeyChar = "."

        Dim sTmp As String = ChrW(Keys.Back) & "+.0123456789"
        If r Is RichTextBox1 Then
            If optLa2.Checked Or optH2.Checked Then GoTo exitIf
            sTmp &= "x()"
        ElseIf r Is RichTextBox2 Then
            If optLa2.Checked Then GoTo exitIf
            If optLa3.Checked Then : sTmp &= "x()"
            ElseIf optLa1.Checked Then : sTmp &= "x()"
            End If
        ElseIf r Is RichTextBox3 Then
            If optH2.Checked Then GoTo exitIf
            If optH3.Checked Then
                sTmp &= "x()"
            ElseIf optH1.Checked Then
                sTmp &= "x()"
            End If
        Else
        End If

exitIf:
        If Not sTmp.Contains(e.KeyChar) Then e.Handled = True
    End Sub
    Private Sub RichTextBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RichTextBox1.MouseDown, RichTextBox2.MouseDown, RichTextBox3.MouseDown
        ' Clicking a text box activates its grid, taking the index from the name's last digit
        ' (RichTextBox3 gives 2), then returns focus to the box.
        Dim R As RichTextBox = sender, I As Short = CShort(Val(R.Name.Substring(R.Name.Length - 1))) - 1
        If Not I = Index Then FGrid1_CellMouseUp(LGriglie(I), Nothing) : R.Focus()
    End Sub
    ''' <summary>
    ''' Typing in the active box re-splits it into the grid, keeps at least one row, syncs the
    ''' editor and recomputes that dimension.
    ''' </summary>
    Private Sub RichTextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox1.TextChanged, RichTextBox2.TextChanged, RichTextBox3.TextChanged
        If Index = -1 Then Exit Sub
        Dim G As DataGridView = LGriglie(Index) : DivideEspressione(G, Nothing)

        If G.Rows.Count = 0 Then G.Rows.Add() : G.CurrentCell = G(0, 0) : FEdit.CellaGrigliaAttiva(0, 0)
        FEdit.txtEdit.Text = G.CurrentCell.Value
        SoloSomma()
    End Sub
    ''' <summary>
    ''' Rebuilds the active text box from its grid, the reverse of DivideEspressione. A row with a
    ''' multiplier becomes term, x and multiplier joined for one term, or a bracketed sum followed
    ''' by x and the multiplier for several, and bare leading points get a 0. For example, row -.5+2
    ''' with multiplier 3 gives (-0.5+2)x3.
    ''' </summary>
    Private Sub UnisceRighiGriglia()
        ' Index stays -1 while the text is set, so the TextChanged handler does not re-split the
        ' grid being read; it is restored before SoloSomma runs.
        Dim St As String = "", i As Short = Index : Index = -1
        Dim G As DataGridView = LGriglie(i)
        For r As Short = 0 To G.RowCount - 1
            Dim Tx As String = G(0, r).Value, Jl As String = G(2, r).Value
            If Tx = "" Then Continue For
            Dim Ix As String = Tx.Substring(0, 1) : If Ix = "-" Then Tx = Tx.Substring(1) Else Ix = ""
            Tx = Tx.Replace("-", "+-") : Dim Pt() As String = Tx.Split("+") : Tx = ""
            For t As Short = 0 To Pt.Length - 1
                Dim ps As String = Pt(t)
                If ps.StartsWith(".") Then ps = "0" & ps
                If ps.StartsWith("-.") Then ps = "-0" & ps.Substring(1)
                If Pt.Length = 1 And Not Jl = "" Then : Tx = ps & "x" & Jl : Exit For : End If
                If t = 0 And ps.StartsWith("+") Then ps = ps.Substring(1)
                If t = 0 And Not Jl = "" Then Tx = "(" & ps Else Tx &= "+" & ps
            Next
            If Tx.StartsWith("+") Then Tx = Tx.Substring(1)
            If Tx.StartsWith("(") Then Tx = "(" & Ix & Tx.Substring(1) : Ix = ""
            Tx = Ix & Tx : If Tx.StartsWith("+") Then Tx = Tx.Substring(1)
            If Tx.StartsWith("(") Then Tx = Tx & ")x" & Jl
            St &= "+" & Tx
        Next
        St = St.Replace("+-", "-") : If St.StartsWith("+") Then St = St.Substring(1)
        lTesti(i).Text = St : Index = i
        SoloSomma()
    End Sub
    Private Sub EstraRighi(ByVal Y As Short, ByVal L As List(Of String))
        Fonte(, 8, 1)
        ' The line width is the gap between VLinea(1) and VLinea(0), less room for the widest tag,
        ' measured with wTesto after Fonte. Terms are added until the width passes that limit; the
        ' last term is then cut off, the line is written, and the loop restarts at that term.
        Dim i As Short = VLinea(1) - VLinea(0) - wTesto("BmediaP.di ").Width
        Dim Tx As String = lTesti(Y).Text : Tx = Tx.Replace("-", "+-")

        Dim Ti() As String = Tx.Split("+"), Acr As String = "", Cnt As Short = 0, A As String = "", Sg As String = ""
Aa:     For z As Short = Cnt To Ti.Length - 1
            Acr &= "+" & Ti(z) : A = Acr.Substring(1).Replace("+-", "-") : If wTesto(A).Width > i Then
                Dim tZ As Short = Ti(z).Length : If Ti(z).StartsWith("-") Then A &= "-" : Ti(z) = Ti(z).Substring(1)
                A = A.Substring(0, A.Length - tZ) : L.Add(A) : Acr = "" : Cnt = z : GoTo Aa
            End If
        Next
        If Not A = "" Then L.Add(A)
    End Sub
    Private Sub GestioneFocus(ByVal G As DataGridView, ByVal R As Short)
        ' After FSposta moves or deletes a row, the text box is rebuilt from the grid.
        Dim i As Short = Index : Index = LGriglie.IndexOf(G) : UnisceRighiGriglia() : Index = i
        ' Index points at the changed grid only for the merge and is then restored, and the editor
        ' returns to that grid's current cell.
        FEdit.CellaGrigliaAttiva(G.CurrentCell.ColumnIndex, G.CurrentCell.RowIndex)
    End Sub
#End Region

End Class
