' Sets up and runs the worksheet window for an estimate or progress report. The constructor fixes
' the layout of the item grid, the floating edit box and the selection helper. Load resets the
' shared estimate state, works out whether the document must open read-only, opens it and lays it
' out. CambiaMenu then builds the side menu from that state, so it has to run after the opening
' has filled NumSal, NoModifiche and lstQ. FormClosing saves when editing is allowed, can cancel
' the close, then disposes the window and shows the opening dialog again.
Imports System.Windows.Forms.DataGridView
Imports System.IO
Imports Ionic.Zip
Imports System.Drawing.Graphics
Imports System.Drawing.Drawing2D
Imports System.Text.Encoding

Partial Public Class frmFoglioLavoro
    Inherits System.Windows.Forms.Form

    Public Riapertura As Boolean = True
    Dim oldSubCor As Integer = 0

    ''' <summary>
    ''' Declared WithEvents so that handlers written with Handles GrSal are attached to this
    ''' instance.
    ''' </summary>
    Friend WithEvents GrSal As New DataGridView
    Dim GrPrV As New DataGridView

    Friend Lsm As Integer = 16
    Dim hCar As Integer = 16
    Dim ClicSel As Short = 0
    Dim stopWatch As New Stopwatch
    Dim iTime As Integer = -1
    Dim pnlComandi As Short = 30

    Dim FondoCol1 As Color = Color.White
    Dim FondoCol2 As Color = Color.Cyan
    Dim FondoCol3 As Color = Color.Cyan

    ''' <summary>
    ''' Floating edit box; the constructor points its GestioneControl delegate at this form's
    ''' GestioneControl, so edits made in it are passed back here.
    ''' </summary>
    Public FEdit As New FormEdit
    Dim tastoSU As Integer = -1
    Dim lSel As Short = 30

    Dim URC As New clsUndoRedo(Of String, Integer)
    Dim NoAdd As Boolean = False

    ''' <summary>
    ''' Selection helper bound to FGrid1 in the constructor; pnlCls1 and lbRisult hold the running
    ''' total it shows.
    ''' </summary>
    Dim Cls1 As New ClsSelezioni
    Dim pnlCls1 As New Panel
    Dim lbRisult As New Label
    Dim FMenu As New formMenu

    Public Sub New()
        InitializeComponent()
        ReportArticolo.Visible = False
        FEdit.GestioneControl = New D_GestioneControl(AddressOf GestioneControl)
        lbDelegato.Text = ""
        ' The grid gets its nine columns before it is handed to Cls1, and the column indices 1 to
        ' 8 used below depend on that count.
        FGrid1.ColumnCount = 9
        Cls1.DgvSel(0, -1, -1, -1, Nothing, Nothing, False) = FGrid1
        Cls1.Pannello(32767, 20) = pnlCls1
        pnlCls1.Controls.Add(lbRisult)
        lbRisult.Location = New Point(200, 2)
        lbRisult.Text = "0,00"
        lbRisult.BorderStyle = BorderStyle.None
        lbRisult.AutoSize = True
        Cls1.Varie(0, False) = "Importo Articoli Selezionati  ="
        Cls1.AssegnaDelegato = ClsDelegato
        Cls1.CreaColonnaSel()
        picForm.Controls.Add(pnlBlocco)
        picForm.Controls.Add(Label1)
        picBlocco.BackColor = Color.Yellow
        picBlocco.Location = New Point(-1, -1)
        picBlocco.Dock = DockStyle.Fill
        TxtWord.BorderStyle = BorderStyle.None
        ReportTotali.Width = 10000
        Panel1.Width = 10000
        ' Fonte fills Grafica.Fnt, which the next line reads, so the two calls must stay in this
        ' order.
        Grafica.Fonte(0, 8, 1, 0, 0)
        FEdit.txtEdit.Font = Grafica.Fnt
        ' In ColFoglio and ColFisse the first index 0 holds background colours and 1 holds
        ' foreground colours, as used in the next lines for picForm.
        ColFoglio(0, 1) = Color.White
        ColFoglio(0, 2) = Color.White
        ColFoglio(0, 3) = Color.Yellow
        ColFoglio(1, 1) = Color.Black
        ColFisse(0, 1) = Color.Cyan
        ColFisse(1, 1) = Color.Black
        ColFisse(0, 3) = Color.Yellow
        picForm.BackColor = ColFoglio(0, 1)
        picForm.ForeColor = ColFoglio(1, 1)
        ' A button 2 pixels wide and very tall serves as a thin vertical divider drawn in the
        ' sheet's foreground colour.
        Button3.SetBounds(0, Panel1.Top, 2, 10000)
        Button3.BringToFront()
        Button3.FlatAppearance.BorderColor = ColFoglio(1, 1)
        bt_Cerca.Image = CercaStripButton1.Image
        TxtWord.ContextMenuStrip = ContextMenuStrip1
        FGrid1.ScrollBars = ScrollBars.Vertical
        ' Me.Width here is the size set by the designer, since Load has not yet resized anything.
        ' Narrower windows get a smaller font setting, 18-pixel rows and both scrollbars, so
        ' columns that no longer fit can be scrolled.
        If Me.Width < 1600 Then
            Grafica.Fonte(0, 7, 0, 0, 0)
            FGrid1.DefaultCellStyle.Font = Grafica.Fnt
            FGrid1.RowTemplate.Height = 18
            FGrid1.ScrollBars = ScrollBars.Both
        End If
        FGrid1.Columns(1).Visible = False
        FGrid1.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        FGrid1.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        FGrid1.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        FGrid1.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        FGrid1.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        lbLinea2.Height = 1
        Dim Suggerimenti As New ToolTip
        FMenu.Width = 190
        Panel2.Location = New Point(-2, -1)
        ' The increments panel starts one pixel inside the right edge of the 190-pixel menu, so
        ' the two borders overlap.
        pnlIncrementi.Left = FMenu.Width - 1
        btnChiudi.BackColor = FMenu.BackColor
        btnCartella.BackColor = FMenu.BackColor
        lbPercorso.BackColor = FMenu.BackColor
        btnChiudi.FlatAppearance.MouseOverBackColor = Color.Silver
        Label2.Height = 1
        Label2.Width = 10000
        Label2.Top = ReportCapitolo.Top
        Label3.Size = Label2.Size
        Label3.Height = 1
        Label3.Location = New Point(0, 0)
        Label3.BringToFront()
        Suggerimenti.SetToolTip(bt_SelTutto, "Seleziona tutto il capitolo corrente")
        Suggerimenti.SetToolTip(bt_Cerca, "Cerca testo")
        Suggerimenti.SetToolTip(bt_SelArticolo, "Seleziona l'Articolo corrente e tutto il suo contenuto")
        Suggerimenti.SetToolTip(bt_SelDati, "Seleziona solo il contenuto dell'Articolo corrente")
        Suggerimenti.SetToolTip(btnQuantitaDiCuiAl, "Attiva la procedura che permette di inserire quantità di altri articoli")
        Suggerimenti.SetToolTip(btnQuantitaVociLista, "Visualizza la lista degli articoli che fanno riferimenti a Quantità di altri articoli")
        Suggerimenti.SetToolTip(btnMedie, "Attiva la procedura che permette di inserire quantità derivanti da Sviluppi o Medie (semplici e/o ponderate)")
    End Sub

    Private Sub frmFoglioLavoro_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        ' ListaForm is emptied and this form is re-registered; FormClosing empties it again.
        ListaForm.Clear()
        AggiungiForm(Me)

        FGrid1.DoubleBuffered(True)
        picForm.DoubleBuffered(True)
        gSal.DoubleBuffered(True)

        Label4.Height = 1
        lbCartella.Text = Path.GetFileName(CartellaCorrente)
        lbComputo.Text = Path.GetFileName(Cliente)
        Dim Computo As String
        Computo = Path.GetDirectoryName(CartellaCorrente)
        ' Spaces become non-breaking spaces (Chr 160), so the button text is not broken at spaces;
        ' the button height is then picked from the length.
        Computo = Computo.Replace(" ", Chr(160))
        NoModifiche = False
        btnCartella.Text = Computo
        Dim mH As Short = Computo.Length
        ' Height buckets by character count: 80 gives 60, 60 gives 50, 30 gives 40, and 25 or
        ' fewer gives 24.
        If mH > 75 Then
            mH = 60
        ElseIf mH > 50 Then
            mH = 50
        ElseIf mH > 25 Then
            mH = 40
        Else
            mH = 24
        End If
        btnCartella.Height = mH
        ' The header panel is as tall as its four stacked controls plus 2, and as wide as the menu
        ' plus 2.
        Panel2.Size = New Point(FMenu.Width + 2, lbComputo.Height + lbCartella.Height + lbPercorso.Height + btnCartella.Height + 2)

        Comp = "computo"
        picForm.Image = Nothing
        Prz = 0
        numPrez = 0
        ' Below, zero is treated as a plain estimate and a positive value as a progress report
        ' (SAL) number.
        NumSal = VedeSAL("")
        Dim oldHC As Short = hCar
        btnData.Visible = NumSal > 0

        ' A Nothing sender means Load was called directly to reopen the document, not raised by
        ' the form. Only then are the old grids in lstQ disposed before the list is dropped.
        If sender Is Nothing AndAlso lstQ IsNot Nothing Then
            For Each Griglia As DataGridView In lstQ
                If Griglia IsNot Nothing Then Griglia.Dispose()
            Next
        End If
        lstQ = Nothing
        RigoCorrente = 0
        CurrentRow = 0
        PrimoRigo = 0
        SubNum = 0
        SubCor = 0
        ' Five running totals are kept, indices 0 to 4.
        ReDim TotSalPrecedenti(4)
        StringaRif = Nothing
        Sospensioni = 0
        SalRegistrati = 0
        picForm.Image = Nothing
        Indice = ""
        FormAvvio.CaricaListe("", "")

        ' During a conversion the estimate is only opened and the window closes at once, before
        ' any layout: by DialogResult once shown, since Mono ignores Close() here while the
        ' opening dialog is the active modal form. FormClosing then skips saving and does not
        ' show the opening dialog again.
        If ConversioneInCorso = True Then
            ApreComputo()
            BeginInvoke(New MethodInvoker(Sub() DialogResult = DialogResult.Cancel))
            Exit Sub
        End If

        ' Panel children and the edit box are added only on the real Load event, so a direct
        ' reload does not add them a second time.
        If sender IsNot Nothing Then
            RegolaSchermo()

            Panel1.Controls.Add(bt_Incolla)
            bt_Incolla.Location = New Point(0, bt_Copia.Top)
            btnImportoExtra.Left = RigoIntestazioni.Left - btnImportoExtra.Width - 2

            Panel1.Controls.Add(lbTotaleCorpi)

            FEdit.CreaFormEdit(lbDelegato, False, False, True)
            picForm.Controls.Add(FEdit)
        End If

        ' The opening dialog's list is scanned from the bottom up. Names ending in "*" are
        ' skipped, and the scan stops at the first name not starting with "S". For each other
        ' name, field 6 of its "_Prg" file is compared, ignoring case, with the current estimate's
        ' file name. On a match the estimate is the reference of that SAL: a value ending in "07"
        ' gives "SAL n° 07", and the estimate is made read-only.
        If NumSal = 0 And SoloLettura = False Then
            Dim pFGrid As DataGridView
            Dim pNew As String = ""
            pFGrid = FormAvvio.FGrid1
            Dim xContr As Short = pFGrid.RowCount - 1
            For Clc As Short = xContr To 0 Step -1
                Computo = pFGrid.Item(1, Clc).Value
                pNew = Computo
                If Computo.EndsWith("*") Then Continue For
                If Computo.StartsWith("S") = False Then Exit For
                Computo = CartellaCorrente & "\" & Computo
                Dim NomeCorr As String = Computo & "_Prg"
                Dim rege As String = ""
                Dim Mess As String() = LeggeScriveFile(NomeCorr, rege, "R", False, UTF8)
                pNew = Mess(6)
                If Mess(6).ToLower = Path.GetFileName(Cliente.ToLower) Then
                    pNew = ""
                    Computo = pFGrid.Item(1, Clc).Value
                    Computo = "SAL n° " & Computo.Substring(Computo.Length - 2)
                    Exit For
                End If
            Next
            If pNew = "" Then
                msgNoModifiche = "Il Computo chiamato viene aperto in SOLA LETTURA perchè:¶¶         è di Riferimento al " _
                    & Computo & ".¶¶Risulta perciò già UFFICIALIZZATO e, quindi, per ovvi motivi, NON può essere modificato."
                NoModifiche = True
            End If
        End If
        ' A SAL number below numCm(2) is read-only. For example, NumSal 2 with numCm(2) 3 opens
        ' read-only, while NumSal 3 does not.
        If NumSal > 0 And NumSal < numCm(2) Then
            msgNoModifiche = "Il S.A.L. chiamato viene aperto in SOLA LETTURA perchè:¶¶         non è l'ultimo tra quelli in Archivio." _
            & "¶¶Risulta perciò già UFFICIALIZZATO e, quindi, per ovvi motivi, NON può essere modificato."
            NoModifiche = True
        End If

        Me.Text = "FOGLIO di LAVORO"
        If NoModifiche = True Then Me.Text = Me.Text & " - Computo aperto in SOLA LETTURA"
        ' SoloLettura replaces the whole title, including any read-only suffix added above.
        If SoloLettura = True Then Me.Text = "SOLO LETTURA"

        AssegnaOpzioni(False)

        ssSalPrecedentiL.Visible = NumSal > 1

        Call ApreComputo()
        Indice = ""
        Call VisualizzaReportImporti()
        GrBloccoRighi.AllowUserToAddRows = False
        GrBloccoRighi.ColumnCount = 9

        GrBloccoArticoli.AllowUserToAddRows = False
        GrBloccoArticoli.ColumnCount = GrRiepiloghi.ColumnCount
        GrBloccoArticoli.RowCount = 0

        pnlVerticale1.Controls.Add(pnlVerticale2)
        pnlVerticale2.Top = btnData.Top
        If NumSal > 0 Then pnlVerticale2.Top += btnData.Height
        pnlVerticale2.Left = 0
        pnlVerticale2.BringToFront()
        ' Placed after ApreComputo, so datiSub is sized by SubNum as the opening left it: 7 rows
        ' by SubNum+1 columns.
        ReDim datiSub(6, SubNum)

        Call EtichetteCorpo()

        Call ApreSUB(False)

        UtilitàVarie.ListaOggetti(Me, Nothing, True, "griglie")

        ' A full layout pass runs only when the opening produced no picture for the sheet.
        If picForm.Image Is Nothing Then Call ResizeEvent()

        Call AttivaSelezione(1, 0)

        Dim IntF As String()
        Dim LarF As Short()
        ' Headers and widths come from parallel arrays indexed by column number. The loop covers
        ' columns 2 to ColumnCount-2, so columns 0, 1 and the last keep their earlier settings.
        IntF = {"", "", "N.", "Articolo", "N.P.", "U.M.", "P.Unitario", "Quantità", "Importo", "Importo", "Importo", "Testo dell'articolo"}
        LarF = {0, 0, 25, 90, 30, 50, 80, 80, 80, 80, 80, -1}
        FGrid1.ColumnHeadersVisible = True
        FGrid1.RowHeadersVisible = False

        For rg As Short = 2 To FGrid1.ColumnCount - 2
            FGrid1.Columns(rg).SortMode = DataGridViewColumnSortMode.NotSortable
            FGrid1.Columns(rg).HeaderText = IntF(rg)
            If LarF(rg) = -1 Then FGrid1.Columns(rg).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            FGrid1.Columns(rg).Width = LarF(rg)

        Next
        FGrid1.Columns(3).DefaultCellStyle.WrapMode = DataGridViewTriState.[True]
        FGrid1.Columns(6).DefaultCellStyle.WrapMode = DataGridViewTriState.[True]
        ' Freezing column 4 also freezes every column to its left, so these stay in view during
        ' horizontal scrolling.
        FGrid1.Columns(4).Frozen = True
        ' Number and unit columns are hidden when the opening has set Indice to "CorpiDopera".
        FGrid1.Columns(4).Visible = Indice <> "CorpiDopera"
        FGrid1.Columns(5).Visible = FGrid1.Columns(4).Visible

        ' The menu is built only on the real Load, after ApreComputo and ApreSUB have filled lstQ,
        ' which CambiaMenu reads.
        If sender IsNot Nothing Then CambiaMenu()
        Panel1.BringToFront()
        pnlHelp.BringToFront()
    End Sub

    Private Sub frmFoglioLavoroSizeChanged(sender As Object, e As System.EventArgs) Handles MyBase.SizeChanged
        ' The Visible check stops layout from running while the form is being built, before Load
        ' has set things up.
        If Me.Visible = True Then ResizeEvent()
    End Sub

    Public Sub frmFoglioLavoro_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' In read-only mode End stops the whole application at once: nothing is saved and no
        ' dialog is shown.
        If SoloLettura = True Then End
        If ConversioneInCorso = False And NoModifiche = False Then
            Call SalvaComputo(0, "")
            ' When SalvaComputo leaves msgResult as "Annulla", the close is cancelled and the
            ' window stays open as it was.
            If msgResult = "Annulla" Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        ListaForm.Clear()
        ' The opening dialog is made while this form still lives (Mono gives its new menus the
        ' running dialog, this form, as owner), and shown modally from inside this handler once
        ' this form is disposed.
        Dim GA As Form = If(ConversioneInCorso, Nothing, frmGestioneApertura)
        ' Cliente is cleared only after disposal, and the dialog created just above is shown after
        ' that, except during a conversion.
        Me.Dispose()
        Cliente = ""
        If ConversioneInCorso = False Then GA.ShowDialog()
    End Sub
    Private Sub CambiaMenu()
        Dim LarghezzaMenu As Short = FMenu.Width
        Dim bHelpArticolo As Short = 0
        ' The close item takes the menu width left over after the File item, minus a 45-pixel
        ' margin.
        tsChiudi.Width = LarghezzaMenu - TsFile.Width - 45
        FMenu.AzzeraMenu(Nothing)
        Dim NomeVariante As String = ".Progetto UFFICIALE"
        Dim RiferimentoSAL As String = ".[§]-Consegna Lavori"
        Dim Sa As Short = pnlIncrementi.Height + 3
        Dim PrezNP = 30  '.-Nuovi Prezzi
        If NumSal > 0 Then
            NomeVariante = ".Computo Di RIFERIMENTO"
            RiferimentoSAL = ".Sospensioni - Riprese"
        End If

        ' Both arrays have 27 entries in the same order, because later lines overwrite slots by
        ' index: 0, 1, 2 and 5 at the top, 10 to 13 for inserting items, 17 for price lists, and
        ' 19 to 23 for printing. Entries must not be added or reordered without updating those
        ' indices.
        Dim Menu As String() = {"?", "..Computi Recenti", ".[§]Apri Computo in Sola Lettura", ".|0", _
                    "[btn9]S", ".[9]Salva come ...", ".[btn9]A", _
                    ".[9]Dati GENERALI", NomeVariante, _
                    ".Sicurezza e Mano d'Opera", _
                    "..[10§]· INSERISCI Articoli¶· Prezzari|34", _
                    "..[9/§]Inserimento Diretto", "-Da Tariffe", _
                    ".-SenzaCodice (F2)", "..Riepilogo", ".Gestione Capitoli", _
                    ".Gestione Prezzi", "..[9§]Gestione Prezzari", _
                    "..[10/§]STAMPA DOCUMENTI|22", _
                    "[9§]-· C O M P U T O¶· VERBALI Fase Esecutiva|34", _
                    ".-Elenco Prezzi", ".-Quadro Economico", _
                    ".-Crono Programma", ".-Capitolato Speciale d'Appalto", _
                    "?", "?", "..|0"}

        If SoloLettura = True Or NoModifiche = True Then
            Menu = {"?", "?", _
                    ".[§]Apri Computo in Sola Lettura", ".|0", "?", _
                    ".[9§]Salva come ...", ".|0", _
                    ".[9]Dati GENERALI", NomeVariante, _
                    ".Sicurezza e Mano d'Opera", _
                    "..[10§]Prezzari|30", "?", "?", "?", _
                    "..Riepilogo", ".Gestione Capitoli", _
                    ".Gestione Prezzi", "..[9§]Gestione Prezzari", _
                    "..[10/§]STAMPA DOCUMENTI|22", _
                    "[9§]-· C O M P U T O¶· VERBALI Fase Esecutiva|34", _
                    ".-Elenco Prezzi", ".-Quadro Economico", _
                    ".-Crono Programma", ".-Capitolato Speciale d'Appalto", _
                    "?", "?", "..|0"}
        End If
        If SoloLettura = True Then
            Menu(2) = "?"
        End If

        Menu(5) = "?"  '"Salva come ..."
        Menu(17) = "?"

        If TipoFile("") = "variante" Then
            ' Slot 23 becomes the variant's document entry, but for a SAL it is overwritten again
            ' below, so the SAL setting wins.
            Menu(23) = ".[9§]-· ATTO di Sottomissione¶· VERBALE Nuovi Prezzi|34"
        End If

        If NumSal > 0 Then
            Menu(19) = "-C O M P U T O"
            Menu(20) = "[9§]-DOCUMENTI CONTABILI|22"
            Menu(21) = "?"
            Menu(22) = "?"
            Menu(23) = "?"
            ' Reads cell (0,0) of the current section's grid. lstQ must already hold a grid at
            ' SubCor, which the opening provides.
            If LavoriACorpo(lstQ(SubCor)(0, 0).Value) Then
                Menu(10) = "..[10§]INSERISCI Corpi d'Opera"
                Menu(11) = "?"
                Menu(12) = "?"
                Menu(13) = "?"
                If SoloLettura = True Or NoModifiche = True Then
                    Menu(10) = "..[10§]Corpi d'Opera"
                End If
            End If
        End If
        If VersioneDemo = True Then
            Menu(0) = "[10^]INSTALLA CODICE|30"
        End If
        If SoloLettura = False And NoModifiche = True Then
            Menu(1) = "..[9Y^]Computo¶NON MODIFICABILE|40"
        End If
        ' Applied last, so for a read-only open this caption replaces the "not modifiable" one set
        ' just above.
        If SoloLettura = True Then
            Menu(1) = "..[10Y^]Computo aperto¶in SOLA LETTURA|40"
        End If

        ' The menu sits right under the header panel and spans the client height, width
        ' LarghezzaMenu.
        CreaOggetto(FMenu, Me, 0, Panel2.Height, LarghezzaMenu, Me.ClientSize.Height, 0, "LTB", 1, 0)
        FMenu.CreaListaMenu(Menu, 0)
        If SoloLettura = True Then FMenu.BackColor = Color.White

        ' The edit box's save and cancel actions are bound to the menu's labels, so clicking those
        ' labels drives the editor.
        FEdit.btnSalva = FMenu.lbSalva
        FEdit.btnAnnulla = FMenu.lbAnnulla
        ' Every menu control is routed to ClicMenu; the item whose text is this window's title is
        ' marked in yellow.
        For Each ogg As Control In FMenu.Controls
            AddHandler ogg.Click, AddressOf ClicMenu
            If ogg.Text = "FOGLIO di LAVORO" Then ogg.BackColor = Color.Yellow
        Next
    End Sub
End Class
