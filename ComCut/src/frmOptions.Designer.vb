<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptions))
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Batch Mode")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("General")
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Comskip")
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("MPEG2 Cutting")
        Dim TreeNode5 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Options", New System.Windows.Forms.TreeNode() {TreeNode2, TreeNode3, TreeNode4})
        Dim TreeNode6 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("About")
        Me.lblAboutTitle = New System.Windows.Forms.Label
        Me.pnlAbout = New System.Windows.Forms.Panel
        Me.grpUsage = New System.Windows.Forms.GroupBox
        Me.lblAboutUsage = New System.Windows.Forms.Label
        Me.lblEmail = New System.Windows.Forms.LinkLabel
        Me.lblAboutVersion = New System.Windows.Forms.Label
        Me.lblAboutComCut = New System.Windows.Forms.Label
        Me.pnlComskip = New System.Windows.Forms.Panel
        Me.grpComskipLoc = New System.Windows.Forms.GroupBox
        Me.btnComskip = New System.Windows.Forms.Button
        Me.txtComskip = New System.Windows.Forms.TextBox
        Me.grpProcessing = New System.Windows.Forms.GroupBox
        Me.lblComLog = New System.Windows.Forms.Label
        Me.cboComLog = New System.Windows.Forms.ComboBox
        Me.cboComOpt = New System.Windows.Forms.ComboBox
        Me.lblComIf = New System.Windows.Forms.Label
        Me.chkComRun = New System.Windows.Forms.CheckBox
        Me.lblComTitle = New System.Windows.Forms.Label
        Me.pnlGeneral = New System.Windows.Forms.Panel
        Me.grpGenDebug = New System.Windows.Forms.GroupBox
        Me.mtxtGenRateCustom = New System.Windows.Forms.MaskedTextBox
        Me.rdoGenRateCustom = New System.Windows.Forms.RadioButton
        Me.rdoGenRate25 = New System.Windows.Forms.RadioButton
        Me.rdoGenRate30 = New System.Windows.Forms.RadioButton
        Me.lblGenFramerate = New System.Windows.Forms.Label
        Me.chkGenProgress = New System.Windows.Forms.CheckBox
        Me.chkGenDebug = New System.Windows.Forms.CheckBox
        Me.grpGenPost = New System.Windows.Forms.GroupBox
        Me.cboGenOriginal = New System.Windows.Forms.ComboBox
        Me.lblGenOriginal = New System.Windows.Forms.Label
        Me.grpGenProcess = New System.Windows.Forms.GroupBox
        Me.chkGenTranscode = New System.Windows.Forms.CheckBox
        Me.chkGenMPEG2 = New System.Windows.Forms.CheckBox
        Me.lblGebTitle = New System.Windows.Forms.Label
        Me.tvOptions = New System.Windows.Forms.TreeView
        Me.pnlMPEG2 = New System.Windows.Forms.Panel
        Me.grpMPEG2Locations = New System.Windows.Forms.GroupBox
        Me.txt3rdParty = New System.Windows.Forms.TextBox
        Me.btn3rdParty = New System.Windows.Forms.Button
        Me.grpMPEG2Opt = New System.Windows.Forms.GroupBox
        Me.chkMPEG2Remux = New System.Windows.Forms.CheckBox
        Me.cboMPEG2Cut = New System.Windows.Forms.ComboBox
        Me.lblMPEG2Cut = New System.Windows.Forms.Label
        Me.lblMPEG2Title = New System.Windows.Forms.Label
        Me.pnlBatch = New System.Windows.Forms.Panel
        Me.lstBatchFiles = New System.Windows.Forms.ListBox
        Me.grpBatchFolder = New System.Windows.Forms.GroupBox
        Me.chkBatchOriginal = New System.Windows.Forms.CheckBox
        Me.txtBatchFolder = New System.Windows.Forms.TextBox
        Me.btnBatchBegin = New System.Windows.Forms.Button
        Me.btnBatchClear = New System.Windows.Forms.Button
        Me.btnBatchSearch = New System.Windows.Forms.Button
        Me.btnBatchBrowse = New System.Windows.Forms.Button
        Me.lblBatchTitle = New System.Windows.Forms.Label
        Me.tipFrameRate = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlAbout.SuspendLayout()
        Me.grpUsage.SuspendLayout()
        Me.pnlComskip.SuspendLayout()
        Me.grpComskipLoc.SuspendLayout()
        Me.grpProcessing.SuspendLayout()
        Me.pnlGeneral.SuspendLayout()
        Me.grpGenDebug.SuspendLayout()
        Me.grpGenPost.SuspendLayout()
        Me.grpGenProcess.SuspendLayout()
        Me.pnlMPEG2.SuspendLayout()
        Me.grpMPEG2Locations.SuspendLayout()
        Me.grpMPEG2Opt.SuspendLayout()
        Me.pnlBatch.SuspendLayout()
        Me.grpBatchFolder.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblAboutTitle
        '
        Me.lblAboutTitle.BackColor = System.Drawing.SystemColors.Highlight
        Me.lblAboutTitle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblAboutTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblAboutTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAboutTitle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblAboutTitle.Location = New System.Drawing.Point(8, 0)
        Me.lblAboutTitle.Name = "lblAboutTitle"
        Me.lblAboutTitle.Size = New System.Drawing.Size(445, 27)
        Me.lblAboutTitle.TabIndex = 1
        Me.lblAboutTitle.Text = "About"
        Me.lblAboutTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlAbout
        '
        Me.pnlAbout.Controls.Add(Me.grpUsage)
        Me.pnlAbout.Controls.Add(Me.lblEmail)
        Me.pnlAbout.Controls.Add(Me.lblAboutVersion)
        Me.pnlAbout.Controls.Add(Me.lblAboutComCut)
        Me.pnlAbout.Controls.Add(Me.lblAboutTitle)
        Me.pnlAbout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlAbout.Location = New System.Drawing.Point(119, 8)
        Me.pnlAbout.Name = "pnlAbout"
        Me.pnlAbout.Padding = New System.Windows.Forms.Padding(8, 0, 4, 0)
        Me.pnlAbout.Size = New System.Drawing.Size(457, 246)
        Me.pnlAbout.TabIndex = 2
        Me.pnlAbout.Visible = False
        '
        'grpUsage
        '
        Me.grpUsage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpUsage.AutoSize = True
        Me.grpUsage.Controls.Add(Me.lblAboutUsage)
        Me.grpUsage.Location = New System.Drawing.Point(8, 83)
        Me.grpUsage.Name = "grpUsage"
        Me.grpUsage.Size = New System.Drawing.Size(445, 103)
        Me.grpUsage.TabIndex = 9
        Me.grpUsage.TabStop = False
        Me.grpUsage.Text = "Usage"
        '
        'lblAboutUsage
        '
        Me.lblAboutUsage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAboutUsage.Location = New System.Drawing.Point(3, 16)
        Me.lblAboutUsage.Name = "lblAboutUsage"
        Me.lblAboutUsage.Size = New System.Drawing.Size(439, 84)
        Me.lblAboutUsage.TabIndex = 0
        Me.lblAboutUsage.Text = resources.GetString("lblAboutUsage.Text")
        '
        'lblEmail
        '
        Me.lblEmail.AutoSize = True
        Me.lblEmail.Location = New System.Drawing.Point(290, 39)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(144, 15)
        Me.lblEmail.TabIndex = 8
        Me.lblEmail.TabStop = True
        Me.lblEmail.Text = "author@homepage.example"
        '
        'lblAboutVersion
        '
        Me.lblAboutVersion.AutoSize = True
        Me.lblAboutVersion.Location = New System.Drawing.Point(11, 52)
        Me.lblAboutVersion.Name = "lblAboutVersion"
        Me.lblAboutVersion.Size = New System.Drawing.Size(188, 30)
        Me.lblAboutVersion.TabIndex = 7
        Me.lblAboutVersion.Text = "v1.0 build 1 - First Public Release" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "by Jane Doe"
        '
        'lblAboutComCut
        '
        Me.lblAboutComCut.AutoSize = True
        Me.lblAboutComCut.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAboutComCut.Location = New System.Drawing.Point(10, 32)
        Me.lblAboutComCut.Name = "lblAboutComCut"
        Me.lblAboutComCut.Size = New System.Drawing.Size(81, 22)
        Me.lblAboutComCut.TabIndex = 6
        Me.lblAboutComCut.Text = "ComCut"
        '
        'pnlComskip
        '
        Me.pnlComskip.Controls.Add(Me.grpComskipLoc)
        Me.pnlComskip.Controls.Add(Me.grpProcessing)
        Me.pnlComskip.Controls.Add(Me.lblComTitle)
        Me.pnlComskip.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlComskip.Location = New System.Drawing.Point(119, 8)
        Me.pnlComskip.Name = "pnlComskip"
        Me.pnlComskip.Padding = New System.Windows.Forms.Padding(8, 0, 4, 0)
        Me.pnlComskip.Size = New System.Drawing.Size(457, 246)
        Me.pnlComskip.TabIndex = 3
        Me.pnlComskip.Visible = False
        '
        'grpComskipLoc
        '
        Me.grpComskipLoc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpComskipLoc.AutoSize = True
        Me.grpComskipLoc.Controls.Add(Me.btnComskip)
        Me.grpComskipLoc.Controls.Add(Me.txtComskip)
        Me.grpComskipLoc.Location = New System.Drawing.Point(6, 146)
        Me.grpComskipLoc.Name = "grpComskipLoc"
        Me.grpComskipLoc.Size = New System.Drawing.Size(445, 88)
        Me.grpComskipLoc.TabIndex = 10
        Me.grpComskipLoc.TabStop = False
        Me.grpComskipLoc.Text = "Comskip Location"
        '
        'btnComskip
        '
        Me.btnComskip.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnComskip.Image = Global.ComCut.My.Resources.Resources.openfolder256
        Me.btnComskip.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnComskip.Location = New System.Drawing.Point(8, 45)
        Me.btnComskip.Name = "btnComskip"
        Me.btnComskip.Size = New System.Drawing.Size(75, 24)
        Me.btnComskip.TabIndex = 11
        Me.btnComskip.Text = "Browse"
        Me.btnComskip.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnComskip.UseVisualStyleBackColor = True
        '
        'txtComskip
        '
        Me.txtComskip.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtComskip.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.txtComskip.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystem
        Me.txtComskip.BackColor = System.Drawing.SystemColors.Window
        Me.txtComskip.Location = New System.Drawing.Point(8, 19)
        Me.txtComskip.Name = "txtComskip"
        Me.txtComskip.Size = New System.Drawing.Size(430, 20)
        Me.txtComskip.TabIndex = 10
        '
        'grpProcessing
        '
        Me.grpProcessing.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpProcessing.AutoSize = True
        Me.grpProcessing.Controls.Add(Me.lblComLog)
        Me.grpProcessing.Controls.Add(Me.cboComLog)
        Me.grpProcessing.Controls.Add(Me.cboComOpt)
        Me.grpProcessing.Controls.Add(Me.lblComIf)
        Me.grpProcessing.Controls.Add(Me.chkComRun)
        Me.grpProcessing.Location = New System.Drawing.Point(8, 32)
        Me.grpProcessing.Name = "grpProcessing"
        Me.grpProcessing.Padding = New System.Windows.Forms.Padding(6, 4, 4, 4)
        Me.grpProcessing.Size = New System.Drawing.Size(445, 109)
        Me.grpProcessing.TabIndex = 9
        Me.grpProcessing.TabStop = False
        Me.grpProcessing.Text = "Comskip Processing Options"
        '
        'lblComLog
        '
        Me.lblComLog.AutoSize = True
        Me.lblComLog.Location = New System.Drawing.Point(6, 70)
        Me.lblComLog.Name = "lblComLog"
        Me.lblComLog.Size = New System.Drawing.Size(56, 15)
        Me.lblComLog.TabIndex = 3
        Me.lblComLog.Text = "Log files:"
        '
        'cboComLog
        '
        Me.cboComLog.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboComLog.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboComLog.FormattingEnabled = True
        Me.cboComLog.Items.AddRange(New Object() {"Leave all comskip files intact.", "Remove "".log"" and "".logo"" files.", "Remove all comskip files, but leave a placeholder "".txt"" file.", "Remove every comskip file."})
        Me.cboComLog.Location = New System.Drawing.Point(64, 68)
        Me.cboComLog.Name = "cboComLog"
        Me.cboComLog.Size = New System.Drawing.Size(372, 21)
        Me.cboComLog.TabIndex = 2
        '
        'cboComOpt
        '
        Me.cboComOpt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboComOpt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboComOpt.FormattingEnabled = True
        Me.cboComOpt.Items.AddRange(New Object() {"Log file is not found.", "Log not found or log is corrupt.", "Always run comskip even if a log exists."})
        Me.cboComOpt.Location = New System.Drawing.Point(48, 41)
        Me.cboComOpt.Name = "cboComOpt"
        Me.cboComOpt.Size = New System.Drawing.Size(388, 21)
        Me.cboComOpt.TabIndex = 2
        '
        'lblComIf
        '
        Me.lblComIf.AutoSize = True
        Me.lblComIf.Location = New System.Drawing.Point(27, 43)
        Me.lblComIf.Name = "lblComIf"
        Me.lblComIf.Size = New System.Drawing.Size(16, 15)
        Me.lblComIf.TabIndex = 1
        Me.lblComIf.Text = "If:"
        '
        'chkComRun
        '
        Me.chkComRun.AutoSize = True
        Me.chkComRun.Location = New System.Drawing.Point(9, 20)
        Me.chkComRun.Margin = New System.Windows.Forms.Padding(3, 3, 4, 3)
        Me.chkComRun.Name = "chkComRun"
        Me.chkComRun.Size = New System.Drawing.Size(100, 19)
        Me.chkComRun.TabIndex = 0
        Me.chkComRun.Text = "Run Comskip"
        Me.chkComRun.UseVisualStyleBackColor = True
        '
        'lblComTitle
        '
        Me.lblComTitle.BackColor = System.Drawing.SystemColors.Highlight
        Me.lblComTitle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblComTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblComTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblComTitle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblComTitle.Location = New System.Drawing.Point(8, 0)
        Me.lblComTitle.Name = "lblComTitle"
        Me.lblComTitle.Size = New System.Drawing.Size(445, 27)
        Me.lblComTitle.TabIndex = 1
        Me.lblComTitle.Text = "Comskip"
        Me.lblComTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlGeneral
        '
        Me.pnlGeneral.Controls.Add(Me.grpGenDebug)
        Me.pnlGeneral.Controls.Add(Me.grpGenPost)
        Me.pnlGeneral.Controls.Add(Me.grpGenProcess)
        Me.pnlGeneral.Controls.Add(Me.lblGebTitle)
        Me.pnlGeneral.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlGeneral.Location = New System.Drawing.Point(119, 8)
        Me.pnlGeneral.Name = "pnlGeneral"
        Me.pnlGeneral.Padding = New System.Windows.Forms.Padding(8, 0, 4, 0)
        Me.pnlGeneral.Size = New System.Drawing.Size(457, 246)
        Me.pnlGeneral.TabIndex = 4
        Me.pnlGeneral.Visible = False
        '
        'grpGenDebug
        '
        Me.grpGenDebug.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpGenDebug.Controls.Add(Me.mtxtGenRateCustom)
        Me.grpGenDebug.Controls.Add(Me.rdoGenRateCustom)
        Me.grpGenDebug.Controls.Add(Me.rdoGenRate25)
        Me.grpGenDebug.Controls.Add(Me.rdoGenRate30)
        Me.grpGenDebug.Controls.Add(Me.lblGenFramerate)
        Me.grpGenDebug.Controls.Add(Me.chkGenProgress)
        Me.grpGenDebug.Controls.Add(Me.chkGenDebug)
        Me.grpGenDebug.Location = New System.Drawing.Point(8, 161)
        Me.grpGenDebug.Name = "grpGenDebug"
        Me.grpGenDebug.Size = New System.Drawing.Size(445, 67)
        Me.grpGenDebug.TabIndex = 11
        Me.grpGenDebug.TabStop = False
        Me.grpGenDebug.Text = "Advanced"
        '
        'mtxtGenRateCustom
        '
        Me.mtxtGenRateCustom.AsciiOnly = True
        Me.mtxtGenRateCustom.BeepOnError = True
        Me.mtxtGenRateCustom.Location = New System.Drawing.Point(316, 40)
        Me.mtxtGenRateCustom.Mask = "0000"
        Me.mtxtGenRateCustom.Name = "mtxtGenRateCustom"
        Me.mtxtGenRateCustom.Size = New System.Drawing.Size(47, 20)
        Me.mtxtGenRateCustom.TabIndex = 4
        Me.mtxtGenRateCustom.Text = "2997"
        Me.tipFrameRate.SetToolTip(Me.mtxtGenRateCustom, "Enter the frame rate as a 4 digit number with no decimal (e.g., 2997, 2500, 5000)")
        '
        'rdoGenRateCustom
        '
        Me.rdoGenRateCustom.Location = New System.Drawing.Point(294, 38)
        Me.rdoGenRateCustom.Name = "rdoGenRateCustom"
        Me.rdoGenRateCustom.Size = New System.Drawing.Size(23, 21)
        Me.rdoGenRateCustom.TabIndex = 3
        Me.rdoGenRateCustom.TabStop = True
        Me.rdoGenRateCustom.UseVisualStyleBackColor = True
        '
        'rdoGenRate25
        '
        Me.rdoGenRate25.AutoSize = True
        Me.rdoGenRate25.Location = New System.Drawing.Point(217, 41)
        Me.rdoGenRate25.Name = "rdoGenRate25"
        Me.rdoGenRate25.Size = New System.Drawing.Size(80, 19)
        Me.rdoGenRate25.TabIndex = 2
        Me.rdoGenRate25.TabStop = True
        Me.rdoGenRate25.Text = "PAL 25fps"
        Me.rdoGenRate25.UseVisualStyleBackColor = True
        '
        'rdoGenRate30
        '
        Me.rdoGenRate30.AutoSize = True
        Me.rdoGenRate30.Checked = True
        Me.rdoGenRate30.Location = New System.Drawing.Point(118, 41)
        Me.rdoGenRate30.Name = "rdoGenRate30"
        Me.rdoGenRate30.Size = New System.Drawing.Size(107, 19)
        Me.rdoGenRate30.TabIndex = 2
        Me.rdoGenRate30.TabStop = True
        Me.rdoGenRate30.Text = "NTSC 29.97fps"
        Me.rdoGenRate30.UseVisualStyleBackColor = True
        '
        'lblGenFramerate
        '
        Me.lblGenFramerate.AutoSize = True
        Me.lblGenFramerate.Location = New System.Drawing.Point(9, 42)
        Me.lblGenFramerate.Name = "lblGenFramerate"
        Me.lblGenFramerate.Size = New System.Drawing.Size(108, 15)
        Me.lblGenFramerate.TabIndex = 1
        Me.lblGenFramerate.Text = "Default frame rate:"
        '
        'chkGenProgress
        '
        Me.chkGenProgress.AutoSize = True
        Me.chkGenProgress.Location = New System.Drawing.Point(154, 20)
        Me.chkGenProgress.Name = "chkGenProgress"
        Me.chkGenProgress.Size = New System.Drawing.Size(205, 19)
        Me.chkGenProgress.TabIndex = 0
        Me.chkGenProgress.Text = "Disable spinning progress wheel"
        Me.chkGenProgress.UseVisualStyleBackColor = True
        '
        'chkGenDebug
        '
        Me.chkGenDebug.AutoSize = True
        Me.chkGenDebug.Location = New System.Drawing.Point(9, 20)
        Me.chkGenDebug.Name = "chkGenDebug"
        Me.chkGenDebug.Size = New System.Drawing.Size(138, 19)
        Me.chkGenDebug.TabIndex = 0
        Me.chkGenDebug.Text = "Display error dialogs"
        Me.chkGenDebug.UseVisualStyleBackColor = True
        '
        'grpGenPost
        '
        Me.grpGenPost.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpGenPost.Controls.Add(Me.cboGenOriginal)
        Me.grpGenPost.Controls.Add(Me.lblGenOriginal)
        Me.grpGenPost.Location = New System.Drawing.Point(8, 85)
        Me.grpGenPost.Name = "grpGenPost"
        Me.grpGenPost.Padding = New System.Windows.Forms.Padding(6, 4, 4, 4)
        Me.grpGenPost.Size = New System.Drawing.Size(445, 70)
        Me.grpGenPost.TabIndex = 10
        Me.grpGenPost.TabStop = False
        Me.grpGenPost.Text = "Postprocessing Options"
        '
        'cboGenOriginal
        '
        Me.cboGenOriginal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboGenOriginal.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboGenOriginal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGenOriginal.FormattingEnabled = True
        Me.cboGenOriginal.Items.AddRange(New Object() {"Leave intact.  Save commercial free version as "".comcut.mpg""", "Keep a backup copy.  Replace original with commercial free version.", "Delete original.  Replace original with commercial free version."})
        Me.cboGenOriginal.Location = New System.Drawing.Point(24, 41)
        Me.cboGenOriginal.Name = "cboGenOriginal"
        Me.cboGenOriginal.Size = New System.Drawing.Size(415, 21)
        Me.cboGenOriginal.TabIndex = 1
        '
        'lblGenOriginal
        '
        Me.lblGenOriginal.AutoSize = True
        Me.lblGenOriginal.Location = New System.Drawing.Point(6, 21)
        Me.lblGenOriginal.Margin = New System.Windows.Forms.Padding(3, 0, 3, 4)
        Me.lblGenOriginal.Name = "lblGenOriginal"
        Me.lblGenOriginal.Size = New System.Drawing.Size(113, 15)
        Me.lblGenOriginal.TabIndex = 0
        Me.lblGenOriginal.Text = "Original Recording:"
        '
        'grpGenProcess
        '
        Me.grpGenProcess.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpGenProcess.Controls.Add(Me.chkGenTranscode)
        Me.grpGenProcess.Controls.Add(Me.chkGenMPEG2)
        Me.grpGenProcess.Location = New System.Drawing.Point(8, 32)
        Me.grpGenProcess.Name = "grpGenProcess"
        Me.grpGenProcess.Padding = New System.Windows.Forms.Padding(6, 4, 4, 4)
        Me.grpGenProcess.Size = New System.Drawing.Size(445, 46)
        Me.grpGenProcess.TabIndex = 9
        Me.grpGenProcess.TabStop = False
        Me.grpGenProcess.Text = "Commercial Processing Method"
        '
        'chkGenTranscode
        '
        Me.chkGenTranscode.AutoSize = True
        Me.chkGenTranscode.Enabled = False
        Me.chkGenTranscode.Location = New System.Drawing.Point(173, 20)
        Me.chkGenTranscode.Name = "chkGenTranscode"
        Me.chkGenTranscode.Size = New System.Drawing.Size(118, 19)
        Me.chkGenTranscode.TabIndex = 0
        Me.chkGenTranscode.Text = "Transcode Video"
        Me.chkGenTranscode.UseVisualStyleBackColor = True
        '
        'chkGenMPEG2
        '
        Me.chkGenMPEG2.AutoSize = True
        Me.chkGenMPEG2.Checked = True
        Me.chkGenMPEG2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkGenMPEG2.Location = New System.Drawing.Point(9, 20)
        Me.chkGenMPEG2.Name = "chkGenMPEG2"
        Me.chkGenMPEG2.Size = New System.Drawing.Size(145, 19)
        Me.chkGenMPEG2.TabIndex = 0
        Me.chkGenMPEG2.Text = "Direct MPEG2 Cutting"
        Me.chkGenMPEG2.UseVisualStyleBackColor = True
        '
        'lblGebTitle
        '
        Me.lblGebTitle.BackColor = System.Drawing.SystemColors.Highlight
        Me.lblGebTitle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGebTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblGebTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGebTitle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblGebTitle.Location = New System.Drawing.Point(8, 0)
        Me.lblGebTitle.Name = "lblGebTitle"
        Me.lblGebTitle.Size = New System.Drawing.Size(445, 27)
        Me.lblGebTitle.TabIndex = 1
        Me.lblGebTitle.Text = "General"
        Me.lblGebTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tvOptions
        '
        Me.tvOptions.Dock = System.Windows.Forms.DockStyle.Left
        Me.tvOptions.FullRowSelect = True
        Me.tvOptions.HideSelection = False
        Me.tvOptions.ItemHeight = 20
        Me.tvOptions.Location = New System.Drawing.Point(8, 8)
        Me.tvOptions.Name = "tvOptions"
        TreeNode1.Name = "nodeBatch"
        TreeNode1.Text = "Batch Mode"
        TreeNode2.Name = "nodeGeneral"
        TreeNode2.Text = "General"
        TreeNode3.Name = "nodeComskip"
        TreeNode3.Text = "Comskip"
        TreeNode4.Name = "nodeMPEG2"
        TreeNode4.Text = "MPEG2 Cutting"
        TreeNode5.Name = "nodeOptions"
        TreeNode5.Text = "Options"
        TreeNode6.Name = "nodeAbout"
        TreeNode6.Text = "About"
        Me.tvOptions.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode5, TreeNode6})
        Me.tvOptions.ShowLines = False
        Me.tvOptions.ShowPlusMinus = False
        Me.tvOptions.ShowRootLines = False
        Me.tvOptions.Size = New System.Drawing.Size(111, 246)
        Me.tvOptions.TabIndex = 5
        '
        'pnlMPEG2
        '
        Me.pnlMPEG2.Controls.Add(Me.grpMPEG2Locations)
        Me.pnlMPEG2.Controls.Add(Me.grpMPEG2Opt)
        Me.pnlMPEG2.Controls.Add(Me.lblMPEG2Title)
        Me.pnlMPEG2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMPEG2.Location = New System.Drawing.Point(119, 8)
        Me.pnlMPEG2.Name = "pnlMPEG2"
        Me.pnlMPEG2.Padding = New System.Windows.Forms.Padding(8, 0, 4, 0)
        Me.pnlMPEG2.Size = New System.Drawing.Size(457, 246)
        Me.pnlMPEG2.TabIndex = 6
        Me.pnlMPEG2.Visible = False
        '
        'grpMPEG2Locations
        '
        Me.grpMPEG2Locations.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpMPEG2Locations.Controls.Add(Me.txt3rdParty)
        Me.grpMPEG2Locations.Controls.Add(Me.btn3rdParty)
        Me.grpMPEG2Locations.Location = New System.Drawing.Point(8, 100)
        Me.grpMPEG2Locations.Name = "grpMPEG2Locations"
        Me.grpMPEG2Locations.Size = New System.Drawing.Size(445, 98)
        Me.grpMPEG2Locations.TabIndex = 10
        Me.grpMPEG2Locations.TabStop = False
        Me.grpMPEG2Locations.Text = "Third-Party Programs Location"
        '
        'txt3rdParty
        '
        Me.txt3rdParty.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt3rdParty.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.txt3rdParty.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystem
        Me.txt3rdParty.BackColor = System.Drawing.SystemColors.Window
        Me.txt3rdParty.Location = New System.Drawing.Point(8, 20)
        Me.txt3rdParty.Name = "txt3rdParty"
        Me.txt3rdParty.Size = New System.Drawing.Size(431, 20)
        Me.txt3rdParty.TabIndex = 10
        '
        'btn3rdParty
        '
        Me.btn3rdParty.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn3rdParty.Image = Global.ComCut.My.Resources.Resources.openfolder256
        Me.btn3rdParty.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn3rdParty.Location = New System.Drawing.Point(9, 46)
        Me.btn3rdParty.Name = "btn3rdParty"
        Me.btn3rdParty.Size = New System.Drawing.Size(75, 24)
        Me.btn3rdParty.TabIndex = 11
        Me.btn3rdParty.Text = "Browse"
        Me.btn3rdParty.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btn3rdParty.UseVisualStyleBackColor = True
        '
        'grpMPEG2Opt
        '
        Me.grpMPEG2Opt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpMPEG2Opt.Controls.Add(Me.chkMPEG2Remux)
        Me.grpMPEG2Opt.Controls.Add(Me.cboMPEG2Cut)
        Me.grpMPEG2Opt.Controls.Add(Me.lblMPEG2Cut)
        Me.grpMPEG2Opt.Location = New System.Drawing.Point(8, 32)
        Me.grpMPEG2Opt.Name = "grpMPEG2Opt"
        Me.grpMPEG2Opt.Padding = New System.Windows.Forms.Padding(6, 4, 4, 4)
        Me.grpMPEG2Opt.Size = New System.Drawing.Size(445, 62)
        Me.grpMPEG2Opt.TabIndex = 9
        Me.grpMPEG2Opt.TabStop = False
        Me.grpMPEG2Opt.Text = "MPEG-2 Processing Options"
        '
        'chkMPEG2Remux
        '
        Me.chkMPEG2Remux.AutoSize = True
        Me.chkMPEG2Remux.Location = New System.Drawing.Point(9, 40)
        Me.chkMPEG2Remux.Name = "chkMPEG2Remux"
        Me.chkMPEG2Remux.Size = New System.Drawing.Size(419, 19)
        Me.chkMPEG2Remux.TabIndex = 4
        Me.chkMPEG2Remux.Text = "Remux video to correct errors (Recommended for set top media players)"
        Me.chkMPEG2Remux.UseVisualStyleBackColor = True
        '
        'cboMPEG2Cut
        '
        Me.cboMPEG2Cut.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboMPEG2Cut.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMPEG2Cut.FormattingEnabled = True
        Me.cboMPEG2Cut.Items.AddRange(New Object() {"Use Mencoder to remove commercials (default)", "Use MPGTX.exe to remove commercials"})
        Me.cboMPEG2Cut.Location = New System.Drawing.Point(101, 17)
        Me.cboMPEG2Cut.Name = "cboMPEG2Cut"
        Me.cboMPEG2Cut.Size = New System.Drawing.Size(335, 21)
        Me.cboMPEG2Cut.TabIndex = 2
        '
        'lblMPEG2Cut
        '
        Me.lblMPEG2Cut.AutoSize = True
        Me.lblMPEG2Cut.Location = New System.Drawing.Point(6, 21)
        Me.lblMPEG2Cut.Name = "lblMPEG2Cut"
        Me.lblMPEG2Cut.Size = New System.Drawing.Size(93, 15)
        Me.lblMPEG2Cut.TabIndex = 1
        Me.lblMPEG2Cut.Text = "Cutting Method:"
        '
        'lblMPEG2Title
        '
        Me.lblMPEG2Title.BackColor = System.Drawing.SystemColors.Highlight
        Me.lblMPEG2Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMPEG2Title.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblMPEG2Title.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMPEG2Title.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblMPEG2Title.Location = New System.Drawing.Point(8, 0)
        Me.lblMPEG2Title.Name = "lblMPEG2Title"
        Me.lblMPEG2Title.Size = New System.Drawing.Size(445, 27)
        Me.lblMPEG2Title.TabIndex = 1
        Me.lblMPEG2Title.Text = "MPEG2 Cutting"
        Me.lblMPEG2Title.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlBatch
        '
        Me.pnlBatch.Controls.Add(Me.lstBatchFiles)
        Me.pnlBatch.Controls.Add(Me.grpBatchFolder)
        Me.pnlBatch.Controls.Add(Me.lblBatchTitle)
        Me.pnlBatch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBatch.Location = New System.Drawing.Point(119, 8)
        Me.pnlBatch.Name = "pnlBatch"
        Me.pnlBatch.Padding = New System.Windows.Forms.Padding(8, 0, 4, 0)
        Me.pnlBatch.Size = New System.Drawing.Size(457, 246)
        Me.pnlBatch.TabIndex = 7
        '
        'lstBatchFiles
        '
        Me.lstBatchFiles.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstBatchFiles.FormattingEnabled = True
        Me.lstBatchFiles.IntegralHeight = False
        Me.lstBatchFiles.Location = New System.Drawing.Point(9, 112)
        Me.lstBatchFiles.Name = "lstBatchFiles"
        Me.lstBatchFiles.Size = New System.Drawing.Size(445, 121)
        Me.lstBatchFiles.TabIndex = 4
        '
        'grpBatchFolder
        '
        Me.grpBatchFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpBatchFolder.Controls.Add(Me.chkBatchOriginal)
        Me.grpBatchFolder.Controls.Add(Me.txtBatchFolder)
        Me.grpBatchFolder.Controls.Add(Me.btnBatchBegin)
        Me.grpBatchFolder.Controls.Add(Me.btnBatchClear)
        Me.grpBatchFolder.Controls.Add(Me.btnBatchSearch)
        Me.grpBatchFolder.Controls.Add(Me.btnBatchBrowse)
        Me.grpBatchFolder.Location = New System.Drawing.Point(8, 32)
        Me.grpBatchFolder.Name = "grpBatchFolder"
        Me.grpBatchFolder.Size = New System.Drawing.Size(445, 74)
        Me.grpBatchFolder.TabIndex = 3
        Me.grpBatchFolder.TabStop = False
        Me.grpBatchFolder.Text = "Select Folder to Search"
        '
        'chkBatchOriginal
        '
        Me.chkBatchOriginal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkBatchOriginal.AutoSize = True
        Me.chkBatchOriginal.Location = New System.Drawing.Point(260, 44)
        Me.chkBatchOriginal.Name = "chkBatchOriginal"
        Me.chkBatchOriginal.Size = New System.Drawing.Size(178, 19)
        Me.chkBatchOriginal.TabIndex = 13
        Me.chkBatchOriginal.Text = "Exclude "".original.mpg"" files"
        Me.chkBatchOriginal.UseVisualStyleBackColor = True
        '
        'txtBatchFolder
        '
        Me.txtBatchFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBatchFolder.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.txtBatchFolder.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystem
        Me.txtBatchFolder.Location = New System.Drawing.Point(8, 17)
        Me.txtBatchFolder.Name = "txtBatchFolder"
        Me.txtBatchFolder.Size = New System.Drawing.Size(350, 20)
        Me.txtBatchFolder.TabIndex = 0
        '
        'btnBatchBegin
        '
        Me.btnBatchBegin.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBatchBegin.Location = New System.Drawing.Point(74, 41)
        Me.btnBatchBegin.Name = "btnBatchBegin"
        Me.btnBatchBegin.Size = New System.Drawing.Size(120, 24)
        Me.btnBatchBegin.TabIndex = 12
        Me.btnBatchBegin.Text = "Begin Processing"
        Me.btnBatchBegin.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnBatchBegin.UseVisualStyleBackColor = True
        '
        'btnBatchClear
        '
        Me.btnBatchClear.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBatchClear.Location = New System.Drawing.Point(200, 41)
        Me.btnBatchClear.Name = "btnBatchClear"
        Me.btnBatchClear.Size = New System.Drawing.Size(50, 24)
        Me.btnBatchClear.TabIndex = 12
        Me.btnBatchClear.Text = "Clear"
        Me.btnBatchClear.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnBatchClear.UseVisualStyleBackColor = True
        '
        'btnBatchSearch
        '
        Me.btnBatchSearch.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBatchSearch.Location = New System.Drawing.Point(8, 41)
        Me.btnBatchSearch.Name = "btnBatchSearch"
        Me.btnBatchSearch.Size = New System.Drawing.Size(60, 24)
        Me.btnBatchSearch.TabIndex = 12
        Me.btnBatchSearch.Text = "Search"
        Me.btnBatchSearch.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnBatchSearch.UseVisualStyleBackColor = True
        '
        'btnBatchBrowse
        '
        Me.btnBatchBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBatchBrowse.Image = Global.ComCut.My.Resources.Resources.openfolder256
        Me.btnBatchBrowse.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBatchBrowse.Location = New System.Drawing.Point(363, 16)
        Me.btnBatchBrowse.Name = "btnBatchBrowse"
        Me.btnBatchBrowse.Size = New System.Drawing.Size(75, 24)
        Me.btnBatchBrowse.TabIndex = 12
        Me.btnBatchBrowse.Text = "Browse"
        Me.btnBatchBrowse.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnBatchBrowse.UseVisualStyleBackColor = True
        '
        'lblBatchTitle
        '
        Me.lblBatchTitle.BackColor = System.Drawing.SystemColors.Highlight
        Me.lblBatchTitle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBatchTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblBatchTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBatchTitle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblBatchTitle.Location = New System.Drawing.Point(8, 0)
        Me.lblBatchTitle.Name = "lblBatchTitle"
        Me.lblBatchTitle.Size = New System.Drawing.Size(445, 27)
        Me.lblBatchTitle.TabIndex = 2
        Me.lblBatchTitle.Text = "Batch Mode"
        Me.lblBatchTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tipFrameRate
        '
        Me.tipFrameRate.AutomaticDelay = 200
        Me.tipFrameRate.AutoPopDelay = 5000
        Me.tipFrameRate.InitialDelay = 200
        Me.tipFrameRate.ReshowDelay = 40
        '
        'frmOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 262)
        Me.Controls.Add(Me.pnlComskip)
        Me.Controls.Add(Me.pnlGeneral)
        Me.Controls.Add(Me.pnlMPEG2)
        Me.Controls.Add(Me.pnlBatch)
        Me.Controls.Add(Me.pnlAbout)
        Me.Controls.Add(Me.tvOptions)
        Me.DoubleBuffered = True
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(600, 220)
        Me.Name = "frmOptions"
        Me.Padding = New System.Windows.Forms.Padding(8)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "ComCut - Options"
        Me.pnlAbout.ResumeLayout(False)
        Me.pnlAbout.PerformLayout()
        Me.grpUsage.ResumeLayout(False)
        Me.pnlComskip.ResumeLayout(False)
        Me.pnlComskip.PerformLayout()
        Me.grpComskipLoc.ResumeLayout(False)
        Me.grpComskipLoc.PerformLayout()
        Me.grpProcessing.ResumeLayout(False)
        Me.grpProcessing.PerformLayout()
        Me.pnlGeneral.ResumeLayout(False)
        Me.grpGenDebug.ResumeLayout(False)
        Me.grpGenDebug.PerformLayout()
        Me.grpGenPost.ResumeLayout(False)
        Me.grpGenPost.PerformLayout()
        Me.grpGenProcess.ResumeLayout(False)
        Me.grpGenProcess.PerformLayout()
        Me.pnlMPEG2.ResumeLayout(False)
        Me.grpMPEG2Locations.ResumeLayout(False)
        Me.grpMPEG2Locations.PerformLayout()
        Me.grpMPEG2Opt.ResumeLayout(False)
        Me.grpMPEG2Opt.PerformLayout()
        Me.pnlBatch.ResumeLayout(False)
        Me.grpBatchFolder.ResumeLayout(False)
        Me.grpBatchFolder.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblAboutTitle As System.Windows.Forms.Label
    Friend WithEvents pnlAbout As System.Windows.Forms.Panel
    Friend WithEvents grpUsage As System.Windows.Forms.GroupBox
    Friend WithEvents lblAboutUsage As System.Windows.Forms.Label
    Friend WithEvents lblEmail As System.Windows.Forms.LinkLabel
    Friend WithEvents lblAboutVersion As System.Windows.Forms.Label
    Friend WithEvents lblAboutComCut As System.Windows.Forms.Label
    Friend WithEvents pnlComskip As System.Windows.Forms.Panel
    Friend WithEvents grpProcessing As System.Windows.Forms.GroupBox
    Friend WithEvents lblComTitle As System.Windows.Forms.Label
    Friend WithEvents pnlGeneral As System.Windows.Forms.Panel
    Friend WithEvents grpGenPost As System.Windows.Forms.GroupBox
    Friend WithEvents cboGenOriginal As System.Windows.Forms.ComboBox
    Friend WithEvents lblGenOriginal As System.Windows.Forms.Label
    Friend WithEvents grpGenProcess As System.Windows.Forms.GroupBox
    Friend WithEvents chkGenTranscode As System.Windows.Forms.CheckBox
    Friend WithEvents chkGenMPEG2 As System.Windows.Forms.CheckBox
    Friend WithEvents lblGebTitle As System.Windows.Forms.Label
    Friend WithEvents chkComRun As System.Windows.Forms.CheckBox
    Friend WithEvents cboComOpt As System.Windows.Forms.ComboBox
    Friend WithEvents lblComLog As System.Windows.Forms.Label
    Friend WithEvents cboComLog As System.Windows.Forms.ComboBox
    Friend WithEvents lblComIf As System.Windows.Forms.Label
    Friend WithEvents grpComskipLoc As System.Windows.Forms.GroupBox
    Friend WithEvents btnComskip As System.Windows.Forms.Button
    Friend WithEvents txtComskip As System.Windows.Forms.TextBox
    Friend WithEvents tvOptions As System.Windows.Forms.TreeView
    Friend WithEvents pnlMPEG2 As System.Windows.Forms.Panel
    Friend WithEvents grpMPEG2Locations As System.Windows.Forms.GroupBox
    Friend WithEvents btn3rdParty As System.Windows.Forms.Button
    Friend WithEvents txt3rdParty As System.Windows.Forms.TextBox
    Friend WithEvents grpMPEG2Opt As System.Windows.Forms.GroupBox
    Friend WithEvents cboMPEG2Cut As System.Windows.Forms.ComboBox
    Friend WithEvents lblMPEG2Cut As System.Windows.Forms.Label
    Friend WithEvents lblMPEG2Title As System.Windows.Forms.Label
    Friend WithEvents chkMPEG2Remux As System.Windows.Forms.CheckBox
    Friend WithEvents grpGenDebug As System.Windows.Forms.GroupBox
    Friend WithEvents chkGenDebug As System.Windows.Forms.CheckBox
    Friend WithEvents chkGenProgress As System.Windows.Forms.CheckBox
    Friend WithEvents pnlBatch As System.Windows.Forms.Panel
    Friend WithEvents grpBatchFolder As System.Windows.Forms.GroupBox
    Friend WithEvents txtBatchFolder As System.Windows.Forms.TextBox
    Friend WithEvents btnBatchBrowse As System.Windows.Forms.Button
    Friend WithEvents lblBatchTitle As System.Windows.Forms.Label
    Friend WithEvents chkBatchOriginal As System.Windows.Forms.CheckBox
    Friend WithEvents btnBatchSearch As System.Windows.Forms.Button
    Friend WithEvents lstBatchFiles As System.Windows.Forms.ListBox
    Friend WithEvents btnBatchBegin As System.Windows.Forms.Button
    Friend WithEvents btnBatchClear As System.Windows.Forms.Button
    Friend WithEvents rdoGenRate25 As System.Windows.Forms.RadioButton
    Friend WithEvents rdoGenRate30 As System.Windows.Forms.RadioButton
    Friend WithEvents lblGenFramerate As System.Windows.Forms.Label
    Friend WithEvents mtxtGenRateCustom As System.Windows.Forms.MaskedTextBox
    Friend WithEvents rdoGenRateCustom As System.Windows.Forms.RadioButton
    Friend WithEvents tipFrameRate As System.Windows.Forms.ToolTip
End Class
