''' <summary>
''' An exponent, as the text between a pair of carets ("x^+2^" gives "+2").
''' </summary>
Public Class PowStr
    Inherits AlgStr

    ''' <summary>
    ''' The exponent without surrounding brackets ("(x+1)" gives "x+1", "+2" stays "+2").
    ''' </summary>
    Public ReadOnly Property insideParen() As PolyStr
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The bracket around the exponent ("(", "[" or "").
    ''' </summary>
    Public ReadOnly Property getOpenParenType() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The matching closing bracket.
    ''' </summary>
    Public ReadOnly Property getCloseParenType() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' True when the exponent is a number.
    ''' </summary>
    Public Function checkNumeric() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the exponent is a fraction.
    ''' </summary>
    Public Function hasFracExp() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the exponent is not a plain number (variables, several terms, fractions ...).
    ''' </summary>
    Public Function isComplex() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the exponent is an even integer.
    ''' </summary>
    Public Function isEven() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the exponent is an odd integer.
    ''' </summary>
    Public Function isOdd() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the exponent starts with "-".
    ''' </summary>
    Public Function isNegative() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the exponent differs from 1 (an absent, "+1" or "1" power is one).
    ''' </summary>
    Public Function isNotOne() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the exponent is 2.
    ''' </summary>
    Public Function isSquared() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the exponent is 0.
    ''' </summary>
    Public Function isZero() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Sub New(ByVal txt As String)
        MyBase.New(txt)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

End Class
