Imports System.Reflection
Imports AppSettings = CT.Utilities.AppSettings

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Shared steps of the tests: a clean settings file, a generated recording with one break, a
''' folder for each test, running the program and pumping window messages.
''' </summary>
Friend Module TestSupport

    ''' <summary>
    ''' A Comskip log of the generated recording, as comskip writes it.
    ''' </summary>
    Public Const RecordingLog As String = "FILE PROCESSING COMPLETE   8990 FRAMES AT  2997" & vbLf & "-------------------" & vbLf & "3598" & vbTab & "4946" & vbLf

    Private ReadOnly m_Recording As New Lazy(Of String)(AddressOf MakeRecording)

    ''' <summary>
    ''' Starts from an empty ComCut.Settings.xml beside the program, pointed at this machine's
    ''' comskip and third-party programs.
    ''' </summary>
    Public Sub ResetSettings()
        Global.ComCut.Settings.Settings.Load()
        File.Delete(AppSettings.FilenameWithPath)
        Global.ComCut.Settings.Settings.Load()
        Global.ComCut.Settings.Comskip.ComskipSettings.ComskipPath = "/usr/bin/comskip"
        Global.ComCut.Settings.MPEG2.MPEG2Settings.ThirdPartyPath = "/usr/bin"
    End Sub

    ''' <summary>
    ''' A new folder holding rec.mpg, a 300 s recording with a break from 120 to 165 s.
    ''' </summary>
    Public Function NewShowFolder() As String
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "comcut-tests", Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Folder)
        File.Copy(m_Recording.Value, Path.Combine(Folder, "rec.mpg"))
        Return Folder
    End Function

    Private Function MakeRecording() As String
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "comcut-tests")
        Directory.CreateDirectory(Folder)
        Dim Recording As String = Path.Combine(Folder, "recording.mpg")
        Dim Black As String = "between(t,119.5,120.5)+between(t,149.5,150.5)+between(t,164.5,165.5)"
        Assert.Equal(0, Run("ffmpeg", "-loglevel error -y -f lavfi -i ""testsrc=size=352x240:rate=30000/1001:duration=300"" " & _
            "-f lavfi -i ""sine=frequency=440:duration=300:sample_rate=48000"" -filter_complex ""[0:v]drawbox=enable='" & Black & _
            "':color=black:t=fill[v];[1:a]volume=enable='" & Black & "':volume=0[a]"" -map ""[v]"" -map ""[a]"" " & _
            "-c:v mpeg2video -b:v 300k -g 15 -c:a mp2 -b:a 64k -f vob """ & Recording & """"))
        Return Recording
    End Function

    ''' <summary>
    ''' Runs a program to its end and returns its exit code.
    ''' </summary>
    Public Function Run(ByVal Program As String, ByVal Arguments As String) As Integer
        Dim Info As New ProcessStartInfo(Program, Arguments) With {.UseShellExecute = False}
        Info.EnvironmentVariables("MONO_IOMAP") = "all"
        Using Started As Process = Process.Start(Info)
            Assert.True(Started.WaitForExit(120000), Program & " did not end")
            Return Started.ExitCode
        End Using
    End Function

    ''' <summary>
    ''' Runs ComCut.exe, as a user starts it, and returns its exit code.
    ''' </summary>
    Public Function RunComCut(ByVal Arguments As String) As Integer
        Return Run("mono", """" & GetType(Global.ComCut.ComCut).Assembly.Location & """ " & Arguments)
    End Function

    ''' <summary>
    ''' Handles window messages until the condition holds or the time runs out.
    ''' </summary>
    Public Function PumpUntil(ByVal Condition As Func(Of Boolean), ByVal Seconds As Double) As Boolean
        Dim Until As DateTime = DateTime.Now.AddSeconds(Seconds)
        Do Until Condition()
            If DateTime.Now > Until Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return True
    End Function

    ''' <summary>
    ''' Selects a node of the Options tree as a mouse click does.
    ''' </summary>
    Public Sub ClickNode(ByVal Options As Global.ComCut.frmOptions, ByVal Node As TreeNode)
        GetType(Global.ComCut.frmOptions).GetMethod("tvOptions_AfterSelect", BindingFlags.Instance Or BindingFlags.NonPublic) _
            .Invoke(Options, New Object() {Options.tvOptions, New TreeViewEventArgs(Node, TreeViewAction.ByMouse)})
    End Sub

    ''' <summary>
    ''' The names of the files in a folder, sorted.
    ''' </summary>
    Public Function FileNames(ByVal Folder As String) As String()
        Dim Names() As String = Directory.GetFiles(Folder).Select(Function(f) Path.GetFileName(f)).ToArray
        Array.Sort(Names, StringComparer.Ordinal)
        Return Names
    End Function

End Module
