''' <summary>
''' Holds one function term "front@type^power^(inside)&amp;", e.g. "3@sin^2^(x)&amp;" or "@ata(x)&amp;".
''' type is the three-letter code of the function (sin cos tan cot sec csc, log, the inverse codes
''' asi aco ata act ase acs, the hyperbolic codes sih coh tah cth seh csh, and cis). A bare
''' three-letter window such as "sin" or "log" also gives its type (input conversion uses this).
''' A log keeps its base between ChrW(2) and ChrW(3) right after the code.
''' </summary>
Public Class TrigTermStr : Inherits ComplexExprStr

    ''' <summary>
    ''' The function codes, each with its spoken name, its inverse and its reciprocal.
    ''' </summary>
    Private Shared ReadOnly codes() As String = {"sin", "cos", "tan", "cot", "sec", "csc", "log", _
        "asi", "aco", "ata", "act", "ase", "acs", "sih", "coh", "tah", "cth", "seh", "csh", "cis"}
    Private Shared ReadOnly names() As String = {"sine", "cosine", "tangent", "cotangent", "secant", "cosecant", "logarithm", _
        "inverse sine", "inverse cosine", "inverse tangent", "inverse cotangent", "inverse secant", "inverse cosecant", _
        "hyperbolic sine", "hyperbolic cosine", "hyperbolic tangent", "hyperbolic cotangent", "hyperbolic secant", "hyperbolic cosecant", "cis"}
    Private Shared ReadOnly inverses() As String = {"asi", "aco", "ata", "act", "ase", "acs", "", _
        "sin", "cos", "tan", "cot", "sec", "csc", "", "", "", "", "", "", ""}
    Private Shared ReadOnly reciprocals() As String = {"csc", "sec", "cot", "tan", "cos", "sin", "", _
        "", "", "", "", "", "", "csh", "seh", "cth", "tah", "coh", "sih", ""}

    ''' <summary>
    ''' The three-letter function code; "" when the text is not a function.
    ''' </summary>
    Public ReadOnly Property type() As String
        Get
            Dim pos As Integer = codePos()
            If pos < 0 Then Return ""
            Return str.Substring(pos, 3)
        End Get
    End Property

    ''' <summary>
    ''' The spoken name for explanations ("sine", "cosine" ...).
    ''' </summary>
    Public ReadOnly Property typeName() As String
        Get
            Dim i As Integer = Array.IndexOf(codes, type)
            If i < 0 Then Return ""
            Return names(i)
        End Get
    End Property

    ''' <summary>
    ''' type, power and insideWithParen without the "@" and "&amp;" marks (a log base stays).
    ''' </summary>
    Public ReadOnly Property typeAndInside() As String
        Get
            Dim pos As Integer = codePos()
            If pos < 0 Then Return ""
            Return str.Substring(pos, groupEnd() - pos)
        End Get
    End Property

    ''' <summary>
    ''' The coefficient written before "@".
    ''' </summary>
    Public ReadOnly Property frontTerm() As TermStr
        Get
            Dim pos As Integer = codePos()
            If pos < 0 Then Return New TermStr(str)
            Return New TermStr(str.Substring(0, pos).TrimEnd("@"c))
        End Get
    End Property

    ''' <summary>
    ''' The power written after the function name ("+1" when there is none).
    ''' </summary>
    Public ReadOnly Property power() As PowStr
        Get
            Dim start As Integer = powerPos()
            If start < 0 OrElse start >= str.Length OrElse str.Chars(start) <> "^"c Then Return New PowStr("+1")
            Dim close As Integer = matchingMark(start)
            Return New PowStr(str.Substring(start + 1, close - start - 1))
        End Get
    End Property

    ''' <summary>
    ''' The argument without its brackets.
    ''' </summary>
    Public ReadOnly Property inside() As ComplexPolyStr
        Get
            Dim withParen As String = insideWithParen
            If withParen.Length >= 2 Then Return New ComplexPolyStr(withParen.Substring(1, withParen.Length - 2))
            Return New ComplexPolyStr("")
        End Get
    End Property

    ''' <summary>
    ''' The argument with its brackets, e.g. "(x)". An argument written without brackets gets "(" and
    ''' ")".
    ''' </summary>
    Public ReadOnly Property insideWithParen() As String
        Get
            Dim start As Integer = argumentPos()
            If start < 0 Then Return ""
            If New MathChar(str.Chars(start)).isOpenParen Then
                Return str.Substring(start, matchingMark(start) - start + 1)
            End If
            Return "(" & str.Substring(start, groupEnd() - start) & ")"
        End Get
    End Property

    ''' <summary>
    ''' The bracket that opens the argument.
    ''' </summary>
    Public Shadows ReadOnly Property getOpenParen() As String
        Get
            Dim withParen As String = insideWithParen
            If withParen = "" Then Return MyBase.getOpenParen
            Return withParen.Substring(0, 1)
        End Get
    End Property

    ''' <summary>
    ''' The bracket that closes the argument.
    ''' </summary>
    Public Shadows ReadOnly Property getCloseParen() As String
        Get
            Dim withParen As String = insideWithParen
            If withParen = "" Then Return MyBase.getCloseParen
            Return withParen.Substring(withParen.Length - 1)
        End Get
    End Property

    ''' <summary>
    ''' The single term of the argument (see hasSingleInside).
    ''' </summary>
    Public ReadOnly Property singleInsideExpr() As ComplexExprStr
        Get
            Return inside.getExpr(0)
        End Get
    End Property

    ''' <summary>
    ''' The quotient identity of the function in terms of sine and cosine, e.g.
    ''' "@tan(x)&amp;=@sin(x)&amp;/@cos(x)&amp;".
    ''' </summary>
    Public ReadOnly Property definition() As String
        Get
            Dim arg As String = insideWithParen
            Dim result As String = "@" & type & arg & "&="
            Select Case type
                Case "tan" : Return result & "@sin" & arg & "&/@cos" & arg & "&"
                Case "cot" : Return result & "@cos" & arg & "&/@sin" & arg & "&"
                Case "sec" : Return result & "1/@cos" & arg & "&"
                Case "csc" : Return result & "1/@sin" & arg & "&"
                Case "sin" : Return result & "1/@csc" & arg & "&"
                Case "cos" : Return result & "1/@sec" & arg & "&"
            End Select
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' The code of the function that undoes this one ("asi" gives "sin").
    ''' </summary>
    Public ReadOnly Property getInvTerm() As String
        Get
            Return arcType()
        End Get
    End Property

    ''' <summary>
    ''' The code of the inverse function ("sin" gives "asi", "asi" gives "sin"); "" when there is
    ''' none among the codes.
    ''' </summary>
    Public Function arcType() As String
        Dim i As Integer = Array.IndexOf(codes, type)
        If i < 0 Then Return ""
        Return inverses(i)
    End Function

    ''' <summary>
    ''' True when the argument is one term.
    ''' </summary>
    Public Function hasSingleInside() As Boolean
        Return inside.numberOfTerms = 1
    End Function

    ''' <summary>
    ''' The term written as 1 over its reciprocal function (sec becomes 1/cos), with the same
    ''' coefficient, power and argument.
    ''' </summary>
    Public Overloads Function invert() As String
        Dim i As Integer = Array.IndexOf(codes, type)
        If i < 0 OrElse reciprocals(i) = "" Then Return str
        Dim front As String = frontTerm.str
        If front = "" Or front = "+" Or front = "-" Then front &= "1"
        Dim powerPart As String = ""
        If power.isNotOne Then powerPart = "^" & power.str & "^"
        Return New MathString(front).addplus & "/@" & reciprocals(i) & powerPart & insideWithParen & "&"
    End Function

    ''' <summary>
    ''' True for any inverse function.
    ''' </summary>
    Public Function isArc() As Boolean
        Return Array.IndexOf(New String() {"asi", "aco", "ata", "act", "ase", "acs"}, type) >= 0
    End Function

    Public Function isSin() As Boolean
        Return type = "sin"
    End Function

    Public Function isCos() As Boolean
        Return type = "cos"
    End Function

    Public Function isTan() As Boolean
        Return type = "tan"
    End Function

    Public Function isCot() As Boolean
        Return type = "cot"
    End Function

    Public Function isSec() As Boolean
        Return type = "sec"
    End Function

    Public Function isCsc() As Boolean
        Return type = "csc"
    End Function

    Public Function isArcSin() As Boolean
        Return type = "asi"
    End Function

    Public Function isArcCos() As Boolean
        Return type = "aco"
    End Function

    Public Function isArcTan() As Boolean
        Return type = "ata"
    End Function

    Public Function isArcCot() As Boolean
        Return type = "act"
    End Function

    Public Function isArcSec() As Boolean
        Return type = "ase"
    End Function

    Public Function isArcCsc() As Boolean
        Return type = "acs"
    End Function

    Public Function isSinh() As Boolean
        Return type = "sih"
    End Function

    Public Function isCosh() As Boolean
        Return type = "coh"
    End Function

    Public Function isTanh() As Boolean
        Return type = "tah"
    End Function

    Public Function isCoth() As Boolean
        Return type = "cth"
    End Function

    Public Function isSech() As Boolean
        Return type = "seh"
    End Function

    Public Function isCsch() As Boolean
        Return type = "csh"
    End Function

    Public Function isCis() As Boolean
        Return type = "cis"
    End Function

    ''' <summary>
    ''' Position of the function code: right after the first "@", or at the start of a bare name
    ''' (after a leading sign); -1 when the text holds no function code there.
    ''' </summary>
    Private Function codePos() As Integer
        Dim pos As Integer = str.IndexOf("@") + 1
        If pos = 0 Then
            Do While pos < str.Length AndAlso (str.Chars(pos) = "+"c Or str.Chars(pos) = "-"c)
                pos += 1
            Loop
        End If
        If pos + 3 > str.Length OrElse Array.IndexOf(codes, str.Substring(pos, 3)) < 0 Then Return -1
        Return pos
    End Function

    ''' <summary>
    ''' Position right after the code and a log base: where a power "^...^" would start.
    ''' </summary>
    Private Function powerPos() As Integer
        Dim pos As Integer = codePos()
        If pos < 0 Then Return -1
        pos += 3
        If pos < str.Length AndAlso str.Chars(pos) = ChrW(2) Then
            Dim closeBase As Integer = str.IndexOf(ChrW(3), pos)
            If closeBase > pos Then pos = closeBase + 1
        End If
        Return pos
    End Function

    ''' <summary>
    ''' Position where the argument starts (after the power), -1 when there is none.
    ''' </summary>
    Private Function argumentPos() As Integer
        Dim pos As Integer = powerPos()
        If pos < 0 Or pos >= str.Length Then Return -1
        If str.Chars(pos) = "^"c Then pos = matchingMark(pos) + 1
        If pos >= str.Length OrElse str.Chars(pos) = "&"c Then Return -1
        Return pos
    End Function

    ''' <summary>
    ''' Position of the "&amp;" that closes the function group, or the end of the text.
    ''' </summary>
    Private Function groupEnd() As Integer
        Dim depth As Integer
        For i As Integer = codePos() To str.Length - 1
            If str.Chars(i) = "@"c Then
                depth += 1
            ElseIf str.Chars(i) = "&"c Then
                If depth = 0 Then Return i
                depth -= 1
            End If
        Next
        Return str.Length
    End Function

    ''' <summary>
    ''' Position of the mark that closes the bracket or caret at pos, at the same bracket depth;
    ''' the end of the text when it is missing.
    ''' </summary>
    Private Function matchingMark(ByVal pos As Integer) As Integer
        Dim opening As New MathChar(str.Chars(pos))
        Dim depth As Integer
        For i As Integer = pos + 1 To str.Length - 1
            Dim ch As New MathChar(str.Chars(i))
            If opening.isOpenParen Then
                If ch.isOpenParen Then
                    depth += 1
                ElseIf ch.isCloseParen Then
                    If depth = 0 Then Return i
                    depth -= 1
                End If
            Else
                If ch.isOpenParen Then
                    depth += 1
                ElseIf ch.isCloseParen Then
                    depth -= 1
                ElseIf ch.isExponent And depth = 0 Then
                    Return i
                End If
            End If
        Next
        Return str.Length - 1
    End Function

    Public Sub New(ByVal inTxt As String)
        MyBase.New(inTxt)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

End Class
