'==============================================================================
'
'　　　ファイル・フォルダ操作用共通モジュール
'
'==============================================================================
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.FileIO
Imports System
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>
''' Provides shared file and folder helpers: shell-based move, delete and rename, classic VB
''' file-number opening with one shared error dialog, text, CSV and serialized-object reading and
''' writing, generation of a folder tree from an indented text outline, and path splitting. Two
''' module fields tie these together. The window handle of m_OwnerForm is passed to every shell
''' operation, so File_SetForm or OwnerForm must be called before File_Move, File_Delete or
''' File_Rename. m_FileName holds the last file name: OpenRead, OpenWrite and OpenAppend fall back
''' on it when given an empty name, and Path and ParentPath overwrite it whenever they are given a
''' name. The Open functions return a file number or -1, and the readers built on them check for -1
''' and release the number with FileClose.
''' </summary>
Module mFile

'==============================================================================
'　グローバル定数宣言
'==============================================================================
Public TellMakeFolder As Boolean

'==============================================================================
'　関数宣言(ＡＰＩ)
'==============================================================================
Private Declare Function GetWindowsDirectory Lib "kernel32.dll" Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
Private Declare Function GetSystemDirectory Lib "kernel32.dll" Alias "GetSystemDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
Private Declare Function GetTempPath Lib "kernel32.dll" Alias "GetTempPathA" (ByVal nBufferLength As Integer, ByVal lpBuffer As String) As Integer

Private Declare Function SHGetPathFromIDList Lib "shell32.dll" Alias "SHGetPathFromIDList" (ByVal pidl As Integer, ByVal pszPath As String) As Integer
Private Declare Sub SHAddToRecentDocs Lib "shell32.dll" (ByVal uFlag As Integer, ByVal pv As Integer)
''' <summary>
''' The structure is passed ByRef so the shell can write results such as fAnyOperationsAborted back
''' into it.
''' </summary>
Private Declare Function SHFileOperation Lib "shell32.dll" Alias "SHFileOperationA" (ByRef lpFileOp As SHFILEOPSTRUCT) As Integer
Private Declare Function SHBrowseForFolder Lib "shell32.dll" Alias "SHBrowseForFolder" (lpbi As BROWSEINFO) As Integer

'フォルダダイアログ用定数
Private Const SHARD_PIDL As Integer = 1
Private Const SHARD_PATH As Integer = 2
'Shell操作用定数
Private Const FO_MOVE As Integer = 1
Private Const FO_COPY As Integer = 2
Private Const FO_DELETE As Integer = 3
Private Const FO_RENAME As Integer = 4

'フォルダダイアログ用定数
Private Const BIF_RETURNONLYFSDIRS As Short = 1
Private Const BIF_DONTGOBELOWDOMAIN As Short = 2
Private Const MAX_PATH As Short = 260
Private Declare Function lstrcat Lib "kernel32.dll" Alias "lstrcatA" (ByVal lpString1 As String, ByVal lpString2 As String) As Integer

