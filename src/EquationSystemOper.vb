''' <summary>
''' Solves a system of equations. The equations come separated by ";" or ",", or as
''' eq1<N>eq2<n>... . The last step of a solution is a system with one var=value equation per
''' unknown; "No Solution" and "Always True" go into the last step text.
''' </summary>
Public Class EquationSystemOper
    ''' <summary>
    ''' The text of the system; each solving method reads it again through equations(), so the
    ''' methods do not depend on one another's state.
    ''' </summary>
    Private _problemText As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problemText = problemText
        probInfo = pInfo
    End Sub

#Region " Reading the system "

    ''' <summary>
    ''' The equations of the system as text. "_" (graph separator) and ";" separate equations like
    ''' "," and the line breaks do.
    ''' </summary>
    Private Function equations() As ArrayList
        Dim list As New ArrayList
        ' ";" and "_" become "," so that EquationSystemStr splits on one separator. Pieces without
        ' a relation sign are dropped.
        For Each eq As EquationStr In New EquationSystemStr(_problemText.Replace(";", ",").Replace("_", ",")).getAllEq
            ' Every term carries its sign, the first one too.
            If eq.equal <> "" Then list.Add(If(eq.str.StartsWith("+") Or eq.str.StartsWith("-"), eq.str, "+" & eq.str))
        Next
        Return list
    End Function

    ''' <summary>
    ''' The unknowns of the equations in alphabetical order.
    ''' </summary>
    Private Shared Function variables(ByVal eqs As ArrayList) As ArrayList
        ' Each unknown is added once and the list is then sorted, so column k of every coefficient
        ' row stands for the same unknown in all the solvers below.
        Dim vars As New ArrayList
        For Each eq As String In eqs
            For Each v As String In New EquationStr(eq).varListNoConstants
                If Not vars.Contains(v) Then vars.Add(v)
            Next
        Next
        vars.Sort()
        Return vars
    End Function

    Private Shared Function ordinal(ByVal i As Integer) As String
        ' Indexes from 6 on all read "next"; for example, ordinal(7) gives "next".
        Dim names() As String = {"first", "second", "third", "fourth", "fifth", "sixth"}
        If i < names.Length Then Return names(i)
        Return "next"
    End Function

    ''' <summary>
    ''' Writes several equations as one step: "eq1&lt;N&gt;eq2&lt;n&gt;&lt;N&gt;eq3&lt;n&gt;".
    ''' </summary>
    Friend Shared Function joinSystem(ByVal eqs As ArrayList) As String
        ' The first equation stays bare and each later one is wrapped in "<N>...<n>". For example,
        ' {"+x=1","+y=2"} gives "+x=1<N>+y=2<n>", and an empty list gives "".
        Dim s As String = ""
        For i As Integer = 0 To eqs.Count - 1
            If i = 0 Then s = CStr(eqs(i)) Else s &= "<N>" & CStr(eqs(i)) & "<n>"
        Next
        Return s
    End Function

    ''' <summary>
    ''' The numeric value of an expression without variables, NaN when it has none.
    ''' </summary>
    Friend Shared Function numValue(ByVal expr As String) As Double
        ' makeDecimalAndSimplify rounds to gRoundVar places; the value is wanted unrounded.
        Dim saveRound As Integer = gRoundVar
        Try
            gRoundVar = 12
            ' The outer parentheses keep the expression as one unit for simplifying. Text that
            ' does not convert to a number makes CDbl throw, and the Catch turns that into NaN.
            Dim s As String = New ExprStr("(" & expr & ")").makeDecimalAndSimplify()
            If s = "" Then Return Double.NaN
            Return CDbl(s)
        Catch
            Return Double.NaN
        Finally
            ' Restores the shared rounding setting on every path, including the early NaN return
            ' and an exception from CDbl.
            gRoundVar = saveRound
        End Try
    End Function

    ''' <summary>
    ''' A number written with its sign as a fraction in lowest terms ("+3", "-3/2"); numbers that
    ''' are no simple fraction are rounded to four places.
    ''' </summary>
    Friend Shared Function fracStr(ByVal d As Double) As String
        Dim sign As String = "+"
        If d < 0 Then sign = "-"
        d = Math.Abs(d)
        ' Values within 1e-9 of a whole number print as integers; for example, 2.9999999999 gives
        ' "+3".
        If Math.Abs(d - Math.Round(d)) < 0.000000001 Then Return sign & CLng(Math.Round(d)).ToString()
        ' Continued fraction of d; the first convergent that matches d is taken.
        Dim h0 As Long = 0, h1 As Long = 1, k0 As Long = 1, k1 As Long = 0
        Dim x As Double = d
        For i As Integer = 0 To 20
            Dim a As Long = CLng(Math.Floor(x))
            Dim h2 As Long = a * h1 + h0, k2 As Long = a * k1 + k0
            h0 = h1 : h1 = h2 : k0 = k1 : k1 = k2
            ' Denominators above 100000 end the search, and the number is then printed rounded to
            ' four places.
            If k1 > 100000 Then Exit For
            If Math.Abs(CDbl(h1) / k1 - d) < 0.000000001 Then Return sign & h1 & "/" & k1
            ' A remainder near zero means the expansion has ended without a matching convergent,
            ' which also leads to the rounded decimal.
            If x - a < 0.000000001 Then Exit For
            x = 1 / (x - a)
        Next
        Return sign & Math.Round(d, 4).ToString()
    End Function

    ''' <summary>
    ''' The term c*var, e.g. "+3x", "-x", "+3x/2"; "" for c=0.
    ''' </summary>
    Private Shared Function termStr(ByVal c As Double, ByVal var As String) As String
        ' A coefficient near zero gives "", so linearStr leaves that term out of the equation.
        If Math.Abs(c) < 0.000000001 Then Return ""
        Dim f As String = fracStr(c)
        If f = "+1" Then Return "+" & var
        If f = "-1" Then Return "-" & var
        ' For a fraction the variable goes between numerator and denominator; c=-1.5 with "x"
        ' gives "-3x/2".
        If f.IndexOf("/") > 0 Then Return f.Substring(0, f.IndexOf("/")) & var & f.Substring(f.IndexOf("/"))
        Return f & var
    End Function

    ''' <summary>
    ''' The equation a1*x1+a2*x2+...=c for the coefficient row (the last entry is c).
    ''' </summary>
    Private Shared Function linearStr(ByVal row() As Double, ByVal vars As ArrayList) As String
        Dim s As String = ""
        For i As Integer = 0 To vars.Count - 1
            s &= termStr(row(i), CStr(vars(i)))
        Next
        ' When every coefficient is zero the left side reads "+0"; for example, the row {0,0,5}
        ' over two unknowns gives "+0=+5".
        If s = "" Then s = "+0"
        ' The constant is the last entry of the row, at index vars.Count.
        Return s & "=" & fracStr(row(vars.Count))
    End Function

    ''' <summary>
    ''' The value of expr with every variable 0 except vars(one), which is val; one = vars.Count
    ''' sets all of them to val.
    ''' </summary>
    Private Shared Function valueAt(ByVal expr As String, ByVal vars As ArrayList, ByVal one As Integer, Optional ByVal val As String = "+1") As Double
        ' Every variable is replaced by a value. one=-1 sets them all to 0 (the constant), one=i
        ' probes a single variable, and one=vars.Count sets all of them to val. For "(2x+3y)-(7)":
        ' one=-1 gives -7 and one=0 gives -5.
        Dim s As String = expr
        For i As Integer = 0 To vars.Count - 1
            If i = one Or one = vars.Count Then
                s = New ComplexPolyStr(s).evaluate(CStr(vars(i)), val, False)
            Else
                s = New ComplexPolyStr(s).evaluate(CStr(vars(i)), "+0", False)
            End If
        Next
        Return numValue(s)
    End Function

    ''' <summary>
    ''' The coefficients of a linear equation written in standard form: one per variable and the
    ''' constant of the right side last. Nothing when an equation is not linear.
    ''' </summary>
    Private Shared Function coefficientRows(ByVal eqs As ArrayList, ByVal vars As ArrayList) As ArrayList
        Dim rows As New ArrayList
        For Each eq As String In eqs
            Dim e As New EquationStr(eq)
            ' Only "=" qualifies. An inequality or text without a relation returns Nothing, which
            ' every caller treats as "not linear".
            If e.equal <> "=" Then Return Nothing
            ' f is left minus right, zero where the equation holds. Its value with every variable
            ' 0 is c0, and the coefficient of vars(i) is f with only that variable at 1, minus c0.
            Dim f As String = "(" & e.leftSide.str & ")-(" & e.rightSide.str & ")"
            Dim row(vars.Count) As Double
            Dim c0 As Double = valueAt(f, vars, -1)
            If Double.IsNaN(c0) Then Return Nothing
            Dim sum As Double = 0
            For i As Integer = 0 To vars.Count - 1
                ' For "+2x+3y=7": c0=-7, row(0)=(2-7)-(-7)=2, row(1)=(3-7)-(-7)=3, and row(2)
                ' becomes 7 below.
                row(i) = valueAt(f, vars, i) - c0
                sum += row(i)
                ' Linear: doubling the variable doubles its part.
                If Double.IsNaN(row(i)) OrElse Math.Abs(valueAt(f, vars, i, "+2") - c0 - 2 * row(i)) > 0.000001 Then Return Nothing
            Next
            ' No products of the variables: with all of them 1 the parts add up.
            If vars.Count > 1 AndAlso Math.Abs(valueAt(f, vars, vars.Count) - c0 - sum) > 0.000001 Then Return Nothing
            ' The constant moves to the right side with its sign changed, so the row reads
            ' a1*x1+...=constant.
            row(vars.Count) = -c0
            rows.Add(row)
        Next
        Return rows
    End Function

    ''' <summary>
    ''' Adds the standard form of every equation when it differs from the equations as given.
    ''' </summary>
    Private Sub addStandardForm(ByVal answer As StepHolder, ByVal eqs As ArrayList, ByVal rows As ArrayList, ByVal vars As ArrayList)
        ' Each row is rewritten with linearStr; "+y=7-2x" over x,y appears as "+2x+y=+7".
        Dim std As New ArrayList
        For Each row As Double() In rows
            std.Add(linearStr(row, vars))
        Next
        answer.add(joinSystem(std), "Write each equation in standard form, with the variable terms on the left-hand side and the constant on the right-hand side.", 2)
    End Sub

    ''' <summary>
    ''' The final step: one var=value equation per unknown.
    ''' </summary>
    Private Sub addSolution(ByVal answer As StepHolder, ByVal vars As ArrayList, ByVal values As Hashtable)
        ' Unknowns missing from values are skipped, so the step lists only the values found, in
        ' sorted variable order.
        Dim sol As New ArrayList
        For Each v As String In vars
            If values.ContainsKey(v) Then sol.Add("+" & v & "=" & CStr(values(v)))
        Next
        Dim expl As String = "The solution to the system of equations is #" & joinSystem(sol).Replace("<N>", ", ").Replace("<n>", "") & "#."
        ' The intersection point is named only for exactly two unknowns that both have values, in
        ' sorted order; x=1, y=2 gives (1,2).
        If vars.Count = 2 And sol.Count = 2 Then
            expl &= "  The lines intersect at the point #(" & New MathString(CStr(values(vars(0)))).replaceFrontPlus & "," & New MathString(CStr(values(vars(1)))).replaceFrontPlus & ")#."
        End If
        answer.add(joinSystem(sol), expl, 1)
        ' The graph of a sub-solve's equation is not the graph of the system.
        answer.graphInput = ""
        answer.graphExpl = ""
    End Sub

    ''' <summary>
    ''' Solves one equation for var and merges its steps one detail level deeper, the last step
    ''' with expl. Returns the solve's steps.
    ''' </summary>
    Private Function solveOne(ByVal answer As StepHolder, ByVal eq As String, ByVal var As String, ByVal expl As String) As StepHolder
        ' The equation is solved with every EquationOper option set to False.
        Dim sh As StepHolder = New EquationOper(eq, probInfo, var, False, False, False, False, False, False).solve(False, False, False, False, False, False)
        ' When the solve produced no steps, the equation itself is added as one step, so the
        ' caller still finds a last step carrying expl.
        If sh.last = "" Then
            sh.add(eq, expl, 1)
        Else
            ' Otherwise the solve's steps move one detail level deeper, with expl on the last one,
            ' so they fold under a single summary line.
            sh.increaseDetailOneLevel(1, expl)
        End If
        answer.merge(sh)
        ' Returned so that the caller can read the solved equation from sh.last.
        Return sh
    End Function

    ''' <summary>
    ''' Simplifies expr with PolyOper and merges its steps, each written as front &amp; step, one
    ''' detail level deeper with expl on the last. Returns the simplified text (expr when there was
    ''' nothing to simplify).
    ''' </summary>
    Friend Shared Function simplifyInto(ByVal answer As StepHolder, ByVal pInfo As ProblemInfo, ByVal front As String, ByVal expr As String, ByVal expl As String) As String
        Dim simp As StepHolder = New PolyOper(expr, pInfo).simplify
        If simp.last = "" Then Return expr
        Dim wrapped As New StepHolder
        ' startPoly prefixes each added step with front, for example "+y=". It is cleared before
        ' the summary is set, so that call gets no prefix.
        wrapped.startPoly = front
        For i As Integer = 0 To simp.stepCount - 1
            ' Each simplify step is copied with its own explanation and detail level.
            wrapped.add(simp.stepTextUnformat(i), simp.explText(i, simp.detailLevel(i)), simp.detailLevel(i))
        Next
        wrapped.startPoly = ""
        wrapped.increaseDetailOneLevel(1, expl)
        answer.merge(wrapped)
        ' The result is the bare simplified expression, without front.
        Return simp.last
    End Function

    ''' <summary>
    ''' Substitutes the known values into expr and simplifies.
    ''' </summary>
    Private Function substituteValues(ByVal answer As StepHolder, ByVal var As String, ByVal expr As String, ByVal values As Hashtable) As String
        Dim s As String = expr
        Dim used As String = ""
        ' Only values whose variable occurs in the current text are substituted. Hashtable key
        ' order is not defined, so the order of the names in the explanation can vary.
        For Each v As String In values.Keys
            If New ComplexPolyStr(s).hasVariable(v) Then
                s = New ComplexPolyStr(s).evaluate(v, CStr(values(v)), False)
                used &= ", #" & v & "=" & New MathString(CStr(values(v))).replaceFrontPlus & "#"
            End If
        Next
        ' With nothing to substitute no step is added, as for the last unknown of back
        ' substitution, whose expression already holds no variable.
        If used = "" Then Return expr
        ' Substring(2) drops the leading ", " of the list of substituted values.
        answer.add("+" & var & "=" & s, "Substitute " & used.Substring(2) & " into #" & var & "=" & New MathString(expr).replaceFrontPlus & "#.", 2)
        Dim simp As StepHolder = New PolyOper(s, probInfo).simplify
        If simp.last <> "" Then
            simp.startPoly = ""
            Dim wrapped As New StepHolder
            wrapped.startPoly = "+" & var & "="
            For i As Integer = 0 To simp.stepCount - 1
                wrapped.add(simp.stepTextUnformat(i), simp.explText(i, simp.detailLevel(i)), simp.detailLevel(i))
            Next
            wrapped.startPoly = ""
            wrapped.increaseDetailOneLevel(2, "Simplify to find the value of #" & var & "#.")
            answer.merge(wrapped)
            ' The simplified value is stored without the "+var=" prefix so it can be substituted
            ' into earlier expressions.
            Return simp.last
        End If
        Return s
    End Function

