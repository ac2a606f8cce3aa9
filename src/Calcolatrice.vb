''' <summary>
''' Evaluates a calculator expression typed as text and checks keystrokes as they are typed.
''' CalcolaEspressione first checks the characters on each side of every operator. It then rewrites
''' the text into one-character operators: minus is kept as a sign, "+" becomes "@", "+%" becomes
''' "#" and "-%" becomes "§", and an "x" is inserted before "(" where a number is multiplied
''' implicitly. It reduces the innermost parentheses one pair at a time through CalcolaParentesi and
''' splices each formatted result back into the string. ScriveEspressione checks a keystroke against
''' the text around the cursor and reports through the label's Tag.
''' </summary>
Module Calcolatrice
    ''' <summary>
    ''' G carries the input in and a message starting "correggi:" or "aggiungi:" out on failure, and
    ''' R receives the value. If Pwe is -2 and an operator is present, nothing is computed and Pwe
    ''' is set to 1.
    ''' </summary>
    Sub CalcolaEspressione(ByRef G As String, ByRef R As Double, Optional ByRef Pwe As Short = 0)
        Dim Pa As Short = 0, Pf As Short, F As String = ""
        G = G.ToLower.Trim()
        If G = "-" Then R = -1 : Exit Sub
        G = G.Replace(",", ".")
        G = G.Replace("*", "x")
        G = G.Replace(":", "/")
        Dim Nr As Short, C As String = " "
        ' The leading minus is held in C so the checks below don't treat it as a binary operator.
        If G.StartsWith("-") Then C = "-" : G = G.Substring(1)
        Dim Q() As String = {"s", "c", "t", "a", "%", "r", "^", "+", "-", "x", "/"}, Z As String = "0123456789.", Np As Short
        ' Only the first occurrence of each symbol is checked. Functions and percent may not
        ' follow a digit, a point or a function letter, and percent must follow + or -. Binary
        ' operators need a digit, ")" or, for minus only, "(" on their left. E.g. "2s30" fails
        ' with "correggi: 2s".
        For H As Short = 0 To Q.Length - 1
            ' Per ognuno elencato, cerco eventuali simboli, carattere per carattere
            Nr = G.IndexOf(Q(H))
            If Not (Nr = -1) Then
                For Pf = 0 To 1
                    F = " "
                    If Pf = 0 Then Pa = Nr - 1 Else Pa = Nr + 1
                    If Pf = 0 Then
                        If Pa > -1 Then F = G.Substring(Pa, 1)
                        If H <= 4 And (Z & "sctar^%").Contains(F) Then G = "" : Exit For
                        If Q(H) = "%" And Not (Z & "+-").Contains(F) Then G = "" : Exit For
                        If H >= 5 And Not (Z.Contains(F)) And F <> ")" And Not (Q(H) = "-" And F = "(") Then G = "" : Exit For
                    Else
                        If Not (Pa > G.Length - 1) Then F = G.Substring(Pa, 1)
                        If Not (Z & "scta(").Contains(F) And Not (F = "%" And (Q(H) = "+" Or Q(H) = "-")) Then G = "" : Exit For
                    End If
                Next
                If G = "" Then
                    ' Exit For leaves Pf at 0 or 1, so the message shows the offending pair in
                    ' reading order.
                    If Pf = 0 Then G = F & Q(H) Else G = Q(H) & F
                    G = "correggi: " & G
                    Exit Sub
                End If
            End If
        Next
        ' Prima fase: sostituzione di '-' con '+-' ed eliminazione degli spazi (il - numeretto sarà filtrato poi dal Val! e da Formato)
        Pa = -1
        Q = {"s", "c", "t", "a", "^", "r", "/", "x", "%", "#", "§", "@"}
        Do Until Not (G.Contains("-"))
            ' Searching from Pa + 2 skips the minus just handled, which the inserted "+" shifted
            ' right. A minus after "(" stays bare as a sign, so "5-3" becomes "5+-3".
            Pa = G.IndexOf("-", Pa + 2)
            If Pa < 0 Then Exit Do
            If Not (G.Substring(Pa - 1, 1) = "(") Then G = G.Insert(Pa, "+")
        Loop
        G = G.Replace(" ", "")
        G = G.Replace("-(", "-1(")
        ' These must run before every "+" becomes "@", or the percent forms would be lost.
        G = G.Replace("+%", "#"c)
        G = G.Replace("+-%", "§"c)
        G = G.Replace("-%", "§"c)
        G = G.Replace("+", "@"c)
        Pa = 1
        Do
            If G.Contains("(") Then
                Pa = G.IndexOf("(", Pa)
                If Pa < 0 Then Exit Do
                F = G.Substring(Pa - 1, 1)
                ' A digit before "(" means multiplication: "2(3)" becomes "2x(3)", and Pa also
                ' skips the inserted "x".
                If Z.Contains(F) Then G = G.Insert(Pa, "x") : Pa += 2 Else Pa += 1
            Else
                Exit Do
            End If
        Loop
        ' La seconda è la parte principale, estraggo l'espressione da calcolare fra eventuali parentesi
        For Pa = 0 To Q.Length - 1
            If G.IndexOf(Q(Pa)) > -1 Then Exit For
        Next

        ' Pa equal to Q.Length means no operator was found, so Val reads the signed number
        ' directly.
        If Pa = Q.Length Then
            R = Val(C & G) : Pwe = 0
        ElseIf Pwe = -2 Then
            Pwe = 1
        Else
            Np = 0
            Do
                Pa = G.IndexOf(")")
                If Pa > -1 Then
                    Pf = If(Pa > 0, G.LastIndexOf("(", Pa - 1), -1)
                    If Pf < 0 Then G = "aggiungi: (" : Exit Sub
                    F = G.Substring(Pf + 1, Pa - Pf - 1)
                    CalcolaParentesi(F, Q, R)
                    'devo aspettarmi anche in questo caso una lettera che significherà errore
                    If F.StartsWith("a") Or F.StartsWith("c") Then
                        G = F : Exit Sub
                    End If
                    G = G.Substring(0, Pf) & F & Mid(G, Pa + 2)
                Else
                    If InStr(G, "(") > 0 Then G = "aggiungi: )" : Exit Sub
                    Exit Do
                End If
            Loop
            F = C & G
            ' With no operator left, R already holds the last bracket's value and only the saved
            ' sign is applied. For example, "-(2@3)" gives -5.
            If C = "-" And F.IndexOfAny(String.Join("", Q).ToCharArray()) < 0 Then R = -R
            ' Np stays 0, so this always runs. Any remaining operators are evaluated, with the
            ' sign in C now part of the first operand.
            If Not Np Then CalcolaParentesi(F, Q, R)
            If F.StartsWith("a") Or F.StartsWith("c") Then G = F
        End If
    End Sub
    ''' <summary>
    ''' Reduces a bracket-free F to one number in text form and leaves the last value in R.
    ''' Operators are taken in the order of A, so functions bind tightest and @ binds last.
    ''' </summary>
    Private Sub CalcolaParentesi(ByRef F As String, ByVal A() As String, ByRef R As Double)
        If F = "" Then Exit Sub
        Dim G As String = F.Substring(F.Length - 1), Tipo As String, Pa As Short, Pb As Short, Pc As Short, D As String = ""
        ' A trailing operator gets a neutral operand, so "5x" becomes "5x1" and "5@" becomes
        ' "5@0".
        If "x/^".Contains(G) Then
            F = F & "1"
        ElseIf "@-%scta#§".Contains(G) Then
            F = F & "0"
        End If
        ' The space lets the search from index 1 find a leading function and stops the left scan.
        ' TrimStart removes it later.
        If "scta".Contains(F.Substring(0, 1)) Then F = " " + F
        For H As Short = 0 To A.Length - 1
            ' Per ognuno elencato, cerco eventuali simboli, carattere per carattere
