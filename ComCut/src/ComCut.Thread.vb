Partial Public Class ComCut

    ''' <summary>
    ''' Starts Controller on its own thread, so the status window stays responsive while the
    ''' steps run.
    ''' </summary>
    Private Sub RunControllerThread(ByVal sender As Object, ByVal e As StepEventArgs)
        m_Thread = New Threading.Thread(AddressOf Controller)
        m_Thread.IsBackground = True
        m_Thread.Start()
    End Sub

End Class
