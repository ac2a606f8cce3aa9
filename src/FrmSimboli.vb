''' <summary>
''' Shows a one-row grid of special symbols sized to fit the form; hovering makes the cell under the
''' pointer current, and releasing the mouse inserts that cell's symbol into Txt at the caret and
''' puts the caret after it.
''' </summary>
Public Class frmSimboli


    Private Sub frmSimboli_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Each entry is a single character, which the caret step of one after insertion relies on.
        Dim ArrSimb() As String = New String() {"~", "÷", "±", "·", "ø", "Ø", "ª", "½", "¼", "¾", "³", "²", "«", "»", "{", "}", "α", "β", "Ω", "π", "µ"}
        FGrid1.ColumnCount = ArrSimb.Length
        ' At 23 pixels per column, 21 symbols give a 483-pixel grid.
        FGrid1.Width = FGrid1.ColumnCount * 23

        FGrid1.Rows.Add(ArrSimb)
        FGrid1.Height = FGrid1.Rows(0).Height + 3
        Me.Height = FGrid1.Height + 4

        Dim intCont As Int16

        Grafica.Fonte(3, 10, 0, 0, 0)
        FGrid1.DefaultCellStyle.Font = Grafica.Fnt
        FGrid1.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        For intCont = 0 To FGrid1.ColumnCount - 1
            FGrid1.Columns(intCont).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Next
        Me.Width = FGrid1.Width

        FGrid1.CurrentCell.Selected = False

    End Sub
    Private Sub FGrid1_CellMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles FGrid1.CellMouseMove
        ' Keeping the current cell under the pointer is what lets CellMouseUp read the hovered
        ' symbol.
        FGrid1.CurrentCell = FGrid1(e.ColumnIndex, e.RowIndex)
    End Sub

    Private Sub FGrid1_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles FGrid1.CellMouseUp

        Dim SimbAppoggio As String = FGrid1.CurrentCell.Value
        Dim appoTxt As String = Txt.Text
        If SimbAppoggio = "" Then
            Exit Sub
        End If
        ' The caret is saved first because replacing Txt.Text resets the selection; a caret at 3
        ' puts the symbol at index 3 and the caret at 4.
        Dim Pos As Int16 = Txt.SelectionStart
        appoTxt = appoTxt.Insert(Txt.SelectionStart, SimbAppoggio)
        Txt.Text = appoTxt
        Txt.Focus()
        Txt.SelectionLength = 0
        Txt.SelectionStart = Pos + 1

    End Sub
End Class
