' Rewrites, simplifies and integrates a product of trigonometric and bracketed factors held as
' text, and returns each change as a StepHolder of explained steps. The text is parsed once into
' cTrigTxt. Each stage that produces a step reparses cTrigTxt from that step, so the next stage
' starts from the updated expression, and the order of calls in simplify matters. The per-factor
' stages walk the factors left to right: they rebuild a prefix and set startPoly and endPoly to
' the text before and after the factor being changed. integrate picks a direct antiderivative, a
' prepared u-substitution or integration by parts from the types and powers of one or two factors,
' and hands the actual work to subRule, intByParts and other operator classes.
Imports LybraVb
''' <summary>
''' In the strings built here, "@" opens a trig term and "&amp;" closes it, an exponent sits between
''' two "^" signs, and "#" marks math inside explanation text.
''' </summary>
Public Class TrigFactorOper
    Inherits ExprOperBase
    ''' <summary>
    ''' The product being worked on. Every stage except checkForPhythag and subInPhy reassigns it
    ''' when it yields a step, so later calls see the rewritten text. The one-argument constructor
    ''' leaves it Nothing.
    ''' </summary>
    Private cTrigTxt As ComplexTrigFactorStr
    ''' <summary>
    ''' Only passed on to SimpleTrigTermOper in convertToSinCos and simplifyEach.
    ''' </summary>
    Private _noSinCos As Boolean
    ''' <summary>
    ''' Passed to the trig and polynomial operators used for simplification. Together with a
    ''' non-calculus problem, it also lets simplify run the doubleAngle stage.
    ''' </summary>
    Private _noDoubleTriple As Boolean
    ''' <summary>
    ''' Sets only the problem info. cTrigTxt stays Nothing, so any method that reads it needs an
    ''' object built with the other constructor.
    ''' </summary>
    Public Sub New(ByVal pInfo As ProblemInfo)
        probInfo = pInfo
    End Sub
    Public Sub New(ByVal inStr As String, ByVal pInfo As ProblemInfo, _
            Optional ByVal noSinCos As Boolean = False, Optional ByVal noDoubleTriple As Boolean = False)
        ' The input is parsed here once, and both flags default to False.
        cTrigTxt = New ComplexTrigFactorStr(inStr)
        probInfo = pInfo
        _noSinCos = noSinCos
        _noDoubleTriple = noDoubleTriple
    End Sub
