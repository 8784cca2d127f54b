''' <summary>
''' The line through a point parallel or perpendicular to a given line ("line,point").
''' </summary>
Public Class EquationPointOper
    Private _problemText As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problemText = problemText
        probInfo = pInfo
    End Sub

    Public Function paraEq() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function perpEq() As StepHolder
        Throw New NotImplementedException()
    End Function
End Class
