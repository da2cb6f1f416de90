''' <summary>
''' The status window's list of steps, each shown as Unchecked, Indeterminate (running) or
''' Checked (done).
''' </summary>
Public Class CheckList
    Inherits CheckedListBox

    ''' <summary>
    ''' Adds a step to the end of the list, unchecked.
    ''' </summary>
    Public Sub Add(ByVal Text As String)
        Me.Items.Add(Text)
    End Sub

    ''' <summary>
    ''' Shows the state of the step at Index. An index outside the list changes nothing.
    ''' </summary>
    Public Sub SetCheckState(ByVal Index As Integer, ByVal State As CheckState)
        If Index >= 0 AndAlso Index < Me.Items.Count Then Me.SetItemCheckState(Index, State)
    End Sub

End Class
