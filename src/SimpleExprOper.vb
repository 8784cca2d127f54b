''' <summary>
''' Works one term or one simple fraction, held in cExprTxt, through the step-by-step rewrites of a
''' math solver: simplification, reduction, derivatives, integrals, limits, long division and
''' exponent expansion. Each public operation returns a StepHolder of shown steps. Most private
''' helpers read cExprTxt, add steps, and then rebuild cExprTxt from the newest step (R.last), so
''' the order of calls inside simplify matters: each pass sees what the pass before it produced.
''' Harder sub-work goes to new PolyOper, SimplePolyOper, ComplexPolyOper or nested SimpleExprOper
''' instances built from string forms, and probInfo is passed along to each of them. The constructor
''' flags decide which optional passes of simplify run.
''' </summary>
Public Class SimpleExprOper
    Inherits ExprOperBase
    Implements IOperations

    '-----expression being operated on
    Private cExprTxt As ExprStr
    ''' <summary>
    ''' Flags read by simplify and its helpers: _noReduce skips the reduce passes, _noImag skips
    ''' rationalizeImag, _makeDecimal makes reduce and reduceValues divide the numeric values as
    ''' decimals, and _noExpand skips removeSimpleExp. _convertToRadical is not a constructor
    ''' option; only convertToRadical sets it, and removeSimpleExpOnce reads it.
    ''' </summary>
    Private _noReduce, _noImag, _makeDecimal, _noExpand, _convertToRadical As Boolean

#Region " New "
    '----constructor for a simple expression string
    Public Sub New(ByVal inExprTxt As String, ByVal pInfo As ProblemInfo, Optional ByVal noReduce As Boolean = False, Optional ByVal noImag As Boolean = False, Optional ByVal makeDecimal As Boolean = False, Optional ByVal noExpand As Boolean = False)
        ' The text is parsed once here; later passes never edit this object but replace it with a
        ' new ExprStr built from their latest step.
        cExprTxt = New ExprStr(inExprTxt)
        _noReduce = noReduce
        _noImag = noImag
        _makeDecimal = makeDecimal
        _noExpand = noExpand
        ' probInfo comes from ExprOperBase and is handed to every nested operator this class
        ' creates, so they all work under the same problem settings.
        probInfo = pInfo
    End Sub

#End Region

#Region " Check Convergent "
    '--------------------------------------------------------------------
    '----this function checks if an infinite series is convergent of divergent
    '-------------------------------------------------------------------
    Public Function checkConvergent(ByVal var As String, ByVal start As String, ByVal lim As String) As StepHolder Implements IOperations.checkConvergent
        ' The result holds only the steps of whichever test ran.
        Dim R As New StepHolder
        ' An expression with several terms goes to PolyOper's own convergence check. A single term
        ' that contains var is judged by the ratio test. A term without var adds no steps, so an
        ' empty holder comes back.
        If cExprTxt.isComplex Then
            R.merge(New PolyOper(cExprTxt.str, probInfo).checkConvergent(var, start, lim))
        ElseIf cExprTxt.hasVariable(var) Then
            R.merge(ratioTest(New ComplexExprStr(cExprTxt.str), var, start, lim))
        End If
        Return R
    End Function

#End Region

#Region " Factor "
    Public Function factor() As StepHolder Implements IOperations.factor
        Dim R As New StepHolder
        Return R
    End Function
#End Region

#Region " Simplify "
    '--------------------------------------------------------------
    '----simplifies an expression function
    '--------------------------------------------------------------

    Public Function simplify() As StepHolder Implements IOperations.simplify
        ' The passes run in a fixed order, and each one rewrites cExprTxt. checkDivideByZero sets
        ' problemComplete when the denominator is zero, so the method returns right after each
        ' zero check and no later pass works on an undefined expression.
        Dim R As New StepHolder
        R.merge(checkSigns)
        R.merge(removeDivOne)
        R.merge(checkSigns)
        R.merge(checkDivideByZero)
        If R.problemComplete Then Return R

        ' combineSimilarVariables merges repeated factors of one variable by adding their
        ' exponents, e.g. x^2*x^3 becomes x^5, before the variables are sorted by arrangeExpr.
        R.merge(combineSimilarVariables)

        If R.problemComplete Then Return R

        ' removeMultiFraction loops until no fraction is nested inside a denominator. The signs
        ' and the zero check are then run again on the flattened result.
        R.merge(removeMultiFraction)
        R.merge(checkSigns)
        R.merge(checkDivideByZero)

        If R.problemComplete Then Return R

        R.merge(checkSigns)
        ' arrangeExpr sorts the variables after combining, so each variable appears once and in a
        ' fixed order before the exponents are simplified.
        R.merge(arrangeExpr)
        R.merge(simplifyExponents)

        ' The rest of the pipeline only handles one term or one fraction. Once a pass has turned
        ' the expression into something complex or into a polynomial with more than one term, the
        ' steps so far are returned as they are.
        If cExprTxt.isComplex Or (New PolyStr(cExprTxt.str).numberOfTerms > 1) Then Return R

        If Not _noReduce Then
            ' With equal numeric bases on top and bottom, the exponents are subtracted, e.g.
            ' 2^5/2^3 becomes 2^2.
            R.merge(reduceNumbersVarInExp)
        End If

        ' removeSimpleExp multiplies out numeric powers, e.g. 3^2 becomes 9, and rewrites negative
        ' or fractional exponents on numbers.
        If Not _noExpand Then R.merge(removeSimpleExp)

        ' The expansion can change the shape of the expression, so the same multi-term and complex
        ' check is repeated before the single-term passes go on.
        If cExprTxt.isComplex Or (New PolyStr(cExprTxt.str).numberOfTerms > 1) Then Return R

        If Not _noExpand Then
            R.merge(removeSimpleExp)
            ' After each of the following passes, a switch to a complex expression ends
            ' simplification at once, because the later passes assume a single term.
            If cExprTxt.isComplex Then Return R
        End If

        If Not _noReduce Then
            R.merge(reduce)
            If cExprTxt.isComplex Then Return R
        End If

        ' removeNegativeExp moves factors with negative exponents across the fraction bar and
        ' makes those exponents positive.
        R.merge(removeNegativeExp)

        If cExprTxt.isComplex Then Return R

        If Not _noExpand Then
            R.merge(removeSimpleExp)
            If cExprTxt.isComplex Then Return R
        End If

        ' reduceImag replaces each power of i by 1, i, -1 or -i, based on the exponent modulo 4.
        R.merge(reduceImag)

        If cExprTxt.isComplex Then Return R

        If Not _noReduce Then
            R.merge(reduce)
            If cExprTxt.isComplex Then Return R
        End If

        ' Unless _noImag is set, an i in the denominator is cleared by multiplying by i/i. The
        ' zero check is then repeated on the result.
        If Not _noImag Then R.merge(rationalizeImag)
        R.merge(checkDivideByZero)
        ' convertToRadical sets _convertToRadical before it calls simplify again. The flag test
        ' here keeps that nested simplify from calling convertToRadical once more, which would
        ' otherwise repeat without end.
        If cExprTxt.hasOneHalfPower And Not _convertToRadical Then R.merge(convertToRadical)

        Return R
    End Function

    '--------------------------------------------------------------
    '----simplifies an expression with limits function
    '--------------------------------------------------------------
    Public Function simplifyForLimit(ByVal var As String) As StepHolder
        ' Returns the steps of the full simplify pipeline on the held expression.
        Dim R As New StepHolder
        R.merge(simplify)
        Return R
    End Function
#End Region

