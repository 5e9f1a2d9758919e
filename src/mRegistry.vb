REM *--------------------------------------------------------------------------------------------------------
REM *	レジストリ関数
REM *--------------------------------------------------------------------------------------------------------
Option Strict Off
Option Explicit On

Imports Microsoft.Win32

''' <summary>
''' Reads the registry without writing to it. Each call opens its key, reads, and closes it again,
''' so no handle is kept between calls.
''' </summary>
Module mRegistry
	REM *	文字列値を得る
	REM *
	REM * [I]Hive   : &H80000001(HKEY_CURRENT_USER), &H80000002(HKEY_LOCAL_MACHINE) など
	REM * [I]SubKey : キー
	REM * [I]Nam    : 値の名前
	REM * [I]FlgMes : エラーを通知するときはtrue
	REM * Return    : 値, 無いときは ""
	Public Function RegistryGet_SZ(ByVal Hive As Integer, ByVal SubKey As String, ByVal Nam As String, Optional ByVal FlgMes As Boolean = False) As String
		Dim Val As Object = Registry_GetValue(Hive, SubKey, Nam, FlgMes)

		' A bad hive, a missing key, a missing value and a failed open all end here as "".
		If IsNothing(Val) Then Return ""
		Return CStr(Val)
	End Function

	REM *	DWORD値を得る (無いときは 0)
	Public Function RegistryGet_DWORD(ByVal Hive As Integer, ByVal SubKey As String, ByVal Nam As String, Optional ByVal FlgMes As Boolean = False) As Integer
		Dim Val As Object = Registry_GetValue(Hive, SubKey, Nam, FlgMes)

		If IsNothing(Val) Then Return 0
		' CInt converts whatever value is stored. A REG_DWORD arrives as an Integer, while text
		' that is not numeric throws.
		Return CInt(Val)
	End Function

	REM *	キーにある値の名前の一覧を得る (無いときは Nothing)
	Public Function Registry_GetKeyList(ByVal Hive As Integer, ByVal SubKey As String, Optional ByVal FlgMes As Boolean = False) As String()
		' The lambda chooses which list of names Registry_GetNames reads from the open key.
		Return Registry_GetNames(Hive, SubKey, FlgMes, Function(Key) Key.GetValueNames())
	End Function

	REM *	サブキーの一覧を得る (無いときは Nothing)
	Public Function Registry_GetSubKeyList(ByVal Hive As Integer, ByVal SubKey As String, Optional ByVal FlgMes As Boolean = False) As String()
		Return Registry_GetNames(Hive, SubKey, FlgMes, Function(Key) Key.GetSubKeyNames())
	End Function

	Private Function Registry_GetNames(ByVal Hive As Integer, ByVal SubKey As String, ByVal FlgMes As Boolean, ByVal GetNames As Func(Of RegistryKey, String())) As String()
		Dim Key As RegistryKey = Registry_OpenKey(Hive, SubKey, FlgMes)

		If IsNothing(Key) Then Return Nothing
		Dim List() As String = GetNames(Key)
		Key.Close()

		' An empty list becomes Nothing, so callers test IsNothing rather than Length.
		If List.Length = 0 Then Return Nothing
		Return List
	End Function

	Private Function Registry_GetValue(ByVal Hive As Integer, ByVal SubKey As String, ByVal Nam As String, ByVal FlgMes As Boolean) As Object
		Dim Key As RegistryKey = Registry_OpenKey(Hive, SubKey, FlgMes)

		If IsNothing(Key) Then Return Nothing
		Dim Val As Object = Key.GetValue(Nam)
		Key.Close()

		Return Val
	End Function

	Private Function Registry_OpenKey(ByVal Hive As Integer, ByVal SubKey As String, ByVal FlgMes As Boolean) As RegistryKey
		Dim Root As RegistryKey

		' The hex literals are negative Integers, matching the Integer Hive. Any value not listed
		' returns Nothing.
		Select Case Hive
			Case &H80000000 : Root = Registry.ClassesRoot
			Case &H80000001 : Root = Registry.CurrentUser
			Case &H80000002 : Root = Registry.LocalMachine
			Case &H80000003 : Root = Registry.Users
			Case &H80000005 : Root = Registry.CurrentConfig
			Case Else : Return Nothing
		End Select

		Try
			' Opens the key read-only. OpenSubKey returns Nothing for an absent key, and
			' exceptions such as denied access are caught below.
			Return Root.OpenSubKey(SubKey)
		Catch ex As Exception
			' The message is shown only when FlgMes is set. Otherwise the failure just returns
			' Nothing.
			If FlgMes Then MsgBox(ex.Message, MsgBoxStyle.Critical, "Registry_OpenKey")
			Return Nothing
		End Try
	End Function
End Module
