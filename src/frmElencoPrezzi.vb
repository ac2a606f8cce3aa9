' Builds price lists from the project summary and shows them in three grids placed on top of each
' other: every price in FGrid1, measured works in FGrid2 and "©"-marked lump-sum works in FGrid3.
' Only one grid is visible at a time. Load runs CreaElencoPrezzi first, then CambiaMenu, whose
' formMenu labels all route through ClicMenu to switch grids or write RTF documents. With
' AttoAggiuntivo set, FGrid1 is cut down to prices found in none of the price-list files, and the
' contract and variant amounts decide which deed entries the menu offers. SottomissioneRTF writes
' the deed into an open file and appends the list through ElencoRTF. The shared Indice, Articolo
' and PzE are saved when the form is created and written back when it closes.
Imports System.IO

Public Class frmElencoPrezzi

    ''' <summary>
    ''' Field initializers take the values of the shared Indice, Articolo and PzE when this instance
    ''' is constructed. FormClosing writes them back, so changes made while the form is open do not
    ''' outlive it; ArticoloPadre, for one, overwrites Articolo.
    ''' </summary>
    Dim oldIndice As Object = Indice
    Dim oldArticolo As Object = Articolo
    Dim oldPzE As Object = PzE

    ''' <summary>
    ''' Starts as "," so that every stored key sits between commas. Adding "A¶B" gives ",A¶B,", and
    ''' searching for ",A¶B," then matches whole keys only, never part of a longer one.
    ''' </summary>
    Dim ArtPadre As String = ","
    Dim TotCorpo As Double
    Dim FMenu As New formMenu

    Dim LstCorpo As New List(Of String)
    Dim VarianteUfficiale As String = ""
    Dim ImpProgetto As Double
    ''' <summary>
    ''' Index 0 holds the original contract and index 1 the contract after an official variant.
    ''' Index 1 is used only when VarianteUfficiale is not empty. Sic and MdO use the same two
    ''' slots.
    ''' </summary>
    Dim ImpContratto(1) As Double
    Dim ImpVariante As Double
    Dim Sic(1) As Double
    Dim MdO(1) As Double
    Dim Messaggio As String
    ''' <summary>
    ''' Must be set before the form loads, because Load, CambiaMenu and CreaElencoPrezzi all read it
    ''' to choose between the full price list and the new-prices mode.
    ''' </summary>
    Friend AttoAggiuntivo As Boolean

#Region " FORM LOAD  -  FORM UNLOAD   -------------------"
    Private Sub frmElencoPrezzi_Load(sender As Object, e As EventArgs) Handles Me.Load

        ExtensionMethods.DoubleBuffered(FGrid1, True)
        ExtensionMethods.DoubleBuffered(FGrid2, True)
        ExtensionMethods.DoubleBuffered(FGrid3, True)

        ' FGrid2 and FGrid3 take FGrid1's exact bounds and anchoring, so changing Visible in
        ' ClicMenu swaps the list in place.
        FGrid2.Size = FGrid1.Size
        FGrid2.Location = FGrid1.Location
        FGrid2.Anchor = FGrid1.Anchor

        FGrid3.Size = FGrid1.Size
        FGrid3.Location = FGrid1.Location
        FGrid3.Anchor = FGrid1.Anchor

        ' Passed ByRef. CreaElencoPrezzi sets it to -1 only when GrRiepiloghi has a single row,
        ' which means there is nothing to list.
        Dim I As Short = 0
        CreaElencoPrezzi(I)
        ' Closed from the dialog's own loop (here and below): Mono drops a Close() in Load while the
        ' worksheet is the active modal form, and a DialogResult set in Load runs FormClosing, which
        ' disposes the form, before ShowDialog's loop starts.
        If I = -1 Then
            Me.BeginInvoke(Sub() Me.DialogResult = DialogResult.Cancel)
            Exit Sub
        End If

        ' Has to follow CreaElencoPrezzi, because the menu choice reads FGrid1's row count and the
        ' amounts computed during loading.
        CambiaMenu()

        Me.Size = New Point(frmFoglioLavoro.Size.Width - 250, frmFoglioLavoro.Size.Height - 100)
        Me.CenterToScreen()

        ' In new-prices mode the comparison uses ImpContratto(1) when an official variant exists.
        ' If the variant amount does not exceed that contract and no new prices are left, nothing
        ' is needed and the form closes.
        If AttoAggiuntivo Then
            Dim TotContratto As Double = ImpContratto(0)
            If VarianteUfficiale <> "" Then TotContratto = ImpContratto(1)
            If ImpVariante <= TotContratto And FGrid1.Rows.Count = 0 Then
                MsgBox("Documento non richiesto perchè non vi sono Nuovi Prezzi e l'importo dei Lavori in Variante non supera quello dell'attuale Cotratto d'Appalto.")
                Me.BeginInvoke(Sub() Me.DialogResult = DialogResult.Cancel)
                Exit Sub
            End If
        End If

        ' A throwaway label with the "show all" text sends ClicMenu down the same path as a real
        ' click on that entry: it highlights any menu label with the same text and shows FGrid1.
        Dim Lb As New Label
        Lb.Text = "T U T T I"
        ClicMenu(Lb, Nothing)

    End Sub
    Private Sub frmElencoPrezzi_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Indice = oldIndice
        Articolo = oldArticolo
        PzE = oldPzE
        ' Disposing here means the instance cannot be shown again after it closes.
        Me.Dispose()
    End Sub