#Region " Implicit Derivative "
    ''' <summary>
    ''' Picks a rule by where respectToVar and functionVar appear. When both are in numerator
    ''' exponents, the exponential or chain rule is worked here. When both are plain factors, the
    ''' product rule is used. When they are split between numerator and denominator, the quotient
    ''' rule is used. When only functionVar appears, it is differentiated as a variable and subVar
    ''' is appended. Otherwise the ordinary explicit derivative is taken.
    ''' </summary>
    Public Function implicitDerivative(ByVal implicit As ImplicitInfo) As StepHolder Implements IOperations.implicitDerivative
        Dim R As New StepHolder
        Dim cAns As String
        Dim tImplicit As ImplicitInfo
        '----if the expression contains the respect to variable and the function variable,
        '----then use product rule.
        If cExprTxt.numerator.hasVarInExp(implicit.respectToVar) And cExprTxt.numerator.hasVarInExp(implicit.functionVar) Then
            ' The exponent of the numeric value is exactly respectToVar, i.e. the form a^x, so the
            ' result is the term times the natural log of the base a.
            If cExprTxt.numerator.value.power.initStr.replaceFrontPlus = implicit.respectToVar Then
                cAns = cExprTxt.str & "*@loge(" & cExprTxt.numerator.value.numOnly & ")&"
                R.add(cAns, "Standard exponential.")
            ElseIf cExprTxt.numerator.constant.str = "e^+" & implicit.respectToVar & "^" Then
                cAns = cExprTxt.str
                R.add(cAns, "The derivative of #e^x^# is #e^x^#.  This is true because #d/dx a^x^=a^x^ln(a)#. In this case, the base is #e# and #ln(e)=1#, so the derivative is #e^x^#.")
            Else
                Dim usedName As New ArrayList
                Dim fPrime As New StepHolder
                Dim firstPart As String
                ' The inner derivative comes from the exponent of the numeric value when that
                ' exponent contains respectToVar. Otherwise the loop looks at each variable factor
                ' whose exponent contains respectToVar; when several qualify, the last one checked
                ' is the one kept.
                If cExprTxt.numerator.value.hasVarInExp(implicit.respectToVar) Then
                    fPrime = New PolyOper(cExprTxt.numerator.value.power.str, probInfo).derivative(implicit.respectToVar, implicit, usedName)
                Else
                    For Each s As Char In cExprTxt.numerator.vars
                        If cExprTxt.numerator.hasVariableNotInExp(s) Then
                            If cExprTxt.numerator.getPower(s, 1).hasVariable(implicit.respectToVar) Then
                                fPrime = New PolyOper(cExprTxt.numerator.getPower(s, 1).str, probInfo).derivative(implicit.respectToVar, implicit, usedName)
                            End If
                        End If
                    Next
                End If

                ' When no exponent could be differentiated, fPrime has no last step and nothing is
                ' returned.
                If fPrime.last = "" Then Return R
                ' PolyOper.derivative can return its result as an equation. Only the right side is
                ' kept as the chain factor.
                If New EquationStr(fPrime.last).initStr.isEquation Then
                    firstPart = New EquationStr(fPrime.last).rightSide.str
                Else
                    firstPart = fPrime.last
                End If

                ' A chain factor with more than one term gets parentheses, so the product covers
                ' the whole sum and not just its first term.
                If New PolyStr(firstPart).numberOfTerms > 1 Then
                    cAns = cExprTxt.str & "*(" & firstPart & ")"
                Else
                    cAns = cExprTxt.str & "*" & firstPart
                End If
                R.add(cAns, "Using the chain rule, the derivative of #" & cExprTxt.str & "# is #" & cAns & "#.")
                ' The built product is simplified by PolyOper, and those steps follow the
                ' chain-rule step.
                R.merge(New PolyOper(cAns, probInfo).simplify)
            End If
            '----use product rule
        ElseIf cExprTxt.numerator.hasVariable(implicit.respectToVar) And cExprTxt.numerator.hasVariable(implicit.functionVar) Then
            ' Both variables appear as plain factors of the numerator, so the whole expression is
            ' passed to the product rule.
            R.merge(productRule(New ComplexFactorStr(cExprTxt.str), implicit.respectToVar, implicit, New ArrayList))
            '----if expression contains respect to variable or function variable in a term and the denominator
            '----uses quotient rule.
        ElseIf (cExprTxt.numerator.hasVariable(implicit.respectToVar) Or cExprTxt.numerator.hasVariable(implicit.functionVar)) _
        And (cExprTxt.denominator.hasVariable(implicit.respectToVar) Or cExprTxt.denominator.hasVariable(implicit.functionVar)) Then
            ' A variable in both numerator and denominator calls for the quotient rule on the
            ' whole fraction.
            R.merge(quotientRule(New ComplexExprStr(cExprTxt.str), implicit.respectToVar, implicit, New ArrayList))
        ElseIf cExprTxt.hasVariable(implicit.functionVar) Then
            '------create an ImplicitInfo for the derivative of y with respect to x
            tImplicit = implicit.clone
            ' The clone has isImplicitProb cleared so that derivative does not send it straight
            ' back here (see the check at the top of derivative). Otherwise the two methods would
            ' call each other endlessly.
            tImplicit.isImplicitProb = False
            ' Here functionVar is differentiated as if it were the independent variable. The next
            ' step then appends implicit.subVar as a factor to mark the implicit derivative.
            tImplicit.respectToVar = implicit.functionVar
            '-----use the explicit derivative function to get dy/dx
            R.merge(derivative(tImplicit.respectToVar, tImplicit, New ArrayList))
            R.add(R.last & implicit.subVar, "Since #" & implicit.functionVar & "# is a function of #" & implicit.respectToVar & "#, include the derivative of #" & implicit.functionVar & "#.  " & _
            "The derivative of #" & implicit.functionVar & "# can only be derived implicitly, so include #" & implicit.subVar & "# in the result.")
        Else
            '----create an ImplicitInfo for the derivative of y with respect to x
            tImplicit = implicit.clone
            ' Same reason as above: with isImplicitProb cleared, derivative does the explicit work
            ' and does not return here.
            tImplicit.isImplicitProb = False
            R.merge(derivative(implicit.respectToVar, tImplicit, New ArrayList))
        End If

        Return R
    End Function

#End Region

#Region " Derivative "

    '--------------------------------------------------------------
    '----returns the derivative of the expression function
    '--------------------------------------------------------------
    Public Function derivative(ByVal var As String, ByVal implicit As ImplicitInfo, ByVal usedName As ArrayList) As StepHolder Implements IOperations.derivative
        '-----holds the answer, start point and dteail level methods
        Dim R As New StepHolder

        ' Implicit problems are sent to implicitDerivative. That method clears isImplicitProb on
        ' the copies it sends back, which ends the round trip.
        If implicit.isImplicitProb Then
            R.merge(implicitDerivative(implicit))
            Return R
        End If

        Dim tStr As String
        Dim detailAddStr As String
        Dim tPow As PowStr
        Dim tStepHolder As StepHolder
        Dim tStr2 As String
        '------display solution process for the case when the function does not contain an exponent
        '------assumes the function is f(x)*x^n.
        If Not cExprTxt.hasVarInExp(var) Then
            ' From here on, var appears in no exponent, so the power rule is used on var as a
            ' plain factor of the numerator or of the denominator.
            If cExprTxt.numerator.hasVariable(var) Then
                ' getPower(var, 1) reads the exponent of the first occurrence of var in the
                ' numerator.
                tPow = cExprTxt.numerator.getPower(var, 1)
                If tPow.isNotOne Then
                    ' startPoly and endPoly frame the exponent arithmetic so that each step reads
                    ' as the whole term. For 5x^3, startPoly becomes 5*3*x^ and the shown step is
                    ' the exponent 3-1, which simplify turns into 2.
                    R.startPoly = R.startPoly & cExprTxt.numerator.value.str & cExprTxt.numerator.getPrecedingVars(var) & "*" & tPow.str & "*" & var & "^"
                    ' The power string keeps its sign, so "*+3" is cleaned to "*3" in the shown
                    ' frame.
                    R.startPoly = R.startPoly.Replace("*+", "*")
                    R.endPoly = "^" & cExprTxt.numerator.getRemainingVars(var)
                    ' For a fraction, the denominator is kept after the framed exponent so the
                    ' step still shows the whole fraction.
                    If cExprTxt.isFraction Then R.endPoly = R.endPoly & "/" & cExprTxt.denominator.str

                    tStr = tPow.str & "-1"
                    detailAddStr = "To find the derivative of #" & cExprTxt.str & "#, multiply the base (#" & var & "#) by the exponent (#" & tPow.str & "#), then subtract #1# from the exponent."

                    R.add(tStr, detailAddStr, 3)
                    tStepHolder = New PolyOper(tStr, probInfo).simplify
                    ' The exponent arithmetic from simplify is kept at detail level 3, the most
                    ' detailed view, before it is merged.
                    tStepHolder.changeDetailLevel(3)
                    R.merge(tStepHolder)
                Else
                    ' With exponent one, var simply drops out: 5x gives 5, keeping any other
                    ' variables before and after it.
                    tStr = cExprTxt.numerator.value.str & cExprTxt.numerator.getPrecedingVars(var) & cExprTxt.numerator.getRemainingVars(var)
                    If cExprTxt.isFraction Then R.endPoly = R.endPoly & "/" & cExprTxt.denominator.str

                    detailAddStr = "To find the derivative of #" & cExprTxt.str & "#, multiply the base (#" & var & "#) by the exponent (#" & tPow.str & "#), then subtract #1# from the exponent (#1-1=0#).  Since the " & _
                    "exponent is now #0#, #" & var & "# is eliminated from the term."
                    R.add(tStr, detailAddStr, 3)
                End If

                ' The last step is simplified as a whole. startPoly and endPoly are cleared first
                ' so the simplify steps are not framed again with the exponent context.
                tStepHolder = New PolyOper(R.last, probInfo).simplify
                R.startPoly = ""
                R.endPoly = ""
                R.merge(tStepHolder)

                ' All steps go to level 3, and the last one is relabeled for level 2 with
                ' detailAddStr, so lower detail levels see a single summarized power-rule step.
                R.changeDetailLevel(3)
                R.changeDetailLevelLastStep(2, detailAddStr)
            ElseIf cExprTxt.denominator.hasVariable(var) Then
                ' var in the denominator: c/x^n has the derivative -n*c/x^(n+1). The frame holds
                ' -n times the numerator over x^ and the shown step is n+1. For 3/x^2 the frame is
                ' -2*3/x^ and the step 2+1 becomes 3.
                tPow = cExprTxt.denominator.getPower(var, 1)
                If tPow.isNotOne Then
                    ' A denominator value of one is left out of the frame, so 1 is not written in
                    ' front of the denominator variables.
                    If cExprTxt.denominator.value.isOne Then
                        R.startPoly = R.startPoly & "-" & tPow.removeFrontOper & "*" & cExprTxt.numerator.str & "/" & cExprTxt.denominator.getPrecedingVars(var) & var & "^"
                    Else
                        R.startPoly = R.startPoly & "-" & tPow.removeFrontOper & "*" & cExprTxt.numerator.str & "/" & cExprTxt.denominator.value.initStr.replaceFrontPlus & cExprTxt.denominator.getPrecedingVars(var) & var & "^"
                    End If
                    R.endPoly = "^" & cExprTxt.numerator.getRemainingVars(var)

                    tStr = tPow.str & "+1"
                    detailAddStr = "To find the derivative of #" & cExprTxt.str & "#, multiply the base (#" & var & "#) by the exponent (#-" & tPow.initStr.replaceFrontPlus & "#), then subtract #1# from the exponent.  " & _
                    "Since the exponent is negative, the variable remains in the denominator."

                    R.add(tStr, detailAddStr, 3)
                    tStepHolder = New PolyOper(tStr, probInfo).simplify
                    tStepHolder.changeDetailLevel(3)
                    R.merge(tStepHolder)
                Else
                    ' With exponent one, c/x becomes -1*c/x^2, written out directly without an
                    ' exponent step.
                    tStr = "-1*" & cExprTxt.numerator.initStr.replaceFrontPlus & "/" & _
                    cExprTxt.denominator.value.initStr.replaceFrontPlus & cExprTxt.denominator.getPrecedingVars(var) & var & "^+2^" & cExprTxt.numerator.getRemainingVars(var)

                    detailAddStr = "To find the derivative of #" & cExprTxt.str & "#, multiply the base (#" & var & "#) by the exponent (#-1#), then subtract #1# from the exponent (#-1-1=-2#).  " & _
                    "Since the exponent is negative, the variable remains in the denominator."

                    R.add(tStr, detailAddStr, 3)
                End If

                tStepHolder = New PolyOper(R.last, probInfo).simplify
                R.startPoly = ""
                R.endPoly = ""
                R.merge(tStepHolder)

                R.changeDetailLevel(3)
                R.changeDetailLevelLastStep(2, detailAddStr)
            Else
                ' A term without var is constant, so its derivative is +0.
                R.add("+0", "Since #" & cExprTxt.str & "# does not contain #" & var & "#, the derivative of #" & cExprTxt.str & "# is #0#.")
            End If

            Return R
        End If

        '----if the numerator and denominator contain the variable use the quotient rule,
        '----if a variable is a factor and in an exponent use the product rule.
        If cExprTxt.hasVarInExp() Then
            ' var is in an exponent. If it also appears in both numerator and denominator, the
            ' quotient rule is used. If it is both a plain factor and inside the exponent of the
            ' value or a constant, e.g. x*2^x, the product rule is used.
            If cExprTxt.numerator.hasVariable(var) And cExprTxt.denominator.hasVariable(var) Then
                R.merge(quotientRule(New ComplexExprStr(cExprTxt.str), var, implicit, usedName))
            ElseIf cExprTxt.numerator.hasVariableNotInExp(var) And (cExprTxt.numerator.value.hasVarInExp(var) Or cExprTxt.numerator.constant.hasVarInExp(var)) Then
                R.merge(productRule(New ComplexFactorStr(cExprTxt.numerator.str), var, implicit, usedName))
            Else
                Dim tSTr3 As String
                ' The base is a number a and the exponent f contains var: the result is a^f times
                ' the natural log of a times f', and f' is left out when it is 1. So 2^x gives 2^x
                ' times ln(2), and 2^(3x) also gets a factor 3.
                If cExprTxt.numerator.value.power.hasVariable(var) Then
                    tStepHolder = New PolyOper(cExprTxt.numerator.value.power.insideParen.str, probInfo).derivative(var, implicit, usedName)
                    ' Only the right side of the exponent's derivative equation is used, with its
                    ' leading plus removed, so that "1" can be detected and skipped.
                    tStr2 = New EquationStr(tStepHolder.last).rightSide.initStr.replaceFrontPlus
                    tStr = cExprTxt.str & "*@log" & Chr(2) & "e" & Chr(3) & "(" & cExprTxt.numerator.value.numOnly & ")&"
                    If tStr2 <> "1" Then tStr &= "*" & tStr2

                    R.add(tStr, "The derivative of #" & cExprTxt.str & "# is #" & tStr & "#.")
                ElseIf cExprTxt.numerator.constant.str = "e^+" & var & "^" Then
                    tStr = cExprTxt.str
                    R.add(tStr, "The derivative of #e^x^# is #e^x^#.  This is true because #d/dx a^x^=a^x^ln(a)#. In this case, the base is #e# and #ln(e)=1#, so the derivative is #e^x^#.")
                ElseIf cExprTxt.numerator.hasVariableNotInExp(var) Then
                    ' var is both a base and inside an exponent, as in x^x. Logarithmic
                    ' differentiation is used: set y equal to the expression, take the natural log
                    ' of both sides, differentiate implicitly in y, then put the expression back
                    ' in place of y.
                    R.add("y=" & cExprTxt.str, "Set up an equation and use implicit differentiation to find the derivative of #" & cExprTxt.str & "#.")
                    tSTr3 = "+@log" & Chr(2) & "e" & Chr(3) & "y&=+@log" & Chr(2) & "e" & Chr(3) & "(" & cExprTxt.str & ")&"
                    R.add(tSTr3, "Set up an equation and use implicit differentiation to find the derivative of #" & cExprTxt.str & "#.")
                    ' EquationOper.implicitDiff works on the log equation with y as the function
                    ' variable. Its last step is an equation whose right side is the derivative
                    ' written in terms of y.
                    R.merge(New EquationOper(tSTr3, probInfo, "y").implicitDiff("dy/d" & var))
                    tSTr3 = New EquationStr(R.last).rightSide.str
                    Dim poly As New ComplexPolyStr(tSTr3)
                    ' evaluate replaces each y in the right side with the original expression
                    ' text, giving the answer in terms of var only.
                    tSTr3 = poly.evaluate("y", cExprTxt.str, False)
                    R.add(tSTr3, "Replace #y=" & cExprTxt.str & "# in the solution to find the final result.")
                Else
                    ' The remaining case is var inside the exponent of another factor. The chain
                    ' rule multiplies the whole term by the derivative of that exponent, found the
                    ' same way as in implicitDerivative.
                    Dim tempSh As New StepHolder
                    If cExprTxt.numerator.value.hasVarInExp(var) Then
                        tempSh = New PolyOper(cExprTxt.numerator.value.power.str, probInfo).derivative(var, implicit, usedName)
                    Else
                        For Each s As Char In cExprTxt.numerator.vars
                            If cExprTxt.numerator.hasVariableNotInExp(s) Then
                                If cExprTxt.numerator.getPower(s, 1).hasVariable(var) Then
                                    tempSh = New PolyOper(cExprTxt.numerator.getPower(s, 1).str, probInfo).derivative(var, implicit, usedName)
                                End If
                            End If
                        Next
                    End If

                    ' A chain-rule step is added only when some exponent yielded a derivative.
                    ' Otherwise R stays empty.
                    If tempSh.last <> "" Then
                        Dim tPow3 As String
                        If New EquationStr(tempSh.last).initStr.isEquation Then
                            tPow3 = New EquationStr(tempSh.last).rightSide.str
                        Else
                            tPow3 = tempSh.last
                        End If

                        ' A multi-term inner derivative is put in parentheses so it multiplies the
                        ' whole term.
                        If New PolyStr(tPow3).numberOfTerms > 1 Then
                            tStr = cExprTxt.str & "*(" & tPow3 & ")"
                        Else
                            tStr = cExprTxt.str & "*" & tPow3
                        End If
                        ' The steps for the exponent's derivative come first, then the chain-rule
                        ' product, then its simplification.
                        R.merge(tempSh)
                        R.add(tStr, "Using the chain rule, the derivative of #" & cExprTxt.str & "# is #" & tStr & "#.")
                        R.merge(New PolyOper(tStr, probInfo).simplify)
                        R.removeStartPoly = True
                    End If

                End If
            End If
        End If

        Return R
    End Function

#End Region

#Region " Integrate "
    '--------------------------------------------------------------------------------
    '----this function integrates the function that is set by setFormula
    '----integrate with respect to the var parameter.
    '--------------------------------------------------------------------------------
    Public Function integrate(ByVal var As String, ByVal intstr As IntegralStr, ByVal noBar As Boolean) As StepHolder Implements IOperations.integrate

        '----declare return
        Dim R As New StepHolder
        ' tempR holds the first attempt so its steps can be thrown away if it flags that
        ' substitution failed.
        Dim tempR As New StepHolder

        '----if variable is not a part of the exponent, then integrate
        '----using this functoin, else integrate using the integrateVarInExp function
        If Not cExprTxt.hasVarInExp(var) Then
            ' With var only as a plain factor, the power rule and the 1/x rule in simpleIntegrate
            ' apply. With var in an exponent, integrateVarInExp tries direct forms or
            ' substitution.
            tempR.merge(simpleIntegrate(var, intstr, noBar))
        Else
            tempR.merge(integrateVarInExp(var, intstr, noBar))
        End If

        '----if substitution can't be used, then use integration by parts
        If Not tempR.cantUseSub Then
            ' When cantUseSub is not set, the first attempt is the answer. When it is set, none of
            ' its steps are kept and integration by parts is tried on the original expression.
            R.merge(tempR)
        Else
            R.merge(integrationByParts(var, intstr, noBar))
        End If

        Return R
    End Function

    '--------------------------------------------------------------------------------------
    '-----contains integration by parts
    '--------------------------------------------------------------------------------------
    Public Function integrationByParts(ByVal var As String, ByVal intstr As IntegralStr, ByVal noBar As Boolean) As StepHolder

        ' Integration by parts is only tried when the denominator has no var and var appears as a
        ' plain factor of the numerator. The exponential part is split off as one factor: a
        ' constant with var in its exponent first, else the numeric value with var in its
        ' exponent. The remaining factors go along to intByParts. Any other shape returns an empty
        ' holder.
        Dim R As New StepHolder
        If Not cExprTxt.denominator.hasVariable(var) Then
            If cExprTxt.numerator.hasVariableNotInExp(var) Then
                If cExprTxt.numerator.constant.hasVarInExp(var) Then
                    R.merge(intByParts(cExprTxt.getExprExceptVar(cExprTxt.constantList(0)), cExprTxt.numerator.constant.str, var, intstr, cExprTxt.str))
                ElseIf cExprTxt.numerator.value.hasVarInExp(var) Then
                    R.merge(intByParts(cExprTxt.numerator.vars, cExprTxt.numerator.value.str, var, intstr, cExprTxt.str))
                End If
            End If
        End If

        Return R
    End Function

#Region " Integrate Var in Exp "
    '--------------------------------------------------------------------------------------
    '----this function contains the code for integrating an expression that has at least one
    '-----variable in the exponent.
    '-----the intStr parameter is the holds the start and end variables to integrate with.
    '--------------------------------------------------------------------------------------
    Public Function integrateVarInExp(ByVal var As String, ByVal intStr As IntegralStr, ByVal noBar As Boolean) As StepHolder
        '----put the base in the top of the exponent
        Dim baseStr As String
        Dim R As New StepHolder
        Dim tempStr As String
        Dim exp As String
        ' tempStr collects the exponent u and baseStr its base. The first branch covers var only
        ' inside exponents, with u taken from the numeric value (a^u) or from the first constant.
        If Not cExprTxt.numerator.hasVariableNotInExp(var) And cExprTxt.hasVarInExp(var) Then
            If cExprTxt.numerator.value.hasVarInExp(var) Then
                '--the exponent is f(x)*x^n.  currently only the basic monomial
                '    can be integrated.
                tempStr = cExprTxt.numerator.value.power.str
                baseStr = cExprTxt.numerator.value.numOnly
            ElseIf cExprTxt.numerator.constant.hasVarInExp(var) Then
                '--the exponent is a^x,  
                '    currently only a^x can be integrated
                tempStr = cExprTxt.numerator.constant.getPower(cExprTxt.constantList(0), 1).str
                baseStr = cExprTxt.numerator.constantList(0)
            End If
        ElseIf cExprTxt.numerator.hasVariable("e") And cExprTxt.numerator.hasVarInExp(var) Then
            ' e with var in its exponent alongside var as a plain factor. A nested exponent is
            ' used through its parenthesized inside. When the exponent's first variable is not
            ' itself a plain factor, the exponent is kept with its e. Otherwise the e part and the
            ' rest of the term go to integration by parts.
            If cExprTxt.numerator.getPower("e", 1).initStr.hasExponent Then
                'the exponent is in the form e^f(x^n)
                tempStr = cExprTxt.numerator.getPower("e", 1).insideParen.str
            ElseIf Not cExprTxt.numerator.hasVariableNotInExp(cExprTxt.numerator.getPower("e", 1).getVar(0)) Then
                'the exponent is in the form e^f(x)^n
                tempStr = "e^" & cExprTxt.numerator.getPower("e", 1).str & "^"
            Else
                R.merge(intByParts(cExprTxt.getExprExceptVar("e"), "e" & cExprTxt.numerator.getPowerWithCarets("e"), var, intStr, cExprTxt.str))
            End If
        ElseIf cExprTxt.denominator.hasVariable("e") Then
            ' e in the denominator with var in its exponent, and var in the numerator: the e is
            ' moved up as e^-(...), the result is simplified, then PolyOper integrates it. The
            ' method returns directly with those steps.
            If cExprTxt.denominator.constant.getPower("e", 1).hasVariable(var) And cExprTxt.numerator.hasVariable(var) Then
                '---with a term it is, (x+3x^2)*e^f(x^n)/e^f(x^n))
                tempStr = "(" & cExprTxt.numerator.str & "*e^-(" & cExprTxt.denominator.constant.getPower("e", 1).str & ")^)/(" & cExprTxt.denominator.getExprExceptVar("e") & ")"
                tempStr = New PolyOper(tempStr, probInfo).simplify.last
                ' intStr(...) builds the integral notation around the rewritten integrand for
                ' display, before the integration steps that follow.
                R.add(intStr(tempStr, False), "Rewrite the expression to move the #e# to the numerator.")
                R.merge(New PolyOper(tempStr, probInfo).integrate(var, intStr, noBar))
                Return R
            End If
        End If


        ' A non-empty exponent was found. If it is exactly var, the integral is direct. Otherwise
        ' subRule substitutes u for the exponent and integrates.
        If tempStr <> "" Then
            tempStr = New ExprStr(tempStr).initStr.replaceFrontPlus
            If tempStr <> var Then
                '-----places the expression in the format (f(u))*(du/dx)/(du/dx)
                '----and uses substitution
                R.merge(subRule(New ComplexExprStr(cExprTxt.str), var, tempStr, intStr, noBar, "NOTHING", False))
            Else
                '----if base to the e then don't change them (ie. e^x^) to @loge(e)
                If baseStr = "e" Then
                    ' e^x integrates to itself. Any other base a gives a^x divided by the natural
                    ' log of a, e.g. 3^x becomes 3^x/ln(3).
                    exp = cExprTxt.str
                Else
                    exp = cExprTxt.str & "/@loge(" & baseStr & ")"
                End If
                ' When the integral has bounds, the evaluation bar with the low and high values is
                ' appended to endPoly so it shows after the antiderivative.
                If intStr.rangeLow.str <> "" Then
                    'if there is a range add the bars to the end of the polynomial
                    R.endPoly &= "<A>bar," & intStr.rangeLow.str & "," & intStr.rangeHigh.str & "<a>"
                End If
                '--sets the integral with values and updates so that we know where we are in the problem
                R.add(exp, "The integral of #" & cExprTxt.str & "# is #" & exp & "#.")
            End If
        End If

        ' An empty R means no form matched. cantUseSub then tells integrate to fall back to
        ' integration by parts.
        If R.last <> "" Then
            'found a solution so return it
            Return R
        Else
            R.cantUseSub = True
            Return R
        End If

    End Function
#End Region

#Region " Simple Integrate "
    '-----simple integration
    Public Function simpleIntegrate(ByVal var As String, ByVal intStr As IntegralStr, ByVal noBar As Boolean) As StepHolder
        Dim detailAddStr As String
        Dim R As New StepHolder
        Dim tempStep As New StepHolder
        Dim absAns As String
        Dim tempStepHolder As StepHolder

        '----add the bars to the endPoly
        If intStr.rangeLow.str <> "" And Not noBar Then
            ' The evaluation bar is added only for a definite integral and only when the caller
            ' has not asked for noBar.
            tempStep.endPoly &= "<A>bar," & intStr.rangeLow.str & "," & intStr.rangeHigh.str & "<a>"
        End If

        ' Power rule: x^n integrates to x^(n+1)/(n+1). absAns is the text n+1, shown in the
        ' exponent position, while startPoly also holds 1/(n+1). For 4x^3 the frame reads
        ' 4*1/(3+1)*x^ and the step 3+1 simplifies to 4.
        If cExprTxt.numerator.hasVariable(var) Then
            absAns = cExprTxt.numerator.getPower(var, 1).str & "+1"

            tempStep.startPoly = tempStep.startPoly & cExprTxt.numerator.value.str & cExprTxt.numerator.getPrecedingVars(var) & "*1/(" & absAns & ")*" & var & "^"
            tempStep.startPoly = tempStep.startPoly.Replace("*+", "*")
            tempStep.endPoly = "^" & cExprTxt.numerator.getRemainingVars(var)
            ' The denominator of a fraction is kept after the framed exponent, with any range bar
            ' already sitting in endPoly.
            If cExprTxt.isFraction Then tempStep.endPoly = tempStep.endPoly & "/" & cExprTxt.denominator.str


            detailAddStr = "To find the integral of #" & cExprTxt.str & "#, find the anti-derivative.  The formula for the anti-derivative of a basic monomial is #<A>integral,x^n^=x^n+1^/(n+1),x<a>#."

            tempStep.add(absAns, detailAddStr, 3)
            tempStepHolder = New PolyOper(absAns, probInfo).simplify
            ' The exponent's simplification steps are pushed to detail level 4, below the level 3
            ' power-rule step.
            tempStepHolder.changeDetailLevel(4)
            tempStep.merge(tempStepHolder)
        ElseIf cExprTxt.denominator.hasVariable(var) Then
            ' var to the first power in the denominator: c/x integrates to c times ln|x|. absAns
            ' starts from the numerator, or only its sign when the numerator is one. Other
            ' denominator factors are divided back in, so 3/(2x) gives 3 ln|x| over 2.
            If Not cExprTxt.denominator.getPower(var, 1).isNotOne Then

                If cExprTxt.numerator.isOne Then
                    absAns = cExprTxt.oper
                Else
                    absAns = cExprTxt.numerator.str
                End If

                absAns = absAns & "@log" & Chr(2) & "e" & Chr(3) & "(|+" & var & "|)&"
                If Not New ExprStr(cExprTxt.denominator.getExprExceptVar(var)).isOne Then
                    absAns = absAns & "/" & New ExprStr(cExprTxt.denominator.getExprExceptVar(var)).initStr.replaceFrontPlus
                End If


                detailAddStr = "The integral of #1/" & var & "# is #@log" & Chr(2) & "e" & Chr(3) & "(|" & var & "|)&#"
                ' The worked-example sentence is added only when the answer is more than the bare
                ' ln|x|.
                If absAns <> "@log" & Chr(2) & "e" & Chr(3) & "(|+" & var & "|)&" Then
                    detailAddStr &= ".  In this example, the integral of #" & cExprTxt.str & "# is #" & absAns & "#."
                Else
                    detailAddStr &= "."
                End If

                tempStep.add(absAns, detailAddStr)

            Else
                ' A higher power of var in the denominator is rewritten with a negative exponent
                ' in the numerator: 1/x^3 becomes x^-3. The letter D stands in the exponent while
                ' simplify runs, so var's place is kept, and is then replaced by the negated
                ' power.
                Dim pow As String = "-" & cExprTxt.denominator.getPower(var, 1).initStr.replaceFrontPlus
                absAns = New PolyOper(cExprTxt.getExprExceptVar(var) & "*" & var & "^+D^", probInfo).simplify.last.Replace("+D", pow)

                tempStep.startPoly = ""

                tempStep.add(intStr(absAns, False), "Rewrite the expression to make the exponent of #" & var & "# negative and move it to the numerator.")

                tempStep.startPoly = ""
                tempStep.endPoly = ""
                tempStep.changeDetailLevel(1, True)
                tempStep.changeDetailLevel(2, True)
                tempStep.changeDetailLevel(3, True)

                ' The rewritten term holds var only as a plain factor, so a fresh SimpleExprOper
                ' integrates it through the power-rule branch.
                Dim tempSimple As New SimpleExprOper(absAns, probInfo, False, False, False, False)
                tempStep.merge(tempSimple.integrate(var, intStr, noBar))
                detailAddStr = "The integral of #" & cExprTxt.str & "# is #" & tempStep.last & "#."
            End If
        Else
            ' No var at all: the integral of a constant c is c times var, e.g. 5 becomes 5x.
            Dim multStr As String = cExprTxt.str & "*" & var
            absAns = New PolyOper(multStr, probInfo).simplify.last
            detailAddStr = "The integral of a constant with respect to #" & var & "# is the constant times #" & var & "#."
            tempStep.add(absAns, detailAddStr)
        End If

        If tempStep.last <> "" Then
            ' Without a range bar, the antiderivative is simplified once more and its final step
            ' is relabeled with detailAddStr at level 2.
            If Not tempStep.hasBar Then

                Dim tempSh As StepHolder
                'simplify to find the anti-derivative. add a bar at the end.
                tempSh = New PolyOper(tempStep.last, probInfo).simplify
                '------add the beginning and ending of the polynomial
                tempStep.startPoly = ""
                tempStep.endPoly = ""
                tempSh.changeDetailLevel(4)

                tempSh.changeDetailLevelLastStep(2, detailAddStr)
                tempStep.merge(tempSh)

            End If
        End If

        R.merge(tempStep)
        Return R
    End Function
#End Region

#End Region

#Region " Long Division "
    '-----------------------------------------------------------------
    '----contains long division process
    '-----------------------------------------------------------------
    Public Function longDivision() As StepHolder
        ' Builds a long-division display for a numeric numerator over a numeric denominator.
        ' startPoly collects the layout row by row: divisor, dividend, then each product and
        ' remainder, with zero markers for alignment. Quotient digits go into tStr3 (shown, with
        ' zero markers) and into ansStr (the answer). The current partial dividend is tempStr, and
        ' place indexes the dividend digit last brought down.
        Dim R As New StepHolder
        Dim tStr3, tStr4 As String
        Dim ansStr As String
        Dim divLvl As Integer
        Dim tempStr, pRem As String
        Dim productStr, zeroStr As String
        Dim place As Integer
        Dim curSub As String
        Dim spaceStr As Integer
        Dim finished As Boolean

        '----divisor
        Dim cDivisor As TermStr
        '----dividend
        Dim cDividend As TermStr

        cDivisor = cExprTxt.denominator
        cDividend = cExprTxt.numerator
        '----when counting the subtraction
        divLvl = 1
        '-----answer
        ansStr = ""

        '----end point
        pRem = "<d>"
        '----start polynomail 
        curSub = "<D>" & cDivisor.str & "," & cDividend.str & ","

        ' The first partial dividend is the first digit of the dividend. place is still 0 here,
        ' its default value.
        tempStr = cDividend.initStr.replaceFrontPlus.Chars(place)

        ' A zero divisor ends with Undefined, and a zero dividend ends with 0, before any layout
        ' is built.
        If cDivisor.isZero Then
            R.add("Undefined", "Any number divided by #0# is undefined.")
            Return R
        ElseIf cDividend.isZero Then
            R.add("0", "#0# divided by any number is #0#.")
            Return R
        Else
            place = 0
            R.startPoly = curSub
            R.endPoly = pRem
            R.add(tStr3, "Setup the division problem in long division format.", 1)

            Dim divisorDecCount, dividendDecCount As Integer
            '----if the divisor has a decimal, move it to the divisor variable
            If cDivisor.initStr.hasDecimal Then
                divisorDecCount = cDivisor.str.Split(".")(1).Length
                If cDividend.initStr.hasDecimal Then
                    dividendDecCount = cDividend.str.Split(".")(1).Length
                Else
                    dividendDecCount = 0
                End If
                cDivisor = New TermStr(cDivisor.str.Replace(".", ""))
                ' Equal counts: both points are just removed. 12.5/2.5 becomes 125/25, and
                ' spaceStr records the one-place shift for the message.
                If divisorDecCount = dividendDecCount Then
                    'if their decimal places are the same, then remove them and don't display extra spaces
                    cDividend = New TermStr(cDividend.str.Replace(".", ""))

                    curSub = "<D>" & cDivisor.str & "," & cDividend.str & ","
                    spaceStr = divisorDecCount
                ElseIf divisorDecCount < dividendDecCount Then
                    'if the dividend has less decimal places, add them to the end of the numbers in the dividend
                    Dim numBeforeDec As String
                    Dim numAfterDec As String
                    numBeforeDec = cDividend.str.Split(".")(0)
                    numAfterDec = cDividend.str.Split(".")(1)

                    '---add the other numbers after the decimal moved to the decimal place as the same place
                    'as the dividend
                    For i As Integer = 0 To divisorDecCount - 1
                        numBeforeDec &= numAfterDec.Chars(i)
                    Next

                    numBeforeDec &= "."

                    For t As Integer = divisorDecCount To numAfterDec.Length - 1
                        numBeforeDec &= numAfterDec.Chars(t)
                    Next


                    cDividend = New TermStr(numBeforeDec)
                    numAfterDec = cDividend.str.Split(".")(1)

                    '----now if there are less numbers after the decimal number add 0's to the end
                    For k As Integer = 1 To gRoundVar - numAfterDec.Length
                        numBeforeDec &= "0"
                    Next

                    cDividend = New TermStr(numBeforeDec)
                    spaceStr = dividendDecCount
                ElseIf divisorDecCount > dividendDecCount Then
                    '----if the divisor has more decimal places, remove them and the dividend will have
                    'the same decimal number of 0's at the end.
                    cDividend = New TermStr(New PolyOper(cDividend.str & "*10^" & divisorDecCount, probInfo).simplify.last)
                    spaceStr = divisorDecCount
                End If

                curSub = "<D>" & cDivisor.str & "," & cDividend.str & ","

                R.startPoly = curSub
                R.add(tStr3, "Move the decimal point in the divisor and dividend #" & spaceStr & "# decimal place to the right.")
            End If

            ' Each pass does one of two things. It divides when the partial dividend is at least
            ' the divisor, or when a quotient digit already exists (ansStr not empty and not
            ' ending in a marker), or when the partial is zero at the last digit. Otherwise it
            ' writes a zero marker and brings down the next digit. For 13/4: "1" is too small,
            ' "13" gives digit 3, product 12, remainder 1, and the result is 3 r 1.
            Do
                '----if the number in the dividend is larger than the divisor,
                '-----then divide
                If CDbl(tempStr) >= CDbl(cDivisor.str) Or _
                (CDbl(tempStr) < CDbl(cDivisor.str) _
                And Not ansStr.EndsWith(">") And Not ansStr = "") _
                Or (CDbl(tempStr) = 0 And place + 1 >= cDividend.initStr.replaceFrontPlus.Length) Then

                    '----take the number in the quotient and subtract from the divisor
                    tStr4 = Int(CDbl(tempStr) / CDbl(cDivisor.str))
                    tStr3 &= tStr4
                    ansStr &= tStr4

                    R.startPoly = curSub
                    R.endPoly = pRem

                    R.add(tStr3, "Divide #" & tempStr & "# by #" & cDivisor.str & "# to get #" & tStr4 & "#.  " & _
                    "Place this next digit in the quotient on top of the division symbol.")
                    '----multiply the quotients by the devisor
                    productStr = CDbl(tStr4) * CDbl(cDivisor.str)

                    '----find the number of place values in the number
                    spaceStr = tempStr.Length

                    '----set up end
                    If zeroStr = "" Then
                        zeroStr = "<B>0<b>"
                    End If
                    ' zeroStr starts with one marker and grows, so each new row is shifted right
                    ' under the digits it belongs to.
                    curSub = curSub & zeroStr & productStr & ","
                    R.startPoly = curSub
                    R.endPoly = pRem
                    R.add(tStr3, "Multiply the newest quotient digit (#" & tStr4 & "#) by the divisor #" & cDivisor.str & "#.")
                    '----subtraction section -------------------

                    '-----subtract the number with place values subtract
                    spaceStr = tempStr.Length
                    tStr4 = tempStr
                    ' The remainder becomes the new partial. A marker is added for each digit it
                    ' lost against the partial it came from, so the next row stays aligned.
                    tempStr = CDbl(tempStr) - CDbl(productStr)

                    '---add 0's
                    For z As Integer = 1 To spaceStr - tempStr.Length
                        zeroStr &= "<B>0<b>"
                    Next

                    '---the startPolynomial before the subtraction
                    R.startPoly = curSub & zeroStr & tempStr & ","
                    R.endPoly = pRem
                    R.add(tStr3, "Subtract #" & productStr & "# from #" & tStr4 & "# to get #" & tempStr & "#.")

                    divLvl = divLvl + 1
                    place = place + 1
                    ' While digits remain, the next one is brought down. A zero remainder is
                    ' dropped rather than kept as a leading 0. A decimal point is copied into both
                    ' quotient strings and skipped, so the digit after it is brought down instead.
                    If place < cDividend.initStr.replaceFrontPlus.Length Then
                        If tempStr = "0" Then
                            tempStr = ""
                            zeroStr &= "<B>0<b>"
                        End If
                        tempStr &= cDividend.initStr.replaceFrontPlus.Chars(place)
                        If cDividend.initStr.replaceFrontPlus.Chars(place) = "." Then
                            place = place + 1
                            tStr3 &= "."
                            ansStr &= "."
                            tempStr = tempStr.Replace(".", "")
                            tempStr &= cDividend.initStr.replaceFrontPlus.Chars(place)
                        End If
                        curSub = curSub & zeroStr & tempStr & ","
                        R.startPoly = curSub
                        R.endPoly = pRem
                        '----bring down the next number in the next place value
                        R.add(tStr3, "Bring down the next number of the dividend.", 1)
                    End If
                Else
                    '-----if the number in the dividend is smaller than the divisor,
                    '-----then add a 0 to the end of the quotient and get the next digit
                    '-----from the dividend
                    If place < cDividend.initStr.replaceFrontPlus.Length - 1 Then
                        ' The partial is too small and no quotient digit exists yet, so a zero
                        ' marker goes into the shown quotient and the partial takes one more
                        ' digit, as "1" becomes "13" in 13/4.
                        tStr3 &= "<B>0<b>"
                        place = place + 1
                        tempStr &= cDividend.initStr.replaceFrontPlus.Chars(place)
                    Else
                        ' At the last digit with nothing left to bring down, the loop ends.
                        finished = True
                    End If
                End If
            Loop Until place >= cDividend.initStr.replaceFrontPlus.Length Or finished

            R.startPoly = ""
            R.endPoly = ""

            ' An empty quotient means the dividend was smaller than the divisor, so the answer is
            ' 0.
            If ansStr = "" Then ansStr = "0"
            ' A remainder is reported only for whole-number dividends. A decimal dividend gives an
            ' approximate quotient to gRoundVar places, and a zero remainder gives the plain
            ' quotient.
            If Not New ExprStr(tempStr).isZero And Not cDividend.initStr.hasDecimal Then
                R.add(ansStr & " r " & tempStr, "The result of the division of #" & cExprTxt.str & "# is #" & ansStr & "# with a remainder of #" & tempStr & "#.")
            ElseIf cDividend.initStr.hasDecimal Then
                R.add(ansStr, "The result of the division of #" & cExprTxt.str & "# is approximately #" & ansStr & "# (to #" & gRoundVar & "# decimal places).")
            Else
                R.add(ansStr, "The result of the division of #" & cExprTxt.str & "# is #" & ansStr & "#.")
            End If

            Return R
        End If

    End Function

#End Region

#Region " Evaluate Limit "
    '-------------------------------------------------------------------------------
    '--------this function evaluates a limit for the expression
    '----------Algebraic limits are solved using the substatution rules
    '-------------------------------------------------------------------------------
    Public Function evaluateLimit(ByVal lim As String, ByVal var As String) As StepHolder
        ' Evaluates the limit term by term. The numerator's limit is taken first and cExprTxt is
        ' rebuilt from it, then the denominator's limit is taken with that new numerator in the
        ' frame. The result is then checked for infinity in numerator, denominator or both.
        Dim R As New StepHolder
        Dim tLim As String
        Dim ansStr, noExprStr As String

        '----save the original expression
        noExprStr = cExprTxt.str

        ' The denominator stays in endPoly while the numerator's limit is shown, so each step
        ' shows the whole fraction.
        If cExprTxt.isFraction Then     'fraction
            R.endPoly = "/" & cExprTxt.denominator.str

            '------------------------------------------------------
            '-----Evaluate the numerator of the expression to
            'see what the result would be for the limit as the 
            'variable approaches infinity.
            '------------------------------------------------------

            '-----Evaluate if the variable approaches INFINITY
            R.merge(evaluateLimitTerm(cExprTxt.numerator, var, lim))

            '----set a new polynomial only if it is new
            If R.last <> "" Then cExprTxt = New ExprStr(R.last)

            R.endPoly = ""
            ' For the denominator pass, the already evaluated numerator goes into startPoly.
            R.startPoly = cExprTxt.numerator.str & "/"

            Dim tempSh As StepHolder

            '-------------------------------------------------------
            '------Evaluate the denominator of the expression to
            'see what the result would be for the limit as the 
            'variable approaches infinity
            '-------------------------------------------------------
            tempSh = evaluateLimitTerm(cExprTxt.denominator, var, lim)

            ' A negative denominator result is put in parentheses so the minus sign is not read as
            ' part of the fraction bar.
            If (New ExprStr(tempSh.last).isNegative) Then
                R.startPoly &= "("
                R.endPoly = ")" & R.endPoly
            End If

            '---merge the two steps to show the limit progression
            R.merge(tempSh)
        Else
            '---evaluate the expression with infinity
            R.merge(evaluateLimitTerm(cExprTxt.numerator, var, lim))
        End If

        '----set the ansStr and evaluate the limit of the numerator
        If R.last <> "" Then cExprTxt = New ExprStr(R.last)
        '-----if the entire expression has infinity in it at this point, then
        '-----stop and show the infinity
        If cExprTxt.numerator.hasInfinity Then
            ' Infinity over infinity is reported as indeterminate, and indeterminateForm is set so
            ' the caller can try another method.
            If cExprTxt.denominator.hasInfinity Then
                tLim = cExprTxt.str
                R.add(tLim, "#INFINITY/INFINITY# is an indeterminate form.")
                R.indeterminateForm = True
            ElseIf cExprTxt.isFraction Then
                ' Infinity over a finite denominator keeps the expression's sign in front of
                ' INFINITY.
                tLim = cExprTxt.oper & "INFINITY"
                If cExprTxt.isFraction Then
                    ansStr = "As the numerator approaches #INFINITY#, the expression approaches #INFINITY#."
                Else
                    ansStr = "The limit of #" & cExprTxt.str & "# as #" & var & "# approaches #" & lim & "# is #" & tLim & "# the expression approaches #" & _
                        "INFINITY" & "#."
                End If
                R.add(tLim, ansStr)
            End If
        ElseIf cExprTxt.denominator.hasInfinity Then
            ' A finite numerator over an infinite denominator goes to 0. The frame is cleared so
            ' only +0 is shown.
            ansStr = "As the denominator approaches #INFINITY#, the expression approaches #0#."
            R.startPoly = ""
            R.endPoly = ""
            R.add("+0", ansStr)
        ElseIf tLim <> "" Then
            R.merge(New PolyOper(tLim, probInfo).simplify)
        End If

        '----change detail levels and add a temp answer
        R.changeDetailLevelLastStep(1, "The limit of #" & noExprStr & "# as #" & var & "# approaches #" & lim & "# is #" & R.last & "#")
        Return R
    End Function
#End Region

#Region " Expand Exponent "
    '---------------------------------------------------------
    '--------expands the current expression given the current power
    '--------this function is used in the derivative to expand the
    ' exponent to a proper form to use the power rule of derivatives
    '-------------------------------------------------------------
    Public Function expandExp(ByVal power As String) As StepHolder

        '-----holds the answer, start point and dteail level methods
        Dim R As New StepHolder
        Dim tempStr As String = ""

        ' The power is applied to the numerator and to the denominator separately through the
        ' private overload, then the result is simplified by a fresh SimpleExprOper.
        tempStr = expandExp(cExprTxt.numerator, power)
        If cExprTxt.isFraction Then
            tempStr &= "/" & expandExp(cExprTxt.denominator, power)
        End If

        If tempStr <> "" Then
            ' A result that starts at the fraction bar gets a numerator of 1.
            If tempStr.StartsWith("/") Then tempStr = "+1" & tempStr
            R.add(tempStr, "Expand the exponent #" & power & "# to #" & cExprTxt.str & "#.")

            Dim tempSH As StepHolder = New SimpleExprOper(tempStr, probInfo).simplify
            tempSH.changeToHighSetMedLow("Simplify the exponents of #" & tempStr & "#.")
            R.merge(tempSH)
        End If

        '----return the StepHolder
        Return R
    End Function

    ''' <summary>
    ''' Applies power to every factor of one term as text. A numeric value gets ^power^, or its own
    ''' exponent times power when it has one. Each plain variable gets its exponent times power. So
    ''' (2x^3)^2 gives 2 to the 2 and x to the 3*2, which simplify later evaluates.
    ''' </summary>
    Private Function expandExp(ByVal term As TermStr, ByVal power As String) As String
        Dim R As New StepHolder
        Dim tempStr As String
        ' A value of one is left out so no 1^n factor appears. A negative value is put in
        ' parentheses so the sign is raised too: -2 becomes (-2)^n.
        If Not (term.value.isOne Or term.str = "+1") Then
            '----if the term is negative add parentheses.
            If term.isNegative Then
                tempStr = "+(" & term.value.numOnly & ")^"
            Else
                tempStr = term.value.numOnly & "^"
            End If

            '----if the value is in the form a^b.  In that case you multiply
            '----the exponents ^(a*power)
            '    else add the power.
            If term.value.hasExp Then
                ' A value already raised to a power gets its exponent multiplied by power: (2^3)^2
                ' gives 2 to the 3*2.
                tempStr = tempStr & term.value.power.insideParen.addplus & "*" & power & "^"

            Else
                '----if the base is only a number or single variable raised
                '----to a power, then add power
                tempStr = tempStr & New ExprStr(power).addplus & "^"
            End If
        End If

        '----cycle through each variable and possible variable and expand its
        '----exponent
        For Each s As String In term.varList
            ' Only variables that are plain factors are expanded. Variables that occur only inside
            ' exponents are not copied.
            If term.hasVariableNotInExp(s) Then
                If term.getPower(s, 1).isNotOne Then
                    If term.getPower(s, 1).isComplex Then
                        ' A complex exponent is kept in parentheses next to power, so the product
                        ' covers the whole exponent.
                        tempStr &= s & "^(" & power & ")(" & term.getPower(s, 1).insideParen.str & ")^"
                    Else
                        tempStr = tempStr & s & "^" & term.getPower(s, 1).insideParen.str & _
                        "*" & power & "^"
                    End If
                Else
                    ' A variable with no exponent just gets power as its exponent.
                    tempStr = tempStr & s & "^" & New ExprStr(power).addplus & "^"
                End If
            End If
        Next
        ' If no factor was written, the term counts as +1, so the caller always has a non-empty
        ' factor to put in the fraction.
        If tempStr = "" Then tempStr = "+1"

        Return tempStr
    End Function

    Public Function expandExpToExpr(ByVal pow As PowStr) As StepHolder
        Dim R As New StepHolder
        Dim tStr As String
        ' A numeric fraction raised to a numeric power above 3 is turned into a decimal first,
        ' e.g. (1/3)^5 is worked as a decimal raised to 5.
        If pow.checkNumeric And cExprTxt.isFraction And Not cExprTxt.hasVariable Then
            If CSng(pow.insideParen.str) > 3 Then
                tStr = cExprTxt.makeDecimalAndSimplify(False)
            End If
        End If

        ' When that decimal differs from the fraction, the division is shown inside the (...)^pow^
        ' frame and the power is then simplified.
        If Not cExprTxt.str = tStr And Not tStr = "" Then
            R.startPoly = "("
            R.endPoly = ")^" & pow.str & "^"
            R.add(tStr, "Divide #" & cExprTxt.numerator.str & "# by #" & cExprTxt.denominator.str & "# to get #" & tStr & "#.")
            R.startPoly = ""
            R.endPoly = ""
            R.merge(New PolyOper(R.last, probInfo).simplify)
        ElseIf Not pow.hasVariable Then
            If cExprTxt.isFraction Then
                R.endPoly = "/(" & cExprTxt.denominator.str & ")^" & pow.str & "^"
            End If
            R.add(expandExp(cExprTxt.numerator, pow.str), "Expand the exponent (#" & pow.str & "#) to the expression.")
            Dim temp As New ComplexExprStr(R.last)
            If temp.isFraction Then
                R.startPoly = temp.numerator.str & "/"
                R.endPoly = ""
                R.add(expandExp(cExprTxt.denominator, pow.str), "Expand the exponent (#" & pow.str & "#) to the expression.")
            End If

            ' The expanded form replaces cExprTxt and the full simplify pipeline runs on it.
            If R.last <> "" Then
                R.startPoly = ""
                'if a new simplified expression then set the text
                cExprTxt = New ExprStr(R.last)
                R.merge(simplify)
            End If

        End If

        Return R
    End Function
