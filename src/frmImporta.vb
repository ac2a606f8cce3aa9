''' <summary>
''' Converts a PWE file, or an XPWE file first rewritten into a temporary PWE text, into a computo
''' file plus an "_Art" index. Each priced item is matched against the tariffs ticked in FGrid0, or
''' else filed as an internal price. The conversion button drives the whole path: the source is read
''' into FGrid1 columns (list lines in column 2, measurement lines in column 3), list records are
''' packed into column 1, and measurement records are written to per-category files under DirProv,
''' named by three 3-digit level numbers. GrRiepiloghi collects one row per priced item,
''' PrezziInterni offers internal articles in a dialog, and AssemblaComputo joins the category
''' files, renumbering item rows, before DirProv is deleted. The file number in Fl, the level names
''' in CapPwe and the counter Nrig are shared across these steps, so they must run in this order.
''' </summary>
Public Class frmImporta

    ''' <summary>
    ''' Remaining XPWE text not yet converted. LeggeXPWE fills it after the general data, then
    ''' EstraeCapitoliXPWE and EstraeVociListinoXPWE each cut their section off its front, so they
    ''' must run in that order.
    ''' </summary>
    Dim TxtXpwe As String
    ''' <summary>
    ''' Path of the output computo file, taken from the project name before any "(" with "*"
    ''' removed; the "_Art" index is written beside it.
    ''' </summary>
    Dim DaPwe As String
    ''' <summary>
    ''' Nrig counts lines written by RigoComputo and restarts after each category title in
    ''' AssemblaComputo. Fl is the file number all computo output goes through; VociDiMisurazione
    ''' reopens it on each category file.
    ''' </summary>
    Dim Nrig, Fl As Short
    Dim OldCap As Short
    Dim DglPwe(5) As String
    ''' <summary>
    ''' Units of measure, each stored as unit &amp; tab &amp; description. It starts from
    ''' FormAvvio.GrigliaUM columns 4 and 5, and AggiornaUM adds units met during import.
    ''' </summary>
    Dim ListaUM As New List(Of String)
    ''' <summary>
    ''' Temporary PWE text that LeggeXPWE writes from an XPWE source, so both formats are then read
    ''' by the same LeggeDaPwe code.
    ''' </summary>
    Dim PweDaXpwe As String = IngObneNix & "temp\PweProvvisorio.Pwe"
    ''' <summary>
    ''' Folder holding one temporary file per category combination. It is recreated empty at each
    ''' conversion and deleted by AssemblaComputo.
    ''' </summary>
    Friend DirProv As String
    '
    Friend CapPwe(3, 0) As String
    Friend FMenu, FCartelle As Form
    ''' <summary>
    ''' Fills FGrid0 with one unticked row per price list shown in frmPrezzari, holding its name and
    ''' the code schema read from its SchemaCodice.txt, then seeds ListaUM.
    ''' </summary>
    Private Sub frmImporta_Load(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles MyBase.Load
        ' Temporary category files go in a Prov subfolder of the current folder.
        DirProv = frmGestioneApertura.lbIndirizzo.Text & "\Prov"
        Cliente = Cliente
        FGrid0.Rows.Clear()
        ' Dotted placeholders stay until GeneralitàXPWE writes the real general data.
        txtPwe0.Text = New String(".", 120)
        txtPwe2.Text = txtPwe0.Text
        txtPwe3.Text = txtPwe0.Text
        '
        Dim St As String = ""
        Dim Grid As DataGridView
        '
        With frmPrezzari
            For I As Short = 0 To .FGrid1.Rows.Count - 1
                St = .FGrid1.Item(0, I).Value
                ' Rows with an empty name are skipped.
                If St = "" Then Continue For
                Dim SubDir As String = Application.StartupPath & "\Prezzari\" & St
                Dim SchemaCodice As String = SubDir & "\SchemaCodice.txt"
                Dim txt As String = ""
                Dim Righi() As String = LeggeScriveFile(SchemaCodice, txt, "R", True, Nothing)
                ' Lists whose schema file yields no lines are left out; otherwise the schema is
                ' the second tab-separated field of the first line.
                If Righi.Length = 0 Then Continue For
                Dim DirPrz As String = Righi(0).Split(vbTab)(1)
                Dim P As String = St.Replace(" ", "").ToLower
                ' For the named Campania lists, the schema from the file is replaced by a fixed
                ' one. The name is compared lowercase with spaces removed, so "Campania 06"
                ' matches "campania06".
                Select Case P
                    Case "campania03" : DirPrz = "As|00.|000n|x"
                    Case "campania04" : DirPrz = "%As|00.|000n|x"
                    Case "campania06", "campania07", "campania08", "campania09"
                        DirPrz = "%As|00.|000.|000n|x"
                End Select
                '
                FGrid0.Rows.Add(False, St, DirPrz)
            Next
        End With
        '
        Grid = FormAvvio.GrigliaUM
        ' Reading stops at the first row whose column 4 is empty, so later rows are ignored.
        For I As Short = 0 To Grid.RowCount - 1
            St = Grid.Item(4, I).Value
            If St = "" Then Exit For
            ListaUM.Add((St & vbTab) + Grid.Item(5, I).Value)
        Next
        '
        If Comp = "daRtf" Then btnConversione.Text = "Converti il file RTF selezionato in formato CompWord"
    End Sub
    ''' <summary>
    ''' A key press during processing asks whether to stop. Answering yes hides Picture1; LeggeDaPwe
    ''' polls it while reading and then closes the file and returns, and btnConversione_Click then
    ''' exits.
    ''' </summary>
    Private Sub frmImporta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If Picture1.Visible Then
            If MsgBox("Vuoi veremente interrompere l'elaborazione in corso ?", vbYesNo) = vbYes Then Picture1.Visible = False
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Moving over a cell makes it current, so the row under the pointer is highlighted; the header
    ''' row (index -1) is ignored.
    ''' </summary>
    Private Sub FGrid0_CellMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles FGrid0.CellMouseMove
        If e.RowIndex > -1 Then FGrid0.CurrentCell = FGrid0.Item(e.ColumnIndex, e.RowIndex)
    End Sub
    ''' <summary>
    ''' A click anywhere in a row toggles its tick in column 0; ticked rows are the tariffs
    ''' ControllaTariffa searches.
    ''' </summary>
    Private Sub FGrid0_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles FGrid0.CellMouseClick
        If e.RowIndex < 0 Then Exit Sub
        FGrid0.Item(0, e.RowIndex).Value = Not FGrid0.Item(0, e.RowIndex).Value
    End Sub
    ''' <summary>
    ''' Writes the temporary PWE header with the four general fields of the XPWE file named in
    ''' lbVariante. Dati is allocated here, so TxtXpwe is set empty and the file is closed after the
    ''' header, without categories or list items. A file without &lt;PweDatiGenerali&gt; writes
    ''' nothing.
    ''' </summary>
    Public Sub LeggeGeneralitàXPWE(ByRef File As String)
        Stop
        Dim Fl As String = frmGestioneApertura.lbVariante.Text
        Dim R As Integer = 1
        Dim I As Short = 0
        Dim Dati(5) As String
        '
        Dim Txt As String = ""
        '
        LeggeScriveFile(Fl, Txt, "R", True, Nothing)
        Fl = Txt
        R = InStr(Fl, "<PweDatiGenerali>") - 1
        If R = -1 Then Dati = Nothing : Exit Sub
        '
        R = InStr(Fl, "<PweDGCapitoliCategorie>")
        Dim TDg As String = Fl.Substring(0, R - 1)
        Stop
        If Dati Is Nothing Then
            TxtXpwe = Fl.Substring(R - 1)
        Else
            TxtXpwe = ""
        End If
        Dim NF As Short = FreeFile()
        '
        FileOpen(NF, PweDaXpwe, OpenMode.Output)
        PrintLine(NF, "")
        PrintLine(NF, "")
        PrintLine(NF, "")
        PrintLine(NF, "@;Inizio Dati Generali")
        '
        ScriveInTempPWE(NF, "Comune", TDg, "a")
        ScriveInTempPWE(NF, "Provincia", TDg, "b")
        ScriveInTempPWE(NF, "Oggetto", TDg, "d")
        ScriveInTempPWE(NF, "Impresa", TDg, "f")
        If TxtXpwe = "" Then
            FileClose(NF)
            Exit Sub
        End If
        EstraeCapitoliXPWE(NF)
        EstraeVociListinoXPWE(NF)
        TxtXpwe = ""
    End Sub
    ''' <summary>
    ''' Reads the first six data records of the chosen file to show its general data and keep its
    ''' category lists in CapPwe(1 to 3, 0), then enables conversion. An XPWE source is read through
    ''' the temporary PWE text, which must already exist. Any other file must yield a first record,
    ''' or it is rejected and File, passed by reference, is cleared.
    ''' </summary>
    Public Sub GeneralitàXPWE(ByRef File As String)
        If Comp = "daRtf" Then
            btnConversione.Enabled = True
            Exit Sub
        End If
        '
        Dim Fl As String = File
        Dim R As Integer = 1
        Dim I As Short = 0
        Dim Dati(5) As String
        '
        If Fl.ToLower.EndsWith("xpwe") Then
            LeggeDaPwe(1, Dati, PweDaXpwe)
        Else
            ' With R = 1 only the general section is read, straight into the six slots of Dati,
            ' stopping once the last is filled.
            LeggeDaPwe(R, Dati, File)
            If Dati(0) Is Nothing Then
                MsgBox("IL FILE SELEZIONATTO NON E' UN FORMATO ""PWE"".")
                '
                File = ""
                Exit Sub
            End If
        End If
        '
        For R = 0 To Dati.Length - 1
            Fl = Dati(R)
            ' An empty or missing slot means the section had fewer records.
            If Fl Is Nothing OrElse Fl = "" Then Exit For
            '
            Fl = Fl.Trim
            ' Each record is a two-character code such as "@a" followed by its value; a trailing
            ' "|" is dropped from the value.
            Dim Cmp As String = Fl.Substring(0, 2)
            Dim L As String = Fl.Substring(2).Trim
            If L.EndsWith("|") Then L = L.Substring(0, L.Length - 1)
            UnisceTesto(Fl, R, I, 1)
            '
            Select Case Cmp
                Case "@a" : DglPwe(0) = L
                Case "@b" : DglPwe(1) = L
                Case "@d" : DglPwe(2) = L
                ' A category list is kept only if it still contains "|" after the trailing one was
                ' removed. So "Scavi|Murature|" is kept as "Scavi|Murature", while a single
                ' "Scavi|" becomes empty.
                Case "@g" : If InStr(L, "|") = 0 Then L = ""
                    CapPwe(1, 0) = L
                Case "@h" : If InStr(L, "|") = 0 Then L = ""
                    CapPwe(2, 0) = L
                Case "@j" : If InStr(L, "|") = 0 Then L = ""
                    CapPwe(3, 0) = L
            End Select
        Next
        ' Lists are packed toward level 3. With only an @g list, the first test moves it to level
        ' 2 and the second to level 3, leaving levels 1 and 2 empty; VociDiMisurazione shifts
        ' category numbers the same way.
        If CapPwe(2, 0) = "" Then
            CapPwe(2, 0) = CapPwe(1, 0)
            CapPwe(1, 0) = ""
        End If
        If CapPwe(3, 0) = "" Then
            CapPwe(3, 0) = CapPwe(2, 0)
            CapPwe(2, 0) = ""
        End If
        '
        Dim StCliente As String = Cliente
        Dim StComp As String = Comp
        Comp = "import"
        '
        Dim StrProgetto As String = dProgetto
        Dim StrProfessionisti(), StrIncrementi, StrGara, StrVerbali As String
        StrProfessionisti = dProfessionisti.Clone
        StrIncrementi = dIncrementi
        StrGara = dGara
        StrVerbali = dVerbali
        '
        txtPwe0.Text = DglPwe(0)
        txtPwe2.Text = DglPwe(1)
        txtPwe3.Text = DglPwe(2)
        Cliente = StCliente
        Comp = StComp
        dProgetto = StrProgetto
        dProfessionisti = StrProfessionisti
        dIncrementi = StrIncrementi
        dGara = StrGara
        dVerbali = StrVerbali
        GroupBox1.Visible = True
        '
        btnConversione.Enabled = True
    End Sub
    ''' <summary>
    ''' Runs the conversion after checking that a target name and a source file are set. It reads
    ''' the source into FGrid1, resolves category names and writes each measurement into its
    ''' category file. It then gathers internal prices and assembles the computo; when items were
    ''' imported, it updates the project header and selects the new file.
    ''' </summary>
    Private Sub btnConversione_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConversione.Click
        Dim Fl As String = frmGestioneApertura.lbVariante.Text
        Dim MsgS As String = ""
        '
        Dim I As Integer
        Dim R0 As Integer = 0
        Dim Pt As Short = 0
        '
        If frmGestioneApertura.lbProgetto.Text = "" Then
            MsgBox("Occorre assegnare il Nome al File Convertito nel formato CompWord.")
            Exit Sub
        End If
        If frmGestioneApertura.lbVariante.Text = "" Then
            MsgBox("Non è stato ancora individuato il File che si vuole convertire nel formato CompWord.")
            Exit Sub
        End If

        For I = 0 To FGrid0.Rows.Count - 1
            If FGrid0.Item(0, I).Value Then Exit For
        Next
        If I = FGrid0.Rows.Count Then
            MsgS = "Attenzione! Nessuna Tariffa selezionata:¶" _
            & "Si fa presente che con questa scelta tutti gli articoli rilevati saranno inseriti nell'archivio dei Prezzi_Interni.¶¶" _
            & "Va bene così?"
            If MsgBox(MsgS.Replace("¶", vbCrLf), vbYesNo) = vbNo Then Exit Sub
        End If
        '
        If Comp = "daRtf" Then
            Cliente = frmGestioneApertura.lbIndirizzo.Text & "\" & Fl
            frmCreaPWE.CaricaRTF()
        End If

        '
        FGrid1.RowCount = 0
        FGrid2.RowCount = 0
        FGrid3.RowCount = 0
        FGrid1.ColumnCount = 4
        FGrid2.ColumnCount = 2
        FGrid3.ColumnCount = 2
        '
        Fl = frmGestioneApertura.lbVariante.Text
        '
        If IO.Directory.Exists(DirProv) Then IO.Directory.Delete(DirProv, True)
        IO.Directory.CreateDirectory(DirProv)
        '
        If Fl.ToLower.EndsWith("xpwe") Then
            LeggeXPWE()
            Fl = PweDaXpwe
        End If
        If Comp = "daRtf" Then
            Fl = Cliente
            Comp = "importa"
            Cliente = ""
        End If
        ' A label filling Picture1 shows the wait message; while Picture1 is visible, a key press
        ' can cancel.
        Dim T As New Label
        Picture1.Controls.Add(T)
        T.BackColor = SystemColors.Control
        T.Dock = DockStyle.Fill
        MsgS = "¶¶¶¶ELABORAZIONE in CORSO¶¶" _
        & "Si prega di attendere pazientemente perchè, se il file è molto grande, l'operazione potrebbe richiedere alcuni minuti.¶¶¶"
        T.Text = MsgS.Replace("¶", vbCrLf) + "Premere un tasto qualsiasi per ANNULLARE"
        Fonte(3, 10, 1, 0, 0)
        T.Font = Fnt
        T.TextAlign = ContentAlignment.TopCenter
        T.BringToFront()
        Me.Cursor = Cursors.WaitCursor
        Picture1.Dock = DockStyle.Fill
        Picture1.Visible = True
        Picture1.BringToFront()
        '
        T.Visible = True
        FGrid1.Visible = Not T.Visible
        '
        I = 3
        LeggeDaPwe(I, Nothing, Fl)
        '
        If Not Picture1.Visible Then Exit Sub
        '
        For I = 0 To FGrid1.RowCount - 1
            FGrid1.Item(0, I).Value = I.ToString
        Next
        CapPwe = CapPwe
        ' Each level list becomes indexed names. "A|B" gets a leading "|", so splitting gives "",
        ' "A", "B" and the names land at indexes 1 and 2. CapPwe is widened to the largest count
        ' so far, Pt, and column 0 stores that Pt as text.
        For I = 1 To 3
            If CapPwe(I, 0) Is Nothing Then CapPwe(I, 0) = ""
            If CapPwe(I, 0).EndsWith("|") Then CapPwe(I, 0) = CapPwe(I, 0).Substring(0, CapPwe(I, 0).Length - 1)
            If CapPwe(I, 0).Contains("|") Then CapPwe(I, 0) = "|" & CapPwe(I, 0)
            Dim Txt() As String = CapPwe(I, 0).Split("|")
            If UBound(Txt, 1) > Pt Then Pt = UBound(Txt, 1)
            ReDim Preserve CapPwe(3, Pt)
            CapPwe(I, 0) = Format(Pt, "")
            For X As Short = 1 To UBound(Txt, 1)
                ' Two standard group names are renamed to the labels used in the computo.
                If Txt(X).ToUpper = "ONERI SICUREZZA" Then Txt(X) = "VOCI SICUREZZA"
                If Txt(X).ToUpper = "LAVORI A CORPO" Then Txt(X) = "Lavori valutati A CORPO"
                CapPwe(I, X) = Txt(X)
            Next
        Next
        Fl = frmGestioneApertura.lbProgetto.Text
        Fl = Fl.Split("(")(0).Trim
        DaPwe = Fl.Replace("*", "")
        '
        Me.Fl = FreeFile()
        I = 0
        '
        Module1.GrRiepiloghi.AllowUserToAddRows = False
        ' One header row is kept; VociDiMisurazione adds one row per priced item from index 1 on.
        Module1.GrRiepiloghi.RowCount = 1
        Module1.GrRiepiloghi.ColumnCount = 24
        ' The first pass (C0 = 2) packs list records. The second pass (C0 = 3) handles
        ' measurements, which look codes up among the packed list records.
        For C0 As Short = 2 To 3
            Dim C2 As String = ""
            Dim C3 As String = ""
            Dim C4 As String = ""
            Dim C5 As String = ""
            Dim Nrs As Short = 0
            For I = 0 To FGrid1.RowCount - 1
                Fl = FGrid1.Item(C0, I).Value
                If Fl = "" Then Exit For
                Dim Cmp As String = ""
                Fl = Fl.Trim
                ' Cells are cleared as they are consumed, so UnisceTesto and later passes see only
                ' unprocessed lines.
                FGrid1.Item(C0, I).Value = ""
                Dim St As String = Mid(Fl, 3)
                Cmp = Fl.Substring(0, 2)
                UnisceTesto(Fl, I, R0, C0)
                '
                Select Case C0
                    ' A list record is gathered from its @V code, @A, @D description and @U unit
                    ' lines. The @P price line completes it: code, @A value, description, unit and
                    ' price are joined by Chr(1) and stored in column 1 at consecutive rows Nrs.
                    Case 2
                        Select Case Cmp
                            Case "@V" : C2 = St
                            Case "@A" : C3 = St
                            Case "@D" : C4 = St
                            Case "@U" : C5 = St
                            ' Only the part of the price before the first "|" is kept, e.g.
                            ' "12,50||||" gives "12,50".
                            Case "@P" : Dim Tmp As String = St.Replace(Chr(250), "|")
                                If InStr(St, "|") > 0 Then Tmp = St.Substring(0, InStr(St, "|") - 1)
                                FGrid1.Item(1, Nrs).Value = C2 & Chr(1) & C3 & Chr(1) & C4 & Chr(1) & C5 & Chr(1) & Tmp
                                Nrs += 1
                                C2 = "" : C3 = "" : C4 = "" : C5 = "" : Tmp = ""
                        End Select
                    Case 3
                        Dim C As String = Fl.Substring(0, 2)
                        ' Only @V and @M lines are handled here; VociDiMisurazione reads the @B,
                        ' @E and @W lines ahead from the rows after @V.
                        If C = "@V" Or C = "@M" Then
                            VociDiMisurazione(Fl, I)
                        End If
                End Select
                If R0 = FGrid1.RowCount Then Exit For

            Next
        Next
        '
        FileClose(Me.Fl)
        ' Dropping to one column and back to two empties column 1 and removes columns 2 and 3. The
        ' internal-price entries VociDiMisurazione put in column 0 are kept.
        FGrid1.ColumnCount = 1
        FGrid1.ColumnCount = 2
        T.Visible = False
        Me.Cursor = Cursors.Default

        '
        PrezziInterni()
        '
        If frmImportaInterni.btnAnnulla.Text <> "" Then
            If CheckBox1.Checked Then
                Dim SepG() As String = dProgetto.Split("¶")
                dProgetto = ""
                SepG(0) = txtPwe0.Text
                SepG(1) = txtPwe2.Text
                SepG(2) = txtPwe3.Text
                For I = 0 To SepG.Length - 1
                    dProgetto = dProgetto & "¶" & SepG(I)
                Next
                dProgetto = dProgetto.Substring(1)
                DatiGeneraliSalva()
            End If
        Else
            Module1.GrRiepiloghi.RowCount = 1
            If IO.File.Exists(DaPwe) Then IO.File.Delete(DaPwe)
            If IO.File.Exists(DaPwe & "_Art") Then IO.File.Delete(DaPwe & "_Art")
        End If
        frmImportaInterni.Dispose()
        ' AssemblaComputo does nothing when GrRiepiloghi has only its first row, as after
        ' discarding.
        AssemblaComputo()
        Comp = ""
        '
        Picture1.Visible = False
        '
        If Module1.GrRiepiloghi.Rows.Count > 1 Then
            Module1.GrRiepiloghi.RowCount = 1
            CartellaCorrente = IO.Path.GetDirectoryName(DaPwe)
            frmCartelle.VisualizzaLista(CartellaCorrente, "") = Nothing
            frmGestioneApertura.Close()
            '
            Dim SpFil As String = CartellaCorrente & "\" & ProgUfficiale & "_Prg"
            '
            Dim StRead As String = ""
            '
            PrimiRighi = LeggeScriveFile(SpFil, StRead, "R", False, System.Text.Encoding.UTF8)
            PrimiRighi(1) = "¶" & Date.Parse(Now).ToString("dd/MM/yyyy")
            Dim ArMs() As String = PrimiRighi(4).Split("¶")
            PrimiRighi(4) = "¶¶" & ArMs(2) & "¶" & ArMs(3)
            PrimiRighi(5) = "0.00¶0.00"
            PrimiRighi(7) = "Importato da file Pwe"
            SalvaPrimiRighi("", DaPwe)
            '
            T.Text = "lavoriesistenti"
            frmGestioneApertura.ClicMenu(T, Nothing)
            frmGestioneApertura.lbIndirizzo_TextChanged(Nothing, Nothing)
            With frmGestioneApertura.FGrid1
                Fl = IO.Path.GetFileName(DaPwe)
                For I = 0 To .Rows.Count - 1
                    If .Item(1, I).Value = Fl Then
                        .CurrentCell = .Item(1, I)
                        Exit For
                    End If
                Next
            End With
        End If
    End Sub

    ''' <summary>
    ''' Reads a PWE text section by section up to section X: 1 general data, 2 list items, 3
    ''' measurements. With F non-empty, records and their continuation lines fill F from index 0,
    ''' and reading ends when F is full. Otherwise they go to FGrid1 column M. A section ends at an
    ''' "@;" marker line, and the line after the marker is consumed too.
    ''' </summary>
    Private Sub LeggeDaPwe(ByVal X As Integer, ByRef F() As String, ByVal File As String)
        Dim StInsVoce As Boolean = False
        Dim Cmp As String = ""
