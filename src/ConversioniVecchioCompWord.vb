' Converts data left in an older layout into the files the rest of the program reads: price-list
' index files, RTF price lists, computo files with their general-data files, and the analysis and
' group archives under the startup folder. ConvertiComputi drives the computo conversion: it reads
' the old general data through DatiGeneraliLeggeOld, rewrites each Progetto, Variante and Sal file
' with a companion _Prg file, lists them in FormAvvio.FGrid1, calls CreaArticoliLavoro, then opens
' frmFoglioLavoro for each unstarred row and stores totals back through PrimiRighi. ConvertiIndice
' relies on PercorsoCartella to turn indented index lines into range-and-path lines, and
' ConvertiPrezzario relies on RegistraRidottiIncidenze for reduced texts of ordinary lists. The
' procedures share module-level state such as Indice, PrimiRighi, CartellaCorrente and Cliente, so
' the global Indice must name the price list before ConvertiPrezzario or RegistraRidottiIncidenze
' runs.
Imports System.IO
Imports Microsoft.VisualBasic.FileSystem


Module ConversioniVecchioCompWord
    
    Private oldCliente As String

    ''' <summary>
    ''' Rewrites the index file F in place. A first line with "/" marks a file already converted and
    ''' a first line with neither "\" nor "/" marks a single-list file; in both cases the file is
    ''' left unchanged and only its first path and file are recorded. Otherwise each indented line
    ''' becomes one "range,path" line under a header ending in "\/". PercorsoCorrente, FileCorrente
    ''' and PzE are cleared first and set at the end only when the file was not rewritten.
    ''' </summary>
    Public Sub ConvertiIndice(ByVal F As String)
        ' The grid is only a scratch table: columns 1 to 3 hold each index line's text from its
        ' nesting level onward, and column 0 later collects the output lines.
        Dim G As DataGridView = OggettoTemporaneo(0, 0)
        G.AllowUserToAddRows = False
        With G
            .RowCount = 0
            .ColumnCount = 4
        End With
        Dim LineIn As String = ""
        Dim RigaIndice As String = ""
        Dim C As Short = 0
        ' R counts the lines read, starting at -1 so the first line gives 0; the value -2 marks
        ' the single-list case and is checked after Esci.
        Dim R As Short = -1
        '                    Nuovo sub, che semplifica e converte i Prezzari da Formato Doppio HD e Prezzario unico nello Stesso Indice.
        PercorsoCorrente = ""
        FileCorrente = ""
        PzE = "" 'la variabile serve per la funzione "Compara Articoli Elenco"

        Dim fn As Short : fn = FreeFile()
        FileOpen(fn, F, OpenMode.Input)
        Do Until EOF(fn)
            LineIn = LineInput(fn)
            R += 1
            ' An empty line ends reading, so nothing after a blank line reaches the rewritten
            ' file.
            If LineIn = "" Then
                Exit Do
            End If
            If R = 0 Then
                ' With neither separator, the header is built as "\/" plus the first tab field of
                ' the second line, e.g. "\/Anl01" from "Anl01<tab>Descrizione", and control jumps
                ' to Esci without rewriting the file.
                If R = 0 And Not LineIn.Contains("\") And Not LineIn.Contains("/") Then
                    LineIn = "\/" + LineInput(fn).Split(vbTab)(0)
                    R = -2
                    GoTo Esci
                End If
                ' A "/" means the header is already in the "path\/file" form; the file is left as
                ' it is and the header is split after Esci.
                If LineIn.Contains("/") Then
                    GoTo Esci
                End If
                ' A header such as "\Cap" gives PercorsoCorrente "Cap\" and the output header
                ' "Cap\/".
                If LineIn.StartsWith("\") Then
                    LineIn = LineIn.Substring(1)
                End If
                PercorsoCorrente = LineIn + "\"
                RigaIndice = LineIn + "\/"
                Continue Do
            End If
            Dim A() As String = LineIn.Split(vbTab)
            ' ReDim Preserve guarantees exactly three elements, padding short lines and cutting
            ' longer ones, so A(2) can always be read.
            ReDim Preserve A(2)
            G.Rows.Add("", A(0), A(1), A(2))
            Dim X As Short = G.RowCount - 1
            C = 1
            ' The count of leading tabs gives the level: no tab is level 1, one tab is 2, two or
            ' more is 3.
            If LineIn.StartsWith(vbTab) Then
                C = 2
            End If
            If LineIn.StartsWith(vbTab & vbTab) Then
                C = 3
            End If
            ' Once the tabs are removed, every column from the level to 3 holds the joined text,
            ' while columns 1 to level-1 keep the blanks taken from A; PercorsoCartella finds a
            ' row's level from those blanks. R is reused as the column counter here and stays
            ' above 0 afterwards, so the header branch runs only for the first line.
            LineIn = Replace(LineIn, vbTab, "")
            For R = C To G.ColumnCount - 1
                G(R, X).Value = LineIn
            Next R
        Loop
        FileClose(fn)

        ' C now counts the output lines stored in column 0. PercorsoCartella takes R by reference
        ' and may return the row just below, when that row was used as the leaf, so the loop does
        ' not visit that row on its own.
        C = -1
        For R = 0 To G.RowCount - 1
            PercorsoCartella(R, G, LineIn)
            C += 1
            G(0, C).Value = LineIn
        Next R

        '                   Salvataggio Prezzario convertito.
        FileOpen(fn, F, OpenMode.Output)
        PrintLine(fn, RigaIndice) 'la prima riga contiene il nome corretto per l'indice
        For R = 0 To C
            PrintLine(fn, G(0, R).Value)
        Next R
        R = -3

' Every path ends here: the file is closed and the scratch grid freed. PercorsoCorrente is still
' empty only when the file was not rewritten, and then LineIn holds a "path\/file" header.
Esci:   FileClose(fn)
        G.Dispose()

        ' Splitting on "/" gives the folder and first file, e.g. "\/Anl01" gives "\" and "Anl01";
        ' a bare "\" folder becomes empty so PzE points straight into the price-list folder. Only
        ' the single-list case (R = -2) records the file through SalvaPercorso.
        If PercorsoCorrente = "" Then
            PercorsoCorrente = (LineIn.Split("/"))(0)
            FileCorrente = (LineIn.Split("/"))(1)
            If R = -2 Then
                SalvaPercorso(FileCorrente)
            End If

            If PercorsoCorrente = "\" Then
                PercorsoCorrente = ""
            End If
            PzE = Application.StartupPath & "\Prezzari\" & Indice & "\" & PercorsoCorrente & FileCorrente
        End If

    End Sub

    ''' <summary>
    ''' Builds in D one output line for row R: an article range, a comma, then the folder path made
    ''' of the row's text and its ancestors' texts joined with "\". R is by reference: on return it
    ''' holds the row used as the leaf, which is R itself or the row just below when that row is one
    ''' level deeper. Levels come from the blank columns left by ConvertiIndice.
    ''' </summary>
    Public Sub PercorsoCartella(ByRef R As Short, ByVal G As DataGridView, ByRef D As String)
        Dim C As Short = 1
        Dim A As String = ""
        Dim T As String = ""
        ' Level of row R: a blank column 1 means at least level 2, a blank column 2 means level 3.
        If G(1, R).Value = "" Then C = 2
        If G(2, R).Value = "" Then C = 3

        Dim X As Short = C
        ' Scans the following rows: a row whose column C is blank is deeper and becomes the leaf,
        ' one level down; a row whose column C-1 is blank stops the scan. At level 1 the test
        ' reads column 0, still blank for rows after R because ConvertiIndice only fills it up to
        ' its output count, so only the next row is examined.
        For I As Short = R + 1 To G.RowCount - 1
            If G(C, I).Value = "" Then
                R = I
                C += 1
                X = C
                Exit For
            End If
            If G(C - 1, I).Value = "" Then
                Exit For
            End If
        Next I
        D = G(X, R).Value  'in "D" viene messa la cartella
        ' Text in parentheses is kept in A as the range and cut from the folder name, e.g.
        ' "Murature (M01-M03)" leaves D "Murature" and A "M01-M03)".
        Dim P As Short = D.IndexOf("(")
        If P > -1 Then
            A = D.Substring(P + 1)
            D = (D.Substring(0, P)).Trim
        End If
        ' y keeps the leaf row for the return value while R walks up to each ancestor.
        Dim y As Short = R
        ' For each shallower level, the nearest row above with a non-blank column at that level is
        ' the ancestor; its text is put in front of D and its parenthesised range, if any,
        ' replaces A, so the shallowest range found is the one kept.
        For X = C - 1 To 1 Step -1
            For I As Short = R - 1 To 0 Step -1
                T = G(X, I).Value
                If T <> "" Then
                    P = T.IndexOf("(")
                    If P > -1 Then
                        A = T.Substring(P + 1)
                        T = (T.Substring(0, P)).Trim
                    End If
                    D = T & "\" & D
                    R = I
                    Exit For
                End If
            Next I
        Next X

        A = A.Replace(")", "")

        ' A range "start-end" is expanded into every code between them. Worked through "M01-M03":
        ' T is "M01", C = 3, T without digits is "M", A becomes "01-03", and the loop from 1 to 3
        ' with format "00" gives "M01-M02-M03". Without "-", A is used as it stands; with no
        ' parentheses anywhere it is empty and D starts with a comma.
        P = A.IndexOf("-")
        If P = -1 Then
        Else
            T = A.Substring(0, P)
            C = T.Length
            T = System.Text.RegularExpressions.Regex.Replace(T, "[\d]", "")
            A = A.Replace(T, "")

            Dim Pt() As String = A.Split("-")
            A = ""
            For X = CShort(Val(Pt(0))) To CShort(Val(Pt(1)))
                A = A & "-" & T & X.ToString(New String("0", C - T.Length))
            Next X
            A = A.Substring(1)

        End If

        D = A & "," + D
        R = y
    End Sub

    ''' <summary>
    ''' Converts the RTF price list F into tab-separated lines, returned through Q and written back
    ''' to F, or to a PrezziInterni file beside it. Each article starts at "Art." and is cut at «,
    ''' the second % and » into description, percentages, analysis text and a trailing part. Salva
    ''' is true for Prezzi Interni and for list names starting with § or #: then each article also
    ''' gets its analysis line and the trailing part is its reduced text; for other lists the
    ''' trailing part is a heading that precedes the next article.
    ''' </summary>
    Public Sub ConvertiPrezzario(ByVal F As String, Optional ByRef Q() As String = Nothing)
        Dim Salva As Boolean = (Indice = "Prezzi Interni") Or Indice.StartsWith("§") Or Indice.StartsWith("#")
        '                    indica che si dovrà salvare il Prezzario convertito.
        Dim L As String
        Dim I As Short = 0
        Dim T As String
        Dim X As String
        Dim C As Short = 0
        Dim A As String
        Dim R As Short
        Dim A1, A2, A3, A4, A5, A8 As String
        Dim RigheArt As New List(Of Short)

        ' ListaPrezzariWeb is read as groups in which the value two places after a list name is
        ' compared with column 3 of that list's row in frmPrezzari.FGrid1; a difference reloads
        ' the list and stores the new value before converting.
        Dim y As Short = ListaPrezzariWeb.IndexOf(Indice)
        Dim B As Short
        If y > -1 Then
            'controllo la data di aggiornamento
            B = Val(ListaPrezzariWeb(y + 2))
            With frmPrezzari.FGrid1
                For R = 0 To .Rows.Count - 1
                    If .Item(0, R).Value = Indice Then
                        If Val(.Item(3, R).Value) <> B Then
                            frmPrezzari.CaricaPrezzario(ListaPrezzariWeb(y), False)
                            .Item(3, R).Value = B.ToString
                            FormAvvio.SalvaDefault(1, frmPrezzari.FGrid1, Nothing)
                        End If
                        Exit For
                    End If
                Next R
            End With
        End If

        Dim G As Font = Fnt

        ' The RTF is read through a RichTextBox only to obtain its plain text, whose line breaks
        ' are Chr(10) as the parsing below expects.
        Dim RTB As New RichTextBox
        RTB.LoadFile(F)
        L = RTB.Text.Replace("•", "-")
        RTB.Dispose()

        Dim A6 As String = ""
        ' Text before the "Art." that precedes the first cCod is a leading heading, stored as a
        ' tab-prefixed line; Tit is also the jump target for headings found after articles when
        ' not saving.
        B = L.IndexOf(cCod)

        A6 = ""
        B = L.LastIndexOf("Art.", B)
        R = -1
        If B > 0 Then
            A6 = L.Substring(0, B - 1).TrimEnd
            L = L.Substring(B)
Tit:        R += 1
            ReDim Preserve Q(R)
            Q(R) = vbTab & A6
        End If
        ' Each pass cuts one article: the second cCod from the start belongs to the next article,
        ' and the last "Art." before it marks where that article begins; with no second cCod the
        ' rest of the text is the last article.
        Do Until L = ""
            B = L.IndexOf(cCod)
            B = L.IndexOf(cCod, B + 1)
            T = ""
            If B > -1 Then
                B = L.LastIndexOf("Art.", B)
                T = L.Substring(0, B - 1).TrimEnd
                L = L.Substring(B)
            Else
                T = L
                L = ""
            End If
            ' Text before « holds the article line and description; after it, everything up to and
            ' including the second % is the percentage part A1, the text up to » is the analysis
            ' A2, and the text after » is A6.
            B = T.IndexOf("«")
            A = T.Substring(B + 1)
            T = T.Substring(0, B)
            B = A.IndexOf("%")
            B = A.IndexOf("%", B + 1)
            A1 = A.Substring(0, B + 1)
            A = A.Substring(B + 1).TrimStart
            B = A.IndexOf("»")
            A2 = A.Substring(0, B)
            A6 = A.Substring(B + 1).TrimStart

            ' The first line of the block carries the code and cCod with the price; the lines
            ' after it are the description, joined with Chr(160) so it stays on one output line.
            B = T.IndexOf(Chr(10))
            A = T.Substring(0, B)
            T = T.Substring(B + 1).Trim
            T = T.Replace(Chr(10), Chr(160))

            ' A3 is everything after cCod; A4 is the last word before it, taken only when A3 is
            ' not empty, and A keeps the rest.
            B = A.IndexOf(cCod)
            A3 = A.Substring(B + 1)

            A4 = "" : A5 = ""
            A = (A.Substring(0, B)).Trim
            B = A.LastIndexOf(" ")
            If B > -1 And A3 <> "" Then
                A4 = A.Substring(B + 1)
                A = (A.Substring(0, B)).Trim
            End If


            ' Spacing and wording of the percentages are normalised, e.g. "Manodopera=10%
            ' Sicurezza=2%" becomes "Mano d'Opera= 10% • Sicurezza= 2%".
            A1 = A1.Replace("% ", "% • ")
            A1 = A1.Replace("=", "= ")
            A1 = A1.Replace("Manodopera", "Mano d'Opera")

            ' Only the number before "/" is the price: Val reads it with "." as the decimal
            ' separator and stops at the first character it cannot read, and Formatta gives the
            ' text written on the price line.
            Dim An() As String = A3.Split("/")
            Dim V As Double = Val(An(0))
            Dim DA As String = "" : Dim sDA As String = ""
            A3 = Formatta(V, DA, sDA)

            ' Dropping five characters removes the leading "Art. ", leaving the article code;
            ' shorter text gives an empty code.
            If A.Length < 5 Then
                A = ""
            Else
                A = A.Substring(5)
            End If

            ' RigheArt remembers which Q rows are code lines, so the Prezzi Interni pass below
            ' renames codes without touching headings or price lines.
            R += 1
            ReDim Preserve Q(R)
            Q(R) = A & vbTab & T
            RigheArt.Add(R)

            If A = Articolo Then y = R 'per ritornare alla funzione "Compara Articoli ELenco"

            A8 = ""
            ' For ordinary lists the reduced text is looked up by code in the list's 0_Ridotti
            ' file; when saving, the text after » is used instead.
            If Not Salva Then
                RegistraRidottiIncidenze(A8, A)
            Else
                A8 = A6  ' "Testo Ridotto"
            End If

            ' With Salva, Q gets up to four lines per article, the same layout
            ' ConverteArchivioAnalisi writes for its placeholder: code and description, "Testo
            ' Ridotto" (only when A4 was found), the price line, and "Analisi Prezzo".
            If A4 <> "" Or Salva Then
                If A4 <> "" Then  'possono esistere 4 righe
                    R += 1 'aggiungo il  testo Ridotto
                    ReDim Preserve Q(R)
                    Q(R) = "Testo Ridotto" & vbTab & A8.Replace(Chr(10), Chr(160))
                End If

                ' Prezzi Interni carry a second price after "/": when equal to the first it is
                ' written as "60,00", otherwise it is formatted, and it is appended after a tab.
                If Indice = "Prezzi Interni" Then
                    A5 = An(1)
                    If An(0) = A5 Then
                        A5 = "60,00"
                    Else
                        V = Val(A5)
                        sDA = ""
                        DA = ""
                        A5 = Formatta(V, sDA, DA)
                    End If
                    A5 = vbTab & A5
                End If
                If A1.Contains("Contratto") AndAlso System.Diagnostics.Debugger.IsAttached Then Stop
                If Not A3.Contains("Contratto") Then A3 = A3.Replace(" di Progetto", "")
                If A3 = "" Then A3 = "0,00"
                R += 1
                ReDim Preserve Q(R)
                ' Layout: price, tab, "/ ", A4, " --> ", the percentages, then for Prezzi Interni
                ' a tab and the second price.
                Q(R) = A3 & vbTab & "/ " & A4 & " --> " & A1 & A5
            End If
            A = ""
            ' A non-empty A2 marks the analysis as "esistente"; its tabs and Chr(2) marks become ¥
            ' and ¶ so the whole analysis fits one tab field of one line.
            If A2 <> "" Then
                A = "esistente"
                A2 = A2.Replace(vbTab, "¥")
                A2 = A2.Replace(Chr(2), "¶")
            End If

            If Salva Then
                R += 1
                ReDim Preserve Q(R)
                Q(R) = "Analisi Prezzo" & vbTab & A & vbTab & A2.Replace(vbTab, "¥")
            End If

            ' Without Salva the text after » is a heading for the following article, so control
            ' jumps back to Tit to add it as a tab-prefixed line.
            If Not Salva And A6 <> "" Then GoTo Tit
        Loop

        ' Prezzi Interni output goes to a file named PrezziInterni in the same folder instead of
        ' replacing F.
        If Indice = "Prezzi Interni" Then
            F = Path.GetDirectoryName(F) & "\PrezziInterni"
            ' Only the article code lines recorded in RigheArt are visited. Codes found by
            ' ArticoloNP or ArticoloPFT get the "Np" or "Pft" prefix; other codes are kept.
            For Each I In RigheArt
                X = Q(I).Split(vbTab)(0)
                L = ArticoloNP(X)
                If L <> "" Then
                    Q(I) = "Np" & L & vbTab & Q(I).Split(vbTab)(1)
                Else
                    L = ArticoloPFT(X)
                    If L <> "" Then Q(I) = "Pft" & L & vbTab & Q(I).Split(vbTab)(1)
                End If
            Next I
        End If

        ' Every Q line is written with trailing spaces trimmed; Q also stays filled for the
        ' caller, since it is passed by reference.
        C = FreeFile()
        FileOpen(C, F, OpenMode.Output)
        For I = 0 To Q.Length - 1
            PrintLine(C, Q(I).TrimEnd)
        Next I
        FileClose(C)

    End Sub

    ''' <summary>
    ''' Looks up the reduced text of article Ar in the list's 0_Ridotti file and returns it in A.
    ''' Records there are Chr(1), code, Chr(2), text, the text running to the next Chr(1). A missing
    ''' file with Salva False leaves A only trimmed; a code not found with Salva False clears A.
    ''' With Salva True and no record found, control reaches the write path, which appends a record
    ''' and rewrites the file.
    ''' </summary>
    Public Sub RegistraRidottiIncidenze(ByRef A As String, ByVal Ar As String, Optional ByVal Salva As Boolean = False)
        '  ********* Serve per registrare o recuperare il testo ridotto e la relativa incidenza in un file omonimo.
        '                 Nello stesso file, oltre a ciascun testo ridotto sono presenti le relative incidenze.

        'se "A" = "/"  allora si deve resettare il testo ridotto.

        'Chr(2) = nuova/vecchia riga   Chr(1) = inizio codice Art.
        If Indice = "Prezzi Interni" Then Exit Sub

        Dim Pi, Li As Long
        Dim C As Short = FreeFile()
        A = A.TrimStart
        Dim Rid As String = "\0_Ridotti"
        Dim R As String = ""

        Dim S As String = Application.StartupPath & "\Prezzari\" & Indice & Rid
        If Not File.Exists(S) And Salva = False Then Exit Sub

        If File.Exists(S) Then
            R = ""
            LeggeScriveFile(S, R, "R", True, Nothing)

            ' Wrapping the code in Chr(1) and Chr(2) makes the search match whole codes only, so
            ' "A1" cannot match inside "A12".
            A = Chr(1) & Ar & Chr(2)
            Pi = InStr(R, A)
            If Pi = 0 And Not Salva Then
                A = ""
                Exit Sub
            End If

            ' Everything after the key is taken and cut at the next Chr(1), so only this article's
            ' text is returned, trimmed.
            If Pi > 0 Then
                R = R.Replace(A, "¥")
                R = R.Split("¥")(1)
                A = (R.Split(Chr(1))(0)).Trim
                Exit Sub
