' Starts the program by loading settings and hooking the exit and crash handlers. It then reads up
' to two arguments, an input recording and an optional output path, and either opens the options
' window, runs a cut in a status window, or exits. The chosen case also becomes the exit code: 0
' for options, 1 for input only, 2 for input and output, 3 for a missing or unreadable input.
#Region "Imports"

Imports ComCut.Settings
Imports ComCut.Settings.Options
Imports System.IO

#End Region

Module Main
    <STAThread()> _
    Public Sub Main(ByVal cmdArgs() As String)
        Application.EnableVisualStyles()
        Application.DoEvents()

        AddHandler Application.ApplicationExit, AddressOf Application_Exit
        AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf UnhandledException

        ' Must run before the option reads below, which would otherwise see defaults instead of
        ' stored values.
        Settings.Load()

        Dim currentShow As New TVShow

        currentShow.FrameRate = OptionsSettings.DefaultFrameRate
        ' Debug mode makes WriteDebugLog show a message box for each logged error.
        _ShowMsgBox = OptionsSettings.DebugEnabled

        Dim startStatus As Integer = 0

        If cmdArgs.Length > 0 And cmdArgs.Length <= 2 Then
            Try
                If File.Exists(cmdArgs(0)) Then
                    currentShow.Filename.FilenameWithPath = cmdArgs(0)

                    startStatus = 1
                    If cmdArgs.Length = 2 Then
                        currentShow.OutputFilename.FilenameWithPath = cmdArgs(1)
                        startStatus = 2
                    Else
                        ' With one argument, the output is the input path with its extension
                        ' replaced by comskip.mpg.
                        currentShow.OutputFilename.FilenameWithPath = currentShow.Filename.GetWithNewExtension("comskip.mpg")
                    End If
                Else
                    startStatus = 3
                End If
            Catch ex As Exception
                startStatus = 3
            End Try
        End If

        ' No arguments or more than two leave the status at 0 and open the options window, while
        ' status 3 opens nothing.
        Select Case startStatus
            Case 0
                Dim frmOptions As frmOptions = New frmOptions()

                Application.Run(frmOptions)
            Case 1, 2
                Dim showLog As New ComskipLog With {.TVShow = currentShow}

                ' When the log for this show is only a placeholder, the program ends without
                ' starting the cut.
                If showLog.Status <> ComskipLog.ComskipLogStatus.Placeholder Then
                    Dim frmStatus As New frmStatus(currentShow)
                    Application.Run(frmStatus)
                End If
        End Select

        Environment.ExitCode = startStatus
    End Sub

    Private Sub Application_Exit(ByVal sender As Object, ByVal e As EventArgs)
        ' Runs once the message loop ends, so changes made in either window are written back.
        Settings.Save()
    End Sub

    Public Sub UnhandledException(ByVal sender As Object, ByVal args As UnhandledExceptionEventArgs)

        Dim ex As Exception = args.ExceptionObject

        Console.WriteLine("Unhandled Exception caught : " + ex.Message())
        MessageBox.Show("An unexpected error occured." & vbNewLine & ex.Message(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
End Module
