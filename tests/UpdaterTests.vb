' Starts the built updater as the README does (stubs/start, here in a new install folder) and watches it from
' outside: its message boxes through xdotool, the files that it downloads and starts, its exit.
' The update server (stubs/server/setup) runs; each test sets the files it serves.
Public Class UpdaterTests
    Implements IDisposable

    Shared ReadOnly Root As String = Path.GetFullPath(Path.Combine(AppContext.BaseDirectory, "../../../.."))
    Const Served As String = "/tmp/sharez-server/www/sharez/app/"
    Shared ReadOnly StandIn As Byte() = File.ReadAllBytes(Root + "/stubs/Sharez/bin/Debug/net48/Sharez.exe")
    ReadOnly Folder As String = Directory.CreateTempSubdirectory().FullName + "/"
    Dim Updater As Process

    ' conf_check holds each character of the version plus 30: "OPLNO" is 12.01; the server's page says 12.02.
    Sub Start(confCheck As String, update As Byte(), Optional page As Boolean = True, Optional sharez As Boolean = False)
        If confCheck IsNot Nothing Then File.WriteAllText(Folder + "conf_check", confCheck)
        If sharez Then File.WriteAllBytes(Folder + "Sharez.exe", StandIn)
        File.Delete(Served + "version.html")
        If page Then File.Copy(Root + "/stubs/server/version.html", Served + "version.html")
        File.Delete(Served + "update.exe")
        If update IsNot Nothing Then File.WriteAllBytes(Served + "update.exe", update)
        Updater = Process.Start("bash", {Root + "/stubs/start", Folder})
    End Sub

    Shared Function XDoTool(ParamArray args As String()) As String
        Dim info As New ProcessStartInfo("xdotool", args) With {.RedirectStandardOutput = True}
        info.Environment("DISPLAY") = If(Environment.GetEnvironmentVariable("DISPLAY"), ":99")
        Return Process.Start(info).StandardOutput.ReadToEnd().Trim()
    End Function

    Shared Sub WaitUntil(done As Func(Of Boolean))
        Dim limit As Date = Now.AddSeconds(30)
        Do Until done()
            Assert.True(Now < limit, "timed out")
            Threading.Thread.Sleep(200)
        Loop
    End Sub

    ' Waits for a message box of the updater (a window named SharezUpdater) and returns its id.
    Shared Function Box() As String
        Dim found As String = ""
        WaitUntil(Function()
                      found = XDoTool("search", "--onlyvisible", "--name", "^SharezUpdater$")
                      Return found <> ""
                  End Function)
        Return found
    End Function

    ' Answers a message box with Return and waits until it is gone.
    Shared Sub Answer(found As String)
        XDoTool("key", "Return")
        WaitUntil(Function() XDoTool("search", "--onlyvisible", "--name", "^SharezUpdater$") <> found)
    End Sub

    Function Started() As String
        Return If(File.Exists(Folder + "started.txt"), File.ReadAllText(Folder + "started.txt"), "")
    End Function

    ' Waits for the updater's exit, then for what it started ("" for nothing) to note its start.
    Sub AssertExitsHavingStarted(program As String)
        Assert.True(Updater.WaitForExit(30000))
        If program <> "" Then WaitUntil(Function() Started() <> "")
        Assert.Equal(program, Started().TrimEnd())
    End Sub

    <Fact>
    Sub WithoutConfCheckShowsError908First()
        Start(Nothing, StandIn)
        Box()
        Assert.Equal("", Started())
    End Sub

    <Fact>
    Sub SameVersionShowsBothAndStartsSharez()
        Start("OPLNP", StandIn, sharez:=True)
        Dim found As String = Box()
        Assert.Equal(2, XDoTool("search", "--onlyvisible", "--name", "^12.02$").Split(vbLf).Length)
        Answer(found)
        AssertExitsHavingStarted("Sharez.exe")
    End Sub

    <Fact>
    Sub SameVersionWithoutSharezShowsError910()
        Start("OPLNP", StandIn)
        Answer(Box())
        Answer(Box())
        AssertExitsHavingStarted("")
    End Sub

    <Fact>
    Sub NoVersionPageShowsError907()
        Start("OPLNO", StandIn, page:=False)
        Answer(Box())
        AssertExitsHavingStarted("")
    End Sub

    <Fact>
    Sub OtherVersionDownloadsAndStartsUpdate()
        Start("OPLNO", StandIn)
        AssertExitsHavingStarted("update.exe")
        Assert.Equal(StandIn, File.ReadAllBytes(Folder + "update.exe"))
    End Sub

    <Fact>
    Sub NoUpdateOnServerShowsError906()
        Start("OPLNO", Nothing)
        Answer(Box())
        AssertExitsHavingStarted("")
    End Sub

    <Fact>
    Sub UpdateThatIsNoProgramShowsError909()
        Dim notAProgram As Byte() = Text.Encoding.ASCII.GetBytes("no program")
        Start("OPLNO", notAProgram)
        Answer(Box())
        AssertExitsHavingStarted("")
        Assert.Equal(notAProgram, File.ReadAllBytes(Folder + "update.exe"))
    End Sub

    <Fact>
    Sub ExitButtonClosesDuringDownload()
        Dim large(10000000) As Byte
        Start("OPLNO", large)
        WaitUntil(Function() File.Exists(Folder + "update.exe"))
        XDoTool("search", "--onlyvisible", "--name", "^X$", "mousemove", "--window", "%1", "5", "5", "click", "1")
        AssertExitsHavingStarted("")
        Assert.True(New FileInfo(Folder + "update.exe").Length < large.Length)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Updater.HasExited Then Updater.Kill()
    End Sub

End Class
