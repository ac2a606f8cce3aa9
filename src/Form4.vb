''' <summary>
''' Moves rows between two grids by drag and drop. Loading fills the first grid with a hundred
''' numbered rows. A press on a selection starts a drag, and a drop on the second grid copies each
''' selected row's cell values to the end of that grid and deletes the row from the first. The
''' mouse-up handler turns on dropping for the first grid.
''' </summary>
Public Class Form4
    Dim clic As Boolean
    Dim dragBoxFromMouseDown As Rectangle
    Dim rowIndexFromMouseDown As Integer
    Dim rowIndexOfItemUnderMouseToDrop As Integer
    Private Sub Form4_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        DataGridView1.ColumnCount() = 3
        DataGridView2.ColumnCount() = 3
        For I As Short = 1 To 100
            DataGridView1.Rows.Add(New Object() {I, I * 10, I * 1000})
        Next
    End Sub
    
    Private Sub DataGridView1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        If e Is Nothing Then
            DataGridView1.Focus()
        Else
            ' A press at an X below 120 never starts a drag, so it stays an ordinary grid click.
            If e.X < 120 Then Exit Sub
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
            ' DoDragDrop blocks until the drag ends, so the lines below run after any drop has
            ' been handled.
            DataGridView1.DoDragDrop(DataGridView1.SelectedRows(0), DragDropEffects.All)
            'Può capitare che non me le selezioni anche se le evidenzio come "selectedrows":
            'faccio canc l'ultima per togliere clic (evidenzio solo se tengo il tasto premuto)
            clic = False
            ' Calling itself with Nothing takes the first branch, which only focuses the grid.
            DataGridView1_MouseDown(sender, Nothing)
            DataGridView1.Focus()
        End If

    End Sub

    Private Sub DataGridView1_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
    End Sub

    Private Sub DataGridView2_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellContentClick
    End Sub

    Private Sub DataGridView2_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles DataGridView2.DragDrop
        'il drop consente di copiare le righe evidenziate
        Dim rigaInserimento As Short = DataGridView2.RowCount
        Dim righeSelezionate As Short = DataGridView1.SelectedRows.Count
        ' Walking from the last row upward keeps the indexes of rows not yet visited valid while
        ' RemoveAt deletes rows below them.
        For I As Short = DataGridView1.RowCount - 1 To 0 Step -1
            If DataGridView1.Rows(I).Selected Then
                ' Every copy goes into the same position and pushes earlier copies down; because
                ' rows arrive bottom-up, selected rows 3 and 5 end up as 3 then 5, in source
                ' order.
                DataGridView2.Rows.Insert(rigaInserimento, New Object() {})
                For J As Short = 0 To DataGridView1.ColumnCount - 1
                    DataGridView2.Item(J, rigaInserimento).Value = DataGridView1.Item(J, I).Value
                Next
                DataGridView1.Rows.RemoveAt(I)
            End If
        Next
    End Sub

    Private Sub DataGridView2_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGridView2.DragEnter
        ' Copy is the only effect offered here, and the drop handler runs only when some effect is
        ' allowed.
        e.Effect = DragDropEffects.Copy
    End Sub

    
    Private Sub DataGridView1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseUp
        DataGridView1.AllowDrop = True
        clic = True

    End Sub
End Class
