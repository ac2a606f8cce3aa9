''' <summary>
''' Shows the chapters of the current price list as an indented grid, built from the lines of the
''' "0_Indice" file, and switches to the chapter the user clicks. Load fills three columns per row:
''' hidden column 0 holds the path after the first comma, visible column 1 the indented description,
''' and hidden column 2 the text before the comma. Heading rows have empty hidden cells and blue
''' text, and the mouse handlers treat any row whose column 0 is empty as not selectable.
''' rigoCorrente, set during Load, marks the row matching PercorsoCorrente so that row starts
''' selected.
''' </summary>
Public Class frmCapitoliTariffe
    ''' <summary>
    ''' Stays 0 when no row matches PercorsoCorrente, so the first row is then selected.
    ''' </summary>
    Dim rigoCorrente As Int16
    Private Sub frmCapitoliTariffe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Location = Me.Tag
        Dim texto() As String = LeggeScriveFile(Application.StartupPath & "\Prezzari\" & Indice & "\0_Indice", "", "R", True, Nothing)
        Dim descr() As String = {}
        Dim chiave As String = ""
        Dim chiave2 As String = ""
        ' Starts at 1, so the file's first line never becomes a row.
        For i As Int16 = 1 To texto.Length - 1
            ' A line "01-02-03,A\B\C" gives descr = {A, B, C}.
            descr = texto(i).Substring(texto(i).IndexOf(",") + 1).Split("\")
            Dim r As Int16
            ' A top-level row is added only when the first level differs from the previous line's,
            ' so the file must list lines of one group consecutively.
            If descr(0) <> chiave Then
                FGrid1.Rows.Add(New Object() {texto(i).Substring(texto(i).IndexOf(",") + 1), descr(0), texto(i).Split(",")(0)})
                chiave = descr(0)
                chiave2 = ""
                ' With deeper levels following, this row is only a heading, so its path and code
                ' are cleared.
                If descr.Length > 1 Then
                    r = FGrid1.Rows.Count - 1
                    FGrid1(0, r).Value = ""
                    FGrid1(2, r).Value = ""
                    FGrid1(1, r).Style.ForeColor = Color.Blue

                End If

            End If


            ' Indents by 5 spaces per level. A level-1 row is added once per new second level and
            ' a level-2 row for every line, so levels past 2 add no row.
            For j As Int16 = 1 To descr.Length - 1
                Dim des1 As String = New String(" ", j * 5)
                If j = 1 And descr(1) <> chiave2 Then
                    FGrid1.Rows.Add(New Object() {texto(i).Substring(texto(i).IndexOf(",") + 1), des1 & descr(j), texto(i).Split(",")(0)})
                    chiave2 = descr(1)
                    r = FGrid1.Rows.Count - 1

                    If descr.Length > 2 Then
                        FGrid1(0, r).Value = ""
                        FGrid1(2, r).Value = ""
                        FGrid1(1, r).Style.ForeColor = Color.Blue

                    End If

                End If

                If j = 2 Then

                    FGrid1.Rows.Add(New Object() {texto(i).Substring(texto(i).IndexOf(",") + 1), des1 & descr(j), texto(i).Split(",")(0)})

                End If

            Next

            r = FGrid1.Rows.Count - 1
            Dim line As String
            line = FGrid1(2, r).Value
            ' "01-02-03" splits into three parts and gets " (01 > 03)", while "01-02" is shown
            ' whole.
            descr = line.Split("-")
            If descr.Length < 3 Then

                FGrid1(1, r).Value += " (" & line & ")"

            Else
                FGrid1(1, r).Value += " (" & descr(0) & " > " & descr(descr.Length - 1) & ")"


            End If

            If FGrid1(0, r).Value + "\" = PercorsoCorrente Then rigoCorrente = r
        Next
        FGrid1.Columns(0).Visible = False
        FGrid1.Columns(2).Visible = False
        FGrid1.Location = TreeView1.Location
        FGrid1.Size = TreeView1.Size


        FGrid1.CurrentCell = FGrid1(1, rigoCorrente)
        ' Stretching the grid first lays out every row, so the last row's display rectangle has a
        ' real position for the fitted height, capped at 450.
        FGrid1.Height = &H7FFF
        FGrid1.Height = (FGrid1.GetCellDisplayRectangle(1, FGrid1.Rows.Count - 1, True).Y + FGrid1.Rows(FGrid1.Rows.Count - 1).Height) + 10
        If FGrid1.Height > 450 Then FGrid1.Height = 450


        ' Adds the border and title height so the client area ends just below the grid.
        Me.Height = FGrid1.Top + FGrid1.Height + (Me.Height - Me.ClientSize.Height) + 1

    End Sub

    Private Sub FGrid1_CellMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles FGrid1.CellMouseMove

        FGrid1.Cursor = Cursors.Default
        ' Heading rows get no current cell and white selection colours, so hovering never
        ' highlights them.
        If FGrid1(0, e.RowIndex).Value = "" Then
            FGrid1.CurrentCell = Nothing
            FGrid1.DefaultCellStyle.SelectionBackColor = Color.White
            FGrid1.DefaultCellStyle.SelectionForeColor = Color.Black
        Else
            FGrid1.DefaultCellStyle.SelectionBackColor = SystemColors.Highlight
            FGrid1.DefaultCellStyle.SelectionForeColor = SystemColors.HighlightText
            FGrid1.Cursor = Cursors.Hand
            FGrid1.CurrentCell = FGrid1(1, e.RowIndex)
        End If

    End Sub

    Private Sub FGrid1_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles FGrid1.CellMouseUp
        ' e is Nothing only on a direct call, and then the current cell's row is used.
        Dim rigo As Int16 = -1
        If Not e Is Nothing Then
            rigo = e.RowIndex
        Else
            rigo = FGrid1.CurrentCell.RowIndex
        End If

        FGrid1.CurrentCell = Nothing

        Dim param As String = FGrid1(0, rigo).Value
        If param = "" Then Return

        ' se il tariffario è lo stesso non fa nulla 
        If param + "\" = PercorsoCorrente Then
        Else
            ' Builds the full folder path under Prezzari\Indice.
            param = Application.StartupPath & "\Prezzari\" & Indice & "\" & param & "\"
            frmGestioneIndici.PopolaGrigliaIndice(param, Nothing, False)

            SalvaPercorso("")

            ' Opens the chapter into the copy-articles grid when CopiaPrezzi(0) is set, otherwise
            ' only in startup phase 3 or when Cliente is set.
            If CopiaPrezzi(0) <> "" Then
                ApreCapitolo("", frmCopiaArticoli.FGrid1, Nothing)
            ElseIf FaseDiAvvio = 3 Or Cliente <> "" Then
                ApreCapitolo("", Nothing, Nothing)

            End If
        End If


        Me.Close()

    End Sub

    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click
        Me.Close()

    End Sub


End Class
