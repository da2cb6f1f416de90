' Tracks a Comskip log file for a TVShow: it works out whether the file is missing, a placeholder,
' valid or corrupt, reads its break lines into the show, and can launch comskip to create it.
' RunComskip chooses from settings and the current status whether to parse the existing log or
' start comskip. Starting waits, through Exited handlers and a 2-second timer, until no other
' comskip process runs, then launches one through ExecuteProgram. When that run ends,
' OnComskipExited revalidates the log and raises ComskipExited. Status is computed lazily and
' cached in m_Status until Validate or Parse changes it.
Imports System.IO
Imports System.Text.RegularExpressions
Imports CT.Utilities
Imports System.Timers


Public Class ComskipLog

    Public Enum ComskipLogStatus
        Missing
        Valid
        Corrupt
        Placeholder
        Parsed
    End Enum

    Public Enum ComskipLogCreateStatus
        InProgress
        Success
        Failed
        DoNoRunComskip
        LogExists
        ParseFailed
    End Enum

    Private m_LogFilename As Filename
    Public Event ComskipExited As EventHandler(Of ExitCodeEventArgs)
    ''' <summary>
    ''' Marks the run finished and revalidates before raising the event, so handlers reading Status
    ''' see the state of the newly written log rather than the cached one.
    ''' </summary>
    Protected Overridable Sub OnComskipExited(ByVal ExitCode As Integer)
        m_ComskipExited = True
        Validate()
        RaiseEvent ComskipExited(Me, New ExitCodeEventArgs(ExitCode))
    End Sub

    Public Property LogFilename() As Filename
        Get
            Return m_LogFilename
        End Get
        Set(ByVal Value As Filename)
            m_LogFilename = Value
        End Set
    End Property

    Public ReadOnly Property Exists() As Boolean
        Get
            Return LogFilename.Exists
        End Get
    End Property

    ''' <summary>
    ''' Nothing means not yet checked; the Status getter then runs Validate, so the first read of
    ''' Status touches the disk.
    ''' </summary>
    Private m_Status As ComskipLogStatus?
    Public ReadOnly Property Status() As ComskipLogStatus
        Get
            If m_Status.HasValue = False Then Validate()
            Return CType(m_Status, ComskipLogStatus)
        End Get
    End Property

    Private m_TVShow As TVShow
    Public Property TVShow() As TVShow
        Get
            Return m_TVShow
        End Get
        Set(ByVal Value As TVShow)
            ' Setting the show also names the log after the show's file with a txt extension, but
            ' only when no log name was set earlier, so an explicitly set LogFilename is kept.
            m_TVShow = Value
            If LogFilename Is Nothing Then
                LogFilename = New Filename(m_TVShow.Filename.GetWithNewExtension("txt"))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Polls every two seconds while a comskip run is pending; WithEvents routes its Elapsed to
    ''' Comskip_TimerElapsed, and each PrepareToExecuteComskip creates a new timer.
    ''' </summary>
    Private WithEvents m_Timer As System.Timers.Timer

    Public Sub Validate()
        ' Cleared first so that any path ending without a decision falls through to the check at
        ' the end.
        m_Status = Nothing
        If Exists = False Then
            m_Status = ComskipLogStatus.Missing
            Exit Sub
        End If

        Dim Reader As StreamReader = New StreamReader(LogFilename.FilenameWithPath)
        Try
            Dim FirstLine As String = Reader.ReadLine
            If FirstLine IsNot Nothing Then
                If FirstLine = "Placeholder" Then
                    Reader.Close()
                    m_Status = ComskipLogStatus.Placeholder
                    Exit Sub
                End If
                ' Runs of two or more spaces collapse to one before splitting, so "a  b   c" gives
                ' three fields; a valid header needs at least three.
                Dim Parameters() As String = Regex.Replace(FirstLine, "\ {2,}", " ").Split(" "c)
                ' The second line must start with four dashes and the third with two tab-separated
                ' numbers; in a file that is too short ReadLine returns Nothing, and the resulting
                ' exception lands in the Catch as Corrupt.
                If Parameters.Length >= 3 AndAlso Reader.ReadLine.Substring(0, 4) = "----" AndAlso Regex.Match(Reader.ReadLine, "^\d+\t\d+").Success Then
                    m_Status = ComskipLogStatus.Valid
                End If
            End If
            Reader.Close()
        Catch ex As Exception
            WriteDebugLog("ComskipLog.Validate [" & LogFilename.FilenameWithPath & "] " & ex.Message)
            Try
                If Reader IsNot Nothing Then Reader.Close()
            Catch
            End Try
            m_Status = ComskipLogStatus.Corrupt
        End Try

        ' Reached when the first line is empty or the header checks fail: the status becomes
        ' Missing if the file has vanished meanwhile, otherwise Corrupt.
        If Not m_Status.HasValue Then _
            m_Status = If(Exists = False, ComskipLogStatus.Missing, ComskipLogStatus.Corrupt)
    End Sub

    Public Function Parse() As Boolean

        ' Only Valid and Corrupt logs are read; Missing, Placeholder and already Parsed logs
        ' return False without touching the show.
        If (Status <> ComskipLogStatus.Valid) AndAlso (Status <> ComskipLogStatus.Corrupt) Then Return False

        Dim Line As String

        Dim Reader As StreamReader = New StreamReader(LogFilename.FilenameWithPath)
        Try
            ' In a valid log, the fourth header field holds the total, and the seventh, when there
            ' are exactly seven fields, holds the frame rate. A zero total leaves the show
            ' unchanged, and a missing or zero rate falls back to the default from settings. The
            ' dashed line is then skipped. A corrupt log skips all of this and is scanned for
            ' break lines from its start.
            If Status = ComskipLogStatus.Valid Then
                Line = Reader.ReadLine
                Dim Parameters() As String = Regex.Replace(Line, "\ {2,}", " ").Split(" "c)
                If Parameters.Length >= 4 Then
                    If CInt(Parameters(3)) > 0 Then
                        m_TVShow.TotalFrames = CUInt(Parameters(3))
                        m_TVShow.FrameRate = If(Parameters.Length = 7 AndAlso CInt(Parameters(6)) > 0, CUInt(Parameters(6)), Settings.Options.OptionsSettings.DefaultFrameRate)
                    End If
                End If
                Reader.ReadLine()
            End If
            Do
                Line = Reader.ReadLine
                ' Each remaining line that begins with two tab-separated numbers, for example
                ' "120<tab>450", adds a break from 120 to 450; lines with more tab fields fail the
                ' length check and are ignored.
                If Not Line Is Nothing AndAlso Regex.IsMatch(Line, "^\d+\t\d+") Then
                    Dim Commercial() As String = Line.Split(ControlChars.Tab)
                    If Commercial.Length = 2 Then m_TVShow.AddCommercialBreak(CInt(Commercial(0)), CInt(Commercial(1)))
                End If
            Loop Until Reader.EndOfStream
            Reader.Close()
            ' Breaks become show segments only after every line is read; any exception instead
            ' marks the log Corrupt and returns False.
            m_TVShow.ConvertBreaksToShowSegments()
            m_Status = ComskipLogStatus.Parsed
            Return True
        Catch ex As Exception
            m_Status = ComskipLogStatus.Corrupt
            WriteDebugLog("ComskipLog.Parse [" & LogFilename.FilenameWithPath & "] " & ex.Message)
            Try
                Reader.Close()
            Catch
            End Try
            Return False
        End Try

    End Function

    Private m_ComskipExited As Boolean
    Private m_ComskipRanOnce As Boolean = False
    ''' <summary>
    ''' Returns DoNoRunComskip when running is disabled, LogExists after parsing an existing log, or
    ''' InProgress once a run is being prepared; the end of that run is signalled later by
    ''' ComskipExited.
    ''' </summary>
    Public Function RunComskip() As ComskipLogCreateStatus

        If Settings.Comskip.ComskipSettings.RunComskip = False Then Return ComskipLogCreateStatus.DoNoRunComskip

        ' Mode 1 reruns comskip for missing or corrupt logs, mode 2 always reruns, and any other
        ' value reruns only when the log is missing and otherwise parses what exists.
        Select Case Settings.Comskip.ComskipSettings.RunComskipIf
            Case 1 : If Status = ComskipLogStatus.Missing OrElse Status = ComskipLogStatus.Corrupt Then
                    PrepareToExecuteComskip()
                Else
                    Parse()
                    Return ComskipLogCreateStatus.LogExists
                End If

            Case 2 : PrepareToExecuteComskip()

            Case Else
                If Status <> ComskipLogStatus.Missing Then
                    Parse()
                    Return ComskipLogCreateStatus.LogExists
                Else
                    PrepareToExecuteComskip()
                End If
        End Select
        Return ComskipLogCreateStatus.InProgress
    End Function

    Private Sub PrepareToExecuteComskip()
        ' Reset so that a launch can follow this preparation; whichever reaches ExecuteComskip
        ' first launches: the timer, a foreign Exited event or the direct call below.
        m_ComskipRanOnce = False

        m_Timer = New System.Timers.Timer
        m_Timer.Interval = 2000
        m_Timer.Enabled = False
        m_Timer.Start()

        ' While comskip processes already run, the launch is deferred to their Exited events or to
        ' the next timer tick.
        Dim ComskipProcesses() As Process = Process.GetProcessesByName("comskip")
        If ComskipProcesses.Length > 0 Then
            Dim Comskip As Process
            For Each Comskip In ComskipProcesses
                ' Another comskip's exit counts only until ours has started.
                Comskip.EnableRaisingEvents = True
                AddHandler Comskip.Exited, Sub(s, e) If Not m_ComskipRanOnce Then Comskip_Exited(s, New ExitCodeEventArgs(-1))
            Next
        Else
            ExecuteComskip()
        End If
    End Sub

    Private Sub Comskip_TimerElapsed(ByVal sender As Object, ByVal e As ElapsedEventArgs) Handles m_Timer.Elapsed
        ' Before our comskip has started, any tick launches it. After that, each tick reports an
        ' exit with code -1 when no comskip process remains, and stops and disposes the timer once
        ' the exit is recorded.
        If m_ComskipRanOnce = True Then
            If m_ComskipExited = False Then
                Dim ComskipProcesses() As Process = Process.GetProcessesByName("comskip")
                If ComskipProcesses.Length = 0 Then
                    OnComskipExited(-1)
                End If
            End If
            If m_ComskipExited = True Then
                Dim Timer As System.Timers.Timer = TryCast(sender, System.Timers.Timer)
                If Timer IsNot Nothing Then
                    With Timer
                        .Stop()
                        .Dispose()
                    End With
                End If
            End If
        Else
            ExecuteComskip()
        End If
    End Sub

    ''' <summary>
    ''' Handles both foreign comskip exits and ours from ExecuteProgram: before our launch it starts
    ''' comskip once no comskip process is left, afterwards it forwards the exit code.
    ''' </summary>
    Private Sub Comskip_Exited(ByVal sender As Object, ByVal e As ExitCodeEventArgs)
        If m_ComskipRanOnce = True Then
            OnComskipExited(e.ExitCode)
        Else
            If Process.GetProcessesByName("comskip").Length = 0 Then ExecuteComskip()
        End If
    End Sub

    Private Sub ExecuteComskip()
        ' The flag is set before launching, so ticks and Exited events after that point return
        ' here instead of starting a second comskip.
        If m_ComskipRanOnce = True Then Exit Sub
        Dim Comskip As New ExecuteProgram
        AddHandler Comskip.ProcessExited, AddressOf Comskip_Exited
        m_ComskipRanOnce = True
        Try
            ' Without a configured path the user is told, and the run is reported finished with
            ' code -1, which revalidates the unchanged log.
            If String.IsNullOrEmpty(Settings.Comskip.ComskipSettings.ComskipPath) Then
                MessageBox.Show("Comskip.exe is missing." & vbNewLine & _
                                "Use the Options screen to locate Comskip.exe", "Error", MessageBoxButtons.OK)
                OnComskipExited(-1)
            Else
                Comskip.Execute(Settings.Comskip.ComskipSettings.ComskipPath, TVShow.Filename.GetQuotedFilename())
            End If
        Catch ex As Exception
            ' A failed launch is reported as an exit with -1 and the timer is stopped before the
            ' exception is rethrown to the caller.
            OnComskipExited(-1)
            m_Timer.Stop()
            m_Timer.Dispose()
            Throw
        End Try
    End Sub

End Class
