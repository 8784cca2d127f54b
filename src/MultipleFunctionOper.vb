''' <summary>
''' Operations on several functions: their sum, difference, product, quotient and composition.
''' </summary>
Public Class MultipleFunctionOper
    Private _problemText As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problemText = problemText
        probInfo = pInfo
    End Sub

    ''' <summary>
    ''' Each operation entry, e.g. (f+g)(x), (f*g)(2), f(g(x)) or (fog)(x), is written with the
    ''' definitions of the functions and simplified.
    ''' </summary>
    Public Function solve() As StepHolder
        Dim answer As New StepHolder
        ' defs maps each function name to its right side, always starting with a sign, and vars
        ' maps the same name to that function's variable; both are keyed by FunctionStr.funcName,
        ' so a later definition of a name replaces an earlier one.
        Dim defs As New Hashtable, vars As New Hashtable
        Dim ops As New ArrayList
        For Each eq As EquationStr In New EquationSystemStr(_problemText).getAllEq
            Dim left As String = New MathString(eq.leftSide.str).replaceFrontPlus
            ' A line counts as a definition only when it has an equal sign and its left side,
            ' front plus removed, is wrapped in <O>...<o>; every other non-empty line is kept as
            ' an operation entry to work out afterwards.
            If eq.equal = "=" And left.StartsWith("<O>") And left.EndsWith("<o>") Then
                Dim f As New FunctionStr(eq.str)
                Dim r As String = f.rightSide.str
                If Not r.StartsWith("+") And Not r.StartsWith("-") Then r = "+" & r
                defs(f.funcName) = r
                vars(f.funcName) = f.var
            ElseIf eq.str <> "" Then
                ops.Add(eq.str)
            End If
        Next
        ' With no definitions there is nothing to substitute, so the result is an empty
        ' StepHolder.
        If defs.Count = 0 Then Return answer
        For Each op As String In ops
            Dim shown As String = New MathString(op).replaceFrontPlus
            ' The entries as typed: a run "fog" (FixInput writes <O>fogmode,fog<o>) or "f-g", "fg",
            ' "f/g" are taken at the first function's variable.
            Dim entry As String = shown
            ' Hashtable key order is not insertion order, so the first key is arbitrary; a
            ' function named f, when defined, fixes the variable used for bare entries.
            Dim firstVar As String = CStr(vars(New ArrayList(defs.Keys).Item(0)))
            If defs.ContainsKey("f") Then firstVar = CStr(vars("f"))
            shown = shown.Replace("<O>+fogmode,", "<O>fogmode,")
            If shown.StartsWith("<O>fogmode,") And shown.EndsWith("<o>") Then
                entry = firstVar
                ' 11 is the length of "<O>fogmode," and 3 that of "<o>", so "<O>fogmode,fog<o>"
                ' yields "fog", split at o into {f, g}; building from the last name outward gives
                ' g(x) and then f(g(x)).
                Dim names() As String = shown.Substring(11, shown.Length - 14).Split("o"c)
                For i As Integer = names.Length - 1 To 0 Step -1
                    entry = names(i) & "(" & entry & ")"
                Next
                shown &= "(" & firstVar & ")"
            ElseIf shown.IndexOf("(") < 0 AndAlso shown.Trim("+"c, "-"c, "*"c, "/"c) <> "" AndAlso shown.Trim("+"c, "-"c, "*"c, "/"c, "f"c, "g"c, "h"c) = "" Then
                entry = "(" & If(shown.Length = 2, shown.Chars(0) & "*" & shown.Chars(1), shown) & ")(" & firstVar & ")"
                shown = "(" & shown & ")(" & firstVar & ")"
            End If
            Dim expr As String = expand(entry, defs, vars)
            If expr = "" Then Continue For
            Dim front As String = shown.Replace("(+", "(") & "="
            ' The shown entry, without any "(+", is the left side of both steps: first the
            ' substituted expression, then the simplification that EquationSystemOper.simplifyInto
            ' adds.
            answer.add(front & expr, "Replace each function with its definition in #" & front.TrimEnd("="c) & "#.", 1)
            EquationSystemOper.simplifyInto(answer, probInfo, front, expr, "Simplify #" & front.TrimEnd("="c) & "#.")
        Next
        Return answer
    End Function

    ''' <summary>
    ''' The text with every function use written out: name(arg) becomes (definition with arg for
    ''' the variable); (f op g)(arg) becomes (f(arg)) op (g(arg)); (fog)(arg) becomes f(g(arg)).
    ''' "" when a name is not defined.
    ''' </summary>
    Private Function expand(ByVal txt As String, ByVal defs As Hashtable, ByVal vars As Hashtable) As String
        ' (f op g)(arg)
        If txt.StartsWith("(") Then
            Dim close As Integer = matching(txt, 0)
            ' Only the shape "(inner)(arg)" qualifies: the bracket opened at 0 must close just
            ' before a second bracket that closes at the very end.
            If close > 0 And close + 1 < txt.Length AndAlso txt.Chars(close + 1) = "("c AndAlso matching(txt, close + 1) = txt.Length - 1 Then
                Dim inner As String = txt.Substring(1, close - 1)
                Dim arg As String = txt.Substring(close + 2, txt.Length - close - 3)
                Dim names As String = inner.TrimStart("+"c)
                For Each opChar As Char In New Char() {"+"c, "-"c, "*"c, "/"c, "o"c}
                    ' The search starts at 1 so a leading sign is not an operator; the first of +
                    ' - * / o that splits the names into two defined functions wins, e.g.
                    ' "(f*g)(2)" gives expand("f(2)") & "*" & expand("g(2)").
                    Dim pos As Integer = names.IndexOf(opChar, 1)
                    If pos > 0 AndAlso defs.ContainsKey(names.Substring(0, pos)) AndAlso defs.ContainsKey(names.Substring(pos + 1).TrimStart("+"c)) Then
                        Dim f1 As String = names.Substring(0, pos), f2 As String = names.Substring(pos + 1).TrimStart("+"c)
                        If opChar = "o"c Then Return expand(f1 & "(" & f2 & "(" & arg & "))", defs, vars)
                        Dim a As String = expand(f1 & "(" & arg & ")", defs, vars)
                        Dim b As String = expand(f2 & "(" & arg & ")", defs, vars)
                        If a = "" Or b = "" Then Return ""
                        Return a & opChar & b
                    End If
                Next
            End If
        End If
        ' name(arg)
        Dim open As Integer = txt.IndexOf("(")
        If open > 0 AndAlso matching(txt, open) = txt.Length - 1 Then
            Dim fname As String = txt.Substring(0, open).TrimStart("+"c)
            If defs.ContainsKey(fname) Then
                Dim arg As String = txt.Substring(open + 1, txt.Length - open - 2)
                Dim argExpr As String = arg
                If arg.IndexOf("(") > 0 Then argExpr = expand(arg, defs, vars)
                If argExpr = "" Then Return ""
                If Not argExpr.StartsWith("+") And Not argExpr.StartsWith("-") And Not argExpr.StartsWith("(") Then argExpr = "+" & argExpr
                Dim def As String = CStr(defs(fname))
                ' An argument equal to the function's own variable leaves the definition as it is;
                ' any other argument is substituted by ComplexPolyStr.evaluate.
                If New MathString(argExpr).replaceFrontPlus = CStr(vars(fname)) Then Return "(" & def & ")"
                Return "(" & New ComplexPolyStr(def).evaluate(CStr(vars(fname)), argExpr, False) & ")"
            End If
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Returns the index of the bracket that closes the one at open by counting depth, e.g. 4 for
    ''' open 0 in "(f+g)(x)", or -1 when the depth never returns to 0.
    ''' </summary>
    Friend Shared Function matching(ByVal txt As String, ByVal open As Integer) As Integer
        Dim depth As Integer = 0
        For i As Integer = open To txt.Length - 1
            If txt.Chars(i) = "("c Then depth += 1
            If txt.Chars(i) = ")"c Then
                depth -= 1
                If depth = 0 Then Return i
            End If
        Next
        Return -1
    End Function
End Class
