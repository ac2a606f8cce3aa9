' Writes the contract accounting register as an RTF file and then prints its closing totals.
' RegistroRTF opens the output, writes the page setup and a first-page header holding the title
' and a two-row column heading, and calls AttiRTF. It then starts a second section, has
' ScriveREGISTRO write the body, and hands the still-open file to ChiudeRegistro. ChiudeRegistro
' prints the totals, closes the last RTF groups and closes the file, so nothing may be written to
' Fl after it returns. Both routines read shared state: NumSal, TotalGen, TotSalPrecedenti,
' prcRibasso, vRibasso, offertaPrezzi and the print form's controls.
Partial Module CreaRTF

    Public Sub RegistroRTF()
        Dim Fl As Short

        Fl = FreeFile()
        frmOpzioniStampe.AprePerWord(Fl)
        ' A value of -1 in Fl after AprePerWord ends the export before anything is written.
        ' BlocchiRTF must be called with 1 and then 2 before the page and section settings.
        If Fl = -1 Then Exit Sub
        BlocchiRTF(Fl, 1)
        BlocchiRTF(Fl, 2)

        PrintLine(Fl, "\paperw11906\paperh16838\margl1985\margr851\margt1021\margb1134\deftab709\widowctrl\ftnbj\aenddoc\hyphhotz283\hyphcaps0\formshade\viewkind1\viewscale100\pgbrdrhead\pgbrdrfoot\fet0\sectd\linex0\headery709\footery709\colsx709\endnhere\titlepg\sectdefaultcl")
        ' This header group stays open until the "{\par }}" written after the heading table.
        PrintLine(Fl, "{\header \pard\plain \nowidctlpar\widctlpar\adjustright \fs20\lang1040\cgrid")
        Dim StrSAL As String

        ' A NumSal of 0 blanks the title, and that check comes after the final-statement check, so
        ' it wins. For example, NumSal 3 gives "...S.A.L. n. 3".
        StrSAL = "   Registro di Contabilità relativo al S.A.L. n. " & Format(NumSal)

        If frmStampaDocumenti.chFinale.Checked Then StrSAL = "   Registro di Contabilità relativo allo Stato Finale dei Lavori"
        If NumSal = 0 Then StrSAL = ""

        PrintLine(Fl, "{\b\i\f1 " & StrSAL & "\par }")


        'Write column headings.
        PrintLine(Fl, "\trowd \trgaph70\trrh421\trleft-142\trkeep\trbrdrt\brdrs\brdrw10 \trbrdrl\brdrs\brdrw10 \trbrdrb\brdrs\brdrw10 \trbrdrr\brdrs\brdrw10 \trbrdrh\brdrs\brdrw10 \trbrdrv\brdrs\brdrw10 \clvmgf\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb")
        PrintLine(Fl, "\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb ")
        PrintLine(Fl, "\cellx340\clvmgf\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb ")
        PrintLine(Fl, "\cellx1559\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb ")
        PrintLine(Fl, "\cellx2410\clvmgf\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb ")
        PrintLine(Fl, "\cellx6266\clvmgf\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb ")
        PrintLine(Fl, "\cellx7145\clvmgf\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb ")
        PrintLine(Fl, "\cellx8166\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb ")
        PrintLine(Fl, "\cellx10604\pard\plain \qc\sl-260\slmult0\nowidctlpar\widctlpar\intbl\adjustright \fs20\lang1040\cgrid")
        ' il resto non è \qc
        Dim Titolo As String
        Titolo = "Libretto"
        ' With NumSal 0 the third column is headed "computo" and the "N°" sub-heading below it is
        ' left blank.
        If NumSal = 0 Then Titolo = "computo"
        PrintLine(Fl, "{\f1\fs18 N.\cell }{\f1\fs24 Codice Articoli\cell }{\f1\fs18 " & Titolo & "\cell }\pard\plain")
        PrintLine(Fl, "\s4\qj\sl-260\slmult0\keepn\nowidctlpar\widctlpar\intbl\outlinelevel3\adjustright \f1\lang1040\cgrid Descrizione Lavori\cell \pard\plain \qc\sl-260\slmult0\nowidctlpar\widctlpar\intbl\adjustright \fs20\lang1040\cgrid ")
        PrintLine(Fl, "{\f1\fs24\expnd-2\expndtw-10 Unità di Misura \cell}")
        PrintLine(Fl, "{\f1\fs22 Quantità\cell }")
        PrintLine(Fl, "\pard\plain \s1\qc\sl-260\slmult0\keepn\nowidctlpar\widctlpar\intbl\outlinelevel0\adjustright \f1\lang1040\cgrid ")
        PrintLine(Fl, "{Prezzo\cell }")
        PrintLine(Fl, "\pard\plain\nowidctlpar\widctlpar\intbl\adjustright \fs20\lang1040\cgrid ")
        PrintLine(Fl, "{\f1\fs18 \row }")
        ' The second heading row splits two first-row cells. The one ending at 2410 becomes
        ' 1559–1956 and 1956–2410, and the Prezzo cell (8166–10604) becomes Unitario (8166–9357)
        ' and TOTALE (9357–10604).
        PrintLine(Fl, "\trowd \trgaph70\trrh260\trleft-142\trkeep\trbrdrt\brdrs\brdrw10 \trbrdrl\brdrs\brdrw10 \trbrdrb\brdrs\brdrw10 \trbrdrr\brdrs\brdrw10 \trbrdrh\brdrs\brdrw10 \trbrdrv")
        PrintLine(Fl, "\brdrs\brdrw10 \clvmrg\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb ")
        PrintLine(Fl, "\cellx340\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10\cltxlrtb ")
        PrintLine(Fl, "\cellx1559\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb ")
        PrintLine(Fl, "\cellx1956\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb ")
        PrintLine(Fl, "\cellx2410\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb ")
        PrintLine(Fl, "\cellx6266\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10\cltxlrtb ")
        PrintLine(Fl, "\cellx7145\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb ")
        PrintLine(Fl, "\cellx8166\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10\cltxlrtb ")
        PrintLine(Fl, "\cellx9357\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb ")
        PrintLine(Fl, "\cellx10604\pard \sl-260\slmult0\nowidctlpar\widctlpar\intbl\adjustright")
        PrintLine(Fl, "{\f1\fs18 \cell }{\f1\fs18\expnd-2\expndtw-10\cell }")
        PrintLine(Fl, "\pard \qc\sl-260\slmult0\nowidctlpar\widctlpar\intbl\adjustright")
        Dim Pag As String
        Pag = "N°"
        If NumSal = 0 Then Pag = ""
        PrintLine(Fl, "{\f1\fs18\expnd-2\expndtw-10 " & Pag & "\cell }")
        PrintLine(Fl, "{\f1\fs16\expnd-2\expndtw-10 Pag\cell }")

        PrintLine(Fl, "\pard \qj\sl-260\slmult0\nowidctlpar\widctlpar\intbl\adjustright")
        PrintLine(Fl, "{\f2\fs16\expnd-2\expndtw-10 \cell}")
        PrintLine(Fl, "\pard \qc\sl-260\slmult0\nowidctlpar\widctlpar\intbl\adjustright")
        PrintLine(Fl, "{\f1\fs16\expnd-2\expndtw-10 \cell }{\f1\fs16 \cell }")
        PrintLine(Fl, "{\f1\fs22 Unitario\cell TOTALE\cell }")
        PrintLine(Fl, "\pard \nowidctlpar\widctlpar\intbl\adjustright")
        PrintLine(Fl, "{\f1\fs18 \row }")

        PrintLine(Fl, "\pard\plain \s16\li-284\ri-1278\sl-20\nowidctlpar\widctlpar\tqc\tx4819\tqr\tx9638\adjustright \fs20\lang1040\cgrid")
        PrintLine(Fl, "{\par }}")

        ' Leaves the heading option checked on the form from here on, before AttiRTF writes its
        ' part.
        frmStampaDocumenti.chTestata.Checked = True
        AttiRTF("reg", Fl)

        ' Closes one still-open group and ends the first section. The section written next has its
        ' own margins for the body.
        PrintLine(Fl, "}{\par\sect }")

        PrintLine(Fl, "\sectd \marglsxn851\margrsxn284\linex0\headery709\footery709\colsx709\endnhere\sectdefaultcl \pard\plain \s15\nowidctlpar\widctlpar\adjustright \f2\fs20\lang1040\cgrid")
        'spazio di testo iniziale
        PrintLine(Fl, "\pard\plain \s16\li-284\ri-1278\sl-20\nowidctlpar\widctlpar\tqc\tx4819\tqr\tx9638\adjustright \fs20\lang1040\cgrid")
        PrintLine(Fl, "{\par }")

        ScriveREGISTRO(Fl)
        ChiudeRegistro(Fl)

        ' The temporary file is deleted only when CodiceFile differs from CodiceCreato and is not
        ' "RIGO RISERVATO". On Error Resume Next keeps a failed Kill silent.
        If CodiceFile <> CodiceCreato Then
            On Error Resume Next
            If CodiceFile <> "RIGO RISERVATO" Then
                Kill(FileTemp)
            End If
        End If

    End Sub

    ''' <summary>
    ''' When Sommario is True, the previous-SAL lines are skipped. In the ribasso branch it prints
    ''' IMPORTO NETTO and the signatures, then closes the file and returns early.
    ''' </summary>
    Public Sub ChiudeRegistro(ByVal Fl As Short, Optional ByVal Sommario As Boolean = False)
        Dim Passa As String
        Dim TotLiquidati As Double, Nonriscosso As Double, Tot As Double

        Passa = ""
        Dim TotRibasso As String
        Tot = TotalGen(0)
        ' Tab stops at 8380 and a right tab at 10300 put the currency symbol and the amount in two
        ' aligned columns on each total line.
        PrintLine(Fl, "\pard \s15\li300\ri-427\nowidctlpar\widctlpar\tx8380\tqr\tx10300\adjustright ")
        If NumSal = 0 Then
            TotRibasso = "Totale"
        Else
            TotRibasso = "Importo dei Lavori Eseguiti"
        End If
        If NumSal > 1 And Sommario = False Then
            TotRibasso = TotRibasso & " in questo SAL"
        End If
        PrintLine(Fl, "\pard\s15\li301\ri465\nowidctlpar\widctlpar\tx8380\tqr\tx10300\adjustright")
        PrintLine(Fl, "{\par\b\f1 " & TotRibasso & "\tab " & SimbMon & "\tab " & Formatta(Tot) & "}")


        ' From the second SAL on, the amount already paid is added so Tot becomes cumulative. For
        ' example, TotalGen(0) 5000 plus TotSalPrecedenti(0) 20000 gives 25000.
        If NumSal > 1 And Not Sommario Then
            PrintLine(Fl, "\par Importo già liquidato\tab " & SimbMon & "\tab " & Formatta(TotSalPrecedenti(0)))
            PrintLine(Fl, "\par \tab \tab ================")
            PrintLine(Fl, "\pard\s15\li301\ri465\nowidctlpar\widctlpar\tx8380\tqr\tx10300\adjustright")
            Tot += TotSalPrecedenti(0)
            PrintLine(Fl, "{\par\b\f1 Ammontare complessivo dei Lavori\tab " & SimbMon & "\tab " & Formatta(Tot))
        End If


        ' IncrementiGlobali receives Tot before Base captures it, and Base is the amount the
        ' ribasso percentage and the later offer-price deduction work from.
        IncrementiGlobali(Tot, Fl)

        'Print base RIBASSO - AUMENTO
        Dim Base As Double
        Base = Tot
        ScriveIncidenze(Base, Fl, 0, "reg")

        ' With offertaPrezzi set, no ribasso or aumento line and no net amount are printed, and
        ' Tot stays as it is here.
        If Not offertaPrezzi Then
            If prcRibasso < 0 Then
                Passa = "Ribasso "
            Else
                Passa = "Aumento "
            End If
            If NumSal >= 0 Then
                TotRibasso = ""
                If prcRibasso <> 0 Then
                    ' A negative prcRibasso is labelled a discount, and the sign carries into
                    ' vRibasso. For example, Base 25000 and prcRibasso -12.5 give vRibasso -3125,
                    ' printed as "(12.500%)", and Tot 21875.
                    vRibasso = Base * prcRibasso / 100
                    Passa = Passa & "contrattuale (" & Math.Abs(prcRibasso).ToString("0.000", nfi) & "%) "
                    PrintLine(Fl, "\par " & Passa & "\tab " & SimbMon & "\tab " & Formatta(vRibasso))
                End If
                PrintLine(Fl, "\par \tab \tab ================")
                CompattaLire(TotRibasso)
                Tot += vRibasso

                ' This early exit writes its own closing braces and closes the file, so the lines
                ' for payments received and issued certificates never run for a summary.
                If Sommario Then
                    PrintLine(Fl, "{\par\b\f1 IMPORTO NETTO\tab " & SimbMon & "\tab " & Formatta(Tot) & "\par}")
                    FirmeProfessionisti("Reg", Fl)
                    PrintLine(Fl, "}}")
                    FileClose(Fl)
                    Exit Sub
                End If

                If NumSal = 0 Then
                    ' With NumSal 0 this line also closes the paragraph group with the extra
                    ' brace. From SAL 1 on, the same amount is labelled as the sum to be paid.
                    PrintLine(Fl, "{\par\b\f1 IMPORTO NETTO\tab " & SimbMon & "\tab " & Formatta(Tot) & "\par}}")
                Else
                    Passa = "Importo da liquidare"
                    If NumSal > 1 Then Passa = Passa & " per questo Sal"
                    PrintLine(Fl, "\par " & Passa & "\tab " & SimbMon & "\tab " & Formatta(Tot))
                End If

            End If

        End If


        If NumSal > 1 Then
            ' The amount received to deduct is the paid total plus the unpaid total read from the
            ' issued SALs. For example, 21875 minus 18000 leaves 3875.
            LeggeSalEmessi(Nothing, TotLiquidati, Nothing, Nonriscosso)
            TotLiquidati += Nonriscosso
            PrintLine(Fl, "\par A detrarre gli acconti ricevuti\tab " & SimbMon & "\tab " & Formatta(TotLiquidati))
            PrintLine(Fl, "\par \tab \tab ================")
            If offertaPrezzi Then
                ' With offer prices, the remainder comes from Base because Tot was never reduced
                ' by a ribasso in that case.
                Tot = Base - TotLiquidati
            Else
                Tot -= TotLiquidati
            End If

            PrintLine(Fl, "\par Restano da liquidare\tab " & SimbMon & "\tab " & Formatta(Tot))
        End If


        If NumSal > 0 Then
            Passa = "E' STATO EMESSO CERTIFICATO DI PAGAMENTO "
            ' The sentence names the final statement instead of a payment certificate when the
            ' final option is checked. Both use the SAL date shown on the form.
            If frmStampaDocumenti.chFinale.Checked Then Passa = "E' STATO EMESSO STATO FINALE DEI LAVORI "
            PrintLine(Fl, "\par\par " & Passa & "IN DATA " & frmStampaDocumenti.lbDataSal.Text)
            PrintLine(Fl, "\par\par}")
            PrintLine(Fl, "{\b\f1 Data: " & frmStampaDocumenti.lbDataSal.Text & "\par\par}")
            FirmeProfessionisti("Reg", Fl)
        End If

        ' Closes the remaining groups of the document. The file number is released here, so the
        ' caller must not write to Fl afterwards.
        PrintLine(Fl, "}}")
        FileClose(Fl)
    End Sub

End Module
