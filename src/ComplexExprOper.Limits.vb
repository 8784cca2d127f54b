' Builds step-by-step solution sequences (StepHolder) for limits and derivatives of the complex
' expression held in cExprTxt. Each method starts a fresh StepHolder, hands sub-work to PolyOper,
' ComplexPolyOper, ComplexExprOper or SimplePolyOper instances built from the current string, and
' merges their steps. sh.last, the latest result string, carries work from one stage to the next
' and is empty when a stage produced nothing. derivative, derivativeExp and checkZeroNumerator
' overwrite cExprTxt with their latest result, so later calls on the same instance see the
' rewritten expression. divideByHighestOrder and rationalizeNumerator cooperate through the
' _rootRationalizeTried flag and the indeterminateForm marker, which checkIndeterminate also sets.
Option Strict Off
Option Explicit On

Partial Public Class ComplexExprOper
    Inherits ComplexRootPolyOper
    Implements IOperations

#Region "Limit methods."
    ''' <summary>
    ''' True only while divideByHighestOrder re-runs itself after rationalizing produced an
    ''' indeterminate form; it stops that re-run from rationalizing again, and the Finally block
    ''' clears it so the next top-level call starts fresh.
    ''' </summary>
    Private _rootRationalizeTried As Boolean = False
    ''' <summary>
    ''' Sorts numerator factors into alt (a power that depends on var over a single variable-free
    ''' negative base, such as (-1)^n) and rest (all other factors). A sum step is recorded only
    ''' when both groups are non-empty, and the limit of rest is then taken as the b_n that the test
    ''' needs to reach 0.
    ''' </summary>
    Private Function checkForAlternatingSeries(ByVal lim As String, ByVal var As String) As StepHolder
        Dim sh As New StepHolder(Nothing)
        Dim rest As String = ""
        Dim alt As String = ""
        Dim str As String = ""
        ' A numerator with no factors is never sorted, so the returned holder is empty.
        If cExprTxt.numerator.factorCount >= 1 Then
            For Each fact As FactorStr In cExprTxt.numerator.getFactors
                If fact.power.hasVariable(var) Then
                    Dim tp As PolyStr = fact.insideParen
                    ' The base must be exactly one term containing no variable, so (-x)^n and 2^n
                    ' both land in rest.
                    If tp.numberOfTerms = 1 And Not tp.hasVariable Then
                        If tp.getExpr(0).isNegative Then
                            str = "Use the alternating series test to test for convergence. " & _
                                  " The test states that the series is convergent if #LIMIT" & _
                                  var & ":" & lim & ",|b<S>n<s>|ENDLIMIT=0#"
                            alt &= fact.str
                        Else
                            rest &= fact.str
                        End If
                    Else
                        rest &= fact.str
                    End If
                Else
                    rest &= fact.str
                End If
            Next
            ' The denominator belongs with the non-alternating part; if every numerator factor was
            ' alternating, rest starts as "+1" so that b_n reads as +1 over the denominator.
            If cExprTxt.isFraction Then
                If rest = "" Then rest = "+1"
                rest &= "/" & cExprTxt.denominator.str
            End If
            ' Without an alternating factor, or with nothing left besides it, the test does not
            ' apply and no steps are added.
            If Not alt = "" And Not rest = "" Then
                sh.add(("<A>sum,n=1,I," & alt & " b<S>n<s><a>"), str, 2, "", "", False, False, False)
                sh.merge(New PolyOper(rest, probInfo).evaluateLimit(lim, var))
            End If
        End If
        Return sh
    End Function
    ''' <summary>
    ''' Normalizes the expression with _noMultiply switched on, then picks a rule by shape:
    ''' non-complex expressions go straight to PolyOper, fractions go to the chain or quotient rule,
    ''' a lone powered numerator factor goes to the power or chain rule, and everything else is
    ''' multiplied out or handled by derivativeExp or the product rule.
    ''' </summary>
    Public Function derivative(ByVal var As String, ByVal implicit As ImplicitInfo, ByVal usedName As ArrayList) As StepHolder
        Dim sh As New StepHolder(Nothing)
        ' _noMultiply is restored on both the early-return path and the main path, so the caller's
        ' setting survives.
        Dim oldNoMultiply As Boolean = _noMultiply
        _noMultiply = True
        ' With no fraction and no slash, parentheses are removed and exponents expanded. Otherwise
        ' StepReplacer swaps subexpressions for placeholder names, the result is simplified (only
        ' when there is no fractional exponent), and each placeholder is written back into every
        ' step.
        If Not cExprTxt.isFraction And cExprTxt.initStr.charCount("/") = 0 Then
            sh.merge(New ComplexPolyOper(cExprTxt.str, probInfo, False, False, False, False, False, False, False, False, False, False, False).removeParen())
            If Not sh.last = "" Then
                sh.merge(New ComplexExprOper(sh.last, probInfo, False, False, False, False, False, False, False, False, False, False, False).expandExp())
            ElseIf Not cExprTxt.hasLog Then

            End If
        Else
            Dim replacer As New StepReplacer()
            Dim replaced As String = replacer.replaceOutExpr(cExprTxt)
            If Not cExprTxt.hasFracExp Then
                sh.merge(New PolyOper(replaced, probInfo, False, False, False, False, False, False, True, True, True, False, False, False, False).simplify())
                For Each usedVar As String In replacer.used
                    sh.replaceVarWithValue(usedVar, replacer(usedVar), "")
                Next
            End If
        End If
        ' When normalization leaves more than one term, the sum is differentiated term by term
        ' through PolyOper and the method returns at once; a single term becomes the new cExprTxt
        ' for the rule selection below.
        If Not sh.last = "" Then
            If New PolyStr(sh.last).numberOfTerms > 1 Then
                sh.merge(New PolyOper(sh.last, probInfo).derivative(var, implicit, usedName))
                _noMultiply = oldNoMultiply
                Return sh
            End If
            cExprTxt = New ComplexExprStr(sh.last)
        End If
        _noMultiply = oldNoMultiply
        If Not cExprTxt.isComplex Then
            sh.merge(New PolyOper(cExprTxt.str, probInfo).derivative(var, implicit, usedName))
        ElseIf cExprTxt.isFraction Then
            Dim ruleApplied As Boolean = False
            ' Variable only in the denominator, with one denominator factor and none above, for
            ' example 1/(x^2+1)^3: chain rule on that factor's base and power, with trig factors
            ' split by TrigTermStr into type, inside and power. A special or root factor that is
            ' not trig leaves ruleApplied False and falls to the quotient rule.
            If cExprTxt.denominator.hasVariable(var) And Not cExprTxt.numerator.hasVariable(var) Then
                If cExprTxt.numerator.factorCount = 0 And cExprTxt.denominator.factorCount = 1 Then
                    Dim denFact As FactorStr = cExprTxt.denominator.getFactor(0)
                    If Not denFact.isSpecialFactor And Not denFact.isRootFactor Then
                        sh.merge(chainRule(cExprTxt, "", var, implicit, New ComplexPolyStr(denFact.insideParen.str), denFact.power, New ArrayList()))
                        ruleApplied = True
                    ElseIf denFact.isTrigFactor Then
                        Dim denTrig As New TrigTermStr(denFact.str)
                        sh.merge(chainRule(cExprTxt, denTrig.type, var, implicit, denTrig.inside, denTrig.power, New ArrayList()))
                        ruleApplied = True
                    End If
                End If
            ElseIf Not cExprTxt.denominator.hasVariable(var) And cExprTxt.numerator.hasVariable(var) Then
                ' Mirror case: variable only in a numerator made of a single factor over a
                ' variable-free denominator without factors.
                If cExprTxt.numerator.factorCount = 1 And cExprTxt.denominator.factorCount = 0 Then
                    Dim numFact As FactorStr = cExprTxt.numerator.getFactor(0)
                    If Not numFact.isSpecialFactor And Not numFact.isRootFactor Then
                        sh.merge(chainRule(cExprTxt, "", var, implicit, New ComplexPolyStr(numFact.insideParen.str), numFact.power, New ArrayList()))
                        ruleApplied = True
                    ElseIf numFact.isTrigFactor Then
                        Dim numTrig As New TrigTermStr(numFact.str)
                        sh.merge(chainRule(cExprTxt, numTrig.type, var, implicit, numTrig.inside, numTrig.power, New ArrayList()))
                        ruleApplied = True
                    End If
                End If
            ElseIf cExprTxt.denominator.hasVariable(var) And cExprTxt.numerator.hasVariable(var) Then
                sh.merge(quotientRule(cExprTxt, var, implicit, usedName))
                ruleApplied = True
            End If
            If Not ruleApplied Then sh.merge(quotientRule(cExprTxt, var, implicit, usedName))
        ElseIf cExprTxt.numerator.singleFactorOnly And Not cExprTxt.numerator.hasTrigFactor And Not cExprTxt.numerator.hasLogFactor Then
            ' A base equal to var, such as (x)^5, is rewritten as x^5^ so the plain power rule
            ' applies; any other base goes through the chain rule with the factor's power.
            If cExprTxt.numerator.getFactor(0).insideParen.isEquivalentTo(New PolyStr(var)) Then
                sh.merge(New PolyOper(var & "^" & cExprTxt.numerator.getFactor(0).power.str & "^", probInfo).derivative(var, implicit, usedName))
            Else
                sh.merge(chainRule(cExprTxt, "", var, implicit, New ComplexPolyStr(cExprTxt.numerator.getFactor(0).insideParen.str), cExprTxt.numerator.getFactor(0).power, New ArrayList()))
            End If
        Else
            ' Multiplying out is tried first, and a successful result is differentiated as a
            ' polynomial. If nothing changed, the remaining complex cases are split between
            ' derivativeExp and simplify-then-product-rule.
            sh.merge(multiplyOutExpr(False, False))
            If Not sh.last = "" Then
                sh.merge(New PolyOper(sh.last, probInfo).derivative(var, implicit, usedName))
            ElseIf cExprTxt.isComplex Then
                ' And binds tighter than Or here: numSingleFactOnly Or (front term free of var And
                ' exactly one numerator factor).
                If cExprTxt.numSingleFactOnly Or Not cExprTxt.numerator.frontTerm.hasVariable(var) And cExprTxt.numerator.factorCount = 1 Then
                    sh.merge(derivativeExp(var, implicit, usedName))
                Else
                    sh.merge(simplify())
                    ' After simplifying, one term means a product of factors (product rule);
                    ' several terms go term by term.
                    If New PolyStr(cExprTxt.str).numberOfTerms = 1 Then
                        sh.merge(productRule(cExprTxt.numerator, var, implicit, usedName))
                    Else
                        sh.merge(New PolyOper(cExprTxt.str, probInfo).derivative(var, implicit, usedName))
                    End If
                End If
            Else
                sh.merge(New PolyOper(cExprTxt.str, probInfo).derivative(var, implicit, usedName))
            End If
        End If
        Return sh
    End Function
    ''' <summary>
    ''' Works on the first numerator factor. A base equal to var uses the power rule with the front
    ''' coefficient kept. A power other than one uses the chain rule with u as the inner name. Any
    ''' other case is simplified and then differentiated as a polynomial.
    ''' </summary>
    Private Function derivativeExp(ByVal var As String, ByVal implicit As ImplicitInfo, ByVal usedName As ArrayList) As StepHolder
        Dim explain As String
        Dim fact As FactorStr
        Dim outerName, outer, innerName, inner As String
        Dim sh As New StepHolder(Nothing)
        fact = cExprTxt.numerator.getFactor(0)
        Dim tStr As String
        Dim subStr As String
        Dim outerDeriv As StepHolder
        Dim cFact As ComplexFactorStr
        Dim innerDeriv As StepHolder
        If fact.insideParen.isEquivalentTo(New PolyStr(var)) Then
            tStr = cExprTxt.numerator.frontTerm.str & var & "^" & fact.power.str & "^"
            sh.merge(New PolyOper(tStr, probInfo).derivative(var, implicit, usedName))
        ElseIf fact.power.isNotOne Then
            ' Example: 3(2x+1)^4 gives outer 3u^4^ and inner 2x+1. The outer derivative is taken
            ' with respect to u, the inner with respect to var, and then u is replaced by 2x+1
            ' before multiplying by the inner derivative.
            outer = cExprTxt.numerator.frontTerm.str & "u^" & fact.power.str & "^"
            inner = fact.insideParen.str
            outerName = "f"
            innerName = "g"
            tStr = "d/du " & outer & "*du/dx " & inner
            explain = "The chain rule states that the derivative of a composite function #(" & outerName & " o " & innerName & _
                      ")# is equal to #(d" & outerName & "/d" & var & " o " & innerName & ")*d" & innerName & "/d" & var & _
                      "#.  To find the derivative of #" & cExprTxt.str & _
                      "#, find the derivatives of each portion of the function and use the chain rule formula."
            sh.add(tStr, explain, 2, "", "", False, False, False)
            outerDeriv = New PolyOper(outer, probInfo).derivative("u", implicit, usedName)
            sh.merge(outerDeriv)
            innerDeriv = New PolyOper(inner, probInfo).derivative(var, implicit, usedName)
            sh.merge(innerDeriv)
            ' startPoly and endPoly frame the steps merged after them. Here each following step is
            ' framed as "d/dvar expr=".
            sh.startPoly = "d/d" & var & " " & cExprTxt.str & "="
            ' Takes the right side of the outer derivative's final equation and replaces u with
            ' the inner expression text.
            subStr = New PolyStr(New EquationStr(outerDeriv.last).rightSide.str).evaluate("u", inner, False)
            cFact = New ComplexFactorStr(subStr)
            ' A fractional outer derivative is multiplied by g' and simplified as a whole.
            ' Otherwise its first factor is shown in a substitution step, and only its front
            ' coefficient is multiplied by g' in the simplification, with that factor kept in
            ' endPoly.
            If New ExprStr(outerDeriv.last).isFraction Then
                tStr = subStr & "*" & New EquationStr(innerDeriv.last).rightSide.str
                sh.merge(New PolyOper(tStr, probInfo).simplify())
            Else
                tStr = cFact.getFactor(0).str & "*" & New EquationStr(innerDeriv.last).rightSide.str
                sh.add(tStr, "Substitute the result of #g'(x)# back into the chain rule formula.", 1, "", "", False, False, False)
                sh.endPoly = cFact.getFactor(0).str
                sh.merge(New PolyOper(cFact.frontTerm.str & "*" & New EquationStr(innerDeriv.last).rightSide.str, probInfo).simplify())
            End If
        Else
            sh.startPoly = "d/d" & var & " "
            Dim simplified As StepHolder = New PolyOper(cExprTxt.str, probInfo).simplify()
            sh.merge(simplified)
            If Not simplified.last = "" Then cExprTxt = New ComplexExprStr(simplified.last)
            sh.startPoly = ""
            sh.merge(New PolyOper(cExprTxt.str, probInfo).derivative(var, implicit, usedName))
        End If
        ' Keeps cExprTxt in step with the final derivative for any later call on this instance.
        If Not sh.last = "" Then cExprTxt = New ComplexExprStr(sh.last)
        Return sh
    End Function
    Private Function checkForPercent() As StepHolder
        Dim sh As New StepHolder(Nothing)
        Return sh
    End Function
    Private Function squeezeThereom(ByVal lim As String, ByVal var As String) As StepHolder
        Dim sh As New StepHolder(Nothing)
        If cExprTxt.numerator.hasTrig And cExprTxt.isFraction Then
            If cExprTxt.numerator.factorCount = 1 Then
                Dim fact As FactorStr = cExprTxt.numerator.getFactor(0)
                If fact.insideParen.hasTrig Then

                ElseIf fact.isSpecialFactor And fact.hasTrig Then

                End If
            End If
        End If
        Return sh
    End Function
    ''' <summary>
    ''' Multiplies out the numerator, then acts only when the result has trig, a root in the
    ''' numerator, or forceIt is set. A two-term base gets its conjugate by flipping the second
    ''' sign; for example sqrt(x+1)-1 gives sqrt(x+1)+1. The expression is multiplied by conjugate
    ''' over conjugate, FOILed, simplified and reduced unless forced, multiplied out again, and
    ''' finally its limit is taken.
    ''' </summary>
    Public Function rationalizeNumerator(ByVal lim As String, ByVal var As String, ByVal forceIt As Boolean) As StepHolder
        Dim sh As New StepHolder(Nothing)
        Dim exprMultOut As StepHolder = New ComplexExprOper(cExprTxt.numerator.str, probInfo, False, False, False, False, False, False, False, False, False, False, False).multiplyOutExpr(False, False)
        Dim cExprMultOut As ComplexExprStr
        If Not exprMultOut.last = "" Then
            ' The multiplied-out numerator is set back over the original denominator when the
            ' expression was a fraction.
            If cExprTxt.isFraction Then cExprMultOut = New ComplexExprStr("(" & exprMultOut.last & ")/" & cExprTxt.denominator.str) Else cExprMultOut = New ComplexExprStr(exprMultOut.last)
        Else
            cExprMultOut = New ComplexExprStr(cExprTxt.str)
        End If
        If cExprMultOut.hasTrig Or cExprMultOut.numerator.hasRoot Or forceIt Then
            Dim cPolyStr As ComplexPolyStr = New ComplexPolyStr(cExprMultOut.numerator.getFactor(0).insideParen.str)
            ' A conjugate is only formed for exactly two terms; any other count returns an empty
            ' holder.
            If cPolyStr.numberOfTerms = 2 Then
                Dim newStr As String = ""
                newStr &= cPolyStr.getExpr(0).str
                If cPolyStr.getExpr(1).isNegative Then
                    newStr &= ("+" & cPolyStr.getExpr(1).absNoSign)
                Else
                    newStr &= ("-" & cPolyStr.getExpr(1).absNoSign)
                End If
                Dim tStr As String = cExprMultOut.str & "*(" & newStr & ")/(" & newStr & ")"
                sh.add(tStr, "Rationalize the numerator.", 1, "", "", False, False, False)
                tStr = cExprMultOut.numerator.str & "(" & newStr & ")/" & cExprMultOut.denominator.str & "(" & newStr & ")"
                Dim multOutFOILOper As StepHolder = New ComplexExprOper(tStr, probInfo, False, False, False, False, False, False, False, False, False, False, False).multiplyOutExpr(True, False)
                ' The inner FOIL steps go to detail level 3, and only the final one is raised to
                ' level 1.
                multOutFOILOper.changeDetailLevel(3, False)
                multOutFOILOper.changeDetailLevelLastStep(1, False)
                sh.merge(multOutFOILOper)
                If Not sh.last = "" Then cExprMultOut = New ComplexExprStr(sh.last)
                ' forceIt skips simplify and reduce, so the product is only multiplied out again
                ' below.
                If Not forceIt Then
                    sh.merge(New ComplexExprOper(cExprMultOut.str, probInfo, True, False, False, False, False, False, False, False, False, False, False).simplify())
                    If Not sh.last = "" Then cExprMultOut = New ComplexExprStr(sh.last)
                    sh.merge(New ComplexExprOper(cExprMultOut.str, probInfo, False, False, False, False, False, False, False, False, False, False, False).reduce())
                End If
                If Not sh.last = "" Then cExprMultOut = New ComplexExprStr(sh.last)
                multOutFOILOper = New ComplexExprOper(cExprMultOut.str, probInfo, False, False, False, False, False, False, False, False, False, False, False).multiplyOutExpr(False, False)
                multOutFOILOper.changeDetailLevel(3, False)
                multOutFOILOper.changeDetailLevelLastStep(1, False)
                sh.merge(multOutFOILOper)
                If Not sh.last = "" Then cExprMultOut = New ComplexExprStr(sh.last)
                If Not sh.last = "" Then cExprMultOut = New ComplexExprStr(sh.last)
                ' Both lim and var must be non-empty; otherwise the method only rewrites and
                ' returns without a limit step.
                If Not lim = "" And Not var = "" Then sh.merge(New PolyOper(cExprMultOut.str, probInfo).evaluateLimit(lim, var))
            End If
        End If
        Return sh
    End Function
    ''' <summary>
    ''' A root in the numerator is first handled by rationalizing. If that ends in an indeterminate
    ''' form, its steps are discarded and the method runs once more with the flag set, which sends
    ''' it to the division branch. Otherwise both sides are divided by var raised to the larger
    ''' order, simplified part by part, and the limit is evaluated.
    ''' </summary>
    Private Function divideByHighestOrder(ByVal lim As String, ByVal var As String) As StepHolder
        Dim sh As New StepHolder(Nothing)
        If cExprTxt.numerator.hasRoot And Not _rootRationalizeTried Then
            sh.merge(rationalizeNumerator(lim, var, False))
            If sh.indeterminateForm Then
                sh = New StepHolder(Nothing)
                _rootRationalizeTried = True
                Try
                    sh.merge(divideByHighestOrder(lim, var))
                Finally
                    _rootRationalizeTried = False
                End Try
            End If
        Else
            ' order returns text that CInt converts, so it must be numeric.
            Dim oStr As String = cExprTxt.numerator.getFactor(0).insideParen.order(var)
            Dim oBot As String = cExprTxt.denominator.getFactor(0).insideParen.order(var)
            Dim top As Integer = CInt(oStr)
            Dim bot As Integer = CInt(oBot)
            Dim cpNum As New ComplexPolyStr(cExprTxt.numerator.getFactor(0).insideParen.str)
            Dim cpDen As New ComplexPolyStr(cExprTxt.denominator.getFactor(0).insideParen.str)
            ' Both orders must be positive; a constant numerator or denominator gets no steps.
            If top > 0 And bot > 0 Then
                Dim str As String
                Dim cp As ComplexExprStr
                ' Example: numerator order 2 and denominator order 3 divide every term by x^3^. An
                ' order of 1000 is never chosen as the larger one; when it is the larger, the
                ' method returns empty, and only the equal case still divides.
                If top > bot And Not top = 1000 Then
                    cp = New ComplexExprStr(var & "^" & CStr(top) & "^")
                    str = "(" & cpNum.divideEachTerm(cp, False) & ")/(" & cpDen.divideEachTerm(cp, False) & ")"
                ElseIf bot > top And Not bot = 1000 Then
                    cp = New ComplexExprStr(var & "^" & CStr(bot) & "^")
                    str = "(" & cpNum.divideEachTerm(cp, False) & ")/(" & cpDen.divideEachTerm(cp, False) & ")"
                ElseIf top = bot Then
                    cp = New ComplexExprStr(var & "^" & CStr(bot) & "^")
                    str = "(" & cpNum.divideEachTerm(cp, False) & ")/(" & cpDen.divideEachTerm(cp, False) & ")"
                Else
                    Return sh
                End If
                sh.add(str, ("Divide each term in the expression by #" & cp.str & "#."), 1, "", "", False, False, False)
                Dim newCp As New ComplexExprStr(str)
                ' While the numerator is simplified, each step is framed as "(...)/denominator".
                sh.startPoly = "("
                sh.endPoly = (")/" & newCp.denominator.str)
                Dim simplifyNumerator As StepHolder = New SimplePolyOper(newCp.numerator.getFactor(0).insideParen.str, probInfo, False, False, True, False, False, False, False, False, False, False, False, False).simplifyEachTerm(False)
                simplifyNumerator.changeDetailLevel(3, False)
                simplifyNumerator.changeDetailLevelLastStep(2, "Simplify each term in the numerator.")
                sh.merge(simplifyNumerator)
                If Not sh.last = "" Then newCp = New ComplexExprStr(sh.last)
                sh.endPoly = ")"
                ' The frame then switches to "numerator/(...)" while the denominator is
                ' simplified.
                sh.startPoly = (newCp.numerator.str & "/(")
                Dim simplifyDenom As StepHolder = New SimplePolyOper(newCp.denominator.getFactor(0).insideParen.str, probInfo, False, False, True, False, False, False, False, False, False, False, False, False).simplifyEachTerm(False)
                simplifyDenom.changeDetailLevel(3, False)
                simplifyDenom.changeDetailLevelLastStep(2, "Simplify each term in the denominator.")
                sh.merge(simplifyDenom)
                ' The two partial simplifications end in one summary step at detail level 1.
                sh.changeDetailLevelLastStep(1, "Simplify the expression.")
                If Not sh.last = "" Then newCp = New ComplexExprStr(sh.last)
                ' The frame is cleared so that the limit steps show the whole expression.
                sh.startPoly = ""
                sh.endPoly = ""
                sh.merge(New PolyOper(newCp.str, probInfo).evaluateLimit(lim, var))
            End If
        End If
        Return sh
    End Function
    ''' <summary>
    ''' Marks infinity over infinity and zero over zero with an explanatory step. Text containing
    ''' "Divis" sets the marker without adding a step. divideByHighestOrder reads indeterminateForm
    ''' from merged holders to decide whether to retry.
    ''' </summary>
    Public Function checkIndeterminate() As StepHolder
        Dim sh As New StepHolder(Nothing)
        If cExprTxt.numerator.hasInfinity And cExprTxt.denominator.hasInfinity Then
            sh.add(cExprTxt.str & " is an indeterminate form.", "This is an indeterminate form; infinity divided by infinity can approach any value and therefore cannot be defined.", 2, "", "", False, False, False)
            sh.indeterminateForm = True
        ElseIf cExprTxt.numerator.isZero And cExprTxt.denominator.isZero Then
            sh.add(cExprTxt.str & " is an indeterminate form.", "This is an indeterminate form; zero divided by zero can approach any value and therefore cannot be defined.", 2, "", "", False, False, False)
            sh.indeterminateForm = True
        ElseIf cExprTxt.str.IndexOf("Divis") >= 0 Then
            sh.indeterminateForm = True
        End If
        Return sh
    End Function
    Public Function checkZeroNumerator() As StepHolder
        Dim sh As New StepHolder(Nothing)
        ' Applies only to true fractions with a zero numerator and no trig substitution variables.
        If cExprTxt.numerator.isZero And cExprTxt.isFraction And Not cExprTxt.hasTrigSubVars Then
            Dim str As String
            ' The zero keeps the expression's joining operator, "*0" or "+0", and then replaces
            ' cExprTxt.
            If Not cExprTxt.oper = "*" Then str = "+0" Else str = "*0"
            sh.add(str, "Any expression with zero in the numerator is zero.", 1, "", "", False, False, False)
            cExprTxt = New ComplexExprStr(sh.last)
        End If
        Return sh
    End Function
#End Region

End Class
