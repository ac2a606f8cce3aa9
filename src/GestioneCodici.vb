Module GestioneCodici

    ''' <summary>
    ''' Splits a schema such as "GC(A1s|00n|0000" into Cmp1 = {"", "GC(A1", "00", "0000"} and Cmp2 =
    ''' {Nothing, " ", "", Nothing}. Every group but the last gives up its final character as its
    ''' output separator.
    ''' </summary>
    Public Sub GruppiSchemaCodici(ByVal A As String, ByRef Cmp1() As String, ByRef Cmp2() As String, Optional ByRef PerSegni As String = "")
        '-----------------------------------------------------------------------------
        'Individua i gruppi dal punto di vista dello schema Codici
        '-----------------------------------------------------------------------------
        'COMPREND I GRUPPI
        'SEPARA CMP1 (elenco caratteri) DA CMP2 (elenco formato output)
        If A.Contains("/") Then
            ' Text after the first "/" goes to PerSegni, and A keeps only the text before it.
            PerSegni = A.Split("/")(1)
            A = A.Split("/")(0)
        End If
        '-------------------------
        'Compone Cmp1 e Cmp2 partendo da A (stringa separatori)
        If A.EndsWith("x") Then 'se il formato dell'ultimo gruppo è la x
            ' Every "x" is removed before "an|00" is appended, not only the trailing one.
            A = A.Replace("x", "") : A &= "an|00"
        End If
        '-----------------
        Cmp1 = ("|" & A).Split("|") : ReDim Cmp2(Cmp1.Length - 1)
        ' The last group is not split, so its Cmp2 entry stays Nothing. An empty middle group
        ' makes Substring throw.
        For s As Int16 = 1 To Cmp1.Length - 2
            Dim J As String = Cmp1(s)
            Cmp1(s) = J.Substring(0, J.Length - 1)
            Cmp2(s) = J.Substring(J.Length - 1)
            If Cmp2(s) = "s" Then Cmp2(s) = " " 'Va il carattere spazio SUFFISSO
            If Cmp2(s) = "n" Then Cmp2(s) = "" 'Va niente
        Next s
        ' Cmp1(0) = "%" flags the first group as fixed text, and the "%" is stripped from its
        ' format.
        If Cmp1(1).StartsWith("%") Then 'Trasforma gruppo in TXT Fisso
            Cmp1(0) = "%" : Cmp1(1) = Cmp1(1).Substring(1)
        End If
    End Sub
    ''' <summary>
    ''' Rewrites code A as groups separated by spaces, following schema Cp with its groups from
    ''' index 1. A must not be empty after trimming.
    ''' </summary>
    Public Sub SeparaGruppi(ByRef A As String, ByRef Cp() As String)
        '------------------------------------------------------------------------------------------------------------------------------------
        'GESTIONE DEI GRUPPI NEI CODICI
        'A è il codice da esplodere
        'Cp sono i gruppi dello schema Codici
        '------------------------------------------------------------------------------------------------------------------------------------
        A = A.Trim
        Dim J As String = A.Substring(A.Length - 1)
        ' A trailing symbol such as "." or "-" is dropped. Letters and digits, "0" included, stay.
        If J.ToUpper = J.ToLower Then 'deve essere un numero oppure uno spazio
            If Val(J) = 0 And J <> "0" Then A = A.Substring(0, A.Length - 1)
        End If
        '-----------------------------
        'Gruppo secondo presenza (in val) della sola prima cifra dopo il codice
        Dim G As Int16 = Val(Cp(1)) : Dim P As Int16 = 1
        If G = 0 Then G = Cp(1).Length
        Dim S As Int16 = InStr(Cp(1), "(")
        Dim Msg As String = "" : Dim Gr() As String
        Dim Lg As Int16
        If S > 0 Then 'prende eventuali descrizioni caratteri: "GC(B1,C2" , "GC(M(2" :
            'PER M2 , 2=lunghezza del secondo layout del gruppo "GC"
            Msg = Mid$(Cp(1), S + 1) : Gr = Msg.Split(",")
            Lg = UBound(Gr)
            For S = 0 To Lg
                If A.ToUpper.StartsWith(Gr(S).Substring(0, 1)) Then
                    G = Val(Gr(S).Substring(1)) : Exit For
                End If
            Next S
        End If
        Msg = A.Substring(0, G) & " " : A = A.Substring(G).Trim
        ' A is ByRef, so when nothing follows the first group the caller gets back that group.
        If A = "" Then A = Msg.Trim : Exit Sub
        'Trasforma gruppo in TXT Costante
        Select Case Asc(A.Substring(0, 1))
            Case 48 To 57
            Case 65 To 90
            Case 97 To 122
            Case Else
                A = A.Substring(1).Trim
        End Select
        '--------------------------
        P = 2 : Dim Ch As String = "" : Dim C As String
        ' A group ends wherever the character class (digit, uppercase, lowercase) changes or its
        ' length reaches Len(Cp(P)), so "AB12cd" becomes "AB 12 cd". Other characters are dropped
        ' and restart the count.
        For G = 0 To A.Length - 1
            J = A.Substring(G, 1) : C = ""
            ' The last character is appended without the lookahead, which would read past the end.
            If G = A.Length - 1 Then
                Msg &= J : Exit For
            Else
                Ch &= J
            End If
            Select Case Asc(J)
                Case 48 To 57
                    Msg &= J : S = Asc(A.Substring(G + 1, 1))
                    If S < 48 Or 57 < S Or Len(Ch) = Len(Cp(P)) Then
                        C = " "
                        P += 1 : Ch = ""
                    End If
                Case 65 To 90
                    Msg &= J : S = Asc(A.Substring(G + 1, 1))
                    If S < 65 Or 90 < S Or Len(Ch) = Len(Cp(P)) Then
                        C = " " : P += 1 : Ch = ""
                    End If
                Case 97 To 122
                    Msg &= J : S = Asc(A.Substring(G + 1, 1))
                    If S < 97 Or 122 < S Or Len(Ch) = Len(Cp(P)) Then
                        C = " "
                        P += 1 : Ch = ""
                    End If
                Case Else
                    Ch = ""
            End Select
            ' Past the last schema group no more spaces are added, so any remaining characters
            ' join the last group.
            If P > UBound(Cp) Then C = "" : P = UBound(Cp)
            Msg &= C
        Next G
        '-------------
        'Aggiunge spazi a sinistra se il gruppo è numerico
        A = "" : Dim Gp() As String = Msg.Split()
        '-------------------------------------
        VerificaGruppi(Cp, Gp, "i")
        VerificaGruppi(Cp, Gp, "f")
        For G = 0 To Gp.Length - 1
            Msg = Gp(G)
            ' Leading zeros are stripped from every group, letters included: "007" gives "7", and
            ' "000" gives "0".
            Do While Msg.StartsWith("0") : Msg = Msg.Substring(1) : Loop
            If Msg = "" Then Msg = "0"
            If G > 0 Then Msg = " " & Msg
            A &= Msg
        Next G
    End Sub
    Public Sub VerificaGruppi(ByRef Cp() As String, ByRef C() As String, ByVal F As String)
        '-----------------------------------------------------------------------------
        Dim Ct As Int16 = C.Length : Dim Ps As String = C(1)
        Dim Tot As Int16 = Cp.Length : Dim P As String = Cp(1)
        '------------------------------------------------------------------------------
        Select Case F
            Case "i" 'Default: Se PiuScarto, aggiunge gruppo
                '-------------------------------------------------------------------------
                'Associazioni collegate al gruppo: Ricava un gruppo con soli uno o due caratteri (String), 
                '                              ES: GC(A1),1,3,B0 = Se gruppo è A1 oppure B0, 
                'Se C è bigger perchè ha discriminato due variabili di maiuscolo e minuscolo ad esempio, 
                'e se c'è solo la prima corrispondente in schema, 
                'Aggiunge le successive ELENCO Cp=Gruppi Codici(ELENCO)
                Dim S As Int16 = InStr(P, "(")
                If S > 0 Then 'Gruppo tipizzato ES GC(A1ef )
                    ' "GC(A1" gives "A1". Its first character is compared with Ps, and a "0" in
                    ' second place requests the merge.
                    P = Mid$(P, S + 1) 'estrae il formato del gruppo GC(A1)
                    If Left$(Ps, 1) = Left$(P, 1) And Mid$(P, 2, 1) = "0" And Ct > 2 Then
                        C(1) = C(1) & C(2)
                        For S = 2 To Ct - 2 : C(S) = C(S + 1) : Next S
                        ReDim Preserve C(Ct - 2)
                    End If
                End If
            Case "f" 'AddfineCodice
                'Se i gruppi in ELENCO sono più di quelli in Cp,
                'Se il precedente è numerico, fonde il successivo con quello precdente
                'estrae il formato del gruppo GC(A1) senza la sua specifica A1
                If Ct = Tot + 1 Then
                    C(Ct - 2) = C(Ct - 2) & C(Ct - 1) : ReDim Preserve C(Ct - 2)
                End If
                '-----------------------------------------------------------
                If Ct = Tot Then
                    'Se la lunghezza di un gruppo nel listino andrebbe oltre quello in allist
                    '(questo mi mangia le prime cifre del gruppo allist di tipo alfanumerico)
                    Dim J As Int16 = Len(C(Ct - 2)) - Len(Cp(Ct - 1))
                    If J > 0 Then
                        C(Ct - 1) = Right$(C(Ct - 2), J) & C(Ct - 1)
                        C(Ct - 2) = Left$(C(Ct - 2), Len(C(Ct - 2)) - J)
                    End If
                End If
            Case "t" 'Da trovare nel codice e fondere in un solo gruppo
        End Select
    End Sub
    ''' <summary>
    ''' Writes each group of A to column G+1 of row R. Cmp1 needs an entry, and the grid a column,
    ''' for every group.
    ''' </summary>
    Public Sub EsplodeCodice(ByVal R As Int16, ByVal Grd As DataGridView, ByRef Cmp1() As String, ByRef A As String)
        'Esplode il tipo di carattere definito in ogni Sottogruppo a destra del codice
        '------------------------------------------------------
        If A = "" Then Exit Sub
        Dim Gp() As String = A.Split()
        For G As Int16 = 0 To Gp.Length - 1
            ' A is reused for the format, so the caller's A ends up holding the last format
            ' handled.
            A = Cmp1(G + 1)
            If A.Contains("A") Then Gp(G) = Gp(G).ToUpper Else Gp(G) = Gp(G).ToLower
            '------------------------------------------
            If Not A.Contains("x") Then 'scrive numeri, lettere o "/"
                ' A zero-led format pads the numeric value: "7" with "000" gives "007".
                If A.StartsWith("0") Then Gp(G) = Format(Val(Gp(G)), A)
            ElseIf Cmp1(G + 1).StartsWith("x") Then 'x non puo' essere il primo elemento
            Else 'Se x è interno ad un formato misto TC
                Dim I As Int16 = A.IndexOf("x") : A = A.Substring(I)
                A = A.Replace("x", "0") : Dim J As String
                For I = Gp(G).Length - 1 To 0 Step -1
                    J = Gp(G).Substring(I, 1)
                    If LCase(J) <> UCase(J) Then Exit For
                Next I
                If I > -1 And I < Gp(G).Length - 1 Then 'parte da tipo carattere
                    Gp(G) = Gp(G).Substring(0, I + 1) & Val(Gp(G).Substring(I + 1)).ToString(A)
                End If
            End If
            Grd(G + 1, R).Value = Gp(G)
        Next G
    End Sub
    Public Sub ComponeCodice(ByVal I As Int16, ByVal Grd As DataGridView, ByVal Cmp1() As String, ByVal Cmp2() As String, ByRef A As String)
        '-----------------------------------------------------------------------------------------------
        Dim C2, A1 As String : A = "" : Dim Mx As Int16 = Grd.ColumnCount - 1
        For Ci As Int16 = 1 To Mx
            A1 = Grd.Item(Ci, I).Value : C2 = Cmp2(Ci)
            '-------------------------------------
            If A1 = "" Then
                If Cmp2(Ci - 1) <> "" Then A = Left$(A, Len(A) - 1)
                Mx = Ci : Exit For
            Else
                ' If the second-to-last column has no separator and the last column holds a
                ' positive number, a "." is inserted, so "12" and "5" give "12.5".
                If Ci = Grd.ColumnCount - 2 And C2 = "" Then
                    If Val(Grd.Item(Ci + 1, I).Value) > 0 Then C2 = "."
                End If
                A &= A1 & C2
            End If
        Next Ci
        '----------------------------------------------------------------------------------
        'Se la lunghezza è inferiore al gruppo abbiamo gia' incrociato la differenza di cartella
        '----------------------------------------------------------------------------------
        If Cmp2(Mx) <> "" Then If A.EndsWith(Cmp2(Mx)) Then A = A.Substring(0, A.Length - 1)
    End Sub

End Module
