''' <summary>
''' One product term without brackets or fraction: sign, numeric value, constants and variables
''' with caret powers, e.g. "-3x^2^y", "+4" or just "+".
''' </summary>
Public Class TermStr
    Inherits ExprBase

    ''' <summary>
    ''' The numeric coefficient with its sign ("+3", "-", "+"), possibly with a numeric exponent.
    ''' </summary>
    Public ReadOnly Property value() As ValueStr
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The variable part with powers, without the coefficient; "" for a pure number.
    ''' </summary>
    Public ReadOnly Property vars() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The named-constant part of the term (e.g. "e^x^" in "3e^x^").
    ''' </summary>
    Public ReadOnly Property constant() As TermStr
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' Every variable occurrence in order, repeats included ("x^2^yx^3^" gives x, y, x).
    ''' </summary>
    Public ReadOnly Property fullVarList() As ArrayList
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The term written as a multiplicand ("1" when trivial).
    ''' </summary>
    Public ReadOnly Property multiplyVer() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The index-th constant letter of the term.
    ''' </summary>
    Public Function getConstant(ByVal index As Integer) As String
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Exponent of the occurrence-th (1-based) appearance of var: "+1" for a bare variable, an empty/zero power when var is absent.
    ''' </summary>
    Public Function getPower(ByVal var As String, ByVal occurrence As Integer) As PowStr
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' The power of var written for re-insertion ("^+2^"), "" for power 1.
    ''' </summary>
    Public Function getPowerWithCarets(ByVal var As String) As String
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' The largest exponent in the term.
    ''' </summary>
    Public Function getMaxPower() As Integer
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' The term with var and its power removed (its coefficient with respect to var); may be a bare "-".
    ''' </summary>
    Public Function getExprExceptVar(ByVal var As String) As String
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Text of the variables (with powers) written before var.
    ''' </summary>
    Public Function getPrecedingVars(ByVal var As String) As String
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' The variable letters written before var.
    ''' </summary>
    Public Function getPreviousVars(ByVal var As String) As ArrayList
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Text written after var and its power.
    ''' </summary>
    Public Function getRemainingVars(ByVal var As String) As String
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when some exponent (of var) is not a plain number.
    ''' </summary>
    Public Function hasComplexExp(Optional ByVal var As String = "") As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the term has an exponent.
    ''' </summary>
    Public Function hasExp() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when some exponent (of var) is a fraction.
    ''' </summary>
    Public Function hasFracExp(Optional ByVal var As String = "") As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when some exponent is negative.
    ''' </summary>
    Public Function hasNegExp() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when var occurs as a base, not only inside an exponent.
    ''' </summary>
    Public Function hasVariableNotInExp(Optional ByVal var As String = "") As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when both terms are the same up to formatting.
    ''' </summary>
    Public Function isEquivalentTo(ByVal other As TermStr) As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when multiplyVer can be used.
    ''' </summary>
    Public Function IsMultiplyable() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the term equals -1 ("-1" or "-").
    ''' </summary>
    Public Function isNegOne() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the term equals 1 ("+1", "1", "+" or "").
    ''' </summary>
    Public Function isOne() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' isOne Or isNegOne.
    ''' </summary>
    Public Function isOneorIsNegOne() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the coefficient and every exponent make a perfect index-th power.
    ''' </summary>
    Public Function isPerfectRoot(ByVal index As Integer) As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the term is 0 ("0", "+0", "-0").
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
