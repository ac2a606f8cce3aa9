''' <summary>
''' Dialog for editing the reference iteration count stored on frmFoglioLavoro: loading copies that
''' count into the spinner, and closing with a different value asks whether to save it.
''' </summary>
Public Class frmListaRiferimenti

    Private Sub frmListaRiferimenti_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        NumericUpDown1.Value = frmFoglioLavoro.IterazioniRiferimenti

        CenterToScreen()

    End Sub

    Private Sub frmListaRiferimenti_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If NumericUpDown1.Value <> frmFoglioLavoro.IterazioniRiferimenti Then
            Dim St1 As String = "Il " & Label1.Text & " è stato modificato."
            Dim St2 As String = St1 & vbCrLf & "Lo vuoi salvare?"
            ' Yes writes the spinner value back, No closes and discards the edit, and Cancel sets
            ' e.Cancel so the form stays open.
            Select Case MsgBox(St2, MsgBoxStyle.YesNoCancel)
                Case MsgBoxResult.Yes
                    frmFoglioLavoro.IterazioniRiferimenti = NumericUpDown1.Value
                Case MsgBoxResult.Cancel
                    e.Cancel = True
                    Exit Sub
            End Select
        End If
        ' Reached whenever the close goes ahead, whether the value was unchanged, saved or
        ' discarded.
        MyBase.Dispose()
    End Sub

    Private Sub btnAggiornaRif_Click(sender As System.Object, e As System.EventArgs) Handles btnAggiornaRif.Click
        frmFoglioLavoro.AggiornaQuantitàCollegate("")
    End Sub

    Private Sub btnChiudi_Click(sender As System.Object, e As System.EventArgs) Handles btnChiudi.Click
        Me.Close()
    End Sub

End Class
