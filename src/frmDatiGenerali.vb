' Hosts one of three editing sub-forms, chosen by Index (0, 1 or 2), to the right of a side menu
' built in FMenu, and hands it the menu's save and cancel labels. Snapshots of dGara, dIncrementi,
' PrimiRighi(4) and ManoDoperaSi are taken when the instance is constructed. After a save or on
' closing, current values are compared with them, and any difference calls ApplicaModifiche, which
' refreshes the snapshots and updates frmFoglioLavoro. Index must be set before the form loads,
' because Load and CambiaMenu read it.
Imports Ionic.Zip

Public Class frmDatiGenerali
    Private FMenu As New formMenu
    ''' <summary>
    ''' Field initialisers run at construction, not at Load; ApplicaModifiche overwrites these so
    ''' later comparisons see only newer changes.
    ''' </summary>
    Private oldIncrementi As String = dIncrementi
    Private oldGara As String = dGara
    Private oldPrimiRighi4 As String = PrimiRighi(4)
    Private oldManoDoperaSI = ManoDoperaSi
    Friend Index As Short


    Private Sub frmDatiGenerali_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CambiaMenu()

        Dim f As Form = Nothing
        If Index = 0 Then
            f = frmDatiProgetto
            ' The hosted form gets the menu's own labels; both start disabled below, and
            ' FormClosing reads an enabled save label as pending changes.
            frmDatiProgetto.lbSalva = FMenu.lbSalva
            frmDatiProgetto.lbAnnulla = FMenu.lbAnnulla
        End If

        If Index = 1 Then f = frmComputiRiferimento
        If Index = 1 Then
            frmComputiRiferimento.lbSalva = FMenu.lbSalva
            frmComputiRiferimento.lbAnnulla = FMenu.lbAnnulla
        End If

        If Index = 2 Then f = frmSicurezza
        If Index = 2 Then
            frmSicurezza.lbSalva = FMenu.lbSalva
            frmSicurezza.lbAnnulla = FMenu.lbAnnulla
        End If

        FMenu.lbSalva.Enabled = False
        FMenu.lbAnnulla.Enabled = False

        'ridimensiono ulteriormente la Form per disegnarvi il menu
        CreaOggetto(f, Me, FMenu.Width, 0, Me.ClientSize.Width - FMenu.Width, Me.ClientSize.Height, 0, "R", 1, 0)

        ' The sub-form was already placed using the client size as it was before this resize.
        Me.Size = New Size(1200, 700)

        PosizionaForm(Me)
        Me.CenterToScreen()
    End Sub

    Private Sub frmDatiGenerali_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim Cm$()

        ' Cm is passed empty and read afterwards by index: msgResult equal to Cm(1) closes without
        ' saving, Cm(2) aborts closing, anything else forwards Cm(0) to the hosted form.
        If FMenu.lbSalva.Enabled = True Then
            ReDim Cm(-1)
            formMessaggi.ChiamaMessaggio(Cm, "", "DatiGenerali")
            Select Case msgResult
                Case Cm(1)
                    ' Jumping to Chiudi skips the change check, so frmFoglioLavoro is not updated.
                    GoTo Chiudi
                Case Cm(2)
                    e.Cancel = True
                    Exit Sub
                Case Else
                    If Index = 0 Then frmDatiProgetto.SalvaAnnulla(Cm(0))
                    If Index = 1 Then
                        If Debugger.IsAttached Then Debugger.Break()
                        frmComputiRiferimento.SalvaAnnulla(Cm(0))
                    End If
                    If Index = 2 Then frmSicurezza.SalvaAnnulla(Cm(0))
                    If Cm(0) = "cancel" Then e.Cancel = True : Exit Sub
            End Select
        End If

        If dGara <> oldGara Or PrimiRighi(4) <> oldPrimiRighi4 Or ManoDoperaSi <> oldManoDoperaSI Then ApplicaModifiche()
        ' Slots split on "¥" are compared through Val, e.g. old "10¥5" and new "10¥7" differ in
        ' slot 1 and trigger ApplicaModifiche.
        For i As Short = 0 To dIncrementi.Split("¥").Length - 1
            If Val(dIncrementi.Split("¥")(i)) <> Val(oldIncrementi.Split("¥")(i)) Then ApplicaModifiche()
        Next i

