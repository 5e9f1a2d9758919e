REM *--------------------------------------------------------------------------------------------------------
REM *	STAND-IN for Windows Script Host's "WScript.Shell" COM object, compiled into the program when the
REM *	build is not on Windows (Mono's CreateObject makes the class whose ProgId fits). Only what
REM *	mShortCut.MakeShortCut calls: CreateShortcut and the shortcut's properties and Save, which writes a
REM *	real shell-link (.lnk) file: its header, the target as the link's local base path, and the working
REM *	folder, arguments and icon location as its string data.
REM *--------------------------------------------------------------------------------------------------------
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text

<ComVisible(True), ProgId("WScript.Shell")>
Public Class WScriptShell
	Public Function CreateShortcut(ByVal PathLink As String) As WshShortcut
		Return New WshShortcut(PathLink)
	End Function
End Class

Public Class WshShortcut
	Public TargetPath As String = ""
	Public WorkingDirectory As String = ""
	Public Arguments As String = ""
	Public IconLocation As String = ""
	Public Description As String = ""
	Public WindowStyle As Integer = 1
	Public Hotkey As String = ""

	Private ReadOnly FullName As String

	Public Sub New(ByVal PathLink As String)
		FullName = PathLink
	End Sub

	REM Writes the file in the MS-SHLLINK layout.
	Public Sub Save()
		Const HAS_LINK_INFO As Integer = &H2, HAS_NAME As Integer = &H4, HAS_WORKING_DIR As Integer = &H10
		Const HAS_ARGUMENTS As Integer = &H20, HAS_ICON_LOCATION As Integer = &H40, IS_UNICODE As Integer = &H80
		Dim Flags As Integer = HAS_LINK_INFO Or IS_UNICODE
		If Description <> "" Then Flags = Flags Or HAS_NAME
		If WorkingDirectory <> "" Then Flags = Flags Or HAS_WORKING_DIR
		If Arguments <> "" Then Flags = Flags Or HAS_ARGUMENTS
		If IconLocation <> "" Then Flags = Flags Or HAS_ICON_LOCATION

		Using W As New BinaryWriter(File.Create(FullName))
			REM ShellLinkHeader (76 bytes)
			W.Write(&H4C)
			W.Write(New Guid("00021401-0000-0000-C000-000000000046").ToByteArray())
			W.Write(Flags)
			W.Write(0)                                          ' FileAttributes
			Dim Now As Long = DateTime.Now.ToFileTime()
			W.Write(Now) : W.Write(Now) : W.Write(Now)          ' Creation, Access, Write time
			W.Write(0)                                          ' FileSize
			W.Write(0)                                          ' IconIndex
			W.Write(WindowStyle)                                ' ShowCommand
			W.Write(CShort(0))                                  ' HotKey
			W.Write(CShort(0)) : W.Write(0) : W.Write(0)        ' Reserved

			REM LinkInfo: a VolumeID with an empty label, then the target as LocalBasePath
			Dim BasePath() As Byte = Encoding.Default.GetBytes(TargetPath & Chr(0))
			Dim VolumeSize As Integer = 17
			Dim Size As Integer = &H1C + VolumeSize + BasePath.Length + 1
			W.Write(Size)
			W.Write(&H1C)                                       ' LinkInfoHeaderSize
			W.Write(1)                                          ' VolumeIDAndLocalBasePath
			W.Write(&H1C)                                       ' VolumeIDOffset
			W.Write(&H1C + VolumeSize)                          ' LocalBasePathOffset
			W.Write(0)                                          ' CommonNetworkRelativeLinkOffset
			W.Write(&H1C + VolumeSize + BasePath.Length)        ' CommonPathSuffixOffset
			W.Write(VolumeSize) : W.Write(3) : W.Write(0) : W.Write(&H10) : W.Write(CByte(0))
			W.Write(BasePath)
			W.Write(CByte(0))                                   ' CommonPathSuffix

			REM StringData, in the order the format gives
			For Each Str As String In New String() {Description, WorkingDirectory, Arguments, IconLocation}
				If Str <> "" Then
					W.Write(CShort(Str.Length))
					W.Write(Encoding.Unicode.GetBytes(Str))
				End If
			Next

			W.Write(0)                                          ' TerminalBlock
		End Using
	End Sub
End Class
