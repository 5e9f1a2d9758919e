Imports TLauncher

<Collection("window")>
Public Class ShortcutTests
    ''' <summary>
    ''' With "Id", "Pw" or "P2" appended, this key decrypts the matching option in the link's
    ''' arguments. It is tied to the current user name.
    ''' </summary>
    Private ReadOnly Key As String = Environment.UserName & "+TradeLauncher"
    Private ReadOnly LinkFile As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), "HYPER SBI.Lnk")

    Private Function FillSbiTab() As FormMain
        ' Each test starts without the desktop link, so the button's result can be checked on its
        ' own.
        File.Delete(LinkFile)
        Dim Form = Ui.OpenSettings()
        Form.TabS.SelectedIndex = 0
        Form.TextSbiUserName.Text = "taro"
        Form.TextSbiPW.Text = "pw-one"
        Form.TextSbiOrderPW.Text = "pw-two"
        Form.TextSbiPath.Text = Ui.Stub("ETHtsMain.exe")
        Form.CheckBoxIndex.Checked = True
        Form.CheckBoxKessan.Checked = False
        Return Form
    End Function

    <Fact>
    Public Sub ButtonMakesALinkToTheProgramWithEncryptedLogIn()
        Dim Form = FillSbiTab()

        ' A successful click must raise exactly one dialog, the creation notice.
        Dim Said = Ui.Answer(DialogResult.OK, Sub() Form.ButtonMakeShortCut.PerformClick())
        Ui.Close(Form)

        Assert.Equal({"デスクトップにショートカットを作成しました。"}, Said)
        Dim Link = Ui.ReadLink(LinkFile)
        ' The link starts the launcher itself. The chosen program path is passed through /path,
        ' and /index follows because CheckBoxIndex is checked.
        Assert.Equal(Application.ExecutablePath, Link("Target"))
        Assert.Equal(Application.StartupPath & "\Icons\HSBI.ico", Link("IconLocation"))
        Dim Args As String = Link("Arguments")
        Assert.StartsWith("/mode 1 /id ", Args)
        Assert.EndsWith("/path """ & Ui.Stub("ETHtsMain.exe") & """ /index", Args)
        ' The user name must appear in the arguments only in encrypted form.
        Assert.DoesNotContain("taro", Args)
        Assert.Equal("taro", mCommon.Crypt_DecryptString(Ui.Arg(Args, "/id"), Key & "Id"))
        Assert.Equal("pw-one", mCommon.Crypt_DecryptString(Ui.Arg(Args, "/pw"), Key & "Pw"))
        Assert.Equal("pw-two", mCommon.Crypt_DecryptString(Ui.Arg(Args, "/p2"), Key & "P2"))
        ' Another user's key gives nothing back.
        Assert.Equal("", mCommon.Crypt_DecryptString(Ui.Arg(Args, "/pw"), "someone+TradeLauncherPw"))
    End Sub

    <Fact>
    Public Sub EmptyRequiredFieldWarnsAndOverwriteNoKeepsTheFile()
        Dim Form = FillSbiTab()
        ' An empty password must stop creation with a single warning and leave no link file.
        Form.TextSbiPW.Text = ""

        Dim Said = Ui.Answer(DialogResult.OK, Sub() Form.ButtonMakeShortCut.PerformClick())
        Assert.Equal({"パスワードが未設定です。"}, Said)
        Assert.False(File.Exists(LinkFile))

        ' A link file that already exists triggers an overwrite prompt. Answering No must leave
        ' its content untouched.
        File.WriteAllText(LinkFile, "older link")
        Form.TextSbiPW.Text = "pw-one"
        Said = Ui.Answer(DialogResult.No, Sub() Form.ButtonMakeShortCut.PerformClick())
        Ui.Close(Form)

        Assert.Single(Said)
        Assert.StartsWith("既に同名のショートカットファイルがあります。", Said(0))
        Assert.Equal("older link", File.ReadAllText(LinkFile))
    End Sub
End Class
