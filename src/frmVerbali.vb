' Edits the work-schedule records of a computo: the delivery and start dates with penalty and
' payment thresholds, the list of suspension, resumption and extension triples, and the granted
' days with the completion dates derived from them. CaricaVerbali splits the shared string
' dVerbali into three grids, UltimazioneLavori recomputes the derived GrGiorni cells and the
' FGrid4 document list, and SalvaAnnulla serializes the grids back into dVerbali or reloads them
' to discard edits. Cell editing goes through a shared FormEdit that calls back into
' GestioneCelle, with ContralloDate checking the order of dates after each calendar pick.
' CaricaSalEmessi lists the SAL files found next to the current one and then builds the side menu,
' whose save and cancel buttons are shared with the editor.
Imports System.IO.Compression
Imports System.Text

Public Class frmVerbali
    ''' <summary>
    ''' Signature FormEdit uses to call back into this form: C is a column index or a negative
    ''' command code (-2 opens the calendar, -32768 only recomputes), R is a row index.
    ''' </summary>
    Delegate Sub D_GestioneCelle(ByVal C As Short, ByVal R As Short)
    ''' <summary>
    ''' One editor instance is reused for all three grids; CreaFormEdit re-targets it whenever the
    ''' active grid changes.
    ''' </summary>
    Dim FEdit As New FormEdit
    Dim FMenu As New formMenu
    ''' <summary>
    ''' Set by CambiaMenu to the menu's save and cancel buttons, the same objects handed to FEdit.
    ''' </summary>
    Friend lbSalva, lbAnnulla As Button
    ''' <summary>
    ''' Grid currently bound to FEdit; GestioneCelle, ContralloDate and SalvaAnnulla all act on
    ''' whichever grid this holds.
    ''' </summary>
    Dim GrAttiva As DataGridView
    Dim DataCorrente As String = Date.Parse(Now).ToString("dd/MM/yyyy")

    Public Sub New()
        'questa chiamata è richiesta dalla finestra di progettazione.
        InitializeComponent()
        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        lbDataUltimazione.Text = ""
        ' Read-only or no-change mode removes the ability to add or remove suspensions from the
        ' start.
        If (SoloLettura Or NoModifiche) Then
            btnAggiungi.Enabled = False
            btnRimuovi.Enabled = False
        End If
    End Sub

    Private Sub frmVerbali_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim C As Boolean = NumSal > 0

        ' Must be wired before the first cell is activated, because FEdit reports every cell move
        ' and calendar request through this delegate.
        FEdit.GestioneCelle = New D_GestioneCelle(AddressOf GestioneCelle)
        ' Order matters: the grids must be filled before UltimazioneLavori reads them, and
        ' CaricaSalEmessi ends by building the menu whose buttons FEdit needs before any edit.
        CaricaVerbali()
        UltimazioneLavori()
        CaricaSalEmessi()
        ' Delivery data and contract days can be edited only while no suspension exists, since
        ' suspension dates are validated against them.
        GrConsegna.Enabled = (GrSospensioni.RowCount = 0)
        GrGiorni.Enabled = GrConsegna.Enabled

        ' Passing Nothing simulates a click on GrConsegna, which attaches the editor to its first
        ' value cell (column 2, row 0).
        If GrConsegna.Enabled Then
            GrConsegna_CellMouseUp(GrConsegna, Nothing)
        Else
            GrConsegna.Rows(0).Selected = False
        End If
    End Sub

    Private Sub frmVerbali_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Shared by the three editable grids; the clicked column is ignored and the value column is
    ''' always selected, so labels and units are never edited.
    ''' </summary>
    Private Sub GrConsegna_CellMouseUp(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles GrSospensioni.CellMouseUp, GrConsegna.CellMouseUp, GrGiorni.CellMouseUp
        Dim C As Short = 2
        Dim R As Short = 0

        If Not e Is Nothing Then
            C = e.ColumnIndex
            R = e.RowIndex
        End If

        ' Re-creating the editor only on a grid change keeps its state while moving between cells
        ' of the same grid.
        If GrAttiva IsNot sender Then
            GrAttiva = sender
            FEdit.CreaFormEdit(GrAttiva, False, False, False)
        End If

        ' GrGiorni has a single editable cell, the contract days at column 1, row 1.
        If GrAttiva Is GrGiorni Then
            C = 1
            R = 1
        Else
            C = 2
        End If
        GrAttiva.CurrentCell = GrAttiva(C, R)
        FEdit.CellaGrigliaAttiva(C, R)
    End Sub

    Private Sub CambiaMenu()
        Dim Sx As Short = GrConsegna.Left - 2

        ' Clears any menu left from an earlier build so repeated calls do not stack items.
        FMenu.AzzeraMenu(Nothing)

        ' Menu specification strings in the format read by formMenu.CreaListaMenu; each item's
        ' text is what ClicMenu later compares.
        Dim M() As String = {"[btn9]S A L V A", "[btn9]ANNULLA MODIFICHE", "[10/]Lista dei S.A.L. esistenti|30",
                             "[/]Legenda:", "|-9",
                             "[/b0]in 1^ colonna: X = SAL corrente¶in 2^ colonna: C = SAL chiuso|40"}
        FGrid5.Visible = True
        CreaOggetto(FMenu, Me, 0, 0, Sx, ClientSize.Height, 0, "LTB", 1, 0)
        FMenu.CreaListaMenu(M, 0)
        ' The editor enables these same buttons when a cell changes, so the form and the editor
        ' share one save state.
        FEdit.btnSalva = FMenu.lbSalva
        FEdit.btnAnnulla = FMenu.lbAnnulla
        FGrid5.BringToFront()
        lbSalva = FMenu.lbSalva
        lbAnnulla = FMenu.lbAnnulla
        ' Every generated menu control is routed to ClicMenu, which sorts out the ones that are
        ' not commands.
        For Each ctl As Control In FMenu.Controls
            AddHandler ctl.Click, AddressOf ClicMenu
        Next

    End Sub

    Sub ClicMenu(ByVal sender As Object, ByVal e As EventArgs)
        ' Late-bound check: controls tagged "/" and controls painted yellow are not commands and
        ' are ignored.
        If sender.tag = "/" Or CType(sender.BackColor, Color) = Color.Yellow Then Exit Sub
        Dim testo As String = formMenu.txtMenu(sender, -1, "")
        Dim a As String = ""
        Dim T As String = ""

        If testo.StartsWith("chiudi") Then
            Me.Close()
            Exit Sub
        End If

        ' The lower-cased menu text goes straight to SalvaAnnulla, which branches on its first
        ' letter: "salva" saves, "annulla ..." reloads after confirmation.
        If testo = "salva" Or testo.StartsWith("annulla") Then
            If testo.StartsWith("a") Then
                If MsgBox("Confermi l'annullamento di tutte le modifiche sin qui eseguite a partire dall'ultimo salvataggio?", vbYesNo) = vbNo Then Exit Sub
            End If
            SalvaAnnulla(testo)
        End If

    End Sub

    ''' <summary>
    ''' Callback from FEdit. For a non-negative C it picks the input format for the target cell and
    ''' moves the editor there; for C = -2 it opens the calendar on the current cell, validates the
    ''' picked date and recomputes; for -32768 it only recomputes.
    ''' </summary>
    Private Sub GestioneCelle(C As Short, R As Short)
        Dim a As String = ""
        ' Default format string, kept when a cell matches none of the cases below.
        Dim Formato As String = "1;0;¨¨¨¨¨;0;1"
        Dim CelleDaSaltare() As Short
        '
        With GrAttiva
            Dim Cel As Short = .CurrentCell.ColumnIndex
            Dim Riga As Short = .CurrentCell.RowIndex
            ' Si modificano datagrid e pulsante ADD / DEL SAL -----------------------------------------------------
            If C >= 0 Then
                ' When additions are disabled the format selection is skipped and the editor moves
                ' with the default format.
                If Not Me.btnAggiungi.Enabled Then GoTo 0

                ' Position inside a suspension triple: 0 for a suspension date, 1 for a resumption
                ' date, 2 for extension days.
                Dim r3 As Single = R Mod 3
                ' The contract-days cell is locked once suspensions exist; the editor is still
                ' moved, but with the default format.
                If GrAttiva Is GrGiorni Then
                    If GrSospensioni.Rows.Count > 0 Then GoTo 0
                    If C <> 1 Or R <> 1 Then
                        C = 1
                        R = 1
                    End If
                    Formato = "1;0;n¨5¨1¨¨¨;0"
                End If
                ' Rows 0 and 1 are dates, rows 2 and 3 amounts; row 4 matches both later tests and
                ' ends with the percentage format.
                If GrAttiva Is GrConsegna And R <= 1 Then Formato = "1;11;n¨6¨¨DATA¨¨;0;1"
                If GrAttiva Is GrConsegna And R >= 2 Then Formato = "1;0;14¨11.2¨2¨,;0" ' per importi senza Euro
                If GrAttiva Is GrConsegna And R = 4 Then Formato = "1;0;6¨2.3¨2¨.;0" ' per percentuali
                ' Only the last triple (the last three rows) gets date and day formats, so earlier
                ' triples keep the default format.
                If GrAttiva Is GrSospensioni And r3 = 0 And R = GrSospensioni.Rows.Count - 3 Then Formato = "1;11;n¨6¨¨DATA¨¨;0;1"
                If GrAttiva Is GrSospensioni And r3 = 1 And R = GrSospensioni.Rows.Count - 2 Then Formato = "1;11;n¨6¨¨DATA¨¨;0;1"
                If GrAttiva Is GrSospensioni And r3 = 2 And R = GrSospensioni.Rows.Count - 1 Then Formato = "1;0;n¨5¨1¨¨¨;0"
            End If

            ' Calendar request: the screen position is the cell rectangle plus the grid, this form
            ' and frmStampaDocumenti offsets.
            If C = -2 Then
                ' The start date cannot be picked before a delivery date exists, because
                ' ContralloDate compares one against the other.
                If GrAttiva Is GrConsegna And Riga = 1 And GrAttiva(2, 0).Value = "" Then
                    MsgBox("Occorre prima assegnare la data della Consegna Lavori")
                    Exit Sub
                End If

                C = .GetCellDisplayRectangle(Cel, 0, True).X + GrAttiva.Left
                R = .GetCellDisplayRectangle(0, Riga, True).Y + GrAttiva.Top
                Dim dove As Point = New Point(frmStampaDocumenti.Left + Me.Left + C, frmStampaDocumenti.Top + Me.Top + R)
                ' On GrConsegna the calendar opens right of the current column, 8 pixels past its
                ' width; for the other grids X is negated before being passed on.
                If GrAttiva Is GrConsegna Then
                    dove.X += GrConsegna.Columns(Cel).Width + 8
                Else
                    dove.X = -dove.X
                End If
                a = CStr(.CurrentCell.Value)
                Dim Dov As String = a
                ' True only on GrSospensioni rows in the last two triples (the last six rows).
                Dim soloT As Boolean = GrAttiva Is GrSospensioni And Riga >= GrAttiva.RowCount - 6

                Call VisualizzaCalendario(.CurrentCell, dove, Dov, "", soloT, False)
                ' An unchanged value needs no validation or recalculation.
                If GrAttiva.CurrentCell.Value = a Then Exit Sub
                ' Riga is passed ByRef; ContralloDate sets it to -1 when the new date breaks a
                ' rule.
                ContralloDate(Riga)
                ' On rejection the value read before the calendar opened is restored, so the grid
                ' never keeps an invalid date.
                If Riga = -1 Then
                    .CurrentCell.Value = a
                Else
                    ' Accepted dates change the derived completion dates, so those are rebuilt
                    ' before the editor text is synced and saving is enabled.
                    UltimazioneLavori()
                    FEdit.txtEdit.Text = .CurrentCell.Value
                    FMenu.lbSalva.Enabled = True
                    FMenu.lbAnnulla.Enabled = True
                End If
                Exit Sub
            ElseIf C = -32768 Then
                UltimazioneLavori()
            End If
        End With
        ' Every negative command has been handled above; only cell moves reach the label below.
        If C < 0 Then Exit Sub