Rilegge:
        Dim Fl As Short = FreeFile()
        FileOpen(Fl, File, OpenMode.Input)
        ' Leading lines are skipped up to the first one starting with "@". A list marker or an @V
        ' line there means there is no general section, so counting starts at section 2.
        Do While Not EOF(Fl)
            System.Windows.Forms.Application.DoEvents()
            Cmp = LineInput(Fl)
            If Cmp.StartsWith("@;") Then Exit Do
            If Cmp.StartsWith("@") Then Exit Do
        Loop
        Dim I As Short = 1
        If Cmp = "@;Inizio Voci di Listino" Then I = 2
        ' Decim(1) restarts at 2 and is raised below to the most decimals (under 5) seen in a
        ' measurement quantity.
        Decim(1) = 2
        If Cmp.StartsWith("@;") Then Cmp = ""
        If Cmp.StartsWith("@V") Then I = 2
        ' On the second pass triggered below, only section 3 is read.
        If StInsVoce Then
            I = 3
            StInsVoce = False
        End If
        For M As Short = I To X
            Dim K As Integer = -1
            Dim Cr As Short = 0
            Do While Not EOF(Fl)
                ' Only a full read (X = 3) polls the interface, so the key handler can hide
                ' Picture1 and stop it.
                If X = 3 Then
                    System.Windows.Forms.Application.DoEvents()
                    If Not Picture1.Visible Then FileClose(Fl) : Exit Sub
                End If
                If Cmp = "" Then Cmp = LineInput(Fl)
                '
                If M = 3 And Cmp.StartsWith("@;") Then Exit For
                '
                If Cmp.StartsWith("@;") Then
                    Cmp = LineInput(Fl)
                    If (Not F Is Nothing AndAlso F.Length > 0) Then Continue Do
                    If X = 1 Then
                        K += 1
                        If K = FGrid1.RowCount Then FGrid1.Rows.Add("")
                        FGrid1.Item(M, K).Value = Cmp
                    End If
                    K = 0
                    Exit Do
                End If
                Cmp = Trim(Cmp)
                If Cmp <> "" Then
                    ' Lines not starting with "@" continue the previous record and are kept while
                    ' Cr is set. A code line sets Cr, and a code not listed leaves Cr as it was.
                    If Not Cmp.StartsWith("@") And Cr > 0 Then
                    Else
                        Dim C As String = Mid(Cmp, 1, 2)
                        Select Case C
                            Case "@a" : Cr = 1
                            Case "@b" : Cr = 1
                            Case "@d" : Cr = 1
                            Case "@g" : Cr = 1
                            Case "@h" : Cr = 1
                            Case "@j" : Cr = 1
                                '
                            Case "@V" : Cr = 1
                            ' List fields met in section 3 are dropped.
                            Case "@A", "@D", "@U", "@P" : Cr = 1
                                If M = 3 Then Cr = 0
                            ' Measurement codes met while reading section 2 are dropped there.
                            ' StInsVoce then makes the file be read again from the start as
                            ' section 3, so they are collected.
                            Case "@M", "@B", "@E", "@W"
                                Cr = 1
                                If M = 2 Then Cr = 0 : StInsVoce = True
                        End Select
                    End If
                    If Cr > 0 Then
                        K += 1
                        If (Not F Is Nothing) AndAlso K = F.Length Then
                            Stop
                            FileClose(Fl)
                            Exit Sub
                        End If
                        ' Chr(250) becomes the field separator "|", tabs become spaces, and double
                        ' spaces are halved once.
                        Cmp = Replace(Cmp, Chr(250), "|") : Cmp = Replace(Cmp, vbTab, " ") : Cmp = Replace(Cmp, "  ", " ")
                        If (Not F Is Nothing AndAlso F.Length > 0) Then
                            F(K) = Cmp : Cmp = ""
                            If K = F.Length - 1 Then FileClose(Fl) : Exit Sub
                            Continue Do
                        End If
                        If K = FGrid1.RowCount Then FGrid1.Rows.Add("")
                        FGrid1.Item(M, K).Value = Cmp
                        '
                        If Cmp.StartsWith("@M") Then
                            If InStr(Cmp, "|") = 0 Then Cmp = ""
                            For I = 1 To 6
                                Cmp = Mid(Cmp, InStr(Cmp, "|") + 1)
                            Next
                            If Cmp.EndsWith("|") Then Cmp = Cmp.Substring(0, Cmp.Length - 1)
                            Cmp = Cmp.Replace(",", ".")
                            I = InStrRev(Cmp, ".")
                            If I > 0 Then Cmp = Mid(Cmp, I + 1)
                            If Cmp Is Nothing Then Stop
                            Do While Cmp.EndsWith("0")
                                Cmp = Cmp.Substring(0, Cmp.Length - 1)
                            Loop
                            I = Len(Cmp)
                            If I < 5 And I > Decim(1) Then Decim(1) = I
                        End If
                    End If
                End If
                Cmp = ""
            Loop
            Cmp = ""
        Next
        FileClose(Fl)
        If StInsVoce Then GoTo Rilegge
    End Sub
    Private Sub LeggeXPWE(Optional ByRef F() As String = Nothing)
        '
        Dim Fl As String = frmGestioneApertura.lbVariante.Text
        '
        Dim Txt As String = ""
        '
        LeggeScriveFile(Fl, Txt, "R", True, Nothing)
        Fl = Txt
        ' InStr is 1-based, so subtracting 1 turns "not found" into -1.
        Dim R As Integer = InStr(Fl, "<PweDatiGenerali>") - 1
        If R = -1 Then F = Nothing : Exit Sub
        '
        R = InStr(Fl, "<PweDGCapitoliCategorie>")
        ' TDg is the text before the categories. ScriveInTempPWE consumes it field by field, so
        ' the four calls below must follow the document's element order.
        Dim TDg As String = Fl.Substring(0, R - 1)
        If F Is Nothing Then
            TxtXpwe = Fl.Substring(R - 1)
        Else
            TxtXpwe = ""
        End If
        Dim NF As Short = FreeFile()
        '
        FileOpen(NF, PweDaXpwe, OpenMode.Output)
        ' Three blank lines then the opening marker, a layout LeggeDaPwe skips over until the
        ' first "@" line.
        PrintLine(NF, "")
        PrintLine(NF, "")
        PrintLine(NF, "")
        PrintLine(NF, "@;Inizio Dati Generali")
        '
        ScriveInTempPWE(NF, "Comune", TDg, "a")
        ScriveInTempPWE(NF, "Provincia", TDg, "b")
        ScriveInTempPWE(NF, "Oggetto", TDg, "d")
        ScriveInTempPWE(NF, "Impresa", TDg, "f")
        If TxtXpwe = "" Then
            FileClose(NF)
            Exit Sub
        End If
        EstraeCapitoliXPWE(NF)
        EstraeVociListinoXPWE(NF)
        TxtXpwe = ""
    End Sub
    ''' <summary>
    ''' Extracts the text of element C from D, returns it through C, and drops from D everything up
    ''' to that element's closing tag, so repeated calls walk D in document order. E.g. D =
    ''' "&lt;Tariffa&gt;A.01&lt;/Tariffa&gt;..." with C = "Tariffa" gives C = "A.01" and D starting
    ''' just after "&lt;/". When E is not empty, "@" &amp; E &amp; value &amp; F is written to file
    ''' Fl.
    ''' </summary>
    Private Sub ScriveInTempPWE(ByVal Fl As Short, ByRef C As String, ByRef D As String, ByVal E As String, Optional ByVal F As String = "")
        Dim I As Integer = InStr(D, "<" & C & ">")
        Dim J As Integer = InStr(D, "</" & C & ">")
        Dim K As Integer = InStr(D, "<" & C & "/>")
        ' A self-closing tag counts only when it lies before <Flags>; it yields an empty value,
        ' and D is cut just past its start.
        If K > 0 And K < InStr(D, "<Flags>") Then
            D = Mid(D, K + 2)
            C = ""
        Else
            ' A missing closing tag, or one before the opening tag, yields an empty value and
            ' leaves D unchanged.
            If J = 0 Then C = ""
            If J = 0 Or J < I Then
                C = ""
            Else
                C = D.Substring(0, J - 1) : D = D.Substring(J + 1)
                ' The value is whatever follows the last ">" before the closing tag.
                I = InStrRev(C, ">")
                C = C.Substring(I)
            End If
        End If
        If E <> "" Then PrintLine(Fl, "@" & E & C & F)
    End Sub
    Private Sub EstraeCapitoliXPWE(ByVal Fl As Short)
        Dim CpXpwe(3) As String
        Dim T1 As String
        '
        Dim S As String = ""
        '
        Dim E As String
        CpXpwe(1) = "</PweDGSuperCategorie>"
        CpXpwe(2) = "</PweDGCategorie>"
        CpXpwe(3) = "</PweDGSubCategorie>"
        '
        Dim I As Integer = InStr(TxtXpwe, "<PweElencoPrezzi>")
        T1 = TxtXpwe.Substring(0, I - 1)
        TxtXpwe = TxtXpwe.Substring(I - 1)
        '
        For J As Short = 1 To 3
            If J = 1 Then S = "@g"
            If J = 2 Then S = "@h"
            If J = 3 Then S = "@j"
            I = InStr(T1, CpXpwe(J))
            If I > 0 Then
                ' Levels are cut from T1 in order, so each level searches only the text after the
                ' previous level's closing tag.
                CpXpwe(J) = T1.Substring(0, I - 1) : T1 = T1.Substring(I - 1)
                Do
                    E = "</DesSintetica>"
                    I = InStr(CpXpwe(J), E)
                    If I = 0 Then Exit Do
                    Dim Ds As String = CpXpwe(J).Substring(0, I - 1) : CpXpwe(J) = CpXpwe(J).Substring(I + 1)
                    ' The value starts after "DesSintetica>" (the closing tag without "</"),
                    ' searched backwards so the last opening tag in Ds is used.
                    I = InStrRev(Ds, Mid(E, 3))
                    S = S & Mid(Ds, I + Len(E) - 2) & "|"
                Loop
            End If
            ' XML entities and multi-character sequences become single characters before the line
            ' is written.
            VerificaCaratteri(S)
            PrintLine(Fl, S)
        Next
        PrintLine(Fl, "@;Fine Dati Generali")
        PrintLine(Fl, "@;Inizio Voci di Listino")
    End Sub
    Private Sub EstraeVociListinoXPWE(ByVal Fl As Short)
        Dim StTar As String
        '
        Dim T2, T3, DsS As String
        Dim I, J As Long
        Dim Tariffe() As String = {}
        '
        I = InStr(TxtXpwe, "<PweVociComputo>")
        T2 = TxtXpwe.Substring(0, I - 1)
        TxtXpwe = TxtXpwe.Substring(I - 1)
        '
        I = InStr(T2, "<EPItem ID")
        T2 = Mid(T2, I)
        '
        Dim T8(1000) As String
        I = 1
        For C0 As Short = 0 To 999
            For C1 As Short = 0 To 50
                I = InStr(I + 1, T2, "<EPItem ID", vbTextCompare)
                If I = 0 Then Exit For
            Next
            If I = 0 Then
                T8(C0) = T2 : ReDim Preserve T8(C0 + 1) : Exit For
            Else
                T8(C0) = T2.Substring(0, I - 1)
            End If
            T2 = T2.Substring(I - 1)
            I = 1
        Next
        I = T8.Length
        '
        For Cr As Short = 0 To T8.Length - 1
            T2 = T8(Cr)
            If T2 = "" Then Exit For
            '
            Do
                I = InStr(T2, "<EPItem ID")
                If I = 0 Then Exit Do
                ' Dropping the "<" moves past this item, so the next InStr finds the next one.
                T2 = Mid(T2, I + 1)
                '
                StTar = Mid(T2, InStr(T2, Chr(34)) + 1)
                J = Val(StTar.Substring(0, InStr(T2, Chr(34)) - 1))
                ' Tariffe grows to the highest ID, so measurements can find a code by IDEP.
                If UBound(Tariffe, 1) < J Then ReDim Preserve Tariffe(J)
                '
                StTar = "Tariffa"
                ScriveInTempPWE(Fl, StTar, T2, "")
                PrintLine(Fl, "@V" & StTar)
                Tariffe(J) = StTar
                '
                StTar = "DesEstesa"
                ScriveInTempPWE(Fl, StTar, T2, "")
                VerificaCaratteri(StTar)
                ' Line breaks in the description become Chr(4) pairs so the text stays on one @D
                ' line.
                StTar = Replace(StTar, vbCrLf, Chr(4) & Chr(4))
                PrintLine(Fl, "@D" & StTar)
                '
                ScriveInTempPWE(Fl, "UnMisura", T2, "U")
                ' The price gets "||||" appended, which the conversion cuts off at the first "|".
                ScriveInTempPWE(Fl, "Prezzo1", T2, "P", "||||")
            Loop
        Next
        PrintLine(Fl, "@;Fine Voci di Listino")
        PrintLine(Fl, "@;Inizio Voci di Misurazione")

        '
        Do
            '
            I = InStr(TxtXpwe, "</VCItem>")
            If I = 0 Then Exit Do
            T2 = TxtXpwe.Substring(0, I - 1)
            TxtXpwe = TxtXpwe.Substring(I + 10)
            '
            DsS = "IDEP"
            ScriveInTempPWE(Fl, DsS, T2, "")
            PrintLine(Fl, "@V" & Tariffe(Val(DsS)))
            DsS = "Quantita"
            ScriveInTempPWE(Fl, DsS, T2, "")
            Dim Rif As String = "IDSpCat"
            ScriveInTempPWE(Fl, Rif, T2, "")
            ScriveInTempPWE(Fl, "IDCat", T2, "B")
            ScriveInTempPWE(Fl, "IDSbCat", T2, "E")
            PrintLine(Fl, "@W" & Rif)
            PrintLine(Fl, "@Q" & DsS)
            '
            Do
                Dim I1 As Integer = InStr(T2, "</Descrizione>")
                Dim I2 As Integer = InStr(T2, "<Descrizione/>")
                If I1 = 0 And I2 = 0 Then Exit Do
                T3 = ""
                '
                DsS = "Descrizione"
                ScriveInTempPWE(Fl, DsS, T2, "")
                VerificaCaratteri(DsS)
                T3 = T3 & DsS & "|"
                '
                DsS = "PartiUguali"
                ScriveInTempPWE(Fl, DsS, T2, "")
                T3 = T3 & DsS & "|"
                '
                DsS = "Lunghezza"
                ScriveInTempPWE(Fl, DsS, T2, "")
                T3 = T3 & DsS & "|"
                '
                DsS = "Larghezza"
                ScriveInTempPWE(Fl, DsS, T2, "")
                T3 = T3 & DsS & "|"
                '
                DsS = "HPeso"
                ScriveInTempPWE(Fl, DsS, T2, "")
                T3 = T3 & DsS & "|"
                '
                Rif = "Quantita"
                ScriveInTempPWE(Fl, Rif, T2, "")
                '
                DsS = "Flags"
                ScriveInTempPWE(Fl, DsS, T2, "")
                PrintLine(Fl, "@M" & T3 & DsS & "0000|" & Rif)
            Loop
        Loop
        '
        PrintLine(Fl, "@;Fine Voci di Misurazione")
        PrintLine(Fl, "@;Fine del file PWE")
        FileClose(Fl)

    End Sub

    Private Sub UnisceTesto(ByVal A As String, ByRef I As Integer, ByRef J As Integer, ByVal X As Short)
        With FGrid1
            For J = I + 1 To .RowCount - 1
                Dim St As String = .Item(X, J).Value
                If St Is Nothing Then St = ""
                St = St.Trim
                If St = "" Or St.StartsWith("@") Then I = J - 1 : Exit For
                Dim C As String = " "
                If St.StartsWith("@D") Then C = Chr(4) & Chr(4)
                A = A & C & St
                .Item(X, J).Value = ""
            Next
        End With
    End Sub
    Private Sub btnMove1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '
    End Sub
    ''' <summary>
    ''' Replaces &amp;quot; and &amp;apos; with their characters and collapses each listed two- or
    ''' three-character sequence into the single character given beside it, e.g. Chr(195) followed
    ''' by "¨" becomes "è".
    ''' </summary>
    Private Sub VerificaCaratteri(ByRef A As String)
        A = Replace(A, "&quot;", Chr(34))
        A = Replace(A, "&apos;", "'")
        A = Replace(A, Chr(194) & Chr(188), Chr(188))
        A = Replace(A, Chr(194) & Chr(189), Chr(189))
        A = Replace(A, Chr(194) & Chr(190), Chr(190))
        A = Replace(A, Chr(194) & Chr(176), "°")
        A = Replace(A, Chr(194) & Chr(178), Chr(178))
        A = Replace(A, Chr(194) & Chr(179), Chr(179))
        A = Replace(A, Chr(195) & Chr(151), "x")
        A = Replace(A, Chr(195) & Chr(152), Chr(216))
        A = Replace(A, Chr(195) & Chr(184), Chr(216))
        A = Replace(A, Chr(195) & Chr(160), "à")
        A = Replace(A, Chr(195) & "¨", "è")
        A = Replace(A, Chr(195) & "©", "é")
        A = Replace(A, Chr(195) & Chr(172), "ì")
        A = Replace(A, Chr(195) & Chr(178), "ò")
        A = Replace(A, Chr(195) & Chr(185), "ù")
        A = Replace(A, Chr(226) & Chr(128) & Chr(153), "'")
        '
    End Sub
    '
    Private Sub PrezziInterni()
        ' Splits the articles that become internal prices into two lists for frmImportaInterni:
        ' its FGrid1 gets those whose code already exists in the PrezziInterni file, its FGrid2
        ' the new ones, each code once. Column 0 of this form's FGrid1 holds the imported entries,
        ' and column 1 receives the existing ones. Both use "code unit¨price", a line break, then
        ' the description.
        Dim C0 As Short
        Dim Rp As Integer
        Dim I, J As Integer
        Dim X As String
        Dim Rs As String
        Dim Pzz As String
        Dim Art As String
        Dim Prz() As String = {}
        '
        frmImportaInterni.FGrid1.RowCount = 0
        frmImportaInterni.FGrid2.RowCount = 0
        '
        Dim StArt As String
        Dim DirInterni As String = frmGestioneApertura.lbIndirizzo.Text & "\"
        C0 = -1
        '
        If IO.File.Exists(DirInterni & "0_Ine") And Not IO.File.Exists(DirInterni & "PrezziInterni") Then
            IO.File.Move(DirInterni & "0_Ine", DirInterni & "\PrezziInterni")
        End If
        DirInterni = DirInterni & "PrezziInterni"
        '
        If IO.File.Exists(DirInterni) Then
            X = DirInterni
            StArt = ""
            Prz = LeggeScriveFile(X, StArt, "R", True, Nothing)
            If Prz.Length = 0 Then GoTo DopoInterni
            ' A file whose first line starts with "{" is converted first.
            If Prz(0).StartsWith("{") Then ConvertiPrezzario(DirInterni, Prz)
        End If

        For I = 0 To Prz.Length - 1 Step 4
            StArt = Prz(I).Split(vbTab)(0) & " " & Prz(I + 2).Split("/")(1).Trim.Split()(0) & "¨" & CompattaMoneta(Prz(I + 2).Split(vbTab)(0))
            C0 += 1
            If C0 = FGrid1.RowCount Then FGrid1.Rows.Add("")
            FGrid1.Item(1, C0).Value = StArt & vbCrLf & Prz(I).Split(vbTab)(1)
        Next
