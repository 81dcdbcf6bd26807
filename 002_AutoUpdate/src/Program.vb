Module Program
    ' AutoUpdate.exe <program path> <installed build>
    Public Sub Main(ByVal args() As String)
        Dim ProgramName As String = IO.Path.GetFileNameWithoutExtension(args(0))
        Dim info As New com.cytetro.www.UpdateInfo
        ' Read from the file itself: once System.Web.Services has started, Mono answers AppSettings
        ' from its web configuration, which is empty in any AppDomain but the first.
        info.Url = Configuration.ConfigurationManager.OpenExeConfiguration(Configuration.ConfigurationUserLevel.None).AppSettings.Settings("UpdateInfoUrl").Value

        Dim BuildNo As String = info.BuildNo(ProgramName)
        If Val(BuildNo) <= Val(args(1)) Then Exit Sub

        If MsgBox(info.ReleaseNotes(ProgramName) & vbCrLf & vbCrLf & "Size: " & info.UpdateSize(ProgramName) & vbCrLf & vbCrLf & "Install this update?", _
                  MsgBoxStyle.YesNo Or MsgBoxStyle.Question, ProgramName & " " & BuildNo) = MsgBoxResult.Yes Then
            Install(info, ProgramName, args(0))
        End If
    End Sub

    ' Downloads the update, ends the running program, runs the setup to its end and starts the program again.
    Public Sub Install(ByVal info As com.cytetro.www.UpdateInfo, ByVal ProgramName As String, ByVal ProgramPath As String)
        Dim url As String = info.UpdateURL(ProgramName)
        Dim setup As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetFileName(url))
        My.Computer.Network.DownloadFile(url, setup, "", "", False, 100000, True)

        KillProcess.ByName(ProgramName)
        ChildProcess.Start(setup, "", True)
        ChildProcess.Start(ProgramPath, "")
    End Sub
End Module
