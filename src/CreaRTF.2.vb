' Writes table rows of an RTF document, through PrintLine on an open file number, for either an
' estimate (TipoStampa "sComputo") or a measurement book ("sLibretto"). Avz is a shared running
' height of the current page. RiepilogoCapitoliSub and RigoSomma add to it, and RigoSomma starts a
' new page once Avz passes 24.2, calling RigoIntestazione, which increments Pag and prints the
' column headers. PrezzoComputo wraps an item description with a hidden TextBox, drops its middle
' lines, and returns the shortened text for the row writers. RiepilogoCapitoliSub needs a Flag 2
' call to load a chapter total into its ByRef strings before a Flag 1 call prints them.
Partial Module CreaRTF
    
    Private Sub RiepilogoCapitoliSub(ByVal Fl As Short, ByVal S As Short, ByVal I As Short, ByRef A As String, ByRef B As String, ByRef C As String, ByRef D As String, ByRef M As String, ByRef T1 As Double, ByRef T2 As Double, ByRef printTot As Boolean, ByVal Flag As Short, ByRef Avz As Double)
        
        ' Flag 2 only fills A, D, M and printTot. Flag 1 writes the row, then clears M and
        ' printTot so a total is printed in bold only once.
        Select Case Flag
            Case 1
                PrintLine(Fl, "\pard\plain\s15\qc\li0\ri0\widctlpar\intbl\tqr\tx10603\faauto\adjustright\rin0\lin0\f2\fs20\lang1040\langfe1040\cgrid\langnp1040\langfenp1040 ")
                PrintLine(Fl, "{\f1\fs18 " & B & "\cell }")
                PrintLine(Fl, "\pard\s15\ql\li0\ri0\widctlpar\intbl\tqr\tx10603\faauto\adjustright\rin0\lin0 ")
                PrintLine(Fl, "{\b\f1\fs18 " & C & "\cell }")
                PrintLine(Fl, D & "\cell }")
                PrintLine(Fl, "\pard \s15\qr\li0\ri0\widctlpar\intbl\tqr\tx10603\faauto\adjustright\rin0\lin0 ")
                If printTot Then
                    PrintLine(Fl, "{\b\f1\fs18 " & M & "\cell }")
                Else
                    PrintLine(Fl, "{\f1\fs18 " & M & "\cell }")
                End If
                PrintLine(Fl, "{\row }")
                M = ""
                printTot = False
                ' Each row adds 0.42 to the page height. A description containing "\par" counts as
                ' one extra line, however many breaks it has.
                Avz += 0.42
                'additonal for <par
                If InStr(D, "\par") <> 0 Then Avz += 0.42
            Case 2
                D = Tit(S - 1, I)
                Dim N As Short
                Dim ImpT As Double
                ' I = 0 uses the T2 accumulator, otherwise T1. The one used is zeroed so the next
                ' chapter starts from zero.
                If I = 0 Then
                    ImpT = T2
                    T2 = 0
                Else
                    ImpT = T1
                    T1 = 0
                End If
                M = Formatta(ImpT, "", "")
                Dim L As Short = Len(D)
                ' Leading "\~" pairs are scanned two characters at a time, and N stops at the
                ' first other pair. For example, D = "\~\~Scavi" gives N = 5, A = "\~\~" and D =
                ' "Scavi". Any "\~" left inside D is then removed.
                For N = 1 To L Step 2
                    If Mid(D, N, 2) <> "\~" Then Exit For
                Next
                A = Left(D, N - 1)
                D = Mid(D, N)
                D = Replace(D, "\~", "")
                A += "Tot. "
                printTot = True
        End Select
    End Sub
    Private Sub RigoAutore(ByVal Fl As Short)
        Dim RG As String = RigoGiù
        ' The separator is added only when RigoGiù is not empty.
        If RG <> "" Then RG += " - "
        PrintLine(Fl, "{\f1\fs14 " & RG & "Program CompWord by Ing. Marco Bianchi - Esempio (www.studiobianchi.example) }")
    End Sub
    Private Sub RigoSomma(ByVal Fl As Short, ByRef Avz As Double, ByVal qNegativa As Single, ByVal Iy As Short)
        Dim A As String = ""
        Dim B As String = ""
        Dim C As String = ""
        Dim R As String = ""
        Dim U As String
        Dim v As Double = 0
        Dim J As Short = 0
        
        PrintLine(Fl, "\trowd")
        PrintLine(Fl, "\trgaph70\trrh-260\trkeep\trbrdrt\brdrs\brdrw10\trbrdrl\brdrs\brdrw10\trbrdrb\brdrs\brdrw10\trbrdrr\brdrs\brdrw10\trbrdrh\brdrs\brdrw10\trbrdrv\brdrs\brdrw10")
        ' Cell right edges are in twips. The Libretto row has six cells instead of seven.
        Dim X() As String = {505, 4474, 6246, 7167, 8301, 9435, 10711}
        If TipoStampa = "sLibretto" Then X = {765, 1270, 7081, 8073, 9207, 10341}
        
        Dim RigoTot As Single

        For J = 0 To X.Length - 1
            A = "\clvertalb"

            ' Borders are drawn only with the grid option checked. The first cell (the first two
            ' in Libretto) has no top border.
            If frmStampaDocumenti.chGriglia.Checked Then
                If TipoStampa = "sComputo" Then
                    Select Case J
                        Case 0
                            A += "\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb"
                        Case 1 To X.Length - 1
                            A += "\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb"
                    End Select
                Else

                    Select Case J
                        Case 0, 1
                            A += "\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb"
                        Case 2 To UBound(X)
                            A += "\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb"
                    End Select
                End If
            End If
            PrintLine(Fl, A)
            PrintLine(Fl, "\cellx" & X(J).ToString)
        Next
        A = "Sommano"

        ' Iy is 1-based here, so the grid row is Iy - 1. Column 7 holds the quantity.
        RigoTot = Val(GrRiepiloghi(7, Iy - 1).Value)

        ' PrezzoUnitario also returns the price kind in C. "Acorpo" drops the "Sommano" label and
        ' shows "Prezzo a Corpo" instead.
        R = frmFoglioLavoro.PrezzoUnitario(Iy - 1, "", Nothing, C, False)
        If C = "Acorpo" Then
            A = ""
            C = "Prezzo a Corpo"
        End If
        ' In offer mode the part after the first "/" of the price string is used.
        If TipoFile("") = "progetto" And frmFoglioLavoro.chOfferta.Checked Then R = R.Split("/")(1)
        If TipoFile("") <> "progetto" And offertaPrezzi Then R = R.Split("/")(1)

        PrintLine(Fl, "\pard \s15\qr \li0\ri0\sl-220\slmult0\widctlpar\intbl\faauto\adjustright\rin0\lin0")
        PrintLine(Fl, "{\i\f1\fs18\cell \cell " & A & "\cell }")

        Dim Ris As Double
        If TipoStampa = "sComputo" Then
            A = C
            If C = "%%" Then A = "%"
            PrintLine(Fl, "{\f1\charscalex85 " & A & "\cell}")
            B = GrRiepiloghi(7, Iy - 1).Value
            A = B
            If C = "Prezzo a Corpo" And Val(B) = 1 Then A = ""
            PrintLine(Fl, "{\b\f1\fs18\charscalex85 " & A & "\cell }")
            ' "%%" items are percentages. For example, R = 12 and B = 50 give 12 × 50 / 100 = 6.
            If C = "%%" Then
                Ris = Val(R) * Val(B) / 100
                B = Formatta(Ris, "", "")
            Else
                Ris = Val(R) * Val(B)
                B = Formatta(Ris, "", "")
            End If
            ' B, after CompattaLire, is what gets added to both RiportoP and RiportoG.
            CompattaLire(B)
            RiportoP += Val(B)
            RiportoG += Val(B)
            ' The global nDEuro is set to 3 only while the unit price of a "%" item is formatted,
            ' then restored so later amounts keep the normal decimals.
            Dim decP As Short = nDEuro
            If GrRiepiloghi(6, Iy - 1).Value = "%" Then nDEuro = 3
            Ris = Val(R)
            A = Formatta(Ris, "", "")
            nDEuro = decP
            ' A lump sum whose amount equals its price shows no unit price.
            If C = "Prezzo a Corpo" And B = R Then A = ""
            If frmStampaDocumenti.chOmettiPrezzi.Checked Then A = ""
            PrintLine(Fl, "{\f1\fs18\charscalex80 " & A & "\cell}")
            ' The amount cell adds PgI(Iy - 1, -1) to the computed amount.
            Ris = Val(B) + PgI(Iy - 1, -1)
            A = Formatta(Ris, "", "")
            If frmStampaDocumenti.chOmettiPrezzi.Checked Then A = ""
            PrintLine(Fl, "{\b\f1\fs18\charscalex93 " & A & "\cell }")
        Else
            ' Libretto rows add a positive qNegativa to the total. Zero values are left blank, as
            ' is a total whose text equals sDecim.
            If qNegativa > 0 Then RigoTot += qNegativa
            PrintLine(Fl, "{\f1\charscalex85 " & C & "\cell}")
            Ris = Val(qNegativa)
            A = Ris.ToString(sDecim, nfi)
            If qNegativa = 0 Then A = ""
            PrintLine(Fl, "{\b\f1\fs18\charscalex85 " & A & "\cell }")

            Ris = Val(RigoTot)
            A = Ris.ToString(sDecim, nfi)
            If A = sDecim Or RigoTot = 0 Then A = ""
            PrintLine(Fl, "{\b\f1\fs18\charscalex85 " & A & "\cell }")
        End If

        PrintLine(Fl, "\pard\plain \nowidctlpar\widctlpar\intbl\adjustright \fs20\lang1040\cgrid")
        PrintLine(Fl, "{\f1 \row }")

        ' A total row adds 0.456. Past 24.2 the page is padded, closed with RigoFinale, Avz is
        ' reset and a new header is printed.
        Avz = Avz + 0.456
        If Avz > 24.2 Then
            RighiVuoti(Fl, Avz)
            RigoFinale(Fl, 0, "")
            Avz = 0
            RigoIntestazione(Fl)
        End If

    End Sub
    Sub PrezzoComputo(ByRef L As List(Of String), ByVal Iy As Short, ByRef Testo As String, Optional ByRef DataLibretto As String = "", Optional ByVal I1 As Short = 0, Optional ByVal I2 As Short = 0)
        Dim LA() As String = {}
        Dim B, Y, U, Indi, PP As String
        B = ""
        Y = ""
        U = "" : Indi = ""
        PP = ""
        Dim J As Short
        Dim A As Short

        ' The part of Testo before the first "¥" is the wrap width, and 270 is used when it is
        ' zero or not numeric.
        A = Val(Testo.Split("¥")(0))
        If A = 0 Then
            A = 270
        End If
        J = Testo.IndexOf("¥")
        If J > -1 Then Testo = Testo.Substring(J + 1)
        ' I1 and I2 are the lines kept at the top and bottom. With no index, the whole-article
        ' option or the omit-code option, I1 = 32767 and I2 = 0, so nothing is trimmed.
        If I1 = 0 Then
            I1 = Val(frmStampaDocumenti.txtRighi1.Text)
            I2 = Val(frmStampaDocumenti.txtRighi2.Text)
            If Indice = "" Or frmStampaDocumenti.optArticoloTutto.Checked Or frmStampaDocumenti.chOmettiCodice.Checked Then
                I1 = 32767
                I2 = 0
            End If
        End If
        ' With another "¥" in Testo, the index, unit, price and description come from its fields.
        ' Otherwise they come from grid row Iy, which is 0-based here, unlike in RigoSomma.
        If Testo.Contains("¥") Then
            Indi = Testo.Split("¥")(0)
            B = Testo.Split("¥")(1)
            U = Testo.Split("¥")(2)
            Y = Testo.Split("¥")(3)
            Testo = ""
        Else
            B = GrRiepiloghi(6, Iy).Value
            DataLibretto = GrRiepiloghi(13, Iy).Value

            U = Val(frmFoglioLavoro.PrezzoUnitario(Iy, "", Nothing, "", False))
            Indice = GrRiepiloghi(16, Iy).Value
            Indi = GrRiepiloghi(2, Iy).Value
            Y = GrRiepiloghi(14, Iy).Value
            PP = GrRiepiloghi(15, Iy).Value
            ' A non-empty column 15 replaces the column 14 description.
            If PP <> "" Then Y = PP
        End If
        Dim X, Ind As String
        Ind = ""
        X = ""
        Y = Y.Trim
        ' A trailing "cam" in any case is stripped and returned as "CAM" in front of the result.
        If Y.ToLower.EndsWith("cam") Then
            Y = Y.Substring(0, Y.Length - 3)
            Ind = "CAM"
        End If
        Y = Y.Replace("¶", ". ")
        Y = Y.Replace(".. ", ". ")
        ' For "%" items, X is filled by PrezzoUnitario. The reference line takes the text after
        ' its first "i" and before its first "%".
        If B = "%" Then
            PP = GrRiepiloghi(17, Iy).Value
            frmFoglioLavoro.PrezzoUnitario(Iy, X, Nothing, "", False)
            X = "Prezzo Art. " & PP & " (" & X.Split("i")(1).Trim & ") al " & X.Split("%")(0) & "%"
        End If

        PP = "Arial"
        Y = Y.Trim
        While True
            Y = Y.Replace("¶¶", "¶")
            If Not Y.Contains("¶¶") Then Exit While
        End While
        ' The TextBox, set to the font from Fonte and width A, lets GetTextBoxLines return the
        ' lines exactly as they would wrap on screen.
        Using Tb As New System.Windows.Forms.TextBox()
            Fonte(0, 8, 0, 0, 0)
            Tb.Multiline = True
            Tb.Width = A
            Tb.Font = Fnt
            Tb.Text = Y
            L = GetTextBoxLines(Tb)
            If L.Count > I1 + I2 Then
                For J = 0 To L.Count - 1
                    If J > L.Count - 1 Then Exit For
                    If J > I1 - 1 And J < L.Count - (I2) Then
                        L.RemoveAt(J)
                        J -= 1
                    End If
                Next

                ' The last kept top line loses four characters and gets " ..." appended. The lines
                ' are rejoined with "\par ", and Substring(5) drops the leading one.
                B = L(I1 - 1)
                If B.Length > 4 Then B = B.Substring(0, B.Length - 4)
                L(I1 - 1) = B & " ..."
                Y = ""
                For J = 0 To L.Count - 1
                    Y &= "\par " & L(J)
                Next
                Y = Y.Substring(5)
            End If
        End Using
        ' The percentage reference line goes into both the text and the line list.
        If X <> "" Then
            Y &= "\par " & X
            L.Add(X)
        End If
        ' The result is "Ind¥Y", and L returns the wrapped lines by reference.
        Testo = Ind & "¥" & Y
    End Sub
    Private Sub RigoIntestazione(ByVal Fl As Short)
        Pag += 1
        ' Tab stops differ by print type, so the page number lines up with each table's right
        ' edge.
        If TipoStampa = "sComputo" Then
            PrintLine(Fl, "\pard\plain\s15\nowidctlpar\widctlpar\tx426\tx9500\tqr\tx10348\adjustright\f2\fs20\lang1040\cgrid")
        Else
            PrintLine(Fl, "\pard\plain\s15\nowidctlpar\widctlpar\tx426\tx9300\tqr\tx10150\adjustright\f2\fs20\lang1040\cgrid")
        End If
        Dim RS As String = RigoSopra
        ' The Libretto heading replaces RigoSopra with the progress number.
        If TipoStampa = "sLibretto" Then RS = "Libretto delle Misure " & NumSal.ToString & "° S.A.L."
        PrintLine(Fl, "{\f1\fs18 \tab " & RS & "\tab pag.\tab " & Format(Pag, "") & "\par}")

        PrintLine(Fl, "\trowd")
        PrintLine(Fl, "\trgaph70\trrh-340\trkeep\trbrdrt\brdrs\brdrw10\trbrdrl\brdrs\brdrw10\trbrdrb\brdrs\brdrw10\trbrdrr\brdrs\brdrw10\trbrdrh\brdrs\brdrw10\trbrdrv\brdrs\brdrw10")
        ' The header has eight cells. The fourth column here is split, unlike the sum row, so L, B
        ' and H each get their own cell.
        Dim X() As String = {505, 4474, 5324, 6246, 7167, 8301, 9435, 10711}
        If TipoStampa = "sLibretto" Then X = {765, 1270, 5239, 6089, 7081, 8073, 9207, 10341}
        Dim J As Short
        For J = 0 To UBound(X)
            PrintLine(Fl, "\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
            PrintLine(Fl, "\cellx" & Format(X(J), ""))
        Next
        PrintLine(Fl, "\pard\s15\qc\nowidctlpar\widctlpar\intbl\adjustright")
        If TipoStampa = "sComputo" Then
            PrintLine(Fl, "{\f1 N.\cell }")
        End If
        If TipoStampa = "sLibretto" Then
            PrintLine(Fl, "{\f1 Data\cell N.\cell}")
        End If
        PrintLine(Fl, "\pard\s15\qj\nowidctlpar\widctlpar\intbl\adjustright")
        PrintLine(Fl, "{\f1 INDICAZIONE DEI LAVORI\cell }")
        PrintLine(Fl, "\pard \s15\qc\nowidctlpar\widctlpar\intbl\adjustright")
        If TipoStampa = "sComputo" Then
            PrintLine(Fl, "{\f1 L\cell B\cell H\cell Quantità\cell PREZZO\cell IMPORTO\cell }")
        End If

        If TipoStampa = "sLibretto" Then
            PrintLine(Fl, "{\f1 L\cell B\cell H\cell Negativi\cell Positivi\cell }")
        End If

        PrintLine(Fl, "\pard\plain\nowidctlpar\widctlpar\intbl\adjustright\fs20\lang1040\cgrid")
        PrintLine(Fl, "{\f1 \row}")
    End Sub
End Module
