''' <summary>
''' Lets the user pick a price list used by the current estimate and a replacement price list, then
''' hands both, each with its code schema, to frmSostituisciPrezzario2. Load fills FGrid1 with every
''' price list named in frmPrezzari.FGrid1 that has a SchemaCodice.txt, and fills FGrid0 with those
''' the estimate uses. Clicks on either grid call PrezzariSelezionati, which stores the picks in
''' Pold and Pnew and enables Button1. When Comp starts with "%", the form instead locates one
''' article: the list names come from Comp, and clicking a row in FGrid1 writes the choice back into
''' Comp and closes.
''' </summary>
Public Class frmSostituisciPrezzario1

    Private Sub frmSostituisciPrezzario_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FGrid0.DoubleBuffered(True)
        FGrid1.DoubleBuffered(True)
        Dim FG As DataGridView
        FG = frmPrezzari.FGrid1
        FGrid0.Columns(1).HeaderText = "Prezzari utilizzati da " & IO.Path.GetFileName(Cliente)
        FGrid0.Rows.Clear()
        FGrid1.Rows.Clear()
        Dim Pa As String
        Pa = ""
        Dim UsatiNonSessione As String
        UsatiNonSessione = ""
        Dim XX As String()
        XX = {}
        ' In "%" mode the used list is the text after the "%"; otherwise it is built from the
        ' article file, reading every second line. Either way it ends with a comma, so a ",name,"
        ' lookup matches whole names only.
        If Comp.StartsWith("%") Then
            UsatiNonSessione = Comp.Substring(1) & ","
        Else
            XX = LeggeScriveFile(Cliente & "_Art", "", "R", True, Nothing)
            For C As Int16 = 0 To XX.Length - 1 Step 2
                Pa = XX(C).Split(Chr(9))(1).Split(Chr(182))(0)
                If Pa = "Prezzi Interni" Or Pa.StartsWith("§") Then Continue For
                ' The name is added only if it is not already listed, so each price list appears
                ' once.
                If Not ("," & UsatiNonSessione).Contains("," & Pa & ",") Then UsatiNonSessione &= Pa & ","
            Next
        End If

        For Ci As Int16 = 0 To frmPrezzari.FGrid1.Rows.Count - 1
            Pa = frmPrezzari.FGrid1(0, Ci).Value
            If Pa = "" Then Continue For
            Dim cartella As String
            cartella = Application.StartupPath & "\Prezzari\" & Pa
            XX = LeggeScriveFile(cartella & "\SchemaCodice.txt", "", "R", True, Nothing)
            If XX.Length = 0 Then Continue For
            ' The schema is the second tab field of the first line, for example "As|00.|000n|x".
            cartella = XX(0).Split(Chr(9))(1)
            ' These names get a fixed schema in place of the one read from the file. The case test
            ' ignores spaces, so "Campania 06" also matches.
            Select Case Pa.Replace(" ", "").ToLower
                Case "campania03"
                    cartella = "As|00.|000n|x"
                Case "campania04"
                    cartella = "%As|00.|000n|x"
                Case "campania06", "campania07", "campania08", "campania09"
                    cartella = "%As|00.|000.|000n|x"
            End Select
            If cartella.StartsWith("%") Then cartella = cartella.Substring(1)
            FGrid1.Rows.Add(Pa, cartella)
            If ("," & UsatiNonSessione).Contains("," & Pa & ",") Then
                FGrid0.Rows.Add(False, Pa, cartella)
                ' The matched name is removed so it cannot be added to FGrid0 a second time.
                UsatiNonSessione = ("," & UsatiNonSessione).Replace("," & Pa & ",", ",").Substring(1)
            End If
        Next
        If FGrid1.CurrentCell IsNot Nothing Then FGrid1.CurrentCell.Selected = False
        If FGrid0.CurrentCell IsNot Nothing Then FGrid0.CurrentCell.Selected = False
        ' A single used list is checked in advance and locked, because there is nothing else to
        ' choose.
        If FGrid0.Rows.Count = 1 Then
            FGrid0(0, 0).Value = True
            FGrid0.Enabled = False
        End If
        ' With no used lists, one wide row shows a message in place of the checkbox and schema
        ' columns.
        If FGrid0.Rows.Count = 0 Then
            FGrid0.Rows.Add(False, "il Computo Corrente non contiene articoli" & vbCrLf & "associati a Prezzari Ufficiali")
            FGrid0.Rows(0).Height = 50
            FGrid0.Columns(0).Visible = False
            FGrid0.Columns(2).Visible = False
            FGrid0.Columns(1).Width = FGrid0.Columns(0).Width + FGrid0.Columns(1).Width + FGrid0.Columns(2).Width
            FGrid0(1, 0).Selected = False
            FGrid0.Enabled = False
        End If
        ' The grid is sized to end just below its last row.
        FGrid0.Height = FGrid0.GetCellDisplayRectangle(1, FGrid0.Rows.Count - 1, True).Y + FGrid0.Rows(FGrid0.Rows.Count - 1).Height + 1
        CenterToScreen()
        If Comp.StartsWith("%") Then
            FGrid0.Columns(0).Visible = False
            Button1.Visible = False
            Label1.Text = "Fare Click sul Prezzario nel quale si vuole evidenziare, se esistente, l'Articolo selezionato"
            FGrid0.Columns(1).HeaderText = "Prezzario di appartenenza dell'Articolo selezionato"
            Me.Width = 530
            Me.Left = frmGestioneArticoli.Left + frmGestioneArticoli.FGrid1.Left
        End If
    End Sub

    Private Sub frmSostituisciPrezzario_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Pold and Pnew are copied to the next form before it opens as a dialog.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Me.Close()
        frmSostituisciPrezzario2.Pold = Pold
        frmSostituisciPrezzario2.Pnew = Pnew
        frmSostituisciPrezzario2.ShowDialog()
    End Sub

    Private Sub FGrid0_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles FGrid0.CellMouseUp, FGrid1.CellMouseUp
        If e.RowIndex < 0 Then Exit Sub
        If sender Is FGrid1 Then
            If Comp.StartsWith("%") Then
                ' The result packs the name from Comp, the schema in FGrid0's first row, and the
                ' clicked list's name and schema, separated by semicolons.
                Comp = Comp.Substring(1) + ";" + FGrid0(2, 0).Value + ";" + FGrid1(0, e.RowIndex).Value + ";" + FGrid1(1, e.RowIndex).Value
                Me.Close()
            Else
                PrezzariSelezionati()
            End If
            Exit Sub
        End If
        ' Checking a row clears every other row, so at most one used list is checked. A single
        ' locked row is never toggled.
        FGrid0.CurrentCell = FGrid0(0, e.RowIndex)
        If FGrid0.Rows.Count = 1 Then Exit Sub
        FGrid0(0, e.RowIndex).Value = Not FGrid0(0, e.RowIndex).Value
        For i As Int16 = 0 To FGrid0.Rows.Count - 1
            If i = e.RowIndex Then Continue For
            FGrid0(0, i).Value = False
        Next
        PrezzariSelezionati()
    End Sub

    Private Sub PrezzariSelezionati()
        If Comp.StartsWith("%") Then Stop
        ' Both arrays are reset to empty, so Button1 stays disabled unless a row is checked in
        ' FGrid0 and a row is selected in FGrid1.
        ReDim Pold(-1)
        ReDim Pnew(-1)
        For Ci As Int16 = 0 To FGrid0.Rows.Count - 1
            If FGrid0(0, Ci).Value Then
                ReDim Pold(1)
                Pold(0) = FGrid0(1, Ci).Value
                Pold(1) = FGrid0(2, Ci).Value
            End If
        Next
        For Ci As Int16 = 0 To FGrid1.Rows.Count - 1
            If FGrid1(0, Ci).Selected Then
                ReDim Pnew(1)
                Pnew(0) = FGrid1(0, Ci).Value
                Pnew(1) = FGrid1(1, Ci).Value
            End If
        Next
        Button1.Enabled = Pold.Length > 0 And Pnew.Length > 0
        Button1.Text = "Esegui"
        If Button1.Enabled = False Then Exit Sub
        ' The schemas must have the same number of segments. For example, "As|00.|000n|x" has 4
        ' and "As|00.|000.|000n|x" has 5, so campania04 and campania06 cannot be compared.
        If Pold(1).Split("|").Length <> Pnew(1).Split("|").Length Then
            MsgBox("Gli articoli appartenenti ai Prezzari selezionati hanno codici non confrontabili.")
            Exit Sub
        End If
        Button1.Text = "CONFRONTA i Prezzari Selezionati"
    End Sub

    ''' <summary>
    ''' Each array holds a price list's name and schema, or is empty when nothing is picked.
    ''' </summary>
    Dim Pold As String()
    Dim Pnew As String()

    Private Sub FGrid1_CellMouseMove(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles FGrid1.CellMouseMove
        If e.RowIndex < 0 Then Exit Sub
        ' In "%" mode the current row follows the mouse, so the row under the pointer is
        ' highlighted before the click.
        If Comp.StartsWith("%") = False Then Exit Sub
        FGrid1.CurrentCell = FGrid1(0, e.RowIndex)
    End Sub
End Class
