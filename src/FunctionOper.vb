''' <summary>
''' Operations on one function f(x)=..., whose left side carries <O>f,x<o> tags.
''' </summary>
Public Class FunctionOper
    Private _problemText As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problemText = problemText
        probInfo = pInfo
    End Sub

#Region " Reading the function "

    ''' <summary>
    ''' The function entry of the input (other entries such as x=2 may follow it).
    ''' </summary>
    Private ReadOnly Property func() As FunctionStr
        Get
            ' Re-parses _problemText on every read, so once solve rewrites the function text,
            ' later operations see the simplified form. The first equation whose left side holds
            ' an <O> tag is the function, so extra entries such as x=2 may come before or after
            ' it.
            For Each eq As EquationStr In New EquationSystemStr(_problemText).getAllEq
                If eq.leftSide.str.IndexOf("<O>") >= 0 Then Return New FunctionStr(eq.str)
            Next
            ' Fallback when no equation has an <O> tag: the first equation of the system is taken
            ' as the function.
            Return New FunctionStr(New EquationSystemStr(_problemText).item(0).str)
        End Get
    End Property

    Private ReadOnly Property name() As String
        Get
            Dim n As String = func.funcName
            ' An unnamed function, or one written as y=..., is shown as f, so steps read f(x)
            ' rather than y(x).
            If n = "" Or n = "y" Then n = "f"
            Return n
        End Get
    End Property

    Private ReadOnly Property var() As String
        Get
            Dim v As String = func.var
            ' With no variable in the function tag, x is assumed for all substitutions,
            ' derivatives and graph strings.
            If v = "" Then v = "x"
            Return v
        End Get
    End Property

    Private ReadOnly Property right() As String
        Get
            Dim r As String = func.rightSide.str
            ' Puts an explicit leading "+" on an unsigned right side, e.g. "3x" becomes "+3x".
            ' Equations such as "+y=" & right and right & "=+0" are built by joining strings, and
            ' they rely on every side starting with a sign.
            If r <> "" And Not r.StartsWith("+") And Not r.StartsWith("-") Then r = "+" & r
            Return r
        End Get
    End Property

    ''' <summary>
    ''' The function name applied to arg as a display tag, e.g. "&lt;O&gt;f,x&lt;o&gt;".
    ''' </summary>
    Private Function fOf(ByVal arg As String, Optional ByVal fName As String = "") As String
        ' fName lets a caller show a derived name such as f' or f^-1^ while keeping the same tag
        ' layout.
        If fName = "" Then fName = name
        Return "<O>" & fName & "," & New MathString(arg).replaceFrontPlus & "<o>"
    End Function

    ''' <summary>
    ''' The values given with the function (x=2, h=0.1, ...).
    ''' </summary>
    Private Function givenValues() As Hashtable
        Dim vals As New Hashtable
        For Each eq As EquationStr In New EquationSystemStr(_problemText).getAllEq
            ' Keeps only plain assignments: not the function itself, an "=" sign, one non-constant
            ' variable on the left and no variable on the right. So "x=2" and "h=0.1" qualify,
            ' while "y=2x" does not.
            If eq.leftSide.str.IndexOf("<O>") < 0 And eq.equal = "=" And eq.leftSide.varListNoConstants.Count = 1 And Not eq.rightSide.hasVariableNoConst Then
                ' Keyed by the left side's text, so a repeated name such as two x= entries keeps
                ' only the later value.
                vals(New MathString(eq.leftSide.str).replaceFrontPlus) = eq.rightSide.str
            End If
        Next
        Return vals
    End Function

    Private Function fValue(ByVal x As Double) As Double
        ' The double is written in round-trip, culture-invariant form, so no precision is lost and
        ' the decimal point is always "." when substituted. Callers treat a NaN result as
        ' "undefined at x".
        Return EquationSystemOper.numValue(New ComplexPolyStr(right).evaluate(var, x.ToString("R", Globalization.CultureInfo.InvariantCulture), False))
    End Function

    ''' <summary>
    ''' Evaluates the expression at value: the substitution, then its simplification, each step
    ''' written as front &amp; step. Returns the value.
    ''' </summary>
    Private Function evaluateInto(ByVal answer As StepHolder, ByVal expr As String, ByVal value As String, ByVal front As String, ByVal expl As String) As String
        ' The substitution and its simplification happen in two stages. That way the student sees
        ' the raw substituted expression before it is simplified.
        Dim subst As StepHolder = New PolyOper(expr, probInfo).evaluate(New MathString(expr), var, value)
        ' If PolyOper gives no step, the unchanged expression is used, so simplifyInto always
        ' receives something to work on.
        Dim substituted As String = If(subst.last <> "", subst.last, expr)
        answer.add(front & substituted, "Replace #" & var & "# with #" & New MathString(value).replaceFrontPlus & "# in #" & New MathString(expr).replaceFrontPlus & "#.", 2)
        ' The returned string is the simplified value. Callers use it to build later steps, points
        ' and graph labels.
        Return EquationSystemOper.simplifyInto(answer, probInfo, front, substituted, expl)
    End Function

    ''' <summary>
    ''' The coefficients a0..an of the polynomial function (Nothing when it is none), found from
    ''' its values at 0..n and checked at another point.
    ''' </summary>
    Private Function polyCoefficients() As Double()
        ' Tries degrees 1 to 8 in turn and stops at the first degree that fits. A constant still
        ' comes out of the n=1 pass with a zero x coefficient, which the trimming below removes.
        For n As Integer = 1 To 8
            ' An augmented (n+1)×(n+2) matrix: row i holds the powers of i, and its last column
            ' holds f(i).
            Dim m(n, n + 1) As Double
            For i As Integer = 0 To n
                For j As Integer = 0 To n
                    ' Math.Pow(0,0) is 1, so row 0 is [1,0,...,0] and the constant term comes
                    ' straight from f(0).
                    m(i, j) = Math.Pow(i, j)
                Next
                m(i, n + 1) = fValue(i)
                ' Undefined at one of the sample points means the function is not a polynomial, so
                ' no coefficients are returned.
                If Double.IsNaN(m(i, n + 1)) Then Return Nothing
            Next
            ' Gauss-Jordan elimination. Each pivot row is scaled to 1 and the pivot column is
            ' cleared from all other rows, which leaves the coefficients a0..an in the last
            ' column.
            For c As Integer = 0 To n
                Dim p As Double = m(c, c)
                For j As Integer = 0 To n + 1
                    m(c, j) /= p
                Next
                For r As Integer = 0 To n
                    If r <> c Then
                        Dim f As Double = m(r, c)
                        For j As Integer = 0 To n + 1
                            m(r, j) -= f * m(c, j)
                        Next
                    End If
                Next
            Next
            Dim coef(n) As Double
            For i As Integer = 0 To n
                ' Rounding to 8 places absorbs floating-point noise, so that the zero check on
                ' leading coefficients works.
                coef(i) = Math.Round(m(i, n + 1), 8)
            Next
            Dim test As Double = 0
            ' Horner evaluation at 2.5, a point not used in the fit. For f=x²+1, the n=1 fit gives
            ' 1+x, whose value 3.5 fails against f(2.5)=7.25. The n=2 fit gives {1,0,1}, whose
            ' value 7.25 matches, so that fit is accepted.
            For i As Integer = n To 0 Step -1
                test = test * 2.5 + coef(i)
            Next
            ' The tolerance is relative once |test| exceeds 1 and absolute below that.
            If Math.Abs(test - fValue(2.5)) < 0.000001 * Math.Max(1, Math.Abs(test)) Then
                Dim deg As Integer = n
                ' Drops zero leading coefficients, so the array length is the true degree plus
                ' one. minMaxOfQuadratic, bounds and rationalRoots depend on this.
                Do While deg > 0 AndAlso coef(deg) = 0
                    deg -= 1
                Loop
                ReDim Preserve coef(deg)
                Return coef
            End If
        Next
        Return Nothing
    End Function

