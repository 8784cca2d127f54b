' Solves special problems on one equation, such as intercepts, a tangent line, inverse, range,
' domain, zeros, asymptotes, parallel and perpendicular slopes, derivatives and the opposite-angle
' rewrite, each returning a StepHolder of explained steps. Most routines first call solve to put
' the equation in a usable form, then wrap the resulting right side as a function for
' FunctionOper, PolyOper or PointOper. cEqTxt and var are shared state: inverse, asymptotes, zeros
' and domain overwrite var, and several methods replace cEqTxt with their last step. Calls on the
' same instance therefore build on earlier ones, as range does by reading cEqTxt after inverse has
' rewritten it.
Imports LybraVb

Partial Public Class EquationOper

    ''' <summary>
    ''' The equation being worked on; several methods replace it with their last step, so later
    ''' calls on the instance see the rewritten form.
    ''' </summary>
    Friend cEqTxt As EquationStr

    ''' <summary>
    ''' var is the variable the solving steps work toward; origEquation is set only by the second
    ''' constructor.
    ''' </summary>
    Private var, origEquation As String

    ''' <summary>
    ''' Option flags copied from the first constructor's optional arguments; the second constructor
    ''' leaves all of them at False.
    ''' </summary>
    Private _noValidate, isolate, _noTrigPeriod, _multiplicity, _noMinimizeTrig, _onlyOneTrig, _noRational As Boolean

    ''' <summary>
    ''' Replaced by the caller's ProblemInfo in both constructors and handed to every operator
    ''' object this class creates.
    ''' </summary>
    Private probInfo As New ProblemInfo

    Sub New(ByVal inTxt As String, ByVal pInfo As ProblemInfo, ByVal varToSolveFor As String, Optional ByVal isolateOnly As Boolean = False, Optional ByVal noTrigPeriod As Boolean = False, Optional ByVal multiplicity As Boolean = False, Optional ByVal noMinimizeTrig As Boolean = False, Optional ByVal onlyOneTrig As Boolean = False, Optional ByVal noRational As Boolean = False)
        cEqTxt = New EquationStr(inTxt)
        probInfo = pInfo
        var = varToSolveFor
        _noTrigPeriod = noTrigPeriod
        isolate = isolateOnly
        _multiplicity = multiplicity
        _onlyOneTrig = onlyOneTrig
        _noMinimizeTrig = noMinimizeTrig
        _noRational = noRational
    End Sub
    ''' <summary>
    ''' Keeps the untouched original equation alongside the working text; none of the option flags
    ''' are set here.
    ''' </summary>
    Sub New(ByVal inTxt As String, ByVal pInfo As ProblemInfo, ByVal varToSolveFor As String, ByVal origEq As String)
        cEqTxt = New EquationStr(inTxt)
        probInfo = pInfo
        var = varToSolveFor
        origEquation = origEq
    End Sub
    
