' Lets the user view and edit stored program settings on five panels, chosen from a tree view, and
' run a batch of recordings. LoadSettings copies the settings into the controls when the form is
' shown. SaveSettings writes them back each time the user picks a tree node and when the form
' closes. The batch panel searches a folder, including subfolders, for .mpg files and lists them
' as TVShow items. It then processes them one after another in a modal frmStatus window, and stops
' early when a window returns a result above OK.
Imports ComCut.Settings

Public Class frmOptions
    ''' <summary>
    ''' Read only once, to build the About label text.
    ''' </summary>
    Dim Version As New GetVersion

    Private Sub frmOptions_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Saving here keeps the last edits even if the user never switches to another tree node.
        SaveSettings()
    End Sub

    Private Sub frmOptions_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        tvOptions.ExpandAll()
        Me.Icon = My.Resources.comcut
        LoadSettings()
        ' With Major 1, Minor 2 and Build 34, the first line reads "v1.2 build 34".
        lblAboutVersion.Text = "v" & Version.Major & "." & Version.Minor & " build " & Version.Build & vbCrLf & "by Jane Doe"
        ChangeOptionsPanel("nodeAbout")
        ' The custom frame-rate box is enabled only while the custom radio button is checked.
        mtxtGenRateCustom.DataBindings.Add("Enabled", Me.rdoGenRateCustom, "Checked")
    End Sub

    Private Sub tvOptions_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvOptions.AfterSelect
        ' Selections made from code, such as those in ChangeOptionsPanel, arrive with an action of
        ' Unknown. This test keeps them from reaching SaveSettings or calling ChangeOptionsPanel
        ' again.
        If e.Action = TreeViewAction.ByKeyboard Or e.Action = TreeViewAction.ByMouse Then
            ChangeOptionsPanel(e.Node.Name)
            SaveSettings()
        End If
    End Sub

    ''' <summary>
    ''' Hides all five panels and then shows the one matching the node name. An unknown name leaves
    ''' every panel hidden and the selection unchanged. Picking the parent "nodeOptions" shows the
    ''' General panel and moves the selection to its child node.
    ''' </summary>
    Private Sub ChangeOptionsPanel(ByVal PanelName As String)

        pnlBatch.Visible = False
        pnlGeneral.Visible = False
        pnlComskip.Visible = False
        pnlMPEG2.Visible = False
        pnlAbout.Visible = False
        Select Case PanelName
            Case "nodeBatch"
                pnlBatch.Visible = True
                tvOptions.SelectedNode = tvOptions.Nodes("nodeBatch")
            Case "nodeOptions", "nodeGeneral"
                pnlGeneral.Visible = True
                tvOptions.SelectedNode = tvOptions.Nodes("nodeOptions").Nodes("nodeGeneral")
            Case "nodeComskip"
                pnlComskip.Visible = True
                tvOptions.SelectedNode = tvOptions.Nodes("nodeOptions").Nodes("nodeComskip")
            Case "nodeMPEG2"
                pnlMPEG2.Visible = True
                tvOptions.SelectedNode = tvOptions.Nodes("nodeOptions").Nodes("nodeMPEG2")
            Case "nodeAbout"
                pnlAbout.Visible = True
                tvOptions.SelectedNode = tvOptions.Nodes("nodeAbout")
        End Select
    End Sub

    Private Sub LoadSettings()
        ' The centred point is passed as the argument. For a 1920 by 1040 working area and a 600
        ' by 400 form, it is (660, 320).
        Me.Location = Options.OptionsSettings.Location(New Point(CInt((Screen.PrimaryScreen.WorkingArea.Width - Me.Size.Width) / 2), CInt((Screen.PrimaryScreen.WorkingArea.Height - Me.Size.Height) / 2)))

        'Batch mode file
        txtBatchFolder.Text = BatchMode.BatchModeSettings.Folder
        chkBatchOriginal.Checked = BatchMode.BatchModeSettings.IgnoreDotOriginalFiles

        'General
        chkGenMPEG2.Checked = Options.OptionsSettings.UseMPEG2Cutting
        chkGenTranscode.Checked = Options.OptionsSettings.UseTranscoding
        ' The stored number is used directly as the list index, so it must fall within the combo
        ' box's items.
        cboGenOriginal.SelectedIndex = Options.OptionsSettings.KeepOriginal
        chkGenDebug.Checked = Options.OptionsSettings.DebugEnabled
        chkGenProgress.Checked = Not Options.OptionsSettings.ShowProgressBar

        'Default Framerate
        Dim frmRate As Integer = CInt(Options.OptionsSettings.DefaultFrameRate)
        ' All three buttons are cleared first, so exactly one ends up checked. A stored 2997
        ' checks rdoGenRate30 and 2500 checks rdoGenRate25. Any other value, such as 2400, checks
        ' the custom button and puts "2400" in the masked box.
        rdoGenRate30.Checked = False
        rdoGenRate25.Checked = False
        rdoGenRateCustom.Checked = False
        Select Case frmRate
            Case 2997
                rdoGenRate30.Checked = True
            Case 2500
                rdoGenRate25.Checked = True
            Case Else
                rdoGenRateCustom.Checked = True
                mtxtGenRateCustom.Text = frmRate.ToString
        End Select

        'Comskip Page
        chkComRun.Checked = Comskip.ComskipSettings.RunComskip
        cboComOpt.SelectedIndex = Comskip.ComskipSettings.RunComskipIf
        cboComLog.SelectedIndex = Comskip.ComskipSettings.RemoveLogFiles
        txtComskip.Text = Comskip.ComskipSettings.ComskipPath

        'MPEG2 Settings
        cboMPEG2Cut.SelectedIndex = MPEG2.MPEG2Settings.Cutter
        chkMPEG2Remux.Checked = MPEG2.MPEG2Settings.Remux
        txt3rdParty.Text = MPEG2.MPEG2Settings.ThirdPartyPath


    End Sub

    Private Sub SaveSettings()

        ' AutoSave stays off while the many properties are assigned. It is turned back on only
        ' after the single explicit Save at the end.
        Settings.Settings.AutoSave = False

        'Option Page
        Options.OptionsSettings.Location = Me.Location
        BatchMode.BatchModeSettings.Folder = txtBatchFolder.Text
        BatchMode.BatchModeSettings.IgnoreDotOriginalFiles = chkBatchOriginal.Checked
        Options.OptionsSettings.UseMPEG2Cutting = chkGenMPEG2.Checked
        Options.OptionsSettings.UseTranscoding = chkGenTranscode.Checked
        Options.OptionsSettings.KeepOriginal = CByte(cboGenOriginal.SelectedIndex)
        Options.OptionsSettings.DebugEnabled = chkGenDebug.Checked
        Options.OptionsSettings.ShowProgressBar = Not chkGenProgress.Checked
        ' The rdoGenRate30 button gives 2997 and the rdoGenRate25 button gives 2500. Otherwise the
        ' masked text is parsed with Val, so "2400" gives 2400 and empty text gives 0.
        Options.OptionsSettings.DefaultFrameRate = If(rdoGenRate30.Checked, 2997, If(rdoGenRate25.Checked, 2500, CUInt(Val(mtxtGenRateCustom.Text))))

        'Comskip Page
        Comskip.ComskipSettings.ComskipPath = txtComskip.Text
        Comskip.ComskipSettings.RunComskip = chkComRun.Checked
        Comskip.ComskipSettings.RunComskipIf = CByte(cboComOpt.SelectedIndex)
        Comskip.ComskipSettings.RemoveLogFiles = CByte(cboComLog.SelectedIndex)

        'MPEG2 Settings
        MPEG2.MPEG2Settings.Cutter = CByte(cboMPEG2Cut.SelectedIndex)
        MPEG2.MPEG2Settings.Remux = chkMPEG2Remux.Checked
        MPEG2.MPEG2Settings.ThirdPartyPath = txt3rdParty.Text

        Settings.Settings.Save()
        Settings.Settings.AutoSave = True
    End Sub

    Private Sub btnBatchBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBatchBrowse.Click
        Dim FolderDialog As New FolderBrowserDialog
        ' The dialog starts at the folder typed in the box when that folder exists, and otherwise
        ' at the stored folder.
        FolderDialog.SelectedPath = If(IO.Directory.Exists(Me.txtBatchFolder.Text), Me.txtBatchFolder.Text, BatchMode.BatchModeSettings.Folder)
        If FolderDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The choice goes into the settings at once, ahead of the next SaveSettings.
            BatchMode.BatchModeSettings.Folder = FolderDialog.SelectedPath
            Me.txtBatchFolder.Text = BatchMode.BatchModeSettings.Folder
        End If
        FolderDialog.Dispose()
    End Sub

    Private Sub btnBatchSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBatchSearch.Click
        If Me.txtBatchFolder.Text IsNot String.Empty AndAlso IO.Directory.Exists(Me.txtBatchFolder.Text) Then
            Me.lstBatchFiles.Items.Clear()

            Dim Search As String = Nothing
            ' Leaving Search as Nothing turns off the ignore filter in getdirlist. When it is set,
            ' files whose names contain ".original" are skipped.
            If Me.chkBatchOriginal.Checked Then Search = ".original"
            ' The path must end in exactly one directory separator because getdirlist joins curdir &
            ' sFile directly. For example, "C:\TV\\" becomes "C:\TV\". The paths are handed on to
            ' the external programs, so the separator is the platform's own.
            getdirlist(Me.txtBatchFolder.Text.TrimEnd(IO.Path.DirectorySeparatorChar) & IO.Path.DirectorySeparatorChar, ".mpg", True, Search)
        End If
    End Sub

    ''' <summary>
    ''' VB's Dir keeps a single shared enumeration, and the recursive call restarts it. After each
    ''' subfolder, the loop therefore reopens curdir and steps forward until it reaches sFile again.
    ''' A file is added when its name contains sSearch, does not contain ".comskip" and does not
    ''' contain sIgnore, all compared in lower case. For example, with sIgnore set to ".original",
    ''' "Show.mpg" is added, while "Show.comskip.mpg" and "Show.mpg.original" are skipped. Idx
    ''' counts only the files added at this level.
    ''' </summary>
    Private Function getdirlist(ByVal curdir As String, ByVal sSearch As String, ByVal bRecursive As Boolean, Optional ByVal sIgnore As String = Nothing)
        ' Lets the form repaint during long scans of deep folder trees.
        Application.DoEvents()

        Dim sFile As String
        Dim bisDir As Boolean
        Dim currDir As String
        Dim CurEpisode As TVShow
        Dim Idx As Integer

        ' With vbDirectory, Dir returns both files and folders, including "." and "..".
        sFile = Dir(curdir, vbDirectory)

        While sFile <> ""
            If sFile = "." Or sFile = ".." Then
            Else
                ' isdir is needed because the vbDirectory listing mixes files and folders.
                bisDir = isdir(curdir & sFile)

                If Not bisDir Then
                    If sFile.ToLower.IndexOf(sSearch.ToLower) >= 0 Then
                        If sFile.ToLower.IndexOf(".comskip") = -1 Then
                            If sIgnore Is Nothing Or (sIgnore IsNot Nothing AndAlso sFile.ToLower.IndexOf(sIgnore.ToLower) = -1) Then
                                CurEpisode = New TVShow
                                CurEpisode.Filename.Path = curdir
                                CurEpisode.Filename.Filename = sFile

                                Me.lstBatchFiles.Items.Add(CurEpisode)

                                Idx = Idx + 1
                            End If
                        End If
                    End If
                End If

                If bisDir And bRecursive Then
                    ' The subfolder path also gets a trailing separator, because curdir & sFile is
                    ' joined directly.
                    getdirlist(curdir & sFile & IO.Path.DirectorySeparatorChar, sSearch, bRecursive, sIgnore)
                    currDir = Dir(curdir, vbDirectory)
                    While currDir <> sFile
                        currDir = Dir()
                    End While
                End If
            End If
            sFile = Dir()
        End While
        Return Idx
    End Function

    ''' <summary>
    ''' GetAttr throws on a missing or unreadable path, and that case returns False. The bitwise
    ''' test passes for any folder, even one that also has flags such as Hidden.
    ''' </summary>
    Private Function isdir(ByVal curdir)
        Try
            If (GetAttr(curdir) And FileAttribute.Directory) = FileAttribute.Directory Then
                Return True
            End If
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub btnBatchBegin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBatchBegin.Click
        ' The group is disabled for the whole run and enabled again after the loop, whether the
        ' batch finishes or is cancelled.
        Me.grpBatchFolder.Enabled = False
        Dim I As Integer

        For I = 0 To Me.lstBatchFiles.Items.Count - 1
            Dim CurrentShow As TVShow = CType(Me.lstBatchFiles.Items.Item(I), TVShow)
            Dim DialogStatus As DialogResult

            CurrentShow.OutputFilename.FilenameWithPath = CurrentShow.Filename.FilenameWithPath
            ' The output name comes from the input name with the new extension "comskip.mpg".
            ' Because getdirlist skips names containing ".comskip", these outputs are left out of
            ' later searches.
            CurrentShow.OutputFilename.FilenameWithPath = CurrentShow.OutputFilename.GetWithNewExtension("comskip.mpg")

            ' Selecting the item shows which file is being processed.
            Me.lstBatchFiles.SelectedIndex = I

            Dim frmStatusInstance As New frmStatus(CurrentShow)
            frmStatusInstance.DisableWaitForComskip = True
            DialogStatus = frmStatusInstance.ShowDialog
            frmStatusInstance.Dispose()

            ' DialogResult values are None 0, OK 1, Cancel 2 and so on. A result of OK continues
            ' the batch, while Cancel or any higher result stops it.
            If DialogStatus > DialogResult.OK Then
                MessageBox.Show("The batch operation has been cancelled.", "Cancelled", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit For
            End If
        Next I
        Me.grpBatchFolder.Enabled = True
    End Sub

    Private Sub btnBatchClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBatchClear.Click
        ' Only the list is cleared; the stored batch folder is kept.
        Me.lstBatchFiles.Items.Clear()
    End Sub

    Private Sub lblEmail_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblEmail.LinkClicked
        Try
            ' If the browser cannot be started, the error goes to the debug log instead of
            ' reaching the user.
            System.Diagnostics.Process.Start("http://www.homepage.example")
        Catch ex As Exception
            modDebug.WriteDebugLog("lblEmail_LinkClicked - " & ex.Message)
        End Try
    End Sub

    Private Sub tvOptions_BeforeCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles tvOptions.BeforeCollapse
        ' Cancelling every collapse keeps the tree fully expanded, as ExpandAll set it when the
        ' form was shown.
        e.Cancel = True
    End Sub

    Private Sub btn3rdParty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn3rdParty.Click
        Dim FolderDialog As New FolderBrowserDialog
        FolderDialog.SelectedPath = If(System.IO.Directory.Exists(Me.txt3rdParty.Text), Me.txt3rdParty.Text, MPEG2.MPEG2Settings.ThirdPartyPath)
        ' Hiding the new-folder button limits the choice to folders that already exist.
        FolderDialog.ShowNewFolderButton = False
        If FolderDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            MPEG2.MPEG2Settings.ThirdPartyPath = FolderDialog.SelectedPath
            Me.txt3rdParty.Text = MPEG2.MPEG2Settings.ThirdPartyPath
        End If
        FolderDialog.Dispose()
    End Sub

    Private Sub btnComskip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnComskip.Click
        Dim FileDialog As New OpenFileDialog
        ' Uses the typed path when that file exists, and otherwise the stored path. The folder
        ' part of that path becomes the dialog's starting directory.
        Dim filename As New Filename(If(System.IO.File.Exists(Me.txtComskip.Text), Me.txtComskip.Text, Comskip.ComskipSettings.ComskipPath))

        FileDialog.InitialDirectory = filename.Path
        FileDialog.AutoUpgradeEnabled = True
        ' The filter lists only files named comskip.exe.
        FileDialog.Filter = "Comskip|comskip.exe"
        FileDialog.FileName = "comskip.exe"
        If FileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Comskip.ComskipSettings.ComskipPath = FileDialog.FileName
            Me.txtComskip.Text = Comskip.ComskipSettings.ComskipPath
        End If
        FileDialog.Dispose()
    End Sub

End Class
