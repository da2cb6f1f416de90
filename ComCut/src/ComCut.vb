' Runs TV show recordings through a fixed chain of steps: Comskip log processing, cutting,
' optional demux and remux, then file cleanup, with progress reported through events. Controller
' works on one show at a time. Each pass starts the step that follows the last completed one, then
' blocks in WaitForStepCompleted. OnStepCompleted, called directly by a step or from a
' process-exit event handler, sets m_StepCompleted and stores the result in m_StepResults under
' m_StepLock. The loop stops on Finished, on an error or on an undefined step, and then raises
' Finished; Start positions m_Enum and m_TVShow on the first show before handing off to
' RunControllerThread.
Imports ComCut.Settings.Options

Partial Public Class ComCut
    Public Event FileStarted As EventHandler(Of FilenameEventArgs)
    Protected Overridable Sub OnFileStarted(ByVal Filename As Filename)
        RaiseEvent FileStarted(Me, New FilenameEventArgs(Filename))
    End Sub

    Public Event StepStarting As EventHandler(Of StepEventArgs)
    ''' <summary>
    ''' Clearing m_StepCompleted before the step begins makes WaitForStepCompleted wait for this
    ''' step's result instead of returning at once on the previous one.
    ''' </summary>
    Protected Overridable Sub OnStepStarting(ByVal e As ProgressStep)
        m_StepCompleted = False
        RaiseEvent StepStarting(Me, New StepEventArgs(e))
    End Sub
    Public Event StepCompleted As EventHandler(Of StepEventArgs)
    ''' <summary>
    ''' The result is stored under m_StepLock before the event is raised, so Controller, which reads
    ''' m_StepResults under the same lock, sees a complete result. This can run inside a
    ''' process-exit event handler as well as directly from a step method.
    ''' </summary>
    Protected Overridable Sub OnStepCompleted(ByVal e As ProgressStep)
        SyncLock m_StepLock
            m_StepResults = New StepEventArgs(e)
            m_StepCompleted = True
        End SyncLock
        RaiseEvent StepCompleted(Me, New StepEventArgs(e))
    End Sub
    ''' <summary>
    ''' Error variant: HasError is True, so Controller's loop ends after reading this result.
    ''' </summary>
    Protected Overridable Sub OnStepCompleted(ByVal e As ProgressStep, ByVal ex As Exception)
        SyncLock m_StepLock
            m_StepResults = New StepEventArgs(e, True, ex)
            m_StepCompleted = True
        End SyncLock
        RaiseEvent StepCompleted(Me, New StepEventArgs(e, True, ex))
    End Sub

    Public Event ProgressReport As EventHandler(Of ProgressReportEventArgs)
    Protected Overridable Sub OnProgressReport(ByVal e As Double)
        RaiseEvent ProgressReport(Me, New ProgressReportEventArgs(e))
    End Sub
    Protected Overridable Sub OnProgressReport(ByVal e As Double, ByVal HasError As Boolean)
        RaiseEvent ProgressReport(Me, New ProgressReportEventArgs(e, HasError))
    End Sub
    Protected Overridable Sub OnProgressReport(ByVal CurrentPosition As Double, ByVal Minimum As Double, ByVal Maximum As Double)
        OnProgressReport(CurrentPosition, Minimum, Maximum, False)
    End Sub
    ''' <summary>
    ''' Scales CurrentPosition to a percentage of the Minimum..Maximum span; for example, 30 within
    ''' 10..60 gives 20 / 50 * 100 = 40. All values are Doubles, so Maximum equal to Minimum yields
    ''' Infinity or NaN rather than an exception.
    ''' </summary>
    Protected Overridable Sub OnProgressReport(ByVal CurrentPosition As Double, ByVal Minimum As Double, ByVal Maximum As Double, ByVal HasError As Boolean)
        Dim Range As Double = Maximum - Minimum
        Dim rCurrentPosition As Double = CurrentPosition - Minimum
        RaiseEvent ProgressReport(Me, New ProgressReportEventArgs(rCurrentPosition / Range * 100, HasError))
    End Sub

    Public Event FileCompleted As EventHandler(Of FilenameEventArgs)
    ''' <summary>
    ''' After raising FileCompleted this advances the shared enumerator: when no shows remain it
    ''' raises Finished, otherwise m_TVShow becomes the next show.
    ''' </summary>
    Protected Overridable Sub OnFileCompleted(ByVal Filename As Filename, ByVal HasError As Boolean)
        RaiseEvent FileCompleted(Me, New FilenameEventArgs(Filename, HasError))
        If Not m_Enum.MoveNext Then
            OnFinished()
        Else
            m_TVShow = CType(m_Enum.Current, TVShow)
        End If
    End Sub
    Public Event Finished As EventHandler
    Protected Overridable Sub OnFinished()
        RaiseEvent Finished(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' m_Enum walks this array and m_TVShow holds the current entry, which log processing replaces
    ''' with the TVShow updated by ComskipLog.
    ''' </summary>
    Private m_TVShows() As TVShow
    Private m_TVShow As TVShow
    Private m_Enum As System.Collections.IEnumerator
    Private m_Thread As Threading.Thread
    Private WithEvents m_ComskipLog As ComskipLog
    ''' <summary>
    ''' Set by Cancel so WaitForStepCompleted stops polling before the thread is aborted.
    ''' </summary>
    Private m_Cancelling As Boolean
    ''' <summary>
    ''' Handshake flag: cleared by OnStepStarting, set by OnStepCompleted, polled by
    ''' WaitForStepCompleted.
    ''' </summary>
    Private m_StepCompleted As Boolean
    ''' <summary>
    ''' Last step result, written by OnStepCompleted and copied into Controller's local
    ''' StepEventArgs after each wait; both sides take m_StepLock.
    ''' </summary>
    Private m_StepResults As New StepEventArgs(ProgressStep.None)
    Private m_StepLock As New Object

    Public Sub New(ByVal Show As TVShow)
        m_TVShows = New TVShow() {Show}
    End Sub

    Public Sub New(ByVal Shows() As TVShow)
        m_TVShows = Shows
    End Sub

    ''' <summary>
    ''' With an empty array MoveNext fails and m_TVShow keeps whatever it held before.
    ''' </summary>
    Public Sub Start()
        m_Cancelling = False
        m_Enum = m_TVShows.GetEnumerator
        If m_Enum.MoveNext Then
            m_TVShow = CType(m_Enum.Current, TVShow)
        End If
        RunControllerThread(Me, New StepEventArgs(ProgressStep.None))
    End Sub

    ''' <summary>
    ''' The 500 ms pause lets WaitForStepCompleted, which checks m_Cancelling every 250 ms, leave
    ''' its loop before the thread is aborted. Nothing happens if no thread exists or it has already
    ''' ended.
    ''' </summary>
    Public Sub Cancel()
        If Not m_Thread Is Nothing Then
            If m_Thread.IsAlive Then
                m_Cancelling = True
                Threading.Thread.Sleep(500)
                m_Thread.Abort()
            End If
        End If
    End Sub

    ''' <summary>
    ''' e holds the last completed step, so each Case starts the step after it: None runs Comskip,
    ''' ProcessLog leads to CutFile, CutFile to Demux, Demux to Remux, Remux to Cleanup, and Cleanup
    ''' to Finished.
    ''' </summary>
    Private Sub Controller()
        Dim e As New StepEventArgs(ProgressStep.None)
        Do
            If e IsNot Nothing Then
                If e.ex Is Nothing Then
                    OnStepStarting(e.Step)
                    Select Case e.Step
                        Case ProgressStep.None
                            OnFileStarted(m_TVShow.Filename)
                            ProcessComskipLog()
                            ' For a placeholder log, reporting Finished overwrites any ProcessLog
                            ' result already stored, so the loop ends without cutting.
                            If m_ComskipLog.Status = ComskipLog.ComskipLogStatus.Placeholder Then
                                OnStepCompleted(ProgressStep.Finished)
                            End If
                        Case ProgressStep.ProcessLog
                            CutFile()
                        Case ProgressStep.CutFile
                            Demux()
                        Case ProgressStep.Demux
                            Remux()
                        Case ProgressStep.Remux
                            Cleanup()
                        Case ProgressStep.Cleanup
                            OnStepCompleted(ProgressStep.Finished)
                    End Select
                Else
                    WriteDebugLog(String.Concat("ComCut.Controller.", e.Step.ToString, " [Exception] ", e.ex.Message))
                    OnStepCompleted(e.Step, e.ex)
                End If
            Else
                WriteDebugLog(String.Concat("ComCut.Controller.", e.Step.ToString, " - Param could not be cast as StepEventArgs"))
                OnStepCompleted(ProgressStep.None, New Exception("Unanticipated Error: Parameter could not be cast as StepEventArgs"))
            End If

            ' After the started step reports, its result is copied field by field under the lock,
            ' so a completion arriving from an event handler cannot change it mid-copy.
            WaitForStepCompleted()
            SyncLock m_StepLock
                e.Step = m_StepResults.Step
                e.HasError = m_StepResults.HasError
                e.ex = m_StepResults.ex
            End SyncLock
        Loop While e.Step <> ProgressStep.Finished AndAlso e.HasError = False AndAlso System.Enum.IsDefined(GetType(ProgressStep), e.Step)
        ' Errors are shown to the user only when debugging is enabled; Finished is raised in every
        ' case.
        If e.HasError Then
            If OptionsSettings.DebugEnabled Then
                MessageBox.Show("There was an error during processing:" & vbCrLf & e.ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
        OnFinished()
    End Sub

    ''' <summary>
    ''' Polls every 250 ms and pumps messages with DoEvents while waiting. On cancel it returns with
    ''' m_StepCompleted still False, and Controller then reads whatever m_StepResults last held.
    ''' </summary>
    Public Sub WaitForStepCompleted()
        Do Until m_StepCompleted
            Threading.Thread.Sleep(250)
            Application.DoEvents()
            If m_Cancelling Then Exit Do
        Loop
    End Sub

    ''' <summary>
    ''' When RunComskip returns any status other than InProgress, ProcessLog completes at once using
    ''' the TVShow held by ComskipLog. For InProgress the step stays open until Comskip_Exited
    ''' reports it.
    ''' </summary>
    Private Sub ProcessComskipLog()
        m_ComskipLog = New ComskipLog With {.TVShow = m_TVShow}
        Dim Status As ComskipLog.ComskipLogCreateStatus
        Try
            Status = m_ComskipLog.RunComskip
        Catch ex As Exception
            OnStepCompleted(ProgressStep.ProcessLog, ex)
        End Try

        Select Case Status
            Case ComskipLog.ComskipLogCreateStatus.InProgress
            Case Else
                m_TVShow = m_ComskipLog.TVShow
                OnStepCompleted(ProgressStep.ProcessLog)
        End Select
    End Sub

    ''' <summary>
    ''' Runs when m_ComskipLog reports that Comskip exited. The log is parsed, and only a Parsed
    ''' status counts as success.
    ''' </summary>
    Private Sub Comskip_Exited(ByVal sender As Object, ByVal e As ExitCodeEventArgs) Handles m_ComskipLog.ComskipExited
        Dim log As ComskipLog = TryCast(sender, ComskipLog)
        If log IsNot Nothing Then
            With log
                .Parse()
                If .Status = ComskipLog.ComskipLogStatus.Parsed Then
                    'Assign class with updated TVShow to current class.
                    m_TVShow = .TVShow
                    OnStepCompleted(ProgressStep.ProcessLog)
                Else
                    OnStepCompleted(ProgressStep.ProcessLog, New Exception("Comskip log parsing failed."))
                End If
            End With
        End If
    End Sub

    Private Sub CutFile()
        ' A placeholder log means there is nothing to cut, so the step completes straight away.
        If m_ComskipLog.Status = ComskipLog.ComskipLogStatus.Placeholder Then
            OnStepCompleted(ProgressStep.CutFile)
            Exit Sub
        End If
        Dim Cutter As New MPEG2Cutter With {.TVShow = m_TVShow}
        ' The handler is attached before MPEG2Cut is called, so an exit raised during or right
        ' after the call still reaches CutterExited.
        AddHandler Cutter.MPEG2CutterExited, AddressOf CutterExited
        Try
            ' A False return becomes a synthetic exit code of -1, so it takes the same failure
            ' path as a process that exited with an error.
            If Not Cutter.MPEG2Cut Then
                CutterExited(Me, New ExitCodeEventArgs(-1))
            End If
        Catch ex As Exception
            OnStepCompleted(ProgressStep.CutFile, ex)
        End Try
    End Sub

    Private Sub CutterExited(ByVal sender As Object, ByVal e As ExitCodeEventArgs)
        ' Exit code 0 is success; any other code becomes the step's exception message.
        If e.ExitCode = 0 Then
            OnStepCompleted(ProgressStep.CutFile)
        Else
            OnStepCompleted(ProgressStep.CutFile, New Exception("Process exited with error code: " & e.ExitCode))
        End If
    End Sub

    Private Sub Demux()
        ' Demux and Remux run only when the MPEG2 Remux setting is on. Otherwise each reports
        ' completion straight away, so the chain moves on.
        If Not Settings.MPEG2.MPEG2Settings.Remux Then
            OnStepCompleted(ProgressStep.Demux)
            Exit Sub
        End If
        Dim Cutter As New MPEG2Cutter With {.TVShow = m_TVShow}
        ' As in CutFile, the handler is attached before the program starts.
        AddHandler Cutter.DemuxCompleted, AddressOf Demux_Completed
        Try
            If Not Cutter.Demux Then
                Demux_Completed(Me, New ExitCodeEventArgs(-1))
            End If
        Catch ex As Exception
            OnStepCompleted(ProgressStep.Demux, ex)
        End Try
    End Sub

    Private Sub Demux_Completed(ByVal sender As Object, ByVal e As ExitCodeEventArgs)
        If e.ExitCode = 0 Then
            OnStepCompleted(ProgressStep.Demux)
        Else
            OnStepCompleted(ProgressStep.Demux, New Exception("Process exited with error code: " & e.ExitCode))
        End If
    End Sub

    Private Sub Remux()
        If Not Settings.MPEG2.MPEG2Settings.Remux Then
            OnStepCompleted(ProgressStep.Remux)
            Exit Sub
        End If
        Dim Cutter As New MPEG2Cutter With {.TVShow = m_TVShow}
        ' As in CutFile, the handler is attached before the program starts.
        AddHandler Cutter.RemuxCompleted, AddressOf Remux_Completed
        Try
            If Not Cutter.Remux Then
                Remux_Completed(Me, New ExitCodeEventArgs(-1))
            End If
        Catch ex As Exception
            OnStepCompleted(ProgressStep.Remux, ex)
        End Try
    End Sub

    Private Sub Remux_Completed(ByVal sender As Object, ByVal e As ExitCodeEventArgs)
        If e.ExitCode = 0 Then
            OnStepCompleted(ProgressStep.Remux)
        Else
            OnStepCompleted(ProgressStep.Remux, New Exception("Process exited with error code: " & e.ExitCode))
        End If
    End Sub

    ''' <summary>
    ''' Or, unlike OrElse, evaluates both sides, so the Comskip logs are cleaned up even after the
    ''' original file was replaced. The step succeeds when either call returns True.
    ''' </summary>
    Private Sub Cleanup()
        Dim Succeeded As Boolean = False

        Succeeded = Succeeded Or ReplaceOriginalFile()
        Succeeded = Succeeded Or CleanupComskipLogs()

        If Succeeded Then
            OnStepCompleted(ProgressStep.Cleanup)
        Else
            OnStepCompleted(ProgressStep.Cleanup, New Exception("Error cleaning up files"))
        End If
    End Sub

    Private Function CleanupComskipLogs() As Boolean
        Dim WasError As Boolean

        ' RemoveLogFiles picks which of the three Comskip files remain. No keeps all three and Yes
        ' keeps only the .txt. KeepFinal keeps the .txt, or a one-line Placeholder file in its
        ' place when the original is not kept, and DeleteAll removes all three. With KeepOriginal,
        ' kept files get original names alongside the recording moved by ReplaceOriginalFile.
        Dim KeepOriginal As Boolean = OptionsSettings.KeepOriginal = OptionsSettings.YesNo.Yes
        Dim BackupLogoFilename As New Filename(m_TVShow.Filename.GetWithNewExtension("logo.txt"))
        Dim FinalTextFilename As New Filename(m_TVShow.Filename.GetWithNewExtension("txt"))
        Dim FinalLogFilename As New Filename(m_TVShow.Filename.GetWithNewExtension("log"))
        Select Case Settings.Comskip.ComskipSettings.RemoveLogFiles
            Case Settings.Comskip.YesNoKeepFinal.No
                If KeepOriginal Then
                    MoveFile(FinalTextFilename, FinalTextFilename.GetWithNewExtension("original.txt"))
                    MoveFile(FinalLogFilename, FinalLogFilename.GetWithNewExtension("original.log"))
                    MoveFile(BackupLogoFilename, m_TVShow.Filename.GetWithNewExtension("original.logo.txt"))
                End If
            Case Settings.Comskip.YesNoKeepFinal.Yes
                If KeepOriginal Then
                    MoveFile(FinalTextFilename, FinalTextFilename.GetWithNewExtension("original.txt"))
                End If
                DeleteFile(FinalLogFilename)
                DeleteFile(BackupLogoFilename)
            Case Settings.Comskip.YesNoKeepFinal.KeepFinal
                If IO.File.Exists(FinalTextFilename) Then
                    If KeepOriginal Then
                        MoveFile(FinalTextFilename, FinalTextFilename.GetWithNewExtension("original.txt"))
                    Else
                        DeleteFile(FinalTextFilename)
                        Dim txt As New IO.FileInfo(FinalTextFilename)
                        With txt.CreateText
                            .WriteLine("Placeholder")
                            .Close()
                        End With
                    End If
                End If
                DeleteFile(FinalLogFilename)
                DeleteFile(BackupLogoFilename)
            Case Settings.Comskip.YesNoKeepFinal.DeleteAll
                DeleteFile(FinalTextFilename)
                DeleteFile(FinalLogFilename)
                DeleteFile(BackupLogoFilename)
        End Select
        Return WasError
    End Function

    Private Function ReplaceOriginalFile() As Boolean
        ' Both the original and the cut output must exist. Otherwise, after an exception, or when
        ' KeepOriginal matches no case, the function ends without Return and yields False.
        ' YesNo.No returns True and leaves both files in place.
        If m_TVShow.Filename.Exists And m_TVShow.OutputFilename.Exists Then
            Try
                Select Case OptionsSettings.KeepOriginal
                    Case OptionsSettings.YesNo.No
                        Return True
                    Case OptionsSettings.YesNo.Yes
                        ' Move original file to .original.mpg
                        If MoveFile(m_TVShow.Filename, m_TVShow.Filename.GetWithNewExtension("original.mpg")) Then
                            ' Move new file to original name
                            Return MoveFile(m_TVShow.OutputFilename, m_TVShow.Filename)
                        Else
                            Return False
                        End If
                    Case OptionsSettings.YesNo.DeleteOriginal
                        ' Delete original file
                        If DeleteFile(m_TVShow.Filename) Then
                            ' Move new file to original name
                            Return MoveFile(m_TVShow.OutputFilename, m_TVShow.Filename)
                        Else
                            Return False
                        End If
                End Select
            Catch ex As Exception
                WriteDebugLog(String.Concat("ComCut.ReplaceOriginalFile [Exception] ", ex.Message))
            End Try
        End If
    End Function

    Private Function MoveFile(ByVal SourceFilename As String, ByVal DestinationFilename As String) As Boolean
        If Not IO.File.Exists(SourceFilename) Then Return False
        Dim Moved As Boolean = False
        ' The extra increment in Catch plus Next advances tries by two per failure. That allows at
        ' most six attempts (tries 0, 2, 4, 6, 8, 10), 250 ms apart, before False is returned. A
        ' missing source returns False without trying.
        For tries As Integer = 0 To 10
            Try
                IO.File.Move(SourceFilename, DestinationFilename)
                Moved = True
                Exit For
            Catch ex As Exception
                tries += 1
                Threading.Thread.Sleep(250)
            End Try
        Next
        Return Moved
    End Function

    Private Function DeleteFile(ByVal Filename As String) As Boolean
        ' Uses the same retry pattern as MoveFile: at most six attempts, 250 ms apart. A missing
        ' file returns False, which ReplaceOriginalFile treats as a failed delete.
        If Not IO.File.Exists(Filename) Then Return False
        Dim Deleted As Boolean = False
        For tries As Integer = 0 To 10
            Try
                IO.File.Delete(Filename)
                Deleted = True
                Exit For
            Catch ex As Exception
                tries += 1
                Threading.Thread.Sleep(250)
            End Try
        Next
        Return Deleted
    End Function

End Class