#Region "Integrate"
    Public Function subInPhy() As StepHolder
        Dim total As New StepHolder
        Dim otherTrig As Object
        Dim sHold As New StepHolder
        ' Non-trig factors seen so far collect in otherTrig. That text becomes the startPoly of
        ' any step made for a later trig factor, while getRemainingFactors gives the endPoly.
        For Each fact As FactorStr In cTrigTxt.getFactors
            If fact.isTrigFactor Then
                sHold = New TrigExprOper(fact.str, probInfo).subInPhy
                total.startPoly = otherTrig
                total.endPoly = cTrigTxt.getRemainingFactors(fact)
                ' A step from TrigExprOper ends the search at once. Otherwise the Pythagorean rule
                ' is tried on the factor's bracketed contents.
                If sHold.last <> "" Then
                    total.merge(sHold)
                    Return total
                End If
                sHold = New StepHolder
                For Each expr As ExprStr In fact.insideParen.getExprAll
                    sHold.endPoly = fact.insideParen.getRemainingExpr(expr)
                    ' The first non-empty result of subInPythag(1) is merged and returned. If no
                    ' term gives one, the loop moves on to the next factor, and an empty total
                    ' means nothing applied.
                    Dim s1 As StepHolder = New TrigPolyOper(fact.insideParen.str, probInfo).subInPythag(1)
                    If s1.last <> "" Then
                        sHold.merge(s1)
                        total.merge(s1)
                        Return total
                    End If
                Next
            Else
                otherTrig &= fact.str
            End If
        Next
        Return total
    End Function
    ''' <summary>
    ''' Chooses an integration method for cTrigTxt by factor count. Two factors with the same
    ''' argument get a direct antiderivative, a setup-and-rewrite u-substitution or integration by
    ''' parts. A single factor tries substituting its argument first. intStr and noBar are passed
    ''' through unchanged.
    ''' </summary>
    Public Function integrate(ByVal var As String, ByVal intStr As IntegralStr, ByVal noBar As Boolean) As StepHolder
        Dim total As New StepHolder
        Dim expString, s3 As String
        Dim sHold As New StepHolder
        If cTrigTxt.factorCount = 2 Then
            Dim f1 As FactorStr = cTrigTxt.getFactor(0)
            Dim f2 As FactorStr = cTrigTxt.getFactor(1)
            If f1.isTrigFactor And f2.isTrigFactor Then
                Dim tt1 As New TrigTermStr(f1.str)
                Dim tt2 As New TrigTermStr(f2.str)
                ' Both factors must share an argument, compared after replaceFrontPlus so that a
                ' leading plus sign alone does not prevent the match.
                If tt1.inside.initStr.replaceFrontPlus = tt2.inside.initStr.replaceFrontPlus Then
                    Dim inside As String = tt1.inside.str
                    Dim du As String
                    ' When the argument is not the bare variable, du holds the simplified
                    ' reciprocal of getExprWithoutVar. It is multiplied onto the antiderivative as
                    ' the chain-rule factor. For a bare variable it stays empty.
                    If tt1.inside.initStr.replaceFrontPlus <> var Then
                        du = New PolyOper("+(1)/(" & tt1.inside.getExprWithoutVar(var) & ")", probInfo).simplify.last
                    End If
                    ' First-power pairs: sec·tan and csc·cot use the well-known antiderivatives
                    ' sec and −csc. A sin·cos pair goes to subRule with the sine factor as u,
                    ' whichever order the factors are in.
                    If Not tt1.power.isNotOne And Not tt2.power.isNotOne Then
                        If tt1.type = "sec" And tt2.type = "tan" Then
                            expString = "+@sec(" & inside & ")&"
                        ElseIf tt1.type = "csc" And tt2.type = "cot" Then
                            expString = "-@csc(" & inside & ")&"
                        ElseIf tt1.type = "sin" And tt2.type = "cos" Then
                            total.merge(subRule(New ComplexExprStr(cTrigTxt.str), var, tt1.str, intStr, noBar, "NOTHING", False))
                            Return total
                        ElseIf tt1.type = "cos" And tt2.type = "sin" Then
                            total.merge(subRule(New ComplexExprStr(cTrigTxt.str), var, tt2.str, intStr, noBar, "NOTHING", False))
                            Return total
                        End If
                        ' A front term containing the variable, such as x·sec(x)tan(x), cannot
                        ' take the direct result. So integration by parts is used, with the front
                        ' term and the trig pair as the two parts.
                        If expString <> "" And cTrigTxt.frontTerm.hasVariable(var) Then
                            total.merge(intByParts(cTrigTxt.frontTerm.str, f1.str & f2.str, var, intStr, cTrigTxt.str))
                            Return total
                        End If
                        If du <> "" Then expString &= "*" & du
                        s3 = "The integral of #" & cTrigTxt.str & "# is #" & expString & "#."
                        ' A constant front term other than one, or a du factor, needs simplifying.
                        ' The raw antiderivative is recorded and wrapped in the front term.
                        ' StepReplacer swaps nested parts for placeholders so PolyOper only sees
                        ' the outer expression, and the saved text is put back into every step
                        ' afterwards.
                        If (Not cTrigTxt.frontTerm.isOne And Not cTrigTxt.frontTerm.hasVariable(var)) Or du <> "" Then
                            total.add(expString, s3)
                            expString = cTrigTxt.frontTerm.str & "(" & expString & ")"
                            Dim ss As New StepReplacer
                            Dim simString1 As String = ss.replaceOutExpr(New ComplexExprStr(expString))
                            total.merge(New PolyOper(simString1, probInfo, False, False, False, False, False, False, False, True, True, False, False, False, False).simplify)
                            For Each s2 As String In ss.used
                                total.replaceVarWithValue(s2, ss(s2))
                            Next
                            ' s3 is attached to the last step at detail levels 1 and 2, so the
                            ' simplified result still carries the explanation of the integral.
                            total.changeDetailLevelLastStep(1, s3)
                            total.changeDetailLevelLastStep(2, s3)
                        Else
                            total.add(expString, s3)
                        End If
                        Return total
                    Else
                        ' "NOTHING" is sent to subRule as the substitution text when no identity
                        ' rewrite has to be handed over.
                        Dim subString As String = "NOTHING"
                        Dim s1, s2, setupStr, rewriteStr, uStr As String
                        ' sec^n·tan^m: an even sec power splits off sec² and turns the rest into
                        ' powers of (1+tan²), with u = tan. Otherwise an odd tan power splits off
                        ' sec·tan and turns tan^(m−1) into powers of (sec²−1), with u = sec. The
                        ' even test comes first, so it wins when both hold.
                        If tt1.type = "sec" And tt2.type = "tan" Then
                            If tt1.power.isEven Then
                                ' sec²·tan has nothing to rewrite, so the original text is kept
                                ' and u is sec.
                                If tt1.power.isSquared And Not tt2.power.isNotOne Then
                                    s1 = CInt(tt1.power.str) / 2 - 1
                                    rewriteStr = cTrigTxt.str
                                    uStr = "@sec" & tt2.insideWithParen & _
                                              "&"
                                Else
                                    ' Example: sec⁴·tan gives s1 = 4/2−1 = 1, so the setup is
                                    ' tan·sec²·(sec²)¹ and the rewrite is tan·sec²·(1+tan²)¹. When
                                    ' s1 is 0, neither string is built and the untouched integrand
                                    ' is used with u = tan.
                                    s1 = CInt(tt1.power.str) / 2 - 1
                                    If s1 <> 0 Then
                                        setupStr = tt2.str & "@" & tt1.type & "^+2^" & tt1.insideWithParen & "&(@" & tt1.type & _
                                              "^+2^" & tt1.insideWithParen & "&)^+" & s1 & "^"
                                        rewriteStr = tt2.str & "@" & tt1.type & "^+2^" & tt1.insideWithParen & "&(+1+@" & tt2.type & _
                                           "^+2^" & tt2.insideWithParen & "&)^+" & s1 & "^"
                                    End If
                                    uStr = "@tan" & tt2.insideWithParen & _
                                            "&"
                                End If
                            ElseIf tt2.power.isOdd Then
                                ' Example: tan³·sec² gives s1 = 1, s2 = 2 and s4 = 1. The setup is
                                ' tan²·sec¹·sec·tan and the rewrite is (sec²−1)¹·sec¹·sec·tan.
                                ' subString passes sec²−1 on to subRule.
                                s1 = (CInt(tt2.power.str) - 1) / 2
                                s2 = CInt(tt2.power.str) - 1
                                Dim s4 As String = CInt(tt1.power.str) - 1
                                setupStr = "@" & tt2.type & "^+" & s2 & "^" & tt2.insideWithParen & "&"
                                setupStr = setupStr & "@" & tt1.type & "^+" & s4 & "^" & tt1.insideWithParen & "&"
                                setupStr &= "@" & tt1.typeAndInside & "&"
                                setupStr &= "@" & tt2.typeAndInside & "&"
                                ' With tan¹, s1 is 0 and the (sec²−1) factor is left out of the
                                ' rewrite.
                                If s1 <> 0 Then
                                    rewriteStr = "(@" & tt1.type & "^+2^" & tt2.insideWithParen & "&-1)^+" & s1 & "^"
                                End If
                                rewriteStr &= "@" & tt1.type & "^+" & s4 & "^" & tt1.insideWithParen & "&"
                                rewriteStr &= "@" & tt1.typeAndInside & "&"
                                rewriteStr &= "@" & tt2.typeAndInside & "&"
                                subString = "(@" & tt1.type & "^+2^" & tt2.insideWithParen & "&-1)"
                                uStr = "@sec" & tt2.insideWithParen & _
                                  "&"
                            End If
                        ElseIf tt2.type = "sec" And tt1.type = "tan" Then
                            ' tan·sec in that order is handed to PolyOper with the factors swapped
                            ' to sec·tan.
                            Dim s5 As String = tt2.str & tt1.str
                            total.merge(New PolyOper(s5, probInfo).integrate(var, intStr, noBar))
                        ElseIf tt1.type = "sin" And tt2.type = "cos" Or tt2.type = "sin" And tt1.type = "cos" Then
                            ' When exactly one factor carries a power, the base of that factor,
                            ' without its power, becomes u. The unpowered factor is its derivative
                            ' up to sign.
                            If tt1.power.isNotOne And Not tt2.power.isNotOne Then
                                uStr = "@" & tt1.typeAndInside & "&"
                            ElseIf Not tt1.power.isNotOne And tt2.power.isNotOne Then
                                uStr = "@" & tt2.typeAndInside & "&"
                            ElseIf tt2.power.isOdd Then
                                s1 = (CInt(tt2.power.str) - 1) / 2
                                setupStr = tt1.str & "@" & tt2.typeAndInside & "&@" & tt2.typeAndInside & "^+" & CInt(tt2.power.str) - 1 & "^"
                                rewriteStr = tt1.str & "@" & tt2.typeAndInside & "&(+1-@" & tt1.type & "^+2^" & tt1.insideWithParen & "&)^+" & s1 & "^"
                                uStr = "@" & tt1.typeAndInside & "&"
                            ElseIf tt1.power.isOdd Then
                                s1 = (CInt(tt1.power.str) - 1) / 2
                                setupStr = tt2.str & "@" & tt1.typeAndInside & "&@" & tt1.typeAndInside & "^+" & CInt(tt1.power.str) - 1 & "^"
                                rewriteStr = tt2.str & "@" & tt1.typeAndInside & "&(+1-@" & tt2.type & "^+2^" & tt2.insideWithParen & "&)^+" & s1 & "^"
                                uStr = "@" & tt2.typeAndInside & "&"
                            ElseIf tt1.power.isEven And tt2.power.isEven Then
                                If CType(tt2.power, PowStr).insideParen.str = 2 And CType(tt1.power, PowStr).insideParen.str = 4 Then
                                    setupStr = tt2.str & "@" & tt1.typeAndInside & "&@" & tt1.typeAndInside & "^+" & _
                                         CInt(tt1.power.str) - 1 & "^"
                                ElseIf CType(tt2.power, PowStr).insideParen.str = 3 And CType(tt1.power, PowStr).insideParen.str = 2 Then
                                End If
                            End If
                        End If
                        ' The setup step is recorded only when a u was chosen. The rewrite step
                        ' follows whenever a rewrite was built.
                        If setupStr <> "" And uStr <> "" Then total.add(intStr(setupStr, False), _
                            "Setup the integrand so that a substitution of #u=" & uStr & "# will allow the expression to be integrated." _
                            & "  The setup will enable the remaining factors to cancel after finding #du# and subsitituting in for #dx#.")
                        If rewriteStr <> "" Then total.add(intStr(rewriteStr, False), "Rewrite the  expression using idenities to keep the" & _
                            " integrand in terms of #" & uStr & "#.")
                        ' Without a rewrite, the unchanged integrand goes to subRule. A result
                        ' flagged cantUseSub is dropped, which leaves total empty for the
                        ' fallbacks below.
                        If uStr <> "" Then
                            If rewriteStr = "" Then rewriteStr = cTrigTxt.str
                            Dim sHold2 As StepHolder = subRule(New ComplexExprStr(rewriteStr), var, uStr, intStr, noBar, subString)
                            If Not sHold2.cantUseSub Then total.merge(sHold2)
                        End If
                    End If
                End If
            End If
            ' Fallbacks for when nothing above produced a step.
            If total.last = "" Then
                If cTrigTxt.getFactor(0).isTrigFactor And cTrigTxt.getFactor(1).isTrigFactor Then
                    If cTrigTxt.hasSin And cTrigTxt.hasCos Then
                        Dim trigStr As String
                        ' With both sine and cosine present, the factor containing the sine is
                        ' tried as u. If that fails, or no substitution was tried, the two factors
                        ' are integrated by parts in their given order.
                        If cTrigTxt.getFactor(0).hasSin Then
                            trigStr = cTrigTxt.getFactor(0).str
                        Else
                            trigStr = cTrigTxt.getFactor(1).str
                        End If
                        sHold = subRule(New ComplexExprStr(cTrigTxt.str), var, trigStr, intStr, noBar)
                    End If
                    If sHold.cantUseSub Or sHold.last = "" Then
                        total.merge(intByParts(cTrigTxt.getFactor(0).str, cTrigTxt.getFactor(1).str, var, intStr, cTrigTxt.str))
                    Else
                        total.merge(sHold)
                    End If
                ElseIf cTrigTxt.getFactor(0).isTrigFactor And Not cTrigTxt.getFactor(1).isTrigFactor Then
                    Dim poly As New PolyStr(cTrigTxt.getFactor(1).insideParen.str)
                    If poly.hasTrig Then
                        ' Each trig term inside the second factor is tried as u. sHold is
                        ' overwritten on each pass, so only the attempt for the last trig term
                        ' found is merged.
                        For Each expr As ExprStr In poly.getExprAll
                            Dim facter As New FactorStr(expr.str)
                            If facter.isTrigFactor Then
                                Dim tts As New TrigTermStr(facter.str)
                                sHold = subRule(New ComplexExprStr(cTrigTxt.str), var, "@" & tts.typeAndInside & "&", intStr, noBar)
                            End If
                        Next
                        total.merge(sHold)
                    End If

                End If
            End If
        ElseIf cTrigTxt.factorCount = 1 Then
            ' A single factor first tries u = the argument of its trig term. Only a result without
            ' cantUseSub is kept.
            sHold.merge(subRule(New ComplexExprStr(cTrigTxt.str), var, New TrigTermStr(cTrigTxt.getFactor(0).str).inside.str, intStr, noBar))
            If Not sHold.cantUseSub Then
                total.merge(sHold)
            Else
                If cTrigTxt.frontTerm.hasVariable(var) Then
                    ' A front term containing the variable e is sent to intByPartsRepeat. Any
                    ' other front term containing the variable gets a single integration by parts.
                    If cTrigTxt.factorCount = 1 And cTrigTxt.frontTerm.hasVariable("e") Then
                        total.merge(intByPartsRepeat(cTrigTxt.frontTerm.str, cTrigTxt.getFactor(0).str, var, intStr, cTrigTxt.str))
                    Else
                        total.merge(intByParts(cTrigTxt.frontTerm.str, cTrigTxt.getFactor(0).str, var, intStr, cTrigTxt.str))
                    End If
                Else
                    ' A constant front term leaves a single trig term, which SimpleTrigTermOper
                    ' integrates.
                    total.merge(New SimpleTrigTermOper(cTrigTxt.str, probInfo).integrate(var, intStr, noBar))
                End If
            End If
        End If
        If expString <> "" Then
            s3 = "The integral of #" & cTrigTxt.str & "# is #" & expString & "#."
            If Not cTrigTxt.frontTerm.isOne And Not cTrigTxt.frontTerm.hasVariable(var) Then
                expString = cTrigTxt.frontTerm.str & "(" & expString & ")"
                total.merge(New PolyOper(expString, probInfo, False, False, False, _
                    False, False, False, False, True, True, False, False, False, False).simplify)
                total.changeDetailLevelLastStep(1, s3)
                total.changeDetailLevelLastStep(2, s3)
            Else
                total.add(expString, s3)
            End If
        End If
        Return total
    End Function
