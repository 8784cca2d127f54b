''' <summary>
''' Holds one function term "front@type^power^(inside)&amp;", e.g. "3@sin^2^(x)&amp;" or "@ata(x)&amp;".
''' type is the three-letter code of the function (sin cos tan cot sec csc, log, the inverse codes
''' asi aco ata act ase acs, the hyperbolic codes sih coh tah cth seh csh, and cis). A bare
''' three-letter window such as "sin" or "log" also gives its type (input conversion uses this).
''' </summary>
Public Class TrigTermStr : Inherits ComplexExprStr

    ''' <summary>
    ''' The three-letter function code; "" when the text is not a function.
    ''' </summary>
    Public ReadOnly Property type() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The spoken name for explanations ("sine", "cosine" ...).
    ''' </summary>
    Public ReadOnly Property typeName() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' type, power and insideWithParen without the "@" and "&amp;" marks.
    ''' </summary>
    Public ReadOnly Property typeAndInside() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The coefficient written before "@".
    ''' </summary>
    Public ReadOnly Property frontTerm() As TermStr
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The power written after the function name ("+1" when there is none).
    ''' </summary>
    Public ReadOnly Property power() As PowStr
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The argument without its brackets.
    ''' </summary>
    Public ReadOnly Property inside() As ComplexPolyStr
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The argument with its brackets, e.g. "(x)".
    ''' </summary>
    Public ReadOnly Property insideWithParen() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The single term of the argument (see hasSingleInside).
    ''' </summary>
    Public ReadOnly Property singleInsideExpr() As ComplexExprStr
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The right-triangle definition text, e.g. "sin(x)=opp/hyp".
    ''' </summary>
    Public ReadOnly Property definition() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The name of the inverse function.
    ''' </summary>
    Public ReadOnly Property getInvTerm() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The code of the inverse function ("sin" gives "asi").
    ''' </summary>
    Public Function arcType() As String
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the argument is one term.
    ''' </summary>
    Public Function hasSingleInside() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' The term written as 1 over its reciprocal function (sec becomes 1/cos).
    ''' </summary>
    Public Overloads Function invert() As String
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True for any inverse function.
    ''' </summary>
    Public Function isArc() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Function isSin() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Function isCos() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Function isTan() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Function isCot() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Function isSec() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Function isCsc() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Function isArcSin() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Function isArcCos() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Function isArcTan() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Function isArcCot() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Function isArcSec() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Function isArcCsc() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Function isSinh() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Function isCosh() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Function isTanh() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Function isCoth() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Function isSech() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Function isCsch() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Function isCis() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Sub New(ByVal inTxt As String)
        MyBase.New(inTxt)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

End Class
