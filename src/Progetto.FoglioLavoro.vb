' Part of the worksheet form: it shows help and demo-save messages, keeps quantities and totals in
' step, reopens recent files, tracks whether saving is enabled and handles block selection and
' clipboard keys. A quantity edit flows from ModificaQuantità into AggiornaTotaleGenerale, which
' adds the differences into TotalGen and TotRibInc and then copies them into GrRiepiloghi, the
' FGrid1 row found by RigoGriglia and lbRisult. AggiornaPrimirighi then writes those totals into
' the ¶-separated PrimiRighi strings. SubCor (current chapter), Prz (current price row) and the
' shared totals arrays tie these methods together, so SubCor must point at a valid chapter before
' they run.
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.IO.Compression
Imports Ionic.Zip
Imports System.Array
Imports System.Math

Partial Public Class frmFoglioLavoro
    Inherits Form

#Region "Dichiarazione Variabili"

#End Region

    Private Sub lbHelp1_Click(sender As Object, e As EventArgs) Handles lbHelp1.Click
        ' The help text is built as one string where ¶ separates lines and \b and \t are inline
        ' markers left in the text as they are.
        Dim A As String = "¶" & "\b COME SELEZIONARE righi nel Foglio di Lavoro:"
        A = A & "¶" & "\t" & " > Muovere il CURSORE lungo la colonna azzurrina posta immediatamente a sinistra del Foglio di Lavoro."
        A = A & "¶" & "\t" & "   Se inseriti, questa colonna contiene la numerazione degli Articoli"
        A = A & "¶" & "\t" & " > Per tutta l'altezza di questa colonna, ad eccezione dell'ultimo rigo, il cursore assumerà l'aspetto di due freccette che puntano su due lineette orizzonatali."
        A = A & "¶" & "\t" & " > Puntare in corrispondenza del rigo desiderato, e muovere il cursore verso il basso o verso l'alto."
        A = A & "¶" & "\t" & " > Rilasciare il cursore, cosa possibile anche se è selezionato solo un rigo, per completare la selezione."
        A = A & "¶" & "\b" & "     A questo punto sono possibili tre azioni:"
        A = A & "¶" & "          1) Copiare, Tagliare, Eliminare il blocco così selezionato, tramite gli appositi comandi che all'uopo vengono visualizzati immediatamente sul foglio di Lavoro, a sinistra."
        A = A & "¶" & "          2) CONTINUARE la selezione utilizzando le frecce ""Su"" e ""Giù"" insieme al tasto ""Maiusc"""
        A = A & "¶" & "          3) Fare click in un punto qualsiasi del Foglio di Lavoro per DESELEZIONARE."
        A = A & "¶¶" & "\b" & " Informazioni sul FOGLIO di LAVORO e differenze tra il Vecchio e il Nuovo Programma."
        A = A & "¶" & "\b" & " \t " & " Nel Vecchio CompWord:"
        A = A & "¶" & "\t" & "      - Rappresenta a tutti gli effetti una LAVAGNA dove il Programma, di default, scrive i dati in archivio sotto forma di tabella."
        A = A & "¶" & "\t" & "      - Con essa l'utente si interfaccia in modo diretto, tramite il Mouse e la tastiera, per selezionare, copiare, eliminare e incollare,"
        A = A & "¶" & "              e scrivendo righi di commento e dati numerici, ove predisposto."
        A = A & "¶" & "\b >" & " \t " & " Nel Nuovo:"
        A = A & "¶" & "\t" & "     - E' solo un'IMMAGINE su cui vengono impressi i dati in archivio e basta."
        A = A & "¶" & "\t" & "     - Su di essa si sovrappone un BOX GIALLO EDITABILE, in cui è possibile scrivere testi di commento e dati numeri in funzione della sua posizione."
        A = A & "¶" & "              Il limite è rappresentato dal fatto che, ad esempio, per avviare la selezione dei righi occorre muovere il cursore sulla colonna azzurrina di cui sopra,"
        A = A & "¶" & "              e non risponde al cursore se non per posizione la casella di testo ove necessario."
        A = A & "¶" & "              Quindi incollare un blocco di righi è possibile solo utilizzando il pulsante ""INCOLLA IL BLOCCO MEMORIZZATO"","
        A = A & "¶" & "              che si alterna ai pulsanti ""COPIA TAGLIA e INCOLLA"" in funzione della Selezione NO  -  Selezione SI."
        A = A & "¶" & "\b            Ma è solo una questione di abitudine"
        A = A & "¶" & "              e, di contro, essendo la casella Gialla un oggetto di Sistema, offre il vantaggio che vi si può scrivere come nel ""Blocco Nete"" di Windows e quindi"
        A = A & "¶" & "              il testo è selezionabile e si può copiare, incollare tagliare ecc.."
        ' The text goes in through formMessaggi's default indexed property, together with the
        ' captions of the buttons to show (here only "O.K."), and the form is then shown modally.
        formMessaggi({"O.K."}, 0) = A
        formMessaggi.Text = "ATTIVAZIONE MODALITA' di SELEZIONE"
        formMessaggi.ShowDialog()

    End Sub

    ''' <summary>
    ''' With rMax = 0 only the title changes and A is shown as the caller passed it. Otherwise the
    ''' demo warning is appended, and Cmp selects the case: empty means the estimate fits the limit,
    ''' while "chapter/row" gives the cut-off point, so "3/120" is read as row 120 of chapter 3.
    ''' </summary>
    Private Sub ChiamaMessaggio(rMax As Short, A As String, Cmp As String, F() As String)
        Dim TitoloM As String = "Salva Computo per Versione Dimostrativa"
        If rMax = 0 Then
            TitoloM = "Salva Computo"
        Else
            Dim Msg1 = "¶" & "\l Click qui se vuoi installare già ora il Codice di Attivazione e Salvare"
            A = A & "Avvertenza!" & "¶" & "\t" & " \b Stai utilizzando una versione DEMO del programma."
            ' Format with an empty format string prints rMax as a plain number, e.g. 50.
            A = A & "¶" & "\t" & " E' consentito il pieno utilizzo delle procedure, ma il salvataggio è limitato solamente ai primi " & Format(rMax, "") & " Righi utili."
            If Cmp = "" Then
                A = A & "¶" & "Nel caso specifico il Computo sarà regolarmente salvato perchè rispetta i limiti consentiti." & Msg1 & "."
            Else
                A = A & "¶" & "Nel caso specifico il Computo non potrà essere salvato tutto ma fino al rigo n." & Cmp.Split("/")(1) & " del Capitolo n." & Cmp.Split("/")(0)
                A = A & "¶" & "Se vuoi Salvare tutto il Computo fai Click su ""ANNULLA"" e, senza chiudere il Programma, avvia la procedura che ti consente di installare il Codice di Attivazione"
                A = A & "¶" & "oppure" & "¶" & Msg1 & " TUTTO."
                A = A & "¶" & "\b Vuoi Salvare solo la porzione di Computo contenuta in questi limiti?"
            End If
        End If
        formMessaggi(F, 0) = A
        formMessaggi.Text = TitoloM
        formMessaggi.ShowDialog()
        ' VersioneDemo is read after the dialog closes, so if activation happened while the
        ' message was open the menu is rebuilt for the full version.
        If rMax > 0 And VersioneDemo = False Then
            CambiaMenu()
        End If
    End Sub

    Public Sub AvvertenzePerStampaDocumenti(ByRef A As String)
        Dim Rc As Short
        Dim Rgl As Short
        Dim InizioSub As Boolean
        Dim Titolo As Short
    End Sub

    Private Sub lbNomeCapitolo_Click(sender As Object, e As EventArgs) Handles lbNomeCapitolo.Click
    End Sub

#Region "Funzioni Quantità e Incrementi "

    ''' <summary>
    ''' Mis is the old quantity of row R; when it is 0 it is read again from column 7. The old and
    ''' new quantities are both turned into amounts through ImportoQuantità, and only the
    ''' differences are passed on. For example, going from 10 to 12 units at 5,00 passes +2 to the
    ''' quantity and +10,00 to the amount.
    ''' </summary>
    Private Sub ModificaQuantità(R As Short, C As Short, Optional Mis As Single = 0)
        ' SubCor is saved here and restored at the end, because the quantity and linked-quantity
        ' routines run between; with C = -1 the method returns before restoring it and before
        ' enabling save.
        Dim K As Short = SubCor
        If Mis = 0 Then Mis = Val(lstQ(SubCor)(7, R).Value)
        Dim Imp As Double = Mis
        Dim NuovoImp As Double, ImpC As Double
        ImportoQuantità(0, Imp, ImpC)
        ' Column 7 is the one the user edited, so the delegate label text is written both to it
        ' and to column 3 before the row is recalculated.
        If C = 7 Then
            lstQ(SubCor)(7, R).Value = lbDelegato.Text
            lstQ(SubCor)(3, R).Value = lbDelegato.Text
        End If
        Dim NuovoImpC As Double, Quant As Double
        Dim Kq As String = ""
        QuantitàRigo(R, Kq)
        Quant = Val(lstQ(SubCor)(7, R).Value)
        NuovoImp = Quant
        ImportoQuantità(0, NuovoImp, NuovoImpC)
        AggiornaTotaleGenerale(CSng(Quant - Mis), NuovoImp - Imp, NuovoImpC - ImpC)
        R = CShort(FGrid1.CurrentCell.RowIndex)
        AggiornaQuantitàCollegate("")
        If C = -1 Then Exit Sub
        SubCor = K
        ComandoSalva = True
    End Sub


    ''' <summary>
    ''' Mis defaults to Single.MaxValue as a marker: with no quantity change only the amount totals
    ''' are updated and the method returns before touching the summary grid or the incidences.
    ''' </summary>
    Private Sub AggiornaTotaleGenerale(Optional Mis As Single = Single.MaxValue, Optional P As Double = 0, Optional Pc As Double = 0)
        Dim Sc As String
        Dim S2 As Double, M5 As Double
        Dim Rg As Short, Div As Short
        Dim Diff As Double

        TotalGen(0) += P
        TotalGen(1) += Pc
        ' Before any progress statement (NumSal = 0) the contract amount follows the running
        ' total, and it is the divisor of the proportional incidences below.
        If NumSal = 0 Then ImportoContratto = TotalGen(0)
        Sc = lstQ(SubCor)(0, 0).Value
        TotRibInc(0, SubCor) += P
        TotRibInc(1, SubCor) += Pc
        ' Chapters marked with © or treated as lump-sum works also add their amount into the row-0
        ' slot of TotRibInc, which AggiornaPrimirighi later writes into PrimiRighi(5).
        If Sc.Contains("©") Or LavoriACorpo(Sc) Then
            TotRibInc(0, 0) += P
        End If
        If Mis = Single.MaxValue Then Exit Sub

        ' Summary columns 7 and 11 of price row Prz hold that price's total quantity and amount,
        ' so the deltas are added to them and written back as text with sDecim and nfi.
        GrRiepiloghi(7, Prz).Value = (Val(GrRiepiloghi(7, Prz).Value) + Mis).ToString(sDecim, nfi)
        GrRiepiloghi(11, Prz).Value = (Val(GrRiepiloghi(11, Prz).Value) + P).ToString(sDecim, nfi)
        If lstQ(SubCor)(0, 0).Value.ToString().Contains("¥") Then CapitoliSicurezza += P

        ' With an offer on a progress statement the safety and labour figures are proportional to
        ' the work done so far and capped at their contract values. For example, with SM(0) =
        ' 1000, earlier statements 20000, current 30000 and a contract of 100000, TotalGen(2)
        ' becomes 500.
        If chOfferta.Checked And NumSal > 0 Then
            S2 = Val(SM(0))
            M5 = Val(SM(3))
            TotalGen(2) = S2 * (TotSalPrecedenti(0) + TotalGen(0)) / ImportoContratto
            If TotalGen(2) > Val(SM(0)) Then TotalGen(2) = Val(SM(0))
            TotalGen(3) = M5 * (TotSalPrecedenti(0) + TotalGen(0)) / ImportoContratto
            If TotalGen(3) > Val(SM(3)) Then TotalGen(3) = Val(SM(3))
            PrimiRighi(3) = TotalGen(2).ToString(sDecim, nfi) & "¶" & TotalGen(3).ToString(sDecim, nfi) & "¶" & PrimiRighi(3).Split("¶")(2)
            PrimiRighi(4) = TotalGen(0).ToString(sDecim, nfi) & PrimiRighi(4).Substring(PrimiRighi(4).IndexOf("¶"))
        Else
            ' IncidenzeSM1 leaves its results in vSicurezza and vManoDopera, which are read right
            ' after the call and added to both the general and the chapter totals.
            IncidenzeSM1(P, Prz, False)
            S2 = vSicurezza
            M5 = vManoDopera
            TotalGen(2) += S2
            TotalGen(3) += M5
            TotRibInc(2, SubCor) += S2
            TotRibInc(3, SubCor) += M5
            ' Mode "4" in SM(2) or SM(5) replaces the accumulated values: the incidence is worked
            ' out again on the whole total and on each chapter's total from 1 to SubNum,
            ' overwriting what was added above.
            If SM(2) = "4" Or SM(5) = "4" Then
                IncidenzeSM2(TotalGen(0), 0)
                S2 = vSicurezza
                M5 = vManoDopera
                If SM(2) = "4" Then TotalGen(2) = S2
                If SM(5) = "4" Then TotalGen(3) = M5
                For Cap As Short = 1 To SubNum
                    IncidenzeSM2(TotRibInc(0, Cap), 0)
                    S2 = vSicurezza
                    M5 = vManoDopera
                    If SM(2) = "4" Then TotRibInc(2, Cap) = S2
                    If SM(5) = "4" Then TotRibInc(3, Cap) = M5
                Next
            End If
        End If

        ' The grid shows only the current chapter, so the price row Prz is mapped to its grid row
        ' before the amount in column 8 is rewritten.
        Rg = RigoGriglia(Prz)
        If FGrid1.Rows.Count = 0 Then Exit Sub
        Sc = FGrid1(6, Rg).Value
        P = Val(CompattaMoneta(Sc.Split("=")(0)))
        Div = 1
        ' Lump-sum pages divide by 100. For example, a price of 2000 with a value of 5 in column 7
        ' gives 100,00 instead of 10000,00.
        If Indice = "CorpiDopera" Then Div = 100
        Diff = Val(CompattaMoneta(FGrid1(8, Rg).Value))
        Sc = GrRiepiloghi(7, Prz).Value
        FGrid1(7, Rg).Value = Sc
        FGrid1(8, Rg).Value = Formatta(P * Val(Sc) / Div, "", "")
        ' Diff is the change in the row's shown amount, and it is added to lbRisult only when the
        ' row's tag marks it as included in that running result.
        Diff = Val(CompattaMoneta(FGrid1(8, Rg).Value)) - Diff
        If FGrid1(0, Rg).Tag <> "1" Then Exit Sub
        P = Val(CompattaMoneta(lbRisult.Text))
        lbRisult.Text = Formatta(P + Diff, "", "")
        If Val(CompattaMoneta(lbRisult.Text)) = 0 Then lbRisult.Text = "0,00"
    End Sub

    ''' <summary>
    ''' Writes the current totals into the PrimiRighi header strings. Progress statements ("sal"
    ''' files) and other files use different layouts, and each also depends on whether the offer
    ''' option is checked.
    ''' </summary>
    Public Sub AggiornaPrimirighi()
        Dim Sc As String, SicV As Double

        If SubCor > 0 Then
            Sc = lstQ(SubCor)(0, 0).Value
            If Sc.Contains("©") Then
                ' Ricava le incidenze in percentuale sull'operaio maggiorato del dato in archivio sulla funzione AggiornaTotaleGenerale
                PrimiRighi(5) = TotRibInc(0, 0).ToString("0.00", nfi) & "¶" & TotRibInc(1, 0).ToString("0.00", nfi)
            End If

            ' For lump-sum chapters this overwrites the © value set just above with the chapter's
            ' own total.
            If LavoriACorpo(Sc) Then
                PrimiRighi(5) = TotRibInc(0, SubCor).ToString("0.00", nfi)
            End If
        End If

        Dim sSM2 As Double, sSM5 As Double, S2 As Double, M5 As Double
        ' On progress statements the incidences are the contract values SM(0) and SM(3), scaled by
        ' the ratio of the current total to the contract amount.
        If TipoFile("") = "sal" Then
            'Per gli SM2 e SM5 di Sal(avanzamento), Non distingue Sm2 e Sm5 in 2 Varibili

            If chOfferta.Checked = False Then
                sSM2 = Val(SM(0))
                sSM5 = Val(SM(3))
                SicV = TotalGen(0)

                If SM(2) = "4" Then TotalGen(2) = sSM2 * SicV / ImportoContratto
                If SM(5) = "4" Then TotalGen(3) = sSM5 * SicV / ImportoContratto
            Else

                S2 = Val(SM(0))
                M5 = Val(SM(3))

                ' Values not in mode "4" are first passed through ConIncremento before being
                ' scaled.
                If SM(2) <> "4" Then S2 = ConIncremento(S2, True)
                If SM(5) <> "4" Then M5 = ConIncremento(M5, True)
                SicV = TotalGen(0)
                ' With price offers the second total, TotalGen(1), is used as the base instead of
                ' the first.
                If offertaPrezzi Then SicV = TotalGen(1)

                TotalGen(2) = S2 * SicV / ImportoContratto
                TotalGen(3) = M5 * SicV / ImportoContratto

            End If
            ' Only the first two fields of PrimiRighi(3) are replaced, and the third is kept, so
            ' the string must already hold at least three ¶-separated fields.
            PrimiRighi(3) = TotalGen(2).ToString(sDecim, nfi) & "¶" & TotalGen(3).ToString(sDecim, nfi) & "¶" & PrimiRighi(3).Split("¶")(2)

            ' Here the modes are stored after a ¥¥ prefix, while the non-progress layout below
            ' joins value, SM(1)/SM(4) and mode with single ¥ signs.
            PrimiRighi(4) = TotalGen(0).ToString(sDecim, nfi) & "¶" & TotalGen(1).ToString(sDecim, nfi) & "¶" & "¥¥" & SM(2) & "¶" & "¥¥" & SM(5)
        Else


            If chOfferta.Checked = False Then
                'Per Gli SM2, Sull'importo di SM(0), applica le Incidenze del dato in Totale Generale
                'Per Gli SM5, Sull'importo di SM(3), applica le Incidenze del dato in Totale Generale

                If SM(2) <> "4" Then SM(0) = TotalGen(2)
                ' Without an offer the computed incidences are copied back into SM(0) and SM(3)
                ' unless their mode is "4".
                If SM(5) <> "4" Then SM(3) = TotalGen(3)
            Else
                S2 = Val(SM(0))
                M5 = Val(SM(3))

                If SM(2) <> "4" Then S2 = ConIncremento(S2, True)
                If SM(5) <> "4" Then M5 = ConIncremento(M5, True)
                SicV = TotalGen(0)
                If offertaPrezzi Then SicV = TotalGen(1)

                TotalGen(2) = S2 * SicV / ImportoContratto
                TotalGen(3) = M5 * SicV / ImportoContratto
            End If
            PrimiRighi(4) = TotalGen(0).ToString(sDecim, nfi) & "¶" & TotalGen(1).ToString(sDecim, nfi) & "¶"
            PrimiRighi(4) = PrimiRighi(4) & TotalGen(2).ToString(sDecim, nfi) & "¥" & SM(1) & "¥" & SM(2) & "¶" & TotalGen(3).ToString(sDecim, nfi) & "¥" & SM(4) & "¥" & SM(5)
        End If

    End Sub


    Private Sub ControllaCorpi(ByRef X As Short, Optional R As String = "")
        If ConversioneInCorso Then
        End If
    End Sub

    ''' <summary>
    ''' NumPrezSub(SubCor - 1) is the number of price rows before the current chapter. For example,
    ''' with 15 before it, price row 18 maps to grid row 2. Results below 0 are clamped to 0, and
    ''' SubCor must be at least 1.
    ''' </summary>
    Private Function RigoGriglia(R As Short) As Short
        Dim A = (R - NumPrezSub(SubCor - 1)) - 1
        If A < 0 Then A = 0
        RigoGriglia = A
    End Function

#End Region

#Region "FOGLIO DI LAVORO"

    Private Sub lbEditSC_Click(sender As Object, e As EventArgs) Handles lbEditSC.Click
        SenzaCodice(False)
    End Sub

    ''' <summary>
    ''' Goes through every chapter from 1 and every row after the header row 0, numbering price rows
    ''' in NumR. Each quantity row that has no quantity gets one from QuantitàRigo, and its quantity
    ''' and amount are copied to the summary row of the last price counted. When the loop ends
    ''' SubCor holds MaxSub + 1.
    ''' </summary>
    Private Sub ComputoImportato()
        Dim CliEx As String = Cliente
        Dim F() As String, NumR As Short
        Dim Perc As String = ""
        ' Legge materiale nel file
        F = LeggeScriveFile(CliEx, Perc, "R", True, Nothing)

        NumR = 0 : SubCor = 0 : Prz = 0
        Dim MaxSub As Short = lstQ.Count - 1
        For SubCor = 1 To MaxSub
            Dim Rmax As Short = lstQ(SubCor).Rows.Count - 1
            For R As Short = 1 To Rmax
                If RigoSpeciale(NoEditR.C, lstQ(SubCor)(0, R).Value) Then
                    'Solo se Sono Prezzi
                    NumR += 1

                Else
                    Dim Kq As String = lstQ(SubCor)(7, R).Value
                    Dim Kc As String = Kq
                    If Val(Kq) = 0 Then
                        Kq = "/"
                        ' The "/" value is passed in Kq when there is no stored quantity, and
                        ' whatever QuantitàRigo leaves in Kq is stored back in column 7.
                        QuantitàRigo(R, Kq)
                        lstQ(SubCor)(7, R).Value = Kq
                    End If
                    Dim X As Double = Val(Kq)
                    ImportoQuantità(NumR, X)
                    'Riporta il dato sui Prezzi
                    GrRiepiloghi(7, NumR).Value = Kq
                    GrRiepiloghi(11, NumR).Value = X.ToString(nMoneta(""), nfi)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Shows the file list as list type 3. W holds the column widths (230 when empty) and gets
    ''' ";350;f" appended, and the number of columns comes from the tab-separated fields of Lst(0),
    ''' so Lst must not be empty. F carries the title in and the chosen entry out, and an empty F
    ''' means nothing was chosen.
    ''' </summary>
    Private Sub TriangoloGiu(Lst As List(Of String), W As String, ByRef F As String)
        Dim Dl As New frmListe
        Dl.tipoLista = 3
        Dl.Lst = Lst
        If W = "" Then W = "230"
        Dl.FGrid1.ColumnCount = Lst(0).Split(ControlChars.Tab).Length
        W = W & ";350;f"
        Dl.btnCerca.Visible = False
        Dl.tipoLista = 3 : Dl.Lst = Lst
        Dl.Location = New Point(Me.Left + FMenu.Width + 2, Me.Top + FMenu.Top + 117)
        Dl.tipoLista = 3 : Dl.dimColonne = W : Dl.Text = F
        Dl.lbNotazioni.Text = "Progetto Ufficiale e Varianti di riferimento per eventuali SAL,  non sono in elenco perchè non Modificabili."
        Dl.ShowDialog()
        F = Dl.lbNotazioni.Text
        Dl.Dispose()

        If F = "" Then Exit Sub
        ' An entry containing "-" names an existing file: only the part before the dash is kept,
        ' and answering No to the overwrite prompt clears F.
        If F.Contains("-") Then
            F = F.Split("-")(0).Trim
            If MsgBox("Vuoi davvero Sovrascrivere il File """ & F & """?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then F = ""
        End If
    End Sub

    Public Sub ApriRecente(A As String, Optional I As Short = -1)
        'Da file Recenti
        'Salva (Senza Msg per Versioni Dimostrative)

        If I <> 0 Then
            SalvaComputo(0, "")
            If msgResult = "Annulla" Then Exit Sub

        End If


        ' The previous folder, file name and read-only and no-changes flags are kept so they can
        ' be compared after the reload.
        Dim CPer As String = CartellaCorrente
        Dim CF As String = Path.GetFileName(Cliente)
        Dim VL As Boolean = SoloLettura
        Dim NOM As Boolean = NoModifiche


        Riapertura = True
        ComandoSalva = False
        CartellaCorrente = Path.GetDirectoryName(A)
        A = Path.GetFileName(A)
        ' The file name is rewritten with only the first letter in upper case, e.g. "eSEMPIO"
        ' becomes "Esempio".
        A = A.Substring(0, 1).ToUpper & A.Substring(1).ToLower

        ' General data is read again only when the folder changes, compared without regard to
        ' case.
        If CartellaCorrente.ToLower <> CPer.ToLower Then DatiGeneraliLegge()
        NoModifiche = False : Cliente = CartellaCorrente & "\" & A
        Me.frmFoglioLavoro_Load(Nothing, Nothing)
        CPer = Path.GetFileName(Cliente)
        ' And binds tighter than Or, so each test is true when exactly one of the old and new
        ' states holds: an S-prefixed name, read-only, or no-changes. Any such change rebuilds the
        ' menu.
        If CF.StartsWith("S") And Not CPer.StartsWith("S") Or CF.StartsWith("S") = False And CPer.StartsWith("S") Then
            CambiaMenu()
        ElseIf SoloLettura And VL = False Or SoloLettura = False And VL Then
            CambiaMenu()
        ElseIf NoModifiche And NOM = False Or NoModifiche = False And NOM Then
            CambiaMenu()
        End If
    End Sub

    Private Sub lbPercorso_MouseHover(sender As Object, e As EventArgs) Handles btnCartella.MouseHover, lbPercorso.MouseHover
        If MieVariabili.SoloLettura Then Exit Sub
        btnCartella.BackColor = Color.Silver : lbPercorso.BackColor = Color.Silver
    End Sub

    Private Sub lbPercorso_MouseLeave(sender As Object, e As EventArgs) Handles btnCartella.MouseLeave, lbPercorso.MouseLeave
        If MieVariabili.SoloLettura Then Exit Sub
        btnCartella.BackColor = FMenu.BackColor : lbPercorso.BackColor = FMenu.BackColor
    End Sub

    Private Sub lbPercorso_Click(sender As Object, e As EventArgs) Handles btnCartella.Click, lbPercorso.Click
        frmGestioneApertura.ShowDialog()
    End Sub
#End Region

    Private Sub FGrid1_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles FGrid1.CellMouseDown

    End Sub

    ''' <summary>
    ''' Reflects and drives the enabled state of the Save menu item. In read-only or no-changes mode
    ''' it always reads False and assignments are ignored, while a normal assignment enables or
    ''' disables Save and Undo together.
    ''' </summary>
    Public Property ComandoSalva As Boolean
        Get
            If SoloLettura Or NoModifiche Then Return False Else Return FMenu.lbSalva.Enabled
        End Get
        Set(value As Boolean)
            If SoloLettura Or NoModifiche Then Exit Property
            FMenu.lbSalva.Enabled = value
            FMenu.lbAnnulla.Enabled = value
        End Set
    End Property

