' Status window for one cut. Once shown, it lists the steps, starts a ComCut job for the show, and
' ticks each step as the job raises StepStarting and StepCompleted, closing with OK on Finished.
' Job events may arrive on another thread and are passed to the window's thread with Invoke.
' Closing the window before the job ends marks it as aborting, cancels the job and returns Abort,
' after which late events are ignored.
#Region "Imports"

Imports System.IO

#End Region

Public Class frmStatus

#Region "Member Variables"

    Private m_TVShow As New TVShow
    Private m_Aborting As Boolean = False
    Private m_DisableWaitForComskip As Boolean = True

    Private WithEvents m_ComCut As ComCut

#End Region

#Region "Properties"

    Public Property DisableWaitForComskip() As Boolean
        Get
            Return m_DisableWaitForComskip
        End Get
        Set(ByVal value As Boolean)
            m_DisableWaitForComskip = value
        End Set
    End Property

#End Region

#Region "Constructors"

    Public Sub New(ByVal currentShow As TVShow)
        m_TVShow = currentShow

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = My.Resources.comcut

        ' When the progress setting is off, the spinner is stopped and hidden rather than removed.
        If Settings.Options.OptionsSettings.ShowProgressBar = False Then
            Me.SpinningProgress1.Enabled = False
            Me.SpinningProgress1.AutoIncrement = False
            Me.SpinningProgress1.Visible = False
        End If
    End Sub

#End Region

#Region "Private Events"

    Private Sub frmStatus_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Finished sets OK before calling Close, so only a close by the user or the system arrives
        ' here with None and cancels the job.
        If Me.DialogResult = Windows.Forms.DialogResult.None Then
            m_Aborting = True
            ' Stops WriteDebugLog from showing error boxes while the job is being cancelled.
            _ShowMsgBox = False
            m_ComCut.Cancel()
            Me.DialogResult = Windows.Forms.DialogResult.Abort
        End If
    End Sub

    ''' <summary>
    ''' e.Step indexes this list, so the order of these items must match the step numbers ComCut
    ''' raises.
    ''' </summary>
    Private Sub frmStatus_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        lblFilename.Text = m_TVShow.Filename.Filename
        lblFilename.Font = New Font(lblFilename.Font, FontStyle.Bold)

        chklistStatus.Add("Process Comskip Log")
        chklistStatus.Add("Cut MPEG2 File")
        chklistStatus.Add("Demux MPEG2 Program Stream")
        chklistStatus.Add("Remux Audio and Video")
        chklistStatus.Add("Cleanup")

        'Need to ensure that the form is fully visible before starting 
        Do
            ' Pumps messages until the form is created, so the job's events have a live window to
            ' Invoke onto.
            Application.DoEvents()
        Loop Until Me.Created()


        Me.m_ComCut = New ComCut(m_TVShow)
        Me.m_ComCut.Start()
    End Sub

    Private Sub ComCut_StepStarting(ByVal sender As Object, ByVal e As StepEventArgs) Handles m_ComCut.StepStarting
        ' Events that the cancelled job still raises after the window was closed are ignored.
        If m_Aborting Then Exit Sub
        If Me.InvokeRequired() = True Then
            ' Re-enters this handler on the window's thread with the same arguments, and the job
            ' waits until the list is updated.
            Me.Invoke(New EventHandler(Of StepEventArgs)(AddressOf ComCut_StepStarting), New Object() {sender, e})
        Else
            ' For example, Step 2 marks Demux MPEG2 Program Stream as in progress and ticks Cut
            ' MPEG2 File as done.
            chklistStatus.SetCheckState(e.Step, CheckState.Indeterminate)
            chklistStatus.SetCheckState(e.Step - 1, CheckState.Checked)
            chklistStatus.Refresh()
            Application.DoEvents()
        End If
    End Sub

    Private Sub ComCut_StepCompleted(ByVal sender As Object, ByVal e As StepEventArgs) Handles m_ComCut.StepCompleted
        If m_Aborting Then Exit Sub
        If Me.InvokeRequired() = True Then
            Me.Invoke(New EventHandler(Of StepEventArgs)(AddressOf ComCut_StepCompleted), New Object() {sender, e})
        Else
            chklistStatus.SetCheckState(e.Step, CheckState.Checked)
            chklistStatus.Refresh()
            Application.DoEvents()
        End If
    End Sub

    Private Sub ComCut_Finished(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_ComCut.Finished
        If m_Aborting Then Exit Sub
        If Me.InvokeRequired() = True Then
            Me.Invoke(New EventHandler(AddressOf ComCut_Finished))
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

#End Region

End Class
