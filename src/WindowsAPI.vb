REM *--------------------------------------------------------------------------------------------------------
REM *	Win32 API 宣言
REM *--------------------------------------------------------------------------------------------------------
Option Strict Off
Option Explicit On

''' <summary>
''' Holds the Win32 constants and entry points the launcher calls. The A aliases take ANSI strings,
''' so any function that fills a buffer needs a string the caller has already padded to the size it
''' passes.
''' </summary>
Module WindowsAPI
	''' <summary>
	''' Launch_Login sends this through the String overload of SendMessage to put text into an edit
	''' box.
	''' </summary>
	Public Const WM_SETTEXT As Integer = &HC
	''' <summary>
	''' This flag and the next are ORed together into fuWinIni of SystemParametersInfo so that a
	''' change is both stored and broadcast.
	''' </summary>
	Public Const SPIF_UPDATEINIFILE As Integer = &H1
	Public Const SPIF_SENDWININICHANGE As Integer = &H2

	REM kernel32
	Public Declare Function GetTickCount Lib "kernel32" () As Integer
	''' <summary>
	''' lpReturnedString is written in place and must already hold at least nSize characters. The
	''' return value is the number of characters copied, without the ending Chr(0), so the caller
	''' cuts the buffer at that point.
	''' </summary>
	Public Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
	Public Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
	''' <summary>
	''' An hModule of 0 names the running executable.
	''' </summary>
	Public Declare Function GetModuleFileName Lib "kernel32" Alias "GetModuleFileNameA" (ByVal hModule As Integer, ByVal lpFileName As String, ByVal nSize As Integer) As Integer
	Public Declare Function GetShortPathNameA Lib "kernel32" (ByVal lpszLongPath As String, ByVal lpszShortPath As String, ByVal cchBuffer As Integer) As Integer

	REM user32
	Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As String) As Integer
	''' <summary>
	''' This overload is chosen when lParam is a number, such as the 0 sent with BM_CLICK. A String
	''' argument selects the overload above.
	''' </summary>
	Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
	Public Declare Function SystemParametersInfo Lib "user32" Alias "SystemParametersInfoA" (ByVal uAction As Integer, ByVal uParam As Integer, ByVal lpvParam As Integer, ByVal fuWinIni As Integer) As Integer
	Public Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
	Public Declare Function GetWindow Lib "user32" (ByVal hWnd As Integer, ByVal wCmd As Integer) As Integer
	''' <summary>
	''' Calls the same GetWindow entry under a second name, so callers can use either name.
	''' </summary>
	Public Declare Function GetNextWindow Lib "user32" Alias "GetWindow" (ByVal hWnd As Integer, ByVal wCmd As Integer) As Integer
	Public Declare Function GetForegroundWindow Lib "user32" () As Integer
	''' <summary>
	''' This function and the next fill a caller-padded buffer and return the number of characters
	''' written.
	''' </summary>
	Public Declare Function GetClassName Lib "user32" Alias "GetClassNameA" (ByVal hWnd As Integer, ByVal lpClassName As String, ByVal nMaxCount As Integer) As Integer
	Public Declare Function GetWindowText Lib "user32" Alias "GetWindowTextA" (ByVal hWnd As Integer, ByVal lpString As String, ByVal cch As Integer) As Integer
	Public Declare Function IsWindowEnabled Lib "user32" (ByVal hWnd As Integer) As Integer
	Public Declare Function SetWindowPos Lib "user32" (ByVal hWnd As Integer, ByVal hWndInsertAfter As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer

	REM winmm
	Public Declare Function timeBeginPeriod Lib "winmm" (ByVal uPeriod As Integer) As Integer
	Public Declare Function timeEndPeriod Lib "winmm" (ByVal uPeriod As Integer) As Integer
	''' <summary>
	''' Returns milliseconds since system start. As a signed Integer, the value turns negative after
	''' about 24.8 days.
	''' </summary>
	Public Declare Function timeGetTime Lib "winmm" () As Integer
	Public Declare Function mciSendString Lib "winmm" Alias "mciSendStringA" (ByVal lpstrCommand As String, ByVal lpstrReturnString As String, ByVal uReturnLength As Integer, ByVal hwndCallback As Integer) As Integer
End Module
