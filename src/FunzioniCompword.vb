Module FunzioniCompword
    Friend RaffrontoInCorso As Boolean
    Friend CaricaCapitoli As Boolean

    ''' <summary>
    ''' Apre il capitolo indicato (se omesso apre quello selezionato) caricandolo in GrA e memorizzandolo in Q
    ''' </summary>
    Public Sub ApreCapitolo(Optional ByVal F As String = "" _
                            , Optional ByVal GrA As DataGridView = Nothing _
                            , Optional ByRef Q As String() = Nothing)
        Dim VoceConPrezzo As Boolean = Indice = "Prezzi Interni" Or Indice.StartsWith("§") Or Indice.StartsWith("#")
        Fonte(0, 9, 1, 0, 0) : Dim F1 As Drawing.Font = Fnt
        Fonte(3, 8, 0, 0, 0) : Dim F2 As Drawing.Font = Fnt
        Fonte(0, 8, 0, 1, 0) : Dim F3 As Drawing.Font = Fnt
        Dim K As Short

        ' When the caller passes Q, the grid is neither defaulted nor cleared and F is read as
        ' given.
        If Q Is Nothing Then
            If GrA Is Nothing Then
                GrA = frmGestioneArticoli.FGrid1 'se omesso, il default è la griglia di gestione dei prezzi
            End If

            If Indice = "Prezzi Interni" Or Indice = "CorpiDopera" Then 'ha precedenza sulla variabile F passata in argomento
                F = PzE
                If Not IO.File.Exists(F) And Cliente = "" Then
                    Stop : Exit Sub
                End If
            End If
            ' The "§" prefix is dropped from PzE and stored back, so later path comparisons use
            ' the bare path.
            If PzE.StartsWith("§") Then
                F = PzE.Substring(1)
                PzE = F
            End If
            If F = "§" Then F = PzE

            If F = "" Then 'se la stringa F è vuota si apre il capitolo corrente mantenendo invariata la griglia, da usare nell'uscita da tab di modifiche
                If Not IO.Directory.Exists(Application.StartupPath & "\Prezzari\" & Indice) Then Exit Sub 'solo per analisi prezzi quindi fuori indice è inutile
                ' The index is filled first so PercorsoCorrente is set before it is read below.
                If PercorsoCorrente Is Nothing Then frmGestioneIndici.PopolaGrigliaIndice("", Nothing, False)
                F = Application.StartupPath & "\Prezzari\" & Indice & "\"
                If PercorsoCorrente.Contains("\") Then F &= PercorsoCorrente
                F += frmGestioneIndici.FGrid1.Item(0, frmGestioneIndici.FGrid1.CurrentCell.RowIndex).Value
                ' The same file already shown in a non-empty grid is not reloaded.
                If F = PzE And GrA.RowCount > 0 Then Exit Sub
                PzE = F
            End If
            If FaseDiAvvio = 2 Then Exit Sub 'se siamo in caricamento del foglio lavoro non apre il piede perco' la griglia viene presa in lettura direttamente dall'ultimo record

            'sia i siprapiede che i prezzi possono essere stati allargati ma qui, prima di caricare il testo tornano di default...
            GrA.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            GrA.DefaultCellStyle.WrapMode = DataGridViewTriState.False
            GrA.AutoResizeRows()

            GrA.RowCount = 0
            If CopiaPrezzi(0) <> "" Then
                If TypeOf GrA.Columns(0) Is DataGridViewImageColumn Then GrA.Columns.RemoveAt(0)
                GrA.Visible = True
                frmCopiaArticoli.Label1.Visible = False
                GrA.Columns(0).Visible = GrA.Columns(0).Visible 'per aggiornarla..
                GrA.Columns(1).Visible = GrA.Columns(1).Visible
                GrA.Columns(2).Visible = GrA.Columns(2).Visible
                GrA.ColumnCount = GrA.ColumnCount
            End If
        End If

        Q = LeggeScriveFile(F, "", "R", True, Nothing)
        ' An empty file gets a four-row default chapter, so later reads of Q(2) find a row.
        If Q.Length = 0 Then
            ReDim Q(3)
            Q(0) = "Pft001"
            Q(1) = "Testo Ridotto"
            Q(2) = "0,00" & vbTab & "/ ?  --> Manodopera=0.00%" & " • " & "Sicurezza=0.00%"
            Q(3) = "Analisi Prezzo"
        End If

        ' Content starting as RTF is in the old format; Q is cleared first so the conversion fills
        ' it anew.
        If Q(0).StartsWith("{\rtf") Then
            Q = Nothing
            ConversioniVecchioCompWord.ConvertiPrezzario(F, Q)
        End If
        If F.EndsWith("\PrezziInterni") And Not Q(2).Contains(" • ") Then ConverteCaratteriNoAscii(F, Q)
        ' With no grid, the call only loads the file into Q.
        If GrA Is Nothing Then Exit Sub
        GrA.ScrollBars = ScrollBars.None                                                        'per evitare sfarfallamenti

        For n As Short = 0 To Q.Length - 1                                                 'popola la griglia
            Dim a() As String = Q(n).Split(vbTab)
            Dim rw As Short = 0
            GrA.Rows.Add(a)
            rw = GrA.RowCount - 1

            If GrA Is frmGestioneArticoli.FGrid1 And Articolo <> "" And Articolo = a(0) Then GrA.CurrentCell = GrA.Item(1, rw) 'priorita sull'articolo impostato
            Dim CA As String = GrA.Item(1, rw).Value                                            'CellaArticolo
            If CA <> "" Then CA = CA.Replace(Chr(4), vbLf)                                      'pagina successiva
            GrA.Item(1, rw).Value = CA

            CA = GrA.Item(0, rw).Value
            Dim PZ As String = GrA.Item(1, rw).Value : If PZ Is Nothing Then PZ = ""
            With GrA
                ' A row with no code is a chapter heading.
                If CA = "" Then                                                                'pftxxx
                    .Rows(rw).DefaultCellStyle.ForeColor = Drawing.Color.Blue : .Item(1, rw).Style.Font = F1 : .Rows(rw).DividerHeight = 2
                Else
                    ' A row whose code is the prefix of the next row's code is a section heading,
                    ' e.g. "A01" before "A01.001".
                    If n < Q.Length - 1 AndAlso Q(n + 1).StartsWith(CA) Then
                        .Rows(rw).DefaultCellStyle.BackColor = SystemColors.Control : .Item(1, rw).Style.Font = F1 : .Rows(rw).DividerHeight = 2
                    Else
                        If CA = "Testo Ridotto" And PZ = "" Then .Rows(rw).Visible = False

                        If PZ.Contains(" • ") And Not Indice.StartsWith("§") And
                         Not Indice = "Prezzi Interni" Then                                         'é una riga di prezzo non di voce
                            .Item(0, rw).Style.Alignment = DataGridViewContentAlignment.BottomRight
                            .Rows(rw).DefaultCellStyle.ForeColor = Drawing.Color.Red : .Rows(rw).DividerHeight = 2
                        End If

                        If CA = "Analisi Prezzo" Then .Rows(rw).DividerHeight = 2 'aggiunta del filo divisore anche alle voci singole 20240201
                    End If
                End If
            End With

        Next
        K = 1
        If CopiaPrezzi(0) <> "" Then
            frmCopiaArticoli.ImpostaGriglia()
            K = 1
            GrA.CurrentCell = GrA.Item(K, 0)
        End If

        GrA.ScrollBars = ScrollBars.Vertical
        GrA.Focus()
        If GrA.CurrentCell IsNot Nothing Then VisualizzaPrimoRigo(GrA, K, GrA.CurrentCell.RowIndex)
    End Sub

    Public Sub IncrementiGlobali(ByRef Tot As Double, Optional ByRef Fl As Short = 0, Optional ByRef Avz As Double = 0, Optional ByVal StampaComputo As Boolean = False)
        ' With increments unchecked, Tot is returned unchanged.
        If Not frmFoglioLavoro.chIncrementi.Checked Then Exit Sub
        Dim s, perIncr, sTot, sIncr As String
        Dim t As Double
        sTot = Formatta(Tot, "", "") 'dovrebbe essere gia' propriamente formattato
        Dim EsclusoSommatorio As Short = False
        For n As Short = 0 To dIncrementi.Split("¶").Length - 1 : perIncr = dIncrementi.Split("¶")(n).Split("¥")(0)
            If perIncr = "" Then Exit For
            ' When Fl is -1 the caller only wanted the file number back, so Tot is left untouched.
            If Fl = -1 Then Fl = 0 : Exit Sub                                               'ha gia' restituito (nella funzione MettiInTesto) il numero del file di scrittura
            If EsclusoSommatorio = 0 And Fl > 0 Then                                        'la prima volta...
                If StampaComputo Then PrintLine(Fl, "\pard\s15\ql\li567\ri706\widctlpar\tqr\tx8505\tqr\tx10550")
                EsclusoSommatorio = True
            End If
            sTot = Formatta(Tot, "", "")
            ' Val reads the leading number with "." as decimal separator whatever the culture.
            ' Example: Tot 1000, "10" gives t = 100 and Tot 1100, then "-5" gives t = -55 and Tot
            ' 1045.
            t = Val(perIncr) * Tot / 100.0
            sIncr = Formatta(t, "", "")

            s = "Incremento "
            If Left(perIncr, 1) = "-" Then s = "Decremento "
            ' Every entry must contain a "¥" part, otherwise the description index is out of
            ' range.
            s &= "per " & dIncrementi.Split("¶")(n).Split("¥")(1) & ":"
            If Fl > 0 Then
                PrintLine(Fl, "{" & "\par\b\f1 " & s & "\par}")
                PrintLine(Fl, "{" & "\b\f1 " & Space(4) & sTot & " x " & perIncr & "%" & "\tab " & SimbMon & "\tab " & sIncr & "}")
                Avz += 0.862
            End If
            ' Tot grows after each step, so the next percentage is computed on the already
            ' increased total.
            Tot += t
        Next
        ' t holds only the last increment, so the total block is written only when that last one
        ' is non-zero.
        If Fl > 0 And t <> 0 Then
            sTot = Formatta(Tot, "", "")
            PrintLine(Fl, "\par" & "\tab\tab ================")
            PrintLine(Fl, "{" & "\par\b\f1 S O M M A N O " & "\tab" & SimbMon & "\tab " & sTot & "}")
            Avz += 0.862
        End If
    End Sub

    Public Function ConIncremento(ByVal Q As Double, Optional ByVal Flag As Boolean = False) As Double
        '20240803 - eliminato il parametro Normale come argomento, quindi condizionale sempre attivo
        If Flag OrElse Not offertaPrezzi AndAlso (frmFoglioLavoro.chOfferta.Checked OrElse _
        frmFoglioLavoro.chIncrementi.Visible And frmFoglioLavoro.chIncrementi.Checked And frmFoglioLavoro.chIncrementi.Enabled) Then
            ' dIncrementi holds entries split by "¶", each "percentage¥description"; an empty
            ' percentage ends the list.
            For n As Short = 0 To dIncrementi.Split("¶").Length - 1
                Dim per As String = dIncrementi.Split("¶")(n).Split("¥")(0)
                If per = "" Then Exit For
                ' Each percentage applies to the running value, so they compound: 100 with "10"
                ' then "-5" gives 110, then 104.5.
                Q += Val(per) * Q / 100.0
            Next
        End If
        Return Q
    End Function
End Module
