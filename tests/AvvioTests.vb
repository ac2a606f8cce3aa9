<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The tests set the program's shared CartellaCorrente and ProgUfficiale, so they depend on the
''' assembly-wide ban on parallel tests.
''' </summary>
Public Class AvvioTests

    Private Function CartellaDiProva() As String
        ' A fresh GUID in the folder name gives each call its own empty folder.
        Dim C As String = Path.Combine(Path.GetTempPath(), "cw24_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(C)
        Return C
    End Function

    Private Sub ScriveComputo(C As String, Nome As String, Prg() As String)
        File.WriteAllText(Path.Combine(C, Nome), "Capitolo 1" & vbTab & "þ" & vbCrLf)
        ' With Prg Nothing no _Prg file is written, and such a computo is left out of the list.
        If Prg IsNot Nothing Then File.WriteAllLines(Path.Combine(C, Nome & "_Prg"), Prg, System.Text.Encoding.UTF8)
    End Sub

    ' The list of computi of a work folder, built by FormAvvio.CartellaNuovoCompWord.
    <Fact>
    Public Sub CartellaNuovoCompWord_ElencaProgettiVariantiESalConIlLoroPrg()
        Dim C As String = CartellaDiProva()
        Dim Prg() As String = {"", "Mario Rossi", "", "¶¶0,0,0,0,0,0,False", "1000.00", "250.00", "variante01", "Computo di prova", ""}
        ScriveComputo(C, "Progetto01", Prg)
        ScriveComputo(C, "Variante01", Prg)
        ScriveComputo(C, "Sal_01", Prg)
        ' Progetto02 has no _Prg, so only three names are expected below.
        ScriveComputo(C, "Progetto02", Nothing)
        CompWord24.CartellaCorrente = C
        CompWord24.ProgUfficiale = "Progetto01"
        Dim F As New CompWord24.FormAvvio
        F.CartellaNuovoCompWord()
        Dim Nomi = F.FGrid1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)).ToList
        Assert.Equal({"Progetto01", "Variante01", "Sal_01"}, Nomi)
        ' The official project's row carries "X" in column 0; column 3 shows the second _Prg line.
        Assert.Equal("X", F.FGrid1(0, 0).Value)
        Assert.Equal("Mario Rossi", F.FGrid1(3, 0).Value)
        Assert.Equal({1S, 1S, 1S}, CompWord24.Module1.numCm)
        ' A folder whose only computo with its _Prg is a SAL: the SAL heads the list.
        Dim C2 As String = CartellaDiProva()
        ScriveComputo(C2, "Sal_01", Prg)
        CompWord24.CartellaCorrente = C2
        ' The same form is reused; the list is rebuilt from the new folder, where the official
        ' Progetto01 is absent.
        F.CartellaNuovoCompWord()
        Assert.Equal("Sal_01", F.FGrid1(1, 0).Value)
    End Sub

End Class
