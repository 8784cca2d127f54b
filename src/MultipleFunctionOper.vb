''' <summary>
''' Operations on several functions: their sum, difference, product, quotient and composition.
''' </summary>
Public Class MultipleFunctionOper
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
