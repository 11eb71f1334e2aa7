''' <summary>
''' Declares Win32 functions from shell32, kernel32, user32 and gdi32 for use from managed code,
''' along with the two structures some of them fill in. Window handles, device contexts and GDI
''' objects are all passed as 32-bit Integer values. Functions aliased with an A suffix take ANSI
''' strings, so VB strings are converted to the system code page on the way in. Device contexts from
''' GetDC or GetWindowDC must go back through ReleaseDC. Brushes and pens from CreateSolidBrush or
''' CreatePen must be freed with DeleteObject once they are no longer selected into a device
''' context.
''' </summary>
Module API
    ''' <summary>
    ''' Point in pixels. ScreenToClient and ClientToScreen take it ByRef and overwrite x and y in
    ''' place with the converted coordinates.
    ''' </summary>
    Public Structure POINTAPI
        Public x As Integer
        Public y As Integer
    End Structure
    ''' <summary>
    ''' Field order left, top, right, bottom matches the native layout that GetWindowRect and
    ''' GetClientRect fill in. For a client rectangle, left and top come back as 0, so right and
    ''' bottom give the width and height.
    ''' </summary>
    Public Structure RECT
        Public left As Integer
        Public top As Integer
        Public right As Integer
        Public bottom As Integer
    End Structure
    Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hWnd As Int32, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Int32) As Int32
    Declare Sub OutputDebugString Lib "kernel32" Alias "OutputDebugStringA" (ByVal lpOutputString As String)
    Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)
    Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Declare Function PostMessage Lib "user32" Alias "PostMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Declare Function GetCurrentThreadId Lib "kernel32" () As Integer
    Declare Function GetWindowThreadProcessId Lib "user32" (ByVal hwnd As Integer, ByVal lpdwProcessId As Integer) As Integer
    Declare Function GetModuleHandle Lib "kernel32" Alias "GetModuleHandleA" (ByVal lpModuleName As String) As Integer
    Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
    Declare Function FindWindowEx Lib "user32" Alias "FindWindowExA" (ByVal hwndParent As Integer, ByVal hwndChildAfter As Integer, ByVal lpszClass As String, ByVal lpszWindow As String) As Integer
    ''' <summary>
    ''' Addresses are plain Integer values, so pointers must fit in 32 bits. RtlMoveMemory copies
    ''' ByteLen bytes and tolerates overlapping source and destination ranges.
    ''' </summary>
    Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByVal pDst As Integer, ByVal pSrc As Integer, ByVal ByteLen As Integer)
    Declare Function GetActiveWindow Lib "user32" () As Integer
    Declare Function ScreenToClient Lib "user32" (ByVal hwnd As Integer, ByRef lpPoint As POINTAPI) As Integer
    Declare Function ClientToScreen Lib "user32" (ByVal hwnd As Integer, ByRef lpPoint As POINTAPI) As Integer
    Declare Function GetWindowRect Lib "user32.dll" (ByVal hwnd As Integer, ByRef lpRect As RECT) As Integer
    Declare Function GetClientRect Lib "user32" (ByVal hwnd As Integer, ByRef lpRect As RECT) As Integer
    Declare Function GetDC Lib "user32" (ByVal hwnd As Integer) As Integer
    Declare Function GetWindowDC Lib "user32.dll" (ByVal hwnd As Integer) As Integer
    Declare Function ReleaseDC Lib "user32.dll" (ByVal hwnd As Integer, ByVal hDC As Integer) As Integer
    Declare Function SaveDC Lib "gdi32" (ByVal hDC As Integer) As Integer
    ''' <summary>
    ''' Pass the value SaveDC returned to bring back exactly that saved state of the device context.
    ''' </summary>
    Declare Function RestoreDC Lib "gdi32" (ByVal hDC As Integer, ByVal nSavedDC As Integer) As Integer
    Declare Function SelectObject Lib "gdi32" (ByVal hDC As Integer, ByVal hObject As Integer) As Integer
    Declare Function CreateSolidBrush Lib "gdi32.dll" (ByVal crColor As Integer) As Integer
    Declare Function CreatePen Lib "gdi32" (ByVal nPenStyle As Integer, ByVal nWidth As Integer, ByVal crColor As Integer) As Integer
    Declare Function DeleteObject Lib "gdi32.dll" (ByVal hObject As Integer) As Integer
    Declare Function Rectangle Lib "gdi32" (ByVal hDC As Integer, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) As Integer
    ''' <summary>
    ''' Sets the mix mode for later drawing such as Rectangle and returns the previous mode, so the
    ''' caller can restore it.
    ''' </summary>
    Declare Function SetROP2 Lib "gdi32" (ByVal hDC As Integer, ByVal nDrawMode As Integer) As Integer
    ''' <summary>
    ''' The high bit of the result (&amp;H8000) is set while the key is down at the moment of the
    ''' call, which is what IsCtrlON tests.
    ''' </summary>
    Declare Function GetAsyncKeyState Lib "user32" (ByVal vKey As Integer) As Integer
    Declare Function GetKeyState Lib "user32" (ByVal nVirtKey As Integer) As Integer
End Module
