''' <summary>
''' One factor as ComplexFactorStr.getFactors splits it: a bracket group "(x+1)", a root
''' "~;2;(x)~", an absolute value "|x-3|" or a function group "@sin(x)&amp;", with its own power
''' "^2^" if any.
''' </summary>
Public Class FactorStr
    Inherits AlgStr

    ''' <summary>
    ''' Kinds of factor (values a guess: callers import the type but name none of them).
    ''' </summary>
    Public Enum factorType
        parenFactor
        rootFactor
        absFactor
        specialFactor
    End Enum

    ''' <summary>
    ''' The contents between the factor's brackets, without them and without the power ("(x+1)^2^" gives "x+1").
    ''' </summary>
    Public ReadOnly Property insideParen() As PolyStr
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The exponent after the factor's closing mark; "+1" when there is none.
    ''' </summary>
    Public ReadOnly Property power() As PowStr
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The factor without its power, brackets included.
    ''' </summary>
    Public ReadOnly Property factorStr() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The power written back with carets ("^+2^"), "" when the power is 1.
    ''' </summary>
    Public ReadOnly Property formattedPower() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' Text of the factor before its opening bracket (e.g. "@sin"; "" for a plain group).
    ''' </summary>
    Public ReadOnly Property beforeParen() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' Text after the closing bracket (power and/or closing "&amp;").
    ''' </summary>
    Public ReadOnly Property afterParen() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The opening bracket the factor uses ("(" or "[").
    ''' </summary>
    Public ReadOnly Property getOpenParenType() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The matching closing bracket (")" or "]").
    ''' </summary>
    Public ReadOnly Property getCloseParenType() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' True when the factor's power is a fraction.
    ''' </summary>
    Public Function hasFracExp() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the factor is an absolute value "|...|".
    ''' </summary>
    Public Function isAbsFactor() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the factor is a log group.
    ''' </summary>
    Public Function isLogFactor() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the factor is a radical "~...~".
    ''' </summary>
    Public Function isRootFactor() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the factor is an "@...&amp;" function group (trig, log, inverse trig).
    ''' </summary>
    Public Function isSpecialFactor() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the factor is a trig function group.
    ''' </summary>
    Public Function isTrigFactor() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Sub New(ByVal txt As String)
        MyBase.New(txt)
    End Sub

End Class