#Region "Special Problems"


    Public Function findIntercept() As StepHolder
        Dim oppSt As New StepHolder
        Dim realSt As New StepHolder


        ' fullEq keeps the starting text for the summary step and graph, and the x=0 substitution
        ' is made on a separate copy rather than on cEqTxt.
        Dim fullEq As New EquationStr(cEqTxt.str)
        Dim cEqTxtCopy As New EquationStr(cEqTxt.str)


        ' Runs only for an equation in x and y, or in one of them (a horizontal or vertical line);
        ' any other input returns an empty StepHolder.
        If (cEqTxt.varListNoConstants.Count = 2 And cEqTxt.hasVariable("x") And cEqTxt.hasVariable("y")) Or _
            (cEqTxt.varListNoConstants.Count = 1 And (cEqTxt.hasVariable("x") Or cEqTxt.hasVariable("y"))) Then
            Dim oppEq As String = cEqTxt.evaluate("y", "0")
            Dim stepExp As String = "To find the " & "x-intercept, substitute in #0# for #y# and solve for #x#."
            oppSt.add(oppEq, stepExp, 1)

            Dim oppMult As New StepHolder

            Dim oppMult2 As New StepHolder
            oppMult = New EquationOper(oppEq, probInfo, "x").solve
            ' The last solve step is relabelled at detail levels 2 and 1 so the condensed views
            ' show a single "Solve the equation." step.
            oppMult.changeDetailLevelLastStep(2, "Solve the equation.")
            oppMult.changeDetailLevelLastStep(1, "Solve the equation.")

            oppSt.merge(oppMult)

            Dim calEq2 As String = cEqTxtCopy.evaluate("x", "0")
            stepExp = "To find the " & "y-intercept, substitute in #0# for #x# and solve for #y#."
            oppSt.add(calEq2, stepExp, 1)

            oppMult2 = New EquationOper(calEq2, probInfo, "y").solve

            oppMult2.changeDetailLevelLastStep(2, "Solve the equation.")
            oppMult2.changeDetailLevelLastStep(1, "Solve the equation.")
            oppSt.merge(oppMult2)


            stepExp = "These are the x and y intercepts of the equation #" & fullEq.str & "#."
            ' An equation already solved (y=5 with x=0) gives no solve steps: it is its own answer.
            If oppMult.last = "" Then oppMult.add(oppEq, "Solve the equation.", 1)
            If oppMult2.last = "" Then oppMult2.add(calEq2, "Solve the equation.", 1)
            Dim oppMult2b As String = New MathString(oppMult.last).replaceFrontPlus
            Dim oppMult3 As String = New MathString(oppMult2.last).replaceFrontPlus
            ' Any "i" in a result is read as an imaginary solution, meaning no real intercept on
            ' that axis. For example, an imaginary x result with y=3 gives "No x-intercept, y=3".
            If InStr(oppMult.last, "i") > 0 Then
                If InStr(oppMult2.last, "i") > 0 Then
                    oppSt.add("No x or y intercepts.", stepExp, 1)
                Else
                    oppSt.add("No x-intercept, " & oppMult3, stepExp, 1)
                End If
            Else
                If InStr(oppMult2.last, "i") > 0 Then
                    oppSt.add(oppMult2b & ", No y-intercept", stepExp, 1)
                Else
                    oppSt.add(oppMult2b & ", " & oppMult3, stepExp, 1)
                End If
            End If

            ' Leaves cEqTxt holding the x=0 equation, so later calls on this instance start from
            ' that text.
            cEqTxt = New EquationStr(calEq2)
            ' Solves the whole equation for y to get a graphable form; if that gives no steps, the
            ' original equation is graphed instead.
            realSt = New EquationOper(fullEq.str, probInfo, "y").solve
            Dim items() As String
            Dim item As String
            Dim points() As String
            Dim point As String

            ' Because "no" also matches "no real num", any result containing "no" yields no
            ' points. For imaginary results, only the text before the first "<" is split on
            ' commas.
            If InStr(oppMult.last, "no real num") < 1 And InStr(oppMult.last, "no") < 1 Then
                If oppMult.last.IndexOf("Imag") >= 0 Then
                    items = Split(New EquationStr(oppMult.last.Split("<"c)(0)).rightSide.str, ",")
                Else
                    items = Split(New EquationStr(oppMult.last).rightSide.str, ",")
                End If

            End If
            If InStr(oppMult2.last, "no real num") < 1 And InStr(oppMult2.last, "no") < 1 Then
                points = Split(New EquationStr(oppMult2.last).rightSide.str, ",")
            End If
            If realSt.last = "" Then
                oppSt.graphInput = oppSt.getGraphInput(fullEq.str)
            Else
                oppSt.graphInput = oppSt.getGraphInput(realSt.last)
            End If

            ' Each real, variable-free root r is appended as a graph point "(r,0)" joined by "_".
            ' For example, x=2,-2 adds the points (2,0) and (-2,0).
            If Not items Is Nothing Then
                For Each item In items
                    If InStr(item, "i") <= 0 And Not New ExprStr(item).hasVariableNoConst Then
                        oppSt.graphInput &= "_" & oppSt.getGraphInput("(" & item & ",0)")
                    End If
                Next
            End If
            If Not points Is Nothing Then
                For Each point In points
                    If InStr(point, "i") <= 0 And Not New ExprStr(point).hasVariableNoConst Then
                        oppSt.graphInput &= "_" & oppSt.getGraphInput("(0," & point & ")")
                    End If
                Next
            End If
        End If
        Return oppSt
    End Function

    ''' <summary>
    ''' Clears a constant denominator from an equation whose single-term side is a fraction with the
    ''' variable only in its numerator, by multiplying through, then keeps solving. The left side is
    ''' tried first, and the right side only when the left produced no steps. Nothing is done if the
    ''' initial text contains "*".
    ''' </summary>
    Public Function leftExprIsAFraction() As StepHolder
        Dim answer As New StepHolder

        If Me.cEqTxt.initStr.charCount("*") = 0 Then


            If Me.cEqTxt.leftSide.numberOfTerms = 1 Then
                Dim leftFrac As ComplexExprStr = Me.cEqTxt.leftSide.getExpr(0)
                If leftFrac.numerator.hasVariable(Me.var) And leftFrac.isFraction And Not leftFrac.denominator.hasVariable(Me.var) And Not (leftFrac.denominator.frontTerm.isOne And leftFrac.denominator.factorCount = 0) And Not Me.cEqTxt.rightSide.hasVarInRoot Then
                    ' endPoly temporarily appends "=right side" so the parenthesis-removal steps
                    ' on the left side display as whole equations; it is cleared right after.
                    answer.endPoly = Me.cEqTxt.equal & Me.cEqTxt.rightSide.str
                    answer.merge(New ComplexExprOper(Me.cEqTxt.leftSide.str, Me.probInfo).removeParenFront)
                    If answer.last <> "" Then
                        Me.cEqTxt = New EquationStr(answer.last)
                        leftFrac = Me.cEqTxt.leftSide.getExpr(0)
                    End If
                    answer.endPoly = ""

                    ' The equation is rewritten through StepReplacer before dividing, and after
                    ' dividing each key in rep.used is put back into every step with its stored
                    ' value.
                    Dim rep As New StepReplacer
                    Dim newEquation As String = rep.replaceOutEq(Me.cEqTxt)
                    Dim oldEquation As String = Me.cEqTxt.str
                    Me.cEqTxt = New EquationStr(newEquation)
                    ' Dividing each term by 1/d multiplies both sides by d. For example, x/3=4
                    ' divided by 1/3 becomes x=12.
                    answer.merge(Me.divideEachTerm(New ComplexExprStr("1/" & leftFrac.denominator.str)))
                    If answer.problemComplete Then
                        Return answer
                    End If

                    For Each key As String In rep.used
                        answer.replaceVarWithValue(key, rep.Item(key))
                    Next

                    ' Solving continues on the result with the same variable and isolate flag; the
                    ' other option flags are not passed on.
                    answer.merge(New EquationOper(answer.last, Me.probInfo, Me.var, isolate).solve)

                End If
            End If

            If answer.last <> "" Then
                Me.cEqTxt = New EquationStr(answer.last)
            Else

                If Me.cEqTxt.rightSide.numberOfTerms = 1 Then
                    Dim rightfrac As ComplexExprStr = Me.cEqTxt.rightSide.getExpr(0)
                    If rightfrac.numerator.hasVariable(Me.var) And rightfrac.isFraction And Not rightfrac.denominator.hasVariable(Me.var) And Not (rightfrac.denominator.frontTerm.isOne And rightfrac.denominator.factorCount = 0) And Not Me.cEqTxt.leftSide.hasVarInRoot Then
                        Dim rep As New StepReplacer
                        Dim newEquation As String = rep.replaceOutEq(Me.cEqTxt)
                        Dim oldEquation As String = Me.cEqTxt.str
                        Me.cEqTxt = New EquationStr(newEquation)
                        answer.merge(Me.divideEachTerm(New ComplexExprStr("1/" & rightfrac.denominator.str)))
                        If answer.problemComplete Then
                            Return answer
                        End If
                        For Each key As String In rep.used
                            answer.replaceVarWithValue(key, rep.Item(key))
                        Next
                        answer.merge(New EquationOper(answer.last, Me.probInfo, Me.var, isolate).solve)
                        Me.cEqTxt = New EquationStr(answer.last)
                    End If
                End If

            End If

        End If
        Return answer
    End Function


    ''' <summary>
    ''' Builds the line tangent to the curve at xval, or at pt when pt is given. The steps are:
    ''' solve, differentiate (explicitly, or implicitly for dy/dx), evaluate the derivative as the
    ''' slope, find the touching point, then form the point-slope equation.
    ''' </summary>
    Public Function tangentToCurve(ByVal xval As String, ByVal pt As PointStr) As StepHolder
        Dim answer As New StepHolder
        Dim fullEq As String = Me.cEqTxt.str
        answer.merge(Me.solve)
        ' The completion flag set by solve is cleared because this method keeps adding steps past
        ' the solved form.
        answer.problemComplete = False
        answer.add("d/dx " & Me.cEqTxt.rightSide.str, "Find the derivative of the function.  To find the slope of the equation tangent to the line, evaluate the derivative at the desired value of #x#.", 2)

        Dim isImplicit As Boolean
        ' The explicit path runs when cEqTxt("y") is true and the text has no comma. Otherwise all
        ' steps so far are discarded and implicit differentiation of the original equation is used
        ' instead.
        If Me.cEqTxt("y") And Me.cEqTxt.initStr.charCount(",") = 0 Then
            answer.merge(New PolyOper(Me.cEqTxt.rightSide.str, Me.probInfo).derivative("x", New ImplicitInfo, New ArrayList()))
            answer.startPoly = "f'(x)="
            answer.add(New EquationStr(answer.last).rightSide.str, "The derivative of the equation in terms of y, can also be represented as f'(x)", 2)
        Else
            answer = New StepHolder
            isImplicit = True
            answer.merge(New EquationOper(fullEq, Me.probInfo, Me.var).implicitDiff("dy/dx"))
        End If

        ' A supplied point overrides xval with its own x coordinate.
        If pt.str <> "" Then
            xval = pt.x.str
        End If
        Dim substDeriv As New StepHolder
        Dim slope, yscore As String
        If Not isImplicit Then
            Dim func As New FunctionStr(answer.last)
            answer.startPoly = "f'(" & xval & ")="
            substDeriv = New PolyOper(func.rightSide.str, Me.probInfo).evaluate(func.rightSide.initStr, "x", xval)
            substDeriv.changeDetailLevel(3, False)
            substDeriv.changeDetailLevelLastStep(2, "Evaluate the value of the derivative at #x=" & xval & "#.")
            substDeriv.changeDetailLevelLastStep(1, "Evaluate the value of the derivative at #x=" & xval & "#.")
            answer.merge(substDeriv)
            If substDeriv.last <> "" Then
                answer.merge(New PolyOper(substDeriv.last, Me.probInfo).simplify)
            End If
        Else
            Dim eq As New EquationStr(answer.last.Split("="c)(1))
            ' For the implicit case, y is found by evaluating the original equation at x, so xval
            ' must convert with CSng. The derivative is then evaluated at x and afterwards at y;
            ' when the x substitution yields no step, only y is substituted.
            yscore = New EquationOper(fullEq, Me.probInfo, "y").evaluateEq(fullEq, "x", CSng(xval), "y")
            substDeriv.merge(New PolyOper(eq.rightSide.str, Me.probInfo).evaluate(eq.rightSide.initStr, "x", xval))
            If substDeriv.last <> "" Then
                Dim xSubst As String = substDeriv.last
                substDeriv.merge(New PolyOper(xSubst, Me.probInfo).evaluate(New MathString(xSubst), "y", yscore))
            Else
                substDeriv.merge(New PolyOper(eq.rightSide.str, Me.probInfo).evaluate(eq.rightSide.initStr, "y", yscore))
            End If
            answer.merge(substDeriv)
        End If
        answer.startPoly = ""
        ' The slope is read from the right side of the last step, whichever branch produced it.
        slope = New EquationStr(answer.last).rightSide.str
        answer.add("m=" & slope, "The value of the derivative is the slope of the line tangent to the curve at #x=" & xval & "#.", 2)

        Dim pointstr, yval As String
        If pt.str = "" Then
            answer.startPoly = "f(x)="
            answer.add(Me.cEqTxt.rightSide.str, "Evaluate the function at #x=" & xval & "# to find the point the tangent line touches the curve.", 2)
            answer.startPoly = "f(" & xval & ")="
            substDeriv = New PolyOper(Me.cEqTxt.rightSide.str, Me.probInfo).evaluate(Me.cEqTxt.rightSide.initStr, "x", xval)
            substDeriv.changeDetailLevel(3, False)
            substDeriv.changeDetailLevelLastStep(2, "Evaluate the value of the function at #x=" & xval & "#.")
            substDeriv.changeDetailLevelLastStep(1, "Evaluate the value of the function at #x=" & xval & "#.")
            answer.merge(substDeriv)
            If substDeriv.last <> "" Then
                answer.merge(New PolyOper(substDeriv.last, Me.probInfo).simplify)
            End If
            answer.startPoly = ""
            answer.endPoly = ""
            yval = New EquationStr(answer.last).rightSide.str

            ' The point and slope are packed into the form PointOper reads. For example, x=1,
            ' f(1)=3 and m=2 give "(1,3)<N>m=2<n>".
            pointstr = "(" & xval & "," & yval & ")<N>m=" & slope & "<n>"
        Else
            pointstr = pt.str & "<N>m=" & slope & "<n>"
            yval = pt.y.str
        End If

        substDeriv = New PointOper(pointstr, Me.probInfo).pointSlopeEquation
        substDeriv.increaseDetailOneLevel()
        answer.merge(substDeriv)
        ' Graph input joins the curve, the touching point and the tangent line with "_".
        answer.graphInput = cEqTxt.str & "_(" & xval & "," & yval & ")_" & substDeriv.last
        Return answer
    End Function

    ''' <summary>
    ''' The inverse here is obtained by solving the equation for x; on success cEqTxt becomes the
    ''' solved equation, which range depends on.
    ''' </summary>
    Public Function inverse() As StepHolder
        Dim answer As New StepHolder
        Me.var = "x"
        answer.merge(Me.solve)
        If answer.last <> "" Then
            Me.cEqTxt = New EquationStr(answer.last)
        End If
        Return answer
    End Function

    ''' <summary>
    ''' The equation is solved for y and its right side wrapped as "&lt;O&gt;f,x&lt;o&gt;=...".
    ''' After FunctionOper finds the asymptotes, that function notation is turned back into y in
    ''' every step.
    ''' </summary>
    Public Function asymptotes() As StepHolder
        Dim answer As New StepHolder
        Dim fullEq As String = Me.cEqTxt.str
        Me.var = "y"
        answer.merge(Me.solve)
        Dim funcStr As String
        If answer.last <> "" Then
            funcStr = "<O>f,x<o>=" & New EquationStr(answer.last).rightSide.str
        Else
            funcStr = "<O>f,x<o>=" & Me.cEqTxt.rightSide.str
        End If

        answer.merge(New FunctionOper(funcStr, Me.probInfo).findAsymptotes)
        answer.replaceVarWithValue("<O>f,x<o>", "y", "")
        Return answer
    End Function

    Public Function zeros() As StepHolder

        Dim answer As New StepHolder
        Dim fullEq As String = Me.cEqTxt.str
        Me.var = "y"

        answer.merge(Me.solve)
        Dim funcStr As String
        If answer.last <> "" Then
            funcStr = "<O>f,x<o>=" & New EquationStr(answer.last).rightSide.str
        Else
            funcStr = "<O>f,x<o>=" & Me.cEqTxt.rightSide.str
        End If


        ' Uses the same function wrapping as asymptotes, but asks FunctionOper for roots instead.
        answer.merge(New FunctionOper(funcStr, Me.probInfo).findRoots)
        answer.replaceVarWithValue("<O>f,x<o>", "y", "")
        Return answer
    End Function

    ''' <summary>
    ''' Computes the range as the domain of the inverse. Inverse must run first because it rewrites
    ''' cEqTxt. Only the first comma-separated branch of the inverse is used, because the loop exits
    ''' after one pass; it is written as a function of y.
    ''' </summary>
    Public Function range() As StepHolder
        Dim answer As New StepHolder
        Dim fullEq As String = Me.cEqTxt.str
        Dim DBarr As New ArrayList
        answer.merge(Me.inverse)
        Dim rightside As String = Me.cEqTxt.rightSide.str


        Dim domain As String

        Dim oldDomain As String
        Dim funcStr As String
        Dim item As String
        For Each item In rightside.Split(","c)
            oldDomain = item
            funcStr = "<O>f,y<o>=" & item
            answer.merge(New FunctionOper(funcStr, Me.probInfo).domain())
            ' The whole last step is kept when it says "All real numbers", contains "<N>" or is an
            ' inequality; otherwise only its right side is kept.
            If answer.last.IndexOf("All real numbers") < 0 Then
                If answer.last.IndexOf("<N>") >= 0 Or New EquationStr(answer.last).isInequality Then
                    domain = answer.last
                Else
                    domain = New EquationStr(answer.last).rightSide.str
                End If
            Else
                domain = answer.last
            End If
            Exit For
        Next
        answer.add("Range: " & domain, "The domain of the inverse of #" & fullEq & "# is equal to the range of #" & funcStr & "#.", 1)

        Return answer
    End Function


    Public Function domain() As StepHolder
        Dim answer As New StepHolder
        Dim fullEq As String = Me.cEqTxt.str
        Me.var = "y"
        ' Solve is called only when the equation has y; otherwise its right side is used as it
        ' stands.
        If Me.cEqTxt.hasVariable(Me.var) Then
            answer.merge(Me.solve)
        End If
        Dim funcStr As String
        If answer.last <> "" Then
            funcStr = "<O>f,x<o>=" & New EquationStr(answer.last).rightSide.str
        Else
            funcStr = "<O>f,x<o>=" & Me.cEqTxt.rightSide.str
        End If
        answer.merge(New FunctionOper(funcStr, Me.probInfo).domain)
        answer.replaceVarWithValue("<O>f,x<o>", "y", "")
        Return answer
    End Function

    ''' <summary>
    ''' Repeats the slope found by findSlope as the parallel slope, since parallel lines share it.
    ''' </summary>
    Public Function paraSlope() As StepHolder
        Dim answer As New StepHolder
        answer.merge(Me.findSlope())
        answer.add("m<S>parallel<s>=" & answer.rightSide, "All lines that are parallel to #" & Me.cEqTxt.str & "# have the same slope of #" & answer.rightSide & "#.", 2)
        Return answer

    End Function

    Public Function perpSlope() As StepHolder
        Dim answer As New StepHolder
        answer.merge(Me.findSlope())
        Dim num, den, slope As String
        ' When "slope" appears in the last step past its first character, the line is taken as
        ' vertical, and its perpendicular slope is shown as "-1/(INFINITY)" simplifying to "+0".
        If answer.last.IndexOf("slope") > 0 Then
            slope = "INFINITY"
        Else
            slope = New EquationStr(answer.last).rightSide.str
        End If
        If slope = "INFINITY" Then
            answer.startPoly = "m<S>perp<s>="
            num = "-1/(INFINITY)"
            den = "+0"
        Else
            answer.startPoly = "m<S>perp<s>="
            ' Otherwise the negative reciprocal is simplified by PolyOper. For example, a slope of
            ' 2/3 becomes "-1/(2/3)", then -3/2.
            num = "-1/(" & slope & ")"
            den = New PolyOper(num, Me.probInfo).simplify.last
        End If


        answer.add(num, "The equation of a perpendicular line to #" & Me.cEqTxt.str & "# must have a slope that is the negative reciprocal of the original slope.", 2)
        answer.add(den, "Simplify the result.", 2)
        ' The level 1 explanation is put on the second-to-last step, so the condensed view keeps
        ' the reason for the negative reciprocal.
        answer.setExplanations(1, "The equation of a perpendicular line to #" & Me.cEqTxt.str & "# must have a slope that is the negative reciprocal of the original slope.", answer.stepCount - 1)
        Return answer

    End Function
    
