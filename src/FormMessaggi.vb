''' <summary>
''' Shows a modal message box whose text is split on "¶" into stacked labels, with up to three
''' caption buttons below them. ChiamaMessaggio fills in default captions and text, sets them
''' through AssegnaTesti, then shows the form. AssegnaTesti builds and positions the labels and
''' buttons, and the Load handler sizes the height from the button row. The shared msgResult ends up
''' holding the clicked caption, "Annulla" when closed otherwise, or "codice" from a link label.
''' </summary>
Public Class formMessaggi
    Private Lb As New List(Of Label)
    Private Btn As New List(Of Button)

    Default Public WriteOnly Property AssegnaTesti(ByVal E As String(), Optional ByVal Wf As Int16 = 0) As String
        Set(value As String)
            Dim Won As Int16 = Button1.Width
            Dim ws As Int16 = 10 : Dim Txt As String = ""
            ' The row width for 2 buttons 80 wide with a gap of 10 is 80*2+10 = 170. Only three
            ' buttons exist, so E should hold one to three captions.
            If E.Length = 2 Then Won = Button1.Width * 2 + ws
            If E.Length = 3 Then Won = Button1.Width * 3 + ws * 2
            Dim Oldw As Int16 = Won
            Dim Frase() As String = value.Split("¶")
            Dim lft As Int16 = 20
            For i As Int16 = 0 To Frase.Length - 1
                Dim Lnew As New Label
                Dim Ccrs As Cursor = Cursors.Default
                ' The markers include a trailing space: "\b " and "\l " change the Grafica.Fonte
                ' arguments, and "\l " also makes a clickable blue label.
                If Frase(i).Contains("\b ") Then
                    Frase(i) = Frase(i).Replace("\b ", "") : Grafica.Fonte(3, 9, 1)
                Else
                    Grafica.Fonte(3, 9)
                End If
                If Frase(i).Contains("\l ") Then
                    Frase(i) = Frase(i).Replace("\l ", "") : Grafica.Fonte(3, 9, 0, 1)
                    Ccrs = Cursors.Hand
                End If
                Lb.Add(Lnew) : Dim ik As Int16 = Lb.Count - 1
                Me.Controls.Add(Lb(ik)) : Lb(ik).Visible = True
                Lb(ik).Cursor = Ccrs
                If Ccrs = Cursors.Hand Then
                    Lb(ik).Name = "codice"
                    Lb(ik).ForeColor = Color.Blue
                    AddHandler Lb(ik).Click, AddressOf Link_Click
                End If
                Txt = Frase(i) : If Txt.Contains("\t ") Then Txt = Txt.Replace("\t ", "")
                Lb(ik).Text = Txt : Lb(ik).Font = Grafica.Fnt
                ' Wf is overwritten with the auto-sized text width, so the value passed in is
                ' never used.
                Lb(ik).AutoSize = True : Wf = Lb(ik).Width
                Lb(ik).Width = Me.ClientSize.Width - Lb(ik).Left - 20
                Lb(ik).Height = 16 : Lb(ik).Font = Grafica.Fnt : Lb(ik).Left = lft
                ' The first label sits at top 10, and each later label sits directly under the
                ' previous one.
                If ik = 0 Then Lb(ik).Top = 10 Else Lb(ik).Top = Lb(ik - 1).Top + Lb(ik - 1).Height
                ' Frase(i) still holds "\t ", so the label is indented to 40 and its width counts
                ' 20 more.
                If Frase(i).Contains("\t ") Then Lb(ik).Left = lft * 2 : Wf += lft
                If Won < Wf Then Won = Wf
            Next
            ' The buttons go 30 pixels below the last label.
            Dim Top1 As Int16 = Lb(Lb.Count - 1).Top + Lb(Lb.Count - 1).Height + 30

            '************************************** calcola larghezza
            Btn.Add(Button1) : Btn.Add(Button2) : Btn.Add(Button3)

            Won += 2 * lft : Me.Width = Won : Won = Me.Width - (Me.Width - Me.ClientSize.Width)
            ' Centres the button row. For example, client width 400 and row 170 give a left of
            ' 115.
            Won = (Won - Oldw) / 2
            Dim b As Button : b = Button1 : Button1.Top = Top1
            For i As Int16 = 0 To E.Length - 1
                Btn(i).Visible = True : Btn(i).Text = E(i) : Btn(i).Left = Won
                If i = 0 Then Continue For
                Btn(i).Top = Btn(0).Top : Btn(i).Left = Btn(i - 1).Left + Btn(i - 1).Width + ws
            Next


        End Set

    End Property


    Private Sub formMessaggi_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' This relies on AssegnaTesti having already set Button1.Top before ShowDialog.
        Me.Height = Button1.Top + Button1.Height + (Me.Height - Me.ClientSize.Height) + 10
        msgResult = "" : Me.CenterToScreen()
    End Sub

    Private Sub formMessaggi_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If msgResult = "" Then msgResult = "Annulla"
        MyBase.Dispose()
    End Sub
    Private Sub Button_Click(sender As Object, e As EventArgs) Handles Button1.Click, Button2.Click, Button3.Click
        msgResult = sender.Text : Me.Close()
    End Sub
    Private Sub Link_Click(sender As Object, e As EventArgs)
        Dim Codice As String = sender.Name
        If Codice = "codice" Then
            ' The form is moved off-screen while VerificaCodiceUtente runs. It is moved back only
            ' if VersioneDemo stays true.
            Me.Left -= 30000
            VerificaCodiceUtente(False)
            If VersioneDemo Then
                Me.Left += 30000
            Else
                msgResult = "codice" : Me.Close()
            End If
        End If
    End Sub
    Public Sub ChiamaMessaggio(ByRef Ms As String(), Optional T As String = "", Optional A As String = "")
        msgResult = "" : If Ms.Length = 0 Then Ms = New String() {"Salva", "Non Salvare", "Annulla"}
        If T = "" Then T = "i Dati sono stati modificati"
        ' The texts must be assigned before ShowDialog, because Load reads the button positions.
        AssegnaTesti(Ms) = T : Me.Text = A : Me.ShowDialog()
    End Sub

End Class
