' Builds the step-by-step solutions for systems, lines, points, trig graphs, derivatives, roots
' and function evaluation on Problem. Nearly every builder follows one path: it starts an empty
' StepHolder, passes the shared probIn and probInfo to an operator object, merges the steps that
' operator returns, and sometimes sets graphInput, graphExpl or a display flag for the plot.
' systemsGraph and pointSlope rewrite probIn in place, so anything that reads probIn after them on
' the same Problem sees the rewritten text. getVarToUse picks the variable to solve for from
' _varToSolveFor or from the problem text, and extraInput builds the extra input string for
' evaluate and average-value subjects.
Imports System.Text.RegularExpressions
Imports LybraVb

Partial Public Class Problem

    Private Function systemsGraph() As StepHolder

        Dim sh As New StepHolder(Nothing)
        Dim answer As Boolean

        ' This changes the shared probIn field itself rather than a local copy, so every later
        ' read of probIn, in this call or a later one, sees underscores where the commas were.
        probIn = probIn.Replace(",", "_")
        Dim eso As New EquationSystemOper(probIn, probInfo)
        ' Tries to put each equation in terms of y. When that produces steps, the last one becomes
        ' the graph input below; otherwise the raw probIn is graphed.
        sh.merge(eso.solveEach("y"))

        Dim sys As New EquationSystemStr(probIn)
        ' The graph needs x and y only. For example, {x} or {x, y} pass and {t} fails. With three
        ' or more variables neither branch runs, and answer keeps its Boolean default of False.
        If sys.uniqueVariables.Count = 1 Then
            If sys.uniqueVariables(0) = "x" Or sys.uniqueVariables(0) = "y" Then
                answer = True
            Else
                answer = False
            End If
        ElseIf sys.uniqueVariables.Count = 2 Then
            ' In VB, And binds tighter than Or, so this reads as (x And y) Or (y And x). Either
            ' order of the two unique variables is accepted.
            If sys.uniqueVariables(0) = "x" And sys.uniqueVariables(1) = "y" Or sys.uniqueVariables(0) = "y" And sys.uniqueVariables(1) = "x" Then
                answer = True
            Else
                answer = False
            End If
        End If

        If answer Then
            ' An empty last step means solveEach added nothing, so the unmodified input is graphed
            ' instead.
            If sh.last <> "" Then
                sh.graphInput = New PolyStr(sh.last).initStr.replaceFrontPlus()
            Else
                sh.graphInput = New PolyStr(probIn).initStr.replaceFrontPlus()
            End If
            'This black magic used to delete the color tags from the equation.
            sh.graphInput = sh.graphInput.Replace(sys.frontColor, "").Replace(sys.endColor, "")
            ' The step is added before the tag rewrite on the next lines, so the shown step keeps
            ' the text as it was up to this point.
            sh.add(sh.graphInput, "Create a graph to locate the intersection of the equations.  The intersection of the system of equations is the solution.", 1, "", "", False, False, False)
            sh.graphExpl = "The graph of the system of equations #" & sys.str & "#."
            ' Turns "<N>+", "<N>" and ";" into "_" separators and drops "<n>". "<N>+" is replaced
            ' before "<N>" so that its plus sign does not survive.
            sh.graphInput = sh.graphInput.Replace("<N>+", "_").Replace("<N>", "_").Replace("<n>", "").Replace(";", "_")
            sh.showIntersections = True
        Else
            sh.add("Can't graph this system.", "This system is not in terms of #x# and #y# therefore it can't be solved using the graphing method.", 1, "", "", False, False, False)
        End If

        Return sh

    End Function

    Private Function systemsParallel() As StepHolder
        Dim sh As New StepHolder(Nothing)
        Dim eso As New EquationSystemOper(probIn, probInfo)

        sh.merge(eso.equationsParallel())

        Return sh
    End Function

    Private Function systemsPerp() As StepHolder
        Dim sh As New StepHolder(Nothing)
        Dim eso As New EquationSystemOper(probIn, probInfo)

        sh.merge(eso.equationsPerpendicular())

        Return sh
    End Function

    Private Function systemsCramer() As StepHolder

        Dim sh As New StepHolder(Nothing)
        Dim eso As New EquationSystemOper(probIn, probInfo)

        sh.merge(eso.solveCramer())

        Dim sys As New EquationSystemStr(probIn)

        ' Cramer's steps are always merged, but the plot is set up only when the system has
        ' exactly the two variables x and y.
        If sys.uniqueVariables.Count = 2 And sys.hasVariable("x") And sys.hasVariable("y") Then
            ' Semicolons become underscores, as in systemsGraph, but probIn itself is left
            ' unchanged here.
            sh.graphInput = probIn.Replace(";", "_")
            sh.graphExpl = "The graph of the system of equations #" & probIn & "#."
            sh.showIntersections = True
        End If

        Return sh
    End Function

    Private Function vectorEquality() As StepHolder
        Dim sh As New StepHolder(Nothing)

        Dim eso As New EquationSystemOper(probIn, probInfo)
        sh.merge(eso.vectorEquality())

        Return sh

    End Function

    Private Function evaluateSeries() As StepHolder
        Dim sh As New StepHolder(Nothing)

        Dim seriesOp As New SeriesOper(probIn, probInfo)
        sh.merge(seriesOp.evaluate())

        Return sh
    End Function

    Private Function expand() As StepHolder
        Dim sh As New StepHolder(Nothing)

        Dim lpo As New LogPolyOper(probIn, probInfo)
        sh.merge(lpo.expand())
        ' Sets the last merged step to detail level 1, the same call solveByFactoring and
        ' solveEquation make on their final step.
        sh.changeDetailLevelLastStep(1, False)

        Return sh

    End Function

    Private Function multiIneq() As StepHolder

        Dim sh As New StepHolder(Nothing)
        Dim mio As New MultiInequalityOper(probIn, getVarToUse(), probInfo)

        sh.merge(mio.solve(True))

        Return sh

    End Function

    Private Function polyDiv() As StepHolder

        Dim sh As New StepHolder(Nothing)
        ' All eleven flags are passed as False. polyDiv, synDiv and partialFraction build the
        ' operator the same way.
        Dim ceo As New ComplexExprOper(probIn, probInfo, False, False, False, False, False, False, False, False, False, False, False)

        sh.merge(ceo.polyDiv())

        Return sh

    End Function

    Private Function synDiv() As StepHolder

        Dim sh As New StepHolder(Nothing)
        Dim ceo As New ComplexExprOper(probIn, probInfo, False, False, False, False, False, False, False, False, False, False, False)

        sh.merge(ceo.synDiv())

        Return sh

    End Function


    Private Function trigFunction() As StepHolder
        Dim sh As New StepHolder(Nothing)
        Dim eq As New EquationStr(probIn)
        ' While the right side's simplification is merged, startPoly holds the left side and its
        ' equal sign. It is cleared right after, so the trig steps merged later do not get it.
        sh.startPoly = eq.leftSide.str & eq.equal

        Dim po As New PolyOper(eq.rightSide.str, probInfo, False, False, False, False, False, False, False, True, True, False, False, False, False)
        sh.merge(po.simplify())

        sh.startPoly = ""

        If sh.last <> "" Then
            ' The simplified equation replaces eq, so the trig check and the period, phase and
            ' amplitude steps work on the simplified right side.
            eq = New EquationStr(sh.last)
        End If

        If eq.rightSide.hasTrig Then
            Dim stto As New SimpleTrigTermOper(eq.rightSide.str, probInfo, False, False)
            sh.merge(stto.findPeriodPhaseAmplitude(False))

            Dim funct As New FunctionStr(eq.str)
            ' The graph input comes from the equation as it stands after simplification.
            sh.graphInput = sh.getGraphInput(eq.str)
        End If

        Return sh

    End Function

    Private Function ampPeriodEq() As StepHolder
        Dim sh As New StepHolder(Nothing)
        Dim eq As New EquationStr(probIn)
        'If the equation contains a trig function ( not just a coefficient ie cosx=... not cos3x=...) then find amp, period etc
        If eq.rightSide.hasTrig And Not eq.rightSide.hasVariable("y") And eq.leftSide.hasVariable("y") Then
            'The y must be isolated for this function
            If eq.leftSide.initStr.replaceFrontPlus <> "y" Then
                ' When the left side is more than a bare y, the equation is first solved for y,
                ' and eq is rebuilt from the last solving step.
                sh.merge(New EquationOper(probIn, probInfo, "y").solve)
                eq = New EquationStr(sh.last)
            End If

            sh.startPoly = eq.leftSide.str & eq.equal

            'Find the value for an expression inside a function. (ie. bx given the period) and plug it back into the original problem
            sh.merge(New SimpleTrigTermOper(eq.rightSide.str, probInfo).simplifyInside)
            ' The inner simplification may add no steps. In that case eq stays as it was.
            If sh.last <> "" Then
                eq = New EquationStr(sh.last)
            End If

            sh.startPoly = eq.leftSide.str & eq.equal

            'Need to remove any collections that occur.
            'ie. cot^2(x)+1 = csc^2(x) becomes cot^2(t)+1 = csc^2(t) after substitution.
            'cot(t) and csc(t) need to be put in reduced form in terms of the original equations

            Dim sr As New StepReplacer

            ' replaceOutExpr swaps parts of the right side for placeholder names that sr records,
            ' so PolyOper simplifies a shorter expression.
            Dim outStr As String = sr.replaceOutExpr(eq.rightSide)
            sh.merge(New PolyOper(outStr, probInfo).simplify)

            ' Each placeholder in sr.used is swapped back in sh for the expression sr holds under
            ' that name. The shown steps are then written again in the original terms.
            For Each varIn As String In sr.used
                sh.replaceVarWithValue(varIn, sr(varIn))
            Next

            If sh.last <> "" Then
                eq = New EquationStr(sh.last)
            End If

            sh.startPoly = ""

            ' Period, phase and amplitude are found only after y is isolated and the right side is
            ' fully simplified.
            Dim stto As New SimpleTrigTermOper(eq.rightSide.str, probInfo)
            sh.merge(stto.findPeriodPhaseAmplitude)

            sh.graphInput = sh.getGraphInput(eq.str)
        End If

        Return sh
    End Function

    Private Function eliminateParam() As StepHolder
        Dim sh As New StepHolder(Nothing)
        Dim pso As New ParametricSystemOper(probIn, probInfo)
        sh.merge(pso.eliminate())

        Return sh
    End Function

    Private Function graphSegment() As StepHolder
        Dim sh As New StepHolder(Nothing)

        ' No solution steps are made: the segment text is passed straight to the graph.
        sh.graphExpl = "The graph of the segment #" & probIn & "#."
        sh.graphInput = probIn

        Return sh
    End Function

    Private Function midPoint() As StepHolder
        Dim sh As New StepHolder(Nothing)
        Dim lso As New LineSegmentOper(probIn, probInfo)
        sh.merge(lso.findMidpoint())

        Return sh
    End Function

    Private Function findDistance() As StepHolder
        Dim sh As New StepHolder(Nothing)
        Dim lso As New LineSegmentOper(probIn, probInfo)
        sh.merge(lso.findDistance())

        Return sh
    End Function

    Private Function equationTwoPoints() As StepHolder
        Dim sh As New StepHolder(Nothing)
        Dim lso As New LineSegmentOper(probIn, probInfo)
        sh.merge(lso.findEquationWithPoints())

        Return sh
    End Function

    Public Function pointsSlope() As StepHolder
        Dim sh As New StepHolder(Nothing)
        Dim lso As New LineSegmentOper(probIn, probInfo)
        sh.merge(lso.findSlope())

        Return sh
    End Function

    Public Function twoPointPointSlope() As StepHolder
        Dim sh As New StepHolder(Nothing)
        Dim lso As New LineSegmentOper(probIn, probInfo)
        sh.merge(lso.findPointSlopeEquation())

        Return sh
    End Function

    Private Function slopeYInt() As StepHolder
        Dim sh As New StepHolder(Nothing)
        ' The line is put in terms of y so that findSlopeYIntercept can read the slope and the
        ' intercept.
        Dim eqOper As New EquationOper(probIn, probInfo, "y", False, False, False, False, False, False)
        sh.merge(eqOper.findSlopeYIntercept("", False, True))

        Return sh
    End Function

    Private Function solveByFactoring() As StepHolder
        Dim sh As New StepHolder(Nothing)
        ' probIn is passed both as the equation and as the last argument, as in solveEquation,
        ' quadraticEq and completeTheSquare.
        Dim eqOper As New EquationOper(probIn, probInfo, getVarToUse(), probIn)

        sh.merge(eqOper.solve(False, False, False, True, False, False))

        sh.changeDetailLevelLastStep(1, False)

        'Return and perform entire step. 
        Return sh
    End Function

    Private Function solveEquation() As StepHolder

        Dim sh As New StepHolder(Nothing)

        ' Only the left side is tested, so an evaluation like "f(+2)=..." is told apart from an
        ' equation to solve.
        Dim eqIn As New EquationStr(probIn)
        ' Matches a left side that is one or more of the letters f, g or h applied to a signed
        ' integer, like "f(+2)" or "g(-3)". Such a problem is evaluated by simplifying the right
        ' side instead of being solved. "f(x)" does not match, nor does the g of "log(+3)".
        Dim rg As New Regex("(?<![a-z@])[f-h]+\([\+\-0-9]+\)")

        If rg.IsMatch(eqIn.leftSide.str) Then
            sh.startPoly = eqIn.leftSide.str & eqIn.equal
            sh.merge(New PolyOper(eqIn.rightSide.str, probInfo).simplify())
        Else
            ' Any other left side falls through to a normal solve for the chosen variable.
            Dim eqOper As New EquationOper(probIn, probInfo, getVarToUse(), probIn)

            sh.merge(eqOper.solve(False, False, False, True, False, False))

            sh.changeDetailLevelLastStep(1, False)

            'Return and perform entire step.  
        End If

        Return sh
    End Function

    Private Function quadraticEq() As StepHolder
        Dim sh As New StepHolder(Nothing)
        Dim eqOper As New EquationOper(probIn, probInfo, getVarToUse(), probIn)
        sh.merge(eqOper.quadraticEquation(True, False, False))

        Return sh
    End Function

    Private Function firstDerivative() As StepHolder

        Dim sh As New StepHolder(Nothing)
        Dim varIn As String = getVarToUse()

        Dim ii As New ImplicitInfo
        ii.isImplicitProb = False

        sh.merge(New PolyOper(probIn, probInfo).derivative(varIn, ii, New ArrayList))

        Return sh
    End Function

    Private Function secondDerivative() As StepHolder

        Dim sh As New StepHolder(Nothing)
        Dim varIn As String = getVarToUse()

        ' With varIn "x" and probIn "x^3", this step reads "d^2^/dx^2^ x^3".
        sh.add("d^2^/d" & varIn & "^2^ " & probIn, "The #d/d" & varIn & "# notation is used to signify, the derivative of the expression with respect to #" & varIn & "#.", 1, "", "", False, False, False)

        sh.add("d^2^/d" & varIn & "^2^ " & probIn & "=d/d" & varIn & "( d/d" & varIn & " (" & probIn & "))", "The second derivative of an expression is equal to the derivative of the derivative of the original expression.", 1, "", "", False, False, False)

        ' startPoly and endPoly wrap each first-derivative step inside "d/dx ( ... )", which shows
        ' it as the inner derivative of the nested form.
        sh.startPoly = "d^2^/d" & varIn & "^2^ " & probIn & "=d/d" & varIn & " ("
        sh.endPoly = ")"

        Dim ii As New ImplicitInfo
        ii.isImplicitProb = False

        ' The first derivative is kept in its own holder, as well as merged, so its last line can
        ' be read below.
        Dim firstDer As StepHolder = New PolyOper(probIn, probInfo).derivative(varIn, ii, New ArrayList)
        sh.merge(firstDer)

        sh.startPoly = "d^2^/d" & varIn & "^2^ " & probIn & "="
        sh.endPoly = ""
        ' The right side of the first derivative's last line is differentiated again. For x^3, a
        ' last line ending "=3x^2" gives 3x^2, whose derivative 6x is the result.
        sh.merge(New PolyOper(New EquationStr(firstDer.last).rightSide.str, probInfo).derivative(varIn, ii, New ArrayList))

        Return sh
    End Function


    Private Function partialFraction() As StepHolder
        Dim sh As New StepHolder(Nothing)
        Dim ceo As New ComplexExprOper(probIn, probInfo, False, False, False, False, False, False, False, False, False, False, False)

        sh.merge(ceo.partialFractions())

        Return sh
    End Function

    Private Function completeTheSquare() As StepHolder
        Dim sh As New StepHolder(Nothing)
        Dim varToUse As String = getVarToUse()

        Dim eqOp As New EquationOper(probIn, probInfo, varToUse, probIn)

        sh.merge(eqOp.completeTheSquare(False))

        Return sh
    End Function

    Private Function rootsOfEquations() As StepHolder
        Dim sh As New StepHolder(Nothing)

        Dim eq As New EquationStr(probIn)
        'Check to see if it's an equation in one variable or two.  Either way the equation needs to be solved in terms of only one variable.
        If eq.varList.Count = 1 Then
            sh.merge(solveEquation)
            sh.changeDetailLevelLastStep(1, "The roots of the polynomial equation & #" & eq.str & "#.")
        ElseIf eq.hasVariable("y") And eq.varList.Count = 2 Then
            Dim sh1 As StepHolder = New EquationOper(eq.str, probInfo, "y").solve
            Dim eqIn As String
            Dim rootFuncIn As String
            If sh1.last <> "" Then
                ' Setting y to 0 keeps only the right side. For example, y=x^2-4 becomes
                ' "+0=x^2-4", which is then solved for x.
                eqIn = "+0=" & New EquationStr(sh1.last).rightSide.str
                rootFuncIn = sh1.last
            Else
                eqIn = "+0=" & eq.rightSide.str
                rootFuncIn = eq.str
            End If

            sh.add(eqIn, "To find the roots of the equation, replace y with 0 and solve.")
            sh.merge(New EquationOper(eqIn, probInfo, "x").solve)
            sh.changeDetailLevelLastStep(1, "The roots of the polynomial equation & #" & eq.str & "#.")
            ' The graph shows the equation solved for y when solving gave steps, and the original
            ' equation otherwise.
            sh.graphInput = rootFuncIn
        Else
            sh.add("The roots cannot be found for this function.", "The roots cannot be found for this equation.")
        End If

        Return sh
    End Function

    Private Function rootsOfFunctions() As StepHolder
        Dim sh As New StepHolder(Nothing)
        Dim func As New FunctionStr(probIn)


        ' Roots are looked for only when the function's right side has exactly one variable.
        If func.rightSide.varList.Count = 1 Then
            sh.merge(New FunctionOper(probIn, probInfo).findRoots())
        Else
            sh.add("The roots cannot be found for this equation.", "The roots cannot be found for this equation.", 1, "", "", False, False, False)
        End If

        Return sh
    End Function

    Private Function evaluateFunction() As StepHolder

        Dim sh As New StepHolder(Nothing)
        Dim foc As FunctionOper
        Dim fns As FunctionStr
        Dim newFunc As String
        Dim varIn As String
        Dim newVarVal As New Hashtable

        Dim sys As New EquationSystemStr(probIn)

        ' The equation with "<O>" in its left side is the function. Every other equation with a
        ' variable on its left side is solved and stored as a value for that variable.
        For Each eq As EquationStr In sys.getAllEq
            If InStr(eq.leftSide.str, "<O>") > 0 Then
                newFunc = eq.str
                If eq.varListNoConstants.Count > 0 Then
                    varIn = eq.varListNoConstants(0)
                Else
                    varIn = ""
                End If
            ElseIf eq.leftSide.hasVariable Then

                ' varIn is the variable read from the function equation. Each side equation is
                ' solved for it without any of the optional behaviours.
                Dim sh2 As StepHolder = New EquationOper(eq.str, probInfo, varIn, False, False, False, False, False, False).solve(False, False, False, False, False, False)
                Dim newEq As EquationStr

                If sh2.last <> "" Then
                    newEq = New EquationStr(sh2.last)
                Else
                    newEq = New EquationStr(eq.str)
                End If

                ' The side equation is stored only when its solved left side has a single
                ' variable. The key is that side without its leading plus sign, and only the first
                ' value for a key is kept.
                If newEq.leftSide.varList.Count = 1 Then
                    Dim key As String = newEq.leftSide.initStr.replaceFrontPlus()

                    If Not newVarVal.ContainsKey(key) Then
                        newVarVal.Add(key, newEq.rightSide.str)
                    End If

                End If

            End If
        Next

        foc = New FunctionOper(newFunc, probInfo)
        fns = New FunctionStr(newFunc)
        sh.merge(foc.solve(False))
        ' The value stored under the function's own variable is passed to evaluate. If no side
        ' equation gave that variable, the Hashtable lookup gives Nothing.
        sh.merge(foc.evaluate(newVarVal(fns.var), _ptProb))

        Return sh

    End Function

    ''' <summary>
    ''' Follows exactly the same steps as evaluateFunction: it finds the function, collects the
    ''' variable values, then solves and evaluates.
    ''' </summary>
    Private Function evaluateFunctionRem() As StepHolder

        Dim sh As New StepHolder(Nothing)
        Dim foc As FunctionOper
        Dim fns As FunctionStr
        Dim newFunc As String
        Dim varIn As String
        Dim newVarVal As New Hashtable

        Dim sys As New EquationSystemStr(probIn)

        For Each eq As EquationStr In sys.getAllEq
            If InStr(eq.leftSide.str, "<O>") > 0 Then
                newFunc = eq.str
                If eq.varListNoConstants.Count > 0 Then
                    varIn = eq.varListNoConstants(0)
                Else
                    varIn = ""
                End If
            ElseIf eq.leftSide.hasVariable Then

                Dim sh2 As StepHolder = New EquationOper(eq.str, probInfo, varIn, False, False, False, False, False, False).solve(False, False, False, False, False, False)
                Dim newEq As EquationStr

                If sh2.last <> "" Then
                    newEq = New EquationStr(sh2.last)
                Else
                    newEq = New EquationStr(eq.str)
                End If

                If newEq.leftSide.varList.Count = 1 Then
                    Dim key As String = newEq.leftSide.initStr.replaceFrontPlus()

                    If Not newVarVal.ContainsKey(key) Then
                        newVarVal.Add(key, newEq.rightSide.str)
                    End If

                End If

            End If
        Next

        foc = New FunctionOper(newFunc, probInfo)
        fns = New FunctionStr(newFunc)
        sh.merge(foc.solve(False))
        sh.merge(foc.evaluate(newVarVal(fns.var), _ptProb))

        Return sh

    End Function


    Private Function findXY() As StepHolder

        Dim sh As New StepHolder(Nothing)
        ' No variable is chosen here: the empty string leaves findIntercept to work on the
        ' equation as given.
        Dim eqOp As New EquationOper(probIn, probInfo, "", False, False, False, False, False, False)
        sh.merge(eqOp.findIntercept())

        Return sh

    End Function

    Private Function pointQuad() As StepHolder

        Dim sh As New StepHolder(Nothing)
        Dim po As New PointOper(probIn, probInfo)
        sh.merge(po.findQuadrant())
        ' Asks the plot to show the quadrants along with the point.
        sh.showQuadrants = True

        Return sh

    End Function


    Private Function pointSlope() As StepHolder

        Dim sh As New StepHolder(Nothing)
        ' Only commas right after ")" become separators, so a comma inside a point stays. For
        ' example, "(1,2),3" becomes "(1,2)_3". Like systemsGraph, this rewrites the shared
        ' probIn.
        probIn = probIn.Replace("),", ")_")

        Dim po As New PointOper(probIn, probInfo)

        sh.merge(po.pointSlopeEquation())

        Return sh

    End Function


    Private Function pointToPolar() As StepHolder

        Dim sh As New StepHolder(Nothing)
        Dim po As New PointOper(probIn, probInfo)

        ' convertToPolar is called with False. pointToRect takes no argument for the reverse
        ' conversion.
        sh.merge(po.convertToPolar(False))

        Return sh

    End Function

    Private Function pointToRect() As StepHolder

        Dim sh As New StepHolder(Nothing)
        Dim po As New PointOper(probIn, probInfo)

        sh.merge(po.convertToRect())

        Return sh

    End Function

    Private Function TwoPointSlope() As StepHolder

        Dim sh As New StepHolder(Nothing)
        Dim lso As New LineSegmentOper(probIn, probInfo)

        sh.merge(lso.twoPointEquation())

        Return sh

    End Function

    ''' <summary>
    ''' An explicit _varToSolveFor always wins. Otherwise the variable is read from the problem
    ''' text. When no variable is found, or several are found while _ptProb is False, the function
    ''' ends without a Return and gives Nothing.
    ''' </summary>
    Private Function getVarToUse() As String
        If _varToSolveFor <> "" Then
            Return _varToSolveFor
        Else
            ' Function names and the mixed-number markers are removed so that their letters are
            ' not counted as variables. "ENDMIXED" is removed before "MIXED", so no stray "END"
            ' letters remain.
            Dim probCopy As String = probIn.Replace("ln", "").Replace("log", "").Replace("ENDMIXED", "").Replace("MIXED", "")

            Dim ps As New PolyStr(probCopy)

            Dim vars As ArrayList = ps.varListNoConstants

            If vars.Count = 0 Then

            ElseIf vars.Count = 1 Then
                Return vars(0)

            Else

                Dim varsOrdered As New ArrayList
                For Each varIn As String In vars
                    varsOrdered.Add(varIn)
                Next

                Dim defaultVar As String
                ' y is preferred when present. For example, {x, y} gives y and {a, b} gives a.
                If varsOrdered.Contains("y") Then
                    defaultVar = "y"
                Else
                    defaultVar = varsOrdered(0)
                End If

                If _ptProb Then
                    Return defaultVar
                Else

                End If

            End If
        End If

    End Function

    ''' <summary>
    ''' A _confLevel of 0 means unset, so 0.05 is used. Either number is returned as a String
    ''' through implicit conversion.
    ''' </summary>
    Private Function getConfidenceLevel() As String
        If _confLevel <> 0 Then
            Return _confLevel
        Else
            Return 0.05
        End If
    End Function

    Public Function getDefaultVarToSolveFor() As String
        ' Picks y when the equation has it. Otherwise the first listed variable is used.
        If varsInEquation.Contains("y") Then
            Return "y"
        Else
            Return varsInEquation(0)
        End If
    End Function

#Region "Properties"

    Public ReadOnly Property results() As StepResults
        Get
            Return answers
        End Get
    End Property

    ''' <summary>
    ''' Evaluate subjects with exactly one equation get an input slot per variable, or a function
    ''' call for ids "402" and "404". Average-value problems get the function variable between
    ''' "&lt;" marks. In every other case the result is an empty string.
    ''' </summary>
    Public ReadOnly Property extraInput() As String
        Get
            Dim extraIn As String = ""
            If _subj.isEvaluate Then

                Dim sys As New EquationSystemStr(probIn)
                If sys.getAllEq.Count = 1 Then
                    If _subj.id = "402" Or _subj.id = "404" Then
                        'Find 'single' or 'multi' variable function and run it.
                        Dim f As New FunctionStr(addInitialPlusSigns(probIn))
                        extraIn = "_" & f.funcName & "()"
                    Else
                        For Each varIn As String In sys.uniqueVariables
                            ' Each unique variable adds a "_name=" slot. For example, variables x
                            ' and y give "_x=_y=".
                            extraIn += "_" & varIn & "="
                        Next
                    End If
                End If
            ElseIf isAverageValue() Then
                Dim f As New FunctionStr(probIn)
                ' For a function in x, this gives "_<x<".
                extraIn = "_" & "<" & f.var & "<"
            End If

            Return extraIn

        End Get
    End Property

#End Region

End Class
