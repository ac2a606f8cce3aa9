' Paints a DataGridView so that adjacent cells in a row holding equal values look like one merged
' cell. CellPainting handles each non-empty cell itself: it clears the background, draws the top
' and bottom lines, and draws a vertical border only where the neighbouring value differs. It then
' marks the event handled, so no text is drawn per cell. RowPostPaint runs after the row's cells,
' groups each run of equal values and draws its text once across the run's full width. Option
' Strict Off is needed because cell values are compared as Object and the run entries are read
' through late binding.
Option Strict Off
Public Class GrigliaMerge
    Private iMergeFirst As Int16
    Private iMergeLast As Int16

    Private Sub Griglia_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles Griglia.CellPainting
        If e.ColumnIndex > -1 And e.RowIndex > -1 Then
            If Not IsNothing(e.Value) Then
                Dim Tf As Boolean = False
                ' The brushes and pen are disposed by the Using blocks after each cell; the pen
                ' takes the grid colour so the drawn lines match the normal grid lines.
                Using gridLineBrush As Brush = New SolidBrush(Griglia.GridColor)
                    Using backColorBrush As Brush = New SolidBrush(e.CellStyle.BackColor)
                        Using gridLinePen As Pen = New Pen(gridLineBrush)
                            ' Cancella vecchia cella
                            e.Graphics.FillRectangle(backColorBrush, e.CellBounds)
                            ' Forza visualizzazione bordo cella
                            e.Graphics.DrawLine(gridLinePen, e.CellBounds.Left, e.CellBounds.Bottom - 1, e.CellBounds.Right - 1, e.CellBounds.Bottom - 1)
                            e.Graphics.DrawLine(gridLinePen, e.CellBounds.Left, e.CellBounds.Top - 1, e.CellBounds.Right - 1, e.CellBounds.Top - 1)
                            ' Disegna bordo della griglia solo nel valore successivo alla riga con contenuto precedente
                            If e.ColumnIndex > 0 And e.ColumnIndex < Griglia.ColumnCount - 2 Then
                                ' A left border is drawn only where the value differs from the
                                ' previous column, and only for columns 1 to ColumnCount-3, so no
                                ' separator appears inside a run of equal values.
                                If Griglia(e.ColumnIndex - 1, e.RowIndex).Value <> e.Value Then
                                    iMergeFirst = e.ColumnIndex
                                    e.Graphics.DrawLine(gridLinePen, e.CellBounds.Left - 1, e.CellBounds.Top, e.CellBounds.Left - 1, e.CellBounds.Bottom)
                                End If
                            End If
                            ' Disegna bordo della griglia solo nel valore precedente alla riga con contenuto successivo
                            If e.ColumnIndex < Griglia.ColumnCount Then
                                ' The last column always gets its right border; any other column
                                ' gets one only when the next column holds a different value,
                                ' which closes the visible run.
                                If e.ColumnIndex = Griglia.ColumnCount - 1 OrElse Griglia(e.ColumnIndex + 1, e.RowIndex).Value <> e.Value Then
                                    Tf = True 'TROVATO TRUE
                                    iMergeLast = e.ColumnIndex
                                    e.Graphics.DrawLine(gridLinePen, e.CellBounds.Right - 1, e.CellBounds.Top, e.CellBounds.Right - 1, e.CellBounds.Bottom)
                                End If
                            End If
                            ' Marking the event handled suppresses the default painting, including
                            ' the cell text, which RowPostPaint draws once per run.
                            e.Handled = True
                        End Using
                    End Using
                End Using
            End If
        End If
    End Sub

    Private Sub Griglia_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles Griglia.RowPostPaint
        If e.RowIndex > -1 Then
            Me.SuspendLayout()
            Dim lst As New ArrayList, mergeFirst As Integer = -1, mergeLast As Integer = -1
            ' Each non-empty cell may open a run (first column, or value differs from the left)
            ' and may close it (last column, or value differs from the right). Example: values x,
            ' x, y give first=0 at c=0, then last=1 at c=1, stored as {0,1,x}; at c=2
            ' first=last=2, stored as {2,2,y}.
            For c As Integer = 0 To Griglia.Rows(e.RowIndex).Cells.Count - 1
                ' Raggruppa celle per columnmerge
                Dim cell As DataGridViewCell = Griglia.Rows(e.RowIndex).Cells(c)
                If Not IsNothing(cell.Value) Then
                    Select Case c
                        Case 0 ' Prima Colonna
                            mergeFirst = 0
                            If Griglia.Rows(e.RowIndex).Cells(c + 1).Value <> cell.Value Then mergeLast = mergeFirst

                        Case Griglia.Rows(e.RowIndex).Cells.Count - 1 ' Ultima Colonna
                            mergeLast = Griglia.Rows(e.RowIndex).Cells.Count - 1
                            If Griglia.Rows(e.RowIndex).Cells(c - 1).Value <> cell.Value Then mergeFirst = mergeLast
                        Case Else
                            If Griglia.Rows(e.RowIndex).Cells(c - 1).Value <> cell.Value Then 'Primo Gruppo Merge di Cella 
                                mergeFirst = c
                            End If
                            If Griglia.Rows(e.RowIndex).Cells(c + 1).Value <> cell.Value Then 'Ultimo Gruppo Merge di Cella
                                mergeLast = c
                            End If
                    End Select
                    ' Once both ends are known the run is stored and both markers reset, so the
                    ' next differing cell starts a fresh run.
                    If mergeFirst > -1 And mergeLast > -1 Then 'Fine Gruppo Cella
                        lst.Add(New Object() {mergeFirst, mergeLast, cell.Value})
                        mergeFirst = -1 : mergeLast = -1
                    End If
                End If
            Next
            ' Loop Gruppi Celle
            For Each gr In lst
                ' Scrive cella con contenuto unico
                Dim w As Single = 0
                ' The run's width is the sum of its cells' displayed widths, so the text rectangle
                ' starts at the first cell and spans all of them.
                For c As Integer = gr(0) To gr(1)
                    w += Griglia.GetCellDisplayRectangle(c, e.RowIndex, False).Width
                Next
                Dim rc As New Rectangle(Griglia.GetCellDisplayRectangle(gr(0), e.RowIndex, False).X, Griglia.GetCellDisplayRectangle(gr(0), e.RowIndex, False).Y, w, Griglia.Rows(e.RowIndex).Height)
                Dim sf As New StringFormat
                sf = StringFormat.GenericDefault
                ' Text stays on one line and is cut with an ellipsis when it is longer than the
                ' merged width.
                sf.FormatFlags = StringFormatFlags.NoWrap
                sf.Trimming = StringTrimming.EllipsisCharacter
                'Scrive cella
                If rc.X > 0 And rc.Y > 0 Then e.Graphics.DrawString(gr(2), Griglia.DefaultCellStyle.Font, Brushes.Black, rc, sf)
            Next
            Me.ResumeLayout()
        End If
    End Sub

    Private Sub GrigliaMerge_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Griglia.ColumnCount = 4 : Griglia.RowHeadersVisible = False : Griglia.ColumnHeadersVisible = False
        ' The sample rows fill three of the four columns, so the last cell of each row stays
        ' Nothing and both handlers leave it to default painting.
        Griglia.Rows.Add(New Object() {"roberto", "roberto", "Sara"}) : Griglia.Rows.Add(New Object() {"Sara", "roberto", "roberto"}) : Griglia.Rows.Add(New Object() {"roberto", "Sara", "roberto"}) : Griglia.Rows.Add(New Object() {"Giorgio", "roberto", "Sara"})
    End Sub

End Class
