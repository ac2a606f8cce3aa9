' Writes an estimate or register as RTF to a temporary ".Doc" file. AvviaStampaComputo walks each
' chapter grid in lstQ and emits its title, code, ordinary and subtotal rows through helper
' routines. It then writes either the grand total with increments, or calls FirmeProfessionisti.
' For an estimate with more than one chapter, it first calls RiepilogoCapitoli, which reads the
' per-chapter Tit and nPagina arrays to print a table of chapters. Module fields carry state
' between these routines: TipoStampa steers RiduceTesto and the closing section, and S is the
' chapter index for both the main loop and the summary.
Partial Module CreaRTF
    Friend RighiSAL As Short
    ''' <summary>
    ''' One page number per chapter, re-sized to SubNum on every print; the summary prints
    ''' nPagina(S) beside chapter S, and nPagina(N) for a closing lump-sum or safety row.
    ''' </summary>
    Private nPagina() As Short
    Private Pag As Short
    ''' <summary>
    ''' Chapter index shared by the module: AvviaStampaComputo runs it over 1..SubNum, and
    ''' RiepilogoCapitoli reuses it as its own counter, which works because the summary is called
    ''' only after the chapter loop has ended.
    ''' </summary>
    Private S As Short
    ''' <summary>
    ''' RiportoG is cleared once per print and added to PgI(-1, -1) for the grand total; RiportoP is
    ''' cleared at the start of every chapter.
    ''' </summary>
    Private RiportoP As Double, RiportoG As Double
    ''' <summary>
    ''' Three texts per chapter: columns 0 and 1 are split at their first "-" into a code and
    ''' heading text for two heading levels, and column 2 is the chapter's own row in the summary.
    ''' </summary>
    Private Tit(,) As String, RigoSotto As String
    ''' <summary>
    ''' Set from the argument of AvviaStampaComputo; "sLibretto" disables text shortening in
    ''' RiduceTesto, and "sComputo" selects the total section over the signature section.
    ''' </summary>
    Private TipoStampa As String
    Private gContratto As Short
    Private DataDocumento As String
    Private gSospensioni(1) As Short
    Private gProroghe(1) As Short
    Private VarianteUfficiale As String = ""
    Public Function PrezzoUnitarioSal(C() As String, Optional ByRef A As String = "") As String
        ' Element 2 of the ¶-split A is read, so A must hold at least two ¶ separators; A is
        ' rebuilt as "field0¶field2¶" so that fields 0 and 1 below are the original fields 0 and
        ' 2.
        If A.Split("¶")(2) <> "" Then
            A = A.Split("¶")(0) & "¶" & A.Split("¶")(2) & "¶"
        Else
            A = ""
        End If
        ' Column 8 falls back to column 3, and column 9 falls back to that result, so an empty
        ' second price repeats the first.
        Dim pUnit As String = C(8)
        If pUnit = "" Then pUnit = C(3)
        Dim pUnitY As String = C(9)
        Dim pMano As String = C(6)
        Dim pu As String = pUnit
        If pUnitY = "" Then pUnitY = pUnit
        Dim sWs As String = ""
        ' A "%" marker in column 6 means the prices are percentages of pu, the original unit
        ' price.
        If pMano = "%" Then
            Indice = A.Split("¶")(0)
            Articolo = A.Split("¶")(1)
            ' sWs records both prices before and after the PrezzoPercentuale call, giving
            ' "a/b/c/d".
            sWs = pUnit & "/" & pUnitY
            frmFoglioLavoro.PrezzoPercentuale(0, pUnit, pUnitY, pMano, "", False)
            sWs = sWs & "/" & pUnit & "/" & pUnitY
            ' Example: pu "200" and pUnit "10" give 200*10/100 = "20.000", and the next line trims
            ' one trailing zero to "20.00"; only a single zero is ever removed.
            pUnit = (Val(pu) * Val(pUnit) / 100).ToString("0.000", nfi)
            If pUnit.EndsWith("0") Then pUnit = pUnit.Substring(0, pUnit.Length - 1)
            pUnitY = (Val(pu) * Val(pUnitY) / 100).ToString("0.000", nfi)
            If pUnitY.EndsWith("0") Then pUnitY = pUnitY.Substring(0, pUnitY.Length - 1)
        End If
        ' A doubles as an output and returns the column-6 marker to the caller.
        A = pMano
        ' Result is "unit/unitY/sWs" with commas turned into dots; outside the percentage case sWs
        ' is empty, so it ends in "/", e.g. "12.5/12.5/".
        Return pUnit.Replace(",", ".") & "/" & pUnitY.Replace(",", ".") & "/" & sWs
    End Function
    ''' <summary>
    ''' The incoming T is discarded and replaced by RigoSotto; outside the register print,
    ''' characters are cut from its end until the text measures under 590 in the font set by Fonte.
    ''' </summary>
    Private Sub RiduceTesto(ByRef T As String)
        T = RigoSotto
        If TipoStampa = "sLibretto" Then Exit Sub
        Fonte(3, 10, 0, 0, 0)
        Do While wTesto(T).Width >= 590
            T = Microsoft.VisualBasic.Left(T, Microsoft.VisualBasic.Len(T) - 1)
        Loop
    End Sub
    ''' <summary>
    ''' One entry per price, re-sized to numPrez at each print start.
    ''' </summary>
    Friend PaginaLib() As Short = {}
    ''' <summary>
    ''' Main print: A is the print type, such as "sComputo"; its first character is dropped and the
    ''' rest lowered for TuttiRTF.
    ''' </summary>
    Public Sub AvviaStampaComputo(ByVal A As String)
        TipoStampa = A
        Dim NPagine, FL As Short
        FL = FreeFile()
        FileOpen(FL, FileTemp & ".Doc", OpenMode.Output)
        TuttiRTF(A.Substring(1).ToLower, FL, 0)
        Dim Avz As Double ' Avanzamento foglio
        Dim RSA As Single

        Avz = 0
        ' Page size 11906 x 16838 twips is A4; the bottom margin is zero, so page ends are handled
        ' by Avz and RighiVuotiPièPagina.
        PrintLine(FL, "\paperw11906\paperh16838\margl737\margr284\margt1021\margb0")
        ReDim nPagina(SubNum)
        ReDim Tit(SubNum, 2)
        Pag = 0
        ReDim PaginaLib(frmFoglioLavoro.numPrez)

        ' nonStampati counts code rows across all chapters and is never reset per chapter.
        Dim nonStampati As Short = 0, RigoIniziale As Short = 0
        ' INIZIO Riprende il Foglio di Lavoro Vecchio
        RiportoG = 0
        For S = 1 To SubNum ' Selezionato All'Inizio
            RiportoP = 0
            Dim RigoV As String, numC As Short = 0
            RigoV = lstQ(S)(0, 0).Value ' Copio il Titolo nella Grande Griglia
            ' Avz is the running vertical advance on the page; zero means a fresh page, so the
            ' heading is printed first.
            If Avz = 0 Then
                RigoIntestazione(FL)
            End If
            RigoTitolo(FL, RigoV, Avz, RigoIniziale)
            RigoV = ""

            Dim CodiciCapitoli As List(Of String)
            For RigoCor As Short = RigoIniziale To lstQ(S).RowCount - 1 ' Numero Righe Eseguo Solo quelle Visibili Ovvero la Griglia
                RigoV = lstQ(S)(0, RigoCor).Value

                If RigoSpeciale(NoEditR.ACorpo, RigoV) Then Continue For

                If RigoSpeciale(NoEditR.C, RigoV) Then
                    numC = numC + 1 : nonStampati = nonStampati + 1
                    ' Stampo il Superfluo dai Rh in Giù
                    If numC > 1 Then
                        RigoSomma(FL, Avz, RSA, nonStampati)
                        RSA = 0
                    End If
                    CodiciCapitoli = New List(Of String)
                    RigoCodice(CodiciCapitoli, FL, RigoV, Avz, nonStampati)
                    Continue For
                End If

                ' Avz's sign is flipped on the last grid row or on a row followed by a code row,
                ' so the calls that follow receive a negative value at the end of each group.
                If RigoCor = lstQ(S).RowCount - 1 OrElse RigoSpeciale(NoEditR.C, lstQ(S)(0, RigoCor + 1).Value) Then Avz = -Avz

                ' R rows are skipped only after the flip above, so a group ending in an R row
                ' still gets the flag.
                If RigoSpeciale(NoEditR.R, RigoV) Then
                    Continue For
                End If

                RigoNormale(FL, RigoCor, RigoV, Avz, RSA, nonStampati)

            Next

            ' NPagine holds the previous chapter's nonStampati: a chapter with new code rows
            ' passes nonStampati + 1 (first chapter with 2 codes: 0 <> 2, so 3), while one without
            ' passes 1.
            If Not nonStampati = NPagine Then
                NPagine = nonStampati + 1
            Else
                NPagine = 1
            End If
            RigoSomma(FL, Avz, RSA, NPagine)

            RigoFinale(FL, 1, "")
            Avz += 1
            NPagine = nonStampati
            RSA = 0
            ' No break follows the chapter at index lstQ.Length - 1; otherwise a break comes from
            ' the per-chapter option (after padding the page) or once Avz reaches 21.
            If S < lstQ.Length - 1 Then
                If frmStampaDocumenti.chSaltoPaginaCapitolo.Checked Then
                    RighiVuotiPièPagina(FL, Avz + 0.456, 0.645)
                    Avz = 0
                    PrintLine(FL, "{\page }")
                End If
                If Avz >= 21 Then
                    Avz = 0
                    PrintLine(FL, "{\page }")
                End If
            End If
        Next

        If TipoStampa = "sComputo" Then
            ' The chapter summary is printed on a new page only when there is more than one
            ' chapter.
            If SubNum > 1 Then
                RighiVuotiPièPagina(FL, Avz + 1, 0.645)
                Avz = 0
                PrintLine(FL, "{\page }")
                RiepilogoCapitoli(FL, SubNum, Avz)
            End If
            Dim TCapRT As String
            TCapRT = Formatta(RiportoG + PgI(-1, -1), "", "")
            If frmStampaDocumenti.chOmettiPrezzi.Checked Then TCapRT = ""
            ' A total wider than 16 characters is shown as "#######"; with prices omitted it is
            ' empty.
            If TCapRT.Length > 16 Then
                TCapRT = "#######"
            End If
            A = "TOTALE COMPUTO"
            ' The label depends on the file type; "variante" and "sal" files say the total
            ' excludes increments when dIncrementi is positive and offertaPrezzi is off.
            If TipoFile("") = "variante" Then
                A = "TOTALE Lavori in Variante"
                If Val(dIncrementi) > 0 And Not offertaPrezzi Then A = A & " al netto degli incrementi"
            End If
            If TipoFile("") = "sal" And Val(dIncrementi) > 0 And Not offertaPrezzi Then A = A & " al netto degli incrementi"
            PrintLine(FL, "\pard\s15\ql\li567\ri706\widctlpar\tqr\tx8505\tqr\tx10550")
            PrintLine(FL, "{\par\b\f1 " & A & "\tab " & SimbMon & "\tab " & TCapRT & "}")
            ' Increments are written for projects or when offertaPrezzi is off; variant closing
            ' and page padding are skipped for projects.
            If TipoFile("") = "progetto" Or Not offertaPrezzi Then
                ScriveIncrementi(FL, Avz)
                If TipoFile("") <> "progetto" Then
                    ChiudeVariante(FL, Avz)
                    RighiVuotiPièPagina(FL, Avz + 1, 0.645)
                End If
            End If
            PrintLine(FL, "}")
        Else
            PrintLine(FL, "\pard\plain \s15\ql\li0\ri0\widctlpar\tqc\tx1985\tqc\tx8080\faauto\adjustright\rin0\lin0\itap0\pararsid4918591\f2\fs20\lang1040\langfe1040\cgrid\langnp1040\langfenp1040")
            FirmeProfessionisti("Lib", FL)
            PrintLine(FL, "\pard\s15\nowidctlpar\widctlpar\tx426\tx9639\tqr\tx10348\adjustright")
            RighiVuotiPièPagina(FL, Avz + 1, 0.405)
            PrintLine(FL, "\par }")
        End If


        FileClose(FL)
    End Sub
    ''' <summary>
    ''' Prints the chapter summary table; N is the chapter count, and Avz is advanced for the header
    ''' and by RiepilogoCapitoliSub for each row.
    ''' </summary>
    Private Sub RiepilogoCapitoli(ByVal Fl As Short, ByVal N As Short, ByRef Avz As Double)
        Dim Cai As Boolean, CciTit As Boolean, CciSTit As Boolean
        Dim nCai As Short = 0, Ts As String() = {}
        Dim sT As String = "", TiA As String = "", cT As String = "", cTA As String = ""
        Dim sTA As String = "", TiS As String = "", cTS As String = "", cTAS As String = ""
        Dim TcT As Double = 0, TcTA As Double = 0, InTitCap As Boolean = False
        PrintLine(Fl, "\pard\s15\li-57\ri-397\sl-250\slmult0\widctlpar\tx426\tx8505\tqr\tx10603\adjustright")
        PrintLine(Fl, "{\par\tab\f1\fs22 RIEPILOGO CAPITOLI:  \par }")
        ' Header row with four cells whose right edges are at 1002, 2587, 8678 and 10632 twips:
        ' page, code, chapter title and amount.
        PrintLine(Fl, "\trowd\trgaph70\trrh333\trleft426\trbrdrt\brdrs\brdrw10\trbrdrl\brdrs\brdrw10\trbrdrb\brdrs\brdrw10\trbrdrr\brdrs\brdrw10\trbrdrh\brdrs\brdrw10\trbrdrv\brdrs\brdrw10\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10")
        PrintLine(Fl, "\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(Fl, "\cellx1002")
        PrintLine(Fl, "\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(Fl, "\cellx2587")
        PrintLine(Fl, "\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(Fl, "\cellx8678")
        PrintLine(Fl, "\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(Fl, "\cellx10632")
        ' Titolo -- Pagina -- Prezzi --
        PrintLine(Fl, "\pard\s15\qc\widctlpar\intbl\tqr\tx10603\adjustright {\f1 Pag\cell }")
        PrintLine(Fl, "\pard\s15\qc\ri-70\widctlpar\intbl\tqr\tx10603\adjustright ")
        PrintLine(Fl, "{\f1 Codice\par corpi d'opera\cell }\pard\s15\widctlpar\intbl\tqr\tx10603\adjustright ")
        PrintLine(Fl, "{\f1\fs22 Titolo Capitoli\cell }\pard\s15\qr\li-7158\widctlpar\intbl\tqr\tx10603\adjustright")
        PrintLine(Fl, "{\f1\fs22 Importi\cell }")
        PrintLine(Fl, "\pard\plain\widctlpar\intbl\adjustright\fs20\lang1040\cgrid")
        PrintLine(Fl, "{\row }")

        ' Row definition with the same cell edges, used by the data rows that follow.
        PrintLine(Fl, "\trowd\trgaph70\trrh20\trleft426\trbrdrt\brdrs\brdrw10\trbrdrl\brdrs\brdrw10\trbrdrb\brdrs\brdrw10\trbrdrr\brdrs\brdrw10\trbrdrh\brdrs\brdrw10\trbrdrv\brdrs\brdrw10\trftsWidth3\trwWidth10206\trpaddl70\trpaddr70\trpaddfl3\trpaddfr3")
        PrintLine(Fl, "\clvertalt\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb\clftsWidth3\clwWidth567")
        PrintLine(Fl, "\cellx1002")
        PrintLine(Fl, "\clvertalt\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb\clftsWidth3\clwWidth1559")
        PrintLine(Fl, "\clvertalt\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb\clftsWidth3\clwWidth1559")
        PrintLine(Fl, "\cellx2587")
        PrintLine(Fl, "\clvertalt\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb\clftsWidth3\clwWidth5991")
        PrintLine(Fl, "\cellx8678")
        PrintLine(Fl, "\clvertalb\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb\clftsWidth3\clwWidth1579")
        PrintLine(Fl, "\cellx10632")
        ' Heading plus header row height added to the page advance.
        Avz = Avz + 0.9 + 2.55

        ' The extra pass with S = N + 1 reads no chapter; it only flushes the pending heading
        ' totals.
        For S = 1 To N + 1
            If S <= N Then
                ' A "LAVORI A CORPO" or "ONERI SICUREZZA" chapter skips heading parsing; its title
                ' goes into TiS, which later prints a closing row and ends the loop.
                If Tit(S, 2) <> "LAVORI A CORPO" And Tit(S, 2) <> "ONERI SICUREZZA" Then
                    ' A chapter heading longer than 8 characters forces its totals to be flushed
                    ' when the chapter code changes.
                    CciSTit = False : If Tit(S, 0).Trim.Length > 8 Then CciSTit = True
                    ' Only the first of the three texts containing character 160 is processed; the
                    ' text between its first "-" and that character is replaced in Tit by a space,
                    ' then kept in Ts without its first two characters and any ")".
                    For Ii As Short = 0 To 2
                        ReDim Ts(2) : sT = Tit(S, Ii).Substring(Tit(S, Ii).IndexOf("-") + 1).Trim
                        If Tit(S, Ii).Contains(Chr(160)) Then
                            Ts(Ii) = Tit(S, Ii).Split(Chr(160))(0) & Chr(160)
                            Ts(Ii) = Ts(Ii).Split("-")(1)
                            Tit(S, Ii) = Replace(Tit(S, Ii), Ts(Ii), " ")
                            Ts(Ii) = Mid(Ts(Ii), 3).Trim
                            Ts(Ii) = Ts(Ii).Replace(")", "")
                            If Ii = 0 Then Ts(Ii) = "\par " & Ts(Ii)
                            Exit For
                        End If
                    Next
                    ' Heading text and code are split at the first "-"; without a "-" the text is
                    ' empty and the previous code is kept.
                    sT = "" : If Tit(S, 0).Contains("-") Then sT = Tit(S, 0).Split("-")(1).Trim : cT = Tit(S, 0).Split("-")(0).Trim
                    sTA = "" : If Tit(S, 1).Contains("-") Then sTA = Tit(S, 1).Split("-")(1).Trim : cTA = Tit(S, 1).Split("-")(0).Trim
                Else
                    sT = Tit(S, 2) : TiS = sT
                End If
            End If

            TiA = "{\par\b\f1\fs18 "
            ' Stampa Capitolo
            Dim Titolo As String = ""
            Dim Pagina As String = ""
            Dim Ts1 As String = ""
            Dim Tssa As String = ""
            Dim Dess1 As String = ""
            If sT <> "" Or TiS <> "" Then
                ' A change of top-level code, or the final pass, closes the previous heading: mode
                ' 2 is called first, and its Titolo is prefixed in bold to Tssa before mode 1
                ' prints it.
                If cT <> cTS Or S = N + 1 Then
                    If S > 1 Then
                        ' CciTit means a sub-heading was printed since the last flush, so its
                        ' totals are closed before the top-level ones.
                        If CciTit Then
                            nCai = 1
                            RiepilogoCapitoliSub(Fl, S, nCai, Titolo, Pagina, Ts1, Tssa, Dess1, TcT, TcTA, InTitCap, 2, Avz)

                            Tssa = "{\b\f1\fs18 " & Titolo & Tssa

                            Ts1 = ""
                            RiepilogoCapitoliSub(Fl, S, nCai, Titolo, Pagina, Ts1, Tssa, Dess1, TcT, TcTA, InTitCap, 1, Avz)
                        End If

                        If TiS = "" Or CciSTit Then
                            nCai = 0
                            RiepilogoCapitoliSub(Fl, S, nCai, Titolo, Pagina, Ts1, Tssa, Dess1, TcT, TcTA, InTitCap, 2, Avz)

                            Tssa = "{\b\f1\fs18 " & Titolo & Tssa

                            Ts1 = ""
                            RiepilogoCapitoliSub(Fl, S, nCai, Titolo, Pagina, Ts1, Tssa, Dess1, TcT, TcTA, InTitCap, 1, Avz)
                            If S = N + 1 Then Exit For
                        End If
                        CciTit = False
                    End If
                    If S <= N Then
                        Tssa = TiA & Tit(S, 0)
                        Ts1 = Ts(0)
                    End If
                    ' The lump-sum or safety row uses the last chapter's page and its TotRibInc
                    ' totals, with column 1 instead of 0 for non-project files with offertaPrezzi.
                    If TiS <> "" Then
                        Tssa = TiA & TiS
                        Ts1 = ""
                        InTitCap = True
                        Pagina = "\par " & Format(nPagina(N), "")
                        If Not frmStampaDocumenti.chOmettiPrezzi.Checked Then
                            Dess1 = Formatta(TotRibInc(0, N), "", "")
                            If TipoFile("") <> "progetto" And offertaPrezzi Then
                                Dess1 = Formatta(TotRibInc(1, N), "", "")
                            End If
                        End If
                    End If

                    RiepilogoCapitoliSub(Fl, S, nCai, Titolo, Pagina, Ts1, Tssa, Dess1, TcT, TcTA, InTitCap, 1, Avz)

                    If TiS <> "" Then Exit For
                End If
                ' Cai records that a top-level heading was printed, so later sub-headings use a
                ' non-bold font.
                cTS = cT : Cai = True
            End If
            If sTA <> "" Then
                If Cai Then TiA = "{\f1\fs18 "
                ' A sub-heading prints when its code changes while the top-level code stays the
                ' same or is absent, and on the final pass.
                If (cTA <> cTAS And (cT = cTS Or sT = "")) Or S = N + 1 Then
                    If S > 1 Then
                        If CciTit Then
                            nCai = 1
                            RiepilogoCapitoliSub(Fl, S, nCai, Titolo, Pagina, Ts1, Tssa, Dess1, TcT, TcTA, InTitCap, 2, Avz)

                            Tssa = "{\b\f1\fs18 " & Titolo & Tssa

                            Ts1 = ""
                            RiepilogoCapitoliSub(Fl, S, nCai, Titolo, Pagina, Ts1, Tssa, Dess1, TcT, TcTA, InTitCap, 1, Avz)
                        End If
                    End If
                    If S <= N Then
                        Tssa = TiA & Tit(S, 1)
                        Ts1 = Ts(1)

                        ' Without top-level text, the extra text is pushed to its own line.
                        If sT = "" And Ts1 <> "" Then
                            Ts1 = "\par " & Ts1
                        End If

                        RiepilogoCapitoliSub(Fl, S, nCai, Titolo, Pagina, Ts1, Tssa, Dess1, TcT, TcTA, InTitCap, 1, Avz)
                    End If
                End If
                cTAS = cTA : CciTit = True
            End If
            If S = N + 1 Then Exit For

            ' The amount shown adds PgI(-1, S) to TotRibInc(0, S), but the running totals below
            ' add TotRibInc alone.
            If Not frmStampaDocumenti.chOmettiPrezzi.Checked Then
                Dess1 = Formatta(TotRibInc(0, S) + PgI(-1, S), "", "")
                If TipoFile("") <> "progetto" And offertaPrezzi Then
                    Dess1 = Formatta(TotRibInc(1, S), "", "")
                End If
            End If
            If TipoFile("") <> "progetto" And offertaPrezzi Then
                TcT = TcT + TotRibInc(1, S)
                TcTA = TcTA + TotRibInc(1, S)
            Else
                TcT = TcT + TotRibInc(0, S)
                TcTA = TcTA + TotRibInc(0, S)
            End If

            ' The chapter's own row: its page number, its extracted text Ts(2) and its column-2
            ' title.
            Pagina = Format(nPagina(S), "") : Ts1 = Ts(2)
            Tssa = "{\f1\fs18 " & Tit(S, 2)

            RiepilogoCapitoliSub(Fl, S, nCai, Titolo, Pagina, Ts1, Tssa, Dess1, TcT, TcTA, InTitCap, 1, Avz)

        Next

        ' Resets paragraph formatting after the table so that later output does not inherit table
        ' settings.
        PrintLine(Fl, "\pard\plain \s15\ql \li-57\ri735\widctlpar\tx0\tqr\tx10603\faauto\adjustright\rin735\lin-57\itap0\f2\fs20\lang1040\langfe1040\cgrid\langnp1040\langfenp1040")
    End Sub
End Module
