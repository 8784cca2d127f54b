''' <summary>
''' Operations on the line segment between two points given by the user.
''' </summary>
Public Class LineSegmentOper
    Private _problemText As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problemText = problemText
        probInfo = pInfo
    End Sub

    Public Function findMidpoint() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function findDistance() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function findEquationWithPoints() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function findSlope() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function findPointSlopeEquation() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function twoPointEquation() As StepHolder
        Throw New NotImplementedException()
    End Function
End Class
