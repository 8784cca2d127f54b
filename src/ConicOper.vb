''' <summary>
''' Puts the equation of a conic section into standard form.
''' </summary>
Public Class ConicOper
    Private _problemText As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problemText = problemText
        probInfo = pInfo
    End Sub

    Public Function setupConic(ByVal vertexOnly As Boolean) As StepHolder
        Throw New NotImplementedException()
    End Function
End Class
