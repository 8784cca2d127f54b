' Rewrites the complex expression held in cExprTxt as a series of recorded steps. It expands
' integer powers, moves factors with negative exponents across the fraction bar, flattens
' fractions nested inside fractions, and brings factors that hold inner terms to the front. Each
' method fills a StepHolder and sets startPoly and endPoly so that work done on one part, such as
' the numerator or denominator, is shown inside the whole expression; the detailed work comes from
' StepHolders merged in from ComplexFactorOper or PolyOper.simplify. Several methods reassign
' cExprTxt from the last step, so later calls and later loop passes work on the updated
' expression.
Partial Public Class ComplexExprOper : Inherits ComplexRootPolyOper : Implements IOperations

#Region "Expand Expression to Exression"
    Public Function expandExpToExpr(ByVal pow As PowStr) As StepHolder
        'expands terms that are to the second+ power and to an integer power to the specific exponent n.
        'this function assumes we have already checked that the exponent is an integer power 2,3,4,...
        Dim sH As New StepHolder
        ' For a fraction, the raised denominator is kept as a suffix while the numerator is
        ' expanded, so each numerator step shows the whole fraction; the exponent is closed by
        ' carets, as in "/(x+1)^2^".
        If cExprTxt.isFraction Then sH.endPoly = "/(" + cExprTxt.denominator.str + ")^" + pow.str + "^"
        Dim sH2 As StepHolder = New ComplexFactorOper(cExprTxt.numerator.str, Me.probInfo, cExprTxt.isFraction).expandExpToFactor(pow)
        sH.merge(sH2)
        ' sH.last holds the full fraction with the suffix, so parsing it again gives the already
        ' expanded numerator for the second phase.
        Dim expr As New ComplexExprStr(sH.last)
        If cExprTxt.isFraction Then
            ' The context is swapped: the expanded numerator becomes a fixed prefix and the suffix
            ' is cleared, so the denominator's expansion steps appear after "numerator/".
            sH.startPoly = expr.numerator.str + "/"
            sH.endPoly = ""
            Dim sh3 As StepHolder = New ComplexFactorOper(cExprTxt.denominator.str, probInfo, cExprTxt.isFraction).expandExpToFactor(pow)
            sH.merge(sh3)
        End If
        Return sH
    End Function