#End Region

#Region " ConvertToRadical "
    '------coverts an expression like polynomail^1/2 to radical form
    Public Function convertToRadical() As StepHolder
        Dim R As New StepHolder
        ' Setting the flag first lets removeSimpleExpOnce write fractional numeric powers as
        ' radicals, and it stops the nested simplify from calling this method again.
        _convertToRadical = True

        R.merge(simplify)
        Return R
    End Function
#End Region

#Region " Factor Out "
    '-----replaces the largest common factor in a polynomail to get its coefficent in fraction form
    Public Function factorOut(ByVal expr As ExprStr) As ExprStr
        ' Builds a multiplier from expr: for each numerator variable s with exponent p, the factor
        ' s^-(p) (simplified) is appended, and expr's denominator text is added after them. The
        ' held expression times this multiplier is multiplied out and simplified, and the result
        ' is returned as a new ExprStr. cExprTxt itself is not changed.
        Dim R As New ExprStr
        Dim tStr, tDenom As String

        '----create a new polynomial with the common factors cancelled
        '----then create another polynomial with the remaining polynomial as the numerator of a factor
        Dim tempPoly As New PolyStr
        Dim tempStr As String

        For Each s As String In expr.numerator.varList
            tempPoly = expr.numerator.getPower(s, 1).insideParen
            tDenom = tDenom & s & "^" & New ComplexPolyOper("-(" & tempPoly.ToString & ")", probInfo).simplify.last & "^"
        Next
        tDenom = tDenom & expr.denominator.ToString

        tStr = New SimplePolyOper(cExprTxt.str & "*" & tDenom, probInfo).multiplyTerms.last
        tempStr = New SimpleExprOper(tStr, probInfo).simplify.last
        R = New ExprStr(tempStr)

        Return R
    End Function

