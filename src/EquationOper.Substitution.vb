' Solving and rewriting strategies on EquationOper that turn the current equation cEqTxt into
' displayed steps collected in StepHolder objects, each step holding an equation string, an
' explanation and a detail level. Several methods swap a sub-expression for a new variable (u, R
' or N), hand the reduced equation to a fresh EquationOper.solve, and then substitute the original
' text back or solve it for var. cEqTxt is shared state: methods overwrite it as steps are
' produced, and checkForSubQuad and checkSubSolve put back the saved origEqTxt when they give up,
' so a caller can try another strategy. Strings use "^...^" for exponents, "<N>...<n>" for an
' extra display line and "#...#" for math inside messages.
Imports algebra2Solved.WorkSpace
Imports algebra2Solved.RootHandler
Imports algebra2Solved.CoordPlane

Partial Public Class EquationOper

    ''' <summary>
    ''' Tries the substitution method on a three-term equation that is quadratic in form: either the
    ''' first exponent of var is twice the second, or the first term is a squared group that also
    ''' appears to the first power in the second term. It solves the u-quadratic, splits the u
    ''' solutions and solves each u-equation for var. It returns an empty holder, with cEqTxt
    ''' restored, when the shape does not fit.
    ''' </summary>
    Public Function checkForSubQuad() As StepHolder

        Dim ha As New StepHolder(Nothing)
        Dim sp As String
        Dim origEqTxt As String = cEqTxt.str
        Dim h As New StepHolder(Nothing)
        Dim leftSide As ComplexPolyStr
        Dim firstExpr, secondExpr, thirdExpr As ExprStr
        Dim firstTerm, secondTerm, thirdTerm As ComplexExprStr
        Dim frontPower, backPow As PowStr
        Dim signChange As String
        Dim msg As String

        ' When var also appears on the right, the equation is first set equal to zero on a
        ' separate operator so that all three candidate terms end up on the left side.
        If cEqTxt.rightSide.hasVariable(var) And Not (cEqTxt.hasTrig) Then
            h.merge((New EquationOper(cEqTxt.str, probInfo, var, False, False, False, False, False, False)).setEqualToZero(True, False))
            cEqTxt = New EquationStr(h.last)
        End If
        leftSide = cEqTxt.leftSide
        'Check if all  conditions are met to do the substitution method for solving the equaiton
        If leftSide.numberOfTerms = 3 Then

            ' Substitution is only attempted for polynomial-like equations: var may not sit inside
            ' trig, roots, exponents, absolute values or denominators.
            If cEqTxt.hasTrig = False And cEqTxt.hasVarInRoot = False And cEqTxt.hasVarInExp = False And cEqTxt.hasVarInABS = False And cEqTxt.hasVarInDenom = False Then


                '--------for use when both variables are in the same part------------
                firstTerm = cEqTxt.leftSide.getExpr(0)
                secondTerm = cEqTxt.leftSide.getExpr(1)
                thirdTerm = cEqTxt.leftSide.getExpr(2)

                ' Group case: a single squared factor, then a single factor to the first power,
                ' then a plain third term. If both factors wrap equivalent contents, that factor's
                ' string becomes the substitution expression.
                If firstTerm.numerator.factorCount = 1 And firstTerm.numerator.getFactor(0).power.isSquared Then
                    If (secondTerm.numerator.factorCount = 1 And Not (secondTerm.numerator.getFactor(0).power.isNotOne)) Then
                        If Not (thirdTerm.isComplex) Then
                            If firstTerm.numerator.getFactor(0).insideParen.isEquivalentTo(secondTerm.numerator.getFactor(0).insideParen) Then
                                signChange = firstTerm.numerator.getFactor(0).factorStr
                            End If
                        End If
                    End If
                End If

                ' signChange is never assigned when the group case fails, and in VB an unset
                ' String compares equal to "", so this is the "no group found" test.
                If cEqTxt.leftSide.isComplex And signChange = "" Then
                    Dim complexHS As StepHolder = simplify(False, True)
                    h.merge(complexHS)
                    leftSide = cEqTxt.leftSide
                End If

                ' If simplifying merged terms so fewer than three remain, the method abandons the
                ' attempt and returns the empty ha after restoring the equation.
                If leftSide.numberOfTerms < 3 Then
                    cEqTxt = New EquationStr(origEqTxt)
                    Return ha
                End If
                '-----------------------------------------------------------------------

                firstExpr = New ExprStr(leftSide.getExpr(0).str)
                secondExpr = New ExprStr(leftSide.getExpr(1).str)
                thirdExpr = New ExprStr(leftSide.getExpr(2).str)

                ' Exponent case: var must appear in the first two terms and not in the third,
                ' which acts as the constant of the quadratic.
                If signChange <> "" Or (firstExpr.hasVariable(var) And secondExpr.hasVariable(var) And Not thirdExpr.hasVariable(var)) Then

                    frontPower = firstExpr.numerator.getPower(var, 1)
                    backPow = secondExpr.numerator.getPower(var, 1)

                    ' A front exponent of exactly 2 is an ordinary quadratic and is left to other
                    ' solvers, unless the group case already matched.
                    If frontPower.insideParen.initStr.replaceFrontPlus <> "2" Or signChange <> "" Then
                        Dim uStr As String

                        'this code is here so that if the user manually puts in the substitution expression we will solve
                        Dim sgnChange As StepHolder

                        ' The exponent ratio must simplify to exactly "+2". For x^6+x^3+1 the
                        ' ratio 6/3 gives +2 and u=x^3 qualifies; for x^6+x^2+1 the ratio is +3
                        ' and nothing happens.
                        sgnChange = (New PolyOper("(" & frontPower.str & ")/(" & backPow.str & ")", probInfo)).simplify
                        If sgnChange.last = "+2" Or signChange <> "" Then

                            uStr = var & "^" & backPow.str & "^"
                            If signChange <> "" Then
                                uStr = signChange
                            End If
                            ' uStr is built from the second term's exponent, so for 3x^4-2x^2+1 it
                            ' is x raised to +2, making u^2 equal to x^4.
                            msg = "Substitute #u=" & uStr & "# into the equation.  This will make the quadratic formula easy to use."

                            'get first piece 
                            '(3x^+4^+2x^+2^)/(x^+2^)^2
                            Dim q1 As String = New PolyOper("(" & firstExpr.str & "*u^+2^)/(" & uStr & ")^2^", probInfo).simplify.last '+u^+2^ 

                            '(x^+2^*(+2x^+2^))/(x^+2^)
                            Dim q2 As String = New PolyOper("(" & secondExpr.str & "*u)/(" & uStr & ")", probInfo).simplify.last

                            ' q1 multiplies the first term by u^2 and divides by uStr squared, so
                            ' the var power cancels and only coefficient·u^2 is left. For example,
                            ' 3x^4 becomes 3u^2. q2 does the same with u for the second term. The
                            ' third term is appended unchanged.
                            sp = q1 + q2 + cEqTxt.leftSide.getExpr(2).str + "=" + cEqTxt.rightSide.str

                            ' Preliminary rearranging steps in h join the result only here, once
                            ' the substitution is certain to be shown.
                            ha.merge(h)

                            ' The "<N>u=...<n>" suffix shows the definition of u on its own line
                            ' beneath the substituted equation.
                            ha.add(sp & "<N>u=" & uStr & "<n>", msg, 2, "", "", False, False, False)

                            'need to solve for u then solve for v by plugging u into the first eq
                            Dim ha4 As StepHolder
                            ' The u-equation is solved by a fresh operator whose variable is "u";
                            ' its last step is expected to read u=value or u=value1,value2.
                            ha4 = (New EquationOper(sp, probInfo, "u", False, False, False, False, False, False)).solve(False, False, False, False, False, False)

                            If ha4.last <> "" Then
                                ha.merge(ha4)
                                sp = "" 'new clear set sp to nothing that was old

                                Dim ha5 As New EquationStr(ha4.last)
                                Dim tempStr As String
                                Dim varExprTemp As ExprStr
                                Dim varExprTemp2 As ExprStr
                                ' Solutions come as a comma-separated right side. The first
                                ' solution is taken, and a value containing a root is converted to
                                ' a decimal before it is set equal to uStr.
                                tempStr = ha5.rightSide.str.Split(",")(0)
                                varExprTemp = New ExprStr(tempStr)
                                Dim uF, uS As String

                                If varExprTemp.hasRoot Then
                                    uF = uStr & "=" & varExprTemp.makeDecimalAndSimplify(False)
                                Else
                                    uF = uStr & "=" & varExprTemp.str
                                End If
                                sp = uF 'set up for next thing

                                ' A second u solution is used only when a comma is present, and
                                ' only the first two comma-separated values are ever read.
                                If ha5.rightSide.str.IndexOf(",") >= 0 Then
                                    varExprTemp2 = New ExprStr(ha5.rightSide.str.Split(",")(1))
                                    If varExprTemp2.hasRoot Then
                                        uS = uStr & "=" & varExprTemp2.makeDecimalAndSimplify(False)
                                    Else
                                        uS = uStr & "=" & varExprTemp2.str
                                    End If

                                    sp = sp & "<N>" & uS & "<n>"
                                End If
                                ha.add(sp, "Substitute the real value of #u=" & uStr & "# back into the solved equation.", 2, "", "", False, False, False)


                                ' Each "uStr=value" equation is solved for var separately. The
                                ' nested steps are demoted to detail level 3 and the last step is
                                ' relabeled at level 2 so the outline stays short.
                                ha.add(uF, "Solve the first equation for #" & var & "#.", 2, "", "", False, False, False)
                                Dim sh3 As StepHolder
                                sh3 = (New EquationOper(uF, probInfo, var, False, False, False, False, False, False)).solve(False, False, False, False, False, False)
                                ha.merge(sh3)
                                sh3.changeDetailLevel(3, False)
                                sh3.changeDetailLevelLastStep(2, "Solve the equation for #" & var & "#.")
                                sp = sh3.last

                                If ha5.rightSide.str.IndexOf(",") >= 0 Then
                                    ha.add(uS, "Solve the second equation for #" & var & "#.", 2, "", "", False, False, False)
                                    Dim sh4 As StepHolder
                                    sh4 = (New EquationOper(uS, probInfo, var, False, False, False, False, False, False)).solve(False, False, False, False, False, False)
                                    sh4.changeDetailLevel(3, False)
                                    sh4.changeDetailLevelLastStep(2, "Solve the equation for #" & var & "#.")
                                    ha.merge(sh4)

                                    ' The final combined answer is sh3's last equation followed by
                                    ' the right side of sh4's last equation. This summary step is
                                    ' added only when there were two u values.
                                    sp = sp & "," & (New EquationStr(sh4.last)).rightSide.str
                                    ha.add(sp, "The solution to #" & cEqTxt.str & "# is #" & sp & "#.", 2, "", "", False, False, False)
                                End If

                                ' The problem is marked complete whenever the u-solve produced a
                                ' final step, even if only one u value was back-solved.
                                ha.problemComplete = True


                            End If

                        End If

                    End If

                End If


            End If
        End If

        ' An empty result means no strategy applied, so cEqTxt goes back to the text it had on
        ' entry.
        If ha.last = "" Then cEqTxt = New EquationStr(origEqTxt)

        Return ha

    End Function

    ''' <summary>
    ''' Substitution for single-variable equations with fractional exponents. One term's var power
    ''' becomes u, every other term's power must be a whole multiple of it, the equation in u is
    ''' solved, and var^p = each u value is then solved for var.
    ''' </summary>
    Public Function checkSubSolve() As StepHolder

        '-----------------substitution check--------------------------
        Dim hst2 As New StepHolder(Nothing)
        Dim h As New StepHolder(Nothing)
        Dim origEqTxt As String
        origEqTxt = cEqTxt.str
        Dim valid As Boolean

        'here is a complex equation solving method. this deals with an equation that has two or more variables and user clicks solveone button
        'It checks for a common substitution related to the original variable and then solves for that substituted variable
        'and finally u is substituted back once the substituted variable is known.
        If cEqTxt.leftSide.numberOfTerms > 1 And (New PolyStr(cEqTxt.leftSide.str)).hasFracExp And cEqTxt.varListNoConstants.Count = 1 Then
            h.merge(setEqualToZero(True, True))
            Dim i As Integer
            ' Terms are scanned from last to first. The first term whose exponent lets every other
            ' term be rewritten decides u, and the method returns right after that choice.
            For i = cEqTxt.leftSide.numberOfTerms - 1 To 0 Step -1
                If Not cEqTxt.leftSide.getExpr(i).hasSpecial And cEqTxt.leftSide.getExpr(i).hasVarInExp(var) = False Then 'becomes too hard to solve with complex or real exponents like 'x^+2+3^o
                    If cEqTxt.leftSide.getExpr(i).numerator.frontTerm.hasVariable(var) Then

                        Dim uStr As String
                        Dim u2Str As String
                        ' uStr is the exponent of var in term i and u2Str is var raised to it. For
                        ' example, with x^(1/3) as the last term, u2Str is x^(1/3).
                        uStr = cEqTxt.leftSide.getExpr(i).numerator.frontTerm.getPower(var, 1).insideParen.str
                        u2Str = var & "^" & uStr & "^"
                        Dim subEq As String = ""
                        Dim subSp As String = ""
                        Dim tempExprStr As String
                        Dim ppSub As String
                        valid = True
                        For Each varExpr As ComplexExprStr In cEqTxt.leftSide.getExprAll
                            'the following will substitute and confirm that all terms can be managed for solving, if one cant be then we ditch solving this way

                            If Not (varExpr.id = i) Then
                                ' Each other term's exponent is divided by uStr. With exponents
                                ' 2/3 and 1/3 the ratio is 2, so x^(2/3) becomes u^2. A ratio left
                                ' as a fraction or a division message rejects this u.
                                tempExprStr = (New PolyOper("(" & varExpr.numerator.frontTerm.getPower(var, 1).str & ")/(" & uStr & ")", probInfo)).simplify.last
                                'keep the substitution expressions simple, u^+3^ is valid but u^+x+3^ isn't
                                If Not (New ExprStr(tempExprStr)).isFraction And tempExprStr.IndexOf("Division") < 0 And varExpr.hasTrig = False And varExpr.hasVarInExp(var) = False Then
                                    'to keep the u in the second term
                                    subEq = subEq & (New PolyOper(varExpr.getExprExceptVar(var).str & "*u^" & tempExprStr & "^", probInfo)).simplify.last

                                    'this sets up unsimplified var version of the substitution just in case it needs to be solved
                                    subSp = subSp & varExpr.getExprExceptVar(var).str & "(" & var & "^" & uStr & "^)^" & tempExprStr & "^"
                                Else
                                    ' One unmanageable term invalidates this choice of u; the
                                    ' outer loop then tries the next earlier term.
                                    valid = False
                                End If
                            End If

                        Next

                        If valid Then

                            ' Term i is appended last because it becomes the plain coefficient·u
                            ' term. subSp keeps the unsimplified var form for display, and subEq
                            ' is the equation actually solved.
                            subSp = subSp & cEqTxt.leftSide.getExpr(i).str & "=" & cEqTxt.rightSide.str
                            ppSub = (New PolyOper(cEqTxt.leftSide.getExpr(i).getExprExceptVar(var).str & "*u", probInfo)).simplify.last
                            subEq = subEq & ppSub & "=" & cEqTxt.rightSide.str

                            h.add(subSp, "Find a common factor (#" & u2Str & "#) that is present in each term.", 2, "", "", False, False, False)
                            ' endPoly is set only around the add of the substituted equation and
                            ' cleared right after, so the "where u=" note is limited to that step.
                            h.endPoly = "<N>" & "where u=" & u2Str & "<n>"
                            h.add(subEq, "Substitute #u=" & u2Str & "# into the equation, then solve for #u#.", 2, "", "", False, False, False)
                            h.endPoly = ""

                            hst2.merge(h)

                            Dim ha2 As StepHolder
                            ha2 = (New EquationOper(subEq, probInfo, "u", False, False, False, False, False, False)).solve(False, False, False, False, False, False)
                            hst2.merge(ha2)
                            ' When u has no solution or the equation is always true, no
                            ' back-substitution is done, but the steps are still returned and
                            ' cEqTxt keeps its zero-form.
                            If Not (ha2.noSolution Or ha2.alwaysTrue) Then

                                Dim solVal As String
                                Dim sol() As String = (New EquationStr(ha2.last)).rightSide.str.Split(",")

                                Dim ha3 As StepHolder
                                Dim sp3ultimate As String = ""
                                ' Each u solution gives an equation var^p=value that is solved for
                                ' var. Its steps are demoted, and the right sides are joined with
                                ' commas, with the trailing comma trimmed afterwards.
                                For Each solVal In sol
                                    subEq = u2Str & "=" & solVal
                                    hst2.add(subEq, "Substitute the #" & u2Str & "=u# back into the solved equation in order to solve for #" & var & "#.", 2, "", "", False, False, False)
                                    ha3 = (New EquationOper(subEq, probInfo, var, False, False, False, False, False, False)).solve(False, False, False, False, False, False)
                                    ha3.changeDetailLevel(3, False)
                                    ha3.changeDetailLevelLastStep(2, "Solve the equation for #" & var & "#.")
                                    ha3.changeDetailLevelLastStep(1, "Solve the equation for #" & var & "#.")
                                    hst2.merge(ha3)
                                    sp3ultimate = sp3ultimate & (New EquationStr(ha3.last)).rightSide.str & ","
                                Next
                                sp3ultimate = sp3ultimate.TrimEnd(",")
                                hst2.add(var & "=" & sp3ultimate, "The final solution to #" & Me.cEqTxt.str & "# is #" & sp3ultimate & "#.", 2, "", "", False, False, False)

                                ' cEqTxt is left as the final "var=..." line so callers see the
                                ' solved state.
                                cEqTxt = New EquationStr(hst2.last)
                                hst2.problemComplete = True
                                hst2.finalValidate = True
                            End If

                            Return hst2
                        End If
                    End If
                End If
            Next

        End If
        cEqTxt = New EquationStr(origEqTxt)

        Return hst2

    End Function


    ''' <summary>
    ''' Builds a circle's standard-form equation from input that holds a radius equation and a
    ''' center point, separated either by a "&lt;N&gt;" line or by "),r". The center coordinates are
    ''' negated to fill in h and k, and the filled-in equation is simplified at the end.
    ''' </summary>
    Public Function equationCircle() As StepHolder
        Dim hst As New StepHolder(Nothing)
        Dim eq As EquationStr
        Dim x, y, sp As String

        ' Both separator forms are turned into "?". The part containing a comma is taken as the
        ' point, which is why the parts swap when the first part has one.
        sp = cEqTxt.str.Replace("<N>", "?").Replace("<n>", "").Replace("),r", ")?r").Replace("),+r", ")?r")

        Dim s, s2 As String
        s = sp.Split("?")(0)
        s2 = sp.Split("?")(1)

        If s.IndexOf(",") >= 0 Then
            s = sp.Split("?")(1)
            s2 = sp.Split("?")(0)
        End If
        Dim p As PointStr
        p = New PointStr(s2)
        eq = New EquationStr(s)

        hst.add("(x-h)^2^+(y-k)^2^=r^2^", "The standard form of a circle is #x^2^# plus #y^2^# equals the radius squared (#r^2^#).  The horizontal (#h#) and vertical (#k#) translations represent the center of the circle.  The formula is derived from the distance formula where the distance between the center and every point on the circle is equal to the length of the radius.", 2, "", "", False, False, False)
        ' Negating the coordinates turns a center such as (2,-3) into -2 and +3, so the step reads
        ' (x-2)^2+(y+3)^2.
        x = (New PolyOper("-(" & p.x.str & ")", probInfo)).simplify.last
        y = (New PolyOper("-(" & p.y.str & ")", probInfo)).simplify.last

        hst.add("(x" & x & ")^2^+(y" & y & ")^2^=r^2^", "Fill in the values of #h# and #k# which represent the center of the circle.", 2, "", "", False, False, False)
        hst.add("(x" & x & ")^2^+(y" & y & ")^2^=(" & eq.rightSide.str & ")^2^", "Fill in the value of #r# which represents the radius of the circle.", 2, "", "", False, False, False)
        ' The filled-in equation is simplified by an operator with no solving variable, which
        ' produces the expanded-form steps.
        hst.merge((New EquationOper("(+x" & x & ")^2^+(+y" & y & ")^2^=(" & eq.rightSide.str & ")^2^", probInfo, "", False, False, False, False, False, False)).simplify(True, False))
        Return hst

    End Function

    ''' <summary>
    ''' Works on a left side that is a single non-complex expression carrying an exponent. A
    ''' constant exponent is rewritten directly as log base (right side) = exponent. An exponent
    ''' containing a variable is replaced by R, the equation is solved for R, and R is then replaced
    ''' back in every step.
    ''' </summary>
    Public Function convertToLog() As StepHolder

        Dim hst As New StepHolder(Nothing)
        Dim base, exponent, logStr, sp As String
        Dim expr As ExprStr

        If cEqTxt.leftSide.isComplex = False Then

            'turn num, con, or var into exp
            expr = New ExprStr(cEqTxt.leftSide.str)

            ' The exponent is looked for on the numeric value first, then on the first listed
            ' constant, then on the first variable whose power is not one.
            If expr.numerator.value.hasExp Then
                'take the power of the monomial which is the exponent
                exponent = expr.numerator.value.power.str
                'the exponential base is then typed with slash to signify not a fraction in vb
                base = expr.numerator.value.numOnly
            ElseIf expr.numerator.constant.hasExp Then
                exponent = expr.numerator.constant.getPower(expr.numerator.constantList()(0), 1).str
                'the exponential base is then typed with slash to signify not a fraction in vb
                base = expr.numerator.constant.constantList()(0)
            Else
                Dim st As String

                For Each st In expr.numerator.vars
                    If expr.numerator.getPower(st, 1).isNotOne Then
                        exponent = expr.numerator.getPower(st, 1).str
                        Exit For
                    End If
                Next

            End If
            'if the exponent is a variable then we will solve for this variable then plug it back in
            If exponent = "" OrElse New ExprStr(exponent).hasVariable Then

                ' An empty exponent means the left side carries none, so the same search is
                ' repeated on the right side.
                If exponent <> "" Then
                    ' Replace acts on plain text, so every occurrence of the exponent string on
                    ' the left side becomes "+R" before the R-equation is solved.
                    sp = cEqTxt.leftSide.str.Replace(exponent, "+R") & "=" & cEqTxt.rightSide.str
                    hst.merge((New EquationOper(sp, probInfo, "R", False, False, False, False, False, False)).solve(False, False, False, False, False, False))
                    hst.replaceVarWithValue("R", exponent, "")
                Else

                    'goal is to substitute the variable exponent with R
                    expr = New ExprStr(cEqTxt.rightSide.str)
                    If expr.numerator.value.hasExp Then
                        exponent = expr.numerator.value.power.str
                    ElseIf expr.numerator.constant.hasExp Then
                        exponent = expr.numerator.constant.getPower(expr.numerator.constantList()(0), 1).str
                    Else
                        Dim st As String
                        For Each st In expr.numerator.vars
                            If expr.numerator.getPower(st, 1).isNotOne Then
                                exponent = expr.numerator.getPower(st, 1).str
                                Exit For
                            End If
                        Next

                    End If

                    ' Here the replacement runs over the whole equation text, because the exponent
                    ' was found on the right side.
                    sp = cEqTxt.str.Replace(exponent, "+R")
                    hst.merge((New EquationOper(sp, probInfo, "R", False, False, False, False, False, False)).solve(False, False, False, False, False, False))
                    hst.replaceVarWithValue("R", exponent, "")

                End If

            Else

                ' Chr(2) and Chr(3) bracket the log base inside the markup, the same delimiters
                ' takeLogBothSides uses when it builds its log terms.
                logStr = "@log" & Chr(2) & base & Chr(3) & "(" & cEqTxt.rightSide.str & ")=" & exponent

                hst.add(logStr, "Convert the exponential equation to a logarithmic equation using the logarithm base (#" & base & "#) of the right-hand side (#" & cEqTxt.rightSide.str & "#) equals the exponent (#" & exponent & "#).", 2, "", "", False, False, False)

            End If

        End If

        Return hst

    End Function

    ''' <summary>
    ''' Finds the side holding the log term, replaces the log's argument text with N throughout the
    ''' equation, solves for N, and then writes the argument back into every step.
    ''' </summary>
    Public Function convertToExp() As StepHolder
        Dim hst As New StepHolder(Nothing)
        Dim logTerm, newEq, rightSide As String
        If cEqTxt.leftSide.hasLog Then
            logTerm = cEqTxt.leftSide.str
            rightSide = cEqTxt.rightSide.str
        ElseIf cEqTxt.rightSide.hasLog Then
            rightSide = cEqTxt.leftSide.str
            logTerm = cEqTxt.rightSide.str
        End If

        Dim l As New LogTermStr(logTerm)
        Dim e As New ExprStr(rightSide)
        newEq = cEqTxt.str.Replace(l.inside.str, "N")

        hst.merge((New EquationOper(newEq, probInfo, "N", False, False, False, False, False, False)).solve(False, False, False, False, False, False))
        hst.replaceVarWithValue("N", l.inside.str, "")
        Return hst

    End Function

    ''' <summary>
    ''' Rewrites a two-variable equation as a function of funcOf by solving for the other variable.
    ''' With three or more variables, or with one, it adds a "Cannot rewrite" step; with none, it
    ''' adds nothing.
    ''' </summary>
    Public Function rewrite(ByVal funcOf As String) As StepHolder

        Dim hst As New StepHolder(Nothing)
        Dim sp, sp2 As String
        Dim funcHS As StepHolder
        ' var is reassigned here to whichever of the two variables is not funcOf; the later solve
        ' relies on that.
        If cEqTxt.varList.Count = 2 Then
            If cEqTxt.varList(0) = funcOf Then
                var = cEqTxt.varList(1)
            Else
                var = cEqTxt.varList(0)
            End If

            funcHS = solve(False, False, False, False, False, False)
            hst.merge(funcHS)
            ' The f(funcOf) step is added only when the solved equation passes the cEqTxt(var)
            ' check. Its right side is taken as the function body.
            If cEqTxt(var) Then


                sp = "f(" & funcOf & ")" & "=" & cEqTxt.rightSide.str
                sp2 = "To rewrite as a function of #" & funcOf & "# (e.g. #f(" & funcOf & ")#), write the equation so that #" & var & "# is by itself on one side of the equal sign and an expression involving only #" & funcOf & "# is on the other side."

                hst.add(sp, sp2, 2, "", "", False, False, False)
            End If
        ElseIf cEqTxt.varList.Count > 2 Then
            hst.add("Cannot rewrite", "The equation cannot be rewritten as a function because there is more than two variables.", 2, "", "", False, False, False)
        ElseIf cEqTxt.varList.Count = 1 Then
            hst.add("Cannot rewrite", "The equation cannot be rewritten as a function because there is only one variable.", 2, "", "", False, False, False)
        End If

        Return hst
    End Function

    ''' <summary>
    ''' Looks for a common base linking two values and returns "base,x,y", or "" if none is found
    ''' for roots and powers 2 to 10. Equal terms, ignoring a leading sign, give lVal,1,1.
    ''' </summary>
    Public Function findGCR(ByVal lVal As String, ByVal rVal As String) As String

        'checks to see if value is a perfect root and returns that value if so

        'Make sure both sides aren't the same term, first make sure the signs are both replaced
        Dim temp1 As String
        Dim temp2 As String

        temp1 = New TermStr(lVal).removeFrontOper
        temp2 = New TermStr(rVal).removeFrontOper

        If temp1 = temp2 Then
            Return lVal & ",1,1"
        End If

        Dim rad, stepOne, simpVal As String
        Dim j As Integer
        ' For each root index j, the j-th root of lVal is taken. If it is root-free and real, it
        ' is raised to powers 2..10 and compared with rVal. For lVal=4 and rVal=8, j=2 gives 2,
        ' and 2^3=8, so the result is 2 with fields 2 and 3.
        For j = 2 To 10
            temp1 = "~;" & j & ";(" & lVal & ")~"
            rad = (New RootExprOper(temp1, probInfo, False, False, False)).simplify.last

            If Not (New ExprStr(rad)).hasRoot And Not (New ExprStr(rad)).hasImag Then

                ' An empty simplify result is treated as "unchanged": the value itself is used as
                ' the base, and the root-index field is left empty.
                If rad = "" Then
                    rad = lVal
                    stepOne = ""
                Else
                    stepOne = j
                End If
                Dim i As Integer
                For i = 2 To 10
                    simpVal = (New PolyOper(rad & "^" & i & "^", probInfo)).simplify.last

                    ' CDbl compares the two values numerically, so decimal results that format
                    ' differently still match; AndAlso keeps CDbl from running on complex results.
                    If Not (New ExprStr(simpVal)).isComplex AndAlso Not (New ExprStr(rad)).isComplex AndAlso CDbl(rVal) = CDbl(simpVal) Then
                        'found perfect root
                        Return rad & "," & stepOne & "," & i
                    End If
                Next
            End If

            ' Mirror search from rVal's side. Here the second field is the power that reaches lVal
            ' and the third is rVal's root index, the reverse of the first search.
            temp1 = "~;" & j & ";(" & rVal & ")~"
            simpVal = (New RootExprOper(temp1, probInfo, False, False, False)).simplify.last
            If Not (New ExprStr(simpVal)).hasRoot And Not (New ExprStr(simpVal)).hasImag Then

                If simpVal = "" Then
                    simpVal = rVal
                    stepOne = ""
                Else
                    stepOne = j
                End If

                'Second check to see if the rval is a perfect rooot given higher powers to the lv
                Dim i As Integer
                For i = 2 To 10
                    rad = (New PolyOper(simpVal & "^" & i & "^", probInfo)).simplify.last

                    'use double comparison to manage decimal roots
                    If Not (New ExprStr(simpVal)).isComplex And Not (New ExprStr(rad)).isComplex Then
                        If CDbl(lVal) = CDbl(rad) Then
                            'found perfect root
                            Return simpVal & "," & i & "," & stepOne
                        End If
                    End If

                Next

            End If
        Next


        Return ""
    End Function

    ''' <summary>
    ''' Solves an exponential equation by taking logs of both sides. It isolates the single left
    ''' term, wraps both sides in a log of the given base, and expands each side's log. It then
    ''' solves the result with sub-expressions swapped for new variables and swaps them back.
    ''' </summary>
    Public Function takeLogBothSides(ByVal base As String) As StepHolder

        Dim h As New StepHolder(Nothing)


        Dim logOper As String
        Dim root As String
        Dim sp As String

        ' Isolation only runs for a one-term left side. A negative term is divided by -1.
        ' Otherwise the non-variable coefficient is divided out, for example 3·2^x=12 becomes
        ' 2^x=4, and a lone denominator is cleared by dividing by its reciprocal.
        If cEqTxt.leftSide.numberOfTerms = 1 Then
            Dim expr As ComplexExprStr
            expr = cEqTxt.leftSide.getExpr(0)
            If cEqTxt.leftSide.getExpr(0).isNegative Then
                h.merge(divideEachTerm(New ComplexExprStr("-1"), "", False, False, False, False))
            Else
                If Not (expr.numerator.frontTerm.value.isOne) And Not (expr.numerator.frontTerm.value.hasVarInExp) Then
                    If Not (expr.denominator.frontTerm.value.isOne) And Not (expr.denominator.frontTerm.value.hasVarInExp) Then
                        h.merge(divideEachTerm(expr.getExprExceptVar(var), "", False, False, False, False))
                    Else
                        h.merge(divideEachTerm(New ComplexExprStr(expr.numerator.frontTerm.value.str), "", False, False, False, False))

                    End If

                Else
                    If Not (expr.denominator.frontTerm.value.isOne) And Not (expr.denominator.frontTerm.value.hasVarInExp) Then
                        h.merge(divideEachTerm(New ComplexExprStr("1/" & expr.denominator.frontTerm.value.absNoSign), "", False, False, False, False))
                    End If


                End If
            End If
        End If


        If h.last <> "" Then
            cEqTxt = New EquationStr(h.last)
        End If

        'makes sure the base does not start with a neg root 
        base = (New TermStr(base)).absNoSign

        ' The base's sign is stripped before it goes into the log markup, so a negative base never
        ' starts the log term.
        root = Chr(2) & base & Chr(3)

        sp = "+@log" & root & "(" & cEqTxt.leftSide.str & ")&" & cEqTxt.equal & "+@log" & root & "(" & cEqTxt.rightSide.str & ")&"

        If base = "e" Then
            logOper = "Take the natural logarithm of both sides of the equation to remove the variable from the exponent."
        Else
            logOper = "Take the base " & base & " logarithm of both sides of the equation to remove the variable from the exponent."
        End If

        h.add(sp, logOper, 1, "", "", False, False, False)

        cEqTxt = New EquationStr(sp)


        h.startPoly = ""
        h.endPoly = cEqTxt.equal & cEqTxt.rightSide.str

        Dim lp As LogPolyOper = New LogPolyOper(cEqTxt.leftSide.str, probInfo)

        Dim hst As StepHolder
        hst = lp.expand


        ' The expansion steps are demoted to detail level 3, and only their last step is relabeled
        ' at levels 2 and 1 with the exponent explanation.
        hst.changeDetailLevel(3, False)


        sp = "The left-hand side of the " & cEqTxt.equationType & " is equal to the exponent of the logarithm argument because the base of the logarithm equals the base of the argument."
        hst.changeDetailLevelLastStep(2, sp)
        hst.changeDetailLevelLastStep(1, sp)
        h.merge(hst)
        cEqTxt = New EquationStr(h.last)


        h.startPoly = cEqTxt.leftSide.str + cEqTxt.equal
        h.endPoly = ""

        Dim lpRight As LogPolyOper = New LogPolyOper(cEqTxt.rightSide.str, probInfo)
        h.merge(lpRight.expand)
        cEqTxt = New EquationStr(h.last)

        Dim sr As New StepReplacer
        Dim varEq As String

        ' A problemComplete flag raised while expanding the right side is read as an undefined
        ' logarithm, so the method ends with a "No Solution" step.
        If h.problemComplete Then
            h.startPoly = ""
            h.add("No Solution", "Since the logarithm is undefined, there is no solution.", 1, "", "", False, False, False)
            Return h
        Else
            h.startPoly = ""
            h.endPoly = ""

            ' replaceOutEq swaps parts of the equation for new variable names recorded in sr.used,
            ' with sr(name) giving the replaced text, so the solver sees a simpler equation.
            varEq = sr.replaceOutEq(cEqTxt)
            Dim varEqE As New EquationStr(varEq)

            'get new variable for possible step replacement
            Dim newVar As String
            ' If var vanished into a replaced part, the name whose text contains var is solved for
            ' instead; when several match, the last one in sr.used wins.
            If Not (varEqE.hasVariable(var)) Then
                For Each st As String In sr.used
                    Dim testExpr As New ExprStr(sr(st))
                    If testExpr.hasVariable(var) Then
                        newVar = st
                    End If
                Next
            Else
                newVar = var
            End If

            h.merge((New EquationOper(varEq, probInfo, newVar, False, False, False, False, False, False)).solve(False, False, False, False, False, False))

            ' After solving, each recorded name is replaced back with its original text in every
            ' step.
            For Each st As String In sr.used
                h.replaceVarWithValue(st, sr(st), "")
            Next

            cEqTxt = New EquationStr(h.last)
            If cEqTxt(var) Then
                h.problemComplete = True
            End If

            Return h

        End If

    End Function

    Public Function makeEachSideExponent() As StepHolder

    End Function

    ''' <summary>
    ''' Captures the current call stack with file information and counts the frames whose text
    ''' contains func. The block inside runs once that count exceeds n, which makes this a probe for
    ''' recursion depth.
    ''' </summary>
    Public Sub checkFunctionDepth(ByVal n As Integer, ByVal func As String)

        Dim s As New System.Diagnostics.StackTrace(True)
        Dim nr As Integer = 0


        Dim i As Integer
        For i = 0 To s.FrameCount - 1
            Dim sf As System.Diagnostics.StackFrame = s.GetFrame(i)

            If sf.ToString.IndexOf(func) >= 0 Then
                nr = nr + 1
                If nr > n Then

                    Dim list As ArrayList
                    list.Add(0)

                End If
            End If
        Next

    End Sub


End Class
