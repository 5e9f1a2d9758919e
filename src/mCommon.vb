REM *--------------------------------------------------------------------------------------------------------
REM *	基本関数
REM *--------------------------------------------------------------------------------------------------------
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports System
Imports System.IO
Imports System.Text
Imports System.Threading
Imports System.Web


Module mCommon
	Public Rnd As New Random
	Public IsDbg As Boolean
	Public IsRel As Boolean

	Public AppPath As String
	Public DataPath As String

	Public Cnt_Info As Long
	Public Cnt_Error As Long

	REM カンマ区切りのトークン数
	Public TokenNumber As Integer

	REM 起動時のタイマーカウント
	Public StartTimer As Integer

	REM コマンドパラメータ
	Public Const MAX_TOKEN As Integer = 2048

	Public FileNameINI As String

	Public ModeBit As Integer
#Region "基本関数"
	REM *	バージョン情報を得る
	Public Function Get_Version() As String
		Return Application.ProductVersion
	End Function

	REM *	実行ファイルのバージョン情報を得る
	Public Function Get_VersionExec() As String
		Dim dd As DateTime = FileDateTime(Application.ExecutablePath)

		Return "Ver." & Format(dd, "yyMMdd.HHmm")
	End Function

	REM *	ＰｕＬｌは、起動時のコマンドに存在するか
	Public Function CommandLine_CheckAccord(ByVal Pull As String) As Boolean

		For Each a As String In My.Application.CommandLineArgs
			If a = Pull Then
				Return True
			End If
		Next

		Return False
	End Function

	REM *	コマンドラインでオプションの引数を得る
	Public Function CommandLine_GetPull(ByVal Opt As String) As String

		Dim ia, ib As Integer
		Dim from As Integer
		Dim Array_To() As String = {}

		Dim Array_From() As String = Environment.GetCommandLineArgs()

		If UBound(Array_From) < 1 Then
			Return ""
		End If

		REM 引数はLCASEせず、オプションは強制的にLCASEで
		For ia = 1 To UBound(Array_From)
			If LCase(Array_From(ia)) = LCase(Opt) Then
				from = ia + 1
				For ib = from To UBound(Array_From)
					If Left(Trim$(Array_From(ib)), 1) = "/" Then Exit For
					CommonArr.AddStr(Array_To, Array_From(ib))
				Next

				Return mStr.StrExcludeDblQuart(Join(Array_To, " "))
			End If
		Next

		REM オプションが存在しない場合は、空で返す
		Return ""
	End Function

	REM *	イニシャライズ
	Public Sub InitCommon(ByVal ParCnt As Integer)


		IsRel = True

		AppPath = My.Application.Info.DirectoryPath

		DataPath = AppPath
	End Sub

	REM *	Ｗｉｎｄｏｗｓバージョンを取得する
	REM *	[O]PltFrm : 0 Win32s
	REM *		        1 95/98/Me
	REM *		        2 NT/2000/XP
	REM * 	[O]Major  : メジャーバージョン
	REM *	[O]Minor  : マイナーバージョン
	Public Function Windows_GetVersion(Optional ByRef PltFrm As Integer = 0, Optional ByRef Major As Integer = 0, Optional ByRef Minor As Integer = 0) As String

		PltFrm = Environment.OSVersion.Platform
		Major = Environment.OSVersion.Version.Major
		Minor = Environment.OSVersion.Version.Minor

		Dim VerNum As Integer = PltFrm.ToString & Format(Major, "00") & Format(Minor, "0000")

		Dim Txt As String

		Select Case VerNum
			Case Is < 1040000
				Txt = "Windows 3.1"
				'Platform.Win32sは、Windows 3.1のwin32s拡張機能がインストールされた
			Case 1040000
				Txt = "Windows 95"
			Case 1040010
				Txt = "Windows 98"
			Case 1040090
				Txt = "Windows Me"
			Case 2030051
				Txt = "Windows NT 3.51"
			Case 2040000
				Txt = "Windows NT 4.0"
			Case 2050000
				Txt = "Windows 2000"
			Case 2050001
				Txt = "Windows XP"
			Case 2050002
				Txt = "Windows Server 2003"
			Case 2060000
				Txt = "Windows Vista(or 2008)"
			Case 2060001
				Txt = "Windows 7"
			Case Is > 2060001
				Txt = "Windows 7 Later"
			Case Is > 1040090
				Txt = "Windows Me Later"
			Case Else
				Txt = "Windows Unknown"
		End Select

		Dim ServicePack As String = Environment.OSVersion.ServicePack
		Txt &= IIf(ServicePack = "", "", " " & ServicePack).ToString

		Return Txt
	End Function

	REM *	モニタの電源制御 (Windows Me以降)
	REM *
	REM * [I]FLG : true ON, false OFF
	Public Sub Windows_MonitorPower(Flg As Boolean)
		Dim Opt As Integer = IIf(Flg, 1, 0)

		WindowsAPI.SystemParametersInfo(85, Opt, 0, SPIF_SENDWININICHANGE Or SPIF_UPDATEINIFILE)
		WindowsAPI.SystemParametersInfo(86, Opt, 0, SPIF_SENDWININICHANGE Or SPIF_UPDATEINIFILE)
	End Sub

	REM *	直ちにパソコンをシャットダウンする
	Public Sub Windows_Shutdown()
		Call Shell("shutdown -s -t 0", AppWinStyle.Hide)
	End Sub

	REM *	指定時間以内で戻す
	REM *
	REM * [I]Scd       : ウェイト時間(ミリ秒)
	REM * [I]FlgDoe    : true(DoEvents実行), false(DoEvents実行しない)
	REM * [I]FlgBlk    : true(スレッドを停止)
	Public Sub WaitTime(Scd As Integer, Optional FlgDoe As Boolean = False, Optional FlgBlk As Boolean = True)
		If FlgDoe Then Application.DoEvents()

		If FlgBlk Then
			Thread.Sleep(Scd)
		Else
			Dim Tick As Long = WindowsAPI.GetTickCount + Scd

			Do While True
				If Tick <= WindowsAPI.GetTickCount Then Exit Do
				Application.DoEvents()
			Loop
		End If
	End Sub

	REM *	指定時間以内で戻す
	REM *
	REM * [I]Bef       : 開始時刻
	REM * [I]Scd       : ウェイト時間(ミリ秒)
	REM * [I]FlgDoe    : true(DoEvents実行), false(DoEvents実行しない)
	REM * [I]FlgBlk    : true(スレッドを停止)
	Public Sub WaitTiming(Bef As Integer, Scd As Integer, Optional FlgDoe As Boolean = False, Optional FlgBlk As Boolean = True)
		If FlgDoe Then Application.DoEvents()

		If Bef + Scd <= Environment.TickCount Then
			Exit Sub
		End If

		If FlgBlk Then
			Thread.Sleep(Bef + Scd - Environment.TickCount)
		Else
			Dim Tick As Long = Bef + Scd

			Do While True
				If Tick <= Environment.TickCount Then Exit Do
				Application.DoEvents()
			Loop
		End If
	End Sub

	REM *	文字列の送信(Sendkeyとは違う)
	REM *
	REM * [I]ExeNam   : 起動するプロセス名
	REM * [I]Cap      : 起動状態を確認するキャプション
	REM * [I]Url      : 送信する文字列
	Public Sub Conbinate_SendText(ByVal ExeNam As String, ByVal Cap As String, ByVal Url As String)
		Dim hwnd_Par() As Integer
		Dim hwnd_Chd() As Integer
		Dim ic As Integer

		Dim ProcessID As Integer = mProcess.Process_GetID(mFile.Base(ExeNam))

		If ProcessID < 0 And ExeNam <> "" Then
			Call Shell("""" & ExeNam & """ /url """ & Replace(Url, """", "") & """", AppWinStyle.NormalFocus)
			Exit Sub
		End If

		hwnd_Par = MyForm.FindWindowList("", Cap)
		If IsNothing(hwnd_Par) Then Exit Sub

		hwnd_Chd = MyForm.Get_ChildWindowHandleList(hwnd_Par(0))
		If IsNothing(hwnd_Chd) Then Exit Sub

		ProcessID = MyForm.FindWindowHandleByPath(hwnd_Par(0), "WindowsForms10.Window.8.app.0.???????_r16_ad1(0)\WindowsForms10.Window.8.app.0.???????_r16_ad1(1)\WindowsForms10.EDIT.app.0.???????_r16_ad1")
		Call WindowsAPI.SendMessage(ProcessID, WM_SETTEXT, 0, Url)


		For ic = 0 To UBound(hwnd_Chd)
			If MyForm.MyGetClassName(hwnd_Chd(ic)) = "Edit" Then
				Call WindowsAPI.SendMessage(hwnd_Chd(ic), WM_SETTEXT, 0, Url)
				Exit For
			End If
		Next
	End Sub

	REM *	INIファイルに書き込む
	REM *
	REM * [I]Sect  : [セクション]
	REM * [I]Subj  : 保存内容
	REM * [I]Txt   : 保存する値
	Public Sub InitialPut(ByVal Sect As String, ByVal Subj As String, ByVal Txt As Object, Optional FileName As String = "")
		Dim Dat As String

		FileName = IIf(FileName = "", DataPath & "\SYSTEM.INI", FileName)
		Dat = CStr(Txt)

		WindowsAPI.WritePrivateProfileString(Sect, Subj, Dat, FileName)
	End Sub

	REM *	INIファイルから読み込む
	REM *
	REM * [I]Sect  : [セクション]
	REM * [I]Subj  : 保存内容
	REM * [I]Def   : デフォルト値
	REM * Return   : 取り出した値
	Public Function InitialGet(ByVal Sect As String, ByVal Subj As String, Optional ByVal Def As String = "", Optional FileName As String = "") As String
		Dim Buf As String = Space(255)

		FileName = IIf(FileName = "", DataPath & "\SYSTEM.INI", FileName)
		WindowsAPI.GetPrivateProfileString(Sect, Subj, Def, Buf, Len(Buf), FileName)

		Return Left(Buf, InStr(Buf, Chr(0)) - 1)
	End Function

	REM *	暗号化
	REM *
	REM * [I]Str   : 暗号化する文字列
	REM * [I]Key   : 暗号キー
	REM * Return   : 暗号化した文字列
	Public Function Crypt_EncryptString(ByVal Str As String, ByVal Key As String) As String
		If Str = "" Then Return ""
		REM キーが設定されていないときは、そのまま返す
		If Key = "" Then Return Str

		REM 文字列をバイト型配列に変換する
		Dim strBytes As Byte() = Encoding.UTF8.GetBytes(Str)

		REM DESCryptoServiceProviderオブジェクトの作成
		Dim des As New System.Security.Cryptography.DESCryptoServiceProvider()

		REM 共有キーと初期化ベクタを設定
		REM 秘密キーを取得
		Dim secretkey As Byte() = System.Text.Encoding.UTF8.GetBytes(Key)

		REM 秘密キーと初期化ベクトルを設定
		des.Key = ResizeBytesArray(secretkey, des.Key.Length)
		des.IV = ResizeBytesArray(secretkey, des.IV.Length)

		REM 暗号化する
		Dim encryptedData As Byte()
		Dim ms As New IO.MemoryStream()
		Dim encStream As New System.Security.Cryptography.CryptoStream(ms, des.CreateEncryptor(), System.Security.Cryptography.CryptoStreamMode.Write)
		encStream.Write(strBytes, 0, strBytes.Length)
		encStream.FlushFinalBlock()
		encryptedData = ms.ToArray()

		REM 閉じる
		encStream.Close()
		ms.Close()

		REM Base64で文字列に変更して、結果を返す
		Return Convert.ToBase64String(encryptedData)
	End Function

	REM *	復号して取り出す
	REM *
	REM * [I]Str   : 暗号化した文字列
	REM * [I]Key   : 暗号キー
	REM * Return   : 復号した文字列
	Public Function Crypt_DecryptString(ByVal str As String, ByVal key As String) As String
		If str = "" Then Return ""
		REM キーが設定されていないときは、そのまま返す
		If key = "" Then Return str

		REM DESCryptoServiceProviderオブジェクトの作成
		Dim des As New System.Security.Cryptography.DESCryptoServiceProvider()

		REM 共有キーと初期化ベクタを設定
		REM 秘密キーを取得
		Dim secretkey As Byte() = System.Text.Encoding.UTF8.GetBytes(key)

		REM 秘密キーと初期化ベクトルを設定
		des.Key = ResizeBytesArray(secretkey, des.Key.Length)
		des.IV = ResizeBytesArray(secretkey, des.IV.Length)

		REM Base64で文字列をバイト型配列に変換する
		Dim strBytes As Byte()
		Try
			strBytes = Convert.FromBase64String(str)
		Catch ex As Exception
			'変換できないデータの場合例外発生
			Return ""
		End Try

		REM 復号する
		Dim decrypted As String = ""
		Dim ms As New IO.MemoryStream(strBytes)
		Dim decStream As New System.Security.Cryptography.CryptoStream(ms, des.CreateDecryptor(), System.Security.Cryptography.CryptoStreamMode.Read)
		Dim sr As New IO.StreamReader(decStream, System.Text.Encoding.UTF8)
		Try
			REM すべて読み込む
			decrypted = sr.ReadToEnd()
			REM 閉じる
			sr.Close()
			decStream.Close()
		Catch ex As System.Security.Cryptography.CryptographicException
			REM パスワードが間違っている時など
			decrypted = ""
		End Try

		REM デコード後の文字列を返す
		ms.Close()

		Return decrypted
	End Function

	REM *	暗号化・復号で使用するキーの長さを調整する
	Private Function ResizeBytesArray(bytes As Byte(), newSize As Integer) As Byte()
		Dim newBytes As Byte() = New Byte(newSize - 1) {}
		Dim i As Integer
		Dim j As Integer

		If bytes.Length <= newSize Then
			REM 新しい配列のほうが長い時は前から順にコピーする
			For i = 0 To bytes.Length - 1
				newBytes(i) = bytes(i)
			Next
		Else
			REM 新しい配列のほうが短い時は
			REM 長い時は、末尾の方は排他的論理和でまぜあわせる
			j = 0
			For i = 0 To bytes.Length - 1
				newBytes(j) = newBytes(j) Xor bytes(i)
				j += 1
				If j >= newBytes.Length Then
					j = 0
				End If
			Next
		End If

		ResizeBytesArray = newBytes
	End Function

	REM *	指定された文字　最初の位置を得る
	REM *
	REM * [I]Ofst   : 探し始める位置
	REM * [I]ss     : 探される文字列
	REM * [I]Ch     : 探す文字列, カンマ区切り
	REM * [O]Length : Chで見つかったレングス
	REM * [O]Number : Chのカンマ区切りの何番にヒットしたか
	REM *
	REM * 戻り値    : ０以外のときは、見つかった位置
	REM *              ０のときは、Chは見つかりませんでした。
	Public Function InString(Ofst As Integer, ByVal ss As String, ByVal Ch As String, Optional ByRef Length As Integer = 0, Optional ByRef Number As Integer = -1) As Integer
		Dim res   As Integer
		Dim i     As Integer
		Dim r, iMin As Integer
		Dim p()   As String

		p = Split(Ch, ",", , CompareMethod.Text)

		res = 0
		iMin = &HFFFFFF
		Length = 0
		Number = -1
		For i = 0 To UBound(p)
			r = InStr(Ofst, ss, p(i))
			If r <> 0 And r < iMin Then
				iMin = r
				Length = Len(p(i))
				Number = i
			End If
		Next i

		If Length <> 0 Then res = iMin
		Return res
	End Function

	REM *	ファイルよりＥＸＥで起動する
	REM *
	REM * [I]FileName : 起動するＥＸＥ
	REM * [I]Param    : ＥＸＥに渡す引数
	REM * [I]FlgMes   : エラーを通知するときはtrue
	REM * [I]Win      : Windowsの状態, デフォルトで通常
	REM * [I]FlgBlk   : true=完了するまで制御を返さない
	REM * Return      :     異常終了(false)      正常終了(true)
	Public Function LaunchApplication_by_File(FileName As String, Optional Param As String = "", Optional FlgMes As Boolean = True, Optional Win As ProcessWindowStyle = ProcessWindowStyle.Normal, Optional FlgBlk As Boolean = False) As Boolean

		Dim oProcess As New Process

		Try
			oProcess.StartInfo.WindowStyle = Win
			REM Mono (Linux) はアドレスを既定のブラウザに渡せないので、xdg-open に直接渡す
			If Environment.OSVersion.Platform = PlatformID.Unix AndAlso LCase(FileName) Like "http*://*" Then Param = """" & FileName & """" : FileName = "xdg-open"
			oProcess = Process.Start(New ProcessStartInfo(FileName, Param) With {.WindowStyle = Win})
		Catch ex As Exception
			If FlgMes Then MsgBox(ex.Message, MsgBoxStyle.Critical, "LaunchApplication_by_File アプリケーション起動不可")
			oProcess.Dispose()
			Return False
		End Try

		If FlgBlk AndAlso Not IsNothing(oProcess) Then oProcess.WaitForExit()
		If Not IsNothing(oProcess) Then oProcess.Close()
		Return True
	End Function

	REM *	ファイルをデフォルトエディタで編集する
	REM *
	REM * [I]FileName : ファイルパス
	REM * [I]FlgKil   : ウインドウの先手削除
	REM * [I]FlgWz    : WZ6を使用する
	Public Sub DispByEditor(ByVal FileName As String, Optional ByVal FlgKil As Boolean = False, Optional ByVal FlgWz As Boolean = False)
		If Not FlgWz Then
			LaunchApplication_by_File("""" & FileName & """", , , , True)
			Exit Sub
		End If

		If FlgKil Then
			MyForm.Window_Close(mFile.Name(FileName) & " - WZ6(sdi) / " & mFile.Path(FileName))
		End If

		LaunchApplication_by_File("C:\Program Files" & IIf(ModeBit = 64, " (x86)", "") & "\WZ EDITOR 6\wzeditor.exe", """" & FileName & """ /sdi",,, False)
	End Sub

	REM *	その日同士か
	REM *
	REM * [I]Date_A  : 日時Ａ, 日付+時間をセットする
	REM * [I]Date_B  : 日時Ｂ, 日付+時間をセットすることが出来るし
	REM *                       日付=NULLで時間のみもOK.
	REM * 戻り値     : True  : 同じ日付
	REM *              False : 異なる日付
	Public Function Check_SameDay(ByVal Date_A As Date, ByVal Date_B As Date) As Boolean
		Dim res As Boolean = True

		If Date_B.Year = 1 Then
			Date_B = CDate(Date.Today & " " & Date_B)
		End If

		If Date_A.Year <> Date_B.Year Then
			res = False
		ElseIf Date_A.Month <> Date_B.Month Then
			res = False
		ElseIf Date_A.Day <> Date_B.Day Then
			res = False
		End If

		Return res
	End Function

	REM *	タイマーをスタートする
	Public Sub Start_Timer()
		StartTimer = WindowsAPI.GetTickCount
	End Sub

	REM *	始点からの経過時間
	REM *
	REM * 戻り値  : 経過時間
	Public Function Get_Timer() As Long
		Return WindowsAPI.GetTickCount - StartTimer
	End Function

	REM *	現在のマルチメディアタイマー値を得る。
	REM * [I]Peri   : タイマー分解能(ミリ秒)
	REM * RETURN    : 現在の時刻(ミリ秒)
	Public Function Start_TimerMinute(Optional ByVal Peri As Integer = 1) As Long
		Dim res As Long

		Call WindowsAPI.timeBeginPeriod(Peri)
		res = WindowsAPI.timeGetTime
		Call WindowsAPI.timeEndPeriod(Peri)

		Return res
	End Function

	REM *	経過時間を得る。
	REM * [I]StartTime : 開始時間
	REM * [O]PastHour  : 経過時間
	REM * [O]PastMinute: 経過分数
	REM * [O]PastSecond: 経過秒数
	REM * RETURN       : ミリ秒差
	Public Function Get_TimerMinute(ByVal StartTime As Integer, Optional ByRef PastHour As Integer = 0, Optional ByRef PastMinute As Integer = 0, Optional ByRef PastSecond As Integer = 0) As Integer
		Dim res As Integer
		Dim Elapsed As Long

		Elapsed = WindowsAPI.timeGetTime - StartTime
		res = Elapsed
		PastHour = Elapsed \ (60 * 60 * 1000)
		PastMinute = Elapsed \ (60 * 1000)
		PastSecond = Elapsed \ 1000

		Return res
	End Function

	REM *	タイマーの値を時分秒に変換する
	Public Function Get_TimerString() As String
		Dim Txt As String = ""

		Dim dd As Integer = WindowsAPI.GetTickCount - StartTimer
		Dim hh As Integer = Int(dd / (60 * 60 * 1000))
		dd = dd - (hh * (60 * 60 * 1000))
		Dim mm As Integer = Int(dd / (60 * 1000))
		dd = dd - (mm * (60 * 1000))
		Dim ss As Integer = Int(dd / 1000)
		dd = dd - (ss * 1000)
		Dim SSS As Integer = dd

		If 0 < hh Then Txt = Trim(hh.ToString) & " 時間 "
		If 0 < mm Then Txt = Txt & Trim(mm.ToString) & " 分 "
		If 0 < ss Then Txt = Txt & Trim(ss.ToString) & " 秒 "
		If 0 < SSS Then Txt = Txt & Trim(SSS.ToString)

		Return Txt
	End Function

	REM *	ＲＦＣの時刻からDateを返す
	REM *
	REM * [I]Txt  : 文字列
	REM * RETURN : 変換終了
	Public Function Get_TimeFromRFC3339(ByVal Txt As String) As DateTime
		Dim s() As String = mStr.Splits(Txt, "T+")

		Return CDate(s(0) & " " & s(1))
	End Function
#End Region

#Region "初期化とベンチマーク"
	REM *	ベンチマーク実行
	Public Sub Benchmark(Optional ByVal Lop As Integer = 1000)
		Dim LL As Integer
		Dim B() As String

		Start_Timer()

		For LL = 1 To Lop
			ReDim B(999)
			Call CommonSort.Sort_String(B, SortOrder.Ascending)
		Next LL

		MsgBox(Get_TimerString)
		End
	End Sub
#End Region

#Region "バージョン"
	REM 現在のアプリケーションのバージョン値を返す。
	REM 戻り値：バージョン値。ex) "01.00"
	REM *	例１：Setup,Install,
	REM *	例２：リフレッシュ処理,
	Public Function Application_GetVersion() As String
		Dim Ver As String
		Dim Parts() As String

		Ver = Application.ProductVersion

		Parts = mStr.Get_Token(Ver, ".", False, False, True, False, "(", ")", 1)
		Return Parts(0) & "." & Parts(1) & Parts(2)
	End Function
