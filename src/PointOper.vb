''' <summary>
''' Operations on one point, e.g. (x,y) or (x,y)<N>m=slope<n> for the point-slope equation.
''' </summary>
Public Class PointOper
    Private _problemText As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problemText = problemText
        probInfo = pInfo
    End Sub

    ''' <summary>
    ''' The last step is the equation of the line.
    ''' </summary>
    Public Function pointSlopeEquation() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function findQuadrant() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function convertToPolar(ByVal flag As Boolean) As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function convertToRect() As StepHolder
        Throw New NotImplementedException()
    End Function
End Class
