Imports System.Reflection

' The works schedule (frmCrono), its groupings through frmAssociazioni and <computo>_Crn.
Public Class CronoTests
    Implements IDisposable

    Private Shared ReadOnly MF As CompWord24.My.MyProject.MyForms = CompWord24.My.MyProject.Forms
    Private ReadOnly Base As String = Path.Combine(Path.GetTempPath(), "cw24cr_" & Guid.NewGuid.ToString("N"))
    Private ReadOnly Salvati() As String = {CompWord24.IngObneNix, CompWord24.CartellaCorrente, CompWord24.Cliente, CompWord24.Comp}
    Private ReadOnly Tot As Double = CompWord24.TotalGen(0)
    Private ReadOnly Incrementi As String = CompWord24.dIncrementi

    ' An exception in a timer of the test's GUI stays in the test host: without a handler, Mono's
    ' Application.Exit closes the opening dialog, whose End ends the test host.
    Shared Sub New()
        AddHandler Application.ThreadException, Sub(o, e) System.Diagnostics.Debug.WriteLine(e.Exception)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CompWord24.IngObneNix = Salvati(0) : CompWord24.CartellaCorrente = Salvati(1) : CompWord24.Cliente = Salvati(2) : CompWord24.Comp = Salvati(3)
        CompWord24.TotalGen(0) = Tot : CompWord24.dIncrementi = Incrementi
        Try : Directory.Delete(Base, True) : Catch : End Try
    End Sub

    Private Shared Function Voce(Testo As String) As Label
        Return New Label With {.Text = Testo}
    End Function

    ' A value typed in a measure cell, as the worksheet stores it (FoglioLavoroTests).
    Private Shared Sub Misura(FL As CompWord24.frmFoglioLavoro, Rigo As Integer, Col As Integer, Valore As String)
        CompWord24.Module1.lstQ(1)(Col, Rigo).Value = Valore
        FL.QuantitàRigo(CShort(Rigo), "/")
        Chiama(FL, "ModificaQuantità", CShort(Rigo), CShort(Col), 0.0F)
    End Sub

    ' A work folder made by "CREA il Nuovo Lavoro", with its general data read.
    Private Sub CreaLavoro()
        Directory.CreateDirectory(Base)
        CompWord24.IngObneNix = Base & "/IOB/"
        Directory.CreateDirectory(CompWord24.IngObneNix & "Temp")
        CompWord24.CartellaCorrente = Banco.CreaLavoro(Base, "Prova")
        CompWord24.Cliente = CompWord24.CartellaCorrente & "\Progetto01"
        MF.FormAvvio.CartellaNuovoCompWord()
    End Sub

    ' Its Progetto01 opened in the worksheet, and two articles (10,00 and 5,50 the unit) dropped
    ' from frmGestioneArticoli, the first measured 3 x 10 x 2.5: 750,00.
    Private Function ApreComputo() As CompWord24.frmFoglioLavoro
        CreaLavoro()
        Dim FL = MF.frmFoglioLavoro
        Chiama(FL, "frmFoglioLavoro_Load", FL, EventArgs.Empty)
        InserisceArticoli(FL, "A.001", "Prova¥?¥10,00¥/ Mc --> Mano d'Opera= 20.00% • Sicurezza= 2.00%¥Primo articolo¥Primo", "A.002", "Prova¥?¥5,50¥/ Mq --> Mano d'Opera= 30.00% • Sicurezza= 3.00%¥Secondo articolo¥Secondo")
        Dim G1 As DataGridView = CompWord24.Module1.lstQ(1)
        Dim Testate = G1.Rows.Cast(Of DataGridViewRow).Where(Function(r) CStr(r.Cells(0).Value).Contains("œ")).Select(Function(r) r.Index).ToArray
        Misura(FL, Testate(0) + 1, 3, "3") : Misura(FL, Testate(0) + 1, 4, "10") : Misura(FL, Testate(0) + 1, 5, "2.5")
        FL.SalvaComputo(1, "")
        Return FL
    End Function

    ' The worksheet's "Crono Programma", "Attività del Crono Programma" on the first
    ' activity, the first article assigned to it (ASSEGNA), SALVA and back: <computo>_Crn keeps
    ' the activity with 750,00 and the article, and the schedule read back from it gives the same
    ' amount, totals and incidence.
    <Fact>
    Public Sub Raggruppamento_SalvatoInCrnERiletto()
        Dim FL = ApreComputo()
        Dim Visto As String = ""
        ' The two dialogs are answered by two timers: the schedule's stays in its tick while
        ' frmAssociazioni is shown.
        Dim T0 As New Timer With {.Interval = 200}, T1 As New Timer With {.Interval = 200}
        AddHandler T0.Tick, Sub(o, e)
                                Dim Cr = Application.OpenForms.OfType(Of CompWord24.frmCrono).FirstOrDefault
                                If Cr Is Nothing OrElse Not Pronto(Cr) Then Return
                                T0.Stop()
                                AddHandler MF.frmAssociazioni.Shown, Sub() T1.Start()
                                Cr.FGrid1.CurrentCell = Cr.FGrid1(0, 1)
                                Cr.ClicMenu(Voce("Attività del Crono Programma"), EventArgs.Empty)
                                Visto = Cr.FGrid1(0, 1).Value & "=" & Cr.FGrid1(2, 1).Value
                                Cr.Close()
                            End Sub
        AddHandler T1.Tick, Sub(o, e)
                                Dim A = Application.OpenForms.OfType(Of CompWord24.frmAssociazioni).FirstOrDefault
                                If A Is Nothing OrElse Not A.Modal OrElse A.FGrid1.RowCount = 0 OrElse InPreparazione() Then Return
                                T1.Stop()
                                For Each R As DataGridViewRow In A.FGrid1.Rows
                                    If CStr(R.Cells(3).Value) = "A.001" Then R.Cells(0).Tag = "1"
                                Next
                                Chiama(A, "OpzioniSelezione", A.FGrid1, "varie")
                                A.ClicMenu(Voce("S A L V A"), EventArgs.Empty)
                                A.ClicMenu(Voce("MENU' PRECEDENTE"), EventArgs.Empty)
                            End Sub
        ' Each timer starts once its dialog is shown, and acts only from the dialog's message loop:
        ' their Load and first Paint let timers tick (DoEvents) while they set themselves up, which
        ' a user cannot click into (frmAssociazioni closed there stays in its ShowDialog).
        AddHandler MF.frmCrono.Shown, Sub() T0.Start()
        Chiama(FL, "ClicMenu", Voce("Crono Programma"), EventArgs.Empty, "")
        T0.Stop() : T1.Stop()
        Assert.Equal("Scavo di sbancamento=750,00", Visto)

        Dim Righi() As String = File.ReadAllLines(Path.Combine(CompWord24.CartellaCorrente, "Progetto01_Crn"))
        Assert.Equal("ALLESTIMENTO CANTIERE" & vbTab & vbTab & "-" & vbTab, Righi(0))
        Assert.StartsWith("Scavo di sbancamento" & vbTab & vbTab & "750,00" & vbTab, Righi(1))
        Assert.Contains("¥A.001¥", Righi(1))
        Assert.DoesNotContain("A.002", String.Join("", Righi))

        Dim Cr2 As New CompWord24.frmCrono
        Cr2.CaricaRaggruppamento()
        Dim N As Integer = Cr2.FGrid1.RowCount
        Assert.Equal(Righi.Length + 2, N)
        Assert.Equal("750,00", Cr2.FGrid1(2, 1).Value)
        Assert.Equal({"TOTALE delle Attività", "750,00"}, {Cr2.FGrid1(0, N - 2).Value, Cr2.FGrid1(2, N - 2).Value})
        Assert.Equal({"IMPORTO COMPLESSIVO dei Lavori", "750,00"}, {Cr2.FGrid1(0, N - 1).Value, Cr2.FGrid1(2, N - 1).Value})
        Assert.Equal(Format(100, "0.000"), Cr2.FGrid1(4, 1).Value)
        Cr2.Dispose()
        FL.Dispose()
    End Sub

    ' The schedule's totals: the site rows marked "-" add nothing and get no incidence; the first
    ' total sums the activities, the second is the whole works amount, and each incidence is taken
    ' on the whole works amount. With no _Crn the default activities sit between the two site rows.
    <Fact>
    Public Sub Totali_EIncidenzeSulTotaleDeiLavori()
        CreaLavoro()
        CompWord24.TotalGen(0) = 800 : CompWord24.dIncrementi = ""
        Dim Cr As New CompWord24.frmCrono
        Cr.CaricaRaggruppamento()
        Assert.Equal("ALLESTIMENTO CANTIERE", Cr.FGrid1(0, 0).Value)
        Assert.Equal("SMONTAGGIO CANTIERE", Cr.FGrid1(0, Cr.FGrid1.RowCount - 3).Value)
        Assert.True(Cr.FGrid1.RowCount > 4)

        File.WriteAllLines(Path.Combine(CompWord24.CartellaCorrente, "Progetto01_Crn"), {"ALLESTIMENTO CANTIERE" & vbTab & vbTab & "-" & vbTab, "Scavi" & vbTab & vbTab & "100,00" & vbTab & "1¥1¥A.001¥",
                                                                "Getti" & vbTab & vbTab & "300,00" & vbTab & "2¥1¥A.002¥", "SMONTAGGIO CANTIERE" & vbTab & vbTab & "-" & vbTab})
        Cr.CaricaRaggruppamento()
        Assert.Equal(6, Cr.FGrid1.RowCount)
        Assert.Equal({"-", "", Drawing.Color.Gray}, {Cr.FGrid1(2, 0).Value, Cr.FGrid1(4, 0).Value, Cr.FGrid1.Rows(0).DefaultCellStyle.ForeColor})
        Assert.Equal(Format(12.5, "0.000"), Cr.FGrid1(4, 1).Value)
        Assert.Equal(Format(37.5, "0.000"), Cr.FGrid1(4, 2).Value)
        Assert.Equal({"400,00", Format(50, "0.000")}, {Cr.FGrid1(2, 4).Value, Cr.FGrid1(4, 4).Value})
        Assert.Equal({"800,00", Format(100, "0.000")}, {Cr.FGrid1(2, 5).Value, Cr.FGrid1(4, 5).Value})
        Cr.Dispose()
    End Sub

End Class
