' Builds the payment certificate for statement NumSal, shows it, and prints it as an RTF document.
' The constructor reads contract amounts from the project file and from shared state (PrimiRighi,
' SM, TotalGen, TotSalPrecedenti, dCertificato), fills the summary grid and labels, and hooks the
' side menu and click handlers. Load then sets editability with ColoreCelle and runs
' CalcolaCertificato, which derives the retentions and the amount due from the labels. Editable
' labels are changed through the shared FEdit editor, and their TextChanged events rerun the
' calculation while the form is visible. On closing, dates, stored materials, flags and extra
' retentions are written back into PrimiRighi and dCertificato and saved.
Imports System.Text
Imports System.IO

Public Class frmCertificato
    ''' <summary>
    ''' Side menu built in CambiaMenu; clicks on its child controls are routed to ClicMenu.
    ''' </summary>
    Dim FMenu As New formMenu
    ''' <summary>
    ''' Single floating editor shared by every editable label; ClicOggetti places it on the clicked
    ''' control, and its CaratteriSpeciali callback drives arrow navigation.
    ''' </summary>
    Dim FEdit As New FormEdit
    ''' <summary>
    ''' Label currently under FEdit, set at the end of ClicOggetti and read by CaratteriSpeciali to
    ''' pick the neighbour to move to.
    ''' </summary>
    Dim ControlloAttivo As Label

    ''' <summary>
    ''' Signature of the callback FEdit receives for special keys; CaratteriSpeciali only looks at
    ''' DC, which carries "&lt;" or "&gt;".
    ''' </summary>
    Public Delegate Sub D_CaratteriSpeciali(ByVal e1 As System.Windows.Forms.KeyEventArgs, ByVal e2 As System.Windows.Forms.KeyPressEventArgs, ByVal DC As String)

    ''' <summary>
    ''' Labels are filled here while the form is not yet visible, so lbGiacenti1_TextChanged and
    ''' chVentesimo_CheckedChanged return early and the full calculation runs once from Load.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        CambiaMenu()
        ' Project file for the work named in PrimiRighi(6), read as UTF-8; its fifth line holds
        ' the amounts, first "/" field split on "¶". Only Importi(0), and Importi(1) under
        ' offertaPrezzi, are used as read; the rest is recomputed below.
        Dim Percorso As String = CartellaCorrente & "\" & PrimiRighi(6) & "_Prg"
        Dim Righe(), Importi() As String
        Dim Sic, Mdo As Double
        Dim Ribasso As String
        Dim Imp As Double
        Dim Testo As String
        Dim SicPrec, MdoPrec As Double
        Dim Acconti As Double = 0
        Righe = LeggeScriveFile(Percorso, "", "R", False, Encoding.UTF8)
        Importi = Righe(4).Split("/")(0).Split("¶")
        ' Safety and labour come from SM(0) and SM(3); when their companion flags SM(2) and SM(5)
        ' are not "4" they pass through ConIncremento, and the same test recurs for the statement
        ' totals further down.
        Sic = Val(SM(0))
        Mdo = Val(SM(3))
        Ribasso = Math.Abs(prcRibasso).ToString("0.000", nfi) & "%"
        If SM(2) <> "4" Then Sic = FunzioniCompword.ConIncremento(Sic, True)
        If SM(5) <> "4" Then Mdo = FunzioniCompword.ConIncremento(Mdo, True)
        Imp = Val(Importi(0))
        ' In discount mode the base also passes through ConIncremento, so base, safety and labour
        ' are on the same footing before the percentage is applied.
        If Not offertaPrezzi Then Imp = FunzioniCompword.ConIncremento(Imp, True)
        If Not offertaPrezzi Then
            ' The percentage applies only to the part above safety and labour. Example: Imp
            ' 100000, Sic 5000, Mdo 15000, prcRibasso -10 gives 80000 × -10 / 100 = -8000 and a
            ' net of 92000; the grid later shows 8000 through Math.Abs.
            Importi(1) = ((Imp - Sic - Mdo) * prcRibasso / 100).ToString(nfi)
            Importi(2) = Formatta(Imp + Val(Importi(1)))
            If PrimiRighi(6).StartsWith("V") Then FGrid0.Columns(1).HeaderText = "Importo Variante"
        Else
            ' With offered prices the third column shows the offered amount instead of a
            ' percentage, the net adds safety and labour on top of it, and the discount labels are
            ' hidden.
            Ribasso = Formatta(Val(Importi(1)))
            Importi(2) = Formatta(Val(Importi(1)) + Sic + Mdo)
            FGrid0.Columns(2).HeaderText = "Importo Prezzi" & Chr(160) & "Offerti"
            FGrid0.Columns(5).Visible = False
            lbTotaleLordoL.Text = "Totale Lavori"
            lbSoggettoAribassoL.Text = "S O M M A N O"
            lbRibassoL.Visible = False
            lbRibasso.Visible = False
            Label50.Visible = False
            lbTotaleNetto.Visible = False
            If PrimiRighi(6).StartsWith("V") Then
                FGrid0.Columns(1).Visible = False
                FGrid0.Columns(2).HeaderText = "Importo Variante"
            End If
        End If
        ' Column 1 shows the base through ConIncremento(..., False), independent of the True
        ' conversion above, column 5 the absolute discount, column 6 the net; CalcolaCertificato
        ' reads cells 1 and 2 and StampaCertificato cell 6 of this single row.
        FGrid0.Rows.Add(PrimiRighi(6), Formatta(FunzioniCompword.ConIncremento(Val(Importi(0)), False)), Ribasso, Formatta(Sic), Formatta(Mdo), Formatta(Math.Abs(Val(Importi(1)))), Importi(2))
        FGrid0.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Grafica.Fonte(3, 8, 1, 0, 0)
        FGrid0(0, 0).Style.Font = Grafica.Fnt
        ' A positive percentage is an increase, so the header wording flips; CalcolaCertificato
        ' and the printout follow the same sign rule.
        If prcRibasso > 0 Then
            FGrid0.Columns(2).HeaderText = FGrid0.Columns(2).HeaderText.Replace("Ribasso", "Aumento")
            FGrid0.Columns(5).HeaderText = FGrid0.Columns(5).HeaderText.Replace("Ribasso", "Aumento")
        End If
        lbSAL.Text = NumSal.ToString
        ' Work to date is this statement's total plus previous statements; under offered prices
        ' index 1 replaces index 0 and ConIncremento is skipped.
        Imp = TotalGen(0) + TotSalPrecedenti(0)
        If Not offertaPrezzi Then
            Imp = FunzioniCompword.ConIncremento(Imp, True)
        Else
            Imp = TotalGen(1) + TotSalPrecedenti(1)
        End If
        lbLavori.Text = Formatta(Imp)
        ' PrimiRighi(2) holds three stored-material entries separated by "¶", each
        ' "description¥amount"; fewer than three entries or a missing "¥" throws here. FormClosing
        ' rebuilds it in the same shape.
        Testo = PrimiRighi(2)
        txtGiacenti1.Text = Testo.Split("¶")(0).Split("¥")(0)
        lbGiacenti1.Text = Testo.Split("¶")(0).Split("¥")(1)
        txtGiacenti2.Text = Testo.Split("¶")(1).Split("¥")(0)
        lbGiacenti2.Text = Testo.Split("¶")(1).Split("¥")(1)
        txtGiacenti3.Text = Testo.Split("¶")(2).Split("¥")(0)
        lbGiacenti3.Text = Testo.Split("¶")(2).Split("¥")(1)
        ' Gross total is work plus the three stored-material amounts; lbGiacenti1_TextChanged
        ' repeats this sum when an amount is edited.
        lbTotaleLordo.Text = Formatta(Val(CompattaMoneta(lbLavori.Text)) + Val(CompattaMoneta(lbGiacenti1.Text)) + Val(CompattaMoneta(lbGiacenti2.Text)) + Val(CompattaMoneta(lbGiacenti3.Text)))
        ' dCertificato packs the extra-retention description, its percentage and the advance as
        ' three "¥" fields, written back in the same order on closing.
        txtAltraRitenuta.Text = dCertificato.Split("¥")(0)
        lbAltraRitenuta.Text = dCertificato.Split("¥")(1)
        lbAnticipazione.Text = dCertificato.Split("¥")(2)
        ' Third "¶" field of PrimiRighi(3) is a comma list of booleans in fixed positions: 0
        ' chVentesimo, 1 chInfortuni, 2 to 5 optArrotonda0 to optArrotonda3; positions 6 to 8 are
        ' not used here but are carried over on closing.
        Testo = PrimiRighi(3).Split("¶")(2)
        chVentesimo.Checked = CBool(Testo.Split(",")(0))
        chInfortuni.Checked = CBool(Testo.Split(",")(1))
        optArrotonda0.Checked = CBool(Testo.Split(",")(2))
        optArrotonda1.Checked = CBool(Testo.Split(",")(3))
        optArrotonda2.Checked = CBool(Testo.Split(",")(4))
        optArrotonda3.Checked = CBool(Testo.Split(",")(5))
        ' Index 2 and 3 of TotalGen and TotSalPrecedenti feed the safety and labour labels for
        ' this and previous statements, with the same SM(2)/SM(5) conversion as the contract
        ' figures.
        Sic = TotalGen(2)
        Mdo = TotalGen(3)
        SicPrec = TotSalPrecedenti(2)
        MdoPrec = TotSalPrecedenti(3)
        If SM(2) <> "4" Then
            Sic = FunzioniCompword.ConIncremento(Sic, True)
            SicPrec = FunzioniCompword.ConIncremento(SicPrec, True)
        End If
        If SM(5) <> "4" Then
            Mdo = FunzioniCompword.ConIncremento(Mdo, True)
            MdoPrec = FunzioniCompword.ConIncremento(MdoPrec, True)
        End If
        lbSicSal.Text = Formatta(Sic)
        lbMdoSal.Text = Formatta(Mdo)
        lbSicPrecedente.Text = Formatta(SicPrec)
        lbMdoPrecedente.Text = Formatta(MdoPrec)
        Sic += SicPrec
        ' When the flag is "4" or prices are offered, the cumulative total is taken from
        ' frmFoglioLavoro's status totals instead of this sum, so the per-statement labels and the
        ' total can come from different sources.
        If SM(2) = "4" Or offertaPrezzi Then Sic = Val(CompattaMoneta(frmFoglioLavoro.ssTotSicurezza.Text))
        Mdo += MdoPrec
        If SM(5) = "4" Or offertaPrezzi Then Mdo = Val(CompattaMoneta(frmFoglioLavoro.ssTotManoDopera.Text))
        lbTotSicurezza.Text = Formatta(Sic)
        lbTotManodopera.Text = Formatta(Mdo)
        ' From the second statement on, the extra retention, its percentage, the advance and the
        ' recovery percentage are painted cyan, which ClicOggetti treats as not editable.
        If NumSal > 1 Then
            Dim C As Color = Color.Cyan
            lbAltraRitenuta.BackColor = C : txtAltraRitenuta.BackColor = C : lbRecupero.BackColor = C : lbPercento1.BackColor = C : lbAnticipazione.BackColor = C
        End If
        ' FGrid1 rows feed the list of earlier certificates when printing, and FGrid2 row 0 is
        ' rewritten by the rounding code and saved on closing; lbAcconti shows Acconti after the
        ' call and is subtracted in CalcolaCertificato.
        LeggeSalEmessi(FGrid1, Acconti, FGrid2, 0)
        lbAcconti.Text = Formatta(Acconti)
        ' CaratteriSpeciali is reached only through this delegate, so arrow navigation between
        ' stored-material fields depends on this assignment.
        FEdit.CaratteriSpeciali = New D_CaratteriSpeciali(AddressOf CaratteriSpeciali)
    End Sub

    ''' <summary>
    ''' ColoreCelle sets which fields are editable, then CalcolaCertificato computes all derived
    ''' labels once, since the change handlers skipped the updates made while the form was hidden.
    ''' </summary>
    Private Sub frmCertificato_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ColoreCelle()
        CalcolaCertificato()
        If ConversioneInCorso Then 'Secca l'apertura del certificato (per conversione automatica dati o Importazione Variante)
            ' Called with Nothing arguments, which the handler never reads; it saves everything
            ' and disposes the form straight away.
            frmCertificato_FormClosing(Nothing, Nothing)
        End If
    End Sub
    Private Sub frmCertificato_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Salvare Date, ALtre Ritenute e Ventesimo
        PrimiRighi(1) = frmStampaDocumenti.lbDataSal.Text & "¶" & CompattaMoneta(FGrid2(1, 0).Value) & "¶" & CompattaMoneta(FGrid2(2, 0).Value) & "¶" & CompattaMoneta(txtRecupero.Text)
        'salvare giacenti
        PrimiRighi(2) = txtGiacenti1.Text & "¥" & lbGiacenti1.Text & "¶" & txtGiacenti2.Text & "¥" & lbGiacenti2.Text & "¶" & txtGiacenti3.Text & "¥" & lbGiacenti3.Text
        ' Taken before PrimiRighi(3) is replaced, so positions 6 to 8 of the old flag list can be
        ' restored.
        Dim SVS As String() = PrimiRighi(3).Split("¶")(2).Split(",")
        ' First two fields store the raw TotalGen(2) and TotalGen(3) formatted with nfi; the flag
        ' list keeps the order read in the constructor and ends with a comma so the three
        ' carried-over values can follow. During conversion they are dropped and the list ends on
        ' that comma.
        PrimiRighi(3) = TotalGen(2).ToString("0.00", nfi) & "¶" & TotalGen(3).ToString("0.00", nfi) & "¶" & chVentesimo.Checked & "," & chInfortuni.Checked & "," & optArrotonda0.Checked & "," & optArrotonda1.Checked & "," & optArrotonda2.Checked & "," & optArrotonda3.Checked & ","
        If Not ConversioneInCorso Then
            PrimiRighi(3) &= SVS(6) & "," & SVS(7) & "," & SVS(8)
        End If
        dCertificato = txtAltraRitenuta.Text & "¥" & lbAltraRitenuta.Text & "¥" & lbAnticipazione.Text
        ' Persists indices 0 to 3 of PrimiRighi; general data is saved as well only outside
        ' conversion.
        SalvaPrimiRighi("0,1,2,3", "")
        If Not ConversioneInCorso Then DatiGeneraliSalva()
        ' The form disposes itself here, both on a normal close and when Load goes straight
        ' through this handler.
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Builds the left-hand menu and routes clicks: controls whose parent is FMenu go to ClicMenu,
    ''' all others go to ClicOggetti and become tab stops.
    ''' </summary>
    Private Sub CambiaMenu()
        FMenu.AzzeraMenu(Nothing)

        ' Entries in the form CreaListaMenu expects; ClicMenu matches the text returned by
        ' formMenu.txtMenu against "sic" and "stampa".
        Dim VettMenu = {"[10/]Certificato di Pagamento|35", ".Sicurezza e Mano d'Opera|25", ".[10§]S T A M P A|30", "..|0"}
        ' The menu fills the strip left of FGrid0, 3 pixels short of the grid, at full client
        ' height.
        CreaOggetto(FMenu, Me, 0, 0, FGrid0.Left - 3, Me.ClientSize.Height, 0, "LTB", 1, 0)
        FMenu.CreaListaMenu(VettMenu, 0)

        ' Collected after the menu exists, so its items are included and get ClicMenu; the Short
        ' index limits the loop to 32767 controls.
        Dim Tutti As List(Of Control) = FindAllChildren(Me)
        For kl As Short = 0 To Tutti.Count - 1
            If Tutti(kl).Parent Is FMenu Then
                AddHandler Tutti(kl).Click, AddressOf ClicMenu
            Else
                AddHandler Tutti(kl).Click, AddressOf ClicOggetti
                Tutti(kl).TabStop = True
            End If
        Next
        SelezionaEtichetta(FMenu, "certificato")
    End Sub
    ''' <summary>
    ''' Writes the left cells of one row of the earlier-certificates table: number, date and amount
    ''' from FGrid1 row I, or blanks. A row is filled only when I + 1 &lt; NumSal, so with NumSal 3
    ''' rows 0 and 1 carry data and every later row is empty. With Flag True the row is closed with
    ''' an empty right cell; with False the caller writes the right cell and ends the row.
    ''' </summary>
    Private Sub CertificatiGiàSpediti(ByVal Fl As Short, ByVal I As Short, ByVal Flag As Boolean)
        Dim Sal, Data, Importo As String
        Sal = "" : Data = "" : Importo = ""
        If I + 1 < NumSal Then
            Sal = FGrid1(0, I).Value : Data = FGrid1(3, I).Value : Importo = FGrid1(2, I).Value
        End If
        PrintLine(Fl, "\pard\plain \s15\qc\nowidctlpar\widctlpar\intbl\adjustright \f2\fs20\lang1040\cgrid")
        PrintLine(Fl, "{\f1\fs18 " & Sal & "\cell " & Data & "\cell }")
        PrintLine(Fl, "\pard\s15\qr\nowidctlpar\widctlpar\intbl\adjustright")
        PrintLine(Fl, "{\f1\fs18 " & Importo & "\cell }")
        If Flag Then
            PrintLine(Fl, "\pard \s15\sl360\slmult1\nowidctlpar\widctlpar\intbl\adjustright")
            PrintLine(Fl, "{\b\f1\fs18 \cell }")
            PrintLine(Fl, "\pard\plain \nowidctlpar\widctlpar\intbl\adjustright \fs20\lang1040\cgrid")
            PrintLine(Fl, "{\fs18\charscalex75 \row}")
        End If
    End Sub
    ''' <summary>
    ''' Writes the certificate as RTF through the file-number API: a two-column table whose left
    ''' column lists earlier certificates in a fixed 30 rows (0 to 29) and whose right column is
    ''' built from vertically merged cells (\clvmgf starts a group, \clvmrg continues it) carrying
    ''' narrative and accounts, followed by a signature row.
    ''' </summary>
    Private Sub StampaCertificato()
        Dim Fl As Short = FreeFile() 'al ritorno dalla routine ci sarà:
        Dim FlTest As Short = Fl 'Il valore di FFile iniziale
        'in Fl, il valore di FreeFile se riuscito, oppure -1 se fallito
        frmOpzioniStampe.AprePerWord(Fl)
        ' Fl = -1 means opening for Word failed; the number reserved by FreeFile is closed and
        ' nothing is written.
        If Fl = -1 Then
            FileClose(FlTest)
        Else
            CreaRTF.BlocchiRTF(Fl, 1) : CreaRTF.BlocchiRTF(Fl, 2) : CreaRTF.BlocchiRTF(Fl, 4)

            PrintLine(Fl, "\pard \s15\li284\nowidctlpar\widctlpar\adjustright")
            Dim StrU As String = "CERTIFICATO n° " & Format(NumSal, "")
            If frmStampaDocumenti.chUltimo.Checked Then
                StrU &= " ed Ultimo"
            End If
            StrU &= " per il pagamento della  " & Format(NumSal, "") & "° RATA"
            PrintLine(Fl, "{\b\i\f1\fs24 " & StrU & "\par }")
            PrintLine(Fl, "\trowd \trgaph70\trrh-480\trleft-70\trkeep\trbrdrt\brdrs\brdrw10 \trbrdrl\brdrs\brdrw10 \trbrdrb\brdrs\brdrw10 \trbrdrr\brdrs\brdrw10 \trbrdrh\brdrs\brdrw10 \trbrdrv\brdrs\brdrw10 \clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb")
            PrintLine(Fl, "\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx2977\clvmgf\clvertalt\clbrdrt\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx9585\pard\plain \s15\qc\nowidctlpar\widctlpar\intbl\adjustright \f2\fs20\lang1040\cgrid")
            PrintLine(Fl, "{\f1 Certificati già spediti\cell }")



            PrintLine(Fl, "\pard \s15\qj\li72\ri159\sl-240\slmult0\nowidctlpar\widctlpar\intbl\adjustright")
            PrintLine(Fl, "{\b\f1 Visto il Contratto}")
            ' Net contract amount comes from grid cell 6; for a variant (PrimiRighi(6) differs
            ' from ProgUfficiale) it is passed to ImportiProgettoContrattoVariante before the
            ' contract sentence, and re-read from the grid for the variant sentence that follows.
            Dim Netto As Double = Val(CompattaMoneta(FGrid0.Rows(0).Cells(6).Value))
            If PrimiRighi(6) <> ProgUfficiale Then
                ImportiProgettoContrattoVariante(0, Netto, 0, 0, 0, "")
            End If
            PrintLine(Fl, "{\f1\fs18   " & DatiProgetto(1, 8) & ", con cui furono affidati alla suddetta Impresa i suindicati lavori per l'importo netto di " & Moneta & "\~" & Formatta(Netto) & "\par }")
            If PrimiRighi(6) <> ProgUfficiale Then
                PrintLine(Fl, "\pard \s15\qj\li72\ri159\sl-240\slmult0\nowidctlpar\widctlpar\intbl\adjustright")
                PrintLine(Fl, "{\b\f1 Visto l'Atto di Sottomissione }")
                PrintLine(Fl, "{\f1\fs18 " & DatiProgetto(1, 9) & "}")
                Dim vSic As Double = vSicurezza
                Dim vMdo As Double = vManoDopera
                Netto = Val(CompattaMoneta(FGrid0.Rows(0).Cells(6).Value))
                PrintLine(Fl, "{\f1\fs18 , dal quale risulta che il nuovo importo contrattuale dei lavori è pari a " & Moneta & "\~" & Formatta(Netto) & "\par }")
            End If
            ' Ends the heading row: empty right cell, then \row.
            PrintLine(Fl, "\pard \s15\qj\li-70\sl-240\slmult0\nowidctlpar\widctlpar\intbl\brdrr\brdrs\brdrw10\brsp80 \adjustright {\fs18 \cell }\pard\plain \nowidctlpar\widctlpar\intbl\adjustright \fs20\lang1040\cgrid {\row }")

            ' Header row of the certificate list; its right cell continues the merged column with
            ' \clvmrg.
            PrintLine(Fl, "\trowd \trgaph70\trrh-240\trleft-70\trkeep\trbrdrt")
            PrintLine(Fl, "\brdrs\brdrw10 \trbrdrl\brdrs\brdrw10 \trbrdrb\brdrs\brdrw10 \trbrdrr\brdrs\brdrw10 \trbrdrh\brdrs\brdrw10 \trbrdrv\brdrs\brdrw10 \clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx284")
            PrintLine(Fl, "\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx1333\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx2977")
            PrintLine(Fl, "\clvmrg\clvertalt\clbrdrt\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx9585\pard\plain \s15\qc\nowidctlpar\widctlpar\intbl\adjustright \f2\fs20\lang1040\cgrid")
            PrintLine(Fl, "{\f1 n.\cell Data\cell Importo\cell }\pard")
            PrintLine(Fl, "\s15\li-70\nowidctlpar\widctlpar\intbl\adjustright")
            PrintLine(Fl, "{\fs18\charscalex75 \cell }\pard\plain \nowidctlpar\widctlpar\intbl\adjustright \fs20\lang1040\cgrid")
            PrintLine(Fl, "{\charscalex75 \row }")

            '3 righe
            Dim I As Short = 0
            ' Rows 0 to 2 are complete rows sharing the header's definition.
            Do
                CertificatiGiàSpediti(Fl, I, True)
                I += 1
            Loop Until I > 2

            ' Row 3 keeps the right column merged with the rows above.
            PrintLine(Fl, "\trowd \trgaph70\trrh-240\trleft-70\trkeep\trbrdrt\brdrs\brdrw10 \trbrdrl")
            PrintLine(Fl, "\brdrs\brdrw10 \trbrdrb\brdrs\brdrw10 \trbrdrr\brdrs\brdrw10 \trbrdrh\brdrs\brdrw10 \trbrdrv\brdrs\brdrw10 \clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx284\clvertalc\clbrdrt")
            PrintLine(Fl, "\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx1333\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx2977\clvmrg\clvertalt\clbrdrt")
            PrintLine(Fl, "\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx9585")
            I = 3
            CertificatiGiàSpediti(Fl, I, True)

            ' Row 4 starts a new merged group whose top cell, written after CertificatiGiàSpediti
            ' with Flag False, holds the "Risultando" lines.
            PrintLine(Fl, "\trowd \trgaph70\trrh-240\trleft-70\trkeep\trbrdrt\brdrs\brdrw10 \trbrdrl")
            PrintLine(Fl, "\brdrs\brdrw10 \trbrdrb\brdrs\brdrw10 \trbrdrr\brdrs\brdrw10 \trbrdrh\brdrs\brdrw10 \trbrdrv\brdrs\brdrw10 \clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx284\clvertalc\clbrdrt")
            PrintLine(Fl, "\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx1333\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx2977\clvmgf\clvertalc\clbrdrl")
            PrintLine(Fl, "\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx9585")
            I = 4
            CertificatiGiàSpediti(Fl, I, False)

            PrintLine(Fl, "\pard \s15\li72\sl-240\slmult0\nowidctlpar\widctlpar\intbl\adjustright ")
            PrintLine(Fl, "{\b\f1\fs18 Risultando}")
            PrintLine(Fl, "{\f1\fs18  dalla contabilità, fino ad oggi, i seguenti conteggi:}")
            PrintLine(Fl, "{\fs18\charscalex75 \cell }")

            PrintLine(Fl, "\pard\plain \nowidctlpar\widctlpar\intbl\adjustright \fs20\lang1040\cgrid ")
            PrintLine(Fl, "{\fs18\charscalex75 \row }")

            ' Row 5 continues that group; its right cell is left empty and the row closed at once.
            PrintLine(Fl, "\trowd \trgaph70\trrh-240\trleft-70\trkeep\trbrdrt")
            PrintLine(Fl, "\brdrs\brdrw10 \trbrdrl\brdrs\brdrw10 \trbrdrb\brdrs\brdrw10 \trbrdrr\brdrs\brdrw10 \trbrdrh\brdrs\brdrw10 \trbrdrv\brdrs\brdrw10 \clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx284")
            PrintLine(Fl, "\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx1333\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx2977")
            PrintLine(Fl, "\clvmrg\clvertalt\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx9585")
            I = 5
            CertificatiGiàSpediti(Fl, I, False)

            PrintLine(Fl, "\pard \s15\nowidctlpar\widctlpar\intbl\adjustright {\fs18\charscalex75 \cell }\pard\plain \nowidctlpar\widctlpar\intbl\adjustright \fs20\lang1040\cgrid {\fs18\charscalex75 \row }")
            ' Row 6 starts the last merged group: the whole accounts block below goes into its
            ' right cell, and rows 7 to 29 extend it downward.
            PrintLine(Fl, "\trowd\trgaph70\trrh-240\trleft-70\trkeep\trbrdrt\brdrs\brdrw10 \trbrdrl\brdrs\brdrw10 \trbrdrb\brdrs\brdrw10 \trbrdrr\brdrs\brdrw10 \trbrdrh\brdrs\brdrw10 \trbrdrv\brdrs\brdrw10 \clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10")
            PrintLine(Fl, "\clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx284\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx1333\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr")
            PrintLine(Fl, "\brdrs\brdrw10 \cltxlrtb \cellx2977\clvmgf\clvertalt\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx9585")
            I = 6
            CertificatiGiàSpediti(Fl, I, False)


            PrintLine(Fl, "\pard \s15\li72\sl-230\slmult0\nowidctlpar\widctlpar\intbl\tx2765\tqr\tx4608\adjustright ")
            PrintLine(Fl, "{\b\f1\fs18 Ammontare dei Lavori:\par }")
            ' Amount lines use two tab stops: the currency symbol at the left one, the value at
            ' the right-aligned one.
            PrintLine(Fl, "{\f1\fs18 Per lavori e somministrazioni\tab " & SimbMon & "\tab " & lbLavori.Text)
            ' An empty first stored-material description prints a default wording, empty second
            ' and third ones a dashed line, so all three lines keep their place.
            StrU = Trim(txtGiacenti1.Text)
            If StrU = "" Then StrU = "Per materiali giacenti in cantiere"
            PrintLine(Fl, "\par " & StrU & "\tab " & SimbMon & "\tab " & lbGiacenti1.Text)
            Dim Lin As String = "-------------------------------------------"
            StrU = Trim(txtGiacenti2.Text)
            If StrU = "" Then StrU = Lin
            PrintLine(Fl, "\par " & StrU & "\tab " & SimbMon & "\tab " & lbGiacenti2.Text)
            StrU = Trim(txtGiacenti3.Text)
            If StrU = "" Then StrU = Lin
            PrintLine(Fl, "\par " & StrU & "\tab " & SimbMon & "\tab " & lbGiacenti3.Text)
            PrintLine(Fl, "\par }")
            PrintLine(Fl, "\pard \s15\li72\sl-120\slmult0\nowidctlpar\widctlpar\intbl\tx2765\tqr\tx4608\adjustright ")
            PrintLine(Fl, "{\f1\fs18 \tab ==================}{\f1\fs18\ul\par }")

            PrintLine(Fl, "\pard \s15\li72\sl-230\slmult0\nowidctlpar\widctlpar\intbl\tx2765\tqr\tx4608\adjustright ")
            PrintLine(Fl, "{\f1\fs18 S o m m a n o}")
            PrintLine(Fl, "{\f1\fs18 \tab " & SimbMon & "\tab " & lbTotaleLordo.Text & "\par }")
            PrintLine(Fl, "{\f1\fs18 - Sicurezza}")
            PrintLine(Fl, "{\f1\fs18 \tab " & SimbMon & "\tab " & lbTotSicurezza.Text & "\par }")
            PrintLine(Fl, "{\f1\fs18 - Mano d'Opera}")
            PrintLine(Fl, "{\f1\fs18 \tab " & SimbMon & "\tab " & lbTotManodopera.Text & "\par }")

            PrintLine(Fl, "{\f1\fs18 \tab ==================\par }")

            ' In discount mode the amount subject to discount and the discount or increase with
            ' its percentage come before the net; with offered prices only the amount to pay is
            ' shown. Both take the net from frmFoglioLavoro.ssTotNetto, not from lbTotaleNetto.
            If Not offertaPrezzi Then
                PrintLine(Fl, "{\f1\fs18 Importo soggetto a ribasso}")
                PrintLine(Fl, "{\f1\fs18 \tab " & SimbMon & "\tab " & lbSoggettoAribasso.Text & "\par }")
                ' Negative prcRibasso prints as Ribasso, zero or positive as Aumento.
                If prcRibasso < 0 Then
                    StrU = "Ribasso "
                Else
                    StrU = "Aumento "
                End If
                StrU &= "d'Appalto (" & Math.Abs(prcRibasso).ToString("0.000", nfi) & "%) "
                PrintLine(Fl, "{\f1\fs18 " & StrU & "\tab " & SimbMon & "\tab " & lbRibasso.Text & "}")
                PrintLine(Fl, "{\f1\fs18 \tab ==================\par}")
                PrintLine(Fl, "\pard \s15\li72\sl-230\slmult0\nowidctlpar\widctlpar\intbl\tx4466\tqr\tx6309\adjustright ")
                PrintLine(Fl, "{\f1\fs18 Totale netto dei lavori e delle somministrazioni\tab €\tab " & frmFoglioLavoro.ssTotNetto.Text & "\par }")
            Else
                PrintLine(Fl, "{\f1\fs18 Importo da liquidare}")
                PrintLine(Fl, "\pard \s15\li72\sl-230\slmult0\nowidctlpar\widctlpar\intbl\tx4466\tqr\tx6309\adjustright ")
                PrintLine(Fl, "{\f1\fs18 \tab €\tab " & frmFoglioLavoro.ssTotNetto.Text & "\par }")
            End If

            PrintLine(Fl, "\pard \s15\li72\sl-230\slmult0\nowidctlpar\widctlpar\intbl\tx2765\tqr\tx4608\adjustright ")

            Lin = "-------------------------------------------"
            ' The retention block prints only when txtRitenute has text; its heading appears only
            ' if one of the three retentions has a value, otherwise a bare "{\f1\fs18" group is
            ' opened so the "\par }" written below still balances.
            If txtRitenute.Text = "" Then
            Else
                If lbVentesimo.Text <> "" Or lbInfortuni.Text <> "" Or lb3AltraRitenuta.Text <> "" Then
                    PrintLine(Fl, "{\b\f1\fs18 RITENUTE CONTRATTUALI:}{\f1\fs18")
                    If lbVentesimo.Text <> "" Then
                        PrintLine(Fl, "\par - il ventesimo\tab €\tab " & lbVentesimo.Text)
                    End If
                    If lbInfortuni.Text <> "" Then
                        PrintLine(Fl, "\par - lo 0,5% per infortuni\tab " & SimbMon & "\tab " & lbInfortuni.Text)
                    End If
                    If lb3AltraRitenuta.Text <> "" Then
                        PrintLine(Fl, "\par - " & txtAltraRitenuta.Text & " (" & lbAltraRitenuta.Text & "%)\tab " & SimbMon & "\tab " & lb3AltraRitenuta.Text)
                    End If
                    ' The separator between retentions and advance recovery appears only when both
                    ' are present.
                    If txtRecupero.Text <> "" Then
                        PrintLine(Fl, "\par " & Lin)
                    End If
                Else
                    PrintLine(Fl, "{\f1\fs18")
                End If
                If txtRecupero.Text <> "" Then
                    PrintLine(Fl, "\par - recupero anticipazione\tab " & SimbMon & "\tab " & txtRecupero.Text)
                End If
                PrintLine(Fl, "\par }\pard \s15\li72\sl-120\slmult0\nowidctlpar\widctlpar\intbl\tx2765\tqr\tx4608\adjustright ")
                PrintLine(Fl, "{\f1\fs18 \tab ==================\par }")
            End If
            ' Opens a group that the "\par }" at the end of the acconti line closes.
            PrintLine(Fl, "\pard \s15\li72\sl-230\slmult0\nowidctlpar\widctlpar\intbl\tx4466\tqr\tx6309\adjustright{\f1\fs18 ")

            If txtRitenute.Text = "" Then
            Else
                PrintLine(Fl, "Dedotto il totale delle ritenute\tab €\tab " & txtRitenute.Text)
                PrintLine(Fl, "\par Rimane L'ammontare netto di\tab " & SimbMon & "\tab " & txtResto.Text)
            End If
            ' Previous payments are deducted in both modes; the credit line carries txtDaPagare,
            ' the amount before rounding.
            PrintLine(Fl, "\par Dedotti i precedenti acconti di complessivi \tab " & SimbMon & "\tab " & lbAcconti.Text & "\par }")

            PrintLine(Fl, "{\b\f1\fs18 Rimane il credito dell'Impresa di\tab\b0 " & SimbMon & "\tab\b " & txtDaPagare.Text & "}")
            PrintLine(Fl, "{\b\f1\fs18 \cell }")

            PrintLine(Fl, "\pard\plain \nowidctlpar\widctlpar\intbl\adjustright \fs20\lang1040\cgrid ")
            PrintLine(Fl, "{\fs18\charscalex75 \row }")

            PrintLine(Fl, "\trowd \trgaph70\trrh-240\trleft-70\trkeep\trbrdrt\brdrs\brdrw10 \trbrdrl")
            PrintLine(Fl, "\brdrs\brdrw10 \trbrdrb\brdrs\brdrw10 \trbrdrr\brdrs\brdrw10 \trbrdrh\brdrs\brdrw10 \trbrdrv\brdrs\brdrw10 \clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx284\clvertalc\clbrdrt")
            PrintLine(Fl, "\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx1333\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx2977\clvmrg\clvertalt\clbrdrt")
            PrintLine(Fl, "\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx9585\pard\plain \s15\qc\nowidctlpar\widctlpar\intbl\adjustright \f2\fs20\lang1040\cgrid")
            ' Rows 7 to 29 complete the list, so the table has 30 rows however many certificates
            ' exist.
            For I = 7 To 29
                CertificatiGiàSpediti(Fl, I, True)
            Next
            PrintLine(Fl, "\trowd \trgaph70\trleft-70\trkeep\trbrdrt\brdrs\brdrw10 \trbrdrl\brdrs\brdrw10 \trbrdrb\brdrs\brdrw10 \trbrdrr\brdrs\brdrw10 \trbrdrh\brdrs\brdrw10 \trbrdrv")
            PrintLine(Fl, "\brdrs\brdrw10 \clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \cltxlrtb \cellx284\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \cltxlrtb \cellx1333\clvertalc\clbrdrt\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr")
            PrintLine(Fl, "\brdrs\brdrw10 \cltxlrtb \cellx2977\clvmrg\clvertalt\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx9585\pard\plain \s15\nowidctlpar\widctlpar\intbl\adjustright \f2\fs20\lang1040\cgrid ")
            ' Totals row of the list shows lbAcconti, the same figure deducted in the accounts
            ' block.
            PrintLine(Fl, "{\f1\b\fs18\cell Totale     €\cell }")
            PrintLine(Fl, "\pard \s15\qr\nowidctlpar\widctlpar\intbl\adjustright ")
            PrintLine(Fl, "{\b\f1\fs18 " & lbAcconti.Text & "\cell }")
            PrintLine(Fl, "\pard \s15\nowidctlpar\widctlpar\intbl\adjustright {\b\i\charscalex75 \cell }")


            PrintLine(Fl, "\pard\plain \nowidctlpar\widctlpar\intbl\adjustright \fs20\lang1040\cgrid ")
            PrintLine(Fl, "{\b\i\charscalex75 \row }")
            ' Signature row with a minimum height: the left cell holds insurance details from
            ' DatiProgetto(1, 5) to DatiProgetto(1, 7) and the date, the right cell the
            ' certification text.
            PrintLine(Fl, "\trowd \trgaph70\trrh3030\trleft-70\trkeep\trbrdrt\brdrs\brdrw10 \trbrdrl\brdrs\brdrw10 \trbrdrb\brdrs\brdrw10 \trbrdrr\brdrs\brdrw10 \trbrdrh\brdrs\brdrw10 \trbrdrv\brdrs\brdrw10 \clvertalt\clbrdrt\brdrs\brdrw10 \clbrdrl")
            PrintLine(Fl, "\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx2977\clvertalt\clbrdrt\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 \clbrdrb\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \cltxlrtb \cellx9585\pard\plain")


            PrintLine(Fl, "\s15\qj\nowidctlpar\widctlpar\intbl\adjustright \f2\fs20\lang1040\cgrid ")
            PrintLine(Fl, "{\f1\fs22\par Gli operai dell'Impresa sono assicurati presso \par l'INAIL di ")
            PrintLine(Fl, DatiProgetto(1, 5))
            PrintLine(Fl, "\par Con posizione: \par n°" & DatiProgetto(1, 6))
            PrintLine(Fl, "\par Scadente il: " & DatiProgetto(1, 7))
            ' Date is the first "¶" field of PrimiRighi(1), which FormClosing sets from
            ' frmStampaDocumenti.lbDataSal, so a print before closing uses the value loaded
            ' earlier.
            PrintLine(Fl, "\par \par \par Data: }{\b\i\f1 " & PrimiRighi(1).Split("¶")(0) & "\par }")

            PrintLine(Fl, "\pard \s15\nowidctlpar\widctlpar\intbl\adjustright {\f1\fs22 \cell }")


            PrintLine(Fl, "\pard \s15\qc\li72\ri159\sl-230\slmult0\nowidctlpar\widctlpar\intbl\adjustright ")
            PrintLine(Fl, "{\b\f1 SI CERTIFICA\par }")
            PrintLine(Fl, "\pard \s15\qj\li74\ri159\nowidctlpar\widctlpar\intbl\adjustright ")


            Dim StrNow As String
            ' With the first rounding option the wording omits the round-figure remark; the amount
            ' itself comes from txtTonda in every case.
            If optArrotonda0.Checked Then StrNow = "" Else StrNow = ", in cifra tonda,"
            PrintLine(Fl, "{\f1 Che a termini dell'art. 72 del Capitolato Speciale d'appalto si può pagare all'Impresa la somma" & StrNow & " di: }")

            StrNow = Trim(txtTonda.Text)
            PrintLine(Fl, "{\b\i\f1 " & SimbMon & "  " & StrNow & "\par}")
            ' The same txtTonda text is printed twice: as figures above, and after CompattaLire
            ' and Diconsi in the parenthesised "diconsi" line.
            CompattaLire(StrNow)
            Diconsi(StrNow, 1, 0, "")
            PrintLine(Fl, "{\i\f1\charscalex85 (diconsi " & Moneta & "\~" & StrNow & ")}")
            PrintLine(Fl, "{\f1 , salvo rivalsa I.V.A., come per legge.\par }")

            PrintLine(Fl, "\pard \s15\qj\li74\ri159\sl-220\slmult0\nowidctlpar\widctlpar\intbl\adjustright ")
            CreaRTF.FirmeProfessionisti("C", Fl)

            PrintLine(Fl, "\pard \s15\qj\li72\ri159\sl-240\slmult0\nowidctlpar\widctlpar\intbl\adjustright ")
            PrintLine(Fl, "{\f1 \cell }")

            PrintLine(Fl, "\pard\plain \nowidctlpar\widctlpar\intbl\adjustright \fs20\lang1040\cgrid ")
            PrintLine(Fl, "{\charscalex75 \row }")
            PrintLine(Fl, "\pard\plain \s15\nowidctlpar\widctlpar\adjustright")
            PrintLine(Fl, "\f2\fs20\lang1040\cgrid ")
            PrintLine(Fl, "{\charscalex75 \par }}")

            ' The file is closed before DocumentoInWord opens the RTF found in Cliente's folder
            ' under AttiDefinitivi, named "Certificato" plus Cliente's last two characters;
            ' Cliente needs at least two characters.
            FileClose(Fl)
            Dim Percorso As String = IO.Path.GetDirectoryName(Cliente) & "\AttiDefinitivi\Certificato" & Cliente.Substring(Cliente.Length - 2) & ".Rtf"
            DocumentoInWord(Percorso) 'Visualizza...
        End If
    End Sub
    ''' <summary>
    ''' A yellow entry is ignored; any other click hides the editor first so no edit stays open over
    ''' the menu action.
    ''' </summary>
    Private Sub ClicMenu(sender As Object, e As System.EventArgs)
        Dim CBack As Color = sender.BackColor
        If CBack = Color.Yellow Then Exit Sub

        FEdit.Visible = False
        Dim C As String = formMenu.txtMenu(sender, -1, "")
        ' The safety entry opens frmDatiGenerali at page index 2 with frmSicurezza set read-only.
        If C.StartsWith("sic") Then
            frmDatiGenerali.Index = 2
            frmSicurezza.SicSoloLettura = True
            frmDatiGenerali.ShowDialog()
        ElseIf C.StartsWith("stampa") Then
            ' A non-empty note on frmStampaDocumenti is shown as a warning, and printing goes on
            ' only on Yes.
            C = frmStampaDocumenti.lbNota.Text
            If C <> "" Then
                If MsgBox(C & vbCrLf & vbCrLf & "Vuoi stampare compunque?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
            End If
            StampaCertificato()
        End If
    End Sub
    ''' <summary>
    ''' Opens FEdit over a clicked editable label. Only Label controls pass, and a cyan background
    ''' (from ColoreCelle or the constructor) means locked; from the second statement the extra
    ''' retention, its percentage, the advance and the recovery percentage are refused regardless of
    ''' colour. Each editable label gets its own edit definition string; controls without one, such
    ''' as lbLavori or txtGiacenti1, stay read-only.
    ''' </summary>
    Private Sub ClicOggetti(sender As Object, e As System.EventArgs)
        FEdit.Visible = False


        ' Text is taken before any check so it can seed the editor unchanged.
        Dim LaC As String = sender.Text
        Dim param As String = ""
        If Not sender.GetType Is GetType(Label) Then Exit Sub
        Select Case sender.BackColor
            Case Color.Cyan : Exit Sub
        End Select
        If NumSal > 1 Then
            If sender Is txtAltraRitenuta Or sender Is lbAltraRitenuta Or sender Is lbAnticipazione Or sender Is lbRecupero Then Exit Sub
            If sender Is chVentesimo Or sender Is chInfortuni Then Exit Sub
        End If
        If sender Is txtGiacenti2 Or sender Is txtGiacenti3 Then
            param = "1;0;" & "¨30¨1¨1¨¨" & ";0"
        End If
        If sender Is txtAltraRitenuta Then
            param = "1;0;" & "¨15¨1¨1¨¨" & ";0"
        End If
        If sender Is lbGiacenti1 Or sender Is lbGiacenti2 Or sender Is lbGiacenti3 Or sender Is lbAnticipazione Then
            param = "1;0;" & "14¨11.2¨2¨,¨" & ";0"
        End If
        If sender Is lbAltraRitenuta Or sender Is lbRecupero Then
            param = "1;0;" & "5¨2.2¨2¨.¨" & ";0"
        End If

        If param = "" Then Exit Sub
        ' The global read-only flags are tested after the definition is chosen, so on a read-only
        ' form a click still hides FEdit but opens nothing.
        If SoloLettura Or NoModifiche Then Exit Sub

        ' The editor is built on the sender, given the definition, set to cell (0, 0), shown and
        ' then seeded with the current text; ControlloAttivo is updated last so CaratteriSpeciali
        ' knows where the editor sits.
        FEdit.CreaFormEdit(sender, False, False, True)
        FEdit.DefDatiCella(False) = param
        FEdit.CellaGrigliaAttiva(0, 0)
        FEdit.Visible = True
        FEdit.TestoEdit(-1, -1) = LaC

        ControlloAttivo = sender
    End Sub

    ''' <summary>
    ''' Reacts only while visible, so values set in the constructor cause no work. Stored-material
    ''' amounts rebuild lbTotaleLordo, the extra-retention percentage recomputes its amount on
    ''' lbTotaleNetto, and the advance only needs the full recalculation. CalcolaCertificato itself
    ''' writes lbAltraRitenuta and lbAnticipazione, so it can re-enter this handler; TextChanged
    ''' fires only on an actual change, so the nesting ends once the values settle.
    ''' </summary>
    Private Sub lbGiacenti1_TextChanged(sender As Object, e As System.EventArgs) Handles lbGiacenti1.TextChanged, lbGiacenti2.TextChanged, lbGiacenti3.TextChanged, lbAltraRitenuta.TextChanged, lbAnticipazione.TextChanged
        If Not Me.Visible Then Exit Sub
        Dim Nm As String = sender.Name
        Dim Imp As Double = 0
        If Nm.StartsWith("lbGia") Then
            Imp = Val(CompattaMoneta(lbLavori.Text)) + Val(CompattaMoneta(lbGiacenti1.Text)) + Val(CompattaMoneta(lbGiacenti2.Text)) + Val(CompattaMoneta(lbGiacenti3.Text))
            lbTotaleLordo.Text = Formatta(Imp)
        ElseIf Nm.StartsWith("lbAltra") Then
            ' Example: a percentage of 2 on a net of 92000 gives 1840.
            Imp = Val(sender.Text) * Val(CompattaMoneta(lbTotaleNetto.Text)) / 100
            lb3AltraRitenuta.Text = Formatta(Imp)
        ElseIf sender Is lbAnticipazione Then
            'ok una volta ancora..
        Else
            Exit Sub
        End If
        If Not Me.Visible Then Exit Sub
        CalcolaCertificato()
    End Sub



    ''' <summary>
    ''' Derives everything below the gross total, in order: amount subject to discount, recovery of
    ''' the advance, discount and net, the retentions, the amount left after previous payments, and
    ''' the rounded figure. It reads lbTotaleLordo, the safety and labour totals, lbAnticipazione,
    ''' lbAltraRitenuta, lbAcconti and FGrid0 row 0, and writes the other labels.
    ''' </summary>
    Private Sub CalcolaCertificato()
        '21.1.24 Se var Ribasso
        Dim Imp As Double = Val(CompattaMoneta(lbTotaleLordo.Text))
        Dim S As String
        S = lbTotSicurezza.Text : CompattaLire(S)
        ' Safety and labour are removed from the gross in discount mode and added with offered
        ' prices. Example: gross 100000, safety 5000, labour 15000 gives 80000 subject to
        ' discount.
        If offertaPrezzi Then
            Imp += Val(S)
        Else
            Imp -= Val(S)
        End If
        S = lbTotManodopera.Text : CompattaLire(S)
        If offertaPrezzi Then
            Imp += Val(S)
        Else
            Imp -= Val(S)
        End If
        lbSoggettoAribasso.Text = Formatta(Imp)
        If prcRibasso > 0 Then
            lbRibassoL.Text = lbRibassoL.Text.Replace("Ribasso", "Aumento")
        End If
        ' The reference for the share of work done is grid column 1, the base, or column 2 with
        ' offered prices.
        Dim Rib As String = FGrid0(1, 0).Value
        If offertaPrezzi Then
            Rib = FGrid0(2, 0).Value
        End If
        ' The advance is recovered in proportion to work done, capped at 100%. Example: gross
        ' 50000 over a reference of 200000 is 25.000%, so an advance of 20000 gives a recovery of
        ' 5000. A zero reference with a positive gross gives infinity, which the cap turns into
        ' 100.
        Dim prcR As Double = (Val(CompattaMoneta(lbTotaleLordo.Text)) / Val(CompattaMoneta(Rib))) * 100
        If prcR > 100 Then prcR = 100
        lbRecupero.Text = prcR.ToString("0.000", nfi)
        ' Re-read from the three-decimal text so the recovery matches the displayed percentage.
        prcR = Val(lbRecupero.Text)
        txtRecupero.Text = Formatta(Val(CompattaMoneta(lbAnticipazione.Text)) * prcR / 100)
        ' prcR now holds the discount amount on Imp: 80000 at -10% gives -8000, and the net
        ' becomes gross 100000 + (-8000) = 92000.
        prcR = Imp * prcRibasso / 100
        S = Formatta(prcR, , "0,00")
        Dim STot As String = Formatta(Val(CompattaMoneta(lbTotaleLordo.Text)) + prcR)
        'Assegnamenti definitivi
        lbRibasso.Text = S
        lbTotaleNetto.Text = STot
        ' An empty recovery clears the percentage and the advance; the latter change re-enters
        ' lbGiacenti1_TextChanged when the form is visible.
        If txtRecupero.Text = "" Then
            lbRecupero.Text = ""
            lbAnticipazione.Text = ""
        End If
        ' From here prcR accumulates the total retentions, starting with the advance recovery.
        prcR = Val(CompattaMoneta(txtRecupero.Text))

        ' Retentions are based on the net in discount mode; with offered prices Imp still holds
        ' gross plus safety and labour from above.
        If Not offertaPrezzi Then Imp = Val(CompattaMoneta(STot)) 'prima era solo qui

        ' Example on 92000: one twentieth is 4600 and 0.5% is 460.
        If chVentesimo.Checked Then
            lbVentesimo.Text = Formatta(Imp / 20)
        Else
            lbVentesimo.Text = ""
        End If

        If chInfortuni.Checked Then
            lbInfortuni.Text = Formatta(Imp * 0.5 / 100)
        Else
            lbInfortuni.Text = ""
        End If
        ' Text containing "^" is treated as an amount and rewritten as its percentage of Imp with
        ' five decimals.
        If lbAltraRitenuta.Text.Contains("^") Then
            lbAltraRitenuta.Text.Replace("^", "")
            lbAltraRitenuta.Text = (Val(CompattaMoneta(lbAltraRitenuta.Text)) / Imp * 100).ToString("0.00000", nfi)
        End If
        If lbAltraRitenuta.Text <> "" Then

            lb3AltraRitenuta.Text = Formatta(Imp * Val(lbAltraRitenuta.Text) / 100)
        Else
            lb3AltraRitenuta.Text = ""
        End If

        ' Total retentions are recovery plus the twentieth, the 0.5% and the extra one; the
        ' remainder subtracts them from Imp and the amount due subtracts previous payments.
        ' Example: 92000 − (5000 + 4600 + 460) = 81940, minus 30000 already paid leaves 51940.
        prcR += Val(CompattaMoneta(lbVentesimo.Text)) + Val(CompattaMoneta(lbInfortuni.Text)) + Val(CompattaMoneta(lb3AltraRitenuta.Text))
        txtRitenute.Text = Formatta(prcR)
        txtResto.Text = Formatta(Imp - prcR)
        Imp = Val(CompattaMoneta(txtResto.Text)) - Val(CompattaMoneta(lbAcconti.Text))
        txtDaPagare.Text = Formatta(Imp)
        'arrotonda...)
        If Imp <> 0 Then
            optArrotonda0_Click(Nothing, Nothing)
        Else
            txtTonda.Text = txtDaPagare.Text
            FGrid2(1, 0).Value = lbTotaleLordo.Text : FGrid2(2, 0).Value = txtTonda.Text
        End If
    End Sub


    ''' <summary>
    ''' Truncates by editing the formatted text rather than the number, so it relies on Formatta's
    ''' two-decimal form with a comma. Example on "1.234,56": option 1 gives "1.234,50", option 2
    ''' "1.234,00", option 3 "1.230,00", option 0 leaves it as is. Option 3 needs at least four
    ''' characters.
    ''' </summary>
    Private Sub optArrotonda0_Click(sender As Object, e As System.EventArgs) Handles optArrotonda3.Click, optArrotonda2.Click, optArrotonda1.Click, optArrotonda0.Click
        Dim S As String = txtDaPagare.Text
        If S <> "" Then
            If optArrotonda1.Checked Then S = S.Substring(0, S.Length - 1) & "0"
            If optArrotonda2.Checked Then S = S.Substring(0, S.Length - 2) & "00"
            If optArrotonda3.Checked Then S = S.Substring(0, S.Length - 4) & "0,00"
        End If
        txtTonda.Text = S
        FGrid2(1, 0).Value = lbTotaleLordo.Text : FGrid2(2, 0).Value = txtTonda.Text
    End Sub

    ''' <summary>
    ''' Toggles recompute only while visible, so restoring the check state in the constructor does
    ''' nothing.
    ''' </summary>
    Private Sub chVentesimo_CheckedChanged(sender As Object, e As System.EventArgs) Handles chVentesimo.CheckedChanged, chInfortuni.CheckedChanged
        If Not Me.Visible Then Exit Sub
        CalcolaCertificato()
    End Sub

    '------------------------------------------CALLBACK------------------------------------------
    Private Sub CaratteriSpeciali(ByVal e1 As System.Windows.Forms.KeyEventArgs, ByVal e2 As System.Windows.Forms.KeyPressEventArgs, ByVal DC As String)
        'ControlloAttivo
        If DC = "<" Then 'Sx
            ' Moves the editor through the stored-material fields in the order lbGiacenti1,
            ' txtGiacenti2, lbGiacenti2, txtGiacenti3, lbGiacenti3, one step left here. It goes
            ' through ClicOggetti, so locks and read-only flags apply to the target as to a mouse
            ' click; from lbGiacenti1 there is no step left.
            If ControlloAttivo Is lbGiacenti3 Then
                ClicOggetti(txtGiacenti3, Nothing)
            ElseIf ControlloAttivo Is txtGiacenti3 Then
                ClicOggetti(lbGiacenti2, Nothing)
            ElseIf ControlloAttivo Is lbGiacenti2 Then
                ClicOggetti(txtGiacenti2, Nothing)
            ElseIf ControlloAttivo Is txtGiacenti2 Then
                ClicOggetti(lbGiacenti1, Nothing)
            End If
        End If

        ' The right step mirrors the left one; from lbGiacenti3 nothing happens.
        If DC = ">" Then 'Dx
            If ControlloAttivo Is txtGiacenti2 Then
                ClicOggetti(lbGiacenti2, Nothing)
            ElseIf ControlloAttivo Is txtGiacenti3 Then
                ClicOggetti(lbGiacenti3, Nothing)
            ElseIf ControlloAttivo Is lbGiacenti1 Then
                ClicOggetti(txtGiacenti2, Nothing)
            ElseIf ControlloAttivo Is lbGiacenti2 Then
                ClicOggetti(txtGiacenti3, Nothing)
            End If
        End If
    End Sub
    '------------------------------------------FINE CALLBACK------------------------------------------
    Public Sub ColoreCelle()
        ' Two lock levels: the extra retention, its percentage and the advance are locked when the
        ' statement is closed, from the second statement on, or when the project is read-only; the
        ' stored materials only when closed or read-only. Cyan means locked for ClicOggetti, and
        ' the check boxes are enabled only while the colour stays white.
        Dim C As Color = Color.White

        If frmStampaDocumenti.chChiuso.Checked Or NumSal > 1 Then
            C = Color.Cyan
        End If
        If SoloLettura Or NoModifiche Then C = Color.Cyan
        txtAltraRitenuta.BackColor = C : lbAltraRitenuta.BackColor = C : lbAnticipazione.BackColor = C
        chVentesimo.Enabled = C = Color.White : chInfortuni.Enabled = C = Color.White

        C = Color.White
        If frmStampaDocumenti.chChiuso.Checked Then
            C = Color.Cyan
        End If
        If SoloLettura Or NoModifiche Then C = Color.Cyan
        txtGiacenti2.BackColor = C : txtGiacenti3.BackColor = C
        lbGiacenti1.BackColor = C : lbGiacenti2.BackColor = C : lbGiacenti3.BackColor = C

        ' FEdit and the rounding options are available only on an open statement that may be
        ' modified.
        Dim Vis As Boolean = False
        If Not frmStampaDocumenti.chChiuso.Checked Then Vis = True
        If SoloLettura Or NoModifiche Then Vis = False
        FEdit.Visible = Vis

        optArrotonda0.Enabled = Vis : optArrotonda1.Enabled = Vis : optArrotonda2.Enabled = Vis : optArrotonda3.Enabled = Vis
    End Sub
End Class
