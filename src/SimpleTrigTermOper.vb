''' <summary>
''' Produces worked-solution steps for one trigonometric or hyperbolic term: simplifying, limits,
''' derivatives, integrals, sin/cos conversion, multiple-angle rewrites, inverse values, and
''' amplitude, period and shifts. The term is parsed once into cTrigTxt, and each public method
''' returns a StepHolder of rewritten expressions with explanation text for the caller to merge.
''' simplifyInside, doubleTripleAngleFormulas and findPeriodPhaseAmplitude replace cTrigTxt with
''' their result, so later calls on the same instance see the rewritten term. simplify runs these
''' stages in a fixed order and then hands the term to the per-function operators such as SinOper
''' and CosOper. ProblemInfo is shared state: the double-angle flags are read and set through it.
''' </summary>
Public Class SimpleTrigTermOper
    Inherits ExprOperBase

    ''' <summary>
    ''' The term being worked on, in the string notation seen throughout: "@" and the function type,
    ''' an optional "^power^", the argument, then a closing "&amp;". Several methods reassign it, so
    ''' it holds the latest rewrite rather than the constructor input.
    ''' </summary>
    Private cTrigTxt As TrigTermStr
    ''' <summary>
    ''' When True, simplify skips convertToSinCos.
    ''' </summary>
    Private _noSinCos As Boolean
    ''' <summary>
    ''' When True, simplify skips both the multiple-angle stage and the sum/difference stage, and
    ''' derivative passes the flag on to TrigPolyOper.
    ''' </summary>
    Private _noDoubleTriple As Boolean

    ''' <summary>
    ''' Leaves cTrigTxt as Nothing. Of the methods here, only cotDoubleAngle does not read cTrigTxt.
    ''' </summary>
    Public Sub New(ByVal pInfo As ProblemInfo)
        probInfo = pInfo
    End Sub

    ''' <summary>
    ''' Both flags default to False, so every simplify stage is enabled unless the caller turns it
    ''' off.
    ''' </summary>
    Public Sub New(ByVal inStr As String, ByVal pInfo As ProblemInfo, Optional ByVal noSinCos As Boolean = False, Optional ByVal noDoubleTriple As Boolean = False)
        cTrigTxt = New TrigTermStr(inStr)
        probInfo = pInfo
        _noSinCos = noSinCos
        _noDoubleTriple = noDoubleTriple
    End Sub

    Public Function evaluateLimit(ByVal lim As String, ByVal var As String) As StepHolder
        Dim returnStep As StepHolder = New StepHolder(Nothing)

        If cTrigTxt.hasVariable(var) Then
            ' The power is written here even when it is one, unlike in simplifyInside.
            returnStep.startPoly = "@" & cTrigTxt.type & "^" & cTrigTxt.power.str & "^("
            returnStep.endPoly = ")&"

            ' The argument's limit is requested as a LIMIT...ENDLIMIT string that holds the
            ' variable, the target and the argument, so LimitOper parses the pieces from text.
            Dim tempStep As StepHolder = New LimitOper("LIMIT" & var & ":" & lim & "," & cTrigTxt.inside.str & "ENDLIMIT", probInfo).evaluateLimit(False)

            ' The inner limit's final step is re-tagged as MILD_DETAIL before its steps join this
            ' holder.
            tempStep.changeDetailLevelLastStep(DetailLevelEnum.MILD_DETAIL, False)
            returnStep.merge(tempStep)
        Else
            ' Without var, the limit equals the term's own value, so ordinary simplification gives
            ' the answer.
            returnStep.merge(New PolyOper(cTrigTxt.str, probInfo).simplify)

            ' An undefined value discards all simplification steps by starting a fresh holder. The
            ' result then holds only the infinity step, or nothing at all for types other than tan
            ' and cot.
            If returnStep.undefined Then
                returnStep = New StepHolder(Nothing)

                Dim infStr As String
                Dim dispStr As String

                If cTrigTxt.isTan() Then
                    ' A lim containing "^-" gives INFINITY. Any other lim, including one with no
                    ' side marker, gives -INFINITY.
                    If lim.IndexOf("^-") >= 0 Then
                        infStr = "INFINITY"
                        ' The wording of "negative side"/"positive side" is fixed by the branch
                        ' taken, not read back from lim.
                        dispStr = "The limit of #" & cTrigTxt.str & "# as #" & var & "# approaches #" & lim & "# from the negative side is #" & infStr & "#."
                    Else
                        infStr = "-INFINITY"
                        dispStr = "The limit of #" & cTrigTxt.str & "# as #" & var & "# approaches #" & lim & "# from the positive side is #" & infStr & "#."
                    End If
                    ' One NOT_VERY_DETAILED step carries both the infinity value and its
                    ' explanation.
                    returnStep.add(infStr, dispStr, DetailLevelEnum.NOT_VERY_DETAILED)

                ElseIf cTrigTxt.isCot() Then
                    ' For cot the markers are read the other way: "^+" gives INFINITY and
                    ' anything else gives -INFINITY.
                    If lim.IndexOf("^+") >= 0 Then
                        infStr = "INFINITY"
                        dispStr = "The limit of #" & cTrigTxt.str & "# as #" & var & "# approaches #" & lim & "# from the positive side is #" & infStr & "#."
                    Else
                        infStr = "-INFINITY"
                        dispStr = "The limit of #" & cTrigTxt.str & "# as #" & var & "# approaches #" & lim & "# from the negative side is #" & infStr & "#."
                    End If

                    returnStep.add(infStr, dispStr, DetailLevelEnum.NOT_VERY_DETAILED)
                End If
            End If
        End If

        Return returnStep
    End Function

    ''' <summary>
    ''' Only the argument is simplified. The coefficient, the function name, the power and the
    ''' original bracket style are kept in startPoly/endPoly, so every step from PolyOper is shown
    ''' inside the unchanged outer term. After merging, cTrigTxt is re-parsed from the framed
    ''' result.
    ''' </summary>
    Public Function simplifyInside() As StepHolder
        Dim returnStep As StepHolder = New StepHolder(Nothing)

        returnStep.startPoly = cTrigTxt.frontTerm.str & "@" & cTrigTxt.type
        ' A power of one is left out of the frame, so sin(x) is not shown as sin^1(x).
        If cTrigTxt.power.isNotOne Then returnStep.startPoly &= "^" & cTrigTxt.power.str & "^"

        ' The original opening and closing bracket characters are reused, so the argument keeps
        ' its own kind of bracket.
        If cTrigTxt.hasParen Then
            returnStep.startPoly &= cTrigTxt.getOpenParen
            returnStep.endPoly = cTrigTxt.getCloseParen & "&"
        Else
            returnStep.endPoly = "&"
        End If


        Dim tempStep As StepHolder = New PolyOper(cTrigTxt.inside.str, probInfo).simplify


        ' The front operator is stripped only for a one-term argument whose original first term
        ' and simplified first term are both non-negative, so a minus sign is never dropped.
        If cTrigTxt.inside.numberOfTerms = 1 Then
            If Not cTrigTxt.inside.getExpr(0).isNegative And Not New PolyStr(tempStep.last).getExpr(0).isNegative Then
                tempStep.removeFrontOper()
            End If
        End If

        returnStep.merge(tempStep)

        ' An empty last step means nothing changed, and the old cTrigTxt is kept. Otherwise later
        ' stages of simplify, and any later call, work on the simplified term.
        If returnStep.last <> "" Then cTrigTxt = New TrigTermStr(returnStep.last)
        Return returnStep
    End Function

    ''' <summary>
    ''' The stages run in a fixed order: simplifying the argument, multiple-angle formulas, sin/cos
    ''' conversion, the per-function operator, then sum/difference. Any step produced by the first
    ''' stages returns before conversion, so a call that only tidies the argument ends there.
    ''' </summary>
    Public Function simplify() As StepHolder
        Dim returnStep As StepHolder = New StepHolder(Nothing)

        returnStep.merge(simplifyInside())

        ' A finished problem or an indeterminate form from the argument stops all further
        ' rewriting.
        If returnStep.problemComplete Then Return returnStep
        If returnStep.indeterminateForm Then Return returnStep
        ' The multiple-angle stage is skipped when the constructor flag is set or when
        ' ProblemInfo.insertedDoubleAngle is already True.
        If Not _noDoubleTriple And Not probInfo.insertedDoubleAngle Then returnStep.merge(doubleTripleAngleFormulas())

        ' Reached with steps present when either simplifyInside or the angle formulas changed the
        ' term. In both cases the call returns here.
        If returnStep.last <> "" Then Return returnStep

        ' convertToSinCos only records a step and leaves cTrigTxt unchanged. For example, tan is
        ' shown as sin/cos, but the dispatch below still picks TanOper from the original type.
        If Not _noSinCos Then returnStep.merge(convertToSinCos()) 'convert to sin, cos

        ' Each arc type goes to the same operator class as its base function. Hyperbolic types and
        ' any other type match no branch and get no operator step.
        If cTrigTxt.isSin() Or cTrigTxt.isArcSin() Then
            returnStep.merge(New SinOper(cTrigTxt.str, probInfo).simplify)
        ElseIf cTrigTxt.isCos() Or cTrigTxt.isArcCos() Then
            returnStep.merge(New CosOper(cTrigTxt.str, probInfo).simplify)
        ElseIf cTrigTxt.isTan() Or cTrigTxt.isArcTan() Then
            returnStep.merge(New TanOper(cTrigTxt.str, probInfo).simplify)
        ElseIf cTrigTxt.isCsc() Or cTrigTxt.isArcCsc() Then
            returnStep.merge(New CscOper(cTrigTxt.str, probInfo).simplify)
        ElseIf cTrigTxt.isSec() Or cTrigTxt.isArcSec() Then
            returnStep.merge(New SecOper(cTrigTxt.str, probInfo).simplify)
        ElseIf cTrigTxt.isCot() Or cTrigTxt.isArcCot() Then
            returnStep.merge(New CotOper(cTrigTxt.str, probInfo).simplify)
        ElseIf cTrigTxt.isCis() Then
            returnStep.merge(New CisOper(cTrigTxt.str, probInfo).simplify)
        End If

        ' A solution from the per-function operator skips the sum/difference expansion.
        If returnStep.problemComplete Then Return returnStep

        ' Sum/difference expansion shares the _noDoubleTriple switch with the multiple-angle
        ' stage.
        If Not _noDoubleTriple Then returnStep.merge(sumDifference)

        Return returnStep
    End Function

    Public Function productToSum() As StepHolder

    End Function

    ''' <summary>
    ''' Runs only for an argument with two or more terms and no infinity, and hands it to the
    ''' matching operator's sumDiff. Types other than sin, cos, tan, sec and cot return an empty
    ''' holder.
    ''' </summary>
    Public Function sumDifference() As StepHolder
        Dim returnStep As StepHolder = New StepHolder(Nothing)

        If cTrigTxt.inside.numberOfTerms >= 2 And Not cTrigTxt.hasInfinity Then
            If cTrigTxt.isSin() Then
                returnStep.merge(New SinOper(cTrigTxt.str, probInfo).sumDiff())
            ElseIf cTrigTxt.isCos() Then
                returnStep.merge(New CosOper(cTrigTxt.str, probInfo).sumDiff())
            ElseIf cTrigTxt.isTan() Then
                returnStep.merge(New TanOper(cTrigTxt.str, probInfo).sumDiff())
            ElseIf cTrigTxt.isSec() Then
                returnStep.merge(New SecOper(cTrigTxt.str, probInfo).sumDiff())
            ElseIf cTrigTxt.isCot() Then
                returnStep.merge(New CotOper(cTrigTxt.str, probInfo).sumDiff())
            End If
        End If
        Return returnStep
    End Function

    ''' <summary>
    ''' When the argument is not exactly var, or the power is not one, chainRule is tried first. The
    ''' derivative table is used only when that produced no step. In the table, the coefficient is
    ''' put back afterwards, and the result is simplified with TrigPolyOper.
    ''' </summary>
    Public Function derivative(ByVal var As String, ByVal implicit As ImplicitInfo, ByVal usedName As ArrayList, Optional ByVal firstStepStartStr As String = "") As StepHolder
        Dim returnStep As StepHolder = New StepHolder(Nothing)
        Dim usedIntConst As ArrayList = New ArrayList

        ' replaceFrontPlus makes an argument written "+x" compare equal to var "x".
        If cTrigTxt.inside.initStr.replaceFrontPlus <> var Or cTrigTxt.power.isNotOne Then returnStep.merge(chainRule(New ComplexExprStr(cTrigTxt.str), cTrigTxt.type, var, implicit, cTrigTxt.inside, cTrigTxt.power, usedName))

        Dim dFunStr As String
        Dim exampStr As String

        ' An empty last step covers both cases: chainRule was never called, or it returned
        ' nothing.
        If returnStep.last = "" Then
            If cTrigTxt.isSin() Then
                ' For the direct functions, the derivative reuses the original argument through
                ' insideWithParen. For example, sin(x) gives "+@cos(x)&".
                dFunStr = "+@cos" & cTrigTxt.insideWithParen & "&"
            ElseIf cTrigTxt.isArcSin() Then
                ' The arc formulas are written in var itself. This path is also reached when
                ' chainRule produced no step.
                dFunStr = "+1/~;2;(1-" & var & "^+2^)~"

            ElseIf cTrigTxt.isCos() Then
                dFunStr = "-@sin" & cTrigTxt.insideWithParen & "&"
            ElseIf cTrigTxt.isArcCos() Then
                dFunStr = "-1/~;2;(1-" & var & "^+2^)~"

            ElseIf cTrigTxt.isTan() Then
                dFunStr = "+@sec^+2^" & cTrigTxt.insideWithParen & "&"
            ElseIf cTrigTxt.isArcTan() Then
                dFunStr = "+1/(" & var & "^+2^+1)"

            ElseIf cTrigTxt.isCsc() Then
                dFunStr = "-@csc" & cTrigTxt.insideWithParen & "&@cot" & cTrigTxt.insideWithParen & "&"
            ElseIf cTrigTxt.isArcCsc() Then
                dFunStr = "-1/" & var & "~;2;(" & var & "^+2^-1)~"

            ElseIf cTrigTxt.isSec() Then
                dFunStr = "+@sec" & cTrigTxt.insideWithParen & "&@tan" & cTrigTxt.insideWithParen & "&"
            ElseIf cTrigTxt.isArcSec() Then
                dFunStr = "+1/" & var & "~;2;(" & var & "^+2^-1)~"

            ElseIf cTrigTxt.isCot() Then
                dFunStr = "-@csc^+2^" & cTrigTxt.insideWithParen & "&"
            ElseIf cTrigTxt.isArcCot() Then
                dFunStr = "-1/(" & var & "^+2^+1)"

            ElseIf cTrigTxt.isSinh() Then
                ' For the hyperbolic types, the exact power string "-1" selects the formula
                ' written in var. Any other power uses the formula built from the argument.
                If cTrigTxt.power.str = "-1" Then
                    dFunStr = "+1/~;2;(1-" & var & "^+2^)~"
                Else
                    dFunStr = "+@coh" & cTrigTxt.insideWithParen & "&"
                End If
            ElseIf cTrigTxt.isCosh() Then
                If cTrigTxt.power.str = "-1" Then
                    dFunStr = "-1/~;2;(1-" & var & "^+2^)~"
                Else
                    dFunStr = "+@sih" & cTrigTxt.insideWithParen & "&"
                End If
            ElseIf cTrigTxt.isTanh() Then
                If cTrigTxt.power.str = "-1" Then
                    dFunStr = "+1/(" & var & "^+2^+1)"
                Else
                    dFunStr = "+@seh^+2^" & cTrigTxt.insideWithParen & "&"
                End If

            ElseIf cTrigTxt.isCsch() Then
                If cTrigTxt.power.str = "-1" Then
                    dFunStr = "-1/" & var & "~;2;(" & var & "^+2^+1)~"
                Else
                    dFunStr = "-@csh" & cTrigTxt.insideWithParen & "&@cth" & cTrigTxt.insideWithParen & "&"
                End If

            ElseIf cTrigTxt.isSech() Then
                If cTrigTxt.power.str = "-1" Then
                    dFunStr = "+1/" & var & "~;2;(" & var & "^+2^+1)~"
                Else
                    dFunStr = "-@seh" & cTrigTxt.insideWithParen & "&@tah" & cTrigTxt.insideWithParen & "&"
                End If
            ElseIf cTrigTxt.isCoth() Then
                If cTrigTxt.power.str = "-1" Then
                    dFunStr = "-1/(" & var & "^+2^+1)"
                Else
                    dFunStr = "-@csh^+2^" & cTrigTxt.insideWithParen & "&"
                End If
            End If

            ' A coefficient free of var is put back around the table result: the numerator's front
            ' term is multiplied in and the denominator's front term divides. A coefficient of
            ' one, or one containing var, leaves dFunStr as it is.
            If Not cTrigTxt.frontExpr.isOne And Not cTrigTxt.frontExpr.hasVariable(var) Then
                Dim temp As ComplexExprStr = New ComplexExprStr(dFunStr)
                ' If either the term or the formula is negative, the formula's sign is moved to
                ' the front and the coefficient goes inside the brackets, so the sign is not
                ' buried after the coefficient.
                If cTrigTxt.isNegative Or temp.isNegative Then
                    dFunStr = temp.oper & "(" & cTrigTxt.numerator.frontTerm.str & temp.removeFrontOper & ")"
                Else
                    dFunStr = cTrigTxt.numerator.frontTerm.str & "(" & temp.str & ")"
                End If

                If cTrigTxt.isFraction Then dFunStr &= "/" & cTrigTxt.denominator.frontTerm.str
            End If

            exampStr = "The derivative of #" & cTrigTxt.str & "# is #" & dFunStr & "#."
            ' The first step is shown as "d/dvar term=" followed by the formula, and the
            ' TrigPolyOper steps that follow tidy it.
            returnStep.startPoly = "d/d" & var & " " & cTrigTxt.str & "="
            returnStep.add(dFunStr, exampStr, DetailLevelEnum.NOT_VERY_DETAILED)
            returnStep.merge(New TrigPolyOper(dFunStr, probInfo, False, True, _noDoubleTriple).simplify)
        End If
        Return returnStep

    End Function

    ''' <summary>
    ''' A definite integral (non-empty lower bound) gets an evaluation bar with both bounds in
    ''' endPoly, so every step shows them. If the argument is exactly var, a table entry is tried
    ''' and the coefficient is folded in. If no entry applies, the integral is rewritten by power:
    ''' power one or sec squared uses substitution; odd powers use a Pythagorean identity; even
    ''' sin/cos use the double-angle identity; cot/tan squared are rewritten through csc/sec
    ''' squared; other powers go to subRule.
    ''' </summary>
    Public Function integrate(ByVal var As String, ByVal intstr As IntegralStr, ByVal noBar As Boolean) As StepHolder
        Dim returnStep As StepHolder = New StepHolder(Nothing)
        Dim usedIntConst As ArrayList = New ArrayList

        If intstr.rangeLow.str <> "" Then returnStep.endPoly = "<A>bar," & intstr.rangeLow.str & "," & intstr.rangeHigh.str & "<a>"

        Dim integ As String
        Dim exampStr As String
        Dim temp As ComplexExprStr

        If cTrigTxt.inside.initStr.replaceFrontPlus = var Then
            If cTrigTxt.isSin() Then
                If Not cTrigTxt.power.isNotOne Then integ = "-@cos" & cTrigTxt.insideWithParen & "&"
            ElseIf cTrigTxt.isCos() Then
                If Not cTrigTxt.power.isNotOne Then integ = "@sin" & cTrigTxt.insideWithParen & "&"
            ElseIf cTrigTxt.isCsc() Then
                ' Powers are matched by their exact string, so only a power written "+2" selects
                ' the squared formulas.
                If cTrigTxt.power.str = "+2" Then
                    integ = "-@cot" & cTrigTxt.insideWithParen & "&"
                ElseIf Not cTrigTxt.power.isNotOne Then
                    integ = "+@log" & ChrW(2) & "e" & ChrW(3) & "(@sin(" & cTrigTxt.insideWithParen & "/2)&-@cos(" & cTrigTxt.insideWithParen & "/2)&)&"
                End If
            ElseIf cTrigTxt.isSec() Then
                If Not cTrigTxt.power.isNotOne Then
                    integ = "+@log" & ChrW(2) & "e" & ChrW(3) & "(@sec" & cTrigTxt.insideWithParen & "&+@tan" & cTrigTxt.insideWithParen & "&)&"
                ElseIf cTrigTxt.power.str = "+2" Then
                    integ = "+@tan" & cTrigTxt.insideWithParen & "&"
                End If
            ElseIf cTrigTxt.isTan() Then
                If Not cTrigTxt.power.isNotOne Then integ = "-@log" & ChrW(2) & "e" & ChrW(3) & "(|@cos" & cTrigTxt.insideWithParen & "&|)&"
            ElseIf cTrigTxt.isCot() Then
                If Not cTrigTxt.power.isNotOne Then integ = "+@log" & ChrW(2) & "e" & ChrW(3) & "(|@sin" & cTrigTxt.insideWithParen & "&|)&"
            ElseIf cTrigTxt.isSinh() Then
                If Not cTrigTxt.power.isNotOne Then integ = "@coh" & cTrigTxt.insideWithParen & "&"
            ElseIf cTrigTxt.isCosh() Then
                If Not cTrigTxt.power.isNotOne Then integ = "@sih" & cTrigTxt.insideWithParen & "&"
            ElseIf cTrigTxt.isCsch() Then
                If cTrigTxt.power.str = "+2" Then
                    integ = "-@cth" & cTrigTxt.insideWithParen & "&"
                End If
            ElseIf cTrigTxt.isSech() Then
                If Not cTrigTxt.power.isNotOne Then
                ElseIf cTrigTxt.power.str = "+2" Then
                    integ = "+@tah" & cTrigTxt.insideWithParen & "&"
                End If
            ElseIf cTrigTxt.isTanh() Then
                If Not cTrigTxt.power.isNotOne Then integ = "+@log" & ChrW(2) & "e" & ChrW(3) & "(@coh" & cTrigTxt.insideWithParen & "&)&"
            ElseIf cTrigTxt.isCoth() Then
                If Not cTrigTxt.power.isNotOne Then integ = "+@log" & ChrW(2) & "e" & ChrW(3) & "(|@sih" & cTrigTxt.insideWithParen & "&|)&"
            End If

            ' The coefficient is folded in only when a table entry matched and the coefficient is
            ' not one and does not contain var.
            If integ <> "" And Not cTrigTxt.frontExpr.isOne And Not cTrigTxt.frontExpr.hasVariable(var) Then
                temp = New ComplexExprStr(integ)
                ' With a negative term or a negative formula, a front term of one or an empty
                ' front term leaves integ untouched. A "+" formula is joined after the signed
                ' front term, and a "-" formula keeps its sign outside the brackets.
                If cTrigTxt.isNegative Or temp.isNegative Then
                    If Not cTrigTxt.numerator.frontTerm.isOne And cTrigTxt.numerator.frontTerm.str <> "" Then
                        If temp.oper = "+" Then
                            integ = cTrigTxt.numerator.frontTerm.addplus & temp.removeFrontOper
                        Else
                            integ = temp.oper & "(" & cTrigTxt.numerator.frontTerm.str & "" & temp.removeFrontOper & ")"
                        End If
                    End If
                Else
                    ' With both positive, the formula loses its leading operator and follows the
                    ' front term directly.
                    integ = cTrigTxt.numerator.frontTerm.str & "" & temp.removeFrontOper
                End If

                If cTrigTxt.isFraction Then integ &= "/" & cTrigTxt.denominator.frontTerm.str
            End If

            If integ <> "" Then
                exampStr = "The integral of #" & cTrigTxt.str & "# is #" & integ & "#."
                returnStep.add(integ, exampStr, DetailLevelEnum.NOT_VERY_DETAILED)
            End If
        End If

        ' integ stays Nothing when no table entry matched, or when the argument was not var.
        ' Visual Basic compares Nothing equal to "", so both cases reach the fallback.
        If integ = "" Then
            ' Substitution uses the argument as u. The result's last step, with its A tags and
            ' every "PLUSC" removed, is then simplified again.
            If Not cTrigTxt.power.isNotOne Or (cTrigTxt.isSec And cTrigTxt.power.isSquared) Then
                returnStep.merge(subRule(cTrigTxt, var, cTrigTxt.insideWithParen, intstr, noBar, "NOTHING"))
                returnStep.merge(New PolyOper(returnStep.removeATagsLast.Replace("PLUSC", ""), probInfo, False, False, False, False, False, False, False, False, True, False).simplify)

            ElseIf cTrigTxt.power.isOdd Then
                'use sin^2+cos^2=1 to simplify to u substitution integral
                Dim frontSinCos As String
                Dim inIntcommonVar As String
                Dim sinCosIntegrand As String

                If cTrigTxt.isSin() Then
                    frontSinCos = "@cos" & cTrigTxt.insideWithParen & "&"
                    inIntcommonVar = "(+1-@cos^+2^" & cTrigTxt.insideWithParen & "&)"
                    sinCosIntegrand = "+1-@cos^+2^" & cTrigTxt.insideWithParen & "&"
                ElseIf cTrigTxt.isCos() Then
                    frontSinCos = "@sin" & cTrigTxt.insideWithParen & "&"
                    inIntcommonVar = "(+1-@sin^+2^" & cTrigTxt.insideWithParen & "&)"
                    sinCosIntegrand = "+1-@sin^+2^" & cTrigTxt.insideWithParen & "&"
                ElseIf cTrigTxt.isSec() Then
                    frontSinCos = "@tan" & cTrigTxt.insideWithParen & "&"
                    inIntcommonVar = "(+1+@tan^+2^" & cTrigTxt.insideWithParen & "&)"
                    sinCosIntegrand = "+1+@tan^+2^" & cTrigTxt.insideWithParen & "&"
                ElseIf cTrigTxt.isTan() Then
                    frontSinCos = "@sec" & cTrigTxt.insideWithParen & "&"
                    inIntcommonVar = "(+@sec^+2^" & cTrigTxt.insideWithParen & "&-1)"
                    sinCosIntegrand = "+@sec^+2^" & cTrigTxt.insideWithParen & "&-1"
                End If

                ' The power string must convert with CInt. For power 5 the identity factor is
                ' raised to (5-1)/2 = 2, giving sin(x)(1-cos^2(x))^2. For power 3 the factor is
                ' left unraised.
                If CInt(cTrigTxt.power.str) > 3 Then
                    inIntcommonVar &= "^" & New PolyOper("(" & cTrigTxt.power.str & "-1)/2", probInfo).simplify.last & "^"
                End If

                ' The term without its power, times the identity factor, so one plain sin (or cos,
                ' sec, tan) stays as the factor that goes with du.
                Dim integrandWithU As String = cTrigTxt.numerator.frontTerm.str & "@" & cTrigTxt.typeAndInside() & "&" & inIntcommonVar

                If cTrigTxt.isFraction Then
                    integrandWithU &= "/" & cTrigTxt.denominator.str
                End If

                ' The rewrite and its substitution build up in a separate holder. They are merged
                ' only when subRule did not report cantUseSub, so a failed substitution leaves no
                ' rewrite step behind.
                Dim cosUintStep As StepHolder = New StepHolder(Nothing)
                cosUintStep.add(intstr(integrandWithU), "Rewrite the expression using the identity #" & sinCosIntegrand & "#.  It is useful to keep the extra factor of #" & cTrigTxt.type & "# in order to make a substitution of #u=" & frontSinCos & "#.")
                cosUintStep.merge(subRule(New ComplexExprStr(integrandWithU), var, frontSinCos, intstr, noBar, "NOTHING"))

                If cosUintStep.cantUseSub = False Then
                    returnStep.merge(cosUintStep)
                End If
            ElseIf cTrigTxt.power.isEven() Then
                If cTrigTxt.isSin() Or cTrigTxt.isCos() Then
                    'cos2x=1-2sin^2x so sin^2x=(1-cos2x)/2
                    'cos2x=2cos^2x-1 so cos^2x=(1+cos2x)/2
                    Dim doubleAngleExp As String
                    Dim doubleAngleIntegrand As String

                    Dim doubleAngleExpCos As String 'cos(2*x)
                    ' Doubles the argument for the cos(2u) identity; for example, x becomes 2x.
                    Dim insideMult2 As String = New PolyOper("(" & cTrigTxt.inside.str & ")(+2)", probInfo).simplify.last
                    If cTrigTxt.isSin() Then
                        doubleAngleExpCos = "@cos(" & insideMult2 & ")&"
                    ElseIf cTrigTxt.isCos() Then
                        doubleAngleExpCos = "@cos(" & insideMult2 & ")&"
                    End If

                    If doubleAngleExpCos <> "" Then
                        doubleAngleIntegrand = ""
                        If cTrigTxt.isSin() Then
                            doubleAngleIntegrand &= "(+1-" & doubleAngleExpCos & ")"
                        ElseIf cTrigTxt.isCos() Then
                            doubleAngleIntegrand &= "(+1+" & doubleAngleExpCos & ")"
                        End If

                        Dim denom As String = "2"

                        doubleAngleExp = doubleAngleIntegrand & "/" & denom
                        ' The power's inner string is divided by 2 through implicit numeric
                        ' conversion. For example, sin^4(x) gives 2, so the half-angle form is
                        ' squared, the bracket is expanded, and the denominator becomes 2^2.
                        Dim powerOf2 As String = CType(cTrigTxt.power, PowStr).insideParen.str / 2

                        ' powerOf2 is a String, compared with 1 numerically. For power 2 no
                        ' raising happens and denom stays "2".
                        If powerOf2 <> 1 Then
                            doubleAngleExp = "(" & doubleAngleExp & ")^" & powerOf2 & "^"

                            doubleAngleIntegrand = "(" & New PolyOper("(" & doubleAngleIntegrand & ")^" & powerOf2 & "^", probInfo, False, False, False, False, False, False, False, True, True).simplify.last & ")"
                            denom = New PolyOper("(" & denom & ")^" & powerOf2 & "^", probInfo, False, False, False, False, False, False, False, True, True).simplify.last.Replace("/+", "/")

                        End If

                        ' The coefficient and a denominator other than 1 are applied after the
                        ' power; for example, sin^2(x)/3 gets the denominator (3*2).
                        doubleAngleExp = cTrigTxt.numerator.frontTerm.str & doubleAngleExp
                        doubleAngleIntegrand = cTrigTxt.numerator.frontTerm.str & doubleAngleIntegrand
                        If Not cTrigTxt.denominator.frontTerm.isOne Then
                            doubleAngleExp &= "/" & cTrigTxt.denominator.frontTerm.str
                            denom = "(" & cTrigTxt.denominator.frontTerm.str & "*" & New MathString(denom).replaceFrontPlus & ")"
                        End If
                        returnStep.add(intstr(doubleAngleExp), "Since the power of #" & cTrigTxt.type & "# is even, use the double angle identity to simplify the integrand.", DetailLevelEnum.MILD_DETAIL)

                        ' Reached only if simplifying the raised denominator returned an empty
                        ' string. The brackets around the integrand are then removed.
                        If denom = "" Then
                            Dim insideParen As StepHolder = New ComplexPolyOper(doubleAngleIntegrand, probInfo).removeParen
                            If insideParen.last <> "" Then
                                doubleAngleIntegrand = insideParen.last
                            End If
                        End If

                        ' Multiplying by 1/denom lets PolyOper spread the denominator over each
                        ' term before integrating term by term.
                        doubleAngleIntegrand = New PolyOper(doubleAngleIntegrand & "*1/" & denom, probInfo, False, False, False, False, False, False, False, False, True, True).simplify.last
                        returnStep.add(intstr(doubleAngleIntegrand), "Simplify the integrand.")
                        returnStep.merge(New PolyOper(doubleAngleIntegrand, probInfo).integrate(var, intstr, True))

                        ' Marks the result so the integral's front term is ignored, because the
                        ' coefficient has already been folded into the integrand.
                        returnStep.ignoreIntegralFrontTerm = True
                    End If
                ElseIf cTrigTxt.isCot() And cTrigTxt.power.isSquared Then
                    Dim integrandWithU As String = cTrigTxt.numerator.frontTerm.str & "(" & "+@csc^+2^" & cTrigTxt.insideWithParen & "&-1)"
                    If cTrigTxt.isFraction() Then
                        integrandWithU &= "/" & cTrigTxt.denominator.str
                    End If

                    ' Every occurrence of the var text is replaced by ChrW(7) before StepReplacer
                    ' pulls out subexpressions. After simplification, each recorded name is put
                    ' back with replaceVarWithValue, and the integral steps are updated for the
                    ' ChrW(7) variable.
                    integrandWithU = integrandWithU.Replace(var, ChrW(7))
                    Dim cotIntStep As StepReplacer = New StepReplacer
                    integrandWithU = cotIntStep.replaceOutExpr(New ComplexPolyStr(integrandWithU))

                    returnStep.merge(New PolyOper(integrandWithU, probInfo).simplify)

                    For Each usedVar As String In cotIntStep.used
                        returnStep.replaceVarWithValue(usedVar, cotIntStep(usedVar), "")
                    Next

                    integrandWithU = returnStep.last

                    Dim oldIntStr As IntegralStr = New IntegralStr
                    oldIntStr.var = ChrW(7)
                    returnStep.updateIntegralSteps(oldIntStr)

                    ' The rewritten csc^2 minus 1 form is evaluated as a fresh integral by
                    ' IntegralOper.
                    returnStep.merge(New IntegralOper(returnStep.last, probInfo, True).evaluate)
                ElseIf cTrigTxt.isTan() And cTrigTxt.power.isSquared Then
                    ' tan^2 becomes sec^2 minus 1. The coefficient and denominator are reattached
                    ' only when the front expression is neither one nor empty.
                    Dim integrandWithU As String = "+@sec^+2^" & cTrigTxt.insideWithParen & "&-1"
                    If Not cTrigTxt.frontExpr.isOne And cTrigTxt.frontExpr.str <> "" Then
                        integrandWithU = cTrigTxt.numerator.frontTerm.str & "(" & integrandWithU & ")"
                        If cTrigTxt.isFraction() Then integrandWithU &= "/" & cTrigTxt.denominator.str
                    End If

                    returnStep.add(intstr(integrandWithU), "Replace #" & cTrigTxt.str & "# with #+@sec^+2^" & cTrigTxt.insideWithParen & "&-1#.")
                    returnStep.merge(New PolyOper(integrandWithU, probInfo).integrate(var, intstr, noBar))
                End If
            Else
                ' Powers that are neither one, odd nor even fall back to substitution with the
                ' argument as u.
                returnStep.merge(subRule(New ComplexExprStr(cTrigTxt.str), var, cTrigTxt.inside.str, intstr, noBar, "NOTHING"))
            End If
        End If

        Return returnStep

    End Function


    ''' <summary>
    ''' csc and sec are inverted. tan and cot become a ratio of sin and cos, each raised to the same
    ''' power, with the front term kept. Other types return an empty holder. cTrigTxt is not
    ''' updated, so callers still see the original type.
    ''' </summary>
    Public Function convertToSinCos() As StepHolder
        Dim returnStep As StepHolder = New StepHolder(Nothing)

        Dim convStr As String

        If cTrigTxt.isCsc() Or cTrigTxt.isSec() Then
            convStr = cTrigTxt.invert()
        ElseIf cTrigTxt.isTan() Then
            convStr = cTrigTxt.frontTerm.str & "@sin^" & cTrigTxt.power.str & "^" & cTrigTxt.insideWithParen & "&/@cos^" & cTrigTxt.power.str & "^" & cTrigTxt.insideWithParen & "&"
        ElseIf cTrigTxt.isCot() Then
            convStr = cTrigTxt.frontTerm.str & "@cos^" & cTrigTxt.power.str & "^" & cTrigTxt.insideWithParen & "&/@sin^" & cTrigTxt.power.str & "^" & cTrigTxt.insideWithParen & "&"
        End If

        If convStr <> "" Then
            returnStep.add(convStr, "Convert the #" & cTrigTxt.str & "# to its #sin/cos# equivalent.", DetailLevelEnum.MILD_DETAIL)
        End If
        Return returnStep
    End Function

    ''' <summary>
    ''' Needs a single-term argument that contains a variable. A coefficient divisible by 3 picks
    ''' the triple-angle formula and is tested first, so sin(6x) uses the triple angle with 2x.
    ''' Otherwise a coefficient divisible by 2 picks the double-angle formula. An even denominator,
    ''' or forceHalfAngle, picks the half-angle formula. Each case requires the relevant denominator
    ''' condition.
    ''' </summary>
    Public Function doubleTripleAngleFormulas(Optional ByVal forceHalfAngle As Boolean = False) As StepHolder
        Dim returnStep As StepHolder = New StepHolder(Nothing)

        If cTrigTxt.hasSingleInside And cTrigTxt.inside.hasVariableNoConst Then
            Dim singleInside As ComplexExprStr = cTrigTxt.singleInsideExpr
            Dim angStep As StepHolder = New StepHolder(Nothing)

            ' Mod on the Double value of the coefficient. A zero coefficient is excluded, because
            ' 0 Mod 3 is 0.
            If Not singleInside.numerator.frontTerm.isZero And singleInside.numerator.frontTerm.value.ToDouble Mod 3 = 0 And singleInside.denominator.frontTerm.isOne Then
                Dim angle As String

                If singleInside.numerator.frontTerm.vars <> "" Then
                    If singleInside.numerator.frontTerm.value.ToDouble <> 3 Then
                        ' The reduced angle is the quotient joined to the variables. For example,
                        ' 9x gives "3x", while exactly 3x gives just "x".
                        angle = singleInside.numerator.frontTerm.value.ToDouble / 3 & singleInside.numerator.frontTerm.vars
                    Else
                        angle = singleInside.numerator.frontTerm.vars
                    End If
                Else
                    angle = singleInside.numerator.frontTerm.value.ToDouble / 3
                End If

                ' The reduced angle is wrapped in the argument's original bracket characters with
                ' a leading sign added. Without brackets, the leading plus is removed.
                If New ExprStr(cTrigTxt.insideWithParen).hasParen Then
                    angle = cTrigTxt.getOpenParen & New MathString(angle).addplus & cTrigTxt.getCloseParen
                Else
                    angle = New MathString(angle).replaceFrontPlus
                End If

                If cTrigTxt.isSin() Then
                    angStep = New SinOper(probInfo).tripleAngle(angle)
                ElseIf cTrigTxt.isCos() Then
                    angStep = New CosOper(probInfo).tripleAngle(angle)
                ElseIf cTrigTxt.isTan() Then
                    angStep = New TanOper(probInfo).tripleAngle(angle)
                End If
            ElseIf Not singleInside.numerator.frontTerm.isZero And singleInside.numerator.frontTerm.value.ToDouble Mod 2 = 0 And singleInside.denominator.frontTerm.isOne Then
                Dim angle As String

                If singleInside.numerator.frontTerm.vars <> "" Then
                    If singleInside.numerator.frontTerm.value.ToDouble <> 2 Then
                        angle = singleInside.numerator.frontTerm.value.ToDouble / 2 & singleInside.numerator.frontTerm.vars
                    Else
                        angle = singleInside.numerator.frontTerm.vars
                    End If
                Else
                    angle = singleInside.numerator.frontTerm.value.ToDouble / 2
                End If

                If New ExprStr(cTrigTxt.insideWithParen).hasParen Then
                    angle = cTrigTxt.getOpenParen & New MathString(angle).addplus & cTrigTxt.getCloseParen
                Else
                    angle = New MathString(angle).replaceFrontPlus
                End If

                If cTrigTxt.isSin() Then
                    angStep = New SinOper(probInfo).doubleAngle(angle)
                ElseIf cTrigTxt.isCos() Then
                    angStep = New CosOper(probInfo).doubleAngle(angle)
                ElseIf cTrigTxt.isTan() Then
                    angStep = New TanOper(probInfo).doubleAngle(angle)
                ElseIf cTrigTxt.isCot() Then
                    ' cot uses the local helper. csc hands its whole term to CscOper instead of
                    ' the reduced angle.
                    angStep = cotDoubleAngle(angle)
                ElseIf cTrigTxt.isCsc() Then
                    angStep = New CscOper(cTrigTxt.str, probInfo).doubleAngle
                End If
            ElseIf forceHalfAngle Or (Not singleInside.numerator.frontTerm.isZero And singleInside.denominator.frontTerm.value.ToDouble Mod 2 = 0) Then
                'if the angle is equal to x/2 use the half-angle formula
                Dim angle As String = New PolyOper("2*" & singleInside.str, probInfo).simplify.last
                ' The half-angle case is entered for an even denominator or when forced. The
                ' argument is doubled first, so x/2 becomes x before halfAngle is called; cot
                ' uses csc(x)+cot(x) here.
                If cTrigTxt.isSin() Then
                    angStep = New SinOper(probInfo).halfAngle(angle)
                ElseIf cTrigTxt.isCos() Then
                    angStep = New CosOper(probInfo).halfAngle(angle)
                ElseIf cTrigTxt.isTan() Then
                    angStep = New TanOper(probInfo).halfAngle(angle)
                ElseIf cTrigTxt.isCot() Then
                    angStep = New StepHolder(Nothing)
                    angStep.add("@csc(" & angle & ")&+@cot(" & angle & ")&", "Simplify the expression using the half angle formula.")
                End If
            End If

            ' The operators receive only the angle, so the coefficient and the power are restored
            ' by the frame. For example, 2sin^2(2x) gets startPoly "2(" and endPoly ")^2^" around
            ' the expanded sin(2x).
            If Not cTrigTxt.frontTerm.isOne Then
                returnStep.startPoly = cTrigTxt.frontTerm.str & "("
                returnStep.endPoly = ")"
                If cTrigTxt.power.isNotOne Then
                    returnStep.endPoly &= "^" & cTrigTxt.power.str & "^"
                End If
            ElseIf cTrigTxt.power.isNotOne Then
                returnStep.startPoly = cTrigTxt.frontTerm.str & "("
                returnStep.endPoly = ")^" & cTrigTxt.power.str & "^"
            End If

            ' If no type matched, angStep is still empty, and the frame is left with no steps.
            returnStep.merge(angStep)
        End If

        ' Any rewrite sets ProblemInfo.replacedDoubleAngle and re-parses cTrigTxt from the framed
        ' result.
        If returnStep.last <> "" Then
            probInfo.replacedDoubleAngle = True
            cTrigTxt = New TrigTermStr(returnStep.last)
        End If

        Return returnStep
    End Function

    Public Function cotDoubleAngle(ByVal inside As String) As StepHolder
        'cot(2x)=[cot(x)-tan(x)]/2
        Dim returnStep As StepHolder = New StepHolder(Nothing)
        Dim arg As String = inside
        If Not New ExprStr(inside).hasParen Then arg = "(" & inside & ")"
        Dim doubleExp As String = "(@cot" & arg & "&-@tan" & arg & "&)/2"
        returnStep.add(doubleExp, "Simplify the expression using the double angle formula.")

        Return returnStep
    End Function

    ''' <summary>
    ''' A function and its arc form go to the same operator's inverse. Hyperbolic types match
    ''' nothing and get an empty holder.
    ''' </summary>
    Public Function inverseTrigVal(ByVal inVal As ComplexExprStr) As StepHolder
        Dim returnStep As StepHolder = New StepHolder(Nothing)
        If cTrigTxt.isArcSin() Or cTrigTxt.isSin() Then
            returnStep.merge(New SinOper(cTrigTxt.str, probInfo).inverse)
        ElseIf cTrigTxt.isArcCos() Or cTrigTxt.isCos() Then
            returnStep.merge(New CosOper(cTrigTxt.str, probInfo).inverse)
        ElseIf cTrigTxt.isArcTan() Or cTrigTxt.isTan() Then
            returnStep.merge(New TanOper(cTrigTxt.str, probInfo).inverse)
        ElseIf cTrigTxt.isArcCsc() Or cTrigTxt.isCsc() Then
            returnStep.merge(New CscOper(cTrigTxt.str, probInfo).inverse)
        ElseIf cTrigTxt.isSec() Or cTrigTxt.isArcSec() Then
            returnStep.merge(New SecOper(cTrigTxt.str, probInfo).inverse)
        ElseIf cTrigTxt.isCot() Or cTrigTxt.isArcCot() Then
            returnStep.merge(New CotOper(cTrigTxt.str, probInfo).inverse)
        End If

        Return returnStep
    End Function

    ''' <summary>
    ''' The term string is split into polynomial terms. With two terms, the one with a trig function
    ''' replaces cTrigTxt and the other becomes the vertical shift d. A single term gets d = "+0",
    ''' and more than two terms returns an empty holder. The argument must then be linear with
    ''' exactly one non-constant variable, or no steps are produced.
    ''' </summary>
    Public Function findPeriodPhaseAmplitude(Optional ByVal periodOnly As Boolean = False) As StepHolder
        Dim returnStep As StepHolder = New StepHolder(Nothing)
        Dim detailParen As PolyStr = New PolyStr(cTrigTxt.str)
        Dim vSh As String = ""
        If detailParen.numberOfTerms = 2 Then
            If detailParen.getExpr(0).hasTrig Then
                cTrigTxt = New TrigTermStr(detailParen.getExpr(0).str)
                vSh = detailParen.getExpr(1).str
            ElseIf detailParen.getExpr(1).hasTrig Then
                cTrigTxt = New TrigTermStr(detailParen.getExpr(1).str)
                vSh = detailParen.getExpr(0).str
            End If
        ElseIf detailParen.numberOfTerms > 2 Then
            Return returnStep
        Else
            vSh = "+0"
        End If

        If cTrigTxt.inside.isLinear Then
            ' The first argument term is taken as the variable term for b, and a second term, if
            ' present, as c.
            If cTrigTxt.inside.hasVariable And cTrigTxt.varListNoConstants.Count = 1 Then
                Dim var As String = CStr(cTrigTxt.varListNoConstants(0))

                Dim disM As String = "Use the form #a" & cTrigTxt.type & "(b" & var & "+c)+d# to find the amplitude, period, phase shift, and vertical shift."

                Dim ps As String
                If cTrigTxt.inside.numberOfTerms = 2 Then
                    ps = cTrigTxt.inside.getExpr(1).str
                Else
                    ps = "+0"
                End If

                Dim per As String = cTrigTxt.inside.getExpr(0).getExprExceptVar(var).str
                ' A bare variable leaves "" or "+" once the variable is removed, so b becomes
                ' "+1".
                If per = "" Or per = "+" Then per = "+1"

                Dim amp As String
                If cTrigTxt.frontExpr.isOne Then
                    amp = "+1"
                ElseIf cTrigTxt.frontExpr.isNegOne Then
                    amp = "-1"
                Else
                    amp = New ExprStr(cTrigTxt.frontExpr.str).cleanFraction
                End If

                'period, amplitude, and phase shift
                Dim periodStep As StepHolder = New StepHolder(Nothing)
                ' Example: 3sin(2x+4)-1 gives a=+3, b=+2, c=+4 and d=-1, and the phase shift below
                ' is -(+4)/(+2), which is -2.
                periodStep.add("y=a" & cTrigTxt.type & "(b" & var & "+c)+d<N>a=" & amp & "<n><N>b=" & per & "<n><N>c=" & ps & "<n><N>d=" & vSh & "<n>", disM)

                Dim periodStr As String = "Period=2`/|b|"

                Dim explanationPeriodStr As String = "The period of the function can be calculated using #2`/|b|#, where #b# is taken from the #a" & cTrigTxt.type & "(b" & var & "+c)+d# form of the function."
                periodStep.add(periodStr, explanationPeriodStr)
                periodStep.startPoly = "Period="

                periodStr = "2`/|" & per & "|"
                periodStep.add(periodStr, "Replace #b# with #" & per & "# in the formula for period.")
                ' The simplification's own steps are hidden at SHOW_NO_STEPS. Only its final step
                ' is re-labelled, at MILD_DETAIL and then NOT_VERY_DETAILED, so the period appears
                ' once with one explanation.
                Dim periodSolved As StepHolder = New PolyOper(periodStr, probInfo).simplify
                If periodSolved.last <> "" Then
                    periodSolved.changeDetailLevel(DetailLevelEnum.SHOW_NO_STEPS, False)
                    periodSolved.changeDetailLevelLastStep(DetailLevelEnum.MILD_DETAIL, "Solve the equation to find the period.")
                    periodSolved.changeDetailLevelLastStep(DetailLevelEnum.NOT_VERY_DETAILED, "Solve the equation to find the period.")

                    periodStep.merge(periodSolved)
                End If

                returnStep.merge(periodStep)

                ' periodStep is returned here, even though its steps were also merged into
                ' returnStep above.
                If periodOnly Then
                    Dim tempStep As StepHolder = New StepHolder(Nothing)
                    Return periodStep
                End If

                returnStep.startPoly = ""

                ' explanationPeriodStr is reused to build the closing summary. It starts with the
                ' period result, and each later result is appended in <N>...<n> markers.
                explanationPeriodStr = returnStep.last

                'Amplitude calculation
                periodStr = "Amplitude=A"
                Dim explanationStr As String = "The amplitude of the function is equal to #A# in the #a" & cTrigTxt.type & "(b" & var & "+c)+d# form of the function."

                returnStep.add(periodStr, explanationStr)

                ' The amplitude is the absolute value of a, so -3sin(x) reports 3.
                periodStr = "Amplitude=" & New ExprStr(amp).absNoSign
                explanationStr = "The amplitude of the function is #" & New ExprStr(amp).absNoSign & "#."

                returnStep.add(periodStr, explanationStr)

                explanationPeriodStr &= "<N>" & returnStep.last & "<n>"

                'phase shift calculation
                periodStr = "Phase Shift=-c/b"
                explanationStr = "The phase shift of the function can be calculated from #-c/b#, where #b# and #c# are taken from the #a" & cTrigTxt.type & "(b" & cTrigTxt.getVar(0) & "+c)# form of the function."

                returnStep.startPoly = ""
                returnStep.add(periodStr, explanationStr)

                periodStr = "-(" & ps & ")/(" & per & ")"
                returnStep.startPoly = "Phase Shift="
                returnStep.add(periodStr, "Replace the values of #c# and #b# in the equation for phase shift.")

                periodSolved = New PolyOper(periodStr, probInfo).simplify
                ' If simplifying -c/b returns nothing, no phase-shift result step or direction
                ' note is added.
                If periodSolved.last <> "" Then
                    periodStr = "Phase Shift=" & periodSolved.last
                    periodSolved.changeDetailLevel(DetailLevelEnum.SHOW_NO_STEPS, False)
                    periodSolved.changeDetailLevelLastStep(DetailLevelEnum.NOT_VERY_DETAILED, "Solve the equation to find the phase shift.")
                    periodSolved.changeDetailLevelLastStep(DetailLevelEnum.MILD_DETAIL, "Solve the equation to find the phase shift.")

                    returnStep.merge(periodSolved)

                    ' The direction note is appended to the text of the last step and chosen by
                    ' the sign of -c/b.
                    If New ExprStr(periodSolved.last).isNegative Then
                        returnStep.stepTextUnformat(returnStep.stepCount - 1) &= " (i.e. " & New ExprStr(periodSolved.last).absNoSign & " to the left)"

                    Else
                        returnStep.stepTextUnformat(returnStep.stepCount - 1) &= " (i.e. " & New ExprStr(periodSolved.last).absNoSign & " to the right)"
                    End If
                End If

                explanationPeriodStr &= "<N>" & returnStep.last & "<n>"

                'vertical shift
                returnStep.startPoly = ""

                periodStr = "Vertical Shift=d"
                returnStep.add(periodStr, "The vertical shift of the function is the equal to #d#.", DetailLevelEnum.MILD_DETAIL)
                periodStr = "Vertical Shift=" & vSh
                ' d is inserted as split off at the start, for example "-1" for 3sin(2x+4)-1.
                returnStep.add(periodStr, "Insert the value of #d# to find the vertical shift.")

                explanationPeriodStr &= "<N>" & returnStep.last & "<n>"

                returnStep.startPoly = ""
                ' The final step gathers the period, amplitude, phase shift and vertical shift
                ' into one summary.
                returnStep.add(explanationPeriodStr, "These are the values of the amplitude, period, and phase shift of the trigonometric function.")

            End If
        End If

        Return returnStep

    End Function
End Class
