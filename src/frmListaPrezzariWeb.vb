''' <summary>
''' Lists the price lists offered on the web, marking each one as held locally or not, and opens the
''' chosen one in frmPrezzari. The Load handler fills the grid through CaricaPrezzari, and OK passes
''' the selected name through the shared Indice.
''' </summary>
Public Class frmListaPrezzariWeb
    Friend cm() As String
    Friend P As New Point
    Private Sub frmListaPrezzari_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        FGrid1.DoubleBuffered(True)
        FGrid1.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        FGrid1.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        FGrid1.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Call CaricaPrezzari()
    End Sub

    Public Sub CaricaPrezzari()
        With FGrid1
            .RowCount = 0
            ' ListaPrezzariWeb holds records of three entries from index 1 on, so a count of 7
            ' gives rows at i = 1 and i = 4.
            For i As Int16 = 1 To ListaPrezzariWeb.Count - 1 Step 3
                Dim Prezzario As String = ListaPrezzariWeb(i)
                Dim Esistente As String = "no"
                Dim Pos As Int16 = CShort(ListaPrezzari.IndexOf(Prezzario))
                ' ListaPrezzari stores each name followed by its status, so the entry after the
                ' match fills the fourth column.
                If Pos > -1 Then Esistente = ListaPrezzari(Pos + 1)
                Dim Riga() As String = {Prezzario, ListaPrezzariWeb(i + 1), ListaPrezzariWeb(i + 2), Esistente}
                FGrid1.Rows.Add(Riga)
            Next
            If FGrid1.Rows.Count = 0 Then
                MsgBox("Il computer non è connesso")
                ' The close is queued because this can run inside Load.
                Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
            Else
                .CurrentCell = .Item(0, 0)
                .FirstDisplayedCell = .CurrentCell
            End If
        End With
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click, btnAnnulla.Click
        If sender Is btnAnnulla Then Me.Close() : Exit Sub
        Dim ind$ = CStr(FGrid1.Item(0, FGrid1.CurrentCell.RowIndex).Value)
        ' The previous Indice is kept because CaricaPrezzario returns with Indice empty when the
        ' download fails.
        Dim CopyIndice$ = Indice
        Dim vis As Boolean = True
        Indice = ind
        frmPrezzari.CaricaPrezzario(Indice, vis)
        If Indice = "" Then
            Indice = CopyIndice
            MsgBox("Errore di Connessione:" & vbCrLf & _
            "Non è stato possibile scaricare da Web il prezzario selezionato.")
        End If
        frmPrezzari.SelezionaIndice(0, True, "")
    End Sub

    Private Sub frmListaPrezzari_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Nothing for a Point is (0,0), so P is applied at the first paint only, and (0,0) counts
        ' as unset.
        If P = Nothing Then Exit Sub
        Me.Location = P
        P = Nothing
    End Sub
End Class
