' Progetto01 opened with "Apri" and closed with CHIUDI (the opening dialog comes back)
' reopens from "Computi Recenti" editable, since no SAL refers to it. The dialogs that CHIUDI shows
' in turn stay open under one another, so the job runs on a thread of its own, left behind in this
' class's own test host (tests/run).
Public Class RecentiTests
    Implements IDisposable

    Private ReadOnly Base As String = Path.Combine(Path.GetTempPath(), "cw24rc_" & Guid.NewGuid.ToString("N"))
    Private ReadOnly Salvati() As String = {CompWord24.IngObneNix, CompWord24.FileTemp, CompWord24.CartellaCorrente, CompWord24.Cliente}
    Private ReadOnly Registrati(,) As String = GetAllSettings("CompWord24", "RecentFiles")

    ' A failed test leaves the job's thread in the program's dialogs, and the test host aborts it
    ' when it unloads: without a handler, Mono's Application.Exit closes the opening dialog, whose
    ' End then waits on the unloading test host.
    Shared Sub New()
        AddHandler Application.ThreadException, Sub(o, e) System.Diagnostics.Debug.WriteLine(e.Exception)
    End Sub

    Public Sub New()
        CompWord24.IngObneNix = Base & "/IOB/"
        CompWord24.FileTemp = CompWord24.IngObneNix & "Temp\FileTemp"
        Directory.CreateDirectory(CompWord24.IngObneNix & "Temp")
        CompWord24.Module1.PrimoAvvio = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CompWord24.IngObneNix = Salvati(0) : CompWord24.FileTemp = Salvati(1) : CompWord24.CartellaCorrente = Salvati(2)
        CompWord24.Cliente = Salvati(3) : CompWord24.ConversioneInCorso = False
        Try : Directory.Delete(Base, True) : Catch : End Try
        RipristinaRecenti(Registrati)
    End Sub

    <Fact>
    Public Sub ComputiRecenti_IlComputoChiusoSiRiapreModificabile()
        Dim C As String = CreaLavoro(Base, "Recenti")
        Dim Aperti As New List(Of String), Fatto As New Threading.ManualResetEvent(False)
        ' Runs Azione every 200 ms on the job's thread until it returns True; a timer stays in its
        ' tick while the forms it opened are shown, so each step has its own. A step waits while a
        ' form's Load still runs its DoEvents (the opening dialog's RipristinaFormDiApertura).
        Dim Ogni = Sub(Azione As Func(Of Boolean))
                       Dim T As New Timer With {.Interval = 200}
                       AddHandler T.Tick, Sub() If Not InPreparazione() AndAlso Azione() Then T.Stop()
                       T.Start()
                   End Sub
        Dim Lavoro As New Threading.Thread(
            Sub()
                Dim GA = CompWord24.My.MyProject.Forms.frmGestioneApertura
                GA.Show()
                CompWord24.CartellaCorrente = C
                GA.ClicMenu(New Label With {.Text = "Lavori Esistenti"}, EventArgs.Empty)
                GA.lbIndirizzo.Text = C
                For Each Secondo In {False, True}
                    Dim S As Boolean = Secondo
                    Ogni(Function()
                             Dim FL = Application.OpenForms.OfType(Of CompWord24.frmFoglioLavoro).FirstOrDefault(Function(f) f.Visible)
                             If FL Is Nothing OrElse Aperti.Count <> If(S, 1, 0) Then Return False
                             Aperti.Add(FL.Text)
                             If Not S Then FL.Close() : Return True
                             ' The second is closed as the conversion closes it: no new opening dialog.
                             CompWord24.ConversioneInCorso = True
                             FL.DialogResult = DialogResult.Cancel
                             Fatto.Set()
                             Return True
                         End Function)
                Next
                Ogni(Function()
                         Dim G = Application.OpenForms.OfType(Of CompWord24.frmGestioneApertura).FirstOrDefault(Function(f) f.Visible AndAlso f IsNot GA)
                         If G Is Nothing Then Return False
                         ' The item of the recent menu holds the computo's path.
                         CompWord24.MieVariabili.MenuRecenti_Click(C & "\Progetto01", EventArgs.Empty)
                         Return True
                     End Function)
                GA.ClicMenu(New Label With {.Text = "Apri"}, EventArgs.Empty)
            End Sub) With {.IsBackground = True}
        ' An exception in the GUI (which would end the session's forms) is kept.
        Dim Errori As New List(Of String)
        Dim Gestore As Threading.ThreadExceptionEventHandler = Sub(o, e) Errori.Add(e.Exception.Message)
        AddHandler Application.ThreadException, Gestore
        Try
            Lavoro.SetApartmentState(Threading.ApartmentState.STA)
            Lavoro.Start()
            Fatto.WaitOne(60000)
        Finally
            RemoveHandler Application.ThreadException, Gestore
        End Try
        Assert.Equal({"FOGLIO di LAVORO", "FOGLIO di LAVORO"}, Aperti)
        Assert.Empty(Errori)
    End Sub
End Class
