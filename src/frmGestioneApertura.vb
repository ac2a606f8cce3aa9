' Runs the opening screen where the user picks a work folder and opens, creates, copies, deletes,
' compares or imports computi. The left menu is rebuilt by CambiaMenu into FMenu, and every
' entry's click lands in ClicMenu, which dispatches on the normalized key that formMenu.txtMenu
' returns. Changing lbIndirizzo.Text fires lbIndirizzo_TextChanged, which refills FGrid1 by
' copying FormAvvio.FGrid1 for "_cwd24" folders, or lists old "_cwd" folders through
' CartellaVecchioCompWord. State is shared through module variables such as Cliente,
' CartellaCorrente, FaseDiAvvio and the form field NuovoComputo. FaseDiAvvio records which view is
' open, so that closing the form acts as a step back instead of an exit.
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Microsoft.VisualBasic.FileIO.SearchOption
Imports Microsoft.VisualBasic.CompilerServices.Conversions
Imports System.IO
Imports CompWord24.MieVariabili
Imports CompWord24.Grafica
Imports CompWord24.ConversioniVecchioCompWord

Public Class frmGestioneApertura
    ''' <summary>
    ''' Index 0 and 1 are the resting width and height of the form, and index 2 is the left edge of
    ''' Panel1. The constructor scales 0 and 1 to the font. Assigning a Double to a Short rounds, so
    ''' a width of 7 turns 1150 into 1150*7/6 = 1341.67, stored as 1342.
    ''' </summary>
    Dim FrmSize() As Short = {1150, 700, 210}
    ''' <summary>
    ''' The strip along the bottom of the form. Load places it at Panel1.Height across the full
    ''' client width, and its Height is subtracted from Panel1 and used as the bottom offset of the
    ''' menu.
    ''' </summary>
    Dim FAutore As New frmAutore
    ''' <summary>
    ''' Callback signature through which FEdit reports the column and row it moves to. It is bound
    ''' to GestioneCelle in the constructor.
    ''' </summary>
    Public Delegate Sub D_GestioneCelle(ByVal C As Short, ByVal R As Short)
    ''' <summary>
    ''' Row selected when ClicMenu opens Panel6 to choose a source computo. btnOK_Click reselects it
    ''' when Panel6 closes.
    ''' </summary>
    Dim oldRow As Short
    Dim OldIndirizzo As String
    ''' <summary>
    ''' Holds either a marker ("copiada^", "copiada^^" or "copiada^^^") while a copy source is being
    ''' chosen, or the full path of the computo to create. CreaNuovoComputo and CopiaEliminaComputo
    ''' write to that path and then clear it. FGrid1_CellMouseDoubleClick refuses to open anything
    ''' while it is not empty.
    ''' </summary>
    Dim NuovoComputo As String
    ''' <summary>
    ''' Folder that was current when Panel6 opened. The user may browse elsewhere to pick a source,
    ''' and btnOK_Click returns to this folder.
    ''' </summary>
    Dim oldCartellaCorrente As String
    ''' <summary>
    ''' Cell editor laid over FGrid1. Tag "no" disables editing, and both GestioneCelle and
    ''' lbIndirizzo_TextChanged test that value.
    ''' </summary>
    Dim FEdit As New FormEdit
    ''' <summary>
    ''' Side menu, rebuilt on each CambiaMenu. Enabled = False marks copy-source mode, which
    ''' FGrid1_CellMouseUp and btnOK_Click rely on.
    ''' </summary>
    Dim FMenu As New formMenu

    Public Sub New()
        ' Inizializzazione componenti gestiti dalla finestra di progettazione.
        InitializeComponent()

        ' Aggiungere dichiarazioni funzione di inizializzazione dopo la chiamata InitializeComponent().
        'Inizializzo la classe per la gestione della griglia
        FEdit.GestioneCelle = New D_GestioneCelle(AddressOf GestioneCelle)
        'Creo la Mappa della Griglia, costituita dai Labels e dalla Textbox.
        'La stessa verrà riambientata di volta in volta, a seconda dell'oggetto
        'in modifica. 
        FEdit.CreaFormEdit(FGrid1, False, False, True)
        ' Panel4 becomes the parent of the comparison, creation and copy panels, so their
        ' coordinates are relative to Panel4. RipristinaFormDiApertura relies on this to dock
        ' pnlCreaNuovo and Panel6 at its bottom.
        PictureBox1.Dock = DockStyle.Fill
        Panel1.Visible = True
        Panel2.Visible = False
        Panel4.Controls.Add(pnlConfronto)
        Panel4.Controls.Add(pnlCreaNuovo)
        Panel4.Controls.Add(Panel6)
        FGrid1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        FGrid1.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        FGrid1.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' The controls are scaled to a font wider than the designer's 6 x 13 (Mono): the form grows with them.
        FrmSize(0) *= CurrentAutoScaleDimensions.Width / 6 : FrmSize(1) *= CurrentAutoScaleDimensions.Height / 13
        ' This runs after the scaling line, so the fixed-border size it applies already uses the
        ' scaled FrmSize values.
        BloccaForm()

        ' Panel3 holds the authorization notice. CambiaMenu shows Panel3 only when VersioneDemo is
        ' set.
        Panel3.Controls.Add(lbAutorizzazione)
        lbAutorizzazione.Dock = DockStyle.Fill
        ' FGrid2 starts 150 pixels right of FGrid1, the same width VisualizzaColonne(2) gives
        ' FGrid1, so the two sit side by side. FGrid3 is laid over FGrid2 and is swapped with it
        ' by the radio buttons.
        FGrid2.Location = FGrid1.Location
        FGrid2.Left = FGrid1.Left + 150
        FGrid3.Location = FGrid2.Location
        ' Panel5 covers lbRibasso exactly. CartellaVecchioCompWord shows it for old-format
        ' folders, and lbIndirizzo_TextChanged hides it for the others.
        Panel5.Location = lbRibasso.Location
        Panel5.Width = lbRibasso.Width
        Panel5.BringToFront()
        Panel5.Visible = True
        Panel5.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right

    End Sub

    ''' <summary>
    ''' Activated fires on every activation, so the one-time setup is gated by PrimoAvvio and
    ''' cleared at the end. It is skipped entirely in read-only mode.
    ''' </summary>
    Private Sub frmGestioneApertura_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        If SoloLettura Then
            Exit Sub
        End If
        If Not PrimoAvvio Then
            Exit Sub
        End If
        cmdInstallaCodice.BringToFront()
        ChiamaHelp(-2, "", "", "")
        frmPrezzari.LeggeTariffe()
        wPrezzari = frmPrezzari.Width
        ' A form with TopLevel False and no border can be added as a child control of another
        ' container.
        frmGestioneIndici.TopLevel = False
        frmGestioneIndici.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        PrimoAvvio = False
    End Sub

    Private Sub frmGestioneApertura_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Phase 0 means the start view. FormClosing ends the program in this phase.
        FaseDiAvvio = 0
        ' Panel1 fills everything right of x = FrmSize(2) and above the FAutore strip.
        Panel1.Location = New Point(FrmSize(2), 0)
        Panel1.Size = New Point(Me.ClientSize.Width - Panel1.Left, Me.ClientSize.Height - FAutore.Height)
        CreaOggetto(FAutore, Me, 0, Panel1.Height, Me.ClientSize.Width, 0, 0, "R", 1, 0)
        'Per avviare correttamente la procedura quando l'utente 
        'manda in esecuzione il programma pilota, subito dopo la
        'creazione dell'oggetto FAutore occorre chiamare
        'CreaOggetto anche per questo form. Si può farlo anche
        'più volte, tanto la variabile tmpO sarà sempre 
        'valorizzata. La procedura quindi ridimensionerà 
        'correttamente e senza visualizzarlo, le dimensioni 
        'del form. Solo dopo la prima chiamata ad Autore avverrà
        'la creazione e l'inizializzazione del menu 
        'che diventerà visibile. 
        CreaOggetto(FAutore, Me, 0, Panel1.Height, Me.ClientSize.Width, 0, 0, "R", 1, 0)
        ' Panel1 and Panel2 share one rectangle and are shown alternately. Panel2 is the folder
        ' browser with the grids.
        Panel2.Location = Panel1.Location
        Panel2.Size = Panel1.Size
        CompletaApertura()
        Panel4.Left = Panel1.Left
        Panel4.Width = Panel1.Width + 5
        ' frmCartelle receives this form's address label, and every change of its Text is handled
        ' by lbIndirizzo_TextChanged.
        frmCartelle.lbIndirizzo = lbIndirizzo
        RipristinaFormDiApertura()
        ' When a computo is already open, the form jumps straight to the existing-works view. The
        ' editor is disabled first, a throwaway Label with text "lavoriesistenti" is passed to
        ' ClicMenu as if that entry had been clicked, and menu 6 replaces the one ClicMenu built.
        ' A new Label has neither tag "/" nor a yellow back color, so ClicMenu does not reject it.
        If Cliente = "" Then
            Exit Sub
        End If
        Dim s As New System.Windows.Forms.Label
        s.Text = "lavoriesistenti"
        lbIndirizzo.Text = CartellaCorrente
        FEdit.Tag = "no"
        FEdit.Enabled = False
        FEdit.Visible = False
        ClicMenu(s, Nothing)
        CambiaMenu(6, Nothing)
    End Sub

    ''' <summary>
    ''' The close box works as a back button. Except in phase 0, which ends the program, and in
    ''' phase 1 with an open computo, where the form is disposed, the handler falls through to
    ''' e.Cancel = True and the form stays open.
    ''' </summary>
    Private Sub frmGestioneApertura_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If FaseDiAvvio = 0 Then
            End
        End If
        If FaseDiAvvio = 1 Then
            ' Returning to the open computo: the leading "*" is removed from Cliente and
            ' CartellaCorrente is set to the computo's folder. General data are reloaded only if
            ' the displayed folder differs (compared case-insensitively), because
            ' lbIndirizzo_TextChanged may have loaded another folder's data.
            If Cliente <> "" Then
                If Cliente.StartsWith("*") Then
                    If Cliente.StartsWith("*") Then
                        Cliente = Cliente.Substring(1)
                    End If
                End If
                CartellaCorrente = Path.GetDirectoryName(Cliente)
                If lbIndirizzo.Text.ToLower <> CartellaCorrente.ToLower Then
                    DatiGeneraliLegge()
                End If
                FaseDiAvvio = 0
                Me.Dispose()
                Exit Sub
            Else
                ' Without an open computo, phase 1 goes back to the start view. All grid columns
                ' come back if the comparison or creation panel had narrowed them, and the import
                ' panel is disposed.
                If pnlConfronto.Visible Or pnlCreaNuovo.Visible Then
                    VisualizzaColonne(3)
                End If
                Panel2.Visible = False
                Panel1.Visible = True
                pnlConfronto.Visible = False
                pnlCreaNuovo.Visible = False
                FGrid2.Visible = False
                FGrid3.Visible = False
                frmImporta.Dispose()
                FaseDiAvvio = 0
                CambiaMenu(0, Nothing)
            End If
        ElseIf FaseDiAvvio = 2 Then
            frmGestionePrezzari.Close()
            FaseDiAvvio = 0
        ElseIf FaseDiAvvio = 3 Then
            frmGestioneArticoli.Close()
        End If
        e.Cancel = True
    End Sub

    Private Sub CambiaMenu(ByVal I As Short, ByVal sender As Object)
        Dim Men() As String = {}
        Dim Oggetto As String = ""
        If sender IsNot Nothing Then
            Oggetto = CType(sender, Label).Text
        End If
        Select Case I
            Case 0 'Mantieni il Menu Iniziale
                Men = {"C H I U D I|" & Panel3.Height.ToString,
                       "?",
                       "..[§]Computi Recenti",
                       "..[9]Lavori Esistenti|22",
                       "..[9]Quadro di Raffronto|22",
                       "..[10§]Aggiungi Cartella di Lavoro|26",
                       "..|0",
                       "• Importa da Pwe/Xpwe¶• Converti in formato Pwe¶• Recupera Computo RTF|45",
                       "..[10§]Gestione Prezzari|26",
                       "..|0",
                       "..-Tabelle Materiali",
                       "-Crono Programma",
                       "-Quadro Economico",
                       "-Certificato di Pagamento",
                       "|10",
                       "[11§]Explorer di WINDOWS|30"}
                ' The five entries at indices 10 to 14 are overwritten with the "?" entry used
                ' elsewhere in these arrays, so their texts never reach the menu.
                Men(10) = "?"
                Men(11) = "?"
                Men(12) = "?"
                Men(13) = "?"
                Men(14) = "?"
            Case 1 'Crea il Menu Importa da Pwe
                ' A seconda del tipo di File
                Men = {"MENU' PRECEDENTE|30",
                       "?",
                       "-IMPORTA File PWE/XPWE|30",
                       ".-RECUPERA Progetto, Variante o SAL, da formato RTF a fomato CompWord|50",
                       "☺10",
                       "|-2",
                       "[7§/]Questa operazione torna utile se si dispone di un Computo in formato Word (RTF) ma non del sorgente in formato CompWord che lo ha generato|70",
                       "☺0",
                       "|..",
                       "[11§]Explorer di WINDOWS|30"}
                ' Forced so that the entry containing "IMPORTA" is highlighted, whatever the
                ' sender's text was.
                Oggetto = "IMPORTA"
            Case 2, 3 'Crea la Scheda Computo da PWE
                ' The number of leading Chr(160) characters on the "Vuoto/Vuota" and "Copia da"
                ' entries is three for Progetto, two for Variante and one for S.A.L. ClicMenu
                ' tells the three apart by testing the longest prefix first.
                Dim Spc As Char = Chr(160)
                Men = {"MENU' PRECEDENTE|30",
                       "?",
                       "..[10/]Lavori Esistenti|30",
                       "..[§]Computi Recenti",
                       "..[10§]Agggiungi Cartella di Lavoro|30",
                       "?",
                       "..[9/§]Operazioni sul File Selezionato|24",
                       ".[9]-Apri",
                       ".[9]-Elimina" & Space(8) & ">0>",
                       ".[9]-Crea file XPWE",
                       "..[10§]Aggiungi Computo|24",
                       ".|0",
                       "[9/]-Progetto",
                       "{10>100}" & Spc & Spc & Spc & "Vuoto|18",
                       "",
                       "{10>100}" & Spc & Spc & Spc & "Copia da|20",
                       "..|2",
                       "[9/]-Variante",
                       "{10>100}" & Spc & Spc & " Vuota|18",
                       "",
                       "{10>100}" & Spc & Spc & " Copia da|20",
                       "..|2",
                       "[9/]-S.A.L.",
                       "{10>100}" & Spc & "  Vuoto|18",
                       "",
                       "{10>100}" & Spc & "  Copia da|20",
                       "..|2",
                       "[11§]Explorer di WINDOWS|30"}
                ' In cases 2 and 3 the "add work folder" entry at index 4 is replaced by "?".
                Men(4) = "?"
                Oggetto = "Lavori"
                ' With a computo open, the first entry becomes the cancel entry instead of
                ' "previous menu".
                If Cliente <> "" Then
                    Men(0) = "A N N U L L A|30"
                End If
                ' Case 3 turns entry 2 into the folder-creation entry and highlights it.
                If I = 3 Then
                    Men(2) = "..[10/]Crea Cartella di Lavoro|30"
                    Oggetto = "Cartella"
                    Men(3) = ".."
                End If
                If I = 4 Then
                    Men(2) = "..[10/]Quadro di Raffronto|30"
                    Oggetto = "Quadro"
                    Men(3) = ".."
                End If
            Case 4 ' Raffronto fra Computi
                Men = {"MENU' PRECEDENTE|30",
                       "..[10/]Quadro di Raffronto|25",
                       "|..",
                       "[11§]Explorer di WINDOWS|30"}
                Oggetto = "Quadro"
            Case 5, 6 ' Annulla
                Men = {"ANNULLA|30",
                       "?",
                       "..[10/]Crea Cartella di Lavoro|30",
                       "..Computi Recenti|30",
                       "..Apri il Computo Selezionato",
                       "|..",
                       "[11§]Explorer di WINDOWS|30"}
                If I = 5 Then
                    Men(0) = "MENU' PRECEDENTE|30"
                End If
                If I = 6 Then
                    Men(2) = "?"
                    If SoloLettura Then
                        Oggetto = "SOLO LETTURA"
                        Men(2) = "..[10/]" & Oggetto & "|30"
                        Men(3) = "?"
                        Men(4) = "?"
                    End If
                End If
                ' Oggetto is reassigned here after the case 6 read-only branch, so in cases 5 and
                ' 6 the highlight always looks for "Crea Cartella di Lavoro". The read-only text
                ' only ends up in entry 2.
                Oggetto = "Crea Cartella di Lavoro"
        End Select
        ' The menu form is recreated and placed on every call, before its list is rebuilt.
        CreaOggetto(FMenu, Me, 0, 0, Panel1.Left, Me.ClientSize.Height, FAutore.Height, "LTB", 1, 0)
        Panel3.Visible = VersioneDemo

        ' In the demo version the install entry takes index 0, and the original first entry moves
        ' to index 1, overwriting what was there.
        If VersioneDemo Then
            Men(1) = Men(0)
            Men(0) = "[10^]INSTALLA CODICE|" & (Panel3.Height + 2).ToString
        End If
        If I = 0 And VersioneDemo Then
            lbAutorizzazione.Visible = True
            lbAutorizzazione.BringToFront()
        End If
        FMenu.AzzeraMenu(FAutore.lbVersione)
        FMenu.CreaListaMenu(Men, 0)
        ' Every menu control gets ClicMenu as its click handler. The Explorer entry is pinned to
        ' the bottom edge and anchored there so it stays put on resize. Disabled entries and
        ' lbVersione are left untouched, and the entry whose text contains Oggetto is painted
        ' yellow.
        For Each ctrl As Control In FMenu.Controls
            AddHandler ctrl.Click, AddressOf ClicMenu
            If ctrl.Text.Contains("WINDOWS") Then
                ctrl.Top = FMenu.Height - ctrl.Height + 1
                ctrl.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            ElseIf ctrl.Text = "INSTALLA CODICE" Then
            ElseIf ctrl.Enabled = False Or ctrl.Name = "lbVersione" Then
                'Non Cambia Nulla
            ElseIf Oggetto <> "" AndAlso ctrl.Text.Contains(Oggetto) Then
                ctrl.BackColor = Color.Yellow
            ElseIf sender IsNot Nothing Then
                ctrl.BackColor = FMenu.BackColor
                If ctrl.Text.Contains(Oggetto) Then
                    ctrl.BackColor = Color.Yellow
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Entry point for every menu click. CambiaMenu wires it up, and Load and AvviaApertura also
    ''' call it with throwaway labels. Clicks on entries tagged "/" or already yellow are dropped.
    ''' The branches expect A in lowercase without spaces, as in "lavoriesistenti" or
    ''' "menuprecedente".
    ''' </summary>
    Public Sub ClicMenu(ByVal sender As Object, ByVal e As System.EventArgs)
        If sender.tag = "/" Or CType(sender.BackColor, Color) = Color.Yellow Then Return
        Dim A As String = formMenu.txtMenu(sender, -1, "")
        Dim Dir As String = lbIndirizzo.Text
        Dim Procedi As Boolean
        ' Explorer opens on the program folder when the displayed address no longer exists.
        If Not IO.Directory.Exists(Dir) Then
            Dir = Application.StartupPath
        End If
        If A.StartsWith("•importa") Then
            MsgBox("Procedura in corso di elaborazione")
        ElseIf A = "creafilexpwe" Then
            MsgBox("Procedura in corso di elaborazione")
        ElseIf A.StartsWith("explorer") Then
            FinestraDiWindows(Dir, Nothing)
        ElseIf A.StartsWith("installa") Then
            ' After the code check, leaving demo mode rebuilds the main menu and the window title.
            VerificaCodiceUtente(False)
            If Not VersioneDemo Then
                CambiaMenu(0, Nothing)
                CompletaApertura()
            End If
        ElseIf A.StartsWith("computir") Then
            Dim RecentFilesMenu As New ContextMenu
            Dim tmp As Short = 1
            ' The first call only tells whether any recent file exists (tmp comes back -1 when
            ' none); the menu is then cleared and filled for display.
            MieVariabili.GetRecentFiles(RecentFilesMenu, tmp, "")
            If tmp = -1 Then
                MsgBox("non vi sono documenti aperti di recente")
            Else
                RecentFilesMenu.MenuItems.Clear()
                MieVariabili.GetRecentFiles(RecentFilesMenu, 0, "")
                sender.ContextMenu = RecentFilesMenu
                ' Point(Integer) takes X from the low 16 bits and Y from the high 16 bits. A label
                ' width of 180 therefore gives Point(180, 0), and the list opens beside the entry.
                tmp = sender.Width
                sender.ContextMenu.Show(sender, New System.Drawing.Point(tmp))
            End If
        ElseIf A.StartsWith("apri") Then
            ' Calling the double-click handler with Nothing skips its column check, so the current
            ' row is opened whichever column is selected.
            FGrid1_CellMouseDoubleClick(Nothing, Nothing)
        ElseIf A = "creafilexpwe" Then
            frmCreaPWE.CaricaComputoPerPWE()
            frmCreaPWE.Dispose()
        ElseIf A.StartsWith("gestione") Then
            ' The price-list manager is hosted over the whole client area, and phase 2 tells
            ' FormClosing to close it.
            frmPrezzari.FGrid0.CurrentCell = Nothing
            CreaOggetto(frmGestionePrezzari, Me, 0, 0, ClientSize.Width, ClientSize.Height, 0, "R", 1, 0)
            FaseDiAvvio = 2
            frmPrezzari.DisponeOggetti()
        ElseIf A = "chiudi" And Panel1.Visible Then
            ChiudiSoloLettura()
            End
        ElseIf A = "annulla" Then
            Me.Close()
        ElseIf A = "menuprecedente" Then
            Me.Close()
        ElseIf A.StartsWith("importa") Or A.StartsWith("recupera") Then
            SelezionaEtichetta(FMenu, A.Substring(0, 7))
            Comp = "Pwe"
            Dim p As String = "Visualizza i Files Pwe e XPwe della cartella selezionata"
            Dim da As String = "Nome da assegnare al computo importato"
            Dim tp As String = "File Pwe - XPwe"
            Dim dv As String = "File ""Pwe"" o ""XPwe"" che si vuole importare"
            If A.StartsWith("r") Then
                Comp = "daRtf"
                p = "Visualizza i Files Rtf della cartella selezionata, generati da CompWord."
                da = da.Replace("importato", "recuperato")
                dv = "File ""Rtf"" che si vuole recuperare"
                tp = "File Rtf"
            End If
            RadioButton2.Text = p
            txtProgetto.Text = da
            txtVariante.Text = dv
            FGrid3.Columns(0).HeaderText = tp
        ElseIf A.StartsWith("aggiungi") Then
            If Panel1.Visible Then
                Procedi = True
                GoTo proc1
            End If
            FGrid1.Height = pnlCreaNuovo.Top - FGrid1.Top
            pnlCreaNuovo.Visible = True
            txtLavoro.Focus()
            CambiaMenu(5, sender)
        ElseIf A.StartsWith("elimina") Then
            EliminaComputo()
        Else
            ' Guard before creating a S.A.L.: scanning up from the last row and skipping names
            ' ending in "*", only the first remaining row decides. If it is a SAL with "C" in
            ' column 0, creation is refused.
            If A.Contains("s.a.l.") Or A.Replace(Chr(160), Chr(94)) = "copiada^" Then
                Dim RigaF As Short = FGrid1.Rows.Count - 1
                For L As Short = RigaF To 0 Step -1
                    Dim V As String = FGrid1.Item(1, L).Value
                    If V.EndsWith("*") Then Continue For
                    If V.StartsWith("S") Then
                        If FGrid1.Item(0, L).Value = "C" Then
                            MsgBox("Impossibile creare un nuovo SAL perchè l'Ultimo NON è stato ancora CHIUSO.")
                            Exit Sub
                        End If
                    End If
                    Exit For
                Next
            End If
            Dim Spc As Char = Chr(160)
            Dim tmp As New List(Of String)
            ' Creation entries start with Chr(160) and are allowed only in "_cwd24" folders.
            ' "vuoto" and "vuota" contain "v" while "copiada" does not, so a "^" prefix on Dir
            ' marks an empty computo to create at once. Otherwise a "copiada" marker goes to
            ' NuovoComputo and a source is chosen on Panel6.
            If A.StartsWith(Spc) Then
                If CartellaCorrente.ToLower.EndsWith("_cwd24") Then
                    If A.StartsWith(Spc & Spc & Spc) Then
                        ' PopolaGriglia2 fills tmp, and the text of its last item before any "("
                        ' becomes the new name. For example, "Variante03 (…)" gives "Variante03".
                        PopolaGriglia2(Nothing, tmp, "P")
                        Dir = tmp(tmp.Count - 1).Split("(")(0).Trim
                        If A.Contains("v") Then
                            Dir = "^" & Dir
                        Else
                            NuovoComputo = "copiada^^^"
                        End If
                    ElseIf A.StartsWith(Spc & Spc) Then
                        PopolaGriglia2(Nothing, tmp, "V")
                        Dir = tmp(tmp.Count - 1).Split("(")(0).Trim
                        If A.Contains("v") Then
                            Dir = "^" & Dir
                        Else
                            NuovoComputo = "copiada^^"
                        End If
                    ElseIf A.StartsWith(Spc) Then
                        ' The next SAL number comes from the last non-starred row. If it is a SAL
                        ' with an empty column 0, creation is refused. Otherwise its last two
                        ' characters plus one give the number: "Sal_04" gives "04" + 1 = 5, hence
                        ' "Sal_05". With no SAL as the last row, the name is "Sal_01".
                        Dim RigaF As Short = FGrid1.Rows.Count - 1
                        Dir = "Sal_01"
                        For L As Short = RigaF To 0 Step -1
                            Dim V As String = FGrid1.Item(1, L).Value
                            If V.EndsWith("*") Then Continue For
                            If V.StartsWith("S") Then
                                If FGrid1.Item(0, L).Value = "" Then
                                    MsgBox("Impossibile creare un nuovo SAL perchè l'Ultimo NON è stato ancora CHIUSO (""c"" in prima colonna)")
                                    Exit Sub
                                End If
                                Dir = "Sal_" & Val(V.Substring(V.Length - 2) + 1).ToString("00")
                                Exit For
                            Else
                                Exit For
                            End If
                        Next
                        If A.Contains("v") Then
                            Dir = "^" & Dir
                        Else
                            NuovoComputo = "copiada^"
                        End If
                    End If
                    ' For an empty computo the full target path goes into NuovoComputo, and
                    ' CreaNuovoComputo("") writes it straight away.
                    If Dir.StartsWith("^") Then
                        NuovoComputo = CartellaCorrente & "\" & Dir.Substring(1)
                        CreaNuovoComputo("")
                    Else
                        ' Copy-source mode: the menu and the editor are disabled, the current
                        ' folder and row are saved, and FGrid1 is shortened above Panel6.
                        ' FGrid1_CellMouseUp then records the clicked source, and btnOK_Click
                        ' completes or cancels the copy.
                        lbNuovoComputo.Text = Dir
                        FMenu.Enabled = False
                        FEdit.Tag = "no"
                        FEdit.Enabled = False
                        FEdit.Visible = False
                        oldCartellaCorrente = CartellaCorrente
                        oldRow = FGrid1.CurrentCell.RowIndex
                        FGrid1.CurrentCell.Selected = False
                        FMenu.Enabled = False
                        FGrid1.Height = Panel6.Top - FGrid1.Top
                        Panel6.Visible = True
                    End If
                Else
                    MsgBox("Operazione non consentita per le Cartelle No CompWord24 o non conformi allo schema CompWord.")
                End If
                Exit Sub
            End If
            ' Only the existing-works, comparison and import entries go on to the browser switch
            ' below. Any other key ends here.
            Procedi = A.StartsWith("lavori") Or A.StartsWith("quadro") Or A.StartsWith("•importa")
            If Not Procedi Then Exit Sub
proc1:
            ' Switches from the start view to the file browser. Phase 1 makes the close box come
            ' back here.
            If Panel1.Visible And Procedi Then
                FEdit.Visible = False
                FGrid2.Visible = False
                FGrid1.Visible = True
                Panel1.Visible = False
                Panel2.Visible = True
                pnlCreaNuovo.Visible = False
                Dim R As Short = 0
                If FGrid1.CurrentCell IsNot Nothing Then
                    R = FGrid1.CurrentCell.RowIndex
                End If
                FaseDiAvvio = 1
                If A.StartsWith("lavori") Or A.StartsWith("aggiungi") Then
                    ' CartellaCorrente is shown again in frmCartelle before the grid is used.
                    frmCartelle.VisualizzaLista(CartellaCorrente, "") = Nothing
                    If A.StartsWith("aggiungi") Then
                        FGrid1.Height = pnlCreaNuovo.Top - FGrid1.Top
                        pnlCreaNuovo.Visible = True
                        txtLavoro.Focus()
                        CambiaMenu(5, sender)
                        Exit Sub
                    End If
                    ' With no computo open, the editor is placed on column 2 of the current row
                    ' and menu 2 is shown.
                    If Cliente = "" Then
                        FEdit.CellaGrigliaAttiva(2, R)
                        CambiaMenu(2, sender)
                        Exit Sub
                    End If
                End If
                ' Comparison setup: both labels are turned yellow as drop targets, the radio
                ' buttons are hidden, and VisualizzaColonne(2) narrows the grid to names so that
                ' pnlConfronto fits beside it.
                If A.StartsWith("quadro") Then
                    frmCartelle.VisualizzaLista(CartellaCorrente, "") = Nothing
                    Label2.Visible = True
                    txtProgetto.Text = "Progetto"
                    txtProgetto.Enabled = True
                    lbProgetto.Enabled = True
                    lbProgetto.BackColor = Color.Yellow
                    Label8.Visible = True
                    txtVariante.Text = "Variante"
                    txtVariante.Enabled = True
                    lbVariante.Enabled = True
                    lbVariante.BackColor = Color.Yellow
                    Label9.Top = 40
                    Fonte(3, 8, 0, 0, 0)
                    Label9.Font = Fnt
                    Label9.Text = "Selezionare e Trascinare in una delle due etichette gialle i computi da confrontare." & Chr(13) & Chr(10) & "Ripetere l'operazione per sostituire elementi già inseriti."
                    RadioButton1.Visible = False
                    RadioButton2.Visible = False
                    Label10.Visible = True
                    ' The cell editor stays hidden beside the comparison panel (as lbIndirizzo_TextChanged
                    ' leaves it); on Mono, its moving with the narrowed grid widens the grid again.
                    FEdit.Visible = False
                    VisualizzaColonne(2)
                    btnRaffronto.Visible = True
                    CambiaMenu(4, sender)
                    Exit Sub
                End If
                ' Comp = "importa" changes dragging. FGrid1_MouseDown stops starting drags, and
                ' lbProgetto_DragDrop reads column 0 of FGrid2 or FGrid3 instead of FGrid1.
                If A.StartsWith("•importa") Then
                    Comp = "importa"
                    VisualizzaColonne(2)
                    btnRaffronto.Visible = False
                    CambiaMenu(1, sender)
                    PopolaGriglia2(FGrid2, Nothing, "")
                    FGrid2.Visible = True
                    FGrid2.BringToFront()
                    PannelloPwe(0)
                    Exit Sub
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reloads the view for the address in lbIndirizzo and does nothing while the form is hidden.
    ''' In import mode with RadioButton2 checked, it only relists the top-level .pwe and .xpwe files
    ''' in FGrid3. With RadioButton1 checked, it stops when the address is the folder of the file
    ''' already dropped on lbProgetto.
    ''' </summary>
    Public Sub lbIndirizzo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbIndirizzo.TextChanged
        If Not Visible Then
            Exit Sub
        End If
        If RadioButton1.Visible Then
            If RadioButton2.Checked Then
                FGrid3.Rows.Clear()
                For Each f As String In My.Computer.FileSystem.GetFiles(lbIndirizzo.Text, SearchTopLevelOnly, "*.pwe", "*.xpwe")
                    FGrid3.Rows.Add(Path.GetFileName(f))
                Next
                Exit Sub
            Else
                Dim s As String = lbProgetto.Text
                If s <> "" Then
                    s = Path.GetDirectoryName(s)
                End If
                If lbIndirizzo.Text.ToLower = s Then
                    Exit Sub
                End If
            End If
        End If
        btnCompRif.Visible = False
        CartellaCorrente = lbIndirizzo.Text
        ' "_cwd24" does not end with "_cwd", so only old-format folders are sent to
        ' CartellaVecchioCompWord.
        If CartellaCorrente.ToLower.EndsWith("_cwd") Then
            CartellaVecchioCompWord()
            Exit Sub
        End If
        Panel5.Visible = False
        FGrid1.Rows.Clear()
        FGrid2.Rows.Clear()
        ' Starts from the defaults for a foreign folder, then switches the editor off unless the
        ' folder ends with "_cwd24".
        lbRibasso.Text = "Cartella No CompWord"
        FEdit.Tag = ""
        FEdit.Enabled = True
        FEdit.Visible = True
        If Not CartellaCorrente.ToLower.EndsWith("_cwd24") Then
            FEdit.Tag = "no"
            FEdit.Enabled = False
            FEdit.Visible = False
        Else
            btnCompRif.Visible = True
            DatiGeneraliLegge()
            FormAvvio.CartellaNuovoCompWord()
            Panel5.Visible = False
            FEdit.Tag = ""
            FEdit.Enabled = True
            FEdit.Visible = True
            ' FGrid1 is a row-by-row copy of six columns of FormAvvio.FGrid1. EliminaComputo and
            ' controllaUltimoSAL remove rows at the same index from both grids, which keeps them
            ' aligned.
            Dim Griglia As DataGridView = FormAvvio.FGrid1
            Dim Riga As Short = 0
            If Griglia.RowCount = 0 Then
                GoTo no_dgl
            End If

            ' Building the tender text: with dGara "+¶5" and a nonzero prcRibasso, the result is
            ' "Criterio di Gara: Aumento Contrattuale = 5%". A zero prcRibasso gives "Ribasso
            ' Contrattuale = 0", and offertaPrezzi gives "Offerta Prezzi Unitari".
            Dim Ribasso As String = "Ribasso Contrattuale = "
            If offertaPrezzi Then
                Ribasso = "Offerta Prezzi Unitari"
            ElseIf prcRibasso = 0 Then
                Ribasso += "0"
            End If
            If prcRibasso <> 0 Then
                Ribasso += dGara.Split("¶")(1) & "%"
                If dGara.Split("¶")(0) = "+" Then
                    Ribasso = Ribasso.Replace("Ribasso", "Aumento")
                End If
            End If
            lbRibasso.Text = "Criterio di Gara: " & Ribasso
            Dim s As String = ""
            ' The row whose name ends Cliente, compared case-insensitively, becomes current;
            ' otherwise row 0 does. Column 0 is trimmed, because other code tests it against "",
            ' "C" and "X".
            For R As Short = 0 To Griglia.Rows.Count - 1
                FGrid1.Rows.Add(Griglia.Item(0, R).Value, Griglia.Item(1, R).Value, Griglia.Item(2, R).Value, Griglia.Item(3, R).Value, Griglia.Item(4, R).Value, Griglia.Item(5, R).Value)
                If Cliente.ToLower.EndsWith(FGrid1.Item(1, R).Value.ToString.ToLower) Then
                    Riga = R
                End If
                s = FGrid1.Item(0, R).Value
                FGrid1.Item(0, R).Value = s.Trim
            Next
            If ProgUfficiale = "" Then
                lbRibasso.Text = "Questa Cartella di lavoro non contiene il Progetto Ufficiale. L'utilizzo dei computi potrebbe generare Errori o Valori non Controllati."
            End If
            FGrid1.CurrentCell = FGrid1.Item(1, Riga)
            If RadioButton1.Visible Then
                PopolaGriglia2(FGrid2, Nothing, "")
            End If
        End If

' The editor is shown only for an editable folder that has rows, and never beside the comparison
' panel.
no_dgl:
        If FEdit.Tag <> "no" Then
            FEdit.Visible = FGrid1.RowCount > 0 And pnlConfronto.Visible = False
            btnCompRif.Visible = FGrid1.Rows.Count > 0
        End If

    End Sub

    ''' <summary>
    ''' The new folder path is lbCartella + "\" + name + "_cwd24". For example, "D:\Lav" and
    ''' "Scuola" give "D:\Lav\Scuola_cwd24". Validation messages are collected in A and shown at
    ''' no_creazione. On success, setting lbIndirizzo reloads the grid and Me.Close returns through
    ''' FormClosing.
    ''' </summary>
    Private Sub btnCrea_Click(sender As Object, e As EventArgs) Handles btnCrea.Click
        Dim A As String = lbCartella.Text
        If A = "" Then
            A = "Occorre definire il percorso per la Nuova Cartella di Lavoro."
        ElseIf txtLavoro.Text = "" Then
            A = "Occorre assegnare il Nome alla Nuova Cartella di Lavoro."
        Else
            A &= "\" & txtLavoro.Text & "_cwd24"
            If IO.Directory.Exists(A) Then
                A = "Un Lavoro con questo nome già esiste"
            Else
                ' With the copy option set, the whole source folder is copied into the new folder.
                If chCopia.Checked Then
                    If lbCopiaCartella.Text = "" Then
                        A = "Occorre assegnare la Cartella di Lavoro di cui si vuole copiare il contenuto."
                        GoTo no_creazione
                    End If
                    My.Computer.FileSystem.CopyDirectory(lbCopiaCartella.Text, A)
                    CartellaCorrente = A
                Else
                    ' A new empty work gets Progetto01 as its official project: a "_Prg" header
                    ' dated today, the general-data globals reset and saved, a three-line computo
                    ' file, an empty "_Art" and an empty "ArticoliLavoro".
                    IO.Directory.CreateDirectory(A)
                    CartellaCorrente = A
                    A &= "\Progetto01"

                    Dim Txt As String = "2¶¶3" & vbCr & vbLf &
                               DateTime.Parse(Now).ToString("dd/MM/yyyy") & vbCr & vbLf &
                               vbCr & vbLf & "¶¶¶¶" & vbCr & vbLf & "¶¶¥¥4¶¥¥4" & vbCr & vbLf & "0.00¶0.00"
                    Txt &= vbCr & vbLf & vbCr & vbLf & vbCr & vbLf &
                            "True,False,2,2,False,False,False,True,True"
                    LeggeScriveFile(A & "_Prg", Txt, "W", True, Nothing)
                    ProgUfficiale = "Progetto01"
                    dProgetto = "¶¶¶¶¶¶¶¶¶"
                    dProfessionisti(0) = ""
                    dProfessionisti(1) = ""
                    dIncrementi = "¥¶¥¶¥"
                    dGara = "¶"
                    dVerbali = "¥¥¥¥¶¶¥¥¥¥¥"
                    dCertificato = "¥^¥"
                    RigoSopra = ""
                    RigoGiù = ""
                    RuProcedimento = ""
                    ManoDoperaSi = 0
                    DatiGeneraliSalva()

                    Dim f As Short = FreeFile()
                    FileOpen(f, A, OpenMode.Output)
                    PrintLine(f, ChrW(160) & "/" & ChrW(160) & "/þ010101" & vbTab & "" & ChrW(15))
                    PrintLine(f, vbTab & "" & ChrW(15))
                    PrintLine(f, ChrW(17))
                    FileClose(f)

                    Dim fils As FileStream = File.Create(A & "_Art")
                    fils.Close()
                    fils = File.Create(CartellaCorrente & "\ArticoliLavoro")
                    fils.Close()
                End If
                lbIndirizzo.Text = CartellaCorrente
                frmCartelle.VisualizzaLista(CartellaCorrente, "") = Nothing
                Me.Close()
                Exit Sub
            End If
        End If
no_creazione:
        MsgBox(A)
    End Sub

    ''' <summary>
    ''' Shared drop handler for both labels. Outside import mode it puts the full path of FGrid1's
    ''' current row into the label and rejects names containing "*". It uses the current cell, which
    ''' the MouseDown handlers set before the drag, not the dragged data.
    ''' </summary>
    Private Sub lbProgetto_DragDrop(sender As Object, e As DragEventArgs) Handles lbProgetto.DragDrop, lbVariante.DragDrop
        Dim F As DataGridView = FGrid1
        Dim R As Short = 1
        Dim s As String = ""
        If Comp = "importa" Then
            If sender Is lbProgetto Then
                F = FGrid2
            Else
                F = FGrid3
            End If
            s = (lbIndirizzo.Text & "\") + (F.Item(0, F.CurrentCell.RowIndex).Value)
        Else
            s = (lbIndirizzo.Text & "\") + (F.Item(1, F.CurrentCell.RowIndex).Value)
            If s.Contains("*") Then
                MsgBox("File non conforme allo schema CompWord")
                Exit Sub
            Else
                sender.text = s
                Exit Sub
            End If
        End If

        ' In import mode a drop counts only on the label that matches the checked radio button.
        If sender Is lbVariante And RadioButton1.Checked Then
            Exit Sub
        End If
        If sender Is lbProgetto And RadioButton2.Checked Then
            Exit Sub
        End If
        ' A name without "(" is treated as an existing file, so the user must confirm overwriting
        ' it.
        If sender Is lbProgetto And Not s.Contains("(") Then
            'Stiamo sovrascrivendo un File
            If MsgBox("Vuoi davvero sovrascrivere il File Selezionato?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        ' Text after "(" and any "*" are dropped. A file taken from FGrid3 also has its XPWE
        ' general data read by frmImporta.
        s = s.Split("(")(0).Trim
        s = s.Replace("*", "")

        If F Is FGrid3 Then frmImporta.LeggeGeneralitàXPWE(s)

        If s <> "" Then
            sender.Text = s
        End If
    End Sub

    ''' <summary>
    ''' Every drag is accepted as a copy. Which label takes drops is decided by AllowDrop, which
    ''' RadioButton1_CheckedChanged toggles.
    ''' </summary>
    Private Sub lbVariante_DragEnter(sender As Object, e As DragEventArgs) Handles lbVariante.DragEnter, lbProgetto.DragEnter
        e.Effect = DragDropEffects.Copy
    End Sub

    Private Sub chCopia_CheckedChanged(sender As Object, e As EventArgs) Handles chCopia.CheckedChanged
        GroupBox1.Visible = chCopia.Checked
    End Sub

    Private Sub btnRaffronto_Click(sender As Object, e As EventArgs) Handles btnRaffronto.Click
        Dim Descr1 As String = txtProgetto.Text
        Dim Descr2 As String = txtVariante.Text

        Dim P1 As String = lbProgetto.Text
        Dim P2 As String = lbVariante.Text
        'Controllo di avere effettivamente Progetto e Variante
        If P1 = "" Or P2 = "" Then
            MsgBox("Input incompleto. Occorre Selezionare DUE COMPUTI per potere effettuare il confronto.")
        ElseIf (Path.GetDirectoryName(P1)) <> Path.GetDirectoryName(P2) Then
            MsgBox("Il Confronto non può essere eseguito perchè sono stati selezionati Computi appartenenti a Lavori diversi.")
        Else
            FormAvvio.CaricaListe(lbIndirizzo.Text, "")
            RaffrontoInCorso = True
            ' The comparison reads the two computi through Cliente and with RaffrontoInCorso (no
            ' recalculation): afterwards the computo open before is current again, and computi
            ' opened later are recalculated.
            Dim ClienteOriginale As String = Cliente
            frmRaffronto.ShowDialog()
            RaffrontoInCorso = False
            Cliente = ClienteOriginale
        End If
    End Sub
    ''' <summary>
    ''' Opens the computo at full path A, and does nothing while the current folder is old-format.
    ''' If the grid lists the same name with "*" appended, it refuses, because that SAL's numbering
    ''' is out of order. If the browser is hidden, it also switches to the existing-works view.
    ''' </summary>
    Public Sub AvviaApertura(ByVal A As String)
        If CartellaCorrente.ToLower.EndsWith("_cwd") Then
            Exit Sub
        End If
        Dim i As Short = 0
        Dim s As String = ""
        s = Path.GetDirectoryName(A)
        If s <> lbIndirizzo.Text Then
            frmCartelle.VisualizzaLista(s, "") = Nothing
        End If
        s = Path.GetFileName(A)
        If s.StartsWith("S") Then
            Dim K As Short = FGrid1.Rows.Count - 1
            For i = K To 0 Step -1
                If FGrid1.Item(1, i).Value = s & "*" Then
                    MsgBox("La numerazione del " & s & " che si vuole aprire non è corretta")
                    If Not Me.Panel2.Visible Then
                        Dim ss As New Label
                        ss.Text = "lavoriesistenti"
                        ClicMenu(ss, Nothing)
                    End If
                    Exit Sub
                End If
            Next
        End If
        If Not File.Exists(A) Then
            MsgBox("Il computo selezionato è stato eliminato.")
            GoTo fine_apertura
        End If
        ' A Cliente starting with "*" makes the file open in a new instance of the program.
        ' Processo grows by one slot: from Nothing it takes index 0, from length 2 it takes index
        ' 2.
        If Cliente <> "" And Cliente.StartsWith("*") Then
            i = 0
            If Processo IsNot Nothing Then
                i = Processo.Length
            End If
            ReDim Preserve Processo(i)
            Processo(i) = Process.Start(Application.ExecutablePath, A)
            Me.Close()
            Exit Sub
        End If
        If Cliente <> "" Then
            ' A leading "**" marks a computo that must be saved before switching. If the save is
            ' cancelled, the prefix is restored and the current computo stays open.
            Dim SAL As Boolean = Cliente.StartsWith("**")
            If SAL Then
                Cliente = Cliente.Substring(2)
                frmFoglioLavoro.SalvaComputo(0, "?")
                SAL = msgResult <> "Annulla"
                If Not SAL Then
                    Cliente = "**" & Cliente
                    'Se rispondo che annullo il Salvataggio del Computo
                    'non devo uscire ma continuare a lavorare in questo computo
                    Exit Sub
                End If
            End If
            Me.Close()
            Cliente = A
            frmFoglioLavoro.ApriRecente(Cliente, 0)
        Else
            ' With no computo open, the name is capitalized ("sal_03" becomes "Sal_03") and stored
            ' with its folder in Cliente. The form is disposed before the worksheet is shown
            ' modally.
            CartellaCorrente = Path.GetDirectoryName(A)
            A = Path.GetFileName(A)
            A = A.Substring(0, 1).ToUpper & A.Substring(1).ToLower
            Cliente = CartellaCorrente & "\" & A
            If Not SoloLettura Then
                SaveRecentFiles()
            End If
            If ProgUfficiale = "" Then
                MsgBox("Attenzione. La Cartella di Lavoro cui appartiene il Computo che si vuole aprire non contiene il Progetto Ufficiale." & Chr(13) & Chr(10) & "Si avverte che l'utilizzo di questo e di altri computi in essa contenuti potrebbe generare Errori non Controllati o Valori non Corretti.")
            End If
            Me.Dispose()
            frmFoglioLavoro.ShowDialog()
        End If
        Exit Sub
fine_apertura:
    End Sub

    ''' <summary>
    ''' Starts a drag from FGrid1 only while the comparison panel is shown, and never in import
    ''' mode. The cell moves to the name column: column 1 when VisualizzaColonne(2) has hidden the
    ''' others, column 2 otherwise. Clicks on headers or empty space return -1 and are ignored.
    ''' </summary>
    Private Sub FGrid1_MouseDown(sender As Object, e As MouseEventArgs) Handles FGrid1.MouseDown
        'Procedura Drag
        If Comp = "importa" Then Exit Sub
        If FGrid1.CurrentCell Is Nothing Then
            Exit Sub
        End If
        Dim c As Short = 2
        If pnlConfronto.Visible Then
            c = 1
        End If
        Dim X As Object = FGrid1.CurrentCell.ColumnIndex
        Dim Y As Object = FGrid1.CurrentCell.RowIndex
        If Not e Is Nothing Then
            X = FGrid1.HitTest(e.X, e.Y).ColumnIndex
            Y = FGrid1.HitTest(e.X, e.Y).RowIndex
        End If
        If Y = -1 Or X = -1 Then
            Exit Sub
        End If
        FGrid1.CurrentCell = FGrid1.Item(c, Y)
        If pnlConfronto.Visible Then
            SpostaCursore(0, 1)
            FGrid1.DoDragDrop(FGrid1.CurrentCell, DragDropEffects.All)
        End If
    End Sub
    ''' <summary>
    ''' Same drag start for the import grids, always from column 0.
    ''' </summary>
    Private Sub FGrid2_MouseDown(sender As Object, e As MouseEventArgs) Handles FGrid2.MouseDown, FGrid3.MouseDown
        'Procedura Drag per Importa Pwe
        Dim F As DataGridView = sender
        If F.CurrentCell Is Nothing Then
            Exit Sub
        End If
        Dim X As Object = F.CurrentCell.ColumnIndex
        Dim Y As Object = F.CurrentCell.RowIndex
        If Not e Is Nothing Then
            X = F.HitTest(e.X, e.Y).ColumnIndex
            Y = F.HitTest(e.X, e.Y).RowIndex
        End If
        If Y = -1 Or X = -1 Then
            Exit Sub
        End If
        F.CurrentCell = F.Item(0, Y)
        SpostaCursore(0, 1)
        F.DoDragDrop(F.CurrentCell, DragDropEffects.All)
    End Sub
    ''' <summary>
    ''' Opens the double-clicked computo through MenuRecenti_Click with its full path. It is blocked
    ''' while a copy source is being chosen, in read-only mode and outside "_cwd24" folders. A real
    ''' double-click counts only on column 1.
    ''' </summary>
    Private Sub FGrid1_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles FGrid1.CellMouseDoubleClick
        If NuovoComputo <> "" Then Exit Sub
        If FGrid1.CurrentCell Is Nothing Then Exit Sub
        If FGrid1.Rows.Count = 0 Then Exit Sub
        If SoloLettura Then
            MsgBox("Non è consentito aprire documenti da questa videata perchè il Computo corrente è in SOLA LETTURA.")
            Exit Sub
        ElseIf Not CartellaCorrente.ToLower.EndsWith("_cwd24") Then
            MsgBox("Operazione non consentita per le Cartelle No CompWord24 o non conformi allo schema CompWord.")
            Exit Sub
        End If
        If Not e Is Nothing Then
            If e.ColumnIndex <> 1 Then Exit Sub
        End If
        MenuRecenti_Click((CartellaCorrente & "\") + FGrid1.Item(1, FGrid1.CurrentCell.RowIndex).Value, Nothing)
    End Sub
    ''' <summary>
    ''' FEdit calls this each time it moves. The editor is hidden when the grid is empty or editing
    ''' is disabled, and negative columns are ignored. SAL rows and starred rows get a different
    ''' cell definition from other rows before the current cell is moved to (C, R).
    ''' </summary>
    Private Sub GestioneCelle(ByVal C As Short, ByVal R As Short)
        If FGrid1.Rows.Count = 0 Or FEdit.Tag = "no" Then
            FEdit.Visible = False
            Exit Sub
        End If

        Dim S As String = "1;0;¨50¨1¨1¨¨;0"
        Dim CC As Short = FGrid1.CurrentCell.ColumnIndex
        Dim CR As Short = FGrid1.CurrentCell.RowIndex
        If C < 0 Then Exit Sub
        Dim tmp As String = FGrid1.Item(1, R).Value
        If tmp.ToUpper.StartsWith("S") Or tmp.Contains("*") Then
            S = "1;0;¨¨¨¨¨;0;1"
        End If
        FEdit.CelleDaSaltare({2, 2, 2}) = ""
        FEdit.DefDatiCella(False) = S
        FGrid1.CurrentCell = FGrid1.Item(C, R)
    End Sub
    Private Sub btnCartella_Click(sender As Object, e As EventArgs) Handles btnCartella.Click, btnCopia.Click
        ' A copy source must be a folder whose computi were listed, so an empty grid refuses it.
        If sender Is btnCopia And FGrid1.Rows.Count = 0 Then
            MsgBox("La Cartella selezionata non è un Lavoro CompWord.")
            Exit Sub
        End If
        Dim nome As String = lbIndirizzo.Text
        If sender Is btnCartella Then
            lbCartella.Text = nome
        Else
            lbCopiaCartella.Text = nome
        End If
    End Sub
    ''' <summary>
    ''' Clicking a label that has text browses to lbCartella's folder, with the image-list filter
    ''' string passed to frmCartelle.
    ''' </summary>
    Private Sub lbCartella_Click(sender As Object, e As EventArgs) Handles lbCartella.Click, lbCopiaCartella.Click
        If sender.text <> "" Then
            CartellaCorrente = lbCartella.Text
            frmCartelle.VisualizzaLista(CartellaCorrente, "Lista Immagini (*.bmp, *.jpg, *.png)") = Nothing
        End If
    End Sub
    ''' <summary>
    ''' I = 2 hides every column after 1, narrows FGrid1 and FGrid2 to 150, and fills the rest of
    ''' Panel4 with pnlConfronto. With Panel4 900 wide and the grid at 0, the panel starts at 150
    ''' and is 750 wide. I = 3 shows every column again. Any value other than 2 restores the grid
    ''' width and a fixed 75-pixel name column.
    ''' </summary>
    Public Sub VisualizzaColonne(ByVal I As Short)
        Dim R As Short = FGrid1.ColumnCount - 1
        For C As Short = 0 To R
            If I = 2 And C > 1 Then
                FGrid1.Columns(C).Visible = False
            End If
            If I = 3 Then 'Visualizza tutte le Colonne
                FGrid1.Columns(C).Visible = True
            End If
        Next
        If I = 2 Then
            FGrid1.Width = 150
            FGrid2.Width = FGrid1.Width
            FGrid1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            If Comp = "importa" Then
                pnlConfronto.Left = FGrid2.Left + FGrid2.Width
            Else
                pnlConfronto.Left = FGrid1.Left + FGrid1.Width
            End If
            pnlConfronto.Top = FGrid1.Top
            pnlConfronto.Height = FGrid1.Height
            pnlConfronto.Width = Panel4.Width - pnlConfronto.Left
            pnlConfronto.Visible = True
            pnlConfronto.BringToFront()
            FGrid1.BringToFront()
        Else
            FGrid1.Width = lbRibasso.Width
            FGrid1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            FGrid1.Columns(1).Width = 75
        End If

    End Sub
    ''' <summary>
    ''' Sets the window title from the demo state and writes the demo notice into lbAutorizzazione.
    ''' Only the licensed version takes the height from FrmSize(1).
    ''' </summary>
    Private Sub CompletaApertura()
        Dim S1 As String = " Programma di Contabilità dei Lavori ""CompWord24"""
        Dim S2 As String = "Programma munito di regolare Concessione d'Uso"

        If VersioneDemo Then
            S2 = "COPIA NON AUTORIZZATA !!!"
            If CodiceFile = "RIGO RISERVATO" Then
                S2 = "Versione dimostrativa. Clic su ""Installa Codice"" per l'attivazione."
            End If
        Else
            Me.Height = FrmSize(1)
        End If
        Me.Text = S1 & " - " & S2
        S1 = "VERSIONE DIMOSTRATIVA del Programma. " &
             "Il Programma consente comunque" &
             " di elaborare Computi Metrici, senza limiti nella scrittura"

        S2 = ", ma solo una porzione di essi (fino a un massimo di 60 righi contenenti dati numerici, " &
             "oltre ai righi di commento) potrà essere Salvata o Stampata."
        lbAutorizzazione.Text = S1 & S2
    End Sub

    ''' <summary>
    ''' DoEvents first processes pending messages, then size, position and the main panels are
    ''' reset. The menu is rebuilt only with no computo open, because Load installs menu 6
    ''' otherwise. frmCartelle is placed before Panel4, since Panel4 is aligned to its right edge.
    ''' </summary>
    Public Sub RipristinaFormDiApertura()
        Application.DoEvents()
        Me.Size = New Point(FrmSize(0), FrmSize(1))
        Me.CenterToScreen()
        Panel4.Visible = False
        Panel1.Visible = True
        Panel2.Visible = False
        frmGestioneArticoli.Dispose()
        FGrid1.Height = Panel4.Height - FGrid1.Top - 2
        If Cliente = "" Then
            CambiaMenu(0, Nothing)
        End If
        Me.WindowState = FormWindowState.Normal
        Me.MaximizeBox = False
        Panel4.Visible = True
        If FGrid1.RowCount > 0 Then
            FGrid1.CurrentCell = Nothing
        End If
        CreaOggetto(frmCartelle, Panel2, 0, lbIndirizzo.Top + lbIndirizzo.Height, frmCartelle.GrigliaDir.Width + 5, 0, 0, "R", 1, 0)
        frmCartelle.Height = Panel2.Height - frmCartelle.Top - 2
        Panel4.Location = New Point(frmCartelle.Left + frmCartelle.Width - 1, frmCartelle.Top)
        Panel4.Size = New Point(Panel2.Width - Panel4.Left - 2, Panel2.Height - Panel4.Top - 2)
        pnlCreaNuovo.Width = FGrid1.Width
        pnlCreaNuovo.Location = New Point(0, Panel4.Height - pnlCreaNuovo.Height)
        Panel6.Location = pnlCreaNuovo.Location
        Panel6.Size = pnlCreaNuovo.Size
    End Sub
    ''' <summary>
    ''' Creates the computo named in NuovoComputo, empty or copied from daCopiare. The last two
    ''' characters give N only for SALs: "Sal_03" gives 3, other names give 0. The header starts
    ''' from the official project, from the result of UltimaVariante for non-projects, or from
    ''' Sal_(N-1) when N &gt; 1.
    ''' </summary>
    Private Sub CreaNuovoComputo(ByVal daCopiare As String)
        Dim Nome As String = Path.GetFileName(NuovoComputo)
        Dim N As Short = Val(Nome.Substring(Nome.Length - 2))

        'Creiamo il Computo Progetto in base all'Ultima Ufficiale
        'nota Tassativamente Ufficiale, annullando ogni impostazione di Variante
        'il segno ^ contenuto all'interno della variabile NuovoComputo
        'vale a segnalare che stiamo creando o una Variante o un SAL
        'indicando anche il N. del computo da creare. 
        'In definitiva, quel segno è un RIGO PIENO.
        If Not Nome.StartsWith("S") Then N = 0
        Dim ComputoTemp As String = ProgUfficiale
        If Not Nome.StartsWith("P") Then
            ' A seconda delle funzioni attivate 
            ' si parte dal piè elevato ComputoTemp
            FormAvvio.UltimaVariante(ComputoTemp, NuovoComputo)
        End If
        Dim riga() As String = {}
        Dim ComputoNuovo As String = CartellaCorrente & "\" & ComputoTemp
        If N > 1 Then
            ComputoNuovo = CartellaCorrente & "\Sal_" & (N - 1).ToString("00")
        End If
        riga = LeggeScriveFile(ComputoNuovo & "_Prg", "", "R", False, System.Text.Encoding.UTF8)
        ReDim Preserve riga(8)
        riga(7) = ""
        PrimiRighi = riga.Clone
        Dim ar As String() = riga(4).Split("¶")
        Dim dp As String() = riga(4).Split("¶")(2).Split("¥")
        Dim di As String() = riga(4).Split("¶")(3).Split("¥")

        'Poichè occorre apparire come Ufficiale
        'Sostituisco la data con quella odierna
        PrimiRighi(1) = DateTime.Parse(Now).ToString("dd/MM/yyyy")
        'Le figure Professionali invece le conservo tutte.
        PrimiRighi(5) = ""
        'Annullo tutti gli eventuali Verbali di Sospensione già iscritti 
        PrimiRighi(7) = ""
        If N > 0 Then
            'Non inserisco figure professionali nel riga 2
            PrimiRighi(1) &= "¶¶¶"
            PrimiRighi(2) = "Per Materiali giacenti in cantiere" & "¥" & "¶¥" & "¶¥"
            PrimiRighi(3) = "¶¶False,True,False,False,True,False,False,False,False"
            Dim c As String() = riga(3).Split("¶")(2).Split(",")
            If N > 1 Then
                'Dalle varianti eredito gli incrementi
                PrimiRighi(3) = "¶¶" & c(0) & "," & c(1) & "," & c(2) & "," & c(3) & "," & c(4) & "," & c(5) & ",False,False,False"
            End If
            PrimiRighi(4) = "¶¶¥¥" & ar(2).Split("¥")(2) & "¶¥¥" & ar(3).Split("¥")(2)
            If N = 1 Then
                PrimiRighi(6) = ProgUfficiale
            End If
            If daCopiare <> "" Then
                CopiaSAL(daCopiare, -1, N)
            End If
        Else
            PrimiRighi(5) = "0.00¶0.00"
            If daCopiare <> "" Then
                If IO.Path.GetFileName(daCopiare).StartsWith("S") Then
                    CopiaSAL(daCopiare, -1, N)
                Else
                    CopiaEliminaComputo(daCopiare, -1)
                End If
            End If
        End If
        ' The header is written before the body. A copy already holds its body, while an empty
        ' computo gets a two-line file.
        SalvaPrimiRighi("", NuovoComputo)
        If daCopiare = "" Then
            Dim f As Short = FreeFile()
            FileOpen(f, NuovoComputo, OpenMode.Output)
            PrintLine(f, ChrW(160) & "/" & ChrW(160) & "/þ010101" & vbTab & "" & ChrW(15))
            PrintLine(f, vbTab & "" & ChrW(15))
            FileClose(f)
        End If
        ' With Cliente cleared, the reload selects the new computo by name instead of the open
        ' one, and the editor is placed on it.
        Cliente = ""
        lbIndirizzo_TextChanged(Nothing, Nothing)
        ComputoTemp = IO.Path.GetFileName(NuovoComputo)
        For N = 0 To FGrid1.Rows.Count - 1
            If FGrid1.Item(1, N).Value = ComputoTemp Then
                FGrid1.CurrentCell = FGrid1.Item(2, N)
                FEdit.CellaGrigliaAttiva(2, N)
                Exit For
            End If
        Next
        NuovoComputo = ""
    End Sub

    Private Sub EliminaComputo()
        If FGrid1.Rows.Count = 0 Then
            Exit Sub
        End If
        If Not CartellaCorrente.ToLower.EndsWith("_cwd24") Then
            MsgBox("Operazione non consentita per le Cartelle No CompWord24 o non conformi allo schema CompWord.")
            Exit Sub
        End If
        Dim R As Short = FGrid1.CurrentCell.RowIndex
        Dim V As String = FGrid1.Item(1, R).Value
        Dim N As Short
        If FGrid1.Item(1, R).Value.ToString.Contains("*") Then
        Else
            If V.StartsWith("P") Then
                If FGrid1.Item(0, R).Value = "X" Then
                    MsgBox("Impossibile eliminare iL Computo selezionato perchè assegnato come Progetto Ufficiale")
                    Exit Sub
                End If
            ElseIf V.StartsWith("V") Then
                Dim K As Short = FGrid1.Rows.Count - 1
                For N = K To 0 Step -1
                    Dim s As String = FGrid1.Item(1, N).Value
                    If s.Contains("*") Then Continue For
                    If s.StartsWith("S") Then
                        'Uscire dalla procedura se trova un SAL valido perchè inserito adesso ed ancora non oggetto
                        'di acquisizione e salvataggio.
                        Dim cNomeSAL As String = CartellaCorrente & "\" & s
                        Dim cFileSAL As String = Path.GetDirectoryName(cNomeSAL) & "\" & s & "_Prg"
                        Dim rSAL As String()
                        Dim SALTemp As String = ""
                        rSAL = LeggeScriveFile(cFileSAL, SALTemp, "R", False, System.Text.Encoding.UTF8)
                        If V = rSAL(6) Then
                            MsgBox("Impossibile eliminare la Variante selezionata perchè è il Computo di Riferimento per il " & s.Replace("_", " n. "))
                            Exit Sub
                        End If
                    Else : Exit For
                    End If
                Next
            ElseIf V.StartsWith("S") Then
                If R <> FGrid1.Rows.Count - 1 Then
                    If Not FGrid1.Item(1, R + 1).Value.ToString.Contains("*") Then
                        MsgBox("Un Sal può essere eliminato solo se ULTIMO.")
                        Exit Sub
                    End If
                End If
            End If
        End If
        ' R is passed ByRef and comes back -1 when the user declines. Otherwise the row is removed
        ' from both grids at the same index and the editor is clamped onto a remaining row.
        CopiaEliminaComputo(CartellaCorrente & "\" & V, R, False)
        If R = -1 Then Exit Sub
        FGrid1.Rows.RemoveAt(R)
        FormAvvio.FGrid1.Rows.RemoveAt(R)
        If R > FGrid1.Rows.Count - 1 Then
            R = FGrid1.Rows.Count - 1
        End If
        N = 1
        FEdit.CellaGrigliaAttiva(N, R)
    End Sub
    ''' <summary>
    ''' Copies the computo at A to NuovoComputo, or sends it to the Recycle Bin with the system
    ''' dialogs. Each existing "_" companion file is handled the same way. On copy, "_Prg" is
    ''' skipped, because CreaNuovoComputo writes its own header. Declining the confirmation sets R
    ''' to -1.
    ''' </summary>
    Private Sub CopiaEliminaComputo(ByVal A As String, ByRef R As Short, Optional ByVal Copia As Boolean = True, Optional ByVal Msg As Boolean = True)
        Dim V As String = A.Replace("*", "")
        If Copia Then
            FileCopy(V, NuovoComputo)
        Else
            If Msg Then
                If MsgBox("Spostare il computo selezionato, e tutti i file ad esso associati, nel Cestino?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    R = -1
                    Exit Sub
                End If
            End If
            FileIO.FileSystem.DeleteFile(V, FileIO.UIOption.AllDialogs, FileIO.RecycleOption.SendToRecycleBin)
        End If
        Dim FE() As String = {"Art", "Prg", "Gpp", "Ctg", "Crn", "Qdr", "Pcl", "CdO", "Cap1", "Cap1", "Vsi", "Sic"}
        Dim i As Short
        For i = 0 To FE.Length - 1
            A = V & "_" & FE(i)
            If Copia And i = 1 Then Continue For
            If Not IO.File.Exists(A) Then Continue For
            If Copia Then
                FileCopy(A, NuovoComputo & "_" & FE(i))
            Else
                FileIO.FileSystem.DeleteFile(A, FileIO.UIOption.AllDialogs, FileIO.RecycleOption.SendToRecycleBin)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Converts an old folder by copying it to the same path plus "24" ("X_cwd" becomes "X_cwd24").
    ''' An existing target is deleted recursively after confirmation. A "0_In1" price list in the
    ''' copy is loaded as internal prices and then removed, and the computi are converted before the
    ''' SAL check.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnConverti.Click
        'Copio la cartella originale come Nuova Cartella_Cwd24
        Dim Nome As String = CartellaCorrente & "24"
        Dim Introv As Boolean
        If IO.Directory.Exists(Nome) Then
            Introv = MsgBox("La cartella " & Nome & " già esiste." & vbCr & vbLf &
            "La vuoi sovrascrivere?", MsgBoxStyle.YesNo) = MsgBoxResult.No
            If Introv Then Exit Sub
            IO.Directory.Delete(Nome, True)
        End If
        My.Computer.FileSystem.CopyDirectory(CartellaCorrente, Nome)
        'La Nuova Cartella viene già Selezionata
        PzE = Nome & "\0_In1"
        If IO.File.Exists(PzE) Then
            'Esiste un Elenco Prezzi allegato
            Indice = "Prezzi Interni"
            ApreCapitolo(PzE, Nothing, Nothing)
            File.Delete(PzE)
        End If
        Cursor = Cursors.WaitCursor

        CartellaCorrente = Nome
        ConvertiComputi()
        frmCartelle.VisualizzaLista(CartellaCorrente, "") = Nothing
        PzE = ""
        Indice = ""
        Cursor = Cursors.Default
        controllaUltimoSAL()
        MsgBox("La Nuova Cartella, già selezionata, è stata correttamente convertita secondo i Nuovi Schemi.")
    End Sub
    ''' <summary>
    ''' Copies source computo A as SAL number S, renumbering articles after the last one of
    ''' Sal_(S-1). Article lines are copied up to the first empty line or a "CorpiDopera¶" line,
    ''' with their first tab field replaced by the running number. The offset is Nart minus the
    ''' first old number plus 1: with Nart 40 and first number 1, article 1 becomes 41.
    ''' </summary>
    Private Sub CopiaSAL(ByVal A As String, ByVal R As Short, ByVal S As Short)
        Dim B As String = CartellaCorrente & "\Sal_" & (S - 1).ToString("00")
        Dim riga() As String = {}
        Dim Nart As Short = 0
        Dim NartSAL As Short = 0
        Dim NartAggiunta As Short = 0

        If S > 1 Then
            riga = LeggeScriveFile(B & "_Art", "", "R", True, Nothing)
            Nart = Val(riga(riga.Length - 1))
            NartSAL = Nart
            riga = LeggeScriveFile(B & "_Prg", "", "R", False, System.Text.Encoding.UTF8)
            Dim n As Double = Val(riga(4).Split("¶")(0))
        End If

        Dim AccNum As Short
        Dim CP As Short
        riga = LeggeScriveFile(A & "_Art", "", "R", False, Nothing)
        AccNum = FreeFile()
        FileOpen(AccNum, NuovoComputo & "_Art", OpenMode.Output)
        For CP = 0 To riga.Length - 1
            If riga(CP) = "" Then Exit For
            If riga(CP).Split(Chr(9))(1).StartsWith("CorpiDopera¶") Then
                'Evidentemente si tratta di un Verbale. Quindi fine
                Exit For
            End If
            B = riga(CP)
            riga(CP) = B.Substring(B.IndexOf(Chr(9)))
            B = B.Split(Chr(9))(0)
            If CP = 0 Then
                NartAggiunta = Nart - Val(B) + 1
            End If
            NartSAL += 1
            riga(CP) = NartSAL.ToString & riga(CP)
            PrintLine(AccNum, riga(CP))
        Next
        FileClose(AccNum)
        riga = LeggeScriveFile(A, "", "R", False, Nothing)
        FileOpen(AccNum, NuovoComputo, OpenMode.Output)
        NartSAL = Nart
        ' Body lines are copied up to "LAVORI A CORPOþ". Rows of type C get the next sequential
        ' number padded to five characters in place of their first five. Rows of type Q have their
        ' "n" reference raised by the same offset through FunzioniRif.
        For CP = 0 To riga.Length - 1
            If riga(CP).StartsWith("LAVORI A CORPOþ") Then Exit For
            B = riga(CP).Split(Chr(9))(0)
            If RigoSpeciale(NoEditR.C, B) Then
                NartSAL += 1
                riga(CP) = NartSAL.ToString.PadRight(5, " ") & riga(CP).Substring(5)
            End If
            If RigoSpeciale(NoEditR.Q, B) Then
                Dim n As Short = Val(FunzioniRif(B, "n", "§")) + NartAggiunta
                FunzioniRif(B, "n", Strings.Format(n))
                riga(CP) = B & riga(CP).Substring(riga(CP).IndexOf(Chr(9)))
            End If
            PrintLine(AccNum, riga(CP))
        Next
        FileClose(AccNum)
    End Sub

    ''' <summary>
    ''' Resets the window to the FrmSize dimensions. Only Flag = True allows resizing and
    ''' maximizing.
    ''' </summary>
    Public Sub BloccaForm(Optional ByVal Flag As Boolean = False)
        Me.WindowState = FormWindowState.Normal
        Me.Size = New Point(FrmSize(0), FrmSize(1))
        Me.MaximizeBox = Flag
        If Flag Then
            Me.FormBorderStyle = FormBorderStyle.Sizable
        Else
            Me.FormBorderStyle = FormBorderStyle.FixedSingle
        End If

    End Sub
    ''' <summary>
    ''' Lays out the import view. frmImporta is hosted below the 205-pixel grids, and the radio
    ''' buttons move into pnlConfronto. FGrid3 spans the area of FGrid1 and FGrid2. Checking
    ''' RadioButton1 at the end makes lbProgetto the only drop target.
    ''' </summary>
    Private Sub PannelloPwe(ByVal I As Short)
        CreaOggetto(frmImporta, Me.Panel2, frmCartelle.Width, lbIndirizzo.Top + lbIndirizzo.Height, 0, 100, 0, "R", 1, 0)
        FGrid2.Location = FGrid1.Location
        FGrid2.Left = FGrid1.Width + 3
        FGrid3.Location = FGrid1.Location
        FGrid1.Height = 205
        FGrid2.Height = FGrid1.Height
        frmImporta.Panel1.BringToFront()
        frmImporta.Top = Panel4.Top + FGrid1.Top + FGrid2.Height + 3
        frmImporta.Height = Me.Panel2.Height - frmImporta.Top
        frmImporta.Width = Me.Panel2.Width - frmImporta.Left
        frmImporta.Panel1.Dock = DockStyle.Fill
        Label9.Top = 65
        Label9.Text = "Selezionare e Trascinare dalla Lista a sinistra, nella etichetta gialla."
        Fonte(0, 9, 1, 0, 0)
        Label9.Font = Fnt
        lbRibasso.BringToFront()
        pnlConfronto.Controls.Add(RadioButton1)
        RadioButton1.Visible = True
        RadioButton1.Location = New Point(10, 2)
        RadioButton1.BringToFront()
        pnlConfronto.Controls.Add(RadioButton2)
        RadioButton2.Visible = True
        RadioButton2.Location = New Point(10, 25)
        RadioButton2.BringToFront()
        FGrid3.Size = FGrid1.Size
        FGrid3.Width = FGrid2.Left + FGrid2.Width - FGrid3.Left
        FGrid3.BringToFront()
        Label10.Visible = False
        Label2.Visible = False
        Label8.Visible = False
        txtProgetto.Enabled = False
        txtProgetto.Text = "Nome da assegnare al computo importato"
        txtVariante.Enabled = False
        txtVariante.Text = "File ""Pwe"" o ""XPwe"" che si vuole importare"
        RadioButton1.Checked = True
    End Sub

    ''' <summary>
    ''' Bound to both radio buttons, so one switch raises it twice. RadioButton1 makes lbProgetto
    ''' the yellow drop target, and RadioButton2 makes lbVariante the target and relists the .pwe
    ''' and .xpwe files in FGrid3. The relist is skipped when the address is lbProgetto's folder.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged
        FGrid3.Visible = RadioButton2.Checked
        If RadioButton1.Checked Then
            lbProgetto.BackColor = Color.Yellow
            lbProgetto.AllowDrop = True
            lbVariante.BackColor = Color.White
            lbVariante.AllowDrop = False
        End If
        If RadioButton2.Checked Then
            lbVariante.BackColor = Color.Yellow
            lbVariante.AllowDrop = True
            lbProgetto.BackColor = Color.White
            lbProgetto.AllowDrop = False
        End If
        If RadioButton2.Checked Then
            Dim s As String = lbProgetto.Text
            If s <> "" Then
                s = Path.GetDirectoryName(s)
            End If
            Dim v As String = lbVariante.Text
            If v <> "" Then
                v = Path.GetDirectoryName(v)
            End If
            If lbIndirizzo.Text.ToLower = s Then
                Exit Sub
            End If
            FGrid3.Rows.Clear()
            For Each f As String In My.Computer.FileSystem.GetFiles(lbIndirizzo.Text, SearchTopLevelOnly, "*.pwe", "*.xpwe")
                FGrid3.Rows.Add(Path.GetFileName(f))
            Next
        Else
            frmCartelle.VisualizzaLista(CartellaCorrente, "") = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Shows a modal frmListe over Lst, with ";350;f" appended to the width string and F as the
    ''' caption. The chosen text comes back in F. A choice containing "-" is cut before the dash and
    ''' needs an overwrite confirmation.
    ''' </summary>
    Private Sub TriangoloGiu(ByVal Lst As List(Of String), ByVal W As String, ByRef F As String)
        Dim fNA As New frmListe
        fNA.tipoLista = 3
        fNA.Lst = Lst
        fNA.FGrid1.ColumnCount = Lst(0).Split(Chr(9)).Length
        W &= ";350;f"
        fNA.btnCerca.Visible = False
        fNA.tipoLista = 3
        fNA.Lst = Lst
        fNA.Location = New System.Drawing.Point(Me.Left + FMenu.Width + 2, Me.Top + FMenu.Top + 117)
        fNA.tipoLista = 3
        fNA.dimColonne = W
        fNA.Text = F
        fNA.lbNotazioni.Text = ""
        fNA.ShowDialog()
        F = fNA.lbNotazioni.Text
        fNA.Dispose()
        If F = "" Then Exit Sub
        If F.Contains("-") Then
            F = F.Split("-")(0).Trim
            If MsgBox("Vuoi davvero Sovrascrivere il File """ & F & """?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' Ends copy-source mode and returns to the folder saved when Panel6 opened. tmp equals "\"
    ''' when no source was clicked, and then nothing is copied. Otherwise the target path is built
    ''' from lbNuovoComputo and created from the source, and the selection, menu and grid height are
    ''' restored.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click, btnAnnulla.Click
        If oldCartellaCorrente <> CartellaCorrente Then
            CartellaCorrente = oldCartellaCorrente
            frmCartelle.VisualizzaLista(CartellaCorrente, "") = Nothing
        End If
        If sender Is btnAnnulla Then GoTo fine_senza_copia

        Dim tmp As String = lbCartellaCopia.Text & "\" & lbNome.Text
        If tmp = "\" Then GoTo fine_senza_copia
        NuovoComputo = CartellaCorrente & "\" & lbNuovoComputo.Text
        CreaNuovoComputo(tmp)
fine_senza_copia:
        NuovoComputo = ""
        lbNome.Text = ""
        lbCartellaCopia.Text = ""
        FGrid1.CurrentCell = FGrid1.Item(1, oldRow)
        Panel6.Visible = False
        FEdit.CellaGrigliaAttiva(1, oldRow)
        FMenu.Enabled = True
        FGrid1.Height = Panel4.Height - FGrid1.Top - 2
    End Sub
    ''' <summary>
    ''' While the menu is disabled, the clicked row is taken as the copy source, together with the
    ''' folder currently shown, which may differ from the target folder.
    ''' </summary>
    Private Sub FGrid1_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles FGrid1.CellMouseUp
        If FMenu.Enabled = False Then
            lbNome.Text = FGrid1.Item(1, FGrid1.CurrentCell.RowIndex).Value
            lbCartellaCopia.Text = CartellaCorrente
        End If
    End Sub
    ''' <summary>
    ''' Lists an old-format folder without opening it, and lists nothing while the comparison panel
    ''' is shown. "0_dgl" must exist. Files matching Progetto?? and Variante?? are capitalized and
    ''' sorted together, and Sal_?? files follow in their own order. Editing stays disabled, and
    ''' Panel5 replaces lbRibasso.
    ''' </summary>
    Private Sub CartellaVecchioCompWord()
        FGrid1.Rows.Clear()
        FGrid2.Rows.Clear()
        If pnlConfronto.Visible Then Exit Sub
        If Not IO.File.Exists(CartellaCorrente & "\0_dgl") Then
            lbRibasso.Text &= " (Manca il file dei Dati Generali)"
            Panel5.Visible = False
            GoTo fine_vecchio_compword
        End If
        Dim Progetti As New List(Of String)
        Dim Sal As New List(Of String)
        Dim s As String() = {"Progetto??", "Variante??"}
        For Each f As String In My.Computer.FileSystem.GetFiles(CartellaCorrente, SearchTopLevelOnly, s)
            f = Path.GetFileName(f).ToLower
            Progetti.Add(f.Substring(0, 1).ToUpper & f.Substring(1).ToLower)
        Next
        s = {"Sal_??"}
        For Each f As String In My.Computer.FileSystem.GetFiles(CartellaCorrente, SearchTopLevelOnly, s)
            f = Path.GetFileName(f).ToLower
            Sal.Add(f.Substring(0, 1).ToUpper & f.Substring(1).ToLower)
        Next
        If Progetti.Count = 0 Then
            lbRibasso.Text &= " (Non contiene Computi)"
            Panel5.Visible = False
            GoTo fine_vecchio_compword
        End If
        Progetti.Sort()
        Sal.Sort()
        For i As Short = 0 To Sal.Count - 1
            Progetti.Add(Sal(i))
        Next

        If Progetti.Count = 0 Then Exit Sub
        For r As Short = 0 To Progetti.Count - 1
            FGrid1.Rows.Add("", Progetti(r))
        Next
        Panel5.Visible = True
        FEdit.Tag = "no"
        FEdit.Enabled = False
        FEdit.Visible = False
fine_vecchio_compword:

    End Sub

    ''' <summary>
    ''' Fetches archive A through clsGestioneFTP into FileTemp and extracts it under "Prezzari" in
    ''' the program folder. The subfolder is the archive name minus its last four characters:
    ''' "Lazio.zip" gives "Lazio". Any previous copy is deleted first.
    ''' </summary>
    Public Sub UnZipPrezzario(ByVal A As String)
        Dim f As New clsGestioneFTP(Nothing, "download", "d", FileTemp, A)

        Dim DirDest As String = Application.StartupPath & "\Prezzari"
        IO.Directory.CreateDirectory(DirDest)
        DirDest &= "\" & Path.GetFileName(A)
        DirDest = DirDest.Substring(0, DirDest.Length - 4)
        If IO.Directory.Exists(DirDest) Then
            IO.Directory.Delete(DirDest, True)
        End If
        ' Base ends with a separator, so an entry resolving into a sibling such as "Lazio2" fails
        ' the prefix test. Entries whose full path falls outside the destination are skipped.
        Dim Base As String = Path.GetFullPath(DirDest).TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
        Using zip1 As New Ionic.Zip.ZipFile(FileTemp)
            Dim e As Ionic.Zip.ZipEntry
            For Each e In zip1
                A = e.FileName
                Dim Dest As String = Path.GetFullPath(Path.Combine(DirDest, A))
                If Not Dest.StartsWith(Base, StringComparison.OrdinalIgnoreCase) Then Continue For
                e.Extract(DirDest, True)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Walks up from the last row, comparing each SAL with the SAL above it and skipping starred
    ''' rows. It stops at the first non-SAL above. When both "_Art" files start with the same
    ''' number, the lower SAL is deleted silently. With Sal_01 to Sal_03 all equal, Sal_03 and
    ''' Sal_02 are deleted, Primo ends as "Sal_01", and Sal_02 is recreated as a copy of it.
    ''' </summary>
    Private Sub controllaUltimoSAL()
        Dim Primo As String = ""
        Dim s1 As String = ""
        Dim s2 As String = ""
        For R As Short = FGrid1.Rows.Count - 1 To 1 Step -1
            s1 = FGrid1.Item(1, R).Value
            s2 = FGrid1.Item(1, R - 1).Value
            If s1.Contains("*") Then Continue For
            If Not s2.StartsWith("S") Then Exit For
            Dim f1 As String = CartellaCorrente & "\" & s1 & "_Art"
            Dim riga() As String
            Dim Prog As Short = 0
            Dim SAL As Short = 0
            riga = LeggeScriveFile(f1, "", "R", True, Nothing)
            Prog = Val(riga(0))
            Dim f2 As String = CartellaCorrente & "\" & s2 & "_Art"
            riga = LeggeScriveFile(f2, "", "R", True, Nothing)
            SAL = Val(riga(0))
            If Prog = SAL Then
                Primo = s2
                'Seleziona il computo corrente, e lo elimina senza messaggi a video
                FGrid1.CurrentCell = FGrid1.Item(1, R)
                CopiaEliminaComputo(CartellaCorrente & "\" & s1, R, False, False)
                FGrid1.Rows.RemoveAt(R)
                FormAvvio.FGrid1.Rows.RemoveAt(R)
            End If
        Next
        If Primo <> "" Then
            s1 = Primo.Substring(4)
            s1 = "Sal_" & (Val(s1) + 1).ToString("00")
            NuovoComputo = CartellaCorrente & "\" & s1
            CreaNuovoComputo(CartellaCorrente & "\" & Primo)
        End If
    End Sub
End Class
