''' <summary>
''' Builds a Capitolato from an RTF template, lets the user pick one option per article in FGrid1,
''' saves the choices per Cliente and prints the filled-in text. Load runs ScriveVariabili first,
''' because it tags the template's markers and adds the grid rows. FissaOpzioni and
''' CompletaImpostazioni then tick options on those rows. Grid columns have fixed roles: 1 is the
''' article number or "X" tick, 2 the option letter, 3 the option file path, 4 the description, 5
''' the text for the row's marker and 6 an amount or typed value. StampaCapitolato swaps each
''' ¥marker¥ in Cpt for column 5 or 6.
''' </summary>
Public Class frmGestioneCapitolato
    ''' <summary>
    ''' totM is the general total less TotC, and TotC is the amount read from PrimiRighi(5), both
    ''' after ConIncremento. FissaOpzioni compares them to pick the contract type, and the RTF
    ''' tables use them as the base of every percentage.
    ''' </summary>
    Dim totM, TotC, NoTutte As Double
    ''' <summary>
    ''' Grid rows of the article headings built from DescVariabili(8) and DescVariabili(9), in that
    ''' order. ScriveVariabili sets them, and GestioneCelle chooses the edit format of the rows
    ''' below each heading by comparing the row against them.
    ''' </summary>
    Dim Index(1) As Int16
    Dim VociSic As Object
    Dim hRighiUtenti() As Int16
    ''' <summary>
    ''' While set, closing this form closes frmSicurezza instead and keeps this form open.
    ''' </summary>
    Dim ChiamaSicurezza As Boolean
    ''' <summary>
    ''' Cpt holds the template RTF with its ¥-delimited markers. lstElaborati is a ¶-separated list
    ''' whose entries each have three ¥-separated fields, the format written by SalvaElaborati and
    ''' read by ElaboratiDiProgetto.
    ''' </summary>
    Friend Cpt, OggettoApppalto, lstElaborati As String

    ''' <summary>
    ''' FEdit drives editing in FGrid1 and calls back into GestioneCelle through the D_GestioneCelle
    ''' delegate.
    ''' </summary>
    Private FEdit As New FormEdit
    Private FMenu As New formMenu
    ''' <summary>
    ''' Holds ";,row," for the Elaborati di Progetto heading row. GestioneCelle hands it to
    ''' FEdit.CelleDaSaltare for the last column.
    ''' </summary>
    Private RighiNo As String
    Friend lbSalva, lbAnnulla As Button
    Private LabelSalva As Boolean

    ''' <summary>
    ''' Signature of the per-cell callback FEdit receives: C is the column, R the row.
    ''' </summary>
    Public Delegate Sub D_GestioneCelle(ByVal C As Short, ByVal R As Short)

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' The delegate is stored before CreaFormEdit attaches FEdit to FGrid1, so GestioneCelle is
        ' in place from the first cell FEdit handles.
        FEdit.GestioneCelle = New D_GestioneCelle(AddressOf GestioneCelle)
        FEdit.CreaFormEdit(FGrid1, False, False, False)

        ' Seven columns, no rows. ScriveVariabili adds every row at Load.
        FGrid1.ColumnCount = 7
        FGrid1.RowCount = 0

        ' Col 0 is never shown. Under Mono a current cell in col 4 or 6 scrolls the grid by the
        ' unused scroll bar's 100 px, and the first column shown is found by adding up widths
        ' from col 0, hidden or not: wider than that, col 0 keeps the tick column in sight.
        FGrid1.Columns(0).Width = 101
        FGrid1.Columns(0).Visible = False
        FGrid1.Columns(1).Width = 21
        FGrid1.Columns(2).Width = 18

        ' Column 3 keeps an option's file path and column 5 the text that replaces the row's
        ' marker when printing. Both are read by code only.
        FGrid1.Columns(3).Visible = False
        FGrid1.Columns(5).Visible = False
        ' Column 6 shows the amounts and the values typed for template variables.
        FGrid1.Columns(6).Width = 100

        ' The description column takes whatever width the fixed columns leave.
        FGrid1.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        FGrid1.Columns(0).DefaultCellStyle.BackColor = Color.Bisque
        FGrid1.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        FGrid1.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        FGrid1.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        FGrid1.Columns(2).DefaultCellStyle.BackColor = Color.Bisque
        FGrid1.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        FGrid1.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
    End Sub

    ''' <summary>
    ''' The order of calls matters. The menu is built first, ScriveVariabili fills the grid and Cpt,
    ''' and then FissaOpzioni and CompletaImpostazioni tick options on rows that must already exist.
    ''' </summary>
    Private Sub frmGestioneCapitolato_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FGrid1.DoubleBuffered(True)

        ' The form takes the worksheet form's width and client height.
        Width = My.Forms.frmFoglioLavoro.Width
        Height = My.Forms.frmFoglioLavoro.ClientSize.Height

        CambiaMenu()

        ' The grid keeps a fixed 620 px width. frmCapitolatoElab is placed just to its right at
        ' the end of Load.
        FGrid1.Width = 620
        txtOggetto.Width = FGrid1.Width - Label1.Width + 2

        ' The default Oggetto is the third ¶ field of dProgetto. CompletaImpostazioni replaces it
        ' with the saved text when the Cliente's _Cap file has lines.
        txtOggetto.Text = dProgetto.Split("¶")(2)

        ' The folder searched for "NN_" option files by InserisceFile.
        ScriveVariabili(Application.StartupPath & "\Capitolato\01_TITOLO I - PARTE AMMINISTRATIVA")
        FissaOpzioni()

        CompletaImpostazioni()

        ' The amount column gets the font Fonte leaves in Fnt and right alignment.
        Fonte(0, 9, 1, 0, 0)
        FGrid1.Columns(FGrid1.ColumnCount - 1).DefaultCellStyle.Font = Fnt
        FGrid1.Columns(FGrid1.ColumnCount - 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        CenterToScreen()

        ' The session starts on the total amount cell, column 6 of row 0.
        FEdit.CellaGrigliaAttiva(6, 0)

        CreaOggetto(My.Forms.frmCapitolatoElab, Me, 0, 0, 0, 0, 0, "LTB", 1, 0)
        ' frmCapitolatoElab fills the client area right of the grid, at the grid's height. Its
        ' anchors let it grow with this form. SalvaElaborati reads its grid.
        My.Forms.frmCapitolatoElab.Location = New Point(FGrid1.Left + FGrid1.Width + 2, 0)
        My.Forms.frmCapitolatoElab.Size = New Size(ClientSize.Width - My.Forms.frmCapitolatoElab.Left - 4, FGrid1.Height)
        My.Forms.frmCapitolatoElab.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Right
    End Sub

    Private Sub frmGestioneCapitolato_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling the close keeps this form alive. Only the Sicurezza form goes, and the menu
        ' is rebuilt.
        If ChiamaSicurezza Then
            My.Forms.frmSicurezza.Close()
            ChiamaSicurezza = False
            CambiaMenu()
            e.Cancel = True
        Else
            ' Disposing the default instance makes the next My.Forms access create a new form, so
            ' Load runs again and rereads everything.
            MyBase.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' The RTF lists of the Lavorazioni Omogenee (Cliente_Gpp) and of the Categorie Generali
    ''' (Cliente_Ctg) that replace their markers in the Capitolato.
    ''' </summary>
    Private Sub LeggeGruppi(ByRef LavOmogenee As String, ByRef CategGenerali As String)
        ' Clearing FileTemp first means a missing file after each step shows that no list was
        ' written. LeggeLavorazioniOmogenee writes none when the Cliente has no _Gpp file, and the
        ' ByRef string then keeps its incoming value.
        If IO.File.Exists(FileTemp) Then IO.File.Delete(FileTemp)

        ' Comp is set before each CreaOggetto so the frmAssociazioni instance is built for that
        ' kind of grouping. The two kinds are read one after the other, each into FileTemp.
        Comp = "_Gpp"
        CreaOggetto(My.Forms.frmAssociazioni, Me, FMenu.Width, 0, Me.Width - FMenu.Width, Me.Height, 0, "R", 1, 0)
        LeggeLavorazioniOmogenee()
        ' Mono ignores Close on a hosted form while a modal form (the worksheet) is active: the
        ' next CreaOggetto would take this same instance, its _Gpp groups, as the _Ctg ones.
        My.Forms.frmAssociazioni.Dispose()

        If IO.File.Exists(FileTemp) Then
            LeggeScriveFile(FileTemp, LavOmogenee, "R", True, Nothing)
            IO.File.Delete(FileTemp)
        End If

        Comp = "_Ctg"
        CreaOggetto(My.Forms.frmAssociazioni, Me, FMenu.Width, 0, Me.Width - FMenu.Width, Me.Height, 0, "R", 1, 0)
        ' Only the _Ctg pass calls SalvaRaggruppamenti(0), before the categories are read.
        My.Forms.frmAssociazioni.SalvaRaggruppamenti(0)
        LeggeCategorieGenerali()

        My.Forms.frmAssociazioni.Dispose()
        ' Comp goes back to "computo" once both lists are read. ClicMenu sets _Gpp or _Ctg again
        ' before it opens frmAssociazioni.
        Comp = "computo"
        ' LeggeCategorieGenerali opens FileTemp for output unconditionally, so its list is
        ' normally there to read.
        If IO.File.Exists(FileTemp) Then
            LeggeScriveFile(FileTemp, CategGenerali, "R", True, Nothing)
            IO.File.Delete(FileTemp)
        End If
    End Sub

    Private Sub ScriveVariabili(ByVal D As String)
        ' Marker labels, in template order. Indexes 0–3 become the amount rows. Indexes 4 and 10
        ' become hidden rows holding RTF lists. Names starting "NN_" become article headings with
        ' option rows. Index 7 is the Elaborati di Progetto heading.
        Dim DescVariabili() As String = {"Importo complessivo dell'appalto",
                                         "Oneri della sicurezza non soggetti a ribasso",
                                         "Costo della Mano d'Opera non soggetto a ribasso",
                                         "Importo dei lavori soggetti a ribasso",
                                         "Lista delle Categorie Generali",
                                         "03_Modalità di stipulazione del contratto",
                                         "05_Documenti che fanno parte del contratto",
                                         "Elaborati di Progetto",
                                         "10_Termini per la realizzazione e l'ultimazione dei lavori",
                                         "12_Penali in caso di ritardo",
                                         "Lista delle Lavorazioni Omogenee"}

        ' TotC comes from PrimiRighi(5) and TotG from TotalGen(0), both through ConIncremento(…,
        ' True).
        TotC = ConIncremento(Val(PrimiRighi(5)), True)
        Dim TotG As Double = ConIncremento(TotalGen(0), True)

        Dim TotS As Double = TotalGen(2)
        Dim TotOp As Double = TotalGen(3)

        ' Safety and labour totals get the increment only when their SM mode is not "4". Mode "4"
        ' means a fixed amount, which ScriveCategorie reads from SM(0) and SM(3).
        If SM(2) <> "4" Then TotS = ConIncremento(TotS, True)
        If SM(5) <> "4" Then TotOp = ConIncremento(TotOp, True)

        Dim ValAp As Double = Val(CompattaMoneta(My.Forms.frmFoglioLavoro.ssTotLordo.Text))

        Dim Fl As String
        ' totM is TotG - TotC, round-tripped through Formatta and CompattaMoneta as the grid
        ' amounts are. For example, TotG 120000 and TotC 20000 give totM 100000.
        Fl = Formatta(TotG - TotC, "", "")
        totM = Val(CompattaMoneta(Fl))

        Dim LavOmogenee As String = ""
        Dim CategGenerali As String = ""
        ' The lists are read only after totM and TotC are set, because both list writers divide by
        ' them.
        LeggeGruppi(LavOmogenee, CategGenerali)

        Dim MonetaG = Formatta(TotG, "", "")
        Dim MonetaS = Formatta(TotS, "", "")
        Dim MonetaO = Formatta(TotOp, "", "")

        CompattaLire(MonetaG)
        CompattaLire(MonetaS)
        CompattaLire(MonetaO)
        ' The amount subject to ribasso. For example, 120000 - 3000 - 20000 = 97000, computed from
        ' the strings after CompattaLire so it matches the amounts shown.
        Dim TotL As Double = Val(MonetaG) - Val(MonetaS) - Val(MonetaO)

        Dim MonetaL = Formatta(TotL, "", "")

        CompattaLire(MonetaL)
        Fl = Application.StartupPath & "\Capitolato\01_TITOLO I - PARTE AMMINISTRATIVA\00_CAPITOLATO COMPLETO.rtf"
        LeggeScriveFile(Fl, Cpt, "R", True, Nothing)

        ' The template stores the ¥ delimiter as the RTF escape \'a5. Turning it back lets Split
        ' cut the text at every marker spot.
        Fl = Cpt.Replace("\'a5", "¥")
        Dim Frammenti() As String = Fl.Split("¥")

        Fl = Label1.Text
        ' Each ¥ in the template marks one spot, and the rebuild puts a ¥label¥ pair there. For a
        ' template A¥B¥…¥M of 13 fragments the result is A¥Label1¥B¥Importo complessivo
        ' dell'appalto¥C … L¥Lista delle Lavorazioni Omogenee¥M. The template needs at least 12
        ' fragments. StampaCapitolato finds each spot by "¥" & description & "¥".
        Fl = Frammenti(0) & "¥" & Fl & "¥"

        For I As Int16 = 0 To DescVariabili.Length - 1
            Fl &= Frammenti(I + 1) & "¥" & DescVariabili(I) & "¥"
        Next
        Fl &= Frammenti(Frammenti.Length - 1)
        Cpt = Fl

        ' Rows 0 to J are the four amount rows.
        Dim J As Int16 = 3


        For I As Int16 = 0 To J
            FGrid1.Rows.Add("")

            Select Case I
                Case 0
                    Fl = Formatta(Val(MonetaG), "", "")
                    FGrid1.Item(6, I).Value = Fl
                    Fl = SimbMon & Chr(160) & Fl
                    ' Diconsi rewrites the Moneta string in place. Its result is what follows
                    ' "diconsi" in column 5.
                    Diconsi(MonetaG, 1, 0, "")
                    Fl = MonetaG
                Case 1
                    Fl = Formatta(TotS, "", "")
                    FGrid1.Item(6, I).Value = Fl
                    Fl = SimbMon & Chr(160) & Fl
                    Diconsi(MonetaS, 1, 0, "")
                    Fl = MonetaS
                Case 2
                    Fl = Formatta(TotOp, "", "")
                    FGrid1.Item(6, I).Value = Fl
                    Fl = SimbMon & Chr(160) & Fl
                    Diconsi(MonetaO, 1, 0, "")
                    Fl = MonetaO
                Case 3
                    Fl = Formatta(Val(MonetaL), "", "")
                    FGrid1.Item(6, I).Value = Fl
                    Fl = SimbMon & Chr(160) & Fl
                    Diconsi(MonetaL, 1, 0, "")
                    Fl = MonetaL
            End Select
            FGrid1.Item(4, I).Value = DescVariabili(I)
            ' StampaCapitolato prints column 6 followed by this column 5 text, so a marker
            ' becomes, for example, "120.000,00\b0  (diconsi euro …)".
            FGrid1.Item(5, I).Value = " (diconsi " & LCase(Moneta) & " " & Fl & ")"
        Next

        ' Row 4 holds the Categorie Generali RTF in column 5 and stays hidden. ClicMenu rewrites
        ' this same row after the groups change.
        FGrid1.Rows.Add()
        FGrid1(4, J + 1).Value = DescVariabili(J + 1)
        FGrid1(5, J + 1).Value = CategGenerali
        FGrid1.Rows(J + 1).Visible = False

        ' From index 5 on, every label gets a row of its own. InserisceFile turns the "NN_" ones
        ' into an article heading with option rows appended below.
        For I As Int16 = J + 2 To DescVariabili.Length - 1
            FGrid1.Rows.Add("")
            Dim J1 As Int16 = FGrid1.RowCount - 1
            ' Index(0) records the heading row for I = 8 and Index(1) the one for I = 9.
            If I > 7 And I < 10 Then
                Index(I - 8) = J1

            End If

            Dim S As String = DescVariabili(I).Replace("¥", "")
            ' For a "NN_" label, InserisceFile fills the heading, adds the option and variable
            ' rows, moves J1 to the last of them and clears S, so the block below is skipped.
            InserisceFile(D, S, J1)

            If S <> "" Then
                FGrid1(4, J1).Value = S
                ' The Elaborati heading carries a no-break space in columns 4 and 5.
                ' StampaCapitolato treats a column 5 equal to Chr(160) as the cue to build the
                ' list in ElaboratiDiProgetto.
                If I = 7 Then
                    FGrid1(4, J1).Value = S & Chr(160)
                    Fonte(3, 10, 1, 0, 0)
                    FGrid1(4, J1).Style.Font = Fnt
                    FGrid1(4, J1).Style.ForeColor = Color.Blue
                    FGrid1(4, J1).Style.Alignment = DataGridViewContentAlignment.TopLeft
                    FGrid1.Rows(J1).DefaultCellStyle.BackColor = FGrid1.GridColor
                    FGrid1.Rows(J1).Height = 22
                    RighiNo = ";," & J1.ToString & ","
                    S = Chr(160)
                End If
                ' The Lavorazioni Omogenee RTF goes into the hidden last row. ClicMenu later finds
                ' it as RowCount - 1.
                If I = 10 Then
                    S = LavOmogenee
                    FGrid1.Rows(J1).Visible = False
                End If

                If J1 >= 0 Then FGrid1(5, J1).Value = S
            End If
        Next
    End Sub

    ''' <summary>
    ''' Ticks the contract-type options from the amounts and copies each chosen option's file text
    ''' into its article heading's column 5. Only rows above "Elaborati di Progetto" are scanned.
    ''' For example, totM 80000, TotC 0 and no offertaPrezzi pick "contratto stipulato a misura" and
    ''' "con ribasso unico percentuale e contratto sotto soglia", since 80000 is below 5000000.
    ''' </summary>
    Private Sub FissaOpzioni()
        Dim Tt As String
        Dim R, NRigaTit, Y As Int16, Obj As Object

        For Y = 0 To FGrid1.RowCount - 1
            Obj = FGrid1.Item(1, Y).Value
            ' NRigaTit follows the latest heading row, where column 1 holds a number, so a chosen
            ' option reports to the article above it.
            If Val(Obj) > 0 Then NRigaTit = Y

            Tt = FGrid1.Item(4, Y).Value
            R = -1

            If Tt.StartsWith("Elaborati di Progetto") Then Exit For

            Select Case LCase(Tt)
                Case "contratto stipulato a misura"
                    If totM > 0 And TotC = 0 Then R = Y
                Case "contratto stipulato a corpo"
                    If totM = 0 And TotC > 0 Then R = Y
                Case "contratto stipulato a misura e a corpo"
                    If totM > 0 And TotC > 0 Then R = Y
                Case "con ribasso unico percentuale e contratto sotto soglia"
                    If Not offertaPrezzi And totM + TotC < 5000000 Then R = Y
                Case "con ribasso unico percentuale e contratto sopra soglia"
                    If Not offertaPrezzi And totM + TotC >= 5000000 Then R = Y
                Case "con offerta a prezzi unitari e contratto sotto soglia"
                    If offertaPrezzi And totM + TotC < 5000000 Then R = Y
                Case "con offerta a prezzi unitari e contratto sopra soglia"
                    If offertaPrezzi And totM + TotC >= 5000000 Then R = Y
            End Select

            If R >= 0 Then
                FGrid1(1, R).Value = "X"
                ' Tt is reused. The option's description is replaced by the text of its file
                ' before being stored on the heading.
                LeggeScriveFile(FGrid1(3, R).Value, Tt, "R", True, Nothing)
                FGrid1(5, NRigaTit).Value = Tt
            End If
        Next
    End Sub

    Private Sub CompletaImpostazioni()
        Dim It As String, Trovato As Boolean
        Dim Stringa() As String, xStr() As String, Elaborati As String
        Dim J, K, Y, NRighe As Int16, NomeFile As String, WordElab() As String = {}

        NomeFile = Cliente & "_Cap"
        J = -1

        'Carica la riga degli elaborati di progetto
        NomeFile = Cliente & "_Cap"
        Stringa = LeggeScriveFile(NomeFile, It, "R", True, Nothing)
        ' With no lines returned nothing has been saved yet, so the ticks made by FissaOpzioni
        ' stand.
        If Stringa.Length = 0 Then Exit Sub
        ' Blank lines keep their place: an empty Elaborati list or Oggetto is a line of its own.
        Stringa = It.Replace(vbCr, "").Split(vbLf)

        If Stringa(0).Contains("¥") Then lstElaborati = Stringa(0)

        txtOggetto.Text = Stringa(1)
        NRighe = Stringa.Length - 1
        For Y = 2 To NRighe
            If Not Stringa(Y).Contains(Chr(9)) Then Continue For

            xStr = Stringa(Y).Split(Chr(9))
            ' A line whose description starts "elaborati di progetto" carries the list itself in
            ' its description field, with Chr(1) and Chr(4) standing for ¶ and ¥.
            If xStr(1).StartsWith("elaborati di progetto") Then

                J += 1
                Stringa(Y) = Stringa(Y).Trim
                ReDim Preserve WordElab(J)

                WordElab(0) = Stringa(Y).Split(Chr(9))(1).Trim
                WordElab(0) = WordElab(0).Replace(Chr(1), "¶")
                WordElab(0) = WordElab(0).Replace(Chr(4), "¥")

                If WordElab(0).EndsWith("¶") Then
                    WordElab(0) = WordElab(0).Substring(0, WordElab(0).Length - 1)
                    WordElab(0) = WordElab(0).Trim
                End If

                lstElaborati = WordElab(0)
            End If

            ' Only ticked lines start a code. Untagged value lines are taken by the inner loop
            ' below.
            If xStr(0) <> "X" Then Continue For

            NomeFile = xStr(1)
            ' Both spellings of "economicamente" map to the same Case, because saved descriptions
            ' are lower case and must match these texts exactly.
            NomeFile = NomeFile.Replace("economicamene", "economicamente")

            Select Case NomeFile
                Case "per offerta solo economica (solo ribasso)"
                    NomeFile = "10/a"
                Case "per offerta solo economica (solo ribasso) con scadenze intermedie"
                    NomeFile = "10/b"
                Case "per offerta economicamente più vantaggiosa comprendente il tempo"
                    NomeFile = "10/c"
                Case "per offerta economicamente più vantaggiosa comprendente il tempo con scadenze intermedie"
                    NomeFile = "10/d"
                Case "per penale espressa in ‘per mille’"
                    NomeFile = "12/a"
                Case "per penale espressa in‘per mille’ con scadenze intermedie"
                    NomeFile = "12/b"
                Case "per penale espressa in euro"
                    NomeFile = "12/c"
                Case "per penale espressa in euro con scadenze intermedie"
                    NomeFile = "12/d"
                Case Else
                    Continue For
            End Select

            ' Appends the value field of each following line until the next ticked line or the end
            ' of the file. Y moves so the outer loop resumes at the line that stopped the run. For
            ' example, "X per penale espressa in euro", then values 10 and 500, gives
            ' "12/c/10/500".
            For K = Y + 1 To Stringa.Length
                If K = Stringa.Length Then
                    Y = K
                    Exit For
                End If
                xStr = Stringa(K).Split(Chr(9))
                If xStr(0) = "X" Then
                    Y = K - 1
                    Exit For
                End If

                NomeFile &= "/" & xStr(2)
            Next

            J += 1
            ReDim Preserve WordElab(J)
            WordElab(J) = NomeFile
        Next

        ' The search starts at row 14 for the Elaborati heading, hides it, and starts the option
        ' search on the row after it.
        For Y = 14 To FGrid1.RowCount - 1
            NomeFile = FGrid1.Item(4, Y).Value
            If NomeFile.StartsWith("Elaborati") Then
                FGrid1.Rows(Y).Visible = False
                J = Y + 1
                Exit For
            End If
        Next
        For I As Int16 = 0 To WordElab.Length - 1
            For Y = J To FGrid1.RowCount - 1
                NomeFile = FGrid1.Item(1, Y).Value
                If NomeFile = "" Then Continue For
                ' Val reads only the leading digits, so the code "10/a/…" matches a heading whose
                ' column 1 is "10".
                If Val(NomeFile) = Val(WordElab(I)) Then
                    Stringa = WordElab(I).Split("/")

                    For Z As Int16 = Y + 1 To FGrid1.RowCount - 1

                        ' The option row is the one below the heading whose letter in column 2
                        ' equals the code's second part.
                        If FGrid1.Item(2, Z).Value = Stringa(1) Then
                            LeggeScriveFile(FGrid1.Item(3, Z).Value, NomeFile, "R", True, Nothing)
                            FGrid1.Item(5, Y).Value = NomeFile
                            FGrid1.Item(1, Z).Value = "X"
                            K = 0

                            ' The variable rows sit straight after their option row, in the order
                            ' VariabiliFile added them. The saved values fill them in that order
                            ' and make them visible.
                            For W As Int16 = 2 To Stringa.Length - 1
                                K += 1
                                FGrid1.Rows(Z + K).Visible = True
                                FGrid1.Item(6, Z + K).Value = Stringa(W)
                                J += 1
                            Next

                            Exit For
                        End If
                    Next
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the side menu. In read-only mode the SALVA and ANNULLA entries are replaced with
    ''' "?".
    ''' </summary>
    Private Sub CambiaMenu()
        FMenu.AzzeraMenu(Nothing)
        Dim Mn() As String = {"C H I U D I|30", "[btn9]S A L V A",
                  "[btn9]ANNULLA MODIFICHE",
                  ".Sicurezza e¶Mano d'Opera|35",
                  "..[9/§]Raggruppamenti Voci di Computo per:|40",
                  "-Lavorazioni Omogenee",
                  ".-Categorie Generali",
                  "..STAMPA Capitolato|35", ".."}
        If SoloLettura Or NoModifiche Then
            Mn(1) = "?"
            Mn(2) = "?"
        End If

        CreaOggetto(FMenu, Me, 0, 0, 150, ClientSize.Height, 0, "LTB", 1, 0)
        FMenu.CreaListaMenu(Mn, 0)
        ' A value typed in the grid enables SALVA and ANNULLA, as a ticked option does.
        FEdit.btnSalva = FMenu.lbSalva : FEdit.btnAnnulla = FMenu.lbAnnulla

        ' Every menu control routes its Click to ClicMenu, which tells the entries apart by their
        ' text.
        For Each Ctrl As Control In FMenu.Controls
            AddHandler Ctrl.Click, AddressOf ClicMenu
        Next
    End Sub

    Public Sub ClicMenu(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Controls tagged "/" and yellow ones do nothing.
        If sender.tag = "/" Or CType(sender.BackColor, Color) = Color.Yellow Then Exit Sub

        Dim Mn As String = formMenu.txtMenu(sender, -1, "")

        Dim Ft As Form = Nothing

        If Mn = "salva" Or Mn.StartsWith("annulla") Then
            SalvaAnnulla(Mn)

        ElseIf Mn = "chiudi" Or Mn.StartsWith("menu") Then
            Close()

        ElseIf Mn.StartsWith("sic") Then
            frmDatiGenerali.Index = 2

            My.Forms.frmSicurezza.SicSoloLettura = True
            frmDatiGenerali.ShowDialog()

        ElseIf Mn.StartsWith("lavorazioni") Or Mn.StartsWith("categorie") Then
            ' Categorie Generali needs the CategorieSOA file in the Capitolato folder. Without it
            ' the procedure stops with a message.
            If Mn.StartsWith("c") Then
                If Not IO.File.Exists(Application.StartupPath & "\Capitolato\CategorieSOA") Then
                    MsgBox("Impossibile attivare questa Procedura perchè il file che contiene la lista delle Categorie Generali non esiste")
                    Exit Sub
                Else
                    Comp = "_Ctg"
                End If
            End If
            If Mn.StartsWith("l") Then Comp = "_Gpp"
            ' Load gives frmAssociazioni this form's bounds too, but under Mono a size set while
            ' the dialog's window is being mapped is not kept.
            My.Forms.frmAssociazioni.Bounds = Bounds
            My.Forms.frmAssociazioni.ShowDialog()
            ' The groups saved there replace the lists read when the Capitolato opened: row 4 holds
            ' the Categorie Generali, the last row the Lavorazioni Omogenee (ScriveVariabili).
            Dim LavOmogenee As String = "", CategGenerali As String = ""
            LeggeGruppi(LavOmogenee, CategGenerali)
            FGrid1(5, 4).Value = CategGenerali : FGrid1(5, FGrid1.RowCount - 1).Value = LavOmogenee

        ElseIf Mn.StartsWith("stampa") Then
            Dim Fl As String = Application.StartupPath & "\Capitolato\CategorieSOA"
            If Not IO.File.Exists(Fl) Then
                Fl = "La procedura per la gestione del Capitolato non può essere attivata perchè il file " & Fl
                MsgBox(Fl & " contenente la lista delle categorie, non è stato trovato." & vbCr &
                       "Per caricarlo occorre reinstallare il Programma.")
            Else
                StampaCapitolato()
            End If
        Else
            CreaOggetto(Ft, Me, -32768, 0, Me.Width - FMenu.Width, Me.Height, 0, "R", 1, 0)
            If Ft Is My.Forms.m_frmSicurezza Then Ft.Left = FMenu.Width
        End If
    End Sub

    ''' <summary>
    ''' Requires one ticked option per article first. Then it copies Cpt, replaces every ¥marker¥ a
    ''' grid row can fill, writes the RTF to the file AprePerWord opened and hands the path under
    ''' AttiDefinitivi to SalvaComeDOC.
    ''' </summary>
    Private Sub StampaCapitolato()
        Dim G As DataGridView = FGrid1, ArtOK As String = ""

        ControlloOpzioni(G, ArtOK)
        If ArtOK = "annulla" Then Exit Sub

        Dim Dtt As String, Te, Stmp() As String, J As Int16, ieo As Int16
        Dim Fl As Int16, Pos As Int32

        Fl = FreeFile()

        My.Forms.frmOpzioniStampe.AprePerWord(Fl)
        If Fl = -1 Then Exit Sub

        Dtt = Cpt
        ArtOK = "¥" & Label1.Text & "¥"
        ' The first marker, ¥Label1.Text¥, takes the Oggetto text.
        Dtt = Dtt.Replace(ArtOK, txtOggetto.Text)

        Dim RighiVisibili As String = "", Importo As String = ""

        For Ie As Int16 = 0 To G.RowCount - 1
            Te = G.Item(5, Ie).Value
            Dim ImpPer As String = ""

            ' The Elaborati heading: its marker text comes from ElaboratiDiProgetto. Trim also
            ' drops the trailing no-break space, so the marker read is "¥Elaborati di Progetto¥".
            If Te = Chr(160) Then
                ElaboratiDiProgetto(Te, Ie)
                ArtOK = G.Item(4, Ie).Value.Trim
            Else
                ' Rows with a column 6 value, the amounts and the typed variables, print that
                ' value with any column 5 text after it.
                If G.Item(6, Ie).Value <> "" Then
                    ImpPer = Te
                    Te = G.Item(6, Ie).Value
                End If

                ArtOK = G.Item(4, Ie).Value

                ' An article heading only remembers its marker, for example "¥10_Termini per la
                ' realizzazione e l'ultimazione dei lavori¥", and its column 5 text. The ticked
                ' option row below then does the replacement.
                If Val(G.Item(1, Ie).Value) > 0 Then
                    RighiVisibili = G.Item(1, Ie).Value + "_" + ArtOK
                    ArtOK = ""
                    Importo = Te
                End If

                If G.Item(1, Ie).Value = "X" Then
                    ArtOK = RighiVisibili
                    Te = Importo
                End If

                ' Hidden variable rows belong to unticked options, and unticked option rows have a
                ' letter but no tick. Neither yields a marker.
                If InStr(ArtOK, Chr(160)) > 0 And Not G.Rows(Ie).Visible Then ArtOK = ""
                If G.Item(1, Ie).Value = "" And G.Item(2, Ie).Value <> "" Then ArtOK = ""
            End If

            If ArtOK <> "" Then ArtOK = "¥" & ArtOK & "¥"

            If ArtOK.Contains(Chr(160)) Then ArtOK = ArtOK.Split(Chr(160))(0) & "¥"
            Pos = InStr(Dtt, ArtOK)

            ' With lstElaborati empty, Te is still Chr(160) and the Elaborati marker is replaced
            ' by just "\b0 ".
            If (ArtOK <> "" And Te <> "") Or Te = Chr(160) Then Dtt = Dtt.Replace(ArtOK, Te.Replace(Chr(160), "") & "\b0 " & ImpPer)
        Next
        PrintLine(Fl, Dtt)
        FileClose(Fl)
        ArtOK = DirClient(Cliente) & "AttiDefinitivi\Capitolato.Rtf"
        SalvaComeDOC(ArtOK)
    End Sub

    ''' <summary>
    ''' Checks each article heading for a ticked option before the group ends. The group ends at a
    ''' row without a no-break space that has no letter or is the last row. On the first article
    ''' with none, A becomes "annulla" and a message names that article.
    ''' </summary>
    Private Sub ControlloOpzioni(ByVal G As DataGridView, ByRef A As String)
        Dim SelRows As Boolean, I, NRowA3, J As Int16

        For I = 0 To G.RowCount - 1
            NRowA3 = Val(G.Item(1, I).Value)
            SelRows = False

            If NRowA3 > 0 Then
                A = G.Item(4, I).Value
                For J = I + 1 To G.RowCount - 1
                    If G.Item(1, J).Value = "X" Then
                        SelRows = True
                        Exit For
                    ElseIf InStr(G.Item(4, J).Value, Chr(160)) = 0 Then
                        If J = G.RowCount - 1 Or G.Item(2, J).Value = "" Then Exit For
                    End If
                Next
                ' The scan resumes after the row that ended the group, so each article is checked
                ' once.
                I = J
                If Not SelRows Then
                    Dim P As String = "Prima della stampa occorre selezionare una delle opzioni relative a:" & vbCr
                    P &= "Art. " & Format(NRowA3, "") & " - " & A & vbCr
                    P &= "ed eventuali altre mancanti"

                    MsgBox(P)
                    A = "annulla"
                    Exit For
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Turns lstElaborati, refreshed from frmCapitolatoElab by SalvaElaborati, into numbered RTF
    ''' paragraphs in B. An empty list leaves B unchanged.
    ''' </summary>
    Private Sub ElaboratiDiProgetto(ByRef B As String, ByRef J As Int16)
        Dim Y As Int16, Ix As String, I As Int16, xStr() As String

        SalvaElaborati()

        Ix = lstElaborati

        If Ix = "" Then Exit Sub

        Dim UnoZ() As String = Ix.Split("¶")

        B = ""
        I = 0

        For Y = 0 To UnoZ.Length - 1
            UnoZ(Y) = UnoZ(Y).Trim
            xStr = UnoZ(Y).Split("¥")
            I += 1

            ' An entry with a second or third field gets a 1260-twip hanging indent with tab stops
            ' for all three fields. For example, "Relazione¥A1¥pdf" gives "1.\tab Relazione\tab
            ' A1\tab pdf". An entry with only a first field gets a shorter indent and just its
            ' number and name.
            If xStr(1) <> "" Or xStr(2) <> "" Then
                B &= "\pard\f1\qj\fi-1260\li1980\tx1080\tx1620\tx1980 "
                B &= "\b0 " & I.ToString & ".\tab " & xStr(0) & "\tab " & xStr(1) & "\tab " & xStr(2) & "\par "

            Else
                B &= "\pard\f1\qj\fi-350\li1080\tx1080 "
                B &= "\b0 " & I.ToString & ".\tab " & xStr(0) & "\par "
            End If
        Next
    End Sub

    ''' <summary>
    ''' For a label like "10_Termini…", the row becomes an article heading with "10" in column 1.
    ''' Each file in D whose name starts with the same three characters adds an option row, and each
    ''' ¥name¥ in that file adds a hidden variable row. R ends on the last row added, and F is
    ''' cleared so ScriveVariabili writes nothing more.
    ''' </summary>
    Private Sub InserisceFile(ByVal D As String, ByRef F As String, ByRef R As Int16)
        Dim Tt, NomeFile As String
        Dim NomeF, J As String, Estensione As String
        Dim OldFont As Font

        Estensione = F.Substring(0, 3)
        ' Labels without "_" as the third character are plain rows and are left to the caller.
        If Not Estensione.EndsWith("_") Then Exit Sub

        FGrid1.Item(1, R).Value = Estensione.Substring(0, 2)
        FGrid1.Item(4, R).Value = F.Substring(3)

        FGrid1.Rows(R).DefaultCellStyle.ForeColor = Color.Red

        Fonte(0, 10, 1, 0, 0)
        FGrid1.Rows(R).DefaultCellStyle.Font = Fnt
        ' An 18-px row draws no text in that font under Mono; the Elaborati row is 22 px too.
        FGrid1.Rows(R).Height = 22

        For Each foundFile As String In My.Computer.FileSystem.GetFiles(D)
            NomeF = foundFile
            J = IO.Path.GetFileName(NomeF)
            If J.Substring(0, 3) = Estensione Then
                FGrid1.Rows.Add("")
                R = FGrid1.RowCount - 1
                Dim K As Int16 = J.IndexOf("^")
                FGrid1.Item(3, R).Value = NomeF
                ' The part between the prefix and "^" is the option letter. For example, "10_a^per
                ' offerta solo economica (solo ribasso).txt" gives letter "a" and, without ".txt",
                ' that description.
                If K > -1 Then
                    FGrid1.Item(2, R).Value = J.Substring(3, K - 3)
                    J = J.Substring(K + 1)
                End If
                If J.TrimEnd().EndsWith(".txt") Then J = J.Substring(0, J.Length - 4)
                FGrid1.Item(4, R).Value = J

                Fonte(0, 8, 1, 0, 0)
                FGrid1.Item(1, R).Style.Font = Fnt
                FGrid1.Item(1, R).Style.BackColor = Color.Yellow

                J = FileText(FGrid1.Item(3, R).Value, "")

                VariabiliFile(J)
            End If
        Next
        F = ""
    End Sub

    ''' <summary>
    ''' Each ¥name¥ pair in the text adds a hidden row whose description is the name plus a no-break
    ''' space. That space marks variable rows for printing, selection and saving. After a name the
    ''' closing ¥ and the next character are skipped: "entro ¥giorni¥ dalla" adds "giorni" and
    ''' resumes at "dalla".
    ''' </summary>
    Private Sub VariabiliFile(ByVal F As String)
        Dim I As Int32 = 1, J As Int16, K As String
        Do While I <> -1
            I = F.IndexOf("¥")
            If I = -1 Then Exit Sub
            F = F.Substring(I + 1)
            I = F.IndexOf("¥")
            If I = -1 Then Exit Sub
            K = F.Substring(0, I)
            F = F.Substring(I + 2)

            FGrid1.Rows.Add("")
            J = FGrid1.RowCount - 1
            FGrid1.Item(4, J).Value = K & Chr(160)
            FGrid1.Item(4, J).Style.BackColor = Color.LawnGreen
            FGrid1.Item(6, J).Style.BackColor = Color.LawnGreen
            FGrid1.Rows(J).Visible = False
        Loop
    End Sub

    ''' <summary>
    ''' Moves the tick of an article to option row R. It clears the earlier tick in the same group,
    ''' shows R's variable rows, and stores R's file text on the heading. For the mixed contract,
    ''' 01_MISURA, 02_CORPO and 03_TOTALE in the text become the amounts. For example, totM 80000
    ''' and TotC 20000 give 100000 for the total.
    ''' </summary>
    Private Sub SelezionaOpzione(ByVal R As Int16)
        Dim Fl As String, Tt As String, NRiga As Int16, NRowA3, I, J, Y As Int16

        For I = R - 1 To 0 Step -1
            If Val(FGrid1.Item(1, I).Value) > 0 Then
                NRowA3 = I
                Exit For
            End If
        Next
        For I = NRowA3 + 1 To FGrid1.RowCount - 1
            If FGrid1.Item(2, I).Value = "" And FGrid1.Rows(I).Visible Then Exit For

            If FGrid1.Item(1, I).Value = "X" Then
                FGrid1.Item(1, I).Value = ""
                For J = I + 1 To FGrid1.RowCount - 1
                    If FGrid1.Item(4, J).Value.ToString.Contains(Chr(160)) Then Exit For

                    FGrid1.Rows(J).Visible = False
                Next


                Exit For
            End If
        Next

        For I = R + 1 To FGrid1.RowCount - 1
            If Not FGrid1.Item(4, I).Value.ToString.Contains(Chr(160)) Then Exit For
            FGrid1.Rows(I).Visible = True
        Next

        Fl = FileText(FGrid1.Item(3, R).Value, "")

        Tt = FGrid1.Item(4, R).Value

        If LCase(Tt) = "contratto stipulato a misura e a corpo" Then
            Fl = Replace(Fl, "01_MISURA", Formatta(totM, "", ""))
            Fl = Replace(Fl, "02_CORPO", Formatta(TotC, "", ""))
            Fl = Replace(Fl, "03_TOTALE", Formatta(totM + TotC, "", ""))

        End If

        FGrid1.Item(1, R).Value = "X"
        FGrid1.Item(5, NRowA3).Value = Fl
    End Sub

    ''' <summary>
    ''' "a…" only asks for confirmation, and No leaves everything as it is. Any other value saves
    ''' and disables both buttons until the next change enables them.
    ''' </summary>
    Public Sub SalvaAnnulla(Optional ByVal T As String = "s")
        If T.StartsWith("a") Then
            If MsgBox("Confermi l'annullamento di tutte le modifiche sin qui eseguite a partire dall'ultimo salvataggio?", vbYesNo) = vbNo Then Exit Sub
        Else
            SalvaCapitolato()
            FMenu.lbSalva.Enabled = False
            FMenu.lbAnnulla.Enabled = False
        End If
    End Sub

    Private Sub txtCapitolato_Click(sender As Object, e As EventArgs)
        lbSalva.Enabled = True
    End Sub

    Private Sub FGrid1_CellMouseMove(sender As Object, e As DataGridViewCellMouseEventArgs) Handles FGrid1.CellMouseMove
        Dim Str As String
        FGrid1.Cursor = Cursors.Default

        Str = FGrid1.Item(4, e.RowIndex).Value
        If Str Is Nothing Then Str = ""
        ' The hand cursor marks the Elaborati row, which opens frmCapitolatoElab on click.
        If Str.StartsWith("Elaborati") Then FGrid1.Cursor = Cursors.Hand

    End Sub

    Private Sub FGrid1_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles FGrid1.CellMouseUp
        Dim Q, J, NRow, Y, K As Int16, Str As String

        ' Selection colours are copied from the clicked cell, so selecting shows no highlight over
        ' the colour-coded rows.
        FGrid1.DefaultCellStyle.SelectionBackColor = FGrid1.Item(e.ColumnIndex, e.RowIndex).InheritedStyle.BackColor
        FGrid1.DefaultCellStyle.SelectionForeColor = FGrid1.Item(e.ColumnIndex, e.RowIndex).InheritedStyle.ForeColor

        J = e.ColumnIndex
        NRow = e.RowIndex

        Str = FGrid1.Item(4, NRow).Value
        Str = Str.Trim

        ' Clicking the Elaborati row opens the list editor modally and then moves to column 6 of
        ' the next row, so the tick logic below is skipped.
        If Str = "Elaborati di Progetto" Then
            My.Forms.frmCapitolatoElab.ShowDialog()
            NRow += 1
            J = 6
        End If
        Select Case J
            Case 1
                ' Contract-type options are skipped here because FissaOpzioni picks them. So are
                ' rows already ticked or numbered, and rows with neither tick nor letter (variable
                ' and amount rows).
                If Str.StartsWith("Contratto") Then GoTo NonProcede
                If FGrid1.Item(1, NRow).Value <> "" Or Str = "Elaborati di Progetto" Then GoTo NonProcede
                If FGrid1.Item(1, NRow).Value = "" And FGrid1.Item(2, NRow).Value = "" Then GoTo NonProcede

                For Y = NRow - 1 To 0 Step -1
                    If Val(FGrid1.Item(1, Y).Value) > 0 Then
                        Q = Y
                        Exit For
                    End If
                Next

                ' The group ends at the first visible row without a letter. Inside it the earlier
                ' tick is cleared and its variable rows are hidden.
                For Y = Q + 1 To FGrid1.RowCount - 1
                    If FGrid1.Item(2, Y).Value = "" And FGrid1.Rows(Y).Visible Then Exit For

                    If FGrid1.Item(1, Y).Value = "X" Then
                        FGrid1.Item(1, Y).Value = ""
                        For K = Y + 1 To FGrid1.RowCount - 1
                            Str = FGrid1.Item(4, K).Value
                            If Str = Nothing Then Str = ""
                            If Not Str.Contains(Chr(160)) Or Str.StartsWith("Elaborati di Progetto") Then Exit For

                            FGrid1.Rows(K).Visible = False
                        Next


                        Exit For
                    End If
                Next

                For K = NRow + 1 To FGrid1.RowCount - 1
                    Str = FGrid1.Item(4, K).Value
                    If Str = Nothing Then Str = ""
                    If Not Str.Contains(Chr(160)) Then Exit For
                    FGrid1.Rows(K).Visible = True
                Next

                ' Str is reused to receive the option file's text, which becomes the heading's
                ' column 5 and later replaces its marker in print.
                LeggeScriveFile(FGrid1.Item(3, NRow).Value, Str, "R", True, Nothing)

                FGrid1.Item(1, NRow).Value = "X"
                FGrid1.Item(5, Q).Value = Str
                If FMenu.lbSalva IsNot Nothing Then FMenu.lbSalva.Enabled = True : FMenu.lbAnnulla.Enabled = True
        End Select

NonProcede:
        FEdit.CellaGrigliaAttiva(J, NRow)
    End Sub

    ''' <summary>
    ''' Picks the edit format FEdit applies to cell (C, R) and makes that cell current. Negative
    ''' columns are ignored. Variable rows under the article at Index(0) get one format. Under
    ''' Index(1) the format depends on the nearest option letter above: "a" or "b" select one and
    ''' "c" or "d" another, matching the 12/a–12/d codes of CompletaImpostazioni. Read-only mode
    ''' forces the default for all cells.
    ''' </summary>
    Private Sub GestioneCelle(ByVal C As Int16, ByVal R As Int16)
        Dim Y As Int16, H As String
        Dim ColProtette() As Int16 = {FGrid1.ColumnCount - 1, FGrid1.ColumnCount - 1, FGrid1.ColumnCount - 1}
        Dim Vano1, Vano2 As String, CR, J As Int16

        Vano1 = "" : Vano2 = ""

        H = "1;0;¨¨¨¨¨;0;1"

        CR = FGrid1.CurrentCell.ColumnIndex
        J = FGrid1.CurrentCell.RowIndex

        If C < 0 Then Exit Sub


        If R > Index(0) And R < Index(1) And FGrid1.Item(2, R).Value = "" Then
            H = "0;0;n¨4¨¨¨¨;0"
        End If

        If R > Index(1) Then
            If FGrid1.Item(2, R).Value = "" Then
                For Y = R To Index(1) Step -1
                    If FGrid1.Item(2, Y).Value = "b" Or FGrid1.Item(2, Y).Value = "a" Then
                        H = "1;0;6¨2.2¨2¨.;0"
                        Exit For
                    ElseIf FGrid1.Item(2, Y).Value = "d" Or FGrid1.Item(2, Y).Value = "c" Then
                        H = "1;0;14¨11.2¨2¨,;0"
                        Exit For
                    End If
                Next
            End If
        End If

        If SoloLettura Or NoModifiche Then H = "1;0;¨¨¨¨¨;0;1"

        ' RighiNo goes to FEdit.CelleDaSaltare with the last column index in ColProtette.
        FEdit.CelleDaSaltare(ColProtette) = RighiNo
        FEdit.DefDatiCella(False) = H

        FGrid1.CurrentCell = FGrid1(C, R)
    End Sub

    ''' <summary>
    ''' Writes the Lavorazioni Omogenee as RTF into FileTemp. It writes a "LAVORI A MISURA" table
    ''' from frmGestioneGruppi's groups, then a "LAVORI A CORPO" table when TotC &gt; 0. Without the
    ''' Cliente's _Gpp file nothing is written, and LeggeGruppi then finds no FileTemp.
    ''' </summary>
    Private Sub LeggeLavorazioniOmogenee()
        Dim It As String, NomeFile As String, Fl As String

        NomeFile = Cliente & "_Gpp"
        If Not IO.File.Exists(NomeFile) Then Exit Sub

        Dim Js, Css, MyGrd, N As Int16

        Js = FreeFile()
        FileOpen(Js, FileTemp, OpenMode.Output)

        PrintLine(Js, "\pard\plain\ql\f1\fs18\li0\ri0\widctlpar\tx360\faauto\rin0\lin0\itap0\lang1040\langfe1033\cgrid\langnp1040\langfenp1033")

        Dim A3 As String = "a) ", T As String = "LAVORI A MISURA", A4 As String = "Descrizione delle Lavorazioni"
        Dim A5 As String = "Importo complessivo di ogni lavorazione appaltata", A6 As String = "Sommano i Lavori a Misura"

        PrintLine(Js, "{\par\b\tab\f1\fs22 " & A3 & T & "\par }")
        StampaLista(Js, A4, A5, 720)

        Dim TotCategoria As Double
        Dim AppG As DataGridView = My.Forms.frmGestioneGruppi.FGrid1

        For N = 0 To AppG.RowCount - 1
            It = AppG.Item(3, N).Value
            Fl = AppG.Item(4, N).Value

            ' Groups with an empty column 4 are left out. Each remaining row is "number TAB
            ' description TAB amount TAB incidences" for ScriveCategorie.
            If Fl = "" Then Continue For

            Dim xStr As String = (N + 1).ToString + Chr(9) + AppG.Item(1, N).Value + Chr(9) + It + Chr(9) + Fl
            TotCategoria += Val(CompattaMoneta(It))

            ScriveCategorie(Js, xStr, 720)
        Next

        Dim Aa, Cc, Py As String
        Aa = "" : Cc = "" : Py = ""


        ' A gap of more than 1 between totM and the listed groups becomes a row for unassociated
        ' items. The test also keeps totM non-zero for the division. For example, totM 100000 and
        ' groups 90000 give 10000 and "10.000", with a dot forced whatever the locale.
        If totM - TotCategoria > 1 Then
            Cc = "per voci di computo non associate"
            Py = Replace(Format((totM - TotCategoria) / totM * 100, "0.000"), ",", ".")

            Fl = Formatta(totM - TotCategoria, "", "")
            PrintLine(Js, "{\ql " & Aa & "\cell }")
            PrintLine(Js, "{\qr " & Cc & "\cell }")
            PrintLine(Js, "{\qc " & Py & "\cell }")
            PrintLine(Js, "{\qr " & Fl & "\cell\row }")
        End If


        ChiudeTabella(Js, A6, 1)

        If TotC > 0 Then
            LeggeLavorazioniCorpo(Js)
        End If

        FileClose(Js)
    End Sub

    ''' <summary>
    ''' Writes the Categorie Generali as RTF into FileTemp. The largest amount is the prevalente
    ''' category (arr row 0) and gets no other row. Others go to rows 1 and 2 (scorporabili) or row
    ''' 3 (minor ones, listed under the prevalente). In every row, column 0 set to -1 means the row
    ''' is empty and prints NESSUNA.
    ''' </summary>
    Private Sub LeggeCategorieGenerali()
        Dim Sys As DataGridView = My.Forms.frmGestioneGruppi.FGrid1

        Dim CategoriaC As String, StrAggr As String, StrU As String
        Dim Lavorazioni(-1) As String, NRows As Int16 = 0, R, A, cr, J, r1, EvProp As Int16
        Dim SysU, Importo, Incidenze As String, N, Nd As Int32, PosCatPrev, FileSic As Int16
        Dim Cc, Py, Aa, Aman, NT As String
        Dim LavTitoli = ",OS2A,OS2B,OS3,OS4,OS5,OS8,OS10,OS11,OS12A,OS13,OS14,OS18A,OS18B,OS20A,OS20B,OS21,OS24,OS25,OS28,OS30,OS33,OS30,OS34,OS35,"
        Dim Divieto = ",OG11,OS2A,OS2B,OS4,OS11,OS12A,OS13,OS14,OS18A,OS18B,OS21,OS25,OS30,OS32,"
        Dim [NoT] As String = ""
        Dim P2, P3, ProlS, MaxImp As Double, arr(3, 100) As Int16, mss As Boolean

        ' Lavorazioni(0) stays empty, and groups fill from index 1. Column 1 "OG1 - Edifici
        ' civili" gives code "OG1 " and description "Edifici civili", and underscores are dropped
        ' from the code.
        For R = 0 To Sys.RowCount - 1
            SysU = Sys.Item(1, R).Value : StrAggr = ""
            Cc = Sys.Item(4, R).Value

            If Cc = "" Then Continue For

            NRows += 1
            ReDim Preserve Lavorazioni(NRows)

            StrAggr = SysU.Substring(SysU.IndexOf("-") + 1).Trim
            SysU = SysU.Split("-")(0)
            Lavorazioni(NRows) = SysU.Replace("_", "") + Chr(9) + StrAggr + Chr(9) + Sys.Item(3, R).Value + Chr(9) + Cc

        Next
        FileSic = FreeFile()

        FileOpen(FileSic, FileTemp, OpenMode.Output)

        cr = Lavorazioni.Length - 1
        For R = 1 To cr
            EvProp += 1
            Cc = Lavorazioni(R).Split(Chr(9))(2)
            ProlS = Val(CompattaMoneta(Cc))

            NT = Formatta(ProlS, "", "")
            CompattaLire(NT)

            ' Codes are looked up as ",CODE," without spaces, so "OS2" cannot match inside
            ' ",OS2A,".
            Importo = "," & Replace(Lavorazioni(R).Split(Chr(9))(0), " ", "") & ","

            P2 = Val(NT)
            P3 = P2 / (totM + TotC) * 100
            A = InStr(LavTitoli, Importo)
            N = InStr(Divieto, Importo)

            ' P3 is the share of totM + TotC. Over 150000, over 15% for codes in neither list, or
            ' over 10% for listed codes, a category goes to rows 1 and 2. Anything else goes to
            ' row 3. With a total of 1000000, OS30 at 120000 is 12% and listed, so it goes to rows
            ' 1 and 2.
            If P2 > 150000 Or (P3 > 15 And A = 0 And N = 0) Or (P3 > 10 And (A > 0 Or N > 0)) Then
                arr(1, EvProp) = R
                arr(2, EvProp) = R
            Else
                arr(3, EvProp) = R
            End If
            ' The strict comparison keeps the first of equal amounts as prevalente. Its marks in
            ' the other rows are cleared just below.
            If MaxImp < P2 Then
                MaxImp = P2
                PosCatPrev = R
                r1 = EvProp
            End If
        Next
        arr(0, 0) = PosCatPrev
        arr(1, r1) = 0 : arr(2, r1) = 0 : arr(3, r1) = 0

        For J = 0 To EvProp
            If arr(3, J) > 0 Then Exit For
        Next
        ' From here PosCatPrev is a flag: 1 means some category moved to row 3 in the loop below.
        If J > EvProp Then arr(3, 0) = -1
        PosCatPrev = 0

        ' Codes in LavTitoli (alone or in both lists) end in row 1 only. Codes only in Divieto end
        ' in row 2 only. Codes in neither list move to row 3.
        For A = 1 To 2
            For J = 0 To EvProp
                If arr(A, J) > 0 Then
                    StrU = Lavorazioni(arr(A, J))
                    StrU = StrU.Substring(0, InStr(StrU, Chr(9)) - 1)
                    StrU = "," & Replace(StrU, " ", "") & ","
                    N = InStr(LavTitoli, StrU)
                    Nd = InStr(Divieto, StrU)

                    If N = 0 And Nd = 0 Then
                        arr(3, J) = arr(A, J)
                        arr(A, J) = 0
                        arr(1, J) = 0
                        PosCatPrev = 1
                    End If

                    If A = 1 And N > 0 Then arr(2, J) = 0
                    If A = 2 And Nd > 0 Then arr(1, J) = 0

                End If
            Next
        Next
        ' Empty rows 0–2 get -1 in column 0, which the printing loop reads as NESSUNA.
        For A = 0 To 2
            For J = 0 To EvProp
                If arr(A, J) > 0 Then Exit For
            Next
            If J > EvProp Then arr(A, 0) = -1
        Next

        For A = 0 To 2
            PrintLine(FileSic, "\pard\plain\ql \fi-360\li720\ri0\widctlpar\faauto\rin0\lin720\itap0\lang1040\langfe1033\loch\af36\hich\af36\dbch\af36\cgrid\langnp1040\langfenp1033")
            Dim TrovataPercentuali As Boolean = False
            Cc = "a) " : Py = "CATEGORIA PREVALENTE" : Aa = "Descrizione" : Aman = "Importo complessivo di ogni Categoria" : StrU = "Sommano"

            If A = 1 Then Cc = "b) " : Py = "CATEGORIE SCORPORABILI E SUBAPPALTABILI PER INTERO" : [NoT] = "(art. 108 D.P.R. 207/2010 e art. 1 del DMIT 24/4/2014)"
            If A = 2 Then Cc = "c) " : Py = "CATEGORIE SCORPORABILI E SUBAPPALTABILI NEL LIMITE FISSATO PER LA CATEGORIA PREVALENTE" : [NoT] = "(art. 108 D.P.R. 207/2010; art. 37, comma 11, D.Lgs. n. 163 del 2006 e  e art. 2 del DMIT 24/4/2014)"

            PrintLine(FileSic, "{\par\b\f1\fs22 " & Cc & "\tab " & Py & "\par}")
            If A > 0 Then PrintLine(FileSic, "{\tab\f1\fs18 " & [NoT] & "\par}")

            If arr(A, 0) = -1 Then
                PrintLine(FileSic, "{\b\tab\f1\fs22 NESSUNA\par}")

            Else

                PrintLine(FileSic, "\pard\plain\ql\f1\fs18\li0\ri0\widctlpar\tx360\faauto\rin0\lin0\itap0\lang1040\langfe1033\cgrid\langnp1040\langfenp1033")
                StampaLista(FileSic, Aa, Aman, 1300)

                ' Row 0 prints only column 0, the prevalente index, and the row-3 categories
                ' follow under their own dashed heading.
                For J = 0 To EvProp
                    If arr(A, J) > 0 Then
                        ScriveCategorie(FileSic, Lavorazioni(arr(A, J)), 1300)

                    End If
                    If A = 0 Then Exit For
                Next
                If A = 0 And (arr(3, 0) <> -1 Or PosCatPrev = 1) Then
                    Cc = "" : StrU = ""


                    If arr(3, 0) <> -1 Then Cc = "Categorie che non superano il 10%, art. 1 DMIT 24/4/2014, o il 15%, art. 2 DMIT 24/4/2014 o i 150.000,00 euro."
                    If Not Cc = "" And Not StrU = "" Then Cc &= "\par " & StrU
                    If Cc = "" And Not StrU = "" Then Cc = StrU
                    PrintLine(FileSic, "{\qc -----------\cell }")
                    PrintLine(FileSic, "{\b\ql " & Cc & "\cell }")
                    PrintLine(FileSic, "{\qc ----------------------\cell }")
                    PrintLine(FileSic, "{\qr ----------------------\cell\row }")

                    For J = 0 To EvProp
                        If arr(3, J) > 0 Then ScriveCategorie(FileSic, Lavorazioni(arr(3, J)), 1300)
                    Next
                End If
            End If

        Next

        PrintLine(FileSic, "\pard\s15\qj\fi-360\li360\ri0\widctlpar\tx360")
        Cc = "Tutte le categorie individuate sono subappaltabili, nei limiti stabiliti dall'art. 37, se autorizzate dal RUP."

        PrintLine(FileSic, "{\par\tab\b\f1\fs22 " & Cc & "\par}")

        FileClose(FileSic)
    End Sub

    ''' <summary>
    ''' Adds the "LAVORI A CORPO" table to the open file Fl. Its label is "a)" when there is no
    ''' misura table. Only the lstQ entries whose cell (0,0) contains "©" become rows, built by
    ''' ArticoliCorpiOpera. The table closes with TotC.
    ''' </summary>
    Private Sub LeggeLavorazioniCorpo(ByVal Fl As Short)
        Dim P4 As String, Pm As String, T As String
        Dim A3 As String = "b) ", A4 As String = "LAVORI A CORPO"

        If totM = 0 Then A3 = "\par a) "
        Dim A5 As String = "Descrizione dei Corpi d'Opera"
        Dim A6 As String = "Importo complessivo di ogni corpo d'opera appaltato"
        Dim A7 As String = "Sommano i Lavori a Corpo"

        PrintLine(Fl, "{\par\b\tab\f1\fs22 " & A3 & A4 & "\par }")
        StampaLista(Fl, A5, A6, 1500)

        For A As Int16 = 1 To lstQ.Count - 1
            T = lstQ(A)(0, 0).Value
            If Not T.Contains("©") Then Continue For

            T = ""
            ArticoliCorpiOpera(A, T)
            ScriveCategorie(Fl, T, 1500)
        Next

        ChiudeTabella(Fl, A7, 2)
    End Sub

    Public Sub GestioneCategorie(ByVal G() As String)

    End Sub

    ''' <summary>
    ''' Writes the two RTF header rows of a four-column table. X is the right edge of the first cell
    ''' in twips and also picks its title: 720 "N°", 1300 "Categoria", 1500 "Codice". The other
    ''' edges are 6120, 7560 and 9000. The last ImpostaCelleWord call leaves the row layout for
    ''' ScriveCategorie's data rows.
    ''' </summary>
    Private Sub StampaLista(ByVal Fl As Short, ByVal A3 As String, ByVal A4 As String, ByVal X As Short)
        'variabili necessarie per impostare le opzioni delle righe della Tabella
        Dim cWdt() As String = New String() {1 * X, 1 * 6120, 1 * 9000}
        Dim Rientro As Int16 = 400

        Dim X0 As String = "N°"
        ImpostaCelleWord(Fl, cWdt, Rientro, "", "", True, False)

        If X = 1300 Then X0 = "Categoria"
        If X = 1500 Then X0 = "Codice"

        PrintLine(Fl, "\qc " & X0 & "\cell ")
        PrintLine(Fl, "\ql " & A3 & "\cell ")
        PrintLine(Fl, "\qc " & A4 & "\cell ")

        ImpostaCelleWord(Fl, cWdt, Rientro, "0,0", "", True, False)

        PrintLine(Fl, "\row")

        Dim cWdt1() As String = New String() {1 * X, 1 * 6120, 1 * 7560, 1 * 9000}
        ImpostaCelleWord(Fl, cWdt1, Rientro, "1,1", "", True, False)
        PrintLine(Fl, "\qc\cell ")
        PrintLine(Fl, "\ql\cell ")

        PrintLine(Fl, "\pard\qc\nowidctlpar\widctlpar\intbl\adjustright ")
        PrintLine(Fl, "{Incidenza\par %\cell Importo\par (" & Moneta & ")\cell}")
        ImpostaCelleWord(Fl, cWdt1, Rientro, "1,1", "", True, False)

        PrintLine(Fl, "\row ")

        ImpostaCelleWord(Fl, cWdt1, Rientro, "", "", True, False)
    End Sub

    ''' <summary>
    ''' G is "code TAB description TAB amount TAB incidences". The base of the percentage depends on
    ''' X: totM for 720, TotC for 1500, totM + TotC for 1300. Under the main row a second row splits
    ''' the amount into the part subject to ribasso, safety and labour.
    ''' </summary>
    Private Sub ScriveCategorie(ByVal Fl As Short, ByVal G As String, ByVal X As Short)
        Dim Ld As String = "", Spf As String = "", PrezzoCat As String = ""
        Dim Str() As String, ImpCat As String, TotRif As Double, ArtOK As String

        Str = G.Split(Chr(9))
        TotRif = Val(CompattaMoneta(Str(2)))
        ImpCat = Formatta(TotRif, "", "")
        CompattaLire(ImpCat)

        If X = 720 Then TotRif = totM
        If X = 1500 Then TotRif = TotC
        If X = 1300 Then TotRif = totM + TotC

        Dim Sic As Double = 0, Ln As Double, Quota As Double
        If SM(2) = "4" Then Sic = Val(SM(0))
        If SM(2) = "5" Then Sic = TotalGen(0) * Val(SM(1)) / 100
        ' A fixed (mode "4") or percentage (mode "5") safety amount is spread in proportion to the
        ' category. For example, 5000 × 20000 / 100000 gives 1000.
        If Sic > 0 Then
            Quota = Sic * Val(ImpCat) / (totM + TotC)
            Ld = Formatta(Quota, "", "")
            CompattaLire(Ld)
        End If

        If SM(5) = "4" Then Ln = Val(SM(3))
        If SM(5) = "5" Then Ln = TotalGen(0) * Val(SM(4)) / 100
        ' Ln only decides whether a labour share is written. The share itself is vManoDopera,
        ' spread in the same proportion.
        If Ln > 0 Then
            Quota = vManoDopera * Val(ImpCat) / (totM + TotC)
            PrezzoCat = Formatta(Quota, "", "")
            CompattaLire(PrezzoCat)
        End If

        ' In modes "1", "2" and "3" the shares are recomputed from the items' incidences or
        ' groupings instead.
        SommaDaIncidenze(Str(3), Ld, PrezzoCat)

        Quota = Val(ImpCat) - Val(Ld) - Val(PrezzoCat)
        Spf = Formatta(Quota, "", "")

        ' The remainder is floored at zero. For example, 20000 - 1000 - 4000 gives 15000.
        If Val(Spf) < 0 Then Spf = "0,00"
        ArtOK = Format((Val(ImpCat) / TotRif) * 100, "0.000")

        PrintLine(Fl, "{\ql " & Str(0) & "\cell}")
        PrintLine(Fl, "{\qj " & Str(1) & "\cell}")
        PrintLine(Fl, "{\qc " & ArtOK & "\cell}")
        PrintLine(Fl, "{\qr " & Formatta(Val(ImpCat), "", "") & "\cell}")
        PrintLine(Fl, "\trowd\trgaph50\trleft400")
        PrintLine(Fl, "\clvertalc\clbrdrt\brdrs\clbrdrl\brdrs\clbrdrb\brdrtbl\clbrdrr\brdrs\cellx" & Format(X, ""))
        PrintLine(Fl, "\clvertalc\clbrdrt\brdrs\clbrdrl\brdrs\clbrdrb\brdrtbl\clbrdrr\brdrs\cellx6120")
        PrintLine(Fl, "\clvertalc\clbrdrt\brdrs\clbrdrl\brdrs\clbrdrb\brdrtbl\clbrdrr\brdrs\cellx7560")
        PrintLine(Fl, "\clvertalc\clbrdrt\brdrs\clbrdrl\brdrs\clbrdrb\brdrtbl\clbrdrr\brdrs\cellx9000")
        PrintLine(Fl, "\row")
        PrintLine(Fl, "\trowd\trgaph50\trleft400")
        PrintLine(Fl, "\clvertalc\clbrdrt\brdrtbl\clbrdrl\brdrs\clbrdrb\brdrs\clbrdrr\brdrs\cellx" & Format(X, ""))
        PrintLine(Fl, "\clvertalc\clbrdrt\brdrtbl\clbrdrl\brdrs\clbrdrb\brdrs\clbrdrr\brdrs\cellx6120")
        PrintLine(Fl, "\clvertalc\clbrdrt\brdrtbl\clbrdrl\brdrs\clbrdrb\brdrs\clbrdrr\brdrs\cellx7560")
        PrintLine(Fl, "\clvertalc\clbrdrt\brdrtbl\clbrdrl\brdrs\clbrdrb\brdrs\clbrdrr\brdrs\cellx9000")
        PrintLine(Fl, "\pard\qr\li0\ri0\widctlpar\intbl")
        PrintLine(Fl, "{\ql\cell}")
        PrintLine(Fl, "{\qr\fs16 Per lavorazioni soggette a ribasso\par Per oneri di sicurezza non soggetti a ribasso\par Per costo mano d'opera non soggetto a ribasso\cell }")
        PrintLine(Fl, "{\qc\cell}")
        PrintLine(Fl, "{\qr\fs16 " & Spf & "\par " & Formatta(Val(Ld), "", "") & "\par " & Formatta(Val(PrezzoCat), "", "") & "\cell}")
        PrintLine(Fl, "\pard\ql\li0\ri0\widctlpar\intbl")
        PrintLine(Fl, "\trowd\trgaph50\trleft400")
        PrintLine(Fl, "\clvertalc\clbrdrt\brdrtbl\clbrdrl\brdrs\clbrdrb\brdrs\clbrdrr\brdrs\cellx" & Format(X, ""))
        PrintLine(Fl, "\clvertalc\clbrdrt\brdrtbl\clbrdrl\brdrs\clbrdrb\brdrs\clbrdrr\brdrs\cellx6120")
        PrintLine(Fl, "\clvertalc\clbrdrt\brdrtbl\clbrdrl\brdrs\clbrdrb\brdrs\clbrdrr\brdrs\cellx7560")
        PrintLine(Fl, "\clvertalc\clbrdrt\brdrtbl\clbrdrl\brdrs\clbrdrb\brdrs\clbrdrr\brdrs\cellx9000")
        PrintLine(Fl, "\row")

    End Sub


    ''' <summary>
    ''' For safety or labour in mode "1", the shares come from the items listed in C. Chr(2)
    ''' separates items and Chr(1) separates fields, with the first field being a GrRiepiloghi row.
    ''' Each item's amount is its quantity (column 7) times the unit price. Columns 21 and 19 give
    ''' its safety and labour percentages. For example, 10 × 50 = 500 at 4% adds 20.
    ''' </summary>
    Private Sub SommaDaIncidenze(ByVal C As String, ByRef A2 As String, ByRef A3 As String)
        If SM(2) = "1" Or SM(5) = "1" Then
            C = C.Replace(Chr(1), "¥")
            C = C.Replace(Chr(2), "¶")

            Dim V = C.Split("¶"), IncMa As Double = 0, IncOp As Double = 0, A2In As String = A2
            Dim uNo() As String, Rpc As Int16, PreU, Importo As Double, N As String, Rp As Int16

            For Z As Int16 = 0 To V.Length - 1
                uNo = V(Z).Split("¥")
                Rp = Val(uNo(0))
                A2 = My.Forms.frmFoglioLavoro.PrezzoUnitario(Rp, A2, Nothing, "", False)

                C = GrRiepiloghi.Item(18, Rp).Value
                ' A non-empty column 18 overrides the unit price with its first ¶ field.
                If C <> "" Then A2 = C.Split("¶")(0)

                PreU = Val(A2)

                FunzioniCompword.IncrementiGlobali(PreU, 0, 0, False)

                A2 = Formatta(PreU, "", "")
                A2 = CompattaMoneta(A2)
                Importo = Val(GrRiepiloghi.Item(7, Rp).Value) * Val(A2)
                N = Importo.ToString("0.00", nfi)
                If SM(2) = "1" Then IncMa += Val(GrRiepiloghi.Item(21, Rp).Value) * Val(N) / 100
                If SM(5) = "1" Then IncOp += Val(GrRiepiloghi.Item(19, Rp).Value) * Val(N) / 100

            Next

            ' With no safety incidence found, A2 returns to the value it came in with.
            If IncMa > 0 Then A2 = Val(IncMa).ToString("0.00", nfi) Else A2 = A2In
            If IncOp > 0 Then A3 = Val(IncOp).ToString("0.00", nfi)
        End If

        SommaDaRaggruppamenti(C, A2)
    End Sub

    ''' <summary>
    ''' In safety modes "2" and "3", an item adds its fifth field to A2 when its key is found in
    ''' VociSic. The key is the second field right-aligned in 5 characters followed by the fourth
    ''' field, cut to 25 and right-aligned in 25.
    ''' </summary>
    Private Sub SommaDaRaggruppamenti(ByVal C As String, ByRef A2 As String)
        If SM(2) = "2" Or SM(2) = "3" Then
            Dim Importo As Double = Val(A2)
            Dim Voci() As String = C.Split("¶"), Znl() As String
            For J As Int16 = 0 To Voci.Length - 1
                C = ""
                Znl = Voci(J).Split("¥")
                If Len(Znl(3)) > 25 Then Znl(3) = Znl(3).Substring(0, 25)
                C &= Space(5 - Len(Znl(1))) & Znl(1)
                C &= Space(25 - Len(Znl(3))) & Znl(3)
                If InStr(VociSic, C) > 0 Then
                    Importo += Val(Val(Znl(4)).ToString("0.00"))
                End If
            Next

            A2 = Importo.ToString("0.00")
        End If

    End Sub

    ''' <summary>
    ''' Closes a table with a bold total row: totM, or TotC when X is 2. The cell edges are 6120,
    ''' 7500 and 9000 twips. The paragraph format is then reset for the text that follows.
    ''' </summary>
    Private Sub ChiudeTabella(ByVal Fl As Short, ByVal A5 As String, ByVal X As Short)
        Dim cWd() As String = New String() {1 * 6120, 1 * 7500, 1 * 9000}
        ImpostaCelleWord(Fl, cWd, 400, "", "", True, False)

        Dim TotTab As Double = totM
        If X = 2 Then TotTab = TotC
        PrintLine(Fl, "\b\qr\par " & A5 & "\cell ")
        PrintLine(Fl, "\qc\par \cell ")
        PrintLine(Fl, "\b\qr\par " & Formatta(TotTab, "", "") & "\cell")
        PrintLine(Fl, "\row")
        PrintLine(Fl, "\pard\plain\ql\f1\fs18\li0\ri0\widctlpar\tx360\faauto\rin0\lin0\itap0\lang1040\langfe1033\cgrid\langnp1040\langfenp1033")
        PrintLine(Fl, "\par\par")
    End Sub

    Private Sub txtOggetto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtOggetto.KeyPress
        If e.KeyChar = Chr(13) Then e.Handled = True
    End Sub

    Private Sub SalvaCapitolato()
        Dim Tt, It, Sc As String, J, K As Int16, Fl As Int16, NomeFile As String

        NomeFile = Cliente & "_Cap"
        Fl = FreeFile()

        FileOpen(Fl, NomeFile, OpenMode.Output)
        SalvaElaborati()
        PrintLine(Fl, lstElaborati)
        PrintLine(Fl, txtOggetto.Text)

        For Z As Int16 = 5 To FGrid1.Rows.Count - 1
            Tt = FGrid1.Item(1, Z).Value
            It = FGrid1.Item(4, Z).Value
            Sc = FGrid1.Item(6, Z).Value
            If Tt = "X" Or Sc <> "" Then
                ' The description is cut at the no-break space and lower-cased, so saved lines
                ' match the lower-case texts that CompletaImpostazioni compares. For example, the
                ' line for a variable row is "TAB giorni TAB 10".
                If It.Contains(Chr(160)) Then It = It.Split(Chr(160))(0)

                Tt = Tt & Chr(9) & It.ToLower & Chr(9) & Sc
                If FGrid1.Rows(Z).Visible Then PrintLine(Fl, Tt)
            End If
        Next

        FileClose(Fl)

    End Sub

    ''' <summary>
    ''' Rebuilds lstElaborati from columns 1–3 of frmCapitolatoElab's grid. Fields are joined by ¥
    ''' and rows by ¶, and the leading ¶ is dropped. Two rows give "a¥b¥c¶d¥e¥f", and an empty grid
    ''' gives "".
    ''' </summary>
    Private Sub SalvaElaborati()
        Dim VisRiga As String, Tt, NomeFi As String

        lstElaborati = ""
        Dim W As frmCapitolatoElab = My.Forms.frmCapitolatoElab

        For Z As Int16 = 0 To W.FGrid1.Rows.Count - 1
            VisRiga = W.FGrid1.Item(1, Z).Value
            Tt = W.FGrid1.Item(2, Z).Value
            NomeFi = W.FGrid1.Item(3, Z).Value

            lstElaborati &= "¶" & VisRiga & "¥" & Tt & "¥" & NomeFi
        Next
        If lstElaborati <> "" Then lstElaborati = lstElaborati.Substring(1)
        W = Nothing
    End Sub

    ''' <summary>
    ''' Builds one ScriveCategorie row for corpo d'opera S. It holds the code from NuovoTitoloSUB,
    ''' the title with any generic parts prefixed as "part /", the amount TotRibInc(0, S), and its
    ''' items. Each item is Chr(2) + row + Chr(1) + S + Chr(1) + column 2 + Chr(1) + amount, the
    ''' layout SommaDaIncidenze splits.
    ''' </summary>
    Private Sub ArticoliCorpiOpera(ByVal S As Int16, ByRef W As String)
        Dim Art As String = "", Art0 As String, cr As Int16, Imp As Double, RowToLook As String
        Dim FlCorpoOpera As String, ArtCorpo As String, TempImp As Double, Vr As Int16

        Imp = 0 : ArtCorpo = "" : RowToLook = "" : FlCorpoOpera = ""
        cr = lstQ.Count - 1
        Art0 = lstQ(S)(0, 0).Value

        NuovoTitoloSUB(Art0, 0, ArtCorpo, "", FlCorpoOpera)

        Dim CSenzaEspansione As Boolean = True, RestOfTitolo As String = ""
        Dim Partegenerica As String = "", Subgenerica As String = "", Dopo As String = ""

        ScomponeTitolo(Partegenerica, Subgenerica, ArtCorpo, Dopo)
        If Partegenerica <> "" Then Partegenerica = Partegenerica & " /" & Chr(160)
        If Subgenerica <> "" Then Subgenerica = Subgenerica & " /" & Chr(160)

        ArtCorpo = Partegenerica & Subgenerica & ArtCorpo

        For J As Int16 = 1 To lstQ(S).RowCount - 1
            Art0 = lstQ(S)(0, J).Value

            If RigoSpeciale(NoEditR.C, Art0) Then
                ' The first five characters of an item's cell are its GrRiepiloghi row, and column
                ' 11 of that row is its amount.
                Vr = Val(Art0.Substring(0, 5))
                TempImp = Val(GrRiepiloghi.Item(11, Vr).Value)
                Imp += TempImp
                W = W + Chr(2) + Vr.ToString + Chr(1) + S.ToString + Chr(1) + GrRiepiloghi.Item(2, Vr).Value + Chr(1) + TempImp.ToString("0.00", nfi)
            End If
        Next J

        ' Mid(W, 2) drops the leading Chr(2) before the item list becomes the fourth field.
        W = FlCorpoOpera & Chr(9) & ArtCorpo & Chr(9) & Formatta(TotRibInc(0, S), "", "") & Chr(9) & Mid(W, 2)
    End Sub
End Class
