''' <summary>
''' A form that lists the processed groupings in a grid, loaded from a text list held by
''' frmGestioneCapitolato, and lets the user edit, add, delete and move rows. The constructor hands
''' three helpers the grid and delegates: FEdit edits cells, FSposta moves rows and Cls1 handles row
''' selection. Those helpers call back into GestioneCelle, GestioneFocus and OpzioniSelezione. Load
''' must run before any of this: it fills the grid, then adds Cls1's selection column, then
''' activates column 1 for editing.
''' </summary>
Public Class frmCapitolatoElab
    Dim Tot(2) As Double
    Dim Grd As DataGridView
    Dim gAttiva As DataGridView = Nothing
    Dim oldMateriali$
    Dim oldTrasporti$
    Dim oldManodopera$
    Dim SalvaAnalisi As Boolean
    Dim iGrigliaClic As Short
    Dim CaricamentoInCorso As Boolean
    Dim FEdit As New FormEdit
    Dim FSposta As New formSpostaRighi
    Dim Cls1 As New ClsSelezioni
    Friend lbSalva As System.Windows.Forms.Button
    Friend lbAnnulla As System.Windows.Forms.Button
    Dim pnlCls1 As New Panel

    ''' <summary>
    ''' Delegate signatures the helpers use to call back into this form.
    ''' </summary>
    Public Delegate Sub D_OpzioniSelezione(ByVal A As String)
    Public Delegate Sub D_GestioneFocus(ByVal G As DataGridView, ByVal R As Short)
    Public Delegate Sub D_GestioneCelle(ByVal C As Short, ByVal R As Short)

    Public Sub New()
        InitializeComponent()
        FEdit.GestioneCelle = New D_GestioneCelle(AddressOf GestioneCelle)
        FSposta.GestioneFocus = New D_GestioneFocus(AddressOf GestioneFocus)

        Cls1.DgvSel = FGrid1
        Cls1.Pannello = pnlCls1
        Cls1.Elimina = "ELIMINA i Righi Selezionati"
        Cls1.AssegnaDelegato = MieVariabili.ClsDelegato
        Cls1.GestioneFocus = New D_GestioneFocus(AddressOf GestioneFocus)
        Cls1.OpzioniSelezione = New D_OpzioniSelezione(AddressOf OpzioniSelezione)
        Cls1(Nothing, Nothing) = My.Forms.frmGestioneCapitolato

    End Sub
    Private Sub frmCapitolatoElb_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub frmGestioneGruppi_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim DatiGriglia$
        Dim Dati$()
        Dim r As Short

        FEdit.CreaFormEdit(FGrid1, False, False, True)
        FEdit.btnSalva = Me.lbSalva
        FEdit.btnAnnulla = Me.lbAnnulla
        ' Selected cells keep the normal colours, so selection does not change how the grid looks.
        FGrid1.DefaultCellStyle.SelectionBackColor = FGrid1.DefaultCellStyle.BackColor
        FGrid1.DefaultCellStyle.SelectionForeColor = FGrid1.DefaultCellStyle.ForeColor

        ' Places the move helper on this form at the grid's left edge, just below the column
        ' headers.
        MieVariabili.CreaOggetto(FSposta, Me, 0, FGrid1.Top + FGrid1.ColumnHeadersHeight, FGrid1.Left, Nothing, Nothing, "LTB")
        FSposta(True, False, True, False) = FGrid1


        ' The list separates rows with "¶" and cells with "¥".
        DatiGriglia = My.Forms.frmGestioneCapitolato.lstElaborati

        If DatiGriglia = "" Then
        Else
            DatiGriglia = Replace$(DatiGriglia, "¥", vbTab)
            Dati = DatiGriglia.Split("¶")

            For r = 0 To Dati.Length - 1
                Dati(r) = Dati(r).Trim
                ' A row without cell separators becomes third-column text, e.g. "Scavi" splits
                ' into {"", "", "Scavi"}.
                If Dati(r).Contains(vbTab) = False Then Dati(r) = vbTab & vbTab & Dati(r)
                FGrid1.Rows.Add(Dati(r).Split(vbTab))
            Next
        End If
        ' An empty list still leaves one blank row to edit.
        If FGrid1.RowCount = 0 Then FGrid1.RowCount = 1

        ' The selection column is created only after the rows exist.
        Cls1.CreaColonnaSel()

        FEdit.CellaGrigliaAttiva(1)
        Me.CenterToScreen()
    End Sub
    Private Sub frmCapitolatoElab_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Every repaint puts the keyboard focus back in the edit box.
        FEdit.txtEdit.Focus()
    End Sub
    Private Sub btnMove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim dir As Short = 1
        Dim R As Short
        Dim C As Short
        Dim Ii As Short = -1
        Dim Ff As Short = 1

        ' The tag "giu" moves the row down; any other tag moves it up.
        If sender.tag = "giu" Then dir = 2
        R = FGrid1.CurrentRow.Index
        C = FGrid1.CurrentCell.ColumnIndex
        ' Nothing happens when the first row is moved up or the last row is moved down.
        If dir = 1 And R = 0 Then Exit Sub
        If dir = 2 And R = FGrid1.RowCount - 1 Then Exit Sub
        If dir = 2 Then
            Ii = 2
            Ff = 0
        End If
        ' Moving up with R=3: an empty row is inserted at 2, row 3 shifts to 4, is copied into 2
        ' and then removed. Moving down with R=3: an empty row is inserted at 5, row 3 is copied
        ' there, and removing row 3 leaves the copy at 4.
        FGrid1.Rows.Insert(R + Ii)
        FGrid1.CurrentCell = FGrid1.Item(C, R + Ii)

        For K As Short = 0 To FGrid1.ColumnCount - 1
            FGrid1.Item(K, R + Ii).Value = FGrid1.Item(K, R + Ff).Value
        Next
        FGrid1.Rows.RemoveAt(R + Ff)
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim r As Short = FGrid1.CurrentCell.RowIndex
        Dim A$

        ' The tag "+" inserts an empty row above the current one; any other tag deletes the
        ' current row.
        If sender.tag = "+" Then
            FGrid1.Rows.Insert(r)
        Else
            ' Column 3 holds the grouping's associated items, and a row is removed only when that
            ' column is empty.
            A = FGrid1.Item(3, r).Value

            If A = "" Then
                FGrid1.Rows.RemoveAt(r)
                ' The grid keeps at least one row even after its only row is removed.
                If FGrid1.RowCount = 0 Then FGrid1.RowCount = 1
                ' Keeps the cursor inside the grid after the last row is removed.
                If r > FGrid1.RowCount - 1 Then r = FGrid1.RowCount - 1
                FGrid1.CurrentCell = FGrid1.Item(0, r)
            Else

                A = "Impossibile eliminare questo raggruppamento perchè NON VUOTO."
                A &= vbCrLf & "Per procedere occorre prima eliminare le voci di computo ad esso associate."
                MsgBox(A)
            End If

        End If
    End Sub
    Private Sub GestioneCelle(ByVal C As Short, ByVal R As Short)
        Dim DefDati$ = "1;0;¨10¨1¨1¨¨;0"

        ' Columns after the second get their own default cell data.
        If C > 2 Then DefDati = "1;0;¨110¨1¨1¨¨;0"

        Dim CC As Short = FGrid1.CurrentCell.ColumnIndex
        Dim RR As Short = FGrid1.CurrentCell.RowIndex

        ' A negative column leaves the editor and the current cell unchanged.
        If C < 0 Then Exit Sub

        FEdit.DefDatiCella = DefDati
        ' Columns 1 to 3 are marked as cells to skip.
        FEdit.CelleDaSaltare(New Short() {1, 2, 3}) = ""
        FGrid1.CurrentCell = FGrid1(C, R)
    End Sub

    Private Sub OpzioniSelezione(ByVal A$)
        Dim I As Short = -1
        Dim r As Short
        Dim C As Short

        If FGrid1.CurrentCell IsNot Nothing Then I = FGrid1.CurrentCell.RowIndex


        Select Case A
            Case "elimina1"
                ' Column 4 holds a "¶"-separated list of "¥"-separated entries; a Nothing value is
                ' treated as empty, which gives one empty entry.
                A = FGrid1.Item(4, I).Value
                If A Is Nothing Then A = ""
                Dim AA() As String = A.Split("¶")

                For r = 0 To AA.Length - 1
                    Dim LL() As String = AA(r).Split("¥")

                    With My.Forms.frmAssociazioni
                        For C = 0 To .FGrid2.RowCount - 1
                            MieVariabili.LeggeRigoGriglia(A, .FGrid2, I, 1)
                        Next
                    End With
                Next

            Case "elimina"
                ' With no current cell, a blank row is added and selected so the editor has a cell
                ' to show.
                If I = -1 Then
                    FGrid1.Rows.Add()
                    FGrid1.CurrentCell = FGrid1(1, 0)
                End If
                FEdit.txtEdit.Text = FGrid1.CurrentCell.Value
        End Select

    End Sub
    ''' <summary>
    ''' Used by the move and selection helpers to put the editor back on the grid's current cell.
    ''' </summary>
    Private Sub GestioneFocus(ByVal G As DataGridView, ByVal R As Short)
        FEdit.CellaGrigliaAttiva(G.CurrentCell.ColumnIndex, G.CurrentCell.RowIndex)
    End Sub

End Class
