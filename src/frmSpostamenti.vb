''' <summary>
''' Acts as a substitute title bar and window-button strip for a caller form. The caller sets
''' FormChiamante, txtEdit and Triangolino; their setters save the form's and text box's location
''' and size, and push the label out of view. The four Finestra controls and the context-menu items
''' all go to one handler that switches on the sender's Tag: 0 disposes this form and restores the
''' saved geometry, 1 maximizes, 2 restores and 3 opens the menu. Dragging lbTitolo moves the caller
''' form, and releasing it pulls the form back inside its parent. FormChiamante and txtEdit must be
''' set before any of these handlers runs, since they use the fields directly.
''' </summary>
Public Class frmSpostamenti


    Dim Frm As Form

    Dim TXT As TextBox
    Dim txtTriangolino As Label

    Dim currentX, currentY As Integer
    Dim isDragging As Boolean = False
    ''' <summary>
    ''' Snapshots taken when FormChiamante is set; tag 0 writes them back, undoing any moves or
    ''' resizes made meanwhile.
    ''' </summary>
    Dim locForm As Point = New Point, SizForm As Point = New Point
    Dim locTxt As Point = New Point, SizTxt As Point = New Point

    ' Imposta la form chiamante
    Property FormChiamante() As System.Windows.Forms.Form
        Get
            Return Frm
        End Get
        Set(ByVal valore As System.Windows.Forms.Form)
            Frm = valore
            locForm = Frm.Location
            SizForm = Frm.Size
        End Set
    End Property

    ' Imposta il Triangolino dove nasconderlo
    Property Triangolino() As Label
        Get
            Return txtTriangolino
        End Get
        Set(ByVal valore As Label)
            txtTriangolino = valore
            ' -32768 keeps the label far above the visible area until tag 0 puts it back at -2.
            txtTriangolino.Top = Short.MinValue ' valore minimo
        End Set
    End Property

    ' Imposta la casella di testo da modificare
    Property txtEdit() As TextBox
        Get
            Return TXT
        End Get
        Set(ByVal valore As TextBox)
            TXT = valore
            locTxt = TXT.Location
            SizTxt = TXT.Size
        End Set
    End Property


    Private Sub Finestra0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Finestra0.Click, Finestra1.Click, Finestra2.Click, Finestra3.Click
        ' Tag is read late-bound and compared with 0 to 3; any other value does nothing.
        Select Case sender.tag
            Case 0
                ' The steps after disposal touch only the caller's controls and the saved fields,
                ' not this form's controls.
                Me.Dispose()
                Frm.Location = locForm
                Frm.Size = SizForm
                txtEdit.Location = locTxt
                txtEdit.Size = SizTxt
                txtEdit.BorderStyle = BorderStyle.None
                txtEdit.ScrollToCaret()
                txtTriangolino.Top = -2
                ' necessario visibile il controllo
                Frm.Width = Frm.Width - 1
                Frm.Width = Frm.Width + 1
            Case 1
                Frm.WindowState = FormWindowState.Maximized
                ' Label buttons are hidden, while menu items are disabled instead.
                If TypeOf sender Is Label Then
                    sender.Visible = False
                Else
                    sender.Enabled = False
                End If
                Finestra1.Visible = False
                Finestra2.Visible = True
                mnuIngrandisce.Enabled = False
                mnuRipristina.Enabled = True
                ' The restore button takes the maximize button's spot, so the toggle stays in one
                ' place.
                Finestra2.Location = Finestra1.Location


            Case 2
                Frm.WindowState = FormWindowState.Normal
                If TypeOf sender Is Label Then
                    sender.Visible = False
                Else
                    sender.Enabled = False
                End If
                Finestra2.Visible = False
                Finestra1.Visible = True
                mnuIngrandisce.Enabled = True
                mnuRipristina.Enabled = False

            Case 3
                ContextMenuStrip1.Show(Finestra3, New Point(0, Finestra3.Height + 1))
        End Select
    End Sub

    Private Sub mnuIngrandisce_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuIngrandisce.Click, mnuRipristina.Click, mnuChiude.Click
        Call Finestra0_Click(sender, Nothing)
    End Sub

    Private Sub lbTitolo_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbTitolo.MouseDown
        ' Finestra1 is visible only in the normal state, so a maximized form cannot be dragged.
        If Finestra1.Visible = False Then Exit Sub
        ' Risponde solo con senza ingrandimento..( evita incongruenze )
        isDragging = True
        ' The grab point is relative to lbTitolo, which moves with the form. Each MouseMove
        ' therefore adds just the new offset: grabbed at X 10 and moved to 15, the form shifts 5
        ' right.
        currentX = e.X
        currentY = e.Y
    End Sub

    Private Sub lbTitolo_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbTitolo.MouseMove
        If isDragging Then
            Frm.Top += (e.Y - currentY)
            Frm.Left += (e.X - currentX)
        End If
    End Sub

    Private Sub lbTitolo_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbTitolo.MouseUp
        isDragging = False
        '****************************************************************
        'rientro ( sembre ci siano )
        '****************************************************************
        If Frm.Top < 0 Then Frm.Top = 0
        ' For example, Me.Width 300 and button width 20 give xx = 220, so Left is never set below
        ' -220.
        Dim xx As Short = CType(Me.Width - (Finestra0.Width * 4), Short)
        ' Consente di lasciare sempre 1/2 visibile
        If Not ((xx + Frm.Left) > 0) Then Frm.Left = -xx
        ' This keeps at least 100 pixels of the form inside the parent's width; Frm.Parent must
        ' not be Nothing.
        xx = CType(Frm.Parent.Width - 100, Short)
        If Frm.Left > xx Then Frm.Left = xx
        ' The top is limited to twice the title height above the parent's bottom edge.
        xx = CType(Frm.Parent.Height - (lbTitolo.Height * 2), Short)
        If Frm.Top > xx Then Frm.Top = xx
    End Sub

    Private Sub lbTitolo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbTitolo.Click
    End Sub
End Class
