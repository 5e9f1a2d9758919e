REM *--------------------------------------------------------------------------------------------------------
REM *	ランチャの状態・設定の保存・ツールの起動
REM *--------------------------------------------------------------------------------------------------------
Option Strict Off
Option Explicit On

''' <summary>
''' Holds the state read from the command line, which the Launch_ subs read. LoadINI and SaveINI
''' move settings between FormMain and the INI file.
''' </summary>
Module mLauncher
	REM 起動モード (= ショートカットの /mode, タブの並び順 + 1)
	Public Enum ENUM_MODE
		''' <summary>
		''' Mode starts at 0, so a run that never sets it counts as MODE_SETTING.
		''' </summary>
		MODE_SETTING = 0
		MODE_SBI = 1
		MODE_OKASAN = 2
		MODE_MATSUI = 3
		MODE_CLICK = 4
		MODE_RAKUTEN = 5
	End Enum

	REM 起動時の状態 (コマンドラインから)
	Public Mode As ENUM_MODE
	''' <summary>
	''' This field and the next two are passed in this order to Launch_Login, which fills the login
	''' window's first, second and third edit boxes with them.
	''' </summary>
	Public LoginID As String = ""
	Public LoginPW As String = ""
	Public OrderPW As String = ""
	''' <summary>
	''' Launch_HSBI and Launch_MKSP start this path as it stands. Launch_ONTP falls back to
	''' "ONTP.exe" when it is "".
	''' </summary>
	Public ExePath As String = ""
	Public TopCode As String = ""
	Public Invisible As Boolean
	Public DispIndex As Boolean
	Public DispKessan As Boolean
	Public TimerCount As Integer

	REM ログイン画面を待つ時間(ミリ秒)
	Private Const LIMIT_LOGIN As Integer = 10000

	REM *	イニシャライズ
	Public Sub Initialize_All()
		Call mCommon.InitCommon(My.Application.CommandLineArgs.Count)

		' Reset here so that each initialisation starts counting from zero.
		TimerCount = 0
	End Sub

#Region "設定ファイル"
	REM *	設定をINIファイルから読み込む (無いときはデザイナの値のまま)
	Public Sub LoadINI()
		' The control's current value is passed as the default, so a key missing from the file
		' leaves the designer's value unchanged.
		With FormMain
			.TextSbiUserName.Text = InitialGetCrypt("SBI", "UserName", .TextSbiUserName.Text, "Id")
			.TextSbiPW.Text = InitialGetCrypt("SBI", "Password", .TextSbiPW.Text, "Pw")
			.TextSbiOrderPW.Text = InitialGetCrypt("SBI", "OrderPassword", .TextSbiOrderPW.Text, "P2")
			.TextSbiPath.Text = mCommon.InitialGet("SBI", "Path", .TextSbiPath.Text)

			.TextNtpID.Text = InitialGetCrypt("OKASAN", "ID", .TextNtpID.Text, "Id")
			.TextNtpPW.Text = InitialGetCrypt("OKASAN", "Password", .TextNtpPW.Text, "Pw")
			.TextNtpShortcut.Text = mCommon.InitialGet("OKASAN", "Shortcut", .TextNtpShortcut.Text)

			.TextNshID.Text = InitialGetCrypt("MATSUI", "ID", .TextNshID.Text, "Id")
			.TextNshPW.Text = InitialGetCrypt("MATSUI", "Password", .TextNshPW.Text, "Pw")

			.TextHtkID.Text = InitialGetCrypt("CLICK", "ID", .TextHtkID.Text, "Id")
			.TextHtkPW.Text = InitialGetCrypt("CLICK", "Password", .TextHtkPW.Text, "Pw")
			.TextHtkOrderPW.Text = InitialGetCrypt("CLICK", "OrderPassword", .TextHtkOrderPW.Text, "P2")

			.TextMksID.Text = InitialGetCrypt("RAKUTEN", "ID", .TextMksID.Text, "Id")
			.TextMksPW.Text = InitialGetCrypt("RAKUTEN", "Password", .TextMksPW.Text, "Pw")
			.TextMksPath.Text = mCommon.InitialGet("RAKUTEN", "Path", .TextMksPath.Text)
			' The stored text is converted back with CDec, CBool or CInt, so text that cannot be
			' converted throws InvalidCastException.
			.UpDownMksCode.Value = CDec(mCommon.InitialGet("RAKUTEN", "Code", .UpDownMksCode.Value))

			.CheckBoxIndex.Checked = CBool(mCommon.InitialGet("OPTION", "Index", .CheckBoxIndex.Checked))
			.CheckBoxKessan.Checked = CBool(mCommon.InitialGet("OPTION", "Kessan", .CheckBoxKessan.Checked))
			.TabS.SelectedIndex = CInt(mCommon.InitialGet("OPTION", "Tab", .TabS.SelectedIndex))
		End With
	End Sub

	REM *	設定をINIファイルに書き込む (ID・パスワードは暗号化)
	Public Sub SaveINI()
		' Uses the same section, key and suffix as LoadINI for each value, so every value reads
		' back with the key it was encrypted with.
		With FormMain
			InitialPutCrypt("SBI", "UserName", .TextSbiUserName.Text, "Id")
			InitialPutCrypt("SBI", "Password", .TextSbiPW.Text, "Pw")
			InitialPutCrypt("SBI", "OrderPassword", .TextSbiOrderPW.Text, "P2")
			mCommon.InitialPut("SBI", "Path", .TextSbiPath.Text)

			InitialPutCrypt("OKASAN", "ID", .TextNtpID.Text, "Id")
			InitialPutCrypt("OKASAN", "Password", .TextNtpPW.Text, "Pw")
			mCommon.InitialPut("OKASAN", "Shortcut", .TextNtpShortcut.Text)

			InitialPutCrypt("MATSUI", "ID", .TextNshID.Text, "Id")
			InitialPutCrypt("MATSUI", "Password", .TextNshPW.Text, "Pw")

			InitialPutCrypt("CLICK", "ID", .TextHtkID.Text, "Id")
			InitialPutCrypt("CLICK", "Password", .TextHtkPW.Text, "Pw")
			InitialPutCrypt("CLICK", "OrderPassword", .TextHtkOrderPW.Text, "P2")

			InitialPutCrypt("RAKUTEN", "ID", .TextMksID.Text, "Id")
			InitialPutCrypt("RAKUTEN", "Password", .TextMksPW.Text, "Pw")
			mCommon.InitialPut("RAKUTEN", "Path", .TextMksPath.Text)
			mCommon.InitialPut("RAKUTEN", "Code", .UpDownMksCode.Value)

			mCommon.InitialPut("OPTION", "Index", .CheckBoxIndex.Checked)
			mCommon.InitialPut("OPTION", "Kessan", .CheckBoxKessan.Checked)
			mCommon.InitialPut("OPTION", "Tab", .TabS.SelectedIndex)
		End With
	End Sub

	REM *	暗号キー (FormMain と同じユーザーごとのキー + Id/Pw/P2)
	Private Function SecretKey(ByVal Suffix As String) As String
		' For example, user "taro" and suffix "Pw" give "taro+TradeLauncherPw". Under another
		' Windows user name the key is different, and the suffix keeps the ID, password and order
		' password on separate keys.
		Return System.Environment.UserName & "+TradeLauncher" & Suffix
	End Function

	Private Function InitialGetCrypt(ByVal Sect As String, ByVal Subj As String, ByVal Def As String, ByVal Suffix As String) As String
		Dim Txt As String = mCommon.InitialGet(Sect, Subj)

		' An empty or missing entry returns Def without decrypting it.
		If Txt = "" Then Return Def
		Return mCommon.Crypt_DecryptString(Txt, SecretKey(Suffix))
	End Function

	Private Sub InitialPutCrypt(ByVal Sect As String, ByVal Subj As String, ByVal Txt As String, ByVal Suffix As String)
		mCommon.InitialPut(Sect, Subj, mCommon.Crypt_EncryptString(Txt, SecretKey(Suffix)))
	End Sub
#End Region

#Region "ツールの起動"
	REM *	HYPER SBI (SBI証券) : ユーザーネーム, パスワード, 取引パスワード
	Public Sub Launch_HSBI()
		' The three strings go to the edit boxes in order: ID, password, order password.
		Call Launch_Login(ExePath, "", "*HYPER SBI*", LoginID, LoginPW, OrderPW)
	End Sub

	REM *	ネットトレーダープレミアム (岡三オンライン証券) : ショートカットがあればそれを起動
	Public Sub Launch_ONTP()
		' IIf evaluates both branches, but both are plain strings here, so nothing has side
		' effects.
		Call Launch_Login(IIf(ExePath <> "", ExePath, "ONTP.exe"), "", "*ネットトレーダー*", LoginID, LoginPW)
	End Sub

	REM *	ネットストックハイスピード (松井証券)
	Public Sub Launch_NSHS()
		Call Launch_Login("NSHS.exe", "", "*ネットストック*", LoginID, LoginPW)
	End Sub

	REM *	スーパーはっちゅう君 (GMOクリック証券) : ユーザーID, パスワード, 発注暗証番号
	Public Sub Launch_HCHK()
		Call Launch_Login("HTCK.exe", "", "*はっちゅう君*", LoginID, LoginPW, OrderPW)
	End Sub

	REM *	マーケットスピード (楽天証券) : 起動時の銘柄コードを引数で渡す
	Public Sub Launch_MKSP()
		' TopCode is handed to the tool as its command-line argument.
		Call Launch_Login(ExePath, TopCode, "*マーケットスピード*", LoginID, LoginPW)
	End Sub

	REM *	ツールを起動し、ログイン画面のエディットに順に文字列を入れてログインボタンを押す
	REM *
	REM * [I]FileName : 起動するファイル
	REM * [I]Param    : 引数
	REM * [I]Cap      : ログイン画面のキャプション (Like)
	REM * [I]Txt      : エディットに入れる文字列 ("" のエディットは飛ばす)
	Private Sub Launch_Login(ByVal FileName As String, ByVal Param As String, ByVal Cap As String, ByVal ParamArray Txt() As String)
		Dim hWnd() As Integer
		Dim hChd() As Integer
		' Stays 0 when no login button is found, and then no click is sent.
		Dim hBtn As Integer
		Dim ic As Integer
		Dim ie As Integer = 0
		Dim Cls As String

		' Nothing is filled when the tool fails to start.
		If Not mCommon.LaunchApplication_by_File(FileName, Param, True, ProcessWindowStyle.Normal, False) Then Exit Sub

		' Waits up to LIMIT_LOGIN (10000 ms) for a window whose caption matches Cap with Like.
		' Only the first window found is used.
		hWnd = MyForm.FindWindowListAPI_Wait("", Cap, LIMIT_LOGIN)
		If IsNothing(hWnd) Then Exit Sub

		hChd = MyForm.Get_ChildWindowHandleList(hWnd(0))
		' ie counts the edit boxes seen so far, so Txt(0) goes to the first edit box, Txt(1) to
		' the second, and so on. An empty Txt entry leaves its box untouched but still advances
		' ie. For example, HSBI with OrderPW "" fills boxes 1 and 2 and skips box 3. Edit boxes
		' after the last Txt entry are ignored.
		For ic = 0 To UBound(hChd)
			' Upper-casing lets "*EDIT*" match class names written in any case.
			Cls = UCase(MyForm.MyGetClassName(hChd(ic)))
			If Cls Like "*EDIT*" And ie <= UBound(Txt) Then
				If Txt(ie) <> "" Then Call WindowsAPI.SendMessage(hChd(ic), WM_SETTEXT, 0, Txt(ie))
				ie += 1
			ElseIf Cls Like "*BUTTON*" And MyForm.MyGetWindowText(hChd(ic)) Like "*ログイン*" Then
				hBtn = hChd(ic)
			End If
		Next

		REM BM_CLICK
		If hBtn <> 0 Then Call WindowsAPI.SendMessage(hBtn, &HF5, 0, 0)
	End Sub
#End Region
End Module
