' Shows a dialog offering two ways to hand a generated document to the word processor: as a
' definitive copy at a chosen path, or as the temporary FileTemp.Doc file. A caller passes the
' destination path to SalvaComeDOC, which stores it in Cl, fills RichTextBox1 with explanatory RTF
' and derives folder values in FilePerWord. On Load a side menu is built, and its clicks reach
' ClicMenu, which calls Stampe and closes the form. Stampe copies the temporary file to Cl for the
' definitive choice, then opens the file. ControllaWord stops both this and AprePerWord when the
' file's task is still running.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO

Public Class frmOpzioniStampe
    ''' <summary>
    ''' Menu panel hosted on the left of this form; CambiaMenu fills it and wires each of its
    ''' controls to ClicMenu.
    ''' </summary>
    Private FMenu As New formMenu
    ''' <summary>
    ''' Destination path of the definitive file, set only by SalvaComeDOC; Stampe needs it set
    ''' before the definitive option is clicked.
    ''' </summary>
    Private Cl As String
    Private Crt As String
    Private FStp As String

    Private Sub frmOpzioniStampe_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.TopMost = True
        Me.CenterToParent()
        CambiaMenu()
    End Sub
    Private Sub CambiaMenu()
        Dim Menu() As String = {"[14]C H I U D I|36", "..|10",
                                "[9/§]CREA DOCUMENTO di STAMPA ", "-come file DEFINITIVO", "-come file TEMPORANEO", "|5", ".|0",
                                "[11§]Cartella ATTI DEFINITIVI|30", ".|0"}
        ' The menu is sized to end 3 pixels left of RichTextBox1 and to span the full client
        ' height.
        MieVariabili.CreaOggetto(FMenu, Me, 0, 0, RichTextBox1.Left - 3, Me.ClientSize.Height, 0, "LTB", 1, 0)
        FMenu.AzzeraMenu(Nothing)
        FMenu.CreaListaMenu(Menu, 0)
        For Each c As Control In FMenu.Controls
            AddHandler c.Click, AddressOf ClicMenu
            ' Items whose text contains WINDOWS are moved flush to the bottom and anchored there,
            ' so they stay at the bottom when the form is resized.
            If c.Text.Contains("WINDOWS") Then
                c.Top = FMenu.Height - c.Height + 1
                c.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            End If
        Next
    End Sub

    Private Sub ClicMenu(ByVal sender As Object, ByVal e As System.EventArgs, Optional ByVal T As String = "")
        ' A Tag of "/" marks a disabled item; with Option Strict Off, sender's members are
        ' resolved at run time.
        Dim Dis As Boolean = sender.tag = "/"
        If Dis Or CType(sender.BackColor, Color) = Color.Yellow Then Exit Sub ' Se è disabilitato o già cliccato esce senza fare Nulla

        ' Any T passed in is discarded; the key is always derived from the clicked control by
        ' formMenu.txtMenu.
        T = formMenu.txtMenu(sender, 10, "")

        Select Case T
            ' TopMost is dropped first so the opened folder window is not kept behind this dialog.
            Case "cartellaat" : Me.TopMost = False : FinestraDiWindows(Path.GetDirectoryName(MieVariabili.Cliente) & "\AttiDefinitivi")
            ' Closed before disposed: Mono enables the forms under a dialog again only when it closes.
            Case "chiudi" : Me.Close() : Me.Dispose() : Exit Sub
            ' Index 1 copies to the definitive path and 2 opens the temporary file; the form is
            ' closed even if Stampe returns early, for example after the user declines an
            ' overwrite.
            Case "comefilede" : Stampe(1) : Me.Close() : Me.Dispose() : Exit Sub
            Case "comefilete" : Stampe(2) : Me.Close() : Me.Dispose() : Exit Sub
        End Select
    End Sub
    ''' <summary>
    ''' Returns -1 in Fl when the temporary file is busy; otherwise Fl is a fresh file number opened
    ''' for output on FileTemp.Doc, which truncates it.
    ''' </summary>
    Public Sub AprePerWord(ByRef Fl As Short)
        Dim C As String = MieVariabili.FileTemp & ".Doc"
        Call ControllaWord(C)
        If C = "" Then Fl = -1 : Exit Sub
        Fl = FreeFile()
        FileOpen(Fl, C, OpenMode.Output, OpenAccess.Default, OpenShare.Default)
    End Sub
    ''' <summary>
    ''' A is in/out: it is cleared to "" when a task for the file name exists, so callers test for
    ''' an empty string. E.g. "C:\X\filetemp.doc" matches case-insensitively and the message names
    ''' the temporary file.
    ''' </summary>
    Public Sub ControllaWord(ByRef A As String)
        Dim S As String = Path.GetFileName(A)
        If ShellExecute.TaskExists(S, False) Then
            If S.ToLower = "FileTemp.Doc".ToLower Then
                A = "File Temporaneo"
            Else
                A = "File " & A
            End If
            A = "Il Programma di VideoScrittura è ancora occupato con la lettura del " & A
            MsgBox(A & vbCrLf & "Per continuare occorre chiuderlo.")
            A = ""
        End If
    End Sub
    Public Sub SalvaComeDOC(ByVal A As String, ByVal I As Short, Optional ByVal C As String = "")
        ' The destination is kept in Cl because A is then reused to build the RTF text.
        Cl = A
        RichTextBox1.BorderStyle = BorderStyle.None
        A = "{\rtf1\ansi\ansicpg1252\deff0\deflang1040\deflangfe1040{\fonttbl{\f0\fswiss\fprq2\fcharset0 Arial;}}"
        A &= "{\colortbl ;\red0\green0\blue0;\red255\green0\blue0;}"
        A &= "{\*\generator Msftedit 5.41.15.1515;}\viewkind4\uc1\pard\nowidctlpar\ri-590\cf1\b\f0\fs22 Opzioni di stampa\par"
        A &= "\pard\nowidctlpar\li284\ri-590\fs20 A) come  \ul File DEFINITIVO\par"
        A &= "\pard\nowidctlpar\li567\ri-590\ulnone\b0 Il file verr\'e0 salvato con il nome:\par"
        A &= "\b\tab\cf2 NomeDocumentoD\par"
        A &= "\cf1\b0 nella Cartella:\par"
        A &= "\b\tab\cf2 NomeCartellaD\cf1\par"
        A &= "\pard\nowidctlpar\li284\ri-590\b0 Si consiglia di non utilizzare questo tipo di salvataggio quando il documento \'e8 stato gi\'e0 salvato dome definitivo \ul\b con personalizzazioni\ulnone\b0 , a meno che non siano stati modificati dati nel corso di successive elaborazione del documento.\par"
        A &= "\b B) come  \ul File TEMPORANEO\par"
        A &= "\pard\nowidctlpar\li567\ri-590\ulnone\b0 Il file verr\'e0 salvato con il nome:\par"
        A &= "\b\tab\cf2 NomeDocumentoT\par"
        A &= "\cf1\b0 nella Cartella:\par"
        A &= "\b\tab\cf2 NomeCartellaT\cf1\par"
        A &= "\pard\nowidctlpar\li284\ri-590\b0 E\rquote  sempre conveniente questo tipo di salvataggio quando si vogliono eseguire stampe di prova\par"
        A &= "\b N.B.:\b0  il file cos\'ec creato verr\'e0 distrutto, sempre, dopo la chiusura di questa procedura.\par"
        A &= "\pard\nowidctlpar\ri-590\b\par"
        A &= "\pard\nowidctlpar\fi-709\li709\ri-590 NOTA:\tab\b0 Il documento elaborato dal programma viene comunque consegnato a \b WinWord\b0  o ad altro Programma di VideoScrittura \b che abbia le stesse potenzialit\'e0.\par"
        A &= "\pard\nowidctlpar\li709\ri-590\cf0\b0 Quindi l\rquote Utente sar\'e0 sempre libero di Salvare il Documento con il \b Nome che vuole\b0  e \b Dove vuole\b0 . In tal caso verranno meno, naturalmente, tutte le notazioni di cui sopra e sar\'e0 lo stesso utente a doversi preoccupare della tracciabilit\'e0 del Documento Salvato.\par"
        A &= "\pard\nowidctlpar\ri41\cf1\par}"
        ' Placeholders in the template are replaced with real names; folders get their backslashes
        ' doubled because a single backslash starts an RTF control word, so "C:\Atti" becomes
        ' "C:\\Atti".
        A = A.Replace("NomeDocumentoD", Path.GetFileName(Cl))
        Dim B As String = Path.GetDirectoryName(Cl)
        A = A.Replace("NomeCartellaD", B.Replace("\", "\\"))
        A = A.Replace("NomeDocumentoT", Path.GetFileName(MieVariabili.FileTemp) & ".Doc")
        B = Path.GetDirectoryName(MieVariabili.FileTemp)
        A = A.Replace("NomeCartellaT", B.Replace("\", "\\"))
        Me.RichTextBox1.Rtf = A
        Call FilePerWord()
    End Sub

    Private Sub FilePerWord()
        Dim T As String
        Dim L As Short

        If MieVariabili.Cliente <> "" Then
            ' Without a client file, the folder comes from the form's Tag instead.
            Crt = Path.GetDirectoryName(MieVariabili.Cliente) & "\AttiDefinitivi"
        Else
            Crt = Me.Tag + "\AttiDefinitivi\"
        End If
        ' FStp is Crt followed by the text after Cl's last backslash; for Cl = "C:\a\b.doc", L is
        ' 5 and the name part is "b.doc".
        L = InStrRev(Cl, "\")
        FStp = Crt & Mid(Cl, L + 1)
        T = Application.StartupPath & "\PrezzariDoc\"
        ' Documents inside the PrezzariDoc folder under the startup path use that folder as Crt.
        If InStr(Cl, T) > 0 Then Crt = T
    End Sub
    Private Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Dispose()
    End Sub

    Private Sub cmdCartellaWin_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim C As String
        If MieVariabili.Cliente <> "" Then
            C = Path.GetDirectoryName(MieVariabili.Cliente) & "\AttiDefinitivi"
            ' The AttiDefinitivi folder is created on demand; without a client file the startup
            ' folder is shown instead.
            If Not Directory.Exists(C) Then Directory.CreateDirectory(C)
        Else
            C = Application.StartupPath
        End If
        Me.TopMost = False
        ' The path is quoted so folders with spaces reach Explorer as one argument.
        Call Shell("explorer.exe """ & C & """", 1)
    End Sub
    Private Sub Stampe(ByVal Index As Short)
        Dim Rt As String
        Dim D As String
        Dim C As String

        Rt = MieVariabili.FileTemp & ".Doc"
        ' The temporary choice skips the whole copy and opens FileTemp.Doc directly.
        If Index = 2 Then
            GoTo Stp
        End If
        D = Path.GetDirectoryName(Cl)
        Call MieVariabili.CreaDirectory(D)
        C = Cl
        Call ControllaWord(C)
        If C = "" Then Exit Sub
        If File.Exists(Cl) Then
            If MsgBox("Un file con lo stesso nome già esiste. Lo si vuole sovrascrivere ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
            ' File.Copy below does not overwrite, so an existing file must be deleted first.
            File.Delete(Cl)
        End If
        File.Copy(Rt, Cl)
        Rt = Cl
        Do Until File.Exists(Rt)
            ' Funziona sola in questo modo
        Loop
Stp:
        Call ShellExecute.ShellDocument(Rt, "Open", Nothing, Nothing, 4)
        ' In "grafico" mode the keystrokes go to the window in focus: Ctrl+End, Shift+Insert to
        ' paste the clipboard, then Ctrl+Home back to the start.
        If Module1.Comp = "grafico" Then
            SendKeys.SendWait("^{END}")
            SendKeys.SendWait("+{INSERT}")
            SendKeys.SendWait("^{HOME}")
        End If
    End Sub
End Class