#Region "Rilevamento Tasti Freccia e Immissione Dati"

    ''' <summary>
    ''' K is a key code, 38 for Up and 40 for Down. The first call (InizBl = 0) anchors the block on
    ''' the current row, and later calls move the cursor row, scrolling by one row at the page
    ''' edges, and extend FineBl one step in the same direction.
    ''' </summary>
    Private Sub SelConFrecce(K As Short)
        pnlBlocco.Left = -32768
        FEdit.Visible = False
        ModSel = False
        ' ReDim takes an upper bound, so ListaSel gets GrSub.RowCount + 1 entries and any row
        ' index up to RowCount can be marked.
        ReDim ListaSel(GrSub.RowCount)
        Dim RigoTesto As Short = TxtWord.GetLineFromCharIndex(TxtWord.SelectionStart)
        Dim NumRighi As Short = TxtWord.GetLineFromCharIndex(TxtWord.Text.Length)
        If InizBl = 0 Then
            If K = 38 Then
                ' On Up the row is first moved down by the index of the edit box's last line, so a
                ' multi-line edit counts as several rows.
                RigoCorrente += NumRighi
                CurrentRow = RigoCorrente - PrimoRigo
            End If
            InizBl = RigoCorrente
            FineBl = InizBl
            ClicSel = -1
            ListaSel(InizBl) = -1
            FEdit.Visible = False
            SelFrecce = True
            ScriveFoglio(0)
            AttivaSelezione(-1, 0)
        Else
            Select Case K
                Case 38
                    ' Row 1 is the top limit, and the early exit leaves FineBl unchanged.
                    If CurrentRow + PrimoRigo = 1 Then Exit Sub
                    RigoCorrente -= 1
                    CurrentRow = RigoCorrente - PrimoRigo
                    If CurrentRow = -1 Then
                        PrimoRigo -= 1
                        CurrentRow = 0
                        VScrollBar1.Value = PrimoRigo
                    End If
                Case 40
                    Dim Righi As New List(Of String)
                    Righi = UtilitàVarie.GetTextBoxLines(TxtWord)
                    ' When the caret is on the last line of a multi-line edit, the cursor jumps
                    ' past those lines and the box is cleared while NoTextChanged is True.
                    If Righi.Count > 0 And TxtWord.GetLineFromCharIndex(TxtWord.SelectionStart) = Righi.Count - 1 Then
                        CurrentRow = CurrentRow + Righi.Count - 1
                        NoTextChanged = True
                        TxtWord.Text = ""
                        NoTextChanged = False
                    End If
                    ' LargeChange is the number of visible rows: below the last visible row the
                    ' cursor moves down, otherwise the sheet scrolls one row as long as rows
                    ' remain below the page.
                    If CurrentRow < VScrollBar1.LargeChange - 1 Then
                        CurrentRow += 1
                        RigoCorrente += 1
                    Else
                        If Not (PrimoRigo + VScrollBar1.LargeChange < lstQ(SubCor).RowCount) Then Exit Sub
                        If PrimoRigo = lstQ(SubCor).RowCount - 1 Then Exit Sub
                        PrimoRigo += 1
                        RigoCorrente += 1
                        ScriveFoglio(0)
                        VScrollBar1.Value = PrimoRigo
                        CurrentRow = VScrollBar1.LargeChange - 1
                    End If
            End Select
            If K = 38 Then
                FineBl -= 1
            Else
                FineBl += 1
            End If
            ClicSel = -1
            ListaSel(InizBl) = -1
            ScriveFoglio(0)
        End If
    End Sub

#End Region

#Region "Rilevamento Funzione Copia Taglia Incolla"

    ''' <summary>
    ''' The shortcuts work only while a block is selected, by mouse (ModSel) or by arrows
    ''' (SelFrecce). Since And binds tighter than Or, Ctrl+C or Ctrl+Insert copies, Shift+Delete or
    ''' Ctrl+X cuts, and a plain Delete goes to the same handler with bt_Elimina as sender.
    ''' </summary>
    Private Sub picForm_KeyDown(sender As Object, e As KeyEventArgs) Handles picForm.KeyDown
        If ModSel Or SelFrecce Then
            If e.Control And e.KeyCode = Keys.C Or e.Control And e.KeyCode = Keys.Insert Then
                bt_Copia_Click(bt_Copia, Nothing)
                Exit Sub
            End If
            If e.Shift And e.KeyCode = Keys.Delete Or e.Control And e.KeyCode = Keys.X Then
                bt_Taglia_Click(bt_Taglia, Nothing)
                Exit Sub
            End If
            If e.KeyCode = Keys.Delete Then
                bt_Taglia_Click(bt_Elimina, Nothing)
            End If
        End If
    End Sub

#End Region

    Public Delegate Sub D_GestioneControl(e As KeyEventArgs)

End Class
