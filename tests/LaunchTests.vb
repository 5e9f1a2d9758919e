Imports TLauncher

''' <summary>
''' Starts the program as a shortcut does, in its own process, with the stand-in tools of stubs/bin
''' first on PATH. Each stand-in records how it was started.
''' </summary>
Public Class LaunchTests
    Private Shared ReadOnly Key As String = Environment.UserName & "+TradeLauncher"

    Private Shared Function Launch(Arguments As String, Log As String) As Process
        Dim Info As New ProcessStartInfo("mono", """" & GetType(FormMain).Assembly.Location & """ " & Arguments) With {
            .UseShellExecute = False, .WorkingDirectory = Ui.Root}
        Info.EnvironmentVariables("PATH") = IO.Path.Combine(Ui.Root, "stubs", "bin") & ":" & Environment.GetEnvironmentVariable("PATH")
        Info.EnvironmentVariables("MONO_IOMAP") = "all"
        Info.EnvironmentVariables("TL_STUB_LOG") = Log
        File.Delete(Log)
        Return Process.Start(Info)
    End Function

    Private Shared Function LogIn(Optional P2 As String = "") As String
        Return "/id " & mCommon.Crypt_EncryptString("taro", Key & "Id") &
               " /pw " & mCommon.Crypt_EncryptString("pw-one", Key & "Pw") &
               If(P2 = "", "", " /p2 " & mCommon.Crypt_EncryptString(P2, Key & "P2"))
    End Function

    <Fact>
    Public Sub EachModeStartsItsOwnToolAndEndsByItself()
        ' Tool paths are given relative to the working folder: the command-line reader takes a word
        ' that begins with "/" for the next option.
        Dim Runs = {(1, LogIn("pw-two") & " /path stubs/bin/ETHtsMain.exe /index /kessan", "stubs/bin/ETHtsMain.exe "),
                    (2, LogIn(), "stubs/bin/ONTP.exe "),
                    (3, LogIn(), "stubs/bin/NSHS.exe "),
                    (4, LogIn("4711"), "stubs/bin/HTCK.exe "),
                    (5, LogIn() & " /code 7203 /path stubs/bin/MLauncher.exe", "stubs/bin/MLauncher.exe 7203")}
        Dim Logs = Runs.Select(Function(R) IO.Path.Combine(IO.Path.GetTempPath(), "tl-launch-" & R.Item1 & ".log")).ToArray()
        Dim Started = Runs.Select(Function(R, I) Launch("/mode " & R.Item1 & " " & R.Item2, Logs(I))).ToArray()

        For I As Integer = 0 To Runs.Length - 1
            Assert.True(Started(I).WaitForExit(90000), "mode " & Runs(I).Item1 & " did not end")
            Dim Record = File.ReadAllLines(Logs(I))
            Assert.EndsWith(Runs(I).Item3, Record(0))
        Next
        Assert.Equal({"-new http://www.tradelauncher.example/GtSubHtml/MarketSummaryWide.htm", "-new http://www.kessan-calendar.example/"},
                     File.ReadAllLines(Logs(0)).Skip(1).Select(Function(L) L.Substring(L.IndexOf(" "c) + 1)))
    End Sub

    <Fact>
    Public Sub InvisibleLaunchKeepsTheWindowOutOfSight()
        ' Under Mono, Load runs while the window is being mapped, so the window is in sight for a moment
        ' before the hide that Load queues takes effect; it must not stay in sight.
        Dim Seen As Integer = 0
        Dim Run = Launch("/mode 3 " & LogIn() & " /invisible", IO.Path.Combine(IO.Path.GetTempPath(), "tl-invisible.log"))

        Dim Deadline As Date = Now.AddSeconds(90)
        Do Until Run.WaitForExit(500)
            Assert.True(Now < Deadline, "the launch did not end")
            Dim Search As New ProcessStartInfo("xdotool", "search --onlyvisible --name Ver\.") With {.UseShellExecute = False, .RedirectStandardOutput = True}
            Using Xdo = Process.Start(Search)
                Seen = If(Xdo.StandardOutput.ReadToEnd().Trim() = "", 0, Seen + 1)
                Xdo.WaitForExit()
            End Using
            Assert.True(Seen < 2, "the window stayed in sight")
        Loop

        Assert.EndsWith("stubs/bin/NSHS.exe ", File.ReadAllLines(IO.Path.Combine(IO.Path.GetTempPath(), "tl-invisible.log"))(0))
    End Sub
End Class
