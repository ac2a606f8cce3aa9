Imports System.Reflection

' Dati GENERALI (pages frmDatiProgetto, frmComputiRiferimento and frmSicurezza) and Gestione
' Prezzi) from the worksheet.
Public Class DatiPrezziTests
    Implements IDisposable

    Private ReadOnly OldIOB As String = CompWord24.IngObneNix, OldCartella As String = CompWord24.CartellaCorrente
    Private ReadOnly OldProgetto As String = CompWord24.dProgetto, OldGara As String = CompWord24.dGara, OldIncrementi As String = CompWord24.dIncrementi
    Private ReadOnly C As String = Path.Combine(Path.GetTempPath(), "cw24dp_" & Guid.NewGuid.ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(C)
        CompWord24.IngObneNix = C & "/IOB/"
        Directory.CreateDirectory(CompWord24.IngObneNix & "Temp")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CompWord24.IngObneNix = OldIOB : CompWord24.CartellaCorrente = OldCartella
        CompWord24.dProgetto = OldProgetto : CompWord24.dGara = OldGara : CompWord24.dIncrementi = OldIncrementi
        Directory.Delete(C, True)
    End Sub

    ' A new work made by "CREA il Nuovo Lavoro" (btnCrea_Click), its Progetto01 in the worksheet.
    Private Function ApreNuovoLavoro() As CompWord24.frmFoglioLavoro
        CompWord24.CartellaCorrente = CreaLavoro(C, "Prova")
        Return Apre("Progetto01")
    End Function

    ' A computo of the work opened in the worksheet, as the opening dialog does.
    Private Shared Function Apre(Computo As String) As CompWord24.frmFoglioLavoro
        CompWord24.Cliente = CompWord24.CartellaCorrente & "\" & Computo
        CompWord24.DatiGeneraliLegge()
        CompWord24.My.MyProject.Forms.FormAvvio.CartellaNuovoCompWord()
        Dim FL = CompWord24.My.MyProject.Forms.frmFoglioLavoro
        Chiama(FL, "frmFoglioLavoro_Load", FL, EventArgs.Empty)
        Return FL
    End Function

    ' The page of a new work folder, with its two buttons as frmDatiGenerali gives them.
    Private Function PaginaDati() As CompWord24.frmDatiProgetto
        CompWord24.CartellaCorrente = C
        CompWord24.ProgUfficiale = "Progetto01"
        ' As FormAvvio sets it at the program's start.
        CompWord24.nfi.NumberDecimalSeparator = "."
        CompWord24.dProgetto = "¶¶¶¶¶¶¶¶¶" : CompWord24.dGara = "¶" : CompWord24.dIncrementi = "¥¶¥¶¥"
        Return New CompWord24.frmDatiProgetto With {.lbSalva = New Button, .lbAnnulla = New Button}
    End Function

    ' The fields typed in "Dati GENERALI" are saved to DatiGenerali and read back.
    <Fact>
    Public Sub DatiGenerali_SalvatiERilettiDaDatiGeneraliLegge()
        Dim F = PaginaDati()
        F.txtLavori.Text = "Lavori di prova"
        F.optRibasso.Checked = True
        F.txtPercentuale.Text = "12,5"
        F.txtIncremento1.Text = "5"
        F.SalvaAnnulla("s")
        F.Dispose()
        CompWord24.dProgetto = "" : CompWord24.dGara = "" : CompWord24.dIncrementi = ""
        CompWord24.DatiGeneraliLegge()
        Assert.Equal("Progetto01", CompWord24.ProgUfficiale)
        Assert.Equal("Lavori di prova", CompWord24.DatiProgetto(1, 2))
        Assert.Equal("-¶12.500", CompWord24.dGara)
        Assert.Equal(-12.5F, CompWord24.prcRibasso)
        Assert.Equal("5¥Incremento n. 1¶¥¶¥", CompWord24.dIncrementi)
    End Sub

    ' A ribasso with no rate is refused (T = "cancel") and nothing is saved.
    <Fact>
    Public Sub RibassoSenzaPercentuale_AnnullaSenzaSalvare()
        Dim F = PaginaDati()
        F.txtLavori.Text = "Lavori di prova"
        F.optRibasso.Checked = True
        Dim T As New Timer With {.Interval = 200}
        AddHandler T.Tick, Sub()
                               For Each M As Form In Application.OpenForms.Cast(Of Form).ToArray
                                   If M.GetType.Name.Contains("MessageBox") Then M.DialogResult = DialogResult.OK : T.Stop()
                               Next
                           End Sub
        T.Start()
        Dim Esito As String = "s"
        F.SalvaAnnulla(Esito)
        F.Dispose()
        Assert.Equal("cancel", Esito)
        Assert.Equal("¶", CompWord24.dGara)
        Assert.Equal("¶¶¶¶¶¶¶¶¶", CompWord24.dProgetto)
        Assert.False(File.Exists(Path.Combine(C, "DatiGenerali")))
    End Sub

    ' A project price typed in "Gestione Prezzi" and saved goes into the article's record,
    ' the computo's amounts and, with the worksheet's SALVA, into ArticoliLavoro.
    <Fact>
    Public Sub GestionePrezzi_PrezzoDiProgettoNelRecordEnelComputo()
        Dim FL = ApreNuovoLavoro()
        InserisceArticoli(FL, "A.001", "Prova¥?¥10,00¥/ Mc --> Mano d'Opera= 20.00% • Sicurezza= 2.00%¥Primo articolo¥Primo")
        Dim P As New CompWord24.frmGestionePrezzi
        P.Show()
        Assert.Equal("10,00", P.FGrid1(7, 0).Value)
        P.FGrid1(8, 0).Value = "12,50"
        Chiama(P, "SalvaPrezzi")
        P.Dispose()
        Dim K As Integer = CompWord24.ListaCorretti.IndexOf("Prova¶A.001¶")
        Assert.Equal("12.50", CompWord24.ListaCorretti(K + 1).Split(vbTab)(7))
        Assert.Equal("12.50", CompWord24.GrRiepiloghi(8, 1).Value)
        FL.SalvaComputo(1, "")
        Assert.Contains(vbTab & "12.50" & vbTab, File.ReadAllText(Path.Combine(CompWord24.CartellaCorrente, "ArticoliLavoro")))
        FL.Dispose()
    End Sub

    ' On a SAL: "Computo Di RIFERIMENTO" (frmDatiGenerali page 1) gives the last SAL's reference
    ' cell the official project and the variants; the one chosen is saved to the SAL's _Prg (line 6)
    ' and read back when the SAL is opened again (and listed as "V01").
    <Fact>
    Public Sub ComputoDiRiferimento_DelSalSalvatoERiletto()
        Dim FL = ApreNuovoLavoro()
        FL.Dispose()
        Dim C As String = CompWord24.CartellaCorrente
        For Each N In {"Variante01", "Sal_01"}
            CreaComputo(C, N)
        Next
        Dim Scelte As String = "", Salvato As Boolean
        ' The reference menu stays open (a modal menu loop) until an entry is clicked: the second
        ' timer picks "Variante01" and closes it as a click does.
        Dim Sceglie As New Timer With {.Interval = 300}
        AddHandler Sceglie.Tick, Sub()
                                     Dim M = CompWord24.My.MyProject.Forms.frmComputiRiferimento.FGrid1.ContextMenu
                                     If M Is Nothing Then Exit Sub
                                     Sceglie.Stop()
                                     Scelte = String.Join(",", M.MenuItems.Cast(Of MenuItem).Select(Function(x) x.Text))
                                     M.MenuItems.Cast(Of MenuItem).First(Function(x) x.Text = "Variante01").PerformClick()
                                     CType(GetType(Menu).GetField("Wnd", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(M), Control).Hide()
                                 End Sub
        Dim T As New Timer With {.Interval = 300}
        AddHandler T.Tick, Sub()
                               Dim R = CompWord24.My.MyProject.Forms.frmComputiRiferimento
                               If Not R.Visible Then Exit Sub
                               T.Stop()
                               ' A click on the last SAL's cell of "Computi di Riferimento per i SAL".
                               Dim G = R.FGrid1
                               G.CurrentCell = G("rif", G.RowCount - 1)
                               Dim A As New DataGridViewCellMouseEventArgs(G.CurrentCell.ColumnIndex, G.RowCount - 1, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                               Sceglie.Start()
                               Chiama(R, "FGrid1_CellMouseMove", G, A)
                               Chiama(R, "FGrid1_CellMouseUp", G, A)
                               Salvato = R.lbSalva.Enabled
                               CompWord24.My.MyProject.Forms.frmDatiGenerali.ClicMenu(R.lbSalva, EventArgs.Empty)
                           End Sub
        T.Start()
        FL = Apre("Sal_01")
        Chiama(FL, "ClicMenu", New Label With {.Text = "Computo Di RIFERIMENTO"}, EventArgs.Empty, "")
        Assert.Equal("Progetto01,Variante01", Scelte)
        Assert.True(Salvato)
        Assert.Equal("Variante01", File.ReadAllLines(Path.Combine(C, "Sal_01_Prg"))(6))
        FL.Dispose()
        CompWord24.PrimiRighi(6) = ""
        FL = Apre("Sal_01")
        Assert.Equal("Variante01", CompWord24.PrimiRighi(6))
        Assert.Equal("V01", CompWord24.My.MyProject.Forms.FormAvvio.FGrid1(2, 2).Value)
        FL.Dispose()
    End Sub

End Class