Stop
                Li = InStr(Pi + 1, R, Chr(1))
                If Li = 0 Then Li = Len(R) + 1

                If Not Salva Then
                    A = Mid(R, Pi, Li - Pi)
                    A = Mid(A, InStr(A, Chr(2)) + 1)
                    A = A.Trim
                    Exit Sub
                End If

                R = Left(R, Pi - 1) & Mid(R, Li)
            End If
        End If

        ' Passing "/" as A clears both code and text, so no record is added; if R is also empty
        ' the file is deleted.
        If A = "/" Then
            Ar = "" : A = ""
        Else
            If R <> "" Then R = R & vbCrLf
        End If

        ' On Error Resume Next lets a failing Kill or write pass without raising. A new record is
        ' added after the remaining text and a CRLF, in the Chr(1) code Chr(2) text form.
        On Error Resume Next
        If R & Ar & A = "" Then
            Kill(S)
        Else
            If Ar <> "" Then Ar = Chr(1) & Ar & Chr(2) & A
            FileOpen(C, S, OpenMode.Output)
            PrintLine(C, R & Ar)
            FileClose(C)
        End If
    End Sub

    ''' <summary>
    ''' Converts every computo file in CartellaCorrente: Progetto?? and Variante?? files in name
    ''' order, then Sal_?? files. Each file is trimmed and rewritten, given a _Prg file, listed in
    ''' FormAvvio.FGrid1 (X mark in column 0, name in 1, description in 2, amounts in 3 to 5),
    ''' checked for SAL numbering, and finally opened in frmFoglioLavoro so its totals are written
    ''' back through PrimiRighi. numCm counts Progetto, Variante and SAL rows in that order.
    ''' </summary>
    Public Sub ConvertiComputi()
        'genera il file "DatiGenerali" ovvero il file "0_Prg"
        Dim A(10) As String
        ReDim numCm(2)
        Dim G As DataGridView = FormAvvio.FGrid1
        Dim PrimieRighe As Short = 0
        G.RowCount = 0
        ' Globals start from empty defaults; DatiGeneraliLeggeOld may then set ProgUfficiale and
        ' adjust dGara from the old file.
        ProgUfficiale = "" : dGara = "¶" : dIncrementi = "¥¶¥¶¥" : dVerbali = "¥¥¥¥¶¶¥¥¥¥"

        ' The old 0_dgl file is deleted right after reading, whether or not reading succeeded; A
        ' returns the certificate entries used for SAL headers below.
        DatiGeneraliLeggeOld(CartellaCorrente & "\0_dgl", A)
        File.Delete(CartellaCorrente & "\0_dgl")


        Dim MyFile As New List(Of String), MyFileSal As New List(Of String)

        Dim estensioni() As String = {"Progetto??", "Variante??"}
        ' Names are normalised to a capital first letter and lower-case rest, e.g. "PROGETTO01"
        ' becomes "Progetto01", which the StartsWith("P"), ("V") and ("S") tests below rely on.
        For Each PathFil As String In My.Computer.FileSystem.GetFiles( _
            CartellaCorrente, FileIO.SearchOption.SearchTopLevelOnly, estensioni)
            MyFile.Add((IO.Path.GetFileName(PathFil).ToLower).Substring(0, 1).ToUpper & (IO.Path.GetFileName(PathFil).ToLower).Substring(1).ToLower)
        Next


        Dim estSal() As String = {"Sal_??"}
        For Each PathFil As String In My.Computer.FileSystem.GetFiles( _
            CartellaCorrente, FileIO.SearchOption.SearchTopLevelOnly, estSal)
            MyFileSal.Add((IO.Path.GetFileName(PathFil).ToLower).Substring(0, 1).ToUpper & (IO.Path.GetFileName(PathFil).ToLower).Substring(1).ToLower)
        Next
        MyFile.Sort() : MyFileSal.Sort()

        ' SAL names come after the sorted projects and variants, so a SAL, which reads the _Prg
        ' file of the project named in its header, is handled after that project's _Prg has been
        ' written by an earlier pass of this loop when the project is in the folder.
        For I As Short = 0 To MyFileSal.Count - 1
            MyFile.Add(MyFileSal(I))
        Next I
        Dim F As String = CartellaCorrente & "\"
        Dim S As String = ""
        Dim T As String

        For I As Short = 0 To MyFile.Count - 1
            S = MyFile(I)
            Dim CFile As String = F & S
            Dim INC(), R As String, R1() As String : R = ""
            INC = LeggeScriveFile(CFile, R, "R", False, Nothing)

            ' A first line containing ¶ marks the newer header length PrimiRighi.Length; otherwise
            ' a six-line header is assumed. Files with fewer than header length plus two lines are
            ' skipped.
            If INC(0).Contains("¶") Then
                PrimieRighe = PrimiRighi.Length
            Else
                PrimieRighe = 6
            End If
            If INC.Length < (PrimieRighe + 2) Then Continue For
            ' The first data line must be a lone "þ", which is replaced with a default row, or
            ' contain both a tab and "þ"; any other file is skipped and left untouched.
            If F <> "" AndAlso INC(PrimieRighe) = "þ" Then
                INC(PrimieRighe) = ChrW(160) & "/" & ChrW(160) & "/þ010101" & vbTab & ChrW(15)
            Else
                R = F
                If F <> "" AndAlso (Not INC(PrimieRighe).Contains(vbTab) Or Not INC(PrimieRighe).Contains("þ")) Then
                    R = ""
                End If

                If R = "" Then Continue For
            End If


            File.Delete(F & S & "_CdO")
            Dim fn As Short = FreeFile()
            Dim LinR() As String = {}
            LeggePrimiRighi(fn, LinR, F & S)
            '                           S T R U T T U R A    F I L E   D'ESECUZIONE 
            'LinR(2) =  "A¥testo P.E.;B¥testo Sfrido P.E.¶C¥testo A corpo;D¥testo Sfrido A corpo¶E¥eventPrg.F.;F¥testo Sfrido P.F.¶G¥eventCom. F.;H¥testo Sfrido A Comp.F." '(solo indicativi)
            '----------------------------------------------------------------------------------------------------------------------'

            LinR(2) = ""

            If S.StartsWith("S") Then   'è un SAL   -  Da qui

                '**************  per il SAL ricavo le quantità dagli elenchi dell'AttiVeri    ****************

                Dim Prg As String = F & LinR(6) & "_Prg"
                R = ""
                R1 = LeggeScriveFile(Prg, R, "R", False, System.Text.Encoding.UTF8)

                LinR(4) = LinR(4).Split("¶")(0) & "¶" 'elimina parte in AttiVeri
                Prg = R1(4).Split("¶")(1)
                LinR(4) &= "¥¥" & Prg.Split("¥")(2) & "¶"
                Prg = R1(4).Split("¶")(2)
                LinR(4) &= "¥¥" & Prg.Split("¥")(2)

                If LinR(1) = "" Then LinR(1) = "¶¶"
                ' LinR(2) receives the first three certificate entries read by
                ' DatiGeneraliLeggeOld.
                LinR(2) = A(0) & "¶" & A(1) & "¶" & A(2)

                ' A(4) after its first character is a string of digit flags turned into booleans.
                ' Worked: "102" becomes "True,False,2", and the third flag 2 expands to
                ' "False,False,True,False", giving "True,False,False,False,True,False,"; 3 selects
                ' the fourth of those four flags and 0 or 1 the first or second.
                Prg = A(4).Substring(1)
                Prg = Prg.Replace("1", "True,")
                Prg = Prg.Replace("0", "False,")
                Dim P() As String = Prg.Split(",")
                If P(2) = "False" Then
                    P(2) = "True,False,False,False"
                ElseIf P(2) = "True" Then
                    P(2) = "False,True,False,False"
                ElseIf P(2) = "2" Then
                    P(2) = "False,False,True,False"
                ElseIf P(2) = "3" Then
                    P(2) = "False,False,False,True"
                End If
                Prg = P(0) & "," & P(1) & "," & P(2) & ","
                ' LinR(3) keeps its first and fourth ¶ segments and gains the flags, so it needs
                ' at least four segments.
                Dim Y As String() = LinR(3).Split("¶")
                LinR(3) = Y(0) & "¶" & Y(3) & "¶" & Prg
                LinR(5) = "" 'dati AttiVeri vNuovo
                '***********************************************************************************************'
            End If

            ' NC starts at -1 and becomes 0 at the first line of a SAL for which LavoriACorpo is
            ' true; from then on ImportoLavoriAcorpo adds each "€" line's share to it.
            R = "" : Dim NC As Double = -1 'è il Nuovo Costo per Arriv.Computo

            ' The header lines are joined into the _Prg file; a lone "¥" line ends the header and
            ' is replaced by a default flag line.
            For J As Short = 0 To LinR.Length - 1
                If LinR(J) = "¥" Then
                    R = R.TrimStart & vbNewLine & "True,False,2,2,False,False,False,True,True"
                    Exit For
                End If
                R = R & vbNewLine & LinR(J)
            Next J
            LeggeScriveFile(F & S & "_Prg", R, "W", True, Nothing)


            FileOpen(fn, F & S, OpenMode.Output)
            R = ""
            ' Trailing lines that are blank or only Chr(15) or Chr(17) are dropped, but never
            ' below index 6.
            For J As Short = INC.Length - 1 To 6 Step -1
                R = INC(J).Trim
                If R = "" Or R = Chr(15) Or R = Chr(17) Then
                    ReDim Preserve INC(INC.Length - 2)
                Else
                    Exit For
                End If
            Next J

            ' Lines before index 6 are not written back: the rewritten file starts at index 6
            ' whatever PrimieRighe was.
            For J As Short = 6 To INC.Length - 1
                If NC >= 0 Then
                    ImportoLavoriAcorpo(INC(J), NC)
                Else
                    If MyFile(I).StartsWith("S") And LavoriACorpo(INC(J)) Then NC = 0 'primo Cor trovato
                    INC(J) = INC(J).TrimEnd
                    ' A row of at least eight fields in which, of fields 2 to 5, only field 4 is
                    ' filled is reset: field 4 cleared, field 5 set to "?", field 6 cleared, and
                    ' only the first eight fields kept.
                    Dim A9() As String = INC(J).Split(vbTab)
                    If A9.Length >= 8 Then
                        If A9(4) <> "" And A9(2) = "" And A9(3) = "" And A9(5) = "" Then
                            A9(4) = "" : A9(5) = "?" : A9(6) = "" : INC(J) = A9(0) & vbTab & A9(1) & vbTab & A9(2) & vbTab & A9(3) & vbTab & A9(4) & vbTab & A9(5) & vbTab & A9(6) & vbTab & A9(7)
                        End If
                    End If
                End If

                PrintLine(fn, INC(J))
            Next J
            ' For a SAL the lump-sum total NC is saved as PrimiRighi(5) with two decimals; when no
            ' line opened the lump-sum section it stays -1 and is stored as "-1.00".
            If MyFile(I).StartsWith("S") Then
                PrimiRighi(5) = NC.ToString("0.00", nfi)
                SalvaPrimiRighi(5, (F & S))
            End If
            FileClose(fn)

            'il vecchio programma leggeva direttamente da file, ora, per sicurezza, leggo da File appena Scritto
            INC = LinR
            ' INC now holds the header lines LinR, so INC(1), INC(4), INC(5), INC(6) and INC(7)
            ' below are header entries, not data rows.
            G.Rows.Add("", S)
            Dim RG As Short = G.RowCount - 1 '    Riga Griglia

            '                           S T R U T T U R A    F I L E    L O  C A L I
            'G[X,Y]                     "0"  = '*' se riga in sosp.esec.
            'G[0,Y]                     "1"  = Nome File
            'G[0,Y]                     "2"  = Descrizione dell'elaborato
            'G[0,Y]                     "3"  = l'Importo Assoluto
            'G[0,Y]                     "4"  = l'Importo Predilavorato '----------- File dati LOCALI -------------'

            '                      S T R U T T U R A    F I L E    G E N E R A L E
            'S                          TotaleEseguito.                Totale Precedente
            'INC(7)                     "1"  = Comp.SCP,A.CDP;Prec.SCP,A.CDP      -----CORRETTA
            'Prg                        "2"  = P.E.;Sfrido P.E.               Prec P.E.;Prec. Sfrido P.E.
            'IN(3).Split("¶")(0)        "3"  = A corpo;Sfrido A corpo           Prec A corpo;Prec. Sfrido A corpo
            'DGn                        "4"  = P.F.;Sfrido P.F.           Prec P.F.;Prec. Sfrido P.F.
            'DG2                        "5"  = A comp.F.;Sfrido A comp.F.       Prec A comp.F.,Prec. Sfrido A comp.F.
            'PrimiRighi(5)              Somma dei primi volori dei vari SAL     \_ Nel file locale perchè è :"la somma dei
            '                                                                               i valori della 4° riga di Comp.
            If S.ToLower = ProgUfficiale.ToLower Or RG = 0 And ProgUfficiale = "" Then G.Item(0, RG).Value = "X"  'metto "X" nella prima cella
            T = INC(7)
            If S.StartsWith("P") Then numCm(0) += 1
            If S.StartsWith("V") Then numCm(1) += 1
            ' For a SAL the description starts from INC(6), the project name used for the _Prg
            ' above: its first letter upper-cased plus its last two characters, e.g. "progetto01"
            ' gives "P01".
            If S.StartsWith("S") Then
                T = INC(6) '  la causale
                If T.Length > 1 Then T = T.Substring(0, 1).ToUpper & T.Substring(T.Length - 2)

                ' When INC(1) has a ¶ but no "¶¶", its second and third segments are shown as SAL
                ' amount and amount paid.
                If Not INC(1).Contains("¶¶") Then
                    If INC(1).Contains("¶") Then
                        T = T & ", Importo SAL € " & INC(1).Split("¶")(1) & " - Liquidati € " & INC(1).Split("¶")(2)
                    End If
                End If
                numCm(2) += 1
            End If

            G.Item(2, RG).Value = T '                      "2" = Descrizione dell'elaborato 
            G.Item(3, RG).Value = INC(1).Split("¶")(0) '      "3" = l'Importo Assoluto  Prec
            ' Column 4 is the difference between the first ¶ segments of INC(4) and INC(5), column
            ' 5 the INC(5) value alone, both through Formatta; Val gives 0 for empty text.
            Dim Im1 As String = INC(4).Split("¶")(0)
            Dim Im2 As Object = INC(5).Split("¶")(0)
            Dim DA As String = "", sDA As String = ""
            G.Item(4, RG).Value = Formatta(Val(Im1) - Val(Im2), DA, sDA) '      "4" = l'Importo  Ottenuto.
            sDA = "" : DA = ""
            G.Item(5, RG).Value = Formatta(Val(Im2), sDA, DA) '      "5" = Importo porzione Pagata in altri Sal precedenti
            '------------------------------------------------------------------------------------------------------------------'  

        Next I


        ' Checks SAL numbering in grid order: KS is the number of the SAL in the row above, 0 when
        ' that row is not a SAL. Worked: Sal_01, Sal_02, Sal_04 flags Sal_04, since 4 > 2 + 1.
        ' Once a gap is found KS stays -1, so every later SAL numbered above 0 is flagged too.
        Dim KS As Short = 0
        For I As Short = 0 To G.RowCount - 1
            S = G.Item(1, I).Value
            ' A starred Progetto row loses its X mark.
            If S.StartsWith("P") And S.EndsWith("*") Then
                G.Item(0, I).Value = ""
            End If
            If S.StartsWith("S") Then
                If KS > -1 Then
                    KS = 0
                    Dim PrecSal As Object = G.Item(1, I - 1).Value
                    PrecSal = PrecSal.Replace("*", "")
                    If PrecSal.StartsWith("S") Then KS = Val(PrecSal.Substring(PrecSal.Length - 2))
                End If
                S = S.Replace("*", "")
                Dim KI As Short = Val(S.Substring(S.Length - 2))

                ' A flagged SAL gets "*" on its name, which excludes it from CreaArticoliLavoro
                ' and from the frmFoglioLavoro pass; its earlier description is kept only when the
                ' name already ended with "*".
                If KI > KS + 1 Then
                    S = G.Item(1, I).Value
                    If S.EndsWith("*") Then
                        S = G.Item(2, I).Value
                    Else
                        S = ""
                    End If

                    G.Item(2, I).Value = "Numerazione SAL non corretta. " & S
                    KS = -1
                    S = G.Item(1, I).Value
                    If Not S.Contains("*") Then
                        G.Item(1, I).Value = S & "*"
                    End If
                End If
            End If
        Next I


        ' CreaArticoliLavoro runs once the grid is complete, since it walks FormAvvio.FGrid1 and
        ' reads each listed file's _Prz.
        CreaArticoliLavoro()

        Dim ClienteOriginale As String = Cliente
        ' ConversioneInCorso stays True while frmFoglioLavoro is shown modally once per unstarred
        ' file, with Cliente set to that file's full path.
        ConversioneInCorso = True
        For I As Short = 0 To FormAvvio.FGrid1.Rows.Count - 1
            S = CType(FormAvvio.FGrid1.Item(1, I).Value, Object)
            If S.Contains("*") Then Continue For

            S = CartellaCorrente & "\" & S
            Cliente = S
            'una volta creato "CdO" se può azzerare la variabile "DatiGenRead" e rileggere il file aggiornato.
            frmFoglioLavoro.ShowDialog()

            '  ********* PER I SAL REGISTRO IL COMULATIVO DEL SAL PRECEDENTE MINORATO DEL RIBASSO **********
            Dim PrimiRighiSal() As String = PrimiRighi(4).Split("¶")
            ReDim Preserve PrimiRighiSal(3)
            PrimiRighiSal(3) = PrimiRighiSal(2)
            PrimiRighiSal(2) = PrimiRighiSal(1)
            PrimiRighiSal(0) = TotalGen(0).ToString(sDecim, nfi)
            PrimiRighiSal(1) = TotalGen(1).ToString(sDecim, nfi)

            If SM(2) <> "4" Then
                PrimiRighiSal(2) = TotalGen(2).ToString(sDecim, nfi) & "¥" & PrimiRighiSal(2).Split("¥")(1) & "¥" & PrimiRighiSal(2).Split("¥")(2)
            End If

            If SM(5) <> "4" Then
                PrimiRighiSal(3) = TotalGen(3).ToString(sDecim, nfi) & "¥" & PrimiRighiSal(3).Split("¥")(1) & "¥" & PrimiRighiSal(3).Split("¥")(2)
            End If

            PrimiRighi(4) = PrimiRighiSal(0) & "¶" & PrimiRighiSal(1) & "¶" & PrimiRighiSal(2) & "¶" & PrimiRighiSal(3)
            '  *************************************************************************************************

            If TipoFile(S) = "sal" Then
                Dim vv As Double = Val(PrimiRighi(5))
                If vv > 0 Then
                    vv = vv + Val(PrimiRighiSal(0))
                    PrimiRighi(4) = vv.ToString("0.00", nfi) & "¶¶" & PrimiRighiSal(2) & "¶" & PrimiRighiSal(3)
                End If
                PrimiRighi(3) = TotalGen(2).ToString(sDecim, nfi) & "¶" & TotalGen(3).ToString(sDecim, nfi) & "¶" & PrimiRighi(3).Split("¶")(2)

                '                    COMMENTI
                'PrimiRighi(5)      in SAL la somma dei Totali Eseguiti mano d'Opera senza Ribasso    ____ Va Mantenuta!
                'PrimiRighi(4)      in SAL cumulativo del sal precedente     ____ Va Mantenuta!
                'PrimiRighi(3)      in SAL un valore fittizio "0" + "0" + SCnote &"¶" & SMnote
                '                                          _Importi in E/C_ ^ _Importi in E/A_ ^  SCnote & SMnote
                '-----------------------------------------------------------------------------'

                If Val(S.Substring(S.Length - 2)) < numCm(2) Then
                    PrimiRighi(3) &= "True,False,False"
                Else
                    PrimiRighi(3) &= "False,False,False"
                End If
            Else
                ' For a project or variant, PrimiRighi(5) holds the two TotRibInc totals with two
                ' decimals.
                PrimiRighi(5) = TotRibInc(0, 0).ToString("0.00", nfi) & "¶" & TotRibInc(1, 0).ToString("0.00", nfi)
            End If
            SalvaPrimiRighi("", (S))
        Next I
        ' After the loop the SAL accumulator is reset, Cliente cleared, the general data re-read
        ' and the grid emptied.
        ReDim TotSalPrecedenti(4)
        ConversioneInCorso = False
        Cliente = "" : DatiGeneraliLegge()

        G.RowCount = 0
    End Sub

    ''' <summary>
    ''' Builds ArticoliLavoro in CartellaCorrente and one _Art file per unstarred grid row from that
    ''' row's _Prz file, deleting each _Prz after reading it and 0_Cor after loading it.
    ''' ArticoliLavoro gets a key line "list¶code¶Par" and a detail line for each distinct coded
    ''' article, skipping Prezzi Interni and CorpiDopera; each _Art file gets every non-empty line
    ''' not starting with Chr(1) to Chr(3), sorted by its first field.
    ''' </summary>
    Public Sub CreaArticoliLavoro()
        Dim G As DataGridView = FormAvvio.FGrid1
        Dim T As String = ""
        Dim CL As New List(Of String)
        Dim F As String = CartellaCorrente & "\0_Cor"

        ' 0_Cor is read as pairs: the part of the first line before Chr(2) as key and the second
        ' line as value, stored one after the other in CL, so a key at position p has its value at
        ' p + 1.
        If File.Exists(F) Then
            Dim fn As Short = FreeFile()
            FileOpen(fn, F, OpenMode.Input)
            Do Until EOF(fn)
                CL.Add(LineInput(fn).Split(Chr(2))(0))
                CL.Add(LineInput(fn))
            Loop
            FileClose(fn)
            File.Delete(F)
        End If

        Dim fl As Short = FreeFile()
        FileOpen(fl, CartellaCorrente & "\ArticoliLavoro", OpenMode.Output)
        For K As Short = 0 To G.RowCount - 1
            ' P is a scratch grid used only to sort one file's lines: each line goes whole into
            ' column 0.
            Dim P As New DataGridView
            P.AllowUserToAddRows = False
            P.RowCount = 0
            P.ColumnCount = 11
            F = G.Item(1, K).Value
            F = CartellaCorrente & "\" & F
            If F.EndsWith("*") Then Continue For
            Dim A() As String = LeggeScriveFile(F & "_Prz", "", "R", True, Nothing)
            File.Delete(F & "_Prz")
            Dim fA As Short = FreeFile()
            FileOpen(fA, F & "_Art", OpenMode.Output)

            ' Indice, Par and ArtTar are declared outside the line loop, so a line with fewer than
            ' 15 fields keeps the Indice left by the previous line. This local Indice hides the
            ' module-level one, which is why the global is reached below through Module1.Indice.
            Dim Indice As String = "", Par As String = "", ArtTar As String = ""
            For I As Short = 0 To A.Length - 1
                A(I) = A(I).Trim
                If A(I).StartsWith(CStr(Chr(1))) Or A(I).StartsWith(CStr(Chr(2))) Or A(I).StartsWith(CStr(Chr(3))) Then Continue For
                If A(I) = "" Then Continue For
                Dim A1() As String = A(I).Trim.Split(vbTab)
                Dim v As String = "", Q As String = "", NS As String = ""
                If A1.Length < 15 Then
                    '   occorre controllare se è una riga d'intestazione senza codice
                    ReDim Preserve A1(14)
                Else
                    v = A1(3).Replace("*", "")
                    Q = A1(8)
                    NS = A1(9)
                    Indice = A1(16)
                    F = A1(2)
                    ' When a Campania list folder is missing, the name is tried without spaces or,
                    ' when it has none, with "Campania " in front, e.g. "Campania X" becomes
                    ' "CampaniaX"; the new name is used only if that folder exists.
                    If Indice <> "" And Indice.ToLower.StartsWith("campania") And Not Indice.StartsWith("§") And Not Indice = "Prezzi Interni" Then
                        Dim KC As String = Indice
                        If Not Directory.Exists(Application.StartupPath & "\Prezzari\" & KC) Then
                            If KC.Contains(" ") Then
                                KC = KC.Replace(" ", "")
                            Else
                                KC = "Campania " & KC
                            End If
                            If Directory.Exists(Application.StartupPath & "\Prezzari\" & KC) Then
                                Indice = KC
                                A1(16) = Indice
                            End If
                        End If
                    End If

                    ' With offertaPrezzi, the value stored in CL under list name plus code
                    ' supplies NS as its fifth tab field.
                    If offertaPrezzi Then
                        Dim Chiave As String = Indice & F
                        Dim Pos As Short = CL.IndexOf(Chiave)
                        If Pos > -1 Then
                            Chiave = CL.Item(Pos + 1)
                            NS = Chiave.Split(vbTab)(4)
                        End If
                    End If

                    If Indice = "" Then
                        Indice = "¶SenzaCodice¶"
                    Else
                        Dim Des As String = "", Art As String = "", Cap As String = "", VV As String = "", Pr As String = "", SAL As String = "", DesR As String = ""
                        Dim Im As String
                        DesR = A1(1)
                        Par = A1(17)

                        Im = A1(6)
                        Des = (A1(14)).Replace(CStr(Chr(4)) & CStr(Chr(4)), Chr(160)) 'descrizione estesa   -- la vecchia "x"
                        Art = (A1(15)).Replace(CStr(Chr(4)) & CStr(Chr(4)), Chr(160)) 'descizione ridotta   -- la vecchia "q"
                        Cap = A1(21) : VV = (A1(19)).Replace("00.", "0.") 'Prz Eseg.
                        Pr = A1(22) : SAL = (A1(20)).Replace("00.", "0.")
                        ' Prezzi Interni rows carry their values in other fields, so they are
                        ' moved: v to Q, Cap to VV, Pr to SAL, with zero amounts written as
                        ' "0.00".
                        If Indice = "Prezzi Interni" Then
                            Q = v : v = ""
                            VV = Cap : Cap = ""
                            If Val(VV) = 0 Then VV = "0.00"
                            SAL = Pr : Pr = ""
                            If Val(SAL) = 0 Then SAL = "0.00"
                        End If
                        Indice = Indice & "¶" & F & "¶" & Par

                        ' Prezzi Interni and CorpiDopera articles, and keys already in T, skip
                        ' ArticoliLavoro and go straight to the _Art line. T holds keys each
                        ' followed by a comma; testing with commas on both sides matches whole
                        ' keys only, so "A¶1¶" does not match inside "XA¶1¶".
                        If Indice.StartsWith("Prezzi Interni¶") Or Indice.StartsWith("CorpiDopera¶") Then GoTo Riga
                        If ("," & T).Contains("," & Indice & ",") Then GoTo Riga

                        T &= Indice & ","

                        PrintLine(fl, Indice)
                        ArtTar = ""
                        ' For a "%" item the module-level Indice and Articolo are set so
                        ' ArticoloDiTariffa can return the related tariff article, written in
                        ' field 17 of the detail line.
                        If Im = "%" Then 'se il F.E. è 1 aggiungo la tariffa dei Dsp. e Tras.)
                            Module1.Indice = A1(16) : Articolo = Par
                            Dim Tr, D1, T2, D2, Ta As String
                            Ta = "" : Tr = "" : D1 = "" : T2 = "" : D2 = ""
                            ArticoloDiTariffa(Ta, Tr, D1, T2, D2)
                            ArtTar = Ta
                        End If

                        ' Detail line fields: 0 DesR, 2 v, 5 Im, 7 Q, 8 NS, 13 and 14 the long and
                        ' short texts, 17 the tariff article, 18 to 21 Cap, VV, Pr and SAL; other
                        ' positions stay empty.
                        F = DesR & vbTab & vbTab & v & vbTab & vbTab & vbTab & Im & vbTab & vbTab & Q & vbTab & NS & vbTab & vbTab & vbTab & vbTab & vbTab & Des & vbTab & Art & vbTab & vbTab & vbTab & ArtTar & vbTab & Cap & vbTab & VV & vbTab & Pr & vbTab & SAL
                        PrintLine(fl, F.TrimEnd)

                    End If
                End If

' Field 0 is padded to four characters so that text sorting of P follows numeric order, e.g. "
' 9" sorts before "  10"; lines whose key has no list part also carry fields 14, v, 6, 21 and 22.
Riga:           F = A1(0).PadLeft(4, " ") & vbTab & Indice & vbTab & A1(4) & vbTab & A1(5) & vbTab & A1(7)
                If Indice.Split("¶")(0) = "" Then
                    F &= vbTab & vbTab & A1(14) & vbTab & v & vbTab & A1(6) & vbTab & A1(21) & vbTab & A1(22)
                End If
                P.Rows.Add(F)
            Next I

            ' Each row is written as column 0 trimmed plus the empty columns; the trim removes the
            ' sorting padding and TrimEnd drops the trailing tabs, so the line comes out without
            ' them.
            P.Sort(P.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
            For J As Short = 0 To P.Rows.Count - 1
                F = ""
                For I As Short = 0 To P.Columns.Count - 1
                    Dim V As String = P.Item(I, J).Value
                    If V Is Nothing Then V = ""
                    F &= vbTab & V.Trim
                Next I
                PrintLine(fA, F.Substring(1).TrimEnd)
            Next J
            FileClose(fA) : P.Dispose()
        Next K

        FileClose(fl)
    End Sub

    ''' <summary>
    ''' Reads the old general-data file F in a fixed order: tariffs through DatiTariffeLegge,
    ''' professionals through LeggeProfessionisti, then project data, local data and certificate
    ''' data into DatiCertificato. On success the data is passed to frmVerbali and frmDatiProgetto,
    ''' saved there, and written by DatiGeneraliSalva; a failure shows a message asking for the data
    ''' to be re-entered.
    ''' </summary>
    Private Sub DatiGeneraliLeggeOld(ByVal F As String, ByRef DatiCertificato() As String)

        Dim DatiProgetto(14) As String
        Dim DescrDir(2) As String
        Dim DatiLoc(7) As String
        Dim fn As Short = FreeFile()
        Dim D As String = ""
        Dim y As Short = 0
        FileOpen(fn, F, OpenMode.Input)

        ' The helpers share the open file number and report failure through it: -1 from
        ' DatiTariffeLegge, 0 from LeggeProfessionisti, each after closing the file.
        DatiTariffeLegge(DatiProgetto, fn)
        If fn = -1 Then
            D = ""
            GoTo Fine1
        End If

        LeggeProfessionisti(fn)
        If fn = 0 Then
            D = ""
            GoTo Fine1
        End If

        Dim S As String
        Try
            S = LineInput(fn)
            y = 0
            If S.StartsWith(Chr(1)) Then
                y = 1
                S = S.Substring(1)
                D = Application.StartupPath & "\LogoUtente"
                If Not File.Exists(D & ".Txt") Or Not File.Exists(D & ".Bmp") Then
                    y = 0
                End If
            End If

            DatiProgetto(0) = S
            S = LineInput(fn) : DatiProgetto(1) = S
            Dim D1() As String

            Dim TB As TextBox = Nothing
            ' Seven values fill DatiProgetto out of order: reads 0 to 3 are whole lines with runs
            ' of quotes collapsed to one, stored at 2, 3, 8 and 9; reads 4 to 6 are
            ' comma-delimited fields stored at 5, 6 and 7.
            For I As Short = 0 To 6
                If I > 3 Then
                    Input(fn, S)
                Else
                    S = LineInput(fn)
                    S = System.Text.RegularExpressions.Regex.Replace(S, """+", """")
                End If
                Select Case I
                    Case 0 : y = 2
                    Case 1 : y = 3
                    Case 2 : y = 8
                    Case 3 : y = 9
                    Case 4 : y = 5
                    Case 5 : y = 6
                    Case 6 : y = 7
                End Select
                DatiProgetto(y) = S
            Next I
            '=================================================================================
            Input(fn, S) : DatiLoc(5) = S  'data 27/08/2015
            ' The session list is split on "+" and handed out one entry per local-data triple
            ' below.
            Input(fn, S) : D1 = S.Split("+") 'data delle sessioni 20/09/2013
            Input(fn, S)

            ' A value without "/" leads to three more reads, clearing DatiLoc(2) to (4), and the
            ' last value read is parsed. A value not starting with "00/" is split after ten
            ' characters into DatiLoc(0) and (1); a shorter value raises and ends in Fine1.
            If Not S.Contains("/") Then
                DatiLoc(2) = "" : Input(fn, S)
                DatiLoc(3) = "" : Input(fn, S)
                DatiLoc(4) = "" : Input(fn, S)
            End If

            DatiLoc(0) = "" : DatiLoc(1) = ""
            If S <> "" Then
                If Not S.StartsWith("00/") Then
                    DatiLoc(0) = S.Substring(0, 10)
                    DatiLoc(1) = S.Substring(10)
                End If
            End If

            ' Certificate entries are assembled from eight reads, e.g. entry 1 becomes the seventh
            ' value, "¥" and the second value, and entry 7 joins the fifth and sixth values with
            ' "¥".
            DatiCertificato(0) = "Per Materiali giacenti in cantiere¥"
            For I As Short = 0 To 7
                If I > 5 Then
                    S = LineInput(fn)
                    S = System.Text.RegularExpressions.Regex.Replace(S, """+", """")
                Else
                    Input(fn, S)
                End If
                If I = 0 Then DatiCertificato(0) = DatiCertificato(0) & S
                If I = 1 Then DatiCertificato(1) = "¥" & S
                If I = 2 Then DatiCertificato(2) = "¥" & S
                If I = 3 Then DatiCertificato(3) = S & "^"
                If I = 4 Then DatiCertificato(7) = S & "¥"
                If I = 5 Then DatiCertificato(7) = DatiCertificato(7) & S
                If I = 6 Then DatiCertificato(1) = S & DatiCertificato(1)
                If I = 7 Then DatiCertificato(2) = S & DatiCertificato(2)
            Next I

            ' A Chr(1) in the next value splits it: the first part goes in front of entry 3 and
            ' the second becomes entry 4; otherwise entry 4 is "¥¥¥" plus the value.
            Input(fn, S)
            If Not S.Contains(Chr(1)) Then
                DatiCertificato(4) = "¥¥¥" & S
            Else
                DatiCertificato(3) = S.Split(Chr(1))(0) & "¥" & DatiCertificato(3) : DatiCertificato(4) = S.Split(Chr(1))(1)
            End If


            Dim K As Short
10:         K = 8 : y = 0
            ' The remaining lines, up to one containing "°", add triples from DatiLoc(8): the
            ' first two whitespace-separated words of the line and the next session from D1 while
            ' any remain.
            Do Until EOF(fn)
                S = LineInput(fn)
                If S.Contains("°") Then Exit Do
                ReDim Preserve DatiLoc(K + 3 - 1) : DatiLoc(K) = S.Split()(0)
                DatiLoc(K + 1) = S.Split()(1)
                If y < D1.Length Then DatiLoc(K + 2) = D1(y) : y += 1
                K += 3
            Loop

        Catch ex As Exception
            D = ex.Message
            GoTo Fine1
        End Try
        FileClose(fn)

        ' Each form loads the old data, saves it with SalvaAnnulla("v") and is disposed; dGara
        ' "offerta¶" becomes "¶" after the project form has loaded.
        frmVerbali.CaricaVerbaliOld(DatiLoc)

        frmVerbali.SalvaAnnulla("v") : frmVerbali.Dispose()

        frmDatiProgetto.CaricaDatiProgettoOld(DatiProgetto)
        If dGara = "offerta¶" Then dGara = "¶"

        frmDatiProgetto.SalvaAnnulla("v") : frmDatiProgetto.Dispose()


        ' dCertificato joins certificate entry 3 with the first ¥ field of entry 7.
        dCertificato = DatiCertificato(3) & "¥" & DatiCertificato(7).Split("¥")(0)

        ManoDoperaSi = 0

        DatiGeneraliSalva()
        Exit Sub
' Reached from a helper's failure flag or from an exception: D holds the exception text or is
' empty, and the message points the user to DatiGenerali.
Fine1:
20:     D &= vbNewLine & "Anomalia riscontrata durante la lettura dei dati generali." & vbNewLine
        MsgBox(D & "Il Computo viene comunque caricato ma sarà necessario ridigitare i dati persi, " & "attivando la procedura ""DatiGenerali"".")
        FileClose(fn)
    End Sub

    ''' <summary>
    ''' Reads the professionals block: one line split on Chr(2) and Chr(1) into RuProcedimento,
    ''' RigoSopra and RigoGiù, then a type T and a count P, then P lines joined with ¶ into
    ''' dProfessionisti(0). On any exception the file is closed and Fl set to 0, which the caller
    ''' checks.
    ''' </summary>
    Public Sub LeggeProfessionisti(ByRef Fl As Short)
        'legge il primo set di dati 
        Dim I As Short, T, P, S As Short
        Dim A As String = ""
        Try
            A = LineInput(Fl)
            RuProcedimento = A.Split(Chr(2))(1)
            A = A.Split(Chr(2))(0)
            RigoSopra = A.Split(Chr(1))(0)
            RigoGiù = A.Split(Chr(1))(1)
            A = ""
            Input(Fl, T) : Input(Fl, P)
            ' Worked: "Nome, Ruolo" becomes "Nome¥Ruolo", and a line without a comma gets "¥"
            ' appended. A count of zero leaves A empty, so Substring(1) raises and the Catch path
            ' is taken.
            For I = 1 To P
                Dim K As String = LineInput(Fl) : If K Is Nothing Then K = ""
                Dim X As Short = K.IndexOf(",")
                If X >= 0 Then K = K.Split(",")(0) & "¥" & K.Substring(X + 1).Trim
                If Not K.Contains("¥") Then K &= "¥"
                A &= "¶" & K
            Next I
            dProfessionisti(0) = A.Substring(1) 'non serve inserire 3 professionisti "vuoti"
            A = ""
            ' T of 0 or -1 means a second list follows, whose lines are converted the same way but
            ' without the added "¥"; for -1 that list is read and then replaced by the first one.
            If T = 0 Or T = -1 Then
                Input(Fl, S)
                For I = 1 To S
                    Dim K As String = LineInput(Fl) : If K Is Nothing Then K = ""
                    Dim X As Short = K.IndexOf(",")
                    If X >= 0 Then K = K.Split(",")(0) & "¥" & K.Substring(X + 1).Trim
                    A &= "¶" & K
                Next I
                dProfessionisti(1) = A.Substring(1)
                A = ""
            End If
            If T = -1 Then dProfessionisti(1) = dProfessionisti(0)
        Catch ex As Exception
            FileClose(Fl) : Fl = 0
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Reads the tariff section at the start of the old file: official project and completion date,
    ''' the sign and value of a price variation into DatiProgetto(13) and (14), and three increments
    ''' into DatiProgetto(10). DatiProgetto is passed ByVal, but as an array its element writes are
    ''' seen by the caller. Any exception closes the file and sets R to -1.
    ''' </summary>
    Private Sub DatiTariffeLegge(ByVal DatiProgetto() As String, ByRef R As Short)

        Try
            Dim C1 As Short

            Dim S As String = ""
            Input(R, S)
            ' Worked: "Progetto01/gg/mm/aaaa" gives ProgUfficiale "Progetto01" and DataUltimazione
            ' "gg/mm/aaaa"; a value ending in "/" leaves DataUltimazione unchanged.
            ProgUfficiale = S.Split("/")(0) 'la Data è stata esclusa dai Dati Generali.
            If S.Contains("/") Then If Not S.EndsWith("/") Then DataUltimazione = S.Split("/")(1) & "/" & S.Split("/")(2) & "/" & S.Split("/")(3)
            Input(R, S) : DatiProgetto(13) = S  ' Percen. e dat. Van. Arr.
            ' Only the part of the third value before "/" is used. A non-zero value sets
            ' DatiProgetto(13) to its sign and (14) to its digits; zero falls back to the previous
            ' value, where "/" alone means none and otherwise the sign and value lie on either
            ' side of "/".
            Input(R, S) : Dim Pr As String = "0"
            If S.Contains("/") Then Pr = S.Split("/")(1) : S = S.Split("/")(0)
            If Val(S) = 0 Then S = ""  'così evito che ci siano segni + o -
            DecimaliNumeri(S, 3)

            If Val(S) > 0 Then DatiProgetto(13) = "+" : DatiProgetto(14) = S

            If Val(S) < 0 Then DatiProgetto(13) = "-" : DatiProgetto(14) = S.Substring(1)

            If Val(S) = 0 Then
                S = DatiProgetto(13)
                If S = "/" Then
                    DatiProgetto(13) = "" : DatiProgetto(14) = ""
                Else
                    DatiProgetto(13) = S.Split("/")(0)
                    DatiProgetto(14) = S.Split("/")(1)
                End If
            End If

            ' Increments come as three ¶-separated "value¥label" pairs, stored with Chr(1) and
            ' Chr(2) in the file; a value without a label gets "Incremento n. 1", "2" or "3".
            S = LineInput(R)
            S = S.Replace(Chr(1), "¥") : S = S.Replace(Chr(2), "¶")
            If S.EndsWith("¶") Then S = S.Substring(0, S.Length - 1)
            Dim P() As String = S.Split("¶")

            S = P(0).Split("¥")(1)
            Pr = P(1).Split("¥")(1)
            Dim P1 As String = P(2).Split("¥")(1)
            If P(0).Split("¥")(0) <> "" And S = "" Then S = "Incremento n. 1"
            If P(1).Split("¥")(0) <> "" And Pr = "" Then Pr = "Incremento n. 2"
            If P(2).Split("¥")(0) <> "" And P1 = "" Then P1 = "Incremento n. 3"
            DatiProgetto(10) = P(0).Split("¥")(0) & "¥" & S & "¶" & P(1).Split("¥")(0) & "¥" & Pr & "¶" & P(2).Split("¥")(0) & "¥" & P1

            '---------------------------------------------------------------------------------------------------------------------------------------------------------------
            S = LineInput(R)
            ' Two more lines are consumed so that LeggeProfessionisti starts reading after them.
            S = LineInput(R) : C1 = S.IndexOf(",")  'livello ribasso Prz Bas.
            If C1 <> -1 Then Pr = S.Substring(0, C1) : S = S.Substring(C1 + 1) Else Pr = S : S = ""

        Catch ex As Exception
            FileClose(R) : R = -1
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Adds to T the share of a line starting with "€": field 7 as a percentage of the amount
    ''' before "=", with its first two characters dropped. Worked: field 7 of 10 on an amount of
    ''' 1000 gives 10 × 1000 / 100 = 100 before formatting. Other lines leave T unchanged.
    ''' </summary>
    Private Sub ImportoLavoriAcorpo(ByVal A As String, ByRef T As Double)

        If Not A.StartsWith("€") Then Exit Sub

        Dim P As Double = Val(A.Split(vbTab)(7))
        A = A.Split("=")(0).Substring(2).Trim
        CompattaLire(A)
        Dim SS, DA As String
        P = (Val(P) * Val(A)) / 100
        SS = "" : DA = "" : A = Formatta(P, SS, DA)
        CompattaLire(A)
        T += Val(A)
    End Sub


    ''' <summary>
    ''' Creates whatever is missing under the startup folder: Prezzari and Gruppi copied from CmpW
    ''' and converted, or Prezzari filled from the web list; Capitolato; the default group files;
    ''' the §#ArchivioAnalisi archive; and FileDef converted from an old defCOM file. Each step is
    ''' guarded by a check for its folder or file.
    ''' </summary>
    Public Sub AggiornamentoArchivioPrezzari(ByVal CmpW As String)
        '           Sub per la verifica e l'installazione automatica della struttura di cartelle riguardanti 
        '           l'ArchivioAnali"§#ArchivioAnalisi", "§Gruppi" e "Prezzari". Attivo solo se non esistono.
        Dim S As String = "", AP As String = "1", PP As String = ""

        ' Copying and ConverteArchivioGruppi run before CreaDefGruppi below, so converted group
        ' files are in place first and the defaults are written only where no file exists.
        If Not Directory.Exists(Application.StartupPath & "\Prezzari") And CmpW <> "" Then
            Dim Cartelle() As String = {"Gruppi", "Prezzari"}
            For I As Short = 0 To Cartelle.Length - 1
                My.Computer.FileSystem.CopyDirectory(CmpW & "\" & Cartelle(I), Application.StartupPath & "\" & Cartelle(I), True)
            Next I
            ConverteArchivioAnalisi()
            ConverteArchivioGruppi()
        End If

        ' ListaPrezzariWeb is read in groups of three: list names at 1, 4, 7 and 10, each with the
        ' value two places after it (3, 6, 9, 12), and both go into ListaPrezzari.
        If Not Directory.Exists(Application.StartupPath & "\Prezzari") Then
            frmPrezzari.CaricaPrezzario("#perAnalisi", False)
            S = ListaPrezzariWeb(1)
            frmPrezzari.CaricaPrezzario(S, False)
            ListaPrezzari.Add(S)
            ListaPrezzari.Add(ListaPrezzariWeb(3))
            PP = S & "/" & ListaPrezzariWeb(3)
            S = ListaPrezzariWeb(4)
            frmPrezzari.CaricaPrezzario(S, False)
            ListaPrezzari.Add(S)
            ListaPrezzari.Add(ListaPrezzariWeb(6))
            PP = PP & "," & S & "/" & ListaPrezzariWeb(6)
            S = ListaPrezzariWeb(7)
            frmPrezzari.CaricaPrezzario(S, False)
            ListaPrezzari.Add(S)
            ListaPrezzari.Add(ListaPrezzariWeb(9))
            PP = PP & "," & S & "/" & ListaPrezzariWeb(9)
            S = ListaPrezzariWeb(10)
            frmPrezzari.CaricaPrezzario(S, False)
            ListaPrezzari.Add(S)
            ListaPrezzari.Add(ListaPrezzariWeb(12))
            PP = PP & "," & S & "/" & ListaPrezzariWeb(12)
        End If

        If Not Directory.Exists(Application.StartupPath & "\Capitolato") Then
            frmPrezzari.CaricaPrezzario("#Capitolato", False)
            If ListaPrezzariWeb.Count > 0 Then AP = ListaPrezzariWeb(0).Split(",")(2)
        End If

        S = Application.StartupPath & "\Gruppi\"
        If Not Directory.Exists(S) Then CreaDirectory(S)

        CreaDefGruppi(S & "LavorazioniCapitolato")
        CreaDefGruppi(S & "LavorazioniCrono")

        ' The new archive's 0_Indice starts with "\/Anl01", the form ConvertiIndice treats as
        ' already converted; Indice is set to the folder name before NuovoArticolo adds Anl01.
        S = Application.StartupPath & "\Prezzari\§#ArchivioAnalisi"

        If Not Directory.Exists(S) Then
            Directory.CreateDirectory(S)
            Dim fn As Short = FreeFile()
            FileOpen(fn, S & "\0_Indice", OpenMode.Output)
            PrintLine(fn, "\/Anl01" & vbNewLine & "Anl01" & vbTab & "Descrizione Capitolo 01")
            FileClose(fn)
            Indice = IO.Path.GetFileName(S)
            NuovoArticolo("Anl01")
        End If

        CmpW = IngObneNix & "defCOM"
        ' The old defCOM is read in its fixed field order: a fourth value "#n" sets MaxSLV to n,
        ' otherwise MaxSLV stays -1, and a value of "-2" means six fields are skipped instead of
        ' eight.
        If Not File.Exists(FileDef) And File.Exists(CmpW) Then
            Dim fn As Short = FreeFile()
            FileOpen(fn, CmpW, OpenMode.Input)

            Dim S4 As String = LineInput(fn)
            Input(fn, S)
            Dim Tm As String = ""
            Input(fn, Tm)
            Input(fn, Tm)
            Input(fn, S)

            '*************************************************************************************************************************

            MaxSLV = -1
            If S.StartsWith("#") Then
                MaxSLV = Val(S.Substring(1))
                Input(fn, S)
            End If

            If S <> "-2" Then
                Input(fn, S) : Input(fn, S) : Input(fn, S) : Input(fn, S)
                Input(fn, S) : Input(fn, S) : Input(fn, S) : Input(fn, S)
            Else
                Input(fn, S) : Input(fn, S) : Input(fn, S) : Input(fn, S) : Input(fn, S) : Input(fn, S)  'N.Prg.;Num.EleCpNormale;
            End If
            Dim S11 As String = LineInput(fn) : Dim S12 As String = LineInput(fn)

            '**************************************************************************************************
            Dim S13(1) As String, S14() As String = {}, S15() As String = {}

            ' Two professional lists follow, read as in LeggeProfessionisti: K4 lines into S13(0)
            ' and, when K3 is 0, K5 more into S13(1); each "a, b" becomes "a¥b". An empty second
            ' list copies the first.
            Dim K3 As Short, K4 As Short : Input(fn, K3) : Input(fn, K4)
            ReDim S14(K4)
            For I As Short = 1 To K4 : S14(I) = LineInput(fn)
                Dim K As Short = S14(I).IndexOf(",")
                If K > -1 Then
                    S14(I) = S14(I).Substring(0, K) & "¥" & S14(I).Substring(K + 1).Trim
                End If
                S13(0) &= "¶" & S14(I)
            Next I
            If S13(0) <> "" Then S13(0) = S13(0).Substring(1)
            If K3 = 0 Then
                Dim K5 As Short : Input(fn, K5)
                ReDim S15(K5)
                For I As Short = 1 To K5
                    S15(I) = LineInput(fn)
                    Dim InA As Short = S15(I).IndexOf(",")
                    If InA > -1 Then S15(I) = S15(I).Substring(0, InA) & "¥" & S15(I).Substring(InA + 1).Trim
                    S13(1) &= "¶" & S15(I)
                Next I
            End If

            If S13(1) = "" Then S13(1) = S13(0) Else S13(1) = S13(1).Substring(1)
            FileClose(fn)
            '   *************   adattamento alla versione nuova.
            S = ""
            ' Only odd positions of S11 are kept, e.g. "a,1,b,2" gives "1,2".
            Dim Sp() As String = S11.Split(",")
            Dim I1 As Short = 0
            For I As Short = 1 To Sp.Length - 1 Step 2
                S &= "," & Sp(I)
            Next I
            S = S.Substring(1)
            If System.Diagnostics.Debugger.IsAttached Then Stop
            Dim fm As Short = FreeFile()
            FileOpen(fm, FileDef, OpenMode.Output)
            ' FileDef layout: MaxSLV with "Capitolato/1", the kept values, both lists, then S12
            ' split on Chr(1) and Chr(2) into three lines after removing "Intestazione" and "A piè
            ' di Pagina".
            PrintLine(fm, MaxSLV.ToString & ";" & "Capitolato" & "/" & "1")
            PrintLine(fm, S)
            PrintLine(fm, S13(0))
            PrintLine(fm, S13(1))

            S12 = S12.Replace("Intestazione", "").Trim : S12 = S12.Replace("A piè di Pagina", "").Trim
            PrintLine(fm, S12.Split(Chr(1))(0))
            S = "" : If S12.Contains(Chr(1)) Then S = S12.Split(Chr(1))(1)
            S12 = S

            Dim B As String = ""
            PrintLine(fm, S12.Split(Chr(2))(0))
            If S12.Contains(Chr(2)) Then B = S12.Split(Chr(2))(1)
            PrintLine(fm, B)
            FileClose(fm)
        End If

        If File.Exists(FileDef) Or Not File.Exists(CmpW) Then
            CmpW = ""
        End If

    End Sub

    Public Sub caricaunitabase()


    End Sub

    ''' <summary>
    ''' Writes a default "Edilizia" list inside folder F unless that file already exists; the list
    ''' is chosen by whether the path contains "Capitolato" or "Crono", and a path with neither gets
    ''' an empty file.
    ''' </summary>
    Public Sub CreaDefGruppi(ByVal F As String)
        CreaDirectory(F)
        F &= "\Edilizia"
        If File.Exists(F) Then Exit Sub

        Dim fn As Short = FreeFile()
        FileOpen(fn, F, OpenMode.Output)
        If F.Contains("Capitolato") Then
            PrintLine(fn, "Demolizione")
            PrintLine(fn, "Opere e strutture in fondazione")
            PrintLine(fn, "Opere e strutture in elevazione")
            PrintLine(fn, "Murature portanti")
            PrintLine(fn, "Calcestruzzi e ferro")
            PrintLine(fn, "Tamponature e tramezzi")
            PrintLine(fn, "Solai")
            PrintLine(fn, "controsoffitti")
            PrintLine(fn, "Pavimenti e rivestimenti orizzontali")
            PrintLine(fn, "Intonaci e rivestimenti verticali interni ed esterni")
            PrintLine(fn, "Isolamenti e impermeabilizzazioni")
            PrintLine(fn, "Infissi interni")
            PrintLine(fn, "Infissi esterni")
            PrintLine(fn, "Lavori di pittura e rifiniture")
            PrintLine(fn, "Impianto idrico - sanitari")
            PrintLine(fn, "Impianto elettrico")
            PrintLine(fn, "Impianto termico e di condizionamento")
            PrintLine(fn, "Impianto di depurazione")
            PrintLine(fn, "Sistemazioni varie")
            PrintLine(fn, "Compensi a corpo")
            PrintLine(fn, "Forniture")
            PrintLine(fn, "Attrezzature provvisionali")
        End If


        If F.Contains("Crono") Then
            PrintLine(fn, "Scavo di sbancamento")
            PrintLine(fn, "Scavi a sezione ristretta per fondazioni")
            PrintLine(fn, "Getto opere di fondazione")
            PrintLine(fn, "Armatura e Getto 1° Solaio")
            PrintLine(fn, "Armatura e Getto 2° Solaio")
            PrintLine(fn, "Strutture di copertura")
            PrintLine(fn, "Tompagni esterni e tramezzi")
            PrintLine(fn, "Pavimentazioni")
            PrintLine(fn, "Rifiniture Interne")
            PrintLine(fn, "Rifiniture Esterne")
        End If
        FileClose(fn)

    End Sub

    ' **********************************************************************************************
    Private Sub ConverteArchivioAnalisi()

        ' Reorganises #PerAnalisi: its loose files move into Materiali, Analisi files become
        ' Anl01, Anl02 and so on in §#ArchivioAnalisi, and 0_Trasporti and 0_Manodopera get
        ' folders of their own. The first part is skipped when Materiali exists, the rest when
        ' §#ArchivioAnalisi exists, and the last moves run only when an Analisi folder was
        ' present.
        Dim Fo As String = Application.StartupPath & "\Prezzari\#PerAnalisi\"

        Dim Fn As String = Application.StartupPath & "\Prezzari\#PerAnalisi\Materiali\"
        Dim FNf As String = Fn & "0_Indice"
        Dim F As Short

        If Not Directory.Exists(Fn) Then  '  "#PerAnalisi \ Materiali" esiste quando già convertito.

            Directory.CreateDirectory(Fn)
            F = FreeFile()

            FileOpen(F, FNf, OpenMode.Output)

            Dim N1() As String = System.IO.Directory.GetFiles(Fo) 'restituisca i nomi di tutti file in una cartella.
            ' Only the first moved file is listed in 0_Indice: after that write the handle is
            ' closed and F set to 0, and later files are moved without being listed.
            For I As Short = 0 To N1.Length - 1
                FNf = Path.GetFileName(N1(I))
                If Not FNf.StartsWith("0_") Then
                    File.Move(Fo & FNf, Fn & FNf)
                    If F > 0 Then
                        PrintLine(F, FNf)
                        FileClose(F) : F = 0
                    End If
                End If
            Next I
            If F > 0 Then FileClose(F)
        End If


        Fo += "Analisi\"
        Fn = Application.StartupPath & "\Prezzari\§#ArchivioAnalisi\"

        If Directory.Exists(Fn) Then Exit Sub

        Directory.CreateDirectory(Fn)
        F = FreeFile()
        FileOpen(F, Fn & "0_Indice", OpenMode.Output)
        PrintLine(F, "\/Anl01")
        ' With no Analisi folder, a placeholder Anl01 article is written in the four-line layout
        ' (code and text, reduced text, price with percentages, analysis) and the method ends.
        If Not Directory.Exists(Fo) Then
            PrintLine(F, "Anl01" & vbTab & "Senza Titolo")
            FileClose(F)
            Directory.CreateDirectory(Fn)
            FileOpen(F, Fn & "Anl01", OpenMode.Output)

            PrintLine(F, "Anl01 01" & Chr(160) & vbTab & "L'archivio Analisi è vuoto. E' possibile editare questo Articolo e/o aggiungerne altri")
            PrintLine(F, "Testo(ridotto)" & vbTab)
            PrintLine(F, "P.U. / U.M." & vbTab & "Manodopera=0.00% - Sicurezza=0.00%")
            PrintLine(F, "Analisi Prezzo" & vbTab)
            FileClose(F)
            Exit Sub
        End If


        Dim N() As String = System.IO.Directory.GetFiles(Fo)
        ' Files get sequential names in directory order, e.g. the first becomes Anl01 with the
        ' index line "Anl01<tab>original name"; past 99 the numbers have three digits.
        For I As Short = 0 To N.Length - 1
            FNf = IO.Path.GetFileName(N(I)) : Dim Nd As String = "Anl" & (I + 1).ToString("00")

            PrintLine(F, Nd & vbTab & FNf)
            File.Move(Fo & FNf, Fn & Nd)
        Next I
        FileClose(F)

        Directory.Delete(Fo, True)
        
        '--------------------------------------------------

        Fo = Application.StartupPath & "\Prezzari\#perAnalisi"

        Dim A As System.IO.StreamWriter

        ' 0_Trasporti and 0_Manodopera must exist at this point, since File.Move raises when its
        ' source is missing.
        File.Delete(Fo & "\0_Riferimenti")
       
        Fn = Fo & "\Trasporti e Noli"
        Directory.CreateDirectory(Fn)
        File.Move(Fo & "\0_Trasporti", Fn & "\Trasporti")
        A = File.CreateText(Fn & "\0_Indice") : A.Flush()
        A.WriteLine("Trasporti") : A.Close()

        Fn = Fo & "\Mano d'Opera"
        Directory.CreateDirectory(Fn)
        File.Move(Fo & "\0_Manodopera", Fn & "\Manodopera")
        A = File.CreateText(Fn & "\0_Indice") : A.Flush()
        A.WriteLine("Manodopera") : A.Close()

    End Sub

    ''' <summary>
    ''' Sorts the top-level files of Gruppi by prefix, compared without regard to case: "gpp_" into
    ''' LavorazioniCapitolato, "crn_" into LavorazioniCrono, named without prefix and extension and
    ''' replacing any file there; names starting "Unità" or "QuadroUtente" stay and every other file
    ''' is deleted. Worked: "gpp_Nome.txt" becomes LavorazioniCapitolato\Nome.
    ''' </summary>
    Private Sub ConverteArchivioGruppi()
        Dim Fo As String = Application.StartupPath & "\Gruppi\"
        Dim P1 As String = Fo & "LavorazioniCapitolato\"
        Dim P2 As String = Fo & "LavorazioniCrono\"
        Dim P3 As String = Fo & "Gruppi_Sicurezza\"
        Directory.CreateDirectory(P1)
        Directory.CreateDirectory(P2)

        Dim Nf As String
        ' Directory.GetFiles lists files only, so the two folders just created are neither moved
        ' nor deleted.
        Dim Fn() As String = System.IO.Directory.GetFiles(Fo)
        For I As Short = 0 To Fn.Length - 1
            Nf = IO.Path.GetFileName(Fn(I))
            Dim CP As String = P1
            Select Case Nf.Substring(0, 4).ToLower
                Case "gpp_" 'riconosce il Capitolato.
                Case "crn_"
                    CP = P2
                Case Else
                    If Nf.StartsWith("Unità") Then
                        Continue For
                    End If
                    If Nf.StartsWith("QuadroUtente") Then
                        Continue For
                    End If
                    File.Delete(Fo & Nf) : Continue For
            End Select
            CP &= IO.Path.GetFileNameWithoutExtension(Nf.Substring(4))
            My.Computer.FileSystem.MoveFile(Fo & Nf, CP, True)
        Next I
    End Sub
End Module
