''' <summary>
''' Arithmetic on an expression of matrices.
''' </summary>
Public Class MatrixPolyOper
    Private _problemText As String

    Public Sub New(ByVal problemText As String)
        _problemText = problemText
    End Sub

    Public Function simplify() As StepHolder
        Throw New NotImplementedException()
    End Function
End Class
