Module KillProcess
    Public Sub ByName(ByVal ProgramName As String)
        Try
            Dim procCurrent As Process
            For Each procCurrent In Process.GetProcessesByName(ProgramName)

                procCurrent.Kill()
            Next
        Catch
            'Don't worry about it this error usually happens after 
            'the process has been aborted.  This is to be expected
        End Try

    End Sub
End Module
