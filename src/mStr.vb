''' <summary>
''' Tokenizes, encloses, trims and classifies Japanese and ASCII text, with all positions 1-based to
''' match Mid and InStr. Get_Token is the main tokenizer. GeToken, StrExcludeEncloseX and
''' Get_StrEncloseX split text through it and then walk the resulting element array. Get_Token also
''' stores its element count in TokenNumber. GetLine, MidToken, MidTokenNext, CutToken and
''' MidTokenReplace take a ByRef offset and move it past what they consumed, so a loop of calls can
''' walk one text from front to back. Check_MojiType classifies a single character, and
''' Check_StrType, Get_StartOnMojiType and ExtractChrType build on it.
''' </summary>
Module mStr

	''' <summary>
	''' Each member is its own bit, so Check_StrType can OR per-character results and callers can
	''' test with And. HALF and FULL are unions of distinct bits, so their sums equal the ORs. MARK
	''' and OTHER belong to neither union.
	''' </summary>
	Public Enum ENUM_MOJI_TYPE '文字種
		HIRAGANA = &H1
		KATAKANA = &H2
		NUMBER = &H4
		ALPHABET_CAPITAL = &H8
		ALPHABET_SMALL = &H10
		HALF_NUMBER = &H20
		HALF_ALPHABET_CAPITAL = &H40
		HALF_ALPHABET_SMALL = &H80
		HALF_KATAKANA = &H100
		HALF_OTHER = &H200
		MARK = &H400
		OTHER = &H800
		HALF = HALF_NUMBER + HALF_ALPHABET_CAPITAL + HALF_ALPHABET_SMALL + HALF_OTHER + HALF_KATAKANA
		FULL = HIRAGANA + KATAKANA + NUMBER + ALPHABET_CAPITAL + ALPHABET_SMALL
	End Enum

	'----------------------------------------------------------------------------------------------
	'  Utils_String	―　汎用－　String操作関数群
	'＜機能別＞---------
	'	Splitは使用推奨!! 'ただし半角小かなは0x8140とみなして分解される
	'	Get_TokenはSplitよりも高機能!! 例)カンマ区切りデータ
	'	ExtractChrType ‐文字種別の抽出
	'	Get_StrEnclose, Get_StrEncloseRev 区切った内部を抽出

	'	Get_Token	 -文字列の分割
	'	Splits		-文字列の分割

	'	GetLine		-ＣＳＶのデータ取得（テキスト）

	'	StrExcludeEncloseRev
	'	StrExcludeEnclose／リテラル―「指定した囲み文字内」	仕様 = !Sが継続状態 以外は、オフセットを返す
	'		Find_PairParenthesis

	'	StrCut - インライン
	'	StrErase - 文字列,で区切られたものを削除してゆく
	'	StrExcludeComment
	'	StrExcludeDblQuart
	'	StrIns- インライン
	'	Banish / Replaces

	'	MidToken		/ MidTokenNext	 -区間指定
	'	Check_StrType					-文字種別チェック(rc_chktyp)
	'	ExtractChrType					-文字種別の抽出
	'	Get_StartOnMojiType				-文字種開始位置検索
	'	CorrectNumeric
	'	CorrectSecurityCode

	'	CutToken
	'	MidTokenReplace	 -区間指定交換（一方が無い場合、全体の）
	'	ExtractChrType	 -文字種別の抽出
	'----------------------------------------------------------------------------------------------

	Public Function GeToken(ByVal St As String, Optional ByVal Dlm As String = ",", Optional ByVal Num As Integer = 0) As String
		'カンマ区切り
		Dim Tokens() As String
		' Splits with Get_Token's defaults, which trim each element and keep "(...)" runs whole.
		' "a,b" with Num 1 gives "b". An empty result gives "" and a Num past the last element
		' gives Nothing.
		Tokens = Get_Token(St, Dlm)
		If IsNothing(Tokens) Then Return ""
		If UBound(Tokens) < Num Then Return Nothing
		Return Tokens(Num)
	End Function

	Public Function Get_Token(ByVal St As String, _
								Optional ByVal Dlm As String = ",", _
								Optional ByVal FlgSdl As Boolean = False, _
								Optional ByVal FlgCon As Boolean = False, _
								Optional ByVal FlgTrm As Boolean = True, _
								Optional ByVal FlgHct As Boolean = False, _
								Optional ByVal Lump_As As String = "(", _
								Optional ByVal Lump_Bs As String = ")", _
								Optional ByRef Offset As Integer = 1) As String()
		' This is a working buffer. Elements are appended into it by index, and it is cut down to
		' the real count at the end.
		Dim St_Arr(2047) As String
		Dim I As Integer
		Dim Ix As Integer

		'Dlm:	区切り, FlgSdl:	区切り要素を分離して返す,
		'FlgCon:区切り文字も一つの要素とみなし、連続するそれは１つとみなす。
		'FlgTrm:区切り要素の前後の空白を除去する (次の区切りまでの間のものが対象)。
		'FlgHct:区切り要素の未定義の最初の要素に空文字を返す
		'Lumps: Split、 Jion などの対象外の囲み文字
		'非可変オフセット Get_Token()
		'可変オフセット Get_Token(St,Dlm,,,,,.., Offset)

		Dim FlgPrv As Boolean
		Dim Lchr As String
		Dim OpenNo As Integer

		'処理 --------------
		For Ix = 0 To Len(Dlm) - 1
			' Each character of Dlm is a delimiter on its own. If none of them occurs, the whole
			' trimmed string comes back as one element and Offset is not used.
			If InStr(St, Mid(Dlm, Ix + 1, 1)) Then GoTo Go_Token
		Next
		TokenNumber = 1
		St_Arr(0) = Trim(St)
		ReDim Preserve St_Arr(0)
		Get_Token = St_Arr
		Exit Function
		'========== メインループ ECHO===
