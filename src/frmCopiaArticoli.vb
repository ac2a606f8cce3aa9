''' <summary>
''' Lets the user tick articles in FGrid1 and appends each one, with its three following rows, to
''' the articles grid of frmGestioneArticoli, then rewrites that chapter's file. The constructor
''' wires the selection helper Cls1 to FGrid1 and a panel. ImpostaGriglia adds the tick column and
''' greys out rows that can't be chosen (tag "2"); ticked rows carry tag "1". Copying clears the
''' ticks and marks copied rows. btnChiude_Click reindexes the management form and moves to the
''' current index in frmPrezzari.
''' </summary>
Public Class frmCopiaArticoli
    Friend oldPze As String = PzE
    Dim Cls1 As New ClsSelezioni
    Dim pnlCls1 As New Panel
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        Label1.Dock = DockStyle.Fill : Label1.BringToFront()

        Cls1.DgvSel() = FGrid1 : Cls1.Pannello() = pnlCls1 : Cls1.AssegnaDelegato = ClsDelegato
        Cls1.Varie(0, True) = "COPIA gli Articoli selezionati"

        FGrid1.Columns(0).DefaultCellStyle.BackColor = SystemColors.Control
        Fonte() : FGrid1.Columns(0).DefaultCellStyle.Font = Fnt
        frmGestioneArticoli.ImpostaGriglia(FGrid1)
        FGrid1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        ' CopiaPrezzi(0) names the destination; only into "Prezzi Interni" are the codes
        ' renumbered, so only then does the label warn about it.
        If CopiaPrezzi(0) = "Prezzi Interni" Then Label3.Text += " Agli articoli copiati verrà assegnato il codice con prefisso ""Pft"" (Prezzo fuori tariffa) e numerazione a seguire."
    End Sub

    Private Sub frmCopiaArticoli_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub
    Public Sub btnChiude_Click(sender As System.Object, e As System.EventArgs)

        With frmGestioneArticoli
            .AggiornaIndici()
        End With
        With frmPrezzari.FGrid1
            For Riga As Int16 = 0 To .RowCount - 1
                Dim Ind As String = .Item(0, Riga).Value
                Dim mt As String = "§" + .Item(2, Riga).Value
                Dim R As Short = -1
                ' A row matches when Indice equals its column-0 key, or equals "§" followed by its
                ' column-2 value; that column becomes the current cell and the search stops at the
                ' first hit.
                If Indice = Ind Then R = 0 Else If Indice = mt Then R = 2
                If R > -1 Then
                    .CurrentCell = .Item(R, Riga)
                    Exit Sub
                End If
            Next
        End With
    End Sub
    Public Sub ImpostaGriglia()
        Cls1.CreaColonnaSel()
        'Con le righe da disabilitare testuali nascoste lo sfondo
        Dim Escluded As String = "testo ridotto • analisi prezzi"
        For R As Short = 0 To FGrid1.RowCount - 1
            Dim d1 As String = FGrid1.Item(1, R).Value : Dim Di As Boolean = False : If d1 Is Nothing Then d1 = ""
            Dim d2 As String = FGrid1.Item(2, R).Value : If d2 Is Nothing Then d2 = ""
            ' A row is disabled when its column-1 text occurs within Escluded, or its column-2
            ' text starts with "/" and contains " • ".
            If Escluded.Contains(d1) Or (d2.StartsWith("/") And d2.Contains(" • ")) Then Di = True
            ' Only rows followed by a "Testo Ridotto" row stay selectable; the last row has no
            ' next row and skips this test.
            If R < FGrid1.RowCount - 1 Then If FGrid1.Item(1, R + 1).Value <> "Testo Ridotto" Then Di = True
            If Di Then
                ' Tag "2" marks a disabled row, while the copy takes only rows tagged "1".
                FGrid1.Item(0, R).Value = FormAvvio.ImageList1.Images(11) : FGrid1.Item(0, R).Tag = "2"
            End If
        Next
        FGrid1.Columns(1).Width = 110
        FGrid1.Columns(0).DefaultCellStyle.BackColor = SystemColors.Control
        FGrid1.Columns(1).DefaultCellStyle.BackColor = FGrid1.Columns(0).DefaultCellStyle.BackColor
        Grafica.Fonte(3, 8, 1, 0, 0)
        FGrid1.Columns(1).DefaultCellStyle.Font = Grafica.Fnt
    End Sub
    Public Sub AnnullaSelezioni()
        Cls1.lbSel.ImageIndex = 12
    End Sub

    ''' <summary>
    ''' "COPIA gli Articoli selezionati": each ticked code row and the three rows after it go to the
    ''' end of the chapter open above (file CopiaPrezzi(1)), which is written at once, since leaving
    ''' the copy reloads it. The empty chapter's placeholder article is replaced; into Prezzi
    ''' Interni the codes become Pft numbers following the highest one.
    ''' </summary>
    Public Sub CopiaArticoliSelezionati()
        Dim G As DataGridView = frmGestioneArticoli.FGrid1, Pft As Short = 0, Cod As String
        ' A chapter with exactly four rows and "0,00" in row 2 holds only the placeholder article,
        ' which is dropped before anything is appended.
        If G.RowCount = 4 AndAlso G.Item(0, 2).Value = "0,00" Then G.Rows.Clear()
        For R As Short = 0 To G.RowCount - 1
            Cod = G.Item(0, R).Value
            ' Val reads the digits after "Pft": with Pft007 and Pft012 present, Pft ends at 12, so
            ' the next two copies become Pft013 and Pft014.
            If Cod IsNot Nothing AndAlso Cod.StartsWith("Pft") Then Pft = Math.Max(Pft, Val(Cod.Substring(3)))
        Next
        ' Stopping at RowCount - 4 keeps R + 3 inside the grid.
        For R As Short = 0 To FGrid1.RowCount - 4
            If FGrid1.Item(0, R).Tag <> "1" Then Continue For
            Cod = FGrid1.Item(1, R).Value
            If CopiaPrezzi(0) = "Prezzi Interni" Then Pft += 1 : Cod = "Pft" & Pft.ToString("000")
            G.Rows.Add(Cod, FGrid1.Item(2, R).Value, FGrid1.Item(3, R).Value)
            For K As Short = R + 1 To R + 3
                G.Rows.Add(FGrid1.Item(1, K).Value, FGrid1.Item(2, K).Value, FGrid1.Item(3, K).Value)
            Next
            ' Clearing the tag keeps a second run from copying the same article again; image 18
            ' shows the row was copied.
            FGrid1.Item(0, R).Tag = "" : FGrid1.Item(0, R).Value = FormAvvio.ImageList1.Images(18)
        Next
        AnnullaSelezioni()
        Dim NF As Short = FreeFile()
        ' Output mode overwrites the file with the whole grid, so the dropped placeholder is gone
        ' from the file too.
        FileOpen(NF, CopiaPrezzi(1), OpenMode.Output)
        For R As Short = 0 To G.RowCount - 1
            LeggeRigoGriglia(Cod, G, R, 0) : PrintLine(NF, Cod.TrimEnd)
        Next
        FileClose(NF)
    End Sub
End Class