0:
        ' Reached both normally and by GoTo 0 from the locked cases, with C and R as received.
        FEdit.DefDatiCella(False) = Formato
        GrAttiva.CurrentCell = GrAttiva(C, R)
        ' Cells that FEdit is told to skip; GrGiorni also gets a day string in the setter's index
        ' form.
        CelleDaSaltare = {2, 2, 2}
        a = ""
        If GrAttiva Is GrGiorni Then
            CelleDaSaltare = {1, 1, 1}
            a = ";,0,2,3,4,5,6,7,8,"       'x il giorno impostare ogni giorno della settimana =2
        End If
        FEdit.CelleDaSaltare(CelleDaSaltare) = a
    End Sub

    ''' <summary>
    ''' Appends the extension-days row that closes a triple and colours row N-2, the triple's
    ''' suspension row. Callers add the suspension and resumption rows first, so N is at least 2
    ''' here.
    ''' </summary>
    Private Sub GiorniProroga(ByVal P As String)
        Dim N As Short = GrSospensioni.RowCount
        Dim a As String = GrSospensioni(1, N - 1).Value

        ' Column 1 holds "n" on the extension row, the same column the suspension and resumption
        ' rows leave empty.
        GrSospensioni.Rows.Add(New Object() {"Giorni in più per PROROGA concessa con questo Verbale di Ripresa", "n", P})
        GrSospensioni.Rows(N - 2).DefaultCellStyle.BackColor = Color.Cyan

    End Sub

    ''' <summary>
    ''' Checks the date just entered at row R of the active grid against the related dates. On any
    ''' failure it shows one message and sets R to -1; on success R is left unchanged, and a few
    ''' cases fix an empty partner date instead.
    ''' </summary>
    Private Sub ContralloDate(ByRef R As Short)
        Dim mess As String = ""
        Dim a As String = GrConsegna(2, 0).Value ' data consegna lavori
        Dim b As String = GrConsegna(2, 1).Value ' data inizio lavori
        Dim c As String = "" ' data prima sospensione lavori
        Dim d As String = GrGiorni(2, 7).Value ' data ultimo giorno utile all'ultimazione
        Dim e As String = frmStampaDocumenti.lbDataSal.Text  ' data del S.A.L. ultimo emesso

        ' A delivery date later than the date of the last issued SAL is rejected before any
        ' grid-specific check.
        If a <> "" AndAlso CDate(a) > CDate(e) Then
            mess = "La Consegna Lavori non può essere anteriore o uguale alla data " + e + " assegnata al S.A.L."
        Else
            ' c stays empty when there are no suspensions, which disables the check against the
            ' first suspension.
            If GrSospensioni.RowCount > 0 Then c = GrSospensioni(2, 0).Value

            If GrAttiva Is GrConsegna Then ' CHIUSURE NELLA LISTA DELLE SOSPENSIONI
                If (R = 0 Or R = 1) And c <> "" Then
                    If CDate(b) > CDate(c) Then
                        mess = "L'Inizio Lavori non può essere posteriore ad una Sospensione Lavori"
                        GoTo 0
                    End If
                End If
                ' Filling one of the two dates while the other is empty copies it across, so
                ' delivery and start dates are set together the first time.
                If R = 0 And b = "" Then
                    GrConsegna(2, 1).Value = a ' corregge automaticamente la data di Inizio Lavori  AJE 0-1
                    Exit Sub
                ElseIf R = 1 And a = "" Then
                    GrConsegna(2, 0).Value = b ' corregge automaticamente la data di Consegna Lavori  AJE 0-1
                    Exit Sub
                ElseIf R = 0 And CDate(a) > CDate(b) Then
                    mess = "La Consegna Lavori non può essere posteriore all'Inizio Lavori"
                    GoTo 0
                ElseIf R = 1 And CDate(b) < CDate(a) Then
                    mess = "L'Inizio Lavori non può essere anteriore alla Consegna Lavori"
                    GoTo 0
                End If
            ElseIf GrAttiva Is GrGiorni Then
                If R = 0 And a = "" Then
                    mess = "Data Consegna Lavori ancora non definita"
                    R = -2
                    GoTo 0
                End If
            Else
                ' In GrSospensioni mess first holds the date in row R and is replaced by an error
                ' text only if a check fails.
                mess = GrSospensioni(2, R).Value
                Dim nR As Short = GrAttiva.RowCount
                ' Clearing a date is allowed when only one triple exists; clearing row nR-5, the
                ' previous triple's resumption, drops the last triple. With 6 rows, clearing row 1
                ' cuts the grid back to 3 rows.
                If mess = "" Then
                    If nR = 3 Then Exit Sub
                    If R = nR - 5 Then
                        GrAttiva.RowCount = nR - 3
                        Exit Sub
                    End If
                End If
                ' The first suspension must fall strictly between the start date and the
                ' total-days completion date in GrGiorni row 7.
                If R = 0 Then
                    If CDate(mess) <= CDate(b) Then
                        mess = "La data di Sospensione deve essere posteriore all'Inizio dei Lavori"
                        GoTo 0
                    End If
                    b = GrGiorni(2, 7).Value
                    If CDate(mess) >= CDate(b) Then
                        mess = "La data di Sospensione deve essere anteriore a quella definita per l'Ultimazione dei Lavori"
                        GoTo 0
                    End If
                End If
                ' Later suspensions must follow the previous resumption (row R-2), not pass the
                ' completion date, and not pass this triple's own resumption; an empty resumption
                ' is replaced by the date itself so that last test passes.
                If R > 0 And R Mod 3 = 0 And mess <> "" Then ' data di SOSPENSIONE
                    b = GrSospensioni(2, R - 2).Value
                    If CDate(mess) <= CDate(b) Then
                        mess = "La data di Sospensione Lavori deve essere posteriore a quella della precedente Ripresa"
                        GoTo 0
                    End If
                    If CDate(mess) > CDate(d) Then
                        mess = "La data di Sospensione Lavori non può essere posteriore alla data di Ultimazione Lavori"
                        GoTo 0
                    End If
                    ' d is reused here: first the completion date, now this triple's resumption
                    ' date.
                    d = GrSospensioni(2, R + 1).Value
                    If d = "" Then d = mess
                    If CDate(mess) > CDate(d) Then
                        mess = "La data di Sospensione non può essere posteriore a quella già assegnata alla Ripresa"
                        GoTo 0
                    End If
                End If

                ' A resumption must follow its suspension (row R-1); unless it belongs to the last
                ' triple, it must also not pass the next suspension at row R+2.
                If mess <> "" And R > 0 And R Mod 3 = 1 Then ' data di RIPRESA
                    d = GrSospensioni(2, R - 1).Value
                    If CDate(mess) <= CDate(d) Then
                        mess = "La data di Ripresa deve essere posteriore alla Sospensione"
                        GoTo 0
                    End If
                    If R < nR - 2 Then
                        d = GrSospensioni(2, R + 2).Value
                        If d = "" Then d = mess
                        If CDate(mess) > CDate(d) Then
                            mess = "La data di Ripresa non può essere posteriore a quella già assegnata alla Successiva Sospensione"
                            GoTo 0
                        End If
                    End If
                End If
            End If
            Exit Sub
        End If
