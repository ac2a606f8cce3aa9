''' <summary>
''' Edits one price-list article in a form built around a three-column grid, FGrid1, whose columns
''' hold a caption, the editable value and a hidden format string. Load fills the grid rows from the
''' caller's idArticolo array and puts the price analysis in txtAnalisi. It also lists the free Pft
''' and Np codes in FGrid2 and FGrid3, skipping codes that appear in lists read from
''' frmGestionePrezzi. FEdit edits the grid cells and reports each activation back through the
''' GestioneCelle delegate, which picks the row's format or opens the code panel, the units form,
''' the text-input form or the analysis form. Note decides from the current folder's files whether
''' an internal price may still be changed, and sets noEdit if it may not. The shared OK/Cancel
''' handler compares the grid with the idGriglia snapshot taken at load time, then validates the
''' values and closes.
''' </summary>
Public Class frmEditaArticoli

    ''' <summary>
    ''' Grid editor attached to FGrid1 by CreaFormEdit in Load; its GestioneCelle delegate is the
    ''' only path by which it calls back into this form.
    ''' </summary>
    Dim FEdit As New FormEdit

    ''' <summary>
    ''' Snapshot of column 1 values by row, taken at the end of Load; slot 7 holds the trimmed
    ''' analysis text instead of a grid row, and btnSalva compares the grid against it to detect
    ''' changes.
    ''' </summary>
    Dim idGriglia(8) As String
    ''' <summary>
    ''' Set by Note when the article is an internal price already tied to a SAL; Load then hides the
    ''' edit buttons, and GestioneCelle appends ";1" to the formats it passes on.
    ''' </summary>
    Dim noEdit As Boolean
    ''' <summary>
    ''' Comma-separated list of Np numbers already taken, as read from frmGestionePrezzi; Load
    ''' searches it for tokens such as ",007,", ",007^," or ",007*,".
    ''' </summary>
    Dim StringaNP As String
    Dim StringaPFT As String

    ''' <summary>
    ''' Article values set by the caller before showing: 0 code ("¥" marks an article shown as
    ''' "Articolo Senza Codice"), 1 text, 2 short text, 3 unit, 4 unit price, 5 and 6 the two
    ''' percentages, 7 the analysis text, which may be Nothing.
    ''' </summary>
    Friend idArticolo() As String
    ''' <summary>
    ''' True when a new article is being entered; Note then shows only the new-article message, and
    ''' btnSalva skips CambiaNome.
    ''' </summary>
    Friend NuovoArticolo As Boolean

    ''' <summary>
    ''' Order matters here: rows must exist before the snapshot loop, Note must run before noEdit is
    ''' tested, and CreaFormEdit runs only after the grid is complete.
    ''' </summary>
    Private Sub frmEditaArticoli_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' legge gli elenchi dei codici NP e PFT già assegnati
        '=================================================
        FEdit.GestioneCelle = New D_GestioneCelle(AddressOf GestioneCelle)
        ' This form is created and shown only to read its two lists of assigned codes, and is
        ' disposed straight after.
        Dim G As New frmGestionePrezzi
        G.Show()
        StringaNP = G.ListaArticoliNP
        StringaPFT = G.ListaArticoliPFT
        G.Dispose()
        '=================================================
        FEdit.GestioneCelle = New D_GestioneCelle(AddressOf GestioneCelle)
        ' ImpostaGriglie creates the three columns, so the rows added below have somewhere to put
        ' their format strings.
        ImpostaGriglie(FGrid1)
        txtAnalisi.Text = ""
        ' riempie la griglia
        #Disable Warning BC42016
        ' Each row is {caption, value, format}. Other methods reach the rows by fixed index, so
        ' the order in which rows are added here must not change.
        FGrid1.Rows.Add(New Object() {"Codice", idArticolo(0), "1;0;¨¨¨¨¨;0;1"})
        #Enable Warning BC42016
        ' For the "¥" marker, a fixed label replaces the raw code in the value cell.
        If idArticolo(0) = "¥" Then FGrid1.Item(1, 0).Value = "Articolo Senza Codice"
        If Indice = "Prezzi Interni" Then
            FGrid1.Item(2, 0).Value = "1;11/205;¨20¨¨¨ ¨;0;1"
        Else
            FGrid1.Item(2, 0).Value = "1;0;¨¨¨¨¨;0;1"
        End If
        #Disable Warning BC42016
        FGrid1.Rows.Add(New Object() {"Testo", idArticolo(1), "1;1;¨1500¨¨¨¨;0"})
        #Enable Warning BC42016
        ' A no-code article replaces the text row's format with its own.
        If idArticolo(0) = "¥" Then FGrid1.Item(2, 1).Value = "0;0;¨100¨3¨¨;0"
        #Disable Warning BC42016
        FGrid1.Rows.Add(New Object() {"Testo Ridotto", idArticolo(2), "1;1;¨500¨¨¨¨;0"})
        #Enable Warning BC42016
        ' The short-text row is hidden rather than left out, so rows 3 and 4 keep the same indices
        ' for both kinds of article.
        If idArticolo(0) = "¥" Then FGrid1.Rows(2).Visible = False
        #Disable Warning BC42016
        FGrid1.Rows.Add(New Object() {"Unità di Misura", idArticolo(3), "1;11/80;¨¨¨¨¨;0;1"})
        #Enable Warning BC42016
        If idArticolo(0) = "¥" Then FGrid1.Item(2, 3).Value = "1;11/80;¨10¨¨¨¨;0"
        #Disable Warning BC42016
        FGrid1.Rows.Add(New Object() {"Prezzo Unitario", idArticolo(4), "1;0;14¨11.2¨2¨,;0"})
        #Enable Warning BC42016
        ' A no-code article gets rows 0–4 only; the two percentage rows and the analysis text
        ' exist only for coded articles.
        If idArticolo(0) = "¥" Then
            lbNote.Visible = False
        Else
            #Disable Warning BC42016
            FGrid1.Rows.Add(New Object() {"Incidenza Mano d'Opera (%)", idArticolo(5), "1;0/30;5¨2.2¨2¨.;0"})
            #Enable Warning BC42016
            #Disable Warning BC42016
            FGrid1.Rows.Add(New Object() {"Incidenza Sicurezza (%)", idArticolo(6), "1;0/30;5¨2.2¨2¨.;0"})
            #Enable Warning BC42016
            ' A missing analysis is treated as empty, so Trim and the later comparisons in
            ' btnSalva and btnIncolla_Click never meet Nothing.
            If idArticolo(7) Is Nothing Then idArticolo(7) = ""
            txtAnalisi.Text = idArticolo(7).Trim
            idGriglia(7) = txtAnalisi.Text
        End If
        ' The incidence panel is shown only for internal prices or when Indice starts with "§";
        ' Note shrinks the form by the same rule.
        Panel3.Visible = Indice = "Prezzi Interni" Or Indice.StartsWith("§")
        ' Note may set noEdit, and the test below depends on it.
        Note()
        ' modifica le didascalie e la visibilità dei controlli se la riga è di sola lettura
        If noEdit Then
            btnAnnulla.Visible = False
            btnOK.Text = "Chiudi"
            Incolla.Visible = False
            Elimina.Visible = False
            btnUndo.Visible = False
            btnRedo.Visible = False
        End If
        Dim G1, G2 As DataGridView
        Dim Q As String
        ' Snapshots every row added above (5 or 7 rows). Slot 7 keeps the analysis stored a few
        ' lines earlier.
        For l As Short = 0 To FGrid1.Rows.Count - 1
            idGriglia(l) = FGrid1(1, l).Value
        Next
        ' Paste is possible only when the shared clipboard label on FormAvvio holds a multi-line
        ' block, the form in which Copia writes one.
        Incolla.Enabled = FormAvvio.lbCopiaAnalisi.Text.Contains(vbCrLf)
        Copia.Enabled = txtAnalisi.Text <> ""
        Elimina.Enabled = txtAnalisi.Text <> ""
        ' carica tutti i codici liberi nella Griglia apposita
        '-----------------------------------------------------
        G1 = FGrid2 : G2 = FGrid3
        ' Lists Pft001–Pft999 minus any taken number. For example, with StringaPFT = ",005,012*,"
        ' the codes Pft005 and Pft012 are skipped and Pft001 is listed.
        Q = "Pft"
        For l As Short = 1 To 999
            Dim c As String = l.ToString("000")
            If StringaPFT.Contains("," & c & ",") Then Continue For
            If StringaPFT.Contains("," & c & "*,") Then Continue For
            G1.Rows.Add(Q & c)
        Next
        ' Np numbers marked with "^" are still listed, as "Np007^" for ",007^,". The click handler
        ' then refuses them with an explanation. A "*" mark removes the number entirely.
        For l As Short = 1 To 999
            Dim c As String = l.ToString("000")
            If StringaNP.Contains("," & c & ",") Then Continue For
            If StringaNP.Contains("," & c & "^,") Then c &= "^"
            If StringaNP.Contains("," & c & "*,") Then Continue For
            G2.Rows.Add("Np" & c)
        Next
        ' fa la selezione delle celle al top delle griglie
        '--------------------------------------------------
        G1.CurrentCell = G1(0, 0) : G1.CurrentCell.Selected = False
        G2.CurrentCell = G2(0, 0) : G2.CurrentCell.Selected = False

        FEdit.CreaFormEdit(FGrid1, False, False, True)

        ' mette a fuoco la cella CODICE
        '-----------------------------------
        Dim c1, c2 As Short
        c1 = 1 : c2 = 0
        ' A no-code article starts on the text row, because its code cell shows only the fixed
        ' label.
        If idArticolo(0) = "¥" Then c2 = 1
        FGrid1.CurrentCell = FGrid1(c1, c2)
        FEdit.CellaGrigliaAttiva(c1, c2)
        Me.CenterToScreen()


    End Sub

    ''' <summary>
    ''' The cursor resets to the default on every move and becomes a hand only over cells whose text
    ''' matches one of the two captions tested.
    ''' </summary>
    Private Sub FGrid1_CellMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles FGrid1.CellMouseMove
        ' modifica il MousePointer a seconda della cella 
        '------------------------------------------------------
        FGrid1.Cursor = Cursors.Default
        If e.ColumnIndex = 0 And FGrid1(0, e.RowIndex).Value = "Analisi Prezzo" Then FGrid1.Cursor = Cursors.Hand
        If e.ColumnIndex = 1 And FGrid1(1, e.RowIndex).Value = "esistente" Then FGrid1.Cursor = Cursors.Hand

    End Sub

    ''' <summary>
    ''' Normalises typed Pft or Np codes and writes them to txtCodice, for example "pft7" → "Pft007"
    ''' and "NP12" → "Np012". Any other code is checked, ignoring case and spaces, against the
    ''' article list of frmGestioneArticoli; on a duplicate, Cod comes back empty.
    ''' </summary>
    Private Sub ControlloCodice(ByRef Cod As String)
        ' effettua il controllo sui 2 codici che non voglio possano essere ridefinti,
        ' cioè pft e np nel range prestabilito
        '-----------------------------------------------------------
        Dim A As String = Cod.ToLower
        Dim G As DataGridView
        G = FGrid2
        ' The length limits allow at most three characters after the prefix; "pft" alone fails
        ' IsNumeric and falls through to the duplicate search.
        If A.StartsWith("pft") And A.Length <= 6 Then
            If IsNumeric(A.Substring(3)) Then
                Cod = "Pft" & Val(A.Substring(3)).ToString("000")
                GoTo PassoSuccessivo
            End If
        End If
        If A.StartsWith("np") And A.Length <= 5 Then
            If IsNumeric(A.Substring(2)) Then
                Cod = "Np" & Val(A.Substring(2)).ToString("000")
                G = FGrid3
                GoTo PassoSuccessivo
            End If
        End If
        G = frmGestioneArticoli.FGrid1
        ' Only rows 0, 4, 8 and so on of the article grid are compared, since the code is read
        ' from column 0 of every fourth row.
        For l As Short = 0 To G.Rows.Count - 1 Step 4
            A = G.Item(0, l).Value      ' qui A è il codice Articolo letto nella griglia e NON NELLE CELLE
            A = A.Replace(" ", "").ToLower
            Dim B As String = (Cod.ToLower).Replace(" ", "")    ' Cod è il codice Articolo digitato nella casella di testo
            If A = B Then
                MsgBox("Il codice digitato risulta già assegnato")
                ' On a match the code is refused: Cod is cleared, so the caller keeps the code
                ' input open. With no match the sub returns without touching txtCodice.
                Cod = ""
                Exit Sub
            End If
        Next
        ' A code that is neither Pft nor Np and not a duplicate leaves txtCodice as typed; the
        ' caller then copies it into the grid.
        Exit Sub
PassoSuccessivo:
        '------------------------
        txtCodice.Text = Cod

    End Sub


    ''' <summary>
    ''' Shared handler for four buttons. btnAnnulla2 only closes the code panel, btnOK2 accepts a
    ''' new code, and btnOK or btnAnnulla ends the edit.
    ''' </summary>
    Private Sub btnSalva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK2.Click, btnOK.Click, btnAnnulla2.Click, btnAnnulla.Click
        Dim Modificato As Boolean
        Dim Cod As String = ""
        If sender Is btnAnnulla2 Then
            ' non fà niente
        ElseIf sender Is btnOK2 Then    ' input Codice ArticoloNuovoArticolo
            Cod = txtCodice.Text
            ' An empty code closes the panel without touching row 0.
            If Cod = "" Then GoTo PassoSuccessivo
            ControlloCodice(Cod)
            ' ControlloCodice clears Cod on a duplicate, so the panel stays open for another try.
            If Cod = "" Then Exit Sub
            ' txtCodice.Text is used rather than Cod because ControlloCodice may have rewritten it
            ' in normalised form.
            FGrid1.Item(1, 0).Value = txtCodice.Text
            FEdit.txtEdit.Text = txtCodice.Text
        Else
            #Disable Warning BC42016
            ' A is the caller's array itself, so A(7) and idArticolo(7) are the same original
            ' values.
            Dim A() As String = idArticolo
            #Enable Warning BC42016
            If sender Is btnAnnulla Or sender Is btnOK Then
                ' controlli finali prima di uscire. La prima volta che tentiamo di uscire dalla Form 
                ' verifichiamo se ci sono state modifiche o meno
                '--------------------------------------------------------------------------------
                ' un ARTICOLO SENZA CODICE, fra le altre cose non può avere un UNITA MISURA A Corpo
                '--------------------------------------------------
                If sender Is btnOK And A(0) = "¥" And A(3) <> "" Then
                    Cod = FGrid1.Item(1, 3).Value
                    If Cod.ToLower.Contains("corp") Then
                        MsgBox("Non è consentito assegnare Unità di Misura ""Acorpo"" ad un ""Articolo SenzaCodice"" già inserito.")
                        Exit Sub
                    End If
                End If

                ' Any value cell that differs from the load-time snapshot counts as a change.
                For y As Short = 0 To FGrid1.Rows.Count - 1
                    If FGrid1.Item(1, y).Value <> idGriglia(y) Then
                        Modificato = True : Exit For
                    End If
                Next
                If A(0) <> "¥" Then
                    ' se stò lavorando su un articolo NON SENZA CODICE
                    If txtAnalisi.Text <> idArticolo(7) Then Modificato = True
                End If
                ' On Cancel with changes, answering Yes resets Modificato, so the validation below
                ' is skipped and the rows are cleared as if nothing had changed.
                If sender Is btnAnnulla Then
                    If Modificato Then
                        Modificato = False
                        If MsgBox("Vuoi chiudere senza salvare le modifiche?", vbYesNo) = vbNo Then
                            Exit Sub
                        End If
                    End If
                End If
                ' Without changes the grid rows are emptied before closing; with changes they are
                ' left in FGrid1 after validation.
                If Modificato = False Then
                    ' se non ci sono state modifiche vuota le Griglie e poi chiude
                    '--------------------------------------------
                    FGrid1.Rows.Clear()
                Else
                    ' se ci sono state modifiche controlla che tutto sia stato inserito
                    ' in caso contrario messaggi e Exit
                    If FGrid1.Item(1, 1).Value = "" Then
                        MsgBox("Testo Articolo NON assegnato")
                        Exit Sub
                    End If
                    If FGrid1.Item(1, 3).Value = "" Then
                        MsgBox("Unità di Misura NON assegnata")
                        Exit Sub
                    End If
                    If Val(CompattaMoneta(FGrid1.Item(1, 4).Value)) = 0 Then
                        MsgBox("Prezzo Unitario NON assegnato")
                        Exit Sub
                    End If

                    ' Reached only with validated changes on an existing article.
                    If NuovoArticolo = False Then CambiaNome()
                End If
                ' chiude e torna a Gestione Articoli
                Me.Close()
                Exit Sub
            End If

        End If
' Undoes what GestioneCelle did when it opened the code panel: the main buttons and the grid come
' back and the editor gets focus again.
PassoSuccessivo:
        '----------------------------------------------------
        Panel2.Visible = False
        btnAnnulla.Visible = True
        btnOK.Visible = True
        FEdit.Enabled = True
        FGrid1.Enabled = True
        FEdit.txtEdit.Focus()
    End Sub

    ''' <summary>
    ''' Returns at once for no-code articles or when Indice is not "Prezzi Interni".
    ''' </summary>
    Private Sub CambiaNome()
        ' Perviene esclusivamente se si tratta di modifica di articolo già esistente 
        '--------------------------------------------------------------------------
        If idArticolo(0) = "¥" Or Indice <> "Prezzi Interni" Then
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Signature FEdit uses to report column C and row R. Negative C values are signals rather than
    ''' columns: -1 opens text input, -2 opens the code or units picker, and Short.MinValue asks for
    ''' the editor to be resized.
    ''' </summary>
    Public Delegate Sub D_GestioneCelle(ByVal C As Short, ByVal R As Short)

    ''' <summary>
    ''' Starts from a default format and replaces it with the row's own format from column 2 when
    ''' editing is allowed. Every path that does not exit early ends by passing the format to FEdit
    ''' and making cell (C, R) current.
    ''' </summary>
    Private Sub GestioneCelle(ByVal C As Short, ByVal R As Short)
        ' se disattiva il TEXTBOX passato in input, C=-1
        ' Se rende visibile la Form passatagli in input
        '------------------------------------------------

        Dim Formato As String = "1;0;¨¨¨¨¨;0;1"

        If R = 7 And C >= 0 Then       ' è ANALISI PREZZI 
            If FGrid1.Item(1, 1).Value = "" Or FGrid1.Item(1, 3).Value = "" Then
                MsgBox("Per le Analisi occorre prima assegnare all'Articolo Testo e Unità di Misura")
                Exit Sub
            End If
            ' edita normalmente colonna del TESTO ma non delle U.M. perchè calcolate
            ' non digitate dall'utente
            If FGrid1.Item(1, 7).Value = "" And C = 1 Then GoTo PassoSuccessivo
            frmAnalisi.Grd = FGrid1
            frmAnalisi.LeggeAnalisi(FGrid1.Item(2, 7).Value)
            frmAnalisi.ShowDialog()
            ' dopo il ritorno da frmAnalisi costringo il sistema ad attivare la cella
            R = 3 : C = 1
        Else
            ' When an analysis exists, the price and the percentages come from it. These rows get
            ' a format carrying a notice, which reads "Importo" for the price row.
            If (R = 4 Or R = 5 Or R = 6) And C = 1 And txtAnalisi.Text <> "" Then
                Formato = "1;0/80/  Percentuale non modificabile perchè deriva da anlisi prezzo;¨¨¨¨¨;0;1"
                If R = 4 Then
                    Formato = Formato.Replace("Percentuale", "Importo")
                End If
                GoTo PassoSuccessivo
            End If
            Dim Colonna As Short = FGrid1.CurrentCell.ColumnIndex
            Dim Riga As Short = FGrid1.CurrentCell.RowIndex
            If C = -1 Then
                ' abilita il textbox che è disabilitata dal delegato.
                Dim Testo As String = FGrid1.Item(2, Riga).Value
                If noEdit Then
                    Testo = FGrid1.Item(2, Riga).Value + ";1"
                End If
                ' The rectangle's left edge is the editor's screen X plus 5. Its top is the
                ' editor's screen Y, including the title-bar height Me.Height - ClientSize.Height,
                ' minus 80. Width is 0 and height is 250.
                Dim Rett As New Rectangle(Me.Left + Panel1.Left + FEdit.Left + 5, Me.Top + (Me.Height - ClientSize.Height) + _
                            Panel1.Top + FEdit.Top - 80, 0, 250)
                ' passo alla Form InputTesto il Delegato della Griglia per poter sentire il SUB che lo riguarda
                My.Forms.frmInputTesto(FGrid1, Testo, Rett, btnOK, Nothing, 0) = FEdit.txtEdit
                frmInputTesto.ShowDialog()
                Exit Sub
            End If
            If C = -2 Then
                ' gestione click NP o PFT
                '-------------------------
                If Riga = 0 Then
                    ' gestione caso input nuovo codice
                    btnAnnulla.Visible = False : btnOK.Visible = False
                    txtCodice.Text = FEdit.txtEdit.Text
                    Panel2.BringToFront()
                    Panel2.Left = FEdit.Left + FEdit.Width + 1
                    Panel2.Visible = True
                    FGrid1.Enabled = False
                    txtCodice.Focus()
                Else
                    Dim VrRiga As Boolean = False
                    ' VrRiga is True for no-code articles and for internal prices.
                    If idArticolo(0) = "¥" Or Indice = "Prezzi Interni" Then VrRiga = True
                    ' Centres the units form vertically on this form. For example, Top 100, units
                    ' form 400 high and this form 300 high give Y = 50.
                    Dim Y As Short = Me.Top - (frmUnitàMisure.Height - Me.Height) / 2
                    My.Forms.frmUnitàMisure(FEdit.txtEdit, FGrid1, "", VrRiga) = New Point(Me.Left + FEdit.Left + FEdit.Width + 2, Y)
                End If
                Exit Sub
            End If
            '------------------------------------------------------
            If C = Short.MinValue Then
                ' questo C identifica che si sta DISABILITANDO o ABILITANDO la TEXTBOX (FEdit) in input. In questi casi, se si stà 
                ' disabilitando la FEdit viene posta AUTO-SIZE della Colonna.  Se stà ABILITANDO La FEdit, viene eseguita questa parte
                ' di routine che pone la Colonna N Fissa e la FEdit Auto-Size
                '------------------------------------------------------
                Colonna = FGrid1.Rows(FGrid1.CurrentCell.RowIndex).Height - 2
                Dim Testo As String = FEdit.txtEdit.Text
                Testo = FGrid1.CurrentCell.Value
                ' Only when the height differs are the editor, the grid and the form all grown by
                ' the same difference, followed by an exit; an equal height falls through to the
                ' exit below.
                If FEdit.Height <> Colonna Then
                    Application.DoEvents()
                    C = FEdit.Height
                    FEdit.Height = FGrid1.Rows(FGrid1.CurrentCell.RowIndex).Height - 2
                    FGrid1.Height += Colonna - C
                    Me.Height = Me.Height - ClientSize.Height + FGrid1.Top + FGrid1.Height + 4
                    Exit Sub
                End If
            End If
            If C < 0 Then Exit Sub
        End If

        ' In read-only mode the default format stays in place, except for the two text rows, which
        ' use their own format plus ";1".
        If noEdit = False Then Formato = FGrid1.Item(2, R).Value
        If noEdit = True And (R = 1 Or R = 2) Then
            Formato = FGrid1.Item(2, R).Value
            Formato += ";1"
        End If
