''' <summary>
''' Lets the user drag two coloured panels around the form by a small gold square in each panel's
''' top-left corner. A left press on a square records the press point, each move shifts that
''' square's panel by how far the pointer has moved from that point, and release stops the drag.
''' Both squares share one dragging flag and one press point.
''' </summary>
Public Class Form5
    ''' <summary>
    ''' Press point in the gold square's own coordinates; it stays meaningful during the drag
    ''' because the square moves with its panel.
    ''' </summary>
    Dim PrecedenteX, PrecedenteY As Int16
    ''' <summary>
    ''' Set by a left press on either square and cleared on release; it gates both move handlers.
    ''' </summary>
    Dim Trascinato As Boolean = False
    Private WithEvents Pnl1 As New Panel
    Private WithEvents Pnl2 As New Panel
    Private WithEvents PctSposta1 As New PictureBox
    Private WithEvents PctSposta2 As New PictureBox
    Private Sub Form5_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Size = New Size(500, 500)
        Me.BackColor = Color.Olive
        Me.Controls.Add(Pnl1)
        Me.Controls.Add(Pnl2)
        Pnl1.Controls.Add(PctSposta1)
        Pnl2.Controls.Add(PctSposta2)

        Pnl1.Size = New Size(100, 100)
        Pnl2.Size = New Size(100, 100)
        PctSposta1.Size = New Size(25, 25)
        PctSposta2.Size = New Size(25, 25)

        ' Panels start side by side at the same height with a 100-pixel gap, each square sitting
        ' in its panel's corner.
        Pnl1.Location = New Point(100, 100)
        PctSposta1.Location = New Point(0, 0)
        Pnl2.Location = New Point(300, 100)
        PctSposta2.Location = New Point(0, 0)

        PctSposta1.BackColor = Color.Gold
        PctSposta2.BackColor = Color.Gold
        Pnl1.BackColor = Color.Orange
        Pnl2.BackColor = Color.Blue

    End Sub
 
    Private Sub PctSposta1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PctSposta1.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Trascinato = True
            PrecedenteX = e.X
            PrecedenteY = e.Y
        End If
    End Sub

    Private Sub PctSposta1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PctSposta1.MouseMove
        If Trascinato = True Then
            ' The pointer's offset from the press point becomes the panel's move: a press at
            ' (10,10) followed by a move to (15,12) shifts the panel by (5,2), after which the
            ' square is back under the pointer at (10,10).
            Pnl1.Location = New Point(Pnl1.Location.X + (e.X - PrecedenteX), Pnl1.Location.Y + (e.Y - PrecedenteY))
            ' Keeps the dragged panel drawn above the other one when they overlap.
            Pnl1.BringToFront()
        End If
    End Sub

    Private Sub PctSposta1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PctSposta1.MouseUp
        ' Any button release ends the drag, though only a left press starts one.
        Trascinato = False
    End Sub

    Private Sub PctSposta2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PctSposta2.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Trascinato = True
            PrecedenteX = e.X
            PrecedenteY = e.Y
        End If
    End Sub

    Private Sub PctSposta2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PctSposta2.MouseMove
        If Trascinato = True Then
            ' Same offset rule as the first panel, applied to the second.
            Pnl2.Location = New Point(Pnl2.Location.X + (e.X - PrecedenteX), Pnl2.Location.Y + (e.Y - PrecedenteY))
            Pnl2.BringToFront()
        End If
    End Sub

    Private Sub PctSposta2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PctSposta2.MouseUp
        Trascinato = False
    End Sub

    Private Sub Pnl1_MouseDown(sender As Object, e As MouseEventArgs) Handles Pnl1.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Clicking a panel's body raises it above the other without moving it.
            Pnl1.BringToFront()
        End If
    End Sub

    Private Sub Pnl2_MouseDown(sender As Object, e As MouseEventArgs) Handles Pnl2.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Pnl2.BringToFront()
        End If
    End Sub

End Class
