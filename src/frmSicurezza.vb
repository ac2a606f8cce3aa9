' Lets the user choose how the safety amount (first grid) and a second amount (second grid) are
' obtained, with one option per grid marked by "X" in column 0. Load builds the fixed option rows,
' fills the computed amounts, then CaricaOpzioni restores the saved choices from PrimiRighi(4).
' When the open file is not ProgUfficiale, it also fills the reference grids FGrid12/FGrid22 from
' that project's "_Prg" file. Clicks go through FGrid1_CellMouseUp, which hands cells to FEdit,
' and FEdit calls back GestioneCelle to prepare each cell. SalvaAnnulla writes the choices back to
' PrimiRighi(4) and SM, or reloads everything on cancel.
Imports System.IO

Public Class frmSicurezza

    ''' <summary>
    ''' Editing helper shared by both grids; Load gives it the GestioneCelle callback and the
    ''' save/cancel buttons before any grid is activated.
    ''' </summary>
    Private FEdit As New FormEdit
    ''' <summary>
    ''' Grid currently handed to FEdit; GestioneCelle always works on this grid, not on the sender
    ''' of an event.
    ''' </summary>
    Private GrAttiva As DataGridView
    ''' <summary>
    ''' Row prepared by the previous GestioneCelle call; when it was 5, the next call turns the bare
    ''' percentage back into its descriptive text.
    ''' </summary>
    Private oldRow As Short
    Private pnlIncrementi As Panel
    Private Ppnl As Point
    ' Codice di GestioneCelle dopo un valore cambiato (-32768), e colonne di percentuale e importo della griglia.
    Private Const NullP As Short = -32768, CTXTPERC As Short = 2, CTXTIMPORTO As Short = 3

    ''' <summary>
    ''' Signature FEdit uses to call GestioneCelle with column and row.
    ''' </summary>
    Public Delegate Sub D_GestioneCelle(ByVal C As Short, ByVal R As Short)


    Private optStampa(1) As RadioButton
    Private noGruppo As Short = -1

    Friend lbSalva As Button
    Friend lbAnnulla As Button

    ''' <summary>
    ''' Combined with SoloLettura and NoModifiche to lock the grids; cleared on closing so a later
    ''' opening starts from False.
    ''' </summary>
    Friend SicSoloLettura As Boolean

    Private Sub frmSicurezza_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FEdit.GestioneCelle = New D_GestioneCelle(AddressOf GestioneCelle)
        FEdit.btnSalva = lbSalva
        FEdit.btnAnnulla = lbAnnulla

        ' Positive values are fixed pixel widths, and -1 makes the description column fill the
        ' remaining space.
        Dim Larghezze() As Short = {18, 18, -1, 100}
        For i As Short = 0 To Larghezze.Length - 1
            If Larghezze(i) > 0 Then FGrid1.Columns.Item(i).Width = Larghezze(i)
            If Larghezze(i) = -1 Then
                FGrid1.Columns.Item(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            End If
        Next
        For i As Short = 0 To Larghezze.Length - 1
            If Larghezze(i) > 0 Then FGrid2.Columns.Item(i).Width = Larghezze(i)
            If Larghezze(i) = -1 Then
                FGrid2.Columns.Item(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            End If
        Next

        '________________________________________________ Popola
        FGrid1.RowCount = 0
        FGrid2.RowCount = 0

        FGrid1.RowsDefaultCellStyle.WrapMode = DataGridViewTriState.True
        FGrid2.RowsDefaultCellStyle.WrapMode = DataGridViewTriState.True

        ' Hidden placeholder row so the options sit at rows 1 to 5, matching the row indices
        ' stored in the saved data and tested elsewhere (3 = sum, 5 = percentage).
        FGrid1.Rows.Add()
        FGrid1.Rows(0).Visible = False

        FGrid1.Rows.Add(New [Object]() {"", "", "Importo derivante dall'applicazione delle incidenze percentuali assegnate alle singole voci di computo", ""})
        FGrid1.Rows.Add(New [Object]() {"", "", "Importo Capitoli riservati alle Voci di computo relative alla Sicurezza", ""})
        FGrid1.Rows.Add(New [Object]() {"", "", "Importo SOMMA delle opzioni di cui sopra selezionate con il segno ""+"" in seconda colonna", ""})
        FGrid1.Rows.Add(New [Object]() {"", "", "Importo libero", ""})
        FGrid1.Rows.Add(New [Object]() {"", "", "Percentuale sui Lavori", ""})

        ' Reference grid gets the same row count so its rows line up beside FGrid1.
        FGrid12.RowCount = FGrid1.Rows.Count
        FGrid12.Rows(0).Visible = False

        FGrid2.Rows.Add()
        FGrid2.Rows(0).Visible = False
        FGrid2.Rows.Add(New [Object]() {"", "", "Importo derivante dall'applicazione delle incidenze percentuali assegnate alle singole voci di computo", ""})
        ' The second grid keeps the same indexing but hides rows 2 and 3, so it offers no reserved
        ' chapters and no sum option.
        FGrid2.Rows.Add(New [Object]() {""})
        FGrid2.Rows(2).Visible = False
        FGrid2.Rows.Add()
        FGrid2.Rows(3).Visible = False
        FGrid2.Rows.Add(New [Object]() {"", "", "Importo libero", ""})
        FGrid2.Rows.Add(New [Object]() {"", "", "Percentuale sui Lavori", ""})

        FGrid22.RowCount = FGrid2.Rows.Count
        FGrid22.Rows(0).Visible = False
        FGrid22.Rows(2).Visible = False
        FGrid22.Rows(3).Visible = False
        FGrid2.Rows(0).Visible = False

        ' Rows 1 to 3 hold long wrapped texts and get height 32; copying every height to the other
        ' three grids keeps all four aligned row by row.
        For i As Short = 0 To FGrid1.RowCount - 1
            If i = 1 Or i = 2 Or i = 3 Then FGrid1.Rows.Item(i).Height() = 32
            FGrid2.Rows.Item(i).Height() = FGrid1.Rows.Item(i).Height
            FGrid12.Rows.Item(i).Height() = FGrid1.Rows.Item(i).Height
            FGrid22.Rows.Item(i).Height() = FGrid1.Rows.Item(i).Height
        Next

        '________________________________________________ Modifica
        Dim oldNoGruppo As Short = -1, PrezzoSic As String = ""

        FGrid1.CurrentCell = FGrid1(3, 4)

        FGrid2.Item(3, 1).Value = FGrid2.Item(3, 1).Value

        ' Amounts are recomputed live only with NumSal = 0. SM, as SalvaAnnulla builds it, holds
        ' importo, perc and row for each grid, so SM(2) and SM(5) are the selected rows. The
        ' incidence totals are summed over GrRiepiloghi unless both are "1", reading vSicurezza
        ' and vManoDopera after each IncidenzeSM1 call.
        If NumSal = 0 Then
            ImportoGruppoSic(PrezzoSic)
            Dim SicVal As Double = Val(CompattaMoneta(PrezzoSic))
            FGrid1.Item(3, 2).Value = Formatta(SicVal)

            If SM(2) <> "1" Or SM(5) <> "1" Then
                Dim SicAss As Double = 0, SicManodop As Double = 0
                For i As Short = 1 To GrRiepiloghi.RowCount - 1
                    frmFoglioLavoro.IncidenzeSM1(Val(GrRiepiloghi.Item(11, i).Value), i, True)
                    SicAss += vSicurezza
                    SicManodop += vManoDopera
                Next

                FGrid1.Item(3, 1).Value = Formatta(SicAss)
                FGrid2.Item(3, 1).Value = Formatta(SicManodop)
            End If
        End If

        Dim NomeV As String = Path.GetFileName(MieVariabili.Cliente)
        lbUffciale.Text = ProgUfficiale
        lbCorrente.Text = NomeV

        ' With NumSal > 0 the form shows the reference computation named in PrimiRighi(6).
        If NumSal > 0 Then
            lbRiferimento.Text = PrimiRighi(6)
            lbRiferimento.Visible = True
            lbRiferimento0.Visible = True
            Label5.Text = "Importi relativi al Computo di Riferimento"
        End If

        FormAvvio.VedeSeModificabile(NomeV, SicSoloLettura, 0)
        If NomeV <> "" Then Label2.Text = NomeV

        ' CaricaOpzioni must follow the filling of rows 1 and 2, because SommaOpzioni sums column
        ' 3 of those rows.
        CaricaOpzioni()
        If NumSal = 0 Then SommaOpzioni()

        Dim Lbl As Label = Label2
        If TipoFile("") = "variante" Then Lbl = Label5  ' Label5 è visibile 

        ' When editable, a call with Nothing makes CellMouseUp use its default cell (3, 1) on
        ' FGrid1, which activates FEdit without a real click.
        If SicSoloLettura Or SoloLettura Or NoModifiche Then
            FGrid1.Enabled = False
            FGrid2.Enabled = False
            optManodoperaNo.Enabled = False
            optManodoperaSi.Enabled = False
        Else
            FGrid1_CellMouseUp(FGrid1, Nothing)
            SicSoloLettura = False
        End If

    End Sub

    ''' <summary>
    ''' Form is disposed on every close, so each opening rebuilds it from Load.
    ''' </summary>
    Private Sub frmSicurezza_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SicSoloLettura = False
        Dispose()

    End Sub


    '________________________________________________ GRIGLIA __________________________________________________
    Private Sub FGrid1_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles FGrid1.CellFormatting, FGrid2.CellFormatting
        ' Column 0 holds the selection mark and stays yellow even when selected.
        If e.ColumnIndex = 0 Then
            e.CellStyle.BackColor = Color.Yellow
            e.CellStyle.SelectionBackColor = Color.Yellow
        End If
    End Sub

    ''' <summary>
    ''' Shared by both grids; with e Nothing it falls back to column 3, row 1.
    ''' </summary>
    Private Sub FGrid1_CellMouseUp(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles FGrid1.CellMouseUp, FGrid2.CellMouseUp

        If SoloLettura Or NoModifiche Then Exit Sub
        Dim CurC As Short = 3, CurR As Short = 1
        If _
            e IsNot Nothing Then
            CurC = e.ColumnIndex
            CurR = e.RowIndex
        End If

        ' FEdit is rebuilt only when the user switches grid, so clicks within one grid keep the
        ' same editor.
        If GrAttiva IsNot sender Then
            GrAttiva = sender
            FEdit.CreaFormEdit(GrAttiva, False, False, False)
        End If

        ' A click on column 0 clears the marks of every other row in that grid, so at most one
        ' option stays selected. An empty row gets "X" and enables save/cancel, while clicking an
        ' already marked row changes nothing. The cursor then moves to the amount column, or to
        ' column 2 on row 5 where the percentage is typed.
        If CurC = 0 Then

            For i As Short = 0 To GrAttiva.RowCount - 1
                If i <> CurR Then GrAttiva.Item(0, i).Value = ""
            Next
            Dim cVal As String = GrAttiva.Item(0, CurR).Value
            If cVal = "" Then
                GrAttiva.Item(0, CurR).Value = "X"
                lbSalva.Enabled = True
                lbAnnulla.Enabled = True
            End If
            CurC = 3
            If CurR = 5 Then CurC = 2

            ' In FGrid1, choosing row 3 puts "+" beside rows 1 and 2, and any other choice clears
            ' them, so the sum includes both rows only while the sum option is selected.
            If sender Is FGrid1 Then
                cVal = ""
                If CurR = 3 Then cVal = "+"
                GrAttiva.Item(1, 1).Value = cVal
                GrAttiva.Item(1, 2).Value = cVal
            End If
        End If

        If sender Is FGrid1 And CurR = 3 Then SommaOpzioni()

        GrAttiva.CurrentCell = GrAttiva(CurC, CurR)
        FEdit.CellaGrigliaAttiva(CurC, CurR)

    End Sub

    ''' <summary>
    ''' Adds column 3 of rows 0 to 2 whose column 1 is "+", applying CompattaLire before Val.
    ''' Example: rows 1 and 2 with "+" holding 1000 and 500 give Formatta(1500) in row 3, and a zero
    ''' total leaves row 3 empty.
    ''' </summary>
    Private Sub SommaOpzioni()
        Dim Totale As Double
        Dim CurC As String, CurT As String

        For i As Short = 0 To 2
            CurC = FGrid1.Item(1, i).Value
            CurT = FGrid1.Item(3, i).Value
            CompattaLire(CurT)
            If CurC = "+" Then Totale += Val(CurT)
        Next

        CurC = Formatta(Totale)
        If Totale = 0 Then CurC = ""
        FGrid1.Item(3, 3).Value = CurC
    End Sub


    ''' <summary>
    ''' PrimiRighi(4) is split on "¶": field 0 is the works amount, field 1 is added when chRibasso
    ''' is checked, and fields 2 and 3 are the saved choices of FGrid1 and FGrid2 as
    ''' importo¥perc¥row.
    ''' </summary>
    Private Sub CaricaOpzioni()

        Dim Nome As String = Path.GetFileName(MieVariabili.Cliente).ToLower
        Dim SommaL As Double = 0, SommaLC As Double

        SommaL = Val(PrimiRighi(5))
        Dim sk() As String = PrimiRighi(4).Split("¶")
        SommaLC = Val(sk(0))
        If frmFoglioLavoro.chRibasso.Checked Then
            SommaLC += Val(PrimiRighi(4).Split("¶")(1))
            If NumSal = 0 Then SommaL += Val(PrimiRighi(5).Split("¶")(1))
        End If
        lbLavori.Text = "Importo dei Lavori = € " & Formatta(SommaLC)
        lbMisuraCorpo.Text = "(Tutti a Misura)"

        ' Zero lump-sum means everything is measured, and equal amounts mean everything is
        ' lump-sum. Otherwise both parts are shown, e.g. SommaLC 100000 and SommaL 30000 give
        ' 70000 a Misura + 30000 a Corpo.
        If SommaL = 0 Then
            RadioButton1.Checked = True
            RadioButton2.Enabled = False
        ElseIf SommaL = SommaLC Then
            lbMisuraCorpo.Text = "(Tutti a Corpo)"
            RadioButton1.Enabled = False
            RadioButton2.Checked = True
        Else
            lbMisuraCorpo.Text = "(€ " & Formatta(SommaLC - SommaL) & " a Misura" & " + € " & Formatta(SommaL) & " a Corpo)"
            RadioButton1.Checked = True
        End If
        If NumSal > 0 Then
            lbMisuraCorpo.Visible = False
            lbLavori.TextAlign = ContentAlignment.MiddleLeft
        End If


        Dim MieGR As DataGridView = FGrid1
        Dim XK As Short
        ' Pass i = 2 fills FGrid1 and pass i = 3 fills FGrid2. The third ¥ field gives the row to
        ' mark, and the first gives the amount, replaced by field i-2 of PrimiRighi(3) when NumSal
        ' > 0.
        For i As Short = 2 To 3
            If i = 3 Then MieGR = FGrid2
            XK = CShort(Val(sk(i).Split("¥")(2)))
            MieGR.Item(0, XK).Value = "X"
            MieGR.Item(3, XK).Value() = Formatta(Val(sk(i).Split("¥")(0)))
            If NumSal > 0 Then MieGR.Item(3, XK).Value = PrimiRighi(3).Split("¶")(i - 2)
            ' The row 5 text is rebuilt from the saved percentage plus the text after "=" in
            ' lbLavori, e.g. "2.5%  di  € 100.000,00", and with NumSal = 0 the amount is
            ' recomputed from it.
            If XK = 5 Then
                MieGR.Item(0, 5).Value = "X"
                MieGR.Item(2, 5).Value() = sk(i).Split("¥")(1) & "%  di " & lbLavori.Text.Split("=")(1)
                If NumSal > 0 Then
                    MieGR.Item(2, 5).Value += "% sui Lavori (€ " & Formatta(Val(sk(0).Split("¶")(0))) & ")"
                Else
                    ImportoPercentuale(MieGR)
                End If
            ElseIf XK = 3 Then
                MieGR.Item(1, 1).Value = "+"
                MieGR.Item(1, 2).Value = "+"
            End If

        Next

        optManodoperaSi.Checked = ManoDoperaSi
        optManodoperaNo.Checked = Not ManoDoperaSi
        ' Freshly loaded data counts as unchanged, so save/cancel start disabled.
        If Not SicSoloLettura Then
            FEdit.btnSalva.Enabled = False
            FEdit.btnAnnulla.Enabled = False
        End If

        ' Reference grids and labels appear only when the open file is not the official one.
        If lbCorrente.Text = ProgUfficiale Then Exit Sub

        FGrid12.Visible = True
        FGrid22.Visible = True
        Label5.Visible = True
        lbLavoriRif.Visible = True
        lbMisuraCorpoRif.Visible = True


        ' Label is widened to the right edge of the reference grid so its text spans both grids.
        lbSicurezza.Width = FGrid12.Left + FGrid12.Width - lbSicurezza.Left
        lbSicurezza.BringToFront()
        lbManodopera.Width = lbSicurezza.Width

        Dim CP1 As String = CartellaCorrente & "\"
        If NumSal = 0 Then
            CP1 &= ProgUfficiale
        Else : CP1 &= PrimiRighi(6)
        End If
        Dim cPrg As String = CP1 & "_Prg"

        Dim sr() As String = LeggeScriveFile(cPrg, "", "R", False, System.Text.Encoding.UTF8)

        SommaLC = Val(sr(4).Split("¶")(0))
        SommaL = Val(sr(5))

        lbLavoriRif.Text = "Importo dei Lavori = € " & Formatta(SommaLC)
        lbMisuraCorpoRif.Text = "(Tutti a Misura)"

        ' Empty branch keeps "(Tutti a Misura)" when the lump-sum amount is zero.
        If SommaL = 0 Then
        ElseIf SommaL = SommaLC Then
            lbMisuraCorpoRif.Text = "(Tutti a Corpo)"
        Else
            lbMisuraCorpoRif.Text = "(€ " & Formatta(SommaLC - SommaL) & " a Misura" & " + € " & Formatta(SommaL) & " a Corpo)"
        End If

        sk = sr(4).Split("¶")

        MieGR = FGrid12

        ' Reference grids receive only the saved amount, in column 0 of the saved row.
        For i As Short = 2 To 3
            If i = 3 Then MieGR = FGrid22
            XK = CShort(Val(sk(i).Split("¥")(2)))
            MieGR.Item(0, XK).Value() = Formatta(Val(sk(i).Split("¥")(0)))
        Next


    End Sub

    ''' <summary>
    ''' Called by FEdit. A negative C only finishes the previous cell: row 5 text is restored, and
    ''' after a changed value (NullP) on row 5 the amount is recomputed. A non-negative C picks the
    ''' input descriptor for the target cell and moves there.
    ''' </summary>
    Private Sub GestioneCelle(ByVal C As Short, ByVal R As Short)
        With GrAttiva
            Dim Col As Short = .CurrentCell.ColumnIndex
            Dim Rig As Short = .CurrentCell.RowIndex

            Dim Percent As String = GrAttiva.Item(2, 5).Value
            If C >= 0 And oldRow = 5 Then
                If Val(Percent) = 0 Then
                    Percent = "Percentuale sui Lavori"
                Else : Percent = GrAttiva.Item(2, oldRow).Value & "%  di " & lbLavori.Text.Split("=")(1)
                End If
                GrAttiva.Item(2, oldRow).Value() = Percent
            End If
            If C = NullP And Rig = 5 Then ImportoPercentuale(GrAttiva)

            If C < 0 Then Exit Sub

            '_____________________________________________________

            Dim sk As String = "1;0;¨¨¨¨¨;0;1", VRig As String = GrAttiva.Item(0, R).Value()
            If VRig = "X" And R = 4 Then sk = "1;0;14¨11.2¨2¨,;0"
            Dim DaSaltare As Short() = {CTXTIMPORTO, CTXTIMPORTO, CTXTIMPORTO}
            ' On row 5 only the percentage column is editable, whatever column was requested.
            If R = 5 Then C = CTXTPERC
            If VRig = "X" And R = 5 And C = CTXTPERC Then
                sk = "1;0/50/%;5¨2.2¨2¨.;0"
                DaSaltare = {CTXTPERC, CTXTPERC, CTXTPERC}
                ' Strips the "%  di ..." suffix so only the number is edited, e.g. "2.5%  di €
                ' 100.000,00" becomes "2.5", and a zero value shows empty.
                Percent = GrAttiva.Item(2, R).Value
                Percent = Percent.Split("%")(0)
                If Val(Percent) = 0 Then Percent = ""
                GrAttiva.Item(2, R).Value = Percent
                sk = sk.Replace("/%", "/% di" & lbLavori.Text.Split("=")(1))
            End If

            FEdit.CelleDaSaltare(DaSaltare) = ""
            FEdit.DefDatiCella(False) = sk

            ' oldRow is recorded so the next call knows whether row 5 needs its text restored.
            .CurrentCell = .Item(C, R)
            oldRow = R
        End With

    End Sub


    Public Sub SalvaAnnulla(Optional ByRef T As String = "s")
        T = T.ToLower
        If T.StartsWith("a") Then
            frmSicurezza_Load(Nothing, Nothing)
            Exit Sub
        End If
        Dim Pr() As String = {}
        LeggePrimiRighi(0, Pr, "")
        Dim Riga4 As String = Pr(4).Split("¶")(0) & "¶" & Pr(4).Split("¶")(1)

        Dim Grigk As DataGridView = FGrid1

        For i As Short = 0 To 1
            If i = 1 Then Grigk = FGrid2
            For j As Short = 0 To Grigk.RowCount - 1
                If Grigk.Item(0, j).Value = "X" Then
                    Dim perc As String = "", Importo As String = Grigk.Item(3, j).Value
                    CompattaLire(Importo)
                    If j = 5 Then
                        perc = Grigk.Item(2, j).Value
                        If perc.Contains("%") Then perc = perc.Split("%")(0)
                        ' A selected percentage row with a zero value blocks the save, and T =
                        ' "cancel" tells the caller through ByRef.
                        If Val(perc) = 0 Then
                            MsgBox("Dati non corretti!" & vbNewLine & "Relativamente alla Sicurezza, hai selezionato l'opzione ""Percentuale sui Lavori"" che però non è stata valorizzata.")
                            T = "cancel"
                            Exit Sub
                        End If
                    End If
                    Riga4 &= "¶" & Importo & "¥" & perc & "¥" & j.ToString
                    Exit For
                End If
            Next
        Next
        ' PrimiRighi(4) is updated in memory before SalvaPrimiRighi persists it. Joining fields 2
        ' and 3 with ¥ gives SM six entries, so SM(2) and SM(5) are the selected rows read by
        ' Load.
        PrimiRighi(4) = Riga4
        Riga4 = Riga4.Split("¶")(2) & "¥" & Riga4.Split("¶")(3)
        SM = Riga4.Split("¥")

        SalvaPrimiRighi(4, "")
        ManoDoperaSi = optManodoperaSi.Checked

        DatiGeneraliSalva()
        lbSalva.Enabled = False
        lbAnnulla.Enabled = False

    End Sub

    ''' <summary>
    ''' Takes the works amount after "€" in lbLavori and the number before "%" in row 5. Example:
    ''' 2.5 on 100000 puts Formatta(2500) in column 3.
    ''' </summary>
    Private Sub ImportoPercentuale(ByVal G As DataGridView)
        Dim SommaL As String = lbLavori.Text.Split("€")(1).Trim, PercSic As String
        Dim SommaS As Double = Val(CompattaMoneta(SommaL))

        PercSic = G.Item(2, 5).Value
        G.Item(3, 5).Value = Formatta(Val(PercSic.Split("%")(0)) * SommaS / 100)
    End Sub

    ''' <summary>
    ''' Save/cancel become enabled only when the radio choice differs from the stored ManoDoperaSi.
    ''' </summary>
    Private Sub optManodoperaNo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles optManodoperaNo.Click, optManodoperaSi.Click
        If (Not ManoDoperaSi And optManodoperaSi.Checked) Or (ManoDoperaSi And optManodoperaNo.Checked) Then
            FEdit.btnSalva.Enabled = True
            FEdit.btnAnnulla.Enabled = True
        End If
    End Sub

End Class
