' Builds step-by-step factoring explanations for the polynomial held in cPolyTxt. Each method
' returns a StepHolder whose steps pair an expression string with a message, a detail level from 1
' to 3 and sometimes a tutorial page. An empty result (last = "") means the method did not apply,
' and factorTrinomial relies on that when it tries factorGCF first. factorGCF divides every term
' by a common factor. factorTrinomial takes the factor constants from the quadratic formula, and
' factorSumOfCubes handles a two-term sum of perfect cubes. All three read the shared cPolyTxt and
' probInfo and use PolyOper.simplify for the arithmetic.
Option Strict Off
Option Explicit On

Partial Public Class SimplePolyOper
  Implements IOperations

  ''' <summary>
  ''' Unless factorOut is given, the factor comes from getGCF. A negative leading term with a
  ''' variable makes the factor negative, so the first quotient stays positive. forceNegOne lets a
  ''' bare -1 be factored out, which is otherwise refused.
  ''' </summary>
  Public Function factorGCF(ByVal orig As Boolean, Optional ByVal valOnly As Boolean = False, Optional ByVal factorOut As String = "", Optional ByVal evenOneTerm As Boolean = False, Optional ByVal forceNegOne As Boolean = False, Optional ByVal varAndVal As String = "") As StepHolder
    factorGCF = New StepHolder(Nothing)
    Dim gcf As ExprStr = New ExprStr
    Dim gcfStr As String
    Dim invGCF As ExprStr
    Dim allFactors As New ArrayList
    Dim factoredPoly As String
    Dim innerPoly As String
    Dim tutURL As String = "Factoring_Polynomials.htm"
    Dim allFactorsNeg As Boolean
    Dim curExprStr As ExprStr
    Dim curFactorStr As String
    Dim curFactor As String
    Dim oneFactor As String
    Dim strSplit As String()

    ' A single term is factored only when evenOneTerm is set.
    If cPolyTxt.numberOfTerms > 1 Or evenOneTerm Then
      If factorOut = "" Then
        Dim GCD As String = getGCF(cPolyTxt, valOnly, varAndVal).last
        ' With no common factor found, a negative leading variable term still yields -1, written
        ' as a bare "-" in front of the parentheses.
        If cPolyTxt.getExpr(0).oper = "-" And cPolyTxt.getExpr(0).hasVariable Then
          If GCD <> "" Then
            gcf = New ExprStr("-" & New ExprStr(GCD).absNoSign)
            gcfStr = gcf.addplus
          Else
            gcf = New ExprStr("-1")
            gcfStr = "-"
          End If
        Else
          gcf = New ExprStr(GCD)
          gcfStr = GCD
        End If
      Else
        gcf = New ExprStr(factorOut)
        gcfStr = factorOut
      End If
      ' When only -1 would come out and there is more than one non-constant variable, it is
      ' accepted only if every term is negative, or if forceNegOne is set.
      If gcfStr = "-" Or gcfStr = "-1" Then
        If cPolyTxt.varListNoConstants.Count > 1 Then
          allFactorsNeg = True
          For Each curExprStr In cPolyTxt.getExprAll
            allFactorsNeg = allFactorsNeg And curExprStr.isNegative
          Next
          If Not allFactorsNeg And Not forceNegOne Then Exit Function
        End If
      End If
      ' And binds tighter than Or, so this exits on an empty factor, or on -1 when forceNegOne is
      ' not set.
      If gcf.str = "" Or gcf.isNegOne And Not forceNegOne Then Exit Function
      ' Each term is divided by multiplying it by the inverse of the factor; a fractional inverse
      ' is wrapped in the factor parentheses so the product simplifies as a unit.
      invGCF = New ExprStr(gcf.invert)
      For Each curExprStr In cPolyTxt.getExprAll
        If invGCF.isFraction Then
          strSplit = {curExprStr.addplus, "*", factorOpenParenType, invGCF.str, factorCloseParenType}
          curFactorStr = String.Concat(strSplit)
        Else
          curFactorStr = String.Concat(curExprStr.addplus, "*", invGCF.str, "")
        End If
        oneFactor = New PolyOper(curFactorStr, probInfo).simplify.last
        ' A quotient that simplifies to a lone sign is written with an explicit 1, so "-" becomes
        ' "-1" inside the parentheses.
        If oneFactor = "+" Then oneFactor = "+1"
        If oneFactor = "-" Then oneFactor = "-1"
        allFactors.Add(oneFactor)
        ' factoredPoly grows by one factor(quotient) group per term, giving one step per term; a
        ' fractional factor is shown as numerator(quotient)/denominator. It starts as Nothing,
        ' which concatenates as empty.
        If gcf.isFraction Then
          strSplit = {factoredPoly, gcf.numerator.str, factorOpenParenType, oneFactor, factorCloseParenType, "/", gcf.denominator.str}
          factoredPoly = String.Concat(strSplit)
        Else
          strSplit = {factoredPoly, gcfStr, factorOpenParenType, oneFactor, factorCloseParenType}
          factoredPoly = String.Concat(strSplit)
        End If
        innerPoly = innerPoly & oneFactor
        ' endPoly records the terms still left after the current one.
        factorGCF.endPoly = cPolyTxt.getRemainingExpr(curExprStr)
        strSplit = {"Factor out the GCF of #", gcf.str, "# from the expression #", curExprStr.str, "#."}
        curFactor = String.Concat(strSplit)
        factorGCF.add(factoredPoly, curFactor, 3, "", tutURL, False, False, False)
      Next
      ' The last per-term step is relabelled at level 2 as the summary of the per-term work.
      factorGCF.changeDetailLevelLastStep(2, "Factor out the GCF of #" & gcf.str & "# from each term in the polynomial.")
      curFactor = "Since all the terms share a common factor of #" & gcf.str & "#, it can be factored out of each term."
      ' The final step joins all quotients inside one pair of parentheses; for 6x^2+9x with factor
      ' 3x, innerPoly collects the signed quotients of 2x and 3.
      If gcf.isFraction Then
        strSplit = {gcf.numerator.str, factorOpenParenType, innerPoly, factorCloseParenType, "/", gcf.denominator.str}
        factorGCF.add(String.Concat(strSplit), curFactor, 1, "", tutURL, False, False, False)
      Else
        factorGCF.add(gcfStr & factorOpenParenType & innerPoly & factorCloseParenType, curFactor, 1, "", tutURL, False, False, False)
      End If
      strSplit = {"Factor out the GCF of #", gcf.str, "# from #", cPolyTxt.str, "#."}
      factorGCF.changeDetailLevelLastStep(1, String.Concat(strSplit), tutURL, False)
    End If
  End Function
  ''' <summary>
  ''' Reorders the polynomial first and keeps those steps in AstepHolder, which goes into the output
  ''' only once a factorization is found.
  ''' </summary>
  Public Function factorTrinomial(ByVal orig As Boolean) As StepHolder
    factorTrinomial = New StepHolder(Nothing)
    Dim origStr As String = cPolyTxt.str
    Dim tutURL As String = "Factoring_Polynomials.htm#Trinomials"
    Dim AstepHolder As New StepHolder(Nothing)
    Dim a As Double
    Dim b As Double
    Dim c As Double
    AstepHolder.merge(arrangePoly(False, False))
    ' A negative-leading trinomial, or any original problem, first tries to pull out a GCF,
    ' allowing -1. If that succeeds, the factored string is handed to ComplexFactorOper and only
    ' its steps are returned.
    If (cPolyTxt.numberOfTerms = 3 And cPolyTxt.getExpr(0).isNegative) Or orig Then
      Dim gcfLast As String = factorGCF(orig, False, "", False, True, "").last
      If gcfLast <> "" Then
        factorTrinomial.merge(New ComplexFactorOper(gcfLast, probInfo, False, False).factor)
        Exit Function
      End If
    End If
    Dim factor As String
    Dim curVar As String
    Dim varPower As String
    Dim degOfVar1 As ExprStr
    Dim degOfVar2 As ExprStr
    Dim varAndPowBeforeA As String
    Dim varAndPowBeforeC As String
    Dim factorOneStr As String
    Dim factorTwoStr As String
    Dim Vroot1 As ExprStr
    Dim Vroot2 As ExprStr
    Dim A_VrootStr As String
    Dim B_VrootStr As String
    Dim C_VrootStr As String
    Dim Vroot1denominator As String
    Dim Vroot2denominator As String
    Dim Vroot1numerator As String
    Dim Vroot2numerator As String
    Dim newRV1denominator As String
    Dim newRV2denominator As String
    Dim factorMonOneStr As String
    Dim factorMonTwoStr As String

    If cPolyTxt.isTrinomialFactorable Then

      curVar = cPolyTxt.findQuadraticVar
      If curVar = "" Then curVar = cPolyTxt.getVar(0)

      ' Coefficients come from each term's numerator value. When the second term has no variable,
      ' it is taken as c with b = 0.
      If cPolyTxt.getExpr(0).hasVariable Then
        a = cPolyTxt.getExpr(0).numerator.value.ToDouble
      Else
        Exit Function
      End If
      If cPolyTxt.getExpr(1).hasVariable Then
        b = cPolyTxt.getExpr(1).numerator.value.ToDouble
        If cPolyTxt.numberOfTerms = 3 Then
          c = cPolyTxt.getExpr(2).numerator.value.ToDouble
        Else
          c = 0
        End If
      Else
        c = cPolyTxt.getExpr(1).numerator.value.ToDouble
        b = 0
      End If
      ' A negative discriminant has no real factors, so the method gives up. Vroot1 and Vroot2 are
      ' (b ± √(b²-4ac))/2a, the negatives of the roots, which makes them the right-hand constants
      ' of the factors. For x^2+5x+6 they are (5+1)/2 = 3 and (5-1)/2 = 2, giving (x+3)(x+2).
      If b ^ 2 >= 4 * a * c Then
        ' Decimal input keeps decimal constants; otherwise they are converted to fractions.
        If cPolyTxt.initStr.hasDecimal Then
          Vroot1 = New ExprStr(CStr((b + Math.Sqrt(b ^ 2 - 4 * a * c)) / (2 * a)))
          Vroot2 = New ExprStr(CStr((b - Math.Sqrt(b ^ 2 - 4 * a * c)) / (2 * a)))
        Else
          Vroot1 = New ExprStr(CStr((b + Math.Sqrt(b ^ 2 - 4 * a * c)) / (2 * a))).convertDecFrac
          Vroot2 = New ExprStr(CStr((b - Math.Sqrt(b ^ 2 - 4 * a * c)) / (2 * a))).convertDecFrac
        End If
      Else
        Exit Function
      End If
      ' Every variable of the leading term must belong to curVar, and the middle term must carry
      ' half its power. varAndPowBeforeA collects these halves, so x^4 contributes "x^2^" and x^2
      ' contributes "x".
      For Each varPower In cPolyTxt.getExpr(0).varList
        If InStr(curVar, varPower) > 0 Then
          varAndPowBeforeA = varAndPowBeforeA & varPower
          degOfVar1 = New ExprStr(New PolyOper("(" & cPolyTxt.getExpr(0).numerator.getPower(varPower, 1).str & ")/2", probInfo).simplify.last)
          If cPolyTxt.getExpr(1).numerator.getPower(varPower, 1).insideParen.str <> degOfVar1.str Then Exit Function
          If Not degOfVar1.isOne Then varAndPowBeforeA = varAndPowBeforeA & "^" & degOfVar1.str & "^"
        Else
          Exit Function
        End If
      Next

      ' The middle term may use only curVar's variables and must contain each of them.
      For Each varPower In cPolyTxt.getExpr(1).varList
        If InStr(curVar, varPower) <= 0 Then
          Exit Function
        End If
      Next
      For Each varPower In curVar.ToCharArray
        If InStr(cPolyTxt.getExpr(1).str, varPower) <= 0 Then
          Exit Function
        End If
      Next

      ' Each variable of the third term needs an even power whose half equals its power in the
      ' middle term. varAndPowBeforeC collects these, so x^2+5xy+6y^2 gives "y".
      For Each varPower In cPolyTxt.getExpr(2).varList
        If InStr(curVar, varPower) > 0 Then
          varAndPowBeforeC = varAndPowBeforeC & varPower
          degOfVar2 = New ExprStr(New PolyOper(cPolyTxt.getExpr(2).numerator.getPower(varPower, 1).str & "/2", probInfo).simplify.last)
          If degOfVar2.isFraction Then Exit Function
          If cPolyTxt.getExpr(1).numerator.getPower(varPower, 1).str <> degOfVar2.str Then Exit Function
          If Not degOfVar2.isOne Then varAndPowBeforeC = varAndPowBeforeC & "^" & degOfVar2.str & "^"
        Else
          Exit Function
        End If
      Next

      If Vroot1 Is Nothing Or Vroot2 Is Nothing Then
        Exit Function
      ElseIf Vroot1.str = "" Or Vroot2.str = "" Then
        Exit Function
      ElseIf Not Vroot1.isFraction And Not Vroot2.isFraction Then
        If orig Then
          factor = "(    )(    )"
          A_VrootStr = "Set up a product of two factors containing two terms each."
          factorTrinomial.add(factor, A_VrootStr, 3, "", "", False, False, False)
          factor = "(" & varAndPowBeforeA & "  )(" & varAndPowBeforeA & "  )"
          A_VrootStr = "Since the coefficient of #" + cPolyTxt.getExpr(0).str + "# is #1#, the coefficients of the left-hand term in each factor must be #1#."
          factorTrinomial.add(factor, A_VrootStr, 2, "", "", False, False, False)
        End If
        factorOneStr = Vroot1.str
        factorTwoStr = Vroot2.str

        A_VrootStr = "For a polynomial of the form #ax^2^+bx+c#, find two factors of #c# (#" _
        & CStr(c) & "#) that add up to #b# (#" & b & "#)."

        If orig Then factorTrinomial.add("a=" & a & ", b=" & b & ", c=" & c, A_VrootStr, 2, "", "", False, False, False)
        ' A constant of ±1 before a second variable is shown as its sign alone, giving +y rather
        ' than +1y.
        If Vroot1.isOne And varAndPowBeforeC <> "" Then
          B_VrootStr = "+(+" & varAndPowBeforeA & "+" & varAndPowBeforeC & ")"
        ElseIf Vroot1.isNegOne And varAndPowBeforeC <> "" Then
          B_VrootStr = "+(+" & varAndPowBeforeA & "-" & varAndPowBeforeC & ")"
        Else
          B_VrootStr = "+(+" & varAndPowBeforeA & Vroot1.addplus & varAndPowBeforeC & ")"
        End If

        If Vroot2.isOne And varAndPowBeforeC <> "" Then
          C_VrootStr = "(+" & varAndPowBeforeA & "+" & varAndPowBeforeC & ")"
        ElseIf Vroot2.isNegOne And varAndPowBeforeC <> "" Then
          C_VrootStr = "(+" & varAndPowBeforeA & "-" & varAndPowBeforeC & ")"
        Else
          C_VrootStr = "(+" & varAndPowBeforeA & Vroot2.addplus & varAndPowBeforeC & ")"
        End If
        ' The reordering steps go in just before the step that shows the finished factors.
        factorTrinomial.merge(AstepHolder)
        A_VrootStr = "In this problem #" & Vroot1.str & "*" & Vroot2.str & "="
        If Vroot1.isFraction Or Vroot2.isFraction Then
          A_VrootStr = A_VrootStr & c & "/" & a
        Else
          A_VrootStr = A_VrootStr & c
        End If
        A_VrootStr = A_VrootStr & "# and #" & Vroot1.str & Vroot2.addplus & "=" & b & "#, so insert #" & Vroot1.str & _
        "# as the right hand term of one factor and #" & Vroot2.str & "# as the right-hand term of the other factor."
        factorTrinomial.add(B_VrootStr & C_VrootStr, A_VrootStr, 2, "", "", False, False, False)
        factorTrinomial.setTutorialLastStep(3, tutURL)
        factorTrinomial.changeDetailLevelLastStep(1, "Factor the trinomial #" & cPolyTxt.str & "#.", tutURL, False)
      Else
        'constant problem

        Vroot1denominator = Vroot1.denominator.str
        ' Fractional constants: each factor is first written with its fraction, then cleared by
        ' moving the denominator in front of the leading variable.
        Vroot2denominator = Vroot2.denominator.str
        Vroot1numerator = Vroot1.numerator.addplus
        Vroot2numerator = Vroot2.numerator.addplus

        ' A missing denominator counts as 1, so the check below still works for a whole-number
        ' constant.
        If Vroot2denominator = "" Then
          newRV2denominator = 1
        Else
          newRV2denominator = Vroot2denominator
        End If

        If Vroot1denominator = "" Then
          newRV1denominator = 1
        Else
          newRV1denominator = Vroot1denominator
        End If

        ' The split is accepted only if the denominators multiply to a and the numerators multiply
        ' to c; with Option Strict Off these strings multiply as numbers. For 2x^2+7x+3 the
        ' constants are (7+5)/4 = 3 and (7-5)/4 = 1/2, so 1*2 = 2 = a and 3*1 = 3 = c.
        If newRV1denominator * newRV2denominator = a And Vroot2numerator * Vroot1numerator = c Then

          ' Each denominator is placed as the leading coefficient, so the example above yields
          ' (x+3)(2x+1). An empty denominator adds nothing here.
          ' A numerator of 1 in front of the second variables is written as its sign alone: +y, not +1y.
          If varAndPowBeforeC <> "" And Math.Abs(CDbl(Vroot1numerator)) = 1 Then Vroot1numerator = Vroot1numerator.Substring(0, 1)
          If varAndPowBeforeC <> "" And Math.Abs(CDbl(Vroot2numerator)) = 1 Then Vroot2numerator = Vroot2numerator.Substring(0, 1)
          factorOneStr = "(" & Vroot1denominator & varAndPowBeforeA & Vroot1numerator & varAndPowBeforeC & ")"
          factorTwoStr = "(" & Vroot2denominator & varAndPowBeforeA & Vroot2numerator & varAndPowBeforeC & ")"

          ' These intermediate factors keep the fractional constants, such as (x+1/2), and are
          ' shown before the denominators are cleared.
          factorMonOneStr = "(" & varAndPowBeforeA & Vroot1.addplus & ")"
          factorMonTwoStr = "(" & varAndPowBeforeA & Vroot2.addplus & ")"
          ' The second variables are multiplied onto the roots as well: (ac+3y/2), not (ac+3/2).
          If varAndPowBeforeC <> "" Then factorMonOneStr = "(" & varAndPowBeforeA & New PolyOper("(" & Vroot1.str & ")" & varAndPowBeforeC, probInfo).simplify.last & ")"
          If varAndPowBeforeC <> "" Then factorMonTwoStr = "(" & varAndPowBeforeA & New PolyOper("(" & Vroot2.str & ")" & varAndPowBeforeC, probInfo).simplify.last & ")"

          A_VrootStr = "Find the factors such that the product of the factors is the trinomial #" & cPolyTxt.str & "#."

          factorTrinomial.merge(AstepHolder)
          A_VrootStr = "For a polynomial of the form #ax^2^+bx+c#, find two factors of #a*c# (#" _
          & CStr(a * c) & "#) that add up to #b# (#" & b & "#)."

          If orig Then
            factorTrinomial.add("a=" & a & ", b=" & b & ", c=" & c, A_VrootStr, 2, "", "", False, False, False)
            factorTrinomial.add("a*c=" & a * c, "Multiply #a*c# to find the value that the factors need to add up to.", 2, "", "", False, False, False)
          End If
          factorTrinomial.merge(AstepHolder)

          A_VrootStr = A_VrootStr & "In this problem #" & Vroot1.str & "*" & Vroot2.str & "="
          If Vroot1.isFraction Or Vroot2.isFraction Then
            A_VrootStr = A_VrootStr & c & "/" & a & "# (which is #c/a#) "
          Else
            A_VrootStr = A_VrootStr & c
          End If
          A_VrootStr = A_VrootStr & " and #" & Vroot1.str & Vroot2.addplus & "="
          If Vroot1.isFraction Or Vroot2.isFraction Then
            A_VrootStr = A_VrootStr & b & "/" & a & "# (which is (#b/a#) "
          Else
            A_VrootStr = A_VrootStr & b
          End If

          A_VrootStr = A_VrootStr & ", so insert #" & Vroot1.str & _
          "# as the right hand term of one factor and #" & Vroot2.str & "# as the right-hand term of the other factor."

          ' The step showing the factors with fractions is added first, then the step with the
          ' denominators cleared.
          factorTrinomial.add(factorMonOneStr & factorMonTwoStr, A_VrootStr, 2, "", "", False, False, False)
          factorTrinomial.add(factorOneStr & factorTwoStr, "Remove the fraction by multiplying the first term of the factor by the denominator of the second term.", 2, "", "", False, False, False)
          factorTrinomial.setTutorialLastStep(3, tutURL)
          factorTrinomial.setTutorialLastStep(2, tutURL)
        End If
      End If

    End If
    ' When no step was produced, cPolyTxt is rebuilt from the string saved on entry, so a failed
    ' attempt leaves the polynomial as it was before the reordering.
    If factorTrinomial.last = "" Then
      cPolyTxt = New PolyStr(origStr)
    End If
  End Function
  ''' <summary>
  ''' Applies only to a two-term sum. The first term must contain a variable, both terms must be
  ''' positive perfect cubes, and the second term's operator must be "+".
  ''' </summary>
  Public Function factorSumOfCubes(ByVal orig As Boolean) As StepHolder
    factorSumOfCubes = New StepHolder(Nothing)

    Dim A As ExprStr
    Dim B As ExprStr
    If cPolyTxt.numberOfTerms <> 2 Then Exit Function

    Dim ExprA As ExprStr = cPolyTxt.getExpr(0)
    Dim ExprB As ExprStr = cPolyTxt.getExpr(1)
    If ExprA.isNegative Or ExprB.isNegative Or Not ExprA.isPerfectRoot(3) Or ExprA.varListNoConstants.Count = 0 Then Exit Function
    If Not ExprB.isPerfectRoot(3) Or ExprB.oper <> "+" Then Exit Function
    ' The term goes through PolyOper inside the "~;3;...~" wrapper to get the value presented as
    ' a; if that comes back empty, the term itself is used.
    A = New ExprStr(New PolyOper("~;3;" & ExprA.str & "~", probInfo).simplify.last)
    If A.str = "" Then A = New ExprStr(ExprA.str)
    B = New ExprStr(New PolyOper("~;3;" & ExprB.str & "~", probInfo).simplify.last)
    If B.str = "" Then B = New ExprStr(ExprB.str)

    ' aCubed and bCubed hold the squares of A and B, which fill the a^2 and b^2 slots of the
    ' second factor.
    Dim aCubed As ExprStr = New ExprStr(New PolyOper("(" & A.str & ")^2^", probInfo).simplify.last)
    Dim bCubed As ExprStr = New ExprStr(New PolyOper("(" & B.str & ")^2^", probInfo).simplify.last)

    ' "*+" is collapsed so that a B with a leading plus multiplies as a plain value.
    Dim aTimesB As ExprStr = New ExprStr(New PolyOper((A.str & "*" & B.str).Replace("*+", "*"), probInfo).simplify.last)
    Dim curFactor As String
    Dim curMsg As String
    ' The formula and the values of a and b are shown only for an original problem; the factored
    ' result below is always added, at level 1.
    If orig Then
      curFactor = "a^3^+b^3^=(a+b)(a^2^-ab+b^2^)"
      curMsg = "Sums of perfect cubes are factored using this formula.  In this problem, #a=" _
      & ExprA.str & "# and #b=" & ExprB.str & "#."
      factorSumOfCubes.add(curFactor, curMsg, 2, "", "", False, False, False)
      curFactor = "a^3^=" & ExprA.str & ", so a=" & A.str & "<N>b^3^=" & ExprB.str _
      & ", so b=" & B.str & "<n>"
      curMsg = "Since both terms are perfect cubes, find the actual values for the coefficients #a# and #b#."
      factorSumOfCubes.add(curFactor, curMsg, 2, "", "", False, False, False)
    End If

    ' The middle term is written as minus the unsigned product of A and B, matching -ab in the
    ' formula.
    curFactor = "(" & A.str & B.str & ")(" & aCubed.str & "-" & aTimesB.absNoSign & bCubed.str & ")"
    curMsg = "Since both terms are perfect cubes, the binomial can be factored using the sum of cubes formula: #a^3^+b^3^=(a+b)(a^2^-ab+b^2^)#."
    factorSumOfCubes.add(curFactor, curMsg, 1, "", "", False, False, False)
  End Function
End Class
