' Builds and maintains the work sheet's article list and the links between articles and their
' quantity rows. GrigliaArticoli refills FGrid1 from the GrRiepiloghi rows of the current chapter
' SubCor, and the IncidenzeSM routines compute the safety and labour amounts into vSicurezza and
' vManoDopera from the SM settings. ScrollFoglio and PicTastiSuGiù scroll picForm and keep
' PrimoRigo and VScrollBar1 in step. InserisciArticoli takes articles chosen in
' frmGestioneArticoli, shifts the references with QuantitàVoce_Aggiorna, inserts each article, and
' then rebuilds the grid. QuantitàVoce_Aggiorna rewrites StringaRif and relabels quantity rows
' through QuantitàVoce_Annullata when an entry is dropped.
Imports System.Runtime.InteropServices
Imports System.Threading.Thread

Partial Public Class frmFoglioLavoro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Intercetta la posizione del mouse sul campo "nome capitolo" e mostra 
    ''' il nome completo del capitolo stesso ("tooltip")
    ''' </summary>
    Private Sub GrCapitoli_CellMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles GrCapitoli.CellMouseMove
        ' Starts from SubCor, but for a grid event row r maps to chapter lstQ(r + 1), so grid rows
        ' are zero-based and chapters one-based.
        Dim sub1 As Short = SubCor
        If sender IsNot Nothing Then sub1 = e.RowIndex + 1
        ' The chapter title comes from the first cell of that chapter's grid and goes to
        ' ScomponeTitolo together with three empty strings.
        Dim Nome As String = lstQ(sub1)(0, 0).Value
        Dim Gruppo, SottoGruppo, Cap As String
        Gruppo = "" : SottoGruppo = "" : Cap = ""
        ScomponeTitolo(Gruppo, SottoGruppo, Nome, Cap)
        ' Placeholders fill empty parts, though only Nome is written to the label.
        If Gruppo = "" Then Gruppo = "Gruppo (senza nome)"
        If SottoGruppo = "" Then SottoGruppo = "SottoGruppo (senza nome)"
        If Nome = "" Then Nome = "Senza Nome"
        ' Puts the label at the hovered row's height: panel offset plus grid offset plus the row's
        ' displayed Y, with sub1 - 1 turning the chapter back into a grid row index.
        lbNomeCapitolo.Top = pnlScorrevole.Top + GrCapitoli.Top + GrCapitoli.GetCellDisplayRectangle(0, sub1 - 1, True).Y
        lbNomeCapitolo.Text = Nome
        ' The label's right edge is placed against the grid's left edge, so it shows outside the
        ' grid.
        lbNomeCapitolo.Left = pnlScorrevole.Left + GrCapitoli.Left - lbNomeCapitolo.Width
        lbNomeCapitolo.BringToFront()
        lbNomeCapitolo.Visible = True
    End Sub

    Private Sub GrCapitoli_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrCapitoli.MouseLeave
        lbNomeCapitolo.Visible = False
    End Sub

    Public Sub GrCapitoli_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles GrCapitoli.CellMouseUp
        ' A chapter grid with a single row skips the check; otherwise VerificaQuantitàRigo runs
        ' only when the amount saved before editing differs from column 7 of the current row.
        If lstQ(SubCor).Rows.Count = 1 Then
        ElseIf ImportoPrima IsNot Nothing And ImportoPrima <> lstQ(SubCor)(7, RigoCorrente).Value Then
            VerificaQuantitàRigo(RigoCorrente, "")
        End If
        ' Clearing ImportoPrima keeps a later click from comparing against a stale amount.
        ImportoPrima = Nothing

        ApreSUB(True)   'Apre la Gr_Copertina

        'Legge il riferimento all'articolo da cui selezionare la descrizione
        LeggeArticolo(0)


    End Sub


    ''' <summary>
    ''' Adds one FGrid1 row per price entry of chapter SubCor, which are GrRiepiloghi rows
    ''' NumPrezSub(SubCor - 1) + 1 through NumPrezSub(SubCor); for example, NumPrezSub(1) = 4 and
    ''' NumPrezSub(2) = 9 give rows 5 to 9.
    ''' </summary>
    Public Sub GrigliaArticoli()
        With FGrid1
            .RowCount = 0

            Dim Str As String = ""
            Dim I As Short = 0
            Dim TotSM As Double = 0
            Dim Importo As Double
            Dim g As Short = NumPrezSub(SubCor - 1) + 1
            For r As Short = g To NumPrezSub(SubCor)
                .Rows.Add()
                I = .RowCount - 1

                ' The code strips every "Np" from the column-1 text before showing it in column 4.
                Str = GrRiepiloghi(1, r).Value
                If Str = Nothing Then Str = ""
                .Item(4, I).Value = Str.Replace("Np", "")
                .Item(1, I).Value = GrRiepiloghi(5, r).Value   'Num Articolo
                .Item(2, I).Value = (r + numPrez).ToString
                ' Articolo and Indice are form-level and keep the last row's values after the
                ' loop; they are cleared below only if no row was added.
                Articolo = GrRiepiloghi(2, r).Value
                Indice = GrRiepiloghi(16, r).Value
                .Item(3, I).Value = Articolo
                .Item(5, I).Value = GrRiepiloghi(6, r).Value
                .Item(7, I).Value = GrRiepiloghi(7, r).Value
                .Item(9, I).Value = GrRiepiloghi(14, r).Value

                Dim Imp As String = ""
                ' PrezzoUnitario returns the price text and may fill Imp; in offer mode the number
                ' after the first "/" is used instead.
                Dim Prz As String = PrezzoUnitario(r, Imp, Nothing, "", True)
                Dim Prezzo As Double = Val(Prz)
                If chOfferta.Checked Then Prezzo = Val(Prz.Split("/"c)(1))

                ' An empty Imp means a plain price: nDEuro is set to 3 only around Formatta and
                ' reset to 2, then one trailing "0" is cut, so "12,340" becomes "12,34".
                If Imp = "" Then
                    ImportoReale(r, Prezzo)
                    nDEuro = 3
                    Dim Str2 = ""
                    Dim Str3 = ""
                    Imp = mdlNumeri.Formatta(Prezzo, Str2, Str3)
                    nDEuro = 2
                    If Imp.EndsWith("0") Then
                        Imp = Imp.Substring(0, Imp.Length - 1)
                    End If
                    .Item(6, I).Value = Imp
                Else
                    ' A composed price shows as "price =Imp", column 3 gets " ->" plus column 17,
                    ' column 5 keeps the text of column 18 before "¶", and the row is made taller.
                    nDEuro = 3
                    .Item(6, I).Value = mdlNumeri.Formatta(Prezzo, "", "") & " =" & Imp
                    nDEuro = 2
                    Imp = GrRiepiloghi(17, r).Value
                    .Item(3, I).Value += " ->" & Imp
                    Imp = GrRiepiloghi(18, r).Value
                    .Item(5, I).Value = Imp.Split("¶")(0)
                    .Rows(I).Height = 28
                End If

                ' The amount is price times the column-7 quantity, divided by 100 for
                ' "CorpiDopera"; for example, 2000 × 50 / 100 = 1000.
                Importo = Prezzo * Val(.Item(7, I).Value)
                If Indice = "CorpiDopera" Then Importo = Importo / 100
                .Item(8, I).Value = mdlNumeri.Formatta(Importo, "", "")

                ' Only rows whose column-0 tag is "1" add to the total shown in lbRisult.
                If .Item(0, I).Tag = "1" Then
                    TotSM += Importo
                End If
            Next

            If .Rows.Count = 0 Then
                Indice = ""
                Articolo = ""
            End If

            ' A zero total is shown as the literal "0,00" and is not formatted.
            Str = "0,00"
            If TotSM <> 0 Then Str = mdlNumeri.Formatta(TotSM, "", "")
            Me.lbRisult.Text = Str
        End With

    End Sub

    'Calcola l'incidenza delle somme a Disposizione prelevate e visualizzate sul Foglio 
    '           di Lavoro
    Public Sub IncidenzeSM1(ByVal P As Double, ByVal I As Short, Optional ByVal Flag As Boolean = False)
        ' Both results are zeroed first, so every early exit leaves them at 0.
        vSicurezza = 0
        vManoDopera = 0

        ' For a "sal" file in offer mode nothing is computed.
        If TipoFile("") = "sal" And chOfferta.Checked Then Exit Sub
        ' SM(2) = "1" enables safety, SM(5) = "1" enables labour, and Flag forces both.
        If SM(2) = "1" Or SM(5) = "1" Or Flag Then
            'Legge l'Incidenza
            Dim IncSic As Double = Val(GrRiepiloghi(22, I).Value)
            If IncSic = 0 Then IncSic = Val(GrRiepiloghi(21, I).Value)

            Dim IncMano As Double = Val(GrRiepiloghi(20, I).Value)
            If IncMano = 0 Then IncMano = Val(GrRiepiloghi(19, I).Value)

            ' These are percentages of P; for example, P = 1000 with IncSic = 3 gives 30.
            If SM(2) = "1" Or Flag Then vSicurezza = P * IncSic / 100
            If SM(5) = "1" Or Flag Then vManoDopera = P * IncMano / 100
        End If
    End Sub

    'Calcola le SM a disposizione
    Public Sub IncidenzeSM2(ByVal T As Double, Optional ByVal S As Short = 0)
        vSicurezza = 0
        vManoDopera = 0
        ' -1 marks "no saved totals"; the values are loaded from TotalGen only when NumSal > 0 and
        ' S > 0.
        Dim vS As Double = -1
        Dim vM As Double = -1
        If NumSal > 0 And S > 0 Then
            vS = TotalGen(2)
            vM = TotalGen(3)
        End If

        ' Mode "4" takes a share of the lump sum SM(0) in proportion to T; the first time, SM(0) =
        ' 5000, T = 20000 and ImportoContratto = 100000 give 1000.
        If SM(2) = "4" Then
            If vS = -1 Then   'Primo Salvataggio
                vS = (Val(SM(0)) * T) / ImportoContratto
            Else    'Già Salvato
                ' Once saved, the accumulated amount is capped at SM(0) and then scaled by T over
                ' TotalGen(0) plus TotSalPrecedenti(2).
                vS = TotalGen(2) + TotSalPrecedenti(2)
                If vS > Val(SM(0)) Then vS = Val(SM(0))
                vS = (vS * T) / (TotalGen(0) + TotSalPrecedenti(2))
            End If
        ElseIf SM(2) = "5" Then
            ' Mode "5" is a straight percentage SM(1) of T.
            vS = Val(SM(1)) * T / 100
        Else
            vS = 0
        End If

        ' Labour mirrors safety, using SM(3) as the lump sum, SM(4) as the percentage and
        ' TotSalPrecedenti(3).
        If SM(5) = "4" Then             'Mano D'Opera su Importo Preventivato
            If vM = -1 Then  'Primo Salvataggio
                vM = Val(SM(3)) * T / ImportoContratto
            Else         'Già Salvato 
                vM = TotalGen(3) + TotSalPrecedenti(3)
                If vM > Val(SM(3)) Then vM = Val(SM(3))
                vM = vM * T / (TotalGen(0) + TotSalPrecedenti(3))
            End If
        Else
            vM = 0
            If SM(5) = "5" Then vM = Val(SM(4)) * T / 100
        End If
        vSicurezza = vS
        ' With ManoDoperaSi at zero, vManoDopera stays at the 0 set at the start.
        If ManoDoperaSi <> 0 Then
            vManoDopera = vM
        End If
    End Sub

    'Calcola le Incidenze su 
    Public Sub IncidenzeOfferta(ByVal T As Double, ByVal I As Short, ByRef R As Double, ByVal Flag As Boolean)

        Dim vAppo = ConIncremento(Val(SM(I)), True)

        ' The share of T over the contract amount goes into TotalGen.
        Dim Rp As Double = vAppo * T / ImportoContratto
        If I = 0 Then
            TotalGen(2) = Rp
        Else
            TotalGen(3) = Rp
        End If

        'Imposta il valore del Residuo dell'Offerta precedente
        Rp = vAppo * (TotSalPrecedenti(1) + T) / ImportoContratto
        ' R receives the cumulative share of previous SALs plus T, capped at vAppo; for example,
        ' vAppo 5000 with (90000 + 20000) / 100000 gives 5500, which is capped to 5000.
        If Rp > vAppo Then Rp = vAppo
        R = Rp

        ' With Flag set, the chapter's own share comes from TotRibInc(1, SubCor) and is stored in
        ' row 2 or 3 of TotRibInc according to I.
        If Flag Then        'Calcola la quota relativa al singolo capitolo
            Rp = vAppo * TotRibInc(1, SubCor) / ImportoContratto
            If Rp > vAppo Then Rp = vAppo
            If I = 0 Then
                TotRibInc(2, SubCor) = Rp
            Else
                TotRibInc(3, SubCor) = Rp
            End If
        End If
    End Sub

    Public Sub SelezionaArticolo(ByVal I As Short, Optional ByVal Sel As Boolean = False, Optional ByVal Flag1 As Boolean = False, _
                                 Optional ByVal Flag2 As Boolean = True, Optional ByVal Flag3 As Boolean = False)
        ' -1 means no grid row, so nothing is selected.
        If I = -1 Then Exit Sub

        ' When Flag2 and ModSel are both set, AttivaSelezione(0, 0) runs before the sheet row is
        ' selected by the article number in FGrid1 column 1.
        If Flag2 And ModSel Then AttivaSelezione(0, 0)
        SelezionaRigoFoglio(FGrid1(1, I).Value, Sel, Flag1, 0, Flag3)

    End Sub
    ''' <summary>
    ''' Controlla se sono necessari Scrolle o Sync
    ''' </summary>
    Public Sub ScrollFoglio(I As Short)
        Dim Y As Short = Cursor.Position.Y

        If PrimoRigo = 1 And I > 0 Then Exit Sub
        If I = -1 Then
            If VScrollBar1.Maximum - PrimoRigo < VScrollBar1.LargeChange Then Exit Sub
        End If


        Dim n As Short = Math.Abs(I)
        ' PrimoRigo moves one step per unit of I, and the loop stops at 1 or at the scrollbar
        ' Maximum.
        For k As Short = n To 1 Step -1
            If PrimoRigo = 1 And I > 0 Then Exit For
            If PrimoRigo = VScrollBar1.Maximum And I < 0 Then Exit For
            If I > 0 Then PrimoRigo -= 1 Else PrimoRigo += 1
        Next

        Dim hWnd As Integer = Me.picForm.Handle.ToInt32
        SendMessage(hWnd, CInt(0), 0, 0)
        Dim rtn As Long = ScrollWindowByNum(hWnd, CInt(0), hCar * I, CInt(0), CInt(0))
        ' The current row follows the scroll, RigoCorrente is recomputed as CurrentRow +
        ' PrimoRigo, and ScriveFoglio redraws before the scrollbar value is synced.
        CurrentRow += I
        RigoCorrente = CurrentRow + PrimoRigo
        ScriveFoglio(0)
        VScrollBar1.Value = PrimoRigo
    End Sub

    Private Sub PicTastiSuGiù(ByVal I As Short)

        Dim hWnd As Integer = Me.picForm.Handle.ToInt32
        Dim rtn As Long = ScrollWindowByNum(hWnd, CInt(0), hCar * I, CInt(0), CInt(0))

        Dim PR As Short = PrimoRigo - I
        If I < 0 Then PR = PrimoRigo + VScrollBar1.LargeChange

        PrimoRigo -= I
        VScrollBar1.Value = PrimoRigo

    End Sub

    Private Sub InserisciArticoli()
        Dim Ind As String
        Dim Era As String
        Dim PzE As String
        Dim i As Short

        'Trova il puntatore del capitolo da cui scrivere i dati
        If LavoriACorpo(lstQ(SubCor)(0, 0).Value) Then
            Indice = "CorpiDopera"
        Else
            Dim r As Short = -1
            Dim Artic As String = ""
            LeggePercorsoArticolo(r, Artic)
        End If

        ' Procedura and AggiungiCorpo stay set while the modal dialog runs, and Indice, Articolo
        ' and PzE are saved so they can be restored if nothing is chosen.
        Procedura = "computoSi"

        AggiungiCorpo = True
        Ind = Indice : Era = Articolo : PzE = Module1.PzE
        frmGestioneArticoli.pnlComputo.Visible = True
        frmGestioneArticoli.ShowDialog()

        Procedura = ""
        Dim VC As Short = 0
        Dim ArtInseriti As Short = 0
        Dim Indexarticolo As String
        'Riaggiorna il Rowcount della Griglia
        With frmGestioneArticoli.grComputo
            ' An empty grComputo means nothing was chosen: the saved values are restored and the
            ' code jumps to disposing the dialog.
            If .Rows.Count = 0 Then
                Indice = Ind : Articolo = Era : Module1.PzE = PzE
                GoTo Fine
            End If
            ' Walks grComputo bottom-up, skipping its last row; a positive column 0 marks an
            ' article already placed, and ArtInseriti keeps the nearest such number below.
            For k As Short = .RowCount - 2 To 0 Step -1
                Indexarticolo = .Item(0, k).Value
                If Val(Indexarticolo) > 0 Then
                    ArtInseriti = CShort(Val(Indexarticolo))
                End If

                If Val(Indexarticolo) = 0 Then
                    For j As Short = k To 0 Step -1
                        'Recupera i dati dell'articolo
                        Dim Per As String = ""
                        Dim Pic As String = ""
                        Dim Arti As String = ""
                        Dim Imp As String = ""
                        Dim Inci As String = ""
                        Dim IncMS As String = ""

                        UltimoArticolo = 0  'Sostituito a SM(5)

                        'Inserisce l'articolo
                        Indexarticolo = .Item(0, j).Value
                        ' A numbered row ends the run of new rows; setting k to j + 1 makes the
                        ' outer loop resume from that row.
                        If Val(Indexarticolo) > 0 Then
                            k = j + 1
                            Exit For
                        End If
                        ' RecuperaDatiArticolo fills the strings passed to it from row j of the
                        ' dialog.
                        frmGestioneArticoli.RecuperaDatiArticolo(j, Per, Pic, Arti, Imp, Inci, IncMS)

                        'Predispone il Vettore con i SAL successivi
                        Dim Dati(GrRiepiloghi.ColumnCount - 1) As String
                        ' Dati mirrors the GrRiepiloghi columns, which later feed columns such as
                        ' 19–22 that IncidenzeSM1 reads.
                        Dati(2) = Articolo
                        Dati(16) = Indice
                        Dati(14) = Inci
                        Dati(15) = IncMS
                        Dati(3) = Arti
                        Dati(9) = Imp
                        ' For lump-sum work the first two characters of Per are replaced with "
                        ' /".
                        If Indice = "CorpiDopera" Then Per = " /" & Per.Substring(2)
                        Module1.EstraeIncidenze(Dati(6), Per)
                        ' Internal prices move Arti to column 8 and put the two "/" parts of
                        ' IncidMS in columns 20 and 22; other articles use columns 19 and 21 plus
                        ' Pic in 17.
                        If Indice = "Prezzi Interni" Then
                            Dati(3) = ""
                            Dati(8) = Arti
                            Dati(20) = IncidMS.Split("/")(0)
                            Dati(22) = IncidMS.Split("/")(1)
                        Else
                            Dati(19) = IncidMS.Split("/")(0)
                            Dati(21) = IncidMS.Split("/")(1)
                            Dati(17) = Pic
                        End If

                        ' UltimoArticolo becomes the nearest numbered article above row j, or the
                        ' count of articles before this chapter.
                        UltimoArticolo = NumPrezSub(SubCor - 1)
                        For p As Short = j - 1 To 0 Step -1
                            Indexarticolo = .Item(0, p).Value
                            If Val(Indexarticolo) > 0 Then
                                UltimoArticolo = CShort(Val(Indexarticolo))
                                Exit For
                            End If
                        Next

                        Dim IP() As Short = Nothing
                        ' With no list and T = 1, references past UltimoArticolo are shifted up by
                        ' one to make room.
                        QuantitàVoce_Aggiorna(IP, 1)

                        ' With no numbered row below, the code appends at the end of the chapter
                        ' and writes the new number Prz back into column 0 so the outer loop
                        ' treats the row as placed.
                        If ArtInseriti = 0 Then
                            ClicSuRigo(VLinea(0) + 1, (lstQ(SubCor).RowCount - 2) * hCar, -1, Nothing)
                            ' Prz is still the chapter's last price here, so ControlloIncolla can move the
                            ' cursor and ProssimoArticolo gives the next number. In an empty chapter
                            ' ControlloIncolla sets Prz itself.
                            InserimentoDiretto(Dati, True, FGrid1.RowCount = 0)
                            FGrid1.CurrentCell = FGrid1(3, FGrid1.RowCount - 1)

                            .Item(0, j).Value = Prz.ToString
                            VC += 1
                            k = j + 1
                            Exit For
                        Else
                            ' Otherwise the code selects the next placed article below and inserts
                            ' at that position.
                            SelezionaArticolo(RigoGriglia(ArtInseriti), False, False, True, True)
                            InserimentoDiretto(Dati, True, False)
                        End If

                        ' Only one new article is handled per outer step.
                        Exit For

                    Next
                End If
            Next
            ' Once all articles are in, the grid is rebuilt, the current row is re-clicked, the
            ' layout is resized and the article data is reread.
            AggiungiCorpo = False
            ComandoSalva = True
            GrigliaArticoli()
            ClicSuRigo(VLinea(0) + 1, CurrentRow * hCar, -1, Nothing)
            ResizeEvent()
            Prz = 0
            LeggeArticolo(0)
