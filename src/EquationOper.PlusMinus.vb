' Solving steps for equations and inequalities that need a special move: a ± sign (written \) on
' the right side, a radical or absolute value on the left, or the variable sitting on the right.
' Each method builds a fresh StepHolder, records worked steps with their explanations, and mostly
' rebuilds the shared cEqTxt from the last step so that later calls see the transformed equation.
' Sub-problems go to new EquationOper, PolyOper or LogPolyOper instances, and their steps are
' merged in. startPoly and endPoly wrap a one-sided result so that each step reads as a whole
' equation. doPlusMinusSolution hands joined inequality branches to cleanIneqSolution, which
' reduces them to one solution set.
Imports algebra2Solved06.MathString
Imports algebra2Solved06.EquationStr
Imports algebra2Solved06.LybraDebug
Imports algebra2Solved06.SolutionSet
Imports algebra2Solved06.Constants
Partial Public Class EquationOper
    ''' <summary>
    ''' Reduces a compound inequality to one solution set. Parts joined by " and " are intersected,
    ''' parts joined by " or " are united, and parts with an imaginary term are dropped. For
    ''' example, "x&lt;3 and x&gt;-3" intersects two half-lines, while "x&gt;3 or x&lt;-3" unites
    ''' them. At most one step is added, showing the resulting set. With neither joiner present, the
    ''' returned holder is empty.
    ''' </summary>
    Public Function cleanIneqSolution(ByVal solution As String) As StepHolder
        Dim comment As String
        Dim cSteps As New StepHolder(Nothing)
        Dim intersection As SolutionSet
        ' " and " is tested first, so a string holding both joiners is split only on " and ".
        If InStr(solution, " and ") > 0 Then
            For Each sol As String In Split(solution, " and ")
                Dim acMathStr As New MathString(sol)
                If Not acMathStr.hasImag Then
                    ' The first real part seeds the set, and each later real part is combined with
                    ' it.
                    If intersection Is Nothing Then
                        intersection = New SolutionSet(sol)
                    Else
                        intersection = intersection.getIntersection(New SolutionSet(sol))
                    End If
                End If
            Next
            ' If every part was imaginary, an empty SolutionSet is used so that getInequality can
            ' still be called.
            If intersection Is Nothing Then
                intersection = New SolutionSet
            End If
            If intersection.getInequality = "No Solution" Then
                comment = "Since there are no numbers where #" & solution & "#, this inequality has no solution."
            Else
                comment = "The solution is the set of values where #" & solution & "#."
            End If
            cSteps.add(intersection.getInequality, comment, 1, "", "", False, False, False)
        ElseIf InStr(solution, " or ") > 0 Then
            ' This is the same walk as the " and " branch, but here the variable named
            ' intersection accumulates a union.
            For Each sol As String In Split(solution, " or ")
                Dim acMathStr As New MathString(sol)
                If Not acMathStr.hasImag Then
                    If intersection Is Nothing Then
                        intersection = New SolutionSet(sol)
                    Else
                        intersection = intersection.getUnion(New SolutionSet(sol))
                    End If
                End If
            Next
            If intersection Is Nothing Then
                intersection = New SolutionSet
            End If
            If intersection.getInequality = "No Solution" Then
                comment = "Since there are no numbers where #" & solution & "#, this inequality has no solution."
            Else
                comment = "The solution is the set of values where #" & solution & "#."
            End If
            cSteps.add(intersection.getInequality, comment, 1, "", "", False, False, False)
        End If
        Return cSteps
    End Function
    ''' <summary>
    ''' Replaces the absolute value on the left side with the root of its square, following the
    ''' property quoted in the step. endPoly carries the relation and right side unchanged, and
    ''' cEqTxt is then rebuilt from the new step.
    ''' </summary>
    Public Function removeABSFromLeftSide() As StepHolder
        Dim cSteps As New StepHolder(Nothing)
        Dim newEqTxt, comment As String
        Dim ac As New AbsExprStr(cEqTxt.leftSide.str)

        ' The ~...~ pair is the radical written around the squared inside, so |x-1| becomes
        ' ~(x-1)^2^~.
        newEqTxt = "~(" & ac.insideAbs.str & ")^2^~"
        cSteps.endPoly = cEqTxt.equal & cEqTxt.rightSide.str
        comment = "To remove the absolute value on the left-hand side of the equation, use the property #|a|=~a^2^~#."
        cSteps.add(newEqTxt, comment, 1, "", "", False, False, False)
        cEqTxt = New EquationStr(cSteps.last)
        Return cSteps
    End Function
    ''' <summary>
    ''' Moves the variable to the left when the right side's raw string holds more occurrences of
    ''' var than the left's. For "5=2x+1" with var x, the counts are 1 against 0, so the step
    ''' becomes "2x+1", then the flipped relation, then "5". On a tie, or with var empty, no step is
    ''' added.
    ''' </summary>
    Private Function swapSides() As StepHolder
        Dim cSteps As New StepHolder(Nothing)
        If var <> "" Then
            If cEqTxt.rightSide.initStr.charCount(var) > cEqTxt.leftSide.initStr.charCount(var) Then
                cSteps.add(cEqTxt.rightSide.str & cEqTxt.flipEqual & cEqTxt.leftSide.str, "Since #" & var & "# is on the right-hand side of the equation, switch the sides so it is on the left-hand side of the equation.", 1, "", "", False, False, False)
            End If
            ' cSteps.last is empty when no swap happened, so cEqTxt changes only after a swap.
            If cSteps.last <> "" Then
                cEqTxt = New EquationStr(cSteps.last)
            End If
        End If
        Return cSteps
    End Function
    ''' <summary>
    ''' Raises both sides to the power of the left-hand radical's index, then simplifies and solves
    ''' the result in a fresh EquationOper. The wording names the power: index 2 squares, index 3
    ''' cubes, and any other index n is read as "nth", so 4 gives "4th".
    ''' </summary>
    Private Function simpleSquareBothSides() As StepHolder
        Dim comment As String
        Dim rootTest As RootExprStr
        Dim cSteps As New StepHolder(Nothing)
        rootTest = New RootExprStr(cEqTxt.leftSide.str)
        Dim newEqTxt1, newEqTxt2, nthPowerStr As String
        newEqTxt1 = "(" & cEqTxt.rightSide.str & ")^" & rootTest.index & "^"
        newEqTxt2 = "(" & cEqTxt.leftSide.str & ")^" & rootTest.index & "^" & cEqTxt.equal & newEqTxt1
        comment = "To remove the radical on the left-hand side of the " & cEqTxt.equationType
        If rootTest.index = 2 Then
            comment = comment & ", square both sides of the " & cEqTxt.equationType & "."
        ElseIf rootTest.index = 3 Then
            comment = comment & ", cube both sides of the " & cEqTxt.equationType & "."
        Else
            nthPowerStr = rootTest.index & "th"
            comment = comment & ", raise both sides of the " & cEqTxt.equationType & " to the #" & nthPowerStr & "# power."
        End If
        cSteps.add(newEqTxt2, comment, 1, "", "", False, False, False)
        ' cEqTxt must hold the raised equation before simplify runs, because the solve below is
        ' built from cEqTxt.str.
        cEqTxt = New EquationStr(newEqTxt2)
        cSteps.merge(simplify(False, False))
        cSteps.merge(New EquationOper(cEqTxt.str, probInfo, var, False, False, False, False, False, False).solve(False, False, False, False, False, False))
        Return cSteps
    End Function
    ''' <summary>
    ''' Handles a left side that is a single radical term. Logs on either side are expanded first,
    ''' both sides are raised to the root's index, the left side collapses to its radicand, the
    ''' right side is simplified, and the result is solved with finalValidate set. A no-solution or
    ''' always-true outcome returns early with altFormat set.
    ''' </summary>
    Public Function squareBothSides() As StepHolder
        Dim cSteps As New StepHolder(Nothing)
        Dim expr1, newEqTxt, nthPowerStr, prevString, comment As String
        Dim expr2 As Double
        Dim cRep As New StepReplacer(True, False, "", False, False)
        Dim pm2 As New PolyStr(cEqTxt.leftSide.str)
        If cSteps.last <> "" Then
            cEqTxt = New EquationStr(cSteps.last)
        Else
            ' The left side is replaced by its PolyStr form, and pm2 is used the same way again at
            ' the end.
            cEqTxt = New EquationStr(pm2.str & cEqTxt.equal & cEqTxt.rightSide.str)
        End If
        'begin special cases
        If cEqTxt.leftSide.numberOfTerms = 1 And pm2.hasRoot Then
            'expand the cEqTxt if it contains logs
            If cEqTxt.leftSide.hasLog Then
                ' endPoly keeps the relation and right side attached to each expanded left-side
                ' step.
                cSteps.endPoly = cEqTxt.equal & cEqTxt.rightSide.str
                cSteps.merge(New LogPolyOper(cEqTxt.leftSide.str, probInfo).expand)
            End If
            ' The left side as expanded above, or as it stands when it held no log.
            Dim expand1 As New EquationStr(If(cSteps.last <> "", cSteps.last, cEqTxt.str))
            If cEqTxt.rightSide.hasLog Then
                cSteps.endPoly = ""
                ' While the right side expands, startPoly supplies the left side. That left side
                ' must already be in its expanded form, which is why expand1 is taken from the
                ' last step when one exists.
                cSteps.startPoly = expand1.leftSide.str & cEqTxt.equal
                cSteps.merge(New LogPolyOper(cEqTxt.rightSide.str, probInfo).expand)
            End If
            If cSteps.last <> "" Then
                cEqTxt = New EquationStr(cSteps.last)
            End If
            ' Both frames are cleared so that the power step below is recorded as a whole
            ' equation.
            cSteps.startPoly = ""
            cSteps.endPoly = ""
            Dim r1 As New RootExprStr(cEqTxt.leftSide.str)
            ' The exponent is the radical's index, and the wording follows the same 2, 3 and nth
            ' choice as simpleSquareBothSides.
            expr2 = r1.index
                expr1 = "(" & cEqTxt.rightSide.str & ")^" & expr2 & "^"
                newEqTxt = "(" & cEqTxt.leftSide.str & ")^" & expr2 & "^" & cEqTxt.equal & expr1
                comment = "To remove the radical on the left-hand side of the " & cEqTxt.equationType
                If expr2 = 2 Then
                    comment = comment & ", square both sides of the " & cEqTxt.equationType & "."
                ElseIf expr2 = 3 Then
                    comment = comment & ", cube both sides of the " & cEqTxt.equationType & "."
                Else
                    nthPowerStr = expr2 & "th"
                    comment = comment & ", raise both sides of the " & cEqTxt.equationType & " to the #" & nthPowerStr & "# power."
                End If
                cSteps.add(newEqTxt, comment, 1, "", "", False, False, False)
                cEqTxt = New EquationStr(newEqTxt)
                cSteps.endPoly = cEqTxt.equal & cEqTxt.rightSide.str
                ' A coefficient in front of the root is raised too. With coefficient 3 and index
                ' 2, the left side becomes (3)^+2^ followed by the radicand. An empty or bare "+"
                ' coefficient leaves only the parenthesised radicand.
                If r1.beforeRoot <> "" And r1.beforeRoot <> "+" Then
                    prevString = "(" & r1.beforeRoot & ")^+" & r1.index & "^" & r1.insideRootStr
                Else
                    prevString = r1.insideRootParen
                End If
                cSteps.add(prevString, "Simplify the left-hand side of the equation.", 2, "", "", False, False, False)
                cSteps.endPoly = ""
                ' startPoly puts the new left side ahead of the right-side simplification steps,
                ' so the last step is a whole equation that newEqTxt then picks up.
                cSteps.startPoly = prevString & cEqTxt.equal
                Dim o1 As StepHolder
                o1 = New PolyOper(cEqTxt.rightSide.str, probInfo).simplify()
                cSteps.merge(o1)
                cSteps.startPoly = ""
                cSteps.endPoly = ""
                newEqTxt = cSteps.last
            Dim t3 As New EquationOper(newEqTxt, probInfo, var, False, False, False, False, False, False)
            cSteps.merge(t3.solve(False, True, True, False, True, False))
            cSteps.finalValidate = True
            ' Only a completed solve ending in no solution or an identity stops here. Otherwise
            ' cEqTxt follows the last step, and the replacement loop below still runs.
            If cSteps.problemComplete Then
                cEqTxt = New EquationStr(cSteps.last)
                If cSteps.noSolution Or cSteps.alwaysTrue Then
                    cSteps.altFormat = var & cEqTxt.equal & "5"
                    Return cSteps
                End If
            End If
            cEqTxt = New EquationStr(cSteps.last)
        End If
        'end special cases
        Dim toValue As String
        ' Each name that cRep recorded as used is replaced, in every recorded step, by its stored
        ' value.
        For Each toValue In cRep.used
            cSteps.replaceVarWithValue(toValue, cRep(toValue), "")
        Next
        If cSteps.last <> "" Then
            cEqTxt = New EquationStr(cSteps.last)
        Else
            cEqTxt = New EquationStr(pm2.str & cEqTxt.equal & cEqTxt.rightSide.str)
        End If
        Return cSteps
    End Function


    ''' <summary>
    ''' Solves an equation or inequality whose right side carries one ± sign, written \. The right
    ''' side is first simplified with the sign removed. Then the + branch and the − branch (with its
    ''' relation flipped) are each solved, and their answers are joined into one final step. If the
    ''' string holds any other count of \, the returned holder is empty.
    ''' </summary>
    Private Function doPlusMinusSolution() As StepHolder
        Dim cSteps As New StepHolder(Nothing)
        Dim equation, flipEQ1, flipEQ2 As String
        If cEqTxt.initStr.charCount("\") = 1 Then
            ' startPoly puts the left side, relation and \ ahead of each right-side simplification
            ' step.
            cSteps.startPoly = cEqTxt.leftSide.str & cEqTxt.equal & "\"
            Dim h As StepHolder
            h = New PolyOper(cEqTxt.rightSide.str.Replace("\", ""), probInfo).simplify
            h.removeFrontOper()
            ' A one-step simplification is shown as it is, while a longer one is grouped under a
            ' single explaining step.
            If h.stepCount > 1 Then
                h.increaseDetailOneLevel(1, "Simplify the right-hand side of the equation.  Reduce the radical prior to substituting in and solving the #+# and #-# portions of the solution.")
            End If
            cSteps.merge(h)
            If cSteps.problemComplete Then
                Return cSteps
            End If
            cSteps.startPoly = ""
            If cSteps.last <> "" Then
                cEqTxt = New EquationStr(cSteps.last)
            End If
            cSteps.startPoly = ""
            Dim o1, o2, ineqDir As String
            Dim e1, e2 As StepHolder
            ' The + branch is the equation with \ read as +.
            equation = cEqTxt.str.Replace("\", "+")
            ' Since \0 is just 0, a single-term left side set equal to zero is solved once, and no
            ' second branch is built.
            If cEqTxt.equal = "=" And cEqTxt.leftSide.numberOfTerms = 1 And cEqTxt.rightSide.isZero Then
                cSteps.add(equation, "#\0# is equal to #0#.", 1, "", "", False, False, False)
                cSteps.merge(New EquationOper(equation, probInfo, var, False, False, False, False, False, False).solve(False, False, False, False, False, False))
                cSteps.problemComplete = True
            Else
                ' When each side has a single term and the left side is not complex, the branch
                ' equation is already its answer and adds no steps.
                If cEqTxt.rightSide.numberOfTerms = 1 And cEqTxt.leftSide.numberOfTerms = 1 And Not cEqTxt.leftSide.isComplex Then
                    o1 = equation
                    e1 = New StepHolder(Nothing)
                Else
                    Dim eq As New EquationStr(equation)
                    Dim eqSwitchSides, varSwitchSides As String
                    ' A radical on the right side is swapped for a single letter: d when the
                    ' variable is p, otherwise p. Solve then works on left=letter, and the real
                    ' right side is written back into every step afterwards.
                    If cEqTxt.rightSide.hasRoot Then
                        If var = "p" Then
                            eqSwitchSides = eq.leftSide.str & "=d"
                            varSwitchSides = "d"
                        Else
                            eqSwitchSides = eq.leftSide.str & "=p"
                            varSwitchSides = "p"
                        End If
                    Else
                        eqSwitchSides = equation
                    End If
                    e1 = New EquationOper(eqSwitchSides, probInfo, var, False, False, False, False, False, False).solve(False, False, False, False, False, False)
                    If varSwitchSides <> "" Then
                        e1.replaceVarWithValue(varSwitchSides, eq.rightSide.str, "")
                    End If
                    o1 = e1.last
                End If
                ' The relations of both branches are kept so that the final answer can pair each
                ' branch's result with its own relation.
                flipEQ1 = cEqTxt.equal
                cSteps.add(equation, "First, substitute in the #++# portion of the #\# to find the first solution.", 1, "", "", False, False, False)
                cSteps.merge(e1)
                ' The minus branch uses the flipped sign, so for an inequality the direction
                ' reverses on this portion. Minus zero is written +0.
                equation = cEqTxt.leftSide.str & cEqTxt.flipEqual & cEqTxt.rightSide.str.Replace("\", "-")
                If cEqTxt.rightSide.isZero Then equation = cEqTxt.leftSide.str & cEqTxt.flipEqual & "+0"
                If cEqTxt.rightSide.numberOfTerms = 1 And cEqTxt.leftSide.numberOfTerms = 1 And Not cEqTxt.leftSide.isComplex Then
                    o2 = equation
                    e2 = New StepHolder(Nothing)
                Else
                    Dim eq As New EquationStr(equation)
                    Dim eqSwitchSides, varSwitchSides As String
                    If cEqTxt.rightSide.hasRoot Then
                        If var = "p" Then
                            eqSwitchSides = eq.leftSide.str & "=d"
                            varSwitchSides = "d"
                        Else
                            eqSwitchSides = eq.leftSide.str & "=p"
                            varSwitchSides = "p"
                        End If
                    Else
                        eqSwitchSides = equation
                        varSwitchSides = ""
                    End If
                    e2 = New EquationOper(eqSwitchSides, probInfo, var, False, False, False, False, False, False).solve(False, False, False, False, False, False)
                    If varSwitchSides <> "" Then
                        e2.replaceVarWithValue(varSwitchSides, eq.rightSide.str, "")
                    End If
                    o2 = e2.last
                End If
                flipEQ2 = cEqTxt.flipEqual
                If cEqTxt.equal <> "=" Then
                    ineqDir = "  Since this is an inequality, flip the direction of the inequality sign on the #-# portion of the solution."
                End If
                cSteps.add(equation, "Next, substitute in the #-# portion of the #\# to find the second solution." & ineqDir, 1, "", "", False, False, False)
                cSteps.merge(e2)
                If cSteps.last <> "" Then
                    cEqTxt = New EquationStr(cSteps.last)
                End If
                ' A branch result containing "No" gave no solution, so only the other branch's
                ' answer is kept, under that branch's relation. If both branches fail, the whole
                ' problem has no solution.
                If InStr(o1, "No") > 0 Then
                    If InStr(o2, "No") > 0 Then
                        equation = "No Solution."
                    Else
                        equation = cEqTxt.leftSide.str & flipEQ2 & New EquationStr(o2).rightSide.str
                    End If
                ElseIf InStr(o2, "No") > 0 Then
                    equation = cEqTxt.leftSide.str & flipEQ1 & New EquationStr(o1).rightSide.str
                Else
                    ' For an inequality the two branches are joined with " and " ("<": between
                    ' them) or " or " (">": outside them) and passed to cleanIneqSolution; for an
                    ' equation they are listed, for example "x=5,1".
                    If flipEQ1 <> "=" Then
                        equation = cEqTxt.leftSide.str & flipEQ1 & New EquationStr(o1).rightSide.str & If(flipEQ1.StartsWith(">"), " or ", " and ") & cEqTxt.leftSide.initStr.replaceFrontPlus & flipEQ2 & New EquationStr(o2).rightSide.str
                    Else
                        equation = cEqTxt.leftSide.str & flipEQ1 & New EquationStr(o1).rightSide.str & "," & New EquationStr(o2).rightSide.str
                    End If
                End If
                cSteps.add(equation, "The complete solution is the result of both the #++# and #-# portions of the solution.", 1, "", "", False, False, False)
                ' Only inequalities need the set reduction; an equation's listed values are
                ' already final.
                If cEqTxt.equal <> "=" Then
                    cSteps.merge(cleanIneqSolution(equation))
                End If
                cSteps.problemComplete = True
            End If
        ElseIf cEqTxt.initStr.charCount("\") = 1 And Not cEqTxt.rightSide.hasVariableNoConst Then
            cSteps.problemComplete = True
        End If
        ' cEqTxt follows the last recorded step, so the caller sees the final answer.
        If cSteps.last <> "" Then
            cEqTxt = New EquationStr(cSteps.last)
        End If
        Return cSteps
    End Function
End Class
