''' <summary>
''' Lists reference entries as three-row groups in a grid and returns the one the user picks.
''' GrigliaRiferimenti fills the grid from the text passed in, or from ApreCapitolo when that text
''' is empty, then shows the form modally. OK, Cancel or a double-click closes it through
''' btnOK_Click, which maps whatever row is selected back to its group. Label1's text is read as a
''' stop code while filling and is overwritten with the chosen code on OK.
''' </summary>
Public Class frmArticoloDiRiferimento
    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent()
        Me.TopMost = True
        Me.CenterToScreen()
        FGrid1.Columns(0).DefaultCellStyle.BackColor = SystemColors.Control
        Fonte(0, 8, 0, 0, 0)
        FGrid1.Columns(1).DefaultCellStyle.Font = Fnt
        FGrid1.Columns(0).Width = 110
        FGrid1.RowTemplate.Height = 28
    End Sub

    ''' <summary>
    ''' Handles both buttons. Cancel, or OK with no entry listed, empties Label1; OK leaves the
    ''' code in Label1 and the extracted value in btnOK.Text, for the caller to read after the
    ''' dialog closes.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click, btnAnnulla.Click
        If sender Is btnAnnulla OrElse FGrid1.CurrentCell Is Nothing Then
            Label1.Text = ""
            Me.Close()
            Exit Sub
        End If
        ' Each group is a code row, a "Testo Ridotto" row and a value row, and these steps move Rg
        ' to the code row. With a group in rows 3 to 5, selecting row 5 finds "Testo Ridotto" at
        ' row 4 and steps back two, while selecting row 4 steps back one.
        Dim Rg As Int16 = FGrid1.CurrentCell.RowIndex
        Dim vA As String = ""
        ' The Rg > 0 test keeps the look-back from reading row -1.
        If Rg > 0 Then
            If FGrid1.Item(0, Rg - 1).Value = "Testo Ridotto" Then Rg = Rg - 2
        End If
        If FGrid1.Item(0, Rg).Value = "Testo Ridotto" Then Rg = Rg - 1
        vA = FGrid1.Item(0, Rg).Value
        Label1.Text = vA
        ' The value comes from column 1 of the group's third row.
        vA = FGrid1.Item(1, Rg + 2).Value
        EstraeIncidenze(vA, vA)
        btnOK.Text = vA
        Me.Close()
    End Sub

    Public Sub GrigliaRiferimenti(ByRef Q As String)
        FGrid1.Visible = True
        FGrid1.BringToFront()
        Dim A() As String = {}

        If Q = "" Then
            ApreCapitolo(PzE, Nothing, A)
        Else
            ' Text is split on LF when it has one, otherwise on CR; any CR left over from CRLF is
            ' removed by the TrimEnd calls.
            Dim X As Char = vbLf
            If Not Q.Contains(X) Then X = vbCr
            A = Q.Split(X)
        End If

        For i As Int16 = 0 To A.Length - 2
            ' A line beginning with Label1's code and a tab ends the scan, so neither it nor any
            ' later entry is listed.
            If A(i).StartsWith(Label1.Text & vbTab) Then Exit For
            A(i) = A(i).TrimEnd
            If A(i).StartsWith(vbTab) Then Continue For
            If A(i + 1).StartsWith("Testo Ridotto") Then
                ' The filter is the value line's second field, cut at "-" and stripped of "/":
                ' "12/3 - x" gives "123". A result of "%" skips the group, because i moves past
                ' it.
                Dim X As String = A(i + 2).Split(vbTab)(1)
                X = X.Split("-")(0).Replace("/", "").Trim
                If X = "%" Then
                    i = i + 2
                Else
                    FGrid1.Rows.Add(A(i).Split(vbTab))
                    Dim R As Int16 = FGrid1.RowCount - 1
                    i = i + 1 : R = R + 1
                    A(i) = A(i).TrimEnd
                    FGrid1.Rows.Add(A(i).Split(vbTab))
                    ' A "Testo Ridotto" line with no tab gets a hidden row, but it still takes its
                    ' slot in the group.
                    If Not A(i).Contains(vbTab) Then
                        FGrid1.Rows(R).Visible = False
                    End If
                    i = i + 1 : R = R + 1
                    A(i) = A(i).TrimEnd
                    FGrid1.Rows.Add(A(i).Split(vbTab))
                    FGrid1.Rows(R).DefaultCellStyle.ForeColor = Color.Red
                    FGrid1.Item(0, R).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                End If
            End If
        Next
        ' Selects the code row of the last group added and scrolls it to the top.
        If FGrid1.RowCount >= 3 Then
            FGrid1.CurrentCell = FGrid1.Item(0, FGrid1.RowCount - 3)
            FGrid1.FirstDisplayedScrollingRowIndex = FGrid1.CurrentCell.RowIndex
        End If
        Me.ShowDialog()
    End Sub

    Private Sub FGrid1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FGrid1.CellDoubleClick
        btnOK_Click(btnOK, Nothing)
    End Sub
End Class
