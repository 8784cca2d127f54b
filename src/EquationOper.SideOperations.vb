' Turns one equation or inequality into a sequence of explained solving steps: dividing every term
' by a value, simplifying or factoring either side, and moving terms across the equals sign. Every
' method reads and then replaces the shared field cEqTxt, so each call starts from the equation
' left by the previous one, and callers such as moveSides depend on that order. Steps pile up in a
' StepHolder, which pairs each equation with its explanation and a detail level. Before one side's
' steps are merged, startPoly or endPoly is set to the untouched side so that retVal.last can be
' parsed back into a full EquationStr.
Partial Public Class EquationOper

    ''' <summary>
    ''' Help page attached to every step in moveToRightSide and moveToLeftSide, the two methods that
    ''' describe a move as adding or subtracting the same value on both sides.
    ''' </summary>
    Const addPrincipUrl As String = "Addition_Principle.htm"

#Region "Divide Each Term"
    '------------------------------------------------------------------
    ' Divide Each Term
    '------------------------------------------------------------------

    Friend Function divideEachTerm(ByVal divExpr As ComplexExprStr, Optional ByVal explIn As String = "", Optional ByVal noSimp As Boolean = False, Optional ByVal divideIt As Boolean = False, Optional ByVal eachExpr As Boolean = False, Optional ByVal forceToSingle As Boolean = False) As StepHolder
        Dim retVal As New StepHolder
        Dim expl As String

        ' Dividing by one changes nothing and dividing by zero is undefined, so both skip the
        ' whole division and return a holder with no steps from this branch.
        If Not divExpr.isOne And Not divExpr.isZero Then
            ' Keeps the equation as it was before dividing, because the fraction and term-count
            ' checks further down must look at the original sides, not the divided ones.
            Dim oldEq As New EquationStr(cEqTxt.str)

            Dim outStr As String = cEqTxt.leftSide.divideEachTerm(divExpr, eachExpr)

            ' A negative divisor reverses an inequality, so flipEqual is used in place of the
            ' current sign; for a plain equation the sign stays as it is.
            If divExpr.isNegative Then outStr &= cEqTxt.flipEqual() Else outStr &= cEqTxt.equal

            outStr &= cEqTxt.rightSide.divideEachTerm(divExpr, eachExpr)

            ' A fraction or -1 is worded as multiplying by its inverse. For example, dividing by
            ' 2/3 reads "Multiply each term ... by 3/2".
            If divExpr.isFraction Or divExpr.isNegOne Then
                expl = "Multiply each term in the " & cEqTxt.equationType() & " by #" & divExpr.invert & "#"
            Else
                expl = "Divide each term in the " & cEqTxt.equationType() & " by #" & divExpr.str & "#"
            End If
            If explIn <> "" Then expl &= explIn Else expl &= "."
            If divExpr.isNegative And cEqTxt.isInequality Then expl &= "  When multiplying or dividing both sides of an inequality by a negative value, flip the direction of the inequality sign."

            ' The division itself is recorded at detail level 2, and the level-1 wording for it is
            ' written at the end of the function.
            retVal.add(outStr, expl, 2)

            ' cEqTxt is re-parsed from the divided text because simplifyLeftSide and
            ' simplifyRightSide read the field directly.
            cEqTxt = New EquationStr(outStr)

            Dim leftRetVal As New StepHolder
            ' If the divisor was typed with a decimal and the left side had one term, the left
            ' side is simplified in one step worded as cancelling the common factor, and the usual
            ' left-side helper is skipped.
            If divExpr.initStr.hasDecimal And oldEq.leftSide.numberOfTerms = 1 Then
                ' The current right side is attached as the suffix, so that the added step, and
                ' therefore leftRetVal.last, is a whole equation that can be parsed on the next
                ' lines.
                leftRetVal.endPoly = cEqTxt.equal & cEqTxt.rightSide.str
                Dim outTerm As String = New PolyOper(New EquationStr(outStr).leftSide.str, probInfo).simplify.last
                leftRetVal.add(outTerm, "Cancel the common factor of #" & divExpr.str & "#.", 2)
                ' The suffix is cleared once it has been used, so that it does not carry over into
                ' later steps.
                leftRetVal.endPoly = ""
                cEqTxt = New EquationStr(leftRetVal.last)
            Else
                ' With noSimp, the left side is simplified with dontMultiply set and no dividing
                ' out. Otherwise, dividing out happens only when forceToSingle is off.
                If noSimp Then leftRetVal = simplifyLeftSide(True, False, , forceToSingle) Else leftRetVal = simplifyLeftSide(False, Not forceToSingle, , forceToSingle)
            End If
            Dim rightRetVal As StepHolder
            If noSimp Then rightRetVal = simplifyRightSide(divideIt, forceToSingle, True) Else rightRetVal = simplifyRightSide(divideIt, forceToSingle, False)

            'if there's a fraction on the left, the cancel comment, otherwise the multiply out comment.
            If oldEq.leftSide.hasFraction Or Not divExpr.isFraction And Not divExpr.numerator.frontTerm.isNegOne Then expl = "Simplify the left-hand side of the " & cEqTxt.equationType() & " by canceling the common factors." Else expl = "Simplify the left-hand side of the " & cEqTxt.equationType() & " by multiplying out all the terms."
            ' When simplifying took several steps, they are pushed down to level 3 and only the
            ' final step carries the summary text at levels 1 and 2.
            If leftRetVal.stepCount > 1 Then
                leftRetVal.changeDetailLevel(3)
                leftRetVal.changeDetailLevelLastStep(1, expl)
                leftRetVal.changeDetailLevelLastStep(2, expl)
                ' If simplifying the left side hit a division by zero, the steps so far are kept,
                ' the problem is marked complete and the right side is never added.
                If leftRetVal.divideByZero Then
                    retVal.merge(leftRetVal)
                    If retVal.last <> "" Then cEqTxt = New EquationStr(retVal.last)
                    retVal.problemComplete = True
                    Return retVal
                End If
            End If
            'if there's a fraction on the right, the cancel comment, otherwise the multiply out comment.
            If oldEq.rightSide.hasFraction Or Not divExpr.isFraction And Not divExpr.numerator.frontTerm.isNegOne Then expl = "Simplify the right-hand side of the " & cEqTxt.equationType() & " by simplifying each term." Else expl = "Simplify the right-hand side of the " & cEqTxt.equationType() & " by multiplying out all the terms."
            If rightRetVal.stepCount > 1 Then
                rightRetVal.changeDetailLevel(3)
                rightRetVal.changeDetailLevelLastStep(1, expl)
                rightRetVal.changeDetailLevelLastStep(2, expl)
            End If

            ' Left steps are merged before right steps, so retVal.last reflects the right-side
            ' simplification, which was built from the already simplified left side.
            retVal.merge(leftRetVal)
            retVal.merge(rightRetVal)
            If retVal.last <> "" Then cEqTxt = New EquationStr(retVal.last)
        End If

        ' Unlike the earlier check, -1 is not singled out here, so at level 1 a divisor of -1 is
        ' worded as "Divide". This wording overwrites the level-1 text of whatever step ended up
        ' last.
        If divExpr.isFraction Then
            expl = "Multiply each term in the " & cEqTxt.equationType() & " by #" & divExpr.invert & "#"
        Else
            expl = "Divide each term in the " & cEqTxt.equationType() & " by #" & divExpr.str & "#"
        End If


        If explIn <> "" Then expl &= explIn Else expl &= "."
        retVal.changeDetailLevelLastStep(1, expl)

        Return retVal
    End Function
