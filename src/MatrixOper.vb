''' <summary>
''' Operations on one matrix.
''' </summary>
Public Class MatrixOper
    Private _problemText As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problemText = problemText
        probInfo = pInfo
    End Sub

    Public Function determinant(ByVal flag As Boolean) As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function inverse() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function reducedRowEchelon(ByVal flag As Boolean) As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function transpose() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function eigenValues() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function eigenVectors() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function charEquation() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function basis() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function rank() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function nullity() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function nullspace() As StepHolder
        Throw New NotImplementedException()
    End Function

    Public Function vectorNorm() As StepHolder
        Throw New NotImplementedException()
    End Function
End Class