Go_Token:
		' This fast path runs only for a one-character Dlm with both lump strings empty. The
		' default "(" and ")" lumps therefore send ordinary calls to the general scanner below.
		If Len(Dlm) = 1 And Lump_As & Lump_Bs = "" Then		'ただの区切リ文字列
			'-------------------------------------------------------------
			I = 0
			Do
				If InStr(1, St, Dlm) Then		'区切り文字があれば
					' Tokens here are always trimmed, whatever FlgTrm says.
					St_Arr(I) = Trim(Left(St, InStr(1, St, Dlm) - 1))	'区切られた前の文字列
					St = Right(St, Len(St) - InStr(1, St, Dlm))	'残りの文字列
					If FlgSdl Then I = I + 1 : St_Arr(I) = Dlm	'区切り文字人れ
					' Runs of delimiters are swallowed, so on this path "a,,b" gives "a" and "b"
					' with no empty field.
					Do While Left(St, 1) = Dlm		'区切り文字があれば
						St = Right(St, Len(St) - 1)	'カット
					Loop
				Else
					St_Arr(I) = Trim(St) : Exit Do	'残り（次に区切りがない）
				End If
				I = I + 1		'配列インクリメント
			Loop Until I > UBound(St_Arr)	'配列次元調査 OVER（カバー範囲外）

		Else	 '-----------------------------------------------------

			' The general path scans one character at a time from Offset. Each delimiter character
			' becomes an element of its own, and the flag handling after the loop removes, blanks
			' or merges those elements.
			Dim LumpDepth As Long
			Dim CloseNo As Integer
			Dim LumpOpen As String
			Dim LumpClose As String

			Dim NowOfst As Integer
			NowOfst = Offset

			'初期化

			I = -1	'配列-1初期化
			' The starting state looks at the first character of St, even when Offset starts the
			' scan later.
			If InStr(1, Dlm, Left(St, 1)) Then FlgPrv = True Else FlgPrv = False	'状態初期化
			Do While NowOfst <= Len(St)
				Lchr = Mid(St, NowOfst, 1)
				' Lump_As and Lump_Bs pair up by position, so the n-th opener is closed by the
				' n-th character of Lump_Bs.
				OpenNo = InStr(1, Lump_As, Mid(St, NowOfst, 1))
				If OpenNo Then
					LumpDepth = LumpDepth + 1
					LumpOpen = Mid(Lump_As, OpenNo, 1)
					LumpClose = Mid(Lump_Bs, OpenNo, 1)
					' If the opener is not itself a delimiter, or the lumps are nested, the whole
					' enclosed run is copied into the current element without splitting. A pair
					' that uses the same character to open and close, such as a quote, drops the
					' depth straight to 0 on the close.
					If InStr(1, Dlm, LumpOpen) = 0 Or 1 < LumpDepth Then	' 囲み文字 終了条件
						If FlgPrv = True Then I = I + 1 : FlgPrv = False	' 連続区切りの時、1つとみなす
						If I < 0 Then I = 0		 ' 1つ目に区切りがあった場合
						St_Arr(I) = St_Arr(I) & Lchr
						NowOfst = NowOfst + 1
						Do While NowOfst <= Len(St)
							Lchr = Mid(St, NowOfst, 1)
							If Lchr = LumpOpen Then LumpDepth = LumpDepth + 1
							If Lchr = LumpClose Then LumpDepth = IIf(LumpOpen = LumpClose, 0, LumpDepth - 1)
							St_Arr(I) = St_Arr(I) & Lchr
							' The copy stops when the depth returns to 0. If the opener is also a
							' delimiter, it stops once the depth is 1 or less.
							If (InStr(1, Dlm, LumpOpen) <> 0 And LumpDepth <= 1) Or LumpDepth = 0 Then Exit Do
							NowOfst = NowOfst + 1
						Loop
						' This jump skips the delimiter handling below, so the closing character
						' is not examined again.
						GoTo Go_Token1
					End If
				End If
				'-----------------------------------------
				'2007/01/22 '
				CloseNo = InStr(1, Lump_Bs, Mid(St, NowOfst, 1))
				If CloseNo Then LumpDepth = LumpDepth - 1

				' 状態明細 要素区切り文字|連続区切り文字|次区切り有状態|要素連結処理色々 ----------------
				If InStr(1, Dlm, Lchr) Then	'区切り検出
					I = I + 1
					FlgPrv = True		'区切り設定
				End If
				If (FlgPrv = True And InStr(1, Dlm, Lchr) = 0) Then 	'区切りを読んでいる間
					I = I + 1
					FlgPrv = False
				End If
				' 状態明細 要素区切り文字|連続区切り文字|次区切り有状態|要素連結処理色々 ----------------
				If I < 0 Then I = 0		 ' 1つ目に区切りがあった場合
				St_Arr(I) = St_Arr(I) & Lchr

