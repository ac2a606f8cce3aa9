''' <summary>
''' Fills a grid from ListaPrezzariWeb, read in groups of three. Each row gets a fourth value: the
''' item after the same name in ListaPrezzari, or "no". The form closes itself when nothing is
''' loaded. CaricaPrezzario builds a clsGestioneFTP download of the archive named by its argument
''' into FileTemp.
''' </summary>
Public Class frmComunicati
    '
    Friend cm() As String
    Friend P As New Point
    '
    Private Sub frmListaPrezzari_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FGrid1.DoubleBuffered(True)
        FGrid1.Columns(1).DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        FGrid1.Columns(2).DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        FGrid1.Columns(3).DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        CaricaPrezzari()
        '
        Me.CenterToScreen()
    End Sub
    '
    Sub CaricaPrezzari()
        With FGrid1
            FGrid1.RowCount = 0
            ' Index 0 is skipped and each record spans three items (a name, then two values), so a
            ' list of 7 items yields rows from indices 1 and 4.
            For Ie As Short = 1 To ListaPrezzariWeb.Count - 1 Step 3
                Dim xPrezzario As String = ListaPrezzariWeb.Item(Ie)
                Dim xEsiste = "no"
                Dim xpp As Short = ListaPrezzari.IndexOf(xPrezzario)
                ' ListaPrezzari stores each name followed by its value, so the item after the
                ' match fills the fourth column.
                If xpp > -1 Then xEsiste = ListaPrezzari.Item(xpp + 1)
                Dim row As String() = New String() {xPrezzario, ListaPrezzariWeb.Item(Ie + 1), ListaPrezzariWeb.Item(Ie + 2), xEsiste}
                FGrid1.Rows.Add(row)
            Next
            ' An empty list is taken to mean no connection, and the form is closed once Load has finished.
            If FGrid1.Rows.Count = 0 Then
                MsgBox("Il computer non è connesso")
                Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
            Else
                .CurrentCell = FGrid1(0, 0)
                .FirstDisplayedCell = .CurrentCell
            End If
        End With
    End Sub
    '
    '===================================================================================
    Sub CaricaPrezzario(ByVal A As String, Optional ByRef Flag As Boolean = False)
        '-----------------------------------------------------------------
        Dim Cartella As String = FileTemp
        ' The old temp file is deleted before the download targets the same path.
        IO.File.Delete(Cartella)
        Dim OFTP As New clsGestioneFTP(Nothing, "download", "d", Cartella, "Prezzari/" & A & ".Zip")
        ' Indice is cleared only when Flag is set and Cartella no longer equals FileTemp.
        If Cartella <> FileTemp Then
            If Flag Then Indice = "" 'Forza Ricostruzione Indice
        End If
    End Sub

End Class
