' A dialog for editing the number inside a "label = value" text held by another control, writing
' the result back into that control. AvviaInputNumero must be called first: it stores the host
' controls, splits the text and the optional "min-max" limit into fields, then shows the form
' modally. Load reads those fields to place the form and fill the edit box, and OK checks the
' value against Nmin before rebuilding the text.
Imports System.Windows.Forms
Public Class frmInputNumero

    Dim Txt As Control, Cnt As Control, Pnl As Panel, tControl As String, Nmin As Short = 0, Nmax As Short = 1, Numero As String

    Private Sub frmInputNumero_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        txtEdit.Focus()
    End Sub

    Private Sub frmInputNumero_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Places the form just right of Txt by adding up the offsets of Cnt's parent, Cnt and Txt.
        Me.Left = Cnt.Parent.Left + Cnt.Left + Txt.Left + Txt.Width + 2
        ' Height minus ClientSize.Height adds the parent's title bar and border height to the
        ' offset.
        Me.Top = Cnt.Parent.Top + Cnt.Top + Txt.Top + Cnt.Parent.Height - Cnt.Parent.ClientSize.Height - Txt.Height
        txtEdit.Text = Numero
    End Sub

    Public Sub AvviaInputNumero(ByVal Ct As Control, ByVal Tx As Control, ByVal T As String, ByVal D As String, ByVal S As String)
        Cnt = Ct
        Txt = Tx
        ' Takes the text after the last space, so "Code = 123" gives "123"; with no space the
        ' whole string is taken.
        Numero = T.Substring(T.LastIndexOf(" ") + 1)
        ' The label is the trimmed text before "="; a T without "=" makes Substring throw.
        Label1.Text = T.Substring(0, T.IndexOf("=")).Trim
        Dim Vincolo As String = Chr(1) & "1000"
        ' Val reads only the leading number, so a D that does not start with a positive number
        ' leaves Nmin at 0 and no limit is applied.
        If Val(D) > 0 Then
            Dim sArr() As String = D.Split("-")
            ' A single value such as "8" becomes ("", "8") and is treated as a maximum only.
            If UBound(sArr) = 0 Then
                ReDim Preserve sArr(1)
                sArr(1) = sArr(0) : sArr(0) = ""
            End If
            If sArr(0) = "" Then
                D = "non più di " & sArr(1)
            Else
                D = "non meno di " + sArr(0) & " e non più di " & sArr(1)
                ' Only a "min-max" form sets Nmin, e.g. "4-8" gives 4.
                Nmin = Val(sArr(0))
            End If
            Nmax = Val(1)
            Vincolo = Chr(1) & sArr(1)
        End If
        tControl = S & Vincolo
        Me.ShowDialog()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        ' Nmin 0 means any input is accepted.
        If Nmin > 0 Then
            ' Nmin counts characters, so with Nmin 4 both "123" and "0000" are rejected.
            If Val(txtEdit.Text) = 0 Or txtEdit.Text.Length < Nmin Then
                MsgBox("Input non valido. Occorre inserire un valore > 0 e con un numero di cifre non infeiore a: " & Nmin.ToString)
                Exit Sub
            End If
        End If
        Txt.Text = Label1.Text & " = " & txtEdit.Text
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Dispose()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Dispose()
    End Sub

    Private Sub txtEdit_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEdit.KeyDown
        If (e.Control = True And e.KeyCode = Keys.V) Or (e.Shift = True And e.KeyCode = Keys.Insert) Then
            Stop
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub txtEdit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEdit.KeyPress
        Stop
    End Sub
End Class