#End Region
    Private Function removeNegativeExponent() As StepHolder
        Dim sH As New StepHolder
        Dim p As PolyStr
        Dim tempStr As String

        Dim negExpStr As String
        Dim mathStr As String
        Dim count As Integer
        Dim loopGuard As ArrayList
        Do
            ' On the first pass sH is empty and cExprTxt stays as given; after that, each pass
            ' parses the previous result, so one more negative exponent is handled per pass.
            If sH.last <> "" Then cExprTxt = New ComplexExprStr(sH.last)
            count += 1
            If count > 10 Then loopGuard.Add(0)
        Loop While sH.merge(removeNegativeExponentOnce)
        ' When this runs, cExprTxt holds the expression parsed at the start of the last pass,
        ' which is the final result.
        sH.changeDetailLevelLastStep(1, "Remove all negative exponents in the expression #" + cExprTxt.str + "#.")
        Return sH
    End Function
    ''' <summary>
    ''' Handles only the first negative-exponent factor it finds, checking the numerator before the
    ''' denominator, and returns after that one move; an empty holder means no such factor was
    ''' found.
    ''' </summary>
    Private Function removeNegativeExponentOnce() As StepHolder
        Dim sH As New StepHolder
        Dim p As PolyStr
        Dim tempStr As String
        Dim denomStr As String

        Dim negExpStr As String
        Dim mathStr As String
        If cExprTxt.numerator.hasNegExp Then
            ' tempStr starts as the numerator's front coefficient without its sign and collects
            ' every factor passed over, so the factors before the moved one keep their order.
            tempStr = cExprTxt.numerator.frontTerm.removeFrontOper
            For Each fact As FactorStr In cExprTxt.numerator.getFactors
                ' An exponent counts as negative when the first expression inside the power's
                ' parentheses has the "-" operator; absNoSign then gives its size.
                If fact.power.insideParen.getExpr(0).oper = "-" Then
                    negExpStr = fact.power.insideParen.getExpr(0).absNoSign
                    negExpStr = fact.getOpenParenType + fact.insideParen.str + fact.getCloseParenType + "^" + negExpStr + "^"
                    denomStr = tempStr + cExprTxt.numerator.getRemainingFactors(fact)

                    If cExprTxt.denominator.str <> "" Then denomStr &= "/" + cExprTxt.denominator.str
                    mathStr = cExprTxt.oper + "1/" + negExpStr
                    If denomStr <> "" Then mathStr &= "*" + denomStr
                    mathStr = mathStr.Replace("*/", "*1/")
                    sH.add(mathStr, "To remove the negative exponent, move the #" + fact.str + "# to the denominator and make the exponent positive.", 3)
                    ' With a "*" joining operator, the operator is shown through startPoly, and
                    ' the string given to simplify first goes through removeMultDot.
                    If cExprTxt.oper = "*" Then
                        sH.startPoly = "*"
                        sH.merge(New PolyOper(New ExprStr(mathStr).removeMultDot.str, probInfo).simplify)
                    Else
                        sH.merge(New PolyOper(mathStr, probInfo).simplify)
                    End If
                    Return sH
                Else
                    tempStr &= fact.str
                End If
            Next
        End If
        If cExprTxt.denominator.hasNegExp Then
            ' tempStr is reset to collect the numerator. denomStr is unassigned on this path, so
            ' in concatenation it acts as empty and then gathers the denominator factors skipped
            ' before the negative one.
            tempStr = ""
            For Each fact As FactorStr In cExprTxt.denominator.getFactors
                If fact.power.insideParen.getExpr(0).oper = "-" Then
                    negExpStr = fact.power.insideParen.getExpr(0).absNoSign
                    negExpStr = fact.getOpenParenType + fact.insideParen.str + fact.getCloseParenType + "^" + negExpStr + "^"

                    ' A numerator of exactly "+1" is dropped, so only the moved factor and any
                    ' remaining denominator appear.
                    If cExprTxt.numerator.str <> "+1" Then tempStr = cExprTxt.numerator.str
                    denomStr = denomStr + cExprTxt.denominator.frontTerm.str + cExprTxt.denominator.getRemainingFactors(fact)

                    If denomStr <> "" Then denomStr = "/" + denomStr
                    ' The factor moves up with a positive exponent, followed by "*numerator/rest
                    ' of denominator" when either part is non-empty.
                    mathStr = cExprTxt.oper + negExpStr
                    If tempStr + denomStr <> "" Then
                        mathStr &= "*" + tempStr
                        If denomStr <> "" Then mathStr &= denomStr
                        'disErr: if divsions follows before a regular multiplication
                        mathStr = mathStr.Replace("*/", "*1/")
                    End If
                    ' Doubled "*" can appear when the joining operator is itself "*"; collapsing
                    ' it keeps the string parseable.
                    mathStr = mathStr.Replace("**", "*")
                    If cExprTxt.oper = "*" Then
                        sH.startPoly = "*"
                        ' For "*" the operator lives in startPoly, so it is trimmed from the
                        ' string here and removed from the simplify steps below so it is not shown
                        ' twice.
                        mathStr = mathStr.TrimStart("*"c)
                    End If

                    sH.add(mathStr, "To remove the negative exponent, move the factor in the numerator and make the exponent positive.", 2)
                    Dim sh2 As StepHolder = New PolyOper(mathStr, Me.probInfo).simplify
                    If cExprTxt.oper = "*" Then sh2.removeFrontOper()
                    sH.merge(sh2)
                    Return sH
                Else
                    denomStr &= fact.str
                End If
            Next
        End If
        Return sH
    End Function
    ''' <summary>
    ''' Flattens one nesting level per pass while the expression is multi-level, parsing each result
    ''' again so the loop test sees it; if the whole expression has more than one term, it returns
    ''' the steps gathered so far.
    ''' </summary>
    Public Function removeMultiFraction() As StepHolder
        Dim sH As New StepHolder
        Dim sH2 As New StepHolder
        Do While cExprTxt.isMultiLevel
            If New ComplexPolyStr(cExprTxt.str).numberOfTerms > 1 Then
                Return sH
            End If
            sH2 = removeFractionOnceNew(cExprTxt)
            cExprTxt = New ComplexExprStr(sH2.last)
            sH.merge(sH2)
        Loop
        ' With more than one step, the last step gets a summary text; a single step only has its
        ' detail level changed.
        If sH.stepCount > 1 Then
            sH.changeDetailLevelLastStep(1, "Convert the multiple level fraction to a set of regular fractions by multiplying by the reciprocal of the denominator.")
        Else
            sH.changeDetailLevelLastStep(1, False)
        End If
        Return sH
    End Function

    ''' <summary>
    ''' Uses one of two routes: if the denominator has a middle division, it rewrites the whole
    ''' expression in one step; otherwise it tries dividing the outer numerator by the denominator's
    ''' numerator before falling back to multiplying by a reciprocal.
    ''' </summary>
    Private Function removeFractionOnceNew(ByVal expr As ComplexExprStr) As StepHolder
        'remove the multi fraction by multiplying by the recipocal, both terms must be fraction or division in the numerator or denominator
        Dim sH As New StepHolder
        Dim multiTerms As New ArrayList()
        Dim cmplexExpr As New ComplexExprStr(expr.denominator.str)
        Dim denomStr As String
        If expr.checkMiddleDivision.isDivision() Then
            Dim innerExpr As New ComplexExprStr(expr.denominator.str)
            ' Built as outer numerator "/" inner numerator "*" the inverted inner denominator,
            ' then simplified.
            denomStr = expr.numerator.str & "/" & innerExpr.numerator.str & "*" & _
                New ComplexExprStr(innerExpr.denominator.str).invert
            sH.add(denomStr, "To divide by a fraction, flip the fraction and multiply.", 2)
            sH.merge(New PolyOper(denomStr, probInfo).simplify)
        Else
            Dim temp As String
            ' The trial division is shown as "oper(" ... ")/" followed by the denominator's own
            ' denominator, so only the inner quotient changes.
            sH.startPoly = expr.oper & "("
            'If frontTerm is "-" avoid "+" in the middle of the expression
            temp = expr.numerator.removeFrontOper & "/" & cmplexExpr.numerator.str
            sH.endPoly = ")/" + cmplexExpr.denominator.str
            Dim sh2 As StepHolder = New PolyOper(temp, probInfo, False, True, False, False, False, False, False, False, True, True, False, False, False).simplify
            Dim canSimplify As Boolean = False

            If sh2.last <> "" Then
                Dim cExprSh2 As New ComplexExprStr(sh2.last)
                ' The trial counts only if neither the original numerator nor the divisor survives
                ' unchanged in the result; otherwise the reciprocal route below is used.
                If cExprSh2.numerator.str = expr.numerator.str Or cExprSh2.denominator.str = cmplexExpr.numerator.str Then
                    canSimplify = False
                Else
                    canSimplify = True
                End If
            End If
            If canSimplify Then
                sH.merge(sh2)
            Else
                Dim cmplxExpr2 As New ComplexExprStr(cmplexExpr.denominator.str)

                ' With "{" as the division symbol, the numerator is multiplied by the deeper
                ' numerator and divided by the denominator's numerator unless that is "1";
                ' otherwise it becomes "numerator/divisor*1/deeper numerator".
                If expr.divSymbol = "{" Then
                    denomStr = expr.numerator.str & "*" & cmplxExpr2.numerator.str
                    If cmplexExpr.numerator.str <> "1" Then denomStr &= "/" & cmplexExpr.numerator.str
                Else
                    denomStr = expr.numerator.str & "/" & cmplexExpr.numerator.str & "*1/" & cmplxExpr2.numerator.str
                End If


                ' If the deeper level is itself a fraction, its denominator stays outside as a
                ' suffix and the step is shown in parentheses.
                If cmplxExpr2.isFraction Then
                    sH.startPoly = "("
                    sH.endPoly = ")/" & cmplxExpr2.denominator.str
                Else
                    sH.startPoly = ""
                    sH.endPoly = ""
                End If
                sH.add(denomStr, "To divide by #" & cmplxExpr2.numerator.str & "#, multiply by the reciprocal.", 2)
                sH.merge(New PolyOper(denomStr, probInfo, False, True, False, False, False, False, False, False, True, False, False, False, False).simplify)
            End If
        End If
        Return sH
    End Function

#Region "Classic"
    Private Function reorderFactor() As StepHolder
        Dim sH As New StepHolder

        'reorder numerator factors and denominator factors if they have inside terms (that need to be expanded)
        If cExprTxt.numerator.hasInsideTerms Then
            Dim sH2 As StepHolder = reorderFactorOnce(cExprTxt.numerator)
            If cExprTxt.isFraction Then
                sH.endPoly = "/" + cExprTxt.denominator.str
                sH.merge(sH2)
                sH.startPoly = sH2.last + "/"
                sH.endPoly = ""
                sH.merge(reorderFactorOnce(cExprTxt.denominator))
            Else
                sH.merge(sH2)
            End If
            ' Storing the result lets later operations see the reordered form.
            If sH.last <> "" Then cExprTxt = New ComplexExprStr(sH.last)
        ElseIf cExprTxt.denominator.hasInsideTerms Then
            sH.startPoly = cExprTxt.numerator.str & "/"
            sH.merge(reorderFactorOnce(cExprTxt.denominator))
            If sH.last <> "" Then cExprTxt = New ComplexExprStr(sH.last)
        End If
        Return sH
    End Function
    Private Function pullDenominatorFromFactor() As StepHolder
        'cb((4/5)x+1)/(c(b-1))>>> the numerator is factored
        Dim sH As New StepHolder

        Dim factr As FactorStr
        For Each factr In cExprTxt.numerator.getFactors
            If Not factr.isRootFactor And Not factr.isAbsFactor And factr.insideParen.numberOfTerms = 1 Then
                If factr.insideParen.getExpr(0).isFraction Then
                End If
            End If
        Next

        Return sH
    End Function

    Private Function removeMutipleOperatorsOnce(ByVal expr As ComplexExprStr) As StepHolder
        Dim sh As New StepHolder
        Return sh
    End Function
    ''' <summary>
    ''' Walks the factors, gathering those passed over in factorsStr. The first factor with one
    ''' inner term, exponent one, no root, no absolute value and no fraction, whose content is not a
    ''' fraction and has a front term of one, is unwrapped. The front term becomes the prefix and
    ''' the other factors the suffix, and only that step is returned.
    ''' </summary>
    Private Function removeMultiParenOnce(ByVal cfact As ComplexFactorStr, ByVal numer As Boolean) As StepHolder
        'removes extra parentheses if possible
        Dim sH As New StepHolder
        Dim factorsStr As String
        If cfact.factorCount >= 1 Then
            For Each factor As FactorStr In cfact.getFactors
                If factor.insideParen.numberOfTerms = 1 And Not factor.power.isNotOne And Not factor.isRootFactor And Not factor.isAbsFactor And Not factor.insideParen.hasFraction Then
                    Dim fact As New ComplexExprStr(factor.insideParen.str)
                    If Not fact.isFraction And fact.numerator.frontTerm.isOne Then
                        factorsStr = factorsStr + fact.removeFrontOper

                        sH.startPoly = cfact.frontTerm.str
                        sH.endPoly = cfact.getRemainingFactors(factor)
                        sH.add(factorsStr, "Remove the extra parentheses around the factors.", 3)
                        Return sH
                    End If
                    If fact.isFraction Then
                        factorsStr = factorsStr & fact.removeFrontOper
                    Else
                        factorsStr = factorsStr & factor.str
                    End If
                Else
                    factorsStr = factorsStr & factor.str
                End If
            Next
        End If
        Return sH
    End Function
    Private Function cleanExpr(ByVal frontNum As String, ByVal numFact As String, ByVal frontDen As String, ByVal denFact As String) As String
        ' Unit coefficients are dropped: "+1" or "1" before a factor without parentheses
        ' disappears, and "-1" before a parenthesised factor becomes "-".
        If Not New PolyStr(numFact).hasParen And (frontNum = "+1" Or frontNum = "1") Then frontNum = ""
        If New PolyStr(numFact).hasParen And frontNum = "-1" Then frontNum = "-"
        If Not New PolyStr(denFact).hasParen And (frontDen = "+1" Or frontDen = "1") Then frontDen = ""
        If New PolyStr(denFact).hasParen And frontDen = "-1" Then frontDen = "-"
        Dim resultStr As String
        Dim cexpr As New ComplexExprStr(New ComplexExprStr(frontNum + numFact + "/" + frontDen + denFact).cleanExpr)
        ' For a fraction the sign is moved to the front of the whole fraction; a lone "-" or "+"
        ' left after cleaning becomes "-1" or "+1", so a number remains.
        If cexpr.isFraction Then
            resultStr = cexpr.oper & cexpr.numerator.removeFrontOper & "/" + cexpr.denominator.str
        ElseIf cexpr.str = "-" Then
            resultStr = "-1"
        ElseIf cexpr.str = "+" Then
            resultStr = "+1"
        Else
            resultStr = cexpr.str
        End If
        Return New MathString(resultStr).addplus
    End Function
    ''' <summary>
    ''' Builds the front coefficient, if it is not one, followed by each inner term, joined with
    ''' "*". If any "*" was added, the product is wrapped as "+(...)" and simplified; the factors
    ''' that follow are kept as a suffix.
    ''' </summary>
    Private Function reorderFactorOnce(ByVal cmplxFactor As ComplexFactorStr) As StepHolder
        Dim sH As New StepHolder
        Dim tstr As String
        Dim sh2 As StepHolder
        If cmplxFactor.hasInsideTerms Then
            'takes out the front term if it is not 1
            If Not cmplxFactor.frontTerm.isOne Then tstr = cmplxFactor.frontTerm.str
            For Each term As TermStr In cmplxFactor.getInsideTerms()
                If tstr <> "" Then tstr &= "*"
                tstr &= term.str
            Next
            If InStr(tstr, "*") > 0 Then
                sH.startPoly = "+("
                sH.endPoly = ")"
            End If
            sH.endPoly &= cmplxFactor.getRemainingFactors(0)
            sH.add(tstr, "Reorder the factors in the expression so that #" + tstr + "# is located at the front.", 4)
            If InStr(tstr, "*") > 0 Then
                sh2 = New PolyOper(tstr, probInfo).simplify
                sH.merge(sh2)
            End If
        End If
        Return sH
    End Function
#End Region
End Class
