' Turns the fraction held in cExprTxt into a list of explained steps. It can do this by polynomial
' long division, by synthetic division, by dividing each numerator term by a one-term denominator,
' or by cancelling a pair of -1 factors. The division routines first simplify the numerator and
' the denominator separately. Before each merge they set the holder's start and end strings, which
' frame the merged steps inside the whole fraction and are cleared afterwards. polyDiv sends
' one-term divisors to divideOutExpr through the shared _divideIt flag, and
' checkMultiplyOutAndDivide runs multiplyOutNumer before divideOutExpr. Several routines rebuild
' cExprTxt from their last step, so later calls see the simplified form.
Option Strict Off
Option Explicit On

Partial Public Class ComplexExprOper
    Inherits ComplexRootPolyOper
    Implements IOperations

    ''' <summary>
    ''' Simplifies both sides of the fraction and then divides. A one-term divisor is divided into
    ''' each term, and a longer one goes through long division, which records a divide, multiply,
    ''' negate, subtract and bring-down row on each pass.
    ''' </summary>
    Public Function polyDiv() As StepHolder
        Dim stepH As New StepHolder(Nothing)
        Dim polyss1 As PolyStr
        Dim polyss2 As PolyStr
        Dim compp1, compp2 As ComplexPolyOper
        ' Only fractions without a root are handled. Any other expression gets an empty holder
        ' back.
        If cExprTxt.isFraction And Not cExprTxt.hasRoot Then
            compp1 = New ComplexPolyOper(cExprTxt.numerator.str, probInfo)
            compp2 = New ComplexPolyOper(cExprTxt.denominator.str, probInfo)
            compp1.noParen = True
            compp2.noParen = True
            Dim stepH1 As StepHolder = compp1.simplify
            Dim stepH2 As StepHolder = compp2.simplify
            ' The numerator's steps are shown with "/denominator" appended, so each reads as the
            ' whole fraction.
            stepH.endPoly = "/" & cExprTxt.denominator.str
            stepH.merge(stepH1)
            stepH.endPoly = ""
            ' The dividend is the simplified numerator without its parentheses. If simplify gave
            ' nothing, it falls back to the first factor, or to the front term when the numerator
            ' has no factors.
            If stepH1.last <> "" Then
                polyss1 = New PolyStr(New FactorStr(stepH1.last).insideParen.str)
            Else
                If cExprTxt.numerator.factorCount > 0 Then
                    polyss1 = New PolyStr(cExprTxt.numerator.getFactor(0).insideParen.str)
                Else
                    polyss1 = New PolyStr(cExprTxt.numerator.frontTerm.str)
                End If
            End If
            ' The denominator's steps are prefixed with "(numerator)/", and removeFrontOper strips
            ' their leading operator so they read correctly after the slash.
            stepH.startPoly = "(" & polyss1.str & ")/"
            stepH2.removeFrontOper()
            stepH.merge(stepH2)
            ' cExprTxt is rebuilt here so that the denominator fallback below and the varList test
            ' inside the loop see the simplified fraction.
            If stepH.last <> "" Then cExprTxt = New ComplexExprStr(stepH.last)
            If stepH2.last <> "" Then
                polyss2 = New PolyStr(New FactorStr(stepH2.last).insideParen.str)
            Else
                polyss2 = New PolyStr(cExprTxt.denominator.getFactor(0).insideParen.str)
            End If

            stepH.startPoly = ""
            stepH.endPoly = ""

            ' Long division runs only when both sides have a variable. It is skipped when the
            ' numerator has a variable in an exponent but the denominator does not. Otherwise only
            ' the simplify steps are returned and the problem is not marked complete.
            ' A divisor of one term (a number or a monomial) divides each term of the dividend, as
            ' divideOutExpr does; long division is for divisors of two or more terms.
            If polyss1.numberOfTerms > 1 And polyss2.numberOfTerms = 1 Then
                ' divideOutExpr passes this flag to divideItOut. After that call the method
                ' returns without attempting long division.
                _divideIt = True
                stepH.merge(divideOutExpr)
                Return stepH
            End If
            If polyss1.hasVariable And polyss2.hasVariable And Not (polyss1.hasVarInExp And Not polyss2.hasVarInExp) Then
                ' var1 is the dividend's first non-constant variable. Both polynomials are sorted
                ' by powers of it, and factorGCF later factors with respect to it.
                Dim var1 As String = polyss1.varListNoConstants(0)
                Dim sortedStr As String
                Dim divisorStr As String
                Dim start As String
                Dim dummyCount As Integer
                Dim termsToAdd As Integer

                Dim numTerms As String
                Dim minusOnDividend As String
                Dim extraSign As String
                Dim highSignDividend As String
                Dim initialDividendPoly As String
                Dim nextDividend As String
                Dim newDividendStr, dividendStr As String
                Dim stepOfRemove As String
                Dim expr, first As String
                Dim quotientEquation As String
                Dim degree2 As Integer
                Dim count As Integer
                Dim sortStr As String
                Dim polyss3 As PolyStr

                'sort the dividend and divisor
                For count = polyss1.order(polyss1.varListNoConstants(0)) To 0 Step -1
                    ' The loop walks the powers from the dividend's highest down to zero, using
                    ' each signed power string as the key for exprOfPower, so the rebuilt dividend
                    ' lists its terms in descending order.
                    sortStr = New MathString(count).addplus
                    sortedStr = sortedStr & polyss1.exprOfPower(sortStr).str
                Next
                polyss1 = New PolyStr(sortedStr)
                sortedStr = ""

                ' divisorStr keeps the divisor as it was before sorting, and the final answer uses
                ' it as the remainder's denominator.
                divisorStr = polyss2.str

                For count = polyss2.order(var1) To 0 Step -1
                    sortStr = New MathString(count).addplus
                    sortedStr = sortedStr & polyss2.exprOfPower(sortStr).str
                Next
                polyss2 = New PolyStr(sortedStr)

                ' The setup row is added only when neither side is complex. The start prefix below
                ' is set in either case, so every later row still gets it.
                If polyss1.isComplex = False And polyss2.isComplex = False Then
                    stepH.add("<D>" & polyss2.str & "," & polyss1.str & ", <d>", "Set up the polynomials to be divided.  If there is not a term for every exponent, insert one with a value of #0#.", 1)
                End If
                start = "<D>" & polyss2.str & "," & polyss1.str & ","

                dividendStr = newDividendStr

                Dim j As Integer
                ' The first working dividend is the first k sorted dividend terms, where k is the
                ' divisor's term count. For example, x^2+3x+2 divided by x+1 gives x^2+3x.
                For j = 0 To polyss2.numberOfTerms - 1
                    minusOnDividend = minusOnDividend & polyss1.getExpr(j).str
                Next

                ' highSignDividend collects the display markup of the leading terms already
                ' handled, and grows on each pass.
                If polyss1.getExpr(0).isNegative Then
                    highSignDividend = "<B>-<b>"
                End If

                polyss3 = New PolyStr(minusOnDividend)
                stepH.startPoly = start

                Dim hOrder1, hOrder2, denomPart As String
                ' The loop runs while the working dividend's degree in the divisor's variable is
                ' at least the divisor's degree.
                While polyss3.order(polyss2.getVar(0)) >= polyss2.order(polyss2.getVar(0))
                    hOrder1 = polyss3.getExpr(0).str
                    hOrder2 = polyss2.getExpr(0).str

                    ' The next quotient term is the leading term of the working dividend divided
                    ' by the leading divisor term, simplified. For example, x^2 over x gives x.
                    denomPart = CType(New PolyOper(hOrder1 & "/(" & hOrder2 & ")", probInfo).simplify.last, String)

                    quotientEquation &= denomPart
                    ' The new quotient term is multiplied by the whole divisor. A zero product
                    ' ends the division at once.
                    stepOfRemove = CType(New PolyOper(denomPart & "*(" & polyss2.str & ")", probInfo, False, False, False, False, True, False, False, False, True, False).simplify.last, String)

                    If stepOfRemove = "+0" Then
                        Exit While
                    End If

                    ' The end string shows the quotient built so far beside each row. On the first
                    ' pass expr is still empty.
                    stepH.endPoly = quotientEquation & "<d>"
                    stepH.add(expr, "Divide the highest order term in the dividend #" & hOrder1 & "# by the highest order term in divisor #" & hOrder2 & "#.", 2)
                    '----------------
                    Dim t2 As PolyStr
                    Dim t11 As String
                    t11 = ""
                    t2 = New PolyStr(stepOfRemove)
                    'remove lower order terms
                    degree2 = CType(t2.order(t2.varList(0)) - polyss3.numberOfTerms + 1, Integer)
                    If degree2 < 0 Then degree2 = 0
                    For count = t2.order(t2.varList(0)) To degree2 Step -1
                        sortStr = New MathString(count).addplus
                        t11 = t11 & t2.exprOfPower(sortStr).str
                    Next
                    stepOfRemove = t11
                    ' A product that begins with a plus sign gets the extra sign markup in its
                    ' display row.
                    If Left(stepOfRemove, 1) = "+" Then
                        extraSign = "<B>-<b>"
                    Else
                        extraSign = ""
                    End If
                    '----------------
                    expr = first & highSignDividend & extraSign & stepOfRemove & ","
                    stepH.add(expr, "Multiply the new quotient term by the divisor.", 2)

                    ' The product is negated so that the subtraction below becomes an addition. It
                    ' is then trimmed to the same top powers.
                    nextDividend = CType(New PolyOper("-(" & stepOfRemove & ")", probInfo).simplify.last, String)
                    '-----------------
                    Dim t3 As PolyStr
                    Dim t4 As String
                    t4 = ""
                    t3 = New PolyStr(nextDividend)
                    'remove lower order terms
                    degree2 = CType(t3.order(t3.getVar(0)) - polyss3.numberOfTerms + 1, Integer)
                    If degree2 < 0 Then degree2 = 0
                    For count = t3.order(t3.getVar(0)) To degree2 Step -1
                        sortStr = New MathString(count).addplus
                        t4 = t4 & t3.exprOfPower(sortStr).str
                    Next
                    nextDividend = t4
                    If Left(nextDividend, 1) = "+" Then
                        extraSign = "<B>-<b>"
                    Else
                        extraSign = ""
                    End If
                    '-----------------
                    expr = first & highSignDividend & extraSign & nextDividend & ","
                    stepH.add(expr, "The expression needs to be subtracted from the dividend, so change all the signs in #" & stepOfRemove & "#.", 1)

                    ' first keeps the rows shown so far, so that each new row extends the same
                    ' display.
                    first = expr

                    'GET NEXT DIVIDEND HERE
                    Dim t9 As PolyStr
                    t9 = New PolyStr(nextDividend)
                    ' The working dividend and the first k terms of the negated product are joined
                    ' and simplified to subtract. For example, x^2+3x plus -x^2-x gives 2x.
                    newDividendStr = polyss3.str

                    For i As Integer = 0 To polyss2.numberOfTerms - 1
                        newDividendStr += t9.getExpr(i).str
                    Next
                    newDividendStr = New PolyOper(newDividendStr, probInfo).simplify.last
                    ' When the expression has more than one variable, a GCF with respect to var1
                    ' is factored out. The result is kept only if it is non-empty.
                    If cExprTxt.varList.Count > 1 Then
                        Dim someTerm As String = New SimplePolyOper(newDividendStr, probInfo).factorGCF(False, False, "", False, False, var1).last
                        If someTerm <> "" Then
                            newDividendStr = someTerm
                        End If
                    End If

                    If Left(newDividendStr, 1) = "+" Then
                        extraSign = "<B>-<b>"
                    Else
                        extraSign = ""
                    End If
                    'END OF GETTING NEW DIVIDEND

                    highSignDividend = highSignDividend & "<B>" & polyss3.getExpr(0).str & "<b>"
                    ' Every plus sign that directly follows a markup tag in the collected leading
                    ' terms is rewritten as M.
                    highSignDividend = highSignDividend.Replace(">+", ">M")
                    initialDividendPoly = highSignDividend & extraSign & newDividendStr

                    stepH.add(expr & initialDividendPoly & ",", "Subtract the last dividend from the multiplied polynomial to find the new dividend.", 1)

                    ' The loop stops when subtracting leaves the dividend unchanged, so a pass
                    ' that makes no progress cannot repeat forever.
                    If dividendStr = newDividendStr And newDividendStr <> "" And newDividendStr <> "+0" Then
                        Exit While
                    End If

                    dividendStr = newDividendStr
                    termsToAdd = 0
                    ' Bring-down: terms from the sorted dividend are appended until the working
                    ' dividend has at least k terms or the dividend runs out. A "+0" dividend is
                    ' cleared first so the brought-down term replaces it. In the example, the term
                    ' at index 0+2+0 = 2 (+2) turns 2x into 2x+2.
                    Do
                        If newDividendStr = "+0" Then newDividendStr = ""
                        newDividendStr += polyss1.getExpr(dummyCount + polyss2.numberOfTerms + termsToAdd).str
                        polyss3 = New PolyStr(newDividendStr)

                        initialDividendPoly += polyss1.getExpr(dummyCount + polyss2.numberOfTerms + termsToAdd).str
                        minusOnDividend = initialDividendPoly

                        ' dummyCount, with the increment after the loop, moves the bring-down
                        ' index past the terms already pulled down.
                        dummyCount = dummyCount + termsToAdd
                        termsToAdd += 1
                    Loop Until polyss2.numberOfTerms <= polyss3.numberOfTerms Or dummyCount + polyss2.numberOfTerms + termsToAdd >= polyss1.numberOfTerms

                    expr = expr & minusOnDividend & ","
                    stepH.add(expr, "Pull the next term from the original dividend down into the current dividend.", 1)
                    first = expr

                    dummyCount += 1
                End While

                ' The final working dividend is the remainder. It is simplified before the answer
                ' is built.
                Dim t7 As StepHolder = New PolyOper(polyss3.str, probInfo).simplify
                If t7.last <> "" Then polyss3 = New PolyStr(t7.last)

                ' A multi-term remainder goes in parentheses. A single term is appended with its
                ' own sign, a remainder of one gets an explicit "+1", and a zero or empty
                ' remainder leaves only the quotient.
                If polyss3.numberOfTerms > 1 Then
                    numTerms = quotientEquation & "+(" & polyss3.str & ")/(" & divisorStr & ")"
                ElseIf Not polyss3.getExpr(0).isOne And Not polyss3.isZero And polyss3.str <> "" Then
                    numTerms = quotientEquation & polyss3.str & "/(" & divisorStr & ")"
                ElseIf polyss3.getExpr(0).isOne And polyss3.str <> "" Then
                    numTerms = quotientEquation & "+1/(" & divisorStr & ")"
                Else
                    numTerms = quotientEquation
                End If
                stepH.startPoly = ""
                stepH.endPoly = ""
                stepH.add(numTerms, "The final answer is the quotient plus the remainder over the divisor.", 1)
                stepH.merge(New ComplexPolyOper(numTerms, probInfo).reduceEachTermOnly)
                ' Only a completed long division marks the problem complete. Term-by-term division
                ' returns earlier, and the non-variable path returns only the simplify steps.
                stepH.problemComplete = True
            End If
        End If
        Return stepH
    End Function

    ''' <summary>
    ''' Synthetic division of a one-variable polynomial by a two-term linear divisor. The work is
    ''' laid out as a three-row table that is shown after every multiply and add.
    ''' </summary>
    Public Function synDiv() As StepHolder
        Dim stepH As New StepHolder(Nothing)
        Dim polyss1 As PolyStr
        Dim polyss2 As PolyStr
        Dim compp1, compp2 As ComplexPolyOper
        ' Besides the polyDiv checks, the original text must contain exactly one slash.
        If cExprTxt.isFraction And Not cExprTxt.hasRoot And cExprTxt.initStr.charCount("/") = 1 Then
            compp1 = New ComplexPolyOper(cExprTxt.numerator.str, probInfo)
            compp2 = New ComplexPolyOper(cExprTxt.denominator.str, probInfo)
            compp1.noParen = True
            compp2.noParen = True
            Dim stepH1 As StepHolder = compp1.simplify
            Dim stepH2 As StepHolder = compp2.simplify
            stepH.endPoly = "/" & cExprTxt.denominator.str
            stepH.merge(stepH1)
            stepH.endPoly = ""
            If stepH1.last <> "" Then
                polyss1 = New PolyStr(New FactorStr(stepH1.last).insideParen.str)
            Else
                ' Unlike polyDiv there is no front-term fallback, so the numerator's first factor
                ' is always used when simplify gives nothing.
                polyss1 = New PolyStr(cExprTxt.numerator.getFactor(0).insideParen.str)
            End If
            stepH.startPoly = "(" & polyss1.str & ")/"
            stepH2.removeFrontOper()
            stepH.merge(stepH2)
            If stepH.last <> "" Then cExprTxt = New ComplexExprStr(stepH.last)
            If stepH2.last <> "" Then
                polyss2 = New PolyStr(New FactorStr(stepH2.last).insideParen.str)
            Else
                polyss2 = New PolyStr(cExprTxt.denominator.getFactor(0).insideParen.str)
            End If
            stepH.startPoly = ""
            stepH.endPoly = ""

            'Use the synthetic method to divide
            If polyss1.hasVariable And polyss2.hasVariable And polyss1.varList.Count = 1 And polyss2.varList.Count = 1 And polyss2.getExpr(0).numerator.value.isOne Then
                'only handling a one independent variabled divided by a linear term with x coefficient of 1
                Dim alpha As String = polyss1.getVar(0)
                Dim expr As String
                Dim count As Integer
                Dim sortStr As String

                For count = polyss1.order(polyss1.varList(0)) To 0 Step -1
                    sortStr = New MathString(count).addplus
                    expr = expr & polyss1.exprOfPower(sortStr).str
                Next
                polyss1 = New PolyStr(expr)
                expr = ""

                For count = polyss2.order(polyss2.varList(0)) To 0 Step -1
                    sortStr = New MathString(count).addplus
                    expr = expr & polyss2.exprOfPower(sortStr).str
                Next
                polyss2 = New PolyStr(expr)

                ' The linear, two-term test runs after sorting. When it fails, a single
                ' explanatory step is returned instead of a division.
                If Not polyss2.isLinear Or Not polyss2.numberOfTerms = 2 Then
                    stepH.add("This problem cannot be solved using synthetic division.", "Synthetic division can only be used when dividing by a linear factor", 1)
                    Return stepH
                End If

                Dim dummyVar As String
                Dim numTerms As String
                Dim stepStr As String

                Dim tempPolyStr As StepHolder
                Dim negVal As ExprStr

                'get the number to put in the division like form (same as x in x - 3 with the minus sign changed to plus sign)
                Dim synNums As New MatrixStr(3, polyss1.numberOfTerms + 1, False)
                ' negVal is the divisor's constant with its sign reversed, which is the value
                ' synthetic division uses. For example, x-3 gives 3 and x+3 gives -3.
                If polyss2.getExpr(1).isNegative Then
                    negVal = New ExprStr(New ExprStr(polyss2.getExpr(1).getExprExceptVar(alpha)).absNoSign)
                Else
                    negVal = New ExprStr("-" & New ExprStr(polyss2.getExpr(1).getExprExceptVar(alpha)).absNoSign)
                End If

                ' When stripping the variable leaves nothing, only the minus sign remains, and it
                ' is read as -1.
                If negVal.str = "-" Then negVal = New ExprStr("-1")

                ' Row 0 holds the divisor value in column 0 and the dividend coefficients from
                ' column 1 on. Row 1 takes the products and row 2 is the result line.
                synNums.element(0, 0) = negVal

                For Each ex1 As ExprStr In polyss1.getExprAll
                    ' Each coefficient goes into the column after its term's id, with the variable
                    ' stripped off.
                    synNums.element(0, ex1.id + 1) = New ExprStr(ex1.getExprExceptVar(alpha))
                Next

                stepH.startPoly = "<Y>"
                stepH.endPoly = "<y>"
                stepH.add(synNums(True), "Place the numbers representing the divisor and the dividend into a division-like configuration.", 1)
                ' The leading coefficient is brought straight down to the result line.
                synNums.element(2, 1) = New ExprStr(synNums.element(0, 1).str)

                Dim count2 As Integer

                stepH.add(synNums(True), "The first number in the dividend (#" & synNums.element(2, 1).str & "#) is put into the first position of the result area (below the horizontal line).", 1)

                ' Each pass multiplies result c by negVal into row 1, column c+1, then adds the
                ' dividend entry there into row 2. For x^2+3x+2 over x+1, negVal is -1 and the
                ' results are 1, 3-1=2 and 2-2=0, the last being the remainder.
                For count2 = 1 To polyss1.numberOfTerms - 1
                    tempPolyStr = New PolyOper(synNums.element(2, count2).str & "*" & synNums.element(0, 0).str, probInfo).simplify
                    synNums.element(1, count2 + 1) = New ExprStr(tempPolyStr.last)
                    stepStr = "Multiply the newest entry in the result (#" & synNums.element(2, count2).str & "#) by the divisor (#" & negVal.str & "#) and place the result of #" & tempPolyStr.last & "# under the next term in the dividend (#" & synNums.element(0, count2 + 1).str & "#)."
                    stepH.add(synNums(True), stepStr, 1)

                    ' The sum is formed by joining the two strings before simplifying, so it
                    ' depends on the product keeping its own sign.
                    tempPolyStr = New PolyOper(synNums.element(0, count2 + 1).str & synNums.element(1, count2 + 1).str, probInfo).simplify
                    synNums.element(2, count2 + 1) = New ExprStr(tempPolyStr.last)

                    stepStr = "Add the product of the multiplication and the number from the dividend and put the result in the next position on the result line."
                    stepH.add(synNums(True), stepStr, 1)

                Next
                Dim toAdd As Boolean
                ' The quotient is built from result columns 1 to n-1, and each exponent is taken
                ' from the column's position as n-1-c. With n=3, column 1 gives power 1 and column
                ' 2 gives power 0. Zero coefficients are skipped, and a coefficient of one is
                ' written only as "+" unless the power is 0.
                For count2 = 1 To polyss1.numberOfTerms - 1

                    dummyVar = CType(polyss1.numberOfTerms - count2 - 1, String)
                    toAdd = False
                    If synNums.element(2, count2).isOne Then
                        If CType(dummyVar, Double) = 0 Then
                            numTerms = numTerms & synNums.element(2, count2).str
                        Else
                            numTerms = numTerms & "+"
                        End If
                    ElseIf synNums.element(2, count2).isZero Then
                        toAdd = True
                    Else
                        numTerms = numTerms & synNums.element(2, count2).str
                    End If
                    If Not toAdd Then
                        If CType(dummyVar, Double) > 1 Then
                            ' A power above one is written as the variable, a caret, the exponent
                            ' and a closing caret.
                            numTerms = numTerms & alpha & "^" & dummyVar & "^"
                        ElseIf CType(dummyVar, Double) = 1 Then
                            numTerms = numTerms & alpha
                        End If
                    End If
                Next

                Dim temp2Poly As StepHolder
                ' The assembled quotient is simplified, and the raw string is kept if simplify
                ' returns nothing.
                temp2Poly = New PolyOper(numTerms, probInfo).simplify
                If temp2Poly.last <> "" Then numTerms = temp2Poly.last
                ' A non-zero last result is the remainder, and it is appended over the sorted
                ' divisor.
                If Not synNums.element(2, polyss1.numberOfTerms).isZero Then
                    numTerms = numTerms & synNums.element(2, polyss1.numberOfTerms).str & "/" & "(" & polyss2.str & ")"
                End If

                stepStr = "All numbers except the last become the coefficients of the quotient polynomial.  The last value in the result line is the remainder."

                stepH.startPoly = ""
                stepH.endPoly = ""

                stepH.add(numTerms, stepStr, 1, "", "")
            End If
        End If
        Return stepH
    End Function


    ''' <summary>
    ''' Used when the whole fraction is negative. It looks for a -1 to factor out of the numerator,
    ''' or failing that the denominator, so that the two negatives cancel, and then simplifies the
    ''' result.
    ''' </summary>
    Public Function pullOutNegOne() As StepHolder
        Dim stepH As New StepHolder(Nothing)

        If cExprTxt.isNegative And cExprTxt.isFraction Then

            stepH.endPoly = "/" & cExprTxt.denominator.str
            stepH.merge(pullOutNegOneOnce(cExprTxt.numerator, "numerator"))
            ' The denominator is tried only when the numerator produced no steps. Its steps are
            ' prefixed with "numerator/" instead.
            If stepH.last = "" Then
                stepH.endPoly = ""
                stepH.startPoly = cExprTxt.numerator.str & "/"

                stepH.merge(pullOutNegOneOnce(cExprTxt.denominator, "denominator"))
            End If

        End If

        If stepH.last <> "" Then
            stepH.startPoly = ""
            stepH.endPoly = ""
            ' The simplify steps are relabelled under one message about the two -1 factors, and
            ' cExprTxt takes the result.
            Dim t1 As StepHolder = New PolyOper(stepH.last, probInfo).simplify
            t1.changeToHighSetMedLow("Remove the two factors of #-1# which when multiplied together equal #1#.")
            stepH.merge(t1)
            cExprTxt = New ComplexExprStr(stepH.last)
        End If

        Return stepH
    End Function

    ''' <summary>
    ''' Uses the first power-one, two-term, non-complex factor whose rearranged form begins with -1,
    ''' then stops. where is used only in the step text.
    ''' </summary>
    Public Function pullOutNegOneOnce(ByVal cfact As ComplexFactorStr, ByVal where As String) As StepHolder
        Dim stepH As New StepHolder(Nothing)
        Dim done As Boolean
        ' replaceStr holds the text before the current factor, starting with the front term, so
        ' the factored form is shown in place.
        Dim replaceStr As String = cfact.frontTerm.str
        Dim t1 As StepHolder
        For Each fact As FactorStr In cfact.getFactors()
            If Not fact.power.isNotOne Then
                If fact.insideParen.numberOfTerms = 2 And Not fact.insideParen.isComplex Then
                    t1 = New SimplePolyOper(fact.insideParen.str, probInfo, False, False, False, False, False, True).arrangeAndFactorNegOne(True)
                    ' A factor counts only if arrangeAndFactorNegOne changed its text and the
                    ' result begins with a -1 factor.
                    If t1.last <> fact.insideParen.str Then

                        Dim compFact As New ComplexFactorStr(t1.last)
                        If compFact.frontTerm.isNegOne Then
                            done = True
                        End If
                    End If
                End If
                If done Then
                    ' The factored steps are framed by the preceding text plus "(" and by ")" plus
                    ' the remaining factors.
                    stepH.startPoly = replaceStr & "("
                    stepH.endPoly = ")" & cfact.getRemainingFactors(fact)
                    t1.changeToHighSetMedLow("Factor out #-1# from the " & where & ".")
                    stepH.merge(t1)
                    stepH.startPoly = ""
                    stepH.endPoly = cfact.getRemainingFactors(fact)
                    ' The last step drops the front term's sign, prefixes "+" and appends the
                    ' factored result without its -1 factor, which shows the two signs cancelling.
                    stepH.add("+" & cfact.frontTerm.removeFrontOper & New ComplexFactorStr(t1.last).getRemainingFactors(0) & "", "Since there is also a #-# in front of the expression, the two signs cancel.", 2)
                    Exit For
                End If
                ' Each skipped power-one factor is added to the prefix for the next candidate.
                replaceStr = replaceStr & fact.str
            End If
        Next

        Return stepH
    End Function

    ''' <summary>
    ''' Applies when the numerator is a single factor raised to a power other than one, the
    ''' denominator is a bare term other than one, and there are no variables. The numerator is
    ''' expanded, each term is divided, and cExprTxt is updated.
    ''' </summary>
    Public Function checkMultiplyOutAndDivide() As StepHolder
        'check if you should extract terms from numerator
        Dim stepH As New StepHolder(Nothing)
        If cExprTxt.numerator.factorCount = 1 And cExprTxt.denominator.factorCount = 0 And Not cExprTxt.denominator.frontTerm.isOne Then
            If cExprTxt.numerator.getFactor(0).power.isNotOne And Not cExprTxt.hasVariable Then
                stepH.merge(multiplyOutNumer)
                stepH.merge(divideOutExpr)
                cExprTxt = New ComplexExprStr(stepH.last)
            End If
        End If
        Return stepH
    End Function

    ''' <summary>
    ''' Splits the numerator over the denominator term by term and simplifies each quotient.
    ''' Expressions with an imaginary part go to the general simplify instead.
    ''' </summary>
    Public Function divideOutExpr() As StepHolder
        Dim stepH As New StepHolder(Nothing)

        Dim tempDenomStr As String
        Dim numExpr As ExprStr

        Dim oldDenom As String
        If cExprTxt.hasImag Then
            stepH.merge(simplify())
        Else
            stepH.merge(removeParenFront)
            ' The denominator is read after removeParenFront, and this same string is reused under
            ' every numerator term.
            oldDenom = cExprTxt.denominator.str
            ' The work goes ahead only when divideItOut accepts the current _divideIt flag and
            ' neither _noMultiply nor _forceToSingle is set.
            If cExprTxt.divideItOut(_divideIt) And Not _noMultiply And Not _forceToSingle Then
                stepH.startPoly = "+("
                stepH.endPoly = ")/" & oldDenom
                Dim t2 = New PolyOper(cExprTxt.numerator.str, probInfo).simplify
                stepH.merge(t2)
                stepH.dividedIt = True
                ' Every simplified numerator term, with its sign, is put over the denominator. For
                ' example, 4x+6 over 2 gives +4x/2+6/2.
                For Each numExpr In CType(New PolyStr(t2.last), PolyStr).getExprAll()
                    tempDenomStr &= numExpr.addplus & "/" & oldDenom
                Next
                stepH.startPoly = ""
                stepH.endPoly = ""
                stepH.add(tempDenomStr, "Divide each term in the numerator by the denominator.", 1)
                'Step2 - Simplify each quotient
                Dim stepX As StepHolder = New PolyOper(tempDenomStr, probInfo, False, False, False, False, True, False, False, False, True, False).simplify
                ' The per-term simplification is moved one detail level down under a single
                ' summary step.
                stepX.increaseDetailOneLevel(1, "Simplify each expression in #" & tempDenomStr & "#.")
                stepH.merge(stepX)
            End If
        End If
        ' The expression is rebuilt from the last step only when steps were produced.
        If stepH.last <> "" Then cExprTxt = New ComplexExprStr(stepH.last)

        Return stepH
    End Function


End Class