#End Region

#Region "Simplify Both Sides"
    '------------------------------------------------------------------
    ' Simplify Both Sides
    '------------------------------------------------------------------

    Private Function simplifyLeftSide(ByVal dontMultiply As Boolean, ByVal divideIt As Boolean, Optional ByVal expandIt As Boolean = False, Optional ByVal forceToSingle As Boolean = False) As StepHolder
        Dim retVal As New StepHolder
        Dim tempStep As New StepHolder
        ' Steps on the left side are stored with "= right side" appended, so each one shows the
        ' full equation.
        retVal.endPoly = cEqTxt.equal & cEqTxt.rightSide.str
        ' The final argument is true only when the left side holds the variable being solved for
        ' and expandIt was not requested.
        tempStep = New PolyOper(cEqTxt.leftSide.str, probInfo, dontMultiply, forceToSingle, True, , divideIt, , , cEqTxt.leftSide.hasVariable(var) And Not expandIt).simplify()
        ' An empty result leaves cEqTxt untouched and returns an empty holder, so callers can
        ' merge it without any check.
        If tempStep.last <> "" Then
            cEqTxt = New EquationStr(tempStep.last & cEqTxt.equal & cEqTxt.rightSide.str)
            retVal.merge(tempStep)
        End If

        Return retVal
    End Function

    Public Function simplifyRightSide(ByVal divideIt As Boolean, Optional ByVal forceNoDivide As Boolean = False, Optional ByVal noMultiply As Boolean = False) As StepHolder
        Dim retVal As New StepHolder
        Dim tempStep As New StepHolder
        ' Right-side steps are stored with the current left side and sign placed in front.
        retVal.startPoly = cEqTxt.leftSide.str & cEqTxt.equal
        ' This call fills the same positional slots as simplifyLeftSide, but the fifth argument is
        ' False here and True there.
        tempStep = New PolyOper(cEqTxt.rightSide.str, probInfo, noMultiply, forceNoDivide, False, , divideIt, , , cEqTxt.rightSide.hasVariable(var)).simplify()

        If tempStep.last <> "" Then
            cEqTxt = New EquationStr(cEqTxt.leftSide.str & cEqTxt.equal & tempStep.last)
            retVal.merge(tempStep)
        End If

        Return retVal
    End Function

