Partial Public Class Problem
    ''' <summary>
    ''' Runs on the worker thread started by solve: calls the solver method of the problem's
    ''' subject.
    ''' </summary>
    Private Sub solveTmp()
        Throw New NotImplementedException()
    End Sub
End Class
