Imports System.Reflection

Public Class DocumentiTests

    ' Articles of the test list: code, unit price, unit, text.
    Private Shared ReadOnly Articoli()() As String = {
        ({"E01.001", "6.85", "Mc", "Scavo di sbancamento"}),
        ({"E02.001", "152.30", "Mc", "Calcestruzzo C25/30"}),
        ({"E02.003", "1.65", "Kg", "Acciaio per armature"}),
        ({"E01.003", "145.60", "Mc", "Demolizione di muratura"})}

    ' Writes a computo as the worksheet saves it: one article row ("n  œ") per article, followed
    ' by its measure rows (text, parti uguali, L, B, H, quantity), and its _Art list.
    Private Shared Sub ScriveComputo(C As String, Nome As String, Misure()() As String)
        Dim Righi As New List(Of String) From {ChrW(160) & "/" & ChrW(160) & "/þ010101" & vbTab & ChrW(15), vbTab & ChrW(15)}
        Dim Art As New List(Of String)
        For N As Integer = 1 To Misure.Length
            Dim M() As String = Misure(N - 1)
            Art.Add(N & vbTab & "Prova Edile 2024¶" & Articoli(CInt(M(0)))(0) & "¶" & vbTab & "1" & vbTab & Righi.Count & vbTab & M(6) & vbTab)
            Righi.Add(N.ToString.PadRight(30) & "œ" & vbTab & ChrW(15))
            Righi.Add(M(1) & vbTab & ChrW(15) & vbTab & M(2) & vbTab & M(3) & vbTab & M(4) & vbTab & M(5) & vbTab & "=" & vbTab & M(6))
            Righi.Add(vbTab & ChrW(15))
        Next
        Righi.Add(ChrW(17))
        File.WriteAllText(Path.Combine(C, Nome), String.Join(vbCrLf, Righi) & vbCrLf)
        File.WriteAllText(Path.Combine(C, Nome & "_Art"), String.Join(vbCrLf, Art) & vbCrLf)
    End Sub

    ' A work folder made by the opening dialog ("CREA il Nuovo Lavoro"), its Progetto01 of 2.910,06
    ' (60 Mc of scavo, 7,20 Mc of calcestruzzo, 850 Kg of acciaio), and the computi named in Altri
    ' added by the dialog (CreaNuovoComputo) with their own measures.
    Private Shared Function Lavoro(ParamArray Altri() As String) As String
        Dim T As String = Path.Combine(Path.GetTempPath(), "cw24doc_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(T)
        CompWord24.IngObneNix = T & "/IOB/"
        CompWord24.FileTemp = CompWord24.IngObneNix & "Temp\FileTemp"
        Directory.CreateDirectory(CompWord24.IngObneNix & "Temp")
        Dim C As String = CreaLavoro(T, "Scuola")
        Dim Lista As New List(Of String)
        For Each A In Articoli
            Lista.Add("Prova Edile 2024¶" & A(0) & "¶")
            Lista.Add(vbTab & vbTab & A(1) & vbTab & vbTab & vbTab & A(2) & New String(CChar(vbTab), 8) & A(3) & vbTab & A(3) & New String(CChar(vbTab), 4) & "20.00" & vbTab & vbTab & "2.00")
        Next
        File.WriteAllText(Path.Combine(C, "ArticoliLavoro"), String.Join(vbCrLf, Lista) & vbCrLf)
        ScriveComputo(C, "Progetto01", {({"0", "Scavo", "", "12.00", "5.00", "1.00", "60.00"}),
                                        ({"1", "Plinti", "4", "1.50", "1.50", "0.80", "7.20"}),
                                        ({"2", "Armature", "", "", "", "850", "850.00"})})
        Dim Prg() As String = File.ReadAllLines(Path.Combine(C, "Progetto01_Prg"))
        Prg(4) = "2910.06¶2910.06" & Prg(4).Substring(1)
        File.WriteAllLines(Path.Combine(C, "Progetto01_Prg"), Prg)
        CompWord24.CartellaCorrente = C
        CompWord24.ProgUfficiale = "Progetto01"
        CompWord24.DatiGeneraliLegge()
        For Each N In Altri
            CreaComputo(C, N)
            If N.StartsWith("V") Then
                ScriveComputo(C, N, {({"0", "Scavo", "", "14.00", "5.00", "1.00", "70.00"}),
                                     ({"1", "Plinti", "4", "1.50", "1.50", "0.80", "7.20"}),
                                     ({"2", "Armature", "", "", "", "850", "850.00"}),
                                     ({"3", "Tramezzo", "", "4.00", "0.20", "3.00", "2.40"})})
            Else
                ScriveComputo(C, N, {({"0", "Scavo", "", "12.00", "5.00", "1.00", "60.00"}),
                                     ({"1", "Plinti nord", "2", "1.50", "1.50", "0.80", "3.60"}),
                                     ({"2", "Armature nord", "", "", "", "400", "400.00"})})
            End If
        Next
        Return C
    End Function

    ' Opens a computo in the worksheet as the opening dialog does.
    Private Shared Function Apre(C As String, Computo As String) As CompWord24.frmFoglioLavoro
        CompWord24.Cliente = C & "\" & Computo
        CompWord24.My.MyProject.Forms.FormAvvio.CartellaNuovoCompWord()
        Dim FL = CompWord24.My.MyProject.Forms.frmFoglioLavoro
        Chiama(FL, "frmFoglioLavoro_Load", FL, EventArgs.Empty)
        Return FL
    End Function

    ' PRINT: message boxes are answered, and frmOpzioniStampe "come file DEFINITIVO" (Stampe(1)),
    ' which copies IOB\Temp\FileTemp.Doc to its AttiDefinitivi name and hands it to the word
    ' processor. Aperti keeps the names of the documents made so far (one timer for the class).
    Private Shared Aperti As New List(Of String)
    Private Shared Risponde As Timer

    Public Sub New()
        If Risponde IsNot Nothing Then Exit Sub
        Risponde = New Timer With {.Interval = 100}
        AddHandler Risponde.Tick, Sub()
                                      For Each F As Form In Application.OpenForms.Cast(Of Form).ToList
                                          If F.GetType.Name = "MessageBoxForm" Then F.DialogResult = DialogResult.Yes : Exit Sub
                                          If TypeOf F Is CompWord24.frmOpzioniStampe AndAlso F.Visible Then
                                              Aperti.Add(CStr(F.GetType.GetField("Cl", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(F)).Replace("\", "/"))
                                              Try
                                                  Chiama(F, "Stampe", 1S)
                                              Catch ex As TargetInvocationException When TypeOf ex.InnerException Is DllNotFoundException
                                                  ' Without the shell stand-in the file is copied all the same.
                                              End Try
                                              F.Dispose()
                                              Exit Sub
                                          End If
                                      Next
                                  End Sub
        Risponde.Start()
    End Sub

    ' The document, read as the code page its RTF header declares.
    Private Function Documento(C As String, Nome As String) As String
        Dim F As String = C & "/AttiDefinitivi/" & Nome
        Assert.Contains(F, Aperti)
        Dim Testo As String = File.ReadAllText(F, System.Text.Encoding.GetEncoding(1252))
        Assert.StartsWith("{\rtf1\ansi\ansicpg1252", Testo)
        Return Testo
    End Function

    Private Shared Function Etichetta(T As String) As Label
        Return New Label With {.Text = T}
    End Function

    ' PRINT: "S T A M P A" of frmStampaDocumenti writes the computo with each article's
    ' quantity, price and amount, in code page 1252 ("Quantità", "€").
    <Fact>
    Public Sub StampaComputo_ArticoliImportiETotale()
        Dim C As String = Lavoro()
        Apre(C, "Progetto01")
        CompWord24.My.MyProject.Forms.frmStampaDocumenti.StampaDocumenti("computo")
        Dim Testo As String = Documento(C, "Progetto01.Rtf")
        For Each Importo In {"60.00", "411,00", "152,30", "1.096,56", "1.402,50", "TOTALE COMPUTO", "2.910,06", "Quantità", "€"}
            Assert.Contains(Importo, Testo)
        Next
        CompWord24.My.MyProject.Forms.frmStampaDocumenti.Dispose()
        CompWord24.My.MyProject.Forms.frmFoglioLavoro.Dispose()
    End Sub

    ' PRINT: the dialog names the AttiDefinitivi folder the document is copied to, once (it read
    ' "...\AttiDefinitivi\AttiDefinitivi").
    <Fact>
    Public Sub OpzioniStampe_CartellaAttiDefinitivi()
        Dim C As String = Lavoro()
        Dim O = CompWord24.My.MyProject.Forms.frmOpzioniStampe
        O.SalvaComeDOC(C & "\AttiDefinitivi\Progetto01.Rtf", 0)
        Assert.Contains(vbTab & C & "/AttiDefinitivi" & vbLf, O.RichTextBox1.Text.Replace("\", "/"))
        O.Dispose()
    End Sub

    ' The dates of the verbali are saved to DatiGenerali, and "Consegna" prints the
    ' verbale with the start date, the contract days and the completion date they give.
    <Fact>
    Public Sub VerbaleDiConsegna_DateSalvateEStampate()
        Dim C As String = Lavoro()
        Apre(C, "Progetto01")
        Dim V = CompWord24.My.MyProject.Forms.frmVerbali
        V.Show()
        V.GrConsegna(2, 0).Value = "01/03/2025"
        V.GrConsegna(2, 1).Value = "03/03/2025"
        V.GrGiorni(1, 1).Value = "120"
        Chiama(V, "UltimazioneLavori")
        V.SalvaAnnulla("salva")
        Assert.Contains("01/03/2025¥03/03/2025", File.ReadAllText(C & "/DatiGenerali"))
        Chiama(V, "btnStampa_Click", V.btnStampaCo, EventArgs.Empty)
        Dim Testo As String = Documento(C, "Progetto01_Consegna.Rtf")
        For Each Dato In {"PROCESSO VERBALE DI CONSEGNA DEI LAVORI", "03/03/2025", "120", "30/06/2025"}
            Assert.Contains(Dato, Testo)
        Next
        V.Dispose()
        CompWord24.My.MyProject.Forms.frmFoglioLavoro.Dispose()
    End Sub

    ' A date from the calendar: its OK writes the date into the verbale's cell and the
    ' verbale is enabled again (the calendar only hid itself, and under Mono the verbale stayed
    ' disabled).
    <Fact>
    Public Sub Calendario_DataNellaCellaEVerbaleDiNuovoAttivo()
        Dim C As String = Lavoro()
        Apre(C, "Progetto01")
        Dim V = CompWord24.My.MyProject.Forms.frmVerbali
        V.Show()
        Dim T As New Timer With {.Interval = 300}
        AddHandler T.Tick, Sub(o, e)
                               If Not Pronto(CompWord24.My.MyProject.Forms.frmCalendario) Then Return
                               T.Stop()
                               Dim K = CompWord24.My.MyProject.Forms.frmCalendario
                               Chiama(K, "Button1_Click_1", K.Button1, EventArgs.Empty)
                           End Sub
        T.Start()
        CompWord24.MieVariabili.VisualizzaCalendario(V.GrConsegna(2, 0), New Drawing.Point(10, 10), "01/03/2025", "")
        Dim Attivo As Boolean = V.Enabled
        V.Enabled = True
        Assert.Equal("01/03/2025", V.GrConsegna(2, 0).Value)
        Assert.True(Attivo)
        V.Dispose()
        CompWord24.My.MyProject.Forms.frmFoglioLavoro.Dispose()
    End Sub

    ' The default quadro starts with its "Lavori in economia" row (the first line of a _Qdr
    ' is the available amount); B sums its sub-items into their sub-chapter and A + B is the total.
    ' SALVA writes <computo>_Qdr, STAMPA the quadro with the amounts.
    <Fact>
    Public Sub QuadroEconomico_SommeSalvaEStampa()
        Dim C As String = Lavoro()
        Dim FL = Apre(C, "Progetto01")
        FL.chRibasso_Click(FL.chIncrementi, Nothing)
        Dim Q = CompWord24.My.MyProject.Forms.frmQuadroEconomico
        Q.Show()
        Dim G As DataGridView = Q.FGrid1
        Dim Rigo = Function(T As String) G.Rows.Cast(Of DataGridViewRow).First(Function(r) (CStr(r.Cells(4).Value) & "").Trim = T).Index
        Assert.True(Rigo("Lavori in economia previsti in progetto ed esclusi dall'applato") > 0)
        G(7, Rigo("Indagini geologiche")).Value = "1.000,00"
        G(7, Rigo("Rilievi")).Value = "500,00"
        G(8, Rigo("Per Imprevisti")).Value = "200,00"
        Chiama(Q, "CalcolaRighi", 0S)
        Assert.Equal("1.500,00", G(8, Rigo("Indagini")).Value)
        Assert.Equal("1.700,00", G(9, Rigo("SOMME A DISPOSIZIONE DELL'AMMINISTRAZIONE:")).Value)
        Assert.Equal("4.610,06", Q.lbTotale.Text)
        Chiama(Q, "SalvaQuadro")
        Assert.Contains("Indagini geologiche", File.ReadAllText(C & "/Progetto01_Qdr"))
        Chiama(Q, "ImportoBaseAsta")
        Chiama(Q, "AnteprimaDiStampa")
        Dim Testo As String = Documento(C, "Progetto01_QuadroEconomico.Rtf")
        For Each Importo In {"IMPORTO dei LAVORI di PROGETTO", "2.910,06", "1.500,00", "1.700,00", "4.610,06"}
            Assert.Contains(Importo, Testo)
        Next
        ' A sub-item under the next sub-chapter too: each group keeps its own sum.
        Dim A As Integer = Rigo("Allacciamenti ai pubblici servizi")
        G.Rows.Insert(A + 1, 1)
        G(3, A + 1).Value = "1" : G(4, A + 1).Value = "Rete idrica" : G(7, A + 1).Value = "300,00"
        Chiama(Q, "CalcolaRighi", 0S)
        Assert.Equal({"1.500,00", "300,00", "2.000,00"}, {G(8, Rigo("Indagini")).Value, G(8, A).Value, G(9, Rigo("SOMME A DISPOSIZIONE DELL'AMMINISTRAZIONE:")).Value})
        Q.Dispose()
        FL.Dispose()
    End Sub

    ' The quadro of a variant is signed by its two designers, "X e Y" (the works director's
    ' name was cut at the designers' comma).
    <Fact>
    Public Sub QuadroEconomico_VarianteFirmataDaiProgettisti()
        Dim C As String = Lavoro("Variante01")
        Dim Prof() As String = CompWord24.dProfessionisti.Clone
        CompWord24.dProfessionisti(0) = "Ing. Rossi¥Roma¶Arch. Bianchi¥Milano"
        CompWord24.dProfessionisti(1) = "Ing. Verdi¥Napoli"
        Dim FL = Apre(C, "Variante01")
        Dim Q = CompWord24.My.MyProject.Forms.frmQuadroEconomico
        Try
            Q.Show()
            Chiama(Q, "AnteprimaDiStampa")
            Dim Testo As String = Documento(C, "Variante01_QuadroEconomico.Rtf")
            Assert.Contains("I Progettisti", Testo)
            Assert.Contains("Ing. Rossi e Arch. Bianchi", Testo)
        Finally
            CompWord24.dProfessionisti = Prof
            Q.Dispose()
            FL.Dispose()
        End Try
    End Sub

    ' A percentage row's base from the reference list (a space in column 6): the row
    ' chosen in frmListe ("A", the works) becomes the base, and the quadro is enabled again (the
    ' list was only disposed, and under Mono the quadro stayed disabled). "Rimuovi Riferimento"
    ' then leaves the default row with no reference, its "*" mark kept.
    <Fact>
    Public Sub QuadroEconomico_RiferimentoDallaLista()
        Dim C As String = Lavoro()
        Dim FL = Apre(C, "Progetto01")
        Dim Q = CompWord24.My.MyProject.Forms.frmQuadroEconomico
        Q.Show()
        Dim G As DataGridView = Q.FGrid1
        Dim I As Integer = G.Rows.Cast(Of DataGridViewRow).First(Function(r) (CStr(r.Cells(4).Value) & "").Trim = "Per Imprevisti").Index
        G.CurrentCell = G(6, I)
        Dim T As New Timer With {.Interval = 300}
        AddHandler T.Tick, Sub(o, e)
                               T.Stop()
                               Dim L = Application.OpenForms.OfType(Of CompWord24.frmListe).First
                               L.FGrid1.CurrentCell = L.FGrid1(1, 0)
                               Chiama(L, "cmdChiude_Click", L.cmdChiude, EventArgs.Empty)
                           End Sub
        T.Start()
        Chiama(Q, "GestioneCelle", -2S, CShort(I))
        Dim Attivo As Boolean = Q.Enabled
        Q.Enabled = True
        Assert.Equal("A", G(6, I).Value)
        Assert.True(Attivo)
        Dim Rimuove As New Timer With {.Interval = 300}
        AddHandler Rimuove.Tick, Sub(o, e)
                                     Rimuove.Stop()
                                     Dim L = Application.OpenForms.OfType(Of CompWord24.frmListe).First
                                     Chiama(L, "btnAltro_Click", L.btnAltro, EventArgs.Empty)
                                 End Sub
        Rimuove.Start()
        G.CurrentCell = G(6, I)
        Chiama(Q, "GestioneCelle", -2S, CShort(I))
        Q.Enabled = True
        Assert.Equal({"*", ""}, {G(0, I).Value, G(6, I).Value})
        Q.Dispose()
        FL.Dispose()
    End Sub

    ' STAMPA with a B row current: the "Inserimento Voce" panel shown for the row leaves the
    ' menu's STAMPA free to click (placed at Top 250, it covered it).
    <Fact>
    Public Sub QuadroEconomico_StampaNonCopertaDaInserimentoVoce()
        Dim C As String = Lavoro()
        Dim FL = Apre(C, "Progetto01")
        Dim Q = CompWord24.My.MyProject.Forms.frmQuadroEconomico
        Q.Show()
        Dim G As DataGridView = Q.FGrid1
        G.CurrentCell = G(4, G.Rows.Cast(Of DataGridViewRow).First(Function(r) (CStr(r.Cells(4).Value) & "").Trim = "Rilievi").Index)
        Chiama(Q, "AttivaElementi")
        Dim M As Control = Q.Controls.OfType(Of CompWord24.formMenu).First
        Dim Stampa As Control = M.Controls.Cast(Of Control).First(Function(x) x.Text = "STAMPA")
        Assert.True(Q.Panel1.Visible)
        Assert.Same(Stampa, M.GetChildAtPoint(New Drawing.Point(Stampa.Left + Stampa.Width \ 2, Stampa.Top + Stampa.Height \ 2)))
        Q.Dispose()
        FL.Dispose()
    End Sub

    ' The Elenco Prezzi "Con Importi" gives each price in figures and words, "Senza
    ' Importi" the same list with the prices left blank.
    <Fact>
    Public Sub ElencoPrezzi_ConESenzaImporti()
        Dim C As String = Lavoro()
        Dim FL = Apre(C, "Progetto01")
        Dim E = CompWord24.My.MyProject.Forms.frmElencoPrezzi
        E.Show()
        Chiama(E, "ClicMenu", Etichetta("Con Importi"), EventArgs.Empty)
        Dim Testo As String = Documento(C, "Progetto01_ElencoPrezzi.Rtf")
        For Each Dato In {"E01.001", "6,85", "E02.001", "152,30", "E02.003", "1,65"}
            Assert.Contains(Dato, Testo)
        Next
        File.Delete(C & "/AttiDefinitivi/Progetto01_ElencoPrezzi.Rtf")
        Chiama(E, "ClicMenu", Etichetta("Senza Importi"), EventArgs.Empty)
        Testo = Documento(C, "Progetto01_ElencoPrezzi.Rtf")
        Assert.Contains("E02.001", Testo)
        Assert.DoesNotContain("152,30", Testo)
        E.Dispose()
        CompWord24.My.MyProject.Forms.frmRiepilogo.Dispose()
        FL.Dispose()
    End Sub

    ' The Riepilogo's "S T A M P A" prints each article's quantity, price and amount and
    ' the chapter's sum in <computo>_Rpg.Rtf.
    <Fact>
    Public Sub Riepilogo_StampaArticoliEImporti()
        Dim C As String = Lavoro()
        Dim FL = Apre(C, "Progetto01")
        Dim R = CompWord24.My.MyProject.Forms.frmRiepilogo
        R.Show()
        Chiama(R, "ClicMenu", Etichetta("S T A M P A"), EventArgs.Empty)
        Dim Testo As String = Documento(C, "Progetto01_Rpg.Rtf")
        For Each Dato In {"E01.001", "60.00", "6,85", "411,00", "E02.003", "850.00", "1.402,50", "S O M M A N O", "2.910,06"}
            Assert.Contains(Dato, Testo)
        Next
        R.Dispose()
        FL.Dispose()
    End Sub

    ' A variant of 3.328,00 over a contract of 2.910,06 with a new article
    ' gets the Atto di Sottomissione with that article's price and the greater amount.
    <Fact>
    Public Sub AttoDiSottomissione_NuoviPrezziEMaggioreImporto()
        Dim C As String = Lavoro("Variante01")
        Dim FL = Apre(C, "Variante01")
        Dim E = CompWord24.My.MyProject.Forms.frmElencoPrezzi
        E.AttoAggiuntivo = True
        E.Show()
        ' The works are suspended (a suspension with no resumption yet): the deed names its date.
        Dim Verbali As String = CompWord24.dVerbali, V() As String = Verbali.Split("¶"c)
        V(1) = "07/04/2025" : CompWord24.dVerbali = String.Join("¶", V)
        Try
            Chiama(E, "ClicMenu", Etichetta("Atto di Sottomissione"), EventArgs.Empty)
        Finally
            CompWord24.dVerbali = Verbali
        End Try
        Dim Testo As String = Documento(C, "Variante01_AttoAggiuntivo.Rtf")
        For Each Dato In {"ATTO DI SOTTOMISSIONE", "E01.003", "145,60", "2.910,06", "3.328,00", "417,94", "regolare verbale in data 07/04/2025"}
            Assert.Contains(Dato, Testo)
        Next
        Assert.DoesNotContain("152,30", Testo)
        E.Dispose()
        CompWord24.My.MyProject.Forms.frmRiepilogo.Dispose()
        FL.Dispose()
    End Sub

    ' "ATTO di Sottomissione" of a variant with no articles: the Elenco, shown modally from
    ' a modal form as from the worksheet, is refused in its Load and closes (under Mono, Me.Close()
    ' there was dropped while that modal form was the active one: an empty dialog stayed open).
    <Fact>
    Public Sub AttoDiSottomissione_VarianteVuotaSiChiude()
        Dim C As String = Lavoro()
        CreaComputo(C, "Variante01")
        Dim FL = Apre(C, "Variante01")
        Dim E = CompWord24.My.MyProject.Forms.frmElencoPrezzi
        E.AttoAggiuntivo = True
        Dim Aperto As Boolean = False
        Dim T As New Timer With {.Interval = 2000}
        AddHandler T.Tick, Sub()
                               T.Stop()
                               Aperto = E.Visible
                               E.DialogResult = DialogResult.Cancel
                           End Sub
        Dim Foglio As New Form
        AddHandler Foglio.Shown, Sub()
                                     T.Start()
                                     E.ShowDialog()
                                     T.Stop()
                                     Foglio.DialogResult = DialogResult.Cancel
                                 End Sub
        Foglio.ShowDialog()
        Assert.False(Aperto)
        Assert.True(E.IsDisposed)
        Foglio.Dispose()
        FL.Dispose()
    End Sub

    ' The documents of SAL 1 (60 Mc of scavo, 3,60 Mc of calcestruzzo, 400 Kg of acciaio:
    ' 1.619,28 of a 2.910,06 contract), each under its AttiDefinitivi name.
    <Fact>
    Public Sub DocumentiSal_LibrettoStatoRegistroSommario()
        Dim C As String = Lavoro("Sal_01")
        Apre(C, "Sal_01")
        ' As the worksheet's "DOCUMENTI CONTABILI" does before showing frmStampaDocumenti.
        CompWord24.My.MyProject.Forms.frmQuantitàSal.ScriveQuantitàSal(0)
        Dim S = CompWord24.My.MyProject.Forms.frmStampaDocumenti
        For Each D In {({"libretto", "Libretto01.Rtf", "LIBRETTO DELLE MISURE", "3.60", "400.00"}),
                       ({"sal", "SAL01.Rtf", "STATO AVANZAMENTO LAVORI n", "548,28", "1.619,28"}),
                       ({"registro", "Registro01.Rtf", "Registro di Contabilit", "548,28", "1.619,28"}),
                       ({"sommario", "Sommario01.Rtf", "SOMMARIO", "548,28", "1.619,28"})}
            S.StampaDocumenti(D(0))
            Dim Testo As String = Documento(C, D(1))
            For Each Dato In D.Skip(2)
                Assert.Contains(Dato, Testo)
            Next
        Next
        S.Dispose()
        CompWord24.My.MyProject.Forms.frmQuantitàSal.Dispose()
        CompWord24.My.MyProject.Forms.frmFoglioLavoro.Dispose()
    End Sub

    ' The certificate of payment of SAL 1: 1.619,28 less the 0,5% for accidents (8,10)
    ' leaves 1.611,18, rounded to 1.611,00; STAMPA prints it.
    <Fact>
    Public Sub CertificatoDiPagamento_RitenuteEStampa()
        Dim C As String = Lavoro("Sal_01")
        Apre(C, "Sal_01")
        Dim K = CompWord24.My.MyProject.Forms.frmCertificato
        K.Show()
        Assert.Equal("1.619,28", K.lbTotaleLordo.Text)
        Assert.Equal("8,10", K.lbInfortuni.Text)
        Assert.Equal("1.611,18", K.txtDaPagare.Text)
        Assert.Equal("1.611,00", K.txtTonda.Text)
        Chiama(K, "ClicMenu", Etichetta("S T A M P A"), EventArgs.Empty)
        Dim Testo As String = Documento(C, "Certificato01.Rtf")
        For Each Importo In {"CERTIFICATO n", "1.619,28", "8,10", "1.611,18", "1.611,00"}
            Assert.Contains(Importo, Testo)
        Next
        K.Dispose()
        CompWord24.My.MyProject.Forms.frmStampaDocumenti.Dispose()
        CompWord24.My.MyProject.Forms.frmFoglioLavoro.Dispose()
    End Sub

    ' The quantities of SAL 1 against the project (450 Kg of acciaio still to account)
    ' printed by frmQuantitàSal, and the amounts of the SALs with a 10% ribasso on 1.619,28.
    <Fact>
    Public Sub QuantitaEImportiSal_RestiERibasso()
        Dim C As String = Lavoro("Sal_01")
        Apre(C, "Sal_01")
        Dim Q = CompWord24.My.MyProject.Forms.frmQuantitàSal
        Dim Eccedenti As Short = 0
        Q.ScriveQuantitàSal(Eccedenti)
        Assert.Equal(0S, Eccedenti)
        Chiama(Q, "StampaResoconto")
        Dim Testo As String = Documento(C, "Sal_01_TabellaRiassuntiva.Rtf")
        For Each Dato In {"E02.003", "850.00", "400.00", "450.00", "3.60"}
            Assert.Contains(Dato, Testo)
        Next
        Q.Dispose()
        CompWord24.prcRibasso = -10
        Try
            Dim R As New CompWord24.frmReportSal
            R.CaricaDatiSal()
            Assert.Equal({"01", "1.619,28", "161,93", "1.457,35"}, {R.FGrid1(0, 0).Value, R.FGrid1(1, 0).Value, R.FGrid1(4, 0).Value, R.FGrid1(5, 0).Value})
            R.Dispose()
            ' A positive rate is an increase (Aumento): it is added to the net.
            CompWord24.prcRibasso = 10
            R = New CompWord24.frmReportSal
            R.CaricaDatiSal()
            Assert.Equal({"Aumento", "161,93", "1.781,21"}, {R.FGrid1.Columns(4).HeaderText, R.FGrid1(4, 0).Value, R.FGrid1(5, 0).Value})
            R.Dispose()
        Finally
            CompWord24.prcRibasso = 0
        End Try
        CompWord24.My.MyProject.Forms.frmFoglioLavoro.Dispose()
    End Sub

    ' With three SALs: the Totale Netto Progressivo of each SAL adds its net to the
    ' progressive total of the SAL before (SAL 1 1.000,00, SAL 2 500,00, SAL 3 open: 1.619,28).
    <Fact>
    Public Sub ImportiSal_ProgressivoDiTreSal()
        Dim C As String = Lavoro("Sal_01", "Sal_02", "Sal_03")
        For Each S In {"Sal_01 1000.00", "Sal_02 500.00"}
            Dim F As String = Path.Combine(C, S.Split(" "c)(0) & "_Prg")
            Dim Prg() As String = File.ReadAllLines(F)
            Prg(4) = S.Split(" "c)(1) & Prg(4).Substring(Prg(4).IndexOf("¶"))
            ' SAL 2 carries 20,00 of safety up to it (the first field of line 3).
            If S.StartsWith("Sal_02") Then Prg(3) = "20.00" & Prg(3)
            File.WriteAllLines(F, Prg)
        Next
        Dim FL = Apre(C, "Sal_03")
        Dim R As New CompWord24.frmReportSal
        R.CaricaDatiSal()
        Assert.Equal({"1.000,00", "1.500,00", "3.119,28"}, {R.FGrid1(6, 0).Value, R.FGrid1(6, 1).Value, R.FGrid1(6, 2).Value})
        R.Dispose()
        ' Safety as a share of a budgeted 300,00 (mode 4): this SAL's share of the contract
        ' (300 x 1.619,28 / 2.910,06 = 166,93) adds to the 20,00 of the SALs before.
        Dim SM() As String = CompWord24.Module1.SM
        CompWord24.Module1.SM = SM.Clone
        Try
            CompWord24.Module1.SM(0) = "300" : CompWord24.Module1.SM(2) = "4"
            FL.chRibasso_Click(FL.chIncrementi, EventArgs.Empty)
            Assert.Equal("186,93", FL.ssTotSicurezza.Text)
        Finally
            CompWord24.Module1.SM = SM
        End Try
        CompWord24.My.MyProject.Forms.frmFoglioLavoro.Dispose()
    End Sub

    ' The dark pixels that the grid G draws in its first row (the text; the selection cleared).
    Private Shared Function PixelScuri(G As DataGridView) As Integer
        G.ClearSelection()
        Dim Rigo As Drawing.Rectangle = G.GetRowDisplayRectangle(0, True)
        Using B As New Drawing.Bitmap(G.Width, G.Height)
            G.DrawToBitmap(B, New Drawing.Rectangle(0, 0, G.Width, G.Height))
            For X As Integer = Rigo.Left To Rigo.Right - 1
                For Y As Integer = Rigo.Top To Rigo.Bottom - 2
                    If B.GetPixel(X, Y).GetBrightness < 0.4 Then PixelScuri += 1
                Next
            Next
        End Using
    End Function

    ' "VISUALIZZA IMPORTI S.A.L.": the amounts of frmReportSal are drawn in its rows (rows
    ' of 16 px drew no text under Mono).
    <Fact>
    Public Sub ImportiSal_TestoNeiRighi()
        Dim C As String = Lavoro("Sal_01")
        Apre(C, "Sal_01")
        Dim R As New CompWord24.frmReportSal
        R.CaricaDatiSal()
        R.Show()
        Dim G As DataGridView = R.FGrid1
        Dim Scuri As Integer = PixelScuri(G)
        Assert.Equal("1.619,28", R.FGrid1(1, 0).Value)
        Assert.True(Scuri > 100, Scuri & " dark pixels")
        R.Dispose()
        CompWord24.My.MyProject.Forms.frmFoglioLavoro.Dispose()
    End Sub

    ' The parts of the Capitolato come from the download server when the program's folder is
    ' missing, as the worksheet does.
    Private Shared Sub ScaricaCapitolato()
        If Directory.Exists(Application.StartupPath & "/Capitolato") Then Exit Sub
        ' The test host does not read the program's config: the download server is the program's.
        Dim X = System.Xml.Linq.XDocument.Load(GetType(CompWord24.FormAvvio).Assembly.Location & ".config")
        For Each S In X.Descendants("setting").Where(Function(e) e.Attribute("name").Value.EndsWith("FTP"))
            CompWord24.My.MySettings.Default(S.Attribute("name").Value) = S.Element("value").Value
        Next
        CompWord24.My.MyProject.Forms.frmPrezzari.CaricaPrezzario("#Capitolato", False)
    End Sub

    ' The Capitolato opened from the worksheet, Art. 10 and 12 given their first option as a click
    ' on its box does, with the values Giorni and Penale, and saved with SALVA.
    Private Function CapitolatoSalvato(Giorni As String, Penale As String) As CompWord24.frmGestioneCapitolato
        ScaricaCapitolato()
        Dim FL = CompWord24.My.MyProject.Forms.frmFoglioLavoro
        FL.chRibasso_Click(FL.chIncrementi, Nothing)
        Dim K = CompWord24.My.MyProject.Forms.frmGestioneCapitolato
        K.Show()
        Dim G As DataGridView = K.FGrid1
        For R As Integer = 0 To G.RowCount - 2
            If Val(CStr(G(1, R).Value)) < 10 Then Continue For
            Chiama(K, "FGrid1_CellMouseUp", G, New DataGridViewCellMouseEventArgs(1, R + 1, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
            G(6, R + 2).Value = If(Val(CStr(G(1, R).Value)) = 10, Giorni, Penale)
        Next
        K.SalvaAnnulla("salva")
        Return K
    End Function

    ' With one option ticked under each numbered article, SALVA writes <computo>_Cap and
    ' "STAMPA Capitolato" writes the Capitolato with the chosen clauses and their values.
    <Fact>
    Public Sub Capitolato_SalvaEStampa()
        Dim C As String = Lavoro()
        Dim FL = Apre(C, "Progetto01")
        Dim K = CapitolatoSalvato("120", "1")
        Assert.Contains("X" & vbTab & "contratto stipulato a misura", File.ReadAllText(C & "/Progetto01_Cap"))
        K.ClicMenu(Etichetta("STAMPA Capitolato"), EventArgs.Empty)
        Dim Testo As String = Documento(C, "Capitolato.Rtf")
        Assert.Contains("Modalit\'e0 di stipulazione del contratto", Testo)
        Assert.Contains("a misura", Testo)
        Assert.Contains("in giorni 120", Testo)
        Assert.Contains("pari al 1", Testo)
        K.Dispose()
        FL.Dispose()
    End Sub

    ' The options can be read and ticked. Only the numbered article headings are red
    ' 10 pt, in rows tall enough for that font; the option rows keep the grid's look, and their
    ' tick column stays in sight once the amount column is made current.
    <Fact>
    Public Sub Capitolato_OpzioniLeggibiliESpuntabili()
        Dim C As String = Lavoro()
        Dim FL = Apre(C, "Progetto01")
        ScaricaCapitolato()
        FL.chRibasso_Click(FL.chIncrementi, Nothing)
        Dim K = CompWord24.My.MyProject.Forms.frmGestioneCapitolato
        K.Show()
        Dim G As DataGridView = K.FGrid1
        Dim R As Integer = G.Rows.Cast(Of DataGridViewRow).First(Function(Riga) CStr(Riga.Cells(1).Value) = "10").Index
        Assert.Equal(Drawing.Color.Red, G(4, R).InheritedStyle.ForeColor)
        Assert.InRange(G(4, R).InheritedStyle.Font.Height, 1, G.Rows(R).Height - 4)
        Assert.NotEqual(Drawing.Color.Red, G(4, R + 1).InheritedStyle.ForeColor)
        Assert.NotEqual(G.GridColor, G(4, R + 1).InheritedStyle.BackColor)
        Assert.Equal(G.Columns(1).Width, G.GetCellDisplayRectangle(1, R + 1, False).Width)
        K.Dispose()
        FL.Dispose()
    End Sub

    ' A ticked option, and then a value typed in the grid's editor, enable SALVA, which
    ' writes <computo>_Cap.
    <Fact>
    Public Sub Capitolato_SceltaEValoreDaSalvare()
        Dim C As String = Lavoro()
        Dim FL = Apre(C, "Progetto01")
        ScaricaCapitolato()
        FL.chRibasso_Click(FL.chIncrementi, Nothing)
        Dim K = CompWord24.My.MyProject.Forms.frmGestioneCapitolato
        K.Show()
        Dim G As DataGridView = K.FGrid1
        Dim Salva As Button = CType(K.GetType.GetField("FMenu", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(K), CompWord24.formMenu).lbSalva
        Dim R As Integer = G.Rows.Cast(Of DataGridViewRow).First(Function(Riga) CStr(Riga.Cells(1).Value) = "10").Index
        Chiama(K, "FGrid1_CellMouseUp", G, New DataGridViewCellMouseEventArgs(1, R + 1, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
        Assert.True(Salva.Enabled)
        K.ClicMenu(Salva, EventArgs.Empty)
        Assert.False(Salva.Enabled)
        Assert.Contains("X" & vbTab & "per offerta solo economica", File.ReadAllText(C & "/Progetto01_Cap"))
        Dim FE As CompWord24.FormEdit = K.GetType.GetField("FEdit", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(K)
        FE.CellaGrigliaAttiva(6, R + 2)
        FE.txtEdit.SelectAll()
        Chiama(FE, "txtEdit_KeyPress", FE.txtEdit, New KeyPressEventArgs("9"c))
        Assert.Equal("9", G(6, R + 2).Value)
        Assert.True(Salva.Enabled)
        K.Dispose()
        FL.Dispose()
    End Sub

    ' "Lavorazioni Omogenee" opens as large as the Capitolato; in "Singole VOCI da
    ' Raggruppamenti in Archivio" a press on the selection box of an archive group ticks it,
    ' "COPIA i Righi Selezionati" makes it a Lavorazione Omogenea to be saved, SALVA writes it to
    ' <computo>_Gpp, and MENU' PRECEDENTE closes the archive, then the dialog.
    <Fact>
    Public Sub Capitolato_LavorazioneOmogeneaDallArchivio()
        Dim C As String = Lavoro()
        Dim FL = Apre(C, "Progetto01")
        ScaricaCapitolato()
        ' The archive of groups the program's first start makes.
        CompWord24.CreaDefGruppi(Application.StartupPath & "/Gruppi/LavorazioniCapitolato")
        FL.chRibasso_Click(FL.chIncrementi, Nothing)
        Dim K = CompWord24.My.MyProject.Forms.frmGestioneCapitolato
        Dim Atteso, Disposto As Drawing.Size, Errore As Exception = Nothing, DaSalvare, Chiuso As Boolean
        Dim Voce As New Timer With {.Interval = 500}, T As New Timer With {.Interval = 200}
        AddHandler Voce.Tick, Sub()
                                  Voce.Stop()
                                  Atteso = K.Size
                                  Dim D = CompWord24.My.MyProject.Forms.frmAssociazioni
                                  AddHandler D.Paint, Sub() If Disposto.IsEmpty Then Disposto = D.Size
                                  T.Start()
                                  K.ClicMenu(Etichetta("Lavorazioni Omogenee"), EventArgs.Empty)
                                  K.DialogResult = DialogResult.Cancel
                              End Sub
        AddHandler T.Tick, Sub()
                               ' The dialog is used once it has laid itself out, on its first paint.
                               Dim A = Application.OpenForms.OfType(Of CompWord24.frmAssociazioni).FirstOrDefault(Function(F) F.Modal)
                               If A Is Nothing OrElse Disposto.IsEmpty Then Return
                               T.Stop()
                               A.ClicMenu(Etichetta("Singole VOCI da Raggruppamenti in Archivio"), EventArgs.Empty)
                               Dim G2 As DataGridView = CompWord24.My.MyProject.Forms.frmGestioneGruppi.FGrid2
                               Dim P As Drawing.Rectangle = G2.GetCellDisplayRectangle(0, 1, True)
                               Dim M As New MouseEventArgs(MouseButtons.Left, 1, P.X + P.Width \ 2, P.Y + P.Height \ 2, 0)
                               Try
                                   Chiama(G2, "OnMouseDown", M)
                                   Chiama(G2, "OnMouseUp", M)
                               Catch ex As Exception
                                   Errore = If(ex.InnerException, ex)
                               End Try
                               Cursor.Clip = Nothing
                               Dim Copia = G2.Parent.Controls.OfType(Of Panel).SelectMany(Function(Pn) Pn.Controls.OfType(Of Label)).First(Function(L) L.Text = "COPIA i Righi Selezionati")
                               Chiama(Copia, "OnClick", EventArgs.Empty)
                               DaSalvare = A.lbSalva.Enabled
                               A.ClicMenu(Etichetta("S A L V A"), EventArgs.Empty)
                               ' One MENU' PRECEDENTE a tick, as by mouse: the archive, then the dialog.
                               Dim Clic As Integer = 0, Menu As New Timer With {.Interval = 300}
                               AddHandler Menu.Tick, Sub()
                                                         Clic += 1
                                                         If Clic = 2 Then Menu.Stop()
                                                         A.ClicMenu(Etichetta("MENU' PRECEDENTE"), EventArgs.Empty)
                                                         If Clic < 2 Then Return
                                                         Chiuso = A.IsDisposed
                                                         If Not Chiuso Then A.Dispose()
                                                     End Sub
                               Menu.Start()
                           End Sub
        AddHandler K.Shown, Sub() Voce.Start()
        Dim Foglio As New Form
        AddHandler Foglio.Shown, Sub()
                                     K.ShowDialog()
                                     Foglio.DialogResult = DialogResult.Cancel
                                 End Sub
        Foglio.ShowDialog()
        Assert.Equal(Atteso, Disposto)
        Assert.Null(Errore)
        Assert.True(DaSalvare)
        Assert.StartsWith("Opere e strutture in fondazione", File.ReadAllText(C & "/Progetto01_Gpp"))
        Assert.True(Chiuso)
        Foglio.Dispose()
        FL.Dispose()
    End Sub

    ' The Capitolato from the worksheet, which the program shows modally: the Lavorazioni Omogenee of
    ' <computo>_Gpp fill Art. 14 and are not taken as the Categorie Generali, nor saved to _Ctg.
    <Fact>
    Public Sub Capitolato_LavorazioniOmogeneeNonCategorie()
        Dim C As String = Lavoro()
        Dim FL = Apre(C, "Progetto01")
        ScaricaCapitolato()
        File.WriteAllText(C & "/Progetto01_Gpp", "Strutture in cemento armato" & vbTab & vbTab & "2.499,06" & vbTab & "2¥1¥E02.001¥¶3¥1¥E02.003¥" & vbCrLf)
        FL.chRibasso_Click(FL.chIncrementi, Nothing)
        Dim K = CompWord24.My.MyProject.Forms.frmGestioneCapitolato
        Dim Categorie As String = "", Lavorazioni As String = ""
        AddHandler K.Shown, Sub()
                                Categorie = CStr(K.FGrid1(5, 4).Value)
                                Lavorazioni = CStr(K.FGrid1(5, K.FGrid1.RowCount - 1).Value)
                                K.BeginInvoke(Sub() K.DialogResult = DialogResult.Cancel)
                            End Sub
        Dim Foglio As New Form
        AddHandler Foglio.Shown, Sub()
                                     K.ShowDialog()
                                     Foglio.DialogResult = DialogResult.Cancel
                                 End Sub
        Foglio.ShowDialog()
        Assert.Contains("Strutture in cemento armato", Lavorazioni)
        Assert.Contains("2.499,06", Lavorazioni)
        Assert.Contains("CATEGORIA PREVALENTE", Categorie)
        Assert.DoesNotContain("Strutture", Categorie)
        Assert.DoesNotContain("Strutture", File.ReadAllText(C & "/Progetto01_Ctg"))
        Assert.Equal("computo", CompWord24.Comp)
        Foglio.Dispose()
        FL.Dispose()
    End Sub

    ' The groups dialog that the Capitolato's entry Voce opens (modal), used by Uso once it
    ' has laid itself out (its first paint), then left by MENU' PRECEDENTE, one a tick as by mouse
    ' (the first closes the archive panel where it is open). What Uso throws fails the test.
    Private Shared Sub Associazioni(K As CompWord24.frmGestioneCapitolato, Voce As String, Uso As Action(Of CompWord24.frmAssociazioni))
        Dim D = CompWord24.My.MyProject.Forms.frmAssociazioni, Dipinto, Usato As Boolean, Errore As Exception = Nothing
        AddHandler D.Paint, Sub() Dipinto = True
        Dim T As New Timer With {.Interval = 300}
        AddHandler T.Tick, Sub()
                               If Not Dipinto OrElse D.IsDisposed Then Return
                               If Usato Then D.ClicMenu(Etichetta("MENU' PRECEDENTE"), EventArgs.Empty) : Return
                               Usato = True
                               Try
                                   Uso(D)
                               Catch ex As Exception
                                   ' Nothing left to save, so the dialog closes with no question.
                                   Errore = ex : D.lbSalva.Enabled = False : D.Dispose()
                               End Try
                           End Sub
        T.Start()
        K.ClicMenu(Etichetta(Voce), EventArgs.Empty)
        T.Dispose()
        If Errore IsNot Nothing Then Throw New Exception(Voce, Errore)
        Assert.True(Usato, Voce & " not shown")
    End Sub

    ' The article Codice of the computo ticked and assigned to the current group
    ' ("ASSEGNA al Gruppo gli Articoli selezionati"), then SALVA.
    Private Shared Sub AssegnaESalva(A As CompWord24.frmAssociazioni, Codice As String)
        A.FGrid1(0, A.FGrid1.Rows.Cast(Of DataGridViewRow).First(Function(R) CStr(R.Cells(3).Value) = Codice).Index).Tag = "1"
        Chiama(A, "OpzioniSelezione", A.FGrid1, "varie")
        A.ClicMenu(Etichetta("S A L V A"), EventArgs.Empty)
    End Sub

    ' "Categorie Generali": OG 2 dragged onto the groups grid, with E02.001 assigned and
    ' saved, is one line of <computo>_Ctg (its second line broke the file); the dialog opens again
    ' with it (a saved category threw), its grid as wide as its panel and the article's row drawn;
    ' the Capitolato printed in the same session lists it in Art. 2.
    <Fact>
    Public Sub Capitolato_CategoriaSalvataRiapertaEStampata()
        Dim C As String = Lavoro()
        Dim FL = Apre(C, "Progetto01")
        Dim K = CapitolatoSalvato("120", "1")
        Dim G = Function() CompWord24.My.MyProject.Forms.frmGestioneGruppi
        Associazioni(K, "Categorie Generali", Sub(A)
                                                  ' The press on OG 2 that starts the drag makes it current.
                                                  G().FGrid2.CurrentCell = G().FGrid2(1, 1)
                                                  Chiama(G(), "FGrid1_DragDrop", G().FGrid1, Nothing)
                                                  G().FGrid1.CurrentCell = G().FGrid1(1, 0)
                                                  AssegnaESalva(A, "E02.001")
                                              End Sub)
        Dim Righi() As String = File.ReadAllLines(C & "/Progetto01_Ctg")
        Assert.Single(Righi)
        Assert.StartsWith("OG_2 - Restauro e manutenzione dei beni immobili sottoposti a tutela" & vbTab, Righi(0))
        Assert.Contains(vbTab & "1.096,56" & vbTab, Righi(0))
        Dim Larghezza, Pannello, Scuri As Integer
        Associazioni(K, "Categorie Generali", Sub(A)
                                                  Larghezza = G().FGrid1.Width : Pannello = G().SplitContainer1.Panel2.ClientSize.Width
                                                  Scuri = PixelScuri(A.FGrid2)
                                              End Sub)
        Assert.InRange(Larghezza, Pannello - 10, Pannello)
        Assert.True(Scuri > 100, Scuri & " dark pixels")
        K.ClicMenu(Etichetta("STAMPA Capitolato"), EventArgs.Empty)
        Assert.Contains("Restauro e manutenzione dei beni immobili sottoposti a tutela", Documento(C, "Capitolato.Rtf"))
        K.Dispose()
        FL.Dispose()
    End Sub

    ' "Lavorazioni Omogenee": an archive group ticked and dropped onto the groups grid is
    ' added as COPIA adds it (the drop threw); with E02.001 assigned and saved, the Capitolato
    ' printed in the same session lists it in Art. 14 with its amount (the list was read only when
    ' the Capitolato opened).
    <Fact>
    Public Sub Capitolato_GruppoTrascinatoDallArchivioEStampato()
        Dim C As String = Lavoro()
        Dim FL = Apre(C, "Progetto01")
        ' The archive of groups the program's first start makes.
        CompWord24.CreaDefGruppi(Application.StartupPath & "/Gruppi/LavorazioniCapitolato")
        Dim K = CapitolatoSalvato("120", "1")
        Associazioni(K, "Lavorazioni Omogenee", Sub(A)
                                                    A.ClicMenu(Etichetta("Singole VOCI da Raggruppamenti in Archivio"), EventArgs.Empty)
                                                    Dim G = CompWord24.My.MyProject.Forms.frmGestioneGruppi
                                                    ' "Opere e strutture in fondazione" ticked, and current as the press that drags it makes it.
                                                    G.FGrid2(0, 1).Tag = "1" : G.FGrid2.CurrentCell = G.FGrid2(1, 1)
                                                    ' Dragged over the grid below its rows, and dropped.
                                                    Dim Su As Drawing.Point = G.FGrid1.PointToScreen(New Drawing.Point(G.FGrid1.Width \ 2, G.FGrid1.Height - 5))
                                                    For Each Evento In {"OnDragOver", "OnDragDrop"}
                                                        Chiama(G.FGrid1, Evento, New DragEventArgs(New DataObject(""), 0, Su.X, Su.Y, DragDropEffects.Copy, DragDropEffects.Copy))
                                                    Next
                                                    ' The grid's editor, hidden by the drag, leaves the row dropped in sight.
                                                    Assert.False(CType(G.GetType.GetField("FEdit", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(G), Form).Visible)
                                                    Assert.Equal("Opere e strutture in fondazione", G.FGrid1(1, 0).Value)
                                                    G.FGrid1.CurrentCell = G.FGrid1(1, 0)
                                                    AssegnaESalva(A, "E02.001")
                                                End Sub)
        K.ClicMenu(Etichetta("STAMPA Capitolato"), EventArgs.Empty)
        Dim Testo As String = Documento(C, "Capitolato.Rtf")
        Assert.Contains("Opere e strutture in fondazione", Testo)
        Assert.Contains("1.096,56", Testo)
        K.Dispose()
        FL.Dispose()
    End Sub

    ' The SAL made the last ("S.A.L. Ultimo") and its Ultimazione date picked in the calendar, as a
    ' click on the date does.
    Private Shared Sub Ultimazione(V As CompWord24.frmVerbali, Data As String)
        Dim SD = CompWord24.My.MyProject.Forms.frmStampaDocumenti
        SD.chUltimo.Checked = True
        Chiama(SD, "chChiuso_Click", SD.chUltimo, EventArgs.Empty)
        Dim T As New Timer With {.Interval = 200}
        AddHandler T.Tick, Sub()
                               Dim K = Application.OpenForms.OfType(Of CompWord24.frmCalendario).FirstOrDefault
                               If K Is Nothing OrElse Not K.Visible Then Return
                               T.Stop()
                               K.Label2.Text = Data
                               K.DialogResult = DialogResult.OK
                           End Sub
        T.Start()
        Chiama(V, "lbDataUltimazione_Click", V.lbDataUltimazione, EventArgs.Empty)
        T.Stop()
    End Sub

    ' The Ultimazione date picked on the last SAL is saved to DatiGenerali and, after the
    ' program is started again, shown once more and printed in the Ultimazione verbale.
    <Fact>
    Public Sub VerbaleDiUltimazione_DataRiletta()
        Dim C As String = Lavoro("Sal_01")
        Apre(C, "Sal_01")
        Dim MF = CompWord24.My.MyProject.Forms
        MF.frmStampaDocumenti.Show()
        Dim V = MF.frmVerbali
        V.GrConsegna(2, 0).Value = "01/03/2025"
        V.GrConsegna(2, 1).Value = "03/03/2025"
        V.GrGiorni(1, 1).Value = "120"
        Chiama(V, "UltimazioneLavori")
        Ultimazione(V, "20/06/2025")
        V.SalvaAnnulla("salva")
        Assert.Contains("¥30/06/2025¥¥20/06/2025", File.ReadAllText(C & "/DatiGenerali"))
        MF.frmStampaDocumenti.Dispose()
        MF.frmFoglioLavoro.Dispose()
        ' Started again: nothing of the session is left.
        CompWord24.DataUltimazione = Nothing
        CompWord24.DatiGeneraliLegge()
        Apre(C, "Sal_01")
        MF.frmStampaDocumenti.Show()
        Chiama(MF.frmStampaDocumenti, "frmDocumentiContabili_Paint", MF.frmStampaDocumenti, Nothing)
        V = MF.frmVerbali
        Assert.Equal("20/06/2025", V.lbDataUltimazione.Text)
        Chiama(V, "btnStampa_Click", V.btnStampaUl, EventArgs.Empty)
        Dim Testo As String = Documento(C, "Sal_01_Ultimazione.Rtf")
        For Each Dato In {"PROCESSO VERBALE DI ULTIMAZIONE DEI LAVORI", "VENTI", "GIUGNO", "\ul 20/06/2025", "30/06/2025"}
            Assert.Contains(Dato, Testo)
        Next
        MF.frmStampaDocumenti.Dispose()
        MF.frmFoglioLavoro.Dispose()
    End Sub

    ' With a 10% ribasso saved in the general data: the contract of 2.910,06 is
    ' 291,01 less (2.619,05), SAL 1 of 1.619,28 is 161,93 less, and the certificate prints both.
    <Fact>
    Public Sub CertificatoDiPagamento_ConRibasso()
        Dim C As String = Lavoro("Sal_01")
        CompWord24.dGara = "-¶10"
        CompWord24.DatiGeneraliSalva()
        CompWord24.DatiGeneraliLegge()
        Try
            Apre(C, "Sal_01")
            ' A certificate left open by another test was worked out on that test's data.
            If CompWord24.My.MyProject.Forms.m_frmCertificato IsNot Nothing Then CompWord24.My.MyProject.Forms.m_frmCertificato.Dispose()
            Dim K = CompWord24.My.MyProject.Forms.frmCertificato
            K.Show()
            Assert.Equal({"10.000%", "291,01", "2.619,05"}, {K.FGrid0(2, 0).Value, K.FGrid0(5, 0).Value, K.FGrid0(6, 0).Value})
            Assert.Equal("1.457,35", K.lbTotaleNetto.Text)
            Chiama(K, "ClicMenu", Etichetta("S T A M P A"), EventArgs.Empty)
            Dim Testo As String = Documento(C, "Certificato01.Rtf")
            For Each Dato In {"Euro\~2.619,05", "Ribasso d'Appalto (10.000%)", "-161,93", "1.457,35"}
                Assert.Contains(Dato, Testo)
            Next
            K.Dispose()
        Finally
            CompWord24.prcRibasso = 0
            CompWord24.dGara = "¶"
        End Try
        CompWord24.My.MyProject.Forms.frmStampaDocumenti.Dispose()
        CompWord24.My.MyProject.Forms.frmFoglioLavoro.Dispose()
    End Sub

    ' A Capitolato saved with no Oggetto (no works' title typed yet) and opened again
    ' ticks the same options with their values and prints the same; the blank Oggetto line of
    ' <computo>_Cap is not taken as the first option.
    <Fact>
    Public Sub Capitolato_RiapertoStesseScelte()
        Dim C As String = Lavoro()
        Dim FL = Apre(C, "Progetto01")
        Dim K = CapitolatoSalvato("137", "3")
        K.Dispose()
        K = CompWord24.My.MyProject.Forms.frmGestioneCapitolato
        K.Show()
        Dim G As DataGridView = K.FGrid1
        Assert.Equal("", K.txtOggetto.Text)
        Dim Scelte = G.Rows.Cast(Of DataGridViewRow).Where(Function(r) r.Visible AndAlso (CStr(r.Cells(1).Value) = "X" OrElse CStr(r.Cells(6).Value) <> "") AndAlso r.Index > 4)
        Assert.Equal({"contratto stipulato a misura", "con ribasso unico percentuale e contratto sotto soglia", "per offerta solo economica (solo ribasso)", "137", "per penale espressa in ‘per mille’", "3"},
                     Scelte.Select(Function(r) If(CStr(r.Cells(6).Value) <> "", CStr(r.Cells(6).Value), CStr(r.Cells(4).Value))).ToArray)
        K.ClicMenu(Etichetta("STAMPA Capitolato"), EventArgs.Empty)
        Dim Testo As String = Documento(C, "Capitolato.Rtf")
        Assert.Contains("in giorni 137", Testo)
        Assert.Contains("pari al 3", Testo)
        Assert.DoesNotContain("contratto stipulato a misura" & vbTab, Testo)
        K.Dispose()
        FL.Dispose()
    End Sub

    ' A suspension and its resumption on the SAL are saved to DatiGenerali, shown again
    ' after the program is started again, and each verbale prints its own date; the resumption
    ' adds the 15 suspended and 9 extension days to the term (24/07/2025). The suspension's date
    ' cells and RIMUOVI lie inside the Documenti Contabili window (it was narrower than the verbali
    ' scaled to Mono's font), and with it present the Ultimazione date of the last SAL is picked
    ' (row N-3 was read: -1).
    <Fact>
    Public Sub VerbaliSospensioneRipresa_DateRiletteEStampate()
        Dim C As String = Lavoro("Sal_01")
        Apre(C, "Sal_01")
        Dim MF = CompWord24.My.MyProject.Forms
        MF.frmStampaDocumenti.Show()
        Dim V = MF.frmVerbali
        V.GrConsegna(2, 0).Value = "01/03/2025"
        V.GrConsegna(2, 1).Value = "03/03/2025"
        V.GrGiorni(1, 1).Value = "120"
        Chiama(V, "UltimazioneLavori")
        Chiama(V, "btnAggiungi_Click", V.btnAggiungi, EventArgs.Empty)
        Assert.True(V.Left + Math.Max(V.GrSospensioni.Right, V.btnRimuovi.Right) <= MF.frmStampaDocumenti.ClientSize.Width)
        V.GrSospensioni(2, 0).Value = "07/04/2025"
        V.GrSospensioni(2, 1).Value = "22/04/2025"
        V.GrSospensioni(2, 2).Value = "9"
        V.SalvaAnnulla("salva")
        Assert.Contains("¶07/04/2025¥22/04/2025¥9¶", File.ReadAllText(C & "/DatiGenerali"))
        ' A suspension added, its date cell clicked, then cancelled: the saved one alone is left.
        Chiama(V, "btnAggiungi_Click", V.btnAggiungi, EventArgs.Empty)
        Chiama(V, "GrConsegna_CellMouseUp", V.GrSospensioni, New DataGridViewCellMouseEventArgs(2, 3, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
        V.SalvaAnnulla("annulla")
        Assert.Equal(3, V.GrSospensioni.RowCount)
        ' The only suspension removed, its cell selected, leaves none; cancelled, it is back.
        Chiama(V, "btnAggiungi_Click", V.btnRimuovi, EventArgs.Empty)
        Assert.Equal(0, V.GrSospensioni.RowCount)
        V.SalvaAnnulla("annulla")
        Assert.Equal(3, V.GrSospensioni.RowCount)
        MF.frmStampaDocumenti.Dispose()
        MF.frmFoglioLavoro.Dispose()
        CompWord24.dVerbali = ""
        CompWord24.DatiGeneraliLegge()
        Apre(C, "Sal_01")
        MF.frmStampaDocumenti.Show()
        V = MF.frmVerbali
        Assert.Equal({"07/04/2025", "22/04/2025", "9"}, {V.GrSospensioni(2, 0).Value, V.GrSospensioni(2, 1).Value, V.GrSospensioni(2, 2).Value})
        For Each D In {({"0", "Sal_01_sospensione01.Rtf", "SOSPENSIONE dei LAVORI n° 1", "SETTE", "07/04/2025"}),
                       ({"1", "Sal_01_ripresa01.Rtf", "RIPRESA dei LAVORI n° 1", "VENTIDUE", "22/04/2025", "giorni \b\fs24 15", "24/07/2025"})}
            Chiama(V, "FGrid4_CellMouseUp", V.FGrid4, New DataGridViewCellMouseEventArgs(CInt(D(0)), 0, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
            Dim Testo As String = Documento(C, D(1))
            For Each Dato In D.Skip(2)
                Assert.Contains(Dato, Testo)
            Next
        Next
        ' A second suspension with no resumption yet: saved, read back and printed, then removed.
        Chiama(V, "btnAggiungi_Click", V.btnAggiungi, EventArgs.Empty)
        V.GrSospensioni(2, 3).Value = "02/05/2025"
        V.SalvaAnnulla("salva")
        MF.frmStampaDocumenti.Dispose()
        MF.frmFoglioLavoro.Dispose()
        CompWord24.dVerbali = ""
        CompWord24.DatiGeneraliLegge()
        Apre(C, "Sal_01")
        MF.frmStampaDocumenti.Show()
        V = MF.frmVerbali
        Assert.Equal("02/05/2025", V.GrSospensioni(2, 3).Value)
        Chiama(V, "FGrid4_CellMouseUp", V.FGrid4, New DataGridViewCellMouseEventArgs(0, 1, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
        Assert.Contains("SOSPENSIONE dei LAVORI n° 2", Documento(C, "Sal_01_sospensione02.Rtf"))
        Chiama(V, "btnAggiungi_Click", V.btnRimuovi, EventArgs.Empty)
        Ultimazione(V, "20/06/2025")
        Assert.Equal("20/06/2025", V.lbDataUltimazione.Text)
        ' Cancelled with no grid clicked yet, the two saved suspensions come back.
        V.SalvaAnnulla("annulla")
        Assert.Equal(6, V.GrSospensioni.RowCount)
        MF.frmStampaDocumenti.Dispose()
        MF.frmFoglioLavoro.Dispose()
    End Sub

    ' The project's data typed on page 0 of "Dati GENERALI" and saved head the computo
    ' (with "Stampa Testata") and the verbale di consegna.
    <Fact>
    Public Sub DatiDelProgetto_NeiDocumenti()
        Dim C As String = Lavoro()
        Apre(C, "Progetto01")
        Dim MF = CompWord24.My.MyProject.Forms
        MF.frmDatiGenerali.Index = 0
        MF.frmDatiGenerali.Show()
        Dim P = MF.frmDatiProgetto
        P.txtEnte.Text = "Comune di Roccaverde"
        P.txtLavori.Text = "Ampliamento scuola Girasole"
        P.txtImpresa.Text = "Edilcostruzioni Brambilla"
        P.txtContratto.Text = "Rep. n. 321"
        MF.frmDatiGenerali.ClicMenu(P.lbSalva, EventArgs.Empty)
        MF.frmDatiGenerali.Close()
        MF.frmFoglioLavoro.Dispose()
        CompWord24.dProgetto = ""
        CompWord24.DatiGeneraliLegge()
        Apre(C, "Progetto01")
        MF.frmStampaDocumenti.chTestata.Checked = True
        MF.frmStampaDocumenti.StampaDocumenti("computo")
        Dim V = MF.frmVerbali
        V.Show()
        V.GrConsegna(2, 0).Value = "01/03/2025"
        V.GrConsegna(2, 1).Value = "03/03/2025"
        V.GrGiorni(1, 1).Value = "120"
        Chiama(V, "UltimazioneLavori")
        Chiama(V, "btnStampa_Click", V.btnStampaCo, EventArgs.Empty)
        For Each N In {"Progetto01.Rtf", "Progetto01_Consegna.Rtf"}
            Dim Testo As String = Documento(C, N)
            For Each Dato In {"Comune di Roccaverde", "Ampliamento scuola Girasole", "Edilcostruzioni Brambilla", "Rep. n. 321"}
                Assert.Contains(Dato, Testo)
            Next
        Next
        V.Dispose()
        MF.frmStampaDocumenti.Dispose()
        MF.frmFoglioLavoro.Dispose()
    End Sub

End Class
