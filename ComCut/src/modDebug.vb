' Logs errors by appending timestamped lines to ComCut.Error.log beside the program, each tagged
' with the calling method and source line, and can also show them in a message box.
#Region "Imports"
Imports System.IO
#End Region

Module modDebug
    Public _DebugLog As String = Application.StartupPath() & "\ComCut.Error.log"
    Public _ShowMsgBox As Boolean = False

    Public Sub WriteDebugLog(ByVal ex As Exception)
        WriteDebugLog(ex.Message)
    End Sub

    Public Sub WriteDebugLog(ByVal message As String)
        Dim sdf As IO.StreamWriter
        ' Frame 1 is the caller, and its line number is 0 when debug symbols are missing.
        Dim st As New Diagnostics.StackFrame(1, True)

        If File.Exists(_DebugLog) = False Then
            sdf = File.CreateText(_DebugLog)
        Else
            sdf = File.AppendText(_DebugLog)
        End If

        ' Lines read [date time] [Type:Method:Line] message, with date and time padded to 8 and 11
        ' characters.
        sdf.WriteLine(String.Format("[{0,8:d} {0,11:T}] [{1}:{2}:{3}] {4}", DateTime.Now, st.GetMethod().DeclaringType.Name, _
                st.GetMethod().Name, _
                st.GetFileLineNumber(), _
                message))

        sdf.Flush()
        sdf.Close()
        If _ShowMsgBox = True Then
            MessageBox.Show("An unexpected error has occurred." & Environment.NewLine & Environment.NewLine & message, _
                "Error", _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Error)
        End If
    End Sub
End Module
