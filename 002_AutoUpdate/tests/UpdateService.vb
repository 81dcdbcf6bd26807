' Starts the UpdateInfo stand-in on the tests' own port with a data file that offers build 7 of
' "demo", and makes demo, which runs until it is ended (bundled into a native program, since Mono
' names a managed process after itself), and demo-setup.exe, which waits, leaves SetupMark and ends.
Public Class UpdateService
    Implements IDisposable

    Public Const Url As String = "http://localhost:8095/AutoUpdate/UpdateInfo.asmx"
    Public ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "AutoUpdate.Tests")
    Public ReadOnly DemoPath As String = IO.Path.Combine(Folder, "demo")
    Public ReadOnly SetupPath As String = IO.Path.Combine(Folder, "demo-setup.exe")
    Public ReadOnly SetupMark As String = IO.Path.Combine(Folder, "setup.ran")
    Private ReadOnly Server As Process

    Public Sub New()
        IO.Directory.CreateDirectory(Folder)
        Compile(DemoPath & ".exe", "System.Threading.Thread.Sleep(-1);")
        Process.Start("mkbundle", "--simple --no-machine-config --no-config -o " & DemoPath & " " & DemoPath & ".exe").WaitForExit()
        Compile(SetupPath, "System.Threading.Thread.Sleep(500); System.IO.File.WriteAllText(@""" & SetupMark & """, """");")

        Dim data As String = IO.Path.Combine(Folder, "updates.xml")
        Call <Programs>
                 <Program Name="demo">
                     <BuildNo>7</BuildNo>
                     <ReleaseNotes>Starts faster</ReleaseNotes>
                     <UpdateURL><%= New Uri(SetupPath).AbsoluteUri %></UpdateURL>
                     <UpdateSize>3 KB</UpdateSize>
                 </Program>
             </Programs>.Save(data)

        Server = Process.Start(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UpdateInfoServer.exe"), "http://localhost:8095/AutoUpdate/ " & data)
        Dim info As New AutoUpdate.com.cytetro.www.UpdateInfo With {.Url = Url}
        For i As Integer = 1 To 100
            Try
                info.BuildNo("demo")
                Exit For
            Catch ex As Net.WebException
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Sub

    Private Shared Sub Compile(ByVal path As String, ByVal body As String)
        Dim options As New CodeDom.Compiler.CompilerParameters With {.GenerateExecutable = True, .OutputAssembly = path}
        Assert.Empty(New Microsoft.CSharp.CSharpCodeProvider().CompileAssemblyFromSource(options, "class P { static void Main() { " & body & " } }").Errors)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Kill()
        AutoUpdate.KillProcess.ByName("demo")
    End Sub
End Class
