' Turns an expression stored as a front term times parenthesized factors into displayed solution
' steps: factoring it, expanding exponents onto factors and bases, and evaluating limits. Each
' operation returns a StepHolder, and a partial result is spliced into the whole expression by
' setting startPoly and endPoly around it before merging. The parsed expression cFactTxt is shared
' state that most helpers rebuild from the last step after a change, so each call sees the
' previous call's result and call order matters. Work on sub-expressions goes to other operation
' classes such as PolyOper, RootExprOper and SimplePolyOper, and repeat-until-no-change loops
' drive single-change passes.
Imports ExponentialLogarithmic
Imports operations
Imports System.Collections.ArrayList
Public Class ComplexFactorOper
    Implements IOperations
    ''' <summary>
    ''' The expression being worked on, parsed as a front term followed by factors. It is reassigned
    ''' from the last step whenever a pass changes it, so every method reads the latest form rather
    ''' than the constructor text.
    ''' </summary>
    Private cFactTxt As ComplexFactorStr
    ''' <summary>
    ''' When not empty, factorInner appends "/" and this text to endPoly after its pass over the
    ''' factors.
    ''' </summary>
    Private numOrDen As String
    ''' <summary>
    ''' When True, expanded powers are wrapped in "(" and ")" so the result stays grouped,
    ''' multi-term whole-number powers are not multiplied out, and the flag is handed on to the
    ''' nested ComplexFactorOper and SimplePolyOper instances created while factoring.
    ''' </summary>
    Private _inFraction As Boolean
    ''' <summary>
    ''' Problem context passed to every delegated operation; expandFactor also reads
    ''' probInfo.pName.isCalculus to decide whether cubes and higher powers of sums are expanded.
    ''' </summary>
    Private probInfo As ProblemInfo
    Private _forceDiffOfSquares As Boolean
    ''' <summary>
    ''' Parses initStr once into cFactTxt; later passes work on and replace that parsed form, not on
    ''' initStr.
    ''' </summary>
    Sub New(ByVal initStr As String, ByVal pInfo As ProblemInfo, ByVal inFraction As Boolean, Optional ByVal forceDiffOfSquares As Boolean = False)
        cFactTxt = New ComplexFactorStr(initStr)
        _inFraction = inFraction
        probInfo = pInfo
        _forceDiffOfSquares = forceDiffOfSquares
    End Sub
    ''' <summary>
    ''' Simplification is not done factor by factor: the whole current text goes to PolyOper, so its
    ''' steps describe the full expression.
    ''' </summary>
    Function simplify() As StepHolder Implements IOperations.simplify
        Return New PolyOper(cFactTxt.str, probInfo).simplify
    End Function
    ''' <summary>
    ''' Runs simplify and copies its steps into a new holder; var is not read.
    ''' </summary>
    Function simplifyForLimit(ByVal var As String) As StepHolder Implements IOperations.simplifyForLimit
        Dim stepHolder As New StepHolder(Nothing)

        stepHolder.merge(simplify)

        Return stepHolder
    End Function
    ''' <summary>
    ''' Performs one factoring pass. When cFactTxt is already a product of factors, it walks them in
    ''' order, factoring inside each through factorInside, and returns as soon as one factor
    ''' produced steps, after rewriting how the front term combines with that result. factor() then
    ''' rebuilds cFactTxt from the last step and calls this again for further changes. An expression
    ''' that is not yet such a product is simplified as a whole and then factored as a polynomial.
    ''' </summary>
    Function factorInner() As StepHolder
        Dim tempHolder As New StepHolder(Nothing)

        ' factorByFactor collects the text of factors already passed over, so the factor being
        ' worked on is shown in place between them and the factors after it.
        Dim factorByFactor As String = ""
        'we have a factor that is requires being factored
        If cFactTxt.isFactoredOneLevel Then
            'add each step to the tempholder
            Dim prevFactor As String = cFactTxt.frontTerm.str

            ' prevFactor starts as the front term; together with factorByFactor it forms
            ' everything written to the left of the current factor. With no factors the loop is
            ' skipped and the holder comes back without steps.
            If cFactTxt.factorCount > 0 Then
                For Each factor As FactorStr In cFactTxt.getFactors
                    ' Factors with a complex power are not factored inside; their text is appended
                    ' to factorByFactor so they still appear on the left of the next candidate.
                    If Not factor.power.isComplex Then
                        ' The current factor is framed by the front term and skipped factors on
                        ' the left and the other factors on the right, with its power re-attached
                        ' in the ^...^ form, so the steps from factorInside read as steps on the
                        ' whole expression.
                        tempHolder.startPoly = prevFactor + factorByFactor
                        tempHolder.endPoly = cFactTxt.getRemainingFactors(factor)
                        If factor.power.isNotOne Then
                            tempHolder.endPoly &= "^" & factor.power.str & "^"
                        End If
                        Dim factorHolder As New StepHolder(Nothing)
                        ' factorInside returns an empty holder when nothing inside the parentheses
                        ' could be factored or simplified; that case falls to the Else below,
                        ' which keeps the factor as written and moves on.
                        factorHolder = factorInside(factor, cFactTxt.frontTerm)
                        'another carry over move the neg one
                        Dim expr As New ExprStr(factorHolder.last)
                        ' When the factored inside leads with a minus and the left side is only a
                        ' bare "+", startPoly becomes factorByFactor, which is empty here, so the
                        ' sign is not written twice.
                        If expr.oper = "-" Then
                            If tempHolder.startPoly = "+" Then
                                tempHolder.startPoly = factorByFactor
                            End If
                        End If

                        'remove any extra parentheses
                        'if theres only one factor
                        If factorHolder.stepCount > 0 Then

                            ' Redundant parentheses are removed before the result is counted, so
                            ' an extra pair around a product does not hide that it is a single
                            ' term.
                            factorHolder.merge(New ComplexPolyOper(factorHolder.last, probInfo, False, False, False, False, False, False, False, False, False, False, False).removeParen)

                            Dim terms As New PolyStr(factorHolder.last)
                            ' A single-term result is a product or quotient whose leading
                            ' coefficient may need combining with the expression's front term; a
                            ' multi-term result is spliced back in the ElseIf further down.
                            If terms.numberOfTerms = 1 Then

                                Dim newExpr As ComplexExprStr
                                ' The factor's power is kept on the result unless it is exactly
                                ' "+1", so newExpr describes the factor as it will appear in the
                                ' expression.
                                If factor.power.str <> "+1" Then
                                    newExpr = New ComplexExprStr(factorHolder.last & "^" & factor.power.str & "^")
                                Else
                                    newExpr = New ComplexExprStr(factorHolder.last)
                                End If

                                ' A plain product with no fraction whose factors are all single
                                ' terms is simply simplified; otherwise, when the numerator's or
                                ' denominator's front term is not 1, that coefficient is pulled
                                ' out and combined with the text on the left.
                                If Not newExpr.isFraction And newExpr.numerator.allSingleTermFactors Then
                                    factorHolder.merge(New PolyOper(factorHolder.last, probInfo).simplify)
                                ElseIf newExpr.numerator.frontTerm.isOne = False Or newExpr.denominator.frontTerm.isOne = False Then

                                    ' newCfact re-parses the text on the left of the current
                                    ' factor (front term and skipped factors) so its front term
                                    ' can be combined with the coefficient taken from the factored
                                    ' result.
                                    Dim newCfact As New ComplexFactorStr(prevFactor & factorByFactor)
                                    ' The factored result is first shown in parentheses after the
                                    ' front term and skipped factors, followed by its power and
                                    ' the remaining factors.
                                    tempHolder.startPoly = cFactTxt.frontTerm.str & factorByFactor & "("
                                    tempHolder.endPoly = ")" 'due to carry over issues
                                    If factor.power.isNotOne Then
                                        tempHolder.endPoly &= "^" & factor.power.str & "^"
                                    End If
                                    tempHolder.endPoly &= newCfact.getRemainingFactors(factor) & cFactTxt.getRemainingFactors(factor)

                                    Dim newTerm As String

                                    ' newTerm is the new leading coefficient. With a front term
                                    ' other than 1 it is that front term times the factored
                                    ' result's coefficient; with a front term of 1 it is just the
                                    ' factored coefficient, wrapped as "+(" coefficient ")^" power
                                    ' "^" when the factor's power is not 1.
                                    If Not newCfact.frontTerm.isOne Then
                                        ' A front term of -1 contributes no text here; its sign is
                                        ' carried by startPoly in the branches further down.
                                        If newCfact.frontTerm.isNegOne Then
                                        Else
                                            newTerm = newCfact.frontTerm.addplus
                                        End If

                                        'add the multiply
                                        If newExpr.frontExpr.initStr.replaceFrontPlus <> "" Then
                                            ' The multiply sign is placed only after an existing
                                            ' coefficient, and the factored coefficient is
                                            ' parenthesized when the factor's power is not 1 so
                                            ' that power covers it.
                                            If newTerm <> "" Then newTerm &= "*"
                                            If factor.power.isNotOne Then
                                                newTerm &= "("
                                            End If
                                            'if the front factor is negative one, do not put a 1 in front of the neg
                                            If newExpr.frontExpr.isNegOne Then
                                                newTerm &= "-1"
                                            Else
                                                newTerm &= New ExprStr(newExpr.frontExpr.cleanFrontExpr).initStr.replaceFrontPlus
                                            End If
                                            If factor.power.isNotOne Then
                                                newTerm &= ")^" & factor.power.str & "^"
                                            End If
                                        End If
                                    Else
                                        If factor.power.isNotOne Then
                                            newTerm = "+(" & newExpr.frontExpr.addplus & ")^" & factor.power.str & "^"
                                        Else
                                            newTerm = newExpr.frontExpr.addplus
                                        End If
                                    End If
                                    If newTerm <> "" Then
                                        ' A coefficient that came out as a bare fraction bar gets
                                        ' an explicit 1, so "-/3" becomes "-1/3" and parses as a
                                        ' number.
                                        newTerm = newTerm.Replace("+/", "+1/")
                                        newTerm = newTerm.Replace("-/", "-1/")
                                    End If
                                    tempHolder.merge(factorHolder)
                                    ' A coefficient that is a product or a fraction stays in
                                    ' parentheses opened by "+(" or "-(", the minus used when the
                                    ' carried front term was -1, with the remaining factors after
                                    ' the closing parenthesis.
                                    If InStr(newTerm, "*") > 0 Or New ExprStr(newTerm).isFraction Then
                                        tempHolder.endPoly = ")" & factorByFactor & newExpr.numerator.getRemainingFactors(0) & cFactTxt.getRemainingFactors(factor)
                                        If newCfact.frontTerm.isNegOne Then
                                            tempHolder.startPoly = "-("
                                        Else
                                            tempHolder.startPoly = "+("
                                        End If
                                    Else
                                        ' With a -1 front term and a negative coefficient, "-1*"
                                        ' is kept inside the parentheses so the product of the two
                                        ' negatives appears as its own step; with a positive
                                        ' coefficient the minus simply opens the parentheses.
                                        If newCfact.frontTerm.isNegOne Then
                                            Dim newExpr2 As New TermStr(newTerm)
                                            If newExpr2.isNegative Then
                                                tempHolder.startPoly = "+(-1*"
                                                tempHolder.endPoly = ")" & factorByFactor & newExpr.numerator.getRemainingFactors(0) & cFactTxt.getRemainingFactors(factor)
                                            Else
                                                tempHolder.startPoly = "-("
                                                tempHolder.endPoly = ")" & factorByFactor & newExpr.numerator.getRemainingFactors(0) & cFactTxt.getRemainingFactors(factor)
                                            End If

                                        Else
                                            ' A plain coefficient with no -1 to carry is written
                                            ' with no prefix and no parentheses, followed by the
                                            ' factored numerator's factors and the rest of the
                                            ' expression.
                                            tempHolder.endPoly = factorByFactor & newExpr.numerator.getRemainingFactors(0)

                                            tempHolder.endPoly &= cFactTxt.getRemainingFactors(factor)
                                            tempHolder.startPoly = ""
                                        End If
                                    End If

                                    Dim line As String
                                    ' The explanation follows how newTerm was built: a
                                    ' multiplication, a minus moved to the front, two -1 values
                                    ' multiplied, a -1 front term multiplied in, or plain
                                    ' parentheses removed. InStr gives a position, so any value
                                    ' above zero counts as True.
                                    If InStr(newTerm, "*") Then
                                        line = "Multiply the factored term #" & newExpr.numerator.frontTerm.str & "# by #" & cFactTxt.frontTerm.str & "#."
                                    ElseIf New TermStr(newTerm).isNegative And (Not cFactTxt.frontTerm.isNegOne) Then
                                        line = "Move the #-1# to the front of the fraction."
                                    ElseIf New TermStr(newTerm).isNegOne And cFactTxt.frontTerm.isNegOne Then
                                        line = "Multiply #-1# by the #-1# in front of the expression."
                                    ElseIf cFactTxt.frontTerm.isNegOne Then
                                        line = "Multiply #" & newTerm & "# by the #-1# in front of the expression."
                                    Else
                                        line = "Remove the parentheses around the #" & newTerm & "#."
                                    End If
                                    ' The combined coefficient becomes its own step at detail
                                    ' level 3, shown between the startPoly and endPoly chosen
                                    ' above.
                                    tempHolder.add(newTerm, line, 3, "", "", False, False, False)

                                    Dim tempP As StepHolder
                                    ' The coefficient alone is then simplified; when a prefix is
                                    ' in place its leading plus is dropped so no "+" follows the
                                    ' opening text.
                                    tempP = New PolyOper(newTerm, probInfo).simplify

                                    If tempHolder.startPoly <> "" Then
                                        tempP.replaceFrontPlus()
                                    End If

                                    tempHolder.merge(tempP)
                                    factorByFactor = newCfact.getRemainingFactors(0) & newExpr.numerator.getFactor(0).str
                                    Dim lastExpr As New ExprStr(tempP.last)

                                    prevFactor = lastExpr.oper & lastExpr.removeFrontOper

                                    ' A simplified coefficient that is negative has its minus
                                    ' moved in front of the parentheses as one more step.
                                    If lastExpr.oper = "-" Then
                                        tempHolder.startPoly = lastExpr.oper & "("
                                        tempHolder.add(lastExpr.removeFrontOper, "Move the #-1# to the front of the fraction.", 3, "", "", False, False, False)
                                    End If
                                Else
                                    ' The single-term result needs no coefficient work here, so it
                                    ' is spliced in after the front term and skipped factors; its
                                    ' own leading operator is dropped when that prefix is not
                                    ' empty, which avoids a doubled sign.
                                    tempHolder.startPoly = cFactTxt.frontTerm.str & factorByFactor
                                    tempHolder.endPoly = cFactTxt.getRemainingFactors(factor)
                                    If tempHolder.startPoly <> "" Then
                                        factorHolder.removeFrontOper()
                                    End If
                                    tempHolder.merge(factorHolder)
                                End If
                            ElseIf factorHolder.stepCount > 1 Then

                                tempHolder.startPoly = cFactTxt.frontTerm.str & factorByFactor
                                tempHolder.endPoly = cFactTxt.getRemainingFactors(factor)
                                If tempHolder.startPoly <> "" Then
                                    factorHolder.removeFrontOper()
                                End If
                                tempHolder.merge(factorHolder)
                            End If
                            ' Only one factor is changed per call: the first factor whose inside
                            ' produced steps ends the loop here.
                            Return tempHolder
                        Else
                            ' No steps came from inside this factor, so it is kept as written and
                            ' becomes part of the left text for the next factor.
                            factorByFactor &= factor.str
                        End If
                    Else
                        factorByFactor &= factor.str
                    End If
                Next
                ' Runs after the loop; when there is a last step, the framing is cleared, numOrDen
                ' is appended if set, and cFactTxt is rebuilt from that step.
                If tempHolder.last <> "" Then
                    Dim type As New StepHolder(Nothing)
                    tempHolder.startPoly = ""
                    tempHolder.endPoly = ""

                    If numOrDen <> "" Then
                        tempHolder.endPoly = "/" & numOrDen
                    End If

                    cFactTxt = New ComplexFactorStr(tempHolder.last)

                End If
            End If
        Else
            ' An expression that is not yet a product of factors is simplified as a whole first;
            ' unless the simplified result is complex it is then factored as a polynomial.
            tempHolder.startPoly = factorByFactor
            Dim tempHolder3 As StepHolder = New PolyOper(cFactTxt.str, probInfo).simplify
            tempHolder.merge(tempHolder3)
            If Not New PolyStr(tempHolder3.last).isComplex Then
                Dim tempHolder4 As StepHolder = New PolyOper(tempHolder3.last, probInfo).factor
                ' The polynomial factoring is kept only when it changed the text and produced at
                ' least one step, and cFactTxt is rebuilt from it so the next call from factor()
                ' starts from the factored text.
                If tempHolder4.last <> tempHolder3.last And tempHolder4.stepCount > 0 Then
                    tempHolder.merge(tempHolder4)
                    factorByFactor = tempHolder4.last
                    If tempHolder.last <> "" Then
                        cFactTxt = New ComplexFactorStr(tempHolder.last)
                    End If
                End If
            End If

        End If

        Return tempHolder
    End Function
    Function checkConvergent(ByVal var As String, ByVal start As String, ByVal lim As String) As StepHolder Implements IOperations.checkConvergent
        Dim stepHolder As New StepHolder(Nothing)
        Return stepHolder
    End Function

    ''' <summary>
    ''' Runs a fixed sequence of single-purpose passes, each reading cFactTxt as the previous one
    ''' left it: combine single-term factors, remove extra parentheses, combine factors with equal
    ''' insides, simplify roots, expand exponents, then repeat factorInner. It returns early
    ''' whenever the expression has become a fraction, and after root simplification also when the
    ''' holder reports the problem complete.
    ''' </summary>
    Function factor() As StepHolder Implements IOperations.factor
        Dim counter As Integer
        Dim stepHolder As New StepHolder(Nothing)
        Dim factorByFactor As String = ""
        'combine the factors
        stepHolder.merge(combineSingleFactors)
        If New ComplexExprStr(cFactTxt.str).isFraction Then
            Return stepHolder
        End If
        'remove extra parentheses
        stepHolder.merge(removeExtraParenOnce)
        'combine similar factors
        stepHolder.merge(combineSimilarFactors(cFactTxt))
        ' combineSimilarFactors does not update cFactTxt itself, so it is rebuilt here from the
        ' last step.
        If stepHolder.last <> "" Then
            cFactTxt = New ComplexFactorStr(stepHolder.last)
        End If
        If cFactTxt.hasRoot Then
            ' Roots are simplified on the whole current text, and that result is kept only when it
            ' differs from the text before.
            Dim radHolder As StepHolder = New RootExprOper(cFactTxt.str, probInfo, False, False, False).simplify
            If radHolder.last <> cFactTxt.str Then
                stepHolder.merge(radHolder)
                If stepHolder.last <> "" Then
                    cFactTxt = New ComplexFactorStr(stepHolder.last)
                End If
                If New ComplexExprStr(cFactTxt.str).isFraction Or stepHolder.problemComplete Then
                    Return stepHolder
                End If
            End If
        End If


        ' expandExp(True) multiplies out exponents in factoring mode, in which expandFactor leaves
        ' a multi-term power unexpanded when its hasVariableNoConst is true.
        stepHolder.merge(expandExp(True))
        If New ComplexExprStr(cFactTxt.str).isFraction Then
            Return stepHolder
        End If
        ' factorInner is repeated while merge reports new steps, at most six times: counter is 6
        ' on the sixth pass and ends the loop. Both operands of Or are evaluated, so factorInner
        ' runs on every pass; cFactTxt is rebuilt from the last step before each call, and a
        ' fraction result ends the loop at the top of the next pass.
        Do
            counter += 1
            If New ComplexExprStr(cFactTxt.str).isFraction Then
                Return stepHolder
            End If
            If stepHolder.last <> "" Then
                cFactTxt = New ComplexFactorStr(stepHolder.last)
            End If
        Loop Until Not stepHolder.merge(factorInner) Or counter > 5


        Return stepHolder

    End Function
    ''' <summary>
    ''' For a limit at INFINITY or -INFINITY the front term and each factor are taken to their
    ''' limits separately with the matching operation class, the results are collected in newPoly,
    ''' and the sign of the product of infinities decides the answer. For any other value it is
    ''' substituted for the variable and the result simplified. cOrig keeps the starting expression
    ''' for the closing explanation, since cFactTxt is overwritten along the way.
    ''' </summary>
    Function evaluateLimit(ByVal lim As String, ByVal var As String) As StepHolder Implements IOperations.evaluateLimit
        Dim stepHolder As New StepHolder(Nothing)
        Dim newPoly As String
        Dim cOrig As ComplexFactorStr = cFactTxt
        If lim = "INFINITY" Or lim = "-INFINITY" Then
            'evaluate the frontTerm
            Dim infHolder As StepHolder = New SimpleExprOper(cFactTxt.frontTerm.str, probInfo, False, False, False, False).evaluateLimit(lim, var)
            ' When the front term has a limit, its result starts newPoly and the factors are shown
            ' after it through endPoly; otherwise the front term is copied unchanged.
            If infHolder.last <> "" Then
                newPoly = infHolder.last
                stepHolder.endPoly = cFactTxt.getRemainingFactors(0)
            Else
                newPoly &= cFactTxt.frontTerm.str
            End If
            ' Each factor is routed by kind: roots to RootExprOper, special factors to
            ' LogExprOper, factors whose power contains the variable to the exponential rule
            ' below, and all others to PolyOper on the text inside the parentheses. A root or
            ' special factor without a limit result is copied as written.
            For Each factor As FactorStr In cFactTxt.getFactors
                If factor.isRootFactor Then
                    infHolder = New RootExprOper(factor.str, probInfo, False, False, False).evaluateLimit(lim, var)
                    If infHolder.last <> "" Then
                        stepHolder.merge(infHolder)
                        newPoly &= "(" & infHolder.last & ")"
                    Else
                        newPoly &= factor.str
                    End If
                ElseIf factor.isSpecialFactor Then
                    infHolder = New LogExprOper(factor.str, probInfo, False, False).evaluateLimit(lim, var)
                    If infHolder.last <> "" Then
                        stepHolder.merge(infHolder)
                        newPoly &= "(" & infHolder.last & ")"
                    Else
                        newPoly &= factor.str
                    End If
                ElseIf factor.power.hasVariable(var) Then
                    ' With the variable in the power, a base that has more than one term or
                    ' contains the variable is copied unevaluated; only a constant single-term
                    ' base gets a limit.
                    If factor.insideParen.numberOfTerms <> 1 Or factor.insideParen.hasVariable Then newPoly &= factor.str
                    If factor.insideParen.numberOfTerms = 1 Then
                        If Not factor.insideParen.hasVariable Then
                            'the power has var but not the inside
                            'if the inside is a fraction we have to tell if the power is less than the index
                            'fractions are always considered zero if they are less than one
                            Dim power As Double
                            Dim index As Double
                            ' The base's numerator and denominator values are compared. Example:
                            ' base 1/3 as the variable approaches INFINITY gives 1 < 3 with a
                            ' fraction present, so tendsToZero is True and "(+0)" is appended; at
                            ' -INFINITY the flag flips and the same base is taken to grow.
                            power = factor.insideParen.getExpr(0).numerator.value.numOnly
                            index = factor.insideParen.getExpr(0).denominator.value.numOnly
                            Dim direction As String
                            Dim tendsToZero As Boolean = power < index And factor.insideParen.hasFraction
                            ' Approaching -INFINITY reverses which side of one gives zero.
                            If lim = "-INFINITY" Then tendsToZero = Not tendsToZero
                            If tendsToZero Then
                                newPoly &= "(+0)"
                                direction = "(+0)"
                            Else
                                ' A negative base that does not tend to zero produces the "Limit
                                ' does not exist." step, marks the holder as an indeterminate form
                                ' and ends the method at once.
                                If factor.insideParen.getExpr(0).numerator.isNegative Then
                                    stepHolder.add("Limit does not exist.", "Since the limit of #" & factor.insideParen.getExpr(0).str & "# does not approach any number as #" & var & "# approaches #" & lim & ", the limit does not exist.", 1, "", "", False, False, False)
                                    stepHolder.indeterminateForm = True
                                    Return stepHolder
                                Else
                                    newPoly &= "(+INFINITY)"
                                    direction = "(+INFINITY)"
                                End If
                            End If

                            If newPoly <> "" Then
                                stepHolder.add(newPoly, "As #x# approaches #INFINITY#, #" & factor.insideParen.str & "# approaches #" & direction & "#.", 3, "", "", False, False, False)
                            End If
                        End If
                    End If
                Else
                    ' A polynomial factor is evaluated inside parentheses, framed by the text
                    ' built so far and the remaining factors; its steps drop to detail level 3
                    ' except the last, which gets a level-2 sentence giving that factor's limit.
                    stepHolder.startPoly = newPoly & "("
                    stepHolder.endPoly = ")" & cFactTxt.getRemainingFactors(factor)
                    infHolder = New PolyOper(factor.insideParen.str, probInfo).evaluateLimit(lim, var)
                    infHolder.changeDetailLevel(3, False)
                    If infHolder.last <> "" Then
                        infHolder.changeDetailLevelLastStep(2, "The limit of #" & factor.str & "# as #" & var & "# approaches #" & lim & "# is #" & infHolder.last & "#.")
                        stepHolder.merge(infHolder)
                        newPoly &= "(" & infHolder.last & ")"
                    Else
                        newPoly &= "(" & factor.insideParen.str & ")"
                    End If
                End If
            Next
            ' Framing is cleared so the combining steps below show the whole product rather than
            ' one factor.
            stepHolder.startPoly = ""
            stepHolder.endPoly = ""
            If Not stepHolder.indeterminateForm Then
                ' Second pass over the limit values: newPoly is parsed again and rebuilt from the
                ' front term and the factor insides, turning a negative infinity under an even
                ' exponent into INFINITY.
                cFactTxt = New ComplexFactorStr(newPoly)
                newPoly = cFactTxt.frontTerm.str
                For Each factor As FactorStr In cFactTxt.getFactors
                    If factor.isRootFactor Then
                        'can never tell
                    ElseIf Not factor.isSpecialFactor Then
                        If factor.insideParen.hasInfinity And factor.insideParen.getExpr(0).isNegative Then
                            'if the exponent is even tis is infinity
                            If factor.insideParen.getExpr(0).isNegative And factor.power.insideParen.getExpr(0).str Mod 2 = 0 Then
                                newPoly &= "(INFINITY)"
                            Else
                                newPoly &= "(" & factor.insideParen.str & ")"
                            End If
                        Else
                            newPoly &= "(" & factor.insideParen.str & ")"
                        End If
                    End If
                Next
                If newPoly <> "" Then
                    'put all the INFINITYs together
                    stepHolder.add(newPoly, "#-INFINITY# raised to an even power is #INFINITY#.", 2, "", "", False, False, False)
                    'count the number of positive and negative infinities
                    cFactTxt = New ComplexFactorStr(newPoly)
                    ' The sign of the product comes from counting: negInf counts negative
                    ' infinities and, below, a negative finite front term; PosInf counts the other
                    ' infinite parts.
                    Dim negInf As Integer
                    Dim PosInf As Integer
                    Dim negFront As Boolean
                    If cFactTxt.frontTerm.hasInfinity Then
                        If cFactTxt.frontTerm.isNegative Then
                            negInf += 1
                        Else
                            PosInf += 1
                        End If
                    ElseIf cFactTxt.frontTerm.isNegative Then
                        negFront = True
                    End If
                    ' A factor holding an infinity counts as negative only when its base is
                    ' negative and its exponent odd; an even exponent on a negative infinity was
                    ' already turned into INFINITY in the pass above.
                    For Each factor As FactorStr In cFactTxt.getFactors
                        If factor.insideParen.hasInfinity Then
                            'if the exponent is even tis is infinity
                            If factor.insideParen.getExpr(0).isNegative And Not factor.power.insideParen.getExpr(0).str Mod 2 = 0 Then
                                negInf += 1
                            Else
                                PosInf += 1
                            End If
                        End If
                    Next
                    ' A negative finite front term flips the sign only when some part is infinite;
                    ' with no infinity present it is not counted.
                    If negFront And (negInf > 0 Or PosInf > 0) Then
                        negInf += 1
                    End If
                    'now find the sign. if there are an even number of negatives OR there are at least 1 positive infinity
                    'for an infinity to exist at all, there must be a postive infinity somewhere
                    stepHolder.endPoly = ""
                    stepHolder.startPoly = ""
                    ' An even count of negatives with at least one infinity gives +INFINITY, an
                    ' odd count gives -INFINITY. Example: front term -2 with factors
                    ' (INFINITY)(INFINITY) gives PosInf 2 and negInf 1, so the result is
                    ' -INFINITY. With no infinity at all none of these steps is added.
                    If negInf Mod 2 = 0 And (negInf > 0 Or PosInf > 0) Then
                        stepHolder.add("+INFINITY", "The product of #" & cFactTxt.str & "# approaches #" & "INFINITY" & "#.", 2, "", "", False, False, False)
                    ElseIf negInf > 0 Then
                        stepHolder.add("-INFINITY", "The product of #" & cFactTxt.str & "# approaches #" & "-INFINITY" & "#.", 2, "", "", False, False, False)
                    ElseIf PosInf = 1 And negInf = 0 Then
                        stepHolder.add("+INFINITY", "Remove the parentheses.", 2, "", "", False, False, False)
                    ElseIf negInf = 1 And PosInf = 0 Then
                        stepHolder.add("-INFINITY", "Remove the parentheses.", 2, "", "", False, False, False)
                    End If
                End If
                ' The last step is raised to detail level 1 with a sentence naming the original
                ' expression from cOrig and the value reached.
                stepHolder.changeDetailLevelLastStep(1, "The limit of #" & cOrig.str & "# as #" & var & "# approaches #" & lim & "# is #" & stepHolder.last & "#.")
            End If
        Else
            ' The one-sided markers "^+^" and "^-^" are stripped from the approached value, so a
            ' one-sided limit here is found by direct substitution.
            lim = lim.Replace("^+^", "").Replace("^-^", "")
            ' evaluate substitutes the value for var throughout the expression, front term and
            ' factors at once.
            newPoly = cFactTxt.evaluate(var, lim, False)
            Dim tempNewPoly As New ComplexFactorStr(newPoly)
            If tempNewPoly.factorCount = 1 Then
                stepHolder.add(newPoly, "Replace all occurences of #" & var & "# with the value being approached.", 1, "", "", False, False, False)
            Else
                stepHolder.add(newPoly, "Replace all occurences of #" & var & "# with the value being approached.", 1, "", "", False, False, False)
            End If

            Dim tempHolder As StepHolder
            ' The substituted expression is simplified with its steps at detail level 3 and the
            ' short summary "Simplify the limit." on the last step at levels 1 and 2.
            tempHolder = New PolyOper(newPoly, probInfo).simplify
            tempHolder.changeDetailLevel(3, False)
            tempHolder.changeDetailLevelLastStep(1, "Simplify the limit.")
            tempHolder.changeDetailLevelLastStep(2, "Simplify the limit.")
            stepHolder.merge(tempHolder)

        End If

        Return stepHolder
    End Function
    Function derivative(ByVal var As String, ByVal implicit As ImplicitInfo, ByVal usedName As ArrayList) As StepHolder Implements IOperations.derivative
        Dim stepHolder As New StepHolder(Nothing)

        Return stepHolder
    End Function
    ''' <summary>
    ''' Tries to factor or simplify what is inside one factor, choosing a route by its shape: a root
    ''' is simplified, nested parentheses are factored recursively with a new ComplexFactorOper or
    ''' factored as a polynomial, and a flat inside is factored by SimplePolyOper after
    ''' sub-expressions are swapped for placeholder variables. Results are framed with the factor's
    ''' own bracket type and power so the steps show the whole factor. An empty holder means nothing
    ''' could be done.
    ''' </summary>
    Private Function factorInside(ByVal factor As FactorStr, ByVal frontTerm As TermStr) As StepHolder
        'a factor with a parenthesis always has a front term of 1
        Dim stepHolder As New StepHolder(Nothing)
        'if there is a big parenthesis or the exponent is > 1, try factoring what is inside the parentheses
        If factor.isRootFactor Then
            Dim expHolder As StepHolder = New RootExprOper(factor.str, probInfo, False, False, False).simplify
            If expHolder.last <> factor.str And expHolder.stepCount > 0 Then
                stepHolder.merge(expHolder)
                factor = New FactorStr(expHolder.last)
            End If
        ElseIf factor.insideParen.parenDepth > 0 Then
            'try factoring by grouping
            Dim cfact As New ComplexFactorStr(factor.insideParen.str)
            'if there is anything factored the can possibly happen
            If factor.insideParen.numberOfTerms = 1 And factor.insideParen.hasVariable And (cfact.factorCount > 1 Or cfact.getFactor(0).insideParen.numberOfTerms > 1) Then
                Dim factHolder As StepHolder = New ComplexFactorOper(factor.insideParen.str, probInfo, _inFraction, False).factor
                stepHolder.merge(factHolder)
            ElseIf factor.insideParen.numberOfTerms > 2 Or factor.insideParen.numberOfTerms = 2 And factor.insideParen.getExpr(1).oper <> "*" Then
                Dim factHolder As StepHolder = New StepHolder(Nothing)
                factHolder = New PolyOper(factor.insideParen.str, probInfo).factor
                ' When polynomial factoring gives nothing, the inside is simplified instead, still
                ' shown within the factor's brackets and power.
                If factHolder.last = "" Then
                    stepHolder.startPoly = factor.getOpenParenType
                    stepHolder.endPoly = factor.getCloseParenType & "^" & factor.power.str & "^"
                    stepHolder.merge(New ComplexPolyOper(factor.insideParen.str, probInfo, False, False, False, False, False, False, False, False, False, False, False).simplify)
                Else
                    stepHolder.startPoly = factor.getOpenParenType
                    stepHolder.endPoly = factor.getCloseParenType & "^" & factor.power.str & "^"
                    stepHolder.merge(factHolder)
                End If
            End If
        Else 'there is no parentheses with the factor
            Dim fHolder As New StepHolder(Nothing)
            ' A flat inside that still contains parentheses is factored recursively, and a single
            ' root term has its radicand factored instead of the root.
            If factor.insideParen.hasParen Then
                fHolder.merge(New ComplexFactorOper(factor.insideParen.str, probInfo, _inFraction, False).factor)
            ElseIf New FactorStr(factor.insideParen.str).isRootFactor And factor.insideParen.numberOfTerms = 1 Then
                fHolder.merge(New ComplexFactorOper(New RootExprStr(factor.insideParen.str).insideRootStr, probInfo, _inFraction, False).factor)
            Else
                'if there is no front its the sameas though there was no factoring
                'hear is the rules that you can carry if your in a fraction!!
                'if after factoring there is no front term and there are addition or subtraction signs, you can use the fraction carry over
                Dim replacer As New StepReplacer
                ' StepReplacer swaps sub-expressions for placeholder variables so SimplePolyOper
                ' sees a plain polynomial; the names it used are recorded in replacer.used and put
                ' back after factoring.
                Dim outReplace As Object = replacer.replaceOutExpr(New PolyStr(factor.insideParen.str))
                Dim temp2 As New SimplePolyOper(outReplace, probInfo, False, False, False, False, False, False, False, False, False, False, False, True)
                ' The factor's own bracket characters are handed to SimplePolyOper so its output
                ' keeps the same bracket type.
                temp2.factorCloseParenType = factor.getCloseParenType
                temp2.factorOpenParenType = factor.getOpenParenType

                Dim newPoly As StepHolder = temp2.factor

                'the factored result must differ from outReplace and must not be empty
                If newPoly.last <> outReplace And newPoly.last <> "" Then

                    ' The factor's brackets and power frame the steps only when the power is not
                    ' 1; with power 1 the factored inside stands alone.
                    If factor.power.isNotOne Then
                        fHolder.startPoly = factor.getOpenParenType
                        fHolder.endPoly = factor.getCloseParenType & "^" & factor.power.str & "^"
                    End If
                    'retrieve the variables
                    'put them back in

                    fHolder.merge(newPoly)
                    ' Each placeholder in replacer.used is replaced in every step with the text it
                    ' stood for, so the displayed steps show the original sub-expressions.
                    For Each replace As String In replacer.used
                        fHolder.replaceVarWithValue(replace, replacer(replace), "")
                    Next
                ElseIf factor.insideParen.hasFraction Then
                    ' If the inside did not factor but contains a fraction, it is simplified in
                    ' place instead, with _inFraction passed on.
                    Dim num As New SimplePolyOper(outReplace, probInfo, _inFraction, False, False, False, False, False, False, False, False, False, False, False)
                    fHolder.startPoly = factor.getOpenParenType
                    fHolder.endPoly = factor.getCloseParenType
                    fHolder.merge(num.simplify)
                End If


            End If
            stepHolder.merge(fHolder)

        End If

        Return stepHolder

    End Function
    ''' <summary>
    ''' Repeats expandExpOnce in simple mode, which expands only factors with a single term inside,
    ''' until a pass adds no steps; cFactTxt is rebuilt from the last step before each pass so every
    ''' pass works on the previous result.
    ''' </summary>
    Function simpleExpandExp(ByVal isFactoring As Boolean) As StepHolder
        Dim stepHolder As New StepHolder(Nothing)
        Dim count As Integer
        Do
            'carry over up the changes
            If stepHolder.last <> "" Then
                cFactTxt = New ComplexFactorStr(stepHolder.last)
            End If
            'should prevent an infinite loop
            count += 1
            If count > 10 Then
                Dim Dummy As ArrayList
                Dummy.Add(0)
            End If
        Loop While stepHolder.merge(expandExpOnce(isFactoring, True))

        Return stepHolder
    End Function

    ''' <summary>
    ''' Same loop as simpleExpandExp, but every factor is eligible for expansion, including those
    ''' with several terms inside.
    ''' </summary>
    Function expandExp(ByVal isFactoring As Boolean) As StepHolder
        Dim stepHolder As New StepHolder(Nothing)
        Dim count As Integer
        Do
            'carry over up the changes
            If stepHolder.last <> "" Then
                cFactTxt = New ComplexFactorStr(stepHolder.last)
            End If
            'should prevent an infinite loop
            count += 1
            If count > 10 Then
                Dim Dummy As ArrayList
                Dummy.Add(0)
            End If
        Loop While stepHolder.merge(expandExpOnce(isFactoring, False))

        Return stepHolder
    End Function
    ''' <summary>
    ''' Makes one pass over the factors, expanding each factor's exponent through expandFactor and
    ''' showing each result in place. newPoly accumulates the text to the left of the factor being
    ''' expanded: the front term, opening a parenthesis when it is not 1, then each factor or its
    ''' expanded form. closeParen holds the matching closing parenthesis, written at the end of
    ''' every step.
    ''' </summary>
    Function expandExpOnce(ByVal isFactoring As Boolean, Optional ByVal simpleOnly As Boolean = False) As StepHolder
        Dim tempHolder As New StepHolder(Nothing)
        Dim newPoly As String
        Dim closeParen As String
        Dim tempholder2 As New StepHolder(Nothing)
        newPoly = ""
        closeParen = ""
        ' A front term other than 1 becomes a multiplier that opens a parenthesis: "-(" for -1,
        ' "*(" coefficient "*" when the expression is joined by "*", otherwise "+(" coefficient
        ' "*"; a front term "+3" gives "+(+3*".
        If Not cFactTxt.frontTerm.isOne Then
            If cFactTxt.frontTerm.isNegOne Then
                newPoly = "-("
                closeParen &= ")"
            ElseIf cFactTxt.oper = "*" Then
                newPoly = "*(" & cFactTxt.frontTerm.removeFrontOper & "*"
                closeParen &= ")"
            Else
                newPoly = "+(" & cFactTxt.frontTerm.str & "*"
                closeParen &= ")"
            End If
        Else
            newPoly = cFactTxt.frontTerm.str
        End If
        ' A bare minus before "*" becomes "-1*" so the multiplier reads as a number.
        newPoly = newPoly.Replace("-*", "-1*")
        For Each factor As FactorStr In cFactTxt.getFactors
            ' Factors with a log inside are never expanded by this pass and are copied as written.
            If Not factor.insideParen.hasLog Then
                tempHolder.startPoly = newPoly
                tempHolder.endPoly = cFactTxt.getRemainingFactors(factor) & closeParen
                ' In simple mode a factor with more than one term inside is copied unchanged.
                If factor.insideParen.numberOfTerms = 1 Or Not simpleOnly Then
                    tempholder2 = expandFactor(factor, isFactoring)
                    If tempholder2.last <> "" Then

                        ' A multi-term result next to ")", "*" or "(" is wrapped in parentheses so
                        ' it stays one factor; a result with no parentheses in a context with none
                        ' is wrapped as well; otherwise "*" joins it to the left text. The
                        ' replacements below then collapse "**" and drop "*" after a sign, so "+*"
                        ' becomes "+".
                        If New PolyStr(tempholder2.last).numberOfTerms > 1 And (tempHolder.startPoly.EndsWith(")") Or tempHolder.startPoly.EndsWith("*") _
                                Or tempHolder.endPoly.StartsWith("(")) Then
                            tempHolder.endPoly = ")" & tempHolder.endPoly
                            tempHolder.startPoly &= "("
                        ElseIf Not (New PolyStr(tempholder2.last).hasParen) And Not (New PolyStr(tempHolder.startPoly).hasParen) And Not (New PolyStr(tempHolder.endPoly).hasParen) Then
                            tempHolder.endPoly = ")" & tempHolder.endPoly
                            tempHolder.startPoly &= "("

                        ElseIf tempholder2.last <> "" And newPoly <> "" Then
                            tempHolder.startPoly &= "*"
                        End If

                        tempHolder.startPoly = tempHolder.startPoly.Replace("**", "*")
                        tempHolder.startPoly = tempHolder.startPoly.Replace("+*", "+")
                        tempHolder.startPoly = tempHolder.startPoly.Replace("-*", "-")

                        tempHolder.merge(tempholder2)
                        ' The expanded result is added to the left text in parentheses for the
                        ' factors that follow, but only when it does not already start with "(".
                        If Not tempholder2.last.StartsWith("(") Then
                            newPoly &= "(" & tempholder2.last & ")"
                        End If

                    Else
                        newPoly &= factor.str
                    End If
                Else
                    newPoly &= factor.str
                End If
            Else
                newPoly &= factor.str
            End If
        Next
        ' cFactTxt is rebuilt here too, so the caller's next pass starts from the expanded form.
        If tempHolder.last <> "" Then
            cFactTxt = New ComplexFactorStr(tempHolder.last)
        End If
        Return tempHolder
    End Function
    ''' <summary>
    ''' Chooses an expansion by exponent: 0 gives 1; a negative single-term base with a plain
    ''' numeric power is written out as a repeated product; any other single-term base has the
    ''' exponent distributed over it; a decimal exponent is split over numerator and denominator or
    ''' evaluated numerically; a whole-number exponent on a multi-term base is multiplied out or
    ''' expanded with the binomial theorem. An exponent of 1 produces no step.
    ''' </summary>
    Function expandFactor(fact As FactorStr, ByVal isFactoring As Boolean) As StepHolder
        ' if the front of the factor is one, we need not worry
        'if the factor is one to the positive power, then move on
        Dim tempHolder As New StepHolder(Nothing)
        Dim newAnswer As String
        Dim line As String

        If fact.power.isZero Then
            tempHolder.add("(+1)", "Anything raised to the #0th# power is #1#.", 2, "", "", False, False, False)
        ElseIf fact.power.isNotOne Then
            'expand the exponent to the inside; a root's power is on the whole root, not on its radicand
            Dim factPart As PolyStr = IIf(fact.isRootFactor, New PolyStr(fact.factorStr), fact.insideParen)
            ' The single-term and sign checks use factPart, while the repeated product and the
            ' numeric branch read insideParen directly.
            If factPart.numberOfTerms = 1 Then
                If factPart.getExpr(0).isNegative Then
                    ' Only a plain numeric exponent is written out; a complex or fractional
                    ' exponent on a negative base ends with no step.
                    If Not fact.power.isComplex And Not fact.hasFracExp Then

                        'the exponent has a value

                        Dim oldVal As Single
                        ' The exponent text is converted to Single and the base is repeated
                        ' Math.Abs(oldVal) times, each copy inside the factor's brackets; an
                        ' inside of -2 under power 3 is written three times and then simplified.
                        oldVal = fact.power.insideParen.str
                        If _inFraction Then
                            tempHolder.startPoly = "("
                            tempHolder.endPoly = ")"
                        End If

                        line = getExpandExpl(fact)
                        For i As Integer = 1 To Math.Abs(oldVal)
                            newAnswer &= fact.getOpenParenType & fact.insideParen.str & fact.getCloseParenType
                        Next
                        ' A negative exponent puts the repeated product in the denominator.
                        If oldVal < 0 Then
                            newAnswer = "1/" & newAnswer
                        End If
                        tempHolder.add(newAnswer, line, 2, "", "", False, False, False)
                        tempHolder.merge(New PolyOper(newAnswer, probInfo).simplify)
                        Return tempHolder
                    End If
                Else
                    'should be able to expand the exponent over everything
                    If _inFraction Then
                        tempHolder.startPoly = "("
                        tempHolder.endPoly = ")"
                    End If
                    ' Distributing the exponent over a single non-negative term is left to
                    ' ExprOper.expandExpToExpr, whose steps are taken as they come.
                    Dim expHolder As StepHolder = New ExprOper(factPart.str, probInfo, False, False, False, False, False, False, False, False, False, False, False, False, False, False).expandExpToExpr(fact.power)
                    If expHolder.last <> "" Then
                        Dim newFactor As New ComplexFactorStr(expHolder.last)
                    End If
                    tempHolder.merge(expHolder)

                End If

            ElseIf fact.power.insideParen.initStr.hasDecimal Then

                ' A decimal exponent on a base with a fraction, variable or complex part is split
                ' over numerator and denominator, the denominator part written only when the base
                ' has a fraction; no step is added if the text comes out unchanged.
                If factPart.hasFraction Or factPart.hasVariable Or factPart.isComplex Then
                    'fraction in the base
                    Dim tempExpr As New ExprStr(fact.insideParen.str)
                    'print out both the numerator and the denominator
                    newAnswer = "(" & tempExpr.numerator.str & ")^" & fact.power.str & "^"
                    If factPart.hasFraction Then
                        newAnswer &= "/(" & tempExpr.denominator.str & ")^" & fact.power.str & "^"
                    End If
                    If newAnswer <> fact.str Then
                        tempHolder.add(newAnswer, "Expand the exponent to both the numerator and the denominator.", 2, "", "", False, False, False)

                        tempHolder.merge(New PolyOper(newAnswer, probInfo).simplify)
                    End If
                    Return tempHolder
                Else
                    'the base is constant, so its value is raised to the decimal power;
                    'a negative value has no real power and is left as it is
                    Dim newVal As Double
                    line = "Expand the exponent to the term inside the parentheses."
                    ' The base is simplified to a number and raised with the ^ operator after the
                    ' exponent text is converted to Single, so base 4 with exponent 0.5 gives 2.
                    newVal = (New PolyOper(fact.insideParen.str, probInfo).simplify.last ^ CSng(fact.power.str))
                    If Not Double.IsNaN(newVal) Then newAnswer = newVal
                End If

            ElseIf Not fact.power.insideParen.isComplex And Not fact.power.insideParen.hasFraction And Not fact.power.insideParen.hasVariable Then
                'don't carry the one here, since we need special expand factorString
                Dim areaHolder As StepHolder
                Dim expValue As Single
                ' For a whole-number exponent the inside is simplified first, shown within the
                ' factor's brackets and power, and fact is re-parsed from the last step so the
                ' expansion below works on the simplified inside.
                expValue = fact.power.insideParen.str
                'expand the underlying factor
                areaHolder = New PolyOper(fact.insideParen.str, probInfo).simplify
                'replace the expanded underlying with the old exponent and factor
                tempHolder.startPoly = fact.getOpenParenType
                tempHolder.endPoly = fact.getCloseParenType & "^" & fact.power.str & "^"

                'merging with the areaHolder adds a step and replaces the polynomial value
                tempHolder.merge(areaHolder)
                tempHolder.startPoly = ""
                tempHolder.endPoly = ""
                If tempHolder.last <> "" Then
                    fact = New FactorStr(tempHolder.last)
                End If
                If fact.insideParen.numberOfTerms > 1 Then
                    ' A multi-term power is multiplied out only outside a fraction, and in
                    ' factoring mode only when hasVariableNoConst is false.
                    If Not _inFraction And (Not (isFactoring) Or Not fact.hasVariableNoConst) Then
                        line = getExpandExpl(fact)
                        ' Squares are always written as a repeated product, cubes only outside
                        ' calculus problems; powers above 3 use the binomial theorem outside
                        ' calculus and are left alone in calculus problems. So (x+1)^3 outside
                        ' calculus becomes "(x+1)(x+1)(x+1)" and (x+1)^4 goes to binomialTheorem.
                        ' A negative whole exponent makes the loop run zero times and nothing is
                        ' added.
                        If expValue <= 3 And Not (expValue > 2 And probInfo.pName.isCalculus) Then
                            'if it's only two, expand the parentheses. else use combinations to expand
                            For i As Integer = 1 To expValue
                                newAnswer &= fact.getOpenParenType & fact.insideParen.str & fact.getCloseParenType()
                            Next
                        ElseIf Not probInfo.pName.isCalculus Then
                            tempHolder.startPoly = ""
                            tempHolder.endPoly = ""
                            'use combinations of components to multiply
                            tempHolder.merge(binomialTheorem(fact))
                        End If
                    End If
                End If
            End If
        End If

        ' Branches that built newAnswer without adding their own step are recorded here with the
        ' explanation chosen for them.
        If newAnswer <> "" Then
            tempHolder.add(newAnswer, line, 2, "", "", False, False, False)
        End If
        Return tempHolder
    End Function
    ''' <summary>
    ''' Picks the explanation by the numeric exponent, converted from the exponent text to Single: 2
    ''' and 3 get the squaring and cubing wording, a decimal exponent gets a plain raising sentence,
    ''' 0 gets the rule for zero powers, and other values get the repeated-multiplication wording
    ''' with the number filled in.
    ''' </summary>
    Function getExpandExpl(fact As FactorStr) As String
        Dim line As String
        Dim power As Single
        power = fact.power.insideParen.str
        If power = 2 Then
            line = "Squaring an expression is the same as multiplying the expression by itself #" & power & "# times."
        ElseIf power = 3 Then
            line = "Cubing an expression is the same as multiplying the expression by itself #" & power & "# times."
        ElseIf fact.power.initStr.hasDecimal() Then
            line = "Raising the expression to the #" & power & "#th power."
        ElseIf fact.power.isZero Then
            line = "Any expression raised to the #0#th power is #1#."
        Else
            line = "Raising an expression to the #" & power & "#th power is the same as multiplying " & _
                    "the expression by itself #" & power & "# times."
        End If
        Return line
    End Function
    ''' <summary>
    ''' Distributes an outer exponent over the whole product in cFactTxt: first over the front term
    ''' through SimpleExprOper.expandExp, then over each factor in turn. Each factor's steps show
    ''' the already expanded text on the left and the factors still waiting on the right, still
    ''' under the outer exponent. All collected steps are finally re-levelled under one explanation
    ''' naming the power and the expression.
    ''' </summary>
    Function expandExpToFactor(ByVal power As PowStr) As StepHolder
        Dim tempHolder As New StepHolder(Nothing)
        Dim answer As String
        Dim bigHolder As New StepHolder(Nothing)
        'start off with the carry over of term but treat the parentheses around the factors as regular
        If Not cFactTxt.frontTerm.isOne Then
            ' The factors after the front term are shown unchanged while the front term is
            ' expanded.
            tempHolder.endPoly = cFactTxt.getRemainingFactors(0)
            'expand the exponent to the frontTerm
            bigHolder = New SimpleExprOper(cFactTxt.frontTerm.str, probInfo, False, False, False, False).expandExp(power.insideParen.str)
            If bigHolder.last <> "" Then
                tempHolder.merge(bigHolder)
                answer = bigHolder.last
            Else
                answer = cFactTxt.frontTerm.str
            End If
        End If

        For Each factor As FactorStr In cFactTxt.getFactors

            tempHolder.startPoly = answer
            Dim strOfNext As String = cFactTxt.getRemainingFactors(factor)

            ' The waiting factors are wrapped in parentheses before the outer exponent when there
            ' are several of them, when any is a trig, log or root factor, or when the single one
            ' has its own power, so the exponent visibly covers them; otherwise it is attached
            ' directly.
            If strOfNext <> "" Then
                Dim nextCFact As New ComplexFactorStr(strOfNext)
                'if the next factor is a trig factor, log factor, root factor or has more than one factor, enclose in parens.
                If nextCFact.hasTrigFactor() Or nextCFact.hasLogFactor Or nextCFact.hasRootFactor() Or nextCFact.factorCount > 1 Then
                    tempHolder.endPoly = "(" & strOfNext & ")^" & power.str & "^"
                ElseIf nextCFact.factorCount = 1 And nextCFact.getFactor(0).power.isNotOne Then
                    'if there is one factor and its power <> 1, enclose in parens.
                    tempHolder.endPoly = "(" & strOfNext & ")^" & power.str & "^"
                Else
                    'otherwise, do not enclose the term in parens
                    tempHolder.endPoly = strOfNext & "^" & power.str & "^"
                End If
            Else
                tempHolder.endPoly = ""
            End If

            ' Roots, special factors and plain factors each have their own expansion helper; the
            ' plain case uses the overload that multiplies exponents.
            If factor.isRootFactor Then
                bigHolder = expandToRootFactor(factor, power)
            ElseIf factor.isSpecialFactor Then
                bigHolder = expandToSpecialFactor(factor, power)
            Else
                bigHolder = expandExpToFactor(factor, power)
            End If
            ' Each expanded factor is shown in parentheses, and its final text is appended to
            ' answer to become the left side for the next factor.
            tempHolder.startPoly &= "("
            tempHolder.endPoly = ")" & tempHolder.endPoly
            tempHolder.merge(bigHolder)

            answer &= bigHolder.last
        Next
        tempHolder.changeToHighSetMedLow("Expand the exponent of #" & power.str & "# to each factor in the expression #" & cFactTxt.str & "#.")

        Return tempHolder
    End Function
    ''' <summary>
    ''' Expands a two-term base raised to a whole number n with the binomial theorem, building three
    ''' display strings side by side: comboStr with the general nCk, n-k and k, nextStr with the
    ''' numbers substituted, and initStr with the coefficient computed and the exponents subtracted.
    ''' Only the first two terms of the base are read. initStr is then simplified as a polynomial
    ''' into the final expansion.
    ''' </summary>
    Function binomialTheorem(fact As FactorStr) As StepHolder
        Dim tempHolder As New StepHolder(Nothing)
        'answer = ex nCk x^k y^n-k
        Dim power As Integer
        power = fact.power.insideParen.str
        Dim nextStr, initStr, comboStr As String
        Dim tempHolder2 As StepHolder
        Dim typeOfPower, typeOfAdd As ExprStr
        Dim typeOfMult As String
        ' One term is built per k from 0 to n, so n + 1 terms; n = 3 gives four.
        For i As Integer = 0 To power
            typeOfPower = fact.insideParen.getExpr(0)
            typeOfAdd = fact.insideParen.getExpr(1)
            ' combination(n, k) returns the steps for nCk: its first step text, the factorial
            ' formula with numbers, goes into comboStr and nextStr, while its last step, the
            ' simplified coefficient, goes into initStr.
            tempHolder2 = combination(power, i)
            comboStr &= "+" & tempHolder2.stepTextUnformat(0) & "*"
            nextStr &= "+" & tempHolder2.stepTextUnformat(0) & "*"
            initStr &= "+" & tempHolder2.last & "*"
            typeOfMult &= initStr
            ' A base that is negative, already has an exponent or has a coefficient other than one
            ' is parenthesized so that the new exponent applies to the whole base.
            If typeOfPower.hasExp Or typeOfPower.isNegative Or Not typeOfPower.numerator.value.isOne Then
                ' The first term gets exponent n-k and the second k; with n = 3 and k = 1, nextStr
                ' receives "^3-1^" and initStr "^2^" for the first term.
                comboStr &= "(" & typeOfPower.str & ")^n-k^"
                nextStr &= "(" & typeOfPower.str & ")^" & power & "-" & i & "^"
                initStr &= "(" & typeOfPower.str & ")^" & power - i & "^"
            Else
                comboStr &= typeOfPower.initStr.replaceFrontPlus & "^n-k^"
                nextStr &= typeOfPower.initStr.replaceFrontPlus & "^" & power & "-" & i & "^"
                initStr &= typeOfPower.initStr.replaceFrontPlus & "^" & power - i & "^"
            End If
            If typeOfAdd.hasExp Or typeOfAdd.isNegative Or Not typeOfAdd.numerator.value.isOne Then
                comboStr &= "(" & typeOfAdd.str & ")^k^"
                nextStr &= "(" & typeOfAdd.str & ")^+" & i & "^"
                initStr &= "(" & typeOfAdd.str & ")^" & i & "^"
            Else
                comboStr &= "*" & typeOfAdd.initStr.replaceFrontPlus & "^k^"
                nextStr &= "*" & typeOfAdd.initStr.replaceFrontPlus & "^+" & i & "^"
                initStr &= "*" & typeOfAdd.initStr.replaceFrontPlus & "^+" & i & "^"
            End If
        Next
        ' The three strings become three level-3 steps in order: general form, numbers
        ' substituted, exponents simplified.
        tempHolder.add(comboStr, "Use the binomial expansion theorem to find each term.  The binomial theorem states #(a+b)<E>n<e>=<A>sum,k=0,n,nCk*a<E>n-k<e>b<E>k<e><a>#.", 3, "", "", False, False, False)
        tempHolder.add(nextStr, "Substitute in the actual expressions as well as #n# and #k#.", 3, "", "", False, False, False)
        tempHolder.add(initStr, "Simplify the exponents for each term of the expansion.", 3, "", "", False, False, False)
        Dim Holder2 As StepHolder
        ' The final expansion comes from simplifying initStr as a polynomial, and those steps are
        ' re-levelled under one summary line.
        Holder2 = New PolyOper(initStr, probInfo).simplify
        Holder2.changeToHighSetMedLow("Simplify the polynomial result.")
        tempHolder.merge(Holder2)
        Return tempHolder
    End Function
    ''' <summary>
    ''' Runs removeExtraParenOnce, then rebuilds the factors: a single trig term with no power of
    ''' its own that sits under a power has that power moved onto the trig function, and a factor
    ''' with nested parentheses has its inside cleaned by ComplexPolyOper.removeExtraParen. The
    ''' rebuilt text is added as one step after the front term, and cFactTxt is updated from it.
    ''' </summary>
    Function removeExtraParen() As StepHolder
        Dim stepHolder As New StepHolder(Nothing)
        Dim changeMade As Boolean

        stepHolder.merge(removeExtraParenOnce)
        Dim newPoly As String
        For Each factor As FactorStr In cFactTxt.getFactors
            'if there is only one trig fact, pull the number out and combine it
            'with the exponent
            Dim expPart As New ComplexExprStr(factor.insideParen.getExpr(0).str)
            If factor.insideParen.numberOfTerms = 1 And expPart.hasTrigFactor And factor.power.isNotOne And Not expPart.isFraction And expPart.numerator.factorCount = 1 Then
                Dim trigOp As New TrigTermStr(expPart.str)
                If Not trigOp.power.isNotOne Then
                    ' The trig term is rewritten in the "@" type "^" power "^" argument "&" form,
                    ' so the outer power becomes the function's own power.
                    newPoly &= "@" & trigOp.type & "^" & factor.power.str & "^" & trigOp.insideWithParen & "&"
                    changeMade = True
                Else
                    newPoly &= factor.str
                End If
            ElseIf factor.insideParen.parenDepth > 0 Then
                'expand the trig stuff before getting here
                Dim tempHolder As StepHolder
                ' Each factor with nested parentheses is re-emitted with its own brackets and
                ' power, using the cleaned inside when one is returned, and marks a change.
                tempHolder = New ComplexPolyOper(factor.insideParen.str, probInfo, False, False, False, False, False, False, False, False, False, False, False).removeExtraParen
                If tempHolder.last <> "" Then
                    newPoly &= factor.getOpenParenType & tempHolder.last & factor.getCloseParenType

                Else
                    newPoly &= factor.getOpenParenType & factor.insideParen.str & factor.getCloseParenType
                End If
                If factor.power.isNotOne Then
                    newPoly &= "^" & factor.power.str & "^"
                End If
                changeMade = True
            Else
                newPoly &= factor.str
            End If
        Next
        If changeMade Then
            stepHolder.startPoly = cFactTxt.frontTerm.str
            stepHolder.add(newPoly, "Remove the extra parentheses.", 2, "", "", False, False, False)
        End If
        If stepHolder.last <> "" Then
            cFactTxt = New ComplexFactorStr(stepHolder.last)
        End If
        Return stepHolder
    End Function
    ''' <summary>
    ''' Builds the steps for n choose k: the formula with numbers filled in, then the three
    ''' factorials evaluated by FactorialOper, then the quotient simplified. Example: n = 4 and k =
    ''' 2 give "4!/(4-2)!2!", then "24/(2)(2)", which is handed to PolyOper.
    ''' </summary>
    Public Function combination(ByVal n As Integer, ByVal k As Integer) As StepHolder
        Dim tempHolder As New StepHolder(Nothing)
        Dim complexCombo As String
        Dim nk As Integer
        Dim nChooseK, nSelect, nkSelect As String
        complexCombo = n & "!/(" & n & "-" & k & ")!" & k & "!"

        tempHolder.add(complexCombo, "Test", 2, "", "", False, False, False)
        nk = n - k
        ' nSelect is k! and nkSelect is (n-k)!; both go below the bar, with n! above it.
        nChooseK = New FactorialOper(n & "!", probInfo).simplify.last
        nSelect = New FactorialOper(k & "!", probInfo).simplify.last
        nkSelect = New FactorialOper(nk & "!", probInfo).simplify.last
        complexCombo = nChooseK & "/(" & nSelect & ")(" & nkSelect & ")"
        tempHolder.add(complexCombo, "Test", 2, "", "", False, False, False)
        tempHolder.merge(New PolyOper(complexCombo, probInfo).simplify)
        Return tempHolder
    End Function
    ''' <summary>
    ''' Raises one plain factor to an outer power. With a factor power of 1 the outer power is just
    ''' attached; otherwise the two exponents are shown as a product between the base with an
    ''' opening "^" and a closing "^", then that product is simplified, so an exponent 2 under an
    ''' outer power 3 becomes 6.
    ''' </summary>
    Public Function expandExpToFactor(ByVal fact As FactorStr, ByVal power As PowStr) As StepHolder
        Dim tempHolder As New StepHolder(Nothing)
        Dim line As String
        Dim newAnswer As String
        line = "Expand the exponent of #" & power.str & "# to the inside factor #" & fact.str & "#."
        If Not fact.power.isNotOne Then
            tempHolder.add(fact.str & "^" & power.str & "^", line, 2, "", "", False, False, False)
        Else
            tempHolder.startPoly = fact.factorStr & "^"
            tempHolder.endPoly = "^"

            newAnswer = "(" & fact.power.insideParen.str & ")(" & power.insideParen.str & ")"
            tempHolder.add(newAnswer, line & "  To expand the exponent, multiply the exponents together.", 2, "", "", False, False, False)
            Dim bigHolder As StepHolder
            bigHolder = New PolyOper(newAnswer, probInfo).simplify
            bigHolder.changeToHighSetMedLow("Simplify the exponent of #" & fact.factorStr & "#.")
            tempHolder.merge(bigHolder)
        End If
        Return tempHolder
    End Function
    ''' <summary>
    ''' Applies a power to a special factor by replacing it with a placeholder variable, raising and
    ''' simplifying that placeholder as a polynomial, and then putting the original factor text back
    ''' into every step.
    ''' </summary>
    Function expandToSpecialFactor(ByVal fact As FactorStr, ByVal power As PowStr) As StepHolder
        Dim stepHolder As New StepHolder(Nothing)
        Dim newAnswer As String
        Dim replacer As New StepReplacer
        newAnswer = replacer.replaceOutFactor(New ComplexFactorStr(fact.str), False) & "^" & power.str & "^"
        Dim tempHolder As StepHolder = New PolyOper("(" & newAnswer & ")", probInfo).simplify
        For Each replace As String In replacer.used
            tempHolder.replaceVarWithValue(replace, replacer(replace), "")
        Next
        stepHolder.merge(tempHolder)
        Return stepHolder
    End Function
    ''' <summary>
    ''' Turns a root into a power and applies the outer exponent: the radicand in parentheses is
    ''' written with exponent 1/index, the whole raised to the outer power, then 1/index times the
    ''' outer power is simplified while the radicand stays in front. A square root raised to 4 gets
    ''' exponent 1/2 times 4, which simplifies to 2. A last pass simplifies the resulting power as a
    ''' whole.
    ''' </summary>
    Function expandToRootFactor(ByVal fact As FactorStr, ByVal power As PowStr) As StepHolder
        Dim tempHolder As New StepHolder(Nothing)
        Dim newAnswer As String
        Dim temp As New RootExprStr(fact.str)
        Dim operation As String, line As String
        newAnswer = "((" & temp.insideRootParen & ")^1/" & temp.index & "^)^" & power.str & "^"
        line = "A radical can be rewritten as a factor with a fractional exponent.  The exponent is written as the inverse of the index of the radical, in this case #1/" & temp.index & "#."
        tempHolder.add(newAnswer, line, 2, "", "", False, False, False)
        operation = "1/" & temp.index & "*" & power.str
        tempHolder.startPoly = "(" & temp.insideRootParen & ")^"
        tempHolder.endPoly = "^"
        Dim newHolder As StepHolder = New PolyOper(operation, probInfo).simplify
        tempHolder.merge(newHolder)
        tempHolder.startPoly = ""
        tempHolder.endPoly = ""
        tempHolder.merge(New PolyOper(tempHolder.last, probInfo).simplify)
        Return tempHolder
    End Function
    ''' <summary>
    ''' Looks only at a single factor whose parentheses hold two terms with trig and an imaginary
    ''' part; the term with an imaginary part goes to RealPart and the other to ImagPart, each
    ''' parsed as a TrigTermStr, and no steps are added.
    ''' </summary>
    Function checkTrigForm() As StepHolder
        Dim tempHolder As New StepHolder(Nothing)
        If cFactTxt.factorCount = 1 Then
            Dim factor As FactorStr = cFactTxt.getFactor(0)
            If factor.insideParen.hasTrig And factor.insideParen.hasImag And factor.insideParen.numberOfTerms = 2 Then
                Dim RealPart As ExprStr
                Dim ImagPart As ExprStr
                For Each term As ExprStr In factor.insideParen.getExprAll
                    If term.hasImag Then
                        RealPart = New ExprStr(term.str)
                    Else
                        ImagPart = New ExprStr(term.str)
                    End If
                Next
                'get the regular trig form of the number so we know what well be looking at
                Dim trigRF As New TrigTermStr(ImagPart.str)


                Dim trigImIF As New TrigTermStr(RealPart.str)
            End If
        End If
        Return tempHolder
    End Function
    ''' <summary>
    ''' Calls combineSingleTermFactors until it adds no steps, rebuilding cFactTxt from the last
    ''' step before each call so every pass sees the previous change.
    ''' </summary>
    Private Function combineSingleFactors() As StepHolder
        Dim tempHolder As New StepHolder(Nothing)
        Do
            If tempHolder.last <> "" Then
                cFactTxt = New ComplexFactorStr(tempHolder.last)
            End If
        Loop While tempHolder.merge(combineSingleTermFactors)

        Return tempHolder
    End Function
    ''' <summary>
    ''' Moves at most one single-term factor per call out of its parentheses and returns at once, so
    ''' combineSingleFactors calls it again for the next one. Eligible factors have one non-complex
    ''' term, power 1 and no root, percent or factorial. A non-fraction term is multiplied into a
    ''' front term other than 1 or moved to the front; a fraction term is multiplied onto the rest
    ''' of the expression.
    ''' </summary>
    Private Function combineSingleTermFactors() As StepHolder
        'only move single term factors that reside outside of a fraction
        Dim tempholder As New StepHolder(Nothing)
        Dim tempholder2 As New StepHolder(Nothing)
        Dim tempPoly As String
        For Each factor As FactorStr In cFactTxt.getFactors
            'if there is one term in the parens
            'and the parens does not have any fractions
            If factor.insideParen.numberOfTerms = 1 And Not factor.insideParen.isComplex And Not factor.power.isNotOne And Not factor.isRootFactor And Not factor.hasPercent _
                     And Not factor.hasFactorial Then

                'if it has a fraction in the parens
                If Not factor.insideParen.getExpr(0).isFraction Then
                    ' endPoly holds every other factor, those already passed (tempPoly) followed
                    ' by the rest, so the moved term is shown first.
                    tempholder.endPoly = tempPoly & cFactTxt.getRemainingFactors(factor)

                    'if factor remove the factor step
                    'else carry it on through
                    If Not cFactTxt.frontTerm.isOne Then
                        ' The product of the front term and the moved term is simplified inside
                        ' its own parentheses, ahead of the other factors; front term 3 with
                        ' factor (x) is first shown as "+3*x".
                        tempholder2.startPoly = "("
                        tempholder2.endPoly &= ")"
                        Dim oldTxt As String
                        ' A -1 front term is written out as "-1*" so the product has a numeric
                        ' coefficient.
                        If cFactTxt.frontTerm.isNegOne Then
                            oldTxt = "-1*" & factor.insideParen.str
                        Else
                            oldTxt = cFactTxt.frontTerm.str & "*" & factor.insideParen.str

                        End If

                        tempholder.add(oldTxt, "Remove the parentheses.", 2, "", "", False, False, False)

                        Dim finalHolder As StepHolder
                        finalHolder = New SimplePolyOper(oldTxt, probInfo, False, False, False, False, False, False, False, False, False, False, False, False).simplify
                        tempholder2.merge(finalHolder)

                        tempholder.merge(tempholder2)
                        Return tempholder

                    Else

                        ' A factor equal to 1 is dropped with an empty step, but only when
                        ' something else remains in the expression.
                        If New ExprStr(factor.insideParen.str).isOne And (cFactTxt.factorCount > 1 Or Not cFactTxt.frontTerm.isOne) Then
                            tempholder.add("", "Remove the factor of #1# from the expression.", 2, "", "", False, False, False)
                            Return tempholder
                        End If
                        Dim removeLine As String
                        ' When no other factors remain, or the term is factor 0 behind a front
                        ' term of 1, it already stands in front, so the explanation mentions only
                        ' the parentheses.
                        If cFactTxt.getRemainingFactors(factor) = "" Then
                            removeLine = "Remove the parentheses."
                        ElseIf (cFactTxt.frontTerm.isOne) And factor.id = 0 Then
                            removeLine = "Remove the parentheses."
                        Else
                            removeLine = "Remove the parentheses and move the single term to the front of the expression."
                        End If

                        ' With "*" as the expression's joining operator, the term is written after
                        ' "*" with its leading plus removed.
                        If cFactTxt.oper = "*" Then
                            tempholder.add("*" & factor.insideParen.initStr.replaceFrontPlus, removeLine, 2, "", "", False, False, False)
                        Else

                            tempholder.add(factor.insideParen.str, removeLine, 2, "", "", False, False, False)
                        End If
                        Return tempholder
                    End If

                Else 'move the factor to the front of the fraction and carry it on through
                    ' A fraction term is appended as a multiplier after the front term, passed
                    ' factors and remaining factors, keeping its sign.
                    Dim tempPoly2 As String = cFactTxt.frontTerm.str & tempPoly & cFactTxt.getRemainingFactors(factor)
                    ' A front term that is only "+" with nothing after it counts as empty, so the
                    ' term is then written alone with its own sign.
                    If tempPoly2 = "+" Then tempPoly2 = ""
                    Dim line As String = "Multiply the factor by the rest of the expression to remove the fraction from the denominator.  To multiply by a factor in the denominator, multiply by #1# over the factor."
                    If tempPoly2 <> "" And tempPoly2 <> "*" Then
                        If factor.insideParen.getExpr(0).isNegative Then
                            tempPoly2 &= "*-" & factor.insideParen.getExpr(0).removeFrontOper
                        Else
                            tempPoly2 &= "*" & factor.insideParen.getExpr(0).removeFrontOper
                        End If
                    Else
                        ' When the left text is only "*", the term's leading plus is removed so
                        ' the result does not read "*+".
                        If tempPoly2 = "*" Then
                            tempPoly2 &= factor.insideParen.getExpr(0).initStr.replaceFrontPlus
                        Else
                            tempPoly2 &= factor.insideParen.getExpr(0).str
                        End If

                    End If
                    tempholder.add(tempPoly2, line, 3, "", "", False, False, False)
                    tempholder.merge(New PolyOper(tempPoly2, probInfo).simplify)
                    Return tempholder
                End If

            End If
            ' tempPoly collects the factors already passed, which a later step places in endPoly.
            tempPoly &= factor.str
        Next
        If tempholder.last <> "" Then
            cFactTxt = New ComplexFactorStr(tempholder.last)
        End If
        Return tempholder
    End Function
    ''' <summary>
    ''' Unwraps a single-term factor with nested parentheses only when the front term is 1, the
    ''' power is 1, the term is not negative and has no fraction, so no sign or exponent has to
    ''' move. A root keeps its radical sign.
    ''' </summary>
    Private Function removeExtraParenOnce() As StepHolder
        Dim tempholder As New StepHolder(Nothing)
        Dim tempPoly As String
        Dim changeMade As Boolean
        For Each factor As FactorStr In cFactTxt.getFactors
            If factor.insideParen.hasParen And factor.insideParen.numberOfTerms = 1 And Not factor.power.isNotOne And Not factor.insideParen.getExpr(0).isNegative And cFactTxt.frontTerm.isOne And Not factor.insideParen.hasFraction And Not factor.isRootFactor Then
                ' The inner text is added with its leading plus removed so it joins the preceding
                ' text directly.
                tempPoly &= factor.insideParen.initStr.replaceFrontPlus
                changeMade = True
            Else
                tempPoly &= factor.str
            End If
        Next
        If changeMade Then
            ' The front term is shown before the rebuilt factors and is not itself changed.
            tempholder.startPoly = cFactTxt.frontTerm.str
            tempholder.add(tempPoly, "Remove the extra parentheses.", 2, "", "", False, False, False)
        End If
        If tempholder.last <> "" Then
            cFactTxt = New ComplexFactorStr(tempholder.last)
        End If
        Return tempholder
    End Function
    ''' <summary>
    ''' Finds the first pair of factors whose insides are equivalent and shows them combined into
    ''' one factor whose exponent is the sum of both powers, with the other factors after it. Only
    ''' one pair is combined per call, and cFactTxt is not changed here; factor() rebuilds it from
    ''' the last step.
    ''' </summary>
    Private Function combineSimilarFactors(ByVal factor As ComplexFactorStr) As StepHolder
        Dim tempholder As New StepHolder(Nothing)
        Dim newPower As String
        Dim line As String
        Dim openParenType, closeParenType As String
        ' counted is indexed by factor id, with upper bound factorCount + 1; it marks factors
        ' already merged or already placed in nextStartPoly, so no factor is used twice.
        Dim counted(factor.factorCount + 1) As Boolean
        If factor.factorCount > 1 Then
            Dim nextStartPoly As String
            nextStartPoly = factor.frontTerm.str
            For Each factor1 As FactorStr In factor.getFactors
                Dim counter As Boolean = False
                For Each factor2 As FactorStr In factor.getFactors
                    'if neither has ever been counted then count them
                    'if they are eqivalent AND do not have the same id
                    If factor1.insideParen.isEquivalentTo(factor2.insideParen) And factor1.id <> factor2.id And Not counted(factor1.id) And Not counted(factor2.id) Then
                        counted(factor1.id) = True
                        counted(factor2.id) = True

                        ' The powers are joined with their signs and then simplified: powers 2 and
                        ' 3 give "+2+3", which simplifies to 5, shown between "(" base ")^" and
                        ' "^".
                        newPower = factor1.power.addplus & factor2.power.addplus
                        line = "Combine the two common factors of #" & factor1.str & "# by adding the exponents."
                        openParenType = factor1.getOpenParenType
                        closeParenType = factor1.getCloseParenType

                        Dim newFactorStr As String = openParenType & factor1.insideParen.str & closeParenType & "^"

                        ' The combined factor is shown after the front term and the factors passed
                        ' before factor1; endPoly lists only factors not yet counted, which leaves
                        ' both merged factors out.
                        tempholder.startPoly = nextStartPoly & newFactorStr
                        tempholder.endPoly = "^"
                        For Each current As FactorStr In factor.getFactors
                            If Not counted(current.id) Then
                                tempholder.endPoly &= current.str
                            End If
                        Next
                        tempholder.add(newPower, line, 3, "", "", False, False, False)
                        'simplify if you have to
                        Dim bigHolder As New StepHolder(Nothing)
                        bigHolder = New SimplePolyOper(newPower, probInfo, False, False, False, False, False, False, False, False, False, False, False, False).simplify
                        ' When simplifying the sum takes more than one step, those steps drop to
                        ' detail level 3, and the last step then gets the combining explanation at
                        ' level 2.
                        If bigHolder.stepCount > 1 Then
                            'get the detail level to high set med low
                            bigHolder.changeDetailLevel(3, False)
                        End If
                        tempholder.merge(bigHolder)
                        tempholder.changeDetailLevelLastStep(2, line)
                        counter = True
                        nextStartPoly &= tempholder.last
                        Return tempholder
                    End If

                Next
                ' A factor with no partner is marked counted and appended to nextStartPoly, so a
                ' later combined step shows it on the left.
                If Not counter And Not counted(factor1.id) Then
                    nextStartPoly &= factor1.str
                    counted(factor1.id) = True
                End If
            Next
        End If

        Return tempholder
    End Function
    Function integrate(ByVal var As String, ByVal intStr As IntegralStr, ByVal noBar As Boolean) As StepHolder Implements IOperations.integrate

    End Function
End Class
