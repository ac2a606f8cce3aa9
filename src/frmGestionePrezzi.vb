''' <summary>
''' "Gestione Prezzi": one row per article of the open computo. Tariff price, labour and safety
''' shares stay as read from the price list; the project values (and the contract price, with an
''' "offerta prezzi" tender) replace them in the calculations. Changes go into ListaCorretti and
''' GrRiepiloghi, and the worksheet writes them to ArticoliLavoro when it saves the computo.
''' Other forms create it only to read FGrid1 and the three code lists after Show().
''' </summary>
Public Class frmGestionePrezzi

    ''' <summary>
    ''' NP and PFT numbers ("007") already taken in the current work, each between commas, e.g.
    ''' ",001,007^,012*,". "^" marks an article of a price list loaded but used in no computo, "*"
    ''' an internal price used in no computo.
    ''' </summary>
    Friend ListaArticoliNP As String = ","
    Friend ListaArticoliPFT As String = ","
    ''' <summary>
    ''' Codes of the internal prices used by some computo of the current work, e.g. ",Np012,Pft003,".
    ''' </summary>
    Friend ListaPrezziInterniUtilizzati As String = ","

    Delegate Sub D_GestioneCelle(ByVal C As Short, ByVal R As Short)

    Dim FEdit As New FormEdit
    Dim FMenu As New formMenu
    ''' <summary>
    ''' Shared values saved before the worksheet recalculation and put back on closing.
    ''' </summary>
    Dim oldIndice As Object = Indice
    Dim oldArticolo As Object = Articolo
    Dim oldPzE As Object = PzE
    ''' <summary>
    ''' False in read-only computi and once the work has a SAL: prices are then only shown.
    ''' </summary>
    Dim Modificabile As Boolean
    ''' <summary>
    ''' Columns of FGrid1. The other forms read 2 (code), 3 (unit), 5 (text), 7 (price) and
    ''' Count-2 (price list); the last one keeps the ListaCorretti key of an editable row.
    ''' </summary>
    Const cPrzProgetto As Short = 8, cPrzContratto As Short = 9, cMdoProgetto As Short = 11, cSicProgetto As Short = 13

    Public Sub New()
        InitializeComponent()
        FEdit.GestioneCelle = New D_GestioneCelle(AddressOf GestioneCelle)
        FEdit.CreaFormEdit(FGrid1, False, False, True)
    End Sub

#Region "Form Load e Chiusura"
    Private Sub frmGestionePrezzi_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Modificabile = Not (SoloLettura Or NoModifiche Or numCm(2) > 0 Or TipoFile("") = "sal")
        ImpostaGriglia()
        CaricaGriglia()
        CompilaListe()
        Label1.Text = "Gestione Prezzi degli Articoli del Computo: " & IO.Path.GetFileName(Cliente)
        Me.Size = New System.Drawing.Size(1400, 800)
        PosizionaForm(Me)
        CambiaMenu()
        CenterToScreen()
    End Sub

    Private Sub frmGestionePrezzi_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If FMenu.lbSalva IsNot Nothing AndAlso FMenu.lbSalva.Enabled Then
            If MsgBox("I Prezzi sono stati modificati." & vbCrLf & "Vuoi salvare le modifiche?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then SalvaPrezzi()
        End If
        Indice = oldIndice
        Articolo = oldArticolo
        PzE = oldPzE
        MyBase.Dispose()
    End Sub
#End Region

#Region "Menu"
    Private Sub CambiaMenu()
        FMenu.AzzeraMenu(Nothing)
        Dim Menu() As String = {"C H I U D I|30", "[btn9]S A L V A", "[btn9]ANNULLA MODIFICHE", _
                                "..[9/§]Prezzo Unitario, Incidenza Sicurezza e Incidenza Mano d'Opera del Prezzario non si modificano: i valori DI PROGETTO (colonne in bianco) li sostituiscono per tutti i Computi del Lavoro Corrente.|130", _
                                "..|0"}
        If offertaPrezzi Then Menu(4) = "..[9/§]Il Prezzo di Contratto è ammesso perchè la Gara è ad Offerta Prezzi.|60"
        If Not Modificabile Then
            Dim Motivo As String = "Computo aperto in sola lettura."
            If numCm(2) > 0 Or TipoFile("") = "sal" Then Motivo = "Non sono consentite modifiche perchè la presenza di SAL nella Cartella di Lavoro denota che si è in Fase Esecutiva."
            Menu = {"..[10Y^]SOLO LETTURA|30", "..C H I U D I|30", "..[9/§]" & Motivo & "|80", "..|0"}
        End If
        CreaOggetto(FMenu, Me, 0, 0, FGrid1.Left - 1, Me.ClientSize.Height, 0, "LTB", 1, 0)
        FMenu.CreaListaMenu(Menu, 0)
        FEdit.btnSalva = FMenu.lbSalva
        FEdit.btnAnnulla = FMenu.lbAnnulla
        For Each Ctr As Control In FMenu.Controls
            AddHandler Ctr.Click, AddressOf ClicMenu
        Next
    End Sub

    Private Sub ClicMenu(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A yellow entry does nothing.
        If CType(sender.BackColor, Color) = Color.Yellow Then Exit Sub
        Dim T As String = FMenu.txtMenu(sender, -1, "")
        If T = "chiudi" Then
            Me.Close()
        ElseIf T = "salva" Then
            SalvaPrezzi()
        ElseIf T.StartsWith("annulla") Then
            FEdit.Visible = False
            CaricaGriglia()
            FMenu.lbSalva.Enabled = False : FMenu.lbAnnulla.Enabled = False
        End If
    End Sub
#End Region

#Region "Griglia"
    Private Sub ImpostaGriglia()
        ' Width 0 hides the column, -1 fills the remaining width.
        Dim LC() As Short = {30, 45, 110, 40, 65, -1, 85, 75, 75, 75, 62, 62, 62, 62, 110, 0}
        Dim DTesta() As String = {"N.", "N.P.", "Articolo", "U.M.", "Quantità", "Descrizione", "Importo", _
                                  "Prezzo Prezzario", "Prezzo PROGETTO", "Prezzo CONTRATTO", "% M.O. Prezzario", "% M.O. PROGETTO", _
                                  "% Sic. Prezzario", "% Sic. PROGETTO", "Prezzario", "Chiave"}
        FGrid1.ColumnCount = DTesta.Length
        FGrid1.RowCount = 0
        For N As Short = 0 To FGrid1.ColumnCount - 1
            FGrid1.Columns(N).HeaderText = DTesta(N)
            FGrid1.Columns(N).SortMode = DataGridViewColumnSortMode.NotSortable
            If LC(N) = 0 Then
                FGrid1.Columns(N).Visible = False
            ElseIf LC(N) = -1 Then
                FGrid1.Columns(N).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            Else
                FGrid1.Columns(N).Width = LC(N)
            End If
            If N = 4 Or N >= 6 Then FGrid1.Columns(N).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' The values that can be changed stay white, the others are grey.
            If N <> cPrzProgetto And N <> cPrzContratto And N <> cMdoProgetto And N <> cSicProgetto Then
                FGrid1.Columns(N).DefaultCellStyle.BackColor = SystemColors.Control
            End If
        Next
        FGrid1.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        FGrid1.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        FGrid1.Columns(14).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        ' Without an "offerta prezzi" tender there is no contract price.
        FGrid1.Columns(cPrzContratto).Visible = offertaPrezzi
    End Sub

    ''' <summary>
    ''' One row per distinct "price list¶code¶reference" of GrRiepiloghi, in order of first use,
    ''' with the quantities and amounts of the computo summed. Each shown value is kept in the
    ''' cell's Tag, so saving writes only the values the user changed.
    ''' </summary>
    Private Sub CaricaGriglia()
        Dim Chiavi As New List(Of String), Quantità As New List(Of Double), Importi As New List(Of Double)
        FGrid1.Rows.Clear()
        For I As Short = 1 To GrRiepiloghi.RowCount - 1
            Dim Ind As String = CStr(GrRiepiloghi(16, I).Value), Art As String = CStr(GrRiepiloghi(2, I).Value)
            Dim Alf As String = CStr(GrRiepiloghi(17, I).Value)
            If Ind = "" And Art = "" Then Continue For
            Dim Chiave As String = Ind & "¶" & Art & "¶" & Alf
            Dim P As Integer = Chiavi.IndexOf(Chiave)
            If P > -1 Then
                Quantità(P) += Val(GrRiepiloghi(7, I).Value)
                Importi(P) += Val(GrRiepiloghi(11, I).Value)
                Continue For
            End If
            Chiavi.Add(Chiave)
            Quantità.Add(Val(GrRiepiloghi(7, I).Value))
            Importi.Add(Val(GrRiepiloghi(11, I).Value))
            ' A reference article is shown as "code -->reference".
            If Alf <> "" Then Art &= " -->" & Alf
            ' Internal prices, lump-sum items and articles without code are not in ArticoliLavoro,
            ' so their rows have no key and stay read-only.
            If Ind = "" Or Ind = "Prezzi Interni" Or Ind = "CorpiDopera" Or ListaCorretti.IndexOf(Chiave) = -1 Then Chiave = ""
            FGrid1.Rows.Add(New Object() {(FGrid1.RowCount + 1).ToString, CStr(GrRiepiloghi(1, I).Value), Art, _
                            CStr(GrRiepiloghi(6, I).Value), "", CStr(GrRiepiloghi(14, I).Value), "", _
                            Prezzo(GrRiepiloghi(3, I).Value), Prezzo(GrRiepiloghi(8, I).Value), Prezzo(GrRiepiloghi(9, I).Value), _
                            Incidenza(GrRiepiloghi(19, I).Value), Incidenza(GrRiepiloghi(20, I).Value), _
                            Incidenza(GrRiepiloghi(21, I).Value), Incidenza(GrRiepiloghi(22, I).Value), Ind, Chiave})
        Next
        For R As Short = 0 To FGrid1.RowCount - 1
            FGrid1(4, R).Value = Quantità(R).ToString("0.00", nfi)
            FGrid1(6, R).Value = Formatta(Importi(R), "", "")
            For C As Short = 7 To 13
                FGrid1(C, R).Tag = FGrid1(C, R).Value
            Next
            If CStr(FGrid1(FGrid1.ColumnCount - 1, R).Value) = "" Then FGrid1.Rows(R).DefaultCellStyle.ForeColor = Color.Gray
        Next
    End Sub

    Private Function Prezzo(ByVal V As Object) As String
        Dim S As String = CStr(V)
        If S Is Nothing OrElse S.Trim = "" Then Return ""
        Return Formatta(Val(S.Replace(",", ".")), "", "")
    End Function

    Private Function Incidenza(ByVal V As Object) As String
        Dim S As String = CStr(V)
        If S Is Nothing OrElse Val(S) = 0 Then Return ""
        Return Val(S).ToString("0.00", nfi)
    End Function

    ''' <summary>
    ''' Called by FEdit. Only the project columns (and the contract price with an offer tender) of
    ''' rows with a key can be typed in; any other cell of the row opens as read-only, and clicks
    ''' left of the prices go to the project price.
    ''' </summary>
    Private Sub GestioneCelle(ByVal C As Short, ByVal R As Short)
        If C < 0 Or R < 0 Then Exit Sub
        If C < cPrzProgetto Then C = cPrzProgetto
        If C > cSicProgetto Then C = cSicProgetto
        Dim Formato As String = "3;0;¨¨¨¨¨;0;1"
        If Modificabile And CStr(FGrid1(FGrid1.ColumnCount - 1, R).Value) <> "" Then
            If C = cPrzProgetto Or (C = cPrzContratto And offertaPrezzi) Then Formato = "3;0;14¨11.2¨2¨,;0"
            If C = cMdoProgetto Or C = cSicProgetto Then Formato = "3;0;5¨2.2¨2¨.;0"
        End If
        FEdit.CelleDaSaltare(New Short() {cPrzProgetto, cPrzProgetto, cSicProgetto}) = ""
        FEdit.DefDatiCella(False) = Formato
        FGrid1.CurrentCell = FGrid1(C, R)
    End Sub
#End Region

#Region "Salvataggio"
    ''' <summary>
    ''' Writes the changed values into the ArticoliLavoro record (fields 7, 8, 19 and 21 of the data
    ''' line, i.e. GrRiepiloghi columns 8, 9, 20 and 22) and into every row of the computo with
    ''' the same key, then lets the worksheet recalculate; its own save writes ArticoliLavoro.
    ''' </summary>
    Private Sub SalvaPrezzi()
        FEdit.Visible = False
        Dim Colonne() As Short = {cPrzProgetto, cPrzContratto, cMdoProgetto, cSicProgetto}
        Dim Cambiati As Short = 0
        For R As Short = 0 To FGrid1.RowCount - 1
            Dim Chiave As String = CStr(FGrid1(FGrid1.ColumnCount - 1, R).Value)
            If Chiave = "" Then Continue For
            Dim Ind As Integer = ListaCorretti.IndexOf(Chiave)
            If Ind = -1 Then Continue For
            Dim V() As String = ListaCorretti(Ind + 1).Split(vbTab)
            If V.Length < 22 Then ReDim Preserve V(21)
            Dim Cambio As Boolean = False
            For Each C As Short In Colonne
                Dim S As String = CStr(FGrid1(C, R).Value)
                If S = CStr(FGrid1(C, R).Tag) Then Continue For
                If S Is Nothing Then S = ""
                ' The grid column maps to GrRiepiloghi column Col, stored in field Col - 1.
                Dim Col As Short = 8
                If C = cPrzContratto Then Col = 9
                If C = cMdoProgetto Then Col = 20
                If C = cSicProgetto Then Col = 22
                If Col < 20 Then
                    S = CompattaMoneta(S)
                Else
                    S = S.Trim
                    If Val(S) = 0 Then S = ""
                End If
                V(Col - 1) = S
                Cambio = True
                For I As Short = 1 To GrRiepiloghi.RowCount - 1
                    If CStr(GrRiepiloghi(16, I).Value) & "¶" & CStr(GrRiepiloghi(2, I).Value) & "¶" & CStr(GrRiepiloghi(17, I).Value) = Chiave Then GrRiepiloghi(Col, I).Value = S
                Next
            Next
            If Cambio Then
                ListaCorretti(Ind + 1) = String.Join(vbTab, V).TrimEnd
                Cambiati += 1
            End If
        Next
        If FMenu.lbSalva IsNot Nothing Then FMenu.lbSalva.Enabled = False : FMenu.lbAnnulla.Enabled = False
        If Cambiati = 0 Then Exit Sub
        ' Recalculates the amounts and totals and marks the computo as changed; the totals of
        ' _Prg (amount of the works, safety and labour) follow, as after any change of the sheet.
        frmFoglioLavoro.AggiornaComputo(False, True)
        frmFoglioLavoro.AggiornaPrimirighi()
        CaricaGriglia()
    End Sub
