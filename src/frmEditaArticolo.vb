''' <summary>
''' Edits one price-list article in a three-column grid (label, value, hidden edit specification),
''' with the FormEdit overlay FEdit calling GestioneCelle back to move between cells and to open the
''' code panel, the unit list, the full-text editor and the price-analysis dialog. Load fills the
''' rows from idArticolo, parses the analysis into grAnalisi, lists free Pft/Np codes from strings
''' read from frmGestionePrezzi, runs Note to set noEdit and Util, and builds the side menu, whose
''' clicks go to ClicMenu. Closing compares the rows with idArticolo, validates text, unit and
''' price, and on saving calls CambiaNome to rewrite the code in every computation file named in
''' Util. Copy, paste, delete and undo move price, incidences and analysis through the shared
''' FormAvvio.lbCopiaAnalisi label and the local lbCopiaAnalisi undo buffer.
''' </summary>
Public Class frmEditaArticolo

    ''' <summary>
    ''' Overlay editor for FGrid1; Load wires its GestioneCelle delegate and CambiaMenu hands it the
    ''' menu's save and cancel labels.
    ''' </summary>
    Private FEdit As New FormEdit
    Private FMenu As New formMenu
    ''' <summary>
    ''' Comma-separated names of the computations whose "_Art" file holds the article's original
    ''' code; Note builds it, and CambiaNome rewrites each listed file only when it is not empty.
    ''' </summary>
    Private Util As String = ""
    ''' <summary>
    ''' Snapshot of the value column taken on load, with index 7 holding the analysis text; it has
    ''' nine slots, more than the seven rows the grid can get.
    ''' </summary>
    Private idGriglia(8) As String
    ''' <summary>
    ''' Set by Note when the internal price is used by a SAL or by a computation referenced by one;
    ''' it switches the menu to read-only and appends ";1" to edit specifications.
    ''' </summary>
    Private noEdit As Boolean
    ''' <summary>
    ''' Comma-delimited three-digit Np codes from frmGestionePrezzi; a code is matched as ",nnn," or
    ''' with a "^" or "*" suffix before the closing comma.
    ''' </summary>
    Private StringaNP As String
    ''' <summary>
    ''' Same format as StringaNP, but for Pft codes.
    ''' </summary>
    Private StringaPFT As String
    ''' <summary>
    ''' Supplied by the caller: code ("¥" for an article without code), text, reduced text, unit,
    ''' unit price, labour %, safety %, analysis; each index matches the FGrid1 row holding that
    ''' value.
    ''' </summary>
    Friend idArticolo() As String
    ''' <summary>
    ''' When True the save item is enabled from the start and Note skips the usage check.
    ''' </summary>
    Friend NuovoArticolo As Boolean

    ''' <summary>
    ''' Callback signature for FEdit: R is a grid row, and C is a column or a negative action code
    ''' handled in GestioneCelle.
    ''' </summary>
    Public Delegate Sub D_GestioneCelle(ByVal C As Int16, ByVal R As Int16)

    ''' <summary>
    ''' Lays grAnalisi exactly over txtAnalisi so the analysis is shown as a grid while txtAnalisi
    ''' keeps the raw text.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        grAnalisi.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        grAnalisi.Location = txtAnalisi.Location
        grAnalisi.Size = txtAnalisi.Size
        grAnalisi.BringToFront()
    End Sub

#Region "Form Load e Chiusura"

    ''' <summary>
    ''' ClicMenu also calls this with Nothing to restore the original values; then the one-time
    ''' setup (price lists, delegate, column layout) is skipped and only the rows, lists and menu
    ''' are rebuilt.
    ''' </summary>
    Private Sub frmEditaArticoli_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If sender IsNot Nothing Then
            FEdit.GestioneCelle = New D_GestioneCelle(AddressOf GestioneCelle)
            ' The management form is shown only to read its lists of Pft and Np codes already in
            ' use, then disposed.
            Dim FrmGest As New frmGestionePrezzi
            FrmGest.Show()
            StringaNP = FrmGest.ListaArticoliNP
            StringaPFT = FrmGest.ListaArticoliPFT
            FrmGest.Dispose()
            FEdit.GestioneCelle = New D_GestioneCelle(AddressOf GestioneCelle)
            ImpostaGriglie(FGrid1)
            txtAnalisi.Text = ""
        End If
        '-------------------------------------------
        FGrid1.Rows.Add(New Object() {"Codice", idArticolo(0), "1;0;¨¨¨¨¨;0;1"})
        ' The "¥" marker is replaced by a readable caption, which is why the save comparison skips
        ' row 0 for such articles.
        If idArticolo(0) = "¥" Then FGrid1.Item(1, 0).Value = "Articolo Senza Codice"
        If Indice = "Prezzi Interni" Then
            FGrid1.Item(2, 0).Value = "1;11/205;¨20¨¨¨ ¨;0;1"
        Else
            FGrid1.Item(2, 0).Value = "1;0;¨¨¨¨¨;0;1"
        End If
        'Articolo è SENZA Codice o con codice UTENTE
        FGrid1.Rows.Add(New Object() {"Testo", idArticolo(1), "1;1;¨1500¨¨¨¨;0"})
        If idArticolo(0) = "¥" Then FGrid1.Item(2, 1).Value = "0;0;¨100¨3¨¨;0"
        FGrid1.Rows.Add(New Object() {"Testo Ridotto", idArticolo(2), "1;1;¨500¨¨¨¨;0"})
        ' Articles without code keep the reduced-text row but hide it.
        If idArticolo(0) = "¥" Then FGrid1.Rows(2).Visible = False
        FGrid1.Rows.Add(New Object() {"Unità di Misura", idArticolo(3), "1;11/80;¨¨¨¨¨;0;1"})
        If idArticolo(0) = "¥" Then FGrid1.Item(2, 3).Value = "1;11/80;¨10¨¨¨¨;0"
        FGrid1.Rows.Add(New Object() {"Prezzo Unitario", idArticolo(4), "1;0;14¨11.2¨2¨,;0"})
        ' Articles without code get only five rows and no analysis; the note label is hidden for
        ' them.
        If idArticolo(0) = "¥" Then
            lbNote.Visible = False
        Else
            FGrid1.Rows.Add(New Object() {"Incidenza Mano d'Opera (%)", idArticolo(5), "1;0/30;5¨2.2¨2¨.;0"})
            FGrid1.Rows.Add(New Object() {"Incidenza Sicurezza (%)", idArticolo(6), "1;0/30;5¨2.2¨2¨.;0"})
            ' Guards against Nothing so that Trim does not throw.
            If idArticolo(7) Is Nothing Then idArticolo(7) = ""
            txtAnalisi.Text = idArticolo(7).Trim
        End If

        'idGriglia=idArticolo
        For I As Int16 = 0 To FGrid1.Rows.Count - 1
            idGriglia(I) = CStr(FGrid1.Item(1, I).Value)
        Next
        idGriglia(7) = txtAnalisi.Text

        'Carica le Analisi nella relativa griglia
        LeggeAnalisi()

        ' The analysis panel only applies to internal prices and to user price lists, whose Indice
        ' starts with "§".
        Panel3.Visible = (Indice = "Prezzi Interni" Or Indice.StartsWith("§"))
        ' Must run after the rows are loaded, and before CambiaMenu, which reads the noEdit flag
        ' it sets.
        Note()
        '-----------------------------------------
        Incolla.Enabled = FormAvvio.lbCopiaAnalisi.Text.Contains(vbCrLf)
        Copia.Enabled = (txtAnalisi.Text <> "")
        Elimina.Enabled = (txtAnalisi.Text <> "")

        '--------------------------------------------
        Dim WSx As DataGridView = FGrid2
        Dim WSn As DataGridView = FGrid3
        Dim Stringa As String = "Pft"
        WSx.Rows.Clear()
        WSn.Rows.Clear()
        ' Lists Pft001 to Pft999 minus the used ones; for example ",005," or ",005*," in
        ' StringaPFT leaves Pft005 out.
        For Nx As Int16 = 1 To 999
            Stringa = Nx.ToString("000")
            If StringaPFT.Contains("," & Stringa & ",") Then Continue For
            If StringaPFT.Contains("," & Stringa & "*,") Then Continue For
            WSx.Rows.Add(New Object() {"Pft" & Stringa})
        Next
        For Nn As Int16 = 1 To 999
            Stringa = Nn.ToString("000")
            If StringaNP.Contains("," & Stringa & ",") Then Continue For
            ' A "^" code stays listed with its suffix, so clicking it explains why it cannot be
            ' used; ContralloCodice also rejects it, because "Np012^" never equals "Np012".
            If StringaNP.Contains("," & Stringa & "^,") Then Stringa &= "^"
            If StringaNP.Contains("," & Stringa & "*,") Then Continue For
            WSn.Rows.Add(New Object() {"Np" & Stringa})
        Next
        ' Removes the highlight on the first row that each list selects by default.
        WSx.CurrentCell.Selected = False
        WSn.CurrentCell.Selected = False
        '----------------------------------------------------

        FEdit.CreaFormEdit(FGrid1, False, False, True)
        Dim C As Int16 = 1
        Dim R As Int16 = 0
        ' Articles without code start on the text row, as their code row only shows the caption.
        If idArticolo(0) = "¥" Then R = 1
        FGrid1.CurrentCell = FGrid1.Item(C, R)
        FEdit.CellaGrigliaAttiva(C, R)
        R = FGrid1.Rows.Count - 1
        ' Makes the grid exactly as tall as its rows so nothing scrolls: the top of the last row
        ' plus its height plus 1.
        FGrid1.Height = FGrid1.GetCellDisplayRectangle(0, R, True).Y + FGrid1.Rows(R).Height + 1
        Panel3.Top = FGrid1.Top + FGrid1.Height + 5
        ' Sets the height outright, replacing any change made earlier by Note; the next line
        ' removes the analysis panel when it is hidden.
        Me.Height = FGrid1.Height + Panel3.Height + 37
        If Not (Indice = "Prezzi Interni" Or Indice.StartsWith("§")) Then Me.Height -= Panel3.Height + 7
        CambiaMenu(0)
        Me.CenterToScreen()
    End Sub
    ''' <summary>
    ''' Setting txtCodice to "chiudi" before Me.Close makes the nested call return at once; rows are
    ''' cleared on the paths that drop changes and kept on the paths that save.
    ''' </summary>
    Private Sub frmEditaArticoli_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'sender=Nothing = Chiusura senza Salvataggio
        'e=Nothing = Chiusura con Salvataggio
        'entrambe sender ed e = Nothing = Tutto INput

        If txtCodice.Text = "chiudi" Or SoloLettura Or NoModifiche Then Exit Sub
        ' For an article without code whose unit was already set, a unit containing "corp" blocks
        ' closing.
        If idArticolo(0) = "¥" Then
            If idArticolo(3) <> "" Then
                If FGrid1.Item(1, 3).Value.ToString.ToLower.Contains("corp") Then
                    MsgBox("Non è consentito assegnare Unità di Misura ""Acorpo"" ad un ""Articolo SenzaCodice"" già inserito.")
                    GoTo Chiudi
                End If
            End If
        End If
        ' When called from the menu save (sender Nothing) with the analysis unchanged, the form
        ' closes without validation or CambiaNome.
        If idArticolo(0) = "¥" OrElse idArticolo(7) = txtAnalisi.Text Then
            If sender Is Nothing Then
                txtCodice.Text = "chiudi"
                Me.Close()
                Exit Sub
            Else
                ' Any row whose value differs from idArticolo at the same index leads to
                ' validation and saving; if none differs, the rows are cleared and the form
                ' closes.
                For I As Int16 = 0 To FGrid1.Rows.Count - 1
                    If I = 0 And idArticolo(0) = "¥" Then Continue For
                    If FGrid1(1, I).Value <> idArticolo(I) Then GoTo Salva
                Next
                FGrid1.Rows.Clear()
                Exit Sub
            End If
        End If
