''' <summary>
''' Dialog that loads "+"-separated "days~date" pairs from cell (3,2) of frmVerbali.GrGiorni into
''' FGrid1 and, unless read-only, adds a blank row edited through FEdit. FEdit calls GestioneCelle
''' to choose each cell's input mask or to open a calendar. On OK the rows are rebuilt into the same
''' string, and the day counts are summed into cell (1,2).
''' </summary>
Public Class frmProroghe
    Private FEdit As New FormEdit

    Private FMenu As New formMenu

    Private Sub frmProroghe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Label1.Visible = SoloLettura Or NoModifiche

        ' w is the x offset of GrGiorni's third column: the grid's left edge plus the widths of
        ' its first two columns.
        Dim w As Int16 = frmVerbali.GrGiorni.Left + frmVerbali.GrGiorni.Columns(0).Width + frmVerbali.GrGiorni.Columns(1).Width

        ' The parent forms' offsets are added so the dialog opens beside that column, 20 pixels
        ' above the grid.
        Dim p As Point = New Point(frmDocumentiStampa.Left + frmVerbali.Left + w, frmDocumentiStampa.Top + frmVerbali.Top + frmVerbali.GrGiorni.Top - 20)

        Me.Location = p

        ' Riquadro che riporta le Proroghe già inserite
        Dim s As String = frmVerbali.GrGiorni(3, 2).Value

        Dim pros() As String = s.Split("+")

        ' Rows are loaded only if the text holds a "~". For example, "3~a+5~b" gives the rows
        ' [3,a] and [5,b].
        If s.Contains("~") Then
            For i As Int16 = 0 To pros.Length - 1
                FGrid1.Rows.Add(pros(i).Split("~"))
            Next
        End If

        ' In read-only mode, no blank row or editor is created.
        If Label1.Visible Then Exit Sub

        FGrid1.Rows.Add()

        With FEdit
            .GestioneCelle = New D_GestioneCelle(AddressOf GestioneCelle)
            .CreaFormEdit(FGrid1, False, False, True)

            Dim C As Int16 = 0
            Dim R As Int16 = FGrid1.Rows.Count - 1

            FGrid1.CurrentCell = FGrid1(C, R)

            .CellaGrigliaAttiva(C, R)

        End With

    End Sub

    Private Sub frmProroghe_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Me.Dispose()

    End Sub

#Region "GESTIONE CELLE DELLA GRIGLIA"

    Delegate Sub D_GestioneCelle(ByVal C As Int16, ByVal R As Int16)

    ''' <summary>
    ''' FEdit calls this method. C = -2 requests the calendar, other negative values are ignored,
    ''' and 0 or 1 selects a mask.
    ''' </summary>
    Private Sub GestioneCelle(ByVal C As Int16, ByVal R As Int16)

        If Label1.Visible Then Exit Sub

        Dim s As String = ""
        '              X¨Y¨numero caratteri¨Formato¨Modifica¨maiuscole¨tipi ammessi¨limite di inserimento¨Separatore di migliaia
        Dim Maschere() As String = {"1;0;n¨4¨1¨¨¨;0", "1;11;n¨6¨¨DATA¨¨;0;1"}

        Dim Maschera As String

        With FGrid1

            Dim C1 As Int16 = .CurrentCell.ColumnIndex
            Dim R1 As Int16 = .CurrentCell.RowIndex

            If C = -2 Then

                Dim p As Point = New Point(Me.Left + Me.Width - 10, Me.Top)
                s = FGrid1.CurrentCell.Value
                MieVariabili.VisualizzaCalendario(FGrid1.CurrentCell, p, (s), "", True, False)
                ' If the calendar left the value unchanged, the editor text is not touched.
                If FGrid1.CurrentCell.Value = s Then Return

                FEdit.txtEdit.Text = FGrid1.CurrentCell.Value

                Exit Sub

            End If

        End With

        If C < 0 Then Exit Sub

        Maschera = Maschere(C)

        ' Only the last two rows use the column masks; earlier rows get a generic mask.
        If R < FGrid1.Rows.Count - 2 Then Maschera = "1;0;¨¨¨¨¨;0;1"

        FEdit.DefDatiCella(False) = Maschera
        FGrid1.CurrentCell = FGrid1(C, R)

        ' Celle da saltare
        FEdit.CelleDaSaltare({0, 0, 1}) = ""

    End Sub

#End Region

    Private Sub frmProroghe_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

        ' The Static counter means focus moves to the editor only on the first paint.
        Static Passo As Int16 = 0

        Passo += 1
        If Passo > 1 Then Exit Sub

        FEdit.txtEdit.Focus()

    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        ' Se mi laso il righo vuoto sono fottuto
        ' Inserisco un segno per determi al fine salvataggio
        ' nel nuovo documento
        Dim pr As String = ""
        Dim g As Int16 = 0
        For r As Int16 = 0 To FGrid1.Rows.Count - 1

            Dim gg As String = FGrid1(0, r).Value
            Dim dd As String = FGrid1(1, r).Value

            ' Fully blank rows, including the trailing new row, are skipped.
            If gg = "" And dd = "" Then Continue For

            ' Val gives 0 for non-numeric text. For example, rows 3 and 5 give g = 8.
            g += Val(gg)

            ' If either field is missing, nothing is saved and the dialog stays open.
            If gg = "" And Not dd = "" Or Not gg = "" And dd = "" Then
                MsgBox("Input incompleto")
                Exit Sub
            End If

            pr += "+" + gg + "~" + FGrid1(1, r).Value

        Next

        ' With no entries, GrGiorni is left unchanged; Substring(1) drops the leading "+".
        If Not pr = "" Then
            frmVerbali.GrGiorni(1, 2).Value = g.ToString()
            frmVerbali.GrGiorni(3, 2).Value = pr.Substring(1)
        End If


        Me.Close()
    End Sub

End Class
