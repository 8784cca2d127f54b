Partial Public Class frmPaper
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Solves the problem typed on the page (Answer button, Enter in the input box).
    ''' </summary>
    Public Sub SolveProblem()
        Throw New NotImplementedException()
    End Sub

End Class
