Imports AppSettings = CT.Utilities.AppSettings
Imports ComCut.Settings

''' <summary>
''' The rules that the jobs rest on: settings, Comskip logs, cutting and the cleanup afterwards.
''' </summary>
Public Class RuleTests

    ''' <summary>
    ''' Each test starts from a fresh settings file.
    ''' </summary>
    Public Sub New()
        ResetSettings()
    End Sub

    <Fact>
    Public Sub TypedSettingsAreSavedAndFallBackToTheirDefault()
        ' A settings file that cannot be read is kept before the first save writes over it.
        File.Delete(AppSettings.FilenameWithPath & ".bak")
        ' This text is not well-formed XML, so Load cannot read it.
        File.WriteAllText(AppSettings.FilenameWithPath, "<settings><Test>")
        AppSettings.Load()
        AppSettings.SaveSetting("Test/Group/Number", 42)
        AppSettings.SaveSetting("Test/Group/Text", "not a number")
        ' Reloading from disk proves the two values were written to the file.
        AppSettings.Load()

        Assert.Equal(42, AppSettings.GetSetting(Of Integer)("Test/Group/Number", 7))
        ' A stored value that cannot be converted to Integer gives the default, just as a missing
        ' key does. The untyped read below still returns the raw text.
        Assert.Equal(7, AppSettings.GetSetting(Of Integer)("Test/Group/Text", 7))
        Assert.Equal(7, AppSettings.GetSetting(Of Integer)("Test/Group/Missing", 7))
        Assert.Equal("not a number", AppSettings.GetSetting("Test/Group/Text"))
        Assert.Equal("<settings><Test>", File.ReadAllText(AppSettings.FilenameWithPath & ".bak"))
    End Sub

    <Fact>
    Public Sub SerializedSettingsAreSavedAndFallBackToTheirDefault()
        Dim Names As New List(Of String) From {"first", "second"}
        Assert.True(AppSettings.SaveSerializedSetting("Test/Names", Names))
        ' A plain string stored under a key that is later read as a serialized value.
        AppSettings.SaveSetting("Test/Broken", "bm90IGd6aXA=")
        Assert.True(AppSettings.SaveSerializedSetting("Test/Other", New OtherSetting))
        AppSettings.Load()

        Assert.Equal(Names, AppSettings.GetSerializedSetting(Of List(Of String))("Test/Names"))
        ' Data that cannot be read gives an empty list, not Nothing or an exception.
        Assert.Empty(AppSettings.GetSerializedSetting(Of List(Of String))("Test/Broken"))
        Assert.Equal("default", AppSettings.GetSerializedSettingAs("Test/Missing", "default"))
        ' A setting of another type is not even built.
        Assert.Empty(AppSettings.GetSerializedSetting(Of List(Of String))("Test/Other"))
        ' Built is Shared and set only by OtherSetting's OnDeserialized callback. Since it stays
        ' False, the stored object was never deserialized.
        Assert.False(OtherSetting.Built)
    End Sub

    <Serializable>
    Private Class OtherSetting
        Public Shared Built As Boolean
        <Runtime.Serialization.OnDeserialized>
        Private Sub Deserialized(ByVal context As Runtime.Serialization.StreamingContext)
            Built = True
        End Sub
    End Class

    <Fact>
    Public Sub SettingsOutsideTheirRangeAreNotUsed()
        ' Both values are out of range, so the typed properties read them back as 0. The next save
        ' shows that 2 is accepted.
        AppSettings.SaveSetting("Options/KeepOriginal", 3)
        AppSettings.SaveSetting("Comskip/RemoveLogs", 4)
        Assert.Equal(0, CInt(Options.OptionsSettings.KeepOriginal))
        Assert.Equal(0, CInt(Comskip.ComskipSettings.RemoveLogFiles))
        AppSettings.SaveSetting("Options/KeepOriginal", 2)
        Assert.Equal(2, CInt(Options.OptionsSettings.KeepOriginal))

        Options.OptionsSettings.DefaultFrameRate = 1
        ' Both 1 and 12000 are rejected, so the default 2997 from the fresh settings remains.
        ' 11999 is accepted, which puts the upper limit between the two.
        Options.OptionsSettings.DefaultFrameRate = 12000
        Assert.Equal(2997UI, Options.OptionsSettings.DefaultFrameRate)
        Options.OptionsSettings.DefaultFrameRate = 11999
        Assert.Equal(11999UI, Options.OptionsSettings.DefaultFrameRate)

        Comskip.ComskipSettings.ComskipPath = "/nowhere/comskip"
        MPEG2.MPEG2Settings.ThirdPartyPath = "/nowhere"
        ' Paths that do not exist are ignored, and the earlier values stay.
        Assert.Equal("/usr/bin/comskip", Comskip.ComskipSettings.ComskipPath)
        Assert.Equal("/usr/bin", MPEG2.MPEG2Settings.ThirdPartyPath)
    End Sub

    <Theory>
    <InlineData(Nothing, Global.ComCut.ComskipLog.ComskipLogStatus.Missing)>
    <InlineData("FILE PROCESSING COMPLETE 9000 FRAMES AT 2500|-------|100	500", Global.ComCut.ComskipLog.ComskipLogStatus.Valid)>
    <InlineData("FILE PROCESSING COMPLETE 9000 FRAMES AT 2500|-------|break at 100", Global.ComCut.ComskipLog.ComskipLogStatus.Corrupt)>
    <InlineData("FILE PROCESSING COMPLETE|", Global.ComCut.ComskipLog.ComskipLogStatus.Corrupt)>
    <InlineData("Placeholder|", Global.ComCut.ComskipLog.ComskipLogStatus.Placeholder)>
    Public Sub LogStatusFollowsItsContents(ByVal Contents As String, ByVal Expected As Global.ComCut.ComskipLog.ComskipLogStatus)
        Dim Folder As String = NewShowFolder()
        ' As after a comskip run: the status was read while the log was missing.
        Dim Log As Global.ComCut.ComskipLog = NewLog(Folder)
        Assert.Equal(Global.ComCut.ComskipLog.ComskipLogStatus.Missing, Log.Status)
        If Contents IsNot Nothing Then File.WriteAllText(Path.Combine(Folder, "rec.txt"), Contents.Replace("|", vbLf))
        Log.Validate()

        Assert.Equal(Expected, Log.Status)
    End Sub

    <Fact>
    Public Sub ParsedLogGivesTheShowSegmentsBetweenTheBreaks()
        Dim Folder As String = NewShowFolder()
        ' The 2000-2100 line has a third column, and no segment boundary comes from it.
        File.WriteAllText(Path.Combine(Folder, "rec.txt"), String.Join(vbLf, "FILE PROCESSING COMPLETE  9000 FRAMES AT  2500", "-------", _
            "100" & vbTab & "500", "2000" & vbTab & "2100" & vbTab & "1", "3000" & vbTab & "3600", ""))
        Dim Log As Global.ComCut.ComskipLog = NewLog(Folder)

        ' String.Format uses ToString of LogFilename, which is the recording's path with .txt in
        ' place of .mpg.
        Assert.Equal(Path.Combine(Folder, "rec.txt"), String.Format("{0}", Log.LogFilename))
        Assert.True(Log.Parse())

        Assert.Equal(Global.ComCut.ComskipLog.ComskipLogStatus.Parsed, Log.Status)
        Assert.Equal(9000UI, Log.TVShow.TotalFrames)
        Assert.Equal(2500UI, Log.TVShow.FrameRate)
        ' The kept segments start at frame 1, run between the 100-500 and 3000-3600 breaks, and
        ' end at TotalFrames, 9000.
        Assert.Equal(New String() {"1-100", "500-3000", "3600-9000"}, Log.TVShow.ShowSegments.Select(Function(s) s.StartFrame & "-" & s.EndFrame).ToArray)
    End Sub

    <Fact>
    Public Sub ComskipIsNotRunWhenTheSettingsSayNo()
        Dim Folder As String = NewShowFolder()
        File.WriteAllText(Path.Combine(Folder, "rec.txt"), RecordingLog)

        Comskip.ComskipSettings.RunComskip = False
        ' When comskip is turned off, the log is not looked at and the result is DoNoRunComskip.
        Assert.Equal(Global.ComCut.ComskipLog.ComskipLogCreateStatus.DoNoRunComskip, NewLog(Folder).RunComskip)

        Comskip.ComskipSettings.RunComskip = True
        Comskip.ComskipSettings.RunComskipIf = 0
        Dim Log As Global.ComCut.ComskipLog = NewLog(Folder)
        Assert.Equal(Global.ComCut.ComskipLog.ComskipLogCreateStatus.LogExists, Log.RunComskip)
        ' An existing log is also parsed. Its one break, 3598 to 4946, leaves two segments, one
        ' before it and one after it.
        Assert.Equal(2, Log.TVShow.ShowSegments.Count)
    End Sub

    <Fact>
    Public Sub CutterRefusesAShowWithNothingToKeep()
        ' The log was never parsed, so ShowSegments is empty and MPEG2Cut returns before writing
        ' or starting anything.
        Dim Cutter As New Global.ComCut.MPEG2Cutter With {.TVShow = NewLog(NewShowFolder()).TVShow}
        Assert.False(Cutter.MPEG2Cut())
    End Sub

    <Theory>
    <InlineData(1, 0, "rec.mpg rec.original.log rec.original.logo.txt rec.original.mpg rec.original.txt")>
    <InlineData(1, 2, "rec.mpg rec.original.mpg rec.original.txt")>
    <InlineData(2, 1, "rec.mpg rec.txt")>
    <InlineData(0, 3, "rec.comskip.mpg rec.mpg")>
    Public Sub CleanupFollowsTheOriginalAndLogChoices(ByVal KeepOriginal As Byte, ByVal RemoveLogFiles As Byte, ByVal Expected As String)
        Options.OptionsSettings.KeepOriginal = KeepOriginal
        Comskip.ComskipSettings.RemoveLogFiles = RemoveLogFiles
        Comskip.ComskipSettings.RunComskipIf = 0
        Dim Folder As String = NewShowFolder()
        File.WriteAllText(Path.Combine(Folder, "rec.txt"), RecordingLog)
        File.WriteAllText(Path.Combine(Folder, "rec.log"), "log")
        File.WriteAllText(Path.Combine(Folder, "rec.logo.txt"), "logo")

        Assert.True(RunJob(Folder))

        Assert.Equal(Expected, String.Join(" ", FileNames(Folder)))
        Dim Cut As String = Path.Combine(Folder, If(KeepOriginal = 0, "rec.comskip.mpg", "rec.mpg"))
        ' The cut must exist and be non-empty, up to 12,000,000 bytes.
        Assert.InRange(New FileInfo(Cut).Length, 1, 12000000)
    End Sub

    <Fact>
    Public Sub JobStopsWhenTheCutterCannotRun()
        ' The temp folder exists, so the setting is accepted, but it has no mpgtx, so the cutter
        ' cannot start. The job must still finish, leave no output and keep the log unchanged.
        MPEG2.MPEG2Settings.ThirdPartyPath = Path.GetTempPath()
        MPEG2.MPEG2Settings.Cutter = 1
        Comskip.ComskipSettings.RunComskipIf = 0
        Dim Folder As String = NewShowFolder()
        File.WriteAllText(Path.Combine(Folder, "rec.txt"), RecordingLog)

        Assert.True(RunJob(Folder))

        Assert.Equal(New String() {"rec.mpg", "rec.txt"}, FileNames(Folder))
        Assert.Equal(RecordingLog, File.ReadAllText(Path.Combine(Folder, "rec.txt")))
    End Sub

    Private Function NewLog(ByVal Folder As String) As Global.ComCut.ComskipLog
        ' Only Filename is set on the show. It has no frame rate and no segments until a log is
        ' parsed.
        Dim Show As New Global.ComCut.TVShow
        Show.Filename.FilenameWithPath = Path.Combine(Folder, "rec.mpg")
        Return New Global.ComCut.ComskipLog With {.TVShow = Show}
    End Function

    ''' <summary>
    ''' Runs the whole job on Folder/rec.mpg, as the status window does; True once it finished.
    ''' </summary>
    Private Function RunJob(ByVal Folder As String) As Boolean
        Dim Show As Global.ComCut.TVShow = NewLog(Folder).TVShow
        ' After ResetSettings this is the default rate of 2997.
        Show.FrameRate = Options.OptionsSettings.DefaultFrameRate
        Show.OutputFilename.FilenameWithPath = Show.Filename.GetWithNewExtension("comskip.mpg")
        Dim Finished As Boolean = False
        Dim Job As New Global.ComCut.ComCut(Show)
        AddHandler Job.Finished, Sub() Finished = True
        Job.Start()
        ' Finished is set from the job's own thread. Pumping keeps the message loop running for up
        ' to 60 s, and the result is False if the job never ends.
        Return PumpUntil(Function() Finished, 60)
    End Function

End Class
