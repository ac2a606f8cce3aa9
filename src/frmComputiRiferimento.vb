''' <summary>
''' Lets the user choose, in a grid copied from the start form, which "P" row is the single general
''' reference (marked "X") and which reference the last "S" row uses. Load styles the grid and fills
''' it, and the hidden "old" column keeps each row's loaded value for change detection. The
''' mouse-move handler decides which cells are clickable and sets a hand cursor, which the mouse-up
''' handler requires before acting. Clicking moves the "X" mark or opens a context menu whose items
''' write through menuFile_Click, and SalvaAnnulla then saves or restores.
''' </summary>
Public Class frmComputiRiferimento

    ''' <summary>
    ''' Code of the row currently marked "X"; it is always offered as the first context-menu
    ''' candidate.
    ''' </summary>
    Dim pRif As String
    Dim NmCl() = {"computi", "corpo", "rif", "old"}     '******************* Colonne Grid
    ''' <summary>
    ''' Never assigned here, so both must be set before any click handler or SalvaAnnulla runs; they
    ''' are always enabled or disabled together.
    ''' </summary>
    Friend lbSalva As Button
    Friend lbAnnulla As Button

    Private Sub frmGestioneCompRif_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FGrid1.Columns(NmCl(2)).DefaultCellStyle.Font = FGrid1.Columns(NmCl(0)).DefaultCellStyle.Font
        FGrid1.Columns(NmCl(2)).HeaderCell.Style.Font = FGrid1.Columns(NmCl(0)).DefaultCellStyle.Font
        FGrid1.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ' Selection colours equal the normal ones, so selecting a cell shows no highlight.
        FGrid1.DefaultCellStyle.SelectionBackColor = FGrid1.DefaultCellStyle.BackColor
        FGrid1.DefaultCellStyle.SelectionForeColor = FGrid1.DefaultCellStyle.ForeColor

        FGrid1.Columns(NmCl(2)).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        ' ******************** Colonna cNmE ********************
        Dim cNmE As Short = FGrid1.Columns(NmCl(1)).Index
        FGrid1.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        FGrid1.Columns(cNmE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        FGrid1.Columns(cNmE - 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' The "old" column only holds loaded values, against which edits are compared.
        FGrid1.Columns(NmCl(3)).visible = False

        Call PopolaGriglia()
    End Sub

    Private Sub frmComputiRiferimento_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        MyBase.Dispose()
    End Sub

    Private Sub PopolaGriglia()
        Dim sRow As String = ""
        Dim sRif As String
        With FormAvvio.FGrid1
            ' Rows whose column-1 text contains "*" are skipped, so row indexes here do not match
            ' the source grid.
            For i As Short = 0 To .Rows.Count - 1
                sRow = .Item(1, i).Value
                sRif = .Item(2, i).Value

                If sRow.Contains("*") Then Continue For
                FGrid1.Rows.Add(.Item(0, i).Value, sRow, sRif, .Item(3, i).Value, .Item(4, i).Value, .Item(5, i).Value)
                Dim ii As Short = FGrid1.RowCount - 1
                If sRow.StartsWith("P") Then
                    FGrid1.Item(NmCl(3), ii).Value = FGrid1.Item(0, ii).Value
                    If FGrid1.Item(0, ii).Value = "X" Then pRif = FGrid1.Item(NmCl(0), ii).Value
                End If
                If sRow.StartsWith("S") Then
                    ' Only the first comma-separated entry counts; for example "P1,V2" becomes
                    ' "P1", then "Progetto1" (Replace changes every "P", not just the first).
                    sRif = sRif.Split(",")(0)
                    If sRif.StartsWith("P") Then sRif = sRif.Replace("P", "Progetto") Else sRif = sRif.Replace("V", "Variante")
                    ' S rows must contain "_" followed by a number; for example "S_3" gives 3.
                    Dim nSal As Short = Val(sRow.Split("_")(1))
                    ' The row for the current SAL shows the stored reference rather than the
                    ' copied one.
                    If nSal = NumSal Then sRif = PrimiRighi(6)
                    FGrid1.Item(NmCl(2), ii).Value = sRif
                    FGrid1.Item(NmCl(3), ii).Value = FGrid1.Item(NmCl(2), ii).Value
                    Grafica.Fonte(0, 8, 0, 0, 0)
                    FGrid1.Item(0, ii).Style.Font = Grafica.Fnt
                End If
            Next
        End With
    End Sub

    Sub menuFile_Click(sender As Object, e As EventArgs)
        Dim Txt As String = CType(sender, MenuItem).Text
        Dim iRw As Short = FGrid1.CurrentCell.RowIndex
        FGrid1.Item(NmCl(2), iRw).Value = Txt
        ' Save is enabled only when the chosen text differs from the loaded value.
        lbSalva.Enabled = FGrid1.Item(NmCl(2), iRw).Value <> FGrid1.Item(NmCl(3), iRw).Value
        lbAnnulla.Enabled = lbSalva.Enabled
    End Sub

    Private Sub FGrid1_CellMouseMove(sender As Object, e As DataGridViewCellMouseEventArgs) Handles FGrid1.CellMouseMove
        FGrid1.Cursor = Cursors.Default
        Dim iCl As Short = e.ColumnIndex
        Dim iRw As Short = e.RowIndex

        If iRw = -1 Then Exit Sub

        If numCm(1) = 0 And numCm(2) = 0 Then
            ' The comparison is alphabetical on column names: "corpo", "rif" and "old" all sort
            ' after "computi" and are excluded.
            If FGrid1.Columns(iCl).Name > NmCl(0) Then Exit Sub
            If Not FGrid1.Item(NmCl(0), iRw).Value.StartsWith("P") Then Exit Sub
        Else
            ' Otherwise only the "rif" cell of the last row can be clicked, and only if its
            ' "corpo" cell and first cell are empty and NumSal is at least numCm(2).
            If NumSal < numCm(2) Or FGrid1.Columns(iCl).Name <> NmCl(2) Then Exit Sub
            If iRw < FGrid1.Rows.Count - 1 Then Exit Sub
            If FGrid1.Item(NmCl(1), iRw).Value <> "" Then Exit Sub
            If FGrid1.Item(0, iRw).Value <> "" Then Exit Sub
        End If

        FGrid1.Cursor = Cursors.Hand
    End Sub

    Private Sub FGrid1_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles FGrid1.CellMouseUp
        ' ******************** UNICO PROGETTO X RIFERIMENTO GENERALE DI CONTRATTO ********************
        If FGrid1.Cursor <> Cursors.Hand Then Exit Sub
        Dim Riga As Short = e.RowIndex
        Dim sRif As String = ""
        Dim epRif() As String = {}
        If FGrid1.Columns(e.ColumnIndex).Name <= NmCl(0) Then '**** COLONNA "computi" della Griglia

            If FGrid1.Item(0, Riga).Value = "X" Then Exit Sub
            For ii As Short = 0 To FGrid1.RowCount - 1
                ' At most one row carries "X": the first marked row is cleared before the clicked
                ' row is marked.
                If FGrid1.Item(0, ii).Value = "X" Then FGrid1.Item(0, ii).Value = "" : Exit For
            Next
            FGrid1.Item(0, Riga).Value = "X" '***** Progetto di Riferimento
            pRif = FGrid1.Item(1, Riga).Value
            lbSalva.Enabled = pRif <> ProgUfficiale
            lbAnnulla.Enabled = lbSalva.Enabled
        Else
            If FGrid1.Columns(e.ColumnIndex).Name <> NmCl(2) Then Exit Sub
            Dim sRifRig As String = FGrid1.Item(NmCl(2), Riga - 1).Value
            Dim sRifAtt As String = FGrid1.Item(NmCl(2), Riga).Value
            Dim sRifSucc As String = ""
            If Riga < FGrid1.RowCount - 1 Then sRifSucc = FGrid1.Item(NmCl(2), Riga + 1).Value

            ReDim epRif(0)
            epRif(0) = pRif
            Dim kk As Short = 0
            ' Candidates after pRif are the "computi" values of numCm(1) rows starting at
            ' numCm(0); for example 2 and 3 read rows 2, 3 and 4.
            For ii As Short = numCm(0) To numCm(0) + numCm(1) - 1
                kk += 1
                ReDim Preserve epRif(kk)
                epRif(kk) = FGrid1.Item(NmCl(0), ii).Value
            Next
            For j As Short = 0 To epRif.Length - 1
                ' A candidate stays if the row directly above uses it, but is dropped if an
                ' earlier row in the unbroken non-empty run above uses it; the scan stops at the
                ' first empty reference.
                For i As Short = Riga - 1 To 0 Step -1
                    If FGrid1.Item(NmCl(2), i).Value = "" Then Exit For
                    If i = Riga - 1 And epRif(j) = FGrid1.Item(NmCl(2), i).Value Then
                        GoTo ProssimoRif
                    End If
                    If epRif(j) = FGrid1.Item(NmCl(2), i).Value Then epRif(j) = "" : GoTo ProssimoRif
                Next
                For i As Short = Riga + 1 To FGrid1.RowCount - 1
                    ' The same rule applies below: reuse by the next row keeps the candidate,
                    ' reuse by a later row removes it.
                    If i = Riga + 1 And epRif(j) = FGrid1.Item(4, i).Value Then Exit For
                    If epRif(j) = FGrid1.Item(4, i).Value Then epRif(j) = "" : Exit For
                Next
ProssimoRif:
            Next
            ' Once the row above refers to something other than pRif, pRif is no longer offered.
            If sRifRig <> "" And sRifRig <> pRif And epRif(0) = pRif Then epRif(0) = ""
            Dim cm = New ContextMenu
            Dim nRif As Short = UBound(epRif)
            For i As Short = 0 To nRif
                If epRif(i) <> "" Then cm.MenuItems.Add(New MenuItem(epRif(i), New System.EventHandler(AddressOf menuFile_Click)))
            Next
            FGrid1.ContextMenu = cm
            ' The menu opens to the right of the "rif" column width, measured from column 6 of the
            ' first row and level with the current row.
            Dim rx As Integer = FGrid1.GetCellDisplayRectangle(6, 0, True).X
            Dim posX As Short = rx + FGrid1.Columns(NmCl(2)).Width

            Dim posY As Short = FGrid1.GetCellDisplayRectangle(0, FGrid1.CurrentCell.RowIndex, True).Y
            FGrid1.ContextMenu.Show(FGrid1, New Point(posX, posY))

        End If
    End Sub

    Sub SalvaAnnulla(Optional T As String = "s")
        T = T.ToLower
        lbSalva.Enabled = False
        lbAnnulla.Enabled = False
        Dim pu As String = ProgUfficiale
        Dim rp As String = PrimiRighi(6)
        ' Any argument starting with "a" cancels, and anything else saves.
        If T.StartsWith("a") Then
            ' Restores the "X" mark among the first numCm(0) rows from ProgUfficiale.
            For i As Short = 0 To numCm(0) - 1
                FGrid1.Item(0, i).Value = ""
                If FGrid1.Item(1, i).Value = ProgUfficiale Then FGrid1.Item(0, i).Value = "X"
            Next
            FGrid1.Item(NmCl(2), FGrid1.RowCount - 1).Value = FGrid1.Item(NmCl(3), FGrid1.RowCount - 1).Value
        Else
            For i As Short = 0 To FGrid1.RowCount - 1
                ' If no row is marked, ProgUfficiale keeps its value.
                If FGrid1.Item(0, i).Value = "X" Then ProgUfficiale = FGrid1.Item(1, i).Value : Exit For
            Next
            PrimiRighi(6) = FGrid1.Item(NmCl(2), FGrid1.Rows.Count - 1).Value
            ' Each changed value is saved on its own, and nothing is saved when neither changed.
            If pu = ProgUfficiale And rp = PrimiRighi(6) Then Exit Sub
            If pu <> ProgUfficiale Then Call DatiGeneraliSalva() '**** Salva Progetto UFFICIALE
            If rp <> PrimiRighi(6) Then Call SalvaPrimiRighi(6, "") '*** Salva RIFERIMENTO per questo SAL
        End If
    End Sub
End Class
