Imports TLauncher

''' <summary>
''' Sharing the "window" collection with ShortcutTests keeps these classes from running in parallel
''' while they use the one default FormMain.
''' </summary>
<Collection("window")>
Public Class SettingsTests
    <Fact>
    Public Sub WindowOpensInSettingsModeWithItsTabs()
        Dim Form = Ui.OpenSettings()

        Assert.EndsWith(" 設定モード", Form.Text)
        ' The tab order is 1, 2, 4, 3, the order of the TabPages collection, not the order of the
        ' names.
        Assert.Equal({"TabPage1", "TabPage2", "TabPage4", "TabPage3"}, Form.TabS.TabPages.Cast(Of TabPage).Select(Function(T) T.Name))
        Assert.False(Form.TimerStart.Enabled)
        Assert.True(Form.PanelSetup.Visible)
        Ui.Close(Form)
    End Sub

    <Fact>
    Public Sub SettingsSurviveARestartAndPasswordsAreNotReadable()
        ' Starting without an INI means only the values set here can reach the file.
        Ui.DeleteIni()
        Dim Form = Ui.OpenSettings()
        Form.TextSbiUserName.Text = "taro-id"
        Form.TextSbiPW.Text = "sbi-secret"
        Form.TextSbiPath.Text = "tools\ETHtsMain.exe"
        Form.TextNtpShortcut.Text = "ntp.lnk"
        Form.TextHtkOrderPW.Text = "4711"
        Form.UpDownMksCode.Value = 7203
        Form.CheckBoxKessan.Checked = False
        Form.TabS.SelectedIndex = 3
        ' Closing the window is what saves the settings; the file is read only after this.
        Ui.Close(Form)

        Dim Ini As String = File.ReadAllText(Ui.IniPath())
        ' The user name and password must not appear as plain text anywhere in the saved INI.
        Assert.DoesNotContain("taro-id", Ini)
        Assert.DoesNotContain("sbi-secret", Ini)

        Form = Ui.OpenSettings()
        Assert.Equal("taro-id", Form.TextSbiUserName.Text)
        Assert.Equal("sbi-secret", Form.TextSbiPW.Text)
        Assert.Equal("tools\ETHtsMain.exe", Form.TextSbiPath.Text)
        Assert.Equal("ntp.lnk", Form.TextNtpShortcut.Text)
        Assert.Equal("4711", Form.TextHtkOrderPW.Text)
        Assert.Equal(7203D, Form.UpDownMksCode.Value)
        Assert.False(Form.CheckBoxKessan.Checked)
        ' CheckBoxIndex was never touched and keeps its default of True across the save and
        ' reload.
        Assert.True(Form.CheckBoxIndex.Checked)
        Assert.Equal(3, Form.TabS.SelectedIndex)
        Ui.Close(Form)
    End Sub

    <Fact>
    Public Sub FirstStartWithoutIniShowsTheDesignersDefaults()
        Ui.DeleteIni()
        Dim Form = Ui.OpenSettings()

        ' With no INI, every control keeps its designer value, such as 1000 for the code and the
        ' first tab.
        Assert.Equal("", Form.TextSbiUserName.Text)
        Assert.True(Form.CheckBoxIndex.Checked)
        Assert.True(Form.CheckBoxKessan.Checked)
        Assert.Equal(1000D, Form.UpDownMksCode.Value)
        Assert.Equal(0, Form.TabS.SelectedIndex)
        Ui.Close(Form)
    End Sub
End Class
