''' <summary>
''' Provides helpers for placing, sizing and shading WinForms forms, for finding native windows by
''' caption, class, process or a path of child classes, and for choosing and applying UI fonts.
''' Window_MoveInScreen reads MultiMonitors and MaxMultiMonitorX/Y to get the usable area. The
''' handle searches build on one another: FindWindowHandleByPath walks levels with
''' Get_ChildWindowHandleList and MyGetClassName, and the _Wait and WaitFor functions repeat a check
''' until it succeeds or a GetTickCount limit in milliseconds runs out. FontNameCache is filled on
''' the first Font_CheckUsable call and reused afterwards, and SystemFont(0) is the default font for
''' Font_ChangeAll.
''' </summary>
Module MyForm
    Public Const MAX_HISTORY As Integer = 100

    ''' <summary>
    ''' When this holds at most one item, Window_MoveInScreen clamps to the primary screen's bounds;
    ''' otherwise it clamps to MaxMultiMonitorX and MaxMultiMonitorY.
    ''' </summary>
    Public MultiMonitors As New Collection
    Public PrimaryMonitor As Long
    Public MaxMultiMonitorX, MaxMultiMonitorY As Long
    ''' <summary>
    ''' Stays Nothing until the first Font_CheckUsable call fills it with the installed family
    ''' names; setting it back to Nothing makes the next check reload them.
    ''' </summary>
    Public FontNameCache() As String
    ''' <summary>
    ''' Element 0 is the font Font_ChangeAll falls back to when it is given no name.
    ''' </summary>
    Public SystemFont(1) As String

    ''' <summary>
    ''' Matches by reference (Is), not by value, and returns the first match; it returns -1 for a
    ''' Nothing array or when no element is the target.
    ''' </summary>
    Public Function GetControlIndex(Controls As Object(), _
                                    Target As Object) As Integer
        If IsNothing(Controls) Then Return -1

        For i As Integer = 0 To UBound(Controls)
            If Controls(i) Is Target Then Return i
        Next i

        Return -1
    End Function

    ''' <summary>
    ''' Each coordinate is a percentage of the primary screen, and -1 means "leave unchanged"; e.g.
    ''' on a 1920-wide screen x0=10 and x1=60 give Left 192 and Width 1152-192=960.
    ''' </summary>
    Public Sub Window_ResizeRatio(Obj As Form, Optional x0 As Integer = -1, _
                                  Optional x1 As Integer = -1, _
                                  Optional y0 As Integer = -1, _
                                  Optional y1 As Integer = -1, _
                                  Optional FlgDsp As Boolean = True)
        With Obj
            ' The restore to Normal comes first, so the bounds set below apply to the restored
            ' window.
            If .WindowState = FormWindowState.Minimized Or .WindowState = FormWindowState.Maximized Then
                .WindowState = FormWindowState.Normal
            End If

            If FlgDsp Then
                .Show()
            Else
                .Hide()
                ' Hiding ends here and the window's bounds stay as they were.
                Exit Sub
            End If

            If x0 <> -1 And x1 <> -1 And y0 <> -1 And y1 <> -1 Then
                .SetBounds(CInt(Screen.PrimaryScreen.Bounds.Width * x0 / 100), _
                            CInt(Screen.PrimaryScreen.Bounds.Height * y0 / 100), _
                            CInt((Screen.PrimaryScreen.Bounds.Width * x1) / 100 - _
                                    Screen.PrimaryScreen.Bounds.Width * x0 / 100), _
                            CInt((Screen.PrimaryScreen.Bounds.Height * y1) / 100 - _
                                    Screen.PrimaryScreen.Bounds.Height * y0 / 100))
            Else
                If x0 <> -1 Then _
                    .Left = CInt(Screen.PrimaryScreen.Bounds.Width * x0 / 100)
                If y0 <> -1 Then _
                    .Top = CInt(Screen.PrimaryScreen.Bounds.Height * y0 / 100)
                If x1 <> -1 Then _
                    .Width = CInt(Screen.PrimaryScreen.Bounds.Width * x1 / 100 - .Left)
                If y1 <> -1 Then _
                    .Height = CInt(Screen.PrimaryScreen.Bounds.Height * y1 / 100 - .Top)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Integer.MinValue means "keep the current value"; the window is only moved while in the
    ''' Normal state.
    ''' </summary>
    Public Sub Window_MoveInScreen(Obj As Form, Optional Tx As Integer = Integer.MinValue, _
                                                Optional Ty As Integer = Integer.MinValue, _
                                                Optional Tw As Integer = Integer.MinValue, _
                                                Optional Th As Integer = Integer.MinValue)
        Dim r As Rectangle
        Dim ScW, ScH As Integer

        If Obj.WindowState <> FormWindowState.Normal Then Exit Sub

        With Obj
            If Tx <> Integer.MinValue Then
                r.X = Tx
            Else
                r.X = Obj.Left
            End If

            If Ty <> Integer.MinValue Then
                r.Y = Ty
            Else
                r.Y = Obj.Top
            End If

            If Tw <> Integer.MinValue Then
                r.Width = Tw
            Else
                r.Width = Obj.Width
            End If

            If Th <> Integer.MinValue Then
                r.Height = Th
            Else
                r.Height = Obj.Height
            End If

            ScW = CInt(IIf(MultiMonitors.Count <= 1, Screen.PrimaryScreen.Bounds.Width, MaxMultiMonitorX))
            ScH = CInt(IIf(MultiMonitors.Count <= 1, Screen.PrimaryScreen.Bounds.Height, MaxMultiMonitorY))
            ' Size is capped first, then the window is shifted back inside the right and bottom
            ' edges, then clamped to 0. E.g. with ScW 1920, X 1800 and Width 400, 1800+400 ≥ 1920
            ' gives X = 1520.
            If ScW < r.Width Then r.Width = ScW
            If ScH < r.Height Then r.Height = ScH
            If ScW <= r.X + r.Width Then r.X = ScW - r.Width
            If ScH <= r.Y + r.Height Then r.Y = ScH - r.Height
            If r.X < 0 Then r.X = 0
            If r.Y < 0 Then r.Y = 0

            .SetBounds(r.X, r.Y, r.Width, r.Height)
        End With
    End Sub

    ''' <summary>
    ''' Toggles between a collapsed form, whose client area is just the tool strip plus the optional
    ''' status strip, and its saved height. The caller must pass the same BackShade variable on each
    ''' call, because restoring uses whatever value it holds.
    ''' </summary>
    Public Sub Window_Shade(ObjF As Form, ObjT As ToolStrip, _
                            Optional ObjS As StatusStrip = Nothing, _
                            Optional ByRef BackShade As Integer = 0)
        Dim h As Integer

        h = ObjT.Height
        If ObjS IsNot Nothing Then h += ObjS.Height

        With ObjF
            If .WindowState = FormWindowState.Maximized Then Exit Sub

            ' E.g. Height 600, client height 561 and strips 25+22=47: BackShade becomes 600 and
            ' Height becomes 600+47-561=86, so the next call finds the client height equal to 47
            ' and restores 600.
            If .ClientSize.Height <> h Then
                BackShade = .Height
                .Height += h - .ClientSize.Height
            Else
                .Height = BackShade
            End If
        End With
    End Sub

    Public Sub Window_TopMost(Obj As Form, Flag As Boolean)
        With Obj
            If Flag Then
                'Topにする
                SetWindowPos(CInt(.Handle), _
                             -1, 0, 0, 0, 0, _
                             3)

            Else
                SetWindowPos(CInt(.Handle), _
                             -2, 0, 0, 0, 0, _
                             3)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Finds the first window whose caption matches exactly and sends it a message; True only means
    ''' a window was found and the message was sent.
    ''' </summary>
    Public Function Window_Close(WinCap As String) As Boolean
        Dim hWnd As Integer
        hWnd = FindWindow(vbNullString, WinCap)
        If hWnd = 0 Then Return False

        SendMessage(hWnd, &H10, 0, 0)
        Return True
    End Function

    Public Function Get_WindowClass(Cap As String) As String
        Dim Cls As String = ""
        Dim hWnd As Integer
        Dim Pos As Integer

        hWnd = FindWindow(vbNullString, Cap)
        If hWnd <> 0 Then
            Cls = Space(200)
            ' The class name is cut at the first null character, and a buffer with no null gives
            ' "".
            Pos = GetClassName(hWnd, Cls, Len(Cls))
            If 0 < Pos Then
                Pos = InStr(Cls, vbNullChar)
                If Pos = 0 Then
                    Cls = ""
                Else
                    Cls = Left(Cls, Pos - 1)
                End If
            End If
        End If

        Return Cls
    End Function

    ''' <summary>
    ''' Returns 0 when no window of the class exists or when GetWindow yields no handle.
    ''' </summary>
    Public Function Get_ChildWindowHandle(Cls As String) As Long
        Dim hWnd, ChlWnd As Integer

        hWnd = FindWindow(Cls, vbNullString)
        If hWnd = 0 Then Return 0

        ChlWnd = GetWindow(hWnd, 5)
        If ChlWnd = 0 Then Return 0

        Return ChlWnd
    End Function

    Public Function Get_ChildWindowHandleList(hWnd As Integer) As Integer()
        Dim ChlWnd As Integer
        Dim ListChlWnd() As Integer = {}

        ' The first handle is passed to AddInt before the loop test, so it is added even when it
        ' is 0; the rest come from GetNextWindow until it returns 0.
        ChlWnd = GetWindow(hWnd, 5)
        Do
            AddInt(ListChlWnd, ChlWnd)
            ChlWnd = GetNextWindow(ChlWnd, 2)
        Loop Until ChlWnd = 0

        Return ListChlWnd
    End Function

    Private ListhWnd() As Integer
    ''' <summary>
    ''' Returns 1 for every handle it records.
    ''' </summary>
    Public Function EnumChildProc(hWnd As Integer) As Long
        AddInt(ListhWnd, hWnd)
        Return 1
    End Function

    ''' <summary>
    ''' Names and titles are compared with VB Like patterns, and an empty pattern skips that test.
    ''' WndList starts as Nothing, so callers can get Nothing back.
    ''' </summary>
    Public Function FindWindowList(Optional ProcName As String = "", _
                                   Optional WindowText As String = "") As Integer()
        Dim WndList() As Integer = Nothing

        For Each p As Process In Process.GetProcesses()
            If ProcName <> "" And Not p.ProcessName Like ProcName Then Continue For
            If WindowText <> "" And Not p.MainWindowTitle Like WindowText Then Continue For
            AddInt(WndList, CInt(p.MainWindowHandle))
        Next

        Return WndList
    End Function

    Public Function FindWindowListAPI(Optional ProcName As String = "", _
                                      Optional WindowText As String = "") As Integer()
        Dim hWnd As Integer
        Dim Flg As Boolean
        Dim WndList() As Integer = Nothing

        hWnd = GetForegroundWindow
        ' The walk starts at the foreground window and follows GetWindow(hWnd, 2) until it gives a
        ' handle that is not positive.
        Do While 0 < hWnd

            Flg = True
            ' ProcName is matched here against the window class name, not a process name.
            If ProcName <> "" And Not MyGetClassName(hWnd) Like ProcName Then Flg = False
            If WindowText <> "" And Not MyGetWindowText(hWnd) Like WindowText Then Flg = False
            If Flg Then AddInt(WndList, hWnd)
            hWnd = GetWindow(hWnd, 2)
        Loop

        Return WndList
    End Function

    Public Function FindWindowListAPI_Wait(Optional ProcName As String = "", _
                                           Optional WindowText As String = "", _
                                           Optional Limit As Long = 5000) As Integer()
        Dim T As Long
        Dim WndList() As Integer = Nothing

        T = GetTickCount()
        ' Repeats the search back to back until it returns something other than Nothing or Limit
        ' milliseconds pass; a timeout returns Nothing.
        Do While IsNothing(WndList)
            WndList = FindWindowListAPI(ProcName, WindowText)
            If Limit <= GetTickCount - T Then Exit Do
        Loop

        Return WndList
    End Function

    Public Function MyGetClassName(hWnd As Integer) As String
        Dim sClassName As String

        sClassName = New String(vbNullChar, 512)
        GetClassName(hWnd, sClassName, Len(sClassName))
        ' A 512-character null-filled buffer receives the name, and the text before the first null
        ' is returned.
        Return Left(sClassName, InStr(sClassName, vbNullChar) - 1)
    End Function

    ''' <summary>
    ''' Path is a "\"-separated list of class patterns, one per nesting level, each with an optional
    ''' index in parentheses that picks the n-th matching child counting from 0; it returns -1 when
    ''' any level has too few matches.
    ''' </summary>
    Public Function FindWindowHandleByPath(hWnd As Integer, Path As String) As Integer
        Dim ClassList() As String = Split(Path, "\")
        Dim Num() As Integer = New Integer(UBound(ClassList)) {}
        Dim ChildList() As Integer
        Dim ChildCount As Integer
        Dim j As Integer

        For i As Integer = 0 To UBound(ClassList)
            Dim Str As String = Get_StrEncloseRev(ClassList(i), "(", ")", 0)
            ' An index that is not numeric, or that is absent, means the first match.
            If IsNumeric(Str) Then
                Num(i) = CInt(Str)
            Else
                Num(i) = 0
            End If
            ClassList(i) = StrExcludeEncloseRev(ClassList(i), "(", ")", 0)
        Next

        For i As Integer = 0 To UBound(ClassList)
            ChildList = Get_ChildWindowHandleList(hWnd)
            ChildCount = 0
            For j = 0 To UBound(ChildList)
                ' The exact comparison also catches class names holding Like wildcard characters
                ' such as "[".
                If MyGetClassName(ChildList(j)) Like ClassList(i) Or _
                   MyGetClassName(ChildList(j)) = ClassList(i) Then
                    ' E.g. Num 1 and child classes A, B, A: the first A counts 0, B is skipped,
                    ' and the second A is chosen.
                    If ChildCount = Num(i) Then
                        hWnd = ChildList(j)
                        Exit For
                    End If
                    ChildCount += 1
                End If
            Next
            ' j reaches Length only when the inner loop ends without Exit For.
            If j = ChildList.Length Then Return -1
        Next

        Return hWnd
    End Function

    Public Function MyGetWindowText(hWnd As Integer) As String
        Dim sWindowText As String

        sWindowText = New String(vbNullChar, 512)
        GetWindowText(hWnd, sWindowText, Len(sWindowText))
        Return Left(sWindowText, InStr(sWindowText, vbNullChar) - 1)
    End Function

    ''' <summary>
    ''' Returns False after Limit milliseconds if IsWindowEnabled has not returned 1, checking again
    ''' with no pause in between.
    ''' </summary>
    Public Function WindowWaitForEnable(hWnd As Integer, Optional Limit As Long = 5000) As Boolean
        Dim T As Long

        T = GetTickCount()
        Do While IsWindowEnabled(hWnd) <> 1
            If Limit <= GetTickCount - T Then Return False
        Loop

        Return True
    End Function

    ''' <summary>
    ''' Returns the first installed candidate in this order; the last one is tried only with FlgMei,
    ''' and "" means none is installed, which Font_ChangeAll treats as "do nothing".
    ''' </summary>
    Public Function ChoiceSystemFont(Optional FlgMei As Boolean = False) As String
        If Font_CheckUsable("MeiryoUI") Then Return "MeiryoUI"
        If Font_CheckUsable("Meiryo UI") Then Return "Meiryo UI"
        If Font_CheckUsable("MeiryoKe_UIGothic") Then Return "MeiryoKe_UIGothic"
        If FlgMei Then
            If Font_CheckUsable("メイリオ") Then Return "メイリオ"
        End If
        Return ""
    End Function

    Public Function ChoiceSystemFontMonoSpace() As String
        If Font_CheckUsable("Meiryo") Then Return "Meiryo"
        If Font_CheckUsable("MeiryoKe_Gothic") Then Return "MeiryoKe_Gothic"
        Return ""
    End Function

    ''' <summary>
    ''' Compares the whole name with each installed family name using =.
    ''' </summary>
    Public Function Font_CheckUsable(FontName As String) As Boolean
        If IsNothing(FontNameCache) Then
            Dim FontsC As New Drawing.Text.InstalledFontCollection
            For Each fm As Drawing.FontFamily In FontsC.Families
                AddStr(FontNameCache, fm.Name)
            Next
        End If

        For i As Integer = 0 To UBound(FontNameCache)
            If FontName = FontNameCache(i) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Changes only the font face and keeps each control's current size.
    ''' </summary>
    Public Sub Font_ChangeAll(Frm As Control, Optional FontName As String = "")
        If FontName = "" Then FontName = SystemFont(0)
        If FontName = "" Then Exit Sub

        For Each Ctl As Control In Frm.Controls
            If TypeOf Ctl Is Label Or TypeOf Ctl Is TextBox Or TypeOf Ctl Is Button Or _
                TypeOf Ctl Is NumericUpDown Or TypeOf Ctl Is TabControl Or TypeOf Ctl Is RadioButton Or _
                TypeOf Ctl Is DateTimePicker Or TypeOf Ctl Is ComboBox Or TypeOf Ctl Is CheckBox Then

                Ctl.Font = New Drawing.Font(FontName, Ctl.Font.Size)

            ElseIf TypeOf Ctl Is DataGridView Then

                With CType(Ctl, DataGridView)
                    .DefaultCellStyle.Font = New Drawing.Font(FontName, Ctl.Font.Size)
                    .ColumnHeadersDefaultCellStyle.Font = New Drawing.Font(FontName, Ctl.Font.Size)
                    .RowHeadersDefaultCellStyle.Font = New Drawing.Font(FontName, Ctl.Font.Size)
                End With
            End If

            ' StatusStrip is tested before ToolStrip because StatusStrip derives from ToolStrip
            ' and would otherwise match the ToolStrip branch.
            If TypeOf Ctl Is StatusStrip Then
                Ctl.Font = New Drawing.Font(FontName, Ctl.Font.Size)
                For Each o As ToolStripItem In CType(Ctl, StatusStrip).Items
                    o.Font = New Drawing.Font(FontName, Ctl.Font.Size)
                Next

            ElseIf TypeOf Ctl Is ToolStrip Then
                Ctl.Font = New Drawing.Font(FontName, Ctl.Font.Size)
                For Each o As ToolStripItem In CType(Ctl, ToolStrip).Items
                    o.Font = New Drawing.Font(FontName, Ctl.Font.Size)
                Next

            ElseIf TypeOf Ctl Is Panel Or TypeOf Ctl Is TabControl Or TypeOf Ctl Is SplitContainer Or TypeOf Ctl Is ToolStrip Then

                Font_ChangeAll(Ctl, FontName)

            End If
        Next Ctl
    End Sub
End Module
