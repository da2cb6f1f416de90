' Stored Comskip settings, read and written through AppSettings, with combo-box choices kept as
' item indexes that are range-checked on read.
Imports System.IO
Imports AppSettings = CT.Utilities.AppSettings
Imports OptionsSettings = ComCut.Settings.Options.OptionsSettings

Namespace Settings.Comskip
''' <summary>
''' Values of RemoveLogFiles, in the item order of cboComLog.
''' </summary>
Public Enum YesNoKeepFinal As Byte
    ''' <summary>
    ''' Members are combo indexes 0 to 3, so reordering them changes what stored values mean.
    ''' </summary>
    No
    Yes
    KeepFinal
    DeleteAll
End Enum

Module ComskipSettings
    Public Property ComskipPath() As String
        Get
            ' With no stored path, a fixed install location is tried first, then comskip.exe
            ' beside this program, and an empty string means neither exists.
            If AppSettings.GetSetting("Comskip/Path") = String.Empty Then
                If File.Exists("C:\Program Files\devnz\gbpvr\comskip.exe") Then
                    Return "C:\Program Files\devnz\gbpvr\comskip.exe"
                ElseIf File.Exists(Path.Combine(Application.StartupPath, "comskip.exe")) Then
                    Return Path.Combine(Application.StartupPath, "comskip.exe")
                Else
                    Return String.Empty
                End If
            Else
                ' A stored path is returned as is, without checking that it still exists.
                Return AppSettings.GetSetting("Comskip/Path", "C:\Program Files\devnz\gbpvr\comskip.exe")
            End If
        End Get
        Set(ByVal value As String)
            ' Paths to missing files are dropped silently, which keeps the previous value.
            If File.Exists(value) Then
                AppSettings.SaveSetting("Comskip/Path", value)
            End If
        End Set
    End Property

    Public Property RunComskip() As Boolean
        Get
            Return AppSettings.GetSetting("Comskip/RunComskip", True)
        End Get
        Set(ByVal value As Boolean)
            AppSettings.SaveSetting("Comskip/RunComskip", value)
        End Set
    End Property

    Public Property RunComskipIf() As Byte
        Get
            ' Three items with a default index of 1, and a stored 3 or more reads back as 0.
            Return OptionsSettings.GetComboBoxSetting("Comskip/RunIf", 3, 1)
        End Get
        Set(ByVal value As Byte)
            AppSettings.SaveSetting("Comskip/RunIf", value)
        End Set
    End Property

    Public Property RemoveLogFiles() As Byte
        Get
            ' Four items with a default of 2 (KeepFinal), so a stored 7 reads back as 0, which is
            ' No.
            Return OptionsSettings.GetComboBoxSetting("Comskip/RemoveLogs", 4, 2)
        End Get
        Set(ByVal value As Byte)
            AppSettings.SaveSetting("Comskip/RemoveLogs", value)
        End Set
    End Property
End Module
End Namespace
