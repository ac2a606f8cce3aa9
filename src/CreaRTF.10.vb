' Builds RTF text for a progress statement (SAL). StampaCapitoliSAL groups consecutive chapter
' entries into per-chapter amounts and percentage incidences, then prints them as a Word table
' with totals and the cumulative SAL amount. ScriveSAL turns each priced row of the quantity grid
' into a seven-cell table row. Both write through a Visual Basic file number. ScriveSAL writes to
' a file number its caller has already opened and neither opens nor closes it.
Option Strict Off
Option Explicit On 

Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Partial Module CreaRTF
    ''' <summary>
    ''' Each Lst entry holds three parts: text before "þ" is the grouping key, text before Chr(1) is
    ''' the printed title, and text after Chr(1) is the amount. Lst is changed in place because
    ''' variant chapters are inserted at its head.
    ''' </summary>
    Public Sub StampaCapitoliSAL(ByVal Lst As List(Of String))

        Dim Fl As Short
        Dim TotCap, Totale, Inc, Percentuale As Double
        Dim TotLav As String
        Dim ProgrCap As Short
        Dim StrApp As String
        Dim riga, Cap0, Cap1 As String
        ' Row 0 holds the RTF title, row 1 the incidence percentage and row 2 the amount. The
        ' column index is the chapter number starting at 1, so column 0 stays unused.
        Dim CapRep(,) As String = New String(2, 0) {}

        Dim Flag As Short
        Fl = FreeFile()
        Dim FileSal As String

        ' Earlier SAL price files are read only to decide whether to print. The scan stops at the
        ' first missing or empty file; SAL 3, for example, is "SAL_03_Prz".
        For Flag = 1 To NumSal - 1
            FileSal = DirClient("") & "SAL_" & Format(Flag, "00") & "_Prz"
            If Dir(FileSal, FileAttribute.Normal) = "" Then Exit For
            FileOpen(Fl, FileSal, OpenMode.Input)
            If EOF(Fl) Then FileClose(Fl) : Exit For
            StrApp = LineInput(Fl)
            FileClose(Fl)
            ' A first line that starts with Chr(1) and has no Chr(2) ends the routine before
            ' anything is written.
            If StrApp.StartsWith(Chr(1)) And Not StrApp.Contains(Chr(2)) Then Exit Sub
        Next
        ''inserimento capitoli della perizia di variante
        For Flag = 1 To lstQ.Count - 1
            ' Rows from lstQ index 1 onward are inserted at positions 0, 1, 2…, so they keep their
            ' order ahead of the existing entries. TotCap is still 0 here, so each inserted row
            ' carries a zero amount.
            riga = CStr(lstQ(Flag)(0, 0).Value)
            If riga.StartsWith(Chr(160) & "/" & Chr(160) & "/þ") Then
                ' Substring(4) drops the four leading characters but keeps "þ", so the grouping
                ' key becomes "Capitolo N". For Flag 2 the key is "Capitolo 2".
                riga = "Capitolo " & Flag.ToString & riga.Substring(4)
            End If
            '' inserisce nell'ordine le successive perizie di variante lstQ(1)
            Lst.Insert(Flag - 1, riga & Chr(1) & TotCap.ToString)
        Next

        ' Incidences are computed against this Totale: the contract amount, or for the last or
        ' final SAL the previous SAL totals plus the current total.
        Totale = ImportoContratto
        If frmStampaDocumenti.chUltimo.Checked Or frmStampaDocumenti.chFinale.Checked Then
            Dim ImpSAL As Double = TotSalPrecedenti(0) + TotalGen(0)

            Totale = ImpSAL

        End If

        ' Cap0 holds the previous row's key and Cap1 its printed title. An empty Cap0 marks that
        ' no chapter is open yet.
        TotCap = 0 : Cap0 = "" : Cap1 = ""

        For Flag = 0 To Lst.Count - 1
10:
            riga = Lst(Flag)
            ' For "Scavi þ x" & Chr(1) & "1500", TotLav becomes the compacted "1500", StrApp
            ' becomes "Scavi þ x", and the key becomes "Scavi ".
            StrApp = Mid(riga, InStr(riga, Chr(1)) + 1)
            CompattaLire(StrApp)
            TotLav = StrApp
            StrApp = Left(riga, InStr(riga, Chr(1)) - 1)

            riga = Left(riga, InStr(riga, "þ") - 1)

            ' With a single entry, Cap0 is primed here so the last-row branch adds the amount and
            ' emits it as one chapter.
            If Lst.Count = 1 Then
                Cap0 = riga : Cap1 = riga
            End If
            ' A chapter is closed when the key changes (compared case-insensitively) or when the
            ' last row is reached. The amounts collected so far in TotCap belong to the previous
            ' title in Cap1.
            If (LCase(riga) <> LCase(Cap0) And Cap0 <> "") Or Flag = Lst.Count - 1 Then
                ' indica un cambio Capitolo a meno di LAVORI A CORPO
                Dim CapPrev, Sottocap, Capitolo As String
                CapPrev = "" : Sottocap = "" : Capitolo = ""

                ' CapPrev and Sottocap keep their empty starting values unless ScomponeTitolo sets
                ' them. They control the indentation and the extra RTF lines placed before the
                ' title.
                ScomponeTitolo(CapPrev, Sottocap, Cap1, Capitolo)

                ProgrCap = ProgrCap + 1
                ReDim Preserve CapRep(2, ProgrCap)

                ' On the last row of a continuing chapter, its amount is added before the chapter
                ' is stored, so that amount is included.
                If LCase(riga) = LCase(Cap0) And Cap0 <> "" And Flag = Lst.Count - 1 Then

                    TotCap = TotCap + Val(TotLav)
                End If
                ' The title is indented four spaces when both a parent and a sub-chapter are
                ' present, and two spaces when only one of them is.
                If CapPrev <> "" And Sottocap <> "" Then
                    Cap1 = Space(4) & Cap1
                End If
                If CapPrev <> "" And Sottocap = "" Then
                    Cap1 = Space(2) & Cap1
                End If
                If CapPrev = "" And Sottocap <> "" Then
                    Cap1 = Space(2) & Cap1
                End If
                If CapPrev <> "" Then
                    Sottocap = Space(2) & Sottocap
                End If

                If Trim(Sottocap) <> "" Then


                    Sottocap = Sottocap & "\par "
                End If

                If CapPrev <> "" Then

                    CapPrev = CapPrev & "\par "
                End If

                CapRep(0, ProgrCap) = CapPrev & Sottocap & "\b " & Cap1
                ' The incidence is the chapter amount over Totale. For example, 25000 / 200000 *
                ' 100 gives "12.500" (the decimal mark depends on the locale).
                CapRep(1, ProgrCap) = Format(TotCap / Totale * 100, "0.000")
                CapRep(2, ProgrCap) = Format((TotCap), "")

                ' The row that triggered the change opens the new chapter with its own amount.
                TotCap = Val(TotLav) 'nuovo CAPITOLO

                If LCase(riga) <> LCase(Cap0) And Cap0 <> "" And Flag = Lst.Count - 1 Then
                    'ultima riga letta
                    Cap0 = "" : Cap1 = riga
                    ' When the last row starts a new chapter, the loop jumps back with Cap0 empty.
                    ' That row is then emitted as a chapter of its own, titled with its key.
                    GoTo 10
                End If
            Else
                ' Rows of the same chapter simply add their amounts.
                TotCap = TotCap + Val(TotLav)
            End If
            Cap0 = riga
            Cap1 = StrApp

        Next
        ' After this call, a value of -1 in Fl means nothing is written and the routine returns.
        frmOpzioniStampe.AprePerWord(Fl)
        If Fl = -1 Then Exit Sub

        BlocchiRTF(Fl, 1)
        BlocchiRTF(Fl, 2)
        BlocchiRTF(Fl, 4)

        PrintLine(Fl, "\pard\plain\s15\ri-2\sb120\nowidctlpar\widctlpar\adjustright\f1\fs18\lang1040\cgrid")
        Cap0 = "di Contratto "
        ' The label depends on the SAL. It is contract by default, a variant when ProgUfficiale
        ' differs from PrimiRighi(6), and final accounts when the last or final box is checked,
        ' which takes precedence.
        If ProgUfficiale <> PrimiRighi(6) Then Cap0 = "Perizia di Variante  =  " & SimbMon & "   "
        If frmStampaDocumenti.chUltimo.Checked Or frmStampaDocumenti.chFinale.Checked Then
            Cap0 = "a Consuntivo  =  " & SimbMon & "   "

        End If

        Cap0 = "Importo Netto " & Cap0 & Formatta(Totale, "", "")
        ' From here on, Totale is reused to sum the printed percentages, while Inc sums the
        ' chapter amounts.
        Totale = 0
        PrintLine(Fl, "{\tab\b\s\fs24 " & Cap0 & " }")
        PrintLine(Fl, "{\b0\s0\fs18  su cui sono state calcolate le Incidenze Percentuali}")
        If prcRibasso = 0 Then
            PrintLine(Fl, "{\par \par}")
        Else
            Cap0 = "N.B.: Gli importi dei singoli Capitoli sono al netto del ribasso contrattuale pari a:   " & Math.Abs(prcRibasso).ToString("0.000", nfi)
            ' A positive prcRibasso is reported as an increase. The printed figure is always the
            ' absolute value.
            If prcRibasso > 0 Then Cap0 = Cap0.Replace("del ribasso", "dell'aumento")
            PrintLine(Fl, "{\b0\s0\fs18\par\tab " & Cap0 & "%\par \par }")
        End If

        Dim Txt() As String = {"t638", "t6961", "b8081", "b9654"}
        ImpostaCelleWord(Fl, Txt, -70, "", "", True, False)

        PrintLine(Fl, "\pard\qc\nowidctlpar\widctlpar\intbl\adjustright\b ")
        PrintLine(Fl, "{N°\cell }")
        PrintLine(Fl, "\pard\qj\nowidctlpar\widctlpar\intbl\adjustright\b ")
        PrintLine(Fl, "{Titolo Capitoli\cell }")
        PrintLine(Fl, "\pard\qc\nowidctlpar\widctlpar\intbl\adjustright\b ")
        PrintLine(Fl, "{ Incidenza\par %\cell Importo\par " & SimbMon & "\cell\row }")
        PrintLine(Fl, "\pard\plain\s15\qc\widctlpar\intbl\adjustright\f1\fs18\lang1040\cgrid ")

        For Flag = 1 To ProgrCap
            PrintLine(Fl, "{ " & Format(Flag, "") & "\cell }")
            PrintLine(Fl, "\pard\qj\nowidctlpar\widctlpar\intbl\adjustright ")
            PrintLine(Fl, "{" & CapRep(0, Flag) & "\cell }")
            PrintLine(Fl, "\pard\qr\nowidctlpar\widctlpar\intbl\adjustright\b ")
            ' Format may give a comma decimal mark, and Val reads only a dot. Commas are therefore
            ' replaced before the values are summed.
            riga = Replace(CapRep(1, Flag), ",", ".")
            Totale = Totale + Val(riga)
            Cap0 = Replace(CapRep(2, Flag), ",", ".")
            Inc = Inc + Val(Cap0)
            PrintLine(Fl, "{" & riga & "\cell " & Formatta(Val(Cap0), "", "") & "\cell\row }")
            PrintLine(Fl, "\pard\plain\s15\qc\widctlpar\intbl\adjustright\f1\fs18\lang1040\cgrid ")
        Next
        PrintLine(Fl, "{\cell }")
        PrintLine(Fl, "\pard\qr\nowidctlpar\widctlpar\intbl\adjustright\b ")
        PrintLine(Fl, "{\par Sommano Netti  \cell }")
        PrintLine(Fl, "\pard\qr\nowidctlpar\widctlpar\intbl\adjustright ")
        Cap0 = Formatta(Inc, "", "")
        PrintLine(Fl, "{ " & Format(Totale, "0.000") & "\cell " & Cap0 & "\cell\row }")
        PrintLine(Fl, "\pard\qr\nowidctlpar\widctlpar\intbl\adjustright ")
        PrintLine(Fl, "{\cell }")
        PrintLine(Fl, "\pard\qr\nowidctlpar\widctlpar\intbl\adjustright\b ")
        PrintLine(Fl, "{\par Importo effettivo a tutto il " & Format(NumSal) & "° S.A.L.  \cell }")
        PrintLine(Fl, "\pard\qr\nowidctlpar\widctlpar\intbl\adjustright ")
        ' The final row shows previous SALs plus the current total, independent of the chapter
        ' sums above.
        Totale = TotSalPrecedenti(0) + TotalGen(0)
        PrintLine(Fl, New String() {"{ \cell " & Formatta(Totale, "", "") & "\cell\row }"})
        PrintLine(Fl, "\pard\plain\s15\qj\nowidctlpar\widctlpar\adjustright\f1\fs18\lang1040\cgrid ")

        PrintLine(Fl, "{\par }}")

        FileClose(Fl)
        ' FileTemp is deleted unless the code matches CodiceCreato or equals "RIGO RISERVATO".
        ' Errors from Kill are ignored.
        If CodiceFile <> CodiceCreato Then
            On Error Resume Next
            If CodiceFile <> "RIGO RISERVATO" Then Kill(FileTemp)
        End If

    End Sub
    '''''''''' FINE   stampaCapitoliSal  ''''''''''

    Rem ___________________________________
    Rem | SCELTA PARAMETRI Per STAMPA del SAL | Fl=6
    Rem |_________________________________
    Public Sub RegolareEsecusione(ByVal Fl As Integer)
        ' Fl = 6 riferimenti al PROGETTO

    End Sub

    Public Sub LettereRTF(ByVal Fl As Short, ByVal Rib0 As String, ByVal Rib As String)

    End Sub


    ''' <summary>
    ''' Grid columns used: 0 is the section, 1 and 2 the article, 3 the unit, 5 the quantity, 13 the
    ''' description and 14 the slash-separated price data.
    ''' </summary>
    Private Sub ScriveSAL(ByVal Fl As Short)
        Dim riga, Articolo As String, Esiste As String
        Dim QuantitàComputo As String, Ribasso, Quantità As String, ImportoPosizione As String

        Dim TipoSAL As String = ""
        Dim ArticoloPrec As String = ""
        Dim sTipoPrezzo As String
        Dim DgY As DataGridView = frmQuantitàSal.FGrid1
        Dim NumPrz As Short = 0

        For Y As Short = 0 To DgY.Rows.Count - 1

            ' A non-empty column 0 starts a section. Its value carries over to the following rows
            ' until the next one.
            If DgY(0, Y).Value <> "" Then
                TipoSAL = DgY(0, Y).Value
            End If

            ' Rows with an empty column 2, no article code, "SenzaCodice" or a zero quantity are
            ' skipped. They do not advance NumPrz, so printed numbers stay consecutive.
            If DgY(2, Y).Value = "" Then GoTo continuo
            ArticoloPrec = DgY(2, Y).Value
            If DgY(1, Y).Value <> "" Then ArticoloPrec = DgY(1, Y).Value
            If ArticoloPrec = "" Or ArticoloPrec = "SenzaCodice" Then GoTo continuo

            QuantitàComputo = DgY(3, Y).Value
            Ribasso = QuantitàComputo

            Quantità = DgY(5, Y).Value
            riga = ""
            If TipoSAL = "Corpi d'Opera" Or TipoSAL = "CorpiDopera" Then TipoSAL = "CorpiDopera"

            If Val(Quantità) = 0 Then GoTo continuo

            sTipoPrezzo = DgY(14, Y).Value
            Dim IdxPrezzo As Short = 0
            If offertaPrezzi Then IdxPrezzo = 1
            ' Column 14 is split on "/". Index 0 is used normally and index 1 when offertaPrezzi
            ' is set. The same offset is reused for the +2 and +4 parts when the article contains
            ' ">".
            Dim Prezzo As String = sTipoPrezzo.Split("/")(IdxPrezzo)

            Dim PrezzoOff As String = "¥¥¥¥" + DgY(13, Y).Value
            DgY(10, Y).Value = DgY(10, Y).Value
            DgY(11, Y).Value = DgY(11, Y).Value

            PrezzoComputo(Nothing, 0, PrezzoOff, "", 0, 0)

            If ArticoloPrec.Contains(">") Then
                PrezzoOff += "\par Prezzo Art. " + ArticoloPrec.Split(">")(1) + " " + "(" + sTipoPrezzo.Split("/")(IdxPrezzo + 4) & ") al " + sTipoPrezzo.Split("/")(IdxPrezzo + 2) & "%"
                ArticoloPrec = ArticoloPrec.Split("-")(0).Trim
            End If
            ' After PrezzoComputo, text before the first "¥" only decides whether "Cam" is shown
            ' under the article. The text between the first and second "¥" is printed as the
            ' description.
            Dim Camp As String = PrezzoOff.Split("¥")(0)
            PrezzoOff = PrezzoOff.Split("¥")(1)

            If Camp <> "" Then Camp = "\par Cam"
            NumPrz += 1

            ' The cell right edges 652, 1984, 5840, 6776, 7882, 9158 and 10519 twips define seven
            ' cells: number, article, description, unit, quantity, price and amount.
            PrintLine(Fl, "\trowd \trgaph70\trleft142\trbrdrt\brdrs\brdrw10 \trbrdrl\brdrs\brdrw10 \trbrdrb\brdrs\brdrw10 \trbrdrr\brdrs\brdrw10" _
                & "\trbrdrh\brdrs\brdrw10 \trbrdrv\brdrs\brdrw10 \clvertalt\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb ")
            PrintLine(Fl, "\cellx652\clvertalt\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb ")
            PrintLine(Fl, "\cellx1984\clvertalt\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb ")

            PrintLine(Fl, "\cellx5840\clvertalb\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb ")
            PrintLine(Fl, "\cellx6776\clvertalb\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb ")
            PrintLine(Fl, "\cellx7882\clvertalb\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb ")
            PrintLine(Fl, "\cellx9158\clvertalb\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb ")
            PrintLine(Fl, "\cellx10519")
            PrintLine(Fl, "\pard\plain \sl-260\slmult0\nowidctlpar\widctlpar\intbl\adjustright \fs20\lang1040\cgrid ")

            PrintLine(Fl, "{\f1\fs18\charscalex85 " & NumPrz.ToString & "\cell " & ArticoloPrec & Camp & "\cell }")
            PrintLine(Fl, "\pard \qj\sl-200\slmult0\nowidctlpar\widctlpar\intbl\adjustright ")
            PrintLine(Fl, "{\f1\fs16\charscalex96 " & PrezzoOff & "\cell }")
            PrintLine(Fl, "\pard \sl-260\slmult0\nowidctlpar\widctlpar\intbl\adjustright ")
            PrintLine(Fl, "{\f1\fs18\charscalex90 " & QuantitàComputo & "\cell }")
            PrintLine(Fl, "\pard \qr\sl-260\slmult0\nowidctlpar\widctlpar\intbl\adjustright ")

            ' A price of 50 and a quantity of 12 give 600. With unit "%", a price of 1000 and a
            ' quantity of 12 give 120.
            Dim Imp As Double = Val(Prezzo) * Val(Quantità)
            If QuantitàComputo = "%" Then Imp /= 100

            PrintLine(Fl, "{\f1\fs18\charscalex90 " & Quantità & "\cell " & Prezzo & "\cell " & Formatta(Imp, "", "") & "\cell\row }")
            PrintLine(Fl, "\pard \nowidctlpar\widctlpar\intbl\adjustright ")

continuo:
        Next

    End Sub

End Module
