' Writes pieces of an RTF document, table rows and totals lines, to file number Fl through
' PrintLine, which needs that file already open. RigoTitolo splits a coded title string into up to
' three heading levels, takes a description from grid lstQ(S), stores the headings in Tit and
' RigoSotto and writes one bordered row. RigoCodice writes a price-code row and carries
' description lines that pass the 24.2 limit onto a new page through RigoFinale and
' RigoIntestazione. StampaSemisomma prints a sum over 2, ScriveIncrementi prints percentage
' increments, and ChiudeVariante prints the contractual discount or rise with the net amount.
' These writers add fixed per-line heights to the ByRef Avz, so the page-fit checks all work from
' one shared vertical position.
Imports System.Text.RegularExpressions

Partial Module CreaRTF
    ''' <summary>
    ''' Module-level counter; RigoTitolo declares its own local n, so its cell loop leaves this
    ''' field unchanged.
    ''' </summary>
    Private n As Integer

    Public Sub RigoTitolo(ByVal Fl As Short, ByRef Q As String, ByRef Avz As Double, ByRef Z As Short)
        ' Records the current page Pag for section S before any heading is written.
        nPagina(S) = Pag
        ' A non-breaking space (Chr 160) followed by "/" counts as a level separator, so it
        ' becomes "¥" before the split below.
        Q = Q.Replace(Chr(160) & "/", "¥")

        Dim Art As Boolean
        ' ------------------------------
        ' smonta Titolo secondo la logica:
        '   Titolo ¥ Titolo ¥ DescrTit þ 	Art : Descrizione

        Dim Pr, sTesto, nS, nC, nCo, T, Tn, D As String
        Dim Split As Boolean


        ' ---------------------
        ' varie tabs
        Pr = ""
        sTesto = ""
        nS = ""
        nC = ""
        nCo = ""
        T = ""
        Tn = ""
        D = ""

        ' ----------------------------------------
        ' toglie eventuale ¥ dai titoli delle colonne

        If Q.Contains("¥") Then
            nS = Q.Split("¥")(0)
            nC = Q.Split("¥")(1)
            Q = Q.Split("¥")(2)
        End If
        nCo = Q.Split("þ")(0)
        D = Q.Split("þ")(1)

        ' -------------------------------------------------------------
        ' smonta Descrizione tolta precedente scomposizione
        '      N.ArticoloNotaVariante : Descrizione
        Pr = D
        ' --------------------------------------------------
        ' N.Articolo
        If D.Contains("©") Then Split = True : D = D.Split("©")(1) Else sTesto = ""

        ' --------------------------------------------------
        ' Testo nota di variante interna
        If D.Contains("¶") Then
            D = D.Split("¶")(1)
            sTesto = D.Substring(0, 4).Trim() ' Tipo nota di variante RS, R_, _C, C_ __ .....
            D = D.Substring(4) ' toglie tipo nota
            If sTesto.Length = 2 Then
                T = D
            Else
                Tn = D
            End If
            D = ""
        End If
        ' ----------------------------------------------------------
        ' Ricostruisce Classifica in modo uniforme
        Dim Cls As String = Pr.Substring(0, 2) & "." & Pr.Substring(2, 2) & "." & Pr.Substring(4, 2) & "."

        If nS <> "" Then RigoSotto = Cls.Substring(0, 3)
        If nC <> "" Then RigoSotto = RigoSotto & Cls.Substring(3, 3)
        If nCo <> "" Then RigoSotto = RigoSotto & Cls.Substring(6, 3)
        If RigoSotto <> "" Then
            RigoSotto = RigoSotto.Substring(0, RigoSotto.Length - 1) & " - " & nCo
            ' questo controllo dovrebbe essere inutile, ma se num.solit è impostato non fa comparire ONERI SICUREZZA
            ' con numerazione 01.01.01, viene comunque stampato in fondo al compuuto
            If nCo = "LAVORI A CORPO" Then Art = True
            If nCo = "ONERI SICUREZZA" Then Art = True
        End If

        ' parentesi intorno ai num.notavariante
        If Split Then
            If T <> "" Then nS = "(" & T & ")" & Chr(160) & nS
            If Tn <> "" Then nC = "(" & Tn & ")" & Chr(160) & nC
            If D <> "" Then nCo = "(" & D & ")" & Chr(160) & nCo
        End If
        If Art Then
            RigoSotto = nCo
            Tit(S, 2) = nCo
        Else
            ' Each heading reads "code, two non-breaking spaces, dash, text", for example "01\~\~
            ' - " followed by the supertitle.
            Tit(S, 0) = Pr.Substring(0, 2) & "\~\~ - " & nS
            Tit(S, 1) = Pr.Substring(2, 2) & "\~\~ - " & nC

            If nS <> "" Then Tit(S, 1) = "\~\~\~" & Tit(S, 1)
            Tit(S, 2) = "\~\~\~" & Pr.Substring(4, 2) & "\~\~ - " & nCo
            If nS <> "" And nC <> "" Then Tit(S, 2) = "\~\~\~" & Tit(S, 2)
            If nS & nC = "" Then Tit(S, 2) = Tit(S, 2).Substring(6)
        End If
        Tit = Tit

        Q = ""
        ' Collects column 0 of grid rows from row 1 until RigoSpeciale stops the loop. Z is ByRef,
        ' so the caller gets back the row where collection stopped, or RowCount when none stopped
        ' it. Rows with a non-empty column 1 end with a line break; the other rows run on with a
        ' space.
        For Z = 1 To lstQ(S).RowCount - 1
            Pr = lstQ(S)(0, Z).Value
            If RigoSpeciale(NoEditR.C, Pr) Then Exit For

            Pr = Pr.Trim
            Pr = Regex.Replace(Pr, "\s+", " ")

            If lstQ(S)(1, Z).Value <> "" Then
                Q = Q & " " & Pr & vbCrLf
            Else
                Q = Q & " " & Pr
            End If
        Next

        ' Repeats the replacement until no double CRLF remains, so any run of blank lines becomes
        ' a single break.
        While True
            Q = Q.Replace(vbCrLf & vbCrLf, vbCrLf)
            If Not Q.Contains(vbCrLf & vbCrLf) Then Exit While
        End While

        Pr = Q.Trim

        If nS & nC & nCo & Pr = "" Then Exit Sub

        Dim nRighi As Short
        Dim L As List(Of String)

        ' ----------------------------------------------------
        ' Calcolo testo descrizione di computo
        If Pr <> "" Then
            ' A multiline TextBox with the print font and column width (678, or 762 for sLibretto)
            ' measures how many wrapped lines the description takes. The index of the line holding
            ' the last character plus one gives nRighi.
            Using TextB = New TextBox
                Fonte(3, 8, 9, 0, 0)
                TextB.Multiline = True
                TextB.Width = 678
                If TipoStampa = "sLibretto" Then TextB.Width = 762
                TextB.Font = Fnt
                ' --------------------------------------------
                ' nRighi testo descrizione di computo
                TextB.Text = Pr
                nRighi = TextB.GetLineFromCharIndex(Pr.Length) + 1

                ' ---------------------------------------------------------
                ' la descrizione fa scorrere la pagina
                If Avz + 0.375 * nRighi > 26.2 Then
                    nRighi = (26.2 - Avz) / 0.38
                    L = New List(Of String)
                    L = UtilitàVarie.GetTextBoxLines(TextB)
                    Pr = TextB.Text
                End If
            End Using
        End If

        Q = nCo
        ' RTF has no CRLF breaks, so each one becomes a paragraph mark.
        Pr = Replace(Pr, vbCrLf, "\par ")

        If nS <> "" Then Avz = Avz + 0.39
        If nC <> "" Then Avz = Avz + 0.39
        If nCo <> "" Then Avz = Avz + 0.39

        ' ---------------------------------------------------------------
        ' scrive super/sotto titolo e relativa descrizione di computo
        Dim CllGriglia() As Short = {}
        ' calcola altezza titolo
        Avz = Avz + 0.375 * nRighi

        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        ' scrive descrizione di computo in tabella

        ' --------------------------------------------------------------------------
        ' Riga 1:   Riga titolo + riga descr.

        PrintLine(Fl, "\trowd")
        ' \trkeep keeps the row from splitting across pages, and \clvmgf opens a vertically merged
        ' cell.
        PrintLine(Fl, "\trgaph70" &
                  "\trkeep" &
                  "\trbrdrt\brdrs\brdrw10" &
                  "\trbrdrl\brdrs\brdrw10" &
                  "\trbrdrb\brdrs\brdrw10" &
                  "\trbrdrr\brdrs\brdrw10" &
                  "\trbrdrh\brdrs\brdrw10" &
                  "\trbrdrv\brdrs\brdrw10" &
                  "\clvmgf")

        ' ----------------------------------------------------------
        ' colonne solo per codice prezzo, senza Quantità, X,L,H,media
        If TipoStampa = "sComputo" Then
            ' Two cells: a narrow first one left empty (the unit-price column) and a wide one
            ' holding headings and description. The first cell is wider outside sComputo.
            CllGriglia = {505, 10711}
        Else
            CllGriglia = {1270, 10341}
        End If

        Dim v As String
        Dim n As Short
        For n = 0 To CllGriglia.Length - 1
            v = "\clvertalb"
            ' When the grid option is checked, each cell gets top, left and right borders.
            If frmStampaDocumenti.chGriglia.Checked Then _
                v = v & "\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb"
            PrintLine(Fl, v)
            PrintLine(Fl, "\cellx" & CllGriglia(n).ToString)
        Next
        PrintLine(Fl, "\pard \s15\ql\li0\ri0\sl-220\slmult0\widctlpar\intbl\tx700\faauto\adjustright\rin0\lin0")

        sTesto = ""
        ' Headings use bold size 20, and the lower two levels are narrowed to 89 percent; the
        ' description uses size 18.
        If nS <> "" Then sTesto = "{\f1\b\fs20 " & Tit(S, 0) & "\par}"
        If nC <> "" Then sTesto = sTesto & "{\f1\b\fs20\charscalex89 " & Tit(S, 1) & "\par}"
        If nCo <> "" Then sTesto = sTesto & "{\f1\b\fs20\charscalex89 " & Tit(S, 2) & "\par}"
        If Pr <> "" Then sTesto = sTesto & "{\f1\fs18 " & Pr & "\par}"

        ' toglie ultimo \par perchè la tabella già lo accorcia.
        sTesto = Left(sTesto, Len(sTesto) - 5) & "}"

        ' scrive colonna P.U. vuota con il titolo sopra.
        PrintLine(Fl, "{\f1\fs20\cell}")
        PrintLine(Fl, sTesto)

        ' inserisce paragrafo vuoto come se fosse un rigo normale.
        If Not frmStampaDocumenti.chGriglia.Checked Then
            ' Without grid borders an empty paragraph stands in for a normal line, and its height
            ' is counted in Avz.
            PrintLine(Fl, "{\f1\fs18 \par}")
            Avz = Avz + 0.375
        End If
        ' ----------------------------------------------------------
        ' totale titolo vuoto
        PrintLine(Fl, "{\f1\fs18 \cell}")

        PrintLine(Fl, "\pard\plain\nowidctlpar\widctlpar\intbl\adjustright\fs20\lang1040\cgrid")
        PrintLine(Fl, "{\f1 \row }")

    End Sub
    Private Sub RigoCodice(ByVal L As List(Of String), ByVal Fl As Short, ByVal Q As String, ByRef Avz As Double, ByVal Iy As Short)
        ' ---------------------------------------------------------------------------------
        ' scrive codice prezzi e descrizione di computo;
        ' la parte che non sta nella pagina corrente passa alla pagina successiva.
        ' ---------------------------------------------------------------------------------

        Dim Pr As String = ""
        Dim M As String = ""
        ' PrezzoComputo fills M and Pr for row Iy; only the part of M before "¥" is kept, as the
        ' unit shown beside the title.
        PrezzoComputo(L, Iy, M, Pr, 0, 0)
        M = M.Split("¥")(0)

        Dim Cll() As Short = {}
        Dim T As String = ""
        Dim n1 As String = ""
        Dim y, Nr, Dn As Short
        Dim d1 As String = ""
        Dim D As String

        Nr = 0
        D = ""
        Dn = 0

        ' scrive su rigo Sommano dopo sottocolonna scritta da Xp..Um
        Dim Av1 As Double
        ' Av1 models the position after the code row, starting with one description line already
        ' counted (0.04 + 0.385 + 0.035).
        Av1 = Avz + 0.04 + 0.385 + 0.035

        ' ----------------------------------------------------------------
        ' controllo se va Ripiegato
        ' --------------------------
        y = L.Count
        ' If even the first line passes 24.2, the page is padded and closed, and the whole entry
        ' starts on a fresh page with Avz reset to 0.
        If Av1 > 24.2 Then
            ' --------------------------------------------
            ' neanche 1 righo di descrizioni standard sta nella pagina corrente:
            ' chiude la pagina e riparte dalla successiva
            RighiVuoti(Fl, Avz)
            Av1 = 0
            Avz = 0
            RigoFinale(Fl, 0, "")
            RigoIntestazione(Fl)
        End If

        ' ----------------------------------------
        ' calcola quanti righi interi di descriz. si possono scrivere
        Dim Tot1 As Short
        ' Counts how many lines fit on this page. For example, with Avz 23.0, Av1 becomes 23.46,
        ' then 23.845 at Nr=2 and 24.23 at Nr=3, so Tot1 = 3. If no line crosses 24.2, Tot1 stays
        ' L.Count.
        Tot1 = y
        Dim y1 As Short = y - 1
        For Nr = 2 To y1
            Av1 = Av1 + 0.385
            If Av1 > 24.2 Then Tot1 = Nr : Exit For
        Next

        ' -------------------------------------------------------------------
        ' separazione dei righi della pagina corrente da quelli della nuova pagina
        Av1 = 0
        ' Moves the first Tot1 lines out of L into d1, joined by "\par ". L is changed in the
        ' caller's list too, because it is the same object.
        For Nr = 0 To Tot1 - 1
            Av1 = Av1 + 0.385
            If Nr = 0 Then
                d1 = d1 & L(0)
            Else
                d1 = d1 & "\par " & L(0)
            End If

            L.RemoveAt(0)
        Next

        ' Whatever remains in L is joined into D for the next page, and Dn counts those lines.
        For Nr = 0 To L.Count - 1
            Dn = Dn + 1
            D = D & L(Nr)
        Next

        ' -------------------------------------------------------------------
        ' inizio stampa codice prezzo seguito dalla rispettiva
        ' descrizione, sia nel caso stampi da inizio codice, sia da una nuova pagina
        ' ---------------------------------------------------------------------------------
        While True
            ' -------------------
            ' scrive riga del codice prezzo
            PrintLine(Fl, "\trowd")
            PrintLine(Fl, "\trgaph70\trkeep" &
                  "\trbrdrt\brdrs\brdrw10" &
                  "\trbrdrl\brdrs\brdrw10" &
                  "\trbrdrb\brdrs\brdrw10" &
                  "\trbrdrr\brdrs\brdrw10" &
                  "\trbrdrh\brdrs\brdrw10" &
                  "\trbrdrv\brdrs\brdrw10")

            ' Eight cell boundaries in both layouts. Outside sComputo an extra first column holds
            ' Pr, so the code moves to the second cell.
            If TipoStampa = "sComputo" Then
                Cll = {505, 4474, 5324, 6246,
                7167, 8301, 9435, 10711}
            Else
                Cll = {765, 1270, 5239, 6089,
                7081, 8073, 9207, 10341}
            End If

            ' Tot1 is reused here as the cell index. The code cell (and the Pr cell outside
            ' sComputo) aligns to the top; the others align to the bottom.
            For Tot1 = 0 To Cll.Length - 1
                If TipoStampa = "sComputo" Then
                    Select Case Tot1
                        Case 0
                            T = "\clvertalt"
                            If frmStampaDocumenti.chGriglia.Checked Then _
                            T = T & "\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb"
                        Case 1 To Cll.Length - 1
                            T = "\clvertalb"
                            If frmStampaDocumenti.chGriglia.Checked Then _
                                T = T & "\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb"
                    End Select
                Else
                    Select Case Tot1
                        Case 0, 1
                            T = "\clvertalt"
                            If frmStampaDocumenti.chGriglia.Checked Then _
                                T = T & "\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb"
                        Case 2 To Cll.Length - 1
                            T = "\clvertalb"
                            If frmStampaDocumenti.chGriglia.Checked Then _
                                T = T & "\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb"
                    End Select
                End If
                PrintLine(Fl, T)
                PrintLine(Fl, "\cellx" & Cll(Tot1).ToString)
            Next

            ' ----------
            ' codice prezzo    T
            T = Trim(Left(Q, 5))


            ' In sLibretto mode Pr goes into its own first cell. The current page is appended to
            ' PaginaLib, whose length grows by one per printed code row.
            If TipoStampa = "sLibretto" Then
                T = Pr & "\cell " & Trim(Left(Q, 5))
                Nr = PaginaLib.Length
                ReDim Preserve PaginaLib(Nr)
                PaginaLib(Nr) = Pag
            End If

            ' determina il titolo corrente
            n1 = GrRiepiloghi(2, Iy).Value
            If GrRiepiloghi(1, Iy).Value <> "" Then n1 = GrRiepiloghi(1, Iy).Value

            PrintLine(Fl, "\pard\plain\s15\sl-220\slmult0\nowidctlpar\widctlpar\intbl\adjustright " &
                                "\f2\fs20\lang1040\cgrid")
            ' --------------------------------------------
            ' scrive codice prezzo
            PrintLine(Fl, "{\b\f1\charscalex80 " &
                                T & "\cell }")

            ' ----------------------------------------------------------------------------------
            ' scrive il titolo corrente
            PrintLine(Fl, "\pard \s15\qj\sl-220\slmult0\nowidctlpar\widctlpar\intbl\adjustright")

            ' The title line is printed only when codes are not omitted, Q is non-empty and Indice
            ' is non-empty, so it never appears on the carried-over pass where Q is "".
            If Not frmStampaDocumenti.chOmettiCodice.Checked Then
                If Q <> "" Then
                    If Indice <> "" Then
                        ' --------------------------------------------
                        ' aggiunge U.M. prezzo
                        If M <> "" Then n1 = n1 & "\b0 " & " (" & M & ")"
                        PrintLine(Fl, "{\b\f1\fs18 " & n1 & "}" &
                                           "{\f1 \par }")
                        Avz = Avz + 0.4
                    End If
                End If
            End If

            ' ------------------------------------------------
            ' se resta descrizione per la pagina successiva
            If D <> "" Then
                ' When text is carried over, d1 ends with a break: a "\par " moved off the front
                ' of D, or else a "\line ".
                If Left(D, 5) = "\par " Then
                    D = Trim(Mid(D, 6))
                    d1 = d1 & "\par "
                Else
                    d1 = d1 & "\line "
                End If
            End If

            ' descrizione di computo
            PrintLine(Fl, "{" & "\f1\fs16\i " & d1 & "\i0" & "\cell}")

            ' celle vuote
            If TipoStampa = "sComputo" Then
                ' Six empty cells in sComputo and five otherwise, so each row fills all eight cell
                ' boundaries.
                PrintLine(Fl, "{" & "\f1" & " \cell \cell \cell \cell \cell \cell " & "}")
            Else
                PrintLine(Fl, "{" & "\f1" & " \cell \cell \cell \cell \cell " & "}")
            End If

            ' --------------------------------------------------------------
            ' chiude riga del codice prezzo
            PrintLine(Fl, "\pard\plain \nowidctlpar\widctlpar\intbl\adjustright\fs20\lang1040\cgrid")

            PrintLine(Fl, "{\f1 \row }")
            If D = "" Then
                ' ------------------------------------------------------------------------------------------
                ' ultimo rigo, entra nella pagina corrente senza bisogno di spostarlo a pag. successiva
                Avz = Avz + 0.385 * y + 0.035
                Exit While
            Else
                ' ------------------------------------------------------------------------------------------
                ' cambio pagina per lo scivolamento delle ultime descrizioni di codice prezzo
                RigoFinale(Fl, 0, "")
                Avz = 0
                RigoIntestazione(Fl)

                ' --------------------------------------------------
                ' nella nuova pagina stampa il resto della descrizione
                d1 = D
                D = ""
                Q = ""
                y = Dn
            End If
        End While

    End Sub

    Private Sub StampaSemisomma(ByVal Fl As Short, ByRef A As String)

        ' A trailing "÷" is removed. A is ByRef, so the caller sees the shortened text.
        If A.EndsWith("÷") Then A = A.Substring(0, A.Length - 1)
        ' Prints the sum raised, underlined and narrowed as the top of a fraction, with each "÷"
        ' shown as "+".
        PrintLine(Fl, "{\b\fs18\ul\up6\charscalex60 " & A.Replace("÷", "+") & "\par }")

        Dim Y As String = ""
        ' Pads the "2" under the sum with about one non-breaking space per two characters of A;
        ' "100÷20" (6 characters) gives 3.
        For Com As Short = 1 To A.Length / 2
            Y = Y & "\~"
        Next
        PrintLine(Fl, "{\b\fs18\up6\charscalex60 2" & Y & "\cell }")
    End Sub


    ' --------------------------------------------------------
    ' STAMPA RIBASSO E NETTO VARIANTE
    Public Sub ChiudeVariante(ByVal Fl As Short, ByRef Avz As Double)
        Dim LVar As String = ""
        Dim D As String = "Importo LORDO dei Lavori in Variante"
        Dim Plrd As String = ""
        ' -----------------------------------------------
        ' totale generale
        Dim IV As Short = 0
        Dim L, P1 As Double
        ' When IV is still 0 after TotalGen, the gross adds the increments through ConIncremento
        ' plus PgI(-1, -1).
        L = TotalGen(IV)
        If IV = 0 Then
            ' al lordo includo anche gli incrementi
            L = ConIncremento(L, True) + PgI(-1, -1)
        End If

        If prcRibasso <> 0 Then
            Dim L1 As Double = L
            D = "Aumento "
            ' A negative percentage is a discount: ScriveIncidenze is called with the gross first,
            ' and the label becomes "Ribasso".
            If prcRibasso < 0 Then ScriveIncidenze(L, Fl, Avz, "") : D = "Ribasso "
            ' The label shows the absolute percentage with three decimals, so -12.5 prints as
            ' 12.500.
            D = D & "contrattuale" & " (" & Math.Abs(prcRibasso).ToString("0.000", nfi) & "%) "

            P1 = L * prcRibasso / 100

            L = L1
            PrintLine(Fl, "{" & "\par\f1 " & D & "\tab " & SimbMon & "\tab " & Formatta(P1, "", "") & "}")
            Avz = Avz + 0.431
            ' ----------------------------------
            ' stampa linea uguaglianza
            PrintLine(Fl, "{" & "\par\f1" & "\tab\tab ============" & "}")
            Avz = Avz + 0.431
            '  ----------------------------------------------
            LVar = ""
            If prcRibasso < 0 Then LVar = " (" & Formatta(L, "", "") & Formatta(P1, "", "") & ")"
            D = "Importo NETTO dei Lavori in Variante" & LVar
            Plrd = Formatta(L + P1, "", "")

            ' For sal files " in Variante" is removed from the label, and when NumSal is positive
            ' "in Variante " is removed as well.
            If TipoFile("") = "sal" Then D = D.Replace(" in Variante", "")
            If NumSal > 0 Then D = D.Replace("in Variante ", "")
            ' grassetto
            PrintLine(Fl, "{\par" & "\b\f1 " & D & "\tab " & SimbMon & "\tab " & Plrd & "\par }")
            Avz = Avz + 0.431
        End If

    End Sub

    ' --------------------------------------------------------------
    ' STAMPA EVENTUALI INCREMENTI
    Public Sub ScriveIncrementi(ByRef Fl As Short, ByRef Avz As Double)
        ' Val reads only the leading number of dIncrementi, so a first percentage of 0, or a
        ' non-numeric start, skips the whole block. Because And binds tighter than Or, price
        ' offers also skip it unless the file type is progetto.
        If Val(dIncrementi) = 0 Or
            offertaPrezzi And TipoFile("") <> "progetto" Then Exit Sub
        '   ----------------------------------
        ' incrementi percentuali del borderò
        Dim L1 As Double = TotSalPrecedenti(0) + TotalGen(0) + PgI(-1, -1)
        ' in stampa del computo non considera totale precedente
        If Comp = "stampaComputo" Then L1 = TotalGen(0) + PgI(-1, -1)
        Dim v As String = ""
        Dim Descr, v1, Tot As String
        Dim P As Double 'importo della percentuale eventualmente aggiunta alla fine
        Tot = Formatta(L1, "", "")
        ' Entries are separated by "¶", each as "percent¥description", and an empty percent ends
        ' the list. Increments compound: with base 1000, 10% adds 100 (1100), then 5% adds 55
        ' (1155).
        For cc As Short = 0 To dIncrementi.Split("¶").Length - 1
            v = dIncrementi.Split("¶")(cc).Split("¥")(0)
            If v = "" Then Exit For
            P = Val(v) * L1 / 100
            v1 = Formatta(P, "", "")
            ' -------------------------
            ' scrive descr.numerica
            Descr = "Incremento "
            ' A percentage starting with "-" is labelled as a decrease; its amount is negative and
            ' lowers L1.
            If Left(v, 1) = "-" Then Descr = "Decremento "
            Descr = Descr & "per " & dIncrementi.Split("¶")(cc).Split("¥")(1) & ":"
            PrintLine(Fl, "{\par\b\f1 " & Descr & "\par}")
            PrintLine(Fl, "{\b\f1 " & Space(4) & Formatta(L1, "", "") & " x " & v & "%\tab " & SimbMon & "\tab " & v1 & "}")
            Avz = Avz + 0.431 + 0.431

            L1 = L1 + P
        Next

        ' stampa totale se c'è qualche incremento
        If P <> 0 Then
            PrintLine(Fl, "\par\tab\tab ================")
            ' Files other than variante get "TOTALE COMPUTO". Variante files get "TOTALE Lavori in
            ' Variante", or the gross-amount label when a discount or rise is set.
            If TipoFile("") <> "variante" Or TipoFile("") <> "progetto" And prcRibasso = 0 Then v = "TOTALE COMPUTO"
            If TipoFile("") = "variante" Then v = "TOTALE Lavori in Variante"
            ' se variante lorda, aggiunge descriz.
            If prcRibasso <> 0 And TipoFile("") = "variante" Then v = "Importo LORDO dei Lavori in Variante"

            PrintLine(Fl, "{\par\b\f1 " & v & "\tab " & SimbMon & "\tab " & Formatta(L1, "", "") & "}")
            Avz = Avz + 0.431 + 0.431
        End If
    End Sub


End Module
