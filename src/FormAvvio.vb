Imports System.Text.RegularExpressions
Imports System.IO

Public Class FormAvvio

    Friend NomeProgetto As String = "CompWord24"
    Friend EtVersione As String
    Friend wBarScroll As Short = SystemInformation.VerticalScrollBarWidth
    Private StU As New List(Of String)
    Private SiU As New List(Of String)

    Public ThisApp As String
    Public ThisKey As String

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        EtVersione = "Versione 3.0" & vbCrLf & "Aggiornata al:  11/12/2024"

        ' Per gestire con flessibilità la conversione numerica
        nfi.NumberDecimalSeparator = "."
        ThisApp = "CompWord24"
        ThisKey = "RecentFiles"

        'Verifica la presenza di argomentazione. Ho impostato: file origine dati e SoloLettura
        Dim I As Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Application.CommandLineArgs()

        If I.Count > 0 Then
            'C’è una argomentazione
            Dim argString As String = I(0)
        End If

    End Sub

    'Dichiara le Property che devono essere sviluppate

    Public ReadOnly Property ArticoliUtilizzati() As List(Of String)
        Get
            ' Returns the list itself, so callers see each refill by
            ' CreaStringheArticoliUtilizzati and share its contents.
            Return StU
        End Get
        ' Note there is no Property Set 
    End Property

    Public ReadOnly Property InterniUtilizzati() As List(Of String)
        Get
            Return SiU
        End Get
        ' Note there is no Property Set 
    End Property

    Private Sub FormAvvio_Load(sender As Object, e As EventArgs) Handles Me.Load

        'Verifica la presenza di argomentazione. Ho impostato: file origine dati e SoloLettura
        Dim I As Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Application.CommandLineArgs()
        Dim Cl As String = ""           'Equivalente di Command su VB6
        If I.Count > 0 Then
            'C’è una argomentazione
            MieVariabili.Cliente = I(0)
        End If
        ' The session is read-only whenever Cliente is non-empty here, which a first command-line
        ' argument guarantees.
        MieVariabili.SoloLettura = MieVariabili.Cliente <> ""

        If Not MieVariabili.SoloLettura Then
            ' Only editable sessions are limited to one instance. End stops the process without
            ' closing forms.
            If PrevInstance() Then End
        End If

        MieVariabili.CreaDirectory(MieVariabili.IngObneNix)
        MieVariabili.CreaDirectory(MieVariabili.IngObneNix & "Temp")

        VersioneDemo = True

        If MieVariabili.SoloLettura Then
            VersioneDemo = False
            MieVariabili.NoConnesso = True      'Così utilizzo solo dati locali
            ComputoSoloLettura()
        Else
            CreaCartellaRiservata()            'N.B.  Va prima della successiva !!!!!
            ' VersioneDemo was just set True, so in editable mode the user-code check always runs.
            If VersioneDemo Then VerificaCodiceUtente(True)

            If Not My.Computer.Network.IsAvailable Then
                MieVariabili.NoConnesso = True
            Else

                'Verifica aggiornamento se il programma è collegato a Internet
                VerificaVersioneProgramma("download", "Prezzari/0_Lista")
            End If
        End If

        ' This position is far outside any screen, so the form stays hidden while the dialogs
        ' below are shown.
        Me.Left = -32768

        'eliminazione bordi finestra
        Me.FormBorderStyle = FormBorderStyle.None
        Dim LF As String = ""
        ' GetAllSettings returns Nothing when the section is empty, and S(0,1) is the value of the
        ' first stored entry. Its folder becomes the working folder; the program folder is used
        ' when the path is empty or the folder no longer exists.
        Dim S(,) As String = GetAllSettings(ThisApp, ThisKey)
        If S IsNot Nothing Then
            LF = S(0, 1)                        'Primo file in file recente
        End If
        If LF <> "" Then LF = Path.GetDirectoryName(LF) Else LF = Application.StartupPath
        If Not Directory.Exists(LF) Then LF = Application.StartupPath
        ' In read-only mode the folder is the argument's, set by ComputoSoloLettura.
        If Not MieVariabili.SoloLettura Then CartellaCorrente = LF

        ' ShowDialog blocks, so the rest of the session runs inside this Load handler.
        If MieVariabili.SoloLettura Then
            frmPrezzari.LeggeTariffe()
            wPrezzari = frmPrezzari.Width
            SaveRecentFiles()
            frmFoglioLavoro.ShowDialog()
        Else
            frmGestioneApertura.ShowDialog()
        End If

    End Sub

    Private Sub VerificaVersioneProgramma(Optional ByVal C1 As String = "download", Optional ByVal C2 As String = "versione")

        'Verifica che la versione del programma sia quella attuale caricata sul sito

        Dim Vl As String = EtVersione       'Versione e data Non aggiornate (modificare qui anche questa riga, se le modifiche sono consistenti)

        Dim vlTemp As String = MieVariabili.FileTemp
        Dim Temp1 As String = vlTemp        'Dovrebbe ridare il valore originale
        ' With EtVersione as set in New, collapsing whitespace and taking the second word leaves
        ' "3.0". Changing the label's layout changes what is compared.
        Vl = Regex.Replace(Vl, "\s+", " ")
        Vl = Vl.Split(" ")(1)               'La seconda parte del risultato di EtVersione
        If File.Exists(Temp1) Then File.Delete(vlTemp)
        ' Temp1 is tested after this call. If it contains "(530)", the program ends after the help
        ' and the web page. Any other change from the temp path skips the check silently.
        Dim OpFtp As New clsGestioneFTP(Nothing, C1, "d", Temp1, C2)

        If Temp1.Contains("(530)") Then     'Server sconosciuto - Sicuramente Codice Utente errato
            ChiamaHelp(-1, "", "", "")     'Codice utente Non verificato
            If NomeProgetto = Prog(0) Then
                ShellExecute.ShellDocument("http://www.studio-software.example/software-ingegneri/download.asp", "Open", Nothing, Nothing, 4)
            Else
                ShellExecute.ShellDocument("http://www.studio-software.example/software-ingegneri/preventivi.asp", "Open", Nothing, Nothing, 4)
            End If
            End
        End If
        If Temp1 <> vlTemp Then Exit Sub

        Dim Riga As String = ""

        Dim sr As New StreamReader(Temp1)

        ' For the price-list call R1 stays this header line. In the other branch R1 ends as the
        ' version line found below. Both branches then reach the version comparison.
        Dim R1 As String = sr.ReadLine

        If C2.StartsWith("Prezzari") Then
            Dim SepRigaPrezzari As Char() = {Chr(13), Chr(10)}
            Dim I1 As String() = sr.ReadToEnd.Split(SepRigaPrezzari, StringSplitOptions.RemoveEmptyEntries)
            sr.Dispose()
            PrezzariDaWeb(I1)
        Else
            Dim VersioneWeb As String

            ' Riga is empty and every string starts with "", so the first line after the header is
            ' taken. VersioneWeb is its third space-separated field.
            Do    'Cerca l'ultimo valore della versione sul Web...

                R1 = sr.ReadLine
                R1 = Regex.Replace(R1, "\s+", " ")
                If R1.StartsWith(Riga) Then
                    VersioneWeb = R1.Split()(2)
                    Exit Do
                End If
            Loop

            ' Reads up to the first line whose first ";" field starts with "CodiciComuni". Each
            ' "code,value" field replaces the third field of the VersioneAccessori entry with the
            ' same code, so "A,1,2" with "A,5" becomes "A,1,5". Entries with no match keep their
            ' value.
            Do
                Dim IsRisp() As String = sr.ReadLine.Split(";")
                If IsRisp(0).StartsWith("CodiciComuni") Then

                    For A2 As Short = 0 To VersioneAccessori.Count - 1

                        Dim linea As String() = VersioneAccessori(A2).Split(",")
                        For A3 As Short = 0 To IsRisp.Length - 1
                            If linea(0) = IsRisp(A3).Split(",")(0) Then
                                VersioneAccessori(A2) = linea(0) & "," & linea(1) & "," & IsRisp(A3).Split(",")(1)
                                Exit For
                            End If
                        Next A3

                    Next A2

                    Exit Do
                End If
            Loop
        End If

        Dim Files As String() = R1.Split()            'Sarebbe più opportuno sostituire il carattere di separazione con "°" <<<
        'Essendovi un campo Nothing, la lunghezza dell'array può variare da 3 a 4. 
        '   Per evitare problemi lo converto sempre a 4, con la reDim sotto.
        '   Quando riesco a sostituire lo Split con il “°”, tutto questo non servirà
        ReDim Preserve Files(3)

        ' The part of field 1 before "-" is compared with Vl. A field 1 of "3.1-b" against "3.0"
        ' starts the update, which receives fields 1 and 2 padded with spaces.
        Temp1 = " " & Files(1) & " " & Files(2) & " "

        sr.Close()


        ' Quando aggiorno la versione del programma, lascio il suo codice nella riga di lancio di questa funzione. 
        '   Così, se è diversa da quella sul sito, scatta l'aggiornamento.

        If Vl <> Files(1).Split("-")(0) Then
            OpFtp.ScaricaAggiornamento(Temp1)
        End If
    End Sub

    Sub CartellaNuovoCompWord()

        'Crea la lista (FGrid) dei computi e sal presenti all'Apertura
        Module1.numCm = {0, 0, 0}
        Dim WF As New List(Of String)
        Dim WF1 As New List(Of String)
        ' Each "?" matches one character. Names are stored as "Progetto01", and later lookups
        ' compare against that form. Projects and variants sort ahead of all SALs.
        Dim S() As String = {"Progetto??", "Variante??"}
        For Each FileI In My.Computer.FileSystem.GetFiles(CartellaCorrente, FileIO.SearchOption.SearchTopLevelOnly, S)
            FileI = System.IO.Path.GetFileName(FileI).ToLower
            WF.Add(FileI.Substring(0, 1).ToUpper & FileI.Substring(1).ToLower)
        Next
        For Each FileI In My.Computer.FileSystem.GetFiles(CartellaCorrente, FileIO.SearchOption.SearchTopLevelOnly, "Sal_??")
            FileI = System.IO.Path.GetFileName(FileI).ToLower
            WF1.Add(FileI.Substring(0, 1).ToUpper & FileI.Substring(1).ToLower)
        Next
        WF.Sort()
        WF1.Sort()
        Dim Lup As Short
        For Lup = 0 To WF1.Count - 1
            WF.Add(WF1(Lup))
        Next
        ' With no matching files the grid keeps its previous rows.
        If WF.Count = 0 Then Exit Sub
        FGrid1.Rows.Clear()

        For Lup = 0 To WF.Count - 1
            Dim L1 As String = WF(Lup)
            Dim File1 As String = CartellaCorrente & "\" & L1
            ' A computation is listed only if it has a companion "_Prg" file. When its data file
            ' has lines, the first line must also hold both a tab and "þ".
            If Not File.Exists(File1 & "_Prg") Then Continue For
            Dim Sp3 As String() = LeggeScriveFile(File1, "", "R", False, Nothing)
            If Sp3.Length > 0 Then
                If Not Sp3(0).Contains(vbTab) Or Not Sp3(0).Contains("þ") Then
                    Continue For        'É un file strutturato in modo diverso
                End If
            End If

            Sp3 = LeggeScriveFile(File1 & "_Prg", "", "R", False, System.Text.Encoding.UTF8)      'UTF8 serve per recuperare il Nome Computista corretto
            If Sp3.Length = 0 Then Continue For
            FGrid1.Rows.Add("", L1)
            Dim RigaIns As Short = FGrid1.RowCount - 1
            'Individua il file UFFICIALE
            If L1.ToLower = ProgUfficiale.ToLower Or (RigaIns = 0 And L1 = "") Then
                ProgUfficiale = FGrid1.Item(1, RigaIns).Value
                ' Only a Progetto name can stay official; any other match clears ProgUfficiale.
                If ProgUfficiale.StartsWith("P") Then FGrid1.Item(0, RigaIns).Value = "X" Else ProgUfficiale = ""
            End If

            Dim Scrivi1 As String = ""
            If Sp3.Length > 7 Then Scrivi1 = Sp3(7)
            If L1.StartsWith("P") Then numCm(0) += 1
            If L1.StartsWith("V") Then numCm(1) += 1
            If L1.StartsWith("S") Then
                numCm(2) += 1
                Scrivi1 = Sp3(6)
                If Scrivi1.Length > 1 Then                              'Descrizione per SAL
                    ' The SAL description is the initial plus the last two characters of field 6,
                    ' so "variante03" becomes "V03". VedeSeModificabile rebuilds "Variante03" from
                    ' this.
                    Scrivi1 = Scrivi1.Substring(0, 1).ToUpper & Scrivi1.Substring(Scrivi1.Length - 2)
                End If
                ' Item 6 of the third "¶" part of field 3 is "True" for a liquidated SAL, which is
                ' marked "C".
                S = Sp3(3).Split("¶")(2).Split(",")
                If S(6) = "True" Then FGrid1.Item(0, RigaIns).Value = "C"        'SAL Liquidato
                '                   Importo SAL  e importo liquidato
                If Not Sp3(1).Contains("¶¶") Then
                    If Sp3(1).Contains("¶") Then
                        Scrivi1 &= ", Importo SAL € " & Formatta(Val(Sp3(1).Split("¶")(1)), "", "")
                        If FGrid1.Item(0, RigaIns).Value = "C" Then
                            Scrivi1 &= " - Liquidati € " & Formatta(Val(Sp3(1).Split("¶")(2)), "", "")
                        End If
                    End If
                End If
            End If
            FGrid1.Item(2, RigaIns).Value = Scrivi1
            FGrid1.Item(3, RigaIns).Value = Sp3(1).Split("¶")(0)

            'Elaborazione importi e dell'Articolo singolo.
            Dim Appo2 As String = Sp3(4).Split("¶")(0)
            Dim Appo As Object = Sp3(5).Split("¶")(0)
            If L1.StartsWith("S") Then
                If Appo = "-1.00" Then Appo = ""
            End If
            ' Field 4 holds the total and field 5 the lump-sum part, so column 4 shows their
            ' difference. A total of 1000.00 with a lump sum of 250.00 gives 750 and 250. For a
            ' SAL, "-1.00" or an empty field 5 (no lump-sum line) counts as zero and leaves column
            ' 5 blank.
            FGrid1.Item(4, RigaIns).Value = Formatta(Val(Appo2) - Val(Appo), "", "")
            FGrid1.Item(5, RigaIns).Value = Formatta(Val(Appo), "", "")
            If L1.StartsWith("S") Then
                If Sp3(5) = "-1.00" Or Sp3(5) = "" Then
                    FGrid1.Item(5, RigaIns).Value = ""
                Else
                    If Val(Appo) = 0 Then FGrid1.Item(5, RigaIns).Value = "0,00"
                End If
            End If
        Next
        'Definizione di numerazione corretta dei SAL o, al più, rilevazione dell'errore di numerazione
        Dim Ultimo As Short = 0
        Dim Label1 As String
        ' A SAL is flagged when its number is more than one above the previous row's SAL number,
        ' so the first SAL after projects and variants must be 01. Once a gap is found Ultimo
        ' stays -1 and every later SAL is flagged too. For example, Sal_01, Sal_02, Sal_04, Sal_05
        ' marks Sal_04 and Sal_05 with "*".
        For RigaSal As Short = 0 To FGrid1.RowCount - 1
            Label1 = FGrid1.Item(1, RigaSal).Value
            If Not Label1.StartsWith("S") Then Continue For
            If Ultimo > -1 And RigaSal > 0 Then                             'Legge l'ultimo SAL precedente non corretto.
                Ultimo = 0
                Dim Appo3 = FGrid1.Item(1, RigaSal - 1).Value
                Appo3 = Appo3.Replace("*", "")
                If Appo3.StartsWith("S") Then
                    Ultimo = Val(Appo3.Substring(Appo3.Length - 2))
                End If
            End If
            Label1 = Label1.Replace("*", "")
            Dim SAL As Short = Val(Label1.Substring(Label1.Length - 2))
            If SAL > Ultimo + 1 Then                            'Aggiunge *
                Label1 = FGrid1.Item(1, RigaSal).Value
                ' The existing notes in column 2 are kept after the message only when the name
                ' already ends in "*". Otherwise the description and amounts are replaced.
                If Label1.EndsWith("*") Then Label1 = FGrid1.Item(2, RigaSal).Value Else : Label1 = ""
                FGrid1.Item(2, RigaSal).Value = "Numerazione SAL non corretta. " & Label1
                Ultimo = -1
                Label1 = FGrid1.Item(1, RigaSal).Value
                If Not Label1.Contains("*") Then FGrid1.Item(1, RigaSal).Value = Label1 & "*"
            End If
        Next

    End Sub
    Private Function PrevInstance() As Boolean

        ' UBound is 0 when this is the only process with its name, in any session.
        Dim P1 As Short = UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName))
        Dim Sc1 As String = Process.GetCurrentProcess.ProcessName

        If P1 = 0 Then
            PrevInstance = False
        Else
            Dim DataString As String = "Il Programma " & Sc1 & " è già in esecuzione."
            MsgBox(DataString, MsgBoxStyle.OkOnly)
            PrevInstance = True
        End If

    End Function

    ''' <summary>
    ''' Only Index 1 changes the file content. The second line of FileDef becomes a comma list of
    ''' rows as "name/path", with the name taken from column 0, or from column 2 when column 0 is
    ''' empty. An unchanged list leaves the file untouched; other indexes rewrite it as it was read.
    ''' </summary>
    Public Sub SalvaDefault(ByVal Index As Short, Optional ByVal G1 As DataGridView = Nothing, _
                                                  Optional ByVal G2 As DataGridView = Nothing)

        Dim FileX As String = FileDef

        Dim InputWord() As String = LeggeScriveFile(FileX, "", "R", False, Nothing)
        Dim Scrivi As String = ""
        Dim Fl1 As Short
        Select Case Index
            Case 0

            Case 1              'DataGridExplorer

                If G1.Rows.Count = 0 Then Exit Sub
                For N2 As Short = 0 To G1.Rows.Count - 1

                    Dim ScriveO As String = G1.Item(0, N2).Value
                    If ScriveO = "" Then ScriveO = G1.Item(2, N2).Value
                    Scrivi += "," + ScriveO + "/" + G1.Item(3, N2).Value 'Scrive anche  il percorso
                Next
                Scrivi = Scrivi.Substring(1)
                If Scrivi = InputWord(1) Then Exit Sub
                InputWord(1) = Scrivi

            Case 2

        End Select

        Fl1 = FreeFile()
        FileOpen(Fl1, MieVariabili.FileDef, OpenMode.Output)
        For N1 As Short = 0 To InputWord.Length - 1
            PrintLine(Fl1, InputWord(N1))
        Next
        FileClose(Fl1)

    End Sub

    Public Sub CaricaListe(Optional ByVal D As String = "", Optional ByVal F As String = "")

        'Deve far caricare anche la parte bassa con i prezzi. (Nuovo Prezzario)  
        'Nel caso di solo lettura deve ricevere D (cartella) e F (File dei Prezzi)

        Dim I As Short = 4
        Dim S As String
        ' Records span 4 lines in PrezziInterni and 3 in a new price list passed as F, whose rows
        ' go to listaCorpi.
        If F <> "" Then                         'Nuovo Prezzario (non contiene Prezzi Interni)
            I = 3
        Else

            ListaCorretti.Clear()
            ListaInterni.Clear()

            If D = "" Then D = Path.GetDirectoryName(Cliente)           'La funzione vale anche per la SoloLettura
            S = D & "\ArticoliLavoro"
            Dim Fl1 As Short = FreeFile()
            Dim N1 As Short = 0

            If Not File.Exists(S) Then Exit Sub
            FileOpen(Fl1, S, OpenMode.Input)

            ' ArticoliLavoro holds pairs of lines: an article code, then a row whose first tab
            ' field, minus its first two characters, is the price code. A blank code line ends the
            ' list. ListaNuoviPrezzi receives the price code, then the article code.
            Do Until EOF(Fl1)
                S = LineInput(Fl1)
                If S = "" Then Exit Do
                ListaCorretti.Add(S)            'Codice Articolo
                D = LineInput(Fl1)
                ListaCorretti.Add(D)

                D = D.Split(vbTab)(0)               'Codice Prezzo
                If D <> "" Then
                    ListaNuoviPrezzi.Add(D.Substring(2))
                    ListaNuoviPrezzi.Add(S)
                End If
            Loop
            FileClose(Fl1)
            F = CartellaCorrente & "\PrezziInterni"
            ' Codes are added in lowercase, each enclosed by commas, e.g. ",np01,np02,".
            ListaPrezziInterni = ","
        End If
        Dim SW() As String = LeggeScriveFile(F, "", "R", True, Nothing)
        Dim PoneMD5 As Boolean
        For A As Short = 0 To SW.Length - 1 Step I
            S = SW(A).Split(vbTab)(0)                       'Codice voce del Prezzo
            If I = 3 Then
                listaCorpi.Add(S)                       'Il Codice voce
            Else
                ListaPrezziInterni &= S.ToLower & ","
                ListaInterni.Add(S)
                If S <> SW(A).Split(vbTab)(0) Then PoneMD5 = True
            End If

            Dim sW1(GrRiepiloghi.ColumnCount - 1) As String
            S = SW(A + 1)                   'Quantitativi riferiti alla Frazione Limite

            If S.Contains(vbTab) Then S = S.Split(vbTab)(1) Else : S = ""

            Dim Appo As String = SW(A).Split(vbTab)(1)     'Quantitativi riferiti all'articolo Dimensione
            Dim MisDim As String = S
            Dim Appo1 As String = SW(A + 2).Split(vbTab)(0)         'Importo prezzo Unit.
            Dim Scrivi As String = SW(A + 2).Split(vbTab)(1)      'ID % <> 0
            Dim Appo2 As String = ""
            Dim MisDimL As String = ""
            Dim IdCx As String = ""
            If SW(A + 2).Split(vbTab).Length > 2 Then IdCx = SW(A + 2).Split(vbTab)(2)
            EstraeIncidenze(Scrivi, Scrivi)
            ' IncidMS must contain a "/" after EstraeIncidenze, because its second part is read
            ' next.
            Appo2 = IncidMS.Split("/")(0)               'Manodopera
            MisDimL = IncidMS.Split("/")(1)
            CompattaLire(Appo1) : CompattaLire(IdCx)
            If I = 3 Then
                Scrivi = "%%"
                CompattaLire(Appo2) : CompattaLire(MisDimL)
            End If
            ' The row's zero-based tab positions are: 5 incidence ("%%" for a new list), 7 unit
            ' price, 8 IdCx, 13 quantity, 14 limit-fraction quantity, 19 labour, 21 second IncidMS
            ' part. ListaInterni and listaCorpi each take the code and then this row.
            S = vbTab & vbTab & vbTab & vbTab & vbTab & Scrivi & vbTab & vbTab & Appo1 & vbTab & IdCx & vbTab & _
                        vbTab & vbTab & vbTab & vbTab & Appo & vbTab & MisDim & vbTab & vbTab & vbTab _
                        & vbTab & vbTab & Appo2 & vbTab & vbTab & MisDimL
            If I = 4 Then
                ListaInterni.Add(S)         'Validazione ArticoliLavoro
                S = ArticoloNP(SW(A).Split(vbTab)(0))
                If S <> "" Then
                    If Not ListaNuoviPrezzi.Contains(S) Then
                        ListaNuoviPrezzi.Add(S)
                        ListaNuoviPrezzi.Add("")
                    End If
                End If
            Else
                listaCorpi.Add(S)
            End If
        Next

    End Sub

    Public Sub AttivaTimer()

        Timer1.Tag = -1
        Label1.Text = 1

    End Sub
    ''' <summary>
    ''' Returns True when no other instance runs in this session, the opposite sense of
    ''' PrevInstance.
    ''' </summary>
    Public Shared Function PrevInstanceB() As Boolean
        Dim myProc As Process = Process.GetCurrentProcess()
        For Each prc As Process In Process.GetProcesses()
            '-- Check if the process is our own --'
            If (Not myProc.Id = prc.Id) Then

                '-- Check if the process has different names --'
                '-- it will return "False" --'
                If (myProc.ProcessName.ToUpper.Equals(prc.ProcessName.ToUpper)) Then

                    '-- Check if the sessions matched --'
                    If (myProc.SessionId.ToString.ToUpper.Equals(prc.SessionId.ToString.ToUpper)) Then
                        '-- It will return "False", another instance is already running --'
                        Return False
                    End If
                End If
            End If
        Next
        '-- The application is not running!  Return true --'
        Return True
    End Function

    Public Sub UltimaVariante(ByRef A As String, Optional ByVal Cl As String = "")

        'La 1a variante presente dalla coda, altrimenti la progettazione originaria
        If Cl = "" Then Cl = MieVariabili.Cliente
        ' Walks upward through the SALs at the bottom, and the first non-SAL row ends the search
        ' with A unchanged. A SAL whose field 6 is the file name of Cl is passed over.
        For A1 As Short = FGrid1.Rows.Count - 1 To 0 Step -1
            Dim A2 As String = FGrid1.Item(1, A1).Value
            If A2.Contains("*") Then Continue For 'Computo non utilizzabile
            If Not A2.StartsWith("S") Then Exit Sub
            Dim Sp As String() = LeggeScriveFile(IO.Path.GetDirectoryName(Cl) & "\" & A2 & "_Prg", "", "R", False, System.Text.Encoding.UTF8)
            A = Sp(6)
            If Path.GetFileName(Cl) = A Then Continue For
            Exit For
        Next

    End Sub

    Public Sub CreaStringheArticoliUtilizzati()

        Dim S3 As New List(Of String)
        Dim Ind As Short
        Dim Appo As String = ""
        Dim A1 As String
        Dim A2 As String
        StU.Clear()
        SiU.Clear()
        For A3 As Short = 0 To FGrid1.RowCount - 1

            A1 = FGrid1.Item(1, A3).Value
            A2 = A1
            If A1.EndsWith("*") Then Continue For   'Computo problematico
            A1 = CartellaCorrente & "\" & A1
            ' The current estimate's own items are left out.
            If A1.ToLower = Cliente.ToLower Then Continue For       'Errore di sistema
            A1 &= "_Art"
            If Not File.Exists(A1) Then Continue For
            Dim S2() As String = LeggeScriveFile(A1, "", "R", True, Nothing) 'Non Ammette righe Vuote
            For A4 As Short = 0 To S2.Length - 1
                S2(A4) = S2(A4).Trim
                ' Short names are built so that "Progetto01" becomes "A01", "Variante02" becomes
                ' "B02" and "Sal_03" becomes "C_03". The replacement is case-sensitive and matches
                ' the form set by CartellaNuovoCompWord.
                A2 = A2.Replace("Progetto", "A")        'SOSTITUISCE
                A2 = A2.Replace("Variante", "B")
                A2 = A2.Replace("Sal", "C")
                Dim Sp1 As String() = {}
                Dim Sp As String() = S2(A4).Trim.Split(vbTab)
                ' Padding to 24 fields makes missing trailing fields Nothing rather than out of
                ' range.
                ReDim Preserve Sp(23)
                A1 = Sp(1)
                If A1.StartsWith("¶") Or A1.StartsWith("CorpiDopera¶") Then Continue For
                If A1.StartsWith("Prezzi Interni¶") Then S3 = SiU Else : S3 = StU

                ' The list holds pairs: the item key, then its sorted comma list of short names. A
                ' name already contained in the list is not added again.
                Ind = S3.IndexOf(A1)        'Articolo
                If Ind < 0 Then
                    S3.Add(A1)
                    S3.Add(A2)
                Else
                    Appo = S3(Ind + 1)
                    If Appo.Contains(A2) Then Continue For
                    Appo &= "," & A2
                    Sp = Appo.Split(",")            ' Deve riordinare l'elenco. (N1,N1,A4,B1,B1,B2,B4,B11)
                    Array.Sort(Sp)
                    Appo = ""
                    For A5 As Short = 0 To Sp.Length - 1
                        Appo &= "," & Sp(A5)
                    Next
                    S3(Ind + 1) = Appo.Substring(1)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' A returns the message, empty when editing is allowed, and Flag is set True only when editing
    ''' is blocked. The checks run in order: read-only, the caller's Flag, NumSal, then the SALs in
    ''' the folder. N counts up from the caller's value.
    ''' </summary>
    Public Sub VedeSeModificabile(ByRef A As String, ByRef Flag As Boolean, _
                                  Optional ByRef N As Short = 0)

        'Da attivare all'inizio di una delle procedure che possono modificare definitivamente il CM.
        'Flag (ByRef) DEVE DIRE SE IL CM CORRENTE È SOLO VISUALIZZABILE
        Dim KomputeW As String = A
        Dim Segue As String = ""
        A = ""

        If SoloLettura Then
            A = "¶Le modifiche NON sono possibili perchè il Computo è in SOLA LETTURA."
        ElseIf Flag Then
            A = "¶La procedura chiamante non consente modifiche."
        ElseIf NumSal > 0 Then
            A = "¶Le modifiche NON sono possibili perchè trattasi di un SAL i cui dati sono elaborati rispetto al suo Computo di Riferimento."
        Else
            Dim Lin As List(Of String)
            Dim Variante As String()
            For A1 As Short = 0 To FGrid1.Rows.Count - 1
                A = FGrid1.Item(1, A1).Value       'Nome del Computo
                If Not A.StartsWith("S") Then Continue For
                N += 1
                Dim A2 As String = FGrid1.Item(2, A1).Value
                ' N includes the starred SAL that stops the scan.
                If A.Contains("*") Then Exit For        'Computo non utilizzabile
                A2 = A2.Split(",")(0)
                If A2.StartsWith("V") Then                      ' Se è variante
                    A2 = "Variante" & A2.Substring(1)
                    ' A SAL named "Sal_03" whose description starts "V02" adds ",Variante02/03".
                    Segue = Segue & "," & A2 & "/" & A.Substring(4)
                End If
            Next
            If N = 0 Then
                A = ""
                Exit Sub
            End If

            ' With any SAL present, the official project is never editable.
            If KomputeW = ProgUfficiale Then
                A = "¶Le modifiche NON sono possibili perchè trattasi del Progetto Ufficiale e i lavori sono già in fase avanzata, come si evince dalla presenza nella cartella di n. " & N.ToString & " SAL."
            Else
                A = ""

                Lin = New List(Of String)
                If Segue = "" Then Exit Sub
                Segue = Segue.Substring(1)
                For A1 As Short = 0 To Segue.Split(",").Length - 1
                    Lin.Add(Segue.Split(",")(A1))
                Next
                For A1 As Short = 0 To Lin.Count - 1
                    ' A variant is blocked only when at least one SAL refers to it, and the
                    ' message lists those SAL numbers, e.g. "03, 04".
                    If Lin(A1).Split("/")(0) <> KomputeW Then Continue For
                    A = A & "," & Lin(A1).Split("/")(1)
                Next
                If A = "" Then Exit Sub
                A = A.Substring(1)
                Variante = A.Split(",")
                A = A.Replace(",", ", ")
                If Variante.Length = 0 Then
                    A = ""
                    Exit Sub
                End If
                A = " corrente." & "¶" & "Le modifiche NON sono possibili perchè questo computo di Variante è di riferimento per i SAL " & A
            End If
        End If
        A = "I dati relativi al Computo corrente vengono solo Visualizzati. " & A.Replace("¶", vbCrLf)
        Flag = True
    End Sub
    Private Sub PrezzariDaWeb(ByVal C() As String)
        Dim ListePrez As String = ""
        For A As Short = 1 To C.Length - 1                          'Definisce la o le liste dei Prezzari da proporre Online.
            Dim Test() As String = C(A).Split(",")                  'al momento comprende TUTTI i Prezzari
            ListaPrezzariWeb.Add(Test(0))                           'Nome Prezzario
            ListaPrezzariWeb.Add(Test(1))                           'Nome file Prezzario
            ListaPrezzariWeb.Add(Test(2))                           'Data Prezzario
        Next
        ' The result is the folder first, then a name, file and date triple for each line. Entries
        ' are appended to what the list already holds, and each line needs at least three comma
        ' fields.
        ListaPrezzariWeb.Insert(0, C(0))                            'Cartella web contenente i vari Prezzari

    End Sub

    Public Sub ComputoSoloLettura()

        'Lancia solo la procedura primaria, il resto carica automaticamente
        CartellaCorrente = Path.GetDirectoryName(Cliente)
        DatiGeneraliLegge()
        CartellaNuovoCompWord()

    End Sub

End Class
