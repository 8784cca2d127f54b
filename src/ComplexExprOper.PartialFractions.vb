Partial Public Class ComplexExprOper
    Inherits ComplexRootPolyOper
    Implements IOperations


    'Factor and expression with a polynomial numerator and denominator
    Public Function partialFractions() As StepHolder
        Dim XVar As String
        Dim eq As EquationStr
        Dim cE As ComplexExprStr
        Dim sh As New StepHolder(Nothing)
        Dim colVar As Integer
        Dim partialFrac, partialFracStr, partialDis As String
        Dim startPoly, endPoly, partialFracStart, partialFracEnd, userMessage As String
        Dim leftSideLast As String
        Dim eSystem As EquationSystemStr
        Dim peSystem As EquationSystemOper
        Dim eSystemS As String
        Dim varSolution As StepHolder
        Dim partialFracSolved As ComplexPolyStr
        Dim expe As Integer
        Dim zInd As Integer
        Dim eqZero As String
        Dim orderStr As String
        Dim cFactor As FactorStr
        Dim i As Integer
        Dim factorOrder As Single
        Dim varListCFactVar As String
        Dim j As Integer
        Dim highestDenOrder As Integer
        Dim k As Integer

        sh.merge(factor)


        ' After factoring, a result with more than one term or one containing a root is returned
        ' with only the factoring steps.
        If (New PolyStr(sh.last)).numberOfTerms > 1 Or cExprTxt.hasRoot Then
            'Does not yet worked.  Exit to avoid errors.
            Return sh
        End If

        'Make sure that this expression is a single fraction
        If cExprTxt.isFraction Then
            'Get the variable that oreders the polynomial
            If (cExprTxt.varListNoConstants).Count = 1 Then
                ' XVar is set only when there is exactly one non-constant variable, and it orders
                ' every later step.
                XVar = cExprTxt.getVar(0)
            End If

            '*************************************************
            'Do Polynomal Division if the order of the numerator is larger than the order of the denominator
            If cExprTxt.numerator(XVar) > _
                                    cExprTxt.denominator(XVar) Then
                'Divide the polynomials
                sh.merge(polyDiv())

                If sh.last <> "" Then
                    'Check to see if there is a whole number (no variable containing term) in the result
                    '(Assume that the whole number is the last term in the result 
                    '(i.e. only need to check the last term)
                    Dim ePoly1 As New PolyStr(sh.last)

                    ' A division result with a single term falls through. The fractions are then
                    ' built from cExprTxt as it stood before the division.
                    If ePoly1.numberOfTerms > 1 Then
                        Dim exprCheck As ExprStr
                        Dim wholePart As String

                        For Each exprCheck In ePoly1.getExprAll
                            ' The term whose id is numberOfTerms - 1 is taken as the remainder
                            ' fraction. This relies on ids being zero-based and in order, and
                            ' every other term goes into wholePart.
                            If exprCheck.id = ePoly1.numberOfTerms - 1 Then
                                'Add remaining part to Expression remaining to be factored
                                eqZero = exprCheck.str
                            Else
                                'Add whole number part to the whole number part
                                wholePart &= exprCheck.str
                            End If
                        Next

                        'Take the remainder and factor it
                        sh.merge(New ComplexExprOper(eqZero, probInfo, False, False, False, False, False, False, False, False, False, False, False).partialFractions)

                        'Put the remainder results back from sh
                        sh.add(wholePart & sh.last, _
                                "Combine the result of the division with the partial fraction expansion to find the final result.", 2, "", "", False, False, False)
                        Return sh
                    End If
                End If
            Else
                'make sure that the numerator and denominator have no common factors
                sh.merge(factorNumDen)
                If sh.last <> "" Then
                    ' cExprTxt is rebuilt so that the denominator used below is the one left after
                    ' common factors were removed.
                    cExprTxt = New ComplexExprStr(sh.last)
                End If
            End If

            '*************************************************
            colVar = 0 'Reset the variable to A
            'The numerator needs special treatment if
            'the denominator has a the form "(x+w)^n"
            If Not cExprTxt.denominator.frontTerm.isOne Then
                Dim denVar As TermStr
                Dim denVarStr As String
                Dim denVarPower As Integer

                'Control the denominator first
                'Get the value of the front of the denominator
                'Ignore controlling the numerator.
                denVar = cExprTxt.denominator.frontTerm
                ' Only the first variable of the front term is used, and CChar passes just its
                ' first character to getPower.
                denVarStr = denVar.getVar(0)
                denVarPower = CInt(denVar.getPower(CChar(denVarStr), 1).str)
                While denVarPower >= 1

                    'Get the variable representing a constant to solve for
                    partialFrac = Chr(65 + colVar)

                    'Increase index to next partial fraction variable
                    colVar += 1

                    'setup the string denominator variable and power to compare with
                    eqZero &= "+" & partialFrac & "/" & denVarStr & "^+" & CStr(denVarPower) & "^"

                    denVarPower -= 1
                End While
            End If

            For Each cFactor In cExprTxt.denominator.getFactors
                ' A factor raised to power p gives p fractions, one for each power from p down to
                ' 1. For (x+1)^2 that is "+(+A)/(x+1)^+2^" and then "+(+B)/(x+1)".
                For i = CInt(cFactor.power.str) To 1 Step -1
                    'Set to linear or quadratic.
                    'Flag if used.  Used to indicate if 2 variables are used instead of an unknown constant
                    Dim linearOrQuad As Boolean = False

                    eqZero &= "+("

                    'Get the order of the factor
                    factorOrder = CSng(cFactor.insideParen.order(XVar))

                    ' highestDenOrder keeps the largest order - 1 seen so far across all factors.
                    ' The message below reports the order of this factor.
                    If factorOrder - 1 > highestDenOrder Then
                        highestDenOrder = CInt(factorOrder - 1)
                    End If

                    ' The numerator gets factorOrder unknowns, with powers of XVar falling from
                    ' factorOrder - 1 to 0. A quadratic factor (x^2+1) gives "+(+Ax+B)/(x^2+1)"
                    ' and a linear one gives "+(+A)/(x+1)".
                    For j = CInt(factorOrder) To 1 Step -1
                        partialFrac = Chr(65 + colVar)

                        'verify that the letter E (euler's constant) is skipped
                        If partialFrac = "E" Then
                            colVar += 1
                            partialFrac = Chr(65 + colVar)
                        End If

                        If j - 1 = 0 Then
                            'add just the constant, when the variable is (x+n)^1
                            eqZero &= "+" & partialFrac
                        ElseIf j - 1 = 1 Then
                            linearOrQuad = True

                            'add the variable (x) and the constant when (x+n) is squared
                            eqZero &= "+" & partialFrac & XVar
                        Else
                            linearOrQuad = True

                            'add the constant, add variable and a power term if exponent is greater than two
                            eqZero &= "+" & partialFrac & XVar & "^+" & CStr(j - 1) & "^"
                        End If

                        'Increase index to next partial fraction variable
                        colVar += 1
                    Next

                    If i <> 1 Then
                        eqZero &= ")/" & cFactor.factorStr & "^+" & CStr(i) & "^"
                    Else
                        eqZero &= ")/" & cFactor.factorStr
                    End If



                    ' linearOrQuad is set only when factorOrder is at least 2. So factorOrder
                    ' is at least 2 here and orderStr is always assigned.
                    If linearOrQuad = True Then
                        If CInt(factorOrder) = 2 Then
                            orderStr = "2nd"
                        ElseIf CInt(factorOrder) = 3 Then
                            orderStr = "3rd"
                        ElseIf CInt(factorOrder) > 3 Then
                            orderStr = CStr(CInt(factorOrder)) & "th"
                        End If

                        userMessage = _
                            "For each factor in the denominator, create a new fraction using the factor as the denominator, and an unknown value as the numerator.  " & _
                            "Since the factor is " & orderStr & " order, #" & CStr(CInt(factorOrder)) & "# terms are required in the numerator.  The number of terms required " & _
                            "in the numerator is always equal to the order of the factor in the denominator."
                    Else
                        userMessage = "For each factor in the denominator, create a new fraction using the factor as the denominator, and an unknown value as the numerator." & _
                            "  Since the factor in the denominator is linear, put a single variable in its place (#" & partialFrac & "#)."
                    End If
                    sh.add(eqZero, userMessage, 1, "", "", False, False, False)
                Next
            Next

            ' Keep the template with the letter unknowns. eqZero is parsed into fractions next,
            ' and the same string is reused for substitution after the system is solved.
            partialFracStr = eqZero
            Dim eqZeroPoly As New ComplexPolyStr(eqZero)

            'Create the equation using the original expression as the numerator
            'and the denominator as the denominator
            If cExprTxt.denominator.frontTerm.isOne Then
                ' Both sides are multiplied by the original denominator. Parentheses are added
                ' only when the denominator's front term is not one, so a product such as x(x+1)
                ' is grouped.
                partialDis = cExprTxt.numerator.str & cExprTxt.denominator.str & _
                                "/" & cExprTxt.denominator.str & "="
            Else
                partialDis = cExprTxt.numerator.str & "(" & _
                                cExprTxt.denominator.str & _
                                ")/" & cExprTxt.denominator.str & "="
            End If

            Dim denStr As String
            denStr = cExprTxt.denominator.str

            'Multiply the entire equation by the denominator of the origional expression
            For Each cE In eqZeroPoly.getExprAll
                If cExprTxt.denominator.frontTerm.isOne Then
                    partialDis &= cE.numerator.str & denStr & "/" & cE.denominator.str
                Else
                    partialDis &= cE.numerator.str & "(" & denStr & ")/" & cE.denominator.str
                End If
            Next
            sh.add(partialDis, "Multiply each fraction in the equation by the denominator of the original expression.  " & _
                            "In this case, the denominator is #" & cExprTxt.denominator.str & "#.", 2, "", "", False, False, False)
            'We now have an individual expression.  Reduce each side.
            eq = New EquationStr(partialDis)
            Dim sH1 As StepHolder
            For Each cE In eq.leftSide.getExprAll
                ' Each term is simplified on its own. saveCrossoutStep shows the cancellations,
                ' and last gives the reduced term.
                sH1 = (New ComplexExprOper(cE.str, probInfo, False, False, False, False, False, False, False, False, False, False, False)).simplify
                startPoly &= sH1.saveCrossoutStep
                endPoly &= sH1.last
            Next
            startPoly &= "="
            endPoly &= "="

            For Each cE In eq.rightSide.getExprAll
                sH1 = (New ComplexExprOper(cE.str, probInfo, False, False, False, False, False, False, False, False, False, False, False)).simplify
                startPoly &= sH1.saveCrossoutStep
                endPoly &= sH1.last
            Next
            sh.add(startPoly, "Cancel all common factors from each expression.", 2, "", "", False, False, False)
            sh.add(endPoly, "Reduce each expression by removing all common factors.", 2, "", "", False, False, False)

            'Reset the varable eq to the form "expression = expression"
            eq = New EquationStr(endPoly)

            'Simplify the equations before splitting equations and factoring out each variable
            varSolution = (New PolyOper(eq.leftSide.str, probInfo)).simplify
            Dim rightSideVar As StepHolder
            rightSideVar = (New PolyOper(eq.rightSide.str, probInfo)).simplify

            'Get an equation from the last step of the right side (after simplification)
            Dim eqRightSideLast As New EquationStr(rightSideVar.last)

            If eqRightSideLast.rightSide.isComplex Then
            End If

            varSolution.changeDetailLevel(3, False)
            varSolution.changeDetailLevelLastStep(2, False)

            ' The loop covers letters A through Chr(65 + colVar), one past the last letter handed
            ' out.
            For zInd = 0 To colVar
                partialFrac = Chr(65 + zInd)

                'Replace A*x with x*A (easier to distribute)
                varSolution.replaceVarWithValue(XVar & partialFrac, partialFrac & XVar, "")

                'Distribute the variables out over anything multiplied to it
                For expe = 2 To 10
                    varSolution.replaceVarWithValue(XVar & "^+" & CStr(expe) & "^" & partialFrac, _
                        partialFrac & XVar & "^+" & CStr(expe) & "^", "")
                Next
            Next

            'Do the same thing with the right side
            For zInd = 0 To colVar
                partialFrac = Chr(65 + zInd)

                'Replace A*x with x*A (easier to distribute)
                rightSideVar.replaceVarWithValue(XVar & partialFrac, partialFrac & XVar, "")

                'Distribute the variables out over anything multiplied to it
                For expe = 2 To 10
                    rightSideVar.replaceVarWithValue(XVar & "^+" & CStr(expe) & "^" & partialFrac, _
                        partialFrac & XVar & "^+" & CStr(expe) & "^", "")
                Next
            Next

            'The last step of the left side contains the expression equaling the original partial fraction
            If varSolution.last <> "" Then
                leftSideLast = varSolution.last
            Else
                leftSideLast = eq.leftSide.str
            End If

            If rightSideVar.last <> "" Then
                partialFracEnd = rightSideVar.last
            Else
                partialFracEnd = eq.rightSide.str
            End If

            rightSideVar.changeDetailLevel(3, False)
            rightSideVar.changeDetailLevelLastStep(2, False)
            ' While the left side merges, endPoly appends "=right side" to each step. For the
            ' right side, startPoly puts "left side=" in front, so every recorded step shows the
            ' whole equation. Both are cleared afterwards so later steps are not wrapped.
            sh.endPoly = "=" & eq.rightSide.str
            sh.merge(varSolution)
            sh.startPoly = leftSideLast & "="
            sh.endPoly = ""

            sh.merge(rightSideVar)
            sh.changeDetailLevelLastStep(2, "Multiply out each of the expressions on the right-hand side of the equation.")

            If sh.last <> "" Then
                eq = New EquationStr(sh.last)
            End If
            sh.startPoly = ""

            'create an equation for each power of the variable
            For expe = colVar - 1 To 0 Step -1

                'put left and right hand side together
                partialFracStart = ""

                k += 1

                'setup the left side of the equation for 
                For Each cE In eq.leftSide.getExprAll
                    Dim sHExpr As New ExprStr(cE.str)

                    'Move all constants to the right and variables to the left to get eqX
                    If CSng(sHExpr.numerator.getPower(CChar(XVar), 1).str) = expe Then
                        ' Assignment, not append: if several left-side terms share this power,
                        ' only the last one is kept. The right side below appends every matching
                        ' term.
                        partialFracStart = cE.getExprExceptVar(XVar).addplus
                    End If
                Next

                'Now, do the right side
                If partialFracStart = "" Then
                    ' With no left-side term for this power, the equation reads "+0=..." so the
                    ' right-side coefficients are set to zero.
                    partialFracStart = "+0"
                End If

                partialFracStart &= "="

                'setup the right side of the equation
                For Each cE In eq.rightSide.getExprAll
                    Dim sHExpr As New ExprStr(cE.str)

                    'Move all constants to the right and variables to the left to get eqX
                    If CSng(sHExpr.numerator.getPower(CChar(XVar), 1).str) = expe Then
                        partialFracStart &= cE.getExprExceptVar(XVar).addplus
                    End If
                Next

                'create a userMessage (clarification why the expression is formed) before adding it

                If expe = 0 Then
                    varListCFactVar = ""
                    userMessage = "Create an equation for the partial fraction variables by " & _
                         "equating the coefficients of the terms not containing #" & XVar & "#."
                Else
                    If expe = 1 Then
                        varListCFactVar = XVar
                    Else
                        varListCFactVar = XVar & "&^" & CStr(expe) & "^"
                    End If

                    userMessage = "Create an equation for the partial fraction variables by equating the coefficients " & _
                        "of #" & varListCFactVar & "# from each side of the equation."
                End If

                userMessage &= "  For the equation to be equal, the equivalent coefficients on each side of the equation must be equal."

                ' If no right-side term had this power, the string still ends with "=". That
                ' equation is left out of both the steps and the system.
                If Not partialFracStart.EndsWith("=") Then
                    'If there is a constant or only 1 linear variable, then add it
                    sh.add(partialFracStart, userMessage, 1, "", "", False, False, False)

                    'Add the partial fraction start the the string to solve as 
                    'a system of equations
                    If eSystemS = "" Then
                        ' Equations are joined as "eq1<N>eq2<n><N>eq3<n>". The first has no
                        ' markers, and each later one is wrapped in <N> ... <n> for
                        ' EquationSystemOper.
                        eSystemS &= partialFracStart
                    Else
                        eSystemS &= "<N>" & partialFracStart & "<n>"
                    End If

                End If
            Next


            sh.add(eSystemS, "Setup the system of equations to find the coefficients of the partial fractions.", 1, "", "", False, False, False)

            peSystem = New EquationSystemOper(eSystemS, probInfo)

            ' An empty system returns a new empty StepHolder, so none of the steps recorded above
            ' reach the caller. The system step at the earlier add is dropped with them.
            If eSystemS = "" Then
                Return New StepHolder(Nothing)
            End If

            varSolution = peSystem.solveSubstitution
            varSolution.changeToHighSetMedLow("Solve the system of equations.")
            sh.merge(varSolution)

            ' Each solved equation has the form "A=value". Its left side, without the front
            ' operator, names the letter to substitute into the template saved in partialFracStr.
            eSystem = New EquationSystemStr(varSolution.last)

            'Substitute the calculated coefficients into the partial fraction equation
            Dim partialFracSolvedPre As StepHolder
            partialFracSolved = New ComplexPolyStr(partialFracStr)

            For Each eq In eSystem.getAllEq
                partialFracSolved = New ComplexPolyStr(partialFracSolved.evaluate(eq.leftSide.removeFrontOper, eq.rightSide.str, False))
            Next

            partialFracSolvedPre = (New ComplexPolyOper(partialFracSolved.str, probInfo, False, False, False, False, False, False, False, False, False, False, False)).simplifyExpressions(False, False)

            'The last step should contain the entire expression with the found values of the partial fraction variables
            'The last step is obtained by using substitution of the found variables in the partial fraction method

            'remove the zeros from the final answer
            partialFrac = ""

            ' Terms that simplify to zero, such as coefficients found to be 0, are dropped. The
            ' step is added even when nothing was removed.
            For Each cE In (New ComplexPolyStr(partialFracSolvedPre.last)).getExprAll
                If Not cE.isZero Then
                    partialFrac &= cE.str
                End If
            Next
            partialFracSolvedPre.add(partialFrac, "Remove the zero from the expression.", 3, "", "", False, False, False)

            sh.add(partialFracStr, "The original partial fraction expression contains the variables from " & _
                    "the system of equations.", 2, "", "", False, False, False)

            partialFracSolvedPre.changeDetailLevel(3, False)
            partialFracSolvedPre.changeDetailLevelLastStep(1, "Replace each of the partial fraction coefficients with the actual values.")
            sh.merge(partialFracSolvedPre)

        End If

        Return sh
    End Function


    Public Function multiplyOutNumer() As StepHolder
        Dim maxLoop As Integer
        ' Repeats multiplyOutNumerOnce, passing its result to sH.merge, as long as merge returns
        ' True. It stops once the numerator has fewer than two factors and the first has power
        ' one.
        Dim sH As New StepHolder(Nothing)
        Dim haltError As ArrayList

        'Check if there are factors in the numerator
        If cExprTxt.numerator.factorCount > 0 And cExprTxt.isFraction Then
            'Only work to remove multiplied factors if there are
            'several factors or a factor raised to a power
            'or an imaginary front term, as 3i(1-i)
            If cExprTxt.numerator.factorCount >= 2 Or cExprTxt.numerator.getFactor(0).power.isNotOne Or cExprTxt.numerator.frontTerm.hasImag Then

                'Remove all the multiplied factors in the numerator
                'but not the denominator
                Do
                    ' Each pass rebuilds cExprTxt from the last step so the exit test and the next
                    ' pass work on the current numerator.
                    If sH.last <> "" Then
                        cExprTxt = New ComplexExprStr(sH.last)
                    End If

                    If cExprTxt.numerator.factorCount < 2 And _
                                Not cExprTxt.numerator.getFactor(0).power.isNotOne And Not (cExprTxt.numerator.frontTerm.hasImag And cExprTxt.numerator.factorCount = 1) Then
                        Exit Do
                    End If

                    maxLoop += 1
                    If maxLoop > 10 Then
                        'Stop an endless loop
                        haltError.Add(0)
                    End If

                Loop While sH.merge(multiplyOutNumerOnce)
            End If
        End If

        Return sH
    End Function


    Public Function multiplyOutNumerOnce() As StepHolder
        'Create and clean the step holder
        Dim sH As New StepHolder(Nothing)
        Dim startPoly, endPoly As String

        'Check if the numerator has multiplied factors
        If cExprTxt.numerator.factorCount >= 2 Then
            'If there is a factor, distribute
            If Not cExprTxt.numerator.hasRootFactor Then
                If cExprTxt.numerator.hasRoot Or cExprTxt.hasImag Then
                    startPoly = "("
                    endPoly = ")" & _
                                cExprTxt.numerator.getRemainingFactors(2) & _
                                "/" & cExprTxt.denominator.str

                    Dim cpo As New PolyOper(cExprTxt.numerator.getFactor(0).str & cExprTxt.numerator.getFactor(1).str, _
                                 probInfo, _noMultiply, _forceToSingle, False, False, False, False, False, False, True, False, False, False, False)
                    sH.startPoly = startPoly
                    sH.endPoly = endPoly
                    sH.merge(cpo.simplify)
                End If
            End If
        Else
            ' With fewer than two factors, the whole numerator is simplified and wrapped as
            ' "(...)/denominator".
            Dim cpo As New PolyOper(cExprTxt.numerator.str, probInfo, _noMultiply, _forceToSingle, False, False, False, False, False, False, True, False, False, False, False)
            sH.startPoly = "("
            sH.endPoly = ")/" & cExprTxt.denominator.str
            sH.merge(cpo.simplify)
        End If
        Return sH
    End Function


    Public Function multiplyOutExpr(Optional ByVal numOnly As Boolean = False, Optional ByVal denOnly As Boolean = False) As StepHolder

        'Create the step holder
        Dim sh As New StepHolder(Nothing)

        If cExprTxt.isFraction Then
            'Check if we are factoring out the numerator
            If Not denOnly Then


                sh.merge(removeMultiFraction)

                'Its not certain, but it can be firstm cExprTxt setup the strings before removing the fraction
                sh.startPoly = "("
                sh.endPoly = ")/" & cExprTxt.denominator.str
                If cExprTxt.numerator.factorCount > 1 Or _
                    ((Not cExprTxt.numerator.frontTerm.isOne) And cExprTxt.numerator.factorCount >= 1) Or _
                    (cExprTxt.numerator.getFactor(0).power.isNotOne) Then

                    sh.merge((New PolyOper(cExprTxt.numerator.str, probInfo)).simplify)

                    'Get the new numerator string after simplification
                    If sh.last <> "" Then
                        ' The numerator is refreshed here so that the denominator wrapping below
                        ' uses the simplified numerator.
                        cExprTxt = New ComplexExprStr(sh.last)
                    End If
                End If
            End If

            If Not numOnly Then
                'Check if we are factoring out the denominator
                sh.startPoly = cExprTxt.numerator.str & "/("
                sh.endPoly = ")"
                If cExprTxt.denominator.factorCount > 1 Or _
                    (Not cExprTxt.denominator.frontTerm.isOne And _
                        cExprTxt.denominator.factorCount >= 1) Then

                    sh.merge((New PolyOper(cExprTxt.denominator.str, probInfo)).simplify)

                End If
            End If
        End If

        If sh.last <> "" Then
            cExprTxt = New ComplexExprStr(sh.last)
        End If

        'Return the result
        Return sh
    End Function


    Private Function factorNumDen() As StepHolder
        Dim sh As New StepHolder(Nothing)
        Dim shB As StepHolder
        Dim cop As ComplexFactorOper

        If cExprTxt.isFraction Then
            ' endPoly carries "/denominator" so each numerator factoring step is shown as the full
            ' fraction.
            sh.endPoly = "/" & cExprTxt.denominator.str
        End If

        shB = New StepHolder(Nothing)
        If cExprTxt.numerator.factorCount > 0 Then

            'Create a factor operation set up to factor out only that factor
            cop = New ComplexFactorOper(cExprTxt.numerator.str, probInfo, cExprTxt.isFraction, False)

            'Factor the numerator
            shB = cop.factor

            If shB.last = "" Then
                'no step added
            ElseIf shB.last.Chars(0) = "-" Or shB.last.Chars(0) = "+" Then
                ' When the factored numerator already starts with a sign, a "*" or "{" operator is
                ' kept in front. Any other operator is dropped because the sign takes its place.
                If cExprTxt.oper = "*" Or cExprTxt.oper = "{" Then
                    'Keep the symbol if factored out commonMultOper
                    sh.startPoly = cExprTxt.oper
                Else
                    sh.startPoly = ""
                End If
            ElseIf cExprTxt.oper = "*" Or cExprTxt.oper = "{" Then
                'nothing
            Else
                sh.startPoly = "+"
            End If

            If shB.last <> "" Then

                'shB should only be one term.  
                If shB.last.Chars(0) = "*" And sh.startPoly = "*" Then
                    sh.startPoly = ""
                End If

                sh.merge(shB)

                'Get the new expression with the factored expression
                If cExprTxt.denFrontOnly Then
                    Dim shC As StepHolder = (New ComplexExprOper(sh.last, probInfo, False, False, False, False, False, False, False, False, False, False, False)).checkMultiplyOut
                    If shC.last <> "" Then
                        sh = New StepHolder(Nothing)
                        shB = New StepHolder(Nothing)
                    End If
                End If
            End If
        End If

        If sh.last <> "" Then
            cExprTxt = New ComplexExprStr(sh.last)
        End If

        If cExprTxt.isFraction Then
            'Add the symbol to the start and
            'make sure there are no factor sbetween
            sh.startPoly = cExprTxt.oper & cExprTxt.numerator.removeFrontOper & "/"
            sh.endPoly = ""

            If cExprTxt.denominator.factorCount > 0 Then
                Dim sHZhold As StepHolder

                'Pull out the negative sign from the denominator if present
                cop = New ComplexFactorOper(cExprTxt.denominator.addplus, probInfo, cExprTxt.isFraction, False)
                sHZhold = cop.factor


                If (New ExprStr(sHZhold.last)).isNegative Then

                    sh.startPoly &= "("
                    sh.endPoly &= ")"

                    sh.merge(sHZhold)
                    sh.startPoly = ""
                    sh.endPoly = ""
                    Dim cF As New ComplexFactorStr(sHZhold.last)
                    Dim newNumerator As String

                    'Get the opposite oper for the factored denominator sign
                    If cExprTxt.isNegative Then
                        newNumerator = "+"
                    Else
                        newNumerator = "-"
                    End If

                    If cExprTxt.oper <> "*" Then
                        newNumerator &= cExprTxt.numerator.removeFrontOper & _
                                  "/" & cF.removeFrontOper
                    Else
                        newNumerator = cExprTxt.oper & newNumerator & _
                                        cExprTxt.numerator.removeFrontOper & _
                                        "/" & cF.removeFrontOper
                    End If

                    Dim message As String = "Pull the #-1# that was factored from the denominator and " & _
                                              "move it to the front of the fraction."

                    sh.add(newNumerator, message, 2, "", "", False, False, False)
                Else
                    ' startPoly already holds the operator and "/", so the factored denominator's
                    ' front operator is removed to avoid a second one.
                    sHZhold.removeFrontOper()
                    sh.merge(sHZhold)
                End If

            End If
            If sh.last <> "" Then
                cExprTxt = New ComplexExprStr(sh.last)
            End If
        End If

        Return sh
    End Function

    Private Function removeDivision() As StepHolder
        Dim sh As New StepHolder(Nothing)
        Dim newExprStr As String

        'Convert the { symbols back to / (original form)
        If cExprTxt.hasDivision Then

            ' "{" is the internal marker for division, and it is turned back into "/" for display.
            newExprStr = cExprTxt.str.Replace("{", "/")
            sh.add(newExprStr, "Divide the expression.", 2, "", "", False, False, False)
        End If

        Return sh
    End Function

    Private Function checkZeroFactor() As StepHolder
        Dim Message As String
        'Create and clean the step holder
        Dim sH As New StepHolder(Nothing)

        'Verify that the denominator is not zero.
        If cExprTxt.denominator.frontTerm.isZero Then
            Message = "Division by 0"
            sH.add(Message, "The problem cannot be solved because the expression #" & cExprTxt.str & _
                        "# has a #0# in the denominator.  Division by #0# is undefined.", 1, "", "", False, False, False)

        ElseIf cExprTxt.numerator.frontTerm.isZero And Not cExprTxt.hasTrigSubVars Then
            'if the expression contains trignometry functions substituting variables, that evaluate to 0 when
            'evaluated fin radians, then it cannot work with this test
            Message = "+0"
            sH.add(Message, "Any expression with a factor of #0# in the numerator is equal to #0#.", 2, "", "", False, False, False)
        End If
        Return sH
    End Function
End Class
