' Tries a fixed sequence of specialised solving strategies on the equation held in cEqTxt. Each
' strategy returns a StepHolder of worked steps, and these are merged into one running result.
' Many strategies overwrite cEqTxt with their latest step, so order matters: each later check sees
' the equation as the earlier ones left it. Most strategies build a new equation string, solve it
' with a fresh EquationOper and merge those steps back. rationalSolution also substitutes each
' value it finds into a saved copy of its starting equation and keeps only the values that make it
' always true.
Imports System.Math
Partial Public Class EquationOper

    'The below is for special algorithms that cannot be found by trying to solve for any particular variables.
    Public Function checkForShortcutSolutions() As StepHolder
        ' Each strategy's steps are merged even when it finds nothing, and the method returns as
        ' soon as the merged holder reports problemComplete. Several strategies appear more than
        ' once, such as checkForTrigFactoring, checkForExpSolution, checkForLogSolution and
        ' checkForSquareBothSidesSolution, so they get another try after the strategies in between
        ' may have changed cEqTxt.
        Dim sTotHold As New StepHolder(Nothing)
        ' An equation containing a mixed number gets no shortcut; the empty holder is returned.
        If cEqTxt.hasMixedNumber() Then Return sTotHold
        sTotHold.merge(checkForNoVar())
        If sTotHold.problemComplete Then Return sTotHold
        sTotHold.merge(checkForSubQuad())
        If sTotHold.problemComplete Then Return sTotHold
        sTotHold.merge(checkSolveFractionalExponent())
        If sTotHold.problemComplete Then Return sTotHold
        sTotHold.merge(checkForTrigFactoring())
        If sTotHold.problemComplete Then Return sTotHold
        sTotHold.merge(checkForEqualTrig())
        If sTotHold.problemComplete Then Return sTotHold
        sTotHold.merge(checkForMultiTrig())
        If sTotHold.problemComplete Then Return sTotHold
        sTotHold.merge(checkForEqualLogSolution())
        If sTotHold.problemComplete Then Return sTotHold
        sTotHold.merge(checkForEqualBaseSolution())
        If sTotHold.problemComplete Then Return sTotHold
        sTotHold.merge(checkForMultipleLogsAndOther())
        If sTotHold.problemComplete Then Return sTotHold
        sTotHold.merge(checkForExpSolution())
        If sTotHold.problemComplete Then Return sTotHold
        sTotHold.merge(checkForSquareBothSidesSolution())
        If sTotHold.problemComplete Then Return sTotHold
        sTotHold.merge(checkForNegExpSolve())
        If sTotHold.problemComplete Then Return sTotHold
        sTotHold.merge(checkForAlreadyFactored())
        If sTotHold.problemComplete Then Return sTotHold
        sTotHold.merge(checkForTrigFactoring())
        If sTotHold.problemComplete Then Return sTotHold
        sTotHold.merge(checkForDivideByFactors())
        If sTotHold.problemComplete Then Return sTotHold
        sTotHold.merge(checkForSolveForTrig())
        If sTotHold.problemComplete Then Return sTotHold
        sTotHold.merge(checkForInverseTrig())
        If sTotHold.problemComplete Then Return sTotHold
        sTotHold.merge(checkForLogSolution())
        If sTotHold.problemComplete Then Return sTotHold
        sTotHold.merge(checkForExponentialFactoring())
        If sTotHold.problemComplete Then Return sTotHold
        sTotHold.merge(checkForFractionalExponent())
        If sTotHold.problemComplete Then Return sTotHold
        sTotHold.merge(checkForPolyFactor())
        If sTotHold.problemComplete Then Return sTotHold
        sTotHold.merge(checkForRationalSolutions())
        If sTotHold.problemComplete Then Return sTotHold
        sTotHold.merge(checkForVarInDenom())
        If sTotHold.problemComplete Then Return sTotHold
        sTotHold.merge(leftExprIsAFraction())
        If sTotHold.problemComplete Then Return sTotHold
        sTotHold.merge(checkForDecimalSolutions())
        If sTotHold.problemComplete Then Return sTotHold
        sTotHold.merge(checkForExpSolution())
        If sTotHold.problemComplete Then Return sTotHold
        sTotHold.merge(checkForLogSolution())
        If sTotHold.problemComplete Then Return sTotHold
        sTotHold.merge(checkForRootBothSidesSolution())
        If sTotHold.problemComplete Then Return sTotHold
        sTotHold.merge(checkSubSolve())
        If sTotHold.problemComplete Then Return sTotHold
        ' This runs again directly after itself, so the second call sees whatever cEqTxt the first
        ' one left.
        sTotHold.merge(checkForSquareBothSidesSolution())
        If sTotHold.problemComplete Then Return sTotHold
        sTotHold.merge(checkForSquareBothSidesSolution())
        If sTotHold.problemComplete Then Return sTotHold
        sTotHold.merge(checkForVarInExponentFactor())
        If sTotHold.problemComplete Then Return sTotHold
        Return sTotHold
    End Function
    Public Function checkForFractionalExponent() As StepHolder
        ' Handles only a single term on each side with a fractional exponent on the left, and
        ' raises both sides to the reciprocal of that exponent.
        Dim returnHolder As New StepHolder(Nothing)
        ' Left unassigned when no case matches; in VB an unassigned String compares equal to "",
        ' so the test further down adds no step.
        Dim newPower As String
        If cEqTxt.leftSide.numberOfTerms = 1 And cEqTxt.rightSide.numberOfTerms = 1 Then
            If cEqTxt.leftSide.isComplex Then
                Dim cE As New ComplexExprStr(cEqTxt.leftSide.str)
                If cE.numerator.factorCount = 1 Then
                    If cE.numerator.getFactor(0).hasFracExp Then
                        Dim p As PowStr = cE.numerator.getFactor(0).power
                        ' Only a one-term exponent such as 2/3 is inverted; exponents with several
                        ' terms are left alone.
                        If p.insideParen.numberOfTerms = 1 Then
                            Dim eStr As New ExprStr(p.insideParen.str)
                            ' Builds the reciprocal by swapping denominator and numerator while
                            ' keeping the sign from oper in front, so an exponent 2/3 becomes 3/2.
                            newPower = eStr.oper & eStr.denominator.str & "/" & eStr.numerator.removeFrontOper
                            Dim simpResult As String = New PolyOper(newPower, probInfo).simplify().last
                            ' The simplified form replaces the raw reciprocal only when simplify
                            ' produced a result.
                            If simpResult <> "" Then newPower = simpResult
                        End If
                    End If
                End If
            Else
                ' In the non-complex case, the fractional exponent is taken from the first power
                ' of the solving variable in the numerator.
                Dim eStr As New ExprStr(cEqTxt.leftSide.str)
                If eStr.numerator.hasFracExp([var]) Then
                    Dim p As PowStr = eStr.numerator.getPower([var], 1)
                    If p.insideParen.numberOfTerms = 1 Then
                        Dim eStr2 As New ExprStr(p.insideParen.str)
                        newPower = eStr2.oper & eStr2.denominator.str & "/" & eStr2.numerator.removeFrontOper
                        Dim simpResult As String = New PolyOper(newPower, probInfo).simplify().last
                        If simpResult <> "" Then newPower = simpResult
                    End If
                End If
            End If
        End If
        If newPower <> "" Then
            ' Exponents are written as ^(...)^ in this notation, so x^(2/3)=4 turns into
            ' (x^(2/3))^(3/2)^=(4)^(3/2)^ for the sub-solver.
            Dim eq As String = "(" & cEqTxt.leftSide.str & ")^(" & newPower & ")^" & cEqTxt.equal & "(" & cEqTxt.rightSide.str & ")^(" & newPower & ")^"
            returnHolder.add(eq, "Raise each side of the equation to the #" & newPower & "# power to eliminate the fractional exponent on the left-hand side.", 2, "", "", False, False, False)
            Dim oldResult As StepHolder = New EquationOper(eq, probInfo, [var], False, False, False, False, False, False).solveIt(False, False)
            ' The sub-solution's steps pass through changeToHighSetMedLow with one summary text
            ' before they are merged after the raising step.
            oldResult.changeToHighSetMedLow("Solve the equation for #" & [var] & "#.")
            returnHolder.merge(oldResult)
        End If
        Return returnHolder
    End Function
    Public Function checkForEqualTrig() As StepHolder
        Dim returnS As New StepHolder(Nothing)
        ' Needs at least one sin or cos somewhere in the equation.
        If Not cEqTxt.hasCos And Not cEqTxt.hasSin Then Return returnS
        ' Requires exactly one term per side and exactly one "@" in each side's initial string
        ' before either side is parsed as a trig term.
        If cEqTxt.leftSide.numberOfTerms = 1 And cEqTxt.rightSide.numberOfTerms = 1 And cEqTxt.leftSide.initStr.charCount("@") = 1 And cEqTxt.rightSide.initStr.charCount("@") = 1 Then
            If cEqTxt.leftSide.getExpr(0).numerator.hasTrigFactor() And cEqTxt.rightSide.getExpr(0).numerator.hasTrigFactor() Then
                Dim tTermL As New TrigTermStr(cEqTxt.leftSide.str) : Dim tTermR As New TrigTermStr(cEqTxt.rightSide.str)
                If tTermL.type = tTermR.type Then
                    ' Arguments are set equal only when both functions are the same type and both
                    ' coefficients are 1, so sin(2x)=sin(x+1) becomes 2x=x+1.
                    If tTermL.frontExpr.isOne And tTermR.frontExpr.isOne Then
                        Dim eq As String = tTermL.inside.str & "=" & tTermR.inside.str
                        returnS.add(eq, "For the two functions to be equal, the arguments of each must be equal.", 1, "", "", False, False, False)

                        ' Solves for the first variable of the left trig term, not for [var].
                        returnS.merge(New EquationOper(eq, probInfo, tTermL.getVar(0), False, False, False, False, False, False).solve(False, False, False, False, False, False))
                        cEqTxt = New EquationStr(returnS.last)
                    End If
                Else
                    ' With different function types, both sides are rewritten with
                    ' double/triple-angle formulas and the result is solved as an ordinary
                    ' equation.
                    If Me.cEqTxt.hasCos And Me.cEqTxt.hasSin Then
                        ' endPoly keeps "= right side" attached while the left side is rewritten,
                        ' so each merged step shows the whole equation; startPoly does the same
                        ' for the left side in the next rewrite.
                        returnS.endPoly = cEqTxt.equal & cEqTxt.rightSide.str
                        returnS.merge(New SimpleTrigTermOper(tTermL.str, probInfo, False, False).doubleTripleAngleFormulas(True))
                        cEqTxt = New EquationStr(returnS.last)
                        returnS.endPoly = ""
                        returnS.startPoly = cEqTxt.leftSide.str & cEqTxt.equal
                        returnS.merge(New SimpleTrigTermOper(tTermR.str, probInfo, False, False).doubleTripleAngleFormulas(True))
                        ' Every "\" in the rewritten equation is turned into "+" before the result
                        ' is parsed, and a step records the change.
                        cEqTxt = New EquationStr(returnS.last.Replace("\", "+"))
                        returnS.startPoly = ""
                        returnS.add(cEqTxt.str, "Remove the #\# from both sides of the equation.", 2, "", "", False, False, False)
                        returnS.merge(New EquationOper(cEqTxt.str, probInfo, [var], False, False, False, False, False, False).solve(False, False, False, False, False, False))
                    End If
                End If
            End If
        End If
        Return returnS
    End Function
    Public Function checkForMultipleLogsAndOther() As StepHolder
        Dim returnH As New StepHolder(Nothing)
        ' Runs only when both sides contain a logarithm and at least one side has more than one
        ' term.
        If cEqTxt.leftSide.hasLog And cEqTxt.rightSide.hasLog Then
            If cEqTxt.rightSide.numberOfTerms > 1 Or cEqTxt.leftSide.numberOfTerms > 1 Then
                'If the solution contains any multiplied logs, then first combine them to one log:  (log A)*(log B) -------> log(AB)
                If cEqTxt.str.IndexOf("*") > 0 Then
                    Dim sR As New StepReplacer
                    ' The equation is simplified in the replacer's form; afterwards every key
                    ' listed in sR.used is put back into all steps through replaceVarWithValue.
                    Dim newEq As String = sR.replaceOutEq(cEqTxt)

                    returnH.merge(New EquationOper(newEq, probInfo, [var], False, False, False, False, False, False).simplify(False, False))
                    ' The relabelling, restoration and cEqTxt update happen only if simplify
                    ' produced a step.
                    If returnH.last <> "" Then
                        returnH.changeToHighSetMedLow("Simplify the expressions in the equation.")
                        For Each s As String In sR.used
                            returnH.replaceVarWithValue(s, sR(s), "")
                        Next
                        cEqTxt = New EquationStr(returnH.last)

                    End If
                End If
                'Remove any fractions that exist in the equation.
                If cEqTxt.leftSide.hasFraction Or cEqTxt.rightSide.hasFraction Then
                    ' Collects the denominator of every fractional term on both sides as a comma
                    ' list; for example, denominators 2 and 3 give "2,3", which is passed to
                    ' findLCM as "2+3".
                    Dim lcdStr As String = ""
                    For Each eStr As ComplexExprStr In cEqTxt.leftSide.getExprAll
                        If eStr.isFraction Then
                            lcdStr = lcdStr & eStr.denominator.str & ","
                        End If
                    Next
                    For Each eStr As ComplexExprStr In cEqTxt.rightSide.getExprAll
                        If eStr.isFraction Then
                            lcdStr = lcdStr & eStr.denominator.str & ","
                        End If
                    Next
                    lcdStr = lcdStr.TrimEnd(",")
                    Dim sPolyO As New SimplePolyOper(lcdStr.Replace(",", "+"), probInfo, False, False, False, False, False, False, False, False, False, False, False, False)
                    Dim lcd As String = sPolyO.findLCM().last
                    If lcd <> "" Then
                        Dim sR As New StepReplacer
                        Dim newEq As String = sR.replaceOutEq(cEqTxt)
                        ' Dividing each term by 1/lcd multiplies every term by the common
                        ' denominator, clearing the fractions. As before, this runs in the
                        ' replacer's form and the substitutions are then restored.
                        returnH.merge(New EquationOper(newEq, probInfo, [var], False, False, False, False, False, False).divideEachTerm(New ComplexExprStr("1/" & lcd), "", False, False, False, False))
                        cEqTxt = New EquationStr(returnH.last)
                        For Each s As String In sR.used
                            returnH.replaceVarWithValue(s, sR(s), "")
                        Next
                        cEqTxt = New EquationStr(returnH.last)
                    End If


                End If

                ' Several logs on the right are first simplified on Me before the terms are
                ' sorted.
                If cEqTxt.rightSide.initStr.charCount("log") > 1 Then
                    returnH.merge(simplify(False, False))
                End If
                Dim leftStr As String : Dim rightStr As String
                ' Log terms on the left stay as written, and non-log left terms go right with
                ' their sign flipped. Log terms on the right go left with their sign flipped, and
                ' non-log right terms stay as written. So log(x)+2=log(3)+1 becomes roughly
                ' log(x)-log(3)=-2+1.
                For Each eStr As ComplexExprStr In cEqTxt.leftSide.getExprAll
                    If eStr.hasLogFactor Then
                        leftStr = leftStr & eStr.str
                    Else
                        If eStr.isNegative Then
                            rightStr = rightStr & "+" & eStr.removeFrontOper
                        Else
                            rightStr = rightStr & "-" & eStr.removeFrontOper
                        End If
                    End If
                Next
                For Each eStr As ComplexExprStr In cEqTxt.rightSide.getExprAll
                    If eStr.hasLogFactor Then
                        If eStr.isNegative Then
                            leftStr = leftStr & "+" & eStr.removeFrontOper
                        Else
                            leftStr = leftStr & "-" & eStr.removeFrontOper
                        End If
                    Else
                        rightStr = rightStr & eStr.str
                    End If
                Next
                ' If every term was a log term, the right side would be empty, so "+0" is written
                ' instead.
                If rightStr = "" Then rightStr = "+0"
                returnH.add(leftStr & "=" & rightStr, "Move all the terms containing a logarithm to the left-hand side of the equation.", 2, "", "", False, False, False)
                cEqTxt = New EquationStr(returnH.last)
                Dim sR2 As New StepReplacer
                Dim newEq2 As String = sR2.replaceOutEq(cEqTxt)

                ' The moved equation is simplified in replaced-out form.
                returnH.merge(New EquationOper(newEq2, probInfo, [var], False, False, False, False, False, False).simplify(False, False))
                cEqTxt = New EquationStr(returnH.last)
                'Finally, combine the like logarithms if the base is the same.
                returnH.merge(simplify(False, False))
                For Each s As String In sR2.used
                    returnH.replaceVarWithValue(s, sR2(s), "")
                Next
                cEqTxt = New EquationStr(returnH.last)
            End If
        End If
        Return returnH
    End Function
    Public Function checkForDecimalSolutions() As StepHolder
        Dim returnH As New StepHolder(Nothing)
        ' Applies only to pre-algebra problems where neither side is complex.
        If Not cEqTxt.leftSide.isComplex And Not cEqTxt.rightSide.isComplex And probInfo.pName.isPreAlgebra Then
            If cEqTxt.initStr.hasDecimal Then
                Dim highDecimal As Integer
                ' Finds the most digits after the decimal point among the front-term values of
                ' non-fractional terms on both sides. For 0.25x+1.5=3 that is 2, from 0.25.
                For Each expr As ComplexExprStr In cEqTxt.leftSide.getExprAll
                    If expr.initStr.hasDecimal And Not expr.isFraction Then
                        ' Only the front term's value is inspected; a term with no "." gives a
                        ' single split part and counts as 0 digits.
                        Dim decimalPart As String() = Split(expr.numerator.frontTerm.value.str, ".")
                        Dim currentDecimalNum As Integer = If(decimalPart.Length > 1, decimalPart(1).Length, 0)
                        If currentDecimalNum > highDecimal Then
                            highDecimal = currentDecimalNum
                        End If
                    End If
                Next
                For Each expr As ComplexExprStr In cEqTxt.rightSide.getExprAll
                    If expr.initStr.hasDecimal And Not expr.isFraction Then
                        Dim decimalPart As String() = Split(expr.numerator.frontTerm.value.str, ".")
                        Dim currentDecimalNum As Integer = If(decimalPart.Length > 1, decimalPart(1).Length, 0)
                        If currentDecimalNum > highDecimal Then
                            highDecimal = currentDecimalNum
                        End If
                    End If
                Next

                If highDecimal <> 0 Then
                    ' 10 raised to the highest digit count is the multiplier: 2 digits gives 100,
                    ' so the equation becomes 100(0.25x+1.5)=100(3).
                    Dim toOneNum As Single = 10 ^ highDecimal
                    Dim newEq As String = CStr(toOneNum) & "(" & cEqTxt.leftSide.str & ")" & cEqTxt.equal & CStr(toOneNum) & "(" & cEqTxt.rightSide.str & ")"
                    returnH.add(newEq, "To eliminate the decimals from the equation, multiply each side by #" & CStr(toOneNum) & "#.", 1, "", "", False, False, False)
                    cEqTxt = New EquationStr(returnH.last)
                    Dim sResult As StepHolder = simplify(False, False)
                    ' The simplify steps are pushed to detail level 4, and only the last one is
                    ' raised to level 2 with a summary text.
                    sResult.changeDetailLevel(4, False)
                    sResult.changeDetailLevelLastStep(2, "Remove the decimals from the equation by multiplying.")
                    returnH.merge(sResult)
                    returnH.merge(New EquationOper(returnH.last, probInfo, [var], False, False, False, False, False, False).solve(False, False, False, False, False, False))
                    cEqTxt = New EquationStr(returnH.last)
                    ' A fractional answer is turned into a decimal rounded to the same number of
                    ' places, so x=25/3 with 2 places becomes x=8.33. This relies on the numerator
                    ' and denominator being plain numeric strings for CDbl.
                    If cEqTxt.rightSide.hasFraction Then
                        Dim eStr As New ExprStr(cEqTxt.rightSide.str)
                        Dim divideD As String = "Divide #" & eStr.numerator.str & "# by #" & eStr.denominator.str & "# and round to the same number of digits contained in the original problem.  In this case, round to #" & CStr(highDecimal) & "# decimal place(s)."
                        Dim divideS As String = CStr(Math.Round(CDbl(eStr.numerator.str) / CDbl(eStr.denominator.str), highDecimal))
                        returnH.add(cEqTxt.leftSide.str & cEqTxt.equal & divideS, divideD, 1, "", "", False, False, False)
                    End If
                End If
            End If
        End If
        Return returnH
    End Function
    Public Function rationalSolution() As StepHolder
        Dim returnHolder As New StepHolder(Nothing)
        Dim newEq As String = ""
        ' A copy of the equation as it was on entry, kept for the final substitution check.
        Dim unchangedEq As New EquationStr(cEqTxt.str)
        'Factor the equation to remove any common factors.
        returnHolder.merge(factorEachExpr)
        ' Fractions are counted after factorEachExpr has run.
        Dim numberOfFrac As Integer = cEqTxt.rightSide.fractionCount() + cEqTxt.leftSide.fractionCount()
        ' Runs only without roots or absolute values, and only with two or more fractions or a
        ' single fraction on the left side.
        If Not cEqTxt.hasRoot And Not cEqTxt.hasABS() And (numberOfFrac > 1 Or (numberOfFrac = 1 And cEqTxt.leftSide.hasFraction)) Then
            ' The ratio cases need exactly one single-term fraction on each side.
            If cEqTxt.rightSide.fractionCount = cEqTxt.leftSide.fractionCount And numberOfFrac = 2 And cEqTxt.leftSide.numberOfTerms = 1 And cEqTxt.rightSide.numberOfTerms = 1 Then
                'If there are two fractions that are equal, set the numerator's equal to each other and solve.
                Dim frac1 As ComplexExprStr = cEqTxt.leftSide.getExpr(0)
                Dim frac2 As ComplexExprStr = cEqTxt.rightSide.getExpr(0)
                If frac1.denominator.isEquivalent(frac2.denominator) Then
                    'Since the denominators are identical, set the numerators equal to each other and solve.
                    Dim leftNum As String = (New ComplexPolyOper(frac1.numerator.str, probInfo, False, False, False, False, False, False, False, False, False, False, False)).removeParen.last
                    Dim rightNum As String = (New ComplexPolyOper(frac2.numerator.str, probInfo, False, False, False, False, False, False, False, False, False, False, False)).removeParen.last
                    ' If removeParen returns nothing, the raw numerator is used instead.
                    If leftNum = "" Then leftNum = frac1.numerator.str
                    If rightNum = "" Then rightNum = frac2.numerator.str
                    newEq = leftNum & cEqTxt.equal & rightNum
                    returnHolder.add(newEq, "Since the expression on each side of the equation has the same denominator, the numerators must be equal.", 1, "", "", False, False, False)

                    returnHolder.merge(New EquationOper(newEq, probInfo, var, isolate, False, False, False, False, False).solve(False, False, False, False, False, False))
                    cEqTxt = New EquationStr(returnHolder.last)
                Else
                    'If the two denominators are different, then newEq=n1*d2=n2*d1
                    newEq = frac1.numerator.str & "*" & frac2.denominator.str & cEqTxt.equal & frac2.numerator.str & "*" & frac1.denominator.str
                    returnHolder.add(newEq, "Since there is one rational expression on each side of the equation, this can be solved as a ratio.  For example, #A/B=C/D# is equivalent to #A*D=B*C#.", 1, "", "", False, False, False)

                    returnHolder.merge(New EquationOper(newEq, probInfo, [var], isolate, False, False, False, False, False).solve(False, False, False, False, False, False))
                    cEqTxt = New EquationStr(returnHolder.last)
                End If

            ElseIf numberOfFrac = 1 And cEqTxt.leftSide.numberOfTerms = 1 And cEqTxt.leftSide.hasFraction And Not cEqTxt.rightSide.hasVariable([var]) AndAlso Not cEqTxt.rightSide.isZero Then
                'If there is one rational expression on the left-hand side, then switch the denominator with the numerator.
                'Ignore this if the right-hand side is zero, since this would cause a zero-denominator.
                Dim frac1 As ComplexExprStr = cEqTxt.leftSide.getExpr(0)
                Dim singleTerm As ComplexExprStr = cEqTxt.rightSide.getExpr(0)
                ' Swaps the right side with the denominator: 6/(x+1)=3 becomes 6/(3)=x+1.
                newEq = frac1.numerator.str & "/(" & cEqTxt.rightSide.str & ")" & cEqTxt.equal & frac1.denominator.str
                returnHolder.add(newEq, "Since the variable is in the denominator on the left-hand side of the equation, this can be solved as a ratio.  For example, #A/B=C# is equivalent to #A/C=B#.", 1, "", "", False, False, False)

                returnHolder.merge(New EquationOper(newEq, probInfo, [var], isolate, False, False, False, False, False).solve(False, False, False, False, False, False))
                cEqTxt = New EquationStr(returnHolder.last)
            ElseIf numberOfFrac >= 1 Then
                'If there are any other fractions,   Simplify everything.
                returnHolder.merge(simplify(False, False))
                ' If simplify changed the equation, the method starts over on cEqTxt. It returns
                ' at once, so this level's solution check is skipped; the recursive call checks
                ' against its own entry copy instead of the one saved here.
                If returnHolder.last <> "" And Not returnHolder.last = cEqTxt.str Then
                    returnHolder.merge(rationalSolution())
                    Return returnHolder
                Else
                    'Get the LCD and Multiply everything by it.  Solve.
                    newEq = cEqTxt.leftSide.str & cEqTxt.rightSide.addplus
                    Dim lcd As StepHolder = New ComplexPolyOper(newEq, probInfo, False, False, False, False, False, False, False, False, False, False, False).getLCD()
                    lcd.removeFrontOper()
                    ' The LCD steps are merged with this label in front and the label is cleared
                    ' afterwards.
                    returnHolder.startPoly = "Least common denominator: "
                    returnHolder.merge(lcd)
                    returnHolder.startPoly = ""
                    If lcd.last <> "" Then
                        ' Multiplies every term by the LCD, written as dividing by 1/lcd.
                        returnHolder.merge(divideEachTerm(New ComplexExprStr("1/" & lcd.last), " in order to remove all the denominators from the equation.", False, False, True, False))
                        cEqTxt = New EquationStr(returnHolder.last)
                    End If
                    returnHolder.merge(New EquationOper(cEqTxt.str, probInfo, [var], False, False, False, False, False, False).solve(False, False, False, False, False, False))
                    cEqTxt = New EquationStr(returnHolder.last)
                End If
            End If
        End If
        ' Solutions are checked only when a step exists and the result is neither no-solution nor
        ' always-true.
        If returnHolder.last <> "" And Not returnHolder.noSolution And Not returnHolder.alwaysTrue Then
            Dim lastSolution As String = ""
            Dim dontRound As Boolean = False
            ' Each comma-separated value on the right of the last step is checked separately.
            For Each sol As String In returnHolder.rightSide.Split(",")
                Dim pStr As New MathString(sol)
                'If there are any variables, then don't try to solve the equation by substituting in a number.
                If pStr.hasVariable Or ((unchangedEq.initStr.hasDecimal Or unchangedEq.str.IndexOf("^+2") >= 0 Or unchangedEq.hasVarInDenom) And pStr.hasRoot) Then
                    dontRound = True
                    Exit For
                End If
                ' Substitutes the value into both sides of the entry copy; the value is kept only
                ' if solving that numeric equation reports alwaysTrue.
                Dim newE1 As String = unchangedEq.leftSide.evaluate([var], sol, False) & cEqTxt.equal & unchangedEq.rightSide.evaluate([var], sol, False)
                Dim eO As New EquationOper(newE1, probInfo, [var], False, False, False, False, False, False)
                If eO.solve(False, False, False, False, False, False).alwaysTrue Then
                    lastSolution = lastSolution & sol & ","
                End If
            Next

            If dontRound Then
                lastSolution = returnHolder.rightSide
            Else
                ' With values x=2,5 where only 2 passes, lastSolution ends as "2" once the
                ' trailing comma is trimmed.
                lastSolution = lastSolution.TrimEnd(",")
            End If
            ' If no value passes, the final step is "No Solution" instead of an assignment.
            If lastSolution <> "" Then
                returnHolder.add([var] & "=" & lastSolution, "Check that all solutions found are valid and are part of the domain by substituting them into the original equation.", 2, "", "", False, False, False)
            Else
                returnHolder.add("No Solution", "Check that all solutions found are valid and are part of the domain by substituting them into the original equation. In this case, none of the solutions are valid.", 2, "", "", False, False, False)
            End If
        End If
        Return returnHolder
    End Function

End Class
