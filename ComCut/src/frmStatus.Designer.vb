<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStatus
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
        Me.grpStatus = New System.Windows.Forms.GroupBox()
        Me.SpinningProgress1 = New Global.ComCut.SpinningProgress()
        Me.chklistStatus = New Global.ComCut.CheckList()
        Me.lblInputFile = New System.Windows.Forms.Label()
        Me.txtOutputFile = New System.Windows.Forms.TextBox()
        Me.lblOutputFile = New System.Windows.Forms.Label()
        Me.txtInputFile = New System.Windows.Forms.TextBox()
        Me.lblFilenameTitle = New System.Windows.Forms.Label()
        Me.lblFilename = New System.Windows.Forms.Label()
        Me.grpStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpStatus
        '
        Me.grpStatus.Controls.Add(Me.SpinningProgress1)
        Me.grpStatus.Controls.Add(Me.chklistStatus)
        Me.grpStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.grpStatus.Location = New System.Drawing.Point(4, 22)
        Me.grpStatus.Name = "grpStatus"
        Me.grpStatus.Size = New System.Drawing.Size(444, 101)
        Me.grpStatus.TabIndex = 11
        Me.grpStatus.TabStop = False
        Me.grpStatus.Text = "Status"
        '
        'SpinningProgress1
        '
        Me.SpinningProgress1.ActiveSegmentColour = System.Drawing.SystemColors.ControlDark
        Me.SpinningProgress1.BehindTransistionSegmentIsActive = False
        Me.SpinningProgress1.Location = New System.Drawing.Point(359, 16)
        Me.SpinningProgress1.Name = "SpinningProgress1"
        Me.SpinningProgress1.Size = New System.Drawing.Size(78, 78)
        Me.SpinningProgress1.TabIndex = 13
        Me.SpinningProgress1.TransistionSegment = 9
        Me.SpinningProgress1.TransistionSegmentColour = System.Drawing.SystemColors.ControlDarkDark
        '
        'chklistStatus
        '
        Me.chklistStatus.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chklistStatus.AutoSize = True
        Me.chklistStatus.Location = New System.Drawing.Point(6, 16)
        Me.chklistStatus.Name = "chklistStatus"
        Me.chklistStatus.Size = New System.Drawing.Size(431, 81)
        Me.chklistStatus.TabIndex = 11
        '
        'lblInputFile
        '
        Me.lblInputFile.AutoSize = True
        Me.lblInputFile.Location = New System.Drawing.Point(6, 9)
        Me.lblInputFile.Name = "lblInputFile"
        Me.lblInputFile.Size = New System.Drawing.Size(53, 13)
        Me.lblInputFile.TabIndex = 0
        Me.lblInputFile.Text = "Input File:"
        '
        'txtOutputFile
        '
        Me.txtOutputFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOutputFile.BackColor = System.Drawing.SystemColors.Window
        Me.txtOutputFile.Location = New System.Drawing.Point(67, 30)
        Me.txtOutputFile.Name = "txtOutputFile"
        Me.txtOutputFile.ReadOnly = True
        Me.txtOutputFile.Size = New System.Drawing.Size(383, 20)
        Me.txtOutputFile.TabIndex = 3
        '
        'lblOutputFile
        '
        Me.lblOutputFile.AutoSize = True
        Me.lblOutputFile.Location = New System.Drawing.Point(6, 33)
        Me.lblOutputFile.Name = "lblOutputFile"
        Me.lblOutputFile.Size = New System.Drawing.Size(61, 13)
        Me.lblOutputFile.TabIndex = 1
        Me.lblOutputFile.Text = "Output File:"
        '
        'txtInputFile
        '
        Me.txtInputFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInputFile.BackColor = System.Drawing.SystemColors.Window
        Me.txtInputFile.Location = New System.Drawing.Point(67, 6)
        Me.txtInputFile.Name = "txtInputFile"
        Me.txtInputFile.ReadOnly = True
        Me.txtInputFile.Size = New System.Drawing.Size(383, 20)
        Me.txtInputFile.TabIndex = 2
        '
        'lblFilenameTitle
        '
        Me.lblFilenameTitle.AutoEllipsis = True
        Me.lblFilenameTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblFilenameTitle.Location = New System.Drawing.Point(4, 3)
        Me.lblFilenameTitle.Name = "lblFilenameTitle"
        Me.lblFilenameTitle.Size = New System.Drawing.Size(444, 17)
        Me.lblFilenameTitle.TabIndex = 12
        Me.lblFilenameTitle.Text = "Filename:"
        Me.lblFilenameTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFilename
        '
        Me.lblFilename.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFilename.AutoEllipsis = True
        Me.lblFilename.BackColor = System.Drawing.SystemColors.Window
        Me.lblFilename.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFilename.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFilename.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblFilename.Location = New System.Drawing.Point(65, 3)
        Me.lblFilename.Name = "lblFilename"
        Me.lblFilename.Size = New System.Drawing.Size(383, 17)
        Me.lblFilename.TabIndex = 13
        Me.lblFilename.Text = "Filename"
        Me.lblFilename.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblFilename.UseMnemonic = False
        '
        'frmStatus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(452, 126)
        Me.Controls.Add(Me.lblFilename)
        Me.Controls.Add(Me.lblFilenameTitle)
        Me.Controls.Add(Me.grpStatus)
        Me.Cursor = System.Windows.Forms.Cursors.AppStarting
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = Global.ComCut.My.Resources.Resources.comcut
        Me.MaximizeBox = False
        Me.Name = "frmStatus"
        Me.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ComCut Status"
        Me.grpStatus.ResumeLayout(False)
        Me.grpStatus.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpStatus As System.Windows.Forms.GroupBox
    Friend WithEvents chklistStatus As Global.ComCut.CheckList
    Friend WithEvents lblInputFile As System.Windows.Forms.Label
    Friend WithEvents txtOutputFile As System.Windows.Forms.TextBox
    Friend WithEvents lblOutputFile As System.Windows.Forms.Label
    Friend WithEvents txtInputFile As System.Windows.Forms.TextBox
    Friend WithEvents SpinningProgress1 As Global.ComCut.SpinningProgress
    Friend WithEvents lblFilenameTitle As System.Windows.Forms.Label
    Friend WithEvents lblFilename As System.Windows.Forms.Label

End Class
