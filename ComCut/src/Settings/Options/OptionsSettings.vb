' Application options kept in the shared AppSettings store, where each property reads with a
' default and writes straight back. Combo-box choices go through GetComboBoxSetting, which turns a
' stored index outside the list into 0.
Imports AppSettings = CT.Utilities.AppSettings

Namespace Settings.Options

Module OptionsSettings
    ''' <summary>
    ''' Values of KeepOriginal, in the item order of cboGenOriginal.
    ''' </summary>
    Public Enum YesNo As Byte
        ''' <summary>
        ''' Members are combo indexes 0 to 2, so reordering them changes what stored values mean.
        ''' </summary>
        No
        Yes
        DeleteOriginal
    End Enum

    ''' <summary>
    ''' Passing Nothing for DefaultValue gives Point(0,0) when no location is stored.
    ''' </summary>
    Public Property Location(Optional ByVal DefaultValue As Point = Nothing) As Point
        Get
            Return AppSettings.GetSetting(Of Point)("Options/Location", DefaultValue)
        End Get
        Set(ByVal value As Point)
            AppSettings.SaveSetting("Options/Location", value)
        End Set
    End Property

    Public Property UseMPEG2Cutting() As Boolean
        Get
            Return AppSettings.GetSetting(Of Boolean)("Options/UseMPEG2", True)
        End Get
        Set(ByVal value As Boolean)
            AppSettings.SaveSetting("Options/UseMPEG2", value)
        End Set
    End Property

    Public Property UseTranscoding() As Boolean
        Get
            Return AppSettings.GetSetting(Of Boolean)("Options/Transcode", True)
        End Get
        Set(ByVal value As Boolean)
            AppSettings.SaveSetting("Options/Transcode", value)
        End Set
    End Property

    Public Property KeepOriginal() As Byte
        Get
            ' Three items with a default of 0 (No), and a stored index above 2 reads back as No.
            Return GetComboBoxSetting("Options/KeepOriginal", 3, 0)
        End Get
        Set(ByVal value As Byte)
            AppSettings.SaveSetting("Options/KeepOriginal", value)
        End Set
    End Property

    Public Property ShowProgressBar() As Boolean
        Get
            Return AppSettings.GetSetting(Of Boolean)("Options/ShowProgress", True)
        End Get
        Set(ByVal value As Boolean)
            AppSettings.SaveSetting("Options/ShowProgress", value)
        End Set
    End Property

    Public Property DefaultFrameRate() As UInteger
        Get
            ' The stored value is read as Integer and converted to UInteger, and 2997 is returned
            ' when nothing is stored.
            Return AppSettings.GetSetting(Of Integer)("Options/DefaultFramerate", 2997)
        End Get
        Set(ByVal value As UInteger)
            ' Only values from 2 through 11999 are saved, so 0 or 12000, for example, leave the
            ' stored rate unchanged.
            If value > 1 And value < 12000 Then
                AppSettings.SaveSetting("Options/DefaultFramerate", value)
            End If
        End Set
    End Property

    Public Property DebugEnabled() As Boolean
        Get
            Return AppSettings.GetSetting(Of Boolean)("Options/Debug", False)
        End Get
        Set(ByVal value As Boolean)
            AppSettings.SaveSetting("Options/Debug", value)
        End Set
    End Property

    Public Function GetComboBoxSetting(ByVal xPath As String, ByVal ItemCount As Integer, Optional ByVal DefaultValue As Byte = 0) As Object
        ' Reading as Byte keeps the value within 0 to 255 before the range test.
        Dim ComboBoxIndex As Integer = AppSettings.GetSetting(Of Byte)(xPath, DefaultValue)
        ' With ItemCount 3, a stored 2 returns 2 but a stored 3 returns 0, not DefaultValue. The
        ' result is typed Object and holds an Integer.
        If ComboBoxIndex >= 0 And ComboBoxIndex < ItemCount Then
            Return ComboBoxIndex
        Else
            Return 0
        End If
    End Function
End Module
End Namespace
