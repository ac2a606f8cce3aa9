''' <summary>
''' The program's FTP client for its download server. Address and login are the settings
''' ServerFTP, UtenteFTP and PasswordFTP; remote paths are relative to ServerFTP.
''' </summary>
Public Class clsGestioneFTP

    ''' <summary>
    ''' Downloads FileRemoto into FileLocale at once. On failure any partial file is deleted and
    ''' FileLocale receives the error text (a login refused by the server contains "(530)"), so
    ''' callers test whether FileLocale is unchanged. Operazione "d" is the download. Chiamante and
    ''' Area change nothing: every caller passes Nothing and "download", and the server of the
    ''' settings is the download server.
    ''' </summary>
    Public Sub New(ByVal Chiamante As Object, ByVal Area As String, ByVal Operazione As String, ByRef FileLocale As String, ByVal FileRemoto As String)
        If Operazione = "d" Then Scarica(FileRemoto, FileLocale)
    End Sub

    ''' <summary>
    ''' Info is " version file " from the version line on the server, e.g. " 3.1-b Setup.exe ".
    ''' Downloads the installer from the server root into IngObneNix\Temp, starts it and ends the
    ''' program, which is started again after the update. If the download fails the program
    ''' goes on.
    ''' </summary>
    Public Sub ScaricaAggiornamento(ByVal Info As String)
        Dim Campi() As String = Info.Trim.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
        If Campi.Length < 2 Then Exit Sub

        Dim Versione As String = Campi(0), NomeFile As String = Campi(1)
        Dim FileLocale As String = IngObneNix & "Temp\" & NomeFile
        Dim Destinazione As String = FileLocale

        Scarica(NomeFile, FileLocale)
        If FileLocale <> Destinazione Then
            MsgBox("Non è stato possibile scaricare l'aggiornamento alla versione " & Versione & ":" & vbCrLf & FileLocale)
            Exit Sub
        End If

        MsgBox("È disponibile la versione " & Versione & " del Programma, che ora viene installata." & vbCrLf & "Dopo l'aggiornamento il Programma deve essere rilanciato.")
        Process.Start(Destinazione)
        End
    End Sub

    Private Sub Scarica(ByVal FileRemoto As String, ByRef FileLocale As String)
        Dim Richiesta As System.Net.FtpWebRequest = CType(System.Net.WebRequest.Create(My.Settings.ServerFTP & FileRemoto), System.Net.FtpWebRequest)
        Richiesta.Method = System.Net.WebRequestMethods.Ftp.DownloadFile
        Richiesta.Credentials = New System.Net.NetworkCredential(My.Settings.UtenteFTP, My.Settings.PasswordFTP)
        Richiesta.UseBinary = True
        Richiesta.UsePassive = True
        Richiesta.KeepAlive = False

        Try
            Using Risposta As System.Net.FtpWebResponse = CType(Richiesta.GetResponse, System.Net.FtpWebResponse)
                Using Origine As IO.Stream = Risposta.GetResponseStream, Copia As New IO.FileStream(FileLocale, IO.FileMode.Create)
                    Origine.CopyTo(Copia)
                End Using
            End Using
        Catch ex As Exception
            If IO.File.Exists(FileLocale) Then IO.File.Delete(FileLocale)
            ' The server's reply is written with its code in brackets, "(530) ...", as in the .NET
            ' message; Mono's message has the code without brackets, and Mono also gives a response,
            ' with no description, when the server cannot be reached.
            Dim Testo As String = ex.Message
            Dim Errore As System.Net.WebException = TryCast(ex, System.Net.WebException)
            Dim RispostaErrore As System.Net.FtpWebResponse = Nothing
            If Errore IsNot Nothing Then RispostaErrore = TryCast(Errore.Response, System.Net.FtpWebResponse)
            If RispostaErrore IsNot Nothing AndAlso RispostaErrore.StatusDescription IsNot Nothing Then
                Dim Codice As String = CInt(RispostaErrore.StatusCode).ToString
                Testo = RispostaErrore.StatusDescription.Trim
                If Testo.StartsWith(Codice) Then Testo = Testo.Substring(Codice.Length).Trim
                Testo = "(" & Codice & ") " & Testo
            End If
            FileLocale = Testo
        End Try
    End Sub

End Class