#End Region

#Region " Reduce "

#Region " Reduce Number Var in Exponent "
    '-----this function is used if an expression is a number to a power
    '----in the numerator and denominator then in the future this should call merge division
    Public Function reduceNumbersVarInExp() As StepHolder

        Dim tStepHolder As New StepHolder
        ' Only applies when numerator and denominator have numerically equal bases. One of them
        ' must carry an exponent, neither exponent may contain a variable, and the base may not be
        ' 1.
        If CDbl(cExprTxt.numerator.value.numOnly) = CDbl(cExprTxt.denominator.value.numOnly) Then
            If cExprTxt.numerator.value.hasExp Or cExprTxt.denominator.value.hasExp Then
                If Not cExprTxt.numerator.value.hasVarInExp And Not cExprTxt.denominator.value.hasVarInExp And Not cExprTxt.numerator.value.numOnly = "1" Then
                    'if the bases are equal, then subtract the power in the denominator from
                    '-----the power in the numerator
                    tStepHolder.startPoly = cExprTxt.oper & cExprTxt.numerator.value.numOnly & "^"
                    Dim tstr5, tStr6 As String
                    tstr5 = cExprTxt.numerator.value.power.str
                    tStr6 = cExprTxt.denominator.value.power.initStr.replaceFrontPlus
                    ' A missing exponent counts as +1, so 2^5/2 is worked as 5-1.
                    If tstr5 = "" Then tstr5 = "+1"
                    If tStr6 = "" Then tStr6 = "+1"
                    Dim tStr3 As String
                    ' A negative denominator exponent is put in parentheses so the subtraction
                    ' stays correct: 2^4/2^-1 gives 4-(-1).
                    If cExprTxt.denominator.value.power.insideParen.getExpr(0).isNegative Then
                        tStr3 = tstr5 & "-(" & tStr6 & ")"
                    Else
                        tStr3 = tstr5 & "-" & tStr6
                    End If

                    ' The exponent step is framed by the base with ^ and by the numerator's and
                    ' denominator's variables, so the whole fraction stays visible.
                    tStepHolder.endPoly = "^" & cExprTxt.numerator.vars
                    If cExprTxt.denominator.vars <> "" Then
                        tStepHolder.endPoly &= "/" & cExprTxt.denominator.vars
                    End If
                    tStepHolder.add(tStr3, "To divide #" & cExprTxt.numerator.value.str & "# by #" & cExprTxt.denominator.value.str & "#, subtract the denominator exponent from the numerator exponent.")
                    Dim tempHolder As StepHolder = New PolyOper(tStr3, probInfo).simplify
                    tempHolder.changeDetailLevel(3)
                    ' The simplify steps go to level 3, and the final one is removed from level 1,
                    ' leaving the subtraction step as the visible result there.
                    tempHolder.changeDetailLevelLastStep(1, False)

                    tStepHolder.merge(tempHolder)
                    ' cExprTxt takes the reduced form so later passes work on it.
                    cExprTxt = New ExprStr(tStepHolder.last)
                End If
            End If
        End If
        Return tStepHolder
    End Function
#End Region

#Region " Reduce New "
    Public Function reduceNew() As StepHolder
        Dim R As New StepHolder
        Dim finished As Boolean
        ' reduceNewOnce runs again and again. Before each run, cExprTxt is rebuilt from the newest
        ' step. The loop ends when merge returns True.
        Do
            If R.last <> "" Then
                cExprTxt = New ExprStr(R.last)
            End If
            finished = R.merge(reduceNewOnce)
        Loop Until finished

        Return R
    End Function

    Public Function reduceNewOnce() As StepHolder
        Dim R As New StepHolder
        ' Values are reduced first. Variables are only tried when the values gave no step, so each
        ' round does one kind of reduction.
        R.merge(reduceValues)
        If R.last <> "" Then Return R

        R.merge(reduceVariables)
        Return R
    End Function

    '----------------------------------------------------
    '-----reduces the values in an expression
    '----------------------------------------------------
    Public Function reduceValues() As StepHolder
        Dim R As New StepHolder
        Dim tempStr As String
        ' Both numeric values must differ from one. Otherwise nothing is reduced here.
        If Not cExprTxt.numerator.value.isOne AndAlso Not cExprTxt.denominator.value.isOne Then
            If cExprTxt.numerator.isZero Then
                ' A zero numerator makes the whole expression +0, unless trig substitution
                ' variables are present.
                If Not cExprTxt.hasTrigSubVars Then
                    tempStr = "+0"
                    R.add(tempStr, "#0# divided by any number or variable is #0#.")
                    cExprTxt = New ExprStr(tempStr)
                    Return R
                End If
            End If

            ' Decimal division is used for plain numbers, not powers, when either value is a
            ' decimal or _makeDecimal is set. 1.5x/0.5 gives 3x, and the denominator's variables
            ' stay below the bar.
            If Not cExprTxt.numerator.value.hasExp And Not cExprTxt.denominator.value.hasExp _
            AndAlso cExprTxt.oper <> "*" AndAlso (cExprTxt.numerator.value.isDecimal AndAlso Not cExprTxt.denominator.value.isOne _
            OrElse cExprTxt.denominator.value.isDecimal OrElse _makeDecimal) Then

                Dim temp3 As String
                Dim dVal1, dVal2, dAns As Double
                dVal1 = cExprTxt.numerator.value.ToDouble
                dVal2 = cExprTxt.denominator.value.ToDouble
                dAns = dVal1 / dVal2

                temp3 = "Divide #" & dVal1 & "# by #" & dVal2 & "# to get #" & dAns & "#."
                '-----tempStr is the reduction step
                tempStr = cExprTxt.oper & New TermStr(dAns & cExprTxt.numerator.vars).removeFrontOper
                ' A quotient of 0 with variables present adds no step.
                If dAns = 0 And cExprTxt.hasVariable Then
                    Return R
                End If

                If cExprTxt.denominator.vars <> "" Then

                    tempStr &= "/" & cExprTxt.denominator.vars
                End If

                '----add original step to the middle
                R.add(tempStr, temp3)

                '------if the numerator has an exponent
            ElseIf cExprTxt.numerator.value.hasExp And cExprTxt.denominator.value.hasExp Then
                '----if the base is different then leave it, else add
                If cExprTxt.numerator.value.power().insideParen.isEquivalentTo(cExprTxt.denominator.value.power().insideParen) Then

                    ' Equal exponents: equal bases cancel, leaving only the variables, e.g.
                    ' 2^3x/2^3 gives x. Different bases are merged into one power, e.g. 2^3/5^3
                    ' gives (2/5)^3.
                    Dim tNum, tDen As String

                    tNum = cExprTxt.numerator.value.numOnly
                    tDen = cExprTxt.denominator.value.numOnly
                    If tNum = tDen Then
                        'if the base of the exponent is the same and the value is the same, then cancel
                        tempStr = cExprTxt.numerator.vars
                        If cExprTxt.denominator.hasVariable Then tempStr &= "/" & cExprTxt.denominator.vars
                        ' When nothing remains after cancelling, the result is 1. A result that
                        ' starts with the fraction bar gets a 1 in front of it.
                        If tempStr = "" Then tempStr = "1"
                        If tempStr.StartsWith("/") Then tempStr = "1" & tempStr
                        If tempStr = "1/" Then tempStr = "1"

                        R.add(cExprTxt.oper & tempStr, "Reduce the expression by removing a factor of #" & cExprTxt.numerator.str & "# from the numerator and denominator.")
                    Else
                        'takes the common variable values out
                        Dim str3, str4, str5 As String
                        str3 = cExprTxt.numerator.constant.str & cExprTxt.numerator.vars & "/" & cExprTxt.numerator.constant.str & cExprTxt.denominator.vars
                        str4 = str3.TrimEnd("/")
                        str5 = cExprTxt.oper & "(" & tNum & "/" & tDen & ")^" & cExprTxt.denominator.value.power.insideParen.str & "^"
                        If str4 <> "" Then
                            str5 &= "*" & str4
                        End If
                        R.add(str5, "Since the #" & tNum & "# and #" & tDen & "# have the same exponent, they can be combined.")
                    End If

                ElseIf cExprTxt.numerator.value.numOnly = cExprTxt.denominator.value.numOnly Then
                    ' Same base with different exponents: varPower is numerator exponent minus
                    ' denominator exponent, and base^varPower is pulled out as its own factor. A
                    ' negative varPower leaves the rest in the denominator with the combined
                    ' exponent. A positive one lowers the numerator exponent.
                    R.startPoly = ""
                    R.endPoly = ""

                    Dim varPower As String
                    varPower = New PolyOper(cExprTxt.numerator.value.power().str & "-" & cExprTxt.denominator.value.power().str, probInfo).simplify.last
                    '----if the variables match then add the exponents subtract values after.
                    If Not New ExprStr(varPower).isZero Then
                        Dim tS3, tStr, tStr2, tStr3 As String
                        tStr = "(" & cExprTxt.numerator.value.numOnly & ")^" & varPower & "^"

                        'simplify answer if negative or a fraction
                        tS3 = New PolyOper(tStr, probInfo).simplify.last

                        '----makes sure answer is always represented as a fraction after simplified
                        If New ExprStr(tS3).isFraction Then
                            ' A fractional factor gets a trailing multiplication sign so it stays
                            ' apart from the rest of the expression text.
                            tS3 = tS3 & "*"
                        End If

                        '-----if the exponent is negative, then move the base to the denominator
                        'if the exponent is positive, then take the smaller exponent and
                        '-----subtract from the problem.
                        If New ExprStr(varPower).isNegative Then
                            'base exponent is larger than the top exponent and is negative.

                            tStr = cExprTxt.numerator.str

                            tStr2 = cExprTxt.numerator.value.numOnly & "/" & cExprTxt.denominator.value.numOnly _
                                   & "^(" & New PolyOper(cExprTxt.denominator.value.power.str & "+(" & varPower & ")", probInfo).simplify.last & ")^" _
                                         & cExprTxt.denominator.vars

                        Else
                            'base exponent is greater or equal to the top exponent and is positive.

                            tStr = New PolyOper(cExprTxt.numerator.value.power.str & "-(" & varPower & ")", probInfo).simplify.last

                            tStr2 = cExprTxt.numerator.value.numOnly & "^(" & tStr & ")^" _
                                    & cExprTxt.numerator.vars & "/" & cExprTxt.denominator.str
                        End If

                        tStr3 = tS3 & tStr2

                        R.add(tStr3, "Use the laws of exponents to a pull a factor of #" & tS3 & "# from the expression.")

                        ' A product in the result has each of its terms simplified before cExprTxt
                        ' is updated.
                        If tStr3.IndexOf("*") > 0 Then
                            R.merge(New SimplePolyOper(tStr3, probInfo).simplifyEachTerm(False))
                        End If

                        cExprTxt = New ExprStr(R.last)
                    Else
                        tempStr = New PolyOper( _
                        cExprTxt.denominator.value.power.str & "-" & cExprTxt.denominator.value.power.str, probInfo).simplify.last
                    End If
                End If
            End If
        End If
        Return R
    End Function

#End Region

