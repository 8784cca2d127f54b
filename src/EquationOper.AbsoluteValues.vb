' Solves an equation with more than one absolute value by finding where each absolute value's
' inside expression equals zero and splitting the number line at those roots. On each interval it
' rewrites the equation without absolute values, choosing the sign of each inside expression from
' a test point. It solves each piece with a new EquationOper and keeps only the solutions that
' fall inside that piece's interval. Steps are gathered in StepHolder objects with detail levels
' and merged into one result. Two helpers substitute a value and evaluate, and a factoring routine
' may replace cEqTxt with its last step.
Imports LybraVb

Partial Public Class EquationOper


#Region "multiABSRemoval"

    ''' <summary>
    ''' Works in four passes over cEqTxt: collect the zeros of every absolute value holding var,
    ''' build one equation per interval between the sorted zeros, solve each, then filter and
    ''' combine the answers into one final step. Returns with problemComplete set on every path.
    ''' </summary>
    Private Function multiABSRemoval() As StepHolder
        Dim curVal, prevVal As Double
        Dim solString, f As String
        Dim expAndKey As Hashtable = New Hashtable
        Dim expAndValue As Hashtable = New Hashtable
        ' Holds each distinct decimal root once, in the order it was found; it is sorted before
        ' the intervals are built.
        Dim solStr As New ArrayList
        Dim solSet As SolutionSet
        Dim i, j As Integer
        Dim sr As StepReplacer
        Dim setValString As String
        Dim checkVal As Double
        Dim multiAbsSol As StepHolder = New StepHolder()

        Dim problemNeeded As String


        sr = New StepReplacer
        Dim setValSteps As StepHolder = New StepHolder()

        problemNeeded = sr.replaceOutEq(Me.cEqTxt)
        Dim absStr As ComplexExprStr
        Dim step1 As StepHolder
        Dim temp1 As String

        Dim step2 As StepHolder
        Dim tempStr As String

        For Each absStr In Me.cEqTxt.leftSide.getExprAll
            If absStr.hasVarInABS(var) Then


                ' Each inside expression is set equal to zero as its own equation. The first is
                ' kept bare and later ones are wrapped in <N>...<n> so all of them show in one
                ' step.
                tempStr = New AbsExprStr(absStr.str).insideAbs.str & "=+0"
                If setValString = "" Then
                    setValString = tempStr
                Else
                    setValString = setValString & "<N>" & tempStr & "<n>"
                End If
                ' The nested solve is pushed to detail level 3 and only its last step is raised to
                ' level 2, so the main trace shows one summary line per absolute value.
                step1 = New EquationOper(tempStr, Me.probInfo, Me.var, False).solve()
                step1.changeDetailLevel(3)
                step1.changeDetailLevelLastStep(2, "Solve the " & Me.cEqTxt.equationType & " for #" & Me.var & "# to find the point where #" & New AbsExprStr(absStr.str).insideAbs.str & "# goes from negative to positive.")
                setValSteps.merge(step1)


                ' If the nested solve produced no steps, the right side of the set-to-zero
                ' equation is used instead.
                If step1.last <> "" Then
                    temp1 = New EquationStr(step1.last).rightSide.str
                Else
                    temp1 = New EquationStr(tempStr).rightSide.str
                End If

                ' On this side the whole root list is skipped when it has an imaginary part; the
                ' right-side loop below tests each root separately.
                If Not New ExprStr(temp1).hasImag Then
                    ' A solve with several roots gives them as one comma-separated right side, so
                    ' each root becomes its own interval edge.
                    For Each f In temp1.Split(",")
                        curVal = convertIneqSolutionToDecimal(f)
                        ' The Hashtables are keyed by the decimal root. One maps to the exact root
                        ' text and the other to the absolute value term it came from. A root
                        ' already stored is not added again.
                        If Not expAndKey.ContainsKey(curVal) Then
                            expAndKey.Add(curVal, f)
                            expAndValue.Add(curVal, absStr.str)
                            solStr.Add(curVal)
                        End If
                    Next
                End If


            End If
        Next

        For Each absStr In Me.cEqTxt.rightSide.getExprAll
            If absStr.hasVarInABS(var) Then


                tempStr = New AbsExprStr(absStr.str).insideAbs.str & "=+0"
                If setValString = "" Then
                    setValString = tempStr
                Else
                    setValString = setValString & "<N>" & tempStr & "<n>"
                End If
                step2 = New EquationOper(tempStr, Me.probInfo, Me.var, False).solve()
                step2.changeDetailLevel(3)
                step2.changeDetailLevelLastStep(2, "Solve the " & Me.cEqTxt.equationType & " for #" & Me.var & "# to find the point where #" & New AbsExprStr(absStr.str).insideAbs.str & "# goes from negative to positive.")
                setValSteps.merge(step2)
                If step2.last <> "" Then
                    temp1 = New EquationStr(step2.last).rightSide.str
                Else
                    temp1 = New EquationStr(tempStr).rightSide.str
                End If

                For Each f In temp1.Split(",")
                    curVal = convertIneqSolutionToDecimal(f)
                    If Not New ExprStr(f).hasImag Then
                        ' A right-side root whose value is already stored is not added again, so a
                        ' shared zero gives a single interval edge.
                        If Not expAndKey.ContainsKey(curVal) Then
                            expAndKey.Add(curVal, f)
                            expAndValue.Add(curVal, absStr.str)
                            solStr.Add(curVal)
                        End If
                    End If
                Next
            End If
        Next


        solString = "Find the point where each absolute value expression goes from negative to positive.  To accomplish this, set the expressions inside each absolute value equal to #0#."
        ' This step and the merged nested solves come before any interval work, so they appear
        ' even when no roots are found.
        multiAbsSol.add(setValString, solString, 2)
        multiAbsSol.merge(setValSteps)
        Dim outStr As ArrayList = New ArrayList
        Dim hashSolArr As ArrayList = New ArrayList

        ' Sorting ascending lets the loop below build intervals from left to right, each ending
        ' where the next begins.
        solStr.Sort()


        ' No real root was found on either side, for example when no absolute value contains var.
        ' Then every absolute value is stripped and the equation is solved directly.
        If solStr.Count = 0 Then


            'Remove the abs
            setValString = Me.cEqTxt.leftSide.removeABS & Me.cEqTxt.equal & Me.cEqTxt.rightSide.removeABS
            multiAbsSol.add(setValString, "Since all the absolute value expressions go from negative to positive at the same point, remove all the absolute value expressions from the " & Me.cEqTxt.equationType & ".", 1)
            multiAbsSol.merge(New EquationOper(setValString, Me.probInfo, Me.var, False).solve)


        Else


            'Determine the numerical definitions of the interval
            'Loop determines the numerical definitions of the intervals    
            Dim expression As String
            ' Runs Count+1 times for Count+1 intervals. For roots 1 and 3: i=0 gives (-Infinity,1]
            ' tested at 0, i=1 gives (1,3] tested at 2, and i=2 gives (3,Infinity) tested at
            ' (9999999+3)/2.
            For i = 0 To solStr.Count
                If i <= solStr.Count - 1 Then
                    curVal = solStr.Item(i)
                Else
                    ' This sentinel only serves to place the test point of the last, unbounded
                    ' interval to the right of the largest root.
                    curVal = 9999999.0
                End If
                If i = 0 Then
                    checkVal = curVal - 1
                    ' expAndKey turns the decimal root back into its exact text, so the interval
                    ' bounds show the root as solved, not as a rounded decimal.
                    solSet = New SolutionSet("-Infinity", expAndKey(curVal), var)
                    solSet.rightInclusive = True
                    hashSolArr.Add(solSet)
                Else
                    checkVal = (curVal + prevVal) / 2
                    If i = solStr.Count Then
                        solSet = New SolutionSet(expAndKey(prevVal), "Infinity", var)
                    Else
                        solSet = New SolutionSet(expAndKey(prevVal), expAndKey(curVal), var)
                        solSet.rightInclusive = True
                    End If
                    hashSolArr.Add(solSet)
                End If

                ' The next pass uses prevVal as the left bound and to take the midpoint.
                prevVal = curVal

                ' Rebuilds the left side term by term. Terms without var inside an absolute value
                ' are copied unchanged. The others keep the text before and after the absolute
                ' value and replace it with the inside, negated when it is negative at checkVal.
                expression = ""
                For Each absStr In Me.cEqTxt.leftSide.getExprAll
                    If absStr.hasVarInABS(var) Then
                        Dim absExTry As ComplexAbsExprStr = New ComplexAbsExprStr(absStr.str)
                        ' The test point is narrowed to Single before substitution, and the sign
                        ' is read from a Single result.
                        Dim evaledVal As Single = evaluate(absExTry.insideAbs.str, var, CSng(checkVal))
                        ' A value of exactly zero counts as non-negative, so that term keeps its
                        ' positive form.
                        If evaledVal < 0 Then
                            If absExTry.beforeAbs <> "" Then
                                expression = expression & absExTry.beforeAbs & "(-(" & absExTry.insideAbs.str & "))" & absExTry.afterAbs
                            Else
                                expression = expression & "-(" & absExTry.insideAbs.str & ")" & absExTry.afterAbs
                            End If
                        Else
                            If absExTry.beforeAbs <> "" Then
                                expression = expression & absExTry.beforeAbs & "(" & absExTry.insideAbs.str & ")" & absExTry.afterAbs
                            Else
                                expression = expression & "+(" & absExTry.insideAbs.str & ")" & absExTry.afterAbs
                            End If
                        End If

                    Else
                        expression = expression & absStr.str
                    End If
                Next

                'Create expression
                expression = expression & Me.cEqTxt.equal
                ' Mirrors the left-side rebuild so that both sides use the same test point and
                ' sign rule.
                For Each absStr In Me.cEqTxt.rightSide.getExprAll
                    If absStr.hasVarInABS(var) Then
                        Dim absExTry As ComplexAbsExprStr = New ComplexAbsExprStr(absStr.str)
                        Dim evaledVal As Single = evaluate(absExTry.insideAbs.str, var, CSng(checkVal))
                        If evaledVal < 0 Then
                            If absExTry.beforeAbs <> "" Then
                                expression = expression & absExTry.beforeAbs & "(-(" & absExTry.insideAbs.str & "))" & absExTry.afterAbs
                            Else
                                expression = expression & "-(" & absExTry.insideAbs.str & ")" & absExTry.afterAbs
                            End If
                        Else
                            If absExTry.beforeAbs <> "" Then
                                expression = expression & absExTry.beforeAbs & "(" & absExTry.insideAbs.str & ")" & absExTry.afterAbs
                            Else
                                expression = expression & "+(" & absExTry.insideAbs.str & ")" & absExTry.afterAbs
                            End If
                        End If
                    Else
                        expression = expression & absStr.str
                    End If
                Next
                ' hashSolArr gets exactly one entry per pass, so index i is the interval this
                ' expression belongs to.
                multiAbsSol.add(expression, "Evaluate each of the absolute value expressions over the interval #" & hashSolArr(i).getinequality & "#.  If the absolute value expression is negative over the interval, replace the absolute value with the negative portion of the absolute value.  If it is positive over the interval, just remove the absolute value.", 2)
                outStr.Add(expression)
            Next

            'Solve the equations formed by each interval
            expression = ""
            ' outStr and hashSolArr were filled in step, so the shared counter j pairs each piece
            ' with its interval.
            For Each f In outStr
                If expression = "" Then
                    expression = f & " where " & hashSolArr(j).getInequality
                Else
                    expression = expression & "<N>" & f & " where " & hashSolArr(j).getinequality & "<n>"
                End If
                j += 1
            Next
            multiAbsSol.add(expression, "Solve each of the equations to find the complete solution set.", 1)



            Dim solutionOfSystem As ArrayList = New ArrayList
            Dim stepSol2 As StepHolder = New StepHolder
            Dim solEq As EquationStr
            Dim looseEndsStr As String
            Dim nthStr As String
            Dim isAlwaysTrue As Boolean
            Dim currSR As SolutionSet
            Dim currSS As String
            Dim trueSets As New ArrayList
            'Solve each part of the system
            j = 0
            For Each f In outStr
                ' Each piece is solved alone. Its last line, or the unsolved piece when no steps
                ' come back, is stored at the same index as its interval.
                stepSol2 = New EquationOper(f, probInfo, var, False).solve
                If stepSol2.last <> "" Then
                    solutionOfSystem.Add(stepSol2.last)
                Else
                    solutionOfSystem.Add(f)
                End If

                ' Only the first three pieces get ordinal words; every later one reads "next".
                If j = 0 Then
                    nthStr = "first"
                ElseIf j = 1 Then
                    nthStr = "second"
                ElseIf j = 2 Then
                    nthStr = "third"
                Else
                    nthStr = "next"
                End If
                stepSol2.increaseDetailOneLevel(2, "Solve the " & nthStr & " equation for #" & var & "#.")
                stepSol2.changeDetailLevelLastStep(1, "Solve the " & nthStr & " equation for #" & var & "#.")
                multiAbsSol.merge(stepSol2)
                j = j + 1
            Next
            Dim combSol As String = ""

            Dim equalSignStore As ArrayList = New ArrayList

            'See if each are in the defined interval
            For i = 0 To outStr.Count - 1
                ' currSR may be changed in place below, and that changes the object held in
                ' hashSolArr.
                currSR = hashSolArr(i)
                solEq = New EquationStr(solutionOfSystem(i))
                currSS = solEq.rightSide.str

                ' An always-true piece of an equation solves it over its whole interval, and at the
                ' interval's left end too, where both (continuous) sides meet the piece before.
                ' Touching always-true pieces make one interval.
                If InStr(solutionOfSystem(i), "Always True") > 0 Then
                    isAlwaysTrue = True
                    If Me.cEqTxt.equal = "=" Then
                        ' Compares the stored right bound with this interval's left bound. When
                        ' they match, the previous always-true set is stretched to this interval's
                        ' right end.
                        If trueSets.Count > 0 AndAlso trueSets(trueSets.Count - 1).rightBound = currSR.leftBound Then
                            trueSets(trueSets.Count - 1).rightBound = currSR.rightBound
                            trueSets(trueSets.Count - 1).rightInclusive = currSR.rightInclusive
                        Else
                            currSR.leftInclusive = True
                            trueSets.Add(currSR)
                        End If
                    End If
                ElseIf InStr(solutionOfSystem(i), "No Solution") <= 0 And Not solEq.hasImag Then
                    ' Several roots are tested one by one. Roots inside the interval join combSol
                    ' with commas, and each rejected root adds a sentence to looseEndsStr.
                    If InStr(currSS, ",") > 0 Then
                        Dim mySol As String
                        For Each mySol In Split(currSS, ",")
                            If currSR.valInInterval(convertIneqSolutionToDecimal(mySol)) Then
                                combSol = combSol & mySol & ","
                            Else
                                looseEndsStr = looseEndsStr & "  #" & var & solEq.equal & mySol & "# does not fall within the defined interval #" & currSR.getInequality & "# for that portion of the solution, therefore it is not a valid solution."
                            End If

                        Next
                    Else
                        Dim mstr As New MultiIneqStr(solEq.str)
                        If mstr.equal2 <> "" Then
                            'Three part inequalities are not supported
                        Else
                            If currSR.valInInterval(convertIneqSolutionToDecimal(currSS)) Then
                                ' An inequality result is kept whole and joined with " and ". A
                                ' plain root is joined with commas, so the two kinds are finished
                                ' differently below.
                                If solEq.equal <> "=" Then
                                    equalSignStore.Add(solEq.str)
                                    combSol = combSol & solEq.initStr.replaceFrontPlus & " and "
                                Else
                                    combSol = combSol & currSS & ","
                                End If


                            Else

                                looseEndsStr = looseEndsStr & "  #" & solutionOfSystem(i) & "# does not fall within the defined interval #" & currSR.getInequality & "# for that portion of the solution, therefore it is not a valid solution."
                            End If
                        End If

                    End If
                End If

            Next

            ' Unless the equation holds everywhere, the always-true intervals are the solution,
            ' with each value found outside them.
            If trueSets.Count > 0 AndAlso trueSets(0).getInequality <> "All Real Numbers" Then
                ' Always-true intervals are listed first, joined with " or ", and the point
                ' solutions follow.
                Dim trueSol As String = ""
                For Each trueSet As SolutionSet In trueSets
                    trueSol &= trueSet.getInequality & " or "
                Next
                For Each mySol As String In Split(combSol, ",")
                    For Each trueSet As SolutionSet In trueSets
                        ' Any point solution that already lies in an always-true interval is
                        ' dropped, so it is not listed twice.
                        If mySol <> "" AndAlso trueSet.valInInterval(convertIneqSolutionToDecimal(mySol)) Then mySol = ""
                    Next
                    If mySol <> "" Then trueSol &= var & "=" & mySol & " or "
                Next
                ' Removes the final " or ", which is four characters long.
                combSol = trueSol.Remove(trueSol.Length - 4)
            ElseIf combSol = "" Then
                ' isAlwaysTrue is set by any always-true piece. When combSol is empty here it
                ' decides between the two fixed answers.
                If isAlwaysTrue Then
                    combSol = "Always True"
                Else
                    combSol = "No Solution"
                End If
            Else

                If equalSignStore.Count > 0 Then
                    'sets with equals signs
                    combSol = combSol.Replace(" and ", "?").TrimEnd("?"c).Replace("?", " and ")
                    ' Inequality answers are finished by cleanIneqSolution and returned early, so
                    ' the interval-check explanation step below is not added on this path.
                    multiAbsSol.merge(cleanIneqSolution(combSol))
                    multiAbsSol.problemComplete = True
                    Return multiAbsSol
                Else
                    'sets with no equal signs

                    combSol = combSol.TrimEnd(","c)
                    ' For roots 1 and 4 with var x and "=", the comma list "1,4," becomes "x=1,4".
                    combSol = var & Me.cEqTxt.equal & combSol
                End If

            End If


            ' looseEndsStr adds one sentence per rejected solution to the final explanation.
            multiAbsSol.add(combSol, "To find the final solution set, verify the solutions fall into the defined interval for each equation." & looseEndsStr, 1)

        End If
        multiAbsSol.problemComplete = True
        Return multiAbsSol
    End Function


    ''' <summary>
    ''' Replaces every occurrence of the var text with the parenthesized value from CStr, simplifies
    ''' with PolyStr, and converts the result with CDbl. For inside "x-3" and v=2 the text
    ''' simplified is "(2)-3".
    ''' </summary>
    Private Function evaluate(ByVal instr As String, ByVal var As String, ByVal v As Single) As Double
        Dim tempStr As String = instr.Replace(var, "(" & CStr(v) & ")")

        tempStr = New PolyStr(tempStr).makeDecimalAndSimplify()
        Return CDbl(tempStr)
    End Function


    ''' <summary>
    ''' Substitutes v into each side through PolyStr.evaluate, solves the resulting equation for
    ''' solveForVar, and returns the right side of its last step.
    ''' </summary>
    Private Function evaluateEq(ByVal instr As String, ByVal var As String, ByVal v As Single, ByVal solveForVar As String) As String
        Dim tempStr As String = instr.Replace(var, "(" & CStr(v) & ")")
        Dim tempEq As EquationStr = New EquationStr(instr)
        Dim rightTemp, leftTemp As String
        rightTemp = New PolyStr(tempEq.rightSide.str).evaluate(var, CStr(v))
        leftTemp = New PolyStr(tempEq.leftSide.str).evaluate(var, CStr(v))

        Return New EquationStr(New EquationOper(leftTemp & tempEq.equal & rightTemp, Me.probInfo, solveForVar, False).solve.last).rightSide.str

    End Function

    Private Function factoringMultiVar() As StepHolder
        Dim factorSolution As New StepHolder()
        Dim problemNeeded As String
        ' The replacer swaps parts of the equation out before factoring; sra.used lists the keys
        ' put back into the factoring steps once they exist.
        Dim sra As New StepReplacer(False, True)
        problemNeeded = sra.replaceOutEq(Me.cEqTxt)
        Dim es As New EquationStr(problemNeeded)
        Dim fs1 As StepHolder
        ' Only the left side is factored; the relation and right side of cEqTxt are added back
        ' later through endPoly.
        fs1 = New PolyOper(es.leftSide.str, Me.probInfo).factor()
        Dim key As String
        If fs1.last <> "" Then
            For Each key In sra.used
                fs1.replaceVarWithValue(key, sra(key))
            Next
            Dim cfs As ComplexFactorStr
            cfs = New ComplexFactorStr(fs1.last)
            Dim fct As FactorStr
            ' The factored result is used only when its front term has a variable and none of its
            ' factors contain var. Otherwise factorSolution stays empty and cEqTxt is left
            ' unchanged.
            If cfs.frontTerm.hasVariable Then
                Dim containsVar As Boolean
                For Each fct In cfs.getFactors
                    If fct.hasVariable(Me.var) Then
                        containsVar = True
                    End If
                Next
                If containsVar = False Then
                    ' endPoly carries the relation and original right side only while the
                    ' factoring steps are merged, and it is cleared before the solve steps are
                    ' merged.
                    factorSolution.endPoly = Me.cEqTxt.equal & Me.cEqTxt.rightSide.str
                    factorSolution.merge(fs1)
                    factorSolution.changeDetailLevelLastStep(1)
                    factorSolution.endPoly = ""

                    factorSolution.merge(New EquationOper(factorSolution.last, Me.probInfo, Me.var, False).solve)
                End If
            End If
        End If
        If factorSolution.last <> "" Then
            ' Callers that read cEqTxt after this routine see the last step of this solve, not the
            ' equation they started with.
            Me.cEqTxt = New EquationStr(factorSolution.last)
        End If
        Return factorSolution
    End Function

#End Region


End Class
