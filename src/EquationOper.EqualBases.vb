' Tries a series of equation-solving strategies on the current equation in cEqTxt: sign analysis
' for rational expressions, taking a root, squaring, removing a fractional exponent, equating log
' arguments, and rewriting both sides to a common base. Each checker first tests the shape of
' cEqTxt against the variable var. When the shape does not fit, it returns an empty StepHolder, so
' a caller can try the checkers one after another. Sub-problems go to fresh EquationOper,
' PolyOper, LogExprOper or EquationSystemOper instances, and their steps are merged in. Most paths
' then rebuild cEqTxt from answer.last, so later calls see the rewritten equation.
Partial Public Class EquationOper

    ''' <summary>
    ''' Produces the worked steps for an equation or inequality with the variable in a denominator,
    ''' or with polynomial factors on both sides. Equalities go to rationalSolution. Inequalities
    ''' are reduced to a single factored expression compared with zero, and its critical values are
    ''' passed to findSolutionSet.
    ''' </summary>
    Public Function checkForRationalSolutions() As StepHolder
        Dim sH As StepHolder
        Dim answer As New StepHolder(Nothing)
        Dim tempStr As String = ""
        Dim denomFacNum As New ArrayList
        Dim tempStr2, tempStr3 As String
        Dim denomVarFacNum As New ArrayList
        Dim denomFac As FactorStr
        Dim currentFactorNum As Integer
        ' Kept so that cEqTxt can be restored when the inequality does not collapse to a single
        ' term over zero.
        Dim saveOrig As String = cEqTxt.str
        Dim tempStr4, tempStr5, finalAnswer As String
        Dim rationalTestVals As New ArrayList
        Dim tempRadicands As New ArrayList
        Dim term As TermStr
        Dim tempSolString, srll(0) As String

        ' Applies when both sides carry the variable and are rational or polynomial-factor-only,
        ' or when either side has the variable in a denominator, and never when the variable
        ' appears in an exponent.
        If (((cEqTxt.leftSide.hasVarInDenom Or cEqTxt.leftSide.hasPolyFactorsOnly) And (cEqTxt.rightSide.hasVarInDenom Or cEqTxt.rightSide.hasPolyFactorsOnly) And cEqTxt.leftSide.hasVariable(var) And cEqTxt.rightSide.hasVariable(var)) Or cEqTxt.leftSide.hasVarInDenom(var) Or cEqTxt.rightSide.hasVarInDenom(var)) And Not cEqTxt.hasVarInExp() Then
            If cEqTxt.equal = "=" Then
                ' When the variable occurs once in the left side's initial text, products are
                ' simplified and everything is moved right before rationalSolution runs. Otherwise
                ' rationalSolution gets the equation unchanged.
                If cEqTxt.leftSide.initStr.charCount(var) = 1 Then
                    If cEqTxt.leftSide.initStr.charCount("*") > 0 Then
                        answer.merge(simplifyLeftSide(False, False, False, False))
                    End If
                    If cEqTxt.rightSide.initStr.charCount("*") > 0 Then
                        answer.merge(simplifyRightSide(False, False, False))
                    End If
                    answer.merge(moveToRightSide())
                End If
                answer.merge(rationalSolution())
                Return answer
            End If
            ' Inequality path: after moving everything left, endPoly holds the relation and the
            ' right side, so each simplification step of the left side is shown as a whole
            ' inequality.
            answer.merge(setEqualToZero(False, False))
            answer.endPoly = cEqTxt.equal & cEqTxt.rightSide.str
            sH = New PolyOper(cEqTxt.leftSide.str, probInfo, False, True, False, False, False, False, False, False, True, False, False, False, False).simplify()
            answer.merge(sH)
            ' Only a non-empty last step replaces cEqTxt; an empty result keeps the equation as it
            ' was.
            If answer.last <> "" Then cEqTxt = New EquationStr(answer.last)
            answer.endPoly = ""
            denomFacNum = New ArrayList
            tempRadicands = New ArrayList
            ' Sign analysis needs exactly one factored term compared with zero; any other shape
            ' falls to the restore branch.
            If cEqTxt.leftSide.numberOfTerms = 1 And cEqTxt.rightSide.isZero Then
                answer.endPoly = ""
                Dim cExpr As New ComplexExprStr(cEqTxt.leftSide.str)
                ' A leading minus, or a lone numerator factor whose inner expression is negative,
                ' is removed by dividing by -1. The factors listed below then start positive.
                If cExpr.oper = "-" Or ((cExpr.numerator.factorCount = 1) And cExpr.numerator.getFactor(0).insideParen.getExpr(0).isNegative) Then
                    answer.merge(divideEachTerm(New ComplexExprStr("-1"), "", False, False, False, True))
                    cExpr = New ComplexExprStr(cEqTxt.leftSide.str)
                End If
                ' Every factor becomes an equation "factor=+0,". currentFactorNum starts at 0 and
                ' numbers the factors in listing order. For a numerator factor A and a denominator
                ' factor B, tempStr becomes "A=+0,B=+0," and denomFacNum holds {1}.
                If cExpr.numerator.frontTerm.hasVariable Then
                    tempStr = cExpr.numerator.frontTerm.str & "=+0,"
                    currentFactorNum += 1
                End If
                If cExpr.denominator.frontTerm.hasVariable Then
                    tempStr = tempStr & cExpr.denominator.frontTerm.str & "=+0,"
                    denomFacNum.Add(currentFactorNum)
                    currentFactorNum += 1
                End If
                For Each numFactor As FactorStr In cExpr.numerator.getFactors
                    tempStr = tempStr & numFactor.str & "=+0,"
                    currentFactorNum += 1
                Next numFactor
                For Each denomFactor As FactorStr In cExpr.denominator.getFactors
                    tempStr = tempStr & denomFactor.str & "=+0,"
                    denomFacNum.Add(currentFactorNum)
                    currentFactorNum += 1
                Next denomFactor
                If tempStr <> "" Then
                    ' tempStr4 holds the factor equations without the trailing comma; it is reused
                    ' below for solution values.
                    tempStr4 = tempStr.TrimEnd(",")
                    denomVarFacNum = New ArrayList
                    ' tempStr2 starts as Nothing, which VB compares equal to "". The first
                    ' equation is written plainly and each later one is wrapped in <N>…<n> to show
                    ' it on its own line.
                    For Each eleStr As String In Split(tempStr4, ",")
                        If tempStr2 = "" Then
                            tempStr2 = tempStr2 & eleStr
                        Else
                            tempStr2 = tempStr2 & "<N>" & eleStr & "<n>"
                        End If
                    Next
                    answer.add(tempStr2, "Find all the values where the expression switches from negative to positive by setting each factor equal to #0# and solving.", 2, "", "", False, False, False)
                    finalAnswer = ""
                    ' Reset so the numbering in the solving loop matches the indexes stored in
                    ' denomFacNum.
                    currentFactorNum = 0
                    rationalTestVals = New ArrayList
                    For Each eleStr2 As String In Split(tempStr4, ",")
                        denomFac = New FactorStr(eleStr2)
                        ' Each factor equation is solved on its own. Its steps are lowered to
                        ' detail level 3 so they read as sub-steps.
                        sH = New EquationOper(eleStr2, probInfo, var, False, False, False, False, False, False).solve(False, False, False, False, False, False)
                        sH.changeDetailLevel(3, False)
                        answer.merge(sH)
                        finalAnswer = ""
                        If Not sH.noSolution Then
                            If sH.last <> "" Then
                                ' A multi-line result keeps only the text before the first "<"
                                ' with any "Real: " label removed. Terms with an imaginary part
                                ' are dropped in both branches, because only real values can be
                                ' sign-change points.
                                If InStr(sH.last, "<N>", CompareMethod.Binary) > 0 Then
                                    tempSolString = sH.last.Split("<")(0).Replace("Real: ", "")
                                    For Each termStr As String In tempSolString.Split(",")
                                        term = New TermStr(termStr)
                                        If Not term.hasImag Then
                                            tempStr5 = tempStr5 & term.str & ","
                                            finalAnswer = finalAnswer & term.str & ","
                                        End If
                                    Next
                                    finalAnswer = finalAnswer.TrimEnd(",")
                                Else
                                    srll = sH.last.Split(",")
                                    For Each sol As String In srll
                                        term = New TermStr(sol)
                                        If Not term.hasImag Then
                                            tempStr5 = tempStr5 & term.str & ","
                                            finalAnswer = finalAnswer & term.str & ","
                                        End If
                                    Next
                                    finalAnswer = finalAnswer.TrimEnd(",")
                                End If
                            Else
                                ' An empty last step means the solver changed nothing, so the
                                ' factor equation itself stands as the answer.
                                tempStr5 = tempStr5 & eleStr2
                                finalAnswer = eleStr2
                            End If
                            ' If every solution was imaginary, finalAnswer is empty and the
                            ' solver's output is shown as is. No critical value is recorded for
                            ' that factor.
                            If finalAnswer <> "" Then
                                If tempStr3 = "" Then
                                    tempStr3 = tempStr3 & finalAnswer
                                Else
                                    tempStr3 = tempStr3 & "<N>" & finalAnswer & "<n>"
                                End If
                                ' The right side of the solution text is split at commas into
                                ' individual values. Every value is a critical point. Values from
                                ' squared factors also go to tempRadicands, and values from
                                ' denominator factors also go to rationalTestVals.
                                tempStr4 = New EquationStr(finalAnswer).rightSide.str
                                For Each eleStr4 As String In tempStr4.Split(",")
                                    denomVarFacNum.Add(eleStr4)
                                    If denomFac.power.isSquared Then tempRadicands.Add(eleStr4)
                                Next
                                If denomFacNum.Contains(currentFactorNum) Then rationalTestVals.AddRange(tempStr4.Split(","))
                            Else
                                If tempStr3 = "" Then
                                    tempStr3 = tempStr3 & sH.last
                                Else
                                    tempStr3 = tempStr3 & "<N>" & sH.last & "<n>"
                                End If
                            End If
                        End If
                        ' Incremented for every factor, solved or not, so the index stays aligned
                        ' with denomFacNum.
                        currentFactorNum += 1
                    Next
                    answer.add(tempStr3, "Solve for each factor to find the values where the absolute value expression goes from negative to positive.", 2, "", "", False, False, False)
                    ' findSolutionSet builds the interval answer from the relation, all critical
                    ' values, the denominator values and the squared-factor values.
                    answer.merge(findSolutionSet(cEqTxt.equal, denomVarFacNum, rationalTestVals, tempRadicands))
                End If
            Else
                ' Any other shape restores the original equation and discards every step, so the
                ' caller sees no change.
                cEqTxt = New EquationStr(saveOrig)
                answer = New StepHolder(Nothing)
            End If
        End If
        Return answer
    End Function

    ''' <summary>
    ''' Hands the equation to solveByTakingRoot when the left side is a single powered expression in
    ''' var and the right side is free of var. Nothing is done while isolate is set.
    ''' </summary>
    Public Function checkForRootBothSidesSolution() As StepHolder
        Dim answer As New StepHolder(Nothing)
        Dim temp As ComplexExprStr
        If isolate Then Return answer
        temp = cEqTxt.leftSide.getExpr(0)
        ' Complex case: a single numerator factor raised to a power other than one. There must be
        ' no denominator, root, fraction, absolute value, or variable in the exponent, e.g.
        ' (x-3)^2=16.
        If cEqTxt.leftSide.numberOfTerms = 1 And cEqTxt.leftSide.isComplex Then
            If temp.hasVariable(var) And Not cEqTxt.rightSide.hasVariable(var) And Not temp.denominator.hasVariable(var) And temp.numerator.hasVariable(var) And temp.denominator.factorCount = 0 And temp.numerator.factorCount = 1 And temp.numerator.getFactor(0).power.isNotOne And Not temp.hasRoot And Not temp.isFraction And Not temp.numerator.hasABS And Not temp.numerator.hasVarInExp(var) Then
                answer.merge(solveByTakingRoot)
            End If
        ElseIf cEqTxt.leftSide.numberOfTerms = 1 Then
            ' Simple-term case: the power of var in the front term is not one and var is the only
            ' variable, e.g. 3x^2=12.
            If temp.hasVariable(var) And Not cEqTxt.rightSide.hasVariable(var) And Not temp.denominator.hasVariable(var) And temp.numerator.hasVariable(var) And temp.numerator.frontTerm.getPower(var, 1).isNotOne And temp.varList.Count = 1 And Not temp.hasRoot And Not temp.isFraction Then
                answer.merge(solveByTakingRoot)
            End If
        End If
        ' The equation is rebuilt only when solveByTakingRoot added a step.
        If answer.last <> "" Then cEqTxt = New EquationStr(answer.last)
        Return answer
    End Function

    ''' <summary>
    ''' Picks a squaring strategy for radical equations. A lone radical term on the left uses
    ''' squareBothSides. Radicals on both sides, with at least one side a single term, use
    ''' simpleSquareBothSides. Absolute values containing var, or var in a left denominator, block
    ''' both. cEqTxt is not rebuilt from the result here.
    ''' </summary>
    Public Function checkForSquareBothSidesSolution() As StepHolder
        Dim temp As ComplexExprStr
        Dim answer As New StepHolder(Nothing)
        If cEqTxt.leftSide.numberOfTerms = 1 And cEqTxt.leftSide.hasRootTopLevel Then
            temp = cEqTxt.leftSide.getExpr(0)
            If temp.hasVarInRoot(var) And Not temp.isFraction And Not temp.denominator.hasVariable(var) And temp.numerator.hasVariable(var) And Not cEqTxt.hasVarInABS(var) Then
                answer.merge(squareBothSides)
            End If
        ElseIf cEqTxt.leftSide.hasVarInRoot(var) And cEqTxt.rightSide.hasRootTopLevel Then
            If Not cEqTxt.leftSide.hasVarInDenom(var) And Not cEqTxt.hasVarInABS(var) Then
                If cEqTxt.leftSide.numberOfTerms = 1 Or cEqTxt.rightSide.numberOfTerms = 1 Then
                    answer.merge(simpleSquareBothSides)
                End If
            End If
        End If
        Return answer
    End Function

    ''' <summary>
    ''' Sends a lone left term whose first numerator factor has a fractional exponent to
    ''' fracExpBothSides. The term must not be a fraction or contain var in an absolute value.
    ''' </summary>
    Public Function checkSolveFractionalExponent() As StepHolder
        Dim answer As New StepHolder(Nothing)
        Dim temp As ComplexExprStr
        If cEqTxt.leftSide.numberOfTerms = 1 Then
            temp = cEqTxt.leftSide.getExpr(0)
            ' Only factor 0 is inspected, so a fractional exponent on a later factor is not
            ' detected here.
            If temp.numerator.getFactor(0).hasFracExp And Not temp.isFraction And Not temp.denominator.hasVariable(var) And temp.numerator.hasVariable(var) And Not cEqTxt.hasVarInABS(var) Then
                answer.merge(fracExpBothSides)
            End If
        End If
        Return answer
    End Function

    ''' <summary>
    ''' Raises both sides to a power that clears the left side's fractional exponent, simplifies
    ''' each side, and solves the result with a fresh EquationOper. Sides with more than one
    ''' numerator factor are left alone.
    ''' </summary>
    Public Function fracExpBothSides() As StepHolder
        Dim answer As New StepHolder(Nothing)
        Dim temp As ComplexExprStr = cEqTxt.leftSide.getExpr(0)
        Dim leftTermStr As String
        Dim lExpr As ExprStr
        Dim rExpr As ExprStr
        Dim pOp As PolyOper
        Dim tempStr As String
        Dim rightTermStr As String
        Dim rightExpr As ComplexExprStr = cEqTxt.rightSide.getExpr(0)
        If temp.numerator.factorCount > 1 Or rightExpr.numerator.factorCount > 1 Then Return answer
        ' For a plain term, the exponent is read from the power of var. The term is rebuilt with
        ' var raised to that exponent's numerator, e.g. 3x^(2/3) gives exponent 2/3 and 3*x^2^.
        ' For a factor, the exponent and the base inside the parentheses are read directly.
        If temp.numFrontOnly Then
            lExpr = New ExprStr(New ExprStr(temp.str).numerator.getPower(var, 1).insideParen.str)
            pOp = New PolyOper(temp.numerator.getExprExceptVar(var) & "*" & var & "^" & lExpr.numerator.str & "^", probInfo)
            leftTermStr = pOp.simplify().last
        Else
            lExpr = New ExprStr(temp.numerator.getFactor(0).power.insideParen.str)
            leftTermStr = temp.numerator.getFactor(0).insideParen.str
        End If
        If rightExpr.numFrontOnly Then
            rExpr = New ExprStr(New ExprStr(rightExpr.str).numerator.getPower(var, 1).insideParen.str)
            pOp = New PolyOper(rightExpr.numerator.getExprExceptVar(var) & "*" & var & "^" & rExpr.numerator.str & "^", probInfo)
            rightTermStr = pOp.simplify().last
        Else
            rExpr = New ExprStr(rightExpr.numerator.getFactor(0).power.insideParen.str)
            rightTermStr = rightExpr.numerator.getFactor(0).insideParen.str
        End If
        ' Equal exponent denominators mean raising both sides to that denominator. For
        ' x^(2/3)=y^(1/3), the power is 3. Otherwise the reciprocal of the left exponent is used,
        ' so 2/3 gives 3/2.
        If lExpr.denominator.str = rExpr.denominator.str Then
            tempStr = lExpr.denominator.addplus
        Else
            tempStr = lExpr.invert
        End If
        ' Carets wrap each exponent in the step text, so the new power is written as "^power^"
        ' around each parenthesised side.
        answer.add("(" & temp.str & ")^" & tempStr & "^=+(" & cEqTxt.rightSide.str & ")^" & tempStr & "^", "Eliminate the fractional exponent on the lefthand side by raising both sides by to the #" & tempStr & "# power.", 2, "", "", False, False, False)
        cEqTxt = New EquationStr(answer.last)
        answer.merge(simplifyLeftSide(False, False, True, False))
        answer.merge(simplifyRightSide(False, False, False))
        answer.merge(New EquationOper(answer.last, probInfo, var, False, False, False, False, False, False).solve(False, False, False, False, False, False))
        cEqTxt = New EquationStr(answer.last)
        ' The default indexed property of EquationStr, taking var, decides whether the problem is
        ' marked complete.
        If cEqTxt(var) Then answer.problemComplete = True
        Return answer
    End Function

    ''' <summary>
    ''' Turns log_b(A)=log_b(B) into A=B when both sides are single pure logarithms with the same
    ''' base and the left argument contains var. Other shapes, and differing bases, return no steps.
    ''' </summary>
    Public Function checkForEqualLogSolution() As StepHolder
        Dim answer As New StepHolder(Nothing)
        Dim newEquStr As String
        Dim newCommentary As String
        If cEqTxt.leftSide.numberOfTerms = 1 And cEqTxt.rightSide.numberOfTerms = 1 Then
            Dim leftSideExpr As ComplexExprStr = cEqTxt.leftSide.getExpr(0)
            Dim rightSideExpr As ComplexExprStr = cEqTxt.rightSide.getExpr(0)
            If leftSideExpr.numerator.hasVarInLogFactor(var) And leftSideExpr.hasVariable And rightSideExpr.isLogOnly And leftSideExpr.isLogOnly Then
                Dim leftLog As New LogTermStr(leftSideExpr.str)
                Dim rightLog As New LogTermStr(rightSideExpr.str)
                Dim leftBase As String = leftLog.base
                Dim rightBase As String = rightLog.base
                ' A log written without a base is treated as base 10, so log(x) and log_10(y)
                ' count as matching bases.
                If leftBase = "" Then leftBase = "10"
                If rightBase = "" Then rightBase = "10"
                If leftBase = rightBase Then
                    ' endPoly and startPoly add the untouched side to each step, so pulling
                    ' factors into the left log and then the right log is shown as whole
                    ' equations.
                    answer.endPoly = cEqTxt.equal & rightSideExpr.str
                    answer.merge(New LogExprOper(leftSideExpr.str, probInfo, False, False).pullInFactors(True, True))
                    answer.endPoly = ""
                    answer.startPoly = cEqTxt.leftSide.str & cEqTxt.equal
                    answer.merge(New LogExprOper(rightSideExpr.str, probInfo, False, False).pullInFactors(True, True))
                    ' The logs are re-read from the rewritten equation so that the arguments
                    ' equated below are the ones after factors were pulled in.
                    If answer.last <> "" Then
                        cEqTxt = New EquationStr(answer.last)
                        leftSideExpr = cEqTxt.leftSide.getExpr(0)
                        rightSideExpr = cEqTxt.rightSide.getExpr(0)
                        leftLog = New LogTermStr(leftSideExpr.str)
                        rightLog = New LogTermStr(rightSideExpr.str)
                    End If
                    answer.startPoly = ""
                    answer.endPoly = ""
                    newEquStr = leftLog.inside.str & cEqTxt.equal & rightLog.inside.str
                    newCommentary = "Since the logarithms on both sides of the equation have the same base, the only way the logarithms can be equal is if the arguments are equal."
                    answer.add(newEquStr, newCommentary, 1, "", "", False, False, False)
                    cEqTxt = New EquationStr(answer.last)
                End If
            End If
        End If
        Return answer
    End Function

    ''' <summary>
    ''' Collects the bases of left-side terms whose exponents depend on var and finds a common root
    ''' of them with findGCR. It then gathers the terms whose base equals that root into tempStr.
    ''' </summary>
    Public Function newcheckForEqualBaseSolution() As StepHolder
        Dim answer As New StepHolder(Nothing)
        Dim denomFac As FactorStr
        Dim bases As String
        Dim facStr As String
        Dim termStr As String
        Dim tempStr As String
        Dim powerDepTerms As Integer
        Dim gcrStr As String
        Dim findGCRtemp, divPTest, rootStr As String
        Dim startPoint As Integer
        Dim powerDep As Integer
        ' powerDep counts each term once, or once per base found in a simple term. Terms with var
        ' in a denominator or with special parts still count but add no base.
        For Each term As ComplexExprStr In cEqTxt.leftSide.getExprAll
            If Not term.denominator.hasVariable(var) And Not term.hasSpecial Then
                If term.isComplex Then
                    powerDep = powerDep + 1
                    If term.numSingleFactOnly Then
                        denomFac = term.numerator.getFactor(0)
                        ' A single-factor term gives its base only when the base is one var-free
                        ' term and the power contains var, e.g. (2)^(x+1).
                        If denomFac.insideParen.numberOfTerms = 1 And Not denomFac.insideParen.hasVariableNoConst And denomFac.power.hasVariable(var) Then bases = bases & denomFac.insideParen.str & ","
                    End If
                Else
                    Dim tested As ComplexExprStr = term
                    If Not tested.isFraction Then
                        powerDepTerms = 0
                        ' A simple term can add both its numeric base and its first named constant
                        ' if each has var in its exponent. At least one is still counted.
                        If tested.numerator.frontTerm.value.power.hasVarInExp(var) Then
                            termStr = tested.numerator.frontTerm.value.numOnly
                            bases = bases & termStr & ","
                            powerDepTerms += 1
                        End If
                        If tested.numerator.frontTerm.constant.getPower(tested.constantList.Item(0), 1).hasVarInExp(var) Then
                            facStr = tested.numerator.frontTerm.constant.getPower(tested.constantList.Item(0), 1).str
                            bases = bases & facStr & ","
                            powerDepTerms += 1
                        End If
                        If powerDepTerms = 0 Then powerDepTerms = 1
                        powerDep = powerDep + powerDepTerms
                    Else
                        powerDep = powerDep + 1
                    End If
                End If
            Else
                powerDep = powerDep + 1
            End If
        Next
        ' powerDep is compared with the pieces of bases split at commas, and that split keeps the
        ' empty piece after the trailing comma.
        If bases <> "" AndAlso powerDep = bases.Split(",").Length Then
            ' findGCR is folded across the bases: the first two are combined, and each later base
            ' is combined with the root, the first field, of the running result. An empty result
            ' stops the fold.
            gcrStr = findGCR(bases.Split(",")(0), bases.Split(",")(1))
            For i As Integer = 2 To bases.TrimEnd(",").Split(",").Length - 1
                If gcrStr <> "" Then gcrStr = findGCR(gcrStr.Split(",")(0), bases.Split(",")(i))
            Next
            If gcrStr <> "" Then
                divPTest = gcrStr.Split(",")(0)
                For Each expr As ComplexExprStr In cEqTxt.leftSide.getExprAll
                    ' Each left term is paired with the base at position startPoint. The base
                    ' divided by the common root simplifies to "+1" only when that base is the
                    ' root itself.
                    findGCRtemp = "(" & bases.Split(",")(startPoint) & ")/" & "(" & divPTest & ")"
                    rootStr = New PolyOper(findGCRtemp, probInfo).simplify().last
                    If rootStr = "+1" Then
                        tempStr += expr.str
                    End If
                    startPoint += 1
                Next
            End If
        End If
        Return answer
    End Function
    ''' <summary>
    ''' Solves a single-term-per-side equation with var in an exponent. It rewrites both sides as
    ''' powers of a common base and equates the exponents, or else takes logs of both sides. A
    ''' second branch handles a fraction raised to a variable power equal to a fraction.
    ''' </summary>
    Public Function checkForEqualBaseSolution() As StepHolder
        Dim answer As New StepHolder(Nothing)
        Dim leftHand As ComplexExprStr
        Dim rightHand As ComplexExprStr
        Dim gcr As String
        Dim remainBase As String
        Dim sameBase As Boolean
        Dim divisor As String
        Dim newLeftStr As String
        Dim newRightStr As String
        Dim sameBaseStr As String
        Dim exponent As ExprStr
        Dim exp1Power As PowStr
        Dim divSimp As String
        Dim exp2Power As PowStr
        Dim exponentRemain As ExprStr
        Dim newLeftExp As String
        Dim sameExponent As Boolean
        Dim tempStr As String
        Dim saveStep As EquationSystemStr
        If cEqTxt.leftSide.numberOfTerms = 1 And cEqTxt.rightSide.numberOfTerms = 1 Then
            If cEqTxt.hasVarInExp(var) Then
                ' Complex or logarithmic left sides are simplified first, so the base and exponent
                ' can be read from the front term.
                If cEqTxt.leftSide.isComplex Or cEqTxt.leftSide.hasLog Then
                    answer.merge(simplifyLeftSide(False, False, False, False))
                    answer.merge(simplifyRightSide(False, False, False))
                End If
            End If
            leftHand = cEqTxt.leftSide.getExpr(0)
            rightHand = cEqTxt.rightSide.getExpr(0)
            ' The right side may be a fraction only when its numerator is one, i.e. of the form
            ' 1/n.
            If Not leftHand.isFraction And (Not rightHand.isFraction Or rightHand.numerator.frontTerm.isOne) Then
                If leftHand.numerator.frontTerm.value.hasVarInExp(var) Or leftHand.numerator.frontTerm.constant.hasVarInExp(var) Then
                    If rightHand.isFraction Then
                        ' A right side 1/n is rewritten as a negative power of the root shared
                        ' with the left base. If findGCR returns "2,1,3" for 2 and 8, 2^x=1/8
                        ' becomes 2^x=2^-3^.
                        gcr = findGCR(leftHand.numerator.frontTerm.value.numOnly, rightHand.denominator.frontTerm.value.numOnly)
                        If gcr <> "" Then
                            rightHand = New ComplexExprStr(gcr.Split(",")(0) & "^-" & gcr.Split(",")(2) & "^")
                            answer.add(leftHand.str & "=" & rightHand.str, "Rewrite the right-hand side of the equation to be a power of #" & gcr.Split(",")(0) & "# to match the left-hand side.", 2, "", "", False, False, False)
                        End If
                    End If
                    ' Two named constants with var in their exponents and the same first constant
                    ' are treated as the same base. gcr is then set to "base,1,1", so both
                    ' exponents are kept unchanged.
                    If leftHand.numerator.frontTerm.constant.hasVarInExp(var) And rightHand.numerator.frontTerm.constant.hasVarInExp(var) Then
                        If leftHand.numerator.frontTerm.constant.constantList.Item(0) = rightHand.numerator.frontTerm.constant.constantList.Item(0) Then
                            sameBase = True
                            remainBase = leftHand.numerator.frontTerm.constant.constantList.Item(0)
                        End If
                    End If
                    If sameBase = True Then
                        gcr = remainBase & ",1,1"
                    ElseIf leftHand.hasConstant Then
                        gcr = ""
                    Else
                        sameBaseStr = rightHand.numerator.frontTerm.value.numOnly & leftHand.numerator.frontTerm.value.numOnly
                        gcr = findGCR(leftHand.numerator.frontTerm.value.numOnly, rightHand.numerator.frontTerm.value.numOnly)
                    End If
                    If gcr <> "" Then
                        If sameBase = True Then
                            exp1Power = leftHand.numerator.frontTerm.constant.getPower(leftHand.numerator.frontTerm.constantList.Item(0), 1)
                            exp2Power = rightHand.numerator.frontTerm.constant.getPower(rightHand.numerator.frontTerm.constantList.Item(0), 1)
                        Else
                            exp1Power = leftHand.numerator.frontTerm.value.power
                            exp2Power = rightHand.numerator.frontTerm.value.power
                        End If
                        ' Exponents that already contain logs are not handled. The steps merged so
                        ' far are returned.
                        If exp1Power.hasLog Or exp2Power.hasLog Then
                            Return answer
                        End If
                        ' findGCR's result is read as root, the multiplier for the left exponent,
                        ' and the multiplier for the right exponent. If it returns "2,2,3" for
                        ' 4^x=8, the steps become 2^2(x)^=2^3^ and then 2(x)=3.
                        divisor = gcr.Split(",")(0)
                        exponent = New ExprStr(gcr.Split(",")(1))
                        exponentRemain = New ExprStr(gcr.Split(",")(2))
                        If exponent.isOne Then
                            newLeftStr = leftHand.str
                            newLeftExp = exp1Power.str
                        Else
                            newLeftStr = divisor & "^" & exponent.str & "(" & exp1Power.insideParen.str & ")^"
                            newLeftExp = exponent.str & "(" & exp1Power.insideParen.str & ")"
                        End If
                        newLeftStr &= cEqTxt.equal
                        ' newLeftExp builds the exponent equation with equalType, while newLeftStr
                        ' shows the base form with equal.
                        newLeftExp &= cEqTxt.equalType
                        If exponentRemain.isOne Then
                            newLeftStr &= rightHand.str
                            ' A right side with power one contributes exponent +1 when its base is
                            ' already the root.
                            If exp2Power.isNotOne Then
                                newLeftExp &= exp2Power.str
                            Else
                                newLeftExp &= "+1"
                            End If
                        Else
                            If exp2Power.isNotOne Then
                                newLeftExp &= exponentRemain.str
                                newLeftStr &= divisor & "^" & exponentRemain.str
                                ' A right power with no parenthesised part just closes the
                                ' exponent with a caret.
                                If exp2Power.insideParen.str <> "" Then
                                    newLeftExp &= "(" & exp2Power.insideParen.str & ")"
                                    newLeftStr &= "(" & exp2Power.insideParen.str & ")^"
                                Else
                                    newLeftStr &= "^"
                                End If
                            Else
                                newLeftExp &= exponentRemain.str
                                newLeftStr &= divisor & "^" & exponentRemain.str & "^"
                            End If
                        End If
                        ' A bare sign before a slash gets an explicit 1, so "-/2" reads as -1/2 in
                        ' both strings.
                        newLeftStr = newLeftStr.Replace("-/", "-1/")
                        newLeftStr = newLeftStr.Replace("+/", "+1/")

                        newLeftExp = newLeftExp.Replace("-/", "-1/")
                        newLeftExp = newLeftExp.Replace("+/", "+1/")

                        answer.add(newLeftStr, "Create equivalent expressions in the equation that all have equal bases.", 1, "", "", False, False, False)
                        answer.add(newLeftExp, "Since the bases are the same, then two expressions are only equal if the exponents are also equal.", 1, "", "", False, False, False)
                        answer.merge(New EquationOper(newLeftExp, probInfo, var, False, False, False, False, False, False).solve(False, False, False, False, False, False))
                        cEqTxt = New EquationStr(answer.last)
                    ElseIf leftHand.numerator.frontTerm.value.numOnly = "10" Then
                        answer.merge(takeLogBothSides("10"))
                    ElseIf rightHand.isOne Then
                        answer.merge(takeLogBothSides(leftHand.numerator.frontTerm.value.numOnly))
                    Else
                        answer.merge(takeLogBothSides("e"))
                    End If
                End If
            ElseIf rightHand.isFraction Then
                ' Despite its name, exponent holds the fraction inside the parentheses, i.e. the
                ' base a/b.
                exponent = leftHand.numerator.getFactor(0).insideParen.getExpr(0)
                If leftHand.numerator.getFactor(0).insideParen.numberOfTerms = 1 And leftHand.numerator.getFactor(0).hasVarInExp(var) And leftHand.numerator.getFactor(0).insideParen.hasFraction And Not leftHand.numerator.getFactor(0).insideParen.isComplex Then
                    divSimp = leftHand.numerator.getFactor(0).power.initStr.replaceFrontPlus
                    tempStr = New PolyOper(exponent.numerator.str & "/" & rightHand.numerator.str, probInfo).simplify().last
                    exponentRemain = New ExprStr(tempStr)
                    saveStep = New EquationSystemStr()
                    ' sameExponent records whether the direct numerator and denominator split was
                    ' attempted.
                    If tempStr <> "" And (exponentRemain.numerator.isOne Or exponentRemain.denominator.isOne) Then
                        newLeftStr = "(" & exponent.numerator.str & ")^" & divSimp & "^=" & rightHand.numerator.str
                        newRightStr = newLeftStr & "<N>+" & "(" & exponent.denominator.str & ")^" & divSimp & "^=" & rightHand.denominator.str & "<n>"
                        answer.add(newRightStr, "Equate the numerator on the left with the numerator on the right.  Also, equate the denominator of the left with the denominator on the right.  If both equations produce the same result, that value of #" & var & "# is the solution.", 2, "", "", False, False, False)
                        answer.merge(New EquationSystemOper(newRightStr, probInfo).solveEach("y"))
                        saveStep = New EquationSystemStr(answer.last)
                        sameExponent = True
                    End If
                    If sameExponent = True AndAlso saveStep(0).initStr.replaceFrontPlus = saveStep(1).initStr.replaceFrontPlus Then
                        answer.add(saveStep(0).str, "Since the numerator and denominator equations both produce the same result, the solutions is #" & saveStep(0).str & "#.", 1, "", "", False, False, False)
                        answer.problemComplete = True
                    Else
                        answer = New StepHolder(Nothing)
                        newLeftStr = leftHand.numerator.getFactor(0).factorStr & "^-(" & divSimp & ")^"
                        newRightStr = newLeftStr & "=" & rightHand.denominator.str & "/" & rightHand.numerator.initStr.replaceFrontPlus
                        answer.add(newRightStr, "Rewrite the equation by raising each side to the #-1# power.", 2, "", "", False, False, False)
                        newLeftStr = exponent.numerator.str & "^-" & divSimp & "^=" & rightHand.denominator.str
                        newRightStr = newLeftStr & "<N>+" & exponent.denominator.str & "^-" & divSimp & "^=" & rightHand.numerator.str & "<n>"
                        answer.add(newRightStr, "Equate the numerator on the left with the numerator on the right.  Also, equate the denominator of the left with the denominator on the right.  If both equations produce the same result, that value of #" & var & "# is the solution.", 2, "", "", False, False, False)
                        answer.merge(New EquationSystemOper(newRightStr, probInfo).solveEach("y"))
                        saveStep = New EquationSystemStr(answer.last)
                        If saveStep(0).initStr.replaceFrontPlus = saveStep(1).initStr.replaceFrontPlus Then
                            answer.add(saveStep(0).str, "Since the numerator and denominator equations both produce the same result, the solutions is #" & saveStep(0).str & "#.", 1, "", "", False, False, False)
                            answer.problemComplete = True
                            Return answer
                        Else
                            ' If the two answers still disagree, no steps are returned.
                            answer = New StepHolder(Nothing)
                        End If
                    End If
                End If
            End If
        End If
        Return answer
    End Function

End Class
