' Builds step-by-step worked solutions for the equation or inequality held in cEqTxt, and collects
' each displayed step in a StepHolder that callers merge into their own. findSolutionSet turns the
' numeric critical values of an inequality into sorted real intervals. It asks isNegative for the
' sign of the expression on each interval, keeps the intervals that satisfy the relation, and then
' adjusts the result for inclusive end points and denominator zeros. setEqualToZero moves
' right-side terms to the left, and arrangeLeft combines terms on the left side. checkForNoVar
' settles problems with no variable, passing exact comparisons to checkEqual. Several of these
' methods replace cEqTxt or var, so later calls work on the rewritten equation.
Partial Public Class EquationOper

    '------------------------------------------------------------------------------
    Private Function findSolutionSet(ByVal equalIn As String, ByVal solutions As ArrayList, Optional ByVal domain As ArrayList = Nothing, Optional ByVal squared As ArrayList = Nothing) As StepHolder
        ' solutions holds result strings, and only those without a variable are used; one string
        ' may hold several values split by " and " or ",". Each value is keyed in dict by its
        ' decimal value as text and maps to its display form. domain lists values that zero a
        ' denominator, and squared lists values that do not flip the sign.
        Dim stepHolder3 As New StepHolder
        Dim oneStep, holder, detLvlTwo, intervalSigns, sign, tmp, tmpMine, tmpMeasure, final, newEqual, arbitrary, oper As String
        Dim negOrPos As Boolean
        Dim i, kept As Integer
        Dim dict As New Hashtable
        Dim listOfSol As New ArrayList
        ' Callers may omit these lists; squared must exist because duplicate roots are added to it
        ' below.
        If domain Is Nothing Then domain = New ArrayList
        If squared Is Nothing Then squared = New ArrayList

        For Each s As String In solutions
            Dim tmpEx As New ExprStr(s)
            ' Strings that still contain the variable are not numeric roots, so they contribute no
            ' interval boundary.
            If Not tmpEx.hasVariable Then
                If InStr(s, " and ") > 0 Then
                    Dim arrs() As String = Split(s, " and ")
                    For Each s2 As String In arrs
                        tmp = convertIneqSolutionToDecimal(s2)
                        ' A repeated value is skipped.
                        If dict(CStr(CDbl(tmp))) Is Nothing Then dict.Add(CStr(CDbl(tmp)), New MathString(s2).replaceFrontPlus)
                    Next
                ElseIf InStr(s, ",") Then
                    Dim arrs() As String = Split(s, ",")
                    For Each s2 As String In arrs
                        tmp = convertIneqSolutionToDecimal(s2)
                        ' A value found again is a double root: like a root of a squared factor, it
                        ' does not change the sign (isNegative).
                        If dict(CStr(CDbl(tmp))) Is Nothing Then dict.Add(CStr(CDbl(tmp)), New MathString(s2).replaceFrontPlus) Else squared.Add(CStr(CDbl(tmp)))
                    Next
                Else
                    If s <> "" Then
                        tmp = convertIneqSolutionToDecimal(s)
                        If dict(CStr(CDbl(tmp))) Is Nothing Then dict.Add(CStr(CDbl(tmp)), New MathString(s).replaceFrontPlus) Else squared.Add(CStr(CDbl(tmp)))
                    End If
                End If
            End If
        Next
        ' An empty dict means no real critical value was found, so the inequality is reported
        ' unsolvable without building intervals.
        If dict.Count = 0 Then
            oneStep = "No Solution"
            detLvlTwo = "Since the solution to the quadratic is imaginary, there are no solutions to the inequality."
            stepHolder3.add(oneStep, detLvlTwo, 2, "", "", False, False, False)
            Return stepHolder3
        End If

        ' Hashtable keys come out in no fixed order, and text sorting would put "10" before "9",
        ' so the keys are sorted as Doubles. Converting each Double back to String yields the same
        ' text as the dict keys.
        Dim valHldr As New ArrayList
        For Each key As String In dict.Keys
            valHldr.Add(CDbl(key))
        Next
        valHldr.Sort()
        For Each key As String In valHldr
            listOfSol.Add(key)
        Next

        ' Any relation containing "=" (both "<=" and ">=") gives inclusive bounds in the interval
        ' descriptions.
        If InStr(equalIn, "=") > 0 Then
            newEqual = "<="
        Else
            newEqual = "<"
        End If

        ' These sentinels let dict(tmp) and dict(tmpMine) resolve the open ends of the first and
        ' last intervals.
        dict.Add("-Infinity", "-Infinity")
        dict.Add("Infinity", "Infinity")

        If listOfSol.Count > 0 Then
            ' i starts at 0, so the loop runs listOfSol.Count + 1 times, once per interval. For
            ' roots -1 and 3 the intervals are (-Infinity, -1), (-1, 3) and (3, Infinity).
            Do Until i > listOfSol.Count
                If i = 0 Then
                    tmp = "-Infinity"
                    tmpMine = CStr(listOfSol(i))
                ElseIf i = listOfSol.Count Then
                    tmpMine = "Infinity"
                    tmp = CStr(listOfSol(i - 1))
                Else
                    tmp = CStr(listOfSol(i - 1))
                    tmpMine = CStr(listOfSol(i))
                End If

                ' With roots -1 and 3 and a strict sign, the three descriptions become "x<-1",
                ' "-1<x<3" and "3<x". For the outer intervals, the replacements below drop the
                ' infinity part.
                tmpMeasure = dict(tmp) & newEqual & var & newEqual & dict(tmpMine)
                tmpMeasure = tmpMeasure.Replace("-Infinity<=", "").Replace("-Infinity<", "")
                tmpMeasure = tmpMeasure.Replace("<=Infinity", "").Replace("<Infinity", "")

                ' The first interval is stored bare; each later one is wrapped in the <N>...<n>
                ' markup.
                If final <> "" Then
                    final &= "<N>" & tmpMeasure & "<n>"
                Else
                    final = tmpMeasure
                End If

                ' The sign is decided at the right end of the interval. With roots -1 and 3, the
                ' value -1 counts 2 roots (positive), 3 counts 1 root (negative) and Infinity
                ' counts 0 roots (positive).
                negOrPos = Me.isNegative(tmpMine, listOfSol, squared)

                i += 1

                holder = ""
                ' A negative interval is kept only for "<" or "<="; the Else branch keeps a
                ' positive interval only for ">" or ">=". Each kept interval ends in " or " so the
                ' pieces can be chained.
                If negOrPos Then    'put number line stuff
                    If equalIn = "<" Then
                        If InStr(tmp, "Infin") > 0 Then
                            holder = var & "<" & dict(tmpMine) & " or "
                        ElseIf InStr(tmpMine, "Infin") > 0 Then
                            holder = var & ">" & dict(tmp) & " or "
                        Else
                            holder = dict(tmp) & "<" & var & "<" & dict(tmpMine) & " or "
                        End If
                    ElseIf equalIn = "<=" Then
                        If tmp = "-Infinity" Then
                            holder = var & "<=" & dict(tmpMine) & " or "

                        ElseIf tmpMine = "Infinity" Then
                            ' The space after ">=" is harmless because every space in oper is
                            ' stripped later.
                            holder = var & ">= " & dict(tmp) & " or "
                        Else
                            holder = dict(tmp) & "<=" & var & "<=" & dict(tmpMine) & " or "
                        End If
                    End If
                Else
                    If equalIn = ">" Or equalIn = ">=" Then
                        If equalIn = ">" Then
                            If InStr(tmp, "Infin") > 0 Then
                                holder = var & "<" & dict(tmpMine) & " or "
                            ElseIf InStr(tmpMine, "Infin") > 0 Then
                                holder = var & ">" & dict(tmp) & " or "
                            Else
                                holder = dict(tmp) & "<" & var & "<" & dict(tmpMine) & " or "
                            End If
                        ElseIf equalIn = ">=" Then
                            If tmp = "-Infinity" Then
                                holder = var & "<=" & dict(tmpMine) & " or "

                            ElseIf tmpMine = "Infinity" Then
                                holder = var & ">= " & dict(tmp) & " or "
                            Else
                                holder = dict(tmp) & "<=" & var & "<=" & dict(tmpMine) & " or "
                            End If
                        End If
                    End If
                End If

                ' The sign text follows from whether the interval was kept: for "<" a kept
                ' interval is negative, and for ">" a kept interval is positive.
                If InStr(equalIn, "<") Then
                    If holder = "" Then sign = "positive" Else sign = "negative"
                Else
                    If holder = "" Then sign = "negative" Else sign = "positive"
                End If

                If intervalSigns = "" Then
                    ' The fixed color value is embedded as an integer inside the <C><I> markup
                    ' around the sign word.
                    intervalSigns = tmpMeasure & " makes the expression <C><I>" & System.Drawing.Color.FromArgb(3, 33, 138).ToArgb & "<i>" & sign & "<c>"
                Else
                    intervalSigns = intervalSigns & "<N>" & tmpMeasure & " makes the expression <C><I>" & System.Drawing.Color.FromArgb(3, 33, 138).ToArgb & "<i>" & sign & "<c><n>"
                End If
                oper &= holder
                ' kept is compared with the interval count later to detect the whole line or no
                ' interval.
                If holder <> "" Then kept += 1
            Loop
        End If

        If oper <> "" Then
            ' Removes the trailing " or " (4 characters) left by the last kept interval.
            oper = oper.Remove(oper.Length - 4, 4)

            Dim mIneq As New MultiIneqStr(oper)
            ' Several kept intervals, or an equal2 reported by MultiIneqStr, produce the full
            ' interval-and-sign explanation. Otherwise only a short note is used.
            If InStr(oper, " or ") > 0 Or mIneq.equal2 <> "" Then
                If InStr(equalIn, "<") > 0 Then
                    detLvlTwo = "To find the solution set that makes the expression less than #0#"
                Else
                    detLvlTwo = "To find the solution set that makes the expression greater than #0#"
                End If
                detLvlTwo = detLvlTwo & ", break the set into real number intervals based on the values found earlier."

                stepHolder3.add(final, detLvlTwo, 2, "", "", False, False, False)
                detLvlTwo = "Determine if the given interval makes each factor positive or negative.  " & _
                                "If the number of negative factors is odd, then the entire expression " & _
                                "over this interval is negative.  If the number of negative factors is even, " & _
                                "then the entire expression over this interval is positive."
                stepHolder3.add(intervalSigns, detLvlTwo, 2, "", "", False, False, False)

                If InStr(equalIn, "<") > 0 Then
                    detLvlTwo = "Since this is a 'less than #0#' inequality, all intervals that make the expression negative are part of the solution."
                Else
                    detLvlTwo = "Since this is a 'greater than #0#' inequality, all intervals that make the expression positive are part of the solution."
                End If
            Else
                detLvlTwo = "Find the minimum solution set of the inequality."
            End If

        Else
            ' No interval had the wanted sign.
            oper = "No Solution"
            detLvlTwo = "Since there are no numbers that fall within the interval, this inequality has no solution."
        End If

        ' Spaces are removed and then put back only around "or" and "and", which normalizes pieces
        ' such as ">= ". The last replacement restores the space in "No Solution".
        oper = oper.Replace(" ", "").Replace("or", " or ").Replace("and", " and ").Replace("NoSolution", "No Solution")
        ' With the end points included, every interval kept is the whole line, and none kept leaves
        ' only the values that make the expression 0 (the roots of a squared factor).
        If InStr(equalIn, "=") > 0 And domain.Count = 0 Then
            ' For (x-2)^2>=0, 2 is in squared, so isNegative counts 0 for both x<2 and x>2. Both
            ' intervals are kept, kept = 2 = 1 + 1, and the answer is all reals. For (x-2)^2<=0,
            ' kept = 0 and the answer becomes "x=2".
            If kept = listOfSol.Count + 1 Then
                oper = "All Real Numbers"
                detLvlTwo = "The intervals together with their end points cover every real number."
            ElseIf kept = 0 Then
                oper = var & "="
                For Each key As String In listOfSol
                    oper &= dict(key) & ","
                Next
                oper = oper.TrimEnd(","c)
                detLvlTwo = "No interval makes the inequality true, so only the values that make the expression #0# are solutions."
            End If
        End If
        stepHolder3.add(oper, detLvlTwo, 1, "", "", False, False, False)

        ' arbitrary collects the display form of each domain value, comma-separated, for the
        ' explanation of the step that removes them.
        arbitrary = "  In this expression, #" & var & "$"
        ' Values that zero a denominator cannot be endpoints, so their inclusive bounds become
        ' strict. For example, with domain value 2, "x>=2" becomes "x>2". The text must match the
        ' replaceFrontPlus display form used in dict, as a whole bound: the spaces put around
        ' oper keep 2 from matching in -2, 25 or 2.5.
        oper = " " & oper & " "
        For Each s As String In domain
            Dim m As String = New MathString(s).replaceFrontPlus()
            oper = oper.Replace(" " & m & "<=", " " & m & "<")
            oper = oper.Replace("<=" & m & " ", "<" & m & " ")
            oper = oper.Replace(" " & m & ">=", " " & m & ">")
            oper = oper.Replace(">=" & m & " ", ">" & m & " ")
            arbitrary &= m & ","
        Next
        oper = oper.Trim
        ' The removal step is shown only when some value zeroes a denominator.
        If domain.Count > 0 Then
            arbitrary = arbitrary.TrimEnd(","c)
            arbitrary &= "#"
            detLvlTwo = "Remove any values from the solution that make the denominator equal to 0."
            stepHolder3.add(oper, detLvlTwo & arbitrary, 1, "", "", False, False, False)
        End If


        ' Marks the problem as finished so callers stop applying further steps.
        stepHolder3.problemComplete = True
        Return stepHolder3
    End Function
    '------------------------------------------------------------------------------
    Private Function isNegative(ByVal curval As String, ByVal vals As ArrayList, Optional ByVal sq As ArrayList = Nothing) As Boolean
        ' Returns True when an odd number of the roots in vals, excluding those in sq, are at or
        ' above curval. -Infinity counts every root and Infinity counts none. Values are compared
        ' as Single, and sq is matched against the text of each Single.
        If sq Is Nothing Then sq = New ArrayList
        Dim num As Integer
        If curval = "-Infinity" Then
            num = vals.Count
        ElseIf curval = "Infinity" Then
            num = 0
        Else
            For Each i As Single In vals
                If CSng(curval) <= i And Not sq.Contains(CStr(i)) Then num += 1
            Next
        End If
        If num Mod 2 = 1 Then       'odd number of negative factors
            Return True
        Else                        'even number of negative factors
            Return False
        End If

    End Function
    '------------------------------------------------------------------------------
    Public Function setEqualToZero(Optional ByVal divideIt As Boolean = True, Optional ByVal noSimplify As Boolean = False) As StepHolder
        ' Each nonzero expression on the right side has its negation appended to newPoly, and one
        ' step is recorded per moved expression. endPoly carries the relation and whatever remains
        ' on the right, or "+0" once nothing is left.
        Dim stepHolder As New StepHolder
        stepHolder.startPoly = cEqTxt.leftSide.str

        Dim newPoly, oneStep, detLvlTwo As String
        For Each complExpr As ComplexExprStr In cEqTxt.rightSide.getExprAll 'get all the left over complexExpr on right side of equation
            If Not complExpr.isZero Then
                ' A subtracted term moves over as an addition, and any other term moves over as a
                ' subtraction.
                If complExpr.oper = "-" Then    'the flip over sign will be positve
                    newPoly &= "+" & complExpr.removeFrontOper
                    detLvlTwo = "by adding it to both sides"
                Else
                    newPoly &= "-" & complExpr.removeFrontOper
                    detLvlTwo = "by subtracting it from both sides"
                End If

                If cEqTxt.rightSide.getRemainingExpr(complExpr) <> "" Then
                    stepHolder.endPoly = cEqTxt.equal & cEqTxt.rightSide.getRemainingExpr(complExpr)
                Else
                    stepHolder.endPoly = cEqTxt.equal & "+0"
                End If

                oneStep = "Move #" & complExpr.str & "# to the left-hand side of the equation " & detLvlTwo & ".  The goal is to have all terms on the left-hand side equal to #0#."
                stepHolder.add(newPoly, oneStep, 3, "", "", False, False, False)
            End If
        Next

        ' cEqTxt is rebuilt from the last step so that simplify and later calls see the rearranged
        ' equation; if nothing was moved, it is left unchanged.
        If stepHolder.last <> "" Then
            cEqTxt = New EquationStr(stepHolder.last)
        End If

        oneStep = "To set the left-hand side of the " & cEqTxt.equationType & " equal to #0#, move all the expressions to the left-hand side."
        ' The last step is given detail level 1 with a summary of the whole move.
        stepHolder.changeDetailLevelLastStep(1, oneStep)

        ' The framing is cleared before simplify's steps are merged in.
        stepHolder.startPoly = ""
        stepHolder.endPoly = ""

        If Not noSimplify Then stepHolder.merge(Me.simplify(divideIt, False))

        Return stepHolder
    End Function

    '------------------------------------------------------------------------------
    Private Function finishSolution() As StepHolder
        Dim stepHolder As New StepHolder
        Dim poly1 As New PolyStr(cEqTxt.leftSide.str)
        Dim P As PowStr
        If Not poly1.isLinear Then 'at this point the equation must have a variable after all the numbers/letters are bunched to solve
            P = poly1.getExpr(0).numerator.getPower(var, 1)
        End If

        Return stepHolder
    End Function
    '------------------------------------------------------------------------------
    Private Function checkForNoVar() As StepHolder
        ' If the equation has variables but not var, var switches to the first listed variable.
        ' With no variable at all, both sides are simplified and compared, and in that case the
        ' returned holder always has problemComplete set.
        Dim stepHolder As New StepHolder
        Dim tmp As String
        Dim tmpLeft, tmpRight As String

        If cEqTxt.hasVariableNoConst And Not cEqTxt.hasVariable(var) Then 'the variable that will be solved for will be the first variable since there is no variable initially, else use the variable already in ( if var.length is blank initially )
            var = cEqTxt.varListNoConstants.Item(0)
        ElseIf Not cEqTxt.hasVariableNoConst Then   'sending the equation with a constant only
            If cEqTxt.hasConstant Then
                ' The symbols e and ` are replaced by Math.E and Math.PI in parentheses so the
                ' sides reduce to numbers.
                cEqTxt = New EquationStr((cEqTxt.str.Replace("e", "(" & Math.E & ")").Replace("`", "(" & Math.PI & ")")))
            End If

            ' Either simplification may already settle the problem, and then its steps are
            ' returned at once.
            stepHolder.merge(Me.simplifyLeftSide(False, False, False, False))
            If stepHolder.problemComplete Then
                Return stepHolder
            End If
            stepHolder.merge(Me.simplifyRightSide(False, False, False))
            If stepHolder.problemComplete Then
                Return stepHolder
            End If

            ' Equivalent sides become "0" and "0", so checkEqual reports the equation as always
            ' true.
            If cEqTxt.leftSide.isEquivalentTo(cEqTxt.rightSide, True) Then
                tmpLeft = 0
                tmpRight = 0
            Else
                ' Fractions, roots, imaginary parts, constants and special forms are kept as text.
                ' A single numeric term is rounded to gRoundVar - 1 decimal places before
                ' comparison.
                If cEqTxt.leftSide.hasFraction Or cEqTxt.leftSide.hasRoot Or cEqTxt.leftSide.hasImag Or cEqTxt.leftSide.hasConstant Or cEqTxt.leftSide.hasSpecial Then
                    tmpLeft = cEqTxt.leftSide.str
                ElseIf cEqTxt.leftSide.numberOfTerms = 1 Then
                    tmpLeft = CStr(Math.Round(CSng(cEqTxt.leftSide.str), gRoundVar - 1))
                Else
                    tmpLeft = cEqTxt.leftSide.str
                End If

                If cEqTxt.rightSide.hasFraction Or cEqTxt.rightSide.hasRoot Or cEqTxt.rightSide.hasImag Or cEqTxt.rightSide.hasConstant Or cEqTxt.rightSide.hasSpecial Then
                    tmpRight = cEqTxt.rightSide.str
                ElseIf cEqTxt.rightSide.numberOfTerms = 1 Then
                    tmpRight = CStr(Math.Round(CSng(cEqTxt.rightSide.str), gRoundVar - 1))
                Else
                    tmpRight = cEqTxt.rightSide.str
                End If
            End If

            ' A plain equation is settled by text comparison in checkEqual.
            If cEqTxt.equal = "=" Then
                stepHolder.merge(Me.checkEqual(tmpLeft, tmpRight))
            Else
                If cEqTxt.equal.IndexOf("<") >= 0 Then
                    ' Strict truth is tested numerically after convertIneqSolutionToDecimal. For
                    ' example, 2<5 gives "Always True", while 5<2 falls through to the checks
                    ' below.
                    If CSng(convertIneqSolutionToDecimal(tmpLeft)) < CSng(convertIneqSolutionToDecimal(tmpRight)) Then
                        stepHolder.add("Always True", "Since #" & cEqTxt.leftSide.str & cEqTxt.equal & cEqTxt.rightSide.str & "#, the equation will always be true.", 1, "", "", False, False, False)
                        stepHolder.problemComplete = True
                    End If
                ElseIf cEqTxt.equal.IndexOf(">") >= 0 Then
                    If CSng(convertIneqSolutionToDecimal(tmpLeft)) > CSng(convertIneqSolutionToDecimal(tmpRight)) Then
                        stepHolder.add("Always True", "Since #" & cEqTxt.leftSide.str & cEqTxt.equal & cEqTxt.rightSide.str & "#, the equation will always be true.", 1, "", "", False, False, False)
                        stepHolder.problemComplete = True
                    End If
                End If

                ' For "<=" or ">=" not already true, checkEqual adds a step here.
                If cEqTxt.equal.IndexOf("=") >= 0 And Not stepHolder.problemComplete Then
                    stepHolder.merge(Me.checkEqual(tmpLeft, tmpRight))
                End If

                ' flipEqual supplies the opposite relation, which the No Solution message quotes.
                ' Every inequality branch ends with problemComplete set.
                tmp = cEqTxt.flipEqual()
                If Not stepHolder.problemComplete Then
                    stepHolder.add("No Solution", "Since #" & cEqTxt.leftSide.str & tmp & cEqTxt.rightSide.str & "#, there are no solutions.", 1, "", "", False, False, False)
                    stepHolder.problemComplete = True
                End If
            End If
        End If
        Return stepHolder
    End Function
    '------------------------------------------------------------------------------
    Public Function checkEqual(ByVal tmpLeft As String, ByVal tmpRight As String) As StepHolder
        ' The sides are compared as exact text, so "2" and "2.0" count as different. Both outcomes
        ' finish the problem.
        Dim stepHolder As New StepHolder
        If tmpLeft <> tmpRight Then 'the equation is imposible as is
            stepHolder.add("No Solution", "Since #" & cEqTxt.leftSide.str & "$" & cEqTxt.rightSide.str & "#, there are no solutions.", 1, "", "", False, False, False)
            stepHolder.problemComplete = True
        Else 'the equation is always true
            stepHolder.add("Always True", "Since #" & cEqTxt.leftSide.str & "=" & cEqTxt.rightSide.str & "#, the equation will always be true.", 1, "", "", False, False, False)
            stepHolder.problemComplete = True
        End If
        Return stepHolder
    End Function
    '------------------------------------------------------------------------------

    Public Function arrangeLeft() As StepHolder
        ' endPoly holds the relation and the right side, which stay fixed while the left side is
        ' rewritten.
        Dim stepHolder As New StepHolder
        Dim simpStepHolder As New StepHolder
        stepHolder.endPoly = cEqTxt.equal & cEqTxt.rightSide.str

        ' Only a left side that is not complex is passed to SimplePolyOper, with fixed option
        ' flags.
        If Not cEqTxt.leftSide.isComplex Then 'if equation is not numeric then look to simplify it by combining terms
            simpStepHolder = (New SimplePolyOper(cEqTxt.leftSide.str, probInfo, False, False, False, False, False, True, False, False, False, False, False, False)).simplify
            ' An empty last step means simplification produced nothing. Otherwise cEqTxt is
            ' rebuilt with the simplified left side and the same relation and right side.
            If simpStepHolder.last <> "" Then
                cEqTxt = New EquationStr(simpStepHolder.last & cEqTxt.equal & cEqTxt.rightSide.str)
                stepHolder.merge(simpStepHolder)
            End If
        End If

        Return stepHolder
    End Function
    '------------------------------------------------------------------------------
End Class
