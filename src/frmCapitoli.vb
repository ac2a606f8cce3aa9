''' <summary>
''' Lets the user rearrange the estimate's chapters in a grid as numbered groups, subgroups and
''' chapters. In the grid the user can mark chapters as measured, lump-sum or grouped with § or #,
''' add, move or delete them, and then write the new layout back to the worksheet. GestioneSub
''' builds the grid by decoding each chapter title in lstQ and adding a group or subgroup header row
''' whenever the decoded part changes. After each edit, RinumeraCapitoli replaces "?" placeholders
''' with running numbers, pushes header markers down to member rows and recolours rows, and
''' SommaImporti rolls chapter amounts up into the headers. Saving runs ChiudeCapitoli, which hides
''' the form, folds headers back into encoded titles with RimuoveGruppi and rebuilds lstQ, the
''' summary grid and references in RiscriveComputo. The Enabled state of the menu labels lbSalva and
''' lbAnnulla is the shared "unsaved changes" flag that closing and cancelling read.
''' </summary>
Public Class frmCapitoli
    ''' <summary>
    ''' Indent unit for column 10: group titles get none, subgroup titles one Sp and chapter titles
    ''' two; RinumeraCapitoli trims it off, and GestioneCelle gives the editor the same leading
    ''' space.
    ''' </summary>
    Dim Sp As String = Space(4)
    ''' <summary>
    ''' Grid row of the current sub (SubCor). ColoraCelle sets it during each renumbering, and Load
    ''' and the cancel option put the editor on its title cell.
    ''' </summary>
    Dim RigoSub As Short
    ''' <summary>
    ''' Extra width, 220 while the loader for existing chapters is open and 0 otherwise; FormClosing
    ''' uses a non-zero value to undo the shift instead of closing the form.
    ''' </summary>
    Dim Incremento As Short = 0

    Dim InsPrima As Short = 0
    ''' <summary>
    ''' Snapshot of the grid's last row (number, amount, type marker) taken at the end of
    ''' GestioneSub, so UltimoRigo(2) can recreate the closing row with the same values.
    ''' </summary>
    Dim UltimoSub As String = ""
    Dim ImportoUltimoRigo As String = ""
    Dim TipoCap As String = ""
    ''' <summary>
    ''' Selection helper bound to FGrid1 in the constructor; pnlCls1 is the panel it places for the
    ''' delete option.
    ''' </summary>
    Dim Cls1 As New ClsSelezioni
    Dim pnlCls1 As New Panel

    ''' <summary>
    ''' In-place editor over FGrid1. It calls back into GestioneCelle to decide which cell the edit
    ''' box lands on.
    ''' </summary>
    Dim FEdit As New FormEdit
    ''' <summary>
    ''' Side menu hosted on the left strip of the form; ClicMenu handles every control it contains.
    ''' </summary>
    Dim FMenu As New formMenu
    Dim lbSalva As Label
    Dim lbAnnulla As Label
    ''' <summary>
    ''' Running item counts per new chapter position, filled by CambiaTitolo: NpS(k) is the number
    ''' of items in the first k chapters of the new order. RiscriveComputo uses it to renumber
    ''' cross-chapter references and then hands it to frmFoglioLavoro.NumPrezSub.
    ''' </summary>
    Dim NpS(-1) As Short

    Public Sub New()
        InitializeComponent()
        'INIZIALIZZAZIONE-------------------------------
        FEdit.GestioneCelle = New D_GestioneCelle(AddressOf GestioneCelle)
        'FORMEDIT
        'crea le proprietà della Griglia come DataGridView, Scroll..., inclusa l'intercettazione delle modifiche agli eventi
        FEdit.CreaFormEdit(FGrid1, False, False, False)

        'CLSSELEZIONI
        'La Griglia con le colonne Select per eliminare, aggiungere tutto; ecc...
        'le opzioni non sono richieste perchè c'è solo la cancellazione-----
        Cls1.DgvSel(0, -1, -1, -1, Nothing, Nothing, False) = FGrid1
        ' pnlCls1 must be placed by Cls1.Pannello first, because ReportTotali is positioned below
        ' from its Left, Width and Top.
        Cls1.Pannello(6, 20) = pnlCls1
        Cls1.Elimina = "ELIMINA i Righi selezionati"

        '--- quando sono false i pulsanti di conferma, annulla e il focus nell'Edit non viene eseguito
        'ed il focus è spostato su un Pannello invisibile
        Cls1(Nothing, Nothing) = Nothing
        Cls1.AssegnaDelegato = ClsDelegato

        '------ pnlCls1
        'impostato per opzioni di selezione e cancellazione con pulsante etichettato
        ReportTotali.Location = New Point(pnlCls1.Width + pnlCls1.Left + 10, pnlCls1.Top - 3)

    End Sub

    ''' <summary>
    ''' The order matters: CambiaMenu creates FMenu, whose width ImpostaGriglia uses as the grid's
    ''' left edge, and GestioneSub then fills the rows and sets RigoSub, which is used further down.
    ''' </summary>
    Private Sub frmGestioneCapitoli_Load(sender As Object, e As EventArgs) Handles Me.Load
        FGrid1.DoubleBuffered(True)
        CambiaMenu()
        ImpostaGriglia()
        GestioneSub()

        ' Arrow height is 1.5 row heights, bumped to an odd value: a 20 px row gives 30, then 31,
        ' while a 22 px row gives 33, which stays.
        Dim H As Short = FGrid1.RowTemplate.Height * 1.5
        If H Mod 2 = 0 Then
            H += 1
        End If
        btnMove1.Height = H
        btnMove2.Height = btnMove1.Height
        btnMove2.Width = btnMove1.Width
        ' Column 8 is made exactly as wide as the arrow buttons, which sit over it with their
        ' right edge at column 9's left edge.
        FGrid1.Columns(8).Width = btnMove1.Width

        Cls1.SiModifiche = FMenu.lbSalva
        Cls1.NoModifiche = FMenu.lbAnnulla

        ' Sized 100 px smaller than the worksheet form in both directions and centred.
        Me.Width = frmFoglioLavoro.Width - 100
        Me.Height = frmFoglioLavoro.Height - 100
        Me.CenterToScreen()
        ' Starts on the title cell of the current sub's row.
        FGrid1.CurrentCell = FGrid1(10, RigoSub)
        btnMove1.Left = FGrid1.Left + FGrid1.GetCellDisplayRectangle(9, 0, True).X - btnMove1.Width + 1
        btnMove2.Left = btnMove1.Left
        ' Places the arrows one row below the grid top, under the column headers; MuoveFrecce only
        ' toggles their visibility afterwards.
        btnMove1.Top = FGrid1.Top + FGrid1.RowTemplate.Height - 1
        Panel1.BringToFront()
        btnMove1.BringToFront()
        btnMove2.BringToFront()

        ' In read-only mode the arrows are hidden and the editor is not attached to a cell.
        If SoloLettura Or NoModifiche Then
            btnMove1.Visible = False
            btnMove2.Visible = False
        Else
            FEdit.CellaGrigliaAttiva(10, RigoSub)
        End If

    End Sub

    ''' <summary>
    ''' Handles three cases. Read-only mode closes directly, an open loader is dismissed instead of
    ''' the form, and otherwise the user is asked about unsaved edits before the form is disposed.
    ''' </summary>
    Private Sub frmCapitoli_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'Chiude la Form senza ulteriori controlli se è solo visualizzazione
        If SoloLettura Or NoModifiche Then
            Me.Dispose()

            'Chiude solo frmCaricaCapitoli se aperto
        ElseIf Incremento > 0 Then
            Label11.Visible = False
            FGrid1.Columns(2).Width -= Incremento
            btnMove1.Left -= Incremento
            btnMove2.Left = btnMove1.Left
            FEdit.Left -= Incremento
            FEdit.Width += Incremento
            Incremento = 0
            FrmCaricaCapitoli.Dispose()
            e.Cancel = True

            'Esamina ed eventualmente salva le modifiche
        Else
            ' lbSalva enabled means there are unsaved edits. Risposte starts empty and is filled
            ' by ChiamaMessaggio: answer 1 leaves without saving, answer 2 cancels the close, and
            ' any other answer saves.
            If FMenu.lbSalva.Enabled Then
                Dim Risposte(-1) As String
                formMessaggi.ChiamaMessaggio(Risposte, "", "Gestione Capitoli")
                If msgResult = Risposte(1) Then
                    'Ignora ed esce senza salvare
                ElseIf msgResult = Risposte(2) Then
                    'Torna indietro senza uscire
                    e.Cancel = True
                    Exit Sub
                Else
                    Dim R As Short
                    ' ChiudeCapitoli returns -1 in R when the user refuses to drop chapters, so
                    ' the form stays open.
                    ChiudeCapitoli(R)
                    If R = -1 Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
            End If

            ' On every editable close, the first two TotRibInc totals of row 0 go into
            ' PrimiRighi(5) as two-decimal nfi numbers joined by "¶".
            PrimiRighi(5) = TotRibInc(0, 0).ToString("0.00", nfi) & "¶" & TotRibInc(1, 0).ToString("0.00", nfi)
            Me.Dispose()
        End If
    End Sub

    'MENU------------------------------------------------------------------
    Private Sub CambiaMenu()
        'Facoltativo e richiamabile:
        FMenu.AzzeraMenu(Nothing)
        ' Panel1 is moved into the menu, 80 px from the top and as wide as the strip left of the
        ' grid.
        FMenu.Controls.Add(Panel1)
        Panel1.Location = New Point(0, 80)
        Panel1.Width = FGrid1.Left - 2

        ' The entries are addressed by position below. Entries 0 to 2 are close, save and cancel,
        ' entries 3 to 7 are the hint block about the yellow column, and with 19 entries J - 5 is
        ' 14, the safety-chapters entry.
        Dim M() As String = {"[10]C H I U D I|30",
                             "[btn10],SALVA e CHIUDI",
                             "[btn9]ANNULLA MODIFICHE",
                             "|88",
                             "☺30",
                             "[9/b0]Per attivare o disattivare i Corpi d'Opera fare CLIC nella COLONNA GIALLA in corrispondeza dei Gruppi, dei SottoGruppi o dei Capitoli|70",
                             "☺0",
                             "..|0",
                             "[10/§]INSERIMENTI",
                             "[10]-Gruppo",
                             ".[10]-SottoGruppo",
                             ".[10/§]-Capitoli",
                             "☺15",
                             "-Nuovo",
                             ".-Per Voci Sicurezza",
                             ".-Esistenti",
                             "☺0",
                             "..|0",
                             "[9/]N.B.:¶Qualsiasi modifica effettuata in questa procedura sarà definitiva solo dopo il salvataggio del Computo dal Foglio di Lavoro"}

        Dim J As Short
        ' With NumSal > 0 the hint block is replaced by "?" and entry 14 is renamed so that it
        ' offers the lump-sum row; ClicMenu accepts either ending and calls UltimoRigo(2) for
        ' both.
        If NumSal > 0 Then
            Panel1.Visible = False
            J = M.Length
            Panel1.Visible = False
            M(3) = "?"
            M(4) = "?"
            M(5) = "?"
            M(6) = "?"
            M(7) = "?"

            M(J - 5) = M(J - 5).Replace("Voci Sicurezza", "la Contabilità dei Corpi d'Opera")
        End If

        ' Read-only mode overwrites everything from entry 3 on with "?" and rewrites the first
        ' three entries as a label and a close command.
        If SoloLettura Or NoModifiche Then
            Panel1.Top -= 10
            For R As Short = 3 To M.Length - 1
                M(R) = "?"
            Next
            M(0) = "..[10Y^]SOLO LETTURA|30"
            M(1) = "..[10]C H I U D I|30"
            M(2) = "..|"
        End If

        ' FMenu is given the full client height and a width up to the grid's current left edge;
        ' ImpostaGriglia then moves the grid to start at FMenu.Width.
        CreaOggetto(FMenu, Me, 0, 0, FGrid1.Left, Me.ClientSize.Height, 0, "LTB", 1, 0)
        FMenu.CreaListaMenu(M, 0)
        With FMenu
            Panel1.BackColor = .BackColor
            Panel1.BringToFront()
        End With

        ' The editor shares the same two labels, so edits made in the edit box enable save and
        ' cancel just as menu actions do.
        FEdit.btnSalva = FMenu.lbSalva
        FEdit.btnAnnulla = FMenu.lbAnnulla
        ' A single handler serves all menu controls, and ClicMenu tells them apart by text.
        For Each el As Control In FMenu.Controls
            AddHandler el.Click, AddressOf ClicMenu
        Next
    End Sub

    ''' <summary>
    ''' Dispatches a menu click by the key that formMenu.txtMenu derives from the clicked control.
    ''' The key is matched by prefix or suffix, so one click can satisfy only one of the tests.
    ''' </summary>
    Public Sub ClicMenu(sender As Object, e As EventArgs)
        'ESAMINA SE UNA VOCE DI MENU è INCLUSA IN UN RAGGRUPPAMENTO
        Dim G As Color = sender.BackColor
        ' Controls painted yellow are ignored.
        If G = Color.Yellow Then Exit Sub
        Dim A As String = formMenu.txtMenu(sender, -1, "")
        If A.StartsWith("grupp") Then
            ' Index 0 inserts a group, 1 a subgroup and 2 a chapter, each relative to the current
            ' cell.
            AggiungiCapitolo(0, "", 0)
        End If
        If A.StartsWith("sotto") Then
            AggiungiCapitolo(1, "", 0)
        End If
        If A = "nuovo" Then
            AggiungiCapitolo(2, "", 0)
        End If
        If A.EndsWith("sicurezza") Or A.EndsWith("dopera") Then
            UltimoRigo(2)
        Else
            '--------------------------------------------------------------
            If A = "esistenti" Then
                ' "esistenti" opens FrmCaricaCapitoli over the left of the grid and shifts the
                ' editor and arrows right by 220. Column 2 is widened by the same amount, and
                ' Incremento records the shift so FormClosing can undo it.
                Incremento = 220
                FEdit.Left += Incremento
                FEdit.Width -= Incremento
                btnMove1.Left += Incremento
                btnMove2.Left = btnMove1.Left

                ' The loader is 650 px wide, less the width of column 3 when NumSal > 0.
                Dim L As Short = 650
                If NumSal > 0 Then
                    L -= FGrid1.Columns(3).Width
                End If

                CreaOggetto(FrmCaricaCapitoli, Me, 0, FGrid1.Top - 2, L, FMenu.Height, 0, "LTB", 1, 0)
                FGrid1.Columns(2).Width += 220
                FrmCaricaCapitoli.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Bottom
                Label11.Top = 1
                Label11.Visible = True
                Label11.BringToFront()
            End If

            If A.StartsWith("chiudi") Then
                ' Close goes through FormClosing, which asks about unsaved edits.
                Me.Close() 'ESEGUIRE OGNI PROCEDURA PRIMA DI CHIUDERE
            Else
                ' Save and Cancel are disabled before closing so FormClosing does not ask again.
                ' The form is hidden by now, and Mono ignores Close() on a hidden modal form (the
                ' worksheet stayed disabled); DialogResult closes it on Windows and Mono alike.
                If A.StartsWith("salva") Then
                    ' ChiudeCapitoli returns R = -1 when the user declines to remove chapters; in
                    ' that case nothing else happens here.
                    Dim R As Short = 0
                    ChiudeCapitoli(R)
                    If R = -1 Then Exit Sub
                    FMenu.lbSalva.Enabled = False
                    FMenu.lbAnnulla.Enabled = False
                    Me.DialogResult = DialogResult.OK
                End If

                ' Cancelling asks for confirmation only when there are edits. GestioneSub then
                ' rebuilds the grid from lstQ, which is only rewritten by the save path.
                If A.StartsWith("annulla") Then
                    If FMenu.lbSalva.Enabled Then
                        If MsgBox("Vuoi davvero annullare tutte le modifiche?", vbYesNo) = vbNo Then
                            Exit Sub
                        End If
                    End If
                    GestioneSub()
                    ' lstQ and NumPrezSub are cut back to SubNum entries, dropping anything
                    ' appended beyond the saved chapter count.
                    ReDim Preserve lstQ(SubNum)
                    ReDim Preserve frmFoglioLavoro.NumPrezSub(SubNum)
                    FGrid1.CurrentCell = FGrid1(10, RigoSub)
                    FEdit.CellaGrigliaAttiva(10, RigoSub)
                    FMenu.lbSalva.Enabled = False
                    FMenu.lbAnnulla.Enabled = False
                End If
            End If
        End If

    End Sub

    'COSTRUZIONE DELLA GRIGLIA--------------------------------------------
    Private Sub ImpostaGriglia()

        Dim N As Short
        Dim intES() As String
        ' The grid fills the client area right of the menu and down to 2 px above the bottom,
        ' anchored on all sides.
        Dim w As Short = FMenu.Width

        FGrid1.Location = New Point(w, FGrid1.Top)
        FGrid1.Size = New Point(ClientSize.Width - w, ClientSize.Height - FGrid1.Top - 2)
        FGrid1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom

        ' Headers before the selection column is inserted at position 0. Afterwards the indices
        ' used throughout are: 1 original sub number, 2 amount, 3 type marker, 4 group, 5
        ' subgroup, 6 chapter, 7 code, 8 arrow column, 9 narrow separator and 10 title.
        intES = {"N.", "Importo", "", "G", "Sg", "C", "Codice", "", ".", "INTESTAZIONE CAPITOLO"}

        FGrid1.ColumnCount = intES.Length
        FGrid1.ColumnHeadersVisible = True
        FGrid1.RowHeadersVisible = False

        FGrid1.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ' These alignments are set before the shift, so ColumnCount - 1 is the title column and
        ' ColumnCount - 4 is "Codice".
        FGrid1.Columns(FGrid1.ColumnCount - 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        FGrid1.Columns(FGrid1.ColumnCount - 4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        FGrid1.AllowUserToResizeColumns = False
        FGrid1.AllowUserToResizeRows = False

        FGrid1.RowCount = 0
        For N = 0 To intES.Length - 1
            FGrid1.Columns(N).HeaderText = intES(N)
            FGrid1.Columns(N).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        FGrid1.Columns(FGrid1.ColumnCount - 1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        'IMPOSTA LO STILE
        Fonte(3, 8, 1, 0, 0)
        FGrid1.ColumnHeadersDefaultCellStyle.Font = Fnt
        FGrid1.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        intES = {"999", "000.000.000.000,00", "A ", "00", "000", "0000", "AAAAAAAAAAAAAAAAAAAA", "0000", ".", ""}
        For N = 0 To FGrid1.ColumnCount - 1
            FGrid1.Columns(N).Width = Grafica.wTesto(intES(N) & "0").Width
            ' The column after "Codice" gets a divider as wide as the column itself.
            If intES(N).StartsWith("AAA") Then
                FGrid1.Columns(N + 1).DividerWidth = FGrid1.Columns(N + 1).Width
            End If
            ' The "." separator is 3 px wide with a 3 px divider.
            If intES(N) = "." Then
                FGrid1.Columns(N).MinimumWidth = 2
                FGrid1.Columns(N).Width = 3
                FGrid1.Columns(N).DividerWidth = 3
            End If
        Next

        'Crea una colonna SELEZIONE, al primo posto
        Cls1.CreaColonnaSel()
        ' Read-only mode hides the selection column, its panel and the totals report.
        If SoloLettura Or NoModifiche Then
            FGrid1.Columns(0).Visible = False
            pnlCls1.Visible = False
            ReportTotali.Visible = False
        End If

        ' The title column takes whatever width remains.
        FGrid1.Columns(FGrid1.ColumnCount - 1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
    End Sub

    ''' <summary>
    ''' Builds the grid from lstQ: one row per sub, with group and subgroup header rows inserted
    ''' when the decoded title parts change. It then fixes the type markers, renumbers, appends the
    ''' trailing row and sums the amounts.
    ''' </summary>
    Private Sub GestioneSub()
        ' Chr(1) cannot match a decoded title, so the first group and subgroup always produce
        ' header rows, even when their text is empty.
        Dim SgOld As String = "" & Chr(1)
        Dim CpOld As String = "" & Chr(1)
        Dim Sg As String = ""
        Dim Cp As String = ""
        Dim P As String = ""
        Dim T As String = ""
        Dim S As String = ""
        Dim N As String = ""
        Dim Imp As String = ""
        Dim I As String = ""
        Dim G As String = ""

        FGrid1.RowCount = 0
        Dim A As Short
        Dim R As Short

        'SCRIVE GLI ELEMENTI DAL MODELLO UTILIZZANDO CORPO__GRUPPO E CORPO__SOTTOGRUPPO NEL CAMPO X MANTENERE IL VALORE
        For A = 1 To SubNum
            'CALCOLO TOTALI INCIDENZA SICUREZZA
            If SM(2) = "4" Then 'PER GRUPPO CORPO D'OPERA
                ' When SM(2) or SM(5) is "4", IncidenzeSM2 is called with the sub's amount, and
                ' the safety or labour value read back afterwards is stored, formatted and
                ' re-parsed, in TotRibInc row 2 or 3.
                frmFoglioLavoro.IncidenzeSM2(TotRibInc(0, A), 0)
                TotRibInc(2, A) = Val(vSicurezza.ToString(nMoneta(""), nfi))
            End If
            If SM(5) = "4" Then 'PER GRUPPO CORPO D'OPERA
                frmFoglioLavoro.IncidenzeSM2(TotRibInc(0, A), 0)
                TotRibInc(3, A) = Val(vManoDopera.ToString(nMoneta(""), nfi))
            End If
            ' The sub title is lstQ(A)(0, 0). ScomponeTitolo splits it into the group text (Cp),
            ' the subgroup text (Sg), the chapter text (I) and a code (N), the format
            ' RimuoveGruppi writes.
            I = lstQ(A)(0, 0).Value
            T = I
            N = ""
            ScomponeTitolo(Cp, Sg, I, N)

            P = ""
            ' The type marker comes from the raw title: without "©" it is measured ("M"), with "©"
            ' but no "¶" it is "C", and with both it stays blank until the backward pass below
            ' copies the header's § or #.
            If Not T.Contains("©") Then
                P = "M"
            Else
                If Not T.Contains("¶") Then P = "C"
            End If
            Imp = Formatta(TotRibInc(0, A), "", "")

            ' A new group text adds a group header with "?" in column 4. SgOld is reset, so the
            ' same subgroup text under a new group still gets its own header.
            If Cp <> CpOld Then
                FGrid1.Rows.Add()
                R = FGrid1.RowCount - 1
                CpOld = Cp
                SgOld = "" & Chr(1)
                FGrid1(10, R).Value = Cp
                FGrid1(4, R).Value = "?"
            End If
            If Sg <> SgOld Then
                FGrid1.Rows.Add()
                R = FGrid1.RowCount - 1
                SgOld = Sg
                FGrid1(10, R).Value = Sp & Sg
                FGrid1(5, R).Value = "?"
            End If

            ' Chapter titles are indented by two Sp and get "?" as the chapter placeholder that
            ' RinumeraCapitoli numbers.
            I = Sp & Sp & I
            S = "?"
            G = ""

            ' When the last subchapter is the lump-sum one, it gets C in the group column, no
            ' chapter number, and its title cut at þ. The safety one ("¥") gets S likewise.
            If A = SubNum And LavoriACorpo(lstQ(A)(0, 0).Value) Then
                G = "C"
                S = ""
                I = I.Split("þ")(0).Trim
            ElseIf A = SubNum And T.Contains("¥") Then
                G = "S"
                S = ""
                I = I.Trim
            End If
            ' Column 1 keeps A, the sub's original position; CambiaTitolo and RiscriveComputo
            ' later compare it with the new row position.
            FGrid1.Rows.Add(Nothing, A.ToString, Imp, P, G, "", S, N, "", "", I)
            R = FGrid1.RowCount - 1
            'SCRIVE GLI ELEMENTI DAL MODELLO IN GR E RIPULISCE LO STRING QisSub
            I = ""
            Imp = ""
            N = ""
            P = ""
        Next

        Dim Z As Short

        'Inserisce il Nr. solo nell'ultimo rigo e comunque rinumera
        For Z = FGrid1.RowCount - 1 To 0 Step -1
            If FGrid1(3, Z).Value = "M" Then FGrid1(7, Z).Value = ""
            ' Measured and lump-sum chapters, the closing C row and header rows (empty column 6)
            ' are skipped.
            If FGrid1(3, Z).Value = "M" Or FGrid1(3, Z).Value = "C" Or FGrid1(4, Z).Value = "C" Then Continue For
            If FGrid1(6, Z).Value = "" Then Continue For

            S = FGrid1(7, Z).Value 'Elimina dalla colonna nr. capitolo
            A = S.IndexOf("¶")

            N = S.Substring(A + 1 + 4)
            I = S.Substring(0, A)
            S = S.Substring(A + 1, 4).Trim

            P = "§"
            A = 4
            If S.Length = 4 Then
                P = "#"
                A = 5
            End If

            ' Rows from the chapter up to its header get the marker and lose columns 7 and 8. The
            ' header row receives the code N, and Z jumps to the header so the outer loop
            ' continues above the whole block.
            For R = Z To 0 Step -1
                FGrid1(3, R).Value = P
                FGrid1(7, R).Value = ""
                FGrid1(8, R).Value = ""
                If FGrid1(A, R).Value <> "" Then
                    FGrid1(7, R).Value = N
                    Z = R
                    Exit For
                End If
            Next

        Next

        RinumeraCapitoli()

        ' When NumSal > 0, the type and code columns are hidden.
        FGrid1.Columns(3).Visible = (NumSal = 0)
        FGrid1.Columns(7).Visible = (NumSal = 0)
        Dim LR As Short = FGrid1.RowCount - 1

        ' UltimoRigo(0) appends the blank trailing row unless the closing row is already last. The
        ' snapshot is then taken from whichever of the two ends the grid.
        UltimoRigo(0)
        LR = FGrid1.RowCount - 1
        UltimoSub = FGrid1(1, LR).Value
        ImportoUltimoRigo = FGrid1(2, LR).Value
        TipoCap = FGrid1(3, LR).Value
        SommaImporti()
    End Sub

    ''' <summary>
    ''' Colours row R and, if its number equals SubCor, makes it RigoSub with a GreenYellow number
    ''' cell.
    ''' </summary>
    Public Sub ColoraCelle(R As Short)
        Dim RSub As Short = -1

        If Val(FGrid1(1, R).Value) = SubCor Then RSub = R
        ' Numbered group rows get red cells with yellow text in columns 1 to 7, and numbered
        ' subgroup rows get cyan cells. Val("C") and Val("S") are 0, so closing rows stay
        ' uncoloured.
        If Val(FGrid1(4, R).Value) > 0 Then 'E' IL CORPO D'OPERA
            For C As Short = 1 To 7
                FGrid1(C, R).Style.BackColor = Color.Red
                FGrid1(C, R).Style.ForeColor = Color.Yellow
            Next
            FGrid1(3, R).Style.ForeColor = Color.Black
        End If

        If Val(FGrid1(5, R).Value) > 0 Then 'E' IL GRUPPO CORPO D'OPERA
            For C As Short = 1 To 7
                FGrid1(C, R).Style.BackColor = Color.Cyan
            Next
        End If
        ' Column 3, the clickable marker column, is yellow on every row except the trailing blank
        ' one (Tag "2").
        If FGrid1(0, R).Tag <> "2" Then FGrid1(3, R).Style.BackColor = Color.Yellow

        If RSub > -1 Then
            RigoSub = RSub
            FGrid1(1, R).Style.BackColor = Color.GreenYellow
        End If
    End Sub

    ''' <summary>
    ''' Shows the up arrow when a chapter exists above the current row and the down arrow when a
    ''' block of the same or a higher level follows before the closing row. Both arrows are hidden
    ''' when the current row is off-screen or is the last row.
    ''' </summary>
    Private Sub MuoveFrecce()
        If SoloLettura Or NoModifiche Then Exit Sub
        Dim R As Short = -1
        Dim Y As Short
        Dim H As Short = btnMove1.Height
        If FGrid1.CurrentCell IsNot Nothing Then R = FGrid1.CurrentCell.RowIndex
        If R = -1 Then Exit Sub

        R = FGrid1.CurrentCell.RowIndex
        ' GetCellDisplayRectangle returns an empty rectangle for a row that is scrolled out of
        ' view, so Y = 0 hides both arrows.
        Y = FGrid1.GetCellDisplayRectangle(10, R, True).Y
        If Y = 0 Then
            btnMove1.Visible = False
            btnMove2.Visible = False
            Exit Sub
        End If

        Y += FGrid1.Top
        Dim Q As Short = Y + FGrid1.Rows(R).Height / 2
        Dim M1 As Boolean = False
        Dim M2 As Boolean = False

        If R <> FGrid1.RowCount - 1 Then
            'VERIFICA IL Y DEL CURRENT CELL, SE CI SONO I RIGHI SOPRA O SOTTO PER MUOVERE IL GRUPPO O SOTTOGRUPPO
            For J As Short = R - 1 To 0 Step -1
                If FGrid1(6, J).Value <> "" Then
                    M1 = True
                    Exit For
                End If
            Next
            ' Downward, the scan stops at a closing C or S row. Group follows group, subgroup
            ' follows group or subgroup, and chapter follows chapter, where "follows" means
            ' anywhere below before that stop.
            For J As Short = R + 1 To FGrid1.RowCount - 1
                If FGrid1(4, J).Value = "C" Or FGrid1(4, J).Value = "S" Then
                    Exit For
                ElseIf FGrid1(4, R).Value <> "" And FGrid1(4, J).Value <> "" Then
                    M2 = True
                    Exit For
                ElseIf FGrid1(5, R).Value <> "" And FGrid1(4, J).Value <> "" Then
                    M2 = True
                    Exit For
                ElseIf FGrid1(5, R).Value <> "" And FGrid1(5, J).Value <> "" Then
                    M2 = True
                    Exit For
                ElseIf FGrid1(6, R).Value <> "" And FGrid1(6, J).Value <> "" Then
                    M2 = True
                    Exit For
                End If
            Next
        End If
        btnMove1.Visible = M1
        btnMove2.Visible = M2
    End Sub

    Private Sub CorpoGruppo(R As Short, I As Short)
        Dim TipoCap As String = FGrid1(3, R).Value
        Dim A As String = ""
        Dim X As String = FGrid1(7, R).Value
        If TipoCap = "" Then
            If I = 4 Then TipoCap = "§" Else TipoCap = "#"
        Else
            TipoCap = ""
        End If

        For Y As Short = R To FGrid1.RowCount - 1
            If Y > R Then
                If FGrid1(I, Y).Value <> "" Or FGrid1(4, Y).Value <> "" Then Exit Sub
            End If
            ' Column 8 parks the codes: each row's code is moved from column 7 to column 8, except
            ' that when turning on, row R takes its code back from column 8.
            A = FGrid1(7, Y).Value
            FGrid1(7, Y).Value = ""
            If Y = R Then
                If TipoCap <> "" Then
                    FGrid1(7, Y).Value = FGrid1(8, Y).Value
                    A = ""
                End If
            End If
            If A <> "" Then FGrid1(8, Y).Value = A
            FGrid1(3, Y).Value = TipoCap
            If TipoCap = "" And FGrid1(6, Y).Value <> "" Then FGrid1(3, Y).Value = "M"
        Next
    End Sub

    Private Sub CorpoGruppoold(R As Short, C As Short)
        'C = 0 Gruppo, altrimenti SottoGruppo
        'Se tutti i capitoli sono CdO si mette nel rigo del SottoGruppo il #
        'Quando si mette §, tutti i capitoli del Gruppo diventano Corpo d'Opera
        Dim TipoCap As String = FGrid1(3, R).Value
        Dim A As String

        ' For a group, the marker flips between § and blank, and the rows below up to the next
        ' group or the last row get § or blank (subgroups) or the carried marker (chapters).
        If C = 0 Then 'dà inizio o cede al prodotto di un Gruppo Corpo d'Opera
            If TipoCap <> "§" Then
                TipoCap = "§"
                FGrid1(3, R).Value = TipoCap
            Else
                TipoCap = "M"
                FGrid1(3, R).Value = "" 'FONDAMENTALE PER NON PERDERE IL COLORE DI BACKGROUND DELLA RIGA---
            End If

            'DIVENTA MATERIA COMUNE----------------------------------------------
            For I As Short = R + 1 To FGrid1.RowCount - 1
                If I = FGrid1.RowCount - 1 Then Exit For

                If FGrid1(4, I).Value <> "" Then Exit For 'DEVE USCIRE O C'E' UN SOTTOGRUPPO O PORTA I CAPITOLI A MISURA

                If FGrid1(5, I).Value <> "" Then
                    FGrid1(3, I).Value = ""
                    If TipoCap = "§" Then FGrid1(3, I).Value = "§"
                Else
                    FGrid1(3, I).Value = TipoCap
                End If
            Next

        Else
            ' A subgroup inside a § group cannot change; CorpoGruppoSub with Flag -1 only shows
            ' the message.
            If TipoCap = "§" Then
                A = "Non Impossibile modificare perchè questo Sottogruppo, unitamente ai suoi Capitoli, è un componente di un solo Corpo d'Opera rappresentato dal Gruppo cui appartiene."
                A &= vbCrLf & "Se necessario occore moficare prima il Gruppo."
                CorpoGruppoSub(A, -1)
            Else
                If TipoCap <> "#" Then
                    A = "Con questa operazione si vuole che l'intero SottoGruppo, unitamente ai suoi Capitoli, venga considerato un UNICO Corpo d'Opera."
                    A &= vbCrLf & "L'accettazione sarà confermata con l'apposizione, in questa colonna, del carattere ""#"", in corrispondenza del SottoGruppo e di tutti i Capitoli ad esso associati."
                    A &= vbCrLf & "Si ricorda che i primi righi scritti all'inizio del primo capitolo del raggruppamento (prima del primo articolo), saranno considerati ESTENSIONE del Titolo del Corpo d'Opera."
                    TipoCap = "#"
                    FGrid1(3, R).Value = TipoCap 'FONDAMENTALE PER NON PERDERE IL COLORE DI BACKGROUND DELLA RIGA

                Else
                    A = "A seguito di questa operazione il SottoGruppo non sarà più un UNICO Corpo d'Opera."
                    A &= vbCrLf & "L'accettazione sarà confermata dalla rimozione del carattere ""#"" dal SottoGruppo e dai Capitoli ad esso associati, e questi ultimi saranno considerati ""a Misura"" e, quindi, siglati con la ""M""."

                    TipoCap = "M"
                    FGrid1(3, R).Value = ""
                End If

                ' Otherwise the subgroup flips between # and blank, and its chapters up to the
                ' next header, or up to the row before the last, get # or "M".
                For I As Short = R + 1 To FGrid1.RowCount - 1
                    If I = FGrid1.RowCount - 1 Then Exit Sub
                    If FGrid1(4, I).Value <> "" Then
                        Exit Sub
                    End If
                    If FGrid1(5, I).Value <> "" Then
                        Exit Sub
                    Else
                        FGrid1(3, I).Value = TipoCap
                    End If
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' When Flag is 0, Not 0 is True, so the message is asked as a Yes/No question: Yes returns
    ''' with Flag still 0 and No sets -1. When Flag is -1, Not -1 is 0, so the message is only shown
    ''' and Flag stays -1. Because Not is bitwise, Flag = 1 gives -2 and asks as well.
    ''' </summary>
    Private Sub CorpoGruppoSub(A As String, Optional ByRef Flag As Short = 0)
        If Not Flag Then
            If MsgBox(A & vbCrLf & vbCrLf & "Continuare ?", vbYesNo) = vbYes Then
                Exit Sub
            End If
        Else
            If A <> "" Then MsgBox(A)
        End If
        Flag = -1
    End Sub

    Public Sub AggiungiCapitolo(Index As Integer, Optional T As String = "", Optional X As Short = 0)
        ' Works from the current cell, so a current cell must exist.
        Dim R As Short = FGrid1.CurrentCell.RowIndex
        'T Titolo del Capitolo
        'X Nr. del Capitolo da assegnare

        Select Case Index
            Case 0 'Gruppo
                ' Starting from a chapter directly under a subgroup, or from a subgroup, R steps
                ' up one row. At a group row or the last row, a measured "?" chapter is inserted
                ' first. The subgroup and group are then inserted at the same R, so they end up in
                ' order group, subgroup, chapter.
                If FGrid1(6, R).Value <> "" AndAlso FGrid1(5, R - 1).Value <> "" Then R -= 1
                If FGrid1(5, R).Value <> "" Then R -= 1
                If FGrid1(4, R).Value <> "" Or R = FGrid1.RowCount - 1 Then
                    FGrid1.Rows.Insert(R)
                    FGrid1(6, R).Value = "?"
                    FGrid1(3, R).Value = "M"
                End If
                FGrid1.Rows.Insert(R)
                FGrid1(5, R).Value = "?"
                FGrid1.Rows.Insert(R)
                FGrid1(4, R).Value = "?"
            Case 1 'SottoGruppo
                ' From a group row the new subgroup goes below it; from a chapter directly under a
                ' subgroup it goes above that subgroup. At a subgroup or the last row, a "?"
                ' chapter is inserted first, so the new subgroup is never empty.
                If FGrid1(4, R).Value <> "" Then R += 1
                If FGrid1(6, R).Value <> "" And FGrid1(5, R - 1).Value <> "" Then R -= 1
                If FGrid1(5, R).Value <> "" Or R = FGrid1.RowCount - 1 Then
                    FGrid1.Rows.Insert(R)
                    FGrid1(6, R).Value = "?"
                    FGrid1(3, R).Value = "M"
                End If
                FGrid1.Rows.Insert(R)
                FGrid1(5, R).Value = "?"
            Case 2 'Nuovo Capitolo
                ' From a group row R moves two rows, past its subgroup header; from a subgroup it
                ' moves one row. The new chapter therefore lands right under the header.
                If Val(FGrid1(4, R).Value) > 0 Then R += 2
                If FGrid1(5, R).Value <> "" Then R += 1
                FGrid1.Rows.Insert(R)
                FGrid1(6, R).Value = "?"
                FGrid1(3, R).Value = "M"
        End Select
        ' Renumbering turns the "?" placeholders into numbers; T, if given, is written as the
        ' title of the last row when that row is a chapter.
        RinumeraCapitoli(T)

        If Incremento = 0 Then
            FGrid1.CurrentCell = FGrid1(10, R)
            FEdit.CellaGrigliaAttiva(10, R)
        End If

        ' X > 0 marks a chapter brought in from outside. Column 1 gets X, and RiscriveComputo
        ' treats any X above SubNum as a new chapter whose data comes from its own grid.
        If X > 0 Then
            FGrid1(1, R).Value = X.ToString
            FGrid1(10, R).Value = Sp & Sp & T
            FGrid1.Rows(R).DefaultCellStyle.BackColor = FGrid1.GridColor
        End If

        FGrid1.CurrentCell = FGrid1(10, R)
        FEdit.CellaGrigliaAttiva(10, R)
        FMenu.lbSalva.Enabled = True
        FMenu.lbAnnulla.Enabled = True
    End Sub

    ''' <summary>
    ''' Numbers group rows 01, 02…, subgroups 01… within each group and chapters 001… within each
    ''' subgroup. C carries the nearest header's marker down to its members. For example, "?" rows
    ''' in order group, subgroup, chapter, chapter, subgroup, chapter become 01, 01, 001, 002, 02,
    ''' 001.
    ''' </summary>
    Private Sub RinumeraCapitoli(Optional D As String = "")
        Dim Nu As Short = 0
        Dim Na As Short = 0
        Dim Ng As Short = 0
        Dim C As String = ""

        For R As Short = 0 To FGrid1.RowCount - 1
            Dim I As String = FGrid1(10, R).Value
            If I Is Nothing Then I = ""
            I = I.Trim

            ' Closing C and S rows keep their letter and are not numbered, but they are still
            ' coloured below.
            If Not (FGrid1(4, R).Value = "C" Or FGrid1(4, R).Value = "S") Then

                If FGrid1(4, R).Value <> "" Then
                    Nu = Nu + 1
                    '-------------------------
                    FGrid1(4, R).Value = Nu.ToString("00")
                    '-----------------------
                    C = FGrid1(3, R).Value
                    Na = 0
                    Ng = 0
                End If

                ' A subgroup takes its group's non-empty marker and then becomes the source for
                ' its own chapters.
                If FGrid1(5, R).Value <> "" Then
                    If C <> "" Then FGrid1(3, R).Value = C
                    Na = Na + 1
                    FGrid1(5, R).Value = Na.ToString("00")

                    Ng = 0
                    C = FGrid1(3, R).Value
                End If

                If FGrid1(6, R).Value <> "" Then
                    Ng = Ng + 1
                    FGrid1(6, R).Value = Ng.ToString("000")

                    If C <> "" Then FGrid1(3, R).Value = C
                    ' A chapter under headers with no marker loses a stale § or # and becomes
                    ' measured.
                    If C = "" And (FGrid1(3, R).Value = "§" Or FGrid1(3, R).Value = "#") Then FGrid1(3, R).Value = "M"
                    If D <> "" And R = FGrid1.RowCount - 1 Then
                        FGrid1(10, R).Value = Sp & Sp & D
                    End If
                End If
            End If
            ' Colouring also refreshes RigoSub, because the current sub's row can move.
            ColoraCelle(R)
        Next
    End Sub

    Public Sub EliminaRighi()
        ' If row 0 has no number in column 4, a "?" group header is inserted at the top, so every
        ' block that follows belongs to a group.
        If Val(FGrid1(4, 0).Value) = 0 Then 'CONTROLLO SE IL PRIMO SOTTOGRUPPO NON E' NUMERATO
            FGrid1.Rows.Insert(0)
            FGrid1(4, 0).Value = "?"
        End If

        ' Z stops before the trailing row. RSub gets the index of every group row plus the
        ' sentinel Z + 1, so each group spans RSub(A) to RSub(A + 1).
        Dim Z As Short = FGrid1.Rows.Count - 2 'RIGO NERO FINALE
        Dim W As Short = 10 'COLONNA TITOLO
        Dim V As Short = 2 'RIGO ATTIVO
        Dim RSub(-1) As Short
        Dim RSubX As Short = -1
        Dim I As Short

        For I = 0 To Z
            If FGrid1(4, I).Value <> "" Then
                RSubX += 1
                ReDim Preserve RSub(RSubX)
                RSub(RSubX) = I
            End If
        Next
        RSubX += 1
        ReDim Preserve RSub(RSubX)
        RSub(RSubX) = Z + 1

        Dim TC As Short
        Dim TG As Short
        For A As Short = RSub.Length - 2 To 0 Step -1
            Z = RSub(A + 1)
            TC = 0
            TG = 0
            For I = Z To RSub(A) Step -1
                If Val(FGrid1(6, I).Value) > 0 Then
                    TG += 1
                ElseIf Val(FGrid1(5, I).Value) > 0 Then
                    ' A subgroup with no chapter beneath it gets a "?" chapter; a group with no
                    ' subgroup (TC = 0) gets a "?" subgroup and a "?" chapter.
                    If TG = 0 Then
                        FGrid1.Rows.Insert(I + 1)
                        FGrid1(6, I + 1).Value = "?"
                    End If
                    TG = 0
                    TC += 1
                Else
                    If I = RSub(A) Then
                        If TC = 0 Then
                            FGrid1.Rows.Insert(I + 1)
                            FGrid1(6, I + 1).Value = "?"
                            FGrid1.Rows.Insert(I + 1)
                            FGrid1(5, I + 1).Value = "?"
                        End If
                    End If
                End If
            Next
        Next
        RinumeraCapitoli()
        ' UltimoRigo(1) adds the trailing row again if it is missing, then totals are recomputed
        ' and the editor moves to row 2, the title of the first chapter.
        UltimoRigo(1)
        SommaImporti()
        FGrid1.CurrentCell = FGrid1(W, V)
        FEdit.CellaGrigliaAttiva(W, V)
        FMenu.lbSalva.Enabled = True
        FMenu.lbAnnulla.Enabled = True
    End Sub

    ''' <summary>
    ''' Scans bottom-up, skipping the last row. Chapter amounts accumulate per subgroup (TotCdO),
    ''' per group (TotProg) and overall (TotComp). Because chapters are met before their header,
    ''' each header gets its block's sum; chapters of 100 and 50 under one subgroup show 150 there.
    ''' </summary>
    Public Sub SommaImporti()
        Dim TotComp As Double = 0
        Dim TotProg As Double = 0
        Dim TotGr As Double = 0
        Dim TotCdO As Double = 0

        Dim T1 As String = "0,00"
        Dim T2 As String = "0,00"

        ' Fonte sets Fnt, which is applied to the chapter amount cells below.
        Fonte(0, 8, 0, 0, 0)
        For R As Short = FGrid1.RowCount - 2 To 0 Step -1
            If FGrid1(5, R).Value <> "" Then
                FGrid1(2, R).Value = Formatta(TotCdO, "", "")
                TotCdO = 0
            End If

            If FGrid1(4, R).Value <> "" Then
                FGrid1(2, R).Value = Formatta(TotProg, "", "")
                TotProg = 0
                FGrid1(2, R).Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            End If

            If FGrid1(6, R).Value <> "" Then
                Dim Imp As Double = Val(CompattaMoneta(FGrid1(2, R).Value))
                TotComp += Imp
                TotProg += Imp
                TotCdO += Imp
                ' Only chapters whose selection cell has Tag "1" count towards the second status
                ' total.
                If FGrid1(0, R).Tag = "1" Then 'Calcola per Corpo d'Opera
                    TotGr += Val(CompattaMoneta(FGrid1(2, R).Value))
                End If
                FGrid1(2, R).Style.Font = Fnt
                FGrid1(2, R).Style.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
        Next

        ' A zero total shows "0,00" rather than a formatted zero.
        If TotComp <> 0 Then T1 = Formatta(TotComp, "", "")
        If TotGr <> 0 Then T2 = Formatta(TotGr, "", "")
        ssComputo.Text = T1
        ssCapitoli.Text = T2
    End Sub

    ''' <summary>
    ''' Turns the grid back into one row per chapter by folding group and subgroup data into each
    ''' chapter title. For example, group 01 "OPERE", subgroup 02 "SCAVI" and measured chapter 003
    ''' "SCAVO" give "OPERE", Chr(160), "/SCAVI", Chr(160), "/SCAVOþ010203".
    ''' </summary>
    Private Sub RimuoveGruppi()
        Dim R As Short

        Dim N As String = ""
        Dim Ns As String = ""
        Dim S As String = ""
        Dim Tg As String = ""
        Dim Ts As String = ""
        Dim Gn As String = ""
        Dim Cn As String = ""
        For R = 0 To FGrid1.RowCount - 1
            ' The lump-sum row gets the fixed title "LAVORI A CORPOþ", and the pass stops there.
            If FGrid1(4, R).Value = "C" Then
                FGrid1(10, R).Value = "LAVORI A CORPOþ"
                Exit For
            End If
            Dim A As String = FGrid1(3, R).Value
            Dim Rf As String = FGrid1(7, R).Value
            Dim P As String = FGrid1(10, R).Value
            If Rf Is Nothing Then Rf = ""
            If P Is Nothing Then P = ""

            FGrid1.Rows(R).Visible = True
            ' The safety chapter closes the list under the last subgroup; the "¥" after its
            ' numbers is what the totals read into CapitoliSicurezza.
            If FGrid1(4, R).Value = "S" Then
                ' The safety row is numbered one past the last chapter of the subgroup: after
                ' chapter 003 it gets 04.
                FGrid1(10, R).Value = Tg & Chr(160) & "/" & Ts & Chr(160) & "/" & P.Trim & "þ" & Gn & Ns & (Val(Cn) + 1).ToString("00") & "¥"
                Exit For
            End If
            ' A group sets Gn and Tg, and under § it starts S with "¶", the group number, two
            ' spaces and its code. A subgroup sets Ns and Ts, keeps S only under a § group, and
            ' under # replaces it with "¶", group and subgroup numbers and its code.
            If FGrid1(4, R).Value <> "" Then
                S = ""
                N = FGrid1(4, R).Value
                Gn = N
                Tg = P.Trim
                If A = "§" Then S = "¶" & N & Space(2) & Rf.Trim
            End If
            If FGrid1(5, R).Value <> "" Then
                If A <> "§" Then S = ""
                Ns = FGrid1(5, R).Value
                Ts = P.Trim
                If A = "#" Then S = "¶" & Gn & Ns & Rf.Trim
            End If
            If FGrid1(6, R).Value <> "" Then
                N = FGrid1(10, R).Value
                If N Is Nothing Then N = ""
                ' This is the title format GestioneSub decodes: group, Chr(160), /, subgroup,
                ' Chr(160), /, chapter, þ, the group, subgroup and chapter numbers the print reads
                ' (two digits each). Then come © and the chapter reference unless measured, then
                ' the group marker.
                Cn = FGrid1(6, R).Value
                Dim Pr As String = Tg & Chr(160) & "/" & Ts & Chr(160) & "/" & N.Trim & "þ" & Gn & Ns & Val(Cn).ToString("00")
                N = FGrid1(7, R).Value
                If N Is Nothing Then N = ""

                If A <> "M" Then Pr &= "©" & N.Trim
                If S <> "" Then Pr &= N & S
                FGrid1(10, R).Value = Pr
            End If
        Next
        ' Backward, so RemoveAt does not skip the row that moves up. The trailing blank row is
        ' removed too, and the lump-sum C row and the safety S row stay.
        For R = FGrid1.RowCount - 1 To 0 Step -1 'RIMUOVE TUTTI I SERVITORI DEI GRUPPI
            If FGrid1(4, R).Value = "C" Or FGrid1(4, R).Value = "S" Then Continue For
            If FGrid1(6, R).Value = "" Then FGrid1.Rows.RemoveAt(R)
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the worksheet data in the new chapter order. Each old chapter grid is moved to its
    ''' new position, items are renumbered globally, summary rows are rebuilt, and references
    ''' between chapters are re-pointed.
    ''' </summary>
    Public Sub RiscriveComputo()
        Dim SubTitolo() As String = Nothing
        Dim Flag As Short = 0
        ' CambiaTitolo returns Flag 0 for no change, 1 when only titles changed, and -1 for
        ' structural changes such as order, additions, removals or a "©" switch.
        CambiaTitolo(Flag, SubTitolo)

        ' A title-only change is saved directly; Flag is reset to 0, so the next line exits.
        If Flag = 1 Then 'TITOLO CORPO D'OPERA CAMBIATO
            frmFoglioLavoro.SalvaComputo(-1, "")
            Flag = 0
        End If
        If Flag = 0 Then Exit Sub 'non ci sono delle correzioni oltre al titolo del Corpo d'Opera

        ' The current summary grid is copied out through the clipboard as text lines, so the
        ' original rows stay reachable by old item index; the grid is then cut down to one row.
        Dim appoggio(-1) As String
        GrRiepiloghi.SelectAll()
        Clipboard.SetDataObject(GrRiepiloghi.GetClipboardContent())
        appoggio = Clipboard.GetText.Split(vbLf)
        GrRiepiloghi.RowCount = 1

        Dim S1 As String
        Dim S As String
        Dim RSubCor As Short
        Dim CCor As Short
        ' NuovoCor maps an old chapter index to its new position; 0 means not placed yet.
        Dim NuovoCor(SubNum) As Short

        Dim R As Short
        Dim C As Short
        Dim OldCor As Short

        frmFoglioLavoro.GrCapitoli.RowCount = 0
        ' L holds the old chapter grids, because lstQ is re-created below with one entry per grid
        ' row.
        Dim L() As DataGridView = lstQ.Clone
        Flag = FGrid1.RowCount
        ReDim StringaRif(0)
        If Flag > SubNum Then ReDim Preserve frmFoglioLavoro.NumPrezSub(Flag)
        ReDim lstQ(Flag)

        lstQ(0) = New DataGridView
        lstQ(0).AllowUserToAddRows = False
        lstQ(0).ColumnCount = ColListaQ

        Dim Nv As Short = 0
        Dim Lx As Short = 0
        Dim RCor As Short = 0
        Dim ix As Short = 0
        ' The current sub is remembered by its old index so it can be found again in the new
        ' order.
        Dim OldCor1 As Short = SubCor
        SubCor = 0
        For R = 0 To FGrid1.RowCount - 1

            frmFoglioLavoro.GrCapitoli.Rows.Add((R + 1).ToString)
            lstQ(R + 1) = New DataGridView
            lstQ(R + 1).AllowUserToAddRows = False
            frmFoglioLavoro.Controls.Add(lstQ(R + 1))
            lstQ(R + 1).ColumnCount = ColListaQ

            OldCor = Val(FGrid1(1, R).Value)
            C = 0
            ' A row with no old chapter gets a new grid holding only its title and a fixed second
            ' row.
            If OldCor = 0 Then
                lstQ(R + 1).Rows.Add(SubTitolo(R + 1))
                ReDim Preserve StringaRif(R + 1)
                lstQ(R + 1).Rows.Add("", Chr(15))
            Else
                ' An existing chapter's grid is reused whole. For old indices within SubNum it is
                ' retitled and its new position is recorded in NuovoCor.
                lstQ(R + 1) = L(OldCor)

                'DICHIARAZIONI E INSERIMENTI DEL NUOV INDICE RELATIVI AL CORPO D'OPERA, MODIFICATI PER EFFETTO DEI GRUPPI
                If OldCor <= SubNum Then
                    lstQ(R + 1)(0, 0).Value = SubTitolo(R + 1)
                    NuovoCor(OldCor) = R + 1
                End If
                ReDim Preserve StringaRif(R + 1)
                'OLDCOR E ' IL CORPO D'OPERA -----
                For Z As Short = 1 To lstQ(R + 1).RowCount - 1
                    S = lstQ(R + 1)(0, Z).Value 'Z' IL RIGO CONTENENTE LA VOCE ORIGINALE----
                    Lx += 1
                    ' On item rows the first five characters are the global item number. RCor
                    ' (that number minus numPrez) picks the original summary line, and Nv
                    ' renumbers items in the new order. CCor is fixed at the chapter's first item:
                    ' number 12, numPrez 0 and Nv 5 give CCor 7, so later references inside this
                    ' chapter shift by 7.
                    If RigoSpeciale(NoEditR.C, S) Then
                        'RCOR= RIGO CHE INIZIA IL CORPO D'OPERA----
                        RCor = Val(S.Substring(0, 5)) - frmFoglioLavoro.numPrez
                        Nv += 1 'CONTEGGIO DELLA VOCE
                        ix = Val(S.Substring(0, 5))
                        If C = 0 Then
                            CCor = Val(ix) - Nv - frmFoglioLavoro.numPrez 'Serve a recuperare l'indice del rigo origine
                            C = 1
                        End If

                        If OldCor <= SubNum Then
                            GrRiepiloghi.Rows.Add(appoggio(RCor).Trim.Split(vbTab)) 'INSERIRE LE VOCI ORIGINALI---
                        Else
                            GrRiepiloghi.Rows.Add()
                        End If
                        '-----------------------------------------------------------------------------------------
                        'INSERIAMO ALLA PRIMACOLONNA E INCREMENTIAMO IL NUOVO NR. DELLA VOCE----
                        Dim Xz As Short = Nv + frmFoglioLavoro.numPrez
                        S1 = Xz.ToString
                        S1 = Space(5 - S1.Length) & S1
                        S = S1 & Space(chrPos(4) - S1.Length - 1) & Sgn & S.Substring(chrPos(4))

                        RCor = Nv
                        S1 = Nv.ToString
                        ' Summary columns: 0 new item number, 5 row within the chapter, 4 new
                        ' chapter number.
                        GrRiepiloghi(0, RCor).Value = Nv.ToString
                        GrRiepiloghi(5, RCor).Value = Lx.ToString
                        GrRiepiloghi(4, RCor).Value = (R + 1).ToString

                        If OldCor > SubNum Then
                            'SE OLDCORPO è MAGGIORE DEL NUMERO DI SOTTOGRUPPI TOTALI VUOL DIRE CHE E' UN CAPITOLO NUOVO
                            Articolo = lstQ(R + 1)(1, Z).Value
                            Indice = lstQ(R + 1)(2, Z).Value
                            Dim SubPr As String = lstQ(R + 1)(4, Z).Value
                            Dim CapPr As String = lstQ(R + 1)(5, Z).Value
                            GrRiepiloghi(2, RCor).Value = Articolo.Split("¶")(0)
                            GrRiepiloghi(17, RCor).Value = Articolo.Split("¶")(1)
                            Articolo = Articolo.Split("¶")(0)
                            GrRiepiloghi(16, RCor).Value = Indice
                            GrRiepiloghi(6, RCor).Value = lstQ(R + 1)(4, Z).Value
                            GrRiepiloghi(7, RCor).Value = lstQ(R + 1)(6, Z).Value

                            ' The row text in column 3 is split at "/" into at least seven parts.
                            ' Parts 0 to 2 go to summary columns 3, 8 and 9, and parts 3 to 6 end
                            ' the ListaCorretti line. CapPr is split at "¥": part 0 goes to column
                            ' 14 and part 1 to column 15.
                            Dim Ln As String = lstQ(R + 1)(3, Z).Value
                            Dim U1 As String = ""
                            Dim U2 As String = Ln.Split("/")(0)
                            Dim U3 As String = Ln.Split("/")(1)
                            Dim U4 As String = Ln.Split("/")(2)
                            Dim U5 As String = Ln.Split("/")(3)
                            Dim U6 As String = Ln.Split("/")(4)
                            Dim U7 As String = Ln.Split("/")(5)
                            Dim U8 As String = Ln.Split("/")(6)
                            GrRiepiloghi(3, RCor).Value = U2
                            GrRiepiloghi(8, RCor).Value = U3
                            GrRiepiloghi(9, RCor).Value = U4

                            'ESEGUIRE SPLIT PER COMPORRE LE VARIE PARTI DI lstQ E INSERIRLE IN GRRIEPILOGHI
                            Dim T1 As String = CapPr.Split("¥")(1)
                            Dim T2 As String = lstQ(R + 1)(7, Z).Value
                            CapPr = CapPr.Split("¥")(0)
                            GrRiepiloghi(14, RCor).Value = CapPr
                            GrRiepiloghi(15, RCor).Value = T1
                            GrRiepiloghi(18, RCor).Value = T2

                            ' ListaCorretti gets a key line "Indice¶Articolo¶column-17" and a
                            ' tab-separated data line, only the first time a key is met.
                            Dim STitle As String = Indice + "¶" + Articolo + "¶" + GrRiepiloghi(17, RCor).Value
                            Dim XIndex As Short = ListaCorretti.IndexOf(STitle)
                            If XIndex = -1 Then

                                ListaCorretti.Add(STitle)
                                U1 = ""
                                STitle = U1 & vbTab & vbTab & U2 & vbTab & vbTab & vbTab & SubPr & vbTab & vbTab & U3 & vbTab & U4 & vbTab & vbTab & vbTab & vbTab & vbTab & CapPr & vbTab & vbTab & vbTab & vbTab & T2 & vbTab & U5 & vbTab & U6 & vbTab & U7 & vbTab & U8
                                ListaCorretti.Add(STitle.TrimEnd())
                            End If
                        End If

                    End If
                    ' On reference rows, FunzioniRif is called with "§" to read the "n" (item) and
                    ' "c" (chapter) fields, and with a value to write them. References into the
                    ' same old chapter move with it, shifted by CCor.
                    If RigoSpeciale(NoEditR.Q, S) Then
                        ix = Val(FunzioniRif(S, "n", "§")) - CCor
                        If Val(FunzioniRif(S, "c", "§")) = OldCor Then
                            'Inserire i nuovi dati senza nessun controllo
                            FunzioniRif(S, "c", (R + 1).ToString)
                            FunzioniRif(S, "n", Format(ix, ""))
                            frmFoglioLavoro.StringaRiferimenti(S, RCor + frmFoglioLavoro.numPrez, 0)
                        Else
                            'Solo quando esiste già
                            RSubCor = Val(FunzioniRif(S, "c", "§"))
                            ' References to another chapter are kept as they are if that chapter
                            ' did not move. They are annulled if it is not placed yet or is placed
                            ' after this one. Otherwise the item is re-based: item 15 in old
                            ' chapter 2 with NumPrezSub(1) = 10 is 5 into the chapter, and with
                            ' NpS(new - 1) = 0 it becomes 5.
                            If NuovoCor(RSubCor) = RSubCor Then
                                frmFoglioLavoro.StringaRiferimenti(S, RCor + frmFoglioLavoro.numPrez, 0)
                            ElseIf NuovoCor(RSubCor) = 0 Or NuovoCor(RSubCor) > R + 1 Then
                                frmFoglioLavoro.QuantitàVoce_Annullata(S, R + 1, Z, "")
                            Else
                                ix = Val(FunzioniRif(S, "n", "§"))
                                Dim Du As Short = ix - frmFoglioLavoro.NumPrezSub(Val(FunzioniRif(S, "c", "§")) - 1)
                                ix = NpS(Val(NuovoCor(RSubCor)) - 1) + Du
                                FunzioniRif(S, "n", Format(ix, ""))
                                FunzioniRif(S, "c", Format(NuovoCor(RSubCor), ""))
                                frmFoglioLavoro.StringaRiferimenti(S, RCor + frmFoglioLavoro.numPrez, 0)
                            End If
                        End If
                    End If
                    ' The rewritten row text is stored back.
                    lstQ(R + 1)(0, Z).Value = S
                Next
            End If
            Lx = 0
        Next

        'AGGIORNA LA CONTABILITA'----------------------
        For R = 0 To FGrid1.RowCount - 1
            If Val(FGrid1(1, R).Value) = OldCor1 Then
                SubCor = R + 1
                Exit For
            End If
        Next
        ' If the old current sub no longer exists, chapter 1 becomes current.
        If SubCor = 0 Then SubCor = 1 'OLDCOR = 0 CORRISPONDE AL SOLO COMPUTO SICUREZZA

        ' The worksheet takes the new cumulative counts, the current chapter grid and the new
        ' chapter count before it refreshes.
        frmFoglioLavoro.NumPrezSub = NpS
        frmFoglioLavoro.GrSub = lstQ(SubCor)

        SubNum = FGrid1.RowCount
        Flag = frmFoglioLavoro.GrCapitoli.RowCount
        frmFoglioLavoro.GrCapitoli.CurrentCell = Nothing
        frmFoglioLavoro.AggiornaComputo(False, True)

    End Sub

    ''' <summary>
    ''' Compares each grid row with its old chapter, builds NpS and the new titles, and sets Flag:
    ''' -1 for structural change, 1 when only decoded title parts differ, unchanged otherwise. On -1
    ''' it reorders datiSub to the new positions.
    ''' </summary>
    Private Sub CambiaTitolo(ByRef Flag As Short, ByRef SubTitolo() As String)
        Dim OldSubTitolo(,) As Object
        Dim R As Short
        Dim Corpo As Short
        Dim F As Short

        'ALLINEA A 0 ----------------------------------------------
        Dim UB As Short = UBound(frmFoglioLavoro.datiSub, 1)
        Dim datiS(UB, FGrid1.RowCount) As Object

        ReDim NpS(FGrid1.RowCount)

        ReDim OldSubTitolo(UB, FGrid1.RowCount)
        ReDim SubTitolo(FGrid1.RowCount)
        For R = 0 To FGrid1.RowCount - 1
            Corpo = Val(FGrid1(1, R).Value)
            ' Flag becomes -1 when a row has no old chapter or one beyond SubNum, when a chapter
            ' sits at a new position, or when the grid ends with fewer rows than SubNum (chapters
            ' removed).
            If Corpo = 0 Or Corpo > SubNum Then Flag = -1
            Dim L As Short = 0
            ' L is the old chapter's item count, taken from differences in NumPrezSub. With
            ' NumPrezSub = {0, 4, 9} and new order old 2 then old 1, NpS becomes {0, 5, 9}.
            If Corpo > 0 Then L = frmFoglioLavoro.NumPrezSub(Corpo) - frmFoglioLavoro.NumPrezSub(Corpo - 1)
            NpS(R + 1) = NpS(R) + L
            If Corpo <> R + 1 Then Flag = -1
            If R = FGrid1.Rows.Count - 1 And R < SubNum - 1 Then Flag = -1

            If Corpo > 0 And Corpo <= SubNum Then
                For F = 0 To UB
                    OldSubTitolo(F, R + 1) = frmFoglioLavoro.datiSub(F, Corpo)
                Next
            End If

            SubTitolo(R + 1) = FGrid1(10, R).Value

            Dim CTi1 As String = ""
            Dim CTi2 As String = ""
            Dim CSt1 As String = ""
            Dim CSt2 As String = ""
            Dim RifEl As String = ""
            Dim NewElem As String = SubTitolo(R + 1)
            Dim S1 As String = ""
            Dim S2 As String = ""

            ' Corpo 0 reads lstQ(0); an empty grid leaves RifEl as "".
            If lstQ(Corpo).Rows.Count > 0 Then RifEl = lstQ(Corpo)(0, 0).Value

            ' Without progress statements (NumSal = 0), adding or removing "©" counts as
            ' structural.
            If NumSal = 0 Then
                If RifEl.Contains("©") And Not NewElem.Contains("©") Then Flag = -1
                If NewElem.Contains("©") And Not RifEl.Contains("©") Then Flag = -1
            End If

            ' Decoded parts are compared only while Flag is 0; a later row can still turn 1 into
            ' -1.
            If Flag = 0 Then
                ScomponeTitolo(CTi1, CSt1, RifEl, S1)
                ScomponeTitolo(CTi2, CSt2, NewElem, S2)
                If CTi1 <> CTi2 Or CSt1 <> CSt2 Or RifEl <> NewElem Or S1 <> S2 Then
                    Flag = 1
                End If
            End If
            ' The new title is written into the old grid now, so RiscriveComputo reuses the grid
            ' already retitled.
            If Corpo > 0 Then lstQ(Corpo)(0, 0).Value = SubTitolo(R + 1)
        Next
        ' datiSub is resized to the row count. On -1 each column is replaced with the old
        ' chapter's data for that row, and rows with no old chapter get Nothing.
        ReDim Preserve frmFoglioLavoro.datiSub(UB, FGrid1.RowCount)
        If Flag = -1 Then
            For R = 1 To FGrid1.RowCount
                For F = 0 To UB
                    frmFoglioLavoro.datiSub(F, R) = OldSubTitolo(F, R)
                Next
            Next
        End If
        datiS = frmFoglioLavoro.datiSub
    End Sub

    Private Sub ControlloTitoli(ByRef I As Short)
    End Sub

    ''' <summary>
    ''' Returns I = -1 when saving must stop. Otherwise it hides the form and runs RimuoveGruppi and
    ''' then RiscriveComputo, in that order, because the rewrite reads one row per chapter with
    ''' encoded titles.
    ''' </summary>
    Public Sub ChiudeCapitoli(ByRef I As Short)
        'Prima di salvare viene eseguita una verifica della combinazione tra Gruppi, SottoGruppi e Capitoli
        'per individurae eventuali discordanze e segnalarle.

        ControlloTitoli(I)
        If I = -1 Then Exit Sub

        Dim A As Short = 0
        'Ricerca i Capitoli che non sono selezionati e se ce ne sono li rimuove, se tutti sono selezionati non fa nulla
        For I = 0 To FGrid1.RowCount - 1
            If FGrid1.Rows(I).Visible = False Then Continue For
            If Val(FGrid1(1, I).Value) > 0 Then A += 1
        Next

        If A < SubNum Then
            Dim T As String = "Vuoi davvero eliminare uno o alcuni dei Capitoli dal Computo corrente?"
            T &= vbCrLf & vbCrLf & "N.B.: Le modifiche effettuate in questa sede saranno definitive solo dopo il salvataggio del Computo dal Foglio di Lavoro."
            If MsgBox(T, vbYesNo) = vbNo Then I = -1 : Exit Sub
        End If
        Me.Visible = False
        RimuoveGruppi()
        RiscriveComputo()
    End Sub

    ''' <summary>
    ''' Moves the current row one step up or down; a group or subgroup header moves together with
    ''' the rows it owns.
    ''' </summary>
    Private Sub btnMove1_Click(sender As Object, e As EventArgs) Handles btnMove1.Click, btnMove2.Click
        Dim I As Short = 1
        If sender Is btnMove2 Then I = 2
        Dim R As Short = FGrid1.CurrentRow.Index
        Dim C As Short = FGrid1.CurrentCell.ColumnIndex
        Dim X As Short = -1
        If sender Is btnMove2 Then X = 1
        Dim G As String = FGrid1(4, R).Value
        Dim Sg As String = FGrid1(5, R).Value
        Dim Cp As String = FGrid1(6, R).Value

        'RIMUOVE IL RIGO CORRENTE E, SE GRUPPO O SOTTOGRUPPO, TUTTI I RIGHI COLLEGATI
        Dim Righi As New List(Of DataGridViewRow)
        ' Removed rows are kept in Righi. N -= 1 holds the loop on index R, because each removal
        ' pulls the next row up; collecting stops at a closing row, at the next group (for a
        ' group) or at the next group or subgroup (for a subgroup).
        Righi.Add(FGrid1.Rows(R))
        FGrid1.Rows.RemoveAt(R)
        If G <> "" Or Sg <> "" Then
            For N As Short = R To FGrid1.RowCount - 1
                If N > FGrid1.RowCount - 1 OrElse FGrid1(4, N).Value = "C" OrElse FGrid1(4, N).Value = "S" Then
                    Exit For
                End If
                If G <> "" And FGrid1(4, N).Value <> "" Then
                    Exit For
                End If
                If Sg <> "" And (FGrid1(4, N).Value <> "" Or FGrid1(5, N).Value <> "") Then
                    Exit For
                End If
                Righi.Add(FGrid1.Rows(R))
                FGrid1.Rows.RemoveAt(R)
                N -= 1
            Next
        End If

        'CERCA LA NUOVA POSIZIONE
        Dim Y As Short = 0
        ' The target Y is the first row in the move direction that belongs to the same or a higher
        ' level. A chapter moving down starts at R itself, the row that followed it: if that is a
        ' chapter, Y = R + 1 and the two swap.
        Dim Fine As Short = 0
        If X = 1 Then Fine = FGrid1.RowCount - 1
        Dim Passo As Short = X
        If Cp <> "" And X = 1 Then Passo = 0
        For Y = R + Passo To Fine Step X
            If X = 1 And FGrid1(4, Y).Value = "C" Or FGrid1(4, Y).Value = "S" Then
                Exit For
            End If
            If G <> "" And FGrid1(4, Y).Value <> "" Then
                Exit For
            End If
            If Sg <> "" And (FGrid1(4, Y).Value <> "" Or FGrid1(5, Y).Value <> "") Then
                Exit For
            End If
            If Cp <> "" Then
                If X = 1 And Y = R And FGrid1(6, Y).Value <> "" Then
                    Y += 1
                    Exit For
                End If
                If X = 1 And FGrid1(6, Y).Value <> "" Then
                    Exit For
                End If
                If X = -1 Then
                    If FGrid1(6, Y).Value <> "" Then
                        Exit For
                    End If
                    If FGrid1(4, Y).Value <> "" Or FGrid1(5, Y).Value <> "" And FGrid1(6, Y - 1).Value <> "" Then
                        Exit For
                    End If
                End If
            End If
        Next

        ' Inserting in reverse at the same Y keeps the block in its original order.
        For N As Short = Righi.Count - 1 To 0 Step -1
            FGrid1.Rows.Insert(Y, Righi(N))
        Next
        RinumeraCapitoli()
        FGrid1.CurrentCell = FGrid1(C, Y)
        FEdit.CellaGrigliaAttiva(C, Y)
        RinumeraCapitoli()
        FMenu.lbSalva.Enabled = True
        FMenu.lbAnnulla.Enabled = True
    End Sub

    ''' <summary>
    ''' Moves a block by text: it finds the block bounds by header column Y or group column 4,
    ''' copies each row through the clipboard, removes it and re-inserts the tab-split text before
    ''' the next header. Index 2 means downward; for Index 1, R returns the block's start row.
    ''' </summary>
    Public Sub MuoveGruppo(Index As Short, ByRef R As Short, Y As Short)
        Dim Righi() As String = Nothing
        Dim Fine As Short = 0
        Dim Passo As Short = -1
        If Index = 2 Then
            Fine = FGrid1.RowCount - 1
            Passo = 1
        End If
        Dim S As Short
        Dim N As Short
        For N = R + Passo To Fine Step Passo
            If FGrid1(Y, N).Value <> "" Or FGrid1(4, N).Value <> "" Then
                If Index = 2 Then
                    Fine = N - 1
                Else
                    Fine = R - 1
                    R = N
                End If
                Passo = -1
                Exit For
            End If
            If N = Fine Then Exit Sub
        Next

        S = R
        Dim J As Short
        For J = R To Fine
            FGrid1.Rows(R).Selected = True
            Clipboard.SetDataObject(FGrid1.GetClipboardContent())
            Passo += 1
            ReDim Preserve Righi(Passo)
            Righi(Passo) = Clipboard.GetText
            FGrid1.Rows.RemoveAt(R)
        Next

        Passo = 1
        If Y = 5 Then Passo = 0
        Dim K As Short
        For K = R + 1 To FGrid1.RowCount - 1
            If FGrid1(Y, K).Value <> "" Or FGrid1(4, K).Value <> "" Then
                R = K
                Exit For
            End If
            If K = FGrid1.RowCount - 2 Then
                R = K + 1
                Exit For
            End If
        Next

        For Z As Short = Righi.Length - 1 To 0 Step -1
            FGrid1.Rows.Insert(R, Righi(Z).Split(vbTab))
        Next
        If Index = 1 Then R = S
    End Sub

    ''' <summary>
    ''' A click in the yellow column 3 (not on the trailing row) toggles markers. On a group it
    ''' toggles § for all rows up to the next group; on a subgroup outside a § group it toggles # up
    ''' to the next header; on other rows it switches M and C. The edit box then moves to the code
    ''' column or the title.
    ''' </summary>
    Private Sub FGrid1_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles FGrid1.CellMouseUp
        If SoloLettura Or NoModifiche Then Exit Sub

        Dim C As Short = FGrid1.CurrentCell.ColumnIndex
        Dim R As Short = FGrid1.CurrentCell.RowIndex
        Dim S As Short = 0
        Dim P As String = FGrid1(3, R).Value
        Dim C1 As Object = FGrid1(4, R).Value
        Dim C2 As Object = FGrid1(5, R).Value

        If C = 3 And FGrid1(0, R).Tag <> "2" Then
            FMenu.lbSalva.Enabled = True
            FMenu.lbAnnulla.Enabled = True

            If C1 <> "" And C1 <> "S" Then 'Corpo d'Opera
                If P = "§" Then
                    P = ""
                Else
                    P = "§"
                End If
                ' The loop stops at RowCount - 2, so the trailing row is never marked. When the
                ' marker is cleared, chapters become "M", and codes are cleared in both
                ' directions.
                For S = R To FGrid1.RowCount - 2
                    If S > R And FGrid1(4, S).Value <> "" Then Exit For
                    FGrid1(3, S).Value = P
                    FGrid1(7, S).Value = "" 'ELIMINA IL VALORE EVENTUALE DALLA COLONNA REFERENCE---
                    If P = "" And FGrid1(6, S).Value <> "" Then FGrid1(3, S).Value = "M"
                Next
            ElseIf C2 <> "" And P <> "§" Then 'Gruppo Corpo d'Opera
                If P = "#" Then
                    P = ""
                Else
                    P = "#"
                End If

                For S = R To FGrid1.RowCount - 2
                    If S > R And (FGrid1(4, S).Value <> "" Or FGrid1(5, S).Value <> "") Then Exit For
                    FGrid1(3, S).Value = P
                    FGrid1(7, S).Value = "" 'ELIMINA IL VALORE EVENTUALE DALLA COLONNA REFERENCE---
                    If P = "" And FGrid1(6, S).Value <> "" Then FGrid1(3, S).Value = "M"
                Next

            Else 'se titolo di gruppo o sottogruppo, crea l'effetto switch tra 1 tipo e 2 tipo
                '§ e # per corpo d'opera 
                '"" (vuoto) e M capitolo semplice o composito
                'Non riscrive il computo----------------------------
                If P = "§" Or P = "#" Then
                    'PER ORA I SUBTITOLI NON POSSONO ESSERE MODIFICATI
                    C = 10
                Else
                    ' "M" to "C" keeps the code; "C" or blank to "M" clears it.
                    If P = "M" Then
                        P = "C"
                    Else
                        P = "M"
                        FGrid1(7, R).Value = ""
                    End If
                    FGrid1(3, R).Value = P
                End If
            End If
            ' § and # headers and lump-sum C chapters need a code, so editing goes to column 7;
            ' otherwise it goes to the title.
            If C <> 10 Then
                If P = "§" Or P = "#" Or P = "C" Then
                    C = 7
                Else
                    C = 10
                End If
            End If
        End If

        FGrid1.CurrentCell = FGrid1(C, R)
        FEdit.CellaGrigliaAttiva(C, R)
        FEdit.txtEdit.Focus()
        ' A click in the selection column (C = 0) recomputes the totals.
        If C = 0 Then
            SommaImporti()
        End If
    End Sub

    ''' <summary>
    ''' Editor callback. From columns 0 to 7 it redirects to code column 7 only for rows whose code
    ''' is editable (the S row, § groups, # subgroups and C chapters); any other click lands on
    ''' title column 10. It also sets the edit-box indent and format, the columns to skip and the
    ''' arrows.
    ''' </summary>
    Private Sub GestioneCelle(C As Short, R As Short)
        'C = Colonna
        'R = Rigo

        If C < 0 Then Exit Sub
        'RESTRINGE I LIMITI DELLE CELLE ATTIVE------------------------------------------
        If C <= 7 Then
            If FGrid1(4, R).Value = "S" Then
                C = 7
            ElseIf FGrid1(4, R).Value <> "" And FGrid1(3, R).Value = "§" Then
                C = 7
            ElseIf FGrid1(5, R).Value <> "" And FGrid1(3, R).Value = "#" Then
                C = 7
            ElseIf FGrid1(6, R).Value <> "" And FGrid1(3, R).Value = "C" Then
                C = 7
            Else
                C = 10
            End If
        Else
            C = 10
        End If

        ' Edit formats for FEdit, chosen by index: 0 for the code column, 1 for a title and 2 for
        ' the trailing row.
        Dim SizeCol() As String = {"1;0;¨20¨1¨1¨¨;0", "1;10;¨250¨1¨1¨¨;0", "1;0;¨¨¨¨¨;0;1"}
        Dim QuaSizeCol As Short = 0
        Dim ColAttiva As Short = C

        Dim Ysub As Object = FGrid1(5, R).Value
        Dim Ysottsub As Object = FGrid1(6, R).Value
        Dim SpazioPrima As String = ""
        Dim CelleDaSaltare As String = ",8,9,"

        ' Subgroup titles get one Sp and chapter titles two. The width of the indent is measured
        ' in Label1 with the title font, so the edit box text lines up with the grid text.
        If Ysub <> "" Then
            SpazioPrima = Sp
        Else
            If Ysottsub <> "" Then SpazioPrima = Sp & Sp
        End If

        Dim WSpazio As Short = 0
        If C = 7 Then
            SpazioPrima = ""
        Else
            QuaSizeCol = 1
            FEdit.Label1.Font = FGrid1(10, R).Style.Font
            FEdit.Label1.Text = SpazioPrima
            WSpazio = FEdit.Label1.Width
            ' The trailing row has no indent and uses the third format.
            If R = FGrid1.RowCount - 1 Then
                QuaSizeCol = 2
                SpazioPrima = ""
                WSpazio = 0
            End If
        End If

        FEdit.SpazioPrima(SpazioPrima) = WSpazio
        FEdit.DefDatiCella(False) = SizeCol(QuaSizeCol)

        FGrid1.CurrentCell = FGrid1(C, R)
        ' Columns 8 and 9 are skipped when moving between cells.
        FEdit.CelleDaSaltare(New Short() {ColAttiva, ColAttiva, 10}) = CelleDaSaltare

        MuoveFrecce()

    End Sub

    'PARTE NON UTILIZZATA-----------------------

    Private Sub CapitoloImportato(N As Short)
        ReDim Preserve StringaRif(N)
    End Sub
    '--------------------------------------------
    Private Sub frmCapitoli_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Re-activating the form refocuses the edit box and rechecks the arrows.
        FEdit.txtEdit.Focus()
        MuoveFrecce()
    End Sub

    Private Sub FGrid1_Scroll(sender As Object, e As ScrollEventArgs) Handles FGrid1.Scroll
        ' Scrolling can move the current row out of view, so arrow visibility is rechecked.
        MuoveFrecce()
    End Sub

    ''' <summary>
    ''' V = 0 or 1 makes sure the grid ends with the blank Tag "2" row, where V = 1 does nothing if
    ''' it is already there. V = 2 replaces that blank row with the closing row: lump-sum when
    ''' NumSal &gt; 0, safety otherwise.
    ''' </summary>
    Private Sub UltimoRigo(V As Short)
        'V o aggiunge o toglie un rigo vuoto al DataGrid a nr. V
        Dim Z As Short = FGrid1.RowCount - 1
        If V = 1 And FGrid1(0, Z).Tag = "2" Then Exit Sub

        If V = 2 Then 'Crea un rigo attivo per inserimenti
            If FGrid1(0, Z).Tag = "2" Then
                ' The type comes from the GestioneSub snapshot. Only if that is empty is it taken
                ' from the previous row ("M" stays, anything else becomes "C"), and with NumSal >
                ' 0 it is empty. The number and amount come from the same snapshot.
                Dim S As String = FGrid1(3, Z - 1).Value
                If S <> "M" Then S = "C"
                If NumSal > 0 Then S = ""
                FGrid1.Rows.RemoveAt(Z)
                Dim W As String = TipoCap
                Dim Y As String = "S"
                Dim Q As String = "VOCI SICUREZZA"
                If W = "" Then W = S
                If NumSal > 0 Then
                    W = ""
                    Y = "C"
                    Q = "LAVORI A CORPO"
                End If
                FGrid1.Rows.Add(Nothing, UltimoSub, ImportoUltimoRigo, W, Y, "", "", "", "", "", Q)
                FGrid1(3, Z).Style.BackColor = Color.Yellow
                If SubCor = Val(UltimoSub) Then FGrid1(1, Z).Style.BackColor = Color.GreenYellow
                FMenu.lbSalva.Enabled = True
                FMenu.lbAnnulla.Enabled = True
            End If
        Else
            ' A blank trailing row is added unless the last row is already the closing row for the
            ' current mode (C when NumSal > 0, S otherwise). Tag "2" on its selection cell marks
            ' it for ColoraCelle, UltimoRigo and the click handler.
            If (NumSal > 0 And FGrid1(4, Z).Value <> "C") Or (NumSal = 0 And FGrid1(4, Z).Value <> "S") Then
                FGrid1.Rows.Add()
                FGrid1(0, Z + 1).Value = FormAvvio.ImageList1.Images(11)
                FGrid1(0, Z + 1).Tag = "2"
            End If
            FGrid1.Columns(0).DefaultCellStyle.BackColor = FGrid1.ColumnHeadersDefaultCellStyle.BackColor
            FGrid1.Rows(FGrid1.Rows.Count - 1).DefaultCellStyle.BackColor = FGrid1.ColumnHeadersDefaultCellStyle.BackColor
        End If
    End Sub

    ''' <summary>
    ''' Signature of the callback that FEdit.GestioneCelle receives in the constructor.
    ''' </summary>
    Public Delegate Sub D_GestioneCelle(C As Short, R As Short)
    Public Delegate Sub D_OpzioniSelezione(A As String)
End Class
