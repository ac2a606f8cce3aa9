''' <summary>
''' Form whose cancel button sets Comp to "///", then closes and disposes itself.
''' </summary>
Public Class frmCopiaGruppo
    Dim Estensione As String
    Dim CopiaGrp As String
    Private Sub cmdAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click

        Comp = "///"
        Me.Close()
        Me.Dispose()

    End Sub

End Class