#End Region
#Region "Convert to Sin and Cos"
    Public Function multiTrig(ByVal t1 As TrigTermStr, ByVal t2 As TrigTermStr, _
        ByVal replace As TrigTermStr, ByVal var As String, ByVal intstr As IntegralStr) As StepHolder
        Dim total As New StepHolder
        Dim s1, s2 As String
        If replace.type = t1.type Then
            s1 = t1.str
            If t2.power.str = "+1" Then
            ElseIf t2.power.str = "+3" Then
                s1 &= t2.type & "^+2^" & t2.insideWithParen & t2.typeAndInside
            Else
                s2 = (CInt(t2.power.str) - 1) / 2
                s1 &= t2.typeAndInside & "(" & t2.type & "^+2^" & t2.insideWithParen & ")^+" & s2 & "^"
            End If
        Else
            s1 = t2.str
            If t1.power.str = "+1" Then
            ElseIf t1.power.str = "+3" Then
                s1 &= t1.type & "^+2^" & t1.insideWithParen & t1.typeAndInside
            Else
                s2 = (CInt(t1.power.str) - 1) / 2
                s1 &= t1.typeAndInside & "(" & t1.type & "^+2^" & t1.insideWithParen & ")^+" & s2 & "^"
            End If
        End If
        If s1 <> "" Then
        End If
        Return total
    End Function
