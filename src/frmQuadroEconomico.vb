Public Class frmQuadroEconomico
    'Public le sottoporrà a Form principale per le modifiche (in grado di richiamare le routine del Form padre)
    Public Delegate Sub D_GestioneCelle(ByVal C As Short, ByVal R As Short)
    'Public le sottoporrà a Form principale per le modifiche (in grado di richiamare le routine del Form padre)
    Public Delegate Sub D_CaratteriSpeciali(ByVal e As System.Windows.Forms.KeyEventArgs, _
                                                                          ByVal p1 As System.Windows.Forms.KeyPressEventArgs, _
                                                                          ByVal DC As String)
    ''' <summary>
    ''' Signature of the callback frmListe uses to report a picked row; TriangoloGiu binds it to
    ''' GestioneLista, which treats R = -1 as removing the reference.
    ''' </summary>
    Public Delegate Sub D_GestioneLista(ByVal G As System.Windows.Forms.DataGridView, ByVal R As Short)
    Dim iArtC As Short
    ''' <summary>
    ''' LavoriP, BaseAstaP and BaseAstaD are filled by ImportoBaseAsta: chapter A total, that total
    ''' less labour, and a sentence on the labour cost's origin.
    ''' </summary>
    Dim LavoriP As String
    Dim BaseAstaP As String
    Dim BaseAstaD As String
    Dim Sposta As Boolean
    Dim RigoSel As Short = -1
    ''' <summary>
    ''' Last cell GestioneCelle made current for editing.
    ''' </summary>
    Private OldCella As DataGridViewCell
    ''' <summary>
    ''' Data file of the current client; CaricaQuadroEconomico replaces it with the default group
    ''' file when no client is set, and SalvaQuadro writes to whatever it holds.
    ''' </summary>
    Private NomeFile As String = MieVariabili.Cliente & "_Qdr"
    ''' <summary>
    ''' Either "progetto" or "variante", read through TipoFile at load; it decides chapter A's
    ''' title, which rows are shown and whether the discount rows appear.
    ''' </summary>
    Private tQuadro As String = "progetto"
    ''' <summary>
    ''' In-place editor shared by the grid and lbImportoOpera; it calls back through the delegates
    ''' assigned in New.
    ''' </summary>
    Dim FEdit As New FormEdit
    ''' <summary>
    ''' Side menu whose controls are routed to ClicMenu and whose save and cancel labels are handed
    ''' to FEdit.
    ''' </summary>
    Dim FMenu As New formMenu
    ''' <summary>
    ''' Row index of the chapter B header: rows 0 to 9 are chapter A, built by PrimiRighiQuadro, and
    ''' every saved or user row sits below it. AnteprimaDiStampa moves it temporarily so Rinumera
    ''' and CodiceRiferimento work on the print grid, then restores it.
    ''' </summary>
    Dim RigoB As Short = 10
    ''' <summary>
    ''' Print copy of FGrid1, rebuilt on each STAMPA and placed over it; its columns 0, 5 and 6 are
    ''' removed before RTF output.
    ''' </summary>
    Dim FGrid2 As New DataGridView
    ''' <summary>
    ''' One indent step: item descriptions get one and sub-item descriptions two, added on load and
    ''' stripped again by the trim in SalvaQuadro.
    ''' </summary>
    Dim SpF As String = Space(5)
    ''' <summary>
    ''' Indent last applied by the loaders or by GestioneCelle, which passes it on to FEdit.
    ''' </summary>
    Friend Sp As String

    Public Sub New()
        InitializeComponent()
        ' The editor's callbacks are hooked before anything can be edited, so FEdit can reach
        ' GestioneCelle and CaratteriSpeciali.
        FEdit.GestioneCelle = New D_GestioneCelle(AddressOf GestioneCelle)
        FEdit.CaratteriSpeciali = New D_CaratteriSpeciali(AddressOf CaratteriSpeciali)
        ' Column 0 holds only the index of the referenced row plus an optional "*", so it is kept
        ' out of sight.
        FGrid1.Columns(0).Visible = False

        ' In read-only mode the available amount and Panel2 cannot be used.
        lbImportoOpera.Enabled = Not MieVariabili.SoloLettura
        Panel2.Enabled = lbImportoOpera.Enabled
    End Sub

    Private Sub frmQuadroEconomico_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FGrid1.DoubleBuffered(True)
        ' tQuadro must be set before CaricaQuadroEconomico because PrimiRighiQuadro and the
        ' old-format loader branch on it; without a client it stays "progetto".
        If MieVariabili.Cliente <> "" Then tQuadro = TipoFile("")
        CaricaQuadroEconomico()
        CambiaMenu()
        FGrid1.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        FGrid1.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        FGrid1.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

        ' The font Fonte leaves in Fnt is applied to column 6, the reference code column.
        Fonte(0, 9, 1, 0, 0)
        FGrid1.Columns(6).DefaultCellStyle.Font = Fnt
        ' Percentages and amounts in columns 5, 7, 8 and 9 are right-aligned; column 6 keeps the
        ' centered default because it holds a code.
        For I As Short = 5 To FGrid1.ColumnCount - 1
            If I = 6 Then Continue For
            FGrid1.Columns(I).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Next

        Me.Size = New Size(1600, 900)
        PosizionaForm(Me)
        CenterToScreen()
        ' Called with no event data so the editor opens on the description of the first chapter B
        ' row.
        FGrid1_CellMouseUp(FGrid1, Nothing)
    End Sub
    Private Sub frmQuadroEconomico_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If SoloLettura Or NoModifiche Then
        ElseIf FMenu.lbSalva.Enabled = True Then
            Stop
        End If
        ' The form is disposed on every close, so showing it again needs a new instance.
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Rebuilds the side menu: each VetMenu entry becomes a control in FMenu, read-only mode swaps
    ''' in a shorter list, and every control gets ClicMenu as click handler. With I = 0, which every
    ''' caller here passes, Panel1 with the insertion labels is also moved into the menu.
    ''' </summary>
    Private Sub CambiaMenu(Optional ByVal I As Short = 0)
        Dim XM As Short = FGrid1.Left - 1
        Dim YM As Short = 0
        Dim StrT As String = ""
        FMenu.AzzeraMenu(Nothing)
        Dim VetMenu() As String = {"C H I U D I|30", "[btn9]S A L V A", "[btn9]ANNULLA MODIFICHE", ".Sicurezza e Mano d'Opera|25", "..[/§]Quadri Utente", "-Salva come ...", ".-Carica da Archivio", "..[9]Elimina il Rigo Selezionato|25", "..[10/§]Inserimento Voce:", "|60", "|10", "...STAMPA", "..."}
        If SoloLettura = True Or NoModifiche = True Then VetMenu = {"..[10Y^]SOLO LETTURA|30", "..C H I U D I|30", "..STAMPA|30", "..|0"}
        MieVariabili.CreaOggetto(FMenu, Me, 0, 0, XM, Me.ClientSize.Height, 0, "LTB", 1, 0)
        FMenu.CreaListaMenu(VetMenu, 0)

        '---------Creare tuttu le opzioni per l'oggeto FEdit
        FEdit.btnSalva = FMenu.lbSalva
        FEdit.btnAnnulla = FMenu.lbAnnulla
        Panel1.BackColor = FMenu.BackColor
        If I = 0 Then
            FMenu.Controls.Add(Panel1)
            Panel1.BringToFront()
            ' Right under "Inserimento Voce:", in the room the menu leaves above STAMPA.
            Panel1.Top = FMenu.Controls.Cast(Of Control).First(Function(c) c.Text = "Inserimento Voce:").Bottom
        End If
        ' The insertion labels are only shown when editing is allowed.
        If SoloLettura = True Or NoModifiche = True Then
            Panel1.Visible = False
        Else
            Panel1.Visible = True
        End If
        ' Every menu control, Panel1 included once added, is routed to ClicMenu, which turns the
        ' clicked control into a command word.
        For Each ctr As Control In FMenu.Controls
            AddHandler ctr.Click, AddressOf Me.ClicMenu
        Next

    End Sub
    ''' <summary>
    ''' Hover feedback for the three insertion labels: the label under the pointer turns silver with
    ''' a hand cursor; the Static variable keeps the last hovered label between calls.
    ''' </summary>
    Private Sub lbElemento1_MouseMove(ByVal sender As Object, _
                                             ByVal e As System.Windows.Forms.MouseEventArgs) _
                                             Handles lbElemento3.MouseMove, lbElemento2.MouseMove, lbElemento1.MouseMove
        Static al = Nothing
        If al Is Nothing Then al = sender
        If sender.Name <> al.Name Then
            With sender
                .Cursor = Cursors.Default
                .BackColor = .Parent.BackColor
            End With
        End If
        With sender
            .Cursor = Cursors.Hand
            .BackColor = Color.Silver
        End With
        al = sender

    End Sub
    ''' <summary>
    ''' Restores the parent's background when the pointer leaves, undoing the MouseMove highlight.
    ''' </summary>
    Private Sub lbElemento1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) _
         Handles lbElemento3.MouseLeave, lbElemento2.MouseLeave, lbElemento1.MouseLeave
        Dim Ctr As Label = sender

        With Ctr
            .BackColor = .Parent.BackColor
        End With

    End Sub
    ''' <summary>
    ''' Dispatches a menu click by the command word formMenu.txtMenu derives from the clicked
    ''' control; controls painted yellow are ignored. "salva" and "annulla" must match exactly while
    ''' "salvacome" and "caricada" are matched by prefix, so the exact test on "salva" does not
    ''' catch "salvacome".
    ''' </summary>
    Public Sub ClicMenu(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Cl As Color
        Cl = sender.BackColor
        If Cl = Color.Yellow Then Exit Sub

        Dim C As String
        Dim P As String = ""
        Dim PT As Short = 1
        Dim R As Short
        C = formMenu.txtMenu(sender, -1, "")

        R = FGrid1.CurrentCell.RowIndex
        If C = "chiudi" Or C.StartsWith("menu") Then
            Me.Close()
            Exit Sub
        ElseIf C = "salva" Then
            SalvaQuadro()
        ElseIf C.StartsWith("sic") Then
            frmDatiGenerali.Index = 2
            frmSicurezza.SicSoloLettura = True
            frmDatiGenerali.ShowDialog()
        Else
            If C.StartsWith("elimina") Then
                EliminaRigo()
            End If
            ' Cancelling only switches back from the print copy to the editable grid and rebuilds
            ' the menu; it does not reload the file.
            If C = "annulla" Then
                FGrid1.Visible = True
                FGrid2.Visible = False
                CambiaMenu()
            End If
            ' Both archive commands open a context menu of the quadroutente*.txt files beside the
            ' clicked control.
            If C.StartsWith("salvacome") Then
                GestioneQuadri(sender, "salva")
            End If

            If C.StartsWith("caricada") Then
                GestioneQuadri(sender, "carica")
            End If

            ' The editor is hidden and the base-auction figures refreshed before the print grid is
            ' built and exported.
            If C = "stampa" Then
                FEdit.Visible = False
                ImportoBaseAsta()
                AnteprimaDiStampa()
            End If


        End If


    End Sub
    ''' <summary>
    ''' Deletes the current chapter B row after refusing chapter headers, chapter A rows, supplied
    ''' rows marked "*" and items that still have sub-items. Rows referencing it are cleared after
    ''' confirmation, then Rinumera shifts numbers and references below and CalcolaRighi recomputes
    ''' all amounts.
    ''' </summary>
    Private Sub EliminaRigo()
        Dim R As Short = FGrid1.CurrentCell.RowIndex
        Dim Rf As Short = -1
        ' A non-empty column 1 means a chapter header.
        If FGrid1(1, R).Value <> "" Then
            MsgBox("Questo rigo non può essere eliminato.")
            Exit Sub
        End If
        If R < RigoB Then
            MsgBox("I righi relativi al Capitolo ""A"" non possono essere eliminati perchè definiti dal Programma.")
            Exit Sub
        End If

        Dim Stk As String = FGrid1(0, R).Value
        If Stk Is Nothing Then Stk = ""
        If Stk.Contains("*") Then
            MsgBox("I righi in rosso, aggiunti di default dal Programma, non possono essere eliminati.")
            Exit Sub
        End If
        ' An item followed by a sub-item row still owns sub-items, which must be deleted first.
        If FGrid1(2, R).Value <> "" And FGrid1(3, R + 1).Value <> "" Then
            MsgBox("Per eliminare questo rigo occorre prima rimuovere le voci ad esso associate.")
            Exit Sub
        End If

        ' Deleting the last sub-item of a group moves the selection afterwards to the row above,
        ' instead of onto the following item.
        If FGrid1(3, R).Value <> "" And FGrid1(3, R + 1).Value = "" Then
            Rf = R - 1
        End If
        Dim Tp As Short
        ' Scans from the bottom up to R for rows whose column-0 reference is R; the user may
        ' cancel, otherwise each such row loses its reference, percentage, code and amounts.
        For I As Short = FGrid1.RowCount - 1 To R Step -1
            If Val(FGrid1(0, I).Value) = R Then
                Stk = "Attenzione. Il rigo selezionato rappresenta un Riferimento Percentuale per una successiva voce di questo Quadro." & vbCrLf
                Stk = Stk & "Vuoi veramente eliminarlo?"
                If MsgBox(Stk, MsgBoxStyle.YesNo) = vbNo Then
                    Exit Sub
                Else
                    Stk = FGrid1(0, R).Value
                    If Stk Is Nothing Then Stk = ""
                    If Stk.Contains("*") Then Stk = "*" Else Stk = ""
                    FGrid1(0, I).Value = Stk
                    FGrid1(5, I).Value = ""
                    FGrid1(6, I).Value = ""
                    FGrid1(7, I).Value = ""
                    FGrid1(8, I).Value = ""
                End If
            End If
        Next
        ' Tp tells Rinumera what to renumber: 2 for item numbers, 3 for the sub-item numbers that
        ' followed in the same group.
        Tp = 3
        If FGrid1(2, R).Value <> "" Then Tp = 2
        FGrid1.Rows.RemoveAt(R)
        ' R - 1 with Mn = -1 makes Rinumera decrement numbers from the row now at R and move later
        ' references down by one. Example: deleting item B.5 at row 20 turns B.6 into B.5 and a
        ' reference to row 25 into 24.
        Rinumera(R - 1, 1, -1, Tp, -1)
        If Rf > -1 Then R = Rf
        CalcolaRighi()
        If SoloLettura = True Or NoModifiche = True Then Exit Sub
        FEdit.CellaGrigliaAttiva(4, R)
    End Sub
    ''' <summary>
    ''' Rebuilds the grid: PrimiRighiQuadro creates rows 0 to RigoB, then each saved chapter B row
    ''' is appended below. A first line starting with Chr(1) marks the older layout, which
    ''' CaricaQuadroEconomicoOld converts before a red "Per Arrotondamento" row is added.
    ''' CalcolaRighi runs last so derived amounts and totals match the loaded data.
    ''' </summary>
    Private Sub CaricaQuadroEconomico()
        Dim S As String
        Dim I As Short
        Dim A As Short
        Dim R As Short
        Dim Nuovo As Boolean
        Dim Fl As Short = FreeFile()
        Dim NomF As String = NomeFile
        ' Without a client the shared default under Gruppi is used, created with the built-in item
        ' list when missing.
        If MieVariabili.Cliente = "" Then NomF = Application.StartupPath & "\Gruppi\Autonomo_Qdr"
        If System.IO.File.Exists(NomF) = False Then
            CreaDefGruppi("_Qdr", NomF)
        End If
        ' NomeFile is updated so SalvaQuadro writes to the same file that was read.
        NomeFile = NomF


        '1------------------------------
        FGrid1.RowCount = 0
        ' Rows are cleared first so chapter A and the B header land at rows 0 to RigoB, keeping
        ' saved column-0 references, which are absolute row indices, valid.
        PrimiRighiQuadro()

        FileOpen(Fl, NomF, OpenMode.Input)
        S = LineInput(Fl)
        If S.StartsWith(Chr(1)) Then
            CaricaQuadroEconomicoOld(S, Fl)
            Nuovo = True
        Else
            ' Current layout: the first line is the available amount, then one tab-separated row
            ' per line until a blank line or end of file.
            lbImportoOpera.Text = S
            Do While EOF(Fl) = False
                S = LineInput(Fl)
                If S.Trim = "" Then Exit Do
                FGrid1.Rows.Add(S.Split(vbTab))
                A = FGrid1.RowCount - 1
                ' Descriptions are stored without indent; items get one SpF and sub-items two.
                ' Example: a sub-item saved as "Rilievi" shows as ten spaces plus "Rilievi".
                If FGrid1(2, A).Value <> "" Then
                    Sp = SpF
                    FGrid1(4, A).Value = Sp + FGrid1(4, A).Value
                End If
                If FGrid1(3, A).Value <> "" Then
                    Sp = SpF & SpF
                    FGrid1(4, A).Value = Sp + FGrid1(4, A).Value
                End If
                ' Only a bare "*" turns the description red here, so a supplied row that also
                ' carries a reference, such as "15*", keeps its colour.
                If FGrid1(0, A).Value = "*" Then FGrid1(4, A).Style.ForeColor = Color.Red
            Loop
        End If
        ' The added row takes the number after the last numbered item found from the bottom.
        ' Example: if that item is 14, the new row becomes item 15.
        If Nuovo = True Then
            R = FGrid1.RowCount - 1
            For I = R To 0 Step -1
                If Val(FGrid1(2, I).Value) > 0 Then
                    R = FGrid1(2, I).Value + 1
                    Exit For
                End If
            Next
            FGrid1.Rows.Add("*", "", R.ToString, "", SpF & "Per Arrotondamento")
            FGrid1(4, FGrid1.Rows.Count - 1).Style.ForeColor = Color.Red
        End If
        ' Row 0 and the B header share the font Fonte prepares here.
        Fonte(0, 8, 1, 0, 0)
        FGrid1.Rows(0).DefaultCellStyle.Font = Fnt
        FGrid1.Rows(RigoB).DefaultCellStyle.Font = Fnt
        FileClose(Fl)

        CalcolaRighi()
    End Sub
    ''' <summary>
    ''' Converts the older layout: lines up to the chapter B header are skipped, later lines become
    ''' rows, and old numeric references in column 6 are turned into row indices in column 0. Column
    ''' 0 serves as scratch meanwhile, first "old number/row index", then with "-" and the
    ''' referenced row appended, before being cut back to the row index plus an optional "*".
    ''' </summary>
    Private Sub CaricaQuadroEconomicoOld(ByVal A As String, ByVal Fl As Short)
        Dim Ok As Boolean = True
        Dim I As Short
        Dim S As String
        Dim J As Short = 1
        Dim R As Short = 0
        Dim Rg As Short

        ' The Chr(1) marker is dropped; the rest of the first line is the available amount.
        lbImportoOpera.Text = A.Substring(1)

        Do While EOF(Fl) = False
            S = LineInput(Fl)
            ' Everything before the B header in the old file is chapter A, which PrimiRighiQuadro
            ' has already rebuilt.
            If S.Contains("B" & vbTab & vbTab & vbTab & "SOMME A DISPOSIZIONE DELL'AMMINISTRAZIONE:") = True Then
                Ok = False
                Continue Do
            End If
            If Ok = True Then Continue Do
            If S.Contains("contensiosi") Then S = S.Replace("contensiosi", "contenziosi")
            FGrid1.Rows.Add(S.Split(vbTab))
            Rg = FGrid1.RowCount - 1

            If FGrid1(2, Rg).Value <> "" Then
                Sp = SpF
                FGrid1(4, Rg).Value = Sp + FGrid1(4, Rg).Value
            End If
            If FGrid1(3, Rg).Value <> "" Then
                Sp = SpF & SpF
                FGrid1(4, Rg).Value = Sp + FGrid1(4, Rg).Value
            End If


            A = FGrid1(0, Rg).Value
            If A Is Nothing Then A = ""
            A = A.Trim
            ' The "*" marker is moved to column 1 for now and restored to column 0, with red text,
            ' in the last loop.
            If A.Contains("*") Then
                A = A.Replace("*", "").Trim
                FGrid1(1, FGrid1.RowCount - 1).Value = "*"
            End If
            FGrid1(0, FGrid1.RowCount - 1).Value = A
            If R = 0 Then R = Val(A)
            ' Example: old number 12 on grid row 15 becomes "12/15".
            FGrid1(0, FGrid1.RowCount - 1).Value = A & "/" & (FGrid1.RowCount - 1).ToString

        Loop
        ' Old column 6 held a number: 1 meant chapter A, 2 meant A.1, and any other value is the
        ' old number of a chapter B row, looked up upward and replaced by that row's index while
        ' CodiceRiferimento writes the display code.
        For I = RigoB + 1 To FGrid1.RowCount - 1
            J = Val(FGrid1(6, I).Value)
            If J = 0 Then Continue For
            If J = 1 Then
                FGrid1(6, I).Value = "A"
            ElseIf J = 2 Then
                FGrid1(6, I).Value = "A.1"
            Else
                For R = I To RigoB + 1 Step -1
                    A = FGrid1(0, R).Value
                    Dim SSF() As String = A.Split("/"c)
                    If A.Contains("/") Then A = SSF(0)
                    ' Example: row 20 holding "9/20" with J = 12 finds row 15's "12/15", so its
                    ' column 6 gets 15 and its column 0 becomes "9/20-15".
                    If J = Val(A) Then
                        FGrid1(6, I).Value = SSF(1)
                        CodiceRiferimento(I, Val(SSF(1)), Nothing, True)
                        Exit For
                    End If
                Next
            End If
        Next
        ' Clean-up: rows without a resolved reference lose column 0; A.1 points to row 0 for a
        ' project or row 1 for a variant; otherwise only the part after "-" stays. An "A" code
        ' needs no index because CalcolaRighi maps it to row 0.
        For I = RigoB + 1 To FGrid1.RowCount - 1
            A = FGrid1(0, I).Value
            If A Is Nothing Then A = ""
            If A.Contains("-") = False Then FGrid1(0, I).Value = ""
            If FGrid1(6, I).Value = "A.1" Then
                If tQuadro = "variante" Then
                    FGrid1(0, I).Value = "1"
                Else
                    FGrid1(0, I).Value = "0"
                End If
            End If
            A = FGrid1(0, I).Value
            If A Is Nothing Then A = ""
            If A.Contains("-") Then FGrid1(0, I).Value = A.Split("-"c)(1)
            If FGrid1(1, I).Value = "*" Then
                FGrid1(0, I).Value = FGrid1(0, I).Value + "*"
                FGrid1(1, I).Value = ""
                FGrid1(4, I).Style.ForeColor = Color.Red
            End If
        Next
    End Sub
    Private Sub CodiceRiferimento(ByVal I As Short, ByVal R As Short, Optional ByVal DgV As DataGridView = Nothing, Optional ByVal Old As Boolean = False)
        If DgV Is Nothing Then DgV = FGrid1
        Dim S As String = "A"
        If R > RigoB Then S = "B"
        Dim C As String = DgV(2, R).Value
        Dim Stk As String = DgV(0, I).Value
        Dim D As String = DgV(3, R).Value
        If Stk Is Nothing Then Stk = ""
        If Stk.Contains("*") Then Stk = "*" Else Stk = ""

        If C <> "" Then
            S = S & "." & C
        Else
            For Ri As Short = R - 1 To 0 Step -1
                C = DgV(2, Ri).Value
                If C <> "" Then
                    S = S & "." & C & "." & D
                    Exit For
                End If
            Next
        End If
        ' On the print grid only column 6 changes; column 0 stays as its caller set it.
        If DgV Is FGrid2 Then
            DgV(6, I).Value = S
            Exit Sub
        End If
        C = DgV(0, I).Value
        If Old Then C = C & "-" Else C = ""
        DgV(0, I).Value = C & R.ToString & Stk
        DgV(6, I).Value = S
    End Sub
    ''' <summary>
    ''' Builds chapter A in rows 0 to RigoB - 1 and the B header at RigoB from the totals shown in
    ''' frmFoglioLavoro, so chapter A is never read from the file. Rows start hidden and are shown
    ''' only when they get an amount; PT counts the item numbers handed out, so hidden rows leave no
    ''' gaps in the numbering. NoAdd = True reuses existing rows instead of adding them.
    ''' </summary>
    Private Sub PrimiRighiQuadro(Optional ByVal NoAdd As Boolean = False)
        '==================
        Dim M As String = "IMPORTO dei LAVORI di PROGETTO:"
        Dim Stk As String = ""
        Dim PT As Short = 0
        Dim R As String = "A.1"
        If tQuadro = "variante" Then M = "IMPORTO NETTO dei LAVORI della PERIZIA di VARIANTE"

        If NoAdd = False Then
            For I As Short = 0 To RigoB
                FGrid1.Rows.Add()
                ' Rows 1 to RigoB - 1 start hidden; row 0 and the B header stay visible.
                If I > 0 And I < RigoB Then FGrid1.Rows(I).Visible = False
            Next
            FGrid1(1, 0).Value = "A"
            FGrid1(4, 0).Value = M
            Stk = SpF
            ' Chapter A total is the gross works total for a project; a variant uses the net total
            ' and shows the gross amount as item 1 on row 1.
            FGrid1(9, 0).Value = frmFoglioLavoro.ssTotLordo.Text
            If tQuadro = "variante" Then
                FGrid1(9, 0).Value = frmFoglioLavoro.ssTotNetto.Text
                FGrid1(2, 1).Value = "1"
                FGrid1(4, 1).Value = SpF & "Importo Lordo dei Lavori"
                FGrid1(8, 1).Value = frmFoglioLavoro.ssTotLordo.Text
                PT = 1
                Stk = SpF & SpF
                FGrid1.Rows(1).Visible = True

            End If
            FGrid1(4, 2).Value = SpF & SpF & "A Misura"
            FGrid1(4, 3).Value = SpF & SpF & "A Corpo"

        End If

        Dim Imp As String = frmFoglioLavoro.ssTotLordo.Text

        Dim Img As Double = Val(CompattaMoneta(Imp))
        Dim CorpoI As Double = 0
        If tQuadro = "progetto" Then
            FGrid1(2, 0).Value = "1"
            PT = 1
        End If

        CorpoI = Val(PrimiRighi(5).Split("¶"c)(0))
        CorpoI = ConIncremento(CorpoI, True)

        ' Measured and lump-sum parts are shown only when both are positive. Example: a gross
        ' total of 100000 with 30000 lump-sum shows A Misura 70000 as sub-item 1 and A Corpo 30000
        ' as sub-item 2.
        If CorpoI > 0 And Img > CorpoI Then
            FGrid1.Rows(2).Visible = True
            FGrid1(3, 2).Value = "1"
            FGrid1(4, 2).Value = SpF & SpF & "A Misura"
            FGrid1(8, 2).Value = Formatta(Img - CorpoI, "", "")
            PT = 1

            FGrid1.Rows(3).Visible = True
            FGrid1(4, 3).Value = SpF & SpF & "A Corpo"
            FGrid1(8, 3).Value = Formatta(CorpoI, "", "")
            If FGrid1.Rows(3).Visible = True Then
                FGrid1(3, 3).Value = "2"
            Else
                FGrid1(3, 3).Value = "1"
            End If
        End If

        ' Otherwise row 1's description records that all work is measured (no lump-sum) or all
        ' lump-sum (equal totals).
        If CorpoI = 0 Then FGrid1(4, 1).Value += ", tutti a Misura"
        If Img = CorpoI Then FGrid1(4, 1).Value += ", tutti a Corpo"

        Dim T As Short = 1
        Dim Nf As String
        ' Two passes: T = 1 fills row 4 with the safety costs, T = 2 fills row 5 with the labour
        ' cost; the origin wording is chosen from the value of SM(2) or SM(5).
        Do
            Dim P As Short
            Stk = ""
            P = 2
            If T = 2 Then P = 5
            If SM(P) = "1" Then M = "Incidenze voci di computo"
            If SM(P) = "2" Then M = "Raggruppamento voci sicurezza"
            If SM(P) = "3" Then M = "Somma Incidenze + Raggruppamento"
            If SM(P) = "4" Then M = "Importo libero"
            If SM(P) = "5" Then M = "applicazione del " & SM(P - 1) & "%  sulle voci di computo"

            ' The comma in ", derivante da:" is where AnteprimaDiStampa later splits the
            ' description over two lines.
            Stk = ", derivante da: " & M

            If T = 1 Then
                M = "Importo per l'attuazione dei Piani di Sicurezza "
                Imp = frmFoglioLavoro.ssTotSicurezza.Text
            Else
                M = "Costo per Mano d'Opera "
                Imp = frmFoglioLavoro.ssTotManoDopera.Text
            End If
            FGrid1(4, 3 + T).Value = SpF & M & Stk
            FGrid1(7, 3 + T).Value = Imp
            ' A row gets the next item number and becomes visible only for a positive amount.
            If Val(CompattaMoneta(Imp)) > 0 Then
                PT += 1
                FGrid1(2, 3 + T).Value = PT.ToString
                FGrid1.Rows(3 + T).Visible = True
            End If
            T += 1
        Loop While T <= 2
        ' TnS sums the visible safety and labour amounts, which are excluded from the amount
        ' subject to discount or base auction.
        Dim TnS As Double = 0
        If FGrid1.Rows(4).Visible = True Then TnS = Val(CompattaMoneta(FGrid1(7, 4).Value))
        If FGrid1.Rows(5).Visible = True Then TnS = TnS + Val(CompattaMoneta(FGrid1(7, 5).Value))

        ' A variant with a non-zero contract percentage adds row 6, the amount subject to it
        ' (gross minus TnS), and row 7 with the percentage, a code pointing at row 6 and the
        ' discount total; a positive percentage is worded as an increase.
        If tQuadro = "variante" And prcRibasso <> 0 Then
            If TnS > 0 Then
                M = "Ribasso contrattuale"
                Stk = "al Ribasso"
                If prcRibasso > 0 Then
                    M = "Aumento contrattuale"
                    Stk = "all'Aumento"
                End If
                FGrid1(4, 6).Value = SpF & "Importo dei Lavori soggetti " & Stk
                FGrid1(7, 6).Value = Formatta(Img - TnS, "", "")
                FGrid1.Rows(6).Visible = True


                FGrid1(4, 7).Value = SpF & M
                FGrid1(5, 7).Value = prcRibasso.ToString("0.000", nfi)
                PT = PT + 1
                FGrid1(2, 6).Value = PT.ToString
                FGrid1.Rows(6).Visible = True

                ' Row 6's code is captured before PT moves on. Example: with PT at 3, row 6
                ' becomes item 4, row 7 item 5 and row 7's code reads "A.4".
                R = "A." + PT.ToString

                PT = PT + 1
                FGrid1(2, 7).Value = PT.ToString
                FGrid1.Rows(7).Visible = True
                FGrid1(6, 7).Value = R

                FGrid1(8, 7).Value = frmFoglioLavoro.ssTotRibasso.Text
            End If
        End If
        ' For a project the base-auction amount is gross minus TnS. Example: 100000 gross, 3000
        ' safety and no labour give 97000.
        If tQuadro = "progetto" And TnS > 0 Then
            FGrid1(4, 6).Value = SpF & "Importo dei Lavori a Base d'Asta"
            FGrid1(8, 6).Value = Formatta(Img - TnS, "", "")
            FGrid1.Rows(6).Visible = True
        End If
        Fonte(0, 8, 1, 0, 0)
        FGrid1.Rows(RigoB - 1).DefaultCellStyle.Font = Grafica.Fnt
        FGrid1.Rows(RigoB - 1).Height += 2

        ' A thicker divider under the last visible chapter A row separates the two chapters.
        For I As Short = RigoB - 1 To 0 Step -1
            If FGrid1.Rows(I).Visible = True Then
                FGrid1.Rows(I).DividerHeight = 2
                Exit For
            End If
        Next


        FGrid1(1, RigoB).Value = "B"
        FGrid1(4, RigoB).Value = "SOMME A DISPOSIZIONE DELL'AMMINISTRAZIONE:"

    End Sub
    ''' <summary>
    ''' Alternative construction of chapter A that derives amounts itself: TotalGen(0) is split into
    ''' measured and lump-sum parts, the discount row precedes safety and labour, and for a project
    ''' the base-auction amount is gross minus safety and labour. Without a client every optional
    ''' row is shown.
    ''' </summary>
    Private Sub PrimiRighiQuadroOld(Optional ByVal NoAdd As Boolean = False)
        Dim M As String = "IMPORTO dei LAVORI di PROGETTO:"
        Dim Stk As String = ""
        Dim PT As Short = 0
        Dim R As String = "A.1"
        ' ImR starts at the overall total and, for a project, becomes the base-auction amount once
        ' safety and labour are subtracted.
        Dim ImR As Double = TotalGen(0)
        Dim Msk As Double = 0
        If tQuadro = "variante" Then M = "IMPORTO NETTO dei LAVORI della PERIZIA di VARIANTE"


        If NoAdd = False Then
            For I As Short = 0 To RigoB
                FGrid1.Rows.Add()
                If I > 0 And I < RigoB Then FGrid1.Rows(I).Visible = False
            Next
            FGrid1(1, 0).Value = "A"
            FGrid1(4, 0).Value = M
            Stk = SpF
            If tQuadro = "variante" Then
                FGrid1(2, 1).Value = "1"
                FGrid1(4, 1).Value = SpF & "Importo Lordo dei Lavori"
                FGrid1(8, 1).Value = frmFoglioLavoro.ssTotNetto.Text
                PT = 1
                Stk = SpF & SpF
                FGrid1.Rows(1).Visible = True

            End If
            FGrid1(4, 2).Value = SpF & SpF & "A Misura"
            FGrid1(4, 3).Value = SpF & SpF & "A Corpo"

        End If

        If tQuadro = "progetto" Then
            FGrid1(2, 0).Value = "1"
            PT = 1
        End If

        Dim NI As Double = 0
        Dim ImC As String = ""
        If MieVariabili.Cliente <> "" Then
            FGrid1(9, 0).Value = frmFoglioLavoro.ssTotLordo.Text
            ImC = PrimiRighi(5)
            NI = Val(ImC)
        End If
        ' Measured part is ImR minus the lump-sum figure NI, which is read only when a client is
        ' set.
        M = Formatta(ImR - NI, "", "")
        FGrid1(7, 2).Value = M
        Stk = M

        CompattaLire(Stk)
        ' Without a client the row is shown even with a zero amount.
        If Val(Stk) > 0 Or MieVariabili.Cliente = "" Then
            FGrid1(3, 2).Value = "1"
            FGrid1.Rows(2).Visible = True
        End If

        M = Formatta(NI, "", "")
        FGrid1(7, 3).Value = M
        Stk = M

        CompattaLire(Stk)
        If Val(Stk) > 0 Or MieVariabili.Cliente = "" Then
            If FGrid1.Rows(2).Visible = True Then
                FGrid1(3, 3).Value = "2"
            Else
                FGrid1(3, 3).Value = "1"
            End If
            FGrid1.Rows(3).Visible = True
        End If


        Dim P() As String = PrimiRighi(4).Split("¶"c)
        Dim Mmk As String = ""
        If MieVariabili.Cliente = "" Or (MieVariabili.Cliente <> "" And (tQuadro = "variante" And prcRibasso <> 0)) Then
            M = "Ribasso contrattuale"
            If prcRibasso > 0 Then M = "Aumento contrattuale"
            If MieVariabili.Cliente = "" Then M = "Ribasso/Aumento contrattuale"
            FGrid1(4, 4).Value = SpF & M
            FGrid1(6, 4).Value = R
            FGrid1(5, 4).Value = prcRibasso.ToString("0.000", nfi)
            If MieVariabili.Cliente = "" Or prcRibasso <> 0 Then
                PT = PT + 1
                FGrid1(2, 4).Value = PT.ToString
                FGrid1.Rows(4).Visible = True
            End If
            FGrid1(8, 4).Value = frmFoglioLavoro.ssTotRibasso.Text
        End If


        For I As Short = 1 To 2
            Dim P1 As Short
            Dim Imp As String
            Stk = ""
            P1 = 2
            If I = 2 Then P1 = 5
            If SM(P1) = "1" Then M = "Incidenze voci di computo"
            If SM(P1) = "2" Then M = "Raggruppamento voci sicurezza"
            If SM(P1) = "3" Then M = "Somma Incidenze + Raggruppamento"
            If SM(P1) = "4" Then M = "Importo libero"
            If SM(P1) = "5" Then M = "il 2% sulle voci di computo"

            Stk = "(Derivante da " & M & ")"
            If I = 1 Then
                M = "Importo per l'attuazione dei Piani di Sicurezza "
                Imp = frmFoglioLavoro.ssTotSicurezza.Text
            Else
                M = "Costo per Mano d'Opera "
                Imp = frmFoglioLavoro.ssTotManoDopera.Text
            End If
            FGrid1(4, 4 + I).Value = SpF & M & Stk
            FGrid1(7, 4 + I).Value = Imp
            If tQuadro = "progetto" Then ImR -= Val(Imp)
            If MieVariabili.Cliente = "" Or Val(Imp) > 0 Then
                PT = PT + 1
                FGrid1(2, 4 + I).Value = PT.ToString
                FGrid1.Rows(4 + I).Visible = True
            End If

        Next

        If tQuadro = "variante" Then
            For I As Short = 5 To 6
                Stk = FGrid1(7, I).Value
                CompattaLire(Stk)
                M = "Recupero ribasso sull'importo Sicurezza"
                If I = 6 Then M = "Recupero ribasso sul Costo della Mano d'Opera"
                ' Recovery rows apply the discount to safety and labour. Example: a safety amount
                ' of 3000 with prcRibasso -10 gives 3000 * 10 / 100 = 300.
                If MieVariabili.Cliente = "" Or (Val(Stk) > 0 And prcRibasso < 0) Then
                    Msk = Val(Stk) * -prcRibasso / 100
                    Stk = Formatta(Msk, "", "")

                    PT = PT + 1
                    FGrid1(2, I + 2).Value = PT.ToString
                    FGrid1.Rows(I + 2).Visible = True

                    FGrid1(4, I + 2).Value = SpF & M
                    FGrid1(5, I + 2).Value = Math.Abs(prcRibasso).ToString("0.000", nfi)
                    FGrid1(6, I + 2).Value = "A." + FGrid1(2, I).Value
                    FGrid1(8, I + 2).Value = Stk
                    CompattaLire(Stk)
                    ImR += Val(Stk)
                End If
            Next
        Else
            FGrid1(2, RigoB - 1).Value = (PT + 1).ToString
            FGrid1(4, RigoB - 1).Value = SpF & "IMPORTO DEI LAVORI A BASE D'ASTA"
            FGrid1(8, RigoB - 1).Value = Formatta(ImR, "", "")
            FGrid1.Rows(RigoB - 1).Visible = True
        End If

        Fonte(0, 8, 1, 0, 0)
        FGrid1.Rows(RigoB - 1).DefaultCellStyle.Font = Grafica.Fnt
        FGrid1.Rows(RigoB - 1).Height += 2

        For I As Short = RigoB - 1 To 0 Step -1
            If FGrid1.Rows(I).Visible = True Then
                FGrid1.Rows(I).DividerHeight = 2
                Exit For
            End If
        Next


        FGrid1(1, RigoB).Value = "B"
        FGrid1(4, RigoB).Value = "SOMME A DISPOSIZIONE DELL'AMMINISTRAZIONE:"

    End Sub
    ''' <summary>
    ''' Running-total helper: with P other than -1 it sums column 8 upward from I - 1 until a
    ''' chapter header, writes that sum into the header's column 9, adds it to Tot and Tot2 and
    ''' returns; if no header is found, or with P = -1, it sums column 7 upward until an item row
    ''' and writes that into the item's column 8. A leading "*" on an amount is ignored.
    ''' </summary>
    Private Sub Capitolo(ByVal I As Short, ByRef Pc As Double, ByRef P As Double, ByRef Tot As Double, ByRef Tot2 As Double)
        Dim R As Short
        If P = -1 Then
        Else
            Pc = 0
            For R = I - 1 To 0 Step -1
                Dim Stk As String = FGrid1(8, R).Value
                If Stk IsNot Nothing Then Stk = Stk.Trim Else Stk = ""
                If Stk.StartsWith("*") Then Stk = Stk.Substring(1)
                CompattaLire(Stk)
                Pc = Pc + Val(Stk)
                If FGrid1(1, R).Value <> "" Then
                    FGrid1(9, R).Value = Formatta(Pc, "", "")
                    Tot = Tot + Pc
                    Tot2 = Tot2 + Pc
                    Exit Sub
                End If
            Next
        End If
        P = 0
        For R = I - 1 To 0 Step -1
            Dim Ts As String = FGrid1(7, R).Value
            CompattaLire(Ts)
            P = P + Val(Ts)
            If FGrid1(2, R).Value <> "" Then
                FGrid1(8, R).Value = Formatta(P, "", "")
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Builds FGrid2 from the FGrid1 rows that have an amount in columns 7 to 9, renumbers items
    ''' and sub-items in print order, inserts TOTALE rows when a chapter or item group ends, and
    ''' rewrites percentage rows as description plus "(p% di "code")" by resolving the reference
    ''' against FGrid2's column 0.
    ''' </summary>
    Private Sub AnteprimaOld()
        FGrid2.Location = FGrid1.Location
        FGrid2.Size = FGrid1.Size

        Dim I As Short
        Dim J As Short
        Dim R As Short
        Dim A As String
        Dim Tp As Short
        Dim Ps As Short
        Dim C As String = ""
        Dim M As String = ""
        Dim Cpr As String = ""
        Dim D As String = ""

        For I = 0 To FGrid1.RowCount - 1
            A = FGrid1(7, I).Value
            M = FGrid1(8, I).Value
            D = FGrid1(9, I).Value
            If A & M & D = "" Then Continue For
            FGrid2.Rows.Add()
            R = FGrid2.RowCount - 1
            For J = 0 To FGrid1.ColumnCount - 1
                FGrid2(J, R).Value = FGrid1(J, I).Value
            Next
            If D <> "" Then
                FGrid2(9, R).Value = ""
                If Tp > 0 Then
                    FGrid2.Rows.Insert(R, "")
                    FGrid2(4, R).Value = "TOTALE  """ & C.Split(Chr(1))(0) & """ - " & C.Split(Chr(1))(1)
                    FGrid2(9, R).Value = C.Split(Chr(1))(2)
                    R = R + 1
                End If
                ' C remembers the open chapter as letter, description and total joined by Chr(1);
                ' its total row is inserted when the next chapter starts or after the loop.
                C = FGrid1(1, I).Value + Chr(1) + FGrid1(4, I).Value + Chr(1) + D
                Tp = 0
                Ps = 0
            End If
            If M <> "" Then
                If FGrid1(3, I + 1).Value <> "" Then
                    FGrid2(8, R).Value = ""
                End If

                If Tp > 0 And Ps > 0 Then
                    FGrid2.Rows.Insert(R, "")
                    FGrid2(4, R).Value = "TOTALE  " & Cpr.Split(Chr(1))(0)
                    FGrid2(8, R).Value = Cpr.Split(Chr(1))(1)
                    R = R + 1
                End If

                ' Cpr likewise remembers the open item's description and amount for its TOTALE
                ' row.
                Cpr = FGrid1(4, I).Value & Chr(1) & M
                Tp = Tp + 1
                FGrid2(2, R).Value = Tp.ToString
                Ps = 0
            End If
            If FGrid2(3, R).Value <> "" Then
                Ps = Ps + 1
                FGrid2(3, R).Value = Ps.ToString
            End If
        Next
        If Ps > 0 Then
            FGrid2.Rows.Add()
            FGrid2(4, FGrid2.RowCount - 1).Value = "TOTALE  " & Cpr.Split(Chr(1))(0)
            FGrid2(8, FGrid2.RowCount - 1).Value = Cpr.Split(Chr(1))(1)
        End If


        If C <> "" Then
            FGrid2.Rows.Add()
            FGrid2(4, FGrid2.RowCount - 1).Value = "TOTALE  """ & C.Split(Chr(1))(0) & """ - " & C.Split(Chr(1))(1)
            FGrid2(9, FGrid2.RowCount - 1).Value = C.Split(Chr(1))(2)
        End If


        For I = 0 To FGrid2.RowCount - 1

            A = FGrid2(6, I).Value
            M = ""

            ' The displayed code is rebuilt by walking up from the matched row and collecting its
            ' sub-item, item and chapter fields.
            If Val(A) = 0 Then Continue For
            For J = 0 To FGrid2.RowCount - 1
                D = FGrid2(0, J).Value
                If Val(D) = Val(A) Then
                    FGrid2(6, I).Value = (J + 1).ToString
                    For R = J To 0 Step -1
                        C = FGrid2(1, R).Value
                        A = FGrid2(2, R).Value
                        D = FGrid2(3, R).Value
                        If D <> "" And M = "" Then M = D
                        If A <> "" And (M = "" Or M.Length = 1) Then M = A & " " & M
                        If C <> "" Then
                            M = (C & " " & M).Trim
                            Exit For
                        End If
                    Next
                    FGrid2(4, I).Value = FGrid2(4, I).Value + " (" + FGrid2(5, I).Value + "% di " + Chr(34) + M.Replace(" ", ".") + Chr(34) + ")"
                    Exit For
                End If
            Next
        Next

    End Sub
    ''' <summary>
    ''' Writes a default data file for the given kind: "_Qdr" goes to the path passed in F, the
    ''' other kinds to fixed names under Gruppi. "_Qdr" rows follow the layout CaricaQuadroEconomico
    ''' reads, with "*" in column 0 for a supplied row, the number in column 2 for an item or column
    ''' 3 for a sub-item, and the description in column 4.
    ''' </summary>
    Public Sub CreaDefGruppi(ByVal Tipo As String, Optional ByVal F As String = "")
        Dim Fl As Short
        Select Case Tipo
            Case "_Qdr"
            Case "_Gpp" : F = Application.StartupPath & "\Gruppi\Gpp_Edilizia.txt"
            Case "_Crn" : F = Application.StartupPath & "\Gruppi\Crn_Edilizia.txt"
            Case "_Sic" : F = Application.StartupPath & "\Gruppi\Sic_Lombardia.txt"
        End Select

        Fl = FreeFile()
        FileOpen(Fl, F, OpenMode.Output)

        Select Case Tipo
            Case "_Qdr"
                ' The first line is the available amount, as SalvaQuadro writes it.
                PrintLine(Fl, "")
                ' Example: "*", "", "1", "", description gives item 1; sub-item lines put the
                ' number one tab further right.
                PrintLine(Fl, "*" & vbTab & vbTab & "1" & vbTab & vbTab & "Lavori in economia previsti in progetto ed esclusi dall'applato")
                PrintLine(Fl, "*" & vbTab & vbTab & "2" & vbTab & vbTab & "Indagini")
                PrintLine(Fl, "*" & vbTab & vbTab & vbTab & "1" & vbTab & "Indagini geologiche")
                PrintLine(Fl, "*" & vbTab & vbTab & vbTab & "2" & vbTab & "accertamenti")
                PrintLine(Fl, "*" & vbTab & vbTab & vbTab & "3" & vbTab & "Rilievi")
                PrintLine(Fl, "*" & vbTab & vbTab & "3" & vbTab & vbTab & "Allacciamenti ai pubblici servizi")
                PrintLine(Fl, "*" & vbTab & vbTab & "4" & vbTab & vbTab & "Acquisizione aree o immobili")
                PrintLine(Fl, "*" & vbTab & vbTab & "5" & vbTab & vbTab & "Accantonamenti di cui alla legge n° 109/94")
                PrintLine(Fl, "*" & vbTab & vbTab & vbTab & "1" & vbTab & "ai sensi all'art. 26, comma 4 della legge")
                PrintLine(Fl, "*" & vbTab & vbTab & vbTab & "2" & vbTab & "per contenziosi ai sensi ecc ....")
                PrintLine(Fl, "*" & vbTab & vbTab & "6" & vbTab & vbTab & "Per Imprevisti")
                PrintLine(Fl, "*" & vbTab & vbTab & "7" & vbTab & vbTab & "Spese Tecniche:")
                PrintLine(Fl, "*" & vbTab & vbTab & vbTab & "1" & vbTab & "Progettazione, direzione, contabilità, piano particellare")
                PrintLine(Fl, "*" & vbTab & vbTab & vbTab & "2" & vbTab & "Spese per coordinamento sicurezza")
                PrintLine(Fl, "*" & vbTab & vbTab & vbTab & "3" & vbTab & "Spese per conferenze di servizi")
                PrintLine(Fl, "*" & vbTab & vbTab & "8" & vbTab & vbTab & "Spese per funzioni di supporto al Responsabile del Procedimento")
                PrintLine(Fl, "*" & vbTab & vbTab & "9" & vbTab & vbTab & "Spese per attività di consulenza e di supporto")
                PrintLine(Fl, "*" & vbTab & vbTab & "10" & vbTab & vbTab & "Spese per commissioni giudicatrici")
                PrintLine(Fl, "*" & vbTab & vbTab & "11" & vbTab & vbTab & "Spese per pubblicità e, ove previsto, per opere artistiche")
                PrintLine(Fl, "*" & vbTab & vbTab & "12" & vbTab & vbTab & "Spese per accertamenti di laboratorio, verifiche tecniche e collaudi")
                PrintLine(Fl, "*" & vbTab & vbTab & "13" & vbTab & vbTab & "C.N.P.A.I.A.")
                PrintLine(Fl, "*" & vbTab & vbTab & "14" & vbTab & vbTab & "I.V.A.:")
                PrintLine(Fl, "*" & vbTab & vbTab & vbTab & "1" & vbTab & "sui lavori")
                PrintLine(Fl, "*" & vbTab & vbTab & vbTab & "2" & vbTab & "sulle spese tecniche")
                PrintLine(Fl, "*" & vbTab & vbTab & "15" & vbTab & vbTab & "Per Arrotondamento")

            ' "_Gpp" and "_Crn" files are plain lists with one name per line; "_Sic" lines pair a
            ' description with a tab-separated figure.
            Case "_Gpp"
                PrintLine(Fl, "Demolizione")
                PrintLine(Fl, "Movimenti di Materie")
                PrintLine(Fl, "Opere e strutture in fondazione")
                PrintLine(Fl, "Opere e strutture in elevazione")
                PrintLine(Fl, "Murature portanti")
                PrintLine(Fl, "Calcestruzzi e ferro")
                PrintLine(Fl, "Tamponature e tramezzi")
                PrintLine(Fl, "Solai")
                PrintLine(Fl, "controsoffitti")
                PrintLine(Fl, "Pavimenti e rivestimenti orizzontali")
                PrintLine(Fl, "Intonaci e rivestimenti verticali interni ed esterni")
                PrintLine(Fl, "Isolamenti e impermeabilizzazioni")
                PrintLine(Fl, "Infissi interni")
                PrintLine(Fl, "Infissi esterni")
                PrintLine(Fl, "Lavori di pittura e rifiniture")
                PrintLine(Fl, "Impianto idrico - sanitari")
                PrintLine(Fl, "Impianto elettrico")
                PrintLine(Fl, "Impianto termico e di condizionamento")
                PrintLine(Fl, "Impianto di depurazione")
                PrintLine(Fl, "Sistemazioni varie")
                PrintLine(Fl, "Compensi a corpo")
                PrintLine(Fl, "Forniture")
                PrintLine(Fl, "Attrezzature provvisionali")


            Case "_Crn"
                PrintLine(Fl, "Scavo di sbancamento")
                PrintLine(Fl, "Scavi a sezione ristretta per fondazioni")
                PrintLine(Fl, "Getto opere di fondazione")
                PrintLine(Fl, "Armatura e Getto 1° Solaio")
                PrintLine(Fl, "Armatura e Getto 2° Solaio")
                PrintLine(Fl, "Strutture di copertura")
                PrintLine(Fl, "Tompagni esterni e tramezzi")
                PrintLine(Fl, "Pavimentazioni")
                PrintLine(Fl, "Rifiniture Interne")
                PrintLine(Fl, "Rifiniture Esterne")

            Case "_Sic"
                PrintLine(Fl, "Linee Guida Regione Lombardia - DGR n.43168 del 21/05/99")
                PrintLine(Fl, "Demolizione a sezione obbligata in breccia" & vbTab & "4.50")
                PrintLine(Fl, "Scavo di sbancamento" & vbTab & "1.50")
                PrintLine(Fl, "Scavo di parziale fondazione" & vbTab & "1.50")
                PrintLine(Fl, "Scavo a sezione obbligata" & vbTab & "4.50")
                PrintLine(Fl, "Armatura pareti scavo" & vbTab & "2.00")
                PrintLine(Fl, "Opere di carpenteria in legno per c.a. non in quota" & vbTab & "1.50")
                PrintLine(Fl, "Opere di carpenteria in legno per c.a. in quota" & vbTab & "4.00")
                PrintLine(Fl, "Opere di carpenteria in legno per c.a. in luoghi ristretti" & vbTab & "4.50")
                PrintLine(Fl, "Muratura laterizio all'esterno" & vbTab & "3.50")
                PrintLine(Fl, "Muratura laterizio all'interno" & vbTab & "1.75")
                PrintLine(Fl, "Tamponamenti interni" & vbTab & "3.50")
                PrintLine(Fl, "Intonaci esterni" & vbTab & "3.50")
                PrintLine(Fl, "Intonaci interni" & vbTab & "1.75")
                PrintLine(Fl, "Orditura tetto in legno" & vbTab & "4.50")
                PrintLine(Fl, "Orditura tetto con travi in c.a." & vbTab & "4.50")
                PrintLine(Fl, "Copertura tetto con tegole o altro" & vbTab & "4.50")
                PrintLine(Fl, "Opere da lattoniere" & vbTab & "4.50")
                PrintLine(Fl, "Pavimenti esterni" & vbTab & "1.25")
                PrintLine(Fl, "Pavimenti interni" & vbTab & "1.00")
                PrintLine(Fl, "Rivestimenti esterni" & vbTab & "4.00")
                PrintLine(Fl, "Rivestimenti interni" & vbTab & "1.00")
                PrintLine(Fl, "Posa tubi e canne in verticale" & vbTab & "3.00")
                PrintLine(Fl, "Intonaci in gesso e opere di stuccatore" & vbTab & "1.00")
                PrintLine(Fl, "Assistenza muraria agli impianti" & vbTab & "1.25")
                PrintLine(Fl, "Opere di impermeabilizzazione in controterra" & vbTab & "4.25")
                PrintLine(Fl, "Opere di impermeabilizzazione coperture ed esterno" & vbTab & "4.50")
                PrintLine(Fl, "Assistenza alla posa degli infissi" & vbTab & "2.75")
                PrintLine(Fl, "Opere da falegname" & vbTab & "1.75")
                PrintLine(Fl, "Opere da fabbro" & vbTab & "1.75")
                PrintLine(Fl, "Opere in pietra naturale" & vbTab & "1.75")
                PrintLine(Fl, "Opere da vetraio" & vbTab & "1.75")
                PrintLine(Fl, "Opere da verniciatore" & vbTab & "1.75")
                PrintLine(Fl, "Impianto di climatizzazione, riscaldamento e condizionamento" & vbTab & "2.00")
                PrintLine(Fl, "Impianti idrico-sanitari" & vbTab & "1.75")
                PrintLine(Fl, "Impianti elettrici" & vbTab & "2.00")
                PrintLine(Fl, "Impianti ascensori" & vbTab & "4.50")
                PrintLine(Fl, "Montaggio elementi prefabbricati verticali" & vbTab & "4.00")
                PrintLine(Fl, "Montaggio elementi prefabbricati orizzontali" & vbTab & "4.50")
                PrintLine(Fl, "Montaggio elementi prefabbricati pannelli di tamponamento" & vbTab & "4.00")
                PrintLine(Fl, "Montaggio elementi prefabbricati per rampe scale" & vbTab & "4.50")
                PrintLine(Fl, "Montaggio elementi prefabbricati per strutture inclinate e/o complesse" & vbTab & "4.50")
                PrintLine(Fl, "Sondaggi terreni di fondazione" & vbTab & "2.00")
                PrintLine(Fl, "Prove penetrometriche per fondazione" & vbTab & "2.00")
                PrintLine(Fl, "Posa di pali in Cls armato" & vbTab & "2.50")
                PrintLine(Fl, "Realizzazione di pali trivellati" & vbTab & "2.50")
                PrintLine(Fl, "Battitura di pali in c.a." & vbTab & "3.00")
                PrintLine(Fl, "Realizzazione di diaframmi a paratie" & vbTab & "2.50")
                PrintLine(Fl, "Realizzazione di micropali e/o berlinesi" & vbTab & "2.50")
                PrintLine(Fl, "Iniezione di miscele cementizie e consolidamento del terreno" & vbTab & "2.25")
                PrintLine(Fl, "Consolidamento del terreno all'interno gallerie, pozzi e cunicoli" & vbTab & "4.50")
                PrintLine(Fl, "Realizzazione di tiranti ed ancoraggi" & vbTab & "1.75")
                PrintLine(Fl, "Scavo di sbancamento per strada" & vbTab & "1.50")
                PrintLine(Fl, "Scavo a sezione ristretta per strada" & vbTab & "4.25")
                PrintLine(Fl, "Scavo in presenza di interferenze per strada" & vbTab & "4.50")
                PrintLine(Fl, "Scavo armato" & vbTab & "4.50")
                PrintLine(Fl, "Realizzazione di pozzi e cunicoli" & vbTab & "4.50")
                PrintLine(Fl, "Opere di scarificazione e demolizione" & vbTab & "3.25")
                PrintLine(Fl, "Posa di condotte fognarie e camerette" & vbTab & "2.75")
                PrintLine(Fl, "Opere di rinterro e livellatura" & vbTab & "1.50")
                PrintLine(Fl, "Asfaltatura stradale" & vbTab & "1.25")
                PrintLine(Fl, "Realizzazione di pavimenti in pietra naturale" & vbTab & "1.25")
                PrintLine(Fl, "Posa di prefabbricati e manufatti" & vbTab & "2.50")
                PrintLine(Fl, "Segnaletica verticale ed orizzontale" & vbTab & "1.25")
                PrintLine(Fl, "Opere di sterro e movimento di terra" & vbTab & "1.50")
                PrintLine(Fl, "Realizzazione di rampe" & vbTab & "2.25")
                PrintLine(Fl, "Risagomatura di torrenti" & vbTab & "1.50")
                PrintLine(Fl, "Realizzazione di briglie" & vbTab & "2.75")
                PrintLine(Fl, "Realizzazione di muri in c.a" & vbTab & "2.00")
                PrintLine(Fl, "Realizzazione di muri in pietrame e cls" & vbTab & "4.00")
                PrintLine(Fl, "Sistemazione di scarapate, torrenti e pendii" & vbTab & "2.75")
                PrintLine(Fl, "Segnaletica veriticale ed orizzonatale in presenza di traffico" & vbTab & "1.75")
                PrintLine(Fl, "Potatura piante" & vbTab & "1,25")
                PrintLine(Fl, "Opere a verde" & vbTab & "0.50")
                PrintLine(Fl, "Montaggio strutture in acciaio verticali" & vbTab & "4.25")
                PrintLine(Fl, "Montaggio strutture in acciaio orizzontali" & vbTab & "4.50")
                PrintLine(Fl, "Montaggio capriate ed arcarecci" & vbTab & "4.50")
                PrintLine(Fl, "Montaggio coperture" & vbTab & "4.50")
                PrintLine(Fl, "Montaggio scale e grigliati" & vbTab & "4.25")
        End Select

        FileClose(Fl)
    End Sub
    ''' <summary>
    ''' Prepares FEdit on FGrid1 and opens it on the clicked cell; header clicks (row -1) are
    ''' ignored.
    ''' </summary>
    Sub FGrid1_CellMouseUp(ByVal sender As Object, _
                           ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles FGrid1.CellMouseUp
        If SoloLettura = True Or NoModifiche = True Then Exit Sub
        FEdit.CreaFormEdit(FGrid1, False, False, False)
        Dim C As Short = -1
        Dim R As Short = -1
        ' No event data, as from Load, targets the description of the first chapter B row.
        If e Is Nothing Then
            C = 4
            R = RigoB + 1
        Else
            C = e.ColumnIndex
            R = e.RowIndex
        End If
        If R = -1 Then Exit Sub

        FEdit.CellaGrigliaAttiva(C, R)
    End Sub
    ''' <summary>
    ''' Builds the printable copy in FGrid2 and exports it: copy all rows, drop hidden chapter A
    ''' rows and empty chapter B rows while keeping references consistent, spell out percentages,
    ''' add subtotal and chapter total rows, remove unprinted columns and call QuadroRTF. RigoB
    ''' points at FGrid2's B header meanwhile because Rinumera and CodiceRiferimento read it, and is
    ''' restored from P at the end.
    ''' </summary>
    Private Sub AnteprimaDiStampa()
        Me.Controls.Add(FGrid2)
        FGrid2.AllowUserToAddRows = False
        FGrid2.ColumnCount = FGrid1.ColumnCount
        FGrid2.RowCount = 0
        Dim Sk As String
        Dim I As Short
        Dim R As Short = 0
        Dim P As Short = RigoB

        For I = 0 To FGrid1.RowCount - 1
            FGrid2.Rows.Add()
            FGrid2.Rows(I).Visible = FGrid1.Rows(I).Visible
            ' Chapter headers reuse row 0's style.
            If I = 0 Or I = RigoB Then FGrid2.Rows(I).DefaultCellStyle = FGrid1.Rows(0).DefaultCellStyle
            For R = 0 To FGrid1.ColumnCount - 1
                Sk = FGrid1(R, I).Value
                ' The safety and labour descriptions are split at their comma so the origin text
                ' prints on its own indented line.
                If (I = 4 Or I = 5) And R = 4 Then Sk = Sk.Split(","c)(0) & vbCrLf & SpF & Sk.Split(","c)(1).Trim
                FGrid2(R, I).Value = Sk
                FGrid2.Columns(R).Width = FGrid1.Columns(R).Width
            Next
        Next
        FGrid2.ColumnHeadersVisible = False
        FGrid2.RowHeadersVisible = False
        FGrid2.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
        FGrid2.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
        FGrid2.Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight

        FGrid2.Location = FGrid1.Location
        FGrid2.Size = FGrid1.Size
        Dim Su As String
        Dim Sj As String
        Dim Sa As String
        Dim Pv As Short
        Dim Tp As Short
        For I = 1 To RigoB
            If FGrid2(1, I).Value = "B" Then
                R = I
                Exit For
            End If
            If FGrid2.Rows(I).Visible = False Then
                FGrid2.Rows.RemoveAt(I)
                For R = I + 1 To FGrid2.RowCount - 1
                    Su = FGrid2(0, R).Value
                    If Su Is Nothing Then
                        Su = ""
                    Else
                        Su = "*"
                    End If
                    Pv = Val(FGrid2(0, R).Value)
                    If Pv > I Then FGrid2(0, R).Value = (Pv - 1).ToString & Su
                Next

                I = I - 1
            End If
        Next
        ' From here RigoB refers to FGrid2's B header.
        RigoB = R
        ' Chapter B rows with no amount in columns 7 to 9 are dropped and numbering shifted as in
        ' EliminaRigo; the last row stays whatever its amounts.
        For I = R + 1 To 32767
            If I = FGrid2.RowCount - 1 Then Exit For
            Su = FGrid2(7, I).Value
            Sj = FGrid2(8, I).Value
            Sa = FGrid2(9, I).Value
            If Su & Sj & Sa = "" Then
                Tp = 3
                If FGrid2(2, I).Value <> "" Then Tp = 2
                FGrid2.Rows.RemoveAt(I)
                Rinumera(I - 1, 1, -1, Tp, -1, FGrid2)
                I = I - 1
            End If
        Next

        ' Percentage rows get their base spelled out, taken from column 7, else 8, else 9 of the
        ' referenced row. Example: percentage "10" of B.7 with a base of "5000" appends " (10% di
        ' B.7 =€ 5000)".
        For I = RigoB + 1 To FGrid2.RowCount - 1
            R = Val(FGrid2(0, I).Value)
            If R = 0 Then Continue For
            CodiceRiferimento(I, R, FGrid2, False)
            Sk = FGrid2(4, I).Value
            Sj = FGrid2(7, R).Value
            If Sj = "" Then Sj = FGrid2(8, R).Value
            If Sj = "" Then Sj = FGrid2(9, R).Value
            FGrid2(4, I).Value = Sk + " (" + FGrid2(5, I).Value + "% di " + FGrid2(6, I).Value + " =€ " + Sj + ")"
        Next

        ' A chapter A total row is inserted above the B header with row 0's description and total;
        ' row 0 is then retitled and its total cleared, so the sum prints once at the end of the
        ' chapter.
        FGrid2.Rows.Insert(RigoB, "", "", "", "", FGrid2(4, 0).Value, "", "", "", "", FGrid2(9, 0).Value)
        FGrid2.Rows(RigoB).DefaultCellStyle = FGrid1.Rows(0).DefaultCellStyle
        RigoB = RigoB + 1
        Sk = "LAVORI di PROGETTO"
        If tQuadro = "variante" Then Sk = "LAVORI della PERIZIA di VARIANTE"
        FGrid2(4, 0).Value = Sk

        FGrid2(9, 0).Value = ""
        For I = RigoB + 1 To 32767
            If I > FGrid2.RowCount - 1 Then Exit For
            Sk = FGrid2(4, I).Value
            If FGrid2(2, I).Value <> "" Then
                If I = FGrid2.RowCount - 1 Then Exit For
                If FGrid2(3, I + 1).Value = "" Then Continue For
            End If
            For R = I + 1 To FGrid2.RowCount - 1
                If FGrid2(3, R).Value = "" Then

                    FGrid2.Rows.Insert(R, "", "", "", "", "Totale " & Sk.Trim, "", "", "", FGrid2(8, I).Value)
                    FGrid2.Rows(R).DefaultCellStyle = FGrid1.Rows(0).DefaultCellStyle
                    FGrid2(8, I).Value = ""
                    I = R
                    Exit For
                End If
            Next
        Next

        ' A closing row carries the chapter B total, moved from the B header.
        FGrid2.Rows.Add()
        I = FGrid2.RowCount - 1

        FGrid2(4, I).Value = "TOTALE ""B"" - " + FGrid2(4, RigoB).Value
        FGrid2(9, I).Value = FGrid2(9, RigoB).Value
        FGrid2(9, RigoB).Value = ""
        FGrid2.Rows(I).DefaultCellStyle = FGrid1.Rows(0).DefaultCellStyle
        ' Columns are removed from the highest index down so the lower indices stay valid; the
        ' seven left match the seven cell boundaries QuadroRTF writes.
        FGrid2.Columns.RemoveAt(6)
        FGrid2.Columns.RemoveAt(5)
        FGrid2.Columns.RemoveAt(0)
        FGrid2.CurrentCell = FGrid2(3, 0)
        RigoB = P

        QuadroRTF()

    End Sub

    ''' <summary>
    ''' Toggles between the editable grid and the print copy.
    ''' </summary>
    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click
        If FGrid2.Visible = True Then
            FGrid1.Visible = True
            FGrid2.Visible = False
        Else
            FGrid1.Visible = False
            FGrid2.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Sv lists the chapter A item numbers for rows 0 to RigoB - 1, one layout for a variant and
    ''' one for a project; a project hides rows 1, 4, 7 and 8 and shows row 9, a variant the
    ''' opposite.
    ''' </summary>
    Public Sub TipoQuadro(ByVal C As RadioButton)
        Dim Sv() As String = {"", "1", "", "", "2", "3", "4", "5", "6", ""}
        Dim Vs As Boolean = True
        If C.Text.ToLower.Contains("progetto") Then
            Sv = {"1", "", "", "", "", "2", "3", "", "", "4"}
            Vs = False
        End If
        FGrid1.Rows(1).Visible = Vs
        FGrid1.Rows(4).Visible = Vs
        FGrid1.Rows(7).Visible = Vs
        FGrid1.Rows(8).Visible = Vs

        FGrid1.Rows(9).Visible = Not Vs
        For I As Short = 0 To RigoB - 1
            FGrid1(2, I).Value = Sv(I)
        Next
        Stop
    End Sub
    ''' <summary>
    ''' Key callback from FEdit: a space typed in column 6 opens the reference list through
    ''' GestioneCelle with code -2.
    ''' </summary>
    Private Sub CaratteriSpeciali(ByVal e1 As System.Windows.Forms.KeyEventArgs, _
                                                           ByVal e2 As System.Windows.Forms.KeyPressEventArgs, _
                                                           ByVal DC As String)
        With FGrid1
            Dim C As Short = .CurrentCell.ColumnIndex
            Dim R As Short = .CurrentCell.RowIndex
            Dim S As String = .CurrentCell.Value
            If S Is Nothing Then S = ""
            If Not e2 Is Nothing Then
                If e2.KeyChar = " " And C = 6 Then GestioneCelle(-2, R)
            End If
        End With
    End Sub
    ''' <summary>
    ''' Callback from FEdit deciding how the next edit happens. A non-negative C is a target column,
    ''' for which it picks the edit format string Tipo and the description indent, then makes that
    ''' cell current and keeps it in OldCella. Negative values are commands and return before any
    ''' format is applied: -2 opens the reference list, Short.MinValue checks a percentage row whose
    ''' amount column is current.
    ''' </summary>
    Private Sub GestioneCelle(ByVal C As Short, ByVal R As Short)
        If SoloLettura = True Or NoModifiche = True Then Exit Sub
        Dim Tt As String = ""
        Dim Tipo As String = "1;0;¨¨¨¨¨;0;1"

        ' Column 9 holds computed chapter totals, so a move there is redirected to column 8.
        If C = FGrid1.ColumnCount - 1 Then
            C = C - 1
            FGrid1.CurrentCell = FGrid1(C, R)
        End If
        If C > 0 Then
        Else
            Dim CU As Short = FGrid1.CurrentCell.ColumnIndex
            Dim RU As Short = FGrid1.CurrentCell.RowIndex
            If C = -1 Then
                Tipo = "1;0;¨150¨1¨1¨¨;0"
                Tt = FGrid1(CU, RU).Value
            End If
            If C = -2 And CU = 6 Then
                Dim Pf As Short = FGrid1.GetCellDisplayRectangle(CU - 1, RU, True).X
                Dim Pp As Point = New Point(Me.Left + FGrid1.Left + Pf, -1)
                TriangoloGiu(FGrid1, "", Pp)
                FEdit.CellaGrigliaAttiva(4, RU)
                Exit Sub
            End If
            ' When a row has a percentage or reference and an amount column (7 or beyond) is
            ' current, the user chooses: No recomputes the row and continues at label 1 to edit
            ' column 6, Yes clears the reference (keeping "*") and the percentage.
            If C = System.Short.MinValue Then
                If (FGrid1(5, RU).Value <> "" Or FGrid1(6, RU).Value <> "") And CU >= 7 Then
                    If MsgBox("Vuoi ANNULLARE il Valore Percentuale e asseganre Importo Libero per la voce selezionata?", MsgBoxStyle.YesNo) = vbNo Then
                        CalcolaRighi(RU)
                        C = 6
                        R = RU
                        FEdit.CellaGrigliaAttiva(C, R)
                        GoTo 1
                    Else
                        Tt = FGrid1(0, RU).Value
                        If Tt.Contains("*") Then
                            Tt = "*" & Tt.Split("*"c)(1)
                        Else
                            Tt = ""
                        End If
                        FGrid1(0, RU).Value = Tt
                        FGrid1(5, RU).Value = ""
                        FGrid1(6, RU).Value = ""
                    End If
                End If
                If FGrid1.CurrentCell.ColumnIndex > 4 Then
                    CalcolaRighi(RU)
                End If

            End If

            If C < 0 Then Exit Sub
        End If

        ' On the last row only the insertion labels are refreshed and the default format is kept.
        If R = FGrid1.RowCount - 1 Then
            AttivaElementi()
        Else
            AttivaElementi()
            Dim N As Short = 0
            Tt = FGrid1(0, R).Value
            If Tt Is Nothing Then Tt = ""
            ' N = -1 keeps the default format for chapter headers, items whose amount comes from
            ' sub-items, every chapter A row, column 7 of an item and column 8 of a sub-item.
            If FGrid1(1, R).Value = "A" Or FGrid1(1, R).Value = "B" Then N = -1
            If FGrid1(2, R).Value <> "" Then
                If R = FGrid1.RowCount - 1 OrElse FGrid1(3, R + 1).Value <> "" Then N = -1
            End If

            If R < RigoB Then N = -1


            If N = 0 And C = 7 And FGrid1(2, R).Value <> "" Then N = -1
            If N = 0 And C = 8 And FGrid1(3, R).Value <> "" Then N = -1


            If N = 0 Then
                If C = 5 Then Tipo = "1;0;6¨2.3¨3¨.;0"
                If C = 6 Then Tipo = "1;11;¨¨¨¨¨;0;1"
                If C > 6 Then Tipo = "1;0;14¨11.2¨2¨,;0"

            End If

            ' Descriptions of user rows in chapter B get their own format; supplied "*" rows and
            ' headers keep the default.
            If C = 4 And R >= RigoB And Not Tt.Contains("*") And FGrid1(1, R).Value = "" Then Tipo = "1;0;¨150¨1¨¨¨;0"


        End If


1:
        Dim Cs() As Short = {4, 4, FGrid1.ColumnCount - 2}
        FEdit.CelleDaSaltare(Cs) = ""

        Tt = ""
        Dim RigS As Short = 0
        ' For descriptions the indent (one or two SpF) is measured in the cell's font through
        ' FEdit.Label1 and passed to SpazioPrima. Example: a sub-item passes ten spaces with the
        ' label width minus 4 pixels, two fewer when the cell font is bold.
        If C = 4 AndAlso FGrid1(1, R).Value = "" AndAlso R < FGrid1.RowCount - 1 Then
            Sp = Space(5)
            If FGrid1(2, R).Value <> "" Then Tt = Sp
            If FGrid1(3, R).Value <> "" Then Tt = Sp & Sp
            Sp = Tt
            FEdit.Label1.Font = FGrid1(4, R).Style.Font
            FEdit.Label1.Text = Sp
            RigS = FEdit.Label1.Width - 4
        End If
        If RigS > 0 And FGrid1(C, R).InheritedStyle.Font.Bold = True Then
            RigS = RigS - 2
        End If


        FEdit.SpazioPrima(Tt) = RigS
        FEdit.DefDatiCella(False) = Tipo

        FGrid1.CurrentCell = FGrid1(C, R)
        OldCella = FGrid1(C, R)

    End Sub
    ''' <summary>
    ''' Edits the available amount in place with the same format string used for amount columns.
    ''' </summary>
    Private Sub lbImportoOpera_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbImportoOpera.Click
        If SoloLettura = True Or NoModifiche = True Then Exit Sub
        FEdit.CreaFormEdit(lbImportoOpera, False, False, True)
        FEdit.DefDatiCella(False) = "1;0;14¨11.2¨2¨,;0"
        FEdit.CellaGrigliaAttiva(0, 0)
    End Sub

    ''' <summary>
    ''' Writes FGrid2 as an RTF table into the file opened by frmOpzioniStampe.AprePerWord: a title
    ''' row, one seven-cell row per FGrid2 row, a total row with lbTotale and the designers'
    ''' signature, then hands the document path built from the client file to DocumentoInWord. It
    ''' relies on AnteprimaDiStampa having reduced FGrid2 to seven columns.
    ''' </summary>
    Private Sub QuadroRTF()
        '========================================
        Dim stq As String
        Dim TpF As String
        Dim TpS As String
        Dim TpN As String
        Dim TpX As String


        TpF = ""
        TpS = ""
        CreaRTF.LeggePrDl(TpF, TpS, True)
        ' For a project the second string returned by LeggePrDl is used as the designer names.
        If TipoFile("") = "progetto" Then TpF = TpS

        Dim Lt As Boolean
        ' With several names the last comma becomes " e " and the caption turns plural; InStrRev
        ' is 1-based, so PPP - 1 is the comma's zero-based index. Example: "X, Y, Z" becomes "X, Y
        ' e Z".
        If InStr(TpF, ",") > 0 Then
            Dim PPP As Short = InStrRev(TpF, ",")

            TpF = TpF.Substring(0, PPP - 1) + " e " + Trim(Mid(TpF, PPP + 1))
            Lt = True
        End If

        Dim Fl As Short
        frmOpzioniStampe.AprePerWord(Fl)
        ' -1 means no output file was opened.
        If Fl = -1 Then Exit Sub
        BlocchiRTF(Fl, 1)
        BlocchiRTF(Fl, 2)
        PrintLine(Fl, "\paperw11906\paperh16838\margl1418\margr1418\margt1021\margb1134\deftab709\widowctrl\ftnbj\aenddoc\hyphhotz283\hyphcaps0\formshade\viewkind1\viewscale75\pgbrdrhead\pgbrdrfoot\fet0\sectd\linex0\headery709\footery709\colsx709\endnhere\sectdefaultcl")
        PrintLine(Fl, "\paperw11906\paperh16838\margl1134\margr1134\margt1417\margb1134\deftab708\widowctrl\ftnbj\aenddoc\hyphhotz283\noxlattoyen\expshrtn\noultrlspc\dntblnsbdb\nospaceforul\formshade\viewkind1\viewscale100\pgbrdrhead\pgbrdrfoot\fet0\sectd\linex0\headery708\footery708\colsx708\endnhere\sectlinegrid360\sectdefaultcl")
        PrintLine(Fl, "\pard\plain\qc\nowidctlpar\widctlpar\adjustright\ang1040\cgrid")
        PrintLine(Fl, "\trowd\trgaph70\trrh578\trleft142\trkeep\trbrdrt\brdrs\brdrw10 \trbrdrl\brdrs\brdrw10 \trbrdrb\brdrs\brdrw10 \trbrdrr\brdrs\brdrw10 \trbrdrh\brdrs\brdrw10 \trbrdrv\brdrs\brdrw10")
        PrintLine(Fl, "\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(Fl, "\cellx10135")
        PrintLine(Fl, "\pard\qc\nowidctlpar\widctlpar\intbl\adjustright")
        PrintLine(Fl, "{\b\fs24\lang1033 QUADRO ECONOMICO}{\b\f1\fs18\charscalex90 \cell }")
        PrintLine(Fl, "\pard \nowidctlpar\widctlpar\intbl\adjustright{\f1 \row }")
        ' Right edges of the seven cells in twips, one per remaining FGrid2 column.
        Dim LG() As Short = {442, 762, 1082, 6237, 7524, 8812, 10135}
        PrintLine(Fl, "\trowd")
        PrintLine(Fl, "\trgaph70\trleft142\trbrdrt\brdrs\brdrw10\trbrdrl\brdrs\brdrw10\trbrdrb\brdrs\brdrw10\trbrdrr\brdrs\brdrw10\trbrdrh\brdrs\brdrw10\trbrdrv\brdrs\brdrw10")
        For I As Short = 0 To LG.Length - 1
            stq = "\clvertalt"
            If I > 3 Then stq = "\clvertalb"
            stq = "\clvertalc"

            PrintLine(Fl, stq & "\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")

            PrintLine(Fl, "\cellx" & Format(LG(I), ""))
        Next

        PrintLine(Fl, "{\b\f1\fs18\charscalex90}")
        For I As Short = 0 To FGrid2.RowCount - 1

            PrintLine(Fl, "\pard\plain\s2\qc\keepn\nowidctlpar\widctlpar\intbl\outlinelevel1\adjustright\fs18\lang1040\cgrid")
            stq = FGrid2(0, I).Value
            If stq = "B" Then
                PrintLine(Fl, "\pard\nowidctlpar\widctlpar\intbl\adjustright")
                stq = FGrid2(1, I).Value
            End If


            TpS = FGrid2(1, I).Value
            TpN = FGrid2(2, I).Value

            TpX = FGrid2(6, I).Value
            Dim TpD As String = FGrid2(3, I).Value

            Dim Al As String = "\pard\nowidctlpar\widctlpar\intbl\adjustright"
            Dim Gr As String = ""
            Dim Bf As String = "\b"

            If stq <> "" Then Gr = "\b"


            ' Rows without letter, item or sub-item number are aligned by content: right when the
            ' description starts with "Totale", otherwise left.
            If stq & TpS & TpN = "" Then
                If TpD.StartsWith("Totale") Then
                    Al = "\pard\qr\nowidctlpar\widctlpar\intbl\adjustright"
                Else
                    Al = "\pard\ql\nowidctlpar\widctlpar\intbl\adjustright"
                End If

                If TpX <> "" Then Bf = "{\b"
            End If

            stq = FGrid2(0, I).Value
            PrintLine(Fl, "{\b\f1\charscalex90 " & stq & "\cell }")


            stq = FGrid2(1, I).Value
            PrintLine(Fl, "{\f1\charscalex90 " & stq & "\cell }")


            stq = FGrid2(2, I).Value
            PrintLine(Fl, "{\f1\charscalex90 " & stq & "\cell }")

            PrintLine(Fl, Al)
            stq = FGrid2(3, I).Value
            ' Multi-line descriptions keep their break as an RTF paragraph mark.
            stq = stq.Replace(vbCrLf, "\par ")
            PrintLine(Fl, "{" & Gr & "\f1\charscalex90 " & stq & "\cell }")

            PrintLine(Fl, "\pard\qr\nowidctlpar\widctlpar\intbl\adjustright")
            stq = FGrid2(4, I).Value
            PrintLine(Fl, "{\f1\charscalex90 " & stq & "\cell }")

            stq = FGrid2(5, I).Value
            ' A leading "*" in this amount column is not printed.
            If stq <> "" AndAlso stq.StartsWith("*") Then stq = stq.Substring(1)
            PrintLine(Fl, "{\f1\charscalex90 " & stq & "\cell }")

            stq = FGrid2(6, I).Value
            PrintLine(Fl, "{\b\f1\charscalex90 " & stq & "\cell }")
            PrintLine(Fl, "{\f1\fs20\row}")
        Next
        PrintLine(Fl, "\trowd\trgaph70\trrh517\trleft142\trkeep\trbrdrt\brdrs\brdrw10\trbrdrl\brdrs\brdrw10\trbrdrb\brdrs\brdrw10\trbrdrr\brdrs\brdrw10\trbrdrh\brdrs\brdrw10\trbrdrv\brdrs\brdrw10")
        PrintLine(Fl, "\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(Fl, "\cellx10135")
        PrintLine(Fl, "\pard\qr\nowidctlpar\widctlpar\intbl\adjustright")
        PrintLine(Fl, "{\b\f1\fs24 " & lbTotale.Text & "}")
        PrintLine(Fl, "{\b\f1\fs18\charscalex90 \cell }")
        PrintLine(Fl, "\pard \nowidctlpar\widctlpar\intbl\adjustright")
        PrintLine(Fl, "{\f1 \row }")

        PrintLine(Fl, "\pard\li142\nowidctlpar\widctlpar\adjustright {\f1\fs22\par\par }")
        PrintLine(Fl, "\pard\fi708\nowidctlpar\widctlpar\adjustright ")
        PrintLine(Fl, "\pard\qr")
        TpS = "Il Progettista"
        If Lt = True Then TpS = "I Progettisti"
        PrintLine(Fl, "{\f1\fs24 " & TpS & "\par }")
        PrintLine(Fl, "{\f1\fs20\b " & TpF & "}}}")

        FileClose(Fl)
        ' The document path lies in an AttiDefinitivi folder beside the client file, named after
        ' it with the _QuadroEconomico.Rtf suffix.
        TpF = System.IO.Path.GetDirectoryName(MieVariabili.Cliente) & "\AttiDefinitivi\" & System.IO.Path.GetFileName(MieVariabili.Cliente) & "_QuadroEconomico.Rtf"
        DocumentoInWord(TpF)

    End Sub
    ''' <summary>
    ''' Sets LavoriP to chapter A's total, BaseAstaP to that total minus the labour cost in row 5
    ''' when shown, and BaseAstaD to a sentence on the labour cost's origin read from row 5's
    ''' description. Example: a total of 100000 and labour of 20000 give 80000.
    ''' </summary>
    Private Sub ImportoBaseAsta()
        LavoriP = FGrid1(9, 0).Value
        Dim A As String = LavoriP
        Dim M As String = ""

        CompattaLire(A)
        Dim S As Double = Val(A)
        A = ""
        If FGrid1.Rows(5).Visible = True Then
            A = FGrid1(7, 5).Value
            M = FGrid1(4, 5).Value
        End If
        BaseAstaP = Formatta(S - Val(A), "", "")
        If InStr(M, "%") > 0 Then
            A = "Nella misura del " & M
        Else
            ' Text in parentheses is read as a list of source codes; each digit 1, 2 or 3 present
            ' adds its source to the sentence.
            Dim SSt As Short = InStr(M, "(")
            If SSt > 0 Then
                M = Mid(M, SSt + 1)
                M = M.Substring(0, M.Length - 1)

                A = "Importo Somma di: "
                Dim B1 As String = ""
                If InStr(M, "1") > 0 Then B1 = "Capitolo Oneri Sicurezza del Computo Metrico"
                Dim B2 As String = ""
                If InStr(M, "2") > 0 Then B2 = "Applicazione delle incidenze percentuali assegnate alle singoli Voci di Computo"
                Dim B3 As String = ""
                If InStr(M, "3") > 0 Then B3 = "Raggruppamento degli articoli contenuti nel Computo relativi alla Sicurezza"
                If B1 <> "" Then A &= B1
                If B2 <> "" Then A &= ", " & B2
                If B3 <> "" Then A &= ", " & B3
            Else
                M = Mid(M, 1, 1)
                If Val(M) = 1 Then A = "Come da Capitolo Oneri Sicurezza del Computo Metrico"
                If Val(M) = 2 Then A = "Derivante dall'applicazione delle incidenze percentuali assegnate alle singoli Voci di Computo"
                If Val(M) = 3 Then A = "Derivante dal Raggruppamento degli articoli contenuti nel Computo relativi alla Sicurezza"
                If Val(M) = 5 Then A = "a Corpo, OPPURE, Come da elaborato Stima Oneri della Sicurezza e Quadro Incidenza Manodopera, OPPURE ....."
            End If

        End If
        BaseAstaD = A


    End Sub
    ''' <summary>
    ''' Inserts a row for the code on the clicked label ("B.item" or "B.item.sub") at or near the
    ''' current row, renumbers the items or sub-items after it and shifts references through
    ''' Rinumera, refreshes the totals and opens the editor on the new description.
    ''' </summary>
    Private Sub lbElemento1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbElemento3.Click, lbElemento2.Click, lbElemento1.Click
        Dim Rif As String = sender.Text
        Dim R As Short = FGrid1.CurrentCell.RowIndex
        Dim TalPP As Short = 1
        Dim TalPS As Short = 1
        Dim Cst() As String = Rif.Split("."c)
        ' Cst always has three entries, so a code without sub number leaves Cst(2) as Nothing,
        ' which VB string comparison treats as "".
        ReDim Preserve Cst(2)


        ' On the last row the new rows go just above it and no renumbering is done. Example:
        ' B.14.3 becomes a sub-item row, B.15 an item row, and B.15.1 adds item 15 plus its first
        ' sub-item.
        If R = FGrid1.RowCount - 1 Then
            If Cst(1) = FGrid1(2, R - 1).Value Or Val(Cst(2)) > 1 Then
                FGrid1.Rows.Insert(R, "", "", "", Cst(2))

            Else
                FGrid1.Rows.Insert(R, "", "", Cst(1))
                If Cst(2) <> "" Then FGrid1.Rows.Insert(R + 1, "", "", "", Cst(2))

            End If
            GoTo 1
        End If

        ' Sub-item 1 of the current item goes on the next row; the following sub-items are then
        ' renumbered.
        If Cst(2) = "1" And Cst(1) = FGrid1(2, R).Value Then
            R = R + 1
        Else
            ' On a sub-item row a different number moves the insertion point by the difference
            ' (from sub 2, code .3 inserts one row lower) and only references shift; the same
            ' number inserts above and the later sub-items go up by one.
            If Cst(2) <> "" And FGrid1(3, R).Value <> "" Then
                Rif = FGrid1(3, R).Value
                If Cst(2) <> Rif Then
                    R = R + (Val(Cst(2)) - Val(Rif))
                    FGrid1.Rows.Insert(R, "", "", "", Cst(2))
                    GoTo 2
                End If
            Else
                ' Otherwise a new item takes the current row's place, optionally with its first
                ' sub-item, and later item numbers go up by one.
                FGrid1.Rows.Insert(R, "", "", Cst(1))

                If Cst(2) <> "" Then
                    FGrid1.Rows.Insert(R + 1, "", "", "", Cst(2))
                    TalPS = 2
                End If
                Rinumera(R, TalPS, 1, 2)
                GoTo 3
            End If
        End If
        FGrid1.Rows.Insert(R, "", "", "", Cst(2))
        Rinumera(R, TalPS, 1, 3)
        GoTo 3
2:
        Rinumera(R, TalPS, 0, 1)
3:
        lbImportoOpera_TextChanged(Nothing, Nothing)

1:

        ' Scrolls when the row ten below the new one is not displayed.
        Dim Rw As Short = R + 10
        If Rw > FGrid1.RowCount - 1 Then Rw = FGrid1.RowCount - 1
        If FGrid1.Rows(Rw).Displayed = False Then
            VisualizzaPrimoRigo(FGrid1, 4, Rw)
        End If

        FGrid1.CurrentCell = FGrid1(4, R)

        FEdit.CellaGrigliaAttiva(4, R)

    End Sub
    ''' <summary>
    ''' Lists the quadroutente*.txt files of Gruppi, compared in lower case, in a context menu
    ''' attached to the clicked control and shown at its right edge; each entry calls
    ''' SelezionaQuadri.
    ''' </summary>
    Private Sub GestioneQuadri(ByVal sender As Object, ByVal T As String)

        Dim Elenco() As String = IO.Directory.GetFiles(Application.StartupPath & "\Gruppi")

        Dim Cm As New ContextMenu

        Dim Cl As String = ""

        For I As Short = 0 To Elenco.Length - 1
            Dim Stk As String = System.IO.Path.GetFileName(Elenco(I)).ToLower
            If Stk.EndsWith(".txt") And Stk.StartsWith("quadroutente") Then
                Cm.MenuItems.Add(New MenuItem(Stk, AddressOf SelezionaQuadri))
            End If

        Next

        sender.ContextMenu = Cm
        sender.ContextMenu.Show(sender, New Point(sender.Width, 0))

    End Sub
    Private Sub SelezionaQuadri(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Stop
        Dim Mn As MenuItem = sender
        Dim Cl As String = ""
        Dim Rg As Short = -1
        Dim Stk As String = Mn.Text

        Stk = Application.StartupPath & "\Gruppi\" & Stk
    End Sub

    ''' <summary>
    ''' Four buttons act on one target row: Button1 and Button3 look for the supplied "Per
    ''' Imprevisti" row, Button2 and Button4 use the last row. Buttons 1 and 2 add the current
    ''' rounding difference to its amount, 3 and 4 clear its percentage, code and amount; all
    ''' recompute the totals. Example: a difference of 500 added to 2000 gives 2500, after which the
    ''' difference is 0 unless a percentage on that row recomputes it.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click, Button2.Click, Button3.Click, Button4.Click
        Dim R As Short = FGrid1.Rows.Count - 1
        Dim Imp As Double = Val(CompattaMoneta(lbArrotondamento.Text))
        If sender Is Button1 Or sender Is Button3 Then
            For R = RigoB + 1 To FGrid1.Rows.Count - 1
                Dim Rf As String = FGrid1(0, R).Value
                Dim Sk As String = FGrid1(4, R).Value
                If Rf = "" Then Continue For
                If Not Rf.Contains("*") Then Continue For
                If Sk.Trim = "Per Imprevisti" Then
                    Exit For
                End If
            Next
        End If
        If sender Is Button1 Or sender Is Button2 Then
            FGrid1(8, R).Value = Formatta(Imp + Val(CompattaMoneta(FGrid1(8, R).Value)), "", "")
            CalcolaRighi()
        End If
        If sender Is Button3 Or sender Is Button4 Then
            FGrid1(5, R).Value = ""
            FGrid1(6, R).Value = ""
            FGrid1(8, R).Value = ""
            CalcolaRighi()
        End If
    End Sub
    ''' <summary>
    ''' Recomputes the grand total (chapter A total in row 0 plus chapter B total on the B header)
    ''' and the difference from the available amount; also called directly after each recalculation.
    ''' Example: available 150000, A 100000 and B 45000 give 145000 and a difference of 5000.
    ''' </summary>
    Private Sub lbImportoOpera_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbImportoOpera.TextChanged
        If FGrid1.RowCount = RigoB + 1 Then Exit Sub ''--Non ancora formato il Quadro
        Dim St As String = FGrid1(9, RigoB).Value
        CompattaLire(St)
        Dim ImpA As Double = Val(St)

        St = FGrid1(9, 0).Value
        CompattaLire(St)
        ImpA = ImpA + Val(St)
        lbTotale.Text = Formatta(ImpA, "", "")


        St = lbImportoOpera.Text
        CompattaLire(St)
        lbArrotondamento.Text = Formatta(Val(St) - ImpA, "", "")
    End Sub
    ''' <summary>
    ''' Opens frmListe as a modal picker of rows that may serve as a percentage base: each FGrid1
    ''' row above the current one is listed as its index followed by columns 1 onward, so
    ''' GestioneLista, bound through D_Liste, can map a pick back to a grid row. The dialog is
    ''' placed 700 pixels left of Rt.
    ''' </summary>
    Private Sub TriangoloGiu(ByVal Ctr As Control, ByRef A As String, ByVal Rt As Point, _
                             Optional ByVal P As Short = 0)
        Dim Dgv As DataGridView = Nothing
        If TypeOf Ctr Is DataGridView Then Dgv = Ctr
        Dim RC As Short = -1
        Dim Restit() As String = New String() {}
        Dim R As Short
        Dim N As Short = -1

        If Dgv IsNot Nothing Then
            RC = Dgv.CurrentCell.ColumnIndex
            R = Dgv.CurrentCell.RowIndex
        End If
        Dim Ds As String = ""
        Dim St As String = ""
        Dim Nt As String = ""

        Dim I As Short
        Dim Ky As String = A

        Dim FrmL As New frmListe
        Dim Lst2 As New List(Of String)
        FrmL.D_Liste = New D_GestioneLista(AddressOf GestioneLista)
        FrmL.tipoLista = 3
        FrmL.Lst = Lst2
        If A = "" Then

            ' Only rows above the current one are offered, so a percentage can refer only to an
            ' earlier row.
            For R = 0 To FGrid1.CurrentCell.RowIndex - 1
                N += 1
                ReDim Preserve Restit(N)
                Restit(N) = N.ToString
                For I = 1 To FGrid1.ColumnCount - 1
                    Restit(N) += vbTab + FGrid1(I, R).Value
                Next
            Next
            FrmL.FGrid1.ColumnCount = Restit(0).Split(vbTab).Length

            Ds = "700;/;0,25,25,25,f"
            For I = 5 To FGrid1.ColumnCount - 1
                Ds = Ds & "," & FGrid1.Columns(I).Width.ToString
            Next
            Ds = Ds & "|1"
            Rt.X = Rt.X - 700

        End If
        Dim Ir As Short = 0
        ' When the list grid shows column headers the first entry is skipped.
        If FrmL.FGrid1.ColumnHeadersVisible = True Then Ir = 1
        For I = Ir To Restit.Length - 1
            ' Entries that are only an index, all other columns empty, are left out; a "¶" in the
            ' text becomes a line break.
            If Restit(I).Trim = "" Or Restit(I).Trim = Restit(I).Split(vbTab)(0) Then Continue For
            Lst2.Add(Restit(I).Replace("¶", vbCrLf))
        Next


        FrmL.btnCerca.Visible = False
        FrmL.btnAltro.Text = "Rimuovi Riferimento"
        FrmL.btnAltro.Width = 200
        FrmL.btnAltro.Left = FrmL.cmdAnnulla.Left - FrmL.btnAltro.Width

        FrmL.tipoLista = 3
        FrmL.Lst = Lst2
        FrmL.Location = New Point(Rt.X, Rt.Y)

        FrmL.tipoLista = 3
        FrmL.dimColonne = Ds
        FrmL.lbNotazioni.Text = Nt

        FrmL.ShowDialog()
        A = FrmL.lbNotazioni.Text

        FrmL.Dispose()
    End Sub
    ''' <summary>
    ''' Applies the pick from the reference list to the current FGrid1 row: R = -1 removes the
    ''' percentage and reference; otherwise R becomes the referenced grid row, whose code is built,
    ''' checked and stored in column 6 and whose index goes to column 0, before amounts are
    ''' recomputed.
    ''' </summary>
    Private Sub GestioneLista(ByVal G As DataGridView, ByVal R As Short)
        If SoloLettura = True Or NoModifiche = True Then Exit Sub
        Dim I As Short = FGrid1.CurrentCell.RowIndex
        If R = -1 Then
            FGrid1(5, I).Value = ""
            FGrid1(6, I).Value = ""
            FGrid1(0, I).Value = If(InStr(FGrid1(0, I).Value, "*") > 0, "*", "")
            CalcolaRighi()

        Else
            ' The first list column holds the FGrid1 row index TriangoloGiu put in front of each
            ' entry.
            R = Val(G(0, R).Value)

            Dim St As String = ""
            Dim St2 As String = ""
            Dim St3 As String = ""
            If FGrid1(1, R).Value = "A" Then
                St = "A"
            Else
                Dim K As Short
                ' Walks up from the picked row to its chapter header, collecting its own sub
                ' number and the nearest item number, to build a code such as "B.7.2".
                For K = R To 0 Step -1
                    If K = R Then St3 = FGrid1(3, K).Value
                    If St2 = "" Then St2 = FGrid1(2, K).Value
                    St = FGrid1(1, K).Value
                    If St <> "" Then Exit For
                Next
                If St2 <> "" Then St &= "." & St2
                If St3 <> "" Then St &= "." & St3

                ' A base containing the current row would make its amount depend on itself: a
                ' chapter header with no other header before the current row, or an item with no
                ' other item in between. Example: while editing B.7.2, picking B.7 or the B header
                ' is refused.
                If St2 & St3 = "" Then
                    For K = R + 1 To I
                        If FGrid1(1, K).Value <> "" Then Exit For
                        If K = I Then GoTo 1
                    Next
                End If
                If St2 <> "" And St3 = "" Then
                    For K = R + 1 To I
                        If FGrid1(2, K).Value <> "" Then Exit For
                        If K = I Then GoTo 1
                    Next
                End If


            End If
            FGrid1(6, I).Value = St
            FEdit.txtEdit.Text = St
            St = FGrid1(0, I).Value
            If St <> "" AndAlso St.Contains("*") Then
                St = "*"
            Else
                St = ""
            End If
            ' Column 0 keeps the "*" of supplied rows after the referenced row index.
            FGrid1(0, I).Value = R.ToString & St
            CalcolaRighi()
            FEdit.CellaGrigliaAttiva(6, I)
            Exit Sub
1:
            MsgBox("Questo riferimento non è valido perchè, se adottato, darebbe luogo ad un aggiornamento senza fine degli importi.")
            G.CurrentCell = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Sets the insertion labels in Panel1 to the codes that may be inserted at the current row and
    ''' hides the panel for chapter A and the B header. Example: on the last row, with item 14
    ''' having sub-items up to 2 above it, the labels read B.14.3, B.15 and B.15.1.
    ''' </summary>
    Private Sub AttivaElementi()
        If SoloLettura = True Or NoModifiche = True Then Exit Sub
        Dim R As Short = FGrid1.CurrentCell.RowIndex
        Dim Rif As String = ""
        Dim D As String = ""


        If R <= RigoB Then
            Panel1.Visible = False
            Exit Sub
        End If
        Panel1.Visible = True

        Dim B1 As Boolean
        Dim B2 As Boolean
        Dim B3 As Boolean
        ' On the first chapter B row the offers are B.1 and B.1.1.
        If R = RigoB Or R = RigoB + 1 Then
            lbElemento1.Text = "B.1"
            B1 = True
            lbElemento2.Text = "B.1.1"
            B2 = True
        End If
        If R = FGrid1.RowCount - 1 Then
            For I As Short = R - 1 To 0 Step -1
                If D = "" And FGrid1(3, I).Value <> "" Then D = FGrid1(3, I).Value
                If FGrid1(2, I).Value <> "" Then
                    Rif = FGrid1(2, I).Value
                    Exit For
                End If
            Next
            lbElemento1.Text = "B." & Rif & "." & (Val(D) + 1).ToString
            B1 = True

            lbElemento2.Text = "B." & (Val(Rif) + 1).ToString
            B2 = True

            lbElemento3.Text = "B." & (Val(Rif) + 1).ToString & ".1"
            B3 = True
        End If

        ' On an item row the offers are its own number, which inserts a new item before it, and
        ' its first sub-item.
        If (FGrid1(3, R - 1).Value <> "" Or FGrid1(2, R - 1).Value <> "") And FGrid1(2, R).Value <> "" Then
            lbElemento1.Text = "B." + FGrid1(2, R).Value
            B1 = True
            lbElemento2.Text = "B." + FGrid1(2, R).Value + ".1"
            B2 = True
        End If

        ' On a sub-item row the offers are its own code and the number after the last sub-item of
        ' its group, found by looking for the next item row; without a later item only the first
        ' offer shows.
        If (FGrid1(3, R - 1).Value <> "" Or FGrid1(2, R - 1).Value <> "") And FGrid1(3, R).Value <> "" Then
            For I As Short = R - 1 To 0 Step -1
                If FGrid1(2, I).Value <> "" Then
                    Rif = FGrid1(2, I).Value
                    Exit For
                End If
            Next
            lbElemento1.Text = "B." + Rif + "." + FGrid1(3, R).Value
            B1 = True
            For I As Short = R + 1 To FGrid1.RowCount - 1
                If FGrid1(2, I).Value <> "" Then
                    lbElemento2.Text = "B." & Rif & "." & (Val(FGrid1(3, I - 1).Value) + 1).ToString
                    B2 = True
                    Exit For
                End If
            Next

        End If

        ' Labels whose flag stayed False are hidden, so only the offers valid for this row type
        ' can be clicked.
        lbElemento1.Visible = B1
        lbElemento2.Visible = B2
        lbElemento3.Visible = B3

    End Sub
    ''' <summary>
    ''' Writes the file CaricaQuadroEconomico reads: the available amount on the first line, then
    ''' one line per chapter B row with columns 0 to 8 joined by tabs. Chapter A and the column 9
    ''' totals are not stored because they are rebuilt at load, and trimming strips the description
    ''' indent the loader adds back.
    ''' </summary>
    Private Sub SalvaQuadro()
        Dim Fl As Short = FreeFile()
        Dim St As String
        Dim Cl As Short
        Dim R As Short
        Dim C As String = ""
        FileOpen(Fl, NomeFile, OpenMode.Output)
        PrintLine(Fl, lbImportoOpera.Text)
        For R = RigoB + 1 To FGrid1.RowCount - 1
            C = ""
            For Cl = 0 To FGrid1.ColumnCount - 2
                St = FGrid1(Cl, R).Value
                If St Is Nothing Then St = ""
                C &= vbTab & St.Trim
            Next
            ' Substring(1) drops the leading tab and TrimEnd drops trailing empty fields; a
            ' shorter line just leaves later cells empty when reloaded.
            PrintLine(Fl, C.Substring(1).TrimEnd)
        Next
        FileClose(Fl)
    End Sub

    ''' <summary>
    ''' Recomputes every chapter B amount in one top-down pass: percentage rows get base × percent /
    ''' 100, sub-item amounts in column 7 accumulate in IZ and go into their item's column 8 (row
    ''' RS) when the next item starts or at the end, and PF gathers item amounts into the chapter B
    ''' total on the B header. Since references point upward, each base is already computed when
    ''' read.
    ''' </summary>
    Private Sub CalcolaRighi(Optional ByVal R1 As Short = 0)
        Dim St As String
        Dim PF As Double
        Dim IZ As Double
        Dim Rif As String
        Dim R As Short
        Dim RS As Short = -1
        Dim C As Short
        Dim Rf As String
        For R = RigoB + 1 To FGrid1.RowCount - 1
            Rf = FGrid1(0, R).Value
            If Rf Is Nothing Then Rf = ""
            Rf = Rf.Split("*"c)(0)
            Rif = FGrid1(6, R).Value
            ' An "A" code refers to row 0, whose base is the chapter A total in column 9.
            If Rif = "A" Then Rf = "0"
            C = -1
            If Rf <> "" Then C = Val(Rf)
            If FGrid1(2, R).Value <> "" Then
                If R < FGrid1.Rows.Count - 1 Then
                    ' An item without sub-items and with a reference is computed from the
                    ' referenced row: its column 8 if that row is an item, column 9 for row 0,
                    ' otherwise column 7. Example: 10 percent of a base of 50000 gives 5000.
                    If FGrid1(3, R + 1).Value = "" And Rif <> "" Then

                        St = FGrid1(7, C).Value
                        Rif = FGrid1(5, R).Value
                        If FGrid1(2, C).Value <> "" Then St = FGrid1(8, C).Value
                        If C = 0 Then St = FGrid1(9, C).Value
                        CompattaLire(St)
                        FGrid1(8, R).Value = Formatta(Val(St) * Val(Rif) / 100, "", "")
                    End If
                    ' A new item closes the previous group: the pending sub-item sum goes into
                    ' that item and into PF.
                    If IZ > 0 Then
                        FGrid1(8, RS).Value = Formatta(IZ, "", "")
                        PF = PF + IZ
                        IZ = 0
                    End If
                    ' An item with sub-items shows no amount until its group closes and is not
                    ' added to PF here.
                    If FGrid1(3, R + 1).Value <> "" Then
                        FGrid1(8, R).Value = ""
                        RS = R
                        Continue For
                    End If
                End If
            End If
            If FGrid1(3, R).Value <> "" Then

                If Rif <> "" Then
                    St = FGrid1(7, C).Value
                    Rif = FGrid1(5, R).Value
                    If FGrid1(2, C).Value <> "" Then St = FGrid1(8, C).Value
                    If C = 0 Then St = FGrid1(9, C).Value
                    CompattaLire(St)
                    FGrid1(7, R).Value = Formatta(Val(St) * Val(Rif) / 100, "", "")
                End If
                ' Sub-item amounts feed only IZ; their column 8 is normally empty, so the PF line
                ' adds nothing for them.
                IZ = IZ + Val(CompattaMoneta(FGrid1(7, R).Value))
            End If
            PF = PF + Val(CompattaMoneta(FGrid1(8, R).Value))
        Next
        If IZ > 0 Then
            FGrid1(8, RS).Value = Formatta(IZ, "", "")
            PF = PF + IZ
        End If

        FGrid1(9, RigoB).Value = Formatta(PF, "", "")

        lbImportoOpera_TextChanged(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Keeps numbering and references consistent after rows are inserted or removed at R. Y = 2
    ''' adds X to every item number below R, Y = 3 adds Mn to the sub-item numbers below R up to the
    ''' next item, and Y = 1 leaves numbers alone. Then each column-0 reference at or beyond R moves
    ''' by N × Mn and its code is rewritten. Example: inserting two rows at 20 turns a reference to
    ''' 25 into 27.
    ''' </summary>
    Private Sub Rinumera(ByVal R As Short, ByVal N As Short, ByVal X As Short, ByVal Y As Short, _
                                                Optional ByVal Mn As Short = 1, _
                                                Optional ByVal Dgv As DataGridView = Nothing)
        If Dgv Is Nothing Then Dgv = FGrid1
        If Y = 1 Then
        ElseIf Y = 2 Then
            For I As Short = R + 1 To Dgv.RowCount - 1
                Dim Stk As String = Dgv(2, I).Value
                If Stk <> "" Then Dgv(2, I).Value = (Val(Stk) + X).ToString

            Next
        Else
            For I As Short = R + 1 To Dgv.RowCount - 1
                If Dgv(2, I).Value <> "" Then Exit For
                Dim Stk As String = Dgv(3, I).Value
                Dgv(3, I).Value = (Val(Stk) + Mn).ToString
            Next
        End If


        If Mn = -1 Then R = R + 1 'Eliminazione rigo selezionato

        For I As Short = R + 1 To Dgv.RowCount - 1

            Dim Stk As String = Dgv(0, I).Value
            If Stk Is Nothing Then Stk = ""
            Dim J As Short = Val(Stk)
            Dim K As String = ""
            If Stk.Contains("*") Then K = "*"
            If J >= R Then
                J = J + (N * Mn)
                Dgv(0, I).Value = J.ToString & K
                CodiceRiferimento(I, J, Dgv)
            End If
        Next

    End Sub

End Class
