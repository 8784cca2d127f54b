' Solves one-variable equations and records each step in StepHolder objects. quadraticEquation
' puts the current equation cEqTxt into zero form and reads a, b and c from its left side. It
' substitutes them into the quadratic formula, then simplifies the numerator, the radical and the
' denominator one at a time before solving the plus and minus branches. Equations of higher order
' go to findHighOrderRoots, which formats numeric Durand-Kerner roots; completeTheSquare gives a
' second route to a quadratic's roots, and findSlope reads slope and intercept from an equation
' solved for y. These methods read and reassign the shared cEqTxt, so later checks work from the
' last merged step rather than from the original input.
Imports algebra2Solved06.basEffects
Imports algebra2Solved06.changeRational


Partial Public Class EquationOper

#Region " Variables "

#End Region


#Region " Quadratic Methods "

    '**************************************************************
    '           Quadratic Equation
    '
    '   a(x^2) + bx + c=0
    '   root=-b +/- sqrt(b^2-4ac) /2a
    '
    '**************************************************************
    Public Function quadraticEquation(ByVal initialProb As Boolean, Optional ByVal showABC As Boolean = False, Optional ByVal dis As Boolean = False) As StepHolder
        Dim aStr, bStr As String
        Dim poly As PolyStr
        Dim stepClass As StepHolder
        Dim oStep As String
        Dim oAltStep As New StepHolder(Nothing)
        poly = New PolyStr
        stepClass = New StepHolder(Nothing)
        Dim aEx As String

        ' When cEqTxt(var) already holds, the fresh holder is returned without any steps.
        If cEqTxt(var) Or stepClass.problemComplete Then
            Return stepClass
        End If
        ' Both sides are simplified before setEqualToZero, so terms are already combined when they
        ' are moved across.
        If cEqTxt.rightSide.isComplex Then
            stepClass.merge(simplifyRightSide(True, False, False)) 'simplify the right side since it is complex
            stepClass.merge(simplifyRightSide(False, False, False))
        End If
        If cEqTxt.leftSide.isComplex Then
            stepClass.merge(simplifyLeftSide(False, False, True, False))
        End If

        stepClass.merge(setEqualToZero(True, False))

        ' A single-expression left side equal to zero with a negative leading term is divided
        ' through by -1, so -x^2+3x-2=0 becomes x^2-3x+2=0 and a is positive.
        If cEqTxt.leftSide.isComplex = False And cEqTxt.rightSide.isZero And cEqTxt.leftSide.getExpr(0).isNegative Then
            stepClass.merge(divideEachTerm(New ComplexExprStr("-1"), "", False, False, False, False))
        End If

        ' Each helper records its result as a step; if any step was added, cEqTxt is rebuilt from
        ' the newest one so the checks below see the normalised equation.
        If stepClass.last <> "" Then  'if not then the equation is already in the form of ax^2+bx+c=0
            cEqTxt = New EquationStr(stepClass.last)
        End If

        ' aEx keeps the normalised text for the linear case, which starts a new EquationOper from
        ' it.
        aEx = cEqTxt.str

        If cEqTxt.leftSide.isComplex Or cEqTxt.rightSide.isComplex Or cEqTxt(var) Then
            ' The test is true when the equation has no root, or has the variable inside a root,
            ' and either case ends the problem with a step saying the formula cannot be used.
            If (cEqTxt.hasRoot And Not (cEqTxt.hasVarInRoot())) = False Then 'quadratic with roots cannot be solved
                stepClass.add("Can't Use Quadratic Formula", "This equation cannot be solved using the quadratic formula.", 1, "", "", False, False, False)
                stepClass.problemComplete = True
                Return stepClass
            End If
        Else
            ' A first-order equation such as 2x-4=0 is passed to a new EquationOper's solve, and
            ' those steps are returned instead of the formula.
            If cEqTxt.order(var) = 1 Then
                stepClass.merge(New EquationOper(aEx, probInfo, var, False, False, False, False, False, False).solve(False, False, False, False, False, False))
                Return stepClass
            End If
        End If

        If cEqTxt.isQuadratic(var) Then
            Dim exstra, exstrb, exstrc As ExprStr
            If cEqTxt.leftSide.getExpr(0).isFraction Then   'multiply each term by the denominator if the first term is a fraction
                stepClass.merge(divideEachTerm(New ComplexExprStr(cEqTxt.leftSide.getExpr(0).str).getExprExceptVar(var), "", False, False, False, False))  'lcd
            End If

            poly = New PolyStr(cEqTxt.leftSide.str)

            'this code will find the first a, b, and c values of the quadratic.  even if the quad is not in order
            Dim inda, indb, indc As Integer
            ' The leading term is taken as a; the second term is b only if it holds the variable.
            ' For x^2+5 this gives indb=-1 and indc=1, for x^2+3x it gives indb=1 and indc=-1, and
            ' for x^2+3x-4 it gives indb=1 and indc=2.
            inda = 0
            If poly.getExpr(1).hasVariable(var) Then
                indb = 1
                If poly.numberOfTerms > 2 Then
                    If poly.c(var) <> "" Then
                        indc = 2
                    Else
                        indc = -1
                    End If
                Else
                    indc = -1
                End If
            Else
                indb = -1
                If poly.c(var) <> "" Then
                    indc = 1
                Else
                    indc = -1
                End If
            End If
            ' Each coefficient is its term with the variable removed; a missing b or c becomes
            ' "+0", and c is read only when the left side has at least two terms.
            exstra = New ExprStr(cEqTxt.leftSide.getExpr(inda).getExprExceptVar(var).str)
            If indb >= 0 And cEqTxt.leftSide.numberOfTerms > 1 Then
                exstrb = New ExprStr(cEqTxt.leftSide.getExpr(indb).getExprExceptVar(var).str)
            Else
                exstrb = New ExprStr("+0")
            End If
            If indc >= 0 And cEqTxt.leftSide.numberOfTerms >= 2 Then
                exstrc = New ExprStr(cEqTxt.leftSide.getExpr(indc).getExprExceptVar(var).str)
            Else
                exstrc = New ExprStr("+0")
            End If
            Dim bctest As New PolyStr(cEqTxt.leftSide.str)
            ' With more than three terms, a constant term that follows c is appended to c's text,
            ' so a constant split over two terms still counts as one c.
            If cEqTxt.leftSide.numberOfTerms > 3 Then
                If cEqTxt.leftSide.getExpr(indc + 1).hasVariable(var) = False Then
                    exstrc = New ExprStr(exstrc.str & cEqTxt.leftSide.getExpr(indc + 1).str)  'create 4 or 5 (ie with fraction) terms arrangement 
                End If
            End If
            ' In this step markup "\" stands for plus-or-minus and "~...~" encloses the radical,
            ' as the later step texts about the "++" and "-" portions of "\" show.
            aStr = var & cEqTxt.equal & "(-b\~b^2^-4ac~)/2a where a" & var & "^2^+b" & var & "+c=0"
            bStr = "Use the quadratic formula to find the solutions.  In this case, the values are #a=" & exstra.str & "#, #b=" & exstrb.str & "#, and #c=" & exstrc.str & "#."

            'Show the values of ABC for the sample problem buttons in the problem maker
            If showABC = True Then
                stepClass.add("a" & var & "^2^+b" & var & "+c=0", "Once the quadratic is in standard form, the values of #a#, #b#, and #c# can be found.", 1, "", "", False, False, False)
                stepClass.add("a=" & exstra.str & ", b=" & exstrb.str & ", and c=" & exstrc.str, "Use the standard form of the equation to find #a#, #b#, and #c# for this quadratic.", 1, "", "", False, False, False)
                ' With showABC, the method stops after listing a, b and c, and no formula or roots
                ' are produced.
                Return stepClass
            Else 'Otherwise just execute as normal
                stepClass.add(aStr, bStr, 1, "", "The_Quadratic_Formula.htm", False, False, False)
            End If

            ' Three versions of the formula with a, b and c permuted are attached as alternate
            ' steps; addAltStepToLast targets the most recent step, so these calls must come right
            ' after the formula step is added.
            stepClass.addAltStepToLast(var & cEqTxt.equal & "(-c\~c^2^-4ac~)/2a where a" & var & "^2^+b" & var & "+c=0") '-b+/-sqrtb^2-4ac/2a

            stepClass.addAltStepToLast(var & cEqTxt.equal & "(-a\~a^2^-4bc~)/2b where a" & var & "^2^+b" & var & "+c=0") '-b+/-sqrtb^2-4ac/2a

            stepClass.addAltStepToLast(var & cEqTxt.equal & "(-b\~a^2^-4bc~)/2b where a" & var & "^2^+b" & var & "+c=0") '-b+/-sqrtb^2-4ac/2a
            stepClass.addStepNameandIdToLast("Quadratic Formula Definition", 100, "Quadratic Formula")

            ' The a, b, c step is added at detail level 2, and its alternates swap the roles of
            ' the three values.
            stepClass.add("a=" & exstra.str & ", b=" & exstrb.str & ", and c=" & exstrc.str, "Use the standard form of the equation to find #a#, #b#, and #c# for this quadratic.", 2, "", "", False, False, False)
            stepClass.addAltStepToLast("a=" & exstra.str & ", b=" & exstrc.str & ", and c=" & exstrb.str)
            stepClass.addAltStepToLast("a=" & exstrb.str & ", b=" & exstrc.str & ", and c=" & exstra.str)
            stepClass.addAltStepToLast("a=" & exstrb.str & ", b=" & exstra.str & ", and c=" & exstrc.str)

            stepClass.addStepNameandIdToLast("Identifying a,b, and c of the Quadratic", 101, "Quadratic Formula")

            bStr = "Substitute in the values of #a=" & exstra.str & "#, #b=" & exstrb.str & "#, and #c=" & exstrc.str & "#."

            Dim strQFStart, strQFMid, neg, strQFEnd, strLeft, strRight, strLeft2, strLeft1, strDenom, strRight2 As String
            Dim complexSimpEH, quadEH As StepHolder


            strQFStart = var & cEqTxt.equal & "("
            strQFEnd = ")"

            ' In discriminant mode only b^2-4ac is substituted and simplified, and the method
            ' returns before any roots are computed.
            If dis Then
                stepClass.add("b^2^-4ac", "The discriminant of a quadratic is the expression inside the radical of the quadratic formula.", 1, "", "", False, False, False)

                stepClass.add("((" & exstrb.str & ")^2^-4(" & exstra.str & ")(" & exstrc.str & "))", _
                "Substitute in the values of #a#, #b#, and #c#.", 1, "", "", False, False, False)

                'join the steps of the simplify poly operation with the current step holder
                stepClass.merge(New PolyOper(stepClass.last, probInfo).simplify)

                Return stepClass
            End If

            ' A negative, fractional or radical b is wrapped in parentheses, so b=-3 gives
            ' "-(-3)", while b=+3 loses its leading plus and gives "-3"; both branches build the
            ' same radical and denominator.
            If exstrb.isNegative Or exstrb.isFraction Or exstrb.hasRoot Then
                neg = "-(" & exstrb.str & ")"
                strQFMid = "~((" & exstrb.str & ")^2^-4(" & exstra.str & ")(" & exstrc.str & "))~"
                strLeft = "(2(" & exstra.str & "))"
            Else
                neg = "-" & exstrb.initStr.replaceFrontPlus
                strQFMid = "~((" & exstrb.str & ")^2^-4(" & exstra.str & ")(" & exstrc.str & "))~"
                strLeft = "(2(" & exstra.str & "))"
            End If

            ' startPoly accumulates the already-simplified text to the left of the piece being
            ' simplified next, and endPoly holds the unsimplified remainder to its right.
            stepClass.startPoly = var & cEqTxt.equal & "("

            stepClass.add(neg & "\" & strQFMid & ")/" & strLeft, bStr, 1, "", "", False, False, False)
            stepClass.endPoly = "\" & strQFMid & ")/" & strLeft

            'simplify the numerator portion of the quadratic formula
            complexSimpEH = New ComplexPolyOper(neg, probInfo, False, False, False, False, False, False, False, False, False, False, False).simplify
            ' The -b part is simplified alone, and its steps are relabelled with the given
            ' explanation before they are merged.
            complexSimpEH.changeToHighSetMedLow("Simplify the numerator portion of the quadratic formula.")
            stepClass.merge(complexSimpEH)

            ' An empty last step means the simplification added nothing, so the unsimplified text
            ' is kept.
            If complexSimpEH.last <> "" Then
                strLeft2 = complexSimpEH.last
            Else
                strLeft2 = neg
            End If

            ' The simplified -b and the plus-or-minus sign move into startPoly, and only the
            ' denominator stays in endPoly while the radical is worked on.
            stepClass.startPoly = stepClass.startPoly & strLeft2 & "\"
            stepClass.endPoly = ")/" & strLeft

            'simplify the portion inside the radical of the quadratic formula
            quadEH = New PolyOper(strQFMid, probInfo).simplify
            ' The radicand is simplified with PolyOper and relabelled in the same way as the
            ' numerator.
            quadEH.changeToHighSetMedLow("Simplify the section inside the radical.")
            stepClass.merge(quadEH)

            If quadEH.last <> "" Then
                strLeft1 = quadEH.last
            Else
                strLeft1 = strQFMid
            End If
            ' Once the radical is done, the prefix runs up to the fraction bar and nothing
            ' follows, so only the denominator is simplified next.
            stepClass.startPoly = stepClass.startPoly & strLeft1 & ")/"
            stepClass.endPoly = ""

            'simplify the denominator of the quadratic formula
            complexSimpEH = New ComplexPolyOper(strLeft, probInfo, False, False, False, False, False, False, False, False, False, False, False).simplify
            complexSimpEH.changeToHighSetMedLow("Simplify the denominator of the quadratic formula.")
            stepClass.merge(complexSimpEH)

            ' A simplified denominator is wrapped in parentheses so that the whole numerator is
            ' divided by it.
            If complexSimpEH.last <> "" Then
                strDenom = "(" & complexSimpEH.last & ")"
            Else
                strDenom = strLeft
            End If
            stepClass.endPoly = ""

            stepClass.startPoly = ""

            'now simplify each side of the quadratic formula
            strRight = "(" & strLeft2 & "+" & strLeft1 & ")/" & strDenom
            ' Joining the parts can produce doubled signs: with -b as "-3" and the radical part as
            ' "+5", the plus branch "(-3++5)" becomes "(-3+5)".
            strRight = strRight.Replace("++", "+")
            strRight = strRight.Replace("-+", "-")

            'solving using the +
            strLeft = cEqTxt.equal

            Dim sr As New StepReplacer(True, False, "", False, False)
            Dim replaceSR As New StepHolder(Nothing)
            ' replaceOutEq returns a version of the branch in which parts are swapped for names
            ' that sr records in used; sr(name) gives back each value.
            strRight2 = sr.replaceOutEq(New EquationStr(strRight))

            stepClass.startPoly = var & cEqTxt.equal

            ' The plus branch is shown as a level-2 step before it is simplified.
            stepClass.add(strRight, "First, solve the #++# portion of #\#.", 2, "", "", False, False, False)

            Dim eoPos As New PolyOper(strRight2, probInfo)
            Dim phPos As StepHolder = eoPos.simplify
            ' After simplification, each recorded name is replaced by its value in every step of
            ' phPos, so the displayed steps show the original expressions.
            For Each strV As String In sr.used
                phPos.replaceVarWithValue(strV, sr(strV), "")
            Next
            ' For a nested call the branch steps go under one explanation; for the initial problem
            ' only the final step's detail level is changed to 1.
            If initialProb = False Then
                phPos.changeToHighSetMedLow("Simplify the expression to solve for the #++# portion of the #\#.")
            Else
                phPos.changeDetailLevelLastStep(1, False)
            End If
            stepClass.merge(phPos)
            ' The root is read from the merged step, which carries the "x=" in front.
            Dim posRoot As String = New EquationStr(stepClass.last).rightSide.str

            'solving using the -
            strRight = "(" & strLeft2 & "-" & strLeft1 & ")/" & strDenom
            ' In the minus branch, "(-3-+5)" becomes "(-3-5)".
            strRight = strRight.Replace("-+", "-")
            strRight = strRight.Replace("++", "+")
            stepClass.add(strRight, "Next, solve the #-# portion of #\#.", 2, "", "", False, False, False)
            Dim strRight1p As String = sr.replaceOutEq(New EquationStr(strRight)) 'leaves variables in for next step
            Dim eoNeg As New PolyOper(strRight1p, probInfo)
            Dim phNeg As StepHolder = eoNeg.simplify
            For Each strV As String In sr.used
                phNeg.replaceVarWithValue(strV, sr(strV), "")
            Next
            If initialProb = False Then
                phNeg.changeToHighSetMedLow("Simplify the expression to solve for the #-# portion of the #\#.")
            Else
                phNeg.changeDetailLevelLastStep(1, False)
            End If
            ' After this merge the last step holds the minus root, which is why posRoot was read
            ' before these steps were added.
            stepClass.merge(phNeg)

            stepClass.startPoly = ""

            Dim anwerarr As New ArrayList



            ' For an equation the two roots are joined as "var=r1,r2"; any other relation passes
            ' both roots to findSolutionSet to build the solution set.
            If cEqTxt.equal = "=" Then
                oStep = var & cEqTxt.equal & posRoot & "," & New EquationStr(stepClass.last).rightSide.str
                stepClass.add(oStep, "The final answer is the combination of both solutions.", 1, "", "", False, False, False)
            Else
                anwerarr.Add(New ComplexPolyStr(posRoot).initStr.replaceFrontPlus())
                anwerarr.Add(New EquationStr(stepClass.last).rightSide.initStr.replaceFrontPlus())
                stepClass.merge(findSolutionSet(cEqTxt.equal, anwerarr, Nothing, Nothing))
            End If
            ' cEqTxt now holds the final answer line, which the decimal check below reads.
            cEqTxt = New EquationStr(stepClass.last)

            'Put the decimal approximations in the answer line
            If initialProb = True AndAlso (cEqTxt(var) And Not cEqTxt.rightSide.hasVariable And cEqTxt.rightSide.hasRoot) Then

                'get the decimal approximation of each result
                Dim stk() As String = cEqTxt.rightSide.str.Split(",")
                ' Each comma-separated root is converted to a decimal and rounded to gRoundVar
                ' places, so the roots 1+√2 and 1-√2 give about 2.414 and -0.414 before the
                ' trailing comma is trimmed.
                Dim answerStr As String = ""
                For Each answer As String In stk
                    answerStr &= Math.Round(CDbl(New ExprStr(answer).makeDecimalAndSimplify(False)), basEffects.gRoundVar) & ","
                Next
                answerStr = answerStr.TrimEnd(",")

                ' The approximations are appended to the final step inside the <N>…<n> markers
                ' rather than added as a new step.
                stepClass.addToLastStep("<N>" & var & "APPROX" & answerStr & "<n>")
            End If

            ' problemComplete stops callers from solving further, and noGraphOverride is set on
            ' every return through the formula path.
            stepClass.problemComplete = True
            stepClass.noGraphOverride = True
            Return stepClass
        End If

        ' A non-quadratic equation with no variable in a denominator and an order above 2 is
        ' solved numerically; its steps are kept only when findHighOrderRoots produced a step.
        If cEqTxt.rightSide.hasVarInDenom(var) = False And cEqTxt.leftSide.hasVarInDenom(var) = False Then
            If cEqTxt.order > 2 Then
                Dim higherOrderSH As StepHolder = findHighOrderRoots()
                If higherOrderSH.last <> "" Then
                    stepClass.merge(higherOrderSH)
                    stepClass.problemComplete = True
                    oAltStep.merge(stepClass)
                End If
            Else
                ' For order 2 or lower, the result is an empty holder.
                oAltStep = New StepHolder(Nothing)
            End If
        End If

        ' For a nested call, the returned steps are pushed down one detail level under a single
        ' explanation.
        If initialProb = False Then
            oAltStep.increaseDetailOneLevel(1, "Use the quadratic formula to find the solutions to the equation.")
        End If

        ' On this path the normalisation steps in stepClass are returned only when higher-order
        ' roots were found and merged into oAltStep.
        Return oAltStep
    End Function

    'the complete the square command will take an equation and create trinomial square on one side of the equation.
    'once a trinomial square has been created the equation is solved by taking the root of both sides
    Public Function completeTheSquare(Optional ByVal dontTakeRoot As Boolean = False) As StepHolder
        ' Completing the square needs the leading coefficient to be 1 and the variable terms on
        ' the left before (b/2)^2 is added to both sides.
        Dim bStr, trin, sEnd As String
        Dim poly, olP As PolyStr
        Dim stepClass As New StepHolder(Nothing)
        poly = New PolyStr

        ' These five operations run in this fixed order, and each acts on cEqTxt as the previous
        ' one left it.
        stepClass.merge(simplifyLeftSide(False, True, False, False))
        stepClass.merge(simplifyRightSide(True, False, False))
        stepClass.merge(swapSides())
        stepClass.merge(moveToRightSide())
        stepClass.merge(moveToLeftSide())
        ' olP is taken before the division so that its first term supplies the leading
        ' coefficient.
        olP = New PolyStr(cEqTxt.leftSide.str)
        Dim aStr As String
        Dim newBeginningEq As StepHolder
        Dim startCstr As String
        Dim oEqTxt As EquationStr
        Dim pbStr As String

        ' A separate EquationOper sets a copy to zero, so the quadratic test does not change
        ' cEqTxt; if no step was made, the current text is used.
        Dim ceqn As String = New EquationOper(cEqTxt.str, probInfo, var, False, False, False, False, False, False).setEqualToZero(True, False).last
        If ceqn <> "" Then
            oEqTxt = New EquationStr(ceqn)
        Else
            oEqTxt = New EquationStr(cEqTxt.str)
        End If

        ' Dividing every term by the leading coefficient turns 2x^2+8x=10 into x^2+4x=5.
        stepClass.merge(divideEachTerm(New ComplexExprStr(New ComplexExprStr(olP.getExpr(0).str).getExprExceptVar(var).str), "", False, False, False, False))
        If oEqTxt.isQuadratic(var) And cEqTxt.leftSide.numberOfTerms > 1 Then
            olP = New PolyStr(cEqTxt.leftSide.str)
            ' Half of b is built as text and simplified: for x^2+6x=7 this gives (6)/2, then 3,
            ' and (3)^2 simplifies to 9.
            pbStr = "(" & New ExprStr(olP.b(var)).convertDecFrac.str & ")/2"
            sEnd = New PolyOper(pbStr, probInfo).simplify.last
            If sEnd = "" Then
                sEnd = pbStr
            End If
            startCstr = New PolyOper("(" & sEnd & ")^2^", probInfo).simplify.last
            Dim strField As String = " which is #" & startCstr & "#"
            'then add the square constant to each side of the equation
            aStr = cEqTxt.leftSide.str & startCstr & cEqTxt.equal & cEqTxt.rightSide.str & startCstr
            bStr = "To create a trinomial square on the left-hand side of the equation, add a value to both sides of the equation that is equal to the square of half the coefficient of #" & var & "#.  In this " & _
            "problem, add #(" & sEnd & ")^2^# to both sides of the equation."
            stepClass.add(aStr, bStr, 1, "", "Completing_the_Square.htm", False, False, False)

            'Call the simplify equation operation for the equation rather than the regular since the changeToHighSetMedLow 
            'must be in effect to get the correct instructions and steps for simplifying the polynomials appearing in the equation
            'The replacements were being lost with the regular order.

            newBeginningEq = New EquationOper(aStr, probInfo, var, False, False, False, False, False, False).simplify(True, False)
            ' The sides after adding the square are simplified as a whole equation; if nothing
            ' changed, cEqTxt keeps the unsimplified text.
            If newBeginningEq.last <> "" Then
                cEqTxt = New EquationStr(newBeginningEq.last)
            Else
                cEqTxt = New EquationStr(aStr)  'no changes to equation
            End If
            stepClass.merge(newBeginningEq)

            ' The factor reuses half of b, so x^2+6x+9 is written as (x+3)^2 equal to the
            ' simplified right side.
            trin = "(" & var & New TermStr(sEnd).addplus & ")"
            aStr = trin & "^2^=" & cEqTxt.rightSide.str
            bStr = "Factor the perfect trinomial square into #" & trin & "^2^#."
            stepClass.add(aStr, bStr, 1, "", "", False, False, False)
            stepClass.setLastAsCompleteSquareStep()
            ' With dontTakeRoot, the method stops at the factored square; otherwise a new
            ' EquationOper solves it by roots.
            If dontTakeRoot = False Then
                stepClass.merge(New EquationOper(aStr, probInfo, var, False, False, False, False, False, False).solve(False, False, False, False, False, False))
            End If
        Else
            ' Reached when the zero form is not quadratic in var, or when the left side has only
            ' one term.
            stepClass.add("Cannot solve by completing the square.", "This equation cannot be solved by completing the square.", 1, "", "", False, False, False)
            stepClass.altAnswers.Add("Always true")
            stepClass.altFormat = var & cEqTxt.equal & "4,-4"
        End If
        stepClass.noGraphOverride = True
        Return stepClass
    End Function

    ' Function to find the values of all the roots of a polynomial
    Public Function findHighOrderRoots() As StepHolder
        ' realnumbers counts the non-real roots kept, and it is this count that the step text
        ' reports as the number of imaginary solutions.
        Dim realnumbers As Integer
        Dim imagStr As String
        Dim stepClass As New StepHolder(Nothing)
        Dim strAns As String = ""
        Dim realStr As String
        Dim arrAnswer As New ArrayList
        realStr = ""
        imagStr = ""
        Dim tempStr As String

        Dim alternateanswer As String
        ' Only a single-variable equation with no complex left side and no variable in an exponent
        ' is searched; otherwise the holder is returned with no steps.
        If cEqTxt.leftSide.isComplex = False And cEqTxt.varListNoConstants().Count = 1 And cEqTxt.leftSide.hasVarInExp = False Then

            Dim drKer As PolyRootFinder = New PolyRootFinder(cEqTxt.str)

            Dim arr As ArrayList = drKer.durandKerner()

            ' Simplify answers and put into correct format
            For Each onevalue As ComplexNumber In arr
                ' A root counts as real when its imaginary part rounds to zero at gRoundVar
                ' places, so 1.00004+0.0000001i with three places is listed as the real root 1.
                If Math.Round(onevalue.imag, gRoundVar) = Math.Round(0, gRoundVar) Then
                    tempStr = New MathString(Math.Round(onevalue.real, gRoundVar)).addplus
                    realStr = realStr & tempStr & ","
                    arrAnswer.Add(tempStr)
                Else
                    tempStr = New MathString(Math.Round(onevalue.real, gRoundVar)).addplus & New MathString(Math.Round(onevalue.imag, gRoundVar) & "i").addplus
                    ' A root whose parts did not converge formats as "+NaN+NaNi" and is dropped.
                    If tempStr <> "+NaN+NaNi" Then imagStr = imagStr & tempStr & "," : realnumbers += 1
                End If
            Next

            realStr = realStr.TrimEnd(",")
            imagStr = imagStr.TrimEnd(",")


            'rewrite the answer in the format of real and imag solutions
            If realStr = "" Then
                If imagStr = "" Then
                    stepClass.add("No Convergence", "The Durand-Kerner method does not converge for this polynomial.", 1, "", "", False, False, False)
                    stepClass.problemComplete = True
                Else 'no real numbers but there are imaginary numbers present
                    strAns = "Real: No real number solutions <N> "
                    strAns &= "Imag: " & var & imagStr & "<n>"
                    stepClass.add(strAns, "There are no real number solutions to the polynomial equation.  There are #" & realnumbers & "# imaginary solutions.", 1, "", "", False, False, False)
                    alternateanswer = var & cEqTxt.equal & "3"
                    stepClass.altAnswers.Add(alternateanswer)
                    stepClass.problemComplete = True
                    stepClass.altFormat = alternateanswer
                End If
            Else ' real and maybe imaginary numbers
                strAns = "Real: " & var & cEqTxt.equal & realStr
                ' When there are no complex roots, the "Real: " label is removed, so the step
                ' reads as a plain solution such as "x=1,2".
                If imagStr <> "" Then strAns &= "<N>Imag: " & var & cEqTxt.equal & imagStr & "<n>" Else strAns = strAns.Replace("Real: ", "")
                stepClass.add(strAns, "The solutions of the polynomial equation were found with the Durand-Kerner Method.  There are #" & realnumbers & "# imaginary solutions.", 1, "", "", False, False, False)

                cEqTxt = New EquationStr(stepClass.last)
                ' A solution set is built only for a relation other than "=" and only when the
                ' step has no "Real" label, that is, when every root was real.
                If cEqTxt.equal <> "=" And cEqTxt.str.IndexOf("Real") < 0 Then
                    stepClass.merge(findSolutionSet(cEqTxt.equal, arrAnswer, Nothing, Nothing))
                End If
                stepClass.problemComplete = True
            End If

        End If
        Return stepClass
    End Function

