Imports System.IO
Public Class frmAssociazioni
  ''' <summary>
  ''' Holds the menu form built by CambiaMenu; every control on it is wired to ClicMenu, so the text
  ''' of the clicked entry chooses the action.
  ''' </summary>
  Private Trascinamento As Boolean = False
  Private PrecedenteXY As Short
  Private PrecedenteW As Short
  Private FMenu As New formMenu
  ''' <summary>
  ''' Grid of groups owned by frmGestioneGruppi and taken over in Load. Column 1 holds the group
  ''' name, column 3 the formatted total, and column 4 the list of assigned articles: records
  ''' separated by ¶, fields by ¥ (reference, chapter, reference text, extra).
  ''' </summary>
  Private GrGruppi As DataGridView
  'Inserite x Selezioni multiple, START-------------------------------------------------------------------------------
  Private Cls1 As New ClsSelezioni
  Private Cls2 As New ClsSelezioni
  Private pnlCls1 As New Panel
  Private pnlCls2 As New Panel
  ''' <summary>
  ''' SplitO is the horizontal separator between the article grids and the hosted group form; SplitV
  ''' is the vertical separator beside Panel1. Both get their control lists in the first Paint.
  ''' </summary>
  Private SplitO As New clsSplitO
  Dim lbSplitO As New Label
  Dim SplitV As New clsSplitO.clsSplitV
  Dim lbSplitV As New Label
  ''' <summary>
  ''' Control lists handed to SplitO and SplitV. ClicMenu later inserts FGrid1 into lstControl1 and
  ''' removes it again, so the horizontal separator resizes FGrid1 only while the archive panel is
  ''' open.
  ''' </summary>
  Private lstControl1 As New List(Of Control)
  Private lstControl2 As New List(Of Control)
  ''' <summary>
  ''' Set by CaricaArticoli when, in "_Gpp" mode, a chapter header contains ©. CambiaMenu reads it,
  ''' so CaricaArticoli must run first.
  ''' </summary>
  Private CorpiDopera As Boolean ' Se presente almeno un corpo d'opera
  'Inserite x Selezioni multiple, END---------------------------------------------------------------------------------------
  Friend lbSalva As System.Windows.Forms.Button
  Friend lbAnnulla As System.Windows.Forms.Button

  ''' <summary>
  ''' Signature that ClsSelezioni uses to call back into the form with the grid it serves and an
  ''' action key, such as "varie".
  ''' </summary>
  Public Delegate Sub D_OpzioniSelezione(ByVal G As DataGridView, ByVal A As String)

  ''' <summary>
  ''' Binds the two article grids to their selection helpers and sets the fixed column layout. Data
  ''' is loaded later, in Load.
  ''' </summary>
  Public Sub New()
    ' Chiamata richiesta dalla finestra di progettazione.
    InitializeComponent()

    ' Aggiungere le istruzioni di inizializzazione in un secondo momento.
    Dim Opera As String = "al Gruppo gli Articoli selezionati"

    Cls1.DgvSel(0, -1, 1, 5, Nothing, Nothing, False) = FGrid1
    Cls1.Pannello(FGrid1.Top - 20, 20) = pnlCls1
    Cls1.AssegnaDelegato = ClsDelegato
    Cls1.Varie(0, True) = "ASSEGNA " & Opera
    ' Both helpers send their option actions to OpzioniSelezione, which moves the checked rows to
    ' the opposite grid.
    Cls1.OpzioniSelezione = New D_OpzioniSelezione(AddressOf OpzioniSelezione)

    Cls2.DgvSel(0, -1, 1, 5, Nothing, Nothing, False) = FGrid2
    Cls2.Pannello(FGrid1.Top - 2, 20) = pnlCls2
    Cls2.AssegnaDelegato = ClsDelegato
    Cls2.Varie(0, True) = "RIMUOVE dal Gruppo gli Articoli selezionati"
    Cls2.OpzioniSelezione = New D_OpzioniSelezione(AddressOf OpzioniSelezione)

    ' The six data columns are: selection image (0), reference (1), chapter number (2), reference
    ' text (3), amount (4) and unit (5). Column 4 fills the spare width.
    FGrid1.ColumnCount = 6
    FGrid1.RowCount = 0
    FGrid2.ColumnCount = 6 : FGrid1.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

    FGrid2.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

    Cls1.CreaColonnaSel()
    Cls2.CreaColonnaSel()

    ' In read-only mode the check column and both selection panels are hidden, so rows cannot be
    ' marked or dragged.
    If SoloLettura Or NoModifiche Then
      FGrid1.Columns(0).Visible = False
      pnlCls1.Visible = False
      pnlCls2.Visible = False
    End If
    Panel1.Top = 0
    ' 32767 is the largest Short, so the label is never narrower than the client area.
    lbRaggruppamento.Width = 32767
    pnlCls2.BringToFront()
    FGrid1.Left = 185
    Label3.Top = 0
    ' Label3 runs from the top of the form down to the chapter grid FGrid4.
    Label3.Height = FGrid4.Top
  End Sub

  ''' <summary>
  ''' The order of steps matters here. frmGestioneGruppi must be hosted and its groups loaded before
  ''' GrGruppi is set. GrGruppi must be set before CaricaArticoli reads it, and CaricaArticoli must
  ''' run before CambiaMenu checks CorpiDopera.
  ''' </summary>
  Private Sub frmAssociazioni_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    ' Double buffering stops the grids from flickering while rows are moved between them.
    ExtensionMethods.DoubleBuffered(FGrid1, True)
    ExtensionMethods.DoubleBuffered(FGrid2, True)

    FGrid1.Columns(1).Width = 25
    FGrid1.Columns(2).Width = 20
    FGrid1.Columns(3).Width = 80
    FGrid1.Columns(4).Width = 80
    FGrid1.Columns(6).Visible = False
    FGrid1.Columns(3).Frozen = True
    ' Amounts are right-aligned in both grids, and columns up to 3 stay frozen while scrolling
    ' horizontally.
    FGrid1.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

    FGrid2.Columns(1).Width = 25
    FGrid2.Columns(2).Width = 20
    FGrid2.Columns(3).Width = 80
    FGrid2.Columns(4).Width = 80
    FGrid2.Columns(6).Visible = False
    FGrid2.Columns(3).Frozen = True
    FGrid2.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

    CreaOggetto(frmGestioneGruppi, Me, 0, 0, 0, 0, 0, "LTB", 1, 0)
    Dim StrAtt As String = ""
    Dim StrFile As String = ""
    Dim NuovoCom As String = ""
    frmGestioneGruppi.CaricaRaggruppamenti("", Nothing)
    GrGruppi = frmGestioneGruppi.FGrid1
    Dim frm As Form
    CaricaArticoli()
    CambiaMenu()
    ' FGrid4 lists the chapters: column 0 shows the chapter number and the hidden column 1 holds
    ' its name, which FGrid4_CellMouseMove reads.
    FGrid4.RowCount = 0
    FGrid4.ColumnCount = 2 : FGrid4.Columns(1).Visible = False : FGrid4.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
    ' Chapter 0 of lstQ is skipped. A header that contains © is shown as "Corpo d'Opera";
    ' otherwise the name is the text before the first þ, e.g. "Murature þ..." gives "Murature".
    For K1 As Short = 1 To lstQ.Length - 1
      StrAtt = lstQ(K1)(0, 0).Value
      If StrAtt.Contains("©") Then
        StrAtt = "Corpo d'Opera"
      Else
        StrAtt = StrAtt.Substring(0, StrAtt.IndexOf("þ"))
      End If
      FGrid4.Rows.Add(K1.ToString, StrAtt.Trim)
    Next
    '--------------------------------------------------------------------------------------------------
    If Comp = "_Ctg" Then
      Dim LbC As New Label With {.Text = "singolevoci"}
      ClicMenu(LbC, Nothing)
      StrAtt = Application.StartupPath & "\Capitolato\CategorieSOA"
      With frmGestioneGruppi
        .CaricaRaggruppamentiArchivio(StrAtt)
        .SplitContainer1.SplitterDistance = FGrid2.Left + 29
        .lbMateriali.Text = "CATEGORIE GENERALI e SPECIALISTICHE" & vbCrLf &
       "Puntare con il mouse la Categoria che si vuole inserire e TRASCINARE nella griglia a destra."
      End With
    End If
    ' Fills FGrid2 with the articles of the group that is current in GrGruppi.
    If GrGruppi.RowCount > 0 Then CaricaGruppo(GrGruppi.CurrentCell.RowIndex)

    ' The form copies the position and size of the capitolato form, or of frmCrono in "_Crn" mode,
    ' and is then centred on screen.
    frm = frmGestioneCapitolato
    If Comp = "_Crn" Then
      frm = frmCrono
      If Me.Modal Then frmGestioneGruppi.RigoCorrente(frmCrono.FGrid1)
    End If
    Me.Location = frm.Location
    Me.Size = frm.Size
    Me.CenterToScreen()
  End Sub

  ''' <summary>
  ''' Closing happens in stages. An open frmEditaArchivi is closed first. An expanded archive panel
  ''' is only collapsed. Unsaved changes are then offered for saving.
  ''' </summary>
  Private Sub frmAssociazioni_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    'Se l'ultima maschera aperta è EditaArchivi, chiude quella e annulla la chiusura
    If ListaForm(ListaForm.Count - 1) Is frmEditaArchivi Then
      frmEditaArchivi.Close()
      e.Cancel = True
      Return
    End If
    If SoloLettura Or NoModifiche Then
    Else
      ' Calling ClicMenu with the form as sender maps to "chiudi", which collapses the archive
      ' panel. The close is cancelled, so a second close request is needed.
      If Comp <> "_Ctg" And frmGestioneGruppi.SplitContainer1.Panel2Collapsed = False Then
        ClicMenu(sender, Nothing)
        e.Cancel = True
        Return
      End If
      ' The save button is enabled only while changes are pending. Button 2 of the message cancels
      ' the close, button 0 saves first, and any other answer closes without saving.
      If lbSalva.Enabled Then
        Dim ListaBottoni(-1) As String
        formMessaggi.ChiamaMessaggio(ListaBottoni, "", "Gestione Raggruppamenti")
        If msgResult = ListaBottoni(2) Then
          e.Cancel = True : Return
        ElseIf msgResult = ListaBottoni(0) Then
          Dim msgR As MsgBoxResult = 0
          SalvaRaggruppamenti(msgR)
        End If
      End If
    End If
    ' Resets the shared mode to "computo", so code that runs after this form no longer sees the
    ' grouping mode.
    Comp = "computo"
    MyBase.Dispose()
  End Sub

  ''' <summary>
  ''' Builds the side menu for the current mode. Each entry string is interpreted by
  ''' FMenu.CreaListaMenu.
  ''' </summary>
  Private Sub CambiaMenu()
    Dim L, LL As Short
    Dim StrMenu() As String

    L = FGrid1.Left : LL = 0
    Dim NomeLista As String = ""
    FMenu.AzzeraMenu(Nothing)
    StrMenu = {"MENU' PRECEDENTE|30", "[btn9]S A L V A", "[btn9]ANNULLA MODIFICHE",
 "?", "?", "..[§]SVUOTA tutti i Raggruppamenti|25", "..|5", "[9/§]COPIA", "-INTERO Raggruppamento relativo alle Attività del CronoProgramma|45",
 ".-Singole VOCI da Raggruppamenti in Archivio|35", "..EDITA¶Raggruppamenti in Archivio|35", "..STAMPA Raggruppamento|30", "..|0"}
    ' In categories mode ReDim Preserve keeps only indices 0 to 6, which drops the copy, archive,
    ' edit and print entries.
    If Comp = "_Ctg" Then ReDim Preserve StrMenu(6)
    ' In "_Crn" mode the copy entry at index 8 offers the capitolato grouping. ClicMenu maps its
    ' key ending "capitolato" to the "_Gpp" file.
    If Comp = "_Crn" Then StrMenu(8) = "-INTERO Raggruppamento relativo alle Lavorazioni Omogenee per il Capitolato|45"
    If Comp = "_Gpp" And CorpiDopera Then StrMenu(3) = "[7/§]N.B.:¶Le voci di computo componenti i Corpi d'Opera sono state ignorate perchè questi ultimi verranno elencati, nel Capitolato Speciale d'Appalto, in una lista separata, con relativi importi e incidenze percentuali.|150"
    ' Read-only mode replaces the whole list with close and print entries.
    If SoloLettura Or NoModifiche Then StrMenu = {"..[10y^]SOLO LETTURA|30", "..MENU' PRECEDENTE|30", "..STAMPA Raggruppamento|30", "..|0"}
    ' The menu is placed at the left edge, as wide as the gap before FGrid1 (185) and as tall as
    ' the client area.
    CreaOggetto(FMenu, Me, 0, 0, L, Me.ClientSize.Height, 0, "LTB", 1, 0)
    FMenu.CreaListaMenu(StrMenu, 0) : lbSalva = FMenu.lbSalva : lbAnnulla = FMenu.lbAnnulla
    frmGestioneGruppi.lbSalva = FMenu.lbSalva : frmGestioneGruppi.lbAnnulla = FMenu.lbAnnulla
    For Each ctr As Control In FMenu.Controls
      AddHandler ctr.Click, AddressOf ClicMenu
    Next
  End Sub

  ''' <summary>
  ''' Dispatches on the key that formMenu.txtMenu derives from the sender. The comparisons expect
  ''' lower-case keys without spaces, such as "interoraggruppamento". Synthetic labels, like
  ''' "svuota" from CopiaRaggruppamento, reuse the same paths.
  ''' </summary>
  Public Sub ClicMenu(ByVal sender As Object, ByVal e As System.EventArgs)
    Dim NuovoTesto As String
    Dim NomeFile As String = ""
    Dim C As Drawing.Color = CType(sender, Object).BackColor
    ' A yellow entry is the one already active (set by the "singolevoci" branch), so clicking it
    ' again does nothing.
    If C = Color.Yellow Then Return
    NuovoTesto = formMenu.txtMenu(sender, -1, "")
    If sender Is Me Then NuovoTesto = "chiudi"
    ' Close raises FormClosing, which may cancel the close; the remaining branches do not match
    ' "menu".
    If NuovoTesto.StartsWith("menu") Then Me.Close()

    If NuovoTesto.StartsWith("salva") Then
      If Comp = "_Crn" Then
        frmCrono.GestioneRighi("salva", GrGruppi.CurrentCell.RowIndex)
      Else
        Dim msgR As MsgBoxResult = 0
        SalvaRaggruppamenti(msgR)
      End If
    ElseIf NuovoTesto.StartsWith("stampa") Then
      CategorieOpereRTF()
    ElseIf NuovoTesto.StartsWith("svuota") Then
      Dim A1, A2 As Short
      FGrid2.Visible = False
      A1 = FGrid1.Rows.Count
      A2 = GrGruppi.RowCount - 1
      For A0 As Short = 0 To A2
        ' After the previous group was emptied FGrid2 has no rows, so the early-return check in
        ' CaricaGruppo cannot skip this load.
        CaricaGruppo(A0)
        RimuoviArticoloDaGruppo("tutto")
        GrGruppi(3, A0).Value = ""
        GrGruppi(4, A0).Value = ""
      Next
      Cls2.lbSel.ImageIndex = 12
      FGrid2.Visible = True
      ' Sorting by column 1 goes through FGrid1_SortCompare. If rows were added while the
      ' indicator showed "all checked" (14), it becomes "some" (13), because the returned rows are
      ' unchecked.
      FGrid1.Sort(FGrid1.Columns(1), System.ComponentModel.ListSortDirection.Ascending)
      If FGrid1.Rows.Count > A1 And Cls1.lbSel.ImageIndex = 14 Then Cls1.lbSel.ImageIndex = 13

    ElseIf NuovoTesto.StartsWith("singolevoci") Then
      Dim Perc As Single = 0.5R
      If Comp = "_Ctg" Then Perc = 0.8R
      Dim NuovaH = FGrid1.Height * Perc : FGrid1.Height = NuovaH
      lbSplitO.Top = FGrid1.Top + NuovaH
      NuovaH = lbSplitO.Top
      Panel1.Height = NuovaH : lbSplitV.Height = NuovaH
      FGrid2.Height = NuovaH - FGrid2.Top : lbSplitO.Left = FGrid1.Left

      With frmGestioneGruppi
        .SplitContainer1.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        .Location = New Point(FGrid1.Left, lbSplitO.Top + lbSplitO.Height)
        .Size = New Point(Me.ClientSize.Width - .Left, Me.ClientSize.Height - .Top)
        .Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        .SplitContainer1.Panel2Collapsed = False
        FGrid1.AllowDrop = True
      End With
      If Comp = "_Ctg" Then Return
      ' The group archive folders are created if missing. An empty folder is seeded by
      ' CreaDefGruppi and its "Edilizia" file is loaded; otherwise the first file returned is
      ' loaded.
      NomeFile = Application.StartupPath & "\Gruppi\"
      CreaDirectory(NomeFile)
      NomeFile = Application.StartupPath & "\Gruppi\LavorazioniCapitolato\"
      CreaDirectory(NomeFile)
      Dim Lista() As String = IO.Directory.GetFiles(NomeFile)
      If Lista Is Nothing OrElse Lista.Length = 0 Then
        CreaDefGruppi(Application.StartupPath & "\Gruppi\LavorazioniCapitolato")
        NomeFile &= "Edilizia"
      Else
        NomeFile = Lista(0)
      End If

      frmGestioneGruppi.CaricaRaggruppamentiArchivio(NomeFile)
      FGrid2.AllowDrop = False
      ' The "voci" entry turns yellow so it cannot be triggered twice. FGrid1 joins the
      ' separator's first list so that dragging the separator resizes it.
      lbSplitO.Left = FGrid1.Left : lbSplitO.Width = Me.ClientSize.Width - lbSplitO.Left
      For Each ctr As Control In FMenu.Controls
        If ctr.Text.ToLower.StartsWith("voci") Then ctr.BackColor = Color.Yellow
      Next
      lstControl1.Insert(0, FGrid1) : SplitO.defControlli1 = lstControl1
      frmGestioneGruppi.lbCopiaDa.Visible = True
    ElseIf NuovoTesto.StartsWith("chiudi") Then
      frmGestioneGruppi.SplitContainer1.Panel2Collapsed = True
      SplitO.Controlli1.Remove(FGrid1)
      frmGestioneGruppi.lbCopiaDa.Visible = False
      frmAssociazioni_SizeChanged(Nothing, Nothing)
      FGrid1.Height = Me.ClientSize.Height - FGrid1.Top
    ElseIf NuovoTesto.StartsWith("edita") Then
      ' While frmEditaArchivi is open, FormClosing closes it before this form.
      CreaOggetto(frmEditaArchivi, Me, 0, 0, Me.Width, Me.Height, 0, "R", 1, 0)
      frmEditaArchivi.GestioneChiamata(GrGruppi, frmGestioneGruppi.lbMateriali.Text)
    End If
    ' Kept outside the chain so the key is mapped to a file name. A key ending "cronoprogramma"
    ' becomes Cliente & "_Crn", and one ending "capitolato" becomes Cliente & "_Gpp".
    If NuovoTesto.StartsWith("interoraggruppamento") Then
      If NuovoTesto.EndsWith("cronoprogramma") Then NuovoTesto = Cliente & "_Crn"
      If NuovoTesto.EndsWith("capitolato") Then NuovoTesto = Cliente & "_Gpp"
      CopiaRaggruppamento(NuovoTesto)
    End If
  End Sub

  ''' <summary>
  ''' Grows the ByRef array by one caption per entry of K1 using ReDim Preserve, so the caller
  ''' receives two captions.
  ''' </summary>
  Private Sub PopMenuRaggruppamenti(ByRef A() As String)
    Dim K1 As String()
    Dim StrA1 As String = ""
    Dim StrA As String = ""
    Dim S1 As Short = 0

    K1 = {Cliente & "_Gpp", Cliente & "_Crn"}
    For k As Short = 0 To K1.Length - 1
      If k = 0 Then StrA1 = "ai Lavori a Misura per Capitolato"
      If k = 1 Then StrA1 = "alla Sicurezza"
      If k = 2 Then StrA1 = "al Crono-Programma"
      ReDim Preserve A(S1)
      A(S1) = "C O P I A  Raggruppamento delle Voci di Computo relative " & StrA1
      S1 += 1
    Next
  End Sub

  ''' <summary>
  ''' Starts a drag only from a data cell (column above 0, valid row) of a checked row (Tag "1" in
  ''' column 0) while the grid's indicator is not "none" (12). Only the opposite grid accepts drops,
  ''' and the group grid is shut off.
  ''' </summary>
  Private Sub FGrid1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FGrid1.MouseDown, FGrid2.MouseDown
    GrGruppi.AllowDrop = False
    Dim DGV As DataGridView = CType(sender, DataGridView)
    Dim S, SS As Short
    S = DGV.HitTest(e.X, e.Y).ColumnIndex : SS = DGV.HitTest(e.X, e.Y).RowIndex
    If S <= 0 Or SS = -1 Then Exit Sub
    Dim Miolabel As Label
    If DGV.Tag = "1" Then
      FGrid1.AllowDrop = False : FGrid2.AllowDrop = True
      Miolabel = Cls1.lbSel
    Else
      FGrid1.AllowDrop = True : FGrid2.AllowDrop = False
      Miolabel = Cls2.lbSel
    End If

    If Miolabel.ImageIndex <> 12 And DGV(0, SS).Tag = "1" Then
      Dim M As DataGridViewCell = DGV(S, SS)
      ' The dragged cell is only a token: FGrid1_DragDrop ignores the drag data and moves every
      ' checked row of the source grid.
      If Not M Is Nothing Then DGV.DoDragDrop(M, DragDropEffects.Copy)
    End If
  End Sub

  ''' <summary>
  ''' The target grid decides the direction. Dropping on FGrid1 removes the checked rows from the
  ''' group; dropping on FGrid2 moves the checked rows of FGrid1 into it. OpzioniSelezione passes
  ''' Nothing for e, so e is never read here.
  ''' </summary>
  Private Sub FGrid1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles FGrid1.DragDrop, FGrid2.DragDrop
    Dim DGV1 As DataGridView = CType(sender, DataGridView)
    Dim DGV2 As DataGridView = FGrid1
    Dim SS As Short

    If DGV1 Is FGrid1 Then '................................siamo in rimozione dal gruppo DGV2 è la fgrid2
      DGV2 = FGrid2
      RimuoviArticoloDaGruppo()
      GoTo fineRimozione
    End If
    ' Walking bottom-up keeps unvisited indices valid after RemoveAt. Inserting each row at the
    ' top keeps the original order: checked rows 2 and 5 are inserted as 5, then 2, and end up as
    ' 2, 5.
    For SS = DGV2.RowCount - 1 To 0 Step -1
      If DGV2(0, SS).Tag <> "1" Then GoTo proxArticolo

      DGV1.Rows.Insert(0)
      For S As Short = 0 To DGV1.ColumnCount - 1 : DGV1(S, 0).Value = DGV2(S, SS).Value : Next : DGV2.Rows.RemoveAt(SS)
      DGV1(0, 0).Value = FormAvvio.ImageList1.Images(17)
proxArticolo:
    Next
fineRimozione:
    ' No checked rows remain in the source grid, so its indicator goes to "none" (12).
    If DGV1 Is FGrid1 Then
      Cls2.lbSel.ImageIndex = 12
    Else
      Cls1.lbSel.ImageIndex = 12
    End If
    ' Rewrites the current group's list and total from FGrid2, which needs a current cell in
    ' GrGruppi. Save and undo are then enabled.
    TotaleGruppo(GrGruppi.CurrentCell.RowIndex)
    If FMenu.lbSalva IsNot Nothing Then FMenu.lbSalva.Enabled = True : FMenu.lbAnnulla.Enabled = True
    DGV1.Focus()
  End Sub

  ''' <summary>
  ''' Any drag is accepted; AllowDrop, set in MouseDown, decides which grid receives the drop.
  ''' </summary>
  Private Sub FGrid1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles FGrid1.DragEnter, FGrid2.DragEnter
    e.Effect = DragDropEffects.All
  End Sub

  ''' <summary>
  ''' Columns 1, 2 and 4 are sorted by SortSuDueColonne with column-specific arguments. Other
  ''' columns return without setting Handled and keep the default comparison.
  ''' </summary>
  Private Sub FGrid1_SortCompare(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewSortCompareEventArgs) Handles FGrid1.SortCompare

    Dim S1, S2, S3 As Short
    S1 = -1 : S2 = 0 : S3 = 0
    Select Case e.Column.Index
      Case 1 : S2 = -1
      Case 2 : S1 = 1 : S2 = -1 : S3 = -1
      Case 4 : S2 = -2
      Case Else : Return
    End Select
    SortSuDueColonne(FGrid1, S1, e, S2, S3)
    e.Handled = True
  End Sub

  Private Sub FGrid4_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FGrid4.MouseUp
  End Sub

  ''' <summary>
  ''' Rebuilds FGrid1 with the computo rows not assigned to any group and rewrites each group's list
  ''' and total from the current GrRiepiloghi. The stored reference of a record is replaced by the
  ''' current one.
  ''' </summary>
  Private Sub CaricaArticoli(Optional ByRef Cdp As Short = 0)
    Dim Impt, Ptt, TotS, ImpTG, Princ As Double
    Dim NCapitoloPrincipale As String
    Dim StrRef As String
    Dim Cmp As Boolean = False

    Impt = 0 : Ptt = 0 : Princ = 0
    Dim A As Short = GrGruppi.RowCount
    Dim StrDes(A - 1) As String, StrRif(A - 1) As String

    For K1 As Short = 0 To A - 1
      StrDes(K1) = GrGruppi(4, K1).Value : If StrDes(K1) = "" Then Continue For
      ' Lists stored with ChrW(1) and ChrW(2) separators are converted to ¥ and ¶. Then only
      ' fields 1 and 2 of each record are kept, as "¥a¥b¥a¥b¥...". Once Cmp is set it stays set
      ' for the groups that follow.
      If StrDes(K1).Contains(ChrW(1)) Then Cmp = True : StrDes(K1) = StrDes(K1).Replace(ChrW(1), "¥") : StrDes(K1) = StrDes(K1).Replace(ChrW(2), "¶")
      If Cmp Then
        Dim Sp As String() = StrDes(K1).Split("¶"c)
        Dim Str3 As String = ""
        For J1 As Short = 0 To Sp.Length - 1
          If Sp(J1).Contains("¥") = False Then Continue For
          Dim Sp1 As String() = Sp(J1).Split("¥"c)
          Str3 &= Sp1(1) & "¥" & Sp1(2) & "¥"
        Next
        StrDes(K1) = "¥" & Str3
      End If
    Next

    ' Row 0 of GrRiepiloghi is skipped. Column 4 gives the chapter index into lstQ. In "_Gpp"
    ' mode, rows of chapters marked © are left out of both grids.
    For k As Short = 1 To GrRiepiloghi.RowCount - 1
      A = Val(GrRiepiloghi(4, k).Value)
      NCapitoloPrincipale = lstQ(A)(0, 0).Value
      If Comp = "_Gpp" And NCapitoloPrincipale.Contains("©") Then
        CorpiDopera = True
      Else
        ImportoReale(ImpTG, k, TotS, Princ)
        Impt += ImpTG : StrRef = GrRiepiloghi(0, k).Value : StrRef = StrRef.Trim
        Dim StrNum As String = A.ToString : Dim StrRif1 As String = GrRiepiloghi(2, k).Value
        ' The match key is "¥chapter¥column-2 text¥". In "5¥3¥A.1¥¶7¥3¥A.2¥", the key "¥3¥A.2¥" is
        ' found and cut down to "¥", so each stored record is used once, even for duplicate rows.
        NCapitoloPrincipale = "¥" & StrNum & "¥" & StrRif1 & "¥"
        For K1 As Short = 0 To StrDes.Length - 1
          If StrDes(K1) = "" Then Continue For
          Dim P As Integer = InStr(StrDes(K1), NCapitoloPrincipale) - 1
          If P > -1 Then
            StrDes(K1) = StrDes(K1).Substring(0, P) & "¥" & StrDes(K1).Substring(P + NCapitoloPrincipale.Length)
            ' The matched row is appended to that group's new list as "¶reference¥chapter¥text¥".
            ' Rows with no match fall through and are added to FGrid1 as unassigned.
            StrRif(K1) = StrRif(K1) & "¶" & StrRef & NCapitoloPrincipale
            GoTo ProxElemento
          End If
        Next
        FGrid1.Rows.Add(Nothing, StrRef, StrNum, StrRif1, ImpTG.ToString("0.00", nfi), GrRiepiloghi(14, k).Value)
        FGrid1.RowCount = FGrid1.RowCount
ProxElemento:
      End If
    Next

    ' Hidden groups keep their old values. A group with no matches gets "¶", which becomes an
    ' empty list. The total sums ImportoReale for the first field of each record, which is used as
    ' a GrRiepiloghi row index.
    For K As Short = 0 To StrRif.Length - 1
      If GrGruppi.Rows(K).Visible = False Then Continue For
      If StrRif(K) = "" Then StrRif(K) = "¶"
      Dim Tmp As String = StrRif(K).Substring(1)
      GrGruppi(4, K).Value = Tmp
      Dim TotGruppo As Double = 0
      For A = 0 To Tmp.Split("¶"c).Length - 1
        Dim C As Short = Val(Tmp.Split("¶"c)(A).Split("¥"c)(0))
        ImportoReale(Ptt, C, 0, 0)
        TotGruppo += Ptt
      Next
      GrGruppi(3, K).Value = Formatta(TotGruppo, "", "")
    Next
  End Sub

  ''' <summary>
  ''' Returns in P the amount in column 11 of row I, passed through ConIncremento. Only for a
  ''' "variante" file in "_Crn" mode with a nonzero prcRibasso is the rebate share added.
  ''' </summary>
  Private Sub ImportoReale(ByRef P As Double, ByVal I As Short, Optional ByRef S As Double = 0, Optional ByRef M As Double = 0)
    P = Val(GrRiepiloghi(11, I).Value)
    P = ConIncremento(P, True)
    If TipoFile("") = "variante" And Comp = "_Crn" And prcRibasso <> 0 Then
      frmFoglioLavoro.IncidenzeSM1(P, I, False)
      ' The safety and labour shares are read from the shared values set by each IncidenzeSM call
      ' and rounded through the currency format. The two calls are summed.
      Dim vSc As Double = Val(vSicurezza.ToString(nMoneta(""), nfi)), vMd = Val(vManoDopera.ToString(nMoneta(""), nfi))
      frmFoglioLavoro.IncidenzeSM2(Val(GrRiepiloghi(11, I).Value), 0)
      vSc += Val(vSicurezza.ToString(nMoneta(""), nfi)) : vMd += Val(vManoDopera.ToString(nMoneta(""), nfi))
      ' Example: P=1000, safety 100, labour 200, prcRibasso 10 gives (1000-100-200)×10/100 = 70,
      ' so P=1070. S and M accumulate the shares for the caller.
      Dim Sic As Double = ((P - vSc) - vMd) * prcRibasso / 100
      P += Sic : S += vSc : M += vMd
    End If
  End Sub

  ''' <summary>
  ''' Fills FGrid2 with the articles of group I, skipping the reload when nothing changed.
  ''' </summary>
  Public Sub CaricaGruppo(ByVal I As Short)
    If GrGruppi Is Nothing Then Return
    If FGrid2.RowCount > 0 Then
      ' Val reads the leading number of the list. For "12¥3¥..." the value is 12, so the reload is
      ' skipped if FGrid2 already starts with reference 12.
      If Val(GrGruppi(4, I).Value) = Val(FGrid2(1, 0).Value) Then
        Return
      End If
    End If

    FGrid2.RowCount = 0
    Dim Stringa As String = GrGruppi(4, I).Value
    If Stringa Is Nothing Then Stringa = ""
    If Stringa = "" Then
      lbRaggruppamento.Text = "Nessun Articolo risulta associato al Raggruppamento selezionato."
      Return
    End If

    Dim Righi As String() = Stringa.ToString.Split("¶"c), Elementi As String()
    For K1 As Short = 0 To Righi.Length - 1
      ' Empty records are skipped. Field 0 is the GrRiepiloghi row used for the amount and unit,
      ' and field 3 goes into the hidden column 6.
      Elementi = Righi(K1).Split("¥"c) : If Elementi(0).Trim = "" Then Continue For
      Dim R As Short = Val(Elementi(0))
      Dim Impt As Double, Stmp As String
      ImportoReale(Impt, R)
      Stmp = Impt.ToString("0.00", nfi)
      Dim Unita As String = GrRiepiloghi(14, R).Value
      FGrid2.Rows.Add(Nothing, Elementi(0), Elementi(1), Elementi(2), Stmp, Unita, Elementi(3))
    Next
    ' FGrid2 becomes the active grid, which right-aligns FGrid4; FGrid4_CellMouseUp reads that
    ' alignment.
    If FGrid1.CurrentCell IsNot Nothing Then FGrid1.CurrentCell.Selected = False
    GrigliaAttiva(FGrid2)
    lbRaggruppamento.Text = "Articoli associati al raggruppamento """ + GrGruppi(1, I).Value + """"
  End Sub

  ''' <summary>
  ''' Replaces the current grouping with another stored one, or empties it. The suffix is the last
  ''' four characters of Comp, e.g. "_Gpp".
  ''' </summary>
  Private Sub SelezionaAltroGruppo(ByVal sender As Object, ByVal e As System.EventArgs)
    Dim VoceScelta, Suffisso, Msg As String
    Dim FileRaggruppamento As String

    VoceScelta = CType(sender, MenuItem).Text
    Suffisso = Comp.Substring(Comp.Length - 4)
    FileRaggruppamento = Cliente & Suffisso
    Msg = ""
    If VoceScelta.StartsWith("Azzera") Then
      Msg = "Sicuro di voler azzerare tutto il contenuto del Raggruppamento in corso ?? "
    Else
      ' The text from the first "R" onward names the grouping. A caption ending "Capitolato"
      ' selects "_Gpp", and one ending "Programma" selects "_Crn".
      VoceScelta = VoceScelta.Substring(VoceScelta.IndexOf("R"))
      Msg = "Sicuro di voler sostituire il Raggruppamento in corso con il contenuto del " & VoceScelta & " ?? "
    End If
    ' Confirmation is asked only when the current grouping file already exists.
    If My.Computer.FileSystem.FileExists(FileRaggruppamento) Then If MsgBox(Msg, MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
    FGrid1.RowCount = 0 : FGrid2.RowCount = 0
    If VoceScelta.EndsWith("Capitolato") Then Msg = "_Gpp"
    If VoceScelta.EndsWith("Programma") Then Msg = "_Crn"
    VoceScelta = ""
    frmGestioneGruppi.CaricaRaggruppamenti(Cliente & Msg, Nothing)
    CaricaArticoli()

    FMenu.lbSalva.Enabled = True : FMenu.lbAnnulla.Enabled = True
  End Sub

  ''' <summary>
  ''' One-time layout. The static counter lets only the first paint through, when real control sizes
  ''' are known. It wires the separators, places the horizontal separator at 400 and puts the hosted
  ''' group form below it.
  ''' </summary>
  Private Sub frmAssociazioni_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
    Static Applicato As Short
    Dim W As Short
    Dim P1, P2 As Point
    Dim PtrL As List(Of Short)
    Dim L As Short

    Applicato += 1 : If Applicato > 1 Then Exit Sub
    '---------------------------------------------------------
    W = 400
    lstControl1.Add(Panel1) : lstControl1.Add(FGrid2) : lstControl1.Add(lbSplitV)
    If Comp = "_Ctg" Then lstControl1.Insert(0, FGrid1)
    SplitO.defControlli1 = lstControl1
    lstControl2.Add(frmGestioneGruppi)
    SplitO.defControlli2 = lstControl2
    P1 = New Point(Panel1.Left, frmGestioneGruppi.Top) : P2 = New Point(frmGestioneGruppi.Width, 5)
    SplitO.lbSeparatoreO(P1, P2) = lbSplitO
    lbSplitO.Anchor = AnchorStyles.Left Or AnchorStyles.Right
    ' The same lists are reused: lstControl1 also becomes the first list of the vertical
    ' separator, and lstControl2 gains the right-hand controls for its second list. Each side gets
    ' a minimum width of 150.
    lstControl1.Add(Nothing) : lstControl2.Add(Nothing)
    SplitV.defControlli1 = lstControl1
    lstControl2.Add(FGrid2) : lstControl2.Add(pnlCls2) : lstControl2.Add(lbRaggruppamento) : lstControl2.Add(StatusBar1)
    SplitV.defControlli2 = lstControl2
    PtrL = New List(Of Short)
    PtrL.Add(150) : PtrL.Add(150)
    SplitV.WMinima = PtrL
    P1 = New Point(Panel1.Left + Panel1.Width, 0) : P2 = New Point(0, W)
    SplitV.lbSeparatoreV(P1, P2, Me) = lbSplitV
    '-----------------------------------------------------------
    lbSplitO.Top = W : Panel1.Height = lbSplitO.Top - Panel1.Top : FGrid2.Height = lbSplitO.Top - FGrid2.Top
    W = lbSplitO.Top + lbSplitO.Height : L = Panel1.Left
    ' In categories mode FGrid1 is also cut off at the separator, and the separator and group form
    ' start at FGrid1.Left.
    If Comp = "_Ctg" Then L = FGrid1.Left : FGrid1.Height = Panel1.Height - FGrid1.Top : lbSplitO.Left = L
    frmGestioneGruppi.SetBounds(L, W, Me.ClientSize.Width - L, Me.ClientSize.Height - W) : frmGestioneGruppi.Visible = True
    Panel1.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom : FGrid2.Anchor = Panel1.Anchor
    frmGestioneGruppi.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
    lbSplitO.Anchor = AnchorStyles.Left Or AnchorStyles.Right
    lbSplitV.Anchor = AnchorStyles.Top
    frmGestioneGruppi.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
    ' Runs the width layout and then activates the first grid that has rows.
    frmAssociazioni_SizeChanged(Nothing, Nothing)
    GrigliaAttiva(Nothing)
  End Sub

  ''' <summary>
  ''' Splits the width beside the menu. For example, FGrid1.Left 185, client width 1385 and Panel1
  ''' width 200 give FGrid1 a width of (1200-200)/2 = 500. Panel1 starts at 685, and FGrid2 follows
  ''' lbSplitV, which is 500 minus the separator width.
  ''' </summary>
  Private Sub frmAssociazioni_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
    ' Skipped while hidden; the first Paint calls it once the form is visible.
    If Me.Visible = False Then Exit Sub
    Me.SuspendLayout()
    Dim L, LL As Short
    L = FGrid1.Left : LL = Me.ClientSize.Width
    FGrid1.Width = ((LL - L) - Panel1.Width) / 2
    FGrid2.Width = FGrid1.Width - lbSplitV.Width
    Label2.Left = FGrid1.Left + FGrid1.Width - Label2.Width - 3
    Panel1.Left = L + FGrid1.Width
    lbSplitV.Left = Panel1.Left + Panel1.Width
    FGrid2.Left = lbSplitV.Left + lbSplitV.Width
    lbRaggruppamento.Left = FGrid2.Left : StatusBar1.Location = lbRaggruppamento.Location
    pnlCls1.Left = L : pnlCls2.Left = FGrid2.Left
    ' With the archive panel collapsed, the group form and separator start at Panel1; when it is
    ' open they start at FGrid1.
    If frmGestioneGruppi.SplitContainer1.Panel2Collapsed Then L = Panel1.Left
    frmGestioneGruppi.Left = L : frmGestioneGruppi.Width = LL - L
    lbSplitO.Left = L
    lbSplitO.Top = Panel1.Top + Panel1.Height : lbSplitO.Width = ClientSize.Width - lbSplitO.Left
    lbSplitV.Height = lbSplitO.Top
    Me.ResumeLayout()
  End Sub

  Private Sub Label3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label3.Click
    Dim Msg As String
    Msg = "Nello spazio centrale di questa schermata è visualizzata la Griglia dei Capitoli."
    Msg &= "A Sinistra che contiene gli Articoli del Computo, non ancora assegnati ad un Gruppo, griglia a destra che contiene quelli assegnati al Gruppo selezionato nella Griglia in Basso a destra).¶"
    Msg &= " Fare Clic sui Capitoli per selezionare le relative voci di computo nelle griglie a sinistra e a destra. "
    Msg &= "(griglia a Sinistra che contiene gli Articoli del Computo, non ancora assegnati ad un Gruppo, griglia a destra che contiene quelli assegnati al Gruppo selezionato nella Griglia in Basso a destra).¶"
    Msg &= "Fare clic, in successione, sul comando " & ControlChars.Quote & "Freccia SxDx" & ControlChars.Quote & ", per impostare la Griglia Attiva, che sarà, alternativamente, quella a Sinistra (numeri dei Capitoli (griglia centrale) allineati a sinistra, o quella a Destra (numeri dei Capitoli allineati a destra."
    MsgBox("Fare Clic sui Capitoli per selezionare le relative voci di computo nelle griglie a sinistra e a destra.")
  End Sub

  Private Sub FGrid2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FGrid2.MouseUp
  End Sub

  ''' <summary>
  ''' Rebuilds group R from FGrid2. Rows 5 (chapter 3, "A.1") and 7 (chapter 3, "A.2") with an empty
  ''' extra field give "5¥3¥A.1¥¶7¥3¥A.2¥". The total sums Val of the amounts, and Val reads only a
  ''' period as the decimal point.
  ''' </summary>
  Private Sub TotaleGruppo(ByVal R As Short)
    Dim A3 As Double
    Dim A4 As String
    Dim S As Short

    A3 = 0 : A4 = ""
    For S = 0 To FGrid2.RowCount - 1
      A4 += "¶" + FGrid2(1, S).Value + "¥" + FGrid2(2, S).Value + "¥" + FGrid2(3, S).Value + "¥" + FGrid2(6, S).Value
      A3 += Val(FGrid2(4, S).Value)
    Next
    If A4 <> "" Then A4 = A4.Substring(1)
    GrGruppi(3, R).Value = Formatta(A3, "", "")
    GrGruppi(4, R).Value = A4
  End Sub

  ''' <summary>
  ''' Moves rows from FGrid2 back to the top of FGrid1, walking bottom-up as the drop does. With an
  ''' empty argument only checked rows move; any other argument moves every row. "tutto" marks the
  ''' moved rows with image 12 instead of 17.
  ''' </summary>
  Public Sub RimuoviArticoloDaGruppo(Optional ByVal A As String = "")
    Dim dgv1 As DataGridView = FGrid1
    Dim dgv2 As DataGridView = FGrid2
    Dim S, SS As Short
    Dim X As Short

    For SS = dgv2.RowCount - 1 To 0 Step -1
      If A = "" And dgv2(0, SS).Tag <> "1" Then Continue For

      dgv1.Rows.Insert(0)
      For S = 0 To dgv1.ColumnCount - 1 : dgv1(S, 0).Value = dgv2(S, SS).Value : Next : dgv2.Rows.RemoveAt(SS)
      X = 17 : If A = "tutto" Then X = 12
      dgv1(0, 0).Value = FormAvvio.ImageList1.Images(X)
    Next
  End Sub

  ''' <summary>
  ''' Writes every group row to the file named Cliente &amp; Comp, relative to the current
  ''' directory. Columns 1 to ColumnCount-2 are joined by tabs, and Trim drops the leading tab and
  ''' any empty trailing cells. Blank rows are not written. "_Crn" saves through frmCrono instead.
  ''' </summary>
  Public Sub SalvaRaggruppamenti(Optional ByRef M As MsgBoxResult = MsgBoxResult.Ok)
    If Comp = "_Crn" Then
      frmCrono.GestioneRighi("salva", GrGruppi.CurrentCell.RowIndex)
      Exit Sub
    End If

    Dim S As Short
    Dim Las As String
    Dim NumF As Short

    Las = Cliente & Comp
    NumF = FreeFile() : FileOpen(NumF, Las, OpenMode.Output)
    For S = 0 To GrGruppi.RowCount - 1
      Las = ""
      For K1 As Short = 1 To GrGruppi.ColumnCount - 2 : Las = Las + vbTab + GrGruppi(K1, S).Value : Next
      Las = Las.Trim
      If Las <> "" Then PrintLine(NumF, Las.Trim)
    Next
    FileClose(NumF)
    ' Save and undo are disabled only when the form is editable; in read-only mode they stay as
    ' they were.
    If SoloLettura Or NoModifiche Then Exit Sub
    FMenu.lbSalva.Enabled = False : FMenu.lbAnnulla.Enabled = False
  End Sub

  ''' <summary>
  ''' Replaces all groups with those stored in file T. It asks for confirmation, empties every group
  ''' through a synthetic "svuota" click, reloads the group grid from the file lines and rebuilds
  ''' both article grids.
  ''' </summary>
  Private Sub CopiaRaggruppamento(ByVal T As String)
    Dim Msg As String
    Dim MyLb As New Label
    Dim Txt() As String

    If System.IO.File.Exists(T) = False Then MsgBox("Questo Raggruppamento non esiste.") : Exit Sub
    Msg = "alle Attività per il Crono Programma?"
    If MsgBox("Vuoi davvero sostituire il Raggruppamento in corso con quello relativo " & Msg, MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
    MyLb.Text = "svuota" : ClicMenu(MyLb, Nothing)
    GrGruppi.RowCount = 0
    Txt = LeggeScriveFile(T, "", "R", False, Nothing)
    frmGestioneGruppi.CaricaRaggruppamenti("", Txt)
    FGrid1.RowCount = 0 : FGrid2.RowCount = 0
    CaricaArticoli(-1)
  End Sub

  ''' <summary>
  ''' "varie" moves the checked rows of G into the other grid by calling the drop handler with that
  ''' grid as target.
  ''' </summary>
  Private Sub OpzioniSelezione(ByVal G As DataGridView, ByVal A As String)
    Dim A1 As String
    Dim R As Short = -1

    If FGrid1.CurrentCell IsNot Nothing Then R = FGrid1.CurrentCell.RowIndex
    A1 = A
    Select Case A1
      Case "varie"
        If G Is FGrid2 Then
          G = FGrid1
        Else
          G = FGrid2
        End If
        FGrid1_DragDrop(G, Nothing)
    End Select
  End Sub

  ''' <summary>
  ''' Writes an RTF report. It gives the overall total, then, for each group with a total other than
  ''' "" or "-", one row listing its articles with reference, amount and share, followed by a total
  ''' row.
  ''' </summary>
  Private Sub CategorieOpereRTF()
    Dim S1, S2 As String
    Dim NumF As Short

    ' AprePerWord sets NumF to -1 when the output cannot be opened, and the report is abandoned.
    S1 = "" : S2 = "" : NumF = FreeFile() : frmOpzioniStampe.AprePerWord(NumF) : If NumF = -1 Then Exit Sub
    BlocchiRTF(NumF, 1) : BlocchiRTF(NumF, 2)
    If Comp = "_Ctg" Then S1 = "Lista delle Categorie delle Opere Specializzate e/o Generali"
    If Comp = "_Gpp" Then S1 = "Lista delle Categorie di Lavorazioni a Misura"
    If Comp = "_Crn" Then S1 = "Lavorazioni Crono Programma"
    PrintLine(NumF, "\pard\plain \s15\qj\ri-144\nowidctlpar\widctlpar\adjustright \f1\fs18\lang1040\cgrid")
    PrintLine(NumF, "{\f1\b " & S1 & ", con relative voci di computo e incidenze percentuali }")
    PrintLine(NumF, "\par\pard\plain\nowidctlpar\widctlpar\adjustright \fs18\lang1040\cgrid")
    PrintLine(NumF, "{\f1 \par }")
    PrintLine(NumF, "\pard \nowidctlpar\widctlpar\tx3828\tqr\tx5670\adjustright")
    PrintLine(NumF, "{\f1 IMPORTO COMPLESSIVO DEI LAVORI \tab " & SimbMon & "\tab " & Formatta(Val(CompattaMoneta(frmFoglioLavoro.ssTotLordo.Text)), "", "") & "\par }")
    PrintLine(NumF, "\pard \nowidctlpar\widctlpar\adjustright {\par }")

    ImpostaTabella({3969, 5670, 6691, 8279, 9243}, NumF, Nothing, Nothing)
    PrintLine(NumF, "\pard\nowidctlpar\widctlpar\intbl\adjustright")
    PrintLine(NumF, "{\b\f1 Categorie di Opere\cell }\pard")
    PrintLine(NumF, "\qc\nowidctlpar\widctlpar\intbl\adjustright")
    PrintLine(NumF, "{\b\f1 Voci di computo collegate\cell Rif. Computo\cell Importi\cell %\cell }")
    PrintLine(NumF, "\pard \nowidctlpar\widctlpar\intbl\adjustright")
    PrintLine(NumF, "{\b\f1 \row }")
    Dim K1 As Short : K1 = 0
    Dim Stmp As String
    Dim ValAppo As Double
    Dim TotText As Double
    Dim Be() As String
    Dim T1, T2, T3, T4 As String

    TotText = Val(CompattaMoneta(frmFoglioLavoro.ssTotLordo.Text))

    For k As Short = 0 To GrGruppi.RowCount - 1
      S2 = GrGruppi(3, k).Value
      If S2 = "" Or S2 = "-" Then Continue For
      ValAppo = Val(CompattaMoneta(S2))
      ImpostaTabella({669, 3969, 5670, 6692, 8279, 9243}, NumF, Nothing, Nothing)
      K1 += 1
      Stmp = GrGruppi(4, k).Value
      Be = Stmp.Split("¶"c)
      PrintLine(NumF, "\pard\nowidctlpar\widctlpar\intbl\adjustright")
      PrintLine(NumF, "{\b\f1 " + K1.ToString + "\cell\b0 " + GrGruppi(1, k).Value + "}")
      T1 = "" : T2 = "" : T3 = "" : T4 = ""
      ' Each article adds one paragraph per cell: text field 2, row reference, amount and
      ' percentage of the group. An amount of 250 in a group of 1000 prints 25.000.
      For J1 As Short = 0 To Be.Length - 1
        Dim S3 As String() = Be(J1).Split("¥"c)
        Dim R1 As Short = Val(S3(0))
        Dim Impt As Double = Val(GrRiepiloghi(11, R1).Value)
        T1 &= S3(2) : If J1 < Be.Length - 1 Then T1 &= "\par "
        T2 &= R1.ToString : If J1 < Be.Length - 1 Then T2 &= "\par "
        T3 &= Formatta(Impt, "", "") : If J1 < Be.Length - 1 Then T3 &= "\par "
        T4 &= (Impt / ValAppo * 100).ToString("0.000", nfi) : If J1 < Be.Length - 1 Then T4 &= "\par "
      Next
      PrintLine(NumF, "{\f1\cell\ql " & T1 & "\cell\qc " & T2 & "\cell\qr " & T3 & "\cell\qr " & T4 & "\cell }")
      PrintLine(NumF, "{\f1 \row }")
      ImpostaTabella({3969, 5670, 6692, 8279, 9243}, NumF, Nothing, Nothing)
      ' The group's share of the whole work: 1000 out of 8000 prints 12.500.
      S2 = GrGruppi(3, k).Value : T4 = (ValAppo / TotText * 100).ToString("0.000", nfi)
      PrintLine(NumF, "{\b\f1\qr Totale " & K1.ToString & "\cell\cell\cell\qr " & S2 & "\cell\qr " & T4 & "\cell }")
      PrintLine(NumF, "{\b\f1\row }")
    Next
    PrintLine(NumF, "\pard\nowidctlpar\widctlpar\adjustright")
    PrintLine(NumF, "{\f1\par}}")
    FileClose(NumF)

    ' The document is saved in the client's AttiDefinitivi folder, named after the last path
    ' segment of cLsL() plus "_LavorazioniCrono.Rtf".
    S2 = cLsL()
    S2 = DirClient(S2) & "AttiDefinitivi\" & Mid(S2, InStrRev(S2, "\") + 1)
    S2 &= "_LavorazioniCrono.Rtf"
    If CodiceFile <> CodiceCreato Then
      ' From here on, runtime errors in this method are ignored, so a missing temporary file does
      ' not stop the save.
      On Error Resume Next
      If CodiceFile <> "RIGO RISERVATO" Then Kill(FileTemp)
    End If
    SalvaComeDOC(S2)
  End Sub

  ''' <summary>
  ''' Toggles the check of every row in the active grid whose chapter (column 2) matches the clicked
  ''' chapter: unchecked rows get image 14 and Tag "1", checked ones get 12. FGrid4's alignment
  ''' tells which grid is active.
  ''' </summary>
  Private Sub FGrid4_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles FGrid4.CellMouseUp
    Dim DG As DataGridView = FGrid1
    Dim Sel, Cpt, Il As Short
    Dim Lm As Short
    Dim Costituente As Short

    Cpt = 0 : Il = -1
    Costituente = Val(FGrid4(0, FGrid4.CurrentCell.RowIndex).Value)
    If FGrid4.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight Then
      DG = FGrid2
    End If
    DG.Focus()
    For K As Short = 0 To DG.Rows.Count - 1
      If Val(DG(2, K).Value) = Costituente Then
        Lm = 14 : If DG(0, K).Tag = "1" Then Lm = 12
        DG(0, K).Value = FormAvvio.ImageList1.Images(Lm)
        ' On the single-line Else branch both statements run, so the row colour is reset only when
        ' a row is unchecked.
        If Lm = 14 Then DG(0, K).Tag = "1" Else DG(0, K).Tag = "" : DG.Rows(K).DefaultCellStyle.BackColor = DG.DefaultCellStyle.BackColor
        If Il = -1 Then Il = K
      End If
      If DG(0, K).Tag = "1" Then Cpt += 1
    Next

    If Il = -1 Then Exit Sub

    ' The indicator counts all checked rows in the grid. With 10 rows and 3 checked it shows 13,
    ' with all checked 14, and with none 12. The current cell moves to the first matched row.
    Sel = 14 : If Cpt < DG.Rows.Count Then Sel = 13
    If Cpt = 0 Then
      Sel = 12
    ElseIf FGrid1.RowCount > 0 Then
      FGrid1.CurrentCell = FGrid1(1, 0)
    End If
    If DG Is FGrid1 Then
      Cls1.lbSel.ImageIndex = Sel
    Else
      Cls2.lbSel.ImageIndex = Sel
    End If
    DG.CurrentCell = DG(1, Il)
    DG.Rows(Il).Selected = (Cpt = 0)
  End Sub

  ''' <summary>
  ''' While the pointer is over a chapter, the status labels replace the group caption and show its
  ''' group, subgroup and title as split by ScomponeTitolo. Empty parts get placeholder text.
  ''' </summary>
  Private Sub FGrid4_CellMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles FGrid4.CellMouseMove
    Dim R As Short = e.RowIndex
    sender.CurrentCell = sender(0, R)
    lbRaggruppamento.Visible = False : StatusBar1.Visible = True
    Dim Capit As String = FGrid4(1, R).Value
    Dim nomeGruppo As String = ""
    Dim nomeSottoGruppo As String = ""
    Dim Costituente As String = ""
    ScomponeTitolo(nomeGruppo, nomeSottoGruppo, Capit, Costituente)
    If nomeGruppo = "" Then nomeGruppo = "Gruppo (senza nome)"
    If nomeSottoGruppo = "" Then nomeSottoGruppo = "SottoGruppo (senza nome)"
    If Capit = "" Then Capit = "Senza Nome"
    lbGruppo.Text = nomeGruppo
    lbSottoGruppo.Text = nomeSottoGruppo
    lbCapitolo.Text = "Capitolo n. " & (R + 1).ToString & " - " & Capit
  End Sub

  Private Sub FGrid4_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles FGrid4.MouseLeave
    If FGrid4.CurrentCell IsNot Nothing Then FGrid4.CurrentCell.Selected = False
    ' Restores the group caption when the pointer leaves the chapter grid.
    lbRaggruppamento.Visible = True : StatusBar1.Visible = False
  End Sub

  Private Sub FGrid1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles FGrid1.GotFocus, FGrid2.GotFocus
    Dim G1, G2 As DataGridView
    G1 = CType(sender, DataGridView)
    If G1 Is FGrid1 Then
      G2 = FGrid2
    Else
      G2 = FGrid1
    End If
    GrigliaAttiva(G1)
  End Sub

  ''' <summary>
  ''' With Nothing, focuses FGrid1 if it has rows, otherwise FGrid2. Otherwise it clears the other
  ''' grid's selection and records the active grid in FGrid4's alignment: left for FGrid1, right for
  ''' FGrid2.
  ''' </summary>
  Private Sub GrigliaAttiva(ByVal G As DataGridView)
    If G Is Nothing Then
      If FGrid1.Rows.Count + FGrid2.Rows.Count = 0 Then Exit Sub
      If FGrid1.Rows.Count > 0 Then
        FGrid1.Focus() : FGrid1.CurrentCell = FGrid1(1, 0)
      ElseIf FGrid1.Rows.Count = 0 Then
        FGrid2.Focus() : FGrid2.CurrentCell = FGrid2(1, 0)
      End If
      Exit Sub
    End If
    If G Is FGrid1 Then
      FGrid4.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
      If FGrid2.CurrentCell IsNot Nothing Then FGrid2.CurrentCell.Selected = False
    Else
      FGrid4.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
      If FGrid1.CurrentCell IsNot Nothing Then FGrid1.CurrentCell.Selected = False
    End If
  End Sub

  Private Sub FGrid1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FGrid1.MouseMove, FGrid2.MouseMove
  End Sub

End Class
