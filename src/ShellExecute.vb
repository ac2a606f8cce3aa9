''' <summary>
''' Wraps Win32 window and shell calls. TaskExists walks the window list from the active window,
''' matching each title against a text either exactly or case-insensitively as a substring.
''' ShellDocument passes a document to the shell with a verb and window state and turns the result
''' into a Boolean. FinestraDiWindows uses ShellDocument to open a folder after lowering the form's
''' TopMost flag.
''' </summary>
Module ShellExecute
    Private Declare Function ShellExecuteApi Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
    Private Declare Function GetWindowText Lib "user32" Alias "GetWindowTextA" (ByVal hwnd As Integer, ByVal lpString As String, ByVal cch As Integer) As Integer
    Private Declare Function GetWindowTextLength Lib "user32" Alias "GetWindowTextLengthA" (ByVal hwnd As Integer) As Integer
    Private Declare Function GetWindow Lib "user32" (ByVal hwnd As Integer, ByVal wCmd As Integer) As Integer
    Private Declare Function GetActiveWindow Lib "user32" () As Integer

    ''' <summary>
    ''' Asks GetWindow for the next window below in Z order; the walk ends when it returns 0.
    ''' </summary>
    Private Const GW_HWNDNEXT As Short = 2
    ''' <summary>
    ''' These values go unchanged to ShellExecute as its show-command argument.
    ''' </summary>
    Private Enum StartWindowState
        START_HIDDEN = 0
        START_NORMAL = 4
        START_MINIMIZED = 2
        START_MAXIMIZED = 3
    End Enum

    Private Action As String
    Private WinState As Short

    Public Function TaskExists(ByVal strCheckTask As String, ByVal ExactMatch As Boolean) As Boolean
        Dim X As Boolean = False
        Dim lCurrWin As Integer
        Dim nTaskLen As Integer
        Dim S As String
        Dim lRet As Integer
        ' With no active window this is 0, so the loop is skipped and the result stays False.
        lCurrWin = GetActiveWindow

        Do Until lCurrWin = 0
            nTaskLen = GetWindowTextLength(lCurrWin)
            ' The buffer is one character longer than the title to hold the terminating null. For
            ' an 11-character title, the buffer has 12 characters and the trim below leaves 11.
            S = Space$(nTaskLen + 1)
            lRet = GetWindowText(lCurrWin, S, nTaskLen + 1)
            S = Left$(S, Len(S) - 1)
            ' Untitled windows return 0 and are never compared.
            If lRet > 0 Then
                If ExactMatch Then
                    If S = strCheckTask Then
                        TaskExists = True
                        Exit Do
                    End If
                Else
                    ' InStr gives the match position, and any nonzero value counts as True.
                    If InStr(1, S, strCheckTask, vbTextCompare) Then
                        TaskExists = True
                        Exit Do
                    End If
                End If
            End If
            lCurrWin = GetWindow(lCurrWin, GW_HWNDNEXT)
            ' Keeps the UI responsive while many windows are walked.
            Application.DoEvents()
        Loop
    End Function

    Public Function ShellDocument(ByVal sDocName As String, Optional ByVal Action As String = "Open", Optional ByVal Parameters As String = Nothing, Optional ByVal Directory As String = Nothing, Optional ByVal WindowState As Integer = StartWindowState.START_NORMAL) As Boolean
        Dim lRetVal As Integer
        Dim Stile As AppWinStyle

        Select Case WindowState
            Case 0
                Stile = Microsoft.VisualBasic.AppWinStyle.Hide
            Case 1
                Stile = Microsoft.VisualBasic.AppWinStyle.MaximizedFocus
            Case 2
                Stile = Microsoft.VisualBasic.AppWinStyle.MinimizedNoFocus
            Case 3
                Stile = Microsoft.VisualBasic.AppWinStyle.MinimizedNoFocus
            Case 4
                Stile = Microsoft.VisualBasic.AppWinStyle.NormalFocus
            Case 5
                Stile = Microsoft.VisualBasic.AppWinStyle.NormalNoFocus
        End Select

        ' Nothing goes as "" (the same to ShellExecute): Mono cannot marshal a Nothing String of a Declare.
        lRetVal = CInt(ShellExecuteApi(0, Action, sDocName, Parameters & "", Directory & "", CInt(WindowState)))
        ' ShellExecute returns values above 32 on success; 32 or less are error codes.
        Select Case lRetVal
            Case Is < 33 'error
                Return False
            Case Else
                Return True
        End Select
    End Function
    ''' <summary>
    ''' TopMost is cleared first so the Explorer window can come in front of F. T is the folder
    ''' opened, through ShellExecute "Open" (on Windows, Explorer).
    ''' </summary>
    Public Sub FinestraDiWindows(ByVal T As String, Optional ByVal F As Form = Nothing)
        ' TopMost is not restored afterwards.
        If F IsNot Nothing Then F.TopMost = False
        ShellDocument(T)
    End Sub
End Module
