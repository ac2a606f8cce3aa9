' Part of the work-sheet form that pastes a copied block of rows and articles, checks that the
' block's cross-references resolve, lays out the price options and status-bar totals, and returns
' the grid to a remembered position. It also writes the estimate and its article list to text
' files, blocks numeric input on unsuitable rows, and builds the lump-sum works file for chapters
' whose title carries "©". These routines share form-level state: the current chapter SubCor, the
' chapter grids lstQ, the article grid GrRiepiloghi and the pending-save flag ComandoSalva.
' SalvaComputo(-1) only marks a save as pending, and a later call writes the files.
Imports System.Windows.Forms.DataGridViewCellStyle, System.Windows.Forms.DataGridViewContentAlignment, System.Reflection, System.Diagnostics, System.Text.Encoding
Imports System.Text.RegularExpressions.Regex
Imports System.Runtime.InteropServices, System.Drawing.Printing
Imports System.Text, System.Text.RegularExpressions, System.Globalization

Partial Public Class frmFoglioLavoro
    Inherits Form

    ''' <summary>
    ''' Fills GrBloccoRighi with the leading lines of the block file that have an empty first field,
    ''' and GrBloccoArticoli with the lines from the first non-empty first field onward. DatiNum is
    ''' set to True when any leading line has a non-empty ninth field.
    ''' </summary>
    Private Sub LeggeBloccoCwd(ByRef DatiNum As Boolean)
        Dim NomeFile As String, Testi() As String, I As int16, strCerca As string, strSost As String
        Dim Articoli() As String, J As Int16, Fine As Int16, grbl As DataGridView, IO As Int16
        Dim Rigo As String

        GrBloccoRighi.RowCount = 0 : GrBloccoArticoli.RowCount = 0
        NomeFile = IngObneNix & "Temp\Blocco_Cwd"
        ' Each returned element is one line of tab-separated fields.
        Testi = LeggeScriveFile(NomeFile, "", "R", True, Nothing)
        grbl = GrBloccoRighi
        I = 0 : strCerca = "" : strSost = ""

        ' The first pass loads plain rows and stops at the first article line, remembering its
        ' index in I. The second pass restarts from that index, so the article line that ended the
        ' first pass is not lost.
        For IO = 1 To 2
            For J = I To Testi.Length - 1
                ' If the first pass never found an article line, grbl still points at
                ' GrBloccoRighi and the second pass adds nothing.
                If IO = 2 And grbl Is GrBloccoRighi Then Exit For
                Articoli = Testi(J).Split(Chr(9))
                If IO = 1 And Articoli(0) <> "" Then
                    grbl = GrBloccoArticoli
                    I = J
                    Exit For
                End If

                ' For each article line, field 16 together with field 2 is the article's own key,
                ' and field 16 together with field 17 is the article it refers to. Keys go into
                ' strCerca and references go into strSost, both as ",group¶code" and without
                ' duplicates.
                If IO = 2 And Val(Articoli(0)) > 0 Then
                    Rigo = Articoli(17)
                    ' Lines whose field 16 is "Prezzi Interni" or starts with "§" are still added
                    ' to the grid but take no part in the reference check.
                    If Articoli(16) = "Prezzi Interni" Or Articoli(16).StartsWith("§") Then GoTo VediSeSoloRighi
                    If Rigo <> "" Then
                        Rigo = "," & Articoli(16) & "¶" & Rigo
                        If Not strSost.Contains(Rigo) Then strSost = strSost & Rigo
                    Else
                        Rigo = "," & Articoli(16) & "¶" & Articoli(2)
                        If Not strCerca.Contains(Rigo) Then strCerca = strCerca & Rigo
                    End If
                End If
VediSeSoloRighi:
                grbl.Rows.Add(Testi(J).Split(Chr(9)))
                If IO = 1 And Not DatiNum Then
                    If Articoli.Length > 8 Then
                        If Articoli(8) <> "" Then DatiNum = True
                    End If
                End If
            Next
        Next

        If strSost = "" Then
        Else
            ' Drops the leading comma so that splitting on commas gives one "group¶code" reference
            ' per element.
            strSost = strSost.Substring(1)
            Testi = strSost.Split(",")
            ' Adds the keys of the current chapter's articles (column 4 equal to SubCor) that are
            ' not themselves references. The scan stops at the first row of a later chapter, so it
            ' relies on the rows being ordered by chapter.
            For J = 1 To GrRiepiloghi.Rows.Count - 1
                Rigo = "" : LeggeRigoGriglia(Rigo, GrRiepiloghi, J, 0, 0)
                If Rigo.Split(Chr(9))(17) <> "" Then Continue For
                If Val(Rigo.Split(Chr(9))(4)) < SubCor Then Continue For
                If Val(Rigo.Split(Chr(9))(4)) > SubCor Then Exit For
                Rigo = "," & Rigo.Split(Chr(9))(16) & "¶" & Rigo.Split(Chr(9))(2)
                If Not strCerca.Contains(Rigo) Then strCerca = strCerca & Rigo
            Next
            ' Each reference must match a key from the block or from the current chapter. For
            ' example, a block reference ",A¶12" passes when some article has field 16 "A" and
            ' field 2 "12". Otherwise both block grids are emptied and nothing can be pasted.
            For I = 0 To Testi.Length - 1
                If strCerca.Contains("," & Testi(I)) Then Continue For
                MsgBox("Il blocco che si vuole incollare non è valido perchè contiene un Articolo che fa riferimento ad un Articolo non presente," & _
                       " nè nel Blocco stesso, nè nel Capitolo corrente.") : GrBloccoRighi.RowCount = 0 : GrBloccoArticoli.RowCount = 0
            Next
        End If
    End Sub

    ''' <summary>
    ''' Sets the visibility and checked state of the offer, increment and discount options from
    ''' offertaPrezzi, dIncrementi and prcRibasso, then moves the labels and reports that follow the
    ''' panel.
    ''' </summary>
    Sub AssegnaOpzioni(Optional Flag As Boolean = False)

        chOfferta.Visible = False : chOfferta.Checked = False
        chIncrementi.Visible = Val(dIncrementi) <> 0 : chIncrementi.Checked = chIncrementi.Visible

        If offertaPrezzi Then
            chOfferta.Visible = True
            ' Offer prices start checked unless TipoFile reports a "progetto" file. A checked
            ' offer disables and clears the increments option.
            If TipoFile("") <> "progetto" Then chOfferta.Checked = True
        End If
        If chOfferta.Checked Then chIncrementi.Enabled = False : chIncrementi.Checked = False

        chRibasso.Visible = prcRibasso <> 0

        pnlIncrementi.Visible = offertaPrezzi Or Val(dIncrementi) <> 0

        Dim X As Int16 = FMenu.Width, Y As Int16
        Y = chIncrementi.Height
        If pnlIncrementi.Visible Then X = pnlIncrementi.Left + pnlIncrementi.Width
        Label2.Left = X : Label2.BringToFront()

        Dim X1 As Int16, Y1 As Int16, X2 As Int16, Y2 As Int16
        ' With only one option shown, it is centred vertically in the panel. With both shown,
        ' increments sit at the top and the offer at the bottom. For example, a panel 50 high and
        ' a checkbox 17 high give a centred top of 16.5, stored in an Int16, and a bottom position
        ' of 29.
        X = 4 : Y1 = pnlIncrementi.Height / 2 - Y / 2 : X2 = 5 : Y2 = pnlIncrementi.Height - 4 - Y
        chIncrementi.Top = Y1 : chOfferta.Top = chIncrementi.Top
        If Val(dIncrementi) <> 0 And offertaPrezzi Then chIncrementi.Top = X2 : chOfferta.Top = Y2

        X = FMenu.Width + 2 : If pnlIncrementi.Visible Then X = pnlIncrementi.Left + pnlIncrementi.Width + 2
        ReportTotali.Left = X : ReportCapitolo.Left = X

        Dim I As Single, dic As String = "Ribasso"
        ' Both statements belong to the If, so the chapter label changes to "Aumento" only when
        ' prcRibasso is positive.
        If prcRibasso > 0 Then dic = "Aumento" : ssCapRibassoL.Text = dic

        ' Passing Flag recomputes the totals, redraws the sheet and refreshes the status-bar
        ' labels.
        If Flag Then
            ReportImportiComputo() : ScriveFoglio(0)
            CalcolaResto("", I)
            VisualizzaReportImporti()
        End If

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' A row count of 1 means the grid holds only its first row and no articles.
        If GrRiepiloghi.Rows.Count = 1 Then MsgBox("Il Computo non contiene Articoli.") : Exit Sub
        frmRiepilogo.ShowDialog()
    End Sub

    ''' <summary>
    ''' Shows or hides status-bar label pairs, first for the whole estimate and then for the current
    ''' chapter. Indexes 0 and 1 are never hidden.
    ''' </summary>
    Private Sub VisualizzaReportImporti()
        Dim lstT As New List(Of ToolStripStatusLabel), lstC As New List(Of ToolStripStatusLabel)
        lstT.Add(ssTotale) : lstT.Add(ssTotLordo) : lstT.Add(ssTotSicurezzaL) : lstT.Add(ssTotSicurezza)
        lstT.Add(ssTotManoDoperaL) : lstT.Add(ssTotManoDopera) : lstT.Add(ssTotSommanoL) : lstT.Add(ssTotSommano)
        lstT.Add(ssTotRib) : lstT.Add(ssTotRibassoL) : lstT.Add(ssTotRibasso) : lstT.Add(ssTotNettoL) : lstT.Add(ssTotNetto)

        lstC.Add(ssCapitolo) : lstC.Add(ssCapLordo) : lstC.Add(ssCapSicurezzaL) : lstC.Add(ssCapSicurezza)
        lstC.Add(ssCapManoDoperaL) : lstC.Add(ssCapManoDopera) : lstC.Add(ssCapSommanoL) : lstC.Add(ssCapSommano)
        lstC.Add(ssCapRib) : lstC.Add(ssCapRibassoL) : lstC.Add(ssCapRibasso) : lstC.Add(ssCapNettoL) : lstC.Add(ssCapNetto)

        Dim lst As List(Of ToolStripStatusLabel) = lstT, stat As Boolean = prcRibasso <> 0, I As Int16
        For I = 1 To 2
            If I = 2 Then lst = lstC
            ' The safety pair is shown when its total is positive, and the labour pair also needs
            ' ManoDoperaSi. Grand totals come from TotalGen and chapter totals from TotRibInc for
            ' SubCor.
            If I = 1 Then stat = TotalGen(2) > 0 : lst(2).Visible = stat : lst(3).Visible = stat _
            : stat = TotalGen(3) > 0 And ManoDoperaSi : lst(4).Visible = stat : lst(5).Visible = stat _
            Else stat = TotRibInc(2, SubCor) > 0 : lst(2).Visible = stat : lst(3).Visible = stat _
            : stat = TotRibInc(3, SubCor) > 0 And ManoDoperaSi : lst(4).Visible = stat : lst(5).Visible = stat
            ' The subtotal pair appears only with offer prices checked and at least one of safety
            ' or labour shown. The five discount labels follow prcRibasso.
            lst(6).Visible = chOfferta.Checked And (lst(2).Visible Or lst(4).Visible) : lst(7).Visible = lst(6).Visible
            stat = prcRibasso <> 0 : lst(8).Visible = stat : lst(9).Visible = stat : lst(10).Visible = stat
            lst(11).Visible = stat : lst(12).Visible = stat
        Next
    End Sub

    Public Sub tsChiudi_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsChiudi.Click
        ' In read-only mode, End stops the whole program at once instead of just closing the form.
        If SoloLettura Then End
        Me.Close()
    End Sub

    Private Sub btnChiudi_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnChiudi.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Comp holds either "computo", meaning nothing to restore, or "chapter/row". A row starting
    ''' with "*" is a sheet row; otherwise it is a price row that gets offset before selection.
    ''' </summary>
    Public Sub RiattivaFoglioLavoro()
        If Comp = "computo" Then Exit Sub

        Dim Sub_Rg As String, Art As Int16, Rg As Int16
        ' Val stops at the slash, so "3/12" gives chapter 3 and zero-based row 11.
        Art = Val(Comp) : Sub_Rg = Comp.Split("/")(1)
        Rg = Val(Sub_Rg) - 1
        If Art = SubCor Then
            If Rg = FGrid1.CurrentCell.RowIndex Then Exit Sub
        Else
            ' A different chapter is opened first, so the row selected afterwards belongs to it.
            GrCapitoli.CurrentCell = GrCapitoli(0, Art - 1)
            ApreSUB(True)
        End If
        If Sub_Rg.StartsWith("*") Then
            Rg = Val(Sub_Rg.Substring(1))
            SelezionaRigoFoglio(Rg, False, False, 0, False)
        Else
            ' Removes the price rows that come before the articles. For example, row 11 with
            ' NumPrezSub(2)=4 and numPrez=2 selects article 5. Only this branch resets Comp.
            Rg = Rg - NumPrezSub(Art - 1) - numPrez
            SelezionaArticolo(Rg, False, False, True, False) : FGrid1.CurrentCell = FGrid1(2, Rg) : Comp = "computo"
        End If

    End Sub

    ''' <summary>
    ''' With I=-1 the call just marks a save as pending. With I=1, or during conversion, it writes
    ''' without asking. Otherwise it asks only when a save is pending. A is the prompt text, or "?"
    ''' for the closing prompt.
    ''' </summary>
    Public Sub SalvaComputo(Optional I As int16 = 0, Optional A As String = "")

        If NoModifiche Then Exit Sub
        If I = -1 Then ComandoSalva = True : Exit Sub
        msgResult = ""

        Dim RigSpecialiDemo As String = "", C As int16 = 0
        If VersioneDemo Then RigSpecialiDemo = RighiPerDemo(C)

        If A = "" Then A = "Il Computo è stato modificato.¶"

        ' And binds tighter than Or, so this reads ConversioneInCorso Or (I = 1 And Not
        ' VersioneDemo).
        If ConversioneInCorso Or I = 1 And Not VersioneDemo Then
            RigSpecialiDemo = ""
        Else
            If Not ComandoSalva Then Exit Sub

            If A = "?" Then A = "Attenzione. Il Computo ancora in corso di elaborazione è stato modificato.¶" _
                & "Vuoi salvarlo prima della chiusura?¶"
            ChiamaMessaggio(C, A, RigSpecialiDemo, {"Salva", "Non Salvare", "Annulla"})
            ' The "codice" answer lifts the demo row limit and is then handled as "Salva".
            If msgResult = "codice" Then RigSpecialiDemo = "" : msgResult = "Salva"
            If msgResult <> "Salva" Then Exit Sub
        End If
        ' The limit has the form "chapter/row". The default points at the last chapter's last row,
        ' which the loop never passes.
        If RigSpecialiDemo = "" Then RigSpecialiDemo = SubNum.ToString & "/" & (lstQ(SubNum).Rows.Count - 1).ToString
        Dim RigoAux As String = "", NoFile As Int16 = FreeFile()
        FileOpen(NoFile, Cliente, OpenMode.Output)

        For I = 1 To lstQ.Count - 1
            ' Each chapter starts with its trimmed title followed by a tab and ChrW(15).
            PrintLine(NoFile, lstQ(I).Rows(0).Cells(0).Value.TrimEnd + vbTab + ChrW(15))
            Dim J As Int16, RigoSelezionato As String, Articoli() As String
            Dim StC As Int16 = 2
            ' Normally the last grid row is left out (StC=2). It is included for lump-sum chapters
            ' and during conversion.
            If LavoriACorpo(lstQ(I).Rows(0).Cells(0).Value) Then StC = 1
            If ConversioneInCorso Then StC = 1

            For Ft As Int16 = 1 To lstQ(I).RowCount - StC
                ' Passing the limit row jumps straight to closing the file, so later chapters are
                ' skipped as well.
                If I = Val(RigSpecialiDemo.Split("/")(0)) And Ft > Val(RigSpecialiDemo.Split("/")(1)) Then GoTo Esci
                RigoSelezionato = "" : LeggeRigoGriglia(RigoSelezionato, lstQ(I), Ft, 0, 0) : RigoSelezionato = RigoSelezionato.TrimEnd
                Articoli = RigoSelezionato.Split(Chr(9))
                ' For a special C row, column 6 of the matching article is kept. Any later 8-field
                ' row whose sixth field is "?" gets that kept value written in its place.
                If RigoSpeciale(NoEditR.C, Articoli(0)) Then
                    J = Val(Articoli(0)) - numPrez : RigoAux = GrRiepiloghi(6, J).Value
                End If
                If Articoli.Length = 8 Then
                    If Articoli(5) = "?" Then
                        RigoSelezionato = Articoli(0) & vbTab & Articoli(1) & vbTab & Articoli(2) & vbTab & Articoli(3) & vbTab & Articoli(4) & vbTab & RigoAux _
                                & vbTab & Articoli(6) & vbTab & Articoli(7)
                    End If
                End If
                PrintLine(NoFile, RigoSelezionato)
            Next
        Next

Esci:
        FileClose(NoFile)

        If ConversioneInCorso Then Exit Sub

        SalvaPrimiRighi("", "")
        ' One line per article: trimmed code, then group¶code¶reference, then columns 4, 5, 7 and
        ' 11. Non-reference articles also get five fields copied from the row text.
        FileOpen(NoFile, Cliente & "_Art", OpenMode.Output)
        Dim RigSt As String, RigApp() As String
        For I = 1 To GrRiepiloghi.Rows.Count - 1
            LeggeRigoGriglia(A, GrRiepiloghi, I, 0, 0) : RigApp = A.Split(Chr(9))
            A = GrRiepiloghi(0, I).Value.trim + vbTab + GrRiepiloghi(16, I).Value + "¶" + GrRiepiloghi(2, I).Value + "¶" + GrRiepiloghi(17, I).Value
            A = A + (vbTab + GrRiepiloghi(4, I).Value + vbTab & GrRiepiloghi(5, I).Value & vbTab + GrRiepiloghi(7, I).Value + vbTab + GrRiepiloghi(11, I).Value)
            If GrRiepiloghi(16, I).Value = "" Then A = A & vbTab & RigApp(14) & vbTab & RigApp(3) & vbTab & RigApp(6) & vbTab & RigApp(21) & vbTab & RigApp(22)
            PrintLine(NoFile, A)
        Next

        FileClose(NoFile)
        ' With no articles, the file just written is deleted again.
        If GrRiepiloghi.Rows.Count = 1 Then IO.File.Delete(Cliente & "_Art")
        FileOpen(NoFile, CartellaCorrente & "\" & "ArticoliLavoro", OpenMode.Output)
        For I = 0 To ListaCorretti.Count - 1
            PrintLine(NoFile, ListaCorretti(I))
        Next
        FileClose(NoFile)
        ' The pending flag stays set for backup files.
        If Not FMenu.lbSalva Is Nothing And Not Cliente.ToLower.EndsWith("backup") Then ComandoSalva = False

    End Sub

    Private Sub btnFi_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btnFi.MouseDown
    End Sub

    Private Sub btnFi_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btnFi.MouseUp
        Exit Sub

    End Sub

    Private Sub btnFi_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFi.Click
        Stop

    End Sub

    Private Sub ControllaRigo(ByRef I As Int16)
        Dim strReturn As String = GrSub(0, RigoCorrente).Value, Msg As String = ""
        If RigoSpeciale(NoEditR.C, strReturn) Or RigoSpeciale(NoEditR.R, strReturn) Then
            Msg = "Posizione del cursore non corretta per questa operazione."
        Else
            If Prz = 0 Then
                Msg = "I primi righi di ogni Capitolo possono essere utilizzati solo come semplici righi di commento, senza dati numerici."
            Else
                If I >= 0 Then
                    If FGrid1(5, I).Value = "Acorpo" Then
                        Msg = "L'Input di Dati Numerici non è ammesso per i ""Prezzi a Corpo""."
                    End If
                End If
            End If
        End If
        If Msg <> "" Then MsgBox("Richiesta ANNULLATA!" & vbCrLf & Msg) : TxtWord.Focus() : I = -2
    End Sub

    Public Sub CreaArchivioCorpi()
        Dim NomeFile As String = Cliente & "_Prg", FileCorpi() As String = LeggeScriveFile(NomeFile, "", "R", False, Encoding.UTF8), PrezziCorpo As Double, ValMano As Boolean
        If Val(FileCorpi(5).Split("¶")(0)) = 0 Then Exit Sub
        lbTotaleCorpi.Text = "Totale Corpi d'Opera = € " & Formatta(Val(FileCorpi(5).Split("¶")(0)), "", "")
        If IO.File.Exists(CompRiferimento & "_CdO") Then
        Else
            Dim PP As Int16 = 0, EGrid As New DataGridView
            EGrid.AllowUserToAddRows = False : EGrid.ColumnCount = 2
            LeggeComputo(lstQ, "", False) : SubCor = 1
            ImportoContratto = Val(PrimiRighi(4).Split("¶")(0))
            ListaPrezziLegge(lstQ, GrRiepiloghi, "", True)
            Dim TotRib(,) As Double = New Double(3, SubNum) {}, NT() As String = New String(SubNum) {}
            Dim S As Int16 = 0, T As Int16 = 1, xS As Int16, A As String, B As String, Prz As String, NomeSUb As String, Tit() As String, Tipo As String
            ' Gives each chapter whose title contains "©" one "price¥title" entry, built once per
            ' chapter from the articles that point to it.
            For xS = T To GrRiepiloghi.Rows.Count - 1
                S = Val(GrRiepiloghi(4, xS).Value)
                A = lstQ(S)(0, 0).Value
                If Not A.Contains("©") Then Continue For
                If NT(S) = "" Then
                    B = "" : NomeSUb = "" : Prz = "" : NuovoTitoloSUB(A, 0, NT(S), "", Prz) : Dim Ut As String = "" : ScomponeTitolo(B, NomeSUb, NT(S), Ut)
                    NT(S) = Prz & "¥" & NT(S)
                    If Prz.Contains("¶") Then
                        ' After the ¶, the first four characters are a type code and the rest is
                        ' the price. A two-character code keeps just B; otherwise the name is
                        ' wrapped around B.
                        Prz = Prz.Split("¶")(1) : Tipo = Prz.Substring(0, 4).Trim : Prz = Prz.Substring(4)
                        If Tipo.Length = 2 Then
                            NT(S) = Prz & "¥" & B
                        Else
                            NT(S) = Prz & "¥" & NomeSUb & B & " - " & NomeSUb
                        End If
                    End If
                End If
            Next
            ' PrezziCorpo adds up the amounts of every lump-sum chapter, which is the base for
            ' each chapter's percentage.
            For S = 1 To SubNum
                If NT(S) Is Nothing Then Continue For
                PrezziCorpo += TotRibInc(0, S)
                TotRib(0, S) = TotRibInc(0, S)
                TotRib(2, S) = TotRibInc(2, S) : TotRib(3, S) = TotRibInc(3, S)
            Next

            Dim fl As Int16 = FreeFile()
            FileOpen(fl, Cliente & "_CdO", OpenMode.Output)

            For S = 1 To SubNum
                If NT(S) = "" Then Continue For
                ' Each chapter writes three lines: price and title, "Testo Ridotto", and amount
                ' with percentage. For example, 2500 out of 10000 gives 25 with three decimals
                ' formatted through nfi. Labour and safety default to "0,00" when not positive.
                PrintLine(fl, NT(S).Split("¥")(0) & vbTab & NT(S).Split("¥")(1))
                PrintLine(fl, "Testo Ridotto")
                Dim mD As String = "0,00" : If ManoDoperaSi And (Val(TotRib(3, S)) > 0) Then mD = Formatta(TotRib(3, S), "", "")
                Dim sc As String = "0,00" : If Val(TotRib(2, S)) > 0 Then sc = Formatta(TotRib(2, S), "", "")
                PrintLine(fl, Formatta(TotRib(0, S), "", "") & vbTab & " = " & (TotRib(0, S) / PrezziCorpo * 100).ToString("0.000", nfi) & "% --> Mano d'Opera= " _
                          & mD & " " & ChrW(&H2022) & " Sicurezza= " & sc)
            Next
            FileClose(fl)
        End If
        ' Loads the lists from the "_CdO" file whether or not it was just written.
        FormAvvio.CaricaListe("", CompRiferimento & "_CdO")
        Dim Pag As Int16 = 0 : ControllaCorpi(Pag, "")
    End Sub

End Class
