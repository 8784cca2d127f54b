''' <summary>
''' Holds one trig term or fraction whose numerator and denominator are ComplexTrigFactorStr
''' parts. The rest (isFraction, isOne, oper ...) comes from ComplexExprStr.
''' </summary>
Public Class TrigExprStr : Inherits ComplexExprStr

    Public Shadows ReadOnly Property numerator() As ComplexTrigFactorStr
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public Shadows ReadOnly Property denominator() As ComplexTrigFactorStr
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The term with var removed, as text.
    ''' </summary>
    Public Shadows Function getExprExceptVar(ByVal var As String) As String
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the value is undefined (zero denominator).
    ''' </summary>
    Public Function isUndefined() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Sub New(ByVal inTxt As String)
        MyBase.New(inTxt)
    End Sub

End Class
