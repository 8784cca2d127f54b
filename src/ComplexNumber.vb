''' <summary>
''' A complex number as two Doubles: the items of the root list that PolyRootFinder.durandKerner
''' returns (numeric roots of high-order polynomials).
''' </summary>
Public Class ComplexNumber

    Private _real As Double
    Private _imag As Double

    Public ReadOnly Property real() As Double
        Get
            Return _real
        End Get
    End Property

    Public ReadOnly Property imag() As Double
        Get
            Return _imag
        End Get
    End Property

    Public Sub New(ByVal realPart As Double, ByVal imagPart As Double)
        _real = realPart
        _imag = imagPart
    End Sub

    Public Sub New()
    End Sub

End Class