#End Region

#Region "Simplify Both Sides Expressions"
    '------------------------------------------------------------------
    ' Simplify Both Sides Expressions
    '------------------------------------------------------------------

    Private Function simplifyExprLeftSide(ByVal dontMultiply As Boolean, ByVal divideIt As Boolean) As StepHolder
        Dim retVal As New StepHolder
        Dim tempStep As New StepHolder
        retVal.endPoly = cEqTxt.equal & cEqTxt.rightSide.str
        ' The simplification is done entirely by ComplexPolyOper.simplifyExpressions, and the
        ' method's own parameters are not passed on.
        tempStep = New ComplexPolyOper(cEqTxt.leftSide.str, probInfo).simplifyExpressions()
        If tempStep.last <> "" Then
            cEqTxt = New EquationStr(tempStep.last & cEqTxt.equal & cEqTxt.rightSide.str)
            retVal.merge(tempStep)
        End If

        Return retVal
    End Function

    Public Function simplifyExprRightSide(ByVal divideIt As Boolean, Optional ByVal forceNoDivide As Boolean = False, Optional ByVal noMultiply As Boolean = False) As StepHolder
        Dim retVal As New StepHolder
        Dim tempStep As New StepHolder
        retVal.startPoly = cEqTxt.leftSide.str & cEqTxt.equal
        tempStep = New ComplexPolyOper(cEqTxt.rightSide.str, probInfo).simplifyExpressions()

        ' Only a result that is not empty replaces cEqTxt, so a side with nothing to simplify
        ' keeps the current equation.
        If tempStep.last <> "" Then
            cEqTxt = New EquationStr(cEqTxt.leftSide.str & cEqTxt.equal & tempStep.last)
            retVal.merge(tempStep)
        End If

        Return retVal
    End Function

#End Region

