' Shows one chapter of a price list, the internal-prices archive or the "CorpiDopera" list in
' FGrid1, where each article fills a block of four rows: code and description, "Testo Ridotto",
' price with unit line, and "Analisi Prezzo". When pnlComputo is shown, a second grid, grComputo,
' lists the articles of the current computation or of a price list, and articles are dragged from
' FGrid1 into it. CambiaMenu rebuilds the side menu FMenu for each mode, and ClicMenu routes its
' commands to the editing, deleting, copying and saving routines. Most state is shared through
' globals such as Indice, PzE, Articolo, Cliente and CopiaPrezzi. FormClosing decides, from that
' state, whether to cancel, go back to another mode, hide or dispose.
Imports System.IO
Public Class frmGestioneArticoli
    ''' <summary>
    ''' Notice shown by the Paint handler with "¶" turned into line breaks. CambiaMenu fills it when
    ''' the article's price list is missing and the first installed one is loaded instead.
    ''' </summary>
    Dim Messaggio As String = ""
    Dim Rct As New RichTextBox()
    ''' <summary>
    ''' Row last under the mouse in FGrid1, kept by CellMouseMove so that a click on the lbAnalisi
    ''' overlay knows which analysis to open.
    ''' </summary>
    Dim rowAnalisi As Integer
    ''' <summary>
    ''' Folder last shown by the folder browser. It starts from CartellaCorrente on load and is
    ''' updated when lbIndirizzo points at a valid work folder.
    ''' </summary>
    Dim UltimaCartella As String = ""
    Friend Indice0 As String
    ''' <summary>
    ''' Set by the caller before showing the form. When true, grComputo is a price list whose column
    ''' 0 holds sort keys "Indice¶Articolo¥NNN", not computation rows.
    ''' </summary>
    Friend ElencoPrezzi As Boolean
    Dim oldComp As String = Comp
    ''' <summary>
    ''' True while grComputo holds rows added in this session. CambiaMenu uses it to enable the
    ''' Salva and Annulla entries.
    ''' </summary>
    Dim Inserimento As Boolean
    Dim oldIndice, oldPze As String
    ''' <summary>
    ''' Callback type handed to FEdit so that the edit overlay can report cell moves back to
    ''' GestioneCelle.
    ''' </summary>
    Public Delegate Sub D_GestioneCelle(ByVal C As Short, ByVal R As Short)
    Dim lstControl1 As New List(Of Control)
    Dim lstControl2 As New List(Of Control)
    Dim FEdit As New FormEdit()
    ''' <summary>
    ''' Side menu rebuilt by CambiaMenu. Its lbSalva and lbAnnulla entries act as the
    ''' pending-changes flag that FormClosing and the save paths read.
    ''' </summary>
    Dim FMenu As New formMenu()
    ''' <summary>
    ''' Folder browser used in menu mode 1. It receives lbIndirizzo, whose TextChanged handler loads
    ''' the internal prices of the chosen folder.
    ''' </summary>
    Dim FCartelle As New frmCartelle()
    ''' <summary>
    ''' "Indice|row|PzE" captured by CopiaArticoli before copy mode starts, so that AggiornaIndici
    ''' can restore the previous list.
    ''' </summary>
    Dim AnteCopiaArticoli As String
    Dim Percorso0 As String
    ''' <summary>
    ''' Callback type handed to FSposta so that moving rows in grComputo recomputes the save state
    ''' and FSposta's own availability.
    ''' </summary>
    Public Delegate Sub D_GestioneFocus(ByVal G As DataGridView, ByVal R As Short)
    ''' <summary>
    ''' Row mover for grComputo. It is enabled only when the current row is one that was added in
    ''' this session.
    ''' </summary>
    Dim FSposta As New formSpostaRighi()
    ''' <summary>
    ''' Start of the current search match inside FEdit.txtEdit. A value of -1 means no search is
    ''' active; AnnullaRicerca resets it.
    ''' </summary>
    Dim iStart As Short = -1
    ''' <summary>
    ''' Comma-separated list of codes in use, read from frmGestionePrezzi. It is tested with
    ''' ",code," so that partial codes do not match.
    ''' </summary>
    Dim StringaInterni As String
    ''' <summary>
    ''' Set when "salva" closes the form in computation mode, so that the next FormClosing returns
    ''' at once and keeps the rows of grComputo.
    ''' </summary>
    Dim NuoviArticoli As Boolean
    ''' <summary>
    ''' Original lbCorpi text, captured once so that repeated calls to PosizionaOggetti append the
    ''' total to it and not to a previous total.
    ''' </summary>
    Dim TestoCorpi As String = Nothing
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Cell changes inside the edit overlay are routed to GestioneCelle, which keeps FGrid1's
        ' current cell in step with the editor.
        FEdit.GestioneCelle = New D_GestioneCelle(AddressOf GestioneCelle)
        FSposta.GestioneFocus = New D_GestioneFocus(AddressOf GestioneFocus)
        Me.Controls.Add(Rct)
        Rct.Visible = False
        btnEspande.Image = FormAvvio.ImageList1.Images(5)
        Fonte(0, 7, 0, 0, 0)
        grComputo.Columns(0).DefaultCellStyle.Font = Fnt
        ' The same read-only flags also stop FGrid1_MouseDown from starting a drag, so no article
        ' can be inserted.
        If SoloLettura Or NoModifiche Then
            Label3.Text = "Lista Articoli Capitolo Corrente." & vbCrLf & _
                " L'inserimento di Nuovi Articoli non è consentito perchè il computo è in Sola Lettura."
        End If
    End Sub

    Private Sub frmGestioneArticoli_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim NumRowGrComp, W As Short, Comp, Art, T As String
        Dim cur As DataGridViewCell
        UltimaCartella = CartellaCorrente
        Messaggio = ""
        ExtensionMethods.DoubleBuffered(FGrid1, True)
        ' The values Indice and PzE held on entry are saved before the menu and chapter loading
        ' below overwrite the globals.
        oldIndice = Indice
        oldPze = PzE
        W = -1
        Indice0 = Indice
        Percorso0 = PercorsoCorrente
        ' Resets FGrid1 to three columns and no rows. The third column holds the analysis text of
        ' each block and stays hidden.
        ImpostaGriglia()
        FGrid1.AllowDrop = False
        grComputo.RowTemplate.Height = 19
        ' In a price list, the row number and the key column mean nothing to the user, so only the
        ' article column is shown.
        If ElencoPrezzi Then
            grComputo.Columns(0).Visible = False
            grComputo.Columns(2).Visible = False
        End If
        ' Copies into grComputo the summary rows whose column 4 matches SubCor, starting from row
        ' 1. Column 0 gets the summary row number, column 1 "Article (Comp)" or the bare article,
        ' and column 2 the summary's column 16.
        If pnlComputo.Visible And Not ElencoPrezzi Then
            With GrRiepiloghi
                NumRowGrComp = GrRiepiloghi.RowCount - 1
                For R As Short = 1 To NumRowGrComp
                    If Val(.Item(4, R).Value) <> SubCor Then Continue For
                    Comp = .Item(1, R).Value : Art = .Item(2, R).Value : T = .Item(16, R).Value
                    If Comp <> "" Then
                        Comp = Art & " (" & Comp & ")"
                    Else
                        Comp = Art
                    End If
                    grComputo.Rows.Add(New Object() {R.ToString, Comp.Trim, GrRiepiloghi.Item(16, R).Value})
                    ' The first row matching the current Articolo and Indice is marked: if summary
                    ' row 5 is the third row added, W becomes 2 and its cell reads "5>" on cyan.
                    If W = -1 And Art = Articolo And T = Indice Then
                        W = grComputo.Rows.Count - 1
                        cur = grComputo.Item(0, W)
                        cur.Value += ">"
                        grComputo.Item(0, W).Style.BackColor = Color.Cyan
                    End If
                Next
                ' A trailing empty row is kept as the drop slot. CellMouseUp and
                ' btnApreArticolo_Click both treat the last row as not being an article.
                grComputo.Rows.Add()
                If W = -1 Then W = 0
                grComputo.CurrentCell = grComputo.Item(1, W)
                VisualizzaPrimoRigo(FGrid1, 1, W)
            End With
        End If
        FGrid1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        ' With no Cliente, internal prices can only be browsed folder by folder (menu mode 1), so
        ' the index selection below is skipped.
        If Indice = "Prezzi Interni" Then
            If Cliente = "" Then
                CambiaMenu(1)
                GoTo dopo
            End If
        End If
        CambiaMenu(0)
        ' Selects, in the index grid, the row whose column 1 equals PzE's file name with "Euro"
        ' removed. For example, "CapA Euro" is matched against the entry "CapA ".
        If grComputo.Visible And Indice <> "Prezzi Interni" And Indice <> "CorpiDopera" Then
            frmGestioneIndici.PopolaGrigliaIndice()
            Dim S As String = Path.GetFileName(PzE)
            Dim NumRow As Short = frmGestioneIndici.FGrid1.Rows.Count - 1
            For R As Short = 0 To NumRow
                Dim S0 As String = frmGestioneIndici.FGrid1.Item(1, R).Value
                S = S.Replace("Euro", "")
                If S = S0 Then
                    frmGestioneIndici.FGrid1.CurrentCell = frmGestioneIndici.FGrid1.Item(1, R)
                    Exit For
                End If
            Next
        End If