#End Region

#Region "Liste dei codici utilizzati"
    ''' <summary>
    ''' An article counts as used when a "_Art" file of the current work folder, or the open
    ''' computo, holds its "price list¶code¶reference" key, or names it as reference.
    ''' </summary>
    Private Sub CompilaListe()
        Dim Usati As New List(Of String), InterniUsati As New List(Of String)
        Dim Chiavi As New List(Of String)
        If CartellaCorrente <> "" AndAlso IO.Directory.Exists(CartellaCorrente) Then
            For Each F As String In IO.Directory.GetFiles(CartellaCorrente, "*_Art")
                Dim Righi() As String = LeggeScriveFile(F, "", "R", True, Nothing)
                For Each Rigo As String In Righi
                    If Rigo.Contains(vbTab) Then Chiavi.Add(Rigo.Split(vbTab)(1))
                Next
            Next
        End If
        For I As Short = 1 To GrRiepiloghi.RowCount - 1
            Chiavi.Add(CStr(GrRiepiloghi(16, I).Value) & "¶" & CStr(GrRiepiloghi(2, I).Value) & "¶" & CStr(GrRiepiloghi(17, I).Value))
        Next
        For Each Chiave As String In Chiavi
            Dim K() As String = Chiave.Split("¶"c)
            If K.Length < 3 Then Continue For
            If Not Usati.Contains(Chiave) Then Usati.Add(Chiave)
            If K(2) <> "" AndAlso Not Usati.Contains(K(0) & "¶" & K(2) & "¶") Then Usati.Add(K(0) & "¶" & K(2) & "¶")
            If K(0) = "Prezzi Interni" AndAlso Not InterniUsati.Contains(K(1)) Then InterniUsati.Add(K(1))
        Next

        ListaArticoliNP = "," : ListaArticoliPFT = "," : ListaPrezziInterniUtilizzati = ","
        Dim N As String
        For I As Integer = 0 To ListaCorretti.Count - 2 Step 2
            Dim Cod As String = ListaCorretti(I + 1).Split(vbTab)(0)
            N = ArticoloNP(Cod)
            If N <> "" Then
                If Not Usati.Contains(ListaCorretti(I)) Then N &= "^"
                ListaArticoliNP &= N & ","
            Else
                N = ArticoloPFT(Cod)
                If N <> "" Then ListaArticoliPFT &= N & ","
            End If
        Next
        For I As Integer = 0 To ListaInterni.Count - 2 Step 2
            Dim Cod As String = ListaInterni(I)
            Dim Segno As String = ""
            If Not InterniUsati.Contains(Cod) Then Segno = "*"
            N = ArticoloNP(Cod)
            If N <> "" Then
                ListaArticoliNP &= N & Segno & ","
            Else
                N = ArticoloPFT(Cod)
                If N <> "" Then ListaArticoliPFT &= N & Segno & ","
            End If
        Next
        For Each Cod As String In InterniUsati
            ListaPrezziInterniUtilizzati &= Cod & ","
        Next
    End Sub
#End Region

End Class