PassoSuccessivo:
        '=====================
        ' si permette l'inputTesto della FEdit mentre invece vecchio valore non editabile
        ' con Formato, in Edit posto in Grassetto. Il valore grassetto modificabile viene letto da 
        ' Form_InputTesto che informa il sistema leggendo ed attivando FEdit
        ' N.B. Invece le Editabilità dei sotto testi in Grassetto e Normale sono letti dai CELLE da Saltare
        '-----------------------------------------------------------
        FEdit.CelleDaSaltare(New Short() {1, 1, 1}) = ""
        FEdit.DefDatiCella(False) = Formato
        FGrid1.CurrentCell = FGrid1(C, R)

    End Sub

    ''' <summary>
    ''' Treats FGrid2 and FGrid3 as one list: hovering clears the other grid's highlight and moves
    ''' this grid's current cell to the hovered row.
    ''' </summary>
    Private Sub FGrid2_CellMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        ' le griglie contigue FGrid2 e FGrid3 si comportano come se fossero 
        ' un'unica griglia. Con la deselezione dell'una e la selezione dell'altra
        '---------------------------------------------------------------------------
        Dim G As DataGridView = sender
        If G Is FGrid2 Then
            FGrid3.CurrentCell.Selected = False
        Else
            FGrid2.CurrentCell.Selected = False
        End If
        G.CurrentCell = G(0, e.RowIndex)

    End Sub

    ''' <summary>
    ''' A plain code is copied into txtCodice for btnOK2 to check. Codes carrying "^" or "*" are
    ''' never copied; each mark instead shows its own explanation.
    ''' </summary>
    Private Sub FGrid2_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles FGrid3.CellMouseClick, FGrid2.CellMouseClick
        ' il click sulla griglia FGrid2 inserisce nel control txtCodice il valore cliccato
        ' successivamente entra in azione il controllo del codice nel testbox
        '-------------------------------------------------------------------------
        Dim i As String
        Dim G As DataGridView = sender
        ' The row is read from CurrentCell, which the click has already moved.
        i = G(0, G.CurrentCell.RowIndex).Value
        If Not i.Contains("^") And Not i.Contains("*") Then
            txtCodice.Text = i
        Else
            If i.Contains("^") Then
                i = "Questo codice NON è disponibile perchè già assegnato." & vbCrLf
                i &= vbCrLf & "E' in elenco perchè il relativo Articolo, appartenente ad un Prezzario Ufficiale o Utente, è stato caricato ma in NESSUNO dei Computi del Lavoro Corrente risulta UTILIZZATO."
                MsgBox(i & vbCrLf & vbCrLf & "Si ricorda che gli Articoli non utilizzati possono essere rimossi attivando, dal Foglio di Lavoro, la procedura ""GESTIONE PREZZI"".")
            End If
            If i.Contains("*") Then
                i = "Questo codice NON è disponibile perchè già assegnato." & vbCrLf
                i &= vbCrLf & "E' in elenco perchè il relativo Articolo, appartenente ai ""Prezzi Interni"", è stato caricato ma in NESSUNO dei Computi del Lavoro Corrente risulta UTILIZZATO."
                MsgBox(i & vbCrLf & "I Prezzi Interni non utilizzati possono essere rimossi già in questa procedura, ma anche, come tutti gli altri Articoli non utilizzati, dalla procedura ""GESTIONE PREZZI"" attivabile dal Foglio di Lavoro.")
            End If
        End If

    End Sub


    ''' <summary>
    ''' Entries in A are column widths: -1 hides the column, 0 fills the remaining width, and any
    ''' other value is a fixed width no smaller than MinimumWidth. Here column 0 is 190 wide, column
    ''' 1 fills, and column 2 (the formats) is hidden.
    ''' </summary>
    Private Sub ImpostaGriglie(ByVal G As DataGridView)
        ' A: larghezza colonne, xmente con -1 se NON deve essere visibile 0 vuol dire AutoSize
        '-----------------------------------------------------------------
        Dim A() As Short = {190, 0, -1}
        G.AllowUserToAddRows = False
        G.ColumnCount = A.Length
        G.ColumnHeadersVisible = False
        For l As Short = 0 To G.ColumnCount - 1
            If A(l) = -1 Then G.Columns(l).Visible = False : Continue For
            G.Columns(l).Width = Math.Max(A(l), G.Columns(l).MinimumWidth)
            If A(l) = 0 Then G.Columns(l).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            G.Columns(l).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        Next

        ' After Fonte runs, Fnt is applied to the caption and value columns only.
        Fonte(3, 10, 0, 0, 0)
        G.Columns(0).DefaultCellStyle.Font = Fnt : G.Columns(1).DefaultCellStyle.Font = Fnt
    End Sub


    Private Sub frmEditaArticoli_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' QUESTA E' LA CHIAVE PER AVERE LA FOCALIZZAZIONE SU UN CONTROLLO. 
        ' PER FARLA FUNZIONARE IN TUTTI CASI LA FOCALIZZAZIONE DEVE AVVENIRE
        ' NELL'EVENTO PAINT ALLA SECONDA ENTRATA
        ' SOLO NEL LOAD AVVIENE FINO AD UN CERTO PUNTO, POI NON FA PIU NIENTE
        '=============================================
        Static Pnt As Object = 0
        Pnt += 1
        If Pnt > 1 Then Exit Sub
        FEdit.txtEdit.Focus()

    End Sub
    ''' <summary>
    ''' Builds an RTF notice using "¶" as a paragraph marker, replaced with \par at the end.
    ''' Official price lists (no "§") skip the short-text sentence; user price lists include it and
    ''' get "Utente" in the title.
    ''' </summary>
    Private Sub lbNote_Click(sender As System.Object, e As System.EventArgs) Handles lbNote.Click
        ' espone le note
        '-----------------
        If Indice = "Prezzi Interni" Then Exit Sub
        Dim rtf As String
        rtf = "{\rtf1{\fonttbl{\f0\fswiss\fcharset0 Arial;}{\f1\fnil\fcharset2 Symbol;}}"
        rtf &= "\pard\f0\fs20\ql "
        rtf &= "\sa150\sl100"
        Dim F As New frmRTFHelp
        F.Ubicazione(-1, -1, 1000, 600) = 0
        Dim Titolo As String = "Gestione Prezzari Ufficiali - AVVERTENZE"
        If Indice.StartsWith("§") Then Titolo = Titolo.Replace("Ufficiali", "Utente")
        rtf &= "\b P R E M E S S E\b0"
        rtf &= "¶\li500 Gli Articoli dei Prezzari (Ufficiali e Utente), quando chiamati, vengono archiviati in un \b FILE RISERVATO \b0 (uno per ogni cartella di Lavoro), con tutti i Valori (Codice, U.M., P.U., Testo, Incidenze Sicurezza e Incidenze Mano d'Opera) letti nel Prezzario."
        If Indice.StartsWith("§") Then
        Else
            rtf &= "¶\b A questi Valori l'Utente può aggiungere\b0 : Prezzo Unitario \ul di Progetto\ul0 , Prezzo Unitario \ul di Contratto\ul0 , Incidenza Sicurezza \ul di Progetto \ul0 e Incidenza Mano d'Opera \ul di Progetto\ul0 ."
            rtf &= "¶Nota Bene: il\b  Prezzo Unitario di Contratto\b0  potrà essere aggiunto solo se la Gara di Appalto è ad\b  OFFERTA PREZZI\b0 ."
            rtf &= "¶Per queste \b aggiunte \b0 occorre attivare la procedura \b Gestione Prezzi \b0 dal \b Foglio di Lavoro \b0, e sarà limitata ai soli Computi di Progetto o di Variante, e solo quando non si sia ancora passati (già con la creazione del 1° SAL) alla fase Post-Contrattuale."
            rtf &= "¶Effettuate le modifiche, queste vengono salvate, unitamente ai valori originari, nel File Riservato; e a questo File (e non al Prezzario Ufficiale) il Programma attingerà per tutte le operazioni che coinvolgo gli Articoli inseriti nel Computo."
            rtf &= "¶\li0 Da quanto sopra si deduce che l'Utente può, relativamente al Lavoro Corrente, adottare Valori diversi da quelli ufficiali, senza per questo, intaccare l'integrità del PREZZARIO."
            GoTo PassoSuccessivo
        End If
        rtf &= "¶\b A questi Valori l'Utente può aggiungere\b0 : Testo in formato RIDOTTO, Prezzo Unitario \ul di Progetto\ul0 , Prezzo Unitario \ul di Contratto\ul0 , Incidenza Sicurezza \ul di Progetto \ul0 e Incidenza Mano d'Opera \ul di Progetto\ul0 ."
        rtf &= "¶Nota Bene: il\b  Prezzo Unitario di Contratto\b0  potrà essere aggiunto solo se la Gara di Appalto è ad\b  OFFERTA PREZZI\b0 ."
        rtf &= "¶Per queste \b aggiunte \b0 occorre attivare la procedura \b Gestione Prezzi \b0 dal \b Foglio di Lavoro \b0, e sarà limitata ai soli Computi di Progetto o di Variante, e solo quando non si sia ancora passati (già con la creazione del 1° SAL) alla fase Post-Contrattuale."
        rtf &= "¶Effettuate le modifiche, queste vengono salvate, unitamente ai valori originari, nel File Riservato; e a questo File (e non al Prezzario Ufficiale) il Programma attingerà per tutte le operazioni che coinvolgo gli Articoli inseriti nel Computo."
        rtf &= "¶\li0 Da quanto sopra si deduce che l'Utente può, relativamente al Lavoro Corrente, adottare Valori diversi da quelli ufficiali, senza per questo, intaccare l'integrità del PREZZARIO."
