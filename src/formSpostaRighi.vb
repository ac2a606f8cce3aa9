Public Class formSpostaRighi
    Private DgV As DataGridView
    ''' <summary>
    ''' Sposta holds the index of the picked-up row, and -1 when no move is pending.
    ''' </summary>
    Private Cln, Hf, oldT As Int16, Sposta As Int16 = -1
    Private MeH As Int16
    Private FMobili As Boolean
    Private MoveNascosti, MoveVis1, MoveVis2 As Boolean
    Private Delegato1 As [Delegate]
    Private btnSalva, btnAnnulla As Button
    Friend GestioneRighi, GestioneFocus As [Delegate]
    ''' <summary>
    ''' Nothing assigned to an Int16 gives 0.
    ''' </summary>
    Friend PrimoRigo As Int16 = Nothing
    Friend UltimoRigo As Int16 = 0


    ''' <summary>
    ''' Must be set before the other members, because it supplies the grid they all use.
    ''' </summary>
    Default Public WriteOnly Property GestioneFrecce(ByVal Mo As Boolean, ByVal Sp As Boolean, ByVal P As Boolean, ByVal M As Boolean, Optional ByVal C As Int16 = -1,
                                                     Optional ByVal Hf As Int16 = 0, Optional ByVal Pr As Int16 = 0, Optional ByVal Ur As Int16 = 0) As DataGridView
        Set(value As DataGridView)
            DgV = value
            '------------------------------------------------------------------------------------------------------
            ' Mo   = tasti di spostamento del rigo selezionato (Move) su/giu;
            ' Sp   = tasto di sposta rigo;
            ' P    = tasto + che serve per elimnazione o duplicazione del rigo selezionato con spostamento
            '        dei righi sottostanti;
            ' M    = tasto - che serve per elimnazione del rigo selezionato con spostamento dei righi
            '        sottostanti;
            ' Hf   = altezza in pixel dei tasti Mosse (Move) e dei tasti + e -;
            ' C    = colonna a cui si riferiscono i tasti Move, + e -;
            ' Pr   = Valore Primo Rigo che non consente lo spostamento su;
            ' Ur   = Valore Ultimo Rigo che non consente lo spostamento giu' e contiene il
            '        numero complessivo di righi totale;
            '----------------------------------------------------------------------------------------------------
            btnMove1.Visible = Mo : btnMove2.Visible = Mo : btnSposta.Visible = Sp : btnPiu.Visible = P : btnMeno.Visible = M
            If Hf = 0 Then
                Hf = btnMove1.Height
            End If
            btnMove1.Height = Hf : btnMove2.Height = Hf : btnSposta.Height = Hf : btnPiu.Height = Hf : btnMeno.Height = Hf
            ' Each button is placed one pixel less than its height apart, so neighbours overlap by
            ' one pixel. With Hf 28, the tops are 0, 27 and 54.
            Cln = C : Hf = Hf - 1 : PrimoRigo = Pr : UltimoRigo = Ur
            If Ur = 0 Then ' Se Ultimo Rigo non definito = 0 non si abilita lo spostamento al di sotto del rigo di ultima riga
                UltimoRigo = 0
            End If
            '----------------------------------------------------------------------------------------------------------------
            ' In C il numero della colonna di riferimento per il posizionamento orizz del form contenente tast di spost.
            ' Livello ottico primo rigo visibile
            Dim LvI As Int16 = 0
            If C > -1 Then
                While DgV.Rows(LvI).Visible = False
                    LvI += 1
                End While
                Me.Left = DgV.GetCellDisplayRectangle(C, LvI, True).X + DgV.Left
                Me.Top = DgV.GetCellDisplayRectangle(C, LvI, True).Y + DgV.Top
            End If
            btnMove1.Top = 0
            Dim TT As Int16 = 0
            If Mo = True Then
                TT = Hf
                btnMove2.Top = TT
                TT = TT + Hf ' Progressivo di posizionamento
            End If
            If Sp = True Then
                btnSposta.Top = TT
                TT = TT + Hf
                AddHandler DgV.CellMouseMove, AddressOf DgV_CellMouseMove
                AddHandler DgV.CellMouseUp, AddressOf DgV_CellMouseUp
            End If
            If P = True Then
                btnPiu.Top = TT
                TT = TT + Hf
            End If
            If M = True Then
                btnMeno.Top = TT
                TT = TT + Hf
            End If
            Me.Height = TT
            MeH = TT
        End Set
    End Property
    ''' <summary>
    ''' Uses DgV and Cln, so GestioneFrecce must be set first.
    ''' </summary>
    Public WriteOnly Property FrecceMobili(ByVal Salva As Object, ByVal Annulla As Object) As Boolean
        Set(value As Boolean)
            FMobili = value
            If FMobili = True Then
                AddHandler DgV.RowPostPaint, AddressOf DgV_RowPostPaint
                ' PerDiMeno di 1 in quanto opera su  Right anzichè su End 
                If Cln > -1 Then
                    Me.Width = DgV.Columns(Cln).Width - 1
                    Me.Height = 2 * btnMove1.Height
                End If
            End If
            btnSalva = Salva : btnAnnulla = Annulla
        End Set
    End Property

    Private Sub DgV_CellMouseMove(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs)
        ' Spostamento del mouse per poter selezionare la nuova posizione dello spostamento
        If Sposta = -1 Then
            Exit Sub
        End If
        '  Avverto la cella dove il mousese trova che deve diventare la corrente cella
        If e.RowIndex < 0 Then Exit Sub
        ' While a row is picked up, hovering makes the hovered row current, because the mouse-up
        ' handler reads the target from CurrentCell.
        DgV.CurrentCell = DgV(DgV.CurrentCell.ColumnIndex, e.RowIndex)
    End Sub

    Private Sub DgV_CellMouseUp(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs)
        '  Logica che impone dove deve essere spostato il rigo
        Dim NewRc As Int16 = DgV.CurrentCell.RowIndex
        If NewRc < 0 Or Sposta = -1 Then Exit Sub
        ' The row object keeps its style when it is reinserted, so the pick-up highlight is
        ' cleared before it moves.
        DgV.Rows(Sposta).DefaultCellStyle.BackColor = DgV.DefaultCellStyle.BackColor
        '  Posizionamento verso l'alto della nuova posizione (Le cosiderazioni e' l'inverso di verso il basso)
        If NewRc = Sposta Then
            ' Non fa nulla sposterebbe sopra righe storici e potrebbe essere 
            ' pericoloso e il comportamento non logico
        Else
            ' A downward target keeps the hovered index. With Sposta 1 and hovered row 3, removing
            ' row 1 shifts the rows below up by one, and the row is inserted at 3.
            Dim Row As DataGridViewRow = DgV.Rows(Sposta)
            DgV.Rows.RemoveAt(Sposta)
            ' The index is clamped after the removal, so the insert never goes past the last index
            ' of the shortened collection.
            If NewRc > DgV.RowCount - 1 Then
                NewRc = DgV.RowCount - 1
            End If
            DgV.Rows.Insert(NewRc, Row)
            DgV.CurrentCell = DgV(DgV.CurrentCell.ColumnIndex, NewRc)
        End If
        ' Ends pick-up mode before the empty-row cleanup. Sposta returns to -1 and the panel
        ' height is restored.
        LinkLabel1_LinkClicked(Nothing, Nothing)
        ' Esecuzione cancellazione righe vuote   
        For N As Int16 = DgV.RowCount - 1 To 0 Step -1
            If DgV(0, N).Value = "" Then
                DgV.Rows.RemoveAt(N)
                Exit Sub
            End If
        Next
    End Sub

    Private Sub DgV_RowPostPaint(ByVal sender As Object, ByVal e As DataGridViewRowPostPaintEventArgs)
        ' Without a reference column, the vertical repositioning below is also skipped.
        If Cln = -1 Then ' Posizionamento orizzontale da definire per luogo migliore
            Exit Sub
        End If
        Dim Pos As Int16 = DgV.GetCellDisplayRectangle(Cln, DgV.FirstDisplayedCell.RowIndex, True).X
        Me.Left = Pos + DgV.Left
        If DgV IsNot Nothing Then
            PosizionaFrecce()
        End If
    End Sub

    Public Sub PosizionaFrecce()
        ' Posizionamento verticale da definire per luogo migliore
        If DgV Is Nothing Then
            Exit Sub
        End If
        If Me.Visible = False Then
            Exit Sub
        End If
        Dim RigCorr As Int16 = DgV.CurrentCell.RowIndex
        Dim Val As Int16 = DgV.GetCellDisplayRectangle(Cln, RigCorr, True).Y
        ' A Y of 0 is treated as the current row being off screen. oldT is reset to -1 so the next
        ' visible paint repositions the panel.
        If Val = 0 Then
            oldT = -1
            If Not MoveNascosti Then MoveVis1 = btnMove1.Visible : MoveVis2 = btnMove2.Visible : MoveNascosti = True
            btnMove1.Visible = False : btnMove2.Visible = False
            Exit Sub
        End If
        If MoveNascosti Then btnMove1.Visible = MoveVis1 : btnMove2.Visible = MoveVis2 : MoveNascosti = False
        ' Skips repositioning when the row has not moved, because this runs on every row paint.
        If Val = oldT Then
            Exit Sub
        End If
        oldT = Val
        Me.Visible = btnMove1.Visible Or btnMove2.Visible
        ' Centres the panel on the current row. With Y 40, grid top 100, row height 22 and panel
        ' height 56: 40 + 100 + 11 - 28 = 123.
        Val = Val + DgV.Top + DgV.Rows(RigCorr).Height / 2 - Me.Height / 2
        Me.Top = Val
        Me.Anchor = AnchorStyles.Top + AnchorStyles.Left
        Me.Visible = True
        Me.BringToFront()
    End Sub

    Private Sub btnMove1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMove1.Click, btnMove2.Click
        Dim Vdr As Int16 = -1 ' Su
        Dim RC As Int16 = DgV.CurrentCell.RowIndex
        Dim Row As DataGridViewRow = DgV.Rows(RC)
        Dim Sov As String = "Su" ' Su 
        '  Logica che impone dove deve essere spostato il rigo
        If RC < PrimoRigo Then
            MsgBox("Operazione non consentita per il rigo selezionato")
            Exit Sub
        End If
        Dim Cl As Int16 = DgV.CurrentCell.ColumnIndex
        Dim Rt As Int16 = DgV.Rows.Count - 1
        ' When UltimoRigo is above 0, the last grid row is excluded from moves. With 10 rows, Rt
        ' is 8.
        If UltimoRigo > 0 Then
            Rt = DgV.Rows.Count - 2
        End If
        ' Both statements after Then belong to the single-line If, so Sov stays "Su" for btnMove1.
        If sender Is btnMove2 Then Vdr = 1 : Sov = "Giu"
        If Vdr = -1 And RC = PrimoRigo Then
            Exit Sub
        ElseIf Vdr = -1 And RC > Rt And UltimoRigo > 0 Then
            Exit Sub
        ElseIf Vdr = 1 And RC >= Rt And UltimoRigo > 0 Then
            Exit Sub
        ElseIf Vdr = 1 And RC >= DgV.Rows.Count - 1 Then
            Exit Sub
        End If
        DgV.Rows.RemoveAt(RC)
        DgV.Rows.Insert(RC + Vdr, Row)
        DgV.CurrentCell = DgV(Cl, RC + Vdr)
        If btnSalva IsNot Nothing Then
            btnSalva.Enabled = True
            btnAnnulla.Enabled = True
        End If
        If GestioneRighi IsNot Nothing Then
            ' GestioneRighi receives the direction text and the row index before the move.
            ' GestioneFocus receives only the grid and -1.
            GestioneRighi.DynamicInvoke(New Object() {Sov, RC})
        Else
            If GestioneFocus IsNot Nothing Then
                Vdr = -1
                GestioneFocus.DynamicInvoke(New Object() {DgV, Vdr})
            End If
        End If
    End Sub
    Private Sub btnSposta_Click(sender As Object, e As EventArgs) Handles btnSposta.Click
        Sposta = DgV.CurrentCell.RowIndex
        DgV.Rows(Sposta).DefaultCellStyle.BackColor = Color.Bisque
        Me.Height = LinkLabel1.Height
        LinkLabel1.Dock = DockStyle.Fill
        LinkLabel1.BringToFront()
        LinkLabel1.Visible = True
        ' This extra row gives a drop position below the current last row. The mouse-up handler
        ' deletes one empty row afterwards.
        DgV.Rows.Add()
        If btnSalva IsNot Nothing Then
            btnSalva.Enabled = True
            btnAnnulla.Enabled = True
        End If
    End Sub
    Private Sub btnPiu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPiu.Click, btnMeno.Click
        sender.Enabled = False : sender.Enabled = True
        Dim Sov As String = ""
        Dim RC As Int16 = 0
        Dim Cl As Int16 = Cln ' Deve vincolare ad una variabile perchè private e non aggiornata nella classe
        If Cl = -1 Then Cl = 0
        Dim Rt As Int16 = DgV.Rows.Count - 1
        If UltimoRigo > 0 Then
            Rt = DgV.Rows.Count - 2
        End If
        If DgV.CurrentCell IsNot Nothing Then RC = DgV.CurrentCell.RowIndex
        If sender Is btnPiu Then
            ' The new empty row goes above the current row and becomes current.
            DgV.Rows.Insert(RC)
            DgV.CurrentCell = DgV(Cl, RC)
        Else
            ' With UltimoRigo set, the only remaining row is never deleted.
            If UltimoRigo > 0 And RC = 0 And DgV.RowCount = 1 Then
                Exit Sub
            ElseIf UltimoRigo > 0 And RC > Rt Then
                Exit Sub
            ElseIf DgV.RowCount = 0 Then
                Exit Sub
            End If
            DgV.Rows.RemoveAt(RC)
            If RC > DgV.RowCount - 1 And DgV.RowCount > 0 Then
                RC = DgV.RowCount - 1
                DgV.CurrentCell = DgV(DgV.CurrentCell.ColumnIndex, RC)
            End If
            ' After a deletion the focus callback receives -1. After an insertion it receives the
            ' new row index.
            RC = -1
        End If
        If btnSalva IsNot Nothing Then
            btnSalva.Enabled = True
            btnAnnulla.Enabled = True
        End If
        If GestioneFocus IsNot Nothing Then
            GestioneFocus.DynamicInvoke(New Object() {DgV, RC})
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        If sender IsNot Nothing And Sposta > -1 Then
            DgV.Rows(Sposta).DefaultCellStyle.BackColor = DgV.DefaultCellStyle.BackColor
            For N As Int16 = DgV.RowCount - 1 To 0 Step -1
                If DgV(0, N).Value = "" Then
                    DgV.Rows.RemoveAt(N)
                    Exit For
                End If
            Next
        End If
        Me.Height = MeH
        LinkLabel1.Dock = DockStyle.None
        LinkLabel1.Visible = False
        Sposta = -1
    End Sub

    Public Sub DimensionaForm(ByVal M1 As Boolean, ByVal M2 As Boolean, ByVal S As Boolean, P As Boolean, Mn As Boolean)
        Me.Visible = M1 Or M2 Or S Or P Or Mn
        If Me.Visible = False Then
            Exit Sub
        End If
        btnMove1.Visible = M1 : btnMove2.Visible = M2 : btnSposta.Visible = S : btnPiu.Visible = P : btnMeno.Visible = Mn
        ' Unlike GestioneFrecce, buttons here are stacked at full height with no one-pixel
        ' overlap.
        Dim TT As Int16 = 0, Hf As Int16 = btnMove1.Height
        If btnMove1.Visible = True Then btnMove1.Top = 0 : TT = TT + Hf
        If btnMove2.Visible = True Then btnMove2.Top = TT : TT = TT + Hf
        If btnSposta.Visible = True Then btnSposta.Top = TT : TT = TT + Hf
        If btnPiu.Visible = True Then btnPiu.Top = TT : TT = TT + Hf
        If btnMeno.Visible = True Then btnMeno.Top = TT : TT = TT + Hf
        Me.Height = TT
    End Sub
    Public Shared Sub SpostaRighi(ByVal G As DataGridView, Optional ByVal I As Int16 = -1, Optional ByVal Salva As Control = Nothing)
        If G.Rows.Count = 0 Then
            Exit Sub
        End If
        Dim RC As Int16 = G.CurrentCell.RowIndex
        Dim Row As DataGridViewRow = G.Rows(RC)
        Dim Sov As String = "Su" ' Su 
        Dim Cln As Int16 = G.CurrentCell.ColumnIndex
        If I = -1 And RC = 0 Then Exit Sub
        If I = 1 And RC = G.Rows.Count - 1 Then Exit Sub
        G.Rows.RemoveAt(RC)
        G.Rows.Insert(RC + I, Row)
        G.CurrentCell = G(Cln, RC + I)
        If Salva IsNot Nothing Then Salva.Enabled = True
    End Sub
End Class
