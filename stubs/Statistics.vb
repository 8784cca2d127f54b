' Stand-in: the statistics edition's engine (regression, distributions, probability); not part of Algebra 2.

''' <summary>
''' A table of paired data: regression and correlation.
''' </summary>
Public Class Tables
    Private _problem As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problem = problemText
        probInfo = pInfo
    End Sub

    Public Function linearRegression() As StepHolder
        Throw New NotSupportedException("Statistics engine is not part of this edition")
    End Function

    Public Function linearCorrelation() As StepHolder
        Throw New NotSupportedException("Statistics engine is not part of this edition")
    End Function

    ''' <summary>
    ''' Tests the correlation at the given confidence level.
    ''' </summary>
    Public Function linearCorrelation_a(ByVal confidence As Single) As StepHolder
        Throw New NotSupportedException("Statistics engine is not part of this edition")
    End Function
End Class

''' <summary>
''' A discrete probability distribution.
''' </summary>
Public Class StatDist
    Private _problem As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problem = problemText
        probInfo = pInfo
    End Sub

    Public Function discrete_ev() As StepHolder
        Throw New NotSupportedException("Statistics engine is not part of this edition")
    End Function

    Public Function variance() As StepHolder
        Throw New NotSupportedException("Statistics engine is not part of this edition")
    End Function

    Public Function stddev() As StepHolder
        Throw New NotSupportedException("Statistics engine is not part of this edition")
    End Function
End Class

''' <summary>
''' A probability problem.
''' </summary>
Public Class Probability
    Private _problem As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problem = problemText
        probInfo = pInfo
    End Sub

    Public Function solve() As StepHolder
        Throw New NotSupportedException("Statistics engine is not part of this edition")
    End Function
End Class

''' <summary>
''' The addition, multiplication and conditional rules of probability.
''' </summary>
Public Class ProbabilityFunc
    Private _problem As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problem = problemText
        probInfo = pInfo
    End Sub

    Public Function addition(ByVal mutuallyExclusive As Boolean) As StepHolder
        Throw New NotSupportedException("Statistics engine is not part of this edition")
    End Function

    Public Function multiplication(ByVal dependent As Boolean) As StepHolder
        Throw New NotSupportedException("Statistics engine is not part of this edition")
    End Function

    Public Function conditional(ByVal dependent As Boolean) As StepHolder
        Throw New NotSupportedException("Statistics engine is not part of this edition")
    End Function
End Class
