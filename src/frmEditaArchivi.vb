' Lets the user edit an archive list in FGrid1 next to a second list in FGrid2 and save FGrid1 as
' a text file. GestioneChiamata must run first: it copies the calling grid into both grids and
' records FormChiamante, which then decides the column layout, the folder in PercorsoArc and how
' the material buttons behave. FEdit edits FGrid1 cells and calls back GestioneCelle. FSposta and
' Cls1/Cls2 call back GestioneFocus. The enabled state of FMenu.lbSalva serves as the
' unsaved-changes flag that FormClosing checks.
Imports System.Runtime.InteropServices
Public Class frmEditaArchivi
    ''' <summary>
    ''' Callback signature handed to FEdit so that it can ask this form to prepare a cell by column
    ''' C and row R.
    ''' </summary>
    Delegate Sub D_GestioneCelle(ByVal C As Short, ByVal R As Short)
    ''' <summary>
    ''' Callback signature handed to FSposta, Cls1 and Cls2 so that focus goes back to FEdit on the
    ''' grid G they worked on.
    ''' </summary>
    Delegate Sub D_GestioneFocus(ByVal G As DataGridView, ByVal R As Short)
    Private Cls1 As New ClsSelezioni, Cls2 As New ClsSelezioni
    Private pnlCls1 As New Panel, pnlCls2 As New Panel
    Private FEdit As New FormEdit, FMenu As New formMenu, FSposta As New formSpostaRighi
    Private PercorsoArc As String = Application.StartupPath & "\Gruppi"
    Private iMergeFirst, iMergeLast As Short
    ''' <summary>
    ''' Set in GestioneChiamata from the grid that opened this form, then compared with
    ''' frmGestioneGruppi and frmAnalisi to choose the layout, the archive folder and how the
    ''' material menu behaves.
    ''' </summary>
    Private FormChiamante As Form

    Public Sub New()
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Al di sotto, inserire il codice di inizializzazione aggiunto.
        FEdit.GestioneCelle = New D_GestioneCelle(AddressOf GestioneCelle)
        FSposta.GestioneFocus = New D_GestioneFocus(AddressOf GestioneFocus)

        Cls1.DgvSel(0, -1, 1, 3, Nothing, Nothing, False) = FGrid1
        Cls1.Pannello(32767, 20) = pnlCls1
        Cls1.Elimina = "ELIMINA i Righi selezionati"
        Cls1.AssegnaDelegato = MieVariabili.ClsDelegato
        Cls1.GestioneFocus = New D_GestioneFocus(AddressOf GestioneFocus)
        ' Cls2 gets FGrid1 as an extra argument, so it is tied to both grids, while Cls1 only
        ' knows FGrid1.
        Cls2.DgvSel(0, -1, 1, 3, FGrid1, Nothing, False) = FGrid2
        Cls2.Pannello(32767, 20) = pnlCls2
        Cls2.Varie(0, True) = "COPIA i Righi selezionati"
        Cls2.AssegnaDelegato = MieVariabili.ClsDelegato
        Cls2.GestioneFocus = New D_GestioneFocus(AddressOf GestioneFocus)

        ' Both selection panels sit 5 pixels below pnlMateriali2, and pnlCls2 shares the top of
        ' pnlCls1.
        pnlCls1.Location = New Point(FGrid1.Left + 1, pnlMateriali2.Top + pnlMateriali2.Height + 5)
        pnlCls2.Location = New Point(FGrid2.Left + 1, pnlCls1.Top)
        FGrid1.DefaultCellStyle.SelectionBackColor = Color.White : FGrid1.DefaultCellStyle.SelectionForeColor = Color.Black

    End Sub
#Region "GESTIONE FORM"
    Private Sub frmEditaArchivi_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MieVariabili.AggiungiForm(Me)
        CambiaMenu(0) : Panel1.Height = 32767 : FSposta.BackColor = Panel1.BackColor
        MieVariabili.CreaOggetto(FSposta, Panel1, 0, SplitContainer1.Top + FGrid1.Top, Panel1.Width - 2, 0, 0, "LTB", 1, 0)
        FSposta(True, False, True, False, -1, 0, 0, 0) = FGrid1
    End Sub
    Private Sub frmEditaArchivi_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' lbSalva stays enabled while there are unsaved changes. Cancel keeps the form open, Yes
        ' saves first, and No closes without saving.
        If FMenu.lbSalva.Enabled Then
            Select Case MsgBox("L'Archivio in elaborazione è stato modificato. Salvare le modifiche prima di chiudere questa procedura?", MsgBoxStyle.YesNoCancel)
                Case MsgBoxResult.Cancel : e.Cancel = True : Exit Sub
                Case MsgBoxResult.Yes : SalvaArchivio()
            End Select
        End If

        ' The form must leave ListaForm here, because GestioneCelle reads the form before last in
        ' that list.
        MieVariabili.ListaForm.Remove(Me) : MyBase.Dispose()
    End Sub
#End Region
#Region "MENU' '"
    Private Sub CambiaMenu(ByVal I As Short)
        Dim X As Short = Panel1.Left, Y As Short = 0
        '
        FMenu.AzzeraMenu(Nothing)
        Dim LM() As String = {"MENU' PRECEDENTE|30", ".|4",
                              "[9§/-]Operazioni relative al File in fase di Modifica|40", _
                             "[btn9]S A L V A", _
                             "[btn9]ANNULLA MODIFICHE", _
                             "[btn9]Stampa"}
        MieVariabili.CreaOggetto(FMenu, Me, 0, 0, X, ClientSize.Height, 0, "LTB", 1, 0)
        ' FEdit is given the same Save label, so edits made through FEdit can drive the same
        ' unsaved-changes flag.
        FMenu.CreaListaMenu(LM, 0) : FEdit.btnSalva = FMenu.lbSalva
        ' Every menu control shares one handler, and ClicMenu tells the entries apart through
        ' formMenu.txtMenu.
        For Each V As Control In FMenu.Controls : AddHandler V.Click, AddressOf ClicMenu : Next
    End Sub
    Sub ClicMenu(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim cl As Color = CType(sender, Object).BackColor
        ' Items with a yellow back colour ignore clicks.
        If cl = Color.Yellow Then Exit Sub
        ' Only results starting with "menu" (close) or "salva" (save) cause an action below.
        Dim M As String = formMenu.txtMenu(sender, -1, "")

        If M.StartsWith("menu") Then
            Me.Close()

        ElseIf M.StartsWith("salva") Then
            Const Perc As String = "\Prezzari\#perAnalisi\"
            Dim lst() As String, S As String = Application.StartupPath & Perc
            Dim Prec As String = lbMateriali1.Text
            ' The name is the text two characters after ">", and the folder is the text before the
            ' character preceding the first "-". For example, "Edili - > Listino" gives "Listino"
            ' and "Edili". If there is no "-", Substring gets -2 and throws.
            Dim Nome As String = Prec.Substring(Prec.IndexOf(">") + 2)
            Prec = Prec.Substring(0, Prec.IndexOf("-") - 1)
            Dim lb As New Label : lb.Name = "lbProvvisoria" : lb.Text = Nome
            ' The typed name comes back into lb through the OK callback; StringaFormato gives the
            ' label column its width (ImpostaGriglia fills the file-name row itself).
            frmInputGenerico.GrigliaChiamante(New Action(Of DataGridView, Control)(Sub(G, C) C.Text = CStr(G(2, 0).Value))) = lb
            frmInputGenerico.StringaFormato({}, {}) = {}
            frmInputGenerico.ControlloChiamante = lb : frmInputGenerico.ShowDialog()
            ' If the name is unchanged, ignoring case, the save ends without writing anything.
            If lb.Text.ToLower = Nome.ToLower Then lb.Dispose() : Exit Sub

            ' Names are compared case-insensitively with the files already in the folder, and any
            ' match aborts the save.
            lst = IO.Directory.GetFiles(S & Prec)
            For I As Short = 0 To lst.Length - 1
                If lb.Text.ToLower = IO.Path.GetFileName(lst(I)).ToLower Then
                    MsgBox("Un File con questo nome già esiste.")
                    Exit Sub
                End If
            Next
            ' The archive is written as it is read: description, unit and price per line.
            Dim NF As Short = FreeFile()
            ' OpenMode.Output creates the file, or empties it if it exists.
            FileOpen(NF, S & Prec & "\" & lb.Text, OpenMode.Output)
            For R As Short = 0 To FGrid1.RowCount - 1
                ' Rows whose column 1 is empty are skipped. Columns 1, 2 and 3 are joined with
                ' tabs.
                If CStr(FGrid1(1, R).Value) <> "" Then PrintLine(NF, FGrid1(1, R).Value & vbTab & FGrid1(2, R).Value & vbTab & FGrid1(3, R).Value)
            Next : FileClose(NF)
            ' Clearing the flag stops FormClosing from asking to save again.
            FMenu.lbSalva.Enabled = False
        End If
    End Sub
#End Region

    Public Sub GestioneChiamata(ByVal Dgv As DataGridView, ByVal M As String)
        FormChiamante = Dgv.FindForm
        Dim F As Form = FormChiamante
        ' When the caller is frmGestioneGruppi, the selection helpers receive frmAssociazioni
        ' instead of the caller.
        If FormChiamante Is frmGestioneGruppi Then F = frmAssociazioni
        Cls1(Nothing, Nothing) = F : Cls2(Nothing, Nothing) = F
        ' Both grids start with exactly the caller's row count, and both labels show the caller's
        ' description M.
        FGrid1.RowCount = Dgv.RowCount : FGrid2.RowCount = Dgv.RowCount : lbMateriali1.Text = M : lbMateriali2.Text = M

        pnlMateriali1.Width = lbMateriali1.Width + btnMateriali2.Width + 10
        pnlMateriali2.Width = lbMateriali2.Width + btnMateriali2.Width + 10

        If FormChiamante Is frmGestioneGruppi Then
            FGrid1.ColumnCount = 1 : FGrid2.ColumnCount = 1
            ' Group callers use a single column and the LavorazioniCapitolato folder. Both grids
            ' get the caller's column 1 text in their column 0.
            PercorsoArc = Application.StartupPath & "\Gruppi\LavorazioniCapitolato"
            For I As Short = 0 To Dgv.RowCount - 1
                Dim S As String = CStr(Dgv.Item(1, I).Value)
                FGrid1.Item(0, I).Value = S : FGrid2.Item(0, I).Value = S
            Next
        End If
        If FormChiamante Is frmAnalisi Then
            FGrid1.ColumnCount = Dgv.ColumnCount : FGrid2.ColumnCount = Dgv.ColumnCount
            ' The caller's last column is copied but hidden in both grids.
            FGrid1.Columns(Dgv.ColumnCount - 1).Visible = False : FGrid2.Columns(Dgv.ColumnCount - 1).Visible = False
            For I As Short = 0 To Dgv.RowCount - 1
                For C As Short = 0 To Dgv.ColumnCount - 1
                    Dim S As String = CStr(Dgv.Item(C, I).Value)
                    ' FGrid1 keeps the original cell values, while FGrid2 receives them converted
                    ' to strings.
                    FGrid1.Item(C, I).Value = Dgv.Item(C, I).Value : FGrid2.Item(C, I).Value = S
                Next
            Next
        End If

        Cls1.CreaColonnaSel() : Cls2.CreaColonnaSel()
        FGrid1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        FGrid2.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        ' A blank row is added to FGrid1 only, so it ends up one row longer than FGrid2.
        FGrid1.Rows.Add()
        FEdit.CreaFormEdit(FGrid1, False, False, True)
        FEdit.CellaGrigliaAttiva(1, 0)
        SplitContainer1.Height = ClientSize.Height - SplitContainer1.Top
    End Sub

    Private Sub btnMateriali1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMateriali1.Click, _
                                                                                                        btnMateriali2.Click
        ' The last character of the button name selects the label: "btnMateriali2" gives "2" and
        ' lbMateriali2.
        Dim nMat As String = CType(sender, Button).Name : nMat = nMat.Substring(nMat.Length - 1)

        Dim lbMat As Label = lbMateriali1
        If nMat = "2" Then lbMat = lbMateriali2

        If FormChiamante Is frmAnalisi Then
            ' For frmAnalisi callers, the menu is built by frmAnalisi itself.
            frmAnalisi.CaricaMenùMateriali(CType(sender, Button), lbMat)
            Exit Sub
        End If

        Dim S As String = PercorsoArc
        Dim G As String = lbMateriali1.Text
        Dim lstF() As String = IO.Directory.GetFiles(S)

        Dim M As New ContextMenu, Prec As String = ""
        For I As Short = 0 To lstF.Length - 1
            S = IO.Path.GetFileName(lstF(I))
            ' Button 2 leaves out the file named in lbMateriali1, which is the archive being
            ' edited.
            If FGrid1.Visible And Val(nMat) = 2 And S = G Then Continue For
            M.MenuItems.Add(New MenuItem(S, AddressOf SelezionaMateriali))
        Next
        ' The menu is always attached to btnMateriali2 and shown next to the clicked button.
        ' Point(Integer) puts the width in X and 0 in Y.
        btnMateriali2.ContextMenu = M : btnMateriali2.ContextMenu.Show(CType(sender, Control), New Point(btnMateriali2.Width))
    End Sub
    Private Sub SelezionaMateriali(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim itm As MenuItem = CType(sender, MenuItem)
        Dim Prec As String = "" : Dim M As Short = -1
        ' The chosen file fills FGrid2 before lbMateriali2 shows its name.
        CaricaGruppi(PercorsoArc & "\" & itm.Text) : lbMateriali2.Text = itm.Text
    End Sub
    Private Sub CaricaGruppi(ByVal F As String)
        Dim NF As Short = FreeFile()
        ' FGrid2 is emptied, then each file line becomes one row with the whole line in column 1.
        FileOpen(NF, F, OpenMode.Input) : FGrid2.RowCount = 0
        Do Until EOF(NF)
            FGrid2.Rows.Add() : FGrid2.Item(1, FGrid2.RowCount - 1).Value = LineInput(NF)
        Loop : FileClose(NF)
    End Sub
#Region "SALVA ARCHIVIO"
    Private Sub SalvaArchivio()
        ClicMenu(FMenu.lbSalva, Nothing)     ' The same save as the SALVA button.
    End Sub
#End Region

#Region "FUNZIONI DI SERVIZIO"
    Private Sub GestioneCelle(ByVal C As Short, ByVal R As Short)
        ' Dati is indexed by column. Outside frmAnalisi it has only entries 0 and 1, so any other
        ' column index would be out of range.
        Dim Dati(1) As String : Dati(0) = "" : Dati(1) = "1;0;" & "¨90¨1¨1¨¨;0"
        ' Column 0 is never edited, so a request for it is moved to column 1.
        If C = 0 Then C = 1
        Dim cC As Short = FGrid1.CurrentCell.ColumnIndex
        Dim RA As Short = FGrid1.CurrentCell.RowIndex
        ' C = -2 opens the unit picker only when the form before this one is frmAnalisi. RT
        ' centres the picker vertically on frmAnalisi using the height difference, for example Top
        ' 100 with heights 400 and 300 gives 50. Any other negative C does nothing.
        If C = -2 And MieVariabili.ListaForm(MieVariabili.ListaForm.Count - 2) Is frmAnalisi Then
            Dim RT As Short = CType(frmAnalisi.Top - (frmUnitàMisure.Height - Me.Height) / 2, Short)
            frmUnitàMisure(FEdit.txtEdit, FGrid1, "", False) = _
              New Point(frmAnalisi.Left + SplitContainer1.Left + FGrid1.Left + FEdit.Left + FEdit.Width, RT)
            Exit Sub
        ElseIf C < 0 Then
            Exit Sub
        End If
        ' frmAnalisi callers get four cell definitions, one for each of columns 0 to 3.
        If FormChiamante Is frmAnalisi Then Dati = {"", "1;10;¨200¨1¨1¨¨;1", "1;11;¨10¨1¨1¨¨ %;0", "1;0;" & "14¨0.0¨?¨,;0"}
        FEdit.DefDatiCella(False) = Dati(C)
        FEdit.CelleDaSaltare(New Short() {1, 1, CShort(FGrid1.ColumnCount - 1)}) = ""

        ' FGrid1's current cell moves to the resolved column only after FEdit has been set up for
        ' it.
        FGrid1.CurrentCell = FGrid1(C, R)
    End Sub
    Private Sub GestioneFocus(ByVal G As DataGridView, ByVal R As Short)
        ' An empty grid gets one row, with column 1 made current, so that CurrentCell exists
        ' before FEdit reads it.
        If G.Rows.Count = 0 Then G.Rows.Add() : G.CurrentCell = G(1, 0)
        FEdit.CellaGrigliaAttiva(G.CurrentCell.ColumnIndex, G.CurrentCell.RowIndex)
    End Sub
#End Region

End Class