'ファイル操作用定数
Public Enum ENUM_FILE_OPERATION
	''' <summary>
	''' Shell FOF_ bit flags; the bits are distinct, so they may be combined with Or or with +, as
	''' File_Delete's default does. The shell wrappers narrow the value to Short, which holds every
	''' combination because the largest bit is &amp;H400.
	''' </summary>
	FOF_MULTIDESTFILES = &H1
	FOF_SILENT = &H4
	FOF_RENAMEONCOLLISION = &H8
	FOF_NOCONFIRMATION = &H10
	FOF_ALLOWUNDO = &H40
	FOF_FILESONLY = &H80
	FOF_SIMPLEPROGRESS = &H100
	FOF_NOCONFIRMMKDIR = &H200
	FOF_NOERRORUI = &H400
End Enum

'ファイルタイプ定数
Public Enum ENUM_FILE_TYPE
	''' <summary>
	''' Chooses how OpenRead and OpenWrite open a file: BINARY uses OpenMode.Binary, and TEXT uses
	''' line-oriented Input or Output mode.
	''' </summary>
	BINARY = 0
	TEXT = 1
End Enum


'API用ユーザー定義型宣言
Private Structure BROWSEINFO
	Public hWndOwner As Integer
	Public pIDLRoot As Integer
	Public pszDisplayName As Integer
	Public lpszTitle As Integer
	Public ulFlags As Integer
	Public lpfnCallback As Integer
	Public lParam As Integer
	Public iImage As Integer
End Structure

''' <summary>
''' pFrom and pTo are read by the shell as double-null-terminated lists, so callers here append
''' vbNullChar to each path before the call.
''' </summary>
Public Structure SHFILEOPSTRUCT
	Public hwnd As Integer
	Public wFunc As Integer
	Public pFrom As String
	Public pTo As String
	Public fFlags As Short
	Public fAnyOperationsAborted As Integer
	Public hNameMappings As Integer
	Public lpszProgressTitle As String
End Structure

'==============================================================================
'　モジュール内変数宣言
'==============================================================================
Private m_OwnerForm As Form      'ファイルダイアログを表示するのに必要
											'ファイル関係の関数をコールしたフォームを代入する
Private m_FileName As String  '最後に操作したファイル名


'==============================================================================
'
'　　　ＡＰＩ関数
'
'==============================================================================

'----------------------------
' フォーム設定
'----------------------------
Public Sub File_SetForm(ByVal Frm As Form)
	' Without this call, or a set through OwnerForm, m_OwnerForm is Nothing and the shell wrappers
	' fail when they read its Handle.
	m_OwnerForm = Frm
End Sub

'----------------------------
' ファイルコピー
'----------------------------
Public Sub File_Copy(ByRef file_a As String, ByRef Folder As String, Optional ByRef Flags As ENUM_FILE_OPERATION = Nothing)

	' The file part of file_a may hold wildcards. GetFiles expands it inside file_a's directory,
	' and each match is copied into Folder under its own name, overwriting any existing file.
	Dim AryFiles() As String, File1 As String
	Dim ex As Exception

	' The destination is created first. MakeFolder swallows errors, so a folder that cannot be
	' created surfaces later as a copy exception.
	MakeFolder(Folder)

	' Example: "C:\in\*.txt" becomes GetFiles("C:\in", "*.txt").
	AryFiles = System.IO.Directory.GetFiles( _
																			System.IO.Path.GetDirectoryName(file_a), _
																			System.IO.Path.GetFileName(file_a))

	For Each File1 In AryFiles
		Try
			System.IO.File.Copy(File1, _
															System.IO.Path.Combine(Folder, System.IO.Path.GetFileName(File1)), True)
		Catch ex
			' The first failing copy stops the loop. Files already copied stay in place, and the
			' exception reaches the caller unchanged.
			Throw
		End Try
	Next

End Sub

'----------------------------
' ファイル移動
'----------------------------
Public Sub File_Move(ByRef file_a As String, ByRef file_b As String _
								, Optional ByRef Flags As ENUM_FILE_OPERATION = Nothing)

	Dim ret As Integer, lpFileOp As SHFILEOPSTRUCT

	With lpFileOp
		.hwnd = m_OwnerForm.Handle.ToInt32()
		.wFunc = FO_MOVE
		.pFrom = file_a & vbNullChar
		.pTo = file_b & vbNullChar
		' Flags defaults to Nothing, which is 0, so the shell uses its normal confirmation and
		' progress dialogs.
		.fFlags = CType(Flags, Short)
	End With

	ret = SHFileOperation(lpFileOp)

End Sub

'----------------------------
' ファイル等の削除
'----------------------------
Public Sub File_Delete(ByRef file_a As String _
										, Optional ByRef Flags As ENUM_FILE_OPERATION = _
															ENUM_FILE_OPERATION.FOF_NOERRORUI _
																+ ENUM_FILE_OPERATION.FOF_ALLOWUNDO _
																+ ENUM_FILE_OPERATION.FOF_NOCONFIRMATION)

	' By default the shell shows no error UI, asks for no confirmation and allows undo, so a full
	' path goes to the Recycle Bin silently. MakeFolderAuto relies on this default when it clears
	' its root folder.
	Dim ret As Integer, lpFileOp As SHFILEOPSTRUCT

	With lpFileOp
		.hwnd = m_OwnerForm.Handle.ToInt32()
		.wFunc = FO_DELETE
		.pFrom = file_a & vbNullChar
		.fFlags = CType(Flags, Short)
	End With

	'処理実行
	ret = SHFileOperation(lpFileOp)

End Sub

'----------------------------
' ファイル名の変更処理
'----------------------------
Public Sub File_Rename(ByRef file_a As String, _
															ByRef file_b As String, _
															Optional ByRef Flags As ENUM_FILE_OPERATION = Nothing)

	Dim ret As Integer, lpFileOp As SHFILEOPSTRUCT

	With lpFileOp
		' The shell owner handle comes from m_OwnerForm, as in File_Move and File_Delete.
		.hwnd = m_OwnerForm.Handle.ToInt32()
		.wFunc = FO_RENAME
		.pFrom = file_a & vbNullChar
		.pTo = file_b & vbNullChar
		.fFlags = CType(Flags, Short)
	End With

	ret = SHFileOperation(lpFileOp)

End Sub

'==============================================================================
'　特殊フォルダへのパスを返す関数（4）
'==============================================================================
Public Function GetSystemFolder(ByVal Num As Environment.SpecialFolder) As String
	'▼環境設定
	Return Environment.GetFolderPath(Num)
End Function

'==============================================================================
'　名前からアプリケーションの場所を返す
'==============================================================================
Public Function GetApplicationFolder(ByVal Nam As String) As String
	Dim sKey As String, sSub As String, sVal As String
	Dim subKeys() As String

	' Matching is on the exact strings listed. Each recognised name reads a registry value through
	' RegistryGet_SZ, or builds a path, and every other name returns "".
	Select Case Nam
		Case "IE", "InternetExplorer"
			sKey = "SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\IEXPLORE.EXE"
			sVal = RegistryGet_SZ(&H80000002, sKey, "Path", False)
			' Drops a trailing semicolon. For example, "C:\Dir;" becomes "C:\Dir".
			If Right(sVal, 1) = ";" Then sVal = Left(sVal, Len(sVal) - 1)
			Return sVal

		Case "FF", "FireFox"
			sKey = "SOFTWARE\Mozilla\Mozilla Firefox"
			sSub = RegistryGet_SZ(&H80000002, sKey, "CurrentVersion", False)
			subKeys = Registry_GetSubKeyList(&H80000002, sKey)
			' Returns "" unless the subkey list exists and contains a subkey named by the
			' current-version value. Only then is the install directory read under
			' "<version>\Main".
			If IsNothing(subKeys) Then Return ""
			If Array.IndexOf(subKeys, sSub) = -1 Then Return ""
			sKey += "\" & sSub & "\Main"
			sVal = RegistryGet_SZ(&H80000002, sKey, "Install Directory", False)
			Return sVal

		Case "OP", "Opera"
			sKey = "Software\Opera Software"
			sVal = RegistryGet_SZ(&H80000001, sKey, "Last CommandLine", False)
			' Tries up to four values in turn, and the first non-empty one wins.
			If sVal = "" Then sVal = RegistryGet_SZ(&H80000001, sKey, "Last Stable Install Path", False)
			If sVal = "" Then sVal = RegistryGet_SZ(&H80000001, sKey, "Last CommandLine v2", False)
			If sVal = "" Then sVal = RegistryGet_SZ(&H80000001, sKey, "Last Install Path", False)
			' Path keeps everything before the last backslash. For example, "C:\P\app.exe" gives
			' "C:\P". It also stores sVal in m_FileName, which changes the fallback name used by
			' the Open functions and by PathApp.
			Return Path(sVal)

		Case "GC", "Chrome", "GoogleChrome"
			' Built from the roaming application-data folder, with no registry lookup and no check
			' that the folder exists.
			sKey = GetSystemFolder(Environment.SpecialFolder.ApplicationData) & "\Google\Chrome\Application"
			Return sKey

		Case "LS ", "LunaScape"
			sKey = "SOFTWARE\Lunascape Corporation\Lunascape5"
			sVal = RegistryGet_SZ(&H80000002, sKey, "", False)
			Return sVal

		Case "AF ", "AmazingFree"
			sKey = "SOFTWARE\TorviRio\AmazingFree"
			sVal = RegistryGet_SZ(&H80000002, sKey, "Path", False)
			Return sVal

		Case "AFI", "AmazingFreeInternational"
			sKey = "SOFTWARE\TorviRio\AmazingFreeINTERNATIONAL"
			sVal = RegistryGet_SZ(&H80000002, sKey, "Path", False)
			Return sVal

		Case "SDD", "ShopDingDong"
			sKey = "SOFTWARE\TorviRio\ShopDingDong"
			sVal = RegistryGet_SZ(&H80000002, sKey, "Path", False)
			Return sVal

		Case "ACF", "AuctionFetish"
			sKey = "SOFTWARE\TorviRio\AuctionFetish"
			sVal = RegistryGet_SZ(&H80000002, sKey, "Path", False)
			Return sVal

		Case "RF ", "RakishFree"
			sKey = "SOFTWARE\TorviRio\RakishFree"
			sVal = RegistryGet_SZ(&H80000002, sKey, "Path", False)
			Return sVal

		Case Else
			Return ""

	End Select

End Function


'==============================================================================
'
'　　　ファイル操作関数
'　　　標準関数での突っ込みポイントをカバー
'
'==============================================================================

Public Function OpenRead(Optional ByVal FileName As String = "" _
															, Optional ByRef FileType As ENUM_FILE_TYPE = ENUM_FILE_TYPE.BINARY _
															, Optional ByRef Ofst As Short = Nothing) As Integer
	' An empty name falls back to m_FileName, which File_Full, Path or ParentPath last set.
	FileName = IIf(FileName = "", m_FileName, FileName)
	Dim T As Integer = FreeFile()

	' Any open or line-skip error jumps to ErrorHandler, which shows a message and makes the
	' function return -1 instead of a file number.
	On Error GoTo ErrorHandler

	Select Case FileType
		Case ENUM_FILE_TYPE.BINARY
			FileOpen(T, FileName, OpenMode.Binary, OpenAccess.Read)
			' VB file positions are 1-based, so position 1 is the first byte.
			Seek(T, 1)
		Case ENUM_FILE_TYPE.TEXT
			FileOpen(T, FileName, OpenMode.Input, OpenAccess.Read)
			Seek(T, 1)
			Dim Counter As Integer
			' Skips Ofst leading lines. For example, Ofst = 2 discards two lines, so the next
			' LineInput returns the third. With the default of 0, the loop runs from 0 to -1 and
			' does nothing.
			For Counter = 0 To Ofst - 1
				LineInput(T)
			Next
	End Select

	Return T

ErrorHandler:
	Return ErrorHandler_FileOpen(FileName)
End Function

'--------------------
' ファイルを書込モードで開く
'--------------------
Public Function OpenWrite(Optional ByRef FileName As String = "" _
														, Optional ByRef FileType As ENUM_FILE_TYPE = ENUM_FILE_TYPE.BINARY) As Integer
	' Takes the file number before resolving the name. An empty name writes to m_FileName.
	Dim T As Integer = FreeFile() 'ファイルＮｏ取得
	FileName = IIf(FileName = "", m_FileName, FileName)
	'既存ファイルは削除
	On Error Resume Next
	' The old file is deleted first, and a missing file is ignored. Binary mode does not truncate,
	' so without this step old bytes past the new data would remain.
	Kill(FileName)
	' Resets error handling so that ErrorHandler catches only failures from FileOpen.
	On Error GoTo 0

	On Error GoTo ErrorHandler

	Select Case FileType
		Case ENUM_FILE_TYPE.BINARY
			FileOpen(T, FileName, OpenMode.Binary, OpenAccess.Write)
		Case ENUM_FILE_TYPE.TEXT
			FileOpen(T, FileName, OpenMode.Output, OpenAccess.Write)
	End Select

	Return T

ErrorHandler:
	'ファイルを開く処理でエラー発生
	Return ErrorHandler_FileOpen(FileName)
End Function

'--------------------
' ファイルを書込モードで開く　（追記モード）
'--------------------
Public Function OpenAppend(Optional ByRef FileName As String = "") As Integer
	FileName = IIf(FileName = "", m_FileName, FileName)
	Dim T As Integer = FreeFile()

	On Error GoTo ErrorHandler

	' Append mode creates a missing file and writes after any existing content.
	FileOpen(T, FileName, OpenMode.Append, OpenAccess.Write)

	Return T

ErrorHandler:
	'ファイルを開く処理でエラー発生
	Return ErrorHandler_FileOpen(FileName)
End Function

'--------------------
' ファイルオープン関数用エラーハンドリング
'--------------------
Private Function ErrorHandler_FileOpen(ByRef FileName As String) As Short

	' Reads the Err state left by the calling function's On Error. Choosing Cancel in the box
	' breaks into an attached debugger.
	If Err.Number <> 0 Then
		Select Case Err.Number
			Case 55
				If MsgBox(FileName & " は、既に開かれています。", MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
					System.Diagnostics.Debugger.Break()
				End If

			'	「パスが見つかりません」
			Case 76
				If MsgBox(FileName & " のパスが見つからないです。「書き込み時」", MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
					System.Diagnostics.Debugger.Break()
				End If

			Case Else
				If MsgBox("#System Error for Write " & FileName & "!", MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
					System.Diagnostics.Debugger.Break()
				End If
		End Select
	End If

	' Returns -1 in every case, even when Err.Number is 0, and callers treat -1 as "not opened".
	Return -1
End Function


'==============================================================================
'
'　ファイル読み書き
'
'==============================================================================

Public Function ReadFileGet_Byte(ByVal FileNumber As Integer, ByVal Data() As Byte) As Byte()
	' FileGet fills the caller's array from the current position of an already open binary file.
	' The array must be sized beforehand, and the same array object is returned. The Integer,
	' Long, Decimal and String variants below follow the same pattern.
	FileGet(FileNumber, Data)
	Return Data
End Function


Public Function ReadFileGet_Integer(ByVal FileNumber As Integer, ByVal Data() As Integer) As Integer()
	FileGet(FileNumber, Data)
	Return Data
End Function


Public Function ReadFileGet_Long(ByVal FileNumber As Integer, ByVal Data() As Long) As Long()
	FileGet(FileNumber, Data)
	Return Data
End Function


Public Function ReadFileGet_Decimal(ByVal FileNumber As Integer, ByVal Data() As Decimal) As Decimal()
	FileGet(FileNumber, Data)
	Return Data
End Function


Public Function ReadFileGet_String(ByVal FileNumber As Integer, ByVal Data() As String) As String()
	FileGet(FileNumber, Data)
	Return Data
End Function

'バイナリファイルの読込
Public Function ReadBinaryFile(ByRef FileName As String) As Byte()
	' Reads the whole file in one call into a buffer sized from the stream length.
	Dim F As New System.IO.FileStream(FileName, IO.FileMode.Open, IO.FileAccess.Read)
	' For a 10-byte file, V(9) holds 10 elements. An empty file gives V(-1), a zero-length array.
	Dim V(F.Length - 1) As Byte
	F.Read(V, 0, V.Length)
	F.Close()
	Return V
End Function

'==============================================================================
'　テキストファイル読込関数
'		：　ファイルを指定してテキストファイルをまとめて読込む
'			読み込まれた内容は、テキストで返す
'
'==============================================================================

Public Function OpenReadString(Optional ByRef FileName As String = "" _
																, Optional ByRef Ofst As Short = Nothing _
																, Optional ByRef FlgOsp As Boolean = Nothing) As String
	' Returns "" when the open fails. Ofst leading lines are skipped by OpenRead.
	Dim Buff As String = ""

	Dim File As Integer = OpenRead(FileName, ENUM_FILE_TYPE.TEXT, Ofst)
	Dim Str As String
	If File = -1 Then Return Buff

	'全行読込み
	If FlgOsp Then
		Do Until EOF(File)
			Str = LineInput(File)
			' With FlgOsp, empty lines are dropped. Every kept line gets CRLF, so lines "a", ""
			' and "b" give "a\r\nb\r\n" with the flag and "a\r\n\r\nb\r\n" without it.
			If Str <> "" Then Buff &= Str & ControlChars.NewLine
		Loop

	Else
		Do Until EOF(File)
			Str = LineInput(File)
			Buff &= Str & ControlChars.NewLine
		Loop

	End If

	'ファイルクローズ
	FileClose(File)

	Return Buff
End Function


'==============================================================================
'　トークンファイル読込関数( Str,Str,Str.. )
'
'	　ファイルを指定してテキストファイルを一行ごとに読込む
'　　コメントを取り除く処理を付加
'　　読み込まれた内容は、配列にして返す
'
'==============================================================================

Public Function OpenReadToken(Optional ByRef FileName As String = "" _
																, Optional ByRef Ofst As Short = Nothing _
																, Optional ByRef FlgWcm As Boolean = Nothing _
																, Optional ByRef FlgWbl As Boolean = Nothing) As String()
	' RetVal(-1) is an empty array rather than Nothing, so callers can use UBound safely even when
	' the open fails.
	Dim RetVal(-1) As String, File As Integer = OpenRead(FileName, ENUM_FILE_TYPE.TEXT, Ofst)
	Dim I As Integer, TMP As String
	If File = -1 Then Return RetVal
	While EOF(File) = False
		TMP = LineInput(File)
		' FlgWcm skips lines that begin with "//", and FlgWbl skips empty lines. All other lines
		' are kept in file order.
		If Not (FlgWcm And (Left(TMP, 2) = Chr(47) & Chr(47))) And Not (FlgWbl And (TMP = "")) Then
			' The array grows by one element for each kept line.
			ReDim Preserve RetVal(I)
			RetVal(I) = TMP
			I += 1
		End If
	End While
	FileClose(File)
	Return RetVal
End Function

'==============================================================================
'　ＣＳＶ書込関数
'	　　Csv用配列をＣＳＶファイルへ書込む
'　　　CHCODE = Size様の指定が必要～Unicode,Shift_JIS etc。
'==============================================================================
Public Function WriteCsvFromArray(ByVal FileName As String, ByVal Chart(,) As String, Optional ByVal Dlm As String = ",") As Boolean
	' Chart is indexed (column, row), and each row is written as one line.
	Dim I, J As Integer
	For J = 0 To UBound(Chart, 2)
		For I = 0 To UBound(Chart, 1)
			' First doubles embedded quotes, then wraps the field in quotes if it holds a quote,
			' the delimiter, CR or LF. For example, a field He said "hi" is written as "He said
			' ""hi""". The caller's array elements are changed in place.
			Chart(I, J) = Replace(Chart(I, J), """", """""")
			If InStr(Chart(I, J), """") <> 0 OrElse InStr(Chart(I, J), Dlm) <> 0 OrElse InStr(Chart(I, J), vbCr) <> 0 OrElse InStr(Chart(I, J), vbLf) <> 0 Then _
				Chart(I, J) = """" & Chart(I, J) & """"
		Next I
	Next J
	' Overwrites the file using code page 932.
	Dim Writer As New System.IO.StreamWriter(FileName, False, System.Text.Encoding.GetEncoding(932))
	' Buffer for one row, with one slot per column.
	Dim Buff(UBound(Chart, 1)) As String
	For J = 0 To UBound(Chart, 2)
		For I = 0 To UBound(Chart, 1)
			Buff(I) = Chart(I, J)
		Next I
		Writer.WriteLine(Join(Buff, Dlm))
	Next J
	Writer.Close()
	' Always returns True; I/O exceptions propagate to the caller.
	Return True
End Function
'==============================================================================
'　ＣＳＶ読込関数
'　　　CHCODE = Size様の指定が必要～Unicode,Shift_JIS etc。
'==============================================================================
Public Function ReadCsvToArray(Optional ByVal FileName As String = "", Optional ByVal Dlm As String = ",") As String(,)
	' Reads Shift_JIS text with TextFieldParser, which handles quoted fields, into a (column, row)
	' array. An empty file returns Nothing.
	Dim RetVal(,) As String = Nothing, FieldData() As String, Parser As New TextFieldParser(FileName, System.Text.Encoding.GetEncoding("Shift_JIS"))
	Dim X, Y As Integer
	Parser.TextFieldType = FieldType.Delimited
	Parser.SetDelimiters(Dlm)
	While Parser.EndOfData = False
		FieldData = Parser.ReadFields
		If IsNothing(RetVal) OrElse UBound(FieldData) <= UBound(RetVal, 1) Then
			' Preserve can change only the last dimension, so a shorter row keeps the width.
			ReDim Preserve RetVal(0 To If(IsNothing(RetVal), UBound(FieldData), UBound(RetVal, 1)), 0 To Y)
		Else
			' A row wider than any before it needs a new, wider array, and all earlier rows are
			' copied into it. Example: rows of 2 fields then 3 fields; at Y = 1, Wide(2, 1) is
			' made and columns 0–1 of row 0 are copied.
			Dim Wide(UBound(FieldData), Y) As String
			For X = 0 To UBound(RetVal, 1)
				For W As Integer = 0 To Y - 1
					Wide(X, W) = RetVal(X, W)
				Next W
			Next X
			RetVal = Wide
		End If
		' Columns beyond this row's width stay Nothing.
		For X = 0 To UBound(FieldData)
			RetVal(X, Y) = FieldData(X)
		Next X
		' Y counts the rows read so far and is the index of the next row.
		Y += 1
	End While
	Parser.Close()
	Return RetVal
End Function

'==============================================================================
'　バイナリファイルの読み込み
'　　　オブジェクトのシリアライズを前提とする
'==============================================================================
Public Function LoadFromBinaryFile(ByVal FileName As String) As Object
	' Deserializes whatever object graph the file holds, which is normally one written by
	' SaveToBinaryFile. The caller casts the result. Finally closes the stream even when
	' deserialization throws.
	Dim SR As New System.IO.FileStream(FileName, IO.FileMode.Open, IO.FileAccess.Read)
	Dim BF As New BinaryFormatter
	Try
		Return BF.Deserialize(SR)
	Finally
		Call SR.Close()
	End Try
End Function

'==============================================================================
'バイナリファイルの書き込み
'*** オブジェクトをシリアライズ ***
'==============================================================================
Public Sub SaveToBinaryFile(ByVal obj As Object, ByVal FileName As String)
	' A Nothing object writes nothing and leaves any existing file untouched.
	If obj Is Nothing Then Exit Sub
	' FileMode.Create truncates an existing file.
	Dim SW As New IO.FileStream(FileName, IO.FileMode.Create, IO.FileAccess.Write)
	Dim BF As New BinaryFormatter
	Call BF.Serialize(SW, obj)
	Call SW.Close()
End Sub

'==============================================================================
'テキストファイル書込関数
'		：　ファイルを指定してテキストファイルをまとめて書込む
'==============================================================================
Public Sub OpenWriteString(Optional ByVal FileName As String = "", Optional ByVal Txt As String = "")
	' Overwrites the file. WriteAllText without an encoding argument writes UTF-8, unlike the
	' Shift_JIS CSV functions.
	My.Computer.FileSystem.WriteAllText(FileName, Txt, False)
End Sub

'==============================================================================
'　ファイル検証関数
'	　　ファイルを指定し内容を検証
'　　　フォルダを再帰的に作成する
'
'　　　１．ファイルオープン
'　　　２．テキストファイル読込
'　　　３．終端まで繰り返す
'　　　　　４．解析
'　　　　　５．Tabマークの数で階層の深さを検算
'　　　　　６．フォルダを再帰的に作成
'　　　　　７．ファイル検証
'　　　８．クローズ
'==============================================================================
Public Sub MakeFolderAuto(ByRef FileName As String, ByRef RootFolder As String)

	' Reads an outline where leading tabs give the depth. Each entry whose next line is not deeper
	' becomes a file holding a placeholder line, and every other entry becomes a folder. From the
	' second entry on, names get a serial-number prefix, and a name already stored at the same
	' depth gets a circled-digit suffix.
	Dim Str As String, PathData() As String
	Dim PathBuff() As String, nIndent As Integer
	Dim File, File1, nSerial As Integer
	Dim SuffixPos As Integer
	Dim Entry, FolderName, FolderPath As String

	'サポート文字
	Const SUFFIX_MARKS As String = "①②③④⑤⑥⑦⑧⑨⑩⑪⑫⑬⑭⑮⑯⑰⑱⑲⑳"	'添付子

	'ファイルオープン
	File = OpenRead(FileName, ENUM_FILE_TYPE.TEXT)
	' Nothing is created when the outline cannot be opened.
	If File = -1 Then Exit Sub

	'事前にルートフォルダの中身をリセット
	File_Delete(RootFolder)

	' One line of lookahead: Str always holds the next line, so each entry can compare its
	' indentation with the line after it.
	Str = LineInput(File)

	' The loop ends when the lookahead reaches end of file, so the last line is never an entry
	' itself. It serves as a terminator such as END.
	Do Until EOF(File)
		'解析
		Entry = Replaces(Str, _
												"\," & ":," & "/," & "*," & "?," & """" & ",<," & ">," & "|", _
												"￥," & "：," & "／," & "＊," & "？," & """" & ",＜," & "＞," & "｜", _
												",")

		' Advances the lookahead before the current Entry is processed.
		Str = LineInput(File)

		'フォルダの指定
		If (Entry <> "") And (Left(Entry, 2) <> "／／") Then
			'インデントを求める
			nIndent = Get_Indent(Entry, vbTab)
			'無駄空白を削除してフォルダ名に適した形に加工
			FolderName = Get_Trim(Entry)

			'ディレクトリ構造バッファの領域確保
			ReDim Preserve PathBuff(nIndent)
			' Resizing to the current depth also drops any deeper levels. Returning to a shallower
			' entry therefore discards the old deeper path parts and their name lists, and Join
			' yields the path down to this depth only.
			ReDim Preserve PathData(nIndent)

			'ファイル名を被らないようにする
			Do Until CommonArr.HaveText(PathData(nIndent), _
																		FolderName, _
																		",", _
																		0) = -1
				' If the name ends in a circled digit, that digit is replaced by the next one;
				' otherwise the first is appended. For example, "Doc" becomes "Doc①", then "Doc②".
				SuffixPos = InStr(1, SUFFIX_MARKS, Right(FolderName, 1), CompareMethod.Binary)
				If SuffixPos <> 0 Then
					FolderName = Left(FolderName, Len(FolderName) - 1) & Mid(SUFFIX_MARKS, SuffixPos + 1, 1)
				Else
					FolderName &= "①" '添付子
				End If
			Loop

			' For example, when nSerial is 3 the name becomes "3 Doc". The first entry, with
			' nSerial 0, gets no prefix.
			FolderName = CStr(IIf(nSerial <> 0, Trim(CStr(nSerial)) & " ", "")) & FolderName

			'フォルダ名をバッファに追加
			PathBuff(nIndent) = FolderName
			'バッファ内容をフォルダ名とする
			FolderPath = RootFolder & "\" & Join(PathBuff, "\")

			'ファイル名登録
			PathData(nIndent) = CommonArr.AddText(PathData(nIndent) _
																				, FolderName _
																				, ",")

			' A lookahead that is no deeper, or END in any case, marks the entry as a leaf, which
			' is written as a file at FolderPath instead of a folder.
			If (Get_Indent(Str, vbTab) <= nIndent) Or (UCase(Str) = "END") Then
				'Endマークか次行のインデントがこれ以下の場合
				'　終端行であるから、ファイル名を解釈してファイルを生成

				'ファイルオープン後、ファイルクローズ
				File1 = OpenWrite(FolderPath, ENUM_FILE_TYPE.TEXT)
				PrintLine(File1, "ElementDummy..")
				FileClose(File1)
			Else

				'フォルダの作成
				MakeFolder(FolderPath)
			End If

			' Counts processed entries only; skipped blank and comment lines do not advance it.
			nSerial += 1
		End If
	Loop

	'ファイルクローズ
	FileClose(File)

End Sub

'==============================================================================
'　フォルダ作成関数：MsgBox拡張
'==============================================================================
Public Sub MakeFolder(ByRef Folder As String)
	' CreateDirectory also creates missing parents and does nothing if the folder exists. Any
	' exception is swallowed, so callers get no failure signal.
	Dim e As Exception
	Try
		My.Computer.FileSystem.CreateDirectory(Folder)
		If TellMakeFolder Then MsgBox("「 " & Folder & " 」フォルダを作成しました。", MsgBoxStyle.Information)
	Catch e
	End Try
End Sub

'==============================================================================
'　短い形式でのファイル名～フォルダパスを返す
'==============================================================================
Public Function GetShortFileName(ByVal Path As String) As String
	' The buffer is MAX_PATH spaces. The API writes a null-terminated path into it, and the result
	' is cut at the first null.
	Dim Buff As String, nLen As Integer
	Buff = New String(" "c, MAX_PATH)
	' An empty path returns "" before the API is called, and so does an API result of 0.
	If Path = "" Then Return ""
	If WindowsAPI.GetShortPathNameA(Path, Buff, Len(Buff)) = 0 Then Return ""
	nLen = InStr(Buff, vbNullChar) - 1
	Return Left(Buff, nLen)
End Function

'==============================================================================
' ファイル名に使えない文字があると削除する
'==============================================================================
Public Function GetRightFileName(ByVal FileName As String) As String
	Return Banishies(FileName, "\,/,:,*,?,"",<,>,|,", ",")
End Function

'==============================================================================
' ファイルのバージョンを得る
'==============================================================================
Public Function GetFileVersion(ByVal FileName As String) As String
	' FileVersion is taken from the file's version resource.
	Dim Info As System.Diagnostics.FileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(FileName)
	Return Info.FileVersion
End Function

'ログ書込
Public Sub LogAdd(Optional ByVal FileName As String = "", Optional ByVal Mes As String = "")
	' Defaults to the log file under DataPath. Each call appends one line and creates the file if
	' needed.
	If FileName = "" Then FileName = DataPath & "\ログ.Log"
	My.Computer.FileSystem.WriteAllText(FileName, Mes & ControlChars.NewLine, True)
End Sub

'初期化
Public Sub LogReset(Optional ByVal FileName As String = "")
	If FileName = "" Then FileName = DataPath & "\ログ.Log"
	Try
		' Deletion errors are ignored, so a locked log simply stays.
		If System.IO.File.Exists(FileName) Then Kill(FileName)
	Catch ex As Exception

	End Try
End Sub

Public Sub LogDisp(Optional ByVal FileName As String = "")
	If FileName = "" Then FileName = DataPath & "\ログ.Log"
	LaunchApplication_by_File(FileName, "", True, ProcessWindowStyle.Normal, False)
End Sub

Public Sub MakeNullFile(ByRef FileName As String)
	Dim File As Integer
	' OpenWrite deletes any existing file and reopens it in binary mode, so closing it at once
	' leaves a zero-length file.
	File = OpenWrite(FileName, ENUM_FILE_TYPE.BINARY)
	FileClose(File)
End Sub

'======================================================================================
'	ファイルの一覧を得る
'======================================================================================
Public Function GetFileList(ByVal Folder As String, ByRef Pattern As String, _
																Optional ByRef FlgSub As Boolean = Nothing, _
																Optional ByRef FlgPath As Boolean = True) As String()
	Dim I As Integer
	Dim TMP As String()
	' FlgSub defaults to False, so only the top folder is searched unless the caller asks for
	' subfolders.
	TMP = System.IO.Directory.GetFiles(Folder, Pattern, IIf(FlgSub, System.IO.SearchOption.AllDirectories, System.IO.SearchOption.TopDirectoryOnly))
	If Not FlgPath Then
		For I = 0 To UBound(TMP)
			' Strips the folder prefix and its backslash. For example, Folder "C:\d" and
			' "C:\d\sub\a.txt" give "sub\a.txt". An empty result has UBound -1, so the loop does
			' not run.
			TMP(I) = Replace(TMP(I), Folder, "")
			If TMP(I).Substring(0, 1) = "\" Then TMP(I) = TMP(I).Substring(1)
		Next I
	End If
	Return TMP
End Function

Public Function GetFolderList(ByVal Folder As String, ByRef Pattern As String, _
																Optional ByRef FlgSub As Boolean = Nothing, _
																Optional ByRef FlgPath As Boolean = True) As String()
	Dim I As Integer
	Dim TMP As String()
	' Same as GetFileList, but lists directories instead of files.
	TMP = System.IO.Directory.GetDirectories(Folder, Pattern, IIf(FlgSub, System.IO.SearchOption.AllDirectories, System.IO.SearchOption.TopDirectoryOnly))
	If Not FlgPath Then
		For I = 0 To UBound(TMP)
			TMP(I) = Replace(TMP(I), Folder, "")
			If TMP(I).Substring(0, 1) = "\" Then TMP(I) = TMP(I).Substring(1)
		Next I
	End If
	Return TMP
End Function

Public Function GetFile1st(ByRef List As String()) As String
	Dim I As Integer
	' Returns the first path in list order that exists as a file, or "" if none does.
	For I = 0 To UBound(List)
		If System.IO.File.Exists(List(I)) Then Return List(I)
	Next I
	Return ""
End Function

'==============================================================================
'
'　ファイル名操作素子（Name,Path,Base,Extプロパティ）
'
'　　　これらのプロパティは、スコープ上、何も意味しない
'
'　　　Path,Base,Extは、モジュール中最後に設定されたファイル名を取得する関数でもある。
'　　　Nameプロパティはフルパスからファイル名を取得するが、File_FullまたはFile_Path上設定された
'　　　Pathを内部的に参照する
'
'　　　Parentプロパティは、params操作で見かけのPathを操作する
'
'==============================================================================

'==============================================================================
' UNC(UniversalNamingConvention)のフルパスを保持するプロパティ
'==============================================================================
Public Property File_Full() As String
	Get
		' Direct access to the shared last-file-name field used by the Open functions and the path
		' properties.
		Return m_FileName
	End Get
	Set(ByVal value As String)
		m_FileName = value
	End Set
End Property

'==============================================================================
' 親ディレクトリを返す
'==============================================================================
Public ReadOnly Property Path(Optional ByVal FileName As String = "") As String
	Get
		Dim TMP As Integer
		' Giving a name replaces m_FileName as a side effect.
		If FileName <> "" Then m_FileName = FileName
		' Finds the last backslash by searching the reversed string. For "C:\a\b.txt" (length 10),
		' the backslash is at position 6 of the reversal, so Left(…, 4) returns "C:\a". A name
		' with no backslash gives "".
		TMP = InStr(1, StrReverse(m_FileName), "\", CompareMethod.Text)
		If TMP = 0 Then
			Return ""
		Else
			Return Left(m_FileName, Len(m_FileName) - TMP)
		End If
	End Get
End Property

'==============================================================================
' アプリケーションフォルダを返す
'==============================================================================
Public ReadOnly Property PathApp() As String
	Get
		Dim TMP As Integer
		' Same last-backslash split as Path, but it never changes m_FileName and falls back to the
		' application folder when there is no backslash.
		TMP = InStr(1, StrReverse(m_FileName), "\", CompareMethod.Text)
		If TMP = 0 Then
			Return My.Application.Info.DirectoryPath
		Else
			Return Left(m_FileName, Len(m_FileName) - TMP)
		End If
	End Get
End Property

'==============================================================================
' フルパスからファイル名を返す
'==============================================================================
Public Function Name(ByVal FileName As String) As String
	Return System.IO.Path.GetFileName(FileName)
End Function

'==============================================================================
' フルパスキーの基本部を返す
'==============================================================================
Public Function Base(ByVal FileName As String) As String
	' For example, "C:\a\b.txt" gives "b".
	Return System.IO.Path.GetFileNameWithoutExtension(FileName)
End Function

'==============================================================================
' フルパスキーの拡張子部を返す
'==============================================================================
Public Function Ext(Optional ByVal FileName As String = "") As String
	Return System.IO.Path.GetExtension(FileName)
End Function

Public Function PathBase(ByVal FileName As String) As String
	' Keeps the directory and drops only the extension. For example, "C:\a\b.txt" gives "C:\a\b".
	Return System.IO.Path.GetDirectoryName(FileName) & "\" & System.IO.Path.GetFileNameWithoutExtension(FileName)
End Function

'==============================================================================
' カレントフォルダを返す
'==============================================================================
Public ReadOnly Property ParentPath(Optional ByVal FileName As String = "") As String
	Get
		' Same result as Path, using a binary compare. It also overwrites m_FileName when a name
		' is given.
		If FileName <> "" Then m_FileName = FileName
		If InStr(1, m_FileName, "\", CompareMethod.Binary) = 0 Then
			Return ""
		Else
			Return Left(m_FileName, Len(m_FileName) - InStr(1, StrReverse(m_FileName), "\", CompareMethod.Binary))
		End If
	End Get
End Property

'==============================================================================
' フォルダ名～ファイル名を取得
'==============================================================================
Public ReadOnly Property Parent() As String
	Get
		If InStr(1, m_FileName, "\", CompareMethod.Binary) = 0 Then
			Return ""
		Else
			' Returns the last folder name of m_FileName's directory. For "C:\a\b.txt", Path()
			' gives "C:\a", its reversal has a backslash at position 2, and Right(…, 1) gives "a".
			' Path() is called without an argument, so m_FileName is unchanged.
			Return Right(Path(), InStr(1, StrReverse(Path()), "\", CompareMethod.Binary) - 1)
		End If
	End Get
End Property

'==============================================================================
'　モジュール内変数
'==============================================================================
Public Property OwnerForm() As Form
	Get
		' The same field that File_SetForm sets; the shell wrappers read its Handle.
		Return m_OwnerForm
	End Get
	Set(ByVal value As Form)
		m_OwnerForm = value
	End Set
End Property
End Module
