Imports Ionic.Zip
Imports System.IO
Imports System.Text
Imports System.Math


Partial Public Class frmFoglioLavoro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Dispatches a menu click by the command text that formMenu.txtMenu returns for the sender.
    ''' The optional T is overwritten at once, so a caller's value has no effect. Items tagged "/"
    ''' or painted yellow are ignored.
    ''' </summary>
    Private Sub ClicMenu(ByVal sender As System.Object, ByVal e As System.EventArgs, Optional ByVal T As String = "")
        Dim Row As Short
        If sender.tag = "/" Or CType(sender.BackColor, Color) = Color.Yellow Then Exit Sub
        T = formMenu.txtMenu(sender, -1, "")
        ' Install commands check the user code and rebuild the menu only when that check leaves
        ' VersioneDemo False.
        If T.StartsWith("installa") Then
            VerificaCodiceUtente(False)
            If VersioneDemo = False Then Call CambiaMenu()

        ElseIf T = "chiudi" Then
            Me.Close()

        ElseIf T.StartsWith("computir") Then
            Dim mnu As New System.Windows.Forms.ContextMenu
            Dim FilNr As Short = 1
            ' If the first call leaves FilNr at 0, the no-recent-documents message is shown;
            ' otherwise the items are cleared and the menu is refilled by a second call passing 0.
            Call GetRecentFiles(mnu, FilNr, "")
            If FilNr = 0 Then
                MsgBox("non vi sono documenti aperti di recente")
            Else
                mnu.MenuItems.Clear()
                Call GetRecentFiles(mnu, 0, "")
                sender.ContextMenu = mnu
                Row = sender.Width
                ' Point(Integer) takes x from the low 16 bits and y from the high ones, so a width
                ' of 120 shows the menu at (120, 0), the sender's right edge.
                sender.ContextMenu.Show(sender, New System.Drawing.Point(Row))
            End If

        Else
            If T.StartsWith("salva") Then
                ' Every "salva" command saves first, and SalvaComputo reports a cancel through
                ' msgResult = "Annulla". For "salvac" the saved file is then copied under a new
                ' name.
                SalvaComputo(1, "")
                If msgResult = "Annulla" Then
                    Exit Sub
                ElseIf T.StartsWith("salvac") Then
                    Dim List As New List(Of String)
                    Dim Pos As Short = -1
                    PopolaGriglia2(Nothing, List, "")
                    ' The current file's own name is removed from the offered list, so it cannot
                    ' be chosen as its own target.
                    Pos = List.IndexOf(Path.GetFileName(Cliente))
                    If Pos > -1 Then List.RemoveAt(Pos)
                    T = "Salva Come ..."
                    TriangoloGiu(List, "", T)
                    ' TriangoloGiu returns the choice in T, and empty means cancelled. A choice
                    ' without "(" asks before overwriting; otherwise everything from the first "("
                    ' is dropped, so "Rilievo (x)" becomes "Rilievo".
                    If T = "" Then Exit Sub
                    If T.Contains("(") = False Then
                        If MsgBox("Il computo " & T & " già esiste." + vbCrLf + "Lo vuoi sovrascrivere?",
                                MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
                    End If
                    T = T.Split("(")(0).Trim
                    lbComputo.Text = T
                    ' The target is deleted first because File.Copy without the overwrite flag
                    ' fails on an existing file. Cliente then points at the copy, so later saves
                    ' go there.
                    File.Delete(CartellaCorrente & "\" & T)
                    File.Copy(Cliente, CartellaCorrente & "\" & T)
                    Cliente = CartellaCorrente & "\" & T
                    Call SaveRecentFiles()
                    Exit Sub
                End If
            End If

            If T.StartsWith("annulla") Then
                If MsgBox("Vuoi davvero annullare tutte le modifiche fatte dopo l'eventuale ultimo salvataggio?",
                            MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
                ' Undo clears ComandoSalva and reruns the form's Load handler with empty arguments
                ' instead of reverting edits one by one.
                ComandoSalva = False
                Call frmFoglioLavoro_Load(Nothing, Nothing)

            ElseIf T.StartsWith("cartella") Then
                frmGestioneApertura.ShowDialog()

            ElseIf T.EndsWith("solalettura") Then
                ' The read-only command prefixes "*" to Cliente before showing the same opening
                ' dialog as "cartella".
                Cliente = "*" & Cliente
                frmGestioneApertura.ShowDialog()

            ElseIf T.StartsWith("datigen") Then
                ' The same dialog serves three commands; Index 0, 1 or 2 selects the view for
                ' "datigen", "computodi" and "sic".
                frmDatiGenerali.Index = 0
                frmDatiGenerali.ShowDialog()

            ElseIf T.StartsWith("computodi") Then
                frmDatiGenerali.Index = 1
                frmDatiGenerali.ShowDialog()

            ElseIf T.StartsWith("sic") Then
                frmDatiGenerali.Index = 2
                frmDatiGenerali.ShowDialog()

            ElseIf T.StartsWith("consegna") Then
                frmVerbali.ShowDialog()

            ElseIf T.StartsWith(ChrW(183) & "inserisci") Or T = "prezzari" Or (T.StartsWith("inserisci") Or T = "corpidopera") Then
                InserisciArticoli()
                ' If pnlBlocco is still visible after insertion, ClicSuRigo is rerun on the
                ' current row with CurrentRow * hCar as its second argument.
                If pnlBlocco.Visible = True Then Call ClicSuRigo(VLinea(0) + 1, (CurrentRow * hCar), -1, Nothing)

            ElseIf T.StartsWith("datarif") Then
                DaTariffe()

            ElseIf T.StartsWith("senzacod") Then
                Call SenzaCodice(True)

            ElseIf T.StartsWith("riepilogo") Then
                Call LinkLabel1_LinkClicked(Nothing, Nothing)

            ElseIf T.EndsWith("capitoli") Then
                Call btnCapitoli_Click(Nothing, Nothing)

            ElseIf T.StartsWith("gestioneprezzi") Then
                frmGestionePrezzi.ShowDialog()

            ElseIf T.StartsWith("elencop") Then
                frmElencoPrezzi.ShowDialog()

            ElseIf T.StartsWith(ChrW(183) & "attodi") Then
                frmElencoPrezzi.AttoAggiuntivo = True
                frmElencoPrezzi.ShowDialog()

            ElseIf T.StartsWith("quadroeconomico") Then
                ' chRibasso_Click is run with chIncrementi as sender before the economic summary,
                ' schedule and specification dialogs open.
                chRibasso_Click(chIncrementi, Nothing)
                frmQuadroEconomico.ShowDialog()

            ElseIf T.StartsWith("crono") Then
                chRibasso_Click(chIncrementi, Nothing)
                frmCrono.ShowDialog()

            ElseIf T.StartsWith("capitolato") Then
                T = Application.StartupPath & "\Capitolato"
                ' When the Capitolato folder under the startup path is missing, CaricaPrezzario is
                ' asked for "#Capitolato". The folder is then checked again, and if it is still
                ' absent the user is told why and the command stops.
                If Directory.Exists(T) = False Then
                    frmPrezzari.CaricaPrezzario("#Capitolato", False)
                End If
                If Directory.Exists(T) = False Then
                    T = "Operazione annullata!¶La CARTELLA che contiene gli elementi per la gestione del Capitolato non esiste.¶"
                    T &= "Il programma avrebbe dovuto scaricarla da Web, ma non è stato possibile per assenza o errore di connessione.¶¶"
                    MsgBox(T.Replace("¶", vbCrLf) & "Riprovare appena possibile")
                    Exit Sub
                End If
                chRibasso_Click(chIncrementi, Nothing)
                frmGestioneCapitolato.ShowDialog()

            ElseIf T.EndsWith("contabili") Or T.Contains("computo") Or T = "creafilepwe" Then
                Dim Avviso As String = T
                ' AvvertenzePerStampaDocumenti may rewrite Avviso, and a non-empty result
                ' containing a space stops the command. "creafilepwe" builds its file and disposes
                ' its form without opening the print dialog.
                Call AvvertenzePerStampaDocumenti(Avviso)
                If Avviso <> "" And Avviso.Contains(" ") Then Exit Sub
                If T = "creafilepwe" Then
                    frmCreaPWE.CaricaComputoPerPWE()
                    frmCreaPWE.Dispose()
                    Exit Sub
                End If
                ' Commands containing "computo" set Comp to "stampaComputo". The others count,
                ' through ScriveQuantitàSal, the items whose quantities exceed the reference
                ' estimate and show that count on the print dialog.
                If T.Contains("computo") Then
                    Comp = "stampaComputo"
                Else
                    Dim numI As Short
                    frmQuantitàSal.ScriveQuantitàSal(numI)
                    If numI > 0 Then
                        frmStampaDocumenti.lbNota.Text = "Sono stati rilevati N° " & numI.ToString & "  Articoli con QUANTITA' ECCEDENTI rispetto a quelle previste nel Computo di Riferimento."
                    End If
                End If
                frmStampaDocumenti.ShowDialog()


            ElseIf ModSel Then
                ' Any other command while selection mode is on leaves selection through
                ' AttivaSelezione's defaults, I = 0 and R = 0.
                Call AttivaSelezione()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Sets selection mode and the edit buttons. I = 0 clears every selection variable and redraws,
    ''' reselecting RigoCorrente when R = 0 or rewriting the sheet otherwise. I = 1 keeps the
    ''' current mode, and any other value enters selection mode.
    ''' </summary>
    Private Sub AttivaSelezione(Optional ByVal I As Short = 0, Optional ByVal R As Short = 0)
        Dim Sel As Boolean = ModSel
        Select Case I
            Case 1
            Case 0
                Me.picForm.Cursor = System.Windows.Forms.Cursors.Default
                ModSel = False
                SelFrecce = False
                InizBl = 0
                FineBl = 0
                ListaSel = Nothing
                TestoCol = Color.Black
                ClicSel = 0
                btnImportoExtra.Visible = (NumSal = 0)
                Sel = False
                If R = 0 Then
                    SelezionaRigoFoglio(RigoCorrente, False, False, 0, False)
                Else
                    ScriveFoglio(0)
                End If

            Case Else
                btnImportoExtra.Visible = False
                Sel = True
                If SelFrecce = False Then
                    ModSel = True
                    ' Entering selection when SelFrecce is False moves the edit panel to x =
                    ' -32768 and hides FEdit, taking both off screen.
                    Me.pnlBlocco.Left = -32768
                    FEdit.Visible = False
                End If
        End Select
        ' Copy and cut need a selection with lbLunghezza visible, while paste shows only without a
        ' selection. Read-only or no-edit state then hides paste, cut, delete and the extra-amount
        ' button, whatever was set above.
        Me.bt_Copia.Visible = (Sel And lbLunghezza.Visible)
        Me.bt_Taglia.Visible = (Sel And lbLunghezza.Visible)
        Me.bt_Elimina.Visible = Sel
        Me.bt_Incolla.Visible = (Sel = False And lbLunghezza.Visible)

        If SoloLettura Or NoModifiche Then
            Me.bt_Incolla.Visible = False
            Me.bt_Taglia.Visible = False
            Me.bt_Elimina.Visible = False
            btnImportoExtra.Visible = False
        End If
    End Sub


    Private Sub frmFoglioLavoro_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F2 runs the same SenzaCodice(True) as the "senzacod" menu command.
        If e.KeyCode.ToString = "F2" Then
            Call SenzaCodice(True)
        End If
    End Sub


    Private Sub VScrollBar1_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll
        Application.DoEvents()
        ' ScrollFoglio receives OldValue - NewValue, so scrolling down from 10 to 13 passes -3.
        Call ScrollFoglio(e.OldValue - e.NewValue)
    End Sub


    ''' <summary>
    ''' Reads file Cl (default Cliente) into one hidden DataGridView per chapter in ListaCap, which
    ''' is replaced through ByRef. Lines holding ChrW(254) open a new chapter grid and SubNum counts
    ''' them. Other lines are split on tabs into columns. With Ricalcola, each section's column-7
    ''' total goes into GrRiepiloghi.
    ''' </summary>
    Public Sub LeggeComputo(ByRef ListaCap() As DataGridView, Optional ByVal Cl As String = "", Optional ByVal Ricalcola As Boolean = False)
        Dim Qta As String
        Dim V(), Riga As String, S As Boolean
        Dim sep As Char = ChrW(182)
        Dim Tot As Double
        Dim Gr As String
        Dim I As Integer
        Dim K As Short
        Dim Tr As Short
        Dim Scarto As Short
        Dim GrigliaCapitolo As DataGridView = Nothing

        If Cl = "" Then Cl = Cliente
        V = LeggeScriveFile(Cl, "", "R", True, Nothing)
        StringaRif = New String(0) {}
        Comp = "computo"
        ' The header lines always come from Cliente's _Prg file, even when Cl names another file.
        PrimiRighi = LeggeScriveFile(Cliente & "_Prg", "", "R", False, Encoding.UTF8)
        ' In a SAL, PrimiRighi(6) gets an initial capital only, so "CORPO A" becomes "Corpo a".
        If NumSal > 0 Then PrimiRighi(6) = PrimiRighi(6).Substring(0, 1).ToUpper & PrimiRighi(6).Substring(1).ToLower

        ' While RaffrontoInCorso or CaricaCapitoli is set, the decimals are not reread and
        ' ListaCap is not reset.
        If RaffrontoInCorso Or CaricaCapitoli Then
        Else
            ' Field 0 of the first header line is the decimal count, and sDecim gets that many
            ' zeros, so 3 gives "0.000". Field 2 is IterazioniRiferimenti.
            Decim(1) = Val(PrimiRighi(0).Split(sep)(0))
            sDecim = "0." & Space(Decim(1)).Replace(" ", "0")
            IterazioniRiferimenti = Val(PrimiRighi(0).Split(sep)(2))
            ' Old grids are disposed and slot 0 is refilled with a bare grid, so chapter grids
            ' start at index 1.
            If ListaCap IsNot Nothing Then
                For Each Griglia As DataGridView In ListaCap
                    If Griglia IsNot Nothing Then Griglia.Dispose()
                Next
            End If
            ReDim ListaCap(0)
            ListaCap(0) = New DataGridView
            ListaCap(0).AllowUserToAddRows = False
            ListaCap(0).ColumnCount = ColListaQ
        End If

        For I = 0 To V.Length - 1
            Riga = V(I)
            If Riga.Contains(ChrW(254)) Then
                ' In a SAL, reading stops at a chapter for which LavoriACorpo holds if the
                ' reference estimate has no _CdO file, unless a conversion is running.
                If NumSal > 0 And LavoriACorpo(Riga) And ConversioneInCorso = False Then
                    If File.Exists(CompRiferimento & "_CdO") = False Then
                        Exit For
                    End If
                End If

                SubNum += 1
                ReDim Preserve StringaRif(SubNum)
                ReDim Preserve ListaCap(SubNum)
                ListaCap(SubNum) = New DataGridView
                ListaCap(SubNum).AllowUserToAddRows = False
                Me.Controls.Add(ListaCap(SubNum))
                GrigliaCapitolo = ListaCap(SubNum)
                With GrigliaCapitolo
                    .RowCount = 0
                    .ColumnCount = ColListaQ
                    .Visible = False
                End With
                ' UltimoRigoVuoto(0) is run for the previous chapter by pointing SubCor at it
                ' briefly, then SubCor is reset to 0.
                If SubNum > 1 Then
                    SubCor = SubNum - 1
                    UltimoRigoVuoto(0)
                    SubCor = 0
                End If
            End If
            If RigoSpeciale(NoEditR.C, Riga) Then
                Tr += 1
                ' Scarto is the gap between the number stored in the first C row and its new
                ' number; stored 15 with numPrez 10 gives 15 - 1 - 10 = 4. Each C row is
                ' renumbered Tr + numPrez, left-aligned in 5 characters.
                If Tr = 1 Then Scarto = Val(Riga.Substring(0, 5)) - Tr - numPrez
                Qta = (Tr + numPrez).ToString
                Qta += Space(5 - Len(Qta))
                ' The total gathered since the previous C row goes to GrRiepiloghi row Tr - 1, and
                ' the last section's total is written after the loop.
                If Ricalcola And Tr > 1 Then
                    GrRiepiloghi(7, Tr - 1).Value = Tot.ToString("0.00", nfi)
                    Tot = 0
                End If
                Tot = 0
                Mid(Riga, 1, 5) = Qta
                ' Only the text before the first tab is kept, with ChrW(15) in column 1.
                GrigliaCapitolo.Rows.Add(Riga.Split(vbTab)(0), ChrW(15))

            Else
                If RigoSpeciale(NoEditR.Q, Riga) Then QuantitàVoce_Legge(Tr, Riga, Scarto)
                If Riga.Contains(vbTab) = False Then
                    ' A line without a tab gets a tab and ChrW(15) appended when it holds
                    ' ChrW(254), Sgn or an ACorpo mark, unless Sgn sits exactly at chrPos(2).
                    If Riga.Contains(ChrW(254)) Or Riga.Contains(CStr(Sgn)) Or RigoSpeciale(NoEditR.ACorpo, Riga) Then
                        If Not InStr(Riga, CStr(Sgn)) = chrPos(2) Then Riga = Riga.Trim & vbTab & ChrW(15)
                    Else
                        S = True
                    End If
                End If
                Riga = Riga.TrimEnd
                GrigliaCapitolo.Rows.Add(Riga.Split(vbTab))
                K = GrigliaCapitolo.RowCount - 1
                Gr = GrigliaCapitolo(7, K).Value

                ' Column 7 is reformatted to the decimal count, so "2.5" with 2 decimals gives
                ' "2.50", and then added to Tot.
                If Gr <> "" Then GrigliaCapitolo(7, K).Value = Val(Gr).ToString(sDecim, nfi)
                Tot += Val(GrigliaCapitolo(7, K).Value)
                Gr = GrigliaCapitolo(4, K).Value
                If Gr Is Nothing Then Gr = ""
                ' A leading "+" is moved to the end and every "+" becomes cSmS, so "+abc" ends as
                ' "abc" followed by cSmS.
                If Gr.StartsWith("+") Then Gr = Gr.Substring(1) & "+"
                GrigliaCapitolo(4, K).Value = Gr.Replace("+", cSmS)

                Gr = GrigliaCapitolo(5, K).Value
                If Gr Is Nothing Then Gr = ""
                If Gr.StartsWith("+") Then Gr = Gr.Substring(1) & "+"
                GrigliaCapitolo(5, K).Value = Gr.Replace("+", cSmS)

                GrigliaCapitolo(5, K).Value = GrigliaCapitolo(5, K).Value
                GrigliaCapitolo(6, K).Value = GrigliaCapitolo(6, K).Value

                Gr = CStr(GrigliaCapitolo(0, K).Value)
                ' For R rows column 0 is cut before "Art.", so "Scavo Art. 3" becomes "Scavo".
                If RigoSpeciale(NoEditR.R, Gr) Then
                    Dim Px As Short = Gr.IndexOf("Art.")
                    If Px > -1 Then GrigliaCapitolo(0, K).Value = Gr.Substring(0, Px).Trim
                End If
            End If
        Next
        If Ricalcola And Tr > 0 Then
            GrRiepiloghi(7, Tr).Value = Tot.ToString("0.00", nfi)
            Tot = 0
        End If
        ' A ChrW(27) marker in CambiaTar(0) triggers RecuperaDatiMancanti once, and the marker is
        ' then cleared.
        If CambiaTar(0) = ChrW(27) Then
            RecuperaDatiMancanti(0, 0, Nothing)
            CambiaTar(0) = ""
        End If
    End Sub


    ''' <summary>
    ''' Opens the current document. For a SAL it finds the last SAL number and builds the reference
    ''' estimate's archive. It then reads chapters and prices, and either completes a conversion or
    ''' lists one GrCapitoli row per chapter.
    ''' </summary>
    Private Sub ApreComputo()
        GrRiepiloghi.AllowUserToAddRows = False
        ImportoExtra = ""
        If NumSal > 0 Then
            With FormAvvio.FGrid1
                Dim Voce As String
                Dim NSa As Short = NumSal
                Dim RCor As Short = 0
                Dim I As Short
                ' The bottom-most FGrid1 entry not ending in "*" gives UltimoSal from its last two
                ' characters, so "SAL 03" gives 3.
                For I = .RowCount - 1 To 0 Step -1
                    Voce = .Item(1, I).Value
                    If Voce.EndsWith("*") Then Continue For
                    UltimoSal = Val(Voce.Substring(Voce.Length - 2))
                    Exit For
                Next
                If ConversioneInCorso = False Then
                    PrimiRighi = LeggeScriveFile(Cliente & "_Prg", "", "R", False, Encoding.UTF8)
                    CompRiferimento = CartellaCorrente & "\" & PrimiRighi(6)
                    ' CreaArchivioCorpi runs against the reference estimate, with Cliente switched
                    ' to it and NumSal and numPrez set to zero, and all three are restored
                    ' afterwards.
                    RCor = numPrez
                    numPrez = 0
                    NumSal = 0
                    Dim Cli As String = Cliente
                    Cliente = CompRiferimento
                    Call CreaArchivioCorpi()
                    Cliente = Cli
                    NumSal = NSa
                    numPrez = RCor
                    SubNum = 0
                    ReDim Preserve lstQ(1)
                End If

                LeggeSal()
            End With
        End If

        LeggeComputo(lstQ)

        ListaPrezziLegge(lstQ, GrRiepiloghi, "", False)
        If ConversioneInCorso Then
            ' A conversion reads the estimate again with Ricalcola to fill the section totals,
            ' then updates and saves it. A SAL also shows the certificate, with the first ¶ field
            ' of PrimiRighi(1) in lbDataSal.
            SubNum = 0
            LeggeComputo(lstQ, , True)
            AggiornaComputo(False, True)
            If NumSal > 0 Then
                frmStampaDocumenti.lbDataSal.Text = PrimiRighi(1).Split("¶")(0)
                frmCertificato.Show()
            End If
            SalvaComputo(1, "")
        Else
            GrCapitoli.RowCount = 0
            SubCor = 1
            Dim n As Short = SubNum
            Dim K As Short
            For K = 1 To n
                GrCapitoli.Rows.Add(K.ToString)
            Next
            GrCapitoli.CurrentCell = GrCapitoli.Item(0, 0)
            FormAvvio.CreaStringheArticoliUtilizzati()
        End If
    End Sub


    ''' <summary>
    ''' Loads each SAL up to NumSal into GrSal. Fields 0 and 1 of every earlier RifT are summed,
    ''' while fields 2 and 3 keep the last earlier value. The loop exits at I = NumSal before
    ''' adding, so with NumSal 3 only SALs 1 and 2 are counted.
    ''' </summary>
    Private Sub LeggeSal()
        ReDim TotSalPrecedenti(4)
        If RaffrontoInCorso Then Stop
        GrSal.AllowUserToAddRows = False
        GrSal.ColumnCount = 16
        GrSal.RowCount = 0
        Dim RifT As String = ""
        Dim I As Short
        For I = 1 To NumSal
            CaricaQuantitàSAL(I, RifT)
            If I = NumSal Then Exit Sub
            TotSalPrecedenti(0) += Val(RifT.Split("¶")(0))
            TotSalPrecedenti(1) += Val(RifT.Split("¶")(1))
            TotSalPrecedenti(2) = Val(RifT.Split("¶")(2))
            TotSalPrecedenti(3) = Val(RifT.Split("¶")(3))
        Next
    End Sub


End Class
