' Lets the user build the list of groups for the current Comp mode in FGrid1, and load a text
' archive from the Gruppi folder under the startup path into FGrid2. CaricaRaggruppamenti fills
' FGrid1 from a saved file, from a string array passed in, or from frmCrono's grid;
' CaricaRaggruppamentiArchivio fills FGrid2 and, for _Ctg, links each FGrid1 row to its FGrid2 row
' through a two-digit index kept in hidden column 2. Moving to another FGrid1 row makes
' frmAssociazioni load that group, but only after CaricamentoInCorso has been cleared at the end
' of CaricaRaggruppamenti. FEdit reports back through GestioneCelle, while FSposta and Cls1 report
' back through GestioneFocus. For _Ctg, FGrid2 rows are dragged into FGrid1 as copies, and drops,
' focus changes and edits enable lbSalva and lbAnnulla.
Imports System.IO
Public Class frmGestioneGruppi
    Dim Tot(2) As Double
    Dim Grd As DataGridView
    'variabili che dovrebbero servire alla funzione formMenu
    Dim gAttiva As DataGridView = Nothing
    Dim oldMateriali As String
    Dim oldTrasporti As String
    Dim oldManodopera As String

    Dim iGrigliaClic As Short
    ''' <summary>
    ''' True while FGrid1 is being filled, so that FGrid1_CellEnter does not ask frmAssociazioni to
    ''' load a group for every row that becomes current. Load and CaricaRaggruppamentoOld set it;
    ''' the ends of CaricaRaggruppamenti and CaricaRaggruppamentoOld clear it.
    ''' </summary>
    Dim CaricamentoInCorso As Boolean

    ''' <summary>
    ''' The constructor wires FEdit to GestioneCelle, and Load builds it over FGrid1; Load skips
    ''' building it in read-only mode, which is why every later CellaGrigliaAttiva call is guarded
    ''' by SoloLettura.
    ''' </summary>
    Dim FEdit As New FormEdit
    Dim FMenu As New formMenu
    Dim FSposta As New formSpostaRighi
    Dim Cls1 As New ClsSelezioni   'classe xgestire selezioni multiple su griglia (qui doppia)
    Dim Cls2 As New ClsSelezioni   'classe xgestire selezioni multiple su griglia (qui doppia)
    Dim pnlCls1 As New Panel
    Dim pnlCls2 As New Panel

    ''' <summary>
    ''' Load hands these two buttons to FEdit, and drops, focus changes and edit-end notices in this
    ''' form enable them.
    ''' </summary>
    Friend lbSalva As Button
    Friend lbAnnulla As Button


    ''' <summary>
    ''' Signature of GestioneCelle, the callback FEdit calls with a column and row.
    ''' </summary>
    Delegate Sub D_GestioneCelle(ByVal C As Short, ByVal R As Short)
    ''' <summary>
    ''' Signature of GestioneFocus, the callback FSposta and Cls1 call with a grid and a row, or a
    ''' negative row for "no row".
    ''' </summary>
    Delegate Sub D_GestioneFocus(ByVal G As DataGridView, ByVal R As Short)
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        FEdit.GestioneCelle = New D_GestioneCelle(AddressOf GestioneCelle)   'questo delegate viene invocato quando all'interno del FormEdit esce dalle dimensioni della griglia e solo se la griglia ha il parametro attivato
        FSposta.GestioneFocus = New D_GestioneFocus(AddressOf GestioneFocus)    'delegate per gestione focus
        FGrid2.ColumnCount = 1 'il contr. ha 2 colonne ma la seconda 1) è nascosta 2) diventa "" e finisce sul margine 

        ' For _Ctg both grids stay visible side by side: the archive (FGrid2, under its label) on
        ' the left, the groups (FGrid1) on the right.
        If Comp = "_Ctg" Then     'categorie -->assetto con 2 griglie
            SplitContainer1.Panel1.Controls.Add(lbMateriali)
            SplitContainer1.Panel1.Controls.Add(FGrid2)
            SplitContainer1.Panel2.Controls.Add(FGrid1)
            ' The panels' ClientSize, as Mono gives 0 for a SplitterPanel's Width and Height.
            FGrid1.Left = 0 : FGrid1.Width = SplitContainer1.Panel2.ClientSize.Width

            lbMateriali.AutoSize = False : lbMateriali.Height = 28 : lbMateriali.Dock = DockStyle.Top
            ' FGrid2 starts just below the 28-pixel label and stops 5 pixels above the bottom of
            ' the panel.
            FGrid2.Top = lbMateriali.Height : FGrid2.Height = SplitContainer1.Panel1.ClientSize.Height - FGrid2.Top - 5
            pnlMateriali.Visible = False : lbMateriali.Visible = True
        End If
        Cls1.DgvSel(0, -1, -1, -1, Nothing, Nothing, False) = FGrid1   'gestione della selezione/deselezione di più righi contemporaneamente
        Cls1.Pannello(1, 20) = pnlCls1 : Cls1.Elimina = "ELIMINA i Righi Selezionati"  'si userà la cls per creare il panel
        Cls1.AssegnaDelegato = ClsDelegato
        Cls1.GestioneFocus = New D_GestioneFocus(AddressOf GestioneFocus)    'delegate per gestione focus
        Cls1(Nothing, Nothing) = frmAssociazioni
        Cls1.CreaColonnaSel()      'creazione colonna selezione

        ' For _Gpp and _Crn the right panel is collapsed, so FGrid2 shares the left panel with
        ' FGrid1 and its selection panel sits just below pnlMateriali.
        If Comp = "_Gpp" Or Comp = "_Crn" Then    '-->la seconda griglia non è presente
            ' FEdit is hidden while archive groups are dragged over FGrid1, so the rows dropped show.
            Cls2.DgvSel(0, -1, -1, -1, FGrid1, FEdit, False) = FGrid2 'gestione della selezione/deselezione di più righi contemporaneamente
            Cls2.Pannello(pnlMateriali.Top + pnlMateriali.Height + 1, 20) = pnlCls2 'si userà la cls per creare il panel
            Cls2.Varie(0, True) = "COPIA i Righi Selezionati"
            Cls2.AssegnaDelegato = ClsDelegato
            Cls2(Nothing, Nothing) = frmAssociazioni
            Cls2.CreaColonnaSel()      'creazione colonna selezione

            SplitContainer1.Panel2Collapsed = True
        End If
        ' Header-click sorting is turned off here; _Ctg rows are sorted in code by
        ' CaricaRaggruppamenti instead.
        If Comp = "_Ctg" Or Comp = "_Crn" Then FGrid1.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
        ' Read-only mode hides the selection column and both selection panels, so no rows can be
        ' picked for deleting or copying.
        If SoloLettura Then
            FGrid1.Columns(0).Visible = False : pnlCls1.Visible = False : pnlCls2.Visible = False

        End If
    End Sub

    Private Sub frmGestioneGruppi_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ExtensionMethods.DoubleBuffered(FGrid1, True) : ExtensionMethods.DoubleBuffered(FGrid2, True)

        ' Stays True until CaricaRaggruppamenti finishes, so the column and row setup below
        ' triggers no group loading in frmAssociazioni.
        CaricamentoInCorso = True    'serve a evitare l'evento FGrid1_CellEnter
        FGrid1.Columns(2).Width = 190
        FGrid1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        ' Column 2 is hidden; for _Ctg it holds the two-digit FGrid2 row number plus the second
        ' description line, which FGrid1_CellMouseUp reads.
        FGrid1.Columns(2).Visible = False : FGrid1.Columns(4).Visible = False : FGrid1.Columns(5).Visible = False
        ' In read-only mode FEdit and FSposta are never built, so no editing or row moving is
        ' possible.
        If SoloLettura Then Exit Sub
        FEdit.CreaFormEdit(FGrid1, False, False, False)
        If Comp = "_Gpp" Or Comp = "_Crn" Then    'imposto righe usato per In. Progettuali
            ' _Gpp and _Crn build FEdit a second time with the fourth argument True, after the
            ' plain build just above.
            FEdit.CreaFormEdit(FGrid1, , , True)
            ' FSposta is placed in the left panel, level with the first data row of FGrid1 (its
            ' top plus the header height).
            CreaOggetto(FSposta, SplitContainer1.Panel1, 0, FGrid1.Top + FGrid1.ColumnHeadersHeight, FGrid1.Left)
            FSposta(True, False, True, False, , 28) = FGrid1
            FSposta.Enabled = Not SoloLettura
            FSposta.FrecceMobili(frmAssociazioni.lbSalva, frmAssociazioni.lbAnnulla) = True
        End If

        FEdit.btnSalva = lbSalva : FEdit.btnAnnulla = lbAnnulla
    End Sub
    Private Sub btnMateriali_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMateriali.Click

        Dim s As String = CType(sender, Button).Name
        s = s.Substring(s.Length - 1)

        ' Each file in the Gruppi folder becomes one popup entry. The text drops the first four
        ' and the last four characters, so a file written by CreaDefGruppi as Gpp_Edilizia.txt is
        ' listed as Edilizia. Every file name therefore needs at least eight characters.
        Dim Path As String = Application.StartupPath & "\Gruppi"
        Dim FileNames As String() = Directory.GetFiles(Path)
        Dim MyPopup As New ContextMenu
        Dim sTemp As String = ""
        For I As Short = 0 To FileNames.Length - 1
            Path = System.IO.Path.GetFileName(FileNames(I)).Substring(4)
            Path = Path.Substring(0, Path.Length - 4)
            ' The full path goes in Tag so SelezionaMateriali can open the file, whatever the
            ' shortened text shows.
            Dim Mi As New MenuItem(Path, AddressOf SelezionaMateriali) : Mi.Tag = FileNames(I)
            MyPopup.MenuItems.Add(Mi)
        Next
        btnMateriali.ContextMenu = MyPopup
        ' New Point with one integer puts that value in X and, for a normal button width, 0 in Y,
        ' so the menu opens at the button's top right corner.
        btnMateriali.ContextMenu.Show(CType(sender, Control), New Point(btnMateriali.Width))

    End Sub
    Private Sub SelezionaMateriali(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim oMenu As MenuItem = CType(sender, MenuItem)
        Dim Mat As String = ""
        Dim I As Short = -1


        Dim s As String = oMenu.Text
        s = CStr(oMenu.Tag)
        ' CaricaRaggruppamentiArchivio sets lbMateriali to the full file name, so the shortened
        ' menu text is written only after it returns.
        CaricaRaggruppamentiArchivio(s)
        lbMateriali.Text = oMenu.Text
        Exit Sub

    End Sub
    Sub GestioneChiusura(ByRef I As Short)
        If FGrid2.Visible Then btnChiudi_Click(Nothing, Nothing) : I = -1

    End Sub
    Private Sub FGrid1_CellEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FGrid1.CellEnter
        ' Keeps frmAssociazioni showing the group of the current FGrid1 row. The call is skipped
        ' while CaricamentoInCorso is True.
        If CaricamentoInCorso = False Then frmAssociazioni.CaricaGruppo(e.RowIndex)
    End Sub
    Private Sub FGrid1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FGrid1.MouseMove

        ' For _Ctg the grid itself takes focus; in the other modes focus goes to FEdit's text box.
        If Comp = "_Ctg" Then FGrid1.Focus() Else FEdit.txtEdit.Focus()

    End Sub
    ''' <summary>
    ''' Also called with Nothing arguments from CaricaRaggruppamentiArchivio; neither argument is
    ''' read.
    ''' </summary>
    Private Sub FGrid1_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles FGrid1.CellMouseUp
        If FGrid1.CurrentCell Is Nothing Then Exit Sub

        'spostamento sulla seconda grelia nell'elemento corrispondente del def. gruppi
        Dim C = FGrid1.CurrentCell.ColumnIndex
        Dim R = FGrid1.CurrentCell.RowIndex
        If Comp = "_Gpp" Or Comp = "_Crn" Then Exit Sub
        ' Only _Ctg links the grids, and a click in column 0 does not move FGrid2.
        If (Comp <> "_Ctg" Or C = 0) Then Exit Sub

        Dim s As String = FGrid1.Item(2, R).Value
        If s = "" Then Exit Sub
        ' Column 2 starts with the 1-based FGrid2 row number written by
        ' CaricaRaggruppamentiArchivio: "05..." gives Idx 5 and selects FGrid2 row 4.
        Dim Idx As Short = Val(s.ToString.Substring(0, 2))

        FGrid2.CurrentCell = FGrid2.Item(1, Idx - 1)
    End Sub
    Private Sub FGrid1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles FGrid1.DragDrop

        Dim Idx As Short = -1
        ' FGrid1_DragOver keeps the current cell on the row under the mouse, so the drop goes to
        ' that row.
        If FGrid1.CurrentCell IsNot Nothing Then Idx = FGrid1.CurrentCell.RowIndex
        Dim Rec As Short = FGrid2.CurrentCell.RowIndex
        ' The dragged data is an empty string. For _Ctg the text comes from FGrid2's current row as
        ' "code - description", with the first line of the description only (a category is one
        ' line of _Ctg), and is inserted above FGrid1's current row. The archive groups of _Gpp and
        ' _Crn are copied by Cls2, as COPIA does.
        If Comp = "_Ctg" Then
            Dim s As String = FGrid2.Item(1, Rec).Value + " - " + FGrid2.Item(2, Rec).Value.ToString.Split(vbCr)(0)
            FGrid1.Rows.Insert(Idx, Nothing, s)
        End If
        ' Widens Cursor.Clip again after the drag; DragLeave does the same with the screen's
        ' working area.
        Cursor.Clip = New Rectangle(0, 0, 10000, 10000)

        lbSalva.Enabled = True : lbAnnulla.Enabled = True
    End Sub
    Private Sub FGrid1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles FGrid1.DragEnter
        e.Effect = DragDropEffects.Copy
        ' Cursor.Clip is widened again in FGrid1_DragDrop and FGrid1_DragLeave.
        ClsSelezioni.LimitiCursoreV(Nothing, FGrid1, 1, 2, -10, 0, -1)
    End Sub
    Private Sub FGrid1_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles FGrid1.DragOver
        Dim G As DataGridView = FGrid1
        Dim CurPos As Point = FGrid1.PointToClient(New Point(e.X, e.Y))
        ' HitTest gives -1 outside the data rows (header or empty area); the current row then
        ' stays as it was.
        Dim Rec As Short = FGrid1.HitTest(CurPos.X, CurPos.Y).RowIndex
        If Rec = -1 Then Exit Sub
        ' Changing the current cell fires FGrid1_CellEnter, so frmAssociazioni follows the row
        ' under the mouse while dragging.
        G.CurrentCell = G.Item(1, Rec)
        ClsSelezioni.ScorreGriglia(FGrid1, 1, Rec)
    End Sub
    Private Sub FGrid1_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles FGrid1.DragLeave

        Cursor.Clip = New System.Drawing.Rectangle(New System.Drawing.Point(0, 0), New Point(My.Computer.Screen.WorkingArea.Width, My.Computer.Screen.WorkingArea.Height))

    End Sub

    Private Sub FGrid2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FGrid2.MouseMove
        FGrid2.Focus()
    End Sub
    Private Sub FGrid2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FGrid2.MouseDown
        ' Only _Ctg starts drags from the archive grid; header or empty-area clicks (negative
        ' hit-test indexes) are ignored.
        If Comp <> "_Ctg" Then Exit Sub
        Dim C As Short = FGrid2.HitTest(e.X, e.Y).ColumnIndex
        Dim R As Short = FGrid2.HitTest(e.X, e.Y).RowIndex
        If C < 0 Or R < 0 Then Exit Sub

        ' Drops are refused on frmAssociazioni's grids and accepted on FGrid1, so the drag can
        ' only end in this form.
        frmAssociazioni.FGrid1.AllowDrop = False : frmAssociazioni.FGrid2.AllowDrop = False 'le griglie della frm associazioni NON emuovono
        FGrid2.CurrentCell = FGrid2(C, R)
        SpostaCursore(0, 1)
        FGrid1.AllowDrop = True
        ' DoDragDrop does not return until the drag ends, so FGrid1_DragDrop runs inside this
        ' call. The data is an empty string; the dropped text is read from FGrid2's current row.
        FGrid2.DoDragDrop("", DragDropEffects.Copy)

    End Sub

    Private Sub btnMove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'gestione spostamento riga
        'sender-->tasto premuto: up/giu
        Dim Sp As Short = 1
        ' The "giu" tag moves the row down; any other tag moves it up.
        If (sender.tag = "giu") Then Sp = 2     'up=1, down=2

        Dim Rec As Short = FGrid1.CurrentRow.Index
        Dim C As Short = FGrid1.CurrentCell.ColumnIndex
        If (Sp = 1 And Rec = 0) Then Exit Sub
        If (Sp = 2 And Rec = FGrid1.RowCount - 1) Then Exit Sub


        ' Insert a blank row, copy the current row into it, then delete the original. Up (A=-1,
        ' B=1): with Rec=3, the blank goes in at 2, the original shifts to 4, is copied to 2 and
        ' removed. Down (A=2, B=0): with Rec=3, the blank goes in at 5 below row 4, row 3 is
        ' copied there and removed, so the old row 4 moves to 3.
        Dim A As Short = -1 : Dim B As Short = 1
        If (Sp = 2) Then A = 2 : B = 0
        FGrid1.Rows.Insert(Rec + A) 'riga aggiunta
        FGrid1.CurrentCell = FGrid1.Item(C, Rec + A)
        For J As Short = 0 To FGrid1.ColumnCount - 1
            FGrid1.Item(J, Rec + A).Value = FGrid1.Item(J, Rec + B).Value
        Next
        FGrid1.Rows.RemoveAt(Rec + B)


    End Sub
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Rec As Short = FGrid1.CurrentCell.RowIndex

        ' Tag "+" inserts a blank row above the current one; any other tag deletes the current
        ' row.
        If sender.tag = "+" Then
            FGrid1.Rows.Insert(Rec)
        Else
            Dim s As String = FGrid1.Item(3, Rec).Value
            ' A non-empty column 3 blocks the removal. After removing the last row, Rec is pulled
            ' back to the new last row.
            If s = "" Then
                FGrid1.Rows.RemoveAt(Rec)
                If Rec > FGrid1.RowCount - 1 Then Rec = FGrid1.RowCount - 1
                FGrid1.CurrentCell = FGrid1.Item(0, Rec)
            Else
                s = "Impossibile eliminare questo raggruppamento perchè NON VUOTO."
                s = s & vbCrLf & "Per procedere occorre prima eliminare le voci di computo ad esso associate."
                MsgBox(s)
                Exit Sub

            End If
        End If
        ' frmAssociazioni is reloaded for the row now current, both after inserting and after
        ' removing.
        frmAssociazioni.CaricaGruppo(Rec)

    End Sub
    Private Sub btnEdita_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdita.Click
        ' btnEdita and btnChiudi both pass themselves as sender, so frmAssociazioni.ClicMenu can
        ' tell which button was pressed.
        frmAssociazioni.ClicMenu(sender, Nothing)
    End Sub
    Public Sub btnChiudi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChiudi.Click
        frmAssociazioni.ClicMenu(sender, Nothing)

    End Sub
    ''' <summary>
    ''' Writes the default group list for _Gpp, _Crn or _Qdr to its file in the Gruppi folder.
    ''' OpenMode.Output replaces any existing content.
    ''' </summary>
    Sub CreaDefGruppi()


        Dim s As String = ""
        Dim Fl As Short = FreeFile()     'numero di file libero
        Select Case Comp

            Case "_Gpp" : s = Application.StartupPath & "\Gruppi\Gpp_Edilizia.txt"
            Case "_Crn" : s = Application.StartupPath & "\Gruppi\Crn_Edilizia.txt"
            Case "_Qdr" : s = Application.StartupPath & "\Gruppi\QuadroEconomico.txt"
        End Select
        Fl = FreeFile()     'numero di file libero
        FileOpen(Fl, s, OpenMode.Output)
        Select Case Comp
            Case "_Gpp"
                PrintLine(Fl, "Demolizione")
                PrintLine(Fl, "Opere e strutture in fondazione")
                PrintLine(Fl, "Opere e strutture in elevazione")
                PrintLine(Fl, "Murature portanti")
                PrintLine(Fl, "Calcestruzzi e ferro")
                PrintLine(Fl, "Tamponature e tramezzi")
                PrintLine(Fl, "Solai")
                PrintLine(Fl, "controsoffitti")
                PrintLine(Fl, "Pavimenti e rivestimenti orizzontali")
                PrintLine(Fl, "Intonaci e rivestimenti verticali interni ed esterni")
                PrintLine(Fl, "Isolamenti e impermeabilizzazioni")
                PrintLine(Fl, "Infissi interni")
                PrintLine(Fl, "Infissi esterni")
                PrintLine(Fl, "Lavori di pittura e rifiniture")
                PrintLine(Fl, "Impianto idrico - sanitari")
                PrintLine(Fl, "Impianto elettrico")
                PrintLine(Fl, "Impianto termico e di condizionamento")
                PrintLine(Fl, "Impianto di depurazione")
                PrintLine(Fl, "Sistemazioni varie")
                PrintLine(Fl, "Compensi a corpo")
                PrintLine(Fl, "Forniture")
                PrintLine(Fl, "Attrezzature provvisionali")
            Case "_Crn"
                PrintLine(Fl, "Scavo di sbancamento")
                PrintLine(Fl, "Scavi a sezione ristretta per fondazioni")
                PrintLine(Fl, "Getto opere di fondazione")
                PrintLine(Fl, "Armatura e Getto 1° Solaio")
                PrintLine(Fl, "Armatura e Getto 2° Solaio")
                PrintLine(Fl, "Strutture di copertura")
                PrintLine(Fl, "Tompagni esterni e tramezzi")
                PrintLine(Fl, "Pavimentazioni")
                PrintLine(Fl, "Rifiniture Interne")
                PrintLine(Fl, "Rifiniture Esterne")

            Case "_Qdr"
                ' _Qdr lines have two levels: a main item puts its number in the first tab field
                ' and leaves the second empty, while a sub-item leaves the first empty, e.g. "2",
                ' "", "Indagini" followed by "", "1", "Indagini geologiche".
                PrintLine(Fl, "1" & vbTab & vbTab & "Lavori in economia previsti in progetto ed esclusi dall'applato")
                PrintLine(Fl, "2" & vbTab & vbTab & "Indagini")
                PrintLine(Fl, vbTab & "1" & vbTab & "Indagini geologiche")
                PrintLine(Fl, vbTab & "2" & vbTab & "accertamenti")
                PrintLine(Fl, vbTab & "3" & vbTab & "Rilievi")
                PrintLine(Fl, "3" & vbTab & vbTab & "Allacciamenti ai pubblici servizi")
                PrintLine(Fl, "4" & vbTab & vbTab & "Acquisizione aree o immobili")
                PrintLine(Fl, "5" & vbTab & vbTab & "Accantonamenti di cui alla legge n° 109/94")
                PrintLine(Fl, vbTab & "1" & vbTab & "ai sensi all'art. 26, comma 4 della legge")
                PrintLine(Fl, vbTab & "2" & vbTab & "per contenziosi ai sensi ecc ....")
                PrintLine(Fl, "6" & vbTab & vbTab & "Per Imprevisti")
                PrintLine(Fl, "7" & vbTab & vbTab & "spese tecniche:")
                PrintLine(Fl, vbTab & "1" & vbTab & "Progettazione, direzione, contabilità, piano particellare")
                PrintLine(Fl, vbTab & "2" & vbTab & "Spese per coordinamento sicurezza")
                PrintLine(Fl, vbTab & "3" & vbTab & "Spese per conferenze di servizi")
                PrintLine(Fl, "8" & vbTab & vbTab & "Spese per funzioni di supporto al Responsabile del Procedimento")
                PrintLine(Fl, "9" & vbTab & vbTab & "Spese per attività di consulenza e di supporto")
                PrintLine(Fl, "10" & vbTab & vbTab & "Spese per commissioni giudicatrici")
                PrintLine(Fl, "11" & vbTab & vbTab & "Spese per pubblicità e, ove previsto, per opere artistiche")
                PrintLine(Fl, "12" & vbTab & vbTab & "Spese per accertamenti di laboratorio, verifiche tecniche e collaudi")
                PrintLine(Fl, "13" & vbTab & vbTab & "C.N.P.A.I.A.")
                PrintLine(Fl, "14" & vbTab & vbTab & "I.V.A.:")
                PrintLine(Fl, vbTab & "1" & vbTab & "- sui lavori")
                PrintLine(Fl, vbTab & "2" & vbTab & "- sulle spese tecniche")

            Case "_Sic"


        End Select
        FileClose(Fl)
    End Sub
    Public Sub CaricaRaggruppamentiArchivio(ByVal F As String)
        Dim FL As Short = FreeFile()
        Dim Riga As String = ""
        Dim Prec As String = ""
        Dim I As Short = 1

        ' For _Ctg the archive grid gets three columns (hidden image, 50-pixel code, description),
        ' and column 2 fills the remaining width.
        If Comp = "_Ctg" Then
            lbCopiaDa.Visible = False
            FGrid2.Columns(0).Visible = False : FGrid2.ColumnCount = 3
            FGrid2.Columns(1).Width = 50 : I = 2
        End If
        If Comp = "computo" Then FGrid2.ColumnCount = 2
        Dim N As Short = -1
        FileOpen(FL, F, OpenMode.Input)
        ' Clears previous rows, so loading another archive replaces rather than appends.
        FGrid2.RowCount = 0
        Do While Not EOF(FL)
            Dim cImage As Image = Nothing

            Riga = LineInput(FL)
            ' Blank lines are skipped and not counted, so they don't upset the line pairing below.
            If Riga.Trim = "" Then
            Else
                N = N + 1
                If Comp = "_Ctg" Then
                    ' For _Ctg the non-blank lines come in pairs: even-numbered lines are held in
                    ' Prec until their partner arrives.
                    If (N Mod 2 = 0) Then
                        Prec = Riga
                    Else
                        'tolgo e rimetto il nr di riga
                        Riga = Prec & vbCrLf & Riga
                        ' The pair is split at its first colon: the part before becomes the code,
                        ' with spaces turned to underscores, and the trimmed rest, still holding
                        ' the line break, becomes the description. "AB 1: first" plus "second"
                        ' gives code AB_1 and a two-line description "first", "second". Each pair
                        ' must contain a colon.
                        Dim J As Short = Riga.IndexOf(":")
                        Prec = Riga.Substring(J + 1).Trim
                        Riga = Riga.Substring(0, J).Replace(" ", "_")
                        FGrid2.Rows.Add(cImage, Riga, Prec)
                    End If
                Else
                    FGrid2.Rows.Add(cImage, Riga)
                End If

            End If
        Loop
        FileClose(FL)
        FGrid2.Columns(I).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        lbMateriali.Text = System.IO.Path.GetFileName(F)
        pnlMateriali.Width = lbMateriali.Width + btnMateriali.Width + btnEdita.Width + btnChiudi.Width + 12
        If Comp = "_Ctg" Then
            ' The wrapping and row auto-sizing show the two-line descriptions in full.
            With FGrid2  'x creare righe da 2 righi
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCells
                .DefaultCellStyle.WrapMode = DataGridViewTriState.True
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .DefaultCellStyle.SelectionBackColor = Color.Blue
                .DefaultCellStyle.SelectionForeColor = Color.White
            End With

            'scorro le due griglie e se grid1 matciha grid2 compilo il righo
            For N = 0 To FGrid1.RowCount - 1
                ' The first FGrid1 row whose column 2 is already filled ends the whole method,
                ' including the row selection at the end.
                If FGrid1.Item(2, N).Value <> "" Then Exit Sub
                Riga = FGrid1.Item(1, N).Value
                Prec = ""
                If (Riga <> "") Then
                    ' FGrid1 text is "code - description"; it is cut at " -", and the code gets
                    ' underscores so it can match FGrid2's codes. Each non-empty row must contain
                    ' " -".
                    I = Riga.IndexOf(" -")
                    Prec = Riga.Substring(I) : Riga = Riga.Substring(0, I)
                    Riga = Riga.Replace(" ", "_")
                End If

                'scorro tutta la grid2
                For I = 0 To FGrid2.RowCount - 1
                    If Riga = FGrid2.Item(1, I).Value Then
                        Dim V() As String = FGrid2.Item(2, I).Value.ToString.Split(vbCr)
                        FGrid1.Item(1, N).Value = Riga & Prec   'ripristino eventule dati aggioncali
                        ' Stores the 1-based FGrid2 row as two digits plus the second description
                        ' line. Splitting at vbCr leaves that line starting with vbLf, which
                        ' Substring(1) drops. A match on FGrid2 row 4 with "AB 1 - first" gives
                        ' column 1 "AB_1 - first" and column 2 "05second".
                        FGrid1.Item(2, N).Value = (I + 1).ToString("00") & V(1).Substring(1)
                        Exit For
                    End If
                Next
            Next

            If FGrid1.RowCount > 0 Then
                ' Selects FGrid1's first row and runs FGrid1_CellMouseUp, so FGrid2 jumps to the
                ' archive row linked to it.
                FGrid1.CurrentCell = FGrid1.Item(1, 0) : FGrid1_CellMouseUp(Nothing, Nothing)
                FGrid2.CurrentCell.Selected = True
            End If

        End If

    End Sub


    Private Sub PosizionaControlli()
        Dim L As Short
        'pulsante EDITA
        L = pnlMateriali.Left + pnlMateriali.Width + 5
        btnEdita.SetBounds(L, pnlMateriali.Top, btnEdita.Width, pnlMateriali.Height)
        'pulsante CHIUDI
        Dim L1 As Short = btnEdita.Left + btnEdita.Width + 5 : If Not btnEdita.Visible Then L1 = L
        btnChiudi.SetBounds(L1, pnlMateriali.Top, btnChiudi.Width, btnChiudi.Height)
    End Sub
    Private Sub lbCopiaDa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbCopiaDa.Click
    End Sub
    Private Sub lbCopiaDa_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbCopiaDa.MouseMove
        ' The hand cursor is shown only while the right panel is collapsed.
        If SplitContainer1.Panel2Collapsed Then lbCopiaDa.Cursor = Cursors.Hand Else lbCopiaDa.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Fills FGrid1. With an array E, _Crn parses E and _Gpp copies from frmCrono. Without E, _Crn
    ''' copies from frmCrono and every other mode reads the file named by C, defaulting to Cliente
    ''' &amp; Comp. All paths end at Pippo4.
    ''' </summary>
    Public Sub CaricaRaggruppamenti(Optional ByVal C As String = "", Optional ByVal E() As String = Nothing)

        Dim SS As String = ""
        Dim criono As DataGridView = Nothing    'criterio generale
        Dim i As Short
        Dim Mat As Short = 4    '-1 = x materiali
        Dim J As Short = -1     'nr riga 
        Dim Riga As String, Riga1 As String
        Dim Riga2 As String, Riga3 As String
        Dim cImage As Image = Nothing
        Riga = "" : Riga1 = "" : Riga2 = "" : Riga3 = ""

        'faccio l'import da un'altro gruppo
        If E IsNot Nothing Then
            If Comp = "_Crn" Then GoTo Pippo3
            If Comp = "_Gpp" Then GoTo Pippo2
        End If
        If Comp <> "_Crn" Then GoTo Pippo1
