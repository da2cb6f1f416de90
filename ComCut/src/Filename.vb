' Holds a file location as three separately checked parts: a directory, a base name, and an
' extension stored without its dot. It rebuilds full, quoted or re-extended names from those parts
' on demand. Setting FilenameWithPath splits the input through the Filename setter into the
' BaseName and Extension setters, so every route into the fields passes the same checks. Setters
' that reject a value keep the old part instead of throwing.
Imports System.IO
Imports System.Text.RegularExpressions

Public Class Filename

    Private Shared m_InvalidPathChars() As Char = System.IO.Path.GetInvalidPathChars
    Private Shared m_InvalidFilenameChars() As Char = System.IO.Path.GetInvalidFileNameChars

    Private m_Path As String = String.Empty
    Private m_Name As String = String.Empty
    Private m_Ext As String = String.Empty

    Public Sub New()
    End Sub
    Public Sub New(ByVal FilenameWithPath As String)
        Me.FilenameWithPath = FilenameWithPath
    End Sub

    Public Property Path() As String
        Get
            Return Me.m_Path
        End Get
        Set(ByVal Value As String)
            ' A value that GetFullPath rejects, including an empty string, is dropped silently and
            ' the previous path stays.
            If IsValidPath(Value) Then
                Me.m_Path = Value
            End If
        End Set
    End Property
    Public Property BaseName() As String
        Get
            Return Me.m_Name
        End Get
        Set(ByVal Value As String)
            ' Rejected names are ignored silently; only characters from GetInvalidFileNameChars
            ' are checked, so an empty name passes.
            If IsValidFilename(Value) Then
                Me.m_Name = Value
            End If
        End Set
    End Property
    Public Property Extension() As String
        Get
            Return Me.m_Ext
        End Get
        Set(ByVal Value As String)
            ' A leading dot followed by a letter or digit marks a bare extension, so ".mpg" is
            ' stored as "mpg". Anything else is read as a file name, so "show.mpg" also gives
            ' "mpg", while "mpg" with no dot gives an empty extension.
            If Text.RegularExpressions.Regex.IsMatch(Value, "^\.[a-zA-Z0-9]+") Then
                Me.m_Ext = Value.TrimStart(".")
            Else
                Me.m_Ext = System.IO.Path.GetExtension(Value).TrimStart(".")
            End If
        End Set
    End Property

    Public Property Filename() As String
        Get
            Return String.Concat(Me.BaseName, ".", Me.Extension)
        End Get
        Set(ByVal Value As String)
            Me.BaseName = System.IO.Path.GetFileNameWithoutExtension(Value)
            Me.Extension = System.IO.Path.GetExtension(Value)
        End Set
    End Property
    Public Property FilenameWithPath() As String
        Get
            ' Path.Combine returns just the file name when Path is empty.
            Return System.IO.Path.Combine(Me.Path, Me.Filename)
        End Get
        Set(ByVal Value As String)
            Me.Path = System.IO.Path.GetDirectoryName(Value)
            Me.Filename = System.IO.Path.GetFileName(Value)
        End Set
    End Property

    Public ReadOnly Property Exists() As Boolean
        Get
            Return File.Exists(Me.FilenameWithPath)
        End Get
    End Property

    Public Function GetQuotedFilename() As String
        Return String.Concat(Chr(34), Me.FilenameWithPath, Chr(34))
    End Function

    Public Function GetWithNewExtension(ByVal Extension As String) As String
        ' For Path C:\tv, BaseName show and argument ".avi" this yields C:\tv\show.avi; the stored
        ' extension stays unchanged.
        Return System.IO.Path.Combine(Me.Path, String.Concat(Me.BaseName, ".", Extension.TrimStart(".")))
    End Function
    Public Function GetWithNewExtension(ByVal Extension As String, ByVal WithQuotes As Boolean) As String
        If Not WithQuotes Then Return Me.GetWithNewExtension(Extension)
        Return String.Concat(Chr(34), Me.GetWithNewExtension(Extension), Chr(34))
    End Function

    Public Shared Function IsValidPath(ByVal Path As String) As Boolean
        Try
            IO.Path.GetFullPath(Path)
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    Public Shared Function IsValidFilename(ByVal Filename As String) As Boolean
        Dim c As Char
        For Each c In Filename.ToCharArray
            If Array.IndexOf(m_InvalidFilenameChars, c) >= 0 Then Return False
        Next
        Return True
    End Function

    Public Overrides Function ToString() As String
        Return Me.FilenameWithPath
    End Function
    ''' <summary>
    ''' The operator is Narrowing, so callers must convert explicitly with CType or CStr.
    ''' </summary>
    Public Shared Narrowing Operator CType(ByVal Filename As Filename) As String
        Return Filename.ToString
    End Operator
End Class
