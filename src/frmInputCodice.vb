' Lets the user type a price-list article code into a one-row grid, one column per code segment,
' and insert that article directly into the worksheet. The price list chosen in the embedded
' frmPrezzari appears in Label2, and each change of it rebuilds the grid columns and their edit
' rules from that list's code schema. FormEdit calls back into GestioneCelle and CaratteriSpeciali
' while the user types, and ComponeCodice rebuilds the full code in Label3 from the cells.
' btnOK_Click looks that code up in the price file, fills an array of field values and passes it
' to frmFoglioLavoro.InserimentoDiretto.
Imports CompWord24.FunzioniGeneriche
Imports System.IO
Imports CompWord24.Grafica
Imports Ionic.Zip

Public Class frmInputCodice
    Dim FEdit As New FormEdit
    ''' <summary>
    ''' Filled by GruppiSchemaCodici: Cmp1(i + 1) is the format of grid column i and Cmp2(i) is the
    ''' text placed before that column's value, so Cmp1 has one more element than there are columns.
    ''' </summary>
    Dim Cmp1(), Cmp2() As String
    ''' <summary>
    ''' Edit definition for each grid column, passed to FEdit.DefDatiCella by GestioneCelle; it is
    ''' rebuilt in Label2_TextChanged with one entry per column.
    ''' </summary>
    Dim FTedit() As String = {"1;0;lU¨1¨¨¨¨;0"}
    Public Delegate Sub D_CaratteriSpeciali(ByVal e As System.Windows.Forms.KeyEventArgs, ByVal e2 As System.Windows.Forms.KeyPressEventArgs, ByVal DC As String)
    Public Delegate Sub D_GestioneCelle(ByVal C As Short, ByVal R As Short)
    Private Sub frmInputCodice_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = wPrezzari + 20
        Me.Height = frmFoglioLavoro.picForm.Height - 30
        CenterToScreen()
        ControlBox = False 'cosi non posso spostare la Form accidentalmente
        Call Fonte(0, 8, 0, 0, 0)
        Label1.Font = Fnt
        btnAnnulla.Font = Fnt

        ' The callbacks are assigned before CreaFormEdit so FormEdit can use them from its first
        ' call.
        FEdit.GestioneCelle = New D_GestioneCelle(AddressOf GestioneCelle)
        ' Procedura is set only while frmPrezzari is created and laid out inside this form, then
        ' cleared.
        Procedura = "insDiretto"
        CreaOggetto(frmPrezzari, Me, 2, 125, wPrezzari, 0, 0, "LTB", 1, 0)
        frmPrezzari.DisponeOggetti()
        Procedura = ""
        frmPrezzari.Height = (Me.Height - frmPrezzari.Top) - (Me.Height - Me.ClientSize.Height)
        frmPrezzari.lbMenu = Label2
        FGrid1.RowTemplate.Height = 20
        FGrid1.Height = 23
        FEdit.CaratteriSpeciali = New D_CaratteriSpeciali(AddressOf CaratteriSpeciali)
        FEdit.CreaFormEdit(FGrid1, False, False, True)
        ' Copying the current price list into Label2 raises Label2_TextChanged, which builds the
        ' grid for that list.
        Label2.Text = frmPrezzari.FGrid1.CurrentCell.Value
        FEdit.CellaGrigliaAttiva(0, 0)
    End Sub

    Private Sub frmInputCodice_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        frmPrezzari.lbMenu = Nothing
        ' Removing frmPrezzari before Dispose keeps it from being disposed along with this form's
        ' child controls.
        Me.Controls.Remove(frmPrezzari)
        MyBase.Dispose()
    End Sub
    Private Sub Label2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.TextChanged
        Dim ff As Short = FreeFile()
        Dim t, st As String
        t = Label2.Text
        st = ""
        ' Nothing is rebuilt for an empty label or the "Tariffa" heading.
        If t = "Tariffa" Or t = "" Then Exit Sub
        Label3.Visible = True
        Dim wr As Short = 50
        If t = "Prezzi Interni" Then
            Label3.Visible = False
            FGrid1.RowCount = 1
            wr = 250
            FGrid1.ColumnCount = 1
            FTedit = {"1;0;¨30¨¨¨¨;0"}
            Cmp1 = {"", ""} : Cmp2 = {""}
        Else
            If t.StartsWith("§") Then
                ' For these lists the schema is fixed, and the first cell is prefilled from the
                ' second line of the list's index file: its first whitespace-separated token
                ' without its last two characters, e.g. "ABC12" gives "ABC". A token shorter than
                ' two characters makes Substring throw.
                t = Application.StartupPath & "\Prezzari\" & t & "\" & "0_Indice"
                FileOpen(ff, t, OpenMode.Input)
                t = LineInput(ff) : t = LineInput(ff)
                FileClose(ff)
                t = t.Split(New Char() {})(0)
                st = t.Substring(0, t.Length - 2)
                t = "An|00s|000"
            Else
                t = Application.StartupPath & "\Prezzari\" & t & "\" & "SchemaCodice.Txt"
                FileOpen(ff, t, OpenMode.Input)
                t = LineInput(ff)
                FileClose()
                Label3.Visible = True
                ' The schema is the second tab-separated field on the first line of
                ' SchemaCodice.Txt.
                t = t.Split(Chr(9))(1)
                If Label2.Text = "Campania 04" Then
                    t = "%As|00.|000n|an|00"
                End If
            End If
            GruppiSchemaCodici(t, Cmp1, Cmp2, "")
            ' One definition per segment Cmp1(1) to Cmp1(last). The prefix depends on the
            ' segment's first character ("0", "A" or "a"), and the segment's length is appended;
            ' any other first character leaves that entry Nothing.
            ReDim FTedit(Cmp1.Length - 2)
            FGrid1.ColumnCount = 0
            FGrid1.RowCount = 1
            For i As Short = 1 To Cmp1.Length - 1
                t = Cmp1(i)
                Dim fT As String = t.Length.ToString & "¨¨¨¨;0"
                If t.StartsWith("0") Then FTedit(i - 1) = "1;0;n¨" & fT
                If t.StartsWith("A") Then FTedit(i - 1) = "1;0;lU¨" & fT
                If t.StartsWith("a") Then FTedit(i - 1) = "1;0;lL¨" & fT
            Next
            FGrid1.ColumnCount = FTedit.Length
            FGrid1(0, 0).Value = st
        End If
        ' The first column starts at 50, or 250 for a single internal-price column, and every
        ' other column adds 40. With three more columns the grid is 50 + 120 = 170 wide.
        FGrid1.Columns(0).Width = wr
        For i As Short = 1 To FGrid1.ColumnCount - 1
            FGrid1.Columns(i).Width = 40
            wr += FGrid1.Columns(i).Width
        Next
        FGrid1.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        FGrid1.Width = wr
        Label3.Width = wr
        ComponeCodice()
        FGrid1.CurrentCell = FGrid1(0, 0)
        FEdit.CellaGrigliaAttiva(0, 0)
    End Sub
    ''' <summary>
    ''' FormEdit callback. -32768 means a cell changed, so the code is rebuilt. -13 confirms through
    ''' btnOK_Click. Other negative values are ignored.
    ''' </summary>
    Private Sub GestioneCelle(ByVal C As Short, ByVal R As Short)

        If C = -32768 Then ComponeCodice() : Exit Sub
        If C = -13 Then btnOK_Click(Nothing, Nothing)
        If C < 0 Then Exit Sub
        Dim ind As Short = 0
        ' For "§" lists, column 0 holds the prefilled prefix, so it is skipped and selecting it
        ' moves to column 1.
        If Label2.Text.StartsWith("§") Then ind = 1 : If C = 0 Then C = 1
        FEdit.CelleDaSaltare({ind, ind, FGrid1.ColumnCount - 1}) = ""
        FEdit.DefDatiCella(False) = FTedit(C)
        FGrid1.CurrentCell = FGrid1(C, R)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click, btnAnnulla.Click
        If sender Is btnAnnulla Then Me.Close() : Exit Sub

        'lo estraggo dalla griglia :
        'in realta ho gia il "suo" codice nel FGrid1.rowcount-1
        'e sarebbe lo stesso pese non lo rimontassi
        'ma mi viene un dubbio sull'attendibilita della griglia

        Dim Npz As Integer = FGrid1.Columns.Count
        ' With more than five columns, the last one may be left empty.
        If Npz > 5 Then Npz -= 1

        For i As Short = 0 To Npz - 1
            If FGrid1(i, 0).Value = "" Then MsgBox("Il Codice digitato non è completo") : Exit Sub
        Next

        Dim vet(GrRiepiloghi.ColumnCount - 1) As String 'vedi al sub nuovaVoce, dove i miei valori sono assegnati in base all'intestazione della grglia, che è gia orientata
        Dim p As Integer

        Dim Ind As String = Indice
        Dim Art As String = Articolo
        ' Indice and Articolo are swapped to this form's list and code for the lookup, and
        ' restored on every failure path. On success they keep the new values.
        Indice = Label2.Text : Articolo = Label3.Text
        'adesso che ho l'Articolo completo (ovvero l'indice lo sto usando per metterlo a 
        '"" evitando la "cerca articolo" fallita

        p = 0
        LeggePercorsoArticolo(p, "")
        If p = 0 Or Not File.Exists(PzE) Then    '"Il Codice non esiste nel prezzario e non è contemplato l'Inserimento Diretto"
            Articolo = Art : Indice = Ind
            MsgBox("L'articolo digitato non esiste.")
            Exit Sub
        Else
            Dim Pz$ = ""
            LeggeScriveFile(PzE, Pz, "R", True, Nothing)
            ' A price file still in RTF is converted, then read again.
            If Pz.StartsWith("{\rtf") Then
                ConversioniVecchioCompWord.ConvertiPrezzario(PzE, Nothing)
                LeggeScriveFile(PzE, Pz, "R", True, Nothing)
            End If
            ' The article must be followed by a tab, so a code that is only a prefix of a longer
            ' one does not match. p is 1-based, hence the p - 1 offsets.
            p = InStr(Pz, Articolo & vbTab)
            If p = 0 Then
                Articolo = Art : Indice = Ind
                MsgBox("L'articolo digitato non esiste.")
                Exit Sub
            End If
            vet(2) = Articolo
            vet(16) = Indice
            ' el_prec holds all text before the article and is handed to the reference-article
            ' grid.
            Dim el_prec$ = Pz.Substring(0, p - 1).TrimEnd(), stP$()
            Pz = Pz.Substring(p - 1)
            Dim Sp As Char = vbLf
            If Not Pz.Contains(Sp) Then Sp = vbCr
            stP = Pz.Split(Sp)
            vet(14) = stP(0).Split(vbTab)(1)
            If stP(1).Contains(vbTab) Then vet(15) = stP(1).Split(vbTab)(1).Trim
            vet(3) = CompattaImporto(stP(2).Split(vbTab)(0).Trim)
            EstraeIncidenze(vet(6), stP(2).Trim.Split(vbTab)(1))
            ' IncidMS, set by EstraeIncidenze, is read as "x/y", and each part is formatted with
            ' two decimals.
            vet(19) = Val(IncidMS.split("/")(0)).ToString("0.00", nfi)
            vet(21) = Val(IncidMS.split("/")(1)).ToString("0.00", nfi)

            'adesso l'array vet è pronto per l Inserimento Diretto
            '("lo spazio lasciato qui sono gli spazi dell'Editazione per tabulazione")
            If vet(6).StartsWith("%") Then
                frmArticoloDiRiferimento.Label1.Text = Articolo
                frmArticoloDiRiferimento.GrigliaRiferimenti(el_prec)
                Dim artRif As String = frmArticoloDiRiferimento.Label1.Text
                'lo leggo, nella griglia eventuale è gia stato inserito dalla FormEDit
                frmArticoloDiRiferimento.Dispose()
                ' An empty reference article cancels the insertion and keeps this form open for
                ' editing.
                If artRif = "" Then 'quindi dovrebbe lasciare la Form Aperta
                    Articolo = Art : Indice = Ind
                    FEdit.txtEdit.Focus() : Exit Sub
                Else
                    vet(17) = artRif
                End If
            End If


            frmFoglioLavoro.InserimentoDiretto(vet, False, False)
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Skips empty cells together with their separator, and pads numeric segments with their
    ''' pattern, e.g. "7" with format "000" gives "007".
    ''' </summary>
    Public Sub ComponeCodice()
        Dim t$ = ""
        Cmp2 = Cmp2 : Cmp1 = Cmp1
        For i As Short = 0 To FGrid1.ColumnCount - 1
            Dim ls As String = FGrid1(i, 0).Value
            If ls = "" Then Continue For
            Dim fc$ = Cmp1(i + 1)
            If fc.StartsWith("0") Then ls = Val(ls).ToString(fc)
            t &= Cmp2(i) & ls
        Next
        Label3.Text = t.TrimEnd
    End Sub
    Private Sub CaratteriSpeciali(ByVal e1 As System.Windows.Forms.KeyEventArgs, ByVal e2 As System.Windows.Forms.KeyPressEventArgs, ByVal DC As String)
        With FGrid1
            Dim c As Short = .CurrentCell.ColumnIndex, r As Short = .CurrentCell.RowIndex
            Dim v As String = .CurrentCell.Value : If v Is Nothing Then v = ""
            If e2 IsNot Nothing Then
                ' A space moves to the next column, wrapping from the last back to column 0. Any
                ' other key press, and every key-down event, does nothing here.
                If e2.KeyChar = " " Then
                    c += 1 : If c = FGrid1.ColumnCount Then c = 0
                    FEdit.CellaGrigliaAttiva(c, r)
                End If
                Exit Sub
            End If

        End With
    End Sub


End Class
