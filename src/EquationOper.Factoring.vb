' Solves an equation or inequality held in Me.cEqTxt and records every transformation as a
' StepHolder of displayable steps. The main path moves all terms to the left, factors the left
' side with PolyOper, sets each factor equal to zero and solves each one in a fresh EquationOper.
' Inequalities pass the collected critical points to findSolutionSet instead of listing the roots.
' Other methods take roots of a single power term, cross-multiply a fraction, factor both sides,
' or check candidate solutions by substituting them into the original equation. Most methods reset
' cEqTxt from the latest step so later work sees the current form.
Option Strict Off

Partial Public Class EquationOper

#Region " factor "

#Region " main factoring code "

    ''' <summary>
    ''' Returns the factoring steps; when factoring yields nothing usable the steps come from
    ''' quadraticEquation instead. A non-empty orig adds a simplify pass first. noQuadToEnd only
    ''' matters on the quadratic path, where a completed result without "var=" is marked incomplete.
    ''' </summary>
    Public Function solveByFactoring(Optional ByVal noQuadToEnd As Boolean = False, Optional ByVal orig As String = "") As StepHolder
        Dim complex, critPoints, critPoints2, factoredChangedStr, expr11 As String

        Dim cFacStr As ComplexFactorStr : Dim cFacCopy As ComplexFactorStr
        Dim retSh As New StepHolder : Dim factored As Boolean : Dim stepSH As New StepHolder
        Dim negSH As StepHolder
        Dim critPtsSH As StepHolder
        Dim solvedSys As EquationSystemStr : Dim endLine, expr1 As String
        Dim leftExpr As ComplexExprStr
        Dim pOp As PolyOper : Dim expr3, prevLast, eqOrig As String
        Dim solutions As New System.Collections.ArrayList
        Dim solutionSetCt As New System.Collections.ArrayList
        Dim squaredCt As New System.Collections.ArrayList
        Dim sr3 As StepReplacer
        Dim var1 As String
        Dim facSH As StepHolder
        Dim orFac As FactorStr
        Dim facSys As FactorStr
        Dim orNewEq, orFacStr, facStr As String

        ' Kept so the equation can be restored if the first factoring attempt produces no step.
        eqOrig = Me.cEqTxt.str

        If orig <> "" Then Call retSh.merge(Me.simplify(True, False))
        ' Factors can only be set to zero once the right side is zero, so every term is moved left
        ' first.
        If Not Me.cEqTxt.rightSide.isZero Then
            Call retSh.merge(Me.setEqualToZero(True, False))
        End If
        ' A single left expression that starts negative is multiplied by -1, so the factored form
        ' starts with a positive leading term.
        If Not Me.cEqTxt.leftSide.isComplex And Me.cEqTxt.rightSide.isZero And Me.cEqTxt.leftSide.getExpr(0).isNegative Then
            negSH = Me.divideEachTerm(New ComplexExprStr("-1"), "", False, False, False, False)
            negSH.changeToHighSetMedLow("Multiply each term in the equation by #-1#.")
            Call retSh.merge(negSH)
        End If

        sr3 = New StepReplacer
        If Me.cEqTxt.leftSide.hasTrig Then
            expr11 = sr3.replaceOutExpr(Me.cEqTxt.leftSide)
        Else
            expr11 = Me.cEqTxt.leftSide.str
        End If

        pOp = New PolyOper(expr11, Me.probInfo)

        facSH = pOp.factor()

        ' When nothing factors, all earlier steps are discarded and the original equation is
        ' retried with its terms moved to the right side.
        If facSH.last = "" Then
            retSh = New StepHolder
            Me.cEqTxt = New EquationStr(eqOrig)
            retSh.merge(Me.moveToRightSide())
            If retSh.last <> "" Then
                pOp = New PolyOper(Me.cEqTxt.leftSide.str, Me.probInfo)
                facSH = pOp.factor
            End If
        End If

        For Each var1 In sr3.used
            facSH.replaceVarWithValue(var1, sr3.item(var1), "")
        Next

        ' Refactors the newest result until merge adds nothing or the last line stops changing, so
        ' nested factorizations are fully expanded into separate factors.
        Do
            prevLast = facSH.last
            If facSH.last <> "" Then
                pOp = New PolyOper(facSH.last, Me.probInfo)
            End If
        Loop Until Not facSH.merge(pOp.factor) Or facSH.last = prevLast

        cFacStr = New ComplexFactorStr()
        If facSH.last <> "" Then
            cFacStr = New ComplexFactorStr(facSH.last)
            factored = True
        ElseIf Me.cEqTxt.leftSide.numberOfTerms = 1 Then
            'check for single variable value with exponent > 1
            'example would be trinomial with leftmost term factored out.
            leftExpr = New ComplexExprStr(Me.cEqTxt.leftSide.str)
            ' A lone term such as 3x^2 counts as factored: one numerator factor, no variable in
            ' the denominator and a power other than 1.
            If leftExpr.numerator.factorCount = 1 And Not leftExpr.denominator.hasVariable And leftExpr.numerator.getFactor(0).power.isNotOne Then
                factored = True
                cFacStr = New ComplexFactorStr(leftExpr.str)
            End If
        End If

        ' endPoly is the trailing text shown after each step's left side, here the relation and
        ' right side, such as "=0".
        retSh.endPoly = Me.cEqTxt.equal & Me.cEqTxt.rightSide.str
        endLine = "Solving_by_Factoring.htm"

        ' Continues only if some factor can be set to zero: either the front term holds the
        ' variable or there is at least one grouped factor.
        If factored And (cFacStr.frontTerm.hasVariable Or cFacStr.factorCount > 0) Then
            retSh.endPoly = Me.cEqTxt.equal & Me.cEqTxt.rightSide.str

            retSh.merge(facSH)
            Call retSh.setTutorialLastStep(2, endLine)
            Call retSh.setTutorialLastStep(3, endLine)
            Call retSh.setTutorialLastStep(1, endLine)

            ' Rebuilt from the factored string; its factor list drives every step below.
            cFacCopy = New ComplexFactorStr(cFacStr.str)

            ' facStr collects the final answer as "var=" followed by comma-separated roots.
            facStr = Me.var & Me.cEqTxt.equal

            ' A front term exists. A constant front term is divided away, and a variable front
            ' term such as 2x is solved as its own equation.
            If cFacCopy.frontTerm.removeFrontOper <> "" Then
                retSh.endPoly = ""
                If Not cFacCopy.frontTerm.hasVariable Then
                    ' Only the remaining factors are kept on the left; the right stays +0, because
                    ' 0 divided by a non-zero constant is 0.
                    factoredChangedStr = cFacCopy.getRemainingFactors(0) & Me.cEqTxt.equal & "+0"
                    critPoints = "Divide both sides of the " & Me.cEqTxt.equationType() & " by #" & cFacCopy.frontTerm.str & "#.  Dividing #0# by any non-zero number is #0#."
                    retSh.add(factoredChangedStr, critPoints, 1, "", "", False, False, False)
                Else
                    'solve equation 
                    factoredChangedStr = cFacCopy.frontTerm.str & "=+0"

                    ' Inequalities get critical-point wording; equations get plain wording.
                    If Me.cEqTxt.equal <> "=" Then
                        critPoints = "Set the single term factor on the left-hand side of the " & Me.cEqTxt.equationType & " equal to #0# to find the critical points."
                    Else
                        critPoints = "Set the single term factor on the left-hand side of the " & Me.cEqTxt.equationType & " equal to #0#."
                    End If

                    retSh.add(factoredChangedStr, critPoints, 1, "", "", False, False, False)
                    ' The front term equation is solved separately and its steps are merged in, so
                    ' its last line gives the root.
                    retSh.merge(New EquationOper(factoredChangedStr, probInfo, [var], False, False, False, False, False, False).solve(False, False, False, False, False, False))

                    facStr = facStr & New EquationStr(retSh.last).rightSide.initStr.replaceFrontPlus()
                    ' With multiplicity on, a front term such as x^3 adds " Multiplicity:" with
                    ' that power's string after the root.
                    If _multiplicity Then
                        If cFacCopy.frontTerm.getPower(CChar([var]), 1).isNotOne Then
                            facStr = facStr & " Multiplicity:" & cFacCopy.frontTerm.getPower(CChar([var]), 1).str
                        End If
                    End If

                    If cFacCopy.factorCount > 0 Then
                        facStr = facStr & ","
                    End If

                    ' For inequalities the front-term root is also a critical point. If the solver
                    ' returned two roots joined by " or ", only the first is recorded. Roots of
                    ' squared terms are also listed in squaredCt.
                    If Me.cEqTxt.equal <> "=" Then
                        If retSh.last.IndexOf("or") > 0 Then
                            orNewEq = retSh.last.Replace(" or ", "?")
                            orFacStr = New EquationStr(orNewEq.Split("?"c)(0)).rightSide.initStr.replaceFrontPlus
                        Else
                            orFacStr = New EquationStr(retSh.last).rightSide.initStr.replaceFrontPlus
                        End If
                        solutionSetCt.Add(orFacStr)
                        If cFacCopy.frontTerm.getPower(CChar([var]), 1).isSquared Then squaredCt.Add(orFacStr)
                    End If
                End If
            End If

            ' Each grouped factor becomes its own equation. A root factor is used whole; otherwise
            ' the inside of the parentheses is used, so (x-2)^2 gives x-2=+0.
            For Each orFac In cFacCopy.getFactors
                If orFac.isRootFactor Then
                    factoredChangedStr = orFac.str & "=+0"
                Else
                    factoredChangedStr = orFac.insideParen.str & "=+0"
                End If

                If Me.cEqTxt.equal <> "=" Then
                    critPoints = "Set each of the factors of the left-hand side of the " & Me.cEqTxt.equationType & " equal to #0# to find the critical points."
                Else
                    critPoints = "Set each of the factors of the left-hand side of the " & Me.cEqTxt.equationType & " equal to #0#."
                End If

                ' endPoly is rebuilt from the remaining factors' equations, each colored, so the
                ' displayed step shows the equations still waiting beneath the current one.
                retSh.endPoly = ""

                solvedSys = New EquationSystemStr("")

                For Each facSys In New ComplexFactorStr(cFacCopy.getRemainingFactors(orFac)).getFactors
                    If facSys.isRootFactor Then
                        orNewEq = facSys.str & "=+0"
                    Else
                        orNewEq = facSys.insideParen.str & "=+0"
                    End If
                    retSh.endPoly = retSh.endPoly & "<N>" & solvedSys.frontColor & orNewEq & solvedSys.endColor & "<n>"
                Next

                ' expr1 holds the results already solved; when present they are shown, colored,
                ' above the current factor's step.
                retSh.startPoly = expr1

                If expr1 <> "" Then
                    retSh.startPoly = solvedSys.frontColor & expr1 & solvedSys.endColor & "<N>"
                    retSh.endPoly = "<n>" & retSh.endPoly
                End If

                retSh.add(factoredChangedStr, critPoints, 1, "", endLine, False, False, False)

                retSh.setTutorialLastStep(2, endLine)
                retSh.setTutorialLastStep(3, endLine)

                critPoints2 = critPoints2 & factoredChangedStr
                ' Each factor equation is solved independently. Its last step is moved to detail
                ' level 1 so the root appears at the top level of the merged steps.
                stepSH = New EquationOper(factoredChangedStr, probInfo, [var], False, False, False, False, False, False).solve(False, False, False, False, False, False)
                stepSH.changeDetailLevelLastStep(1, False)
                solutions.Add(stepSH)

                retSh.merge(stepSH)

                ' expr1 grows by the solved line, or by the factor equation when the solver
                ' returned nothing, so the next factor's display includes it.
                If stepSH.last <> "" Then factoredChangedStr = stepSH.last
                If expr1 = "" Then
                    expr1 = factoredChangedStr
                Else
                    expr1 = expr1 & "<N>" & factoredChangedStr & "<n>"
                End If

                ' A result counts as a failure when it is not an " or " pair and either contains
                ' "This" or its left side is not the bare variable. All factor solutions so far
                ' are then merged. Unless the solver marked itself complete, the method stops with
                ' "No Algebraic Solution".
                If InStr(stepSH.last, " or ") <= 0 And _
                     (InStr(stepSH.last, "This") > 0 Or New EquationStr(stepSH.last).leftSide.initStr.replaceFrontPlus <> Me.var) Then
                    retSh.endPoly = ""
                    For Each critPtsSH In solutions
                        retSh.merge(critPtsSH)
                    Next
                    If New EquationStr(stepSH.last).leftSide.str <> New MathString("+" & Me.var).replaceFrontPlus _
                        And Not stepSH.problemComplete Then
                        retSh.add("No Algebraic Solution", "This equation cannot be solved algebraically.", 1, "", "", False, False, False)
                        retSh.problemComplete = True
                        Return retSh
                    End If
                End If

                ' A single root contributes its right side. An " or " result is appended whole,
                ' and the colored start text is cleared.
                If InStr(stepSH.last, " or ") <= 0 Then
                    expr3 = New EquationStr(stepSH.last).rightSide.initStr.replaceFrontPlus()
                Else
                    retSh.startPoly = ""
                    expr3 = stepSH.last
                End If

                facStr = facStr & expr3

                ' Inequalities collect each factor's root as a critical point; roots of squared
                ' factors are also listed in squaredCt.
                If Me.cEqTxt.equal <> "=" Then solutionSetCt.Add(New EquationStr(stepSH.last).rightSide.initStr.replaceFrontPlus())
                If Me.cEqTxt.equal <> "=" And orFac.power.isSquared Then squaredCt.Add(New EquationStr(stepSH.last).rightSide.initStr.replaceFrontPlus())

                If _multiplicity Then
                    If orFac.power.isNotOne Then
                        facStr = facStr & " Multiplicity:" & orFac.power.initStr.replaceFrontPlus
                    End If
                End If

                ' Factor ids run from 0, so no comma follows the factor whose id is factorCount -
                ' 1.
                If orFac.id < (cFacCopy.factorCount - 1) Then
                    facStr = facStr & ","
                    critPoints2 = critPoints2 & ","
                End If

            Next

            ' Drops a comma that directly follows "=", for example x=,3 becomes x=3.
            facStr = facStr.Replace("=,", "=")

            ' Inequalities end here: the critical points are passed to findSolutionSet, with the
            ' roots of squared factors, which do not change the sign.
            If solutionSetCt.Count > 0 Then
                    retSh.startPoly = ""
                    retSh.endPoly = ""

                    retSh.merge(findSolutionSet(Me.cEqTxt.equal, solutionSetCt, Nothing, squaredCt))

                ' Inequalities return here, so the summary step below is added only for equations.
                retSh.problemComplete = True
                Return retSh
            End If

            ' stepSH is still empty if no grouped factor was solved, and that case falls through
            ' to the quadratic solver.
            If stepSH.last <> "" Then

                complex = ""

                'build str with complex tags
                For Each critPtsSH In solutions
                    ' Only solution lines whose equation reports "y" or "x" through its default
                    ' indexer are joined with "_" into the graph input. The Replace removes a "+"
                    ' that follows a separator.
                    If (New EquationStr(critPtsSH.last))("y") Or (New EquationStr(critPtsSH.last))("x") Then
                        complex = complex & critPtsSH.last & "_"
                    End If
                Next
                complex = complex.TrimEnd("_"c).Replace("_+", "_")

                retSh.graphInput = complex

                ' A summary line is added only when no factor produced an " or " pair.
                If InStr(facStr, " or ") < 1 Then
                    critPoints = "The complete solution is the set of the individual solutions."
                    If _multiplicity Then
                        critPoints = critPoints & "  The multiplicity of a root is the number of times the root appears.  For example, a factor of #(x+5)^3^# would have a root at #x=-5# with multiplicity of #3#."
                    End If
                    retSh.startPoly = "" : retSh.endPoly = ""
                    retSh.add(facStr, critPoints, 1, "", "", False, False, False)
                End If

                retSh.graphInput = retSh.graphInput.TrimEnd("_"c)

                ' cEqTxt follows the final line so callers see the solved form.
                Me.cEqTxt = New EquationStr(retSh.last)
                retSh.problemComplete = True

                'Not all factored equations are set equal to 0.
                'test of x^2+2=0 would fail due to the constant continually going
                'to the other side before the quad solution occured.
                'This code allows the standard or missing number quad rules to be
                'applied as candidates.
            Else
                retSh.merge(quadraticEquation(False, False, False))
                If retSh.problemComplete Then

                    ' With noQuadToEnd set, a quadratic result that does not contain "var=" is
                    ' returned as incomplete so the caller can continue.
                    If InStr(retSh.last, [var] & "=") < 1 And noQuadToEnd Then
                        retSh.problemComplete = False
                    End If
                End If
            End If
        End If

        Return retSh
    End Function

#End Region

#Region " equation is a fraction with var only in denominator. "
    ''' <summary>
    ''' Clears a fraction with the variable below the bar by rewriting numerator/denominator = right
    ''' as numerator = denominator(right), for example 3/x=6 becomes 3=x(6), and then solves that
    ''' new equation.
    ''' </summary>
    Private Function solveVarInDenom() As StepHolder
        Dim retSH As New StepHolder : Dim stepSH As StepHolder
        stepSH = New EquationOper(Me.cEqTxt.leftSide.getExpr(0).numerator.str _
            & Me.cEqTxt.equal & Me.cEqTxt.leftSide.getExpr(0).denominator.str _
            & "(" & Me.cEqTxt.rightSide.str & ")", probInfo, [var], _
            False, False, False, False, False, False).solve(False, False, False, False, False, False)
        retSH.merge(stepSH)

        Return retSH
    End Function
