''' <summary>
''' Evaluates a factorial n!.
''' </summary>
Public Class FactorialOper
    Private _problemText As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problemText = problemText
        probInfo = pInfo
    End Sub

    ''' <summary>
    ''' The last step is the value of n!.
    ''' </summary>
    Public Function simplify() As StepHolder
        Throw New NotImplementedException()
    End Function
End Class