#Region "Factor Each Side"
    '------------------------------------------------------------------
    ' Factor Each Side
    '------------------------------------------------------------------

    Private Function factorEachLeftSide(Optional ByVal dontMultiply As Boolean = False) As StepHolder
        Dim retVal As New StepHolder
        Dim tempStep As New StepHolder
        retVal.endPoly = cEqTxt.equal & cEqTxt.rightSide.str
        ' dontMultiply is passed both to the constructor and to factorExpr.
        tempStep = New ComplexPolyOper(cEqTxt.leftSide.str, probInfo, dontMultiply).factorExpr(dontMultiply)
        If tempStep.last <> "" Then
            cEqTxt = New EquationStr(tempStep.last & cEqTxt.equal & cEqTxt.rightSide.str)
            retVal.merge(tempStep)
        End If

        Return retVal
    End Function

    Private Function factorEachRightSide() As StepHolder
        Dim retVal As New StepHolder
        Dim tempStep As New StepHolder
        retVal.startPoly = cEqTxt.leftSide.str & cEqTxt.equal
        ' The right side is always factored with True passed to factorExpr, whatever the caller
        ' wants.
        tempStep = New ComplexPolyOper(cEqTxt.rightSide.str, probInfo).factorExpr(True)

        If tempStep.last <> "" Then
            cEqTxt = New EquationStr(cEqTxt.leftSide.str & cEqTxt.equal & tempStep.last)
            retVal.merge(tempStep)
        End If

        Return retVal
    End Function

#End Region

#Region "Simplify"
    '------------------------------------------------------------------
    ' Simplify
    '------------------------------------------------------------------
    Public Function simplify(ByVal divideOut As Boolean, Optional ByVal expand As Boolean = False) As StepHolder
        Dim retVal As New StepHolder

        ' When every term is a log, both sides are expanded instead of simplified. cEqTxt is
        ' replaced after each expansion.
        If cEqTxt.everyTermIsLog Then
            ' The left side is expanded first, with the right side appended so that the steps read
            ' as full equations.
            retVal.endPoly = cEqTxt.equal & cEqTxt.rightSide.str
            retVal.merge(New LogPolyOper(cEqTxt.leftSide.str, probInfo).expand)
            retVal.endPoly = ""
            If retVal.last <> "" Then cEqTxt = New EquationStr(retVal.last)
            ' The right side is expanded from the updated equation, with the new left side set as
            ' the prefix and the suffix cleared.
            retVal.startPoly = cEqTxt.leftSide.str & cEqTxt.equal
            retVal.endPoly = ""
            retVal.merge(New LogPolyOper(cEqTxt.rightSide.str, probInfo).expand)
            If retVal.last <> "" Then
                cEqTxt = New EquationStr(retVal.last)
            End If
            Return retVal
        Else
            ' The right side is simplified before the left. If that already marked the problem
            ' complete, the left side is left alone.
            retVal.merge(simplifyRightSide(divideOut, False, False))
            If retVal.problemComplete Then Return retVal
            retVal.merge(simplifyLeftSide(False, divideOut, expand))
        End If

        Return retVal
    End Function
#End Region