#End Region

#Region " equations with fractional exponents "
    ''' <summary>
    ''' Solves an equation whose left side is one power expression by taking a root or raising to a
    ''' reciprocal power. It updates cEqTxt after each change, and uses the ± solution path for
    ''' square roots or an even-root marker.
    ''' </summary>
    Private Function solveByTakingRoot() As StepHolder
        Dim stepSH As StepHolder : Dim factoredChangedStr, endLine As String
        Dim frontLine As String
        Dim expr3 As String

        Dim retSH As New StepHolder

        endLine = "Solving_by_Square_Roots.htm"

        Dim expr1 As ComplexExprStr = Me.cEqTxt.leftSide.getExpr(0)

        ' A fractional left side is first cleared by dividing each term by 1/denominator, which
        ' multiplies the denominator out.
        If expr1.isFraction Then
            Dim expr2 As New ComplexExprStr("1/" & expr1.denominator.str)
            Call retSH.merge(Me.divideEachTerm(expr2, "", False, False, False, False))
            If retSH.last <> "" Then
                Me.cEqTxt = New EquationStr(retSH.last)
            End If
        End If

        Dim expr4 As ComplexExprStr = Me.cEqTxt.leftSide.getExpr(0)

        ' A negative leading expression is multiplied by -1 first, so the root is taken of a
        ' positive-looking expression.
        If Me.cEqTxt.leftSide.getExpr(0).isNegative Then
            stepSH = Me.divideEachTerm(New ComplexExprStr("-1"), "", False, False, False, False)
            stepSH.changeToHighSetMedLow("Multiply each term in the equation by #-1#.")
            Call retSH.merge(stepSH)
            Me.cEqTxt = New EquationStr(retSH.last)
            expr4 = Me.cEqTxt.leftSide.getExpr(0)
        End If

        ' First case: one factor with coefficient 1, such as (x-1)^2, whose base stays whole
        ' inside the root.
        If expr4.numerator.factorCount = 1 And expr4.numerator.frontTerm.isOne Then
            Dim fac As FactorStr
            fac = expr4.numerator.getFactor(0)
            ' Root markup wraps the factor with its unsigned power; the left side of the step uses
            ' this form.
            factoredChangedStr = "~;" & fac.power.removeFrontOper & ";" & fac.str & "~"
            If Not fac.hasFracExp Then
                ' An even power puts a leading "\" on the right-side root, which marks the
                ' solution as ±.
                If CDbl(fac.power.insideParen.str) Mod 2 = 0 Then
                    expr3 = "\~;" & fac.power.removeFrontOper & ";(" & Me.cEqTxt.rightSide.str & ")~"
                Else
                    'multiply exponent by reciprocal to remove
                    Dim expr5 As ExprStr
                    expr5 = New ExprStr(fac.power.insideParen.str)
                    ' The exponent's reciprocal is built by swapping its numerator and
                    ' denominator; the Replace turns a bare "+/n" into "+1/n".
                    Dim newExpStr As String = expr5.oper & expr5.denominator.str & "/" & expr5.numerator.removeFrontOper
                    newExpStr = newExpStr.Replace("+/", "+1/")
                    factoredChangedStr = fac.factorStr & "^" & fac.power.str & "*" & newExpStr & "^"
                    expr3 = "+(" & Me.cEqTxt.rightSide.str & ")^" & newExpStr & "^"
                End If
            Else
                ' A fractional exponent takes the plain "+" root of the right side.
                expr3 = "+~;" & fac.power.removeFrontOper & ";(" & Me.cEqTxt.rightSide.str & ")~"
            End If

            factoredChangedStr = factoredChangedStr & Me.cEqTxt.equal & expr3


            Dim degStr As String

            ' The power string is compared with and without a leading "+", because either form can
            ' occur.
            If fac.power.str = "+2" Or fac.power.str = "2" Then
                degStr = "square"
            ElseIf fac.power.str = "+3" Or fac.power.str = "3" Then
                degStr = "cube"
            Else
                degStr = fac.power.str & "th"
            End If

            retSH.add(factoredChangedStr, "Take the #" & degStr & "# root of each side of the " & Me.cEqTxt.equationType() & " to setup the solution for #" & Me.var & "#.", _
                1, "", endLine, False, False, False)
            retSH.setTutorialLastStep(2, endLine)
            retSH.setTutorialLastStep(3, endLine)

            ' After the root, only the factor's inside remains, kept in the factor's own kind of
            ' parentheses.
            frontLine = "+" & fac.getOpenParenType() & fac.insideParen.str & fac.getCloseParenType()

            retSH.endPoly = Me.cEqTxt.equal & expr3
            retSH.add(frontLine, "Remove the perfect root factor #" & frontLine & "# under the radical to solve for #" & Me.var & "#.", 2, "", "", False, False, False)

            retSH.endPoly = ""

            Dim expr10 As New EquationStr(retSH.last)

            ' A zero right side gets an extra step stating that the root of 0 is 0.
            If expr10.rightSide.isZero Then
                frontLine = expr10.leftSide.str & expr10.equal & "+0"
                retSH.add(frontLine, "#\0# is equal to #0#.", 2, "", "", False, False, False)
            End If

            Me.cEqTxt = New EquationStr(retSH.last)

            ' Square roots give two signed answers through doPlusMinusSolution; other roots are
            ' solved as an ordinary equation.
            If degStr = "square" Then
                retSH.merge(Me.doPlusMinusSolution())
            Else
                retSH.merge(New EquationOper(retSH.last, probInfo, [var], False, False, False, False, False, False).solve(False, False, False, False, False, False))
            End If
        ElseIf expr4.numerator.frontTerm.getPower(CChar([var]), 1).isNotOne And expr4.numerator.frontTerm.value.isOne Then
            'handles (x^3)/(x^4)=7 which must take root of sides before finding common denominator.
            Dim isRootPow As Boolean
            ' Second case: the leading term has coefficient 1 but the variable's power is not 1,
            ' as in (x^3)/(x^4)=7.
            Dim varPower As PowStr = expr4.numerator.frontTerm.getPower(CChar([var]), 1)

            ' This case needs a single non-negative power and no fractional exponent on the front
            ' term.
            If varPower.isNotOne And Not varPower.insideParen.isComplex _
               And Not varPower.insideParen.getExpr(0).isNegative _
               And Not expr4.numerator.frontTerm.hasFracExp Then
                ' startPoly puts "var=" before the step text, since the root leaves just the
                ' variable on the left.
                retSH.startPoly = [var] & Me.cEqTxt.equal
                ' A single right-side term that already has an exponent is raised to 1/n instead
                ' of being wrapped in root markup.
                If Me.cEqTxt.rightSide.numberOfTerms = 1 And _
                  Me.cEqTxt.rightSide.initStr.hasExponent _
                  And Me.cEqTxt.hasVariable Then
                    factoredChangedStr = "+(" & Me.cEqTxt.rightSide.str & ")^1/" _
                        & varPower.removeFrontOper() & "^"
                Else
                    If CDbl(varPower.insideParen.str) Mod 2 = 0 Then
                        factoredChangedStr = "\~;" & varPower.initStr.replaceFrontPlus & ";(" & Me.cEqTxt.rightSide.str & ")~"
                    Else
                        factoredChangedStr = "+~;" & varPower.initStr.replaceFrontPlus & ";(" & Me.cEqTxt.rightSide.str & ")~"
                    End If
                End If

                Dim degStr As String

                If varPower.str = "+2" Or varPower.str = "2" Then
                    degStr = "square"
                ElseIf varPower.str = "+3" Or varPower.str = "3" Then
                    degStr = "cube"
                    isRootPow = True
                Else
                    degStr = varPower.str & "th"
                    isRootPow = True
                End If

                retSH.add(factoredChangedStr, "Take the " & degStr & " root of both sides of the " & Me.cEqTxt.equationType() & " to eliminate the exponent on the left-hand side.", _
                    1, "", endLine, False, False, False)
                retSH.setTutorialLastStep(2, endLine)
                retSH.setTutorialLastStep(3, endLine)

                If retSH.last <> "" Then Me.cEqTxt = New EquationStr(retSH.last)

                retSH.startPoly = ""

                If Me.cEqTxt.rightSide.isZero Then
                    factoredChangedStr = Me.cEqTxt.leftSide.str & Me.cEqTxt.equal & "+0"
                    retSH.add(factoredChangedStr, "#\0# is equal to #0#.", 2, "", "", False, False, False)
                End If

                If InStr(factoredChangedStr, "\") > 0 Then
                    retSH.merge(Me.doPlusMinusSolution())
                Else
                    retSH.merge(New EquationOper(retSH.last, probInfo, [var], False, False, False, False, False, False).solve(False, False, False, False, False, False))
                End If

                ' For college algebra and calculus problems, a higher-root answer is also offered
                ' in trig form. The conversion swaps out subexpressions, simplifies and then
                ' restores them, and the simplified line is used when simplification returns one.
                If isRootPow And (probInfo.pName.isCollegeAlgebra Or probInfo.pName.isCalculus) Then
                    Dim friendlyCt As StepHolder = New TrigPolyOper(New EquationStr(retSH.last).rightSide.str, probInfo, False, False, False, False, False, False).convertToTrigForm()
                    If friendlyCt.last <> "" Then
                        retSH.merge(friendlyCt)
                        Dim sr1 As New StepReplacer : Dim cPoly As String
                        cPoly = retSH.last
                        factoredChangedStr = sr1.replaceOutExpr(New PolyStr(retSH.last))
                        Dim simpSH As New StepHolder
                        simpSH.merge(New PolyOper(factoredChangedStr, probInfo).simplify())
                        For Each var1 As String In sr1.used
                            simpSH.replaceVarWithValue(var1, sr1.item(var1), "")
                        Next
                        If simpSH.last <> "" Then cPoly = simpSH.last
                        Dim delTrigTerm As New TrigTermStr(New TrigPolyStr(cPoly).getExpr(0).str)
                    End If
                End If

                If retSH.last <> "" Then Me.cEqTxt = New EquationStr(retSH.last)
                retSH.problemComplete = True
            ElseIf varPower.isNotOne And varPower.isComplex _
                And Not varPower.hasVariable And varPower.insideParen.numberOfTerms = 1 Then
                'handles equations of form 
                '(1/2)x^.66.=64

                Dim invFrac As String : invFrac = varPower.insideParen.getExpr(0).invert()
                ' Third case: a compound numeric exponent, as in the existing example, is removed
                ' by raising the right side to the inverted fraction, and then the result is
                ' solved.
                factoredChangedStr = [var] & Me.cEqTxt.equal & "(" & Me.cEqTxt.rightSide.str & ")^" _
                    & invFrac & "^"
                retSH.add(factoredChangedStr, "Raise both sides of the " & Me.cEqTxt.equationType() & " to the #" & invFrac & "# power to eliminate the exponent on the left-hand side.", _
                    1, "", endLine, False, False, False)

                retSH.merge(New EquationOper(factoredChangedStr, probInfo, [var], False, False, False, False, False, False).solve(False, False, False, False, False, False))
            End If
        End If

        ' cEqTxt is reset from the last step on every path, so the caller continues from the
        ' latest form.
        If retSH.last <> "" Then Me.cEqTxt = New EquationStr(retSH.last)

        Return retSH
    End Function

#End Region


#Region " factor each side "
    ''' <summary>
    ''' Factors the left side and then the right side, merging both step lists in that order.
    ''' </summary>
    Private Function factorEachExpr() As StepHolder
        Dim tertrSH As New StepHolder
        tertrSH.merge(factorEachLeftSide(False))
        tertrSH.merge(factorEachRightSide())

        Return tertrSH
    End Function
