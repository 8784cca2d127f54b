' Extends ComplexExprOper with step-by-step polynomial multiplication, integration of the
' expression held in cExprTxt, and convergence checks for series. Every method builds a StepHolder
' and merges steps from helpers. A helper's result is read through last, and an empty or failed
' last makes the caller try the next technique. integrate looks at how many factors the numerator
' and denominator of cExprTxt have. It then routes to substitution (subRule), division, partial
' fractions, integration by parts, trig simplification or inverse-tangent forms. Intermediate
' strings are often handed to new PolyOper instances for further simplifying or integrating.
' integrate may replace cExprTxt partway through and sets _divideIt, which later PolyOper calls in
' multiplyPoly receive.
Partial Public Class ComplexExprOper
    Inherits ComplexRootPolyOper
    Implements IOperations

    ''' <summary>
    ''' Multiplies two parenthesised factors. Two root factors go to multiplyRootExpr. A single
    ''' fractional second factor goes to ComplexPolyOper. Otherwise every term of fact1 is paired
    ''' with every term of fact2 in st, which is then simplified with wording chosen by the term
    ''' counts. If exactly one factor has a root, no branch runs and the returned StepHolder holds
    ''' no steps.
    ''' </summary>
    Private Function multiplyPoly(ByVal fact1 As FactorStr, ByVal fact2 As FactorStr) As StepHolder
        Dim result As New StepHolder(Nothing)
        Dim uCase As String
        Dim st As String = ""
        Dim sty As String = ""
        Dim stMinus As String = ""
        Dim stSquare As String = ""
        Dim lCase As String
        ' Term counts pick the explanation below: 2 and 2 gives FOIL wording, both above 2 gives
        ' generic wording, and 1 and 1 names both factors.
        Dim numTerms1 As Integer = fact1.insideParen.numberOfTerms
        Dim numTerms2 As Integer = fact2.insideParen.numberOfTerms
        Dim link As String

        uCase = "FOIL stands for #F#irst #O#uter #I#nner #L#ast, and is a method of multiplying two binomials.  First, multiply the first two terms in each binomial group.  Next, multiply the outer terms in each group, followed by the inner terms.  Finally, multiply the last two terms in each group."
        lCase = "Multiply each term in the first polynomial by each term in the second polynomial."

        ' Only in the root branch and the single-fraction branch does st stay empty, so the
        ' step-building block under "If st <> """ is skipped.
        If fact1.isRootFactor = True And fact2.isRootFactor = True Then
            result.merge(multiplyRootExpr(New ComplexExprStr(fact1.str), New ComplexExprStr(fact2.str)))
        ElseIf fact1.hasRoot = False And fact2.hasRoot = False Then
            ' With one fractional term in fact2, the whole product is passed as a single string to
            ' ComplexPolyOper.simplify instead of being expanded term by term.
            If fact2.insideParen.numberOfTerms = 1 And fact2.insideParen.getExpr(0).isFraction = True Then
                result.merge((New ComplexPolyOper(fact1.str & "*" & fact2.insideParen.str, probInfo, False, False, False, True, False, False, False, False, False, False, False)).simplify())
                ' The flag is set only on this path and is left untouched by the other branches.
                _forceToSingle = True
            Else
                Dim e As ExprStr
                Dim e2 As ExprStr
                ' For (x+1)(x-2) this loop runs 2×2 = 4 times, appending four products to st, one
                ' per FOIL pair.
                For Each e In fact1.insideParen.getExprAll()
                    For Each e2 In fact2.insideParen.getExprAll()
                        ' A second term with a "-" operator is appended with its sign; otherwise
                        ' its leading plus is stripped, so each product reads term*term.
                        If e2.oper = "-" Then
                            st &= e.addplus() & "*" & e2.str
                        Else
                            st &= e.addplus() & "*" & e2.initStr.replaceFrontPlus()
                        End If
                        ' sty and stMinus collect variants of the same pairs: sty concatenates
                        ' terms without "*", and stMinus uses "-" for terms that contain a
                        ' variable. They are only used as alternate steps in step-by-step test
                        ' mode.
                        sty &= e.addplus() & e2.addplus()
                        If e2.hasVariable = True Then
                            stMinus &= e.addplus() & "-" & e2.absNoSign
                        Else
                            stMinus &= e.addplus() & "*" & e2.initStr.replaceFrontPlus()
                        End If
                    Next
                Next

                ' stSquare pairs fact1's terms with fact1's own terms, giving the square of the
                ' first factor as another alternate result.
                If probInfo.isStepByStepTest = True Then
                    For Each e In fact1.insideParen.getExprAll()
                        For Each e2 In fact1.insideParen.getExprAll()
                            If e2.oper = "-" Then
                                stSquare &= e.addplus() & "*" & e2.str
                            Else
                                stSquare &= e.addplus() & "*" & e2.initStr.replaceFrontPlus()
                            End If
                        Next
                    Next
                End If
            End If
        End If

        If st <> "" Then
            ' The 2×2 case gets the FOIL text plus the uCase description. When the term counts
            ' match no branch here, lCase keeps its earlier value.
            If numTerms1 = 2 And numTerms2 = 2 Then
                lCase = "Multiply each term in the first group by each term in the second group using the FOIL method. " & uCase
                link = "Multiplication_of_Polynomials.htm#FOIL"
            ElseIf numTerms1 > 2 And numTerms2 > 2 Then
                link = "Multiplication_of_Polynomials.htm"
                lCase = "Multiply each term in the first polynomial by each term in the second polynomial."
            ElseIf numTerms1 = 1 And numTerms2 = 1 Then
                lCase = "Multiply #" & fact1.insideParen.str & "# by #" & fact2.insideParen.str & "#."

            End If
            ' The unsimplified product string is recorded first, so the simplification merged next
            ' continues from it.
            result.add(st, lCase, 2, "", link, False, False, False)
            result.setTutorialLastStep(3, link)
            ' _divideIt is passed through, so a value set earlier by integrate changes how this
            ' PolyOper works.
            Dim ph As StepHolder = (New PolyOper(st, probInfo, False, False, False, False, _divideIt, False, False, False, True, False, False, False, False)).simplify()
            ph.changeDetailLevel(3, False)
            result.merge(ph)

            ' The sentence is rebuilt with ph.last, the simplified product, to name the final
            ' result of a monomial-by-polynomial or monomial-by-monomial product.
            If numTerms1 = 1 And numTerms2 > 1 Then
                lCase = "Multiply #" & fact1.insideParen.str & "# by each term in #" & fact2.insideParen.str & "# to get #" & ph.last & "#."
            ElseIf numTerms1 > 1 And numTerms2 = 1 Then
                lCase = "Multiply #" & fact2.insideParen.str & "# by each term in #" & fact1.insideParen.str & "# to get #" & ph.last & "#."
            ElseIf numTerms1 = 1 And numTerms2 = 1 Then
                lCase = "Multiply #" & fact1.insideParen.str & "# by #" & fact2.insideParen.str & "# to get #" & ph.last & "#."
            End If

            ' Detail level 2 of the last step gets FOIL wording for 2×2 and lCase otherwise. Level
            ' 1 always gets lCase with the link.
            If numTerms1 = 2 And numTerms2 = 2 Then
                result.changeDetailLevelLastStep(2, "Simplify the FOIL expression by multiplying and combining all like terms.")
            Else
                result.changeDetailLevelLastStep(2, lCase)
            End If
            Dim link2 As String = "FOIL Method"
            Dim findex As Integer = 2
            result.changeDetailLevelLastStep(1, lCase, link, False)
            ' In step-by-step test mode, the simplified results of sty, stMinus and stSquare are
            ' attached to the last step as alternatives, using a cloned ProblemInfo.
            If probInfo.isStepByStepTest = True Then
                Dim pi As ProblemInfo = probInfo.clone(True)
                Dim sName As String = "Multiplying Polynomials"
                result.addAltStepToLast((New PolyOper(sty, pi, False, False, False, False, _divideIt, False, False, False, True, False, False, False, False)).simplify().last)
                result.addAltStepToLast((New PolyOper(stMinus, pi, False, False, False, False, _divideIt, False, False, False, True, False, False, False, False)).simplify().last)
                result.addAltStepToLast((New PolyOper(stSquare, pi, False, False, False, False, _divideIt, False, False, False, True, False, False, False, False)).simplify().last)
                result.addStepNameandIdToLast(sName, 4, "Basic Algebraic Operations")
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Integrates cExprTxt with respect to var and chooses a technique by shape. A single variable
    ''' factor is tried with substitution, then by parts. A single factor with an acceptable degree
    ''' is tried with substitution, division, partial fractions or multiplying out. A single
    ''' denominator factor gets the special forms. Anything else goes to partial fractions. intStr
    ''' and noBar are passed to every helper that builds the displayed integral.
    ''' </summary>
    Public Function integrate(ByVal var As String, ByVal intStr As IntegralStr, ByVal noBar As Boolean) As StepHolder
        Dim result As New StepHolder(Nothing)
        Dim degOK As Boolean
        Dim tmpH As New StepHolder(Nothing)
        Dim dH As New StepHolder(Nothing)
        ' degOK becomes False only when numerator and denominator each have one factor and the
        ' denominator's inner order in var is larger. For example, (x^2+1)/(x^3+2) gives 3 > 2, so
        ' degOK is False. If the numerator does not have exactly one factor, degOK keeps its
        ' default of False.
        If cExprTxt.numerator.factorCount = 1 Then
            If cExprTxt.denominator.factorCount = 1 Then
                If cExprTxt.denominator.getFactor(0).insideParen.order(var) > cExprTxt.numerator.getFactor(0).insideParen.order(var) Then
                    degOK = False
                Else
                    degOK = True
                End If
            Else
                degOK = True
            End If
        End If
        ' Non-fraction with one factor and a variable front term: substitution uses the factor's
        ' inner expression as u, and integration by parts is the fallback when subRule reports
        ' cantUseSub or gives nothing.
        If cExprTxt.isFraction = False And cExprTxt.numerator.factorCount = 1 And cExprTxt.numerator.frontTerm.hasVariable = True Then
            tmpH = subRule(cExprTxt, var, cExprTxt.numerator.getFactor(0).insideParen.str, intStr, noBar, "NOTHING", False)
            If tmpH.cantUseSub = False And tmpH.last <> "" Then
                result.merge(tmpH)
            Else
                result.merge(integrationByParts(var, intStr, noBar))
            End If

        ElseIf cExprTxt.numerator.factorCount = 1 And degOK = True And cExprTxt.numerator.hasRootFactor() = False Then
            ' Substitution is only tried here when numerator(var) is smaller than denominator(var)
            ' and the denominator has at most one factor. Otherwise tmpH stays empty and the
            ' fallbacks below run.
            If cExprTxt.numerator(var) < cExprTxt.denominator(var) And cExprTxt.denominator.factorCount <= 1 And cExprTxt.numerator.factorCount = 1 Then
                tmpH = subRule(cExprTxt, var, cExprTxt.numerator.getFactor(0).insideParen.str, intStr, noBar, "NOTHING", False)
            End If
            If tmpH.cantUseSub = False And tmpH.last <> "" Then
                result.merge(tmpH)
            Else
                ' For a fraction whose numerator is not smaller than its denominator, division is
                ' tried before integrating. A smaller numerator goes to partial fractions.
                If cExprTxt.isFraction = True Then
                    If cExprTxt.numerator(var) >= cExprTxt.denominator(var) Then
                        ' Setting _divideIt here affects every later PolyOper built by
                        ' multiplyPoly on this instance.
                        _divideIt = True
                        result.merge(divideOutExpr())
                        If result.last = "" And cExprTxt.hasTrig = False Then
                            result.merge(polyDiv())
                        End If
                        ' cExprTxt is replaced only when division produced something new. Later
                        ' calls on this instance then work on the quotient, not the original
                        ' integrand.
                        If result.last <> cExprTxt.str And result.last <> "" Then
                            cExprTxt = New ComplexExprStr(result.last)
                            result.merge((New PolyOper(cExprTxt.str, probInfo)).integrate(var, intStr, noBar))
                        End If
                    Else
                        dH.merge(partialFractions())
                        If dH.last <> "" Then
                            result.merge(dH)
                            result.merge((New PolyOper(result.last, probInfo)).integrate(var, intStr, noBar))
                        End If
                    End If
                ElseIf cExprTxt.frontExpr.hasVariable(var) = False Then
                    ' A non-fraction whose front expression lacks var is multiplied out first, and
                    ' the expanded form is then integrated.
                    Dim ph As StepHolder = (New PolyOper(cExprTxt.str, probInfo)).simplify()

                    ph.changeToHighSetMedLow("Multiply out the integrand.")
                    If ph.last <> "" Then
                        result.merge(ph)
                        result.updateIntegralSteps(intStr)
                        result.merge((New PolyOper(ph.last, probInfo)).integrate(var, intStr, noBar))
                    End If
                End If
                ' Integration by parts is the last resort of this branch and is only reached if
                ' every earlier step left result empty.
                If result.last = "" Then
                    result.merge(integrationByParts(var, intStr, noBar))
                End If
            End If

        ElseIf cExprTxt.denominator.factorCount = 1 Then

            ' dpow and npow are strings. The numeric comparisons below rely on VB's implicit
            ' conversion.
            Dim dpow As String = cExprTxt.denominator.getFactor(0).insideParen.order(var)
            ' A two-term denominator whose terms both contain "e" is multiplied by eVar/eVar,
            ' simplified, and then integrated by substitution with u = eVar. The "test" texts are
            ' the step messages of these two steps.
            If cExprTxt.denominator.getFactor(0).insideParen.numberOfTerms = 2 And cExprTxt.denominator.getFactor(0).insideParen.getExpr(0).hasVariable("e") = True And cExprTxt.denominator.getFactor(0).insideParen.getExpr(1).hasVariable("e") = True Then
                Dim eVar As String = "e^+" & var & "^"
                result.add(cExprTxt.str & "*" & eVar & "/" & eVar, "test", 2, "", "", False, False, False)
                result.add("+(" & cExprTxt.numerator.str & "(" & eVar & "))/(" & cExprTxt.denominator.str & "(" & eVar & "))", "test", 2, "", "", False, False, False)
                result.merge((New PolyOper(result.last, probInfo)).simplify())
                Return subRule(New ComplexExprStr(result.last), var, eVar, intStr, noBar, "NOTHING", False)
            End If
            ' With no numerator factors, npow comes from the front term's order in its first
            ' variable. Otherwise it comes from the first factor's inner expression.
            Dim npow As String
            If cExprTxt.numerator.factorCount = 0 Then
                npow = (New PolyStr(cExprTxt.numerator.frontTerm.str)).order(cExprTxt.numerator.frontTerm.getVar(0))
            Else
                npow = cExprTxt.numerator.getFactor(0).insideParen.order(cExprTxt.numerator.getVar(0))
            End If
            Dim decPow As String = dpow
            If cExprTxt.denominator.factorCount = 1 Then
                ' If both numerator and denominator carry a constant, substitution with u = the
                ' denominator's inner expression is tried straight away.
                If cExprTxt.numerator.hasConstant = True And cExprTxt.denominator.hasConstant = True Then
                    result.merge(subRule(cExprTxt, var, cExprTxt.denominator.getFactor(0).insideParen.str, intStr, noBar, "NOTHING", False))
                ElseIf cExprTxt.numerator.getFactor(0).insideParen.numberOfTerms = cExprTxt.denominator.getFactor(0).insideParen.numberOfTermsContainingVar(var) - 1 Then
                    ' And binds tighter than Or, so this reads (dpow = 2 And numerator has a
                    ' variable) Or dpow = 1 Or npow = dpow - 1. For 3x^2/(x^3+1), dpow is 3 and
                    ' npow is 2, so substitution is used.
                    If dpow = 2 And cExprTxt.numerator.hasVariable = True Or dpow = 1 Or npow = decPow - 1 Then
                        result.merge(subRule(cExprTxt, var, cExprTxt.denominator.getFactor(0).insideParen.str, intStr, noBar, "NOTHING", False))
                    End If
                ElseIf cExprTxt.numerator.factorCount = 0 And cExprTxt.denominator.getFactor(0).insideParen.numberOfTermsContainingVar(var) = 1 Then
                    If dpow = 2 And cExprTxt.numerator.hasVariable = True Or dpow = 1 _
                        Or npow = decPow - 1 Then
                        result.merge(subRule(cExprTxt, var, cExprTxt.denominator.getFactor(0).insideParen.str, intStr, noBar, "NOTHING", False))
                    End If
                End If
            End If

            ' Earlier steps count as failed if last contains "Can't", is empty, or equals
            ' "+0PLUSC". Only then are the trig, factoring and fraction fallbacks tried.
            If result.last.IndexOf("Can't") >= 0 Or result.last = "" Or result.last = "+0PLUSC" Then
                ' Trig integrands are simplified by TrigPolyOper, and the simplified form is
                ' integrated. If simplification yields nothing, no further fallback is tried in
                ' this branch.
                If cExprTxt.hasTrig Then
                    dH.merge((New TrigPolyOper(cExprTxt.str, probInfo, True, False, False, False, False, False)).simplify())
                    If dH.last <> "" Then
                        Dim eStr As String = dH.last
                        result.updateIntegralSteps(intStr)
                        result.merge((New PolyOper(eStr, probInfo)).integrate(var, intStr, noBar))
                    End If
                ElseIf cExprTxt.isFraction = True Then
                    ' Factoring and the later forms run only when neither part has fractional
                    ' exponents and no exponent contains a variable. Otherwise checkForInvTrigs is
                    ' the only remaining attempt.
                    If cExprTxt.numerator.hasFracExp() = False And cExprTxt.denominator.hasFracExp() = False And cExprTxt.hasVarInExp() = False Then
                        result.merge(factor())
                        ' After factoring, several denominator factors or a variable front term in
                        ' the denominator go to partial fractions.
                        If cExprTxt.denominator.factorCount > 1 Or (cExprTxt.denominator.factorCount = 1 And cExprTxt.denominator.frontTerm.hasVariable(var)) Then
                            result.merge(integratePartialFractions(var, intStr, noBar))
                        ElseIf cExprTxt.numerator.hasVariable(var) = True And cExprTxt.denominator.getFactor(0).power.isNotOne = False Then
                            result.merge(multiplyOutExpr(True, False))
                            result.merge(polyDiv())
                            cExprTxt = New ComplexExprStr(result.last)
                            If (New PolyStr(cExprTxt.str)).numberOfTerms > 1 Then
                                result.merge((New PolyOper(cExprTxt.str, probInfo)).integrate(var, intStr, noBar))
                            Else
                                ' A single-term quotient discards every step gathered so far.
                                ' result is then empty, which lets checkForInvTrigs run below.
                                result = New StepHolder(Nothing)
                            End If
                        Else
                            ' A two-term denominator containing a root is rationalized, simplified
                            ' and integrated, and the method returns at once, skipping
                            ' checkForInvTrigs.
                            If cExprTxt.denominator.getFactor(0).insideParen.hasRoot = True And cExprTxt.denominator.getFactor(0).insideParen.numberOfTerms = 2 Then
                                result.merge(rationalize(True))
                                result.merge((New PolyOper(result.last, probInfo)).simplify())
                                result.merge((New PolyOper(result.last, probInfo)).integrate(var, intStr, noBar))
                                Return result
                            End If

                            ' The remaining forms all need a two-term, non-complex denominator,
                            ' such as 4+x^2 or x^2+1.
                            Dim fs As FactorStr = cExprTxt.denominator.getFactor(0)
                            If fs.insideParen.numberOfTerms = 2 And fs.insideParen.isComplex = False Then

                                Dim e1 As ExprStr = fs.insideParen.getExpr(0)
                                Dim e2 As ExprStr = fs.insideParen.getExpr(1)
                                ' The terms are swapped so that e1 holds the variable term. For
                                ' (4+x^2), e1 becomes x^2 and e2 becomes 4.
                                If e2.hasVariable = True And e1.hasVariable = False Then
                                    Dim eTmp As New ExprStr(e1.str)
                                    e1 = New ExprStr(e2.str)
                                    e2 = New ExprStr(eTmp.str)
                                End If
                                ' For exactly x^2+1, the result is written directly as the step
                                ' text states. It keeps only the numerator's sign when its
                                ' coefficient is one and divides by a denominator front term that
                                ' is not one.
                                If e1.numerator.value.isOne = True And e1.numerator.getPower(CChar(var), 1).isSquared() = True And e2.isOne() = True Then

                                    Dim s As String
                                    If cExprTxt.numerator.frontTerm.value.isOne = True Then
                                        s = cExprTxt.numerator.oper & "@ata(" & var & ")&"
                                    Else
                                        s = cExprTxt.numerator.str & "@ata(" & var & ")&"
                                    End If
                                    If cExprTxt.denominator.frontTerm.isOne = False Then
                                        s &= "/" & cExprTxt.denominator.frontTerm.str
                                    End If
                                    result.add(s, "The integral of #" & cExprTxt.str & "# with respect to #" & var & "# is #" & s & "# by definition.", 2, "", "", False, False, False)
                                ElseIf cExprTxt.numerator.hasVariable = False Then
                                    Dim inc As Integer = 2
                                    Dim st As String = "~;" & inc & ";(" & e2.str & ")~"
                                    Dim ph As StepHolder = (New PolyOper(st, probInfo)).simplify()
                                    If ph.last <> "" Then
                                        st = ph.last
                                    End If

                                    Dim s As String
                                    ' factorGCF is given e2 as the factor to pull out. The first
                                    ' expression inside its first factor then becomes changeVar.
                                    s = (New SimplePolyOper(e1.str & e2.str, probInfo, False, False, False, False, False, False, False, False, False, False, False, False)).factorGCF(False, False, e2.str, False, False, "").last
                                    Dim sf As ComplexFactorStr = New ComplexFactorStr(s)
                                    Dim changeVar As String = sf.getFactor(0).insideParen.getExpr(0).str
                                    Dim cvStr As String = (New PolyOper("~;" & inc & ";(" & changeVar & ")~", probInfo)).simplify().last
                                    If (New ExprStr(cvStr)).hasImag = False Then

                                        s = "+(+1/" & sf.frontTerm.initStr.replaceFrontPlus() & ")/(+(" & cvStr & ")^+2^+1)"
                                        result.add(s, "Rewrite the integrand in the form of #1/(x^2^+1)# by factoring out #" & sf.frontTerm.str & "# in the denominator.", 2, "", "", False, False, False)
                                        result.merge(subRule(New ComplexExprStr(s), var, cvStr, intStr, noBar, "NOTHING", False))
                                    Else
                                        result.merge(integratePartialFractions(var, intStr, noBar))
                                    End If
                                Else
                                    Dim inc As Integer = 2
                                    Dim nStr As String = "~;" & inc & ";(" & e1.str & ")~"
                                    Dim ph As StepHolder = (New PolyOper(nStr, probInfo)).simplify()
                                    If ph.last <> "" Then
                                        nStr = ph.last
                                    End If

                                    Dim ts As New TermStr(nStr)
                                    ' A variable numerator is handled by substituting var with a
                                    ' tangent in T scaled by ts.value. The derivative of that
                                    ' right side in T, times the integrand evaluated at the
                                    ' substitution, is simplified and integrated in T with a fresh
                                    ' IntegralStr.
                                    Dim xT As String = var & "=1/" & ts.value.str & "*@tan(T)&"
                                    Dim r As String
                                    Dim nextPh As StepHolder
                                    ' Any exception here is discarded and adds no steps. If result
                                    ' was still empty, the checkForInvTrigs fallback below then
                                    ' runs.
                                    Try
                                        nextPh = (New PolyOper((New EquationStr(xT)).rightSide.str, probInfo)).derivative("T", New ImplicitInfo, New ArrayList)
                                        r = intStr.integrand.evaluate(var, "@tan(T)&/" & ts.value.absNoSign, False) & "*" & nextPh.rightSide
                                        Dim simplifyPH As StepHolder = (New PolyOper(r, probInfo)).simplify()
                                        Dim intPH As StepHolder = (New PolyOper(simplifyPH.last, probInfo)).integrate("T", New IntegralStr, False)
                                        result.merge(intPH)
                                    Catch ex As Exception

                                    End Try
                                End If
                            End If
                        End If
                    End If
                    ' checkForInvTrigs runs only when every attempt above left result without a
                    ' final expression.
                    If result.last = "" Then
                        result.merge(checkForInvTrigs(var, intStr, noBar))
                    End If
                Else
                    ' A failed integrand that is neither trig nor a fraction falls back to
                    ' integration by parts.
                    result.merge(integrationByParts(var, intStr, noBar))
                End If
            End If
        Else
            ' Denominators with more than one factor go straight to partial fractions.
            result.merge(integratePartialFractions(var, intStr, noBar))
        End If
        Return result

    End Function


    ''' <summary>
    ''' Integrates by partial fraction expansion when the expansion changes cExprTxt. Otherwise it
    ''' divides first when the numerator is not smaller than the denominator. The returned
    ''' StepHolder is empty when neither applies.
    ''' </summary>
    Public Function integratePartialFractions(ByVal var As String, ByVal intStr As IntegralStr, ByVal noBar As Boolean) As StepHolder
        Dim result As New StepHolder(Nothing)
        Dim dH As New StepHolder(Nothing)

        dH.merge(partialFractions())
        ' The expansion counts only if it is non-empty and differs from cExprTxt.addplus. An
        ' unchanged result means the expansion did not apply.
        If dH.last <> cExprTxt.addplus And dH.last <> "" Then
            result.merge(dH)
            ' intStr is used as an indexer to build the displayed integral around the expanded
            ' expression, recorded as a setup step before integrating.
            result.add(intStr(result.last, False), "Setup the integral that contains the result of the partial fraction expansion.", 2, "", "", False, False, False)
            dH = (New PolyOper(dH.last, probInfo)).integrate(var, intStr, noBar)
            ' The nested integration steps are relabelled as one step with this message at the
            ' lower detail levels.
            dH.changeToHighSetMedLow("Integrate the result of the partial fraction expansion.")
            result.merge(dH)
        ElseIf cExprTxt.numerator(var) >= cExprTxt.denominator(var) Then
            ' If polyDiv yields nothing, no integration is attempted and result keeps only what
            ' polyDiv merged.
            result.merge(polyDiv())
            If result.last <> "" Then
                result.merge((New PolyOper(result.last, probInfo)).integrate(var, intStr, noBar))
            End If
        End If
        Return result

    End Function
    ''' <summary>
    ''' Integration by parts applies only to non-fractions. Two factors are used as the two parts.
    ''' Otherwise the first factor is paired with a variable front term. Fractions, and numerators
    ''' matching neither case, return an empty StepHolder.
    ''' </summary>
    Public Function integrationByParts(ByVal var As String, ByVal intStr As IntegralStr, ByVal noBar As Boolean) As StepHolder
        Dim result As New StepHolder(Nothing)
        If cExprTxt.isFraction = False Then

            If cExprTxt.numerator.factorCount = 2 Then
                result.merge(intByParts(cExprTxt.numerator.getFactor(0).str, cExprTxt.numerator.getFactor(1).str, var, intStr, cExprTxt.str))
            ElseIf cExprTxt.numerator.frontTerm.hasVariable(var) Then
                ' A trig factor times a front term containing "e" uses the repeating form.
                ' cExprTxt is stored as originalIntegral on probInfo beforehand.
                If cExprTxt.numerator.factorCount = 1 And cExprTxt.numerator.hasTrigFactor = True And cExprTxt.numerator.frontTerm.hasVariable("e") = True Then
                    probInfo.originalIntegral = cExprTxt.str
                    result.merge(intByPartsRepeat(cExprTxt.numerator.getFactor(0).str, cExprTxt.numerator.frontTerm.str, var, intStr, cExprTxt.str))
                Else
                    result.merge(intByParts(cExprTxt.numerator.getFactor(0).str, cExprTxt.numerator.frontTerm.str, var, intStr, cExprTxt.str))
                End If
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Handles constant/(a·var^2 + b) integrands as inverse tangent forms. Exactly x^2+1 is
    ''' answered directly. Other non-negative coefficients are reshaped by factoring out b and then
    ''' substituted. Anything else, including a negative term, returns an empty StepHolder.
    ''' </summary>
    Public Function checkForInvTrigs(ByVal var As String, ByVal intStr As IntegralStr, ByVal nobar As Boolean) As StepHolder
        Dim result As New StepHolder(Nothing)
        If cExprTxt.numerator.factorCount = 0 Then
            If cExprTxt.denominator.factorCount = 1 Then
                If cExprTxt.numerator.hasVariable(var) = False Then
                    ' The inner denominator is simplified first. If that gives nothing, the raw
                    ' inner string is used, so f1 is always built from something.
                    Dim diffStr As String = (New SimplePolyOper(cExprTxt.denominator.getFactor(0).insideParen.str, probInfo, False, False, False, False, False, True, False, False, False, False, False, False)).simplify().last

                    If diffStr = "" Then diffStr = cExprTxt.denominator.getFactor(0).insideParen.str

                    Dim f1 As New FactorStr("(" & diffStr & ")")
                    If f1.insideParen.numberOfTerms = 2 And f1.insideParen.isComplex = False Then
                        Dim e1 As ExprStr = f1.insideParen.getExpr(0)
                        Dim e2 As ExprStr = f1.insideParen.getExpr(1)
                        ' The two terms are swapped so that e1 is the variable term, as in
                        ' integrate.
                        If e2.numerator.hasVariable(var) = True And e1.hasVariable(var) = False Then
                            e1 = f1.insideParen.getExpr(1)
                            e2 = f1.insideParen.getExpr(0)
                        End If
                        If e1.numerator.hasVariable(var) = True And e2.hasVariable(var) = False Then
                            ' Only a power of exactly "+2" on var is accepted. rs is the
                            ' simplified coefficient of the var term, and fs is the simplified
                            ' constant term.
                            If e1.numerator.getPower(CChar(var), 1).str = "+2" Then
                                Dim rs As String = (New PolyOper("~(" & e1.getExprExceptVar(var) & ")~", probInfo)).simplify().last
                                Dim fs As String = (New PolyOper("~(" & e2.str & ")~", probInfo)).simplify().last
                                ' Both equal to "+1" means the denominator is x^2+1, and the
                                ' result is written at once. The numerator's front term is kept
                                ' unless the numerator is one.
                                If rs = "+1" And fs = "+1" Then
                                    Dim inv As String
                                    If cExprTxt.numerator.isOne() Then
                                        inv = cExprTxt.numerator.oper & "@tan^-1^(" & var & ")&"
                                    Else
                                        inv = cExprTxt.numerator.frontTerm.str & "@tan^-1^(" & var & ")&"
                                    End If
                                    result.add(inv, "The integral of #" & cExprTxt.str & "# is defined as #" & inv & "#.", 2, "", "", False, False, False)
                                ElseIf e1.isNegative = False Then
                                    If e2.isNegative = False Then
                                        ' Factoring out e2 leaves the remaining factor as gcf =
                                        ' "+1/(...)". The constant pulled out is divided into the
                                        ' numerator and stored as intStr's front term, which is
                                        ' shown in the rewritten integral.
                                        Dim fExpr As New ComplexFactorStr((New SimplePolyOper(f1.insideParen.str, probInfo, False, False, False, False, False, False, False, False, False, False, False, False)).factorGCF(False, False, e2.str, False, False, "").last)
                                        Dim gcf As String = "+1/" & fExpr.getRemainingFactors(0)
                                        intStr.frontTerm = New ExprStr(cExprTxt.numerator.frontTerm.str & "/" & fExpr.frontTerm.removeFrontOper)
                                        result.add(intStr(gcf, False), "Break the integrand down into a form that matches the form of integral for inverse tangent.", 2, "", "", False, False, False)
                                        ' ps, built from rs, var and fs and then simplified, is
                                        ' the substitution variable. The cloned IntegralStr has an
                                        ' empty front term, so the substitution steps do not
                                        ' repeat the constant.
                                        Dim st As String = "(" & rs & ")(" & var & ")/(" & fs & ")"
                                        Dim ps As String = (New PolyOper(st, probInfo)).simplify().last
                                        Dim v As String = Chr(Asc(var) + 1)
                                        result.startPoly = ""
                                        Dim newInt As IntegralStr = intStr.clone
                                        newInt.frontTerm = New ExprStr("")

                                        result.merge(subRule(New ComplexExprStr(gcf), var, ps, newInt, nobar, "NOTHING", False))
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Runs the geometric check and the root test in that order and merges both. The ratio test
    ''' runs only when the root test's merge has not marked the problem complete.
    ''' </summary>
    Public Function checkConvergent(ByVal var As String, ByVal start As String, ByVal lim As String) As StepHolder
        Dim result As New StepHolder(Nothing)
        result.merge(checkGeometric(var))
        result.merge(rootTest(cExprTxt, var, start, lim))
        If result.problemComplete = True Then
        Else
            result.merge(ratioTest(cExprTxt, var, start, lim))
        End If
        Return result
    End Function

    ''' <summary>
    ''' Recognises coefficient·r^var with a constant, single-term base r and no denominator factors,
    ''' and records Convergent or Divergent. Any other shape returns an empty StepHolder.
    ''' </summary>
    Public Function checkGeometric(ByVal var As String) As StepHolder
        Dim result As New StepHolder(Nothing)
        If cExprTxt.numerator.factorCount = 1 And cExprTxt.denominator.factorCount = 0 Then
            Dim fact As FactorStr = cExprTxt.numerator.getFactor(0)
            ' The factor must have var in its exponent while its base has no variable, as in
            ' (1/2)^n.
            If fact.hasVarInExp(var) = True And fact.insideParen.hasVariable = False Then
                If fact.insideParen.numberOfTerms = 1 Then
                    Dim coeff As String = cExprTxt.numerator.frontTerm.str
                    Dim r As String = fact.insideParen.str
                    Dim test As Single = fact.insideParen.makeDecimalAndSimplify(False)
                    Dim final As String
                    Dim st As String
                    ' Compares the absolute decimal value of r, held as a Single, against 1; e.g. r = 1/2
                    ' gives 0.5 and Convergent, while r = 3 gives Divergent.
                    If Math.Abs(test) < 1 Then
                        final = "Convergent"
                        st = "The series is a geometric series with #r=" & r & "#, since #r<1# the series is convergent."
                    Else
                        final = "Divergent"
                        st = "The series is a geometric series with #r=" & r & "#, since #r>=1# the series is divergent."
                    End If
                    result.add(final, st, 2, "", "", False, False, False)
                End If
            End If
        End If
        Return result
    End Function

End Class
