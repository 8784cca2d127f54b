' Implements polynomial simplification, factoring and root finding on the shared cPolyTxt, with
' each operation returning a StepHolder of explained steps. The simplify pass runs a fixed chain
' of rewrite passes, and factoring tries one strategy after another until one produces steps. The
' Rational Roots Test methods are layered: allFactors feeds allZeros, whose candidate list
' finaRealRootsRRT splits into signed values, tests, and divides out by synthetic division.
' Several methods overwrite cPolyTxt as they go, so the polynomial held afterwards can differ from
' the one passed in.
Partial Public Class SimplePolyOper
    Implements IOperations

#Region "Simplification and Factoring"
    Public Function simplifyPolyOper(ByVal noReorder As Boolean) As StepHolder Implements IOperations.simplifyPolyOper 'Note: I left in "noReduce", even though it is no longer passed to this function.
        simplifyPolyOper = New StepHolder(Nothing)
        ' A single term skips every cross-term pass and only gets the per-term simplification and
        ' imaginary arrangement below.
        If cPolyTxt.numberOfTerms > 1 Then
            ' Cancelling is skipped whenever any of dontCancel, _noReduce or _makeDecimal is set,
            ' so decimal or unreduced output keeps its original terms.
            If dontCancel = False And _noReduce = False And _makeDecimal = False Then simplifyPolyOper.merge(cancelTerms)
            simplifyPolyOper.merge(combineEqualBases)
            ' Complex polynomials stop right after equal bases are combined, so they skip the
            ' multiply, like-term and reorder passes and the closing arrangeImag call.
            If cPolyTxt.isComplex Then Return simplifyPolyOper
            simplifyPolyOper.merge(multiplyTerms)
            simplifyPolyOper.merge(combineLikeTerms)
            If noReorder = False Then simplifyPolyOper.merge(arrangePoly)
            ' If an earlier pass flagged an indeterminate form, the remaining passes are skipped
            ' and the steps so far are returned as they are.
            If simplifyPolyOper.indeterminateForm Then Return simplifyPolyOper
            simplifyPolyOper.merge(arrangeImag)
            simplifyPolyOper.merge(combineExpr)
            simplifyPolyOper.merge(simpleRational)
            simplifyPolyOper.merge(combineEqualBases)
        End If
        ' Per-term simplification runs even for single-term input, but never when noTerms is set
        ' or the polynomial is complex; arrangeImag then runs last in every case.
        If noTerms = False And cPolyTxt.isComplex = False Then simplifyPolyOper.merge(simplifyEachTerm(False))
        simplifyPolyOper.merge(arrangeImag())

    End Function
    ''' <summary>
    '''  Factors polynomials AND rational expressions.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function factor() As StepHolder
        Dim sh As New StepHolder(Nothing), gcfH As New StepHolder(Nothing), trinomialH As New StepHolder(Nothing), groupingH As New StepHolder(Nothing)
        Dim sumCubesH As New StepHolder(Nothing), tempSH As New StepHolder(Nothing)
        Dim wasFactored As Boolean
        Dim origStr As String = cPolyTxt.str
        Dim v As String
        Dim sr As New StepReplacer
        Dim origPoly As String
        Dim i As Integer = 1
        ' Uses the cached factor steps for this exact string when checkAllVariablesFalse also
        ' holds, skipping all work below.
        If gCompleted.didFactor(cPolyTxt.str) And checkAllVariablesFalse() Then
            Return gCompleted.getFactorSteps(cPolyTxt.str)
        Else

            If noSimp = False Then
                _noArrange = True 'We don't want to rearrange terms in the simplification, because the terms are being rearranged as they are factored out, and also, rearranging usually interferes with grouping.
                sh.merge(simplify)
            End If
            ' The cache is checked again because the simplification above may have turned the
            ' string into one already factored.
            If gCompleted.didFactor(cPolyTxt.str) And checkAllVariablesFalse() Then
                Return gCompleted.getFactorSteps(cPolyTxt.str)
            End If
            sh.changeDetailLevelLastStep(1)
            ' Sub-expressions are swapped for placeholder variables held in sr, so the strategies
            ' below see a plain polynomial; cPolyTxt is replaced only when the swapped form is no
            ' longer equivalent to it.
            origPoly = sr.replaceOutExpr(cPolyTxt)
            If cPolyTxt.isEquivalentTo(New PolyStr(origPoly)) = False Then cPolyTxt = New PolyStr(origPoly)
            ' The greatest common factor is always tried first; every later strategy runs only
            ' while wasFactored is still False.
            gcfH = factorGCF(_orig)
            sh.merge(gcfH)
            If gcfH.stepCount > 0 Then wasFactored = True
            ' With a variable in an exponent, factoring stops after the GCF step, and placeholders
            ' are put back only if that step did something.
            If cPolyTxt.hasVarInExp Then
                If wasFactored Then
                    For Each v In sr.used
                        sh.replaceVarWithValue(v, sr(v))
                    Next
                End If
                Return sh
            End If
            ' Strategies are tried in a fixed order and the first to return any steps wins;
            ' reordering them changes which factored form is produced.
            If wasFactored = False Then
                tempSH = factorSection()
                sh.merge(tempSH)
                If tempSH.stepCount > 0 Then wasFactored = True
            End If
            If wasFactored = False Then
                trinomialH = factorTrinomial(_orig)
                sh.merge(trinomialH)
                If trinomialH.stepCount > 0 Then wasFactored = True
            End If


            If wasFactored = False Then
                groupingH = factorGrouping(_orig)
                sh.merge(groupingH)
                If groupingH.stepCount > 0 Then wasFactored = True
            End If
            If wasFactored = False Then
                tempSH = factorDiffOfSquares(_orig)
                sh.merge(tempSH)
                If tempSH.stepCount > 0 Then wasFactored = True
            End If
            If wasFactored = False Then
                sumCubesH = factorSumOfCubes(_orig)
                sh.merge(sumCubesH)
                If sumCubesH.stepCount > 0 Then wasFactored = True
            End If
            If wasFactored = False Then
                tempSH = factorIntoTrinomial()
                sh.merge(tempSH)
                If tempSH.stepCount > 0 Then wasFactored = True
            End If
            If wasFactored = False Then
                tempSH = factorDiffOfRoots(_orig)
                sh.merge(tempSH)
                If tempSH.stepCount > 0 Then wasFactored = True
            End If
            If wasFactored = False Then
                tempSH = factorIntoDiffOfSquares()
                sh.merge(tempSH)
                If tempSH.stepCount > 0 Then wasFactored = True
            End If


            ' Placeholder variables are replaced with their saved expressions across every step,
            ' but only when some strategy succeeded.
            If wasFactored Then
                For Each v In sr.used
                    sh.replaceVarWithValue(v, sr(v))
                Next
            End If
            sh.changeDetailLevelLastStep(1)
            ' The Rational Roots Test is the last resort, used only for multi-term polynomials in
            ' exactly one variable.
            If wasFactored = False And cPolyTxt.numberOfTerms > 1 Then
                If cPolyTxt.varList.Count = 1 Then sh.merge(factorRRT)
            End If

            factor = sh

        End If

    End Function
    

