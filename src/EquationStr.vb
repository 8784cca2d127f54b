''' <summary>
''' Holds an equation or inequality "left REL right" as a string (REL is "=", "&lt;", "&gt;",
''' "&lt;=" or "&gt;="). Text without a relation is accepted; its right side is then empty.
''' </summary>
Public Class EquationStr : Inherits AlgStr

    ''' <summary>
    ''' True when the equation is solved for var: var stands alone on the left and does not occur
    ''' on the right.
    ''' </summary>
    Default Public ReadOnly Property isSolved(ByVal var As String) As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The text left of the relation sign.
    ''' </summary>
    Public ReadOnly Property leftSide() As ComplexPolyStr
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The text right of the relation sign.
    ''' </summary>
    Public ReadOnly Property rightSide() As ComplexPolyStr
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The relation sign as written ("=", "&lt;", "&gt;", "&lt;=", "&gt;=").
    ''' </summary>
    Public ReadOnly Property equal() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' The relation sign, "" when the text has no relation.
    ''' </summary>
    Public ReadOnly Property equalType() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' True when both sides are present.
    ''' </summary>
    Public Function equationComplete() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' The word used in explanations: "equation" or "inequality".
    ''' </summary>
    Public Function equationType() As String
        Throw New NotImplementedException()
    End Function

    Public Function everyTermIsLog() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' The relation mirrored for swapping the sides ("&lt;" and "&gt;" exchange, "=" stays).
    ''' </summary>
    Public Function flipEqual() As String
        Throw New NotImplementedException()
    End Function

    Public Function getVarNoConstants(ByVal index As Integer) As String
        Throw New NotImplementedException()
    End Function

    Public Function hasFractionExpr() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Function hasSpecialInRoot() As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when either side contains var.
    ''' </summary>
    Public Function hasVar(ByVal var As String) As Boolean
        Throw New NotImplementedException()
    End Function

    Public Function hasVarInDenom() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Function hasVarInDenom(ByVal var As String) As Boolean
        Throw New NotImplementedException()
    End Function

    Public Function hasVarInTrig(ByVal var As String) As Boolean
        Throw New NotImplementedException()
    End Function

    Public Function isEquivalentTo(ByVal other As EquationStr) As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' True when the relation is not "=".
    ''' </summary>
    Public Function isInequality() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Function isolate(ByVal var As String) As Boolean
        Throw New NotImplementedException()
    End Function

    Public Function isQuadratic(ByVal var As String) As Boolean
        Throw New NotImplementedException()
    End Function

    Public Function isSolveFor(ByVal var As String) As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Same test as the default member.
    ''' </summary>
    Public Function isVariableSolved(ByVal var As String) As Boolean
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Highest power of the variable over both sides.
    ''' </summary>
    Public Function order() As Integer
        Throw New NotImplementedException()
    End Function

    Public Function order(ByVal var As String) As Integer
        Throw New NotImplementedException()
    End Function

    Public Sub New(ByVal inTxt As String)
        MyBase.New(inTxt)
    End Sub

End Class
