''' <summary>
''' Event data naming a ProgressStep, with an optional error flag and exception. The Step setter
''' ignores values not defined in ProgressStep, so an undefined value cast from an integer keeps the
''' previous step, which is None on a new instance. Only the three-argument constructor sets the
''' flag and exception; otherwise they stay False and Nothing.
''' </summary>
Public Class StepEventArgs : Inherits System.EventArgs

    Private m_Step As ProgressStep = ProgressStep.None
    Private m_HasError As Boolean = False
    Private m_ex As Exception = Nothing

    Public Property [Step]() As ProgressStep
        Get
            Return m_Step
        End Get
        Set(ByVal Value As ProgressStep)
            If [Enum].IsDefined(GetType(ProgressStep), Value) Then
                m_Step = Value
            End If
        End Set
    End Property

    Public Property HasError() As Boolean
        Get
            Return m_HasError
        End Get
        Set(ByVal Value As Boolean)
            m_HasError = Value
        End Set
    End Property

    Public Property ex() As Exception
        Get
            Return m_ex
        End Get
        Set(ByVal Value As Exception)
            m_ex = Value
        End Set
    End Property

    Public Sub New(ByVal [Step] As ProgressStep)
        Me.Step = [Step]
    End Sub

    Public Sub New(ByVal [Step] As ProgressStep, ByVal HasError As Boolean, ByVal ex As Exception)
        Me.Step = [Step]
        Me.HasError = HasError
        Me.ex = ex
    End Sub

End Class