#End Region

#Region "validate solutions"
    ''' <summary>
    ''' Checks each comma-separated solution of the current equation by substituting it into orig.
    ''' It runs only for "=" equations and when orig's default indexer with the left side's first
    ''' variable is False. It returns a step listing the valid solutions, or "No Solution".
    ''' </summary>
    Public Function validateSolutions(ByVal orig As String) As StepHolder
        Dim sumSH As New StepHolder
        Dim sol1 As String
        Dim sol2 As String
        Dim testOrigTxt As String
        Dim simp As StepHolder

        sol2 = ""
        sol1 = ""

        If Not (New EquationStr(orig))(Me.cEqTxt.leftSide.getVar(0)) _
        And Me.cEqTxt.equal = "=" Then
            ' Results that already state no solution, "No" or "Always" are not checked.
            If InStr(Me.cEqTxt.str, "no real") <= 0 _
                And InStr(Me.cEqTxt.str, "no solution") <= 0 _
                And InStr(Me.cEqTxt.str, "No") <= 0 _
                And InStr(Me.cEqTxt.str, "Always") <= 0 Then
                ' Only numeric right sides, optionally with imaginary parts, are substituted.
                If Not Me.cEqTxt.rightSide.hasVariableNoImag Then

                    Dim sols() As String = Split(Me.cEqTxt.rightSide.str, ",")
                    Dim str1 As String : Dim str2 As String
                    For Each str1 In sols
                        ' Numbers before a closing parenthesis are given ".00", as in (3) to
                        ' (3.00), so the check works in decimals; a radical's closing "~)" is
                        ' restored.
                        str2 = str1.Replace(")", ".00)").Replace(" ", "").Replace("~.00)", "~)")
                        If Not Me.cEqTxt.rightSide.hasRoot _
                            And Me.cEqTxt.rightSide.hasFraction _
                            And Not Me.cEqTxt.rightSide.hasParen Then
                            ' Plain fractions such as 1/2 become 1.0/2; this starts again from the
                            ' raw solution and replaces the line above's result.
                            str2 = str1.Replace("/", ".0/")
                        End If

                        ' The simplified value is substituted when simplify returns one; otherwise
                        ' the raw solution text is used.
                        simp = New PolyOper(str2, probInfo).simplify()
                        If simp.last <> "" Then
                            str2 = simp.last
                        Else
                            str2 = str1
                        End If

                        testOrigTxt = orig.Replace([var], "(" & str2 & ")")
                        Dim testOp As New EquationOper(testOrigTxt, Me.probInfo, [var], False, False, False, False, False, False)
                        Try
                            ' An "Always" result marks the solution valid. A "No" result with more
                            ' than two steps is retried from an earlier step if that step holds
                            ' only a numeric fraction. An incomplete check keeps the solution, and
                            ' a thrown exception rejects it.
                            Dim sh1 As StepHolder = testOp.solveCheck
                            If sh1.problemComplete Then
                                If sh1.last.IndexOf("Always") >= 0 Then
                                    sol2 = sol2 & str1 & ","
                                ElseIf InStr(sh1.last, "No ") And sh1.stepCount > 2 Then
                                    ' Takes the step text at index stepCount - 2 as a purely
                                    ' numeric expression to re-evaluate in decimals.
                                    Dim polyTrade As New PolyStr(sh1.stepTextUnformat(sh1.stepCount - 2))
                                    If polyTrade.hasFraction _
                                    And Not polyTrade.hasVariable _
                                    And Not polyTrade.isComplex() Then
                                        testOrigTxt = polyTrade.str.Replace("/", ".0/")
                                        sh1 = New EquationOper(testOrigTxt, Me.probInfo, [var], False, False, False, False, False, False).solve(False, False, False, False, False, False)
                                        If sh1.problemComplete Then
                                            If InStr(sh1.last, "Always") Then
                                                sol2 = sol2 & str1 & ","
                                            Else
                                                sol1 = sol1 & str1 & ","
                                            End If
                                        End If
                                    Else
                                        sol1 = sol1 & str1 & ","
                                    End If
                                Else
                                    sol1 = sol1 & str1 & ","
                                End If
                            Else
                                sol2 = sol2 & str1 & ","
                            End If
                        Catch
                            sol1 = sol1 & str1 & ","
                        End Try
                    Next

                    ' sol2 holds valid solutions and sol1 holds rejected ones; both lose their
                    ' trailing comma before the message is built.
                    If sol2 <> "" Then
                        sol2 = sol2.TrimEnd(","c)
                        sol1 = sol1.TrimEnd(","c)

                        If Me.cEqTxt.equal <> "=" Then

                        Else
                            Dim msg1 As String = "Verify each of the solutions by substituting them back into the original equation #" _
                                & orig & "# and solving.  In this case, "
                            ' The wording depends on whether none, one or several solutions were
                            ' rejected.
                            If InStr(sol1, ",") > 0 Then
                                msg1 = msg1 & "the solutions (#" & sol1 & "#) were proven to be invalid by substituting them back into the original equation."
                            ElseIf sol1 <> "" Then
                                msg1 = msg1 & "the solution (#" & sol1 & "#) was proven to be invalid during this process."
                            Else
                                msg1 = msg1 & "each of the solutions was found to be valid."
                            End If
                            ' The valid solutions become the final answer line, and the problem is
                            ' marked complete.
                            sumSH.add(Me.var & Me.cEqTxt.equal & sol2, msg1, 1, "", "", False, False, False)
                            sumSH.problemComplete = True
                        End If
                    Else
                        ' No valid solution remains, so the answer becomes "No Solution".
                        sumSH.add("No Solution", "Verify each of the first set of solutions by substituting them into the original equation and solving.  In this case, none of the solutions are valid.", _
                            1, "", "", False, False, False)
                    End If
                End If
            End If
        End If


        Return sumSH
    End Function

#End Region
#End Region
End Class
