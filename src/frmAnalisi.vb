''' <summary>
''' Builds a price analysis for one article from three cost grids (FGrid1, FGrid2, FGrid3) whose
''' rows are dragged in from FGrid4, a list loaded from a tab-separated file in one of the folders
''' under Prezzari\#perAnalisi. The field gAttiva names the grid being edited. Activating a grid
''' binds FEdit and FSposta to it and loads that folder's default file, named in its 0_Indice, into
''' FGrid4. Edits come back through GestioneCelle and CalcolaElemento, and Somma then totals the
''' grids into their labels, applies the three Incidenze percentages and the chosen rounding, and
''' shows the price in lbImporto. LeggeAnalisi fills the grids from a ¶/¥ string, and SalvaAnalisi
''' writes the same layout, with the price and shares, back into frmEditaArticoli.
''' </summary>
Public Class frmAnalisi

    Private Tot(2) As Double
    ''' <summary>
    ''' Grid currently being edited, or Nothing after Load and while an Incidenze label is edited.
    ''' It decides which total label Somma rewrites, which grid accepts drops, and which grid a drag
    ''' from FGrid4 targets.
    ''' </summary>
    Dim gAttiva As DataGridView = Nothing
    ''' <summary>
    ''' File names read from the first line of each folder's 0_Indice. FGrid1_CellMouseUp opens the
    ''' matching one in FGrid4 when a grid becomes active, and SelezionaMateriali replaces them when
    ''' the user picks another file.
    ''' </summary>
    Private oldMateriali, oldTrasporti, oldManodopera As String   'x Archivio di Default

    ''' <summary>
    ''' FEdit edits the cells of gAttiva and reports back through GestioneCelle, while FSposta
    ''' reports focus changes through GestioneFocus; both callbacks are wired in the constructor.
    ''' </summary>
    Private FEdit As New FormEdit
    Private FMenu As New formMenu
    Private FSposta As New formSpostaRighi
    ''' <summary>
    ''' Form that owns the button which opened the archive menu, set in CaricaMenùMateriali.
    ''' SelezionaMateriali reads it to choose between updating this form's FGrid4 and default file,
    ''' or the grids of frmEditaArchivi.
    ''' </summary>
    Dim FormArchivi As Form

    ''' <summary>
    ''' Trascinamento is set while a splitter label (lbOggetto2 or lbOggetto3) is held down.
    ''' PrecedenteXY is the mouse Y inside that label at the moment it was pressed.
    ''' </summary>
    Dim Trascinamento As Boolean = False
    Private PrecedenteXY As Int16
    ''' <summary>
    ''' Rounding code built by Somma as level, sign and amount (for example "2-0,57" or "2+0,43").
    ''' It is saved by SalvaAnalisi and decoded again by LeggeAnalisi.
    ''' </summary>
    Private optArrotonadamenti As String
    ''' <summary>
    ''' Non-empty text means the analysis cannot be edited; CambiaMenu shows it under a heading in
    ''' the menu.
    ''' </summary>
    Private Motivazione As String = ""

    Friend AnlSoloLettura As Boolean

    ''' <summary>
    ''' Grid of the caller. When it is still Nothing at Load, the article is read from
    ''' frmGestioneArticoli.FGrid1 and the analysis opens read-only.
    ''' </summary>
    Friend Grd As DataGridView = Nothing
    Friend noModifiche As Boolean

    ' Analisi Prezzo
    ' (Formato richiesto in Argomento: Indice_Materiali¶Indice_Trasporti(eventuale)¶Indice_M_d_O)
    Public Sub New()

        Dim F As IO.StreamReader

        InitializeComponent()

        ' Cell edits made in FEdit are reported to GestioneCelle with the column and row, or with
        ' negative codes for special actions.
        FEdit.GestioneCelle = New D_GestioneCelle(AddressOf GestioneCelle)
        FSposta.GestioneFocus = New D_GestioneFocus(AddressOf GestioneFocus)

        ' The three reads share one Try, so a missing or unreadable 0_Indice silently skips that
        ' default and every one after it, leaving those fields Nothing.
        Try

            ' Legge e aggiorna Indice (Default) Materiali e Trasporti/Noli
            F = New IO.StreamReader(IO.File.OpenRead(Application.StartupPath & "\Prezzari\#perAnalisi\Materiali\0_Indice"))
            ' Only the first line is used: the name of the default file in that folder.
            oldMateriali = F.ReadLine()
            F.Close()

            F = New IO.StreamReader(IO.File.OpenRead(Application.StartupPath & "\Prezzari\#perAnalisi\Trasporti e Noli\0_Indice"))
            oldTrasporti = F.ReadLine()
            F.Close()

            F = New IO.StreamReader(IO.File.OpenRead(Application.StartupPath & "\Prezzari\#perAnalisi\Mano d'Opera\0_Indice"))
            oldManodopera = F.ReadLine()
            F.Close()

        Catch ex As Exception

        End Try

    End Sub

    Private Sub frmAnalisi_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        MieVariabili.AggiungiForm(Me)

        ' Must run before any column width is read, because the cost grids take their widths from
        ' the header grid FGrid0.
        ImpostaGriglie()

        ExtensionMethods.DoubleBuffered(FGrid1, True)
        ExtensionMethods.DoubleBuffered(FGrid2, True)
        ExtensionMethods.DoubleBuffered(FGrid3, True)
        ExtensionMethods.DoubleBuffered(FGrid4, True)

        ' Without a caller grid the article block in frmGestioneArticoli.FGrid1 is used: the
        ' current row minus 3 is the block's first row, holding code and description, and its
        ' third row holds the price text with the percentages.
        If Grd Is Nothing Then

            Grd = frmGestioneArticoli.FGrid1    ' in sola lettura
            AnlSoloLettura = True

            Dim M As String = "Modifiche consentite solo se le Analisi sono chiamate dalla procedura ""Gestione Parametri Articoli"" attivabile dai comandi ""EDITA"" o ""AGGIUNGI"".¶ "
            ' And binds tighter than Or here, so the message is set for a "§" index with no
            ' Cliente, or for "Prezzi Interni" with a Cliente.
            If Indice.StartsWith("§") And Cliente = "" Or (Indice = "Prezzi Interni" And Cliente <> "") Then
                Motivazione = M
            End If

            ' x Prezzi Interni
            If Indice = "Prezzi Interni" Then
                If Cliente = "" Then Motivazione = "I prezzi Interni sono modificabili solo in corso di elaborazione di un Computo.¶ "
            End If

            Dim R As Int16 = Grd.CurrentCell.RowIndex - 3

            M = Grd(1, R + 2).Value
            ' Keeps the text up to the first space found from position 2 on; for example "€ 12,50
            ' netti" gives "€ 12,50". Text with no such space makes Substring fail.
            M = M.Substring(0, M.IndexOf(" ", 2))

            lbArticolo.Text = Grd(0, R).Value + " - " + M
            txtArticolo.Text = Grd(1, R).Value

            Dim vc As String() = Grd(1, R + 2).Value.ToString.Split("%")
            ' Takes the text after the first "%" and then after the first "=" in it; for example
            ' "x % Sic = 2,5" gives "2,5".
            Incidenze2.Text = vc(1).Split("=")(1).Trim

        Else

            ' Giro largo in Stile prezzo Unitario
            Dim R As Int16 = Grd.CurrentCell.RowIndex - 3
            ' Caller grid laid out one field per row in column 1: row 0 code, row 1 description,
            ' row 3 title, row 6 percentage.
            Dim SoAtt As String = " / " + Grd(0, 3).Value
            lbArticolo.Text = Grd(1, 0).Value + " - " + Grd(1, 3).Value
            txtArticolo.Text = Grd(1, 1).Value
            Incidenze2.Text = Grd(1, 6).Value

        End If

        txtArticolo.Visible = True
        lbArticolo.Visible = True

        If AnlSoloLettura Then Me.Text &= " (SOLO LETTURA)"

        ' Each cost grid needs at least one row, so that CurrentCell can be set to (0,0) below.
        ' The last row of every grid is the empty input row that SalvaAnalisi leaves out.
        If FGrid1.RowCount = 0 Then
            FGrid1.RowCount = 1
        End If

        If FGrid2.RowCount = 0 Then
            FGrid2.RowCount = 1
        End If

        If FGrid3.RowCount = 0 Then
            FGrid3.RowCount = 1
        End If

        ' FSposta is docked on Panel0 at the position of FGrid1; FGrid1_CellMouseUp moves it to
        ' whichever grid becomes active.
        MieVariabili.CreaOggetto(FSposta, Panel0, 0, FGrid1.Top, FGrid1.Left, 0, 0, "LTB", 1, 0)

        txtArticolo.Left = lbArticolo.Left + lbArticolo.Width + 4
        txtArticolo.Left = lbArticolo.Left + lbArticolo.Width + 4
        ' Stretches the description box from just right of the label to the form's right edge, and
        ' the anchor keeps that stretch on resize.
        txtArticolo.Width = Me.ClientSize.Width - txtArticolo.Left - 1
        txtArticolo.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right

        ' Cyan marks the labels whose TextChanged calls Somma. It is set only now, so the
        ' Incidenze2 text assigned above does not trigger a recalculation.
        Incidenze2.BackColor = Color.Cyan
        Incidenze3.BackColor = Color.Cyan
        Incidenze4.BackColor = Color.Cyan

        ' A reason already found above takes priority and is kept as it is.
        If Motivazione <> "" Then

        ElseIf Indice.StartsWith("§") And Cliente <> "" Then
            AnlSoloLettura = True
            Motivazione = "I Prezzari Utente sono modificabili solo se chiamati dalla Procedura ""Gestione Prezzari"" del Menù di Avvio.¶ "
        Else

            ' Otherwise the reason starts as the file name of Cliente and is passed to
            ' FormAvvio.VedeSeModificabile; any text still left after that call forces read-only.
            Motivazione = IO.Path.GetFileName(Cliente)
            If Motivazione <> "" Then FormAvvio.VedeSeModificabile(Motivazione, AnlSoloLettura, 0)
            If Motivazione <> "" Then AnlSoloLettura = True

        End If

        ' FGrid1 is made active only for Somma(0), so its total is computed and the percentage
        ' rows of FGrid2 and FGrid3 are refreshed from it.
        gAttiva = FGrid1

        FGrid1.CurrentCell = FGrid1(0, 0)
        FGrid1.CurrentCell.Selected = True

        Somma(0)

        CambiaMenu(0)

        CenterToParent()
        If AnlSoloLettura Then
            FSposta.Visible = False
        End If

        ' Cleared again so the next call treats FGrid1 as newly activated, binding the editor and
        ' FSposta to it and loading its default file into FGrid4.
        gAttiva = Nothing

        FGrid1_CellMouseUp(FGrid1, Nothing)
        FGrid2(0, 0).Selected = False
        FGrid3(0, 0).Selected = False

        GroupBox1.Enabled = Not AnlSoloLettura
        GroupBox2.Enabled = Not AnlSoloLettura

    End Sub

    Private Sub CambiaMenu(Optional ByVal I As Int16 = 0)

        Dim PLeft As Int16 = Panel0.Left - 1
        Dim PTop As Int16 = 0

        FMenu.AzzeraMenu(Nothing)

        ' Menu entries in the text format of formMenu. Slots 7 and 8 stay "?" unless a read-only
        ' reason is shown.
        Dim St() As String = {"C H I U D I|53", ".|0", "[btn9]S A L V A", _
                              "[btn9]ANNULLA MODIFICHE", _
                              ".EDITA ARCHIVI|30", _
                              "..STAMPA|30", _
                              "..|", "?", "?"}

        ' In read-only mode the save, cancel, edit archives and print entries get the same "?"
        ' value as the unused slots.
        If AnlSoloLettura Then
            St(2) = "?"
            St(3) = "?"
            St(4) = "?"
            St(5) = "?"
        End If

        If Motivazione <> "" Then
            St(7) = "[10/Y]ANALISI in SOLA LETTURA|40" : St(8) = ".[9b0/Y]" & Motivazione
        End If

        MieVariabili.CreaOggetto(FMenu, Me, 0, 0, PLeft, Me.ClientSize.Height, 0, "LTB", 1, 0)
        FMenu.CreaListaMenu(St, 0)

        ' FEdit receives the menu's save and cancel labels so it can enable them after an edit.
        ' FormClosing treats an enabled save label as unsaved work.
        FEdit.btnSalva = FMenu.lbSalva
        FEdit.btnAnnulla = FMenu.lbAnnulla

        Dim c As Control
        ' Every control of the menu routes its clicks to ClicMenu, which tells commands apart by
        ' the text formMenu.txtMenu returns.
        For Each c In FMenu.Controls
            AddHandler c.Click, AddressOf ClicMenu
        Next

    End Sub
    Sub ClicMenu(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim C As Color

        C = sender.BackColor
        ' Clicks on yellow controls are ignored.
        If C = Color.Yellow Then Exit Sub

        Dim r As String = formMenu.txtMenu(sender, -1, "")

        If r = "chiudi" Then Me.Close()
        If r = "salva" Then SalvaAnalisi()
        If r.StartsWith("edita") Then btnEdita_Click(Nothing, Nothing)
        If r.StartsWith("salvacon") Then

        End If

    End Sub
    Sub menuUnita_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim S As String = "Altre"
        Dim intR As Int16 = gAttiva.CurrentCell.RowIndex

        ' A call with no sender behaves like choosing "Altre" from the unit menu.
        If Not sender Is Nothing Then
            S = sender.Text
        End If

        If S = "Altre" Then

            ' Centres frmUnitàMisure vertically on this form: for example a form at Top 100 with
            ' height 400 and a dialog 600 high gives t = 100 - 100 = 0.
            Dim t As Int16 = Me.Top - (frmUnitàMisure.Height - Me.Height) / 2
            frmUnitàMisure(FEdit.txtEdit, gAttiva) = New Point(Me.Left + Panel0.Left + FEdit.Left + FEdit.Width, t)

        Else

            ' A percentage row takes the FGrid1 total (the text after "€" in lbOggetto1) as its
            ' cost, and its amount is that total times the quantity / 100. For example, a total of
            ' 1000 and a quantity of 5 give 50.
            If S.Contains("%") Then
                gAttiva.CurrentCell.Value = "%"
                gAttiva.CurrentCell = gAttiva(2, intR)
                S = lbOggetto1.Text.Split("€")(1).Trim
                gAttiva(3, intR).Value = S
                mdlNumeri.CompattaLire(S)
                gAttiva(4, intR).Value = Formatta(Val(S) * Val(gAttiva(2, intR).Value) / 100)
            End If

            ' A lump-sum row has no cost; its amount is the value typed in the quantity column.
            If S = "a Corpo" Then
                gAttiva.CurrentCell.Value = S
                gAttiva(3, intR).Value = ""
                gAttiva(4, intR).Value = gAttiva(2, intR).Value
                gAttiva.CurrentCell = gAttiva(2, intR)
            End If

            ' Re-places the editor on the active grid and then retotals it.
            FGrid1_CellMouseUp(gAttiva, Nothing)
            Somma()

        End If

    End Sub

    Private Sub frmAnalisi_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        ' When frmEditaArchivi is open above this form, closing only closes that form, and Cancel
        ' keeps this one open.
        If ListaForm(ListaForm.Count - 1) Is frmEditaArchivi Then
            frmEditaArchivi.Close()

            ' IMPORTANTE se no procede alla Chiusura di questo form
            e.Cancel = True
            Exit Sub

        End If

        If Not FMenu.lbSalva Is Nothing Then
            If FMenu.lbSalva.Enabled Then
                ' M is passed empty to ChiamaMessaggio, and the answers are compared with it
                ' afterwards. The first answer saves, the third cancels closing, and any other
                ' closes without saving.
                Dim M() As String = {}
                formMessaggi.ChiamaMessaggio(M, "", "Analisi Prezzo")

                If msgResult = M(0) Then SalvaAnalisi()

                If msgResult = M(2) Then
                    ' IMPORTANTE se no procede alla Chiusura di questo form
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If

        ' Leaves the shared form list and releases the form.
        ListaForm.Remove(Me)
        MyBase.Dispose()

    End Sub
    Private Sub ImpostaGriglie()

        Dim intColumns As Int16
        Dim Heads() As String = {"Descrizione Elementi", "Unità" & vbCrLf & "di Misura", "Quantità", "Costo" & vbCrLf & "Elementare", "Importo"}

        Dim fg As DataGridView
        Dim g As Int16 = -1
        ' Pass -1 puts the header texts in FGrid0. Pass 0 only sets the resize flags of FGrid4,
        ' and passes 1 to 3 set up FGrid1 to FGrid3 so their columns line up under the header
        ' grid.
        Do
            If g = -1 Then

                FGrid0.Rows.Add(Heads)
                FGrid0.Rows(0).Height = FGrid0.ColumnHeadersHeight
                g += 1

            Else

                If g = 0 Then
                    fg = FGrid4
                Else
                    If g = 1 Then
                        fg = FGrid1
                    End If
                    If g = 2 Then
                        fg = FGrid2
                    End If
                    If g = 3 Then
                        fg = FGrid3
                    End If

                    fg.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

                    For intColumns = 0 To Heads.Length - 1
                        ' In the cost grids, quantity, cost and amount (columns 2 to 4) are
                        ' right-aligned.
                        If g > 0 And intColumns > 1 Then
                            fg.Columns(intColumns).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        End If
                        fg.Columns(intColumns).Width = FGrid0.Columns(intColumns).Width
                    Next
                End If
                fg.AllowUserToResizeColumns = False
                fg.AllowUserToResizeRows = False
                g += 1
            End If

        Loop Until g > 3

        FGrid4.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        FGrid4.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

    End Sub
    ''' <summary>
    ''' Reads the layout SalvaAnalisi writes: three grid sections separated by "¶", each a flat "¥"
    ''' list of five fields per row, then a fourth part holding the percentages and the rounding
    ''' code.
    ''' </summary>
    Public Sub LeggeAnalisi(ByVal A As String)

        Dim vc As String()
        Dim strMat As String = ""

        If A = "" Then Exit Sub

        vc = A.Split("¶")
        ' Forces exactly four parts, so the last index is always the percentages part.
        ReDim Preserve vc(3)
        strMat = ""

        Dim FG As DataGridView = FGrid1
        Dim noCF As Boolean      ' Conto Fatto
        ' If A contains Chr(1) anywhere, the second Chr(1)-separated piece of every section is
        ' read, and the fourth part follows a seven-field layout.
        noCF = A.Contains(Chr(1))   ' 04/09/2017

        Dim ints As Int16
        For ints = 0 To vc.Length - 1

            If ints = vc.Length - 1 Then
                strMat = vc(ints)
                Exit For
            End If
            If ints = 1 Then FG = FGrid2
            If ints = 2 Then FG = FGrid3

            strMat = vc(ints).Split(Chr(1))(0)
            If noCF Then strMat = vc(ints).Split(Chr(1))(1)
            Dim vct As String() = strMat.Split("¥")
            Dim intT As Int16

            For intT = 0 To vct.Length - 1 Step 5
                ' Skips a section with no rows: "" splits into one empty field, and index 0 is
                ' then the last index. A section with two rows has ten fields, so rows start at 0
                ' and 5 and the loop stops at 10.
                If intT = vct.Length - 1 Then Exit For

                FG.Rows.Add(vct(intT), vct(intT + 1), vct(intT + 2), vct(intT + 3), vct(intT + 4))

                Dim R As Int16 = FG.RowCount - 1

            Next

            ' Adds the empty input row after the rows that were read.
            FG.Rows.Add()
            FG.CurrentCell = FG(0, 0) : FG.CurrentCell.Selected = False

        Next

        ' Plain layout: field 0 is Incidenze2, which is not read here because Load takes it from
        ' the caller; fields 1 to 3 are Incidenze3, Incidenze4 and the rounding code.
        vc = strMat.Split("¥")
        ReDim Preserve vc(6)
        Incidenze3.Text = vc(0)     '2016
        Incidenze3.Text = vc(1)     '2015
        Incidenze4.Text = vc(2)
        optArrotonadamenti = vc(3)
        If noCF Then
            Incidenze4.Text = vc(1)
            Incidenze3.Text = vc(3)
            optArrotonadamenti = vc(6)
        End If

        FGrid4.Columns(1).Width = FGrid1.Columns(1).Width
        FGrid4.Columns(2).Width = FGrid1.Columns(2).Width

        ' -> Gestione Arrotondamenti <-
        If optArrotonadamenti = "" Then Exit Sub
        ' Rounding code: the sign picks rounding up ("+") or down, and the number before it picks
        ' the level; for example "2+0,43" checks optEccesso and optArrotonda3.
        A = "-"
        If optArrotonadamenti.Contains("+") Then
            A = "+"
            optEccesso.Checked = True
        End If
        vc = optArrotonadamenti.Split(A)
        If Val(vc(0)) = 1 Then optArrotonda2.Checked = True
        If Val(vc(0)) = 2 Then optArrotonda3.Checked = True
        If Val(vc(0)) = 3 Then optArrotonda4.Checked = True

    End Sub

    Private Sub frmAnalisi_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint

        ' Focus returns to the cell editor's text box on every repaint.
        FEdit.txtEdit.Focus()

    End Sub

    Private Sub frmAnalisi_SizeChanged(sender As System.Object, e As System.EventArgs) Handles Me.SizeChanged
        ' Pannello0 non cambia...

        If Me.Visible = False Then Exit Sub

        Dim ht As Int16 = FGrid1.Top
        Dim Ht0 As Int16 = Panel0.ClientSize.Height
        ' Height left below FGrid1's top after two label heights, split 40/30/30. For example, a
        ' panel 600 high, a top of 50 and labels 20 high leave 510, giving 204, 153 and 153. Each
        ' label is then placed directly above its grid.
        ht = Ht0 - ht - lbOggetto1.Height * 2
        FGrid1.Height = ht * 0.4
        FGrid2.Height = ht * 0.3
        FGrid3.Height = ht * 0.3
        FGrid1.Top = lbOggetto1.Top + lbOggetto1.Height
        lbOggetto2.Top = FGrid1.Top + FGrid1.Height
        FGrid2.Top = lbOggetto2.Top + lbOggetto2.Height
        lbOggetto3.Top = FGrid2.Top + FGrid2.Height
        FGrid3.Top = lbOggetto3.Top + lbOggetto3.Height

    End Sub

    Private Sub lbArticolo_TextChanged(sender As Object, e As System.EventArgs) Handles lbArticolo.TextChanged

        txtArticolo.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right

    End Sub


    Private Sub btnMateriali_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMateriali.Click
        CaricaMenùMateriali(sender)
    End Sub

    Private Sub SelezionaMateriali(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim mi As MenuItem = CType(sender, MenuItem)
        Dim A As String = ""
        Dim R As Int16 = -1

        Dim F As IO.StreamWriter
        Dim vcr() As String
        Dim Lb As Label
        Dim G As DataGridView

        If FormArchivi Is Me Then

            ' The folder name is the text before the dash of the archive label, for example
            ' "Materiali" from "Materiali --> Listino".
            NomeArchivioSplit(lbMateriali, A, "")
            ' Overwrites 0_Indice so the chosen file becomes the default the next time this form
            ' opens.
            F = IO.File.CreateText(Application.StartupPath & "\Prezzari\#perAnalisi\" & A & "\0_Indice")
            F.WriteLine(mi.Text)
            F.Flush()
            F.Close()
            ApreFile(A, mi.Text)
            ' The pick becomes the default of the archive shown, which the active group set.
            If A = "Materiali" Then oldMateriali = mi.Text
            If A = "Trasporti e Noli" Then oldTrasporti = mi.Text
            If A = "Mano d'Opera" Then oldManodopera = mi.Text

        Else

            ' The third part holds "Text:" and the folder name for a submenu, and is empty for the
            ' top-level menu (as in the Windows text form of the parent menu; Mono's differs).
            vcr = {"", "", If(TypeOf mi.Parent Is MenuItem, "Text: " & CType(mi.Parent, MenuItem).Text, "")}
            ReDim Preserve vcr(2)

            ' Used when the menu came from frmEditaArchivi. A top-level pick is loaded into its
            ' second grid, in the folder named by its second label. A pick from a folder submenu
            ' is loaded into both grids, and the first grid gets an extra empty row.
            Lb = frmEditaArchivi.lbMateriali1
            G = Nothing
            If vcr(2) = "" Then
                Lb = frmEditaArchivi.lbMateriali2
                G = frmEditaArchivi.FGrid2
                NomeArchivioSplit(Lb, A, "")
                ApreFile(A, mi.Text, Lb, G)
            Else
                Lb = frmEditaArchivi.lbMateriali1
                G = frmEditaArchivi.FGrid1
                vcr(2) = vcr(2).Substring(vcr(2).IndexOf(":") + 1).Trim
                ApreFile(vcr(2), mi.Text, Lb, G)
                frmEditaArchivi.FGrid1.Rows.Add()
                Lb = frmEditaArchivi.lbMateriali2
                G = frmEditaArchivi.FGrid2
                ApreFile(vcr(2), mi.Text, Lb, G)
            End If

        End If

    End Sub
    Private Sub ApreFile(Optional ByVal A As String = "", Optional ByVal F As String = "", Optional ByVal Lb As Label = Nothing, Optional ByVal G As DataGridView = Nothing)

        Dim R As Int16
        Dim FileReader As Object

        ' Without a target, this form's archive label and FGrid4 are used.
        If Lb Is Nothing Then
            Lb = lbMateriali
            G = FGrid4
        End If

        Lb.Text = A & " --> " & F
        F = Application.StartupPath & "\Prezzari\#perAnalisi\" & A & "\" & F

        Dim p As Panel = Lb.Parent

        ' Grids on frmEditaArchivi have an image column at index 0. It is removed while reading,
        ' so the tab-separated fields start at column 0, and inserted again after.
        R = 0 : If Lb.FindForm Is frmEditaArchivi Then R = 1

        ' Widens the label's panel so the archive button still fits beside the label text.
        p.Width = Lb.Width + btnMateriali.Width + 10

        G.RowCount = 0
        If R = 1 Then G.Columns.RemoveAt(0)
        FileReader = FreeFile()
        FileOpen(FileReader, F, OpenMode.Input)
        Do While Not EOF(FileReader) ' Leggiamo il file fino a che non finiscono le righe.
            A = LineInput(FileReader)
            G.Rows.Add(A.Split(vbTab))

            Dim Riga As Int16 = G.RowCount - 1
            ' Column 1 holds the unit. Rows with "%" or a spelling of "a corpo" are dropped,
            ' because those units are set only through the unit menu.
            A = G(1, Riga).Value.ToString.ToLower
            G(0, Riga).Value = G(0, Riga).Value.ToString.TrimStart
            If A = "%" Or A = "acorpo" Or A = "a corpo" Or A = "a corp" Or A = "acorp" Then
                G.Rows.RemoveAt(Riga)
            End If

        Loop
        FileClose(FileReader)
        If R = 1 Then
            Dim b As New DataGridViewImageColumn
            b.Image = FormAvvio.ImageList1.Images(12)
            G.Columns.Insert(0, b)
            G.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            G.Columns(0).Width = 15
        End If

    End Sub
    Private Sub btnEdita_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEdita.Click
        ' Places frmEditaArchivi over the client area of this form and hands it FGrid4 and the
        ' current archive label.
        MieVariabili.CreaOggetto(frmEditaArchivi, Me, 0, 0, Me.ClientSize.Width, Me.ClientSize.Height, 0, "R", 1, 0)
        frmEditaArchivi.GestioneChiamata(FGrid4, lbMateriali.Text)
    End Sub
    Sub CaricaMenùMateriali(ByVal sender As Button, Optional ByVal Lb As Label = Nothing)

        Dim mi As MenuItem
        Dim vc As String()
        Dim S As String
        Dim C As String
        Dim n As Int16
        Dim k As Int16
        Dim sN As String = "Materiali"

        Dim J As String = sender.Name
        ' The last character of the button name selects the menu shape. A button ending in "1" on
        ' frmEditaArchivi gets one submenu per folder; any other button lists the files of the
        ' folder named by its label.
        J = J.Substring(J.Length - 1)

        Dim Mnu As New ContextMenu

        C = Application.StartupPath & "\Prezzari\#perAnalisi\"

        ' Read later by SelezionaMateriali to know which form the picked file is for.
        FormArchivi = sender.FindForm
        If J = "1" And FormArchivi Is frmEditaArchivi Then

            For n = 1 To 3
                ' Carica Archivi
                If n = 2 Then sN = "Trasporti e Noli"
                If n = 3 Then sN = "Mano d'Opera"

                vc = IO.Directory.GetFiles(C & sN)
                mi = New System.Windows.Forms.MenuItem(IO.Path.GetFileName(sN))
                Mnu.MenuItems.Add(mi)

                For k = 0 To vc.Length - 1
                    S = IO.Path.GetFileName(vc(k))
                    ' 0_Indice only stores the default file name and never appears as a choice,
                    ' whatever its letter case.
                    If S.ToLower = "0_indice" Then Continue For
                    Mnu.MenuItems(n - 1).MenuItems.Add(New System.Windows.Forms.MenuItem(IO.Path.GetFileName(vc(k)), AddressOf SelezionaMateriali))
                Next

            Next

        Else

            If Lb Is Nothing Then Lb = lbMateriali
            ' Overwrites C with the folder name taken from the label, which is why the directory
            ' path is rebuilt on the next line.
            NomeArchivioSplit(Lb, C, sN)
            vc = IO.Directory.GetFiles(Application.StartupPath & "\Prezzari\#perAnalisi\" & C)

            Dim vct As String

            For n = 0 To vc.Length - 1
                C = IO.Path.GetFileName(vc(n))
                vct = C.ToLower
                If vct = "0_indice" Then Continue For
                Mnu.MenuItems.Add(New System.Windows.Forms.MenuItem(IO.Path.GetFileName(vc(n)), AddressOf SelezionaMateriali))
            Next

        End If

        sender.ContextMenu = Mnu
        ' Opens the menu at the right edge of the button, level with its top.
        sender.ContextMenu.Show(sender, New Point(sender.Width))

    End Sub

    Private Sub CalcolaElemento()

        Dim Q, Pu, T As String
        Dim D As Double

        Dim intC As Int16 = gAttiva.CurrentCellAddress.X
        Dim intR As Int16 = gAttiva.CurrentCellAddress.Y

        ' Column 1 is the unit. A lump sum copies the quantity column; other rows multiply
        ' quantity by cost, and "%" divides by 100. For example, quantity 3 and cost 12.5 give
        ' 37.5, while "%" with quantity 5 and cost 1000 gives 50.
        T = gAttiva(1, intR).Value

        If T = "a Corpo" Then
            T = gAttiva(2, intR).Value
        Else
            Q = gAttiva(2, intR).Value
            Pu = gAttiva(3, intR).Value
            mdlNumeri.CompattaLire(Pu)
            D = Val(Q) * Val(Pu)
            If T = "%" Then D = D / 100
            T = Formatta(D)
        End If
        gAttiva(4, intR).Value = T
        ' Every recalculated row retotals the active grid and the whole analysis.
        Somma(0)

    End Sub
    Private Sub Somma(Optional ByVal Flag As Int16 = 0)

        Dim S As String
        Dim F As Int16
        Dim Tot0 As Double
        Dim MO As Double
        Dim lb As Label
        Dim Gr As Int16
        Dim Sc As String
        Dim G As DataGridView
        Dim r As Int16

        ' Flag 0 first resums the active grid into its label, keeping the label text before "€".
        ' Any other flag only recombines the totals already shown in the three labels.
        If Flag = 0 Then
            lb = lbOggetto1
            Gr = 1
            If gAttiva Is FGrid2 Then
                lb = lbOggetto2
                Gr = 2
            End If
            If gAttiva Is FGrid3 Then
                lb = lbOggetto3
                Gr = 3
            End If
            For F = 0 To gAttiva.RowCount - 1
                S = gAttiva(4, F).Value
                mdlNumeri.CompattaLire(S)
                Tot0 += Val(S)
            Next
            lb.Text = lb.Text.Split("€")(0) & "€   " & Formatta(Tot0)

            ' Se cambiano i Materiali si aggiornano le percentuali di Trasporti e Noli e Mano d'Opera
            If Gr = 1 Then
                For F = 1 To 2
                    G = FGrid2 : lb = lbOggetto2
                    If F = 2 Then
                        G = FGrid3 : lb = lbOggetto3
                    End If
                    MO = 0
                    For r = 0 To G.RowCount - 1
                        If G(1, r).Value = "%" Then
                            G(3, r).Value = Formatta(Tot0)
                            G(4, r).Value = Formatta(Val(G(2, r).Value) * Tot0 / 100)
                        End If
                        S = G(4, r).Value
                        mdlNumeri.CompattaLire(S)
                        MO += Val(S)
                    Next
                    lb.Text = lb.Text.Split("€")(0) & "€   " & Formatta(MO)
                Next
            End If
        End If

        S = lbOggetto1.Text.Split("€")(1).Trim
        mdlNumeri.CompattaLire(S)
        Tot0 = Val(S)
        S = lbOggetto2.Text.Split("€")(1).Trim
        mdlNumeri.CompattaLire(S)
        Tot0 += Val(S)
        S = lbOggetto3.Text.Split("€")(1).Trim
        mdlNumeri.CompattaLire(S)
        Tot0 += Val(S)
        ' MO is the FGrid3 total, later used for the share in Incidenze1.
        MO = Val(S)
        lbTot0.Text = Formatta(Tot0)

        ' Worked example: totals summing to 1000 with Incidenze2 10 give 1100. Incidenze4 15 gives
        ' Sc 165, and Incidenze3 10 then gives 1100 + 165 + 1265 × 0.1 = 1391.5.
        Tot0 += Tot0 * Val(Incidenze2.Text) / 100
        Sc = Formatta(Tot0 * Val(Incidenze4.Text) / 100)
        mdlNumeri.CompattaLire(Sc)
        Tot0 += Val(Sc) + (Tot0 + Val(Sc)) * Val(Incidenze3.Text) / 100
        ' Formatting and compacting again makes Tot0 equal the value that is displayed, before
        ' rounding works on its digits.
        S = Formatta(Tot0)
        mdlNumeri.CompattaLire(S)
        Tot0 = Val(S)
        S = Formatta(Tot0)
        optArrotonadamenti = ""

        Dim db As Double
        ' A zero total shows 0,00 and skips the share, which would otherwise divide by zero.
        If Tot0 = 0 Then
            lbImporto.Text = "0,00"
        Else
            If optArrotonda1.Checked Then

            ElseIf optDifetto.Checked Then

                If optArrotonda2.Checked Then
                    F = 1
                    Sc = "0,0" & S.Substring(S.Length - 1)
                    S = S.Substring(0, S.Length - 1) & "0"
                End If

                If optArrotonda3.Checked Then
                    F = 2
                    Sc = "0," & S.Substring(S.Length - 2)
                    S = S.Substring(0, S.Length - 2) & "00"
                End If

                If optArrotonda4.Checked Then
                    F = 3
                    Sc = S.Substring(S.Length - 4)
                    S = S.Substring(0, S.Length - 4) & "0,00"
                End If
                optArrotonadamenti = F.ToString & "-" & Sc

            Else
                If optArrotonda2.Checked Then
                    F = 1
                    Sc = S.Substring(S.Length - 1)
                    If Val(Sc) > 0 Then db = (10 - Val(Sc)) / 100
                End If

                If optArrotonda3.Checked Then
                    F = 2
                    Sc = S.Substring(S.Length - 2)
                    If Val(Sc) > 0 Then db = (100 - Val(Sc)) / 100
                End If

                If optArrotonda4.Checked Then
                    F = 3
                    Sc = S.Substring(S.Length - 4).Replace(",", ".")
                    If Val(Sc) > 0 Then db = 10 - Val(Sc)
                End If

                optArrotonadamenti = F.ToString & "+" & Formatta(db)
                mdlNumeri.CompattaLire(S)
                S = Formatta(Val(S) + db)

            End If
            lbImporto.Text = S
            mdlNumeri.CompattaLire(S)
            Tot0 = Val(S)

            ' Share of the FGrid3 total in the rounded price. For example, 130 over 400 gives
            ' 32.50, formatted with mdlNumeri.nfi.
            Incidenze1.Text = (MO / Tot0 * 100).ToString("0.00", mdlNumeri.nfi)

        End If

    End Sub
    Private Sub optArrotonda1_MouseDown(sender As Object, e As MouseEventArgs) Handles optArrotonda3.MouseDown, optArrotonda2.MouseDown, optArrotonda4.MouseDown, optArrotonda1.MouseDown, optEccesso.MouseDown, optDifetto.MouseDown

        ' Acts on mouse down and checks the button itself, so clicking the option already chosen
        ' does nothing. Any real change recomputes with Somma(-1) and marks the analysis as
        ' unsaved.
        If AnlSoloLettura Then Exit Sub

        Dim r As RadioButton = sender
        If r.Checked Then Exit Sub
        r.Checked = True
        Somma(-1)
        FMenu.lbSalva.Enabled = True
        FMenu.lbAnnulla.Enabled = True

    End Sub

    Private Sub NomeArchivioSplit(ByVal Ct As Label, ByRef C As String, ByRef F As String)

        C = Ct.Text
        ' Splits a label such as "Archivio Materiali --> Listino" into the file after ">" and the
        ' folder before the first "-", without the word "Archivio".
        F = C.Split(">")(1).Trim
        C = C.Split("-")(0)
        C = C.Replace("Archivio", "").Trim

    End Sub
    Private Sub FGrid1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles FGrid1.DragEnter, FGrid2.DragEnter, FGrid3.DragEnter

        ' txtArticolo is disabled by AttivaOggetti(False), so no drop is accepted while the form's
        ' controls are switched off.
        If txtArticolo.Enabled = False Then Exit Sub

        If UMinCorso Then
            e.Effect = DragDropEffects.Copy
        Else
            ' Outside UMinCorso, only the active grid accepts rows, because the row index dragged
            ' from FGrid4 belongs to the file of that grid's folder.
            If sender.Name = gAttiva.Name Then
                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = DragDropEffects.None
            End If

        End If

    End Sub
    Private Sub FGrid1_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles FGrid1.DragOver, FGrid2.DragOver, FGrid3.DragOver

        If UMinCorso Then Exit Sub
        FEdit.Visible = False

        Dim FG As DataGridView
        FG = CType(sender, DataGridView)

        Dim p As Point
        p = FG.PointToClient(New Point(e.X, e.Y))

        Dim ht As DataGridView.HitTestInfo = FG.HitTest(p.X, p.Y)
        Dim intR As Int16 = ht.RowIndex
        Dim Scroll As Int16 = 0

        ' Holding the pointer on the top edge scrolls up one row. On the bottom edge the target
        ' row is set past the visible rows, clamped below, and setting CurrentCell then scrolls
        ' the grid down.
        If p.Y >= FG.Height - 1 Then Scroll = 1
        If p.Y <= 0 Then Scroll = -1
        If Scroll Then
            Dim c As DataGridViewCell = FG.FirstDisplayedCell
            If Scroll = -1 Then
                intR = c.RowIndex - 1
                If intR < 0 Then intR = 0
                FG.FirstDisplayedCell = FG(0, intR)
            Else
                intR = c.RowIndex + FG.DisplayedRowCount(False) + 1
            End If
        End If
        If intR = -1 Then Exit Sub
        If intR > FG.RowCount - 1 Then intR = FG.RowCount - 1

        Scroll = 0
        ' Grids whose name ends in "0" move the cursor to column 1; the cost grids use column 0.
        If FG.Name.EndsWith("0") Then Scroll = 1
        FG.CurrentCell = FG(Scroll, intR)

    End Sub
    Private Sub FGrid1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles FGrid1.DragDrop, FGrid2.DragDrop, FGrid3.DragDrop

        If AnlSoloLettura Then
            MsgBox("L'Analisi Prezzo è aperta in Sola Lettura" & vbCrLf & "Non sono consentite modifiche.")
            Exit Sub
        End If

        Dim F As DataGridView
        F = CType(sender, DataGridView)

        Dim intR As Int16
        intR = F.CurrentCell.RowIndex

        ' The drag data is the FGrid4 row index set in FGrid4_MouseDown. Description, unit and
        ' cost go into columns 0, 1 and 3, and the quantity is left empty for the user.
        Dim Rgb As Int16 = Val(e.Data.GetData("Text"))
        ' Inserting at the current row puts the new row above it, so the empty input row always
        ' stays last.
        F.Rows.Insert(intR, FGrid4(0, Rgb).Value, FGrid4(1, Rgb).Value, "", FGrid4(2, Rgb).Value)
        FEdit.Visible = True
        Dim intC As Int16 = 0
        F.CurrentCell = F(intC, intR)
        FEdit.CellaGrigliaAttiva(intC, intR)

        FMenu.lbSalva.Enabled = True
        FMenu.lbAnnulla.Enabled = True

    End Sub
    Private Sub SalvaAnalisi()

        Dim FG As DataGridView = FGrid1
        Dim strA As String = ""
        ' Writes the layout LeggeAnalisi reads: "¶" before each grid, all fields of all rows
        ' joined by "¥", with the last (input) row of each grid left out. The leading "¶" is
        ' removed and the percentages and rounding code are appended.
        Dim Chr As Char = "¶"c

        Dim T As Int16
        For T = 1 To 3
            If T = 2 Then FG = FGrid2
            If T = 3 Then FG = FGrid3
            strA &= Chr
            Dim intR As Int16
            ' Rows.Count - 2 is the last row before the input row, so a grid holding only its
            ' input row adds nothing.
            For intR = 0 To FG.Rows.Count - 2
                Dim intC As Int16
                For intC = 0 To FG.Columns.Count - 1
                    If intC = 0 Then
                        strA += FG(intC, intR).Value
                    Else
                        strA += "¥" + FG(intC, intR).Value
                    End If
                    If intC = FG.Columns.Count - 1 And intR < FG.Rows.Count - 2 Then
                        strA += "¥"
                    End If
                Next
            Next
        Next

        strA = strA.Substring(1) & "¶" & Incidenze2.Text & "¥" & Incidenze3.Text & "¥" & Incidenze4.Text _
          & "¥" & optArrotonadamenti

        ' Disabling save and cancel marks the analysis as saved, so FormClosing no longer asks.
        FMenu.lbSalva.Enabled = False
        FMenu.lbAnnulla.Enabled = False

        With frmEditaArticoli

            Dim sTesto As String = .FGrid1(1, 5).Value

            ' The rounded price, the labour share and the safety share go back into rows 4, 5
            ' and 6 of the article editor grid.
            .FGrid1(1, 4).Value = lbImporto.Text
            .FGrid1(1, 5).Value = Incidenze1.Text
            .FGrid1(1, 6).Value = Incidenze2.Text

            If strA = "¶¥¥¥¥¶¶" Then strA = ""
            .txtAnalisi.Text = strA

        End With

    End Sub

    ''' <summary>
    ''' The mouse Y is relative to the label, which moves along with the drag, so it is read only
    ''' once on press.
    ''' </summary>
    Private Sub lbOggetto2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbOggetto2.MouseDown, lbOggetto3.MouseDown
        Trascinamento = True
        PrecedenteXY = e.Y
    End Sub
    Private Sub lbOggetto_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbOggetto2.MouseMove, lbOggetto3.MouseMove

        Dim Delta As Int16 = e.Y - PrecedenteXY ' Differenza verticale
        Dim Z As Int16 = 0 ' Numero dell'Array da spostare
        Dim lsFG As New List(Of DataGridView)
        Dim lb As New List(Of Label), i As Int16

        lsFG.Add(FGrid1)
        lsFG.Add(FGrid2)
        lsFG.Add(FGrid3)
        lb.Add(lbOggetto1)
        lb.Add(lbOggetto2)
        lb.Add(lbOggetto3)

        If Trascinamento Then
            Dim Nm As String = sender.name
            If Nm.EndsWith("2") Then Z = 1
            If Nm.EndsWith("3") Then Z = 2
            ' Label 2 resizes FGrid1 and label 3 resizes FGrid2; the grid cannot shrink below its
            ' minimum height. The label and every grid and label below it shift by the same Delta.
            If Delta < 0 And lsFG(Z - 1).Height <= lsFG(Z - 1).MinimumSize.Height Then Exit Sub
            lsFG(Z - 1).Height += Delta

            For i = Z To 2
                lb.Item(i).Top += Delta
                lsFG.Item(i).Top += Delta
            Next

        End If

    End Sub
    Private Sub lbOggetto2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbOggetto2.MouseUp, lbOggetto3.MouseUp
        Trascinamento = False
    End Sub

    ''' <summary>
    ''' The header grid follows any width change of FGrid1's columns, so the headers stay aligned
    ''' with the rows.
    ''' </summary>
    Private Sub FGrid1_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles FGrid1.RowPostPaint
        Dim i As Int16
        For i = 0 To FGrid1.ColumnCount - 1
            FGrid0.Columns(i).Width = FGrid1.Columns(i).Width
        Next
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs)
        frmAnalisi_Paint(Nothing, Nothing)
    End Sub
    Public Sub FGrid4_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles FGrid4.MouseDown

        Dim Flag As Boolean
        ' With no active grid, the target grid is chosen from the archive label: "T" gives FGrid2,
        ' "Man" gives FGrid3, and anything else gives FGrid1. Flag remembers this so the grid is
        ' activated once the drag ends.
        If gAttiva Is Nothing Then
            Flag = True
            gAttiva = FGrid1
            Dim F As String = lbMateriali.Text
            If F.StartsWith("T") Then
                gAttiva = FGrid2
            Else
                If F.StartsWith("Man") Then
                    gAttiva = FGrid3
                End If
            End If
        End If
        Dim intC As Int16 = FGrid4.HitTest(e.X, e.Y).ColumnIndex
        Dim intR As Int16 = FGrid4.HitTest(e.X, e.Y).RowIndex
        If intC = -1 Or intR = -1 Then Exit Sub

        FGrid4.Rows(intR).Selected = True
        MieVariabili.SpostaCursore(0, 1)

        ' DoDragDrop returns only when the drag ends, after FGrid1_DragDrop has inserted the row.
        gAttiva.DoDragDrop(intR.ToString, DragDropEffects.Copy)
        If Flag Then
            intC = gAttiva.CurrentCell.ColumnIndex
            intR = gAttiva.CurrentCell.RowIndex
            ' Called with FGrid4 as sender, so the handler takes gAttiva as the grid, binds the
            ' editor to it and reloads its default file.
            FGrid1_CellMouseUp(FGrid4, Nothing)
        End If

    End Sub
    Public Sub FGrid1_CellMouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles FGrid1.CellMouseUp, FGrid2.CellMouseUp, FGrid3.CellMouseUp

        Dim FG As DataGridView = CType(sender, DataGridView)
        Dim D, F As String
        D = ""
        Dim intC As Int16 = FG.CurrentCell.ColumnIndex
        Dim intR As Int16 = FG.CurrentCell.RowIndex

        If intC = -1 Or intR = -1 Then Exit Sub

        ' Grids are compared by name. A different grid takes over FSposta and FEdit, accepts drops
        ' only when UMinCorso is off and FEdit is enabled, and shows its folder's default file in
        ' FGrid4.
        If gAttiva Is Nothing OrElse FG.Name <> gAttiva.Name Then
            If Not gAttiva Is Nothing Then gAttiva.CurrentCell.Selected = False
            If sender Is FGrid4 Then
                FG = gAttiva
                intC = FG.CurrentCell.ColumnIndex
                intR = FG.CurrentCell.RowIndex
            End If
            FSposta.Top = FG.Top
            FG.AllowDrop = Not UMinCorso
            gAttiva = FG
            FSposta(True, False, True, True, -1, 0, 0, 1) = FG
            FSposta.Enabled = Not SoloLettura
            If FEdit.Enabled Then
                FEdit.CreaFormEdit(FG)
            Else
                FG.AllowDrop = False
            End If

            D = "Materiali"
            F = oldMateriali

            If FG.Name.EndsWith("2") Then
                D = "Trasporti e Noli"
                F = oldTrasporti
            End If

            If FG.Name.EndsWith("3") Then
                D = "Mano d'Opera"
                F = oldManodopera
            End If
            ApreFile(D, F)

        End If
        ' Always ends by moving the editor to the current cell of the grid just used.
        If FEdit.Enabled Then FEdit.CellaGrigliaAttiva(intC, intR)

    End Sub

    Private Sub GestioneCelle(C As Int16, R As Int16)

        ' Edit settings for columns 0 to 3, in FEdit's DefDatiCella format. The read-only set
        ' replaces all four.
        Dim s() As String = {"1;10;¨100¨1¨1¨¨;1", "1;11;¨10¨1¨1¨¨ %;0;1", "1;0;-8¨0.0¨2¨.;1", "1;0;14¨11.2¨2¨,;0"}

        If AnlSoloLettura Then s = {"1;10;¨¨¨¨¨;0;1", "1;0;¨¨¨¨¨;0;1", "1;0;¨¨¨¨¨;0;1", "1;0;¨¨¨¨¨;0;1"}

        If gAttiva Is Nothing Then Exit Sub

        Dim G As DataGridView = gAttiva
        ' The amount column is computed, so a request for it is served as the cost column.
        If C = 4 Then C = 3

        Dim T As String = G.CurrentCell.Value
        Dim Tit As String = "Quantità"
        Fonte(3, 8)

        ' Le coordinate sono quelle attive ed è gestito tutto in FormEdit
        Dim intC As Int16 = G.CurrentCell.ColumnIndex
        Dim intR As Int16 = G.CurrentCell.RowIndex

        ' Code -32768 recomputes the row when the cell left was not the description.
        If C = -32768 Then
            If intC > 0 Then CalcolaElemento()
        End If

        ' Code -1 opens the text dialog for the description. Text typed into the last row adds a
        ' new empty input row below it.
        If C = -1 Then

            Dim p As New Rectangle(Me.Left + Panel0.Left + FGrid1.Left + FEdit.Width + 3, Me.Top + (Me.Height - ClientSize.Height) + Panel0.Top + FEdit.Top - 80, 0, 250)
            frmInputTesto.ImpostaForm(gAttiva, s(0), p, FMenu.lbSalva, FMenu.lbAnnulla) = FEdit.txtEdit
            frmInputTesto.ShowDialog()

            ' Se è stato immesso qualcosa aggiunge una Row
            If FEdit.txtEdit.Text <> "" And intR = gAttiva.Rows.Count - 1 Then
                gAttiva.Rows.Add("")
            End If

            Exit Sub
        End If

        ' Code -2 opens the unit menu. FGrid1 has no "% on Materiali" choice, because percentages
        ' are taken on the FGrid1 total.
        If C = -2 Then

            Dim tMnu() As String = {"a Corpo", "in % sui Materiali", "Altre"}
            If gAttiva Is FGrid1 Then tMnu = {"a Corpo", "Altre"}
            Dim n As Int16

            Dim Mnu As New ContextMenu

            For n = 0 To UBound(tMnu)
                Mnu.MenuItems.Add(New System.Windows.Forms.MenuItem(tMnu(n), AddressOf menuUnita_Click))
            Next

            FEdit.txtTriangolino.ContextMenu = Mnu
            FEdit.txtTriangolino.ContextMenu.Show(FEdit.txtTriangolino, New Point)

        End If

        If C < 0 Then Exit Sub

        FEdit.DefDatiCella = s(C)

        Dim vl() As Int16 = {0, 0, 3}
        FEdit.CelleDaSaltare(vl) = ""

        T = gAttiva(1, R).Value
        ' On "%" and "a Corpo" rows the cost column is read-only, and the quantity header in
        ' FGrid0 is renamed to say what the number means.
        If T = "%" Or T = "a Corpo" Then
            If C = 3 Then FEdit.TxtEditReadOnly()
            If T = "%" Then
                Tit = "Percentuale" & vbCrLf & "sui Materiali"
                Fonte(, 7)
            Else
                Tit = "Importo" & vbCrLf & "a Corpo"
            End If
        End If

        G.CurrentCell = gAttiva(C, R)

        FGrid0(2, 0).Value = Tit
        FGrid0(2, 0).Style.Font = Fnt

        G = Nothing
    End Sub
    Private Sub GestioneFocus(G As DataGridView, R As Int16)
        ' Called by FSposta; moves the editor onto the current cell of the grid it reports.
        FEdit.CellaGrigliaAttiva(G.CurrentCell.ColumnIndex, G.CurrentCell.RowIndex)
    End Sub
    Public Sub AttivaOggetti(Optional ByVal Flag As Boolean = True)

        FGrid1.Enabled = Flag
        FGrid2.Enabled = Flag
        FGrid3.Enabled = Flag
        txtArticolo.Enabled = Flag
        FSposta.Enabled = Flag
        ControlBox = Flag
        FMenu.Enabled = Flag
        ' Focus goes back to the cell editor only when the form is enabled again.
        If Flag Then FEdit.txtEdit.Focus()

    End Sub

    Private Sub Incidenze2_TextChanged(sender As Object, e As System.EventArgs) Handles Incidenze2.TextChanged, Incidenze3.TextChanged, Incidenze4.TextChanged
        Dim lb As Label = sender
        ' Only cyan labels recompute, and Load turns them cyan after setting their first values.
        If lb.BackColor = Color.Cyan Then Somma(-1)
    End Sub
    Private Sub Incidenze2_Click(sender As Object, e As System.EventArgs) Handles Incidenze2.Click, Incidenze3.Click, Incidenze4.Click
        Dim lb As Label = sender
        ' Clearing gAttiva detaches the editor from the grids, so GestioneCelle does nothing and
        ' FGrid4_MouseDown picks its target from the archive label.
        gAttiva = Nothing
        FEdit.CreaFormEdit(lb, , , True)
        FEdit.DefDatiCella = "1;0;5¨2.2¨2¨.;0"
        FEdit.CellaGrigliaAttiva()
    End Sub
    Public Sub AnalisiRTF(ByVal Flag As Boolean, ByVal Tot() As Double)

    End Sub
    Public Sub PerAppaltoRTF()
        Dim M As String, N As String
        Dim Tot As Double
        Dim OP As String
        Dim intC As Integer
        intC = 1
        Dim Arr As String = ""
        OP = Formatta(Tot - Val(M) - Val(N), Arr, "")
    End Sub

    ''' <summary>
    ''' Signature of the callback handed to FEdit in the constructor: column and row of the cell, or
    ''' a negative code.
    ''' </summary>
    Public Delegate Sub D_GestioneCelle(C As Int16, R As Int16)
    ''' <summary>
    ''' Signature of the callback handed to FSposta: the grid and the row it moved to.
    ''' </summary>
    Public Delegate Sub D_GestioneFocus(G As DataGridView, R As Int16)

End Class
