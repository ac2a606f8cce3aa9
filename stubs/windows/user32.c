/*
 * Stand-in for the Windows user32.dll calls that the program declares
 * (caret of the cell editor, worksheet scrolling, window lookups and
 * activation). This machine has no Windows window manager: each call does
 * nothing and answers as Windows does when the call succeeds, or when no
 * window is found. Mono reaches it through the dllmap lines of app.config.
 * Parameter and return types follow the program's Declare statements
 * (VB Integer = int, Long/Int64 = long long, Boolean = 4-byte BOOL,
 * IntPtr = pointer, String = char *).
 */

/* Caret of FormEdit: reported as created, shown, moved and destroyed. */
int CreateCaret(void *hWnd, void *hBitmap, int nWidth, int nHeight) { return 1; }
long long DestroyCaret(void) { return 1; }
long long SetCaretBlinkTime(long long wMSeconds) { return 1; }
long long SetCaretPos(long long x, long long y) { return 1; }
int ShowCaret(void *hWnd) { return 1; }
long long HideCaret(long long hWnd) { return 1; }

/* Module1: the worksheet redraws itself after these calls. */
int SendMessageA(int hWnd, int wMsg, int wParam, void *lParam) { return 0; }
long long ScrollWindow(int hWnd, int xAmount, int yAmount, int lpRect, int lpClipRect) { return 1; }
void *LockWindowUpdate(void *hWndLock) { return (void *)1; }

/* ShellExecute.TaskExists walks the windows from the active one until 0:
   no window of another program is known here, so the walk ends at once. */
int GetActiveWindow(void) { return 0; }
int GetWindow(int hWnd, int wCmd) { return 0; }
int GetWindowTextLengthA(int hWnd) { return 0; }
int GetWindowTextA(int hWnd, char *lpString, int cch)
{
    if (lpString && cch > 0) lpString[0] = '\0';
    return 0;
}

/* frmFoglioLavoro: no window is found by title; activation succeeds. */
void *FindWindowA(const char *lpClassName, const char *lpWindowName) { return 0; }
void *SetForegroundWindow(void *hWnd) { return (void *)1; }
int ShowWindow(void *hWnd, int nCmdShow) { return 1; }
int BringWindowToTop(void *hWnd) { return 1; }
int SetActiveWindow(int hWnd) { return 0; }
int SetFocus(int hWnd) { return 0; }
void SwitchToThisWindow(void *hWnd, int fAltTab) { }