#End Region

#Region "文字列"
	REM *	整数のスワップ
	Public Sub SwapInt(ByRef valValueA As Integer, ByRef valValueB As Integer)
		Dim ia As Integer

		ia = valValueA
		valValueA = valValueB
		valValueB = ia
	End Sub


	REM *	文字列配列を重ねる (Mergeリストの最後にListの先頭にする)
	REM *
	REM * [I]List_A : 重ねられるリスト
	REM * [I]List_B : 重ねるるリスト
	REM * Return    : リスト
	Public Function Merge_List_String(ByVal List_A() As String, ByVal List_B() As String) As String()
		Dim ic, ip As Integer
		Dim Buf() As String = {}

		If IsNothing(List_A) Then
			If IsNothing(List_B) Then
				Return Buf
			Else
				Return List_B
			End If
		ElseIf IsNothing(List_B) Then
			Return List_A
		End If

		Buf = List_A		: ip = UBound(Buf) + 1
		ReDim Preserve Buf(ip + UBound(List_B))
		For ic = 0 To UBound(List_B)
			Buf(ip + ic) = List_B(ic)
		Next
		Return Buf
	End Function

	REM *	整数配列の共通部分を得る
	REM *
	REM * [I]List_A : 重ねられるリスト
	REM * [I]List_B : 重ねるるリスト
	REM * Return    : リスト
	Public Function Merge_List_And(ByVal List_A() As Integer, ByVal List_B() As Integer) As Integer()
		Dim ic, ib As Integer
		Dim Buf() As Integer = {}

		If IsNothing(List_A) Or IsNothing(List_B) Then Return Buf

		For ic = 0 To UBound(List_A)
			For ib = 0 To UBound(List_B)
				If List_A(ic) = List_B(ib) Then Exit For
			Next
			If ib <> UBound(List_B) + 1 Then
				CommonArr.AddInt(Buf, List_A(ic))
			End If
		Next
		Return Buf
	End Function

	REM *	整数配列を重ねる (Mergeリストの最後にListの先頭にする)
	REM *
	REM * [I]List_A : 重ねられるリスト
	REM * [I]List_B : 重ねるるリスト
	REM * [I]FlgRef: 重複を参照する
	REM * Return    : リスト
	Public Function Merge_List_Or(ByVal List_A() As Integer, ByVal List_B() As Integer, Optional ByVal FlgRef As Boolean = False) As Integer()
		Dim ip, ic, ib As Integer
		Dim ia As Integer
		Dim Buf() As Integer = {}

		If IsNothing(List_A) Then
			Return List_B
		Else
			Buf = List_A

			If IsNothing(List_B) Then Return Buf

			ReDim Preserve Buf(UBound(List_A) + UBound(List_B) + 1)
			ia = UBound(List_A) + 1

			If FlgRef Then
				For ic = 0 To UBound(List_B)
					For ib = 0 To UBound(List_A)
						If List_B(ic) = Buf(ib) Then Exit For
					Next
					If ib = UBound(List_A) + 1 Then
						Buf(ia + ip) = List_B(ic)
						ip = ip + 1
					End If
				Next
				If UBound(List_A) + ip < 0 Then
					ReDim Buf(0)
					Buf(0) = -1
				Else
					ReDim Preserve Buf(UBound(List_A) + ip)
				End If
			Else
				For ic = 0 To UBound(List_B)
					Buf(ia + ic) = List_B(ic)
				Next
			End If
			Return Buf
		End If
	End Function

	REM *	指定数の固定し数にして文字列を返す
	REM *
	REM * [I]Num     : 数字
	REM * [I]MesFill : 桁足し込み文字列
	REM * [I]Reed    : 桁数
	REM * RETURN     : 文字列化
	Public Function Get_ReedNum(ByVal Num As Object, Optional ByVal MesFill As String = " ", Optional ByVal Reed As Integer = 2) As String
		Return Num.ToString.PadLeft(Reed, Convert.ToChar(MesFill))
	End Function

	REM *	１６進数変換を固定した長さで返す
	REM * [I]Num     : Hex変換する数字
	REM * [I]MesFill : 桁足し込み文字列
	REM * [I]Reed    : 桁数
	REM * RETURN     : 進数変換した文字列
	Public Function Get_ReedHex(ByVal Num As Object, Optional ByVal MesFill As String = "0", Optional ByVal Reed As Integer = 4) As String
		Return Right(New String(MesFill.Chars(0), Reed - 1) & Trim(Hex(Num)), Reed)
	End Function

	REM *	スペースやTABを数える
	REM * [I]St : 数える文字列
	REM * RETURN : 数
	Public Function Get_Indent(ByVal St As String, Optional ByVal IndChr As String = vbTab) As Integer
		Dim w As Integer

		For w = 0 To Len(St) - 1
			If Mid(St, w + 1, 1) <> IndChr Then Exit For
		Next

		Return w
	End Function

	REM *	ＵＲＬエンコード
	REM *
	REM * [I]Txt  : 変換前の文字列
	REM * Return  : 変換後の文字列
	Public Function UrlEncode(ByRef Txt As String) As String
		Return HttpUtility.UrlEncode(Txt, Encoding.GetEncoding(932))
	End Function

	Public Function UrlEncodeUtf8(ByRef Txt As String) As String
		Return Uri.EscapeDataString(Txt)
	End Function

	REM *	ＵＲＬエンコード (EUC化)
	REM *
	REM * [I]Txt  : 変換前の文字列
	REM * Return  : 変換後の文字列
	Public Function UrlEncodeEUC(ByRef Txt As String) As String
		Return HttpUtility.UrlEncode(Txt, Encoding.GetEncoding(51932))
	End Function

	REM *	ＵＲＬエンコード (Unicode)
	REM *
	REM * [I]Txt  : 変換前の文字列
	REM * Return  : 変換後の文字列
	Public Function UrlEncodeUnicode(ByRef Txt As String) As String
		Return HttpUtility.UrlEncode(Txt, Encoding.Unicode)
	End Function

	REM *	ＵＲＬデコード
	REM *
	REM * [I]Txt  : 変換前の文字列
	REM * Return  : 変換後の文字列
	Public Function UrlDecode(ByRef Txt As String) As String
		Return HttpUtility.UrlDecode(Txt, Encoding.GetEncoding(932))
	End Function

	REM *	ＵＲＬデコード(UTF to UNICODE)
	REM *
	REM * [I]Txt  : 変換前の文字列
	REM * Return  : 変換後の文字列
	Public Function UrlDecodeUTF8(ByRef Txt As String) As String
		Return HttpUtility.UrlDecode(Txt, Encoding.UTF8)
	End Function

	REM *	ＵＲＬデコード(EUC to UNICODE)
	REM *
	REM * [I]Txt  : 変換前の文字列
	REM * Return  : 変換後の文字列
	Public Function UrlDecodeEUC(ByRef Txt As String) As String
		Return HttpUtility.UrlDecode(Txt, Encoding.GetEncoding(51932))
	End Function
