''' <summary>
''' Simplifies a radical term, parsed once from the constructor string into cRootTxt, and records
''' each step for display. Of the IOperations members, only simplify and simplifyForLimit produce
''' steps, and both do it through removePerfectRoot. removePerfectRoot splits the radicand into a
''' leading term plus factors and picks a case: zero, index zero, one, a decimal value handled as a
''' fractional exponent, or a general case handled by findRootTerm. findRootTerm gets the numeric
''' perfect root from simpleRoot and splits each variable power by the index. The flags set in the
''' constructor choose imaginary and fractional-exponent handling throughout.
''' </summary>
Public Class RootTermOper
    Implements IOperations
    ''' <summary>
    ''' Parsed root term shared by every method. simpleRoot and the recursive call in findRootTerm
    ''' read its index instead of their own index argument. removePerfectRoot replaces it with its
    ''' own last result.
    ''' </summary>
    Dim cRootTxt As RootTermStr
    ''' <summary>
    ''' _varInRoot stops square roots of negative values from being turned into i. _deci sends
    ''' removePerfectRoot down the decimal fractional-exponent branch.
    ''' </summary>
    Dim _varInRoot, _deci As Boolean
    Dim probInfo As ProblemInfo
    ''' <summary>
    ''' When set, simpleRoot always uses the fractional-exponent path instead of searching for a
    ''' perfect-power factor.
    ''' </summary>
    Dim _forceReduce As Boolean

    Public Function checkConvergent(ByVal var As String, ByVal start As String, ByVal lim As String) As StepHolder Implements IOperations.checkConvergent
        Dim sh As New StepHolder(Nothing)
        Return sh
    End Function
    Public Function factor() As StepHolder Implements IOperations.factor
        Dim sh As New StepHolder(Nothing)
        Return sh
    End Function
    Public Function simplify() As StepHolder Implements IOperations.simplify
        Dim sh As New StepHolder(Nothing)
        sh.merge(removePerfectRoot)
        Return sh
    End Function
    Public Function evaluateLimit(ByVal lim As String, ByVal var As String) As StepHolder Implements IOperations.evaluateLimit
        Dim sh As New StepHolder(Nothing)
        Return sh
    End Function
    Public Function simplifyForLimit(ByVal var As String) As StepHolder Implements IOperations.simplifyForLimit
        Dim sh As New StepHolder(Nothing)
        sh.merge(simplify)
        Return sh
    End Function

    Public Function derivative(ByVal var As String, ByVal implicit As ImplicitInfo, ByVal usedName As ArrayList) As StepHolder Implements IOperations.derivative
        Dim sh As New StepHolder(Nothing)
        Return sh
    End Function
    ''' <summary>
    ''' The chosen branch adds one or more steps to sh. The last step's text is then parsed back
    ''' into cRootTxt, so repeated calls work on the already reduced radical.
    ''' </summary>
    Public Function removePerfectRoot() As StepHolder
        Dim bFact, ins, aFact As String
        Dim cir As New TermStr
        Dim inFactStr As String
        Dim cf As New ComplexFactorStr
        Dim sh As New StepHolder(Nothing)
        Dim step1 As New FactoringStepHolder
        ' The radicand is split into frontTerm (the leading term, with a numeric value and
        ' variables) and further factors. Most branches below test frontTerm first.
        cf = New ComplexFactorStr(cRootTxt.insideRootParen)
        Dim lParen As String = cRootTxt.insideRootOpenParen
        aFact = cRootTxt.insideRootCloseParen

        ' Order matters: a zero radicand wins over a zero index, and both are checked before the
        ' one and decimal cases can divide by the index.
        If cf.frontTerm.isZero Then
            sh.add("+0", "Any root of #0# is #0#.", 1)
        ElseIf cRootTxt.index = 0 Then
            sh.add("Undefined", "The #0th# root of an expression is undefined.", 1)
            sh.problemComplete = True
        ElseIf Not (cf.str = "") And cf.frontTerm.isOne And cf.factorCount = 0 And New PolyStr(cf.str).numberOfTerms = 1 Then
            ' A non-unit coefficient in front of the root is kept as a multiplier ahead of the
            ' result.
            If Not New ExprStr(cRootTxt.beforeRoot).isOne And Not cRootTxt.beforeRoot = "" Then
                sh.startPoly = cRootTxt.beforeRoot + "*"
            End If
            sh.add("+1", "Any root of #1# is #1#.", 1)
        ElseIf (cf.frontTerm.value.isDecimal Or _deci) And Not cf.frontTerm.value.isOne Then
            Dim roott As String
            Dim ack As Single

            ' Variables and remaining factors cannot be evaluated numerically, so endPoly puts
            ' them back inside the radical after the computed numeric root.
            If cf.factorCount > 0 Or Not (cf.frontTerm.vars = "") Then
                sh.startPoly = ""
                'put the whole division back in
                If Not cRootTxt.beforeRoot = "" Then
                    sh.endPoly = "*" + cRootTxt.beforeRoot
                End If
                sh.endPoly = sh.endPoly + "~" + lParen + cf.frontTerm.vars + _
                cf.getRemainingFactors(0) + aFact + "~" + cRootTxt.afterRoot

            End If
            ack = cf.frontTerm.value.ToDouble
            ' For square and cube roots the sign is dropped before exponentiation and restored
            ' afterwards, as i for index 2 or as a leading minus for index 3.
            If (cRootTxt.index = 2 Or cRootTxt.index = 3) And ack < 0 Then
                ack = Math.Abs(ack)
            End If
            roott = ack & "^" & 1 / cRootTxt.index & "^"
            If cRootTxt.index = 2 And Not cf.frontTerm.value.ToDouble >= 0 Then
                roott += "i"
            End If
            Dim ph As StepHolder = New PolyOper(roott, probInfo).simplify()
            ' For example, -27 with index 3 gives ack 27 and roott "27^0.3333333^". The simplified
            ' result then gets a "-" in place of its leading "+".
            If cRootTxt.index = 3 And cf.frontTerm.value.ToDouble < 0 Then
                sh.add("-" + ph.last.TrimStart("+"c), "Calculate the root of #" + cf.frontTerm.str _
                       + "#.  In this case, the root is #-" + roott + "#.", 2)
            Else
                sh.add(ph.last, "Calculate the root of #" + cf.frontTerm.str _
                   + "#.  In this case, the root is #" + roott + "#.", 2)
            End If


        Else
            ' startPoly and endPoly rebuild the radical notation around the step, in case nothing
            ' can be pulled out.
            sh.startPoly = cRootTxt.beforeRoot & "~;" & cRootTxt.index & ";" & lParen
            sh.endPoly = aFact + "~" + cRootTxt.afterRoot
            'take root of the front term
            step1.endPoly = cf.getRemainingFactors(0)
            step1.merge(findRootTerm(cf.frontTerm, cRootTxt.index, False))
            ' This branch runs only if findRootTerm produced a step or an outside term, and that
            ' outside term is not just +1. Otherwise sh keeps no new step.
            If (Not step1.last = "" Or Not step1.outTerm = "") And Not step1.outTerm = "+1" Then
                If Not New ValueStr(cRootTxt.index).isDecimal Then
                End If
                sh.endPoly = ""
                sh.startPoly = ""
                Dim insideTerm As String
                Dim addPlus As String
                ' The new radicand joins the part findRootTerm left inside with the factors of cf
                ' that were never examined. A leftover of exactly one is dropped.
                If Not New ExprStr(step1.insidefactor).isOne And Not cf.getRemainingFactors(0) + bFact = "" Then
                    insideTerm = step1.insidefactor + cf.getRemainingFactors(0) + bFact
                ElseIf New ExprStr(step1.insidefactor).isOne And Not cf.getRemainingFactors(0) + bFact = "" Then
                    insideTerm = cf.getRemainingFactors(0) + bFact
                ElseIf Not New ExprStr(step1.insidefactor).isOne Then
                    insideTerm = step1.insidefactor
                End If
                ' If nothing is left under the radical, the result is only the extracted term.
                ' Otherwise the term is followed by a radical with the same index around the
                ' leftover.
                If insideTerm = "1" Or insideTerm = "" Then
                    addPlus = New ExprStr(step1.outTerm).addplus
                ElseIf Not insideTerm = "" Then
                    addPlus = step1.outTerm & "~;" & cRootTxt.index & ";" & _
                            lParen + insideTerm + aFact + "~"
                End If

                sh.add(addPlus, "Take the " + cRootTxt.indexName + " root of #" + _
                cf.frontTerm.str + "# and remove the factor of #" + step1.outTerm + _
                "# from under the radical.", 2)
            Else
            End If
        End If
        If Not sh.last = "" Then
            cRootTxt = New RootTermStr(sh.last)
        End If
        ' Only the final step is set to detail level 1; the intermediate steps keep their own
        ' levels.
        sh.changeDetailLevelLastStep(1)
        Return sh
    End Function
    ''' <summary>
    ''' For each factor whose power reaches the index, floor(power/index) comes outside and power
    ''' mod index stays inside. For example, (x+1)^7^ with index 3 puts (x+1)^2^ outside and
    ''' (x+1)^1^ inside.
    ''' </summary>
    Public Function factorRoot(ByVal complexFact As ComplexFactorStr, ByVal index As Double, ByVal innerFront As String) As StepHolder
        Dim remainer, rootStr, lStr, addThis As String
        Dim factPower As Double
        Dim sh As New StepHolder(Nothing)
        lStr = "Pull out the perfect root factor from under the radical."
        For Each fact As FactorStr In complexFact.getFactors()
            If fact.power.str >= index Then
                factPower = Int(fact.power.str / index)
                Dim remain As Double = fact.power.str - (factPower * index)
                If remain <> 0 Then
                    remainer += "(" + fact.insideParen.str + ")^" + CStr(remain) + "^"
                End If
                rootStr += "(" + fact.insideParen.str + ")^" + CStr(factPower) + "^"
            Else
                remainer += fact.str
            End If
            ' Each factor adds a detail-level-3 step showing the running outside and inside parts,
            ' followed by the factors not yet processed.
            sh.endPoly = complexFact.getRemainingFactors(fact) + "~"
            sh.add(rootStr + "~" + innerFront + remainer, lStr, 3)
        Next

        ' The closing step repeats the combined result without trailing factors and is shown at
        ' level 1.
        sh.endPoly = ""
        addThis = rootStr + "~" + innerFront + remainer + "~"
        sh.add(addThis, lStr, 1)
        sh.changeDetailLevelLastStep(1)
        Return sh
    End Function

    ''' <summary>
    ''' Uses resultOnly mode and wraps the text of the last recorded step in a TermStr.
    ''' </summary>
    Public Function takeRoot(ByVal term As TermStr, ByVal index As Double) As TermStr
        'finds the perfect root term of given term
        Dim rootTerm As StepHolder = findRootTerm(term, index, True)
        Return New TermStr(rootTerm.last)
    End Function

    ''' <summary>
    ''' The result has outTerm, the part that comes out of the root, and insidefactor, what stays
    ''' under it. Empty and fractional terms return a holder with no steps.
    ''' </summary>
    Public Function findRootTerm(ByVal term As TermStr, ByVal index As Double, ByVal resultOnly As Boolean) As FactoringStepHolder
        'returns factoring step holder with the last (insideRoot~;index; (rootterm) remains)
        Dim r As New FactoringStepHolder
        Dim s As StepHolder = New StepHolder(Nothing)
        Dim remain, varNeed, rootTerm, dif, inFact As String
        Dim remPow As Double
        Dim pow As PowStr
        Dim j As New FactoringStepHolder
        If Not term.str = "" And Not New ExprStr(term.str).isFraction Then
            If term.isZero Then
                r.add("+0", "Any root of #0# is #0#.", 1)
                rootTerm = "+0"
            ElseIf term.isOne Then
                r.add("+1", "Any root of #1# is #1#.", 1)
                r.outTerm = "+1"
            Else
                ' The numeric value is swapped for the placeholder N so the recursive call handles
                ' it like a variable. N is then replaced with the original number in both the
                ' steps and outTerm.
                If term.value.hasExp() Then
                    'get root for the original term without value exponents
                    j = findRootTerm(New TermStr(term.value.str.Replace(term.value.numOnly, "N")), cRootTxt.index, True)
                    'put back exponents into the values
                    j.replaceVarWithValue("N", term.value.numOnly)
                    'replace N with value for outterm
                    j.outTerm = j.outTerm.Replace("N", term.value.numOnly)
                Else
                    'if no value with exponent, get perfect radical
                    j = simpleRoot(term.value.ToDouble, cRootTxt.index)
                End If

                ' simpleRoot's last step is either a lone root value or "perfectPart*remainder".
                ' Splitting on "*" gives the factor taken out and the leftover radicand.
                If Not j.last = "" And InStr(j.last, "*") <= 0 Then 'just value root
                    inFact = j.last
                    remain = "1"
                    rootTerm = j.outTerm
                    r.endPoly = term.vars
                    r.merge(j)
                ElseIf Not j.last = "" Then
                    Dim rt() As String = j.last.Split("*"c)
                    remain = rt(1)
                    inFact = rt(0)
                    'put the j into r as long
                    'as it is not equal to simplest factors
                    If Not New ExprStr(remain).isOne Then
                        r.endPoly = term.vars
                        r.merge(j)
                    End If
                    rootTerm = j.outTerm
                ElseIf Not term.value.hasExp Then
                    remain = term.value.ToDouble
                Else
                    remain = term.value.str
                End If

                'find the portion of the term with a perfect root
                r.endPoly = ""
                Dim varNum As Double
                ' Example: x^5 with index 2 and value 1 gives varNum 2 and remPow 1. That adds
                ' x^4^ to inFact and x^2^ to rootTerm, and remain becomes x^1^.
                For Each var As String In term.varList()
                    pow = New PowStr(term.getPower(var, 1).insideParen.str)
                    Dim outvarTerm As Boolean = False
                    If Not pow.isComplex Then 'no roots, whole numbers only
                        ' Negative powers qualify through Math.Abs. Int floors, so a power of -5
                        ' with index 2 gives varNum -3 and remPow 1.
                        If Math.Abs(CDbl(pow.str)) >= index Then
                            outvarTerm = True
                            varNum = Int(pow.str / index)
                            remPow = pow.str - (varNum * index)
                            If remPow <> 0 Then
                                ' A remainder of exactly 1 is only a placeholder and is cleared
                                ' before the first variable is appended.
                                If remain = "1" Then
                                    remain = ""
                                End If
                                remain += var + "^" + CStr(remPow) + "^"
                            End If

                            If varNum <> 0 Then
                                inFact += var + "^" + CStr(varNum * index) + "^"
                                rootTerm += var + "^" + CStr(varNum) + "^"
                            End If

                        Else 'power is less than index
                            If remain = "1" Then
                                remain = ""
                            End If
                            remain += var + "^" + pow.str + "^"
                        End If
                    Else 'variable to the power of complex (shouldn't happen yet)
                        If remain = "1" Then
                            remain = ""
                        End If
                        If remain = "-1" Then
                            remain = "-"
                        End If
                        remain += var + "^" + pow.str + "^"
                    End If
                Next
                ' The summary step shows the perfect-power part times the remainder, or just the
                ' perfect part when nothing remains.
                If inFact <> "" Then
                    If remain <> "1" Then
                        r.add(inFact + "*" + remain, "Find all the perfect root terms within the radical.", 3)
                    Else
                        r.add(inFact, "Find all the perfect root terms within the radical.", 3)
                    End If
                End If

                r.outTerm = rootTerm
                r.insidefactor = New MathString(remain).addplus
            End If
        End If
        Return r
    End Function
    ''' <summary>
    ''' Returns outTerm, the root taken out, and a last step of the form "perfectPower*remainder". A
    ''' value with no perfect-power factor above 1 and no sign to handle gives a holder with no
    ''' steps.
    ''' </summary>
    Public Function simpleRoot(ByVal val As Double, ByVal index As Double) As FactoringStepHolder
        'if value is negative the index is even
        'then factor as normal but use PolyOper.simplify for i^2^
        Dim f As New FactoringStepHolder
        Dim divPt, aFact, outBtxt As String
        ' Zero returns immediately, before any division by powers of i.
        If val = 0 Then
            outBtxt = "0"
            f.add(outBtxt, "Any root of #0# is #0#.", 3)
            Return f
        End If
        ' Example: val -4, index 2, with _forceReduce set and _varInRoot clear. negRoot is true,
        ' val becomes 4, outBtxt becomes "4^0.5^i", and PolyOper then evaluates it.
        If New ValueStr(index).isDecimal Or _forceReduce Then
            outBtxt = val & "^(1/" & index & ")"
            aFact = "The index of the radical expression can be represented as a fractional exponent."
            f.add(outBtxt, aFact, 2)
            Dim negRoot As Boolean = (index = 2 And val < 0 And Not _varInRoot)
            If index = 2 And val < 0 And Not _varInRoot Then
                val = Math.Abs(val)
            End If
            outBtxt = val & "^" & 1 / index & "^"
            If negRoot Then
                outBtxt += "i"
            End If
            aFact = "Divide #1# by " & index & " to get " & outBtxt & "."
            f.add(outBtxt, aFact, 2)
            Dim bb As StepHolder
            bb = New PolyOper(outBtxt, probInfo).simplify()
            f.outTerm = bb.last
            f.merge(bb)
            Return f
        Else
            ' absVal keeps val's sign. The divisibility test still works for negative input
            ' because an integer-valued negative quotient equals its CLng.
            Dim absVal As Double = val
            Dim igotit As Double
            ' The search starts at the index-th root of |val|, rounded by the Integer conversion,
            ' and counts down, so the largest perfect-power factor is found first. For 72 with
            ' index 2 it starts at 8 and stops at 6, since 72/36 = 2, giving outTerm 6 and step
            ' "36*2".
            For i As Integer = Math.Pow(Math.Abs(val), 1 / index) To 2 Step -1
                'divide the root term by the indexNum
                '        If one, then incorporate it into the solution
                igotit = absVal / Math.Pow(i, index)
                If absVal / Math.Pow(i, index) = CLng(absVal / Math.Pow(i, index)) Then
                    If val < 0 And Not _varInRoot And index = 2 Then
                        divPt = i & "i"
                        outBtxt = i ^ index & "i^2^" & "*" & Math.Abs(absVal / (i ^ index))
                    ElseIf val < 0 And index = 3 Then
                        divPt = "-" & i
                        If Math.Abs(absVal / (i ^ index)) <> 1 Then
                            outBtxt = "-" & i ^ index & "*" & Math.Abs(absVal / (i ^ index))
                        Else
                            outBtxt = "-" & i
                        End If
                    Else
                        divPt = i
                        outBtxt = i ^ index & "*" & absVal / (i ^ index)
                    End If
                    f.outTerm = New MathString(divPt).addplus
                    f.add(New MathString(outBtxt).addplus, "Factor the number within the radical into the perfect #" + cRootTxt.indexName + "# root portion and remainder.", 3)
                    Return f
                End If
            Next
            ' Without a perfect-power factor, only a negative square root still gives a result:
            ' the step i^2^ times |val|, with outTerm i.
            If val < 0 Then
                If index = 2 And Not _varInRoot Then
                    outBtxt = "i^2^" & "*" & Math.Abs(val)
                    f.add(outBtxt, "The square root of #-#1 is #i#.", 3)
                    f.outTerm = "i"
                    Return f
                End If
            End If
        End If

        Return f
    End Function

    ''' <summary>
    ''' Only parses the term and stores the flags; no simplification happens until simplify is
    ''' called.
    ''' </summary>
    Public Sub New(ByVal instr As String, ByVal pInfo As ProblemInfo, ByVal varInRoot As Boolean, ByVal deci As Boolean, Optional ByVal forceReduce As Boolean = False)
        cRootTxt = New RootTermStr(instr)
        _varInRoot = varInRoot
        probInfo = pInfo
        _deci = deci
        _forceReduce = forceReduce
    End Sub

    Public Function integrate(ByVal var As String, ByVal intStr As IntegralStr, ByVal noBar As Boolean) As StepHolder Implements IOperations.integrate

    End Function
End Class
