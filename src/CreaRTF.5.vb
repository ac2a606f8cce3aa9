' Writes pieces of an RTF document, one line at a time, to an already open file number through
' PrintLine. The pieces are a summary of safety charges and labour cost, the page setup and header
' for measurement books and estimates, and the text of handover, suspension, resumption and
' completion reports. TuttiRTF first calls LeggePrDl to build the list of works directors. It then
' branches on the document kind, and every report kind ends with a shared closing and the
' signatures. SalvaComeDOC re-encodes the ".Doc" file, then hands the saving and the options
' dialog to frmOpzioniStampe. All data comes from module-level state (dVerbali, DatiProgetto,
' gContratto, SM and others) and from form controls.
Imports System.IO
Imports System.Math
Partial Module CreaRTF

    ''' <summary>
    ''' T and Avz are ByRef, so the caller gets back the works amount adjusted by the charges and
    ''' Avz increased by 0.431 for each line printed here.
    ''' </summary>
    Public Sub ScriveIncidenze(ByRef T As Double, ByVal Fl As Short, Optional ByRef Avz As Double = 0, Optional ByVal Doc As String = "")
        'scrive sommario lavori costituiti con gare miste (a misura, a corpo)
        Dim I1, I2 As Double, C2 As String
        ' Charges use index 2 and labour index 3 of both totals arrays, so each amount is the
        ' current total plus the previous total.
        I1 = TotalGen(2) + TotSalPrecedenti(2) 'sommario oneri
        I2 = TotalGen(3) + TotSalPrecedenti(3) 'sommario mano d'opera
        Dim Sic1, Dop1 As Double
        Sic1 = Val(SM(0))
        Dop1 = Val(SM(3))
        ' Any SM(2) value other than "4" passes the charges through ConIncremento; SM(5) plays the
        ' same role for labour.
        If SM(2) <> "4" Then
            I1 = ConIncremento(I1, True)
            Sic1 = ConIncremento(Sic1, True)
        End If
        If SM(5) <> "4" Then
            I2 = ConIncremento(I2, True)
            Dop1 = ConIncremento(Dop1, True)
        End If
        ' When the mode is "4" or offertaPrezzi is set, the computed amount is replaced by the
        ' figure shown in the worksheet form's total box, parsed through CompattaMoneta and Val.
        ' This replacement also overrides the ConIncremento result above.
        If SM(2) = "4" Or offertaPrezzi = True Then I1 = Val(CompattaMoneta(frmFoglioLavoro.ssTotSicurezza.Text))
        If SM(5) = "4" Or offertaPrezzi = True Then I2 = Val(CompattaMoneta(frmFoglioLavoro.ssTotManoDopera.Text))
        ' A line is printed only for a positive amount, so a zero charge or zero labour cost
        ' leaves no line and adds nothing to Avz.
        If I1 > 0 Then
            PrintLine(Fl, "\par\f1 Importo Oneri di Sicurezza\tab " & SimbMon & "\tab " & Formatta(I1, "", ""))
            Avz = Avz + 0.431
        End If
        If I2 > 0 Then
            PrintLine(Fl, "\par\f1 Importo Costo Mano d'Opera\tab " & SimbMon & "\tab " & Formatta(I2, "", ""))
            Avz = Avz + 0.431
        End If
        ' The separator and the final figure appear only when the two amounts add up to more than
        ' zero.
        If I1 + I2 > 0 Then
            PrintLine(Fl, "\par \tab \tab ================")
            Avz = Avz + 0.431
            ' Under price offers the amounts are added, for example T 100000 with I1 3000 and I2
            ' 20000 gives 123000. Otherwise they are subtracted, giving 77000 as the amount
            ' subject to discount.
            If offertaPrezzi Then
                T = T + (I1 + I2)
                C2 = "S  O  M  M  A  N  O"
                ' The label depends on whether TipoFile("") returns "progetto".
                If TipoFile("") <> "progetto" Then
                    C2 = "Importo Complessivo dei Lavori in Variante"
                End If
                PrintLine(Fl, "\par\b " & C2 & "\tab " & SimbMon & "\tab " & Formatta(T, "", ""))
                Avz = Avz + 0.431
            Else
                T = T - (I1 + I2)
                PrintLine(Fl, "\par\b Importo dei Lavori soggetto a ribasso\tab " & SimbMon & "\tab " & Formatta(T, "", ""))
                Avz = Avz + 0.431
            End If
        End If
    End Sub

    Public Sub SalvaComeDOC(ByVal Cl As String)
        ' The RTF declares code page 1252: text written in another default encoding is turned into it.
        IO.File.WriteAllText(FileTemp & ".Doc", IO.File.ReadAllText(FileTemp & ".Doc", Text.Encoding.Default), Text.Encoding.GetEncoding(1252))
        ' The crono-programme clipboard warning is added only for Comp = "grafico", while the hint
        ' about the document list is always appended.
        Dim FraseGrafici As String = ""
        If Comp = "grafico" Then
            FraseGrafici = vbCrLf & vbCrLf & "Attenzione!"
            FraseGrafici += vbCrLf & "Nel documento di stampa sarà inserita l'immagine del Crono Programma prelevandola dagli APPUNTI di WINDOWS."
            FraseGrafici += vbCrLf & "Per cui una seconda richiesta di stampa, senza uscire da questa videata, potrebbe non produrre lo stesso effetto se l'utente ne modifica il contenuto con operazioni di Copia-Incolla."
        End If
        FraseGrafici += vbCrLf & vbCrLf & "Si segnala che la Lista dei documenti salvati in questa cartella è visualizzabile cliccando sul pulsante ""Lista_degli_Atti_Definitivi"" della schermata ""Stampa_Atti_Contabili"" o dal menù ""File""."

        frmOpzioniStampe.SalvaComeDOC(Cl, 0, FraseGrafici)

        ' FileTemp itself, without the ".Doc" suffix, is deleted only when CodiceFile differs from
        ' CodiceCreato and is not "RIGO RISERVATO". On Error Resume Next keeps a missing file from
        ' raising, and it stays active for the rest of the routine.
        If CodiceFile <> CodiceCreato Then
            'uscendo senza salvare cancella il file RTF temp
            On Error Resume Next
            'controlla se il testo era stato caricato e solo nei relativi casi cancella il temp
            If CodiceFile <> "RIGO RISERVATO" Then
                Kill(FileTemp)
            End If
        End If

        If Cliente = "" Then
        End If
        frmOpzioniStampe.ShowDialog()
    End Sub

    ''' <summary>
    ''' T selects the document kind and N selects which suspension or resumption entry to use. Any
    ''' other kind returns without writing anything.
    ''' </summary>
    Public Sub TuttiRTF(ByVal T As String, ByVal Fl As Short, Optional ByVal N As Short = 0)
        Dim Cl, X, Prof, Prof1, Riga2 As String, I As Short, mSpeciale As Boolean
        Riga2 = ""
        Prof = ""
        Prof1 = ""
        ' With Flag True only the names are returned, without the "con sede in" part.
        LeggePrDl(Prof, Prof1, True)
        X = "il sottoscritto Direttore dei Lavori "
        ' With several directors the last comma becomes " e " and the plural wording is used, so
        ' "A, B, C" becomes " i sottoscritti Direttori dei Lavori A, B e C".
        If InStr(Prof1, ",") > 0 Then
            I = InStrRev(Prof1, ",")
            Prof1 = Left(Prof1, I - 1) & " e " & Trim(Mid(Prof1, I + 1))
            mSpeciale = True
            X = " i sottoscritti Direttori dei Lavori "
        End If
        Prof1 = X & Prof1

        Select Case T
            ' These two kinds write only the page setup and header, then exit before the report
            ' closing and the signatures.
            Case "libretto", "computo"
                Cl = RigoSopra
                If T = "libretto" Then
                    Cl = "Libretto delle Misure " & NumSal.ToString & "° S.A.L."
                    If frmStampaDocumenti.chFinale.Checked Then Cl = "Libretto delle Misure relativo al Stato Finale dei Lavori"
                    ' Forcing chTestata means a libretto always takes the title-page branch below.
                    frmStampaDocumenti.chTestata.Checked = True
                End If
                BlocchiRTF(Fl, 1)
                BlocchiRTF(Fl, 2)
                ' With a heading the page uses a 1985 twip left margin and \titlepg, and without
                ' one it uses 851 and 284 twips.
                If frmStampaDocumenti.chTestata.Checked Then
                    PrintLine(Fl, "\paperw11906\paperh16838\margl1985\margr851\margt1021\margb851\deftab709\widowctrl\ftnbj\aenddoc\hyphhotz283\hyphcaps0\formshade\viewkind1\viewscale100\pgbrdrhead\pgbrdrfoot\fet0\sectd\linex0\headery709\footery709\colsx709\endnhere\titlepg\sectdefaultcl")
                Else
                    PrintLine(Fl, "\paperw11906\paperh16838\margl851\margr284\margt1021\margb851\deftab708\widowctrl\ftnbj\aenddoc\hyphhotz283\hyphcaps0\formshade\viewkind1\viewscale100\pgbrdrhead\pgbrdrfoot \fet0\sectd\linex0\headery709\footery709\colsx709\endnhere\sectdefaultcl ")
                End If
                PrintLine(Fl, "{\header\pard\plain\s15\nowidctlpar\widctlpar")
                If T = "computo" Then X = "cmp"
                If T = "libretto" Then X = "lib"
                If T = "sommario" Then X = "som"
                PrintLine(Fl, "\par }")
                ' AttiRTF receives the code chosen above. A section break follows, and the new
                ' section returns to the narrower 851/284 margins for the body.
                If frmStampaDocumenti.chTestata.Checked Then
                    AttiRTF(X, Fl)
                    PrintLine(Fl, "}{\par\sect }")
                    PrintLine(Fl, "\sectd \marglsxn851\margrsxn284\linex0\headery709\footery709\colsx709\endnhere\sectdefaultcl \pard\plain \s15\nowidctlpar\widctlpar\adjustright \f2\fs20\lang1040\cgrid")
                Else
                    PrintLine(Fl, "\pard\plain \s15\nowidctlpar\widctlpar\adjustright \f2\fs20\lang1040\cgrid")
                End If
                Exit Sub

            Case "consegna"
                ' dVerbali holds records split by "¶" and fields split by "¥". Record 0, field 0
                ' is the handover date, which is also the closing date.
                Riga2 = dVerbali.Split(CType("¶", Char))(0).Split(CType("¥", Char))(0)
                DataInLettere(Fl, Riga2)
                PrintLine(Fl, "\pard\s15\qj\li0\ri0\widctlpar\faauto\adjustright")
                ' Mid drops the first character of Prof1, so "da" followed by "l sottoscritto..."
                ' reads "dal sottoscritto", while the plural form loses only its leading space.
                PrintLine(Fl, "{\f1 , in _______________, presso la sede dei lavori, in seguito a preavviso dato da" & Mid(Prof1, 2) & ", sono convenuti sul luogo i sigg. ________________________ titolare dell'Impresa omonima esecutrice dei lavori in oggetto, e ________________ quale responsabile dell'Ufficio tecnico dell'Ente Appaltante " & DatiProgetto(1, 0) & ".\par \par ")
                X = " ha "
                If mSpeciale Then X = " hanno "
                PrintLine(Fl, "Alla presenza continua degli intervenuti e con la scorta del progetto, " & Trim(Prof1) & X & "designato i lavori da eseguirsi, riscontrando le misure e tutte le circostanze di fatto relative ai lavori medesimi, prendendo atto che non sussistono impedimenti per l'accesso ai luoghi sede dei lavori;" & X & "dato lettura del contratto d'appalto aggiungendo le spiegazioni chieste e quelle trovate opportune, tanto al personale d'assistenza quanto all'appaltatore. Questi, già fornito di copia degli elaborati di progetto e dei tipi allegati al contratto, ha dichiarato di non avere difficoltà e dubbiezze, di essere perfettamente edotto di tutti i suoi obblighi e di accettare con il presente atto la formale consegna dei lavori di: }")
                PrintLine(Fl, "{\b\i\f1\ul " & DatiProgetto(1, 2) & " }") 'nome progetto
                PrintLine(Fl, "{\par\par\tab\b\f1 - Data di Inizio Lavori\tab\tab\tab\tab\tab " + frmVerbali.GrConsegna(2, 1).Value + " }")
                PrintLine(Fl, "{\par\tab\b\f1 - Giorni concessi per la ultimazione dei lavori\tab " + frmVerbali.GrGiorni(1, 1).Value + " }")
                PrintLine(Fl, "{\par\tab\b\f1 - Data per la ultimazione dei Lavori\tab\tab\tab " + frmVerbali.GrGiorni(2, 6).Value + "}")

            Case "sospensione", "ripresa"
                If T.StartsWith("s") Then
                    ' Record 1 stores three fields per suspension: field 3N is the suspension date
                    ' and 3N+1 is the resumption date, so N = 2 reads fields 6 or 7.
                    Riga2 = dVerbali.Split(CType("¶", Char))(1).Split(CType("¥", Char))(3 * N)
                Else
                    Riga2 = dVerbali.Split(CType("¶", Char))(1).Split(CType("¥", Char))(3 * N + 1)
                End If
                DataInLettere(Fl, Riga2)
                PrintLine(Fl, "\pard\s15\qj\li0\ri0\widctlpar\faauto\adjustright")
                If T = "sospensione" Then
                    PrintLine(Fl, "{\f1 , considerato che _________________________________, " & Trim(Prof1))
                    X = "O R D I N A"
                    If mSpeciale Then X = "O R D I N A N O"
                    PrintLine(Fl, "\par \par \tab }{\b\f1\fs24 " & X & "}")
                    PrintLine(Fl, "{\f1\par \par all'Impresa }")
                    PrintLine(Fl, "{\f1\fs24 " & DatiProgetto(1, 3) & " }") ' titolare di impresa
                    PrintLine(Fl, "{\f1 che i lavori stessi siano sospesi da oggi. }")
                Else
                    PrintLine(Fl, "{\f1 , " + Trim(Prof1) & "\par \par }")
                    PrintLine(Fl, "{\b\f1\fs22 Premesso}{\f1\par - che con verbale in data }{\b\i\f1 " + frmVerbali.GrSospensioni(2, N * 3).Value + " }") 'data sospensione
                    PrintLine(Fl, "{\f1 veniva ordinata la sospensione dei lavori\par\par }")
                    PrintLine(Fl, "{\b\f1\fs22 Considerato}{\f1\par - che sono venute a mancare le cause che determinarono detta sospensione\par\par}")
                    PrintLine(Fl, "{\b\f1\fs22 Preso Atto}")
                    PrintLine(Fl, "{\f1\par - che il tempo utile già concesso per l'ultimazione dei lavori è di giorni " & gContratto.ToString & " per Contratto}")
                    X = ""
                    ' The extra days line is printed only when suspension or extension days exist,
                    ' and it is omitted when both are zero.
                    If gSospensioni(0) > 0 Then X = " + " & gSospensioni(0).ToString & " per Sospensioni"
                    If gProroghe(0) > 0 Then X = X & " + " & gProroghe(0).ToString & " per Proroghe"
                    If X <> "" Then PrintLine(Fl, "{\f1\par  " & X & "}")
                    PrintLine(Fl, "{\f1\par - che l'ultima sospensione è risultata di giorni \b\fs24 " & gSospensioni(1).ToString & "}")
                    If gProroghe(1) > 0 Then PrintLine(Fl, "{\f1\par - che l'Impresa ha chiesto ed ottenuto ulteriori \b\fs24 " & gProroghe(1).ToString & "\b0\fs20  giorni di Proroga dei tempi contrattuali}")
                    If mSpeciale Then
                        PrintLine(Fl, "{\b\f1\fs24\par\par\tab O R D I N A N O}")
                    Else
                        PrintLine(Fl, "{\b\f1\fs24\par\par\tab O R D I N A}")
                    End If
                    PrintLine(Fl, "{\f1\fs20\par\par all'Impresa " & DatiProgetto(1, 3) & " }")
                    ' The new deadline is record 0, field 1 plus all contract, suspension and
                    ' extension days, minus 1. For example, a start on the 1st with 100 contract
                    ' days and nothing else gives the 100th day, counting the start day. A field
                    ' that cannot be converted to Date raises an exception.
                    X = CStr(CType(dVerbali.Split(CType("¶", Char))(0).Split(CType("¥", Char))(1), Date).AddDays(gContratto + gSospensioni(0) + gSospensioni(1) + gProroghe(0) + gProroghe(1) - 1)).ToString
                    PrintLine(Fl, "{\f1 di riprendere i lavori a partire dalla data odierna, \b fissando come nuovo termine Contrattuale per la Ultimazione dei Lavori il giorno \fs24 " & X & "}")
                End If
            Case "ultimazione"
                DataInLettere(Fl, DataUltimazione)
                ' The completion date also becomes the date after "Lì" in the closing.
                Riga2 = DataUltimazione
                PrintLine(Fl, "{\f1 , in seguito ai riscontri eseguiti in contraddittorio dell'Impresa, " & Prof1 & "\par\par\tab}")
                If mSpeciale Then
                    PrintLine(Fl, "{\b\f1\fs24 CERTIFICANO}")
                Else
                    PrintLine(Fl, "{\b\f1\fs24 CERTIFICA}")
                End If
                PrintLine(Fl, "{\f1\fs22\par\par ")
                PrintLine(Fl, "CHE i lavori in oggetto sono stati completamente ultimati il giorno }")
                PrintLine(Fl, "{\b\i\f1\fs22\ul " & DataUltimazione & "}")
                X = ", e quindi in tempo utile."
                ' DateDiff is negative only when the deadline falls before completion. Finishing
                ' on the 10th against a deadline on the 8th gives -2, which prints "oltre i
                ' termini", while finishing on the same day gives 0, which is in time.
                If DateDiff("d", DataUltimazione, frmVerbali.GrGiorni(2, 7).Value) < 0 Then X = ", oltre i termini contrattuali."
                PrintLine(Fl, "{\f1\fs22 " & X & "}")

            Case Else : Exit Sub
        End Select

        ' The closing and the signatures are shared by the handover, suspension, resumption and
        ' completion reports, with Riga2 set by each branch.
        PrintLine(Fl, "{\f1\par\par Atto fatto in duplice esemplare, firmato dalle parti.\par\par}")
        PrintLine(Fl, "{\f1\b\tab Lì " & Riga2 & "\par \par }")
        PrintLine(Fl, "\pard\nowidctlpar\widctlpar\tqc\tx1418\tqc\tx5954\adjustright ")
        FirmeProfessionisti("T", Fl)
    End Sub
    ''' <summary>
    ''' dProfessionisti(0) fills Pr and dProfessionisti(1) fills Dl. Each "¶" entry is appended
    ''' after a comma with no space, which is why TuttiRTF trims the text after the last comma.
    ''' </summary>
    Public Sub LeggePrDl(ByRef Pr As String, ByRef Dl As String, Optional ByVal Flag As Boolean = True)
        'estrae dall'array dei professionisti (dProfessionisti) la riga del Progettista e D.L.
        Dim R() As String, I, Z As Short
        Pr = ""
        Dl = ""
        For Z = 0 To 1
            R = dProfessionisti(Z).Split(CType("¶", Char))
            For I = 0 To R.Length - 1
                ' Without Flag, "A¥X" becomes "A, con sede in X". With Flag only "A", the part
                ' before the first "¥", is kept.
                Dim kk As String = R(I).Replace("¥", ", con sede in ")
                R(I).Replace("¶", ", ")
                If Flag Then kk = R(I).Split(CType("¥", Char))(0)
                If Z = 0 Then Pr += "," & kk Else Dl += "," & kk
            Next
        Next
        ' Split always returns at least one element, so each string starts with the added comma
        ' and Substring(1) only removes it. For example ",A,B" becomes "A,B".
        Pr = Pr.Substring(1)
        Dl = Dl.Substring(1)
    End Sub
End Module
