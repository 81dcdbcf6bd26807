' AutoUpdate's jobs, against the UpdateInfo stand-in that UpdateService starts.
Public Class AutoUpdateTests
    Implements IClassFixture(Of UpdateService)

    Private ReadOnly Service As UpdateService

    Public Sub New(ByVal service As UpdateService)
        Me.Service = service
        ' xUnit builds a new instance for each test, so every test starts with no setup mark left
        ' by an earlier one.
        IO.File.Delete(service.SetupMark)
    End Sub

    ''' <summary>
    ''' Checks the condition up to 100 times, 100 ms apart (about ten seconds in all), and returns
    ''' True as soon as it holds.
    ''' </summary>
    Private Shared Function WaitFor(ByVal found As Func(Of Boolean)) As Boolean
        For i As Integer = 1 To 100
            If found() Then Return True
            Threading.Thread.Sleep(100)
        Next
        Return False
    End Function

    ''' <summary>
    ''' Counts the "demo" processes whose Id matches one of the given processes. It is True only
    ''' when all of them are seen; for example, two started processes give a count of 2, which
    ''' equals Length 2.
    ''' </summary>
    Private Shared Function Running(ByVal ParamArray procs() As Process) As Boolean
        Return WaitFor(Function() Process.GetProcessesByName("demo").Count(Function(p) procs.Any(Function(q) q.Id = p.Id)) = procs.Length)
    End Function

    ''' <summary>
    ''' Main blocks in MsgBox, so it runs on its own thread while the test inspects the box. As a
    ''' background thread, a box left open can't keep the test run alive.
    ''' </summary>
    Private Shared Function Check(ByVal ParamArray args() As String) As Threading.Thread
        Dim thread As New Threading.Thread(Sub() AutoUpdate.Program.Main(args)) With {.IsBackground = True}
        thread.Start()
        Return thread
    End Function

    <Fact>
    Public Sub CheckEndsWithoutAWordUnlessTheBuildIsNewerThenAsks()
        ' An unknown program gets an empty build, and Val("") is 0, not above 0. Offered build 7
        ' is not above installed 7 or 10 either, so no box opens.
        Assert.True(Check("/opt/unknown.exe", "0").Join(10000))
        Assert.True(Check(Service.DemoPath, "7").Join(10000))
        Assert.True(Check(Service.DemoPath, "10").Join(10000))
        Assert.Empty(Application.OpenForms)

        ' Offered 7 is above installed 6, so Main asks, with the title made of the name and the
        ' build.
        Dim asking As Threading.Thread = Check(Service.DemoPath, "6")
        Assert.True(WaitFor(Function() Application.OpenForms.Count > 0))
        Dim box As Form = Application.OpenForms(0)
        Assert.Equal("demo 7", box.Text)
        ' Mono's message box keeps its text in this field.
        Dim text As String = CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
        Assert.Contains("Starts faster", text)
        Assert.Contains("3 KB", text)

        Dim no As Button = box.Controls.OfType(Of Button)().Single(Function(b) b.Text = "No")
        ' The click must run on the box's own thread. Answering No returns without installing.
        box.Invoke(Sub() no.PerformClick())
        Assert.True(asking.Join(10000))
        Assert.False(IO.File.Exists(Service.SetupMark))
    End Sub

    <Fact>
    Public Sub InstallEndsTheProgramRunsTheDownloadedSetupToItsEndAndRestartsTheProgram()
        ' The setup is saved under the download URL's file name in the temp folder. Removing it
        ' first shows that this run downloaded it.
        Dim downloaded As String = IO.Path.Combine(IO.Path.GetTempPath(), "demo-setup.exe")
        IO.File.Delete(downloaded)
        Dim old As Process = Process.Start(Service.DemoPath)
        Assert.True(Running(old))

        AutoUpdate.Program.Install(New AutoUpdate.com.cytetro.www.UpdateInfo With {.Url = UpdateService.Url}, "demo", Service.DemoPath)

        ' Install ends the running program by name before it runs the setup.
        Assert.True(old.WaitForExit(5000))
        Assert.True(IO.File.Exists(downloaded))
        Assert.True(IO.File.Exists(Service.SetupMark))
        ' A "demo" process with a new Id shows that the program was started again.
        Assert.True(WaitFor(Function() Process.GetProcessesByName("demo").Any(Function(p) p.Id <> old.Id)))
    End Sub

    <Fact>
    Public Sub ChildProcessStartsWaitsReportsTheEndAndFailsForAMissingFile()
        ' Waiting makes Start return only after the setup ends, so the mark already exists.
        Assert.True(AutoUpdate.ChildProcess.Start(Service.SetupPath, "", True))
        Assert.True(IO.File.Exists(Service.SetupMark))

        Dim ended As New Threading.ManualResetEvent(False)
        Assert.True(AutoUpdate.ChildProcess.Start(Service.SetupPath, "", Sub(sender, e) ended.Set()))
        Assert.True(ended.WaitOne(10000))

        ' A missing file gives False in both forms rather than an exception.
        Assert.False(AutoUpdate.ChildProcess.Start("/opt/missing.exe", ""))
        Assert.False(AutoUpdate.ChildProcess.Start("/opt/missing.exe", "", True))
    End Sub

    <Fact>
    Public Sub KillProcessEndsEveryProcessOfTheNameAndIsQuietWhereThereIsNone()
        Dim first As Process = Process.Start(Service.DemoPath)
        Dim second As Process = Process.Start(Service.DemoPath)
        Assert.True(Running(first, second))

        AutoUpdate.KillProcess.ByName("demo")
        ' And, unlike AndAlso, waits on both processes even if the first wait fails.
        Assert.True(first.WaitForExit(5000) And second.WaitForExit(5000))
        AutoUpdate.KillProcess.ByName("nothing-by-this-name")
    End Sub
End Class
