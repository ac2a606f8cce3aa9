Imports System.Reflection

' What every test class uses to drive the program: calls of its Friend and Private members, and a
' new work folder made by the opening dialog's "CREA il Nuovo Lavoro".
Friend Module Banco
    Friend Function Chiama(O As Object, Nome As String, ParamArray A() As Object) As Object
        Return O.GetType.InvokeMember(Nome, BindingFlags.InvokeMethod Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.OptionalParamBinding, Nothing, O, A)
    End Function

    ' True while a timer ticks inside the program's own DoEvents, as a form's Load or first Paint
    ' runs one while it sets itself up: a test's click waits, as a user's waits for the form.
    Friend Function InPreparazione() As Boolean
        Return New Diagnostics.StackTrace().GetFrames().Any(Function(F) F.GetMethod().Name = "DoEvents")
    End Function

    ' True once the program's form F is on screen and ready for a test's click.
    Friend Function Pronto(F As Form) As Boolean
        Return F.Visible AndAlso Not InPreparazione()
    End Function

    ' The program's recent-files list (SaveSetting), put back as a test found it, so that no test
    ' leaves the path of its deleted work folder there.
    Friend Sub RipristinaRecenti(Registrati(,) As String)
        If GetAllSettings("CompWord24", "RecentFiles") IsNot Nothing Then DeleteSetting("CompWord24", "RecentFiles")
        For I As Integer = 0 To If(Registrati Is Nothing, -1, Registrati.GetUpperBound(0))
            SaveSetting("CompWord24", "RecentFiles", Registrati(I, 0), Registrati(I, 1))
        Next
    End Sub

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

    ' The computo Nome added to the work folder Cartella by the opening dialog (CreaNuovoComputo),
    ' as the worksheet opens it (CartellaNuovoCompWord first). Only the files matter, not the
    ' dialog's list.
    Friend Sub CreaComputo(Cartella As String, Nome As String)
        CompWord24.My.MyProject.Forms.FormAvvio.CartellaNuovoCompWord()
        Dim GA As New CompWord24.frmGestioneApertura
        GA.GetType.GetField("NuovoComputo", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(GA, Cartella & "\" & Nome)
        Try
            Chiama(GA, "CreaNuovoComputo", "")
        Catch ex As TargetInvocationException
            ' The list shown afterwards needs the dialog on screen.
        End Try
    End Sub

    ' As the worksheet inserts articles: "INSERISCI Articoli" opens frmGestioneArticoli, where each
    ' article (code, then record) is dropped as grComputo_DragDrop inserts it, before the trailing
    ' empty row, and kept with "SALVA e CHIUDI".
    Friend Sub InserisceArticoli(FL As CompWord24.frmFoglioLavoro, ParamArray Articoli() As String)
        Dim Chiudi As New Timer With {.Interval = 300}
        AddHandler Chiudi.Tick, Sub(o, e)
                                    If Not Pronto(CompWord24.My.MyProject.Forms.frmGestioneArticoli) Then Return
                                    Chiudi.Stop()
                                    Dim G = CompWord24.My.MyProject.Forms.frmGestioneArticoli
                                    For I As Integer = 0 To Articoli.Length - 1 Step 2
                                        G.grComputo.Rows.Insert(G.grComputo.RowCount - 1, "", Articoli(I), Articoli(I + 1))
                                    Next
                                    G.ClicMenu(Nothing, EventArgs.Empty, "salvaechiudi")
                                End Sub
        Chiudi.Start()
        Chiama(FL, "InserisciArticoli")
    End Sub
End Module
