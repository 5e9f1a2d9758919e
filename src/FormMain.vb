Imports System.IO

Public Class FormMain

    ''' <summary>
    ''' Name of the font picked by MyForm.ChoiceSystemFont(False) during Load, which Font_ChangeAll
    ''' then applies to this form and its controls.
    ''' </summary>
    Public SystemFont As String

    ''' <summary>
    ''' Filled in Load; a label's position in this array is the index that BrowseHelp receives, so
    ''' entries 0 to 8 must stay in the same order as cases 0 to 8 there.
    ''' </summary>
    Public LinkLabelHelp() As LinkLabel
    ''' <summary>
    ''' The first nine entries line up one for one with LinkLabelHelp, and the last two (indices 9
    ''' and 10) have no matching link label, so the Click handler must guard before touching
    ''' LinkLabelHelp.
    ''' </summary>
    Public PictureBoxHelp() As PictureBox

    ''' <summary>
    ''' With no "/mode" switch on the command line the form opens as the settings editor; with one
    ''' it becomes a short countdown splash that launches the chosen tool and then ends the process.
    ''' </summary>
    Private Sub FormMain_Load( _
                    ByVal sender As System.Object, _
                    ByVal e As System.EventArgs _
                    ) Handles Me.Load

        Dim i As Integer
        Dim SecretKey As String
        Dim ModeStr As String

        ' The key is built from the current Windows user name, with suffixes "Id", "Pw" and "P2"
        ' added per field; ButtonMakeShortCut builds the key the same way, so both constructions
        ' must stay identical for shortcut arguments to decrypt here.
        SecretKey = System.Environment.UserName & "+TradeLauncher"

        Call Initialize_All()

        Call LoadINI()

        Call MyWeb.WebBrowser_InitDefault(WebMain, True)

        ModeStr = mCommon.CommandLine_GetPull("/mode")

        ' An absent or empty "/mode" value selects settings mode; any other value goes through
        ' CInt, which throws on non-numeric text, and shortcuts made by this form write the tab
        ' index plus one.
        If ModeStr = "" Then
            Mode = ENUM_MODE.MODE_SETTING
        Else
            Mode = CInt(ModeStr)
        End If

        If Mode <> ENUM_MODE.MODE_SETTING Then

            ' These switches are the ones ButtonMakeShortCut writes into the shortcut arguments;
            ' "/path" and "/code" are taken as plain text.
            LoginID = mCommon.CommandLine_GetPull("/id")
            LoginPW = mCommon.CommandLine_GetPull("/pw")
            OrderPW = mCommon.CommandLine_GetPull("/p2")
            ExePath = mCommon.CommandLine_GetPull("/path")
            TopCode = mCommon.CommandLine_GetPull("/code")

            ' Only the three credentials are encrypted, each under its own suffixed key that
            ' matches the one used to encrypt it when the shortcut was built.
            LoginID = mCommon.Crypt_DecryptString(LoginID, SecretKey & "Id")
            LoginPW = mCommon.Crypt_DecryptString(LoginPW, SecretKey & "Pw")
            OrderPW = mCommon.Crypt_DecryptString(OrderPW, SecretKey & "P2")

            ' These switches carry no value, so their mere presence on the command line sets each
            ' flag.
            If mCommon.CommandLine_CheckAccord("/invisible") Then
                Invisible = True
            Else
                Invisible = False
            End If

            If mCommon.CommandLine_CheckAccord("/index") Then
                DispIndex = True
            Else
                DispIndex = False
            End If

            If mCommon.CommandLine_CheckAccord("/kessan") Then
                DispKessan = True
            Else
                DispKessan = False
            End If

        End If

        ' Splits the tab strip width into five equal tab widths, minus one pixel each so they fit;
        ' for example, a client width of 600 gives tabs 119 pixels wide.
        TabS.ItemSize = New Size(TabS.ClientRectangle.Width \ 5 - 1, TabS.ItemSize.Height)

        Call WebMain.Navigate("http://www.tradelauncher.example/TlVersion/TradeLauncher_" & Application.ProductVersion.Replace(".", "").PadLeft(4, "0"c) & ".htm")

        SystemFont = MyForm.ChoiceSystemFont(False)
        Call MyForm.Font_ChangeAll(Me, SystemFont)

        If mCommon.IsRel Then
            TabPageMKSP.Dispose()
            ' With one tab page removed, the width is recomputed so that four tabs fill the strip.
            TabS.ItemSize = New Size(TabS.ClientRectangle.Width \ 4 - 1, TabS.ItemSize.Height)
        End If

        ' The order of this list defines the help index each label passes to BrowseHelp.
        LinkLabelHelp = New LinkLabel() {LinkLabel_OH, _
                                         LinkLabel_S1, LinkLabel_S2, _
                                         LinkLabel_O1, LinkLabel_O2, _
                                         LinkLabel_M1, LinkLabel_M2, _
                                         LinkLabel_C1, LinkLabel_C2 _
                                        }

        PictureBoxHelp = New PictureBox() {PictureBox_OH, _
                                           PictureBox_S1, PictureBox_S2, _
                                           PictureBox_O1, PictureBox_O2, _
                                           PictureBox_M1, PictureBox_M2, _
                                           PictureBox_C1, PictureBox_C2, _
                                           PictureBox_D0, PictureBox_D1 _
                                          }

        ' The handlers are attached in code, one shared handler per array, and each works out
        ' which control fired by finding its position in the array.
        For i = 0 To UBound(LinkLabelHelp)
            AddHandler LinkLabelHelp(i).LinkClicked, AddressOf LinkLabelHelp_LinkClicked
        Next i

        For i = 0 To UBound(PictureBoxHelp)
            AddHandler PictureBoxHelp(i).Click, AddressOf PictureBoxHelp_Click
        Next i

        ' A mode value not listed here leaves the window caption as set in the designer.
        Select Case Mode

                    Case ENUM_MODE.MODE_SETTING

                        Me.Text = "トレードランチャ Ver." & mCommon.Application_GetVersion & " 設定モード"

                    Case ENUM_MODE.MODE_SBI

                        Me.Text = "HYPER SBI ランチャ Ver." & mCommon.Application_GetVersion & " For SBI証券"

                    Case ENUM_MODE.MODE_OKASAN

                        Me.Text = "ネットトレーダープレミアムランチャ Ver." & mCommon.Application_GetVersion & " For 岡三オンライン証券"

                    Case ENUM_MODE.MODE_MATSUI

                        Me.Text = "ネットストックハイスピードランチャ Ver." & mCommon.Application_GetVersion & " For 松井証券"

                    Case ENUM_MODE.MODE_CLICK

                        Me.Text = "スーパーはっちゅう君ランチャ Ver." & mCommon.Application_GetVersion & " For GMOクリック証券"

                    Case ENUM_MODE.MODE_RAKUTEN

                        Me.Text = "マーケットスピードランチャ Ver." & mCommon.Application_GetVersion & " For 楽天証券"

        End Select

        ' Settings mode centres the form on the primary screen; launch mode centres it
        ' horizontally but places it one fifth of the way down, so a 600-pixel form on a
        ' 1080-pixel screen gets Top = 480 \ 5 = 96.
        If Mode = ENUM_MODE.MODE_SETTING Then

            Me.Location = New Point(( _
                                      Screen.PrimaryScreen.Bounds.Width - Me.Size.Width _
                                    ) \ 2, _
                                    ( _
                                      Screen.PrimaryScreen.Bounds.Height - Me.Size.Height _
                                    ) \ 2 _
                                   )

        Else

            Me.Location = New Point(( _
                                      Screen.PrimaryScreen.Bounds.Width - Me.Size.Width _
                                    ) \ 2, _
                                    ( _
                                      Screen.PrimaryScreen.Bounds.Height - Me.Size.Height _
                                    ) \ 5 _
                                   )

            ' Launch mode hides the settings UI and shows the progress bar where the shortcut
            ' button sits; TimerStart fills the bar up to 2000 before launching, and equal minimum
            ' and maximum sizes lock the form at 800 by 600.
            TabS.Visible = False
            TimerStart.Enabled = True
            PBar.Bounds = ButtonMakeShortCut.Bounds
            PBar.Maximum = 2000
            PBar.Visible = True
            TabS.Visible = False
            Me.MinimumSize = New Size(800, 600)
            Me.MaximumSize = New Size(800, 600)
            PanelMain.Height = ButtonMakeShortCut.Top - 4
            PanelSetup.Visible = False

            ' Hide is posted with BeginInvoke so that it runs after Load returns, because a form
            ' is made visible only once Load has finished and a direct Hide here would be undone.
            If Invisible Then Me.BeginInvoke(New MethodInvoker(AddressOf Me.Hide))

        End If

    End Sub

    ''' <summary>
    ''' Settings are written on every close that raises FormClosing, such as Application.Exit from
    ''' ButtonExit, but not on the End path in TimerFin_Tick.
    ''' </summary>
    Private Sub FormMain_FormClosing( _
                    ByVal sender As System.Object, _
                    ByVal e As System.Windows.Forms.FormClosingEventArgs _
                    ) Handles Me.FormClosing

        Call SaveINI()

    End Sub

    Private Sub LinkLabelHelp_LinkClicked( _
                    ByVal sender As System.Object, _
                    ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs _
                    )

        ' GetControlIndex maps the clicked label back to its array position, which doubles as the
        ' help index.
        Dim ControlIndex As Integer = MyForm.GetControlIndex(Me.LinkLabelHelp, sender)

        LinkLabelHelp(ControlIndex).LinkVisited = True

        Call BrowseHelp(ControlIndex)

    End Sub

    Private Sub PictureBoxHelp_Click( _
                    ByVal sender As Object, _
                    ByVal e As System.EventArgs _
                    )

        Dim ControlIndex As Integer = MyForm.GetControlIndex(Me.PictureBoxHelp, sender)

        ' Only indices 0 to 8 have a link label, so clicks on the two extra picture boxes (indices
        ' 9 and 10) skip marking a link as visited.
        If ControlIndex <= UBound(LinkLabelHelp) Then
            LinkLabelHelp(ControlIndex).LinkVisited = True
        End If

        Call BrowseHelp(ControlIndex)

    End Sub

    Private Sub TimerStart_Tick( _
                    ByVal sender As System.Object, _
                    ByVal e As System.EventArgs _
                    ) Handles TimerStart.Tick

        ' TimerCount adds up elapsed milliseconds and drives the bar directly, so with an Interval
        ' of 100 the launch happens on the 20th tick, about two seconds after startup.
        TimerCount += TimerStart.Interval
        PBar.Value = TimerCount
        PBar.Refresh()

        If TimerCount < PBar.Maximum Then
            Exit Sub
        End If

        ' The timer is stopped before launching so that no later tick repeats the launch.
        TimerStart.Stop()

        ' Settings mode has no case here, since this timer is enabled only in launch mode.
        Select Case Mode

            Case ENUM_MODE.MODE_SBI

                Call Launch_HSBI()

            Case ENUM_MODE.MODE_OKASAN

                Call Launch_ONTP()

            Case ENUM_MODE.MODE_MATSUI

                Call Launch_NSHS()

            Case ENUM_MODE.MODE_CLICK

                Call Launch_HCHK()

            Case ENUM_MODE.MODE_RAKUTEN

                Call Launch_MKSP()

        End Select

        ' The optional pages open in new browser windows, and the pause of 500 passed to WaitTime
        ' separates the first page from the second before TimerFin starts draining the bar.
        If DispIndex Then

            mCommon.LaunchApplication_by_File( _
                                                    "iexplore.exe", _
                                                    "-new " & "http://www.tradelauncher.example/GtSubHtml/MarketSummaryWide.htm", _
                                                    True, _
                                                    ProcessWindowStyle.Normal, _
                                                    False _
                                                  )

            mCommon.WaitTime( _
                                500, _
                                False, _
                                True _
                              )

        End If

        If DispKessan Then

            mCommon.LaunchApplication_by_File( _
                                                    "iexplore.exe", _
                                                    "-new " & "http://www.kessan-calendar.example/", _
                                                    True, _
                                                    ProcessWindowStyle.Normal, _
                                                    False _
                                                  )

        End If

        ' TimerFin now counts the bar back down and ends the process when it empties.
        TimerFin.Enabled = True

    End Sub

    Private Sub TimerFin_Tick( _
                    ByVal sender As System.Object, _
                    ByVal e As System.EventArgs _
                    ) Handles TimerFin.Tick

        ' Each tick takes the timer interval off the bar, clamped at zero so that Value never
        ' drops below the bar's minimum; starting from 2000 with an Interval of 100, the bar
        ' empties in 20 ticks.
        PBar.Value = Math.Max(0, PBar.Value - TimerFin.Interval)

        ' End stops the process at once, so FormClosing, and with it SaveINI, does not run on this
        ' path.
        If PBar.Value <= 0 Then
            End
        End If

    End Sub

    Private Sub ButtonExit_Click( _
                    ByVal sender As System.Object, _
                    ByVal e As System.EventArgs _
                    ) Handles ButtonExit.Click

        Application.Exit()

    End Sub

    ''' <summary>
    ''' Runs in four steps: check the current tab's fields, collect and encrypt the credentials,
    ''' build the argument string that FormMain_Load parses, and write the .lnk file to the desktop.
    ''' </summary>
    Private Sub ButtonMakeShortCut_Click( _
                    ByVal sender As System.Object, _
                    ByVal e As System.EventArgs _
                    ) Handles ButtonMakeShortCut.Click

        Dim filePath As String = ""
        Dim ShortCutName As String = ""
        Dim IconName As String = ""
        Dim LoginIdStr As String = ""
        Dim PasswordStr As String() = New String(1) {}
        Dim ExecArguments As String
        Dim SecretKey As String

        SecretKey = System.Environment.UserName & "+TradeLauncher"

        ' Each tab index has its own required fields; only tabs 0 and 4 check an executable path,
        ' and tab 4 relies on File.Exists alone, so an empty path there fails with the "file not
        ' found" message.
        Select Case TabS.SelectedIndex

            Case 0

                If TextSbiUserName.Text = "" Then
                    MsgBox("ユーザーIDが未設定です。", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
                    Return
                End If

                If TextSbiPW.Text = "" Then
                    MsgBox("パスワードが未設定です。", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
                    Return
                End If

                If TextSbiPath.Text = "" Then
                    MsgBox("実行ファイルパスが未設定です。", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
                    Return
                End If

                If File.Exists(TextSbiPath.Text) = False Then
                    MsgBox("実行ファイルが指定のパスにありません。", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
                    Return
                End If

            Case 1

                If TextNtpID.Text = "" Then
                    MsgBox("ログインIDが未設定です。", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
                    Return
                End If

                If TextNtpPW.Text = "" Then
                    MsgBox("パスワードが未設定です。", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
                    Return
                End If

            Case 2

                If TextNshID.Text = "" Then
                    MsgBox("会員IDが未設定です。", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
                    Return
                End If

                If TextNshPW.Text = "" Then
                    MsgBox("パスワードが未設定です。", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
                    Return
                End If

            Case 3

                If TextHtkID.Text = "" Then
                    MsgBox("ユーザーIDが未設定です。", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
                    Return
                End If

                If TextHtkPW.Text = "" Then
                    MsgBox("パスワードが未設定です。", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
                    Return
                End If

            Case 4

                If TextMksID.Text = "" Then
                    MsgBox("ユーザーIDが未設定です。", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
                    Return
                End If

                If TextMksPW.Text = "" Then
                    MsgBox("パスワードが未設定です。", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
                    Return
                End If

                If File.Exists(TextMksPath.Text) = False Then
                    MsgBox("実行ファイルが指定のパスにありません。", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
                    Return
                End If

        End Select

        ' PasswordStr(1), the order password, is filled only for tabs 0 and 3, so on other tabs it
        ' stays empty.
        Select Case TabS.SelectedIndex

            Case 0

                LoginIdStr = TextSbiUserName.Text
                PasswordStr(0) = TextSbiPW.Text
                PasswordStr(1) = TextSbiOrderPW.Text

            Case 1

                LoginIdStr = TextNtpID.Text
                PasswordStr(0) = TextNtpPW.Text

            Case 2

                LoginIdStr = TextNshID.Text
                PasswordStr(0) = TextNshPW.Text

            Case 3

                LoginIdStr = TextHtkID.Text
                PasswordStr(0) = TextHtkPW.Text
                PasswordStr(1) = TextHtkOrderPW.Text

            Case 4

                LoginIdStr = TextMksID.Text
                PasswordStr(0) = TextMksPW.Text

        End Select

        ' Empty fields are left empty rather than encrypted, so a missing order password produces
        ' "/p2 " followed by nothing.
        If LoginIdStr <> "" Then
            LoginIdStr = mCommon.Crypt_EncryptString(LoginIdStr, SecretKey & "Id")
        End If

        If PasswordStr(0) <> "" Then
            PasswordStr(0) = mCommon.Crypt_EncryptString(PasswordStr(0), SecretKey & "Pw")
        End If

        If PasswordStr(1) <> "" Then
            PasswordStr(1) = mCommon.Crypt_EncryptString(PasswordStr(1), SecretKey & "P2")
        End If

        ' The mode number is the tab index plus one, so tab 2 gives "/mode 3 ", which
        ' FormMain_Load reads back with CInt.
        ExecArguments = "/mode " & (TabS.SelectedIndex + 1).ToString.Trim & " "

        Select Case TabS.SelectedIndex

            Case 0

                ' Only the path is wrapped in quotes, so that spaces in it survive as a single
                ' argument.
                ExecArguments = ExecArguments & _
                                "/id " & LoginIdStr & " " & _
                                "/pw " & PasswordStr(0) & " " & _
                                "/p2 " & PasswordStr(1) & " " & _
                                "/path " & """" & TextSbiPath.Text & """"

                ShortCutName = "HYPER SBI"
                IconName = "HSBI"

            Case 1

                ' IIf returns Object, hence the ToString; "/path" is appended only when the
                ' shortcut text box is filled.
                ExecArguments = ExecArguments & _
                                "/id " & LoginIdStr & " " & _
                                "/pw " & PasswordStr(0) & _
                                IIf(TextNtpShortcut.Text <> "", " /path " & """" & TextNtpShortcut.Text & """", "").ToString

                ShortCutName = "ネットトレーダープレミアム"
                IconName = "ONTP"

            Case 2

                ExecArguments = ExecArguments & _
                                "/id " & LoginIdStr & " " & _
                                "/pw " & PasswordStr(0)

                ShortCutName = "ネットストックハイスピード"
                IconName = "NSHS"

            Case 3

                ExecArguments = ExecArguments & _
                                "/id " & LoginIdStr & " " & _
                                "/pw " & PasswordStr(0) & " " & _
                                "/p2 " & PasswordStr(1)

                ShortCutName = "スーパーはっちゅう君"
                IconName = "HTCK"

            Case 4

                ' For this tab "/p2" is written with no value, and "/code" takes the numeric value
                ' from UpDownMksCode.
                ExecArguments = ExecArguments & _
                                "/id " & LoginIdStr & " " & _
                                "/pw " & PasswordStr(0) & " " & _
                                "/p2 " & " " & _
                                "/code " & UpDownMksCode.Value & " " & _
                                "/path " & """" & TextMksPath.Text & """"

                ShortCutName = "マーケットスピード"
                IconName = "MKSP"

        End Select

        ' These flags are read back in FormMain_Load with CommandLine_CheckAccord, where presence
        ' alone turns each option on.
        If CheckBoxIndex.Checked Then
            ExecArguments = ExecArguments & " " & "/index"
        End If

        If CheckBoxKessan.Checked Then
            ExecArguments = ExecArguments & " " & "/kessan"
        End If

        ' Each tool has one fixed shortcut name on the desktop, so building a second shortcut for
        ' the same tool targets the same file.
        filePath = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & "\" & ShortCutName & ".Lnk"

        If IO.File.Exists(filePath) Then
            If MsgBox("既に同名のショートカットファイルがあります。上書きしますか？" & vbCrLf & _
                      "(同一ツールのショートカットを複数作成したい場合は、予め先に作成したショートカットをリネームしておく必要があります)", _
                      MsgBoxStyle.Question Or MsgBoxStyle.YesNo _
                     ) = MsgBoxResult.No Then Exit Sub
        End If

        ' The shortcut points back at this executable with the built arguments, uses the startup
        ' folder as its working directory, and takes its icon from the Icons subfolder, named by
        ' IconName.
        Call mShortCut.MakeShortCut( _
                                          filePath, _
                                          Application.ExecutablePath, _
                                          Application.StartupPath, _
                                          ExecArguments, _
                                          Application.StartupPath & "\Icons\" & IconName & ".ico", _
                                          "", _
                                          1, _
                                          "" _
                                         )

        MsgBox("デスクトップにショートカットを作成しました。", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly)

    End Sub

    Private Sub ButtonSbiPath_Click( _
                    ByVal sender As System.Object, _
                    ByVal e As System.EventArgs _
                    ) Handles ButtonSbiPath.Click

        Dim Target As String = ""

        ' An empty result from MyDialog.OpenFile leaves the current path untouched.
        Target = MyDialog.OpenFile(OpenFileDialogExe, _
                                   "HYPER SBI 実行ファイル(ETHtsMain.exe)|ETHtsMain.exe", _
                                   System.Environment.GetFolderPath(System.Environment.SpecialFolder.ProgramFiles), _
                                   "", _
                                   True _
                                  )

        If Target <> "" Then
            TextSbiPath.Text = Target
        End If

    End Sub

    Private Sub ButtonMksPath_Click( _
                    ByVal sender As System.Object, _
                    ByVal e As System.EventArgs _
                    ) Handles ButtonMksPath.Click

        Dim Target As String = ""

        ' Same flow as ButtonSbiPath_Click, filtered to a different launcher file name.
        Target = MyDialog.OpenFile(OpenFileDialogExe, _
                                   "MarketSpeed 起動ファイル(MLauncher.exe)|MLauncher.exe", _
                                   System.Environment.GetFolderPath(System.Environment.SpecialFolder.ProgramFiles), _
                                   "", _
                                   True _
                                  )

        If Target <> "" Then
            TextMksPath.Text = Target
        End If

    End Sub

    ''' <summary>
    ''' Maps a help index from LinkLabelHelp or PictureBoxHelp to an address, so the case numbers
    ''' must follow the array order set in FormMain_Load; an index outside 0 to 10 leaves UrlAddress
    ''' empty and still passes it on.
    ''' </summary>
    Private Sub BrowseHelp( _
                    ByVal Index As Integer _
                    )

        Dim UrlAddress As String = ""

        Select Case Index

            Case 0

                UrlAddress = "http://www.tradelauncher.example/Windows_TradeLauncher.htm#HowTo"

            Case 1

                UrlAddress = "https://www.sbisec.co.jp"

            Case 2

                UrlAddress = "https://www.sbisec.co.jp/ETGate/WPLETmgR001Control?OutSide=on&getFlg=on&burl=search_home&cat1=home&cat2=service&dir=service&file=home_het.html"

            Case 3

                UrlAddress = "http://www.okasan-online.co.jp/"

            Case 4

                UrlAddress = "http://www.okasan-online.co.jp/ont/series/ont_premium/"

            Case 5

                UrlAddress = "http://www.matsui.co.jp/"

            Case 6

                UrlAddress = "http://www.matsui.co.jp/service/pc/ns_highspeed/index.html"

            Case 7

                UrlAddress = "https://www.click-sec.com/"

            Case 8

                UrlAddress = "https://www.click-sec.com/corp/tool/superhatchukun/"

            Case 9

                UrlAddress = "http://www.tradelauncher.example/GtSubHtml/MarketSummaryWide.htm"

            Case 10

                UrlAddress = "http://www.kessan-calendar.example/"

        End Select

        ' The address itself is passed as the file to launch, with no arguments.
        Call mCommon.LaunchApplication_by_File( _
                                                    UrlAddress, _
                                                    "", _
                                                    True, _
                                                    ProcessWindowStyle.Normal, _
                                                    False _
                                                  )

    End Sub

End Class
