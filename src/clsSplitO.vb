''' <summary>
''' Lets a user drag a thin Label to move the boundary between two groups of controls: clsSplitO
''' handles a horizontal bar and the nested clsSplitV a vertical one. The control lists must be
''' assigned before the separator property, which creates the label, places it and wires its mouse
''' handlers. MouseDown records the grab point and sets Trascinamento, MouseMove resizes the groups
''' while that flag is on, and MouseUp clears it.
''' </summary>
Public Class clsSplitO
    Private lbSplitO As New Label
    Private lbSplitV As New Label
    Private Trascinamento As Boolean = False
    Private PrecedenteXY As Int16
    Private PrecedenteW As Int16
    Private Wminimo As List(Of Int16)
    ''' <summary>
    ''' Controlli1 is the top or left group, which grows as the bar moves down or right; Controlli2
    ''' is moved and shrunk by the same amount.
    ''' </summary>
    Friend Controlli1 As List(Of Control)
    Friend Controlli2 As List(Of Control)

    Public WriteOnly Property defControlli1() As List(Of Control)
        Set(ByVal Value As List(Of Control))
            Controlli1 = Value
        End Set
    End Property
    Public WriteOnly Property defControlli2() As List(Of Control)
        Set(ByVal Value As List(Of Control))
            Controlli2 = Value
        End Set
    End Property
    Public WriteOnly Property lbSeparatoreO(
        ByVal L As Point, ByVal S As Point) As Label
        Set(ByVal Value As Label)
            lbSplitO = Value
            With lbSplitO
                .Name = "sepO"
                .BackColor = Color.White
                .Cursor = Cursors.HSplit
                ' The first entry of Controlli1 must not be Nothing here, because its parent
                ' receives the label.
                Controlli1(0).Parent.Controls.Add(lbSplitO)
                .Location = L
                .Size = S
                .BringToFront()
                .Anchor = AnchorStyles.Left Or AnchorStyles.Top _
                       Or AnchorStyles.Right
            End With


            AddHandler lbSplitO.MouseDown, AddressOf lbSep_MouseDown
            AddHandler lbSplitO.MouseMove, AddressOf lbSepO_MouseMove
            AddHandler lbSplitO.MouseUp, AddressOf lbSep_MouseUp
        End Set
    End Property
    ''' <summary>
    ''' A zero-width bar starts no drag. Mouse coordinates are relative to the label, which moves
    ''' with each step, so the stored press point gives each move its offset; "sepV" ends with V and
    ''' uses X.
    ''' </summary>
    Private Sub lbSep_MouseDown(ByVal sender _
            As Object, ByVal e As MouseEventArgs)
        Dim Controllo As Label = CType(sender, Label)
        If Controllo.Width = 0 Then Exit Sub
        Trascinamento = True
        PrecedenteXY = e.Y
        If Controllo.Name.EndsWith("V") Then
            PrecedenteXY = e.X
        End If

    End Sub
    Private Sub lbSepO_MouseMove(ByVal sender _
                         As Object, ByVal e As MouseEventArgs)
        ' Pressed at Y 3 and moved to Y 8, NuovaW is 5, so everything shifts down 5 pixels and the
        ' pointer is again 3 pixels into the bar.
        Dim NuovaW As Int16 = e.Y - PrecedenteXY
        If Not Trascinamento Then Exit Sub
        Dim A0 As Int16 = 150
        Dim W1 As Int16 = Controlli1.Count - 1
        Dim W2 As Int16 = Controlli2.Count - 1
        ' W1 and W2 end at the last index before the first Nothing. Only the first control of each
        ' list is checked against the 150-pixel floor, and only in the direction that would shrink
        ' it.
        For I As Int16 = 0 To Controlli1.Count - 1
            If Controlli1(I) Is Nothing Then
                W1 = I - 1
                Exit For
            Else
                If I = 0 And Controlli1(I).Height <= A0 And NuovaW < 0 Then Exit Sub
            End If
        Next

        For I As Int16 = 0 To Controlli2.Count - 1
            If Controlli2(I) Is Nothing Then
                W2 = I - 1
                Exit For
            Else
                If I = 0 And Controlli2(I).Height <= A0 And NuovaW > 0 Then Exit Sub
            End If
        Next

        For I As Int16 = 0 To W1
            Controlli1(I).Height += NuovaW
        Next
        For I As Int16 = 0 To W2
            Controlli2(I).Top += NuovaW
            Controlli2(I).Height -= NuovaW
        Next
        lbSplitO.Top += NuovaW
    End Sub

    Private Sub lbSep_MouseUp(ByVal sender _
                   As Object, ByVal e As MouseEventArgs)
        Trascinamento = False
    End Sub

    ''' <summary>
    ''' WMinima gives the minimum widths of the two sides at index 0 and 1 and must be set before
    ''' the first drag.
    ''' </summary>
    Public Class clsSplitV
        Inherits clsSplitO
        Public WriteOnly Property defControlli1() As List(Of Control)
            Set(ByVal Value As List(Of Control))
                Controlli1 = Value
            End Set
        End Property
        Public WriteOnly Property defControlli2() As List(Of Control)
            Set(ByVal Value As List(Of Control))
                Controlli2 = Value
            End Set
        End Property
        Public WriteOnly Property WMinima() As List(Of Int16)
            Set(ByVal Value As List(Of Int16))
                Wminimo = Value
            End Set
        End Property
        Public WriteOnly Property lbSeparatoreV(ByVal L As Point,
        ByVal S As Point, Optional ByVal pnl As ContainerControl = Nothing) As Label
            Set(ByVal Value As Label)
                lbSplitV = Value
                With lbSplitV
                    .Name = "sepV"
                    .BackColor = Color.White
                    .BorderStyle = BorderStyle.FixedSingle
                    .Cursor = Cursors.VSplit
                    ' Without pnl, the label goes into the parent of Controlli1(0), or of
                    ' Controlli1(1) when the first entry is Nothing.
                    Dim Cntrl As Control = Controlli1(0)
                    If Cntrl Is Nothing Then Cntrl = Controlli1(1)
                    If pnl Is Nothing Then
                        pnl = Cntrl.Parent
                    End If
                    pnl.Controls.Add(lbSplitV)

                    .Location = L
                    .Size = S
                    .BringToFront()
                    .Anchor = AnchorStyles.Left Or AnchorStyles.Top _
                         Or AnchorStyles.Bottom
                End With
                AddHandler lbSplitV.MouseDown, AddressOf lbSep_MouseDown
                AddHandler lbSplitV.MouseMove, AddressOf lbSepV_MouseMove
                AddHandler lbSplitV.MouseUp, AddressOf lbSep_MouseUp
            End Set
        End Property
        Private Sub lbSepV_MouseMove(ByVal sender _
            As Object, ByVal e As MouseEventArgs)
            Dim NuovaW As Int16 = e.X - PrecedenteXY
            If Trascinamento Then
                Dim A0 As Int16 = Wminimo(0)
                Dim W1 As Int16 = 0
                Dim W2 As Int16 = 0
                ' A minimum of 0 becomes Int16.MaxValue, so the width test always holds and moves
                ' toward that side are refused whenever the list has a Nothing entry.
                If A0 = 0 Then A0 = Int16.MaxValue
                For I As Int16 = 0 To Controlli1.Count - 1
                    ' Here a Nothing entry marks where the resized part starts, and the control
                    ' right after it is checked against the minimum. With no Nothing entry, all
                    ' controls are resized and no minimum applies.
                    If Controlli1(I) Is Nothing Then
                        W1 = I + 1
                        If Controlli1(W1).Width <= A0 And NuovaW < 0 Then Exit Sub
                        Exit For
                    End If
                Next
                A0 = Wminimo(1)
                If A0 = 0 Then A0 = Int16.MaxValue
                For I As Int16 = 0 To Controlli2.Count - 1
                    If Controlli2(I) Is Nothing Then
                        W2 = I + 1
                        If Controlli2(W2).Width <= A0 And NuovaW > 0 Then Exit Sub
                        Exit For
                    End If
                Next
                For I As Int16 = W1 To Controlli1.Count - 1
                    Controlli1(I).Width += NuovaW
                Next
                For I As Int16 = W2 To Controlli2.Count - 1
                    Controlli2(I).Left += NuovaW
                    Controlli2(I).Width -= NuovaW
                Next
                lbSplitV.Left += NuovaW
            End If

        End Sub

    End Class

End Class
