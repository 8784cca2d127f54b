''' <summary>
''' Swaps sub-expressions (absolute values, radicals, function applications, powered groups) for
''' fresh one-character placeholders, so that a simpler operator can work on the text. The caller
''' puts each placeholder back into its steps with replaceVarWithValue(name, replacer(name)).
''' </summary>
Public Class StepReplacer
    ''' <summary>
    ''' The placeholder names, in the order they were created.
    ''' </summary>
    Private _used As New ArrayList
    ''' <summary>
    ''' The original text of each placeholder, keyed by its name.
    ''' </summary>
    Private _values As New Hashtable
    ' The meanings of the constructor flags are not visible from the callers. p2 is True in trig
    ' contexts, p4 where trig placeholders are mapped back later, p1 for a second pass whose
    ' current text is p3.
    Private _p1 As Boolean
    Private _p2 As Boolean
    Private _p3 As String
    Private _p4 As Boolean
    Private _p5 As Boolean
    ''' <summary>
    ''' When set, trig functions are replaced without listing the replacement as a step.
    ''' </summary>
    Public noTrigSubVars As Boolean = False
    ''' <summary>
    ''' The placeholders that stand for trig functions (AlgStr.hasTrigSubVars) and for radicals
    ''' (AlgStr.hasRootSubVars). Other parts, and trig functions under noTrigSubVars, get those of
    ''' OTHER_SUB_VARS. They are control characters and signs, which no one types into a problem, and
    ''' MathChar.isVariable reads them as variables, as it does theta (ChrW(7)). The trig ones are
    ''' Chr(8) to Chr(13): SimpleExprOper.arrangeExprOnce puts them at the end of a term and
    ''' SimplePolyOper.arrangePoly leaves their polynomial in its order. The others are
    ''' characters whose codes (Asc, code page 1252, as arrangeExprOnce sorts) come after "z", so
    ''' that 5x with a radical stays written x first, and rise in the order they are handed out, so
    ''' that factors replaced in turn keep their order.
    ''' </summary>
    Public Const TRIG_SUB_VARS As String = ChrW(8) & ChrW(9) & ChrW(10) & ChrW(11) & ChrW(12) & ChrW(13)
    Public Const ROOT_SUB_VARS As String = ChrW(&H81) & ChrW(&H8D) & ChrW(&H8F)
    Public Const OTHER_SUB_VARS As String = ChrW(127) & ChrW(&H90) & ChrW(&H9D) & ChrW(&HA2) & ChrW(&HA3) & ChrW(&HA4) & ChrW(&HA5) & ChrW(&HA6) & ChrW(&HA7) & ChrW(&HA8) & ChrW(&HAC)
    Private Const TRIG_CODES As String = ",sin,cos,tan,cot,sec,csc,asi,aco,ata,act,ase,acs,sih,coh,tah,cth,seh,csh,cis,"
    ''' <summary>
    ''' Every text replaced so far and p3: their letters are not used as placeholders.
    ''' </summary>
    Private _exclude As String = ""

    Public Sub New(Optional ByVal p1 As Boolean = False, Optional ByVal p2 As Boolean = False, Optional ByVal p3 As String = "", Optional ByVal p4 As Boolean = False, Optional ByVal p5 As Boolean = False)
        _p1 = p1
        _p2 = p2
        _p3 = p3
        _p4 = p4
        _p5 = p5
    End Sub

    Public ReadOnly Property used() As ArrayList
        Get
            Return _used
        End Get
    End Property

    Public Function getUsed() As ArrayList
        Return _used
    End Function

    ''' <summary>
    ''' The original text that the placeholder name stands for.
    ''' </summary>
    Default Public ReadOnly Property item(ByVal name As String) As String
        Get
            Return CStr(_values(name))
        End Get
    End Property

    Public Function expression(ByVal name As String) As String
        Return item(name)
    End Function

    Public Function getValue(ByVal name As String) As String
        Return item(name)
    End Function

    ''' <summary>
    ''' The text of expr (any expression string class) with its special parts replaced by
    ''' placeholders; exactly expr.str when nothing is replaced.
    ''' </summary>
    Public Function replaceOutExpr(ByVal expr As Object) As String
        Return replaceOut(CStr(expr.str))
    End Function

    ''' <summary>
    ''' The whole equation text with its special parts replaced by placeholders.
    ''' </summary>
    Public Function replaceOutEq(ByVal eq As EquationStr) As String
        Return replaceOut(eq.str)
    End Function

    ''' <summary>
    ''' The factor with its special parts replaced; a result that carries a power is put in
    ''' parentheses, so that the caller can raise it to a further power.
    ''' </summary>
    Public Function replaceOutFactor(ByVal fact As ComplexFactorStr, ByVal flag As Boolean) As String
        Dim outStr As String = replaceOut(fact.str)
        If outStr <> fact.str And outStr.IndexOf("^") >= 0 Then outStr = "(" & outStr & ")"
        Return outStr
    End Function

    ''' <summary>
    ''' The first placeholder whose original text is a radical holding var.
    ''' </summary>
    Public Function getFirstRootval(ByVal var As String) As String
        For Each name As String In _used
            If item(name).StartsWith("~") And New ExprStr(item(name)).hasVarInRoot(var) Then Return name
        Next
        Return ""
    End Function

    ''' <summary>
    ''' txt with each function group "@...&amp;", radical "~...~" and absolute value "|...|" (and
    ''' with p1 each bracket group holding a variable other than the constants i and e, so
    ''' that a complex number such as (-2+4i) stays as it is) replaced by its placeholder. A trig function
    ''' leaves its power on the placeholder: "@sin^2^(x)&amp;" gives "P^2^" with P standing for
    ''' "@sin(x)&amp;", the form StepHolder.replaceVar puts back. With p2 or p4 only trig functions
    ''' are replaced. The same text always gets the same placeholder. A function group that is not
    ''' a trig function stays in an exponent, with its parts replaced, so that b to the power
    ''' log_b(u) can still be worked out.
    ''' </summary>
    Private Function replaceOut(ByVal txt As String) As String
        Dim outStr As New System.Text.StringBuilder
        Dim i, j As Integer
        Dim group, code, pow, name As String
        Dim inExp As Boolean
        _exclude &= txt & _p3
        i = 0
        While i < txt.Length
            name = ""
            pow = ""
            j = -1
            Select Case txt.Chars(i)
                Case "^"c
                    inExp = Not inExp
                Case "@"c
                    j = closeOf(txt, i)
                    group = txt.Substring(i, j - i + 1)
                    code = Mid(group, 2, 3)
                    If TRIG_CODES.IndexOf("," & code & ",") >= 0 Then
                        ' The power moves from the function to the placeholder.
                        If Mid(group, 5, 1) = "^" Then
                            Dim powEnd As Integer = group.IndexOf("^", 5)
                            pow = group.Substring(4, powEnd - 3)
                            group = "@" & code & group.Substring(powEnd + 1)
                        End If
                        If noTrigSubVars Then name = placeholder(group, OTHER_SUB_VARS) Else name = placeholder(group, TRIG_SUB_VARS)
                    ElseIf Not (_p2 Or _p4) And Not inExp Then
                        name = placeholder(group, OTHER_SUB_VARS)
                    End If
                Case "~"c, "|"c
                    If Not (_p2 Or _p4) Then
                        j = closeOf(txt, i)
                        group = txt.Substring(i, j - i + 1)
                        If txt.Chars(i) = "~"c Then name = placeholder(group, ROOT_SUB_VARS) Else name = placeholder(group, OTHER_SUB_VARS)
                    End If
                Case "("c, "["c
                    If _p1 And Not (_p2 Or _p4) Then
                        j = closeOf(txt, i)
                        group = txt.Substring(i, j - i + 1)
                        If New MathString(group).hasVariableNoConst Then name = placeholder(group, OTHER_SUB_VARS)
                    End If
            End Select
            If name <> "" Then
                outStr.Append(name).Append(pow)
                i = j + 1
            Else
                outStr.Append(txt.Chars(i))
                i += 1
            End If
        End While
        Return outStr.ToString
    End Function

    ''' <summary>
    ''' The index of the mark that closes the group opened at start: the matching "&amp;" for "@",
    ''' the matching bracket, or the next "~" or "|" outside brackets. The last index when the
    ''' group is not closed.
    ''' </summary>
    Private Function closeOf(ByVal txt As String, ByVal start As Integer) As Integer
        Dim depth As Integer = 0
        Dim open As Char = txt.Chars(start)
        For k As Integer = start + 1 To txt.Length - 1
            Dim c As Char = txt.Chars(k)
            If open = "@"c Then
                If c = "@"c Then depth += 1
                If c = "&"c Then
                    If depth = 0 Then Return k
                    depth -= 1
                End If
            Else
                If (c = ")"c Or c = "]"c) And depth = 0 And (open = "("c Or open = "["c) Then Return k
                If c = "("c Or c = "["c Then depth += 1
                If c = ")"c Or c = "]"c Then depth -= 1
                If c = open And depth = 0 And (open = "~"c Or open = "|"c) Then Return k
            End If
        Next
        Return txt.Length - 1
    End Function

    ''' <summary>
    ''' The placeholder for group: the one it already has, or the first character of letters that
    ''' occurs neither in the text, nor in p3, nor among the placeholders; "" when none is left.
    ''' </summary>
    Private Function placeholder(ByVal group As String, ByVal letters As String) As String
        For Each name As String In _used
            If item(name) = group Then Return name
        Next
        For Each c As Char In letters
            If _exclude.IndexOf(c) < 0 And Not _used.Contains(CStr(c)) Then
                _used.Add(CStr(c))
                _values(CStr(c)) = group
                Return CStr(c)
            End If
        Next
        Return ""
    End Function
End Class
