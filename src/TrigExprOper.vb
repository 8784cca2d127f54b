''' <summary>
''' Holds one trigonometric expression as a fraction of factors in cTrigTxt and answers the
''' IOperations requests for it (derivative, integral, limit, simplification, identity rewrites),
''' each returning a StepHolder of displayed steps. Most methods choose a case from the shape of the
''' numerator and denominator, then hand the work to SimpleTrigTermOper, TrigFactorOper,
''' TrigPolyOper, PolyOper or ComplexExprOper. Before merging a helper's steps, startPoly and
''' endPoly are set to the text that surrounds the part being worked on. Many methods replace
''' cTrigTxt with their last step, so the order of calls matters; simplify, for example, runs
''' removeReciprocalsFromDen, factorAndReduce and simplifyNumDen in that order. When generic algebra
''' is needed, trigonometric parts are swapped for placeholder names with a StepReplacer and
''' restored afterwards with replaceVarWithValue.
''' </summary>
Public Class TrigExprOper
    Inherits ExprOperBase
    Implements IOperations
    ''' <summary>
    ''' Current expression that every method reads. simplify, factorAndReduce, movePowerIn,
    ''' simplifyNumDen, removeReciprocalsFromDen, checkForPhythag, the rationalize methods,
    ''' convertToSinCos and evaluateLimit overwrite it with the last step they produce. A later call
    ''' on the same instance therefore starts from the rewritten form, not from the constructor
    ''' input.
    ''' </summary>
    Private cTrigTxt As TrigExprStr
    ''' <summary>
    ''' Given to TrigFactorOper in movePowerIn and simplifyNumDen, but only for the numerator or for
    ''' an unsplit expression; the calls made for the denominator pass False instead.
    ''' </summary>
    Private _noSinCos As Boolean
    ''' <summary>
    ''' Passed through to TrigFactorOper by simplifyNumDen (numerator, denominator and unsplit
    ''' cases) and by checkForPhythag (both numerator and denominator).
    ''' </summary>
    Private _noDoubleTriple As Boolean
    ''' <summary>
    ''' Read only by removeReciprocalsFromDen, where True turns that whole rewrite off.
    ''' </summary>
    Private _noMinimize As Boolean

    ''' <summary>
    ''' Parses inStr into cTrigTxt once; probInfo is the inherited field that is handed to every
    ''' helper operation this class constructs.
    ''' </summary>
    Public Sub New(ByVal inStr As String, ByVal pInfo As ProblemInfo, Optional ByVal lastTerm As Boolean = False, Optional ByVal noSinCos As Boolean = False, Optional ByVal noDoubleTriple As Boolean = False, Optional ByVal noMinimize As Boolean = False)
        cTrigTxt = New TrigExprStr(inStr)
        _noSinCos = noSinCos
        probInfo = pInfo
        _noMinimize = noMinimize
        _noDoubleTriple = noDoubleTriple
    End Sub

    Public Function checkConvergent(ByVal var As String, ByVal start As String, ByVal lim As String) As StepHolder Implements IOperations.checkConvergent
        Dim errOut As New StepHolder(Nothing)
        Return errOut
    End Function

    ''' <summary>
    ''' The rule is chosen from where var occurs. A var-dependent denominator takes the quotient
    ''' rule on the whole text. Otherwise the numerator decides between a single-term derivative and
    ''' the product rule.
    ''' </summary>
    Public Function derivative(ByVal var As String, ByVal implicit As ImplicitInfo, ByVal usedName As ArrayList) As StepHolder Implements IOperations.derivative
        Dim errOut As New StepHolder(Nothing)
        ' The quotient rule gets the complete expression text, not just the numerator, because
        ' both parts are needed.
        If cTrigTxt.denominator.hasVariable(var) Then
            errOut.merge(quotientRule(New ComplexExprStr(cTrigTxt.str), var, implicit, usedName))
        Else
            ' VB gives And higher precedence than Or, so this reads singleFactorOnly Or
            ' (factorCount = 1 And coefficient free of var). For example, 3sin(x) takes the
            ' SimpleTrigTermOper path, while x*sin(x) fails both tests and falls to the product
            ' rule.
            If cTrigTxt.numerator.singleFactorOnly Or cTrigTxt.numerator.factorCount = 1 And cTrigTxt.numerator.frontTerm.hasVariable(var) = False Then
                errOut.merge(New SimpleTrigTermOper(cTrigTxt.str, probInfo, False, False).derivative(var, implicit, usedName, ""))
            Else
                ' Reached when the numerator has several factors or a coefficient that contains
                ' var; only the numerator goes to productRule, because the denominator is known
                ' here not to contain var.
                errOut.merge(productRule(cTrigTxt.numerator, var, implicit, usedName))
            End If
        End If
        Return errOut
    End Function

    ''' <summary>
    ''' Tries strategies in a fixed order and returns as soon as one succeeds. First come
    ''' substitutions for a one-factor-over-one-factor form and a Pythagorean rewrite for sin over
    ''' cos. Then comes a substitution or direct rule, integration by parts, or TrigFactorOper. If
    ''' errOut is still empty at the end, a simplify-then-evaluate fallback runs.
    ''' </summary>
    Public Function integrate(ByVal var As String, ByVal intStr As IntegralStr, ByVal noBar As Boolean) As StepHolder Implements IOperations.integrate
        Dim errOut As New StepHolder(Nothing)
        Dim subOut As StepHolder
        Dim stepOut As New StepHolder(Nothing)
        subOut = New StepHolder(Nothing)
        Dim denTerm As TrigTermStr
        Dim numTerm As TrigTermStr
        ' Special handling applies only when both numerator and denominator hold exactly one
        ' factor. Other shapes skip straight to the general cascade below.
        If cTrigTxt.numerator.factorCount = 1 And cTrigTxt.denominator.factorCount = 1 Then
            If Not cTrigTxt.denominator.getFactor(0).isTrigFactor Then
                ' With a non-trig denominator, the text inside its parentheses is tried as u.
                ' subOut.cantUseSub = False means the substitution went through, and its steps
                ' become the answer.
                subOut = subRule(New ComplexExprStr(cTrigTxt.str), var, cTrigTxt.denominator.getFactor(0).insideParen.str, intStr, noBar, "NOTHING", False)
                If subOut.cantUseSub = False Then
                    errOut.merge(subOut)
                    Return errOut
                End If
            Else
                numTerm = New TrigTermStr(cTrigTxt.numerator.getFactor(0).str)
                denTerm = New TrigTermStr(cTrigTxt.denominator.getFactor(0).str)
                ' A numerator factor that parses with an empty trig type gives no usable u, so the
                ' method gives up with no steps.
                If numTerm.type = "" Then Return errOut
                ' The numerator trig term is rebuilt in the "@...&" notation and tried as u first.
                ' If that fails, the denominator term is tried, so an integrand such as
                ' sin(x)/cos(x) can succeed with u = cos(x).
                subOut = subRule(New ComplexExprStr(cTrigTxt.str), var, "@" & numTerm.typeAndInside & "&", intStr, noBar, "NOTHING", False)
                If subOut.cantUseSub = False Then
                    errOut.merge(subOut)
                    Return errOut
                End If
                subOut = subRule(New ComplexExprStr(cTrigTxt.str), var, "@" & denTerm.typeAndInside & "&", intStr, noBar, "NOTHING", False)
                If subOut.cantUseSub = False Then
                    errOut.merge(subOut)
                    Return errOut
                End If
                ' Fallback when neither substitution worked: a sin factor over a cos factor has
                ' one side rewritten with a Pythagorean identity, is simplified as a polynomial,
                ' and is then integrated.
                If cTrigTxt.numerator.hasSin And cTrigTxt.denominator.hasCos Then
                    Dim numTrig As New TrigTermStr(cTrigTxt.numerator.getFactor(0).str)
                    Dim denTrig As New TrigTermStr(cTrigTxt.denominator.getFactor(0).str)
                    Dim pythOut As StepHolder
                    ' The power texts are compared as strings, and the side with the larger power
                    ' is the one passed to subInPythag.
                    If denTrig.power.str > numTrig.power.str Then
                        pythOut = New TrigPolyOper(denTrig.str, probInfo, False, True, True, True, True, False).subInPythag(0)
                    Else
                        pythOut = New TrigPolyOper(numTrig.str, probInfo, False, True, True, True, True, False).subInPythag(0)
                    End If
                    ' Frames the Pythagorean steps so they display as
                    ' coefficient(...)/denominator; the frame is cleared before the simplification
                    ' steps are merged.
                    stepOut.startPoly = cTrigTxt.numerator.frontTerm.str & "("
                    stepOut.endPoly = ")/" & cTrigTxt.denominator.str
                    stepOut.merge(pythOut)
                    ' Trig parts are swapped for placeholders so PolyOper can simplify the result
                    ' as ordinary algebra; the loop below puts the original trig texts back into
                    ' every merged step.
                    Dim repStr As New StepReplacer
                    Dim repLim As String = repStr.replaceOutExpr(New PolyStr(stepOut.last))
                    Dim simpOut As StepHolder = New PolyOper(repLim, probInfo, False, False, True, False, True, False, False, False, True, False, False, False, False).simplify()
                    For Each s As String In repStr.used
                        simpOut.replaceVarWithValue(s, repStr(s), "")
                    Next
                    stepOut.startPoly = ""
                    stepOut.endPoly = ""
                    stepOut.merge(simpOut)
                    ' updateIntegralSteps is applied to the accumulated steps before the
                    ' polynomial integration is merged, so the earlier rewrites appear inside the
                    ' integral notation held by intStr.
                    stepOut.updateIntegralSteps(intStr)
                    stepOut.merge(New PolyOper(simpOut.last, probInfo).integrate(var, intStr, noBar))
                    errOut.merge(stepOut)
                    Return errOut
                End If
            End If
        End If
        ' General case for a numerator that is a single factor or one factor with a var-free
        ' coefficient; the same And-before-Or precedence applies as in derivative.
        If cTrigTxt.numerator.singleFactorOnly Or cTrigTxt.numerator.factorCount = 1 And cTrigTxt.numerator.frontTerm.hasVariable(var) = False Then
            If cTrigTxt.denominator.hasVariable(var) Then
                ' When var also appears in the denominator, the inside of the numerator trig term
                ' is tried as u; otherwise SimpleTrigTermOper integrates the term directly.
                stepOut.merge(subRule(New ComplexExprStr(cTrigTxt.str), var, New TrigTermStr(cTrigTxt.numerator.str).inside.str, intStr, noBar, "NOTHING", False))
            Else
                stepOut.merge(New SimpleTrigTermOper(cTrigTxt.str, probInfo, False, False).integrate(var, intStr, noBar))
            End If
            ' stepOut is merged into the answer only when substitution did not report cantUseSub;
            ' a failed substitution leaves errOut empty for the fallback at the end.
            If stepOut.cantUseSub = False Then
                errOut.merge(stepOut)
            Else
            End If
        Else
            ' Mirror of the numerator case: with a single-factor denominator and a var-dependent
            ' numerator, the inside of the denominator trig term becomes the u candidate.
            If cTrigTxt.denominator.singleFactorOnly Then
                If cTrigTxt.numerator.hasVariable(var) Then
                    stepOut.merge(subRule(New ComplexExprStr(cTrigTxt.str), var, New TrigTermStr(cTrigTxt.denominator.str).inside.str, intStr, noBar, "NOTHING", False))
                Else
                    stepOut.merge(New SimpleTrigTermOper(cTrigTxt.str, probInfo, False, False).integrate(var, intStr, noBar))
                End If
                If stepOut.cantUseSub = False Then
                    errOut.merge(stepOut)
                Else
                End If
            Else
                ' Integration by parts is used only for a fraction whose numerator coefficient
                ' contains var and whose text has no variable named e. One part is the coefficient
                ' ratio; the other is the first numerator factor.
                If cTrigTxt.isFraction And cTrigTxt.numerator.frontTerm.hasVariable(var) And cTrigTxt.hasVariable("e") = False Then
                    errOut.merge(intByParts(cTrigTxt.numerator.frontTerm.str & "/" & cTrigTxt.denominator.frontTerm.str, cTrigTxt.numerator.getFactor(0).str, var, intStr, cTrigTxt.str))
                Else
                    errOut.merge(New TrigFactorOper(cTrigTxt.str, probInfo, False, False).integrate(var, intStr, noBar))
                End If
            End If
        End If
        ' Last resort when every branch above produced nothing. TrigPolyOper simplifies the
        ' expression, and the integral is rebuilt around the simplified integrand and evaluated by
        ' IntegralOper.
        If errOut.last = "" Then
            Dim strOp As StepHolder = New TrigPolyOper(cTrigTxt.str, probInfo, False, True, True, False, False, True).simplify()
            If strOp.last <> "" Then
                errOut.merge(strOp)
                errOut.updateIntegralSteps(intStr)
                errOut.merge(New IntegralOper(intStr(strOp.last, False), probInfo, False).evaluate())
            End If
        End If
        Return errOut
    End Function

    ''' <summary>
    ''' Classifies the text of a substituted value. The checks run in order: infinity over infinity,
    ''' zero over zero, text containing "Divis", then isUndefined. Only the first match applies, and
    ''' indeterminateForm is set for each of the four.
    ''' </summary>
    Public Function checkIndeterminate(ByVal str As String) As StepHolder Implements IOperations.checkIndeterminate
        Dim errOut As New StepHolder(Nothing)
        Dim trigTxt As New TrigExprStr(str)
        If trigTxt.numerator.hasInfinity And trigTxt.denominator.hasInfinity Then
            errOut.add(trigTxt.str & " is an indeterminate form.", "This is an indeterminate form; infinity divided by infinity can approach any value and therefore cannot be defined.", 2, "", "", False, False, False)
            errOut.indeterminateForm = True
        ElseIf trigTxt.numerator.isZero And trigTxt.denominator.isZero Then
            errOut.indeterminateForm = True
        ElseIf trigTxt.str.IndexOf("Divis") >= 0 Then
            errOut.indeterminateForm = True
            errOut.add(trigTxt.str & " is an indeterminate form.", "Since the expression is undefined, this is an indeterminate form.", 2, "", "", False, False, False)
        ElseIf trigTxt.isUndefined Then
            errOut.indeterminateForm = True
            errOut.add(trigTxt.str & " is an indeterminate form.", "Since the expression is undefined, this is an indeterminate form.", 2, "", "", False, False, False)
        End If
        Return errOut
    End Function

    ''' <summary>
    ''' Handles a limit whose first numerator factor is an arc function. It applies the matching
    ''' function to both sides, which leaves the arc argument. The limit of that argument is
    ''' evaluated and then solved back for the original limit through a temporary name t.
    ''' </summary>
    Public Function inverseLimit(ByVal lim As String, ByVal var As String) As StepHolder Implements IOperations.inverseLimit
        Dim errOut As New StepHolder(Nothing)
        Dim inTerm As New TrigTermStr(cTrigTxt.numerator.getFactor(0).str)
        Dim limStr As LimitStr
        ' For any non-arc first factor, an empty StepHolder is returned, which tells evaluateLimit
        ' to continue with its other methods.
        If inTerm.isArc Then
            limStr = New LimitStr("<L>" & var & ":" & lim & "," & cTrigTxt.str & "<l>")
            ' startPoly frames the inner steps as inverse(limit) = ..., so the merged PolyOper
            ' limit steps show on the right side of that equation.
            errOut.startPoly = inTerm.getInvTerm & "(" & limStr.str & ")="
            errOut.add("@" & inTerm.getInvTerm & "(" & cTrigTxt.str & ")&", "Take the #" & inTerm.getInvTerm & "# of each side of the limit equation.", 1, "", "", False, False, False)
            errOut.add(inTerm.inside.str, "Simplify", 1, "", "", False, False, False)
            ' The limit of the arc argument alone is computed here, and its final step limVal
            ' becomes the value the inverse function must equal.
            Dim innerLim As StepHolder = New PolyOper(inTerm.inside.str, probInfo).evaluateLimit(lim, var)
            errOut.merge(innerLim)
            Dim limVal As String = innerLim.last
            errOut.startPoly = ""
            errOut.add("Let t=" & limStr.str, "Set the value of the limit equal to #t# to make the solution easier to read.", 2, "", "", False, False, False)
            errOut.add("@" & inTerm.getInvTerm & "(t)&=" & limVal, "Set up the same equation with #t# substituted in.", 2, "", "", False, False, False)
            ' EquationOper solves inverse(t) = limVal for t. The right side of the solved equation
            ' is then written back as the value of the original limit.
            errOut.merge(New EquationOper(errOut.last, probInfo, "t", False, True, False, False, True, False).solve(False, False, False, False, False, False))
            errOut.add(limStr.str & "=" & errOut.rightSide(), "Replace the #t# with the actual limit expression to finalize the answer.", 1, "", "", False, False, False)
            errOut.problemComplete = True
            ' problemComplete is set so evaluateLimit returns immediately after this path;
            ' leftHandLimit is set to "yes" as a string flag.
            errOut.leftHandLimit = "yes"
        End If
        Return errOut
    End Function
    ''' <summary>
    ''' Evaluates the limit in stages. The arc-function path comes first, then multiplying out a
    ''' complex form. Next comes direct substitution, and if that is indeterminate, either a
    ''' single-term trig limit or the squeeze theorem with sin or cos bounded by -1 and 1.
    ''' </summary>
    Public Function evaluateLimit(ByVal lim As String, ByVal var As String) As StepHolder Implements IOperations.evaluateLimit
        Dim checkLeft As Boolean
        If lim.IndexOf("^-") <> 0 Then checkLeft = True
        Dim errOut As New StepHolder(Nothing)
        Dim repStr As StepReplacer = New StepReplacer
        ' The placeholder form is used only to test for a complex structure here; it is rebuilt
        ' later before the squeeze theorem, once cTrigTxt may have changed.
        Dim repLim As String = repStr.replaceOutExpr(New ComplexPolyStr(cTrigTxt.str))
        If cTrigTxt.numerator.factorCount = 1 Then
            ' Only a single-factor numerator can be an arc function term, so inverseLimit is tried
            ' only then; a completed answer ends the method.
            errOut.merge(inverseLimit(lim, var))
            If errOut.problemComplete Then Return errOut
        End If
        Dim complexCheck As ExprStr = New ExprStr(repLim)
        ' A complex placeholder form is multiplied out, the trig texts are restored, and cTrigTxt
        ' takes the new form. Substitution below then works on the expanded expression.
        If complexCheck.isComplex Then
            errOut.merge(New ComplexExprOper(repLim, probInfo, False, False, False, False, False, False, False, False, False, False, False).multiplyOutExpr(False, False))
            For Each s As String In repStr.used
                errOut.replaceVarWithValue(s, repStr(s), "")
            Next
            If errOut.last <> "" Then
                cTrigTxt = New TrigExprStr(errOut.last)
            End If
        End If

        Dim bound As StepHolder
        bound = New StepHolder(Nothing)
        ' The one-sided markers "^-^" and "^+^" are removed so that evaluate substitutes a plain
        ' value; bound holds these substitution steps separately from errOut.
        bound = evaluate(cTrigTxt.initStr, var, lim.Replace("^-^", "").Replace("^+^", ""))
        ' A division by zero skips simplification; checkIndeterminate can still flag the result
        ' through its "Divis" or isUndefined checks.
        If Not bound.divideByZero Then bound.merge(New PolyOper(bound.last, probInfo).simplify())
        bound.merge(checkIndeterminate(bound.last))
        Dim strOp As StepHolder
        If bound.indeterminateForm Then
            ' With an indeterminate result, a numerator of several factors over no denominator
            ' factors is simplified first, and cTrigTxt is replaced, so the single-factor test
            ' below may now pass.
            If (cTrigTxt.numerator.factorCount > 1 And cTrigTxt.denominator.factorCount = 0) Then
                strOp = New PolyOper(cTrigTxt.str, probInfo).simplify()
                If strOp.last <> "" Then
                    errOut.merge(strOp)
                    cTrigTxt = New TrigExprStr(errOut.last)
                End If
            End If
        End If
        If cTrigTxt.numerator.factorCount = 1 Then
            ' The special methods run only for a single-factor numerator that is indeterminate, or
            ' whose trig argument has var in a denominator while lim is exactly "0". Otherwise the
            ' substitution steps in bound are simplified and returned.
            If bound.indeterminateForm Or (New TrigTermStr(cTrigTxt.str).inside.hasVarInDenom(var) And lim = "0") Then
                If cTrigTxt.hasTrig Then
                    ' A var-free coefficient and denominator can be kept as a frame, so
                    ' SimpleTrigTermOper takes the limit of the trig factor alone and its steps
                    ' show inside coefficient.../denominator.
                    If Not cTrigTxt.numerator.frontTerm.hasVariable(var) And Not cTrigTxt.denominator.hasVariable(var) Then
                        errOut.startPoly = cTrigTxt.numerator.frontTerm.str
                        If cTrigTxt.isFraction Then
                            errOut.endPoly = "/" & cTrigTxt.denominator.str
                        End If
                        errOut.merge(New SimpleTrigTermOper(cTrigTxt.numerator.getFactor(0).str, probInfo, False, False).evaluateLimit(lim, var))

                    Else

                        ' Squeeze theorem path: the trig part is replaced by one placeholder, and
                        ' that placeholder is substituted by -1 and by 1 to give a lower and an
                        ' upper bounding expression.
                        repLim = repStr.replaceOutExpr(New ComplexPolyStr(cTrigTxt.str))
                        Dim leftLim As String
                        Dim rightLim As String
                        ' Exactly one replaced trig part is required; with none or several, no
                        ' squeeze steps are added and errOut is returned with whatever it holds so
                        ' far.
                        If repStr.used.Count = 1 Then
                            For Each s As String In repStr.used
                                Dim trigFunc As TrigTermStr = New TrigTermStr(repStr(s))
                                ' Only sin and cos get the -1..1 bound. For any other type,
                                ' the squeeze theorem is not attempted.
                                If (trigFunc.type = "sin" Or trigFunc.type = "cos") Then
                                    errOut.add("-1<=" & repStr(s) & "<=1", "The #" & trigFunc.type & "# function always has a value between #-1# and #1# inclusive.", 2, "", "", True, False, False)
                                    ' For example, x^2 sin(1/x) with x going to 0 gives the bounds
                                    ' x^2(-1) and x^2(1). Both limits are 0, so the steps below
                                    ' conclude that the limit is 0.
                                    leftLim = repLim.Replace(s, "(-1)")
                                    rightLim = repLim.Replace(s, "(1)")
                                Else
                                    Return errOut
                                End If
                            Next
                            Dim leftIneq As String = leftLim & "<=" & cTrigTxt.str & "<=" & rightLim
                            Dim leftIneqIns As String = "Set up the inequality using the squeeze theorem principle, replacing the oscillating trigonometric function with its limits of #-1# and #1#.  If the limit of the left-hand function and right-hand function can be found and are equal then it has to be true that it also equals the limit of #" & cTrigTxt.str & "#."
                            errOut.add(leftIneq, leftIneqIns, 2, "", "", True, False, False)

                            ' Limit texts are built in the LIMITvar:lim,expressionENDLIMIT form
                            ' that LimitOper parses.
                            leftLim = "LIMIT" & var & ":" & lim & "," & leftLim & "ENDLIMIT"
                            rightLim = "LIMIT" & var & ":" & lim & "," & rightLim & "ENDLIMIT"
                            Dim strLim As String = "LIMIT" & var & ":" & lim & "," & cTrigTxt.str & "ENDLIMIT"
                            leftIneq = leftLim & "<=" & strLim & "<=" & rightLim
                            leftIneqIns = "Evaluate the limit of each portion of the inequality."
                            errOut.add(leftIneq, leftIneqIns, 2, "", "", True, False, False)
                            ' Each bound is evaluated by a separate LimitOper.
                            ' setSqueezetheoremSteps marks those steps before they are merged
                            ' after their introductory step.
                            Dim leftErr As StepHolder = New LimitOper(leftLim, probInfo).evaluateLimit(False)
                            Dim rightErr As StepHolder = New LimitOper(rightLim, probInfo).evaluateLimit(False)
                            leftErr.setSqueezetheoremSteps(True)
                            rightErr.setSqueezetheoremSteps(True)
                            errOut.add(leftLim, "First, evaluate the limit of the left-hand expression.", 2, "", "", True, False, False)
                            errOut.merge(leftErr)
                            errOut.add(rightLim, "Next, evaluate the limit of the right-hand expression.", 2, "", "", True, False, False)
                            errOut.merge(rightErr)
                            ' Both bounds must give determinate values; their answers are read as
                            ' the right side of each last step and compared as text.
                            If leftErr.indeterminateForm = False And rightErr.indeterminateForm = False Then
                                Dim leftAns As String = New EquationStr(leftErr.last).rightSide.str
                                Dim rightAns As String = New EquationStr(rightErr.last).rightSide.str
                                If leftAns = rightAns Then
                                    errOut.add(leftAns & "<=" & strLim & "<=" & rightAns, "Substitute the derived limits back into the inequality.", 2, "", "", True, False, False)
                                    errOut.add(leftAns, "Since the limits on either side of the inequality are equal, the limit of #" & cTrigTxt.str & "# is equal to #" & leftAns & "#.", 1, "", "", False, False, False)
                                    errOut.problemComplete = True
                                    Return errOut
                                Else
                                    ' Unequal bound limits produce a "No Convergence" step; in
                                    ' both outcomes problemComplete is set so the caller takes
                                    ' this as the final answer.
                                    errOut.add("No Convergence", "Since the limits on either side of the inequality are not equal, the limit does not converge and therefore does not exist.", 2, "", "", False, False, False)
                                    errOut.problemComplete = True
                                    Return errOut
                                End If
                            End If
                        End If

                    End If
                End If
            Else
                ' In this Else and the next, the substitution steps in bound are simplified once
                ' more and merged; the special paths above never merge bound.
                bound.merge(New PolyOper(bound.last, probInfo).simplify())
                errOut.merge(bound)
            End If
        Else
            bound.merge(New PolyOper(bound.last, probInfo).simplify())
            errOut.merge(bound)
        End If
        Return errOut
    End Function

    ''' <summary>
    ''' Runs removeReciprocalsFromDen, factorAndReduce and simplifyNumDen, each rewriting cTrigTxt
    ''' for the next. Then ExprOper simplification and paren removal are applied twice, with
    ''' simplifyNumDen between them. The method stops early once the result has several terms or is
    ''' complete.
    ''' </summary>
    Public Function simplify() As StepHolder Implements IOperations.simplify
        Dim errOut As New StepHolder(Nothing)
        Dim repStr As New StepReplacer(False, True, "", False, False)
        errOut.merge(removeReciprocalsFromDen)
        errOut.merge(factorAndReduce())
        errOut.merge(simplifyNumDen)
        Dim repLim As String
        ' A multi-term result is no longer a single fraction, so the fraction-based passes below
        ' are skipped.
        If New PolyStr(errOut.last).numberOfTerms > 1 Then
            Return errOut
        ElseIf errOut.problemComplete Then
            Return errOut
        Else
            ' The trig parts are placeholders while ExprOper simplifies the algebra; every merged
            ' step gets the trig texts restored before cTrigTxt is rebuilt.
            repLim = repStr.replaceOutExpr(New ComplexPolyStr(cTrigTxt.str))
            errOut.merge(New ExprOper(repLim, probInfo, False, False, False, False, False, False, False, False, False, False, False, False, False, False).simplify())
            For Each s As String In repStr.used
                errOut.replaceVarWithValue(s, repStr(s), "")
            Next
            If errOut.last <> "" Then cTrigTxt = New TrigExprStr(errOut.last)
            repLim = repStr.replaceOutExpr(New ComplexPolyStr(cTrigTxt.str))
            ' Paren removal runs only when the placeholder form is complex, and it is followed by
            ' the same restore-and-rebuild sequence.
            If New PolyStr(repLim).isComplex Then
                errOut.merge(New ComplexPolyOper(repLim, probInfo, False, False, False, False, False, False, False, False, False, False, False).removeParen())
                For Each s As String In repStr.used
                    errOut.replaceVarWithValue(s, repStr(s), "")
                Next
                If errOut.last <> "" Then cTrigTxt = New TrigExprStr(errOut.last)
            End If
            ' Second round: if the expression is still one term, simplifyNumDen and the same
            ' ExprOper and paren passes run again on the updated cTrigTxt.
            If New PolyStr(cTrigTxt.str).numberOfTerms > 1 Then
                Return errOut
            Else
                errOut.merge(simplifyNumDen)
                If errOut.problemComplete Then
                    Return errOut
                Else
                    repLim = repStr.replaceOutExpr(New ComplexPolyStr(cTrigTxt.str))
                    errOut.merge(New ExprOper(repLim, probInfo, False, False, False, False, False, False, False, False, False, False, False, False, False, False).simplify())
                    For Each s As String In repStr.used
                        errOut.replaceVarWithValue(s, repStr(s), "")
                    Next
                    If errOut.last <> "" Then cTrigTxt = New TrigExprStr(errOut.last)
                    repLim = repStr.replaceOutExpr(New ComplexPolyStr(cTrigTxt.str))
                    If New PolyStr(repLim).isComplex Then
                        errOut.merge(New ComplexPolyOper(repLim, probInfo, False, False, False, False, False, False, False, False, False, False, False).removeParen())
                        For Each s As String In repStr.used
                            errOut.replaceVarWithValue(s, repStr(s), "")
                        Next
                        If errOut.last <> "" Then cTrigTxt = New TrigExprStr(errOut.last)
                    End If
                    Return errOut
                End If
            End If
        End If
    End Function

    Public Function simplifyForLimit(ByVal var As String) As StepHolder Implements IOperations.simplifyForLimit
        Dim errOut As New StepHolder(Nothing)
        Return errOut
    End Function
    ''' <summary>
    ''' Rewrites 1 over a single trig factor as the reciprocal function in the numerator, keeping
    ''' any non-unit denominator coefficient below it, then simplifies the result with TrigPolyOper
    ''' and stores it in cTrigTxt.
    ''' </summary>
    Public Function removeReciprocalsFromDen() As StepHolder
        Dim errOut As New StepHolder(Nothing)
        If _noMinimize = False And cTrigTxt.denominator.hasTrigFactor And cTrigTxt.denominator.factorCount = 1 And cTrigTxt.numerator.isOne Then
            Dim stepStr As String
            Dim trigFactor As TrigTermStr = New TrigTermStr(cTrigTxt.denominator.str)
            Dim trigInvert As String
            ' The reciprocal function is taken as the denominator of the inverted trig factor's
            ' text, in the same way convertToSinCosOnce gets cos from sec.
            trigInvert = New ExprStr(trigFactor.invert).denominator.str
            If cTrigTxt.numerator.isOne Then
                stepStr = cTrigTxt.oper & New TermStr(trigInvert).removeFrontOper
            Else
                stepStr = "+(" & cTrigTxt.numerator.str & "*" & trigInvert & ")"
            End If
            ' A denominator coefficient other than one stays as a divisor. For example,
            ' 1/(2cos(x)) would become the numerator sign and reciprocal over 2.
            If cTrigTxt.denominator.frontTerm.isOne = False Then
                stepStr = stepStr & "/" & cTrigTxt.denominator.frontTerm.str
            End If
            If stepStr <> "" Then
                errOut.add(stepStr, "Replace #" & trigFactor.typeAndInside & "# with an equivalent expression in the numerator.", 1, "", "", False, False, False)
                ' Any rewrite is passed on to TrigPolyOper.simplify, and cTrigTxt takes its last
                ' step so that factorAndReduce works on the rewritten form.
                errOut.merge(New TrigPolyOper(stepStr, probInfo, False, True, False, False, False, False).simplify())
                If errOut.last <> "" Then
                    cTrigTxt = New TrigExprStr(errOut.last)
                End If
            End If
        End If
        Return errOut
    End Function
    Public Function removeExtraParen() As StepHolder
        Dim errOut As New StepHolder(Nothing)
        Return errOut
    End Function
    ''' <summary>
    ''' Applies sum and difference identities. A single trig factor whose argument has two terms is
    ''' expanded by SimpleTrigTermOper. A parenthesized non-trig factor is expanded inside by
    ''' TrigPolyOper.sumDiff, framed by the sign and denominator.
    ''' </summary>
    Public Function sumDiff() As StepHolder Implements IOperations.sumDifference
        Dim errOut As New StepHolder(Nothing)
        If cTrigTxt.numerator.factorCount = 1 Then
            If cTrigTxt.numerator.hasTrigFactor Then
                Dim trigTerm As TrigTermStr = New TrigTermStr(cTrigTxt.str)
                ' An argument of two terms, such as sin(x+y), is expanded. A non-unit coefficient
                ' is shown as a frame of coefficient(...) around the expansion.
                If trigTerm.inside.numberOfTerms = 2 Then
                    If cTrigTxt.numerator.frontTerm.isOne = False Then
                        errOut.startPoly = cTrigTxt.numerator.frontTerm.str & "("
                        errOut.endPoly = ")"
                    End If
                    errOut.merge(New SimpleTrigTermOper(cTrigTxt.str, probInfo, False, False).sumDifference())
                End If
                If errOut.last <> "" Then
                    ' The expanded result is simplified with its detail level raised by one, and
                    ' the frame is cleared first so the simplification steps show on their own.
                    Dim strOp As StepHolder = New PolyOper(errOut.last, probInfo, False, False, False, False, False, False, False, False, True, False, False, False, False).simplify()
                    strOp.increaseDetailOneLevel()
                    errOut.endPoly = ""
                    errOut.startPoly = ""
                    errOut.merge(strOp)
                End If
            Else
                ' A fraction keeps its sign and denominator around the inner expansion, so the
                ' steps display as sign(...)/denominator.
                If cTrigTxt.isFraction Then
                    errOut.startPoly = cTrigTxt.oper & "("
                    errOut.endPoly = ")/" & cTrigTxt.denominator.str
                End If
                errOut.merge(New TrigPolyOper(cTrigTxt.numerator.getFactor(0).insideParen.str, probInfo, False, False, False, False, False, False).sumDiff())
            End If
        End If
        Return errOut
    End Function
    ''' <summary>
    ''' Finds an exact value for one trig factor whose argument holds no variables, constants
    ''' allowed. Large arguments are taken as degrees and converted to radians. The argument is then
    ''' written as a sum or difference of known angles and expanded with sum and difference
    ''' identities.
    ''' </summary>
    Public Function exactValue() As StepHolder
        Dim errOut As New StepHolder(Nothing)
        If cTrigTxt.numerator.singleFactorOnly And cTrigTxt.hasVariableNoConst = False Then
            ' The "^+o^" marker text is removed before parsing, so the factor is read without it.
            Dim trigTerm As New TrigTermStr(cTrigTxt.str.Replace("^+o^", ""))
            If trigTerm.inside.numberOfTerms = 1 Then
                Dim inVal As Double = trigTerm.inside.makeDecimalAndSimplify(False)
                ' An argument with magnitude above 5 is treated as degrees and converted by
                ' ConversionOper; smaller values are kept as radians.
                If Math.Abs(inVal) > 5 And trigTerm.inside.hasVariable = False Then
                    ' Only one turn is removed: 405 becomes 45, -400 becomes -40, and 800 stays
                    ' above 360 as 440.
                    If inVal > 360 Then
                        inVal -= 360
                    ElseIf inVal < -360 Then
                        inVal += 360
                    End If
                    errOut.startPoly = "@" & trigTerm.type & "("
                    errOut.endPoly = ")&"
                    ' Conversion steps are framed as @type(...)& so they read as the trig term;
                    ' the trig term is then reparsed from the converted text with " radians"
                    ' removed.
                    errOut.merge(New ConversionOper(inVal, probInfo).degreeToRadians())
                    trigTerm = New TrigTermStr(errOut.last.Replace(" radians", ""))
                    errOut.startPoly = ""
                    errOut.endPoly = ""
                End If

                ' splitIntoTerms returns a signed sum of candidate angles that simplifies to the
                ' same text as the argument, or "" when no combination of up to three matches.
                Dim missedAng As String = splitIntoTerms("", trigTerm.inside.str)

                If missedAng <> "" Then
                    If missedAng <> "" Then
                        Dim corVal As String
                        Dim missedTerm As String
                        corVal = "@" & trigTerm.type & "(" & missedAng & ")&"
                        Dim missedTerms As New PolyStr(missedAng)
                        ' Builds the list of component terms, such as type(a),type(b), shown in
                        ' the explanation of the split.
                        For Each s As ExprStr In missedTerms.getExprAll()
                            missedTerm = missedTerm & trigTerm.type & "(" & s.str & "),"
                        Next
                        missedTerm = missedTerm.TrimEnd(",")
                        errOut.add(corVal, "Split #" & trigTerm.inside.str & "# into multiple parts that have known values (i.e. #" & missedTerm & "#).", 2, "", "", False, False, False)
                        errOut.merge(New SimpleTrigTermOper(corVal, probInfo, False, False).sumDifference())
                    End If
                End If
            Else
                ' A two-term argument is already a sum or difference, so the identity is applied
                ' without searching for a split.
                If trigTerm.inside.numberOfTerms = 2 Then
                    errOut.merge(New SimpleTrigTermOper(cTrigTxt.str, probInfo, False, False).sumDifference())
                End If
            End If
            If errOut.last <> "" Then
                ' The final simplification removes " radians", so no unit text is left in the last
                ' step.
                errOut.merge(New PolyOper(errOut.last.Replace(" radians", ""), probInfo).simplify())
            End If

        End If
        Return errOut
    End Function
    ''' <summary>
    ''' Shows the sign of a trig value with a unit-circle triangle. It converts large degree
    ''' arguments the same way as exactValue, computes sin and cos numerically, and replaces them
    ''' with standard exact texts. It then signs them by quadrant and simplifies the definition
    ''' ratio.
    ''' </summary>
    Public Function unitCircle() As StepHolder
        Dim errOut As New StepHolder(Nothing)
        Dim trigTerm As New TrigTermStr(cTrigTxt.str.Replace("^+o^", ""))
        Dim inVal As Double = trigTerm.inside.makeDecimalAndSimplify(False)
        If Math.Abs(inVal) > 5 And trigTerm.inside.hasVariable = False Then
            If inVal > 360 Then
                inVal -= 360
            ElseIf inVal < -360 Then
                inVal += 360
            End If
            errOut.startPoly = "@" & trigTerm.type & "("
            errOut.endPoly = ")&"
            errOut.merge(New ConversionOper(inVal, probInfo).degreeToRadians())
            trigTerm = New TrigTermStr(errOut.last.Replace(" radians", ""))
            errOut.startPoly = ""
            errOut.endPoly = ""
        End If
        ' Only a single-term argument is handled; otherwise nothing after the degree conversion is
        ' added.
        If trigTerm.inside.numberOfTerms = 1 Then
            inVal = trigTerm.inside.makeDecimalAndSimplify(False)
            Dim triString As String
            Dim sinValStr As String
            Dim cosValStr As String
            ' Single precision is enough here, because the values are only matched against
            ' standard values by PiStr.checkStandardValues.
            Dim sinVal As Single = Math.Sin(inVal)
            Dim cosVal As Single = Math.Cos(inVal)
            sinValStr = (New PiStr(sinVal)).checkStandardValues().str
            cosValStr = (New PiStr(cosVal)).checkStandardValues().str
            ' Sign by quadrant: (0, pi/2] keeps both positive; [pi/2, pi) negates cos; [pi, 3pi/2)
            ' negates both. Anything else, including 0 and negative angles, negates sin only.
            If inVal <= Math.PI / 2 And inVal > 0 Then
            ElseIf inVal >= Math.PI / 2 And inVal < Math.PI Then
                cosValStr = "-" & cosValStr
            ElseIf inVal >= Math.PI And inVal < 3 * Math.PI / 2 Then
                cosValStr = "-" & cosValStr
                sinValStr = "-" & sinValStr
            Else
                sinValStr = "-" & sinValStr
            End If
            ' The triangle step holds a right angle, the argument, the signed sin and cos texts,
            ' and a hypotenuse of 1.
            triString = "<G>triangle,," & 90 & "," & trigTerm.inside.str & "," & sinValStr & "," & cosValStr & ",1,,,<g>"
            errOut.add(triString, "To find whether the value of #" & cTrigTxt.str & "# is negative or positive, setup a triangle that represents the unit circle based on the definition of #" & trigTerm.type & "#.", 2, "", "", False, False, False)
            errOut.startPoly = trigTerm.definition & "="
            ' The ratio always has the sin text over the cos text, whatever the trig type is;
            ' startPoly shows it as the definition of the term.
            triString = "+(" & sinValStr & ")/(" & cosValStr & ")"
            errOut.add(triString, "Find the value using the definition #" & trigTerm.definition & "#.", 2, "", "", False, False, False)
            errOut.merge(New PolyOper(triString, probInfo).simplify())
        End If
        Return errOut
    End Function

    ''' <summary>
    ''' Depth-first search for a signed sum of the candidate angles in possVal whose PolyOper
    ''' simplification equals valu as text. startStr is the sum built so far and starts as "". The
    ''' result is the matching sum, or "" if none is found.
    ''' </summary>
    Public Function splitIntoTerms(ByVal startStr As String, ByVal valu As String) As String
        Dim possVal As String = "`/3,`/6,`/4"
        Dim foundVal As Hashtable = New Hashtable
        ' Depth limit: a prefix of three terms is not extended further, so at most three candidate
        ' angles are combined, with repeats allowed.
        If New PolyStr(startStr).numberOfTerms > 2 Then Return ""
        ' Every one-step extension, plus or minus each candidate, is checked before any recursion;
        ' this way the shortest match at this level wins.
        For Each s As String In possVal.Split(",")
            Dim inStr As String = startStr & "+" & s
            Dim strOp As StepHolder = New PolyOper(inStr, probInfo).simplify()
            If strOp.last = valu Then Return inStr
            inStr = startStr & "-" & s
            strOp = New PolyOper(inStr, probInfo).simplify()
            If strOp.last = valu Then Return inStr
        Next
        ' Recursion happens only after the direct checks fail. Each plus and minus prefix is
        ' extended in turn, and the first non-empty result is returned.
        For Each s As String In possVal.Split(",")
            Dim term1 As String = startStr & "+" & s
            Dim term2 As String = splitIntoTerms(term1, valu)
            If term2 <> "" Then Return term2
            term1 = startStr & "-" & s
            Dim strOp As StepHolder = New PolyOper(term1, probInfo).simplify()
            If strOp.last = valu Then Return term1
            term2 = splitIntoTerms(term1, valu)
            If term2 <> "" Then Return term2
        Next
        Return ""
    End Function

    ''' <summary>
    ''' True when ins simplifies to exactly the text valu; the comparison is by string.
    ''' </summary>
    Public Function checkVal(ByVal ins As String, ByVal valu As String) As Boolean
        Dim strOp As StepHolder = New PolyOper(ins, probInfo).simplify()
        If strOp.last = valu Then Return True
        Return False
    End Function
    ''' <summary>
    ''' For a single numerator factor whose parentheses hold two terms with no "*", it multiplies
    ''' top and bottom by the conjugate. The expanded form is stored in cTrigTxt, and
    ''' multiplyOutExpr then does the work.
    ''' </summary>
    Public Function rationalizeNumerator() As StepHolder
        Dim errOut As New StepHolder(Nothing)
        If cTrigTxt.numerator.factorCount = 1 Then
            Dim fact As FactorStr
            fact = cTrigTxt.numerator.getFactor(0)
            If fact.insideParen.numberOfTerms = 2 And InStr(fact.insideParen.str, "*") <= 0 Then
                Dim conj As String
                ' The conjugate keeps the first term and flips the sign of the second. For
                ' example, (a-2) gives (a+2), and (a+2) gives (a-2).
                conj = "(" & fact.insideParen.getExpr(0).str
                If fact.insideParen.getExpr(1).isNegative Then
                    conj = conj & "+"
                Else
                    conj = conj & "-"
                End If
                conj = conj & fact.insideParen.getExpr(1).removeFrontOper & ")"
                Dim stepStr As String = cTrigTxt.str & "*" & conj & "/" & conj
                errOut.add(stepStr, "Multiply by a factor of #1# based on the conjugate of the numerator.", 2, "", "", False, False, False)
                stepStr = cTrigTxt.numerator.str & conj & "/" & cTrigTxt.denominator.str & conj
                errOut.add(stepStr, "Multiply the factors in the expression.", 3, "", "", False, False, False)
                ' The label joins the original expression text with ",rationalizeNumer".
                If errOut.last <> "" Then errOut.labels.Add(cTrigTxt.str & ",rationalizeNumer")
                ' When the denominator is the conjugate itself, it is written as that conjugate
                ' squared, and only the numerator is multiplied out (numOnly True).
                If cTrigTxt.denominator.str = conj Then
                    stepStr = cTrigTxt.numerator.str & conj & "/" & cTrigTxt.denominator.str & "^+2^"
                    errOut.add(stepStr, "Multiply the factors in the expression.", 3, "", "", False, False, False)
                    cTrigTxt = New TrigExprStr(errOut.last)
                    errOut.merge(Me.multiplyOutExpr(True, False))
                Else
                    cTrigTxt = New TrigExprStr(errOut.last)
                    errOut.merge(Me.multiplyOutExpr(False, False))
                End If
            End If
        End If
        Return errOut
    End Function
    ''' <summary>
    ''' Like rationalizeNumerator, but the conjugate comes from a single two-term denominator
    ''' factor, and by default only the denominator is multiplied out.
    ''' </summary>
    Public Function rationalizeDenominator() As StepHolder
        Dim errOut As New StepHolder(Nothing)
        If cTrigTxt.denominator.factorCount = 1 Then
            Dim fact As FactorStr
            fact = cTrigTxt.denominator.getFactor(0)
            If fact.insideParen.numberOfTerms = 2 And InStr(fact.insideParen.str, "*") <= 0 Then
                Dim conj As String
                conj = "(" & fact.insideParen.getExpr(0).str
                If fact.insideParen.getExpr(1).isNegative Then
                    conj = conj & "+"
                Else
                    conj = conj & "-"
                End If
                conj = conj & fact.insideParen.getExpr(1).removeFrontOper & ")"
                Dim stepStr As String = cTrigTxt.str & "*" & conj & "/" & conj
                errOut.add(stepStr, "Multiply by a factor of #1# based on the conjugate of the denominator.", 2, "", "", False, False, False)
                stepStr = cTrigTxt.numerator.str & conj & "/" & cTrigTxt.denominator.str & conj
                errOut.add(stepStr, "Multiply the factors in the expression.", 3, "", "", False, False, False)
                If cTrigTxt.denominator.str = conj Then
                    stepStr = cTrigTxt.numerator.str & conj & "/" & cTrigTxt.denominator.str & "^+2^"
                    errOut.add(stepStr, "Multiply the factors in the expression.", 3, "", "", False, False, False)
                    cTrigTxt = New TrigExprStr(errOut.last)
                    errOut.merge(Me.multiplyOutExpr(False, True))
                Else
                    cTrigTxt = New TrigExprStr(errOut.last)
                    ' A denominator factor with a power other than one keeps power minus one
                    ' copies. One copy is multiplied with the conjugate by PolyOper, framed as
                    ' numerator/remaining power(...), and then the whole result is simplified.
                    If fact.power.isNotOne Then
                        stepStr = cTrigTxt.numerator.str & "/"
                        Dim denStr As String
                        ' For a power of 3 this writes (inside)^2^, leaving one copy for the
                        ' product with the conjugate.
                        denStr = "(" & fact.insideParen.str & ")^" & CDbl(fact.power.str) - 1 & "^"
                        stepStr = stepStr & denStr
                        Dim multDen As StepHolder = New PolyOper("(" & fact.insideParen.str & ")" & conj, probInfo).simplify()
                        errOut.startPoly = stepStr & "("
                        errOut.endPoly = ")"
                        errOut.merge(multDen)
                        errOut.merge(New PolyOper(errOut.last, probInfo).simplify())
                    Else
                        errOut.merge(Me.multiplyOutExpr(False, True))
                    End If
                End If
            End If
        End If
        Return errOut
    End Function
    ''' <summary>
    ''' Runs the TrigFactorOper Pythagorean check on the numerator, framed with /denominator, and
    ''' updates cTrigTxt from its result. For a fraction it then checks the denominator, framed with
    ''' numerator/. The last step goes through ComplexPolyOper.removeParen.
    ''' </summary>
    Public Function checkForPhythag() As StepHolder Implements IOperations.checkForPythagIdentity
        Dim errOut As New StepHolder(Nothing)
        If cTrigTxt.isFraction Then
            errOut.endPoly = "/" & cTrigTxt.denominator.str
        End If
        errOut.merge(New TrigFactorOper(cTrigTxt.numerator.str, probInfo, cTrigTxt.isFraction, _noDoubleTriple).checkForPhythag())
        If errOut.last <> "" Then
            cTrigTxt = New TrigExprStr(errOut.last)
        End If
        errOut.startPoly = ""
        errOut.endPoly = ""
        ' The denominator frame uses the updated numerator, because cTrigTxt was just rebuilt from
        ' the numerator's result.
        If cTrigTxt.isFraction Then
            errOut.startPoly = cTrigTxt.numerator.str & "/"
            errOut.merge(New TrigFactorOper(cTrigTxt.denominator.str, probInfo, cTrigTxt.isFraction, _noDoubleTriple).checkForPhythag())
        End If
        errOut.startPoly = ""
        errOut.endPoly = ""
        errOut.merge(New ComplexPolyOper(errOut.last, probInfo, False, False, False, False, False, False, False, False, False, False, False).removeParen())
        Return errOut

    End Function
    ''' <summary>
    ''' Multiplies out the placeholder form with ComplexExprOper and restores the trig texts in
    ''' every step. cTrigTxt itself is left unchanged, which is why the rationalize methods set it
    ''' before calling here.
    ''' </summary>
    Public Function multiplyOutExpr(ByVal numOnly As Boolean, ByVal denOnly As Boolean) As StepHolder Implements IOperations.multiplyOutExpr
        Dim repStr As New StepReplacer(False, True, "", False, False)
        Dim errOut As New StepHolder(Nothing)
        Dim repLim As String = repStr.replaceOutExpr(New ComplexExprStr(cTrigTxt.str))
        Dim stepHold As New StepHolder(Nothing)
        stepHold.merge(New ComplexExprOper(repLim, probInfo, False, False, False, False, False, False, False, False, False, False, False).multiplyOutExpr(numOnly, denOnly))
        For Each s As String In repStr.used
            stepHold.replaceVarWithValue(s, repStr(s), "")
        Next
        errOut.merge(stepHold)
        Return errOut
    End Function
    ''' <summary>
    ''' Replaces a squared single trig factor with its Pythagorean equivalent, numerator first and
    ''' then denominator. Other shapes go to TrigFactorOper.subInPhy. Only the first successful
    ''' substitution is returned.
    ''' </summary>
    Public Function subInPhy() As StepHolder Implements IOperations.subInPhy
        Dim errOut As New StepHolder(Nothing)
        Dim sub1 As String
        Dim id1 As String
        If cTrigTxt.numerator.factorCount = 1 And (cTrigTxt.numerator.hasTrigFactor()) Then
            Dim trigFact As New TrigTermStr(cTrigTxt.numerator.str)
            ' Identity table: sin^2 becomes 1-cos^2, cos^2 becomes 1-sin^2, tan^2 becomes sec^2-1,
            ' cot^2 becomes csc^2-1, sec^2 becomes 1+tan^2, and csc^2 becomes cot^2+1; id1 names
            ' the identity shown in the explanation.
            If trigFact.power.isSquared Then
                Dim inner As String = (New ExprStr(trigFact.insideWithParen).initStr).replaceFrontPlus
                If trigFact.isSin Then
                    sub1 = "+1-@cos^+2^" & inner & "&"
                    id1 = "sin^2^x+cos^2^x=1"
                ElseIf trigFact.isCos Then
                    sub1 = "+1-@sin^+2^" & inner & "&"
                    id1 = "sin^2^x+cos^2^x=1"
                ElseIf trigFact.isTan Then
                    sub1 = "+@sec^+2^" & inner & "&-1"
                    id1 = "tan^2^x+1=sec^2^x"
                ElseIf trigFact.isCot Then
                    sub1 = "+@csc^+2^" & inner & "&-1"
                    id1 = "cot^2^x+1=csc^2^x"
                ElseIf trigFact.isSec Then
                    id1 = "tan^+2^x+1=sec^2^x"
                    sub1 = "+1+@tan^+2^" & inner & "&"
                ElseIf trigFact.isCsc Then
                    sub1 = "+@cot^+2^" & inner & "&+1"
                    id1 = "cot^2^x+1=csc^2^x"
                End If
                ' A coefficient other than one is kept outside the parentheses, so 3sin^2(x)
                ' becomes 3(1-cos^2(x)).
                If Not trigFact.frontTerm.isOne Then
                    sub1 = trigFact.frontTerm.str & "(" & sub1 & ")"
                End If
                errOut.add(sub1, "Replace the #" & trigFact.str & "# with #" & sub1 & "# based on the #" & id1 & "# identity.", 1, "", "", False, False, False)
                Return errOut
            End If
        Else
            ' A numerator that is not one trig factor goes to TrigFactorOper, framed with
            ' /denominator. If that yields nothing for a fraction, the denominator is tried,
            ' framed with numerator/.
            Dim innerOut As StepHolder = New TrigFactorOper(cTrigTxt.numerator.str, probInfo, False, False).subInPhy
            If innerOut.last <> "" Then
                If cTrigTxt.isFraction Then
                    errOut.endPoly = "/" & cTrigTxt.denominator.str
                End If
                errOut.merge(innerOut)
            ElseIf cTrigTxt.isFraction Then
                innerOut = New TrigFactorOper(cTrigTxt.denominator.str, probInfo, False, False).subInPhy
                errOut.startPoly = cTrigTxt.numerator.str & "/"
                errOut.merge(innerOut)
            End If
            If errOut.last <> "" Then Return errOut
        End If
        ' Reached when the numerator was a single trig factor that is not squared, or when no
        ' substitution was found above. The same table is applied to the denominator, this time
        ' using insideWithParen directly.
        If cTrigTxt.denominator.factorCount = 1 And (cTrigTxt.denominator.hasTrigFactor()) Then
            Dim trigFact As New TrigTermStr(cTrigTxt.denominator.str)
            If trigFact.power.isSquared Then
                If trigFact.isSin Then
                    sub1 = "+1-@cos^+2^" & trigFact.insideWithParen & "&"
                    id1 = "sin^2^x+cos^2^x=1"
                ElseIf trigFact.isCos Then
                    sub1 = "+1-@sin^+2^" & trigFact.insideWithParen & "&"
                    id1 = "sin^2^x+cos^2^x=1"
                ElseIf trigFact.isTan Then
                    sub1 = "+@sec^+2^" & trigFact.insideWithParen & "&-1"
                    id1 = "tan^2^x+1=sec^2^x"
                ElseIf trigFact.isCot Then
                    sub1 = "+@csc^+2^" & trigFact.insideWithParen & "&-1"
                    id1 = "cot^2^x+1=csc^2^x"
                ElseIf trigFact.isSec Then
                    id1 = "tan^+2^x+1=sec^2^x"
                    sub1 = "+1+@tan^+2^" & trigFact.insideWithParen & "&"
                ElseIf trigFact.isCsc Then
                    sub1 = "+@cot^+2^" & trigFact.insideWithParen & "&+1"
                    id1 = "cot^2^x+1=csc^2^x"
                End If
                If Not trigFact.frontTerm.isOne Then
                    sub1 = trigFact.frontTerm.str & "(" & sub1 & ")"
                End If
                ' The substitution is shown as numerator/(...), keeping the denominator's new
                ' multi-term form grouped.
                errOut.startPoly = cTrigTxt.numerator.str & "/("
                errOut.endPoly = ")"
                errOut.add(sub1, "Replace the #" & trigFact.str & "# with #" & sub1 & "# based on the #" & id1 & "# identity.", 1, "", "", False, False, False)
                Return errOut
            End If
        Else
            Dim innerOut As StepHolder = New TrigFactorOper(cTrigTxt.denominator.str, probInfo, False, False).subInPhy
            If innerOut.last <> "" Then
                If cTrigTxt.isFraction Then
                    errOut.startPoly = cTrigTxt.numerator.str & "/("
                    errOut.endPoly = ")"
                End If
                errOut.merge(innerOut)
            ElseIf cTrigTxt.isFraction Then
                innerOut = New TrigFactorOper(cTrigTxt.denominator.str, probInfo, False, False).subInPhy
                errOut.startPoly = cTrigTxt.numerator.str & "/"
                errOut.merge(innerOut)
            End If
        End If
        Return errOut
    End Function
    Public Function convertToSinCos() As StepHolder
        Dim errOut As New StepHolder(Nothing)
        Dim cycleNum As Integer
        Dim infLoop As ArrayList
        ' Applies convertToSinCosOnce repeatedly, rebuilding cTrigTxt from the latest step before
        ' each pass, and continues while merge returns True. A pass that adds no step ends the
        ' loop; cycleNum counts the passes.
        Do
            If errOut.last <> "" Then
                cTrigTxt = New TrigExprStr(errOut.last)
            End If
            cycleNum = cycleNum + 1
            If cycleNum > 10 Then
                infLoop.Add(0)
            End If
        Loop While errOut.merge(convertToSinCosOnce)
        Return errOut
    End Function
    ''' <summary>
    ''' One pass that rebuilds the numerator and denominator from their coefficients and factors.
    ''' Each tan, cot, sec and csc is turned into sin and cos, and trig inside parenthesized factors
    ''' is converted recursively. One step is added only when something was replaced.
    ''' </summary>
    Public Function convertToSinCosOnce() As StepHolder
        Dim errOut As New StepHolder(Nothing)
        Dim newDen As String
        ' Both rebuilt parts start from their coefficient texts; every factor is then appended to
        ' one side or the other.
        Dim newNum As String = cTrigTxt.numerator.frontTerm.str
        newDen = cTrigTxt.denominator.frontTerm.str
        Dim startNum As String
        Dim subNum As String
        Dim repNum As Integer
        Dim stepNecessary As Boolean
        For Each fact As FactorStr In cTrigTxt.numerator.getFactors
            If fact.isTrigFactor Then
                Dim trigFunc As New TrigTermStr(fact.str)
                ' sec and csc in the numerator are reciprocals: the reciprocal function (cos or
                ' sin) is appended to the new denominator.
                If trigFunc.isSec Or trigFunc.isCsc Then
                    startNum = trigFunc.type & trigFunc.insideWithParen
                    subNum = New ExprStr(trigFunc.invert).denominator.str
                    repNum = repNum + 1
                    newDen = newDen & subNum
                    subNum = "1/" & subNum
                    stepNecessary = True
                ElseIf trigFunc.isTan Then
                    repNum = repNum + 1
                    startNum = trigFunc.type & trigFunc.insideWithParen
                    ' A coefficient of +1 or -1 is cut down to its sign, so the result reads
                    ' sin(x) rather than 1sin(x).
                    If newNum = "+1" Then newNum = "+"
                    If newNum = "-1" Then newNum = "-"
                    If trigFunc.power.isNotOne Then
                        newNum = newNum & "@sin^" & trigFunc.power.str & "^" & trigFunc.insideWithParen & "&"
                        newDen = newDen & "@cos^" & trigFunc.power.str & "^" & trigFunc.insideWithParen & "&"
                        subNum = "@sin^" & trigFunc.power.str & "^" & trigFunc.insideWithParen & "&/@cos^" & trigFunc.power.str & "^" & trigFunc.insideWithParen & "&"
                    Else
                        newNum = newNum & "@sin" & trigFunc.insideWithParen & "&"
                        newDen = newDen & "@cos" & trigFunc.insideWithParen & "&"
                        subNum = "@sin" & trigFunc.insideWithParen & "&/@cos" & trigFunc.insideWithParen & "&"
                    End If
                    stepNecessary = True
                ElseIf trigFunc.isCot Then
                    repNum = repNum + 1
                    startNum = trigFunc.type & trigFunc.insideWithParen
                    If newNum = "+1" Then newNum = "+"
                    If newNum = "-1" Then newNum = "-"
                    If trigFunc.power.isNotOne Then
                        newDen = newDen & "@sin^" & trigFunc.power.str & "^" & trigFunc.insideWithParen & "&"
                        newNum = newNum & "@cos^" & trigFunc.power.str & "^" & trigFunc.insideWithParen & "&"
                        subNum = "@cos^" & trigFunc.power.str & "^" & trigFunc.insideWithParen & "&/@sin^" & trigFunc.power.str & "^" & trigFunc.insideWithParen & "&"
                    Else
                        newDen = newDen & "@sin" & trigFunc.insideWithParen & "&"
                        newNum = newNum & "@cos" & trigFunc.insideWithParen & "&"
                        subNum = "@cos" & trigFunc.insideWithParen & "&/@sin" & trigFunc.insideWithParen & "&"
                    End If
                    stepNecessary = True
                Else
                    newNum = newNum & trigFunc.str
                End If
            Else
                ' A parenthesized factor that contains trig is converted by a recursive
                ' TrigPolyOper.convertToSinCos; its result replaces the factor only if that call
                ' produced a step.
                If fact.insideParen.hasTrig Then
                    Dim innerNum As StepHolder = New TrigPolyOper(fact.insideParen.str, probInfo, False, False, False, False, False, False).convertToSinCos()
                    If innerNum.last <> "" Then
                        stepNecessary = True
                        repNum = repNum + 1
                        newNum = newNum & "(" & innerNum.last & ")"
                    Else
                        newNum = newNum & fact.str
                    End If
                Else
                    newNum = newNum & fact.str
                End If
            End If
        Next
        For Each fact As FactorStr In cTrigTxt.denominator.getFactors
            If fact.isTrigFactor Then
                Dim trigFunc As New TrigTermStr(fact.str)
                ' In the denominator every function inverts: sec and csc move their reciprocal
                ' into the numerator, tan puts cos up and sin down, and cot puts sin up and cos
                ' down.
                If trigFunc.isSec Or trigFunc.isCsc Then
                    repNum = repNum + 1
                    If newNum = "+1" Then newNum = "+"
                    If newNum = "-1" Then newNum = "-"
                    startNum = trigFunc.type & trigFunc.insideWithParen
                    subNum = New ExprStr(trigFunc.invert).denominator.str
                    newNum = newNum & subNum
                    subNum = "1/" & subNum
                    stepNecessary = True
                ElseIf trigFunc.isTan Then
                    repNum = repNum + 1
                    startNum = trigFunc.type & trigFunc.insideWithParen
                    If newNum = "+1" Then newNum = "+"
                    If newNum = "-1" Then newNum = "-"
                    If trigFunc.power.isNotOne Then
                        newDen = newDen & "@sin^" & trigFunc.power.str & "^" & trigFunc.insideWithParen & "&"
                        newNum = newNum & "@cos^" & trigFunc.power.str & "^" & trigFunc.insideWithParen & "&"
                        subNum = "@sin^" & trigFunc.power.str & "^" & trigFunc.insideWithParen & "&/@cos^" & trigFunc.power.str & "^" & trigFunc.insideWithParen & "&"
                    Else
                        newDen = newDen & "@sin" & trigFunc.insideWithParen & "&"
                        newNum = newNum & "@cos" & trigFunc.insideWithParen & "&"
                        subNum = "@sin" & trigFunc.insideWithParen & "&/@cos" & trigFunc.insideWithParen & "&"
                    End If
                    stepNecessary = True
                ElseIf trigFunc.isCot Then
                    repNum = repNum + 1
                    startNum = trigFunc.type & trigFunc.insideWithParen
                    If newNum = "+1" Then newNum = "+"
                    If newNum = "-1" Then newNum = "-"
                    If trigFunc.power.isNotOne Then
                        newNum = newNum & "@sin^" & trigFunc.power.str & "^" & trigFunc.insideWithParen & "&"
                        newDen = newDen & "@cos^" & trigFunc.power.str & "^" & trigFunc.insideWithParen & "&"
                        subNum = "@cos^" & trigFunc.power.str & "^" & trigFunc.insideWithParen & "&/@sin^" & trigFunc.power.str & "^" & trigFunc.insideWithParen & "&"
                    Else
                        newNum = newNum & "@sin" & trigFunc.insideWithParen & "&"
                        newDen = newDen & "@cos" & trigFunc.insideWithParen & "&"
                        subNum = "@cos" & trigFunc.insideWithParen & "&/@sin" & trigFunc.insideWithParen & "&"
                    End If
                    stepNecessary = True
                Else
                    newDen = newDen & trigFunc.str
                End If
            Else
                If fact.insideParen.hasTrig Then
                    Dim innerNum As StepHolder = New TrigPolyOper(fact.insideParen.str, probInfo, False, False, False, False, False, False).convertToSinCos()
                    If innerNum.last <> "" Then
                        stepNecessary = True
                        repNum = repNum + 1
                        newDen = newDen & "(" & innerNum.last & ")"
                    Else
                        newDen = newDen & fact.str
                    End If
                Else
                    newDen = newDen & fact.str
                End If
            End If
        Next
        ' If everything moved to the denominator, leaving no numerator or only "+", the numerator
        ' becomes +1, so sec(x) becomes +1/cos(x).
        If newDen <> "" And (newNum = "" Or newNum = "+") Then
            newNum = "+1"
        End If
        Dim repStr As String = newNum
        If newDen <> "" Then repStr = repStr & "/" & newDen
        ' With several replacements the explanation is general; with one it names the original
        ' term (startNum) and its replacement (subNum).
        If stepNecessary Then
            If repNum > 1 Then
                errOut.add(repStr, "Replace the expressions with an equivalent expression using the fundamental identities.", 1, "", "", False, False, False)
            Else
                errOut.add(repStr, "Replace #" & startNum & "# with an equivalent expression #" & subNum & "# using the fundamental identities.", 1, "", "", False, False, False)
            End If
        End If
        Return errOut
    End Function
    ''' <summary>
    ''' Simplifies the placeholder form with ComplexExprOper, which lets common factors reduce while
    ''' the trig parts are held fixed. It then restores the trig texts and updates cTrigTxt.
    ''' </summary>
    Public Function factorAndReduce() As StepHolder
        Dim errOut As StepHolder = New StepHolder(Nothing)
        Dim repStr As New StepReplacer(False, True, "", False, False)
        Dim repLim As String = repStr.replaceOutExpr(New ComplexExprStr(cTrigTxt.str))
        errOut.merge(New ComplexExprOper(repLim, probInfo, False, False, False, False, False, False, False, False, False, False, False).simplify())
        For Each s As String In repStr.used
            errOut.replaceVarWithValue(s, repStr(s), "")
        Next
        If errOut.last <> "" Then cTrigTxt = New TrigExprStr(errOut.last)
        Return errOut
    End Function
    ''' <summary>
    ''' Moves trig powers inside factors with TrigFactorOper. The numerator is done first, framed
    ''' with /denominator. The denominator follows, framed with the new numerator, and cTrigTxt
    ''' takes the final step.
    ''' </summary>
    Public Function movePowerIn() As StepHolder
        Dim errOut As New StepHolder(Nothing)
        If cTrigTxt.isFraction Then
            Dim newNum As String
            Dim denomStep As StepHolder
            Dim numStep As StepHolder = New StepHolder(Nothing)
            denomStep = New StepHolder(Nothing)
            numStep = New TrigFactorOper(cTrigTxt.numerator.str, probInfo, _noSinCos, False).moveTrigPowerInside()
            If numStep.last <> "" Then
                newNum = numStep.last
                errOut.startPoly = ""
                errOut.endPoly = "/" & cTrigTxt.denominator.str
                errOut.merge(numStep)
            Else
                newNum = cTrigTxt.numerator.str
            End If

            ' The denominator frame uses the numerator's new text when it changed, so the
            ' denominator steps show the whole updated fraction.
            errOut.startPoly = newNum & "/"
            errOut.endPoly = ""
            denomStep = New TrigFactorOper(cTrigTxt.denominator.str, probInfo, False, False).moveTrigPowerInside()
            errOut.merge(denomStep)
        Else
            errOut.merge((New TrigFactorOper(cTrigTxt.str, probInfo, _noSinCos, False)).moveTrigPowerInside())
        End If
        If errOut.last <> "" Then
            cTrigTxt = New TrigExprStr(errOut.last)
        End If
        Return errOut
    End Function
    ''' <summary>
    ''' Simplifies numerator and denominator separately with TrigFactorOper, each framed by the
    ''' other part. A multi-level fraction is flattened first. cTrigTxt is updated, and unless the
    ''' problem is complete, checkDenominator follows.
    ''' </summary>
    Public Function simplifyNumDen() As StepHolder
        Dim errOut As New StepHolder(Nothing)
        If cTrigTxt.isFraction Then
            Dim newNum As String
            Dim denomStep As StepHolder
            Dim numStep As StepHolder = New StepHolder(Nothing)
            denomStep = New StepHolder(Nothing)
            ' A multi-level fraction is flattened by ComplexExprOper first, so the numerator and
            ' denominator read below are those of a single-level fraction.
            If cTrigTxt.isMultiLevel Then
                Dim complexOp As StepHolder = New ComplexExprOper(cTrigTxt.str, probInfo, False, False, False, False, False, False, False, False, False, False, False).removeMultiFraction()
                If complexOp.last <> "" Then
                    errOut.merge(complexOp)
                    cTrigTxt = New TrigExprStr(complexOp.last)
                End If
            End If
            numStep = New TrigFactorOper(cTrigTxt.numerator.str, probInfo, _noSinCos, _noDoubleTriple).simplify()
            If numStep.last <> "" Then
                errOut.startPoly = ""
                errOut.endPoly = "/" & cTrigTxt.denominator.str
                ' When a numerator step needs parentheses, both the frame and the stored new
                ' numerator are wrapped; otherwise a multi-term numerator would run into
                ' /denominator.
                If numStep.hasStepThatNeedsParen Then
                    errOut.startPoly = errOut.startPoly & "("
                    errOut.endPoly = ")" & errOut.endPoly
                    newNum = "(" & numStep.last & ")"
                Else
                    newNum = numStep.last
                End If

                errOut.merge(numStep)
            Else
                newNum = cTrigTxt.numerator.str
            End If

            errOut.startPoly = newNum & "/"
            errOut.endPoly = ""
            denomStep = New TrigFactorOper(cTrigTxt.denominator.str, probInfo, False, _noDoubleTriple).simplify()
            If denomStep.hasStepThatNeedsParen Then
                errOut.startPoly = errOut.startPoly & "("
                errOut.endPoly = ")" & errOut.endPoly
            End If
            errOut.merge(denomStep)
        Else
            errOut.merge(New TrigFactorOper(cTrigTxt.str, probInfo, _noSinCos, _noDoubleTriple).simplify())
        End If
        If errOut.last <> "" Then
            cTrigTxt = New TrigExprStr(errOut.last)
        End If
        ' A complete result from either part ends here; otherwise the frames are cleared so
        ' checkDenominator's steps are not wrapped.
        If errOut.problemComplete Then
            Return errOut
        End If
        errOut.startPoly = ""
        errOut.endPoly = ""
        errOut.merge(checkDenominator)
        Return errOut
    End Function
    ''' <summary>
    ''' Multiplies out a multi-factor denominator with PolyOper. The result is kept only when the
    ''' numerator is one factor and either its parenthesized text is equivalent to the new
    ''' denominator or the new denominator is a single one-factor term.
    ''' </summary>
    Public Function checkDenominator() As StepHolder
        Dim errOut As StepHolder = New StepHolder(Nothing)
        If cTrigTxt.isFraction Then
            If cTrigTxt.denominator.factorCount > 1 Then
                Dim strOp As StepHolder = New PolyOper(cTrigTxt.denominator.str, probInfo).simplify()
                If strOp.last <> "" Then
                    Dim denom As ComplexPolyStr
                    denom = New ComplexPolyStr(strOp.last)
                    If cTrigTxt.numerator.factorCount = 1 Then
                        ' With And before Or, the second test is numberOfTerms = 1 And one
                        ' numerator factor. For example, (x+1)/((x)(1)+...) is accepted when the
                        ' product equals x+1.
                        If cTrigTxt.numerator.getFactor(0).insideParen.isEquivalentTo(New PolyStr(denom.str)) Or denom.numberOfTerms = 1 And denom.getExpr(0).numerator.factorCount = 1 Then
                            errOut.startPoly = cTrigTxt.numerator.str & "/("
                            errOut.endPoly = ")"
                            errOut.merge(strOp)
                        End If
                    End If
                End If
            End If
        End If
        Return errOut
    End Function
    ''' <summary>
    ''' The final cleanup is removeOneOverFinal alone.
    ''' </summary>
    Public Function finalCleanUp() As StepHolder
        Dim errOut As New StepHolder(Nothing)
        errOut.merge(removeOneOverFinal)
        Return errOut
    End Function
    ''' <summary>
    ''' For a fraction with trig only in the denominator, it moves the reciprocal of suitable
    ''' denominator factors into the numerator as one step. cTrigTxt is not changed here.
    ''' </summary>
    Public Function removeOneOverFinal() As StepHolder
        Dim needRep As Boolean
        Dim errOut As New StepHolder(Nothing)
        Dim numFront As String
        Dim denFront As String
        If cTrigTxt.isFraction Then
            If cTrigTxt.numerator.hasTrig = False And cTrigTxt.denominator.hasTrig Then
                Dim dTrig As ComplexTrigFactorStr = New ComplexTrigFactorStr(cTrigTxt.denominator.str)
                Dim trigFact As TrigTermStr
                Dim denString As String
                ' A numerator coefficient of 1 or -1 is kept as its sign only; any other
                ' coefficient is kept as its full text.
                If cTrigTxt.numerator.frontTerm.isOne Or cTrigTxt.numerator.frontTerm.isNegOne Then
                    numFront = cTrigTxt.numerator.oper
                Else
                    numFront = cTrigTxt.numerator.frontTerm.str
                End If
                denFront = cTrigTxt.denominator.frontTerm.str
                For Each trigTerm As FactorStr In dTrig.getFactors
                    trigFact = New TrigTermStr(trigTerm.str)
                    ' A special factor moves up when numFront is exactly "+1" or "-1", or when the
                    ' factor is csc, cot or sec. Other factors stay in the denominator text.
                    If trigTerm.isSpecialFactor And (numFront = "+1" Or numFront = "-1" Or trigFact.isCsc Or trigFact.isCot Or trigFact.isSec) Then
                        If numFront = "+1" Then numFront = "+"
                        denString = New ExprStr(New TrigTermStr(trigTerm.str).invert).denominator.str
                        numFront = numFront & denString
                        needRep = True
                    Else
                        denFront = denFront & trigTerm.str
                    End If
                Next
            End If
        End If
        If needRep Then
            Dim repStep As String
            repStep = numFront
            If denFront <> "" Then
                repStep = repStep & "/" & denFront
            End If
            errOut.add(repStep, "Invert the trigonometric factor in the denominator.", 1, "", "", False, False, False)
        End If
        Return errOut
    End Function
    Public Function factor() As StepHolder Implements IOperations.factor
        Dim errOut As New StepHolder(Nothing)
        Return errOut
    End Function
    Public Function cleanup() As StepHolder
        Dim errOut As New StepHolder(Nothing)
        errOut.merge(convertToTanCot())
        errOut.merge(removeOneOverFinal())
        Return errOut
    End Function
    Public Function cleanupAllNoDenom() As StepHolder
        Dim errOut As New StepHolder(Nothing)
        errOut.merge(convertToTanCot())
        errOut.merge(removeAllFromFinal())
        Return errOut
    End Function
    ''' <summary>
    ''' Like removeOneOverFinal, but every special denominator factor is moved, whatever the
    ''' function. The numerator may contain trig, and its full text is kept.
    ''' </summary>
    Public Function removeAllFromFinal() As StepHolder
        Dim needRep As Boolean
        Dim errOut As New StepHolder(Nothing)
        Dim numFront As String
        Dim denFront As String
        If cTrigTxt.isFraction Then
            If cTrigTxt.denominator.hasTrig Then
                Dim dTrig As ComplexTrigFactorStr = New ComplexTrigFactorStr(cTrigTxt.denominator.str)
                Dim denString As String
                numFront = cTrigTxt.numerator.str
                For Each trigTerm As FactorStr In dTrig.getFactors
                    If trigTerm.isSpecialFactor Then
                        If numFront = "+1" Then numFront = "+"
                        denString = New ExprStr(New TrigTermStr(trigTerm.str).invert).denominator.str
                        numFront = numFront & denString
                        needRep = True
                    Else
                        denFront = denFront & trigTerm.str
                    End If
                Next
            End If
        End If
        If needRep Then
            Dim repStep As String
            repStep = numFront
            If denFront <> "" Then
                repStep = repStep & "/" & denFront
            End If
            errOut.add(repStep, "Invert the trigonometric factor in the denominator.", 1, "", "", False, False, False)
        End If
        Return errOut
    End Function
    ''' <summary>
    ''' When numerator and denominator both contain trig factors, it rewrites the first sin over cos
    ''' with the same argument as tan, or cos over sin as cot. The smaller power goes to the new
    ''' function and the excess stays where it was. The method returns after that one rewrite.
    ''' </summary>
    Public Function convertToTanCot() As StepHolder
        Dim errOut As New StepHolder(Nothing)
        If cTrigTxt.denominator.hasTrigFactor Then
            If cTrigTxt.numerator.hasTrigFactor Then
                Dim denTrig As TrigTermStr
                Dim newNum As String
                Dim newDen As String
                Dim denDeg As Single
                Dim subVal As String
                For Each fact As FactorStr In cTrigTxt.numerator.getFactors
                    Dim newTrig As Boolean = False
                    If fact.isTrigFactor Then
                        Dim numTrig As TrigTermStr = New TrigTermStr(fact.str)
                        If numTrig.isSin Then
                            For Each facDen As FactorStr In cTrigTxt.denominator.getFactors
                                'if fact exists in den
                                denTrig = New TrigTermStr(facDen.str)
                                ' The arguments must be equivalent, not just the function types;
                                ' sin(x)/cos(2x) is left alone.
                                If denTrig.isCos And denTrig.inside.isEquivalentTo(numTrig.inside, False) Then
                                    'remove both based on the smaller degree
                                    If CSng(denTrig.power.str) > CSng(numTrig.power.str) Then
                                        ' For example, sin^2(x)/cos^3(x) gives tan^2(x) with one
                                        ' cos(x) left in the denominator. With subVal "+1", no
                                        ' power is written.
                                        denDeg = numTrig.power.str
                                        subVal = New MathString(CStr(CSng(denTrig.power.str) - CSng(numTrig.power.str))).addplus
                                        If subVal <> "+1" Then
                                            newDen = newDen & "@" & denTrig.type & "^" & subVal & "^" & denTrig.insideWithParen & "&"
                                        Else
                                            newDen = newDen & "@" & denTrig.type & denTrig.insideWithParen & "&"
                                        End If
                                    ElseIf CSng(numTrig.power.str) > CSng(denTrig.power.str) Then
                                        denDeg = denTrig.power.str
                                        subVal = New MathString(CStr(CSng(numTrig.power.str) - CSng(denTrig.power.str))).addplus
                                        If subVal <> "+1" Then
                                            newNum = newNum & "@" & numTrig.type & "^" & subVal & "^" & denTrig.insideWithParen & "&"
                                        Else
                                            newNum = newNum & "@" & numTrig.type & denTrig.insideWithParen & "&"
                                        End If
                                    Else
                                        ' With equal powers both factors are used up completely;
                                        ' here the power is read through makeDecimalAndSimplify,
                                        ' while the cos branch reads the power text directly.
                                        denDeg = numTrig.power.makeDecimalAndSimplify(False)
                                    End If
                                    ' A tan power is written only above 1, so sin(x)/cos(x) gives
                                    ' a plain tan(x).
                                    If denDeg > 1 Then
                                        newNum = newNum & "@tan^" & New MathString(denDeg).addplus & "^" & numTrig.insideWithParen & "&"
                                    Else
                                        newNum = newNum & "@tan" & numTrig.insideWithParen & "&"
                                    End If
                                    'degree of the smaller one added as power of tan || if only 1 do not attach power.
                                    newNum = newNum & cTrigTxt.numerator.getRemainingFactors(fact)
                                    ' The other denominator factors are added, and both
                                    ' coefficients are put back at the front before the single
                                    ' rewrite step is recorded.
                                    newDen = newDen & cTrigTxt.denominator.getRemainingFactors(facDen)
                                    newDen = cTrigTxt.denominator.frontTerm.str & newDen
                                    If newDen <> "" Then newNum = newNum & "/" & newDen
                                    newNum = cTrigTxt.numerator.frontTerm.str & newNum
                                    errOut.add(newNum, "Rewrite the expression using the #sinx/cosx=tanx# identity.", 1, "", "", False, False, False)
                                    Return errOut
                                Else
                                    newDen = newDen & facDen.str
                                End If
                            Next
                        ElseIf numTrig.isCos Then
                            For Each facDen As FactorStr In cTrigTxt.denominator.getFactors
                                'if fact exists in den
                                denTrig = New TrigTermStr(facDen.str)
                                ' Same rule as the sin case with the roles swapped; the leftover
                                ' power keeps the numerator's type in the numerator and the
                                ' denominator's type in the denominator.
                                If denTrig.isSin And denTrig.inside.isEquivalentTo(numTrig.inside, False) Then
                                    'remove both based on the smaller degree
                                    If CSng(denTrig.power.str) > CSng(numTrig.power.str) Then
                                        denDeg = numTrig.power.str
                                        subVal = New MathString(CStr(CSng(denTrig.power.str) - CSng(numTrig.power.str))).addplus
                                        If subVal <> "+1" Then
                                            newDen = newDen & "@" & denTrig.type & "^" & subVal & "^" & denTrig.insideWithParen & "&"
                                        Else
                                            newDen = newDen & "@" & denTrig.type & denTrig.insideWithParen & "&"
                                        End If
                                    ElseIf CSng(numTrig.power.str) > CSng(denTrig.power.str) Then
                                        denDeg = denTrig.power.str
                                        subVal = New MathString(CStr(CSng(numTrig.power.str) - CSng(denTrig.power.str))).addplus
                                        If subVal <> "+1" Then
                                            newNum = newNum & "@" & numTrig.type & "^" & subVal & "^" & denTrig.insideWithParen & "&"
                                        Else
                                            newNum = newNum & "@" & numTrig.type & denTrig.insideWithParen & "&"
                                        End If
                                    Else
                                        ' With equal powers the cot power comes from the power
                                        ' text, so cos^2(x)/sin^2(x) gives cot to that power.
                                        denDeg = numTrig.power.str
                                    End If
                                    If denDeg > 1 Then
                                        newNum = newNum & "@cot^" & New MathString(denDeg).addplus & "^" & numTrig.insideWithParen & "&"
                                    Else
                                        newNum = newNum & "@cot" & numTrig.insideWithParen & "&"
                                    End If
                                    newNum = newNum & cTrigTxt.numerator.getRemainingFactors(fact)
                                    newDen = newDen & cTrigTxt.denominator.getRemainingFactors(facDen)
                                    newDen = cTrigTxt.denominator.frontTerm.str & newDen
                                    If newDen <> "" Then newNum = newNum & "/" & newDen
                                    newNum = cTrigTxt.numerator.frontTerm.str & newNum
                                    errOut.add(newNum, "Rewrite the expression using the #cosx/sinx=cotx# identity.", 1, "", "", False, False, False)
                                    Return errOut
                                End If
                            Next
                        End If
                    End If
                    If newTrig = False Then
                        ' Numerator factors that are not part of a match are added in order to
                        ' newNum before the next factor is examined.
                        newNum = newNum & fact.str
                    End If
                Next
            End If
        End If
        Return errOut
    End Function
End Class
