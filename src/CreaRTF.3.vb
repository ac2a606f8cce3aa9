' Writes the table rows of an RTF print document, in a computo or another layout, through
' PrintLine on an open file number: body rows for each grid line, blank filler rows that complete
' a page, and the closing row of a page, chapter or whole document. RigoNormale tracks the page
' height used so far in Avz. Once Avz passes 24.2 it calls RighiVuoti to pad toward 25.7,
' RigoFinale to write the carry-forward footer and page break, and RigoIntestazione to start the
' next page, then resets Avz to 0. TipoStampa picks the column edges, S selects the current
' section in lstQ, and the frmStampaDocumenti options control grid borders, price omission and
' page breaks.
Partial Module CreaRTF
    'Last Update 06/04/13

    Private Sub RigoFinale(Fl As Short, Optional ByVal Flag As Short = 0, Optional ByVal M As String = "")
        ' Closes a two-cell table row whose content depends on Flag: 0 prints the running
        ' carry-forward and ends the page with the author line and a page break, 1 prints a
        ' chapter total and 2 the grand total; M receives the formatted amount when totals are
        ' computed.
        Dim R As String = "", V As String = "", Vm As String = "", T As String = ""
        Dim lb As String = "-264"
        ' Right edges of the two cells; the computo layout starts further left and reaches further
        ' right.
        Dim Xc() As String = {1270, 10341}
        If TipoStampa = "sComputo" Then
            Xc = {505, 10711}
            ' lb becomes -500 only when S is greater than 1 and less than lstQ.Count - 1; a total
            ' printed with that value gets an extra general carry-forward line under it.
            If S > 1 And S < lstQ.Count - 1 Then lb = "-500"
        End If

        ' Flag 2 overrides that value, so a grand total does not get the extra carry-forward line.
        If Flag = 2 Then lb = "333"
        PrintLine(Fl, "\trowd")
        PrintLine(Fl, "\trgaphav70\trrh" & R & "\trkeep\trbrdrt\brdrs\brdrw10\trbrdrl\brdrs\brdrw10\trbrdrb\brdrs\brdrw10\trbrdrr\brdrs\brdrw10\trbrdrh\brdrs\brdrw10\trbrdrv\brdrs\brdrw10")
        For i As Short = 0 To Xc.Length - 1
            ' The first cell has top, left and bottom borders and the second has top, bottom and
            ' right borders, so the pair reads as one framed box.
            If i = 0 Then
                R = "\clvertalb\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\cltxlrtb"
            Else
                R = "\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb"
            End If
            PrintLine(Fl, R)
            PrintLine(Fl, "\cellx" & Xc(i).ToString)
        Next
        PrintLine(Fl, "\pard\plain \s15\li-70\nowidctlpar\widctlpar\intbl\tx426\tx4678\tx5670\tx6663\tqc\tx7683\tqc\tx8931\tqr\tx10575\adjustright \f2\fs20\lang1040\cgrid")
        PrintLine(Fl, "{\f1\charscalex80 \cell }")
        PrintLine(Fl, "\pard\s15\ql\li0\ri0\widctlpar\intbl\tqr\tx8500\tqr\tx10066\faauto\adjustright\rin0\lin0")
        ' Totals are computed only for computo; in other layouts Flag 1 and 2 fall to the plain
        ' text branch below.
        If Flag > 0 And TipoStampa = "sComputo" Then
            If S <= SubNum Then
                ' For a section up to SubNum the total is TotRibInc(0,S) plus PgI(-1,S); for a
                ' price offer outside a project file the first argument becomes 1 instead.
                Dim Q As Double = TotRibInc(0, S) + PgI(-1, S), FF As String = ""
                Dim N As String = ""
                M = Formatta(Q, N, FF)
                If TipoFile("") <> "progetto" And offertaPrezzi Then
                    Q = TotRibInc(1, S) + PgI(-1, S)
                    FF = ""
                    N = ""
                    M = Formatta(Q, FF, N)
                End If
            End If
            If Flag = 1 Then
                RiduceTesto(T)
                R = "TOTALE " & T
                RigoSotto = ""
            End If
            If Flag = 2 Then
                R = "\par TOTALE COMPUTO"
                If SubNum > 1 Then
                    R = "\par T O T A L E"
                End If
            End If
            If frmStampaDocumenti.chOmettiPrezzi.Checked Then M = ""
            PrintLine(Fl, "{\b\f0\charscalex93 " & R & "\tab \~ " & SimbMon & "\tab " & M & "}")
            If lb = "-500" Then
                Dim Q As Double = RiportoG + PgI(-1, -1), N As String = "", FF As String = ""
                R = Formatta(Q, N, FF)
                If frmStampaDocumenti.chOmettiPrezzi.Checked Then R = ""
                PrintLine(Fl, "{\f0\charscalex93 \tab Riporto Generale  " & SimbMon & "\tab " & R & "}")
            End If
            PrintLine(Fl, "{\cell}")
        Else
            If frmStampaDocumenti.chOmettiPrezzi.Checked Then V = ""
            RiduceTesto(T)
            ' Computo footers show the section carry-forward, RiportoP plus PgI(S,-1), and from
            ' the second section on also the general one, RiportoG plus PgI(-1,-1).
            If TipoStampa = "sComputo" Then
                If lstQ.Count = 2 Then T = ""
                Dim Q As Double = RiportoP + PgI(S, -1)
                Dim FF As String = "", N As String = ""
                R = Formatta(Q, FF, N)
                If frmStampaDocumenti.chOmettiPrezzi.Checked Then R = ""
                PrintLine(Fl, "{\f0\charscalex93 " & T & "\~\tab \~a riportare  " & SimbMon & "\tab " & R & "}")
                If S > 1 Then
                    Q = RiportoG + PgI(-1, -1)
                    N = ""
                    FF = ""
                    R = Formatta(Q, N, FF)
                    If frmStampaDocumenti.chOmettiPrezzi.Checked Then R = ""
                    PrintLine(Fl, "{\f0\charscalex93 \tab Riporto Generale  " & SimbMon & "\tab " & R & "}")
                End If
                PrintLine(Fl, "{\cell}")
            Else
                ' The libretto layout marks a chapter end with ( Fine ) and clears RigoSotto, as
                ' the computo total does.
                If Flag = 1 And TipoStampa = "sLibretto" Then
                    T = T & " ( Fine )"
                    RigoSotto = ""
                End If
                PrintLine(Fl, "{\f0\charscalex93 " & T & "\cell }")

            End If
        End If
        PrintLine(Fl, "\pard\plain\nowidctlpar\widctlpar\intbl\adjustright\fs20\lang1040\cgrid")
        PrintLine(Fl, "{\f1 \row }")
        PrintLine(Fl, "\pard\plain \s15\ri139\sl-365\slmult0\nowidctlpar\widctlpar\tx426\tqr\tx10603\adjustright \f2\fs20\lang1040\cgrid")
        If Not frmStampaDocumenti.chSaltoPaginaCapitolo.Checked And Flag = 1 Then Exit Sub
        ' Flag 1 and 2 add nothing after the row; only Flag 0 writes the author line and the page
        ' break.
        If Flag = 0 Then
            If TipoStampa = "sComputo" Then
                PrintLine(Fl, "\pard\plain\s15\ql\li0\ri0\widctlpar\tqr\tx10632\adjustright\fs20\lang1040\cgrid")
            Else
                PrintLine(Fl, "\pard\plain\s15\ql\li0\ri0\widctlpar\tqr\tx10300\adjustright\fs20\lang1040\cgrid")
            End If
            RigoAutore(Fl)
            PrintLine(Fl, "{\par \page}")
        End If
    End Sub
    Private Sub RighiVuoti(Fl As Integer, Avz As Double)
        ' Pads the page with one eight-cell row whose description cell holds empty paragraphs, so
        ' the footer row that follows sits near the bottom; Avz is the height already used.
        Dim Pm As String = ""
        PrintLine(Fl, "\trowd")
        PrintLine(Fl, "\trgaph70\trkeep\trbrdrt\brdrs\brdrw10\trbrdrl\brdrs\brdrw10\trbrdrb\brdrs\brdrw10\trbrdrr\brdrs\brdrw10\trbrdrh\brdrs\brdrw10\trbrdrv\brdrs\brdrw10")
        Dim Xc() As String = {505, 4474, 5324, 6246, 7167, 8301, 9435, 10711}
        If TipoStampa <> "sComputo" Then Xc = {765, 1270, 5239, 6089, 7081, 8073, 9207, 10341}
        For i As Short = 0 To Xc.Length - 1
            Pm = "\clvertalt"
            If frmStampaDocumenti.chGriglia.Checked Then Pm = Pm & "\clbrdrl\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb"
            PrintLine(Fl, Pm)
            PrintLine(Fl, "\cellx" & Xc(i).ToString)
        Next
        Dim Sp As String = ""
        ' Each empty paragraph counts 0.405 up to 25.7, less one: with Avz 20, 5.7 / 0.405 =
        ' 14.07, Int gives 14, so 13 paragraphs; above about 24.89 the loop does not run.
        For j As Short = 1 To Int((25.7 - Avz) / 0.405) - 1   'righi VUOTI
            Sp = Sp & "\par "
        Next
        ' The padding goes into the description column, which is the second cell in computo and
        ' the third in the other layout.
        If TipoStampa = "sComputo" Then
            PrintLine(Fl, "{\f1\cell " & Sp & "\cell\cell\cell\cell\cell\cell\cell }")
        Else
            PrintLine(Fl, "{\f1\cell \cell " & Sp & "\cell\cell\cell\cell\cell\cell }")
        End If
        PrintLine(Fl, "\pard\plain\nowidctlpar\widctlpar\intbl\adjustright \fs20\lang1040\cgrid")
        PrintLine(Fl, "{\f1 \row }")
    End Sub
    Private Sub RighiVuotiPièPagina(Fl As Short, ByRef Avz As Double, H As Double)
        ' Fills the rest of the page with M empty paragraphs of height H, then the author line;
        ' Avz 20 and H 0.5 give Int(11.4) = 11. Past 25.7 Int rounds down to a negative M and
        ' nothing is written, not even the author line.
        Dim Pm As String = ""
        Dim M As Short = Int((25.7 - Avz) / H)
        If M < 0 Then Exit Sub
        For j As Short = 1 To M
            Pm = Pm & "\par "
        Next
        PrintLine(Fl, Pm)
        RigoAutore(Fl)
    End Sub

    Private Sub RigoNormale(Fl As Short, Pt As Short, Q As String, ByRef Avz As Double, ByRef qNegativa As Single, Iy As Short)
        ' Prints one body row for grid line Pt of section S, with description Q and the measure
        ' fields read from the grid, adds its height to Avz and breaks the page before or after
        ' the row when Avz passes 24.2.
        Dim V As String = ""
        Dim H As Double
        Dim P As Boolean
        LeggeRigoGriglia(V, lstQ(S), Pt, 0, 0)