Riprova:
            Pa = F.IndexOf(A(H), 1)
            Pb = 0
            If Pa < 0 Then
            Else
                ' Walks left over digits, ".", "-", "D" and "+" to find where the left operand
                ' starts.
                For Pc = Pa To 0 Step -1
                    If Pc = 0 Then Pb = 0 : Exit For
                    D = F.Substring(Pc - 1, 1)
                    If Val(D) = 0 And Not D = "0" And Not D = "." And Not D = "-" And Not D = "D" And Not D = "+" Then Pb = Pc : Exit For
                Next
                ' Reaching the end gives an empty D, which also ends the operand. D then holds the
                ' whole "left op right" span.
                For Pc = Pa + 1 To F.Length
                    D = ""
                    If Pc < F.Length Then D = F.Substring(Pc, 1)
                    If Val(D) = 0 And Not D = "0" And Not D = "." And Not D = "-" And Not D = "D" And Not D = "+" Then
                        ' In "2@3x4", the x gives Pb = 2 and D = "3x4", so B = "3", C = 4 and R =
                        ' 12.
                        D = F.Substring(Pb, Pc - Pb)

                        Pa = D.IndexOf(A(H))
                        Dim B As String = D.Substring(0, Pa)
                        Dim C As Double = Val(D.Substring(Pa + 1))
                        Tipo = A(H)
                        Select Case Tipo
                            Case "s"
                                ' Angles are in degrees. B is empty or "-" here, so a leading "-"
                                ' negates the result.
                                R = Math.Sin(C * Math.PI / 180)
                                If D.StartsWith("-") Then R = -R
                            Case "c"
                                If Pa = 0 Then Pa = 1
                                R = Math.Cos(C * Math.PI / 180)
                                If D.StartsWith("-") Then R = -R
                            Case "t"
                                If Pa = 0 Then Pa = 1
                                R = Math.Tan(C * Math.PI / 180)
                                If D.StartsWith("-") Then R = -R
                            Case "a"
                                If Pa = 0 Then Pa = 1
                                R = Math.Atan(C) * 180 / Math.PI
                                If D.StartsWith("-") Then R = -R
                            Case "@"
                                R = Val(B) + C
                            Case "x"
                                R = Val(B) * C
                            Case "%"
                                R = Val(B) * C / 100
                            Case "#"
                                ' The percent is added to the magnitude of the left side, which keeps
                                ' its sign: "200#10" gives 200 + 20 = 220, "§" gives 180, and
                                ' "-20§10" gives -18.
                                R = Math.Abs(Val(B)) * C / 100
                                R = Math.Abs(Val(B)) + R
                                If Val(B) < 0 Then R = -R
                            Case "§"
                                R = Math.Abs(Val(B)) * C / 100
                                R = Math.Abs(Val(B)) - R
                                If Val(B) < 0 Then R = -R
                            Case "/"
                                R = Val(B) / C
                            Case "^"
                                ' The power is taken on the magnitude and the sign is put back, so
                                ' "-2^2" gives -4.
                                R = Math.Pow(Math.Abs(Val(B)), C)
                                If Val(B) < 0 Then R = -R
                            Case "r"
                                Dim NC As Boolean = False
                                ' B r C is the C-th root of B's magnitude with B's sign reapplied,
                                ' so "-8r3" gives -2.
                                If Val(B) < 0 Then B = Mid(B, 2) : NC = True
                                R = Math.Pow(Val(B), 1 / C)
                                If NC Then R = -R
                        End Select
                        D = R.ToString("0.00000000000", nfi)
                        If Pb > 0 Then
                            F = F.Substring(0, Pb).TrimStart & D & F.Substring(Pc)
                        Else
                            If Pc < F.Length Then F = D & F.Substring(Pc) Else F = D
                        End If
                        Exit For
                    End If
                Next
                ' Repeats the same operator until none is left.
                GoTo Riprova
            End If
        Next
    End Sub
    Sub ScriveEspressione(ByVal C As String, ByVal T As String, ByVal I As Short, ByVal lbDelegato As Label)
        'La formula è dentro T e la pennina si trova ora dopo l'indice I di T, controllo se già qui ce ne sono due
        ' di fila: se il simbolo che sta per essere inserito è il secondo di fila, metto '¶' nel Tag del Label.
        ' Altrimenti niente.
        'T = testo presente, I = posizione pennina, C = carattere da inserire
        If C = "*" Then C = "x" : lbDelegato.Tag = C
        If C = "," Then C = "." : lbDelegato.Tag = C
        If C = ":" Then C = "/" : lbDelegato.Tag = C
        ' Any nonempty character that Val reads as 0, other than "0" and the parentheses, counts
        ' as a symbol, so "." and "-" do too.
        If Val(C) = 0 And Not C = "" And Not C = "0" And Not C = "(" And Not C = ")" Then
            ' E' un simbolo, estraggo i caratteri a destra e a sinistra
            Dim D As String = ""
            Dim L As String = "", R As String = ""
            If I > 0 Then L = T.Substring(I - 1, 1)
            If I < T.Length Then R = T.Substring(I, 1)
            For I = 1 To 2
                'Cerco 2 simboli di fila
                If I = 1 Then D = L Else D = R
                If Val(D) = 0 And Not D = "" And Not D = "0" And Not D = "(" And Not D = ")" Then
                    'Se trovo qualcosa che non è una cifra mi fermo
                    lbDelegato.Tag = "¶" : Exit Sub
                End If
            Next
        End If
    End Sub
End Module
