' Stand-in: the linear-algebra and finite-math editions' engine (vector spaces, linear maps, simplex); not part of Algebra 2.

''' <summary>
''' A set of vectors: basis, dimension, null space, linear dependence.
''' </summary>
Public Class VectorSet
    Private _problem As String

    Public Sub New(ByVal problemText As String)
        _problem = problemText
    End Sub

    Public Function basis() As StepHolder
        Throw New NotSupportedException("Linear-algebra engine is not part of this edition")
    End Function

    Public Function dimension() As StepHolder
        Throw New NotSupportedException("Linear-algebra engine is not part of this edition")
    End Function

    ''' <summary>
    ''' Decides whether the vector m lies in the span of the set.
    ''' </summary>
    Public Function vectorInSet(ByVal m As MatrixStr) As StepHolder
        Throw New NotSupportedException("Linear-algebra engine is not part of this edition")
    End Function

    Public Function nullspace() As StepHolder
        Throw New NotSupportedException("Linear-algebra engine is not part of this edition")
    End Function

    Public Function findLinearDependence() As StepHolder
        Throw New NotSupportedException("Linear-algebra engine is not part of this edition")
    End Function
End Class

''' <summary>
''' A set of polynomials viewed as vectors.
''' </summary>
Public Class PolynomialSet
    Private _problem As String

    Public Sub New(ByVal problemText As String)
        _problem = problemText
    End Sub

    Public Function findLinearDependence() As StepHolder
        Throw New NotSupportedException("Linear-algebra engine is not part of this edition")
    End Function
End Class

''' <summary>
''' A linear transformation: proof of linearity, kernel, projection and pre-image.
''' </summary>
Public Class LinearTransformation
    Private _problem As String

    Public Sub New(ByVal problemText As String)
        _problem = problemText
    End Sub

    Public Function prove() As StepHolder
        Throw New NotSupportedException("Linear-algebra engine is not part of this edition")
    End Function

    Public Function kernel() As StepHolder
        Throw New NotSupportedException("Linear-algebra engine is not part of this edition")
    End Function

    Public Function project() As StepHolder
        Throw New NotSupportedException("Linear-algebra engine is not part of this edition")
    End Function

    Public Function preImage() As StepHolder
        Throw New NotSupportedException("Linear-algebra engine is not part of this edition")
    End Function
End Class

''' <summary>
''' Arithmetic on an expression of vectors.
''' </summary>
Public Class VectorPoly
    Private _problem As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problem = problemText
        probInfo = pInfo
    End Sub

    Public Function simplify() As StepHolder
        Throw New NotSupportedException("Linear-algebra engine is not part of this edition")
    End Function
End Class

''' <summary>
''' A linear-programming problem solved with the simplex method.
''' </summary>
Public Class SystemMaxOper
    Private _problem As String

    Public Sub New(ByVal problemText As String)
        _problem = problemText
    End Sub

    Public Function simplexMethod() As StepHolder
        Throw New NotSupportedException("Linear-algebra engine is not part of this edition")
    End Function

    Public Function minimize() As StepHolder
        Throw New NotSupportedException("Linear-algebra engine is not part of this edition")
    End Function
End Class