riformattare:
        Q = Replace(Q, "·", " ")       ' pezza per problema di nBsp che non funzionano bene in word
        ' Commas become dots because Val reads only a dot as the decimal separator.
        V = Replace(V, ",", ".")
        Dim xg() As String = V.Split(vbTab)
        ' A negative Avz acts as a flag: its absolute value is used, and P suppresses the page
        ' break after the row, though the check before the row still applies.
        If Avz < 0 Then
            Avz = Math.Abs(Avz)
            P = True
        End If
        If Avz > 24.2 Then
            RighiVuoti(Fl, Avz)
            RigoFinale(Fl)
            Avz = 0
            RigoIntestazione(Fl)
        End If
        PrintLine(Fl, "\trowd")
        PrintLine(Fl, "\trgaph70\trkeep\trbrdrt\brdrs\brdrw10\trbrdrl\brdrs\brdrw10\trbrdrb\brdrs\brdrw10\trbrdrr\brdrs\brdrw10\trbrdrh\brdrs\brdrw10\trbrdrv\brdrs\brdrw10")
        Dim Xc() As String = {505, 4474, 5324, 6246, 7167, 8301, 9435, 10711}
        If TipoStampa <> "sComputo" Then Xc = {765, 1270, 5239, 6089, 7081, 8073, 9207, 10341}
        For i As Short = 0 To Xc.Length - 1
            V = "\clvertalt"
            If frmStampaDocumenti.chGriglia.Checked Then V = V & "\clbrdrl\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb"
            PrintLine(Fl, V)
            PrintLine(Fl, "\cellx" & Xc(i).ToString)
        Next
        Q = Replace(Q, "œ", " ")       ' pezza per problema di nBsp che non funzionano bene in word
        ' qNegativa collects the magnitude of negative quantities: a quantity of -3 adds 3.
        If Val(xg(7)) < 0 Then qNegativa -= Val(xg(7))

        ' When field 6 is empty, field 5 is replaced from GrRiepiloghi row Iy: column 6, or for %
        ' the part of column 18 before ¶; %% blanks both field 5 and the quantity.
        If xg(6) = "" And xg(5) <> "" Then
            xg(5) = GrRiepiloghi(6, Iy).Value
            If xg(5) = "%" Then
                xg(5) = GrRiepiloghi(18, Iy).Value
                xg(5) = xg(5).Split("¶")(0)
            End If
            If xg(5) = "%%" Then
                xg(5) = "" : xg(7) = ""
            End If
        End If
        PrintLine(Fl, "\pard\plain\s15\li-70\sl-220\slmult0\nowidctlpar\widctlpar\intbl\adjustright\f2\fs20\lang1040\cgrid")
        If TipoStampa = "sComputo" Then
            PrintLine(Fl, "{\b\f1\charscalex80\cell}")
        Else
            PrintLine(Fl, "{\b\f1\charscalex80\cell\cell}")
        End If
        V = "\pard\s15\qj\ri-57\sl-220\slmult0\nowidctlpar\widctlpar\intbl\tqr\tx3829\adjustright"
        ' A row of kind Q shows / in field 2, which is passed with Q, S and Pt to
        ' QuantitàVoce_Annullata before Q is printed.
        If RigoSpeciale(NoEditR.Q, xg(0)) Then
            xg(2) = "/"
            frmFoglioLavoro.QuantitàVoce_Annullata(Q, S, Pt, xg(2))
            PrintLine(Fl, V)
            PrintLine(Fl, "{\b\f1\fs16\charscalex90 " & Q & "\tab }")
        ElseIf RigoSpeciale(NoEditR.M, xg(0)) Then
            PrintLine(Fl, "\pard \s15\qj\ri-57\sl-220\slmult0\nowidctlpar\widctlpar\intbl\tx600\tqr\tx3829")
            ' The text is split at chrPos(2): the part before it is printed bold, and the rest
            ' plain after the tab stop at 600.
            V = Trim(Left(Q, chrPos(2) - 1))
            Q = Mid(Q, chrPos(2) + 1)
            If xg(2) <> "" Then Q = Q & "\tab"
            PrintLine(Fl, "{\b\f1\fs16\charscalex85 " & V & "\tab\b0 " & Q & "}")
            ' When the text and field 2 together exceed 35 characters, the row is closed with
            ' empty cells; V is rebuilt with an empty first field and Q is emptied, so the second
            ' pass prints only the figures on a new row.
            If xg(2) <> "" And Q.Length + xg(2).Length > 35 Then
                If TipoStampa = "sComputo" Then
                    V = "{\f1\cell\cell\cell\cell\cell\cell\cell\row}"
                Else
                    V = "{\f1\cell\cell\cell\cell\cell\cell\row}"
                End If
                PrintLine(Fl, V)
                V = "" : Q = ""
                For k As Short = 1 To xg.Length - 1
                    V = V & vbTab & xg(k)
                Next
                ' The extra row adds 0.431 to the used height.
                Avz += 0.431
                ' Cancels the qNegativa addition made above, since the second pass counts the same
                ' quantity again.
                If Val(xg(7)) < 0 Then qNegativa += Val(xg(7))
                GoTo riformattare
            End If
        Else
            PrintLine(Fl, V)
            If LavoriACorpo(lstQ(S)(0, 0).Value) Then
                PrintLine(Fl, "{\f1\fs16\charscalex80 " & Q & "\tab }")
            Else
                PrintLine(Fl, "{\f1\fs16\charscalex96 " & Q & "\tab }")
            End If
        End If
        ' Field 2 shares the description cell, right-aligned at the 3829 tab stop.
        PrintLine(Fl, "{\f1\fs18\charscalex78 " & xg(2) & "\cell }")
        PrintLine(Fl, "\pard \s15\qr\sl-220\slmult0\nowidctlpar\widctlpar\intbl\adjustright")
        PrintLine(Fl, "{\f1\fs18\charscalex78 " & xg(3) & "\cell }")

        H = 0.431                                   'altezza riga 
        ' A ÷ in field 4 or 5 is printed through StampaSemisomma and doubles the row height to
        ' 0.862.
        If InStr(xg(4) & xg(5), "÷") > 0 Then H = 0.862
        If InStr(xg(4), "÷") > 0 Then
            StampaSemisomma(Fl, xg(4))
        Else
            PrintLine(Fl, "{\f1\fs18\charscalex78 " & xg(4) & "\cell }")
        End If
        If InStr(xg(5), "÷") > 0 Then
            StampaSemisomma(Fl, xg(5))
        Else
            PrintLine(Fl, "{\f1\fs18\charscalex78 " & xg(5) & "\cell }")
        End If

        ' Computo prints the quantity followed by two empty cells. The other layout puts the
        ' quantity in the seventh cell, without its first character, when field 2 starts with -,
        ' and in the eighth cell otherwise.
        If TipoStampa = "sComputo" Then                      '("alt=+larg*prof")
            PrintLine(Fl, "{\f1\fs18\charscalex85 " & xg(7) & "\cell \cell \cell }")
        Else
            If Left(xg(2), 1) = "-" Then
                PrintLine(Fl, "{\f1\fs18\charscalex85 " & Mid(xg(7), 2) & "\cell \cell }")
            Else
                PrintLine(Fl, "{\f1\fs18\charscalex85 \cell " & xg(7) & "\cell }")
            End If
        End If
        PrintLine(Fl, "{\f1\row }")
        Avz += H
        ' With Avz at 23.9, adding 0.431 gives 24.331, which is above 24.2, so the page is closed
        ' and the next one starts from 0 with a header.
        If Avz > 24.2 And Not P Then
            RighiVuoti(Fl, Avz)
            RigoFinale(Fl)
            Avz = 0
            RigoIntestazione(Fl)
        End If
    End Sub

End Module