#End Region

#Region "Win32 API処理"

	REM *	イミディエイトウインドウか
	REM *
	REM * RETURN : True => VB.THE.IDE
	Public Function IsIDE() As Boolean
		Dim RetStr, Buf As String
		Dim Ret As Integer

		Buf = New String(Chr(0), 255)
		Ret = WindowsAPI.GetModuleFileName(0, Buf, 255)
		RetStr = Left(Buf, Ret)
		If UCase(Right(RetStr, 10)) = "DEVENV.EXE" Then
			Return True
		End If
		Return False
	End Function

	REM *	影付きの文字を描画
	REM *
	REM * [I]g   : 描画先
	REM * [I]xx  : X座標
	REM * [I]yy  : Y座標
	REM * [I]Txt : 文字列
	Public Sub Print_Shadow(g As System.Drawing.Graphics, xx As Integer, yy As Integer, Txt As String, Col As System.Drawing.Color)

		Using Fnt As New Drawing.Font("MS UI Gothic", 9), Brs As New SolidBrush(Col)
			g.DrawString(Txt, Fnt, Brushes.Black, CSng(xx + 1), CSng(yy + 1))
			g.DrawString(Txt, Fnt, Brs, CSng(xx),CSng(yy))
		End Using
	End Sub

	REM * 音を鳴らす
	REM * 
	REM * [I]FileSound : 流すサウンドファイル名
	Public Sub SoundPlay(ByRef FileSound As String)
		If File.Exists(FileSound) = False Then Exit Sub

		My.Computer.Audio.Play(FileSound, AudioPlayMode.Background)
	End Sub

	REM *	メディアを再生する
	REM *
	REM * [I]FileSound : メディアファイル
	Public Sub MediaPlay(ByRef FileSound As String)
		If File.Exists(FileSound) = False Then Exit Sub

		Try
			Dim CmdStr As String = "Play """ & mFile.GetShortFileName(FileSound) & """"
			Dim InfStr As String = Nothing
			WindowsAPI.mciSendString(CmdStr, InfStr, 0, 0)
		Catch ex As Exception
		End Try
	End Sub
	REM * 音楽を停止する
	REM *
	REM * [I]FileSound : 流すサウンドファイル名
	Public Sub MediaStop(ByRef FileSound As String)
		Dim CmdStr As String
		Dim InfStr As String = ""

		If File.Exists(FileSound) = False Then Exit Sub

		CmdStr = "Close """ & mFile.GetShortFileName(FileSound) & """"
		WindowsAPI.mciSendString(CmdStr, InfStr, 0, 0)
	End Sub

#End Region
End Module
