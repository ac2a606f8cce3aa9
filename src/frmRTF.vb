' Shows read-only RTF help loaded by name from the CompWord.Resources set of the running assembly,
' titled with A. When a control C is passed, the form opens at its right; otherwise it is centred
' on its parent.
Imports System.Windows.Forms
Public Class frmRTF

    Dim Controllo As Control

    Public Sub HelpProcedure(ByVal A As String, ByVal B As String, Optional ByVal C As Control = Nothing)
        Dim rm As New System.Resources.ResourceManager("CompWord.Resources", System.Reflection.Assembly.GetExecutingAssembly())
        Rtf1.Rtf = CStr(rm.GetObject(B))
        ' Must be set before ShowDialog, because the Load handler reads it.
        Controllo = C
        Me.Text = A
        Me.ShowDialog()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Dispose()
    End Sub

    Private Sub frmRTF_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Controllo IsNot Nothing Then
            ' This opens the dialog beside C, using C's position on the screen.
            Dim Pos As System.Drawing.Point = Controllo.Parent.PointToScreen(Controllo.Location)
            Me.Left = Pos.X + Controllo.Width
            Me.Top = Pos.Y
        Else
            CenterToParent()
        End If
    End Sub
End Class
