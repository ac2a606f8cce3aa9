''' <summary>
''' Creates each concrete Form type in FormAvvio's assembly and collects any
''' MissingManifestResourceException found in its exception chain.
''' </summary>
Public Class RisorseTests

    ' Every form of the program finds the resources its designer reads (.resx beside it, My.Resources).
    <Fact>
    Public Sub OgniForm_TrovaLeSueRisorse()
        Dim Mancanti As New List(Of String)
        For Each T As Type In GetType(CompWord24.FormAvvio).Assembly.GetTypes()
            If Not GetType(Form).IsAssignableFrom(T) OrElse T.IsAbstract Then Continue For
            Try
                ' True also allows non-public constructors.
                Using F As Form = CType(Activator.CreateInstance(T, True), Form)
                End Using
            Catch ex As Exception
                Dim E As Exception = ex
                ' Activator wraps constructor failures, so the whole InnerException chain is
                ' searched; other exceptions are ignored.
                While E IsNot Nothing
                    If TypeOf E Is Resources.MissingManifestResourceException Then Mancanti.Add(T.Name & ": " & E.Message)
                    E = E.InnerException
                End While
            End Try
        Next
        Assert.Empty(Mancanti)
    End Sub

End Class
