''' <summary>
''' Holds one trig term or fraction whose numerator and denominator are ComplexTrigFactorStr
''' parts. The rest (isFraction, isOne, oper ...) comes from ComplexExprStr.
''' </summary>
Public Class TrigExprStr : Inherits ComplexExprStr

    Private _trigNumerator As ComplexTrigFactorStr
    Private _trigDenominator As ComplexTrigFactorStr

    ''' <summary>
    ''' Parsed from the text on first read and kept, as ComplexExprStr.numerator.
    ''' </summary>
    Public Shadows ReadOnly Property numerator() As ComplexTrigFactorStr
        Get
            If _trigNumerator Is Nothing Then _trigNumerator = New ComplexTrigFactorStr(_initStr.getNumerator)
            Return _trigNumerator
        End Get
    End Property

    Public Shadows ReadOnly Property denominator() As ComplexTrigFactorStr
        Get
            If _trigDenominator Is Nothing Then _trigDenominator = New ComplexTrigFactorStr(_initStr.getDenominator)
            Return _trigDenominator
        End Get
    End Property

    ''' <summary>
    ''' The term with var removed, as text.
    ''' </summary>
    Public Shadows Function getExprExceptVar(ByVal var As String) As String
        Return MyBase.getExprExceptVar(var).str
    End Function

    ''' <summary>
    ''' True when the value is undefined (zero denominator).
    ''' </summary>
    Public Function isUndefined() As Boolean
        Return denominator.str <> "" AndAlso denominator.isZero
    End Function

    Public Sub New(ByVal inTxt As String)
        MyBase.New(inTxt)
    End Sub

End Class
