' Extends EquationOper with step-producing checks for equations that contain trigonometric terms,
' variables in a denominator, or a left side that can be factored. Each check reads the shared
' cEqTxt equation and the target variable [var]. When it applies, it records human-readable steps
' in a StepHolder, often by running nested EquationOper, PolyOper or TrigPolyOper solvers on
' rebuilt equation strings and merging their steps in. Most checks then reassign cEqTxt to the
' last step, so a later check sees the rewritten equation. When a check does not apply, it returns
' an empty StepHolder and leaves cEqTxt as it was.
Imports LybraVb

Partial Public Class EquationOper

#Region "Mediators"
    ''' <summary>
    ''' Solves equations of the form trig(inside) = constant. It takes the inverse function of both
    ''' sides, simplifies and solves for the first solution, then builds a quadrant-based second
    ''' solution. Finally it appends the period as a multiple of n, unless the _onlyOneTrig or
    ''' _noTrigPeriod flags stop it earlier. The method replaces cEqTxt as it goes and marks the
    ''' StepHolder complete when it produces a final answer.
    ''' </summary>
    Public Function checkForInverseTrig() As StepHolder
        Dim newSteps As New StepHolder(Nothing)
        Dim renewList As New ArrayList
        Dim newVar As String
        ' Applies only when the whole equation is one term per side, [var] sits inside a trig
        ' factor on the left, and the right side is free of [var].
        If cEqTxt.hasTrig And cEqTxt.hasVariable([var]) Then
            If cEqTxt.leftSide.numberOfTerms = 1 And cEqTxt.rightSide.numberOfTerms = 1 Then
                Dim exprOnLeft As ComplexExprStr = cEqTxt.leftSide.getExpr(0)
                Dim exprOnRight As ComplexExprStr = cEqTxt.rightSide.getExpr(0)
                If exprOnLeft.numerator.hasVarInTrigFactor([var]) And Not exprOnRight.hasVariable([var]) Then
                    Dim sideWithExp As ComplexExprStr = cEqTxt.rightSide.getExpr(0)
                    Dim complexTrig As New TrigTermStr(exprOnLeft.str)
                    ' Rewrites the equation as inside = arc(right side), using the arc name taken
                    ' from the parsed trig term, and makes this the new working equation.
                    newVar = complexTrig.inside.str & cEqTxt.equal & "@" & complexTrig.arcType() & "(" & cEqTxt.rightSide.str & ")&"
                    newSteps.add(newVar, "Take the inverse " & complexTrig.typeName & " of both sides of the equation to extract #" & [var] & "# from inside the " & complexTrig.typeName & ".", 1, "", "", False, False, False)
                    cEqTxt = New EquationStr(newVar)
                    ' An imaginary value on the right after the inverse step ends the problem with
                    ' an "Undefined" step, and cEqTxt becomes that step.
                    If cEqTxt.rightSide.hasImag Then
                        newSteps.add("Undefined", "The inverse " & complexTrig.typeName & " of #" & cEqTxt.rightSide.str & "# is undefined.", 2, "", "", False, False, False)
                        newSteps.problemComplete = True
                        cEqTxt = New EquationStr(newSteps.last)
                        Return newSteps
                    End If
                    newSteps.merge(simplify(True, False))
                    If newSteps.problemComplete Then Return newSteps
                    ' With _onlyOneTrig set, only the principal solution is produced: no second
                    ' quadrant solution and no period.
                    If _onlyOneTrig Then Return newSteps
                    ' The right side is captured both before and after the nested solve.
                    ' rightSideInit feeds the second-solution formula, and rightSideEnd is the
                    ' first solution used for comparison and in the final answer.
                    Dim rightSideInit As String = New EquationStr(newSteps.last).rightSide.initStr.replaceFrontPlus()
                    Dim leftSideStr As String = New EquationStr(newSteps.last).leftSide.str
                    newSteps.merge(New EquationOper(newSteps.last, probInfo, [var], False, False, False, False, False, False).solve(False, False, False, False, False, False))
                    Dim rightSideEnd As String = New EquationStr(newSteps.last).rightSide.initStr.replaceFrontPlus()
                    ' If the right side still holds a variable, the result is not a plain angle,
                    ' so no second solution or period is attempted.
                    If cEqTxt.rightSide.hasVariableNoConst Then Return newSteps
                    Dim paren As String
                    ' A decimal first solution pairs with the decimal constant 3.14159 (pi to five
                    ' places); otherwise the backtick token is used, so both solutions share one
                    ' notation.
                    If New ExprStr(rightSideInit).numerator.value.isDecimal() Then
                        paren = "(3.14159)"
                    Else
                        paren = "`"
                    End If
                    Dim secondSol As String
                    Dim secondHint As String
                    ' Picks the second solution by the function family and the sign of the
                    ' original right side. For example, with sin, a positive right side and a
                    ' decimal rightSideInit of 0.5236, newVar becomes leftSide=(3.14159)-0.5236.
                    If complexTrig.isSin() Or complexTrig.isCsc() Then
                        If sideWithExp.isNegative Then
                            newVar = leftSideStr & "=2" & paren & "-" & rightSideInit & "+" & paren
                            secondHint = "The " & complexTrig.typeName & " function is negative in the #3rd# and #4th# quadrants.  To find the second solution, subtract the solultion from #2`#, to find a reference angle.  Next, add this reference angle to #`# to find the solution in the #3rd# quadrant."
                        Else
                            newVar = leftSideStr & "=" & paren & "-" & rightSideInit
                            secondHint = "The " & complexTrig.typeName & " function is positive in the #1st# and #2nd# quadrants.  To find the second solution, subtract the reference angle from #`# to find the solution in the #2nd# quadrant."
                        End If
                    ElseIf complexTrig.isCos() Or complexTrig.isSec() Then
                        If sideWithExp.isNegative Then
                            newVar = leftSideStr & "=2" & paren & "-" & rightSideInit
                            secondHint = "The " & complexTrig.typeName & " function is positive in the #2nd# and #3rd# quadrants.  To find the second solution, subtract the reference angle from #2`# to find the solution in the #3rd# quadrant."
                        Else
                            newVar = leftSideStr & "=2" & paren & "-" & rightSideInit
                            secondHint = "The " & complexTrig.typeName & " function is positive in the #1st# and #4th# quadrants.  To find the second solution, subtract the reference angle from #2`# to find the solution in the #4th# quadrant."
                        End If
                    ElseIf complexTrig.isTan() Then
                        If sideWithExp.isNegative Then
                            newVar = leftSideStr & "=" & rightSideInit & "-" & paren
                            secondHint = "The " & complexTrig.typeName & " function is positive in the #2nd# and #3rd# quadrants.  To find the second solution, subtract the reference angle from #2`# to find the solution in the #3rd# quadrant."
                        Else
                            newVar = leftSideStr & "=" & paren & "+" & rightSideInit
                            secondHint = "The " & complexTrig.typeName & " function is positive in the #1st# and #4th# quadrants.  To find the second solution, subtract the reference angle from #2`# to find the solution in the #4th# quadrant."
                        End If
                    End If
                    Dim SolveSecondSolveSteps As New StepHolder(Nothing)
                    secondSol = ""
                    ' The second-solution equation is solved by a fresh solver. Its steps are
                    ' pushed to detail level 3 and summarised under a single higher-level hint.
                    If secondHint <> "" Then newSteps.add(newVar, secondHint, 2, "", "", False, False, False)
                    Dim rightSideSimpSteps1 As StepHolder = New EquationOper(newVar, probInfo, [var], False, False, False, False, False, False).solve(False, False, False, False, False, False)
                    rightSideSimpSteps1.changeDetailLevel(3, False)
                    rightSideSimpSteps1.changeToHighSetMedLow("Simplify the expression to find the second solution.")
                    SolveSecondSolveSteps.merge(rightSideSimpSteps1)
                    ' The second solution is kept only when it differs from the first. This stops
                    ' a duplicate answer, for example when both branches simplify to the same
                    ' angle.
                    If New EquationStr(SolveSecondSolveSteps.last).rightSide.initStr.replaceFrontPlus() <> rightSideEnd Then
                        newSteps.merge(SolveSecondSolveSteps)
                        secondSol = New EquationStr(newSteps.last).rightSide.str
                    End If
                    ' With _noTrigPeriod set, the answer is the one or two solutions without any
                    ' period term, and the problem is marked complete.
                    If _noTrigPeriod Then
                        newSteps.problemComplete = True
                        If secondSol <> "" Then
                            newSteps.add([var] & "=" & rightSideEnd & "," & secondSol, "The solution to the equation #" & cEqTxt.str & "#.", 2, "", "", False, False, False)
                        End If
                        cEqTxt = New EquationStr(newSteps.last)
                        Return newSteps
                    End If
                    If newSteps.problemComplete Then Return newSteps
                    ' The period comes from the right side of the last step produced by
                    ' findPeriodPhaseAmplitude on the original left-side term.
                    Dim findPeriodSteps As StepHolder = (New SimpleTrigTermOper(exprOnLeft.str, probInfo, False, False)).findPeriodPhaseAmplitude(True)
                    newSteps.merge(findPeriodSteps)
                    Dim periodValue As String = New EquationStr(findPeriodSteps.last).rightSide.str
                    Dim solutionSetHint As String = "The period of the #" & complexTrig.str & "# function is #" & periodValue & "# so values will repeat every #" & periodValue & "# radians in both directions."
                    Dim periodExpr As New ExprStr(periodValue)
                    ' Turns the period into an n-multiple. A fraction P/3 becomes Pn/3, and a
                    ' non-fraction P becomes Pn.
                    If periodExpr.isFraction Then
                        periodValue = periodExpr.numerator.str & "n/" & periodExpr.denominator.str
                    Else
                        periodValue = periodExpr.str & "n"
                    End If
                    If secondSol <> "" Then
                        ' When the second solution equals the period itself (ignoring n and plus
                        ' signs), it is already covered by the first family plus multiples of the
                        ' period. In that case only one family is written, and the families are
                        ' joined with a backslash token.
                        If periodValue.Replace("n", "").Replace("+", "") = secondSol.Replace("+", "") Then
                            newVar = [var] & "=" & rightSideEnd & "\" & periodValue
                        Else
                            newVar = [var] & "=" & rightSideEnd & "\" & periodValue & "," & secondSol & "\" & periodValue
                        End If
                    Else
                        newVar = [var] & "=" & rightSideEnd & "\" & periodValue
                    End If
                    newSteps.add(newVar, solutionSetHint, 2, "", "", False, False, False)
                    newSteps.problemComplete = True
                    cEqTxt = New EquationStr(newSteps.last)
                End If
            End If
        End If
        Return newSteps
    End Function
    ''' <summary>
    ''' Handles equations where [var] sits inside trig factors. It simplifies, swaps sub-expressions
    ''' for placeholder variables through a StepReplacer, solves for each placeholder that wraps
    ''' [var] in a trig factor, then substitutes the original expressions back. If the result is a
    ''' comma-separated list, each listed value is solved for [var] on its own and the results are
    ''' gathered into one solution set.
    ''' </summary>
    Public Function checkForSolveForTrig() As StepHolder
        Dim newSteps As New StepHolder(Nothing)
        If cEqTxt.hasVariable And cEqTxt.hasTrig Then
            ' Simplification runs on a separate EquationOper built from the current text, and its
            ' steps are merged here.
            Dim newVarSteps As StepHolder = New EquationOper(cEqTxt.str, probInfo, [var], False, False, False, False, False, False).simplify(False, False)
            newSteps.merge(newVarSteps)
            Dim newTrig As String
            Dim newVar As String
            Dim solnList As String
            Dim goodReplacer As New StepReplacer
            ' An empty last step means simplify produced nothing, so the unsimplified cEqTxt is
            ' used for the replacement instead.
            If newSteps.last <> "" Then
                newTrig = goodReplacer.replaceOutEq(New EquationStr(newSteps.last))
            Else
                newTrig = goodReplacer.replaceOutEq(cEqTxt)
            End If
            Dim solveForSteps As StepHolder
            ' Only placeholders whose stored expression has [var] inside a trig factor are solved
            ' for. Other placeholders stay as they are until the substitution loop restores them.
            For Each newVar In goodReplacer.used
                If New ComplexFactorStr(goodReplacer.expression(newVar)).hasVarInTrigFactor([var]) Then
                    solveForSteps = New EquationOper(newTrig, probInfo, newVar, False, False, False, False, False, False).solve(False, False, False, False, False, False)
                    newSteps.merge(solveForSteps)
                End If
            Next
            ' Every placeholder, solved or not, is replaced by its original expression in all
            ' collected steps, so the visible steps show the real trig terms again.
            For Each newVar In goodReplacer.used
                newSteps.replaceVarWithValue(newVar, goodReplacer.expression(newVar), "")
            Next
            If newSteps.last <> "" Then
                cEqTxt = New EquationStr(newSteps.last)
            End If
            ' A comma in the right side means several values for the placeholder expression. Each
            ' value becomes its own equation; for example, a left side 2x with values 1,3 is shown
            ' as 2x=1<N>2x=3<n>.
            If cEqTxt.rightSide.initStr.charCount(",") > 0 Then
                Dim newEq As String = ""
                Dim soln As String
                For Each soln In cEqTxt.rightSide.str.Split(CChar(","))
                    If newEq <> "" Then
                        newEq = newEq & "<N>" & cEqTxt.leftSide.str & cEqTxt.equal & soln & "<n>"
                    Else
                        newEq = newEq & cEqTxt.leftSide.str & cEqTxt.equal & soln
                    End If
                Next
                newSteps.add(newEq, "Set up each of the solutions to solve for #" & [var] & "#.", 1, "", "", False, False, False)
                newEq = ""
                Dim solnSteps As StepHolder
                For Each soln In cEqTxt.rightSide.str.Split(CChar(","))
                    newEq = cEqTxt.leftSide.str & cEqTxt.equal & soln
                    newSteps.add(newEq, "Set up the equation to solve for #" & [var] & "#.", 1, "", "", False, False, False)
                    solnSteps = New EquationOper(newEq, probInfo, [var], False, False, False, False, False, False).solve(False, False, False, False, False, False)
                    ' If a sub-solve yields no steps, the raw value is kept in the solution list
                    ' unchanged, so the list always has one entry per comma-separated value.
                    If solnSteps.last <> "" Then
                        solnSteps.changeDetailLevel(3, False)
                        solnSteps.changeDetailLevelLastStep(2, "Solve the equation for #" & [var] & "#.")
                        newSteps.merge(solnSteps)
                        solnList = solnList & New EquationStr(solnSteps.last).rightSide.str & ","
                    Else
                        solnList = solnList & soln & ","
                    End If
                Next
                ' Removes the trailing comma left by the loop before the list is written as
                ' [var]=a,b,...
                solnList = solnList.TrimEnd(CChar(","))
                newSteps.add([var] & "=" & solnList, "The complete solution is the set of all solutions.", 1, "", "", False, False, False)
                cEqTxt = New EquationStr(newSteps.last)
            End If
        End If
        Return newSteps
    End Function
    ''' <summary>
    ''' Returns a new empty StepHolder without inspecting the equation, so callers merging its
    ''' result gain no steps and cEqTxt is unchanged.
    ''' </summary>
    Public Function checkForNegExpSolve() As StepHolder
        Dim newSteps As New StepHolder(Nothing)
        Return newSteps
    End Function
    ''' <summary>
    ''' Applies when the left side is a single fraction with [var] in its denominator. It gathers
    ''' the denominator parts that hold [var] into numTogether and divides each term by
    ''' 1/numTogether, which multiplies those parts back out of the denominator.
    ''' </summary>
    Public Function checkForVarInDenom() As StepHolder
        Dim newSteps As New StepHolder(Nothing)
        Dim numTogether As String
        Dim denomTogether As String
        If cEqTxt.leftSide.numberOfTerms = 1 Then
            Dim complexTerm As ComplexExprStr = cEqTxt.leftSide.getExpr(0)
            If complexTerm.isFraction And complexTerm.denominator.hasVariable([var]) Then
                ' The denominator's front term goes to numTogether when it holds [var]. If [var]
                ' is outside an exponent, only [var] with its caret-marked power is taken;
                ' otherwise the whole front term is taken. A front term without [var] goes to
                ' denomTogether instead.
                If complexTerm.denominator.frontTerm.hasVariable([var]) Then
                    If complexTerm.denominator.frontTerm.hasVariableNotInExp([var]) Then
                        numTogether = [var] & complexTerm.denominator.frontTerm.getPowerWithCarets(CChar([var]))
                    Else
                        numTogether = complexTerm.denominator.frontTerm.str
                    End If
                Else
                    denomTogether = complexTerm.denominator.frontTerm.str
                End If
                Dim faceFacts As FactorStr
                ' Each further factor is sorted the same way by whether it holds [var].
                ' denomTogether is collected but not used in the division below.
                For Each faceFacts In complexTerm.denominator.getFactors()
                    If faceFacts.hasVariable([var]) Then
                        numTogether &= faceFacts.str
                    Else
                        denomTogether &= faceFacts.str
                    End If
                Next
                ' Nothing is divided when no [var] part was found. The leading operator is
                ' stripped so that numTogether can sit under the 1/ of the divisor.
                If numTogether <> "" Then
                    numTogether = (New ExprStr(numTogether)).removeFrontOper()
                    newSteps.merge(Me.divideEachTerm(New ComplexExprStr("1/" & numTogether), "", False, False, False, False))
                End If
            End If
        End If
        Return newSteps
    End Function
    ''' <summary>
    ''' Rewrites an equation with [var] inside several trig terms into one solvable trig form. There
    ''' are three routes: a Pythagorean substitution when the placeholder form has more than one
    ''' variable, squaring both sides or the R-form identity for a two-term sin and cos sum, or
    ''' division by the cos term otherwise. Each route ends by handing the rewritten equation to a
    ''' nested solve.
    ''' </summary>
    Public Function checkForMultiTrig() As StepHolder
        Dim newSteps As New StepHolder(Nothing)
        Dim newVar As String
        ' Skips equations already of the form [var]=value.
        If cEqTxt.hasVarInTrig(Me.var) And Not cEqTxt.isSolveFor(Me.var) Then
            Dim goodReplacer As New StepReplacer
            Dim trigEq As String = goodReplacer.replaceOutEq(cEqTxt)
            ' After the StepReplacer swaps sub-expressions for placeholders, more than one
            ' variable remaining triggers a Pythagorean substitution on the left side.
            If New PolyStr(trigEq).varList().Count > 1 Then
                Dim subPythagSteps As StepHolder = New TrigPolyOper(cEqTxt.leftSide.str, probInfo, False, False, False, False, False, False).subInPythag(0)
                If subPythagSteps.last <> "" Then
                    ' endPoly appends the unchanged right side to every merged left-side step, so
                    ' each step reads as a full equation that EquationStr can parse on the next
                    ' line.
                    newSteps.endPoly = "=" & cEqTxt.rightSide.str
                    newSteps.merge(subPythagSteps)
                    cEqTxt = New EquationStr(newSteps.last)

                    ' The substituted left side is re-replaced with placeholders, simplified as a
                    ' polynomial and arranged. The arrangement falls back to the unsimplified text
                    ' when simplify gives no steps. The placeholders are then swapped back for
                    ' their trig expressions.
                    trigEq = goodReplacer.replaceOutExpr(cEqTxt.leftSide)
                    Dim simpTheSubbedPythag As New StepHolder(Nothing)
                    simpTheSubbedPythag.merge(New PolyOper(trigEq, probInfo).simplify())
                    If simpTheSubbedPythag.last <> "" Then
                        simpTheSubbedPythag.merge(New SimplePolyOper(simpTheSubbedPythag.last, probInfo, False, False, False, False, False, False, False, False, False, False, False, False).arrangePoly(True, False))
                    Else
                        simpTheSubbedPythag.merge(New SimplePolyOper(trigEq, probInfo, False, False, False, False, False, False, False, False, False, False, False, False).arrangePoly(True, False))
                    End If
                    If simpTheSubbedPythag.last <> "" Then
                        For Each newVar In goodReplacer.used
                            simpTheSubbedPythag.replaceVarWithValue(newVar, goodReplacer.expression(newVar), "")
                        Next
                        newSteps.merge(simpTheSubbedPythag)
                        cEqTxt = New EquationStr(newSteps.last)
                    End If
                Else
                    'simplify into one trig value
                    If cEqTxt.hasTrig("sin") And cEqTxt.hasTrig("cos") Then
                        If cEqTxt.leftSide.numberOfTerms = 2 Then
                            ' Two terms with the same front sign and the same factor count are
                            ' squared on both sides before solving. Otherwise the a sin + b cos =
                            ' R sin(x+T) identity is used.
                            If cEqTxt.leftSide.getExpr(0).frontExpr.isSameAs(cEqTxt.leftSide.getExpr(1).frontExpr) And cEqTxt.leftSide.getExpr(0).numerator.factorCount = cEqTxt.leftSide.getExpr(1).numerator.factorCount Then
                                newVar = "(" & cEqTxt.leftSide.str & ")^+2^=(" & cEqTxt.rightSide.str & ")^+2^"
                                newSteps.add(newVar, "Square both sides of the equation.", 2, "", "", False, False, False)
                                cEqTxt = New EquationStr(newVar)
                                newSteps.merge(simplifyLeftSide(False, False, False, False))
                                newSteps.merge(simplifyRightSide(False, False, False))
                                newSteps.merge(New EquationOper(cEqTxt.str, probInfo, Me.var, False, False, False, False, False, False).solve(False, False, False, False, False, False))
                                cEqTxt = New EquationStr(newSteps.last)
                            Else
                                newVar = "asin(x)+bcos(x)=Rsin(x+" & ChrW(7) & ") where R=~(a^2^+b^2^)~ and " & ChrW(7) & "=tan^-1^(b/a)"
                                newSteps.add(newVar, "Use the identity to solve the equation.  In this identity, #" & ChrW(7) & "# represents the angle created by plotting point #(a,b)# on a graph and therefore can be found using #" & ChrW(7) & "=tan^-1^(b/a)#.", 2, "", "", False, False, False)
                                Dim sinTrigTerm As ComplexExprStr = cEqTxt.leftSide.getExpr(0)
                                Dim cosTrigTerm As ComplexExprStr = cEqTxt.leftSide.getExpr(1)
                                Dim newVarFront As String
                                Dim newVarFrontCos As String
                                ' Whichever of the two terms holds sin supplies the sin
                                ' coefficient (newVarFront), and the other supplies the cos
                                ' coefficient. Each coefficient is the term's sign plus its first
                                ' factor when the numerator has more than one factor.
                                If sinTrigTerm.hasSin Then
                                    newVarFront = sinTrigTerm.frontExpr.str
                                    If sinTrigTerm.numerator.factorCount > 1 Then
                                        newVarFront &= sinTrigTerm.numerator.getFactor(0).str
                                    End If
                                    newVarFrontCos = cosTrigTerm.frontExpr.str
                                    If cosTrigTerm.numerator.factorCount > 1 Then
                                        newVarFrontCos &= cosTrigTerm.numerator.getFactor(0).str
                                    End If
                                Else
                                    newVarFrontCos = sinTrigTerm.frontExpr.str
                                    If sinTrigTerm.numerator.factorCount > 1 Then
                                        newVarFrontCos &= sinTrigTerm.numerator.getFactor(0).str
                                    End If
                                    newVarFront = cosTrigTerm.frontExpr.str
                                    If cosTrigTerm.numerator.factorCount > 1 Then
                                        newVarFront &= cosTrigTerm.numerator.getFactor(0).str
                                    End If
                                End If
                                ' A bare sign means a coefficient of one. For example, + and - as
                                ' coefficients give the angle setup tan^-1^(-1/(+1)).
                                If newVarFront = "+" Then newVarFront = "+1"
                                If newVarFrontCos = "+" Then newVarFrontCos = "+1"
                                If newVarFront = "-" Then newVarFront = "-1"
                                If newVarFrontCos = "-" Then newVarFrontCos = "-1"
                                ' startPoly prefixes the merged steps with the angle symbol and an
                                ' equals sign, so the inverse-tangent work reads as the angle =
                                ' ... in the step list.
                                newSteps.startPoly = ChrW(7) & "="
                                newVar = "@tan^-1^(" & newVarFrontCos & "/(" & newVarFront & "))&"
                                newSteps.add(newVar, "Setup the equation to find the value of #T#.", 2, "", "", False, False, False)
                                Dim theFindT As StepHolder = New PolyOper(newVar, probInfo).simplify()
                                theFindT.changeDetailLevel(3, False)
                                theFindT.changeDetailLevelLastStep(2, "Take the inverse tangent to solve the equation for #T#.")
                                theFindT.changeDetailLevelLastStep(2, "Take the inverse tangent to solve the equation for #T#.")
                                newSteps.merge(theFindT)
                                Dim findT As String = theFindT.last
                                ' R is found the same way, as the root of the sum of the squared
                                ' coefficients, with its steps prefixed by R=. startPoly is
                                ' cleared afterwards so later steps are not prefixed.
                                newSteps.startPoly = "R="
                                newVar = "~((" & newVarFront & ")^+2^+(" & newVarFrontCos & ")^+2^)~"
                                Dim theFindR As StepHolder = New PolyOper(newVar, probInfo).simplify()
                                theFindR.changeDetailLevel(3, False)
                                theFindR.changeDetailLevelLastStep(2, "Solve to find the value of #R#.")
                                theFindR.changeDetailLevelLastStep(2, "Solve to find the value of #R#.")
                                newSteps.merge(theFindR)
                                newSteps.startPoly = ""

                                ' If the first term parses with an empty inside, as when a
                                ' coefficient factor comes first, the trig argument is taken from
                                ' its second factor.
                                Dim sinTrigInside As TrigTermStr = New TrigTermStr(sinTrigTerm.str)
                                If sinTrigInside.inside.str = "" And sinTrigTerm.numerator.factorCount > 1 Then
                                    sinTrigInside = New TrigTermStr(sinTrigTerm.numerator.getFactor(1).str)
                                End If
                                ' Builds R sin(inside + angle) = right side from the last results
                                ' of the two sub-simplifications, then solves that single-trig
                                ' equation.
                                newVar = "(" & theFindR.last & ")@sin(" & sinTrigInside.inside.str & "+" & findT & ")&=" & cEqTxt.rightSide.str
                                newSteps.add(newVar, "Substitute the known values into the equation.", 2, "", "", False, False, False)
                                newSteps.merge(New EquationOper(newVar, probInfo, [var], False, False, False, False, False, False).solve(False, False, False, False, False, False))
                                cEqTxt = New EquationStr(newSteps.last)
                            End If
                        Else
                            ' With sin and cos present but not exactly two terms, the argument of
                            ' the cos term is taken. If several terms hold cos, the last one wins.
                            ' Every term on both sides is then divided by cos of that argument.
                            Dim taneTrig As String
                            For Each oneExpr As ComplexExprStr In cEqTxt.leftSide.getExprAll()
                                If oneExpr.hasTrig("cos") Then
                                    taneTrig = New TrigTermStr(oneExpr.str).insideWithParen()
                                End If
                            Next
                            Dim divider As New ComplexExprStr("@cos" & taneTrig & "&")
                            newVar = cEqTxt.leftSide.divideEachTerm(divider, False) & cEqTxt.equal & cEqTxt.rightSide.divideEachTerm(divider, False)
                            newSteps.add(newVar, "Divide each term in the equation by #" & divider.str & "#.", 2, "", "", False, False, False)
                            Dim newEq As New EquationStr(newVar)
                            ' The left side is simplified and minimised as a trig polynomial with
                            ' the new right side appended through endPoly. The right side is then
                            ' simplified with the left side prefixed through startPoly, so both
                            ' passes produce whole equations before the final solve.
                            newSteps.endPoly = cEqTxt.equal & newEq.rightSide.str
                            newSteps.merge(New TrigPolyOper(newEq.leftSide.str, probInfo, False, False, False, False, False, False).simpThenMinimize())
                            If newSteps.last <> "" Then newEq = New EquationStr(newSteps.last)
                            newSteps.endPoly = ""
                            newSteps.startPoly = newEq.leftSide.str & newEq.equal
                            newSteps.merge(New TrigPolyOper(newEq.rightSide.str, probInfo, False, False, False, False, False, False).simplify())
                            newSteps.startPoly = ""
                            newSteps.merge(New EquationOper(newSteps.last, probInfo, [var], False, False, False, False, False, False).solve(False, False, False, False, False, False))
                        End If
                    End If
                End If
            End If
        End If
        Return newSteps
    End Function
    ''' <summary>
    ''' Factors a left side that holds [var], is complex, has paren depth 1 and has no variable in a
    ''' denominator, when the right side has no [var]. It keeps the factored path only if it ends in
    ''' [var]=value; otherwise cEqTxt is restored and no steps are returned.
    ''' </summary>
    Public Function checkForPolyFactor() As StepHolder
        Dim newSteps As New StepHolder(Nothing)
        If cEqTxt.leftSide.hasVariable([var]) And cEqTxt.leftSide.isComplex And cEqTxt.leftSide.parenDepth = 1 And Not cEqTxt.leftSide.hasVarInDenom() And Not cEqTxt.rightSide.hasVariable([var]) Then
            Dim oldEq As String
            Dim factorSteps As New StepHolder(Nothing)
            ' endPoly attaches the right side so that factor steps on the left side are full
            ' equations.
            factorSteps.endPoly = cEqTxt.equal & cEqTxt.rightSide.str
            factorSteps.merge(New ComplexPolyOper(cEqTxt.leftSide.str, probInfo, False, False, False, False, False, False, False, False, False, False, False).factor())
            If factorSteps.last <> "" Then
                ' Continues only when factoring collapses the left side to a single term. oldEq
                ' saves the equation so it can be restored if the factored path fails.
                If New EquationStr(factorSteps.last).leftSide.numberOfTerms = 1 Then
                    oldEq = cEqTxt.str
                    factorSteps.endPoly = ""
                    cEqTxt = New EquationStr(factorSteps.last)

                    ' leftExprIsAFraction runs against the factored equation, which is now cEqTxt.
                    factorSteps.merge(Me.leftExprIsAFraction())

                    ' More than one term after that step returns the partial factoring immediately
                    ' when isolate is set. Otherwise factorThenSolve continues it. A single term
                    ' goes to checkForAlreadyFactored.
                    If cEqTxt.leftSide.numberOfTerms > 1 Then
                        If isolate Then
                            newSteps.merge(factorSteps)
                            cEqTxt = New EquationStr(factorSteps.last)
                            Return newSteps
                        Else
                            factorSteps.merge(factorThenSolve())
                        End If
                    Else
                        factorSteps.merge(checkForAlreadyFactored())
                    End If
                    ' On failure the factor steps are discarded, because the empty newSteps is
                    ' returned, and cEqTxt goes back to the saved equation.
                    If New EquationStr(factorSteps.last).isSolveFor(Me.var) Then
                        cEqTxt = New EquationStr(factorSteps.last)
                        Return factorSteps
                    Else
                        cEqTxt = New EquationStr(oldEq)
                    End If
                End If
            End If
        End If
        Return newSteps
    End Function
#End Region
End Class
