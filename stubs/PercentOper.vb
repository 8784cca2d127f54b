' Stand-in: the pre-algebra and basic-math editions' percent engine; not part of Algebra 2.
''' <summary>
''' Converts a percent to a decimal or a fraction.
''' </summary>
Public Class PercentOper
    Private _problem As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problem = problemText
        probInfo = pInfo
    End Sub

    Public Function convertToDecimal() As StepHolder
        Throw New NotSupportedException("Percent engine is not part of this edition")
    End Function

    Public Function convertToFraction(ByVal simplifyFirst As Boolean) As StepHolder
        Throw New NotSupportedException("Percent engine is not part of this edition")
    End Function
End Class