#End Region

#Region " MENU'  -------------------"
    Dim TXT_MENU_DX As String
    Dim TXT_MENU_FX As String
    Dim TXT_MENU_SIL As String
    Private Sub CambiaMenu()
        Dim TxLeft As Short

        TxLeft = FGrid1.Left

        FMenu.AzzeraMenu(Nothing)
        Label2.Text = "Elenco dei Prezzi Unitari utilizzati nel computo di Progetto"
        Dim Menu() As String = {"C H I U D I|30", _
                                ".[10/§]Visualizza Articoli", _
                                "-T U T T I", _
                                ".-Lavori a Misura", _
                                ".-Lavori a Corpo", _
                                "..[10/§]Stampa Elenco", _
                                "-Con Importi", _
                                ".-Senza Importi", _
                                "..|0"}

        ' New-prices mode replaces the whole menu. Slots 2 and 4 hold "?" placeholders that are
        ' filled below with the deed entry and its explanatory message.
        If AttoAggiuntivo Then
            Label2.Text = "Elenco dei NUOVI PREZZI utilizzati nella Perizia di Variante"
            Menu = {"C H I U D I|30", _
                    ".[/§]S T A M P A", _
                    "?", _
                    ".", _
                    "?"}

            ' The default offers both the deed and the price agreement. Example with contract
            ' 100,000: a variant of 95,000 with three new prices leaves only the agreement. A
            ' variant of 120,000 with no new prices leaves only the deed. A variant of 120,000
            ' with new prices keeps both, and Mess stays empty.
            Dim un As String = "[9]-Atto di Sottomissione¶   e¶Concordamento Nuovi Prezzi|60"
            Dim Mess As String = ""
            Dim ImpCorrente As Double = ImpContratto(0)
            If VarianteUfficiale <> "" Then ImpCorrente = ImpContratto(1)
            If ImpVariante <= ImpCorrente And FGrid1.Rows.Count > 0 Then
                un = "[9]-Concordamento Nuovi Prezzi|40"
                Mess = "E' prevista solo la stampa del verbale di Concordamento di Nuovi Prezzi perchè l'Importo dei Lavori in Variante NON supera l'Importo Contrattuale|60"
            End If
            If ImpVariante > ImpCorrente And FGrid1.Rows.Count = 0 Then
                un = "[10]-Atto di Sottomissione|30"
                Mess = "E' prevista solo la stampa dell'Atto di Sottomissione perchè NON sono stati utilizzati Nuovi Prezzi|60"
            End If

            Menu(2) = un
            Menu(4) = "[10/§]" & Mess
        End If

        FMenu.lbVersione.Height = 0
        CreaOggetto(FMenu, Me, 0, 0, TxLeft, Me.ClientSize.Height, 0, "LTB", 1, 0)
        FMenu.CreaListaMenu(Menu, 0)
        ' Every menu control shares ClicMenu, which identifies the command from the sender itself
        ' rather than from a separate handler per entry.
        For Each RCTL As Control In FMenu.Controls
            AddHandler RCTL.Click, AddressOf ClicMenu
        Next
    End Sub
    Private Sub ClicMenu(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Yellow marks the entry already selected, so a repeated click on it does nothing. The
        ' property is reached by late binding on the sender.
        If CType(sender.BackColor, Color) = Color.Yellow Then Exit Sub

        Dim Testo As String = sender.Text
        ' Every test below matches only the start or end of this command string. For example, any
        ' command ending in "misura" shows FGrid2, whatever comes before it.
        Dim Comando As String = formMenu.txtMenu(sender, -1, "")

        ' Highlighting goes by matching text. Labels whose text equals the sender's are all turned
        ' yellow, and every other control goes back to the menu background.
        For Each RCTL As Control In FMenu.Controls
            If RCTL.Text = Testo Then
                RCTL.BackColor = Color.Yellow
            Else
                RCTL.BackColor = FMenu.BackColor
            End If
        Next

        ' Returns at once, so no later test runs on a form that is closing.
        If Comando.StartsWith("chiudi") Then
            Me.Close()
            Exit Sub
        End If
        If Comando.StartsWith("tutti") Then
            FGrid1.Visible = True
            FGrid2.Visible = False
            FGrid3.Visible = False
        End If
        If Comando.EndsWith("misura") Then
            FGrid1.Visible = False
            FGrid2.Visible = True
            FGrid3.Visible = False
        End If
        If Comando.EndsWith("corpo") Then
            FGrid1.Visible = False
            FGrid2.Visible = False
            FGrid3.Visible = True
        End If

        ' Both the "with amounts" and "without amounts" entries end this way. ElencoRTF receives
        ' the whole command and blanks the amounts when it starts with "senza".
        If Comando.EndsWith("importi") Then
            ElencoRTF(Comando)
        End If
        If Comando.StartsWith("attodi") Or Comando.StartsWith("concordamento") Then
            AttiRTF("sottomissione", 0)
        End If

    End Sub
    Private Sub optCon_CheckedChanged(sender As System.Object, e As System.EventArgs)
        Exit Sub
    End Sub
#End Region

#Region " CARICA ELENCO PREZZI   ----------------------------------"
    ''' <summary>
    ''' Formats the three grids, loads and orders the summary grid of frmRiepilogo, and copies each
    ''' priced row into FGrid1 and into either FGrid2 or FGrid3. In new-prices mode it then filters
    ''' FGrid1 and loads the amounts.
    ''' </summary>
    Private Sub CreaElencoPrezzi(ByRef I As Short)
        Dim LastOf As String = ""
        Dim MiaGrid As DataGridView = FGrid1

        If GrRiepiloghi.RowCount = 1 Then
            I = -1
            Exit Sub
        End If

        Dim GrOrigine As DataGridView = FGrid1
        ' All three grids share one layout of seven columns. Column 5 (description) fills the
        ' remaining width, and column 6 holds a key made of the code and description, each
        ' followed by "¶". Column 2 is shown only in new-prices mode.
        For I = 1 To 3
            If I = 2 Then GrOrigine = FGrid2
            If I = 3 Then GrOrigine = FGrid3
            With GrOrigine
                .ColumnCount = 7
                .Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                .Columns(2).Width = 40
                .Columns(3).Width = 60
                If AttoAggiuntivo = False Then
                    .Columns(2).Visible = False
                End If
            End With
        Next

        ' The summary grid is filled, then its own header-click handler is called directly before
        ' any row is read. The duplicate check below compares each row only with the one just
        ' before it, so only identical codes that end up next to each other are dropped.
        With frmRiepilogo.FGrid1
            .ColumnCount = 13
            frmRiepilogo.CaricaGriglia(Nothing, Nothing, Nothing)
            ' The summary form is not shown here, so its grid has no current cell until one is set.
            .CurrentCell = .Item(1, 0)
            frmRiepilogo.FGrid1_ColumnHeaderMouseClick(Me, Nothing)

            Dim OfVecc As String = ""
            Dim TestoSic As String = ""
            Dim TestoMdO As String = ""

            For I = 0 To .RowCount - 1

                If .Item(5, I).Value = "" Then
                    ' salto O.F. senza P.U.
                    ' evidentemente ...sono già nel COMPUTO
                ElseIf I > 0 AndAlso .Item(5, I).Value = .Item(5, I - 1).Value Then
                    ' salto O.F. duplicate
                Else
                    Dim Qta As Short = 0
                    ' Column 3 of the summary is the index of the matching lstQ list. A "©" in
                    ' that list's first cell sends the row to the lump-sum grid FGrid3; otherwise
                    ' it goes to FGrid2.
                    Dim Lst As Short = Val(.Item(3, I).Value)
                    Dim Riga As Short = 0
                    Dim Ini As String = lstQ(Lst)(0, 0).Value
                    If Ini.Contains("©") = False Then
                        MiaGrid = FGrid2
                    Else
                        MiaGrid = FGrid3
                    End If

                    ' Summary columns 4, 5, 6, 7, 9 and 12 become grid columns 0 to 5, and column
                    ' 6 receives the key built from columns 4 and 5. The same row goes into FGrid1
                    ' and into the chosen split grid, and Qta and Riga keep the two new indices.
                    FGrid1.Rows.Add(.Item(4, I).Value, .Item(5, I).Value, .Item(6, I).Value, .Item(7, I).Value, .Item(9, I).Value, .Item(12, I).Value, _
                                    .Item(4, I).Value + "¶" + .Item(5, I).Value + "¶")
                    Qta = FGrid1.Rows.Count - 1

                    MiaGrid.Rows.Add(.Item(4, I).Value, .Item(5, I).Value, .Item(6, I).Value, .Item(7, I).Value, .Item(9, I).Value, .Item(12, I).Value, _
                                     .Item(4, I).Value + "¶" + .Item(5, I).Value + "¶")
                    Riga = MiaGrid.Rows.Count - 1
                    ' SE QUANTITA' SPECIFICATE SU + RIGHE ALLORA ACCORPO
                    If MiaGrid.Item(1, Riga).Value.ToString.Contains(">") Then

                        Ini = MiaGrid.Item(6, Riga).Value
                        Ini = Ini.Replace(" ->", "¶")
                        ' Drops the final character, which is the "¶" appended when the key was
                        ' built.
                        MiaGrid.Item(6, Riga).Value = Ini.Substring(0, Ini.Length - 1)
                        MiaGrid.Rows(Riga).Height = 32
                        MiaGrid.Item(1, Riga).Style.WrapMode = DataGridViewTriState.True
                        MiaGrid.Item(4, Riga).Style.WrapMode = DataGridViewTriState.True
                        MiaGrid.Item(5, Riga).Value = MiaGrid.Item(5, Riga).Value + MiaGrid.Item(5, Riga).Value

                        FGrid1.Rows(Qta).Height = 32
                        FGrid1.Item(1, Qta).Style.WrapMode = DataGridViewTriState.True
                        FGrid1.Item(4, Qta).Style.WrapMode = DataGridViewTriState.True
                        FGrid1.Item(5, Qta).Value = MiaGrid.Item(5, Riga).Value
                        FGrid1.Item(6, Qta).Value = MiaGrid.Item(6, Riga).Value

                    End If

                    ' Column 0 holds the group heading. Each grid tracks its own last heading
                    ' (LastOf, OfVecc, TestoMdO), seeded from its first row, and blanks any
                    ' repeat. For example, A, A, B becomes A, "", B, so ElencoRTF prints one
                    ' heading row per run.
                    If Qta = 0 Then LastOf = FGrid1.Item(0, Qta).Value
                    If Riga = 0 And MiaGrid Is FGrid2 Then OfVecc = MiaGrid.Item(0, Riga).Value
                    If Riga = 0 And MiaGrid Is FGrid3 Then TestoMdO = MiaGrid.Item(0, Riga).Value

                    If Qta > 0 Then
                        If FGrid1.Item(0, Qta).Value = LastOf Then
                            FGrid1.Item(0, Qta).Value = ""
                        Else
                            LastOf = FGrid1.Item(0, Qta).Value
                        End If
                    End If

                    If Riga > 0 And MiaGrid Is FGrid2 Then
                        If MiaGrid.Item(0, Riga).Value = OfVecc Then
                            MiaGrid.Item(0, Riga).Value = ""
                        Else
                            OfVecc = MiaGrid.Item(0, Riga).Value
                        End If
                    End If
                    If Riga > 0 And MiaGrid Is FGrid3 Then
                        If MiaGrid.Item(0, Riga).Value = TestoMdO Then
                            MiaGrid.Item(0, Riga).Value = ""
                        Else
                            TestoMdO = MiaGrid.Item(0, Riga).Value
                        End If
                    End If

                End If

            Next
        End With

        ' New-prices mode first removes from FGrid1 every price found in a price-list file. It
        ' then passes ImpProgetto, ImpContratto, ImpVariante, Sic and MdO to
        ' ImportiProgettoContrattoVariante; Load, CambiaMenu and SottomissioneRTF read these
        ' afterwards. The second call is made only for an official variant, with empty text
        ' meaning there is none.
        If AttoAggiuntivo Then
            ' CREO L'ELENCO DEI NUOVI PREZZI
            I = 0
            CreaElencoNuoviPrezzi(I)
            If I = -1 Then Exit Sub

            ImportiProgettoContrattoVariante(ImpProgetto, ImpContratto(0), ImpVariante, Sic(0), MdO(0), "")
            If VarianteUfficiale <> "" Then
                ImportiProgettoContrattoVariante(0, ImpContratto(1), 0, Sic(1), MdO(1), VarianteUfficiale)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Collects the article keys from the price lists of the latest programs, plus the official
    ''' list, into one string. It then removes from FGrid1 every row whose key appears in that
    ''' string, so what remains are prices that exist in none of those lists.
    ''' </summary>
    Private Sub CreaElencoNuoviPrezzi(ByRef I As Short)
        Dim CartellaProgetto As String = CartellaCorrente & "\"
        Dim ArticoliComputo As String = ""
        Dim ProgrammaAlfa As String = ""
        Dim MiaGrid As DataGridView = FormAvvio.FGrid1
        Dim ElencoArt() As String = {}
        Dim ultimoProgTrovato As String = ""

        ' Walks FormAvvio's grid from the last row upward. Rows whose name contains "*" are
        ' skipped, and the walk stops at the first name starting with "V" or "P", so only the
        ' programs after that point are read.
        For I = MiaGrid.Rows.Count - 1 To 0 Step -1
            Dim DaCercare As String = MiaGrid.Item(0, I).Value
            ProgrammaAlfa = MiaGrid.Item(1, I).Value

            ' SE LISTINO COMPLETO SALTO
            If ProgrammaAlfa.Contains("*") Then Continue For

            ' ESCO DA RICERCA PER PROGR. PRECEDENTI
            If ProgrammaAlfa.StartsWith("V") Or ProgrammaAlfa.StartsWith("P") Then Exit For
            ' PRENDO TUTTI IL  PROG. e LISTINI ASSOCIATI
            Dim DaCercarePrg As String = CartellaProgetto & ProgrammaAlfa & "_Prg"
            Dim CodFileAccesso As String = ""
            ElencoArt = LeggeScriveFile(DaCercarePrg, CodFileAccesso, "R", False, System.Text.Encoding.UTF8)
            ' SALTO ULTIMO LISTINO UFFICIALE

            If ElencoArt(6) = Path.GetFileName(Cliente) Then Continue For

            Dim DaCercareArt As String = CartellaProgetto & ElencoArt(6) & "_Art"
            CodFileAccesso = ""
            ElencoArt = LeggeScriveFile(DaCercareArt, CodFileAccesso, "R", True, Nothing)

            ' Field 1 of each tab-separated line is appended unless it already occurs somewhere in
            ' the string. Since the string is one plain concatenation, later Contains tests match
            ' substrings anywhere in it.
            For II As Short = 0 To ElencoArt.Length - 1
                ProgrammaAlfa = ElencoArt(II).Split(Chr(9))(1)
                ' SE L'ARTICOLO POST PROGR. NON C'E' LO AGGIUNGO
                If ArticoliComputo.Contains(ProgrammaAlfa) = False Then
                    ArticoliComputo &= ProgrammaAlfa
                End If
            Next
        Next

        ' AGGIUNGO IL LISTINO UFFICIALE IN TESTA 
        ProgrammaAlfa = CartellaCorrente & "\" & ProgUfficiale
        Dim DaCercareArtUff As String = CartellaProgetto & ProgUfficiale & "_Art"
        Dim CodFileUfficiale As String = ""
        ElencoArt = LeggeScriveFile(DaCercareArtUff, CodFileUfficiale, "R", True, Nothing)
        For I = 0 To ElencoArt.Length - 1
            ProgrammaAlfa = ElencoArt(I).Split(Chr(9))(1)
            ' SE L'ARTICOLO POST PROGR. NON C'E' LO AGGIUNGO
            If ArticoliComputo.Contains(ProgrammaAlfa) = False Then
                ArticoliComputo &= ProgrammaAlfa
            End If
        Next

        ' RIMUOVO I PREZZI GIA' PRESENTI NEL LISTINO UFFICIALE
        For I = FGrid1.Rows.Count - 1 To 0 Step -1
            ProgrammaAlfa = FGrid1.Item(6, I).Value
            If ArticoliComputo.Contains(ProgrammaAlfa) Then
                FGrid1.Rows.RemoveAt(I)
            End If
        Next

        I = 0
    End Sub
    Private Sub AggiornaElenco()


    End Sub

#End Region

#Region " CARICA ARTICOLO PADRE -----------------"
    ''' <summary>
    ''' Given a description ending like the model above, this takes the text after the marker up to
    ''' ")", for example "04.25.005", as the referenced article. It records Indice¶Articolo in
    ''' ArtPadre once, asks ArticoloDiTariffa for that article's data, and inserts a row for it.
    ''' </summary>
    Private Sub ArticoloPadre(ByVal A As String)
        ' MODEL: 04.CONSOLIDAMENTO OPERE STRUTTURALI (25^); 005 - CALCESTRUZZO A PRESTAZIONE GARANTITA ...(come all'art. 04.25.005)
        Dim Txt As String = " ...(come all'art. "
        Dim Riga As Short = FGrid1.Rows.Count - 1

        If A.Contains(Txt) = False Then Exit Sub
        ' TROVATO ...cerco subito il codice articolo

        Txt = A.Substring(A.IndexOf(Txt) + Txt.Length)
        Articolo = Txt.Split(")")(0)
        ' CONTROLLO SE L'HO GIA' MESSO
        Txt = Indice & "¶" & Articolo
        If ArtPadre.Contains("," & Txt & ",") Then Exit Sub

        ArtPadre &= Txt & ","

        ' CERCO IL P:U: DELL'ART. CITATO
        A = "-"

        Dim Padre As String = ""
        Dim UnMis As String = ""
        Dim FlgVis As String = ""
        Dim Calc As String = ""
        ArticoloDiTariffa(Padre, UnMis, FlgVis, A, Calc)
        ' Riga was taken before the insert, so the new row lands just before what was then the
        ' last row of FGrid1.
        FGrid1.Rows.Insert(Riga, Indice, "", Articolo, "", "", A, Txt)
        Exit Sub

    End Sub
#End Region

#Region " STAMPA ELENCO RTF "
    ''' <summary>
    ''' Works in two modes. With Fl at 0 it opens a new file, writes the header blocks and title,
    ''' then the rows, then closes the file and opens it by name. With an open Fl from
    ''' SottomissioneRTF it jumps to AccodaDoc and appends only the rows.
    ''' </summary>
    Private Sub ElencoRTF(Optional ByVal T As String = "", Optional ByVal Fl As Short = 0)
        Dim txTitolo As String = ""
        Dim word As String = ""

        If Fl > 0 Then GoTo AccodaDoc
        Fl = FreeFile()
        frmOpzioniStampe.AprePerWord(Fl)
        ' A -1 left in Fl by AprePerWord stops the print before anything is written.
        If Fl = -1 Then Exit Sub

        BlocchiRTF(Fl, 1)
        BlocchiRTF(Fl, 2)
        ' INTESTAZIONE ATTO 
        txTitolo = "ELENCO DEI PREZZI UNITARI IN BASE AI QUALI, SOTTO DEDUZIONE DEL RIBASSO D'ASTA, SARANNO PAGATI I LAVORI A MISURA E LE SOMMINISTRAZIONI PER OPERE AD ECONOMIA"
        If FGrid3.Visible = True Then
            txTitolo = "ELENCO DEI PREZZI UNITARI COMPONENTI I CORPI D'OPERA"
        End If
        PrintLine(Fl, "\pard\plain \s15\qj\ri-144\nowidctlpar\widctlpar\adjustright\f1\fs18\lang1040\cgrid")
        PrintLine(Fl, "{\f1 " & txTitolo & "\par \par}")
AccodaDoc:
        For I As Short = 0 To FGrid1.RowCount - 1

            PrintLine(Fl, "\pard \nowidctlpar\widctlpar\adjustright")

            ' Column 0 is non-empty only on the first row of each group (see CreaElencoPrezzi), so
            ' a full-width heading row is written once per group.
            If FGrid1.Item(0, I).Value <> "" Then
                ImpostaTabella({9243}, Fl, Nothing, Nothing)
                PrintLine(Fl, "\pard\nowidctlpar\widctlpar\intbl\adjustright")
                PrintLine(Fl, "{\b\f1\ql " + FGrid1.Item(0, I).Value + "\cell }")

                PrintLine(Fl, "\pard \nowidctlpar\widctlpar\intbl\adjustright")
                PrintLine(Fl, "{\b\f1 \row }")
            End If

            Dim Bordi() As Short = {1, 1, 1, 1}
            Dim Ripresa As String = FGrid1.Item(2, I).Value
            Dim Unita As String = FGrid1.Item(3, I).Value
            Dim Preszzo As String = FGrid1.Item(4, I).Value
            Dim LoghiPerc As String = ""

            ' When a unit is present, the third border flag is cleared because a second row with
            ' unit and price follows beneath this one.
            If Unita <> "" Then Bordi = {1, 1, 0, 1}
            ImpostaTabella({1500, 8279, 9243}, Fl, Bordi, Nothing)

            txTitolo = FGrid1.Item(1, I).Value
            ' SE PREZZO PERCENTUALE, RECUPERO L'ARTICOLO DI RIFERIMENTO 
            If txTitolo.Contains(">") Then
                LoghiPerc = txTitolo.Split(">")(1)
                txTitolo = txTitolo.Split(">")(0)
            End If

            word = FGrid1.Item(5, I).Value
            word = word.Trim
            ' A trailing "cam" in any case is removed from the description and shown instead as a
            ' separate "CAM" paragraph under the code.
            If word.ToLower.EndsWith("cam") Then
                word = word.Substring(0, word.Length - 3)
                txTitolo &= "\par CAM"
            End If
            ' "¶" breaks become sentence breaks, and doubled dots are collapsed: "Scavo.¶Compreso"
            ' gives "Scavo.. Compreso" and then "Scavo. Compreso".
            word = word.Replace("¶", ". ")
            word = word.Replace(".. ", ". ")

            If LoghiPerc <> "" Then
                Preszzo = Preszzo.Split("=")(1)
                Preszzo = Preszzo.Split("%")(0).Trim
                word &= "\par Prezzo Percentuale pari al " & Preszzo & " % del P.U. dell'Articolo " & LoghiPerc
                Unita = ""
            End If


            PrintLine(Fl, "\pard\nowidctlpar\widctlpar\intbl\adjustright")

            PrintLine(Fl, "{\f1\ql " & txTitolo & "\cell\ql " & word & "\cell\qr\cell}")
            PrintLine(Fl, "{\b0\f1 \row }")

            If Unita = "" Then Continue For

            Dim Bord(,) As Short = New Short(,) _
                {{0, 1, 1, 1}, _
                 {0, 0, 1, 0}, _
                 {0, 0, 1, 1}}
            ImpostaTabella({1500, 8279, 9243}, Fl, Bordi, Bord)
            PrintLine(Fl, "\pard\tqr\tx6470")
            txTitolo = FGrid1.Item(4, I).Value
            CompattaLire(txTitolo)
            Diconsi(txTitolo, 1, 0, "")
            ' For a print without amounts, both the wording of the price and the figure are
            ' blanked, but the unit row is still written.
            If T.StartsWith("senza") Then txTitolo = "" : Preszzo = ""
            ' Each UnitaMisura entry is a "¥" list of "code<TAB>name" items. A unit "m2" matching
            ' "m2<TAB>name" becomes "name (m2) € " followed by the price text. Unit "N" and units
            ' with no match are printed as they are.
            If Unita <> "N" Then
                For II As Short = 0 To UnitaMisura.Length - 1
                    If UnitaMisura(II) = "" Then Continue For
                    Dim arr() As String = UnitaMisura(II).Split("¥")
                    For III As Short = 0 To arr.Length - 1
                        If arr(III).StartsWith(Unita & Chr(9)) Then
                            Unita = arr(III).Split(Chr(9))(1) & " (" & Unita & ") € " & txTitolo
                        End If
                    Next
                Next
            End If

            PrintLine(Fl, "{\f1\b\cell\qr " & Unita & "     €" & Chr(160) & "\cell\qr " & Preszzo & "\cell}")
            PrintLine(Fl, "{\f1 \row }")

        Next
        ' In new-prices mode the file is left open and unfinished, so that SottomissioneRTF can
        ' keep writing after the list.
        If AttoAggiuntivo = True Then Exit Sub

        PrintLine(Fl, "\pard\nowidctlpar\widctlpar\adjustright")
        PrintLine(Fl, "{\f1\par}}")
        FileClose(Fl)
        ' The path is the AttiDefinitivi folder next to Cliente, with Cliente's file name plus
        ' "_ElencoPrezzi.Rtf".
        word = Path.GetDirectoryName(Cliente) & "\AttiDefinitivi\" & Path.GetFileName(Cliente)
        word &= "_ElencoPrezzi.Rtf"
        DocumentoInWord(word)

    End Sub
#End Region

#Region " ATTO DI SOTTOMISSIONE - RTF "
    ''' <summary>
    ''' Writes the whole deed into file Fl, which the caller must already have opened, and closes it
    ''' at the end. Rib is the discount wording used in the text. The price-agreement title and the
    ''' price list appear only when FGrid1 has rows.
    ''' </summary>
    Public Sub SottomissioneRTF(ByVal Fl As Short, ByVal Rib As String)
        Dim Str As String
        Dim I As Short

        ' LEGGO I DATI
        Dim ProgFile As String = ""
        Dim DirDel As String = ""
        LeggePrDl(ProgFile, DirDel, True)
        ' DirDel is a comma list of works directors. "A" gives "Direttore dei Lavori: A", while
        ' "A,B,C" gives "Direttori dei Lavori: A, B e C", with "e" before the last name only.
        Dim DirettoriLavori() As String = DirDel.Split(",")
        Dim Testo As String = "Direttore dei Lavori: " & DirettoriLavori(0)
        If DirettoriLavori.Length > 1 Then
            Testo = Testo.Replace("ore", "ori")
        End If
        For I = 1 To DirettoriLavori.Length - 1
            If I < DirettoriLavori.Length - 1 Then
                Testo &= ", " & DirettoriLavori(I)
            Else
                Testo &= " e " & DirettoriLavori(I)
            End If
        Next
        DirDel = Testo

        PrintLine(Fl, "\pard\plain\qc\nowidctlpar\widctlpar\outlinelevel0\adjustright\fs20\lang1040\cgrid")
        PrintLine(Fl, "{\b\f1\fs24\charscalex120 ATTO DI SOTTOMISSIONE")
        If FGrid1.RowCount > 0 Then
            PrintLine(Fl, "\par e \par VERBALE DI CONCORDAMENTO NUOVI PREZZI")
        End If
        PrintLine(Fl, "\par}\pard \qc\nowidctlpar\widctlpar\adjustright{\f1\fs18\par }")
        PrintLine(Fl, "{\f1 Art. 21 e 22 del Regolamento per la direzione, contabilità e collaudazione dei lavori  dello Stato approvato con R.D. 25.Maggio.1895, n° 350 \par }")
        PrintLine(Fl, "{\f1\cgrid0\par }")
        PrintLine(Fl, "\pard \qj\ri-9\nowidctlpar\widctlpar\adjustright ")
        PrintLine(Fl, "{\f1\fs24\cgrid0 Premesso: \par }")
        PrintLine(Fl, "\pard \qj\fi-709\li709\ri-9\nowidctlpar\widctlpar\adjustright ")
        PrintLine(Fl, "{\f1\fs24\par }")

        PrintLine(Fl, "\pard \qj\fi-709\li709\ri-11\sl360\slmult1\nowidctlpar\widctlpar\adjustright ")
        PrintLine(Fl, "{\f1\fs22 Che \tab con contratto " & DatiProgetto(1, 8) & ", }")
        PrintLine(Fl, "{\f1\fs22\cgrid0 l'Ente Appaltante " & DatiProgetto(1, 0) & " ha affidato all'Impresa }")
        PrintLine(Fl, "{\f1\fs22 " & DatiProgetto(1, 3) & " }")
        PrintLine(Fl, "{\f1\fs22\cgrid0 i lavori indicati in oggetto per l'importo offerto di ")
        PrintLine(Fl, SimbMon & "\~" & Formatta(ImpContratto(0), "", "") _
                  & " su quello a base di gara di " _
                  & SimbMon & "\~" & Formatta(ImpProgetto, "", ""))

        ' No discount sentence is written when the offer was made by prices or the discount
        ' percentage is zero; a semicolon ends the paragraph instead.
        If offertaPrezzi = True Or prcRibasso = 0 Then
            PrintLine(Fl, ";")
        Else
Stop
            Str = ", sul quale, a meno "
            I = vManoDopera
            If Not ManoDoperaSi Then I = 0
            If vRibasso < 0 And I = 0 Then
                Str &= "dell'importo relativo agli oneri della Sicurezza"
            End If
            If vRibasso < 0 And I > 0 Then
                Str &= "dell'importo relativo agli oneri della Sicurezza e dell'importo relativo al costo della Mano d'Opera"
            End If

            PrintLine(Fl, Str & ", è stato applicato un " & Rib & " pari a " _
                      & SimbMon & "\~" & Formatta(vRibasso, "", "") & "; ")
        End If
        ' The paragraph on the additional deed and its new amount is written only when an official
        ' variant exists.
        If VarianteUfficiale <> "" Then
            PrintLine(Fl, "{\par\f1\fs22 Che \tab l’approvazione di una successiva Perizia di Variante portò alla stipula dell’Atto Aggiuntivo " & DatiProgetto(1, 9) & ", }")
            PrintLine(Fl, "{\f1\fs22\cgrid0 con il quale fu concordato un nuovo importo dei lavori appaltati pari a ")
            PrintLine(Fl, SimbMon & "\~" & Formatta(ImpContratto(1), "", "") & ";")
        End If

        PrintLine(Fl, "\par Che \tab durante lo svolgimento dei lavori si è reso necessario eseguire alcuni lavori " _
                  & "per la cui contabilizzazione mancano i relativi prezzi unitari dalla lista allegata al sopracitato Contratto d'Appalto; ")
Stop
        ' Reads the second "¶" field of dVerbali, a "¥" list of triples. The third from last is the
        ' date of the last suspension, so "a¥b¥c¥d¥e¥f" gives "d"; a last suspension with no
        ' resumption yet is saved alone ("a¥b¥c¥d" gives "d").
        Str = dVerbali.Split("¶")(1)
        If Str <> "" Then
            I = Str.Split("¥").Length
            If I Mod 3 = 1 Then I += 2
            Str = Str.Split("¥")(I - 3)
        End If
        If Str <> "" Then
            PrintLine(Fl, "\par Che \tab a seguito di ciò è stata ordinata una sospensione dei lavori con regolare verbale in data " _
                      & Str & "; \par }")
        End If

        PrintLine(Fl, "\pard \qj\ri-9\nowidctlpar\widctlpar\adjustright ")
        PrintLine(Fl, "{\f1\fs24\cgrid0\par }")

        PrintLine(Fl, "\pard \sl480\slmult1\nowidctlpar\widctlpar\adjustright ")
        PrintLine(Fl, "{\f1\fs24 Tutto ciò premesso: \par }")
        ' Today's date, formatted as dd/MM/yyyy, is passed to DataInLettere, which writes it into
        ' the file.
        Str = DateTime.Parse(Now).ToString("dd/MM/yyyy")
        DataInLettere(Fl, Str)
        ' The angle-bracket texts for place and name are written as literal text in the document.
        PrintLine(Fl, "{\f1\fs22  in <nome località>, tra i sottoscritti intervenuti: \par \par }")
        PrintLine(Fl, "\pard\plain \qj\fi-283\li567\sl480\slmult1\nowidctlpar\widctlpar\adjustright \fs20\lang1040\cgrid ")
        PrintLine(Fl, "{\f1\fs22\cgrid0 -\tab " & DirDel & "\par }")
        PrintLine(Fl, "{\f1\fs22 -\tab <nome>, legale rappresentante dell'Impresa assuntrice dei lavori di che trattasi. \par }")

        PrintLine(Fl, "\pard \qj\sl480\slmult1\nowidctlpar\widctlpar\adjustright ")
        Str = "sono stati concordati i seguenti Nuovi Prezzi Unitari in base ai quali"
        ' The article before Rib depends on the sign of prcRibasso: "l'" for a positive value,
        ' "il" for a negative one, and no discount wording at zero.
        If prcRibasso > 0 Then
            Str &= ", con l'" & Rib & ", "
        ElseIf prcRibasso < 0 Then
            Str &= ", con il " & Rib & ", "
        Else
            Str &= " "
        End If
        PrintLine(Fl, "{\f1\fs22\cgrid0" & Str & "saranno liquidate le categorie di lavoro non previste nel Progetto Originario. \par }")
        If FGrid1.RowCount > 0 Then
            PrintLine(Fl, "\pard\qc\nowidctlpar\widctlpar\outlinelevel0\adjustright ")
            PrintLine(Fl, "{\b\f1\fs24 ELENCO DEI NUOVI PREZZI \par }")
            PrintLine(Fl, "\pard\qc\nowidctlpar\widctlpar\adjustright ")
            PrintLine(Fl, "{\b\f1\fs24 \par }")
            ' Appends the rows into this same open file. Because AttoAggiuntivo is set, ElencoRTF
            ' returns without closing it.
            ElencoRTF(, Fl)
        End If

        PrintLine(Fl, "\pard\qj\ri-9\nowidctlpar\widctlpar\adjustright ")
        PrintLine(Fl, "{\f1\fs24 \par }")

        PrintLine(Fl, "\pard\plain \s25\qj\fi680\sl480\slmult1\nowidctlpar\widctlpar\adjustright \f1\fs22\lang1040\cgrid ")
        PrintLine(Fl, "Agli effetti fiscali si dichiara che l'importo complessivo dei " & "lavori di che trattasi ammonta a ")
        Str = "Contratto d'Appalto"
        Testo = frmFoglioLavoro.ssTotNetto.Text
        CompattaLire(Testo)
        Dim TotNetto As Double = Val(Testo)

        Testo = Formatta(ImpVariante, "", "") & ", "
        If vRibasso < 0 Then Testo &= "al netto del ribasso anzidetto, "
        If vRibasso > 0 Then Testo &= "compreso l'aumento anzidetto, "
        PrintLine(Fl, SimbMon & "\~ " & Testo)

        Dim curImporto As Double = ImpContratto(0)
        If VarianteUfficiale <> "" Then curImporto = ImpContratto(1)
        ' The difference is measured against the current contract (ImpContratto(1) after an
        ' official variant). With a contract of 100,000, a variant of 112,500 gives MAGGIORE
        ' 12,500, and 90,000 gives "-10,000", shown as MINORE 10,000 once the minus sign is
        ' stripped.
        Dim Dif As Double = ImpVariante - curImporto
        Testo = Formatta(Dif, "", "")
        Dim lire As String = Testo
        CompattaLire(lire)
        Diconsi(lire, 1, 0, "")
        If Testo.StartsWith("-") Then
            Testo = Testo.Substring(1)
            PrintLine(Fl, "con un MINORE ")
        Else
            PrintLine(Fl, "con un MAGGIORE ")
        End If
        PrintLine(Fl, "importo di " & SimbMon & "\~" & Testo & " (diconsi " & _
                      Moneta & " " & lire & ") " & _
                      "rispetto al Precedente " & Str & " (pari a " & SimbMon & " " & Formatta(curImporto, "", "") & ")")
        PrintLine(Fl, "\par \pard\plain \qj\fi680\sl480\slmult1\nowidctlpar\widctlpar\adjustright \fs20\lang1040\cgrid ")
        PrintLine(Fl, "{\f1\fs22\cgrid0 Il presente verbale è immediatamente impegnativo per " _
                  & "l'Impresa per cui la stessa s'impegna a rinunciare, così come esplicitamente rinuncia, ad " _
                  & "eventuali indennizzi o compensi per maggiori oneri e magisteri concernenti i lavori di che trattasi, ")
        PrintLine(Fl, "mentre lo sarà per l'Ente Appaltante " & DatiProgetto(1, 0))
        PrintLine(Fl, " solo dopo le intervenute approvazioni di rito.\par}")
        PrintLine(Fl, "\pard\nowidctlpar\widctlpar\tqc\tx1418\tqc\tx5954\adjustright")

        ' The signatures come last, then the file is closed. After this the caller's Fl can no
        ' longer be written to.
        FirmeProfessionisti("T", Fl)
        FileClose(Fl)
    End Sub

#End Region

#Region " PAINT "
    ''' <summary>
    ''' A static counter lets only the first paint of the form do anything. If Messaggio is set, it
    ''' is shown once with "¶" turned into line breaks and then cleared; every later paint returns
    ''' immediately.
    ''' </summary>
    Private Sub frmElencoPrezzi_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Static N As Short

        N += 1
        If N > 1 Then Exit Sub

        If Messaggio = "" Then Exit Sub
        MsgBox(Messaggio.Replace("¶", vbNewLine))
        Messaggio = ""

    End Sub
#End Region

End Class
