' Writes RTF output for two documents: a register table built from the rows of frmQuantitàSal's
' grid, and a compacted summary document. Both write RTF control words line by line with PrintLine
' to a numbered file. ScriveREGISTRO writes to a file that is already open. When lstQ holds more
' than two entries, it groups rows by the number in grid column 11, writing a title row before
' each group and a total row after it. SommarioDOC opens its own file, writes the page setup and a
' header table, then calls AttiRTF, scriveSOMMARIO and ChiudeRegistro, and may delete the
' temporary source file.
Partial Module CreaRTF

    ''' <summary>
    ''' Writes one nine-cell table row for each grid row whose column 0 is not empty. The outer Do
    ''' makes a second pass only to print the last group's total. The grid is emptied before
    ''' ScriveQuantitàSal(0) is called.
    ''' </summary>
    Private Sub ScriveREGISTRO(ByVal Fl As Short)

        frmQuantitàSal.AdattaRegistro()
        Dim FGrid As DataGridView = frmQuantitàSal.FGrid1

        Dim Descrizione As String = ""
        Dim Unit_mis As String = ""
        ' Row numbers continue from numPrez and are raised before each row is printed, so numPrez
        ' 10 makes the first row 11.
        Dim NPrez As Short = frmFoglioLavoro.numPrez
        ' 0 on the first pass. Set to -1 for the second pass, whose first iteration jumps straight
        ' to the closing total.
        Dim vecchio As Short = 0
        ' -1, so the first row always counts as a change of group.
        Dim vecchVoce As Short = -1
        Dim NumProva As Short = 0 'numero Sal quando documento è un registro
        Dim Tratt As String = ""
        Dim UniMis As String = ""
        Dim Quantita As String = ""
        Dim Prezzo As String = ""
        Dim P1 As String = ""
        Dim Prz As String
        Dim Ls As Short
        Dim y As Short

        'scrive le righe della grid selezionati
        'metterli nella grid di stampa
        Do
            For y = 0 To FGrid.Rows.Count - 1
                ' Second pass: print the last group's total and leave. If the grid has no rows,
                ' this is never reached.
                If vecchio = -1 Then GoTo AggiornaNvoce
                If FGrid(0, y).Value = "" Then Continue For

                Descrizione = FGrid(2, y).Value
                ' Column 2 may hold two texts separated by "¶". The first is used unless it is
                ' empty, so "¶Scavo" gives "Scavo".
                If Descrizione.Split("¶")(0) <> "" Then
                    Descrizione = Descrizione.Split("¶")(0)
                Else
                    Descrizione = Descrizione.Split("¶")(1)
                End If
                UniMis = FGrid(3, y).Value
                Quantita = FGrid(9, y).Value
                NumProva = FGrid(11, y).Value
                P1 = FGrid(14, y).Value

                Ls = 0
                ' With offertaPrezzi, each field read from the "/"-separated column 14 shifts one
                ' place right: the price becomes field 1, and the percentage and bracketed fields
                ' become 3 and 5.
                If offertaPrezzi Then Ls = 1
                Prezzo = P1.Split("/")(Ls)

                Prz = "¥¥¥¥" + FGrid(13, y).Value
                Dim RaggFin As List(Of String) = Nothing

                PrezzoComputo(RaggFin, 0, Prz, "", 0, 0)

                If Descrizione.Contains(">") Then
                    ' A ">" in the description adds a line citing the text after the first ">",
                    ' with field Ls+4 in brackets and field Ls+2 as a percentage. The description
                    ' is then cut at its first "-".
                    Prz = Prz & "\par Prezzo Art. " & Descrizione.Split(">")(1) & " (" & P1.Split("/")(Ls + 4) & ") al " & P1.Split("/")(Ls + 2) & "%"
                    Descrizione = Descrizione.Split("-")(0).Trim
                End If

                Tratt = Prz.Split("¥")(0)
                Prz = Prz.Split("¥")(1)
                ' Any non-empty text before the first "¥" is reduced to the fixed "\par Cam" line
                ' appended to cell 2.
                If Tratt <> "" Then
                    Tratt = "\par Cam"
                End If

                NPrez = NPrez + 1


                'stampa i dati della riga
                'e il totale dell'ultimo prezzo
                PrintLine(Fl, "\trowd \trgaph70\trleft-142\trkeep\trbrdrt\brdrs\brdrw10 \trbrdrl\brdrs\brdrw10 \trbrdrb\brdrs\brdrw10 \trbrdrr")
                ' Nine cells with right edges from 340 to 10604 twips. The total and title rows
                ' below also fill exactly nine cells.
                PrintLine(Fl, "\brdrs\brdrw10 \trbrdrh\brdrs\brdrw10 \trbrdrv\brdrs\brdrw10 \clvertalt\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb ")
                PrintLine(Fl, "\cellx340\clvertalt\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb ")
                PrintLine(Fl, "\cellx1559\clvertalt\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb ")
                PrintLine(Fl, "\cellx1956\clvertalt\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb ")
                PrintLine(Fl, "\cellx2410\clvertalt\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb ")
                PrintLine(Fl, "\cellx6266\clvertalb\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb ")
                PrintLine(Fl, "\cellx7145\clvertalb\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb ")
                PrintLine(Fl, "\cellx8166\clvertalb\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb ")
                PrintLine(Fl, "\cellx9357\clvertalb\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb ")
                PrintLine(Fl, "\cellx10604")

                ' A new group numbered 1 or less goes straight to its title, and a higher one
                ' first closes the previous group. An unchanged group, or lstQ.Count of 2 or less,
                ' prints only the data row. And evaluates both operands.
                If lstQ.Count > 2 And NumProva <> vecchVoce Then
                    If NumProva <= 1 Then
                        GoTo TotRib
                    End If
                Else
                    GoTo RigaVuota
                End If

AggiornaNvoce:
                PrintLine(Fl, "\pard\qr\plain \sl-260\slmult0\nowidctlpar\widctlpar\intbl\adjustright\fs20\lang1040\cgrid\b")
                PrintLine(Fl, "{\f1\fs18 \cell \cell \cell \cell }")
                ' Unit_mis still holds the previous group's unit here, because LeggeTitolo runs
                ' afterwards. A change to group 3 prints TotRibInc(0, 2). On the second pass
                ' NumProva was raised by one, so the last group k prints TotRibInc(0, k).
                PrintLine(Fl, "{\f1\fs18 Totale " & Unit_mis & "   " & SimbMon & "  " & Formatta(TotRibInc(0, NumProva - 1), "", "") & " \cell }")

                PrintLine(Fl, "\pard\plain \sl-260\slmult0\nowidctlpar\widctlpar\intbl\adjustright\fs20\lang1040\cgrid")
                PrintLine(Fl, "{ \cell \cell \cell \cell \row }")

                If vecchio = -1 Then
                    Exit For
                End If

TotRib:
                Dim TitoloEl As String = ""

                ' Fills TitoloEl and Unit_mis for this group. Unit_mis is kept for this group's
                ' total row later on.
                frmRiepilogo.LeggeTitolo(NumProva, TitoloEl, Unit_mis)

                PrintLine(Fl, "\pard\plain \sl-260\slmult0\nowidctlpar\widctlpar\intbl\adjustright\fs20\lang1040\cgrid\b")

                'controllo del bug elementi in spezzati
                TitoloEl = TitoloEl.Replace(Chr(160) & "/", Chr(160)).Trim
                ' Together with the line above, this leaves each non-breaking space followed by
                ' exactly one "/": "A"&Chr(160)&"/B"&Chr(160)&"C" becomes
                ' "A"&Chr(160)&"/B"&Chr(160)&"/C". The Trim in between strips edge spaces,
                ' non-breaking ones included, so no "/" is added at the ends.
                TitoloEl = TitoloEl.Replace(Chr(160), Chr(160) & "/")

                PrintLine(Fl, "{\f1\fs18 \cell " & Unit_mis & "\cell \cell \cell }")
                PrintLine(Fl, "{\f1\fs18 " & TitoloEl & "\cell \cell \cell \cell \cell \row }")

RigaVuota:
                PrintLine(Fl, "\pard\plain \sl-260\slmult0\nowidctlpar\widctlpar\intbl\adjustright\fs20\lang1040\cgrid")

                PrintLine(Fl, "{\f1\fs18\charscalex78 " & NPrez.ToString & "\cell " & Descrizione & Tratt & "\cell }")
                ' Later rows with the same number skip the title and total.
                vecchVoce = NumProva
                Descrizione = ""
                Dim PagLib As String = ""

                ' Cells 3 and 4 show NumSal and this row's PaginaLib entry only when NumSal is
                ' positive. The PaginaLib entry also needs NPrez within the array; otherwise the
                ' cells are empty.
                If NumSal > 0 Then
                    Descrizione = NumSal.ToString
                    If UBound(PaginaLib) >= NPrez Then
                        PagLib = PaginaLib(NPrez).ToString
                    End If
                End If
                PrintLine(Fl, "\pard\qc\sl-260\slmult0\nowidctlpar\widctlpar\intbl\adjustright ")
                PrintLine(Fl, "{\f1\fs18\charscalex90 " & Descrizione & "\cell " & PagLib & "\cell }")

                PrintLine(Fl, "\pard\qj\sl-200\slmult0\nowidctlpar\widctlpar\intbl\adjustright ")
                PrintLine(Fl, "{\f1\fs16\charscalex96 " & Trim(Prz) & "\cell }")
                PrintLine(Fl, "\pard \sl-260\slmult0\nowidctlpar\widctlpar\intbl\adjustright ")
                PrintLine(Fl, "{\f1\fs18\charscalex80 " & UniMis & "\cell }")

                PrintLine(Fl, "\pard\qr\sl-260\slmult0\nowidctlpar\widctlpar\intbl\adjustright ")
                ' Val reads a period as the decimal separator and stops at the first other
                ' character. Prezzo "12.5" and Quantita "4" give 50; with unit "%" the result is
                ' 0.5.
                Dim TotPrez As Double = Val(Prezzo) * Val(Quantita)
                'Nel caso di percentuale, cacolo opportuno
                If UniMis = "%" Then TotPrez = TotPrez / 100

                PrintLine(Fl, "{\f1\fs18\charscalex80 " & Quantita & "\cell " & Prezzo & "\cell " & Formatta(Val(TotPrez), "", "") & "\cell\row }")

                PrintLine(Fl, "\pard \nowidctlpar\widctlpar\intbl\adjustright ")
            Next
            ' Runs one more pass with vecchio = -1 to write the last group's total. The +1 makes
            ' the total index land on that group.
            If vecchio = 0 And lstQ.Count > 2 Then
                NumProva = NumProva + 1
                vecchio = -1
            Else
                Exit Do
            End If
        Loop
        FGrid.RowCount = 0
        frmQuantitàSal.ScriveQuantitàSal(0)

    End Sub

    ''' <summary>
    ''' Builds the summary RTF: page setup, a header table, the acts section, then the summary body
    ''' and the closing of the file.
    ''' </summary>
    Public Sub SommarioDOC()

        'crea il documento del sommario compattato direttamente
        'leggendo il file aperto specificato
        Dim fileno As Short       ' Declare variable.
        fileno = FreeFile()   ' Get unused file number.

        frmOpzioniStampe.AprePerWord(fileno)

        ' A value of -1 after AprePerWord leaves nothing to write to.
        If fileno = -1 Then Exit Sub

        BlocchiRTF(fileno, 1)
        BlocchiRTF(fileno, 2)

        ' A4 page in twips (11906 x 16838). \titlepg keeps the header below off the first page.
        PrintLine(fileno, "\paperw11906\paperh16838\margl1985\margr851\margt1021\margb1134\deftab709\widowctrl\ftnbj\aenddoc\hyphhotz283\hyphcaps0\formshade\viewkind1\viewscale100\pgbrdrhead\pgbrdrfoot\fet0\sectd\linex0\headery709\footery709\colsx709\endnhere\titlepg\sectdefaultcl")

        PrintLine(fileno, "{\header\pard\plain\nowidctlpar\widctlpar\adjustright\fs20\lang1040\cgrid")

        ' Right edges of the seven header cells, one for each of the seven labels written below.
        ' The integers become strings by implicit conversion.
        Dim CEl() As String = {550, 1130, 6000, 6600, 7847, 9094, 10341}
        Dim i As Short
        For i = 0 To UBound(CEl)
            PrintLine(fileno, "\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
            PrintLine(fileno, "\cellx" & CEl(i).ToString)
        Next

        PrintLine(fileno, "\pard\s15\qc\nowidctlpar\widctlpar\intbl\adjustright")
        PrintLine(fileno, "{\f1 N.\cell Reg.\cell}")
        PrintLine(fileno, "{\f1\fs18 INDICAZIONE DEI LAVORI\cell }")
        PrintLine(fileno, "{\f1 SAL\cell Quantità\cell Importi Sal\cell Totali\cell }")
        PrintLine(fileno, "{\f1\fs18 \row }")
        PrintLine(fileno, "\pard\plain \s16\li-284\ri-1278\sl-20\nowidctlpar\widctlpar\tqc\tx4819\tqr\tx9638\adjustright \fs20\lang1040\cgrid")
        ' The second "}" closes the \header group opened above.
        PrintLine(fileno, "{\par }}")

        frmStampaDocumenti.chTestata.Checked = True
        'fine header
        AttiRTF("som", fileno)

        ' The leading "}" ends a group left open before this point. A new section then begins with
        ' 851 and 284 twip side margins for the summary body.
        PrintLine(fileno, "}{\par\sect }")
        PrintLine(fileno, "\sectd \marglsxn851\margrsxn284\linex0\headery709\footery709\colsx709\endnhere\sectdefaultcl \pard\plain \s15\nowidctlpar\widctlpar\adjustright \f2\fs20\lang1040\cgrid")

        PrintLine(fileno, "\pard\plain \s16\li-284\ri-1278\sl-20\nowidctlpar\widctlpar\tqc\tx4819\tqr\tx9638\adjustright \fs20\lang1040\cgrid")
        PrintLine(fileno, "{\par }")

        scriveSOMMARIO(fileno)
        ChiudeRegistro(fileno, True)

        'pulizia file
        If CodiceFile <> CodiceCreato Then
            On Error Resume Next
            If CodiceFile <> "RIGO RISERVATO" Then
                System.IO.File.Delete(FileTemp)
            End If
        End If

    End Sub

End Module
