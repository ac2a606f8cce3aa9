' Holds the program's shared state and the helper routines that read and write the per-document
' files: each "_Prg" file, the DatiGenerali file, the "0_Indice" files of each price list and the
' files of single price-list articles. Most routines take no document as argument and work on
' module-wide fields instead: Cliente, CartellaCorrente, Indice, Articolo, PzE and PrimiRighi. A
' caller must set these before the call, and many routines overwrite them as a side effect.
' Several routines keep Static caches keyed on Indice, which are reset by calling them with a
' nonzero Flag. Records are single strings split on marker characters such as "¶", "¥", "þ", "©",
' "€" and Chr(160), so a writer and the readers that split its output must keep the same layout.
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Text.RegularExpressions

Module Module1

#Region "Variabili Globali"
    ''' <summary>
    ''' Same value as the Win32 WM_CLOSE message, for use with the SendMessage declaration below.
    ''' </summary>
    Public Const WM_CLOSE As Short = &H10
    Public PrimoAvvio As Boolean = True
    Public CopiaPrezzi As String() = {"", "", ""}
    Public FaseDiAvvio As Short = 0
    Public Procedura As String = ""
    Public CartellaCorrente As String = "" 'NON TOGLIERE NULLA FINCHE NON LO LEVI ANCHE IN FORMAVVIO
    'Referenziano i DataGridView
    Friend UnitaMisura(3) As String 'MISURE ACCETTATE da COmpuTo
    'Variano durante la copia Articoli da Sorgente o durante la copia righi su Sal
    Friend numCm(2) As Short
    Friend listaCorpi As New List(Of String)
    Friend ListaCorretti As New List(Of String)
    Friend ListaInterni As New List(Of String)
    Friend ListaNuoviPrezzi As New List(Of String)
    Friend ListaPrezzari As New List(Of String)
    Friend ListaPrezzariWeb As New List(Of String)
    Friend ArticoliNonUtilizzati As String = ""

    Friend ListaPrezziInterni As String = ","
    Friend dProfessionisti(1) As String   'DatiGenerali
    Friend StringaPrimiRighiOld As String = ""
    ''' <summary>
    ''' Nine entries, indexes 0 to 8: the lines of the "_Prg" file that LeggePrimiRighi fills and
    ''' SalvaPrimiRighi writes back one per line.
    ''' </summary>
    Friend PrimiRighi(8) As String
    ''' <summary>
    ''' Two grids; ControllaCapitoli reads the cell at column 0, row 0 of the grid chosen by its
    ''' index argument.
    ''' </summary>
    Friend lstQ(1) As DataGridView

    ''' <summary>
    ''' ImportiProgettoContrattoVariante reads the amounts at indexes 0 (sicurezza) and 3
    ''' (manodopera) and the mode flags at 2 and 5; a flag of "4" skips ConIncremento.
    ''' </summary>
    Friend SM As String() 'Array stringa di sicurezza+mdOpera

    ''' <summary>
    ''' Set by DatiGeneraliLegge as the Val of dGara with "¶" removed; its sign decides whether
    ''' vRibasso raises or lowers a total.
    ''' </summary>
    Friend prcRibasso As Single 'Ribasso di gara - % ribasso bando
    Friend totOfferta As Double 'Totale lavori a corpo
    Friend crpOfferta As Double 'Totale lavori a corpo
    Friend offertaPrezzi As Boolean 'Flag di Ribasso bando

    Friend ValSic(3) As Double 'Costi Sicurezza passati dall'utente
    Friend ValMdo(3) As Double 'costi Manodopera passati dall'utente
    Friend dProgetto As String 'Dati generali
    Friend dIncrementi As String 'Dati generali
    Friend dGara As String 'Dati generali
    Friend dVerbali As String 'Dati generali
    Friend dCertificato As String 'Dati generali
    Friend ManoDoperaSi As Short 'Dati generali - Mdo inclusa nelle Tariffe
    Friend RuProcedimento As String 'Dati generali
    Friend RigoSopra As String 'Dati Generali
    Friend RigoGiù As String 'Dati Generali
    Friend ProgUfficiale As String = "" 'ridefinito da DatiGeneraliLegge() solo con file Dati Generali versione nuova
    Friend CompRiferimento As String = "" 'Riferimento informatico da incollare nella documentazione allegata ai compDiversi
    Friend CapitoliSicurezza As Double 'Dati generali
    Friend TotSalPrecedenti(4) As Double 'Array usato solo in WordDOC che lo riceve in argomento e lo passa al Report del Sal
    ''' <summary>
    ''' ImportiProgettoContrattoVariante uses index 0 as the base total of the current document and
    ''' index 1 as its total when offertaPrezzi is set.
    ''' </summary>
    Friend TotalGen(3) As Double 'Array Residuo del Mixin (Legge del Globale dal file Prg di Progetto e Varianti)
    'variano in FaseAZero
    Friend ColonnaCorrente As Short
    Friend RigoCorrente As Short

    Friend TotRibInc(,) As Double
    Friend ImportoContratto As Double

    'Variano durante la lettura delle Notazioni e delle Formule di Rinvio o il controllo dell'Intervallo di Concatenazione
    Friend vRibasso As Double
    Friend vManoDopera As Double
    Friend vSicurezza As Double
    Friend Modifiche As Boolean
    Friend ImportoProgetto As String
    Friend ImportoAcorpo As String
    'Variano all'Uscita del Dopoclick di Lista Inteni
    Friend Dgiu As Single
    'Variano con la Selezione del Tipo di Documento
    Friend MaxSLV As Short
    Friend PrimoIndice As String

    Friend StringaRif As String()
    Friend CheckRib2 As Boolean 'è già postato su ActiveSubform (se 1)
    Friend UltimoSal As Short 'Passato da ProcediBackup al Riepilogo Generale tramite ConvertiSal, primo rigo se è Progetto o Suppletiva

    'Variano solo in QuadroEconomico o DeleteSUB o SalvaSAL o GetRTFTitles

    Friend SubNum As Short 'Numero della Suppletiva usato anche per Quadro Econ, DeleteSub e SorgeVariante
    Friend SubCor As Short 'numero di Corrente di Sub- Usato anche essa per QuadroEcon - DeleteSub-SorgeVariante
    Friend Sospensioni As Short 'riga di apertura dell'ultima sospensione totale
    Friend SalRegistrati As Short 'riga del rigo in cui si è conclusa l'ultima sospensione totale dei lavori o il primo rigo del SAL in corso
    Friend IncidMS As Object
    Friend DataUltimazione As String
    Friend iStampa As Short 'Flag a movimento parlante relativo al bottone di stampa
    Friend wPrezzari As Short 'Navigazioni interna
    ''' <summary>
    ''' IncidenzeTariffa scans rows from 1 up, matching column 1 to Indice and testing column 4 for
    ''' "%".
    ''' </summary>
    Friend ElTar(,) As String 'nxDimensioneMatrice

    Public InizBl As Short
    Public FineBl As Short
    Public ModSel As Boolean
    Public UMinCorso As Boolean

    Friend ImportoExtra As String = ""
    Friend ColListaQ As Short = 8
    Friend ColListaR As Short = 24
    Friend GrRiepiloghi As New DataGridView
    Friend GrBloccoArticoli As New DataGridView
    Friend GrBloccoRighi As New DataGridView
    Friend ArcDef As Object = Application.StartupPath
    Friend DivH As Short = 3
    Friend CarR As Short = 38
    Friend VLinea(6) As Single
    Friend wCommento As Short = 314
    Friend Comp As String = ""
    Friend oldComp As String = ""
    Friend fIndex As Short = 1
    ''' <summary>
    ''' One-based positions of the last Sgn in a cell text; RigoSpeciale maps each position to a
    ''' NoEditR value.
    ''' </summary>
    Friend chrPos As Short() = {2, 7, 8, 26, 31}
    ''' <summary>
    ''' Marker inside cell texts: its last position selects the row kind in RigoSpeciale, and
    ''' ToglieSpazi leaves any text containing it untouched.
    ''' </summary>
    Friend Sgn As Char = "œ"c
    Friend cCod As Char = "¨"c
    Friend NumSal As Short = 0
    Friend SalFittizio As String = ""
    Friend CambiaTar(1) As String
    Friend PzE As String = ""
    Friend Articolo As String = ""
    Friend Indice As String = ""
    Friend ColFoglio(1, 6) As Color
    Friend ColFisse(1, 3) As Color
    Friend ListaCol As Color() = {Color.Black, Color.DarkBlue, Color.Green, Color.Azure, Color.DarkRed, Color.Fuchsia, Color.Yellow, Color.White,
                                  Color.Gray, Color.BlueViolet, Color.GreenYellow, Color.Cyan, Color.Red, Color.Fuchsia, Color.YellowGreen, Color.WhiteSmoke}
#End Region

#Region "API"
    ''' <summary>
    ''' ANSI entry point of SendMessage; hwnd is passed as a 32-bit Integer.
    ''' </summary>
    Declare Function SendMessage Lib "user32" Alias "SendMessageA" (
      ByVal hwnd As Integer, ByVal wMsg As Integer,
      ByVal Wparam As Integer, ByVal lParam As IntPtr) As Integer

    Declare Function ScrollWindowByNum Lib "user32" Alias "ScrollWindow" _
        (ByVal hwnd As Integer, ByVal XAmount As Integer, ByVal YAmount As Integer, ByVal lpRect As Integer,
          ByVal lpClipRect As Integer) As Long

    ''' <summary>
    ''' The Win32 call locks drawing of one window; passing IntPtr.Zero releases the lock.
    ''' </summary>
    Declare Function LockWindowUpdate Lib "user32" (ByVal hWndLock As IntPtr) As IntPtr

#End Region

#Region "Strutture"

    Friend Structure FormState
        Dim Deleted As Integer
        Dim Nome As String
    End Structure

#End Region

#Region "Enum"
    ''' <summary>
    ''' The implicit values run from N = 0 to ArticoloTariffa = 23 and serve as column indexes;
    ''' CampoTotale's codes "" to "sit" map to the same numbers 0 to 22.
    ''' </summary>
    Enum NomiCol 'PER L'UTILIZZO DI FirstDisplayedScrollingRowIndex DI FGRid 
        'INIZIO TUTTE LE GRIGLIE
        N
        NP
        Articolo
        PrezzoTariffa
        Capitolo
        RigoCapitolo
        UM
        Quantità
        PrezzoProgetto
        PrezzoContratto
        PrezzoAdottato
        ImportoArticolo
        ProgressivoCapitolo
        'FINE TUTTE LE GRIGLIE

        'SOLO GRIGLIA1 DI FORMAVVIO
        Nota
        'FINE GRIGLIA1 DI FORMAVVIO

        Testo
        TestoRidotto

        'INIZIO SOLO GRIGLIA1- FLV DI ARTICOLI
        Tariffa
        ArticoloRiferimento
        UmRiferimento
        MdoTariffa
        MdoProgetto
        SicTariffa
        SicProgetto

        'FINE SOLO GRIGLIA1- FLV DI ARTICOLI
        ArticoloTariffa
    End Enum

    ''' <summary>
    ''' Row kinds that RigoSpeciale tests against; No = 0 is a row without the Sgn marker.
    ''' </summary>
    Enum NoEditR 'fLV ARTICOLI GRIGLIA1
        No = 0
        Q = 1
        M = 2
        R = 3
        C = 4
        ACorpo = 5
    End Enum
