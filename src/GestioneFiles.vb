' Tests whether a folder accepts writes by creating and then deleting a probe file; on failure it
' warns the user and sets Flag True.
Imports System.IO.Compression
Imports System.IO
Module GestioneFiles
    Public Const NumRecent As Short = 4
    Friend ImLogo As String = ""
    Private ComputiAperti As String

    Public Sub ControlloDriveApre(ByVal A As String, ByRef Flag As Boolean)
        ' Appended directly, so A must already end with a path separator.
        A = A & "verificascrittura"
        Dim N, F As Short

        If File.Exists(A) Then File.Delete(A)
        N = FreeFile()


        Try
            FileOpen(N, A, OpenMode.Output)
        Catch Ex As Exception

            MsgBox("Impossibile Eseguire l'operazione richiesta per archivi registrati su dischi di Solo Lettura.")
            Flag = True
            Exit Sub
        End Try
        FileClose(N)
        File.Delete(A)

    End Sub




End Module
