Imports System.Net
Imports System.Net.Sockets
Imports TLauncher

''' <summary>
''' The program's own library modules: sorting, text, web-page parsing, files and time.
''' </summary>
Public Class LibraryTests
    ''' <summary>
    ''' Get_SortDouble and Get_SortDate return the original indexes in sorted order rather than the
    ''' sorted values. For example, {+Infinity, 1.5} sorted ascending gives {1, 0}: index 1 (1.5)
    ''' comes first and index 0 (+Infinity) last.
    ''' </summary>
    <Fact>
    Public Sub SelectionSortsGiveEveryPositionOnceAtTheEndsOfTheRange()
        Assert.Equal({1, 0}, CommonSort.Get_SortDouble({Double.PositiveInfinity, 1.5}, SortOrder.Ascending))
        Assert.Equal({1, 0}, CommonSort.Get_SortDouble({Double.NegativeInfinity, 1.5}, SortOrder.Descending))
        ' Date.MinValue is below 1/2/2020, so in descending order it comes last. The next line
        ' mirrors this with MaxValue in ascending order; both check that the extreme values of the
        ' type are placed rather than skipped or repeated.
        Assert.Equal({1, 0}, CommonSort.Get_SortDate({Date.MinValue, #1/2/2020#}, SortOrder.Descending))
        Assert.Equal({1, 0}, CommonSort.Get_SortDate({Date.MaxValue, #1/2/2020#}, SortOrder.Ascending))
        ' Nothing counts as "", the smallest string.
        Assert.Equal({1, 2, 0}, CommonSort.Get_SortString({"b", Nothing, "a"}, SortOrder.Ascending))
    End Sub

    <Fact>
    Public Sub TokensAreCutAndReplacedOnlyWhereTheirMarkersStand()
        ' Ofst is set back to 1 before each call, so every case starts at the first character of
        ' the same text.
        Dim Ofst As Integer = 1
        ' With an empty end marker, the text after "[" is replaced by "X" and everything up to and
        ' including the marker is kept: "abc[def" becomes "abc[X".
        Assert.Equal("abc[X", mStr.MidTokenReplace(Ofst, "abc[def", "X", "[", ""))
        Ofst = 1
        ' "]" never occurs in the text, so with the last argument True the result is empty rather
        ' than a partial replacement. CutToken below behaves the same way.
        Assert.Equal("", mStr.MidTokenReplace(Ofst, "abc[def", "X", "[", "]", True))
        Ofst = 1
        Assert.Equal("", mStr.CutToken(Ofst, "abc[def", "[", "]", True))
        ' Starting at position 5, the final ")", the match is the outer "(" at position 1.
        ' Positions are 1-based, and the inner pair is stepped over.
        Assert.Equal(1, mStr.Find_PairParenthesis("((a))", 5))
    End Sub

    <Fact>
    Public Sub LinesAndCommentsAreReadToTheEnd()
        Dim Txt As String = "ab" & vbCrLf & "c"
        Dim Ofst As Integer = 1
        ' Each call returns the text up to the next CrLf and leaves Ofst after it, so the second
        ' call reads "c". The last line has no CrLf and still comes back whole.
        Assert.Equal("ab", mStr.GetLine(Txt, Ofst))
        Assert.Equal("c", mStr.GetLine(Txt, Ofst))

        ' Offset 6 is the "d" (a=1, b=2, CR=3, LF=4, c=5, d=6). With True, the call returns the
        ' whole line "cd" holding that offset, not just "d".
        Ofst = 6
        Assert.Equal("cd", mStr.GetLine("ab" & vbCrLf & "cd", Ofst, True))

        ' A line that closes one block comment and opens another leaves the nesting as it was.
        Dim Remain As Long = 0
        ' Remain carries the block-comment nesting in and out. " b " is the only text outside both
        ' comment parts.
        Assert.Equal(" b ", mStr.StrExcludeComment("a */ b /* c", True, False, Remain))
        Assert.Equal(0L, Remain)
    End Sub

    <Fact>
    Public Sub LinksAndTagsAreFoundInTheirOrder()
        Dim Html As String = "<a href=""top.js""></a><a href=""a.htm"">A</a><a href=""b.txt"">B</a><a href=""c.css"">C</a>"
        ' By default the links come back in document order, including the one from the empty
        ' anchor.
        Assert.Equal({"top.js", "a.htm", "b.txt", "c.css"}, MyWeb.WebBrowser_GetLinks(Html))
        ' SORT_FILETYPE gives css, htm, js, txt, which matches ordering by extension rather than
        ' by name or position.
        Assert.Equal({"c.css", "a.htm", "top.js", "b.txt"}, MyWeb.WebBrowser_GetLinks(Html, FlgLnk:=MyWeb.EnumWebLinkAbstract.SORT_FILETYPE))
        Assert.Equal({"http://host/dir/x.htm"}, MyWeb.WebBrowser_GetLinks("<a href=""../x.htm"">X</a>", , "http://host/dir/sub/", MyWeb.EnumWebLinkAbstract.FULLPATH))

        ' Only the content of the first matching tag is returned, even though the second tag has
        ' attributes.
        Assert.Equal("one", MyWeb.XmlTagGet("<r><item>one</item><item a=""1"">two</item></r>", "item"))
    End Sub

    <Fact>
    Public Sub CsvRowsOfAnyLengthAreReadAndTheFileIsLetGo()
        Dim Csv As String = IO.Path.GetTempFileName()
        File.WriteAllText(Csv, "a,b" & vbCrLf & "c,d,e" & vbCrLf & "f" & vbCrLf)

        ' The table is indexed (column, row) and sized to the longest row, here 3 by 3. Cells past
        ' the end of a shorter row stay Nothing.
        Dim Table = mFile.ReadCsvToArray(Csv)
        Assert.Equal({"a", "b", Nothing, "c", "d", "e", "f", Nothing, Nothing},
                     {Table(0, 0), Table(1, 0), Table(2, 0), Table(0, 1), Table(1, 1), Table(2, 1), Table(0, 2), Table(1, 2), Table(2, 2)})
        ' Opening with FileShare.None throws if any handle is still open, so this checks that the
        ' reader released the CSV.
        File.Open(Csv, FileMode.Open, FileAccess.ReadWrite, FileShare.None).Close()
        File.Delete(Csv)
    End Sub

    <Fact>
    Public Sub MissingFilesGiveEmptyResults()
        Dim Missing As String = IO.Path.Combine(IO.Path.GetTempPath(), "tl-no-such-file.txt")
        Dim Text As String = Nothing, Tokens() As String = Nothing

        ' Each dialog is answered with OK and its text recorded. Each of the two reads of the
        ' missing file must raise exactly one dialog.
        Dim Said = Ui.Answer(DialogResult.OK, Sub()
                                                  Text = mFile.OpenReadString(Missing)
                                                  Tokens = mFile.OpenReadToken(Missing)
                                              End Sub)
        Assert.Equal(2, Said.Count)
        Assert.Equal("", Text)
        Assert.Empty(Tokens)
        ' This call runs outside Answer, so a dialog here would block the test instead of being
        ' closed.
        Assert.Equal("", mFile.GetShortFileName(Missing))
    End Sub

    <Fact>
    Public Sub ADownloadCutShortLetsTheFileGo()
        ' Port 0 lets the system choose a free port, which is read back from LocalEndpoint when
        ' the URL is built.
        Dim Server As New TcpListener(IPAddress.Loopback, 0)
        Server.Start()
        Dim Serve = Threading.Tasks.Task.Run(Sub()
                                                 Using Client = Server.AcceptTcpClient(), Stream = Client.GetStream()
                                                     ' The request is read once and then discarded. The
                                                     ' reply announces a chunk of hex "a" = 10 bytes and
                                                     ' sends it, then closes without the final
                                                     ' zero-length chunk, so the transfer ends early.
                                                     Stream.Read(New Byte(4095) {}, 0, 4096)
                                                     Dim Head = Text.Encoding.ASCII.GetBytes("HTTP/1.1 200 OK" & vbCrLf & "Transfer-Encoding: chunked" & vbCrLf & vbCrLf & "a" & vbCrLf & "0123456789" & vbCrLf)
                                                     Stream.Write(Head, 0, Head.Length)
                                                 End Using
                                             End Sub)
        Dim Target As String = IO.Path.GetTempFileName()

        Dim Message As String = New UPD().DownloadUpd("http://localhost:" & CType(Server.LocalEndpoint, IPEndPoint).Port & "/upd", Target)
        ' The server task is awaited before the listener stops, so the reply has been written and
        ' the socket closed.
        Serve.Wait()
        Server.Stop()

        ' A non-empty message is how DownloadUpd reports the broken transfer. The exclusive open
        ' below then checks that the target file was released.
        Assert.NotEqual("", Message)
        File.Open(Target, FileMode.Open, FileAccess.ReadWrite, FileShare.None).Close()
        File.Delete(Target)
    End Sub

    <Fact>
    Public Sub TimesAreSplitAndComparedByDay()
        ' The time-only literal has the date 1/1/0001, yet it must compare as the same day as
        ' today at 01:00. A value with no date part therefore counts as today.
        Assert.True(mCommon.Check_SameDay(Date.Today.AddHours(1), #10:00:00 AM#))

        Dim Hours, Minutes, Seconds As Integer
        ' timeGetTime counts milliseconds, so subtracting 5,400,000 ms places the start 90 minutes
        ' back. The outputs are 1 hour, 90 minutes and 5400 seconds, each a total in its own unit
        ' rather than a clock remainder.
        mCommon.Get_TimerMinute(WindowsAPI.timeGetTime() - 5400000, Hours, Minutes, Seconds)
        Assert.Equal({1, 90, 5400}, {Hours, Minutes, Seconds})
    End Sub
End Class