#Region " Reduce "
    '--------------------------------------------------------------
    '-----reduces numbers and variables in expression
    '--------------------------------------------------------------
    Public Function reduce() As StepHolder
        ' Reduces a fraction in one of four ways, tried in order: decimal division of the values,
        ' a zero numerator, cancelling powers with equal bases or exponents, and cancelling the
        ' greatest common factor of numbers and variables. Anything that is not a fraction is
        ' returned with no steps.
        Dim R As New StepHolder
        Dim tempR As New StepHolder
        Dim tempStr As String
        Dim commonStr As ExprStr
        Dim newStat1, tempStr2 As String


        '----if the expression is not a fraction then exit
        If Not cExprTxt.isFraction Then
            ' A single term has no denominator to reduce against.
            Return R
        End If

        '-----DIVIDE NUMBERS STEP ----------------------------------

        If Not cExprTxt.numerator.value.hasExp And _
            Not cExprTxt.denominator.value.hasExp AndAlso cExprTxt.oper <> "*" AndAlso _
            (cExprTxt.numerator.value.isDecimal AndAlso Not cExprTxt.denominator.value.isOne OrElse _
            cExprTxt.denominator.value.isDecimal OrElse _
            _makeDecimal) Then

            ' Same decimal division as in reduceValues, e.g. 4.5/1.5 gives 3. A zero quotient with
            ' variables present adds no step.
            Dim temp3 As String
            Dim dVal1, dVal2, dAns As Double
            dVal1 = cExprTxt.numerator.value.ToDouble
            dVal2 = cExprTxt.denominator.value.ToDouble
            dAns = dVal1 / dVal2

            If dAns = 0 And cExprTxt.hasVariable Then
                Return R
            End If

            temp3 = "Divide #" & dVal1 & "# by #" & dVal2 & "# to get #" & dAns & "#."
            Dim tempStr2That1 As String
            '-----tempStr2That1 is the reduction step
            tempStr2That1 = cExprTxt.oper & New TermStr(dAns & cExprTxt.numerator.vars).removeFrontOper
            If cExprTxt.denominator.vars <> "" Then
                tempStr2That1 &= "/" & cExprTxt.denominator.vars
            End If

            '----add original step to the middle
            R.add(tempStr2That1, temp3)

        ElseIf cExprTxt.numerator.isZero And Not cExprTxt.hasTrigSubVars Then
            ' A zero numerator ends the reduction with +0, unless trig substitution variables are
            ' present.
            tempStr = "+0"
            R.add(tempStr, "#0# divided by any number or variable is #0#.", 1)
            cExprTxt = New ExprStr(tempStr)

            '------if the numerator has an exponent
        ElseIf cExprTxt.numerator.value.hasExp() And cExprTxt.denominator.value.hasExp() Then

            '----if the base is different then leave it, else add
            If cExprTxt.numerator.value.power().insideParen.isEquivalentTo(cExprTxt.denominator.value.power().insideParen) Then
                ' Equal exponents: equal bases cancel down to the variables alone, while different
                ' bases combine into (a/b)^n. This branch returns at once, so the GCF branch is
                ' not run.
                Dim num2 As String = cExprTxt.numerator.value.numOnly
                Dim den1 As String = cExprTxt.denominator.value.numOnly

                If num2 = den1 Then
                    tempStr = cExprTxt.numerator.vars

                    If cExprTxt.denominator.hasVariable Then

                        tempStr = tempStr & "/" & cExprTxt.denominator.vars

                    End If

                    ' Empty variable text becomes 1, and a leading fraction bar gets a 1 in front,
                    ' so 2^3/2^3 gives 1 and 2^3/2^3x gives 1/x.
                    If tempStr = "" Then tempStr = "1"
                    If tempStr.StartsWith("/") Then tempStr = "1" & tempStr
                    If tempStr = "1/" Then tempStr = "1"

                    R.add(cExprTxt.oper & tempStr, "Reduce the expression by removing a factor of #" & cExprTxt.numerator.str & "# from the numerator and denominator.")
                Else
                    'takes the common variable values out
                    Dim str2, str3, str4 As String
                    str3 = cExprTxt.numerator.constant.str & cExprTxt.numerator.vars & "/" & cExprTxt.denominator.constant.str & cExprTxt.denominator.vars
                    str4 = str3.TrimEnd("/")

                    str2 = cExprTxt.oper & "(" & num2 & "/" & den1 & ")^" & cExprTxt.denominator.value.power().insideParen.str & "^"
                    If str4 <> "" Then
                        str2 &= "*" & str4
                    End If

                    R.add(str2, "Since the #" & num2 & "# and #" & den1 & "# have the same exponent, they can be combined.")
                End If

                Return R
            ElseIf cExprTxt.numerator.value.numOnly = cExprTxt.denominator.value.numOnly Then
                ' The frame is cleared so the exponent-law step shows the whole expression, not a
                ' piece inside an old frame.
                R.startPoly = ""
                R.endPoly = ""

                Dim varPower As String
                ' Different exponents on the same base: varPower is the numerator exponent minus the
                ' denominator exponent. A negative varPower moves the base down with -varPower, e.g.
                ' 2^3/2^5 gives 1/2^(2). A positive one keeps it on top, e.g. 2^5/2^3 gives 2^(2).
                varPower = New PolyOper(cExprTxt.numerator.value.power().str & "-" & cExprTxt.denominator.value.power().str, probInfo).simplify.last
                '----if the variables match then add the exponents subtract values after.
                If Not New ExprStr(varPower).isZero Then
                    Dim str4, str5 As String

                    '-----if the exponent is negative, then move the base to the denominator
                    'if the exponent is positive, then take the smaller exponent and
                    '-----subtract from the problem.
                    If New ExprStr(varPower).isNegative Then
                        'base exponent is larger than the top exponent and is negative.
                        Dim t1, t2 As String
                        t1 = cExprTxt.oper & cExprTxt.numerator.vars
                        t2 = cExprTxt.numerator.value.power.insideParen.str
                        Dim t4 As StepHolder
                        ' The negated exponent difference is simplified so the denominator power
                        ' is written as a positive value.
                        t4 = New PolyOper("-(" & varPower & ")", probInfo).simplify

                        str5 = t1 & "/" & cExprTxt.denominator.value.numOnly & "^(" & t4.last & ")^" & cExprTxt.denominator.vars
                    Else
                        'base exponent is great or equal to the top exponent and is positive.
                        str4 = varPower
                        Dim test1 As String = cExprTxt.denominator.value.power.insideParen.str

                        ' A positive difference keeps the base in the numerator with that
                        ' exponent, followed by the numerator's variables and then any denominator
                        ' variables.
                        str5 = cExprTxt.oper & cExprTxt.numerator.value.numOnly & "^(" & str4 & ")^" & cExprTxt.numerator.vars
                        If cExprTxt.denominator.vars <> "" Then
                            str5 &= "/" & cExprTxt.denominator.vars
                        End If

                    End If

                    Dim str6 As String
                    str6 = tempStr & str5

                    R.add(str6, "Use the laws of exponents to a pull a factor of #" & cExprTxt.numerator.value.numOnly & "^" & varPower & "^# from the expression.")

                    ' A product in the result has each term simplified separately.
                    If str6.IndexOf("*") > 0 Then
                        R.merge(New SimplePolyOper(str6, probInfo).simplifyEachTerm(False))
                    End If

                    cExprTxt = New ExprStr(R.last)
                Else
                    tempStr = New PolyOper( _
                    cExprTxt.denominator.value.power.str & "-" & cExprTxt.denominator.value.power.str, probInfo).simplify.last
                End If
            End If

        Else
            '--------------------------------------------------------------
            'reduce common variables
            'find the GCF of the expression
            '--------------------------------------------------------------
            'if the answer can not be displayed as a denominator then
            '-----display as the negative exponent of each variable that can not be
            'removed from the denominator
            '--------------------------------------------------------------

            '-----holds the GCF divided by numerator
            Dim num, denom As String
            '-----holds the common variables that are removed
            Dim removedStr As String
            Dim str2, str3, tStr2, tStr3 As String
            Dim numCross, denomCross, checkStr As String
            ' The GCF is taken over numerator and denominator written as two terms of one
            ' polynomial. Only its numeric value is used further on, as commonStr.numerator.value.
            ' The variable exponents are compared one by one below.
            commonStr = New ExprStr(New SimplePolyOper(cExprTxt.numerator.str & _
                                    cExprTxt.denominator.initStr.addplus, probInfo).getGCF(False).last)

            ' An empty GCF leaves the fraction unchanged and adds no steps.
            If New MathString(commonStr.str).replaceFrontPlus <> "" Then
                Dim tempNum, tempDenom As Double
                '----get all the variables that have different values taking out
                '----the common factors and put them in num and denom variables.
                For Each s As String In cExprTxt.numerator.fullVarList
                    ' A variable found in both parts has its exponents compared. Otherwise the
                    ' numerator keeps it as it is.
                    If cExprTxt.denominator.hasVariableNotInExp(s) Then
                        Dim pow1 As PowStr = cExprTxt.numerator.getPower(s, 1)
                        Dim pow2 As PowStr = cExprTxt.denominator.getPower(s, 1)
                        ' With plain numeric exponents, the smaller exponent cancels from both
                        ' sides and the difference stays on the larger side. For x^5/x^2, num gets
                        ' x^3 and removedStr records x^2. Equal exponents cancel fully and are
                        ' recorded whole.
                        If Not pow1.insideParen.isComplex AndAlso _
                            Not pow2.insideParen.isComplex AndAlso _
                            Not pow2.insideParen.hasFraction AndAlso _
                            Not pow1.insideParen.hasFraction AndAlso _
                            Not pow1.insideParen.hasVariable AndAlso _
                            Not pow2.insideParen.hasVariable Then

                            tempNum = pow1.insideParen.getExpr(0).numerator.value.ToDouble
                            tempDenom = pow2.insideParen.getExpr(0).numerator.value.ToDouble

                            If tempNum > tempDenom Then
                                num = num & s & "^" & "+" & tempNum - tempDenom & "^"
                                removedStr = removedStr & s & "^" & "+" & tempDenom & "^"
                            ElseIf tempNum < tempDenom Then
                                denom = denom & s & "^" & "+" & tempDenom - tempNum & "^"
                                removedStr = removedStr & s & "^" & "+" & tempNum & "^"
                            Else
                                removedStr = removedStr & s & "^" & tempNum & "^"
                            End If
                        Else

                            ' With symbolic exponents, the subtraction is shown as a step framed
                            ' by the coefficient, the variable with ^, the remaining numerator
                            ' variables and the denominator. The simplified difference then stays
                            ' in the numerator, even when it is negative.
                            If cExprTxt.numerator.value.isOne And num <> "" Then
                                str2 = num
                            ElseIf Not cExprTxt.numerator.value.isOne Then
                                str2 = cExprTxt.numerator.value.ToString & num
                            End If

                            If cExprTxt.denominator.value.isOne And num <> "" Then
                                str3 = "/" & denom & cExprTxt.denominator.getRemainingVars(s)
                            ElseIf Not cExprTxt.denominator.value.isOne OrElse _
                            cExprTxt.denominator.getExprExceptVar(s) <> "" Then

                                If cExprTxt.denominator.value.isOne Then
                                    str3 = "/" & denom & cExprTxt.denominator.getExprExceptVar(s)
                                Else
                                    str3 = "/" & _
                                    cExprTxt.denominator.value.absNoSign & _
                                    cExprTxt.denominator.getPrecedingVars(s) & _
                                    denom & cExprTxt.denominator.getRemainingVars(s)
                                End If
                            Else
                                str3 = ""
                            End If

                            If str3 = "/+" Then
                                str3 = ""
                            End If

                            R.startPoly = str2 & s & "^"
                            R.endPoly = "^" & cExprTxt.numerator.getRemainingVars(s) & str3
                            R.endPoly = R.endPoly.TrimEnd("/")

                            'this removes a +1 when a variable to a power is removed.
                            'example x^2 on top and x^2-x^2 on the bottom.
                            R.endPoly = R.endPoly.Replace("/+1", "")

                            ' The denominator exponent is put in parentheses unless it already has
                            ' them, so x^a/x^(b+c) is worked as a-(b+c).
                            If pow2.hasParen Then
                                tStr2 = pow1.str & "-" & pow2.str
                            Else
                                tStr2 = pow1.str & "-(" & pow2.str & ")"
                            End If

                            '-----add the original polynomail to the step
                            R.add(tStr2, _
                                    "Reduce the exponents of #" & s & "# by subtracting the denominator exponents from the numerator exponents.", 1)

                            Dim tempExpSimple As StepHolder
                            tempExpSimple = New PolyOper(tStr2, probInfo).simplify

                            tempExpSimple.increaseDetailOneLevel(1, "Simplify the exponent of " & s & ".")

                            ' A result with several terms is wrapped in pow1's own kind of
                            ' parenthesis, both in the frame and in the text stored in num.
                            If New PolyStr(tempExpSimple.last).numberOfTerms > 1 Then
                                R.startPoly &= pow1.getOpenParenType
                                R.endPoly = pow1.getCloseParenType & R.endPoly
                                tStr3 = pow1.getOpenParenType & tempExpSimple.last & pow1.getCloseParenType
                            Else
                                tStr3 = tempExpSimple.last
                            End If

                            R.merge(tempExpSimple)

                            R.startPoly = ""
                            R.endPoly = ""
                            num = num & s & "^" & tStr3 & "^"

                        End If

                    Else
                        ' A numerator variable that is not a plain factor of the denominator is
                        ' copied with its exponent unchanged.
                        num = num & s & cExprTxt.numerator.getPowerWithCarets(s)
                    End If
                Next

                'if the denominator contains a variable that doesn't appear in the numerator, then add the denominator variable
                '----to the denom variable
                For Each s As String In cExprTxt.denominator.varList
                    ' Variables found only in the denominator stay there unchanged.
                    If Not cExprTxt.numerator.hasVariableNotInExp(s) And cExprTxt.denominator.hasVariableNotInExp(s) Then
                        denom = denom & s & cExprTxt.denominator.getPowerWithCarets(s)
                    End If
                Next


                Dim numVal As Double        'number of constant in the numerator
                Dim denomVal As Double      'number of constants in the denominator
                Dim x, y As ValueStr

                ' A value with a variable or fractional exponent counts as 1, so the numeric
                ' division below only uses plain numbers.
                If cExprTxt.numerator.value.hasVarInExp OrElse cExprTxt.numerator.value.hasFracExp Then
                    numVal = 1
                Else
                    numVal = cExprTxt.numerator.value.ToDouble()
                End If

                If cExprTxt.denominator.value.hasVarInExp OrElse cExprTxt.denominator.value.hasFracExp Then
                    denomVal = 1
                Else
                    denomVal = cExprTxt.denominator.value.ToDouble()
                End If


                ' Each value is divided by the numeric GCF. For 6x^5/(4x^2) the GCF value is 2,
                ' giving x = 3 and y = 2, so the reduced fraction is 3x^3/2.
                x = New ValueStr(numVal / CDbl(commonStr.numerator.value.str))
                y = New ValueStr(denomVal / CDbl(commonStr.numerator.value.str))

                'this code replaces values that have a var in them with 1 so the constants dont have var in them
                'this fixes the bug x^2/x-> x*(x)/x  now should be x^2/x = x
                If x.ToDouble() = 1 And cExprTxt.numerator.value.hasVarInExp Then x = New ValueStr(cExprTxt.numerator.value.str)
                ' When a value with a variable exponent reduced to 1, the original value is put
                ' back, so a factor such as 2^x is not lost.
                If y.ToDouble() = 1 And cExprTxt.denominator.value.hasVarInExp Then y = New ValueStr(cExprTxt.denominator.value.str)

                Dim tempStr3 As String
                ' The result is negative when exactly one of the whole expression and its
                ' denominator is negative. A leading multiplication operator is kept as "*-".
                If cExprTxt.isNegative Xor cExprTxt.denominator.isNegative Then
                    If cExprTxt.oper = "*" Then
                        tempStr3 = "*-"
                    Else
                        tempStr3 = "-"
                    End If
                Else
                    tempStr3 = cExprTxt.oper
                End If

                ' tempExprStr is the fully reduced fraction with unsigned values. It is the target
                ' for each cross-out step below.
                Dim tempExprStr As New ExprStr(tempStr3 & x.ToValueRemoveOne.absNoSign & num & "/" & y.ToValueRemoveOne.absNoSign & denom)

                Dim commonTerm As TermStr = New TermStr(removedStr)
                Dim tempExpr2 As New ExprStr

                ' A reduced value of -1 is written as only a minus sign, and a value of 1 is left
                ' out.
                If x.isNegOne And tempExprStr.numerator.vars <> "" Then
                    tempStr2 = "-" & tempExprStr.numerator.vars
                    '------if X is not equal to 1 then add X
                ElseIf Not x.isOne Then
                    tempStr2 = x.str & tempExprStr.numerator.vars
                Else
                    tempStr2 = tempExprStr.numerator.vars
                End If

                'divide out the denominator
                If Not y.isOne Then
                    tempStr3 = y.str & tempExprStr.denominator.vars
                Else
                    tempStr3 = tempExprStr.denominator.vars
                End If


                tempExpr2 = New ExprStr(tempStr2 & "/" & tempStr3)
                tempExpr2.cleanFraction()

                ' The numeric cross-out is shown only when the GCF value is not 1. checkStr shows
                ' the fraction as (reduced*gcf)/(reduced*gcf), but it is dropped when either side
                ' is empty, because "(*" or "*)" would appear.
                If Not commonStr.numerator.value.isOne() Then
                    '----show cancel step
                    numCross = New SimplePolyOper("", probInfo). _
                    setupCrossout(cExprTxt.numerator, _
                    New TermStr(commonStr.numerator.value.str), _
                    tempExprStr.numerator, True, True)

                    denomCross = New SimplePolyOper("", probInfo). _
                    setupCrossout(cExprTxt.denominator, _
                    New TermStr(commonStr.numerator.value.str), tempExprStr.denominator, _
                    True, False)

                    checkStr = "(" & tempExpr2.numerator.str & "*" & commonStr.numerator.value.str & _
                    ")/(" & tempExpr2.denominator.str & "*" & _
                    commonStr.numerator.value.str & ")"
                    If checkStr.IndexOf("(*") >= 0 Then
                        checkStr = ""
                    ElseIf checkStr.IndexOf("*)") >= 0 Then
                        checkStr = ""
                    End If

                    If checkStr <> "" Then
                        newStat1 = "Cancel the common factor of #" & _
                        commonStr.numerator.value.str & _
                        "# in #" & cExprTxt.str & "# since #" & cExprTxt.str & "=" & checkStr & "#."
                    Else
                        newStat1 = "Cancel the common factor of #" & _
                        commonStr.numerator.value.str & "# in #" & _
                        cExprTxt.str & "#."
                    End If

                    R.add(cExprTxt.oper & numCross & "/" & denomCross, newStat1, 3)
                    R.saveCrossoutStep = R.last
                End If

                ' Each cancelled variable gets its own cross-out. tempExpr2 is rebuilt with that
                ' variable at its reduced power, so the steps cancel one variable at a time.
                For Each s As String In commonTerm.fullVarList
                    R.add(tempExpr2.addplus(), _
                                    "Remove the common factors that were cancelled out.", 3)
                    numCross = New SimplePolyOper("", probInfo). _
                    setupCrossout(tempExpr2.numerator, _
                    New TermStr(s & commonTerm.getPowerWithCarets(s)), tempExprStr.numerator, True, True)

                    denomCross = New SimplePolyOper("", probInfo). _
                        setupCrossout(tempExpr2.denominator, _
                    New TermStr(s & commonTerm.getPowerWithCarets(s)), _
                    tempExprStr.denominator, True, False)

                    Dim newExpr As New ExprStr(tempExpr2.str)

                    Dim numStr, denomStr, tStr As String

                    '----new numerator
                    If Not tempExpr2.numerator.value.isOne AndAlso Not tempExpr2.numerator.isNegOne Then
                        numStr = tempExpr2.numerator.value.addplus
                    Else
                        numStr = tempExpr2.oper
                    End If

                    numStr = numStr & tempExpr2.numerator.getPrecedingVars(s)
                    If tempExpr2.numerator.hasVariableNotInExp(s) Then
                        numStr = numStr & s & tempExprStr.numerator.getPowerWithCarets(s)
                    End If
                    numStr = numStr & tempExpr2.numerator.getRemainingVars(s)


                    '----new denominator
                    If Not tempExpr2.denominator.value.isOne Then
                        denomStr = tempExpr2.denominator.value.str
                    Else
                        denomStr = ""
                    End If

                    denomStr = denomStr & tempExpr2.denominator.getPrecedingVars(s)
                    If tempExpr2.denominator.hasVariableNotInExp(s) Then
                        denomStr = denomStr & s & tempExpr2.denominator.getPowerWithCarets(s)
                    End If

                    denomStr = denomStr & tempExpr2.denominator.getRemainingVars(s)


                    tempExpr2 = New ExprStr(numStr & "/" & denomStr)
                    tempExpr2.cleanFraction()

                    '------show solution step
                    checkStr = "(" & tempExpr2.numerator.str & "*" & s & commonTerm.getPowerWithCarets(s) & ")/(" & _
                    tempExpr2.denominator.str & "*" & s & commonTerm.getPowerWithCarets(s) & ")"

                    tStr = cExprTxt.oper & numCross

                    'remove the denominator when it is 1
                    If denomCross <> "1" AndAlso denomCross <> "" Then
                        tStr &= "/" & denomCross
                    End If


                    ' When the cross-out text equals the current expression, nothing new would be
                    ' shown, so only the previous step is relabeled for level 2.
                    If tStr = tempExpr2.addplus Then
                        R.changeDetailLevelLastStep(2, "Cancel the common factor of #" & s & commonTerm.getPowerWithCarets(s) & "# in #" & cExprTxt.str & "#.")
                    Else
                        R.add(tStr, "Cancel the common factor of #" & s & commonTerm.getPowerWithCarets(s) & _
                        "# in #" & newExpr.str & "# since #" & newExpr.str & "=" & checkStr & "#.", 3)
                    End If


                Next


                tempStr = tempExpr2.cleanFraction()
                If cExprTxt.oper = "*" Then
                    ' A leading multiplication operator from the original expression is put back
                    ' on the reduced text.
                    tempStr = "*" & tempStr.TrimStart("+")
                End If
                'if the numerator value is variable then don't remove a 1 coefficent from 
                '------the polynomail that canceled out otherwise remove it
                If Not cExprTxt.numerator.value.hasVarInExp AndAlso _
                Not cExprTxt.numerator.hasFracExp Then
                    ' When the numeric value changed, the GCF value is put in front of removedStr,
                    ' so reduceStepRemoved names the whole removed factor, e.g. 2 and x^2.
                    If Not x.ToDouble() = cExprTxt.numerator.value.ToDouble() Then
                        removedStr = commonStr.numerator.value.ToString & removedStr
                    End If
                End If

                R.reduceStepRemoved = removedStr

                Dim tDividedText As String
                '-----
                If cExprTxt.hasDivision Then
                    tDividedText = "Divide #" & cExprTxt.numerator.removeMultDot.str & "# by #" & cExprTxt.denominator.str & "# to get #" & tempStr & "#."
                Else
                    tDividedText = "Reduce the expression #" & cExprTxt.removeMultDot.str & "# by removing a factor of #" & R.reduceStepRemoved & "# from the numerator and denominator."
                End If

                R.add(tempStr, tDividedText, 1)

                ' In step-by-step test mode, the reduce step gets a name and id, plus alternative
                ' answers. These come from dividing by the removed variables alone (negated when
                ' the removed value is 1 or -1), by a value from the prime factorization of the
                ' removed number, by the value with some of its variables (picked with a random
                ' index), or by the value times a random number. "Can't be reduced." is added
                ' last.
                If probInfo.isStepByStepTest AndAlso R.reduceStepRemoved <> "" Then

                    R.addStepNameandIdToLast("Reducing Expressions", 5, "Basic Algebraic Operations")

                    Dim incTerm As New TermStr(R.reduceStepRemoved)


                    If Not incTerm.value.isOne AndAlso Not incTerm.value.isNegOne Then
                        R.addAltStepToLast(createIncorrectReduceStep(incTerm.vars))
                    Else
                        R.addAltStepToLast(createIncorrectReduceStep(New PolyOper("-(" & incTerm.vars & ")", probInfo).simplify.last))
                    End If

                    Dim prime As String = New NumberOper(incTerm.value.str).primeFactorization.last

                    If prime <> "" AndAlso prime.IndexOf("*") >= 0 Then
                        Dim pStr As New PolyStr(prime)

                        'count is one above the index
                        R.addAltStepToLast(createIncorrectReduceStep(pStr.getExpr(0).numerator.value.str))
                    Else
                        Dim rand As New Random

                        If incTerm.varList.Count > 1 Then
                            'remove a random variable from the list
                            prime = incTerm.value.str
                            Dim count As Integer = 0
                            Dim randVar As Integer = rand.Next(incTerm.varList.Count - 1)
                            For Each s As String In incTerm.varList
                                If count <> randVar Then
                                    If incTerm.getPower(s, 1).isNotOne Then
                                        count = count + 1
                                        prime = prime & s & incTerm.getPowerWithCarets(s)
                                    End If
                                End If
                            Next

                            R.addAltStepToLast(createIncorrectReduceStep(prime))

                        ElseIf incTerm.varList.Count = 1 Then
                            R.addAltStepToLast(createIncorrectReduceStep(incTerm.value.str))
                        Else 'take a couple off
                            R.addAltStepToLast(createIncorrectReduceStep(incTerm.value.str & "*" & rand.Next(2, 3)))
                        End If

                    End If

                    R.addAltStepToLast("Can't be reduced.")
                End If

                ' The final step is relabeled at level 3 and removed from level 1, so the main
                ' view shows the result of the earlier division or summary step.
                R.changeDetailLevelLastStep(3, "Remove the common factors that were cancelled out.")
                R.changeDetailLevelLastStep(1, False)
                ' cExprTxt takes the reduced text so later simplify passes continue from it.
                cExprTxt = New ExprStr(tempStr)

            End If
        End If

        Return R

    End Function

#End Region

#Region " toMixedNumber "
    Public Function toMixedNumber() As StepHolder
        Dim sh As New StepHolder
        ' The mixed number is read from the long-division answer.
        sh.merge(Me.longDivision)
        ' Only an answer with a remainder, such as "3 r 1" from 13/4, contains r. It is split
        ' around r into whole and remainder, and the remainder is put over the original
        ' denominator.
        If sh.last.IndexOf("r") >= 0 Then
            Dim whole, remain, temp1, temp2 As String
            whole = sh.last.Split(CChar("r"))(0)
            remain = sh.last.Split(CChar("r"))(1)
            temp1 = "<J>" & whole & "," & remain & "/" & cExprTxt.denominator.str & "<j>"
            temp2 = "Use the long division solution to convert the original fraction (#" & cExprTxt.str & "#) to a mixed number.  " & _
                    "The whole number portion of the mixed number will be the number of times the denominator of the original fraction divides evenly " & _
                    "into the numerator of the original fraction (#" & whole & "#), and the fraction portion of the mixed number will be remainder of " & _
                    "the original fraction division (#" & remain & "#) over the denominator of the original fraction (#" & cExprTxt.denominator.str & "#)."

            sh.add(temp1, temp2)
        End If
        Return sh
    End Function
#End Region

