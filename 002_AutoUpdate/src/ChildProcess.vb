' Starts an external program with the given arguments and reports success as a Boolean instead of
' throwing. Both overloads pump UI messages while the new process has a main window that is not
' yet responding. One overload can attach an exit handler; the other can block until exit and then
' disposes the process.
Option Strict On
Option Explicit On 

Imports System
Imports System.Diagnostics

Module ChildProcess
    Public Function Start(ByVal ProcName As String, ByVal args As String, Optional ByVal ExitHandler As EventHandler = Nothing) As Boolean
        Dim proc As New Process

        ' With no handler, EnableRaisingEvents stays off, so Exited never fires. If attaching
        ' fails, the error is ignored and the process still starts.
        If ExitHandler IsNot Nothing Then
            Try
                AddHandler proc.Exited, ExitHandler
                proc.EnableRaisingEvents = True
            Catch ex As Exception

            End Try
        End If

        proc.StartInfo.FileName = ProcName
        proc.StartInfo.Arguments = args

        Try
            proc.Start()

            ' Pumps messages so the caller's interface stays alive until the new process responds
            ' or ends; one with no main window counts as responding.
            While proc.HasExited = False AndAlso proc.Responding = False AndAlso proc.MainWindowHandle <> IntPtr.Zero
                Application.DoEvents()
            End While
        Catch ex As Exception
            ' Any failure while starting, such as a missing file, returns False.
            Return False
        End Try

        Return True
    End Function

    Public Function Start(ByVal ProcName As String, ByVal args As String, ByVal WaitForExit As Boolean) As Boolean
        Dim proc As New Process

        proc.StartInfo.FileName = ProcName
        proc.StartInfo.Arguments = args

        Try
            proc.Start()

            While proc.HasExited = False AndAlso proc.Responding = False AndAlso proc.MainWindowHandle <> IntPtr.Zero
                Application.DoEvents()
            End While

            ' This blocks the calling thread, so no messages are pumped while waiting.
            If WaitForExit Then proc.WaitForExit()
        Catch ex As Exception
            Return False
        Finally
            ' This runs on both the success and failure paths, so the Process is always released.
            proc.Dispose()
        End Try

        Return True
    End Function
End Module
