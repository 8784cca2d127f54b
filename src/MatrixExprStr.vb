''' <summary>
''' Holds a matrix expression "coef MATRIX...ENDMATRIX": a scalar front term and a matrix.
''' </summary>
Public Class MatrixExprStr : Inherits AlgStr

    ''' <summary>
    ''' The scalar written in front of the matrix.
    ''' </summary>
    Public ReadOnly Property frontTerm() As TermStr
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public ReadOnly Property matrix() As MatrixStr
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public Sub New(ByVal inTxt As String)
        MyBase.New(inTxt)
    End Sub

End Class