#End Region

#Region " Substitution and elimination "

    Public Function solveSubstitution() As StepHolder
        Dim answer As New StepHolder
        Dim eqs As ArrayList = equations()
        Dim vars As ArrayList = variables(eqs)
        ' With no equations or no unknowns the answer stays empty.
        If eqs.Count = 0 Or vars.Count = 0 Then Return answer

        ' order and exprs run in parallel: order(i) is the unknown isolated in round i, and
        ' exprs(i) is its expression in the unknowns that were not yet isolated at that point.
        Dim order As New ArrayList, exprs As New ArrayList
        ' cur holds the equations not yet used and is rewritten after each round. Each round
        ' removes one equation and one unknown.
        Dim cur As New ArrayList(eqs)
        Dim remaining As New ArrayList(vars)

        Do While cur.Count > 0 And remaining.Count > 0
            ' The equation and unknown to isolate: an unknown with coefficient 1 or -1 if there is
            ' one, otherwise the first unknown of the first equation holding one.
            Dim pickEq As Integer = -1
            Dim pickVar As String = ""
            Dim best As Integer = Integer.MaxValue
            For i As Integer = 0 To cur.Count - 1
                Dim e As New EquationStr(CStr(cur(i)))
                For Each v As String In remaining
                    If e.hasVariable(v) Then
                        ' Fewest unknowns first, then a coefficient of 1 or -1.
                        Dim score As Integer = e.varListNoConstants.Count * 10
                        If Not pickIsSingle(cur, i, v) Then score += 5
                        If score < best Then
                            best = score
                            pickEq = i
                            pickVar = v
                        End If
                    End If
                Next
            Next
            If pickEq < 0 Then
                ' No unknown is left in the remaining equations: each one is always true or
                ' never true.
                Dim check As StepHolder = New EquationOper(CStr(cur(0)), probInfo, CStr(remaining(0)), False, False, False, False, False, False).solve(False, False, False, False, False, False)
                check.increaseDetailOneLevel(1, "Simplify the equation.")
                answer.merge(check)
                ' A contradiction or an always-true result ends the solve; otherwise the equation
                ' is dropped and the loop goes on.
                If answer.noSolution Or answer.alwaysTrue Then Return answer
                cur.RemoveAt(0)
                Continue Do
            End If

            Dim eqText As String = CStr(cur(pickEq))
            ' solveOne merges the isolation steps into answer under a single summary step.
            Dim solved As StepHolder = solveOne(answer, eqText, pickVar, "Solve for #" & pickVar & "# in #" & New MathString(eqText).replaceFrontPlus & "#.")
            If answer.noSolution Or answer.alwaysTrue Then Return answer
            ' When the solve produced no steps, the equation as given is taken as the isolated
            ' form.
            Dim result As New EquationStr(If(solved.last <> "", solved.last, eqText))
            ' result(pickVar) is the default member isSolved: pickVar must stand alone on the left
            ' and be absent from the right, or substitution cannot go on.
            If Not result(pickVar) Then
                answer.add("No Algebraic Solution", "This system cannot be solved by substitution.", 1)
                Return answer
            End If
            Dim expr As String = result.rightSide.str
            ' Several values (a quadratic) are not carried on; the first one is used.
            cur.RemoveAt(pickEq)
            ' The used unknown leaves the pool and is recorded with its expression for back
            ' substitution.
            remaining.Remove(pickVar)
            order.Add(pickVar)
            exprs.Add(expr)

            If cur.Count > 0 Then
                Dim replaced As New ArrayList
                For Each eq As String In cur
                    If New EquationStr(eq).hasVariable(pickVar) Then
                        ' pickVar is replaced by its expression only in equations that hold it;
                        ' the other equations pass through unchanged.
                        replaced.Add(New EquationStr(eq).evaluate(pickVar, expr, False))
                    Else
                        replaced.Add(eq)
                    End If
                Next
                cur = replaced
                ' The rewritten system is shown after every replacement.
                answer.add(joinSystem(cur), "Replace all occurrences of #" & pickVar & "# with #" & New MathString(expr).replaceFrontPlus & "# in each equation.", 1)
            End If
        Loop

        ' Back substitution, from the last unknown found to the first.
        Dim values As New Hashtable
        ' Example: for "+x+y=3" and "+x-y=1", round 1 isolates x as 3-y, and round 2 finds y=1.
        ' Going backwards, y=1 is stored, then substituted into 3-y to give x=2.
        For i As Integer = order.Count - 1 To 0 Step -1
            Dim v As String = CStr(order(i))
            values(v) = substituteValues(answer, v, CStr(exprs(i)), values)
        Next
        addSolution(answer, vars, values)
        Return answer
    End Function

    ''' <summary>
    ''' True when some term on either side is exactly v or -v, such as "+x" or "-x" but not "+2x".
    ''' </summary>
    Private Shared Function pickIsSingle(ByVal cur As ArrayList, ByVal i As Integer, ByVal v As String) As Boolean
        Dim e As New EquationStr(CStr(cur(i)))
        For Each side As ComplexPolyStr In New ComplexPolyStr() {e.leftSide, e.rightSide}
            For t As Integer = 0 To side.numberOfTerms - 1
                If New MathString(side.getExpr(t).str).replaceFrontPlus.TrimStart("-"c) = v Then Return True
            Next
        Next
        Return False
    End Function

    Public Function solveAddition() As StepHolder
        Dim answer As New StepHolder
        Dim eqs As ArrayList = equations()
        Dim vars As ArrayList = variables(eqs)
        If eqs.Count = 0 Or vars.Count = 0 Then Return answer
        ' Nonlinear systems fall back to substitution, whose steps then make up the whole answer.
        Dim rows As ArrayList = coefficientRows(eqs, vars)
        If rows Is Nothing Then
            ' Only linear systems are solved by elimination.
            answer.merge(solveSubstitution())
            Return answer
        End If
        addStandardForm(answer, eqs, rows, vars)

        Dim n As Integer = vars.Count
        ' pivots keeps the row used to eliminate each unknown, and pivotVars keeps that unknown's
        ' column index.
        Dim pivots As New ArrayList   ' the equation kept for each eliminated unknown
        Dim pivotVars As New ArrayList
        Dim cur As New ArrayList(rows)
        ' Columns follow the sorted variable order. Each column takes the first remaining row with
        ' a nonzero coefficient, and the other rows lose that column.
        For k As Integer = 0 To n - 1
            If cur.Count = 0 Then Exit For
            Dim p As Integer = -1
            For i As Integer = 0 To cur.Count - 1
                If Math.Abs(CType(cur(i), Double())(k)) > 0.000000001 Then p = i : Exit For
            Next
            ' When no row holds this unknown it is skipped, so pivots can end with fewer than n
            ' entries.
            If p < 0 Then Continue For
            Dim pr() As Double = CType(cur(p), Double())
            cur.RemoveAt(p)
            pivots.Add(pr)
            pivotVars.Add(k)
            Dim nextRows As New ArrayList
            For Each r As Double() In cur
                If Math.Abs(r(k)) < 0.000000001 Then
                    nextRows.Add(r)
                    Continue For
                End If
                ' m1*r + m2*pr makes the coefficients of vars(k) opposites that cancel.
                Dim m1 As Double = pr(k), m2 As Double = -r(k)
                ' m1 is kept positive, and a common whole factor is divided out. For pivot
                ' "2x+3y=7" and row "3x-y=5": m1=2, m2=-3, giving 6x-2y=10 and -6x-9y=-21, which
                ' sum to -11y=-11.
                If m1 < 0 Then m1 = -m1 : m2 = -m2
                Dim g As Double = gcd(m1, Math.Abs(m2))
                If g > 0 Then m1 /= g : m2 /= g
                Dim a(n) As Double, b(n) As Double, s(n) As Double
                For j As Integer = 0 To n
                    a(j) = m1 * r(j)
                    b(j) = m2 * pr(j)
                    s(j) = a(j) + b(j)
                Next
                ' The eliminated coefficient is set to exactly 0, so rounding cannot leave a tiny
                ' coefficient that a later column would pick as a pivot.
                s(k) = 0
                Dim pair As New ArrayList
                pair.Add(linearStr(a, vars))
                pair.Add(linearStr(b, vars))
                ' The two scaled equations are shown at detail level 2, and their sum at level 1.
                answer.add(joinSystem(pair), "Multiply #" & New MathString(linearStr(r, vars)).replaceFrontPlus & "# by #" & New MathString(fracStr(m1)).replaceFrontPlus & "# and #" & New MathString(linearStr(pr, vars)).replaceFrontPlus & "# by #" & New MathString(fracStr(m2)).replaceFrontPlus & "# so that the coefficients of #" & CStr(vars(k)) & "# are opposites.", 2)
                answer.add(linearStr(s, vars), "Add the two equations together to eliminate #" & CStr(vars(k)) & "# from the system.", 1)
                nextRows.Add(s)
            Next
            cur = nextRows
        Next
        ' What is left has no unknowns: each equation is always true or never true.
        For Each r As Double() In cur
            ' Rows left here have every coefficient gone and read "+0=c". Solving them decides
            ' whether they hold; vars(0) only supplies a variable name.
            Dim check As StepHolder = New EquationOper(linearStr(r, vars), probInfo, CStr(vars(0)), False, False, False, False, False, False).solve(False, False, False, False, False, False)
            check.increaseDetailOneLevel(1, "Simplify the equation.")
            answer.merge(check)
            ' A contradiction ends the solve, while a true "0=0" row lets it go on.
            If answer.noSolution Then Return answer
        Next
        ' Fewer pivots than unknowns with no contradiction means some unknown stays free, so there
        ' are infinitely many solutions.
        If pivots.Count < n Then
            answer.add("Always True", "The equations describe the same solutions, so there are infinitely many solutions.", 1)
            Return answer
        End If

        ' Back substitution from the last equation kept.
        Dim values As New Hashtable
        ' Each pivot row lacks the unknowns eliminated before it. Going from the last pivot back,
        ' every other unknown it holds already has a value.
        For i As Integer = pivots.Count - 1 To 0 Step -1
            Dim v As String = CStr(vars(CInt(pivotVars(i))))
            Dim eq As String = linearStr(CType(pivots(i), Double()), vars)
            Dim expl As String = "Solve for #" & v & "#."
            For Each known As String In values.Keys
                If New EquationStr(eq).hasVariable(known) Then
                    eq = New EquationStr(eq).evaluate(known, CStr(values(known)), False)
                    expl = "Substitute the values found into #" & New MathString(linearStr(CType(pivots(i), Double()), vars)).replaceFrontPlus & "#, then solve for #" & v & "#."
                End If
            Next
            ' The substituted equation is shown for every row but the last pivot, which holds only
            ' its own unknown.
            If i < pivots.Count - 1 Then answer.add(eq, expl, 2)
            Dim solved As StepHolder = solveOne(answer, eq, v, expl)
            If answer.noSolution Or answer.alwaysTrue Then Return answer
            ' The value is the right side of the last solve step, or of the equation itself when
            ' the solve added no step.
            values(v) = New EquationStr(If(solved.last <> "", solved.last, eq)).rightSide.str
        Next
        addSolution(answer, vars, values)
        Return answer
    End Function

    ''' <summary>
    ''' Euclid's algorithm on Doubles. For (4,6): 4 mod 6=4 gives (6,4), then 6 mod 4=2 gives (4,2),
    ''' then 4 mod 2=0, so the result is 2. Non-whole inputs return 1, which leaves the multipliers
    ''' unchanged.
    ''' </summary>
    Private Shared Function gcd(ByVal a As Double, ByVal b As Double) As Double
        ' Only whole numbers have a common factor worth removing.
        If a <> Math.Floor(a) Or b <> Math.Floor(b) Then Return 1
        Do While b > 0
            Dim t As Double = a Mod b
            a = b
            b = t
        Loop
        Return a
    End Function

