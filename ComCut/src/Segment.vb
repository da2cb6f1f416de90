''' <summary>
''' Describes a span of frames by its start and length and derives the end frame from the two. It
''' converts either end into seconds or into an hours:minutes:seconds string for a given frame rate.
''' </summary>
Public Class Segment

    Private m_iStart As Integer
    Private m_iLength As Integer

    Public Property StartFrame() As Integer
        Get
            Return Me.m_iStart
        End Get
        Set(ByVal iIn As Integer)
            ' Negative starts are ignored; because the length is stored rather than the end,
            ' moving the start also moves EndFrame.
            If iIn >= 0 Then Me.m_iStart = iIn
        End Set
    End Property
    Public Property EndFrame() As Integer
        Get
            Return Me.m_iStart + Me.m_iLength
        End Get
        Set(ByVal iIn As Integer)
            ' StartFrame must be set first: with a start of 100, setting 250 stores length 150,
            ' and any value not above the start is ignored.
            If iIn >= 0 And iIn > Me.m_iStart Then Me.m_iLength = iIn - Me.m_iStart
        End Set
    End Property
    Public Property Length() As Integer
        Get
            Return Me.m_iLength
        End Get
        Set(ByVal iIn As Integer)
            If iIn > 0 Then Me.m_iLength = iIn
        End Set
    End Property

    Public Function StartPositionInSeconds(ByVal FrameRate As UInt32) As String
        ' The frame is scaled by 100 before dividing, so frame 2997 at rate 2997 gives 100.
        Return Math.Round((Me.StartFrame * 100) / FrameRate, 2)
    End Function
    Public Function EndPositionInSeconds(ByVal FrameRate As UInt32) As String
        Return Math.Round((Me.EndFrame * 100) / FrameRate, 2)
    End Function

    Public Function StartTimeIndex(ByVal FrameRate As Integer) As String
        Return Me.TimeIndex(Me.StartFrame, FrameRate)
    End Function
    Public Function EndTimeIndex(ByVal FrameRate As Integer) As String
        Return Me.TimeIndex(Me.EndFrame, FrameRate)
    End Function
    Private Function TimeIndex(ByVal Frame As Integer, ByVal FrameRate As Integer) As String
        Dim iHrs As Integer
        Dim iMns As Integer
        Dim iSecs As Integer
        Dim iTotalSecs As Single

        ' Frame 5994 at rate 2997 gives 200 seconds, split into 0:3:20 with no zero padding.
        iTotalSecs = (Frame * 100) / FrameRate
        iHrs = Math.Floor(iTotalSecs / (60 * 60))
        iMns = Math.Floor((iTotalSecs - (iHrs * 60 * 60)) / 60)
        iSecs = Math.Floor(iTotalSecs - (iHrs * 60 * 60) - (iMns * 60))

        Return iHrs.ToString & ":" & iMns.ToString & ":" & iSecs.ToString
    End Function

End Class
