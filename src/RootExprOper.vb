''' <summary>
''' Carries out step-by-step work on one radical expression: simplification, conversion to a
''' fractional exponent, limits, derivatives and integrals, each returned as a StepHolder of
''' explained steps. The constructor parses the input into cRootTxt. simplifyInside,
''' pullOutPerfectRoot, splitRootFraction, rationalize and reduceNumDen each read cRootTxt and, when
''' they produce a step, replace it with a parse of their last result. The order of calls in
''' simplify therefore matters, since each later step sees the expression the earlier ones left.
''' Work on the radicand and on parts outside the radical goes to PolyOper, RootTermOper and related
''' classes, with startPoly and endPoly set so that their steps appear inside the whole expression.
''' The flags given to the constructor are passed on to nested RootExprOper instances.
''' </summary>
Public Class RootExprOper
    Inherits ExprOperBase
    Implements IOperations
    ''' <summary>
    ''' Parsed form of the current radical expression. Several steps overwrite it, so methods called
    ''' later work on the rewritten form rather than on the constructor's input.
    ''' </summary>
    Dim cRootTxt As RootExprStr
    ''' <summary>
    ''' If either _noRational or _noMultiply is set, simplify skips fraction splitting,
    ''' rationalizing and reduction. _noMultiply also goes to the PolyOper that works on the
    ''' radicand. _forceReduce is only forwarded to nested instances here.
    ''' </summary>
    Dim _noRational, _noMultiply, _forceReduce As Boolean
    Public Function factor() As StepHolder Implements IOperations.factor

    End Function
    ''' <summary>
    ''' Runs the radical rewrites in a fixed order and returns early whenever the merged steps
    ''' report problemComplete. The second simplifyInside and pullOutPerfectRoot pass handles a
    ''' radicand that changed after the first pull-out.
    ''' </summary>
    Public Function simplify() As StepHolder Implements IOperations.simplify
        Dim retObj As New StepHolder
        retObj.merge(simplifyInside)
        If retObj.problemComplete Then Return retObj
        retObj.merge(pullOutPerfectRoot)
        If retObj.problemComplete Then Return retObj
        retObj.merge(simplifyInside)
        retObj.merge(pullOutPerfectRoot)
        If retObj.problemComplete Then Return retObj
        ' Fraction handling runs only when neither flag is set. The radicand fraction is split
        ' into separate radicals first, and then the denominator is rationalized.
        If Not _noRational And Not _noMultiply Then
            retObj.merge(splitRootFraction)
            Dim rational As StepHolder = rationalize()
            retObj.merge(rational)
            ' A step from rationalize ends simplification here, so the later pull-out, reduction
            ' and cleanup do not run on the rationalized form.
            If rational.last <> "" Then Return retObj
            If retObj.problemComplete Then Return retObj
            retObj.merge(pullOutPerfectRoot)
            retObj.merge(reduceNumDen)
        End If
        ' This point is reached when rationalizing was skipped or produced nothing. A final
        ' pull-out and the after-radical cleanup finish the result.
        retObj.merge(pullOutPerfectRoot)
        retObj.merge(cleanAfterRoot)

        Return retObj
    End Function
    ''' <summary>
    ''' A term written after the radical, other than an exponent or a denominator, is moved in
    ''' front of it and the result simplified.
    ''' </summary>
    Function cleanAfterRoot() As StepHolder
        Dim retObj As New StepHolder
        ' An afterRoot that starts with ^ or / is an exponent or a denominator and stays where it
        ' is. Example: beforeRoot 3 and afterRoot x build 3*x, which is then simplified as a
        ' polynomial.
        If cRootTxt.afterRoot <> "" And Not cRootTxt.afterRoot.StartsWith("^") And Not cRootTxt.afterRoot.StartsWith("/") Then
            Dim fixedEq As String
            If cRootTxt.beforeRoot <> "" Then
                fixedEq = cRootTxt.beforeRoot & "*" & cRootTxt.afterRoot
            Else
                fixedEq = cRootTxt.afterRoot
            End If
            ' The product's steps are shown in parentheses followed by rootStr, so the radical
            ' stays visible after the moved term.
            retObj.startPoly = "("
            retObj.endPoly = ")" & cRootTxt.rootStr
            retObj.add(fixedEq, "Move the term after the radical to the front of the radical (#" & cRootTxt.str & "#).", 2)
            retObj.merge(New PolyOper(fixedEq, probInfo).simplify)
        End If
        Return retObj
    End Function
    ''' <summary>
    ''' Takes the limit of the radicand through PolyOper, with the radical form ~;index;(…)~ placed
    ''' around its steps, and then interprets the result. A zero denominator that depends on var
    ''' marks an indeterminate form. An infinite radicand becomes INFINITY, -INFINITY or Undefined,
    ''' depending on its sign and on the parity of the index.
    ''' </summary>
    Function evaluateLimit(lim As String, var As String) As StepHolder Implements IOperations.evaluateLimit
        Dim retObj As New StepHolder
        retObj.startPoly = cRootTxt.beforeRoot & "~;" & cRootTxt.index & ";("
        retObj.endPoly = ")~" & cRootTxt.afterRoot


        retObj.merge(New PolyOper(cRootTxt.insideRootParen, probInfo).evaluateLimit(lim, var))
        ' A blank last step means the radicand's limit produced nothing. An indeterminate form is
        ' returned as it stands, for the caller to handle.
        If retObj.last <> "" Then
            If Not retObj.indeterminateForm Then
                Dim [cStr] As ComplexExprStr
                Dim rootStr As RootExprStr
                ' Only a denominator that contains var is evaluated. If its limit is zero, the
                ' steps stop with indeterminateForm set and the infinity checks are not reached.
                If cRootTxt.denominator.hasVariable(var) Then
                    retObj.startPoly = New ComplexExprStr(retObj.last).numerator.str & "/("
                    retObj.endPoly = ")"
                    Dim denEval As StepHolder = New PolyOper(cRootTxt.denominator.str, probInfo).evaluateLimit(lim, var)
                    If New ExprStr(denEval.last).isZero Then
                        retObj.merge(denEval)
                        retObj.indeterminateForm = True
                        Return retObj
                    End If
                End If
                ' The last step is reparsed so that the sign and any infinity of the evaluated
                ' radicand can be tested.
                rootStr = New RootExprStr(retObj.last)
                [cStr] = New ComplexExprStr(rootStr.numerator.insideRootParen)
                retObj.startPoly = ""
                retObj.endPoly = ""
                If [cStr].numerator.hasInfinity And [cStr].isNegative Then
                    ' With an even index, a negative infinite radicand has no real root and the
                    ' result is Undefined. An odd index keeps the sign, so a cube root of
                    ' -INFINITY gives -INFINITY.
                    If cRootTxt.index Mod 2 = 0 Then
                        retObj.add("Undefined", "The #" & cRootTxt.indexName & "# root of #-" & "INFINITY" & "# is undefined.", 1)
                    Else
                        retObj.add("-INFINITY", "The #" & cRootTxt.indexName & "# root of #-" & "INFINITY" & "# is #-" & "INFINITY" & "#.", 1)
                    End If
                ElseIf [cStr].numerator.hasInfinity Then
                    ' Positive infinity takes the expression's leading operator, so a radical
                    ' preceded by - gives -INFINITY.
                    retObj.add(cRootTxt.oper & "INFINITY", "The #" & cRootTxt.indexName & "# root of #" & "INFINITY" & "# is #" & "INFINITY" & "#.", 1)
                End If
            End If
        End If
        Return retObj
    End Function
    ''' <summary>
    ''' A numerator with two factors over a denominator free of var goes to the product rule.
    ''' Otherwise the radical is rewritten as a power of its radicand and differentiated by
    ''' PolyOper, and the result is simplified with its subexpressions swapped out and then
    ''' restored.
    ''' </summary>
    Function derivative(ByVal var As String, ByVal implicit As ImplicitInfo, ByVal usedName As ArrayList) As StepHolder Implements IOperations.derivative
        Dim retObj As New StepHolder
        Dim rootPart As New FactorStr("(" & cRootTxt.insideRootParen & ")")
        Dim [cStr] As New ComplexExprStr(cRootTxt.str)
        If [cStr].numerator.factorCount = 2 And Not [cStr].denominator.hasVariable(var) Then
            retObj.merge(productRule([cStr].numerator, var, implicit, usedName))
            Return retObj
        End If
        Dim deriveExp As String
        If cRootTxt.numerator.hasRoot Then
            ' Example: 3 times the square root of x+1 becomes 3(x+1)^+1/2^, with any denominator
            ' of the expression appended after a slash.
            deriveExp = cRootTxt.beforeRoot & rootPart.str & "^+1/" & cRootTxt.index & "^"
            If cRootTxt.isFraction Then
                deriveExp &= "/" & cRootTxt.denominator.str
            End If
        ElseIf cRootTxt.denominator.hasRoot Then
            ' A radical in the denominator becomes division by the power. Example: 2 over the cube
            ' root of x gives 2/(x)^+1/3^ followed by afterRoot.
            deriveExp = cRootTxt.beforeRoot & "/" & rootPart.str & "^+1/" & cRootTxt.index & "^" & cRootTxt.afterRoot
        End If
        ' Concatenating beforeRoot or the denominator with the added slash can leave a doubled
        ' slash, which is collapsed here.
        deriveExp = deriveExp.Replace("//", "/")

        Dim tempPoly As New PolyOper(deriveExp, probInfo)
        retObj.merge(tempPoly.derivative(var, implicit, usedName))
        If retObj.last <> "" Then
            retObj.startPoly = ""
            retObj.endPoly = ""
            Dim stepRep As New StepReplacer
            Dim lastSimp As New StepHolder
            Dim lastInOut As String
            ' For an equation result only the right side is simplified. StepReplacer swaps
            ' subexpressions out before the simplify, and every replaced name is substituted back
            ' into the steps afterwards.
            If New PolyStr(retObj.last).initStr.isEquation Then
                lastInOut = stepRep.replaceOutExpr(New EquationStr(retObj.last).rightSide)
                lastSimp.merge(New PolyOper(lastInOut, probInfo, False, False, True).simplify)

            Else
                lastInOut = stepRep.replaceOutExpr(New ComplexExprStr(retObj.last))
                lastSimp.merge(New PolyOper(lastInOut, probInfo, False, False, True).simplify)

            End If
            For Each d As String In stepRep.used
                lastSimp.replaceVarWithValue(d, stepRep.item(d), "")
            Next
            retObj.merge(lastSimp)
        End If

        Return retObj
    End Function
    ''' <summary>
    ''' Simplifies a single-term radicand with RootTermOper and reparses cRootTxt from the last
    ''' step. For a fraction, the numerator's steps are shown over the denominator, and then the
    ''' denominator's steps are shown under the finished numerator. Otherwise only the numerator is
    ''' simplified.
    ''' </summary>
    Public Function reduceNumDen() As StepHolder
        Dim retObj As New StepHolder
        Dim termSimp As New StepHolder
        Dim subTermSimp As New StepHolder
        Dim [cStr] As New ComplexExprStr(cRootTxt.insideRootParen)

        If New PolyStr([cStr].str).numberOfTerms = 1 Then
            ' The radicand's variable and decimal status is passed to RootTermOper along with the
            ' numerator text.
            termSimp = New RootTermOper(cRootTxt.numerator.str, probInfo, cRootTxt.insideRoot.hasVariable, cRootTxt.initStr.hasDecimal).simplify
            If [cStr].isFraction Then
                retObj.startPoly = "+"
                retObj.endPoly = "/" & cRootTxt.denominator.str
                retObj.merge(termSimp)

                ' The numerator's final form is held fixed as the prefix while the denominator's
                ' steps are merged.
                retObj.startPoly = termSimp.last & "/ "
                retObj.endPoly = ""
                subTermSimp = New RootTermOper(cRootTxt.denominator.str, probInfo, cRootTxt.hasVariable, cRootTxt.initStr.hasDecimal).simplify
                retObj.merge(subTermSimp)
            Else
                ' A single-term radicand that is not a fraction still gets the expression's outer
                ' denominator appended after each step.
                If cRootTxt.isFraction Then retObj.endPoly = "/" & cRootTxt.denominator.str
                If termSimp.last <> "" Then
                    retObj.startPoly = cRootTxt.oper
                    ' The steps lose their leading operator, so that cRootTxt.oper, used as the
                    ' prefix, supplies the sign exactly once.
                    termSimp.removeFrontOper()
                    retObj.merge(termSimp)
                    retObj.endPoly = ""
                End If
            End If

            If retObj.last <> "" Then
                cRootTxt = New RootExprStr(retObj.last)
            End If
        End If

        Return retObj
    End Function


    ''' <summary>
    ''' Turns radicals into fractional exponents. An input with several terms is first simplified as
    ''' a polynomial, and then each term containing a radical is converted by a nested RootExprOper
    ''' while the other terms are shown around it. A single radical is simplified first and then
    ''' converted.
    ''' </summary>
    Public Function convertToExp() As StepHolder Implements IOperations.convertToExp
        Dim retObj As New StepHolder
        ' Several radical terms (the examples of difficulty 3 make them) are simplified together as
        ' a polynomial, and then each radical term is converted on its own.
        Dim terms As New ArrayList
        ' Each term is given an explicit leading sign by addplus, so the terms can be joined back
        ' together by plain concatenation.
        For Each term As ExprStr In New PolyStr(cRootTxt.initStr.str).getExprAll
            terms.Add(New MathString(term.str).addplus)
        Next
        If terms.Count > 1 Then
            ' If the polynomial simplify yields a result, the term list is rebuilt from it, so the
            ' conversions below act on the simplified terms.
            retObj.merge(New PolyOper(cRootTxt.initStr.str, probInfo).simplify)
            If retObj.last <> "" Then
                terms.Clear()
                For Each term As ExprStr In New PolyStr(retObj.last).getExprAll
                    terms.Add(New MathString(term.str).addplus)
                Next
            End If
            For k As Integer = 0 To terms.Count - 1
                If New ExprStr(CStr(terms(k))).hasRoot Then
                    Dim termSteps As StepHolder = New RootExprOper(CStr(terms(k)), probInfo, _noRational, _noMultiply, _forceReduce).convertToExp
                    If termSteps.last <> "" Then
                        ' The terms before index k form the prefix and the terms after it form the
                        ' suffix. Example: for terms +a, +b, +c and k=1, the prefix is +a and the
                        ' suffix is +c.
                        retObj.startPoly = String.Join("", CType(terms.GetRange(0, k).ToArray(GetType(String)), String()))
                        retObj.endPoly = String.Join("", CType(terms.GetRange(k + 1, terms.Count - k - 1).ToArray(GetType(String)), String()))
                        retObj.merge(termSteps)
                        ' The converted term replaces the original in the list, so the steps for
                        ' later terms show the earlier conversions already in place.
                        terms(k) = New MathString(termSteps.last).addplus
                    End If
                End If
            Next
            retObj.startPoly = ""
            retObj.endPoly = ""
            Return retObj
        End If
        ' simplify may replace cRootTxt, so beforeRoot, afterRoot and hasRoot below describe the
        ' simplified expression.
        retObj.merge(simplify)
        retObj.startPoly = cRootTxt.beforeRoot
        retObj.endPoly = cRootTxt.afterRoot
        ' For index 3 and radicand x the exponent form is (x)^1/3^. A radical that simplify took
        ' out completely (the root of 4 is 2) has nothing left to convert.
        If cRootTxt.hasRoot Then
        Dim newExp As String = "(" & cRootTxt.insideRootParen & ")^1/" & cRootTxt.index & "^"
        retObj.add(newExp, "Convert the radical to the fractional exponent equivalent." & _
            "  The denominator of the the fractional exponent is the index of the radical.", 2)
        End If
        Return retObj
    End Function

    ''' <summary>
    ''' Simplifies or factors the radicand while startPoly and endPoly keep the radical and its
    ''' coefficient around each step. A multi-term radicand, or a complex radicand that is not
    ''' factored, is factored first when it has a variable and no radical. Otherwise it is
    ''' simplified and then factored. A single-term radicand is simplified only when it has a
    ''' fraction, an imaginary part, a zero value, a percent or a factorial.
    ''' </summary>
    Function simplifyInside() As StepHolder
        Dim retObj As New StepHolder
        Dim insideStr As String = cRootTxt.insideRootParen
        Dim currStep As New StepHolder
        retObj.startPoly = cRootTxt.beforeRoot & "~;" & cRootTxt.index & ";" & cRootTxt.insideRootOpenParen
        retObj.endPoly = cRootTxt.insideRootCloseParen & "~" & cRootTxt.afterRoot

        ' With no variable in the radicand, _noMultiply is cleared for this instance. The change
        ' lasts, so the fraction handling in simplify can then run.
        If Not cRootTxt.insideRoot.hasVariable Then _noMultiply = False
        Dim polyoper As New PolyOper(insideStr, probInfo, _noMultiply, True)
        Dim insidePoly As New PolyStr(insideStr)

        If (insidePoly.isComplex And Not New ComplexFactorStr(insideStr).isFactored(insidePoly.hasFraction)) Or _
        insidePoly.numberOfTerms > 1 Then
            'simplify inside then factor inside
            If Not insidePoly.hasRoot AndAlso insidePoly.hasVariable Then
                currStep = polyoper.factor
            End If
            ' Reached when factoring was not tried or gave no result.
            If currStep.last = "" Then
                currStep = polyoper.simplify
                If currStep.last <> "" Then
                    Dim lastSimp As StepHolder = currStep
                    ' The simplified radicand is factored again. The two steps are kept only if
                    ' the outcome is not equivalent to the original radicand, so a round trip back
                    ' to the starting form adds no steps.
                    Dim newStep As StepHolder = New PolyOper(currStep.last, probInfo, False, False, False, False, False, False, False, False, True, True).factor
                    If Not New PolyStr(newStep.last).isEquivalentTo(New PolyStr(insideStr)) Then
                        retObj.merge(currStep)
                        retObj.merge(newStep)
                    End If

                End If

            Else
                'if the factored inside root has more open parens than the simplified inside root,
                'use it as the next step inside the root
                If New PolyStr(currStep.last).initStr.charCount("(") > cRootTxt.insideRoot.initStr.charCount("(") Then
                    Dim [cStr] As New ComplexFactorStr(currStep.last)
                    Dim proceed As Boolean = True
                    ' A factored form that is just -1 times one factor to the first power is not
                    ' used, because it only moves the sign.
                    If [cStr].frontTerm.isNegOne AndAlso [cStr].factorCount = 1 AndAlso Not [cStr].getFactor(0).power.isNotOne Then
                        proceed = False
                    End If
                    ' The factored form is kept only if it has no imaginary part and a nested
                    ' simplify of the radical over it yields a step. Only the factoring step is
                    ' merged, not the nested steps.
                    If proceed AndAlso Not [cStr].hasImag Then
                        Dim isRoot As String = "~;" & cRootTxt.index & ";(" & currStep.last & ")~"
                        Dim rootStep As StepHolder = New RootExprOper(isRoot, probInfo).simplify
                        If rootStep.last <> "" Then


                            retObj.merge(currStep)
                        End If
                    End If
                Else
                    retObj.merge(currStep)
                End If
            End If
        ElseIf insidePoly.numberOfTerms = 1 And (insidePoly.hasFraction Or insidePoly.hasImag _
                Or insidePoly.getExpr(0).numerator.value.isZero Or insidePoly.hasPercent Or insidePoly.hasFactorial) Then
            retObj.merge(polyoper.simplify)
        End If
        ' cRootTxt is reparsed so that pullOutPerfectRoot and later steps see the new radicand.
        If retObj.last <> "" Then
            cRootTxt = New RootExprStr(retObj.last)
        End If
        Return retObj
    End Function
    ''' <summary>
    ''' var is not used; a limit gets the same simplification as any other call.
    ''' </summary>
    Public Function simplifyForLimit(ByVal var As String) As StepHolder Implements IOperations.simplifyForLimit
        Dim retObj As New StepHolder
        retObj.merge(simplify)
        Return retObj
    End Function
    ''' <summary>
    ''' For a single-term fractional radicand outside calculus problems, rewrites the root of a/b as
    ''' root(a)/root(b). It then simplifies the numerator and denominator separately and reparses
    ''' cRootTxt from the combined result.
    ''' </summary>
    Public Function splitRootFraction() As StepHolder
        Dim retObj As New StepHolder
        Dim fraction As New PolyStr
        If cRootTxt.insideRoot.numberOfTerms = 1 And Not probInfo.pName.isCalculus Then

            Dim insideFrac As ExprStr = New ExprStr(cRootTxt.insideRootParen)
            If insideFrac.isFraction Then
                Dim numOpenParen As String = cRootTxt.insideRootOpenParen
                Dim numCloseParen As String = cRootTxt.insideRootCloseParen
                ' Parentheses are removed from the numerator when ComplexPolyOper yields a step;
                ' otherwise the numerator text is used as it is. The denominator gets the same
                ' treatment below.
                Dim temp As StepHolder = New ComplexPolyOper(insideFrac.numerator.str, probInfo).removeParen
                Dim numStr As String
                If temp.last <> "" Then
                    numStr = temp.last
                Else
                    numStr = insideFrac.numerator.str
                End If
                Dim rootStart As String = cRootTxt.beforeRoot
                ' A numerator equal to one gets no radical, so only beforeRoot remains as the new
                ' numerator.
                If Not New ExprStr(numStr).isOne Then
                    rootStart = rootStart & "~;" & cRootTxt.index & ";" & numOpenParen & numStr & numCloseParen & "~"
                End If
                temp = New ComplexPolyOper(insideFrac.denominator.str, probInfo).removeParen
                Dim denStr As String
                If temp.last <> "" Then
                    denStr = temp.last
                Else
                    denStr = insideFrac.denominator.str
                End If
                ' The new denominator starts with the front term of the whole expression's
                ' denominator, with its operator removed, followed by the radical of the
                ' radicand's denominator. Both radicals reuse the radicand's own parenthesis
                ' types.
                Dim rootEnd As String = New ComplexExprStr(cRootTxt.str).denominator.frontTerm.removeFrontOper & "~;" & cRootTxt.index & ";" & numOpenParen & denStr & numCloseParen & "~"
                ' An empty or bare + numerator becomes +1. Example: the square root of 1/4 yields
                ' +1 over ~;2;(4)~ rather than a fraction with no numerator.
                If rootStart = "+" Then rootStart = "+1"
                If rootStart = "" Then rootStart = "+1"
                Dim eq As String = rootStart & "/" & rootEnd
                retObj.add(eq, "Split the fraction inside the radical into a separate radical expression in the numerator and the denominator.  A fraction of roots is equivalent to a root of the fraction.", 1)
                Dim numSimp As ComplexPolyOper = New ComplexPolyOper(rootStart, probInfo)
                numSimp.noParen = True
                Dim denSimp As ComplexPolyOper = New ComplexPolyOper(rootEnd, probInfo)
                denSimp.noParen = True
                ' Both halves are simplified with noParen set, before either result is merged.
                Dim currStep As StepHolder = numSimp.simplify
                Dim currStep2 As StepHolder = denSimp.simplify
                ' The numerator's steps are shown over the unsimplified denominator. The
                ' denominator's steps are then shown under the finished numerator, and eq tracks
                ' the combined text for the reparse.
                If currStep.last <> "" Then
                    eq = currStep.last
                    retObj.startPoly = ""
                    retObj.endPoly = "/" & rootEnd
                    retObj.merge(currStep)
                Else
                    eq = rootStart
                End If
                If currStep2.last <> "" Then
                    retObj.startPoly = eq & "/"
                    retObj.endPoly = ""
                    currStep2.removeFrontOper()
                    retObj.merge(currStep2)
                    eq = eq & "/" & currStep2.last
                Else
                    eq = eq & "/" & rootEnd
                End If


                cRootTxt = New RootExprStr(eq)
            End If


        End If

        Return retObj
    End Function
    ''' <summary>
    ''' Multiplies a fraction with a radical denominator by a radical over itself, so that the
    ''' denominator becomes rational. This is skipped in calculus problems. The numerator radicand
    ''' is factored, the new denominator is simplified, and cRootTxt is reparsed only when the
    ''' factoring produces a step.
    ''' </summary>
    Public Function rationalize() As StepHolder
        Dim retObj As New StepHolder
        Dim newEq As String
        Dim opStr As String
        Dim oldNumerator, oldDenominator, newDenominator As String
        Dim newFactor As String
        Dim factoredStep As New StepHolder
        ' These two hold the radicand's opening and closing parenthesis strings, which wrap every
        ' radicand built below.
        oldNumerator = cRootTxt.insideRootOpenParen
        oldDenominator = cRootTxt.insideRootCloseParen
        If cRootTxt.denominator.hasRoot And Not probInfo.pName.isCalculus Then
            ' Index 2 needs no exponent, because root(b) times root(b) is b. Index n needs the
            ' denominator radicand raised to n-1. Example: a cube root of x in the denominator is
            ' multiplied by ~;3;(x^2^)~ over itself.
            If cRootTxt.index = 2 Then
                opStr = ""
            Else
                opStr = "^" & cRootTxt.index - 1 & "^"
            End If
            Dim oldCStr As New ComplexExprStr(cRootTxt.str)
            newDenominator = cRootTxt.denominator.insideRootParen
            Dim newFactTemp As String = "~;" & cRootTxt.index & ";" & oldNumerator & newDenominator & oldDenominator & opStr & "~"
            newEq = cRootTxt.str & "*" & newFactTemp & "/" & newFactTemp
            retObj.add(newEq, "To rationalize the denominator of a fraction, rewrite the fraction so that the new fraction has the same value as the original and has a rational denominator.  The factor to multiply by should be an expression that will eliminate the radical in the denominator.  In this case, the expression that will eliminate the radical in the denominator is #" & newFactTemp & "/" & newFactTemp & "#.", 1, "", "Rationalizing_the_Denominator.htm")
            Dim newDenStrTemp As String
            ' The new denominator is the old front coefficient times the denominator radicand.
            ' Example: 2 times the root of 5 becomes (2*5). When only one of the two is present,
            ' that one is used.
            If newDenominator <> "" And oldCStr.denominator.frontTerm.str <> "" Then
                newDenStrTemp = "(" & oldCStr.denominator.frontTerm.str & "*" & newDenominator & ")"
            ElseIf newDenominator <> "" Then
                newDenStrTemp = newDenominator
            ElseIf oldCStr.denominator.frontTerm.str <> "" Then
                newDenStrTemp = oldCStr.denominator.str
            End If
            ' A multi-term denominator is parenthesised so that it divides as a whole.
            If New PolyStr(newDenStrTemp).numberOfTerms > 1 Then newDenStrTemp = "(" & newDenStrTemp & ")"
            newEq = "+" & oldNumerator & cRootTxt.numerator.str & "*~;" & cRootTxt.index & ";" & oldNumerator & newDenominator & oldDenominator & opStr & "~" & oldDenominator & "/" & newDenStrTemp
            retObj.add(newEq, "Multiply the original expression by a factor of #1# (#" & newFactTemp & "/" & newFactTemp & "#) to eliminate the radical from the denominator.", 2)
            ' The product under the new numerator radical is the existing numerator radicand times
            ' the multiplier radicand. When the numerator has no radicand, or it is one, the
            ' multiplier radicand alone is used.
            If Not New ExprStr(cRootTxt.numerator.insideRootStr).isOne And cRootTxt.numerator.insideRootStr <> "" Then
                newEq = cRootTxt.numerator.insideRootStr & "*" & oldNumerator & newDenominator & oldDenominator & opStr
            Else
                newEq = "+" & oldNumerator & oldNumerator & newDenominator & oldDenominator & opStr & oldDenominator
            End If

            ' Without a factored step no rationalized result is written, and cRootTxt keeps its
            ' previous value.
            factoredStep = New PolyOper(newEq, probInfo, True, False, False, False, False, False, False, False, True).factor
            Dim newDenSimpStep As New StepHolder
            If (New ExprStr(newDenStrTemp)).hasParen Then
                newDenSimpStep.startPoly = "("
                newDenSimpStep.endPoly = ")"
            End If
            newDenSimpStep.merge(New PolyOper(newDenStrTemp, probInfo, True, False, False, False, False, False, False, False, True).simplify)

            If factoredStep.last <> "" Then
                ' A coefficient of one is dropped, so the prefix opens the numerator radical with
                ' a bare +.
                If New ExprStr(cRootTxt.numerator.beforeRoot).isOne Then
                    retObj.startPoly = "+~;" & cRootTxt.index & ";" & oldNumerator
                Else
                    retObj.startPoly = cRootTxt.numerator.beforeRoot & "~;" & cRootTxt.index & ";" & oldNumerator
                End If
                retObj.endPoly = oldDenominator & "~/" & newDenStrTemp
                ' Both sub-simplifications are moved to detail level 3. The final step is then
                ' relabelled for level 2 and adjusted for level 1.
                factoredStep.changeDetailLevel(3)
                retObj.merge(factoredStep)
                Dim dividedStep As New ComplexExprStr(retObj.last)
                retObj.startPoly = dividedStep.numerator.str & "/"
                retObj.endPoly = ""
                newDenSimpStep.changeDetailLevel(3)
                retObj.merge(newDenSimpStep)
                cRootTxt = New RootExprStr(retObj.last)
                retObj.changeDetailLevelLastStep(2, "Simplify the rationalized fraction.")
                retObj.changeDetailLevelLastStep(1, False)
            End If

        End If
        Return retObj
    End Function
    ''' <summary>
    ''' For a single-term radicand, pulls perfect powers out through factorRootNum. StepReplacer
    ''' swaps subexpressions out first, and they are restored afterwards. When the radical already
    ''' had a coefficient, the result is shown multiplied by it, and the product of the old
    ''' coefficient and the pulled-out term is then simplified. cRootTxt is reparsed at the end.
    ''' </summary>
    Private Function pullOutPerfectRoot() As StepHolder
        Dim retObj As New StepHolder
        Dim newBeforeRoot, replacementEq As String
        Dim fixedEq As StepHolder = New StepHolder
        Dim removedFrontOper As Boolean
        retObj.startPoly = cRootTxt.beforeRoot
        ' With a radical in the denominator, the steps are wrapped in parentheses after beforeRoot
        ' and newBeforeRoot stays unset. The coefficient-merging branches below test newBeforeRoot
        ' and are therefore skipped.
        If cRootTxt.denominator.hasRoot Then
            retObj.startPoly = retObj.startPoly & "("
            retObj.endPoly = ")"
        Else
            newBeforeRoot = cRootTxt.beforeRoot
        End If
        retObj.endPoly = retObj.endPoly & cRootTxt.afterRoot

        If cRootTxt.insideRoot.numberOfTerms = 1 Then
            Dim stepRep As New StepReplacer
            Dim inOutString As String = stepRep.replaceOutExpr(cRootTxt.insideRoot)
            Dim replacerCStr As ComplexExprStr = New ComplexExprStr(inOutString)

            fixedEq.merge(factorRootNum(replacerCStr, cRootTxt.index))

            For Each d As String In stepRep.used
                fixedEq.replaceVarWithValue(d, stepRep.item(d), "")
            Next

            If fixedEq.last <> "" Then

                Dim ft As TermStr = New ComplexFactorStr(fixedEq.last).frontTerm
                ' The coefficient is merged only when it is a real term, not empty, "+" or "*",
                ' and the pulled-out front term is not empty (a zero one gives the product -2*0).
                If ft.str <> "" AndAlso retObj.startPoly <> "" AndAlso retObj.startPoly <> "+" AndAlso retObj.startPoly <> "*" Then

                    If newBeforeRoot <> "" Then
                        ' A bare - coefficient is treated as -1. For -1 with a positive pulled-out
                        ' term, the term's own + is removed and the - prefix supplies the sign.
                        ' Any other coefficient is shown as +(coefficient*…).
                        If retObj.startPoly = "-" Then
                            retObj.startPoly = "-1"
                        End If
                        If retObj.startPoly = "-1" And ft.oper = "+" Then
                            retObj.startPoly = "-"
                            retObj.endPoly = retObj.endPoly & ""
                            fixedEq.removeFrontOper()
                            removedFrontOper = True
                        Else
                            retObj.startPoly = "+(" & retObj.startPoly & "*"
                            retObj.endPoly = retObj.endPoly & ")"
                        End If
                    End If
                ElseIf (ft.isNegative Or retObj.startPoly = "-") Then
                    retObj.startPoly = retObj.startPoly & "("
                    retObj.endPoly = retObj.endPoly & ")"
                End If
                retObj.merge(fixedEq)
                ' After pulling out, the old coefficient is multiplied by the pulled-out term; for
                ' 2 times the root of 18, the product 2*3 is simplified to 6 (and 2*0 to 0).
                If Not New ExprStr(newBeforeRoot).isOne AndAlso ft.str <> "" AndAlso Not ft.isOne AndAlso retObj.startPoly <> "" AndAlso newBeforeRoot <> "" AndAlso Not removedFrontOper Then
                    ' The suffix keeps the rest of the new expression: the remaining numerator
                    ' factors, afterRoot and any denominator. The product in front is then
                    ' simplified in place.
                    Dim testStep As New ComplexExprStr(fixedEq.last)
                    retObj.endPoly = testStep.numerator.getRemainingFactors & cRootTxt.afterRoot

                    If testStep.isFraction Then
                        retObj.endPoly = retObj.endPoly & "/" & testStep.denominator.str
                    End If
                    ' The product is wrapped in parentheses, and a bare - coefficient is written
                    ' as -1* so that the product stays a valid multiplication.
                    replacementEq = "(" & newBeforeRoot & "*" & ft.initStr.replaceFrontPlus & ")"
                    replacementEq = replacementEq.Replace("-*", "-1*")
                    retObj.startPoly = ""

                    fixedEq = New PolyOper(replacementEq, probInfo, True).simplify
                    retObj.merge(fixedEq)

                End If
            End If
        End If

        If retObj.last <> "" Then
            cRootTxt = New RootExprStr(retObj.last)
        End If
        Return retObj
    End Function
    Public Function checkConvergent(ByVal var As String, ByVal start As String, ByVal lim As String) As StepHolder Implements IOperations.checkConvergent
        Dim retObj As New StepHolder
        Return retObj
    End Function
    ''' <summary>
    ''' Builds the pull-out steps for one radicand given as a ComplexExprStr. The front number is
    ''' rooted by RootTermOper. Each factor whose whole-number exponent is at least the index sends
    ''' exponent div index copies outside and leaves the remainder inside. A fractional radicand's
    ''' denominator front term is rooted the same way and trails the result after a slash. Each
    ''' factor adds a level-3 step once something has been pulled out, and the combined form is
    ''' added as a level-1 step at the end.
    ''' </summary>
    Public Function factorRootNum(ByVal complexExpr As ComplexExprStr, ByVal index As Double) As StepHolder
        Dim retObj As New StepHolder
        Dim retFront As String
        Dim fullRootStr As String

        Dim factoredStep, divStep As StepHolder
        Dim outSideFrontStr As String = ""
        Dim outNumFractString As String = ""
        Dim outSideStr As String
        Dim nStr As ComplexFactorStr = complexExpr.numerator

        factoredStep = New StepHolder
        divStep = New StepHolder
        Dim insideFrontStr As String
        Dim pulledOutStr As String
        Dim previousCloseParen As String
        Dim resultStr As String
        ' The front term is rooted when it is not one, or when there are no factors and no
        ' fraction, which is the case of a plain number radicand.
        If Not nStr.frontTerm.isOne Or (nStr.factorCount = 0 And Not complexExpr.isFraction) Then
            fullRootStr = "~;" & index & ";(" & nStr.frontTerm.str & ")~"
            factoredStep = New RootTermOper(fullRootStr, probInfo, cRootTxt.insideRoot.hasVariable, cRootTxt.initStr.hasDecimal).simplify
            insideFrontStr = New RootExprStr(factoredStep.last).insideRootParen
            ' Whatever RootTermOper leaves under the radical stays inside. If RootTermOper
            ' produced no step, the original front term stays inside.
            If Not New TermStr(insideFrontStr).isOne Then
                outSideFrontStr = insideFrontStr
            ElseIf factoredStep.last = "" Then
                outSideFrontStr = nStr.frontTerm.str
            End If
            ' The coefficient of RootTermOper's result is the part pulled out of the front number.
            ' It also serves as the first pulledOutStr.
            retFront = New RootExprStr(factoredStep.last).beforeRoot
            pulledOutStr = retFront


        End If

        If complexExpr.isFraction Then
            fullRootStr = "~;" & index & ";(" & complexExpr.denominator.frontTerm.str & ")~"
            divStep = New RootTermOper(fullRootStr, probInfo, cRootTxt.insideRoot.hasVariable, cRootTxt.initStr.hasDecimal).simplify
            insideFrontStr = New RootExprStr(divStep.last).insideRootParen
            If divStep.last <> "" Then
                ' previousCloseParen holds a slash and the rooted denominator front term, which is
                ' placed after the radical. outSideStr holds what stays under the radical in the
                ' denominator, together with any other denominator factors.
                previousCloseParen = "/" & New ComplexFactorStr(divStep.last).frontTerm.removeFrontOper
                If complexExpr.denominator.factorCount > 0 Then
                    outSideStr = "/" & insideFrontStr & complexExpr.denominator.getRemainingFactors
                ElseIf insideFrontStr <> "" Then
                    outSideStr = "/" & insideFrontStr
                End If
            Else
                ' When the denominator front term gives no step, the whole denominator stays under
                ' the radical.
                previousCloseParen = ""
                outSideStr = "/" & complexExpr.denominator.str
            End If

        End If
        For Each fact As FactorStr In nStr.getFactors
            ' Factors with complex or fractional exponents are not pulled out; they stay in
            ' outSideFrontStr.
            If Not (fact.power.isComplex Or fact.power.hasFracExp) Then
                Dim openParen As String = fact.getOpenParenType
                Dim closeParen As String = fact.getCloseParenType
                ' Example: with index 2, x^5^ gives tempNum 2 and remainder 1, so x^2^ goes
                ' outside and x^1^ stays inside. x^2^ pulls out a plain x and leaves nothing
                ' behind.
                If fact.power.str >= index Then
                    Dim tempNum As Double = Int(fact.power.str / index)
                    Dim tempRemainder As Double = fact.power.str - tempNum * index
                    ' A zero remainder converts to False, so a factor that divides evenly leaves
                    ' nothing under the radical.
                    If tempRemainder Then

                        outSideFrontStr &= openParen & fact.insideParen.str & closeParen & "^" & tempRemainder & "^"
                    End If
                    If tempNum <> 1 Then
                        pulledOutStr = openParen & fact.insideParen.str & closeParen & "^" & tempNum & "^"
                    Else : pulledOutStr = openParen & fact.insideParen.str & closeParen
                    End If

                    ' retFront accumulates across factors, so each step shows everything that has
                    ' been pulled out so far.
                    retFront &= pulledOutStr
                Else
                    outSideFrontStr &= fact.str
                End If
            Else
                outSideFrontStr &= fact.str
            End If
            ' A per-factor step is written only once something has been pulled out, either by this
            ' factor or by an earlier one.
            If retFront <> "" Then
                Dim interactType As String
                ' Gives the index its word in the message: square, cube, or a number with th such
                ' as 4th.
                If index = 2 Then
                    interactType = "square"
                ElseIf index = 3 Then
                    interactType = "cube"
                Else : interactType = index & "th"
                End If
                Dim pullRootStr As String = "Pull all perfect " & interactType & " roots out from under the radical.  In this case, remove the #" & pulledOutStr & "# because it is a perfect root."
                Dim loopTutLink As String = "Simplifying_Radical_Expressions.htm"
                Dim newFrontRootStr As String
                If outSideFrontStr = "" Then
                    retObj.add(retFront & previousCloseParen, pullRootStr, 3, "", loopTutLink)

                Else
                    ' The radical body is made of the unrooted front part, the other factors from
                    ' getRemainingFactors(fact), and the denominator remainder. A body that
                    ' already starts and ends with a parenthesis is not wrapped again.
                    newFrontRootStr = outNumFractString & outSideFrontStr & nStr.getRemainingFactors(fact) & outSideStr
                    If newFrontRootStr.StartsWith("(") And newFrontRootStr.EndsWith(")") Then
                        newFrontRootStr = retFront & "~;" & index & ";" & outNumFractString & outSideFrontStr & nStr.getRemainingFactors(fact) & outSideStr & "~" & previousCloseParen
                    Else
                        newFrontRootStr = retFront & "~;" & index & ";(" & outNumFractString & outSideFrontStr & nStr.getRemainingFactors(fact) & outSideStr & ")~" & previousCloseParen
                    End If

                    retObj.add(newFrontRootStr, pullRootStr, 3, "", loopTutLink)

                End If
            End If

        Next

        outSideFrontStr &= outSideStr
        retObj.endPoly = ""
        ' A radical left holding only a denominator gets the numerator 1. Example: /(4) becomes
        ' 1/(4).
        If outNumFractString = "" And Not outSideStr = "" And (outSideFrontStr = "" Or Left(outSideFrontStr, 1) = "/") Then
            outNumFractString = "1"
        End If

        ' If nothing is left inside, the result is just the pulled-out part followed by the rooted
        ' denominator.
        If outSideFrontStr <> "" Then resultStr = retFront & "~;" & index & ";(" & outNumFractString & outSideFrontStr & ")~" & previousCloseParen Else resultStr = retFront & previousCloseParen

        If retFront <> "" Then
            ' Doubled parentheses that come from wrapping an already parenthesised body are
            ' collapsed to a single pair.
            If InStr(resultStr, ";((") > 0 And InStr(resultStr, "))~") > 0 Then
                resultStr = resultStr.Replace(";((", ";(")
                resultStr = resultStr.Replace("))~", ")~")
            End If
            Dim pullRootStr As String
            Dim tutLink As String = "Simplifying_Radical_Expressions.htm"
            ' A decimal coefficient is described as taking the root of the front number, not as
            ' pulling out a perfect power.
            If New ExprStr(retFront).numerator.value.isDecimal Then
                pullRootStr = "Take the " & cRootTxt.indexName & " root of #" & nStr.frontTerm.str & "# to get #" & retFront & "#."
            Else

                Dim indexName As String
                indexName = cRootTxt.indexName
                pullRootStr = "Pull all perfect #" & indexName & "# roots out from under the radical.  In this case, remove the #" & pulledOutStr & "# because it is a perfect " & indexName & "."

            End If
            ' The final step carries the same tutorial link at detail levels 2 and 3.
            retObj.add(New MathString(resultStr).addplus, pullRootStr, 1, "", tutLink)
            retObj.setTutorialLastStep(2, tutLink)
            retObj.setTutorialLastStep(3, tutLink)
        End If
        Return retObj
    End Function
    ''' <summary>
    ''' Parses initStr into cRootTxt and also stores the raw text as its initStr, so later methods
    ''' can reparse the full original input. The flags and probInfo are kept for the nested
    ''' operations.
    ''' </summary>
    Sub New(ByVal initStr As String, ByVal pInfo As ProblemInfo, Optional ByVal noRational As Boolean = False, Optional ByVal noMultiply As Boolean = False, Optional ByVal forceReduce As Boolean = False)
        cRootTxt = New RootExprStr(initStr)
        cRootTxt.initStr.str = initStr
        _noRational = noRational
        _noMultiply = noMultiply
        _forceReduce = forceReduce
        Me.probInfo = pInfo

    End Sub
    ''' <summary>
    ''' Chooses an integration method by the form of the radical. A radicand that is exactly var is
    ''' rewritten as a power. A single-term radicand is converted to a fractional exponent, or
    ''' handled by substitution when it has trig but no variable. A multi-term radicand tries
    ''' u-substitution, then trigonometric substitution, then rationalizeNumerator or integration by
    ''' parts. An expression free of var becomes itself times var.
    ''' </summary>
    Public Function integrate(ByVal var As String, ByVal intStr As IntegralStr, ByVal noBar As Boolean) As StepHolder Implements IOperations.integrate
        Dim retObj As New StepHolder
        If cRootTxt.hasVariable(var) Then
            If New ExprStr(cRootTxt.insideRootParen).initStr.replaceFrontPlus = var Then
                Dim strBeforeX As String = cRootTxt.insideRoot.initStr.replaceFrontPlus
                Dim subEq As String
                If cRootTxt.numerator.hasRoot Then
                    ' Example: 3 times the square root of x becomes 3x^+1/2^ plus afterRoot. A
                    ' radical in the denominator keeps beforeRoot, ending in its slash, before
                    ' x^1/index^.
                    subEq = cRootTxt.beforeRoot & strBeforeX & "^+1/" & cRootTxt.index & "^"
                    subEq = subEq & cRootTxt.afterRoot
                ElseIf cRootTxt.denominator.hasRoot Then
                    subEq = cRootTxt.beforeRoot
                    subEq = subEq & New ExprStr(strBeforeX).initStr.replaceFrontPlus & "^1/" & cRootTxt.index & "^" & cRootTxt.afterRoot
                End If
                ' Concatenating an operator-led beforeRoot with an operator-led radicand can leave
                ' ++, which is collapsed.
                retObj.merge(New PolyOper(subEq.Replace("++", "+"), probInfo).integrate(var, intStr, noBar))
                Return retObj
            End If
            If cRootTxt.insideRoot.numberOfTerms = 1 Then
                If cRootTxt.insideRoot.hasTrig AndAlso Not cRootTxt.insideRoot.hasVariable Then
                    ' The radicand is used as the substitution variable. If the substitution
                    ' fails, this branch returns no steps.
                    Dim subStep As StepHolder = subRule(New ComplexExprStr(cRootTxt.str), var, cRootTxt.insideRootParen, intStr, noBar)
                    If Not subStep.cantUseSub Then
                        retObj.merge(subStep)
                        Return retObj
                    End If
                Else
                    Dim tempStep As New StepHolder
                    Dim newIntForm As String = cRootTxt.beforeRoot & "(" & cRootTxt.insideRootStr & ")^1/" & cRootTxt.index & "^" & cRootTxt.afterRoot
                    ' The fractional exponent is expanded and its steps are relabelled before
                    ' PolyOper integrates the result.
                    tempStep.merge(New ComplexExprOper(newIntForm, probInfo).expandExp)
                    tempStep.changeToHighSetMedLow("Convert the radical to the fractional exponent equivalent.")
                    newIntForm = tempStep.last
                    retObj.updateIntegralSteps(intStr)
                    retObj.merge(New PolyOper(newIntForm, probInfo, , , , , , , , , True, , , True).integrate(var, intStr, noBar))

                End If
            Else

                Dim subStep As StepHolder = subRule(New ComplexExprStr(cRootTxt.str), var, cRootTxt.insideRootParen, intStr, noBar)
                ' The substitution result is accepted only when, with PLUSC removed, it mentions
                ' exactly one variable.
                If Not subStep.cantUseSub AndAlso New ExprStr(subStep.last.Replace("PLUSC", "")).varList.Count <= 1 AndAlso Not New ExprStr(subStep.last.Replace("PLUSC", "")).varList.Count = 0 Then
                    retObj.merge(subStep)
                    Dim insideStr As String = "(" & cRootTxt.insideRootParen & ")"
                    Dim nextIntForm As String = cRootTxt.beforeRoot & insideStr & "^+1/" & cRootTxt.index & "^" & cRootTxt.afterRoot
                Else
                    ' Trig substitution and then rationalizeNumerator or integration by parts are
                    ' used, unless the radical is in the denominator under a trig numerator.
                    If Not cRootTxt.denominator.hasRoot Or Not cRootTxt.numerator.hasTrig Then

                        retObj.merge(checkComplexRootMethods(var, intStr, noBar))

                        If retObj.last = "" Then
                            If cRootTxt.insideRoot.hasTrig And Not cRootTxt.isFraction Then
                                retObj.merge(rationalizeNumerator)
                            Else
                                retObj.merge(intByParts(cRootTxt.beforeRoot, cRootTxt.rootStr, var, intStr, cRootTxt.str))
                            End If

                        End If
                    Else

                        Dim num As ComplexExprStr = New ComplexExprStr(cRootTxt.str)
                        ' A trig numerator with a power other than one uses its trig function as
                        ' u; otherwise the numerator text is used as u. A numerator with a single
                        ' factor uses that factor's inside.
                        If num.numerator.hasTrigFactor Then
                            'Check if numerator is a trig function or a root that contains a trig function
                            Dim trigFact As New TrigTermStr(num.numerator.str)
                            If trigFact.power.isNotOne Then

                                subStep = subRule(num, var, "@" & trigFact.typeAndInside & "&", intStr, noBar)
                            Else
                                subStep = subRule(num, var, cRootTxt.numerator.str, intStr, noBar)

                            End If
                        ElseIf num.numerator.factorCount = 1 Then
                            subStep = subRule(num, var, num.numerator.getFactor(0).insideParen.str, intStr, noBar)
                        End If
                        If Not subStep.cantUseSub Then

                            retObj.merge(subStep)
                            Return retObj
                        End If

                    End If
                    ' Reached when the denominator substitution failed; the same fallback chain as
                    ' above applies.
                    If retObj.last = "" Then
                        If cRootTxt.insideRoot.hasTrig And Not cRootTxt.isFraction Then
                            retObj.merge(rationalizeNumerator)
                        Else
                            retObj.merge(intByParts(cRootTxt.beforeRoot, cRootTxt.rootStr, var, intStr, cRootTxt.str))
                        End If
                    End If
                End If

            End If
        Else  'If variable is not in expression

            ' The leading operator moves in front of var, and the rest of the expression
            ' multiplies it before the simplify.
            Dim newEq As String = cRootTxt.oper & var & "*" & cRootTxt.removeFrontOper
            retObj.add(newEq, "The integral of a constant with respect to #" & var & "# is the constant times #" & var & "#.", 2)
            retObj.merge(New PolyOper(newEq, probInfo).simplify)

        End If

        Return retObj
    End Function
    Function rationalizeNumerator() As StepHolder
        Dim retObj As New StepHolder
        Return retObj
    End Function
    ''' <summary>
    ''' Performs trigonometric substitution on a real radicand with two terms; any other radicand
    ''' returns no steps. The term that holds var must have a power other than one. The other term's
    ''' square root becomes sqTerm, and the square root of var's coefficient becomes constant. Signs
    ''' choose the substitution: sec when the term with var comes first and the other term is
    ''' negative, sin when var is in the second, negative term, and tan otherwise. Var with a power
    ''' of one, or var in neither term, goes to back-substitution.
    ''' </summary>
    Function checkComplexRootMethods(ByVal [var] As String, ByVal intStr As IntegralStr, ByVal noBar As Boolean) As StepHolder
        Dim retObj As New StepHolder
        Dim insideComplex As PolyStr
        insideComplex = New PolyStr(cRootTxt.insideRootParen)
        If Not insideComplex.isComplex Then
            If insideComplex.numberOfTerms = 2 Then
                Dim term1 As ExprStr = New ExprStr(insideComplex.getExpr(0).str)
                Dim term2 As ExprStr = New ExprStr(insideComplex.getExpr(1).str)

                Dim sqTerm As String, constant As String, nonVarTerm As String, vb As String, trigFn As TrigTermStr, leftSub As String, bottomSub As String, inTermRoot As String, outTermRoot As String
                If term1.hasVariable(var) Then
                    If term1.numerator.getPower(var, 1).isNotOne Then
                        ' Example: for x^2^-9, term2 is -9, so sqTerm is the simplified root of 9,
                        ' which is 3, and the substitution is x equal to 3 times sec of the new
                        ' variable.
                        sqTerm = New PolyOper("+(+~;2;(" & term2.abs & ")~)", probInfo).simplify.last
                        constant = New PolyOper("+(+~;2;(" & New ExprStr(term1.getExprExceptVar(var)).abs & ")~)", probInfo).simplify.last
                        'Check second term to find out which trig function to use

                        If term2.isNegative Then
                            trigFn = New TrigTermStr("@sec(" & Chr(7) & ")&")
                            If term2.isOne Then
                                leftSub = var & "=@sec(" & Chr(7) & ")&"
                            Else
                                leftSub = var & "=" & sqTerm & "@sec(" & Chr(7) & ")&"
                            End If
                            ' A coefficient other than one divides the substitution; for 4x^2^,
                            ' constant is 2. nonVarTerm becomes the simplified 2*x, used as a side
                            ' when converting back.
                            If constant <> "" And constant <> "+1" Then
                                leftSub &= "/" & New ExprStr(constant).initStr.replaceFrontPlus
                            End If
                            nonVarTerm = var
                            If constant <> "" And constant <> "+1" Then nonVarTerm = New PolyOper(constant & "*" & var, probInfo).simplify.last
                            ' inTermRoot, bottomSub and nonVarTerm are the sides used to express
                            ' each trig function of the new variable in terms of var. vb is the
                            ' substitution solved for the new variable.
                            inTermRoot = "~;2;(" & cRootTxt.insideRootParen & ")~"
                            outTermRoot = "~(x^+2^-a^2^)~"
                            bottomSub = sqTerm
                            vb = New EquationOper(leftSub, probInfo, Chr(7)).solve.last
                        Else
                            trigFn = New TrigTermStr("@tan(" & Chr(7) & ")&")
                            If term2.isOne Then
                                leftSub = var & "=@tan(" & Chr(7) & ")&"
                            Else
                                leftSub = var & "=" & sqTerm & "@tan(" & Chr(7) & ")&"
                            End If
                            If constant <> "" And constant <> "+1" Then
                                leftSub &= "/" & New ExprStr(constant).initStr.replaceFrontPlus
                            End If
                            nonVarTerm = var
                            If constant <> "" And constant <> "+1" Then nonVarTerm = New PolyOper(constant & "*" & var, probInfo).simplify.last
                            inTermRoot = "~;2;(" & cRootTxt.insideRootParen & ")~"
                            outTermRoot = "~(x^+2^+a^2^)~"
                            bottomSub = sqTerm
                            vb = New EquationOper(leftSub, probInfo, Chr(7)).solve.last
                        End If

                    Else
                        retObj.merge(backSubRoot(var, intStr, noBar))
                        Return retObj
                    End If
                ElseIf term2.hasVariable(var) Then
                    If term2.numerator.getPower(var, 1).isNotOne Then
                        sqTerm = New PolyOper("+(+~;2;(" & term1.abs & ")~)", probInfo).simplify.last
                        constant = New PolyOper("+(+~;2;(" & New ExprStr(term2.getExprExceptVar(var)).abs & ")~)", probInfo).simplify.last
                        If term2.isNegative Then
                            trigFn = New TrigTermStr("@sin(" & Chr(7) & ")&")
                            If term1.isOne Then
                                leftSub = var & "=@sin(" & Chr(7) & ")&"
                            Else
                                leftSub = var & "=" & sqTerm & "@sin(" & Chr(7) & ")&"
                            End If
                            If constant <> "" And constant <> "+1" Then
                                leftSub &= "/" & New ExprStr(constant).initStr.replaceFrontPlus
                            End If
                            nonVarTerm = var
                            If constant <> "" And constant <> "+1" Then nonVarTerm = New PolyOper(constant & "*" & var, probInfo).simplify.last
                            inTermRoot = sqTerm
                            outTermRoot = "~(a^+2^-x^2^)~"
                            bottomSub = "~;2;(" & cRootTxt.insideRootParen & ")~"
                            vb = New EquationOper(leftSub, probInfo, Chr(7)).solve.last
                        Else
                            trigFn = New TrigTermStr("@tan(" & Chr(7) & ")&")
                            If term1.isOne Then
                                leftSub = var & "=@tan(" & Chr(7) & ")&"
                            Else
                                leftSub = var & "=" & sqTerm & "@tan(" & Chr(7) & ")&"
                            End If
                            If constant <> "" And constant <> "+1" Then
                                leftSub &= "/" & New ExprStr(constant).initStr.replaceFrontPlus
                            End If
                            nonVarTerm = var
                            If constant <> "" And constant <> "+1" Then nonVarTerm = New PolyOper(constant & "*" & var, probInfo).simplify.last
                            outTermRoot = "~(a^+2^+x^2^)~"
                            inTermRoot = "~;2;(" & cRootTxt.insideRootParen & ")~"
                            bottomSub = sqTerm
                            vb = New EquationOper(leftSub, probInfo, Chr(7)).solve.last
                        End If

                    Else
                        retObj.merge(backSubRoot(var, intStr, noBar))
                        Return retObj
                    End If
                Else
                    'Back sub
                    retObj.merge(backSubRoot(var, intStr, noBar))
                    Return retObj
                End If

                If leftSub <> "" Then
                    Dim usStr As String = "Since the radical term is of the form #" & outTermRoot & "#, make the substitution #" & leftSub & "#."
                    retObj.add(leftSub, usStr, 2)

                    ' The derivative of the substitution's right side, with respect to the Chr(7)
                    ' variable, gives the factor that replaces d of var.
                    Dim stepDeriv As StepHolder = New PolyOper(New EquationStr(leftSub).rightSide.initStr.replaceFrontPlus, probInfo).derivative(Chr(7), New ImplicitInfo, New ArrayList)
                    Dim jacStr As String = New EquationStr(stepDeriv.last).rightSide.str
                    retObj.startPoly = "d" & var & "="
                    retObj.endPoly = " d" & Chr(7)
                    retObj.add(jacStr, "Find the value of #d" & var & "# by finding the derivative of #" & New EquationStr(leftSub).rightSide.initStr.replaceFrontPlus & "#.", 1)
                    retObj.merge(stepDeriv)
                    retObj.startPoly = ""
                    retObj.endPoly = ""
                    ' The new integrand is the radical evaluated at the substitution, times that
                    ' derivative, integrated over Chr(7).
                    Dim newInt As String = cRootTxt.evaluate(var, New EquationStr(leftSub).rightSide.initStr.replaceFrontPlus) & "*" & jacStr
                    Dim newIntStr As IntegralStr = New IntegralStr
                    newIntStr.var = Chr(7)
                    newIntStr.integrand = New ComplexPolyStr(newInt)
                    Dim substep As New StepHolder
                    substep.add(newInt, "Substitute the values of #x# and #dx# to put the integral in terms #" & Chr(7) & "#.", 2)

                    Dim subCstr As New RootExprStr(newInt)
                    Dim cosSq As StepHolder = New StepHolder
                    Dim temp2 As StepHolder = New PolyOper("(" & sqTerm & ")^+2^", probInfo).simplify
                    ' The step cites the identity and shows the square of sqTerm times cos^2^ as
                    ' the new radicand, inside the radical context of the substituted integrand.
                    cosSq.add(temp2.last & "cos^2^(" & Chr(7) & ")", "Use the identity #cos^2^x=1-sin^2^x# to simplify the expression inside the radical.", 2)
                    substep.startPoly = subCstr.beforeRoot & "~("
                    substep.endPoly = ")~" & subCstr.afterRoot
                    cosSq.changeToHighSetMedLow("Simplify the integrand.")

                    substep.merge(cosSq)

                    ' cRootTxt now holds the substituted integrand, so later code in this instance
                    ' sees the form in the new variable.
                    cRootTxt = New RootExprStr(substep.last)
                    substep.updateIntegralSteps(newIntStr)

                    retObj.merge(substep)
                    retObj.startPoly = ""
                    retObj.endPoly = ""
                    Dim backReplacer As New StepReplacer
                    ' Subexpressions are swapped out for the algebraic simplify and put back
                    ' before the trigonometric simplify.
                    Dim replacedInt As String = backReplacer.replaceOutExpr(New ComplexExprStr(cRootTxt.str))
                    Dim temp As StepHolder = New PolyOper(replacedInt, probInfo, , , , , , True).simplify
                    If temp.last <> "" Then
                        For Each cd As String In backReplacer.used
                            temp.replaceVarWithValue(cd, backReplacer.item(cd), "")
                        Next
                        newInt = temp.last
                        temp = New TrigPolyOper(newInt, probInfo).simplify
                        If temp.last <> "" Then newInt = temp.last

                    End If
                    retObj.add(newIntStr.str(newInt), "Simplify the integrand.", 2)
                    stepDeriv = New IntegralOper(newIntStr.str(newInt), probInfo).evaluate
                    retObj.merge(stepDeriv)
                    Dim subIntegrand As New ComplexPolyStr(stepDeriv.last)
                    ' The trig functions in the result are replaced by names, and each name is
                    ' rewritten in var using the sides. Example: sin becomes nonVarTerm over
                    ' inTermRoot, and tan becomes nonVarTerm over bottomSub.
                    Dim replacer As New StepReplacer(False, False, "", True, False)
                    Dim replacedResult As String = replacer.replaceOutExpr(subIntegrand)
                    Dim newIntegrand As New ComplexPolyStr(replacedResult.Replace("PLUSC", ""))
                    ' An integral evaluated as Unknown gives an empty result, discarding the steps
                    ' gathered so far.
                    If replacedResult = "Unknown" Then Return New StepHolder

                    Dim evalStr As String
                    For Each newd As String In replacer.used

                        Dim tFn As New TrigTermStr(replacer.item(newd))

                        evalStr = ""
                        If tFn.isSin Then
                            evalStr = newIntegrand.evaluate(newd, New PolyOper("((" & nonVarTerm & ")/(" & inTermRoot & "))", probInfo).simplify.last)
                        ElseIf tFn.isCos Then
                            evalStr = newIntegrand.evaluate(newd, New PolyOper("((" & bottomSub & ")/(" & inTermRoot & "))", probInfo).simplify.last)
                        ElseIf tFn.isTan Then
                            evalStr = newIntegrand.evaluate(newd, New PolyOper("((" & nonVarTerm & ")/(" & bottomSub & "))", probInfo).simplify.last)
                        ElseIf tFn.isCot Then
                            evalStr = _
                                    newIntegrand.evaluate(newd, New PolyOper("((" & bottomSub & ")/(" & nonVarTerm & "))", probInfo).simplify.last)
                        ElseIf tFn.isSec Then
                            evalStr = newIntegrand.evaluate(newd, New PolyOper("((" & inTermRoot & ")/(" & bottomSub & "))", probInfo).simplify.last)
                        ElseIf tFn.isCsc Then
                            evalStr = newIntegrand.evaluate(newd, New PolyOper("((" & inTermRoot & ")/(" & nonVarTerm & "))", probInfo).simplify.last)

                        End If
                        If evalStr <> "" Then
                            newIntegrand = New ComplexPolyStr(evalStr)

                        End If
                    Next
                    ' Any Chr(7) still left is replaced by the right side of vb, and the
                    ' expression is simplified. If the simplify gives nothing, the unsimplified
                    ' text is used.
                    retObj.add(vb, "Solve substitution equation for #" & Chr(7) & "# to return the result in terms of #" & var & "#.", 2)
                    Dim backValue As String = New EquationStr(vb).rightSide.str
                    newIntegrand = New ComplexPolyStr(newIntegrand.evaluate(Chr(7), backValue))
                    evalStr = New ComplexPolyOper(newIntegrand.str, probInfo).simplifyExpressions.last
                    If evalStr = "" Then evalStr = newIntegrand.str
                    retObj.add(evalStr, "Replace all occurences of #" & Chr(7) & "# with #" & backValue & "# so that the final result is in terms of #" & var & "#.", 2)

                End If
            End If
        End If
        Return retObj
    End Function
    ''' <summary>
    ''' Delegates to backSub, with the radical ~;index;radicand~ as the expression to substitute.
    ''' </summary>
    Function backSubRoot(ByVal [var] As String, ByVal intStr As IntegralStr, ByVal noBar As Boolean) As StepHolder
        Dim retObj As New StepHolder
        retObj.merge(Me.backSub(New ComplexExprStr(cRootTxt.str), [var], "~;" & cRootTxt.index & ";" & cRootTxt.insideRootStr & "~", intStr, noBar, "", True))
        Return retObj
    End Function

End Class
