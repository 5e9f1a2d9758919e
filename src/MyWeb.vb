' Helpers for driving a Windows Forms WebBrowser control and for plain HTTP downloads. Navigation
' and wait routines pump messages with Application.DoEvents so the control can load on the calling
' UI thread. The element finders scan the loaded HtmlDocument, and each *Wait variant polls its
' finder every 100 ms until a time limit. WebBrowser_GetModeIE must run first: it sets ModeIE,
' which WebBrowser_SetDocumentModeForWebBrowserComponent reads to choose registry values, and it
' sets UserAgent, which DownLoadWithUserAgent sends. InitMyWeb stores the proxy and user agent
' that DownLoadBinaryFile and DownLoadText apply to every request.
Imports System.Net
Imports System.IO
Imports System.Text
Imports Microsoft.Win32
Imports System.Threading

Module MyWeb
	''' <summary>
	''' Milliseconds. This is the default limit for the TagAlt, InputByVal, InputByTitle and TagSrc
	''' waits; the name and id waits default to 10000.
	''' </summary>
	Const LIMIT_DEFAULT_TIMEOUT As Integer = 30000
	Const SIZE_RECV_BUFFER As Integer = 4096

	''' <summary>
	''' An empty string means requests go out without an explicit proxy. It is set only through
	''' InitMyWeb.
	''' </summary>
	Private AssignProxy As String = ""
	''' <summary>
	''' Returned by GetUserAgent when a caller passes "Default", so an empty value means no
	''' User-Agent header is sent.
	''' </summary>
	Private AssignUserAgent As String = ""

	''' <summary>
	''' Major browser version set by WebBrowser_GetModeIE. It stays 0 until then, and 0 falls into
	''' the Case Else branches that pick version 8 values.
	''' </summary>
	Public ModeIE As Integer
	''' <summary>
	''' Holds the FEATURE_BROWSER_EMULATION value last read, or the value written when the registry
	''' was updated.
	''' </summary>
	Public ModeIE_BrowserEmulation As Integer
	Public ModeIE_DocumentCompatibleMode As Integer

	''' <summary>
	''' Built by WebBrowser_GetModeIE and stays Nothing until it has run.
	''' </summary>
	Public UserAgent As String

	Public DefaultWaitTime As Long

	''' <summary>
	''' Nothing leaves a setting unchanged, while an empty string clears it. For example,
	''' InitMyWeb(Nothing, "X") keeps the proxy and replaces only the user agent.
	''' </summary>
	Public Sub InitMyWeb(Optional ByVal Pr As String = Nothing, Optional ByVal Ua As String = Nothing)
		If Not IsNothing(Pr) Then AssignProxy = Pr
		If Not IsNothing(Ua) Then AssignUserAgent = Ua
	End Sub

	''' <summary>
	''' An empty address is ignored. Navigate returns before the page has loaded, so callers
	''' normally follow this with WebBrowser_Wait or one of the URL waits.
	''' </summary>
	Public Sub PageNavigate(ByVal Obj As System.Windows.Forms.WebBrowser, ByVal PageAdrs As String)
		If PageAdrs = "" Then Exit Sub

		Obj.Visible = False
		Obj.Navigate(PageAdrs)
		Obj.Visible = True
	End Sub

	'// WebBrowser
	Public Sub WebBrowser_InitDefault(ByVal Obj As System.Windows.Forms.WebBrowser, ByVal FlgSilent As Boolean)
		With Obj
			.AllowWebBrowserDrop = False
			.ScriptErrorsSuppressed = FlgSilent
		End With
	End Sub

	''' <summary>
	''' Waits in three stages: until the control stops being busy, until ReadyState reaches
	''' Complete, and until Document is non-null. It then returns the body's inner HTML. None of the
	''' loops has a time limit, so the call blocks until the page finishes loading.
	''' </summary>
	Public Function WebBrowser_Wait(ByVal cWeb As System.Windows.Forms.WebBrowser) As String
		While cWeb.IsBusy
			Application.DoEvents()
		End While

		While cWeb.ReadyState <> System.Windows.Forms.WebBrowserReadyState.Complete
			Application.DoEvents()
			' Sleeping briefly between DoEvents calls keeps this loop from spinning a core at full
			' load while the page finishes.
			Threading.Thread.Sleep(1)
		End While

		Dim doc As System.Windows.Forms.HtmlDocument = Nothing
		While True
			doc = cWeb.Document
			If doc IsNot Nothing Then Exit While
			Application.DoEvents()
		End While
		Return doc.Body.InnerHtml
	End Function

	''' <summary>
	''' Returns once the URL differs from Bef or TimeOutLimit milliseconds have passed, without
	''' saying which happened, so callers must re-check Url themselves. For example, with a start
	''' tick of 5000 and the default limit, the loop gives up once the tick count reaches 15000.
	''' </summary>
	Public Sub WebBrowser_WaitShift(ByRef ObjIE As System.Windows.Forms.WebBrowser, ByVal Bef As String, Optional ByVal TimeOutLimit As Long = 10000)
		Dim TicOut As Long : TicOut = WindowsAPI.GetTickCount()
		Do Until ObjIE.Url.ToString <> Bef
			WaitTime(100, True, True)
			If TicOut + TimeOutLimit <= WindowsAPI.GetTickCount() Then
				Exit Do
			End If
		Loop
	End Sub

	Public Sub WebBrowser_WaitURL(ByRef ObjIE As System.Windows.Forms.WebBrowser, ByVal Url As String, Optional ByVal TimeOutLimit As Long = 10000)
		Dim TicOut As Long : TicOut = WindowsAPI.GetTickCount()
		Do Until ObjIE.Url.ToString Like Url
			WaitTime(100, True, True)
			If TicOut + TimeOutLimit <= WindowsAPI.GetTickCount() Then
				Exit Do
			End If
		Loop
	End Sub

	''' <summary>
	''' Bit flags combined with Or; for example, FULLPATH Or ONLY_UNIQUE gives 33. SORT_DOWN only
	''' reverses the order chosen by SORT_NAME or SORT_FILETYPE.
	''' </summary>
	Public Enum EnumWebLinkAbstract
		FULLPATH = 1
		SORT_NAME = 2
		SORT_FILETYPE = 4
		SORT_DOWN = 8
		WITHOUT_BOOKMARK = 16
		ONLY_UNIQUE = 32
	End Enum

	''' <summary>
	''' Scans Html for anchors opened as "&lt;a " or "&lt;A " (mixed case is not matched) and
	''' extracts each link. It then applies the FlgLnk transforms in order: full path, bookmark
	''' removal, uniqueness, wildcard filter, and finally sorting. Returns Nothing when no anchor is
	''' found or none passes the wildcard.
	''' </summary>
	Public Function WebBrowser_GetLinks(ByVal Html As String, Optional ByVal WildCard As String = "*.*", _
								Optional ByVal Base As String = "", _
								Optional ByVal FlgLnk As EnumWebLinkAbstract = 0) As String()
		Dim RawLinks() As String = Nothing, Srt() As String = Nothing
		Dim il As Integer, jl As Integer, Pos() As Integer, Attr As String, Ofst As Integer
		Dim Idx() As Integer, Wrk As String, D() As String, L As Integer, S As String
		Dim Rsl() As String = Nothing, Ret As String
		Dim FlgLmt As Boolean

		Attr = ""
		ReDim Pos(1)

		Ofst = 1
		While (Ofst < Len(Html))
			FlgLmt = True

			' Both spellings are searched, and the nearer one is used below. HtmlTagGet moves Ofst
			' past the opening tag, so the next pass starts after it.
			Pos(0) = InStr(Ofst, Html, "<a ")
			Pos(1) = InStr(Ofst, Html, "<A ")

			If Pos(0) = 0 And Pos(1) = 0 Then
				FlgLmt = False
			Else
				If Pos(1) = 0 Or (Pos(0) <> 0 And Pos(0) < Pos(1)) Then
					Ofst = Pos(0)
					Ret = HtmlTagGet(Html, Ofst, "a", Attr)
				Else
					Ofst = Pos(1)
					Ret = HtmlTagGet(Html, Ofst, "A", Attr)
				End If

				If IsNothing(Ret) Then
					FlgLmt = False
				Else
					' When L is nonzero, only the quoted href value is kept. Otherwise the whole
					' attribute text is stored as the link, so an anchor without href still
					' produces an entry.
					L = InString(1, Attr, "href="",HREF=""", 0, -1)
					If L Then
						Wrk = MidToken(1, Attr, "href=""", """")
						If Wrk <> "" Then AddStr(RawLinks, Wrk)
					Else
						If Attr <> "" Then AddStr(RawLinks, Attr)
					End If
				End If
			End If

			If FlgLmt = False Then Exit While
		End While
		If IsNothing(RawLinks) Then
			Return Rsl
		End If

		For il = 0 To UBound(RawLinks)
			' Raw HTML attributes keep "&amp;", so it is decoded before comparing links.
			Wrk = Replace(RawLinks(il), "&amp;", "&")

			If Left(Wrk, 3) = "www" Then
				Wrk = "http://" & Wrk
			End If

			'// 相対path->絶対path変換
			If (FlgLnk And EnumWebLinkAbstract.FULLPATH) = EnumWebLinkAbstract.FULLPATH Then
				If InStr(1, Wrk, "//") = 0 Then
					If InStr(1, Wrk, "../") = 0 Then
						Wrk = Base & Wrk
					Else
						S = Base
						' Each leading "../" cuts S back to its last "/", and one more level is cut
						' on the line below. When Base ends with "/", the first cut only drops that
						' slash, so N "../" climb N folders.
						Do While Left(Wrk, 3) = "../"
							S = Left(S, Math.Max(InStrRev(S, "/") - 1, 0))
							Wrk = Right(Wrk, Len(Wrk) - 3)
						Loop
						Wrk = Left(S, Math.Max(InStrRev(S, "/") - 1, 0)) & "/" & CStr(IIf(Left(Wrk, 1) <> "/", Wrk, Right(Wrk, Len(Wrk) - 1)))
					End If
				End If
			End If

			'// ブックマーク(code中の#)削除
			If (FlgLnk And EnumWebLinkAbstract.WITHOUT_BOOKMARK) = EnumWebLinkAbstract.WITHOUT_BOOKMARK Then
				' Cuts the link at the first "#", so "p.html#top" becomes "p.html". A link that
				' was only "#top" becomes an empty string and still goes on to the wildcard test.
				L = InStr(1, Wrk, "#")
				If L Then
					Wrk = Left(Wrk, L - 1)
				End If
			End If

			'// unique
			If (FlgLnk And EnumWebLinkAbstract.ONLY_UNIQUE) = EnumWebLinkAbstract.ONLY_UNIQUE Then
				' Compares against links already accepted into Srt, after the full-path and
				' bookmark transforms. So "a.html#x" and "a.html#y" collapse into one only when
				' WITHOUT_BOOKMARK is also set.
				If Not IsNothing(Srt) Then
					For jl = 0 To UBound(Srt)
						If Wrk = Srt(jl) Then
							GoTo Skip_AddAry
						End If
					Next
				End If
			End If

			'// WildCard判定
			If Wrk Like WildCard Then
				AddStr(Srt, Wrk)
			End If
Skip_AddAry:
		Next
		If IsNothing(Srt) Then
			Return Rsl
		End If

		Rsl = Srt
		' SORT_DOWN selects descending order. When SORT_FILETYPE is also set, the block below
		' rebuilds Rsl from Srt, so its order replaces this one.
		If (FlgLnk And EnumWebLinkAbstract.SORT_NAME) = EnumWebLinkAbstract.SORT_NAME Then
			Rsl = CommonSort.Sort_String(Srt, CType(IIf((FlgLnk And EnumWebLinkAbstract.SORT_DOWN) = EnumWebLinkAbstract.SORT_DOWN, SortOrder.Descending, SortOrder.Ascending), SortOrder))
		End If

		If (FlgLnk And EnumWebLinkAbstract.SORT_FILETYPE) = EnumWebLinkAbstract.SORT_FILETYPE Then
			' D holds each link's extension, including its dot, or an empty string when there is
			' none. Idx gives positions into Srt in extension order, and Rsl is filled by
			' following those positions.
			ReDim D(UBound(Srt))
			For jl = 0 To UBound(Srt)
				D(jl) = IO.Path.GetExtension(Srt(jl))
			Next
			ReDim Rsl(UBound(Srt))
			Idx = CommonSort.Get_SortString(D, CType(IIf((FlgLnk And EnumWebLinkAbstract.SORT_DOWN) = EnumWebLinkAbstract.SORT_DOWN, SortOrder.Descending, SortOrder.Ascending), SortOrder))

			For jl = 0 To UBound(Srt)
				Rsl(jl) = Srt(Idx(jl))
			Next
		End If

		Return Rsl
	End Function

	''' <summary>
	''' Returns the index within Doc.All of the first element whose TagName matches the Like pattern
	''' SerTag. It returns -1 when SerTag is empty or nothing matches.
	''' </summary>
	Public Function WebBrowser_GetItem(ByVal Obj As System.Windows.Forms.WebBrowser, Optional ByVal SerTag As String = "", _
							Optional ByVal SerDef As String = "", Optional ByVal SerTyp As String = "") As Long
		If IsRel Then On Error GoTo Err_

		Dim il As Integer
		Dim Elements As System.Windows.Forms.HtmlElementCollection
		Dim Doc As System.Windows.Forms.HtmlDocument

		With Obj
			'// ドキュメント/Tag取得
			Doc = .Document
			' The result is set to -1 before the scan so that a failed search still returns a
			' defined value.
			WebBrowser_GetItem = -1

			Elements = Doc.All
			For il = 0 To Elements.Count - 1
				'// tag名のcheck
				If SerTag <> "" Then
					If Not (Elements(il).TagName Like SerTag) Then
						GoTo Skip_FirstLoop
					End If

					WebBrowser_GetItem = il
					Exit For
				End If

Skip_FirstLoop:
			Next
		End With

Err_:
	End Function

	''' <summary>
	''' Builds UserAgent from the installed browser version. The major version falls back to 8 when
	''' it is not numeric, for example when the registry value is missing. "###" is then replaced
	''' with the Windows major.minor version, such as "6.1"; the version 11 string has no "###" and
	''' keeps its fixed text.
	''' </summary>
	Public Sub WebBrowser_GetModeIE()
		Dim Tokens() As String = Nothing
		Dim Major As Integer, Minor As Integer, PltFrm As Integer
		Dim Ver As String
		Dim I As Integer

		Ver = WebBrowser_GetVersionIE()
		Ver = GeToken(Ver, ".", 0)
		If Not IsNumeric(Ver) Then Ver = "8"

		ModeIE = CInt(Ver)

		Select Case ModeIE
			Case 6
				UserAgent = "Mozilla/4.0 (compatible; MSIE 6.0; Windows NT ###)"
			Case 7
				UserAgent = "Mozilla/4.0 (compatible; MSIE 7.0; Windows NT ###)"
			Case 8
				UserAgent = "Mozilla/4.0 (compatible; MSIE 8.0; Windows NT ###)"
			Case 9
				UserAgent = "Mozilla/5.0 (compatible; MSIE 9.0; Windows NT ###; Trident/5.0)"
			Case 10
				UserAgent = "Mozilla/5.0 (compatible; MSIE 10.0; Windows NT ###; Trident/6.0)"
			Case 11
				UserAgent = "Mozilla/5.0 (Windows NT 6.3; Trident/7.0; rv 11.0) like Gecko"
			Case Else
				UserAgent = "Mozilla/4.0 (compatible; MSIE 8.0; Windows NT ###)"
		End Select

		Windows_GetVersion(PltFrm, Major, Minor)
		UserAgent = Replace(UserAgent, "###", CStr(Major) & "." & CStr(Minor))

		' &H80000002 is HKEY_LOCAL_MACHINE. Tokens from both Post Platform keys are appended in
		' turn. For example, tokens A and B turn "...; Trident/5.0)" into "...; Trident/5.0; A;
		' B)", because Replace acts on every ")" and each template has exactly one.
		For I = 0 To 1
			If I = 0 Then
				Tokens = Registry_GetKeyList(&H80000002, _
											"SOFTWARE\Microsoft\Windows\CurrentVersion\Internet Settings\User Agent\Post Platform")
			End If

			If I = 1 Then
				Tokens = Registry_GetKeyList(&H80000002, _
										"SOFTWARE\Microsoft\Windows\CurrentVersion\Internet Settings\5.0\User Agent\Post Platform")
			End If

			If Not IsNothing(Tokens) Then
				UserAgent = Replace(UserAgent, ")", "; " & Join(Tokens, "; ") & ")")
			End If
		Next
	End Sub

	''' <summary>
	''' Prefers svcVersion and falls back to Version, because only one of the two may be present.
	''' Returns an empty string when neither value is found.
	''' </summary>
	Public Function WebBrowser_GetVersionIE() As String
		Const PTH_IE As String = "Software\Microsoft\Internet Explorer"
		Dim Ver As String

		Ver = RegistryGet_SZ(&H80000002, PTH_IE, "svcVersion", False)
		If Ver = "" Then
			Ver = RegistryGet_SZ(&H80000002, PTH_IE, "Version", False)
		End If

		WebBrowser_GetVersionIE = Ver
	End Function

	''' <summary>
	''' Reads the emulation and document-mode DWORDs stored for ExeNam under HKEY_CURRENT_USER
	''' (&amp;H80000001, the same hive written through Registry.CurrentUser). Each target is ModeIE
	''' times 1000 or 10000, capped by MaxBM or MaxDM, and is written only when FlgWrt is set and
	''' the stored value differs. For example, ModeIE 11 with MaxBM 9 gives 9000.
	''' </summary>
	Public Sub WebBrowser_SetDocumentModeForWebBrowserComponent(ByRef ExeNam As String, ByVal FlgWrt As Boolean, _
																			ByVal MaxBM As Integer, ByVal MaxDM As Integer)
		Dim Bm As Integer, Dv As Integer, Dk As RegistryKey
		Const KeyBm As String = "Software\Microsoft\Internet Explorer\Main\FeatureControl\FEATURE_BROWSER_EMULATION"

		'// Read
		Bm = RegistryGet_DWORD(&H80000001, KeyBm, ExeNam, False)
		ModeIE_BrowserEmulation = Bm

		Select Case ModeIE
			Case 7 : Dv = 7000
			Case 8 : Dv = 8000
			Case 9 : Dv = 9000
			Case 10 : Dv = 10000
			Case 11 : Dv = 11000
			Case Else : Dv = 8000
		End Select
		Dv = Math.Min(MaxBM * 1000, Dv)

		If Bm <> Dv And FlgWrt Then
			' CreateSubKey opens the key when it already exists, so this works both on first run
			' and when only the value needs replacing.
			Dk = Registry.CurrentUser.CreateSubKey(KeyBm, RegistryKeyPermissionCheck.ReadWriteSubTree)
			If Not IsNothing(Dk) Then
				Dk.SetValue(ExeNam, Dv, RegistryValueKind.DWord)
				Dk.Close()
				ModeIE_BrowserEmulation = Dv
			End If
		End If

		'// Read
		Const KeyDm As String = "Software\Microsoft\Internet Explorer\Main\FeatureControl\FEATURE_DOCUMENT_COMPATIBLE_MODE"
		Bm = RegistryGet_DWORD(&H80000001, KeyDm, ExeNam, False)
		ModeIE_DocumentCompatibleMode = Bm

		Select Case ModeIE
			Case 7 : Dv = 70000
			Case 8 : Dv = 80000
			Case 9 : Dv = 90000
			Case 10 : Dv = 100000
			Case 11 : Dv = 110000
			Case Else : Dv = 80000
		End Select
		' For example, with ModeIE 11 and MaxDM 10, Dv = Min(100000, 110000) = 100000. A MaxDM of
		' 0 would produce and write 0.
		Dv = Math.Min(MaxDM * 10000, Dv)

		If Bm <> Dv And FlgWrt Then
			Dk = Registry.CurrentUser.CreateSubKey(KeyDm, RegistryKeyPermissionCheck.ReadWriteSubTree)
			If Not IsNothing(Dk) Then
				Dk.SetValue(ExeNam, Dv, RegistryValueKind.DWord)
				Dk.Close()
				ModeIE_DocumentCompatibleMode = Dv
			End If
		End If
	End Sub

	''' <summary>
	''' Idx is zero-based among the elements whose name is Nam. Returns Nothing when fewer than
	''' Idx+1 such elements exist.
	''' </summary>
	Public Function GetElementByName(ByRef ObjDOC As System.Windows.Forms.HtmlDocument, _
									ByVal Nam As String, ByVal Idx As Integer) As System.Windows.Forms.HtmlElement
		Dim Nms As System.Windows.Forms.HtmlElementCollection

		Nms = ObjDOC.All.GetElementsByName(Nam)

		If Nms.Count <= Idx Then Return Nothing

		GetElementByName = Nms.Item(Idx)
	End Function

	''' <summary>
	''' All of the *Wait finders share this loop. The lookup runs before the time check, so at least
	''' one attempt is always made, and the limit is compared with the milliseconds elapsed since
	''' TP.
	''' </summary>
	Public Function GetElementByNameWait(ByRef ObjDOC As System.Windows.Forms.HtmlDocument, ByVal Nam As String, _
									ByVal Idx As Integer, Optional ByVal Limit As Long = 10000) As System.Windows.Forms.HtmlElement
		Dim Obj As System.Windows.Forms.HtmlElement
		Dim TP As Integer

		TP = WindowsAPI.GetTickCount()
		While True
			Obj = GetElementByName(ObjDOC, Nam, Idx)
			If Not IsNothing(Obj) Then Exit While

			If Limit < WindowsAPI.GetTickCount() - TP Then Return Nothing	 '// Time OUT

			WaitTime(100, True, True)
		End While

		GetElementByNameWait = Obj
	End Function

	''' <summary>
	''' Returns the first element named Nam whose Value attribute equals Vl exactly. Returns Nothing
	''' early when no element carries that name.
	''' </summary>
	Public Function GetElementByNameValue(ByRef ObjDOC As System.Windows.Forms.HtmlDocument, _
											ByVal Nam As String, ByVal Vl As String) As System.Windows.Forms.HtmlElement
		Dim il As Integer, Obj As System.Windows.Forms.HtmlElement

		Obj = GetElementByName(ObjDOC, Nam, 0)
		If IsNothing(Obj) Then Return Nothing

		For il = 0 To ObjDOC.All.GetElementsByName(Nam).Count - 1
			Obj = GetElementByName(ObjDOC, Nam, il)
			If Not IsNothing(Obj) Then
				If Obj.GetAttribute("Value") = Vl Then
					GetElementByNameValue = Obj
					Exit Function
				End If
			End If
		Next

		Return Nothing
	End Function

	''' <summary>
	''' Polls GetElementById, so a page that inserts the element after loading is still found within
	''' Limit milliseconds.
	''' </summary>
	Public Function GetElementByIdWait(ByRef ObjDOC As System.Windows.Forms.HtmlDocument, _
									ByVal ID As String, Optional ByVal Limit As Long = 10000) As System.Windows.Forms.HtmlElement
		Dim Obj As System.Windows.Forms.HtmlElement
		Dim TP As Integer

		TP = WindowsAPI.GetTickCount()
		While True
			Obj = ObjDOC.GetElementById(ID)
			If Not IsNothing(Obj) Then Exit While

			If Limit < WindowsAPI.GetTickCount() - TP Then Return Nothing	 '// Time OUT

			WaitTime(100, True, True)
		End While

		GetElementByIdWait = Obj
	End Function

	Public Function GetElementByTagAltWait(ByRef ObjDOC As System.Windows.Forms.HtmlDocument, ByVal Tag As String, ByVal Alt As String, _
										Optional ByVal Limit As Long = LIMIT_DEFAULT_TIMEOUT) As System.Windows.Forms.HtmlElement
		Dim Obj As System.Windows.Forms.HtmlElement
		Dim TP As Integer

		TP = WindowsAPI.GetTickCount()
		While True
			Obj = GetElementByTagAlt(ObjDOC, Tag, Alt)
			If Not IsNothing(Obj) Then Exit While

			If Limit < WindowsAPI.GetTickCount() - TP Then Return Nothing	 '// Time OUT

			WaitTime(100, True, True)
		End While

		GetElementByTagAltWait = Obj
	End Function

	''' <summary>
	''' Requires TagName and the Alt attribute to be exactly equal, not pattern-matched, unlike the
	''' input finders below.
	''' </summary>
	Public Function GetElementByTagAlt(ByRef ObjDOC As System.Windows.Forms.HtmlDocument, ByVal Tag As String, ByVal Alt As String) As System.Windows.Forms.HtmlElement
		Dim Obj As System.Windows.Forms.HtmlElement, il As Integer

		For il = 0 To ObjDOC.All.Count - 1
			Obj = ObjDOC.All.Item(il)

			If Obj.TagName = Tag AndAlso Obj.GetAttribute("Alt") = Alt Then
				Return Obj
			End If
		Next

		Return Nothing
	End Function

	Public Function GetInputElementByValWait(ByRef ObjDOC As System.Windows.Forms.HtmlDocument, ByVal Vle As String, _
								Optional ByVal Limit As Long = LIMIT_DEFAULT_TIMEOUT) As System.Windows.Forms.HtmlElement
		Dim Obj As System.Windows.Forms.HtmlElement
		Dim TP As Integer

		TP = WindowsAPI.GetTickCount()
		While True
			Obj = GetInputElementByVal(ObjDOC, Vle)
			If Not IsNothing(Obj) Then Exit While

			If Limit < WindowsAPI.GetTickCount() - TP Then Return Nothing	 '// Time OUT

			WaitTime(100, True, True)
		End While

		GetInputElementByValWait = Obj
	End Function

	'//"INPUT"
	Public Function GetInputElementByVal(ByRef ObjDOC As System.Windows.Forms.HtmlDocument, ByVal Vle As String) As System.Windows.Forms.HtmlElement
		Dim Obj As System.Windows.Forms.HtmlElement, il As Integer

		For il = 0 To ObjDOC.All.Count - 1
			Obj = ObjDOC.All.Item(il)

			If StrConv(Obj.TagName, VbStrConv.Uppercase) = "INPUT" AndAlso _
				Obj.GetAttribute("Value") Like Vle Then
				Return Obj
			End If
		Next

		Return Nothing
	End Function

	'//"INPUT"
	Public Function GetInputElementByTabIndex(ByRef ObjDOC As System.Windows.Forms.HtmlDocument, ByVal Idx As Long) As System.Windows.Forms.HtmlElement
		Dim Obj As System.Windows.Forms.HtmlElement, il As Integer

		For il = 0 To ObjDOC.All.Count - 1
			Obj = ObjDOC.All.Item(il)

			If StrConv(Obj.TagName, VbStrConv.Uppercase) = "INPUT" AndAlso _
				Obj.TabIndex = Idx Then
				Return Obj
			End If
		Next

		Return Nothing
	End Function

	'//"INPUT"
	Public Function GetInputElementByTitleWait(ByRef ObjDOC As System.Windows.Forms.HtmlDocument, ByVal Tit As String, _
									Optional ByVal Limit As Long = LIMIT_DEFAULT_TIMEOUT) As System.Windows.Forms.HtmlElement
		Dim Obj As System.Windows.Forms.HtmlElement
		Dim TP As Integer

		TP = WindowsAPI.GetTickCount()
		While True
			Obj = GetInputElementByTitle(ObjDOC, Tit)
			If Not IsNothing(Obj) Then Exit While

			If Limit < WindowsAPI.GetTickCount() - TP Then Return Nothing	 '// Time OUT

			WaitTime(100, True, True)
		End While

		GetInputElementByTitleWait = Obj
	End Function

	'//"INPUT"
	Public Function GetInputElementByTitle(ByRef ObjDOC As System.Windows.Forms.HtmlDocument, ByVal Vle As String) As System.Windows.Forms.HtmlElement
		Dim Obj As System.Windows.Forms.HtmlElement, il As Integer

		For il = 0 To ObjDOC.All.Count - 1
			Obj = ObjDOC.All.Item(il)

			If StrConv(Obj.TagName, VbStrConv.Uppercase) = "INPUT" AndAlso _
				Obj.GetAttribute("Title") Like Vle Then
				Return Obj
			End If
		Next

		Return Nothing
	End Function

	Public Function GetElementByTagSrcWait(ByRef ObjDOC As System.Windows.Forms.HtmlDocument, ByVal Src As String, _
									Optional ByVal Limit As Long = LIMIT_DEFAULT_TIMEOUT) As System.Windows.Forms.HtmlElement
		Dim Obj As System.Windows.Forms.HtmlElement
		Dim TP As Integer

		TP = WindowsAPI.GetTickCount()
		While True
			Obj = GetElementByTagSrc(ObjDOC, Src)
			If Not IsNothing(Obj) Then Exit While

			If Limit < WindowsAPI.GetTickCount() - TP Then Return Nothing	 '// Time OUT

			WaitTime(100, True, True)
		End While

		GetElementByTagSrcWait = Obj
	End Function

	''' <summary>
	''' Searches only the Images collection, matching the Src attribute against a Like pattern such
	''' as "*logo.png".
	''' </summary>
	Public Function GetElementByTagSrc(ByRef ObjDOC As System.Windows.Forms.HtmlDocument, ByVal Src As String) As System.Windows.Forms.HtmlElement
		Dim Obj As System.Windows.Forms.HtmlElement, il As Integer

		For il = 0 To ObjDOC.Images.Count - 1
			Obj = ObjDOC.Images.Item(il)
			If Obj.GetAttribute("Src") Like Src Then Return Obj
		Next

		Return Nothing
	End Function

	''' <summary>
	''' Idx counts only elements whose TagName equals Tag, starting at 0, so Idx 2 returns the third
	''' such element in document order.
	''' </summary>
	Public Function GetElementByTagIndex(ByRef ObjDOC As System.Windows.Forms.HtmlDocument, ByVal Tag As String, ByVal Idx As Integer) As System.Windows.Forms.HtmlElement
		Dim Obj As System.Windows.Forms.HtmlElement, il As Integer, Cnt As Integer

		For il = 0 To ObjDOC.All.Count - 1
			Obj = ObjDOC.All.Item(il)

			If Obj.TagName = Tag Then
				If Cnt = Idx Then Return Obj
				Cnt = Cnt + 1
			End If
		Next

		Return Nothing
	End Function

	''' <summary>
	''' "&amp;amp;" is decoded last so that escaped entities survive as text. For example,
	''' "&amp;amp;lt;" becomes "&amp;lt;", not "&lt;".
	''' </summary>
	Public Function Convert_HTMLSpecialChar(ByVal Txt As String) As String
		Txt = Replace(Txt, "&quot;", """")
		Txt = Replace(Txt, "&lt;", "<")
		Txt = Replace(Txt, "&gt;", ">")
		Txt = Replace(Txt, "&nbsp;", " ")
		Txt = Replace(Txt, "&#39;", "'")
		Txt = Replace(Txt, "&copy;", "(C)")
		Txt = Replace(Txt, "&amp;", "&")

		Return Txt
	End Function

	''' <summary>
	''' "&amp;" is encoded first so that the ampersands of entities added later are not escaped
	''' again. Spaces become "&amp;nbsp;" and "(C)" becomes "&amp;copy;", which
	''' Convert_HTMLSpecialChar reverses.
	''' </summary>
	Public Function Convert_HTMLSpecialCharFromNormal(ByVal Txt As String) As String
		Txt = Replace(Txt, "&", "&amp;")
		Txt = Replace(Txt, """", "&quot;")
		Txt = Replace(Txt, "<", "&lt;")
		Txt = Replace(Txt, ">", "&gt;")
		Txt = Replace(Txt, " ", "&nbsp;")
		Txt = Replace(Txt, "'", "&#39;")
		Txt = Replace(Txt, "(C)", "&copy;")

		Return Txt
	End Function

	''' <summary>
	''' Finds, from Ofst on, the first tag whose first space-separated word equals Tag and returns
	''' the text up to its matching close tag. Pull receives the attribute text after the tag name.
	''' Ofst is moved forward by reference, so a caller can keep scanning. Returns Nothing when no
	''' such tag exists or it never closes.
	''' </summary>
	Public Function HtmlTagGet(ByVal Txt As String, ByRef Ofst As Integer, ByVal Tag As String, Optional ByRef Pull As String = "") As String
		Dim Nst As Integer, Ntg As String, Cmp As String, Pos As Integer, Shift As Integer

		Pull = ""

		While True
			Pos = InStr(Ofst, Txt, "<")
			If Pos = 0 Then Return Nothing

			Ntg = Get_StrEnclose(Txt, "<", ">", 0, Pos)
			' Line feeds become spaces so that a tag name followed by a newline, as in "<a" plus a
			' line break plus "href", still splits off correctly. Tag must match the name's case
			' exactly.
			Cmp = Replace(Ntg, vbLf, " ")

			If Left(Cmp, 1) <> "/" Then
				If GeToken(Cmp, " ", 0) = Tag Then
					Tag = GeToken(Cmp, " ", 0)
					Pull = Trim(Right(Cmp, Len(Cmp) - Len(Tag)))

					' With Cmp being the text between the brackets, Shift points just past ">".
					' For "<a href=x>" at Pos 1, Len(Cmp) is 8, so Shift is 11.
					Shift = Pos + Len(Cmp) + 2
					Ofst = Shift
					Nst = 1
					Exit While
				End If
			End If

			Ofst = Pos + 1
		End While

		' Counts nesting: every "<" opens a level and every "</" closes one, except br, im and
		' "!-" comments. For "<a x><b>t</b></a>" the count goes 1, 2, 1, 0, and "<b>t</b>" is
		' returned. Any other tag that has no closing partner keeps the count above zero.
		While True
			Pos = InStr(Ofst, Txt, "<")
			If Pos = 0 Then Return Nothing

			Cmp = Mid(Txt, Pos + 1, 2)
			If Not (Cmp = "br" Or Cmp = "BR" Or _
					Cmp = "im" Or Cmp = "IM" Or Cmp = "!-") Then

				If Left(Cmp, 1) = "/" Then
					Nst = Nst - 1
				Else
					Nst = Nst + 1
				End If

				If Nst = 0 Then
					Return Mid(Txt, Shift, Pos - Shift)
				End If
			End If

			Ofst = Pos + 1
		End While
	End Function

	''' <summary>
	''' Returns the inner text of the Idx-th (zero-based) Tag element at or after Ofs, or an empty
	''' string. Ofs is advanced past each closing tag it passes, so repeated calls with Idx 0 walk
	''' through the elements one by one.
	''' </summary>
	Public Function XmlTagGet(ByVal Xml As String, ByVal Tag As String, Optional ByRef Ofs As Integer = 1, _
									Optional ByVal Idx As Integer = 0, Optional ByVal Pull As String = "") As String
		Dim P1 As Integer, P2 As Integer, ixm As Integer

		ixm = 0
		Do
			' The nearer of the "<Tag " and "<Tag>" forms after Ofs is taken.
			P1 = InStr(Ofs, Xml, "<" & Tag & " ")
			P2 = InStr(Ofs, Xml, "<" & Tag & ">")
			If P1 = 0 Or (P2 <> 0 And P2 < P1) Then
				P1 = P2
				If P1 = 0 Then Exit Do
			End If

			' Trace for "<x a=1>v</x>" with Tag "x": P2 = 7 and P1 = 4, so the attribute text is
			' "a=1" and P1 becomes 8, the "v". For "<x>v</x>", P2 = 3 is not past P1 = 4, so the
			' attribute text is empty.
			P2 = InStr(P1, Xml, ">")
			P1 = P1 + Len(Tag) + 2

			If P2 <= P1 Then
				Pull = ""
			Else
				Pull = Mid(Xml, P1, P2 - P1)
				P1 = P1 + Len(Pull) + 1
			End If

			P2 = InStr(P1, Xml, "</" & Tag & ">")
			If P2 = 0 Then Exit Do

			' Moves Ofs past "</Tag>", a span of Len(Tag)+3 characters. In the trace above, the
			' closing tag at 9 gives Ofs 13.
			Ofs = P2 + Len(Tag) + 3
			If Idx = ixm Then
				Return Mid(Xml, P1, P2 - P1)
			End If

			ixm = ixm + 1
		Loop

		Return ""
	End Function

	'//DownLoad
	Public Function DownLoad(ByVal Url As String, Optional ByVal FileName As String = "") As Byte()
		Using WC As New WebClient
			DownLoad = WC.DownloadData(Url)
			If FileName <> "" Then File.WriteAllBytes(FileName, DownLoad)
		End Using
	End Function

	''' <summary>
	''' Sends the global UserAgent, so WebBrowser_GetModeIE should have run first.
	''' </summary>
	Public Function DownLoadWithUserAgent(ByVal Url As String, Optional ByVal FileName As String = "") As Byte()
		Using WC As New WebClient
			WC.Headers.Add("User-Agent", UserAgent)
			DownLoadWithUserAgent = WC.DownloadData(Url)
			If FileName <> "" Then File.WriteAllBytes(FileName, DownLoadWithUserAgent)
		End Using
	End Function

	''' <summary>
	''' Passing an empty Ua makes GetUserAgent return an empty string, so no User-Agent is sent, not
	''' even the one set with InitMyWeb.
	''' </summary>
	Public Function DownLoadBinaryFileWithoutUserAgent(ByVal Url As String, Optional ByVal TimeOut As Integer = 100000, _
									Optional ByVal FileName As String = "", Optional ByRef ErrMes As String = "") As Byte()
		DownLoadBinaryFileWithoutUserAgent = DownLoadBinaryFile(Url, TimeOut, "", FileName, ErrMes)
	End Function

	''' <summary>
	''' TimeOut is in milliseconds. Any exception from GetResponse, including an HTTP error status,
	''' is reported through ErrMes, and Nothing is returned. A response with an empty body leaves
	''' Dat as Nothing.
	''' </summary>
	Public Function DownLoadBinaryFile(ByVal Url As String, Optional ByVal TimeOut As Integer = 100000, _
				Optional ByVal Ua As String = "Default", Optional ByVal FileName As String = "", Optional ByRef ErrMes As String = "") As Byte()
		Dim req As HttpWebRequest = CType(HttpWebRequest.Create(Url), HttpWebRequest)
		req.Timeout = TimeOut
		If AssignProxy <> "" Then req.Proxy = New WebProxy(AssignProxy)

		Ua = GetUserAgent(Ua)
		If Ua <> "" Then req.UserAgent = Ua

		Dim res As HttpWebResponse
		Try
			res = CType(req.GetResponse(), HttpWebResponse)
		Catch ex As Exception
			ErrMes = ex.Message
			Return Nothing
		End Try

		Dim rStrm As Stream = res.GetResponseStream()
		Dim Dat() As Byte = Nothing
		Dim Buf() As Byte, Sz As Integer, Rcv As Integer

		Try
			Sz = 0
			Do
				' A fresh 100 KB buffer is allocated on each pass because the previous one may
				' have been shrunk on the trim line. Read can return fewer bytes than requested,
				' so Dat grows by Rcv each time and the loop ends only when Read returns 0.
				ReDim Buf(102400 - 1)
				Rcv = rStrm.Read(Buf, 0, Buf.Length)

				If Rcv > 0 Then
					ReDim Preserve Dat(Sz + Rcv - 1)
					If Rcv <> Buf.Length Then
						ReDim Preserve Buf(Rcv - 1)
					End If
					Buf.CopyTo(Dat, Sz)
					Sz = Sz + Rcv
				End If
			Loop While (Rcv > 0)
		Catch ex As System.Net.WebException
			ErrMes = ex.Message
			Return Nothing
		Finally
			res.Close()
		End Try

		If FileName <> "" Then
			File.WriteAllBytes(FileName, Dat)
		End If

		Return Dat
	End Function

	''' <summary>
	''' Downloads synchronously. FlgCur shows the wait cursor during the call and restores the
	''' default cursor after a successful download.
	''' </summary>
	Public Function DownLoadGetTime(ByVal Url As String, Optional ByVal FileName As String = "", _
									Optional ByVal FlgCur As Boolean = False, _
									Optional ByVal TimeLimit As Long = LIMIT_DEFAULT_TIMEOUT, _
									Optional ByRef PrgTim As Long = 0) As Byte()
		Using cInet As New WebClient

			cInet.CancelAsync()

			If FlgCur Then
				Cursor.Current = Cursors.WaitCursor
			End If

			DownLoadGetTime = cInet.DownloadData(Url)
			If FileName <> "" Then File.WriteAllBytes(FileName, DownLoadGetTime)

			If IsNothing(DownLoadGetTime) Then
				Return Nothing
			End If

			If FileName <> "" Then File.WriteAllBytes(FileName, DownLoadGetTime)
			If FlgCur Then Cursor.Current = Cursors.Default
		End Using
	End Function

	''' <summary>
	''' Like DownLoadBinaryFileWithoutUserAgent, this sends no User-Agent header.
	''' </summary>
	Public Function DownLoadTextWithoutUserAgent(ByVal Url As String, ByVal Enc As System.Text.Encoding, Optional ByVal TimeOut As Integer = 100000, _
									Optional ByVal FileName As String = "", Optional ByRef ErrMes As String = "") As String
		DownLoadTextWithoutUserAgent = DownLoadText(Url, Enc, TimeOut, "", FileName, ErrMes)
	End Function

	''' <summary>
	''' Enc decodes the body. Unlike DownLoadBinaryFile, failures from GetResponse are not caught
	''' here and reach the caller; only read failures set ErrMes and return an empty string. The
	''' saved file is written with File.WriteAllText's default UTF-8, not with Enc.
	''' </summary>
	Public Function DownLoadText(ByVal Url As String, ByVal Enc As System.Text.Encoding, Optional ByVal TimeOut As Integer = 100000, _
				Optional ByVal Ua As String = "Default", Optional ByVal FileName As String = "", Optional ByRef ErrMes As String = "") As String
		Dim req As HttpWebRequest = CType(HttpWebRequest.Create(Url), HttpWebRequest)
		req.Timeout = TimeOut
		If AssignProxy <> "" Then req.Proxy = New WebProxy(AssignProxy)

		Ua = GetUserAgent(Ua)
		If Ua <> "" Then req.UserAgent = Ua

		Dim res As HttpWebResponse = CType(req.GetResponse(), HttpWebResponse)
		Dim rStrm As Stream = res.GetResponseStream()
		Dim rdr As New StreamReader(rStrm, Enc)
		Dim Src As String = ""

		Try
			Src = rdr.ReadToEnd()
		Catch ex As System.Net.WebException
			ErrMes = ex.Message
			Return ""
		Finally
			rdr.Close()
			res.Close()
		End Try

		If FileName <> "" Then
			File.WriteAllText(FileName, Src)
		End If

		Return Src
	End Function

	''' <summary>
	''' An empty string means no header is sent. "Default" maps to the InitMyWeb value, which can
	''' itself be empty. Any other string is sent as given.
	''' </summary>
	Private Function GetUserAgent(ByVal Ua As String) As String
		If Ua = "" Then Return ""
		If Ua = "Default" Then Return AssignUserAgent

		Return Ua
	End Function

End Module