DopoInterni:
        '
        Rp = FGrid1.RowCount - 1
        ' Imported entries whose code matches an existing one, ignoring case, go to the dialog's
        ' first grid and are cleared here.
        For I = 0 To Rp
            Art = FGrid1.Item(0, I).Value
            Pzz = Art
            EstraeArticolo(Pzz)
            If Pzz = "" Or Pzz = "/" Then Continue For
            '
            For J = 0 To FGrid1.RowCount - 1
                Rs = FGrid1.Item(1, J).Value
                If Rs Is Nothing Then Rs = ""
                Rs = Rs.Trim
                EstraeArticolo(Rs)
                ' A blank entry ends the existing list, and J set to RowCount means not found; "/"
                ' marks a cell without an article.
                If Rs = "" Then J = FGrid1.RowCount : Exit For
                If Rs = "/" Then Continue For
                If Pzz.ToLower = Rs.ToLower Then Exit For
            Next
            '
            If J < FGrid1.RowCount Then
                Art = FGrid1.Item(0, I).Value
                If Art Is Nothing Then Art = ""
                Art = Art.Trim
                X = Mid(Art, Pzz.Length + 1).Trim
                X = X.Substring(0, InStr(X, vbCrLf) - 1)
                Rs = X.Split("¨")(0)
                X = X.Split("¨")(1)
                X = Rs & "¨" & X
                Rs = Mid(Art, InStr(Art, vbCrLf)).Trim
                frmImportaInterni.FGrid1.Rows.Add(Pzz, X, Rs)
                FGrid1.Item(0, I).Value = ""
            End If
        Next
        '
        J = 0 : I = 0
        ' Existing entries move from column 1 into new rows at the top. Inserting at 0 shifts the
        ' current row down, so I += 1 lands on the same row, whose column 1 was just emptied; each
        ' original row is visited once.
        Do
            If I = FGrid1.RowCount Then Exit Do
            Art = FGrid1.Item(1, I).Value
            FGrid1.Item(1, I).Value = ""
            If Art Is Nothing Then Art = ""
            If Art <> "" Then
                FGrid1.Rows.Insert(0, Art)
                J += 1
            End If
            I += 1
        Loop
        FGrid1.ColumnCount = 1
        FGrid3.ColumnCount = 1
        FGrid3.RowCount = 0
        '
        For I = J + 1 To FGrid1.RowCount - 1
            If I = FGrid1.RowCount Then Exit For
            Art = FGrid1.Item(0, I).Value
            If Art Is Nothing Then Art = ""
            Art = Art.Trim
            If Art <> "" Then
                FGrid3.Rows.Add(Art)
            End If
        Next
        FGrid1.RowCount = 0
        '
        For I = 0 To FGrid3.RowCount - 1
            Art = FGrid3.Item(0, I).Value
            If Art Is Nothing Then Art = ""
            ' Entries without a space, such as row numbers left from the conversion, are skipped.
            If Not Art.Contains(" ") Then Continue For
            Pzz = Art.Split("¨")(0)
            Pzz = Pzz.Substring(0, Pzz.LastIndexOf(" "))
            '
            X = Mid(Art, Pzz.Length + 1).Trim
            X = X.Substring(0, InStr(X, vbCrLf) - 1)
            Rs = Mid(Art, InStr(Art, vbCrLf)).Trim
            ' A code already in the dialog's second grid is not added again.
            For J = 0 To frmImportaInterni.FGrid2.RowCount - 1
                Art = frmImportaInterni.FGrid2.Item(0, J).Value
                If Art Is Nothing Then Art = ""
                If Pzz.Trim = Art.Trim Then Exit For
            Next
            If J = frmImportaInterni.FGrid2.RowCount Then
                frmImportaInterni.FGrid2.Rows.Add(Pzz, X, Rs)
            End If
        Next
        '
        If C0 <> I - 1 Or frmImportaInterni.FGrid1.RowCount > 0 Then frmImportaInterni.ShowDialog()

        '
    End Sub
    '
    Private Sub VociDiMisurazione(ByVal A As String, ByVal R As Integer)
        ' Turns one raw measurement line from FGrid1 column 3 into computo lines. An @V line
        ' selects the category file for the following rows, looks up its list record, fills a
        ' GrRiepiloghi row choosing tariff or internal price, and writes the item header. An @M
        ' line becomes a measurement row with parts, length, width and height-weight in
        ' tab-separated columns, or a note asking to re-enter values too long to fit.
        Dim RigoScrivi As Boolean = False
        Dim EspVari() As String = {}
        Dim RV As Integer
        '
        Dim P As String = Mid(A, 3)
        '
        Dim B, C, D, X As String
        Select Case A.Substring(0, 2)
            Case "@V"
                Dim Cap(3) As String
                '
                ReDim EspVari(3)
                ' The @B, @E and @W lines are taken from the three rows after @V in any order:
                ' EspVari(1) gets the category, (2) the sub-category and (3) the super-category.
                If R < FGrid1.RowCount - 1 Then Cap(1) = FGrid1.Item(3, R + 1).Value
                If R < FGrid1.RowCount - 2 Then Cap(2) = FGrid1.Item(3, R + 2).Value
                If R < FGrid1.RowCount - 3 Then Cap(3) = FGrid1.Item(3, R + 3).Value
                Dim SxV As String
                For I As Short = 1 To 3
                    For J As Short = 1 To 3
                        SxV = "@B"
                        If J = 2 Then SxV = "@E"
                        If J = 3 Then SxV = "@W"
                        If Cap(I) IsNot Nothing AndAlso Cap(I).StartsWith(SxV) Then
                            EspVari(J) = Mid(Cap(I), 3)
                            Exit For
                        End If
                    Next
                Next
                Dim StrSub As String
                Dim StrSot, Str As String
                Dim V As String
                Dim Ib1 As String
                Dim CodAgg As Short
                V = EspVari(3) : StrSub = EspVari(1) : CodAgg = Val(EspVari(2))
                ' Missing numbers shift toward the sub-category, as GeneralitàXPWE packs names
                ' toward level 3. E.g. super-category 2 with no category or sub-category first
                ' becomes category 2, then sub-category 2, giving file 000000002.
                If Val(StrSub) = 0 Then
                    StrSub = V : V = ""
                End If
                '
                If CodAgg = 0 Then CodAgg = Val(StrSub) : StrSub = ""
                ' 
                If UBound(CapPwe, 2) = 0 Then
                    V = "" : StrSub = ""
                Else
                    If CapPwe(1, 1) = "" Then V = ""
                    If CapPwe(2, 1) = "" Then StrSub = ""
                End If
                '
                Str = Val(V).ToString("000") & Val(StrSub).ToString("000") & CodAgg.ToString("000")
                A = DirProv & "\" & Str
                ' Closing and reopening Fl sends this item's lines to its category file, appending
                ' when an earlier item already used it.
                FileClose(Fl)
                If IO.File.Exists(A) Then
                    FileOpen(Fl, A, OpenMode.Append)
                Else
                    FileOpen(Fl, A, OpenMode.Output)
                End If

                '
                For RV = 0 To FGrid1.RowCount - 1
                    A = FGrid1.Item(1, RV).Value
                    If A IsNot Nothing AndAlso A.StartsWith(P & Chr(1)) Then Exit For
                Next
                If RV > FGrid1.RowCount - 1 Then Exit Sub
                EspVari = A.Split(Chr(1))
                Indice = "Prezzi Interni" : Ib1 = "" : Str = "" : StrSot = ""
                ' ControllaTariffa returns through Str the unit found in a ticked tariff, and may
                ' replace the code; an empty Str leaves the item as an internal price.
                If EspVari(0) <> "" Then ControllaTariffa(EspVari(0), Str)
                ' For a "%" unit, the item is turned into an internal price and its description
                ' replaced by a note.
                If Str = "%" Then
                    EspVari(2) = "Articolo appartenente alla Tariffa """ & Indice & """. Viene, però, " _
                    & "aggiunto ai Prezzi Interni perchè in ""%"" rispetto ad altro articolo non identificato nel file ""PWE"". " _
                    & "Per sostiturlo, sì da avere in fase di stampa i necessari riferimenti, utilizzare il la procedura ""Sostituisce Articolo"" del Comando ""Strumenti"". " _
                    & "Altrimenti modificare queste note con il testo:" & vbCrLf _
                    & EspVari(3) & vbCrLf & "Come letto dal file PWE."
                    Str = ""
                    Indice = "Prezzi Interni"
                End If

                ' Internal prices take description, price and unit from the list record. The unit
                ' is normalised: "%" becomes "?", an empty unit "??", a lump-sum unit "N", and any
                ' other unit is registered via AggiornaUM.
                If Str = "" Then
                    StrSot = EspVari(2)
                    Ib1 = EspVari(4)
                    Str = EspVari(3).Replace("%", "?")
                    If Str = "" Then
                        Str = "??"
                    Else
                        AggiustaUM(Str)
                    End If
                    '
                    Ib1 = Val(Ib1).ToString("0.00", nfi)
                    If Str.ToLower = "acorpo" Then
                        Str = "N"
                    Else
                        AggiornaUM(Str)
                    End If
                End If
                GrRiepiloghi.Rows.Add("")
                Dim Nr As Short = GrRiepiloghi.RowCount - 1
                GrRiepiloghi.Item(2, Nr).Value = EspVari(0)
                ' Column 23 holds a key starting with the tariff name, or with five "z" and Chr(2)
                ' for internal prices, followed by the code and Chr(2).
                If Indice = "Prezzi Interni" Then
                    A = New String("z", 5) & Chr(2)
                Else
                    A = Indice
                End If

                '
                GrRiepiloghi.Item(23, Nr).Value = A & EspVari(0) & Chr(2)
                GrRiepiloghi.Item(16, Nr).Value = Indice
                A = Nr.ToString

                ' Header row: the GrRiepiloghi row number padded to ChrPos(4) - 1 characters, then
                ' "œ". AssemblaComputo recognises such rows and replaces their first five
                ' characters with a running item number.
                A = A & Space(ChrPos(4) - 1 - Len(A)) & "œ" & vbTab & Chr(15)
                ' For internal prices, FGrid1 column 0 at that row receives "code unit¨price", a
                ' line break and the description, read later by PrezziInterni.
                If Indice = "Prezzi Interni" Then FGrid1.Item(0, Nr).Value = EspVari(0) & " " & Str & "¨" & Ib1 & vbCrLf & StrSot
                RigoScrivi = True
                Exit Select
            Case "@M"
                Dim TDM As Short = VLinea(1) - VLinea(0)
                ' The seven fields are description, parts, length, width, height-weight, flags
                ' followed by "0000", and quantity.
                EspVari = P.Split("|")
                Dim SgSvi As String = ""
                FormulePWE(EspVari, SgSvi)
                Dim Cmp(0) As String : Cmp(0) = EspVari(0)
                ' A flag starting with "1" or a negative quantity marks the row as a deduction.
                If EspVari(5).StartsWith("1") Then SgSvi = "-"
                If EspVari(6).StartsWith("-") Then SgSvi = "-"
                RV = InStr(Cmp(0), "œ")
                B = Cmp(0)
                ' A "œ" at position 1 is padded with seven spaces so it sits at position 8, like
                ' one already there. Other descriptions are split into lines as TextBox1 lays them
                ' out; all but the last are written as separate rows, and the last is kept in B.
                If RV = 1 Or RV = 8 Then
                    If RV = 1 Then B = Space(7) + B
                Else
                    TextBox1.Text = Cmp(0)
                    RV = TextBox1.Text.Length
                    TextBox1.SelectionStart = RV
                    Dim ItemRg As Short = TextBox1.GetLineFromCharIndex(RV)
                    ReDim Cmp(ItemRg)
                    ' Walking backwards, each line is the text from its first character to the
                    ' caret; the caret then moves to the end of the previous line.
                    For Rg As Short = ItemRg To 0 Step -1
                        Dim Inizio As Short = TextBox1.GetFirstCharIndexOfCurrentLine
                        Cmp(Rg) = TextBox1.Text.Substring(Inizio, TextBox1.SelectionStart - Inizio)
                        If Rg = ItemRg Then B = Cmp(Rg)
                        If Inizio > 0 Then TextBox1.SelectionStart = Inizio - 1
                    Next
                    For RV = 0 To Cmp.Length - 2
                        RigoComputo(RTrim(Cmp(RV)))
                    Next
                End If
                ' A reference row to another item, containing "[" and "$nVV$", has its quantity
                ' taken from the last field and turned into a length by QuantitàDiRiferimento.
                If B.StartsWith("Vedi voce n") Then
                    RV = InStr(B, "[")
                    If RV > 0 And InStr(B, "$nVV$") > 0 Then
                        RV = InStrRev(P, "|")
                        If RV > 0 Then
                            P = Mid(P, RV + 1)
                            QuantitàDiRiferimento(P, EspVari)
                            B = "Vedi Voce n.?"
                        End If
                    End If

                End If
                C = EspVari(1) : D = EspVari(2)
                A = EspVari(3) : X = EspVari(4)
                ' When "œ" sits at ChrPos(0): a parts value equal to the quantity with no
                ' dimensions is dropped, parts alone end the row with "=", and a row with no
                ' values gets the quantity in the last column.
                If InStr(B, "œ") = ChrPos(0) Then
                    If C = EspVari(6) And D & A & X = "" Then C = ""
                    If C <> "" Then B = B & vbTab & Chr(15) & vbTab & C
                    If C <> "" And D & A & X = "" Then A = B & vbTab & vbTab & vbTab & vbTab & "=" : GoTo RigoSuccessivo
                    If C & D & A & X = "" Then A = B & vbTab & Chr(15) & vbTab & vbTab & vbTab & vbTab & vbTab & "=" : A = A & vbTab & EspVari(6) : GoTo RigoSuccessivo
                End If
                ' A length with no other factor moves to the first factor column.
                If C & A & X = "" Then C = D : D = "" Else If InStr(B, "œ") = ChrPos(2) Then B = B & vbTab & Chr(15)
                '
                If C <> "" Then C = SgSvi & C
                If D <> "" And C & A & X = "" Then D = SgSvi & D
                If C = "" And D & A & X <> "" Then C = SgSvi
                If C = "1" And D & A & X <> "" Then C = ""
                If C = "-1" And D & A & X <> "" Then C = "-"
                '
                AdattaDecimali(D, 4, 8, -1)
                '
                D = Trim(D)
                ' A value containing "/" keeps its text minus the last two characters, e.g.
                ' "3+4/2" from FormulePWE becomes "3+4".
                If InStr(A, "/") = 0 Then AdattaDecimali(A, 4, 8, -1) : A = Trim(A) Else A = A.Substring(0, A.Length - 2)
                If InStr(X, "/") = 0 Then AdattaDecimali(X, 4, 8, -1) : X = Trim(X) Else X = X.Substring(0, X.Length - 2)
                ' Values prefixed with "#" are not written as factors. The row is followed by a
                ' note and a "=>" line listing length|width|height with "---" in the first gap,
                ' e.g. "1.5", "" and "2" give "=>1.5|---|2".
                If D.StartsWith("#") Or A.StartsWith("#") Or X.StartsWith("#") Then
                    If D.StartsWith("#") Then D = Mid(D, 2)
                    If A.StartsWith("#") Then A = Mid(A, 2)
                    If X.StartsWith("#") Then X = Mid(X, 2)

                    RigoComputo(B & vbTab & Chr(15))
                    RigoComputo("Dati da ridigitare secondo CompWord:" & vbTab & Chr(15))
                    If C <> "" Then C = "=>Parti simili = " & C : RigoComputo(C & vbTab & Chr(15))
                    C = D & "|" & A & "|" & X
                    RV = InStr(C, "||")
                    If C.StartsWith("|") Then
                        C = C & "---"
                        RV = InStr(C, "||")
                    End If
                    If RV > 0 Then
                        C = C.Substring(0, RV) & "---" & Mid(C, RV + 1)
                    End If
                    '
                    A = "=>" & C & vbTab & Chr(15)
                Else
                    ' When CalcolaEspressione sets Stp to 1, D becomes "/", so the next test takes
                    ' the factor-row branch, where "/" is blanked again.
                    If C <> "" And D & A & X = "" Then
                        Dim Stp As Short = -2
                        VerificaEspressione(C)
                        Dim Espr As String = C
                        Dim Ris As Double = 1
                        CalcolaEspressione(Espr, Ris, Stp)
                        If Stp = 1 Then D = "/"
                    End If
                    If C <> "" And D & A & X <> "" Then
                        If D = "/" Then D = ""
                        A = B & vbTab & Chr(15) & vbTab & C & vbTab & D & vbTab & A & vbTab & X & vbTab & "="
                    ElseIf C <> "" And D & A & X = "" Then
                        If InStr(B, "œ") = 7 Then
                            A = B & vbTab & Chr(15) & vbTab & C
                            C = EspVari(7)
                        Else
                            ' A lone parts value is formatted with Decim(0) decimals and written
                            ' in the quantity column.
                            ControllaNumero(Decim(0), C, sDecim)
                        End If
                        A = B & vbTab & Chr(15) & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & C
                    ElseIf D & A & X = "" Then
                        A = B & vbTab & Chr(15)
                    Else
                        A = B & vbTab & Chr(15) & vbTab & C & vbTab & D & vbTab & A & vbTab & X & vbTab & "="
                    End If
                End If
RigoSuccessivo:
        End Select

        '
        RigoComputo(A)
        If RigoScrivi Then RigoComputo(vbTab & Chr(15))
    End Sub
    '
    Private Sub AggiustaUM(ByRef A As String)
        ' Normalises a unit: spaces removed, cut to six characters, every "x" or "×" turned into
        ' "/", first letter upper and the rest lower, then common spellings mapped. E.g. "m3"
        ' becomes "Mc", "cad" becomes "N" and "mq x cm" becomes "Mq/cm". The first character is
        ' read, so A must not be empty; the caller handles empty units first.
        A = A.Replace(" ", "")
        If A.Length >= 6 Then A = A.Substring(0, 6)
        A = Replace(A, "x", "/", 1, , vbTextCompare)
        A = Replace(A, "×", "/", 1, , vbTextCompare)
        A = Replace(A, "100kg", "q.li", 1, , vbTextCompare)
        A = Replace(A, "kg100", "q.li", 1, , vbTextCompare)
        A = UCase(A.Substring(0, 1)) & LCase(Mid(A, 2))
        A = Replace(A, "²", "q") : A = Replace(A, "³", "c")
        A = Replace(A, "mese", "mes", 1, , vbTextCompare) : A = Replace(A, "30gg", "mes", 1, , vbTextCompare)
        A = Replace(A, "cadaun", "N", 1, , vbTextCompare) : A = Replace(A, "cad", "N", 1, , vbTextCompare)
        A = Replace(A, "gnt", "N", 1, , vbTextCompare) : A = Replace(A, "perogn", "N", 1, , vbTextCompare)
        A = Replace(A, "M/", "Ml/", 1, , vbTextCompare)
        A = Replace(A, "?corpo", "Corpo", 1, , vbTextCompare)
        A = Replace(A, "?%-", "%", 1, , vbTextCompare)
        A = Replace(A, "cml", "Cm", 1, , vbTextCompare)
        A = Replace(A, "Cml/dia", "Cm/dia", 1, , vbTextCompare)
        A = Replace(A, "Cml/ml", "Cm/ml", 1, , vbTextCompare)
        A = Replace(A, "KMl/mc", "Km/mc", 1, , vbTextCompare)
        If A.ToLower.EndsWith("/m") Then A = A.Substring(0, A.Length - 2) & "/ml"
        If A.StartsWith(".") Then A = A.Substring(0, A.Length - 1)
        If A.StartsWith(",") Then A = A.Substring(0, A.Length - 1)
        If A = "Coppia" Then A = "Coppie"
        If A = "Giunto" Then A = "Giunti"
        If A = "Ora" Then A = "Ore"
        If A = "H" Then A = "Ore"
        If A = "M" Then A = "Ml"
        If A = "M/cm" Then A = "Ml/cm"
        If A = "M3" Then A = "Mc"
        If A = "M2" Then A = "Mq"

    End Sub
    ''' <summary>
    ''' Looks for the code CdI in each ticked tariff of FGrid0, in row order, stopping at the first
    ''' that knows it. A tariff is skipped when a group of its schema has no letters while the
    ''' matching group of the code has some. On success, CdI becomes the tariff's article code, Um
    ''' its unit and Indice the tariff name; otherwise Um stays empty and Indice is "Prezzi
    ''' Interni".
    ''' </summary>
    Public Sub ControllaTariffa(ByRef CdI As String, ByRef Um As String)
        '
        If CdI.ToLower.EndsWith("cam") Then CdI = CdI.Substring(0, CdI.Length - 3)
        '
        For M As Short = 0 To FGrid0.Rows.Count - 1
            If Not FGrid0.Item(0, M).Value Then Continue For
            Dim Trf As String = FGrid0.Item(1, M).Value
            Dim Tar As String = FGrid0.Item(2, M).Value
            Dim DesA() As String = {}
            Dim DesVoce() As String = {}
            Dim RPr As String = ""
            GruppiSchemaCodici(Tar, DesA, DesVoce, RPr)
            '
            Tar = CdI
            SeparaGruppi(Tar, DesA)
            Dim Salta As Boolean = False
            For I As Short = 1 To DesA.Length - 1
                If Tar.Split().Length < I Then Exit For
                Dim C1 As String = DesA(I)
                Dim C2 As String = Tar.Split()(I - 1)
                ' Letters are detected by comparing lower and upper case: a string equal in both
                ' has none.
                If C1.ToLower = C1.ToUpper And C2.ToLower <> C2.ToUpper Then
                    Salta = True
                    Exit For
                End If
            Next
            If Salta Then Continue For
            '
            FGrid2.ColumnCount = Tar.Split().Length + 1
            FGrid2.RowCount = 1
            EsplodeCodice(0, FGrid2, DesA, Tar)
            ' Chr(1) from EsplodeCodice means the code does not fit this schema.
            If Tar = Chr(1) Then Continue For
            '
            ComponeCodice(0, FGrid2, DesA, DesVoce, Tar)
            '
            Indice = Trf
            Articolo = Tar
            Um = ""
            ArticoloDiTariffa(Um, "", "", "", "")
            If Um <> "" Then
                CdI = Articolo
                Exit For
            End If
        Next
        If Um = "" Then Indice = "Prezzi Interni"
    End Sub
    ''' <summary>
    ''' Writes one computo line to Fl and counts it in Nrig. A line that is only Chr(15) after
    ''' trimming spaces and tabs, such as vbTab &amp; Chr(15), is neither written nor counted.
    ''' </summary>
    Private Sub RigoComputo(ByVal A As String)
        '
        If A.Trim = Chr(15) Then Exit Sub
        PrintLine(Fl, A)
        Nrig += 1
    End Sub
    ''' <summary>
    ''' Builds the output computo from the category files in DirProv. Each file gets a title line
    ''' with its three level names joined by Chr(160) and "/", then its lines, with every item
    ''' header renumbered in running order. GrRiepiloghi gets that number in column 0, the
    ''' category's position in column 4 and the line count so far in column 5. The "_Art" file is
    ''' then written and DirProv deleted. Nothing happens when GrRiepiloghi has only its first row.
    ''' </summary>
    Private Sub AssemblaComputo()
        If Module1.GrRiepiloghi.RowCount = 1 Then Exit Sub

        '
        Comp = "importa"
        Fl = FreeFile()
        FileOpen(Fl, DaPwe, OpenMode.Output)
        Dim S As String
        '
        Dim L As New List(Of String)
        For Each F As String In My.Computer.FileSystem.GetFiles(DirProv)
            L.Add(IO.Path.GetFileNameWithoutExtension(F))
        Next
        Dim D() As String = {}
        ReDim D(L.Count)
        Dim C1, C2, C3 As Short
        For I As Short = 0 To UBound(L.ToArray)
            ' The first three digits of the file name give the level-1 index, the next three level
            ' 2 and the last three level 3; a zero for level 1 or 2 is read as 1.
            C1 = Val(L.Item(I).Substring(0, 3))
            C2 = Val(L.Item(I).Substring(3, 3))
            C3 = Val(L.Item(I).Substring(L.Item(I).Length - 3))
            If C1 = 0 Then C1 = 1
            If C2 = 0 Then C2 = 1
            D(I + 1) = CapPwe(1, C1) & Chr(160) & "/" & CapPwe(2, C2) & Chr(160) & "/" & CapPwe(3, C3)
        Next

        C1 = FreeFile()
        C3 = 0
        For I As Short = 0 To UBound(L.ToArray)
            Dim Percorso As String = DirProv & "\" & L.Item(I)
            ' Nrig restarts after the title, so column 5 counts lines within the category.
            RigoComputo(D(I + 1) & "þ" & vbTab & Chr(15)) : Nrig = 0
            RigoComputo(vbTab & Chr(15))
            FileOpen(C1, Percorso, OpenMode.Input)
            Do While Not EOF(C1)
                S = LineInput(C1)
                ' In an item header, the first five characters hold the GrRiepiloghi row, which is
                ' replaced by the running number C3 padded to five.
                If RigoSpeciale(NoEditR.C, S) Then
                    Dim C0 As Short = Val(S.Substring(0, 5))
                    C3 += 1
                    Dim Rp As String = C3.ToString
                    RigoComputo(Rp & Space(5 - Len(Rp)) & S.Substring(5))
                    GrRiepiloghi.Item(0, C0).Value = Space(4 - Len(Rp)) & Rp
                    GrRiepiloghi.Item(4, C0).Value = (I + 1).ToString
                    GrRiepiloghi.Item(5, C0).Value = Nrig.ToString
                    ' S becomes a line RigoComputo drops, so the header is written only in its
                    ' renumbered form.
                    S = vbTab & Chr(15)
                End If
                RigoComputo(S)
            Loop
            FileClose(C1)
        Next
        ' Chr(17) closes the computo text.
        RigoComputo(Chr(17))
        '
        FileClose(Fl)
        FileOpen(Fl, DaPwe & "_Art", OpenMode.Output)
        For R As Short = 1 To Module1.GrRiepiloghi.RowCount - 1
            ' Each line holds the row number, tab, tariff name "¶" code "¶", tab, category
            ' position, tab, line count.
            S = (R.ToString & vbTab) + GrRiepiloghi.Item(16, R).Value + "¶" + GrRiepiloghi.Item(2, R).Value + "¶"
            S += vbTab + GrRiepiloghi.Item(4, R).Value + vbTab + GrRiepiloghi.Item(5, R).Value
            PrintLine(Fl, S)
        Next
        FileClose(Fl)
        IO.Directory.Delete(DirProv, True)
    End Sub
    '
    Private Sub ListaCapitoliPWE(ByVal Tit() As String)
        ' Builds a three-column chapter table in FGrid1 from titles Tit(1 on), whose levels are
        ' separated by Chr(160) and "/"; empty levels are shown as Chr(1)Chr(2). A level-0 name
        ' equal to the one above is blanked, as is a level-1 name repeated under a blank level 0.
        ' Rows are then inserted for each group, groups are numbered with two-digit counters, and
        ' the method writes Chr(17) and closes Fl.
        Dim I, J As Short
        FGrid1.ColumnCount = 1
        FGrid1.ColumnCount = 3
        '
        FGrid1.RowCount = 1
        FGrid1.Rows.Add("")
        For I = 1 To UBound(Tit)
            Dim St As String = Tit(I).Replace(Chr(160) & "/", vbTab)
            FGrid1.Rows.Add(St.Split(vbTab))
            If FGrid1.Item(1, I + 1).Value = "" Then FGrid1.Item(1, I + 1).Value = Chr(1) & Chr(2)
            If FGrid1.Item(2, I + 1).Value = "" Then FGrid1.Item(2, I + 1).Value = Chr(1) & Chr(2)
        Next
        Dim Txt As String
        ' Blanking bottom-up keeps the first of each run of equal names.
        For I = FGrid1.RowCount - 1 To 3 Step -1
            If FGrid1.Item(0, I).Value = FGrid1.Item(0, I - 1).Value Then FGrid1.Item(0, I).Value = ""
        Next
        '
        For I = FGrid1.RowCount - 1 To 3 Step -1
            Dim S0 As String = FGrid1.Item(0, I).Value
            Dim S1 As String = FGrid1.Item(1, I).Value
            Dim S2 As String = FGrid1.Item(1, I - 1).Value
            If S0 = "" And S1 = S2 Then FGrid1.Item(1, I).Value = ""
        Next
        '
        Dim K As Short
        '
        I = 1
        Do
            I += 1
            If I = FGrid1.RowCount Then Exit Do
            Txt = FGrid1.Item(0, I).Value
            If I = 2 Or Txt <> "" Then
                FGrid1.Rows.Insert(I, "")
                I += 1
                K = I
                FGrid1.Item(0, I - 1).Value = Txt
                FGrid1.Item(0, I - 1).Value = ""
            End If
            Txt = FGrid1.Item(1, I).Value
            If I = K Or Txt <> "" Then
                FGrid1.Rows.Insert(I, "")
                I += 1
                FGrid1.Item(1, I - 1).Value = Txt
                FGrid1.Item(1, I).Value = ""
            End If
        Loop
        '
        K = 0
        For I = 2 To FGrid1.RowCount - 1
            Txt = FGrid1.Item(0, I).Value
            If Txt <> "" Then
                K += 1 : J = 0
                FGrid1.Item(0, I).Value = Format(K, "00") & FGrid1.Item(0, I).Value
                I += 1
                Txt = FGrid1.Item(1, I).Value
                J += 1
                FGrid1.Item(1, I).Value = Format(J, "00") & FGrid1.Item(1, I).Value
            Else
                Txt = FGrid1.Item(1, I).Value
                If Txt <> "" Then
                    J += 1
                    FGrid1.Item(1, I).Value = Format(J, "00") & FGrid1.Item(1, I).Value
                End If
            End If
        Next
        RigoComputo(Chr(17))
        FileClose(Fl)
    End Sub
    '
    Private Sub FormulePWE(ByRef Cmp() As String, ByRef Segno As String)
        ' Cleans the parts, length, width and height-weight fields Cmp(1) to Cmp(4) of a
        ' measurement row. Leading "-" signs are removed and reported through Segno, spaces
        ' dropped, "," made ".", "*" made "x" and ":" made "/". An expression is replaced by its
        ' value, with 3 decimals for parts and 4 for the others, and its text is appended to the
        ' description in Cmp(0), e.g. "(lung.=...)".
        Dim CH As String = ""
        Dim Rs As Double
        Dim I As Short
        Dim J As Short
        Dim Pre() As String = {"", "par.ug.", "lung.", "larg.", "H/peso"}
        '
        For I = 1 To 4
            Do
                If Cmp(I).StartsWith("-") Then Cmp(I) = Mid(Cmp(I), 2) : Segno = "-" : Continue Do
                Exit Do
            Loop
            Do
                If Cmp(I).StartsWith("+") Then Cmp(I) = Mid(Cmp(I), 2) : Continue Do
                Exit Do
            Loop
            Cmp(I) = Cmp(I).Replace(" ", "") : Cmp(I) = Cmp(I).Replace(",", ".")
            Cmp(I) = Cmp(I).Replace("*", "x") : Cmp(I) = Cmp(I).Replace(":", "/")
            CH = Cmp(I)
            J = -1
            Dim DNum As Short = 0
            ' Width or height given as a half sum, e.g. "(2.5+3)/2", is kept as "2.5+3/2" when it
            ' has exactly one non-digit, a "+", and at most 12 characters. A plain number such as
            ' "4/2" becomes "4+/2".
            If (I = 3 Or I = 4) Then
                If CH.EndsWith("/2") Then
                    Dim T As String = CH.Substring(0, CH.Length - 2)
                    T = T.Replace("(", " ") : T = Trim(T) : T = T.Replace(")", " ") : T = Trim(T)
                    For C2 As Short = 1 To T.Length
                        Dim C3 As String = Mid(T, C2, 1)
                        If Val(C3) = 0 And C3 <> "0" And C3 <> "." Then DNum += 1
                    Next

                    If DNum = 0 And T.Length <= 12 Then T = T & "+" : DNum = 1
                    If DNum = 1 And InStr(T, "+") > 0 And Len(T) <= 12 Then
                        Cmp(I) = T & "/2"
                    Else
                        DNum = 0
                    End If
                End If
            End If
            If DNum <> 1 Then
                ' Parts are evaluated only when longer than CarR - 2 characters; the other fields
                ' always go through CalcolaEspressione, and a non-zero J leads to the replacement.
                If I = 1 And Len(CH) > CarR - 2 Or I > 1 Then
                    VerificaEspressione(CH) : CalcolaEspressione(CH, Rs, J)
                    If J Then
                        Cmp(0) = Cmp(0) & " (" & Pre(I) & "=" & Cmp(I) & ")"
                        If I = 1 Then
                            Cmp(I) = Format(Rs, "0.000")
                        Else
                            DNum = 4
                            Cmp(I) = Format(Rs, "0." & New String("0", DNum))
                        End If
                        Cmp(I) = Cmp(I).Replace(",", ".")
                    End If
                End If
            End If
        Next I
        ' CH holds the last field's text; when it evaluates with J non-zero, the method stops
        ' before normalising parts.
        VerificaEspressione(CH)
        CalcolaEspressione(CH, Rs, J)
        If J Then Exit Sub

        CH = Cmp(1)
        ' With dimensions present, parts drop trailing zeros, e.g. "1.000" becomes "1".
        ' NumeroNormale then marks plain numbers with a leading space, and such a 1 becomes empty
        ' and -1 becomes "-".
        If Cmp(2) & Cmp(3) & Cmp(4) <> "" Then
            Do While CH.EndsWith("0") : CH = CH.Substring(0, CH.Length - 1) : Loop
            If CH.EndsWith(".") Then
                CH = CH.Substring(0, CH.Length - 1)
            Else
                CH = Cmp(1)
            End If
            NumeroNormale(CH)
            If CH <> CH.Trim Then
                If Val(CH) = 0 Or Val(CH) = 1 Then CH = ""
                If Val(CH) = -1 Then CH = "-"
            End If
            Cmp(1) = CH
        End If
        ' A negative parts value carries the sign, so leading "-" are removed from the dimensions.
        If CH.StartsWith("-") Then
            For J = 2 To 4
                If Cmp(J).StartsWith("-") Then Cmp(J) = Cmp(J).Substring(1)
            Next
        End If
    End Sub
    '
    Private Sub btnMove1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMove1.Click, btnMove2.Click
        ' Moves the current tariff row up (btnMove1) or down (btnMove2). Row order matters because
        ' ControllaTariffa takes the first ticked tariff that knows a code.
        Dim DirUD As Short = -1
        If sender Is btnMove2 Then DirUD = 1
        formSpostaRighi.SpostaRighi(FGrid0, DirUD, Nothing)
    End Sub
    '
    Private Sub QuantitàDiRiferimento(ByVal A As String, ByRef Cmp() As String)
        ' Turns a referenced quantity A into a length for a reference row. A is divided by length,
        ' width and height (zeros count as 1), made positive with two decimals, and stored with
        ' "x" and the original length. E.g. A = "24", length "2", width "3" and no height give 4
        ' with two decimals followed by "x2".
        Dim D1, D2, D3, D4 As String
        '
        D1 = Cmp(2)
        D2 = Cmp(3)
        D3 = Cmp(4)
        D4 = Cmp(5)
        '
        Dim V2 As String = "x" & D1
        If Val(D1) = 0 Then
            D1 = "1" : V2 = ""
        End If
        If Val(D2) = 0 Then D2 = "1"
        If Val(D3) = 0 Then D3 = "1"
        If Val(D4) = 0 Then D4 = "1"
        '
        A = (Val(A) / Val(D1) / Val(D2) / Val(D3)).ToString("0.00", nfi)
        If A.StartsWith("-") Then A = A.Substring(1)
        '
        Cmp(2) = A & V2
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' Lowercases and trims an expression, turns "," into ".", and collapses any doubled symbol
    ''' from the list into one, repeating until none is left. E.g. "3..5xx2" becomes "3.5x2" and
    ''' "...." becomes ".".
    ''' </summary>
    Private Sub VerificaEspressione(ByRef G As String)
        '
        If G = "" Then Exit Sub
        '
        G = G.ToLower.Trim
        G = G.Replace(",", ".")
        Dim ErS() As String = {"..", "xx", "--", "++", "//", "ss", "cc", "tt", "aa", "^^", "rr"}
        Dim I As Short = CShort(ErS.Length - 1)
        Dim C0 As Short
        C0 = 0
        Do While C0 <= I
            Dim Cr As Short = InStr(G, ErS(C0))
            If Cr = 0 Then
                C0 += 1 : Continue Do
            End If
            G = G.Replace(ErS(C0), ErS(C0).Substring(1))
        Loop
    End Sub
    '
    Private Sub NumeroNormale(ByRef A As String)
        ' Returns A trimmed, or with a leading space when it is a non-zero number whose characters
        ' after the first all have a non-zero Val, e.g. "2" or "-1"; FormulePWE uses that space as
        ' its signal.
        If A Is Nothing Or A = "" Then A = "" : Exit Sub
        Dim St As String = A.Replace(",", ".").Trim
        If Val(St) = 0 Or St.ToLower <> St.ToUpper Then GoTo EsciDaCiclo
        Dim X As Char
        For I As Short = 1 To St.Length - 1
            X = St.Substring(I, 1)
            If Val(X) = 0 Then
                If X <> "0" Or X <> "." Or X <> "-" Or X <> "+" Or X <> "/" Or X <> ":" Then
                    GoTo EsciDaCiclo
                End If
            End If
        Next
        A = " " & A : Exit Sub
EsciDaCiclo:
        A = A.Trim
    End Sub
    '
    Private Sub AdattaDecimali(ByRef A As String, ByVal N As Short, ByVal C As Short, _
    Optional ByVal D As Short = 2)
        ' Formats A with N decimals and drops decimals until it fits C characters, down to a whole
        ' number; trailing zeros are then trimmed to no fewer than D. With D = -1 the minimum is
        ' 2, and ControllaNumero adds "#" if the result is still over 8 characters. E.g. "12,5"
        ' with N 4 and C 8 gives "12.5000", trimmed to "12.50".
        Dim Dec As Boolean
        Dim St As String = ""
        '
        If A = "" Then Exit Sub
        If D = -1 Then D = 2 : Dec = True
        A = A.Replace(",", ".")
        A = Val(A).ToString("0." & New String("0", N), nfi)

        ' E.g. "123456.789" needs 11 characters with 4 decimals, so decimals drop to one, giving
        ' "123456.8", the first form that fits 8.
        Do While A.Length > C
            If N = 1 Then A = Format(Val(A), "0") : Exit Do
            N -= 1
            A = Val(A).ToString("0." & New String("0", N), nfi)
        Loop
        N = InStr(A, ".")
        If N = 0 Then GoTo Esci
        If A.Length > C Then GoTo Esci
        St = Mid(A, N + 1)
        Do
            If St.Length = D Then Exit Do
            If Not St.EndsWith("0") Then Exit Do
            St = St.Substring(0, St.Length - 1)
        Loop
        A = A.Substring(0, N) & St
        If A.StartsWith(".") Then A = A.Substring(0, A.Length - 1)
Esci:
        If Dec Then ControllaNumero(8, A, "0." & New String("0", St.Length))
    End Sub
    '
    Private Sub ControllaNumero(ByVal I As Short, ByRef N As String, ByVal D As String)
        N = N.Replace(",", ".")
        N = Val(N).ToString(D, nfi)
        If Val(N) = 0 Then N = ""
        If Len(N) > I Then N = "#" & N
    End Sub
    '
    Private Sub AggiornaUM(ByRef Um As String)
        ' Replaces Um with the spelling stored in FormAvvio.GrigliaUM column 0 or 2 when one
        ' matches, ignoring case. Otherwise Um is added to ListaUM with a note to edit it, unless
        ' ListaUM already has it.
        With FormAvvio.GrigliaUM
            For R As Short = 0 To .RowCount - 1
                Dim S0 As String = .Item(0, R).Value
                Dim S1 As String = .Item(2, R).Value
                If S0 <> "" AndAlso S0.ToLower = Um.ToLower Then
                    Um = S0 : Exit Sub
                ElseIf S1 <> "" AndAlso S1.ToLower = Um.ToLower Then
                    Um = S1 : Exit Sub
                End If

            Next
        End With
        '
        For I As Short = 0 To ListaUM.Count - 1
            Dim S As String = ListaUM(I).Split(vbTab)(0).ToLower
            If S = Um.ToLower Then
                Exit Sub
            End If
        Next
        '
        ListaUM.Add(Um & vbTab & "Codice Importato. Modificare !")
    End Sub
    '
    Private Sub EstraeArticolo(ByRef A As String)
        ' Reduces an entry "code unit¨price..." to its code, e.g. "A.01 Mq¨12.50" gives "A.01". A
        ' blank entry stays blank, and one lacking "¨" or a space becomes "/": the two markers
        ' PrezziInterni tests for.
        If A Is Nothing Then A = ""
        A = A.Trim
        If A = "" Then Exit Sub
        If Not A.Contains("¨") Or Not A.Contains(" ") Then A = "/" : Exit Sub
        A = A.Split("¨")(0)
        A = A.Substring(0, A.LastIndexOf(" "))

    End Sub

    ''' <summary>
    ''' Clears the row highlight that CellMouseMove leaves when the pointer goes out of the grid.
    ''' </summary>
    Private Sub FGrid0_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FGrid0.MouseLeave
        FGrid0.Rows(FGrid0.CurrentCell.RowIndex).Selected = False
    End Sub
End Class
