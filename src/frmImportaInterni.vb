''' <summary>
''' Lets the user fill two side-by-side grids and saves each one as a text price file in the folder
''' that contains frmImporta.DirProv. cmdIn2 writes FGrid1 to 0_In2 after asking before an
''' overwrite. OK writes FGrid2 to PrezziInterni and then hides the form. Both paths go through
''' AggiornaInterni. On load, if FGrid1 is empty, the button is hidden and any 0_In2 under
''' frmGestioneApertura's address is deleted.
''' </summary>
Public Class frmImportaInterni

    Private Sub frmImportaInterni_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Size = New Size(1200, 700)
        Me.CenterToScreen()
        If FGrid1.RowCount = 0 Then
            cmdIn2.Visible = False
            Dim ProvA As String = frmGestioneApertura.lbIndirizzo.Text + "\" + "0_In2"
            If System.IO.File.Exists(ProvA) Then
                System.IO.File.Delete(ProvA)
            End If
        End If
    End Sub

    Private Sub frmImportaInterni_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        Dim larg As Short
        ' Each grid gets half the width minus 2. For example, a width of 1200 gives 598 each, and
        ' FGrid2 starts at 602, leaving a 4-pixel gap.
        larg = Me.ClientSize.Width / 2 - 2
        FGrid1.Width = larg
        FGrid2.Width = larg
        FGrid1.Left = 0
        FGrid2.Left = Me.ClientSize.Width - larg
    End Sub

    Private Sub cmdIn2_Click(sender As Object, e As EventArgs) Handles cmdIn2.Click
        AggiornaInterni(FGrid1, "\0_In2")
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        AggiornaInterni(FGrid2, "\PrezziInterni")
        Me.Visible = False
    End Sub

    Private Sub AggiornaInterni(ByVal G As DataGridView, ByVal F As String)
        Dim I As Short
        F = IO.Path.GetDirectoryName(frmImporta.DirProv) + F
        If F.EndsWith("\0_In2") And IO.File.Exists(F) Then
            Dim Msg As String
            Msg = "Un File 0_In2 già esiste. Lo vuoi sovrascrivere?"
            If MsgBox(Msg, vbYesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
        ' Going backwards keeps the indices of rows not yet checked valid while rows with an empty
        ' first cell are removed.
        For I = G.RowCount - 1 To 0 Step -1
            If G(0, I).Value = "" Then
                G.Rows.RemoveAt(I)
            End If
        Next
        If G.RowCount = 0 Then
            Exit Sub
        End If
        G.Sort(G.Columns(0), System.ComponentModel.ListSortDirection.Descending)
        Dim Ap As String
        Ap = ""
        Dim mp As Short
        mp = FreeFile()
        FileOpen(mp, F, OpenMode.Output)
        ' Each row writes four lines: code and description, "Testo Ridotto", the price line, and
        ' "Analisi Prezzo".
        For I = 0 To G.RowCount - 1
            F = G(2, I).Value
            If F.EndsWith("«»") Then F = F.Substring(0, F.Length - 2)
            PrintLine(mp, G(0, I).Value + vbTab + F)
            PrintLine(mp, "Testo Ridotto")
            F = G(1, I).Value
            ' A value such as "mq¨12.5" puts Formatta(12.5) first, then "/ mq".
            If F.Contains("¨") Then
                PrintLine(mp, mdlNumeri.Formatta(Val(F.Split("¨")(1)), "", "") + vbTab + "/ " + F.Split("¨")(0).Trim + " (di Contratto=0,00)  --> Mano d'Opera= 0.00% • Sicurezza= 0.00%")
            Else
                PrintLine(mp, mdlNumeri.Formatta(Val(F), "", "") + vbTab + "/ " + " (di Contratto=0,00)  --> Mano d'Opera= 0.00% • Sicurezza= 0.00%")
            End If

            PrintLine(mp, "Analisi Prezzo")
        Next
        FileClose(mp)
    End Sub

    Private Sub btnAnnulla_Click(sender As Object, e As EventArgs) Handles btnAnnulla.Click
        btnAnnulla.Text = ""
        Me.Visible = False
    End Sub
End Class
