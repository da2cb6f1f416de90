Option Strict On

Namespace Settings.BatchMode

    ''' <summary>Holds settings for ComCut.BatchMode.</summary>
    Friend Module BatchModeSettings

        ''' <summary>gets/sets the selected batch mode folder.</summary>
        Public Property Folder() As String
            Get
                Return CT.Utilities.AppSettings.GetSetting("BatchMode/Folder")
            End Get
            Set(ByVal value As String)
                ' Stored without checking that the folder exists, unlike ThirdPartyPath.
                CT.Utilities.AppSettings.SaveSetting("BatchMode/Folder", value)
            End Set
        End Property

        ''' <summary>gets/sets if the user wants to ignore .original files in BatchMode.</summary>
        Public Property IgnoreDotOriginalFiles() As Boolean
            Get
                ' Defaults to True, so .original files are skipped unless the user turns this off.
                Return CT.Utilities.AppSettings.GetSetting(Of Boolean)("BatchMode/IgnoreDotOriginalFiles", True)
            End Get
            Set(ByVal value As Boolean)
                CT.Utilities.AppSettings.SaveSetting("BatchMode/IgnoreDotOriginalFiles", value)
            End Set
        End Property

    End Module

End Namespace
