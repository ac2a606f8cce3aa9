''' <summary>
''' Builds a menu inside this form from an array of text lines, where prefixes and bracketed codes
''' on each line choose the control type (label, button, check box, radio button, separator,
''' divider), its font size, alignment, colour and row height. CreaListaMenu walks the lines with a
''' running vertical position P, adds each control to Controls and hooks the hover handlers, which
''' paint silver on hover and restore the background on leave but never touch yellow or "/"-tagged
''' items. SelezionaEtichette marks the chosen item yellow, which the hover handlers then preserve.
''' AzzeraMenu empties the form and redraws its border, so it is meant to run before a rebuild.
''' lbSalva and lbAnnulla keep the save and cancel buttons found while building, both created
''' disabled.
''' </summary>
Public Class formMenu

    ''' <summary>
    ''' Chooses the layout: True stacks items downward and shows lbVersione, Label1 and the right
    ''' border; False lines buttons up from the right edge of the parent and shows the bottom border
    ''' instead.
    ''' </summary>
    Friend Verticale As Boolean = True
    ''' <summary>
    ''' Set by CreaListaMenu to the button from a "[btn]S" line or one whose text starts with ",";
    ''' it starts disabled, so something else must enable it.
    ''' </summary>
    Friend lbSalva As Button
    Friend lbAnnulla As Button
    ''' <summary>
    ''' After a vertical build holds the final P and the last row height as "P-h", e.g. "240-20".
    ''' </summary>
    Friend TopLabel As String
    Friend optCheked(1) As Boolean

    ''' <summary>
    ''' restituisce in X l'indice dell'elemento uguale a "?" seguito da X
    ''' </summary>
    ''' <remarks></remarks>
    Sub ElementiVariabili(ByVal M() As String, ByRef X As Short)
        ' Looks for the first element equal to "?" followed by X's current value and overwrites X
        ' with its index. Example: M = {"a","?3"}, X = 3 gives X = 1. If nothing matches, X keeps
        ' its input value.
        For i As Short = 0 To M.Length - 1
            If M(i) = "?" & X.ToString Then
                X = i
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' ricerca la label il cui Tag contiene "P"
    ''' </summary>
    ''' <param name="Frm"></param>
    ''' <param name="C"></param>
    ''' <remarks></remarks>
    Public Shared Sub LabelDiChiusura(ByVal Frm As Form, ByRef C As Control)
        ' Only children that are themselves forms are searched. C is the ByRef loop variable, so
        ' on Exit Sub it still holds the first grandchild whose string Tag contains "P", as set on
        ' the first plain label in CreaListaMenu.
        For Each F As Control In Frm.Controls
            If TypeOf F Is Form Then
                For Each C In F.Controls
                    If TypeOf C.Tag Is String Then
                        Dim T As String = C.Tag
                        If T.Contains("P") Then Exit Sub

                    End If
                Next
            End If
        Next

        ' Reached only when no match was found, so the caller gets Nothing instead of the last
        ' control visited.
        C = Nothing
    End Sub


    ''' <summary>
    ''' da associare alla proprieta andante al mouse per ciascuna label
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub lbMenu_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim Ls As Label = sender 'sender Is Label
        ' The "INSTALLA CODICE" entry keeps its red style and gets no hover effect.
        If Ls.Text = "INSTALLA CODICE" Then Exit Sub
        ' Static, so it survives between calls and is shared by every control using this handler;
        ' it remembers the control hovered last.
        Static Ultimo As Object = Nothing
        If Ultimo Is Nothing Then Ultimo = sender
        ' Compares names, and most labels built by CreaListaMenu have an empty Name, so this
        ' branch only runs between controls whose names differ.
        If sender.Name <> Ultimo.Name Then
            With sender
                .Cursor = Cursors.Default
                ' Yellow marks the selected item (see SelezionaEtichette); it is never repainted
                ' by hovering.
                If .BackColor = Color.Yellow Then
                    Ultimo = sender
                    Exit Sub
                End If
                .BackColor = .Parent.BackColor
                If TypeOf sender Is Label Then .BorderStyle = BorderStyle.None
            End With
        End If

        With sender
            If .BackColor = Color.Yellow Then Exit Sub
            If TypeOf .tag Is String Then
                ' Tag "/" marks non-interactive items (dividers, entries whose code contains "/",
                ' right-side notes starting with "/"), which get no hover colour or hand cursor.
                If .tag = "/" Then
                    Ultimo = sender
                    Exit Sub
                End If
            End If

            .Cursor = Cursors.Hand
            .BackColor = Color.Silver
        End With
        Ultimo = sender
    End Sub

    ''' <summary>
    ''' da associare alla proprieta andante al mouse x la sua uscita per ciascuna label
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub lbMenu_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Ls As Label = sender 'sender Is Label
        If Ls.Text = "INSTALLA CODICE" Then Exit Sub
        ' Undoes the hover colour set in lbMenu_MouseMove, except on the selected yellow item.
        With Ls
            If .BackColor = Color.Yellow Then Exit Sub
            .BackColor = Me.BackColor
            If TypeOf sender Is Label Then .BorderStyle = BorderStyle.None
        End With
    End Sub

    ''' <summary>
    ''' crea le voci del menu (label, button, checkbutton, optionbutton) a partire dalle righe di testo
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CreaListaMenu(ByVal C() As String, Optional ByVal P As Short = 0)
        ' Form width and parent client width are narrowed to Short; L_ is the full row width used
        ' for separators and right-aligned parts.
        Dim L_ As Short = Me.Width
        Dim cb As Short = 0 'contatore checkbutton
        Dim OpzLb As Short = 0
        Dim h As Short = 0
        Dim PanW As Short = Me.Parent.ClientSize.Width  'wSchermoDisponibile
        ' Keeps the starting P as the fixed Y of buttons in horizontal layout, while P itself
        ' keeps moving.
        Dim YallaH As Short = P
        Dim Linea As String = ""
        lbVersione.Visible = Verticale
        Label1.Visible = Verticale
        Dim Black As String = ""
        Dim opt As Short = -1, chb As Short = -1
        Dim nm As Short = 0	 'numero spazi
        Dim ClLb As Color ' Color label
        ''''''''''''''''''''''''''''''''''''''''''''''''''
        ''    L I S T A     L A B E L                    ''
        ''''''''''''''''''''''''''''''''''''''''''''''''''
        For i As Short = -1 To C.Length - 1
            Dim Second_ As Short = 0
            Fonte(3, 8, 0, 0, 0)

            If Verticale = False And i = -1 Then Continue For
            If i = -1 And Verticale Then Continue For
            If i = -1 Then
                Linea = ".|1"
            Else
                Linea = C(i)
            End If

            ' A "☺n" line only sets nm, the left indent in pixels for every following line, e.g.
            ' "☺12" shifts later items 12 pixels right.
            If Linea.StartsWith("☺") Then
                'spazio di allineamento in PIX
                nm = Val(Linea.Substring(1))
                Continue For
            End If

            Dim Spaz As Short = 0 'numero di punti iniziali
            Dim Heigth As Short = 0  'altezza
            Dim Hgq As Short = 0
            Dim Left As Short = nm - 1 'Bordo sinistro (pixel)
            Dim Width As Single = -1
            Dim FontDim As Short = 8
            Dim aling As Short = 16
            Dim bld As Short = 1  'Grass
            Dim itl As Short = 0	 'Italic
            Dim FrgCo As Color = Me.ForeColor  'forecolor Colore
            Dim IntoC As String = ""
            Dim Lb1 As New Label
            Dim Vert As New Label
            Dim Hori As New Label
            Dim Obj As New Label

            Linea = Linea.Replace("¶", vbCrLf)

            ' Splits off "|height". Example "Apri|30": Heigth = 30, Linea = "Apri". With
            ' "10|.Apri|30", Val reads the leading 10 and moves P down 10, then the rest
            ' ".Apri|30" is parsed the same way.
            Dim L1 As Short = Linea.IndexOf("|")

            If L1 > -1 Then
                If Linea.Contains("|.") Then
                    P += Val(Linea)
                    Linea = Linea.Substring(L1 + 1)
                    L1 = Linea.IndexOf("|")
                End If
                If L1 > -1 Then
                    Heigth = Val(Linea.Substring(L1 + 1))
                    Linea = Linea.Substring(0, L1)
                End If
            End If
            'altezza singola
            If Heigth = 0 And L1 = -1 Then
                Heigth = 20

            End If
            ' Each leading dot adds one pixel to a horizontal separator bar drawn across the width
            ' at P, and P moves down by that thickness; for "-" entries the bar starts further
            ' right.
            Do Until Not Linea.StartsWith(".")
                Spaz += 1
                Linea = Linea.Substring(1)	 '".."
            Loop
            If Spaz > 0 Then
                Controls.Add(Vert)
                If Linea.StartsWith("-") Or Linea.Contains("]-") Then Left = 11 + nm
                Vert.SetBounds(Left, P, L_, Spaz)
                P = P + Spaz
                Vert.Enabled = False
                Vert.Visible = True
                Vert.BorderStyle = BorderStyle.FixedSingle
                Vert.BackColor = FrgCo
                Vert.BringToFront()

            End If


            ' "?" lines are placeholders and make no control, though any leading dots have already
            ' drawn their separator.
            If Linea.StartsWith("?") Then
                Continue For
            ElseIf Linea = "" Then 'linea bianca
                P = P + Heigth
                Continue For
            End If
            ' TESTO EVIDENZIATO
            Dim lb2 As Short = 0
            Dim Yalla As Short = P
            ' "{code}text" makes a right-aligned label in the row above (Y = P − height) without
            ' advancing P. Example "{10^120}Guida": Val stops at "^" so font size 10, centred,
            ' width from the last three characters = 120.
            If Linea.StartsWith("{") Then 'label evidenziata
                Linea = Linea.Substring(1)

                IntoC = Linea.Split("}")(0)
                Linea = Linea.Split("}")(1)
                lb2 = Val(IntoC)
                If lb2 = 0 Then lb2 = 8

                FissaDimControlli(Lb1, 0, lb2, Linea)
                Lb1.TextAlign = ContentAlignment.MiddleLeft
                If IntoC.Contains("^") Then Lb1.TextAlign = ContentAlignment.MiddleCenter
                If IntoC.Contains(">") Then Lb1.TextAlign = ContentAlignment.MiddleRight
                Lb1.AutoSize = False
                Dim fin As Short = Val(IntoC.Substring(IntoC.Length - 3))
                AddHandler Lb1.MouseMove, AddressOf lbMenu_MouseMove
                AddHandler Lb1.MouseLeave, AddressOf lbMenu_MouseLeave
                Lb1.Cursor = Cursors.Hand
                Lb1.Size = New Point(fin, Heigth)
                Lb1.Location = New Point(Me.Width - Lb1.Width - 1, Yalla - Heigth)
                Lb1.BringToFront()
                Continue For

            ElseIf Linea.StartsWith("[") Then   'Label BUTTON CHECKBUTTON OPTIONBUTTON
                Linea = Linea.Substring(1)

                IntoC = Linea.Split("]")(0)
                Linea = Linea.Substring(Linea.IndexOf("]") + 1)

                Dim of12 As String = ""
                If IntoC.Length > 0 Then of12 = IntoC.Substring(0, 1)
                If of12 = "." Or of12 = "\" Then
                    IntoC = IntoC.Substring(1)
                End If
                'Button 
                If IntoC.StartsWith("btn") Then
                    Dim ABtn As New Button
                    Dim Rg As Short = Heigth
                    If Heigth < 25 Then Heigth = 25
                    lb2 = Val(IntoC.Substring(3))
                    If lb2 = 0 Then lb2 = 8
                    If Linea = "S" Then
                        Linea = "S A L V A"
                    ElseIf Linea = "A" Then
                        Linea = "ANNULLA MODIFICHE"
                    End If
                    FissaDimControlli(ABtn, 0, lb2, Linea)
                    ABtn.TextAlign = ContentAlignment.MiddleCenter
                    ABtn.FlatStyle = FlatStyle.System
                    If IntoC.EndsWith("<") Then ABtn.TextAlign = ContentAlignment.MiddleLeft
                    ' Vertical buttons span from x = −5 to L_ + 4 so their side edges fall outside
                    ' the form; a "\" code prefix hides the button and does not advance P.
                    If Verticale = True Then
                        If ABtn.Text = "INSTALLA CODICE" Then
                            ABtn.FlatStyle = FlatStyle.Flat
                            ABtn.BackColor = Color.Yellow
                        End If
                        ABtn.Location = New Point(-5, P)
                        ABtn.Size = New Point(L_ + 9, Heigth)
                        If Not of12.StartsWith("\") Then P = P + Heigth
                    Else
                        ' Horizontal buttons are placed right to left: with a parent width of 800
                        ' and buttons 100 and 80 wide, they land at x = 700 then 620, and the form
                        ' grows to the tallest button plus 3.
                        PanW = PanW - ABtn.Width
                        ABtn.Location = New Point(PanW, YallaH)
                        If Me.Height < (ABtn.Height + 3) Then Me.Height = ABtn.Height + 3
                    End If


                    ' A text starting with "," or ";" also marks the save or cancel button, with
                    ' the rest of the text as caption.
                    If Linea = "S A L V A" Or Linea.StartsWith(",") Then
                        If Linea.StartsWith(",") Then ABtn.Text = Linea.Substring(1)
                        lbSalva = ABtn
                        ABtn.Enabled = False
                    End If
                    If Linea = "ANNULLA MODIFICHE" Or Linea.StartsWith(";") Then
                        If Linea.StartsWith(";") Then ABtn.Text = Linea.Substring(1)
                        lbAnnulla = ABtn
                        ABtn.Enabled = False
                    End If
                    If of12.StartsWith("\") Then ABtn.Visible = False

                    Continue For
                    'CHECKBUTTON
                ElseIf IntoC.StartsWith("chb") Then
                    Dim CheckBtn As New CheckBox
                    lb2 = Val(IntoC.Substring(3))
                    If lb2 = 0 Then lb2 = 8

                    ' With text, FissaDimControlli uses lb2 as font size and returns the resulting
                    ' height in lb2; the second call without text then fixes the width to the row
                    ' and the minimum height to Heigth.
                    FissaDimControlli(CheckBtn, 0, lb2, Linea)

                    L1 = C(i).IndexOf("-")
                    If L1 > -1 Then lb2 = lb2 * 2

                    Left = 5 + nm
                    If CheckBtn.Text <> "?" Then
                        '5 lasciati a sx tra il bordo della finestra e il checkbox
                        FissaDimControlli(CheckBtn, L_ - Left, Heigth)
                        CheckBtn.Location = New Point(Left, P)
                    End If
                    ' A check box whose text starts with "?" is created hidden and takes no
                    ' vertical space.
                    If CheckBtn.Text.StartsWith("?") Then
                        CheckBtn.Visible = False
                    Else
                        P = P + Heigth
                    End If

                    ' cb is shared by check boxes and radio buttons, so only the very first of
                    ' either kind in the whole menu starts checked.
                    CheckBtn.Checked = cb = 0
                    cb = cb + 1
                    CheckBtn.Enabled = Not IntoC.Contains("/")
                    chb = chb + 1
                    ' Names are running indexes "0", "1", … kept separately for check boxes (chb)
                    ' and radio buttons (opt).
                    CheckBtn.Name = chb.ToString
                    Continue For
                ElseIf IntoC.StartsWith("opt") Then
                    Dim CheckBtn As New RadioButton
                    lb2 = Val(IntoC.Substring(3))
                    If lb2 = 0 Then lb2 = 8
                    FissaDimControlli(CheckBtn, 0, lb2, Linea)
                    L1 = C(i).IndexOf("-")
                    If L1 > -1 Then lb2 = lb2 * 2
                    Left = 5 + nm
                    FissaDimControlli(CheckBtn, L_ - Left, Heigth)
                    CheckBtn.Location = New Point(Left, P)
                    P = P + Heigth
                    CheckBtn.Checked = cb = 0
                    cb = cb + 1
                    CheckBtn.Enabled = Not IntoC.Contains("/")
                    opt = opt + 1
                    CheckBtn.Name = opt.ToString
                    Continue For
                Else
                    'dimensione, allineamento e colore del testo
                    FontDim = Val(IntoC)
                    If FontDim = 0 Then FontDim = 8
                    If IntoC.Contains("^") Then aling = 32

                    If IntoC.Contains(">") Then aling = 64
                    If IntoC.Contains("§") Then
                        FrgCo = Color.Blue
                        If IntoC.Contains("/") Then FrgCo = Color.Brown
                    End If
                    If IntoC.ToLower.Contains("y") Then FrgCo = Color.Yellow
                    If IntoC.Contains("b0") Then bld = 0
                    If IntoC.Contains("i") Then itl = 1
                End If
            End If
            Left = -1 + nm
            ' A "-" line gets a 10-pixel divider label at the left holding "-" and the text starts
            ' at 8 + nm. With "-[name/left-width]" the divider shows name, the text starts at left
            ' + nm and width is stored in the label's Tag.
            If Linea.StartsWith("-") Then
                'DIVISORIO VERTICALE
                With Obj
                    Controls.Add(Obj)
                    Linea = Linea.Substring(1)
                    Left = 8 + nm
                    Fonte(3, 10, 1, 0, 0)
                    Dim Lb As String
                    Lb = "-"

                    .SetBounds(-1 + nm, P, 10, Heigth)

                    If Linea.StartsWith("[") Then
                        Fonte(0, 8, 0, 0, 0)
                        Linea = Linea.Substring(1)
                        Lb = Linea.Split("]")(0)
                        Linea = Linea.Substring(Linea.IndexOf("]") + 1)
                        Left = Val(Lb.Split("/")(1).Split("-")(0)) + nm
                        'nome-altezza
                        If Lb.Substring(1).Contains("-") Then Width = Val(Lb.Split("/")(1).Split("-")(1))

                        Lb = Lb.Split("/")(0)
                        .SetBounds(-1 + nm, P, Left - nm, Heigth)

                    End If
                    .Font = Fnt
                    .Tag = "/"
                    Obj.Text = Lb
                    .TextAlign = ContentAlignment.MiddleLeft
                End With
            End If
            Fonte(3, FontDim, bld, 0, itl)

            Controls.Add(Lb1) 'Label di testo
            With Lb1
                BackColor = BackColor
                .ForeColor = FrgCo
                .AutoSize = True
                .TextAlign = aling
                If FrgCo = Color.Yellow Then
                    .BackColor = FrgCo
                    .ForeColor = Color.Blue
                End If
                If ClLb <> Nothing Then
                    .ForeColor = ClLb
                    ClLb = Nothing
                End If
                Dim ll As Short = 0  'larghezza della label a destra
                ' A line ending in ">" carries a right-hand part. "Apri>3>" shows image 3 of
                ' ImageList1 at the right of the label. "Apri>/nota;60-9>" adds a 60-pixel
                ' right-aligned note "nota" with font size 9 and height 18, tagged "/" so it gets
                ' no hover.
                If Linea.EndsWith(">") Then 'immagine o testo a destra
                    Dim L() As String = Linea.Split(">")

                    Linea = L(0)
                    Controls.Add(Hori)
                    Hori.AutoSize = False

                    Dim immagine As String = L(1)
                    If Not immagine.Contains(";") Then
                        L1 = Val(L(1))
                        ' Number after the first code character; if not zero it later overrides
                        ' the label's left position.
                        Second_ = Val(IntoC.Substring(1))
                        Lb1.Image = ImageList1.Images(L1)
                        Lb1.ImageAlign = ContentAlignment.MiddleRight
                    Else
                        Dim WFont As Font = Fnt
                        Fonte(0, 8, 0, 1, 1)
                        ll = Val(immagine.Split(";")(1))
                        Dim s As Short = 0
                        If immagine.Contains("-") Then s = Val(immagine.Split(";")(1).Split("-")(1))
                        immagine = immagine.Split(";")(0)
                        If immagine.StartsWith("/") Or immagine.StartsWith("\") Then
                            Fonte(3, 8, 0, 0, 1)
                            If s > 0 Then
                                Fonte(3, s, 1, 0, 0)
                                Heigth = s * 2
                            End If
                            If immagine.StartsWith("/") Then Hori.Tag = "/"
                            immagine = immagine.Substring(1)
                        Else
                            Hori.ForeColor = Color.Blue
                        End If

                        Hori.Font = Fnt
                        Hori.Text = immagine
                        Fnt = WFont
                    End If
                    Hori.Location = New Point(L_ - ll - 1, P)
                    Hori.TextAlign = ContentAlignment.MiddleRight
                    Hori.Size = New Point(ll, Lb1.Height)

                End If
                ' Width is the row minus the indent and any right-hand note, so the note column is
                ' not covered.
                FissaDimControlli(Lb1, L_ - Left - ll, Heigth)
                .Text = Linea
                .Font = Fnt
                .Location = New Point(Left, P)
                h = Heigth
                Heigth = Lb1.Height
                ' A label containing "WINDOWS" does not advance P, so the next item shares its
                ' row.
                If Not Linea.Contains("WINDOWS") Then
                    P += Heigth
                End If
                If Second_ <> 0 Then Lb1.Left = Second_

                If IntoC.Contains("/") Then Lb1.Tag = "/"
                .Visible = True
                .Text = Linea
                .Enabled = True
                .Font = Fnt
                If .Text = "INSTALLA CODICE" Then
                    .BackColor = Color.Red
                    .ForeColor = Color.Yellow
                    .Cursor = Cursors.Hand
                    .BorderStyle = BorderStyle.FixedSingle
                End If
                If Hori IsNot Nothing Then
                    Hori.Height = Lb1.Height
                    Hori.BringToFront()
                    Hori.Visible = True
                End If
                If Vert.Text = "-" Then Vert.Height = Lb1.Height
                ' Only the first label left with an empty Tag gets "P"; Black records that it was
                ' done. LabelDiChiusura looks for this tag.
                If Black = "" And Lb1.Tag = "" Then Lb1.Tag = "P" : Black = Lb1.Tag
                If Width > -1 Then Lb1.Tag = Width
                AddHandler Lb1.MouseMove, AddressOf lbMenu_MouseMove
                AddHandler Lb1.MouseLeave, AddressOf lbMenu_MouseLeave
                AddHandler Hori.MouseMove, AddressOf lbMenu_MouseMove
                AddHandler Hori.MouseLeave, AddressOf lbMenu_MouseLeave
            End With
        Next
        If Verticale Then TopLabel = P.ToString & "-" & h.ToString
    End Sub

    ''' <summary>
    ''' Semplificazione stringa
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="L">lunghezza max stringa L=-1 per senza limiti</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function txtMenu(ByVal sender As Object, Optional ByVal L As Short = 5, Optional ByVal A As String = "") As String 'L=-1 No Limit
        ' Returns "" only when there is neither text A nor sender; otherwise the sender's Text is
        ' used when A is empty.
        If A = "" And sender Is Nothing Then Return ""
        If A = "" Then A = sender.Text
        If L = -1 Then L = 32767
        ' Normalises to a comparison key: no spaces, lower case, no newlines or apostrophes, cut
        ' to L characters. Example "Apri File" with L = 5 gives "aprif"; L = −1 means no practical
        ' limit (32767).
        A = A.Replace(" ", "").ToLower
        A = A.Replace(vbNewLine, "")
        A = A.Replace("'", "")
        If A.Length > L Then A = A.Substring(0, L)
        Return A
    End Function


    ''' <summary>
    ''' elimina i controlli del menu e ricrea i bordi
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub AzzeraMenu(Optional ByVal LbV As Label = Nothing)
        ' Removes every control currently on the form, including those added by CreaListaMenu, so
        ' the menu can be rebuilt from empty.
        Controls.Clear()
        Dim Vert As New Label
        Controls.Add(Vert)
        Vert.Width = 1
        Vert.BorderStyle = BorderStyle.FixedSingle
        ' One-pixel border lines: docked right for the vertical layout or at the bottom for the
        ' horizontal one; only the one for the current layout is visible.
        Vert.Dock = DockStyle.Right
        Dim Hori As New Label
        Controls.Add(Hori)
        Hori.Height = 1
        Hori.BorderStyle = BorderStyle.FixedSingle
        Hori.Dock = DockStyle.Bottom

        Vert.Visible = Verticale
        Hori.Visible = Not Verticale
        If LbV IsNot Nothing Then
            ' Makes the optional label one pixel wider than this form and anchors the form that
            ' holds it to the bottom, left and right.
            LbV.Width = Width + 1
            LbV.FindForm.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        End If
    End Sub

    ''' <summary>
    ''' fissa la larghezza e l'altezza di un oggetto con riguardo al testo
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FissaDimControlli(ByVal Ctr As Control, ByVal W As Short, ByRef H As Short, Optional ByVal A As String = "")
        ' Without text, only bounds are fixed: width W (0 leaves it free) and minimum height H,
        ' with no maximum height.
        If A = "" Then
            Ctr.MaximumSize = New Point(W, 0)
            Ctr.MinimumSize = New Point(W, H)
        Else
            ' With text, the control is added, the font is built through Fonte with H as the size,
            ' and after AutoSize the real height is written back into H for the caller.
            Me.Controls.Add(Ctr)
            Ctr.Visible = True
            Fonte(0, H, 1, 0, 0)
            Ctr.Font = Fnt
            Ctr.AutoSize = True
            Ctr.Text = A
            H = Ctr.Height

        End If

    End Sub

    ''' <summary>
    ''' Elimina il fondo evidenziato delle label ed evidenzia quella selezionata
    ''' </summary>
    ''' <param name="sender">label da evidenziare</param>
    ''' <param name="T">se non vuoto evidenzia le label il cui testo inizia con T</param>
    ''' <remarks></remarks>
    Public Sub SelezionaEtichette(ByVal sender As Object, Optional ByVal T As String = "")
        For Each C As Control In Me.Controls
            ' Disabled controls (such as the save and cancel buttons before they are enabled) and
            ' lbVersione keep their colours.
            If C.Enabled = False Or C.Name = ("lbVersione") Then Continue For
            If C.Text = "INSTALLA CODICE" Then Continue For
            C.BackColor = Me.BackColor
            ' The "C H I U D I" entry is reset to the background but never highlighted.
            If C.Text = "C H I U D I" Then Continue For
            ' With T, every item whose text starts with T is highlighted; otherwise only sender
            ' is.
            If T <> "" Then
                If C.Text.StartsWith(T) Then C.BackColor = Color.Yellow
            Else
                If C Is sender Then sender.BackColor = Color.Yellow
            End If
        Next

    End Sub

End Class
