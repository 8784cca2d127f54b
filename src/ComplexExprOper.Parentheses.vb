' Rewrites a complex expression string one kind of change at a time, recording each change as a
' step in a StepHolder: simplifying inside parentheses, simplifying exponents, distributing and
' multiplying factors, removing single-term parentheses and expanding exponents. Each method reads
' the shared cExprTxt and, once it has produced steps, rebuilds cExprTxt from the step holder's
' last string, so the next method starts from the rewritten expression. The numerator is mostly
' handled before the denominator, and the denominator pass works from the numerator's result.
' Sub-steps come from PolyOper, SimplePolyOper and ComplexFactorOper. startPoly and endPoly carry
' the text around the part being changed, so merged sub-steps read as whole expressions. Several
' methods repeat a single pass until StepHolder.merge returns False.
Imports System.math

Partial Public Class ComplexExprOper
    Inherits ComplexRootPolyOper
    Implements IOperations

#Region " Not Used/Finished "


    ''' <summary>
    ''' Pairs each non-complex numerator factor with each non-complex denominator factor, then each
    ''' expression inside one with each inside the other. It divides the two with PolyOper, and the
    ''' first pair whose simplified numerator differs from the original numerator is rebuilt into
    ''' the full expression. That text is returned as a single step marked as a test step; if no
    ''' pair changes, the returned holder is empty.
    ''' </summary>
    Public Function cancelTermsIncorrectlyOnce() As StepHolder
        Dim cancelStep As New StepHolder
        Dim startStr As String = cExprTxt.numerator.frontTerm.str
        For Each numFact As FactorStr In cExprTxt.numerator.getFactors
            For Each denFact As FactorStr In cExprTxt.denominator.getFactors
                If Not numFact.insideParen.isComplex And Not denFact.insideParen.isComplex Then
                    For Each numExpr As ExprStr In numFact.insideParen.getExprAll
                        For Each denExpr As ExprStr In denFact.insideParen.getExprAll
                            Dim tmpCancel As StepHolder = New PolyOper(numExpr.str & "/(" & denExpr.str & ")", probInfo).simplify
                            Dim tmpExpr As New ExprStr(tmpCancel.last)
                            ' reduceStepRemoved supplies the reduced pieces that are spliced into
                            ' the rebuilt text, while last is used only to detect whether anything
                            ' cancelled.
                            Dim tmpReduce As New ExprStr(tmpCancel.reduceStepRemoved)
                            If Not tmpExpr.numerator.isEquivalentTo(numExpr.numerator) Then
                                ' Rebuilds the numerator as its front term, the factors before
                                ' numFact, the factor with numExpr swapped for the reduced
                                ' numerator, and the factors after it.
                                startStr = cExprTxt.numerator.frontTerm.str & cExprTxt.numerator.getPrecedingFactors(numFact) & "(" & _
                                                                      numFact.insideParen.getPrecedingExpr(numExpr) & _
                                                                      tmpReduce.numerator.str & _
                                                                      numFact.insideParen.getRemainingExpr(numExpr) & ")" & cExprTxt.numerator.getRemainingFactors(numFact)

                                startStr = startStr & "/" & cExprTxt.denominator.frontTerm.str & cExprTxt.denominator.getPrecedingFactors(denFact) & "(" & _
                                                                           denFact.insideParen.getPrecedingExpr(denExpr) & _
                                                                           tmpReduce.denominator.str & _
                                                                           denFact.insideParen.getRemainingExpr(denExpr) & ")" & cExprTxt.denominator.getRemainingFactors(denFact)

                                cancelStep.add(startStr, "Test", 2, "", "", False, False, False)
                                ' Returns at the first pair that cancels, so at most one test step
                                ' is ever produced per call.
                                cancelStep.setLastAsTestStepOnly()
                                Return cancelStep
                            End If
                        Next
                    Next
                End If
            Next
        Next
        Return cancelStep
    End Function

#End Region


    ''' <summary>
    ''' Calls reduceOnce repeatedly until merge reports that no new step was added, rebuilding
    ''' cExprTxt from the latest string before each pass and returning early once the problem is
    ''' complete.
    ''' </summary>
    Public Function reduce() As StepHolder Implements IOperations.reduce
        Dim reduceStep As New StepHolder
        Dim counter As Integer
        Do
            If reduceStep.last <> "" Then cExprTxt = New ComplexExprStr(reduceStep.last)
            If reduceStep.problemComplete Then Return reduceStep
            counter += 1
            ' Past ten passes, calling Add on the never-assigned ArrayList raises a
            ' NullReferenceException, which ends the loop instead of letting it run on.
            If counter > 10 Then
                Dim x As ArrayList
                x.Add(0)
            End If
        Loop While reduceStep.merge(reduceOnce)
        ' counter counts reduceOnce calls, including the final one that adds nothing. For example,
        ' counter = 3 means two passes produced steps, so the summary level-1 description is
        ' attached only when at least two reductions happened.
        If counter > 2 Then reduceStep.changeDetailLevelLastStep(1, "Reduce the expression by canceling out all common factors from the numerator and denominator.")
        Return reduceStep
    End Function
    Public Function simplifyInside(Optional ByVal forceArrange As Boolean = False) As StepHolder Implements IOperations.simplifyInside
        Dim simplifyInsideStep As New StepHolder
        'simplify both numerator and denominator's inParen without dividing it.
        'e.g. change (3x^3 - 9x)^3 to 27(x^3 - 3x)^3
        Dim polyOp As PolyOper
        Dim s As String
        Dim rootExpanded As Boolean
        ' Numerator pass. s collects the rebuilt numerator, starting with the expression operator
        ' and the front term stripped of its own sign, and each factor is appended either
        ' simplified or unchanged.
        If cExprTxt.numerator.parenDepth > 0 Then
            s = cExprTxt.oper & cExprTxt.numerator.frontTerm.removeFrontOper
            For Each fact As FactorStr In cExprTxt.numerator.getFactors
                Dim inParenStep As New StepHolder
                ' Root factors are copied through untouched.
                If Not fact.isRootFactor Then
                    simplifyInsideStep.startPoly = s & fact.beforeParen & fact.getOpenParenType
                    ' Powers are written between two carets ("^3^"). The numerator's closing text
                    ' keeps the factor's power (or the "&" that closes a log), the factors after
                    ' it, and the unchanged denominator.
                    simplifyInsideStep.endPoly = fact.getCloseParenType & IIf(fact.afterParen.IndexOf("&") >= 0, fact.afterParen, "^" & fact.power.str & "^") & cExprTxt.numerator.getRemainingFactors(fact) & cExprTxt.numerator.getAfterFactors
                    If cExprTxt.isFraction Then simplifyInsideStep.endPoly &= "/" & cExprTxt.denominator.str
                    Dim forceOnlyDivide As Boolean 'only has effect if fact.insidParen.numberofTerms = 1
                    ' VB's And binds tighter than Or, so this is true when (one term inside and
                    ' the expression is a fraction) or when _noMultiply is set.
                    If fact.insideParen.numberOfTerms = 1 And cExprTxt.isFraction Or _noMultiply Then forceOnlyDivide = True
                    Dim hasRootExpon As Boolean
                    If fact.insideParen.isComplex Then
                        hasRootExpon = True 'default to true, but set to false by expressions inside that are roots
                        For Each expr As ExprStr In fact.insideParen.getExprAll
                            Dim tmpStr As New ComplexExprStr(expr.str)
                            If tmpStr.isOnlyRoot Then
                                ' If a root inside the parentheses has an index equal to the
                                ' factor's exponent text (for example index 3 and power 3), the
                                ' PolyOper pass is skipped for this factor.
                                Dim rootTerm As New RootTermStr(fact.insideParen.str)
                                If CStr(rootTerm.index) = fact.power.insideParen.initStr.replaceFrontPlus Then hasRootExpon = False 'if not making complex number, then not root... so not first time simplifying rootpoly
                            End If
                        Next
                        If hasRootExpon Then
                            Dim onlyOne As Boolean
                            If fact.insideParen.numberOfTerms = 1 Then onlyOne = True
                            polyOp = New PolyOper(fact.insideParen.str, probInfo, forceOnlyDivide, _forceToSingle, False, False, _divideIt, False, False, onlyOne, True, False, False, False, False)
                            polyOp.factorCloseParenType = fact.getCloseParenType
                            polyOp.factorOpenParenType = fact.getOpenParenType
                            inParenStep = polyOp.simplify
                        End If

                    Else
                        inParenStep = New SimplePolyOper(fact.insideParen.str, probInfo, _forceToSingle, False, False, False, False, forceArrange, False, False, False, False, False, False).simplify
                    End If
                    ' An empty last means the inner simplifier made no change, so the original
                    ' factor text is kept.
                    If inParenStep.last <> "" Then
                        Dim tmpStr As New ComplexExprStr(inParenStep.last)
                        rootExpanded = False
                        ' A single non-complex term is also run through expandExp. If that yields
                        ' a step, the exponent has been absorbed into the result, so the "^power^"
                        ' text is cut from endPoly and not re-added to s.
                        If fact.insideParen.numberOfTerms = 1 And Not fact.insideParen.isComplex Then 'if simplified to be complex num, switch denominator.
                            Dim newRootSimplify As StepHolder = New ComplexExprOper(tmpStr.str, probInfo, False, False, False, False, False, False, False, False, False, False, False).expandExp()
                            If newRootSimplify.last <> "" Then
                                inParenStep = newRootSimplify
                                simplifyInsideStep.endPoly = simplifyInsideStep.endPoly.Replace("^" & fact.power.str & "^" & tmpStr.numerator.getRemainingFactors(fact) & tmpStr.numerator.getAfterFactors, tmpStr.numerator.getRemainingFactors(fact) & tmpStr.numerator.getAfterFactors)
                                rootExpanded = True
                            End If
                        End If
                        s = s & fact.beforeParen & fact.getOpenParenType & inParenStep.last & fact.getCloseParenType & IIf(fact.afterParen.IndexOf("&") >= 0, fact.afterParen, "")
                        ' The power is written back between carets only when it is not one and was
                        ' not absorbed by the expansion above.
                        If fact.power.isNotOne And Not rootExpanded Then s &= "^" & fact.power.str & "^"
                        simplifyInsideStep.merge(inParenStep)
                    Else
                        s &= fact.str
                    End If
                Else
                    s &= fact.str
                End If
            Next
            ' cExprTxt is rebuilt from s plus the untouched denominator only when some factor
            ' produced a step.
            If simplifyInsideStep.last <> "" Then
                Dim polyStr As String
                polyStr = s
                If cExprTxt.isFraction Then polyStr &= "/" & cExprTxt.denominator.str
                cExprTxt = New ComplexExprStr(polyStr)
            End If
        End If
        s = ""
        ' If the numerator pass finished the problem, the denominator is not processed.
        If simplifyInsideStep.problemComplete Then
            Return simplifyInsideStep
        End If
        ' Denominator pass. s restarts empty and collects the rebuilt denominator factors after
        ' the front term; startPoly carries the numerator, the slash, the front term and the
        ' factors already rebuilt.
        If cExprTxt.denominator.parenDepth > 0 Then
            Dim openChar As String
            Dim closeChar As String
            For Each fact As FactorStr In cExprTxt.denominator.getFactors
                Dim inParenStep As New StepHolder 'don't change numerator or denominator, since luckily, number already "divided out"
                openChar = fact.getOpenParenType
                closeChar = fact.getCloseParenType
                simplifyInsideStep.startPoly = cExprTxt.numerator.str & "/" & cExprTxt.denominator.frontTerm.str & s & fact.beforeParen & openChar
                simplifyInsideStep.endPoly = closeChar & fact.afterParen & cExprTxt.denominator.getRemainingFactors(fact)
                ' Only factors with several terms, a fraction, an imaginary part or a mixed number
                ' are simplified; single plain terms are copied unchanged.
                If fact.insideParen.numberOfTerms > 1 Or fact.insideParen.hasFraction Or fact.hasImag Or fact.insideParen.hasMixedNumber Then
                    If fact.insideParen.isComplex Then
                        polyOp = New PolyOper(fact.insideParen.str, probInfo)
                        polyOp.factorCloseParenType = fact.getCloseParenType
                        polyOp.factorOpenParenType = fact.getOpenParenType
                        inParenStep = polyOp.simplify()
                    Else
                        inParenStep = New SimplePolyOper(fact.insideParen.str, probInfo, False, False, False, False, False, forceArrange, False, False, False, False, False, False).simplify
                    End If
                    ' Unlike the numerator pass, the inner step is merged before checking whether
                    ' it produced anything.
                    simplifyInsideStep.merge(inParenStep)
                    If inParenStep.last <> "" Then
                        s &= openChar & inParenStep.last & closeChar
                    Else
                        s &= fact.str
                    End If
                    ' The exponent is read back from the simplified text, so a power produced by
                    ' the inner simplifier is re-attached after the closing parenthesis.
                    If New FactorStr(inParenStep.last).power.isNotOne Then s = s & "^" & New FactorStr(inParenStep.last).power.str & "^" 'polyop already does exponents, but if no polyop with 1 term, FactorOp doesn't do it.
                Else
                    s &= fact.str
                End If
            Next
            If simplifyInsideStep.last <> "" Then
                ' Here the whole expression comes from last, since startPoly and endPoly already
                ' wrap the denominator factor in its full context.
                cExprTxt = New ComplexExprStr(simplifyInsideStep.last)
            End If
        End If
        Return simplifyInsideStep
    End Function

    ''' <summary>
    ''' Simplifies only the exponent of one factor: the factor base plus "^" sits before the
    ''' PolyOper result and "^" after it. A factor whose power is one yields an empty holder.
    ''' </summary>
    Public Function simplifyExponentsOnce(ByVal fact As FactorStr) As StepHolder
        Dim multStepSingle As New StepHolder
        Dim polyStep As New StepHolder
        If fact.power.isNotOne Then
            multStepSingle.startPoly = fact.factorStr & "^"
            multStepSingle.endPoly = "^"
            polyStep.merge(New PolyOper(fact.power.insideParen.str, probInfo).simplify)
            multStepSingle.merge(polyStep)
        End If
        Return multStepSingle
    End Function
    Public Function simplifyExponents() As StepHolder
        'simplify poly so that each term only has one exponent. e.g. changes x^(3^2) to x^(3^2) = x^9
        'This is typically only done first and only if there's just one numerator/denom term
        'This code (just like SimplePolyOper counterpart) assumes only 1 numerator term, but can have many denominator terms
        Dim simplifyExponentsStep As New StepHolder
        ' startPoly grows with each factor that has no exponent, and endPoly gains the remaining
        ' factors each time a powered factor is simplified, so every merged exponent step sits
        ' inside the rest of the expression.
        simplifyExponentsStep.startPoly = cExprTxt.numerator.frontTerm.str
        If cExprTxt.isFraction Then simplifyExponentsStep.endPoly = "/" & cExprTxt.denominator.str
        Dim remainder As String
        For Each numFact As FactorStr In cExprTxt.numerator.getFactors
            If numFact.power.isNotOne Then
                remainder = cExprTxt.numerator.getRemainingFactors(numFact)
                simplifyExponentsStep.endPoly = remainder & simplifyExponentsStep.endPoly
                simplifyExponentsStep.merge(simplifyExponentsOnce(numFact))
            Else
                simplifyExponentsStep.startPoly &= numFact.str
            End If
        Next
        ' cExprTxt is rebuilt only if at least one exponent was simplified.
        If simplifyExponentsStep.last <> "" Then cExprTxt = New ComplexExprStr(simplifyExponentsStep.last)
        Return simplifyExponentsStep
    End Function


    ''' <summary>
    ''' Distributes the numerator's front term over the terms inside its parentheses, using
    ''' multiplyPolyValueOnce, and writes the step's detail text.
    ''' </summary>
    Private Function multiplyPolyValue() As StepHolder
        Dim mult As New StepHolder
        Dim det As String
        Dim subDet As String
        Dim finStep As New StepHolder
        Dim multStepSingle As New StepHolder
        With cExprTxt.numerator
            Dim polyOp As PolyOper

            det = "Distributive Property"
            finStep.increaseDetailOneLevel(1, det)
            ' Runs only when the front term is not a plain 1 (it is not one, has variables or has
            ' a root) and the numerator has at least one factor.
            If (Not .frontTerm.isOne Or Not .frontTerm.vars = "" Or .frontTerm.hasRoot) And .factorCount >= 1 Then 'only show single term mult log if more than 1 term inside paren... otherwise redundant
                ' With a leading "*" the result is wrapped in "*(" and ")", followed by the
                ' factors after the first one.
                If cExprTxt.oper = "*" Then
                    mult.startPoly = "*("
                    mult.endPoly = ")" & .getRemainingFactors(1)
                End If
                '**************************************************************
                'Multiply every term inside the paren by the term in front of the factor
                mult.merge(multiplyPolyValueOnce(cExprTxt.numerator))
                '**************************************************************
                Dim frontStr As String
                ' A front term of -1 is named as "-1" in the message.
                If .frontTerm.isNegOne Then frontStr = "-1" Else frontStr = .frontTerm.str
                subDet = "Multiply #" & frontStr & "# by each term inside the parentheses"
                ' With a denominator present, the denominator is appended after the product and
                ' both messages say "in the numerator."
                If cExprTxt.denominator.ToString <> "" Then
                    mult.endPoly &= "/" & cExprTxt.denominator.ToString
                    subDet &= " in the numerator."
                    det &= " in the numerator."
                Else
                    subDet &= "."
                    det &= "."
                End If
                ' When distributing took several steps, the last one gets a level-2
                ' sub-description and a level-1 summary; a single step gets only the level-1
                ' description.
                If mult.stepCount > 1 Then
                    mult.changeDetailLevelLastStep(2, subDet)
                    mult.changeDetailLevelLastStep(1, det)
                Else
                    mult.changeDetailLevelLastStep(1, subDet)
                End If

                If mult.last <> "" Then
                    cExprTxt = New ComplexExprStr(mult.last)
                End If

            End If

        End With
        Return mult
    End Function

    ''' <summary>
    ''' Repeats multiplyFOIL until no new step is merged, rebuilding cExprTxt before each pass and
    ''' using the same ten-pass guard as reduce.
    ''' </summary>
    Private Function multiplyPoly() As StepHolder
        'change (2x+1)(4x^2-5) into: 8x^2-10x+4x^2-5
        'order of operations (Solving both numerator and denominator) has been taken care of already
        Dim multSumStep As New StepHolder
        Dim tempStr As String = cExprTxt.str
        Dim loopCount As Integer
        Do
            If multSumStep.last <> "" Then cExprTxt = New ComplexExprStr(multSumStep.last)
            loopCount += 1
            If loopCount > 10 Then
                Dim x As ArrayList
                x.Add(0)
            End If
        Loop While multSumStep.merge(multiplyFOIL)

        Return multSumStep

    End Function

    Private Function multiplyFOIL() As StepHolder
        Dim multStep As New StepHolder
        Dim multStepSingleTop As New StepHolder
        Dim multStepSingleRoot As New StepHolder
        ' Multiplies numerator factors only when there are at least two; the denominator is
        ' carried unchanged through endPoly.
        If cExprTxt.numerator.factorCount > 1 Then
            If cExprTxt.denominator.ToString <> "" Then
                multStep.endPoly = "/" & cExprTxt.denominator.ToString
            End If
            multStepSingleTop = multiplyFOILOnce(cExprTxt.numerator)
            multStep.merge(multStepSingleTop)
        End If
        Return multStep
    End Function


    ''' <summary>
    ''' With the ten-pass guard, repeats removeParenMakeFront until a pass adds nothing.
    ''' </summary>
    Public Function removeParenFront() As StepHolder
        'loop through removeParenMakeFront until nothing done anymore, then do Remove Paren Front for numerator
        Dim rpStep As New StepHolder
        Dim loopCount As Integer
        Do
            If rpStep.last <> "" Then cExprTxt = New ComplexExprStr(rpStep.last)
            loopCount += 1
            If loopCount > 10 Then
                Dim x As ArrayList
                x.Add(0)
            End If
        Loop While rpStep.merge(removeParenMakeFront())
        ' A summary level-1 description is added only when more than one step was recorded;
        ' otherwise the last step's level-1 text is turned off.
        If rpStep.stepCount > 1 Then
            rpStep.changeDetailLevelLastStep(1, "Remove the single term factors from the expression.")
        Else
            rpStep.changeDetailLevelLastStep(1, False)
        End If
        Return rpStep
    End Function

    Private Function removeParenMakeFront() As StepHolder
        Dim loops As Integer
        Dim rpStep As New StepHolder
        ' Only fractions are handled. For any other expression the result is empty, so the loop in
        ' removeParenFront stops after one pass.
        If cExprTxt.isFraction Then
            Dim rpStepNum As StepHolder = removeParenMakeFrontNumerator()
            rpStep.merge(rpStepNum)
            If rpStep.last <> "" Then
                ' The numerator result is applied to cExprTxt before the denominator pass, so the
                ' denominator method sees the updated numerator.
                cExprTxt = New ComplexExprStr(rpStep.last)
                loops += 1
            End If
            Dim rpStepDen As StepHolder = removeParenMakeFrontDenominator()
            rpStep.merge(rpStepDen)

            If rpStepDen.last <> "" Then
                cExprTxt = New ComplexExprStr(rpStep.last)
                loops += 1
            End If
        End If
        ' loops is 2 only when both the numerator and the denominator changed. Those steps are
        ' pushed to detail level 3 and summarised at level 2.
        If loops > 1 Then
            'add simplification step if front term and factor both move to front so no factor left and loopcount > 0)
            rpStep.changeDetailLevel(3, False)
            rpStep.changeDetailLevelLastStep(2, "Remove all extra parentheses from the expression.")
        Else
            rpStep.changeDetailLevelLastStep(1, False)
        End If
        Return rpStep

    End Function
    ''' <summary>
    ''' Finds the first denominator factor that is a single plain term (not root, absolute value,
    ''' percent, factorial or mixed number, and power one), removes its parentheses and returns at
    ''' once. totalStr collects the factors skipped before it so they can be put back.
    ''' </summary>
    Private Function removeParenMakeFrontDenominator() As StepHolder
        Dim rpStep As New StepHolder
        Dim totalStep As New StepHolder
        With cExprTxt.denominator
            Dim det As String
            Dim totalStr As String
            For Each fact As FactorStr In .getFactors
                Dim tmpStr As String
                If fact.insideParen.numberOfTerms = 1 And Not fact.isRootFactor And Not fact.isAbsFactor And Not fact.power.isNotOne And Not fact.hasPercent And Not fact.hasFactorial And Not fact.hasMixedNumber Then
                    If Not fact.insideParen.getExpr(0).isFraction Then
                        ' With a front term other than 1, the front term and the factor are
                        ' multiplied through PolyOper, wrapped as numerator/( … ).
                        If Not .frontTerm.isOne Then
                            rpStep.startPoly = cExprTxt.numerator.str & "/("
                            rpStep.endPoly &= ")" & totalStr & .getRemainingFactors(fact)
                            Dim polyOp As New PolyOper(.frontTerm.str & "*" & fact.insideParen.str, probInfo)
                            Dim polyStep As StepHolder = polyOp.simplify
                            tmpStr = "Multiply #" & .frontTerm.str & "# by #" & fact.insideParen.str & "# to get #" & polyStep.last & "#."
                            rpStep.add(.frontTerm.str & "*" & fact.insideParen.str, tmpStr, 2, "", "", False, False, False)
                            rpStep.merge(polyStep)
                            totalStep.merge(rpStep)
                            Return totalStep
                        Else
                            ' A factor of (1) is dropped. If it was the whole denominator with a
                            ' front term of 1, only the numerator remains; otherwise the front
                            ' term, earlier factors and later factors stay in the denominator.
                            If fact.insideParen.getExpr(0).isOne Then
                                If cExprTxt.denominator.factorCount = 1 And cExprTxt.denominator.frontTerm.isOne Then
                                    totalStep.startPoly = ""
                                    totalStep.endPoly = ""
                                    totalStep.add(cExprTxt.numerator.str, "Dividing any expression by #1# does not change the value of the expression.", 2, "", "", False, False, False)
                                Else
                                    totalStep.startPoly = ""
                                    totalStep.endPoly = "/" & cExprTxt.denominator.frontTerm.str & totalStr & cExprTxt.denominator.getRemainingFactors(fact)
                                    totalStep.add(cExprTxt.numerator.str, "Dividing any expression by #1# does not change the value of the expression.", 2, "", "", False, False, False)
                                End If
                            ElseIf Not fact.isSpecialFactor Then
                                totalStep.startPoly = cExprTxt.numerator.str & "/"
                                totalStep.endPoly = totalStr & .getRemainingFactors(fact)
                                If fact.id = 0 Then 'If first factor.
                                    If fact.insideParen.getExpr(0).isNegative Then
                                        det = "Move the minus sign from the denominator to the front of the expression."
                                    Else
                                        det = "Remove the parentheses around the #" & fact.insideParen.str & "# in the denominator."
                                    End If

                                Else
                                    det = "Remove the parentheses in the denominator and move the single term to the front of the expression."
                                End If

                                ' A negative single term sends its sign to the front. The three
                                ' branches cover an expression already starting with "*-" (an
                                ' explicit -1* is inserted), a leading "*" (the minus goes inside
                                ' "*(-"), and otherwise a "-(" prefix; each is closed by the ")"
                                ' on endPoly.
                                If fact.insideParen.getExpr(0).isNegative Then 'move negative to top
                                    If cExprTxt.str.StartsWith("*-") Then 'if (-1/2)*2
                                        totalStep.startPoly = "*(-1*" & cExprTxt.numerator.removeFrontOper & "/"
                                    ElseIf cExprTxt.oper = "*" Then 'if (-1/2)*2
                                        totalStep.startPoly = "*(-" & cExprTxt.numerator.removeFrontOper & "/" 'if (-1/2)+2
                                    Else
                                        totalStep.startPoly = "-(" & totalStep.startPoly
                                    End If
                                    totalStep.endPoly &= ")"
                                    totalStep.add(fact.insideParen.getExpr(0).absNoSign, det, 3, "", "", False, False, False)
                                Else 'if positive inside paren of first factor (not negative inside parens)
                                    totalStep.add(fact.insideParen.initStr.replaceFrontPlus, det, 3, "", "", False, False, False)
                                End If
                            End If
                        End If
                        Return totalStep
                    Else
                        ' A fraction inside the parentheses: the denominator is rebuilt without
                        ' this factor, and if what remains is 1 the slash is dropped entirely.
                        Dim newDenom As String = .frontTerm.str & totalStr & .getRemainingFactors(fact)
                        Dim newStr As String = cExprTxt.numerator.str
                        If Not (New TermStr(newDenom)).isOne Then newStr &= "/" & newDenom
                        Dim multNewStr As ComplexExprStr
                        ' When the whole rest of the expression is 1, only the inverted fraction
                        ' remains, and its sign is the Xor of the fraction's sign and the
                        ' expression's sign. For example, a positive expression with the lone
                        ' factor (-2/3) gives True, so the result starts with "-", or "*-" when
                        ' the operator is "*".
                        If (New TermStr(newStr)).isOne Then
                            Dim fracInverted As ExprStr = fact.insideParen.getExpr(0)
                            If fracInverted.isNegative Xor cExprTxt.isNegative Then
                                If cExprTxt.oper <> "*" Then
                                    newStr = "-" & New ExprStr(fracInverted.invert).removeFrontOper
                                Else
                                    newStr = "*-" & New ExprStr(fracInverted.invert).removeFrontOper
                                End If

                            Else
                                If cExprTxt.oper <> "*" Then
                                    newStr = "+" & New ExprStr(fracInverted.invert).removeFrontOper
                                Else
                                    newStr = "*" & New ExprStr(fracInverted.invert).removeFrontOper
                                End If

                            End If

                            det = "To divide by #" & fracInverted.str & "#, multiply by the reciprocal of the fraction."
                        Else
                            det = "Multiply the factor by the rest of the expression to remove the fraction from the denominator.  To divide by a factor, multiply by the reciprocal of the factor."
                            ' Otherwise the rest of the expression is multiplied by the inverted
                            ' fraction, keeping a minus sign right after the "*" when the fraction
                            ' is negative.
                            If fact.insideParen.getExpr(0).isNegative Then
                                newStr = newStr & "*-" & New ExprStr(fact.insideParen.getExpr(0).invert).removeFrontOper
                            Else
                                newStr = newStr & "*" & New ExprStr(fact.insideParen.getExpr(0).invert).removeFrontOper
                            End If
                        End If
                        multNewStr = New ComplexExprStr(newStr)
                        rpStep.add(newStr, det, 3, "", "", False, False, False)
                        ' The product is simplified with PolyOper only when divideItOut on the new
                        ' string returns False, wrapping the result in "*(" and ")" when the
                        ' operator is "*".
                        If Not multNewStr.divideItOut(_divideIt) Then
                            Dim multStep As StepHolder = New StepHolder
                            If multNewStr.oper = "*" Then
                                multStep.startPoly = "*("
                                multStep.endPoly = ")"
                            End If
                            multStep.merge(New PolyOper(multNewStr.removeMultDot.str, probInfo).simplify)
                            rpStep.merge(multStep)
                        End If
                        Return rpStep
                    End If
                Else
                    totalStr &= fact.str
                End If
            Next
        End With
        Return rpStep
    End Function

    ''' <summary>
    ''' Finds the first numerator factor that is a single plain term (not special, root, absolute
    ''' value or mixed number, and power one), removes its parentheses or multiplies it into the
    ''' front term, and returns at once. totalStr keeps the factors skipped before it.
    ''' </summary>
    Private Function removeParenMakeFrontNumerator() As StepHolder
        Dim rpStep As New StepHolder
        Dim totalStep As New StepHolder
        With cExprTxt.numerator

            Dim totalStr As String
            For Each fact As FactorStr In .getFactors
                If fact.insideParen.numberOfTerms = 1 And Not fact.isSpecialFactor And Not fact.power.isNotOne And Not fact.isRootFactor And Not fact.isAbsFactor And Not fact.hasMixedNumber Then
                    If Not fact.insideParen.getExpr(0).isFraction Then
                        totalStep.endPoly = totalStr & .getRemainingFactors(fact)
                        ' With a front term other than 1, the front term is multiplied into the
                        ' factor; with a front term of 1, only the parentheses are removed in the
                        ' Else branch below.
                        If Not .frontTerm.isOne Then 'don't show multiply by 1 if 1*(x+2) in complex num... only 1*x+2 (simpler to factor outside postive or negative factor out)
                            totalStep.endPoly &= "/" & cExprTxt.denominator.str
                            Dim newTotalFact As String
                            Dim invFact As String
                            ' A front term of -1 and a non-negative term turns into the negated
                            ' term directly, with no "+(" wrapper.
                            If .frontTerm.isNegOne And Not fact.insideParen.getExpr(0).isNegative Then
                                invFact = "-" & fact.insideParen.getExpr(0).absNoSign
                                newTotalFact = "Multiply #-1# by #" & fact.insideParen.str & "# to get #" & invFact & "#."
                            Else
                                rpStep.startPoly = "+("
                                rpStep.endPoly &= ")"
                                If .frontTerm.isNegOne Then 'make sure don't do -2*(-3x...)
                                    ' "*+" is folded to "*" so a signed inner term does not leave
                                    ' a stray plus after the multiplication sign.
                                    invFact = ("-1*" & fact.insideParen.str).Replace("*+", "*")
                                    newTotalFact = "Multiply #-1# by #" & fact.insideParen.str & "# in the numerator."
                                Else
                                    invFact = (.frontTerm.str & "*" & fact.insideParen.str).Replace("*+", "*")
                                    newTotalFact = "Multiply #" & .frontTerm.str & "# by #" & fact.insideParen.str & "# in the numerator."
                                End If

                            End If
                            If newTotalFact = "" Then
                                If fact.id = 0 Then 'If first factor.
                                    If fact.insideParen.getExpr(0).isNegative Then
                                        newTotalFact = "Move the minus sign from the numerator to the front of the expression."
                                    Else
                                        newTotalFact = "Remove the parentheses from the numerator."
                                    End If

                                Else
                                    newTotalFact = "Remove the parentheses in the numerator and move the #" & fact.insideParen.str & "# inside of the expression."
                                End If
                            End If
                            ' Reached when the front term is -1 and the factor is (1): "-1" is
                            ' shortened to a bare "-", so no PolyOper factoring step is added.
                            If invFact = "-1" And cExprTxt.numerator.factorCount > 0 Then
                                invFact = "-"
                                rpStep.add(invFact, newTotalFact, 2, "", "", False, False, False)
                                totalStep.merge(rpStep)
                            Else
                                rpStep.add(invFact, newTotalFact, 2, "", "", False, False, False)
                                ' Any other product is passed through PolyOper.factor, and that
                                ' result is shown as one more level-1 step.
                                Dim polyStep As StepHolder = New PolyOper(invFact, probInfo).factor
                                polyStep.increaseDetailOneLevel(1, "Multiply #" & invFact & "# to get #" & polyStep.last & "# in the numerator.")
                                rpStep.merge(polyStep)
                                totalStep.merge(rpStep)
                            End If

                        Else
                            totalStep.endPoly &= "/" & cExprTxt.denominator.str
                            Dim det As String
                            If fact.id = 0 Then 'If first factor.
                                If fact.insideParen.getExpr(0).isNegative Then
                                    det = "Move the minus sign from the numerator to the front of the expression."
                                Else
                                    det = "Remove the parentheses from the numerator."
                                End If

                            Else
                                det = "Remove the parentheses in the numerator and move the single term to the front of the expression."
                            End If

                            ' A factor of (1) is removed when it is not the only thing left (other
                            ' factors exist or the front term is not 1). A factor of (-1) leaves
                            ' just "-". Otherwise the term is written with its sign, after the
                            ' numerator's operator when that operator is "*".
                            If (New ExprStr(fact.insideParen.str)).isOne And (.factorCount > 1 Or Not .frontTerm.isOne) Then
                                totalStep.add("", "Remove the factor of #1# from the expression.", 2, "", "", False, False, False)
                            ElseIf fact.insideParen.str = "-1" Then
                                totalStep.add("-", det, 2, "", "", False, False, False)
                            ElseIf .oper <> "*" Then
                                totalStep.add(fact.insideParen.addplus, det, 2, "", "", False, False, False)
                            Else
                                totalStep.add(.oper & fact.insideParen.addplus, det, 2, "", "", False, False, False)
                            End If
                        End If
                        Return totalStep
                    Else 'factor in numerator front factors combine be fraction (or reducable fraction)
                        ' A fraction inside the parentheses: the numerator is rebuilt without this
                        ' factor. If it becomes 1, the result is the operator plus 1 over the
                        ' denominator, and then it is multiplied by the fraction.
                        Dim newNum As String = .frontTerm.str & totalStr & .getRemainingFactors(fact) 'everything in fact but frontTerm.
                        Dim newStr As String
                        If (New TermStr(newNum)).isOne Then
                            newStr = .oper & "1/" & cExprTxt.denominator.str
                        Else
                            newStr = newNum & "/" & cExprTxt.denominator.str
                        End If

                        Dim newDet As String = "Multiply the factor by the rest of the expression to remove the fraction from the denominator.  To multiply by a factor in the denominator, multiply by 1 over the factor."
                        If fact.insideParen.getExpr(0).isNegative Then
                            newStr = newStr & "*-" & fact.insideParen.getExpr(0).removeFrontOper
                        Else
                            newStr = newStr & "*" & fact.insideParen.getExpr(0).removeFrontOper
                        End If
                        Dim multNewStr As New ExprStr(newStr)
                        totalStep.add(newStr, newDet, 3, "", "", False, False, False)
                        ' Simplifies the product with the caller's _noMultiply, _dontFactor,
                        ' _noDoubleTriple and _noMinimize settings.
                        Dim tmpPolyMult As StepHolder = New PolyOper(multNewStr.removeMultDot.str, probInfo, _noMultiply, False, False, False, False, False, _dontFactor, False, _noDoubleTriple, _noMinimize, False, False, False).simplify
                        Dim newPolyMult As New ComplexExprStr(tmpPolyMult.last)
                        If multNewStr.oper = "*" Then
                            ' When the simplified result starts with "+", it follows the "*"
                            ' directly with its front operator removed; otherwise it is wrapped in
                            ' "*(" and ")".
                            If newPolyMult.oper = "+" Then 'don't show (0)*
                                totalStep.startPoly = multNewStr.oper
                                tmpPolyMult.removeFrontOper()
                            Else
                                totalStep.startPoly = multNewStr.oper & "("
                                totalStep.endPoly = ")"
                            End If
                        End If
                        totalStep.merge(tmpPolyMult)
                        Return totalStep
                    End If
                Else
                    totalStr &= fact.str
                End If
            Next
        End With
        Return rpStep
    End Function
#Region "simpleExpandExp and expandExp"
    ''' <summary>
    ''' Runs ComplexFactorOper.simpleExpandExp on the numerator, with the denominator carried on
    ''' endPoly, and then on the denominator, with the numerator and slash on startPoly. cExprTxt is
    ''' rebuilt between the two so the denominator step sees the new numerator.
    ''' </summary>
    Public Function simpleExpandExp() As StepHolder
        Dim simpleExpandExpStep As New StepHolder
        If cExprTxt.isFraction Then simpleExpandExpStep.endPoly = "/" & cExprTxt.denominator.str
        simpleExpandExpStep.merge(New ComplexFactorOper(cExprTxt.numerator.str, probInfo, cExprTxt.isFraction, False).simpleExpandExp(False))
        If simpleExpandExpStep.last <> "" Then
            cExprTxt = New ComplexExprStr(simpleExpandExpStep.last)
        End If
        If cExprTxt.isFraction Then
            simpleExpandExpStep.startPoly = cExprTxt.numerator.str & "/"
            simpleExpandExpStep.endPoly = ""
            simpleExpandExpStep.merge(New ComplexFactorOper(cExprTxt.denominator.str, probInfo, True, False).simpleExpandExp(False))
        End If
        ' simplifyExpr runs only when some expansion took place, with the wrapping text cleared
        ' first so its steps are not surrounded a second time.
        If simpleExpandExpStep.last <> "" Then
            cExprTxt = New ComplexExprStr(simpleExpandExpStep.last)
            simpleExpandExpStep.startPoly = ""
            simpleExpandExpStep.endPoly = ""
            simpleExpandExpStep.merge(simplifyExpr())
        End If
        Return simpleExpandExpStep
    End Function

    ''' <summary>
    ''' Does nothing when _noExpand is set. Otherwise it repeats expandNewOnce until no new step is
    ''' merged, with the same ten-pass guard as reduce.
    ''' </summary>
    Public Function expandExp() As StepHolder
        Dim expandExpStep As New StepHolder
        Dim loopCount As Integer
        If Not _noExpand Then
            Do
                If expandExpStep.last <> "" Then cExprTxt = New ComplexExprStr(expandExpStep.last)
                loopCount += 1
                If loopCount > 10 Then
                    Dim x As ArrayList
                    x.Add(0)
                End If
            Loop While expandExpStep.merge(expandNewOnce)
        End If
        Return expandExpStep
    End Function

    ''' <summary>
    ''' Does one expandExp pass on the numerator and then on the denominator, in the same order and
    ''' with the same wrapping as simpleExpandExp, but with no simplifyExpr afterwards.
    ''' </summary>
    Private Function expandNewOnce() As StepHolder
        Dim expandNewOnceStep As New StepHolder
        If cExprTxt.isFraction Then expandNewOnceStep.endPoly = "/" & cExprTxt.denominator.str
        expandNewOnceStep.merge(New ComplexFactorOper(cExprTxt.numerator.str, probInfo, cExprTxt.isFraction, False).expandExp(False))
        If expandNewOnceStep.last <> "" Then
            cExprTxt = New ComplexExprStr(expandNewOnceStep.last)
        End If
        If cExprTxt.isFraction Then
            expandNewOnceStep.startPoly = cExprTxt.numerator.str & "/"
            expandNewOnceStep.endPoly = ""
            expandNewOnceStep.merge(New ComplexFactorOper(cExprTxt.denominator.str, probInfo, True, False).expandExp(False))
        End If
        If expandNewOnceStep.last <> "" Then cExprTxt = New ComplexExprStr(expandNewOnceStep.last)
        Return expandNewOnceStep
    End Function
#End Region
End Class
