' Writes the closing parts of an RTF works-progress document to an already open file number.
' ChiudeSAL prints the amount of work done and any contractual discount or increase, then either
' signature blocks or, on the final certificate, the deductions of prior payments and the
' remaining net credit. It then closes the RTF groups and the file. ImportiRTF prints the base,
' safety, labour, discount and contract amounts, and repeats them for an official variant when one
' is set.
Imports System.Data.OleDb

Partial Module CreaRTF

    ''' <summary>
    ''' Must be the last writer on Fl: it appends the closing braces and calls FileClose.
    ''' </summary>
    Public Sub ChiudeSAL(ByVal Fl As Short)
        Dim precedenti, impRibasso As Double
        Dim Imp As String
        Dim S As String
        Dim vv As Double

        ' Cumulative gross amount: previous certificates' total plus the current general total.
        precedenti = TotSalPrecedenti(0) + TotalGen(0)
        impRibasso = precedenti
        Imp = ""

        PrintLine(Fl, "\pard\s15\ql\li300\ri706\widctlpar\tqr\tx8080\tqr\tx10065\faauto\adjustright\rin706\lin300\itap0\pararsid5196956")
        S = "Ribasso "
        If prcRibasso > 0 Then S = "Aumento "
        ' Documents whose Comp is "articolo21" skip the discount section and print a percentage
        ' line instead.
        If Comp <> "articolo21" Then
            PrintLine(Fl, "{\par\b\f1 Importo dei Lavori Eseguiti come da Registro di Contabilità\tab " & SimbMon & "\tab " & Formatta(impRibasso, "", "") & "}")
            PrintLine(Fl, "{\par\f1\fs16 (Calcolato sulle singole misurazioni e non sulle quantità totali indicate nel S.A.L.)}")
            If offertaPrezzi Then
                ScriveIncidenze(impRibasso, Fl, 0, "")
            Else
                ScriveIncrementi(Fl, 0)
                ' When prices are not offered, the increment is applied first, and both the
                ' printed base and the later net use the incremented amount.
                impRibasso = ConIncremento(impRibasso, True)
                precedenti = impRibasso
                ScriveIncidenze(impRibasso, Fl, 0, "")
                If NumSal >= 0 Then
                    Imp = ""
                    ' A Double used as a condition, so any nonzero percentage prints the line. For
                    ' example, 10000 at -12.5 gives vv = -1250 and the label "Ribasso contrattuale
                    ' (12.500%)".
                    If prcRibasso Then
                        vv = impRibasso * prcRibasso / 100
                        Imp = Formatta(vv, "", "")
                        S = S & "contrattuale (" & Math.Abs(prcRibasso).ToString("0.000", nfi) & "%) "
                        PrintLine(Fl, "{\par\f1 " & S & "\tab " & SimbMon & "\tab " & Imp & "}")
                        PrintLine(Fl, "\par \tab \tab ================")
                        ' The net adds back the amount parsed from the printed Imp text rather
                        ' than vv, so the net is built from the same figure that was printed.
                        PrintLine(Fl, "{\par\b\f1 IMPORTO NETTO\tab " & SimbMon & "\tab " & Formatta(precedenti + Val(CompattaMoneta(Imp)), "", "") & "}")
                    End If
                End If
            End If
        Else
            PrintLine(Fl, "{\par\b\f1 Sommano\tab " & SimbMon & "\tab " & Imp & "}")
            PrintLine(Fl, "{\par\b\f1 Importo Complessivo dei Lavori\tab " & SimbMon & "\tab " & Formatta(precedenti, "", "") & "\par}")
            CompattaLire(Imp)
            CompattaLire(S)
            ' Percentage of impRibasso over precedenti, with three decimals.
            S = Format(impRibasso / precedenti * 100, "0.000") & "%"
            PrintLine(Fl, "{\par\b\ul\f1 Incidenza percentuale = " & S)
        End If
        PrintLine(Fl, "\par\par")
        If NumSal = 0 Then
            FirmeProfessionisti("S0", Fl)
        Else
            Dim Ris As New DataGridView
            Dim Importo As Double
            Dim antResiduo As Double

            ' Fills Ris with the issued certificates (column 2 amount, column 3 date), and sets
            ' Importo and antResiduo.
            LeggeSalEmessi(Ris, Importo, Nothing, antResiduo)
            If Not frmStampaDocumenti.chFinale.Checked Then
                PrintLine(Fl, "{\f1\par Data: " & frmStampaDocumenti.lbDataSal.Text & "\par\par}")
                FirmeProfessionisti("S1", Fl)
            Else
                PrintLine(Fl, "\pard\s15\li300\ri706\widctlpar\tqr\tx1701\tx1843\tx5812\tqr\tx7938\adjustright")
                PrintLine(Fl, "{\b\f1 A DEDURRE gli acconti corrisposti: \par }")
                ' The third "¥"-separated field of dCertificato is taken as the advance amount.
                ' Only the part exceeding antResiduo is deducted and added to the total.
                S = dCertificato.Split("¥"c)(2)
                CompattaLire(S)
                vv = Val(S) - antResiduo
                PrintLine(Fl, "{\f1 ")
                If vv > 0 Then
                    PrintLine(Fl, "\b\f1 - Anticipazione residua\tab " & SimbMon & "\tab " & Formatta(vv, "", "") & "\par")
                    Importo += vv
                End If

                ' Lists certificates 1 to NumSal-1, the earlier ones only, so the current
                ' certificate is never deducted from itself.
                For sal As Short = 0 To NumSal - 2
                    PrintLine(Fl, ("- Certificato n.\tab " & Format(sal + 1) & " in data  ") + Ris(3, sal).Value)
                    PrintLine(Fl, ("\tab " & SimbMon & "\tab ") + Ris(2, sal).Value + "\par")
                Next
                PrintLine(Fl, "}{\b\f1\tab\tab\tab\tab ================== \par }")
                PrintLine(Fl, "\pard\s15\li300\ri706\widctlpar\tqr\tx8080\tqr\tx10065\adjustright")
                PrintLine(Fl, "{\b\f1 Per un totale di\tab " & SimbMon & "\tab " & Formatta(Importo, "", ""))
                ' With offered prices, impRibasso still holds the gross cumulative amount here, so
                ' the credit is gross minus deductions. Otherwise the discount amount is added
                ' back in before subtracting.
                If offertaPrezzi Then
                    impRibasso -= Importo
                Else
                    impRibasso = precedenti + Val(CompattaMoneta(Imp)) - Importo
                End If
                PrintLine(Fl, "\par Per cui resta il credito netto dell'Impresa di\tab " & SimbMon & "\tab " & Formatta(impRibasso, "", ""))
                PrintLine(Fl, "\par\par }")
                PrintLine(Fl, "{\b\f1\par Data: " & frmStampaDocumenti.lbDataSal.Text & "\par\par}")
                FirmeProfessionisti("S2", Fl)
            End If
        End If
        ' Closes the open RTF groups before the file is closed; nothing can be written to Fl
        ' afterwards.
        PrintLine(Fl, "}}}")
        FileClose(Fl)
    End Sub
    ''' <summary>
    ''' Li indents the heading Ln, and Li2 sets the indent for the dotted-leader amount lines.
    ''' </summary>
    Public Sub ImportiRTF(ByVal Fl As Short, ByVal Li As String, ByVal Li2 As String, ByVal Flag As String, ByVal Ln As String)
        Dim Imp As Double
        Dim S As String, Importo As String
        Dim Importo2 As Double

        PrintLine(Fl, "\pard\s15" & Li & "\ri-2\nowidctlpar\widctlpar\adjustright ")
        PrintLine(Fl, "{\f1\fs22 " & Ln & "\par}")
        PrintLine(Fl, "\pard\s15" & Li2 & "\ri565\nowidctlpar\widctlpar\tldot\tx6600\tqr\tx8238\adjustright")

        Importo = ""
        ' Called with an empty name for the main project; Imp and Importo2 are then printed as the
        ' base and contract amounts.
        ImportiProgettoVariante(Imp, Importo2, Importo)
        PrintLine(Fl, "{\f1 Importo dei Lavori a Base d'Asta\tab " & SimbMon & "\tab " & Formatta(Imp, "", "") & " \par }")
        If offertaPrezzi Then PrintLine(Fl, "{\f1 Importo dei Lavori con Offerta Prezzi\tab " & SimbMon & "\tab " & Formatta(Imp, "", "") & " \par }")
        ' Builds the suffix of the contract label. For example, with both safety and labour costs
        ' it becomes "compreso Sicurezza e Mano d'Opera", with only labour "compreso Mano
        ' d'Opera", and with neither it is cleared.
        Importo = "compreso"
        If vSicurezza > 0 Then
            PrintLine(Fl, "{\f1\ Importo Oneri di Sicurezza\tab " & SimbMon & "\tab " & Formatta(vSicurezza, "", "") & " \par }")
            Importo = Importo + " Sicurezza"
        End If
        If vManoDopera > 0 Then
            PrintLine(Fl, "{\f1\ Importo Costo Mano d'Opera\tab " & SimbMon & "\tab " & Formatta(vManoDopera, "", "") & " \par }")
            If Importo = "compreso" Then
                Importo = Importo & " Mano d'Opera"
            Else
                Importo = Importo & " e Mano d'Opera"
            End If
        End If
        ' The portion subject to discount is shown only for a discount, e.g. 100000 - 3000 - 20000
        ' = 77000.
        If prcRibasso < 0 Then
            PrintLine(Fl, "{\f1 Importo soggetto a ribasso \tab " & SimbMon & "\tab " & Formatta(Imp - vSicurezza - vManoDopera, "", "") & " \par }")
        End If
        S = "Aumento Contrattuale = "
        If prcRibasso < 0 Then S = "Ribasso Contrattuale = "
        ' Any nonzero percentage prints the line: negative values are labelled Ribasso, positive
        ' ones Aumento, always shown as an absolute value with three decimals.
        If prcRibasso Then
            PrintLine(Fl, "{\f1 " & S & Math.Abs(prcRibasso).ToString("0.000", nfi) & "%\tab " & SimbMon & "\tab " & Formatta(vRibasso, "", "") & " \par }")
        End If
        If Importo = "compreso" Then Importo = ""
        PrintLine(Fl, "{\f1 Importo di Contratto " & Importo & "\tab " & SimbMon & "\tab " & Formatta(Importo2, "", "") & " \par }")
        ' For a named official variant, the same block is repeated with the variant's amounts, and
        ' the label suffix is rebuilt from scratch.
        If VarianteUfficiale <> "" Then
            ImportiProgettoVariante(Imp, Importo2, VarianteUfficiale)
            PrintLine(Fl, "{\f1\par Importo Perizia di Variante\tab " & SimbMon & "\tab " & Formatta(Imp, "", "") & " \par }")
            Importo = "compreso"
            If vSicurezza > 0 Then
                PrintLine(Fl, "{\f1\ Importo Oneri di Sicurezza\tab " & SimbMon & "\tab " & Formatta(vSicurezza, "", "") & " \par }")
                Importo = Importo & " Sicurezza"
            End If
            If vManoDopera > 0 Then
                PrintLine(Fl, "{\f1\ Importo Costo Mano d'Opera\tab " & SimbMon & "\tab " & Formatta(vManoDopera, "", "") & " \par }")
                If Importo = "compreso" Then
                    Importo = Importo & " Mano d'Opera"
                Else
                    Importo = Importo & " e Mano d'Opera"
                End If
            End If
            If prcRibasso < 0 Then
                PrintLine(Fl, "{\f1 Importo soggetto a ribasso \tab " & SimbMon & "\tab " & Formatta(Imp - vSicurezza - vManoDopera, "", "") & " \par }")
            End If
            S = "Aumento Contrattuale = "
            If prcRibasso < 0 Then S = "Ribasso Contrattuale = "
            If prcRibasso Then
                PrintLine(Fl, "{\f1 " & S & Math.Abs(prcRibasso).ToString("0.000", nfi) & "%\tab " & SimbMon & "\tab " & Formatta(vRibasso, "", "") & " \par }")
            End If
            If Importo = "compreso" Then Importo = ""
            PrintLine(Fl, "{\f1 Importo Netto di Variante " & Importo & "\tab " & SimbMon & "\tab " & Formatta(Importo2, "", "") & " \par }")
        End If
    End Sub
End Module
