REM *--------------------------------------------------------------------------------------------------------
REM *	ショートカット作成
REM *--------------------------------------------------------------------------------------------------------
Option Strict Off
Option Explicit On

Module mShortCut
	REM *	ショートカットを作成する (Windows Script Host)
	REM *
	REM * [I]FilePath     : 作成するショートカットファイル(.lnk)
	REM * [I]TargetPath   : リンク先
	REM * [I]WorkDir      : 作業フォルダ
	REM * [I]Arguments    : 引数
	REM * [I]IconLocation : アイコンファイル
	REM * [I]Description  : コメント
	REM * [I]WindowStyle  : 1(通常), 3(最大化), 7(最小化)
	REM * [I]Hotkey       : ショートカットキー
	Public Sub MakeShortCut(ByVal FilePath As String, ByVal TargetPath As String, ByVal WorkDir As String, ByVal Arguments As String, _
							ByVal IconLocation As String, ByVal Description As String, ByVal WindowStyle As Integer, ByVal Hotkey As String)
		Dim Shell As Object = CreateObject("WScript.Shell")
		Dim ShortCut As Object = Shell.CreateShortcut(FilePath)

		With ShortCut
			.TargetPath = TargetPath
			.WorkingDirectory = WorkDir
			.Arguments = Arguments
			.IconLocation = IconLocation
			.Description = Description
			.WindowStyle = WindowStyle
			.Hotkey = Hotkey
			.Save()
		End With
	End Sub
End Module
