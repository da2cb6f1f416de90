''' <summary>
''' Carries a process exit code to ProcessExited and ComskipExited handlers; callers here pass -1
''' when the real code is unknown.
''' </summary>
Public Class ExitCodeEventArgs
    Inherits EventArgs

    Private m_ExitCode As Integer

    Public Sub New(ByVal ExitCode As Integer)
        Me.ExitCode = ExitCode
    End Sub

    Public Property ExitCode() As Integer
        Get
            Return m_ExitCode
        End Get
        Set(ByVal Value As Integer)
            m_ExitCode = Value
        End Set
    End Property
End Class