dopo:
        If Modal Then
            Width = frmFoglioLavoro.Width - 100
            Height = frmFoglioLavoro.Height - 100
            FGrid1.Height = ClientSize.Height - FGrid1.Top
            Me.CenterToScreen()
        End If
        CreaOggetto(FSposta, pnlComputo, , grComputo.Top, grComputo.Left)
        If ElencoPrezzi Then
            FSposta(False, False, False, True, -1, 0, 0, 0) = grComputo
        Else
            FSposta(True, False, False, True, -1, 0, 0, -1) = grComputo
        End If
        FSposta.Anchor = AnchorStyles.Left Or AnchorStyles.Top
        FSposta.Enabled = False
        ' For "CorpiDopera", CambiaMenu has already placed the grid through PosizionaOggetti, so
        ' the default top and height are not applied.
        If Indice = "CorpiDopera" Then Exit Sub
        FGrid1.Top = 26
        FGrid1.Height = pnlComputo.Height - FGrid1.Top - 1
    End Sub

    Private Sub frmGestioneArticoli_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Ind() As String, Msg As String = Indice
        ' "salva" in computation mode closed the form on purpose. The flag is reset and no prompt
        ' or cleanup runs, so the caller can read grComputo.
        If NuoviArticoli = True Then
            NuoviArticoli = False
            Exit Sub
        End If
        ' Chapter-edit mode outside copy mode: unsaved edits prompt Salva, Non Salvare or Annulla.
        ' With a Cliente, the form then goes back to the computation panel instead of closing.
        If pnlComputo.Visible = False And CopiaPrezzi(0) = "" Then
            If FMenu.lbSalva IsNot Nothing AndAlso FMenu.lbSalva.Enabled Then
                If Indice = "Prezzi Interni" Then
                    Msg = "L'archivio dei Prezzi Interni è stato modificato."
                Else
                    Msg = "Il Capitolo del Prezzario corrente è stato modificato."
                End If
                Ind = New String() {"Salva", "Non Salvare", "Annulla"}
                formMessaggi(Ind, 0) = Msg
                formMessaggi.Text = "Opzioni Salva"
                formMessaggi.ShowDialog()
                ' msgResult holds the text of the button picked in formMessaggi, so it is compared
                ' with the same strings passed in Ind.
                If msgResult = Ind(2) Then
                    e.Cancel = True
                    Exit Sub
                ElseIf msgResult = Ind(0) Then
                    SalvaCapitoloPrezzario()
                End If
            End If
            If Cliente = "" Then GoTo dopo
            e.Cancel = True
            pnlComputo.Visible = True
            CambiaMenu(0)
            Exit Sub
        End If
        AnnullaRicerca(0)
        Dim currentRow As Short = 0
        ' A nonzero row returned by ControlloModifiche means the index grid has pending changes,
        ' and the close is refused.
        frmGestioneIndici.ControlloModifiche(currentRow)
        If currentRow <> 0 Then
            e.Cancel = True
            Exit Sub
        End If
        Me.Controls.Remove(frmPrezzari)
        frmEditaArticoli.Dispose()
        ' Ends copy mode instead of closing. It gives back the grid height taken by
        ' frmCopiaArticoli, restores Indice and PzE saved by ClicMenu in CopiaPrezzi(0) and (1),
        ' clears CopiaPrezzi and rebuilds menu mode 0.
        If CopiaPrezzi(0) <> "" Then
            lstControl1.Clear()
            lstControl2.Clear()
            FGrid1.Height += frmCopiaArticoli.Height
            frmCopiaArticoli.Close()
            If Indice <> CopiaPrezzi(0) Then
                Indice = CopiaPrezzi(0)
            End If
            PzE = CopiaPrezzi(1)
            ' For "§" lists, PzE is stored with the "§" prefix and PercorsoCorrente is cleared,
            ' after the index grid is rebuilt for that list.
            If Indice.StartsWith("§") Then
                frmGestioneIndici.PopolaGrigliaIndice(, , True)
                PzE = "§" & CopiaPrezzi(1)
                PercorsoCorrente = ""
                ' Brings the list's row back as the current one (the source list picked for the
                ' copy is still selected).
                frmPrezzari.SelezionaIndice(, True, Indice)
            End If
            CopiaPrezzi = {"", "", ""}
            CambiaMenu(0)
            e.Cancel = True
            Exit Sub
        End If
        ' In computation mode the form is hidden, not disposed, so the caller can still read
        ' grComputo. Its rows are cleared when nothing was added or the user declines the update.
        If pnlComputo.Visible Then
            If FMenu.lbSalva.Enabled = False Then
                grComputo.Rows.Clear()
            Else
                Dim Risp As MsgBoxResult
                Msg = "Vuoi aggiornare il computo con il/i Nuovi articoli inseriti?"
                Risp = MsgBox(Msg, MsgBoxStyle.YesNoCancel)
                If Risp = MsgBoxResult.Cancel Then
                    e.Cancel = True
                    Exit Sub
                ElseIf Risp = MsgBoxResult.No Then
                    grComputo.Rows.Clear()
                End If
            End If
            Me.Visible = False
            Exit Sub
        End If
' Final cleanup. Internal prices and "§#" lists reset Indice and the price-list selection, then
' the price-list manager is shown again and the form is disposed if still visible.
dopo:
        Msg = Indice
        If Msg = "Prezzi Interni" Or Msg.StartsWith("§#") Then
            Indice = ""
            frmPrezzari.SelezionaIndice(-1, False, "")
        End If
        If Msg.StartsWith("§#") Then frmGestioneIndici.PopolaGrigliaIndice()
        FaseDiAvvio = 2
        frmGestionePrezzari.VisualizzaForm()
        If Cliente = "" Then frmGestioneApertura.BloccaForm(False)
        If Me.Visible Then Me.Dispose()
    End Sub

    Public Sub CambiaMenu(ByRef I As Short, Optional ByVal Edit As Boolean = False)
        Dim Mnu() As String, k As Short, Percorso As String
        k = 0 : Percorso = ""
        If Indice Is Nothing Then Indice = ""
        FMenu.AzzeraMenu()
        Select Case I
            Case 0
                k = 255
                ' Items 1 to 5 start as "?" placeholders and are filled below depending on the
                ' list and on whether the computation panel is shown.
                Mnu = New String() {"MENU' PRECEDENTE|30", "?", "?", "?", "?", "?", "..|"}
                If Indice = "Prezzi Interni" Then
                    Mnu(4) = "..[10§]Gestione Prezzi Interni|30"
                Else
                    Mnu(4) = "..[10§]Gestione Prezzario|30"
                End If
                If Edit Then Mnu(1) = "..[9§]EDITA l'Articolo Selezionato|30"
                ' Panel hidden means chapter-edit mode. Only "§" lists and internal prices get the
                ' add, delete and copy commands; other installed price lists get save, cancel and
                ' edit only.
                If pnlComputo.Visible = False Then
                    Mnu = New String() {"MENU' PRECEDENTE|30", "[btn10]S A L V A", "[btn9]ANNULLA MODIFICHE", "...[9§]EDITA l'Articolo selezionato|30", ".[9/§]AGGIUNGI Articolo", "-Nuovo", "-Copia dall'Articolo Selezionato", ".ELIMINA l'Articolo selezionato", "?", ".COPIA da PREZZARI", "...|"}
                    If Indice.StartsWith("§") = False And Indice <> "Prezzi Interni" Then Mnu = {"MENU' PRECEDENTE|30", "[btn10]S A L V A", "[btn9]ANNULLA MODIFICHE", "...[9§]EDITA l'Articolo selezionato|30", "...|"}
                Else
                    If pnlComputo.Visible Then
                        Mnu(2) = "[btn10],SALVA e CHIUDI"
                        Mnu(3) = "[btn9];ANNULLA"
                    End If
                    ' With a Cliente, internal prices come from the PrezziInterni file of the
                    ' current work folder.
                    If Indice = "Prezzi Interni" And Cliente <> "" Then
                        PzE = CartellaCorrente & "\PrezziInterni"
                        ApreCapitolo()
                    End If
                End If
                CreaOggetto(FMenu, Me, 0, , k, ClientSize.Height)
                FMenu.CreaListaMenu(Mnu, 0)
                If Indice = "Prezzi Interni" Then
                    ' The index form is placed below the menu header, using the number before the
                    ' first space in FMenu.TopLabel as its top.
                    frmGestioneIndici.VisualizzaForm(FMenu, Val(FMenu.TopLabel.Split(" ")(0)))
                Else
                    Percorso = Application.StartupPath & "\Prezzari\" & Indice
                    ' "CorpiDopera" is read from the reference computation's "_CdO" file straight
                    ' into FGrid1, without the index form.
                    If Indice = "CorpiDopera" Then
                        PzE = CompRiferimento & "_CdO"
                        ApreCapitolo(, FGrid1)
                        PosizionaOggetti()
                    Else
                        ' An empty Indice or a missing folder under Prezzari falls back to the
                        ' first price list in frmPrezzari (column 0, or column 2 when empty). A
                        ' notice is queued only when Indice was not empty.
                        If Indice = "" Or Directory.Exists(Percorso) = False Then
                            Percorso = "appartiene ad un PREZZARIO che risulta¶NON INSTALLATO.¶"
                            If Indice = "" Then Percorso = ""
                            Articolo = ""
                            If frmPrezzari.FGrid1.Rows.Count > 0 Then
                                Indice = frmPrezzari.FGrid1.Item(0, 0).Value
                                If Indice = "" Then Indice = frmPrezzari.FGrid1.Item(2, 0).Value
                            End If
                            If Percorso <> "" Then
                                Percorso = "L'Articolo selezionato " & Percorso & "E' stato caricato il Prezzario """ & Indice & """, impostato come ""default"", perchè PRIMO nella lista dei Prezzari installati.¶¶"
                                Messaggio = Percorso & "Clic su ""Cambia Prezzario"" per visualizzare questa Lista e selezionare il Prezzario desiderato."
                            End If
                        End If
                        frmGestioneIndici.VisualizzaForm(FMenu, Val(FMenu.TopLabel.Split(" ")(0)))
                        frmGestioneIndici.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Bottom
                        ApreCapitolo("§", FGrid1)
                        ' Selects the frmPrezzari cell naming the current list, checking column 0
                        ' and then column 2 on each row.
                        For I = 0 To frmPrezzari.FGrid1.RowCount - 1
                            If frmPrezzari.FGrid1.Item(0, I).Value = Indice Then
                                frmPrezzari.FGrid1.Item(0, I).Selected = True
                                Exit For
                            ElseIf frmPrezzari.FGrid1.Item(2, I).Value = Indice Then
                                frmPrezzari.FGrid1.Item(2, I).Selected = True
                                Exit For
                            End If
                        Next
                        ' In copy mode, the index row is chosen to match the first word of
                        ' FGrid1's first code cell. For example, "A.01 Scavi" selects the row
                        ' whose column 1 is "A.01".
                        If CopiaPrezzi(0) <> "" Then
                            Percorso = FGrid1.Item(0, 0).Value
                            Percorso = Percorso.Split()(0)
                            For I = 0 To frmGestioneIndici.FGrid1.RowCount - 1
                                Dim Valore As String = frmGestioneIndici.FGrid1.Item(1, I).Value
                                If Valore = Percorso Then
                                    frmGestioneIndici.FGrid1.CurrentCell = frmGestioneIndici.FGrid1.Item(1, I)
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End If
                GoTo dopo
            ' Browse menu for internal prices. k takes the width of the folder grid so that FMenu
            ' and FCartelle share the same width.
            Case 1
                Mnu = New String() {"MENU' PRECEDENTE|30", "..[9/§]Poichè non vi sono Computi in corso di elaborazione, questa procedura consente solo di navigare nel proprio Archivio per visualizzare i PREZZI INTERNI presenti nelle Cartelle di Lavoro che vengono selezionate.|110", "..|0"}
                If CopiaPrezzi(0) <> "" Then
                    Mnu = {"MENU' PRECEDENTE|30", ".", "|5", "[9/§]Fare Click sulle Cartelle di Lavoro CompWord per visualizzare, nella griglia in basso a destra, eventuali PREZZI INTERNI in esse contenuti.¶Selezionare gli Articoli da copiare ed eseguire il relativo Comando.|102", ".|"}
                End If
                k = FCartelle.GrigliaDir.Width
                CreaOggetto(FMenu, Me, 0, 0, k, ClientSize.Height)
                FMenu.CreaListaMenu(Mnu)
                FCartelle.TipoCartella = "PrezziInterni"
                FCartelle.lbIndirizzo = lbIndirizzo
                ' FCartelle sits under the menu header, whose height is the number before "-" in
                ' FMenu.TopLabel.
                CreaOggetto(FCartelle, FMenu, 0, Val(FMenu.TopLabel.Split("-")(0)), k - 1, FMenu.ClientSize.Height)
                FCartelle.VisualizzaLista(UltimaCartella, "") = Nothing
                ' In copy mode, Label2 and the "change price list" button are moved into FMenu's
                ' header area and brought in front of the menu entries.
                If CopiaPrezzi(0) <> "" Then
                    FMenu.Controls.Add(Label2)
                    FMenu.Controls.Add(btnCambiaPrezzario)
                    Label2.Location = New Point(-1, 31)
                    Label2.Width = FMenu.Width + 1
                    Label2.Visible = True
                    btnCambiaPrezzario.Location = New Point(FMenu.Width - btnCambiaPrezzario.Width - 1, 33)
                    btnCambiaPrezzario.Visible = True
                    Label2.BringToFront()
                    btnCambiaPrezzario.BringToFront()
                End If
            Case 2
                Mnu = New String() {"MENU' PRECEDENTE|30", "..|"}
                CreaOggetto(FMenu, Me, 0, 0, k, Me.Height)
                FMenu.CreaListaMenu(Mnu)
                frmGestioneIndici.VisualizzaForm(FMenu, Val(FMenu.TopLabel.Split("-")(0)))
                ' Leaving internal prices for copy mode restores the list that was current before,
                ' which btnApreArticolo_Click saved in frmPrezzari.OldIndice.
                If Indice = "Prezzi Interni" Then
                    Indice = frmPrezzari.OldIndice
                    frmPrezzari.SelezionaIndice()
                End If
        End Select

        ' Modes 1 and 2 load the chapter into the copy grid unless CopiaPrezzi(2) is "tariffe",
        ' which ClicMenu sets just before it calls mode 2.
        If (I = 1 Or I = 2) And CopiaPrezzi(2) <> "tariffe" Then ApreCapitolo(, frmCopiaArticoli.FGrid1)
dopo:
        ' Salva and Annulla follow Inserimento, so a rebuilt menu shows whether grComputo still
        ' holds unsaved insertions.
        If Not FMenu.lbSalva Is Nothing Then
            FMenu.lbSalva.Enabled = Inserimento
            FMenu.lbAnnulla.Enabled = FMenu.lbSalva.Enabled
        End If
        PosizionaOggetti()
        ' Every control now in FMenu is wired to ClicMenu; embedded forms keep their own cursor.
        For Each c As Control In FMenu.Controls
            AddHandler c.Click, AddressOf ClicMenu
            If TypeOf c Is Form Then
            Else
                c.Cursor = Cursors.Hand
            End If
        Next
    End Sub


    Public Sub ClicMenu(ByVal sender As Object, ByVal e As System.EventArgs, Optional ByVal T As String = "")
        Dim currentRow As Short
        If T = "" Then
            ' Menu entries painted yellow do not react to clicks.
            If CType(sender.BackColor, Color) = Color.Yellow Then Exit Sub
            ' formMenu.txtMenu turns the clicked entry into a key that is compared below by prefix
            ' or suffix, such as "menuprecedente", "salva" or "edita".
            T = formMenu.txtMenu(sender, -1)
        End If
        If T = "menuprecedente" Then
            Me.Close()
        ElseIf T = "chiudi" And Procedura = "computoSi" And pnlComputo.Visible = False Then
            pnlComputo.Visible = True
            CambiaMenu(0)
            Nota(2)
        ElseIf T.StartsWith("salva") Then
            ' While editing a chapter, "salva" writes the file. In computation mode it closes the
            ' form and keeps the new rows for the caller.
            If pnlComputo.Visible = False Then
                SalvaCapitoloPrezzario()
            Else
                NuoviArticoli = True
                Me.Close()
            End If
        Else
            ' Every other command first clears search state with a full reset, including shrinking
            ' an expanded grid.
            AnnullaRicerca(-1)
            If T.StartsWith("gestione") Then
                pnlComputo.Visible = False
                CambiaMenu(0)
            ElseIf T.StartsWith("edita") Then
                EditaArticolo()
            ElseIf T.StartsWith("nuovo") Then
                EditaArticolo(1)
            ElseIf T.StartsWith("copiadall") Then
                EditaArticolo(2)
            ElseIf T.StartsWith("elimina") Then
                EliminaArticolo()
            ElseIf T.EndsWith("prezzari") Then
                frmGestioneIndici.ControlloModifiche(currentRow)
                If currentRow <> 0 Then Exit Sub
                CopiaPrezzi(0) = Indice : CopiaPrezzi(1) = PzE : PzE = ""
                CopiaArticoli()
                CopiaPrezzi(2) = "tariffe"
                CambiaMenu(2)
                AggiornaIndici(Me)
            ElseIf T.StartsWith("listadeinuov") Then
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the price-list picker to the right of the menu, down to the bottom of the client area,
    ''' and disables the menu, the panels and the grid through AbilitaOggetti.
    ''' </summary>
    Public Sub CambiaPrezzario()
        frmPrezzari.btnAnnulla.Visible = True
        CreaOggetto(frmPrezzari, Me, FMenu.Width, FGrid1.Top + 1, wPrezzari)
        frmPrezzari.Height = ClientSize.Height - frmPrezzari.Top - 1
        frmPrezzari.DisponeOggetti()
        AbilitaOggetti(False)
    End Sub

    ''' <summary>
    ''' Column 0's width, colour and font are applied to FGrid1. The remaining settings apply to G,
    ''' which defaults to FGrid1.
    ''' </summary>
    Public Sub ImpostaGriglia(Optional ByVal G As DataGridView = Nothing)
        If G Is Nothing Then G = FGrid1
        FGrid1.Columns(0).Width = 110
        FGrid1.Columns(0).DefaultCellStyle.BackColor = System.Drawing.SystemColors.Control

        Fonte(3, 8, 1) : FGrid1.Columns(0).DefaultCellStyle.Font = Fnt : G.RowHeadersDefaultCellStyle.Font = Fnt
        G.RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
        G.ColumnCount = 3
        G.RowCount = 0
        G.RowHeadersDefaultCellStyle.BackColor = Color.Bisque
        G.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        G.Columns(2).Visible = False
        G.AllowUserToResizeColumns = False
        G.AllowUserToResizeRows = False
    End Sub

    ''' <summary>
    ''' Starts dragging an article into grComputo. It acts only outside copy mode, when editing is
    ''' allowed, when grComputo is shown and when column 0 of a code row is pressed, a code row
    ''' being one followed by "Testo Ridotto".
    ''' </summary>
    Private Sub FGrid1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FGrid1.MouseDown
        Dim ColSel, RowSel As Short
        If CopiaPrezzi(0) <> "" Then Exit Sub
        If SoloLettura Or NoModifiche Then Exit Sub
        ColSel = FGrid1.HitTest(e.X, e.Y).ColumnIndex
        RowSel = FGrid1.HitTest(e.X, e.Y).RowIndex
        If RowSel = -1 Then Exit Sub
        If grComputo.Visible = False Or ColSel > 0 Then Exit Sub
        If RowSel = FGrid1.Rows.Count - 1 Then Exit Sub
        If FGrid1.Item(0, RowSel + 1).Value <> "Testo Ridotto" Then Exit Sub
        ' Selects the block and sets AllowDrop. grComputo_DragDrop later reads FGrid1.CurrentCell,
        ' which this leaves on column 1 of the code row.
        SelezionaArticolo(0, RowSel)
        If FGrid1.AllowDrop = False Then Exit Sub
        CercaCodice(RowSel)

        Dim c As DataGridViewCell = FGrid1.Rows(RowSel).Cells(1)
        If Not c Is Nothing Then
            SpostaCursore(0, 1)
            FGrid1.DoDragDrop(c, DragDropEffects.Copy)
        End If
    End Sub

    Private Sub FGrid1_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles FGrid1.CellMouseDown
        AnnullaRicerca()
    End Sub

    Private Sub FGrid1_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles FGrid1.CellMouseUp
        Dim ii As Short, Riga As Short, s As String
        ' AllowDrop is reset on every release, so a drag can only begin after a fresh MouseDown
        ' has selected an article block.
        FGrid1.AllowDrop = False
        If e.RowIndex = -1 Then Exit Sub
        If Indice = "CorpiDopera" Or e.ColumnIndex <> 0 Then GoTo dopo2
        Riga = e.RowIndex : s = FGrid1.Item(0, Riga).Value : ii = 0
        If s = "Analisi Prezzo" Then
            GoTo dopo2
        ElseIf s = "Testo Ridotto" Then
            GoTo dopo2
        End If
dopo2:
        ' Every click path ends with column 1 of the clicked row as the current cell.
        FGrid1.CurrentCell = FGrid1.Item(1, e.RowIndex)
    End Sub

    Private Sub FGrid1_CellMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles FGrid1.CellMouseMove
        ' The overlay is removed on every move, so it appears only while the mouse is over column
        ' 1 of an "Analisi Prezzo" row marked "esistente".
        FGrid1.Controls.Remove(lbAnalisi)
        rowAnalisi = e.RowIndex
        If e.RowIndex = -1 Then Exit Sub
        If e.ColumnIndex = 1 And FGrid1.Item(0, rowAnalisi).Value = "Analisi Prezzo" And FGrid1.Item(1, rowAnalisi).Value = "esistente" Then
            FGrid1.Controls.Add(lbAnalisi)
            lbAnalisi.Location = New Point(FGrid1.GetCellDisplayRectangle(1, rowAnalisi, True).X + 1, FGrid1.GetCellDisplayRectangle(1, rowAnalisi, True).Y + 1)
            lbAnalisi.Size = New Point(FGrid1.Width - 2, FGrid1.Rows(rowAnalisi).Height - 5)
            lbAnalisi.Visible = True
        End If
    End Sub

    Private Sub lbAnalisi_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbAnalisi.MouseUp
        FGrid1.CurrentCell = FGrid1.Item(1, rowAnalisi)
        ' Column 2 of the analysis row holds the full analysis text written by EditaArticolo;
        ' frmAnalisi reads it before showing itself modally.
        frmAnalisi.LeggeAnalisi(FGrid1.Item(2, rowAnalisi).Value)
        frmAnalisi.ShowDialog()
    End Sub

    Private Sub FGrid1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FGrid1.CellDoubleClick
    End Sub

    Private Sub grComputo_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grComputo.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
            ' Arrow keys move the current row without a mouse event, so the FSposta check is
            ' rerun. The handler reads only grComputo.CurrentCell and can take Nothing.
            grComputo_CellMouseUp(Nothing, Nothing)
        End If
    End Sub

    Private Sub grComputo_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grComputo.CellMouseUp
        Dim Row As Short = grComputo.CurrentCell.RowIndex, s As String
        s = grComputo.Item(0, Row).Value
        ' Price lists allow moving rows whose key contains "¥", that is, rows added by a drop.
        ' Computation rows allow it when column 0 is blank: "" gives 0 while "5>" gives 5, and the
        ' trailing empty row is excluded.
        If ElencoPrezzi Then
            FSposta.Enabled = s.Contains("¥")
        Else
            FSposta.Enabled = Val(s) = 0 And Row < grComputo.Rows.Count - 1
        End If
    End Sub

    Private Sub grComputo_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grComputo.CellDoubleClick
        btnApreArticolo_Click(Me, Nothing)
    End Sub

    ''' <summary>
    ''' Inserts the article selected in FGrid1 into grComputo. In a computation, the row goes before
    ''' the current row with column 2 "Indice¥?¥price¥unit line¥description¥reduced text". In a
    ''' price list, the row gets a sort key and the list is re-sorted.
    ''' </summary>
    Private Sub grComputo_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles grComputo.DragDrop
        ' Counter kept across drops. It gives each price-list key a rising suffix such as "¥001"
        ' or "¥002", so a new duplicate sorts right after the entry it repeats.
        Static NVCK As Short
        Dim Row, CRow, colCod As Short, v, Cod As String, msg As String = ""
        Row = -1
        If grComputo.CurrentCell IsNot Nothing Then Row = grComputo.CurrentCell.RowIndex
        CRow = FGrid1.CurrentCell.RowIndex
        ' The price row is two rows below the code row; the reduced text is one row below.
        colCod = 2
        v = FGrid1.Item(1, CRow + colCod).Value
        Articolo = FGrid1.Item(0, CRow).Value
        Cod = FGrid1.Item(1, CRow + 1).Value
        If Indice = "CorpiDopera" Then Cod = ""
        If Indice.StartsWith("§#") Then
            msg = "Gli Articoli dell'Archivio Analisi Prezzi sono utilizzabili solo per essere copiati nei ""PREZZI INTERNI"" o nei Prezzari ""UTENTE""."
        ElseIf FGrid1.Item(0, CRow + colCod).Value = "0,00" Then
            msg = "Gli Articoli con Prezzo Unitario = 0 non sono utilizzabili."
        Else
            ' For example, price "12,50", unit line "/ mq --> ...", description "Scavo" and
            ' reduced text "" give "12,50¥/ mq --> ...¥Scavo¥".
            Cod = FGrid1.Item(0, CRow + colCod).Value + "¥" + FGrid1.Item(1, CRow + colCod).Value + "¥" + FGrid1.Item(1, CRow).Value + "¥" + Cod
            If Indice = "CorpiDopera" Then
                For CRow = 0 To grComputo.Rows.Count - 2
                Next
            End If
            If ElencoPrezzi Then
                NVCK += 1
                grComputo.Rows.Insert(0, Indice & "¶" & Articolo & "¥" & NVCK.ToString("000"), Articolo, Cod)
                grComputo.CurrentCell = grComputo.Item(1, 0)
                grComputo.Sort(grComputo.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
                Dim NewRow As Short = grComputo.CurrentCell.RowIndex
                v = "" : Row = NewRow
                Dim uRow As String = "", uArrow As String = grComputo.Item(0, NewRow).Value : uArrow = uArrow.Split("¥")(0)
                If NewRow > 0 Then
                    uRow = grComputo.Item(0, NewRow - 1).Value
                    uRow = uRow.Split("¥")(0)
                End If
                ' After sorting, a key that differs from the previous one only in its counter
                ' suffix is the same article from the same list, so the new row is removed.
                If uArrow = uRow Then
                    grComputo.Rows.RemoveAt(NewRow)
                    grComputo.CurrentCell = grComputo.Item(1, NewRow - 1)
                    msg = "L'articolo selezionato è già in elenco."
                    GoTo dopo3
                Else
                    ' The text before the first "-" contains the unit. A "%" there marks a
                    ' percentage article that needs a reference article.
                    v = Cod.Split("-")(0)
                    If v.Contains("%") Then v = "/ %"
                End If
            Else
                grComputo.Rows.Insert(Row, "", Articolo, Indice & "¥?¥" & Cod)
            End If
            ' Percentage articles ask frmArticoloDiRiferimento for the article they apply to. An
            ' empty answer removes the row just inserted.
            If v.StartsWith("/ %") Then
                Application.DoEvents()
                frmArticoloDiRiferimento.Label1.Text = Articolo
                Dim Strx As String = ""
                frmArticoloDiRiferimento.GrigliaRiferimenti(Strx)
                v = frmArticoloDiRiferimento.Label1.Text
                Strx = frmArticoloDiRiferimento.btnOK.Text
                frmArticoloDiRiferimento.Dispose()
                If v = "" Then
                    grComputo.Rows.RemoveAt(Row)
                Else
                    Dim R As Short
                    ' A reference already in grComputo is not inserted again. Otherwise its block
                    ' is searched upwards in FGrid1 and inserted in the same column 2 format.
                    For R = 0 To grComputo.Rows.Count - 1
                        If grComputo.Item(1, R).Value = v Then GoTo 20
                    Next
                    For R = CRow - 1 To 0 Step -1
                        If FGrid1.Item(0, R).Value = v Then
                            Cod = FGrid1.Item(0, R + colCod).Value + "¥" + FGrid1.Item(1, R + colCod).Value + "¥" + FGrid1.Item(1, R).Value
                            grComputo.Rows.Insert(Row, "", v, Indice + "¥?¥" + Cod + "¥" + FGrid1.Item(1, R + 1).Value)
                            Exit For
                        End If
                    Next
20:
                    ' Row is recomputed from the current cell so that it points at the percentage
                    ' article. Price-list rows get " ->code" and the text from btnOK replacing "/
                    ' %"; computation rows get the reference code in place of "?".
                    Row = grComputo.CurrentCell.RowIndex - 1
                    If ElencoPrezzi Then Row += 1
                    If ElencoPrezzi Then
                        grComputo.Item(1, Row).Value = grComputo.Item(1, Row).Value + " ->" + v
                        grComputo.Item(2, Row).Value = grComputo.Item(2, Row).Value.ToString.Replace("/ %", "/ " & Strx)
                    Else
                        grComputo.Item(2, Row).Value = grComputo.Item(2, Row).Value.Replace("?¥", v & "¥")
                    End If
                End If
            End If
        End If
dopo3:
        ' Releases the cursor confinement set in DragEnter before any message box is shown.
        Cursor.Clip = New Rectangle(0, 0, 10000, 10000)
        If msg <> "" Then
            MsgBox(msg)
        Else
            FMenu.lbSalva.Enabled = True
            FMenu.lbAnnulla.Enabled = True
            Inserimento = True
        End If
    End Sub

    Private Sub grComputo_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles grComputo.DragEnter
        e.Effect = DragDropEffects.Copy
        ' The cursor stays confined by ClsSelezioni.LimitiCursoreV until the drop or DragLeave
        ' widens Cursor.Clip again.
        ClsSelezioni.LimitiCursoreV(Nothing, grComputo, 1, 2, -10)
    End Sub

    Private Sub grComputo_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles grComputo.DragOver
        Dim p As System.Drawing.Point
        With grComputo
            p = grComputo.PointToClient(New Point(e.X, e.Y))
            Dim Row As Short = grComputo.HitTest(p.X, p.Y).RowIndex
            ' Price lists are re-sorted on drop, so the hovered row matters only in a computation,
            ' where the current cell becomes the insertion point.
            If ElencoPrezzi Or Row = -1 Then Exit Sub
            .CurrentCell = .Item(1, Row)
            ScorreGriglia(grComputo, 1, Row)
        End With
    End Sub

    Private Sub grComputo_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles grComputo.DragLeave
        Cursor.Clip = New Rectangle(New Point(0, 0), New Point(My.Computer.Screen.WorkingArea.Width, My.Computer.Screen.WorkingArea.Height))
    End Sub

    ''' <summary>
    ''' Splits a grComputo row built by grComputo_DragDrop back into the global Indice and Articolo
    ''' and the ByRef fields. Column 2 needs at least six "¥" fields, and the "?" placeholder
    ''' reference becomes "".
    ''' </summary>
    Public Sub RecuperaDatiArticolo(ByVal X As Short, ByRef Um As String, ByRef Rif As String, ByRef Pt As String, ByRef Pc As String, ByRef Ts As String, ByRef TsR As String)
        Dim v() As String, S As String
        S = grComputo.Item(1, X).Value
        Articolo = S
        ' When column 1 holds text, then Chr(160), then the code, only the part after Chr(160) is
        ' taken as Articolo.
        If S.Contains(Chr(160)) Then Articolo = S.Split(Chr(160))(1)
        S = grComputo.Item(2, X).Value
        v = S.Split("¥")
        If v(1) = "?" Then v(1) = ""
        Indice = v(0) : Rif = v(1) : Pt = v(2) : CompattaLire(Pt)
        Um = v(3)
        ' Line breaks in the description and reduced text are stored as two Chr(4) characters
        ' each.
        Ts = v(4).Replace(vbCrLf, Chr(4) & Chr(4)) : TsR = v(5).Replace(vbCrLf, Chr(4) & Chr(4))
    End Sub

    Private Sub btnEspande_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEspande.Click, btnStampa.Click
        AnnullaRicerca(0)
        If sender Is btnStampa Then
            Stop
        Else
            EspandeRiduce(btnEspande, FGrid1)
        End If
    End Sub

    ''' <summary>
    ''' Lays out, from left to right, the menu, the computation panel when it is shown, and FGrid1
    ''' with Panel1 filling the remaining width.
    ''' </summary>
    Public Sub PosizionaOggetti()
        Dim NuovaLarghezza As Short
        FGrid1.Left = FMenu.Width + 1
        If pnlComputo.Visible Then
            pnlComputo.Left = FGrid1.Left
            FGrid1.Left += pnlComputo.Width + 1
        End If
        NuovaLarghezza = ClientSize.Width - FGrid1.Left - 1
        FGrid1.Width = NuovaLarghezza : Panel1.Left = FGrid1.Left : Panel1.Width = NuovaLarghezza
        Panel1.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
        lbCorpi.Left = FGrid1.Left
        ' With a Cliente, the text after "€" in the worksheet's body total is appended to the
        ' original lbCorpi text. For example, "Totale € 1.234,00" adds " 1.234,00".
        If Cliente <> "" Then
            Dim t As String
            t = frmFoglioLavoro.lbTotaleCorpi.Text
            If t.Contains("€") Then
                t = t.Split("€")(1)
            End If
            If TestoCorpi Is Nothing Then TestoCorpi = lbCorpi.Text
            lbCorpi.Text = TestoCorpi & t
        End If
        lbCorpi.Visible = Indice = "CorpiDopera"
        FGrid1.BringToFront()
        FGrid1.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Right
    End Sub

    Public Sub AggiornaIndici(Optional ByVal sender As Object = Nothing, Optional ByVal A As String = "")
        If FMenu.Controls.Contains(Me) = False Then 'Perchè il ClicMenu proviene da altro Form
        End If
        ' Rebuilds the index grid before the branches below select a row in it.
        frmGestioneIndici.PopolaGrigliaIndice(, , True)
        If sender Is Nothing And AnteCopiaArticoli <> "" Then
            Stop
            Indice = AnteCopiaArticoli.Split("|")(0)
            Dim r As Short = 0
            If Me.Tag <> "" Then Val(Me.Tag.ToString.Split("|")(1))
            AnteCopiaArticoli = ""
            frmGestioneIndici.PopolaGrigliaIndice()
            If Indice.StartsWith("§") Then
                frmGestioneIndici.FGrid1.CurrentCell = frmGestioneIndici.FGrid1.Item(2, r)
                frmGestioneIndici.btnAggiunge.Visible = True
                frmGestioneIndici.btnElimina.Visible = True
            End If
        Else
            ' Replays the index grid's CellMouseUp on its current cell, so the chapter for that
            ' entry is loaded again.
            frmGestioneIndici.FGrid1.CurrentCell.Selected = True
            frmGestioneIndici.FGrid1_CellMouseUp(sender, Nothing)
        End If

        ' After picking internal prices with a Cliente, Indice0 follows the new Indice and the
        ' menu entry is relabelled. The folder browser is disposed, and entries named "prezzi
        ' interni" lose their highlight colour.
        If A = "Prezzi Interni" Then
            If Cliente <> "" Then
                Indice0 = Indice
                For Each c As Control In FMenu.Controls
                    If c.Text.StartsWith("Gestione Prezzi") Then c.Text = "Prezzi Interni" : Exit For
                Next
            End If
            FCartelle.Dispose()
            For Each c As Control In FMenu.Controls
                If Not c.Text.ToLower = "prezzi interni" Then Continue For
                c.BackColor = c.Parent.BackColor
            Next
        End If
    End Sub

    ''' <summary>
    ''' Splits the client area between FGrid1 on top and frmCopiaArticoli below. For example, height
    ''' 600 with FGrid1.Top 26 gives TopCrt = 287 + 20 = 307 and a grid height of 281.
    ''' </summary>
    Public Sub CopiaArticoli()
        Dim TopCrt As Short
        TopCrt = (ClientSize.Height - FGrid1.Top) / 2 + 20
        FGrid1.Height = TopCrt - FGrid1.Top

        CreaOggetto(frmCopiaArticoli, Me, FMenu.Width, TopCrt, FGrid1.Width, ClientSize.Height, , "R", 1)
        Dim IndRig As String = "-1"
        ' Only "§" lists record the index row to return to; other lists store "-1".
        If Indice.StartsWith("§") Then IndRig = frmGestioneIndici.FGrid1.CurrentCell.RowIndex.ToString
        AnteCopiaArticoli = Indice & "|" & IndRig & "|" & PzE
        frmGestioneIndici.lbG.Text = "" : frmGestioneIndici.lbSG.Text = "" : frmGestioneIndici.lbC.Text = ""
        FGrid1.Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
    End Sub

    ''' <summary>
    ''' Appends a copy of the last article block under the next code and opens it in the editor as a
    ''' new article. With Vuoto, only column 0 is copied and the price row gets a zero-percent unit
    ''' line.
    ''' </summary>
    Private Sub AggiungiArticolo(Optional ByVal Vuoto As Boolean = False)
        If FGrid1.Rows.Count = 4 And FGrid1.Item(0, 2).Value = "0,00" Then
            FGrid1_CellDoubleClick(FGrid1, Nothing)
        Else
            Dim OldSup As Object, Row As Short, S, M As String, OldR, K, Riga As Short
            OldSup = FGrid1.Rows.Count - 4
            Row = FGrid1.CurrentCell.RowIndex
            S = FGrid1.Item(0, OldSup).Value : M = ""
            ' Splits the code into a prefix and its trailing digits. For example, "A.01.005" gives
            ' S "A.01." and M "005", and then S becomes "A.01.006". A code made only of digits,
            ' such as "12", becomes "13".
            For K = S.Length - 1 To 0 Step -1
                If Char.IsDigit(S.Substring(K, 1)) = False Then
                    S = S.Substring(0, K + 1)
                    GoTo dopo
                Else
                    M = S.Substring(K, 1) & M
                End If
            Next
            S = ""
dopo:
            OldR = Val(M)
            If OldR > 0 Then S &= (OldR + 1).ToString(New String("0", M.Length))
            ' Copies the four rows of the last block one by one. Only the first new row receives
            ' the new code, because S is cleared after use.
            For Row = OldSup To OldSup + 3
                M = ""
                If Row = OldSup + 2 And Vuoto Then M = "/ Mc  --> Manodopera=0.00% • Sicurezza=0.00%"
                FGrid1.Rows.Add(New Object() {S, M})
                Riga = FGrid1.RowCount - 1
                FGrid1.Rows(Riga).Visible = FGrid1.Rows(Row).Visible
                For K = 0 To FGrid1.ColumnCount - 1
                    If K > 0 And Vuoto Then Exit For
                    FGrid1.Item(K, Riga).Value = FGrid1.Item(K, Row).Value
                    If S <> "" Then
                        FGrid1.Item(K, Riga).Value = S
                        S = ""
                    End If
                    FGrid1.Item(K, Riga).Style.Font = FGrid1.Item(K, Row).InheritedStyle.Font
                    FGrid1.Item(K, Riga).Style.ForeColor = FGrid1.Item(K, Row).InheritedStyle.ForeColor
                Next
            Next
            FGrid1.CurrentCell = FGrid1.Item(0, OldSup + 4)
            VisualizzaPrimoRigo(FGrid1, 1, CShort(OldSup + 4))
            frmEditaArticoli.NuovoArticolo = True
            EditaArticolo()
        End If
    End Sub

    ''' <summary>
    ''' Deletes the four-row block around the current row after a usage check and a confirmation,
    ''' and enables Salva and Annulla.
    ''' </summary>
    Public Sub EliminaArticolo()
        Dim riga As Short = FGrid1.CurrentCell.RowIndex, Codice As String, s0 As String
        ' Moves riga back to the code row: one row up from "Testo Ridotto", three up from "Analisi
        ' Prezzo", and two up from a price row, recognised by the "•" in its unit line.
        If FGrid1.Item(0, riga).Value = "Testo Ridotto" Then
            riga -= 1
        ElseIf FGrid1.Item(0, riga).Value = "Analisi Prezzo" Then
            riga -= 3
        ElseIf FGrid1.Item(1, riga).Value <> "" Then
            If FGrid1.Item(1, riga).Value.ToString.Contains("•") Then riga -= 2
        End If
        Codice = FGrid1.Item(0, riga).Value
        ' ControlloSeModificabile empties Codice when the code appears in the list of internal
        ' prices in use, which stops the deletion.
        ControlloSeModificabile(Codice, True)
        If Codice = "" Then Exit Sub
        s0 = "Vuoi davvero eliminare l'Articolo selezionato?"
        If MsgBox(s0, MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        FMenu.lbSalva.Enabled = True : FMenu.lbAnnulla.Enabled = True
        ' Rows are removed from the bottom of the block upwards, so each index still points at the
        ' intended row.
        For k As Short = riga + 3 To riga Step -1
            FGrid1.Rows.RemoveAt(k)
        Next
    End Sub

    ''' <summary>
    ''' Sorts the article blocks by code while keeping each block together. It needs FGrid1 to hold
    ''' whole four-row blocks, starting at row 0.
    ''' </summary>
    Public Sub OrdinaGriglia()
        Dim Codice As String, Lung As Integer = 0
        ' A temporary first column takes the sort keys, which shifts the codes to column 1 until
        ' it is removed after the sort.
        FGrid1.Columns.Insert(0, New DataGridViewTextBoxColumn())
        For Riga As Short = 0 To FGrid1.RowCount - 1 Step 4
            Lung = Math.Max(Lung, Len(CStr(FGrid1.Item(1, Riga).Value)))
        Next
        For Riga As Short = 0 To FGrid1.RowCount - 1 Step 4
            Codice = FGrid1.Item(1, Riga).Value
            Codice &= Space(Lung - Len(Codice))
            ' A temporary key of code, padded to the longest code, plus row offset keeps the block
            ' order. "A01" gives "A01 0" to "A01 3" when the longest code has four characters, so
            ' the rows follow the code row after sorting.
            FGrid1.Item(0, Riga).Value = Codice & "0"
            FGrid1.Item(0, Riga + 1).Value = Codice & "1"
            FGrid1.Item(0, Riga + 2).Value = Codice & "2"
            FGrid1.Item(0, Riga + 3).Value = Codice & "3"
        Next
        FGrid1.Sort(FGrid1.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        FGrid1.Columns.RemoveAt(0)
        VisualizzaPrimoRigo(FGrid1, FGrid1.CurrentCell.ColumnIndex, FGrid1.CurrentCell.RowIndex)
    End Sub

    ''' <summary>
    ''' Loads the PrezziInterni file of the folder shown in lbIndirizzo. The target is the copy grid
    ''' when copying from a "§" list or from internal prices, otherwise FGrid1.
    ''' </summary>
    Private Sub lbIndirizzo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbIndirizzo.TextChanged
        Dim s As String = lbIndirizzo.Text.ToLower
        Dim FG As DataGridView = FGrid1
        If CopiaPrezzi(0).StartsWith("§") Or CopiaPrezzi(0) = "Prezzi Interni" Then FG = frmCopiaArticoli.FGrid1
        FG.RowCount = 0
        If s = "" Then Exit Sub
        ' Only folders whose name ends in "_cwd24", in any letter case, are work folders. Any
        ' other path leaves the target grid empty.
        If s.EndsWith("_cwd24") = False Then
        Else
            s = lbIndirizzo.Text    ' The folder as written: file names may be case-sensitive.
            If Directory.Exists(s) = False Then
                MsgBox("La Cartella selezionata" & vbCrLf & s & vbCrLf & "è stata eliminata nel corso di questa sessione di lavoro")
                sender = Nothing : Exit Sub
            End If
            UltimaCartella = s
            s &= "\PrezziInterni"
            FG.RowCount = 0
            PzE = s
            ApreCapitolo(PzE, FG)
        End If
        If FG Is FGrid1 Then Exit Sub
        ' In the copy grid, Label1 explains why the grid stays empty when the folder is not a work
        ' folder.
        s = lbIndirizzo.Text
        If s.EndsWith("_cwd24") = False Then
            s = "La Cartella selezionata non è una Cartella di Lavoro di CompWord"
        Else
            s = ""
        End If
        frmCopiaArticoli.Label1.Visible = s <> ""
        frmCopiaArticoli.Label1.Text = vbCrLf & vbCrLf & s.Replace("¶", vbCrLf)
    End Sub

    ''' <summary>
    ''' Moves R, ByRef, to the code row of the block that contains it and selects that row. For
    ''' example, a price row at index 10 ("12,50") gives x = 2 and R = 8. Rows outside an article
    ''' block disable dropping.
    ''' </summary>
    Public Sub SelezionaArticolo(ByVal C As Short, ByRef R As Short)
        Dim S As String, x As Short
        S = FGrid1.Item(0, R).Value : x = 0
        If S = "Testo Ridotto" Then x = 1
        If S.Contains(",") Then x = 2
        If S = "Analisi Prezzo" Then
            x = 3
        End If
        If R < FGrid1.RowCount - 1 AndAlso ((x = 0) And FGrid1.Item(0, R + 1).Value <> "Testo Ridotto") Then FGrid1.AllowDrop = False : Exit Sub
        R -= x
        FGrid1.CurrentCell = FGrid1.Item(1, R) : FGrid1.Rows(R).Selected = True
        FGrid1.AllowDrop = True
    End Sub

    ''' <summary>
    ''' The static counter lets only the first Paint show Messaggio, since the message box itself
    ''' triggers repaints.
    ''' </summary>
    Private Sub frmGestioneArticoli_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Static arrvolte As Short
        arrvolte += 1
        If arrvolte > 1 Then Exit Sub
        If Messaggio = "" Then Exit Sub
        MsgBox(Messaggio.Replace("¶", vbCrLf))
        Messaggio = ""
    End Sub

    ''' <summary>
    ''' Turns R, ByRef, into the code row of its block, or -1. A price row is recognised by the
    ''' "Testo Ridotto" row just above it: for example, row 10 becomes 8.
    ''' </summary>
    Private Sub CercaCodice(ByRef R As Short)
        If FGrid1.Item(0, R).Value = "" Then
            R = -1
        ElseIf FGrid1.Item(0, R).Value = "Analisi Prezzo" Then
            R -= 3
        ElseIf FGrid1.Item(0, R).Value = "Testo Ridotto" Then
            R -= 1
        Else
            If FGrid1.Item(0, R + 1).Value = "Testo Ridotto" Then
            ElseIf R > 0 AndAlso FGrid1.Item(0, R - 1).Value = "Testo Ridotto" Then
                R -= 2
            Else
                R = -1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Called by FSposta after moving rows. Any filled row whose column 0 evaluates to 0 was added
    ''' in this session, so Salva, Annulla and Inserimento are set; otherwise all three are cleared.
    ''' </summary>
    Private Sub GestioneFocus(ByVal G As DataGridView, ByVal R As Short)
        Dim S As String
        For Row As Short = 0 To G.Rows.Count - 1
            If G.Item(1, Row).Value = "" Then Continue For
            S = G.Item(0, Row).Value
            If S Is Nothing Then S = ""
            If Val(S) = 0 Then
                FMenu.lbSalva.Enabled = True : FMenu.lbAnnulla.Enabled = True
                Inserimento = True
                GoTo dopo
            End If
        Next
        FMenu.lbSalva.Enabled = False : FMenu.lbAnnulla.Enabled = False
        Inserimento = False
dopo:
        FSposta.Enabled = False
        ' With R = -1, moving is re-enabled only when the current row is one added in this session
        ' and is not the trailing empty row.
        If R = -1 Then
            R = G.CurrentCell.RowIndex
            If R < G.Rows.Count - 1 And G.Item(0, R).Value = "" Then FSposta.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Empties A to refuse the change. Deleting is refused when the code is in the list of internal
    ''' prices in use; editing is refused when numCm(2) is above zero.
    ''' </summary>
    Public Sub ControlloSeModificabile(ByRef A As String, Optional ByVal Elimina As Boolean = False)
        Dim T As New frmGestionePrezzi
        ' The in-use list is obtained by showing a frmGestionePrezzi instance, reading its
        ' property and disposing it.
        T.Show() : StringaInterni = T.ListaPrezziInterniUtilizzati : T.Dispose()
        If Elimina Then
            If StringaInterni.Contains("," & A & ",") Then
                MsgBox("L'Articolo selezionato non può essere rimosso perchè risulta utilizzato.")
                A = ""
            End If
            Exit Sub
        End If
        If numCm(2) > 0 Then
            MsgBox("Non sono consentite modifiche all'Articolo selezionato perchè risulta utilizzato e la presenza di SAL nella Cartella di Lavoro denota che si è in Fase Esecutiva.")
            A = "" : Exit Sub
        End If
    End Sub

    Private Sub frmGestioneArticoli_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Dim TopCrt As Short
        ' Outside copy mode there is no split to keep. Otherwise the same half-plus-20 split as in
        ' CopiaArticoli is reapplied on every resize.
        If Me.Visible = False Or CopiaPrezzi(0) = "" Then Exit Sub
        TopCrt = (ClientSize.Height - FGrid1.Top) / 2 + 20
        FGrid1.Height = TopCrt - FGrid1.Top
        frmCopiaArticoli.Top = FGrid1.Top + FGrid1.Height
        frmCopiaArticoli.Height = ClientSize.Height - frmCopiaArticoli.Top
    End Sub

    ''' <summary>
    ''' Finds the first row whose column 1 contains T, in any letter case, and opens it in the edit
    ''' overlay. The last row is not searched.
    ''' </summary>
    Public Sub CercaTesto(ByVal T As String, ByVal I As Short, ByVal C As Short, ByVal M As Short, ByVal P As Short)
        Dim FG As DataGridView = FGrid1, S As String, Riga As Short
        With FG
            For Riga = 0 To .Rows.Count - 2
                S = .Item(0, Riga).Value
                S = S.ToLower.Replace(" ", "")
                If S = "" Then Continue For
                ' Spaces are removed before comparing, so "Testo Ridotto" reads as "testoridotto".
                ' The loop then also skips the price row that follows, and for "§" lists and
                ' internal prices the analysis row too.
                If S = "testoridotto" Then
                    Riga += 1
                    If Indice.StartsWith("§") Or Indice = "Prezzi Interni" Then Riga += 1
                Else
                    S = .Item(1, Riga).Value
                    If S.ToLower.Contains(T.ToLower) Then
                        .CurrentCell = .Item(1, Riga)
                        VisualizzaPrimoRigo(FG, 1, Riga)
                        FEdit.CreaFormEdit(FG, False, False, True)
                        FEdit.CellaGrigliaAttiva(1, Riga)
                        Exit For
                    End If
                End If
            Next
        End With
    End Sub

    Private Sub btnEdita_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdita.Click
        Dim Pte, PteR As String, c As Integer
        Stop
        ' The reduced texts of a chapter live in a separate "-Ridotti" file next to the chapter
        ' under Prezzari.
        Pte = Application.StartupPath & "\Prezzari\" & Indice & "-Ridotti"
        If File.Exists(Pte) = False Then
            MsgBox("Questo Capitolo non contiene Articoli con Testo Ridotto") : Exit Sub
        End If
        PteR = "" : LeggeScriveFile(Pte, PteR, "R")
        c = InStr(PteR, "L.02.010.350.d")
        Pte = PteR.Substring(c - 1)
        If Pte.Contains(vbCr) Then
            Pte = Pte.Split(vbCr)(0)
            Pte = Pte.Split(vbTab)(1)
        End If
        Stop
    End Sub

    ''' <summary>
    ''' Searches the text of txtCerca in column 1 of visible rows, downwards or upwards, showing
    ''' each hit in the yellow edit overlay. Repeated clicks continue inside the same cell before
    ''' moving on to other rows.
    ''' </summary>
    Private Sub btnCercaGiu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCercaGiu.Click, btnCercaSu.Click
        Dim v, sCerca, Testo As String, r, RowStart, CellStart, inc As Short
        CellStart = -1 : v = ""
        RowStart = 0
        Testo = ""
        With FGrid1
            sCerca = txtCerca.Text.ToLower
            If sCerca = "" Then Exit Sub
            r = .CurrentCell.RowIndex
            RowStart = .Rows.Count - 1
            inc = 1
            If sender Is btnCercaSu Then RowStart = 0 : inc = -1
            ' Continues inside the current cell. Downwards it looks after iStart: in "abc xx abc"
            ' with iStart 0, "bc xx abc" has "abc" at 6, so iStart becomes 7. Upwards it takes the
            ' first occurrence before iStart.
            If iStart > -1 Then
                If inc = 1 Then testo = FEdit.txtEdit.Text.Substring(iStart + 1) Else testo = FEdit.txtEdit.Text.Substring(0, iStart)
                testo = testo.ToLower
                If testo.Contains(sCerca) Then
                    If inc = 1 Then iStart += 1 + testo.IndexOf(sCerca) Else iStart = testo.IndexOf(sCerca)
                    GoTo 101
                Else
                    ' No further match in this cell: its height is restored and the scan resumes
                    ' at the next row in the search direction.
                    .Rows(r).Height = .RowTemplate.Height
                    r += inc
                End If
            End If
            For CellStart = r To RowStart Step inc
                If .Rows(CellStart).Visible = False Then Continue For
                testo = .Item(1, CellStart).Value
                If testo = "" Then Continue For
                testo = testo.ToLower
                If testo.Contains(sCerca) Then
                    ' A hidden-width auto-size Label with the cell's font and column width
                    ' measures the wrapped text, so the row grows enough to show all of it.
                    Dim L As New Label
                    L.Text = testo : L.MaximumSize = New Point(FGrid1.Columns(1).Width, 0) : L.AutoSize = True
                    L.Font = .Item(1, CellStart).InheritedStyle.Font
                    Me.Controls.Add(L)
                    FGrid1.Rows(CellStart).Height = L.Height + 2
                    L.Dispose()
                    .CurrentCell = .Item(1, CellStart)
                    VisualizzaPrimoRigo(FGrid1, 1, CellStart)
                    FEdit.CreaFormEdit(FGrid1)
                    FEdit.Visible = True : FEdit.Enabled = True
                    FEdit.CellaGrigliaAttiva(1, CellStart)
                    FEdit.txtEdit.BackColor = Color.Yellow
                    GoTo 100
                End If
            Next
            ' When the loop runs out, CellStart ends one past the last row going down, or at -1
            ' going up, which means no match.
            If CellStart > FGrid1.Rows.Count - 1 Or CellStart < RowStart Then MsgBox("Il testo specificato non è stato trovato") : Exit Sub
100:
            ' Start of the match inside the lowercase cell text, used as the selection start in
            ' the overlay.
            iStart = testo.ToLower.IndexOf(sCerca)
101:
            FEdit.txtEdit.SelectionStart = iStart
            FEdit.txtEdit.SelectionLength = sCerca.Length

        End With
    End Sub

    Private Sub GestioneCelle(ByVal C As Short, ByVal R As Short)
        ' Negative codes are FormEdit's notices (-32767 once the editor is placed), not cells.
        If FEdit.Tag = "no" Or C < 0 Then Exit Sub
        ' Called by FEdit through the callback. "no" in FEdit.Tag suppresses it; otherwise the
        ' overlay's cell options are reset and FGrid1's current cell follows the editor.
        FEdit.CelleDaSaltare(New Short() {1, 1, 1}) = ""
        FEdit.DefDatiCella(False) = "0;0;¨¨¨¨¨;0;1"
        FGrid1.CurrentCell = FGrid1.Item(C, R)
    End Sub

    Private Sub txtCerca_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCerca.TextChanged
        ' Changing the search text drops the current match, so the next search starts from the
        ' current row.
        AnnullaRicerca()
    End Sub

    ''' <summary>
    ''' Loads the list and chapter that contain the article of the current grComputo row, then
    ''' selects the article in FGrid1. When sent by frmPrezzari it goes straight to the switch to
    ''' internal prices.
    ''' </summary>
    Public Sub btnApreArticolo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnApreArticolo.Click
        If grComputo.Rows.Count <= 1 Then Exit Sub
        Dim ArtAnte, IndAnte, SelAnte, t As String
        Dim row, rowa As Short
        t = ""
        ArtAnte = "" : IndAnte = ""
        SelAnte = "" : rowa = 0
        If FGrid1.CurrentCell IsNot Nothing Then rowa = FGrid1.CurrentCell.RowIndex
        IndAnte = Indice : Dim IndA = Indice
        row = grComputo.CurrentCell.RowIndex
        If sender Is frmPrezzari Then
            GoTo 103
        ElseIf row = grComputo.Rows.Count - 1 Then
            Exit Sub
        ElseIf Not sender Is Nothing Then
            If FGrid1.Rows.Count > 0 Then
                ' The code of the block currently selected is remembered, so reopening the same
                ' article only scrolls to it.
                CercaCodice(rowa)
                If rowa > -1 Then SelAnte = FGrid1.Item(0, rowa).Value
            End If
            If ElencoPrezzi Then
                ArtAnte = grComputo.Item(0, row).Value
                ' Price-list keys name their list before "¶". The key values "zzz2" and "zzz1" are
                ' mapped to no list and to internal prices.
                Indice = ArtAnte.Split("¶")(0)
                If Indice = "zzz2" Then Indice = ""
                If Indice = "zzz1" Then Indice = "Prezzi Interni"
            End If
            ' Load writes column 1 as "Article (Comp)", so only the text before "(" is the code.
            Articolo = grComputo.Item(1, row).Value.ToString.Split("(")(0).Trim
            If Not ElencoPrezzi Then Indice = grComputo.Item(2, row).Value.ToString.Split("¥")(0).Trim

            ' Within the same list the article is looked up in the grid already loaded. The
            ' chapter is reloaded only when it is not found there.
            If Indice = IndAnte Then
                If Articolo = SelAnte Then
                    If FGrid1.Rows(rowa).Displayed = False Then
                        AnnullaRicerca()
                        VisualizzaPrimoRigo(FGrid1, 0, rowa)
                    End If
                    Exit Sub
                Else
                    AnnullaRicerca()
                    For k As Short = 0 To FGrid1.Rows.Count - 1
                        If Articolo = FGrid1.Item(0, k).Value Then
                            FGrid1.CurrentCell = FGrid1.Item(0, k)
                            Exit Sub
                        End If
                    Next
                End If
            End If
            If Indice = "CorpiDopera" Then
                Dim Riga As Short
                For Riga = 0 To FGrid1.Rows.Count - 1
                    If Articolo = FGrid1.Item(0, Riga).Value Then
                        FGrid1.CurrentCell = FGrid1.Item(0, Riga)
                        Exit For
                    End If
                Next
                Exit Sub
            End If

            If ElencoPrezzi Then
                ArtAnte = grComputo.Item(0, row).Value
                Indice = ArtAnte.Split("¶")(0)
                If Indice = "zzz2" Then Indice = ""
                If Indice = "zzz1" Then Indice = "Prezzi Interni"
            Else
                Indice = grComputo.Item(2, row).Value
                Indice = Indice.Split("¥")(0)
            End If
            If Indice = "" Then
                MsgBox("Gli articoli ""SenzaCodice"" mon hanno Prezzari di riferimento.")
                Exit Sub
            End If
        End If
        ' Internal prices are handled at 103. Any other list goes on to the loading at label 5.
        If Indice <> "Prezzi Interni" Then GoTo 5
        If Indice = IndAnte Then AnnullaRicerca() : Exit Sub
103:
        AnnullaRicerca(-1)

        ' Internal prices are read from the PrezziInterni file in the folder of the Cliente file.
        ' The previous list is saved in frmPrezzari.OldIndice so that CambiaMenu can restore it
        ' later.
        PzE = Path.GetDirectoryName(Cliente) & "\PrezziInterni"
        frmPrezzari.OldIndice = Indice
        Indice = "Prezzi Interni"
        CambiaMenu(0)
        frmGestioneIndici.FGrid1.Visible = False
        frmPrezzari.Close()
        Exit Sub

5:
        ' A missing price-list folder is handed to frmPrezzari.CaricaPrezzario. When Crea comes
        ' back False, Indice and Articolo return to their previous values.
        t = Application.StartupPath & "\Prezzari\" & Indice
        If Directory.Exists(t) = False Then
            Dim Crea As Boolean = True
            frmPrezzari.CaricaPrezzario(Indice, Crea)
            If Indice = "" Then MsgBox("Errore di Connessione:" & vbCrLf & "Non è stato possibile scaricare da Web il prezzario (cui appartiene l'articolo selezionato) non presente in Archivio.")
            If Crea = False Then MsgBox("Il Prezzario """ & Indice & """ cui appartiene l'articolo selezionato non esiste.") : Indice = IndAnte : Articolo = SelAnte : Exit Sub
        End If
        ' The list's "0_Indice" file must exist for the chapter to be read; without it, the
        ' previous state is restored.
        If File.Exists(t & "\0_Indice") = False Then
            MsgBox("Il File ""0_Indice"" del  Prezzario """ & Indice & """ cui appartiene l'articolo selezionato (e necessario per la corretta lettura dei dati) è stato forzatamente rimosso.")
            Indice = IndAnte : Articolo = SelAnte : Exit Sub
        End If
        ' LeggePercorsoArticolo is called with "§" and returns the chapter path. An empty result
        ' stops here, and "§" returned unchanged is taken as an empty path.
        t = "§"
        LeggePercorsoArticolo(, t)
        If t = "" Then Exit Sub
        If t = "§" Then t = ""
        PzE = t
        FileCorrente = Path.GetFileName(t)
        ' The index grid is rebuilt when the list changed from the one current on entry.
        frmGestioneIndici.PopolaGrigliaIndice(t, , IndA <> Indice)
        ApreCapitolo(t)
        If IndAnte.StartsWith("§") And Indice.StartsWith("§") Then Exit Sub
        ' The menu is rebuilt when moving between internal prices and other lists, since the two
        ' modes offer different commands.
        If IndAnte = "Prezzi Interni" And Indice.StartsWith("§") = False Then
            CambiaMenu(0)
        End If
        If IndAnte.StartsWith("§") And Indice <> "Prezzi Interni" Then
            CambiaMenu(0)
        End If
    End Sub

    Private Sub btnCambiaPrezzario_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCambiaPrezzario.Click
        CambiaPrezzario()
    End Sub

    Private Sub pnlComputo_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlComputo.Paint
    End Sub

    ''' <summary>
    ''' Restores the row height enlarged by a search and hides the edit overlay. With I = -1 it also
    ''' shrinks an expanded grid, resets the expand button and clears even when no search is active.
    ''' </summary>
    Public Sub AnnullaRicerca(Optional ByVal I As Short = 0)
        If I = -1 Then
            If btnEspande.Text = "S T R I N G E" Then btnEspande_Click(btnEspande, Nothing)
            btnEspande.Image = FormAvvio.ImageList1.Images(5)
            btnEspande.Text = "E S P A N D E"
        Else
            If iStart = -1 Then Exit Sub
        End If
        ' Only a search has enlarged the current row, so its height is restored only when iStart
        ' shows an active match.
        If iStart > -1 AndAlso FGrid1.CurrentCell IsNot Nothing Then FGrid1.Rows(FGrid1.CurrentCell.RowIndex).Height = FGrid1.RowTemplate.Height
        iStart = -1
        FEdit.Visible = False : FEdit.Enabled = False
        FEdit.CreaFormEdit()
    End Sub

    Private Sub Panel1_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.EnabledChanged
        ' Disabling Panel1, as AbilitaOggetti does, also disables the menu and the index form.
        FMenu.Enabled = sender.Enabled
        frmGestioneIndici.Enabled = sender.Enabled
    End Sub

    ''' <summary>
    ''' Edit 0 edits the selected article, 1 creates an empty one and 2 copies the selected one. New
    ''' articles are appended at the end as a new four-row block and get the last code plus one.
    ''' </summary>
    Private Sub EditaArticolo(Optional ByVal Edit As Short = 0)
        If FGrid1.CurrentCell Is Nothing Then Exit Sub
        Dim oldRiga, Rigo, RigoCodice As Short, CODICE As String
        oldRiga = FGrid1.CurrentCell.RowIndex : RigoCodice = oldRiga
        CercaCodice(RigoCodice)
        If RigoCodice = -1 Then Exit Sub
        FGrid1.CurrentCell = FGrid1.Item(1, RigoCodice) : Rigo = RigoCodice
        ' New codes are based on the last block's code, whatever the selection.
        If Edit > 0 Then Rigo = FGrid1.Rows.Count - 4
        CODICE = FGrid1.Item(0, Rigo).Value
        Dim s, ss As String
        ss = "" : s = ""
        If Edit = 0 Then
            If Indice = "Prezzi Interni" And ss.Contains("," & CODICE.ToLower & ",") And numCm(2) > 0 Then Stop
        End If
        ' Editor fields in order: code, description, reduced text, unit, price, the two
        ' percentages from the unit line, and the analysis text. Edit 1 keeps the empty defaults.
        Dim Elem() As String = {"", "", "", "", "0,00", "0.00", "0.00", ""}, s1() As String
        ReDim s1(-1)
        ' ParametriArticolo splits the price row's unit line into s1. Items 0, 2 and 3 supply the
        ' unit and the two percentages.
        ParametriArticolo(FGrid1.Item(1, RigoCodice + 2).Value, s1)
        If Edit <> 1 Then
            Elem = New String() {CODICE, FGrid1.Item(1, RigoCodice).Value, FGrid1.Item(1, RigoCodice + 1).Value, s1(0), FGrid1.Item(0, RigoCodice + 2).Value, s1(2), s1(3), FGrid1.Item(2, RigoCodice + 3).Value}
        End If
        ' A chapter holding only the placeholder block (four rows, price "0,00") is edited in
        ' place instead of getting a second block, under the placeholder's code.
        If FGrid1.Rows.Count = 4 And FGrid1.Item(0, 2).Value = "0,00" Then Edit = 0 : Elem(0) = CODICE
        If Edit = 0 Then
        Else
            ' Takes at most three trailing digits and increments them at the same width. For
            ' example, "B.02.009" gives "B.02.010" and "A1234" gives "A1235"; "999" grows to
            ' "1000".
            For k As Short = CODICE.Length - 1 To 0 Step -1
                If Char.IsDigit(CODICE.Substring(k, 1)) = False Or s.Length = 3 Then
                    Exit For
                Else
                    s = CODICE.Substring(k, 1) & s
                End If
            Next
            CODICE = CODICE.Substring(0, CODICE.Length - s.Length)
            Elem(0) = CODICE & (Val(s) + 1).ToString(New String("0", s.Length))
        End If
        frmEditaArticoli.idArticolo = Elem
        If Edit = 1 Or Edit = 2 Then frmEditaArticoli.NuovoArticolo = True
        frmEditaArticoli.ShowDialog()
        ' The editor runs modally, so FGrid1 is only updated after it closes; an empty editor grid
        ' means the edit was dropped.
        FGrid1.CurrentCell = FGrid1.Item(1, oldRiga)
        With frmEditaArticoli.FGrid1
            If .Rows.Count <> 0 Then
                If Edit > 0 Then
                    ' New articles get four blank rows that take their fonts and colours from the
                    ' block they were based on.
                    For k As Short = RigoCodice To RigoCodice + 3
                        FGrid1.Rows.Add("")
                        Rigo = FGrid1.RowCount - 1
                        FGrid1.Item(0, Rigo).Style.Font = FGrid1.Item(0, k).InheritedStyle.Font
                        FGrid1.Item(0, Rigo).Style.ForeColor = FGrid1.Item(0, k).InheritedStyle.ForeColor
                    Next
                    RigoCodice = FGrid1.Rows.Count - 4 : FGrid1.CurrentCell = FGrid1.Item(1, RigoCodice)
                End If
                Dim Differenze As Boolean = False
                s = FGrid1.Item(0, RigoCodice).Value : FGrid1.Item(0, RigoCodice).Value = .Item(1, 0).Value
                If s <> FGrid1.Item(0, RigoCodice).Value Then Differenze = True
                ss = .Item(1, 1).Value : If ss Is Nothing Then ss = ""
                ' Line breaks from the editor are stored as Chr(160) in the grid cells.
                s = FGrid1.Item(1, RigoCodice).Value : FGrid1.Item(1, RigoCodice).Value = ss.Replace(vbCrLf, Chr(160))
                If s <> FGrid1.Item(1, RigoCodice).Value Then Differenze = True
                ss = .Item(1, 2).Value : If ss Is Nothing Then ss = ""
                ss = ss.Replace(vbCrLf, Chr(160)).Trim : s = FGrid1.Item(1, RigoCodice + 1).Value : FGrid1.Item(1, RigoCodice + 1).Value = ss
                If s <> FGrid1.Item(1, RigoCodice + 1).Value Then Differenze = True
                ' An empty reduced text hides its row, while the row keeps its "Testo Ridotto"
                ' label so the block still has four rows.
                FGrid1.Rows(RigoCodice + 1).Visible = ss <> ""
                FGrid1.Item(0, RigoCodice + 1).Value = "Testo Ridotto"
                s = FGrid1.Item(0, RigoCodice + 2).Value : FGrid1.Item(0, RigoCodice + 2).Value = .Item(1, 4).Value
                If s <> FGrid1.Item(0, RigoCodice + 2).Value Then Differenze = True
                ' The unit line is rebuilt from the editor's values. For example, unit "mq" with
                ' 12.00 and 3.50 gives "/ mq --> Manodopera= 12.00% • Sicurezza= 3.50%".
                ss = " --> Manodopera= 0.00% • Sicurezza= ¶%"
                ss = ss.Replace("0.00", .Item(1, 5).Value) : ss = ss.Replace("¶", .Item(1, 6).Value)
                s = FGrid1.Item(1, RigoCodice + 2).Value : FGrid1.Item(1, RigoCodice + 2).Value = "/ " + .Item(1, 3).Value + ss
                If s <> FGrid1.Item(1, RigoCodice + 2).Value Then Differenze = True
                ' Only internal prices and "§" lists keep analyses. Column 2 stores the text and
                ' column 1 the "esistente" flag that the lbAnalisi overlay looks for.
                If Indice = "Prezzi Interni" Or Indice.StartsWith("§") Then
                    FGrid1.Item(0, RigoCodice + 3).Value = "Analisi Prezzo"
                    s = frmEditaArticoli.txtAnalisi.Text
                    If s <> FGrid1.Item(2, RigoCodice + 3).Value Then Differenze = True
                    FGrid1.Item(2, RigoCodice + 3).Value = s
                    If s <> "" Then s = "esistente"
                    FGrid1.Item(1, RigoCodice + 3).Value = s
                End If
                ' Salva and Annulla are enabled only when some field actually changed.
                FMenu.lbSalva.Enabled = Differenze : FMenu.lbAnnulla.Enabled = Differenze
            End If
        End With
        frmEditaArticoli.Dispose()
    End Sub

    ''' <summary>
    ''' Overwrites the PzE file with every FGrid1 row, one line per row as built by
    ''' LeggeRigoGriglia, with trailing spaces removed. It then clears the pending-change flags.
    ''' </summary>
    Private Sub SalvaCapitoloPrezzario()
        Dim NF, Riga As Short, S As String
        NF = FreeFile()
        FileOpen(NF, PzE, OpenMode.Output)
        For Riga = 0 To FGrid1.Rows.Count - 1
            s = ""
            LeggeRigoGriglia(s, FGrid1, Riga, 0)
            PrintLine(NF, s.TrimEnd)
        Next
        FileClose(NF)
        FMenu.lbSalva.Enabled = False : FMenu.lbAnnulla.Enabled = False
        ' Internal prices also update the worksheet through frmFoglioLavoro.ScriveFoglio.
        If Indice = "Prezzi Interni" Then frmFoglioLavoro.ScriveFoglio(0)
    End Sub

    Public Sub Nota(Optional ByVal I As Short = 0, Optional ByVal A As String = "")
    End Sub

    Public Sub AbilitaOggetti(Optional ByVal Flag As Boolean = True)
        ' Panel1's EnabledChanged handler passes the same state to FMenu and the index form.
        FMenu.Enabled = Flag : pnlComputo.Enabled = Flag : Panel1.Enabled = Flag
        FGrid1.Enabled = Flag
    End Sub

    Private Sub lbAnalisi_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbAnalisi.Leave
        ' The analysis overlay is hidden as soon as it loses focus.
        sender.visible = False
    End Sub


End Class
