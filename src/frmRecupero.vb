''' <summary>
''' Shapes a grid to the column count of GrRiepiloghi, with a wide wrapping first column and a
''' 300-pixel third column. Columns 1, 6 and 8 onward are hidden; the rest keep their default width.
''' </summary>
Public Class frmRecupero

    Public Sub New()
        InitializeComponent()
        ImpostaGriglia()
    End Sub

    Sub ImpostaGriglia()
        FGrid1.ColumnCount = GrRiepiloghi.ColumnCount
        For j As Int16 = 0 To FGrid1.ColumnCount - 1
            Select Case j
                Case 0
                    FGrid1.Columns(j).Width = 500
                    FGrid1.Columns(j).DefaultCellStyle.WrapMode = DataGridViewTriState.True
                Case 1, 6, 8 To 100
                    FGrid1.Columns(j).Visible = False
                Case 2
                    FGrid1.Columns(j).Width = 300
            End Select
        Next
        FGrid1.RowTemplate.Height = 18
        FGrid1.AllowUserToResizeColumns = False
        FGrid1.AllowUserToResizeRows = False
    End Sub
End Class
