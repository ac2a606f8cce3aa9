' Writes the summary table of a progress statement as RTF rows to an open file, and finds the
' official variant project and its contract amounts. scriveSOMMARIO walks the quantity grid of
' frmQuantitàSal. For each article it emits a description row, then either one amount row or
' detail rows with run and article subtotals. CercaVariante scans the revisions listed in
' FormAvvio's grid, reading each revision's _Prg file, and leaves its answer in VarianteUfficiale.
' ImportiProgettoVariante reads one _Prg file, by default ProgUfficiale, and fills the totals plus
' the shared vRibasso, vSicurezza and vManoDopera values.
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.ControlChars
Partial Module CreaRTF

    ''' <summary>
    ''' Fl is a file number already open for output; every RTF fragment goes out through PrintLine,
    ''' one per line. The grid is changed for the duration of the call and restored at the end.
    ''' </summary>
    Private Sub scriveSOMMARIO(ByVal Fl As Short)

        ' The sentinel row added below has "z" in column 2, so reading row i+1 or j+1 never runs
        ' past the grid, and the last real article sees a non-empty code after it and closes the
        ' table.
        With frmQuantitàSal.FGrid1

            'aggiunge una riga provvisoria
            .Rows.Add("z", "", "z")

            'calcola gli importi parziali
            Dim Nart, NartPrec, RifArt, Rif2Art As String
            Dim RifArtPrec, Desc, Desc2, Unit, PrUnit As String
            Dim Qta, Riga, TipoPr, str As String
            Dim IA, i As Short
            Dim ImpParziale As Single


            ' Riga is a String, but VB's + with a numeric operand converts it to a number, so the
            ' printed row numbers run 1, 2, 3.
            Riga = "0"
            ImpParziale = 0
            Desc = "" : Desc2 = ""
            Unit = "" : PrUnit = ""
            RifArtPrec = ""

            ' Rows without a price type (column 10) or without an article code (column 2) are
            ' detail lines, reached only through the inner loop; the sentinel ends the scan.
            For i = 0 To .Rows.Count - 1
                If .Item(10, i).Value = "" Then Continue For
                If .Item(2, i).Value = "" Then Continue For
                If .Item(2, i).Value = "z" Then Exit For

                Qta = .Item(5, i).Value : Unit = "" : PrUnit = "" : ImpParziale = 0
                TipoPr = .Item(10, i).Value
                Desc = CStr("300¥¥¥¥" + .Item(13, i).Value)
                Unit = .Item(3, i).Value
                Dim str1 As String = .Item(14, i).Value
                ' Column 14 holds "/"-separated price fields; offertaPrezzi shifts every index by
                ' one, so field 0 or 1 is the unit price and fields +2 and +4 feed the
                ' reference-price line.
                Dim ind_Pr As Short = IIf(offertaPrezzi, 1, 0)
                PrUnit = str1.Split("/")(ind_Pr)
                NartPrec = .Item(2, i).Value

                PrezzoComputo(Nothing, 0, Desc, "", 0, 0)
                ' A code containing ">" refers to another article: the text after ">" is shown
                ' with that price and percentage, and only the part before "-" is kept as the
                ' code.
                If NartPrec.Contains(">") Then
                    str1 = "\par Prezzo Art. " + NartPrec.Split(">")(1) + " (" + str1.Split("/")(ind_Pr + 4) + ") al " + str1.Split("/")(ind_Pr + 2) + "%"
                    Desc += str1
                    NartPrec = NartPrec.Split("-")(0).Trim
                End If
                ' Only the first two "¥" fields of Desc are used; a non-empty first field tags the
                ' article code with " (Cam)".
                Nart = Desc.Split("¥")(0) : Desc = Desc.Split("¥")(1)
                If Nart <> "" Then NartPrec = NartPrec + " (Cam)"
                Desc = NartPrec & "\par " & Desc & "\par Prezzo Unitario € " & PrUnit & " / " & Unit

                PrintLine(Fl, "\trowd") 'riga in string
                PrintLine(Fl, "\trgaph70\trkeep\trbrdrt\brdrs\brdrw10\trbrdrl\brdrs\brdrw10\trbrdrb\brdrs\brdrw10\trbrdrr\brdrs\brdrw10\trbrdrh\brdrs\brdrw10\trbrdrv\brdrs\brdrw10")
                ' Right edges of the seven cells in twips; both rows of an article and any
                ' subtotal row reuse them so the columns line up.
                Dim caratt() As String = {550, 1130, 6000, 6600, 7847, 9094, 10341}
                For IA = 0 To caratt.Length - 1
                    PrintLine(Fl, "\clbrdrt\brdrs\clbrdrl\brdrs\clbrdrr\brdrs")
                    PrintLine(Fl, "\cellx" & caratt(IA).ToString)
                Next

                Riga += 1
                PrintLine(Fl, "\pard \s15\qj\sl-220\slmult0\nowidctlpar\widctlpar\intbl\adjustright")
                ' Two cells here plus five after Desc fill the seven cells declared above.
                PrintLine(Fl, "{\f1\fs18 " + Riga.ToString + "\cell \cell }")
                PrintLine(Fl, "{\f1\fs16 " + Desc + "\cell \cell \cell \cell \cell }")
                PrintLine(Fl, "\pard\plain \nowidctlpar\widctlpar\intbl\adjustright\fs20\lang1040\cgrid")
                PrintLine(Fl, "{\f1 \row }")

                PrintLine(Fl, "\trowd") 'riga in string
                PrintLine(Fl, "\trgaph70\trkeep\trbrdrt\brdrs\brdrw10\trbrdrl\brdrs\brdrw10\trbrdrb\brdrs\brdrw10\trbrdrr\brdrs\brdrw10\trbrdrh\brdrs\brdrw10\trbrdrv\brdrs\brdrw10")
                For IA = 0 To caratt.Length - 1
                    ' Only the article just before the sentinel gets bottom borders, closing the
                    ' table.
                    If .Item(2, i + 1).Value = "z" Then
                        PrintLine(Fl, "\clbrdrl\brdrs\clbrdrr\brdrs\clbrdrb\brdrs")
                        PrintLine(Fl, "\cellx" & caratt(IA).ToString)
                    Else
                        PrintLine(Fl, "\clbrdrl\brdrs\clbrdrr\brdrs")
                        PrintLine(Fl, "\cellx" & caratt(IA).ToString)
                    End If
                Next

                Dim Imp As Double
                Dim str2 As String
                ' A coded next row means this article has no detail lines, so one row shows Qta
                ' times PrUnit. Example: Qta 12 and PrUnit 3.5 give 42; with unit % or %% the
                ' product is divided by 100, so Qta 10 and PrUnit 200 give 20.
                If .Item(2, i + 1).Value <> "" Then
                    'scrive il prezzo unitario
                    PrintLine(Fl, "\pard \s15\qj\sl-220\slmult0\nowidctlpar\widctlpar\intbl\adjustright")
                    PrintLine(Fl, "{\f1\fs18\qc\b \cell " + .Item(15, i).Value + "\cell \cell " + .Item(10, i).Value + "\cell  }")
                    If Unit = "%" Or Unit = "%%" Then
                        Imp = Val(Qta) * Val(PrUnit) / 100
                        str = "" : str2 = ""
                        NartPrec = Formatta(Imp, str, str2)
                    Else
                        Imp = Val(Qta) * Val(PrUnit)
                        str2 = "" : str = ""
                        NartPrec = Formatta(Imp, str2, str)
                    End If

                    PrintLine(Fl, "{\f1\fs16\qr " + Qta + "\cell \cell " + NartPrec + "\cell }")
                    PrintLine(Fl, "\pard\plain \nowidctlpar\widctlpar\intbl\adjustright\fs20\lang1040\cgrid")
                    PrintLine(Fl, "{\f1 \row }")
                Else
                    ' Walks the article's own row and the detail rows after it until the next
                    ' coded row.
                    For j = i To .Rows.Count - 1
                        'scive i parziali
                        If j > i And .Item(2, j).Value <> "" Then
                            ' Reaching the next coded row, or the sentinel, closes the article
                            ' with a fully bordered subtotal row based on its total quantity Qta.
                            PrintLine(Fl, "\trowd") 'riga in string
                            PrintLine(Fl, "\trgaph70\trkeep\trbrdrt\brdrs\brdrw10\trbrdrl\brdrs\brdrw10\trbrdrb\brdrs\brdrw10\trbrdrr\brdrs\brdrw10\trbrdrh\brdrs\brdrw10\trbrdrv\brdrs\brdrw10")
                            For IA = 0 To caratt.Length - 1
                                PrintLine(Fl, "\clbrdrt\brdrs\clbrdrl\brdrs\clbrdrb\brdrs\clbrdrr\brdrs")
                                PrintLine(Fl, "\cellx" & caratt(IA).ToString)
                            Next

                            PrintLine(Fl, "\pard \s15\qj\sl-220\slmult0\nowidctlpar\widctlpar\intbl\adjustright")
                            PrintLine(Fl, "{\f1\fs16\qc \cell \cell \cell  }")
                            PrintLine(Fl, "{\f1\fs16 \cell }")
                            If Unit = "%" Or Unit = "%%" Then
                                Imp = Val(Qta) * Val(PrUnit) / 100
                                str = "" : str2 = ""
                                NartPrec = Formatta(Imp, str, str2)
                            Else
                                Imp = Val(Qta) * Val(PrUnit)
                                str2 = "" : str = ""
                                NartPrec = Formatta(Imp, str2, str)
                            End If
                            PrintLine(Fl, "{\f1\fs16\qr " + Qta + "\cell \cell " + NartPrec + "\cell }")
                            PrintLine(Fl, "\pard\plain \nowidctlpar\widctlpar\intbl\adjustright\fs20\lang1040\cgrid")
                            PrintLine(Fl, "{\f1 \row }")

                            ' The outer loop's Next adds one to i, so scanning resumes exactly at
                            ' row j, the next article.
                            i = j - 1 'imposta la riga da cui continuare
                            Exit For
                        End If

                        'scrive in voce 
                        PrintLine(Fl, "\pard \s15\qj\sl-220\slmult0\nowidctlpar\widctlpar\intbl\adjustright")
                        ' The price type is printed only when it differs from the previous detail
                        ' row; repeats are left blank.
                        Dim Prec_app As String = TipoPr
                        If j > i Then
                            Prec_app = .Item(10, j).Value
                            If Prec_app = TipoPr Then
                                Prec_app = ""
                            Else
                                TipoPr = .Item(10, j).Value
                            End If
                        End If
                        ' ImpParziale sums the column 9 quantities of a run of rows with the same
                        ' price type. When the next row changes type or starts a new article, the
                        ' run's amount goes into stra and the sum restarts. Example: quantities 2
                        ' and 3 at PrUnit 10 print stra 50 on the second row only.
                        ImpParziale += Val(.Item(9, j).Value)
                        Dim stra As String = ""
                        If TipoPr <> .Item(10, j + 1).Value Or .Item(2, j + 1).Value <> "" Then
                            If Unit = "%" Or Unit = "%%" Then
                                Imp = ImpParziale * Val(PrUnit) / 100
                                str = "" : str2 = ""
                                stra = Formatta(Imp, str, str2)
                            Else
                                Imp = ImpParziale * Val(PrUnit)
                                str2 = "" : str = ""
                                stra = Formatta(Imp, str2, str)
                            End If
                            ImpParziale = 0
                        End If
                        'scrive la parte descrittiva
                        PrintLine(Fl, "{\f1\fs18\qc\b \cell " + .Item(15, j).Value + "\cell \cell " + Prec_app + "\cell  }")

                        'scrive la quantita
                        If Unit = "%" Or Unit = "%%" Then
                            Imp = Val(.Item(9, j).Value) * Val(PrUnit) / 100
                            str = "" : str2 = ""
                            NartPrec = Formatta(Imp, str, str2)
                        Else
                            Imp = Val(.Item(9, j).Value) * Val(PrUnit)
                            str2 = "" : str = ""
                            NartPrec = Formatta(Imp, str2, str)
                        End If
                        ' Each detail row shows its own quantity, its own amount, and the run
                        ' subtotal when a run closed on this row.
                        PrintLine(Fl, "{\f1\fs16\qr " + .Item(9, j).Value + "\cell " + NartPrec + "\cell " + stra + "\cell }")
                        PrintLine(Fl, "\pard\plain \nowidctlpar\widctlpar\intbl\adjustright\fs20\lang1040\cgrid")
                        PrintLine(Fl, "{\f1 \row }")
                    Next
                End If

            Next 'scoll. riga

            'elimina riga provvisoria
            .Rows.RemoveAt(.Rows.Count - 1)

        End With
    End Sub

    ''' <summary>
    ''' Trova il numero della variante ufficiale per il SAL N relativo all'evento T
    ''' </summary>
    ''' <param name="N">numero del SAL</param>
    ''' <param name="T">Tipo dell'evento (verbale)</param>
    Private Sub CercaVariante(ByVal N As Short, ByVal T As String)

        ' An empty result means no official variant was found; a "consegna" report never has one.
        VarianteUfficiale = ""
        If T = "consegna" Then Exit Sub
        Dim cart As String = CartellaCorrente + "\"

        'recupera la versione attiva al SAL N
        Dim Arg1, Fls As String
        Dim DtVBE As String

        With FormAvvio.FGrid1
            Dim Rev_Prg As String
            If N = 0 Then
                'nessuna contabilità fatta cerca dal DePrg
            Else
                'parte dal prg relativo al verbale-1 e cerca nel piano di lavoro la variante corrispondente al SAL approvato
                DtVBE = dVerbali.Split("¶")(1).Split("¥")((N - 1) * 3)
                ' Top-down scan that stops at a name containing "*" and skips names starting with
                ' V or P. Revisions dated before the report are ignored, and the first later one
                ' decides. If its Ds(6) starts with "P", the result stays empty; if it starts with
                ' "V", that value becomes the variant.
                For i = 0 To .Rows.Count - 1
                    Rev_Prg = .Item(1, i).Value
                    If Rev_Prg.Contains("*") Then Exit For
                    If Rev_Prg.StartsWith("V") Or Rev_Prg.StartsWith("P") Then Continue For

                    Fls = cart & Rev_Prg & "_Prg"
                    Arg1 = ""
                    ' Ds(1) begins with the revision date before its first "¶", and Ds(6) carries
                    ' the status checked below.
                    Dim Ds() As String = LeggeScriveFile(Fls, Arg1, "R", False, System.Text.Encoding.UTF8)
                    Dim DtVar As Date = Ds(1).Split("¶")(0)
                    If DtVar < CDate(DtVBE) Then Continue For

                    'cerca se la variante è pagata o ufficiale
                    'dalla pagata esce
                    If Ds(6).StartsWith("P") Then Exit Sub
                    If Ds(6).StartsWith("V") Then
                        VarianteUfficiale = Ds(6)
                        Exit Sub
                    End If
                Next
            End If


            Dim N_app As Short
            ' Reached when N is 0 or the forward scan decided nothing. It scans bottom-up, skips
            ' "*" rows and stops at the first V or P name. The number after "_" in the name is
            ' compared with the global NumSal, not with N. When T is "ultimazione", the first
            ' unpaid revision found is taken.
            For i = .Rows.Count - 1 To 0 Step -1
                Rev_Prg = .Item(1, i).Value
                If Rev_Prg.Contains("*") Then Continue For
                If Rev_Prg.StartsWith("V") Or Rev_Prg.StartsWith("P") Then Exit Sub

                N_app = Val(Rev_Prg.Split("_")(1))
                Fls = cart & Rev_Prg & "_Prg"
                Arg1 = ""
                Dim Ds() As String = LeggeScriveFile(Fls, Arg1, "R", False, System.Text.Encoding.UTF8)

                'cerca se la variante è pagata o ufficiale
                'dalla pagata esce
                If Ds(6).StartsWith("P") Then Exit Sub
                If T = "ultimazione" Or N_app = NumSal Then
                    VarianteUfficiale = Ds(6)
                    Exit Sub
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Restituisce gli importi del preventivato contrattuale e consuntivo
    ''' nella variante ufficiale inclusi gli incrementi
    ''' </summary>
    Private Sub ImportiProgettoVariante(ByRef Tp As Double, ByRef Tc As Double, _
                            Optional ByRef A As String = "")
        ' With no SAL yet, the ByRef totals and the shared amounts keep whatever values they had.
        If NumSal = 0 Then Exit Sub
        If A = "" Then A = ProgUfficiale
        'determina quale progetto leggere
        Dim cart As String = CartellaCorrente + "\"
        Dim Ds() As String = LeggeScriveFile(cart & A & "_Prg", "", "R", False, System.Text.Encoding.UTF8)
        Dim Vd() As String = Ds(4).Split("¶")
        Dim Ic, Im As Double
        ' A is ByRef, so the caller receives the formatted, increased base amount in place of the
        ' project name.
        A = Formatta(ConIncremento(Val(Vd(0)), True), "", "")

        ' Vd(2) and Vd(3) hold the safety and labour amounts as "¥" fields. A third field of "4"
        ' leaves the amount without ConIncremento, and labour is read only when ManoDoperaSi.
        Ic = Val(Vd(2).Split("¥")(0))
        If ManoDoperaSi Then Im = Val(Vd(3).Split("¥")(0))
        If Vd(2).Split("¥")(2) <> "4" Then Ic = ConIncremento(Ic, True)
        If Vd(3).Split("¥")(2) <> "4" Then Im = ConIncremento(Im, True)
        Tp = Val(Vd(0))
        If offertaPrezzi Then Tp = Val(Vd(1))
        ' The discount applies to the base less safety and labour. Example: Tp 100000, Ic 5000, Im
        ' 0 and prcRibasso 10 give vRibasso 9500 and Tc 109500. With offertaPrezzi, Tp comes from
        ' Vd(1) and Tc is simply Tp + Ic + Im.
        vRibasso = (Tp - Ic - Im) * prcRibasso / 100
        Tc = Tp + vRibasso
        If offertaPrezzi Then
            Tc = Tp + Ic + Im
            vRibasso = 0
        End If
        vSicurezza = Ic : vManoDopera = Im
    End Sub


End Module