PassoSuccessivo:
        '=====================
        rtf = rtf.Replace("¶", "\par ")
        F.DaRisorse(rtf, "") = ""

        Dim EditTitolo As New Label
        F.EtichettaTitolo("¶" & Titolo, 10) = EditTitolo
        F.btnChiudi.Top = 4

        FormAvvio.AttivaTimer()
        F.ShowDialog()
        F.Dispose()
    End Sub
    ''' <summary>
    ''' For internal prices, finds which folder files use this article. If a SAL uses it, directly
    ''' or through a computation, noEdit is set; otherwise the user is told which computations will
    ''' be updated. The text goes into lbNote, and the form grows to fit it.
    ''' </summary>
    Private Sub Note()
        ' propone le note
        '------------------
        Dim Testo, Q As String
        Dim X As Short
        Q = ""
        Testo = ""
        ' controlli sulla possibilità o meno di modifica dell'articolo
        ' ------------------------------------------------------------

        If NuovoArticolo Then
            Testo = "INPUT NUOVO ARTICOLO."
        Else
            If Indice = "Prezzi Interni" Then
                Dim G As DataGridView = FormAvvio.FGrid1
                Dim TutteLePosizioni As String = ""
                Dim Posizioni As New List(Of String)
                ' Walks the rows of FormAvvio.FGrid1 from the bottom up, taking the file name in
                ' column 1 of each row.
                For Y As Int16 = G.RowCount - 1 To 0 Step -1
                    ' legge i Prezzi Interni
                    Testo = G(1, Y).Value
                    ' se è articolo senza codice salta la ricerca passo a quelli succesivi 
                    If Testo.EndsWith("*") Then Continue For
                    ' Adds this name to TutteLePosizioni, preceded by a comma, if its _Art file
                    ' refers to the article's code.
                    VedeSeUtilizzato(Testo, TutteLePosizioni)
                    ' For names starting with "S", field 6 of the matching _Prg file is collected,
                    ' so it can be checked against the list of names that use the article.
                    If Testo.StartsWith("S") Then
                        ' testo coincide con codice Articolo Interno salvato cartella corrente
                        ' porta l'ID da SAL n A=Sal_001...  a Posizione registrazione Sal Prezzi END
                        '--------------------------------------------------------------------------
                        Testo = CartellaCorrente & "\" & Testo
                        Dim NF As String = Testo & "_Prg"
                        Dim Inutile As String = ""
                        Dim Vett() As String = LeggeScriveFile(NF, Inutile, "R", False, System.Text.Encoding.UTF8)
                        Posizioni.Add(Vett(6))
                    End If
                Next
                Testo = ""
                ' With no uses the sub returns before lbNote is sized, so neither the label nor
                ' the form height changes.
                If TutteLePosizioni = "" Then Exit Sub
                TutteLePosizioni = TutteLePosizioni.Substring(1)
                For Y As Int16 = 0 To Posizioni.Count - 1
                    If TutteLePosizioni.Contains(Posizioni.Item(Y)) Then
                        Testo = "L'articolo selezionato non può essere modificato.¶E' un Prezzo Interno che risulta UTILIZZATO da uno o più computi che sono di riferimento a SAL già emessi o in corso."
                        Exit For
                    End If
                Next
                If Testo <> "" Then
                    noEdit = True
                ElseIf TutteLePosizioni.Contains("Sal") Then
                    Testo = "L'articolo selezionato non può essere modificato.¶E' un Prezzo Interno che risulta UTILIZZATO da uno o più SAL già emessi o in corso."
                    noEdit = True
                Else
                    ' Joins the names in readable form. "A,B" becomes "A e B". For "A,B,C", the
                    ' last comma becomes " e " and the rest become ", ", giving "A, B e C".
                    Dim VetCsv() As String = TutteLePosizioni.Split(",")
                    If VetCsv.Length = 2 Then TutteLePosizioni = TutteLePosizioni.Replace(",", " e ")
                    If VetCsv.Length > 2 Then
                        X = TutteLePosizioni.LastIndexOf(",")
                        TutteLePosizioni = TutteLePosizioni.Substring(0, X) & " e " & TutteLePosizioni.Substring(X + 1)
                        TutteLePosizioni = TutteLePosizioni.Replace(",", ", ")
                    End If
                    Testo = "Prezzo Interno UTILIZZATO da " & TutteLePosizioni & ", ma PUO' ESSERE MODIFICATO perchè detto Computo NON è di RIFERIMETO a SAL già emessi o in corso."
                    If VetCsv.Length >= 2 Then Testo = Testo.Replace("detto Computo NON è", "detti Computi NON sono")
                    Testo &= "¶Tutti i Computi interessati saranno aggiornati con i nuovi Valori derivanti da eventuali modifiche, Codice compreso."
                End If

            Else
                Testo = "Gli Articoli dei Prezzari Ufficiali e dei Prezzari UTENTE, sono sempre editabili, a meno del codice, ovviamente. Ciò al fine di consentire all'Utente la libertà di peresonalizzare o correggere eventuali errori.¶"
                Testo &= "Nell'eventualità si dovesse rendere necesssario una eventuale ricarica di un Prezzario Ufficiale MODIFICATO, si raccomanda di farne preventivamente una copia, direttamente da Windows.¶"
                Testo &= "Si precisa che i Computi che hanno inserito Articoli prima di una loro eventuale modifica, resteranno immutati. "
                Testo &= "Questo perchè ogni qual volta si inserisce un Articolo di questi Prezzari, il programma controlla la sua presenza nell'Archivio del Lavoro corrente; se presente lo legge da qui e non dal Prezzario di appartenenza."
            End If
        End If
        '----------------------------
        lbNote.AutoSize = True
        lbNote.MaximumSize = New Point(Panel1.Width, 0)
        lbNote.MinimumSize = New Point(Panel1.Width, 0)
        lbNote.Text = Testo.Replace("¶", vbCrLf)
        lbNote.Dock = DockStyle.Top
        X = lbNote.Height + 2
        Panel1.Top = X
        Me.Height += X
        ' se la procedura "INCIDENZE PREZZO" non è attivata la grid relativa non serve
        If Not (Indice = "Prezzi Interni" Or Indice.StartsWith("§")) Then Me.Height = Me.Height - (Panel3.Height + 7)

        '-------------------------------
    End Sub
    ''' <summary>
    ''' B keeps the bare name while A becomes the "_Art" file path. The name is added to Util only
    ''' if the text LeggeScriveFile puts into C contains "Prezzi Interni¶", the code, and "¶".
    ''' </summary>
    Private Sub VedeSeUtilizzato(ByVal A As String, ByRef Util As String)

        Dim B As String

        B = A
        A = CartellaCorrente & "\" & A & "_Art"

        Dim C As String = ""
        LeggeScriveFile(A, C, "R", True, Nothing)
        A = "Prezzi Interni¶" & idArticolo(0) & "¶"
        If Not C.Contains(A) Then Exit Sub
        Util &= "," & B

    End Sub


    Public Sub CreateMyMenus()
    End Sub

    ''' <summary>
    ''' The price, the two percentages and the analysis are joined with CRLF.
    ''' FormAvvio.lbCopiaAnalisi acts as the shared clipboard, and this form's lbCopiaAnalisi keeps
    ''' one undo snapshot.
    ''' </summary>
    Private Sub btnIncolla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Incolla.Click, Copia.Click, Taglia.Click, Elimina.Click, btnUndo.Click, btnRedo.Click

        Dim C, R As Short
        C = FGrid1.CurrentCell.ColumnIndex
        R = FGrid1.CurrentCell.RowIndex
        Dim Test As String = txtAnalisi.Text
        ' Copy and Delete do nothing when there is no analysis text.
        If Test = "" And (sender Is Copia Or sender Is Elimina) Then Exit Sub
        Dim Clippimento As String
        Clippimento = FGrid1.Item(1, 4).Value + vbCrLf + FGrid1.Item(1, 5).Value + vbCrLf + FGrid1.Item(1, 6).Value + vbCrLf + Test
        Dim Clipp() As String = FormAvvio.lbCopiaAnalisi.Text.Split(New String() {vbCrLf}, StringSplitOptions.None)
        Dim ClippUndo() As String = lbCopiaAnalisi.Text.Split(New String() {vbCrLf}, StringSplitOptions.None)
        ' Delete saves an undo snapshot and clears only the analysis; the grid values stay. It
        ' then leaves through the Else branch below, as Copy does.
        If sender Is Elimina Then
            lbCopiaAnalisi.Text = Clippimento
            txtAnalisi.Text = ""
        End If
        If sender Is Copia Then
            FormAvvio.lbCopiaAnalisi.Text = Clippimento
            Copia.Enabled = False
        End If
        ' Paste saves the current values as the undo snapshot, then loads the four parts from the
        ' shared clipboard.
        If sender Is Incolla Then
            lbCopiaAnalisi.Text = Clippimento
            btnUndo.Enabled = True
            Copia.Enabled = False
            FGrid1.Item(1, 4).Value = Clipp(0)
            FGrid1.Item(1, 5).Value = Clipp(1)
            FGrid1.Item(1, 6).Value = Clipp(2)
            txtAnalisi.Text = Clipp(3)
        ElseIf sender Is btnUndo Then
            FGrid1.Item(1, 4).Value = ClippUndo(0)
            FGrid1.Item(1, 5).Value = ClippUndo(1)
            FGrid1.Item(1, 6).Value = ClippUndo(2)
            txtAnalisi.Text = ClippUndo(3)
            FormAvvio.lbCopiaAnalisi.Text = Clippimento
            btnUndo.Enabled = False
            btnRedo.Enabled = True
        ElseIf sender Is btnRedo Then
            ' Redo takes back the values that Undo put onto the shared clipboard.
            FGrid1.Item(1, 4).Value = Clipp(0)
            FGrid1.Item(1, 5).Value = Clipp(1)
            FGrid1.Item(1, 6).Value = Clipp(2)
            txtAnalisi.Text = Clipp(3)
            FormAvvio.lbCopiaAnalisi.Text = Clippimento
            btnUndo.Enabled = True
            btnRedo.Enabled = False
        Else
            Exit Sub
        End If
        ' After Paste, Undo or Redo, the editor is refreshed from the current cell, since the grid
        ' values may have changed under it.
        FEdit.txtEdit.Text = FGrid1.CurrentCell.Value
        FEdit.CellaGrigliaAttiva(C, R)
    End Sub
    ''' <summary>
    ''' Backspace always passes; any character in the listed symbol set, or with an Asc code above
    ''' 126, is swallowed.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim passid As String
        Dim CaratteriNonAutorizzati As String = "☺☻♥♦♣♠•◘○◙♂♀♪♫☼►◄↕‼¶§▬↨↑↓→←∟↔▲▼"
        passid = e.KeyChar
        If passid = vbBack Then Exit Sub
        If CaratteriNonAutorizzati.Contains(passid) Or Asc(passid) > 126 Then e.Handled = True
    End Sub

    Private Sub txtAnalisi_TextChanged(sender As Object, e As System.EventArgs) Handles txtAnalisi.TextChanged

    End Sub
    ''' <summary>
    ''' In read-only mode the analysis form is flagged read-only before the current analysis text is
    ''' loaded into it.
    ''' </summary>
    Private Sub btnAnalisi_Click(sender As System.Object, e As System.EventArgs) Handles btnAnalisi.Click
        If noEdit Then frmAnalisi.AnlSoloLettura = True
        frmAnalisi.Grd = FGrid1
        frmAnalisi.LeggeAnalisi(txtAnalisi.Text)
        frmAnalisi.ShowDialog()
    End Sub
End Class