#Region "Move To Right"
    '------------------------------------------------------------------
    'MOVE TO RIGHT
    '------------------------------------------------------------------
    Private Function moveToRightSide() As StepHolder
        Dim outComment As String
        Dim outEq As String
        Dim navHelpURL As String = addPrincipUrl
        Dim retVal As New StepHolder

        Dim el As ComplexExprStr
        Dim outLeftSide As String
        Dim plusPartRight As String
        Dim addStr As String
        ' Terms with the variable stay on the left. Each constant met in the loop adds one level-3
        ' step showing it moved to the right with the opposite sign.
        For Each el In cEqTxt.leftSide.getExprAll
            If el.initStr.hasVariable(var) Then
                outLeftSide &= el.ToString()
            Else
                ' A subtracted constant is added to the right side; a nonzero added constant is
                ' subtracted. A constant of zero moves nothing.
                If el.oper = "-" Then
                    plusPartRight &= "+" & el.absNoSign
                    addStr = "by adding #" & el.absNoSign & "# to both sides"
                Else
                    If el.isZero = False Then
                        plusPartRight &= "-" & el.absNoSign
                        addStr = "by subtracting #" & el.absNoSign & "# from both sides"
                    End If
                End If

                ' The new left side is the variable terms kept so far, joined to what
                ' getRemainingExpr returns for el. An empty left side becomes "+0", so the
                ' equation is still parsed with a left side.
                outEq = outLeftSide & cEqTxt.leftSide.getRemainingExpr(el)
                If outEq = "" Then outEq = "+0" 'put in a "+0" if nothing is left over!
                ' If nothing has moved yet, for example because the first constant met was +0, the
                ' method returns at once with any steps collected so far.
                If plusPartRight = "" Then Return retVal
                outEq &= cEqTxt.equal & plusPartRight
                ' A right side of "+0" is dropped, so 2x+5=0 becomes 2x=-5 rather than 2x=-5+0. In
                ' the same way, 2x+5=11 gives 2x=-5+11.
                If cEqTxt.rightSide.addplus <> "+0" Then outEq &= cEqTxt.rightSide.addplus
                outComment = "Since #" & el.str & "# does not contain the variable to solve for, move it to the right-hand side of the " & cEqTxt.equationType() & " " & addStr & "."
                retVal.add(outEq, outComment, 3, , navHelpURL)
            End If
        Next

        If retVal.stepCount > 1 Then retVal.changeDetailLevelLastStep(2, "Move all terms not containing #" & var & "# to the right-hand side of the " & cEqTxt.equationType() & ".", navHelpURL) Else retVal.changeDetailLevelLastStepTutorial(2, navHelpURL)

        ' outEq is Nothing when no constant was moved, and VB compares Nothing as equal to "", so
        ' the simplifying below is skipped.
        If outEq <> "" Then
            Dim tempEqTxtA As New EquationStr(outEq)
            ' Only the right side, which now holds the moved constants, is simplified. In the
            ' example above, -5+11 becomes 6.
            retVal.startPoly = tempEqTxtA.leftSide.str & cEqTxt.equal
            Dim ts As StepHolder = New PolyOper(tempEqTxtA.rightSide.str, probInfo).simplify()
            If ts.stepCount > 1 Then
                ts.changeDetailLevel(3)
                ts.changeDetailLevelLastStep(2, "Simplify the right-hand side of the " & cEqTxt.equationType() & ".", navHelpURL)
            End If
            retVal.merge(ts)
            cEqTxt = New EquationStr(retVal.last)
            ' The level-1 summary is written after simplifying, so that it sits on the final
            ' equation.
            If retVal.stepCount > 1 Then retVal.changeDetailLevelLastStep(1, "Move all terms not containing #" & var & "# to the right-hand side of the " & cEqTxt.equationType() & ".", navHelpURL) Else retVal.changeDetailLevelLastStepTutorial(1, navHelpURL)
        End If

        Return retVal

    End Function
#End Region

