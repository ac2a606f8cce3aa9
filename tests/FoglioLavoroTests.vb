Imports System.Reflection

Public Class FoglioLavoroTests
    Implements IDisposable

    ' The globals the tests set are put back after each test.
    Private ReadOnly Salvati() As String = {CompWord24.IngObneNix, CompWord24.CartellaCorrente, CompWord24.Cliente, CompWord24.FileTemp}

    Public Sub Dispose() Implements IDisposable.Dispose
        CompWord24.IngObneNix = Salvati(0) : CompWord24.CartellaCorrente = Salvati(1) : CompWord24.Cliente = Salvati(2) : CompWord24.FileTemp = Salvati(3)
    End Sub

    ' A new work folder made by the opening dialog's "CREA il Nuovo Lavoro" (btnCrea_Click), with
    ' its Progetto01 opened in the worksheet as the opening dialog does (the computo list first);
    ' without Carica the worksheet is left for ShowDialog to load.
    Private Shared Function ApreNuovoLavoro(Optional Carica As Boolean = True) As CompWord24.frmFoglioLavoro
        Dim C As String = Path.Combine(Path.GetTempPath(), "cw24fl_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(C)
        CompWord24.IngObneNix = C & "/IOB/"
        Directory.CreateDirectory(CompWord24.IngObneNix & "Temp")
        CompWord24.CartellaCorrente = CreaLavoro(C, "Prova")
        CompWord24.Cliente = CompWord24.CartellaCorrente & "\Progetto01"
        CompWord24.My.MyProject.Forms.FormAvvio.CartellaNuovoCompWord()
        Dim FL = CompWord24.My.MyProject.Forms.frmFoglioLavoro
        If Carica Then Chiama(FL, "frmFoglioLavoro_Load", FL, EventArgs.Empty)
        Return FL
    End Function

    ' The sheet of a computo kept under a path with "/" is drawn (ResizeEvent) and opens
    ' editable.
    <Fact>
    Public Sub NuovoComputo_SiApreModificabileEConIlFoglioDisegnato()
        Dim FL = ApreNuovoLavoro()
        Assert.False(CompWord24.NoModifiche)
        Assert.NotNull(FL.picForm.Image)
        Assert.EndsWith("þ010101", CStr(CompWord24.Module1.lstQ(1).Item(0, 0).Value).TrimEnd)
        FL.Dispose()
    End Sub

    ' Two articles dropped in one visit of frmGestioneArticoli and kept with "SALVA e
    ' CHIUDI" are numbered 1 and 2 in the order of the list, the worksheet is enabled again, and
    ' SALVA writes the computo, _Art and ArticoliLavoro.
    <Fact>
    Public Sub InserisciArticoli_DueArticoliNumerati1e2_ESalva()
        Dim FL = ApreNuovoLavoro()
        InserisceArticoli(FL, "A.001", "Prova¥?¥10,00¥/ Mc --> Mano d'Opera= 20.00% • Sicurezza= 2.00%¥Primo articolo¥Primo", "A.002", "Prova¥?¥5,50¥/ Mq --> Mano d'Opera= 30.00% • Sicurezza= 3.00%¥Secondo articolo¥Secondo")
        Assert.True(FL.Enabled)
        FL.SalvaComputo(1, "")
        Dim Cartella As String = CompWord24.CartellaCorrente
        Dim Art() As String = File.ReadAllLines(Path.Combine(Cartella, "Progetto01_Art"))
        Assert.StartsWith("1" & vbTab & "Prova¶A.001¶", Art(0))
        Assert.StartsWith("2" & vbTab & "Prova¶A.002¶", Art(1))
        Dim Righi() As String = File.ReadAllLines(Path.Combine(Cartella, "Progetto01"))
        Assert.Equal({"1", "2"}, Righi.Where(Function(r) r.Contains("œ")).Select(Function(r) r.Split(" "c)(0)).ToArray)
        Assert.Contains("Prova¶A.002¶", File.ReadAllText(Path.Combine(Cartella, "ArticoliLavoro")))
        FL.Dispose()
    End Sub

    ' Demo: the save stops at the 50th row with a quantity; RighiPerDemo gives its
    ' "chapter/row", and "" while there are fewer.
    <Fact>
    Public Sub RighiPerDemo_IlCinquantesimoRigoConQuantità()
        Dim FL = ApreNuovoLavoro()
        Dim G As DataGridView = CompWord24.Module1.lstQ(1)
        For R As Integer = 1 To 49
            G.Rows.Add({"misura " & R, Chr(15), "", "1", "", "", "=", "1.00"})
        Next
        Dim Max As Short
        Assert.Equal("", Chiama(FL, "RighiPerDemo", Max))
        G.Rows.Add({"commento", Chr(15)})
        G.Rows.Add({"misura 50", Chr(15), "", "2", "", "", "=", "2.00"})
        Dim Args() As Object = {Max}
        Dim Rigo As String = FL.GetType.InvokeMember("RighiPerDemo", BindingFlags.InvokeMethod Or BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, FL, Args)
        Assert.Equal(50S, Args(0))
        Assert.Equal("1/" & (G.RowCount - 1).ToString, Rigo)
        FL.Dispose()
    End Sub

    ' Drops two articles (10,00 and 5,50 the unit) from frmGestioneArticoli into the sheet, as
    ' "INSERISCI Articoli" does, and returns the sheet.
    Private Shared Function ConDueArticoli() As CompWord24.frmFoglioLavoro
        Dim FL = ApreNuovoLavoro()
        InserisceArticoli(FL, "A.001", "Prova¥?¥10,00¥/ Mc --> Mano d'Opera= 20.00% • Sicurezza= 2.00%¥Primo articolo¥Primo", "A.002", "Prova¥?¥5,50¥/ Mq --> Mano d'Opera= 30.00% • Sicurezza= 3.00%¥Secondo articolo¥Secondo")
        Return FL
    End Function

    ' A second visit: an article dropped after the two already in the chapter is appended
    ' as number 3, after them in the sheet.
    <Fact>
    Public Sub InserisciArticoli_SecondaVoltaInCapitoloConArticoli_Numero3()
        Dim FL = ConDueArticoli()
        ' The list "Prova" is not in the archive: with no Indice the dialog opens without asking for it.
        CompWord24.Indice = ""
        InserisceArticoli(FL, "A.003", "Prova¥?¥2,00¥/ Kg --> Mano d'Opera= 10.00% • Sicurezza= 1.00%¥Terzo articolo¥Terzo")
        FL.SalvaComputo(1, "")
        Dim Righi() As String = File.ReadAllLines(Path.Combine(CompWord24.CartellaCorrente, "Progetto01"))
        Assert.Equal({"1", "2", "3"}, Righi.Where(Function(r) r.Contains("œ")).Select(Function(r) r.Split(" "c)(0)).ToArray)
        Assert.StartsWith("3" & vbTab & "Prova¶A.003¶", File.ReadAllLines(Path.Combine(CompWord24.CartellaCorrente, "Progetto01_Art"))(2))
        FL.Dispose()
    End Sub

    ' Tab pressed in the edit box after a measure row's text moves to its "parti simili"
    ' and keeps the text (under Mono the Tab went into the emptied box, over the row's text).
    <Fact>
    Public Sub Tab_DopoIlTestoPassaAllePartiSimiliETieneIlTesto()
        Dim FL = ConDueArticoli()
        ' Saved first: showing the sheet loads it from the files.
        FL.SalvaComputo(1, "")
        FL.Show()
        Dim R As Integer = Testata(1) + 1
        Chiama(FL, "ClicSuRigo", CShort(CompWord24.Module1.VLinea(0) + 1), CShort((R - FL.PrimoRigo) * 16), -1S, Nothing)
        FL.TxtWord.Text = "Scavo A"
        FL.TxtWord.Focus()
        SendKeys.SendWait("{TAB}")
        Application.DoEvents()
        Assert.Equal(1S, CompWord24.Module1.ColonnaCorrente)
        Assert.Equal("Scavo A", CompWord24.Module1.lstQ(1)(0, R).Value)
        FL.Dispose()
    End Sub

    ' A value typed in a measure cell, as lbDelegato_TextChanged stores it: the cell, the row's
    ' quantity (QuantitàRigo) and the amount of the row's article (ModificaQuantità).
    Private Shared Sub Misura(FL As CompWord24.frmFoglioLavoro, Rigo As Integer, Col As Integer, Valore As String)
        ' The click on the row makes its article the current one (Prz).
        Chiama(FL, "ClicSuRigo", CShort(CompWord24.Module1.VLinea(0) + 1), CShort((Rigo - FL.PrimoRigo) * 16), -1S, Nothing)
        CompWord24.Module1.lstQ(CompWord24.SubCor)(Col, Rigo).Value = Valore
        FL.QuantitàRigo(CShort(Rigo), "/")
        Chiama(FL, "ModificaQuantità", CShort(Rigo), CShort(Col), 0.0F)
        FL.AggiornaPrimirighi()
    End Sub

    ' Quantities 3 x 10 x 2.5 under the first article and 2 x 3 under the second give rows
    ' of 75 and 6, amounts 750,00 and 33,00, a total of 783,00, and SALVA keeps them.
    <Fact>
    Public Sub Misure_QuantitàPerPrezzoNelleRigheENelTotale()
        Dim FL = ConDueArticoli()
        Dim G As DataGridView = CompWord24.Module1.lstQ(1)
        Dim Testate = G.Rows.Cast(Of DataGridViewRow).Where(Function(r) CStr(r.Cells(0).Value).Contains("œ")).Select(Function(r) r.Index).ToArray
        Misura(FL, Testate(0) + 1, 3, "3") : Misura(FL, Testate(0) + 1, 4, "10") : Misura(FL, Testate(0) + 1, 5, "2.5")
        Misura(FL, Testate(1) + 1, 3, "2") : Misura(FL, Testate(1) + 1, 4, "3")
        Assert.Equal("75.00", G(7, Testate(0) + 1).Value)
        Assert.Equal("6.00", G(7, Testate(1) + 1).Value)
        FL.SalvaComputo(1, "")
        Dim Art() As String = File.ReadAllLines(Path.Combine(CompWord24.CartellaCorrente, "Progetto01_Art"))
        Assert.EndsWith(vbTab & "75.00" & vbTab & "750.00", Art(0))
        Assert.EndsWith(vbTab & "6.00" & vbTab & "33.00", Art(1))
        Assert.Equal("783.00", File.ReadAllLines(Path.Combine(CompWord24.CartellaCorrente, "Progetto01_Prg"))(4).Split("¶"c)(0))
        FL.Dispose()
    End Sub

    ' A measure row's expression (column 2, Calcolatrice): a bracketed negative, a negated
    ' bracket, a percent after plus or minus, a subtracted cosine and a negative odd power.
    <Fact>
    Public Sub Misure_EspressioniConSegniPercentualiEFunzioni()
        Dim FL = ConDueArticoli()
        Dim R As Integer = Testata(1) + 1
        For Each Caso In {({"2x(-3)", "-6.00"}), ({"-(2+3)", "-5.00"}), ({"200+%10", "220.00"}), ({"100-20-%10", "82.00"}), ({"2-c60", "1.50"}), ({"-2^3", "-8.00"})}
            Misura(FL, R, 2, Caso(0))
            Assert.Equal(Caso(1), CompWord24.Module1.lstQ(1)(7, R).Value)
        Next
        FL.Dispose()
    End Sub

    ' A 10% discount is taken off the total and the chapter net alike, and an increase of
    ' 10% is added to both (the chapter's net used to subtract it).
    <Fact>
    Public Sub Ribasso_EAumento_TotaleECapitoloNetti()
        Dim Rib As Single = CompWord24.prcRibasso
        Dim FL = ConDueArticoli()
        Dim G As DataGridView = CompWord24.Module1.lstQ(1)
        Dim T = G.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value).Contains("œ")).Index
        Misura(FL, T + 1, 3, "100")
        Try
            For Each P As Single In {-10, 10}
                CompWord24.prcRibasso = P
                Chiama(FL, "ReportImportiComputo")
                Assert.Equal("1.000,00", FL.ssTotLordo.Text)
                Assert.Equal("100,00", FL.ssTotRibasso.Text)
                Assert.Equal(If(P < 0, "900,00", "1.100,00"), FL.ssTotNetto.Text)
                Assert.Equal(FL.ssTotNetto.Text, FL.ssCapNetto.Text)
            Next
        Finally
            CompWord24.prcRibasso = Rib
        End Try
        FL.Dispose()
    End Sub

    ' Safety as a percentage of the works is charged when labour is a budgeted amount too
    ' (it used to be 0): 2% of 783,00.
    <Fact>
    Public Sub Sicurezza_PercentualeConManoDOperaPreventivata()
        Dim FL = ConDueArticoli()
        Misura(FL, Testata(1) + 1, 3, "75") : Misura(FL, Testata(2) + 1, 3, "6")
        Dim SM() As String = CompWord24.Module1.SM
        CompWord24.Module1.SM = SM.Clone
        Try
            CompWord24.Module1.SM(1) = "2" : CompWord24.Module1.SM(2) = "5" : CompWord24.Module1.SM(3) = "100" : CompWord24.Module1.SM(5) = "4"
            FL.AggiornaComputo(False, True)
            Assert.Equal(15.66, CompWord24.TotalGen(2), 2)
            ' With both shares by incidence ("4"), the chapter list opened and cancelled keeps the
            ' chapter's safety and labour shares (they were added again at each rebuild, the
            ' labour one with the safety value).
            CompWord24.Module1.SM(0) = "50" : CompWord24.Module1.SM(2) = "4"
            FL.AggiornaComputo(False, True)
            Dim Quote() As Double = {CompWord24.TotRibInc(2, 1), CompWord24.TotRibInc(3, 1)}, Dopo() As Double = Nothing
            Dim T As New Timer With {.Interval = 300}
            AddHandler T.Tick, Sub(o, e)
                                   If Not Pronto(CompWord24.My.MyProject.Forms.frmCapitoli) Then Return
                                   T.Stop()
                                   Dim FC = CompWord24.My.MyProject.Forms.frmCapitoli
                                   FC.ClicMenu(New Label With {.Text = "Annulla"}, EventArgs.Empty)
                                   Dopo = {CompWord24.TotRibInc(2, 1), CompWord24.TotRibInc(3, 1)}
                                   FC.DialogResult = DialogResult.Cancel
                               End Sub
            T.Start()
            Chiama(FL, "btnCapitoli_Click", FL.lbCapitoli, EventArgs.Empty)
            Assert.Equal(Quote, Dopo)
        Finally
            CompWord24.Module1.SM = SM
        End Try
        FL.Dispose()
    End Sub

    ' Fills the article editor (frmEditaArticoli) that SenzaCodice opens, as a user types text,
    ' unit and price, and presses "Salva e Chiudi"; an empty price leaves it as it was.
    Private Shared Sub CompilaEditor(Testo As String, Unità As String, Prezzo As String)
        Dim T As New Timer With {.Interval = 300}
        AddHandler T.Tick, Sub(o, e)
                               If Not Pronto(CompWord24.My.MyProject.Forms.frmEditaArticoli) Then Return
                               T.Stop()
                               Dim G = CompWord24.My.MyProject.Forms.frmEditaArticoli.FGrid1
                               If Testo <> "" Then G(1, 1).Value = Testo : G(1, 3).Value = Unità
                               G(1, 4).Value = Prezzo
                               CompWord24.My.MyProject.Forms.frmEditaArticoli.btnOK.PerformClick()
                           End Sub
        T.Start()
    End Sub

    ' The row of the n-th article heading in the sheet.
    Private Shared Function Testata(n As Integer) As Integer
        Return CompWord24.Module1.lstQ(CompWord24.SubCor).Rows.Cast(Of DataGridViewRow).Where(Function(r) CStr(r.Cells(0).Value).Contains("œ")).ElementAt(n - 1).Index
    End Function

    ' F2 in a new (empty) computo adds article 1 "SenzaCodice" (mc, 12,50); 2 x 3 x 4 = 24
    ' gives 300,00. EDITA on its heading changes the price to 15,00: 360,00 in the sheet, in _Art
    ' and in the total of _Prg.
    <Fact>
    Public Sub SenzaCodice_NuovoInCapitoloVuoto_EModificaPrezzo()
        Dim FL = ApreNuovoLavoro()
        ' Shown, as the opening dialog shows it: SenzaCodice scrolls the sheet to its end.
        FL.Show()
        CompilaEditor("Scavo a mano", "mc", "12,50")
        Chiama(FL, "SenzaCodice", True)
        Assert.Equal({"1", "SenzaCodice", "mc", "12,50"}, {FL.FGrid1(2, 0).Value, FL.FGrid1(3, 0).Value, FL.FGrid1(5, 0).Value, FL.FGrid1(6, 0).Value})
        Misura(FL, Testata(1) + 1, 3, "2") : Misura(FL, Testata(1) + 1, 4, "3") : Misura(FL, Testata(1) + 1, 5, "4")
        Chiama(FL, "ReportImportiComputo")
        Assert.Equal("300,00", FL.ssTotLordo.Text)
        Chiama(FL, "ClicSuRigo", CShort(CompWord24.Module1.VLinea(0) + 1), CShort((Testata(1) - FL.PrimoRigo) * 16), -1S, Nothing)
        CompilaEditor("", "", "15,00")
        Chiama(FL, "lbEditSC_Click", FL.lbEditSC, EventArgs.Empty)
        Chiama(FL, "ReportImportiComputo")
        Assert.Equal("360,00", FL.ssTotLordo.Text)
        FL.SalvaComputo(1, "")
        Assert.EndsWith(vbTab & "24.00" & vbTab & "360.00" & vbTab & "Scavo a mano" & vbTab & "15.00" & vbTab & "mc" & vbTab & vbTab, File.ReadAllLines(Path.Combine(CompWord24.CartellaCorrente, "Progetto01_Art"))(0))
        Assert.Equal("360.00", File.ReadAllLines(Path.Combine(CompWord24.CartellaCorrente, "Progetto01_Prg"))(4).Split("¶"c)(0))
        FL.Dispose()
    End Sub

    ' "Annulla" in the editor of a new article without a code, with nothing typed, closes
    ' it without asking whether to discard, and the sheet gets no article.
    <Fact>
    Public Sub SenzaCodice_AnnullaSenzaModifiche_NonChiede()
        Dim FL = ApreNuovoLavoro()
        FL.Show()
        Dim Domande As New List(Of String)
        Dim Risposta As New Timer With {.Interval = 300}
        AddHandler Risposta.Tick, Sub(o, e)
                                      For Each F As Form In Application.OpenForms.Cast(Of Form).ToArray
                                          If Not F.GetType.Name.Contains("MessageBox") OrElse Not F.Visible Then Continue For
                                          Domande.Add(CStr(F.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(F)))
                                          F.DialogResult = DialogResult.Yes
                                      Next
                                  End Sub
        Risposta.Start()
        ' "Annulla" once the editor is on screen (its Load done).
        Dim EA = CompWord24.My.MyProject.Forms.frmEditaArticoli
        AddHandler EA.Shown, Sub(o, e) EA.btnAnnulla.PerformClick()
        Chiama(FL, "SenzaCodice", True)
        Risposta.Stop()
        Assert.Empty(Domande)
        Assert.DoesNotContain(CompWord24.Module1.lstQ(CompWord24.SubCor).Rows.Cast(Of DataGridViewRow), Function(r) CStr(r.Cells(0).Value).Contains("œ"))
        FL.Dispose()
    End Sub

    ' Selects the whole of article n ("Tutto", bt_SelArticolo) as a click on its heading does.
    Private Shared Sub SelezionaArticolo(FL As CompWord24.frmFoglioLavoro, n As Integer)
        Chiama(FL, "ClicSuRigo", CShort(CompWord24.Module1.VLinea(0) + 1), CShort((Testata(n) - FL.PrimoRigo) * 16), -1S, Nothing)
        ' A click on the button leaves the focus on it.
        FL.bt_SelArticolo.Focus()
        Chiama(FL, "bt_SelTutto_Click", FL.bt_SelArticolo, EventArgs.Empty)
    End Sub

    ' A selected article (750,00 of 783,00) deleted with Del (bt_Elimina, confirmed)
    ' leaves article 2, renumbered 1, and its 33,00.
    <Fact>
    Public Sub Blocco_EliminaArticoloSelezionato()
        Dim FL = ConDueArticoli()
        Misura(FL, Testata(1) + 1, 3, "75") : Misura(FL, Testata(2) + 1, 3, "6")
        Chiama(FL, "ReportImportiComputo")
        Assert.Equal("783,00", FL.ssTotLordo.Text)
        SelezionaArticolo(FL, 1)
        Assert.True(CompWord24.Module1.ModSel)
        Dim Sì As New Timer With {.Interval = 300}
        AddHandler Sì.Tick, Sub(o, e)
                                Sì.Stop()
                                SendKeys.Send("{ENTER}")
                            End Sub
        Sì.Start()
        Chiama(FL, "bt_Taglia_Click", FL.bt_Elimina, EventArgs.Empty)
        Chiama(FL, "ReportImportiComputo")
        Assert.Equal("33,00", FL.ssTotLordo.Text)
        Assert.Equal({"1"}, FL.FGrid1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(2).Value)).ToArray)
        Assert.Equal("A.002", CStr(CompWord24.Module1.GrRiepiloghi(2, 1).Value))
        FL.Dispose()
    End Sub

    ' The block: "Copia" writes IOB\Temp\Blocco_Cwd, the article's summary row (its
    ' computo in field 13) then its rows with an empty first field; "Incolla il Blocco
    ' Memorizzato" on the last row reads it back as article 3, the same 75 x 10,00.
    <Fact>
    Public Sub Blocco_CopiaScriveBloccoCwdEIncollaLoRilegge()
        Dim FL = ConDueArticoli()
        Misura(FL, Testata(1) + 1, 3, "75") : Misura(FL, Testata(2) + 1, 3, "6")
        SelezionaArticolo(FL, 1)
        Chiama(FL, "bt_Copia_Click", FL.bt_Copia, EventArgs.Empty)
        Dim B() As String = File.ReadAllLines(CompWord24.IngObneNix & "Temp/Blocco_Cwd")
        Assert.Equal(2, B.Length)
        Dim Art() As String = B(0).Split(vbTab)
        Assert.Equal({"A.001", "10.00", "Mc"}, {Art(2), Art(3), Art(6)})
        Assert.Equal(CompWord24.Cliente, Art(13))
        Dim Rigo() As String = B(1).Split(vbTab)
        Assert.Equal({"", "", ChrW(15), "Mc", "75.00"}, {Rigo(0), Rigo(1), Rigo(2), Rigo(6), Rigo(8)})
        Dim G As DataGridView = CompWord24.Module1.lstQ(1)
        Chiama(FL, "ClicSuRigo", CShort(CompWord24.Module1.VLinea(0) + 1), CShort((G.RowCount - 1 - FL.PrimoRigo) * 16), -1S, Nothing)
        Chiama(FL, "bt_Incolla_Click", FL.bt_Incolla, EventArgs.Empty)
        Assert.Equal({"1", "2", "3"}, FL.FGrid1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(2).Value)).ToArray)
        Assert.Equal("75.00", G(7, Testata(3) + 1).Value)
        Chiama(FL, "ReportImportiComputo")
        Assert.Equal("1.533,00", FL.ssTotLordo.Text)
        FL.Dispose()
    End Sub

    ' "Importo Extra" 12,34 typed in frmInputGenerico reaches ImportoExtra, the button and
    ' the gross total (783,00 + 12,34), and the totals worked again keep it. The shown worksheet
    ' is enabled again (the dialog was disposed without closing: disabled under Mono).
    <Fact>
    Public Sub ImportoExtra_SiAggiungeAlTotaleLordo()
        Dim FL = ConDueArticoli()
        Misura(FL, Testata(1) + 1, 3, "75") : Misura(FL, Testata(2) + 1, 3, "6")
        SalvaEMostra(FL)
        Chiama(FL, "ReportImportiComputo")
        Dim T As New Timer With {.Interval = 500}, N As Integer
        AddHandler T.Tick, Sub(o, e)
                               If Not Pronto(CompWord24.My.MyProject.Forms.frmInputGenerico) Then Return
                               N += 1
                               If N = 1 Then SendKeys.Send("{END}{BS 4}12,34{ENTER}") Else T.Stop() : CompWord24.My.MyProject.Forms.frmInputGenerico.btnOK.PerformClick()
                           End Sub
        T.Start()
        Try
            Chiama(FL, "btnImportoExtra_Click", FL.btnImportoExtra, EventArgs.Empty)
            Assert.True(FL.Enabled)
            Assert.Equal("12,34", CompWord24.Module1.ImportoExtra)
            Assert.Equal("Importo Extra = 12,34", FL.btnImportoExtra.Text)
            Assert.Equal("795,34", FL.ssTotLordo.Text)
            Chiama(FL, "ReportImportiComputo")
            Assert.Equal("795,34", FL.ssTotLordo.Text)
        Finally
            CompWord24.Module1.ImportoExtra = ""
        End Try
        FL.Dispose()
    End Sub

    ' An Importo Extra left by another computo (as its dialog sets it) is not carried into
    ' the computo opened next: its TOTALE is its own 783,00.
    <Fact>
    Public Sub ImportoExtra_NonPassaAlComputoApertoDopo()
        Dim FL = ConDueArticoli()
        Misura(FL, Testata(1) + 1, 3, "75") : Misura(FL, Testata(2) + 1, 3, "6")
        FL.SalvaComputo(1, "")
        FL.Dispose()
        CompWord24.Module1.ImportoExtra = "12,34"
        Try
            FL = CompWord24.My.MyProject.Forms.frmFoglioLavoro
            Chiama(FL, "frmFoglioLavoro_Load", FL, EventArgs.Empty)
            Chiama(FL, "ReportImportiComputo")
            Assert.Equal("783,00", FL.ssTotLordo.Text)
        Finally
            CompWord24.Module1.ImportoExtra = ""
        End Try
        FL.Dispose()
    End Sub

    ' "Elimina righi vuoti" (btnStringe) removes an empty measure row, keeps the one just
    ' above a heading, and moves the next heading's sheet row (GrRiepiloghi col. 5, FGrid1 col. 1) up.
    <Fact>
    Public Sub Stringe_TogliRighiVuotiEAggiornaLaTestata()
        Dim FL = ConDueArticoli()
        Misura(FL, Testata(1) + 1, 3, "75") : Misura(FL, Testata(2) + 1, 3, "6")
        Dim G As DataGridView = CompWord24.Module1.lstQ(1)
        G.Rows.Insert(Testata(1) + 2, {"", ChrW(15)}) : G.Rows.Insert(Testata(1) + 2, {"", ChrW(15)})
        ' As the sheet keeps it when rows are added.
        CompWord24.Module1.GrRiepiloghi(5, 2).Value = Testata(2).ToString : FL.FGrid1(1, 1).Value = Testata(2).ToString
        Dim Righi As Integer = G.RowCount
        Chiama(FL, "btnStringe_Click", FL.btnStringe, EventArgs.Empty)
        ' Of the two, the one just above article 2 stays.
        Assert.Equal(Righi - 1, G.RowCount)
        Assert.Equal({Testata(2).ToString, Testata(2).ToString}, {CStr(CompWord24.Module1.GrRiepiloghi(5, 2).Value), CStr(FL.FGrid1(1, 1).Value)})
        Chiama(FL, "ReportImportiComputo")
        Assert.Equal("783,00", FL.ssTotLordo.Text)
        FL.Dispose()
    End Sub

    ' A chapter added with "Nuovo" in frmCapitoli and saved goes before the first one in
    ' the worksheet's list and in the computo (chapter lines hold "þ"), and the computo reopens
    ' with both. The first chapter, now second, keeps the sheet's place (first row, cursor row,
    ' block) that it had.
    <Fact>
    Public Sub Capitoli_NuovoCapitoloSalvatoNelComputoENellaRiapertura()
        Dim FL = ApreNuovoLavoro()
        Dim Posto() As Object = {FL.PrimoRigo, FL.CurrentRow, CompWord24.Module1.InizBl, CompWord24.Module1.FineBl}
        Dim T As New Timer With {.Interval = 300}
        AddHandler T.Tick, Sub(o, e)
                               If Not Pronto(CompWord24.My.MyProject.Forms.frmCapitoli) Then Return
                               T.Stop()
                               Dim FC = CompWord24.My.MyProject.Forms.frmCapitoli
                               FC.ClicMenu(New Label With {.Text = "Nuovo"}, EventArgs.Empty)
                               FC.FGrid1(10, FC.FGrid1.CurrentCell.RowIndex).Value = Space(8) & "Scavi"
                               FC.ClicMenu(New Label With {.Text = "Salva"}, EventArgs.Empty)
                           End Sub
        T.Start()
        Chiama(FL, "btnCapitoli_Click", FL.lbCapitoli, EventArgs.Empty)
        Assert.Equal(2, FL.GrCapitoli.RowCount)
        Assert.Equal(Posto, {FL.datiSub(0, 2), FL.datiSub(1, 2), FL.datiSub(5, 2), FL.datiSub(6, 2)})
        FL.SalvaComputo(1, "")
        Assert.Equal({"Scavi", ""}, File.ReadAllLines(Path.Combine(CompWord24.CartellaCorrente, "Progetto01")).Where(Function(r) r.Contains("þ")).Select(Function(r) r.Split("þ"c)(0).Split("/"c)(2)).ToArray)
        FL.Dispose()
        FL = CompWord24.My.MyProject.Forms.frmFoglioLavoro
        Chiama(FL, "frmFoglioLavoro_Load", FL, EventArgs.Empty)
        Assert.Equal(2, FL.GrCapitoli.RowCount)
        ' A chapter removed, then "Salva" answered No: the list stays open; put back, it saves.
        Dim Aperto As Boolean = False
        Dim T2 As New Timer With {.Interval = 300}
        AddHandler T2.Tick, Sub(o, e)
                                If Not Pronto(CompWord24.My.MyProject.Forms.frmCapitoli) Then Return
                                T2.Stop()
                                Dim FC = CompWord24.My.MyProject.Forms.frmCapitoli
                                Dim Rigo = FC.FGrid1.Rows.Cast(Of DataGridViewRow).First(Function(r) Val(r.Cells(1).Value) = 2)
                                Rigo.Visible = False
                                Dim No As New Timer With {.Interval = 200}
                                AddHandler No.Tick, Sub()
                                                        For Each F In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType.Name.Contains("MessageBox")).ToArray
                                                            No.Stop() : F.DialogResult = DialogResult.No
                                                        Next
                                                    End Sub
                                No.Start()
                                FC.ClicMenu(New Label With {.Text = "Salva"}, EventArgs.Empty)
                                Aperto = FC.Visible AndAlso FC.DialogResult = DialogResult.None
                                Rigo.Visible = True
                                If Aperto Then FC.ClicMenu(New Label With {.Text = "Salva"}, EventArgs.Empty)
                            End Sub
        T2.Start()
        Chiama(FL, "btnCapitoli_Click", FL.lbCapitoli, EventArgs.Empty)
        Assert.True(Aperto)
        Assert.Equal(2, FL.GrCapitoli.RowCount)
        FL.Dispose()
    End Sub

    ' A chapter left empty ("Nuovo", "Salva e Chiudi") is saved as its title line alone;
    ' reopened, a click on it in the chapter list threw (no row to scroll to) and its sheet took no
    ' typing. It opens as a new one does: a comment typed on its first row is saved.
    <Fact>
    Public Sub Capitoli_CapitoloVuotoRiapertoSiScrive()
        Dim FL = ApreNuovoLavoro()
        Dim T As New Timer With {.Interval = 300}
        AddHandler T.Tick, Sub(o, e)
                               If Not Pronto(CompWord24.My.MyProject.Forms.frmCapitoli) Then Return
                               T.Stop()
                               Dim FC = CompWord24.My.MyProject.Forms.frmCapitoli
                               FC.ClicMenu(New Label With {.Text = "Nuovo"}, EventArgs.Empty)
                               FC.ClicMenu(New Label With {.Text = "Salva e Chiudi"}, EventArgs.Empty)
                           End Sub
        T.Start()
        Chiama(FL, "btnCapitoli_Click", FL.lbCapitoli, EventArgs.Empty)
        SalvaEMostra(FL)
        For Each C As Integer In {1, 0}
            FL.GrCapitoli.CurrentCell = FL.GrCapitoli(0, C)
            FL.GrCapitoli_CellMouseUp(FL.GrCapitoli, New DataGridViewCellMouseEventArgs(0, C, 1, 1, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)))
        Next
        Chiama(FL, "ClicSuRigo", CShort(CompWord24.Module1.VLinea(0) + 1), 0S, -1S, Nothing)
        FL.TxtWord.Focus()
        SendKeys.SendWait("Nota")
        Application.DoEvents()
        FL.SalvaComputo(1, "")
        Assert.Contains("Nota", File.ReadAllLines(Path.Combine(CompWord24.CartellaCorrente, "Progetto01")).Select(Function(r) r.Split(vbTab)(0)))
        FL.Dispose()
    End Sub

    ' Saves the sheet and shows it as the opening dialog does: Load reads the computo back from
    ' its file, and the sheet is visible (lbDelegato_TextChanged works only then).
    Private Shared Sub SalvaEMostra(FL As CompWord24.frmFoglioLavoro)
        FL.SalvaComputo(1, "")
        FL.Show()
    End Sub

    ' Cut into another computo: in the reloaded sheet "Taglia" of the right-click menu
    ' (ComandiSel_Click, confirmed) takes article 1 (75 x 10,00) out, leaving 33,00, and writes
    ' IOB\Temp\Blocco_Cwd; in a second work folder "Incolla il Blocco Memorizzato" makes it article
    ' 1 there, 750,00 in the sheet and in _Art.
    <Fact>
    Public Sub Blocco_TagliaDalMenuEIncollaInAltroComputo()
        Dim FL = ConDueArticoli()
        Misura(FL, Testata(1) + 1, 3, "75") : Misura(FL, Testata(2) + 1, 3, "6")
        SalvaEMostra(FL)
        Dim IOB As String = CompWord24.IngObneNix
        SelezionaArticolo(FL, 1)
        Dim Sì As New Timer With {.Interval = 300}
        AddHandler Sì.Tick, Sub(o, e)
                                Sì.Stop()
                                SendKeys.Send("{ENTER}")
                            End Sub
        Sì.Start()
        Chiama(FL, "ComandiSel_Click", New MenuItem("Taglia"), EventArgs.Empty)
        Chiama(FL, "ReportImportiComputo")
        Assert.Equal("33,00", FL.ssTotLordo.Text)
        Assert.StartsWith("   1" & vbTab & vbTab & "A.001" & vbTab & "10.00", File.ReadAllLines(IOB & "Temp/Blocco_Cwd")(0))
        FL.Dispose()
        FL = ApreNuovoLavoro()
        CompWord24.IngObneNix = IOB
        Chiama(FL, "ClicSuRigo", CShort(CompWord24.Module1.VLinea(0) + 1), CShort((CompWord24.Module1.lstQ(1).RowCount - 1 - FL.PrimoRigo) * 16), -1S, Nothing)
        Chiama(FL, "bt_Incolla_Click", FL.bt_Incolla, EventArgs.Empty)
        Chiama(FL, "ReportImportiComputo")
        Assert.Equal("750,00", FL.ssTotLordo.Text)
        FL.SalvaComputo(1, "")
        Assert.Equal("1" & vbTab & "Prova¶A.001¶" & vbTab & "1" & vbTab & "2" & vbTab & "75.00" & vbTab & "750.00", File.ReadAllLines(Path.Combine(CompWord24.CartellaCorrente, "Progetto01_Art"))(0))
        FL.Dispose()
    End Sub

    ' After "Tutto" (bt_SelArticolo, which a click leaves focused) Ctrl+C copies the block:
    ' article 1 in IOB\Temp\Blocco_Cwd (the key reached the button and did nothing).
    <Fact>
    Public Sub Blocco_DopoTuttoCtrlCCopia()
        Dim FL = ConDueArticoli()
        Misura(FL, Testata(1) + 1, 3, "75")
        SalvaEMostra(FL)
        SelezionaArticolo(FL, 1)
        SendKeys.SendWait("^c")
        Application.DoEvents()
        Assert.Contains(vbTab & "A.001" & vbTab, File.ReadAllText(CompWord24.IngObneNix & "Temp/Blocco_Cwd"))
        FL.Dispose()
    End Sub

    ' With the current row in article 2 (5,50), a page that starts inside article 1 draws
    ' its row of 75 with article 1's 10,00, as the page starting on its heading does (it drew 75 x
    ' 5,50): the amount cells of the two drawings are alike.
    <Fact>
    Public Sub Foglio_PaginaDentroUnArticolo_ImportoColSuoPrezzo()
        Dim FL = ConDueArticoli()
        Misura(FL, Testata(1) + 1, 3, "75") : Misura(FL, Testata(2) + 1, 3, "6")
        SalvaEMostra(FL)
        Chiama(FL, "ClicSuRigo", CShort(CompWord24.Module1.VLinea(0) + 1), CShort((Testata(2) + 1 - FL.PrimoRigo) * 16), -1S, Nothing)
        Dim V() As Single = CompWord24.Module1.VLinea
        Dim Importo = Function(Primo As Integer) As String
                          FL.PrimoRigo = CShort(Primo)
                          FL.ScriveFoglio(0)
                          Dim B As Drawing.Bitmap = FL.picForm.Image, Y As Integer = (Testata(1) + 1 - Primo) * 16
                          Return String.Join(",", From x In Enumerable.Range(CInt(V(5)) + 2, CInt(V(6) - V(5)) - 4) From h In Enumerable.Range(Y + 2, 12) Select B.GetPixel(x, h).ToArgb)
                      End Function
        Assert.Equal(Importo(Testata(1)), Importo(Testata(1) + 1))
        FL.Dispose()
    End Sub

    ' Quantity from another article: "Q" on the empty row under article 2 (6 x 5,50) and a
    ' double click on article 1 in frmRiepilogo add its 75: 81 x 5,50 = 445,50, total 1.195,50;
    ' frmListaRiferimenti lists the link, and 80 typed for article 1 carries over: 86 x 5,50 =
    ' 473,00, total 1.273,00, kept in _Art.
    <Fact>
    Public Sub QuantitàDiCuiAl_DaAltroArticolo_ELista()
        Dim FL = ConDueArticoli()
        Misura(FL, Testata(1) + 1, 3, "75") : Misura(FL, Testata(2) + 1, 3, "6")
        SalvaEMostra(FL)
        Chiama(FL, "ClicSuRigo", CShort(CompWord24.Module1.VLinea(0) + 1), CShort((Testata(2) + 2 - FL.PrimoRigo) * 16), -1S, Nothing)
        Dim T As New Timer With {.Interval = 300}
        AddHandler T.Tick, Sub(o, e)
                               If Not Pronto(CompWord24.My.MyProject.Forms.frmRiepilogo) Then Return
                               T.Stop()
                               Dim R = CompWord24.My.MyProject.Forms.frmRiepilogo
                               R.FGrid1.CurrentCell = R.FGrid1(2, 0)
                               Chiama(R, "FGrid1_CellMouseDoubleClick", R.FGrid1, New DataGridViewCellMouseEventArgs(2, 0, 1, 1, New MouseEventArgs(MouseButtons.Left, 2, 1, 1, 0)))
                           End Sub
        T.Start()
        Chiama(FL, "btnMedie_Click", FL.btnQuantitaDiCuiAl, EventArgs.Empty)
        Chiama(FL, "ReportImportiComputo")
        Assert.Equal("1.195,50", FL.ssTotLordo.Text)
        Dim Lista() As String = Nothing
        Dim L As New Timer With {.Interval = 300}
        AddHandler L.Tick, Sub(o, e)
                               If Not Pronto(CompWord24.My.MyProject.Forms.frmListaRiferimenti) Then Return
                               L.Stop()
                               Dim R = CompWord24.My.MyProject.Forms.frmListaRiferimenti
                               Lista = {CStr(R.FGrid1(0, 0).Value), CStr(R.FGrid1(4, 0).Value), CStr(R.FGrid1(8, 0).Value)}
                               R.btnChiudi.PerformClick()
                           End Sub
        L.Start()
        Chiama(FL, "btnQuantitaVociLista_Click", FL.btnQuantitaVociLista, EventArgs.Empty)
        Assert.Equal({"A.002", "A.001", "75.00"}, Lista)
        Misura(FL, Testata(1) + 1, 3, "80")
        Chiama(FL, "ReportImportiComputo")
        Assert.Equal("1.273,00", FL.ssTotLordo.Text)
        FL.SalvaComputo(1, "")
        Assert.EndsWith(vbTab & "86.00" & vbTab & "473.00", File.ReadAllLines(Path.Combine(CompWord24.CartellaCorrente, "Progetto01_Art"))(1))
        FL.Dispose()
    End Sub

    ' Move articles: in frmSpostaArticoli article 2 moved up (formSpostaRighi's arrow) and
    ' "OK" makes A.002 number 1 and A.001 number 2 in the sheet, the list and _Art, each with its
    ' amount (33,00 and 750,00), total 783,00.
    <Fact>
    Public Sub SpostaArticoli_SecondoInTesta()
        Dim FL = ConDueArticoli()
        Misura(FL, Testata(1) + 1, 3, "75") : Misura(FL, Testata(2) + 1, 3, "6")
        SalvaEMostra(FL)
        Dim T As New Timer With {.Interval = 300}
        AddHandler T.Tick, Sub(o, e)
                               If Not Pronto(CompWord24.My.MyProject.Forms.frmSpostaArticoli) Then Return
                               T.Stop()
                               Dim S = CompWord24.My.MyProject.Forms.frmSpostaArticoli
                               S.FGrid1.CurrentCell = S.FGrid1(2, 1)
                               DirectCast(S.GetType.GetField("FSposta", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(S), CompWord24.formSpostaRighi).btnMove1.PerformClick()
                               S.cmdChiude.PerformClick()
                           End Sub
        T.Start()
        Chiama(FL, "btnMove_Click", FL.btnMove, EventArgs.Empty)
        Assert.Equal({"A.002", "A.001"}, FL.FGrid1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(3).Value)).ToArray)
        Assert.Equal("6.00", CompWord24.Module1.lstQ(1)(7, Testata(1) + 1).Value)
        Chiama(FL, "ReportImportiComputo")
        Assert.Equal("783,00", FL.ssTotLordo.Text)
        FL.SalvaComputo(1, "")
        Dim Art() As String = File.ReadAllLines(Path.Combine(CompWord24.CartellaCorrente, "Progetto01_Art"))
        Assert.StartsWith("1" & vbTab & "Prova¶A.002¶", Art(0)) : Assert.EndsWith(vbTab & "33.00", Art(0))
        Assert.StartsWith("2" & vbTab & "Prova¶A.001¶", Art(1)) : Assert.EndsWith(vbTab & "750.00", Art(1))
        FL.Dispose()
    End Sub

    ' Medie: lengths 2+3 and widths 1+2 typed in frmMedie and "Salva e Chiudi" give the
    ' rows "SviL.di" and "Bsvl.di" with 5 x 3 = 15 under article 1 (150,00); the computo keeps them
    ' and reads them back.
    <Fact>
    Public Sub Medie_SviluppiSalvatiERiletti()
        Dim FL = ConDueArticoli()
        SalvaEMostra(FL)
        Chiama(FL, "ClicSuRigo", CShort(CompWord24.Module1.VLinea(0) + 1), CShort((Testata(1) + 1 - FL.PrimoRigo) * 16), -1S, Nothing)
        Dim T As New Timer With {.Interval = 300}
        AddHandler T.Tick, Sub(o, e)
                               If Not Pronto(CompWord24.My.MyProject.Forms.frmMedie) Then Return
                               T.Stop()
                               Dim M = CompWord24.My.MyProject.Forms.frmMedie
                               For Each G In {M.FGrid1, M.FGrid2}
                                   G(0, 0).Value = If(G Is M.FGrid1, "2+3", "1+2")
                                   G.CurrentCell = G(0, 0)
                                   Chiama(M, "FGrid1_CellMouseUp", G, New DataGridViewCellMouseEventArgs(0, 0, 1, 1, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)))
                                   Chiama(M, "UnisceRighiGriglia")
                               Next
                               M.ClicMenu(New Label With {.Text = "Salva e Chiudi"}, EventArgs.Empty)
                           End Sub
        T.Start()
        Chiama(FL, "btnMedie_Click", FL.btnMedie, EventArgs.Empty)
        Chiama(FL, "ReportImportiComputo")
        Assert.Equal("150,00", FL.ssTotLordo.Text)
        FL.SalvaComputo(1, "")
        FL.Dispose()
        FL = CompWord24.My.MyProject.Forms.frmFoglioLavoro
        Chiama(FL, "frmFoglioLavoro_Load", FL, EventArgs.Empty)
        Dim G1 As DataGridView = CompWord24.Module1.lstQ(1)
        Assert.Equal("SviL.diœ2+3", G1(0, Testata(1) + 1).Value)
        Assert.Equal({"Bsvl.diœ1+2", "15.00"}, {G1(0, Testata(1) + 2).Value, G1(7, Testata(1) + 2).Value})
        FL.Dispose()
    End Sub

    ' Search and replace: frmCerca opened a second time stays in front of the worksheet
    ' (its owner); "Sostituisci" puts "Parete" over the "muro" found and finds the next,
    ' "Sostituisci tutto" replaces the rest (any case), and the computo keeps them.
    <Fact>
    Public Sub Cerca_SostituisciESostituisciTutto()
        Dim FL = ConDueArticoli()
        Dim G As DataGridView = CompWord24.Module1.lstQ(1)
        G(0, Testata(1) + 1).Value = "Muro A" : G(0, Testata(2) + 1).Value = "muro B"
        G.Rows.Insert(Testata(2) + 2, {"un MURO", ChrW(15)})
        SalvaEMostra(FL)
        G = CompWord24.Module1.lstQ(1)
        Dim C = CompWord24.My.MyProject.Forms.frmCerca
        Chiama(FL, "bt_Cerca_Click", FL.bt_Cerca, EventArgs.Empty) : C.Close()
        Chiama(FL, "bt_Cerca_Click", FL.bt_Cerca, EventArgs.Empty)
        Assert.Same(FL, C.Owner)
        Chiama(FL, "ClicSuRigo", CShort(CompWord24.Module1.VLinea(0) + 1), 0S, -1S, Nothing)
        C.txtTesto.Text = "muro" : C.txtSostituisciCon.Text = "Parete"
        C.btnTrovaGiu.PerformClick()
        C.btnSostituisci.PerformClick()
        Assert.Equal({"Parete A", "muro B", "muro"}, {G(0, Testata(1) + 1).Value, G(0, Testata(2) + 1).Value, FL.TxtWord.SelectedText})
        C.btnTutto.PerformClick()
        C.Close()
        FL.SalvaComputo(1, "")
        Assert.Equal({"Parete A", "Parete B", "un Parete"}, File.ReadAllLines(Path.Combine(CompWord24.CartellaCorrente, "Progetto01")).Select(Function(r) r.Split(vbTab)(0)).Where(Function(r) r.ToLower.Contains("muro") Or r.Contains("Parete")).ToArray)
        FL.Dispose()
    End Sub

    ' Groups: in frmCapitoli "Gruppo" (titled "Edifici"), "SottoGruppo" and a click in the
    ' yellow column of the group with reference "CdO1" (Corpo d'Opera) give two new chapters whose
    ' titles carry the group, © and the reference; the computo reopens with three chapters.
    <Fact>
    Public Sub Capitoli_GruppoSottoGruppoECorpoDOpera()
        Dim FL = ApreNuovoLavoro()
        Dim T As New Timer With {.Interval = 300}
        AddHandler T.Tick, Sub(o, e)
                               If Not Pronto(CompWord24.My.MyProject.Forms.frmCapitoli) Then Return
                               T.Stop()
                               Dim FC = CompWord24.My.MyProject.Forms.frmCapitoli
                               FC.ClicMenu(New Label With {.Text = "Gruppo"}, EventArgs.Empty)
                               FC.FGrid1(10, 0).Value = "Edifici"
                               FC.ClicMenu(New Label With {.Text = "SottoGruppo"}, EventArgs.Empty)
                               FC.FGrid1.CurrentCell = FC.FGrid1(3, 0)
                               Chiama(FC, "FGrid1_CellMouseUp", FC.FGrid1, New DataGridViewCellMouseEventArgs(3, 0, 1, 1, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)))
                               FC.FGrid1(7, 0).Value = "CdO1"
                               FC.ClicMenu(New Label With {.Text = "Salva e Chiudi"}, EventArgs.Empty)
                           End Sub
        T.Start()
        Chiama(FL, "btnCapitoli_Click", FL.lbCapitoli, EventArgs.Empty)
        FL.SalvaComputo(1, "")
        Dim Corpo As String = "Edifici" & ChrW(160) & "/" & ChrW(160) & "/þ01{0}01©¶01  CdO1"
        Assert.Equal({String.Format(Corpo, "01"), String.Format(Corpo, "02"), ChrW(160) & "/" & ChrW(160) & "/þ020101"}, File.ReadAllLines(Path.Combine(CompWord24.CartellaCorrente, "Progetto01")).Where(Function(r) r.Contains("þ")).Select(Function(r) r.Split(vbTab)(0)).ToArray)
        FL.Dispose()
        FL = CompWord24.My.MyProject.Forms.frmFoglioLavoro
        Chiama(FL, "frmFoglioLavoro_Load", FL, EventArgs.Empty)
        Assert.Equal(3, FL.GrCapitoli.RowCount)
        FL.Dispose()
    End Sub

    ' Safety chapter: ".-Per Voci Sicurezza" gives a VOCI SICUREZZA chapter (it used to be
    ' dropped on saving); 7 x 10,00 in it are the safety chapters' amount on frmSicurezza's row 2,
    ' once only after recalculations, and it comes back as the safety row. The printed computo reads
    ' each chapter's numbers after "þ", which frmCapitoli did not write (the print threw).
    <Fact>
    Public Sub Capitoli_PerVociSicurezza_ImportoSicurezzaEStampa()
        Dim FL = ApreNuovoLavoro()
        Dim T As New Timer With {.Interval = 300}
        Dim Righe As New List(Of String)
        AddHandler T.Tick, Sub(o, e)
                               If Not Pronto(CompWord24.My.MyProject.Forms.frmCapitoli) Then Return
                               T.Stop()
                               Dim FC = CompWord24.My.MyProject.Forms.frmCapitoli
                               Dim U As Integer = FC.FGrid1.RowCount - 1
                               Righe.Add(CStr(FC.FGrid1(4, U).Value) & CStr(FC.FGrid1(10, U).Value))
                               FC.ClicMenu(New Label With {.Text = "Per Voci Sicurezza"}, EventArgs.Empty)
                               FC.ClicMenu(New Label With {.Text = "Salva e Chiudi"}, EventArgs.Empty)
                           End Sub
        T.Start()
        Chiama(FL, "btnCapitoli_Click", FL.lbCapitoli, EventArgs.Empty)
        Assert.Equal(2, FL.GrCapitoli.RowCount)
        FL.GrCapitoli.CurrentCell = FL.GrCapitoli(0, 1)
        FL.GrCapitoli_CellMouseUp(FL.GrCapitoli, New DataGridViewCellMouseEventArgs(0, 1, 1, 1, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)))
        InserisceArticoli(FL, "S.001", "Prova¥?¥10,00¥/ Cad --> Mano d'Opera= 0.00% • Sicurezza= 0.00%¥Recinzione¥Recinzione")
        Misura(FL, Testata(1) + 1, 3, "7")
        FL.AggiornaComputo(False, True)
        FL.AggiornaComputo(False, True)
        Assert.Equal(70.0, CompWord24.CapitoliSicurezza)
        CompWord24.FileTemp = CompWord24.IngObneNix & "Temp\FileTemp"
        CompWord24.CreaRTF.AvviaStampaComputo("sComputo")
        Assert.Contains("VOCI SICUREZZA", File.ReadAllText(CompWord24.IngObneNix & "Temp/FileTemp.Doc", System.Text.Encoding.GetEncoding(1252)))
        FL.SalvaComputo(1, "")
        FL.Dispose()
        FL = CompWord24.My.MyProject.Forms.frmFoglioLavoro
        Chiama(FL, "frmFoglioLavoro_Load", FL, EventArgs.Empty)
        Dim D = CompWord24.My.MyProject.Forms.frmDatiGenerali
        D.Index = 2
        D.Show()
        Assert.Equal("70,00", CompWord24.My.MyProject.Forms.frmSicurezza.FGrid1(3, 2).Value)
        D.Dispose()
        T.Start()
        Chiama(FL, "btnCapitoli_Click", FL.lbCapitoli, EventArgs.Empty)
        Assert.Equal({"", "SVOCI SICUREZZA"}, Righe)
        FL.Dispose()
    End Sub

    ' Chapters as a user meets them: the worksheet shown modally, as the opening dialog shows it, is
    ' enabled again after frmCapitoli's "Salva e Chiudi" (Mono ignored Close() on the hidden
    ' frmCapitoli, and the worksheet it had disabled stayed greyed).
    <Fact>
    Public Sub Capitoli_SalvaEChiudi_FoglioModaleDiNuovoAttivo()
        Dim FL = ApreNuovoLavoro(False)
        Dim Attivo As Boolean = False
        Dim Capitoli As New Timer With {.Interval = 500}
        Dim Foglio As New Timer With {.Interval = 500}
        AddHandler Capitoli.Tick, Sub(o, e)
                                      If Not Pronto(CompWord24.My.MyProject.Forms.frmCapitoli) Then Return
                                      Capitoli.Stop()
                                      Dim FC = CompWord24.My.MyProject.Forms.frmCapitoli
                                      FC.ClicMenu(New Label With {.Text = "Nuovo"}, EventArgs.Empty)
                                      FC.ClicMenu(New Label With {.Text = "Salva e Chiudi"}, EventArgs.Empty)
                                  End Sub
        AddHandler Foglio.Tick, Sub(o, e)
                                    If Not Pronto(FL) Then Return
                                    Foglio.Stop()
                                    Capitoli.Start()
                                    Chiama(FL, "btnCapitoli_Click", FL.lbCapitoli, EventArgs.Empty)
                                    Attivo = FL.Enabled
                                    ' Closed as a conversion closes it: no save question, no opening dialog.
                                    FL.Enabled = True
                                    CompWord24.ConversioneInCorso = True
                                    FL.Close()
                                End Sub
        Foglio.Start()
        Try
            FL.ShowDialog()
        Finally
            CompWord24.ConversioneInCorso = False
        End Try
        Assert.True(Attivo)
    End Sub

    ' Corpo d'Opera on a second subgroup: its reference "CdO2" is kept whole in the
    ' chapter's title and shown again (the group number was taken from the chapter above: "O2").
    <Fact>
    Public Sub Capitoli_SecondoSottoGruppoCorpoDOpera_RiferimentoIntero()
        Dim FL = ApreNuovoLavoro()
        Dim T As New Timer With {.Interval = 300}
        Dim Rif As New List(Of String)
        AddHandler T.Tick, Sub(o, e)
                               If Not Pronto(CompWord24.My.MyProject.Forms.frmCapitoli) Then Return
                               T.Stop()
                               Dim FC = CompWord24.My.MyProject.Forms.frmCapitoli
                               If Rif.Count = 0 Then
                                   FC.FGrid1.CurrentCell = FC.FGrid1(10, 2)
                                   FC.ClicMenu(New Label With {.Text = "SottoGruppo"}, EventArgs.Empty)
                                   Dim R As Integer = Enumerable.Range(0, FC.FGrid1.RowCount).First(Function(x) CStr(FC.FGrid1(5, x).Value) = "02")
                                   FC.FGrid1.CurrentCell = FC.FGrid1(3, R)
                                   Chiama(FC, "FGrid1_CellMouseUp", FC.FGrid1, New DataGridViewCellMouseEventArgs(3, R, 1, 1, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)))
                                   FC.FGrid1(7, R).Value = "CdO2"
                               End If
                               Rif.Add(CStr(FC.FGrid1(7, 1).Value))
                               FC.ClicMenu(New Label With {.Text = "Salva e Chiudi"}, EventArgs.Empty)
                           End Sub
        T.Start()
        Chiama(FL, "btnCapitoli_Click", FL.lbCapitoli, EventArgs.Empty)
        Assert.EndsWith("©¶0102CdO2", CStr(CompWord24.Module1.lstQ(2)(0, 0).Value))
        T.Start()
        Chiama(FL, "btnCapitoli_Click", FL.lbCapitoli, EventArgs.Empty)
        Assert.Equal("CdO2", Rif(1))
        FL.Dispose()
    End Sub

    ' "Gruppo" with the first row (a group) current used to read the row above it; it puts
    ' a new group, with a subgroup and a chapter of its own, before the first one.
    <Fact>
    Public Sub Capitoli_GruppoSulPrimoRigo()
        Dim FL = ApreNuovoLavoro()
        Dim T As New Timer With {.Interval = 300}
        AddHandler T.Tick, Sub(o, e)
                               If Not Pronto(CompWord24.My.MyProject.Forms.frmCapitoli) Then Return
                               T.Stop()
                               Dim FC = CompWord24.My.MyProject.Forms.frmCapitoli
                               FC.FGrid1.CurrentCell = FC.FGrid1(10, 0)
                               FC.ClicMenu(New Label With {.Text = "Gruppo"}, EventArgs.Empty)
                               FC.FGrid1(10, 0).Value = "Strade"
                               FC.ClicMenu(New Label With {.Text = "Salva e Chiudi"}, EventArgs.Empty)
                           End Sub
        T.Start()
        Chiama(FL, "btnCapitoli_Click", FL.lbCapitoli, EventArgs.Empty)
        FL.SalvaComputo(1, "")
        Dim Vuoto As String = ChrW(160) & "/" & ChrW(160) & "/þ0"
        Assert.Equal({"Strade" & Vuoto & "10101", Vuoto & "20101"}, File.ReadAllLines(Path.Combine(CompWord24.CartellaCorrente, "Progetto01")).Where(Function(r) r.Contains("þ")).Select(Function(r) r.Split(vbTab)(0)).ToArray)
        FL.Dispose()
    End Sub

    ' "Esistenti": FrmCaricaCapitoli on another work folder (…_cwd24) lists its Progetto01
    ' and, with its chapter selected and loaded, the chapter (75 x 10,00 + 6 x 5,50) joins the
    ' new computo: 783,00 in the sheet, _Art and the total of _Prg.
    <Fact>
    Public Sub Capitoli_EsistentiDaAltroComputo()
        Dim FL = ConDueArticoli()
        Misura(FL, Testata(1) + 1, 3, "75") : Misura(FL, Testata(2) + 1, 3, "6")
        FL.SalvaComputo(1, "")
        Dim Origine As String = CompWord24.CartellaCorrente
        FL.Dispose()
        FL = ApreNuovoLavoro()
        Dim Computi As Integer
        Dim T As New Timer With {.Interval = 300}
        AddHandler T.Tick, Sub(o, e)
                               If Not Pronto(CompWord24.My.MyProject.Forms.frmCapitoli) Then Return
                               T.Stop()
                               Dim FC = CompWord24.My.MyProject.Forms.frmCapitoli
                               FC.ClicMenu(New Label With {.Text = "Esistenti"}, EventArgs.Empty)
                               Dim CC = CompWord24.My.MyProject.Forms.FrmCaricaCapitoli
                               CC.lbIndirizzo.Text = Origine
                               Computi = CC.FGrid1.RowCount
                               For i = 0 To CC.FGrid2.RowCount - 1
                                   If Val(CC.FGrid2(1, i).Value) > 0 Then CC.FGrid2(0, i).Tag = "1"
                               Next
                               ' "CARICA i Capitoli selezionati", as ClsSelezioni calls it.
                               CompWord24.MieVariabili.ClsDelegato.DynamicInvoke(CC.FGrid2, "varie")
                               FC.ClicMenu(New Label With {.Text = "Salva e Chiudi"}, EventArgs.Empty)
                           End Sub
        T.Start()
        Chiama(FL, "btnCapitoli_Click", FL.lbCapitoli, EventArgs.Empty)
        Assert.Equal(1, Computi)
        Assert.Equal(2, FL.GrCapitoli.RowCount)
        Chiama(FL, "ReportImportiComputo")
        Assert.Equal("783,00", FL.ssTotLordo.Text)
        FL.SalvaComputo(1, "")
        Dim Art() As String = File.ReadAllLines(Path.Combine(CompWord24.CartellaCorrente, "Progetto01_Art"))
        Assert.EndsWith(vbTab & "75.00" & vbTab & "750.00", Art(0)) : Assert.EndsWith(vbTab & "6.00" & vbTab & "33.00", Art(1))
        Assert.Equal("783.00", File.ReadAllLines(Path.Combine(CompWord24.CartellaCorrente, "Progetto01_Prg"))(4).Split("¶"c)(0))
        FL.Dispose()
    End Sub

    ' Demo: with no activation code (VerificaCodiceUtente) the save dialog says the computo
    ' is saved only up to row 52 of chapter 1 (the 50th row with a quantity); "Salva" writes 50
    ' of the 51 rows and nothing after them.
    <Fact>
    Public Sub Demo_SalvaSoloFinoAlCinquantesimoRigoEIlDialogoLoDice()
        Dim Demo As Boolean = CompWord24.FunzioniCodice.VersioneDemo
        Dim FL = ConDueArticoli()
        Try
            CompWord24.FunzioniCodice.VerificaCodiceUtente(True)
            Assert.True(CompWord24.FunzioniCodice.VersioneDemo)
            Dim G As DataGridView = CompWord24.Module1.lstQ(1)
            For R As Integer = 1 To 51
                G.Rows.Insert(Testata(1) + 1, {"misura " & R, "", "", "1", "", "", "", "1.00"})
            Next
            Misura(FL, Testata(2) + 1, 3, "6")
            Dim Testi As String = ""
            Dim T As New Timer With {.Interval = 300}
            AddHandler T.Tick, Sub(o, e)
                                   If Not Pronto(CompWord24.My.MyProject.Forms.formMessaggi) Then Return
                                   T.Stop()
                                   Dim M = CompWord24.My.MyProject.Forms.formMessaggi
                                   Testi = String.Join("¶", M.Controls.OfType(Of Label).Select(Function(l) l.Text))
                                   M.Button1.PerformClick()
                               End Sub
            T.Start()
            FL.SalvaComputo(1, "")
            Assert.Contains("fino al rigo n.52 del Capitolo n.1", Testi)
            Dim Misure = File.ReadAllLines(Path.Combine(CompWord24.CartellaCorrente, "Progetto01")).Where(Function(r) r.StartsWith("misura")).ToArray
            Assert.Equal(50, Misure.Length)
            Assert.StartsWith("misura 2" & vbTab, Misure.Last)
            Assert.DoesNotContain("2                             œ", File.ReadAllText(Path.Combine(CompWord24.CartellaCorrente, "Progetto01")))
        Finally
            CompWord24.FunzioniCodice.VersioneDemo = Demo
        End Try
        FL.Dispose()
    End Sub

End Class
