' Converts a bill of quantities into a PWE text file. The input comes either from the program's
' own chapter grids (CaricaComputoPerPWE) or from an RTF document (CaricaRTF). Both paths fill
' FGrid1 with one row layout: "§" chapter rows, article rows whose text joins code and description
' with Chr(4), measurement rows and "Sommano" total rows. CreaPWE then walks that grid and writes
' the general-data, price-list and measurement sections. Chapter names pass through
' GrigliaCapitoli into frmImporta's grid and CapPwe array, and GrigliaCapitoli(2) must run before
' "§" rows are numbered, because it builds the four-digit codes they consume.
Imports System.IO
Public Class frmCreaPWE

  ''' <summary>
  ''' Queue of four-digit chapter codes made by GrigliaCapitoli(2); each "§" row takes the first
  ''' four characters and the rest is kept for the next chapter.
  ''' </summary>
  Private CapitoliPwe As String


    Private Sub BloccoMedie(ByVal Fl As Short, ByRef C As String)
        Select Case Mid(C, 1, 9)
            Case "" & vbTab & "SviL.di" & vbTab & ""
            Case "" & vbTab & "Bmed.di" & vbTab & ""
            Case "" & vbTab & "BmeP.di" & vbTab & ""
            Case "" & vbTab & "Bsvl.di" & vbTab & ""
            Case "" & vbTab & "Hmed.di" & vbTab & ""
            Case "" & vbTab & "HmeP.di" & vbTab & ""
            Case "" & vbTab & "Hsvl.di" & vbTab & ""
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds FGrid1 from the lstQ grids, where index 0 is skipped and each later grid is one
    ''' chapter. It adds a "§" row per chapter, an article row when the "œ" marker sits at
    ''' chrPos(4), measurement rows otherwise, and a "Sommano" row after each article, then writes
    ''' the PWE file.
    ''' </summary>
    Public Sub CaricaComputoPerPWE()

        Dim A As String = "", B As String = ""
        ' First pass only collects chapter names into frmImporta's grid, so that
        ' GrigliaCapitoli(2) can produce the code queue before any row is built.
        GrigliaCapitoli(0, FGrid1)
        For S As Short = 1 To lstQ.Count - 1

            A = lstQ(S)(0, 0).Value
            ' The chapter name is the header text before the first "þ".
            A = A.Substring(0, A.IndexOf("þ"))
            frmImporta.CapPwe(0, 0) = A

            GrigliaCapitoli(1, FGrid1)
        Next
        GrigliaCapitoli(2, FGrid1)
        CapitoliPwe = frmImporta.CapPwe(0, 0)

        With FGrid1
            .ColumnCount = 8
            .RowCount = 1
            .RowCount = 1
            Dim Jo As Short
            For S As Short = 1 To lstQ.Count - 1

                ' Only the last chapter is tested with LavoriACorpo; if it is the sole chapter
                ' nothing can be exported, otherwise it is left out.
                If S = lstQ.Count - 1 Then
                    A = lstQ(S)(0, 0).Value
                    If LavoriACorpo(A) Then
                        If S = 1 Then B = "Il Sal contiene solamente il capitolo per la contabilità dei Corpi d'Opera e non può essere esportato." : GoTo Uscita
                        Exit For
                    End If
                End If
                Dim Va1 As Short = 0
                Dim N1 As Short = 0
                ' Chapter row text is "§" plus four code digits plus the chapter index, e.g. codes
                ' "0102" and S = 3 give "§010203", which CreaPWE later splits into @W1, @B2, @E3.
                .Rows.Add("§" + CapitoliPwe.Substring(0, 4) + S.ToString("00"))
                CapitoliPwe = Mid$(CapitoliPwe, 5)
                Jo = lstQ(S).RowCount - 1
                For J As Short = 1 To Jo

                    A = lstQ(S)(0, J).Value
                    ' Degree signs are swapped for Chr(248) in the description text.
                    A = A.Replace("°", Chr(248))
                    LeggeRigoGriglia(B, lstQ(S), J, 2, 0)
                    ' The numeric cells read for the row are normalised: decimal comma to dot, "x"
                    ' to "*" and Chr(247) to "+", so multiplications and additions appear in PWE
                    ' form.
                    B = B.Replace(",", ".")
                    B = B.Replace("x", "*")
                    B = B.Replace(Chr(247), "+")
                    Dim X As Short = InStr(A, "œ")
                    ' A marker at chrPos(4) starts a new article; the totals row of the previous
                    ' article is written first, so each article is followed by its own "Sommano".
                    If X = chrPos(4) Then
                        If N1 > 0 Then ScriveRigoSomma(Va1)
                        ' The first five characters hold a number that, minus
                        ' frmFoglioLavoro.numPrez, is the GrRiepiloghi row of this article.
                        Va1 = Val(A.Substring(0, 5)) - frmFoglioLavoro.numPrez
                        N1 += 1
                        ' Column 1 holds code (GrRiepiloghi column 2) and description (column 14)
                        ' joined by Chr(4); CreaPWE splits them again at that character.
                        .Rows.Add(Va1.ToString, GrRiepiloghi(2, Va1).Value + Chr(4) + GrRiepiloghi(14, Va1).Value)

                    Else
                        Dim Desc As String = A
                        ' A row with an empty column 1 is a wrapped description: following rows
                        ' are joined until one with a non-empty column 1, whose numbers are used
                        ' instead, and J jumps past the joined rows.
                        If lstQ(S)(1, J).Value = "" Then
                            Dim N As Short
                            For N = J + 1 To lstQ(S).RowCount - 1
                                Desc = Desc + " " + lstQ(S)(0, N).Value
                                If lstQ(S)(1, N).Value <> "" Then
                                    LeggeRigoGriglia(B, lstQ(S), N, 2, 0)
                                    B = B.Replace(",", ".")
                                    B = B.Replace("x", "*")
                                    B = B.Replace(Chr(247), "+")
                                    Exit For
                                End If
                            Next
                            J = N
                        End If
                        A = Desc.Trim
                        ' Measurement lines with the marker at chrPos(2) are compacted: spaces
                        ' removed, the marker turned into a space, a space put before each "B" and
                        ' "H", and "x" turned into "*".
                        If X = chrPos(2) Then
                            A = A.Replace(" ", "")
                            A = A.Replace("œ", " ")
                            A = A.Replace("B", " B")
                            A = A.Replace("H", " H")
                            A = A.Replace("+ ", "+")
                            A = A.Replace("- ", "-")
                            A = A.Replace("x ", "*")
                            A = A.Replace("x", "*")
                        End If


                        ' A leading tab leaves column 0 empty, so the row counts as a measurement
                        ' and not as an article in CreaPWE.
                        A = vbTab + Trim(A) + vbTab + B
                        .Rows.Add(A.Split(vbTab))
                        CorreggeCelle(S, J)
                    End If
                Next

                ' Closes the last article of the chapter; Va1 stays at 0 if the chapter had no
                ' article row.
                ScriveRigoSomma(Va1)
            Next
        End With
        CreaPWE("")
        B = "Il File PWE è stato salvato con il Nome:"
        B = B + vbCrLf & Cliente & ".Pwe"
        B += vbCrLf + "nella Cartella del Lavoro corrente"
        ' A still holds the last chapter header only when the loop left through Exit For, which is
        ' the case the note reports.
        If LavoriACorpo(A) Then B += vbCrLf + vbCrLf + "N.B.: Il Capitolo per la contabilità dei Corpi d'Opera è stato ignorato."
