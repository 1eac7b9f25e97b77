' Declares the module-wide state shared by both parts of cerun501, along with the native entry
' points and constants they call. The settings fields are filled and written back by the load and
' save routines in cerun501sub. The window and button declarations serve the dialog automation in
' Module1, and CreateProcess backs Shellx.
Partial Module cerun501
    ''' <summary>
    ''' All three are Object, because As Object applies to every name in the list; m6 holds a raw
    ''' line read from absender.txt.
    ''' </summary>
    Public latx, lonx, m6 As Object
    Public lat, lon, lat2, lon2, km, km2 As Double

    ''' <summary>
    ''' Late-bound Object fields; readSprache sets Sprache to 0 or 1 and puts language IDs in
    ''' Sprache2 and Sprache3, and apath stores the application folder in Pfad.
    ''' </summary>
    Public app, exe, ver, Sprache, Sprache2, Sprache3, Share, Pfad, Power, land, maxcount, start, ende As Object
    Public pid As Integer
    Public ansicht As Integer
    ''' <summary>
    ''' r1, r2 and c1 round-trip through Picture Phone.ini via lesen and speichern; checkport comes
    ''' from absender.txt.
    ''' </summary>
    Public r1, r2, c1, edit, sx, cx, checkport As Boolean
    Public absender, smstomail, comport, oldnumber, httpkey As String

    Public Declare Function GetUserDefaultLangID Lib "Coredll" () As Integer
    ''' <summary>
    ''' Every pointer argument is typed Integer, so callers pass 0 for each; a nonzero result means
    ''' the process was created.
    ''' </summary>
    Public Declare Function CreateProcess Lib "Coredll.dll" Alias "CreateProcessW" (<MarshalAs(UnmanagedType.LPWStr)> ByVal lpApplicationName As String, <MarshalAs(UnmanagedType.LPWStr)> ByVal lpCommandLine As String, ByVal lpProcessAttributes As Integer, ByVal lpThreadAttributes As Integer, ByVal bInheritHandles As Integer, ByVal dwCreationFlags As Integer, ByVal lpEnvironment As Integer, ByVal lpCurrentDirectory As Integer, ByVal lpStartupInfo As Integer, ByVal lpProcessInformation As Integer) As Integer

    Public Const MOUSEEVENTF_MOVE = &H1
    Public Const MOUSEEVENTF_LEFTDOWN = &H2
    Public Declare Sub Mouse_Event Lib "coredll.dll" Alias "mouse_event" (ByVal dwFlags As Integer, ByVal dx As Integer, ByVal dy As Integer, ByVal dwData As Integer, ByVal dwExtraInfo As Integer)
    Public Declare Function shellY Lib "shelly.dll" (ByVal lptstr As String) As Integer

    Public Const MB_ICONHAND As Integer = &H10     '16 x-like
    Public Const MB_ICONQUESTION As Integer = &H20  '32
    Public Const MB_ICONEXCLAMATION As Integer = &H30  '48
    Public Const MB_ICONASTERISK As Integer = &H40     '64

    Declare Function MessageBeep Lib "Coredll" (ByVal wType As Integer) As Integer ' Gerätesoundsystem
    Declare Function SendMessage Lib "coredll" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Public Declare Function SetWiFi Lib "dll.dll" Alias "SetWiFi" (ByVal bOn As Boolean) As Boolean

    '###########################################################################
    Public Declare Function SetWindowPos Lib "Coredll" (ByVal hwnd As Integer, ByVal hWndInsertAfter As Integer, ByVal x As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer
    Public Const SWP_NOSIZE As Integer = &H1
    Public Const SWP_NOMOVE As Integer = &H2
    ''' <summary>
    ''' SWP_NOSIZE Or SWP_NOMOVE equals 3, so SetWindowPos with Flags changes only the z-order.
    ''' </summary>
    Public Const Flags As Integer = SWP_NOSIZE Or SWP_NOMOVE
    Public Const HWND_TOPMOST = -1
    Public Const HWND_MOST = 0 'aktiv
    Public Const HWND_NOTOPMOST = -2
    Declare Function FindWindow Lib "Coredll" Alias "FindWindowW" (<MarshalAs(UnmanagedType.LPWStr)> ByVal lpClassName As String, <MarshalAs(UnmanagedType.LPWStr)> ByVal lpWindowName As String) As Integer

    Declare Function GetWindow Lib "Coredll" Alias "GetWindow" (ByVal hwnd As Integer, ByVal wCmd As Integer) As Integer
    ''' <summary>
    ''' GW_CHILD returns a window's first child and GW_HWNDNEXT its next sibling.
    ''' </summary>
    Public Const GW_CHILD = 5
    Public Const GW_HWNDNEXT = 2
    Public Const GW_HWNDLAST = 1
    Public Const BM_SETSTATE = &HF3 ' 243 Buttoneigenschaften setzen
    Public Const BM_CLICK = &HF5 '245
    Public Const WM_LBUTTONDOWN = &H201 '513
    Public Const WM_LBUTTONUP = &H202 '514

    Public Declare Function DTMFDial Lib "telvotra" (ByVal nummer As Integer) As Integer

    ''' <summary>
    ''' Eight Short fields in this order match the native SYSTEMTIME layout, which SetSystemTime
    ''' reads through the ByRef pointer.
    ''' </summary>
    Public Structure SYSTEMTIME
        Public wYear, wMonth, wDayOfWeek, wDay, wHour, wMinute, wSecond, wMilliseconds As Short
    End Structure

    Public Declare Function SetSystemTime Lib "Coredll" (ByRef lpSystemTime As SYSTEMTIME) As Integer

End Module
