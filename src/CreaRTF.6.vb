' Writes Italian public-works documents as RTF text onto an open file channel: signature blocks, a
' date spelled out in words, and the heading and contract-time section of acts such as delivery,
' suspension, resumption, completion, progress reports and registers. AttiRTF is the main path: it
' opens a channel when none is given and writes the opening blocks. It reads the delivery,
' suspension and contract data packed in dVerbali, writes title and time totals, hands the body to
' ImportiRTF or TuttiRTF, closes the channel and passes the built file path to DocumentoInWord.
' Every routine writes with PrintLine, so call order is document order, and all read shared module
' state such as DatiProgetto, NumSal and the gSospensioni/gProroghe/gContratto totals.
Imports System.IO.Path

Partial Module CreaRTF
    ''' <summary>
    ''' Writes a signature block on channel Fl, with the layout chosen by D; P3, filled by
    ''' LeggePrDl, is printed in bold under the caption held in P1.
    ''' </summary>
    Public Sub FirmeProfessionisti(ByVal D As String, ByVal Fl As Short)
        Dim P3, P2 As String

        P2 = "" : P3 = ""
        LeggePrDl(P2, P3, True)
        Dim P1 As String = "l'Impresa" & Space(50) & "La Direzione Lavori"
        If D = "S0" Then
            P1 = Space(110) & "La Direzione Lavori"
        End If
        Select Case D
            Case "S0", "S1", "S2"
                ' Runs at most twice: "S0" and "S1" leave after the first pass, while "S2" also
                ' writes the INAIL insurance paragraph, then switches to "S1" with a Direzione
                ' Lavori caption only, so the second pass prints that signature and exits; these
                ' cases never reach the shared lines after the Select.
                Do
                    PrintLine(Fl, "\pard\s15\qr\li300\ri706\widctlpar\tqr\tx8080\tqr\tx10065\faauto\adjustright\rin706\lin300\itap0\pararsid5196956")
                    PrintLine(Fl, "{" & "\par" & "\f1\fs24 " & P1 & "\par" & "}")
                    PrintLine(Fl, "{" & "\f1\fs20\b " & P3 & "\par" & "}")
                    If D <> "S2" Then Exit Sub '27/06/2014
                    PrintLine(Fl, "\pard\s15\qj\li300\ri706\widctlpar\tqr\tx8080\tqr\tx10065\faauto\adjustright\rin706\lin300\itap0\pararsid5196956")
                    PrintLine(Fl, "{" & "\par\par\par\par" & "}")
                    PrintLine(Fl, "{" & "\b\f1 L'Impresa ha assicurato i propri operai presso l'INAIL di " & DatiProgetto(1, 5))
                    PrintLine(Fl, " con posizione assicurativa n.\~" & DatiProgetto(1, 6))
                    ' Val reads only leading digits, so an expiry such as "30/06/2015" gives 30
                    ' and is printed, while an empty field gives 0 and the position is described
                    ' as continuous.
                    If Val(DatiProgetto(1, 7)) > 0 Then
                        PrintLine(Fl, " scadente il " & DatiProgetto(1, 7))
                    Else
                        PrintLine(Fl, " a carattere continuativo.")
                    End If

                    PrintLine(Fl, "\par}")

                    P1 = "La Direzione Lavori" : D = "S1"
                Loop
            ' "Reg", "Lib", "T", "T1" and "L" only set paragraph formatting (and for some a
            ' caption) and then fall through to the shared caption and name lines below.
            Case "Reg" : PrintLine(Fl, "\pard\s15\qr\li301\ri465\nowidctlpar\widctlpar\tx8380\tqr\tx10300\adjustright")
            Case "Lib" : PrintLine(Fl, "\pard\plain\s15\qr\ri537\nowidctlpar\widctlpar\tqc\tx1985\tqc\tx8080\adjustright\f2\fs20\lang1040\cgrid")
            Case "T", "T1"
                P1 = "l'Impresa" & Space(85) & "La Direzione Lavori"
                PrintLine(Fl, "\pard\s15\qr\li0\ri0\widctlpar\faauto\adjustright")
            Case "L"
                P1 = "La Direzione Lavori"
                PrintLine(Fl, "{" & "\f1\fs24\cgrid0 \par }")
                PrintLine(Fl, "{" & "\f1\cf1\cgrid0" & " " & "\tab L" & "ì" & " _________________\par }")
                PrintLine(Fl, "\pard\qc\li4820\ri0\sl480\slmult0\widctlpar\faauto\adjustright\rin0\lin4820\itap0")

            Case "C"
                ' With DatiProgetto(1, 4) empty, "C" writes its own block, adding the Responsabile
                ' del Procedimento when P1 is not empty, and returns without the shared lines.
                If DatiProgetto(1, 4) = "" Then
                    PrintLine(Fl, "{" & "\par\f1\fs20 La Direzione Lavori\par }")
                    PrintLine(Fl, "{" & "\f1\fs20\b " & P3 & "\par\par}")
                    If P1 <> "" Then
                        PrintLine(Fl, "{" & "\par\f1\fs20 Il Responsabile del Procedimento\par }")
                        PrintLine(Fl, "{" & "\f1\fs20\b " & RuProcedimento & "\par}")
                    End If
                    Exit Sub
                End If
                PrintLine(Fl, "{" & "\par")
        End Select

        PrintLine(Fl, "{" & "\par\f1\fs20 " & P1 & "\par }")
        PrintLine(Fl, "{" & "\f1\fs20\b " & P3 & "\par" & "}}")
        ' Only "T" gets one more closing brace after the shared lines.
        If D = "T" Then
            PrintLine(Fl, "}")
        End If
    End Sub
    ''' <summary>
    ''' Writes "L'anno …, il giorno … del mese di …" with year, day and month in bold italics; the
    ''' year and day strings go through Diconsi and are printed upper-cased as they stand
    ''' afterwards.
    ''' </summary>
    Public Sub DataInLettere(ByVal Fl As Short, ByVal Dt As String)
        ' An empty date, or one whose leading digits give 0, writes nothing at all.
        If Dt = "" Or Val(Dt) = 0 Then Return
        Dim n, R As String
        PrintLine(Fl, "\pard \s15\qj\nowidctlpar\widctlpar\adjustright ")
        PrintLine(Fl, "{" & "\f1\fs20\tab L'anno }")
        n = Year(CDate(Dt))
        Dim P1, P2 As Short, X As String = ""
        Diconsi(n, P1, P2, X)
        R = UCase(n)

        PrintLine(Fl, "{" & "\i\b\f1\fs20 " & R & "}")

        PrintLine(Fl, "{" & "\f1\fs20 , il giorno }")

        n = DateAndTime.Day(CDate(Dt))
        P1 = 0 : P2 = 0 : X = ""
        Diconsi(n, P1, P2, X)
        R = UCase(n)
        PrintLine(Fl, "{" & "\i\b\f1\fs20 " & R & " }")

        PrintLine(Fl, "{" & "\f1\fs20  del mese di }")
        ' 25/05/2015 rivisitata
        Dim Mese As String
        ' With a long date such as "lunedì 25 maggio 2015", cutting the last 5 characters gives
        ' "lunedì 25 maggio", skipping past two spaces gives "maggio", printed as "MAGGIO"; this
        ' depends on the current culture's long date layout.
        Mese = Format(Dt, "Long Date")
        Mese = Left(Mese, Len(Mese) - 5)
        Mese = Mid(Mese, InStr(Mese, " ") + 1)
        Mese = UCase(Mid(Mese, InStr(Mese, " ") + 1))
        PrintLine(Fl, "{" & "\i\b\f1\fs20 " & Mese & "}")
    End Sub
    ''' <summary>
    ''' Flag picks the document; Fl2 is a channel already open with its opening blocks written, or 0
    ''' to open a new file and write blocks 1 and 2 here.
    ''' </summary>
    Public Sub AttiRTF(ByVal Flag As String, Optional ByVal Fl2 As Short = 0)
        DataDocumento = frmStampaDocumenti.lbDataDoc.Text
        If NumSal > 0 And Flag <> "cmp" Then DataDocumento = frmStampaDocumenti.lbDataSal.Text
        Dim Fl As Short
        Dim NF, lbI As String
        Fl = Fl2
        NF = ""
        lbI = "\li709"
        ' A non-empty DatiProgetto(1, 4) moves both the general indent NF and the time-table
        ' indent lbI.
        If DatiProgetto(1, 4) <> "" Then
            NF = "\li567"
            lbI = "\li1276"
        End If
        Dim Riga1 As String = New String("-"c, 123)
        Dim nV As Short = 0
        ' A suffix after "°" carries the report number, e.g. "sospensione n° 02" gives nV = 2 and
        ' the flag "sospensione".
        If Flag.Contains("°") Then
            nV = Val(Flag.Split("°")(1))
            Flag = Flag.Split()(0)
        End If
        If Fl = 0 Then
            frmOpzioniStampe.AprePerWord(Fl)
            ' AprePerWord leaves Fl at -1 when no file was opened, and nothing is written.
            If Fl = -1 Then Exit Sub
            BlocchiRTF(Fl, 1)
            BlocchiRTF(Fl, 2)
        End If
        CercaVariante(nV, Flag)
        BlocchiRTF(Fl, 3)
        Dim D3 As String = ""
        ' For prcRibasso = -12.5 this reads "Ribasso Contrattuale del 12.500%" (three decimals in
        ' nfi's format); a positive value turns it into "Aumento", and 0 leaves Rib empty.
        Dim Rib = "Ribasso Contrattuale del " & Math.Abs(prcRibasso).ToString("0.000", nfi) & "%"
        ' Horizontal character scale of the title line: 130, narrowed to 120 for suspension and
        ' completion titles.
        Dim P3 As String = "130"
        If prcRibasso > 0 Then
            Rib = Rib.Replace("Ribasso", "Aumento")
        Else
            If prcRibasso = 0 Then Rib = ""
        End If

        ' dVerbali holds "¶"-separated sections: the first has the delivery and start dates, the
        ' second repeats triples of suspension date, resumption date and extension days, and the
        ' third begins with the contract days.
        gContratto = Val(dVerbali.Split("¶")(2).Split("¥")(0))
        Dim vv As String() = dVerbali.Split("¶")(1).Split("¥")
        ' A last suspension with no resumption yet is saved without it: padded to a full triple.
        If vv.Length Mod 3 = 1 Then ReDim Preserve vv(vv.Length + 1)
        gSospensioni(0) = 0
        gProroghe(0) = 0
        Dim p As Short = vv.Length - 1

        If Flag = "sospensione" Or Flag = "ripresa" Then
            p = (nV - 1) * 3
        End If
        Dim D1, D2, DataUtile As String
        ' Sums the suspension days and extension days of earlier triples into gSospensioni(0) and
        ' gProroghe(0). For report nV it stops at triple nV-1 without adding it, so with triples
        ' (01/03, 11/03, 5) and a second suspension, nV = 2 yields 10 and 5. Other flags have nV =
        ' 0, so (nV - 1) * 3 = -3 never matches.
        For j As Short = 0 To vv.Length - 1 Step 3
            If vv.Length < 3 Then Exit For

            ' Without contract days, or for a bill of quantities, both totals stay 0.
            If gContratto = 0 Or Flag = "cmp" Then Exit For

            If Flag.Length = 3 Or Flag = "QuantitàSal" Then
                If j < vv.Length - 3 Then
                    ' When a further triple exists, the loop ends before adding triple j as soon
                    ' as the document date precedes that next triple's suspension date.
                    If CDate(DataDocumento) < CDate(vv(j + 3)) Then Exit For
                End If
            End If

            ' 07/03/2016
            gSospensioni(1) = 0
            ' A resumption date still empty gives Val 0, so an open suspension adds no days; 01/03
            ' to 11/03 adds 10.
            If Val(vv(j + 1)) > 0 Then gSospensioni(1) = (CDate(vv(j + 1)) - CDate(vv(j))).TotalDays
            gProroghe(1) = Val(vv(j + 2))
            If j <> (nV - 1) * 3 Then
                gSospensioni(0) += gSospensioni(1)
                gProroghe(0) += gProroghe(1)
            Else
                Exit For
            End If
        Next
        D1 = "" : D2 = "relativo al S.A.L. n° " & NumSal.ToString
        If frmStampaDocumenti.chFinale.Checked Then D2 = "relativo allo Stato Finale dei Lavori"


        If Flag = "consegna" Then D1 = "PROCESSO VERBALE DI CONSEGNA DEI LAVORI" : D2 = "" : D3 = "_Consegna.Rtf"
        If Flag = "sospensione" Or Flag = "ripresa" Then
            D1 = "PROCESSO VERBALE di " & Flag.ToUpper & " dei LAVORI n° " & nV.ToString : D2 = "" : D3 = "_" & Flag & nV.ToString("00") & ".Rtf"
            If Flag = "sospensione" Then P3 = "120"
        End If
        If Flag = "ultimazione" Then D1 = "PROCESSO VERBALE DI ULTIMAZIONE DEI LAVORI" : D2 = "" : P3 = "120" : D3 = "_Ultimazione.Rtf"

        If Flag = "lettere" Then Stop : D2 = ""
        ' The act is written by SottomissioneRTF, and control goes straight to building the output
        ' path.
        If Flag = "sottomissione" Then
            frmElencoPrezzi.SottomissioneRTF(Fl, Rib)
            D3 = "_AttoAggiuntivo.Rtf"

        Else
            ' RegolareEsecusione produces that document by itself, so neither the path nor
            ' DocumentoInWord is reached here.
            If Flag = "RegolareEsecuzione" Then RegolareEsecusione(Fl) : Exit Sub
            If Flag = "cmp" Then D1 = "\par\par\par\par\par\par\par\par\par\par COMPUTO METRICO LAVORI"

            If Flag = "sal" Then
                If NumSal = 0 Then
                    D1 = "Documento tipo S.A.L." : D2 = ""
                Else
                    D1 = "STATO AVANZAMENTO LAVORI n° " & Format(NumSal, "")
                    If frmStampaDocumenti.chUltimo.Checked Then D1 &= " ed Ultimo"
                    If frmStampaDocumenti.chFinale.Checked Then D1 = "STATO FINALE DEI LAVORI"
                    D2 = "a tutto il " & frmStampaDocumenti.lbDataSal.Text
                End If
            End If
            If Flag = "lib" Then
                D1 = "LIBRETTO DELLE MISURE n° " & Format(NumSal, "")
                If frmStampaDocumenti.chUltimo.Checked Then D2 &= " ed Ultimo"
                If frmStampaDocumenti.chFinale.Checked Then D2 = "relativo allo Stato Finale dei Lavori"
            End If

            If Flag = "reg" Then
                D1 = "REGISTRO DI CONTABILITA'"
                If NumSal = 0 Then D1 = "Documento tipo Registro di Contabilità" : D2 = ""
            End If
            If Flag = "som" Then D1 = "SOMMARIO del REGISTRO DI CONTABILITA'"
            If Flag = "QuantitàSal" Then D1 = "QUADRO GENERALE QUANTITA' CONTABILIZZATE"
            If Flag = "qdr" Then D1 = "QUADRO DI RAFFRONTO" : D2 = "Perizia Originaria - Variante"
            PrintLine(Fl, "\pard\plain\s15\ri651\nowidctlpar\widctlpar\adjustright\f2\fs20\lang1040\cgrid")
            PrintLine(Fl, "\pard\s15" & NF & "\ri-1\nowidctlpar\widctlpar\adjustright ")
            PrintLine(Fl, "{" & "\par\f1\fs26\ul\charscalex" & P3 & " " & D1 & "}")

            If Flag = "qdr" Then

            ElseIf Flag = "cmp" Then
                PrintLine(Fl, "{" & "\par\par\par\par\par\par\par\par\par\par" &
                      "\par\par\par\par\par\par\par\par\par\par}")
            Else
                D1 = "\par\par\par"
                ' D1 is reused as trailing breaks: three paragraphs after a subtitle, one when
                ' there is none.
                If D2 = "" Then D1 = "\par"
                PrintLine(Fl, "{" & "\par\f1\fs24 " & D2 & D1 & "}")
                ImportiRTF(Fl, NF, lbI, Flag, Riga1)
                If Flag = "consegna" Then
                    PrintLine(Fl, "\pard\s15" & NF & "\nowidctlpar\widctlpar\adjustright")
                    PrintLine(Fl, "{" & "\f1\fs22 " & Riga1 & "\par" & "\par}")
                Else
                    PrintLine(Fl, "\pard\s15" & lbI & "\ri565\nowidctlpar\widctlpar\tx2268\tldot\tx6567\tqr\tx8238\adjustright")
                    ' Delivery and start dates are listed separately only when the first two "¥"
                    ' fields differ.
                    If dVerbali.Split("¥").Length > 1 AndAlso dVerbali.Split("¥")(0) <> dVerbali.Split("¥")(1) Then
                        PrintLine(Fl, "{\par\f1 Data della Consegna dei lavori\tab\tab " & dVerbali.Split("¥")(0))
                        PrintLine(Fl, "\par Data dell'Inizio dei Lavori\tab\tab " & dVerbali.Split("¥")(1))
                    Else
                        PrintLine(Fl, "{\par\f1 Data di Consegna e Inizio dei lavori\tab\tab " & dVerbali.Split("¥")(0))
                    End If
                    If Flag = "ripresa" Then
                        PrintLine(Fl, "\par " & "}")
                    Else


                        PrintLine(Fl, "\par\par Tempo utile concesso per la ultimazione dei lavori:  ")
                        ' The closing brace printed in either branch ends the group opened with
                        ' the delivery date line.
                        If gSospensioni(0) = 0 And gProroghe(0) = 0 Then
                            PrintLine(Fl, "\f1\fs20\b giorni " & gContratto.ToString & "} \par \par")
                        Else
                            If gSospensioni(0) > 0 Or gProroghe(0) > 0 Then
                                PrintLine(Fl, "\par \tab - Per contratto\tab giorni\tab " & gContratto.ToString)
                                If gSospensioni(0) <> 0 Then
                                    PrintLine(Fl, "\par \tab - Per sospensioni\tab \~\~\~\~\~«\tab " & gSospensioni(0).ToString)
                                End If
                                If gProroghe(0) > 0 Then
                                    PrintLine(Fl, "\par \tab - Per proroghe\tab \~\~\~\~\~«\tab  " & gProroghe(0).ToString & "\par }")
                                Else
                                    PrintLine(Fl, "\par " & "}")
                                End If
                                PrintLine(Fl, "\pard\s15" & lbI & "\ri565\nowidctlpar\widctlpar\tx2268\tx6567\tqr\tx8238\adjustright")
                                PrintLine(Fl, "{" & "\f1\fs16\tab\tab ===================\par }")
                                PrintLine(Fl, "\pard \s15" & lbI & "\ri565\nowidctlpar\widctlpar\tx2268\tldot\tx6567\tqr\tx8238\adjustright")

                            End If
                            ' Contract 180, suspensions 10 and extensions 5 give 195 days.
                            PrintLine(Fl, "{\f1\fs20 Totale tempo utile concesso\tab giorni\tab " &
                                          (gContratto + gSospensioni(0) + gProroghe(0)).ToString & " \par \par}")

                        End If
                        PrintLine(Fl, "{" & "\f1\fs24 Data utile per la Ultimazione dei Lavori\tab\tab }")
                        DataUtile = ""
                        If gContratto > 0 Then
                            Dim d As Date = CDate(dVerbali.Split("¶")(0).Split("¥")(1))
                            ' Counts the start day as day one: a start of 01/03 with 195 days
                            ' gives 01/03 plus 194 days, 11/09 of the same year.
                            DataUtile = CStr(d.AddDays((gContratto + gSospensioni(0) + gProroghe(0) - 1))).ToString()
                        End If

                        PrintLine(Fl, "{" & "\f1\fs24\charscalex100 " & DataUtile & "\par }")
                    End If
                    PrintLine(Fl, "\pard\s15" & NF & "\nowidctlpar\widctlpar\adjustright ")
                    If NumSal > 0 Then
                        PrintLine(Fl, "{" & "\f1\fs22 " & Riga1 & "\par}")
                    End If
                    PrintLine(Fl, "\par ")
                End If

            End If
            ' Three-letter flags and "QuantitàSal" end with a date line; every other act has its
            ' body written by TuttiRTF for report index nV - 1.
            If Flag.Length = 3 Or Flag = "QuantitàSal" Then
                PrintLine(Fl, "\pard\plain\s15" & NF & "\ri651\nowidctlpar\widctlpar\adjustright \f2\fs24\lang1040\cgrid")
                PrintLine(Fl, "{" & "\par\par\par\par\par" & "}{" & "\b\f1 Data   " & DataDocumento)

                If Flag = "QuantitàSal" Then Exit Sub
                ' With the heading option on and a caller-supplied channel, it returns with the
                ' two groups still open and the file unclosed so the caller can go on writing.
                If frmStampaDocumenti.chTestata.Checked And Fl2 > 0 Then Exit Sub
                PrintLine(Fl, "\par" & "}}")
            Else
                PrintLine(Fl, "\pard \s15" & NF & "\ri-1\nowidctlpar\widctlpar\adjustright ")

                TuttiRTF(Flag, Fl, nV - 1)
            End If
            ' Closes the channel here even when the caller supplied it.
            FileClose(Fl)

        End If

        ' The output lands in an AttiDefinitivi folder beside Cliente: Cliente "C:\Lavori\Scuola"
        ' with "_Consegna.Rtf" gives "C:\Lavori\AttiDefinitivi\Scuola_Consegna.Rtf"; flags that
        ' set no D3 add no suffix.
        D3 = GetDirectoryName(Cliente) &
            "\AttiDefinitivi\" &
            GetFileName(Cliente) & D3
        DocumentoInWord(D3)

    End Sub


End Module
