' Stand-in: the calculus edition's engine (limits, integrals, parametric equations); not part of Algebra 2.

''' <summary>
''' Evaluates a limit given as "LIMIT" &amp; var &amp; ":" &amp; value &amp; "," &amp; expression &amp; "ENDLIMIT".
''' </summary>
Public Class LimitOper
    Private _problem As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problem = problemText
        probInfo = pInfo
    End Sub

    Public Function evaluateLimit(ByVal showSteps As Boolean) As StepHolder
        Throw New NotSupportedException("Calculus engine is not part of this edition")
    End Function

    Public Function LHospitalsRule() As StepHolder
        Throw New NotSupportedException("Calculus engine is not part of this edition")
    End Function
End Class

''' <summary>
''' Integrates an integral expression, and strips the integration tags from step texts.
''' </summary>
Public Class IntegralOper
    Private _problem As String
    Private probInfo As ProblemInfo
    Private _flag As Boolean

    Public Sub New(ByVal pInfo As ProblemInfo)
        probInfo = pInfo
    End Sub

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo, Optional ByVal flag As Boolean = False)
        _problem = problemText
        probInfo = pInfo
        _flag = flag
    End Sub

    Public Function evaluate() As StepHolder
        Throw New NotSupportedException("Calculus engine is not part of this edition")
    End Function

    Public Function fundIntegral() As StepHolder
        Throw New NotSupportedException("Calculus engine is not part of this edition")
    End Function

    ''' <summary>
    ''' The text without its integration tags.
    ''' </summary>
    Public Function removeAtags(ByVal s As String) As String
        Throw New NotSupportedException("Calculus engine is not part of this edition")
    End Function

    ''' <summary>
    ''' The text without its evaluation-bar tags.
    ''' </summary>
    Public Function removeAtagsBar(ByVal s As String) As String
        Throw New NotSupportedException("Calculus engine is not part of this edition")
    End Function
End Class

''' <summary>
''' Eliminates the parameter of a system of parametric equations.
''' </summary>
Public Class ParametricSystemOper
    Private _problem As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problem = problemText
        probInfo = pInfo
    End Sub

    Public Function eliminate() As StepHolder
        Throw New NotSupportedException("Calculus engine is not part of this edition")
    End Function
End Class