#Region " Reduce Variables "
    '-----reduces the variables in an expression
    Public Function reduceVariables() As StepHolder
        Dim R As New StepHolder
        Return R
    End Function
#End Region

#End Region

#Region " Fraction Functions "

    Private Function createIncorrectReduceStep(ByVal value As String) As String
        Dim s1, s2 As String
        ' Numerator and denominator are each divided by value and simplified on a clone of
        ' probInfo. The result is joined into one fraction, with the leading operator of the
        ' denominator removed.
        s1 = New PolyOper(Me.cExprTxt.numerator.str & "/(" & value & ")", probInfo.clone(False)).simplify.last
        s2 = New PolyOper(Me.cExprTxt.denominator.str & "/(" & value & ")", probInfo.clone(False)).simplify.last
        Return s1 & "/" & New TermStr(s2).removeFrontOper
    End Function

    Private Function simplifyExponents() As StepHolder

        'Put each statement in the polynomial
        Dim temp As New StepHolder

        'simplifies the numerator and denominator exponents
        Dim newExpr As New StepHolder

        ' The numerator's exponents are simplified first, with the denominator in endPoly. Then
        ' the denominator is simplified with the new numerator in startPoly, so every step shows
        ' the whole fraction.
        newExpr = simplifyExponentsOnce(cExprTxt.numerator)
        Dim tStr As String
        If newExpr.last <> "" Then
            temp.startPoly = ""
            If cExprTxt.isFraction Then
                temp.endPoly = "/" & CType(cExprTxt.denominator, AlgStr).ToString
            End If
            temp.merge(newExpr)
            tStr = newExpr.last
        Else
            tStr = cExprTxt.numerator.str
        End If

        ' Casting to AlgStr and testing ToString checks for any denominator text at all.
        If (CType(cExprTxt.denominator, AlgStr)).ToString <> "" Then
            newExpr = simplifyExponentsOnce(cExprTxt.denominator)
            temp.startPoly = tStr & "/"
            If newExpr.last = "" Then
                tStr &= "/" & (CType(cExprTxt.denominator, AlgStr)).ToString
            Else
                tStr &= "/" & newExpr.last
            End If
            temp.endPoly = ""
            temp.merge(newExpr)
        End If

        ' cExprTxt changes only when some exponent was actually simplified.
        If temp.last <> "" Then
            'if a new simplified then set the text
            cExprTxt = New ExprStr(temp.last)
        End If

        Return temp
    End Function

    '-------removes a negative in front of the denominator
    Private Function checkSigns() As StepHolder
        Dim R As New StepHolder
        Dim tStr, tStr2 As String

        '----if the denominator is a negative then check then change the signs
        '----of the numerator and denomiantor if the denominator was a negative.
        If cExprTxt.denominator.isNegative Then
            If cExprTxt.numerator.isNegative Then
                tStr = "+" & cExprTxt.numerator.removeFrontOper & "/" & cExprTxt.denominator.removeFrontOper
                tStr2 = "Since the numerator and denominator are both negative, remove the minus sign from each."
            Else
                ' A numerator that starts with a multiplication operator keeps it as "*-", so the
                ' term still joins the factor before it.
                If cExprTxt.numerator.oper = "*" Then
                    tStr = "*-" & cExprTxt.numerator.removeFrontOper & "/" & cExprTxt.denominator.removeFrontOper
                Else
                    tStr = "-" & cExprTxt.numerator.removeFrontOper & "/" & cExprTxt.denominator.removeFrontOper
                End If
                tStr2 = "Move the minus sign in the denominator to the front of the expression."
            End If

            R.add(tStr, tStr2)

            cExprTxt = New ExprStr(tStr)
        End If

        Return R
    End Function

    '-------removes exponents that can simply be multiplied
    Private Function removeSimpleExp() As StepHolder

        Dim R As New StepHolder
        Dim tByp1 As New StepHolder
        Dim by1 As New StepHolder

        ' Numeric powers in the numerator are removed first, with the denominator in endPoly. Then
        ' the denominator is worked with the new numerator in startPoly.
        If cExprTxt.isFraction Then
            R.startPoly = ""
            R.endPoly = "/" & cExprTxt.denominator.str
            'remove exponents in numerator first
            tByp1 = removeSimpleExpOnce(cExprTxt.numerator, False)

            'step holder inside. if it is a fraction, then continue to simplify then add it.
            If New ExprStr(tByp1.last).isFraction Then
                'wrap the expression in paren and add /1 at the end.
                R.startPoly = "(" & R.startPoly
                ' When the numerator turned into a fraction (e.g. a negative exponent moved down),
                ' the numerator is wrapped as (...*1/denominator) and the whole result is
                ' simplified into one fraction.
                R.endPoly = "*1" & R.endPoly & ")"
                R.merge(tByp1, True)

                R.endPoly = ""
                R.startPoly = ""
                R.merge(New PolyOper(R.last, probInfo).simplify)

            Else
                R.merge(tByp1, True)
            End If

            ' The denominator pass is framed by the rewritten numerator when there was one, else
            ' by the original numerator.
            If R.last <> "" Then
                'save the temp results
                R.startPoly = cExprTxt.oper & tByp1.last & "/"
            Else
                R.startPoly = cExprTxt.numerator.str & "/"
            End If

            R.endPoly = ""
            'remove exponents in denomoinator
            by1 = removeSimpleExpOnce(cExprTxt.denominator, True)

            ' A denominator that turned into a fraction makes a multi-level fraction. It is
            ' simplified twice: first in its own frame, then as a whole expression by multiplying
            ' by the reciprocal, with a level-1 summary at the end.
            If New ExprStr(by1.last).isFraction Then
                'if fraction continue to simplify then add
                R.startPoly &= "("
                R.endPoly &= ")"
                R.merge(by1)

                by1 = New PolyOper(by1.last, probInfo).simplify
                by1.increaseDetailOneLevel(2)
                by1.changeDetailLevel(3)
                by1.changeDetailLevelLastStep(2, False)
                R.merge(by1)


                R.startPoly = ""
                R.endPoly = ""
                by1 = New PolyOper(R.last, probInfo).simplify
                by1.changeDetailLevel(3)
                by1.changeDetailLevelLastStep(2, _
                "Simplify the multi-level fraction by multiplying by the reciprocal of the denominator.")
                R.merge(by1)
                R.changeDetailLevelLastStep(1, _
                "Remove the negative exponent from the expression #" & cExprTxt.str & "# and simplify.")

            Else
                R.merge(by1)
            End If

        Else
            'remove exponents
            tByp1 = removeSimpleExpOnce(cExprTxt.numerator, False)

            R.merge(tByp1)
        End If

        If R.last <> "" Then
            'if a new simplified then set the text
            cExprTxt = New ExprStr(R.last)
        End If

        Return R
    End Function

    '-------removes an expression with a 1 for the denominator value
    Private Function removeDivOne() As StepHolder

        Dim R As New StepHolder
        If cExprTxt.isFraction Then
            ' A denominator of exactly one is dropped and only the numerator is written, e.g. 5x/1
            ' becomes 5x.
            If cExprTxt.denominator.isOne Then
                R.add(cExprTxt.numerator.str, "Any expression divided by #1# is the expression.", 3)
            End If
        End If
        Return R
    End Function

    '------removes exponents for a single term and removes an exponent
    'if it equals 1
    Private Function removeSimpleExpOnce(ByVal inTerm As TermStr, ByVal isDenom As Boolean) As StepHolder

        Dim vPow, tS, tS2, tS3 As String
        Dim expandStr As String
        Dim sFind2 As Boolean
        Dim R As New StepHolder
        Dim tPow As PowStr
        Dim newDivby As Single
        Dim tStr As String
        Dim detailAddStr As String

        '------checks both the value and constant
        '----if there is an exponent on the constant
        'select positive or negative exponent case
        If inTerm.value.hasExp Or inTerm.constant.hasExp Then

            ' The exponent is taken from the numeric value, or else from the first constant.
            ' sFind2 marks the constant case, which turns off the rewrites below that assume a
            ' numeric base.
            If inTerm.value.hasExp Then
                'if the value has exponent
                tPow = inTerm.value.power
                tStr = inTerm.value.numOnly
            ElseIf inTerm.constant.hasExp Then
                'if the constant has exponent
                tPow = inTerm.constant.getPower(inTerm.constant.getConstant(0), 1)
                tStr = inTerm.value.numOnlyNoOne & inTerm.constant.getConstant(0)
                'set a variable to let us know that it has a constant
                'when creating the base power at the end, then add the constant
                sFind2 = True
            End If

            tStr = cExprTxt.oper & tStr

            '---if there is an exponent on the value
            'get the base and power
            vPow = tPow.str

            '-------add in the 1^tpow case to take out the exponent
            '-------make the special case 1^pow=1
            If inTerm.value.isOne And Not inTerm.hasVariable Then
                ' 1 or 0 raised to a power, with no variables, gives +1 or +0 directly.
                R.add("+1", "#1# raised to any power is #1#.", 3)
            ElseIf inTerm.value.isZero And Not inTerm.hasVariable Then
                R.add("+0", "#0# raised to any power is #0#.", 3)
            End If

            'if the base is variable, complex, has a power, has more than one term, or has
            'a factor with a variable then show step by step process
            If tPow.insideParen.isComplex Or tPow.hasVariable Or _
            tPow.insideParen.numberOfTerms > 1 Or tPow.insideParen.hasFraction Or _
            tPow.initStr.hasExponent() Then

                ' Symbolic, multi-term, fractional or nested exponents are simplified step by step
                ' inside base^...^, with the term's variables after it.
                R.startPoly = tStr & "^"
                R.endPoly = "^" & inTerm.vars
                ' With more than one term in the exponent, the frame gets parentheses so the
                ' simplified exponent stays grouped.
                If tPow.insideParen.numberOfTerms > 1 Then
                    'if more than one term add parentheses
                    R.startPoly &= "("
                    R.endPoly = ")" & R.endPoly
                End If

                Dim tStr2 As New ComplexFactorStr(tPow.insideParen.str)
                Dim tVar As String
                ' An exponent whose front factor is -1, on a numeric base, is moved to the
                ' denominator with its sign removed, e.g. 2^-x becomes 1/2^x. The numerator's
                ' variables and the existing denominator come along, and the method returns that
                ' one step.
                If tStr2.frontTerm.isNegOne AndAlso Not sFind2 Then
                    'this block removes negative exponents
                    '---if a negative exponent with one frontterm
                    'bring the connected variable to the denominator
                    tVar = cExprTxt.numerator.vars
                    If cExprTxt.isFraction Then tVar &= "/" & cExprTxt.denominator.str
                    If tVar <> "" Then tVar &= "*"
                    tVar &= "1/" & _
                    cExprTxt.numerator.value.numOnly & "^" & _
                            tStr2.str.TrimStart("-") & "^"
                    R.startPoly = ""
                    R.endPoly = ""
                    R.add(tVar, "Remove the negative exponent in the numerator.", 2)
                    Return R
                End If

                '-----simplify the exponent
                Dim tempSimple As StepHolder
                ' A single-term exponent that contains a log is simplified by LogExprOper. Others
                ' are simplified by PolyOper, and vPow keeps the simplified exponent when there is
                ' one.
                If tPow.hasLog AndAlso tPow.insideParen.numberOfTerms = 1 Then
                    tempSimple = New LogExprOper(tPow.insideParen.str, probInfo, False, False).simplify
                Else
                    tempSimple = New PolyOper(tPow.insideParen.str, probInfo).simplify
                End If
                If tempSimple.last <> "" Then
                    R.merge(tempSimple)
                    vPow = tempSimple.last
                Else
                    vPow = tPow.str
                End If
                Dim tPow2 As New PowStr(vPow)


                If tPow2.insideParen.numberOfTerms = 1 Then

                    Dim compExpr As New ComplexExprStr(tPow2.insideParen.str)

                    ' A lone log factor over 1 in the exponent allows the rule a^log_a(b) = b.
                    ' Bases are compared as absolute values, so a sign on the base does not block
                    ' the match. A constant base such as e is compared on the next branch.
                    If compExpr.numerator.hasLogFactor AndAlso _
                    compExpr.numerator.singleFactorOnly AndAlso _
                    compExpr.denominator.frontTerm.isOne AndAlso _
                    compExpr.denominator.factorCount = 0 Then


                        'bring dowm exponent after log
                        'a^loga(b)= b

                        Dim lt As New LogTermStr(compExpr.str)
                        R.startPoly = ""
                        R.endPoly = ""

                        If New TermStr(If(lt.base = "", "10", lt.base)).abs = New TermStr(inTerm.value.numOnly).abs Then ' a log without a base is base 10
                            R.add(lt.inside.str, "When the base of a logarithm in the exponent and the base of the " & _
                                  "exponent are the same, the result is the argument of the logarithm.")
                        ElseIf New TermStr(lt.base).absNoSign = inTerm.constant.getConstant(0) Then
                            R.add(lt.inside.str, "When the base of a logarithm in the exponent and the base of the " & _
                            "exponent are the same, the result is the argument of the logarithm.")
                        End If

                    Else
                        ' A numeric fractional exponent becomes a radical whose index is the
                        ' exponent's denominator, inside a (...)^numerator^ frame, e.g. 8^(2/3) is
                        ' worked as the cube root of 8, then squared.
                        If compExpr.isFraction AndAlso Not compExpr.hasVariableNoConst AndAlso Not inTerm.value.isOne AndAlso Not inTerm.value.isNegOne Then
                            '--this assumes the denominator of the power is not a negative
                            Dim newBase As String = New ExprStr(inTerm.value.numOnly).absNoSign
                            R.startPoly = inTerm.oper & "(+"
                            R.endPoly = ")^" & compExpr.numerator.str & "^"
                            If inTerm.vars <> "" Then
                                R.startPoly = inTerm.oper & "((+"
                                R.endPoly &= "*" & inTerm.vars & ")"
                            End If


                            If Not inTerm.value.isOne AndAlso newBase <> "1" Then
                                tPow2 = New PowStr("~;" & compExpr.denominator.str & ";(" & newBase & ")~")
                            End If

                            '----get a variable to send the step as an unchanged step
                            Dim temp8 As New StepHolder

                            ' When the root simplifies, the radical step and its simplification
                            ' are shown and the whole result is simplified again. A leading
                            ' multiplication operator is kept in startPoly and removed from the
                            ' steps.
                            temp8 = New PolyOper(tPow2.str, probInfo).simplify

                            If temp8.last <> "" Then
                                R.add(tPow2.str, "An expression with a fractional exponent can be written as a radical with an index equal to the denominator of the exponent.")
                                R.merge(temp8)
                                R.startPoly = ""
                                R.endPoly = ""
                                Dim temp9 As StepHolder = New PolyOper(R.last.TrimStart("*"), probInfo).simplify

                                If inTerm.oper = "*" Then
                                    R.startPoly = "*"
                                    temp9.removeFrontOper()
                                End If

                                R.merge(temp9)
                                'merge eliminates a minus sign.
                            Else
                                ' When the root does not simplify, the radical form is written
                                ' only if the problem allows number-to-radical conversion or
                                ' convertToRadical set the flag. The method then returns.
                                If probInfo.canConvertNumberToRadical OrElse _convertToRadical Then
                                    tS3 = "+(" & New ExprStr(inTerm.value.numOnly).absNoSign & ")^" & compExpr.numerator.str & "^"
                                    R.startPoly = inTerm.oper & "~;" & compExpr.denominator.str & ";("
                                    R.endPoly = ")~" & inTerm.vars
                                    R.add(tS3, "An expression with a fractional exponent can be written as a radical with an index equal to the denominator of the exponent.")
                                    R.merge(New PolyOper(tS3, probInfo).simplify)
                                    Return R
                                End If
                            End If

                        ElseIf compExpr.isNegative AndAlso Not sFind2 Then
                            'if negative change the var to 1 and remove coeff
                            'change the negative exponent to a positive

                            tVar = inTerm.value.numOnly
                            ' Negative exponent on a numeric base: the base text is swapped for
                            ' the letter q so simplify rewrites the negative exponent as it would
                            ' for a variable. replaceVarWithValue then puts the number back in the
                            ' result.
                            R.startPoly = cExprTxt.oper
                            R.endPoly = ""
                            tS = inTerm.value.str.Replace(tVar, "q") & inTerm.vars
                            Dim tSH As StepHolder = New PolyOper(tS, probInfo).simplify
                            tSH.replaceVarWithValue("q", tVar, "")
                            '-----the next line is a temporary fix
                            tSH.replaceFrontPlus()
                            R.merge(tSH)

                        ElseIf Not sFind2 AndAlso _
                        Not compExpr.numerator.frontTerm.value.isOne AndAlso _
                        Not cExprTxt.numerator.value.isOne Then

                            Dim tStr1, tBaseStr As String
                            ' An exponent with a numeric coefficient is split up: 2^(3x) becomes
                            ' (2^3)^x, and the inner power is simplified, giving 8^x.
                            tStr1 = New PolyOper(compExpr.str & _
                            "/" & _
                            compExpr.numerator.frontTerm.value.numOnly.Replace("+", ""), probInfo).simplify.last

                            tBaseStr = cExprTxt.numerator.value.numOnly & "^" & _
                                compExpr.numerator.frontTerm.value.str & "^"

                            R.startPoly = "("
                            R.endPoly = ")^" & tStr1 & "^" & inTerm.vars

                            R.add(tBaseStr, "Expand the constant portion of the #" & compExpr.str & "# exponent to the base of #" & cExprTxt.numerator.value.numOnly & "#.")
                            Dim tempStep2 As StepHolder = New PolyOper(tBaseStr, probInfo).simplify
                            tempStep2.changeToHighSetMedLow("Simplify the result.")
                            R.merge(tempStep2)

                        End If
                    End If
                End If
                    '----------------------------------------------------------------end of if contains log factor
                    Return R
                    'end if for negative
                ElseIf Not sFind2 AndAlso Not inTerm.value.hasVarInExp And _
                    Not inTerm.value.hasFracExp Then

                    ' A plain numeric exponent on a number (not on a constant such as e or i); newDivby is the exponent's value.
                    newDivby = tPow.insideParen.getExpr(0).numerator.value.ToDouble
                    ' This branch handles a plain numeric exponent. tS2 is the base without its
                    ' sign.
                    tS2 = New ExprStr(inTerm.value.numOnly).absNoSign

                    If tS2 <> "" AndAlso newDivby >= 0 AndAlso Not tPow.initStr.hasDecimal Then
                        '----if multipying a number to a power coefficient
                        '-----multiply it out
                        If Not tPow.insideParen.isComplex AndAlso _
                            newDivby <> 1 AndAlso _
                            Not tPow.insideParen.hasFraction Then
                            ' Exponent 0 gives 1. Exponents below 5 are written as repeated
                            ' products, e.g. 3^4 as 3*3*3*3. Larger ones are computed with
                            ' Math.Pow, e.g. 2^6 as 64.
                            If newDivby = 0 Then
                                expandStr = "1"
                            ElseIf newDivby < 5 Then
                                'multiply the base by itself
                                For i As Integer = 1 To CLng(newDivby)
                                    expandStr &= New ExprStr(tS2).absNoSign & "*"
                                Next
                                expandStr = expandStr.TrimEnd("*")
                            Else
                                expandStr = Math.Pow(CDbl(tS2), newDivby)
                            End If

                            If newDivby = 2 Then
                                tStr = "Squaring a number is the same as multiplying the " & _
                                "number by itself (#" & tS2 & "*" & tS2 & "#)."
                            ElseIf newDivby = 3 Then
                                tStr = "Cubing a number is the same as multiplying the number by " & _
                                "itself #3# times."
                            ElseIf newDivby = 0 Then
                                'holder so technically the first detail level should not call this
                                'function
                                tStr = "Any number raised to the power of #0# is #1#."
                            Else
                                tStr = "Raising a number to the #" & tPow.str & "#th power is the same as multiplying the number by itself #" & tPow.str & "# times."
                            End If

                            R.startPoly = inTerm.oper


                            'this section deals with the parentheses for when you are dividing
                            'by a value raised to a power.
                            If inTerm.vars <> "" Or isDenom Then
                                ' With variables after the base, or in a denominator, the
                                ' expansion goes in parentheses so only the base is multiplied
                                ' out.
                                R.startPoly &= "("
                                R.endPoly = inTerm.vars & ")"
                            End If

                            R.add(expandStr, tStr, 3, "", "Positive_Integer_Exponents.htm")
                            Dim h2 As StepHolder = New PolyOper(expandStr, probInfo).simplify
                            h2.removeFrontOper()
                            'change detail level that we don't need and change details of others
                            h2.changeDetailLevel(3)

                            R.merge(h2)
                            'remove the parentheses.

                            R.startPoly = inTerm.oper
                            R.endPoly = ""

                            Dim tStr6 As String
                            tStr6 = h2.last
                            ' When simplify gave no step, the expansion itself is the value. The
                            ' variables are then put back in a final "Remove the parentheses"
                            ' step.
                            If tStr6 = "" Then
                                tStr6 = expandStr
                            End If
                            If tStr6 & inTerm.vars <> "" Then R.add(tStr6 & inTerm.vars, "Remove the parentheses.")

                            tS = New ExprStr(tStr6).absNoSign
                            If newDivby = 2 Then
                                detailAddStr = "Squaring a number is the same as multiplying the " & _
                                "number by itself (#" & tS2 & "*" & tS2 & "#).  In this case, #" & tS2 & "# squared is #" & tS & "#."
                            ElseIf newDivby = 3 Then
                                detailAddStr = "Cubing a number is the same as multiplying the number by " & _
                                "itself #3# times (#" & tS2 & "*" & tS2 & "*" & tS2 & "#).  In this case, #" & tS2 & _
                                "# cubed is #" & tS & "#."
                            ElseIf newDivby = 0 Then
                                'holder so technically the first detail level should not call this
                                'function
                                detailAddStr = tStr
                            Else
                                detailAddStr = "Raising a number to the #" & tPow.str & "#th power is the same as multiplying the number by itself #" & tPow.str & "# times.  In this case, #" & tS2 & "# raised to the #" & tPow.str & "#th power is #" & tS & "#."
                            End If

                            ' The level 1 and level 2 summaries get the worked sentence with the
                            ' final value, e.g. 3 squared is 9.
                            R.changeDetailLevelLastStep(2, detailAddStr, "Positive_Integer_Exponents.htm")
                            R.changeDetailLevelLastStep(1, detailAddStr, "Positive_Integer_Exponents.htm")
                        ElseIf inTerm.value.hasExp And tPow.insideParen.hasFraction AndAlso Not inTerm.hasVariable Then
                            '----change 5^1/2 to sqrt5

                            Dim expP As New ExprStr(tPow.insideParen.str)
                            ' Fractional exponent with no variables: the numerator power is worked
                            ' out first. 4^(3/2) becomes (4^3)^(1/2), then 64 under a square root.
                            Dim newTempStep As New StepHolder
                            Dim expStr As String
                            If expP.numerator.isOne Then
                                expStr = inTerm.value.numOnly
                            Else
                                expStr = "(" & inTerm.value.numOnly & ")^" & expP.numerator.str & "^"
                            End If

                            newTempStep = New PolyOper(expStr, probInfo).simplify

                            'add the simplified answer
                            If newTempStep.last <> "" AndAlso newTempStep.stepCount > 0 Then
                                R.startPoly = "("
                                R.endPoly = ")^(1/" & expP.denominator.str & ")^"
                                R.add(expStr, "Expand the numerator of the fractional exponent.")

                                newTempStep.changeDetailLevel(3)

                                R.merge(newTempStep)
                                expStr = "~;" & expP.denominator.str & ";(" & newTempStep.last & ")~"
                                R.startPoly = ""
                                R.endPoly = ""
                                R.add(expStr, "The denominator of the fractional exponent can also be represented by a root of the denominator value.")

                                R.changeDetailLevelLastStep(1, "Expand the fraction exponent #" & expP.str & "#.")
                            Else

                                If Not expP.numerator.isOne Then
                                    expStr = inTerm.value.numOnly & "^" & expP.numerator.str & "^"
                                Else
                                    expStr = inTerm.value.numOnly
                                End If

                                R.startPoly = "~;" & expP.denominator.str & ";("
                                R.endPoly = ")~"
                                R.add(expStr, "The denominator of the fractional exponent can also be represented by a root of the denominator value.")

                                newTempStep = New PolyOper(expStr, probInfo).simplify
                                R.merge(newTempStep)
                            End If

                        ElseIf newDivby = 1 AndAlso Not inTerm.hasVariable Then

                            ' An exponent of 1 with no variables just leaves the number.
                            R.add(inTerm.value.numOnly, "Any number raised to the 1st power is the number.", 2)
                        End If
                    Else
                        If tPow.initStr.hasDecimal Then
                            'if the exponent has a decomal simply show the resulting value
                            tStr = "Raise #" & inTerm.value.numOnly & "# to the #" & tPow.str & "#th power."

                            ' A decimal exponent is computed directly on the absolute base, e.g.
                            ' 4^0.5 gives 2. A NaN result marks the problem complete instead of
                            ' adding a step.
                            vPow = Math.Pow(Math.Abs(CDbl(inTerm.value.numOnly)), CDbl(tPow.insideParen.str))

                            If Double.IsNaN(vPow) Then
                                'problem complete if can't be solved
                                R.problemComplete = True
                            Else
                                vPow = vPow & inTerm.vars
                                R.add(inTerm.oper & New TermStr(vPow).removeFrontOper, tStr, 1)
                            End If

                        Else
                            ' A negative integer exponent is made positive and the power moves
                            ' below the bar: 2^-3 becomes 1/2^3. The term's variables stay in the
                            ' numerator.
                            newDivby = -1 * newDivby
                            tS2 = New TermStr(tS2).absNoSign & "^" & newDivby & "^"

                            If inTerm.vars <> "" Then
                                tS = inTerm.oper & inTerm.vars & "/" & tS2
                            Else
                                tS = inTerm.oper & "1/" & tS2
                            End If


                            tS2 = "Remove the negative exponent by rewriting #" & inTerm.str & "# as #" & tS & "#.  " & _
                        "A negative exponent follows the rule #a^-n^=1/a^n^#."

                            R.add(tS, tS2, 2)
                        End If
                    End If
            End If
        End If

        Return R
    End Function

    '------------------------------------------------------------------
    'this function removes the negative exponents found in the numerator 
    'of a fraction and moves them to the denominator and vice versa
    '------------------------------------------------------------------
    Public Function removeNegativeExp() As StepHolder
        ' Sorts each part's plain variables into those with a single negative exponent term and
        ' the rest. Numerator negatives are moved into the denominator and simplified; when that
        ' simplify gives a result, the method returns there. Otherwise denominator negatives are
        ' moved into the numerator, and the rebuilt fraction is multiplied out by ComplexPolyOper.
        Dim denomNegCount As Integer
        Dim detailStr As String
        Dim R As New StepHolder
        Dim numNegStr, denomNegStr As String
        Dim numNegCount As Integer
        Dim denomStr, numStr, newDenom, newNum, ansStr As String
        Dim origStr As String = CType(cExprTxt, AlgStr).ToString
        Dim negRule As String = "  A negative exponent follows the rule: #a^-n^=1/a^n^#."
        Dim simpSh As StepHolder
        Dim tPow As PowStr
        Dim ansExpr As ComplexExprStr

        ' Only a term with at least one negative exponent is changed. Values other than one start
        ' numStr and denomStr.
        If cExprTxt.hasNegExp Then
            If Not cExprTxt.numerator.value.isOne Then numStr = cExprTxt.numerator.value.ToString
            If Not cExprTxt.denominator.value.isOne Then denomStr = cExprTxt.denominator.value.absNoSign
            R.startPoly = cExprTxt.oper

            '----split the numerator variables into negative and positive exponents
            For Each s As String In cExprTxt.numerator.varList
                If cExprTxt.numerator.hasVariableNotInExp(s) Then
                    tPow = cExprTxt.numerator.getPower(s, 1)
                    If tPow.insideParen.numberOfTerms = 1 And tPow.insideParen.getExpr(0).isNegative Then
                        ' e with a variable in a negative exponent makes the method return at this
                        ' point, without steps.
                        If s = "e" And tPow.insideParen.hasVariable Then
                            numStr = numStr & s & "^" & tPow.str & "^"
                            Return R
                        End If
                        ' The exponent is stored as its absolute value, ready for the other side
                        ' of the bar: x^-2 is recorded as x^2.
                        numNegStr = numNegStr & s & "^" & tPow.insideParen.getExpr(0).abs & "^"
                        numNegCount = numNegCount + 1
                    Else
                        numStr = numStr & s & "^" & CType(tPow, AlgStr).ToString & "^"
                    End If
                End If
            Next

            '----split the denominator variables into negative and positive exponents
            For Each s As String In cExprTxt.denominator.varList
                If cExprTxt.denominator.hasVariableNotInExp(s) Then
                    tPow = cExprTxt.denominator.getPower(s, 1)
                    If tPow.insideParen.numberOfTerms = 1 And tPow.insideParen.getExpr(0).isNegative Then
                        denomNegStr = denomNegStr & s & "^" & tPow.insideParen.getExpr(0).abs & "^"
                        denomNegCount = denomNegCount + 1
                    Else
                        denomStr = denomStr & s & "^" & CType(tPow, AlgStr).ToString & "^"
                    End If
                End If
            Next

            '----move the negative exponents in the numerator to the denominator
            If numNegStr <> "" Then
                ' The numerator's negative factors are added to the denominator in parentheses, so
                ' x^-2/3 becomes 1/3(x^2).
                If cExprTxt.denominator.str <> "" Then
                    newDenom = cExprTxt.denominator.str & "(" & numNegStr & ")"
                Else
                    newDenom = numNegStr
                End If
                ansStr = New ExprStr(numStr & "/" & newDenom).removeFrontOper
                If ansStr.StartsWith("/") Then ansStr = "1" & ansStr
                ' A fraction bar right after a sign or operator gets a 1 in front of it, so the
                ' numerator is never empty.
                ansStr = ansStr.Replace("+/", "+1/").Replace("-/", "-1/").Replace("*/", "*1/")
                If numNegCount = 1 Then
                    detailStr = "Remove the negative exponent in the numerator by rewriting #" & cExprTxt.str & "# as #" & ansStr & "#." & negRule
                Else
                    detailStr = "Move all negative exponents from the numerator to the denominator and make the exponents positive." & negRule
                End If
                R.add(ansStr, detailStr)
                ansExpr = New ComplexExprStr(ansStr)
                simpSh = New PolyOper(cExprTxt.oper & ansStr, probInfo).simplify
                ' When simplify produced a result, that result is final: cExprTxt is updated and
                ' the denominator's negative exponents are not worked in this call.
                If simpSh.last <> "" Then
                    If numNegStr <> "" Then
                        If Not cExprTxt.hasImag Then
                            simpSh.changeDetailLevel(3)
                            If numNegCount = 1 Then
                                detailStr = "Remove the negative exponent in the denominator by rewriting #" & cExprTxt.str & "# as #" & ansStr & "#." & negRule
                            Else
                                detailStr = "Move all negative exponents from the denominator to the numerator and make the exponents positive." & negRule
                            End If
                            simpSh.changeDetailLevelLastStep(2, detailStr)
                        End If
                    End If
                    R.startPoly = ""
                    R.merge(simpSh)
                    cExprTxt = New ExprStr(R.last)
                    Return R
                End If
            Else
                newDenom = denomStr
            End If

            '----move the negative exponents in the denominator to the numerator
            If denomNegStr <> "" Then
                ' A numerator of 1 is replaced outright by the moved factors. Otherwise they are
                ' appended in parentheses.
                If cExprTxt.numerator.str = "1" Or cExprTxt.numerator.str = "+1" Then
                    newNum = denomNegStr
                Else
                    newNum = numStr & "(" & New MathString(denomNegStr).addplus & ")"
                End If
                ansStr = newNum
                If newDenom <> "1" And newDenom <> "" Then ansStr = ansStr & "/" & newDenom
                ansStr = New ExprStr(ansStr).removeFrontOper
                ansStr = ansStr.Replace("+/", "+1/").Replace("-/", "-1/").Replace("*/", "*1/")
                If numNegCount = 1 Then
                    detailStr = "Remove the negative exponent in the denominator by rewriting #" & cExprTxt.str & "# as #" & ansStr & "#." & negRule
                Else
                    detailStr = "Move all negative exponents from the denominator to the numerator and make the exponents positive." & negRule
                End If
                R.add(ansStr, detailStr)
            Else
                newNum = numStr
            End If

            ansStr = newNum
            If newDenom <> "1" And newDenom <> "" Then ansStr = ansStr & "/" & newDenom
            ansStr = New ExprStr(ansStr).removeFrontOper
            ' ComplexPolyOper multiplies out the grouped factors. Its steps go to level 3, with a
            ' level 2 summary, and their leading operators are removed before merging.
            simpSh = New ComplexPolyOper(ansStr, probInfo).simplify
            simpSh.changeDetailLevel(3)
            simpSh.changeDetailLevelLastStep(2, "Multiply out the values in the numerator and denominator to remove the parentheses in the expression.")
            simpSh.removeFrontOper()
            R.merge(simpSh)
            cExprTxt = New ExprStr(R.last)
            ' When more than one exponent moved, the level 1 summary names the whole original
            ' term. Otherwise it reuses the single-move message.
            If numNegCount + denomNegCount > 1 Then
                R.changeDetailLevelLastStep(1, "Remove all negative exponents in the term #" & origStr & "#.")
            Else
                R.changeDetailLevelLastStep(1, detailStr)
            End If
        End If

        Return R
    End Function

    '-------combines similar variables in the numerator and denominator
    Private Function combineSimilarVariables() As StepHolder
        Dim R As New StepHolder
        ' The numerator is combined first, with the denominator in endPoly. Then the denominator
        ' is combined with the new numerator in startPoly.
        If cExprTxt.isFraction Then
            Dim numStr As String
            Dim numSh As StepHolder = combineSimilarVarOnce(cExprTxt.numerator)
            R.endPoly = "/" & cExprTxt.denominator.str
            If numSh.last <> "" Then
                numStr = numSh.last
            Else
                numStr = cExprTxt.numerator.str
            End If
            R.merge(numSh)
            R.startPoly = numStr & "/"
            R.endPoly = ""
            R.merge(combineSimilarVarOnce(cExprTxt.denominator))
        Else
            R.merge(combineSimilarVarOnce(cExprTxt.numerator))
        End If

        If R.last <> "" Then cExprTxt = New ExprStr(R.last)
        Return R
    End Function

    '-------combines the variables that appear more than once in a term
    Private Function combineSimilarVarOnce(ByVal term As TermStr) As StepHolder
        Dim varCount As Hashtable
        Dim hasRepeat, hasDuplicate As Boolean
        Dim R As New StepHolder
        Dim varPowers As New Hashtable
        varCount = New Hashtable
        Dim newTerm As String
        Dim powPoly As PolyStr
        Dim simpSh As StepHolder
        Dim detailStr As String

        ' A term with infinity is left as it is.
        If term.hasInfinity Then Return R

        '----collect the powers of each variable
        For Each s As String In term.fullVarList
            ' For each variable, varPowers collects the exponent of every occurrence as signed
            ' text, and varCount counts the occurrences. x^2*x^3 gives "+2+3" with a count of 2.
            ' getPower(s, n) reads the n-th occurrence.
            If varPowers(s) Is Nothing Then
                varCount(s) = varCount(s) + 1
                varPowers.Add(s, term.getPower(s, 1).insideParen.addplus)
            Else
                varCount(s) = varCount(s) + 1
                varPowers(s) = varPowers(s) & term.getPower(s, CInt(varCount(s))).insideParen.addplus
            End If
            If varCount(s) > 1 Then hasRepeat = True
        Next

        newTerm = term.oper
        ' The coefficient is kept unless it is 1 or -1, whose sign is already carried by the
        ' operator.
        If Not term.value.isOne And Not term.value.isNegOne Then newTerm &= term.value.absNoSign

        ' Variables are written in the Hashtable's enumeration order, which .NET does not fix.
        ' arrangeExpr sorts them later in simplify.
        For Each v As String In varPowers.Keys
            If varCount(v) > 1 Then
                powPoly = New PolyStr(CStr(varPowers(v)))
                ' An exponent sum with several terms is simplified inside a frame of the variable
                ' and its neighbours, so "+2+3" becomes 5 and gives x^5.
                If powPoly.numberOfTerms > 1 Then
                    simpSh = New PolyOper(powPoly.str, probInfo).simplify
                    If simpSh.last <> "" Then
                        simpSh.changeDetailLevel(3)
                        If term.value.isOne Then
                            R.startPoly = term.oper & term.getPrecedingVars(v) & v & "^"
                        Else
                            R.startPoly = term.value.str & term.getPrecedingVars(v) & v & "^"
                        End If
                        R.endPoly = "^" & term.getRemainingVars(v)
                        R.merge(simpSh)
                        newTerm = newTerm & v & "^" & simpSh.last & "^"
                        R.startPoly = ""
                        R.endPoly = ""
                    Else
                        newTerm = newTerm & v & "^" & powPoly.str & "^"
                    End If
                Else
                    newTerm &= v & "^" & varPowers(v) & "^"
                End If
            Else
                newTerm &= v & "^" & varPowers(v) & "^"
            End If
        Next

        ' The step is added only when some variable repeats, its letter occurs more than once in
        ' the raw text, and the rebuilt term differs from the original.
        For Each s As String In term.fullVarList
            If term.initStr.charCount(s) > 1 Then hasDuplicate = True
        Next

        If hasRepeat And hasDuplicate And New ExprStr(newTerm).initStr.replaceFrontPlus <> term.initStr.replaceFrontPlus Then
            ' A variable with empty exponent text is left as the bare letter, because "^+^" is
            ' removed.
            newTerm = newTerm.Replace("^+^", "")
            detailStr = "Combine all similar variables in the expression."
            R.add(newTerm, detailStr)
            R.changeDetailLevelLastStep(2, detailStr)
        End If

        Return R
    End Function

    '-------evaluates the limit of a single term
    Private Function evaluateLimitTerm(ByVal term As TermStr, ByVal var As String, ByVal lim As String) As StepHolder
        Dim R As New StepHolder
        Dim limStr As String
        Dim tPow As PowStr
        Dim simpSh As StepHolder

        ' At plus or minus infinity, a numeric value raised to a power goes to 0 when the base is
        ' below 1 and to infinity otherwise.
        If lim = "INFINITY" Or lim = "-INFINITY" Then
            If term.value.hasExp Then
                If CDbl(term.value.numOnly) < 1 Then
                    limStr = "+0"
                Else
                    limStr = "+INFINITY"
                End If
            End If

            If term.hasVariableNotInExp(var) Then
                limStr &= "*"
                tPow = term.getPower(var, 1)
                If Not term.getPower(var, 1).isComplex Then
                    ' Plain var with a numeric power: an even power goes to INFINITY with the
                    ' term's sign, whichever direction var goes. An odd power follows both the
                    ' direction and the term's sign, e.g. -x^3 at -INFINITY gives +INFINITY.
                    If CSng(tPow.str) Mod 2 = 0 Then
                        limStr = term.oper & "INFINITY"
                    ElseIf lim = "-INFINITY" Then
                        If term.isNegative Then
                            limStr = "+INFINITY"
                        Else
                            limStr = "-INFINITY"
                        End If
                    Else
                        If term.isNegative Then
                            limStr = "-INFINITY"
                        Else
                            limStr = "+INFINITY"
                        End If
                    End If
                End If
            ElseIf term.hasVarInExp(var) Then
                ' var only inside an exponent, as in 2^x, goes to +0 at -INFINITY and to +INFINITY
                ' at INFINITY.
                If term.value.hasVarInExp(var) Or term.constant.hasVarInExp(var) Or term.hasVarInExp(var) And Not term.hasVariable(var) Then
                    If lim = "-INFINITY" Then
                        limStr = "+0"
                    Else
                        limStr = "+INFINITY"
                    End If
                Else
                    limStr = term.str
                End If
            Else
                limStr = term.str
            End If

            ' A term the rules did not decide stays as it is.
            If limStr = "" Then limStr = term.str
            If limStr <> "" Then
                R.add(limStr, "As #" & var & "# approaches #" & lim & "#, #" & term.str & "# approaches #" & limStr & "#.")
            End If
        Else
            ' A finite limit is substituted into the term, with empty exponent markers removed
            ' from lim first. The result is simplified, and the simplify steps get short level 1
            ' and 2 labels. For 3x as x goes to 2, this gives 3*2, then 6.
            lim = lim.Replace("^+^", "").Replace("^-^", "")
            R.add(evaluate(term.initStr, var, lim).last, "Evaluate the limit of #" & term.str & "# at #" & lim & "#.")
            simpSh = New PolyOper(R.last, probInfo).simplify
            simpSh.changeDetailLevel(3)
            simpSh.changeDetailLevelLastStep(1, "Simplify the expression.")
            simpSh.changeDetailLevelLastStep(2, "Simplify the expression.")
            R.merge(simpSh)
        End If

        Return R
    End Function

    '-------arranges the variables of the expression
    Private Function arrangeExpr() As StepHolder
        Dim tempSh As StepHolder
        Dim R As New StepHolder
        tempSh = New StepHolder
        ' Only expressions with variables are reordered. cExprTxt changes only when the order
        ' actually changed.
        If cExprTxt.hasVariable Then
            tempSh = arrangeExprOnce(cExprTxt)
            If tempSh.last <> "" Then
                cExprTxt = New ExprStr(tempSh.last)
                R.merge(tempSh)
            End If
        End If
        Return R
    End Function

    '-------checks for a zero in the denominator or numerator
    Private Function checkDivideByZero() As StepHolder
        Dim R As New StepHolder
        ' A zero denominator ends the problem: problemComplete stops simplify after this check. A
        ' zero coefficient on a variable term, or a negative zero, is written as +0.
        If cExprTxt.denominator.isZero Then
            R.add("Division by 0", "The problem cannot be solved because the expression #" & cExprTxt.str & "# has a #0# in the denominator.  Division by #0# is undefined.", 1)
            R.problemComplete = True
        ElseIf cExprTxt.numerator.value.isZero And cExprTxt.numerator.hasVariable Then
            R.add("+0", "Any term with a coefficient of #0# is #0#.", 1)
        ElseIf cExprTxt.numerator.isZero And cExprTxt.isNegative Then
            R.add("+0", "#-0# is equal to #0#.", 1)
        End If
        Return R
    End Function

    '-------removes the imaginary number from the denominator
    Private Function rationalizeImag() As StepHolder
        Dim R As New StepHolder
        ' An i in the denominator is cleared by multiplying by i/i. reduceImag then turns the new
        ' i^2 into -1, and cExprTxt follows each stage.
        If cExprTxt.denominator.hasImag Then
            Dim multStr As String = cExprTxt.str & "*i/i"
            R.add(multStr, "To remove the #i# from the denominator, multiply #" & cExprTxt.str & "# by #i/i#.")
            Dim simpSh As StepHolder = New SimplePolyOper(multStr, probInfo, False, False, False, True, True, False, False, False, False, False, False, False).simplify
            simpSh.changeDetailLevel(3)
            simpSh.changeDetailLevelLastStep(2, "Simplify the expression #" & multStr & "#.")
            simpSh.changeDetailLevelLastStep(1, "Rationalize the denominator of #" & cExprTxt.str & "# to remove the imaginary term from the denominator.")
            R.merge(simpSh)
            If R.last <> "" Then cExprTxt = New ExprStr(R.last)
            R.merge(reduceImag)
            If R.last <> "" Then cExprTxt = New ExprStr(R.last)
        End If
        Return R
    End Function

    '-------reduces the powers of i in the numerator and denominator
    Private Function reduceImag() As StepHolder
        Dim R As New StepHolder
        Dim parenSh As StepHolder

        ' The numerator's powers of i are reduced inside an oper(...)/denominator frame. The
        ' parentheses are then removed by ComplexPolyOper and the result is relabeled for levels 1
        ' and 2.
        If cExprTxt.numerator.hasImag Then
            If cExprTxt.isFraction Then
                R.startPoly = cExprTxt.numerator.oper & "("
                R.endPoly = ")/" & cExprTxt.denominator.str
            End If
            R.merge(reduceImagOnce(cExprTxt.numerator))
            If R.last <> "" Then cExprTxt = New ExprStr(R.last)
            If R.last <> "" Then
                R.startPoly = ""
                R.endPoly = ""
                parenSh = New ComplexPolyOper(cExprTxt.str, probInfo).removeParen
                If parenSh.last <> "" Then
                    parenSh.changeDetailLevelLastStep(2, "Simplify the imaginary term in #" & cExprTxt.str & "#.")
                    parenSh.changeDetailLevelLastStep(1, "Simplify the imaginary term in #" & cExprTxt.str & "#.")
                    R.merge(parenSh)
                    cExprTxt = New ExprStr(R.last)
                End If
            End If
        End If

        ' The denominator is reduced the same way, framed by the numerator and parentheses.
        If cExprTxt.denominator.hasImag Then
            R.startPoly = cExprTxt.numerator.str & "/("
            R.endPoly = ")"
            R.merge(reduceImagOnce(cExprTxt.denominator))
            If R.last <> "" Then cExprTxt = New ExprStr(R.last)
            If R.last <> "" Then
                R.startPoly = ""
                R.endPoly = ""
                parenSh = New ComplexPolyOper(cExprTxt.str, probInfo).removeParen
                If parenSh.last <> "" Then
                    parenSh.changeDetailLevelLastStep(2, "Simplify the imaginary term in #" & cExprTxt.str & "#.")
                    parenSh.changeDetailLevelLastStep(1, "Simplify the imaginary term in #" & cExprTxt.str & "#.")
                    R.merge(parenSh)
                    cExprTxt = New ExprStr(R.last)
                End If
            End If
        End If

        Return R
    End Function

    '-------reduces the power of i in a single term
    Private Function reduceImagOnce(ByVal term As TermStr) As StepHolder
        Dim detailStr As String
        Dim iPow As PowStr
        Dim R As New StepHolder
        iPow = term.getPower("i"c, 1)
        Dim newStr As String

        ' Powers of i repeat every 4, so the exponent modulo 4 chooses the result: i^7 gives 7 mod
        ' 4 = 3, so -i. i^8 gives 0, so 1 (an empty text that later becomes +1). Exponent one or a
        ' complex exponent is left alone.
        If Not iPow.isComplex And iPow.isNotOne Then
            If CDbl(iPow.str) Mod 4 = 0 Then
                newStr = ""
                detailStr = "#i# raised to the #" & iPow.str & "# power is #1#."
            ElseIf CDbl(iPow.str) Mod 4 = 3 Then
                newStr = "-i"
                detailStr = "#i# raised to the #" & iPow.str & "# power is #-i#."
            ElseIf CDbl(iPow.str) Mod 4 = 2 Then
                newStr = "-1"
                detailStr = "#i# raised to the #" & iPow.str & "# power is #-1#."
            ElseIf CDbl(iPow.str) Mod 4 = 1 Then
                newStr = "i"
                detailStr = "#i# raised to the #" & iPow.str & "# power is #i#."
            End If

            ' The coefficient and the other variables are put back, so 3i^6x gives 3*-1x, which
            ' simplify turns into -3x.
            If Not term.value.isOne Then newStr = term.value.str & "*" & newStr

            For Each s As String In term.varList
                If s <> "i" Then newStr = newStr & s & term.getPowerWithCarets(s)
            Next

            newStr = newStr.TrimEnd("*"c)
            If newStr = "" Then newStr = "+1"

            If cExprTxt.isFraction Then
                R.add(newStr, detailStr)
            Else
                R.add(newStr, detailStr)
            End If

            R.merge(New PolyOper(newStr.Replace("*+", "*"), probInfo).simplify)
        End If

        Return R
    End Function

    '-------removes all the levels of a multi-level fraction
    Private Function removeMultiFraction() As StepHolder
        Dim tempSh As StepHolder
        Dim R As New StepHolder
        tempSh = New StepHolder
        ' Each pass removes one level of nesting and cExprTxt is rebuilt from it. The loop stops
        ' once isMultiLevel is false.
        Do While cExprTxt.isMultiLevel
            tempSh = removeFractionOnce(cExprTxt)
            cExprTxt = New ExprStr(tempSh.last)
            R.merge(tempSh)
        Loop
        Return R
    End Function

    Private Function simplifyExponentsOnce(ByVal term As TermStr) As StepHolder
        Dim R As New StepHolder
        Dim tempStr2 As StepHolder
        Dim answerPoly As String
        Dim tPow As PowStr
        Dim exprList As New ArrayList
        Dim exprPow As New ArrayList
        Dim detailStrAdd, detailStrAdd2 As String

        '-----create the first step that doesn't change
        '-----index 0, always have a constant
        '-----if the term has a constant create the first constant step string
        If Not term.value.isOne AndAlso Not term.value.isNegOne Then
            ' answerPoly builds the term again from its sign and coefficient. Each variable's part
            ' is then appended in turn.
            answerPoly = answerPoly & term.oper & term.value.absNoSign
        Else
            answerPoly = answerPoly & term.oper
        End If

        'List actual array, and create list which is part which can have negative exponents displayed
        Dim varList As ArrayList = term.varList
        'this is the one that we will change
        Dim varListDisplay As ArrayList = CType(varList.Clone, ArrayList)

        For Each s As String In term.fullVarList

            ' For a complex exponent, a lone log factor equal to the variable's base collapses, as
            ' in x^log_x(y) giving y. Any other complex exponent is simplified by PolyOper in a
            ' frame of the term so far and the remaining variables.
            If term.hasComplexExp(s) Then
                '----if a variable is raised to a complex power
                Dim tempExpr As New ComplexExprStr(term.getPower(s, 1).insideParen.getExpr(0).str)

                'remove the log base and exponent when the base is equal to the exponent
                If tempExpr.numerator.hasLogFactor AndAlso tempExpr.numerator.singleFactorOnly AndAlso _
                tempExpr.denominator.frontTerm.isOne AndAlso tempExpr.denominator.factorCount = 0 Then
                    Dim lt As New LogTermStr(tempExpr.str)

                    If term.value.isOne AndAlso term.oper = "+" Then
                        R.startPoly = ""
                        R.endPoly = ""
                    Else
                        R.startPoly = term.value.str & "("
                        R.endPoly = ")"
                    End If

                    If lt.base = s Then
                        R.add(lt.inside.str, "When the base of a logarithm in the exponent and the base of the " & _
                         "exponent are the same, the result is the argument of the logarithm.")

                    End If

                Else
                    'if not equal add the part before the power
                    answerPoly = answerPoly & s
                    tPow = term.getPower(s, 1)

                    ' Exponents with several terms or with nested powers keep the parenthesis type
                    ' of the original power, both in the frame and in the rebuilt text.
                    If tPow.insideParen.numberOfTerms > 1 OrElse _
                    tPow.insideParen.initStr.hasExponent Then
                        R.startPoly = answerPoly & "^" & tPow.getOpenParenType
                        detailStrAdd2 = term.getRemainingVars(s)
                        R.endPoly = tPow.getCloseParenType & "^" & detailStrAdd2
                    Else
                        R.startPoly = answerPoly & "^"
                        detailStrAdd2 = term.getRemainingVars(s)
                        R.endPoly = "^" & detailStrAdd2
                    End If

                    'simplify the exponent
                    tempStr2 = New PolyOper(tPow.insideParen.str, probInfo, False, False, False, False, _
                                            False, False, False, False, True, False, False, False, False).simplify

                    R.merge(tempStr2)

                    If tempStr2.last <> "" Then
                        'update the answerPoly to whatever the simplify poly returned
                        answerPoly = answerPoly & "^" & tPow.getOpenParenType & tempStr2.last & tPow.getCloseParenType & "^"
                    Else
                        'if the simplifed expressoni is not new then set it to blank
                        answerPoly = ""
                    End If

                End If


            ElseIf term.getPower(s, 1).isZero Then
                '-----if the value is raised to the 0th power
                detailStrAdd = "Any variable raised to the power of #0# is #1#."
                detailStrAdd2 = term.getRemainingVars(s)

                If Not (answerPoly = "+" OrElse answerPoly = "") OrElse Not detailStrAdd2 = "" Then
                    Dim oneStr As String = answerPoly & "(+1)"
                    R.endPoly = detailStrAdd2
                    R.add(oneStr, detailStrAdd, 3)

                    If answerPoly = "-" Then answerPoly = "-1"
                    If answerPoly = "*" Then answerPoly = ""
                    R.add(answerPoly, "Remove the factor of #1# from the expression.", 3)
                    R.changeDetailLevelLastStep(2, detailStrAdd)
                Else
                    answerPoly &= "+1"
                    R.add(answerPoly, detailStrAdd, 3)
                End If
            Else
                '-----if the variable with an exponent not simplified
                '-----add it to the original polynomail
                answerPoly = answerPoly & s
                answerPoly &= term.getPowerWithCarets(s)

            End If

        Next


        Return R


    End Function


    '----arranges the variables in alphabetical order
    Private Function arrangeExprOnce(ByVal expr As ExprStr) As StepHolder

        Dim end1, endNum As String
        Dim tS As String
        Dim exprList As New ArrayList
        Dim termExp As New ArrayList
        Dim termExp1 As New ArrayList
        Dim R As New StepHolder
        Dim detailStr As String

        Dim eToZFlag As Boolean = False
        Dim oneFlag As Boolean = False
        Dim negOneFlag As Boolean = False

        If expr.hasInfinity Then
            Return R
        End If

        ' When no uppercase Z exists, e is written as Z during sorting, so it falls into the
        ' uppercase group and lands after the lowercase variables. It is restored at the end, so
        ' ex is arranged as xe.
        If expr.hasVariable("e") = True AndAlso Not expr.hasVariable("Z") AndAlso Not expr.hasTrigSubVars() Then
            expr = New ExprStr(expr.str.Replace("e", "Z"))
            eToZFlag = True
        End If

        If expr.numerator.hasVariableNotInExp Then

            For Each s As String In expr.numerator.fullVarList
                If Not expr.numerator.hasVarInExp(s) = True OrElse _
                InStr(expr.numerator.vars, s) Then
                    'if the var does not have an exp in it or the exp is the first char, then don't take it out

                    If s = "`" Then
                        ' A backtick variable is always placed first. Uppercase letters and trig
                        ' substitution variables go last. Lowercase letters sit in between, sorted
                        ' by character code, so 3yx becomes 3xy.
                        termExp.Add(Asc(s))
                    ElseIf (s >= "A" AndAlso s <= "Z") OrElse New ExprStr(s).hasTrigSubVars() Then
                        termExp1.Add(Asc(s))
                    Else
                        exprList.Add(Asc(s))

                    End If

                End If


            Next

            exprList.Sort()
            termExp1.Sort()

            'add values to the front of the expression
            If expr.numerator.value.absNoSign <> "1" Then
                ' The coefficient leads, unless it is 1. A -1 is written as only "-", with
                ' negOneFlag set so the message can name the removed -1.
                end1 = expr.numerator.value.str
            ElseIf expr.numerator.isNegative Then
                end1 = "-"
                If InStr(expr.numerator.str, "1") > 0 Then
                    If expr.numerator.value.isNegOne Then
                        negOneFlag = True
                    End If
                End If

            End If

            If InStr(expr.numerator.str, "1") > 0 Then
                If expr.numerator.isOne Then
                    oneFlag = True
                End If
            End If

            'add values with exponents
            For Each n As Integer In termExp
                end1 = end1 & Chr(n) & expr.numerator.getPowerWithCarets(Chr(n))
            Next

            For Each n As Integer In exprList
                end1 = end1 & Chr(n) & expr.numerator.getPowerWithCarets(Chr(n))
            Next

            For Each n As Integer In termExp1
                end1 = end1 & Chr(n) & expr.numerator.getPowerWithCarets(Chr(n))
            Next

            exprList.Clear()
            termExp1.Clear()

        Else
            end1 = expr.numerator.removeMultDot.str
        End If


        If expr.oper = "*" Then end1 = expr.oper & end1


        '----set the first part including the denominator
        If expr.isFraction Then

            'if the fraction is a denominatorn make a string with the denominator
            If expr.denominator.hasVariable Then


                ' Only the denominator's plain variables are sorted, lowercase before uppercase
                ' and trig substitution variables. The denominator value leads, without a
                ' coefficient of 1.
                For Each s As String In expr.denominator.fullVarList
                    If expr.denominator.hasVariableNotInExp(s) Then
                        If expr.denominator.hasVariableNotInExp(s) Then
                            If s >= "A" AndAlso s <= "Z" OrElse New ExprStr(s).hasTrigSubVars() Then
                                termExp1.Add(Asc(s))
                            Else
                                exprList.Add(Asc(s))
                            End If
                        End If

                    End If


                Next

                exprList.Sort()
                termExp1.Sort()

                endNum = expr.denominator.value.ToValueRemoveOne.absNoSign

                For Each n As Integer In exprList
                    endNum = endNum & Chr(n) & expr.denominator.getPowerWithCarets(Chr(n))
                Next

                For Each n As Integer In termExp1
                    endNum = endNum & Chr(n) & expr.denominator.getPowerWithCarets(Chr(n))
                Next

                exprList.Clear()
                termExp1.Clear()

            Else
                'if it is not a denominator with a variable

                endNum = expr.denominator.str

            End If

            tS = end1 & "/" & endNum

        Else
            'if it is not a fraction
            tS = end1

        End If


        ' A step is added only when the arranged text differs from the original, ignoring the
        ' leading operator. Then e is put back and the message names a removed 1 or -1, if any.
        If New ExprStr(tS).removeFrontOper <> expr.removeFrontOper Then
            'create the answer for the given detail level 1
            tS = New MathString(tS).addplus
            If eToZFlag Then
                tS = tS.Replace("Z", "e")
            End If

            If oneFlag Then
                detailStr = "Remove the #1# from #" & expr.str & "#."
            ElseIf negOneFlag Then
                detailStr = "Remove the #-1# from #" & expr.str & "#."
            Else
                detailStr = "Arrange the variables alphabetically within the expression #" & expr.str & "#.  This is the standard way of writing an expression."
            End If

            R.add(tS, detailStr, 3)


        End If


        Return R



    End Function

    Private Function removeFractionOnce(ByVal expr As ExprStr) As StepHolder
        Dim R As New StepHolder
        Dim newExpr As New StepHolder
        Dim denom, denom2 As ExprStr
        Dim denomMult As ExprStr
        Dim tStr As String
        Dim detailMoveStep As String

        ' The outer denominator is read as a fraction of its own. The expression becomes the
        ' numerator over that fraction's numerator, times its reciprocal parts. One more nested
        ' level is handled through denomMult.
        denom = New ExprStr(expr.denominator.str)
        denom2 = New ExprStr(denom.denominator.str)
        tStr = expr.numerator.str & _
                "/" & _
                denom.numerator.str & "*"

        If denom2.isFraction Then
            denomMult = New ExprStr(denom2.denominator.str)

            tStr = tStr & _
                    denomMult.numerator.str & "/" & _
                    denom2.numerator.str
            detailMoveStep = "Remove the multi-level fraction by breaking it into two fractions, " & _
                            "one divided by the other.  Dividing by a fraction is the same as multiplying by " & _
                            "its reciprocal."

            If denomMult.isFraction Then
                ' The text of a third level's denominator is kept after the shown step in endPoly.
                R.endPoly = "/" & denomMult.denominator.str
            End If

            R.add(tStr, detailMoveStep)
            ' PolyOper simplifies the rewritten product. Its last step becomes the new expression
            ' when removeMultiFraction loops again.
            newExpr = New PolyOper(tStr, probInfo).simplify
            R.merge(newExpr)
        Else
            tStr = tStr & "1/" & denom2.numerator.str
            R.add(tStr, "Dividing by a fraction is the same as multiplying by its reciprocal.")
            R.merge(New PolyOper(tStr, probInfo).simplify)
        End If

        Return R
    End Function

#End Region

End Class
