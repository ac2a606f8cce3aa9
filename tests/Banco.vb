Imports System.Reflection

' What every test class uses to drive the program: calls of its Friend and Private members, and a
' new work folder made by the opening dialog's "CREA il Nuovo Lavoro" (job 4).
Friend Module Banco
    Friend Function Chiama(O As Object, Nome As String, ParamArray A() As Object) As Object
        Return O.GetType.InvokeMember(Nome, BindingFlags.InvokeMethod Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.OptionalParamBinding, Nothing, O, A)
    End Function

    ' The work folder <Nome>_cwd24 made in Cartella by btnCrea_Click; A copies another work folder.
    Friend Function CreaLavoro(Cartella As String, Nome As String, Optional A As String = "") As String
        Dim GA As New CompWord24.frmGestioneApertura
        GA.lbCartella.Text = Cartella
        GA.txtLavoro.Text = Nome
        GA.chCopia.Checked = A <> ""
        GA.lbCopiaCartella.Text = A
        Try
            Chiama(GA, "btnCrea_Click", GA.btnCrea, EventArgs.Empty)
        Catch ex As TargetInvocationException
            ' The folder list shown after the creation needs an opening dialog on screen.
        End Try
        Return Path.Combine(Cartella, Nome & "_cwd24")
    End Function
End Module