Pippo2:
        'x crono leggo dall'ambiente crono
        criono = frmCrono.FGrid1
        ' frmCrono's grid is loaded first if it is still empty.
        If criono.RowCount = 0 Then frmCrono.CaricaRaggruppamento()
        ' The last two rows of frmCrono's grid are left out, and so are rows whose column 2 is
        ' "-".
        For i = 0 To criono.RowCount - 3
            If criono.Item(2, i).Value = "-" Then Continue For
            J = J + 1
            FGrid1.Rows.Add(cImage, criono.Item(0, i).Value, criono.Item(1, i).Value, _
                            criono.Item(2, i).Value, criono.Item(3, i).Value)
        Next
        ' For _Gpp frmCrono is disposed once its rows have been copied.
        If Comp = "_Gpp" Then frmCrono.Dispose()
        GoTo Pippo4
        'faccio l'import da archivio interno
Pippo1:
        If C = "" Then C = Cliente & Comp       '  se C != da stringa vuota è un gruppo dall'archivio
        E = LeggeScriveFile(C, "", "R", False, Nothing)

        If E.Length = 0 Then GoTo Pippo4
Pippo3:
        ' Old layout: a first entry of "0", then four entries per group starting at index 1. The
        ' name goes to column 1 and the fourth entry to column 4, e.g. {"0","Solai","a","b","c"}
        ' gives a row "Solai" with "c" in column 4.
        If E(0).Trim = "0" Then     'x gestione obsoleto pre 26/04/2012
            For i = 1 To E.Length - 1 Step 4
                If E(i) = "ALLESTIMENTO CANTIERE" Then Continue For 'vecchio tracciato

                If Comp = "_Ctg" Then
                    ' For _Ctg a group whose fourth entry is missing or empty is skipped.
                    If i + 3 > E.Length - 1 OrElse E(i + 3) = "" Then Continue For

                End If
                SS = "" : If i + 3 < E.Length Then SS = E(i + 3)
                FGrid1.Rows.Add(Nothing, E(i), "", "", SS)
            Next
        Else
            For i = 0 To E.Length - 1
                Dim V As String() = E(i).Split(vbTab)
                ' New layout: one tab-separated line per group. ReDim Preserve pads V to five
                ' items, so a line with fewer fields gives Nothing in the missing columns instead
                ' of failing.
                ReDim Preserve V(4) : FGrid1.Rows.Add(cImage, V(0), V(1), V(2), V(3))

            Next
        End If


        If Comp = "_Ctg" Then
            FGrid1.Sort(FGrid1.Columns(1), System.ComponentModel.ListSortDirection.Ascending)
            FGrid1.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable 'colonna 1 sorting descr
        End If

