''' <summary>
''' Event data carrying a Filename plus an error flag. HasError is False unless the two-argument
''' constructor sets it, and both values remain writable through their properties after
''' construction.
''' </summary>
Public Class FilenameEventArgs : Inherits EventArgs

    Private m_Filename As Filename
    Private m_HasError As Boolean = False

    Public Property Filename() As Filename
        Get
            Return m_Filename
        End Get
        Set(ByVal Value As Filename)
            m_Filename = Value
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

    Public Sub New(ByVal Filename As Filename)
        Me.Filename = Filename
    End Sub

    Public Sub New(ByVal Filename As Filename, ByVal HasError As Boolean)
        Me.Filename = Filename
        Me.HasError = HasError
    End Sub

End Class
