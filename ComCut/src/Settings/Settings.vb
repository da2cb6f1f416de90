' Fixes the settings file name and forwards loading, saving and auto-save to AppSettings, the
' store the other settings modules read from.
Imports AppSettings = CT.Utilities.AppSettings

Namespace Settings
Module Settings
    Sub New()
        AppSettings.Filename = "ComCut.Settings.xml"
    End Sub

    Public Property AutoSave() As Boolean
        Get
            Return AppSettings.AutoSave
        End Get
        Set(ByVal value As Boolean)
            AppSettings.AutoSave = value
        End Set
    End Property

    Public Sub Load()
        AppSettings.Load()
    End Sub

    Public Sub Save()
        AppSettings.Save()
    End Sub
End Module
End Namespace