#End Region

    ''' <summary>
    ''' Simplifies the function's expression; the simplified function is kept for the next
    ''' operation.
    ''' </summary>
    Public Function solve(Optional ByVal flag As Boolean = False) As StepHolder
        Dim answer As New StepHolder
        ' An empty right side yields an empty holder instead of steps.
        If right = "" Then Return answer
        Dim front As String = fOf(var) & "="
        ' front stays in place on each step, so every simplification line reads f(x)=....
        Dim simp As String = EquationSystemOper.simplifyInto(answer, probInfo, front, right, "Simplify the function #" & New MathString(func.str).replaceFrontPlus & "#.")
        ' func.str is read before _problemText changes, and the text is only rewritten when
        ' simplification actually added steps. After this, every property that reads func returns
        ' the simplified function.
        If answer.last <> "" Then _problemText = _problemText.Replace(func.str, front & simp)
        ' graphInput starts with "y=" and the function text. Other methods add extra items after
        ' "_", such as a point or a second curve.
        answer.graphInput = "y=" & New MathString(simp).replaceFrontPlus
        answer.graphExpl = "The graph of the function #" & New MathString(front & simp).replaceFrontPlus & "#."
        Return answer
    End Function

    ''' <summary>
    ''' Evaluates the function at value, the value of its variable.
    ''' </summary>
    Public Function evaluate(ByVal value As String, ByVal ptProb As Boolean) As StepHolder
        Dim answer As New StepHolder
        ' A missing value is reported as a step instead of an error, so the caller still gets
        ' something to show.
        If value Is Nothing OrElse value = "" Then
            answer.add("No value was given for #" & var & "#.", "To evaluate the function, give a value for #" & var & "#, e.g. #" & var & "=2#.", 1)
            Return answer
        End If
        Dim front As String = fOf(value) & "="
        Dim result As String = evaluateInto(answer, right, value, front, "Evaluate the function at #" & var & "=" & New MathString(value).replaceFrontPlus & "#.")
        ' Adds a closing line only when the last step does not already end in the result, so the
        ' final value is not shown twice.
        If answer.last = "" OrElse New EquationStr(answer.last).rightSide.str <> result Then answer.add(front & result, "The value of the function at #" & var & "=" & New MathString(value).replaceFrontPlus & "#.", 1)
        ' When ptProb is set, no graph is attached here; otherwise the plotted curve gets the
        ' evaluated point.
        If Not ptProb Then
            answer.graphInput = "y=" & New MathString(right).replaceFrontPlus & "_(" & New MathString(value).replaceFrontPlus & "," & New MathString(result).replaceFrontPlus & ")"
            answer.graphExpl = "The function at the point #(" & New MathString(value).replaceFrontPlus & "," & New MathString(result).replaceFrontPlus & ")#."
        End If
        Return answer
    End Function

    Public Function domain() As StepHolder
        Dim answer As New StepHolder
        ' The long list of False flags passes straight through to ComplexPolyOper; the domain
        ' comes entirely from its findDomain.
        answer.merge(New ComplexPolyOper(right, probInfo, False, False, False, False, False, False, False, False, False, False, False).findDomain)
        Return answer
    End Function

    Public Function range() As StepHolder
        Dim answer As New StepHolder
        ' The function's variable is renamed to x, and the range is found from the equation
        ' y=right solved in y.
        answer.merge(New EquationOper("+y=" & right.Replace(var, "x"), probInfo, "y", False, False, False, False, False, False).range)
        Return answer
    End Function

    ''' <summary>
    ''' Replace f(x) with y, interchange x and y, solve for y and write the result as f^-1(x).
    ''' </summary>
    Public Function inverse() As StepHolder
        Dim answer As New StepHolder
        If right = "" Then Return answer
        answer.add("+y=" & right, "Replace #" & New MathString(fOf(var)).replaceFrontPlus & "# with #y#.", 2)
        ' Substitutes "+y" for the variable and then removes the brackets the substitution adds.
        ' For right "+2x+1" this gives "+x=" followed by the right side in y.
        Dim swapped As String = "+" & var & "=" & New ComplexPolyStr(right).evaluate(var, "+y", False).Replace("(+y)", "y")
        answer.add(swapped, "Interchange the variables: replace every #" & var & "# with #y# and #y# with #" & var & "#.", 1)
        Dim sh As StepHolder = New EquationOper(swapped, probInfo, "y", False, False, False, False, False, False).solve(False, False, False, False, False, False)
        ' If the solver leaves no step or does not isolate y, its steps are still shown, wrapped
        ' as one detail level under "Solve for y".
        If sh.last = "" OrElse Not New EquationStr(sh.last).isSolved("y") Then
            sh.increaseDetailOneLevel(1, "Solve for #y#.")
            answer.merge(sh)
            ' When the solver already marked noSolution, its own message stands, and no second
            ' failure line is added.
            If Not answer.noSolution Then answer.add("The inverse cannot be found.", "The equation cannot be solved for #y#.", 1)
            Return answer
        End If
        sh.increaseDetailOneLevel(1, "Solve for #y#.")
        answer.merge(sh)
        ' The right side of the solved equation y=... is the inverse's expression. It is written
        ' back in f^-1(x) form and graphed together with the function.
        Dim inv As String = New EquationStr(sh.last).rightSide.str
        answer.add(fOf(var, name & "^-1^") & "=" & inv, "Replace #y# with #" & name & "<E>-1<e>(" & var & ")# to show the final answer.", 1)
        answer.graphInput = "y=" & New MathString(right).replaceFrontPlus & "_y=" & New MathString(inv).replaceFrontPlus
        answer.graphExpl = "The function and its inverse are reflections of each other in the line #y=x#."
        Return answer
    End Function

    Public Function slope() As StepHolder
        Dim answer As New StepHolder
        answer.add("+y=" & right, "Replace #" & New MathString(fOf(var)).replaceFrontPlus & "# with #y#.", 2)
        ' The slope is left entirely to EquationOper.findSlope on y=right; this method only adds
        ' the renaming step in front of it.
        answer.merge(New EquationOper("+y=" & right, probInfo, "y", False, False, False, False, False, False).findSlope)
        Return answer
    End Function

    ''' <summary>
    ''' Compares f(-x) with f(x) and -f(x).
    ''' </summary>
    Public Function oddEvenNeither() As StepHolder
        Dim answer As New StepHolder
        ' The symbolic f(-x) is only for display. The even/odd decision below is made numerically.
        Dim fNeg As String = evaluateInto(answer, right, "-" & var, fOf("-" & var) & "=", "Find #" & name & "(-" & var & ")#.")
        Dim even As Boolean = True, odd As Boolean = True
        ' Tests f(x) against f(-x) at four sample points. For f=x³ at 0.5, f(x)=0.125 and
        ' f(-x)=-0.125: their difference 0.25 clears even, while their sum 0 keeps odd.
        For Each x As Double In New Double() {0.5, 1.3, 2.7, 3.1}
            Dim a As Double = fValue(x), b As Double = fValue(-x)
            ' Points where either value is undefined are skipped. If all four are skipped, both
            ' flags stay True and the result is Even.
            If Double.IsNaN(a) Or Double.IsNaN(b) Then Continue For
            If Math.Abs(a - b) > 0.000001 Then even = False
            If Math.Abs(a + b) > 0.000001 Then odd = False
        Next
        Dim fx As String = New MathString(fOf(var)).replaceFrontPlus
        ' Even is tested first, so a function that passes both tests, such as f=0, is reported as
        ' Even.
        If even Then
            answer.add("Even", "Since #" & name & "(-" & var & ")=" & fx & "#, the function is even.", 1)
        ElseIf odd Then
            answer.add("Odd", "Since #" & name & "(-" & var & ")=-" & fx & "#, the function is odd.", 1)
        Else
            answer.add("Neither", "Since #" & name & "(-" & var & ")# is neither #" & fx & "# nor #-" & fx & "#, the function is neither even nor odd.", 1)
        End If
        Return answer
    End Function

    ''' <summary>
    ''' The vertex of a quadratic: x=-b/(2a), its value, and whether it is a minimum or maximum.
    ''' </summary>
    Public Function minMaxOfQuadratic() As StepHolder
        Dim answer As New StepHolder
        Dim c() As Double = polyCoefficients()
        ' After trimming, three coefficients means the degree is exactly 2. A linear function or a
        ' cubic is rejected here.
        If c Is Nothing OrElse c.Length <> 3 Then
            answer.add("The function is not quadratic.", "Only a quadratic function has a single minimum or maximum at its vertex.", 1)
            Return answer
        End If
        Dim a As String = EquationSystemOper.fracStr(c(2)), b As String = EquationSystemOper.fracStr(c(1))
        ' Worked case, f=x²-4x+1: c={1,-4,1}, so a comes from c(2)=1 and b from c(1)=-4. The
        ' vertex is at x=-(-4)/(2·1)=2.
        answer.add("+" & var & "=-(" & b & ")/(2(" & a & "))", "The minimum or maximum of #a" & var & "<E>2<e>+b" & var & "+c# is at the vertex, where #" & var & "=-<F>b/2a<f>#, with #a=" & New MathString(a).replaceFrontPlus & "# and #b=" & New MathString(b).replaceFrontPlus & "#.", 2)
        Dim xv As String = EquationSystemOper.simplifyInto(answer, probInfo, "+" & var & "=", "-(" & b & ")/(2(" & a & "))", "Find the #" & var & "# value of the vertex.")
        ' The vertex x is fed back through evaluateInto; for the case above this gives f(2)=-3.
        Dim yv As String = evaluateInto(answer, right, xv, fOf(xv) & "=", "Evaluate the function at the vertex.")
        ' The sign of the leading coefficient decides the kind: a positive value gives a minimum
        ' (opens up), otherwise a maximum.
        Dim kind As String = If(c(2) > 0, "Minimum", "Maximum")
        answer.add(kind & ": " & New MathString(yv).replaceFrontPlus, "Since #a# is " & If(c(2) > 0, "positive, the parabola opens up and the vertex is a minimum", "negative, the parabola opens down and the vertex is a maximum") & " at #(" & New MathString(xv).replaceFrontPlus & "," & New MathString(yv).replaceFrontPlus & ")#.", 1)
        answer.graphInput = "y=" & New MathString(right).replaceFrontPlus & "_(" & New MathString(xv).replaceFrontPlus & "," & New MathString(yv).replaceFrontPlus & ")"
        Return answer
    End Function

    Public Function findIntercepts() As StepHolder
        Dim answer As New StepHolder
        answer.add("+y=" & right.Replace(var, "x"), "Replace #" & New MathString(fOf(var)).replaceFrontPlus & "# with #y#.", 2)
        ' The variable is renamed to x for EquationOper. An empty solve variable is passed, and
        ' findIntercept works out both intercepts.
        answer.merge(New EquationOper("+y=" & right.Replace(var, "x"), probInfo, "", False, False, False, False, False, False).findIntercept)
        Return answer
    End Function

    ''' <summary>
    ''' The roots: the values where the function is 0.
    ''' </summary>
    Public Function findRoots() As StepHolder
        Dim answer As New StepHolder
        ' Roots are solutions of right=0. The solver's steps are nested one level under "Solve for
        ' x".
        Dim eq As String = right & "=+0"
        answer.add(eq, "To find the roots, set #" & New MathString(fOf(var)).replaceFrontPlus & "# equal to #0#.", 1)
        Dim sh As StepHolder = New EquationOper(eq, probInfo, var, False, False, False, False, False, False).solve(False, False, False, True, False, False)
        sh.increaseDetailOneLevel(1, "Solve for #" & var & "#.")
        answer.merge(sh)
        answer.graphInput = "y=" & New MathString(right).replaceFrontPlus
        Return answer
    End Function

    ''' <summary>
    ''' Vertical asymptotes where a denominator is 0 (and the function is undefined), horizontal
    ''' asymptote from the value the function approaches for large x.
    ''' </summary>
    Public Function findAsymptotes() As StepHolder
        Dim answer As New StepHolder
        Dim vertical As New ArrayList
        Dim poly As New ComplexPolyStr(right)
        ' Only terms whose denominator contains the variable can give vertical asymptotes. Each
        ' such denominator is set to 0 and solved.
        For i As Integer = 0 To poly.numberOfTerms - 1
            Dim den As String = poly.getExpr(i).denominator.str
            If New ComplexPolyStr(den).hasVariable(var) Then
                answer.add(den & "=+0", "Find where the denominator #" & New MathString(den).replaceFrontPlus & "# is #0#.", 2)
                Dim sh As StepHolder = New EquationOper(den & "=+0", probInfo, var, False, False, False, False, False, False).solve(False, False, False, False, False, False)
                sh.increaseDetailOneLevel(2, "Solve for #" & var & "#.")
                answer.merge(sh)
                If sh.last <> "" AndAlso Not sh.noSolution Then
                    ' The solver's answer is a comma-separated list, and each value is tested
                    ' separately.
                    For Each v As String In New EquationStr(sh.last).rightSide.str.Split(","c)
                        Dim x As Double = EquationSystemOper.numValue(v)
                        ' A zero of the denominator that cancels is a hole, not an asymptote.
                        If Not Double.IsNaN(x) AndAlso Double.IsNaN(fValue(x)) AndAlso (Double.IsInfinity(fValue(x + 0.000001)) Or Math.Abs(fValue(x + 0.000001)) > 1000) Then
                            ' The Contains check keeps a zero shared by several terms from being
                            ' listed twice.
                            If Not vertical.Contains(v) Then vertical.Add(v)
                        End If
                    Next
                End If
            End If
        Next
        Dim result As New ArrayList
        For Each v As String In vertical
            result.Add("+" & var & "=" & v)
        Next
        ' Compares f at one million and two million. For 1/x these are 1E-6 and 5E-7, which differ
        ' by less than 1E-4, so the rounded value 0 gives y=0.
        Dim big As Double = fValue(1000000.0), big2 As Double = fValue(2000000.0)
        If Not Double.IsNaN(big) AndAlso Math.Abs(big - big2) < 0.0001 Then
            ' Rounding to 4 places turns a near-limit such as 2.0000005 into a clean value.
            Dim h As String = EquationSystemOper.fracStr(Math.Round(big2, 4))
            result.Add("+y=" & h)
            answer.add("+y=" & h, "As #" & var & "# grows, the function approaches #" & New MathString(h).replaceFrontPlus & "#, which gives the horizontal asymptote.", 2)
        End If
        If result.Count = 0 Then
            answer.add("No Asymptotes", "The function has no vertical or horizontal asymptotes.", 1)
        Else
            ' All asymptotes are joined into one system step, vertical ones first.
            answer.add(EquationSystemOper.joinSystem(result), "The asymptotes of the function.", 1)
        End If
        answer.graphInput = "y=" & New MathString(right).replaceFrontPlus
        Return answer
    End Function

    ''' <summary>
    ''' Upper and lower bounds for the real roots of a polynomial (Cauchy's bound).
    ''' </summary>
    Public Function bounds() As StepHolder
        Dim answer As New StepHolder
        Dim c() As Double = polyCoefficients()
        ' At least degree 1 is needed, because the bound divides by the leading coefficient c(n).
        If c Is Nothing OrElse c.Length < 2 Then Return answer
        Dim n As Integer = c.Length - 1
        Dim m As Double = 0
        For i As Integer = 0 To n - 1
            ' M is the largest |a_i/a_n| over the lower coefficients. For x²-5x+6, c={6,-5,1}, M=6
            ' and the bound is 7.
            m = Math.Max(m, Math.Abs(c(i) / c(n)))
        Next
        Dim bound As String = EquationSystemOper.fracStr(1 + m)
        answer.add("1+" & New MathString(EquationSystemOper.fracStr(m)).replaceFrontPlus & "=" & New MathString(bound).replaceFrontPlus, "Every real root lies within #1+M# of #0#, where #M# is the largest of the absolute values of the coefficients divided by the leading coefficient.", 2)
        answer.add("Lower bound: -" & New MathString(bound).replaceFrontPlus & ", Upper bound: " & New MathString(bound).replaceFrontPlus, "The real roots lie between #-" & New MathString(bound).replaceFrontPlus & "# and #" & New MathString(bound).replaceFrontPlus & "#.", 1)
        Return answer
    End Function

    ''' <summary>
    ''' The possible rational roots p/q (p divides the constant term, q the leading coefficient),
    ''' and which of them are roots; givenEqs are further equations of the problem.
    ''' </summary>
    Public Function rationalRoots(ByVal givenEqs As ArrayList) As StepHolder
        Dim answer As New StepHolder
        Dim c() As Double = polyCoefficients()
        If c Is Nothing OrElse c.Length < 2 Then Return answer
        ' Both the leading and the constant coefficient are taken as absolute values, because the
        ' sign is tried separately below.
        Dim lead As Long = CLng(Math.Abs(c(c.Length - 1))), cons As Long = CLng(Math.Abs(c(0)))
        ' Continues only when both are nonzero whole numbers. A coefficient such as 1.5 fails the
        ' CLng round-trip comparison.
        If lead = 0 Or cons = 0 Or lead <> Math.Abs(c(c.Length - 1)) Or cons <> Math.Abs(c(0)) Then Return answer
        Dim cands As New ArrayList, roots As New ArrayList
        ' Every divisor p of the constant is paired with every divisor q of the leading
        ' coefficient, for each sign. For x²-5x+6 the candidates are ±1, ±2, ±3 and ±6.
        For p As Long = 1 To cons
            If cons Mod p <> 0 Then Continue For
            For q As Long = 1 To lead
                If lead Mod q <> 0 Then Continue For
                For Each s As Integer In New Integer() {1, -1}
                    Dim v As Double = s * p / q
                    Dim t As String = New MathString(EquationSystemOper.fracStr(v)).replaceFrontPlus
                    ' Duplicates are judged by the candidate's text, so 2/2 and 1/1 appear only
                    ' once.
                    If Not cands.Contains(t) Then
                        cands.Add(t)
                        ' A candidate counts as a root when |f(v)| < 1E-9; for x²-5x+6 this keeps
                        ' 2 and 3.
                        If Math.Abs(fValue(v)) < 0.000000001 Then roots.Add(t)
                    End If
                Next
            Next
        Next
        answer.add(String.Join(",", CType(cands.ToArray(GetType(String)), String())), "By the rational root theorem, every rational root is #\<F>p/q<f># where #p# divides the constant term #" & cons & "# and #q# divides the leading coefficient #" & lead & "#.", 1)
        If roots.Count = 0 Then
            answer.add("No rational roots", "None of the possible rational roots makes the function #0#.", 1)
        Else
            answer.add("+" & var & "=" & String.Join(",", CType(roots.ToArray(GetType(String)), String())), "Testing each possible root, these make the function #0#.", 1)
        End If
        Return answer
    End Function

    Public Function differenceQuotient() As StepHolder
        Dim answer As New StepHolder
        answer.add("(" & fOf(var & "+h") & "-" & fOf(var) & ")/h", "The difference quotient is #<F>(" & name & "(" & var & "+h)-" & name & "(" & var & "))/h<f>#.", 2)
        ' Substitutes x+h for the variable. If PolyOper returns no step, the unshifted expression
        ' is used as f(x+h).
        Dim shifted As StepHolder = New PolyOper(right, probInfo).evaluate(New MathString(right), var, "+" & var & "+h")
        Dim fh As String = If(shifted.last <> "", shifted.last, right)
        ' Both parts are bracketed, so the minus sign applies to the whole of f(x).
        Dim quotient As String = "((" & fh & ")-(" & right & "))/h"
        answer.add(quotient, "Replace #" & name & "(" & var & "+h)# and #" & name & "(" & var & ")# with their expressions.", 1)
        EquationSystemOper.simplifyInto(answer, probInfo, "", quotient, "Simplify the difference quotient.")
        Return answer
    End Function

    ''' <summary>
    ''' The difference quotient, then evaluated at the given values (x=.., h=..).
    ''' </summary>
    Public Function differenceQuotientEval() As StepHolder
        Dim answer As New StepHolder
        answer.merge(differenceQuotient())
        ' Takes the last step, which is the simplified quotient, as the expression to substitute
        ' into.
        Dim expr As String = answer.last
        Dim vals As Hashtable = givenValues()
        ' Without given values, or with no quotient, only the symbolic difference quotient is
        ' returned.
        If vals.Count = 0 Or expr = "" Then Return answer
        For Each k As String In vals.Keys
            ' Each given variable is substituted in turn into the running expression, so x and h
            ' are both replaced before the final simplification.
            expr = New ComplexPolyStr(expr).evaluate(k, CStr(vals(k)), False)
        Next
        answer.add(expr, "Substitute the given values.", 2)
        EquationSystemOper.simplifyInto(answer, probInfo, "", expr, "Evaluate the difference quotient.")
        Return answer
    End Function

    ''' <summary>
    ''' The parameter var hides the property of the same name, so within this method every use of
    ''' var means the differentiation variable passed in.
    ''' </summary>
    Public Function derivative(ByVal var As String, ByVal n As Integer) As StepHolder
        Dim answer As New StepHolder
        Dim sh As StepHolder
        ' Only n>1 takes the higher-derivative route; n of 1, 0 or less gives the first
        ' derivative.
        If n > 1 Then
            sh = New PolyOper(right, probInfo).nthDerivative(n, var, New ArrayList, New ImplicitInfo, False)
        Else
            sh = New PolyOper(right, probInfo).derivative(var, New ImplicitInfo, New ArrayList)
        End If
        answer.merge(sh)
        Dim d As String = right
        ' The derivative's expression is the right side of the last step. Without a step, the
        ' function itself is used; with an empty right side, the whole last step is used.
        If sh.last <> "" Then d = New MultiIneqStr(sh.last).rightSide.str
        If d = "" Then d = sh.last
        ' The name gets one apostrophe per order, at least one; n=3 shows f'''.
        answer.add(fOf(var, name & New String("'"c, Math.Max(n, 1))) & "=" & d, "The derivative of #" & New MathString(fOf(var)).replaceFrontPlus & "# with respect to #" & var & "#.", 1)
        Return answer
    End Function

    Public Function nthDerivative(ByVal n As Integer) As StepHolder
        Return derivative(var, n)
    End Function

    Public Function funcPrime() As StepHolder
        Return derivative(var, 1)
    End Function

    ''' <summary>
    ''' Relative minima and maxima: where f'=0, classified by the sign of f' around the point.
    ''' </summary>
    Public Function minMaxFunc() As StepHolder
        Dim answer As New StepHolder
        ' The first derivative is found here, and its right side is set to 0 for the critical
        ' points.
        Dim d As StepHolder = derivative(var, 1)
        answer.merge(d)
        Dim dExpr As String = New EquationStr(d.last).rightSide.str
        Dim sh As StepHolder = New EquationOper(dExpr & "=+0", probInfo, var, False, False, False, False, False, False).solve(False, False, False, False, False, False)
        sh.increaseDetailOneLevel(1, "Set the derivative equal to #0# and solve to find the critical points.")
        answer.merge(sh)
        ' With no step, no solution or an identity, there is nothing to classify, and only the
        ' solver's steps are returned.
        If sh.last = "" Or sh.noSolution Or sh.alwaysTrue Then Return answer
        Dim result As String = ""
        For Each v As String In New EquationStr(sh.last).rightSide.str.Split(","c)
            Dim x As Double = EquationSystemOper.numValue(v)
            If Double.IsNaN(x) Then Continue For
            ' Each critical point is classified by comparing f just left and right of it. For
            ' f=x²-4x+1 at x=2, both neighbours exceed -3, so the point is a minimum.
            Dim l As Double = fValue(x - 0.0001), m As Double = fValue(x), r As Double = fValue(x + 0.0001)
            Dim kind As String = ""
            If m < l And m < r Then kind = "Minimum"
            If m > l And m > r Then kind = "Maximum"
            ' Each point is wrapped in <N>...<n>.
            If kind <> "" Then result &= "<N>" & kind & ": (" & New MathString(v).replaceFrontPlus & "," & New MathString(EquationSystemOper.fracStr(Math.Round(m, 6))).replaceFrontPlus & ")<n>"
        Next
        If result = "" Then
            answer.add("No relative minimum or maximum", "The function does not change direction at the critical points.", 1)
        Else
            ' Removes the first three and last three characters, so a single result "<N>Minimum:
            ' (2,-3)<n>" becomes "Minimum: (2,-3)".
            answer.add(result.Substring(3, result.Length - 6), "Check the sign of the derivative on each side of each critical point.", 1)
        End If
        Return answer
    End Function

    ''' <summary>
    ''' The percentage rate of change at val: 100*f'(val)/f(val).
    ''' </summary>
    Public Function percentageRateOfChange(ByVal val As String) As StepHolder
        Dim answer As New StepHolder
        If val Is Nothing OrElse val = "" Then Return answer
        Dim d As StepHolder = derivative(var, 1)
        answer.merge(d)
        Dim dExpr As String = New EquationStr(d.last).rightSide.str
        ' The derivative is evaluated first and the function second. Both values go into the ratio
        ' 100·f'/f.
        Dim dv As String = evaluateInto(answer, dExpr, val, fOf(val, name & "'") & "=", "Evaluate the derivative.")
        Dim fv As String = evaluateInto(answer, right, val, fOf(val) & "=", "Evaluate the function.")
        Dim pct As String = "100(" & dv & ")/(" & fv & ")"
        answer.add(pct, "The percentage rate of change is #100<F>" & name & "'(" & var & ")/" & name & "(" & var & ")<f>#.", 2)
        Dim res As String = EquationSystemOper.simplifyInto(answer, probInfo, "", pct, "Simplify.")
        answer.add(New MathString(res).replaceFrontPlus & "%", "The percentage rate of change at #" & var & "=" & New MathString(val).replaceFrontPlus & "#.", 1)
        Return answer
    End Function

    ''' <summary>
    ''' The average value of the function on [a,b]: the integral over the interval divided by its
    ''' length (Simpson's rule).
    ''' </summary>
    Public Function average(ByVal a As ExprStr, ByVal b As ExprStr) As StepHolder
        Dim answer As New StepHolder
        Dim lo As Double = EquationSystemOper.numValue(a.str), hi As Double = EquationSystemOper.numValue(b.str)
        ' Non-numeric bounds, or an interval that is empty or reversed, return an empty holder.
        If Double.IsNaN(lo) Or Double.IsNaN(hi) Or hi <= lo Then Return answer
        ' Simpson's rule needs an even number of subintervals, so 200 are used. On [0,2], h is
        ' 0.01.
        Dim steps As Integer = 200, h As Double = (hi - lo) / steps, total As Double
        For i As Integer = 0 To steps
            ' Simpson weights 1,4,2,4,...,2,4,1: the ends get 1, odd indexes 4 and even interior
            ' indexes 2.
            Dim w As Double = If(i = 0 Or i = steps, 1, If(i Mod 2 = 1, 4, 2))
            total += w * fValue(lo + i * h)
        Next
        ' h/3 times the weighted sum approximates the integral, and dividing by hi-lo gives the
        ' average value.
        Dim avg As Double = total * h / 3 / (hi - lo)
        answer.add("Average: " & New MathString(EquationSystemOper.fracStr(Math.Round(avg, 4))).replaceFrontPlus, "The average value of the function on the interval from #" & New MathString(a.str).replaceFrontPlus & "# to #" & New MathString(b.str).replaceFrontPlus & "# is its integral over the interval divided by the length of the interval.", 1)
        Return answer
    End Function
End Class
