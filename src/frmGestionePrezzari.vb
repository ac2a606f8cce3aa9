''' <summary>
''' Hosts a price-list management screen by embedding the frmPrezzari list and the FMenu side menu
''' in this form, with Panel1 placed to their right. Load saves the global Indice and PzE, lays out
''' the embedded forms, builds the menu and selects the index row that matches PzE's file name.
''' ClicMenu then routes menu clicks, opening frmGestioneArticoli for internal prices or for the
''' selected group. Closing is refused while frmGestioneIndici reports pending changes, and when
''' Cliente is set the saved Indice and PzE are put back on close. Button1 creates a new user price
''' list on disk and adds it to frmPrezzari's grid.
''' </summary>
Public Class frmGestionePrezzari

    Private FMenu As New formMenu
    ''' <summary>
    ''' Width in pixels of the side menu; frmPrezzari and Panel1 are laid out starting from this
    ''' offset.
    ''' </summary>
    Private WMenu As Short = 300
    ''' <summary>
    ''' Indice and PzE as they were when the screen opened; they are put back on close when Cliente
    ''' is set.
    ''' </summary>
    Private oldIndice As String
    Private oldPze As String

    Private Sub frmGestionePrezzari_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        frmGestioneIndici.PopolaGrigliaIndice("", Nothing, False)
        oldIndice = Module1.Indice
        oldPze = PzE

        With frmPrezzari.FGrid1
            CreaOggetto(frmPrezzari, Me, WMenu, 1, wPrezzari, Me.ClientSize.Height, 0, "LTB", 1, 0)
            Panel1.Left = WMenu + wPrezzari
            ' Gives the index grid a current cell in its first row before frmPrezzari is
            ' synchronized with Indice.
            If frmGestioneIndici.FGrid1.Rows.Count > 0 Then
                frmGestioneIndici.FGrid1.CurrentCell = frmGestioneIndici.FGrid1.Item(1, 0)
            End If
            frmPrezzari.SelezionaIndice(-1, True, Indice)
            CambiaMenu()
            If frmPrezzari.FGrid1.Rows.Count = 0 Then Exit Sub
            Dim fG As DataGridView
            fG = frmGestioneIndici.FGrid1
            Dim pzStr As String = IO.Path.GetFileName(PzE)
            ' When PzE has no file name, the first index row's code is used, or the second row's
            ' if the first ends with "."; for example, rows "A." and "A01" give "A01", which is
            ' then appended to PzE.
            If pzStr = "" AndAlso fG.Rows.Count > 0 Then
                pzStr = fG(0, 0).Value
                If pzStr.EndsWith(".") AndAlso fG.Rows.Count > 1 Then pzStr = fG(0, 1).Value
                PzE &= pzStr
            End If
            ' Moves the current cell to the row whose column 0 equals pzStr; if no row matches,
            ' the first-row selection stays.
            For riga As Short = 0 To fG.Rows.Count - 1
                If fG(0, riga).Value = pzStr Then
                    fG.CurrentCell = fG(1, riga)
                    Exit For
                End If
            Next riga
            ' With Cliente set, the selection and the globals PzE and Indice are cleared, and the
            ' grid's mouse-up handler is run directly with Nothing arguments so the list reflects
            ' that empty state.
            If Cliente <> "" Then
                frmPrezzari.SelezionaIndice(-1, False, "")
                PzE = ""
                Module1.Indice = ""
                frmPrezzari.FGrid1_CellMouseUp(Nothing, Nothing)

            End If
        End With
    End Sub

    Private Sub frmGestionePrezzari_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim ck As Short = 0
        frmGestioneIndici.ControlloModifiche(ck)
        ' A nonzero ck from ControlloModifiche keeps the form open.
        If ck <> 0 Then
            e.Cancel = True
            Exit Sub
        End If

        Me.Controls.Remove(frmPrezzari)
        Controls.Remove(frmGestioneIndici)
        FormAvvio.SalvaDefault(1, frmPrezzari.FGrid1, Nothing)
        ' In start phase 2 the close goes ahead: without Cliente the opening form is restored and
        ' the phase is reset to 0; with Cliente the values saved in Load are restored and the form
        ' is disposed. In any other phase only frmGestioneArticoli is closed and this close is
        ' cancelled.
        If Module1.FaseDiAvvio = 2 Then
            'Native = 0 : SPM = 1 : Cliente <> "" = Editor 2.0
            If Cliente = "" Then
                frmGestioneApertura.RipristinaFormDiApertura()
                Module1.FaseDiAvvio = 0
            Else
                Indice = oldIndice
                PzE = oldPze
                Me.Dispose()
            End If
        Else
            frmGestioneArticoli.Close()
            e.Cancel = True
        End If
    End Sub

    Private Sub CambiaMenu()
        FMenu.AzzeraMenu(Nothing)
        ' Entries have the form "text|30"; with Cliente set, the first entry becomes the close
        ' command instead of the start menu.
        Dim eM() As String = {"MENU' di AVVIO|30", ".." & "|"}
        If Cliente <> "" Then
            eM(0) = "C H  I U D I|30"
        End If
        CreaOggetto(FMenu, Me, 0, 0, WMenu, Me.ClientSize.Height, 0, "LTB", 1, 0)
        FMenu.CreaListaMenu(eM, 0)
        frmGestioneIndici.VisualizzaForm(FMenu, Val(FMenu.TopLabel))
        ' Every menu control sends its clicks to ClicMenu, which tells entries apart by their
        ' text.
        For Each ctl As Control In FMenu.Controls
            AddHandler ctl.Click, AddressOf ClicMenu
        Next ctl
    End Sub
    Sub ClicMenu(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim nome As String = formMenu.txtMenu(sender, -1, "")
        ' nome is compared as lowercase words without spaces, such as "chiudi" and "menudiavvio".
        If nome = "chiudi" Or nome = "menudiavvio" Then
            Me.Close() : Exit Sub
        End If
        With frmGestioneIndici.FGrid1
            Dim riga As Short
            ' Passes the selected index row and the current Indice to frmPrezzari; with an empty
            ' grid, riga stays 0.
            If frmGestioneIndici.FGrid1.Rows.Count > 0 Then
                riga = frmGestioneIndici.FGrid1.CurrentCell.RowIndex
                frmPrezzari.OldIndice = Indice
                frmPrezzari.IdGrigliaCapitoli = riga
            End If

            If nome = "prezziinterni" Then
                Dim c As Short = 0
                frmGestioneIndici.ControlloModifiche(c)
                If c <> 0 Then Exit Sub
                ' Indice is switched only after ControlloModifiche reports nothing pending.
                Indice = "Prezzi Interni"
                If Cliente = "" Then
                    CreaOggetto(frmGestioneArticoli, Me, 0, 0, Me.ClientSize.Width, Me.ClientSize.Height, 0, "R", 1, 0)
                Else
                    frmGestioneApertura.BloccaForm(True)
                End If

            ElseIf nome.StartsWith("gestione") Then
                ' Takes the group code from the selected row, moving to the next row when the code
                ' ends with ".".
                nome = .Item(0, riga).Value
                If nome.EndsWith(".") Then nome = .Item(0, riga + 1).Value
                CreaOggetto(frmGestioneArticoli, Me, 0, 0, Me.ClientSize.Width, Me.ClientSize.Height, 0, "R", 1, 0)
                frmGestioneApertura.BloccaForm(True)

            End If
        End With
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' crea un prezzario utente

        'creo il file prefisso01 0_Indice == solo la prima
        'aggiungo la riga in grid
        Dim path As String = Application.StartupPath & "\Prezzari\"
        Dim prefisso As String = txtPrefisso.Text
        Dim np As String = "§" & txtUtente.Text
        Dim ik As Short
        ' Each listed price list is checked, skipping empty names and names starting with "§#":
        ' the new name must differ ignoring case, and no existing list may already hold a file
        ' named with the prefix plus "01".
        For riga As Short = 0 To frmPrezzari.FGrid1.Rows.Count - 1
            Dim st As String = frmPrezzari.FGrid1.Item(2, riga).Value
            If st = "" OrElse st.StartsWith("§#") Then
                Continue For
            End If
            If st.ToLower = np.ToLower Then
                MsgBox("Un Prezzario Utente con il nome assegnato """ & np & """" & "  già esiste")
                'con lo stesso nome non è possibile duplicare 
                txtUtente.Focus()
                Exit Sub
            End If
            st = path & st & "\" & prefisso & "01"
            If IO.File.Exists(st) Then
                MsgBox("Impossibile assegnare il prefisso """ & prefisso & """ perchè già utilizzato dalla Tariffa Utente """ + frmPrezzari.FGrid1.Item(2, riga).Value + """")
                txtPrefisso.Focus()
                Exit Sub
            End If
        Next

        'predisponendo la stringa per la creazione del file e della directory
        CreaDirectory(path & np)
        ' For example, prefix "AB" and user "Mio" create Prezzari\§Mio\0_Indice, which lists group
        ' AB01, and Prezzari\§Mio\AB01, which holds one placeholder item AB01 001 priced 0,00.
        ik = FreeFile()                     'SalvaPrezzario aggiunta
        FileOpen(ik, path & np & "\0_Indice", OpenMode.Output)
        PrintLine(ik, "//" & prefisso & "01")
        PrintLine(ik, prefisso & "01" & vbTab & "Descrizione prezzi gruppo 01")
        FileClose(ik)
        ' The group file stores its one item as four lines: code and description, short text,
        ' price with unit, and analysis.
        FileOpen(ik, path & np & "\" & prefisso & "01", OpenMode.Output)
        PrintLine(ik, prefisso & "01 001" & vbTab & "L'archivio della Tariffa Creata dall'utente è vuoto.¶EDITARE e, eventualmente, AGGIUNGERE (vedi altri comandi).")
        PrintLine(ik, "Testo Ridotto")
        PrintLine(ik, "0,00" & vbTab & "/ Mc  --> Mano d'Opera= 0.00% • Sicurezza= 0.00%")
        PrintLine(ik, "Analisi Prezzo")
        FileClose(ik)
        ' The new list appears at the top of the grid, with only column 2 filled.
        frmPrezzari.FGrid1.Rows.Insert(0, New Object() {"", "", np})
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        MsgBox("Funzione non disponibile")
        'copia un prezzario dai Prezzari Ufficiali
    End Sub
    Sub VisualizzaForm()
        frmGestioneIndici.VisualizzaForm(FMenu, Val(FMenu.TopLabel))
        ' The same layout as Load, but frmPrezzari is placed just right of FMenu's actual width.
        CreaOggetto(frmPrezzari, Me, FMenu.Width + 1, -1, wPrezzari, Me.ClientSize.Height, 0, "LTB", 1, 0)
        Panel1.Left = frmPrezzari.Left + wPrezzari
        frmPrezzari.DisponeOggetti()
    End Sub


    Private Sub frmGestionePrezzari_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If Not Modal Then Exit Sub
        ' Because the counter is static, only the first paint while the form is modal resizes it,
        ' positions Panel1, saves Indice and PzE, and centres it; every later paint returns at
        ' once.
        Static iPaint As Int16
        iPaint += 1                 'primo giro
        If iPaint > 1 Then Exit Sub
        Me.Size = New Point(1200, 800)
        Panel1.Left = WMenu + Module1.wPrezzari
        oldIndice = Module1.Indice
        oldPze = Module1.PzE
        CenterToScreen()
    End Sub
End Class
