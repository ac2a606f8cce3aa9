''' <summary>
''' Converts amounts between display text, with "." between groups of three digits and "," before
''' decimals, and the plain form that Val reads, and filters keys and pastes in amount and number
''' text boxes. Display text goes through CompattaLire or CompattaMoneta to plain text and Val to a
''' Double, and fValuta (directly or through Formatta) writes it back with the decimals of a mask
''' from fMoneta. EventiPrezzo and IncollaMoneta first pass their format through
''' FormatImportoCompone, whose sign-and-width prefix DecimaliPrezzo, SeSelezionatoSub and
''' IncollaMoneta read. Moneta, nDEuro and nfi hold the shared defaults. Diconsi spells an amount in
''' Italian words.
''' </summary>
Module mdlNumeri
    ''' <summary>
    ''' Moneta names the currency that nMoneta and Formatta use when none is passed; nDEuro is the
    ''' decimal count of the "Euro"/"Dollari" mask and of Decimali.
    ''' </summary>
    Friend Moneta As String = "Euro", nDEuro As Short = 2, SimbMon As Char = "€"
    Friend Decim As Short() = New Short() {12, 2}
    Friend sDecim As String = "0.00"
    ''' <summary>
    ''' Copy of the current culture's number format, passed to ToString wherever the code formats
    ''' with it; its decimal separator decides what Val later reads back, and Val accepts only "."
    ''' as a decimal point.
    ''' </summary>
    Friend nfi As System.Globalization.NumberFormatInfo = System.Globalization.NumberFormatInfo.CurrentInfo.Clone
    Friend wBarScroll As Short
    Friend ControlloIncolla As String
    Private txtEdit As TextBox
    ''' <summary>
    ''' Rounds T to nDEuro decimals by formatting it and reading the text back with Val; e.g.
    ''' 3.14159 gives "3.14" and then 3.14, provided nfi writes "." as decimal separator.
    ''' </summary>
    Public ReadOnly Property Decimali(T As Double) As Double
        Get
            Dim sTmp As String = T.ToString("0." & New String("0", nDEuro), nfi)
            Return Val(sTmp)
        End Get
    End Property
    ''' <summary>
    ''' Groups integer digits with "." and puts "," before the decimals; the decimal count is the
    ''' number of characters after the first "." of Mnt (0 if none). Flag 1 keeps all those
    ''' decimals, Flag 0 drops trailing decimal zeros but still appends "," when Mnt has decimals.
    ''' Zero gives "". E.g. 1234.5 with "##,##.00": Flag 1 "1.234,50", Flag 0 "1.234,5"; 1000 with
    ''' Flag 0 gives "1.000,".
    ''' </summary>
    Public Function fValuta(ByVal Flag As Short, ByVal P As Double, Mnt As String) As String
        Dim sLeft As String = "", sRight As String = "", sTmp As String
        Dim bNeg As Boolean
        If P < 0# Then bNeg = True
        Dim nDec, nSgn As Short
        nDec = InStr(Mnt, ".")
        If nDec > 0 Then nSgn = Len(Mid(Mnt, nDec + 1))
        ' Values strictly between 0 and 1 take their own path so the integer part reads "0"; e.g.
        ' 0.456 with Flag 1 and two decimals: "0.46" becomes "0,46", and 0.996 rounds to "1.00",
        ' which becomes "1,00". This branch formats with the current culture, not nfi.
        If Math.Abs(P) > 0 And Math.Abs(P) < 1 Then
            ' With Flag other than 1 the digits after the first two characters of the default text
            ' are kept, so 0.5 gives ",5" with no leading zero.
            fValuta = "," & Mid(Math.Abs(P).ToString, 3)
            If Flag = 1 Then
                fValuta = Math.Abs(P).ToString("0." & New String("0", nSgn))
                sLeft = "0,"
                If Val(fValuta) = 1 Then sLeft = "1,"
                fValuta = sLeft & Mid(fValuta, 3)
            End If
            If bNeg Then fValuta = "-" & Trim(fValuta)
            Exit Function
        End If
        ' Str writes a leading space for positive values and "-" for negative ones, so dropping
        ' the first character leaves the absolute value; the sign comes back from bNeg.
        fValuta = Mid(Str(P), 2)
        fValuta = Val(fValuta).ToString("0." & New String("0", nSgn), nfi)
        nDec = InStr(fValuta, ".")
        ' A value that rounds to zero at nSgn decimals returns "", so callers see an empty string
        ' rather than "0".
        If Val(fValuta) = 0 Then fValuta = "" : Exit Function
        If nDec > 0 Then
            sRight = Mid(fValuta, nDec + 1)
            fValuta = Left(fValuta, nDec - 1)
        End If
        ' Groups from the right: "1234567" yields ".567", then ".234.567", then ".1.234.567", and
        ' the leading "." is removed once the integer digits run out.
        Do
            sTmp = Right(fValuta, 3)
            fValuta = Left(fValuta, Len(fValuta) - Len(sTmp))
            sLeft = "." & sTmp & sLeft
            If Len(fValuta) = 0 Then fValuta = fValuta & Mid(sLeft, 2) : Exit Do
        Loop
        If bNeg Then fValuta = "-" & fValuta
        ' Flag 0 strips trailing zeros one at a time; an empty sRight ends the loop because Right
        ' of "" is not "0".
        If Flag = 0 Then
            Do
                sTmp = Right(sRight, 1)
                If sTmp <> "0" Then Exit Do
                sRight = Left(sRight, Len(sRight) - 1)
            Loop
        End If
        If nSgn > 0 Then
            fValuta = fValuta & "," & sRight
        End If
    End Function
    ''' <summary>
    ''' Maps a currency name to its display mask: "##,##" with no decimals for "Lire", "##,##." plus
    ''' nDEuro zeros for "Euro" and "Dollari", and "" for any other name; fValuta counts decimals
    ''' from this mask.
    ''' </summary>
    Public Function fMoneta(ByRef Mnt As String) As String
        Dim nDec As Short = nDEuro
        Select Case Mnt
            Case "Lire" : Return "##,##"
            Case "Euro", "Dollari" : Return "##,##." & New String("0", nDec)
        End Select
        Return ""
    End Function
    ''' <summary>
    ''' Turns the mask of Mnt into a .NET format string with the same decimals, e.g. "##,##.00"
    ''' gives "0.00" and "##,##" gives "0". An empty Mnt is replaced by Moneta, and being ByRef the
    ''' caller's variable changes too.
    ''' </summary>
    Public Function nMoneta(Optional ByRef Mnt As String = "") As String
        If Mnt = "" Then Mnt = Moneta
        ' The local Val holds the mask and hides the Val function inside this method.
        Dim Val As String = fMoneta(Mnt), nDec As Short
        nDec = InStr(Val, ".")
        If nDec > 0 Then Val = Mid(Val, nDec + 1) Else Val = ""
        nMoneta = "0"
        If Len(Val) > 0 Then nMoneta = nMoneta & "." & New String("0", Len(Val))
    End Function
    Public Function FormatN(ByRef P As Double, ByRef T As String) As String
        Return P.ToString(T, nfi)
    End Function
    ''' <summary>
    ''' True when the trimmed text has no cased letters (LCase equals UCase), a non-zero Val, and,
    ''' after one optional leading sign, no "+", "-", "/", "%" or parentheses. E.g. "-3" is True,
    ''' while "0", "1e5" and "3-4" are False.
    ''' </summary>
    Public Function FormatoNumero(ByVal A As String) As Boolean
        A = Trim(A)
        If Not (LCase(A) = UCase(A)) Then Return False
        If Val(A) = 0 Then Return False
        If A.StartsWith("-") Or A.StartsWith("+") Then A = A.Substring(1)
        If A.Contains("+") Or A.Contains("-") Or A.Contains("/") Or _
            A.Contains("%") Or A.Contains("(") Or A.Contains(")") Then
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Currency falls back to Moneta and then to "Euro"; Flag 1 shows all mask decimals. A zero
    ''' value gives "" from fValuta, replaced by A when A is given. Mnt is ByRef, so an empty caller
    ''' variable receives the currency used.
    ''' </summary>
    Public Function Formatta(ByRef T As Double, Optional ByRef Mnt As String = "", Optional ByRef A As String = "") As String
        If Mnt = "" Then Mnt = Moneta
        If Mnt = "" Then Mnt = "Euro"
        Dim TmpSt As String = fValuta(1, T, fMoneta(Mnt))
        If TmpSt = "" And A <> "" Then TmpSt = A
        ' fValuta gives "-0,00" for small negatives such as -0.001 in its below-one branch; that
        ' text is shown as "0,00".
        If TmpSt = "-0,00" Then TmpSt = "0,00"
        Formatta = TmpSt
    End Function
    ''' <summary>
    ''' Key filter for plain numeric boxes: K is the typed character code, kept to accept it or set
    ''' to 0 to reject it. After an optional leading "-" in F, which allows a minus, Val from F's
    ''' third character gives wMax (decimal limit) and the number after "/" gives wMaxD (total
    ''' length). wLen = wMaxD - wMax - 1 is the integer digit limit, e.g. wMaxD 10 and wMax 2 give 7
    ''' integer digits, the point and 2 decimals.
    ''' </summary>
    Public Sub InputNumero(ByRef Txt As TextBox, ByRef K As Short, F As String, Optional N As Short = 2)
        '-----------------------------------------------------------------
        ' N : numero minimo di decimali previsti
        '-----------------------------------------------------------------
        Dim aNum As String = "0123456789."
        Dim cChr As Char, TmpSt As String
        Dim wLen, wPos, wMax, wMaxD As Short

        ' Backspace always passes; a comma is handled as the decimal point.
        If K = 8 Then Exit Sub
        If K = 44 Then K = 46
        cChr = Chr(K)
        wLen = 100 : wMax = 100 : wMaxD = 100
        If F.StartsWith("-") Then aNum &= "-" : F = F.Substring(1)
        wPos = F.IndexOf("/")
        If wPos >= 0 Then wMaxD = Val(F.Substring(wPos + 1))
        wPos = Val(F.Substring(2))
        If wPos > 0 Then wMax = wPos
        wLen = wMaxD - wMax - 1
        ' Without "/" wMaxD stays 100, so the integer limit stays large instead of becoming
        ' negative.
        If wLen <= 0 Then wLen = 100
        If Not aNum.Contains(cChr) Then K = 0 : Exit Sub

        TmpSt = Txt.Text.Replace(",", ".")
        Dim TmpDec As String = ""
        wPos = TmpSt.IndexOf(".")
        If wPos >= 0 Then TmpDec = TmpSt.Substring(wPos + 1)
        ' Texts below their limit skip the full-length check; without a point, N+1 positions stay
        ' reserved for the point and N decimals, so the point itself is still accepted when the
        ' text reaches exactly that length.
        If TmpSt.Length < wMaxD And wPos >= 0 Then GoTo L1
        If TmpSt.Length < wMaxD - (N + 1) And wPos < 0 Then GoTo L1
        If TmpSt.Length = wMaxD - (N + 1) And wPos < 0 And cChr = "." Then GoTo L1
        ' The limit shrinks by the decimal room still missing, then any further character is
        ' rejected when the text is full and no selection would be overwritten.
        If wPos = -1 Then wMaxD = wMaxD - N - 1
        If wPos >= 0 And TmpDec.Length < N Then wMaxD = wMaxD - N - TmpDec.Length
        If TmpSt.Length >= wMaxD And Txt.SelectionLength = 0 Then K = 0 : Exit Sub
L1:
        ' A second decimal point is never accepted.
        If TmpSt.Contains(".") Then
            If cChr = "." Then K = 0 : Exit Sub
        Else
            If cChr = "." Then
                ' A point typed after the first position is accepted here; one at position 0 goes
                ' on to the length checks.
                If Txt.SelectionStart > 0 Then Exit Sub
                If TmpSt.Length = wMaxD - 1 And Txt.SelectionLength = 0 Then K = 0 : Exit Sub
                If TmpSt.Length = wMaxD And Txt.SelectionLength = 1 Then K = 0 : Exit Sub
            End If
            If TmpSt.Length = wLen And Txt.SelectionLength = 0 Then K = 0 : Exit Sub
        End If
        ' With a selection the typed character replaces it, so no further length check applies.
        If Txt.SelectionLength > 0 Then Exit Sub
        wPos = Txt.SelectionStart
        ' The caret decides which side is checked: right of the point against wMax decimals, at or
        ' left of it against wLen integer digits.
        Dim wDec As Short = TmpSt.IndexOf(".")
        If wDec = -1 Then wDec = TmpSt.Length
        If wPos > wDec Then If TmpSt.Substring(wDec + 1).Length = wMax Then K = 0 : Exit Sub
        If wPos <= wDec Then If TmpSt.Substring(0, wDec).Length = wLen Then K = 0 : Exit Sub
    End Sub
    ''' <summary>
    ''' When column 2 of the current row starts with "0." or "-0.", pads A's decimals with zeros to
    ''' N before writing it to the current cell; otherwise A is written unchanged. E.g. with N 3:
    ''' "5" becomes "5.000", ".5" becomes "0.500", and "0" becomes "0.000" and then "" because it is
    ''' zero.
    ''' </summary>
    Public Sub MetteZeri(ByVal A As String, ByVal G As DataGridView, ByVal N As Short)
        Dim sTmp As String = G.Item(2, G.CurrentRow.Index).Value
        If sTmp.StartsWith("0.") Or sTmp.StartsWith("-0.") Then
            If Not A.Contains(".") Then A &= "."
            Dim nPos As Short = A.IndexOf("."), B As String = A.Substring(nPos + 1)
            A = A.Substring(0, nPos + 1)
            Do Until B.Length >= N
                B &= "0"
            Loop
            If A.Length = 1 Then A = "0" & A
            A &= B
            If Val(A) = 0 Then A = ""
        Else
            sTmp = ""
        End If
        G.CurrentCell.Value = A
    End Sub
    ''' <summary>
    ''' Drops trailing zeros of A but stops as soon as A ends with ".00", then pads the decimals
    ''' back to N. E.g. with a point in A and N 2: "1.2500" gives "1.25", "1.500" gives "1.5" then
    ''' "1.50", and "3.000" stops at "3.00".
    ''' </summary>
    Public Sub ToglieZeri(ByRef A As String, Optional ByRef N As Short = 2)
        Do Until Not A.EndsWith("0")
            If A.EndsWith(".00") Then Exit Sub
            A = A.Substring(0, A.Length - 1)
        Loop
        ' Everything after the point is the decimal part; the point stays on A before B is
        ' appended.
        Dim nPos As Short = A.IndexOf("."), B As String = A.Substring(nPos + 1)
        A = A.Substring(0, nPos + 1)
        Do Until B.Length >= N
            B &= "0"
        Loop
        A &= B
    End Sub
    ''' <summary>
    ''' Key handler for formatted amount boxes: it takes the key over, applies it to the text
    ''' itself, reformats the whole value with "." groups and "," decimals, and puts the caret back
    ''' relative to the unchanged tail. Only Index 3 hands a key on; for other Index values InK
    ''' stays 0.
    ''' </summary>
    Public Sub EventiPrezzo(ByVal Index As Short, ByVal KeyCode As Short, ByVal Txt As TextBox, Optional ByRef KeyAscii As Short = 0, Optional F As String = "")
        Dim Tmp As String, KAx As String
        Dim ciDec As Boolean, cTmp As String

        Dim ni1 As String, ni2, InL, InK As Short

        If Txt.ReadOnly = True Then Exit Sub

        If KeyAscii = 44 Then KeyAscii = 46

        ' Composing F must come before DecimaliPrezzo and before Mid(F, 4) below, since both read
        ' the three-character prefix it builds.
        FormatImportoCompone(F, 0, 0, 0)

        Select Case Index
            Case 3
                ' DecimaliPrezzo either finishes the key (ciDec True, KeyAscii left as it decided)
                ' or leaves it here; then the key moves to InK and KeyAscii is cleared so the
                ' caller does not insert it as well.
                DecimaliPrezzo(3, Txt, KeyAscii, ciDec, F)
                If ciDec = True Then Exit Sub
                InK = KeyAscii : KeyAscii = 0
        End Select

        Tmp = Txt.Text
        InL = Txt.SelectionStart
        KAx = Chr(InK)

        ' Code 46 removes the character after the caret and 8 the one before it; when that
        ' character is a "." group separator the caret only steps over it, since separators are
        ' rebuilt on reformat.
        Select Case InK
            Case 8, 46
                If (InK = 46) Then
                    If Mid(Tmp, InL + 1, 1) = "." Then
                        Txt.SelectionStart = InL + 1
                        Exit Sub
                    End If
                    KAx = ""
                End If
                If (InK = 8) Then
                    If InL = 0 Then Exit Sub
                    If Mid(Tmp, InL, 1) = "." Then
                        Txt.SelectionStart = InL - 1
                        Exit Sub
                    End If
                    KAx = ""
                    InL = InL - 1
                End If
        End Select
        ' For deletions ni2 = 1 skips the removed character when the tail is cut; for an inserted
        ' character it stays 0.
        If KAx = "" Then ni2 = 1

        ni1 = Left(Tmp, InL)

        cTmp = Mid(Tmp, InL + ni2 + 1)
        Tmp = ni1 & KAx & cTmp
        If Left(Tmp, 1) = "." Then Tmp = Mid(Tmp, 2) : cTmp = Mid(cTmp, 2)
        ' Back to plain form ("1.234,5" becomes "1234.5") so Val can read it; the value is then
        ' regrouped unless the mask has decimals and the value is zero, which keeps partial input
        ' such as "-" as typed.
        CompattaLire(Tmp)
        If InStr(F, ".") = 0 Or Math.Abs(Val(Tmp)) > 0 Then Tmp = fValuta(0, Val(Tmp), Mid(F, 4))
        Txt.Text = Tmp
        ' Errors from here on, e.g. CDbl on text like "-", are ignored.
        On Error Resume Next
        ' The caret keeps its distance from the end, so it stays before the same tail cTmp even
        ' when separators appear or vanish in front. E.g. "1.234" plus "5" at the end, with mask
        ' "##,##.00", gives "12.345," and the caret at the end.
        Txt.SelectionStart = Len(Txt.Text) - Len(cTmp)
        ' For values below 10 ending in "," the caret goes before the comma.
        If Math.Abs(CDbl(Txt.Text)) < 10 And Right(Txt.Text, 1) = "," Then Txt.SelectionStart = Len(Txt.Text) - 1
        If Txt.Text = "-" Then Txt.SelectionStart = 1
        If Txt.Text = "." Then Txt.Text = ""
    End Sub
    ''' <summary>
    ''' Rules for keys in the "," decimal form. On return Flag True means the key is settled here (K
    ''' kept for the caller's box to insert, or 0 to swallow it); Flag False means EventiPrezzo must
    ''' rebuild the text. F must be composed already: characters 2-3 give the width, the part after
    ''' "." the decimals.
    ''' </summary>
    Public Sub DecimaliPrezzo(ByRef Id As Object, ByRef Ctr As TextBox, ByRef K As Short, ByRef Flag As Boolean, ByRef F As String)
        Dim nS As Short, nPos, nLenL, nLenM, nMax, nAnBk, nLenT As Short
        ' For Id 3 a point key is turned into the decimal comma.
        If K = 46 And Id = 3 Then K = 44
        SeSelezionato(Ctr, K, Flag, F)
        If Flag = True Then Exit Sub
        nS = Ctr.SelectionStart
        nLenT = Len(Ctr.Text)
        nPos = InStr(Ctr.Text, ",")
        ' nAnBk ends as the integer digit limit, width minus decimals minus the comma: "+9
        ' ##,##.00" gives 9 - 2 - 1 = 6; with no decimals nLenL is -1 and the limit is the width
        ' itself.
        nAnBk = Val(Mid$(F, 2, 2))
        nLenL = Len(Mid(F, InStr(F, ".") + 1))
        If InStr(F, ".") = 0 Then nLenL = -1
        nAnBk = nAnBk - nLenL - 1
        nMax = Len(Ctr.Text)
        ' nPos is the 1-based position of "," or one past the end; the 0-based caret nS is on the
        ' decimal side when nS >= nPos, e.g. in "12,5" nPos is 3 and caret 3 is just after the
        ' comma.
        If nPos = 0 Then nPos = Len(Ctr.Text) + 1
        nMax = Len(Left(Ctr.Text, nPos - 1))
        nLenM = Len(Mid(Ctr.Text, nPos + 1))

        Select Case K
            Case 44
                If InStr(F, ".") = 0 Then K = 0 'nessun decimale
                ' A comma is accepted only at the end of a text that has none, has room left and
                ' whose mask has decimals; a caret just before an existing comma moves past it.
                If InStr(Ctr.Text, ",") > 0 Or nS < nLenT Then K = 0 'virgola già inserita
                If nLenT >= nAnBk + 1 + nLenL Then K = 0
                If Mid(Ctr.Text, nS + 1, 1) = "," Then Ctr.SelectionStart = nS + 1
                Flag = True
            Case 46
                If nS = Len(Ctr.Text) - 1 And Right(Ctr.Text, 1) = "," Then Flag = True : Exit Sub
                ' Delete right before the comma only steps over it; deletions on the decimal side,
                ' or of a leading "0", keep K and set Flag, so no regrouping happens.
                If nS = nPos - 1 Then Ctr.SelectionStart = nS + 1 : K = 0 : Flag = True
                If nS = 0 And Left(Ctr.Text, 1) = "0" Then Flag = True
                If nS >= nPos Then Flag = True
            Case 8
                ' Backspace right after the comma steps back over it; on the decimal side it keeps
                ' K and sets Flag.
                If nS = nPos Then Ctr.SelectionStart = nS - 1 : K = 0 : Flag = True
                If nS >= nPos Then Flag = True
            Case 48 To 57
                ' Digits on the decimal side need no regrouping but stop when nLenL decimals are
                ' present; on the integer side they stop at nAnBk digits.
                If nS >= nPos Then Flag = True : If nLenM >= nLenL Then K = 0
                If nS < nPos And nMax >= nAnBk Then K = 0 : Flag = True
            Case 45
                ' A minus is accepted only at the start and only once, when F begins with "-"
                ' and the text is not full.
                If nS > 0 Or nLenT >= nAnBk + 1 + nLenL Then K = 0
                If InStr(Ctr.Text, "-") > 0 Then K = 0
                If Left(F, 1) <> "-" Then K = 0
                Flag = True
            ' Any other key is rejected.
            Case Else : K = 0 : Flag = True
        End Select
    End Sub
    ''' <summary>
    ''' Runs first when text is selected, so typing replaces the selection before the other rules;
    ''' with no selection it does nothing. Digits and deletions are applied here and reformatted by
    ''' SeSelezionatoSub, then the key is swallowed and the caret set to the selection start, plus
    ''' one after a digit.
    ''' </summary>
    Private Sub SeSelezionato(ByRef Ctr As TextBox, ByRef K As Short, ByRef Flag As Boolean, ByRef F As String)
        Dim L, nS, nPosV As Short, sTmp As String
        nS = Ctr.SelectionStart
        L = Ctr.SelectionLength
        nPosV = InStr(Ctr.Text, ",")
        If L = 0 Then Exit Sub
        sTmp = Ctr.SelectedText
        ' A selection that is just the comma is left alone, with Flag set and K unchanged.
        If nS = nPosV - 1 And L = 1 Then Flag = True : Exit Sub
        Select Case K
            Case 44 'virgola
                ' A comma over a selection holding the comma resets the whole text to ","; K stays
                ' 44, so the comma rule in DecimaliPrezzo then rejects the key and "," remains
                ' with the caret after it.
                If InStr(Ctr.SelectedText, ",") > 0 Then
                    Ctr.SelectedText = ""
                    Ctr.Text = ","
                    Ctr.SelectionStart = 1
                Else
                    K = 0
                    Flag = True
                End If
            Case 8, 46
                Ctr.SelectedText = ""
                SeSelezionatoSub(Ctr, F)
                K = 0
                Flag = True
                Ctr.SelectionStart = nS
            Case 48 To 57
                Ctr.SelectedText = Chr(K)
                SeSelezionatoSub(Ctr, F)
                K = 0
                Flag = True
                Ctr.SelectionStart = nS + 1
            Case 45
                ' A minus over a selection starting at 0 only clears the selection; K stays 45 for
                ' the minus rules in DecimaliPrezzo.
                If Left(F, 1) = "-" And nS = 0 Then
                    Ctr.SelectedText = ""
                Else
                    K = 0
                    Flag = True
                End If
            Case Else : K = 0 : Flag = True
        End Select
    End Sub
    ''' <summary>
    ''' Reformats the box after an edit: plain form, integer part regrouped and cut to nAnBk
    ''' characters, decimals cut to nLenL, then written by fValuta with the composed F. E.g.
    ''' "1.234,567" with "+9 ##,##.00" gives "1.234,56". A zero value leaves the box empty.
    ''' </summary>
    Private Sub SeSelezionatoSub(ByRef Ctr As TextBox, ByRef F As String)
        Dim cAa, [cDec], [cInt] As String, nLenL, nAnBk As Short
        nAnBk = Val(Mid$(F, 2, 2))
        nLenL = Len(Mid(F, InStr(F, ".") + 1))
        If InStr(F, ".") = 0 Then nLenL = -1
        nAnBk = nAnBk - nLenL - 1
        cAa = Ctr.Text : CompattaLire(cAa)
        Dim nPosV As Short = InStr(cAa, ".")
        If nPosV = 0 Then nPosV = Len(cAa) + 1
        [cInt] = Left(cAa, nPosV - 1) : [cDec] = Mid(cAa, nPosV + 1)
        [cInt] = fValuta(0, Val([cInt]), "##,##")
        ' The cut is taken on the grouped text, so the "." separators count toward nAnBk.
        cAa = Left([cInt], nAnBk) : CompattaLire(cAa)
        If nLenL > -1 Then cAa = cAa & "." & Left([cDec], nLenL)
        Ctr.Text = fValuta(0, Val(cAa), F)
    End Sub
    ''' <summary>
    ''' Replaces each comma of A with a point, in place.
    ''' </summary>
    Public Sub MettePunto(ByRef A As String)
        A = Replace$(A, ",", ".")
    End Sub
    ''' <summary>
    ''' Replaces an amount text E (integer part, separator, decimal digits) with Italian words. Rd 0
    ''' gives only the integer in words; Rd and dl both 1 add Sep and the decimals in words; any
    ''' other non-zero Rd adds Sep and the decimal digits. E.g. "1234.50" with Rd 1 and dl 0 gives
    ''' "milleduecentotrentaquattro/50".
    ''' </summary>
    Public Sub Diconsi(ByRef E As String, ByRef Rd As Short, ByRef dl As Short, Optional ByRef Sep As String = "")
        If Rd = 0 Then dl = 0
        If Sep = "" Then Sep = "/"
        Dim Th As Double, Trh As String, i1, i2, nPos As Short, wNum As Double
        Dim TmpSt As String = "", Mlt() As Double, Nct() As Double, Dic() As String
        Dim Itr() As String = New String(2) {}
        Dim nD As String = ""
        ' The decimal digits are what follows the integer's own text and one separator character;
        ' an integer part longer than 10 digits empties E and ends.
        Th = Int(Val(E)) : Trh = Th.ToString
        E = Mid(E, Len(Trh) + 2)
        If Len(Trh) > 10 Then E = "" : Exit Sub
        ' Each pass that finds "0" at position i1 of the shrinking decimal text adds "zero" to nD
        ' and "0" to TmpSt and drops E's first character; those zeros would vanish once E is read
        ' as a number.
        For i1 = 1 To Len(E)
            Trh = Mid(E, i1, 1)
            If Trh <> "0" Then Exit For
            nD &= "zero" : TmpSt &= "0" : E = Mid(E, i1 + 1)
        Next
        TmpSt &= E
        ' No decimals, or only zeros, give "00" in the digit form; the word form then reads
        ' "zero".
        If Val(E) = 0 Then TmpSt = "00"
        ' Decimal digits past the tenth only round the first ten; trailing zeros are then removed,
        ' so "50" becomes "5" for the word form.
        E = Left(E, 10) & "." & Mid(E, 11)
        E = Val(E).ToString("0")
        For i1 = Len(E) To 1 Step -1
            Trh = Mid(E, i1, 1)
            If Trh <> "0" Then E = Left(E, i1) : Exit For
        Next
        ' Pass 1 spells the integer part, pass 2 the decimal digits read as an integer; wNum keeps
        ' each pass's whole value for the range checks.
        For nPos = 1 To 2
            ReDim Mlt(15), Nct(15), Dic(15)

            If nPos = 2 Then Th = Val(E)
            wNum = Th
            i2 = 11

            ' Mlt(i) is Th divided by 10^(i-2) and truncated: index 2 is units, 5 thousands, 8
            ' millions, 11 billions.
            Mlt(0) = Math.Round(Th * 100)  'Cent
            Mlt(1) = Int(Th * 10)          'Decim         (0+1)
            Mlt(2) = Int(Th / 1)           'Unità         (1+1)
            Mlt(3) = Int(Th / 10)          'Decine        (2+1)
            Mlt(4) = Int(Th / 100)         'Centinaia     (3+1)
            Mlt(5) = Int(Th / 1000)        'Mila          (4+1)
            Mlt(6) = Int(Th / 10000)       'Diecimila     (5+1)
            Mlt(7) = Int(Th / 100000)      'Centomila     (6+1)
            Mlt(8) = Int(Th / 1000000)     'Milioni       (7+1)
            Mlt(9) = Int(Th / 10000000)    'Dieciemilioni (8+1)
            Mlt(10) = Int(Th / 100000000)  'Centomilioni  (9+1)
            Mlt(11) = Int(Th / 1000000000) 'Miliardi      (10+1)

            ' From the highest place down, Nct takes the current quotient, which is one digit once
            ' the higher places are subtracted: 1234 gives Nct(5) 1, Nct(4) 2, Nct(3) 3, Nct(2) 4.
            ' The 10-digit cap keeps Nct(11) to one digit.
            For i1 = 0 To 11
                Nct(i2) = Mlt(i2)
                If Mlt(i2) > 0 Then
                    Th = Th - (10 ^ (i2 - 2)) * Mlt(i2)
                    Mlt(0) = Math.Round(Th * 100)  'Cent
                    Mlt(1) = Int(Th * 10)          'Decim         (0+1)
                    Mlt(2) = Int(Th / 1)           'Unità         (1+1)
                    Mlt(3) = Int(Th / 10)          'Decine        (2+1)
                    Mlt(4) = Int(Th / 100)         'Centinaia     (3+1)
                    Mlt(5) = Int(Th / 1000)        'Mila          (4+1)
                    Mlt(6) = Int(Th / 10000)       'Diecimila     (5+1)
                    Mlt(7) = Int(Th / 100000)      'Centomila     (6+1)
                    Mlt(8) = Int(Th / 1000000)     'Milioni       (7+1)
                    Mlt(9) = Int(Th / 10000000)    'Dieciemilioni (8+1)
                    Mlt(10) = Int(Th / 100000000)  'Centomilioni  (9+1)
                    Mlt(11) = Int(Th / 1000000000) 'Miliardi      (10+1)
                End If
                i2 = i2 - 1
            Next i1

            ''''''''''''''''''
            'decine Unità'''''
            ''''''''''''''''''
            If Val(Nct(2)) = 0 Then Dic(2) = ""
            If Val(Nct(2)) = 1 Then Dic(2) = "uno"
            If Val(Nct(2)) = 2 Then Dic(2) = "due"
            If Val(Nct(2)) = 3 Then Dic(2) = "tre"
            If Val(Nct(2)) = 4 Then Dic(2) = "quattro"
            If Val(Nct(2)) = 5 Then Dic(2) = "cinque"
            If Val(Nct(2)) = 6 Then Dic(2) = "sei"
            If Val(Nct(2)) = 7 Then Dic(2) = "sette"
            If Val(Nct(2)) = 8 Then Dic(2) = "otto"
            If Val(Nct(2)) = 9 Then Dic(2) = "nove"
            ' Digits are joined as text for teens: tens 1 and units 5 give "15" and "quindici",
            ' which also clears the tens word.
            If Val(Nct(3) & Nct(2)) = 10 Then Dic(2) = "dieci" : Dic(3) = ""
            If Val(Nct(3) & Nct(2)) = 11 Then Dic(2) = "undici" : Dic(3) = ""
            If Val(Nct(3) & Nct(2)) = 12 Then Dic(2) = "dodici" : Dic(3) = ""
            If Val(Nct(3) & Nct(2)) = 13 Then Dic(2) = "tredici" : Dic(3) = ""
            If Val(Nct(3) & Nct(2)) = 14 Then Dic(2) = "quattordici" : Dic(3) = ""
            If Val(Nct(3) & Nct(2)) = 15 Then Dic(2) = "quindici" : Dic(3) = ""
            If Val(Nct(3) & Nct(2)) = 16 Then Dic(2) = "sedici" : Dic(3) = ""
            If Val(Nct(3) & Nct(2)) = 17 Then Dic(2) = "diciassette" : Dic(3) = ""
            If Val(Nct(3) & Nct(2)) = 18 Then Dic(2) = "diciotto" : Dic(3) = ""
            If Val(Nct(3) & Nct(2)) = 19 Then Dic(2) = "diciannove" : Dic(3) = ""
            If Val(Nct(3)) = 2 Then Dic(3) = "venti"
            If Val(Nct(3)) = 3 Then Dic(3) = "trenta"
            If Val(Nct(3)) = 4 Then Dic(3) = "quaranta"
            If Val(Nct(3)) = 5 Then Dic(3) = "cinquanta"
            If Val(Nct(3)) = 6 Then Dic(3) = "sessanta"
            If Val(Nct(3)) = 7 Then Dic(3) = "settanta"
            If Val(Nct(3)) = 8 Then Dic(3) = "ottanta"
            If Val(Nct(3)) = 9 Then Dic(3) = "novanta"
            ' Tens lose their final vowel before units 1 and 8, so "vent" plus "uno" gives
            ' "ventuno" and "trent" plus "otto" gives "trentotto".
            If Val(Nct(3)) = 2 And Val(Nct(2)) = 1 Then Dic(3) = "vent"
            If Val(Nct(3)) = 3 And Val(Nct(2)) = 1 Then Dic(3) = "trent"
            If Val(Nct(3)) = 4 And Val(Nct(2)) = 1 Then Dic(3) = "quarant"
            If Val(Nct(3)) = 5 And Val(Nct(2)) = 1 Then Dic(3) = "cinquant"
            If Val(Nct(3)) = 6 And Val(Nct(2)) = 1 Then Dic(3) = "sessant"
            If Val(Nct(3)) = 7 And Val(Nct(2)) = 1 Then Dic(3) = "settant"
            If Val(Nct(3)) = 8 And Val(Nct(2)) = 1 Then Dic(3) = "ottant"
            If Val(Nct(3)) = 9 And Val(Nct(2)) = 1 Then Dic(3) = "novant"
            If Val(Nct(3)) = 2 And Val(Nct(2)) = 8 Then Dic(3) = "vent"
            If Val(Nct(3)) = 3 And Val(Nct(2)) = 8 Then Dic(3) = "trent"
            If Val(Nct(3)) = 4 And Val(Nct(2)) = 8 Then Dic(3) = "quarant"
            If Val(Nct(3)) = 5 And Val(Nct(2)) = 8 Then Dic(3) = "cinquant"
            If Val(Nct(3)) = 6 And Val(Nct(2)) = 8 Then Dic(3) = "sessant"
            If Val(Nct(3)) = 7 And Val(Nct(2)) = 8 Then Dic(3) = "settant"
            If Val(Nct(3)) = 8 And Val(Nct(2)) = 8 Then Dic(3) = "ottant"
            If Val(Nct(3)) = 9 And Val(Nct(2)) = 8 Then Dic(3) = "novant"
            If Val(Nct(3)) = 0 Then Dic(3) = ""

            '''''''''''''''
            'centinaia'
            '''''''''''''''
            If Val(Nct(4)) = 0 Then Dic(4) = ""
            If Val(Nct(4)) = 1 Then Dic(4) = "cento"
            If Val(Nct(4)) = 2 Then Dic(4) = "duecento"
            If Val(Nct(4)) = 3 Then Dic(4) = "trecento"
            If Val(Nct(4)) = 4 Then Dic(4) = "quattrocento"
            If Val(Nct(4)) = 5 Then Dic(4) = "cinquecento"
            If Val(Nct(4)) = 6 Then Dic(4) = "seicento"
            If Val(Nct(4)) = 7 Then Dic(4) = "settecento"
            If Val(Nct(4)) = 8 Then Dic(4) = "ottocento"
            If Val(Nct(4)) = 9 Then Dic(4) = "novecento"
            ' The hundreds word loses its final "o" before 8 tens, e.g. 180 reads "centottanta".
            If Val(Nct(4)) = 1 And Val(Nct(3)) = 8 Then Dic(4) = "cent"
            If Val(Nct(4)) = 2 And Val(Nct(3)) = 8 Then Dic(4) = "duecent"
            If Val(Nct(4)) = 3 And Val(Nct(3)) = 8 Then Dic(4) = "trecent"
            If Val(Nct(4)) = 4 And Val(Nct(3)) = 8 Then Dic(4) = "quattrocent"
            If Val(Nct(4)) = 5 And Val(Nct(3)) = 8 Then Dic(4) = "cinquecent"
            If Val(Nct(4)) = 6 And Val(Nct(3)) = 8 Then Dic(4) = "seicent"
            If Val(Nct(4)) = 7 And Val(Nct(3)) = 8 Then Dic(4) = "settecent"
            If Val(Nct(4)) = 8 And Val(Nct(3)) = 8 Then Dic(4) = "ottocent"
            If Val(Nct(4)) = 9 And Val(Nct(3)) = 8 Then Dic(4) = "novecent"

            '''''''''''
            'migliaia'
            '''''''''''
            If Val(Nct(5)) = 0 And wNum >= 1000 Then Dic(5) = "mila"
            If Val(Nct(5)) = 1 Then Dic(5) = "unomila"
            If Val(Nct(5)) = 2 Then Dic(5) = "duemila"
            If Val(Nct(5)) = 3 Then Dic(5) = "tremila"
            If Val(Nct(5)) = 4 Then Dic(5) = "quattromila"
            If Val(Nct(5)) = 5 Then Dic(5) = "cinquemila"
            If Val(Nct(5)) = 6 Then Dic(5) = "seimila"
            If Val(Nct(5)) = 7 Then Dic(5) = "settemila"
            If Val(Nct(5)) = 8 Then Dic(5) = "ottomila"
            If Val(Nct(5)) = 9 Then Dic(5) = "novemila"
            ' Thousands reuse the unit, teen and tens words with "mila"; 1000 to 1999 reads
            ' "mille", and an empty thousands digit above 1000 still gives "mila", so 20000 reads
            ' "ventimila" and 21000 "vent" plus "unomila".
            If wNum >= 1000 And wNum < 2000 Then Dic(5) = "mille"
            If Val(Nct(6) & Nct(5)) = 10 Then Dic(5) = "diecimila" : Dic(6) = ""
            If Val(Nct(6) & Nct(5)) = 11 Then Dic(5) = "undicimila" : Dic(6) = ""
            If Val(Nct(6) & Nct(5)) = 12 Then Dic(5) = "dodicimila" : Dic(6) = ""
            If Val(Nct(6) & Nct(5)) = 13 Then Dic(5) = "tredicimila" : Dic(6) = ""
            If Val(Nct(6) & Nct(5)) = 14 Then Dic(5) = "quattordicimila" : Dic(6) = ""
            If Val(Nct(6) & Nct(5)) = 15 Then Dic(5) = "quindicimila" : Dic(6) = ""
            If Val(Nct(6) & Nct(5)) = 16 Then Dic(5) = "sedicimila" : Dic(6) = ""
            If Val(Nct(6) & Nct(5)) = 17 Then Dic(5) = "diciassettemila" : Dic(6) = ""
            If Val(Nct(6) & Nct(5)) = 18 Then Dic(5) = "diciottomila" : Dic(6) = ""
            If Val(Nct(6) & Nct(5)) = 19 Then Dic(5) = "diciannovemila" : Dic(6) = ""
            If Val(Nct(6)) = 2 Then Dic(6) = "venti"
            If Val(Nct(6)) = 3 Then Dic(6) = "trenta"
            If Val(Nct(6)) = 4 Then Dic(6) = "quaranta"
            If Val(Nct(6)) = 5 Then Dic(6) = "cinquanta"
            If Val(Nct(6)) = 6 Then Dic(6) = "sessanta"
            If Val(Nct(6)) = 7 Then Dic(6) = "settanta"
            If Val(Nct(6)) = 8 Then Dic(6) = "ottanta"
            If Val(Nct(6)) = 9 Then Dic(6) = "novanta"
            If Val(Nct(6)) = 2 And Val(Nct(5)) = 1 Then Dic(6) = "vent"
            If Val(Nct(6)) = 3 And Val(Nct(5)) = 1 Then Dic(6) = "trent"
            If Val(Nct(6)) = 4 And Val(Nct(5)) = 1 Then Dic(6) = "quarant"
            If Val(Nct(6)) = 5 And Val(Nct(5)) = 1 Then Dic(6) = "cinquant"
            If Val(Nct(6)) = 6 And Val(Nct(5)) = 1 Then Dic(6) = "sessant"
            If Val(Nct(6)) = 7 And Val(Nct(5)) = 1 Then Dic(6) = "settant"
            If Val(Nct(6)) = 8 And Val(Nct(5)) = 1 Then Dic(6) = "ottant"
            If Val(Nct(6)) = 9 And Val(Nct(5)) = 1 Then Dic(6) = "novant"
            If Val(Nct(6)) = 2 And Val(Nct(5)) = 8 Then Dic(6) = "vent"
            If Val(Nct(6)) = 3 And Val(Nct(5)) = 8 Then Dic(6) = "trent"
            If Val(Nct(6)) = 4 And Val(Nct(5)) = 8 Then Dic(6) = "quarant"
            If Val(Nct(6)) = 5 And Val(Nct(5)) = 8 Then Dic(6) = "cinquant"
            If Val(Nct(6)) = 6 And Val(Nct(5)) = 8 Then Dic(6) = "sessant"
            If Val(Nct(6)) = 7 And Val(Nct(5)) = 8 Then Dic(6) = "settant"
            If Val(Nct(6)) = 8 And Val(Nct(5)) = 8 Then Dic(6) = "ottant"
            If Val(Nct(6)) = 9 And Val(Nct(5)) = 8 Then Dic(6) = "novant"
            If Val(Nct(6)) = 0 Then Dic(6) = ""

            '''''''''''''''''
            'centinaia'
            '''''''''''''''''
            If Val(Nct(7)) = 0 Then Dic(7) = ""
            If Val(Nct(7)) = 1 Then Dic(7) = "cento"
            If Val(Nct(7)) = 2 Then Dic(7) = "duecento"
            If Val(Nct(7)) = 3 Then Dic(7) = "trecento"
            If Val(Nct(7)) = 4 Then Dic(7) = "quattrocento"
            If Val(Nct(7)) = 5 Then Dic(7) = "cinquecento"
            If Val(Nct(7)) = 6 Then Dic(7) = "seicento"
            If Val(Nct(7)) = 7 Then Dic(7) = "settecento"
            If Val(Nct(7)) = 8 Then Dic(7) = "ottocento"
            If Val(Nct(7)) = 9 Then Dic(7) = "novecento"
            If Val(Nct(7)) = 1 And Val(Nct(6)) = 8 Then Dic(7) = "cent"
            If Val(Nct(7)) = 2 And Val(Nct(6)) = 8 Then Dic(7) = "duecent"
            If Val(Nct(7)) = 3 And Val(Nct(6)) = 8 Then Dic(7) = "trecent"
            If Val(Nct(7)) = 4 And Val(Nct(6)) = 8 Then Dic(7) = "quattrocent"
            If Val(Nct(7)) = 5 And Val(Nct(6)) = 8 Then Dic(7) = "cinquecent"
            If Val(Nct(7)) = 6 And Val(Nct(6)) = 8 Then Dic(7) = "seicent"
            If Val(Nct(7)) = 7 And Val(Nct(6)) = 8 Then Dic(7) = "settecent"
            If Val(Nct(7)) = 8 And Val(Nct(6)) = 8 Then Dic(7) = "ottocent"
            If Val(Nct(7)) = 9 And Val(Nct(6)) = 8 Then Dic(7) = "novecent"

            ''''''''''
            'milioni'
            ''''''''''
            If Val(Nct(8)) = 0 And wNum >= 1000000 Then Dic(8) = "milioni"
            If Val(Nct(8)) = 1 Then Dic(8) = "unomilioni"
            If Val(Nct(8)) = 2 Then Dic(8) = "duemilioni"
            If Val(Nct(8)) = 3 Then Dic(8) = "tremilioni"
            If Val(Nct(8)) = 4 Then Dic(8) = "quattromilioni"
            If Val(Nct(8)) = 5 Then Dic(8) = "cinquemilioni"
            If Val(Nct(8)) = 6 Then Dic(8) = "seimilioni"
            If Val(Nct(8)) = 7 Then Dic(8) = "settemilioni"
            If Val(Nct(8)) = 8 Then Dic(8) = "ottomilioni"
            If Val(Nct(8)) = 9 Then Dic(8) = "novemilioni"
            ' Millions use "milioni", and 1000000 to 1999999 reads "unmilione".
            If wNum >= 1000000 And wNum < 2000000 Then Dic(8) = "unmilione"
            If Val(Nct(9) & Nct(8)) = 10 Then Dic(8) = "diecimilioni" : Dic(9) = ""
            If Val(Nct(9) & Nct(8)) = 11 Then Dic(8) = "undicimilioni" : Dic(9) = ""
            If Val(Nct(9) & Nct(8)) = 12 Then Dic(8) = "dodicimilioni" : Dic(9) = ""
            If Val(Nct(9) & Nct(8)) = 13 Then Dic(8) = "tredicimilioni" : Dic(9) = ""
            If Val(Nct(9) & Nct(8)) = 14 Then Dic(8) = "quattordicimilioni" : Dic(9) = ""
            If Val(Nct(9) & Nct(8)) = 15 Then Dic(8) = "quindicimilioni" : Dic(9) = ""
            If Val(Nct(9) & Nct(8)) = 16 Then Dic(8) = "sedicimilioni" : Dic(9) = ""
            If Val(Nct(9) & Nct(8)) = 17 Then Dic(8) = "diciassettemilioni" : Dic(9) = ""
            If Val(Nct(9) & Nct(8)) = 18 Then Dic(8) = "diciottomilioni" : Dic(9) = ""
            If Val(Nct(9) & Nct(8)) = 19 Then Dic(8) = "diciannovemilioni" : Dic(9) = ""
            If Val(Nct(9)) = 2 Then Dic(9) = "venti"
            If Val(Nct(9)) = 3 Then Dic(9) = "trenta"
            If Val(Nct(9)) = 4 Then Dic(9) = "quaranta"
            If Val(Nct(9)) = 5 Then Dic(9) = "cinquanta"
            If Val(Nct(9)) = 6 Then Dic(9) = "sessanta"
            If Val(Nct(9)) = 7 Then Dic(9) = "settanta"
            If Val(Nct(9)) = 8 Then Dic(9) = "ottanta"
            If Val(Nct(9)) = 9 Then Dic(9) = "novanta"
            If Val(Nct(9)) = 2 And Val(Nct(8)) = 1 Then Dic(9) = "vent"
            If Val(Nct(9)) = 3 And Val(Nct(8)) = 1 Then Dic(9) = "trent"
            If Val(Nct(9)) = 4 And Val(Nct(8)) = 1 Then Dic(9) = "quarant"
            If Val(Nct(9)) = 5 And Val(Nct(8)) = 1 Then Dic(9) = "cinquant"
            If Val(Nct(9)) = 6 And Val(Nct(8)) = 1 Then Dic(9) = "sessant"
            If Val(Nct(9)) = 7 And Val(Nct(8)) = 1 Then Dic(9) = "settant"
            If Val(Nct(9)) = 8 And Val(Nct(8)) = 1 Then Dic(9) = "ottant"
            If Val(Nct(9)) = 9 And Val(Nct(8)) = 1 Then Dic(9) = "novant"
            If Val(Nct(9)) = 2 And Val(Nct(8)) = 8 Then Dic(9) = "vent"
            If Val(Nct(9)) = 3 And Val(Nct(8)) = 8 Then Dic(9) = "trent"
            If Val(Nct(9)) = 4 And Val(Nct(8)) = 8 Then Dic(9) = "quarant"
            If Val(Nct(9)) = 5 And Val(Nct(8)) = 8 Then Dic(9) = "cinquant"
            If Val(Nct(9)) = 6 And Val(Nct(8)) = 8 Then Dic(9) = "sessant"
            If Val(Nct(9)) = 7 And Val(Nct(8)) = 8 Then Dic(9) = "settant"
            If Val(Nct(9)) = 8 And Val(Nct(8)) = 8 Then Dic(9) = "ottant"
            If Val(Nct(9)) = 9 And Val(Nct(8)) = 8 Then Dic(9) = "novant"
            If Val(Nct(9)) = 0 Then Dic(9) = ""

            '''''''''''''''''''''
            'centinaia'
            '''''''''''''''''''''
            If Val(Nct(10)) = 0 Then Dic(10) = ""
            If Val(Nct(10)) = 1 Then Dic(10) = "cento"
            If Val(Nct(10)) = 2 Then Dic(10) = "duecento"
            If Val(Nct(10)) = 3 Then Dic(10) = "trecento"
            If Val(Nct(10)) = 4 Then Dic(10) = "quattrocento"
            If Val(Nct(10)) = 5 Then Dic(10) = "cinquecento"
            If Val(Nct(10)) = 6 Then Dic(10) = "seicento"
            If Val(Nct(10)) = 7 Then Dic(10) = "settecento"
            If Val(Nct(10)) = 8 Then Dic(10) = "ottocento"
            If Val(Nct(10)) = 9 Then Dic(10) = "novecento"
            If Val(Nct(10)) = 1 And Val(Nct(9)) = 8 Then Dic(10) = "cent"
            If Val(Nct(10)) = 2 And Val(Nct(9)) = 8 Then Dic(10) = "duecent"
            If Val(Nct(10)) = 3 And Val(Nct(9)) = 8 Then Dic(10) = "trecent"
            If Val(Nct(10)) = 4 And Val(Nct(9)) = 8 Then Dic(10) = "quattrocent"
            If Val(Nct(10)) = 5 And Val(Nct(9)) = 8 Then Dic(10) = "cinquecent"
            If Val(Nct(10)) = 6 And Val(Nct(9)) = 8 Then Dic(10) = "seicent"
            If Val(Nct(10)) = 7 And Val(Nct(9)) = 8 Then Dic(10) = "settecent"
            If Val(Nct(10)) = 8 And Val(Nct(9)) = 8 Then Dic(10) = "ottocent"
            If Val(Nct(10)) = 9 And Val(Nct(9)) = 8 Then Dic(10) = "novecent"

            ''''''''''''''''
            'miliardi'
            ''''''''''''''''
            If Val(Nct(11)) = 0 And wNum >= 1000000000 Then Dic(11) = "miliardi"
            If Val(Nct(11)) = 1 Then Dic(11) = "unomiliardi"
            If Val(Nct(11)) = 2 Then Dic(11) = "duemiliardi"
            If Val(Nct(11)) = 3 Then Dic(11) = "tremiliardi"
            If Val(Nct(11)) = 4 Then Dic(11) = "quattromiliardi"
            If Val(Nct(11)) = 5 Then Dic(11) = "cinquemiliardi"
            If Val(Nct(11)) = 6 Then Dic(11) = "seimiliardi"
            If Val(Nct(11)) = 7 Then Dic(11) = "settemiliardi"
            If Val(Nct(11)) = 8 Then Dic(11) = "ottomiliardi"
            If Val(Nct(11)) = 9 Then Dic(11) = "novemiliardi"
            ' Billions use "miliardi", and 1000000000 to 1999999999 reads "unmiliardo".
            If wNum >= 1000000000 And wNum < 2000000000 Then Dic(11) = "unmiliardo"

            '''''''''''''''''''''''''''''''''''''''''''''''''
            'zero miliardi ordinali milioni ordinali mille'
            '''''''''''''''''''''''''''''''''''''''''''''''''
            If wNum < 1 Then
                ' Below 1 the whole pass reads "zero".
                Dic(2) = "zero" : Dic(3) = "" : Dic(4) = "" : Dic(5) = "" : Dic(6) = ""
                Dic(7) = "" : Dic(8) = "" : Dic(9) = "" : Dic(10) = "" : Dic(11) = ""
                Dic(12) = "" : Dic(13) = ""
            End If
            ' A group is cleared when the value is below its range or all three of its digits are
            ' zero, so 1000500 reads "unmilione" plus "cinquecento" with no stray "mila".
            If wNum < 1000000000 Then Dic(13) = "" : Dic(12) = "" : Dic(11) = ""
            If wNum < 1000000 Then Dic(10) = "" : Dic(9) = "" : Dic(8) = ""
            If wNum < 1000 Then Dic(7) = "" : Dic(6) = "" : Dic(5) = ""
            If Nct(5) = 0 And Nct(6) = 0 And Nct(7) = 0 Then Dic(7) = "" : Dic(6) = "" : Dic(5) = ""
            If Nct(8) = 0 And Nct(9) = 0 And Nct(10) = 0 Then Dic(10) = "" : Dic(9) = "" : Dic(8) = ""
            If Nct(11) = 0 And Nct(12) = 0 And Nct(13) = 0 Then Dic(13) = "" : Dic(12) = "" : Dic(11) = ""
            ' Words are joined from the highest place down with no spaces.
            Itr(nPos) = Dic(13) & Dic(12) & Dic(11) & Dic(10) & Dic(9) & Dic(8) & Dic(7) & Dic(6) & Dic(5) & Dic(4) & Dic(3) & Dic(2)
        Next nPos

        ' Rd 0 also forced dl to 0 at entry.
        If Rd = 0 Then
            E = Itr(1)
        ElseIf Rd * dl = 1 Then
            E = Itr(1) & Sep & nD & Itr(2)
        Else
            E = Itr(1) & Sep & TmpSt
        End If
    End Sub
    ''' <summary>
    ''' Converts display text to plain form: no-break spaces (character 160) and "." separators
    ''' removed, "," made the decimal point, e.g. "1.234,50" gives "1234.50". Text without a comma,
    ''' or Nothing, gives "".
    ''' </summary>
    Public Function CompattaMoneta(ByVal M As String) As String
        If M Is Nothing Then M = ""
        M = Trim(M)
        If Not M.Contains(",") Then Return ""
        M = M.Replace(Chr(160), "")
        M = M.Replace(".", "")
        M = M.Replace(",", ".")
        Return M.Trim
    End Function
    ''' <summary>
    ''' Same conversion in place, without the comma check; each "." counts as a separator, so "12.5"
    ''' becomes "125" while "12,5" gives "12.5".
    ''' </summary>
    Public Sub CompattaLire(ByRef M As String)
        If M Is Nothing Then M = ""
        M = Trim(M)
        M = Replace(M, Chr(160), "")
        M = Replace(M, ".", "")
        M = Replace(M, ",", ".")
        If M Is Nothing Then M = ""
    End Sub
    ''' <summary>
    ''' Returns the plain form; M itself keeps the trimmed text with no-break spaces and points
    ''' removed but its commas unchanged.
    ''' </summary>
    Public Function CompattaImporto(ByRef M As String) As String
        If M Is Nothing Then M = ""
        M = Trim(M)
        M = Replace(M, Chr(160), "")
        M = Replace(M, ".", "")
        CompattaImporto = Replace(M, ",", ".")
    End Function
    ''' <summary>
    ''' Rewrites a raw format as sign, width and mask: text before the first "#" gives the sign
    ''' (default "+") and, by its remaining character count plus the decimals with their point, the
    ''' width; the mask runs from "#" on, or is the Moneta mask when F has no "#". E.g.
    ''' "-999999##,##.00" gives "-9 ##,##.00" and "##,##.00" gives "+3 ##,##.00". Apply it once: a
    ''' composed prefix "+3 " would be measured again as one character.
    ''' </summary>
    Public Sub FormatImportoCompone(ByRef F As String, Optional ByRef X As Short = 0, Optional ByRef K1 As Short = 0, Optional ByRef K2 As Short = 0)
        Dim N As Short, Fm, Sg As String, Ft As String = ""
        Sg = F.Trim
        N = InStr(F, "#")
        If N > 0 Then
            Sg = Trim(Left(F, N - 1))
            Fm = Mid$(F, N)
        Else
            Fm = fMoneta(Moneta)
        End If
        If Left(Sg, 1) = "+" Or Left(Sg, 1) = "-" Then
            Ft = Left(Sg, 1) : Sg = Mid$(Sg, 2)
        End If
        If Ft = "" Then Ft = "+"
        N = InStr(Fm, ".")
        If N > 0 Then N = Len(Mid$(Fm, N)) Else N = 0
        Sg = Ft & (Len(Sg) + N).ToString
        ' Widths below 10 are padded with a space so the prefix is three characters, as Mid(F, 4)
        ' and Mid$(F, 2, 2) expect.
        If Len(Sg) < 3 Then Sg = Sg & " "
        F = Sg & Fm
    End Sub
    ''' <summary>
    ''' Pastes a clipboard amount Ci into a formatted box at the caret: box text and Ci are reduced
    ''' to plain numbers, Ci is inserted at the matching position, decimals are cut to the mask, and
    ''' the result is formatted by Formatta and shortened from the left until it fits the width.
    ''' </summary>
    Public Sub IncollaMoneta(ByVal Ci As String, ByVal M As String, ByVal Txt As TextBox)
        Dim nPos, c1, nLM, nDDot As Short
        Dim cIntero As String, cSg As String = ""
        Dim Tx, [cDec] As String
        Dim I2 As Short

        FormatImportoCompone(M, 0, 0, 0)
        'se su txtEdit esiste un valore negativo, ed il contenuto della memoria è negativo
        'lo visualizzo
        If M.StartsWith("-") And Ci.StartsWith("-") Then cSg = "-"

        'trovo il numero dei cifre intere da destra su InputImporto
        nLM = Val(M.Substring(1))

        'trovo il numero dei decimali
        nPos = M.IndexOf(".")
        If nPos > 0 Then nDDot = M.Substring(nPos + 1).Length

        'copio il contenuto di txtEdit
        Tx = Txt.Text

        'pulisco tutto tranne il valore nella memoria se è negativo
        cIntero = ""
        [cDec] = ""

        'determino il punto di inserimento
        nPos = Txt.SelectionStart
        ' c1 counts the caret position without "." separators so it stays valid after
        ' CompattaLire; caret 3 in "1.234" (after "2") becomes 2 in "1234".
        c1 = nPos

        For I2 = 0 To Tx.Length
            If I2 = nPos Then Exit For
            If Tx.Substring(I2, 1) = "." Then c1 -= 1
        Next

        'elimino tutti i punti dal numero di partenza
        CompattaLire(Tx)

        I2 = c1 : [cDec] = ""
        'verifica il punto di inserimento
        nPos = Ci.LastIndexOf(".")
        ' The last "." or "," in Ci is taken as its decimal separator; the digits before it lose
        ' their separators and the decimals are appended after a ".".
        c1 = CShort(Ci.LastIndexOf(","))
        If c1 > nPos Then nPos = c1
        If nPos >= 0 Then
            cIntero = Ci.Substring(0, nPos)
            [cDec] = Ci.Substring(nPos + 1)
        End If

        If nPos = -1 Then cIntero = Ci

        'rimuove ogni carattere diverso da un numero
        Ci = System.Text.RegularExpressions.Regex.Replace(cIntero, "[^\d]", "")
        If [cDec].Length > 0 Then Ci = Ci & "." & [cDec]

        'se il minori è vuoto vi copio l'importo appena preso dagli Appunti
        If Tx = "" Then
            Tx = Ci
        Else
            'altrimenti lo inserisco nella minore
            Tx = Tx.Insert(I2, Ci)
        End If

        nPos = Tx.IndexOf(".")
        If nPos >= 0 Then
            ' Decimals past nDDot are cut, not rounded.
            If Tx.Length > nPos + 1 + nDDot Then
                Tx = Tx.Substring(0, nPos + 1 + nDDot)
            End If
        End If

        Dim imp1 As Double = Val(Tx)
        Dim M1 As String = "", Mnt1 As String = ""
        Tx = Formatta(imp1, M1, Mnt1)
        ' A minus comes back only for an insertion at the start and only when both M and Ci are
        ' negative.
        If I2 = 0 Then Tx = cSg & Tx
        ' While the text exceeds nLM, the first character of the plain number is dropped and the
        ' rest reformatted, e.g. with nLM 9: "1.234.567,00", then "234.567,00", then "34.567,00".
        Do
            If Tx.Length <= nLM Then Exit Do
            CompattaLire(Tx)
            Tx = Tx.Substring(1)
            imp1 = Val(Tx)
            Mnt1 = ""
            M1 = ""
            Tx = Formatta(imp1, Mnt1, M1)
        Loop
        Txt.Text = Tx
    End Sub
    ''' <summary>
    ''' Pastes Ci into a plain numeric box, replacing all its text: only digits, "." and "," are
    ''' kept, the last of these separators becomes the decimal point, decimals are cut to the limit
    ''' Val reads from M's third character on, and the result is cut to the width after "/" in M.
    ''' </summary>
    Public Sub IncollaNumero(ByVal Ci As String, ByVal M As String, ByVal Txt As TextBox, Optional N As Short = 2)
        '-----------------------------------------------------------------
        ' N : numero minimo di decimali previsti
        '-----------------------------------------------------------------
        Dim wI, wD As String, wPos, wMaxD As Short, wPosV, wDMax, wMaxR As Short
        Dim TxA, sSgnv As String

        wMaxR = 100 : wDMax = 100 : wMaxD = 100
        sSgnv = ""
        If M.StartsWith("-") And Ci.StartsWith("-") Then sSgnv = "-"
        wPosV = M.IndexOf("/")
        If wPosV > 0 Then wMaxD = Val(M.Substring(wPosV + 1))
        wPosV = Val(M.Substring(2))
        If wPosV > 0 Then wDMax = wPosV
        TxA = Txt.Text
        wI = "" : wD = ""

        wPos = Txt.SelectionStart
        ' Pasting must replace the whole text; when less is selected the user is asked, and No
        ' leaves the box unchanged.
        If Txt.SelectedText.Length < TxA.Length Then
            Dim rResult As MsgBoxResult = MsgBox("In questo contesto è possibile incollare testo solo in sostituzione del testo esistente, non in aggiunta." & vbCrLf & "Sostituire il testo esistente con quello in memoria?", MsgBoxStyle.YesNo)
            If rResult = MsgBoxResult.No Then Exit Sub
            TxA = ""
        End If

        'rimuove ogni carattere diverso da un numero, da un punto e da una virgola
        Ci = System.Text.RegularExpressions.Regex.Replace(Ci, "[^\d,.]", "")

        'eliminare punto finale
        Do While Ci.EndsWith(".") Or Ci.EndsWith(",")
            Ci = Ci.Substring(0, Ci.Length - 1)
        Loop

        wD = ""
        wPos = CShort(Ci.LastIndexOf("."))
        wPosV = CShort(Ci.LastIndexOf(","))
        If wPosV > wPos Then wPos = wPosV

        'combio le , con il . poichè da windows possono arrivare entrambi
        wI = Ci
        If wPos >= 0 Then
            wI = Ci.Substring(0, wPos)
            wD = Ci.Substring(wPos + 1)
        End If

        ' E.g. "1.234,567" with 2 decimals gives "1234.56".
        If wD.Length > wDMax Then wD = wD.Substring(0, wDMax)

        'rimuove ogni carattere diverso da un numero
        wI = System.Text.RegularExpressions.Regex.Replace(wI, "[^\d]", "")
        ' The filter above removed any minus from Ci; it comes back only through sSgnv.
        Ci = sSgnv & wI & "." & wD

        'eliminare punto finale
        If Ci.EndsWith(".") Then Ci = Ci.Substring(0, Ci.Length - 1)

        'rimuove il punto dopo il segno meno
        If Ci.StartsWith("-.") Then Ci = "-" & Ci.Substring(2)

        'rimuove il punto inizilae
        If Ci.StartsWith(".") Then Ci = Ci.Substring(1)

        wPos = Ci.IndexOf(".")
        ' Without a point, N+1 characters stay reserved for a point and N decimals.
        If wPos = -1 Then wMaxD = wMaxD - N - 1

        ' Characters beyond the width are dropped.
        If Ci.Length > wMaxD Then Ci = Ci.Substring(0, wMaxD)

        'eliminare punto finale
        If Ci.EndsWith(".") Then Ci = Ci.Substring(0, Ci.Length - 1)

        Txt.Text = Ci
    End Sub
    ''' <summary>
    ''' Rewrites A with its significant decimals but at least N, formatted with nfi: "3.14000" with
    ''' N 2 gives "3.14", "2.71828" keeps all five decimals, "5" gives "5.00".
    ''' </summary>
    Public Sub DecimaliNumeri(ByRef A As String, ByVal N As Short)
        Dim sTmp As String = ".", nPos As Short
        nPos = A.IndexOf(".")
        ' Without a point sTmp stays ".", which has no trailing zero and counts as one decimal
        ' before N applies.
        If nPos > -1 Then sTmp = A.Substring(nPos + 1)
        Do Until sTmp = "" OrElse Not sTmp.EndsWith("0")
            sTmp = sTmp.Substring(0, sTmp.Length - 1)
        Loop
        nPos = sTmp.Length
        If nPos < N Then nPos = N
        sTmp = New String("0", nPos)
        A = Val(A).ToString("0." & sTmp, nfi)
    End Sub
End Module