#End Region

#Region "Rational Roots Test"
    ''' <summary>
    ''' Runs ExprOper.checkConvergent on each term in turn and rebuilds the polynomial text from the
    ''' results.
    ''' </summary>
    Public Function checkConvergent(ByVal [var] As String, ByVal start As String, ByVal lim As String) As StepHolder
        Dim esh As StepHolder, ash As New StepHolder(Nothing)
        Dim exp As ExprStr, poly As String
        For Each exp In cPolyTxt.getExprAll
            esh = New ExprOper(exp.str, probInfo).checkConvergent([var], start, lim)
            ' startPoly gets the text built from the terms already handled, and endPoly the terms
            ' after the current one, before that term's steps are merged.
            ash.startPoly = poly
            ash.endPoly = cPolyTxt.getRemainingExpr(exp)
            If esh.last <> "" Then
                ash.merge(esh)
                ' A term whose check returns no steps is appended unchanged, so poly always holds
                ' a full term sequence.
                poly &= esh.last
            Else
                poly &= exp.str
            End If
        Next
        If ash.last <> "" Then cPolyTxt = New PolyStr(ash.last) 'At this point, the polynomial may not actually be simplified.
        Return ash
    End Function

    ''' <summary>
    ''' Applies Descartes' Rule of Signs twice: once to f(v) for positive roots, then to the
    ''' simplified f(-v) for negative roots. When it returns, cPolyTxt holds f(-v).
    ''' </summary>
    Public Function maxRoots() As StepHolder
        Dim count As Integer, explanation As String, wasLastNegative As Boolean
        Dim sh As New StepHolder(Nothing), r, step1, v As String
        Dim signChanges, signCompare As Integer
        Dim exp, exp2 As ExprStr

        ' The first term only sets the flag. Each later term adds one sign change when its sign
        ' differs from the previous term's.
        For Each exp In cPolyTxt.getExprAll
            If count > 0 Then
                If wasLastNegative = True And exp.isNegative Then
                    signChanges += 1
                ElseIf wasLastNegative = False And exp.isNegative = False Then
                    signChanges += 1
                End If
            End If
            ' The flag is True after a non-negative term and False after a negative one, so the
            ' two tests above each catch one direction of sign change.
            If exp.isNegative Then
                wasLastNegative = False
            Else
                wasLastNegative = True
            End If
            count += 1
        Next

        ' Counts down by two from the number of changes. For 3 changes this builds " 3, or 1"; for
        ' 2 it builds " 2, or 0".
        For signCompare = signChanges To 0 Step -2
            If signCompare = 0 Or signCompare = 1 Then
                If r <> "" Then
                    r &= " or " & signCompare
                Else
                    r &= signCompare
                End If
            Else
                r &= " " & signCompare & ","
            End If
        Next
        ' Removing ", " turns " 3, or 1" into " 3 or 1". A single change leaves exactly "1", which
        ' selects the singular wording below.
        r = r.Replace(", ", " ")
        r = r.Replace("  ", " ")
        If r = "1" Then
            r = "There is " & r & " positive root."
            explanation = "Since there are #" & CInt(signChanges) & "# sign change from the highest order term to the lowest, there is at most #" & CInt(signChanges) & "# positive root (Descartes' Rule of Signs)."
        Else
            r = "There are " & r & " positive roots."
            explanation = "Since there are #" & CInt(signChanges) & "# sign changes from the highest order term to the lowest, there are at most #" & CInt(signChanges) & "# positive roots (Descartes' Rule of Signs)."
        End If
        If signChanges >= 2 Then
            explanation &= "  The other possible numbers of positive roots are found by subtracting off pairs of roots (e.g. #" & CInt(signChanges) & "#-#2#)."
        End If
        sh.add(r, explanation, 2)

        'Find maximum negative roots
        v = cPolyTxt.getVar(0)
        ' Negative roots are counted by evaluating the polynomial at -v and simplifying the result
        ' before counting its signs.
        step1 = cPolyTxt.evaluate(v, "-" & v)
        signChanges = 0
        sh.add("f(-" & v & ")=" & step1, "To find the possible number of negative roots, replace #" & v & "# with #-" & v & "# and repeat the sign comparison.", 2)
        Dim sh2 As StepHolder = New PolyOper(step1, probInfo).simplify
        sh2.changeDetailLevel(3)
        sh2.changeDetailLevelLastStep(2, "Simplify the polynomial.")
        ' "f(-v)=" is set as startPoly only while the simplification steps are merged, then
        ' cleared so later steps carry no prefix.
        sh.startPoly = "f(-" & v & ")="
        sh.merge(sh2)
        sh.startPoly = ""
        r = ""
        count = 0
        wasLastNegative = False

        ' cPolyTxt is replaced so the second count reads the terms of the simplified f(-v).
        cPolyTxt = New PolyStr(sh2.last)

        For Each exp2 In cPolyTxt.getExprAll
            If count > 0 Then
                If wasLastNegative = True And exp2.isNegative Then
                    signChanges += 1
                ElseIf wasLastNegative = False And exp2.isNegative = False Then
                    signChanges += 1
                End If
            End If
            If exp2.isNegative Then
                wasLastNegative = False
            Else
                wasLastNegative = True
            End If
            count += 1
        Next
        For signCompare = signChanges To 0 Step -2
            If signCompare = 0 Or signCompare = 1 Then
                If r <> "" Then
                    r &= " or " & signCompare
                Else
                    r &= signCompare
                End If
            Else
                r &= " " & signCompare & ","
            End If
        Next
        r = r.Replace(", ", " ")
        r = r.Replace("  ", " ")
        If r = "1" Then
            r = "There is " & r & " possible negative root."
            explanation = "Since there are #" & CInt(signChanges) & "# sign change from the highest order term to the lowest, there is at most #" & CInt(signChanges) & "# negative root (Descartes' Rule of Signs)."
        Else
            r = "There are " & r & " possible negative roots."
            explanation = "Since there are #" & CInt(signChanges) & "# sign changes from the highest order term to the lowest, there are at most #" & CInt(signChanges) & "# negative roots (Descartes' Rule of Signs)."
        End If
        If signChanges >= 2 Then
            explanation &= "  The other possible numbers of positive roots are found by subtracting off pairs of roots (e.g. #" & CInt(signChanges) & "#-#2#)."
        End If
        sh.add(r, explanation, 2)

        Return sh
    End Function

    ''' <summary>
    ''' Collects every positive divisor from 1 up to ins by checking whether ins / i is a whole
    ''' number. For 12 it returns 1, 2, 3, 4, 6, 12; for zero or a negative input the loop never
    ''' runs and the list is empty.
    ''' </summary>
    Public Function allFactors(ByVal ins As Long) As ArrayList
        Dim a As New ArrayList
        For i As Long = 1 To ins
            If ins / i = CLng(ins / i) Then a.Add(i)
        Next
        Return a
    End Function

    ''' <summary>
    ''' Builds the Rational Roots Test candidate list for a single-variable polynomial without
    ''' fractions. The result is one step of the form "\a,\b,...", where each "\" marks the sign
    ''' slot that finaRealRootsRRT fills with nothing or "-".
    ''' </summary>
    Public Function allZeros() As StepHolder
        Dim sh As New StepHolder(Nothing), exp, z2, step1, possibleRoot As String
        possibleRoot = cPolyTxt.getVar(0)
        Dim sh2 As StepHolder
        Dim e2 As ExprStr
        Dim p, q As String
        Dim constants, qs As ArrayList
        Dim lead, const1 As Integer
        If cPolyTxt.hasFraction = False And cPolyTxt.varListNoConstants.Count = 1 Then
            step1 = "If a polynomial function has integer coefficients, then every rational zero will have the form #p/q# where #p# is a factor of the constant and #q# is a factor of the leading coefficient."
            ' q is the unsigned leading coefficient, read from the first term with the variable
            ' removed.
            q = New ExprStr(cPolyTxt.getExpr(0).getExprExceptVar(possibleRoot)).absNoSign
            ' A leading coefficient of 1 comes back as a bare sign, which absNoSign leaves empty.
            If q = "" Then q = "1"
            ' The last term is taken as the constant. If it still holds the variable, there is no
            ' constant term and the test is refused.
            e2 = cPolyTxt.getExpr(cPolyTxt.numberOfTerms - 1)
            If e2.hasVariable(possibleRoot) = False Then
                p = e2.absNoSign
            Else
                sh.add("Can't use Rational Roots Test.", step1 & "  Since there is no constant term, the test can't be used.")
                Return sh
            End If
            sh.add("p=" & p & "<N>q=" & q & "<n>", step1, 2)
            'Test them all
            constants = (allFactors(CLng(p)))
            qs = (allFactors(CLng(q)))

            Dim combos As New ArrayList
            For Each const1 In constants
                For Each lead In qs
                    ' Each divisor of the constant is paired with each divisor of the leading
                    ' coefficient. With p=6 and q=2, 3/1 and 6/2 both simplify to 3, so only one
                    ' copy is kept.
                    z2 = const1 & "/" & lead
                    sh2 = New PolyOper(z2, probInfo).simplify 'This is particularly necessary if the the test involves fractions such as 2/1/3/3.
                    If sh2.last <> "" Then z2 = sh2.last
                    ' The simplified text has its leading plus removed, so values that differ only
                    ' by that prefix are treated as duplicates.
                    z2 = New ExprStr(z2).initStr.replaceFrontPlus
                    combos.Sort()
                    If combos.Contains(z2) = False Then
                        combos.Add(z2)
                        exp &= "\" & z2 & ","
                    End If
                Next
            Next
            exp = exp.TrimEnd(",")
            sh.add(exp, "Find every combination of #\p/q#.  These are the possible roots of the polynomial function.")
        Else
            'can't use the whole with fractions yet
        End If

        Return sh
    End Function

    ''' <summary>
    ''' Finds rational roots by testing the allZeros candidates, dividing each root found out of a
    ''' working copy by synthetic division, and solving the last quadratic directly. With
    ''' factorsOnly set it aims for a product of linear factors instead of a root list.
    ''' </summary>
    Public Function finaRealRootsRRT(Optional ByVal factorsOnly As Boolean = False) As StepHolder

        If cPolyTxt.order(cPolyTxt.getVar(0)) > 6 Then
            Return New StepHolder(Nothing) 'This method is really slow for higher order polynomials.
        Else

            Dim sh As New StepHolder(Nothing) 'Shows all the steps to find the answer.
            Dim sh2 As StepHolder 'Used to simplify the expression when doing synthetic div
            Dim count, i As Integer, wasFound, wasFactored As Boolean
            Dim p As Single
            Dim polyRoot As String
            Dim possibleRoots As ArrayList
            Dim mainNumOper As New PolyStr(cPolyTxt.str) 'represents the main expression that will be manipulated and also changed for the next step in dividing by synthetic division
            Dim foundRoots As New ArrayList
            Dim origPoly As String = cPolyTxt.str
            Dim evalPoly As PolyStr
            Dim s As String
            Dim eSH As StepHolder
            Dim var As String
            Dim g As GraphEvaluate
            Dim eq As EquationStr
            Dim val, val2 As String
            Dim explanation As String
            Dim pc As Single 'Point Coordinate
            Dim poly As String

            sh.merge(simplify)
            eSH = allZeros()
            sh.merge(eSH)
            ' Gives up with no steps when allZeros refused the test (its step text contains
            ' "Can't") or produced no candidates.
            If sh.last.IndexOf("Can't") >= 0 Or eSH.last = "" Then
                Return New StepHolder(Nothing)
            End If
            Dim v2 As String = cPolyTxt.getVar(0) 'v2 is the variable

            possibleRoots = New ArrayList
            ' Each "\" entry becomes two candidates, positive then negative, so "\2" yields "2"
            ' and "-2".
            For Each r2 As String In sh.last.Split(",")
                possibleRoots.Add(r2.Replace("\", ""))
                possibleRoots.Add(r2.Replace("\", "-"))
            Next
            ' The factorsOnly shortcut evaluates every candidate numerically. If their count
            ' equals the polynomial's order, it writes the linear factors and returns at once.
            If factorsOnly Then
                Dim roots As New ArrayList
                
                Dim gEval As New GraphEvaluate("y=" & cPolyTxt.str.Replace(v2, "x"))

                For Each r2 As String In possibleRoots
                    If gEval.evaluate(New ExprStr(r2).makeDecimalAndSimplify(False)) = 0 Then roots.Add(r2)
                Next
                If roots.Count = cPolyTxt.order(cPolyTxt.getVar(0)) Then
                    For Each r2 As String In roots
                        poly &= "(" & v2 & New PolyOper("-(" & r2 & ")", probInfo).simplify.last & ")"
                    Next
                    sh.add(poly, "The polynomial can be written as a set of linear factors.")
                    Return sh
                Else
                    ' Some but not all roots found: the shortcut's steps are discarded and
                    ' wasFactored sends the search into the division loop below.
                    If roots.Count > 0 Then
                        sh = New StepHolder(Nothing)
                        wasFactored = True
                    End If
                End If
                
            End If

            If factorsOnly = False Or (factorsOnly = True And wasFactored = True) Then
                ' i starts at zero and moves forward one candidate per pass, hit or miss, so a
                ' candidate is never retried against a later quotient.
                While i < possibleRoots.Count
                    val2 = possibleRoots(i)
                    wasFound = False
                    explanation = "Substitute the possible roots one by one into the polynomial to find the actual roots.  Simplify to check if the value is #0#, which means it is a root."
                    evalPoly = New PolyStr(mainNumOper.str)
                    s = evalPoly.evaluate(v2, val2)

                    var = cPolyTxt.getVar(0)
                    val = s
                    If var <> "x" Then val = val.Replace(var, "x")
                    g = New GraphEvaluate("y=" & s)

                    ' A fraction candidate is rewritten with ".0/" before simplifying so the point
                    ' coordinate comes back as a decimal rather than a fraction.
                    If val2.IndexOf("/") >= 0 Then
                        pc = New PolyOper(val2.Replace("/", ".0/"), probInfo).simplify.last
                    Else
                        pc = val2
                    End If

                    p = g.evaluate(pc)
                    ' A zero value is a root only if GraphEvaluate had something to graph; a zero
                    ' from nothing to graph is rejected.
                    If p = 0 Then
                        If g.nothingToGraph = True Then
                            wasFound = False
                        Else
                            wasFound = True
                            eSH = New PolyOper(s, probInfo).simplify
                        End If
                    Else
                        ' On a miss, the candidate is evaluated again with its sign flipped, using
                        ' the same point coordinate.
                        s = evalPoly.evaluate(v2, "-" & val2)
                        val = s
                        If var <> "x" Then val = val.Replace(var, "x")
                        g = New GraphEvaluate("y=" & s)
                        p = g.evaluate(pc)
                        If p = 0 Then
                            eSH = New PolyOper(s, probInfo).simplify
                            wasFound = True
                        End If
                    End If
                    If wasFound Then

                        count += 1 '  This is a checker mechanism
                        sh.add(s, explanation, 2)
                        eSH.changeDetailLevel(3)
                        explanation = "Simplify the expression.  In this case, the expression is equal to #0# so #" & v2 & "=" & val2 & "# is a root of the polynomial."
                        eSH.changeDetailLevelLastStep(1, explanation)
                        eSH.changeDetailLevelLastStep(2, explanation)
                        sh.merge(eSH)
                        ' The root is recorded, then negated so the divisor reads (+v-root). For a
                        ' root of 2 the divisor is (+x-2).
                        polyRoot = val2 
                        foundRoots.Add(polyRoot)
                        val2 = New PolyOper("-(" & val2 & ")", probInfo).simplify.last
                        s = "+(" & mainNumOper.addplus & ")/(+" & v2 & val2 & ")".Replace("x^", "x^+")
                        sh.add(s, "Since #" & polyRoot & "# is a known root, divide the polynomial by #(+" & v2 & val2 & ")# to find the quotient polynomial.  This polynomial can then be used to find the remaining roots.", 1)
                        sh2 = New ComplexExprOper(s, probInfo).synDiv()
                        sh2.changeDetailLevel(3)
                        ' Only the step two places before the end of the division is raised to
                        ' level 2; the final step is raised to level 1 next.
                        sh2.changeDetailLevel(sh2.stepCount - 2, 2, "Complete the synthetic division of #" & s & "#.")
                        sh2.changeDetailLevelLastStep(1, "Next, find the roots of the remaining polynomial.  The order of the polynomial has been reduced by #1#.")
                        i += 1


                        If sh2.last <> "" Then
                            sh.merge(sh2)
                            mainNumOper = New PolyStr(sh2.last)
                        End If
                        ' Once the quotient is quadratic, the equation solver finds the remaining
                        ' roots and the loop ends.
                        If mainNumOper.order(v2) = 2 Then
                            eq = New EquationStr("")
                            eSH = New EquationOper(mainNumOper.str & "=+0", probInfo, v2).solve()
                            eSH.changeDetailLevel(3)
                            eSH.changeDetailLevelLastStep(1, "Solve the equation to find any remaining roots.")
                            eSH.changeDetailLevelLastStep(2, "Solve the equation to find any remaining roots.")


                            eq = New EquationStr(eSH.last)
                            ' And binds tighter than Or, so this branch runs when factorsOnly is
                            ' False, or when the solution has neither a root nor an imaginary
                            ' part.
                            If eq.hasRoot = False And eq.hasImag = False Or factorsOnly = False Then
                                sh.merge(eSH)
                                If eSH.noSolution = False Then
                                    Dim eq2 As New EquationStr(eSH.last)
                                    ' Both solutions are added. A single solution is added twice,
                                    ' counting it as a double root so the root count can still
                                    ' match the order.
                                    foundRoots.Add(eq2.rightSide.str.Split(",")(0))
                                    If eq2.str.IndexOf(",") > 0 Then
                                        foundRoots.Add(eq2.rightSide.str.Split(",")(1))
                                    Else
                                        foundRoots.Add(eq2.rightSide.str.Split(",")(0))
                                    End If
                                End If
                                Exit While
                            ElseIf factorsOnly Then
                                ' With factorsOnly, a quadratic left with radical or imaginary
                                ' roots stays as one factor after the linear ones.
                                Dim [next] As New ComplexExprStr(s)
                                For Each p2 As String In foundRoots
                                    poly &= "(+" & v2 & New PolyOper("-(" & p2 & ")", probInfo).simplify.last & ")"
                                Next
                                poly &= "(" & mainNumOper.str & ")"
                                sh.add(poly, "The polynomial can be written as a set of linear factors.")
                                Return sh
                            Else
                                Return New StepHolder(Nothing)
                            End If
                        End If
                    Else
                        i += 1
                    End If
                End While
                ' If no root was found, any accumulated steps are thrown away and replaced by one
                ' explanatory step.
                If foundRoots.Count = 0 Then
                    sh = New StepHolder(Nothing)
                    sh.add("No integer roots.", "This polynomial has no integer roots that can found with the rational root test.")
                ElseIf cPolyTxt.order(cPolyTxt.getVar(0)) = foundRoots.Count Then
                    s = v2 & "="
                    For Each r2 As String In foundRoots
                        s &= r2 & ","
                        poly &= "(+" & v2 & New PolyOper("-(" & r2 & ")", probInfo).simplify.last & ")"
                    Next
                    s = s.TrimEnd(",")
                    sh.add(poly, "The polynomial can be written as a set of linear factors.")
                    If factorsOnly = False Then sh.add(s, "These are the roots (i.e. zeros) of the polynomial #" & cPolyTxt.str & "#.")
                    If v2 = "x" Then sh.graphInput = "f(x)=" & cPolyTxt.str
                Else
                    ' A partial result is discarded, and cPolyTxt is restored to the text it held
                    ' on entry.
                    sh = New StepHolder(Nothing)
                    cPolyTxt = New PolyStr(origPoly)
                End If
            Else
                sh = New StepHolder(Nothing)
                cPolyTxt = New PolyStr(origPoly)
            End If
            Return sh
        End If
    End Function
#End Region

#Region "Old Factoring Additions"
    ''' <summary>
    ''' Rewrites a polynomial containing "{" into a bracketed form, simplifies it, and stores the
    ''' result in cPolyTxt.
    ''' </summary>
    Public Function checkForDivisionSymbol() As StepHolder
        Dim sh As New StepHolder(Nothing), s As String
        If cPolyTxt.hasDivision Then
            Dim numer, denom As PolyStr
            ' Text before the first "{" is read as the numerator, and the next segment as the
            ' denominator.
            Dim tempAr As String() = cPolyTxt.str.Split("{")
            numer = New PolyStr(tempAr(0))
            denom = New PolyStr(tempAr(1))
            For i As Integer = 0 To numer.numberOfTerms - 2
                s &= numer.getExpr(i).str
            Next
            ' Only the last numerator term and the first denominator term are wrapped in
            ' parentheses around "{"; the other terms are appended unchanged on their side.
            s &= "(" & numer.getExpr(numer.numberOfTerms - 1).str & "){(" & denom.getExpr(0).str & ")"
            For i As Integer = 1 To denom.numberOfTerms - 1
                s &= denom.getExpr(i).str
            Next
            sh.merge(New PolyOper(s, probInfo).simplify)
            ' cPolyTxt changes only when simplification returned a result; otherwise the
            ' polynomial is left as it was.
            If sh.last <> "" Then cPolyTxt = New PolyStr(sh.last)
        End If
        Return sh

    End Function


#End Region


End Class