#End Region

#Region " Cramer's rule and matrices "

    ''' <summary>
    ''' Entries are joined with ",", rows with ":", and the whole is wrapped in MATRIX...ENDMATRIX;
    ''' [[1,2],[3,4]] gives "MATRIX1,2:3,4ENDMATRIX". cols decides whether the constant column is
    ''' included.
    ''' </summary>
    Private Shared Function matrixStr(ByVal m(,) As Double, ByVal cols As Integer) As String
        Dim rows As New ArrayList
        For i As Integer = 0 To m.GetLength(0) - 1
            Dim entries As New ArrayList
            For j As Integer = 0 To cols - 1
                entries.Add(New MathString(fracStr(m(i, j))).replaceFrontPlus)
            Next
            rows.Add(String.Join(",", CType(entries.ToArray(GetType(String)), String())))
        Next
        Return "MATRIX" & String.Join(":", CType(rows.ToArray(GetType(String)), String())) & "ENDMATRIX"
    End Function

    ''' <summary>
    ''' Cofactor expansion along the first row, recursing through minor down to the 2x2 formula.
    ''' </summary>
    Private Shared Function det(ByVal m(,) As Double) As Double
        Dim n As Integer = m.GetLength(0)
        If n = 1 Then Return m(0, 0)
        If n = 2 Then Return m(0, 0) * m(1, 1) - m(0, 1) * m(1, 0)
        Dim d As Double
        For j As Integer = 0 To n - 1
            ' Math.Pow(-1, j) alternates the cofactor signs +, -, + across the first row.
            d += Math.Pow(-1, j) * m(0, j) * det(minor(m, j))
        Next
        Return d
    End Function

    ''' <summary>
    ''' Drops row 0 and column col, leaving an (n-1)x(n-1) matrix for the expansion.
    ''' </summary>
    Private Shared Function minor(ByVal m(,) As Double, ByVal col As Integer) As Double(,)
        Dim n As Integer = m.GetLength(0)
        Dim r(n - 2, n - 2) As Double
        For i As Integer = 1 To n - 1
            Dim c As Integer = 0
            For j As Integer = 0 To n - 1
                If j <> col Then r(i - 1, c) = m(i, j) : c += 1
            Next
        Next
        Return r
    End Function

    ''' <summary>
    ''' The determinant written out: ad-bc for 2x2, expansion along the first row otherwise.
    ''' </summary>
    Private Shared Function detExpr(ByVal m(,) As Double) As String
        ' The text follows the same expansion as det; [[1,2],[3,4]] gives "(+1)(+4)-(+2)(+3)".
        Dim n As Integer = m.GetLength(0)
        If n = 1 Then Return "(" & fracStr(m(0, 0)) & ")"
        If n = 2 Then Return "(" & fracStr(m(0, 0)) & ")(" & fracStr(m(1, 1)) & ")-(" & fracStr(m(0, 1)) & ")(" & fracStr(m(1, 0)) & ")"
        Dim s As String = ""
        For j As Integer = 0 To n - 1
            If j Mod 2 = 0 Then s &= "+" Else s &= "-"
            s &= "(" & fracStr(m(0, j)) & ")(" & detExpr(minor(m, j)) & ")"
        Next
        Return s
    End Function

    ''' <summary>
    ''' Adds name=|matrix|, the determinant written out and its value; returns the value text.
    ''' </summary>
    Private Function addDeterminant(ByVal answer As StepHolder, ByVal name As String, ByVal m(,) As Double, ByVal expl As String) As String
        ' The matrix is square, so all of its columns are shown.
        answer.add(name & "=|" & matrixStr(m, m.GetLength(0)) & "|", expl, 2)
        Dim simp As StepHolder = New PolyOper(detExpr(m), probInfo).simplify
        Dim wrapped As New StepHolder
        ' The expansion and each simplify step are written as "name=..." while startPoly is set.
        wrapped.startPoly = name & "="
        wrapped.add(detExpr(m), "Expand the determinant.", 2)
        For i As Integer = 0 To simp.stepCount - 1
            wrapped.add(simp.stepTextUnformat(i), simp.explText(i, simp.detailLevel(i)), simp.detailLevel(i))
        Next
        wrapped.startPoly = ""
        wrapped.increaseDetailOneLevel(1, "Find the determinant #" & name & "#.")
        answer.merge(wrapped)
        ' When PolyOper gave no step, the numeric determinant is used instead.
        If simp.last <> "" Then Return simp.last
        Return fracStr(det(m))
    End Function

    Public Function solveCramer() As StepHolder
        Dim answer As New StepHolder
        Dim eqs As ArrayList = equations()
        Dim vars As ArrayList = variables(eqs)
        Dim rows As ArrayList = coefficientRows(eqs, vars)
        If eqs.Count = 0 Or vars.Count = 0 Then Return answer
        ' Cramer's rule needs a linear system with a square coefficient matrix.
        If rows Is Nothing OrElse rows.Count <> vars.Count Then
            answer.add("Cramer's rule cannot be used.", "Cramer's rule needs a linear system with as many equations as unknowns.", 1)
            Return answer
        End If
        addStandardForm(answer, eqs, rows, vars)
        Dim n As Integer = vars.Count
        ' The coefficient matrix takes the first n entries of each row and leaves out the
        ' constant.
        Dim m(n - 1, n - 1) As Double
        For i As Integer = 0 To n - 1
            For j As Integer = 0 To n - 1
                m(i, j) = CType(rows(i), Double())(j)
            Next
        Next
        Dim dText As String = addDeterminant(answer, "D", m, "Find the determinant #D# of the coefficient matrix of the system.")
        ' The zero test uses the numeric determinant, not the simplified text.
        If Math.Abs(det(m)) < 0.000000001 Then
            answer.add("D=0", "Since the determinant is #0#, Cramer's rule cannot be used.  Solve the system by elimination.", 1)
            ' The elimination steps follow the steps already shown for D.
            answer.merge(solveAddition())
            Return answer
        End If
        Dim values As New Hashtable
        For k As Integer = 0 To n - 1
            Dim v As String = CStr(vars(k))
            Dim mk(n - 1, n - 1) As Double
            For i As Integer = 0 To n - 1
                For j As Integer = 0 To n - 1
                    ' Column k is replaced by the constants. For "+x+y=3" and "+x-y=1":
                    ' D=(1)(-1)-(1)(1)=-2, Dx=(3)(-1)-(1)(1)=-4, so x=-4/-2=2.
                    If j = k Then mk(i, j) = CType(rows(i), Double())(n) Else mk(i, j) = m(i, j)
                Next
            Next
            Dim name As String = "D<S>" & v & "<s>"
            Dim dk As String = addDeterminant(answer, name, mk, "Replace the #" & v & "# column of the coefficient matrix with the constants and find its determinant #" & name & "#.")
            answer.add("+" & v & "=(" & dk & ")/(" & dText & ")", "Using Cramer's rule, #" & v & "=" & name & "/D#.", 2)
            Dim simp As StepHolder = New PolyOper("(" & dk & ")/(" & dText & ")", probInfo).simplify
            ' When simplifying gives nothing, the value is computed numerically from the
            ' determinant text and det(m).
            Dim val As String = If(simp.last <> "", simp.last, fracStr(numValue(dk) / det(m)))
            answer.add("+" & v & "=" & val, "Divide #" & name & "# by #D# to find #" & v & "#.", 1)
            values(v) = val
        Next
        addSolution(answer, vars, values)
        Return answer
    End Function

    ''' <summary>
    ''' Solves the augmented matrix by row operations. With reduced True it goes on to the reduced
    ''' row echelon form (Gauss-Jordan); otherwise it stops at row echelon form and solves by back
    ''' substitution.
    ''' </summary>
    Public Function solveGauss(ByVal reduced As Boolean) As StepHolder
        Dim answer As New StepHolder
        Dim eqs As ArrayList = equations()
        Dim vars As ArrayList = variables(eqs)
        If eqs.Count = 0 Or vars.Count = 0 Then Return answer
        Dim rows As ArrayList = coefficientRows(eqs, vars)
        If rows Is Nothing Then
            answer.add("This system cannot be solved with matrices.", "Only a linear system can be written as an augmented matrix.", 1)
            Return answer
        End If
        addStandardForm(answer, eqs, rows, vars)
        Dim n As Integer = vars.Count, r As Integer = rows.Count
        ' The augmented matrix has r rows and n+1 columns; r can differ from n.
        Dim m(r - 1, n) As Double
        For i As Integer = 0 To r - 1
            For j As Integer = 0 To n
                m(i, j) = CType(rows(i), Double())(j)
            Next
        Next
        answer.add(matrixStr(m, n + 1), "Write the system as an augmented matrix: the coefficients of #" & String.Join(",", CType(vars.ToArray(GetType(String)), String())) & "# and the constants in the last column.", 1)

        ' pivotCol(row) records the column that each pivot row leads, so values map back to the
        ' right unknown when a column is skipped.
        Dim pivotCol(r - 1) As Integer
        Dim row As Integer = 0
        ' row is the next row to fill. A column with no nonzero entry at or below row is skipped
        ' and does not use up a row.
        For col As Integer = 0 To n - 1
            If row >= r Then Exit For
            Dim p As Integer = -1
            For i As Integer = row To r - 1
                If Math.Abs(m(i, col)) > 0.000000001 Then p = i : Exit For
            Next
            If p < 0 Then Continue For
            ' The swap brings the first nonzero entry of the column up to the pivot row.
            If p <> row Then
                For j As Integer = 0 To n
                    Dim t As Double = m(p, j) : m(p, j) = m(row, j) : m(row, j) = t
                Next
                answer.add(matrixStr(m, n + 1), "Swap row #" & (p + 1) & "# and row #" & (row + 1) & "#.", 2)
            End If
            Dim piv As Double = m(row, col)
            ' The pivot row is scaled to a leading 1 unless it already has one; [2,4|6] becomes
            ' [1,2|3].
            If Math.Abs(piv - 1) > 0.000000001 Then
                For j As Integer = 0 To n
                    m(row, j) /= piv
                Next
                answer.add(matrixStr(m, n + 1), "Multiply each element of row #" & (row + 1) & "# by #" & New MathString(fracStr(1 / piv)).replaceFrontPlus & "# to make the entry at #" & (row + 1) & "," & (col + 1) & "# a #1#.", 2)
            End If
            ' Row echelon form clears only the rows below the pivot; the reduced form also clears
            ' the rows above.
            Dim first As Integer = row + 1
            If reduced Then first = 0
            For i As Integer = first To r - 1
                If i <> row And Math.Abs(m(i, col)) > 0.000000001 Then
                    Dim f As Double = m(i, col)
                    For j As Integer = 0 To n
                        ' The pivot is 1, so subtracting f times the pivot row zeroes the column;
                        ' [3,-1|5] minus 3*[1,1.5|3.5] gives [0,-5.5|-5.5].
                        m(i, j) -= f * m(row, j)
                    Next
                    ' The sign shown is the opposite of f, and a factor of 1 is left out, so f=-1
                    ' reads "R2=R2+R1".
                    answer.add(matrixStr(m, n + 1), "Perform the row operation #R<S>" & (i + 1) & "<s>=R<S>" & (i + 1) & "<s>" & If(f < 0, "+", "-") & If(Math.Abs(Math.Abs(f) - 1) < 0.000000001, "", New MathString(fracStr(Math.Abs(f))).replaceFrontPlus) & "R<S>" & (row + 1) & "<s>#" & " to make the entry at #" & (i + 1) & "," & (col + 1) & "# a #0#.", 2)
                End If
            Next
            pivotCol(row) = col
            row += 1
        Next
        If reduced Then
            ' Whatever step is last (the final row operation, or the augmented matrix when none
            ' was needed) gets this summary at detail level 1.
            answer.changeDetailLevelLastStep(1, "Use row operations to write the matrix in reduced row echelon form.")
        Else
            answer.changeDetailLevelLastStep(1, "Use row operations to write the matrix in row echelon form.")
        End If

        ' A row 0=c left over decides between no solution and infinitely many.
        For i As Integer = row To r - 1
            ' Rows from row on have all coefficients zero; a nonzero constant there makes the
            ' system inconsistent.
            If Math.Abs(m(i, n)) > 0.000000001 Then
                answer.add("No Solution", "Row #" & (i + 1) & "# reads #0=" & New MathString(fracStr(m(i, n))).replaceFrontPlus & "#, which is never true, so the system has no solution.", 1)
                Return answer
            End If
        Next
        ' Fewer pivot rows than unknowns, with no contradiction, leaves a free unknown.
        If row < n Then
            answer.add("Always True", "There are fewer nonzero rows than unknowns, so the system has infinitely many solutions.", 1)
            Return answer
        End If

        Dim values As New Hashtable
        If reduced Then
            ' In reduced form each pivot row reads 1*unknown = constant, so the last column gives
            ' the value directly.
            For i As Integer = 0 To n - 1
                values(CStr(vars(pivotCol(i)))) = fracStr(m(i, n))
            Next
        Else
            ' Back substitution starts at the last pivot row, whose only unknown is its own.
            For i As Integer = n - 1 To 0 Step -1
                Dim rowVals(n) As Double
                For j As Integer = 0 To n
                    rowVals(j) = m(i, j)
                Next
                Dim v As String = CStr(vars(pivotCol(i)))
                Dim eq As String = linearStr(rowVals, vars)
                For Each known As String In values.Keys
                    ' Values found in later rows are substituted before the row's unknown is
                    ' solved for.
                    If New EquationStr(eq).hasVariable(known) Then eq = New EquationStr(eq).evaluate(known, CStr(values(known)), False)
                Next
                answer.add(eq, "Write row #" & (i + 1) & "# as an equation and substitute the values already found.", 2)
                Dim solved As StepHolder = solveOne(answer, eq, v, "Solve for #" & v & "#.")
                values(v) = New EquationStr(If(solved.last <> "", solved.last, eq)).rightSide.str
            Next
        End If
        addSolution(answer, vars, values)
        Return answer
    End Function