Chiudi:
        Me.Dispose()
    End Sub

#Region "Menu"
    Private Sub CambiaMenu()
        'imposto il menù con le opzioni progressive necessarie

        FMenu.AzzeraMenu(Nothing)
        Dim lM() As String = {"C H I U D I|30", "[btn9],SALVA e CHIUDI", "[btn9]A"}

        ' Only the second menu entry depends on Index.
        If Index = 0 Then lM(1) = "[btn9]S"

        'ridimensiono ulteriormente la Form per disegnarvi il menu
        CreaOggetto(FMenu, Me, 0, 0, 170, ClientSize.Height, 0, "LTB", 1, 0)
        FMenu.CreaListaMenu(lM, 0)

        ' Every menu control shares one handler, which tells entries apart by their text.
        For Each c As Control In FMenu.Controls
            AddHandler c.Click, AddressOf ClicMenu
        Next

    End Sub

    Public Sub ClicMenu(sender As Object, e As System.EventArgs)
        Dim t$ = formMenu.txtMenu(sender, -1, "")
        If t.StartsWith("chiudi") Then
            Me.Close()
        ElseIf t.StartsWith("salva") Or t.StartsWith("annulla") Then

            ' Only cancel asks for confirmation; a No leaves everything unchanged.
            If t.StartsWith("a") AndAlso MsgBox("Confermi l'annullamento di tutte le modifiche sin qui eseguite a partire dall'ultimo salvataggio?", vbYesNo) = vbNo Then Exit Sub

            If Index = 0 Then
                frmDatiProgetto.SalvaAnnulla(t)
                If t = "cancel" Then Exit Sub
                ' For Index 0 the form stays open after saving, and ApplicaModifiche runs at most
                ' once here.
                If dGara <> oldGara Then ApplicaModifiche() : Exit Sub
                For i As Short = 0 To dIncrementi.Split("¥").Length - 1
                    If Val(dIncrementi.Split("¥")(i)) <> Val(oldIncrementi.Split("¥")(i)) Then ApplicaModifiche() : Exit Sub
                Next i
            End If

            If Index = 1 Then frmComputiRiferimento.SalvaAnnulla(t)

            If Index = 2 Then
                frmSicurezza.SalvaAnnulla(t)
                If t = "cancel" Then Exit Sub
                If PrimiRighi(4) <> oldPrimiRighi4 Or ManoDoperaSi <> oldManoDoperaSI Then ApplicaModifiche()
            End If

            ' Sub-forms 1 and 2 close after save or cancel; form 0 stays open.
            If Index > 0 Then Me.Close()

        End If

    End Sub
#End Region

#Region "Funzioni"
    Private Sub ApplicaModifiche()
        ' A dGara starting with "offerta" means a price offer with zero discount; otherwise "¶" is
        ' stripped and Val reads the percentage, e.g. "12.5¶" gives 12.5.
        offertaPrezzi = dGara.StartsWith("offerta")
        Dim nOff$ = dGara.Replace("¶", "")
        If Not offertaPrezzi Then prcRibasso = CSng(Val(nOff)) Else prcRibasso = 0   'gara è di tipo % di ribasso

        oldGara = dGara
        oldIncrementi = dIncrementi
        oldPrimiRighi4 = PrimiRighi(4)
        oldManoDoperaSI = ManoDoperaSi

        ' Recalculation runs after the snapshots are refreshed.
        frmFoglioLavoro.AggiornaComputo(True, True)
        frmFoglioLavoro.AssegnaOpzioni(True)
    End Sub


#End Region

End Class
