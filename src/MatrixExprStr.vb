''' <summary>
''' Holds a matrix expression "coef MATRIX...ENDMATRIX": a scalar front term and a matrix.
''' </summary>
Public Class MatrixExprStr : Inherits AlgStr

    ''' <summary>
    ''' The scalar written in front of the first matrix ("" when there is none), without a
    ''' multiplication sign before the matrix.
    ''' </summary>
    Public ReadOnly Property frontTerm() As TermStr
        Get
            Dim pos As Integer = str.IndexOf("MATRIX")
            If pos < 0 Then Return New TermStr(str)
            Return New TermStr(str.Substring(0, pos).TrimEnd("*"c))
        End Get
    End Property

    ''' <summary>
    ''' The first matrix of the expression.
    ''' </summary>
    Public ReadOnly Property matrix() As MatrixStr
        Get
            Dim pos As Integer = str.IndexOf("MATRIX")
            If pos < 0 Then Return New MatrixStr("")
            Dim endPos As Integer = str.IndexOf("ENDMATRIX", pos)
            If endPos < 0 Then Return New MatrixStr(str.Substring(pos))
            Return New MatrixStr(str.Substring(pos, endPos + 9 - pos))
        End Get
    End Property

    Public Sub New(ByVal inTxt As String)
        MyBase.New(inTxt)
    End Sub

End Class
