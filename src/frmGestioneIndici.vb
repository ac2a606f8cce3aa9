''' <summary>
''' Shows a price list's chapter index as a three-column grid (hidden full key, displayed code,
''' description) read from the 0_Indice text file under Prezzari\&lt;Indice&gt;, and opens the
''' chosen chapter in an articles grid. PopolaGrigliaIndice fills the grid and sets the shared
''' PercorsoCorrente, FileCorrente and PzE, while a row click or a code call to FGrid1_CellMouseUp
''' opens that chapter. btnEditaCap toggles an edit mode that shows the FEdit overlay and enables
''' adding and deleting chapters, and SalvaIndice rewrites 0_Indice from columns 1 and 2.
''' btnSalva.Enabled serves as the unsaved-changes flag, which ControlloModifiche checks so edits
''' are saved or discarded before leaving.
''' </summary>
Public Class frmGestioneIndici
    ''' <summary>
    ''' FEdit is the in-place cell editor laid over FGrid1; it is bound to the grid in Load and
    ''' shown only in edit mode.
    ''' </summary>
    Private FEdit As New FormEdit, Delegato As ChiamaDelegato

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' Inserire le eventuali istruzioni di inizializzazione dopo la chiamata di InitializeComponent().
        FEdit.GestioneCelle = New D_GestioneCelle(AddressOf GestioneCelle)
        ' Panel1 sits directly under the price list label; VisualizzaForm places the grid below
        ' Panel1 whenever the panel is shown.
        Panel1.Top = Me.lbPrezzario.Top + Me.lbPrezzario.Height
        ' FEdit gets btnSalva, whose Enabled state is later read as the sign that the index has
        ' unsaved edits.
        FEdit.btnSalva = btnSalva
    End Sub

    Private Sub frmGestioneIndici_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The grid must have its three columns before CreaFormEdit binds the editor to it.
        Call ImpostaGriglia()
        FEdit.CreaFormEdit(FGrid1, False, False, False)
        FEdit.Visible = False

        FGrid1.Columns(1).DefaultCellStyle.BackColor = SystemColors.Control
        FGrid1.Columns(1).DefaultCellStyle.ForeColor = Color.Blue
        Fonte(0, 8, 1, 0, 0)
        FGrid1.Columns(1).DefaultCellStyle.Font = Fnt
    End Sub

    Private Sub FGrid1_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FGrid1.KeyUp
        If Indice.StartsWith("#") Then Exit Sub
        Dim K As Short = e.KeyCode, R As Short = Me.FGrid1.CurrentCell.RowIndex, Direzione As Short = 1, Q As String
        If K = Keys.PageUp Or K = Keys.Up Then
            If K = Keys.Up Then Direzione = -1
        ElseIf K = Keys.PageDown Or K = Keys.Down Then
        Else
            Exit Sub
        End If
        ' A row whose code ends in a non-digit character, other than the Note row, is treated as a
        ' heading, and the cursor steps to the row below, if any. "A" has Val 0 and is not "0".
        Q = Me.FGrid1(0, R).Value : If Q <> "Note" Then Q = Q.Substring(Q.Length - 1)
        ' The step always goes to row R+1, whatever key was pressed, and never from the last row.
        If Q <> "Note" And Val(Q) = 0 And Q <> "0" And R < Me.FGrid1.RowCount - 1 Then Me.FGrid1.CurrentCell = Me.FGrid1(1, R + 1)
    End Sub

    Public Sub FGrid1_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles FGrid1.CellMouseUp
        Dim R As Short, C() As String = Nothing
        ' A Nothing argument means the call came from code (adding or deleting a chapter), so the
        ' row is taken from the current cell.
        If e Is Nothing Then
            R = Me.FGrid1.CurrentCell.RowIndex
        Else
            frmGestioneArticoli.Controls.Remove(frmPrezzari)
            R = e.RowIndex
        End If
        Dim PZ As DataGridView = frmGestioneArticoli.FGrid1
        Dim A As String, B As String
        ' When the next row's key contains this row's key, as "A01^b" contains "A01", the
        ' selection moves to that child row.
        If Me.FGrid1.RowCount - 1 > R Then
            A = FGrid1(0, R).Value
            B = FGrid1(0, R + 1).Value
            If B.Contains(A) Then FGrid1.CurrentCell = Me.FGrid1(1, R + 1)
        End If
        ' User lists, whose names start with "§", and internal prices open the chapter in the
        ' frmCopiaArticoli grid instead, always read anew (PzE may already name it while that grid
        ' still shows another chapter).
        If CopiaPrezzi(0).StartsWith("§") Or CopiaPrezzi(0) = "Prezzi Interni" Then
            ' PzE is emptied so the chapter is loaded even if PzE already names it.
            PZ = frmCopiaArticoli.FGrid1 : frmCopiaArticoli.AnnullaSelezioni() : PzE = ""
        End If
        frmGestioneArticoli.AnnullaRicerca(-1)
        ' The chapter is loaded into PZ, which is the articles grid unless the branch above
        ' switched it to the copy grid.
        FunzioniCompword.ApreCapitolo("", PZ, C)
        FEdit.Visible = False
        ' The editor is shown again only while edit mode is on, which is tracked by the button's
        ' "CHIUDI" text.
        If btnEditaCap.Text.StartsWith("CHIUDI") Then FEdit.Visible = True
        SalvaPercorso("")
        If FEdit.Visible Then FEdit.CellaGrigliaAttiva(2, R) : FEdit.txtEdit.Focus()
    End Sub

    'è stata modificata per ripetute modifiche della larghezza delle colonne.
    'devo impostare sempre la larghezza della seconda colonna in modo da avere il
    'numero articolo e non "g.s.c." finito a fare a capo a "g.  s.  c." per esempio
    Private Sub ImpostaGriglia()
        ' Column 0 is hidden and holds the full key matched against FileCorrente, column 1 shows
        ' the code, and column 2 fills the remaining width with the description.
        With FGrid1
            .EnableHeadersVisualStyles = False : .AllowUserToAddRows = False
            .ColumnCount = 3
            .ColumnHeadersVisible = False : .RowHeadersVisible = False
            .AllowUserToResizeColumns = False : .AllowUserToResizeRows = False
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .Columns(0).Visible = False
            .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            .ScrollBars = ScrollBars.Vertical
            .CellBorderStyle = DataGridViewCellBorderStyle.None
            .BackgroundColor = Color.White
            .Columns(1).Frozen = True 'se True emtte una linea nera in uls 1 colonna poi sporca pure la successiva di colore se scorrono le barre
        End With
        FGrid1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
    End Sub

    ''' <summary>
    ''' With File empty, the index of the current Indice folder is read and the chapter comes from
    ''' PercorsoCorrente and FileCorrente. With a full chapter path, for example
    ''' ...\Prezzari\X\G\SG\C\A01, the part after the Prezzari\X\ prefix gives PercorsoCorrente
    ''' "G\SG\C\" and FileCorrente "A01", and File becomes the ...\X\G\SG\C folder.
    ''' </summary>
    Public Sub PopolaGrigliaIndice( _
        Optional ByVal File As String = "", Optional ByVal Grd As DataGridView = Nothing, _
        Optional ByVal Flag As Boolean = False _
    )
        If Indice = "" Then Exit Sub
        If Grd Is Nothing Then Grd = FGrid1
        Dim hf As Short = FreeFile(), CodArt As String, Art As String, PrimoAggregato As String = "", SecondoAggregato As String = ""
        Dim C As Short, Indici() As String
        Dim NumCodice As String, PercorsoCartella As String
        C = 1

        If File = "" Then
            PercorsoCartella = Application.StartupPath & "\Prezzari\" & Indice
            ' A missing folder falls back to PrimoIndice, except for user lists (prefix "§").
            If Not IO.Directory.Exists(PercorsoCartella) And Not Indice.StartsWith("§") Then
                Indice = PrimoIndice
                PercorsoCartella = Application.StartupPath & "\Prezzari\" & Indice
            End If
            ConvertiIndice(PercorsoCartella & "\0_Indice")
            File = PercorsoCartella & "\" & PercorsoCorrente
        Else
            PercorsoCartella = Application.StartupPath & "\Prezzari\" & Indice & "\"
            PercorsoCartella = File.Substring(PercorsoCartella.Length)
            File = IO.Path.GetDirectoryName(File)
            PercorsoCorrente = IO.Path.GetDirectoryName(PercorsoCartella) & "\"
            FileCorrente = IO.Path.GetFileName(PercorsoCartella)
        End If
        Indici = PercorsoCorrente.Split("\")
        ' The array is padded to exactly three entries, so the three labels can be indexed even
        ' when the path has fewer levels. "G\SG\C\" splits into four parts, the last one empty,
        ' and is cut to three.
        ReDim Preserve Indici(2)
        PercorsoCartella = Indice
        NumCodice = "  "
        lbG.Text = NumCodice & Indici(0)
        lbSG.Text = NumCodice & NumCodice & Indici(1)
        lbC.Text = NumCodice & NumCodice & NumCodice & Indici(2)
        If Flag Then VisualizzaForm(Nothing, 0)
        ' A user list is shown without its "§" and with " (utente)" after the name.
        If PercorsoCartella.StartsWith("§") Then PercorsoCartella = PercorsoCartella.Substring(1) & " (utente)"
        lbPrezzario.Text = PercorsoCartella
        ' "Prezzi Interni" has no index file, so the grid and PzE are left as they are.
        If Indice = "Prezzi Interni" Then
        Else
            FileOpen(hf, File & "\0_Indice", OpenMode.Input)
            ' The first line is the "/" header written by SalvaIndice and is skipped.
            LineInput(hf)
            If Grd.ColumnCount < 3 Then ImpostaGriglia()
            Grd.RowCount = 0
            While Not EOF(hf)
                Dim Ind As Short, N As Short
                Art = LineInput(hf)
                If Art.Trim = "" Then Exit While
                ' A FileCorrente ending in "." is completed with the first row's code, and an
                ' empty one becomes that code.
                If FileCorrente.EndsWith(".") Then FileCorrente &= Art.Split(vbTab)(0)
                Indici = Art.Split(vbTab) : If FileCorrente = "" Then FileCorrente = Indici(0)
                CodArt = Indici(0) : Art = Indici(1)
                If CodArt = "0_Note" Then CodArt = "Note"
                Dim InserContatore As String = ""
                Ind = CodArt.IndexOf("^")
                If Ind = -1 Then PrimoAggregato = CodArt : InserContatore = CodArt
                ' A "^" row is a sub-entry of the last plain code. After "A01", the line "^b" gets
                ' the key "A01^b" and shows "  ^b". IndexOf also finds a "^" behind the leading
                ' spaces that SalvaIndice writes back.
                If Ind > -1 Then InserContatore = PrimoAggregato & CodArt : CodArt = Space(2) & CodArt.Substring(Ind)

                N = Grd.Rows.Add(InserContatore, CodArt, Art)
                ' C marks the row whose key equals FileCorrente and stays at 1 when no key
                ' matches.
                If InserContatore = FileCorrente Then C = Grd.RowCount - 1
            End While
            CodArt = Grd(0, C).Value : If CodArt <> "Note" Then CodArt = CodArt.Substring(CodArt.Length - 1)
            ' Same heading rule as FGrid1_KeyUp: a code ending in a non-digit moves the start row
            ' down by one.
            If CodArt <> "Note" And Val(CodArt) = 0 And CodArt <> "0" And C < Grd.RowCount - 1 Then C += 1
            Grd.CurrentCell = Grd(2, C) : Grd.Visible = True
            FileClose(hf)

            ' PzE receives the full path of the chapter file that is now selected.
            PzE = Application.StartupPath & "\Prezzari\" & Indice & "\" & PercorsoCorrente & FileCorrente
        End If

        If Indice.StartsWith("§") Then
            ' For user lists, the editor text is loaded from the current cell; for other lists the
            ' editor is hidden.
            FEdit.TestoEdit(-1, -1) = Grd.CurrentCell.Value
        Else
            FEdit.Visible = False
            Grd.BringToFront() 'per lal visualizzazione dei pensieri con click per pensieri
        End If
    End Sub

    ''' <summary>
    ''' The new code is the last row's code with its final two characters incremented as a number.
    ''' "A08" becomes prefix "A" plus "09", giving "A09". After "A99", the value 100 is refused.
    ''' </summary>
    Private Sub btnAggiunge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAggiunge.Click
        Dim A As String, P As String, R As Short
        A = FGrid1(1, FGrid1.RowCount - 1).Value
        P = A.Substring(0, A.Length - 2)
        A = (Val(A.Substring(A.Length - 2)) + 1).ToString("00")
        If Val(A) > 99 Then
            MsgBox("Operazione annullata perchè è stato superato il limite massimo consentito")
            Exit Sub
        End If
        FGrid1.Rows.Add(P & A, P & A, "Descrizione Capitolo " & A)
        ' NuovoArticolo receives the new chapter's code. After the row is saved, the chapter is
        ' opened as if its row had been clicked.
        A = P & A : NuovoArticolo(A)
        R = FGrid1.RowCount - 1
        FGrid1.CurrentCell = FGrid1(2, R)

        'Aggiunge a file indice nuovo capitolo vuoto/indice
        SalvaIndice()
        FGrid1_CellMouseUp(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Overwrites 0_Indice. The header line is "/" plus A, or the current row's code when A is
    ''' empty, and is followed by one line per row with the column 1 code, a tab, and the
    ''' description.
    ''' </summary>
    Private Sub SalvaIndice(Optional ByVal A As String = "")
        Dim H As Short = FreeFile(), F As String
        F = Application.StartupPath & "\Prezzari\" & Indice & "\0_Indice"
        FileOpen(H, F, OpenMode.Output)
        If A = "" Then A = FGrid1(1, FGrid1.CurrentCell.RowIndex).Value
        PrintLine(H, "/" & A)
        For I As Short = 0 To FGrid1.RowCount - 1
            A = FGrid1(1, I).Value
            PrintLine(H, A + vbTab + FGrid1(2, I).Value)
        Next
        FileClose(H)
    End Sub

    Private Sub btnElimina_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnElimina.Click
        Dim A As String = FGrid1(1, FGrid1.CurrentCell.RowIndex).Value, R As Short = FGrid1.RowCount - 1, I As Short
        I = FGrid1.CurrentCell.RowIndex
        A = Application.StartupPath & "\Prezzari\" & Indice & "\" & A
        ' Confirmation is asked only when a chapter file exists. With no file, the row is removed
        ' at once.
        If IO.File.Exists(A) Then
            If MsgBox("Sicuro di volere eliminare il capitolo selezionato e TUTTI gli articoli che contiene?", vbYesNo) = vbNo Then Exit Sub
            IO.File.Delete(A)
        End If
        ' The last remaining row is not removed. It is reset to a new empty chapter with the
        ' default description; R=0 and I=1 are then clamped to row 0.
        If FGrid1.RowCount = 1 Then
            A = FGrid1(1, 0).Value
            NuovoArticolo(A)
            R = 0 : I = 1
            FGrid1(2, 0).Value = "Descrizione Capitolo " & A
        Else
            FGrid1.Rows.RemoveAt(I)
            R = R - 1
        End If
        ' The header is set to the new last row's code.
        SalvaIndice(FGrid1(1, R).Value)
        ' The row that takes the deleted one's place, or the new last row, is selected and its
        ' chapter reopened.
        If I > R Then I = R
        FGrid1.CurrentCell = FGrid1(2, I) : FGrid1_CellMouseUp(Nothing, Nothing)
        FEdit.txtEdit.Focus()
    End Sub

    'per facilitare la scelta del capitolo dove inserire un articolo.
    'E' come cliccare sul simbolo che apre l'elenco totale dei capitoli in frmcapitolitariffe
    'le aperture le devo controllare qua perchè l'elenco dei capitoli può essere chiamto sia
    'dlla G.arrichi che IL Computo - che la G.articoli
    Private Sub lbG_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbG.Click, lbSG.Click, lbC.Click, lbClick.Click

        ' Shared by the three level labels and lbClick. Opens frmCapitoliTariffe as a dialog, with
        ' its position passed through Tag: to the right of the host form, lowered by that form's
        ' title-bar and border height minus 10. The host is frmGestioneApertura when Cliente is
        ' empty, frmGestionePrezzari for "computoNo", and frmGestioneArticoli otherwise.
        Dim A As Control = CType(sender, Control), PercorsoF As String, FileIndice As String, B As Short
        Dim I As Short, F As Form
        PercorsoF = Application.StartupPath & "\Prezzari\" & Indice & "\"
        FileIndice = PercorsoF & "0_Indice"
        If Not IO.File.Exists(FileIndice) Then Exit Sub
        ConvertiIndice(FileIndice)
        F = frmGestioneApertura : B = frmGestioneApertura.Left + Me.Width : I = frmGestioneApertura.Top + Me.Top
        If Cliente = "" Then
        ElseIf Procedura = "computoNo" Then
            B = frmGestionePrezzari.Left + Me.Width : I = frmGestionePrezzari.Top + Me.Top : F = frmGestionePrezzari
        Else
            B = frmGestioneArticoli.Left + Me.Width : I = frmGestioneArticoli.Top + Me.Top : F = frmGestioneArticoli
        End If
        frmCapitoliTariffe.Tag = New Point(B + 1, I + (F.Height - F.ClientSize.Height) - 10)
        frmCapitoliTariffe.ShowDialog()
        ' Disposing the default instance means the next click gets a new form.
        frmCapitoliTariffe.Dispose()
    End Sub

    Private Sub frmGestioneIndici_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

    End Sub

    ''' <summary>
    ''' Editor callback, ignored while the editor is hidden. C=-1 opens the frmInputTesto dialog
    ''' beside the editor: the editor's offset is added to the Left/Top of each parent up the chain,
    ''' and the box is 250 high. Any negative C stops after that. Otherwise the cell definitions and
    ''' skip list are set and the current cell moves to (C,R).
    ''' </summary>
    Private Sub GestioneCelle(ByVal C As Short, ByVal R As Short)
        If Not FEdit.Visible Then Exit Sub
        Dim Definizioni As String = "1;10;" & "¨" & 100 & "¨1¨1¨¨" & ";0"
        With Me.FGrid1
            Dim CC As Short = .CurrentCell.ColumnIndex
            Dim RR As Short = .CurrentCell.RowIndex
            Dim Saltare As Short()
            If C = -1 Then
                Dim X As Control = CType(Me, Control), XX As Short = CType(FEdit.Left, Short), YY As Short = CType(FEdit.Top, Short)
                While Not X.Parent Is Nothing
                    X = X.Parent : XX += X.Left : YY += X.Top
                End While
                Dim W As New Rectangle(XX + 1 + FEdit.Width + 1, YY, 0, 250)
                frmInputTesto(FGrid1, Definizioni, W, btnSalva, Nothing, 0) = FEdit.txtEdit
                frmInputTesto.ShowDialog()

            End If
            If C < 0 Then Exit Sub
            FEdit.DefDatiCella(False) = Definizioni
            Saltare = {2, 2, 2}
            FEdit.CelleDaSaltare(Saltare) = ""

            .CurrentCell = .Item(C, R)
        End With

    End Sub

    ''' <summary>
    ''' When a host form F is given, this form is placed in it at (0,T) and sized to F's width and
    ''' remaining height. The rest sets the grid top HG and the visibility of the panel, labels and
    ''' buttons.
    ''' </summary>
    Public Sub VisualizzaForm(ByVal F As Form, ByVal T As Short)
        Dim H As Short, HL As Short, HP As Short, HG As Short

        If FaseDiAvvio = 1 Then
            Debug.Print("VisualizzaForm (1) ")

        End If
        If F IsNot Nothing Then
            CreaOggetto(Me, F, 0, 0, 0, 0, 0, "LTB", 1, 0)
            Me.Location = New Point(0, T)
            Me.Size = New Point(F.Width, F.Height - Me.Top - 1)
            Me.BringToFront()
        End If
        H = lbPrezzario.Top + lbPrezzario.Height
        HL = lbClick.Top + lbClick.Height


        HP = Panel1.Top + Panel1.Height
        HG = HL
        Panel1.Visible = False
        FGrid1.Visible = Indice <> "Prezzi Interni" And Indice <> ""

        ' User lists show Panel1 with the grid below it only when the computation grid is hidden
        ' (with a client) or when FaseDiAvvio is 3 (without one). Otherwise the grid starts under
        ' the price list label.
        If Indice.StartsWith("§") And Cliente <> "" Then
            If Not frmGestioneArticoli.grComputo.Visible Then
                Panel1.Visible = True
                HG = HP
            Else
                HG = H
            End If
        End If

        If Indice.StartsWith("§") And Cliente = "" Then
            If FaseDiAvvio = 3 Then
                Panel1.Visible = True
                HG = HP
            Else
                HG = H
            End If
        End If

        ' While copying prices, Panel1 is always hidden, whatever the branches above chose.
        If CopiaPrezzi(0) <> "" Then Panel1.Visible = False : HG = H

        'per faciltare li click e capire che cliccandoci sopra
        'le scritte portano a frmCapitoli che permette di aprire un capitolo specifico
        lbG.Visible = FGrid1.Visible : lbSG.Visible = FGrid1.Visible : lbC.Visible = FGrid1.Visible : lbClick.Visible = FGrid1.Visible

        FGrid1.Top = HG
        FGrid1.Height = Me.ClientSize.Height - HG
        FGrid1.BringToFront()
        btnCambiaPrezzario.Visible = Cliente <> "" And Procedura <> "computoNo"
        If Procedura = "computoSi" And Not frmGestioneArticoli.pnlComputo.Visible Then btnCambiaPrezzario.Visible = False 'in edit voce
        If CopiaPrezzi(0) <> "" Then btnCambiaPrezzario.Visible = True

        'Gestione fondamentale delle varie casistiche : sono usciti i pensieri
        If Not FGrid1.Visible And IO.Directory.Exists(Application.StartupPath & "\Prezzari") Then
            lbPrezzario.Text = "Prezzi INTERNI"
        Else
            If FGrid1.Rows.Count = 0 Then
                lbPrezzario.Text = "Prezzari Non Installati"
            ElseIf FGrid1.CurrentCell IsNot Nothing Then
                Dim C As Short = CType(FGrid1.CurrentCell.ColumnIndex, Short)
                Dim R As Short = CType(FGrid1.CurrentCell.RowIndex, Short)
                If FEdit.Visible Then FEdit.CellaGrigliaAttiva(C, R)
            End If
        End If

    End Sub

    Private Sub btnEditaCap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditaCap.Click
        Dim StatoPulsante As Boolean = True
        ' Edit mode is told apart by the text prefix alone ("EDITA" or "CHIUDI"), which other
        ' methods also test, so new captions must keep those prefixes.
        If btnEditaCap.Text.StartsWith("EDITA") Then
            Dim R As Short = FGrid1.CurrentCell.RowIndex
            FEdit.Visible = True

            FEdit.CellaGrigliaAttiva(1, R)
            btnEditaCap.Text = "CHIUDI" & vbCrLf & "Edit"
        Else
            btnEditaCap.Text = "EDITA" & vbCrLf & "C a p i t o l i"
            StatoPulsante = False
            ' Closing edit mode saves only if there are unsaved edits; btnSalva is then disabled
            ' on both paths.
            If btnSalva.Enabled Then SalvaIndice()
        End If
        btnSalva.Enabled = False
        btnAggiunge.Enabled = StatoPulsante
        btnElimina.Enabled = StatoPulsante
        FEdit.Visible = StatoPulsante : FEdit.BringToFront()
    End Sub

    Private Sub btnCambiaPrezzario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCambiaPrezzario.Click
        lbPrezzario.Focus() 'impedisce lo scatenamento di eventi.
        frmGestioneArticoli.CambiaPrezzario()
    End Sub

    Public Sub ControlloModifiche(ByRef I As Short)
        If btnSalva.Enabled Then
            Dim A As String() = {"Scarta Modifiche", "Salva Modifiche", "Annulla"}

            formMessaggi.ChiamaMessaggio(A, "", "Gestione Prezzario Utente")
            If msgResult = A(2) Then I = -1 : Exit Sub
            If msgResult = A(0) Then
                PopolaGrigliaIndice()
            Else
                SalvaIndice()
            End If
        End If
        If btnEditaCap.Text.StartsWith("CHIUDI") Then btnEditaCap_Click(Nothing, Nothing)
    End Sub

    Private Sub btnSalva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalva.Click
        ' Clearing btnSalva marks the index as saved, which ControlloModifiche and
        ' btnEditaCap_Click rely on.
        SalvaIndice() : btnSalva.Enabled = False
    End Sub

    Public Delegate Sub ChiamaDelegato(ByVal C As Short, ByVal R As Short)
    ''' <summary>
    ''' D_GestioneCelle is the type of FEdit.GestioneCelle, set to this form's GestioneCelle in the
    ''' constructor.
    ''' </summary>
    Public Delegate Sub D_GestioneCelle(ByVal C As Short, ByVal R As Short)
End Class
