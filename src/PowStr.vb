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
            If getOpenParenType() = "" Then Return New PolyStr(str)
            Return New PolyStr(str.Substring(1, str.Length - 2))
        End Get
    End Property

    ''' <summary>
    ''' The bracket around the exponent ("(", "[" or "").
    ''' </summary>
    Public ReadOnly Property getOpenParenType() As String
        Get
            ' Only a bracket that encloses the whole exponent counts: "(x+1)" but not "(x)(y)".
            If str.Length > 1 AndAlso New MathChar(str.Chars(0)).isOpenParen Then
                If FactorStr.closingMark(str, 0) = str.Length - 1 Then Return str.Chars(0)
            End If
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' The matching closing bracket.
    ''' </summary>
    Public ReadOnly Property getCloseParenType() As String
        Get
            If getOpenParenType() = "" Then Return ""
            Return str.Chars(str.Length - 1)
        End Get
    End Property

    ''' <summary>
    ''' True when the exponent is a number.
    ''' </summary>
    Public Function checkNumeric() As Boolean
        ' A signed whole or decimal number ("+2", "-0.5", "(3)"); a fraction is not a number here.
        Return TermStr.isPlainNumber(insideParen.str)
    End Function

    ''' <summary>
    ''' True when the exponent is a fraction.
    ''' </summary>
    Public Function hasFracExp() As Boolean
        Return insideParen.hasFraction
    End Function

    ''' <summary>
    ''' True when the exponent is not a plain number (variables, several terms, fractions ...).
    ''' </summary>
    Public Function isComplex() As Boolean
        ' No written power is the power one, which is a plain number.
        Return str <> "" And Not checkNumeric()
    End Function

    ''' <summary>
    ''' True when the exponent is an even integer.
    ''' </summary>
    Public Function isEven() As Boolean
        Return isWholeNumber() AndAlso CDbl(insideParen.str) Mod 2 = 0
    End Function

    ''' <summary>
    ''' True when the exponent is an odd integer.
    ''' </summary>
    Public Function isOdd() As Boolean
        Return isWholeNumber() AndAlso CDbl(insideParen.str) Mod 2 <> 0
    End Function

    ''' <summary>
    ''' True when the exponent starts with "-".
    ''' </summary>
    Public Function isNegative() As Boolean
        Return str.StartsWith("-") Or insideParen.str.StartsWith("-")
    End Function

    ''' <summary>
    ''' True when the exponent differs from 1 (an absent, "+1" or "1" power is one).
    ''' </summary>
    Public Function isNotOne() As Boolean
        Dim powTxt As String = insideParen.initStr.replaceFrontPlus
        Return Not (powTxt = "" Or powTxt = "1")
    End Function

    ''' <summary>
    ''' True when the exponent is 2.
    ''' </summary>
    Public Function isSquared() As Boolean
        Return checkNumeric() AndAlso CDbl(insideParen.str) = 2
    End Function

    ''' <summary>
    ''' True when the exponent is 0.
    ''' </summary>
    Public Function isZero() As Boolean
        Return checkNumeric() AndAlso CDbl(insideParen.str) = 0
    End Function

    ''' <summary>
    ''' True when the exponent is a whole number.
    ''' </summary>
    Private Function isWholeNumber() As Boolean
        Return checkNumeric() AndAlso CDbl(insideParen.str) = Math.Floor(CDbl(insideParen.str))
    End Function

    Public Sub New(ByVal txt As String)
        MyBase.New(txt)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

End Class