' Text, unit and a price that is not zero are required; any failure cancels closing so the user
' can fix it.
Salva:
        'SALVA le modifiche fatte
        If FGrid1(1, 1).Value = "" Then
            MsgBox("Testo Articolo NON assegnato")
            GoTo Chiudi
        End If
        If FGrid1(1, 3).Value = "" Then
            MsgBox("Unità di Misura NON assegnata")
            GoTo Chiudi
        End If
        If Val(CompattaMoneta(CStr(FGrid1(1, 4).Value))) = 0 Then
            MsgBox("Prezzo Unitario NON assegnato")
            GoTo Chiudi
        End If
        'CONTROLLATO IL DEFINITO , SALVA E CHIUDE LA FINESTRA
        If e Is Nothing Then
            CambiaNome()
            txtCodice.Text = "chiudi"
            Me.Close() : Exit Sub
        End If


        ' msgResult is compared with MyArr entries after the call: entry 2 cancels closing, entry
        ' 0 saves, and any other answer drops the changes.
        Dim MyArr(-1) As String

        'Richiede di Salvare le modifiche
        formMessaggi.ChiamaMessaggio(MyArr, "", "Analisi Prezzo")
        If msgResult = MyArr(2) Then GoTo Chiudi
        If msgResult = MyArr(0) Then
            'true Salva modifiche
            CambiaNome() : Exit Sub
        End If
        FGrid1.Rows.Clear()
        Exit Sub
