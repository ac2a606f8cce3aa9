' Reads installation data from the HKEY_LOCAL_MACHINE registry hive. LeggeRegistro tries the
' CompWord key under each vendor path in turn, first the plain path and then the WOW6432Node one.
' It returns, through its ByRef argument, the first Directory value it finds, or an empty string
' if none is found. ProgrammiInstallati builds one "DisplayName -> location" line for every subkey
' of the Uninstall key. Main calls neither method.
Imports System.IO
Imports System.IO.Compression

Module RegistroSistema


    Public Sub Main()
    End Sub

    ''' <summary>
    ''' Ritrovamento della DIRECTORY
    ''' </summary>
    Public Sub LeggeRegistro(ByRef D As String)

        ' Order matters: the WOW6432Node path is checked only when the first path has no usable
        ' Directory value.
        Dim sPercorsi As String() = {"\Computer Genesi\", "\WOW6432Node\Computer Genesi\"}

        For i As Int16 = 0 To sPercorsi.Length - 1

            D = "SOFTWARE" & sPercorsi(i) & "CompWord"
            Dim ChiaveFin As Microsoft.Win32.RegistryKey = Nothing
            Dim ChiavePrin As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine
            ChiaveFin = ChiavePrin.OpenSubKey(D)
            If ChiaveFin Is Nothing Then
                D = ""
            Else
                ' A missing Directory value reads as Nothing, so that key is closed and the loop
                ' moves on to the next path.
                If ChiaveFin.GetValue("Directory") <> Nothing Then
                    D = ChiaveFin.GetValue("Directory")
                    ChiaveFin.Close()
                    Exit Sub
                End If
                ChiaveFin.Close()
            End If

        Next

        ' This is reached only when no path gave a value, so callers get an empty string to mean
        ' "not found".
        D = ""

    End Sub

    Private Function ProgrammiInstallati() As List(Of String)

        Dim elenco As New List(Of String)

        'Percorso base dei percorsi dei programmi installati
        Dim percorso As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall"

        'Apre in sola lettura e applica la funzione Using per automaticamente chiuderla chiave quando è necessario
        Using UserKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(percorso)

            'Ora ad una ad una verranno listate tutte le sottochiavi
            Dim TuttiSottoKeys As String()
            TuttiSottoKeys = UserKey.GetSubKeyNames

            'ForEach percorso chiave del Registro
            For Each sottokey As String In TuttiSottoKeys

                Using FilePath As Microsoft.Win32.RegistryKey = UserKey.OpenSubKey(sottokey)

                    Try
                        ' Entries without an InstallLocation are still listed, with a placeholder
                        ' text instead of a path.
                        If FilePath.GetValue("InstallLocation") <> Nothing Then
                            Dim PercorsoInstallazione As String = FilePath.GetValue("InstallLocation")
                            elenco.Add(FilePath.GetValue("DisplayName") & " -> " & PercorsoInstallazione)
                        Else
                            elenco.Add(FilePath.GetValue("DisplayName") & " -> PATH NON DISPONIBILE.")
                        End If
                    Catch ex As Exception
                        ' A failure while reading one subkey adds a placeholder line instead of
                        ' stopping the whole listing.
                        elenco.Add(" - ERRORE - ")
                    End Try

                End Using

            Next

        End Using

        Return elenco

    End Function


End Module
