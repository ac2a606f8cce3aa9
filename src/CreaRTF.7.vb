' Builds Rich Text Format documents by writing markup line by line to a file opened by file
' number. BlocchiRTF writes fixed blocks chosen by an index: the root group with its font, colour
' and style tables, the info group with page setup, and a table of project data. For the project
' table it first calls MarginiLogo, which sets margins and, when a logo is configured, copies
' markup from LogoUtente.Txt and starts the table row itself. salRTF produces a whole progress
' report: it opens the output into m, writes blocks 1 and 2, a page header with column headings
' and, for most values of Comp, the acts section, then passes m to ScriveSAL and ChiudeSAL.
Partial Module CreaRTF

    ''' <summary>
    ''' File number of the RTF being written by salRTF, filled in by frmOpzioniStampe.AprePerWord;
    ''' salRTF stops at once when it is -1 after that call.
    ''' </summary>
    Private m As Integer

    ''' <summary>
    ''' Fl must be an open output file number; Index 0, and any value other than 1 to 4, writes
    ''' nothing.
    ''' </summary>
    Public Sub BlocchiRTF(ByVal Fl As Short, ByVal Index As Short)
        Select Case Index
            Case 0
            Case 1 : 'scrive intestazione
                ' Opens the root group "{\rtf1" without closing it, so the closing brace must come
                ' from whatever writes after these blocks; fonts f0 to f2 defined here are the \f1
                ' and \f2 used throughout.
                PrintLine(Fl, "{\rtf1\ansi\ansicpg1252\uc1\deff0\deflang1033\deflangfe1040")
                PrintLine(Fl, "{\fonttbl")
                PrintLine(Fl, "{\f0\froman\fcharset0\fprq2{\*\panose 02020603050405020304}Times New Roman;}")
                PrintLine(Fl, "{\f1\fswiss\fcharset0\fprq2{\*\panose 020b0604020202020204}Arial;}")
                PrintLine(Fl, "{\f2\fmodern\fcharset0\fprq1{\*\panose 02070309020205020404}Courier New;}")
                PrintLine(Fl, "}")
                ' The first colour entry is empty (automatic), so indexes shift by one: \cf2 in
                ' the Hyperlink style is 0,0,255 and \cf12 in FollowedHyperlink is 128,0,128.
                PrintLine(Fl, "{\colortbl;\red0\green0\blue0;\red0\green0\blue255;\red0\green255\blue255;\red0\green255\blue0;\red255\green0\blue255;\red255\green0\blue0;\red255\green255\blue0;")
                PrintLine(Fl, "\red255\green255\blue255;\red0\green0\blue128;\red0\green128\blue128;\red0\green128\blue0;\red128\green0\blue128;\red128\green0\blue0;\red128\green128\blue0;\red128\green128\blue128;\red192\green192\blue192;}")
                PrintLine(Fl, "{\stylesheet")
                PrintLine(Fl, "{\nowidctlpar\widctlpar\adjustright \fs20\lang1040\cgrid \snext0 Normal;}")
                PrintLine(Fl, "{\*\cs10 \additive Default Paragraph Font;}")
                PrintLine(Fl, "{\s15\nowidctlpar\widctlpar\adjustright\f2\fs20\lang1040\cgrid\sbasedon0\snext15 Plain Text;}")
                PrintLine(Fl, "{\*\cs16 \additive \ul\cf2 \sbasedon10")
                PrintLine(Fl, "Hyperlink;}{\*\cs17 \additive \ul\cf12 \sbasedon10 FollowedHyperlink;}")
                PrintLine(Fl, "}")
            Case 2 : 'informazioni del documento
                PrintLine(Fl, "{\info")
                PrintLine(Fl, "{\title STAMPA DOCUMENTI PRODOTTA DAL PROGRAMMA DI CONTABILITA'}")
                PrintLine(Fl, "{\author ING. LUCA BIANCHI - BORGONUOVO}{\operator }")
                PrintLine(Fl, "{\creatim\yr1998\mo2\dy28\hr3\min33}")
                PrintLine(Fl, "{\revtim\yr1998\mo2\dy28\hr3\min33}")
                PrintLine(Fl, "{\version2}{\edmins0}{\nofpages1}{\nofwords63}{\nofchars361}{\*\company  }")
                PrintLine(Fl, "{\nofcharsws0}{\vern73}")
                PrintLine(Fl, "}")
                ' Page setup written after the info group: 11906 by 16838 twips is A4, with left
                ' margin 1985 and right 851 twips (about 3.5 cm and 1.5 cm); salRTF writes its own
                ' setup line after this one.
                PrintLine(Fl, "\paperw11906\paperh16838\margl1985\margr851\margt1021\margb1134\deftab709\widowctrl\ftnbj\aenddoc\hyphhotz283\hyphcaps0\formshade\viewkind4\viewscale100\pgbrdrhead\pgbrdrfoot\fet0\sectd\linex0\headery709\footery709\colsx709\endnhere\sectdefaultcl")
            ' Index 3 gives a narrower table (right edge 8550) with an extra empty line in each
            ' cell and a contract row; Index 4 gives a wider table (right edge 9498, indented 142)
            ' without them.
            Case 3, 4
                'dati progetto
                MarginiLogo(Index, Fl)
                ' An empty DatiProgetto(1, 4) means no logo; only then is the Ente Appaltante row
                ' written, and the later rows write no \trowd of their own, relying on this row
                ' definition.
                If DatiProgetto(1, 4) = "" Then
                    If Index = 3 Then
                        PrintLine(Fl, "\trowd\trgaph70\clvertalt\cltxlrtb\cellx2552\clvertalt\cltxlrtb\cellx8550")
                    Else
                        PrintLine(Fl, "\trowd\trgaph70\trleft142\clvertalt\cltxlrtb\cellx2552\clvertalt\cltxlrtb\cellx9498")
                    End If
                    PrintLine(Fl, "\pard\plain\s19\qj\ri71\nowidctlpar\widctlpar\intbl\adjustright\f2\fs20\lang1040\cgrid")
                    PrintLine(Fl, "{\b\i\f1\fs28 Ente Appaltante\cell }")
                    PrintLine(Fl, "\pard \s19\qj\nowidctlpar\widctlpar\intbl\adjustright ")
                    PrintLine(Fl, "{\b\f1\fs26 " & DatiProgetto(1, 0) & " \par }")
                    PrintLine(Fl, "{\f1 " & DatiProgetto(1, 1))
                    ' Only Index 3 adds an empty paragraph before closing the cell, giving the
                    ' taller rows of that layout.
                    If Index = 3 Then
                        PrintLine(Fl, "\par")
                    End If
                    PrintLine(Fl, "\cell }")
                    PrintLine(Fl, "\pard\plain \nowidctlpar\widctlpar\intbl\adjustright \fs20\lang1040\cgrid ")
                    PrintLine(Fl, "{\row }")
                End If
                PrintLine(Fl, "{\b\i\f1\fs28 Lavori\cell }")
                PrintLine(Fl, "\pard \s19\qj\nowidctlpar\widctlpar\intbl\adjustright ")
                PrintLine(Fl, "{\f1\fs24 " & DatiProgetto(1, 2))
                If Index = 3 Then
                    PrintLine(Fl, "\par")
                End If
                PrintLine(Fl, "\cell }")
                PrintLine(Fl, "\pard\plain \nowidctlpar\widctlpar\intbl\adjustright \fs20\lang1040\cgrid ")
                PrintLine(Fl, "{\row }")
                PrintLine(Fl, "\pard\plain \s19\qj\ri71\nowidctlpar\widctlpar\intbl\adjustright \f2\fs20\lang1040\cgrid ")
                PrintLine(Fl, "{\b\i\f1\fs28 Impresa\cell }")
                PrintLine(Fl, "\pard\s19\qj\nowidctlpar\widctlpar\intbl\adjustright ")
                PrintLine(Fl, "{\f1\fs24 " & DatiProgetto(1, 3))
                If Index = 3 Then
                    PrintLine(Fl, "\par")
                End If
                PrintLine(Fl, "\cell }")
                PrintLine(Fl, "\pard\plain \nowidctlpar\widctlpar\intbl\adjustright \fs20\lang1040\cgrid ")
                PrintLine(Fl, "{\row }")
                If Index = 3 Then
                    PrintLine(Fl, "{\b\i\f1\fs28 Contratto\cell }")
                    PrintLine(Fl, "\pard \s19\qj\nowidctlpar\widctlpar\intbl\adjustright ")
                    Dim TestoContratto As String = DatiProgetto(1, 8)
                    ' Example: DatiProgetto(1, 8) = "n. 12" and DatiProgetto(1, 9) = "n. 3" give
                    ' "n. 12 e Atto di Sottomissione n. 3", but only when VarianteUfficiale is
                    ' also non-empty; otherwise the contract text stands alone.
                    If VarianteUfficiale <> "" And DatiProgetto(1, 9) <> "" Then
                        TestoContratto = TestoContratto & " e Atto di Sottomissione " & DatiProgetto(1, 9)
                    End If
                    PrintLine(Fl, "{\f1\fs24 " & TestoContratto)
                    PrintLine(Fl, "\par")
                    PrintLine(Fl, "\cell }")
                    PrintLine(Fl, "\pard\plain \nowidctlpar\widctlpar\intbl\adjustright \fs20\lang1040\cgrid")
                    PrintLine(Fl, "{\row }")
                End If
                ' A paragraph without \intbl ends the table and leaves an empty line below it.
                PrintLine(Fl, "\pard\plain\s19\qj\ri651\nowidctlpar\widctlpar\adjustright\f2\fs20\lang1040\cgrid ")
                PrintLine(Fl, "{\f1\par }")
        End Select
    End Sub

    Private Sub MarginiLogo(ByVal Index As Short, ByVal Fl As Short)
        Dim riga As String, FileLetto As Short
        If DatiProgetto(1, 4) = "" Then
            ' Without a logo only Index 4 changes margins (1151 twips each side); Index 3 keeps
            ' the page setup already written.
            If Index = 4 Then
                PrintLine(Fl, "\paperw11906\paperh16838\margl1151\margr1151\margt1134\margb1015\deftab709\widowctrl\ftnbj\aenddoc\hyphhotz283\hyphcaps0\formshade\viewkind1\viewscale100\pgbrdrhead\pgbrdrfoot\fet0\sectd\linex0\headery709\footery709\colsx709\endnhere\sectdefaultcl")
            End If
        Else
            ' With a logo the top and bottom margins shrink and \titlepg gives the first page its
            ' own header and footer.
            PrintLine(Fl, "\paperw11906\paperh16838\margl1151\margr1151\margt500 \margb900 \deftab709\widowctrl\ftnbj\aenddoc\hyphhotz283\hyphcaps0\formshade\viewkind1\viewscale100\pgbrdrhead\pgbrdrfoot\fet0\sectd\linex0\headery709\footery709\colsx709\endnhere\titlepg\sectdefaultcl")
            ' FreeFile returns an unused number, so reading the logo does not clash with the
            ' output file Fl.
            FileLetto = FreeFile()
            FileOpen(FileLetto, Application.StartupPath & "\LogoUtente.Txt", OpenMode.Input)
            ' The first four lines of LogoUtente.Txt are read and discarded and the rest copied
            ' unchanged; if the file is missing or has fewer than four lines, an error is raised
            ' here.
            riga = LineInput(FileLetto)  ' leggo \titlepg
            riga = LineInput(FileLetto)  ' leggo \sectd\linex0\headery709\footery709\colsx709\endnhere\sectdefaultcl
            riga = LineInput(FileLetto)  ' leggo pard\plain\s15\qj\ri-170\nowidctlpar\widctlpar\intbl\adjustright
            riga = LineInput(FileLetto)  ' {\i\f1\fs28
            Do While Not EOF(FileLetto)
                riga = LineInput(FileLetto)
                PrintLine(Fl, riga)
            Loop
            FileClose(FileLetto)
            ' Index 3 puts four empty paragraphs under the logo and indents the table by 500
            ' twips; Index 4 uses the same row definition as BlocchiRTF does without a logo.
            If Index = 3 Then
                PrintLine(Fl, "{\par\par\par\par }")
                PrintLine(Fl, "\trowd\trgaph70\trleft500\clvertalt\cltxlrtb\cellx2552\clvertalt\cltxlrtb\cellx8550")
            Else
                PrintLine(Fl, "\trowd\trgaph70\trleft142\clvertalt\cltxlrtb\cellx2552\clvertalt\cltxlrtb\cellx9498")
            End If
            ' This opening table paragraph is the one BlocchiRTF writes itself only when there is
            ' no logo.
            PrintLine(Fl, "\pard\plain\s19\qj\ri71\nowidctlpar\widctlpar\intbl\adjustright\f2\fs20\lang1040\cgrid")
        End If
    End Sub

    Public Sub salRTF(ByVal Lst As List(Of String))
        Dim Titolo, CompSalvato As String
        ' AprePerWord receives m and sets it to the output file number, or to -1 when no file is
        ' to be written.
        frmOpzioniStampe.AprePerWord(m)
        If m = -1 Then
            Exit Sub
        End If
        ' Example: NumSal = 3 gives "Stato Avanzamento Lavori n. 3"; the final-state checkbox
        ' replaces that, and NumSal = 0 clears the title whatever the checkbox says, since that
        ' test comes last.
        Titolo = "Stato Avanzamento Lavori n. " & Format(NumSal, "")
        If frmStampaDocumenti.chFinale.Checked Then
            Titolo = "Stato Finale dei Lavori"
        End If
        If NumSal = 0 Then
            Titolo = ""
        End If
        BlocchiRTF(m, 1)
        BlocchiRTF(m, 2)
        ' This setup line comes after the one from block 2 and adds \titlepg, so the header group
        ' below is the one used on pages after the first.
        PrintLine(m, "\paperw11906\paperh16838\margl1985\margr851\margt1021\margb1134\deftab709\widowctrl\ftnbj\aenddoc\hyphhotz283\hyphcaps0\formshade\viewkind1\viewscale100\pgbrdrhead\pgbrdrfoot\fet0\sectd\linex0\headery709\footery709\colsx709\endnhere\titlepg\sectdefaultcl")
        PrintLine(m, "{\header\pard\plain\nowidctlpar\widctlpar\adjustright\fs20\lang1040\cgrid")
        PrintLine(m, "{\b\i\f1       " & Titolo & "\par }")
        ' First heading row: six cells with edges at 652, 1984, 5840, 6776, 7882 and 10519 twips;
        ' the first five start vertical merges (\clvmgf) and the sixth, PREZZO, spans 7882 to
        ' 10519.
        PrintLine(m, "\trowd \trgaph70\trrh-240\trleft142\trkeep\trbrdrt\brdrs\brdrw10\trbrdrl\brdrs\brdrw10 \trbrdrb\brdrs\brdrw10\trbrdrr\brdrs\brdrw10\trbrdrh\brdrs\brdrw10\trbrdrv\brdrs\brdrw10\clvmgf\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(m, "\cellx652\clvmgf\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(m, "\cellx1984\clvmgf\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(m, "\cellx5840\clvmgf\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(m, "\cellx6776\clvmgf\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\cltxlrtb")
        PrintLine(m, "\cellx7882\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(m, "\cellx10519\pard\qc\nowidctlpar\widctlpar\intbl\adjustright")
        PrintLine(m, "{\f1\fs18 N.\cell Articolo\cell }")
        PrintLine(m, "\pard \nowidctlpar\widctlpar\intbl\adjustright")
        PrintLine(m, "{\f1\fs18 Descrizione Lavori\cell }")
        PrintLine(m, "\pard \qc\nowidctlpar\widctlpar\intbl\adjustright")
        PrintLine(m, "{\f1\fs18 Unità di Misura\cell Quantità\cell PREZZO\cell }")
        PrintLine(m, "\pard \nowidctlpar\widctlpar\intbl\adjustright")
        PrintLine(m, "{\f1\fs18 \row }")
        ' Second heading row: the first five cells continue the merges (\clvmrg) so N. to Quantità
        ' span both rows, while the PREZZO width is split at 9158 into Unitario (1276 twips) and
        ' TOTALE (1361 twips).
        PrintLine(m, "\trowd \trgaph70\trrh-240\trleft142\trkeep\trbrdrt\brdrs\brdrw10\trbrdrl\brdrs\brdrw10 \trbrdrb\brdrs\brdrw10\trbrdrr\brdrs\brdrw10\trbrdrh\brdrs\brdrw10\trbrdrv\brdrs\brdrw10\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(m, "\cellx652\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(m, "\cellx1984\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(m, "\cellx5840\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(m, "\cellx6776\clvmrg\clvertalc\clbrdrt\brdrs\brdrw10\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(m, "\cellx7882\clvertalc\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10\clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(m, "\cellx9158\clvertalc\clbrdrl\brdrs\brdrw10\clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10\cltxlrtb")
        PrintLine(m, "\cellx10519\pard\qc\nowidctlpar\widctlpar\intbl\adjustright ")
        PrintLine(m, "{\f1\fs18 \cell \cell }")
        PrintLine(m, "\pard \nowidctlpar\widctlpar\intbl\adjustright")
        PrintLine(m, "{\f1\fs18 \cell }")
        PrintLine(m, "\pard \qc\nowidctlpar\widctlpar\intbl\adjustright")
        PrintLine(m, "{\f1\fs18 \cell \cell Unitario\cell TOTALE\cell }")
        PrintLine(m, "\pard \nowidctlpar\widctlpar\intbl\adjustright")
        PrintLine(m, "{\f1\fs18 \row }")
        PrintLine(m, "\pard\plain \s16\li-284\ri-1278\sl-20\nowidctlpar\widctlpar\tqc\tx4819\tqr\tx9638\adjustright \fs20\lang1040\cgrid")
        ' The second closing brace ends the header group opened with {\header.
        PrintLine(m, "{\par }}")
        ' For every Comp other than "articolo21" the heading checkbox is set before AttiRTF writes
        ' the acts, and a section break follows, so the measured items start in a new section.
        If Comp <> "articolo21" Then
            frmStampaDocumenti.chTestata.Checked = True
            AttiRTF("sal", m)
            PrintLine(m, "}{\par\sect }")
        End If
        ' The new section uses narrower margins (851 left, 284 right twips) to fit the wide item
        ' table.
        PrintLine(m, "\sectd \marglsxn851\margrsxn284\linex0\headery709\footery709\colsx709\endnhere\sectdefaultcl \pard\plain \s15\nowidctlpar\widctlpar\adjustright \f2\fs20\lang1040\cgrid")
        PrintLine(m, "\pard\plain \s16\li-284\ri-1278\sl-20\nowidctlpar\widctlpar\tqc\tx4819\tqr\tx9638\adjustright \fs20\lang1040\cgrid")
        PrintLine(m, "{\par }")
        ' ScriveSAL may change Comp, so it is saved and restored so that ChiudeSAL sees the value
        ' in place before it.
        CompSalvato = Comp
        ScriveSAL(m)
        Comp = CompSalvato
        ChiudeSAL(m)
        ' When the file code differs from the created one and is not "RIGO RISERVATO", the
        ' temporary file is deleted; On Error Resume Next makes a failed delete pass silently up
        ' to the end of the method.
        If FunzioniCodice.CodiceFile <> FunzioniCodice.CodiceCreato Then
            On Error Resume Next
            If FunzioniCodice.CodiceFile <> "RIGO RISERVATO" Then
                System.IO.File.Delete(MieVariabili.FileTemp)
            End If
        End If
    End Sub

End Module
