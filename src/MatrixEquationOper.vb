''' <summary>
''' Solves an equation of matrices.
''' </summary>
Public Class MatrixEquationOper
    Private _problemText As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problemText = problemText
        probInfo = pInfo
    End Sub

    Public Function solve() As StepHolder
        Throw New NotImplementedException()
    End Function
End Class
