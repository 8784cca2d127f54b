' Tries several ways to factor the polynomial held in cPolyTxt, each returning a StepHolder of
' worked steps; a StepHolder with no steps means that approach did not fit. The approaches cover a
' difference of nth powers, a difference of squares, grouping four terms, splitting six
' two-variable terms into two trinomials, rational roots, and regrouping into a difference of
' squares. Sub-expressions are built as strings and handed to PolyOper or SimplePolyOper to
' simplify or factor, with exponents written as "^n^" and math in messages wrapped in "#".
' factorRRT replaces cPolyTxt with its result, so approaches called after it see the factored
' form.
Imports LybraVb
Partial Public Class SimplePolyOper
    Implements IOperations
    ''' <summary>
    ''' Factors a two-term difference a^n-b^n as (a-b)(a^(n-1)+a^(n-2)b+...+b^(n-1)). The final
    ''' factored step is always added at detail level 1; orig adds the formula and the a and b
    ''' values as level 2 steps before it.
    ''' </summary>
    Public Function factorDiffOfRoots(ByVal orig As Boolean) As StepHolder
        Dim stpH As New StepHolder(Nothing), b, d As String

        'Difference of roots
        Dim secStep, sec2Step As String

        ' Needs exactly two terms with a variable, and skips calculus problems whose polynomial
        ' has trig substitution variables.
        If cPolyTxt.numberOfTerms = 2 And cPolyTxt.hasVariableNoConst = True And Not (probInfo.pName.isCalculus And cPolyTxt.hasTrigSubVars) Then
            ' The root degree is first suggested by the first term and checked on the second, then
            ' the other way round; rootVal stays "" when neither matches.
            Dim t1 As ExprStr = cPolyTxt.getExpr(0), t2 As ExprStr = cPolyTxt.getExpr(1), v As String = t1.getPerfectRoot
            Dim rootVal As String = ""
            If t2.isPerfectRoot(v) Then
                rootVal = v
            Else
                v = t2.getPerfectRoot
                If t1.isPerfectRoot(v) Then rootVal = v
            End If

            ' A square root with trig substitution variables is left alone, so no steps are added.
            If cPolyTxt.hasTrigSubVars And rootVal = "2" Then
                'do nothing so that problem doesn't look like differences of squares..
            Else
                ' The second term must be subtracted, otherwise nothing is added.
                If Not rootVal = "" And t2.oper = "-" Then
                    ' "~;n;(expr)~" asks PolyOper for the nth root of the term; when simplify
                    ' gives an empty string, the term itself is used as a.
                    Dim a2 As ExprStr = New ExprStr(New PolyOper("~;" & rootVal & ";(" & t1.str & ")~", probInfo).simplify.last)
                    If a2.str = "" Then a2 = New ExprStr(t1.str)
                    Dim b2 As ExprStr = New ExprStr(New PolyOper("~;" & rootVal & ";(" & t2.abs & ")~", probInfo).simplify.last)
                    If b2.str = "" Then b2 = New ExprStr(t2.str)
                    d = "(" & a2.str & "-" & b2.absNoSign & ")("
                    b = "(a-b)("
                    Dim ts As New TermStr
                    Dim bPow As Single = 0
                    ' x counts the power of a down from n-1 while bPow counts the power of b up
                    ' from 0, so every term has total degree n-1. For n=3 the pairs are (2,0),
                    ' (1,1), (0,2), giving a^2, ab and b^2.
                    For x As Integer = CInt(CDbl(rootVal) - 1) To 0 Step -1
                        Dim am As TermStr = Nothing
                        Dim bm As TermStr = Nothing
                        ' A power of 1 uses the root directly, and a power of 0 leaves am or bm as
                        ' Nothing, so that term is just the other factor.
                        If x = 1 Then
                            am = New TermStr(a2.str)
                        ElseIf x > 0 Then
                            am = New TermStr(New PolyOper("(" & a2.str & ")^" & CStr(x) & "^", probInfo).simplify.last)
                        End If
                        If bPow = 1 Then
                            bm = New TermStr(b2.str)
                        ElseIf bPow > 0 Then
                            bm = New TermStr(New PolyOper("(" & b2.str & ")^" & CStr(bPow) & "^", probInfo).simplify.last)
                        End If
                        ' When both powers are nonzero, the product is simplified into a single
                        ' term.
                        If Not am Is Nothing And Not bm Is Nothing Then
                            ts = New TermStr(New PolyOper(am.abs & "*" & bm.absNoSign, probInfo).simplify.last)
                        ElseIf bm Is Nothing Then
                            ts = am
                        ElseIf am Is Nothing Then
                            ts = bm
                        End If
                        d &= ts.addplus
                        ' b builds the same sum with letters; it only feeds the formula text used
                        ' when n is neither 2 nor 3.
                        If x = 1 Then
                            b &= "+ab^" & CStr(bPow) & "^"
                        ElseIf bPow = 1 Then
                            b &= "+a^" & CStr(x) & "^b"
                        Else
                            b &= "+a^" & CStr(x) & "^b^" & CStr(bPow) & "^"
                        End If
                        bPow += 1
                    Next
                    b &= ")"
                    d &= ")"
                    Dim indC As String = ""
                    ' Square and cube get their own formula and wording; other roots use the
                    ' letter formula built in b.
                    If CDbl(rootVal) = 2 Then
                        indC = "a^2^-b^2^=(a-b)(a+b)"
                        secStep = "Differences of squares are factored using this formula."
                        sec2Step = "Since both terms are perfect squares, find the values for #a# and #b#."
                    ElseIf CDbl(rootVal) = 3 Then
                        indC = "a^3^-b^3^=(a-b)(a^2^+ab+b^2^)"
                        secStep = "Differences of perfect cubes are factored using this formula."
                        sec2Step = "Since both terms are perfect cubes, find the values for #a# and #b#."
                    Else
                        secStep = "Differences of perfect #" & rootVal & "#th roots are factored using this formula."
                        indC = "a^" & rootVal & "^-b^" & rootVal & "^=" & b
                        sec2Step = "Since both terms are perfect #" & rootVal & "#th roots, find the values for #a# and #b#."
                    End If
                    If orig Then
                        stpH.add(indC, secStep, 2, "", "", False, False, False)
                        ' Shows each term as the nth power of the root found, for example
                        ' a^2^=x^2^, so a=x.
                        indC = "a^" & rootVal & "^=" & t1.str & ", so a=" & a2.str & "<N>b^" & rootVal & "^=" & t2.absNoSign & ", so b=" & b2.str & "<n>"
                        stpH.add(indC, sec2Step, 2, "", "", False, False, False)
                    End If

                    ' The level 1 message depends only on the root degree; the general case states
                    ' the formula with x and y.
                    If CDbl(rootVal) = 2 Then
                        secStep = "The binomial can be factored using the difference of squares formula, because both terms are perfect squares.  The difference of squares formula is #a^2^-b^2^=(a-b)(a+b)#."
                    ElseIf CDbl(rootVal) = 3 Then
                        secStep = "The binomial can be factored using the difference of cubes formula, because both terms are perfect cubes.  The difference of cubes formula is #a^3^-b^3^=(a-b)(a^2^+ab+b^2^)#."
                    Else
                        secStep = "The binomial can be factored using the difference of perfect roots formula: #x^n^-y^n^=(x-y)(x^(n-1)^ + x^(n-2)^y + ... + xy^(n-2)^ + y^(n-1)^).#"
                    End If
                    stpH.add(d, secStep, 1, "", "", False, False, False)
                End If
            End If
        End If

        Return stpH

    End Function


    ''' <summary>
    ''' Factors a two-term binomial as (a+b)(a-b) when isPerfectRoot accepts the first term for 4 or
    ''' 6 and the second term for 4, 6 or 2. The first term must contain variables and the second
    ''' must be subtracted. The difference of squares tutorial link is attached to the step and to
    ''' the last steps at levels 2 and 3. orig is not read.
    ''' </summary>
    Public Function factorDiffOfSquares(ByVal orig As Boolean) As StepHolder
        Dim stpH As New StepHolder(Nothing), a, c, d As String

        If Not (probInfo.pName.isCalculus And cPolyTxt.hasTrigSubVars) Then
            If cPolyTxt.numberOfTerms = 2 And cPolyTxt.hasVariableNoConst = True Then
                ' The first variable's order must be at least 2.
                If CDbl(cPolyTxt.order(cPolyTxt.getVar(0))) >= 2 Then
                    ' Only the numerators of the two terms are tested and rooted.
                    Dim t1 As TermStr = cPolyTxt.getExpr(0).numerator, t2 As TermStr = cPolyTxt.getExpr(1).numerator
                    'difference of squares
                    If (t1.isPerfectRoot(4) Or t1.isPerfectRoot(6)) And t1.vars <> "" Then
                        If (t2.isPerfectRoot(4) Or t2.isPerfectRoot(6) Or t2.isPerfectRoot(2)) And t2.oper = "-" Then

                            c = "Factoring_Polynomials.htm#Difference_of_Two_Squares"
                            ' Square roots come from simplifying "~;2;(term)~"; an empty result
                            ' falls back to the term itself.
                            Dim a2 As New TermStr(New PolyOper("~;2;(" & t1.str & ")~", probInfo).simplify.last)
                            If a2.str = "" Then a2 = New TermStr(t1.str)
                            Dim b2 As New TermStr(New PolyOper("~;2;(" & t2.abs & ")~", probInfo).simplify.last)
                            If b2.str = "" Then b2 = New TermStr(t2.str)

                            ' For roots x and 3 this gives "(x+3)(x-3)".
                            d = "(" & a2.str & "+" & b2.absNoSign & ")(" & a2.str & "-" & b2.absNoSign & ")"

                            a = "The binomial can be factored using the difference of squares formula, because both terms are perfect squares."
                            stpH.add(d, a, 1, c, "", False, False, False)

                            stpH.setTutorialLastStep(2, c)
                            stpH.setTutorialLastStep(3, c)
                        End If
                    End If
                End If
            End If
        End If

        Return stpH

    End Function
    ''' <summary>
    ''' Groups four terms into two pairs and factors the GCF from each pair. If both pairs leave the
    ''' same binomial, three steps are added and the method returns at once. Term 0 is paired in
    ''' turn with term 1, 2 and 3, and the two terms left over form the other pair. If no pairing
    ''' works, the StepHolder stays empty.
    ''' </summary>
    Public Function factorGrouping(ByVal orig As Boolean) As StepHolder
        Dim stpH As New StepHolder(Nothing), a, b, c, d, e, f, g, h, i, tutLink, msg As String
        tutLink = "Factoring_a_Quadratic_Trinomial_by_Grouping.htm"

        If cPolyTxt.numberOfTerms = 4 Then
            For i1 As Integer = 1 To 3
                g = cPolyTxt.getExpr(0).str & cPolyTxt.getExpr(i1).str
                If i1 = 1 Then
                    h = cPolyTxt.getExpr(2).str & cPolyTxt.getExpr(3).str
                ElseIf i1 = 2 Then
                    h = cPolyTxt.getExpr(1).str & cPolyTxt.getExpr(3).str
                ElseIf i1 = 3 Then
                    h = cPolyTxt.getExpr(1).str & cPolyTxt.getExpr(2).str
                End If

                ' The front term of each factored pair is its GCF, and the inside of its first
                ' factor is the binomial that is left.
                b = New SimplePolyOper(g, probInfo, False, False, False, False, False, False, False, False, False, False, False, False).factor.last
                d = New SimplePolyOper(h, probInfo, False, False, False, False, False, False, False, False, False, False, False, False).factor.last

                a = New ComplexFactorStr(b).getFactor(0).insideParen.str
                ' When the second pair does not factor, its binomial is the pair itself.
                If d = "" Then
                    e = h
                Else
                    e = New ComplexFactorStr(d).getFactor(0).insideParen.str
                End If


                c = New ComplexFactorStr(b).frontTerm.str
                If d = "" Then
                    Dim poly1 As New PolyStr(h)
                    ' If both terms of an unfactorable second pair are negative, -1 is pulled out
                    ' and "-(" is rewritten as "-1(" so the front term reads -1; otherwise its
                    ' factor is +1.
                    If poly1.getExpr(0).isNegative AndAlso poly1.getExpr(1).isNegative Then
                        d = New SimplePolyOper(h, probInfo, False, False, False, False, False, False, False, False, False, False, False, False).factorGCF(False, False, "", False, True, "").last.Replace("-(", "-1(")
                        e = New ComplexFactorStr(d).getFactor(0).insideParen.str
                        f = "-1"
                    Else
                        f = "+1"
                    End If
                Else
                    f = New ComplexFactorStr(d).frontTerm.str
                End If


                ' A first pair that does not factor is treated as +1 times itself.
                If a = "" Then
                    a = g
                    c = "+1"
                    b = "+1(" & a & ")"
                End If
                If e = "" Then
                    e = h
                    f = "+1"
                    d = "+1(" & e & ")"
                End If
                ' For x^3+3x^2 and +2x+6, both pairs leave x+3, so the last step becomes about
                ' (x^2+2)(x+3).
                If New PolyStr(a).isEquivalentTo(New PolyStr(e)) And c <> "" Then
                    i = "(" & g & ")+(" & h & ")"
                    msg = "Group the first two terms together, and group the second two terms together."
                    stpH.add(i, msg, 3, "", "", False, False, False)
                    If d <> "" Then
                        i = "(" & b & d & ")"
                    Else
                        i = "(" & b & h & ")"
                    End If
                    msg = "Factor the greatest common factor (GCF) from each group."
                    stpH.add(i, msg, 2, "", "", False, False, False)
                    i = "(" & c & f & ")" & "(" & a & ")"
                    ' A coefficient left empty after its sign, as in "(x^2+)", gets an explicit 1.
                    i = i.Replace("+)", "+1)")
                    i = i.Replace("-)", "-1)")
                    msg = "Factor the polynomial by grouping the first two terms together and finding the greatest common factor (GCF).  Next, group the second two terms together and find the GCF.  Since both groups contain the factor #(" & a & ")#, they can be combined."
                    stpH.add(i, msg, 1, "", tutLink, False, False, False)

                    stpH.setTutorialLastStep(2, tutLink)
                    stpH.setTutorialLastStep(3, tutLink)
                    Return stpH
                End If
            Next
        End If

        Return stpH
    End Function

    ''' <summary>
    ''' For a four-term polynomial, factors the first three terms (sI=0) and then the last three
    ''' (sI=1). When the factored result leads with 1 or -1, the step is relabelled and the leftover
    ''' single term is stored as tmpStpH's end or start polynomial. The StepHolder returned is stpH.
    ''' </summary>
    Public Function factorSection() As StepHolder
        Dim stpH As StepHolder = New StepHolder(Nothing), str As String = "", tmpStpH As StepHolder = New StepHolder(Nothing), newH As StepHolder, sI As Integer
        If cPolyTxt.numberOfTerms = 4 Then
            For sI = 0 To 1
                str = ""
                Dim eXpr2 As ExprStr
                For Each eXpr2 In cPolyTxt.getExprAll

                    ' Term ids 0 to 3 are used, so ids sI to sI+2 pick three consecutive terms.
                    If eXpr2.id >= sI And eXpr2.id <= sI + 2 Then
                        str &= eXpr2.str
                    End If
                Next
                newH = New PolyOper(str, probInfo).factor
                If newH.last <> "" And New ComplexFactorStr(newH.last).frontTerm.isOneorIsNegOne Then
                    If sI = 0 Then
                        newH.changeDetailLevelLastStep(1, "Factor the first three terms first.")
                        tmpStpH.endPoly = cPolyTxt.getExpr(3).str
                        Dim blah As Boolean = cPolyTxt.getExpr(3).isPerfectRoot(2)
                    ElseIf sI = 1 Then
                        newH.changeDetailLevelLastStep(1, "Factor the last three terms first.")
                        tmpStpH.startPoly = cPolyTxt.getExpr(0).str
                        Dim blah As Boolean = cPolyTxt.getExpr(0).isPerfectRoot(2)
                    End If
                End If
            Next
        End If
        Return stpH
    End Function
    ''' <summary>
    ''' Factors a six-term polynomial in two variables by matching it with (Ax+By+C)(Dx+Ey+F). Terms
    ''' must come in the order x^2, xy, x, y^2, y, constant. A and D are searched among factor pairs
    ''' of the x^2 coefficient, and B and E among those of the y^2 coefficient, so that AE+BD equals
    ''' the xy coefficient. C and F are then solved from the linear system for the x and y
    ''' coefficients. The whole StepHolder is dropped when no pair fits or the system is degenerate.
    ''' </summary>
    Public Function factorIntoTrinomial() As StepHolder
        Dim stpH As New StepHolder(Nothing), a, b, c, d1, e, f, l, m As String
        Dim anyTrue As Boolean
        If cPolyTxt.numberOfTerms = 6 Then
            If cPolyTxt.varList.Count = 2 Then
                Dim xCoeff As String = cPolyTxt.getVar(0), yCoeff As String = cPolyTxt.getVar(1)
                a = "(A" & xCoeff & "+B" & yCoeff & "+C)(D" & xCoeff & "+E" & yCoeff & "+F)=(AD)" & xCoeff & "^2^+(AE+BD)" & xCoeff & yCoeff & "+(AF+CD)" & xCoeff & "+(BE)" & yCoeff & "^2^+(BF+CE)" & yCoeff & "+(CF)"
                b = "The polynomial #" & cPolyTxt.str & "# can be factored into two trinomials of this form."
                ' Each term's id selects the coefficient expression it must equal, in the order of
                ' the expanded formula.
                For Each t1 As ExprStr In cPolyTxt.getExprAll
                    If t1.id = 0 Then
                        a &= "<N>AD="
                    ElseIf t1.id = 1 Then
                        a &= ",AE+BD="
                    ElseIf t1.id = 2 Then
                        a &= ",AF+CD="
                    ElseIf t1.id = 3 Then
                        a &= ",BE="
                    ElseIf t1.id = 4 Then
                        a &= ",BF+CE="
                    ElseIf t1.id = 5 Then
                        a &= ",CF="
                    End If
                    a &= t1.valueStr
                Next
                ' Every comma becomes a "<n><N>" pair, so each coefficient equation is closed and
                ' a new one opened.
                a = a.Replace(",", "<n><N>")
                a &= "<n>"
                stpH.add(a, b, 1, "", "", False, False, False)

                Dim collA As ArrayList = twoFactors(cPolyTxt.getExpr(0).valueStr)
                Dim collD As ArrayList = twoFactors(cPolyTxt.getExpr(3).valueStr)
                Dim bVal As String = cPolyTxt.getExpr(1).valueStr

                For Each f1 As String In collA
                    c = f1.Split(","c)(0)
                    d1 = f1.Split(","c)(1)
                    For Each f2 As String In collD
                        e = f2.Split(","c)(0)
                        f = f2.Split(","c)(1)
                        ' For AD=2, BE=3 and AE+BD=7: A=2,D=1 with B=3,E=1 gives 5, while B=1,E=3
                        ' gives 7 and stops both loops. c, d1, e and f keep that matching pair.
                        If CDbl(bVal) = (CDbl(c) * CDbl(f) + CDbl(e) * CDbl(d1)) Then
                            anyTrue = True
                            Exit For
                        End If
                    Next
                    If anyTrue Then Exit For
                Next

                If Not anyTrue Then
                    Return New StepHolder(Nothing)
                End If

                a = "A=" & c & "<N>D=" & d1 & "<n><N>B=" & e & "<n><N>E=" & f & "<n>"
                b = "Find values of #A,D,B,E# such that #A*D=" & cPolyTxt.getExpr(0).valueStr & "#, #B*E=" & cPolyTxt.getExpr(3).valueStr & "# and #AE+BD=" & cPolyTxt.getExpr(1).valueStr & "#."
                stpH.add(a, b, 2, "", "", False, False, False)

                a = "AF+CD=" & cPolyTxt.getExpr(2).valueStr & "<N>BF+CE=" & cPolyTxt.getExpr(4).valueStr & "<n>"
                stpH.add(a, "Solve the system of equations to find the remaining unknown coefficients.", 2, "", "", False, False, False)

                ' Letters are swapped for known values, so with A=2,D=1,B=1,E=3 the system
                ' "AF+CD=...,BF+CE=..." becomes "2*F+C*1=..." and "1*F+C*3=...".
                a = a.Replace("A", c & "*").Replace("D", "*" & d1).Replace("B", e & "*").Replace("E", "*" & f)
                stpH.add(a, "Replace the values of the known coefficients in the system of equations.", 2, "", "", False, False, False)

                Dim esO As New EquationSystemOper(a, probInfo)

                Dim stpH2 As StepHolder = esO.solveSubstitution()

                ' A system that is always true or has no solution gives no unique C and F, so no
                ' steps are returned.
                If stpH2.alwaysTrue Or stpH2.noSolution Then
                    stpH = New StepHolder(Nothing)
                    Return stpH
                End If
                stpH2.changeDetailLevel(3, False)
                stpH2.changeDetailLevelLastStep(1, "Solve the system of equations.")
                stpH.merge(stpH2)

                Dim eS As EquationSystemStr = New EquationSystemStr(stpH2.last)

                ' The solved values are read from equations whose left side is exactly "+F" or
                ' "+C".
                For Each eq As EquationStr In eS.getAllEq
                    If eq.leftSide.str = "+F" Then
                        l = eq.rightSide.str
                    ElseIf eq.leftSide.str = "+C" Then
                        m = eq.rightSide.str
                    End If
                Next

                a = "(A" & xCoeff & "+B" & yCoeff & "+C)(D" & xCoeff & "+E" & yCoeff & "+F)"
                a = a.Replace("A", c)
                a = a.Replace("B", e)
                a = a.Replace("C", m)
                a = a.Replace("D", d1)
                a = a.Replace("E", f)
                a = a.Replace("F", l)

                ' Negative values substituted after "+" give "+-", which is reduced to a single
                ' "-".
                a = a.Replace("+-", "-").Replace("-+", "-")

                ' Coefficients of 1 in front of a variable are dropped after a sign or an opening
                ' parenthesis.
                a = a.Replace("+1" & xCoeff, "+" & xCoeff)
                a = a.Replace("-1" & xCoeff, "-" & xCoeff)
                a = a.Replace("+1" & yCoeff, "+" & yCoeff)
                a = a.Replace("-1" & yCoeff, "-" & yCoeff)

                a = a.Replace("(1" & xCoeff, "(" & xCoeff)
                a = a.Replace("(1" & yCoeff, "(" & yCoeff)

                stpH.add(a, "Replace the values for the coefficients in the formula #(A" & xCoeff & "+B" & yCoeff & "+C)(D" & xCoeff & "+E" & yCoeff & "+F)#.", 2, "", "", False, False, False)
                stpH.problemComplete = True

            End If
        End If
        Return stpH
    End Function
    ''' <summary>
    ''' Uses the rational roots search when the polynomial has one variable, degree above 2, and
    ''' that variable in more than one term. A result whose last step contains "No " is discarded.
    ''' Otherwise its steps are folded to level 3 apart from the last, which is merged in, and
    ''' cPolyTxt becomes the factored result.
    ''' </summary>
    Public Function factorRRT() As StepHolder
        Dim stpH As New StepHolder(Nothing)

        If CDbl(cPolyTxt.order(cPolyTxt.getVar(0))) > 2 And cPolyTxt.varListNoConstants.Count = 1 Then
            If cPolyTxt.hasVariableInMultipleTerms(cPolyTxt.getVar(0)) Then
                Dim tmpH As StepHolder = New SimplePolyOper(cPolyTxt.str, probInfo, False, False, False, False, False, False, False, False, False, False, False, False).finaRealRootsRRT(True)
                If tmpH.last.IndexOf("No ") < 0 Then
                    tmpH.changeDetailLevel(3, False)
                    tmpH.changeDetailLevelLastStep(2, "Factor the polynomial using the rational roots theorem.")
                    tmpH.changeDetailLevelLastStep(1, "Factor the polynomial using the rational roots theorem.")
                    stpH.merge(tmpH)
                    cPolyTxt = New PolyStr(stpH.last)
                End If
            End If
        End If

        Return stpH
    End Function
    ''' <summary>
    ''' Returns a StepHolder with no steps.
    ''' </summary>
    Public Function factorGCFforVar() As StepHolder
        Dim stpH As New StepHolder(Nothing)


        Return stpH
    End Function
    ''' <summary>
    ''' Looks for a perfect square trinomial hidden in three to five terms with two variables, both
    ''' of order 2, such as x^2+2x+1-y^2. Terms with the first variable and those with the second
    ''' are collected separately, and a term with neither becomes the constant. A group with exactly
    ''' one term is left alone while the other group plus the constant is tried as a square.
    ''' </summary>
    Public Function factorIntoDiffOfSquares() As StepHolder
        Dim stpH As New StepHolder(Nothing)
        If cPolyTxt.numberOfTerms >= 3 And cPolyTxt.numberOfTerms <= 5 Then
            If cPolyTxt.varList.Count = 2 Then
                Dim var1 As String = "", var2 As String = "", v As String
                Dim varInOneTerm As Boolean
                For Each v In cPolyTxt.varList

                    ' Any variable whose order is not 2 stops the method.
                    If Not CDbl(cPolyTxt.order(v)) = 2 Then
                        varInOneTerm = True
                    ElseIf var1 = "" Then
                        var1 = v
                    Else
                        var2 = v
                    End If
                Next
                If varInOneTerm = False Then
                    Dim str1 As String = "", str2 As String = "", c3 As String = ""
                    Dim v1 As Integer = 0, v2 As Integer = 0
                    Dim e1 As ExprStr
                    For Each e1 In cPolyTxt.getExprAll
                        If e1.hasVariable(var1) Then
                            str1 &= e1.str
                            v1 += 1
                        ElseIf e1.hasVariable(var2) Then
                            str2 &= e1.str
                            v2 += 1
                        Else
                            ' Only the last term without either variable is kept as the constant.
                            c3 = e1.str
                        End If
                    Next
                    ' In x^2+2x+1-y^2, with x first, the y group has one term, so "x^2+2x+1" is
                    ' tried against "-y^2".
                    If Not v2 = 2 And Not v2 = 0 Then
                        stpH.merge(tryIntoFact(str1 & c3, str2))
                    End If
                    If Not v1 = 2 And Not v1 = 0 Then
                        stpH.merge(tryIntoFact(str2 & c3, str1))
                    End If
                End If
            End If
        End If
        Return stpH
    End Function

    ''' <summary>
    ''' Factors g1; if it becomes one squared factor, its steps are merged with g2 kept as the end
    ''' polynomial. The base is then replaced by u and the whole expression factored again, so
    ''' (x+1)^2-y^2 becomes u^2-y^2, factors into two factors, and u is put back as x+1. Those steps
    ''' are added with start and end cleared. Otherwise only the square steps remain.
    ''' </summary>
    Private Function tryIntoFact(ByVal g1 As String, ByVal g2 As String) As StepHolder
        Dim stpH As New StepHolder(Nothing)

        Dim sH As StepHolder = New PolyOper(g1, probInfo).factor
        If sH.last <> "" Then
            Dim cfs As ComplexFactorStr = New ComplexFactorStr(sH.last)

            'see if initial polynomial factors into a perfect square.
            'if it does, factor that perfect square and return it to be added in
            'to the square stuff in the original.
            If cfs.factorCount = 1 And cfs.getFactor(0).power.isSquared Then
                stpH.endPoly = g2 'set groups together
                stpH.merge(sH)
                ' Every occurrence of the base text in the merged last step, which includes g2,
                ' becomes u.
                Dim tPolyStr As String = stpH.last.Replace(cfs.getFactor(0).insideParen.str, "u")
                Dim sH2 As StepHolder = New PolyOper(tPolyStr, probInfo).factor
                If sH2.last <> "" Then
                    Dim comFact As ComplexFactorStr = New ComplexFactorStr(sH2.last)
                    ' Only a split into exactly two factors is accepted.
                    If comFact.factorCount = 2 Then
                        sH2.replaceVarWithValue("u", cfs.getFactor(0).insideParen.str, "")
                        stpH.endPoly = ""
                        stpH.startPoly = ""
                        stpH.merge(sH2)
                    End If
                End If
            End If


        End If
        Return stpH
    End Function

    ''' <summary>
    ''' Lists ordered pairs "p,q" of integers whose product is v, as strings. For 6 the list is 6,1
    ''' 1,6 -6,-1 -1,-6 3,2 -3,-2 2,3 -2,-3. For a negative value each pair has one negative member,
    ''' and each divisor adds four pairs, so for -6 pairs such as 3,-2 appear twice. The StepHolder
    ''' declared here is not returned.
    ''' </summary>
    Private Function twoFactors(ByVal v As String) As ArrayList
        Dim stpH As New StepHolder(Nothing), bl As Boolean, coll As New ArrayList, f As String

        If New ExprStr(v).isNegative Then
            f = CStr(Math.Abs(CDbl(v)))
            bl = True
        Else
            f = v
        End If
        ' A leading "+" is removed so the string can be converted to a number and joined into the
        ' pairs.
        f = f.Replace("+", "")

        If bl Then
            coll.Add(f & ",-1")
            coll.Add("-1," & f)
            coll.Add("-" & f & ",1")
            coll.Add("1,-" & f)
        Else
            coll.Add(f & ",1")
            coll.Add("1," & f)
            coll.Add("-" & f & ",-1")
            coll.Add("-1,-" & f)
        End If

        ' Trial divisors run up to the value itself, but the value is skipped because its pairs
        ' with 1 are already listed; for 0 or 1 the loop does not run.
        For f3 As Integer = 2 To CInt(f)
            If CDbl(f) / f3 = CInt(CDbl(f) / f3) And CDbl(f) <> f3 Then
                If bl Then
                    coll.Add(CStr(CDbl(f) / f3) & ",-" & f3)
                    coll.Add("-" & CStr(CDbl(f) / f3) & "," & f3)
                    coll.Add("-" & f3 & "," & CStr(CDbl(f) / f3))
                    coll.Add(f3 & ",-" & CStr(CDbl(f) / f3))

                Else
                    coll.Add(CStr(CDbl(f) / f3) & "," & f3)
                    coll.Add("-" & CStr(CDbl(f) / f3) & ",-" & f3)
                End If
            End If
        Next

        Return coll
    End Function

End Class
