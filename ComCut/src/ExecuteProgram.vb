' Starts an external program without a shell or window, lowers it to idle priority, and reports
' its end through ProcessExited with its exit code. The end is detected in two ways: the
' Process.Exited event, and a one-second timer that polls for processes with the program's name
' and reports the exit when none remain. Both paths meet in Process_Exited, where m_ProcessExited,
' checked under a lock, lets only the first raise the event and dispose the process.
Imports System.Threading
Imports System.IO
Imports System.Timers

Public Class ExecuteProgram
    Public WithEvents ExternalProcess As Process
    Private WithEvents m_CheckTimer As System.Timers.Timer
    Private m_ProgramName As String
    Private m_ProcessExited As Boolean = False
    Public Event ProcessExited As EventHandler(Of ExitCodeEventArgs)
    Protected Overridable Sub OnProcessExited(ByVal ExitCode As Integer)
        RaiseEvent ProcessExited(Me, New ExitCodeEventArgs(ExitCode))
    End Sub

    Private m_CommandLine As String = String.Empty
    Public ReadOnly Property CommandLine() As String
        Get
            Return m_CommandLine
        End Get
    End Property

    Public Sub Abort()
        Try
            ExternalProcess.Kill()
        Catch ex As Exception
            WriteDebugLog("ExecuteProgram.Abort [Exception]  " & ex.Message)
        End Try
    End Sub

    Public Sub Execute(ByVal Program As String, ByVal Params As String, Optional ByVal Path As String = "")

        ' GetProcessesByName in the polling timer matches this name without extension, so another
        ' running instance of the same program holds back that path.
        m_ProgramName = IO.Path.GetFileNameWithoutExtension(Program)
        m_ProcessExited = False

        m_CommandLine = """" & Program & """ " & Params

        ExternalProcess = New Process
        ExternalProcess.EnableRaisingEvents = True
        With ExternalProcess.StartInfo
            .FileName = Program
            .Arguments = Params
            .UseShellExecute = False
            .CreateNoWindow = True
            If Path <> "" Then
                .WorkingDirectory = Path
            End If
        End With

        ExternalProcess.Start()

        m_CheckTimer = New System.Timers.Timer(1000)
        With m_CheckTimer
            .AutoReset = True
            .Enabled = True
        End With

        Try
            ExternalProcess.PriorityClass = ProcessPriorityClass.Idle
            ExternalProcess.PriorityBoostEnabled = False
        Catch ex As Exception
            ' The program has already ended; its exit is reported as usual.
        End Try

    End Sub

    Private Sub Process_Exited(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExternalProcess.Exited

        ' Check and set happen under one lock so the Exited event and the timer, which run on
        ' different threads, cannot both report the exit.
        SyncLock Me
            If m_ProcessExited = True Then Exit Sub
            m_ProcessExited = True
        End SyncLock

        If m_CheckTimer IsNot Nothing Then
            m_CheckTimer.Stop()
            m_CheckTimer.Dispose()
        End If
        ' Stays -1 when reading the exit code throws.
        Dim ExitCode As Integer = -1
        Try
            ExitCode = ExternalProcess.ExitCode
        Catch
        End Try

        OnProcessExited(ExitCode)
        ExternalProcess.Dispose()

    End Sub

    Private Sub CheckTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles m_CheckTimer.Elapsed
        If m_ProcessExited = True Then Exit Sub
        Dim ProcessesByName() As Process = Process.GetProcessesByName(m_ProgramName)
        If ProcessesByName.Length = 0 Then
            m_CheckTimer.Stop()
            Process_Exited(Me, New EventArgs)
        End If
    End Sub

End Class