#Region "Move To Left"
    '------------------------------------------------------------------
    'MOVE TO LEFT
    '------------------------------------------------------------------
    Private Function moveToLeftSide() As StepHolder
        Dim outComment, outEq As String
        Dim retVal As New StepHolder
        Dim navHelpURL As String = addPrincipUrl
        Dim el As ComplexExprStr
        Dim plusPartLeft, minusPartRight, outLeftSide, outRightSide, addStr As String

        ' Right-side terms that contain the variable are moved left with the opposite sign. Terms
        ' without it are gathered in minusPartRight and stay on the right.
        For Each el In cEqTxt.rightSide.getExprAll
            If el.initStr.hasVariable(var) Then
                If el.oper = "-" Then
                    plusPartLeft &= "+" & el.absNoSign
                    addStr = "by adding #" & el.absNoSign & "# to both sides"
                Else
                    plusPartLeft &= "-" & el.absNoSign
                    addStr = "by subtracting #" & el.absNoSign & "# from both sides"
                End If


                ' A left side of "+0" is replaced by the moved terms alone, not joined to them.
                If cEqTxt.leftSide.str = "+0" Then
                    outLeftSide = plusPartLeft
                Else
                    outLeftSide = cEqTxt.leftSide.addplus & plusPartLeft
                End If
                ' The right side is the constants kept so far plus whatever getRemainingExpr
                ' returns for el. So 3x=2x+4 gives 3x-2x on the left and 4 on the right.
                outRightSide = minusPartRight & cEqTxt.rightSide.getRemainingExpr(el)
                If outLeftSide = "" Then outLeftSide = "+0" 'put in a "+0" if nothing is left over!
                If outRightSide = "" Then outRightSide = "+0" 'put in a "+0" if nothing is left over!
                outEq = outLeftSide & cEqTxt.equal & outRightSide

                outComment = "Since #" & el.str & "# contains the variable to solve for, move it to the left-hand side of the " & cEqTxt.equationType() & " " & addStr & "."
                retVal.add(outEq, outComment, 3, , navHelpURL)
            Else
                minusPartRight &= el.str
            End If
        Next
        outComment = "Move all terms containing #" & var & "# to the left-hand side of the " & cEqTxt.equationType() & "."
        If retVal.stepCount > 1 Then retVal.changeDetailLevelLastStep(2, outComment, navHelpURL) Else retVal.changeDetailLevelLastStepTutorial(2, navHelpURL)

        ' Only the last move is simplified, and only its left side, where like terms with the
        ' variable now sit side by side.
        If outEq <> "" Then
            'just simplify the last step
            Dim tempEqTxtOut As New EquationStr(outEq)
            retVal.endPoly = cEqTxt.equal & tempEqTxtOut.rightSide.str
            retVal.merge(New PolyOper(tempEqTxtOut.leftSide.ToString(), probInfo).simplify)
            cEqTxt = New EquationStr(retVal.last)
            retVal.changeDetailLevelLastStep(1, outComment, navHelpURL)
        End If
        Return retVal
    End Function
#End Region