#End Region

#Region " Other systems "

    ''' <summary>
    ''' Solves each equation for var.
    ''' </summary>
    Public Function solveEach(ByVal var As String) As StepHolder
        Dim answer As New StepHolder
        Dim eqs As ArrayList = equations()
        Dim results As New ArrayList
        Dim allTrue As Boolean = True
        For i As Integer = 0 To eqs.Count - 1
            Dim e As New EquationStr(CStr(eqs(i)))
            ' An equation without var is solved for its own unknown.
            Dim v As String = var
            ' An equation without var is solved for its first unknown; with no unknowns at all, v
            ' stays var.
            If Not e.hasVariable(var) And e.varListNoConstants.Count > 0 Then v = CStr(e.varListNoConstants(0))
            Dim sh As StepHolder = New EquationOper(e.str, probInfo, v, False, False, False, False, False, False).solve(False, False, False, False, False, False)
            Dim res As String = If(sh.last <> "", sh.last, e.str)
            ' The first equation that is never true ends the solve, and only its steps are added.
            If sh.noSolution Then
                sh.increaseDetailOneLevel(1, "The " & ordinal(i) & " equation is never true.")
                answer.merge(sh)
                Return answer
            End If
            ' The steps of an equation are merged only if it produced any.
            If sh.stepCount > 0 Then
                If e.varListNoConstants.Count > 0 Then
                    sh.increaseDetailOneLevel(2, "Solve the " & ordinal(i) & " equation for #" & v & "#.")
                Else
                    sh.increaseDetailOneLevel(2, "Simplify the " & ordinal(i) & " equation.")
                End If
                answer.merge(sh)
            End If
            ' Always-true equations are left out of the result. When every equation is always
            ' true, or there are none, the answer is "Always True".
            If Not sh.alwaysTrue Then
                allTrue = False
                results.Add(res)
            End If
        Next
        If allTrue Then
            answer.add("Always True", "Every equation of the system is true.", 1)
        Else
            answer.add(joinSystem(results), "Solve each equation for #" & var & "#.", 1)
        End If
        Return answer
    End Function

    ''' <summary>
    ''' The slope of each line; the last step tells whether the slopes pass the test.
    ''' </summary>
    Private Function compareSlopes(ByVal perpendicular As Boolean) As StepHolder
        Dim answer As New StepHolder
        Dim eqs As ArrayList = equations()
        ' Two equations are needed; only the first two are compared.
        If eqs.Count < 2 Then Return answer
        Dim slopes(1) As String
        Dim vertical(1) As Boolean
        For i As Integer = 0 To 1
            ' Each line is labeled 1 or 2 for findSlopeYIntercept, which is asked for its slope.
            Dim sh As StepHolder = New EquationOper(CStr(eqs(i)), probInfo, "y", False, False, False, False, False, False).findSlopeYIntercept(CStr(i + 1), True, True)
            ' "INFINITY" in the last step marks a vertical line.
            If sh.last.IndexOf("INFINITY") >= 0 Then vertical(i) = True
            If sh.last.IndexOf("No slope") >= 0 Then
                answer.merge(sh)
                Return answer
            End If
            ' The slope is the right side of the last step found.
            slopes(i) = New EquationStr(sh.last).rightSide.str
            sh.increaseDetailOneLevel(1, "Find the slope of the " & ordinal(i) & " line.")
            answer.merge(sh)
            answer.add("m<S>" & (i + 1) & "<s>=" & slopes(i), "The slope of the " & ordinal(i) & " line is #" & New MathString(slopes(i)).replaceFrontPlus & "#.", 1)
        Next
        ' A slope that is not a number becomes NaN, and every comparison with NaN is False.
        Dim m1 As Double = numValue(slopes(0)), m2 As Double = numValue(slopes(1))
        Dim result As Boolean
        If perpendicular Then
            If vertical(0) Or vertical(1) Then
                ' A vertical line is perpendicular only to a slope of 0. Otherwise the product
                ' must be -1; m1=2 and m2=-0.5 give 2*-0.5+1=0.
                result = (vertical(0) And Math.Abs(m2) < 0.000000001) Or (vertical(1) And Math.Abs(m1) < 0.000000001)
            Else
                result = Math.Abs(m1 * m2 + 1) < 0.000000001
            End If
            If result Then
                answer.add("Perpendicular", "The slopes are negative reciprocals of each other, so the lines are perpendicular.", 1)
            Else
                answer.add("Not Perpendicular", "The slopes are not negative reciprocals of each other, so the lines are not perpendicular.", 1)
            End If
        Else
            ' Parallel means both lines vertical, or slopes equal within 1e-9.
            If vertical(0) Or vertical(1) Then result = vertical(0) And vertical(1) Else result = Math.Abs(m1 - m2) < 0.000000001
            If result Then
                answer.add("Parallel", "The slopes are equal, so the lines are parallel.", 1)
            Else
                answer.add("Not Parallel", "The slopes are not equal, so the lines are not parallel.", 1)
            End If
        End If
        ' The graph shows both lines, joined with "_".
        answer.graphInput = CStr(eqs(0)) & "_" & CStr(eqs(1))
        answer.graphExpl = "The graph of the lines #" & New MathString(CStr(eqs(0))).replaceFrontPlus & "# and #" & New MathString(CStr(eqs(1))).replaceFrontPlus & "#."
        Return answer
    End Function

    Public Function equationsParallel() As StepHolder
        Return compareSlopes(False)
    End Function

    Public Function equationsPerpendicular() As StepHolder
        Return compareSlopes(True)
    End Function

    ''' <summary>
    ''' The polynomial equation with the given roots ("2,-3" or "x=2,x=-3"), with leading
    ''' coefficient 1.
    ''' </summary>
    Public Function findEqGivenRoots() As StepHolder
        Dim answer As New StepHolder
        Dim var As String = "x"
        Dim factors As String = ""
        For Each eq As EquationStr In New EquationSystemStr(_problemText.Replace(";", ",")).getAllEq
            Dim root As String = eq.str
            ' "x=2" takes the variable from the left and the root from the right. A bare "2" keeps
            ' the variable found last, "x" by default.
            If eq.equal = "=" Then
                If eq.leftSide.varListNoConstants.Count > 0 Then var = CStr(eq.leftSide.varListNoConstants(0))
                root = eq.rightSide.str
            End If
            If root = "" Then Continue For
            ' Each root adds a factor; the root -3 gives "(+x-(-3))".
            factors &= "(+" & var & "-(" & root & "))"
        Next
        If factors = "" Then Return answer
        answer.add(factors & "=+0", "A root #r# of the equation gives the factor #(" & var & "-r)#.  Write the product of the factors for each root equal to #0#.", 1)
        Dim simp As StepHolder = New PolyOper(factors, probInfo).simplify
        Dim wrapped As New StepHolder
        ' endPoly adds "=+0" to each simplify step, keeping the equation form; it is cleared
        ' before the summary.
        wrapped.endPoly = "=+0"
        For i As Integer = 0 To simp.stepCount - 1
            wrapped.add(simp.stepTextUnformat(i), simp.explText(i, simp.detailLevel(i)), simp.detailLevel(i))
        Next
        wrapped.endPoly = ""
        wrapped.increaseDetailOneLevel(1, "Multiply the factors to find the equation.")
        answer.merge(wrapped)
        Return answer
    End Function

    ''' <summary>
    ''' Variation: the first equation gives the form with the constant k (y=kx, y=k/x, ...); the
    ''' other equations give the known values. k is found from the values, then put back into
    ''' the form, and any unknown left is solved for.
    ''' </summary>
    Public Function variation() As StepHolder
        Dim answer As New StepHolder
        Dim eqs As ArrayList = equations()
        If eqs.Count < 2 Then Return answer
        Dim form As String = CStr(eqs(0))
        Dim known As New Hashtable
        Dim unknown As String = ""
        For i As Integer = 1 To eqs.Count - 1
            Dim e As New EquationStr(CStr(eqs(i)))
            ' A known value is an equation with one unknown on the left and none on the right,
            ' such as "+y=12" or "+x=3".
            If e.leftSide.varListNoConstants.Count = 1 And Not e.rightSide.hasVariableNoConst Then
                known(CStr(e.leftSide.varListNoConstants(0))) = e.rightSide.str
            End If
        Next
        Dim kEq As String = form
        For Each v As String In known.Keys
            ' Example: form "+y=kx" with y=12 and x=3 becomes "12=k*3", which solveOne turns into
            ' k=4.
            kEq = New EquationStr(kEq).evaluate(v, CStr(known(v)), False)
        Next
        answer.add(kEq, "Substitute the known values into #" & New MathString(form).replaceFrontPlus & "#.", 1)
        Dim kSolve As StepHolder = solveOne(answer, kEq, "k", "Solve for the constant of variation #k#.")
        Dim kVal As String = New EquationStr(If(kSolve.last <> "", kSolve.last, kEq)).rightSide.str
        ' k is replaced by its value in the form to give the variation equation.
        Dim withK As String = New EquationStr(form).evaluate("k", kVal, False)
        answer.add(withK, "Replace #k# with #" & New MathString(kVal).replaceFrontPlus & "# in #" & New MathString(form).replaceFrontPlus & "#.", 1)
        Return answer
    End Function

    ''' <summary>
    ''' The constant rate of change (slope) of a linear relation given as an equation or as points.
    ''' </summary>
    Public Function findConstantSlope() As StepHolder
        Dim answer As New StepHolder
        Dim eqs As ArrayList = equations()
        ' With an equation the slope comes from it; otherwise the raw text is passed to
        ' LineSegmentOper, as points.
        If eqs.Count > 0 Then
            Dim sh As StepHolder = New EquationOper(CStr(eqs(0)), probInfo, "y", False, False, False, False, False, False).findSlope
            answer.merge(sh)
        Else
            answer.merge(New LineSegmentOper(_problemText, probInfo).findSlope)
        End If
        Return answer
    End Function

