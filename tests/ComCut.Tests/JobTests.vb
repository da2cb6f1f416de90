Imports AppSettings = CT.Utilities.AppSettings
Imports ComCut.Settings

''' <summary>
''' One test for each thing a user does with the program.
''' </summary>
Public Class JobTests

    ''' <summary>
    ''' Each test starts from a fresh settings file pointed at /usr/bin, which the later checks of
    ''' paths and defaults rely on.
    ''' </summary>
    Public Sub New()
        ResetSettings()
    End Sub

    <Fact>
    Public Sub OptionsWindowShowsEachPanelAndKeepsItsValues()
        Using Options As New Global.ComCut.frmOptions
            Options.Show()
            ' The window first shows the About panel. Waiting for it, while pumping messages,
            ' means the form has finished loading before any node is clicked.
            Assert.True(PumpUntil(Function() Options.pnlAbout.Visible, 10))
            ' Both nodeOptions and nodeGeneral map to pnlGeneral, so that panel must be the
            ' visible one after either click.
            Dim Panels As New Dictionary(Of String, Panel) From {
                {"nodeBatch", Options.pnlBatch}, {"nodeOptions", Options.pnlGeneral}, {"nodeGeneral", Options.pnlGeneral},
                {"nodeComskip", Options.pnlComskip}, {"nodeMPEG2", Options.pnlMPEG2}, {"nodeAbout", Options.pnlAbout}}
            For Each Node As String In Panels.Keys
                ' Find searches child nodes as well, since a key may sit below the top level.
                ClickNode(Options, Options.tvOptions.Nodes.Find(Node, True)(0))
                For Each Shown As Panel In Panels.Values
                    ' After each click, the check covers every panel, so exactly the mapped panel
                    ' must be visible and all others hidden.
                    Assert.Equal(Shown Is Panels(Node), Shown.Visible)
                Next
            Next
            Options.cboGenOriginal.SelectedIndex = 2
            Options.rdoGenRateCustom.Checked = True
            Options.mtxtGenRateCustom.Text = "5000"
            Options.cboComLog.SelectedIndex = 3
            Options.cboMPEG2Cut.SelectedIndex = 1
            Options.chkMPEG2Remux.Checked = True
            ' Closing the window is what writes these values, as the file read below shows.
            Options.Close()
        End Using

        Dim Saved As String = File.ReadAllText(AppSettings.FilenameWithPath)
        Assert.Contains("<KeepOriginal>2</KeepOriginal>", Saved)
        Assert.Contains("<Remux>True</Remux>", Saved)

        ' The settings are reloaded from disk, so the second window shows what was saved rather
        ' than values held in memory.
        Global.ComCut.Settings.Settings.Load()
        Using Options As New Global.ComCut.frmOptions
            Options.Show()
            Assert.True(PumpUntil(Function() Options.pnlAbout.Visible, 10))
            Assert.Equal(2, Options.cboGenOriginal.SelectedIndex)
            Assert.True(Options.rdoGenRateCustom.Checked)
            Assert.Equal("5000", Options.mtxtGenRateCustom.Text)
            Assert.Equal(3, Options.cboComLog.SelectedIndex)
            Assert.Equal(1, Options.cboMPEG2Cut.SelectedIndex)
            Assert.True(Options.chkMPEG2Remux.Checked)
            ' This is the comskip path set by ResetSettings, shown in the window.
            Assert.Equal("/usr/bin/comskip", Options.txtComskip.Text)

            ' An empty custom rate keeps the stored one, and saving goes on as before.
            Options.mtxtGenRateCustom.Text = ""
            ' Nodes(key) looks only at top-level nodes. Switching panels here is the step that
            ' would store the empty rate.
            ClickNode(Options, Options.tvOptions.Nodes("nodeAbout"))
            Assert.True(AppSettings.AutoSave)
            Assert.Equal(5000UI, Global.ComCut.Settings.Options.OptionsSettings.DefaultFrameRate)
            Options.Close()
        End Using
    End Sub

    <Fact>
    Public Sub CommandLineWithNothingToDoEndsWithoutAWindow()
        Dim Folder As String = NewShowFolder()
        ' A recording that does not exist is expected to end with exit code 3.
        Assert.Equal(3, RunComCut("""" & Path.Combine(Folder, "missing.mpg") & """"))

        File.WriteAllText(Path.Combine(Folder, "rec.txt"), "Placeholder" & vbLf)
        ' With only a placeholder log beside the recording, the run ends with code 1 and leaves no
        ' cut file; the folder holds just the two files.
        Assert.Equal(1, RunComCut("""" & Path.Combine(Folder, "rec.mpg") & """"))
        Assert.Equal(New String() {"rec.mpg", "rec.txt"}, FileNames(Folder))
    End Sub

    <Fact>
    Public Sub CutsTheBreakOutWithMencoder()
        Dim Folder As String = NewShowFolder()
        Dim Recording As String = Path.Combine(Folder, "rec.mpg")

        ' One argument means the cut is written next to the recording as rec.comskip.mpg.
        Assert.Equal(1, RunComCut("""" & Recording & """"))

        Assert.Equal(New String() {"rec.comskip.mpg", "rec.mpg", "rec.txt"}, FileNames(Folder))
        ' The break covers 45 s of 300 s, which is 15% of the recording, so the cut should be
        ' about 0.85 of its size.
        Assert.InRange(New FileInfo(Path.Combine(Folder, "rec.comskip.mpg")).Length / New FileInfo(Recording).Length, 0.8, 0.9)
        Assert.Equal("Placeholder", File.ReadAllText(Path.Combine(Folder, "rec.txt")).Trim)
    End Sub

    <Fact>
    Public Sub CutsTheBreakOutWithMpgtxAndRemuxes()
        MPEG2.MPEG2Settings.Cutter = 1
        MPEG2.MPEG2Settings.Remux = True
        Dim Folder As String = NewShowFolder()
        Dim Recording As String = Path.Combine(Folder, "rec.mpg")

        ' A second argument names the output. No .m2v or .mp2 is left behind, because Remux_Exited
        ' deletes them.
        Assert.Equal(2, RunComCut("""" & Recording & """ """ & Path.Combine(Folder, "out.mpg") & """"))

        Assert.Equal(New String() {"out.mpg", "rec.mpg", "rec.txt"}, FileNames(Folder))
        Assert.InRange(New FileInfo(Path.Combine(Folder, "out.mpg")).Length / New FileInfo(Recording).Length, 0.8, 0.9)
    End Sub

    <Fact>
    Public Sub BatchSearchListsRecordingsOfSubFoldersAndClearEmptiesTheList()
        ' This folder is made directly, without the generated recording.
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "comcut-tests", Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Path.Combine(Folder, "sub", "deeper"))
        ' Together these names cover an upper-case extension, a file two levels down, a cut
        ' output, an original and a file of another type.
        For Each Name As String In New String() {"a.mpg", "sub/b.MPG", "sub/deeper/c.mpg", "a.comskip.mpg", "d.original.mpg", "notes.txt"}
            File.WriteAllText(Path.Combine(Folder, Name), "")
        Next

        Using Options As New Global.ComCut.frmOptions
            Options.Show()
            Assert.True(PumpUntil(Function() Options.pnlAbout.Visible, 10))
            ClickNode(Options, Options.tvOptions.Nodes("nodeBatch"))
            Options.txtBatchFolder.Text = Folder
            ' The list is sorted by name, so the order of the search does not matter.
            Dim Listed = Function() Options.lstBatchFiles.Items.Cast(Of Object).Select(Function(Show) Show.ToString).OrderBy(Function(Name) Name).ToArray

            Options.chkBatchOriginal.Checked = True
            Options.btnBatchSearch.PerformClick()
            ' With chkBatchOriginal checked, .original.mpg files are left out, and .comskip.mpg
            ' files are left out in both runs.
            Assert.Equal(New String() {"a.mpg", "b.MPG", "c.mpg"}, Listed())
            ' Each item is a TVShow that shows its bare file name but keeps the full path.
            Dim Deepest As Global.ComCut.TVShow = Options.lstBatchFiles.Items.Cast(Of Global.ComCut.TVShow).First(Function(Show) Show.ToString = "c.mpg")
            Assert.Equal(Path.Combine(Folder, "sub", "deeper", "c.mpg"), Deepest.Filename.FilenameWithPath)

            Options.chkBatchOriginal.Checked = False
            Options.btnBatchSearch.PerformClick()
            Assert.Equal(New String() {"a.mpg", "b.MPG", "c.mpg", "d.original.mpg"}, Listed())

            Options.btnBatchClear.PerformClick()
            Assert.Empty(Listed())
            Options.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ClosingTheStatusWindowStopsTheJob()
        Dim Folder As String = NewShowFolder()
        ' FrameRate is in hundredths, matching the 2997 in the comskip log of the 30000/1001
        ' recording.
        Dim Show As New Global.ComCut.TVShow With {.FrameRate = 2997}
        Show.Filename.FilenameWithPath = Path.Combine(Folder, "rec.mpg")
        Show.OutputFilename.FilenameWithPath = Show.Filename.GetWithNewExtension("comskip.mpg")

        ' Batch Mode shows the window as a dialog; it is closed while comskip runs.
        Using Status As New Global.ComCut.frmStatus(Show), Closer As New Timer With {.Interval = 100}
            AddHandler Closer.Tick, Sub()
                                        ' Five listed steps is the point where comskip is running,
                                        ' so the window is closed in the middle of the job.
                                        If Status.chklistStatus.Items.Count = 5 Then Closer.Stop() : Status.Close()
                                    End Sub
            Closer.Start()
            ' Closing the window while the job runs makes ShowDialog return Abort.
            Assert.Equal(DialogResult.Abort, Status.ShowDialog())

            ' Comskip still reports its end from another thread, after the window is gone.
            Dim Completed As Reflection.MethodInfo = GetType(Global.ComCut.frmStatus).GetMethod("ComCut_StepCompleted", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            ' The private handler is invoked on a pool thread, as the job would invoke it.
            ' Record.Exception returns Nothing when the call does not throw.
            Assert.Null(Record.Exception(Sub() Threading.Tasks.Task.Run( _
                Sub() Completed.Invoke(Status, New Object() {Nothing, New Global.ComCut.StepEventArgs(Global.ComCut.ProgressStep.ProcessLog)})).Wait()))
        End Using
        ' Comskip keeps running after the window has closed and still writes its log.
        Assert.True(PumpUntil(Function() File.Exists(Path.Combine(Folder, "rec.txt")), 10))
        ' The condition is never true, so this only pumps messages for one second, giving a cut
        ' time to start before the check below.
        PumpUntil(Function() False, 1)
        Assert.False(File.Exists(Path.Combine(Folder, "rec.comskip.mpg")))
    End Sub

End Class
