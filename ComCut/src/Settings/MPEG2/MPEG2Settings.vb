Option Strict On

Namespace Settings.MPEG2

    ''' <summary>Holds settings for ComCut.MPEG2.</summary>
    Friend Module MPEG2Settings

        ''' <summary>gets/sets the currently selected Cutter program.</summary>
        Public Property Cutter() As Byte
            Get
                ' CByte throws OverflowException when the stored value is outside 0 to 255.
                Return CByte(Options.OptionsSettings.GetComboBoxSetting("MPEG2/Cutter", 2, 0))
            End Get
            Set(ByVal value As Byte)
                CT.Utilities.AppSettings.SaveSetting("MPEG2/Cutter", value)
            End Set
        End Property

        ''' <summary>gets/sets the path of the currently selected Third Party folder.</summary>
        Public Property ThirdPartyPath() As String
            Get
                ' When nothing is saved, this returns the folder the application was started from.
                Return CT.Utilities.AppSettings.GetSetting(Of String)("MPEG2/ThirdPartyPath", Application.StartupPath)
            End Get
            Set(ByVal value As String)
                ' A folder that does not exist is silently dropped and the earlier value stays.
                If System.IO.Directory.Exists(value) Then CT.Utilities.AppSettings.SaveSetting("MPEG2/ThirdPartyPath", value)
            End Set
        End Property

        ''' <summary>gets/sets if the selected default and batch video file should be remuxed at all time.</summary>
        Public Property Remux() As Boolean
            Get
                ' Remuxing is off until the user turns it on.
                Return CT.Utilities.AppSettings.GetSetting(Of Boolean)("MPEG2/Remux", False)
            End Get
            Set(ByVal value As Boolean)
                CT.Utilities.AppSettings.SaveSetting("MPEG2/Remux", value)
            End Set
        End Property

    End Module

End Namespace
