''' <summary>
''' Solves a system of equations. The equations come separated by ";" or ",", or as
''' eq1<N>eq2<n>... . The last step of a solution is a system with one var=value equation per
''' unknown; "No Solution" and "Always True" go into the last step text.
''' </summary>
Public Class EquationSystemOper
    Private _problemText As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problemText = problemText
        probInfo = pInfo
    End Sub

    Public Function solveSubstitution() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function solveAddition() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function solveCramer() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function solveGauss(ByVal flag As Boolean) As StepHolder
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Solves each equation for var.
    ''' </summary>
    Public Function solveEach(ByVal var As String) As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function equationsParallel() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function equationsPerpendicular() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function findEqGivenRoots() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function variation() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function findConstantSlope() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function vectorEquality() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function otherTrig(ByVal flag As Boolean) As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function chainDerivative() As StepHolder
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' inner is the inner function of outer(inner(x)).
    ''' </summary>
    Public Function chainDerivativeFunc(ByVal inner As String, ByVal outer As String) As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function rotationalVolume(ByVal axis As EquationStr) As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function empiricalFormula() As StepHolder
        Throw New NotImplementedException()
    End Function
End Class