#End Region

#Region " Other editions "

    ''' <summary>
    ''' Two vectors are equal when their components are: "&lt;a,b&gt;=&lt;c,d&gt;" or "(a,b)=(c,d)"
    ''' gives the system a=c, b=d, solved by substitution.
    ''' </summary>
    Public Function vectorEquality() As StepHolder
        Dim answer As New StepHolder
        Dim e As New EquationStr(_problemText)
        ' Angle brackets become parentheses so both vectors read as points.
        Dim l As New PointStr(e.leftSide.str.Replace("<", "(").Replace(">", ")"))
        Dim r As New PointStr(e.rightSide.str.Replace("<", "(").Replace(">", ")"))
        ' The two component equations use joinSystem's layout, so "<a,b>=<1,2>" gives the
        ' equations a=1 and b=2.
        Dim sys As String = "+" & New MathString(l.x.str).replaceFrontPlus & "=" & r.x.str & "<N>+" & New MathString(l.y.str).replaceFrontPlus & "=" & r.y.str & "<n>"
        answer.add(sys, "Two vectors are equal when their corresponding components are equal.", 1)
        ' A new solver on the built text solves the component system by substitution.
        answer.merge(New EquationSystemOper(sys, probInfo).solveSubstitution)
        Return answer
    End Function

    ''' <summary>
    ''' Given one trig value (first equation) and the quadrant or a second condition, finds the
    ''' other trig functions through EquationOper.otherTrigs.
    ''' </summary>
    Public Function otherTrig(ByVal flag As Boolean) As StepHolder
        Dim answer As New StepHolder
        Dim eqs As ArrayList = equations()
        If eqs.Count = 0 Then Return answer
        Dim quad As String = ""
        ' A second equation, if any, is passed on as the quadrant condition; later equations are
        ' ignored.
        If eqs.Count > 1 Then quad = CStr(eqs(1))
        answer.merge(New EquationOper(CStr(eqs(0)), probInfo, "", False, False, False, False, False, False).otherTrigs(quad))
        Return answer
    End Function

    ''' <summary>
    ''' The derivative of y=f(u), u=g(x) by the chain rule dy/dx=dy/du*du/dx.
    ''' </summary>
    Public Function chainDerivative() As StepHolder
        Dim answer As New StepHolder
        Dim eqs As ArrayList = equations()
        If eqs.Count < 2 Then Return answer
        Dim outer As New EquationStr(CStr(eqs(0)))
        Dim inner As New EquationStr(CStr(eqs(1)))
        Dim u As String = New MathString(inner.leftSide.str).replaceFrontPlus
        ' Every "u" in the outer function is replaced by "x", so both functions are differentiated
        ' in x; y=u^2 with u=3x+1 differentiates x^2 and 3x+1.
        answer.merge(chainDerivativeFunc(inner.rightSide.str, outer.rightSide.str.Replace(u, "x")))
        Return answer
    End Function

    ''' <summary>
    ''' inner is the inner function of outer(inner(x)).
    ''' </summary>
    Public Function chainDerivativeFunc(ByVal inner As String, ByVal outer As String) As StepHolder
        Dim answer As New StepHolder
        Dim innerRight As String = inner
        Dim outerRight As String = outer
        If New EquationStr(inner).equal = "=" Then innerRight = New EquationStr(inner).rightSide.str
        If New EquationStr(outer).equal = "=" Then outerRight = New EquationStr(outer).rightSide.str
        ' Both derivatives come from FunctionOper as f and g, and their right sides are read back
        ' below.
        Dim dOuter As StepHolder = New FunctionOper("<O>f,x<o>=" & outerRight, probInfo).derivative("x", 1)
        Dim dInner As StepHolder = New FunctionOper("<O>g,x<o>=" & innerRight, probInfo).derivative("x", 1)
        dOuter.increaseDetailOneLevel(1, "Find the derivative of the outer function.")
        answer.merge(dOuter)
        dInner.increaseDetailOneLevel(1, "Find the derivative of the inner function.")
        answer.merge(dInner)
        Dim outerPrime As String = New EquationStr(dOuter.last).rightSide.str
        Dim innerPrime As String = New EquationStr(dInner.last).rightSide.str
        ' f' is evaluated at g(x) by substituting the inner function for x.
        Dim composed As String = New ComplexPolyStr(outerPrime).evaluate("x", innerRight, False)
        Dim product As String = "(" & composed & ")(" & innerPrime & ")"
        answer.add("+y'=" & product, "By the chain rule, #(f(g(x)))'=f'(g(x))g'(x)#.", 1)
        Dim simp As StepHolder = New PolyOper(product, probInfo).simplify
        ' A simplified form is added only when PolyOper produced steps.
        If simp.last <> "" Then answer.add("+y'=" & simp.last, "Simplify the derivative.", 1)
        Return answer
    End Function

    ''' <summary>
    ''' The volume of the solid formed by rotating the region under y=f(x) between the bounds given
    ''' as x=a, x=b about the axis: by disks, V = pi * integral of r^2, with r the distance of the
    ''' curve from the axis. The integral is evaluated numerically (Simpson's rule).
    ''' </summary>
    Public Function rotationalVolume(ByVal axis As EquationStr) As StepHolder
        Dim answer As New StepHolder
        Dim eqs As ArrayList = equations()
        Dim curve As String = ""
        Dim bounds As New ArrayList
        For Each eq As String In eqs
            Dim e As New EquationStr(eq)
            ' An equation with a variable on its right is the curve (the last one wins). One with
            ' x on its left and only a number on the right is a bound.
            If e.rightSide.hasVariableNoConst Then
                curve = e.rightSide.str
            ElseIf e.leftSide.hasVariable("x") Then
                bounds.Add(numValue(e.rightSide.str))
            End If
        Next
        If curve = "" Or bounds.Count < 2 Then Return answer
        ' The first two bounds are ordered so that a<=b.
        Dim a As Double = Math.Min(CDbl(bounds(0)), CDbl(bounds(1)))
        Dim b As Double = Math.Max(CDbl(bounds(0)), CDbl(bounds(1)))
        Dim shift As String = "+0"
        ' An axis "y=c" shifts the radius by c; without an axis the radius is the curve itself.
        If Not axis Is Nothing AndAlso axis.rightSide.str <> "" Then shift = axis.rightSide.str
        Dim radius As String = "(" & curve & ")-(" & shift & ")"
        answer.add("+r=" & radius, "Using the disk method, the volume is #pi# times the integral of the square of the radius #r# from #x=" & New MathString(fracStr(a)).replaceFrontPlus & "# to #x=" & New MathString(fracStr(b)).replaceFrontPlus & "#.", 2)
        ' Simpson's rule on 200 intervals, weighted 1,4,2,...,4,1. For r=1 on [0,2] the weights
        ' sum to 600 and h=0.01, so V=pi*600*0.01/3=2pi.
        Dim steps As Integer = 200
        Dim h As Double = (b - a) / steps
        Dim total As Double
        For i As Integer = 0 To steps
            Dim x As Double = a + i * h
            ' ToString("R") writes x in round-trip form, so no precision is lost when the text is
            ' evaluated.
            Dim r As Double = numValue(New ComplexPolyStr(radius).evaluate("x", x.ToString("R"), False))
            Dim w As Double = If(i = 0 Or i = steps, 1, If(i Mod 2 = 1, 4, 2))
            total += w * r * r
        Next
        Dim vol As Double = Math.PI * total * h / 3
        answer.add("+V=" & Math.Round(vol, 4).ToString(), "Evaluate the integral.", 1)
        Return answer
    End Function

    ''' <summary>
    ''' The empirical formula from the mass (or percent) of each element, "C=40,H=6.7,O=53.3":
    ''' moles = mass / atomic mass, divided by the smallest, then rounded to whole numbers.
    ''' </summary>
    Public Function empiricalFormula() As StepHolder
        Dim answer As New StepHolder
        Dim masses As New Hashtable
        masses("H") = 1.008 : masses("C") = 12.011 : masses("N") = 14.007 : masses("O") = 15.999
        masses("S") = 32.06 : masses("P") = 30.974 : masses("Cl") = 35.45 : masses("Na") = 22.99
        masses("K") = 39.098 : masses("Ca") = 40.078 : masses("Mg") = 24.305 : masses("Fe") = 55.845
        Dim names As New ArrayList, moles As New ArrayList
        ' Each piece "Element=amount" is split at "="; pieces without "=" are skipped.
        For Each part As String In _problemText.Replace(";", ",").Split(","c)
            If part.IndexOf("=") < 0 Then Continue For
            Dim el As String = part.Split("="c)(0).Replace("+", "").Trim()
            ' "%" is stripped, so percents are read as grams per 100 grams.
            Dim amount As Double = numValue(part.Split("="c)(1).Replace("%", ""))
            ' Unlisted elements and amounts that are not numbers are skipped.
            If Not masses.ContainsKey(el) Or Double.IsNaN(amount) Then Continue For
            names.Add(el)
            moles.Add(amount / CDbl(masses(el)))
            answer.add(el & ": " & amount & "/" & CDbl(masses(el)) & "=" & Math.Round(amount / CDbl(masses(el)), 4), "Divide the mass of #" & el & "# by its atomic mass to find the number of moles.", 2)
        Next
        If names.Count = 0 Then Return answer
        Dim least As Double = Double.MaxValue
        For Each mo As Double In moles
            least = Math.Min(least, mo)
        Next
        Dim mult As Integer = 1
        ' Multipliers 1 to 6 are tried until every ratio is within 0.1 of a whole number; ratios 1
        ' and 1.5 fail at 1 and pass at 2, giving 2:3.
        For mult = 1 To 6
            Dim ok As Boolean = True
            For Each mo As Double In moles
                Dim ratio As Double = mo / least * mult
                If Math.Abs(ratio - Math.Round(ratio)) > 0.1 Then ok = False
            Next
            If ok Then Exit For
        Next
        ' When no multiplier fits, the For loop leaves mult at 7, and the ratios are then rounded
        ' with multiplier 1.
        If mult > 6 Then mult = 1
        Dim formula As String = ""
        For i As Integer = 0 To names.Count - 1
            Dim count As Long = CLng(Math.Round(CDbl(moles(i)) / least * mult))
            formula &= CStr(names(i))
            ' A count of 1 is not written.
            If count > 1 Then formula &= "<S>" & count & "<s>"
        Next
        answer.add(formula, "Divide each number of moles by the smallest and round to whole numbers to find the empirical formula.", 1)
        Return answer
    End Function

#End Region
End Class
