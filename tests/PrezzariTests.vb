' Price lists, web download, price analysis, article by code. The lists
' live in the program folder (Application.StartupPath\Prezzari); the download tests need the FTP
' stand-in that tests/run starts.
Public Class PrezzariTests
    Implements IDisposable

    Private ReadOnly SP As String = Application.StartupPath & "\Prezzari\"
    Private ReadOnly CiEraSP As Boolean = Directory.Exists(SP), CiEraDef As Boolean = File.Exists(CompWord24.FileDef)
    Private ReadOnly OldIOB As String = CompWord24.IngObneNix, OldTemp As String = CompWord24.FileTemp

    ' The user folder (IngObneNix, its Temp\FileTemp) in a temp folder; the price lists and DatiDef
    ' that a test made in the program folder are removed afterwards.
    Public Sub New()
        CompWord24.IngObneNix = Path.Combine(Path.GetTempPath(), "cw24_" & Guid.NewGuid.ToString("N")) & "\"
        CompWord24.FileTemp = CompWord24.IngObneNix & "Temp\FileTemp"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Directory.Exists(CompWord24.IngObneNix) Then Directory.Delete(CompWord24.IngObneNix, True)
        CompWord24.IngObneNix = OldIOB : CompWord24.FileTemp = OldTemp
        If Not CiEraSP AndAlso Directory.Exists(SP) Then Directory.Delete(SP, True)
        If Not CiEraDef Then File.Delete(CompWord24.FileDef)
    End Sub
    ' The program's default form instances (frmPrezzari, frmGestioneIndici, ...).
    Private Shared ReadOnly MF As CompWord24.My.MyProject.MyForms = CompWord24.My.MyProject.Forms

    ' Answers the next message box (the program's MsgBox calls) with R, and keeps its text.
    Private Shared Testi As New List(Of String)
    Private Shared Sub Risponde(R As DialogResult)
        Dim T As New Timer With {.Interval = 200}
        AddHandler T.Tick, Sub()
                               For Each F As Form In Application.OpenForms.Cast(Of Form).ToArray
                                   If Not F.GetType.Name.Contains("MessageBox") Then Continue For
                                   Dim C = F.GetType.GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                   If C IsNot Nothing Then Testi.Add(CStr(C.GetValue(F)))
                                   F.DialogResult = R : T.Stop()
                               Next
                           End Sub
        T.Start()
    End Sub

    ' The web list from the stand-in and one downloaded price list, as the first start leaves them.
    Private Sub Prepara(Optional Nome As String = "Prova Edile 2024")
        ' The test host does not read the program's config: its download-server settings are
        ' taken from CompWord24.exe.config.
        If CompWord24.My.MySettings.Default.ServerFTP = "" Then
            Dim X = System.Xml.Linq.XDocument.Load(GetType(CompWord24.FormAvvio).Assembly.Location & ".config")
            For Each S In X.Descendants("setting").Where(Function(e) e.Attribute("name").Value.EndsWith("FTP"))
                CompWord24.My.MySettings.Default(S.Attribute("name").Value) = S.Element("value").Value
            Next
        End If
        Directory.CreateDirectory(CompWord24.IngObneNix & "Temp")
        If CompWord24.ListaPrezzariWeb.Count = 0 Then Chiama(New CompWord24.FormAvvio, "VerificaVersioneProgramma", "download", "Prezzari/0_Lista")
        If Not File.Exists(SP & Nome & "\0_Indice") Then MF.frmPrezzari.CaricaPrezzario(Nome, False)
        If Not Directory.Exists(SP & "#perAnalisi") Then MF.frmPrezzari.CaricaPrezzario("#perAnalisi", False)
        If Not File.Exists(CompWord24.FileDef) Then MF.frmPrezzari.LeggeTariffe()
    End Sub

    ' Rule: a chapter file is a run of 4-line records (code, reduced text, price/unit, analysis),
    ' shown one grid row per line and written back line for line.
    <Fact>
    Public Sub ApreCapitolo_RecordDiQuattroRigheLettoEScrittoUgualeAlFile()
        Prepara()
        Dim F As String = SP & "Prova Edile 2024\E01", G As New DataGridView With {.ColumnCount = 3, .AllowUserToAddRows = False}
        CompWord24.ApreCapitolo(F, G, Nothing)
        Dim Righe() As String = File.ReadAllLines(F)
        Assert.Equal(Righe.Length, G.RowCount)
        Assert.Equal(0, G.RowCount Mod 4)
        Assert.Equal({"E01.001", "Testo Ridotto", "6,85", "Analisi Prezzo"}, {0, 1, 2, 3}.Select(Function(r) CStr(G(0, r).Value)))
        Assert.StartsWith("/ Mc --> ", CStr(G(1, 2).Value))
        For R As Short = 0 To G.RowCount - 1
            Dim S As String = ""
            CompWord24.LeggeRigoGriglia(S, G, R, 0)
            Assert.Equal(Righe(R), S.TrimEnd)
        Next
    End Sub

    ' A user list made in Gestione Prezzari (§<name>\0_Indice and its first chapter), a
    ' chapter added and deleted in frmGestioneIndici, and the list order saved to DatiDef.
    <Fact>
    Public Sub GestionePrezzari_PrezzarioUtenteCapitoliEDatiDef()
        Prepara()
        Dim Nome As String = "Prova" & Guid.NewGuid.ToString("N").Substring(0, 6), Dir As String = SP & "§" & Nome
        Dim Def As String = If(File.Exists(CompWord24.FileDef), File.ReadAllText(CompWord24.FileDef), Nothing)
        Dim OldIndice As String = CompWord24.Indice
        Try
            If MF.frmPrezzari.FGrid1.RowCount = 0 Then MF.frmPrezzari.FGrid1.Rows.Add("Prova Edile 2024", "", "", "1")
            Dim GP As New CompWord24.frmGestionePrezzari
            GP.txtPrefisso.Text = "ZQ" : GP.txtUtente.Text = Nome
            Chiama(GP, "Button1_Click", Nothing, EventArgs.Empty)
            Assert.Equal({"//ZQ01", "ZQ01" & vbTab & "Descrizione prezzi gruppo 01"}, File.ReadAllLines(Dir & "\0_Indice"))
            Assert.Equal(4, File.ReadAllLines(Dir & "\ZQ01").Length)
            Assert.Equal("§" & Nome, MF.frmPrezzari.FGrid1(2, 0).Value)

            ' The chapter index: read, one chapter added (ZQ02, with its empty 4-line chapter).
            CompWord24.Indice = "§" & Nome
            Dim GI As CompWord24.frmGestioneIndici = MF.frmGestioneIndici
            GI.PopolaGrigliaIndice("", Nothing, False)
            Assert.Equal(1, GI.FGrid1.RowCount)
            Chiama(GI, "btnAggiunge_Click", Nothing, EventArgs.Empty)
            Assert.Equal({"ZQ01", "ZQ02"}, File.ReadAllLines(Dir & "\0_Indice").Skip(1).Where(Function(l) l <> "").Select(Function(l) l.Split(vbTab)(0)))
            Assert.Equal({"ZQ02 001", "Testo Ridotto"}, File.ReadAllLines(Dir & "\ZQ02").Take(2))
            GI.PopolaGrigliaIndice("", Nothing, False)
            Assert.Equal(2, GI.FGrid1.RowCount)
            ' With ZQ03 added, the selected chapter ZQ02 is deleted after the confirmation.
            Chiama(GI, "btnAggiunge_Click", Nothing, EventArgs.Empty)
            GI.FGrid1.CurrentCell = GI.FGrid1(2, 1)
            Risponde(DialogResult.Yes)
            Chiama(GI, "btnElimina_Click", Nothing, EventArgs.Empty)
            Assert.False(File.Exists(Dir & "\ZQ02"))
            Assert.True(File.Exists(Dir & "\ZQ03"))
            Assert.Equal({"ZQ01", "ZQ03"}, File.ReadAllLines(Dir & "\0_Indice").Skip(1).Where(Function(l) l <> "").Select(Function(l) l.Split(vbTab)(0)))
            ' A Note row last in the index, opened, is the selected row, and the Down key keeps it.
            File.WriteAllLines(Dir & "\0_Indice", File.ReadAllLines(Dir & "\0_Indice").Where(Function(l) l <> "").Append("0_Note" & vbTab & "Note"))
            GI.PopolaGrigliaIndice(Dir & "\Note", Nothing, False)
            Dim Nota As Integer = GI.FGrid1.RowCount - 1
            Assert.Equal({3, Nota}, {GI.FGrid1.RowCount, GI.FGrid1.CurrentCell.RowIndex})
            Chiama(GI, "FGrid1_KeyUp", GI.FGrid1, New KeyEventArgs(Keys.Down))
            Assert.Equal(Nota, GI.FGrid1.CurrentCell.RowIndex)

            ' No list holds a units file, then no price-list folder at all (a fresh install opened
            ' read-only), then an empty one: the lists are read all the same. With no list chosen
            ' before, a search selects the first one; the only list removed with "-" leaves none.
            Dim Unità() As String = Directory.GetFiles(SP, "0_Unità.txt", SearchOption.AllDirectories), Liste As New List(Of String)(CompWord24.ListaPrezzari)
            For Each U In Unità : File.Move(U, U & ".x") : Next
            Try
                For Each Stato In {0, 1, 2}
                    CompWord24.ListaPrezzari.Clear()
                    If Stato = 1 Then Directory.Move(SP, SP.TrimEnd("\"c) & "x")
                    If Stato = 2 Then Directory.CreateDirectory(SP)
                    Dim P As New CompWord24.frmPrezzari
                    P.LeggeTariffe()
                    Assert.Equal(Stato = 0, P.FGrid1.RowCount > 1)
                    If Stato = 0 Then
                        P.OldIndice = "" : CompWord24.Indice = ""
                        P.SelezionaIndice(0, True, "")
                        Assert.Equal({"0", CompWord24.Indice}, {CStr(P.FGrid1.CurrentCell.RowIndex), CStr(P.FGrid1.CurrentCell.Value)})
                    ElseIf Stato = 2 Then
                        P.FGrid1.Rows.Add("Prova Edile 2024", "", "", "1") : P.FGrid1.CurrentCell = P.FGrid1(0, 0)
                        Chiama(P, "btnMeno_Click", Nothing, EventArgs.Empty)
                        Assert.Equal(0, P.FGrid1.RowCount)
                    End If
                    P.Dispose()
                Next
            Finally
                If Directory.Exists(SP.TrimEnd("\"c) & "x") Then
                    If Directory.Exists(SP) Then Directory.Delete(SP, True)
                    Directory.Move(SP.TrimEnd("\"c) & "x", SP)
                End If
                For Each U In Unità : File.Move(U & ".x", U) : Next
                CompWord24.ListaPrezzari.Clear() : CompWord24.ListaPrezzari.AddRange(Liste)
            End Try

            ' The list order is what DatiDef keeps (line 2), user lists included.
            MF.FormAvvio.SalvaDefault(1, MF.frmPrezzari.FGrid1, Nothing)
            Assert.StartsWith("§" & Nome & "/", File.ReadAllLines(CompWord24.FileDef)(1))
        Finally
            CompWord24.Indice = OldIndice
            MF.frmPrezzari.FGrid1.Rows.RemoveAt(0)
            If Def Is Nothing Then File.Delete(CompWord24.FileDef) Else File.WriteAllText(CompWord24.FileDef, Def)
            If Directory.Exists(Dir) Then Directory.Delete(Dir, True)
        End Try
    End Sub

    ' The web list comes from the stand-in's Prezzari/0_Lista, a list is downloaded and
    ' unzipped, and an article whose list is missing downloads it by itself.
    <Fact>
    Public Sub CaricaPrezzario_ScaricaDallaListaWebEQuandoManca()
        Prepara()
        Assert.Equal("Prezzari,01/01/2024,1", CompWord24.ListaPrezzariWeb(0))
        Assert.Equal({"Prova Edile 2024", "15/01/2024", "1"}, CompWord24.ListaPrezzariWeb.Skip(1).Take(3))
        Dim Nome As String = "Prova Stradale 2024", OldIndice As String = CompWord24.Indice
        Try
            If Directory.Exists(SP & Nome) Then Directory.Delete(SP & Nome, True)
            ' An article of the missing list, opened from the worksheet's article list.
            Dim GA As CompWord24.frmGestioneArticoli = MF.frmGestioneArticoli
            GA.grComputo.Rows.Add("1", "S01.002", Nome & "¥?¥")
            GA.grComputo.Rows.Add()
            GA.grComputo.CurrentCell = GA.grComputo(1, 0)
            CompWord24.Indice = Nome : CompWord24.Articolo = "S01.002"
            GA.btnApreArticolo_Click(Nothing, Nothing)
            Assert.Equal({"0_Indice", "0_Unità.txt", "S01", "S02", "SchemaCodice.Txt"}, Directory.GetFiles(SP & Nome).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f, StringComparer.Ordinal))
            Assert.Equal(Nome, MF.frmPrezzari.FGrid1(0, 0).Value)
            Assert.Contains(Nome & "/1", File.ReadAllLines(CompWord24.FileDef)(1))
            Assert.Contains("S01.002", GA.FGrid1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)))
            ' Downloaded again, as "Lista Prezzari da Web" OK does, the list keeps a single row.
            CompWord24.Indice = Nome
            MF.frmPrezzari.CaricaPrezzario(Nome, True)
            Assert.Single(File.ReadAllLines(CompWord24.FileDef)(1).Split(","c).Where(Function(p) p.StartsWith(Nome & "/")))
            GA.grComputo.Rows.Clear()
        Finally
            CompWord24.Indice = OldIndice : CompWord24.Articolo = ""
        End Try
    End Sub

    ' Web download from the worksheet: an article of the computo whose list is missing. "· INSERISCI
    ' Articoli · Prezzari" downloads it before frmGestioneArticoli opens; there, with the list
    ' removed again, a double-click on the article downloads it and shows its chapter.
    <Fact>
    Public Sub FoglioLavoro_PrezzarioMancanteDellArticolo_Scaricato()
        Prepara()
        Dim Nome As String = "Prova Stradale 2024", Esiti As New List(Of Object)
        Dim Salvati() As String = {CompWord24.Cliente, CompWord24.CartellaCorrente, CompWord24.Indice, CompWord24.PzE}
        Dim FL As CompWord24.frmFoglioLavoro = MF.frmFoglioLavoro
        Try
            CreaLavoro(CompWord24.IngObneNix.TrimEnd("\"c), "Strada")
            CompWord24.CartellaCorrente = CompWord24.IngObneNix & "Strada_cwd24"
            CompWord24.Cliente = CompWord24.CartellaCorrente & "\Progetto01"
            MF.FormAvvio.CartellaNuovoCompWord()
            Chiama(FL, "frmFoglioLavoro_Load", FL, EventArgs.Empty)
            Dim Voce As New Label With {.Text = "· INSERISCI Articoli" & vbCrLf & "· Prezzari"}
            ' First visit: S01.002 dropped into the computo and kept.
            Dialogo(Sub(G)
                        G.grComputo.Rows.Insert(G.grComputo.RowCount - 1, "", "S01.002", Nome & "¥?¥18,75¥/ Mc --> Mano d'Opera= 15.00% • Sicurezza= 2.00%¥Rilevato stradale¥Rilevato stradale")
                        G.ClicMenu(Nothing, EventArgs.Empty, "salvaechiudi")
                    End Sub)
            Chiama(FL, "ClicMenu", Voce, EventArgs.Empty, "")
            ' The list removed; the article is the current one, as a click on its row leaves it.
            If Directory.Exists(SP & Nome) Then Directory.Delete(SP & Nome, True)
            CompWord24.Indice = Nome : CompWord24.Articolo = "S01.002"
            Dialogo(Sub(G)
                        Try
                            Esiti.Add(File.Exists(SP & Nome & "\0_Indice")) : Esiti.Add(G.grComputo(1, 0).Value)
                            Directory.Delete(SP & Nome, True)
                            G.grComputo.CurrentCell = G.grComputo(1, 0)
                            Chiama(G, "grComputo_CellDoubleClick", G.grComputo, New DataGridViewCellEventArgs(1, 0))
                            Esiti.Add(File.Exists(SP & Nome & "\0_Indice")) : Esiti.Add(G.FGrid1(0, G.FGrid1.CurrentCell.RowIndex).Value)
                        Finally
                            G.Close()
                        End Try
                    End Sub)
            Chiama(FL, "ClicMenu", Voce, EventArgs.Empty, "")
            Assert.Equal({True, "S01.002", True, "S01.002"}, Esiti)
            Assert.StartsWith(Nome & "/1,", File.ReadAllLines(CompWord24.FileDef)(1))
        Finally
            CompWord24.Cliente = Salvati(0) : CompWord24.CartellaCorrente = Salvati(1) : CompWord24.Indice = Salvati(2) : CompWord24.PzE = Salvati(3)
            CompWord24.Articolo = ""
            FL.Dispose() : MF.frmGestioneArticoli.Dispose()
        End Try
    End Sub

    ' Runs A on frmGestioneArticoli once the worksheet has it on screen.
    Private Shared Sub Dialogo(A As Action(Of CompWord24.frmGestioneArticoli))
        Dim T As New Timer With {.Interval = 200}
        AddHandler T.Tick, Sub()
                               If Not MF.frmGestioneArticoli.Visible Then Exit Sub
                               T.Stop() : A(MF.frmGestioneArticoli)
                           End Sub
        T.Start()
    End Sub

    ' The price analysis and its rule: the analysis read from its saved form, the totals (materials,
    ' transport, labour, then safety, overhead and profit) and SALVA back into the article editor.
    <Fact>
    Public Sub Analisi_TotaliESalvaNellArticolo()
        Prepara()
        Dim OldIndice As String = CompWord24.Indice
        CompWord24.Indice = "§Analisi"
        Dim EA As CompWord24.frmEditaArticoli = MF.frmEditaArticoli
        Dim AN As CompWord24.frmAnalisi = MF.frmAnalisi
        Try
            AnalisiDiArticolo(EA, AN, "2.00")
            Dim A As String = "Cemento¥Q.li¥2¥14,50¥29,00¶Autocarro¥Ore¥0.5¥58,00¥29,00¶Operaio comune¥Ore¥1¥30,60¥30,60¶2.00¥10¥15¥"
            AN.LeggeAnalisi(A)
            AN.Show()
            ' 88,60 net; +2% safety = 90,372; +15% overhead = 13,56; +10% profit on 103,932 = 10,3932.
            Assert.Equal("88,60", AN.lbTot0.Text)
            Assert.Equal("114,33", AN.lbImporto.Text)
            Dim L As New Label With {.Text = "S A L V A"}
            AN.ClicMenu(L, EventArgs.Empty)
            Assert.Equal("114,33", EA.FGrid1(1, 4).Value)
            ' The three sections come back as they were read (the form still lives: its archive,
            ' #perAnalisi, is installed and the caret's native call is found).
            Assert.Equal(A, EA.txtAnalisi.Text)
            ' A press on "##.00" rounds (down, the default) with the option just chosen.
            Chiama(AN, "optArrotonda1_MouseDown", AN.optArrotonda3, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
            Assert.Equal("114,00", AN.lbImporto.Text)
            ' An archive picked from the menu while transport is the active group becomes the
            ' transport default; the materials group still opens its own.
            AN.FGrid2.CurrentCell = AN.FGrid2(0, 0)
            AN.FGrid1_CellMouseUp(AN.FGrid2, Nothing)
            AN.GetType.GetField("FormArchivi", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(AN, AN)
            Chiama(AN, "SelezionaMateriali", New MenuItem("Trasporti"), EventArgs.Empty)
            Assert.Equal("Trasporti", File.ReadAllLines(SP & "#perAnalisi\Trasporti e Noli\0_Indice")(0))
            AN.FGrid1.CurrentCell = AN.FGrid1(0, 0)
            AN.FGrid1_CellMouseUp(AN.FGrid1, Nothing)
            Assert.Equal("Materiali --> Materiali", AN.lbMateriali.Text)
        Finally
            CompWord24.Indice = OldIndice
            AN.Dispose() : EA.Dispose()
        End Try
    End Sub

    ' A saved analysis reopened: Sicurezza 2%, typed in the analysis of an article with no
    ' safety share, goes back into the article with the price, so the reopened analysis shows it
    ' and gives the same 199,22.
    <Fact>
    Public Sub Analisi_RiapertaConLaSicurezzaSalvata()
        Prepara()
        Dim OldIndice As String = CompWord24.Indice
        CompWord24.Indice = "§Analisi"
        Dim EA As CompWord24.frmEditaArticoli = MF.frmEditaArticoli, AN As CompWord24.frmAnalisi = MF.frmAnalisi
        Try
            AnalisiDiArticolo(EA, AN, "0.00")
            AN.LeggeAnalisi("Sabbia¥Mc¥1.10¥32,00¥35,20¥Cemento¥Q.li¥4¥14,50¥58,00¶¶Operaio comune¥Ore¥2¥30,60¥61,20¶0.00¥10¥15¥")
            AN.Show()
            AN.Incidenze2.Text = "2.00"
            Assert.Equal("199,22", AN.lbImporto.Text)
            AN.ClicMenu(New Label With {.Text = "S A L V A"}, EventArgs.Empty)
            AN.Dispose()
            ' Reopened from the article editor, as its "Analisi Prezzo" row does.
            AN = MF.frmAnalisi : AN.Grd = EA.FGrid1
            AN.LeggeAnalisi(EA.txtAnalisi.Text)
            AN.Show()
            Assert.Equal({"2.00", "199,22"}, {AN.Incidenze2.Text, AN.lbImporto.Text})
        Finally
            CompWord24.Indice = OldIndice
            AN.Dispose() : EA.Dispose()
        End Try
    End Sub

    ' frmAnalisi on the article of the article editor, its grid as its Load leaves it (label, value,
    ' format per row): UT01 002 "Intonaco civile", Mq, no labour share, the given safety share.
    Private Shared Sub AnalisiDiArticolo(EA As CompWord24.frmEditaArticoli, AN As CompWord24.frmAnalisi, Sicurezza As String)
        EA.FGrid1.ColumnCount = 3
        For Each V As String In {"UT01 002", "Intonaco civile", "", "Mq", "0,00", "0.00", Sicurezza}
            EA.FGrid1.Rows.Add("", V, "")
        Next
        EA.FGrid1.CurrentCell = EA.FGrid1(1, 0)
        AN.Grd = EA.FGrid1
    End Sub

    ' Analysis by keyboard: a unit cost typed with the decimal comma is read as such (1 x 30,60 =
    ' 30,60, not 3.060,00), and the unit picked with "Altre" goes into the group being edited
    ' (labour here), not into the materials grid.
    <Fact>
    Public Sub Analisi_CostoDigitatoEUnitaNelGruppoAttivo()
        Prepara()
        Dim OldIndice As String = CompWord24.Indice
        CompWord24.Indice = "§Analisi"
        Dim EA As CompWord24.frmEditaArticoli = MF.frmEditaArticoli, AN As CompWord24.frmAnalisi = MF.frmAnalisi
        Try
            AnalisiDiArticolo(EA, AN, "0.00")
            AN.LeggeAnalisi("¶¶Operaio comune¥¥1¥0,00¥0,00¶0¥0¥0¥")
            AN.Show()
            ' The labour row's cost retyped through the cell editor.
            AN.FGrid3.CurrentCell = AN.FGrid3(3, 0)
            AN.FGrid1_CellMouseUp(AN.FGrid3, Nothing)
            Dim FE As CompWord24.FormEdit = AN.GetType.GetField("FEdit", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(AN)
            FE.CellaGrigliaAttiva(3, 0)
            FE.txtEdit.SelectAll()
            For Each K As Char In "30,60"
                Chiama(FE, "txtEdit_KeyPress", FE.txtEdit, New KeyPressEventArgs(K))
            Next
            Assert.Equal("30,60", AN.FGrid3(4, 0).Value)
            Assert.Equal("30,60", AN.lbTot0.Text)
            ' "Altre" opens the unit list; "Ore" chosen and confirmed.
            AN.FGrid3.CurrentCell = AN.FGrid3(1, 0)
            Dim T As New Timer With {.Interval = 200}
            AddHandler T.Tick, Sub()
                                   Dim UM = Application.OpenForms.OfType(Of CompWord24.frmUnitàMisure).FirstOrDefault
                                   If UM Is Nothing OrElse Not UM.Visible Then Exit Sub
                                   T.Stop()
                                   UM.GetType.GetField("UM", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(UM, "Ore")
                                   Chiama(UM, "btnChiudi_Click", UM.btnChiudi, EventArgs.Empty)
                               End Sub
            T.Start()
            AN.menuUnita_Click(Nothing, EventArgs.Empty)
            Assert.Equal("Ore", AN.FGrid3(1, 0).Value)
            Assert.DoesNotContain("Ore", AN.FGrid1.Rows.Cast(Of DataGridViewRow).SelectMany(Function(r) r.Cells.Cast(Of DataGridViewCell)).Select(Function(c) CStr(c.Value)))
        Finally
            CompWord24.Indice = OldIndice
            AN.Dispose() : EA.Dispose()
        End Try
    End Sub

    ' The long-text dialog opened on a new, empty row (the analysis' description cell): it loads
    ' and takes its place beside the cell, and O.K. writes the typed text into the cell.
    <Fact>
    Public Sub InputTesto_RigoVuoto_ApreEScriveIlTesto()
        Dim G As New DataGridView With {.ColumnCount = 1}
        Dim F As New Form With {.ShowInTaskbar = False}
        F.Controls.Add(G)
        F.Show()
        G.Rows.Add()
        G.CurrentCell = G(0, 0)
        Dim IT As CompWord24.frmInputTesto = MF.frmInputTesto, Dove As Drawing.Point
        IT.ImpostaForm(G, "1;10;¨100¨1¨1¨¨;1", New Drawing.Rectangle(40, 300, 0, 250)) = New TextBox
        Dim T As New Timer With {.Interval = 200}
        AddHandler T.Tick, Sub()
                               If Not IT.Visible Then Exit Sub
                               T.Stop()
                               Dove = IT.Location
                               IT.TextBox1.Text = "Operaio comune"
                               Chiama(IT, "btnOK_Click", IT.btnOK, EventArgs.Empty)
                           End Sub
        T.Start()
        IT.ShowDialog()
        Assert.Equal("Operaio comune", G(0, 0).Value)
        Assert.Equal(40, Dove.X)
        F.Dispose()
    End Sub

    ' "COPIA da PREZZARI": with a user list's chapter open, the chapter picked in the index
    ' of another list fills the copy grid (even when PzE already names it), and "COPIA gli Articoli
    ' selezionati" writes the ticked articles, 4 rows each, into the user chapter in place of its
    ' empty placeholder; into Prezzi Interni the code becomes the next Pft number.
    <Fact>
    Public Sub CopiaDaPrezzari_ArticoliSelezionatiNelCapitoloUtente()
        Prepara()
        Dim Dir As String = SP & "§Copia" & Guid.NewGuid.ToString("N").Substring(0, 6), Cap As String = Dir & "\ZC01"
        Dim OldIndice As String = CompWord24.Indice, OldPzE As String = CompWord24.PzE
        Dim GA As CompWord24.frmGestioneArticoli = MF.frmGestioneArticoli, CA As CompWord24.frmCopiaArticoli = MF.frmCopiaArticoli
        Try
            Directory.CreateDirectory(Dir)
            File.WriteAllLines(Cap, {"ZC01 001" & vbTab & "vuoto", "Testo Ridotto", "0,00" & vbTab & "/ Mc  --> Manodopera=0.00% • Sicurezza=0.00%", "Analisi Prezzo"})
            CompWord24.Indice = Path.GetFileName(Dir) : CompWord24.PzE = ""
            GA.ImpostaGriglia()
            CompWord24.ApreCapitolo(Cap, GA.FGrid1)
            ' Copy mode as "COPIA da PREZZARI" starts it: the copy grid shows the user chapter.
            CompWord24.CopiaPrezzi = {CompWord24.Indice, Cap, "tariffe"}
            CompWord24.ApreCapitolo(Cap, CA.FGrid1)
            CompWord24.Indice = "Prova Edile 2024"
            MF.frmGestioneIndici.PopolaGrigliaIndice("", Nothing, False)
            Dim E01 As String = CompWord24.PzE
            MF.frmGestioneIndici.FGrid1_CellMouseUp(Nothing, Nothing)
            Assert.Equal("E01.001", CA.FGrid1(1, 0).Value)
            CA.FGrid1(0, 0).Tag = "1"
            CompWord24.ClsDelegato.Invoke(CA.FGrid1, "varie")
            Assert.Equal(File.ReadAllLines(E01).Take(4), File.ReadAllLines(Cap))
            Assert.Equal(E01, CompWord24.PzE)
            CompWord24.CopiaPrezzi(0) = "Prezzi Interni"
            CA.FGrid1(0, 4).Tag = "1"
            CompWord24.ClsDelegato.Invoke(CA.FGrid1, "varie")
            Assert.Equal("Pft001" & vbTab & CStr(CA.FGrid1(2, 4).Value), File.ReadAllLines(Cap)(4))
        Finally
            CompWord24.CopiaPrezzi = {"", "", ""}
            CompWord24.Indice = OldIndice : CompWord24.PzE = OldPzE
            GA.FGrid1.Rows.Clear() : CA.Dispose()
            If Directory.Exists(Dir) Then Directory.Delete(Dir, True)
        End Try
    End Sub

    ' "AGGIUNGI Articolo - Nuovo" in a user chapter holding only its placeholder: the new
    ' article takes the placeholder's place under its code, and SALVA writes it so. After an
    ' article with a code of digits alone, "12", the new one is "13" (it was "1213").
    <Fact>
    Public Sub NuovoArticolo_CapitoloColSoloSegnaposto_ConIlCodiceDelCapitolo()
        Prepara()
        Dim Dir As String = SP & "§Nuovo" & Guid.NewGuid.ToString("N").Substring(0, 6), Cap As String = Dir & "\ZN01"
        Dim OldIndice As String = CompWord24.Indice, OldPzE As String = CompWord24.PzE, Codice As String = Nothing, Incollato() As String = Nothing
        Dim GA As CompWord24.frmGestioneArticoli = MF.frmGestioneArticoli
        Try
            Directory.CreateDirectory(Dir)
            For Each Caso In {({"ZN01 001", "0,00", "ZN01 001", "0"}), ({"12", "5,00", "13", "4"})}
                File.WriteAllLines(Cap, {Caso(0) & vbTab & "vuoto", "Testo Ridotto", Caso(1) & vbTab & "/ Mc  --> Mano d'Opera= 0.00% • Sicurezza= 0.00%", "Analisi Prezzo"})
                CompWord24.Indice = Path.GetFileName(Dir) : CompWord24.PzE = Cap
                GA.ImpostaGriglia() : GA.CambiaMenu(0)
                CompWord24.ApreCapitolo(Cap, GA.FGrid1)
                GA.FGrid1.CurrentCell = GA.FGrid1(1, 0)
                ' The editor as the user fills it: text, unit and price, then "Salva e Chiudi".
                Dim T As New Timer With {.Interval = 300}
                AddHandler T.Tick, Sub()
                                       Dim EA = MF.frmEditaArticoli
                                       If Not EA.Visible Then Exit Sub
                                       T.Stop()
                                       If Caso(0) = "12" Then
                                           ' The code of the article already there is refused and not taken.
                                           Risponde(DialogResult.OK)
                                           EA.txtCodice.Text = "12"
                                           Chiama(EA, "btnSalva_Click", EA.btnOK2, EventArgs.Empty)
                                       End If
                                       Codice = CStr(EA.FGrid1(1, 0).Value)
                                       If Caso(0) <> "12" Then
                                           ' A pasted price and analysis, undone and redone, are back; undone again, gone.
                                           MF.FormAvvio.lbCopiaAnalisi.Text = "120,00" & vbCrLf & "30.00" & vbCrLf & "2.00" & vbCrLf & "Analisi X"
                                           For Each B In {EA.Incolla, EA.btnUndo, EA.btnRedo}
                                               Chiama(EA, "btnIncolla_Click", B, EventArgs.Empty)
                                           Next
                                           Incollato = {CStr(EA.FGrid1(1, 4).Value), EA.txtAnalisi.Text}
                                           Chiama(EA, "btnIncolla_Click", EA.btnUndo, EventArgs.Empty)
                                       End If
                                       EA.FGrid1(1, 1).Value = "Rasatura" : EA.FGrid1(1, 3).Value = "Mq" : EA.FGrid1(1, 4).Value = "9,00"
                                       EA.btnOK.PerformClick()
                                   End Sub
                T.Start()
                GA.ClicMenu(Nothing, EventArgs.Empty, "nuovo")
                GA.ClicMenu(Nothing, EventArgs.Empty, "salva")
                Assert.Equal(Caso(2), Codice)
                If Caso(0) <> "12" Then Assert.Equal({"120,00", "Analisi X"}, Incollato)
                Assert.Equal({Caso(2) & vbTab & "Rasatura", "9,00"}, {File.ReadAllLines(Cap)(Val(Caso(3))), File.ReadAllLines(Cap)(Val(Caso(3)) + 2).Split(vbTab)(0)})
            Next
        Finally
            CompWord24.Indice = OldIndice : CompWord24.PzE = OldPzE
            GA.FGrid1.Rows.Clear()
            If Directory.Exists(Dir) Then Directory.Delete(Dir, True)
        End Try
    End Sub

    ' A chapter renamed in frmGestioneIndici, then "MENU' di AVVIO": "Salva Modifiche"
    ' writes the new name into 0_Indice.
    <Fact>
    Public Sub GestioneIndici_CapitoloRinominato_SalvaModifiche()
        Prepara()
        Dim Dir As String = SP & "§Indice" & Guid.NewGuid.ToString("N").Substring(0, 6), OldIndice As String = CompWord24.Indice
        Dim GI As CompWord24.frmGestioneIndici = MF.frmGestioneIndici, Esito As Short = 0
        Try
            Directory.CreateDirectory(Dir)
            File.WriteAllLines(Dir & "\0_Indice", {"//ZI01", "ZI01" & vbTab & "Descrizione prezzi gruppo 01"})
            CompWord24.Indice = Path.GetFileName(Dir)
            GI.PopolaGrigliaIndice("", Nothing, False)
            ' The name retyped; the cell editor enables SALVA on a change.
            GI.FGrid1(2, 0).Value = "Intonaci" : GI.btnSalva.Enabled = True
            Dim T As New Timer With {.Interval = 300}
            AddHandler T.Tick, Sub()
                                   If Not MF.formMessaggi.Visible Then Exit Sub
                                   T.Stop()
                                   MF.formMessaggi.Controls.OfType(Of Button).First(Function(b) b.Text = "Salva Modifiche").PerformClick()
                               End Sub
            T.Start()
            GI.ControlloModifiche(Esito)
            Assert.Contains("ZI01" & vbTab & "Intonaci", File.ReadAllLines(Dir & "\0_Indice"))
            ' Renamed in edit mode, and edit mode closed with its own button: saved too (the form
            ' loaded, as Gestione Prezzari shows it).
            Chiama(GI, "frmGestioneIndici_Load", GI, EventArgs.Empty)
            GI.PopolaGrigliaIndice("", Nothing, False)
            Chiama(GI, "btnEditaCap_Click", GI.btnEditaCap, EventArgs.Empty)
            GI.FGrid1(2, 0).Value = "Murature" : GI.btnSalva.Enabled = True
            Chiama(GI, "btnEditaCap_Click", GI.btnEditaCap, EventArgs.Empty)
            Assert.Contains("ZI01" & vbTab & "Murature", File.ReadAllLines(Dir & "\0_Indice"))
        Finally
            CompWord24.Indice = OldIndice
            If Directory.Exists(Dir) Then Directory.Delete(Dir, True)
        End Try
    End Sub

    ' An article by code and its rule: the chapter index leads a typed code to its chapter file, where
    ' the article must stand as "code<tab>"; a code that the chapter does not hold is refused.
    <Fact>
    Public Sub InputCodice_CodiceTrovatoNelCapitoloOppureRifiutato()
        Prepara()
        Dim OldIndice As String = CompWord24.Indice
        Try
            Assert.Equal("Prova Edile 2024" & vbTab & "An|00.|000", File.ReadAllLines(SP & "Prova Edile 2024\SchemaCodice.Txt")(0))
            CompWord24.Indice = "Prova Edile 2024"
            For Each Codice As String In {"E02.003", "E02.009"}
                CompWord24.Articolo = Codice
                Dim P As Short = 0
                CompWord24.LeggePercorsoArticolo(P, "")
                Assert.Equal(-1S, P)
                Assert.Equal(SP & "Prova Edile 2024\E02", CompWord24.PzE)
                Assert.Equal(Codice = "E02.003", File.ReadAllText(CompWord24.PzE).Contains(Codice & vbTab))
            Next
        Finally
            CompWord24.Indice = OldIndice : CompWord24.Articolo = ""
        End Try
    End Sub

    ' A "%" article first in its chapter has no article before it to refer to:
    ' the list of reference articles opens empty (it threw) and OK leaves no reference.
    <Fact>
    Public Sub ArticoloDiRiferimento_PercentualePrimoNelCapitolo()
        Dim R As CompWord24.frmArticoloDiRiferimento = MF.frmArticoloDiRiferimento
        Dim T As New Timer With {.Interval = 300}
        AddHandler T.Tick, Sub()
                               If Not Pronto(R) Then Return
                               T.Stop()
                               R.btnOK.PerformClick()
                           End Sub
        T.Start()
        R.Label1.Text = "X.001"
        R.GrigliaRiferimenti("X.001" & vbTab & "Oneri" & vbLf & "Testo Ridotto" & vbLf & "10,00" & vbTab & "/ % --> Mano d'Opera= 0.00% • Sicurezza= 0.00%" & vbLf & "Analisi Prezzo")
        Assert.Equal("", R.Label1.Text)
        R.Dispose()
    End Sub

    ' EDITA ARCHIVI: a price typed in the archive being edited takes, SALVA writes the
    ' archive under the name given in the name dialog, and the archive menu reads it back.
    <Fact>
    Public Sub EditaArchivi_PrezzoDigitatoSalvatoERiletto()
        Prepara()
        Dim OldIndice As String = CompWord24.Indice, Nome As String = "Prova" & Guid.NewGuid.ToString("N").Substring(0, 6)
        Dim Arc As String = SP & "#perAnalisi\Materiali\" & Nome
        CompWord24.Indice = "§Analisi"
        Dim EA As CompWord24.frmEditaArticoli = MF.frmEditaArticoli, AN As CompWord24.frmAnalisi = MF.frmAnalisi
        Try
            AnalisiDiArticolo(EA, AN, "2.00")
            AN.Show()
            AN.ClicMenu(New Label With {.Text = "EDITA ARCHIVI"}, EventArgs.Empty)
            Dim AR As CompWord24.frmEditaArchivi = MF.frmEditaArchivi
            Assert.Equal({"Sabbia lavata di fiume", "Mc", "32,00"}, {1, 2, 3}.Select(Function(c) CStr(AR.FGrid1(c, 1).Value)))
            ' The price of row 1 retyped through the cell editor.
            Dim FE As CompWord24.FormEdit = AR.GetType.GetField("FEdit", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(AR)
            FE.CellaGrigliaAttiva(3, 1)
            FE.txtEdit.SelectAll()
            For Each K As Char In "35,5"
                Chiama(FE, "txtEdit_KeyPress", FE.txtEdit, New KeyPressEventArgs(K))
            Next
            Assert.Equal("35,5", AR.FGrid1(3, 1).Value)
            ' SALVA asks for the new archive's name (answered here as typed and confirmed).
            Dim T As New Timer With {.Interval = 200}
            AddHandler T.Tick, Sub()
                                   Dim IG = Application.OpenForms.OfType(Of CompWord24.frmInputGenerico).FirstOrDefault
                                   If IG Is Nothing OrElse Not IG.Visible Then Exit Sub
                                   T.Stop()
                                   IG.FGrid1(2, 0).Value = Nome
                                   CType(IG.GetType.GetField("lbSalva", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(IG), Button).Enabled = True
                                   Chiama(IG, "btnOK_Click", IG.btnOK, EventArgs.Empty)
                               End Sub
            T.Start()
            AR.ClicMenu(New Label With {.Text = "S A L V A"}, EventArgs.Empty)
            Assert.Equal(File.ReadAllLines(SP & "#perAnalisi\Materiali\Materiali").Select(Function(l) If(l.StartsWith("Sabbia"), "Sabbia lavata di fiume" & vbTab & "Mc" & vbTab & "35,5", l)), File.ReadAllLines(Arc))
            ' Read back through the archive menu (group submenu, then the file).
            Dim Gruppo As New MenuItem("Materiali"), Voce As New MenuItem(Nome)
            Gruppo.MenuItems.Add(Voce)
            Dim CM As New ContextMenu({Gruppo})
            Chiama(AN, "SelezionaMateriali", Voce, EventArgs.Empty)
            Assert.Equal("Materiali --> " & Nome, AR.lbMateriali1.Text)
            Assert.Equal("35,5", AR.FGrid2(3, 1).Value)
        Finally
            CompWord24.Indice = OldIndice
            AN.Dispose() : EA.Dispose()
            File.Delete(Arc)
        End Try
    End Sub

    ' "Prezzi Interni" with no computo lists the internal prices of the work folder picked
    ' (its name as written), and the search of frmGestioneArticoli finds the text in the chapter.
    <Fact>
    Public Sub PrezziInterniECerca_CartellaDiLavoroETestoTrovato()
        Prepara()
        Dim OldIndice As String = CompWord24.Indice, OldPzE As String = CompWord24.PzE
        Dim Lavoro As String = CompWord24.IngObneNix & "Lavoro_cwd24"
        Dim GA As CompWord24.frmGestioneArticoli = MF.frmGestioneArticoli
        Try
            Directory.CreateDirectory(Lavoro)
            File.WriteAllLines(Lavoro & "\PrezziInterni", {"Pft001" & vbTab & "Scavo a mano", "Testo Ridotto" & vbTab & "Scavo", "12,50" & vbTab & "/ Mc --> Mano d'Opera= 30.00% • Sicurezza= 2.00%", "Analisi Prezzo"})
            CompWord24.Indice = "Prezzi Interni"
            GA.ImpostaGriglia()
            GA.lbIndirizzo.Text = Lavoro
            Assert.Equal({"Pft001", "Testo Ridotto", "12,50", "Analisi Prezzo"}, {0, 1, 2, 3}.Select(Function(r) CStr(GA.FGrid1(0, r).Value)))
            ' The search, downwards from the first row of chapter E01.
            CompWord24.Indice = "Prova Edile 2024"
            CompWord24.ApreCapitolo(SP & "Prova Edile 2024\E01", GA.FGrid1)
            GA.FGrid1.CurrentCell = GA.FGrid1(1, 0)
            GA.txtCerca.Text = "muratura"
            Chiama(GA, "btnCercaGiu_Click", GA.btnCercaGiu, EventArgs.Empty)
            Assert.Equal("E01.003", GA.FGrid1(0, GA.FGrid1.CurrentCell.RowIndex).Value)
        Finally
            CompWord24.Indice = OldIndice : CompWord24.PzE = OldPzE
            GA.AnnullaRicerca() : GA.FGrid1.Rows.Clear()
        End Try
    End Sub

    ' Download failure path: a file the server doesn't hold leaves the server's error in place of
    ' the local path, and no file behind.
    <Fact>
    Public Sub Download_FileAssente_RestituisceLErroreENonLasciaFile()
        Prepara()
        Dim Esito As String = CompWord24.FileTemp
        Dim Ftp As New CompWord24.clsGestioneFTP(Nothing, "download", "d", Esito, "Prezzari/Nessun Prezzario.Zip")
        Assert.Contains("(550)", Esito)
        Assert.False(File.Exists(CompWord24.FileTemp))
    End Sub

End Class