#End Region
    Public Function nthDerivative(ByVal n As Integer) As StepHolder
        Dim answer As New StepHolder
        ' The independent variable is the first variable of the right side once the Chr(2) e
        ' Chr(3) sequence is removed.
        Dim ind As String = (New PolyStr(Me.cEqTxt.rightSide.str.Replace(Chr(2) & "e" & Chr(3), ""))).getVar(0)
        answer.merge(New PolyOper(Me.cEqTxt.rightSide.str, Me.probInfo).nthDerivative(n, ind, New ArrayList, New ImplicitInfo, False))
        Dim strDeriv As String = New MultiIneqStr(answer.last).rightSide.str
        ' The result is shown in Leibniz notation. For example, n=2 with y and x gives
        ' "d^2^y/dx^2^=" followed by the derivative.
        answer.add("d^" & n & "^" & Me.cEqTxt.leftSide.getVar(0) & "/d" & ind & "^" & n & "^=" & strDeriv, "The derivative of #" & Me.cEqTxt.leftSide.getVar(0) & "# with respect to #" & ind & "# is #" & strDeriv & "#.", 2)
        Return answer
    End Function
    Public Function derivative() As StepHolder
        Dim answer As New StepHolder
        ' Every "e" and "i" character is also stripped before picking the variable, so neither can
        ' be chosen as the one to differentiate by.
        Dim ind As String = (New PolyStr(Me.cEqTxt.rightSide.str.Replace(Chr(2) & "e" & Chr(3), "").Replace("e", "").Replace("i", ""))).getVar(0)
        answer.merge(New PolyOper(Me.cEqTxt.rightSide.str, Me.probInfo).derivative(ind, New ImplicitInfo, New ArrayList))
        Dim strDeriv As String = New EquationStr(answer.last).rightSide.str
        answer.add("d" & Me.cEqTxt.leftSide.getVar(0) & "/d" & ind & "=" & strDeriv, "The derivative of #" & Me.cEqTxt.leftSide.getVar(0) & "# with respect to #" & ind & "# is #" & strDeriv & "#.", 2)
        Return answer
    End Function

    ''' <summary>
    ''' Rewrites a single trig term with a negative argument, when each side has exactly one term.
    ''' For sin, csc, tan and cot the minus moves outside, and the right side is negated by
    ''' simplifying "-(...)". For example, sin(-2x)=y gives -sin(2x)=y, then sin(2x)=-y. For cos and
    ''' sec the sign is simply dropped.
    ''' </summary>
    Public Function removeOppAngle() As StepHolder
        Dim answer As New StepHolder

        If Me.cEqTxt.leftSide.numberOfTerms = 1 And Me.cEqTxt.rightSide.numberOfTerms = 1 Then
            Dim left As New TrigTermStr(Me.cEqTxt.leftSide.str)

            If left.inside.getExpr(0).isNegative Then
                'original problem: replace sin(-2x)=y with -sin(2x)=y (-siny=sin(-y))


                If left.isSin Or left.isCsc Or left.isTan Or left.isCot Then
                    Dim ans As String = "-@" & left.type & "(" & New ExprStr(left.inside.str).absNoSign & ")&=" & Me.cEqTxt.rightSide.str
                    answer.add(ans, "Use the opposite angle identity that states that #" & left.type & "(-x)=-" & left.type & "(x)#.", 2)
                    ' startPoly prefixes each simplification step with the positive-argument trig
                    ' term, so those steps read as whole equations.
                    answer.startPoly = left.type & "(" & New ExprStr(left.inside.str).absNoSign & ")="
                    Dim resp As StepHolder = New PolyOper("-(" & Me.cEqTxt.rightSide.str & ")", Me.probInfo).simplify
                    answer.merge(resp)
                ElseIf left.isCos Or left.isSec Then
                    Dim ans As String = "@" & left.type & "(" & New ExprStr(left.inside.str).absNoSign & ")&=" & Me.cEqTxt.rightSide.str
                    answer.add(ans, "Use the opposite angle identity that states that #" & left.type & "(-x)=" & left.type & "(x)#.", 2)
                End If
            End If
        End If
        ' The rewritten equation becomes cEqTxt only when a rewrite happened.
        If answer.last <> "" Then
            Me.cEqTxt = New EquationStr(answer.last)
        End If
        Return answer
    End Function
End Class
