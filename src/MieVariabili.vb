' Shared state and helpers for a Windows Forms application. The module holds the current folder,
' the open file and a file-path root expanded from settings. It provides grid helpers for sort
' comparison, reading a row and scrolling, plus text-file read and write helpers, dialog launchers
' for help, calendar and calculator, and layout helpers that embed forms in panels. Grid actions
' reach the owning form through ClsDelegato, which is bound to the private OpzioniSelezione.
' Recent files form a loop: GetRecentFiles fills a menu whose items call MenuRecenti_Click, and
' that handler opens the file and calls SaveRecentFiles, which rewrites the stored list with
' Cliente first.
Imports System.IO
Imports System.Text
Imports Ionic.Zip
Module MieVariabili
    Public MieCartelle As New List(Of String)
    Public Prog() As String = {"Idf_FatturePaP", "Idf_FattureNotai"}  ' Progetti esterni al CompWord
    Public CredenzialiUtente() As String = {"", "", ""}
    Public CodiceUtente As String
    Public Cliente As String = ""
    Public cSmS As Char = ChrW(247)
    Public Const vbSoh As String = Chr(1)
    Public VersioneAccessori As New List(Of String)
    Public Delegate Sub DelegatoSelezioni(G As DataGridView, A As String)

    Friend PercorsoCorrente, FileCorrente As String
    ''' <summary>
    ''' Environment variables in the setting are expanded once, at module load. The paths below are
    ''' built by plain concatenation, so the setting is expected to end with a path separator.
    ''' </summary>
    Friend IngObneNix As String = Environment.ExpandEnvironmentVariables(My.Settings.IngObneNix)
    Friend FileTemp As String = IngObneNix & "Temp\FileTemp"
    Friend FileDef As String = Application.StartupPath & "\DatiDef"
    ''' <summary>
    ''' Index 0 is empty, so a month number 1–12 indexes both tables directly. February is fixed at
    ''' 28 in this table.
    ''' </summary>
    Friend GiorniMesi() As String = {"", "31", "28", "31", "30", "31", "30", "31", "31", "30", "31", "30", "31"}
    Friend NomeMesi() As String = {"", "Gennaio", "Febbraio", "Marzo", "Aprile", "Maggio", "Giugno", "Luglio", "Agosto", "Settambre", "Ottobre", "Novembre", "Dicembre"}
    ''' <summary>
    ''' GetRecentFiles stops adding menu items when its counter reaches this value.
    ''' </summary>
    Public Const NumRecent As Int16 = 4
    ''' <summary>
    ''' MenuRecenti_Click grows this array by one slot for each extra instance it launches.
    ''' </summary>
    Public Processo() As Process = Nothing
    Public ListaForm As New List(Of System.Windows.Forms.Form)

    Friend NomeComputer As String = ""
    Friend CodiceAmministratore As String = ""
    Friend ArchiviAperti As String = ""
    Friend ZipRemoti(,) As String
    Friend ArchiviModificati(10) As String
    Public NoConnesso As Boolean
    Friend ConversioneInCorso As Boolean
    Public WHEEL_DELTA As Integer = SystemInformation.MouseWheelScrollDelta
    Public SoloLettura As Boolean
    Public NoModifiche As Boolean
    ''' <summary>
    ''' MenuRecenti_Click reads this after ApriRecente; the value "Annulla" makes it restore the
    ''' previous folder.
    ''' </summary>
    Friend msgResult As String
    Public NoChiude As Boolean
    ''' <summary>
    ''' The delegate exposes the private OpzioniSelezione to callers outside the module.
    ''' </summary>
    Public ClsDelegato As DelegatoSelezioni = AddressOf OpzioniSelezione

    ''' <summary>
    ''' Finds the form hosting the grid and runs that form's reaction to action A. Action strings
    ''' not listed in a Case leave every form untouched.
    ''' </summary>
    Private Sub OpzioniSelezione(G As DataGridView, A As String)
        Dim Form As Form = G.FindForm
        Select Case A
            Case "elimina"
                If Form Is frmCapitoli Then frmCapitoli.EliminaRighi()
            Case "copia"
            Case "clicSel", "varie"
                ' After recomputing the totals, the grid's Tag is cleared for the worksheet and
                ' summary grids only.
                If Form Is frmFoglioLavoro Then frmFoglioLavoro.SommaImportiArticoli() : G.Tag = ""
                If Form Is frmCapitoli Then frmCapitoli.SommaImporti()
                If Form Is frmRiepilogo Then frmRiepilogo.SommaImportiArticoli() : G.Tag = ""
                If Form Is FrmCaricaCapitoli Then FrmCaricaCapitoli.btnCaricaCapitoli()
                ' Here TypeOf matches any instance of these form classes. The Is tests above match
                ' only the default instance.
                If A = "varie" AndAlso TypeOf Form Is frmCopiaArticoli Then frmCopiaArticoli.CopiaArticoliSelezionati()
                If A = "varie" AndAlso TypeOf Form Is frmGestioneGruppi Then frmGestioneGruppi.lbSalva.Enabled = True : frmGestioneGruppi.lbAnnulla.Enabled = True
            Case "down"
                ' "down" only reselects the current row on the worksheet, whereas "up" recomputes
                ' totals before reselecting.
                If Form Is frmFoglioLavoro Then frmFoglioLavoro.SelezionaArticolo(G.CurrentCell.RowIndex, False, False, True, False)
            Case "up"
                If Form Is frmFoglioLavoro Then frmFoglioLavoro.SommaImportiArticoli() : frmFoglioLavoro.SelezionaArticolo(G.CurrentCell.RowIndex, False, False, True, False)
                If Form Is frmCapitoli Then frmCapitoli.SommaImporti()
                If Form Is frmRiepilogo Then frmRiepilogo.SommaImportiArticoli()
        End Select
    End Sub

    ''' <summary>
    ''' Writes each line of Q to F after swapping multi-character sequences for single characters,
    ''' then reloads Q from F. The reload goes through LeggeScriveFile with its defaults, which
    ''' trims the end and drops empty lines, so {"a","","b"} comes back as {"a","b"}.
    ''' </summary>
    Public Sub ConverteCaratteriNoAscii(F As String, ByRef Q() As String)
        Dim Y As Int16 = FreeFile()
        ' Output mode creates F or truncates it.
        FileOpen(Y, F, OpenMode.Output)
        For N As Int16 = 0 To Q.Length - 1
            Dim S As String = Q(N)
            S = S.Replace("Ã¨", "è")
            S = S.Replace("Ã©", "é")
            S = S.Replace("ï‚", "")
            S = S.Replace("Ã¬", "ì")
            S = S.Replace("Ã¹", "ù")
            S = S.Replace("Ã²", "ò")
            ' The lone "Ã" rule must come after every pair that starts with it. Otherwise "Ã¨"
            ' would become "à¨" and the specific rule above would never match.
            S = S.Replace("Ã", "à")
            S = S.Replace("Â", "")
            S = S.Replace("â€™", "'")
            S = S.Replace("â€¢", "•")
            PrintLine(Y, S)
        Next
        FileClose(Y)
        Q = LeggeScriveFile(F)
    End Sub

    Public Sub SortSuDueColonne(Grd As DataGridView, I As Int16, ByRef e As DataGridViewSortCompareEventArgs, J1 As Int16, J2 As Int16)
        If e.CellValue1 Is Nothing Then Exit Sub
        If e.CellValue2 Is Nothing Then Exit Sub
        Dim S1 As String = e.CellValue1.ToString
        Dim S2 As String = e.CellValue2.ToString
        If J1 = -1 Then
            ' Padding to 9 makes numeric text compare by magnitude: "25" and "100" become "
            ' 25" and "      100", and the extra leading space puts 25 first.
            S1 = S1.PadLeft(9, " ")
            S2 = S2.PadLeft(9, " ")
        End If
        If J1 = -2 Then
            CompattaLire(S1) : S1 = S1.PadLeft(9, " ")
            CompattaLire(S2) : S2 = S2.PadLeft(9, " ")
        End If
        If J1 = -3 Then
            ' When a ";" is present, only the first 8 characters are kept as the date. Date.Parse
            ' throws a FormatException on text it cannot read.
            If S1.Contains(";") Then S1 = S1.Substring(0, 8)
            If S2.Contains(";") Then S2 = S2.Substring(0, 8)
            ' Reformatting to yy/MM/dd makes text order follow date order within one century. An
            ' empty value stays empty and sorts first.
            If S1 <> "" Then S1 = Date.Parse(S1).ToString("yy/MM/dd")
            If S2 <> "" Then S2 = Date.Parse(S2).ToString("yy/MM/dd")
        End If
        e.SortResult = String.Compare(S1, S2)
        Dim R1 As DataGridViewRow = Grd.Rows(e.RowIndex1)
        Dim R2 As DataGridViewRow = Grd.Rows(e.RowIndex2)
        If I >= 0 Then
            If e.SortResult = 0 Then
                If R1.Cells(I).Value Is Nothing Then Exit Sub
                If R2.Cells(I).Value Is Nothing Then Exit Sub
                S1 = R1.Cells(I).Value
                S2 = R2.Cells(I).Value
                If J2 = -1 Then
                    S1 = S1.PadLeft(9, " ")
                    S2 = S2.PadLeft(9, " ")
                End If
                If J1 = -2 Then
                    CompattaLire(S1)
                    S1 = S1.PadLeft(9, " ")
                    CompattaLire(S2)
                    S2 = S2.PadLeft(9, " ")
                End If
                e.SortResult = String.Compare(S1, S2)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Paints yellow every control on Menu whose text starts with T, ignoring case, and resets
    ''' every other control to the form colour. An empty T clears all highlights. The two named
    ''' labels are skipped and keep their own colour.
    ''' </summary>
    Public Sub SelezionaEtichetta(Menu As Form, T As String)
        For Each Ctr As Control In Menu.Controls
            If Ctr.Text = "INSTALLA CODICE" Or Ctr.Text = "SOLO LETTURA" Then Continue For
            Ctr.BackColor = Menu.BackColor
            If T <> "" And Ctr.Text.ToLower.StartsWith(T.ToLower) Then Ctr.BackColor = Color.Yellow
        Next
    End Sub

    ''' <summary>
    ''' Joins the cells of row R from column J to the last column with tabs. A Nothing cell becomes
    ''' "", and when L &gt; 0 each cell is cut to L characters: "A", Nothing, "Cdef" with L=2 gives
    ''' "A\t\tCd". J must be below ColumnCount, otherwise A stays "" and the Substring call throws.
    ''' </summary>
    Public Sub LeggeRigoGriglia(ByRef A As String, Grd As DataGridView, R As Int16, Optional J As Int16 = 0, Optional L As Int16 = 0)
        A = ""
        For I As Int16 = J To Grd.ColumnCount - 1
            Dim S As String = Grd(I, R).Value
            If S Is Nothing Then S = ""
            If L > 0 Then If S.Length > L Then S = S.Substring(0, L)
            A &= ChrW(9) & S
        Next
        ' Drops the tab added before the first cell.
        A = A.Substring(1)
    End Sub

    Public Sub ChiamaHelp(Optional I As Int16 = 0, Optional Occupante As String = "", Optional ByRef B As String = "", Optional T As String = "")
        Dim S As String = "{\rtf1{\fonttbl{\f0\fswiss\fcharset0 Arial;}{\f1\fnil\fcharset2 Symbol;}}"
        S &= "\pard\f0\fs20\ql "
        Dim Hlp As New frmRTFHelp
        Dim P As String = ""
        Hlp.Ubicazione(-1, -1, 600, 260) = 0
        If B <> "" And B.Contains("\par") Then
            S &= B
        Else
            If I < 0 Then
                If I = -1 Then
                    T = "Aggiornamento Programma"
                    S &= "\ql\b\par La Nuova Versione per motivi tecnici non può essere aggiornata automaticamente, ma deve essere scaricata dal sito:"
                    S &= "\par\qc www.prezzarisoftware.example\par\par "
                    S &= "che si aprirà, dopo l'OK, nella pagina che contiene il linck per il DownLoad."
                    S &= "\par\par\qc\ul Dopo l'aggiornamento il Programma deve essere rilanciato."
                    S &= "}¶OK/-1,-1,600,260"
                ElseIf I = -2 Then
                    Dim V As String = Application.StartupPath & "\Prezzari"
                    T = "Aggiornamento Archivio Prezzari"
                    ' LeggeRegistro fills P. An empty P selects the fresh-install message, while a
                    ' non-empty P selects the copy message. P is also passed on to DaRisorse.
                    Call LeggeRegistro(P)
                    ' When the Prezzari folder already exists, the sub returns before any dialog
                    ' is created or shown.
                    If Directory.Exists(V) Then
                        Exit Sub
                    ElseIf Not Directory.Exists(V) And P <> "" Then
                        S &= "\par Il Programma \b STA COPIANDO\b0  l'Archivio ""\b Prezzari\b0 "" dalla Cartella di installazione del Vecchio CompWord nella Cartella di installazione della Nuova versione del Progrmma ""\b CompWord24\b0 "":"
                    ElseIf Not Directory.Exists(V) And P = "" Then
                        S &= "\par E' in corso l'installazione degli \b ultimi quattro Prezzari\b0  più recenti disponibili nel sito www.prezzarisoftware.example."
                    End If
                    S &= "}" & ChrW(182) & "O.K./-1,-1,600,260"
                End If
            Else
                T = "Procedura non disponibile:"
                S = "{\rtf1\ansi\pard\sa200\sl276\slmult1\ul\f0\fs32\lang16 Gestione Prezzari Ufficiali\fs22\par _" & vbCrLf & "\ulnone Pur nella consapevolezza che i Prezzari Ufficiali, in quanto tali, devono essere utilizzati così come sono, con tutti i loro possibili errori _" & vbCrLf & " (pochi si spera), modesti o meno che siano, viene comunque data all'Utente la possibilità  di apportare, ai relativi Articoli, tutte le modifiche che vuole.\par _" & vbCrLf & "Tuttavia, prima di accingersi ad effettuare le modifiche desiderate, è che opportuno che l'Utente sia consapevole delle modalit\'e0 con le quali questi Prezzari vengono gestiti dal Programma.\par All'uopo vanno fatte le seguenti precisazioni:\par _" & vbCrLf & "\ pard{\pntext\f1\'B7\tab}{\*\pn\pnlvlblt\pnf1\pnindent0{\pntxtb\'B7}}\fi-360\li720\sa200\sl276\slmult1 Gli Articoli di questi Prezzari, inseriti  in un qualsiasi Computo del Lavoro cui appartengono, vengono archiviati nel file ""ArticoliLavoro"", con tutti i Parametri letti nel Prezzario: Codice, Um, Pu, Testo e Incidenze (sicurezza e mano d'opera). Ogni Cartella di Lavoro ha il suo file ""ArticoliLavoro"".\par _" & vbCrLf & "{\pntext\f1\'B7\tab}La Procedura ""Gestione Prezzi"" attivabile dal ""Foglio di Lavoro"" consente di intervenire su tali parametri per adattarli alle proprie esigenze.\par\pard\li1080\sa200\sl276\slmult1 In particolare, \ul Prezzo Unitario\ulnone , \ul Incidenza Sicurezza\ulnone  e \ul Incidenza Mano d'Opera\ulnone , \b non sono modificabili\b0 , ma possono essere sostituiti\b ,\b0  rispettivamente, da un diverso Prezzo Unitario,  da un diverso Indice di Sicurezza e da un diverso Indice di Mano d'opera, \b detti di Progetto\b0 , anche se ci\'f2 potrebbe trovare giustificazione \b solamente per i Lavori privati\b0 .\par _" & vbCrLf & "\pard{\pntext\f1\'B7\tab}{\*\pn\pnlvlblt\pnf1\pnindent0{\pntxtb\'B7}}\fi-360\li720\sa200\sl276\slmult1 Quando si Reinserisce in un Computo un Articolo gi\'e0 presente nel suddetto file, CompWord non ne legge pi\'f9 i parametri dal Prezzario Ufficiale, ma gli assegna quelli gi\'e0 in archivio.\par\pard\sa200\sl276\slmult1 Da quanto sopra si evince che, nel corso delle varie operazioni (gestione  di computi, stampa di ducumenti progettuali e contabili, ed altre procedure collegate) il Programma abbandona i Prezzari Ufficiali (ad esclusione dell'atto di inserimento di un NUOVO ARTICOLO) e preleva i dati di calcolo esclusivamente dai suoi archivi e cos\'ec come corretti con la procedura ""Gestione Prezzi"".\par _" & vbCrLf & "Quindi, \ b SI alle modifiche dei Prezzari\b0 , ma con la cosapevolezza che le modifiche andranno ad incidere solamente sugli Articoli ancora non utilizzati dai Computi delle varie Cartelle di Lavoro\par _" & vbCrLf & "}"
            End If
        End If
        Hlp.DaRisorse(S, P) = ""
        Hlp.Text = "Programma: " & FormAvvio.NomeProgetto & ". Comunicazioni di servizio"
        Dim Lbl As New Label
        Hlp.EtichettaTitolo("¶" & T, 10) = Lbl
        Hlp.btnChiudi.Top = 4
        FormAvvio.AttivaTimer()
        Hlp.ShowDialog()
        ' The text is read before Dispose, while the control still exists.
        B = Hlp.Rtf1.Text
        Hlp.Dispose()
    End Sub

    ''' <summary>
    ''' Sets N to the index of the first element that starts with A, or to -1 when none does.
    ''' Because the loop variable is N itself, Return leaves the match index in it. Only ArrayList
    ''' and arrays are searched; for any other L, N keeps the caller's value. An empty A matches
    ''' index 0.
    ''' </summary>
    Public Sub CercaInLista(L As Object, ByRef N As Integer, A As String)
        If TypeOf (L) Is ArrayList Then
            Dim LL As ArrayList = L
            For N = 0 To LL.Count - 1
                Dim S As String = LL(N)
                If S.StartsWith(A) Then Return
            Next
            N = -1
        End If
        If TypeOf (L) Is System.Array Then
            Dim LL As Array = L
            For N = 0 To LL.Length - 1
                Dim S As String = LL(N)
                If S.StartsWith(A) Then Return
            Next
            N = -1
        End If
    End Sub

    ''' <summary>
    ''' With a non-empty T, overwrites F with T exactly, with no line ending added, and returns "".
    ''' With T empty, returns the whole file decoded with the system default encoding, so this
    ''' function cannot write an empty file.
    ''' </summary>
    Public Function FileText(ByRef F As String, Optional T As String = "") As String
        Dim Q As StreamReader
        If T <> "" Then
            Dim N As Int16 = FreeFile()
            FileOpen(N, F, OpenMode.Output)
            Print(N, T)
            FileClose(N)
            Return ""
        Else
            Q = New StreamReader(File.OpenRead(F), Encoding.Default)
            Dim P As String = Q.ReadToEnd
            Q.Close()
            Return P
        End If
    End Function

    ''' <summary>
    ''' With Flag True, sets the wait cursor on C's parent and covers C with a white label of the
    ''' same size, position and border. With Flag False, removes the first label named
    ''' lblAttesaCaricamento and restores the cursor. C is late-bound, so it must have Parent,
    ''' BorderStyle, Size and Location. Each True call adds a label, but each False call removes
    ''' only one.
    ''' </summary>
    Public Sub LabelDiAttesa(C As Object, A As String, Flag As Boolean) ' Contrlo che deve ospitare la Etichetta 
        Dim Parent As Control = C.Parent
        If Flag = False Then
            For Each Ctr As Control In Parent.Controls
                If Ctr.Name = "lblAttesaCaricamento" Then Ctr.Dispose() : Exit For
            Next
            Parent.Cursor = Cursors.Default
        Else
            Parent.Cursor = Cursors.WaitCursor
            Dim Lbl As New Windows.Forms.Label
            If A = "" Then A = "Caricamento in corso"
            Parent.Controls.Add(Lbl)
            Lbl.Name = "lblAttesaCaricamento"
            ' The label takes its font from Fnt right after this Fonte call.
            Fonte(0, 10, 1, 0, 0)
            Lbl.Font = Fnt
            Lbl.BorderStyle = C.BorderStyle
            Lbl.Size = C.Size
            Lbl.Location = C.Location
            Lbl.BackColor = Color.White
            Lbl.BringToFront()
            Lbl.TextAlign = ContentAlignment.MiddleCenter
            Lbl.Text = A
            Lbl.Visible = Flag
        End If
    End Sub

    Public Sub CreaDirectory(D As String)
        If Not Directory.Exists(D) Then Directory.CreateDirectory(D)
    End Sub

    ''' <summary>
    ''' The CalcolatriceON file in IngObneNix serves as an "already open" marker. It is created just
    ''' before launching, and its presence alone blocks another launch.
    ''' </summary>
    Public Sub ChiamaCalcolatrice()
        Dim MsgErr As String
        Dim DaChiamare As String = IngObneNix & "Idf_Calcolatrice.Exe"
        If Not File.Exists(DaChiamare) Then
            MsgErr = "Impossibile caricare la calcolatrice perchè il programma che la gestisce """ & DaChiamare & """ è stato rimosso dalla sua posizione d'origine."
            MsgErr &= vbCrLf & "Reinstallarlo oppure contattare il fornitore."
            MsgBox(MsgErr)
        Else
            DaChiamare = IngObneNix & "CalcolatriceON"
            If Not File.Exists(DaChiamare) Then
                Dim N As Int16 = FreeFile()
                FileOpen(N, DaChiamare, OpenMode.Output)
                FileClose()
                Shell(IngObneNix & "Idf_Calcolatrice.Exe seidieci/45", AppWinStyle.NormalFocus)
            Else
                MsgErr = "La calcolatrice è già aperta."
                MsgBox(MsgErr & vbCrLf & "Se non è visibile fare Click sulla relativa icona presente nella barra degli strumenti in basso.")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets Qt from a fraction: "3/4" gives 0.75. Text without "/" or a Nothing Q leaves Qt
    ''' unchanged. Val turns non-numeric parts into 0, so "3/0" gives Infinity.
    ''' </summary>
    Public Sub CalcolaQuota(Q As String, ByRef Qt As Single)
        If Q Is Nothing Then Exit Sub
        If Q.Contains("/") Then Qt = Val(Q.Split("/")(0)) / Val(Q.Split("/")(1))
    End Sub

    ''' <summary>
    ''' Replaces X with the index of the element equal to "?" followed by X: X=3 and M={"a","?3"}
    ''' give X=1. With no match, X stays unchanged.
    ''' </summary>
    Public Sub ElementiVariabili(M() As String, ByRef X As Int16)
        For I As Int16 = 0 To M.Length - 1
            If M(I) = "?" & X.ToString Then
                X = I : Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Makes (C,R) the current cell, then scrolls so the first displayed row is the nearest visible
    ''' row about ten rows above. It does nothing when the grid has no current cell.
    ''' </summary>
    Public Sub VisualizzaPrimoRigo(G As DataGridView, C As Int16, R As Int16)
        If G.CurrentCell Is Nothing Then Exit Sub
        G.CurrentCell = G(C, R)
        R -= 10
        ' Starting from R-10, a negative index climbs to 0, and a hidden row steps back one row at
        ' a time. If row 0 is also hidden, R falls back to the current row.
        Do While True
            If R < 0 Then : R += 1 : Continue Do
            ElseIf G.Rows(R).Visible = False Then
                If R = 0 Then
                    R = G.CurrentCell.RowIndex : Exit Do
                Else
                    R -= 1 : Continue Do
                End If
            Else : Exit Do
            End If
        Loop
        ' Walks forward to the first visible row. It leaves without scrolling if it reaches the
        ' last row index first.
        Do While True
            If G.Rows(R).Visible Then Exit Do
            R += 1
            If R = G.RowCount - 1 Then Exit Sub
        Loop
        G.FirstDisplayedCell = G(C, R)
    End Sub

    ''' <summary>
    ''' If F is missing, Lista becomes Nothing and A is untouched. Otherwise Lista receives the
    ''' whole text with trailing whitespace trimmed. A is filled only when the caller passes an
    ''' array that is not Nothing.
    ''' </summary>
    Public Sub LeggeFile(F As String, ByRef A() As String, Optional ByRef Lista As String = "")
        If Not File.Exists(F) Then Lista = Nothing : Exit Sub
        Dim S As String = My.Computer.FileSystem.ReadAllText(F, Encoding.Default).TrimEnd
        Lista = S
        If A Is Nothing Then Exit Sub
        ' CRLF pairs are swapped for Chr(4) so a single-character Split can break on them. A lone
        ' LF stays inside its line, and any Chr(4) already in the text also splits.
        S = S.Replace(Chr(13) & Chr(10), Chr(4))
        A = S.Split(Chr(4))
    End Sub

    ''' <summary>
    ''' Any Q other than "R" writes T, end-trimmed and followed by a newline, over F with
    ''' StreamWriter's default UTF-8; Te is not used for writing. Reading a missing file returns an
    ''' empty array and leaves T as it was. The result is always a String array, typed as Array.
    ''' </summary>
    Public Function LeggeScriveFile(F As String, Optional ByRef T As String = "", Optional Q As String = "R", Optional Flag As Boolean = True, Optional Te As Encoding = Nothing) As Array
        If Q = "R" And Not File.Exists(F) Then
            Dim LS(-1) As String
            Return LS
        End If
        If Te Is Nothing Then Te = Encoding.Default
        If Q = "R" Then
            Dim R As New StreamReader(F, Te)
            T = R.ReadToEnd : R.Dispose()
            Dim A() As Char = {Chr(13), Chr(10)}
            ' For the text "a\r\n\r\nb\r\n", Flag True returns {"a","b"}, dropping blank lines.
            ' Flag False strips CRs and splits on LF, returning {"a","","b",""}.
            If Flag Then
                T = T.TrimEnd
                Return T.Split(A, StringSplitOptions.RemoveEmptyEntries)
            Else
                T = T.Replace(Chr(13), "")
                Return T.Split(Chr(10))
            End If
        Else
            Dim R As New StreamWriter(F)
            R.WriteLine(T.TrimEnd) : R.Dispose() : Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Direzione 0 centres horizontally, 1 vertically and 2 both. A Form, Panel or GroupBox
    ''' container is taken to hold Oggetto, so its client size is used. Any other container is taken
    ''' to be a sibling, so its own Left and Top are added.
    ''' </summary>
    Public Sub CentraOggetto(Contenitore As Control, Oggetto As Control, Optional Direzione As Int16 = 0) 'Orizzontale 
        If TypeOf (Contenitore) Is Form Or TypeOf (Contenitore) Is Panel Or TypeOf (Contenitore) Is GroupBox Then
            If Direzione = 0 Or Direzione = 2 Then Oggetto.Left = (Contenitore.ClientSize.Width - Oggetto.Width) / 2
            If Direzione = 1 Or Direzione = 2 Then Oggetto.Top = (Contenitore.ClientSize.Height - Oggetto.Height) / 2
        Else
            ' For a container with Left 100 and Width 300 and an object with Width 100, the
            ' object's Left becomes 100 + 100 = 200.
            If Direzione = 0 Or Direzione = 2 Then Oggetto.Left = Contenitore.Left + (Contenitore.Width - Oggetto.Width) / 2
            If Direzione = 1 Or Direzione = 2 Then Oggetto.Top = Contenitore.Top + (Contenitore.Height - Oggetto.Height) / 2
        End If
    End Sub

    ''' <summary>
    ''' Rewrites the recent list with Cliente as RecentFile1. The earlier entries follow, renumbered
    ''' from 2, skipping any that contain Chr(169), equal Cliente ignoring case, or no longer exist.
    ''' The list is not capped here; GetRecentFiles limits what is shown.
    ''' </summary>
    Public Sub SaveRecentFiles()
        Dim S1 As String
        ' The settings are read before the section is deleted, or the old entries would be lost.
        Dim Allset(,) As String = GetAllSettings(FormAvvio.ThisApp, FormAvvio.ThisKey)
        ' From here on, errors are ignored, including one from deleting a section that does not
        ' exist.
        On Error Resume Next
        DeleteSetting(FormAvvio.ThisApp, FormAvvio.ThisKey)
        SaveSetting(FormAvvio.ThisApp, FormAvvio.ThisKey, "RecentFile1", Cliente)
        Dim N As Int16 = 1
        If Allset Is Nothing Then Exit Sub
        For I As Int16 = 0 To UBound(Allset)
            S1 = Allset(I, 1)
            If S1.Contains(Chr(169)) Then Continue For
            If LCase(S1) = LCase(Cliente) Then
            ElseIf File.Exists(S1) Then
                N += 1
                SaveSetting(FormAvvio.ThisApp, FormAvvio.ThisKey, "RecentFile" & N.ToString, S1)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds a menu item for each stored path that exists and lacks Chr(169), until N reaches
    ''' NumRecent. N counts on from the caller's value: starting at 1 allows at most 3 items.
    ''' Starting at 1 with no settings returns N as -1. R receives the first stored value even if
    ''' that entry is skipped.
    ''' </summary>
    Public Sub GetRecentFiles(Mnu As ContextMenu, Optional ByRef N As Int16 = 0, Optional ByRef R As String = "")
        Dim Q As String
        Dim Allset(,) As String = GetAllSettings(FormAvvio.ThisApp, FormAvvio.ThisKey)
        If N = 1 Then If Allset Is Nothing Then N = -1 : Exit Sub
        If Allset Is Nothing Then Exit Sub
        For K As Int16 = 0 To UBound(Allset)
            If N = NumRecent Then Exit For
            Q = Allset(K, 1)
            If K = 0 Then R = Q
            If Q.Contains(Chr(169)) Then Continue For
            If Not File.Exists(Q) Then Continue For
            Mnu.MenuItems.Add(New MenuItem(Q, AddressOf MenuRecenti_Click))
            N += 1
        Next
    End Sub

    ''' <summary>
    ''' Sender is either a menu item or a path string. The handler switches CartellaCorrente to the
    ''' file's folder, reloading the general data when the folder changes or no ProgUfficiale is
    ''' set. For a name starting with "S", it scans FGrid1: an "X" row sets ProgUfficiale, and a row
    ''' holding the name followed by "*" rejects the file and restores the previous folder. Cliente
    ''' then picks one of three paths: empty opens the worksheet modally, "*" launches another
    ''' instance, and anything else reopens in the current worksheet.
    ''' </summary>
    Public Sub MenuRecenti_Click(sender As Object, e As EventArgs)
        Dim S As String = "", Grd As DataGridView = FormAvvio.FGrid1
        If TypeOf (sender) Is String Then S = sender Else S = CType(sender, MenuItem).Text
        If Not File.Exists(S) Then MsgBox("Il computo selezionato è stato eliminato.") : Exit Sub
        Dim PF As String = CartellaCorrente
        CartellaCorrente = Path.GetDirectoryName(S)
        If ProgUfficiale = "" Or PF.ToLower <> CartellaCorrente.ToLower Then
            Call DatiGeneraliLegge()
            FormAvvio.CartellaNuovoCompWord()
        End If
        Dim F As String = Path.GetFileName(S)
        If F.StartsWith("S") Then
            For I As Int16 = 0 To Grd.Rows.Count - 1
                If Grd(0, I).Value = "X" Then ProgUfficiale = Grd(1, I).Value
                If Grd(1, I).Value = F & "*" Then
                    Dim Msg = "Il Computo che si vuole aprire non è conforme allo schema CompWord24"
                    If F.StartsWith("S") Then Msg = "La numerazione del " & F & " che si vuole aprire non è corretta"
                    MsgBox(Msg)
                    CartellaCorrente = PF
                    If CartellaCorrente <> "" Then Call DatiGeneraliLegge()
                    Exit Sub
                End If
            Next
        End If
        If ProgUfficiale = "" Then MsgBox("Attenzione. La Cartella di Lavoro cui appartiene il Computo che si vuole aprire non contiene il Progetto Ufficiale." & vbCrLf & "Si avverte che l'utilizzo di questo e di altri computi in essa contenuti potrebbe generare Errori non Controllati o Valori non Corretti.")
        If Cliente = "" Then
            S = Path.GetFileName(S)
            ' Only the file name's case is changed, for example "sCOMPUTO.txt" becomes
            ' "Scomputo.txt".
            S = S.Substring(0, 1).ToUpper & S.Substring(1).ToLower
            Cliente = CartellaCorrente & "\" & S
            SaveRecentFiles()
            ' The worksheet is made while the opening form still lives, and the opening form's
            ' messages are handled before the worksheet's loop starts: Mono gives new menus the
            ' form of the running dialog as owner, and ends a dialog shown while those messages wait.
            Dim FL As Form = frmFoglioLavoro
            frmGestioneApertura.Dispose()
            Application.DoEvents()
            frmFoglioLavoro.ShowDialog()
            Exit Sub
        ElseIf Cliente.StartsWith("*") Then
            Cliente = Cliente.Substring(1)
            Dim N As Int16 = 0
            If Processo IsNot Nothing Then N = Processo.Length
            ' Grows the array by one slot while keeping the existing entries; when Processo is
            ' Nothing it becomes a one-element array.
            ReDim Preserve Processo(N)
            ' Quoted, the path reaches the new process whole (Mono reads an unquoted "\" as an escape).
            Processo(N) = Process.Start(Application.ExecutablePath, """" & S & """")
            frmGestioneApertura.Dispose()
            Exit Sub
        Else
            frmFoglioLavoro.ApriRecente(S, -1)
            If msgResult <> "Annulla" Then
                SaveRecentFiles()
                frmGestioneApertura.Dispose() 'Chiude e svuota la "form" per salvare memoria
                Exit Sub
            End If
        End If
        ' Reached only when ApriRecente leaves msgResult as "Annulla", and it restores the
        ' previous folder and its data.
        CartellaCorrente = PF
        If CartellaCorrente <> "" Then Call DatiGeneraliLegge()
    End Sub

    ''' <summary>
    ''' Embeds the form Frm, late-bound, as a child of Pnl at (L,T). TopLevel must be False before
    ''' adding, since Windows Forms refuses a top-level form as a child control. When H &gt; 0 the
    ''' height becomes H−T−B, for example 600−40−20 = 540. Ancora "R" adds Right to the default
    ''' Left/Top/Bottom anchors, "LT" keeps only Left and Top, and other values keep the default.
    ''' </summary>
    Public Sub CreaOggetto(Frm As Object, Pnl As Control, Optional L As Int16 = 0, Optional T As Int16 = 0, Optional W As Int16 = 0, Optional H As Int16 = 0, Optional B As Int16 = 0, Optional Ancora As String = "LTB", Optional V As Int16 = 1, Optional Brd As Int16 = 0)
        Frm.TopLevel = False
        Pnl.Controls.Add(Frm)
        If Brd = 0 Then Frm.FormBorderStyle = FormBorderStyle.None Else Frm.FormBorderStyle = FormBorderStyle.FixedSingle
        ' Mono rebuilds the child windows of a moved form in reverse stacking order; raising them
        ' again from the last one keeps the order of Controls (no change on Windows).
        For Each C As Control In CType(Frm, Control).Controls.Cast(Of Control).Reverse.ToArray : C.BringToFront() : Next
        Frm.Location = New Point(L, T)
        If W > 0 Then Frm.Width = W
        If H > 0 Then Frm.Height = H - T - B
        Dim ABS As AnchorStyles = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Top
        If Ancora = "R" Then ABS += AnchorStyles.Right
        If Ancora = "LT" Then ABS = AnchorStyles.Left Or AnchorStyles.Top
        Frm.Anchor = ABS
        Frm.BringToFront()
        If V = 1 Then Frm.Visible = True
        H = Frm.Height
        If Frm.Name = "frmMenu" Then
            Frm.BackColor = Color.Bisque
            For Each Ctr As Control In Frm.Controls
                If Ctr.Name = "lbVersione" Then
                    ' On the menu form, the lbVersione label is stretched along the bottom edge,
                    ' one pixel beyond each side.
                    Ctr.SetBounds(-1, Frm.Height - Ctr.Height, Frm.Width + 2, Ctr.Height + 1)
                    Ctr.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Shrinks the form to fit the screen's working area, leaving 10 pixels of width and 50 of
    ''' height; its position is not changed.
    ''' </summary>
    Public Sub PosizionaForm(Frm As Form)
        If Frm.Width > My.Computer.Screen.WorkingArea.Width Then Frm.Width = My.Computer.Screen.WorkingArea.Width - 10
        If Frm.Height > My.Computer.Screen.WorkingArea.Height Then Frm.Height = My.Computer.Screen.WorkingArea.Height - 50
    End Sub

    ''' <summary>
    ''' Adds to I1 and I2 the Left and Top of G's form and of every container between G and the
    ''' form. This turns a point relative to G's parent into roughly screen coordinates, ignoring
    ''' borders and the title bar. Sums above 32767 overflow Int16 and throw.
    ''' </summary>
    Public Sub PosizionaForm(G As Control, ByRef I1 As Int16, ByRef I2 As Int16)
        Dim C As Control = G.Parent
        I1 += G.FindForm.Left : I2 += G.FindForm.Top
        Dim X As Int16 = G.FindForm.Left
        Do While True
            If C Is G.FindForm Then Exit Sub
            I1 += C.Left : I2 += C.Top
            C = C.Parent
        Loop
    End Sub

    ''' <summary>
    ''' Blocks the calling thread for M seconds by polling a Stopwatch in a tight loop, so the UI
    ''' does not respond meanwhile.
    ''' </summary>
    Public Sub Cronometro(M As Int16, Optional I As Int16 = 0)
        Dim C As New Stopwatch
        C.Start()
        Do While True
            If C.ElapsedMilliseconds > M * 1000 Then C.Stop() : Exit Do
        Loop
    End Sub

    ''' <summary>
    ''' The form is not registered while ConversioneInCorso is True.
    ''' </summary>
    Public Sub AggiungiForm(F As Form)
        If ConversioneInCorso Then Exit Sub
        ListaForm.Add(F)
        Dim N As String = F.Name
        Dim L As Int16 = ListaForm.Count
    End Sub

    ''' <summary>
    ''' Offsets are added to the pointer's current screen position.
    ''' </summary>
    Public Sub SpostaCursore(Optional X As Int16 = 0, Optional Y As Int16 = 0)
        Dim P As New Point With {.X = Cursor.Position.X + X, .Y = Cursor.Position.Y + Y}
        Cursor.Position = P
    End Sub

    ''' <summary>
    ''' Shows frmCalendario at P, initialised with A and D1. Label2 is read before Dispose. A
    ''' changes only when the result is non-empty and different.
    ''' </summary>
    Public Sub VisualizzaCalendario(P As Point, ByRef A As String, D1 As String, Optional Flag As Boolean = False)
        frmCalendario.Location = P
        frmCalendario.DataDiDefault(A, D1)
        frmCalendario.Button3.Visible = Flag
        frmCalendario.ShowDialog()
        Dim S As String = frmCalendario.Label2.Text
        frmCalendario.Dispose()
        If S = "" Or S = A Then Exit Sub
        A = S
    End Sub

    ''' <summary>
    ''' Shows the calendar and writes the chosen date into Txt. A DataGridViewCell gets the date in
    ''' Value, and any other object in its late-bound Text. An empty result changes nothing, while
    ''' "-" clears the target. A is passed by value, so the caller's variable is not updated.
    ''' </summary>
    Public Sub VisualizzaCalendario(Txt As Object, P As Point, A As String, D As String, Optional V1 As Boolean = False, Optional V2 As Boolean = False)
        Dim FrmC As frmCalendario = frmCalendario
        With FrmC
            .Button3.Visible = V1
            .RadioButton1.Visible = V2 : .RadioButton2.Visible = V2 : .RadioButton3.Visible = V2
            .Location = P
            .DataDiDefault(A, D)
            .ShowDialog()
            A = frmCalendario.Label2.Text : .Dispose()
        End With
        If A = "" Then Exit Sub
        If A = "-" Then A = ""
        If TypeOf Txt Is DataGridViewCell Then
            Txt.value = A
        Else
            Txt.text = A
        End If
        FrmC = Nothing
    End Sub
End Module