Pippo4:
        i = 0
        ' An empty result still leaves one blank row for FEdit to work on.
        If FGrid1.RowCount = 0 Then FGrid1.RowCount = 1

        ' From here on, moving to another FGrid1 row loads its group in frmAssociazioni.
        CaricamentoInCorso = False
        ' For _Ctg, read-only mode or NoModifiche, the editor is not placed on the first row.
        If Comp = "_Ctg" Or SoloLettura Or NoModifiche Then Exit Sub
        FEdit.CellaGrigliaAttiva(1, 0)

    End Sub
    Private Sub GestioneCelle(ByVal C As Short, ByVal R As Short)
        'questo delegate viene invocato quando all'interno del FormEdit esce dalle dimensioni della griglia e solo se al parametro xMsg dek FormEdit è passato True

        Dim S As String = "1;10;¨200¨1¨1¨¨;0"
        Dim J As Short = FGrid1.CurrentCell.ColumnIndex
        Dim I As Short = FGrid1.CurrentCell.RowIndex
        ' Negative C values are notices rather than cells: -32768 only enables lbSalva and
        ' lbAnnulla; any negative value returns before the cell is moved.
        If C = -1 Then Stop
        If C = -32768 Then lbSalva.Enabled = True : lbAnnulla.Enabled = True
        If C < 0 Then Exit Sub
        'per la gestione del check dek singolo riga salta x gestione visibilità
        FEdit.DefDatiCella(False) = S
        'per la gestione delle celle da saltare part.
        Dim V(2) As Short : V(0) = 1 : V(1) = 1 : V(2) = 1
        FEdit.CelleDaSaltare(V) = ""

        ' Only now does the grid move to the column and row FEdit asked for.
        FGrid1.CurrentCell = FGrid1.Item(C, R)

    End Sub

    'non credo serva, figurati può resutituire le dim. della form ma mi torna utile in alcuni casi, vedi impostaRighi e Edilbase
    Private Sub frmGestioneGruppi_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged

    End Sub
    ''' <summary>
    ''' Reads a file of fixed-length records into G, using a file number the caller has already
    ''' taken. N is the number of lines per record and defaults to G's column count. Reading stops
    ''' at a line of Chr(1) followed by "lista numero lavoratori".
    ''' </summary>
    Sub CaricaRaggruppamentoOld(ByVal G As DataGridView, ByVal F As String, ByVal Fl As Short, Optional ByVal N As Short = 0)
        'questa funz. credo sia obsoleta 31/10/2013
        'carica i dati del file del raggruppamento
        FileOpen(Fl, F, OpenMode.Input)
        Dim S As String()
        Dim I As Short
        Dim J As Short = 0
        CaricamentoInCorso = True
        ' The first line, a leading 0, is skipped.
        LineInput(Fl)   'ignora lo 0 iniziale
        Do While Not EOF(Fl)
            If N = 0 Then N = G.ColumnCount
            ReDim S(N)
            S(0) = LineInput(Fl)
            If S(0) = Chr(1) & "lista numero lavoratori" Then Exit Do
            For I = 1 To N - 1
                S(I) = LineInput(Fl)
                ' "X" in a file field stands for an empty value.
                If S(I) = "X" Then S(I) = ""
            Next
            ' The two site rows are skipped for FGrid1 without advancing J, so the next record
            ' takes the same position.
            If G Is FGrid1 AndAlso (S(0) = "ALLESTIMENTO CANTIERE" Or S(0) = "SMONTAGGIO CANTIERE") Then Continue Do
            If G Is FGrid1 Then
                ' Records go in at position J, which grows by one each time, so they keep file
                ' order above any rows G already had.
                G.Rows.Insert(J, Nothing, S(0), "", "", S(3))

            Else
                G.Rows.Insert(J, S(0), S(1), "", S(3))
                Dim R As String = G.Item(1, J).Value

                ' In other grids the site rows are marked with "-" in column 2, the mark that
                ' CaricaRaggruppamenti and RigoCorrente look for.
                If G.Item(0, J).Value = "ALLESTIMENTO CANTIERE" Then G.Item(2, J).Value = "-"
                If G.Item(0, J).Value = "SMONTAGGIO CANTIERE" Then G.Item(2, J).Value = "-"
                S = R.Replace(",", ".").Split
                If R = "" Then GoTo Pippo1 'esce il mis. finale
                R = ""
                For I = 0 To S.Length - 1
                    ' Each space-separated token becomes "value;a;b": the number rounded to three
                    ' decimals, then the three-digit fields at characters 6-8 and 9-11, each plus
                    ' one. "1.5000002003" gives "1.500;3;4". Every token needs at least 12
                    ' characters.
                    R = R & "/" & Val(S(I)).ToString("0.000", nfi) & ";" _
                     & (Val(S(I).Substring(6, 3)) + 1).ToString & ";" _
                     & (Val(S(I).Substring(9, 3)) + 1).ToString
                Next
                G.Item(1, J).Value = R.Substring(1)

            End If
Pippo1:
            J = J + 1
        Loop
        FileClose(Fl)
        CaricamentoInCorso = False

    End Sub
    ''' <summary>
    ''' Picks the row of FGrid1 on which FEdit is placed, taking G's current row and the "-" rows at
    ''' the top of G into account.
    ''' </summary>
    Sub RigoCorrente(ByVal G As DataGridView)
        Dim R As Short = G.CurrentCell.RowIndex
        'consideazioni x tambellare    modificare/aggiungere righi
        Dim I As Short   'influenza x tabe offerta
        For I = 0 To G.RowCount - 3
            If G.Item(2, I).Value <> "-" Then Exit For

        Next
        ' An ordinary row is shifted up by the count of leading "-" rows: with two of them, row 5
        ' of G becomes 3, matching FGrid1, which CaricaRaggruppamenti fills without "-" rows. A
        ' current row among the leading ones gives 0; any other "-" row gives FGrid1's last row.
        If G.Item(2, R).Value <> "-" Then R = R - I : GoTo Pippo1
        If R < I Then R = 0 : GoTo Pippo1 'inserire in prima riga
        R = FGrid1.RowCount - 1
Pippo1:

        If SoloLettura Or NoModifiche Then Exit Sub
        FEdit.CellaGrigliaAttiva(1, R)
    End Sub
    ''' <summary>
    ''' Called by FSposta and Cls1. A row of -1 or less means no specific row: the current row is
    ''' kept, or a first row is added if G is empty.
    ''' </summary>
    Private Sub GestioneFocus(ByVal G As DataGridView, ByVal R As Short)
        'gestisce il rigo contestuale  (G-> FGrid1, R->rispetto all'itemcheck)
        If R > -1 Then
            If R <> G.CurrentCell.RowIndex Then
                ' Column 0 becomes current, and frmAssociazioni is asked to load the group of the
                ' new row.
                G.CurrentCell = G.Item(0, R)
                'carica (metti in primo piano archivio dell'edil.base/ imp riga)
                frmAssociazioni.CaricaGruppo(R)

            End If
            'elimina eventuali righi in sospeso nel raggruppamento corrente
            If frmAssociazioni.FGrid2.Rows.Count > 0 Then
                ' Items waiting in frmAssociazioni's second grid are removed from the group, and
                ' its first grid is re-sorted by column 1 so it stays ordered.
                frmAssociazioni.RimuoviArticoloDaGruppo("tutto")
                frmAssociazioni.FGrid1.Sort(frmAssociazioni.FGrid1.Columns(1), System.ComponentModel.ListSortDirection.Ascending)
            End If


        Else

            'aggiunta nuovo righi inseriti x migliorare il layout
            If G.Rows.Count > 0 Then R = G.CurrentCell.RowIndex : GoTo Pippo1 'esce il mis. finale
            G.Rows.Add() : R = 0 : G.CurrentCell = G.Item(0, R)


        End If

Pippo1:

        ' Every path ends by placing FEdit on the current column of the chosen row and enabling
        ' lbSalva and lbAnnulla.
        FEdit.CellaGrigliaAttiva(G.CurrentCell.ColumnIndex, R)
        lbSalva.Enabled = True : lbAnnulla.Enabled = True
    End Sub

End Class
