''' <summary>
''' One factor as ComplexFactorStr.getFactors splits it: a bracket group "(x+1)", a root
''' "~;2;(x)~", an absolute value "|x-3|" or a function group "@sin(x)&amp;", with its own power
''' "^2^" if any.
''' </summary>
''' <remarks>
''' The text is read as beforeParen + getOpenParenType + insideParen + getCloseParenType +
''' afterParen, where afterParen holds the closing mark of a root or function group and the power.
''' For a root the brackets are those around the radicand ("~;2;" + "(" + "x" + ")" + "~"), for a
''' function group those around the argument ("@sin" + "(" + "x" + ")" + "&amp;"), for an absolute
''' value the bars. Text without any group is its own inside.
''' </remarks>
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
    ''' The parts of the factor text, as readFactor finds them.
    ''' </summary>
    Private Class FactorParts
        Public kind As factorType = factorType.parenFactor
        Public isGroup As Boolean
        Public before As String = ""
        Public open As String = ""
        Public inside As String = ""
        Public close As String = ""
        Public after As String = ""
        ''' <summary>The text between the carets of the power, Nothing when none is written.</summary>
        Public power As String
        ''' <summary>Position of the power's first caret in the text, -1 when there is none.</summary>
        Public powerAt As Integer = -1
    End Class

    ''' <summary>
    ''' The contents between the factor's brackets, without them and without the power ("(x+1)^2^" gives "x+1").
    ''' </summary>
    Public ReadOnly Property insideParen() As PolyStr
        Get
            Return New PolyStr(readFactor().inside)
        End Get
    End Property

    ''' <summary>
    ''' The exponent after the factor's closing mark; "+1" when there is none.
    ''' </summary>
    Public ReadOnly Property power() As PowStr
        Get
            Dim parts As FactorParts = readFactor()
            If parts.power Is Nothing OrElse parts.power = "" Then Return New PowStr("+1")
            ' An unsigned power gets its sign, as everywhere else in the notation ("^2^" is "+2").
            Dim first As New MathChar(parts.power.Chars(0))
            If first.isOperator Or first.isOpenParen Then Return New PowStr(parts.power)
            Return New PowStr("+" & parts.power)
        End Get
    End Property

    ''' <summary>
    ''' The factor without its power, brackets included.
    ''' </summary>
    Public ReadOnly Property factorStr() As String
        Get
            Dim parts As FactorParts = readFactor()
            If parts.powerAt < 0 Then Return str
            Return str.Remove(parts.powerAt, parts.power.Length + 2)
        End Get
    End Property

    ''' <summary>
    ''' The power written back with carets ("^+2^"), "" when the power is 1.
    ''' </summary>
    Public ReadOnly Property formattedPower() As String
        Get
            Dim pow As PowStr = power
            If Not pow.isNotOne Then Return ""
            Return "^" & pow.str & "^"
        End Get
    End Property

    ''' <summary>
    ''' Text of the factor before its opening bracket (e.g. "@sin"; "" for a plain group).
    ''' </summary>
    Public ReadOnly Property beforeParen() As String
        Get
            Return readFactor().before
        End Get
    End Property

    ''' <summary>
    ''' Text after the closing bracket (power and/or closing "&amp;").
    ''' </summary>
    Public ReadOnly Property afterParen() As String
        Get
            Return readFactor().after
        End Get
    End Property

    ''' <summary>
    ''' The opening bracket the factor uses ("(" or "[").
    ''' </summary>
    Public ReadOnly Property getOpenParenType() As String
        Get
            Return readFactor().open
        End Get
    End Property

    ''' <summary>
    ''' The matching closing bracket (")" or "]").
    ''' </summary>
    Public ReadOnly Property getCloseParenType() As String
        Get
            Return readFactor().close
        End Get
    End Property

    ''' <summary>
    ''' True when the factor's power is a fraction.
    ''' </summary>
    Public Function hasFracExp() As Boolean
        Return power.hasFracExp
    End Function

    ''' <summary>
    ''' True when the factor is an absolute value "|...|".
    ''' </summary>
    Public Function isAbsFactor() As Boolean
        Dim parts As FactorParts = readFactor()
        Return parts.isGroup And parts.kind = factorType.absFactor
    End Function

    ''' <summary>
    ''' True when the factor is a log group.
    ''' </summary>
    Public Function isLogFactor() As Boolean
        Dim code As String = specialType()
        Return code = "log" Or code = "ln"
    End Function

    ''' <summary>
    ''' True when the factor is a radical "~...~".
    ''' </summary>
    Public Function isRootFactor() As Boolean
        Dim parts As FactorParts = readFactor()
        Return parts.isGroup And parts.kind = factorType.rootFactor
    End Function

    ''' <summary>
    ''' True when the factor is an "@...&amp;" function group (trig, log, inverse trig).
    ''' </summary>
    Public Function isSpecialFactor() As Boolean
        Dim parts As FactorParts = readFactor()
        Return parts.isGroup And parts.kind = factorType.specialFactor
    End Function

    ''' <summary>
    ''' True when the factor is a trig function group.
    ''' </summary>
    Public Function isTrigFactor() As Boolean
        Dim code As String = specialType()
        Return code <> "" And code <> "log" And code <> "ln"
    End Function

    ''' <summary>
    ''' The function code of a function group ("sin", "log", "asi" ...), "" for any other factor.
    ''' </summary>
    Private Function specialType() As String
        If Not isSpecialFactor() Then Return ""
        Dim before As String = readFactor().before
        Dim at As Integer = before.IndexOf("@")
        Dim code As String = ""
        For p As Integer = at + 1 To before.Length - 1
            If Not Char.IsLetter(before.Chars(p)) Then Exit For
            code &= before.Chars(p)
        Next
        Return code
    End Function

    ''' <summary>
    ''' Splits the factor text at its first group (a bracket, "@", "~" or "|" outside any exponent).
    ''' </summary>
    Private Function readFactor() As FactorParts
        Dim txt As String = str
        Dim parts As New FactorParts
        Dim groupAt As Integer = -1
        Dim p As Integer
        Do While p < txt.Length
            Dim c As New MathChar(txt.Chars(p))
            If c.isOpenParen Or c.isOpenSpecial Or c.isRoot Or c.isAbs Then
                groupAt = p
                Exit Do
            ElseIf c.isExponent Then
                p = closingMark(txt, p)
            End If
            p += 1
        Loop

        Dim groupEnd As Integer ' position of the group's last character
        If groupAt < 0 Then
            ' No group: the text before any power is the inside.
            groupEnd = txt.Length - 1
            parts.inside = txt
            Dim caretAt As Integer = txt.IndexOf("^")
            If caretAt >= 0 Then
                parts.inside = txt.Substring(0, caretAt)
                groupEnd = caretAt - 1
            End If
        Else
            parts.isGroup = True
            groupEnd = closingMark(txt, groupAt)
            Dim prefix As String = txt.Substring(0, groupAt)
            Dim mark As New MathChar(txt.Chars(groupAt))
            If mark.isOpenParen Then
                parts.kind = factorType.parenFactor
                parts.before = prefix
                parts.open = mark.str
                parts.inside = between(txt, groupAt, groupEnd)
                parts.close = closeText(txt, groupEnd)
            ElseIf mark.isAbs Then
                parts.kind = factorType.absFactor
                parts.before = prefix
                parts.open = "|"
                parts.inside = between(txt, groupAt, groupEnd)
                parts.close = closeText(txt, groupEnd)
            ElseIf mark.isRoot Then
                ' "~;index;(radicand)~": the brackets around the radicand are the factor's brackets.
                parts.kind = factorType.rootFactor
                Dim radicandAt As Integer = groupAt + 1
                If radicandAt < txt.Length AndAlso txt.Chars(radicandAt) = ";"c Then
                    Dim secondMark As Integer = txt.IndexOf(";"c, radicandAt + 1)
                    If secondMark > 0 And secondMark < groupEnd Then radicandAt = secondMark + 1
                End If
                parts.before = txt.Substring(0, radicandAt)
                Dim radicandEnd As Integer = -1
                If radicandAt < groupEnd AndAlso New MathChar(txt.Chars(radicandAt)).isOpenParen Then radicandEnd = closingMark(txt, radicandAt)
                If radicandEnd = groupEnd - 1 Then
                    parts.open = txt.Chars(radicandAt)
                    parts.inside = between(txt, radicandAt, radicandEnd)
                    parts.close = txt.Chars(radicandEnd)
                    parts.after = "~"
                Else
                    parts.inside = between(txt, radicandAt - 1, groupEnd)
                    parts.after = closeText(txt, groupEnd)
                End If
            Else
                ' "@code[base][^power^](argument)&": the brackets around the argument.
                parts.kind = factorType.specialFactor
                Dim argAt As Integer = -1
                Dim q As Integer = groupAt + 1
                Do While q < groupEnd
                    Dim ch As Char = txt.Chars(q)
                    If ch = "^"c Then
                        q = closingMark(txt, q)
                    ElseIf ch = ChrW(2) Then
                        Dim baseEnd As Integer = txt.IndexOf(ChrW(3), q)
                        If baseEnd > q Then q = baseEnd
                    ElseIf New MathChar(ch).isOpenParen Then
                        argAt = q
                        Exit Do
                    End If
                    q += 1
                Loop
                If argAt < 0 Then
                    parts.before = txt.Substring(0, groupEnd)
                    parts.after = closeText(txt, groupEnd)
                Else
                    Dim argEnd As Integer = Math.Min(closingMark(txt, argAt), groupEnd)
                    parts.before = txt.Substring(0, argAt)
                    parts.open = txt.Chars(argAt)
                    parts.inside = between(txt, argAt, argEnd)
                    parts.close = closeText(txt, argEnd)
                    Dim groupLast As Integer = Math.Min(groupEnd, txt.Length - 1)
                    If argEnd < groupLast Then parts.after = txt.Substring(argEnd + 1, groupLast - argEnd)
                End If
            End If
        End If

        ' The power written right after the group, then whatever follows.
        Dim restAt As Integer = groupEnd + 1
        If restAt < txt.Length AndAlso txt.Chars(restAt) = "^"c Then
            Dim powerEnd As Integer = closingMark(txt, restAt)
            parts.powerAt = restAt
            parts.power = between(txt, restAt, powerEnd)
            If powerEnd >= txt.Length Then parts.powerAt = -1
        End If
        If restAt < txt.Length And (parts.isGroup Or parts.powerAt >= 0) Then parts.after &= txt.Substring(restAt)
        Return parts
    End Function

    ''' <summary>
    ''' The text strictly between the marks at openAt and closeAt ("" when there is none).
    ''' </summary>
    Private Shared Function between(ByVal txt As String, ByVal openAt As Integer, ByVal closeAt As Integer) As String
        If closeAt > txt.Length - 1 Then closeAt = txt.Length
        If closeAt - openAt - 1 <= 0 Then Return ""
        Return txt.Substring(openAt + 1, closeAt - openAt - 1)
    End Function

    ''' <summary>
    ''' The closing mark at pos, "" when the text ended before it.
    ''' </summary>
    Private Shared Function closeText(ByVal txt As String, ByVal pos As Integer) As String
        If pos < txt.Length Then Return txt.Chars(pos)
        Return ""
    End Function

    ''' <summary>
    ''' Position of the mark that closes the one at pos: the matching bracket, the "&amp;" of a
    ''' function group, or the next "^", "~" or "|" at the same bracket and function-group depth.
    ''' Past the end (txt.Length) when the text ends first.
    ''' </summary>
    Friend Shared Function closingMark(ByVal txt As String, ByVal pos As Integer) As Integer
        Dim open As Char = txt.Chars(pos)
        Dim depth, specials As Integer
        For i As Integer = pos + 1 To txt.Length - 1
            Dim c As New MathChar(txt.Chars(i))
            If open = "("c Or open = "["c Then
                If c.isOpenParen Then
                    depth += 1
                ElseIf c.isCloseParen Then
                    If depth = 0 Then Return i
                    depth -= 1
                End If
            ElseIf open = "@"c Then
                If c.isOpenSpecial Then
                    specials += 1
                ElseIf c.isCloseSpecial Then
                    If specials = 0 Then Return i
                    specials -= 1
                End If
            Else
                If c.str = open And depth = 0 And specials = 0 Then Return i
                If c.isOpenParen Then
                    depth += 1
                ElseIf c.isCloseParen Then
                    depth -= 1
                ElseIf c.isOpenSpecial Then
                    specials += 1
                ElseIf c.isCloseSpecial Then
                    specials -= 1
                End If
            End If
        Next
        Return txt.Length
    End Function

    Public Sub New(ByVal txt As String)
        MyBase.New(txt)
    End Sub

End Class
