''' <summary>
''' Fills a two-column DataGridView with sample rows and makes runs of equal values in a column look
''' like one merged cell. The painting and formatting handlers both ask IsTheSameCellValue whether a
''' cell matches the one directly above it; on a match, formatting blanks the text and painting
''' drops the border between the two cells.
''' </summary>
Public Class MergeColonne
    Private Sub MergeColonne_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DataGridView1.ColumnCount = 2
        DataGridView1.Rows.Add(New Object() {"Bath/Shower", "Turn 1"})
        DataGridView1.Rows.Add(New Object() {"Bath/Shower", "Turn 2"})
        DataGridView1.Rows.Add(New Object() {"Bath/Shower", "Turn 3"})
        DataGridView1.Rows.Add(New Object() {"Hair Care", "Turn 1"})
        DataGridView1.Rows.Add(New Object() {"Hair Care", "Turn 2"})
        DataGridView1.Rows.Add(New Object() {"Hair Care", "Turn 3"})

        DataGridView1.AutoGenerateColumns = False

    End Sub

    Private Sub DataGridView1_CellPainting(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs) Handles _
DataGridView1.CellPainting
        ' The bottom border is removed for every cell, so the only horizontal lines left are the
        ' top borders chosen below.
        e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None

        ' Row 0 has no row above it to compare with, and negative indexes are header cells.
        If e.RowIndex < 1 Or e.ColumnIndex < 0 Then Exit Sub

        If (IsTheSameCellValue(e.ColumnIndex, e.RowIndex)) Then
            e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
        Else
            e.AdvancedBorderStyle.Top = DataGridView1.AdvancedCellBorderStyle.Top
        End If

    End Sub

    Private Sub DataGridView1_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting

        If e.RowIndex < 1 Or e.ColumnIndex < 0 Then Exit Sub
        If (IsTheSameCellValue(e.ColumnIndex, e.RowIndex)) Then
            e.Value = ""
            e.FormattingApplied = True
        End If

    End Sub

    ''' <summary>
    ''' Needs a row index of at least 1. A DBNull on either side counts as different. Row 1, column
    ''' 0 matches "Bath/Shower" above it and is blanked, but column 1 ("Turn 2" against "Turn 1")
    ''' stays visible.
    ''' </summary>
    Private Function IsTheSameCellValue(ByVal column As Integer, ByVal row As Integer) As Boolean

        Dim cell1 As DataGridViewCell = DataGridView1(column, row)
        Dim cell2 As DataGridViewCell = DataGridView1(column, row - 1)

        If IsDBNull(cell1.Value) Or
        IsDBNull(cell2.Value) Then Return False

        If cell1.Value = cell2.Value Then Return True

        Return False
    End Function

End Class
