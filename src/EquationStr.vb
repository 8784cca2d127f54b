''' <summary>
''' Holds an equation or inequality "left REL right" as a string (REL is "=", "&lt;", "&gt;",
''' "&lt;=" or "&gt;="). Text without a relation is accepted; it is then all right side (findDomain
''' reads the pieces of "x=2,-2" so: "-2" has an empty left side and the value on the right).
''' </summary>
Public Class EquationStr : Inherits AlgStr

    ''' <summary>
    ''' True when the equation is solved for var: var stands alone on the left and does not occur
    ''' on the right.
    ''' </summary>
    Default Public ReadOnly Property isSolved(ByVal var As String) As Boolean
        Get
            If leftSide.initStr.replaceFrontPlus <> var Then Return False
            Return Not rightSide.hasVariable(var)
        End Get
    End Property

    ''' <summary>
    ''' The text left of the relation sign.
    ''' </summary>
    Public ReadOnly Property leftSide() As ComplexPolyStr
        Get
            Dim relLength As Integer
            Dim pos As Integer = findRelation(str, 0, relLength)
            If pos < 0 Then Return New ComplexPolyStr("")
            Return New ComplexPolyStr(str.Substring(0, pos))
        End Get
    End Property

    ''' <summary>
    ''' The text right of the relation sign.
    ''' </summary>
    Public ReadOnly Property rightSide() As ComplexPolyStr
        Get
            Dim relLength As Integer
            Dim pos As Integer = findRelation(str, 0, relLength)
            If pos < 0 Then Return New ComplexPolyStr(str)
            Return New ComplexPolyStr(str.Substring(pos + relLength))
        End Get
    End Property

    ''' <summary>
    ''' The relation sign as written ("=", "&lt;", "&gt;", "&lt;=", "&gt;=").
    ''' </summary>
    Public ReadOnly Property equal() As String
        Get
            Dim relLength As Integer
            Dim pos As Integer = findRelation(str, 0, relLength)
            If pos < 0 Then Return ""
            Return str.Substring(pos, relLength)
        End Get
    End Property

    ''' <summary>
    ''' The relation sign, "" when the text has no relation.
    ''' </summary>
    Public ReadOnly Property equalType() As String
        Get
            Return equal
        End Get
    End Property

    ''' <summary>
    ''' True when both sides are present.
    ''' </summary>
    Public Function equationComplete() As Boolean
        Return equal <> "" And leftSide.str <> "" And rightSide.str <> ""
    End Function

    ''' <summary>
    ''' The word used in explanations: "equation" or "inequality".
    ''' </summary>
    Public Function equationType() As String
        If isInequality() Then Return "inequality"
        Return "equation"
    End Function

    Public Function everyTermIsLog() As Boolean
        Return leftSide.everyTermIsLog And rightSide.everyTermIsLog
    End Function

    ''' <summary>
    ''' The relation mirrored for swapping the sides ("&lt;" and "&gt;" exchange, "=" stays).
    ''' </summary>
    Public Function flipEqual() As String
        Return mirrorRelation(equal)
    End Function

    Public Function getVarNoConstants(ByVal index As Integer) As String
        Dim vars As ArrayList = varListNoConstants
        If index >= 0 And index < vars.Count Then Return CStr(vars(index))
        Return ""
    End Function

    Public Function hasFractionExpr() As Boolean
        Return leftSide.hasFractionExpr Or rightSide.hasFractionExpr
    End Function

    Public Function hasSpecialInRoot() As Boolean
        Return leftSide.hasSpecialInRoot Or rightSide.hasSpecialInRoot
    End Function

    ''' <summary>
    ''' True when the equation is solved for var (the same test as the default member).
    ''' </summary>
    Public Function hasVar(ByVal var As String) As Boolean
        Return isSolved(var)
    End Function

    Public Function hasVarInDenom() As Boolean
        Return leftSide.hasVarInDenom Or rightSide.hasVarInDenom
    End Function

    Public Function hasVarInDenom(ByVal var As String) As Boolean
        Return leftSide.hasVarInDenom(var) Or rightSide.hasVarInDenom(var)
    End Function

    Public Function hasVarInTrig(ByVal var As String) As Boolean
        Return leftSide.hasVarInTrig(var) Or rightSide.hasVarInTrig(var)
    End Function

    ''' <summary>
    ''' The same sides with the same relation, or the sides swapped with the relation mirrored.
    ''' </summary>
    Public Function isEquivalentTo(ByVal other As EquationStr) As Boolean
        If equal = other.equal And leftSide.isEquivalentTo(other.leftSide) And rightSide.isEquivalentTo(other.rightSide) Then Return True
        Return flipEqual() = other.equal And leftSide.isEquivalentTo(other.rightSide) And rightSide.isEquivalentTo(other.leftSide)
    End Function

    ''' <summary>
    ''' True when the relation is not "=".
    ''' </summary>
    Public Function isInequality() As Boolean
        Return equal <> "" And equal <> "="
    End Function

    ''' <summary>
    ''' True when var is already isolated (the same test as the default member).
    ''' </summary>
    Public Function isolate(ByVal var As String) As Boolean
        Return isSolved(var)
    End Function

    ''' <summary>
    ''' As PolyStr.isQuadratic over both sides: the highest power of var is even and not zero,
    ''' there is more than one term and no exponent is complex.
    ''' </summary>
    Public Function isQuadratic(ByVal var As String) As Boolean
        Dim highest As Integer = order(var)
        If highest = 0 Or highest Mod 2 <> 0 Then Return False
        If New PolyStr(leftSide.str).hasComplexExp Or New PolyStr(rightSide.str).hasComplexExp Then Return False
        Return leftSide.numberOfTerms + rightSide.numberOfTerms > 1
    End Function

    Public Function isSolveFor(ByVal var As String) As Boolean
        Return isSolved(var)
    End Function

    ''' <summary>
    ''' Same test as the default member.
    ''' </summary>
    Public Function isVariableSolved(ByVal var As String) As Boolean
        Return isSolved(var)
    End Function

    ''' <summary>
    ''' Highest power of the variable over both sides.
    ''' </summary>
    Public Function order() As Integer
        Return order(getVarNoConstants(0))
    End Function

    Public Function order(ByVal var As String) As Integer
        If var = "" Then Return 0
        Return Math.Max(CInt(Val(New PolyStr(leftSide.str).order(var))), CInt(Val(New PolyStr(rightSide.str).order(var))))
    End Function

    ''' <summary>
    ''' Position of the first relation sign ("=", "&lt;", "&gt;", "&lt;=", "&gt;=", "$" for not equal) at or after start
    ''' that stands outside brackets, -1 when there is none; length gets the length of the sign.
    ''' Display tags such as "&lt;O&gt;" or "&lt;n&gt;" are not relations.
    ''' </summary>
    Friend Shared Function findRelation(ByVal txt As String, ByVal start As Integer, ByRef length As Integer) As Integer
        Dim depth As Integer
        Dim i As Integer = start
        Do While i < txt.Length
            If i + 2 < txt.Length AndAlso txt.Chars(i) = "<"c AndAlso Char.IsLetter(txt.Chars(i + 1)) AndAlso txt.Chars(i + 2) = ">"c Then
                i += 3
                Continue Do
            End If
            Dim ch As New MathChar(txt.Chars(i))
            If ch.isOpenParen Then
                depth += 1
            ElseIf ch.isCloseParen Then
                depth -= 1
            ElseIf (ch.isEqual Or ch.str = "$") And depth <= 0 Then
                length = 1
                If ch.str <> "=" And i + 1 < txt.Length AndAlso txt.Chars(i + 1) = "="c Then length = 2
                Return i
            End If
            i += 1
        Loop
        length = 0
        Return -1
    End Function

    ''' <summary>
    ''' The relation read from the other side: "&lt;" and "&gt;" exchange, "=" stays.
    ''' </summary>
    Friend Shared Function mirrorRelation(ByVal relation As String) As String
        Return relation.Replace("<", "?").Replace(">", "<").Replace("?", ">")
    End Function

    Public Sub New(ByVal inTxt As String)
        MyBase.New(inTxt)
    End Sub

End Class