#Region "Move Sides"
    ''' <summary>
    ''' Simplifies both sides, moves constants to the right and then terms with the variable to the
    ''' left, and simplifies both sides again. Each call starts from the cEqTxt left by the one
    ''' before.
    ''' </summary>
    Public Function moveSides() As StepHolder
        Dim retVal As New StepHolder
        retVal.merge(simplifyLeftSide(False, True, , False))
        retVal.merge(simplifyRightSide(True))
        retVal.merge(moveToRightSide())
        retVal.merge(moveToLeftSide())
        retVal.merge(simplifyLeftSide(False, True))
        retVal.merge(simplifyRightSide(True))
        Return retVal
    End Function
#End Region

    Public Function moveAllVariablesToLeft(Optional ByVal noSimp As Boolean = False) As StepHolder

        Dim retVal As New StepHolder
        If Not noSimp Then retVal.merge(simplify(False))

        Dim el As ComplexExprStr
        Dim plusPartLeft, minusPartRight, outLeftSide, outRightSide, outComment, outEq As String
        For Each el In cEqTxt.rightSide.getExprAll
            ' hasVariable is called with no argument here, unlike moveToLeftSide, so terms with
            ' any variable are moved, not only those with var.
            If el.initStr.hasVariable Then
                If el.oper = "-" Then
                    plusPartLeft &= "+" & el.absNoSign
                Else
                    plusPartLeft &= "-" & el.absNoSign
                End If

                ' Unlike moveToLeftSide, a left side that is not "+0" is joined using its plain
                ' str, not addplus.
                If cEqTxt.leftSide.str = "+0" Then
                    outLeftSide = plusPartLeft
                Else
                    outLeftSide = cEqTxt.leftSide.str & plusPartLeft
                End If
                outRightSide = minusPartRight & cEqTxt.rightSide.getRemainingExpr(el)
                If outLeftSide = "" Then outLeftSide = "+0" 'put in a "+0" if nothing is left over!
                If outRightSide = "" Then outRightSide = "+0" 'put in a "+0" if nothing is left over!
                outEq = outLeftSide & cEqTxt.equal & outRightSide
                outComment = "Move #" & el.str & "# to the left-hand side of the " & cEqTxt.equationType() & " because it contains a variable."
                retVal.add(outEq, outComment, 3)
            Else
                minusPartRight &= el.str
            End If
        Next
        outComment = "Move all terms containing variables to the left-hand side of the " & cEqTxt.equationType() & "."
        retVal.changeDetailLevelLastStep(2, outComment)

        If outEq <> "" Then
            'just simplify the last step
            Dim tempEqTxtOut As New EquationStr(outEq)
            retVal.endPoly = cEqTxt.equal & tempEqTxtOut.rightSide.str
            ' With noSimp the left side is not simplified, and cEqTxt takes the last move step as
            ' it is.
            If Not noSimp Then retVal.merge(New PolyOper(tempEqTxtOut.leftSide.ToString(), probInfo).simplify)
            cEqTxt = New EquationStr(retVal.last)
            retVal.changeDetailLevelLastStep(1, outComment)
        End If

        Return retVal
    End Function

    Public Function moveAllElseToRight(Optional ByVal noSimp As Boolean = False, Optional ByVal forceArrange As Boolean = False) As StepHolder
        Dim retVal As New StepHolder

        Dim el As ComplexExprStr
        Dim plusPartRight, outLeftSide, outComment, outEq As String
        For Each el In cEqTxt.leftSide.getExprAll
            If el.initStr.hasVariable Then
                outLeftSide &= el.ToString()
            Else
                If el.oper = "-" Then
                    plusPartRight &= "+" & el.absNoSign
                ElseIf Not el.isZero Then
                    plusPartRight &= "-" & el.absNoSign
                End If
                ' Works like moveToRightSide: the kept variable terms are joined to the remaining
                ' expression, the negated constants go on the right, and the process stops early
                ' if nothing has moved yet.
                outEq = outLeftSide & cEqTxt.leftSide.getRemainingExpr(el)
                If outEq = "" Then outEq = "+0" 'put in a "+0" if nothing is left over!
                If plusPartRight = "" Then Return retVal
                outEq &= cEqTxt.equal & plusPartRight
                If cEqTxt.rightSide.addplus <> "+0" Then outEq &= cEqTxt.rightSide.addplus

                outComment = "Move #" & el.str & "# to the right-hand side of the " & cEqTxt.equationType() & " because it does not contain a variable."
                retVal.add(outEq, outComment, 3)
            End If
        Next
        outComment = "Move all terms not containing a variable to the right-hand side of the " & cEqTxt.equationType() & "."
        retVal.changeDetailLevelLastStep(2, outComment)

        If outEq <> "" Then
            Dim newEqTxt As New EquationStr(outEq)
            Dim ts As StepHolder

            ' The right side is simplified first, using the new left side as the prefix. The
            ' prefix is then cleared and the new right side becomes the suffix, so the left-side
            ' steps show the simplified right side.
            If Not noSimp Then
                retVal.startPoly = newEqTxt.leftSide.str & cEqTxt.equal

                ts = New PolyOper(newEqTxt.rightSide.str, probInfo).simplify()
                ts.changeDetailLevel(2)
                retVal.merge(ts)
                newEqTxt = New EquationStr(retVal.last)
                retVal.startPoly = ""
                retVal.endPoly = cEqTxt.equal & newEqTxt.rightSide.str
                ' A complex left side goes through PolyOper. Any other left side uses
                ' SimplePolyOper, which is the only one given forceArrange.
                If newEqTxt.leftSide.isComplex Then
                    ts = New PolyOper(newEqTxt.leftSide.str, probInfo).simplify()
                Else
                    ts = New SimplePolyOper(newEqTxt.leftSide.str, probInfo, , , , , , forceArrange).simplify()
                End If

                ts.changeDetailLevel(2)
                retVal.merge(ts)
            End If

            ' With noSimp, cEqTxt becomes the last move step; otherwise it becomes the result of
            ' the last simplification.
            cEqTxt = New EquationStr(retVal.last)
            retVal.changeDetailLevelLastStep(1, outComment)
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Parses the text as an ExprStr and returns whatever makeDecimalAndSimplify produces for it.
    ''' </summary>
    Public Function convertIneqSolutionToDecimal(ByVal instr As String) As String
        Dim templateExpr As New ExprStr(instr)
        Return templateExpr.makeDecimalAndSimplify
    End Function

End Class