Go_Token1:
				NowOfst = NowOfst + 1

			Loop
			If FlgSdl = False Then		'区切れ要素を抽出しない場合
				' With FlgCon, every delimiter element goes to DelStr, so delimiter runs add no
				' empty fields.
				If FlgCon Then			'区切り要素連結の場合
					For Ix = I To 0 Step -1
						If InStr(1, Dlm, St_Arr(Ix)) Then
							CommonArr.DelStr(St_Arr, Ix)
							I = I - 1
						End If
					Next
				Else
					' Without FlgCon, a delimiter that follows another delimiter becomes "", so
					' the empty field survives. A delimiter that follows a value goes to DelStr
					' and the count drops. For "a,,b" the array becomes "a", the index-1 comma
					' handed to DelStr, "" and "b", leaving I = 2.
					For Ix = I To 0 Step -1		'区切れ要素を抽出する（要素ではなし）
						If InStr(1, Dlm, St_Arr(Ix)) Then
							' A leading delimiter becomes an empty first field only with FlgHct.
							' Otherwise it is handed to DelStr.
							If Ix = 0 Then
								If FlgHct = True Then
									St_Arr(Ix) = ""
								Else
									CommonArr.DelStr(St_Arr, 0)
									I = I - 1
								End If
							Else
								If InStr(1, Dlm, St_Arr(Ix - 1)) Then 		'また区切り区切り...
									St_Arr(Ix) = ""
								Else
									CommonArr.DelStr(St_Arr, Ix)
									I = I - 1
								End If
							End If
						End If
					Next
				End If
			Else		'																					区切れ要素を抽出する
				' With both FlgSdl and FlgCon, a run of delimiter elements is concatenated into
				' its first one, so ",," stays as one element. Ix is stepped back so that the
				' element shifted into the slot is examined.
				If FlgCon Then
					Dim StrPos As Integer
					StrPos = -1
					For Ix = 0 To I			'ループ
						If UBound(St_Arr) < Ix Then Exit For
						If InStr(1, Dlm, St_Arr(Ix)) Then
							If StrPos <> -1 Then
								St_Arr(Ix - 1) = St_Arr(Ix - 1) & St_Arr(Ix)		'結合要素へジョイン
								CommonArr.DelStr(St_Arr, Ix)
								Ix = Ix - 1
								I = I - 1
							Else
								StrPos = Ix		'区切り先頭位置 = ものの位置
							End If
						Else
							StrPos = -1
						End If
					Next
				End If
			End If

		End If

		TokenNumber = I + 1

		If 0 < TokenNumber Then
			ReDim Preserve St_Arr(TokenNumber - 1)
			' FlgTrm defaults to True. StrExcludeEncloseX and Get_StrEncloseX pass False so that
			' spaces survive their Join.
			If FlgTrm Then
				For Ix = 0 To UBound(St_Arr)
					St_Arr(Ix) = Trim(St_Arr(Ix))
				Next
			End If
		Else
			St_Arr = Nothing
		End If

		Get_Token = St_Arr

	End Function

	''' <summary>
	''' Splits once per delimiter character, each pass re-splitting the pieces of the previous pass.
	''' Empty pieces are skipped on the next pass. "a,b;c" with ",;" gives "a", "b;c" and then "a",
	''' "b", "c". St is not changed.
	''' </summary>
	Public Function Splits(ByRef St As String, Optional ByVal Dlm As String = ",") As String()
		'---------------------------------------------------------------------
		'【概要】	区切り要素を分離してリストに追加する
		' 
		'【引数】	St：~	　分割したい文字列
		'　 　 　	Dlm：~	区切り文字列
		' 
		'【返却】	分解リスト文字列配列
		'【制限】	処理内容：~Splitでは'0x815C'し、Transnotationは『０』となるが、半角小かな『ｯ』は『0x8140』
		' 
		'---------------------------------------------------------------------
		Dim I, J, CurrOffset, K As Integer
		Dim Sv_Arr() As String = Nothing
		Dim Sp_Arr() As String

		' An empty input gives Nothing rather than an empty array.
		If St = "" Then Return Nothing

		Dim St_Arr(0) As String
		St_Arr(0) = St
		For I = 0 To Len(Dlm) - 1
			CurrOffset = 0
			For J = 0 To UBound(St_Arr)
				If St_Arr(J) <> "" Then
					' CurrOffset is where this piece's parts start in Sv_Arr, and Sv_Arr grows to
					' hold them.
					Sp_Arr = Split(St_Arr(J), Mid(Dlm, I + 1, 1))
					ReDim Preserve Sv_Arr(CurrOffset + UBound(Sp_Arr))
					For K = 0 To UBound(Sp_Arr)
						Sv_Arr(CurrOffset + K) = Sp_Arr(K)
					Next
					CurrOffset = UBound(Sv_Arr) + 1
				End If
			Next
			St_Arr = Sv_Arr
		Next
		Return St_Arr
	End Function

	''' <summary>
	''' Appends Dlm after each value and then drops one trailing character if it equals Dlm, so
	''' {1,2} gives "1,2" and an empty array gives "".
	''' </summary>
	Public Function JoinInt(ByVal List() As Integer, Optional ByVal Dlm As String = ",") As String
		If IsNothing(List) Then Return Nothing
		Dim Jst As String
		Dim I As Integer

		Jst = ""
		For I = 0 To UBound(List)
			Jst = Jst & List(I) & Dlm
		Next

		If Right(Jst, 1) = Dlm Then
			Jst = Left(Jst, Len(Jst) - 1)
		End If

		JoinInt = Jst

	End Function

	''' <summary>
	''' This works like JoinInt but for Long values.
	''' </summary>
	Public Function JoinLng(ByVal List() As Long, Optional ByVal Dlm As String = ",") As String
		If IsNothing(List) Then Return Nothing
		Dim Jst As String
		Dim I As Integer

		Jst = ""
		For I = 0 To UBound(List)
			Jst = Jst & List(I) & Dlm
		Next

		If Right(Jst, 1) = Dlm Then
			Jst = Left(Jst, Len(Jst) - 1)
		End If

		JoinLng = Jst

	End Function

	Public Function SplitInt(ByVal Txt As String, Optional ByVal Dlm As String = ",") As Integer()
		Dim I As Integer
		Dim Rc() As Integer
		Dim St_Arr() As String = Split(Txt, Dlm)
		If IsNothing(St_Arr) Then Return Nothing
		ReDim Rc(UBound(St_Arr))
		For I = 0 To UBound(Rc)
			' Each piece is converted to Integer implicitly, so a piece that is not numeric throws
			' InvalidCastException.
			Rc(I) = St_Arr(I)
		Next
		Return Rc
	End Function

	Public Function RemoveNotNumeric(ByVal Txt As String) As String
		Dim chr As String
		Dim Work As String
		Dim I As Integer

		Work = ""
		For I = 0 To Len(Txt) - 1
			chr = Mid(Txt, I + 1, 1)
			' Digits, "." and "," are kept. A sign is kept only while nothing has been kept yet,
			' so "-¥1,200円" gives "-1,200" and "a-5" gives "-5".
			If InStr(1, "0123456789.,", chr) Then		'数字
				Work = Work & chr
			ElseIf InStr(1, "+-", chr) <> 0 And Len(Work) = 0 Then	'数字は符号付き
				Work = Work & chr
			End If
		Next

		RemoveNotNumeric = Work

	End Function

	''' <summary>
	''' Forward use: the text from Ofst up to the next LfCode is returned trimmed, and Ofst moves
	''' past the terminator. For "ab" &amp; vbCrLf &amp; "cd", Ofst 1 gives "ab" and Ofst 5, then
	''' "cd" and Ofst 9, then "".
	''' </summary>
	Public Function GetLine(ByVal Txt As String, ByRef Ofst As Integer, Optional ByVal FlgBak As Boolean = False, Optional ByVal LfCode As String = vbCrLf) As String
		'----------------------------------------------------------------------
		'【概要】	改行コードを考慮されたオフセットの次行を取得する
		'【引数】	String	Txt：テキスト
		'	Integer	Ofst (r/w)：検索開始オフセット／検索後末尾改行子オフセット位置
		'	Boolean	FlgBak：True 開始位置の前行先頭を検索し、次行を返す／False 順行で次行を返す
		'	String	LfCode：改行コード
		'【返却】	String	取得行
		'-----------------------------------------------------------------------
		Dim Top, Pos As Integer

		If FlgBak = True Then
			Select Case LfCode
				Case vbCrLf
					' Searches the reversed text, so the hit is the last LF before Ofst; it is
					' mapped back to the forward position just after it.
					Top = Len(Txt) - InStr(Len(Txt) - Ofst + 1, StrReverse(Txt), vbLf) + 2
				' With vbLf only, the same reverse search finds the start of the line that
				' contains Ofst.
				Case vbLf
					Top = Len(Txt) - InStr(Len(Txt) - Ofst + 1, StrReverse(Txt), vbLf) + 2
				Case Else
					Top = Ofst
			End Select
			' If no earlier LF exists, InStr returns 0 and Top is Len + 2, which exceeds Ofst, so
			' the read restarts at 1.
			If Top <= Ofst Then
				Ofst = Top
			Else
				Ofst = 1
			End If

		End If

		If Ofst > Len(Txt) Then Return ""
		Pos = InStr(Ofst, Txt, LfCode)
		If Pos = 0 Then
			GetLine = Right(Txt, Len(Txt) - Ofst + 1)
		Else
			GetLine = Mid(Txt, Ofst, Pos - Ofst)
		End If
		' Ofst is advanced by the untrimmed length, so surrounding spaces do not shift the next
		' read.
		Ofst = Ofst + Len(GetLine) + Len(LfCode)
		Return Trim(GetLine)

	End Function

	''' <summary>
	''' Nothing gives "" instead of failing on .Trim.
	''' </summary>
	Public Function Get_Trim(ByVal St As String) As String

		If IsNothing(St) Then Return ""
		Return St.Trim

	End Function

	Public Function StrExcludeComment(ByVal St As String, Optional ByVal FlgOsd As Boolean = False, Optional ByVal FlgCpp As Boolean = True, Optional ByRef Remain As Long = 0) As String
		Dim Pos As Integer
		Dim Pos1 As Integer
		Dim Pos2 As Integer

		' Everything from the first "//" on is dropped, wherever it appears in the line.
		If FlgCpp Then
			Pos = InStr(1, St, "//")
			If Pos Then
				St = Left(St, Pos - 1)
			End If
		End If

		Pos = 1
		' Each pass searches again from position 1, because StrCut shifts the text.
		Do
			Pos1 = InStr(Pos, St, "/*")
			Pos2 = InStr(Pos, St, "*/")
			If Pos1 = 0 And Pos2 = 0 Then Exit Do
			If Pos1 <> 0 And Pos2 <> 0 And Pos1 < Pos2 Then
				St = StrCut(St, Pos1, Pos2 + 1)
			ElseIf FlgOsd = False Then
				Exit Do
			End If
			If FlgOsd = True Then
				'閉鎖未終了
				If Pos1 = 0 And Pos2 <> 0 Or Pos1 <> 0 And Pos2 <> 0 And Pos2 < Pos1 Then
					St = StrCut(St, 1, Pos2 + 1)
					Pos1 = InStr(1, St, "/*")
					Remain = Remain + 1
				End If
				'開始未終了
				If Pos1 <> 0 And Pos2 = 0 Or Pos1 <> 0 And Pos2 <> 0 And Pos2 < Pos1 Then
					' Without a Final argument, StrCut removes from the opener to the end of the
					' line.
					St = StrCut(St, Pos1)
					Remain = Remain - 1
				End If
			End If
		Loop

		StrExcludeComment = St
	End Function

	''' <summary>
	''' Text is unquoted only when it both starts and ends with a quote character. Anything else
	''' comes back unchanged.
	''' </summary>
	Public Function StrExcludeDblQuart(ByVal St As String) As String

		If St = "" Then Return ""
		If Left(St, 1) <> """" Or Right(St, 1) <> """" Then Return St

		' Doubled quotes are collapsed before the outer quotes are stripped, so the quoted text
		' a""b (outer quotes included) becomes a"b.
		St = Replace(St, """""", """")
		If Left(St, 1) = """" Then St = Right(St, Len(St) - 1)
		If Right(St, 1) = """" Then St = Left(St, Len(St) - 1)

		Return St

	End Function

	''' <summary>
	''' Removes the Num-th (0-based) Side_A...Side_B pair, markers included, or every pair when Num
	''' is -1. Text before Ofst is kept as it is. For "a（b）c（d）e" with Num 1, the first pair is
	''' copied with its close, then only "c" before the second opener, then "e", giving "a（b）ce".
	''' </summary>
	Public Function StrExcludeEnclose(ByVal St As String, Optional ByVal Side_A As String = "（", Optional ByVal Side_B As String = "）", Optional ByVal Num As Integer = -1, Optional ByVal Ofst As Integer = 1) As String
		Dim Rc As String
		Dim P1, P2, Ln As Integer

		Dim Cnt As Integer = 0

		' The prefix before the starting offset is copied as it is and never searched.
		Rc = Left(St, Ofst - 1)
		Ln = Len(Side_B)
		Do While Ofst <= Len(St)
			P1 = InStr(Ofst, St, Side_A)
			If P1 = 0 Then
				Rc = Rc & Right(St, Len(St) - (Ofst - 1))
				Exit Do
			Else
				P2 = InStr(P1 + 1, St, Side_B)
				If P2 = 0 Then
					'終了文字がなく、開始文字対象の場合
					If Cnt = Num Or Num = -1 Then
						Rc = Rc & Mid(St, Ofst, P1 - Ofst)
						Exit Do
					Else
						'終了文字がなく、除外対象でない時
						Rc = Rc & Right(St, Len(St) - (Ofst - 1))
						Exit Do
					End If
				Else
					If Cnt <> Num And Num <> -1 Then
						'除外対象でない時 ) を含める
						Rc = Rc & Mid(St, Ofst, P2 - Ofst + 1)
					Else
						'開始文字まで
						Rc = Rc & Mid(St, Ofst, P1 - Ofst)
					End If
				End If
			End If
			Cnt = Cnt + 1
			' The scan resumes after the closer. Ln allows a Side_B longer than one character.
			Ofst = P2 + Ln
		Loop

		StrExcludeEnclose = Rc

	End Function

	''' <summary>
	''' Splits with Side_A and Side_B as separate elements and lump runs kept whole. It then blanks
	''' every element from the latest opener through the matching closer before joining the rest
	''' back together.
	''' </summary>
	Public Function StrExcludeEncloseX(ByVal St As String, Optional ByVal Side_A As String = "（", Optional ByVal Side_B As String = "）", Optional ByVal Num As Integer = -1, Optional ByVal Ofst As Integer = 1, Optional ByVal Lump_A As String = "（", Optional ByVal Lump_B As String = "）") As String
		'囲った文字以外を返す（何度も巡回する仕様なのでオフセットは共通化してない）
		Dim Rc, I, BasPos As Integer
		Dim StrAry() As String
		' FlgSdl = True keeps the markers as elements, and FlgTrm = False keeps the spacing.
		StrAry = Get_Token(St, Side_A & Side_B, True, False, False, False, Lump_A, Lump_B, Ofst)
		Ofst = 1
		Do While Ofst <= UBound(StrAry)
			' BasPos always holds the most recent opener, so a nested pair blanks from the inner
			' opener.
			If StrAry(Ofst) = Side_A Then BasPos = Ofst
			If StrAry(Ofst) = Side_B Then
				If Rc = Num Or Num = -1 Then
					For I = BasPos To Ofst
						StrAry(I) = ""
					Next
				End If
				Rc = Rc + 1
			End If
			Ofst = Ofst + 1
		Loop
		Return Join(StrAry, "")
	End Function

	''' <summary>
	''' The text is reversed so that Num counts pairs from the right. For "a（b）c（d）e" with Num 0,
	''' the last pair is removed, giving "a（b）ce".
	''' </summary>
	Public Function StrExcludeEncloseRev(ByVal St As String, Optional ByVal Side_A As String = "（", Optional ByVal Side_B As String = "）", Optional ByVal Num As Integer = -1) As String
		Dim Rc As String
		Dim I, P1, P2 As Integer
		Dim Cnt As Integer

		Rc = ""
		I = 1
		' In the reversed text the closer comes first, so Side_B is searched for before Side_A.
		St = StrReverse(St)

		Do While I <= Len(St)
			P1 = InStr(I, St, Side_B)
			If P1 = 0 Then
				Rc = Rc & Right(St, Len(St) - (I - 1))
				Exit Do
			Else
				P2 = InStr(P1, St, Side_A)
				If P2 = 0 Then
					Rc = Rc & Mid(St, I, P1 - I)
					Exit Do
				Else
					If Cnt <> Num And Num <> -1 Then
						Rc = Rc & Mid(St, I, P2 - I + 1)
					Else
						Rc = Rc & Mid(St, I, P1 - I)
					End If
				End If
			End If
			Cnt = Cnt + 1
			I = P2 + 1
		Loop

		Return StrReverse(Rc)

	End Function

	''' <summary>
	''' Returns the text inside the Num-th (0-based) pair found from Ofst, or "" when there is none.
	''' "x（1）y（2）" with Num 1 gives "2". The first closer after the opener ends the pair.
	''' </summary>
	Public Function Get_StrEnclose(ByVal St As String, Optional ByVal Side_A As String = "（", Optional ByVal Side_B As String = "）", Optional ByVal Num As Integer = 0, Optional ByVal Ofst As Integer = 1) As String
		Dim P1, P2 As Integer
		Dim Cnt As Integer

		Do While Ofst <= Len(St)
			P1 = InStr(Ofst, St, Side_A)
			If P1 = 0 Then
				GoTo Exit_Get_StrEnclose
			Else
				P2 = InStr(P1 + 1, St, Side_B)
				If P2 = 0 Then GoTo Exit_Get_StrEnclose
				If Cnt = Num Then
					' The content starts just after Side_A and ends just before Side_B.
					Return Mid(St, P1 + Len(Side_A), P2 - P1 - Len(Side_A))
				Else
					Cnt = Cnt + 1
					Ofst = P2 + Len(Side_B)
				End If
			End If
		Loop

Exit_Get_StrEnclose:
		Get_StrEnclose = ""
	End Function


	''' <summary>
	''' Token-based form of Get_StrEnclose: it returns the joined elements between the latest opener
	''' and the Num-th closer.
	''' </summary>
	Public Function Get_StrEncloseX(ByVal St As String, Optional ByVal Side_A As String = "（", Optional ByVal Side_B As String = "）", Optional ByVal Num As Integer = 0, Optional ByVal Ofst As Integer = 1,
	 Optional ByVal Lump_A As String = "（", Optional ByVal Lump_B As String = "）") As String

		'囲った文字を返す
		Dim StrAry() As String
		Dim Rc, BasPos As Integer

		StrAry = Get_Token(St, Side_A & Side_B, True, False, False, False, Lump_A, Lump_B, Ofst)
		Ofst = 1
		Do While Ofst <= UBound(StrAry)
			If StrAry(Ofst) = Side_A Then BasPos = Ofst
			If StrAry(Ofst) = Side_B Then
				If Rc = Num Then
					If BasPos + 1 = Ofst Then Return ""
					' An empty pair, where the opener is directly followed by the closer, returns
					' "" before ClipStr is called.
					Return Join(CommonArr.ClipStr(StrAry, BasPos + 1, Ofst - 1), "")
				End If
				Rc = Rc + 1
			End If
			Ofst = Ofst + 1
		Loop

		Return ""

	End Function

	''' <summary>
	''' Removes each comma-separated substring in list order. StrErase("a-b_c", "-,_") gives "abc".
	''' </summary>
	Public Function StrErase(ByVal St As String, ByVal List As String) As String
		Dim I As Integer
		Dim StrList() As String

		StrList = Split(List, ",")
		For I = 0 To UBound(StrList)
			St = Replace(St, StrList(I), "")
		Next

		StrErase = St

	End Function

	''' <summary>
	''' Works on the reversed text, so Num 0 is the last pair. "（a）（b）" gives "b", with the content
	''' reversed back.
	''' </summary>
	Public Function Get_StrEncloseRev(ByVal St As String, Optional ByVal Side_A As String = "（", Optional ByVal Side_B As String = "）", Optional ByVal Num As Integer = 0) As String
		Dim P1 As Integer
		Dim P2 As Integer
		Dim Ofst As Integer

		Dim Cnt As Integer

		Ofst = 1
		St = StrReverse(St)
		Do While Ofst <= Len(St)
			P1 = InStr(Ofst, St, Side_B)
			If P1 = 0 Then Exit Do
			P2 = InStr(P1 + 1, St, Side_A)
			If P2 = 0 Then Exit Do
			If Cnt = Num Then
				Get_StrEncloseRev = StrReverse(Mid(St, P1 + 1, P2 - P1 - 1))
				Exit Function
			End If
			Cnt = Cnt + 1
			Ofst = P2 + 1
		Loop

		Return ""

	End Function

	''' <summary>
	''' Returns the position of the partner of the bracket at Ofst, or 0 when that character is not
	''' a bracket or no partner is found.
	''' </summary>
	Public Function Find_PairParenthesis(ByVal Txt As String, ByVal Ofst As Integer) As Long
		Dim Px As Long
		Dim Ps As Integer
		Dim Find_Str As String

		' The table stores pairs next to each other, so an opener's partner is the next character
		' and a closer's partner is the previous one. The double quote appears twice and is its
		' own partner.
		Dim Lump_As As String = "<>[]{}()""""「」『』［］｛｝（）"
		Dim TagType As Integer
		Dim Ch As String

		Ch = Mid(Txt, Ofst, 1)	'初期設定
		If InStr(1, Lump_As, Ch) = 0 Then Return 0
		If InStr(1, "<{([""「『［｛（", Ch) Then ' 先行検索
			Find_Str = Mid(Lump_As, InStr(1, Lump_As, Ch) + 1, 1)
			Px = 1
			Do
				' InString searches for either the same bracket or its partner. TagType 0 is
				' counted as one more nesting level and TagType 1 as one closed level.
				Ofst = InString(Ofst + 1, Txt, Ch & "," & Find_Str, Ps, TagType)
				If Ofst = 0 Then Return 0
				If Ch = Find_Str Then Exit Do	' 同じ件
				If TagType = 0 Then Px = Px + 1	' 同じ
				If TagType = 1 Then Px = Px - 1	' 対方向
			Loop Until Px = 0
		Else ' 後攻検索
			Find_Str = Mid(Lump_As, InStr(1, Lump_As, Ch) - 1, 1)
			Px = 1
			Txt = StrReverse(Txt)
			' A closer is matched by searching the reversed text. Position p maps to Len - p + 1,
			' so position 3 in "(a)" is 1 in the reversed text.
			Ofst = Len(Txt) - Ofst + 1
			Do
				Ofst = InString(Ofst + 1, Txt, Ch & "," & Find_Str, Ps, TagType)
				If Ofst = 0 Then Return 0
				If Ch = Find_Str Then Exit Do
				If TagType = 0 Then Px = Px + 1	' 同じ
				If TagType = 1 Then Px = Px - 1	' 対方向
				If Px = 0 Then
					' The match position is mapped back into forward coordinates before it is
					' returned.
					Ofst = Len(Txt) - Ofst + 1
					Exit Do
				End If
			Loop
		End If

		Return Ofst

	End Function

	''' <summary>
	''' Removes characters Start through Final inclusive. A Final of -1 means to the end.
	''' StrCut("abcdef", 2, 4) gives "aef".
	''' </summary>
	Public Function StrCut(ByVal St As String, Optional ByVal Start As Integer = 1, Optional ByVal Final As Integer = -1) As String
		Dim Rc As String

		If Final = -1 Then
			Final = Len(St)
		End If
		Rc = Left(St, Start - 1) & Right(St, Len(St) - Final)

		Return Rc

	End Function

	''' <summary>
	''' Writes St to the open file in chunks of LimitTurn characters and returns the number of lines
	''' written. An empty St writes one blank line and returns 1. Indent precedes every line except
	''' the first when FlgNxt is False.
	''' </summary>
	Public Function PrintSplit(ByVal FileNumber As Integer, ByVal St As String, Optional ByVal Indent As String = "", Optional ByVal LimitTurn As Integer = 40, Optional ByVal FlgNxt As Boolean = True, Optional ByVal FlgKin As Boolean = False) As Long
		Dim Ps As Integer
		Dim LineText As String
		Dim Rc As Long = 0

		If St = "" Then
			Rc = 1
			Print(FileNumber, "")
		Else
			Ps = 1
			While Ps <= Len(St)
				LineText = IIf(Ps <> 1 Or FlgNxt, Indent, "") & Mid(St, Ps, LimitTurn)
				Ps = Ps + LimitTurn
				' With FlgKin, following punctuation and small kana are pulled onto the current
				' line. The For loop leaves Ps on the first character that is not pulled, so the
				' next chunk starts there.
				If FlgKin And Ps <= Len(St) Then
					For Ps = Ps To Len(St)
						' With LimitTurn 3, "あいう。え" prints "あいう。" and then "え".
						If InStr(1, "、。」ーァィゥェォッャュョぁぃぅぇぉっゃゅょ！？・", Mid(St, Ps, 1)) = 0 Then
							Exit For
						End If
						LineText = LineText & Mid(St, Ps, 1)
					Next
				End If
				Print(FileNumber, LineText)
				Rc += 1
			End While
		End If
		PrintSplit = Rc
	End Function

	''' <summary>
	''' The i-th entry of StFr is replaced by the i-th entry of StTo, in order, so StTo needs at
	''' least as many entries as StFr.
	''' </summary>
	Public Function Replaces(ByVal St As String, ByVal StFr As String, ByVal StTo As String, Optional ByVal Dlm As String = ",") As String
		Dim Ix As Integer
		Dim FromSt As String()
		Dim ToSt As String()

		FromSt = Split(StFr, Dlm)
		ToSt = Split(StTo, Dlm)
		For Ix = 0 To UBound(FromSt)
			St = Replace(St, FromSt(Ix), ToSt(Ix))
		Next

		Replaces = St

	End Function

	''' <summary>
	''' Every occurrence of each single character of StFr is removed.
	''' </summary>
	Public Function Banish(ByVal St As String, ByVal StFr As String) As String
		Dim Ix As Integer

		For Ix = 1 To Len(StFr)
			St = Replace(St, Mid(StFr, Ix, 1), "")
		Next

		Return St

	End Function

	''' <summary>
	''' Dlm-separated substrings are removed in list order, so a removal can create a match for a
	''' later entry.
	''' </summary>
	Public Function Banishies(ByVal St As String, ByVal StFr As String, Optional ByVal Dlm As String = ",") As String
		Dim Ix As Integer
		Dim StrList() As String

		StrList = Split(StFr, Dlm)
		For Ix = 0 To UBound(StrList)
			St = Replace(St, StrList(Ix), "")
		Next

		Return St

	End Function

	''' <summary>
	''' Ist goes before position Pos. "abc" with Pos 2 gives "aXbc". Pos -1 becomes Len(St), which
	''' places Ist before the last character.
	''' </summary>
	Public Function StrIns(ByVal St As String, ByVal Ist As String, Optional ByVal Pos As Integer = 1) As String
		Dim Rc As String

		If Pos = -1 Then Pos = Len(St)
		Rc = Left(St, Pos - 1) & Ist & Right(St, Len(St) - (Pos - 1))

		Return Rc

	End Function

	''' <summary>
	''' Returns the text between MesStart and MesFinal, searching from Ofst, and moves Ofst past
	''' MesFinal. For "&lt;a&gt;&lt;b&gt;" with "&lt;" and "&gt;", successive calls give "a" (Ofst
	''' 4) and then "b" (Ofst 7). An empty MesStart starts at Ofst and an empty MesFinal runs to the
	''' end.
	''' </summary>
	Public Function MidToken(ByRef Ofst As Integer, ByVal Txt As String, Optional ByVal MesStart As String = "", Optional ByVal MesFinal As String = "") As String
		Dim Rc As String
		Dim P1, P2 As Integer

		If MesStart = "" Then
			P1 = Ofst
		Else
			Ofst = InStr(Ofst, Txt, MesStart)
			If Ofst = 0 Then Return ""
			P1 = Ofst + Len(MesStart)
		End If
		If MesFinal = "" Then
			P2 = Len(Txt) + 1
		Else
			' The search starts at P1 + 1, so a token is at least one character long. If MesFinal
			' is missing, "" is returned with Ofst left on MesStart.
			P2 = InStr(P1 + 1, Txt, MesFinal)
			If P2 = 0 Then Return ""
		End If

		Rc = Mid(Txt, P1, P2 - P1)
		Ofst = P2 + Len(MesFinal)

		Return Rc

	End Function


	''' <summary>
	''' Like MidToken, but it first moves Ofst to Wrd.
	''' </summary>
	Public Function MidTokenNext(ByRef Ofst As Integer, ByVal Txt As String, ByVal Wrd As String, Optional ByVal MesStart As String = "", Optional ByVal MesFinal As String = "") As String
		Dim Rc As String
		Dim P1, P2 As Integer

		Ofst = InStr(Ofst, Txt, Wrd)
		' If Wrd is not found, the search restarts at the beginning of Txt, not at the caller's
		' Ofst.
		If Ofst = 0 Then Ofst = 1
		If MesStart = "" Then
			P1 = Ofst
		Else
			Ofst = InStr(Ofst, Txt, MesStart)
			If Ofst = 0 Then Return ""
			P1 = Ofst + Len(MesStart)
		End If
		If MesFinal = "" Then
			P2 = Len(Txt) + 1
		Else
			P2 = InStr(P1 + 1, Txt, MesFinal)
			If P2 = 0 Then Return ""
		End If

		Rc = Mid(Txt, P1, P2 - P1)
		Ofst = P2 + Len(MesFinal)

		Return Rc

	End Function

	''' <summary>
	''' Classifies the first UTF-16 unit of St. An empty St makes AscW throw.
	''' </summary>
	Public Function Check_MojiType(ByVal St As String) As ENUM_MOJI_TYPE
		Dim Asc_No As Integer

		Asc_No = AscW(St)

		Select Case Asc_No
			' Case order matters here. 12539 (・) is caught before the katakana range, and 65438
			' and 65439 before the half-width katakana range, so all of them are MARK. Codes 32 to
			' 255 that are not digits or letters are HALF_OTHER.
			Case 8192 To 12351, 65280 To 65295, 65306 To 65312, 65339 To 65344, 65371 To 65381, 65438 To 65535, 12539	'記号
				Return ENUM_MOJI_TYPE.MARK
			Case 12352 To 12447	'ひらがな
				Return ENUM_MOJI_TYPE.HIRAGANA
			Case 12448 To 12543	'全角カタカナ
				Return ENUM_MOJI_TYPE.KATAKANA
			Case 65296 To 65305	'全角数字
				Return ENUM_MOJI_TYPE.NUMBER
			Case 65313 To 65338	'全角英大文字
				Return ENUM_MOJI_TYPE.ALPHABET_CAPITAL
			Case 65345 To 65370	'全角英小文字
				Return ENUM_MOJI_TYPE.ALPHABET_SMALL
			Case 48 To 57	'48('0')
				Return ENUM_MOJI_TYPE.HALF_NUMBER
			Case 65 To 90	'65('A')
				Return ENUM_MOJI_TYPE.HALF_ALPHABET_CAPITAL
			Case 97 To 122	'97('a')
				Return ENUM_MOJI_TYPE.HALF_ALPHABET_SMALL
			Case 65382 To 65439	'半角カタカナ
				Return ENUM_MOJI_TYPE.HALF_KATAKANA
			Case 32 To 255
				Return ENUM_MOJI_TYPE.HALF_OTHER
			Case Else
				Return ENUM_MOJI_TYPE.OTHER
		End Select
	End Function

	''' <summary>
	''' ORs the flags of every character, so "aア" gives HALF_ALPHABET_SMALL Or KATAKANA (&amp;H12).
	''' An empty string gives 0.
	''' </summary>
	Public Function Check_StrType(ByVal St As String) As ENUM_MOJI_TYPE
		Dim Rc As ENUM_MOJI_TYPE
		Dim Ix As Integer

		Rc = 0
		For Ix = 0 To Len(St) - 1
			Rc = Rc Or Check_MojiType(Mid(St, Ix + 1, 1))
		Next

		Return Rc

	End Function

	''' <summary>
	''' Totals the occurrences of every character of Ch in ss using text comparison. For ss "Abca"
	''' and Ch "a", the matches at 1 and 4 give 2.
	''' </summary>
	Public Function Get_StrCnt(ByVal ss As String, ByVal Ch As String) As Integer
		Dim I, J, K As Integer

		K = 0
		For I = 0 To Len(Ch) - 1
			For J = 1 To Len(ss)
				' J jumps to each match and Next moves it one step past, so matches never overlap.
				J = InStr(J, ss, Mid(Ch, I + 1, 1), CompareMethod.Text)
				If J = 0 Then Exit For
				K = K + 1
			Next J
		Next I
		Return K

	End Function

	''' <summary>
	''' Returns the 1-based position of the first character whose type shares any bit with Typ, so
	''' unions such as HALF work. Returns -1 when there is none.
	''' </summary>
	Public Function Get_StartOnMojiType(ByVal St As String, ByVal Typ As ENUM_MOJI_TYPE) As Integer
		Dim I As Integer

		For I = 1 To Len(St)
			' The test is a bit overlap, not equality.
			If Typ And Check_MojiType(Mid(St, I, 1)) Then
				Return I
			End If
		Next

		Return -1

	End Function

	''' <summary>
	''' Text that IsNumeric rejects becomes 0. Accepted text is converted to Integer implicitly on
	''' return.
	''' </summary>
	Public Function CorrectNumeric(ByVal Txt As String) As Integer
		If Not IsNumeric(Txt) Then Txt = "0"
		Return Txt
	End Function

	''' <summary>
	''' Removes CR, LF and tab characters. Txt itself is not changed.
	''' </summary>
	Public Function CorrectSecurityCode(ByRef Txt As String) As String
		Return Banishies(Txt, vbCr & "," & vbLf & "," & vbTab)
	End Function

	''' <summary>
	''' Removes the span between the markers and sets Ofst to where the span began. For "x[ab]y"
	''' with "[" and "]", the result is "x[]y" with Ofst 3, or "xy" with Ofst 2 when FlgDel includes
	''' the markers.
	''' </summary>
	Public Function CutToken(ByRef Ofst As Integer, ByVal Txt As String, Optional ByVal MesStart As String = "", Optional ByVal MesFinal As String = "", Optional ByVal FlgDel As Boolean = False) As String
		Dim Rc As String
		Dim P1, P2 As Integer

		If MesStart = "" Then
			P1 = Ofst
		Else
			Ofst = InStr(Ofst, Txt, MesStart)
			If Ofst = 0 Then Return ""
			P1 = Ofst + IIf(FlgDel, 0, Len(MesStart))
		End If
		If MesFinal = "" Then
			P2 = Len(Txt) + 1
		Else
			P2 = InStr(P1 + 1, Txt, MesFinal)
			If P2 = 0 Then Return ""
			P2 = P2 + IIf(FlgDel, Len(MesFinal), 0)
		End If

		' P2 points just past the removed span, so Right keeps everything from P2 on.
		Rc = Left(Txt, P1 - 1) & Right(Txt, Len(Txt) - P2 + 1)
		Ofst = P1

		Return Rc

	End Function

	''' <summary>
	''' Replaces the span with Rep, dropping any text before the starting Ofst. For "x[ab]y" from
	''' Ofst 1, the result is "x[Z]y", or "xZy" with FlgDel. Ofst moves past MesFinal, to 6 or 7.
	''' </summary>
	Public Function MidTokenReplace(ByRef Ofst As Integer, ByVal Txt As String, ByVal Rep As String, Optional ByVal MesStart As String = "", Optional ByVal MesFinal As String = "", Optional ByVal FlgDel As Boolean = False) As String
		Dim Rc As String
		Dim P1, P2, Pos As Integer

		Pos = Ofst
		If MesStart = "" Then
			P1 = Ofst
		Else
			Ofst = InStr(Ofst, Txt, MesStart)
			If Ofst = 0 Then Return ""
			If FlgDel Then P1 = Ofst Else P1 = Ofst + Len(MesStart)
		End If
		If MesFinal = "" Then
			P2 = Len(Txt) + 1
		Else
			P2 = InStr(P1 + 1, Txt, MesFinal)
			If P2 = 0 Then
				Return ""
			End If
			If FlgDel Then P2 = P2 + Len(MesFinal)
		End If

		' The result starts at the caller's original offset, Pos, rather than at position 1.
		Rc = Mid(Txt, Pos, P1 - Pos) & Rep & Right(Txt, Len(Txt) - P2 + 1)
		Ofst = P2 + Len(MesFinal)

		Return Rc

	End Function

	''' <summary>
	''' Keeps only characters whose type equals Typ. With FlgSpc, every other character becomes a
	''' space so positions line up.
	''' </summary>
	Public Function ExtractChrType(ByVal Txt As String, ByVal Typ As ENUM_MOJI_TYPE, Optional ByVal FlgSpc As Boolean = False) As String
		Dim Work As String
		Dim Ix As Integer

		Work = ""
		For Ix = 0 To Len(Txt) - 1
			' Check_MojiType returns one flag, and equality against a union such as HALF matches
			' no character.
			If Check_MojiType(Mid(Txt, Ix + 1, 1)) = Typ Then
				'文字列がターゲットなら
				Work = Work & Mid(Txt, Ix + 1, 1)
			Else
				If FlgSpc Then
					'空白
					Work = Work & " "
				End If
			End If
		Next

		ExtractChrType = Work

	End Function

	''' <summary>
	''' Counts bytes in code page 932, so "aあ" gives 3.
	''' </summary>
	Public Function LenB(ByVal str As String) As Integer
		Return System.Text.Encoding.GetEncoding(932).GetByteCount(str)
	End Function

End Module