Uscita:
        MsgBox(B)
    End Sub
    ''' <summary>
    ''' Imports an RTF bill saved under Cliente: the RTF is made plain text through RichTextBox1,
    ''' written to a temporary file next to the executable, read back line by line into FGrid1, and
    ''' then written as a PWE file.
    ''' </summary>
    Sub CaricaRTF()
        Dim FileDestination As Short = FreeFile()
        Dim Str As String = ""
        Dim NomeFile As String
        LeggeScriveFile(Cliente, Str, "R", True, Nothing)

        ' Bold runs at 80% width are flagged with "*" after the opening group when no "{\b\f1\fs18
        ' " group comes before the next "{\f1\fs16 "; CreaPWE treats a column 0 starting with "*"
        ' as having no code.
        Dim A As String = "{\b\f1\charscalex80 "
        Dim K As Integer = 0

        Do
            K = InStr(K + 1, Str, A)
            If K = 0 Then Exit Do
            Dim Ni As Int32 = InStr(K, Str, "{\b\f1\fs18 ")
            Dim Nu As Int32 = InStr(K, Str, "{\f1\fs16 ")
            If Ni = 0 Or Ni > Nu Then Str = Str.Substring(0, K - 1) + A + "*" + Mid(Str, K + Len(A))
        Loop

        ' RTF tabs become the "£$%" marker and paragraph ends become Chr(4) before conversion, so
        ' the plain text keeps both separators that ControllaRigo and EliminaRigo look for.
        Do While (InStr(Str, "\tab") > 0)
            Str = Replace(Str, "\tab", "£$%")
        Loop
        Do While (InStr(Str, "\par ") > 0)
            Str = Replace(Str, "\par ", Chr(4))
        Loop

        Do While (InStr(Str, "\par}") > 0)
            Str = Replace(Str, "\par}", Chr(4) + "}")
        Loop

        Do While (InStr(Str, "\par\") > 0)
            Str = Replace(Str, "\par\", Chr(4) + "\")
        Loop

        Do While (InStr(Str, "\~") > 0)
            Str = Replace(Str, "\~", Chr(160))
        Loop
        ' Assigning Rtf and reading Text lets the control strip all remaining RTF formatting.
        RichTextBox1.Rtf = Str
        Str = RichTextBox1.Text

        ' The temporary file is deleted after reading.
        NomeFile = Application.StartupPath + "\Copia"
        FileOpen(FileDestination, NomeFile, OpenMode.Output)
        PrintLine(FileDestination, Str)
        FileClose(FileDestination)
        FGrid1.RowCount = 1
        Dim S1 As Short = 0

        FileOpen(FileDestination, NomeFile, OpenMode.Input)
        GrigliaCapitoli(0, frmImporta.FGrid1)
        Dim D As String = ""
        Do While EOF(FileDestination) = False
            Str = LineInput(FileDestination)

            ' ControllaRigo may empty the line (skipped) or turn it into a chapter row that it
            ' adds itself.
            ControllaRigo(Str)

            If Str = "" Then GoTo Uscita

            BloccoMedie(FileDestination, Str)
            If Str = "" Then GoTo Uscita
            Dim Flag As Boolean = False
            ' The row is added first so that EliminaRigo can read and edit the grid cells of row
            ' S1.
            FGrid1.Rows.Add(Str.Split(vbTab))
            S1 = FGrid1.RowCount - 1
            LeggeRigoGriglia(Str, FGrid1, S1, 0, 0)
            EliminaRigo(S1, Str, Flag)

            ' Rejected lines are removed, but any text they return is kept in D and put in front
            ' of the description of the next kept row.
            If Flag Then
                If Str <> "" Then D = D + Str + " "
                FGrid1.Rows.RemoveAt(S1)
            Else
                If D <> "" Then
                    FGrid1.Item(1, S1).Value = D + FGrid1.Item(1, S1).Value
                    D = ""
                End If
            End If
Uscita:
        Loop
        FileClose(FileDestination)

        File.Delete(NomeFile)
        Dim J As Short = 0
        GrigliaCapitoli(2, frmImporta.FGrid1)
        CapitoliPwe = frmImporta.CapPwe(0, 0)

        ' Chapter rows added by ControllaRigo carry a dummy number; here each gets the next
        ' four-digit code plus a running chapter count, the same form used by CaricaComputoPerPWE.
        For S = 1 To FGrid1.RowCount - 1
            Str = FGrid1.Item(0, S).Value
            If Str.StartsWith("§") Then
                J += 1
                FGrid1.Item(0, S).Value = "§" + CapitoliPwe.Substring(0, 4) + J.ToString("00")
                CapitoliPwe = Mid$(CapitoliPwe, 5)
            End If
        Next

        ' Trailing rows are removed from the bottom until a "Sommano" row with columns 2, 3 and 4
        ' filled, which ends the loop before it is removed.
        For S = FGrid1.RowCount - 1 To 1 Step -1
            If FGrid1(0, S).Value + FGrid1(1, S).Value = "Sommano" Then
                Str = FGrid1.Item(2, S).Value
                NomeFile = FGrid1.Item(3, S).Value
                A = FGrid1.Item(4, S).Value
                If Str <> "" And NomeFile <> "" And A <> "" Then Exit For
            End If
            FGrid1.Rows.RemoveAt(S)
        Next

        CenterToScreen()
        CreaPWE("rtf")
    End Sub

    ''' <summary>
    ''' Normalises one plain-text line: blank lines, lines starting with an RTF tab and the "N."
    ''' header become empty; a line that is a single tab-wrapped field becomes a chapter; lines
    ''' without any tab are dropped.
    ''' </summary>
    Private Sub ControllaRigo(ByRef A As String)
        Static S As Short = 0
        If A.Trim = "" Then
            A = ""
        Else
            'Rp tabulazioni con Vbtab
            A = A.Replace(vbTab, "¥").Trim
            A = A.Replace("¥", vbTab)
            'Togliamo i capitoli già specificati in pwe
            If A.StartsWith("£$%") Then
                A = ""

                'elimino la prima parte: N.(TabX10)Descrizione
            ElseIf A.StartsWith("N.") Then
                A = ""
            Else
                Do While (InStr(A, "£$%") > 0)
                    A = A.Replace("£$%", vbTab)
                Loop
                ' For example a line of tab, title, tab holds a chapter title: it goes into
                ' frmImporta's grid through GrigliaCapitoli(-1) and a "§" row is added, whose
                ' number is replaced later in CaricaRTF.
                If A.StartsWith(vbTab) And A.EndsWith(vbTab) Then
                    Dim B As String = A.Substring(1)
                    B = B.Substring(0, B.Length - 1)
                    If InStr(B, vbTab) = 0 Then
                        frmImporta.CapPwe(0, 0) = B
                        GrigliaCapitoli(-1, frmImporta.FGrid1)
                        FGrid1.Rows.Add("§" + Format(S, ""))
                        A = ""
                    End If
                End If
                If A.Contains(vbTab) = False Then A = ""

            End If
        End If

    End Sub

    ''' <summary>
    ''' Adjusts the row just added for chapter S, row J: drops it when the "œ" marker is at
    ''' chrPos(3), sends it through frmFoglioLavoro.QuantitàVoce_Annullata when the marker is at
    ''' chrPos(0), and rewrites sums in columns 4 and 5.
    ''' </summary>
    Private Sub CorreggeCelle(ByVal S As Short, ByVal J As Short)

        Dim N As Short
        N = FGrid1.RowCount - 1
        Dim A As String = FGrid1.Item(1, N).Value
        If InStr(A, "œ") = chrPos(3) Then
            FGrid1.Rows.RemoveAt(N)
            Exit Sub
        End If
        If InStr(A, "œ") = chrPos(0) Then
            Dim S1 As String = "/"
            frmFoglioLavoro.QuantitàVoce_Annullata(A, S, J, S1)
            FGrid1.Item(1, N).Value = A
            FGrid1.Item(2, N).Value = S1
        End If
        ' Without a value in column 6, column 5 is cleared.
        If FGrid1.Item(6, N).Value = "" Then FGrid1.Item(5, N).Value = ""
        ' A sum becomes its half: "2+3+" loses the trailing plus and becomes "(2+3)/2", while "2+"
        ' becomes "2/2" with no brackets.
        For J = 4 To 5
            A = FGrid1.Item(J, N).Value
            If InStr(A, "+") > 0 Then
                If A.EndsWith("+") Then A = A.Substring(0, A.Length - 1)
                If A.Contains("+") Then A = "(" + A + ")"
                FGrid1.Item(J, N).Value = A + "/2"
            End If
        Next
        ' A row with no dimensions and no column 6 takes column 7 as its quantity in column 2.
        If FGrid1.Item(2, N).Value + FGrid1.Item(3, N).Value + FGrid1.Item(4, N).Value = "" Then
            If FGrid1.Item(6, N).Value = "" Then FGrid1.Item(2, N).Value = FGrid1.Item(7, N).Value
        End If
    End Sub

    ''' <summary>
    ''' Decides whether text line C, already added as row R, is kept. Flag = True means the row is
    ''' to be removed and C, when not emptied, is continuation text for the next row.
    ''' </summary>
    Private Sub EliminaRigo(ByVal R As Short, ByRef C As String, ByRef Flag As Boolean)
        Dim AA As String = C
        'gestione singolo rigo 

        Dim Ib As Short = 0
        Dim Desc As String = ""
        Dim Q() As String = C.Split(vbTab)
        ' Padding to eight fields lets short lines be indexed up to Q(7) without error.
        ReDim Preserve Q(7)
        ' Lines with a currency sign in field 2, or with both fields 0 and 2 filled, are dropped.
        If Q(2).Contains("£") Or Q(2).Contains("€") Then
            C = ""
            Flag = True
        ElseIf Q(0).Trim <> "" And Q(2).Trim <> "" Then
            C = ""
            Flag = True
        Else
            ' A field 4 or 5 holding Chr(4) keeps only the part before it, halved as in
            ' CorreggeCelle, e.g. "1+2" gives "(1+2)/2".
            For Ib = 4 To 5
                Desc = Q(Ib)
                Dim X As Short = InStr(Desc, Chr(4))
                If X > 0 Then
                    Desc = Desc.Substring(0, X - 1)
                    If InStr(Desc, "+") > 0 Then Desc = "(" + Desc + ")"
                    FGrid1.Item(Ib, R).Value = Desc + "/2"
                End If
            Next
            Desc = Q(0) + Q(2) + Q(3) + Q(4) + Q(5) + Q(6)
            Desc = Desc.Trim
            ' Only description: empty or holding a paragraph mark it is dropped; exactly CarR
            ' characters long it is passed on, spaces handled by ToglieSpazi, as text for the next
            ' row.
            If Desc + Q(1).Trim = "" Then
                C = ""
                Flag = True
            ElseIf Desc = "" And InStr(Q(1), Chr(4)) > 0 Then
                C = ""
                Flag = True
            ElseIf Desc = "" And Len(Q(1)) = CarR Then
                C = Q(1)
                ToglieSpazi(C)
                Flag = True
            Else
                Desc = Q(1)
                Ib = 0
                Dim Z As String = FGrid1.Item(0, R - 1).Value
                Dim Z1 As String = FGrid1.Item(1, R - 1).Value
                Dim Z6 As String = FGrid1.Item(6, R - 1).Value
                If Z Is Nothing Then Z = ""
                If Z.StartsWith("§") Then Z = ""
                'Cerco la prima riga contenente il valore unitario
                Desc = FGrid1.Item(2, R).Value
                If Desc Is Nothing Then Desc = ""
                Desc = Desc.Trim
                'caso alternativo --> in casi particolari (es: righe generate in fase di Descrizione non nulla -->" (divisione o moltiplicazione di unità di misura)) i valori non si elaborano correttamente
                'quindi se la DESCRIZIONE della riga è vuota e non sono presenti valori numerici
                'vado a prendere il valore della riga unitaria precedente.
                '--> in questo caso particolare, inoltre, non viene visualizzata la quantità unitaria - visualizzeremo lo Sommano
                If Desc + FGrid1.Item(3, R).Value + FGrid1.Item(4, R).Value = "" Then
                    If Desc Is Nothing Then Desc = ""
                    Desc = FGrid1.Item(5, R).Value
                    If Desc Is Nothing Then Desc = ""
                    Desc = Desc.Trim
                    ' Lower and upper case differ only for text with letters, so a column 5 with
                    ' letters is treated as a unit, cleared, and column 6 moves to column 2.
                    If Desc.ToLower <> Desc.ToUpper Then
                        FGrid1.Item(5, R).Value = ""
                        FGrid1.Item(2, R).Value = FGrid1.Item(6, R).Value
                    End If
                End If
                Desc = Trim(Trim(FGrid1.Item(5, R).Value))
                If Desc Is Nothing Then Desc = ""
                If Desc.ToLower <> Desc.ToUpper Then
                    FGrid1.Item(5, R).Value = ""
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes Cliente + ".Pwe" from FGrid1. Lines begin with "@" tags: general data, then one
    ''' price-list entry per article that has a matching "Sommano" row, then the measurement lines.
    ''' Flag "rtf" leaves the project fields empty and passes prices through CompattaLire.
    ''' </summary>
    Private Sub CreaPWE(ByVal Flag As String)
        Dim A, B, C, D, E, F, G As String
        Dim S As String = ""
        Dim A0 As String = ""
        Dim A1 As String = ""
        Dim H1 As Short = FreeFile()
        Dim sNomeFile As String = Cliente + ".Pwe"
        FileOpen(H1, sNomeFile, OpenMode.Output)
        Try
        ' In RTF mode Cliente itself is changed to include the ".Pwe" extension.
        If Flag = "rtf" Then
            Cliente = sNomeFile
            A = ""
            B = ""
            C = ""
        Else
            A = dProgetto(0)
            B = dProgetto(1)
            C = dProgetto(2)
        End If
        PrintLine(H1, "")
        PrintLine(H1, "")
        PrintLine(H1, "")
        PrintLine(H1, "@;Inizio Dati Generali")
        PrintLine(H1, "@a" + A)
        PrintLine(H1, "@b" + B)
        PrintLine(H1, "@d" + C)
        ' The @g, @h and @j lines are the pipe-separated chapter name lists built by
        ' GrigliaCapitoli(2).
        PrintLine(H1, "@g" + frmImporta.CapPwe(1, 0))
        PrintLine(H1, "@h" + frmImporta.CapPwe(2, 0))
        PrintLine(H1, "@j" + frmImporta.CapPwe(3, 0))
        PrintLine(H1, "@;Fine Dati Generali")
        PrintLine(H1, "@;Inizio Voci di Listino")
        Dim N, N1 As Short
        Dim Rig As Short = 0
        Dim I1 As Short = 0
        'Righe con Listini
        For N = 1 To FGrid1.RowCount - 1
            If N > FGrid1.RowCount - 1 Then Exit For
            B = FGrid1.Item(0, N).Value
            ' Only article rows are handled here: chapter rows and rows with empty column 0 are
            ' skipped.
            If B.StartsWith("§") Or B = "" Then Continue For
            A = FGrid1.Item(1, N).Value
            Rig = InStr(A, Chr(4))
            ' Rows flagged with "*" by CaricaRTF have no code part, so the whole column 1 is
            ' description.
            If B.StartsWith("*") Then Rig = 0
            B = ""
            If Rig > 0 Then
                B = A.Substring(0, Rig - 1)
                A = Mid$(A, Rig + 1)
            End If
            ' Missing codes get "Cwd" and a three-digit counter, e.g. the second uncoded article
            ' becomes "Cwd002".
            If B = "" Or B = "SenzaCodice" Then
                I1 += 1
                B = "Cwd" + Format(I1, "000")
            End If
            PrintLine(H1, "@V" + B)
            ' Column 1 is replaced by the code alone; below, the price-list pass appends Chr(4)
            ' and the value for @Q.
            FGrid1.Item(1, N).Value = B
            A = A + Chr(4)
            Rig = InStr(A, Chr(4))
            B = A.Substring(0, Rig - 1)
            A = Mid$(A, Rig + 1)
            PrintLine(H1, "@D" + B)
            Do
                Rig = InStr(A, Chr(4))
                If Rig = 0 Then Exit Do
                B = A.Substring(0, Rig - 1)
                A = Mid$(A, Rig + 1)
                If B <> "" Then PrintLine(H1, B)
            Loop
            ' Looks for the article's "Sommano" row: columns 2, 3 and 4 filled and column 6 empty,
            ' as ScriveRigoSomma produces.
            For N1 = N + 1 To FGrid1.RowCount - 1
                A = FGrid1.Item(2, N1).Value
                B = FGrid1.Item(3, N1).Value
                C = FGrid1.Item(4, N1).Value
                If FGrid1.Item(1, N1).Value = "Sommano" Then
                    If A <> "" And B <> "" And C <> "" And FGrid1.Item(6, N1).Value = "" Then
                        Exit For
                    End If
                End If
            Next

            If N1 > FGrid1.RowCount - 1 Then Continue For
            A = FGrid1.Item(2, N1).Value
            Rig = InStr(A, "=")
            If Rig > 0 Then A = Trim(Mid(A, Rig + 1))
            PrintLine(H1, "@U" + A)
            A = FGrid1.Item(4, N1).Value

            ' In RTF mode CompattaLire gets the column 4 text before it is printed as @P.
            If Flag = "rtf" Then CompattaLire(A)
            PrintLine(H1, "@P" + A + "||||")
            'righe listini completi
            FGrid1.Item(1, N).Value = FGrid1.Item(1, N).Value + Chr(4) + FGrid1.Item(4, N1).Value
            ' Setting N to the totals row makes the loop go on from the row after it.
            N = N1
        Next
        PrintLine(H1, "@;Fine Voci di Listino")
        PrintLine(H1, "@;Inizio Voci di Misurazione")
        For N = 1 To FGrid1.RowCount - 1
            A = FGrid1.Item(0, N).Value
            If A.StartsWith("§") Then
                A0 = Mid$(A, 2)
                Continue For
            ElseIf A <> "" Then
                A = FGrid1.Item(1, N).Value
                Rig = InStr(A, Chr(4))
                If Rig = 0 Then Continue For
                PrintLine(H1, "@V" + A.Substring(0, Rig - 1))
                ' A0 is "XXYYSS" from the chapter row: @W comes from XX, @B from YY and @E from
                ' SS, each through Val so leading zeros are dropped.
                PrintLine(H1, "@B" + Val(Mid(A0, 3, 2)).ToString)
                PrintLine(H1, "@E" + Val(A0.Substring(A0.Length - 2)).ToString)
                PrintLine(H1, "@W" + Val(A0.Substring(0, 2)).ToString)
                PrintLine(H1, "@Q" + Mid(A, Rig + 1))
                Continue For
            ElseIf FGrid1.Item(1, N).Value = "Sommano" Then
                ' Totals rows from ScriveRigoSomma (column 4 set, column 7 empty) are not written
                ' as measurements; others fall through.
                If FGrid1.Item(4, N).Value <> "" And FGrid1.Item(7, N).Value = "" Then Continue For
            End If
            A = FGrid1.Item(1, N).Value.Trim
            B = FGrid1.Item(2, N).Value.Trim

            If B.StartsWith("-") Then B = B.Substring(1)
            C = FGrid1.Item(3, N).Value.Trim
            D = FGrid1.Item(4, N).Value.Trim
            E = FGrid1.Item(5, N).Value.Trim
            F = FGrid1.Item(6, N).Value.Trim
            G = FGrid1.Item(7, N).Value.Trim
            S = "00000"
            A1 = ""

            ' For compacted measurement lines the first character of the description, when not a
            ' space, is kept as a flag: "S", "B" or "H" turns dots back into commas in column 3, 4
            ' or 5.
            If InStr(A, "œ") = chrPos(2) Then
                If Not A.StartsWith(" ") Then
                    A1 = A1 + A.Substring(0, 1)
                End If
            End If

            If F = "" And G <> "" Then F = G

            ' With no quantity the line is written with empty dimensions and the "00000" field.
            If F = "" Then
                A = A + "|||||00000|"
                GoTo Uscita
            End If
            If InStr(A1, "S") > 0 Then C = Replace(C, ".", ",")
            If InStr(A1, "B") > 0 Then D = Replace(D, ".", ",")
            If InStr(A1, "H") > 0 Then E = Replace(E, ".", ",")
            ' When all dimension fields are empty, the quantity is moved to the first field.
            If B + C + D + E = "" Then
                B = F
                F = ""
            End If

            ' Each @M line is description|B|C|D|E|00000|F.
            A = A + "|" + B + "|" + C + "|" + D + "|" + E + "|" + S + "|" + F
