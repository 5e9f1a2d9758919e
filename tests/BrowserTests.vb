Imports TLauncher

''' <summary>
''' xUnit does not run tests in the same collection in parallel, so tests in this collection open
''' their windows one at a time.
''' </summary>
<Collection("window")>
Public Class BrowserTests
    <Fact>
    Public Sub HelpLinksAndPicturesOpenTheirAddressesInTheBrowser()
        ' The log receives one line per browser launch. It is deleted first so that line counts
        ' start at zero.
        Dim Log As String = IO.Path.Combine(IO.Path.GetTempPath(), "tl-browser.log")
        File.Delete(Log)
        Environment.SetEnvironmentVariable("TL_STUB_LOG", Log)
        Dim Form = Ui.OpenSettings()
        Dim Expected As New List(Of String)

        For I As Integer = 0 To UBound(Form.PictureBoxHelp)
            If I <= UBound(Form.LinkLabelHelp) Then
                Dim Link = Form.LinkLabelHelp(I)
                ' The click handlers are protected, so reflection calls them as a real click
                ' would.
                GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                    Invoke(Link, {New LinkLabelLinkClickedEventArgs(Link.Links(0))})
                Assert.True(Link.LinkVisited)
            End If
            GetType(PictureBox).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                Invoke(Form.PictureBoxHelp(I), {EventArgs.Empty})
            ' Two new lines are expected when the index has both a link and a picture, and one
            ' when it has only a picture.
            Dim Count As Integer = If(I <= UBound(Form.LinkLabelHelp), 2, 1)
            Dim Deadline As Date = Now.AddSeconds(10)
            ' Polls every 50 ms for up to 10 s, because the opener runs asynchronously. AndAlso
            ' binds tighter than OrElse, so the loop ends on the full count or at the deadline.
            Do Until File.Exists(Log) AndAlso File.ReadAllLines(Log).Length = Expected.Count + Count OrElse Now > Deadline
                Threading.Thread.Sleep(50)
            Loop
            Dim Lines = File.ReadAllLines(Log)
            ' Link and picture of one index open the same address.
            Assert.Equal(Lines(Lines.Length - 1), Lines(Expected.Count))
            ' Records the new lines so that the next index counts from here.
            Expected.AddRange(Lines.Skip(Expected.Count))
        Next
        Ui.Close(Form)

        ' Drops the command before the first space, keeping the address. Distinct keeps the order
        ' of first appearance, which the index checks below rely on.
        Dim Urls = Expected.Distinct().Select(Function(L) L.Substring(L.IndexOf(" "c) + 1)).ToArray()
        Assert.All(Expected, Sub(L) Assert.StartsWith(Ui.Stub("xdg-open") & " ", L))
        Assert.Equal(11, Urls.Length)
        Assert.Equal("http://www.tradelauncher.example/Windows_TradeLauncher.htm#HowTo", Urls(0))
        Assert.Equal("https://www.sbisec.co.jp", Urls(1))
        Assert.Equal("https://www.click-sec.com/corp/tool/superhatchukun/", Urls(8))
        Assert.Equal("http://www.kessan-calendar.example/", Urls(10))
    End Sub

    <Fact>
    Public Sub FileChooserFillsTheSbiPathAndCancelKeepsIt()
        Dim Form = Ui.OpenSettings()
        Form.TextSbiPath.Text = "before"

        ' Passing Nothing acts as cancelling the chooser, so the text must stay "before".
        Ui.ChooseFile(Nothing, Sub() Form.ButtonSbiPath.PerformClick())
        Assert.Equal("before", Form.TextSbiPath.Text)

        Ui.ChooseFile(Ui.Stub("ETHtsMain.exe"), Sub() Form.ButtonSbiPath.PerformClick())
        Ui.Close(Form)
        Assert.Equal(Ui.Stub("ETHtsMain.exe"), Form.TextSbiPath.Text)
    End Sub
End Class
