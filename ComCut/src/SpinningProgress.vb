''' <summary>
''' Busy wheel: a ring of segments in which one highlighted segment moves round while
''' AutoIncrement is True and the control is enabled.
''' </summary>
Public Class SpinningProgress
    Inherits Control

    Private Const SegmentCount As Integer = 12

    Private m_ActiveSegmentColour As Color = SystemColors.ControlDark
    Private m_InactiveSegmentColour As Color = SystemColors.ControlLight
    Private m_TransistionSegmentColour As Color = SystemColors.ControlDarkDark
    Private m_TransistionSegment As Integer = 0
    Private m_BehindTransistionSegmentIsActive As Boolean = True
    Private m_AutoIncrement As Boolean = True
    ''' <summary>
    ''' 100 ms per step, so with 12 segments one full turn of the highlight takes 1.2 s.
    ''' </summary>
    Private WithEvents m_Timer As New Timer With {.Interval = 100}

    Public Sub New()
        ' Double buffering, with all painting done in the paint message, keeps the wheel from
        ' flickering when it repaints every tick. ResizeRedraw re-centres the ring after a resize,
        ' and SupportsTransparentBackColor lets BackColor be transparent.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or _
                    ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        ' The timer runs for the whole life of the control, so Timer_Tick, not the timer, decides
        ' whether the wheel moves.
        m_Timer.Start()
    End Sub

    ''' <summary>
    ''' Colour of the segments behind the highlighted one, when BehindTransistionSegmentIsActive.
    ''' </summary>
    Public Property ActiveSegmentColour() As Color
        Get
            Return m_ActiveSegmentColour
        End Get
        Set(ByVal value As Color)
            m_ActiveSegmentColour = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Colour of the highlighted segment.
    ''' </summary>
    Public Property TransistionSegmentColour() As Color
        Get
            Return m_TransistionSegmentColour
        End Get
        Set(ByVal value As Color)
            m_TransistionSegmentColour = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Index of the highlighted segment; values outside the ring wrap round.
    ''' </summary>
    Public Property TransistionSegment() As Integer
        Get
            Return m_TransistionSegment
        End Get
        Set(ByVal value As Integer)
            ' VB's Mod keeps the sign of the dividend, so SegmentCount is added before the second
            ' Mod. For example, -1 gives ((-1) + 12) Mod 12 = 11, and 13 gives (1 + 12) Mod 12 =
            ' 1.
            m_TransistionSegment = ((value Mod SegmentCount) + SegmentCount) Mod SegmentCount
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Whether the segments behind the highlighted one are drawn in the active colour.
    ''' </summary>
    Public Property BehindTransistionSegmentIsActive() As Boolean
        Get
            Return m_BehindTransistionSegmentIsActive
        End Get
        Set(ByVal value As Boolean)
            m_BehindTransistionSegmentIsActive = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Whether the highlighted segment moves round by itself.
    ''' </summary>
    Public Property AutoIncrement() As Boolean
        Get
            Return m_AutoIncrement
        End Get
        Set(ByVal value As Boolean)
            ' Nothing changes on screen here, so there is no Invalidate; the next tick reads the
            ' new value.
            m_AutoIncrement = value
        End Set
    End Property

    Private Sub Timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_Timer.Tick
        ' Going through the property wraps 11 back to 0 and repaints. Segments behind the
        ' highlight then fall back to inactive, so the ring fills up and empties each turn.
        If m_AutoIncrement AndAlso Me.Enabled Then Me.TransistionSegment += 1
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        ' Sizes come from the shorter side. For a 48x32 client, Size is 32 and Centre is (24,16),
        ' Outer is 14 and Inner is 7, so each segment runs from 7 to 14 px out from the centre.
        Dim Size As Single = Math.Min(Me.ClientSize.Width, Me.ClientSize.Height)
        Dim Centre As New PointF(Me.ClientSize.Width / 2.0F, Me.ClientSize.Height / 2.0F)
        Dim Outer As Single = Size / 2.0F - 2
        Dim Inner As Single = Outer / 2.0F

        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        For Segment As Integer = 0 To SegmentCount - 1
            Dim Colour As Color = m_InactiveSegmentColour
            If Segment = m_TransistionSegment Then
                Colour = m_TransistionSegmentColour
            ElseIf Segment < m_TransistionSegment AndAlso m_BehindTransistionSegmentIsActive Then
                Colour = m_ActiveSegmentColour
            End If
            ' Subtracting pi/2 puts segment 0 straight up. Because screen y grows downward, rising
            ' indexes go clockwise, 30 degrees apart.
            Dim Angle As Double = Segment * 2 * Math.PI / SegmentCount - Math.PI / 2
            ' The pen is a twelfth of Size wide but at least 2 px, for example 2.67 px at Size 32.
            Using SegmentPen As New Pen(Colour, Math.Max(2.0F, Size / 12.0F))
                SegmentPen.StartCap = Drawing2D.LineCap.Round
                SegmentPen.EndCap = Drawing2D.LineCap.Round
                e.Graphics.DrawLine(SegmentPen, _
                    Centre.X + CSng(Math.Cos(Angle) * Inner), Centre.Y + CSng(Math.Sin(Angle) * Inner), _
                    Centre.X + CSng(Math.Cos(Angle) * Outer), Centre.Y + CSng(Math.Sin(Angle) * Outer))
            End Using
        Next
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The timer is disposed only when disposing is True.
        If disposing Then m_Timer.Dispose()
        MyBase.Dispose(disposing)
    End Sub

End Class