Uscita:
            PrintLine(H1, "@M" + A)
        Next
        PrintLine(H1, "@;Fine Voci di Misurazione")
        PrintLine(H1, "@;Fine del file PWE")
        Finally
            FileClose(H1)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the "Sommano" row for the GrRiepiloghi row Iy: unit from column 6, then columns 7, 10
    ''' and 11. For a "%" unit the value in column 10 is reformatted with a dot and the unit is the
    ''' part of column 18 before "¶".
    ''' </summary>
    Private Sub ScriveRigoSomma(ByVal Iy As Short)
        Dim Str As String = GrRiepiloghi(10, Iy).Value
        Dim Str1 As String = GrRiepiloghi(6, Iy).Value
        If Str1 = "%" Then
            Articolo = GrRiepiloghi(2, Iy).Value
            Dim D As Double = Val(Str)
            Str = Replace(Format(D, ""), ",", ".")
            Str1 = GrRiepiloghi(18, Iy).Value
            Str1 = Str1.Split("¶")(0)
        End If
        Dim D2 As String = GrRiepiloghi(7, Iy).Value
        Dim E As String = GrRiepiloghi(11, Iy).Value
        ' Only six cells are set, so columns 6 and 7 stay empty, which is what CreaPWE tests to
        ' recognise this row.
        FGrid1.Rows.Add(New Object() {"", "Sommano", Str1, D2, Str, E})
    End Sub

    Private Sub Form_Activate()

    End Sub

    ''' <summary>
    ''' Manages the chapter grid Grd: 0 resets it, 1 appends CapPwe(0, 0) as a row, -1 appends and
    ''' tidies it, and 2 removes repeats and writes the chapter lists and code queue back into
    ''' CapPwe.
    ''' </summary>
    Public Sub GrigliaCapitoli(ByVal Index As Short, ByVal Grd As DataGridView)
        Dim A As String
        ' For -1 the Chr(160) marks are removed and Chr(4) turned into tabs, so the row is split
        ' on those tabs.
        If Index = -1 Then
            A = frmImporta.CapPwe(0, 0).Replace(Chr(160), "")
            frmImporta.CapPwe(0, 0) = A.Replace(Chr(4), vbTab)
        End If
        Dim B, C As String
        Dim S, X, Y As Short
        Select Case Index
            Case 0
                Grd.ColumnCount = 3
                Grd.RowCount = 1
                Grd.Rows.Add("")
            Case -1, 1
                A = frmImporta.CapPwe(0, 0).Replace(Chr(160) & "/", vbTab)
                Grd.Rows.Add(A.Split(vbTab))
                If Index = 1 Then Exit Sub
                S = Grd.RowCount - 1
                For X = 0 To 2
                    ' Each cell loses its first two characters and a leading dash.
                    A = Trim(Mid(Grd.Item(X, S).Value, 3))
                    If A.StartsWith("-") Then A = Trim(Mid(A, 2))
                    Grd.Item(X, S).Value = A
                Next
                A = Grd.Item(0, S).Value
                B = Grd.Item(1, S).Value
                C = Grd.Item(2, S).Value
                ' Only the first cell filled: the text moves to column 2. First two filled and
                ' column 2 empty: column 1 moves to column 2.
                If B + C = "" Then
                    Grd.Item(2, S).Value = A
                    Grd.Item(0, S).Value = ""
                End If
                If A <> "" And B <> "" And C = "" Then
                    Grd.Item(2, S).Value = B
                    Grd.Item(1, S).Value = ""
                End If
            Case 2
                frmImporta.CapPwe(0, 0) = ""
                ' Walking upwards compares each cell with the still unchanged row above, so in a
                ' run of equal names only the first keeps its value.
                For S = Grd.RowCount - 1 To 3 Step -1
                    If Grd.Item(0, S).Value = Grd.Item(0, S - 1).Value Then Grd.Item(0, S).Value = ""
                Next
                For S = Grd.RowCount - 1 To 3 Step -1
                    A = Trim(Grd.Item(0, S).Value)
                    B = Trim(Grd.Item(1, S).Value)
                    C = Trim(Grd.Item(1, S - 1).Value)
                    If A = "" And B = C Then Grd.Item(1, S).Value = ""
                Next
                X = 0
                ' Chapters start at row 2. X counts non-empty column 0 values and Y counts column
                ' 1 values since the last one, resetting when X changes. The code for each row is
                ' X then Y with two digits each, e.g. X = 1 and Y = 2 give "0102".
                For S = 2 To Grd.RowCount - 1
                    A = Grd.Item(0, S).Value
                    B = Grd.Item(1, S).Value
                    C = Grd.Item(2, S).Value
                    If A <> "" Then
                        frmImporta.CapPwe(1, 0) = frmImporta.CapPwe(1, 0) + A + "|"
                        X += 1
                        Y = 0
                    End If
                    If B <> "" Then
                        frmImporta.CapPwe(2, 0) = frmImporta.CapPwe(2, 0) + B + "|"
                        Y += 1
                    End If
                    frmImporta.CapPwe(3, 0) = frmImporta.CapPwe(3, 0) + C + "|"
                    frmImporta.CapPwe(0, 0) = frmImporta.CapPwe(0, 0) + Format(X, "00") + Format(Y, "00")
                Next
        End Select
    End Sub

End Class
