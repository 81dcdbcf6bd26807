Module KillProcess
    Public Sub ByName(ByVal ProgramName As String)
        Dim procCurrent As Process
        For Each procCurrent In Process.GetProcessesByName(ProgramName)
            Try
                procCurrent.Kill()
            Catch
                'Don't worry about it this error usually happens after 
                'the process has been aborted.  This is to be expected
            End Try
        Next

    End Sub
End Module
