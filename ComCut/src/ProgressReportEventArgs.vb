''' <summary>
''' Event data for a progress percentage and an error flag. The Percent setter clamps values below 0
''' and above 100, so -5 is stored as 0 and 150 as 100, and both constructors pass through that
''' setter. HasError is False unless set.
''' </summary>
Public Class ProgressReportEventArgs
    Inherits System.EventArgs

    Private m_Percent As Double = 0
    Private m_HasError As Boolean = False

    Public Property Percent() As Double
        Get
            Return m_Percent
        End Get
        Set(ByVal Value As Double)
            Select Case Value
                Case Is < 0
                    m_Percent = 0
                Case Is > 100
                    m_Percent = 100
                Case Else
                    m_Percent = Value
            End Select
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

    Public Sub New(ByVal Percent As Double)
        Me.Percent = Percent
    End Sub

    Public Sub New(ByVal Percent As Double, ByVal HasError As Boolean)
        Me.Percent = Percent
        Me.HasError = HasError
    End Sub
End Class