#End Region

#Region " Slope Methods "

    Public Function findSlope() As StepHolder
        Dim strSlope, strYint, strSource, strExpl As String
        Dim mEx, bEx As ExprStr
        Dim solveStep, graphStep As New StepHolder(Nothing)

        ' The equation is first solved for y, and the right side is simplified again if it is
        ' still complex.
        solveStep.merge(solve(False, True, False, False, False, False))
        strExpl = "Solve the equation to setup the #y=mx+b# formula."

        If cEqTxt.rightSide.isComplex Then
            solveStep.merge(simplifyRightSide(True, False, False)) 'simplify the right side since it is complex
            solveStep.merge(simplifyRightSide(False, False, False))
        End If

        strSource = "Straight_Lines.htm#Slope_Intercept_Form"
        ' Slope-intercept form applies only when y is isolated and the right side is linear in x
        ' with no x in a denominator.
        If cEqTxt("y") And cEqTxt.rightSide.isLinear And Not cEqTxt.rightSide.hasVarInDenom("x") And Not cEqTxt.rightSide.isComplex Then
            solveStep.add("y=mx+b", "To find the slope and y intercept, use the #y=mx+b# formula where #m=slope# and #b# is the #y intercept#.", 2, "", "", False, False, False)
            solveStep.changeDetailLevelLastStep(1, strExpl, strSource, False)
            solveStep.setTutorialLastStep(2, strSource)
            solveStep.setTutorialLastStep(3, strSource)

            ' With two terms, the first is taken as mx and the second as b, so y=3x-2 gives m=3
            ' and b=-2.
            If cEqTxt.rightSide.numberOfTerms = 2 Then  'otherwise the slope and y intercept cannot be easily determined

                mEx = New ExprStr(cEqTxt.rightSide.getExpr(0).str)
                bEx = New ExprStr(cEqTxt.rightSide.getExpr(1).str)

                strSlope = mEx.valueStr()
                strYint = bEx.str

                solveStep.add("m=" & strSlope, "Using the #y=mx+b# formula, #m=" & strSlope & "# and #b=" & strYint & "#.", 1, "", "", False, False, False)

            ElseIf cEqTxt.rightSide.numberOfTerms = 1 Then
                mEx = New ExprStr(cEqTxt.rightSide.getExpr(0).str)
                ' A single term with the variable gives b=0; a single constant with y on the left
                ' is a horizontal line with slope 0; any other single constant gives an undefined
                ' slope with no y-intercept.
                If mEx.hasVariable Then
                    strSlope = mEx.valueStr()
                    strYint = 0
                ElseIf cEqTxt.leftSide.hasVariable("y") Then
                    strSlope = 0
                    strYint = mEx.valueStr()
                Else
                    strSlope = "Undefined"
                    strYint = "No y-intercept"
                    solveStep.altAnswers.Add("m=Undefined,b=2")
                    solveStep.altFormat = "m=3,b=6"
                End If
                solveStep.add("m=" & strSlope, "Using the #y=mx+b# formula, #m=" & strSlope & "# and #b=" & strYint & "#.", 1, "", "", False, False, False)
            Else
                strExpl = "The slope-yint cannot be found for this problem since it is not linear."
                solveStep.add(strExpl, strExpl, 1, "", "", False, False, False)
            End If

            ' graphExpl and showSlope are set for every linear case in this branch, including the
            ' non-linear explanation case.
            solveStep.graphExpl = "The slope is the change in #y# over the change in #x# (#" & strSlope & "#)."

            solveStep.showSlope = True

        Else
            solveStep.altFormat = 5

            solveStep.add("No slope can be found.", "The equation is not linear, so the slope does not exist.", 1, "", "", False, False, False)
        End If

        Return solveStep
    End Function

#End Region

End Class
