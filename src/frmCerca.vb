Public Class frmCerca
    Dim Grd As DataGridView

    Private Sub frmCerca_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.CenterToScreen()
        ' Grd is set only when the price-list option is visible; otherwise it stays Nothing and
        ' searches go to the worksheet.
        If optPrezzario.Visible Then
            Grd = frmGestioneArticoli.FGrid1
        End If
    End Sub

    Private Sub frmCerca_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling the close and hiding keeps this instance and its search settings for the next
        ' opening. When the worksheet that owns it closes, it closes too: a cancel here would keep
        ' the worksheet open on Windows.
        If e.CloseReason = CloseReason.FormOwnerClosing Then Exit Sub
        e.Cancel = True
        Me.Visible = False
    End Sub

    Private Sub btnTrovaGiu_Click(sender As Object, e As EventArgs) Handles btnTrovaGiu.Click
        If Grd Is Nothing Then
            frmFoglioLavoro.bt_Cerca_Click(Nothing, Nothing)
        Else
            Dim mSu As Short = 1
            If optSu.Checked Then mSu = -1
            Dim mCapitolo As Short = 0
            If optTutto.Checked Then
                mCapitolo = 1
            Else
                If optPrezzario.Checked Then
                    mCapitolo = 2
                End If
            End If
            Dim mSenzaAccento As Short = 0
            If CheckBox1.Checked Then mSenzaAccento = 1
            Dim mRicercaEstesa As Short = 0
            frmGestioneArticoli.CercaTesto(txtTesto.Text, mSu, mCapitolo, mSenzaAccento, mRicercaEstesa)
        End If
    End Sub

    Private Sub btnSostituisci_Click(sender As Object, e As EventArgs) Handles btnSostituisci.Click, btnTutto.Click
        ' The text the worksheet's search found and selected gets the new one, then the next is
        ' found; "Sostituisci tutto" goes on to the end of the search, or to a match found inside
        ' the text just put in.
        Dim T As RichTextBox = frmFoglioLavoro.TxtWord, Rigo As String, Fine As Integer
        Do While T.SelectionLength > 0 And String.Compare(T.SelectedText, txtTesto.Text, Not CheckBox1.Checked) = 0
            T.SelectedText = txtSostituisciCon.Text
            Rigo = SubCor & "/" & RigoCorrente : Fine = T.SelectionStart
            frmFoglioLavoro.bt_Cerca_Click(Nothing, Nothing)
            If sender Is btnSostituisci Or (Rigo = SubCor & "/" & RigoCorrente And T.SelectionStart < Fine) Then Exit Do
        Loop
    End Sub

End Class