#End Region

    ''' <summary>
    ''' GestioneInputGenerico has this signature; InputGenerico hands a delegate of it to
    ''' frmInputGenerico together with the control being edited.
    ''' </summary>
    Public Delegate Sub D_GestioneInputGenerico(ByVal G As DataGridView, ByVal G2 As Object)

    ''' <summary>
    ''' Writes a four-line template: code plus " 001", short text, a price line "0,00&lt;tab&gt;/ ?
    ''' --&gt; Manodopera=…% • Sicurezza=…%", and the analysis title; EstraeIncidenze and
    ''' ParametriArticolo parse the shape of that third line.
    ''' </summary>
    Public Sub NuovoArticolo(ByVal A As String)
        'Salva il file vuoto 001 della nuova voce inventata dall'Utente nella medesima cartella dei Prezzari
        Dim J As Short
        'File vuoto di inserimento Articoli personalizzati
        J = FreeFile()
        FileOpen(J, Application.StartupPath & "\Prezzari\" & Indice & "\" & A, OpenMode.Output)
        ' Runs after FileOpen, so the file keeps the name passed in A while only the first line
        ' changes; for example A = "XYZ05" with an Indice starting "§#" gives the line "Analisi05
        ' 001".
        If Indice.StartsWith("§#") Then A = "Analisi" & A.Substring(A.Length - 2)
        PrintLine(J, A & " 001")                       'Articolo
        PrintLine(J, "Testo Ridotto")                'Ridotto
        PrintLine(J, "0,00" & vbTab & "/ ? --> Manodopera=0.00% • Sicurezza=0.00%")
        PrintLine(J, "Analisi Prezzo")
        FileClose(J)
    End Sub

    ''' <summary>
    ''' Accepts "np" in any case plus a number, at most five characters in all: "np12" gives "012",
    ''' while "NP1234" and "np" alone give "".
    ''' </summary>
    Public Function ArticoloNP(ByVal A As String) As String 'STRINGA NUMERICA (no iniziale np)
        ArticoloNP = ""
        If A.ToLower.StartsWith("np") AndAlso IsNumeric(A.Substring(2)) Then
            If A.Length <= 5 Then ArticoloNP = Val(A.Substring(2)).ToString("000")
        End If
    End Function

    ''' <summary>
    ''' Same rule with the "pft" prefix and six characters at most: "pft7" gives "007".
    ''' </summary>
    Public Function ArticoloPFT(ByVal A As String) As String 'STRINGA NUMERICA (no iniziale pft)
        ArticoloPFT = ""
        If A.ToLower.StartsWith("pft") AndAlso IsNumeric(A.Substring(3)) Then
            If A.Length <= 6 Then ArticoloPFT = Val(A.Substring(3)).ToString("000")
        End If
    End Function

    Public Function DatiProgetto(ByVal Index As Short, ByVal I As Short) As String
        DatiProgetto = ""
        Select Case Index
            Case 1
                DatiProgetto = dProgetto.Split("¶")(I).Trim
            Case 21, 22
                DatiProgetto = dProfessionisti(Index - 21).Split("¶")(I)
        End Select
    End Function

    ''' <summary>
    ''' Builds in Lst (ByRef, always replaced) the sorted names of documents listed in column 1 of
    ''' FormAvvio.FGrid1, plus one "(nuovo)" entry for the first free Progetto number and/or
    ''' Variante number, and copies them into FGrid2. tipoComp "P" or "V" restricts both the
    ''' existing and the new entries to that kind, while "" allows both.
    ''' </summary>
    Public Sub PopolaGriglia2(Optional FGrid2 As DataGridView = Nothing, Optional ByRef Lst As List(Of String) = Nothing, Optional tipoComp As String = "")
        'se FGrid2 è VuotO o non passato viene popolata un'ampia tabella che può contenere Estratti sia
        'di Progetto che di Varianti.
        Dim SourceGrid As DataGridView = FormAvvio.FGrid1

        ' With no grid passed, a private grid is created so the rows can still be added; only Lst
        ' then reaches the caller.
        If FGrid2 Is Nothing Then FGrid2 = New DataGridView : FGrid2.AllowUserToAddRows = True : FGrid2.ColumnCount = 1
        FGrid2.Rows.Clear()
        Dim SP As String = ","
        Dim SV As String = ","
        Dim SX As String = ","
        If SourceGrid.Rows.Count = 0 Then Exit Sub 'Stringa FGrid2 necessaria sia in FGrid1 sia in EstrattoFileCorrente

        ' Names are shortened to first letter plus last two characters, so "Progetto01" becomes
        ' "P01" and can be compared with the "P"/"V" + two-digit keys built in the loop below.
        Lst = New List(Of String) : Lst.Clear()
        Dim G1 As New List(Of String)
        Dim G2 As New List(Of String)
        Dim nD, nD2 As Short

        Dim Text As String
        Dim Nmro As String

        Dim c, MinC As Short
        For c = 0 To SourceGrid.Rows.Count - 1
            Text = SourceGrid.Item(1, c).Value
            Nmro = Text.Substring(0, 1) & Text.Substring(Text.Length - 2)

            If Not Text.StartsWith("S") Then 'ESCLUDE LE SOSPENSIONI
                ' A row marked "X" in column 0 is put first and is not filtered by tipoComp.
                If SourceGrid.Item(0, c).Value = "X" Then
                    Lst.Insert(0, Nmro)
                Else
                    If tipoComp = "P" And Text.StartsWith("V") Then Continue For
                    If tipoComp = "V" And Text.StartsWith("P") Then Continue For
                    Lst.Add(Nmro) 'Aggiunge alla lista i progetti inclusi. Escluso il Corrente se non immesso in file.
                End If
            Else
                ' For an "S" row, the first three characters of column 2 name the document it
                ' refers to; that key is dropped from Lst only when found past index 0.
                Text = SourceGrid.Item(2, c).Value
                Text = Text.Substring(0, 3)
                MinC = Lst.IndexOf(Text)
                If MinC > 0 Then Lst.Remove(Text)
            End If
        Next

        nD = 0 : nD2 = 0
        G1.Sort()
        G2.Sort()

        ' The flags start True for the kind tipoComp excludes, so the loop searches only for the
        ' allowed kind; for tipoComp "" both start False.
        Dim PrCorr As Boolean = tipoComp = "V"
        Dim VvCorr As Boolean = tipoComp = "P"
        Dim Pr, Vr As Object
        Dim p As Short
        ' Finds the lowest number not yet used for each kind. Example with Lst = {P01, P02, V01}
        ' and tipoComp "": at p=2 "V02 (nuovo)" is added, and at p=3 "P03 (nuovo)" is added and
        ' both flags are set, which exits.
        For p = 1 To 99
            Pr = "P" & p.ToString("00")
            Vr = "V" & p.ToString("00")
            If PrCorr And VvCorr Then Exit For
            If (tipoComp = "P" Or tipoComp = "") And Not PrCorr Then
                MinC = Lst.IndexOf(Pr)
                If MinC < 0 Then
                    ' The "(nuovo)" text makes this entry differ from later IndexOf keys, but the
                    ' flag stops further additions of this kind anyway.
                    Lst.Add(Pr + " (nuovo)") : PrCorr = True
                    Pr = Pr.substring(1)
                    If VvCorr Then Exit For
                End If
                If tipoComp = "P" Then Continue For
            End If
            If (tipoComp = "V" Or tipoComp = "") And Not VvCorr Then
                MinC = Lst.IndexOf(Vr)
                If MinC < 0 Then
                    Lst.Add(Vr + " (nuovo)") : VvCorr = True
                Else
                    Continue For
                End If
            Else
                Continue For
            End If
        Next
        ' Drops whatever sits at index 0 before sorting; when a row was marked "X", that is the
        ' entry inserted there.
        Lst.RemoveAt(0) 'Elimina la voce vuota
        Lst.Sort()

        'Aggiunge gli elementi in FGrid2
        Dim t As Short
        ' Replace changes every "P" or "V" in the entry, so "P03 (nuovo)" becomes "Progetto03
        ' (nuovo)"; Lst keeps these long names for the caller.
        For t = 0 To Lst.Count - 1
            If Lst(t).StartsWith("P") Then
                Lst(t) = Lst(t).Replace("P", "Progetto")
                If FGrid2 IsNot Nothing Then FGrid2.Rows.Add(Lst(t))
            End If
            If Lst(t).StartsWith("V") Then
                Lst(t) = Lst(t).Replace("V", "Variante")
                If FGrid2 IsNot Nothing Then FGrid2.Rows.Add(Lst(t))
            End If
        Next

    End Sub

    ''' <summary>
    ''' Earlier variant of PopolaGriglia2. Project rows go straight to FGrid2 and G1, variant rows
    ''' to G2, and then one new Progetto and one new Variante number are appended; Lst ends as G1
    ''' followed by G2.
    ''' </summary>
    Public Sub PopolaGriglia2old(Optional FGrid2 As DataGridView = Nothing, Optional ByRef Lst As List(Of String) = Nothing)
        'se FGrid2 è VuotO o non passato viene popolata un'ampia tabella che può contenere Estratti sia
        'di Progetto che di Varianti.
        Dim SourceGrid As DataGridView = FormAvvio.FGrid1

        If FGrid2 Is Nothing Then FGrid2 = New DataGridView : FGrid2.AllowUserToAddRows = True : FGrid2.ColumnCount = 1
        FGrid2.Rows.Clear()
        Dim SP As String = ","
        Dim SV As String = ","
        Dim SX As String = ","
        If SourceGrid.Rows.Count = 0 Then Exit Sub 'Stringa FGrid2 necessaria sia in FGrid1 sia in EstrattoFileCorrente

        Lst = New List(Of String) : Lst.Clear()
        Dim G1 As New List(Of String)
        Dim G2 As New List(Of String)
        Dim cP, cV As Short

        Dim d As Short
        Dim Text, Text2 As String
        ' Walks up from the last row while rows start with "S" and collects in SX, as ",nn,", the
        ' variants named in column 2 of those rows; those variants are neither listed nor reused
        ' as new numbers.
        For d = SourceGrid.Rows.Count - 1 To 0 Step -1
            Text = SourceGrid.Item(1, d).Value
            Text2 = SourceGrid.Item(2, d).Value
            If Not Text.StartsWith("S") Then Exit For
            If Text2.StartsWith("V") Then SX = SX & Text2.Substring(1, 2) & ","
        Next

        'Selezioniamo tutti i progetti, l'ordine è totalmente ininfluente
        Dim c As Short
        For c = 0 To SourceGrid.Rows.Count - 1
            Dim Text1 As String = SourceGrid.Item(0, c).Value
            Text = SourceGrid.Item(1, c).Value
            If Text.StartsWith("P") And Text1 <> "X" Then
                FGrid2.Rows.Add(Text)
                G1.Add(Text)
            End If
            ' A project marked "X" is still listed when numCm(2) is 0.
            If Text.StartsWith("P") And Text1 = "X" And numCm(2) = 0 Then
                FGrid2.Rows.Add(Text)
                G1.Add(Text)
            End If
            If Text.StartsWith("P") Then
                Text = Text.Substring(Text.Length - 2)
                SP = SP & Text & ","
            End If
            ' Text was cut to its last two characters in the block above for project rows, so only
            ' variant rows reach here.
            If Text.StartsWith("V") Then
                Dim Sj As String = Text.Substring(Text.Length - 2)
                Text1 = "," & Sj & ","
                If Not SX.Contains(Text1) Then G2.Add(Text) : SV = SV & Sj & ","
            End If
        Next

        cP = 0 : cV = 0
        G1.Sort() : G2.Sort()
        Dim Pr As Object
        Dim p As Short
        ' The ",nn," keys let Contains test whole numbers: ",01," does not match inside ",10,".
        ' The new project row is inserted at the top of FGrid2 but appended at the end of G1,
        ' after the sort.
        For p = 1 To 99
            Pr = "," & p.ToString("00") & ","
            If cP = 0 And Not SP.Contains(Pr) Then
                cP = 1
                FGrid2.Rows.Insert(0, "Progetto" & p.ToString("00") & " (nuovo)") : G1.Add("Progetto" & p.ToString("00") & " (nuovo)")
            End If
            If cV = 0 And Not SV.Contains(Pr) And Not SX.Contains(Pr) Then
                cV = 1
                G2.Add("Variante" & p.ToString("00") & " (nuovo)")
            End If
            If cP + cV = 2 Then Exit For
        Next

        Dim g As Short
        For g = 0 To G1.Count - 1
            Lst.Add(G1(g))
        Next
        For g = 0 To G2.Count - 1
            Lst.Add(G2(g))
        Next

    End Sub

    ''' <summary>
    ''' Writes the "_Prg" file of Cl, or of Cliente when Cl is empty, from PrimiRighi.
    ''' </summary>
    Public Sub SalvaPrimiRighi(Optional F As String = "", Optional Cl As String = "")
        'Salva i valori di Variabile globale PrimiRighi.
        'salva solo items modificati se passato ad F una stringa di selezione
        If Cl = "" Then Cl = Cliente
        Dim PR() As String = {}
        Dim o As String
        Dim p As Short
        If F = "" Then
            PR = PrimiRighi
        Else
            ' F is a comma list of indexes; with F = "2,5" the file is read first and only entries
            ' 2 and 5 are replaced from PrimiRighi, the rest keep their stored text.
            F = "," & F & ","
            PR = LeggeScriveFile(Cl & "_Prg", "", "R", False, System.Text.Encoding.UTF8)
            For p = 0 To PR.Length - 1
                If F.Contains("," & p.ToString & ",") Then
                    PR(p) = PrimiRighi(p)
                End If
            Next
        End If
        o = ""
        For p = 0 To PR.Length - 1
            o &= vbCrLf & PR(p)
        Next
        ' Entries are joined with CRLF and the result is trimmed, which removes the leading line
        ' break and any empty trailing entries.
        LeggeScriveFile(Cl & "_Prg", o.Trim, "W", True, Nothing)
    End Sub

    ''' <summary>
    ''' Returns the folder part including the final backslash, or "" when the path has no backslash.
    ''' </summary>
    Public Function DirClient(Optional ByVal Cl As String = "") As String
        If Cl = "" Then Cl = Cliente
        DirClient = Left(Cl, InStrRev(Cl, "\"))
    End Function

    ''' <summary>
    ''' Returns True only when the row kind in A matches En. Position 7 (chrPos(1)) matches no kind,
    ''' and a text without Sgn counts as No, or as ACorpo if it contains Chr(16).
    ''' </summary>
    Public Function RigoSpeciale(ByVal En As NoEditR, ByVal A As String) As Boolean
        'Controlla le celle in input verificando se nel campo è stato inserito il
        'carattere speciale e restituisce un valore Booleano per Abilitare
        'o meno la modifica di celle con Codici Articoli specifici

        If A Is Nothing Then A = ""
        ' LastIndexOf is zero-based, so adding 1 gives the one-based position, and 0 when Sgn is
        ' absent; "Aœ…" gives 2, which is chrPos(0), so Q.
        Dim I As Short = A.LastIndexOf(Sgn) + 1
        RigoSpeciale = False
        With A
            Select Case I
                Case 0 : RigoSpeciale = En = NoEditR.No : If .Contains(Chr(16)) Then RigoSpeciale = En = NoEditR.ACorpo
                Case chrPos(0) : RigoSpeciale = En = NoEditR.Q
                Case chrPos(1)
                Case chrPos(2) : RigoSpeciale = En = NoEditR.M
                Case chrPos(3) : RigoSpeciale = En = NoEditR.R
                Case chrPos(4) : RigoSpeciale = En = NoEditR.C
            End Select
        End With
    End Function

    ''' <summary>
    ''' Loads the RTF resource named "Selezione1" from this assembly into frmRTF and shows it
    ''' modally; ShowDialog returns when the form is closed.
    ''' </summary>
    Public Sub HelpProcedure(ByVal T As String, Optional ByVal B As String = "")
        '1_Tariffe e Image Viewer
        '2_Tariffe e Internet Explorer
        '3_Prezzari e File csv
        '4_Prezzari e File.Text

        Dim rm As New Resources.ResourceManager("CompWord.Resources", System.Reflection.Assembly.GetExecutingAssembly)
        frmRTF.Rtf1.Rtf = rm.GetObject("Selezione1") 'testo in formato Rtf)
        frmRTF.ShowDialog()
    End Sub

    ''' <summary>
    ''' Example: "dell''ARTE. 2" ends as "Dell'Arte.", with repeated apostrophes collapsed, the
    ''' digit dropped and the words capitalised.
    ''' </summary>
    Public Sub AggiustaNomi(ByRef A As String)
        'Rimuove i caratteri non alfanumerici e converte in MixedCase la Lettera Dopo Spazio - Apostrofo
        If A Is Nothing Then Exit Sub
        If A.Trim = "" Then Exit Sub
        A = Regex.Replace(A, "'+", "'")
        ' Dots and apostrophes are turned into the placeholders "999"/"888" so they survive the
        ' next regex, which strips every character that is not a word character, whitespace or
        ' "^".
        A = A.Replace(".", "999 ")
        A = A.Replace("'", "888 ")
        A = Regex.Replace(A, "[^\w^\s]", "")
        A = A.Replace("999", ". ")
        A = A.Replace("888", "' ")
        ' Digits are removed only after the placeholders are turned back, otherwise this step
        ' would erase them.
        A = Regex.Replace(A, "[\d]", "")
        A = Regex.Replace(A, "\s+", " ")
        Dim ArrS() As String = A.Trim.ToLower.Split(" ")
        Dim StrResult As String = ""
        Dim I As Short
        For I = 0 To ArrS.Length - 1
            A = ArrS(I)
            If A = "" Then Continue For
            StrResult &= " " & A.Substring(0, 1).ToUpper
            If A.Length > 1 Then StrResult &= A.Substring(1)
        Next
        ' Each split word is capitalised, so "' " is joined back: "dell' arte" becomes "Dell'Arte"
        ' rather than "Dell' Arte".
        A = StrResult.Replace("' ", "'").Trim
    End Sub

    ''' <summary>
    ''' Since A is ByRef, a failed match clears the caller's variable as well as the returned value.
    ''' </summary>
    Function VerificaEMail(ByRef A As String) As String
        Dim pattern As String = "^([\w-\.]+)@((\[[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.)|(([\w-]+\.)+))([a-zA-Z]{2,4}|[0-9]{1,3})(\]?)$"
        If Not Regex.IsMatch(A, pattern) Then A = ""
        Return A
    End Function

    Function VerificaCodice(ByRef A As String)
        ' Three digits, one letter, six digits; the pattern is anchored only at the start, so
        ' longer strings beginning this way also pass.
        Dim pattern As String = "^\d{3}[A-Za-z]\d{6}"
        If Not Regex.IsMatch(A, pattern) Then A = ""
        Return A
    End Function

    ''' <summary>
    ''' Returns Cliente without the "[Solo Lettura]" tag and anything after it, trimmed.
    ''' </summary>
    Function cLsL() As String
        If Cliente = "" Then
            Return ""
        Else
            cLsL = Cliente
            Dim I As Short = Cliente.IndexOf("[Solo Lettura]")
            If I >= 0 Then cLsL = Cliente.Substring(0, I)
            Return cLsL.Trim
        End If
    End Function

    ''' <summary>
    ''' Fills Pr from the "_Prg" file when it exists; otherwise it reads the older layout from file
    ''' number Fl, which the caller must have opened, or from path S, which this routine opens and
    ''' closes itself.
    ''' </summary>
    Sub LeggePrimiRighi(ByVal Fl As Short, ByRef Pr() As String, Optional S As String = "")

        ' With S given, the passed Fl is replaced by a new file number.
        If S <> "" Then Fl = FreeFile() : FileOpen(Fl, S, OpenMode.Input)
        ReDim Pr(PrimiRighi.Length - 1)
        Dim Rg As Short = 0
        Dim K As Short
        Dim S1 As String = ""
        Dim S2, S3, S4 As String
        ' The file, read as UTF-8, replaces the array as a whole, so Pr takes the file's line
        ' count rather than PrimiRighi's length.
        If File.Exists(Cliente & "_Prg") Then
            Pr = LeggeScriveFile(Cliente & "_Prg", "", "R", False, System.Text.Encoding.UTF8)
        Else  'È IL VECCHIO FORMATO
            Pr(0) = LineInput(Fl)
            ' A first line already holding "¶" is the intermediate layout: the next lines are read
            ' as they are, trimmed.
            If Pr(0).Contains("¶") Then
                For Rg = 1 To PrimiRighi.Length - 1
                    Pr(Rg) = LineInput(Fl).Trim
                Next
            Else 'Stringa Old
                ' Oldest layout: its first line becomes Pr(1) and Pr(0) is rebuilt below.
                Pr(1) = Pr(0) : Pr(0) = ""
                For Rg = 2 To 5
                    Pr(Rg) = LineInput(Fl)
                Next
                S1 = Pr(4)
                Rg = InStr(S1, "*")
                If Rg > 0 And InStr(S1, "%") = 0 And InStr(S1, "/") = 0 Then
                    Pr(4) = Left(S1, Rg)
                    S1 = Mid(S1, Rg + 1)
                    If InStr(S1, "/") = 0 And Val(S1) > 1 Then
                        S1 = Format(Val(S1) + 2, "")
                    End If
                    Pr(4) = Pr(4) & "/" & S1
                End If
                ' Splits a "a/b" in Pr(5) into Pr(5) and Pr(6); at K = 6 only the part before "/"
                ' is kept. The loop stops at the first entry without "/".
                For K = 5 To 6
                    S1 = Pr(K)
                    Rg = InStr(S1, "/")
                    If Rg = 0 Then Exit For
                    Pr(K) = Left(S1, Rg - 1)
                    If K < 6 Then Pr(K + 1) = Mid(S1, Rg + 1)
                Next
                ' Text from "SF" on is moved out of Pr(1) and later joined to Pr(0) after "¶".
                Rg = InStr(Pr(1), "SF")
                S2 = "" : If Rg > 0 Then S2 = Mid(Pr(1), Rg) : Pr(1) = Left(Pr(1), Rg - 1)
                S3 = Pr(1)
                ' The single character after Chr(1) is the value kept in Pr(0); a missing or zero
                ' value becomes "2".
                Rg = InStr(S3, Chr(1))
                If Rg > 0 Then
                    Pr(1) = Left(S3, Rg - 1) : Pr(0) = Mid(S3, Rg + 1, 1)
                End If
                If Val(Pr(0)) = 0 Then Pr(0) = "2" 'errore in precedenti versioni
                Pr(0) = Pr(0) & "¶" & S2
                If Pr(1).StartsWith("|") Then Pr(1) = Pr(1).Substring(1)
                Pr(1) = Pr(1).Replace(vbTab, "¶")
                Pr(3) = Pr(3).Replace(Chr(1), "¶") : Pr(3) = Pr(3).Replace("/", "")
                ' With no separators, Pr(3) gets "¶¶¶¶", five empty fields.
                If Not Pr(3).Contains("¶") Then Pr(3) = "¶¶¶¶"

                'AGGIUNTA DEI VALORI CON SEPARATORI (¶)
                S3 = Pr(4).Replace("*", "") : S4 = "" : S1 = ""
                Rg = S3.IndexOf("-")
                If S3.Contains("-") Then S1 = S3.Split("-")(0) : S3 = S3.Split("-")(1)
                If S3.Contains("^") Then S4 = S3.Split("^")(1) : S3 = S3.Split("^")(0)
                S2 = S1
                ' Converts Pr(4), "base-first^second" with "*" removed, into "base" plus two
                ' fields, one for each part. A percent part becomes "¶amount¥pct¥5", the amount
                ' being base×pct/100 formatted with sDecim/nfi. Any other part becomes
                ' "¶value¥¥(n−1)", where n is the number after "/" and is 5 when there is none.
                ' Example: "100/5" gives "¶100¥¥4¶¥¥4".
                For K = 1 To 2
                    If S3.Contains("%") Then
                        S3 = S3.Replace("%", "")
                        S2 &= "¶" & (Val(S2) * Val(S3) / 100).ToString(sDecim, nfi)
                        S2 &= "¥" & S3 & "¥5"
                    Else
                        If S3 = "/" Then S3 = ""
                        If Not S3.Contains("/") Then S3 = "/5"
                        S2 &= "¶" & (S3.Split("/")(0)) & "¥¥"
                        Rg = Val(S3.Split("/")(1)) - 1
                        S2 &= Rg.ToString
                    End If
                    S3 = S4
                Next
                Pr(4) = S2

                Pr(7) = ""
                S1 = LineInput(Fl)
                'INPUT LIBERO COME CORPO D'OPERA DI PRECEDENTI VERSIONI

                If S1.Length > 5 Then Pr(7) = S1.Substring(5)
                ' The next line supplies Pr(7) from its sixth character on, and its fifth
                ' character is added to Pr(0), "3" when the line is shorter.
                If S1.Length > 4 Then S1 = S1.Substring(4, 1) Else S1 = "3"
                Pr(0) &= "¶" & S1
                Pr(8) = "¥"
            End If
        End If

        ' Closes only a file this routine opened; a caller-supplied Fl stays open.
        If S <> "" Then FileClose(Fl)
    End Sub

    ''' <summary>
    ''' The comparison is case-sensitive and uses only the text before the first "þ"; a text without
    ''' "þ" is never a heading of this kind.
    ''' </summary>
    Public Function LavoriACorpo(ByVal A As String) As Boolean
        'una riga di sottogruppo a Corpo è una sottorubrica contenente espressamente le Parole LAVORI A CORPO
        If A Is Nothing Then A = ""
        If Not A.Contains("þ") Then Return False
        LavoriACorpo = A.Split("þ")(0).Trim = "LAVORI A CORPO"
    End Function

    ''' <summary>
    ''' The file name is lowercased; "SAL_03" gives 3, and any name not starting with "sal_" gives
    ''' 0.
    ''' </summary>
    Public Function VedeSAL(Optional ByVal C As String = "") As Short
        'Restituisce il Numero di SAL di un documento di SAL. C non Passato Opera su  Variabile generica Cliente
        If C = "" Then C = Cliente
        C = Path.GetFileName(C).ToLower

        VedeSAL = 0
        If C.StartsWith("sal_") Then VedeSAL = Val(C.Substring(C.Length - 2))
    End Function

    Public Sub ImportoGruppoSic(ByRef C As String)
        C = Formatta(CapitoliSicurezza, "", "")
    End Sub

    Public Function DirClientOld(Optional ByVal Cl As String = "") As String
        If Cl = "" Then Cl = Cliente
        DirClientOld = Left(Cl, InStrRev(Cl, "\"))
    End Function

    ''' <summary>
    ''' Returns the trimmed text of cell (column for code C, row I) of Grd, or of GrRiepiloghi when
    ''' Grd is Nothing. A code not listed leaves column 0, the same as "", and "ai" means the last
    ''' column.
    ''' </summary>
    Public Function CampoTotale(ByVal I As Short, ByVal C As String, Optional ByVal Grd As DataGridView = Nothing) As String
        Dim Col As Short
        If Debugger.IsAttached Then Debugger.Break()
        ' Row 0 is never read; I = 0 always gives "".
        If I = 0 Then Return ""
        If Grd Is Nothing Then Grd = GrRiepiloghi
        Select Case C
            Case "" : Col = 0
            Case "np" : Col = 1
            Case "ar" : Col = 2
            Case "pt" : Col = 3
            Case "ca" : Col = 4
            Case "ic" : Col = 5
            Case "um" : Col = 6
            Case "qt" : Col = 7
            Case "pu" : Col = 8
            Case "puc" : Col = 9
            Case "prz" : Col = 10
            Case "tp" : Col = 11
            Case "pc" : Col = 12
            Case "nt" : Col = 13
            Case "ts" : Col = 14
            Case "tsc" : Col = 15
            Case "ta" : Col = 16
            Case "rif" : Col = 17
            Case "umrif" : Col = 18
            Case "ma" : Col = 19
            Case "si" : Col = 20
            Case "mat" : Col = 21
            Case "sit" : Col = 22
            Case "ai" : Col = Grd.ColumnCount - 1
        End Select
        Try
            Dim s As String = ""
            If Not Grd.Item(Col, I).Value Is Nothing Then s = CStr(Grd.Item(Col, I).Value)
            CampoTotale = s.Trim
        Catch ex As Exception
            Dim tot As Short = Grd.RowCount
            Dim tix As Short = Grd.ColumnCount
            CampoTotale = ""
        End Try
    End Function

    ''' <summary>
    ''' A is a fixed-width record padded to 40 characters. Field "n" is 4 characters at position 3,
    ''' "c" is 4 at 7 and "q" is 20 at 21, while "u" always returns "". V = "§" reads the field; any
    ''' other V writes it into A.
    ''' </summary>
    Public Function FunzioniRif(ByRef A As String, ByVal T As String, Optional ByVal V As String = "§") As String

        ' Space with a negative count throws, so A must not be longer than 40 characters, and a
        ' written V not longer than its field.
        Dim p As String = A & Space(40 - Len(A))
        Dim TRF As Short, RPL As Short
        Select Case T
            Case "n" : TRF = 3 : RPL = 4
            Case "c" : TRF = 7 : RPL = 4
            Case "u" : TRF = 11 : RPL = 10 : Return ""
            Case "q" : TRF = 21 : RPL = 20
        End Select

        If Trim(V) = "§" Then
            V = Trim(Mid(p, TRF, RPL))
            ' Field "c" is stored with a leading "/", which the write branch adds and the read
            ' branch drops.
            If T = "c" Then V = Mid(V, 2)
            FunzioniRif = V
        Else
            V = Trim(V)
            If T = "c" Then V = "/" & V
            V &= Space(RPL - Len(V))
            ' The Mid statement overwrites the field in place; example: A = "", T = "n", V = "12"
            ' leaves A as "12" once trimmed.
            Mid(p, TRF, RPL) = V
            A = p.Trim
            FunzioniRif = ""
        End If
    End Function

    Public Sub ImpostaColoriFoglio()
    End Sub

    Public Function PgI(Optional J1 As Short = -1, Optional J2 As Short = -1) As Single
        Return Nothing
    End Function

    Public Sub IndiceTariffa(ByRef I As Double, Optional ByVal Flag As Short = 0, Optional ByRef J As Double = 0.0)
        Static TarVecchia As String
        Static TarNuova As Double
        Static TarNutMe As Double

        If Flag Then
            TarVecchia = ""
            IncidenzeTariffa(-1)
        Else
            I = 1
            If Indice = "A" Then
                TarVecchia = ""
            ElseIf Indice = "NP da Tariffe" Then
                TarVecchia = ""
            Else
                ' For an empty Indice, "Prezzi Interni" or "CorpiDopera" the cache is cleared; J
                ' becomes 1936.27 when Moneta is "Lire" and is left as passed otherwise.
                If Indice = "NP da Tariffe" Or Indice = "" Or Indice = "Prezzi Interni" Or Indice = "CorpiDopera" Then
                    If Moneta = "Lire" Then J = 1936.27
                    TarVecchia = ""
                    TarNutMe = 0
                Else
                    If Indice = TarVecchia Then
                        I = TarNuova
                        J = TarNutMe
                    Else
                        TarVecchia = Indice
                        TarNuova = I : TarNutMe = J
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Tells whether the price list in Indice has "%" in column 4 of its ElTar row, remembering the
    ''' answer for the last Indice so the table is scanned only when Indice changes.
    ''' </summary>
    Public Function IncidenzeTariffa(Optional ByVal Flag As Short = 0) As Boolean
        Static IndiceVecchio As String
        Static FlagTariffa As Boolean
        If Flag Then
            IndiceVecchio = ""
            IncidenzeTariffa = False
        ElseIf Indice.StartsWith("§") Or Indice = "" Or Indice = "Prezzi Interni" Or Indice = "CorpiDopera" Then
            IncidenzeTariffa = False
        Else
            If Indice = IndiceVecchio Then
                IncidenzeTariffa = FlagTariffa
            Else
                IndiceVecchio = Indice
                IncidenzeTariffa = False
                FlagTariffa = False
                Dim Y As Short
                ' ElTar must be allocated; the match ignores case and the spaces around column 1,
                ' and an Indice with no row gives False.
                For Y = 1 To UBound(ElTar, 1)
                    If LCase(IndiceVecchio) = LCase(Trim(ElTar(Y, 1))) Then
                        If ElTar(Y, 4) = "%" Then
                            FlagTariffa = True
                            IncidenzeTariffa = True
                        End If
                        Exit Function
                    End If
                Next
                IncidenzeTariffa = False
            End If
        End If
    End Function

    ''' <summary>
    ''' The file name is lowercased; "v…" gives "variante", "s…" gives "sal" because the second test
    ''' overrides the first, and anything else "progetto".
    ''' </summary>
    Public Function TipoFile(Optional ByVal Cl As String = "") As String
        If Cl = "" Then Cl = Cliente
        Dim F As String = Path.GetFileName(Cl).ToLower
        TipoFile = "progetto" 'carattere p
        If F.StartsWith("v") Or F.StartsWith("s") Then TipoFile = "variante"
        If F.StartsWith("s") Then TipoFile = "sal"
    End Function

    ''' <summary>
    ''' Splits a title of the form group Chr(160)"/" subgroup Chr(160)"/" title "þ" …"©"corpo.
    ''' Example: "G"Chr(160)"/S"Chr(160)"/T þx©K" gives G = "G", Sg = "S", C = "T " and Corpo = "K".
    ''' </summary>
    Public Sub ScomponeTitolo(ByRef G As String, ByRef Sg As String, ByRef C As String, Optional ByRef Corpo As String = "")
        If Not C.Contains(Chr(160)) Then Exit Sub
        ' A text without Chr(160) is left unchanged; the appended "þ" makes Pz(1) exist even when
        ' no "þ" was present.
        If Not C.Contains("þ") Then C &= "þ"
        C = C.Replace(Chr(160) & "/", "¶")
        G = "" : Sg = ""
        Dim Pz() As String = C.Split("þ")
        Dim Art() As String
        Art = Pz(0).Split("¶")
        ' Pads the parts to three; a group or subgroup that still carries Chr(160) is left empty.
        ReDim Preserve Art(2)
        If Not Art(0).Contains(Chr(160)) Then G = Art(0)
        If Not Art(1).Contains(Chr(160)) Then Sg = Art(1)
        C = Art(2)

        Dim Ar As String = Pz(1)
        If Not Ar.Contains("©") Then Exit Sub
        Corpo = Ar.Split("©")(1)
    End Sub

    Public Sub ControllaCapitoli(ByRef I As Short, ByVal B As String, ByVal Flag As Boolean)
        Static CorpoOpera As Boolean

        ' A later call with Flag True, after a "c" match, shows the notice once and clears the
        ' flag; with the flag clear it runs the checks like any other call.
        If Flag And CorpoOpera Then
            MsgBox("Le voci di computo componenti i Corpi d'Opera sono state ignorate perchè questi ultimi verranno elencati, nel Capitolato Speciale d'Appalto, in una lista separata, con relativi importi e incidenze percentuali.")
            CorpoOpera = False
        Else
            Dim C As String = lstQ(I)(0, 0).Value
            If B.Contains("s") Then
                If LavoriACorpo(C) Then I = 0 : Exit Sub 'CASELLA BIANCA PER LE LISTE DI TUTTI I CAPITOLI
            End If
            If B.Contains("c") Then
                If C.Contains("©") Then
                    If Debugger.IsAttached Then Debugger.Break()
                    I = 0
                    CorpoOpera = True
                End If
            End If
        End If
    End Sub

    Public Sub ImportiProgettoContrattoVariante(ByRef Tp As Double, ByRef Tc As Double, ByRef Tv As Double, ByRef S As Double, ByRef M As Double, Optional ByVal V As String = "")
        'Restituisce Variabili globali, Letto il file Prg 
        Dim Prg As String()
        Dim TotPrg As String()
        Dim Pr As String = CartellaCorrente & "\" & ProgUfficiale
        If V <> "" Then Pr = CartellaCorrente & "\" & V
        Prg = LeggeScriveFile(Pr & "_Prg", "", "R", False, System.Text.Encoding.UTF8)
        ' Fields: 0 is the total, 1 the offer total, 2 and 3 the sicurezza and manodopera entries,
        ' each "amount¥…¥mode"; mode "4" means the amount is taken without ConIncremento.
        TotPrg = Prg(4).Split("¶")

        Tp = ConIncremento(Val(TotPrg(0)), True)
        Tc = Tp
        S = Val(TotPrg(2).Split("¥")(0))
        M = Val(TotPrg(3).Split("¥")(0))
        If Not ManoDoperaSi Then M = 0
        If TotPrg(2).Split("¥")(2) <> "4" Then S = ConIncremento(S, True)
        If TotPrg(3).Split("¥")(2) <> "4" Then M = ConIncremento(M, True)

        If Not offertaPrezzi Then
            ' vRibasso is added, so the sign of prcRibasso decides the direction: Tc = 100000, S =
            ' 2000, M = 0 and prcRibasso = −10 give vRibasso = −9800 and Tc = 90200. It also
            ' updates the global vRibasso.
            vRibasso = (Tc - S - M) * prcRibasso / 100
            Tc += vRibasso
        Else
            ' In offer mode the offered amount from field 1 is used, and S and M are added back to
            ' it.
            Tc = Val(TotPrg(1)) + S + M
        End If

        If V <> "" Then Exit Sub
        ' From here the current document's values replace S and M, using the same rules as for the
        ' project.
        S = Val(SM(0))
        M = Val(SM(3))
        Tv = ConIncremento(TotalGen(0), True)
        If Not ManoDoperaSi Then M = 0
        If SM(2) <> "4" Then S = ConIncremento(S, True)
        If SM(5) <> "4" Then M = ConIncremento(M, True)

        If Not offertaPrezzi Then
            vRibasso = (Tv - S - M) * prcRibasso / 100
            Tv += vRibasso
        Else
            Tv = TotalGen(1) + S + M
        End If
    End Sub

    ''' <summary>
    ''' Line order must match DatiGeneraliSalva: 0 is the official project, then dProgetto,
    ''' dIncrementi, dGara, the two professional blocks, dVerbali, RigoSopra, RigoGiù,
    ''' RuProcedimento, dCertificato, ManoDoperaSi.
    ''' </summary>
    Public Sub DatiGeneraliLegge()
        Dim Fl As Short
        Dim DatiGenerali() As String
        Dim Dg As String = CartellaCorrente & "\" & "DatiGenerali"
        Fl = FreeFile()
        DatiGenerali = LeggeScriveFile(Dg, "", "R", False, Nothing)
        ' Padding to 13 entries lets an older, shorter file load; the Nothing entries are turned
        ' into "" below.
        ReDim Preserve DatiGenerali(12)
        Dim N As String = ""
        If DatiGenerali(0) <> "" Then N = DatiGenerali(0).ToLower.Substring(1)
        ' "P" is rebuilt from the second character on: a stored "p01" or "P01" gives "P01", and an
        ' empty line gives "".
        ProgUfficiale = "" : If N <> "" Then ProgUfficiale = "P" & DatiGenerali(0).ToLower.Substring(1)
        Dim I As Short
        For I = 1 To DatiGenerali.Length - 1
            If DatiGenerali(I) Is Nothing Then DatiGenerali(I) = ""
        Next
        dProgetto = DatiGenerali(1)
        dIncrementi = DatiGenerali(2)
        dGara = DatiGenerali(3)
        ' Val stops at the first non-numeric character, so an offer string starting "offerta"
        ' gives 0.
        prcRibasso = Val(dGara.Replace("¶", ""))
        offertaPrezzi = dGara.StartsWith("offerta")
        dProfessionisti(0) = DatiGenerali(4)
        dProfessionisti(1) = DatiGenerali(5)
        dVerbali = DatiGenerali(6)
        RigoSopra = DatiGenerali(7)
        RigoGiù = DatiGenerali(8)
        RuProcedimento = DatiGenerali(9)
        dCertificato = DatiGenerali(10)
        ManoDoperaSi = Val(DatiGenerali(11))
    End Sub

    ''' <summary>
    ''' Overwrites DatiGenerali in the order DatiGeneraliLegge reads it back.
    ''' </summary>
    Public Sub DatiGeneraliSalva()
        Dim Fl As Short
        Dim Dg As String = CartellaCorrente & "\" & "DatiGenerali"
        Fl = FreeFile()
        FileOpen(Fl, Dg, OpenMode.Output)
        '
        PrintLine(Fl, ProgUfficiale)
        PrintLine(Fl, dProgetto)
        PrintLine(Fl, dIncrementi)
        PrintLine(Fl, dGara)
        PrintLine(Fl, dProfessionisti(0))
        PrintLine(Fl, dProfessionisti(1))
        PrintLine(Fl, dVerbali)
        PrintLine(Fl, RigoSopra)
        PrintLine(Fl, RigoGiù)
        PrintLine(Fl, RuProcedimento)
        PrintLine(Fl, dCertificato)
        ' Print writes the last value without a line break.
        Print(Fl, ManoDoperaSi)
        FileClose(Fl)
    End Sub

    ''' <summary>
    ''' Looks up Articolo in the text of its price-list file and returns its short text in Ts and
    ''' its price in Pt, setting Um and IncidMS through EstraeIncidenze; Pc and TsR are not changed
    ''' here. Ts = "-" always forces a new path lookup.
    ''' </summary>
    Public Sub ArticoloDiTariffa(ByRef Um As String, ByRef Pt As String,
                                ByRef Pc As String, ByRef Ts As String, ByRef TsR As String)
        Static Przari As DataGridView = Nothing
        ' wBnks caches the text of the last price-list file read, so consecutive articles from the
        ' same file skip rereading it.
        Static wBnks As String = ""
        Dim I, J As Integer
        Dim PercorsoPZ As String
        Dim c As Short
        Dim S() As String
        I = 1 : J = 0
        PercorsoPZ = ""
        ' The cache is used only when PzE lies under the current Indice and the article code
        ' starts with PzE's file name.
        If Ts <> "-" Then
            If PzE Is Nothing Then GoTo Qui
            If PzE.Contains("\" & Indice & "\") Then
                If (Path.GetFileName(Articolo).StartsWith(Path.GetFileName(PzE))) Then
                    If wBnks = "" Then
                        PercorsoPZ = PzE
                        GoTo inizio
                    Else
                        PercorsoPZ = wBnks : GoTo Prosegui
                    End If
                End If
            End If
        End If
Qui:
        ' LeggePercorsoArticolo sets c to −1 and PzE to the path when it finds one; a c still 0
        ' means no path.
        c = 0 'percorso vuoto per ricercare in assoluto l'articolo partendo dal 1° Prezzario
        Call LeggePercorsoArticolo(c)
        If c = 0 Then Exit Sub
inizio:
        ' PercorsoPZ holds the file text after this call; an RTF file is converted and read again
        ' before caching.
        Call LeggeScriveFile(PzE, PercorsoPZ, "R", True, Nothing)
        If PercorsoPZ.StartsWith("{\rtf") Then
            Call ConvertiPrezzario(PzE, Nothing) 'se necessario RFT in Testo dei Prezzari
            Call LeggeScriveFile(PzE, PercorsoPZ, "R", True, Nothing) 'Ri-riapertura del file convertito
        End If
        wBnks = PercorsoPZ
Prosegui:
        ' InStr is one-based, so Substring(c − 1) starts the text at the article code followed by
        ' a tab; a code without that tab is not found.
        c = InStr(PercorsoPZ, Articolo & vbTab)
        If c = 0 Then Exit Sub 'articolo non trovato
        PercorsoPZ = PercorsoPZ.Substring(c - 1)
        S = PercorsoPZ.Split(vbLf)
        Ts = S(0).Split(vbTab)(1).Trim
        PercorsoPZ = S(2).Trim
        S = PercorsoPZ.Split("/")
        If S.Length > 1 Then
            S(1) = PercorsoPZ.Split(vbTab)(1)
            EstraeIncidenze(Um, S(1))
            Pt = S(0).Trim
            CompattaLire(Pt)
        End If
    End Sub

    Public Sub LeggePercorsoArticolo(Optional ByRef I As Short = 0, Optional ByRef Q As String = "")
        'Estrae dal file-Indice l'indice alfabetico del (Paragrafo) dell'Articolo corrente e ne forma 
        'il percorso necessario per l'apertura diretta.

        If Q <> "§" Then
            If Indice = "" Or Indice = "Prezzi Interni" Or Indice = "CorpiDopera" Then Exit Sub

            ' A missing index can be downloaded when I = −1; missing or not, Indice then falls
            ' back to PrimoIndice and Articolo is cleared.
            If Not File.Exists(Application.StartupPath & "\Prezzari\" & Indice & "\0_Indice") Then
                If I = -1 Then
                    Dim Down As Boolean = True 'AUTO OR Manual Download
                    frmPrezzari.CaricaPrezzario(Indice, Down)
                    If Indice = "" Then MsgBox("Errore di Connessione:" & vbCrLf &
                            "Non è stato possibile scaricare da Web il prezzario (cui appartiene l'articolo selezionato) non presente in Archivio." &
                            vbCrLf & "La procedura richiesta avrà comunque seguito e sarà selezionato il Prezzario di default.")
                    If Not Down Then MsgBox("L'articolo selezionato appartiene ad un Prezzario non presente in Archivio." & vbCrLf & "La procedura richiesta avrà comunque seguito e sarà selezionato il Prezzario di default.")
                End If
                Indice = PrimoIndice : Articolo = ""
            End If
        End If
        Dim S, S1, PzArticolo As String
        Dim C As Short
        Dim EstBl() As String
        S = "" : S1 = "" : PzArticolo = "" : EstBl = Nothing
        Dim cT0 As String = Application.StartupPath & "\Prezzari\" & Indice & "\"
        PzArticolo = cT0 & "0_Indice"
        If Not File.Exists(PzArticolo) Then
            S = ""
        Else
            Call ConvertiIndice(PzArticolo)

            C = FreeFile()
            FileOpen(C, PzArticolo, OpenMode.Input)
            Do Until EOF(C)
                S1 = LineInput(C)
                If S1 = "" Then Exit Do
                ' Lines containing "\/" are the saved path that SalvaPercorso writes as the first
                ' line, so they are skipped.
                If Not S1.Contains("\/") Then
                    If S1.Contains(vbTab) Then
                        ' "prefix<tab>file" points straight to a file, while "prefix,subfolder"
                        ' points to the subfolder's own "0_Indice".
                        EstBl = S1.Split(vbTab)
                        PzArticolo = cT0 & EstBl(0)
                    Else
                        EstBl = S1.Split(",")
                        PzArticolo = cT0 & EstBl(1) & "\0_Indice"
                    End If
                    ' The first entry whose prefix starts Articolo, ignoring case, wins, and an
                    ' empty Articolo takes the first entry; without a match the last entry read
                    ' stays in use.
                    If Articolo = "" Or Articolo.ToLower.StartsWith(EstBl(0).ToLower) Then Exit Do
                End If
            Loop
            FileClose(C)
            If S1 = "" OrElse Not File.Exists(PzArticolo) Then S = "" : Exit Sub
            If S1.Contains(vbTab) Then
                ' "§" in S1 marks a direct file, which later decides how the path is saved.
                S1 = "§"
                S = PzArticolo
            Else
                FileOpen(C, PzArticolo, OpenMode.Input)
                LineInput(C) 'salta la prima riga
                Dim pr As String = ""
                S = ""
                Do Until EOF(C)
                    S1 = LineInput(C)
                    S1 = S1.Substring(0, S1.IndexOf(vbTab))
                    S = S1
                    ' Each line of the sub-index must hold a tab, since the key is the text before
                    ' it.
                    If Not S.EndsWith(".") And Articolo.ToLower.StartsWith(S.ToLower) Then
                        S = cT0 & EstBl(1) & "\" & S
                        GoTo Trovato
                    Else
                        ' A key ending in "." is a paragraph; the rest of the article code is
                        ' compared as a number with the following keys, "^" removed. Example:
                        ' Articolo "A.12.5" under key "A.12." with next keys "3" and "6" gives the
                        ' file "A.12.^6".
                        If S.EndsWith(".") And Articolo.ToLower.StartsWith(S.ToLower) Then
                            pr = Articolo.Substring(S.Length)
                            Do Until EOF(C) 'cerca fino alla fine del paragrafo
                                S1 = LineInput(C)
                                S1 = S1.Substring(0, S1.IndexOf(vbTab))
                                S1 = S1.Replace("^", "")
                                If CShort(Val(pr)) <= CShort(Val(S1)) Then
                                    S = cT0 & EstBl(1) & "\" & S & "^" & S1
                                    GoTo Trovato
                                End If
                            Loop
                        End If
                    End If
                Loop
                ' Without a match the sub-index path itself is returned.
                S = PzArticolo
Trovato:
                FileClose(C)
            End If
        End If
        If Q = "§" Then
            Q = S
        Else
            ' I = −1 tells ArticoloDiTariffa that a path was found.
            If S <> "" Then PzE = S : I = -1
            If PzE = "" Then Exit Sub
            Dim Pz As String
            Pz = Path.GetDirectoryName(PzE)
            cT0 = Application.StartupPath & "\Prezzari\" & Indice & "\"
            ' A direct file is saved by file name only; otherwise as subfolder "\/" file name, the
            ' form SalvaPercorso keeps unprefixed.
            If S1 = "§" Then
                Pz = Path.GetFileName(PzE)
            Else
                Pz = Pz.Substring(cT0.Length) & "\/" & Path.GetFileName(PzE)
            End If
            SalvaPercorso(Pz)
        End If

    End Sub

    ''' <summary>
    ''' Splits an article line into P(0) code, P(1) parameter, P(2) manodopera % and P(3) sicurezza
    ''' %. Example: "AB123 (k=2) --&gt; M=10% • S=3%" gives "123", "2", "10", "3".
    ''' </summary>
    Public Sub ParametriArticolo(ByVal A As String, ByRef P() As String)

        P = New String(4) {}
        P(0) = A.Split("-")(0).Trim

        ' The first two characters of the text before "-" are dropped; A must contain ">", "•" and
        ' "=" in both parts, or the indexing throws.
        P(0) = P(0).Substring(2)

        A = A.Split(">")(1).Trim
        P(1) = ""
        P(2) = A.Split("•")(0)
        P(2) = P(2).Split("=")(1)
        P(2) = P(2).Replace("%", "").Trim
        P(3) = A.Split("•")(1)
        P(3) = P(3).Split("=")(1)
        P(3) = P(3).Replace("%", "").Trim

        ' Without "(" the parameter stays "".
        If Not P(0).Contains("(") Then Exit Sub
        P(1) = P(0).Split("(")(1)
        P(0) = P(0).Split("(")(0).Trim
        P(1) = P(1).Split("=")(1).Replace(")", "")
    End Sub

    ''' <summary>
    ''' Reads PrezziInterni in blocks of four lines; block k fills Analisi(2k+1) with the text
    ''' before the tab on its first line and Analisi(2k+2) with the text after the tab on its fourth
    ''' line, or "".
    ''' </summary>
    Sub LeggeAnalisiPrezzi(ByRef Analisi() As String)
        Dim Dg As String = CartellaCorrente & "\" & "PrezziInterni"
        Dim S() As String = LeggeScriveFile(Dg, "", "R", True, Nothing)
        Dim I, J As Short
        J = 0
        ' Analisi(0) is not written; the caller's array needs 2×blocks+1 entries, and a line count
        ' not divisible by 4 throws at S(I + 3).
        For I = 0 To S.Length - 1 Step 4
            J += 2
            Dim Tag As String = S(I + 3)
            If Tag.Contains(vbTab) Then Tag = Tag.Split(vbTab)(1) Else Tag = ""
            Analisi(J - 1) = S(I).Split(vbTab)(0)
            Analisi(J) = Tag
        Next
    End Sub

    ''' <summary>
    ''' Example with NuovoArticolo's template, "/ ? --&gt; Manodopera=0.00% • Sicurezza=0.00%": Um
    ''' becomes "?" and IncidMS "0.00/0.00".
    ''' </summary>
    Public Sub EstraeIncidenze(ByRef Um As String, ByVal A As String)
        If Not A.Contains(">") Then Exit Sub
        ' The unit is the text before the first "-", with any leading "/" part dropped.
        Um = A.Split("-")(0).Trim : If Um.StartsWith("/") Then Um = Um.Split("/")(1).Trim
        A = A.Split(">")(1).Trim
        A = A.Replace("%", "")
        Dim B As String = ""
        If A.Contains("•") Then
            B = A.Split("•")(1)
            A = A.Split("•")(0)
        End If
        If A.Contains("=") Then A = A.Split("=")(1).Trim
        If B.Contains("=") Then B = B.Split("=")(1).Trim
        ' IncidMS holds "manodopera/sicurezza" as a string; a missing "•" leaves the second part
        ' empty.
        IncidMS = A & "/" & B
    End Sub

    Public Sub AggiornaOld_AI(ByVal Iy As Short, ByVal A As String, Optional ByVal Grd As DataGridView = Nothing)
        If A.Contains(Chr(1)) Then
            If A.StartsWith(New String("z"c, 5)) Then
                A = A.Replace(Chr(1), " ")
            Else
                Dim S As String, I As Short
                ' IndexOf returns −1 when Chr(2) is absent, so S is then the whole text.
                I = A.IndexOf(Chr(2))
                S = A.Substring(I + 1)
                A = CampoTotale(Iy, "ta", Grd)
                If A <> "" Then A &= CampoTotale(Iy, "ar", Grd) & Chr(2) & S
            End If
        End If
        If InStr(A, Chr(3), CompareMethod.Binary) > 0 Then
        End If
    End Sub

    ''' <summary>
    ''' Callback for frmInputGenerico. G holds labels in column 1 and values in column 2, and Ctr is
    ''' the control being edited. Every path except "Testo Articolo" and the missing-grid case ends
    ''' at ses, which clears Modifiche and closes the form.
    ''' </summary>
    Public Sub GestioneInputGenerico(ByVal G As DataGridView, ByVal Ctr As Object)
        Dim g2 As DataGridView = Nothing
        If TypeOf Ctr Is DataGridView Then g2 = CType(Ctr, DataGridView)

        Dim Sp, s1 As String
        Dim I, Sc As Short
        Dim Gr1 As String
        If G.RowCount = 0 Then Modifiche = False : GoTo ses

        Gr1 = G(1, 0).Value

        ' Each value of column 2 is joined with "¥" into the control's text: values "3" and "6"
        ' give "3¥6".
        If Gr1.StartsWith("Mesi") Or Gr1.StartsWith("Intervallo") Then
            Gr1 = ""
            For Sc = 0 To G.RowCount - 1
                Gr1 = Gr1 + "¥" + G(2, Sc).Value
            Next
            Ctr.text = Gr1.Substring(1)
        Else
            ' Only the value is stored; the control is not changed.
            If G(1, 0).Value = "Importo Extra" Then
                ImportoExtra = G(2, 0).Value

            Else
                If Gr1 = "Testo Articolo" Then Exit Sub
                If g2 Is Nothing Then
                    frmInputGenerico.Close()
                    Exit Sub
                End If
                ' The edit goes to the current row of the calling grid.
                I = g2.CurrentCell.RowIndex
                s1 = ""
                Modifiche = True
                ' Only the article-management grid gets the three-row article block below; any
                ' other grid has its current cell overwritten, prefixed by frmQuadroEconomico.Sp
                ' in the quadro economico form.
                If g2.FindForm Is My.Forms.m_frmGestioneArticoli Then
                Else
                    If g2.FindForm Is My.Forms.m_frmQuadroEconomico Then s1 = frmQuadroEconomico.Sp
                    g2.CurrentCell.Value = s1 + G(2, 0).Value

                    GoTo ses
                End If
                g2.Item(0, I).Value = G(2, 0).Value + Chr(160)
                Gr1 = CStr(G(2, 1).Value) : If Gr1 Is Nothing Then Gr1 = ""
                g2.Item(1, I).Value = Gr1.Replace(vbCrLf, "¶")
                Gr1 = CStr(G(2, 2).Value) : If Gr1 Is Nothing Then Gr1 = ""
                g2.Item(1, I + 1).Value = Gr1.Replace(vbCrLf, "¶")
                ' The short-text row is hidden when empty; rows I+1 and I+2 must exist in g2.
                g2.Rows(I + 1).Visible = (G(2, 2).Value) <> ""
                Sp = CStr(G(2, 5).Value)
                Sc = -1
                If Sp = "" Or Sp = "0,00" Then G(2, 5).Value = G(2, 4).Value
                ' Builds the price line "/ um  --> Manodopera= x% • Sicurezza= y%" from input rows
                ' 3, 6 and 7 by replacing the "0.00" and "¶" place holders, the same layout
                ' EstraeIncidenze parses.
                Sp = "  --> Manodopera= 0.00% • Sicurezza= ¶%"

                Sp = Sp.Replace("0.00", G(2, 6).Value)
                Sp = Sp.Replace("¶", G(2, 7).Value)
                Sp = " / " + G(2, 3).Value + Sp
                g2.Item(0, I + 2).Value = G(2, 4).Value
                g2.Item(1, I + 2).Value = Sp
            End If
        End If
ses:
        Modifiche = False
        ' Closed, not disposed here: Mono enables the forms under a dialog again only when it
        ' closes, and btnOK_Click disposes it.
        frmInputGenerico.Close()
    End Sub

    ''' <summary>
    ''' Everything must be set before ShowDialog, which blocks until frmInputGenerico closes; D and
    ''' Ctr are handed to the form through GrigliaChiamante.
    ''' </summary>
    Public Sub InputGenerico(ByVal Ctr As Control, ByVal D As [Delegate], ByVal T() As String, ByVal P As String, ByVal A As String, ByVal S() As String, ByVal F() As String)
        frmInputGenerico.GrigliaChiamante(D) = Ctr
        frmInputGenerico.StringaFormato(S, T, 165, 0, 2, Nothing) = F
        ' "¶" in A is shown as a line break.
        frmInputGenerico.lbNotazioni.Text = A.Replace("¶", vbCrLf)
        frmInputGenerico.Text = P
        frmInputGenerico.Button0.Visible = False
        frmInputGenerico.ShowDialog()
    End Sub

    ''' <summary>
    ''' The resource base name is the executable's name plus ".Resources"; a missing name gives T =
    ''' Nothing, as ResourceManager.GetString returns null.
    ''' </summary>
    Public Sub DaRisorse(ByRef T As String)
        'Assegna alla variabile di stringa T passata la risorsa che ha per nome il suo valore.

        Dim AssemblyName As String = System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath)
        Dim rm As System.Resources.ResourceManager = Nothing
        rm = New System.Resources.ResourceManager(AssemblyName & ".Resources", System.Reflection.Assembly.GetExecutingAssembly)
        T = rm.GetString(T)
    End Sub

    Public Sub ToglieSpazi(ByRef A As String)
        'Toglie gli spazi finali e gli spazi non separabili.
        If InStr(A, "œ", CompareMethod.Binary) > 0 Then Exit Sub
        A = A.TrimEnd
        While A.Contains(Chr(160))
            A = A.Replace(Chr(160), "")
        End While
    End Sub

    ''' <summary>
    ''' Splits Q at "þ" into A and B, and B at "©" into B and C; only A and C are ByRef, so they are
    ''' what the caller receives, and Q must contain "þ".
    ''' </summary>
    Public Sub NuovoTitoloSUB(ByVal Q As String, ByVal S As Short, ByRef A As String, ByVal B As String, ByRef C As String)
        A = Q.Split("þ")(0)
        B = (Q.Split("þ")(1))
        If B.Contains("©") Then
            C = B.Split("©")(1)
            B = B.Split("©")(0)
        End If
    End Sub

    ''' <summary>
    ''' Rewrites the first line of the current price list's "0_Indice" with the path P and keeps the
    ''' rest of the file.
    ''' </summary>
    Public Sub SalvaPercorso(Optional ByVal P As String = "")
        Dim PV As String = Application.StartupPath & "\Prezzari\"
        Dim FG As DataGridView = frmGestioneIndici.FGrid1
        If Not Directory.Exists(PV) Then Exit Sub
        If Indice = "" Then
            Stop
        Else
            PV &= Indice
            ' With no P, the path is PercorsoCorrente plus the selected row of
            ' frmGestioneIndici.FGrid1, with "\" in front when PercorsoCorrente is empty.
            If P = "" Then P = PercorsoCorrente + "/" + FG(0, FG.CurrentCell.RowIndex).Value
            If PercorsoCorrente = "" Then P = "\" & P
            PV &= "\0_Indice"
            Dim FL As New StreamReader(File.OpenRead(PV))
            Dim S As String = FL.ReadLine
            ' A first line "Euro" counts as "\".
            If S = "Euro" Then S = "\"
            Dim C As String = FL.ReadToEnd
            FL.Close()
            Dim FS As StreamWriter = File.CreateText(PV)
            ' A path without "\/" gets the part of the old first line before "/" in front: old
            ' line "Euro" and P = "\Cap1" give "\/\Cap1".
            If Not P.Contains("\/") Then P = S.Split("/")(0) & "/" & P
            FS.WriteLine(P)
            FS.WriteLine(C)
            FS.Flush()
            FS.Close()
        End If
    End Sub

    ''' <summary>
    ''' Writes an RTF row definition to open file Fl: "\trowd", then for each cell its border words
    ''' and "\cellx" with the value from Ar, which RTF reads as the cell's right edge in twips.
    ''' </summary>
    Public Sub ImpostaTabella(ByVal Ar() As String, ByVal Fl As Short,
                          Optional ByVal Brd() As Short = Nothing, Optional ByVal BrdC(,) As Short = Nothing)
        ' Without Brd all four sides get a single border 10 twips wide.
        If Brd Is Nothing Then Brd = New Short() {1, 1, 1, 1}
        PrintLine(Fl, "\trowd")
        Dim Br As String = ""
        If Not BrdC Is Nothing Then 'Bordo per Colonna
            For I As Short = 0 To Ar.Length - 1
                Br = ""
                ' Per-column border flags: (i,0) top, (i,1) left, (i,2) bottom, (i,3) right; BrdC
                ' needs a row for each entry of Ar.
                If BrdC(I, 0) = 1 Then Br &= "\clbrdrt\brdrs\brdrw10"
                If BrdC(I, 1) = 1 Then Br &= "\clbrdrl\brdrs\brdrw10"
                If BrdC(I, 2) = 1 Then Br &= "\clbrdrb\brdrs\brdrw10"
                If BrdC(I, 3) = 1 Then Br &= "\clbrdrr\brdrs\brdrw10"
                PrintLine(Fl, Br)
                PrintLine(Fl, "\cellx" & Ar(I).ToString)
            Next
        Else
            For I As Short = 0 To Ar.Length - 1
                If Brd(0) = 1 Then Br &= "\clbrdrt\brdrs\brdrw10"
                If Brd(1) = 1 Then Br &= "\clbrdrl\brdrs\brdrw10"
                If Brd(2) = 1 Then Br &= "\clbrdrb\brdrs\brdrw10"
                If Brd(3) = 1 Then Br &= "\clbrdrr\brdrs\brdrw10"
                PrintLine(Fl, Br)
                PrintLine(Fl, "\cellx" & Ar(I).ToString)
            Next
        End If
    End Sub

    Public Sub LeggeSalEmessi(ByVal DgV As DataGridView, Optional ByRef T As Double = 0, Optional ByVal DgV2 As DataGridView = Nothing, Optional ByRef Ant As Double = 0)
        'Legge tutti i Sal emessi
        Dim c As Short
        Dim Sl As Short
        Dim I, Ir As Short
        Dim S As String
        Dim Tit As String

        If DgV IsNot Nothing Then
            DgV.AllowUserToAddRows = False
            DgV.RowCount = 0
            If DgV.ColumnCount = 0 Then DgV.ColumnCount = 4
        End If
        I = FreeFile()
        Tit = Path.GetDirectoryName(Cliente) & "\"
        Dim Grd As DataGridView = FormAvvio.FGrid1
        For c = 0 To Grd.Rows.Count - 1
            S = Grd(1, c).Value
            If S.ToLower.StartsWith("sal") = False Then Continue For
            Sl = Val(S.Substring(S.Length - 2))
            ' Reaching the current SAL ends the scan; with no DgV2 it is not listed.
            If Sl = NumSal Then
                If DgV2 Is Nothing Then Exit Sub
                Tit = "" : S = ""
                DgV = DgV2
            Else
                ' S still holds the name from column 1 here, which is the file read; it is
                ' replaced by column 2 below.
                If Sl = NumSal - 1 Then
                    Dim PrgSal() As String = LeggeScriveFile(CartellaCorrente & "\" & S & "_Prg", "", "R", False, System.Text.Encoding.UTF8)
                    Ant = Val(CompattaMoneta(PrgSal(1).Split("¶")(3)))
                End If
                S = Grd(2, c).Value
                ' Column 2 must be "…€title - …€ amount": "x€Lavori - y€ 1.234,56" gives title
                ' "Lavori" and amount "1.234,56"; rows without "€" are skipped.
                If Not S.Contains("€") Then Continue For
                Tit = S.Split("€")(1)
                S = S.Split("€")(2).Trim
                Tit = Tit.Split("-")(0).Trim
            End If
            If DgV IsNot Nothing Then DgV.Rows.Add(Sl.ToString, Tit, S, Grd(3, c).Value) : Ir = DgV.RowCount - 1
            ' Amounts are summed even when DgV is Nothing.
            T += Val(CompattaMoneta(S))
            If Sl = NumSal Then Exit Sub
        Next
    End Sub

    ''' <summary>
    ''' The temporary file is deleted only when CodiceFile differs from CodiceCreato and is not
    ''' "RIGO RISERVATO".
    ''' </summary>
    Public Sub DocumentoInWord(ByVal B As String)
        If CodiceFile <> CodiceCreato Then
            ' Errors from Kill are ignored; SalvaComeDOC below still raises its own errors.
            On Error Resume Next
            If CodiceFile <> "RIGO RISERVATO" Then Kill(FileTemp)
            On Error GoTo 0
        End If

        Call SalvaComeDOC(B)
    End Sub

    Public Sub ChiudiSoloLettura()
        If Processo Is Nothing Then Exit Sub
        Dim I As Short
        For I = 0 To Processo.Length - 1
            ' A failure on one process is swallowed so the remaining processes are still killed.
            Try
                Processo(I).Kill()
            Catch ex As Exception
            End Try
        Next
    End Sub

End Module
