Imports System.IO
Imports Ionic.Zip

Public Class frmPrezzari
    ''' <summary>
    ''' Row-moving panel laid over FGrid1 in Load. The delete button btnMeno is moved into it, and
    ''' its btnPiu gives btnMeno its size and position.
    ''' </summary>
    Private FSposta As New formSpostaRighi
    Private StP As Rectangle
    Private FGrid As DataGridView
    Private lbG, lbSG, lbC As Label
    ''' <summary>
    ''' Row of FGrid1's current cell, saved in DisponeOggetti before SelezionaIndice moves the
    ''' selection by name.
    ''' </summary>
    Private OldRigo As Short
    ''' <summary>
    ''' Set in CaricaPrezzario from a comma-separated argument, as the first field, "/" and the
    ''' third field.
    ''' </summary>
    Private NuovoPrezzario As String
    Friend lbMenu As Control
    ''' <summary>
    ''' SelezionaIndice restores Indice from this value when called with Cerca set and an empty A. A
    ''' cancel also passes it to AggiornaIndici.
    ''' </summary>
    Friend OldIndice As String
    Friend IdGrigliaCapitoli As Short

    ''' <summary>
    ''' Four menu rows go into FGrid0, and FGrid1 is stacked directly below so it fills the rest of
    ''' the client area.
    ''' </summary>
    Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        FGrid0.Rows.Add(New String() {"Nuovi Prezzi derivanti da Prezzari Uffciali"})
        FGrid0.Rows.Add(New String() {"Archivio Analisi Prezzi"})
        FGrid0.Rows.Add(New String() {"Prezzi Interni"})
        FGrid0.Rows.Add(New String() {"Visualizza Prezzario Selezionato"})
        ' 92 pixels shared by four rows. DisponeOggetti treats this height as four equal quarters
        ' and subtracts one quarter per hidden row.
        FGrid0.Height = 92
        FGrid1.Top = FGrid0.Top + FGrid0.Height
        FGrid1.Height = ClientSize.Height - FGrid1.Top

        ' A selected menu row gets FGrid1's normal colours, so clicking a menu entry leaves no
        ' lasting highlight.
        FGrid0.DefaultCellStyle.SelectionBackColor = FGrid1.DefaultCellStyle.BackColor
        FGrid0.DefaultCellStyle.SelectionForeColor = FGrid1.DefaultCellStyle.ForeColor
    End Sub
    Private Sub FrmPrezzari_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Fm As frmPrezzari = Me, FgMy() As String, h As Short

        ListaOggetti(Fm, FgMy)
        h = CShort(FGrid1.Top) + FGrid1.ColumnHeadersHeight

        ' The width is capped at the current width and the height at Integer.MaxValue, so the form
        ' can grow only vertically.
        Dim p = New Point(Me.Width, Integer.MaxValue)
        Me.MaximumSize = p
        FGrid0.CurrentCell = Nothing

        ' Fonte fills Fnt, which the next line applies to the list grid.
        Fonte(3, 11)
        FGrid1.DefaultCellStyle.Font = Fnt

        ' With no price lists, no moving panel is built; DisponeOggetti also stops before touching
        ' FSposta when the grid is empty.
        If FGrid1.Rows.Count = 0 Then Exit Sub

        ' The panel's width is taken from column 1 of the list grid.
        CreaOggetto(FSposta, FGrid1, , , FGrid1.Columns(1).Width, , , "LTB")
        FSposta.Controls.Add(btnMeno)
        FSposta(True, False, True, False) = FGrid1

        ' In read-only mode the panel is disabled, so rows cannot be reordered or removed.
        FSposta.Enabled = Not SoloLettura
        FSposta.BringToFront()

        ' btnMeno is placed exactly over btnPiu, which DisponeOggetti hides, so the delete button
        ' takes the add button's place.
        btnMeno.Size = New Point(FSposta.btnPiu.Width, FSposta.btnPiu.Height)
        btnMeno.Location = New Point(FSposta.btnPiu.Left, FSposta.btnPiu.Top)
    End Sub
    ''' <summary>
    ''' Closing is turned into hiding, so the instance and its grid contents survive until it is
    ''' shown again. The articles form is then re-enabled.
    ''' </summary>
    Private Sub frmPrezzari_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Visible = False
        e.Cancel = True

        frmGestioneArticoli.AbilitaOggetti(True)
    End Sub

    ''' <summary>
    ''' Shows or hides the menu rows for the current mode and places FGrid1 under the visible ones.
    ''' H starts at FGrid0's height and loses a quarter per hidden row. Example: 92 with row 0
    ''' hidden gives 92/4*3 = 69; if the list is also empty, 69 - 17.25 is stored in a Short as 52.
    ''' </summary>
    Public Sub DisponeOggetti()
        Dim H As Short

        If Cliente = "" Then btnAnnulla.Visible = False

        ' Row 3 is repurposed as a yellow, centred "open selected list" entry.
        FGrid0.Item(0, 3).Value = "Apri il Prezzario Selezionato"
        FGrid0.Rows(3).DefaultCellStyle.BackColor = Color.Yellow
        FGrid0.Rows(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        H = FGrid0.Height
        FGrid0.Rows(0).Visible = True : FGrid0.Rows(1).Visible = True
        FGrid0.Rows(2).Visible = True : FGrid0.Rows(3).Visible = True

        btnHelp.Left = btnAnnulla.Left - btnHelp.Width

        ' In "insDiretto" mode every menu row is hidden and the first row with a name in column 0
        ' becomes current. The jump skips the cancel and index logic. If no row qualifies, the
        ' code falls through to the checks below.
        If Procedura = "insDiretto" Then
            btnAnnulla.Visible = False
            FGrid0.Rows(0).Visible = False : FGrid0.Rows(1).Visible = False
            FGrid0.Rows(2).Visible = False : FGrid0.Rows(3).Visible = False
            H = 0

            Dim s As String
            For t As Short = 0 To FGrid1.Rows.Count - 1
                s = FGrid1.Item(0, t).Value
                If s <> "" Then
                    FGrid1.CurrentCell = FGrid1.Item(0, t)
                    GoTo Disponi
                End If
            Next
        End If

        ' While prices are being copied, cancelling must stay possible and row 0 is not offered.
        If CopiaPrezzi(0) <> "" Then
            btnAnnulla.Visible = True
            FGrid0.Rows(0).Visible = False
            H = H / 4 * 3

        Else

            If Not btnAnnulla.Visible Then
                FGrid0.Rows(0).Visible = False
                H = H / 4 * 3

            Else

                ' With internal prices active, no list should look selected, so both selections
                ' are cleared and SelezionaIndice is skipped.
                If Indice = "Prezzi Interni" Then

                    FGrid0.Item(0, 2).Selected = False

                    If FGrid1.CurrentCell IsNot Nothing Then
                        FGrid1.CurrentCell.Selected = False

                        GoTo Disponi
                    End If

                End If

                If FGrid0.CurrentCell IsNot Nothing Then FGrid0.CurrentCell.Selected = False

                If FGrid1.CurrentCell IsNot Nothing Then OldRigo = FGrid1.CurrentCell.RowIndex

                ' Cerca with a non-empty A keeps the current Indice and moves the grid cursor to
                ' its cell.
                SelezionaIndice(, True, Indice)
            End If
        End If

Disponi:
        If Not btnAnnulla.Visible Then btnHelp.Left = btnAnnulla.Left

        ' With no lists, row 3 and the grid are hidden, and H loses another quarter.
        If FGrid1.Rows.Count = 0 Then
            FGrid0.Rows(3).Visible = False : H -= H / 4
            FGrid1.Visible = False
        End If

        FGrid0.Item(0, 3).Selected = False

        ' FGrid1 starts right under the last visible menu row and keeps a 3-pixel bottom margin.
        FGrid1.Top = FGrid0.Top + H
        FGrid1.Height = ClientSize.Height - FGrid1.Top - 3

        FGrid1.BringToFront()

        If FGrid1.Rows.Count = 0 Then Exit Sub

        FSposta.btnPiu.Visible = False

        ' Delete is offered only when cancel is hidden, and never in "insDiretto".
        btnMeno.Visible = Not btnAnnulla.Visible
        If Procedura = "insDiretto" Then btnMeno.Visible = False

        ' The panel sits right of column 0 and below the header, spanning the grid's height minus
        ' 5 pixels.
        FSposta.Left = FGrid1.Columns(0).Width + 1
        FSposta.Top = FGrid1.ColumnHeadersHeight
        FSposta.Height = FGrid1.Height - FSposta.Top - 5
        FSposta.Visible = True
    End Sub

    ''' <summary>
    ''' Fills ListaPrezzari as a flat list of name/version pairs and mirrors it in FGrid1. FileDef
    ''' is created with a default first line if missing. Its second line is a comma list of
    ''' "name/version" items; an item without "/" gets version "1". Example: "A/3,B" gives A, 3, B,
    ''' 1.
    ''' </summary>
    Public Sub LeggeTariffe()
        If Not IO.File.Exists(FileDef) Then
            Dim F As Short = FreeFile()

            FileOpen(F, FileDef, OpenMode.Output)
            PrintLine(F, "5;Capitolato/1" & vbNewLine)
            FileClose(F)
        End If

        Dim S() As String = LeggeScriveFile(FileDef, "", "R", False, Nothing), L As String = S(1), P() As String


        P = S(1).Split(",")
        For t As Short = 0 To P.Length - 1
            ' An empty second line would split into one empty item, so nothing is added.
            If L = "" Then Exit For

            ListaPrezzari.Add(P(t).Split("/")(0))

            If P(t).Contains("/") Then
                ListaPrezzari.Add(P(t).Split("/")(1))
            Else
                ListaPrezzari.Add("1")
            End If
        Next

        Dim PxU As String = Application.StartupPath & "\Prezzari\", NomePXU As String = ""
        Dim DirArray() As String = {}, L1 As Boolean

        FGrid1.Rows.Clear()
        ' Pairs are walked backwards so that two RemoveAt calls drop a name and its version
        ' without shifting the pairs still to visit. Inserting at row 0 keeps the file order.
        ' Names starting with "§" go in column 2, other names in column 0, and the version goes in
        ' column 3.
        For t As Short = ListaPrezzari.Count - 2 To 0 Step -2
            NomePXU = ListaPrezzari(t)
            If Not Directory.Exists(PxU & ListaPrezzari(t)) Then
                ListaPrezzari.RemoveAt(t)
                ListaPrezzari.RemoveAt(t)
                ' L1 marks the list as changed, so it is saved at the end.
                L1 = True

            ElseIf NomePXU.StartsWith("§") Then
                FGrid1.Rows.Insert(0, "", "", NomePXU, ListaPrezzari(t + 1))
            Else
                FGrid1.Rows.Insert(0, NomePXU, "", "", ListaPrezzari(t + 1))
            End If
        Next

        ' With no price-list folder yet (a fresh install opened read-only) there is nothing to list.
        If Not Directory.Exists(PxU) Then Exit Sub
        ' Every subfolder not starting with "#" or "§#" that is missing from the list is appended
        ' with version "1".
        Dim DirInDir() As String = Directory.GetDirectories(PxU), Ind As Short

        For t As Short = 0 To DirInDir.Length - 1
            NomePXU = Path.GetFileName(DirInDir(t))
            If NomePXU.StartsWith("#") Or NomePXU.StartsWith("§#") Then Continue For

            Ind = ListaPrezzari.IndexOf(NomePXU)

            If Ind = -1 Then
                If NomePXU.StartsWith("§") Then
                    FGrid1.Rows.Add("", "", NomePXU, "1")
                Else
                    FGrid1.Rows.Add(NomePXU, "", "", "1")
                End If
                ListaPrezzari.Add(NomePXU) : ListaPrezzari.Add("1")
                L1 = True
            End If

            ' Unit lines from each folder's 0_Unità.txt are pooled into DirArray, except lines
            ' beginning with "aCorpo" and a tab.
            Dim FileU As String = Application.StartupPath & "\Prezzari\" & NomePXU & "\0_Unità.txt"

            If IO.File.Exists(FileU) Then
                S = LeggeScriveFile(FileU, "", "R", True, Nothing)
                Ind = DirArray.Length

                For j As Short = 0 To S.Length - 1
                    If S(j).StartsWith("aCorpo" & vbTab) Then Continue For

                    ReDim Preserve DirArray(Ind)
                    DirArray(Ind) = S(j)
                    Ind += 1
                Next
            End If
        Next

        ' Sorting makes duplicate lines adjacent, so comparing each line with the previous one
        ' drops repeats. Lines are joined with "¥" and the leading one is removed by Mid. Example:
        ' Kg, Kg, Mq gives "Kg¥Mq". CaricaUnitaBase fills the other unit slots first.
        Array.Sort(DirArray) : CaricaUnitaBase() : UnitaMisura(2) = ""
        For j As Short = 0 To DirArray.Length - 1
            NomePXU = DirArray(j)
            If j > 0 AndAlso DirArray(j) = DirArray(j - 1) Then Continue For

            UnitaMisura(2) &= "¥" & DirArray(j)
        Next

        UnitaMisura(2) = Mid(UnitaMisura(2), 2)

        Ind = 0 : NomePXU = ""
        ' The default list is the first row's name, from column 0 or from column 2 when column 0
        ' is empty. Ind records which column becomes current.
        If FGrid1.RowCount > 0 Then NomePXU = FGrid1.Item(0, 0).Value
        If NomePXU = "" And FGrid1.RowCount > 0 Then Ind = 2 : NomePXU = FGrid1.Item(2, 0).Value

        Indice = NomePXU
        PrimoIndice = NomePXU

        If FGrid1.RowCount > 0 Then FGrid1.CurrentCell = FGrid1.Item(Ind, 0)
        ' Column 3 holds versions only for comparison, so it is hidden.
        FGrid1.Columns(1).DefaultCellStyle.BackColor = FGrid1.GridColor
        FGrid1.Columns(3).Visible = False

        S = LeggeScriveFile(FileDef, "", "R", False, Nothing)
        ' The first line of FileDef ends in "/version" for the Capitolato. When the first web
        ' entry's third comma field differs by Val, "#Capitolato" is downloaded again and the
        ' version in S(0) is replaced.
        PxU = S(0).Split("/")(1)

        If ListaPrezzariWeb.Count > 0 Then
            NomePXU = ListaPrezzariWeb(0).Split(",")(2)

            If Val(PxU) <> Val(NomePXU) Then
                CaricaPrezzario("#Capitolato")

                S(0) = S(0).Split("/")(0) & "/" & NomePXU : L1 = True
            End If
        End If


        ' For each row, the entry two places after the name in ListaPrezzariWeb is its web
        ' version. Example: local "2", web "3" gives Val 2 <> 3, so column 3 and the pair in
        ' ListaPrezzari are updated and the list is downloaded again.
        For t As Short = 0 To FGrid1.Rows.Count - 1
            NomePXU = FGrid1.Item(3, t).Value
            PxU = FGrid1.Item(0, t).Value
            If PxU = "" Then PxU = FGrid1.Item(2, t).Value

            Ind = ListaPrezzariWeb.IndexOf(PxU)
            If Ind = -1 Then Continue For

            If Val(NomePXU) <> Val(ListaPrezzariWeb(Ind + 2)) Then
                NomePXU = ListaPrezzariWeb(Ind + 2)
                Ind = ListaPrezzari.IndexOf(PxU)
                ListaPrezzari(Ind + 1) = NomePXU
                FGrid1.Item(3, t).Value = NomePXU
                CaricaPrezzario(PxU) : L1 = True
            End If
        Next

        ' Saves when the second line was in the old format with no "/" anywhere, or when anything
        ' changed above.
        If Not L.Contains("/") Or L1 Then
            FormAvvio.SalvaDefault(1, FGrid1, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Has two modes. With Cerca set, it makes current the row whose column 0 or 2 equals Indice,
    ''' and an empty Indice picks row 0. Without Cerca, it reads Indice from the selected cell and
    ''' returns its row through R. If nothing matches, it falls back to the name in row 0. It does
    ''' nothing when the Prezzari folder is missing or internal prices are active.
    ''' </summary>
    Public Sub SelezionaIndice(Optional ByRef R As Short = -1, Optional ByVal Cerca As Boolean = False, Optional ByVal A As String = "")
        If Not IO.Directory.Exists(Application.StartupPath & "\Prezzari") Then Exit Sub
        If Indice = "Prezzi Interni" Then Exit Sub

        For t As Short = 0 To FGrid1.RowCount - 1
            If Cerca Then
                If A = "" Then Indice = OldIndice

                If Indice = "" Then
                    If FGrid1.Item(0, 0).Value <> "" Then
                        ' Here t becomes a column index (0 or 2). This is harmless because the
                        ' method exits right after.
                        t = 0
                    Else
                        t = 2
                    End If

                    Indice = FGrid1.Item(t, 0).Value
                    FGrid1.CurrentCell = FGrid1.Item(t, 0)

                    Exit Sub

                ElseIf FGrid1.Item(0, t).Value = Indice Then
                    FGrid1.CurrentCell = FGrid1.Item(0, t)
                    Exit Sub

                ElseIf FGrid1.Item(2, t).Value = Indice Then
                    FGrid1.CurrentCell = FGrid1.Item(2, t)
                    Exit Sub
                End If

            Else
                If FGrid1.Item(0, t).Selected Then
                    Indice = FGrid1.Item(0, t).Value
                    R = t

                    Exit Sub

                ElseIf FGrid1.Item(2, t).Selected Then
                    Indice = FGrid1.Item(2, t).Value
                    R = t

                    Exit Sub
                End If
            End If
        Next

        If FGrid1.Item(0, 0).Value <> "" Then
            Indice = FGrid1.Item(0, 0).Value
            FGrid1.CurrentCell = FGrid1.Item(0, 0)

        ElseIf FGrid1.Item(2, 0).Value <> "" Then
            Indice = FGrid1.Item(2, 0).Value
            FGrid1.CurrentCell = FGrid1.Item(2, 0)
        End If
    End Sub

    ''' <summary>
    ''' btnAnnulla and btnHelp overlap the right end of this button. The hand cursor therefore
    ''' appears only left of whichever is visible, and Click ignores presses that show the default
    ''' cursor.
    ''' </summary>
    Private Sub btnPrezzariOnLine_MouseMove(sender As Object, e As MouseEventArgs) Handles btnPrezzariOnLine.MouseMove
        Dim L As Short = btnPrezzariOnLine.Width

        btnPrezzariOnLine.Cursor = Cursors.Default
        If btnAnnulla.Visible Then L = btnAnnulla.Left
        If btnHelp.Visible Then L = btnHelp.Left

        If e.X < L Then btnPrezzariOnLine.Cursor = Cursors.Hand
    End Sub
    ''' <summary>
    ''' An empty list grid is taken as no connection. Otherwise the web-list dialog is anchored at
    ''' this form's offset inside its parent, plus the grandparent's offset and 62 (5*11+7) pixels
    ''' down. When copying prices without a client, the anchor is frmGestioneApertura, moved 4 and 5
    ''' pixels further.
    ''' </summary>
    Private Sub btnPrezzariOnLine_Click(sender As Object, e As EventArgs) Handles btnPrezzariOnLine.Click
        If btnPrezzariOnLine.Cursor = Cursors.Default Then Exit Sub

        If FGrid1.Rows.Count = 0 Then
            MsgBox("Impossibile il collegamento OnLine perchè il computer non è connesso.")
        Else

            Dim Fi = FileTemp, P = Fi, F As Form = ParentForm, FP As Form = F.ParentForm, L, T As Short
            Dim Pt As Point

            L = 0 : T = 5 * 11 + 7

            If CopiaPrezzi(0) <> "" And Cliente = "" Then

                F = frmGestioneApertura

                L += 4 : T += 5
            End If

            Pt = New Point(F.Left + Left + L, F.Top + Top + T)

            If FP IsNot Nothing Then
                Pt.X += FP.Left
                Pt.Y += FP.Top
            End If

            frmListaPrezzariWeb.P = Pt
            frmListaPrezzariWeb.ShowDialog()
        End If

    End Sub
    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        Dim S As String

        S = "Utilizzare le freccette per asegnare ai Prezzari l'ordine desiderato, per allocare ai primi posti, per una selezione più veloce, quelli che si utilizzano più di frequente."
        S &= vbNewLine & "N.B.: Il primo Prezzario in lista (Ufficiale o Utente) sarà il Prezzario di default, cioè quello che sarà visualizzato per primo nelle specifiche procedure."

        MsgBox(S)
    End Sub

    ''' <summary>
    ''' A Nothing sender marks the internal call made after the index changed. The indexes are then
    ''' refreshed against OldIndice and the search is cancelled, except when going from a "§#" index
    ''' to a "#" prezzario label. Close only hides the form.
    ''' </summary>
    Private Sub btnAnnulla_Click(sender As Object, e As EventArgs) Handles btnAnnulla.Click

        If sender Is Nothing Then
            If Not (Indice.StartsWith("§#") AndAlso
                frmGestioneIndici.lbPrezzario.Text.StartsWith("#")) Then
                frmGestioneArticoli.AggiornaIndici(Me, OldIndice)
                frmGestioneArticoli.AnnullaRicerca(-1)
            End If
        End If

        Me.Close()
    End Sub

    Private Sub Label2_Click(sender As Object, e As EventArgs) Handles Label2.Click

    End Sub

    ''' <summary>
    ''' Handles the menu rows: 0 is not available; 1 opens the analysis archive, which needs the
    ''' Prezzari folder; 2 opens internal prices; 3 reselects from the list grid. Afterwards, if
    ''' cancel is hidden, management is opened. Otherwise the form closes, and the menu is rebuilt
    ''' when the kind of index changes.
    ''' </summary>
    Private Sub FGrid0_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles FGrid0.CellMouseDown
        ' Lb is never shown; its Text carries the command word to ClicMenu.
        Dim R As Short = e.RowIndex, Lb As New Label, OldPrefisso As String = Indice

        If R = 0 Then
            MsgBox("Opzione non disponibile")
            Exit Sub

        ElseIf R = 1 Then

            If Not IO.Directory.Exists(Application.StartupPath & "\Prezzari") Then
                MsgBox("L'Archivio non è disponibile perchè viene generato nella cartella dei Prezzari che non esiste.")
                Exit Sub
            End If

            If Indice = "§#ArchivioAnalisi" Then Exit Sub
            Indice = "§#ArchivioAnalisi"
            ' For the archive, FaseDiAvvio is set to 3.
            FaseDiAvvio = 3

        ElseIf R = 2 Then

            ' Picking internal prices again just closes.
            If Indice = "Prezzi Interni" Then
                btnAnnulla_Click(btnAnnulla, Nothing)
                Exit Sub

            ElseIf CopiaPrezzi(0) <> "" Then
                CopiaPrezzi(2) = "interni"
                Indice = "Prezzi Interni"
                ' While copying prices, the copy is completed from internal prices and the method
                ' ends.
                frmGestioneArticoli.CambiaMenu(1, False)
                Me.Controls.Remove(frmGestioneIndici)
                frmGestioneArticoli.CopiaArticoli()

                frmGestioneArticoli.AbilitaOggetti(True)
                Exit Sub

            Else

                Indice = "Prezzi Interni"
                Lb.Text = "prezziinterni" : FaseDiAvvio = 0

                If Cliente = "" Then
                    frmGestionePrezzari.ClicMenu(Lb, Nothing)
                    FaseDiAvvio = 3
                Else
                    frmGestioneArticoli.btnApreArticolo_Click(Me, Nothing)
                End If

                Exit Sub
            End If

        Else

            ' Clearing Indice makes SelezionaIndice read the name from the selected list cell, or
            ' fall back to row 0.
            Indice = ""
            SelezionaIndice()

        End If

        If Not btnAnnulla.Visible Then
            frmGestioneIndici.PopolaGrigliaIndice("", Nothing, False)
            ' FaseDiAvvio is 3 without a client and 0 with one.
            FaseDiAvvio = 3 : If Cliente <> "" Then FaseDiAvvio = 0

            Lb.Text = "gestione"
            frmGestionePrezzari.ClicMenu(Lb, Nothing)
            Exit Sub
        End If

        ' If the same index was picked again, the form simply closes.
        If Indice = OldPrefisso Then
            btnAnnulla_Click(btnAnnulla, Nothing)
            Exit Sub

        ElseIf Cliente = "" Then
            FaseDiAvvio = 3

        Else
            FaseDiAvvio = 0
        End If

        btnAnnulla_Click(Nothing, Nothing)

        If CopiaPrezzi(0) <> "" Then
            frmGestioneArticoli.CambiaMenu(2, False)
            Exit Sub
        End If

        ' The menu is rebuilt only when the index crosses between plain lists and the special
        ' group ("Prezzi Interni" or "§" names), or moves between "Prezzi Interni" and a "§" name.
        ' Example: "A" to "B" exits with no rebuild, while "A" to "§X" rebuilds.
        If (OldPrefisso <> "Prezzi Interni" And Not OldPrefisso.StartsWith("§")) AndAlso
            (Indice = "Prezzi Interni" Or Indice.StartsWith("§")) Then
            'OK

        ElseIf (OldPrefisso = "Prezzi Interni" Or OldPrefisso.StartsWith("§")) AndAlso
            (Indice <> "Prezzi Interni" And Not Indice.StartsWith("§")) Then
            'OK

        ElseIf OldPrefisso = "Prezzi Interni" And Indice.StartsWith("§") Then
            'OK

        ElseIf OldPrefisso.StartsWith("§") And Indice = "Prezzi Interni" Then
            'OK

        Else
            Exit Sub
        End If

        frmGestioneArticoli.CambiaMenu(0, False)
    End Sub

    ''' <summary>
    ''' Also called with Nothing from btnMeno, and then uses the current row. The name comes from
    ''' column 0 or 2, and the filled cell becomes current. If lbMenu is set, the name is only
    ''' written there. Otherwise a changed name reloads the index grid and selects its current row.
    ''' </summary>
    Public Sub FGrid1_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles FGrid1.CellMouseUp
        If e IsNot Nothing Then If e.RowIndex = -1 Then Exit Sub

        If btnAnnulla.Visible Then
            If FGrid0.CurrentCell IsNot Nothing Then FGrid0.CurrentCell.Selected = False

        Else

            Dim Rg As Short = -1, N As String, N1 As String

            If e IsNot Nothing Then
                Rg = e.RowIndex

            Else
                Rg = FGrid1.CurrentCell.RowIndex
            End If

            N = FGrid1.Item(0, Rg).Value : N1 = FGrid1.Item(2, Rg).Value

            If N = "" Then FGrid1.CurrentCell = FGrid1.Item(2, Rg)
            If N1 = "" Then FGrid1.CurrentCell = FGrid1.Item(0, Rg)
            If N = "" Then N = N1

            If lbMenu IsNot Nothing Then
                ' Clearing first means writing N is always a change of text, even when the name is
                ' unchanged.
                lbMenu.Text = ""
                lbMenu.Text = N

                Exit Sub
            End If

            If Indice = N Then Exit Sub

            Indice = N
            frmGestioneIndici.PopolaGrigliaIndice("", Nothing, True)
            frmGestioneIndici.FGrid1.Rows(frmGestioneIndici.FGrid1.CurrentCell.RowIndex).Selected = True
        End If
    End Sub
    Private Sub FGrid1_KeyDown(sender As Object, e As KeyEventArgs) Handles FGrid1.KeyDown
        ' All keys are swallowed, so the keyboard cannot move the selection in the list grid.
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Selecting the blank cell of a row is undone. This is skipped while hidden or with a single
    ''' row.
    ''' </summary>
    Private Sub FGrid1_SelectionChanged(sender As Object, e As EventArgs) Handles FGrid1.SelectionChanged
        If Not Visible Or FGrid1.RowCount = 1 Or FGrid1.CurrentCell Is Nothing Then Exit Sub

        Dim C As Short = FGrid1.CurrentCell.ColumnIndex, R As Short = FGrid1.CurrentCell.RowIndex

        If FGrid1.Item(C, R).Value = "" Then FGrid1.Item(C, R).Selected = False
    End Sub

    ''' <summary>
    ''' Downloads Prezzari/&lt;A&gt;.Zip through clsGestioneFTP into FileTemp and unpacks it into
    ''' the list folder. A leading "#" becomes "0_" for the remote name and is put back afterwards.
    ''' A comma-separated A uses its first field as the name. With Flag set, A must appear in
    ''' ListaPrezzariWeb, otherwise Flag is cleared and nothing happens.
    ''' </summary>
    Public Sub CaricaPrezzario(ByVal A As String, Optional ByRef Flag As Boolean = False)
        Dim B As Short = ListaPrezzariWeb.IndexOf(A)
        If Flag And B = -1 Then Flag = False : Exit Sub

        Dim C As String = A.Substring(0, 1), Nfile As String, DirAtt As String

        If C = "#" Then A = A.Replace("#", "0_")

        If A.Contains(",") Then
            NuovoPrezzario = A.Split(",")(0) & "/" & A.Split(",")(2)
            A = A.Split(",")(0)
        End If

        Nfile = FileTemp
        File.Delete(Nfile)

        Dim Ftp As clsGestioneFTP = New clsGestioneFTP(Nothing, "download", "d", Nfile, "Prezzari/" & A & ".Zip")

        ' The code treats a download as failed when Nfile no longer equals FileTemp.
        If Nfile <> FileTemp Then
            If Flag Then Indice = ""
            Exit Sub
        End If

        If C = "#" Then A = A.Replace("0_", "#")

        DirAtt = Application.StartupPath & "\Prezzari\"
        ' Example: "#Capitolato" becomes "Capitolato" and unpacks under the startup folder, not
        ' under Prezzari.
        If A.EndsWith("Capitolato") Then
            A = A.Substring(1)
            DirAtt = Application.StartupPath & "\"
        End If

        CreaDirectory(DirAtt)
        DirAtt = DirAtt & A

        ' The old folder is removed first, so files dropped in the new version do not linger.
        If Directory.Exists(DirAtt) Then Directory.Delete(DirAtt, True)

        Using zip1 As ZipFile = New ZipFile(Nfile)
            ' Here, we extract every entry, but we could extract based
            ' on entry name, size, date, etc.
            Dim e As ZipEntry
            For Each e In zip1
                ' The True argument makes extraction overwrite files with the same name.
                e.Extract(DirAtt, True)
            Next
        End Using
        File.Delete(Nfile)

        If Flag Then
            ' A list downloaded again (its newer version) takes the place of its old row.
            If ListaPrezzari.IndexOf(Indice) > -1 Then ListaPrezzari.RemoveRange(ListaPrezzari.IndexOf(Indice), 2)
            For Each Rw As DataGridViewRow In FGrid1.Rows
                If Rw.Cells(0).Value = Indice Then FGrid1.Rows.Remove(Rw) : Exit For
            Next
            ' The row and the ListaPrezzari pair go back at the top with the web version from
            ' position B+2, and the grid is saved.
            FGrid1.Rows.Insert(0, Indice, "", "", ListaPrezzariWeb(B + 2))
            ListaPrezzari.Insert(0, ListaPrezzariWeb(B + 2)) : ListaPrezzari.Insert(0, Indice)
            FormAvvio.SalvaDefault(1, FGrid1, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Removes the current list row. The same index, or the last row when the end was removed,
    ''' becomes current and is handled by FGrid1_CellMouseUp. An empty grid stops after removal.
    ''' </summary>
    Private Sub btnMeno_Click(sender As Object, e As EventArgs) Handles btnMeno.Click
        Dim R As Short, S As String = ""

        R = FGrid1.CurrentCell.RowIndex
        S = FGrid1.Item(0, R).Value

        If S = "" Then S = FGrid1.Item(2, R).Value

        Indice = Indice
        FGrid1.Rows.RemoveAt(R)
        If R > FGrid1.Rows.Count - 1 Then R = FGrid1.Rows.Count - 1
        If R = -1 Then Exit Sub

        S = FGrid1.Item(0, R).Value
        If S = "" Then S = FGrid1.Item(2, R).Value
        FGrid1.CurrentCell = FGrid1.Item(0, R)

        FGrid1_CellMouseUp(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Builds unit tables as "code tab description" items joined by "¥". Slot 0 holds extra units,
    ''' slot 1 the basic ones, and slot 3 the lines of Gruppi\Unità.txt, where available.
    ''' LeggeTariffe fills slot 2 after calling this.
    ''' </summary>
    Private Sub CaricaUnitaBase()
        Dim S As String = ""

        S = "1/2ql" & vbTab & "Per ogni mezzo quintale"
        S &= "¥Cmc" & vbTab & "Per ogni centimetro cubo"
        S &= "¥Cmq" & vbTab & "Per ogni centimetro quadro"
        S &= "¥Coppie" & vbTab & "Per ogni coppia"
        S &= "¥Dm" & vbTab & "Per ogni decimentro"
        S &= "¥Dmc" & vbTab & "Per ogni decimentro cubo"
        S &= "¥F.te" & vbTab & "Per ogni fermata"
        S &= "¥G.nate" & vbTab & "Per ogni giornata"
        S &= "¥Giunti" & vbTab & "Per ogni giunto"
        S &= "¥Kca/h" & vbTab & "Per ogni chilocaloria per ora"
        S &= "¥Lt" & vbTab & "Per ogni litro"
        S &= "¥Mc/km" & vbTab & "Per ogni metro cubo per chilometro"
        S &= "¥Mc/vp" & vbTab & "Per ogni metro cubo vuoto per pieno"
        S &= "¥Mc/mese" & vbTab & "Per ogni metro cubo per mese o frazione"
        S &= "¥Ml/cm" & vbTab & "Per ogni metro lineare per centimetro"
        S &= "¥Ml/mese" & vbTab & "Per ogni metro lineare per mese o frazione"
        S &= "¥Mq/cm" & vbTab & "Per ogni metro quadrato per centimetro"
        S &= "¥Mq/mese" & vbTab & "Per ogni metro quadrato per mese o frazione"
        S &= "¥N/mese" & vbTab & "Per ogni unità per mese o frazione"
        S &= "¥Ore" & vbTab & "Per ogni ora o frazione"
        S &= "¥Q.li" & vbTab & "Per ogni quintale"
        S &= "¥T" & vbTab & "Per ogni tonnellata"
        S &= "¥W" & vbTab & "Per ogni watt di emissione termica"

        UnitaMisura(0) = S : S = "N" & vbTab & "Per ogni unità"
        S &= "¥Cm" & vbTab & "Per ogni centimetro"
        S &= "¥Ml" & vbTab & "Per ogni metro lineare"
        S &= "¥Mq" & vbTab & "Per ogni metro quadrato"
        S &= "¥Mc" & vbTab & "Per ogni metro cubo"
        S &= "¥Kg" & vbTab & "Per ogni chilogrammo"

        UnitaMisura(1) = S : S = Application.StartupPath & "\Gruppi\Unità.txt"
        Dim S1 As String = ""
        UnitaMisura(3) = ""
        If IO.File.Exists(S) Then
            LeggeScriveFile(S, S1, "R", True, Nothing)
            ' S1 receives the file's text, and its CrLf line breaks become "¥" separators.
            UnitaMisura(3) = S1.Trim.Replace(vbCrLf, "¥")
        End If
    End Sub


End Class