Fine:
        End With
        ' The dialog is disposed on both the cancel path and the normal path.
        frmGestioneArticoli.Dispose()

    End Sub

    ''' <summary>
    ''' Controlla ed aggiorna le quantità della Voce
    ''' </summary>
    ''' <param name="R">Elenco degli articoli riposizionati</param>
    ''' <param name="T">Indica la natura dell'aggiornamento. T=0 Nessun elenco di articoli forniti.
    ''' T<0 Controllo su HPos1 e UltimoArticolo. T>0 Usa l'elenco dato.</param>
    ''' <remarks>Viene richiamata dal ComandoSalva o dopo l'Inserimento di un articolo nel
    ''' Foglio di Lavoro.</remarks>
    Public Sub QuantitàVoce_Aggiorna(ByRef R() As Short, Optional ByVal T As Short = 0)
        Dim Temp, NewRif, Indexarticolo, Stx As String
        Dim i, PM, PMA, g, rp, Articp As Short
        Dim IP() As Short


        ' Each chapter from SubCor to SubNum has its reference string rebuilt.
        For i = SubCor To SubNum
            Stx = StringaRif(i)
            NewRif = "" : ReDim IP(0) : g = 0
            While True
                If Stx = "" Then Exit While

                ' Entries are 11 characters followed by one separator, laid out as 4-digit PM,
                ' 4-digit PMA and 3-digit chapter; for example, "00120007002," gives 12, 7 and 2.
                Indexarticolo = Stx.Substring(0, 11)
                Stx = Stx.Substring(12)
                PM = Val(Indexarticolo.Substring(0, 4))
                PMA = Val(Indexarticolo.Substring(4, 4))

                rp = PM - numPrez
                Articp = PMA
                ' With R given, current-chapter entries are renumbered by their position in R:
                ' position + 1 + numPrez + NumPrezSub(SubCor - 1).
                If Not R Is Nothing Then
                    If Val(Indexarticolo.Substring(Indexarticolo.Length - 3)) = SubCor Then
                        For Articp = 0 To R.Length - 1
                            If R(Articp) = PMA Then
                                Articp = Articp + 1 + numPrez + NumPrezSub(SubCor - 1)
                                Exit For
                            End If
                        Next
                        If i = SubCor Then
                            For j As Short = 0 To R.Length - 1
                                If R(j) = PM Then
                                    PM = j + 1 + numPrez + NumPrezSub(SubCor - 1)
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    ' An Articp of 0 empties the entry, which drops it from NewRif.
                    If Articp = 0 Then Indexarticolo = ""
                Else    'gestione delle deleghe e modifiche
                    ' A negative T means deletion, and entries pointing into
                    ' PrimoArticolo..UltimoArticolo are dropped.
                    If T < 0 Then
                        If PM >= PrimoArticolo And PM <= UltimoArticolo Then Indexarticolo = ""
                        If PMA >= PrimoArticolo And PMA <= UltimoArticolo Then Indexarticolo = ""
                    End If
                    'Solo per la spaziatura di survey
                    'Accade quando viene effettuato un cambio di articolo o una delega
                    If PMA > UltimoArticolo Then Articp = PMA + T
                    ' Numbers past UltimoArticolo shift by T; for example, UltimoArticolo 10, T =
                    ' 1 and PM 12 give 13, and with T < 0 a PM equal to UltimoArticolo also moves.
                    If T > 0 And PM > UltimoArticolo Then PM += T
                    If T < 0 And PM >= UltimoArticolo Then PM += T

                End If

                ' Kept entries are re-emitted zero-padded; if the article number did not change,
                ' no quantity row needs editing.
                If Indexarticolo <> "" Then
                    NewRif &= Format(PM, "0000") & Format(Articp, "0000") & Indexarticolo.Substring(Indexarticolo.Length - 3) & ","

                    If Articp = Val(Mid$(Indexarticolo, 5, 4)) Then Continue While
                End If

                ' An entry pointing beyond GrRiepiloghi is skipped.
                If rp > GrRiepiloghi.Rows.Count - 1 Then
                    Stop
                    Continue While

                End If
                ' Column 5 gives the article's row in the chapter grid, and the scan runs below it
                ' until the next row matching NoEditR.C.
                rp = Val(GrRiepiloghi(5, rp).Value)

                For k As Short = rp + 1 To lstQ(i).RowCount - 1
                    Temp = lstQ(i)(0, k).Value
                    If RigoSpeciale(NoEditR.C, Temp) Then Exit For
                    If RigoSpeciale(NoEditR.Q, Temp) Then
                        ' "*"-marked quantity rows referring to PMA are cancelled if the entry was
                        ' dropped, or renumbered otherwise.
                        If Temp.StartsWith("*") Then
                            If Val(FunzioniRif(Temp, "n", "§")) = PMA Then
                                If Indexarticolo = "" Then
                                    QuantitàVoce_Annullata(Temp, i, k)
                                Else
                                    FunzioniRif(Temp, "n", Format(Articp))
                                    g += 1
                                    ReDim Preserve IP(g)
                                    IP(g) = k
                                    ' The "*" is cleared for now so later entries in this pass do
                                    ' not match the row again; IP records the row so it can be
                                    ' restored.
                                    Temp = Temp.Replace("*", " ")
                                End If
                                lstQ(i)(0, k).Value = Temp
                            End If
                        End If
                    End If
                Next

            End While

            ' Restores the "*" mark on every renumbered row; IP(0) is never filled.
            For j As Short = 1 To UBound(IP)
                Temp = lstQ(i)(0, IP(j)).Value
                lstQ(i)(0, IP(j)).Value = "*" & Temp.Substring(1)
            Next

            StringaRif(i) = NewRif
        Next

    End Sub

    Public Sub QuantitàVoce_Annullata(ByRef E As String, ByVal S As Short, ByRef R As Short, Optional ByRef PartiSimili As String = "")
        Dim Stx As String = ""
        Dim StrImp As String = ""
        Dim TT As Boolean = True

        'Verifica se è una nota di riga
        If E.StartsWith(vbSoh) Then
            Stx = E.Substring(1)
            If Stx = "" Then Stx = "?"
        End If

        ' E and the quantity text are reloaded from row R of chapter S, so the incoming E is
        ' overwritten.
        E = lstQ(S)(0, R).Value
        Stx = lstQ(S)(2, R).Value
        StrImp = lstQ(S)(7, R).Value

        ' With a quantity and a column-6 value, the referenced "q" is prepended; "3" and "4" give
        ' "3x4", and a negative "-4" gives "-3x-4".
        If Stx = "" Or lstQ(S)(6, R).Value = "" Then
            Stx = ""
        Else
            If Stx.StartsWith("-") Then
                Stx = "-" & FunzioniRif(E, "q", "§") & "x" & Stx
            Else
                Stx = FunzioniRif(E, "q", "§") & "x" & Stx
            End If
            ' An empty "q" would leave a leading "x", so it is removed.
            If Stx.StartsWith("x") Then Stx = Stx.Substring(1)
        End If

        ' On the main row the label becomes "EX voce n.<n>/<c>", and the "/<c>" part is cut when
        ' the label plus quantity reach CarR characters.
        If PartiSimili = "" Then    'E' la voce principale su cui viene premuto "Canc" nella Gr_Quantità
            'e, dunque, verra' annullata. Non serve avvisare il FdL.
            E = "EX voce n." & FunzioniRif(E, "n", "§") & "/" & FunzioniRif(E, "c", "§")
            Dim i As Short = E.IndexOf("/")
            If E.Length + Stx.Length >= CarR Then
                E = E.Substring(0, i)
            End If
            lstQ(S)(2, R).Value = Stx
            If Stx = "" Then lstQ(S)(6, R).Value = ""
        Else
            'Le parti sono diverse ma sono annullate tutte quante e dunque il risultato e' come
            'quello precedente. Avvisa il FdL.
            If Stx = "" Then
                ' With no quantity, column 3+4+5 text without any letters lets the "q" value stand
                ' in as the result.
                StrImp = lstQ(S)(3, R).Value + lstQ(S)(4, R).Value + lstQ(S)(5, R).Value 'Incidenze
                If StrImp <> "" And LCase(StrImp) = UCase(StrImp) Then
                    Stx = FunzioniRif(E, "q", "§")
                End If
            End If
            ' The row is relabelled, and the computed text is returned to the caller through
            ' PartiSimili.
            E = "Quantità di cui al n." & FunzioniRif(E, "n", "§")
            PartiSimili = Stx
        End If

    End Sub

End Class