#End Region


#Region "simplify"
    Public Function productToSum() As StepHolder
        Dim total As New StepHolder
        ' Runs only for exactly two trig terms, both to the first power, and only when at least
        ' one argument has a leading numerator other than one or more than one term. So
        ' sin(x)cos(x) is left alone, while sin(3x)cos(x) is rewritten.
        If cTrigTxt.trigTermCount() = 2 Then
            Dim t1 As New TrigTermStr(cTrigTxt.getFactor(0).str)
            Dim t2 As New TrigTermStr(cTrigTxt.getFactor(1).str)
            If Not t1.inside.getExpr(0).frontExpr.numerator.value.isOne Or Not t2.inside.getExpr(0).frontExpr.numerator.value.isOne Or t1.inside.numberOfTerms > 1 Or t2.inside.numberOfTerms > 1 Then
                If Not t1.power.isNotOne And Not t2.power.isNotOne Then
                    Dim s2, s3, s4, front, s5 As String
                    ' With A = front and B = s2, s3 is A−(B) simplified. The branches use the
                    ' standard identities, for example sin A cos B = (sin(A+B)+sin(A−B))/2. s4
                    ' shows A−(B) as written and s5 puts the simplified difference in its place,
                    ' so for sin(3x)cos(x) the 3x−(x) in s4 becomes 2x in s5.
                    front = t1.inside.str
                    s2 = t2.inside.addplus()
                    s3 = New PolyOper(front & "-(" & s2 & ")", probInfo).simplify.last
                    If t1.isCos And t2.isCos Then
                        s4 = "(@cos(" & front & s2 & ")&+@cos(" & front & "-(" & s2 & "))&)/2"
                        s5 = "(@cos(" & front & s2 & ")&+@cos(" & s3 & ")&)/2"
                    ElseIf t1.isSin And t2.isSin Then
                        s4 = "(@cos(" & front & "-(" & s2 & "))&-@cos(" & front & s2 & ")&)/2"
                        s5 = "(@cos(" & s3 & ")&-@cos(" & front & s2 & ")&)/2"
                    ElseIf t1.isSin And t2.isCos Then
                        s4 = "(@sin(" & front & s2 & ")&+@sin(" & front & "-(" & s2 & "))&)/2"
                        s5 = "(@sin(" & front & s2 & ")&+@sin(" & s3 & ")&)/2"
                    ElseIf t1.isCos And t2.isSin Then
                        s4 = "(@sin(" & front & s2 & ")&-@sin(" & front & "-(" & s2 & "))&)/2"
                        s5 = "(@sin(" & front & s2 & ")&-@sin(" & s3 & ")&)/2"
                    End If
                    If s4 <> "" Then
                        ' cTrigTxt.oper keeps the product's sign in front of both steps. cTrigTxt
                        ' is then reparsed from the sum, which simplify sees as more than one term
                        ' and stops on.
                        total.add(cTrigTxt.oper & s4, "Simplify the expression using the product to sum formula.")
                        total.add(cTrigTxt.oper & s5, "Simplify inside the trigonometric terms.")
                        cTrigTxt = New ComplexTrigFactorStr(total.last)
                    End If
                End If
            End If
        End If
        Return total
    End Function
    Public Function convertToSinCos() As StepHolder
        Dim total As New StepHolder
        Dim sHold As New StepHolder
        Dim otherTrig As String
        ' Each special factor is converted on its own. startPoly is everything already rebuilt
        ' plus the factor's opening bracket, and endPoly is its closing bracket plus the factors
        ' after it, so each step shows the whole product. otherTrig grows with the converted text,
        ' or the original when nothing changed.
        For Each fact As FactorStr In cTrigTxt.getFactors
            If fact.isSpecialFactor Then
                total.startPoly = otherTrig & fact.getOpenParenType
                total.endPoly = fact.getCloseParenType & cTrigTxt.getRemainingFactors(fact)
                sHold = New SimpleTrigTermOper(fact.str, probInfo, _noSinCos).convertToSinCos
                total.merge(sHold)
                If sHold.last <> "" Then
                    otherTrig &= sHold.last
                Else
                    otherTrig &= fact.str
                End If
            Else
                otherTrig &= fact.str
            End If
        Next
        If total.last <> "" Then cTrigTxt = New ComplexTrigFactorStr(total.last)
        Return total
    End Function
    Public Function simplify() As StepHolder
        Dim total As New StepHolder
        Dim s2 As String
        Dim s22 As New StepReplacer(False, True)
        ' The order matters: each stage reparses cTrigTxt from its last step, so the next stage
        ' starts from that result.
        total.merge(simplifyInsideEach)
        total.merge(productToSum)
        ' Once product-to-sum, or later simplifyEach, turns the product into a sum, the
        ' factor-based stages no longer apply, and the steps so far are returned.
        If New PolyStr(total.last).numberOfTerms > 1 Then Return total
        total.merge(simplifyEach)
        If New PolyStr(total.last).numberOfTerms > 1 Then
            Return total
        End If
        If total.problemComplete Then Return total
        total.merge(moveTrigPowerInside)

        ' doubleAngle runs only when _noDoubleTriple is set and the problem is not a calculus
        ' problem.
        If _noDoubleTriple And Not probInfo.pName.isCalculus Then
            total.merge(doubleAngle)
        End If
        ' Before factoring, StepReplacer(False, True) swaps nested parts for placeholder names so
        ' PolyOper factors only the outer product. Each placeholder is then replaced by its saved
        ' text in every step. After reparsing, powers are normalised again and reciprocal pairs
        ' are cancelled.
        If cTrigTxt.hasTrigFactor Then
            s2 = s22.replaceOutExpr(New ComplexExprStr(cTrigTxt.str))
            total.merge(New PolyOper(s2, probInfo).factor)
            For Each s As String In s22.used
                total.replaceVarWithValue(s, s22(s))
            Next
            If total.last <> "" Then cTrigTxt = New ComplexTrigFactorStr(total.last)
            total.merge(moveTrigPowerInside)
            total.merge(cancelSimilar)
        Else
            ' With no trig factor, the text is simplified as an ordinary polynomial, and
            ' _noDoubleTriple is passed along.
            total.merge(New PolyOper(cTrigTxt.str, probInfo, False, 0, 0, False, 0, _
                      False, False, False, _noDoubleTriple, False, False, False, False).simplify)
        End If
        Return total
    End Function
    Private Function doubleAngle() As StepHolder
        Dim total As New StepHolder
        Dim sinCount, cosCount As Integer
        Dim sinCos As String
        If cTrigTxt.factorCount >= 2 Then
            sinCount = -1
            cosCount = -1
            For Each fact As FactorStr In cTrigTxt.getFactors
                If fact.isTrigFactor Then
                    Dim tt As New TrigTermStr(fact.str)
                    If tt.isSin And Not tt.power.isNotOne And (sinCos = "" Or tt.inside.str = sinCos) Then
                        sinCount = fact.id
                        sinCos = tt.inside.str
                    ElseIf tt.isCos And Not tt.power.isNotOne And (sinCos = "" Or tt.inside.str = sinCos) Then
                        cosCount = fact.id
                        sinCos = tt.inside.str
                    End If
                End If
            Next
            If sinCount > -1 And cosCount > -1 Then
                Dim s1 As String = cTrigTxt.frontTerm.value.divisibleBy(2)
                If Not cTrigTxt.frontTerm.hasVariable And s1 <> "" Then
                    Dim s10 As String = New PolyOper("2(" & sinCos & ")", probInfo).simplify.last
                    Dim s11 As String = (s1 & "@sin(" & s10 & ")&")
                    If cTrigTxt.factorCount > 2 Then
                        For Each fact As FactorStr In cTrigTxt.getFactors
                            If fact.id <> sinCount And fact.id <> cosCount Then
                                s11 &= fact.str
                            End If
                        Next
                    End If
                End If
            End If
        End If
        Return total
    End Function
    Private Function cancelSimilarOld() As StepHolder
        Dim total As New StepHolder
        Dim saveStr, s1, s2 As String
        Dim countFactor As Integer
        Dim bottomStr, topStr As String
        topStr = cTrigTxt.frontTerm.str
        For Each fact As FactorStr In cTrigTxt.getFactors
            If fact.isSpecialFactor Then
                Dim tts As New TrigTermStr(fact.str)
                saveStr = tts.str
                If tts.isCsc Then
                    s2 = New ExprStr(tts.invert).denominator.str
                    bottomStr &= s2
                    countFactor += 1
                ElseIf tts.isSec Then
                    s2 = New ExprStr(tts.invert).denominator.str
                    bottomStr &= s2
                    countFactor += 1
                ElseIf tts.isTan Then
                    If Not _noSinCos Then
                        s2 = "@sin" & tts.insideWithParen & "&/@cos" & tts.insideWithParen & "&"
                        topStr &= "@sin" & tts.insideWithParen & "&"
                        bottomStr &= "@cos" & tts.insideWithParen & "&"
                        countFactor += 1
                    Else
                        topStr &= fact.str
                    End If
                ElseIf tts.isCot Then
                    If Not _noSinCos Then
                        s2 = "@cos" & tts.insideWithParen & "&/@sin" & tts.insideWithParen & "&"
                        bottomStr &= "@sin" & tts.insideWithParen & "&"
                        topStr &= "@cos" & tts.insideWithParen & "&"
                        countFactor += 1
                    Else
                        topStr &= fact.str
                    End If
                Else
                    topStr &= tts.str
                    countFactor += 1
                End If
            Else
                topStr &= fact.str
                countFactor += 1
            End If
        Next
        If bottomStr <> "" And topStr <> "" And countFactor > 1 Then
            If topStr = "" Then
                topStr = "1"
            Else
                s1 = topStr & "/" & bottomStr
                s1 = s1.Replace("+/", "+1/")
                Dim eh3 As StepHolder = New TrigExprOper(s1, probInfo, False, True).simplify
                If eh3.last <> "" Then
                    total.add(s1, "Replace the expression with an equivalent expression so that it can be simplified.")
                    total.merge(eh3)
                End If
            End If
        End If
        If total.last <> "" Then cTrigTxt = New ComplexTrigFactorStr(total.last)
        Return total
    End Function
    ''' <summary>
    ''' Finds one reciprocal pair among the factors with equivalent arguments: csc/sin, sec/cos or
    ''' tan/cot, in either order. It cancels the pair in two steps: first the pair shown as a
    ''' quotient equal to one, then the product without it. Returns after the first pair found.
    ''' </summary>
    Private Function cancelSimilarOnce() As StepHolder
        Dim total As New StepHolder
        Dim s1, numerator, denner, topStr, strToRemove As String
        Dim isTrue As Boolean
        ' Fewer than two "@" markers means at most one trig term, so no pair can exist.
        If cTrigTxt.initStr.charCount("@") > 1 Then
            For Each fact As FactorStr In cTrigTxt.getFactors
                If fact.isSpecialFactor Then
                    Dim tt1 As New TrigTermStr(fact.str)
                    tt1.id = fact.id
                    ' The inner scan covers every factor, including tt1 itself and non-trig
                    ' factors. Only argument equivalence together with one of the type pairs below
                    ' selects a partner.
                    For Each fact2 As FactorStr In cTrigTxt.getFactors
                        Dim tt2 As New TrigTermStr(fact2.str)
                        If tt2.inside.isEquivalentTo(tt1.inside) Then
                            If tt1.isCsc And tt2.isSin Then
                                isTrue = True
                                denner = tt1.str
                                numerator = tt2.str
                                s1 = tt2.str & "/" & tt2.str
                            ElseIf tt1.isCos And tt2.isSec Then
                                isTrue = True
                                numerator = tt1.str
                                denner = tt2.str
                                s1 = tt1.str & "/" & tt1.str
                            ElseIf tt1.isSin And tt2.isCsc Then
                                isTrue = True
                                numerator = tt1.str
                                denner = tt2.str
                                s1 = tt1.str & "/" & tt1.str
                            ElseIf tt1.isSec And tt2.isCos Then
                                isTrue = True
                                denner = tt1.str
                                numerator = tt2.str
                                s1 = tt2.str & "/" & tt2.str
                            ElseIf tt1.isTan And tt2.isCot Then
                                isTrue = True
                                s1 = tt1.str & "/" & tt1.str
                                numerator = tt1.str
                                denner = tt2.str
                            ElseIf tt1.isCot And tt2.isTan Then
                                s1 = tt2.str & "/" & tt2.str
                                isTrue = True
                                denner = tt1.str
                                numerator = tt2.str
                            End If
                            If isTrue Then
                                ' When the exponent contents differ, strToRemove collects each
                                ' powered factor divided by its first power, simplified. It
                                ' becomes endPoly, so the leftover powers stay attached after
                                ' cancelling; for example, sin³(x)·csc(x) leaves the simplified
                                ' sin³/sin.
                                If Not CType(tt1.power, PowStr).insideParen.isEquivalentTo(CType(tt2.power, PowStr).insideParen) Then
                                    If tt1.power.isNotOne Then strToRemove = New PolyOper(tt1.str & "/@" & tt1.typeAndInside & "&", probInfo).simplify.last
                                    If tt2.power.isNotOne Then strToRemove &= New ExprStr(New PolyOper(tt2.str & "/@" & tt2.typeAndInside & "&", probInfo).simplify.last).removeFrontOper
                                End If
                                ' The remaining product is the front term and every factor except
                                ' the pair. A bare sign becomes +1 or −1 so the step is never
                                ' empty, but only when no leftover powers follow it.
                                topStr = cTrigTxt.frontTerm.str
                                For Each fact3 As FactorStr In cTrigTxt.getFactors
                                    If fact3.id <> tt1.id And fact3.id <> fact2.id Then
                                        topStr = topStr & fact3.str
                                    End If
                                Next
                                If strToRemove = "" Then
                                    If topStr = "" Or topStr = "+" Then
                                        topStr = "+1"
                                    ElseIf topStr = "-" Then
                                        topStr = "-1"
                                    End If
                                End If
                                total.endPoly = strToRemove
                                ' The explanation gives the general identity, such as cscx=1/sinx,
                                ' and its instance for this pair. The reducing step is then added
                                ' with 1 as its extra argument.
                                total.add(s1, "Rewrite the factor of #" & denner & "# using the identity #" & New TrigTermStr(denner).type & _
                                    "x=1/" & New TrigTermStr(numerator).type & "x# which in this case leads to #" & denner & "=1/" & _
                                     numerator & "#.")
                                total.add(topStr, "Reduce the expression by canceling out the common factors.", 1)
                                Return total
                            End If
                        End If
                    Next
                End If
            Next
        End If
        Return total
    End Function
    Private Function cancelSimilar() As StepHolder
        Dim total As New StepHolder
        Dim cs As ArrayList
        Dim count As Integer
        ' Repeats cancelSimilarOnce, reparsing cTrigTxt from the latest step before each pass,
        ' until merge returns False for a pass.
        Do
            If total.last <> "" Then cTrigTxt = New ComplexTrigFactorStr(total.last)
            count += 1
            If count > 10 Then
                cs.Add(0)
            End If
        Loop Until Not total.merge(cancelSimilarOnce)
        Return total
    End Function
    Private Function simplifyInsideEach() As StepHolder
        Dim total As New StepHolder
        Dim sHold As New StepHolder
        Dim trigStr As String
        trigStr = cTrigTxt.frontTerm.str
        ' Only bracketed, non-special factors are simplified. Their contents go to TrigPolyOper
        ' when they contain trig and to PolyOper otherwise. The factor's power is put back after
        ' the closing bracket, both in endPoly and in the rebuilt trigStr, so (…)^2 keeps its
        ' exponent.
        For Each fact As FactorStr In cTrigTxt.getFactors
            If Not fact.isSpecialFactor Then
                total.startPoly = trigStr & fact.getOpenParenType
                If fact.power.isNotOne Then
                    total.endPoly = fact.getCloseParenType & "^" & fact.power.str & "^" & cTrigTxt.getRemainingFactors(fact)
                Else
                    total.endPoly = fact.getCloseParenType & cTrigTxt.getRemainingFactors(fact)
                End If
                If fact.insideParen.hasTrig Then
                    sHold = New TrigPolyOper(fact.insideParen.str, probInfo, False, True, _noDoubleTriple).simplify
                Else
                    sHold = New PolyOper(fact.insideParen.str, probInfo, False, False, False, _
                        False, False, True, False, False, True, False, False, False, False).simplify
                End If
                total.merge(sHold)

                If sHold.last <> "" Then
                    trigStr &= fact.getOpenParenType & sHold.last & fact.getCloseParenType
                    If fact.power.isNotOne Then trigStr &= "^" & fact.power.str & "^"
                Else
                    trigStr &= fact.str
                End If
            Else
                trigStr &= fact.str
            End If
        Next
        If total.last <> "" Then cTrigTxt = New ComplexTrigFactorStr(total.last)
        Return total
    End Function
    Private Function simplifyEach() As StepHolder
        Dim total As New StepHolder
        Dim sHold As New StepHolder
        Dim trigStr As String
        trigStr = cTrigTxt.frontTerm.str
        For Each fact As FactorStr In cTrigTxt.getFactors
            If fact.isSpecialFactor Then
                ' When the factor's text equals the whole product, compared after addplus, no
                ' bracket is added around it. The remaining factors are wrapped in "(" and ")",
                ' and the Replace below removes an empty pair when nothing remains.
                If fact.addplus <> cTrigTxt.addplus Then
                    total.startPoly = trigStr & fact.getOpenParenType
                    total.endPoly = fact.getCloseParenType & "(" & cTrigTxt.getRemainingFactors(fact) & ")"
                Else
                    total.startPoly = trigStr
                    total.endPoly = "(" & cTrigTxt.getRemainingFactors(fact) & ")"
                End If
                total.endPoly = total.endPoly.Replace("()", "")
                sHold = New SimpleTrigTermOper(fact.str, probInfo, _noSinCos, _noDoubleTriple).simplify
                ' A negative result, or one starting with a backslash, would follow a plus sign.
                ' So trailing plus signs are trimmed from startPoly to avoid a doubled sign such
                ' as "+-".
                If New ExprStr(sHold.last).isNegative Or sHold.last.StartsWith("\") Then total.startPoly = total.startPoly.TrimEnd("+"c)
                total.merge(sHold)
                If sHold.last <> "" Then
                    ' The simplified factor is kept in parentheses in the rebuilt prefix, so later
                    ' steps show it as a single factor.
                    trigStr &= "(" & sHold.last & ")"
                Else
                    trigStr &= fact.str
                End If

            Else
                trigStr &= fact.str
            End If
        Next
        ' A step that completes the problem, or reaches an indeterminate form, is returned at
        ' once. If no trig remains, the whole result is simplified as a polynomial with the
        ' context cleared, and cTrigTxt is reparsed afterwards.
        If total.last <> "" Then
            cTrigTxt = New ComplexTrigFactorStr(total.last)
            If total.problemComplete Then
                Return total
            End If
            If total.indeterminateForm Then Return total
            If Not cTrigTxt.hasTrig Then
                total.startPoly = ""
                total.endPoly = ""
                total.merge(New PolyOper(total.last, probInfo).simplify)

            End If
            cTrigTxt = New ComplexTrigFactorStr(total.last)
        End If
        Return total
    End Function
    ''' <summary>
    ''' Applies TrigPolyOper.phyIndentities to the contents of each first-power factor. The result
    ''' is wrapped first in that factor's brackets and then in the rebuilt prefix and remaining
    ''' factors. Unlike most stages, it does not reparse cTrigTxt.
    ''' </summary>
    Public Function checkForPhythag() As StepHolder
        Dim total As New StepHolder
        Dim otherTrig As String
        Dim sHold As New StepHolder
        otherTrig = cTrigTxt.frontTerm.str
        For Each fact As FactorStr In cTrigTxt.getFactors
            If Not fact.power.isNotOne Then
                sHold = New StepHolder
                sHold.startPoly = fact.getOpenParenType
                sHold.endPoly = fact.getCloseParenType
                sHold.merge(New TrigPolyOper(fact.insideParen.str, probInfo, False, False, _
                    _noDoubleTriple).phyIndentities)
                total.startPoly = otherTrig
                total.endPoly = cTrigTxt.getRemainingFactors(fact)
                If sHold.last <> "" Then
                    total.merge(sHold)
                    otherTrig &= sHold.last
                Else
                    otherTrig &= fact.str
                End If
            Else
                otherTrig &= fact.str
            End If
        Next
        Return total

    End Function
    Public Function moveTrigPowerInside() As StepHolder
        Dim total As New StepHolder
        Dim sHold As New StepHolder
        Dim trigStr As String
        trigStr = cTrigTxt.frontTerm.str
        ' Each factor's rewrite is shown with the rebuilt prefix before it and the remaining
        ' factors after it. trigStr keeps the rewritten text, so later steps show earlier changes.
        For Each fact As FactorStr In cTrigTxt.getFactors
            total.startPoly = trigStr
            total.endPoly = cTrigTxt.getRemainingFactors(fact)
            sHold = moveTrigPowerInsideOnce(fact)
            total.merge(sHold)
            If sHold.last <> "" Then
                trigStr = trigStr & sHold.last
            Else
                trigStr &= fact.str
            End If
        Next
        If total.last <> "" Then cTrigTxt = New ComplexTrigFactorStr(total.last)
        Return total
    End Function
    ''' <summary>
    ''' Moves an outer exponent into the trig term's own power slot, written as "@" type "^" power
    ''' "^" argument "&amp;". Factors without a power return an empty holder.
    ''' </summary>
    Private Function moveTrigPowerInsideOnce(ByVal fact As FactorStr) As StepHolder
        Dim total As New StepHolder
        Dim s As String
        Dim tts As New TrigTermStr
        If fact.power.isNotOne Then
            If fact.isTrigFactor Then
                tts = New TrigTermStr(fact.str)
                s = "@" & tts.type & "^" & fact.power.str & "^" & tts.insideWithParen & "&"
                total.add(s, "This is the proper way of writing a trigonometric expression raised to an exponent.")
            ElseIf fact.hasTrig And fact.insideParen.numberOfTerms = 1 Then
                If New FactorStr(fact.insideParen.str).isTrigFactor Then
                    tts = New TrigTermStr(fact.insideParen.str)
                    s = "@" & tts.type & "^" & fact.power.str & "^" & tts.insideWithParen & "&"
                    total.add(s, "This is the proper way of writing a trigonometric expression raised to an exponent.")
                End If
            End If
        End If
        Return total
    End Function
#End Region
End Class
