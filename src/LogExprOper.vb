''' <summary>
''' Operator for one expression that holds logarithms: factoring, simplifying, limits and the
''' rewriting of k*log(x) as log(x^k) used by equal-base log equations.
''' </summary>
Public Class LogExprOper
    Inherits ExprOperBase

    Private _initStr As String
    ' Every call passes False for both flags; their meaning is not visible from the callers.
    Private _flag1 As Boolean
    Private _flag2 As Boolean

    Public Sub New(ByVal initStr As String, ByVal pInfo As ProblemInfo, ByVal flag1 As Boolean, ByVal flag2 As Boolean)
        MyBase.New()
        _initStr = initStr
        probInfo = pInfo
        _flag1 = flag1
        _flag2 = flag2
    End Sub

    Public Function factor() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function simplify() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function evaluateLimit(ByVal lim As String, ByVal var As String) As StepHolder
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Rewrites each k*log(x) as log(x^k).
    ''' </summary>
    Public Function pullInFactors(ByVal flag1 As Boolean, ByVal flag2 As Boolean) As StepHolder
        Throw New NotImplementedException()
    End Function
End Class
