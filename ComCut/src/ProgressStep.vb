''' <summary>The different steps of ComCut.</summary>
Public Enum ProgressStep As Integer
    ''' <summary>
    ''' None is 0, the value of an unset ProgressStep.
    ''' </summary>
    None
    ProcessLog
    CutFile
    Demux
    Remux
    Cleanup
    Finished
End Enum
