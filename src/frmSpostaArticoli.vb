''' <summary>
''' Shows a copy of the worksheet grid's rows so the user can reorder them, then tells the worksheet
''' the new order. On load, every row of frmFoglioLavoro.FGrid1 is copied, minus its first column,
''' and the local grid is handed to FSposta. On confirm, column 1 of each row is read as a row
''' number.
''' </summary>
Public Class frmSpostaArticoli
    Private FSposta As New formSpostaRighi
    Dim Sposta As Int16 = -1
    Private Sub frmSpostaArticoli_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim wc As Int16, wr As Int16
        Me.CenterToScreen()
        Dim FGrid2 = frmFoglioLavoro.FGrid1
        Me.FGrid1.ColumnCount = Me.FGrid1.ColumnCount
        ' Source column wc goes into local column wc-1, so the source's first column is dropped
        ' and the others shift left.
        For wc = 1 To FGrid2.ColumnCount - 1
            Me.FGrid1.Columns(wc - 1).HeaderText = FGrid2.Columns(wc).HeaderText
            Me.FGrid1.Columns(wc - 1).Width = FGrid2.Columns(wc).Width
        Next
        For wr = 0 To FGrid2.RowCount - 1
            FGrid1.Rows.Add()
            For wc = 1 To FGrid2.ColumnCount - 1
                Me.FGrid1(wc - 1, wr).Value = FGrid2(wc, wr).Value
            Next
        Next
        FGrid1.Columns(0).Visible = False
        Call CreaOggetto(FSposta, Me, 0, FGrid1.Top, FGrid1.Left, 0, 0, "LTB", 1, 0)
        FSposta(True, True, False, False, -1, 0, 0, 0) = Me.FGrid1
    End Sub

   
    Private Sub cmdAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Label1.Text = ""
        Me.Close()
    End Sub

    Private Sub cmdChiude_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChiude.Click
        ' VB array bounds are inclusive, so NRighi has RowCount+1 entries and the last one stays
        ' 0.
        Dim NRighi(FGrid1.RowCount) As Int16
        Dim Inserito As Boolean = False
        For a = 0 To FGrid1.RowCount - 1
            NRighi(a) = Val(FGrid1.Item(1, a).Value)
            If Not Inserito Then
                If a > 0 Then
                    ' Checks only for a break in the sequence: 1,2,3 leaves Inserito False, but
                    ' 2,1,3 sets it at row 1 because 1 is not 2+1.
                    If NRighi(a) <> Val(FGrid1.Item(1, a - 1).Value) + 1 Then Inserito = True
                End If
            End If
        Next
        If Not Inserito Then
            Label1.Text = ""
            Me.Close()
        Else
            ' Called only when the order has changed.
            Call frmFoglioLavoro.QuantitàVoce_Aggiorna(NRighi, 0)
            Me.Close()
        End If
    End Sub

End Class
