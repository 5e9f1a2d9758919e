REM *--------------------------------------------------------------------------------------------------------
REM *	プロセス関数
REM *--------------------------------------------------------------------------------------------------------
Option Strict Off
Option Explicit On

Module mProcess
	REM *	プロセス名からプロセスIDを得る
	REM *
	REM * [I]ProcName : プロセス名 (拡張子なし)
	REM * Return      : プロセスID, 起動していないときは -1
	Public Function Process_GetID(ByVal ProcName As String) As Integer
		Dim List() As Process = Process.GetProcessesByName(ProcName)

		If List.Length = 0 Then Return -1
		Return List(0).Id
	End Function
End Module
