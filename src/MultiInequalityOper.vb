''' <summary>
''' Solves a compound or two-sided inequality, or two inequalities joined by <Z>X<z>
''' (intersection) or <Z>U<z> (union). The last step is the solution interval.
''' </summary>
Public Class MultiInequalityOper
    Private _problemText As String
    Private _var As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal var As String, ByVal pInfo As ProblemInfo)
        _problemText = problemText
        _var = var
        probInfo = pInfo
    End Sub

    Public Function solve(Optional ByVal flag As Boolean = False) As StepHolder
        Throw New NotImplementedException()
    End Function
End Class
