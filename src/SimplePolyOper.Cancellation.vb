' Builds step-by-step worked solutions for fraction work on polynomial text: grouping fractions
' that share a denominator, multiplying one adjacent pair of terms, and cancelling a common factor
' across a product. Each routine records its work in a StepHolder, giving each step a text and a
' detail level. Before adding or merging sub-steps, it sets startPoly and endPoly so that each
' partial result sits among the untouched terms of the whole expression. Each routine acts at most
' once per call and then returns, so a caller repeats it until the result has no steps. The cancel
' path runs cancelTermsOnce, then cancelSimpleTermsOnce, then cancelSimpleTerms, which calls
' setupCrossout to build the markup that shows which factors were removed. The routines read the
' shared fields cPolyTxt, probInfo and _forceToSingle.
Partial Public Class SimplePolyOper
    Implements IOperations

    ''' <summary>
    ''' Finds the first fraction that has a partner with the same denominator and pulls every
    ''' compatible term with that denominator into combinedExpr. All other terms are set aside in
    ''' leftOver or remainDen. For 1/3+x+2/3, the two thirds are grouped, x is set aside, and the
    ''' numerator step is built from 1 and 2. If a zero term is met first, the routine instead
    ''' returns a single step that drops that term.
    ''' </summary>
    Private Function combineExprOnce(ByVal poly As PolyStr) As StepHolder
        Dim polyList As ArrayList = New ArrayList
        Dim corrPolyList As ArrayList
        Dim combinedExpr As String
        Dim combinedPoly As StepHolder = New StepHolder(Nothing)
        Dim had_combined_terms As Boolean = False
        Dim denDone As String
        Dim combinedDen As Boolean
        ' The flags are indexed by expression id and sized from cPolyTxt, not from poly, so the
        ' ids in poly must fall within cPolyTxt's expression count.
        Dim needs_combining(cPolyTxt.getExprAll.Count) As Boolean
        Dim remainDen As String
        Dim leftOver As String = ""
        Dim startations As String
        Dim newNum As String
        Dim totDen As String
        Dim newExpr As String
        Dim stepText As String
        Dim typeEx As Integer
        Dim startPolyText As String = ""
        Dim remainNum As String
        Dim remainExpr As String
        Dim newPoly As PolyStr
        Dim stepOne, nextOne As String
        Dim stepHold As StepHolder

        polyList = poly.getExprAll
        corrPolyList = polyList.Clone

        For Each expr As ExprStr In polyList
            If expr.isFraction Then
                had_combined_terms = False
                For Each corr_expr As ExprStr In corrPolyList
                    combinedDen = False
                    ' A pair qualifies only if both denominators are non-zero, the denominator
                    ' texts match and neither term is flagged yet. The numerators must also share
                    ' variables, unless single-fraction mode is forced, the denominator holds a
                    ' variable, or either numerator has no variables.
                    If Not expr.denominator.isZero And Not corr_expr.denominator.isZero And (corr_expr.id <> expr.id And Not needs_combining(expr.id) And Not needs_combining(corr_expr.id) And _
                        expr.denominator.str = corr_expr.denominator.str And _
                            (expr.numerator.vars = corr_expr.numerator.vars Or _forceToSingle Or expr.denominator.hasVariable Or expr.numerator.vars = "" Or corr_expr.numerator.vars = "")) Then
                        combinedExpr = expr.str + corr_expr.str
                        needs_combining(expr.id) = True
                        needs_combining(corr_expr.id) = True
                        had_combined_terms = True
                        denDone = expr.denominator.str
                        ' This pass flags every unflagged term, either as a further member of the
                        ' group or as part of remainDen. After the first match, no later term can
                        ' start a second group in this call.
                        For Each corrExpr As ExprStr In cPolyTxt.getExprAll
                            If Not needs_combining(corrExpr.id) And expr.denominator.str = corrExpr.denominator.str And _
                            (expr.numerator.vars = corrExpr.numerator.vars Or _forceToSingle Or expr.denominator.hasVariable) Then
                                combinedExpr += corrExpr.str
                                needs_combining(corrExpr.id) = True
                            ElseIf Not needs_combining(corrExpr.id) Then
                                remainDen += corrExpr.str
                                needs_combining(corrExpr.id) = True
                            End If
                        Next
                        combinedDen = True
                    End If
                    ' Stops the inner search once a group has formed, so each outer fraction can
                    ' start at most one group.
                    If combinedDen Then Exit For
                Next
            ElseIf expr.isZero And (startPolyText <> "" Or cPolyTxt.getRemainingExpr(expr) <> "") Then
                For i As Integer = 0 To expr.id - 1
                    startPolyText += cPolyTxt.getExpr(i).str
                Next
                combinedPoly.startPoly = startPolyText
                combinedPoly.add(cPolyTxt.getRemainingExpr(expr), "Adding #0# to an expression does not change the value of the expression.", 3, "", "", False, False, False)
                Return combinedPoly
            End If
            ' Terms that neither formed a group nor were claimed by one are kept in order as
            ' leftOver, in front of the combined fraction.
            If Not had_combined_terms And Not needs_combining(expr.id) Then
                leftOver += expr.str
                needs_combining(expr.id) = True
            End If
        Next
        If combinedExpr <> "" Then
            stepOne = ""
            nextOne = ""
            startations = ""
            stepHold = New StepHolder(Nothing)
            newPoly = New PolyStr(combinedExpr)
            For Each expr As ExprStr In newPoly.getExprAll
                ' The numerators are joined without their denominators, keeping each term's
                ' operator and the unsigned numerator text, so that the sum can be simplified on
                ' its own.
                stepOne += expr.oper + expr.numerator.absNoSign
            Next
            For Each expr As ExprStr In cPolyTxt.getExprAll
                If Not needs_combining(expr.id) Then remainNum += expr.str
            Next
            remainDen += remainNum
            ' The numerator steps are displayed as leftOver+(...) over the shared denominator,
            ' followed by the terms that were set aside.
            combinedPoly.startPoly = startPolyText + leftOver + "+("
            combinedPoly.endPoly = ")/" + denDone + remainDen
            If cPolyTxt.hasVariable Then
                stepText = "Combine the numerators of all expressions that have common denominators."
            Else
                stepText = "Combine the numerators of all fractions that have common denominators."
            End If
            combinedPoly.add(stepOne, stepText, 2, "", "", False, False, False)
            ' Simplifies the bare numerator sum and demotes its steps to level 3. Only the last
            ' step returns to level 2, and it gets a summary text when simplifying took more than
            ' one step.
            stepHold = (New PolyOper(stepOne, probInfo)).simplify()
            stepHold.changeDetailLevel(3, False)
            combinedPoly.merge(stepHold)
            If stepHold.stepCount > 1 Then
                combinedPoly.changeDetailLevelLastStep(2, "Combine all like terms in the numerator.")
            Else
                combinedPoly.changeDetailLevelLastStep(2, False)
            End If
            ' Clears the frame before the final merge, so the last simplification acts on the full
            ' expression now held in combinedPoly.last.
            combinedPoly.startPoly = ""
            combinedPoly.endPoly = ""
            combinedPoly.merge((New ComplexPolyOper(combinedPoly.last, probInfo, True, False, False, _forceToSingle, False, True, False, False, False, False, False).simplifyExpressions(True, False)))
        End If
        Return combinedPoly
    End Function


    ''' <summary>
    ''' Multiplies the first pair of terms joined by "*", multiplying numerators and denominators
    ''' separately. Terms in front of the pair are kept in oneStart, and terms after it are appended
    ''' unchanged once actionOn is set. Only one product is formed per call.
    ''' </summary>
    Public Function multiplyTermsOnce(ByVal poly As PolyStr) As StepHolder
        Dim currExpr As ExprStr
        Dim actionOn As Boolean
        Dim polyList As ArrayList = poly.getExprAll().Clone
        Dim multPoly As StepHolder = New StepHolder(Nothing)
        Dim multipliedPoly As StepHolder
        Dim denominPoly As StepHolder
        Dim corrPolyList As ArrayList = polyList.Clone
        Dim stepText, leftedOver, remainEx As String
        Dim prevExpr As ExprStr = New ExprStr
        Dim multiNEx As ExprStr
        Dim oneStart As String = ""
        Dim detailStep As String
        Dim exprDiv As String

        actionOn = False
        leftedOver = ""
        For Each term As ExprStr In poly.getExprAll()
            ' Once a product has been formed, each later term is only collected, so the loop
            ' finishes without further work.
            If actionOn Then
                oneStart += term.str
                Continue For
            End If
            ' prevExpr starts as an empty ExprStr, so a leading "*" term is multiplied against
            ' that empty expression.
            If term.oper = "*" And Not actionOn Then
                multipliedPoly = (multiplySimpleTerms(prevExpr.numerator, term.numerator))
                denominPoly = (multiplySimpleTerms(prevExpr.denominator, term.denominator))
                If Not prevExpr.hasVariable And Not term.hasVariable Then detailStep = "Multiplication_and_Division.htm"
                ' The "{" divider is used when one side has division but the other is not a
                ' fraction. In every other case the product is written with "/".
                If (term.hasDivision And Not prevExpr.isFraction) Or (prevExpr.hasDivision And Not term.isFraction) Then
                    exprDiv = "{"
                Else
                    exprDiv = "/"
                End If
                ' A negative denominator is kept in parentheses in the shown step, and the whole
                ' fraction is then simplified by ExprOper. All sub-steps are demoted to level 3
                ' except the last one.
                If (New ExprStr(denominPoly.last)).isNegative Then
                    multiNEx = New ExprStr(multipliedPoly.last + exprDiv + denominPoly.last)
                    stepText = "Multiply #" + prevExpr.str + "# by #" + term.removeMultDot.str + "# to get #" + multiNEx.str + "#."
                    Dim negEx As String = multiNEx.oper + multiNEx.numerator.absNoSign + exprDiv + "(" + multiNEx.denominator.str + ")"
                    multPoly.startPoly = oneStart
                    multPoly.endPoly = poly.getRemainingExpr(term)
                    multPoly.add(negEx, stepText, 2, "", detailStep, False, False, False)
                    multPoly.merge((New ExprOper(negEx, probInfo, False, False, False, False, False, False, False, False, False, False, False, False, False, False)).simplify())
                    multPoly.changeDetailLevel(3, False)
                    multPoly.changeDetailLevelLastStep(2, stepText)
                    oneStart += multiNEx.oper + multiNEx.absNoSign
                    actionOn = True
                ElseIf multipliedPoly.last <> "" Then
                    multiNEx = New ExprStr(multipliedPoly.last + exprDiv + denominPoly.last)
                    multiNEx.cleanFraction()
                    polyList.Remove(prevExpr)
                    polyList.Remove(term)
                    multipliedPoly.changeDetailLevel(3, False)
                    denominPoly.changeDetailLevel(3, False)
                    denominPoly.removeFrontOper()
                    multPoly.startPoly = oneStart
                    multPoly.endPoly = Nothing
                    stepText = "Multiply #" + prevExpr.str + "# by #" + term.removeMultDot.str + "# to get #" + multiNEx.str + "#."
                    ' For a fractional product, the numerator steps are shown first with the
                    ' unmultiplied denominators behind them. The denominator steps are then shown
                    ' after the new numerator and divider. The step text goes only on the final
                    ' step.
                    If multiNEx.isFraction Then
                        If term.isFraction And prevExpr.isFraction Then
                            multPoly.endPoly += exprDiv + "(" + term.denominator.str + "*" + prevExpr.denominator.str + ")" + poly.getRemainingExpr(term)
                        ElseIf term.isFraction Then
                            multPoly.endPoly += exprDiv + term.denominator.str + poly.getRemainingExpr(term)
                        ElseIf prevExpr.isFraction Then
                            multPoly.endPoly += exprDiv + prevExpr.denominator.str + poly.getRemainingExpr(term)
                        End If
                        multPoly.merge(multipliedPoly)
                        multPoly.startPoly = oneStart + multiNEx.oper + multiNEx.numerator.absNoSign + exprDiv
                        multPoly.endPoly = poly.getRemainingExpr(term)
                        multPoly.merge(denominPoly)
                        multPoly.startPoly = oneStart
                        multPoly.endPoly = poly.getRemainingExpr(term)
                        multPoly.changeDetailLevelLastStep(2, stepText, detailStep, False)
                    Else
                        multPoly.endPoly = poly.getRemainingExpr(term)
                        multipliedPoly.changeDetailLevelLastStep(2, stepText, detailStep, False)
                        multPoly.merge(multipliedPoly)
                    End If
                    If multiNEx.isFraction Then
                        oneStart += multiNEx.oper + multiNEx.absNoSign()
                    Else
                        oneStart += multiNEx.oper + multiNEx.absNoSign
                    End If
                    actionOn = True
                End If
            Else
                ' A term not preceded by "*" is passed into oneStart as prevExpr, and it becomes
                ' the left factor for the next term.
                polyList.Remove(prevExpr)
                oneStart += prevExpr.str
                prevExpr = term
            End If
        Next
        actionOn = False
        ' The step name and auto-enter flag are set only when a multiplication was recorded.
        If multPoly.last <> "" Then
            multPoly.addStepNameandIdToLast("Multiplying Terms", 6, "Basic Algebraic Operations")
            multPoly.setLastAutoEnterStep()
        End If
        Return multPoly
    End Function

    ''' <summary>
    ''' Returns display markup for term after a factor is cancelled. The coefficient is shown as the
    ''' crossed-out original, with the new value placed before it for the first term (term1) and
    ''' after it for the second. Numerator or denominator decides whether the new value is wrapped
    ''' in E or S tags. For term 6 reduced to 3 as the first numerator, firstPart is
    ''' "&lt;E&gt;3&lt;e&gt;&lt;X&gt;6&lt;x&gt;".
    ''' </summary>
    Public Function setupCrossout(ByVal term As TermStr, ByVal reduced As TermStr, ByVal result As TermStr, ByVal term1 As Boolean, ByVal numer As Boolean) As String
        Dim firstPart As String
        Dim varst As String
        Dim crossout As String
        Dim subNum As String
        Dim subVal As String
        Dim subVal2 As String
        ' The new coefficient is shown only when it differs from the original and its absolute
        ' value is not one. In every other case only the crossed-out coefficient is written.
        If term.value.ToTermStr().initStr.replaceFrontPlus() <> result.value.ToTermStr().initStr.replaceFrontPlus() AndAlso Not (New ValueStr(result.value.abs())).isOne Then
            If term1 And numer Then
                firstPart = "<E>" + result.value.absNoSign + "<e><X>" + term.value.absNoSign + "<x>"
            ElseIf term1 And Not numer Then
                firstPart = "<S>" + result.value.absNoSign + "<s><X>" + term.value.absNoSign + "<x>"
            ElseIf Not term1 And numer Then
                firstPart = "<X>" + term.value.absNoSign + "<x><E>" + result.value.absNoSign + "<e>"
            ElseIf Not term1 And Not numer Then
                firstPart = "<X>" + term.value.absNoSign + "<x><S>" + result.value.absNoSign + "<s>"
            End If
        Else
            firstPart = "<X>" + term.value.absNoSign + "<x>"
        End If

        For Each varst In term.varList
            If reduced.hasVariable(varst) Then
                ' When the power left after reduction equals the term's power and is not one, the
                ' whole variable and its exponent are crossed out together. Any pending text is
                ' written in front of it.
                If reduced.getPower(varst, 1).str = term.getPower(varst, 1).str And reduced.getPower(varst, 1).isNotOne Then
                    crossout += subVal + "<X>" + varst + "<E>" + term.getPower(varst, 1).removeFrontOper + "<e><x>"
                    subVal = ""
                Else
                    ' In this case the variable is crossed out and its original power is left
                    ' open, so the remaining power can follow in an E tag before the closing tag.
                    If term.getPower(varst, 1).isNotOne Then
                        subNum = "<X>" + varst + "<E>" + term.getPower(varst, 1).removeFrontOper + "<x>"
                        subVal = subVal + subNum
                        If result.getPower(varst, 1).isNotOne Then subVal += "<E>" + result.getPower(varst, 1).removeFrontOper + "<e>"
                        subVal += "<e>"
                    Else
                        subVal += "<X>" + varst + "<x>"
                    End If
                End If
            Else
                ' Variables not in the reduced factor are written as they are, with any power in
                ' an E tag.
                If term.getPower(varst, 1).isNotOne Then
                    subNum = varst + "<E>" + term.getPower(varst, 1).removeFrontOper + "<e>"
                    subVal = subVal + subNum
                Else
                    subVal += varst
                End If
            End If
        Next
        crossout += subVal
        ' A bare coefficient of 1 is left out when a variable follows it.
        If (New TermStr(firstPart)).isOne And crossout <> "" Then
            setupCrossout = crossout
        Else
            setupCrossout = firstPart + crossout
        End If
        ' Removing "<x><X>" joins crossed-out spans that touch into one span, so "<X>6<x><X>x<x>"
        ' becomes "<X>6x<x>".
        setupCrossout = setupCrossout.Replace("<x><X>", "")
        Return setupCrossout
    End Function


    ''' <summary>
    ''' Walks the product chain and tries cancelling between each "*" term and the term before it,
    ''' wherever either one is a fraction. It returns as soon as one pair yields steps. Earlier
    ''' terms are gathered in alreadyStart to frame the steps.
    ''' </summary>
    Private Function cancelTermsOnce(ByVal poly As PolyStr) As StepHolder
        Dim tempExpr As String, prevExpr As ExprStr, nextExpr As String
        Dim canceledPoly As StepHolder = New StepHolder(Nothing)
        prevExpr = New ExprStr
        Dim alreadyStart, stepText1, stepText2, frontExpr, endExpr As String
        For Each expr As ExprStr In poly.getExprAll
            ' Steps from the pair are framed by the earlier terms and by the text after expr. An
            ' empty merge leaves last empty, so the walk continues.
            If expr.oper = "*" And (expr.isFraction Or prevExpr.isFraction) Then
                canceledPoly.startPoly = alreadyStart
                canceledPoly.endPoly = poly.getRemainingExpr(expr)
                canceledPoly.merge((cancelSimpleTermsOnce(prevExpr, expr)))
                If canceledPoly.last <> "" Then Return canceledPoly
                alreadyStart += prevExpr.str
            Else
                alreadyStart += prevExpr.str
            End If
            prevExpr = New ExprStr(expr.str)
        Next
        Return canceledPoly
    End Function

    ''' <summary>
    ''' Runs cancelSimpleTerms twice. The second pass uses the two expressions parsed back from the
    ''' first result, so a second common factor can also be cancelled.
    ''' </summary>
    Private Function cancelSimpleTermsOnce(ByVal expr1 As ExprStr, ByVal expr2 As ExprStr) As StepHolder
        Dim nExpr1 As ExprStr
        Dim nExpr2 As ExprStr
        Dim canceledPoly As StepHolder = New StepHolder(Nothing)
        Dim cancelOne As StepHolder

        nExpr1 = New ExprStr(expr1.str)
        nExpr2 = New ExprStr(expr2.str)
        Dim nextCancel As StepHolder = cancelSimpleTerms(nExpr1, nExpr2)
        If nextCancel.last <> "" Then
            Dim temp As PolyStr = New PolyStr(nextCancel.last)
            canceledPoly.merge(nextCancel)
            ' The first result must parse into at least two expressions, since the pair is rebuilt
            ' from expressions 0 and 1.
            nExpr1 = New ExprStr(temp.getExpr(0).str)
            nExpr2 = New ExprStr(temp.getExpr(1).str)
        End If
        ' When the first pass found nothing, the second call repeats on the unchanged pair.
        nextCancel = cancelSimpleTerms(nExpr1, nExpr2)
        canceledPoly.merge(nextCancel)
        Return canceledPoly
    End Function


    ''' <summary>
    ''' Tries reducing the first numerator against the second denominator, and otherwise the first
    ''' denominator against the second numerator. Each successful path adds a level-3 step with
    ''' crossout markup, saved in saveCrossoutStep, then a level-2 step with the reduced expression.
    ''' If the reduction of 4/6 gives 2/3 with factor 2, the display crosses out 4 in favour of 2
    ''' and 6 in favour of 3.
    ''' </summary>
    Private Function cancelSimpleTerms(ByVal expr1 As ExprStr, ByVal expr2 As ExprStr) As StepHolder
        Dim reduce1 As StepHolder = New StepHolder(Nothing)
        Dim newTermFinal, stepText, stepText2, newExpr, temp, ptext As String
        Dim reduce2 As StepHolder = New StepHolder(Nothing)
        Dim randVar1, randVar2, randVar3, tempRand As ExprStr
        ' Fractional exponents and parentheses are not handled, so an empty holder is returned and
        ' the caller sees no steps.
        If expr1.hasFracExp Or expr2.hasFracExp Or expr1.hasParen Or expr2.hasParen Then Return reduce1
        ' Decimal coefficients and complex exponents skip the reduction. reduce2 then stays empty,
        ' and the code moves on to the second pairing.
        If Not expr1.numerator.value.isDecimal And Not expr2.denominator.value.isDecimal And Not expr1.hasComplexExp And Not expr2.hasComplexExp Then
            temp = expr1.numerator.str + "/" + expr2.denominator.str
            reduce2 = (New SimpleExprOper(temp, probInfo, False, False, False, False)).reduce
        End If
        If reduce2.last <> "" Then
            randVar3 = New ExprStr(reduce2.last)
            randVar2 = New ExprStr(reduce2.reduceStepRemoved)
            ' randVar2 is the removed factor and randVar3 is the reduced quotient. Its numerator
            ' replaces the first numerator and its denominator replaces the second denominator.
            newTermFinal = expr1.oper + setupCrossout(expr1.numerator, randVar2.numerator, randVar3.numerator, True, True)
            If expr1.isFraction Then newTermFinal += "/" + expr1.denominator.str
            newTermFinal += expr2.numerator.str + "/"
            newTermFinal += setupCrossout(expr2.denominator, randVar2.numerator, randVar3.denominator, False, False)
            stepText = "Cancel the common factor of #" + reduce2.reduceStepRemoved + "# "
            If expr1.isFraction Then
                stepText2 = "from the numerator of the first term #" + expr1.str + "# and the denominator of the second term #" + expr2.removeMultDot.str + "#."
            Else
                stepText2 = "from the first term #" + expr1.str + "# and the denominator of the second term #" + expr2.removeMultDot.str + "#."
            End If
            reduce1.add(newTermFinal, stepText + stepText2, 3, "", "", False, False, False)
            reduce1.saveCrossoutStep = newTermFinal
            ' The reduced expression keeps the first denominator and the second numerator as they
            ' were, and adds the reduced denominator only if one remains.
            newExpr = randVar3.numerator.str
            If expr1.isFraction Then newExpr += "/" + expr1.denominator.str
            newExpr += expr2.numerator.str
            If randVar3.isFraction Then newExpr += "/" + randVar3.denominator.str
            stepText = "Cancel the common factor of #" + reduce2.reduceStepRemoved + "# "
            reduce1.reduceStepRemoved = reduce2.reduceStepRemoved
            reduce1.add(newExpr, stepText + stepText2, 2, "", "", False, False, False)
        ElseIf expr1.isFraction Then
            If Not expr2.numerator.value.isDecimal And Not expr1.denominator.value.isDecimal And Not expr1.hasComplexExp And Not expr2.hasComplexExp Then
                temp = expr2.numerator.removeMultDot.str + "/" + expr1.denominator.str
                reduce2 = (New SimpleExprOper(temp, probInfo, False, False, False, False)).reduce
            End If
            If reduce2.last <> "" Then
                randVar1 = New ExprStr(reduce2.last)
                randVar2 = New ExprStr(reduce2.reduceStepRemoved)
                newTermFinal = expr1.numerator.str + "/"
                newTermFinal += setupCrossout(expr1.denominator, randVar2.numerator, randVar1.denominator, True, False)
                newTermFinal += expr2.oper + setupCrossout(expr2.numerator, randVar2.numerator, randVar1.numerator, False, True)
                ' setupCrossout writes coefficients without their sign, so a negative second
                ' factor marked by "*-" has the minus put back after every "*".
                If expr2.str.IndexOf("*-") >= 0 Then newTermFinal = newTermFinal.Replace("*", "*-")
                If expr2.isFraction Then newTermFinal += "/" + expr2.denominator.str
                stepText = "Cancel the common factor of #" + reduce2.reduceStepRemoved + "# "
                If expr2.isFraction Then
                    stepText2 = "in the denominator of the first term #" + expr1.str + "# and the numerator of the second term #" + expr2.removeMultDot.str + "#."
                Else
                    stepText2 = "in the denominator of the first term #" + expr1.str + "# and the second term #" + expr2.removeMultDot.str + "#."
                End If
                reduce1.reduceStepRemoved = reduce2.reduceStepRemoved
                reduce1.add(newTermFinal, stepText + stepText2, 3, "", "", False, False, False)
                reduce1.saveCrossoutStep = newTermFinal
                newExpr = expr1.numerator.str
                If randVar1.isFraction Then newExpr = newExpr & "/" & randVar1.denominator.str
                ' The second factor is rebuilt from the reduced numerator with any leading plus
                ' removed, followed by its original denominator if it had one.
                newExpr = newExpr & "*" & randVar1.numerator.initStr.replaceFrontPlus
                If expr2.isFraction Then newExpr = newExpr & "/" & expr2.denominator.str
                stepText = "Reduce the expression by removing the common factor of #" + reduce2.reduceStepRemoved + "# "
                reduce1.add(newExpr, stepText + stepText2, 2, "", "", False, False, False)
            End If
        End If
        Return reduce1
    End Function

End Class
