' Lets the user pick a work folder, one of its estimate files and some of that file's chapters,
' then appends the chosen chapters to the open work as new chapters. Selecting a folder in the
' embedded browser changes lbIndirizzo, which fills FGrid1 with the estimate files; selecting a
' file rebuilds FGrid2 as a chapter/title/item tree; btnCaricaCapitoli then imports the rows
' tagged "1". The import depends on shared globals (SubNum, SubCor, PrimiRighi, ListaCorretti,
' lstQ) and on frmFoglioLavoro and frmCapitoli. It saves these globals and restores them
' afterwards.
Imports System.IO

Public Class FrmCaricaCapitoli
    Dim Cls1 As New ClsSelezioni
    Dim pnlCls1 As New Panel
    ''' <summary>
    ''' Grids filled by LeggeComputo from the imported file, indexed by the chapter number read from
    ''' FGrid2.
    ''' </summary>
    Dim DtP() As DataGridView
    ''' <summary>
    ''' Row last loaded into FGrid2, so that clicking the same FGrid1 row again does not re-read the
    ''' file.
    ''' </summary>
    Dim RigoSel As Short
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Cls1.DgvSel = FGrid2
        Cls1.Pannello(6, 20) = pnlCls1
        Cls1.Varie(0, True) = "CARICA i Capitoli selezionati"
        Cls1(Nothing, Nothing) = frmCapitoli
        Cls1.AssegnaDelegato = ClsDelegato
        FGrid2.ColumnCount = 2
        FGrid1.Columns(0).HeaderText = "Lista Computi" & vbCrLf & "del Lavoro Selezionato"
        FGrid2.Columns(0).Width = 20
        FGrid2.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Cls1.CreaColonnaSel()
        Label1.Location = FGrid1.Location
        ' Label1 covers both grids so it can hide them behind the old-format message.
        Label1.Size = New Point(FGrid1.Width + FGrid2.Width, FGrid1.Height)
    End Sub

    Private Sub FrmCaricaCapitoli_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim TopAttN As Short

        TopAttN = lbIndirizzo.Top + lbIndirizzo.Height
        Dim Cart As String

        SubNum = SubNum       'serve solo per evitare l'avviso di variabili non usate
        CreaOggetto(frmCartelle, Me, 0, lbIndirizzo.Top + lbIndirizzo.Height, frmCartelle.GrigliaDir.Width + 2, 0, 0, "R")
        ' The folder browser is placed just below lbIndirizzo and stretched to the bottom of the
        ' client area; Panel1 and FGrid2 take the remaining width to its right.
        frmCartelle.Height = Me.ClientSize.Height - frmCartelle.Top
        Panel1.Location = New System.Drawing.Point(frmCartelle.Left + frmCartelle.Width, frmCartelle.Top)
        Panel1.Width = lbIndirizzo.Width - Panel1.Left
        FGrid2.Width = Panel1.Width - FGrid2.Left
        frmCartelle.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left
        Dim appSettings As String(,)
        appSettings = GetAllSettings(FormAvvio.ThisApp, FormAvvio.ThisKey)
        Cart = ""
        If Not appSettings Is Nothing Then
            Cart = appSettings(0, 1)
        End If
        ' Starting folder, in order: CartellaCorrente if set; otherwise the folder of the first
        ' stored setting value; otherwise the startup path. For example, a stored value
        ' "C:\W\A_cwd\Progetto01" gives "C:\W\A_cwd".
        If CartellaCorrente = "" And Cart <> "" Then Cart = IO.Path.GetDirectoryName(Cart)
        If CartellaCorrente = "" Then
            If Cart = "" Then Cart = Application.StartupPath
        Else
            Cart = CartellaCorrente
        End If
        ' Linking the label lets folder navigation change lbIndirizzo.Text, which raises
        ' lbIndirizzo_TextChanged and refreshes FGrid1.
        frmCartelle.lbIndirizzo = lbIndirizzo

        frmCartelle.VisualizzaLista(Cart, "Lista Immagini (*.bmp, *.jpg, *.png)") = Nothing
        frmCartelle.FGrid2.Visible = False    'Non serve in questa maschera
    End Sub

    Sub btnCaricaCapitoli()
        ' Nothing is listed, so there is nothing to import.
        If FGrid2.RowCount = 0 Then Exit Sub
        'ripete il caricamento del Computo Selezionato ma lo fa solo dopo aver caricato tutti gli altri
        'Ogni voce avrà numPrez pari a quella massima del Lavoro principale + 1
        Dim numPrez As Short, i As Short
        numPrez = 0
        Dim Adr As String
        Adr = lbIndirizzo.Text + "\" + FGrid1.Item(0, FGrid1.CurrentCell.RowIndex).Value             'Il computo da importare

        ' The new chapter number is one above the highest number in frmCapitoli, raised past
        ' SubNum if needed. For example, a maximum of 3 with SubNum 5 gives 6, and a maximum of 7
        ' gives 8.
        For i = 0 To frmCapitoli.FGrid1.RowCount - 1
            If Val(frmCapitoli.FGrid1.Item(1, i).Value) > numPrez Then numPrez = Val(frmCapitoli.FGrid1.Item(1, i).Value)
        Next

        If numPrez < SubNum Then
            numPrez = SubNum + 1
        Else
            numPrez += 1
        End If
        Dim Cor2 As List(Of String)

        ' ListaCorretti is copied and emptied for the import, then given back its saved contents
        ' at the end.
        Cor2 = New List(Of String)(ListaCorretti)
        ListaCorretti.Clear()


        Dim Rib As Boolean
        Dim Incre As Boolean


        'Sarebbe corretto applicare ad ogni voce di questa maschera la % di Ribasso aumento globale che è il risultato della somma algebrica
        'dei coefficienti degli Importi effettivi (il primo fra sopra e sotto) e dei ricalcoli a Lavoro
        Rib = frmFoglioLavoro.chRibasso.Checked
        Incre = frmFoglioLavoro.chIncrementi.Checked

        ' Both options are switched off so the imported prices are read without them, and they are
        ' reset to their saved states afterwards.
        frmFoglioLavoro.chRibasso.Checked = False
        frmFoglioLavoro.chIncrementi.Checked = False

        FormAvvio.CaricaListe(lbIndirizzo.Text, "")

        Dim C As Short, SbN As Short, SC As Short, np As Short
        C = FreeFile()
        ' The work's counters are saved and zeroed so the imported file is read as if it were
        ' standalone, then restored after ListaPrezziLegge.
        SbN = SubNum : SC = SubCor : np = frmFoglioLavoro.numPrez
        SubNum = 0 : SubCor = 0 : frmFoglioLavoro.numPrez = 0

        Dim Primi() As String = PrimiRighi        'Non ho ben capito perchè è necessario, ma passarlo in over ne modifica il contenuto

        ReDim DtP(0)
        frmFoglioLavoro.LeggeComputo(DtP, Adr, False)

        ' Restoring PrimiRighi keeps the open work's leading lines from being replaced by those of
        ' the imported file.
        PrimiRighi = Primi
        Dim DtG As New DataGridView
        DtG.AllowUserToAddRows = False
        ' The flag is raised only for the duration of the price-list read into DtG.
        RaffrontoInCorso = True
        frmFoglioLavoro.ListaPrezziLegge(DtP, DtG, Adr, True)
        RaffrontoInCorso = False

        SubNum = SbN : SubCor = SC : frmFoglioLavoro.numPrez = np

        For n As Short = 2 To FGrid2.Rows.Count - 1
            ' Only rows tagged "1" are imported; each one has its icon and tag reset so it shows
            ' as no longer selected.
            If FGrid2.Item(0, n).Tag <> "1" Then Continue For
            FGrid2.Item(0, n).Value = FormAvvio.ImageList1.Images(17)
            FGrid2.Item(0, n).Tag = ""
            ' The slot for the new chapter starts from the previous chapter's count and then grows
            ' by one for each priced row.
            ReDim Preserve frmFoglioLavoro.NumPrezSub(numPrez)            'Rende NumPrezSub disponibile a contenere le altre "SubNum"
            frmFoglioLavoro.NumPrezSub(numPrez) = frmFoglioLavoro.NumPrezSub(numPrez - 1)
            Dim Pr() As Short = frmFoglioLavoro.NumPrezSub
            Dim IndexCapitolo As Short
            IndexCapitolo = Val(FGrid2.Item(1, n).Value)
            Dim Origine As String
            Origine = ""
            ' Each row of the chapter is rewritten so it refers to the new chapter number and to
            ' the price data loaded in DtG.
            For k As Short = 0 To DtP(IndexCapitolo).RowCount - 1
                Origine = DtP(IndexCapitolo).Item(0, k).Value
                If RigoSpeciale(NoEditR.Q, Origine) Then
                    ' Rows of type Q that point to the imported chapter are switched to numPrez,
                    ' so their references follow the chapter to its new number.
                    If Val(FunzioniRif(Origine, "c", "§")) = IndexCapitolo Then
                        FunzioniRif(Origine, "c", numPrez) 'Modifica l'origine del rigo per similitudine col nuovo computo con la variante di non considerare il prezzo (§)
                        DtP(IndexCapitolo).Item(0, k).Value = Origine
                    End If
                ElseIf RigoSpeciale(NoEditR.C, Origine) Then
                    frmFoglioLavoro.NumPrezSub(numPrez) += 1  'Aggiunge, come una qualsiasi altra voce, il rigo anche se ha 0 quantità
                    Dim nR As Short
                    Dim OrigV As String
                    ' The first five characters of the row give the row number in DtG whose price
                    ' data is copied in.
                    nR = Val(Origine.Substring(0, 5))
                    OrigV = DtG.Item(14, nR).Value + "¥" + DtG.Item(15, nR).Value
                    Articolo = DtG.Item(2, nR).Value            'Articolo
                    Indice = DtG.Item(16, nR).Value            'Indice
                    ' When the imported file lies in a different folder from Cliente, an internal
                    ' price loses its code. Its old article and source path are kept at the front
                    ' of the origin text.
                    If Path.GetDirectoryName(Cliente).ToLower <> Path.GetDirectoryName(Adr).ToLower Then
                        If Indice = "Prezzi Interni" Then
                            OrigV = "ex Art." & Articolo & ", interno di: " & Adr & ". ¶" & OrigV
                            Articolo = "SenzaCodice"
                            Indice = ""
                        End If
                    End If
                    DtP(IndexCapitolo).Item(1, k).Value = Articolo + "¶" + DtG.Item(17, nR).Value       'Articolo    'Va cercato il codice
                    DtP(IndexCapitolo).Item(2, k).Value = Indice        'Indice
                    DtP(IndexCapitolo).Item(3, k).Value = DtG.Item(3, nR).Value + "/" + DtG.Item(8, nR).Value + "/" + DtG.Item(9, nR).Value + "/" + DtG.Item(19, nR).Value + "/" + DtG.Item(20, nR).Value + "/" + DtG.Item(21, nR).Value + "/" + DtG.Item(21, nR).Value      'Unità di misura
                    DtP(IndexCapitolo).Item(4, k).Value = DtG.Item(6, nR).Value 'Valore unitario
                    DtP(IndexCapitolo).Item(5, k).Value = OrigV       'Origine
                    DtP(IndexCapitolo).Item(6, k).Value = DtG.Item(7, nR).Value
                    DtP(IndexCapitolo).Item(7, k).Value = DtG.Item(18, nR).Value  'UEP
                End If
            Next
            ' The rewritten grid becomes the work's chapter numPrez. Its name is taken from the
            ' first cell: the text before the first "þ", then the part after the last "/". It is
            ' registered in frmCapitoli under that number.
            ReDim Preserve lstQ(numPrez)
            lstQ(numPrez) = DtP(IndexCapitolo)
            Origine = lstQ(numPrez).Item(0, 0).Value
            Origine = Origine.Split("þ")(0)
            Origine = Origine.Substring(Origine.LastIndexOf("/") + 1)
            frmCapitoli.AggiungiCapitolo(2, Origine, numPrez)
            numPrez += 1
        Next
        frmFoglioLavoro.chRibasso.Checked = Rib
        frmFoglioLavoro.chIncrementi.Checked = Incre
        ListaCorretti = Cor2
        Cls1.lbSel.ImageIndex = 12
    End Sub

    ''' <summary>
    ''' Refills FGrid1 with the estimate files of the folder in lbIndirizzo, and FGrid2 with the
    ''' first file's tree.
    ''' </summary>
    Private Sub lbIndirizzo_TextChanged(sender As Object, e As System.EventArgs) Handles lbIndirizzo.TextChanged
        Dim Path1 As String 'Indirizzo alla cartella di gestione
        Path1 = lbIndirizzo.Text
        FGrid1.RowCount = 0
        If Path1.Contains(IO.Path.DirectorySeparatorChar) = False Then
            Exit Sub
        End If
        Dim Trovati As String()
        ' Only folders whose name ends in "_cwd" or "_cwd24" are listed.
        If Path1.ToLower.EndsWith("_cwd") = False And Path1.ToLower.EndsWith("_cwd24") = False Then
        ElseIf IO.Directory.Exists(Path1) = False Then
            MsgBox("La Cartella selezionata" & vbCrLf & Path1 & vbCrLf & "è stata eliminata nel corso di questa sessione di lavoro")
            sender = Nothing
            Exit Sub
        Else
            ' A folder without the file ArticoliLavoro is in the old format; the overlay is shown
            ' and the grids are left empty.
            Label1.Visible = Not File.Exists(Path1 & "\ArticoliLavoro")
            If Label1.Visible Then
                Label1.Text = vbCrLf & vbCrLf & vbCrLf & vbCrLf & "La Cartella di Lavoro selezionata è ancora in formato ""Vecchio CompWord""." & vbCrLf & vbCrLf & "Per convertire i relativi Computi alla nuova versione del Programma basterà aprire la Cartella attivando la procedura" & vbCrLf & """Lavori Esistenti"" del Menù di Avvio."
                Exit Sub
            End If
            ' Each "?" matches exactly one character, so "Sal_??" takes names such as "Sal_01".
            Trovati = {"Progetto??", "Variante??", "Sal_??"}
            ' Path1 is reused as the loop variable, so after the loop it no longer holds the
            ' folder path.
            For Each Path1 In My.Computer.FileSystem.GetFiles(Path1, FileIO.SearchOption.SearchTopLevelOnly, Trovati)
                FGrid1.Rows.Add({Path.GetFileName(Path1)})
            Next
            If FGrid1.Rows.Count > 0 Then
                FGrid1.CurrentCell = FGrid1.Item(0, 0)
                GestioneSub()
                RigoSel = 0
            End If
        End If
        ' When no file is listed, the chapter tree is emptied too, so it cannot show chapters from
        ' an earlier folder.
        If FGrid1.RowCount = 0 Then FGrid2.RowCount = 0
    End Sub

    Private Sub FGrid1_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles FGrid1.CellMouseUp
        If RigoSel = e.RowIndex Then Exit Sub
        GestioneSub()
        RigoSel = e.RowIndex
    End Sub


    Private Sub FGrid2_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles FGrid2.MouseDoubleClick
    End Sub

    ''' <summary>
    ''' Reads the file selected in FGrid1 and lists it in FGrid2. A chapter header row or title
    ''' header row, tagged "2", is added each time the chapter or title changes; each item gets a
    ''' running number.
    ''' </summary>
    Private Sub GestioneSub()
        Fonte(0, 8, 1, 0, 0)

        ' Chr(1) matches no real text, so the first chapter and title always get a header row.
        Dim TT As String = Chr(1), Cat As String = Chr(1)
        Dim k As Short, S As Short = 0

        Dim Sp2 As String = Space(2)
        FGrid2.RowCount = 0
        Dim Adr As String
        Adr = lbIndirizzo.Text + "\" + FGrid1.Item(0, FGrid1.CurrentCell.RowIndex).Value             'Il computo su cui operare
        Dim Rigo() As String
        Rigo = LeggeScriveFile(Adr, "", "R", True, Nothing)
        Dim Txt As String, Capitolo As String, Titolo As String, Categoria As String
        For I As Short = 0 To Rigo.Length - 1
            Txt = "" : Capitolo = "" : Titolo = "" : Categoria = ""
            Dim Rg As String = Rigo(I)
            ' Lines with no "þ", or made only of it, carry no item and are skipped.
            If Rg = "þ" Or Not Rg.Contains("þ") Then Continue For
            ' A lump-sum work is shown as a single unavailable header, and the rest of the file is
            ' not listed.
            If LavoriACorpo(Rg) Then
                FGrid2.Rows.Add({Nothing, "", "LAVORI A CORPO (non" & Chr(160) & "disponibile)"})
                k = FGrid2.RowCount - 1 : FGrid2.Item(0, k).Value = FormAvvio.ImageList1.Images(11) : FGrid2.Item(0, k).Tag = "2"
                Exit For
            End If
            Txt = ""
            Call ScomponeTitolo(Capitolo, Titolo, Rg, Txt)
            If Capitolo <> TT Then
                FGrid2.Rows.Add({Nothing, "", Capitolo})
                ' The title tracker is reset, so the first title under each new chapter gets its
                ' own header even if it repeats the last one.
                TT = Capitolo : Cat = Chr(1)
                k = FGrid2.RowCount - 1 : FGrid2.Item(0, k).Value = FormAvvio.ImageList1.Images(11) : FGrid2.Item(0, k).Tag = "2"
                ' Headers with blank text are still added but hidden, so the items keep their
                ' grouping without an empty line showing.
                If Capitolo.Trim = "" Then FGrid2.Rows(k).Visible = False
            End If
            If Titolo <> Cat Then
                FGrid2.Rows.Add({Nothing, Sp2 & Titolo})
                Cat = Titolo
                k = FGrid2.RowCount - 1 : FGrid2.Item(0, k).Value = FormAvvio.ImageList1.Images(11) : FGrid2.Item(0, k).Tag = "2"
                If Titolo.Trim = "" Then FGrid2.Rows(k).Visible = False
            End If
            S += 1 'Vedi "Soggetti della Sicurezza"

            FGrid2.Rows.Add({Nothing, S.ToString, Sp2 & Sp2 & Rg})
            k = FGrid2.RowCount - 1
            FGrid2.Item(2, k).Style.Font = Fnt : FGrid2.Item(2, k).Style.ForeColor = Color.Blue

        Next
        FGrid2.Columns(0).DefaultCellStyle.BackColor = FGrid2.DefaultCellStyle.BackColor    'Impedisce il cambiamento di colore al rigo selezionato

    End Sub


End Class
