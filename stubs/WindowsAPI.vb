REM *--------------------------------------------------------------------------------------------------------
REM *	STAND-IN for src/WindowsAPI.vb (Win32 kernel32/user32/winmm), compiled instead of it when the build
REM *	is not on Windows, where those DLLs do not exist. Same members:
REM *	  - clock functions answer from the real clock;
REM *	  - GetPrivateProfileString / WritePrivateProfileString read and write the INI file for real;
REM *	  - the window functions answer as a desktop that holds no other program's windows;
REM *	  - the rest does nothing and answers 0.
REM *--------------------------------------------------------------------------------------------------------
Option Strict Off
Option Explicit On

Imports System.IO

Module WindowsAPI
	Public Const WM_SETTEXT As Integer = &HC
	Public Const SPIF_UPDATEINIFILE As Integer = &H1
	Public Const SPIF_SENDWININICHANGE As Integer = &H2

	REM kernel32: clock
	Public Function GetTickCount() As Integer
		Return Environment.TickCount
	End Function

	REM kernel32: INI file. The value is written into lpReturnedString, cut to nSize - 1 characters and
	REM ended by Chr(0), as the API does.
	Public Function GetPrivateProfileString(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, _
											ByRef lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
		Dim Val As String = lpDefault
		Dim Lines() As String = IniRead(lpFileName)
		Dim Found As Integer = IniFind(Lines, lpApplicationName, lpKeyName)

		If Found >= 0 Then Val = Lines(Found).Substring(Lines(Found).IndexOf("="c) + 1).Trim()
		If Val Is Nothing Then Val = ""

		Return CopyOut(Val, lpReturnedString, nSize)
	End Function

	Public Function WritePrivateProfileString(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
		Dim Lines As New List(Of String)(IniRead(lpFileName))
		Dim Found As Integer = IniFind(Lines.ToArray(), lpApplicationName, lpKeyName)
		Dim Entry As String = lpKeyName & "=" & lpString

		If Found >= 0 Then
			Lines(Found) = Entry
		Else
			Found = Lines.FindIndex(Function(l) IniIsSection(l, lpApplicationName))
			If Found < 0 Then
				Lines.Add("[" & lpApplicationName & "]")
				Lines.Add(Entry)
			Else
				' The new key goes at the end of its section, before the next section header.
				Do
					Found += 1
				Loop While Found < Lines.Count AndAlso Not Lines(Found).TrimStart().StartsWith("[")
				Lines.Insert(Found, Entry)
			End If
		End If

		File.WriteAllLines(lpFileName, Lines)
		Return 1
	End Function

	Private Function IniRead(ByVal FileName As String) As String()
		If Not File.Exists(FileName) Then Return New String() {}
		Return File.ReadAllLines(FileName)
	End Function

	Private Function IniIsSection(ByVal Line As String, ByVal Sect As String) As Boolean
		Return String.Equals(Line.Trim(), "[" & Sect & "]", StringComparison.OrdinalIgnoreCase)
	End Function

	REM Index of the line holding Key in section Sect, or -1. Names are compared without case, as Windows does.
	Private Function IniFind(ByVal Lines() As String, ByVal Sect As String, ByVal Key As String) As Integer
		Dim InSect As Boolean = False

		For i As Integer = 0 To Lines.Length - 1
			Dim Line As String = Lines(i).Trim()
			If Line.StartsWith("[") Then
				InSect = IniIsSection(Line, Sect)
			ElseIf InSect AndAlso Line.Contains("=") Then
				If String.Equals(Line.Substring(0, Line.IndexOf("="c)).Trim(), Key, StringComparison.OrdinalIgnoreCase) Then Return i
			End If
		Next

		Return -1
	End Function

	REM kernel32: files
	Public Function GetModuleFileName(ByVal hModule As Integer, ByRef lpFileName As String, ByVal nSize As Integer) As Integer
		Return CopyOut(Reflection.Assembly.GetEntryAssembly().Location, lpFileName, nSize)
	End Function

	REM There are no 8.3 names here: the short name is the path itself. A path that does not exist fails (0).
	Public Function GetShortPathNameA(ByVal lpszLongPath As String, ByRef lpszShortPath As String, ByVal cchBuffer As Integer) As Integer
		If Not File.Exists(lpszLongPath) AndAlso Not Directory.Exists(lpszLongPath) Then Return 0
		Return CopyOut(lpszLongPath, lpszShortPath, cchBuffer)
	End Function

	Private Function CopyOut(ByVal Src As String, ByRef Buf As String, ByVal Size As Integer) As Integer
		If Src.Length > Size - 1 Then Src = Src.Substring(0, Size - 1)
		Buf = Src & Chr(0) & Mid(Buf, Src.Length + 2)
		Return Src.Length
	End Function

	REM user32: a desktop that holds no other program's windows
	Public Function SendMessage(ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As String) As Integer
		Return 0
	End Function

	Public Function SendMessage(ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
		Return 0
	End Function

	Public Function SystemParametersInfo(ByVal uAction As Integer, ByVal uParam As Integer, ByVal lpvParam As Integer, ByVal fuWinIni As Integer) As Integer
		Return 0
	End Function

	Public Function FindWindow(ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
		Return 0
	End Function

	Public Function GetWindow(ByVal hWnd As Integer, ByVal wCmd As Integer) As Integer
		Return 0
	End Function

	Public Function GetNextWindow(ByVal hWnd As Integer, ByVal wCmd As Integer) As Integer
		Return 0
	End Function

	Public Function GetForegroundWindow() As Integer
		Return 0
	End Function

	Public Function GetClassName(ByVal hWnd As Integer, ByRef lpClassName As String, ByVal nMaxCount As Integer) As Integer
		Return CopyOut("", lpClassName, nMaxCount)
	End Function

	Public Function GetWindowText(ByVal hWnd As Integer, ByRef lpString As String, ByVal cch As Integer) As Integer
		Return CopyOut("", lpString, cch)
	End Function

	Public Function IsWindowEnabled(ByVal hWnd As Integer) As Integer
		Return 0
	End Function

	Public Function SetWindowPos(ByVal hWnd As Integer, ByVal hWndInsertAfter As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer
		Return 0
	End Function

	REM winmm: the multimedia timer is the same clock; there is no MCI device
	Public Function timeBeginPeriod(ByVal uPeriod As Integer) As Integer
		Return 0
	End Function

	Public Function timeEndPeriod(ByVal uPeriod As Integer) As Integer
		Return 0
	End Function

	Public Function timeGetTime() As Integer
		Return Environment.TickCount
	End Function

	Public Function mciSendString(ByVal lpstrCommand As String, ByVal lpstrReturnString As String, ByVal uReturnLength As Integer, ByVal hwndCallback As Integer) As Integer
		Return 0
	End Function
End Module
