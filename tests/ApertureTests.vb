Imports System.Reflection

' The start, the work folders and their computi, through the opening dialog
' (frmGestioneApertura) as the program joins it. The dialogs the tests open are answered by timers.
Public Class ApertureTests
    Implements IDisposable

    Private Shared ReadOnly MF As CompWord24.My.MyProject.MyForms = CompWord24.My.MyProject.Forms
    Private ReadOnly Base As String = Path.Combine(Path.GetTempPath(), "cw24ap_" & Guid.NewGuid.ToString("N"))
    Private ReadOnly Salvati() As String = {CompWord24.IngObneNix, CompWord24.FileTemp, CompWord24.CartellaCorrente, CompWord24.Cliente, CompWord24.ProgUfficiale}
    Private ReadOnly Timers As New List(Of Timer)
    Private ReadOnly OldPath As String = Environment.GetEnvironmentVariable("PATH")
    Private ReadOnly Registrati(,) As String = GetAllSettings("CompWord24", "RecentFiles")

    ' The host's opener (xdg-open, reached by the stand-in's ShellExecute) is a script that writes
    ' down what it gets, so no document or folder opens for real.
    Public Sub New()
        Directory.CreateDirectory(Path.Combine(Base, "bin"))
        File.WriteAllText(Path.Combine(Base, "bin", "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> """ & Base & "/aperti""" & vbLf)
        Process.Start("chmod", "+x """ & Path.Combine(Base, "bin", "xdg-open") & """").WaitForExit()
        Environment.SetEnvironmentVariable("PATH", Path.Combine(Base, "bin") & ":" & OldPath)
        CompWord24.IngObneNix = Base & "/IOB/"
        CompWord24.FileTemp = CompWord24.IngObneNix & "Temp\FileTemp"
        Directory.CreateDirectory(CompWord24.IngObneNix & "Temp")
        CompWord24.Module1.PrimoAvvio = False
        CompWord24.Cliente = ""
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each T In Timers : T.Stop() : Next
        ' Phase 1 with no computo open: closing the opening dialog goes back a step, never ends.
        CompWord24.Module1.FaseDiAvvio = 1
        CompWord24.IngObneNix = Salvati(0) : CompWord24.FileTemp = Salvati(1) : CompWord24.CartellaCorrente = Salvati(2)
        CompWord24.Cliente = Salvati(3) : CompWord24.ProgUfficiale = Salvati(4)
        CompWord24.SoloLettura = False : CompWord24.ConversioneInCorso = False
        Environment.SetEnvironmentVariable("PATH", OldPath)
        Try : Directory.Delete(Base, True) : Catch : End Try
        RipristinaRecenti(Registrati)
    End Sub

    ' What the opener got (it runs apart from the program: waited for up to 5 s).
    Private Function Aperti() As String
        Dim F As String = Path.Combine(Base, "aperti")
        For I As Integer = 1 To 50
            If File.Exists(F) AndAlso File.ReadAllText(F) <> "" Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Return If(File.Exists(F), File.ReadAllText(F).Trim, "")
    End Function

    Private Shared Function Voce(Testo As String) As Label
        Return New Label With {.Text = Testo}
    End Function

    ' Runs Azione every 200 ms on the UI thread until it returns True.
    Private Sub Ogni(Azione As Func(Of Boolean))
        Dim T As New Timer With {.Interval = 200}
        AddHandler T.Tick, Sub() If Azione() Then T.Stop()
        Timers.Add(T) : T.Start()
    End Sub

    ' Answers every message box (the program's MsgBox) with R and keeps its text.
    Private ReadOnly Messaggi As New List(Of String)
    Private Sub Risponde(R As DialogResult)
        Ogni(Function()
                 For Each F As Form In Application.OpenForms.Cast(Of Form).ToArray
                     If Not F.GetType.Name.Contains("MessageBox") OrElse Not F.Visible Then Continue For
                     Messaggi.Add(CStr(F.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(F)))
                     F.DialogResult = R
                 Next
                 Return False
             End Function)
    End Sub

    ' The opening dialog on the existing works of folder C ("Lavori Esistenti").
    Private Function Apertura(C As String) As CompWord24.frmGestioneApertura
        Dim GA = MF.frmGestioneApertura
        GA.Show()
        CompWord24.CartellaCorrente = C
        GA.ClicMenu(Voce("Lavori Esistenti"), EventArgs.Empty)
        GA.lbIndirizzo.Text = C
        Return GA
    End Function

    Private Shared Function Nomi(G As DataGridView) As String()
        Return G.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)).ToArray
    End Function

    Private Shared Sub Seleziona(GA As CompWord24.frmGestioneApertura, Nome As String)
        GA.FGrid1.CurrentCell = GA.FGrid1(1, Array.IndexOf(Nomi(GA.FGrid1), Nome))
    End Sub

    Private Shared Sub ScrivePrg(C As String, Nome As String, Chiuso As Boolean, Rif As String)
        File.WriteAllLines(Path.Combine(C, Nome & "_Prg"), {"2¶¶3", "01/01/2024", "", "¶¶False,True,False,False,True,False," & Chiuso & ",False,False", "¶¶¥¥4¶¥¥4", "", Rif, "", ""}, Text.Encoding.UTF8)
        File.WriteAllText(Path.Combine(C, Nome), ChrW(160) & "/" & ChrW(160) & "/þ010101" & vbTab & ChrW(15) & vbCrLf)
    End Sub

    ' First start, no Prezzari in the program folder: the help's first paint downloads the
    ' analysis archives and the first four web lists and writes DatiDef; frmPrezzari lists them.
    <Fact>
    Public Sub PrimoAvvio_ScaricaIPrezzariEScriveDatiDef()
        Dim SP As String = Application.StartupPath
        Dim Nomi() As String = {"Prezzari", "Gruppi", "Capitolato", "DatiDef"}
        For Each N In Nomi
            If Directory.Exists(Path.Combine(SP, N)) Then Directory.Move(Path.Combine(SP, N), Path.Combine(Base, N))
            If File.Exists(Path.Combine(SP, N)) Then File.Move(Path.Combine(SP, N), Path.Combine(Base, N))
        Next
        Try
            ' The download server's settings, from the program's config.
            Dim X = System.Xml.Linq.XDocument.Load(GetType(CompWord24.FormAvvio).Assembly.Location & ".config")
            For Each S In X.Descendants("setting").Where(Function(e) e.Attribute("name").Value.EndsWith("FTP"))
                CompWord24.My.MySettings.Default(S.Attribute("name").Value) = S.Element("value").Value
            Next
            If CompWord24.ListaPrezzariWeb.Count = 0 Then Chiama(New CompWord24.FormAvvio, "VerificaVersioneProgramma", "download", "Prezzari/0_Lista")
            Ogni(Function()
                     Dim H = Application.OpenForms.OfType(Of CompWord24.frmRTFHelp).FirstOrDefault
                     If H Is Nothing OrElse Not H.btnChiudi.Visible OrElse Not H.Rtf1.Text.Contains("terminata") Then Return False
                     H.Close()
                     Return True
                 End Function)
            CompWord24.ChiamaHelp(-2, "", "", "")
            Assert.True(Directory.Exists(Path.Combine(SP, "Prezzari", "#perAnalisi", "Materiali")))
            ' As the opening dialog does next (frmGestioneApertura_Activated).
            MF.frmPrezzari.LeggeTariffe()
            Dim Def() As String = File.ReadAllLines(CompWord24.FileDef)
            Assert.Equal(4, Def(1).Split(","c).Length)
            Assert.StartsWith("Prova Edile 2024/", Def(1))
            Assert.Equal(4, MF.frmPrezzari.FGrid0.RowCount)
        Finally
            For Each N In Nomi
                If Directory.Exists(Path.Combine(SP, N)) Then Directory.Delete(Path.Combine(SP, N), True)
                If File.Exists(Path.Combine(SP, N)) Then File.Delete(Path.Combine(SP, N))
                If Directory.Exists(Path.Combine(Base, N)) Then Directory.Move(Path.Combine(Base, N), Path.Combine(SP, N))
                If File.Exists(Path.Combine(Base, N)) Then File.Move(Path.Combine(Base, N), Path.Combine(SP, N))
            Next
        End Try
    End Sub

    ' The program started with a computo's path as its first argument reads it in a
    ' worksheet with no saving, in its own work folder.
    <Fact>
    Public Sub SolaLettura_IlComputoDellArgomentoNelFoglioDiLavoro()
        Dim C As String = CreaLavoro(Base, "Lettura")
        Dim App = CompWord24.My.MyProject.Application, Argomenti = App.CommandLineArgs
        Dim Argomento = GetType(ApplicationServices.ConsoleApplicationBase).GetProperty("InternalCommandLine", BindingFlags.NonPublic Or BindingFlags.Instance)
        Argomento.SetValue(App, New ObjectModel.ReadOnlyCollection(Of String)({Path.Combine(C, "Progetto01")}))
        ' After a first start the program folder holds price lists (here one, with its units) and
        ' DatiDef.
        Dim Prezzari As String = Path.Combine(Application.StartupPath, "Prezzari"), Primo As Boolean = Not Directory.Exists(Prezzari)
        Dim Lista As String = Path.Combine(Prezzari, "Prova Lettura"), Def As String = If(File.Exists(CompWord24.FileDef), File.ReadAllText(CompWord24.FileDef), Nothing)
        Directory.CreateDirectory(Lista)
        File.WriteAllText(Path.Combine(Lista, "0_Unità.txt"), "Mc" & vbTab & "Per ogni metro cubo")
        Dim Visto As String = ""
        Ogni(Function()
                 Dim FL = Application.OpenForms.OfType(Of CompWord24.frmFoglioLavoro).FirstOrDefault
                 If FL Is Nothing OrElse Not FL.Visible Then Return False
                 Visto = FL.Text & "|" & FL.lbComputo.Text & "|" & FL.lbCartella.Text & "|" & CompWord24.CartellaCorrente
                 ' CHIUDI ends a read-only session: closed as the conversion closes it instead.
                 CompWord24.SoloLettura = False : CompWord24.ConversioneInCorso = True
                 FL.Close()
                 Return True
             End Function)
        Dim Demo As Boolean = CompWord24.FunzioniCodice.VersioneDemo, Locale As Boolean = CompWord24.NoConnesso
        Try
            Chiama(MF.FormAvvio, "FormAvvio_Load", MF.FormAvvio, EventArgs.Empty)
        Finally
            CompWord24.FunzioniCodice.VersioneDemo = Demo : CompWord24.NoConnesso = Locale
            Argomento.SetValue(App, Argomenti)
            Directory.Delete(If(Primo, Prezzari, Lista), True)
            If Def Is Nothing Then File.Delete(CompWord24.FileDef) Else File.WriteAllText(CompWord24.FileDef, Def)
        End Try
        Assert.Equal("SOLO LETTURA|Progetto01|Lettura_cwd24|" & C, Visto)
    End Sub

    ' "Apri" (the double-click handler) opens the worksheet on the selected computo.
    <Fact>
    Public Sub Apri_IlComputoSelezionatoNelFoglioDiLavoro()
        Dim C As String = CreaLavoro(Base, "Apri")
        Dim GA = Apertura(C)
        Dim Aperto As String = ""
        Ogni(Function()
                 Dim FL = Application.OpenForms.OfType(Of CompWord24.frmFoglioLavoro).FirstOrDefault
                 If FL Is Nothing OrElse Not FL.Visible Then Return False
                 Aperto = FL.lbComputo.Text & "|" & FL.lbCartella.Text & "|" & CompWord24.NoModifiche
                 ' Closed as the conversion closes it: no save and no new opening dialog.
                 CompWord24.ConversioneInCorso = True
                 FL.Close()
                 Return True
             End Function)
        GA.ClicMenu(Voce("Apri"), EventArgs.Empty)
        Assert.Equal("Progetto01|Apri_cwd24|False", Aperto)
        Assert.True(GA.IsDisposed)
    End Sub

    ' "Computi Recenti" with none recorded says so.
    <Fact>
    Public Sub ComputiRecenti_NessunoRegistrato()
        RipristinaRecenti(Nothing)
        Risponde(DialogResult.OK)
        Dim GA = Apertura(Base)
        GA.ClicMenu(Voce("Computi Recenti"), EventArgs.Empty)
        Assert.Equal({"non vi sono documenti aperti di recente"}, Messaggi)
        GA.Dispose()
    End Sub

    ' A new work folder, and one made as a copy of it.
    <Fact>
    Public Sub CreaLavoro_NuovoEComeCopia()
        Dim C As String = CreaLavoro(Base, "Scuola")
        For Each F In {"DatiGenerali", "Progetto01", "Progetto01_Prg", "Progetto01_Art", "ArticoliLavoro"}
            Assert.True(File.Exists(Path.Combine(C, F)), F)
        Next
        Assert.Equal("Progetto01", File.ReadAllLines(Path.Combine(C, "DatiGenerali"))(0))
        File.WriteAllText(Path.Combine(C, "Variante01"), "x")
        Dim K As String = CreaLavoro(Base, "Palestra", C)
        Assert.Equal(Directory.GetFiles(C).Select(AddressOf Path.GetFileName).OrderBy(Function(f) f), Directory.GetFiles(K).Select(AddressOf Path.GetFileName).OrderBy(Function(f) f))
    End Sub

    ' By mouse: with the controls scaled to the font, the middle of "CREA il Nuovo Lavoro"
    ' lies inside every box that holds it, so a click there reaches it.
    <Fact>
    Public Sub CreaLavoro_IlPulsanteCreaRaggiungibileDalMouse()
        Dim GA As New CompWord24.frmGestioneApertura
        GA.Show()
        CompWord24.CartellaCorrente = Base
        GA.ClicMenu(Voce("Aggiungi Cartella di Lavoro"), EventArgs.Empty)
        Application.DoEvents()
        Dim C As Control = GA.btnCrea
        Dim P As New Drawing.Point(C.Width \ 2, C.Height \ 2)
        Do Until C Is GA
            P.Offset(C.Location) : C = C.Parent
            Assert.True(C.ClientRectangle.Contains(P), C.Name & " " & P.ToString)
        Loop
        GA.Dispose()
    End Sub

    ' An empty Variante and SAL, a Progetto copied from Progetto01; a second SAL is refused
    ' while the first is open, and allowed (Sal_02) once it is closed.
    <Fact>
    Public Sub AggiungeComputi_EUnSalSoloDopoLaChiusuraDelPrecedente()
        Dim Spc As Char = Chr(160)
        Dim C As String = CreaLavoro(Base, "Computi")
        Dim GA = Apertura(C)
        Risponde(DialogResult.OK)
        GA.ClicMenu(Voce(Spc & Spc & " Vuota"), EventArgs.Empty)
        GA.ClicMenu(Voce(Spc & "  Vuoto"), EventArgs.Empty)
        Assert.Equal("Progetto01", File.ReadAllLines(Path.Combine(C, "Sal_01_Prg"))(6))
        GA.ClicMenu(Voce(Spc & Spc & Spc & "Copia da"), EventArgs.Empty)
        Assert.Equal("Progetto02", GA.lbNuovoComputo.Text)
        GA.lbNome.Text = "Progetto01" : GA.lbCartellaCopia.Text = C
        Chiama(GA, "btnOK_Click", GA.btnOK, EventArgs.Empty)
        Assert.Equal(File.ReadAllText(Path.Combine(C, "Progetto01")), File.ReadAllText(Path.Combine(C, "Progetto02")))
        Assert.Equal({"Progetto01", "Progetto02", "Variante01", "Sal_01"}, Nomi(GA.FGrid1))
        GA.ClicMenu(Voce(Spc & "  Vuoto"), EventArgs.Empty)
        Assert.False(File.Exists(Path.Combine(C, "Sal_02")))
        Assert.Contains("NON è stato ancora CHIUSO", Messaggi.Last)
        ScrivePrg(C, "Sal_01", True, "Progetto01")
        GA.lbIndirizzo_TextChanged(Nothing, Nothing)
        GA.ClicMenu(Voce(Spc & "  Vuoto"), EventArgs.Empty)
        Assert.True(File.Exists(Path.Combine(C, "Sal_02_Prg")))
        GA.Dispose()
    End Sub

    ' The official project and a SAL that is not the last are refused; another project goes
    ' with its files once confirmed.
    <Fact>
    Public Sub Elimina_UfficialeESalNonUltimoRifiutati_AltroProgettoEliminato()
        Dim C As String = CreaLavoro(Base, "Elimina")
        File.Copy(Path.Combine(C, "Progetto01"), Path.Combine(C, "Progetto02"))
        File.Copy(Path.Combine(C, "Progetto01_Prg"), Path.Combine(C, "Progetto02_Prg"))
        File.Copy(Path.Combine(C, "Progetto01_Art"), Path.Combine(C, "Progetto02_Art"))
        ScrivePrg(C, "Sal_01", True, "Progetto01") : ScrivePrg(C, "Sal_02", False, "Progetto01")
        Dim GA = Apertura(C)
        Risponde(DialogResult.Yes)
        For Each N In {"Progetto01", "Sal_01", "Progetto02"}
            Seleziona(GA, N)
            GA.ClicMenu(Voce("Elimina"), EventArgs.Empty)
        Next
        Assert.Contains("Progetto Ufficiale", Messaggi(0))
        Assert.Contains("solo se ULTIMO", Messaggi(1))
        Assert.Equal({"Progetto01", "Sal_01", "Sal_02"}, Nomi(GA.FGrid1))
        Assert.False(File.Exists(Path.Combine(C, "Progetto02")) Or File.Exists(Path.Combine(C, "Progetto02_Prg")))
        GA.Dispose()
    End Sub

    ' The computo list of a work folder keeps the official project, marks a closed SAL "C" and a
    ' SAL after a gap in the numbering "*".
    <Fact>
    Public Sub ListaComputi_UfficialeSalChiusoESalFuoriNumerazione()
        Dim C As String = CreaLavoro(Base, "Lista")
        ScrivePrg(C, "Sal_01", True, "Progetto01") : ScrivePrg(C, "Sal_03", False, "Progetto01")
        CompWord24.CartellaCorrente = C
        CompWord24.Module1.DatiGeneraliLegge()
        MF.FormAvvio.CartellaNuovoCompWord()
        Dim G = MF.FormAvvio.FGrid1
        Assert.Equal("Progetto01", CompWord24.ProgUfficiale)
        Assert.Equal({"Progetto01", "Sal_01", "Sal_03*"}, Nomi(G))
        Assert.Equal({"X", "C", ""}, G.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)).ToArray)
        Assert.StartsWith("Numerazione SAL non corretta", CStr(G(2, 2).Value))
    End Sub

    ' An old "_cwd" folder is copied as "_cwd24" and converted: general data from 0_dgl,
    ' each computo with its _Prg, listed with the official project; the articles of Progetto01_Prz
    ' (number, code, price, sheet and row, unit, quantity, texts, list, incidences) go to
    ' ArticoliLavoro and Progetto01_Art, and the worksheet prices the converted computo with them.
    <Fact>
    Public Sub ConverteCartellaVecchia_InUnaCartella_cwd24()
        Dim V As String = Path.Combine(Base, "Vecchio_cwd")
        Directory.CreateDirectory(V)
        File.WriteAllText(Path.Combine(V, "0_dgl"), String.Join(vbCrLf, {"""Progetto01/31/12/2016"",""/"",""0""", "¥¶¥¶¥", "", "20,5",
            "Rigo sopra" & Chr(1) & "Rigo sotto" & Chr(2) & "Ing. Verdi", "1,1", "Ing. Bianchi, Progettista", "Lavori alla scuola",
            "Comune di Prova", "Via Roma 1", "Prova", "Impresa Srl", "CIG 1", """a"",""b"",""c""", """365"",""20/09/2013"",""01/02/201502/02/2015""",
            """1"",""2"",""3"",""4"",""5"",""6""", "riga sei", "riga sette", """x""", "°"}) & vbCrLf)
        ' Progetto01 holds an article of a list (E01.001) and one without code, with their measures.
        Dim Articoli() As String = {"1".PadRight(30) & "œ" & vbTab & ChrW(15), "Scavo" & vbTab & ChrW(15) & vbTab & vbTab & "12.00" & vbTab & "5.00" & vbTab & "1.00" & vbTab & "=" & vbTab & "60.00", vbTab & ChrW(15),
                                    "2".PadRight(30) & "œ" & vbTab & ChrW(15), "Tramezzo" & vbTab & ChrW(15) & vbTab & vbTab & "4.00" & vbTab & "0.20" & vbTab & "3.00" & vbTab & "=" & vbTab & "2.40", vbTab & ChrW(15)}
        For Each N In {"Progetto01", "Variante01"}
            File.WriteAllText(Path.Combine(V, N), String.Join(vbCrLf, {"Mario Rossi", "01/01/2015", "", "1000-/5", "", "     ", ChrW(160) & "/" & ChrW(160) & "/þ010101" & vbTab & ChrW(15), vbTab & ChrW(15)}.
                              Concat(If(N = "Progetto01", Articoli, New String() {})).Concat({ChrW(17).ToString})) & vbCrLf)
        Next
        ' Progetto01_Prz, a row per article: number, price code, code, price, sheet and row of the
        ' article, unit, quantity, project and contract prices, ..., long and short text, list,
        ' reference, ..., labour and safety incidences.
        File.WriteAllLines(Path.Combine(V, "Progetto01_Prz"), {
            String.Join(vbTab, {"1", "", "E01.001", "6.85", "1", "2", "Mc", "60.00", "", "", "", "", "", "", "Scavo di sbancamento", "Scavo", "Prova Edile 2024", "", "", "", "", "28.00", "2.50"}),
            String.Join(vbTab, {"2", "", "", "100.00", "1", "5", "Mq", "2.40", "", "", "", "", "", "", "Tramezzo in laterizio", "Tramezzo", "", "", "", "", "", "30.00", "1.00"})})
        ' The folder's own price list (0_In1), a record of four rows.
        File.WriteAllLines(Path.Combine(V, "0_In1"), {"Np001" & vbTab & "Tramezzo in laterizio", "Testo Ridotto" & vbTab & "Tramezzo",
            "100,00" & vbTab & "/ Mq --> Mano d'Opera= 30.00% • Sicurezza= 1.00%", "Analisi Prezzo"})
        Dim GA = Apertura(V)
        GA.Hide()
        Risponde(DialogResult.OK)
        ' Each worksheet the conversion opens closes by itself; one left on screen is counted and
        ' closed with CHIUDI.
        Dim Rimasti As Integer = 0
        Ogni(Function()
                 For Each FL In Application.OpenForms.OfType(Of CompWord24.frmFoglioLavoro).Where(Function(f) f.Visible).ToArray
                     Rimasti += 1
                     FL.Close()
                 Next
                 Return False
             End Function)
        ' The opening dialog is modal, as the start shows it.
        Dim Avvio As Boolean = False
        Ogni(Function()
                 If Avvio Then Return True
                 Avvio = True
                 Chiama(GA, "Button1_Click", GA.btnConverti, EventArgs.Empty)
                 GA.Hide()
                 Return True
             End Function)
        GA.ShowDialog()
        Dim N24 As String = V & "24"
        Assert.Equal("Progetto01", File.ReadAllLines(Path.Combine(N24, "DatiGenerali"))(0))
        Assert.True(File.Exists(Path.Combine(N24, "Variante01_Prg")))
        Assert.False(File.Exists(Path.Combine(N24, "0_dgl")) Or File.Exists(Path.Combine(N24, "Progetto01_Prz")))
        ' The price list is read and removed in the copy; the old folder keeps its own.
        Assert.Equal({True, False}, {File.Exists(Path.Combine(V, "0_In1")), File.Exists(Path.Combine(N24, "0_In1"))})
        Dim Art() As String = File.ReadAllLines(Path.Combine(N24, "ArticoliLavoro"))
        Assert.Equal("Prova Edile 2024¶E01.001¶", Art(0))
        Assert.Equal(vbTab & vbTab & "6.85" & vbTab & vbTab & vbTab & "Mc" & New String(vbTab(0), 8) & "Scavo di sbancamento" & vbTab & "Scavo" & New String(vbTab(0), 4) & "28.00" & vbTab & vbTab & "2.50", Art(1))
        Assert.Equal("1" & vbTab & "Prova Edile 2024¶E01.001¶" & vbTab & "1" & vbTab & "2" & vbTab & "60.00", File.ReadAllLines(Path.Combine(N24, "Progetto01_Art"))(0))
        ' 60 Mc at 6,85 and 2,40 Mq at 100,00.
        Assert.StartsWith("651.00¶", File.ReadAllLines(Path.Combine(N24, "Progetto01_Prg"))(4))
        Assert.Equal({"X", "Progetto01"}, {CStr(MF.FormAvvio.FGrid1(0, 0).Value), CStr(MF.FormAvvio.FGrid1(1, 0).Value)})
        Assert.Contains("correttamente convertita", Messaggi.Last)
        Assert.Equal(0, Rimasti)
        GA.Dispose()
    End Sub

    ' The comparison of two computi of a work folder, printed as a final document
    ' AD\Raffronto-<A>-<B>.
    <Fact>
    Public Sub Raffronto_ConfrontaEStampaInAttiDefinitivi()
        Dim C As String = CreaLavoro(Base, "Raffronto")
        Dim Art As String = "Prova Edile 2024¶E01.001¶"
        File.WriteAllText(Path.Combine(C, "ArticoliLavoro"), Art & vbCrLf & vbTab & vbTab & "6.85" & vbTab & vbTab & vbTab & "Mc" & New String(vbTab(0), 8) & "Scavo di sbancamento." & vbTab & "Scavo" & New String(vbTab(0), 4) & "28.00" & vbTab & vbTab & "2.50" & vbCrLf)
        For Each P In {New With {.N = "Progetto01", .Q = "60.00"}, New With {.N = "Variante01", .Q = "70.00"}}
            File.WriteAllText(Path.Combine(C, P.N), ChrW(160) & "/" & ChrW(160) & "/þ010101" & vbTab & ChrW(15) & vbCrLf & vbTab & ChrW(15) & vbCrLf &
                              "1".PadRight(30) & "œ" & vbTab & ChrW(15) & vbCrLf & "Scavo" & vbTab & ChrW(15) & vbTab & vbTab & P.Q & vbTab & "1.00" & vbTab & "1.00" & vbTab & "=" & vbTab & P.Q & vbCrLf &
                              vbTab & ChrW(15) & vbCrLf & ChrW(17) & vbCrLf)
            File.WriteAllText(Path.Combine(C, P.N & "_Art"), "1" & vbTab & Art & vbTab & "1" & vbTab & "2" & vbTab & P.Q & vbTab & vbCrLf)
        Next
        File.Copy(Path.Combine(C, "Progetto01_Prg"), Path.Combine(C, "Variante01_Prg"))
        Dim GA = Apertura(C)
        GA.lbProgetto.Text = C & "\Progetto01"
        GA.lbVariante.Text = C & "\Variante01"
        Dim Righe As Integer = -1
        Dim Atto As String = Path.Combine(C, "AttiDefinitivi", "Raffronto-Progetto01-Variante01")
        Dim Stampe As New List(Of String)
        ' "Per Articoli" printed, then "Completo".
        Ogni(Function()
                 Dim R = Application.OpenForms.OfType(Of CompWord24.frmRaffronto).FirstOrDefault
                 If R Is Nothing OrElse Not R.Visible Then Return False
                 Righe = R.FGrid1.Rows.Cast(Of DataGridViewRow).Count(Function(x) CStr(x.Cells(1).Value) = "E01.001")
                 R.ClicMenu(Voce("STAMPA"), EventArgs.Empty)
                 Stampe.Add(File.ReadAllText(Atto))
                 R.ClicMenu(Voce("Completo"), EventArgs.Empty)
                 R.ClicMenu(Voce("STAMPA"), EventArgs.Empty)
                 Stampe.Add(File.ReadAllText(Atto))
                 R.ClicMenu(Voce("C H I U D I"), EventArgs.Empty)
                 Return True
             End Function)
        Ogni(Function()
                 Dim O = Application.OpenForms.OfType(Of CompWord24.frmOpzioniStampe).FirstOrDefault
                 If O Is Nothing OrElse Not O.Visible Then Return False
                 Chiama(O, "ClicMenu", Voce("come file DEFINITIVO"), EventArgs.Empty, "")
                 Return False
             End Function)
        Risponde(DialogResult.Yes)
        Chiama(GA, "btnRaffronto_Click", GA.btnRaffronto, EventArgs.Empty)
        Assert.Equal(1, Righe)
        Assert.StartsWith("{\rtf1", Stampe(0))
        Assert.Equal(Atto, Aperti().Split(vbLf)(0))
        ' 60 -> 70 Mc at 6,85: 411,00 -> 479,50, the differences in their cells (quantity, in più,
        ' in meno, %), in both views, with the article's code.
        For Each St In Stampe
            Assert.Contains("{\f1\fs16 1\cell E01.001\cell }", St)
            Assert.Contains("\cell 479,50\cell 10.00\cell 68,50\cell \cell 16.67\cell\row }", St)
        Next
        GA.Dispose()
    End Sub

    ' The activation dialog shows the hardware code and refuses a wrong code; opened twice,
    ' the program's name stays and the program stays a demo.
    <Fact>
    Public Sub CodiceDiAttivazione_CodiceErratoRifiutatoResta_Demo()
        CompWord24.FunzioniCodice.CreaCartellaRiservata()
        Dim Prima As String = File.ReadAllText(CompWord24.IngObneNix & "StartCod.txt")
        Dim Hw As String = ""
        Dim Digitati As New List(Of String)
        Risponde(DialogResult.OK)
        Ogni(Function()
                 Dim F = CompWord24.frmCodice.DefInstance
                 If Not F.Visible Then Return False
                 Hw = F.lbHardWare.Text
                 ' Typed key by key, with the dash the dialog allows.
                 F.BxUtente.Text = ""
                 For Each Tasto As Char In "ABC-123456"
                     F.BxUtente.SelectedText = Tasto
                 Next
                 Digitati.Add(F.BxUtente.Text)
                 Chiama(F, "BtnOK1_Click", F.BtnOK1, EventArgs.Empty)
                 Chiama(F, "BtnOK0_Click", F.BtnOK0, EventArgs.Empty)
                 Return False
             End Function)
        For I As Integer = 1 To 2
            CompWord24.FunzioniCodice.VerificaCodiceUtente(False)
            Assert.Matches("^[0-9]{3}[A-Z][0-9]{6}$", Hw)
            Assert.True(CompWord24.FunzioniCodice.VersioneDemo)
        Next
        Assert.Equal("CompWord24", MF.FormAvvio.NomeProgetto)
        Assert.Equal(2, Messaggi.Where(Function(m) m.Contains("NON E' CORRETTO")).Count)
        Assert.Equal({"ABC123456", "ABC123456"}, Digitati)
        Assert.Equal(Prima, File.ReadAllText(CompWord24.IngObneNix & "StartCod.txt"))
    End Sub

    ' "Explorer di WINDOWS" hands the folder shown to the host's file manager.
    <Fact>
    Public Sub Explorer_ApreLaCartellaNelGestoreDiFile()
        Dim GA As New CompWord24.frmGestioneApertura
        GA.lbIndirizzo.Text = Base
        GA.ClicMenu(Voce("Explorer di WINDOWS"), EventArgs.Empty)
        Assert.Equal(Base, Aperti())
        GA.Dispose()
    End Sub

    ' Off Windows: "/" in the drive list lists the root's folders, and a click on each folder
    ' of the path in turn goes down to a work folder, whose computi the dialog shows.
    <Fact>
    Public Sub Cartelle_DallaRadiceFinoAlLavoro()
        Dim C As String = CreaLavoro(Base, "Radice")
        Dim GA = Apertura(Base)
        Dim FC = MF.frmCartelle
        FC.lstComputer.SelectedIndex = FC.lstComputer.FindStringExact("/")
        Chiama(FC, "lstComputer_Click", FC.lstComputer, EventArgs.Empty)
        Assert.Equal("/", GA.lbIndirizzo.Text)
        Dim P As String = ""
        For Each N In C.Split("/"c).Skip(1)
            P &= "/" & N
            Dim R = FC.GrigliaDir.Rows.Cast(Of DataGridViewRow).First(Function(x) CStr(x.Cells(0).Value) = P)
            FC.GrigliaDir.CurrentCell = R.Cells(1)
            Chiama(FC, "GrigliaDir_CellMouseUp", FC.GrigliaDir, New DataGridViewCellMouseEventArgs(1, R.Index, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
        Next
        Assert.Equal(C, GA.lbIndirizzo.Text)
        Assert.Equal({"Progetto01"}, Nomi(GA.FGrid1))
        GA.Dispose()
    End Sub

    ' "Documenti" off Windows, where the host has no Favorites folder, opens the user's own folder.
    <Fact>
    Public Sub Cartelle_DocumentiSenzaPreferiti_CartellaPersonale()
        Dim GA = Apertura(Base)
        Dim FC = MF.frmCartelle
        Assert.Equal("", Environment.GetFolderPath(Environment.SpecialFolder.Favorites))
        Chiama(FC, "btnUtente_Click", FC.btnDocumenti, EventArgs.Empty)
        Assert.Equal(Environment.GetFolderPath(Environment.SpecialFolder.Personal), GA.lbIndirizzo.Text)
        GA.Dispose()
    End Sub

End Class
