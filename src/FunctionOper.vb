''' <summary>
''' Operations on one function f(x)=..., whose left side carries <O>f,x<o> tags.
''' </summary>
Public Class FunctionOper
    Private _problemText As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problemText = problemText
        probInfo = pInfo
    End Sub

    Public Function solve(Optional ByVal flag As Boolean = False) As StepHolder
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Evaluates the function at value, the value of its variable.
    ''' </summary>
    Public Function evaluate(ByVal value As String, ByVal ptProb As Boolean) As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function domain() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function range() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function inverse() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function slope() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function oddEvenNeither() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function minMaxOfQuadratic() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function findIntercepts() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function findRoots() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function findAsymptotes() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function bounds() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function rationalRoots(ByVal givenEqs As ArrayList) As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function differenceQuotient() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function differenceQuotientEval() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function derivative(ByVal var As String, ByVal n As Integer) As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function nthDerivative(ByVal n As Integer) As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function funcPrime() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function minMaxFunc() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function percentageRateOfChange(ByVal val As String) As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function average(ByVal a As ExprStr, ByVal b As ExprStr) As StepHolder
        Throw New NotImplementedException()
    End Function
End Class
