''' <summary>
''' Operations on a polynomial whose terms hold logarithms.
''' </summary>
Public Class LogPolyOper
    Private _problemText As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problemText = problemText
        probInfo = pInfo
    End Sub

    ''' <summary>
    ''' Expands every log; sets problemComplete when a log is undefined.
    ''' </summary>
    Public Function expand() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function convertToLn() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function logApprox() As StepHolder
        Throw New NotImplementedException()
    End Function
End Class
