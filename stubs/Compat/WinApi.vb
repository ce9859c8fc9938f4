' Stand-ins for the two Windows API functions (user32 SendMessage, kernel32 CreateMutex) that 004 calls
' undeclared; no Windows DLL is to be had here. Each does the same work with .NET's own means.
Public Module WinApi

    Private Const WM_PASTE As Integer = &H302
    Private ReadOnly mutexes As New List(Of Threading.Mutex)

    ' WM_PASTE into a text box or rich text box pastes the clipboard at its caret; other messages do nothing.
    Public Function SendMessage(ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
        Dim box As TextBoxBase = TryCast(Control.FromHandle(New IntPtr(hWnd)), TextBoxBase)
        If wMsg = WM_PASTE AndAlso box IsNot Nothing Then box.Paste()
        Return 0
    End Function

    ' A named mutex, held by this process until it ends (bInitialOwner <> 0 takes ownership); returns its handle.
    Public Function CreateMutex(ByVal lpMutexAttributes As Integer, ByVal bInitialOwner As Integer, ByVal lpName As String) As Integer
        Dim m As New Threading.Mutex(bInitialOwner <> 0, lpName)
        mutexes.Add(m)
        Return m.SafeWaitHandle.DangerousGetHandle().ToInt32()
    End Function

End Module