' With a real close event, closing is cancelled; from the menu (e Nothing) the form just stays
' open.
Chiudi:
        If e IsNot Nothing Then e.Cancel = True
    End Sub
#End Region

#Region "Menu"
    ''' <summary>
    ''' Rebuilds the side menu; in read-only mode the entries become a close item and notes showing
    ''' lbNote, and the editing buttons are hidden.
    ''' </summary>
    Private Sub CambiaMenu(ByVal I As Int16)
        'Mediante la classe formMenu crea l'oggetto menu
        Dim X As Int16 = Panel1.Left - 1
        Dim Y As Int16 = 0
        FMenu.AzzeraMenu(Nothing)
        Dim MyVoci() As String = {"A N N U L L A|25", ".|0", "[btn9],SALVA e CHIUDI", _
                                  "[btn9]ANNULLA MODIFICHE", "..|", "?", "?"}
        If noEdit Then
            MyVoci(0) = "C H I U D I |25"
            MyVoci(2) = "[10/Y]ARTICOLO in SOLO LETTURA|40"
            MyVoci(3) = ".[9b0/Y]" & lbNote.Text & "|120"
            Incolla.Visible = False
            Elimina.Visible = False
            btnUndo.Visible = False
            btnRedo.Visible = False
        End If


        CreaOggetto(FMenu, CType(Me, System.Windows.Forms.Form), 0, 0, X, Me.ClientSize.Height, 0, "LTB", 1, 0)
        FMenu.CreaListaMenu(MyVoci, 0)
        FEdit.btnSalva = FMenu.lbSalva
        FEdit.btnAnnulla = FMenu.lbAnnulla
        ' A new article can be saved without any edit.
        If NuovoArticolo Then FMenu.lbSalva.Enabled = True
        '--------------------------
        For Each SMC As System.Windows.Forms.Control In FMenu.Controls
            AddHandler SMC.Click, AddressOf ClicMenu
        Next
        '----------------------------
    End Sub

    Sub ClicMenu(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Controls with a yellow background are not actions and are ignored.
        If CType(sender.BackColor, System.Drawing.Color) = System.Drawing.Color.Yellow Then Exit Sub
        Dim T As String = formMenu.txtMenu(sender, -1, "")
        If T = "chiudi" Then Me.Close()
        ' The exact text "annulla" closes without saving, asking for confirmation only when
        ' lbAnnulla is enabled, which happens once a value changes.
        If T = "annulla" Then
            If FMenu.lbAnnulla.Enabled Then
                If MsgBox("Vuoi vermanete Chiudere senza salvare le modifiche?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
            End If
            txtCodice.Text = "chiudi"
            FGrid1.Rows.Clear()
            Me.Close()
        Else
            ' Both arguments Nothing select the direct-save path in FormClosing.
            If T.StartsWith("salva") Then frmEditaArticoli_FormClosing(Nothing, Nothing)
            ' Longer texts starting with "annulla" (the exact one was handled above) reload every
            ' value from idArticolo.
            If T.StartsWith("annulla") Then
                txtAnalisi.Text = ""
                FGrid1.Rows.Clear()
                FEdit.Visible = False
                frmEditaArticoli_Load(Nothing, Nothing)
            End If
        End If
    End Sub
#End Region


#Region "GESTIONE CELLE GRIGLIE"

    ''' <summary>
    ''' Shows a hand cursor over the "Analisi Prezzo" label and over an "esistente" value.
    ''' </summary>
    Private Sub FGrid1_CellMouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles FGrid1.CellMouseMove
        FGrid1.Cursor = Cursors.Default
        If e.ColumnIndex = 0 And FGrid1.Item(0, e.RowIndex).Value = "Analisi Prezzo" Then FGrid1.Cursor = Cursors.Hand
        If e.ColumnIndex = 1 And FGrid1.Item(1, e.RowIndex).Value = "esistente" Then FGrid1.Cursor = Cursors.Hand
    End Sub

    ''' <summary>
    ''' Validates the code typed in Panel2; on error it shows the message, puts the typed text back
    ''' in txtCodice and sets Cod to "" so btnOK_Click keeps the panel open.
    ''' </summary>
    Private Sub ContralloCodice(ByRef Cod As String)
        '------------------------------------------------------------------------------------------------------------------
        'Eseguo questo controllo per tutti i codici che inizino con PFT o con  NP. In questo caso, e solo in questo caso, 
        'il codice è obbligatoriamente quello voluto dal programma, perciò a me compete solo VERIFICHE sulla sintassi 
        '-------------------------------------------------------------------------------------------------------------------

        '------ DEFINISCO LA ZONA PER SUCCESSIVE PARTICOLARI OPERAZIONI ----
        Dim C As String = Cod.ToLower
        Dim Grd As DataGridView = FGrid2
        If C.StartsWith("pft") Then
            ' Accepts one to three digits in 1..999: "pft7" becomes "Pft007", while "pft1000" is
            ' rejected for length. The normalised form is used only for the lookup, and the text
            ' as typed is kept.
            C = C.Substring(3) : If Val(C) < 1 Or Val(C) > 999 Or Not IsNumeric(C) Or C.Length > 3 Then _
                                C = "La sigla ""Pft"" (Prezzi Fuori Tariffa) è riservata al Programma ed è ammessa solo se seguita da un numero compreso tra 1 e 999." : GoTo vai
            C = "Pft" & Val(C).ToString("000")
            Grd = FGrid2
        Else
            If C.StartsWith("np") Then
                Grd = FGrid3
                C = C.Substring(2) : If Val(C) < 1 Or Val(C) > 999 Or Not IsNumeric(C) Or C.Length > 3 Then _
                                     C = "La sigla ""Np"" (Nuovi Prezzi) è riservata al Programma ed è ammessa solo se seguita da un numero compreso tra 1 e 999." : GoTo vai
                C = "Np" & Val(C).ToString("000")
                Grd = FGrid3
            Else
                ' Any other code is compared, ignoring spaces and case, with column 0 of every
                ' fourth row of the article management grid, starting at row 0.
                Grd = frmGestioneArticoli.FGrid1
                '-------------------------------------------
                'Se il codice inizia per una qualsiasi lettera controllo che non sia uguale a un qualsiasi codice presente nella Griglia "mia"
                '-------------------------------------------
                Dim WC As String = Cod.ToLower.Replace(" ", "")
                For Nr As Int16 = 0 To Grd.Rows.Count - 1 Step 4
                    C = CStr(Grd.Item(0, Nr).Value)
                    C = C.Replace(" ", "").ToLower
                    If C = WC Then C = "Il codice digitato risulta già assegnato" : GoTo vai
                Next
                GoTo OK
            End If
        End If
        '-------------------------------------------
        For Nr As Int16 = 0 To Grd.Rows.Count - 1
            If Grd.Item(0, Nr).Value = C Then GoTo OK
        Next
        C = "Il codice digitato risulta già assegnato"
vai:
        ' Evidenzio l'errore, e ritento l'input
        MsgBox(C)
        txtCodice.Text = Cod : Cod = ""
        Exit Sub
OK:
        '----------- SIN QUI Evidenzio l'esatto codice da attribuire -------------------
        txtCodice.Text = Cod
    End Sub

    ''' <summary>
    ''' Handles both buttons of the code panel; the closing steps at the end re-enable the controls
    ''' disabled when GestioneCelle opened the panel.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click, btnAnnulla.Click
        If sender Is btnAnnulla Then
            'Nulla da fare!
        ElseIf sender Is btnOK Then
            Dim S As String = txtCodice.Text
            If S = "" Then GoTo NO
            ContralloCodice(S)
            ' Validation failed: the panel stays open for another try.
            If S = "" Then Exit Sub
            'Qui è tutto OK, quindi aggiorno la cella
            If S <> FGrid1.Item(1, 0).Value Then
                FMenu.lbSalva.Enabled = True
                FMenu.lbAnnulla.Enabled = True
            End If
            FGrid1.Item(1, 0).Value = txtCodice.Text
            FEdit.txtEdit.Text = txtCodice.Text
        Else
            Debug.Print("no")
        End If
NO:
        Panel2.Visible = False
        FMenu.Enabled = True
        Panel3.Enabled = True
        FEdit.Enabled = True
        FGrid1.Enabled = True
        FEdit.txtEdit.Focus()
    End Sub

    ''' <summary>
    ''' For each name in Util, reads CartellaCorrente\name_Art, replaces "Prezzi Interni¶old¶" with
    ''' the new code and writes the file back; with Util "Prog1,Var2" two files are rewritten.
    ''' </summary>
    Private Sub CambiaNome()
        If Util = "" Then Exit Sub
        For I As Int16 = 0 To Util.Split(CType(",", Char)).Length - 1
            Dim Computo As String = CartellaCorrente & "\" & Util.Split(CType(",", Char))(I)
            'CAMBIO IL CODICE IN TUTTI I SAL E COMPUTI PRESENTI NEL LAVORO CORRENTE'
            Dim Stringa As String = ""
            LeggeScriveFile(Computo & "_Art", Stringa, "R", True, Nothing)
            Dim Old As String = "Prezzi Interni¶" & idArticolo(0) & "¶"
            Stringa = Stringa.Replace(Old, "Prezzi Interni¶" + FGrid1.Item(1, 0).Value + "¶")
            LeggeScriveFile(Computo & "_Art", Stringa, "W", True, Nothing)
            ' When the rewritten file is the open computation, its summary rows (from row 1)
            ' holding the old internal-price code also get the new code, price, unit and both
            ' incidences.
            If Computo = Cliente Then
                For I2 As Int16 = 1 To GrRiepiloghi.Rows.Count - 1
                    If GrRiepiloghi.Item(2, I2).Value = idArticolo(0) And GrRiepiloghi.Item(16, I2).Value = "Prezzi Interni" Then
                        '--------------------
                        GrRiepiloghi.Item(2, I2).Value = FGrid1.Item(1, 0).Value
                        GrRiepiloghi.Item(8, I2).Value = CompattaMoneta(CStr(FGrid1.Item(1, 4).Value))
                        GrRiepiloghi.Item(6, I2).Value = FGrid1.Item(1, 3).Value
                        GrRiepiloghi.Item(20, I2).Value = CompattaMoneta(CStr(Val(FGrid1.Item(1, 5).Value)))
                        GrRiepiloghi.Item(22, I2).Value = CompattaMoneta(CStr(Val(FGrid1.Item(1, 6).Value)))
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Non-negative C moves the editor to cell (C, R) with that row's specification; -1 opens the
    ''' full-text editor, -2 opens the code panel on row 0 or the unit list elsewhere, and
    ''' Int16.MinValue resizes the editor to the row.
    ''' </summary>
    Private Sub GestioneCelle(ByVal C As Int16, ByVal R As Int16)
        Dim StringaPen As String = "1;0;¨¨¨¨¨;0;1"
        Dim co1, ro1 As Int16
        Dim s1 As String
        ' Analysis needs text and unit first; after the dialog the editor moves to the unit cell.
        If R = 7 And C >= 0 Then
            If FGrid1(1, 1).Value = "" Or FGrid1(1, 3).Value = "" Then
                MsgBox("Per le Analisi occorre prima assegnare all'Articolo Testo e Unità di Misura")
                Exit Sub
            End If
            If FGrid1.Item(1, 7).Value = "" And C = 1 Then GoTo salta
            frmAnalisi.Grd = FGrid1
            Call frmAnalisi.LeggeAnalisi(FGrid1.Item(2, 7).Value)
            frmAnalisi.ShowDialog()
            R = 3 : C = 1
        Else
            ' Price and incidences come from the analysis when one exists, so they get a read-only
            ' specification whose message says "Importo" for the price row.
            If (R = 4 Or R = 5 Or R = 6) And C = 1 And txtAnalisi.Text <> "" Then
                StringaPen = "1;0/80/  Percentuale non modificabile perchè deriva da anlisi prezzo;¨¨¨¨¨;0;1"
                If R = 4 Then StringaPen = StringaPen.Replace("Percentuale", "Importo")
                GoTo salta
            End If
            '--------- VERIFICO SE IL CONTENUTO DELLA CELLA è VARIATO
            '* l'accesso alle controfunzioni è possibile solo dalla CELLA 1
            co1 = FGrid1.CurrentCell.ColumnIndex
            ro1 = FGrid1.CurrentCell.RowIndex
            s1 = CStr(FGrid1.Item(1, ro1).Value)
            If C = -1 Then 'Tutto Input
                StringaPen = CStr(FGrid1.Item(2, ro1).Value)
                If noEdit Then StringaPen += ";1"
                '* qui gestisco SOLO lo stampo dei valori fissi
                Dim P As New Rectangle(Me.Left + Panel1.Left + FEdit.Left - 4,
                                       Me.Top + (Me.Height - Me.ClientSize.Height) + Panel1.Top + FEdit.Top + FEdit.Height, 0, 250)
                frmInputTesto.ScavaliGriglia(FGrid1) = New RichTextBox
                frmInputTesto(FGrid1, StringaPen, P, FMenu.lbSalva, FMenu.lbAnnulla, 0) = FEdit.txtEdit
                frmInputTesto.ShowDialog()
                GoTo vai
                'Per scortesia di VB, questa instruzione deve essere unica, perciò non dichiaro nulla.
                'il codice viene generato in automatico. Ma comunque RICORDARSI che è sempre un Refereence Type
            End If
            ' The code panel disables the menu, panel and grid until btnOK_Click restores them.
            If C = -2 Then
                If R = 0 Then
                    txtCodice.Text = FEdit.txtEdit.Text
                    Panel2.BringToFront()
                    FMenu.Enabled = False
                    Panel3.Enabled = False
                    Panel2.Visible = True
                    FGrid1.Enabled = False
                    txtCodice.Focus()
                    Exit Sub
                End If
                Dim Edit As Boolean = False
                ' The unit list is editable only for articles without code or for internal prices.
                If idArticolo(0) = "¥" Or Indice = "Prezzi Interni" Then Edit = True
                Dim iny As Int16
                ' Centres the unit dialog vertically on the form: with Top 100, dialog 600 and
                ' form 400 it gives 100 - 100 = 0.
                iny = Me.Top - (frmUnitàMisure.Height - Me.Height) / 2
                frmUnitàMisure(FEdit.txtEdit, FGrid1, "", Edit) = New Point(Me.Left + FEdit.Left + FEdit.Width + 2, iny)
                GoTo vai
            End If
            If C = Int16.MinValue Then
                'Qui devo gestire il ridimensionamento della cella FEdit
                ro1 = FGrid1.Rows(FGrid1.CurrentCell.RowIndex).Height - 2
                s1 = CStr(FGrid1.CurrentCell.Value)
                If FEdit.Height <> ro1 Then
                    Application.DoEvents()
                    C = FEdit.Height
                    FEdit.Height = FGrid1.Rows(FGrid1.CurrentCell.RowIndex).Height - 2
                    FGrid1.Height += CInt(ro1 - C)
                    Me.Height = Me.Height - Me.ClientSize.Height + FGrid1.Top + FGrid1.Height + 4
                    Exit Sub
                End If
            End If
            ' Other negative codes need no further work.
            If C < 0 Then Exit Sub
        End If
        ' In read-only mode only the text rows get their own specification, with ";1" appended;
        ' the other rows keep the default.
        If Not noEdit Then StringaPen = CStr(FGrid1(2, R).Value)
        If noEdit And (R = 1 Or R = 2) Then StringaPen = CStr(FGrid1(2, R).Value) & ";1"
salta:
        FEdit.CelleDaSaltare(New Int16() {1, 1, 1}) = ""
        FEdit.DefDatiCella(False) = StringaPen
        FGrid1.CurrentCell = FGrid1(C, R)
        Exit Sub
vai:
        ' Any change made in a dialog enables saving and cancelling.
        If s1 <> CStr(FGrid1(1, ro1).Value) Then
            FMenu.lbSalva.Enabled = True
            FMenu.lbAnnulla.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Hovering over one list clears the highlight in the other and makes the hovered row current,
    ''' so the click handler reads that row.
    ''' </summary>
    Private Sub FGrid2_CellMouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        Dim FGrd As DataGridView = CType(sender, DataGridView)
        If FGrd Is FGrid2 Then FGrid3.CurrentCell.Selected = False : GoTo salta
        FGrid2.CurrentCell.Selected = False
salta:
        FGrd.CurrentCell = FGrd(0, e.RowIndex)
    End Sub

    ''' <summary>
    ''' Only plain codes are copied to txtCodice; "^" and "*" entries show why they are unavailable.
    ''' </summary>
    Private Sub FGrid2_CellMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles FGrid2.CellMouseClick, FGrid3.CellMouseClick
        Dim FGrd As DataGridView = CType(sender, DataGridView)
        Dim Cod As String = FGrd(0, FGrd.CurrentCell.RowIndex).Value
        If Cod.Contains("^") = False And Cod.Contains("*") = False Then
            txtCodice.Text = Cod
        Else
            If Cod.Contains("^") Then
                Cod = "Questo codice NON è disponibile perchè già assegnato." & vbNewLine & vbNewLine & _
                      "E' in elenco perchè il relativo Articolo, appartenente ad un Prezzario Ufficiale o Utente, è stato caricato ma in NESSUNO dei Computi del Lavoro Corrente risulta UTILIZZATO."
                MsgBox(Cod & vbNewLine & vbNewLine & "Si ricorda che gli Articoli non utilizzati possono essere rimossi attivando, dal Foglio di Lavoro, la procedura ""GESTIONE PREZZI"".")
            End If
            If Cod.Contains("*") Then
                Cod = "Questo codice NON è disponibile perchè già assegnato." & vbNewLine & vbNewLine & _
                      "E' in elenco perchè il relativo Articolo, appartenente ai ""Prezzi Interni"", è stato caricato ma in NESSUNO dei Computi del Lavoro Corrente risulta UTILIZZATO."
                MsgBox(Cod & vbNewLine & _
                        "I Prezzi Interni non utilizzati possono essere rimossi già in questa procedura, ma anche, come tutti gli altri Articoli non utilizzati, dalla procedura ""GESTIONE PREZZI"" attivabile dal Foglio di Lavoro.")
            End If
        End If
    End Sub

    Private Sub ImpostaGriglie(ByVal G As DataGridView)
        ' A width of -1 hides the column and 0 makes it fill, so the value column stretches and
        ' the specification column is hidden.
        Dim Larghezze() As Int16 = {190, 0, -1}
        G.AllowUserToAddRows = False
        G.ColumnCount = Larghezze.Length
        G.ColumnHeadersVisible = False
        For I As Int16 = 0 To G.ColumnCount - 1
            If Larghezze(I) = -1 Then
                G.Columns(I).Visible = False
            Else
                G.Columns(I).Width = Larghezze(I)
                If Larghezze(I) = 0 Then G.Columns(I).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                G.Columns(I).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End If
        Next
        Grafica.Fonte(3, 10, 0, 0, 0)
        G.Columns(0).DefaultCellStyle.Font = Grafica.Fnt
        G.Columns(1).DefaultCellStyle.Font = Grafica.Fnt
    End Sub

#End Region

#Region "Avverteze Modifiche"
    ''' <summary>
    ''' Builds the RTF warning text for official or user price lists; "¶" marks paragraphs and
    ''' becomes "\par " before display, and internal prices show nothing.
    ''' </summary>
    Private Sub lbNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbNote.Click
        If Indice = "Prezzi Interni" Then Exit Sub
        Dim RTF As String = "{\rtf1{\fonttbl{\f0\fswiss\fcharset0 Arial;}{\f1\fnil\fcharset2 Symbol;}}"
        RTF &= "\pard\f0\fs20\ql "
        RTF &= "\sa150\sl100"
        Dim FRTFHelp As New frmRTFHelp
        FRTFHelp.Ubicazione(-1, -1, 1000, 600) = 0
        Dim Titolo As String = "Gestione Prezzari Ufficiali - AVVERTENZE"
        ' User price lists start with "§" and get their own title and additions paragraph.
        If Indice.StartsWith("§") Then Titolo = Titolo.Replace("Ufficiali", "Utente")

        RTF &= "\b P R E M E S S E\b0"
        RTF &= "¶\li500 Gli Articoli dei Prezzari (Ufficiali e Utente), quando chiamati, vengono archiviati in un \b FILE RISERVATO \b0 (uno per ogni cartella di Lavoro), con tutti i Valori (Codice, U.M., P.U., Testo, Incidenze Sicurezza e Incidenze Mano d'Opera) letti nel Prezzario."
        If Indice.StartsWith("§") Then GoTo PrezzariUtente

        RTF &= "¶\b A questi Valori l'Utente può aggiungere\b0 : Prezzo Unitario \ul di Progetto\ul0 , Prezzo Unitario \ul di Contratto\ul0 , Incidenza Sicurezza \ul di Progetto \ul0 e Incidenza Mano d'Opera \ul di Progetto\ul0 ."
        RTF &= "¶Nota Bene: il\b  Prezzo Unitario di Contratto\b0  potrà essere aggiunto solo se la Gara di Appalto è ad\b  OFFERTA PREZZI\b0 ."
        RTF &= "¶Per queste \b aggiunte \b0 occorre attivare la procedura \b Gestione Prezzi \b0 dal \b Foglio di Lavoro \b0, e sarà limitata ai soli Computi di Progetto o di Variante, e solo quando non si sia ancora passati (già con la creazione del 1° SAL) alla fase Post-Contrattuale."
        RTF &= "¶Effettuate le modifiche, queste vengono salvate, unitamente ai valori originari, nel File Riservato; e a questo File (e non al Prezzario Ufficiale) il Programma attingerà per tutte le operazioni che coinvolgo gli Articoli inseriti nel Computo."
        RTF &= "¶\li0 Da quanto sopra si deduce che l'Utente può, relativamente al Lavoro Corrente, adottare Valori diversi da quelli ufficiali, senza per questo, intaccare l'integrità del PREZZARIO."
        GoTo NEXT1
PrezzariUtente:
        RTF &= "¶\b A questi Valori l'Utente può aggiungere\b0 : Testo in formato RIDOTTO, Prezzo Unitario \ul di Progetto\ul0 , Prezzo Unitario \ul di Contratto\ul0 , Incidenza Sicurezza \ul di Progetto \ul0 e Incidenza Mano d'Opera \ul di Progetto\ul0 ."
        RTF &= "¶Nota Bene: il\b  Prezzo Unitario di Contratto\b0  potrà essere aggiunto solo se la Gara di Appalto è ad\b  OFFERTA PREZZI\b0 ."
        RTF &= "¶Per queste \b aggiunte \b0 occorre attivare la procedura \b Gestione Prezzi \b0 dal \b Foglio di Lavoro \b0, e sarà limitata ai soli Computi di Progetto o di Variante, e solo quando non si sia ancora passati (già con la creazione del 1° SAL) alla fase Post-Contrattuale."
        RTF &= "¶Effettuate le modifiche, queste vengono salvate, unitamente ai valori originari, nel File Riservato; e a questo File (e non al Prezzario Ufficiale) il Programma attingerà per tutte le operazioni che coinvolgo gli Articoli inseriti nel Computo."
        RTF &= "¶\li0 Da quanto sopra si deduce che l'Utente può, relativamente al Lavoro Corrente, adottare Valori diversi da quelli ufficiali, senza per questo, intaccare l'integrità del PREZZARIO."
NEXT1:

        RTF = RTF.Replace("¶", "\par ")
        FRTFHelp.DaRisorse(RTF) = ""
        Dim EFto As New Label
        FRTFHelp.EtichettaTitolo("¶" & Titolo) = EFto
        FRTFHelp.btnChiudi.Top = 4
        '------------------
        FormAvvio.AttivaTimer()
        FRTFHelp.ShowDialog()
        FRTFHelp.Dispose()
    End Sub

    ''' <summary>
    ''' Fills lbNote and, for internal prices only, Util and noEdit; new articles and other price
    ''' lists skip the usage scan and are always editable.
    ''' </summary>
    Private Sub Note()
        'Da eseguire dopo il caricamento articolo in quanto LeggeAnalisi chiama posizionamento celle ecc..
        '------ STEP 1
        'analizzo se l'articolo è utilizzato nel lavoro corrente. Se è utilizzato lo devo lasciare non editabile
        Dim NN As String = ""
        Dim PP As String = ""
        Util = ""
        'VOGLIO CONTROLLARE SE GLI ARTICOLI DAI PREZZI UFFICIALI SONO COINVOLTI IN PRECEDENZA NEL SAL CORRENTE
        If NuovoArticolo Then
            PP = "INPUT NUOVO ARTICOLO." : GoTo SaltoStep1
        ElseIf Indice <> "Prezzi Interni" Then
            PP = "Gli Articoli dei Prezzari Ufficiali e dei Prezzari UTENTE, sono sempre editabili, a meno del codice, ovviamente. Ciò al fine di consentire all'Utente la libertà di peresonalizzare o correggere eventuali errori." & "¶"
            PP &= "Nell'eventualità si dovesse rendere necesssario una eventuale ricarica di un Prezzario Ufficiale MODIFICATO, si raccomanda di farne preventivamente una copia, direttamente da Windows." & "¶"
            PP &= "Si precisa che i Computi che hanno inserito Articoli prima di una loro eventuale modifica, resteranno immutati. "
            PP &= "Questo perchè ogni qual volta si inserisce un Articolo di questi Prezzari, il programma controlla la sua presenza nell'Archivio del Lavoro corrente; se presente lo legge da qui e non dal Prezzario di appartenenza."
            GoTo SaltoStep2
        End If
        Dim Arc As DataGridView = FormAvvio.FGrid1
        Dim Lista As New List(Of String)
        ' Scans the computation list from the last row, skipping names that end with "*"; for
        ' names starting with "S" it collects element 6 of the configuration read from the "_Prg"
        ' file.
        For Nx As Int16 = Arc.RowCount - 1 To 0 Step -1
            PP = CStr(Arc.Item(1, Nx).Value) : If PP.EndsWith("*") Then Continue For
            VedeSeUtilizzato(PP, Util)
            If PP.StartsWith("S") Then
                PP = CartellaCorrente & "\" & PP
                Dim Sx As String = PP & "_Prg"
                Dim cont As String = ""
                Dim Config As String() = CType(LeggeScriveFile(Sx, cont, "R", False, System.Text.Encoding.UTF8), String())
                Lista.Add(Config(6))
            End If
        Next

        PP = ""
        ' An internal price used nowhere returns here, leaving lbNote and the height unchanged;
        ' otherwise the leading comma is dropped.
        If Util = "" Then Exit Sub
        Util = Util.Substring(1)
        For Nx As Int16 = 0 To Lista.Count - 1
            ' A match means a computation using the article is referenced by a collected
            ' configuration, so the article is locked.
            If Util.Contains(Lista(Nx)) Then
                PP = "L'articolo selezionato non può essere modificato.¶" & _
                     "E' un Prezzo Interno che risulta UTILIZZATO da uno o più computi che sono di riferimento a SAL già emessi o in corso."
                Exit For
            End If
        Next
        If PP <> "" Then
            noEdit = True
        ElseIf Util.Contains("Sal") Then
            PP = "L'articolo selezionato non può essere modificato.¶" & _
                 "E' un Prezzo Interno che risulta UTILIZZATO da uno o più SAL già emessi o in corso."
            noEdit = True
        Else
            ' Builds an Italian list: "A,B" becomes "A e B", and "A,B,C" becomes "A, B e C" by
            ' turning the last comma into " e " and spacing the others.
            Dim aU() As String = Util.Split(CType(",", Char))
            Dim Elenco As String = Util
            If aU.Length = 2 Then Elenco = Elenco.Replace(",", " e ")
            If aU.Length > 2 Then
                Dim il As Int16 = Elenco.LastIndexOf(",")
                Elenco = Elenco.Substring(0, il) & " e " & Elenco.Substring(il + 1)
                Elenco = Elenco.Replace(",", ", ")
            End If
            PP = "Prezzo Interno UTILIZZATO da " & Elenco & ", ma PUO' ESSERE MODIFICATO perchè detto Computo NON è di RIFERIMETO a SAL già emessi o in corso."
            If aU.Length >= 2 Then PP = PP.Replace("detto Computo NON è", "detti Computi NON sono")
            PP &= "¶Tutti i Computi interessati saranno aggiornati con i nuovi Valori derivanti da eventuali modifiche, Codice compreso."
        End If

SaltoStep1:
SaltoStep2:
        'imposto le label con i relativi valori
        lbNote.AutoSize = True
        lbNote.MaximumSize = New Point(Panel1.Width, 0)
        lbNote.MinimumSize = New Point(Panel1.Width, 0)
        lbNote.Text = PP.Replace("¶", vbNewLine)
        If Panel3.Visible = False Then Me.Height -= Panel3.Height + 7
    End Sub

    ''' <summary>
    ''' Appends ",name" to Util when the computation's "_Art" file holds the original code in the
    ''' same "Prezzi Interni¶code¶" form that CambiaNome replaces.
    ''' </summary>
    Private Sub VedeSeUtilizzato(ByVal A As String, ByRef Util As String)
        Dim C As String = A
        '------------------------------------------------- 
        'Verifico se è utilizzato in qualche computo (Variante e/o Progetto e/o SAL)
        A = CartellaCorrente & "\" & A & "_Art"
        Dim Stringa As String = ""
        LeggeScriveFile(A, Stringa, "R", True, Nothing)
        A = "Prezzi Interni¶" & idArticolo(0) & "¶" 'qui il codice ORIGINE
        If Stringa.Contains(A) = False Then Exit Sub
        Util &= "," & C
        '---------------------------------------
    End Sub
#End Region

    Sub CreateMyMenus()

    End Sub

#Region "Copia Incolla Elimina"

    ''' <summary>
    ''' InsCopia joins the current price, both incidences and the analysis with CRLF; Arr is the
    ''' shared clipboard and Brr the local undo buffer, and both are expected to hold four parts.
    ''' </summary>
    Private Sub btnIncolla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Incolla.Click _
                   , Copia.Click, Elimina.Click, btnUndo.Click
        Dim C As Int16 = FGrid1.CurrentCell.ColumnIndex
        Dim R As Int16 = FGrid1.CurrentCell.RowIndex
        Dim analisi As String = txtAnalisi.Text
        If analisi = "" And (sender Is Copia Or sender Is Elimina) Then Exit Sub
        Dim InsCopia As String = CStr(FGrid1(1, 4).Value + vbCrLf + _
                                     FGrid1(1, 5).Value + vbCrLf + _
                                     FGrid1(1, 6).Value + vbCrLf + _
                                     analisi)
        Dim Arr() As String = FormAvvio.lbCopiaAnalisi.Text.Split(New String() {vbCrLf}, StringSplitOptions.None)
        Dim Brr() As String = lbCopiaAnalisi.Text.Split(New String() {vbCrLf}, StringSplitOptions.None)
        ' Delete saves the current state for undo and clears the analysis, leaving the price and
        ' incidence rows as they are.
        If sender Is Elimina Then
            lbCopiaAnalisi.Text = InsCopia
            txtAnalisi.Text = ""
            grAnalisi.Rows.Clear()
            Copia.Enabled = False
            Elimina.Enabled = False
            btnUndo.Enabled = True
        End If
        If sender Is Copia Then
            FormAvvio.lbCopiaAnalisi.Text = InsCopia
            Copia.Enabled = False
        End If
        ' Paste first saves the current state for undo, then loads the four clipboard parts; undo
        ' restores the buffer and puts the state it replaces on the clipboard.
        If sender Is Incolla Then
            lbCopiaAnalisi.Text = InsCopia
            Copia.Enabled = True
            Elimina.Enabled = True
            Incolla.Enabled = False
            btnUndo.Enabled = False
            FGrid1.Item(1, 4).Value = Arr(0)
            FGrid1.Item(1, 5).Value = Arr(1)
            FGrid1.Item(1, 6).Value = Arr(2)
            txtAnalisi.Text = Arr(3)
            LeggeAnalisi()
        ElseIf sender Is btnUndo Then
            FGrid1.Item(1, 4).Value = Brr(0)
            FGrid1.Item(1, 5).Value = Brr(1)
            FGrid1.Item(1, 6).Value = Brr(2)
            txtAnalisi.Text = Brr(3)
            FormAvvio.lbCopiaAnalisi.Text = InsCopia
            btnUndo.Enabled = False
            Copia.Enabled = True
            Elimina.Enabled = True
            LeggeAnalisi()
        Else
            Exit Sub
        End If
        FEdit.txtEdit.Text = FGrid1.CurrentCell.Value
        FEdit.CellaGrigliaAttiva(C, R)
    End Sub
    ''' <summary>
    ''' Blocks every character in the Slash set (which includes the "¶" separator and "§") and every
    ''' code above 126, while letting backspace through.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Const Slash As String = "☺☻♥♦♣♠•◘○◙♂♀♪♫☼►◄↕‼¶§▬↨↑↓→←∟↔▲▼"
        Dim Key As String = e.KeyChar
        If Key = Chr(8) Then Exit Sub
        If Slash.Contains(Key) Or Asc(Key) > 126 Then
            e.Handled = True
        End If
    End Sub
#End Region

#Region "Analisi Prezzo"
    Private Sub txtAnalisi_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAnalisi.TextChanged

    End Sub

    Private Sub btnAnalisi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btnAnalisi.Click
        ' The read-only flag carries noEdit into the analysis dialog.
        If noEdit Then frmAnalisi.AnlSoloLettura = True
        Dim C As String = txtAnalisi.Text
        frmAnalisi.Grd = FGrid1
        frmAnalisi.LeggeAnalisi(txtAnalisi.Text)
        frmAnalisi.ShowDialog()
        ' A changed analysis text marks the article as modified and redraws the analysis grid.
        If C <> txtAnalisi.Text Then
            FMenu.lbSalva.Enabled = True
            FMenu.lbAnnulla.Enabled = True
            LeggeAnalisi()
        End If
        Copia.Enabled = True
        Elimina.Enabled = True
        Incolla.Enabled = False
        btnUndo.Enabled = False
    End Sub

    ''' <summary>
    ''' Parses txtAnalisi into grAnalisi; empty text leaves the grid as it is, and text with neither
    ''' "¶" nor Chr(1) is treated as no analysis and cleared.
    ''' </summary>
    Private Sub LeggeAnalisi()
        '-----------
        Dim Analisi As String = txtAnalisi.Text
        If Analisi = "" Then Exit Sub
        grAnalisi.Rows.Clear()
        '--------------
        If Analisi.Contains("¶") = False And Analisi.Contains(Chr(1)) = False Then
            txtAnalisi.Text = ""
            idArticolo(7) = ""
            Exit Sub
        End If
        Dim Rigo() As String = Analisi.Split(CType("¶", Char))
        Dim Source As String = ""
        ' ReDim Preserve keeps exactly four "¶" segments, dropping extras and padding with
        ' Nothing; the fourth is never shown.
        ReDim Preserve Rigo(3)
        Dim Cambiato As Boolean = Analisi.Contains(Chr(1))
        For I As Int16 = 0 To Rigo.Length - 1
            If I = Rigo.Length - 1 Then
                Source = Rigo(I) : Exit For
            End If
            Source = Rigo(I).Split(CType(Chr(1), Char))(0)
            ' Where Chr(1) occurs in the whole text and in the segment, the part after it is used
            ' instead of the part before it.
            If Cambiato = True And Rigo(I).Contains(Chr(1)) Then Source = Rigo(I).Split(CType(Chr(1), Char))(1)
            Dim Colonna() As String = Source.Split(CType("¥", Char))
            ' Each segment yields one grid row of five "¥" fields: "a¥b" gives a, b and three
            ' Nothing cells.
            ReDim Preserve Colonna(4)
            For I2 As Int16 = 0 To Colonna.Length - 1 Step 5
                If I2 = Colonna.Length - 1 Then Exit For
                grAnalisi.Rows.Add(New Object() {Colonna(I2), Colonna(I2 + 1),
                    Colonna(I2 + 2), Colonna(I2 + 3), Colonna(I2 + 4)})
            Next
        Next
    End Sub
#End Region

    Private Sub frmEditaArticolo_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Gives the cell editor focus once the form is visible.
        FEdit.txtEdit.Focus()
    End Sub
End Class