0:      mess = "Data non corretta!" + vbCrLf + mess
        ' -1 is the value GestioneCelle tests to restore the previous cell value.
        R = -1
        MsgBox(mess + ".")
    End Sub

    ''' <summary>
    ''' Recomputes the derived GrGiorni cells from the start date, the contract days and the
    ''' suspension triples, then rebuilds the FGrid4 list of printable documents. Called after every
    ''' accepted change, so GrGiorni rows 2, 3, 4, 6 and 7 are never edited directly.
    ''' </summary>
    Private Sub UltimazioneLavori()
        Dim DataPartenza As String = GrConsegna(2, 1).Value
        Dim giorni As Short = Val(GrGiorni(1, 1).Value)
        Dim Saltati As Short = 0
        Dim Extra As Short = 0

        '   calcolo giorni sospensioni e proroghe
        If TipoFile("") <> "progetto" Then
            ' Outside a "progetto" file each triple adds its suspended days and its extension
            ' days; the grid holds whole triples, so index+1 and index+2 exist.
            Dim N As Short = GrSospensioni.RowCount - 1
            Dim DaSp, Ris As String

            For index As Short = 0 To N Step 3
                DaSp = GrSospensioni(2, index).Value
                Ris = GrSospensioni(2, index + 1).Value
                ' Val reads only the leading number of the date text, so any filled resumption
                ' counts. A suspension on day 10 resumed on day 20 adds 10 days.
                If Val(Ris) > 0 Then
                    Saltati += (CDate(Ris) - CDate(DaSp)).TotalDays
                Else
                    ' A triple with no resumption yet cannot carry an extension, so its extension
                    ' cell is cleared and adds nothing.
                    GrSospensioni(2, index + 2).Value = ""
                End If
                Extra += Val(GrSospensioni(2, index + 2).Value)
            Next
        End If
        '   ultimazione per contratto
        If DataPartenza <> "" And giorni > 0 Then
            ' The contract end counts the start day as day one: a start on day S with 30 contract
            ' days ends on day S+29.
            GrGiorni(2, 6).Value = CStr(CDate(DataPartenza).AddDays(giorni - 1))
        Else
            GrGiorni(2, 6).Value = ""
        End If

        '   ultimazione effettiva
        GrGiorni(1, 2).Value = Saltati
        GrGiorni(1, 3).Value = Extra
        ' Contract, suspended and extension days add up to the total. Example: 30 + 10 + 5 = 45
        ' days, so the completion date in row 7 is the start day plus 44.
        giorni = giorni + Saltati + Extra
        GrGiorni(2, 4).Value = giorni
        If DataPartenza <> "" And giorni > 0 Then
            GrGiorni(2, 7).Value = CStr(CDate(DataPartenza).AddDays(giorni - 1))
        Else
            GrGiorni(2, 7).Value = ""
        End If

        ' A "progetto" file has no suspension documents, so the FGrid4 list is left untouched.
        If TipoFile("") = "progetto" Then Exit Sub

        ' FGrid4 gets one row per suspension with a date, numbered from 1; the resumption cell is
        ' filled only when that triple has a resumption date. The list stops at the first gap.
        FGrid4.RowCount = 0
        Dim index1 As Short = 0
        For index As Short = 0 To GrSospensioni.RowCount - 1 Step 3
            index1 += 1
            If GrSospensioni(2, index).Value = "" Then Exit For

            FGrid4.Rows.Add(New Object() {"Sospensione n. " & index1.ToString})
            Dim R As Short = FGrid4.RowCount - 1
            FGrid4(0, R).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            If GrSospensioni(2, index + 1).Value = "" Then Exit For

            FGrid4(1, R).Value = "Ripresa n. " & index1.ToString
            FGrid4(1, R).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next

        If FGrid4.RowCount > 0 Then FGrid4(0, 0).Selected = False
    End Sub

    ''' <summary>
    ''' Clicking a document cell prints the matching record: column 1 is the resumption, any other
    ''' column the suspension, numbered by row with two digits (row 0, column 1 gives "ripresa n°
    ''' 01").
    ''' </summary>
    Private Sub FGrid4_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles FGrid4.CellMouseUp
        Dim C As Short = e.ColumnIndex
        Dim R As Short = e.RowIndex
        FGrid4(e.ColumnIndex, e.RowIndex).Selected = False
        Dim N As String = "sospensione"
        If C = 1 Then N = "ripresa"
        CreaRTF.AttiRTF(N + " n° " + (R + 1).ToString("00"), 0)
    End Sub

    ''' <summary>
    ''' The label forwards to the delivery print button only while its cursor is the hand cursor.
    ''' </summary>
    Private Sub lbStampaCo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbStampaCo.Click
        If lbStampaCo.Cursor = Cursors.Hand Then btnStampa_Click(btnStampaCo, Nothing)
    End Sub

    ''' <summary>
    ''' Both print buttons share this handler; each has its own precondition before CreaRTF.AttiRTF
    ''' is asked for "consegna" or "ultimazione".
    ''' </summary>
    Private Sub btnStampa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStampaCo.Click, btnStampaUl.Click
        If sender Is btnStampaCo And GrGiorni(2, 7).Value = "" Then 'controllo che ci siano i dati per la stampa, 
            ' non controllo che la data di Cons sia assegnata perchè serve x stampare il verbale di Cons.---HO LA DATA DELLA CONSEGNA ALL'INZIO DEL S.A.L.
            MsgBox("Data Inizio Lavori e Numero di giorni concessi per Contratto ancora non definiti.")
            Exit Sub
        End If
        If sender Is btnStampaUl And lbDataUltimazione.Text = "" Then
            MsgBox("La Data della effettiva Ultimazione dei Lavori non è stata ancora assegnata.")
            Exit Sub
        End If
        '--------------------------------------------
        Dim T As String = "consegna"
        If sender Is btnStampaUl Then T = "ultimazione"
        CreaRTF.AttiRTF(T, 0)
    End Sub

    ''' <summary>
    ''' Rebuilds the three grids from dVerbali: section 0 holds the five delivery values, section 1
    ''' the suspension triples, section 2 the days values ending with the effective completion date.
    ''' Used at load and by SalvaAnnulla to discard edits.
    ''' </summary>
    Private Sub CaricaVerbali()
        GrConsegna.Rows.Clear()
        GrSospensioni.RowCount = 0
        GrGiorni.RowCount = 0
        '
        Dim vvv() As String = dVerbali.Split("¶")(0).Split("¥")
        ' Column 0 is the label, column 1 the unit and column 2 the value, the only column the
        ' editor uses.
        GrConsegna.Rows.Add(New Object() {"Data del Verbale di Consegna Lavori", "", vvv(0)})
        GrConsegna.Rows.Add(New Object() {"Data Inizio Lavori", "", vvv(1)})
        GrConsegna.Rows.Add(New Object() {"Penale per ogni giorno di ritardo", "€", vvv(2)})
        GrConsegna.Rows.Add(New Object() {"Importo minimo consentito per il pagamento dei SAL", "€", vvv(3)})
        GrConsegna.Rows.Add(New Object() {"Avanzamento minimo per il pagamento dei Corpi d'Opera", "%", vvv(4)})
        GrConsegna.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GrConsegna.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        Dim n As Short = 0
        Dim minore As String = frmStampaDocumenti.lbDataSal.Text
        If NumSal = 0 Then minore = "01/01/9000"
        vvv = dVerbali.Split("¶")(1).Split("¥")
        ' Pads a section that ends on a suspension with no resumption (1, 4, 7 ... fields) to full
        ' triples so vvv(I+1) and vvv(I+2) can be read. An empty section still stops at the first
        ' check.
        If vvv.Length Mod 3 = 1 Then ReDim Preserve vvv(vvv.Length + 1)
        ' Each triple becomes a suspension row, a resumption row and the extension row appended by
        ' GiorniProroga; the first empty suspension ends the list.
        For I As Short = 0 To vvv.Length - 1 Step 3
            If vvv(I) = "" Then Exit For
            Dim T As String = ""
            Dim D As String = ""
            Dim P As String = ""
            n += 1
            GrSospensioni.Rows.Add(New Object() {"Verbale di Sospensione  N° " & n.ToString, "", vvv(I)})
            GrSospensioni.Rows.Add(New Object() {"R I P R E S A", "", vvv(I + 1)})
            Call GiorniProroga(vvv(I + 2))
        Next
        GrSospensioni.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GrSospensioni.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        '-------------------------------------    
        GrGiorni.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' Row layout of GrGiorni, fixed for every other method: 1 contract days, 2 suspended days,
        ' 3 extension days (column 1); 4 total days, 6 contract end, 7 total-days end (column 2);
        ' rows 0, 5 and 8 are headings.
        GrGiorni.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GrGiorni.Rows.Add(New Object() {"Giorni Concessi"})
        GrGiorni(0, 0).Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        GrGiorni(0, 0).Style.ForeColor = Color.Blue
        vvv = dVerbali.Split("¶")(2).Split("¥")
        ' Only the contract days come from the stored data; the rows after it are left for
        ' UltimazioneLavori to fill.
        GrGiorni.Rows.Add(New Object() {"per Contratto", vvv(0)})
        GrGiorni(1, 1).Style.BackColor = Color.Cyan
        GrGiorni(1, 1).Style.ForeColor = Color.Blue
        GrGiorni.Rows.Add(New Object() {"per Sospesnsioni", ""})
        GrGiorni.Rows.Add(New Object() {"per Proroghe", ""})
        GrGiorni.Rows.Add(New Object() {"totale giorni concessi", "", ""})
        GrGiorni.Rows.Add(New Object() {"Data Utile per la Ultimazione dei Lavori"})
        GrGiorni(0, 5).Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        GrGiorni(0, 5).Style.ForeColor = Color.Blue
        GrGiorni.Rows.Add(New Object() {"per Contratto"})
        GrGiorni.Rows.Add(New Object() {"per Totale giorni concessi", "", ""})
        GrGiorni(2, 7).Style.ForeColor = Color.Blue
        GrGiorni.Rows.Add(New Object() {"Data Ultimazione Effettiva Lavori"})
        GrGiorni(0, 8).Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        GrGiorni(0, 8).Style.ForeColor = Color.Blue
        ' The effective completion date is the last field of the days section (SalvaAnnulla adds it
        ' after the six values). The closed flags are only read on frmStampaDocumenti's first paint,
        ' where OperazioniConsentite shows the date on the last or final SAL and clears it otherwise.
        DataUltimazione = vvv(vvv.Length - 1)
        ' The label shows the stored date only when a SAL exists.
        If NumSal > 0 Then lbDataUltimazione.Text = DataUltimazione
        '
        GrGiorni(0, 0).Selected = False
        If GrSospensioni.RowCount > 0 Then GrSospensioni(0, 0).Selected = False
        FGrid4.BorderStyle = BorderStyle.None
        GrGiorni.DefaultCellStyle.SelectionBackColor = GrGiorni.DefaultCellStyle.BackColor
        GrGiorni.DefaultCellStyle.SelectionForeColor = GrGiorni.DefaultCellStyle.ForeColor
        GrSospensioni.DefaultCellStyle.SelectionBackColor = GrSospensioni.DefaultCellStyle.BackColor
        GrSospensioni.DefaultCellStyle.SelectionForeColor = GrSospensioni.DefaultCellStyle.ForeColor
    End Sub

    ''' <summary>
    ''' Loads the grids from a single flat array: indexes 0 to 4 are the delivery values, 5 to 7 the
    ''' days values, and triples start at 8. Unlike CaricaVerbali it leaves labels empty and adds
    ''' the extension rows directly.
    ''' </summary>
    Sub CaricaVerbaliOld(ByVal DatiVerbali() As String)
        GrConsegna.RowCount = 0
        GrSospensioni.RowCount = 0
        GrGiorni.RowCount = 0

        GrConsegna.Rows.Add(New Object() {"Verbale di Consegna", "", DatiVerbali(0)})
        GrConsegna.Rows.Add(New Object() {"Data Inizio Lavori", "", DatiVerbali(1)})
        GrConsegna.Rows.Add(New Object() {"Penale per ogni giorno di ritardo", "€", DatiVerbali(2)})
        GrConsegna.Rows.Add(New Object() {"Importo minimo consentito per il pagamento dei SAL", "€", DatiVerbali(3)})
        GrConsegna.Rows.Add(New Object() {"Avanzamento minimo per il pagamento dei Corpi d'Opera", "%", DatiVerbali(4)})
        Dim n As Short = 0
        GrSospensioni.RowCount = GrSospensioni.RowCount
        ' The first triple is always added, so an array ending at index 7 yields one empty triple;
        ' later steps stop at the first empty suspension.
        For indexx As Short = 8 To DatiVerbali.Length Step 3
            Dim VSp As String = ""
            Dim VRips As String = ""
            Dim Prou As String = ""
            If indexx < DatiVerbali.Length Then
                VSp = DatiVerbali(indexx)
                VRips = DatiVerbali(indexx + 1)
                Prou = DatiVerbali(indexx + 2)
            End If
            If indexx > 8 And VSp = "" Then Exit For
            GrSospensioni.Rows.Add(New Object() {"", "", VSp})
            GrSospensioni.Rows.Add(New Object() {"", "", VRips})
            GrSospensioni.Rows.Add(New Object() {"", "", Prou})
        Next
        GrGiorni.Rows.Add(New Object() {"Giorni Concessi"})
        GrGiorni.Rows.Add(New Object() {"per Contratto", DatiVerbali(5)})
        GrGiorni.Rows.Add(New Object() {"per Sospesnsioni", DatiVerbali(6)})
        GrGiorni.Rows.Add(New Object() {"per Proroghe", DatiVerbali(7)})
        GrGiorni.Rows.Add(New Object() {"totale giorni concessi"})
        GrGiorni.Rows.Add(New Object() {"Data Ultimazione Lavori"})
        GrGiorni(0, 5).Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        GrGiorni(0, 5).Style.ForeColor = Color.Blue
        GrGiorni.Rows.Add(New Object() {"per Contratto"})
        GrGiorni.Rows.Add(New Object() {"per Totale giorni concessi"})
        GrGiorni.Rows.Add(New Object() {"Data Ultimazione Effettiva Lavori"})
        GrGiorni(0, 8).Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        GrGiorni(0, 8).Style.ForeColor = Color.Blue
        UltimazioneLavori()
    End Sub

    ''' <summary>
    ''' Opens the calendar to set the effective completion date, but only with a SAL in place, while
    ''' lbNoModifiche is visible and, when FGrid5 has more than one row, when its last row is the
    ''' current SAL.
    ''' </summary>
    Private Sub lbDataUltimazione_Click(sender As Object, e As EventArgs) Handles lbDataUltimazione.Click
        Dim N As Short = FGrid5.Rows.Count - 1
        If NumSal = 0 Or Not frmStampaDocumenti.lbNoModifiche.Visible Then Exit Sub
        If N > 0 Then If FGrid5(0, N).Value = "" Then Exit Sub
        ' The calendar is placed 10 pixels right of the label and 30 pixels above it, in screen
        ' coordinates.
        Dim pos As New Point(frmStampaDocumenti.Left + Me.Left + sender.Left + sender.Width + 10, frmStampaDocumenti.Top + Me.Top + sender.Top - 30)
        Dim M As String = lbDataUltimazione.Text
        Dim A As String = M
        ' With no date yet, the calendar starts from the total-days completion date.
        If A = "" Then A = GrGiorni(2, 7).Value
        ' The lower bound for the completion date is the last resumption date, or the start date
        ' when there are no suspensions.
        N = GrSospensioni.Rows.Count
        Dim DaD As String = "" ' data Consegna lavori
        Dim DaP As String = "" ' data di Prova per attribuire ultimazione beffa
        If N > 0 Then
            DaD = GrSospensioni(2, N - 3).Value ' data dell'ultima SOSPENSIONE
            DaP = GrSospensioni(2, N - 2).Value ' data della sua RIPRESA: non deve essere vuota
        End If
        ' A last suspension without a resumption blocks the choice.
        If DaD <> "" And DaP = "" Then
            MsgBox("Operazione consentita solo dopo avere assegnato Data di Consegna e Giorni concessi per Contratto.")
            Exit Sub
        End If
        If DaP = "" Then DaP = GrConsegna(2, 1).Value ' Data inizio Lavori assunta come data di Prova
        If DaP = "" Or GrGiorni(1, 1).Value = "" Then ' controllo sia che ci sia la data di inizio lavori che il n° di giorni concessi per contratto
            MsgBox("Operazione consentita solo dopo avere assegnato Data di Consegna e Giorni concessi per Contratto.")
            Exit Sub
        End If
        Call VisualizzaCalendario(lbDataUltimazione, pos, A, "", True, False)

        ' After the calendar the label holds the picked date; an unchanged text means nothing was
        ' chosen.
        If sender.Text = M Then Exit Sub

        If sender.Text <> "" Then
            ' A completion on or before the lower bound is undone by restoring the previous text.
            If CDate(sender.text) <= CDate(DaP) Then
                MsgBox("La data di Ultimazione non può essere Minore o Uguale alla Data di Inizio Lavori.")
                sender.Text = M
                Exit Sub
            End If
        End If
        ' Only the shared DataUltimazione value is updated; it is written into dVerbali by
        ' SalvaAnnulla when the user saves.
        DataUltimazione = lbDataUltimazione.Text

        FMenu.lbSalva.Enabled = True
        FMenu.lbAnnulla.Enabled = True
    End Sub

    ''' <summary>
    ''' Shared by the add and remove buttons. Both work only when the current computo is the last
    ''' SAL listed and that SAL is not marked "C" in FGrid5 column 1.
    ''' </summary>
    Private Sub btnAggiungi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAggiungi.Click, btnRimuovi.Click
        If (NumSal > 0 And NumSal < FGrid5.RowCount) Or (FGrid5.RowCount > 0 AndAlso FGrid5(1, FGrid5.RowCount - 1).Value = "C") Then
            MsgBox("Procedura possibile solo se il Computo corrente è l'ultimo SAL creato, e sempre che risulti ancora NON CHIUSO")
            Exit Sub
        End If

        If sender Is btnAggiungi Then
            'controllo che ci siano i dati per poter poi aggiungere l'ultimazione lavori  
            If GrConsegna(2, 0).Value = "" Or GrGiorni(1, 1).Value = "" Then
                MsgBox("Operazione consentita solo dopo avere assegnato Data di Consegna e Giorni concessi per Contratto.")
                Exit Sub
            End If
            ' A new suspension can be added only after the previous one has a resumption date (row
            ' count minus 2).
            If GrSospensioni.Rows.Count > 0 Then
                If GrSospensioni(2, GrSospensioni.Rows.Count - 2).Value = "" Then
                    MsgBox("Operazione consentita solo dopo aver RIPRESO l'Ultima Sospensione inserita.")
                    Exit Sub
                End If
            End If
            '
            Dim R As Short = GrSospensioni.Rows.Count / 3 + 1
            ' The grid always holds whole triples, so the count divided by 3 is exact: with 6 rows
            ' the new suspension is number 3.
            GrSospensioni.Rows.Add(New Object() {"Verbale di Sospensione  N° " & R.ToString})
            GrSospensioni.Rows.Add(New Object() {"R I P R E S A"})
            Call GiorniProroga("")
        Else
            If GrSospensioni.Rows.Count = 0 Then Exit Sub
            ' Confirmation is asked only when the last suspension already has a date; an empty
            ' triple is dropped at once.
            If GrSospensioni(2, GrSospensioni.Rows.Count - 3).Value <> "" Then
                If MsgBox("Vuoi davvero rimuovere l'ultima Sospensione inserita?", vbYesNo) = vbNo Then Exit Sub
            End If
            ' Truncating by three rows removes the whole last triple, extension row included.
            GrSospensioni.RowCount = GrSospensioni.Rows.Count - 3 ' rimuove 3 righe tra sospensioni e riprese e doc
            UltimazioneLavori()
            FMenu.lbSalva.Enabled = True
            FMenu.lbAnnulla.Enabled = True
            ' After removing, the editor moves to the last remaining row, which is the previous
            ' triple's extension cell.
            If GrAttiva Is Nothing Or GrSospensioni.Rows.Count = 0 Then Exit Sub
            Dim CNew As Short = 2
            Dim RNew As Short = GrSospensioni.Rows.Count - 1
            GrAttiva = GrSospensioni
            GrSospensioni.CurrentCell = GrSospensioni(CNew, RNew)
            FEdit.CellaGrigliaAttiva(CNew, RNew)
        End If
    End Sub

    ''' <summary>
    ''' T selects the action: "a..." reloads the grids from dVerbali, dropping unsaved edits; any
    ''' other value serializes the grids into dVerbali, and only a value starting with "s" also
    ''' writes it through DatiGeneraliSalva. "v" serializes without disabling the save and cancel
    ''' buttons.
    ''' </summary>
    Sub SalvaAnnulla(Optional ByRef T As String = "s")
        T = T.ToLower
        If T <> "v" Then
            FMenu.lbSalva.Enabled = False
            FMenu.lbAnnulla.Enabled = False
        End If
        Dim g As DataGridView = GrConsegna
        Dim S As String = ""
        If T.StartsWith("a") Then 'ANNULLAMENTO
            ' The editor position is captured before reloading so it can be restored if the row
            ' still exists.
            Dim cCorr As Short = -1
            Dim rCorr As Short = -1
            g = GrAttiva
            If GrAttiva IsNot Nothing AndAlso GrAttiva.CurrentCell IsNot Nothing Then
                cCorr = g.CurrentCell.ColumnIndex
                rCorr = g.CurrentCell.RowIndex
            End If

            ' dVerbali is changed only by a save, so reloading from it returns to the last saved
            ' state.
            Call CaricaVerbali()
            Call UltimazioneLavori()

            ' If the reload left fewer rows, the position is dropped and the editor stays where it
            ' was.
            If cCorr > -1 AndAlso rCorr < g.RowCount Then
                g.CurrentCell = g(cCorr, rCorr)
                FEdit.txtEdit.Text = g(cCorr, rCorr).Value
                FEdit.txtEdit.Focus()
            End If
            GrAttiva = g
        Else
            ' Builds one "¶" section per grid in the same order and field layout that
            ' CaricaVerbali reads.
            For numG As Short = 1 To 3
                Dim Valori As String = ""
                If numG = 2 Then
                    g = GrSospensioni
                ElseIf numG = 3 Then
                    g = GrGiorni
                End If
                For r As Short = 0 To g.RowCount - 1
                    Dim c As Short = 2
                    ' On GrSospensioni the first empty suspension or resumption date after row 0
                    ' ends the section; row 0 is always written, so a single empty triple yields
                    ' empty fields.
                    If numG = 2 And r > 0 And (r Mod 3 <> 2) Then
                        If g(2, r).Value = "" Then Exit For
                    End If
                    ' For GrGiorni only rows 1, 2 and 3 (column 1) and rows 4, 7 and 8 (column 2)
                    ' are written.
                    If numG = 3 Then
                        If r < 4 Then c = 1
                        If (numG = 3 And r = 0) Or r = 5 Or r = 6 Then ' riga solo descrizione, non inserisce niente
                            Continue For
                        End If
                    End If
                    Valori += "¥" & g(c, r).Value
                Next
                If Valori <> "" Then
                    Valori = Valori.Substring(1)
                End If

                S = S + "¶" + Valori
            Next
            ' The effective completion date is appended to the last section, which is why
            ' CaricaVerbali reads it as that section's final field.
            dVerbali = S.Substring(1) + "¥" + DataUltimazione
            If T.StartsWith("s") Then Call DatiGeneraliSalva()
        End If
    End Sub

    ''' <summary>
    ''' Lists the SAL files found in the current folder from the names in FormAvvio.FGrid1, marks
    ''' with "X" the one whose number matches NumSal, and then builds the menu.
    ''' </summary>
    Private Sub CaricaSalEmessi()
        '  basta cercare se nella cart corrente esistono _Prg
        '  e, se esistono, contarli per ottenere il numero del SAL
        FGrid5.DefaultCellStyle.SelectionForeColor = FGrid5.DefaultCellStyle.ForeColor
        FGrid5.DefaultCellStyle.SelectionBackColor = FGrid5.DefaultCellStyle.BackColor
        FGrid5.Columns(4).HeaderText = "Computo" & vbNewLine & "di Riferimento"

        Dim Percorso As String = CartellaCorrente + "\"
        Dim Gr As DataGridView = FormAvvio.FGrid1
        For n As Short = 0 To Gr.Rows.Count - 1
            Dim F As String = Gr(1, n).Value
            ' A name containing "*" ends the list; names starting with V or P are not SAL files
            ' and are skipped.
            If F.Contains("*") Then Exit For
            If F.StartsWith("V") Or F.StartsWith("P") Then Continue For
            Dim fileN As String = Percorso & F & "_Prg"
            Dim Sal() As String
            Dim c As String = ""
            ' The "_Prg" file is read as an array of strings; index 1 (up to its first "¶") and
            ' index 6 fill the last two text columns.
            Sal = CType(LeggeScriveFile(fileN, c, "R", False, Encoding.UTF8), String())
            ' The SAL number is the numeric part after the first underscore of the name.
            Dim v As Short = Val(F.Split("_")(1))
            F = ""
            If v = NumSal Then F = "X"
            ' Column 1 takes FGrid1's column 0 value, where btnAggiungi_Click looks for the "C"
            ' mark; the last column keeps the source row index.
            FGrid5.Rows.Add(New Object() {F, Gr(0, n).Value, v.ToString, Sal(1).Split("¶")(0), Sal(6), n.ToString})
            Dim R As Short = FGrid5.Rows.Count - 1
            FGrid5.Rows(R).DefaultCellStyle.Font = Fnt
        Next
        FGrid5.Visible = FGrid5.Rows.Count > 0
        CambiaMenu()
    End Sub

    ''' <summary>
    ''' Sets which actions this form allows from the file type and the SAL flags on
    ''' frmStampaDocumenti, and writes them into lbNoModifiche.
    ''' </summary>
    Sub OperazioniConsentite()
        Dim a As String = "La stampa dei verbali"
        ' A "variante" keeps the buttons as they are and only changes the text.
        If TipoFile("") = "variante" Then
            a += " e l'assegnazione di una Sospensione."
        Else
            ' Without a SAL, on a SAL older than numCm(2), or while printing the computo, the SAL
            ' date cannot change and no suspension can be added.
            If NumSal = 0 Or NumSal < numCm(2) Or Comp = "stampaComputo" Then
                frmStampaDocumenti.lbDataSal.Enabled = False
                frmStampaDocumenti.lbDataSal.BackColor = Color.White
                btnAggiungi.Enabled = False
            Else
                ' A closed, last or final SAL allows no new suspension; only last or final allows
                ' the effective completion date.
                If frmStampaDocumenti.chChiuso.Checked Or frmStampaDocumenti.chUltimo.Checked Or frmStampaDocumenti.chFinale.Checked Then btnAggiungi.Enabled = False
                If frmStampaDocumenti.chUltimo.Checked Or frmStampaDocumenti.chFinale.Checked Then
                    a += " e l'assegnazione della DATA della Ultimazione Effettiva dei Lavori."
                    lbDataUltimazione.Text = DataUltimazione
                    lbDataUltimazione.Enabled = True
                    lbDataUltimazione.BackColor = Color.Yellow
                Else
                    a += "."
                    lbDataUltimazione.Enabled = False
                    lbDataUltimazione.BackColor = Color.White
                    lbDataUltimazione.Text = ""
                End If
            End If
        End If
        ' Removing always follows the same rule as adding.
        btnRimuovi.Enabled = btnAggiungi.Enabled
        frmStampaDocumenti.lbNoModifiche.Text = "Operazioni consentite: " + a

        ' Refreshes the editor on the current suspension cell, then hides it when additions are
        ' disabled.
        If GrAttiva Is GrSospensioni Then
            Dim ColCorr As Short = GrSospensioni.CurrentCell.ColumnIndex
            Dim RowCorr As Short = GrSospensioni.CurrentCell.RowIndex
            FEdit.CellaGrigliaAttiva(ColCorr, RowCorr)
        End If
        If GrAttiva Is GrSospensioni And Not btnAggiungi.Enabled Then FEdit.Visible = False
    End Sub
End Class
