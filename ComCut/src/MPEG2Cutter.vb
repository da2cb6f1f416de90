''' <summary>
''' Cuts the commercial breaks out of a show with the cutter chosen in the MPEG2 settings, and
''' demuxes and remuxes the result. Each program runs from the Third-Party Programs folder and
''' reports its exit code through an event.
''' </summary>
Public Class MPEG2Cutter

    Private m_TVShow As TVShow

    Public Event MPEG2CutterExited As EventHandler(Of ExitCodeEventArgs)
    Protected Overridable Sub OnMPEG2CutterExited(ByVal ExitCode As Integer)
        RaiseEvent MPEG2CutterExited(Me, New ExitCodeEventArgs(ExitCode))
    End Sub
    Public Event DemuxCompleted As EventHandler(Of ExitCodeEventArgs)
    Protected Overridable Sub OnDemuxCompleted(ByVal ExitCode As Integer)
        RaiseEvent DemuxCompleted(Me, New ExitCodeEventArgs(ExitCode))
    End Sub
    Public Event RemuxCompleted As EventHandler(Of ExitCodeEventArgs)
    Protected Overridable Sub OnRemuxCompleted(ByVal ExitCode As Integer)
        RaiseEvent RemuxCompleted(Me, New ExitCodeEventArgs(ExitCode))
    End Sub

    ''' <summary>
    ''' The show to cut: Filename is read, OutputFilename is written.
    ''' </summary>
    Public Property TVShow() As TVShow
        Get
            Return m_TVShow
        End Get
        Set(ByVal Value As TVShow)
            m_TVShow = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts the cutter chosen in the MPEG2 settings (0 mencoder, 1 mpgtx). Returns False, with
    ''' nothing started, when the show has no segments to keep.
    ''' </summary>
    Public Function MPEG2Cut() As Boolean
        If m_TVShow.ShowSegments.Count = 0 Then Return False

        Dim Input As String = m_TVShow.Filename.GetQuotedFilename
        Dim Output As String = m_TVShow.OutputFilename.GetQuotedFilename
        Select Case Settings.MPEG2.MPEG2Settings.Cutter
            Case 1
                ' mpgtx reads a bare number as a byte offset, so each range is given as a time.
                ' The last segment is left open when it runs to the end of the recording.
                Dim Ranges As New Text.StringBuilder
                For Index As Integer = 0 To m_TVShow.ShowSegments.Count - 1
                    Dim ShowSegment As Segment = m_TVShow.ShowSegments(Index)
                    Ranges.Append("[0:" & ShowSegment.StartPositionInSeconds(m_TVShow.FrameRate) & "-")
                    If Index < m_TVShow.ShowSegments.Count - 1 OrElse _
                       (CLng(m_TVShow.TotalFrames) - ShowSegment.EndFrame) * 100 >= m_TVShow.FrameRate Then
                        Ranges.Append("0:" & ShowSegment.EndPositionInSeconds(m_TVShow.FrameRate))
                    End If
                    Ranges.Append("] ")
                Next
                Execute("mpgtx", String.Concat("-f -j ", Input, " ", Ranges.ToString, "-o ", Output), AddressOf Cutter_Exited)
            Case Else
                ' An MPlayer EDL file: one "start end 0" line, in seconds, for each break to skip.
                Dim EdlFilename As String = m_TVShow.OutputFilename.GetWithNewExtension("edl")
                Using Edl As IO.StreamWriter = IO.File.CreateText(EdlFilename)
                    For Each Break As Segment In m_TVShow.CommercialBreaks
                        Edl.WriteLine(Break.StartPositionInSeconds(m_TVShow.FrameRate) & " " & Break.EndPositionInSeconds(m_TVShow.FrameRate) & " 0")
                    Next
                End Using
                Execute("mencoder", String.Concat(Input, " -edl ", m_TVShow.OutputFilename.GetWithNewExtension("edl", True), " -oac copy -ovc copy -of mpeg -o ", Output), AddressOf Cutter_Exited)
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Starts splitting the output into its video (.m2v) and audio (.mp2) streams.
    ''' </summary>
    Public Function Demux() As Boolean
        Execute("ffmpeg", String.Concat("-y -i ", m_TVShow.OutputFilename.GetQuotedFilename, _
            " -map 0:v:0 -c copy -f mpeg2video ", m_TVShow.OutputFilename.GetWithNewExtension("m2v", True), _
            " -map 0:a:0 -c copy -f mp2 ", m_TVShow.OutputFilename.GetWithNewExtension("mp2", True)), AddressOf Demux_Exited)
        Return True
    End Function

    ''' <summary>
    ''' Starts joining the demuxed streams back into the output; the stream files are deleted
    ''' when it exits.
    ''' </summary>
    Public Function Remux() As Boolean
        Execute("ffmpeg", String.Concat("-y -i ", m_TVShow.OutputFilename.GetWithNewExtension("m2v", True), _
            " -i ", m_TVShow.OutputFilename.GetWithNewExtension("mp2", True), _
            " -map 0:v -map 1:a -c copy -f dvd ", m_TVShow.OutputFilename.GetQuotedFilename), AddressOf Remux_Exited)
        Return True
    End Function

    Private Sub Execute(ByVal Program As String, ByVal Params As String, ByVal Exited As EventHandler(Of ExitCodeEventArgs))
        Dim Executor As New ExecuteProgram
        AddHandler Executor.ProcessExited, Exited
        Executor.Execute(IO.Path.Combine(Settings.MPEG2.MPEG2Settings.ThirdPartyPath, Program), Params)
    End Sub

    Private Sub Cutter_Exited(ByVal sender As Object, ByVal e As ExitCodeEventArgs)
        IO.File.Delete(m_TVShow.OutputFilename.GetWithNewExtension("edl"))
        OnMPEG2CutterExited(e.ExitCode)
    End Sub

    Private Sub Demux_Exited(ByVal sender As Object, ByVal e As ExitCodeEventArgs)
        OnDemuxCompleted(e.ExitCode)
    End Sub

    Private Sub Remux_Exited(ByVal sender As Object, ByVal e As ExitCodeEventArgs)
        IO.File.Delete(m_TVShow.OutputFilename.GetWithNewExtension("m2v"))
        IO.File.Delete(m_TVShow.OutputFilename.GetWithNewExtension("mp2"))
        OnRemuxCompleted(e.ExitCode)
    End Sub

End Class
