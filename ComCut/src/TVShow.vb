' Collects what is known about one recording: its source and output files, frame count, frame
' rate, and two lists of frame segments for commercial breaks and show segments. Either list can
' be filled directly. The show segments can also be rebuilt as the gaps between the recorded
' breaks, using TotalFrames for the tail. The source file can only be set to one that exists on
' disk.
Imports System.IO
Imports System.Collections.ObjectModel

Public Class TVShow

    Private m_Filename As New Filename
    Private m_OutputFile As New Filename
    Private m_CommercialBreaks As New Collection(Of Segment)
    Private m_ShowSegments As New Collection(Of Segment)
    Private m_TotalFrames As UInt32
    Private m_FrameRate As UInt32

    Public Property TotalFrames() As UInt32
        Get
            Return Me.m_TotalFrames
        End Get
        Set(ByVal Value As UInt32)
            Me.m_TotalFrames = Value
        End Set
    End Property
    Public Property FrameRate() As UInt32
        Get
            Return Me.m_FrameRate
        End Get
        Set(ByVal Value As UInt32)
            Me.m_FrameRate = Value
        End Set
    End Property

    Public Property Filename() As Filename
        Get
            Return Me.m_Filename
        End Get
        Set(ByVal fIn As Filename)
            ' A file missing on disk throws FileNotFoundException and leaves the current file in
            ' place.
            If fIn.Exists Then
                Me.m_Filename = fIn
            Else
                Throw New FileNotFoundException
            End If
        End Set
    End Property
    Public Property OutputFilename() As Filename
        Get
            Return Me.m_OutputFile
        End Get
        Set(ByVal fIn As Filename)
            Me.m_OutputFile = fIn
        End Set
    End Property

    Public Function AddCommercialBreak(ByVal StartFrame As Integer, ByVal EndFrame As Integer) As Boolean
        Dim cb As New Segment
        cb.StartFrame = StartFrame
        cb.EndFrame = EndFrame
        Me.m_CommercialBreaks.Add(cb)
    End Function
    Public Function AddCommercialBreakLength(ByVal StartFrame As Integer, ByVal Length As Integer) As Boolean
        Dim cb As New Segment
        cb.StartFrame = StartFrame
        cb.Length = Length
        Me.m_CommercialBreaks.Add(cb)
    End Function
    ''' <summary>
    ''' Returns the internal collection itself, so changes made through it affect later conversions.
    ''' </summary>
    Public ReadOnly Property CommercialBreaks() As Collection(Of Segment)
        Get
            Return Me.m_CommercialBreaks
        End Get
    End Property

    Public Function AddShowSegment(ByVal StartFrame As Integer, ByVal EndFrame As Integer) As Boolean
        Dim SS As New Segment
        SS.StartFrame = StartFrame
        SS.EndFrame = EndFrame
        Me.m_ShowSegments.Add(SS)
    End Function
    Public Function AddShowSegmentLength(ByVal StartFrame As Integer, ByVal Length As Integer) As Boolean
        Dim SS As New Segment
        SS.StartFrame = StartFrame
        SS.Length = Length
        Me.m_ShowSegments.Add(SS)
    End Function
    Public ReadOnly Property ShowSegments() As Collection(Of Segment)
        Get
            Return Me.m_ShowSegments
        End Get
    End Property

    Public Sub ConvertBreaksToShowSegments()
        ' Existing show segments are discarded, so the result depends only on the breaks and
        ' TotalFrames.
        Me.m_ShowSegments.Clear()
        Dim StartFrame As Integer
        Dim EndFrame As Integer
        Dim PreviousEnd As Integer
        ' Breaks are read in the order they were added, so they must be added in ascending order
        ' for the gaps to be right. Inside the loop, EndFrame holds a break's start and StartFrame
        ' its end. For breaks 0-300 and 1000-1500 with 5000 total frames, the first break leaves
        ' no gap, the second adds 300-1000, and the tail adds 1500-5000.
        For Each c In Me.CommercialBreaks
            EndFrame = c.StartFrame
            StartFrame = c.EndFrame
            If PreviousEnd = 0 Then PreviousEnd = 1 'Frame zero is not indexed in VirtualDub
            ' Gaps of one frame or less produce no show segment.
            If (EndFrame - PreviousEnd) > 1 Then
                Me.AddShowSegment(PreviousEnd, EndFrame)
            End If
            PreviousEnd = StartFrame
        Next

        ' A total of zero becomes the last break's end, so no trailing segment is added. With no
        ' breaks and a known total, one segment covers 0 to TotalFrames.
        If Me.m_TotalFrames = 0 Then Me.m_TotalFrames = PreviousEnd
        If PreviousEnd < Me.m_TotalFrames Then Me.AddShowSegment(PreviousEnd, Me.m_TotalFrames)

    End Sub

    ''' <summary>
    ''' Gives the source file name with its extension but without its directory.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Me.Filename.Filename
    End Function
    Public Overloads Shared Narrowing Operator CType(ByVal obj As TVShow) As String
        Return obj.Filename.Filename
    End Operator

End Class
