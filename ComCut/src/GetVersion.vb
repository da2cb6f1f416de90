' Reads the file version stamped into the running assembly's file once, at construction, and
' exposes its four parts as read-only numbers.
Imports System.Diagnostics
Imports System.Reflection

Public Class GetVersion

    Private m_Major As Integer
    Private m_Minor As Integer
    Private m_Build As Integer
    Private m_Revision As Integer

    Public ReadOnly Property Major() As Integer
        Get
            Return Me.m_Major
        End Get
    End Property
    Public ReadOnly Property Minor() As Integer
        Get
            Return Me.m_Minor
        End Get
    End Property
    Public ReadOnly Property Build() As Integer
        Get
            Return Me.m_Build
        End Get
    End Property
    Public ReadOnly Property Revision() As Integer
        Get
            Return Me.m_Revision
        End Get
    End Property

    Public Sub New()
        ' This reads the Win32 file version resource of the assembly file, not the assembly
        ' version attribute.
        Dim OurVersion As FileVersionInfo = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location)
        Me.m_Major = OurVersion.FileMajorPart
        Me.m_Minor = OurVersion.FileMinorPart
        Me.m_Build = OurVersion.FileBuildPart
        ' Revision reports the private part of the file version; the values are never refreshed
        ' after construction.
        Me.m_Revision = OurVersion.FilePrivatePart
    End Sub

End Class
