Imports TLauncher

Public Class RuleTests
    <Theory>
    <InlineData("a&c", False)>
    <InlineData("a|c&d", True)>
    <InlineData("(a|c)&d", False)>
    Public Sub LogicTermsFollowAndBeforeOrAndParentheses(Expression As String, Result As Boolean)
        ' Only a and b are present. "a&c" fails on c. "a|c&d" is a|(c&d), true through a. The
        ' parentheses force (a|c)&d, which fails on d.
        Assert.Equal(Result, CommonArr.HaveStrLogic({"a", "b"}, Expression))
    End Sub

    <Fact>
    Public Sub BrowserModeIsWrittenToAndReadFromTheRegistry()
        Dim ExeName As String = "tl-test-" & Guid.NewGuid().ToString("N") & ".exe"
        MyWeb.ModeIE = 11

        ' With False, the value is only read back, and nothing has been stored yet, so it reads 0.
        ' After True writes 10 and 8, a False call with zeros reads 10000 and 80000, so False does
        ' not store its arguments.
        MyWeb.WebBrowser_SetDocumentModeForWebBrowserComponent(ExeName, False, 10, 8)
        Assert.Equal(0, MyWeb.ModeIE_BrowserEmulation)

        MyWeb.WebBrowser_SetDocumentModeForWebBrowserComponent(ExeName, True, 10, 8)
        MyWeb.WebBrowser_SetDocumentModeForWebBrowserComponent(ExeName, False, 0, 0)
        Assert.Equal(10000, MyWeb.ModeIE_BrowserEmulation)
        Assert.Equal(80000, MyWeb.ModeIE_DocumentCompatibleMode)
    End Sub

    <Fact>
    Public Sub AProgramThatIsNotThereIsNotStarted()
        ' A missing executable yields False rather than an exception.
        Assert.False(mCommon.LaunchApplication_by_File("tl-no-such-tool.exe", "", False))
    End Sub
End Class
