Partial Public Class Problem
    ''' <summary>
    ''' Runs on the worker thread started by solve: calls the solver method of the problem's
    ''' subject.
    ''' </summary>
    Private Sub solveTmp()
        Try
            saveProb = probIn
            ' Text found by solveProblem is already in the solver's notation.
            If Not _noFormatting Then probIn = addInitialPlusSigns(probIn)

            Dim sh As StepHolder
            Select Case subj.solveMethod
                Case "solve" : sh = solveEquation()
                Case "poly_div" : sh = polyDiv()
                Case "syn_div" : sh = synDiv()
                Case "simplifyIt" : sh = simplifyIt()
                Case "combine" : sh = combine()
                Case "evaluate" : sh = evaluate()
                Case "multiplyIt" : sh = multiplyIt()
                Case "divideExpr" : sh = divideExpr()
                Case "findLCDList" : sh = findLCDList()
                Case "findDegree" : sh = findDegree()
                Case "convertToExponential" : sh = convertToExponential()
                Case "convertToRadical" : sh = convertToRadical()
                Case "factorAny" : sh = factorAny()
                Case "factorGCF" : sh = factorGCF()
                Case "factorGrouping" : sh = factorGrouping()
                Case "factorTrinomial" : sh = factorTrinomial()
                Case "factorTriSq" : sh = factorTriSq()
                Case "sumOfCubes" : sh = sumOfCubes()
                Case "diffOfRoots" : sh = diffOfRoots()
                Case "pointsSlope" : sh = pointsSlope()
                Case "equationTwoPoints" : sh = equationTwoPoints()
                Case "pointSlope" : sh = pointSlope()
                Case "findXY" : sh = findXY()
                Case "paraLinePoint" : sh = paraLinePoint()
                Case "perpLinePoint" : sh = perpLinePoint()
                Case "findDomain" : sh = findDomain()
                Case "systemsSubstitution" : sh = systemsSubstitution()
                Case "systemsAddition" : sh = systemsAddition()
                Case "systemsGraph" : sh = systemsGraph()
                Case "systemsCramer" : sh = systemsCramer()
                Case "gaussJordan" : sh = gaussJordan()
                Case "completeTheSquare" : sh = completeTheSquare()
                Case "solveByFactoring" : sh = solveByFactoring()
                Case "quadraticEq" : sh = quadraticEq()
                Case "perfectTrinomial" : sh = perfectTrinomial()
                Case "multiIneq" : sh = multiIneq()
                Case "solveFunc" : sh = solveFunc()
                Case "functionDomain" : sh = functionDomain()
                Case "functionRange" : sh = functionRange()
                Case "evaluateFunction" : sh = evaluateFunction()
                Case "inverseFunction" : sh = inverseFunction()
                Case "functionOperations" : sh = functionOperations()
                Case "expand" : sh = expand()
                Case "convertToExp" : sh = convertToExp()
                Case "convertToLog" : sh = convertToLog()
                Case "matrixOper" : sh = matrixOper()
                Case "determinant" : sh = determinant()
                Case "matrixInverse" : sh = matrixInverse()
                Case "matrixEchelon" : sh = matrixEchelon()
                Case "matrixTranspose" : sh = matrixTranspose()
                Case "identifyConic" : sh = identifyConic()
            End Select
            ' Step 0 is the problem itself, which the page already shows (nextStep starts at 1).
            result.add(New MathString(probIn).replaceFrontPlus, "", LOW_DETAIL)
            If Not sh Is Nothing Then result.merge(sh, True)
            ' merge(sh, True) takes nothing from a solver without steps (the problem is its own
            ' answer, as y>2x+1 solved for y); merge(sh) keeps the graph the solver gave it.
            If Not sh Is Nothing AndAlso sh.stepCount = 0 Then result.merge(sh)
        Catch ex As Exception
            ' A problem the topic can't handle: LoadingTimer_Tick reports it through success.
            _success = False
        End Try

        ' answers was built from the empty result when detail was set, so it is rebuilt here.
        answers = New StepResults(drawMode, prodInfo, result, _detail, _numberOfAltAnswers, _ptProb, _success)
    End Sub
End Class
