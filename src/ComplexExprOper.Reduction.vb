' Private helpers that each produce one round of simplification steps as a StepHolder, giving
' every step an explanation and a detail level. reduceOnce cancels one common factor between the
' numerator and denominator of the shared field cExprTxt. It emits a crossout step marked with
' <X>…<x> and a reduced step, then replaces cExprTxt with the reduced expression, so repeated
' calls keep going from the last result. removeFractionOnce turns a fraction whose denominator is
' itself a fraction into multiplication by a reciprocal and simplifies it with PolyOper.
' multiplyFOILOnce and multiplyPolyValueOnce expand products, either two parenthesized factors or
' a front term distributed over one factor, and use probInfo and the flags _forceToSingle and
' _divideIt as well.
Partial Public Class ComplexExprOper : Inherits ComplexRootPolyOper : Implements IOperations

''' <summary>
''' Returns an empty StepHolder when cExprTxt is not a fraction, when either side has no factors, or
''' when no reduction applies. Otherwise it returns either the front-coefficient steps alone or a
''' crossout step followed by the reduced expression.
''' </summary>
Private Function reduceOnce() As StepHolder
 Dim explanation As String

 Dim steps As New StepHolder(Nothing)
 Dim frontExprKeepOnDivideToOne As New StepHolder(Nothing)

 Dim crossoutStep As String
 Dim numProduct As String
 Dim factorWasMatched As Boolean
 Dim lastNumeratorFactor As String
 Dim initPowerId As Boolean
 Dim newPowerId As Boolean
 Dim factorId As String
 Dim tempReduceStepExpr As String
 Dim denomExpOf10 As String
 Dim numerExpOf10 As String
 Dim reduceStepExpr As ExprStr
 Dim startNumerStr As String
 Dim newDenomStr As String
 Dim marked As Boolean()
 Dim usedFactor As Boolean()
 Dim pow1 As PowStr
 Dim pow2 As PowStr
 Dim numerExp As Double
 Dim denomExp As Double
 Dim subSteps As StepHolder
 Dim reducedExpr As String
 Dim numerExpNum As Double
 Dim denomExpNum As Double
 Dim numerFactor As FactorStr
 Dim denomFactor As FactorStr
 Dim commonFactor As String

 ' Only fractions are reduced, so a non-fraction falls through to the final Return with no steps.
 If cExprTxt.isFraction Then
  If Not cExprTxt.frontExpr.isOne Then
   'if fraction and frontExpr not equal to one, then divide by frontExpr first
   frontExprKeepOnDivideToOne = New ExprOper(cExprTxt.frontExpr.cleanFrontExpr, probInfo, True, False, False, False, True, False, False, False, False, False, False, False, False, False).simplify
   ' The numeric front part is simplified by itself first, and its steps are pushed down to detail
   ' level 3. An empty last step means nothing changed, and the factor cancellation below then
   ' uses the front fraction itself.
   If frontExprKeepOnDivideToOne.last <> "" Then
    frontExprKeepOnDivideToOne.changeDetailLevel(3, False)
    If frontExprKeepOnDivideToOne.reduceStepRemoved <> "" Then
     ' When the nested simplification is exactly two steps, its explanations are reworded to name
     ' the factor it removed and the whole expression.
     If frontExprKeepOnDivideToOne.stepCount = 2 Then
      explanation = "Cancel the common factor of #" + frontExprKeepOnDivideToOne.reduceStepRemoved + "# the expression #" + cExprTxt.removeMultDot.str + "#."
      frontExprKeepOnDivideToOne.setExplanations(3, explanation, 0)
      explanation = "Reduce the expression #" + cExprTxt.removeMultDot.str + "# by removing a factor of #" + frontExprKeepOnDivideToOne.reduceStepRemoved + "# from the numerator and denominator."
      frontExprKeepOnDivideToOne.changeDetailLevelLastStep(2, explanation)
     End If
    Else
     explanation = "Arrange the variables alphabetically within each factor of the expression."
     frontExprKeepOnDivideToOne.changeDetailLevelLastStep(2, explanation)
    End If
    ' If reducing the front part already finishes the problem, those steps are the whole answer.
    ' If not, they are merged in the context of cExprTxt and returned when any survive. When none
    ' survive, their last result is reused below as the coefficient fraction.
    If frontExprKeepOnDivideToOne.problemComplete Then
     steps.merge(frontExprKeepOnDivideToOne)
     Return steps
    Else
     explanation = "Reduce the expression #" + cExprTxt.removeMultDot.str + "# by removing a factor of #" + frontExprKeepOnDivideToOne.reduceStepRemoved + "# from the numerator and denominator."
     frontExprKeepOnDivideToOne.changeToHighSetMedLow(explanation)
     steps.merge(frontExprKeepOnDivideToOne, cExprTxt)
     If steps.stepCount > 0 Then Return steps
    End If
   End If
  Else
   ' A front part equal to one is removed as a step on its own. The Replace brings back "+1/" when
   ' the numerator had nothing but the 1, so the fraction keeps a numerator.
   If cExprTxt.numerator.frontTerm.str = "+1" Then
    tempReduceStepExpr = cExprTxt.oper + cExprTxt.numerator.getRemainingFactors(0) + "/" + cExprTxt.denominator.str
    tempReduceStepExpr = tempReduceStepExpr.Replace("+/", "+1/")
    steps.add(tempReduceStepExpr, "Remove the factor of #1# from the numerator.", 3, "", "", False, False, False)
    Return steps
   ElseIf cExprTxt.denominator.frontTerm.str = "1" Then
    tempReduceStepExpr = cExprTxt.numerator.str + "/" + cExprTxt.denominator.getRemainingFactors(0)
    ' With no denominator factors left besides the 1, the trailing "/" is trimmed and the
    ' numerator stands alone.
    tempReduceStepExpr = tempReduceStepExpr.TrimEnd(New Char() {"/"c})
    steps.add(tempReduceStepExpr, "Remove the factor of #1# from the denominator.", 3, "", "", False, False, False)
    Return steps
   End If
  End If
  If cExprTxt.numerator.factorCount > 0 And cExprTxt.denominator.factorCount > 0 Then
   ' These arrays are indexed by factor id. marked records denominator factors that were consumed
   ' and usedFactor records numerator factors, so the remainder strings below leave those factors
   ' out.
   ReDim marked(cExprTxt.denominator.factorCount + 1)
   ReDim usedFactor(cExprTxt.numerator.factorCount + 1)

   ' Every numerator factor is compared with every denominator factor, but factorWasMatched lets
   ' only the first match cancel anything. numerExpOf10 and denomExpOf10 collect whatever is left
   ' on each side after that single cancellation.
   For Each numerFactor In cExprTxt.numerator.getFactors
    For Each denomFactor In cExprTxt.denominator.getFactors
     ' A direct match needs equivalent contents, the same text before the parenthesis and the same
     ' absolute-value status. Powers may differ.
     If numerFactor.insideParen.isEquivalentTo(denomFactor.insideParen) And numerFactor.beforeParen = denomFactor.beforeParen And numerFactor.isAbsFactor = denomFactor.isAbsFactor And Not factorWasMatched Then
      factorWasMatched = True
      pow2 = numerFactor.power
      pow1 = denomFactor.power
      ' With numeric powers, the smaller power is cancelled and the difference stays on the side
      ' that had the larger one. Example: (x+1)^5 over (x+1)^2 gives 5 > 2, so the numerator keeps
      ' (x+1)^+3^ and commonFactor becomes (x+1)^2^.
      If Not (pow2.isComplex Or pow1.isComplex) Then
       numerExpNum = pow2.insideParen.getExpr(0).numerator.value.ToDouble
       denomExpNum = pow1.insideParen.getExpr(0).numerator.value.ToDouble
       If numerExpNum > denomExpNum Then
        numerExpOf10 = numerExpOf10 + numerFactor.getOpenParenType + numerFactor.insideParen.str + numerFactor.getCloseParenType + "^+" + CStr(numerExpNum - denomExpNum) + "^"
        commonFactor = denomFactor.getOpenParenType + numerFactor.insideParen.str + numerFactor.getCloseParenType + "^" + CStr(denomExpNum) + "^"
       ElseIf numerExpNum < denomExpNum Then
        denomExpOf10 = denomExpOf10 + denomFactor.getOpenParenType + denomFactor.insideParen.str + denomFactor.getCloseParenType + "^+" + CStr(denomExpNum - numerExpNum) + "^"
        commonFactor = numerFactor.getOpenParenType + numerFactor.insideParen.str + denomFactor.getCloseParenType + "^" + CStr(numerExpNum) + "^"
       Else
        commonFactor = numerFactor.str
       End If
      Else
       ' With symbolic powers, PolyOper simplifies numerator power minus denominator power. A
       ' nonzero difference becomes the exponent kept in the numerator, and a zero difference
       ' cancels the factor completely.
       subSteps = New PolyOper(pow2.str + "-(" + pow1.str + ")", probInfo).simplify
       If Not (New ExprStr(subSteps.last).isZero) Then
        numerExpOf10 = numerExpOf10 + numerFactor.getOpenParenType + numerFactor.insideParen.str + numerFactor.getCloseParenType + "^" + subSteps.last + "^"
       Else
        commonFactor = numerFactor.str
       End If
      End If
      marked(denomFactor.id) = True
      usedFactor(numerFactor.id) = True
     ElseIf numerFactor.isRootFactor And denomFactor.isRootFactor And Not factorWasMatched And numerFactor.str = denomFactor.str Then
      commonFactor = numerFactor.str
      factorWasMatched = True
      marked(denomFactor.id) = True
      usedFactor(numerFactor.id) = True
     ElseIf Not numerFactor.insideParen.isComplex And Not denomFactor.insideParen.isComplex And Not factorWasMatched Then
      If numerFactor.insideParen.numberOfTerms = denomFactor.insideParen.numberOfTerms Then
       Dim negNumerFactor = "-(" + numerFactor.str + ")"
       Dim negNumerFactorStep = New PolyOper(negNumerFactor, probInfo).simplify
       Dim negNumerFactorPoly = New PolyStr(negNumerFactorStep.last)
       If negNumerFactorPoly.isEquivalentTo(denomFactor.insideParen) Then
        ' The visible "Factor the expression." step rewrites only the matched numerator factor as
        ' (-1)(negated form) and keeps the front term and the other factors in place.
        numProduct = cExprTxt.numerator.frontTerm.str
        For Each numerFactor2 As FactorStr In cExprTxt.numerator.getFactors
         If numerFactor2.id <> numerFactor.id Then
          numProduct = numProduct + numerFactor2.str
         Else
          numProduct = numProduct + "(-1)(" + negNumerFactorStep.last + ")"
         End If
        Next
        numProduct = numProduct + "/" + cExprTxt.denominator.str
        ' Clearing startPoly and endPoly makes this step show the whole expression instead of a
        ' framed fragment.
        steps.startPoly = ""
        steps.endPoly = ""
        steps.add(numProduct, "Factor the expression.", 2, "", "", False, False, False)
        commonFactor = denomFactor.str
        ' factorId keeps the original numerator factor, so the crossout pass can find it again and
        ' put a (-1) in front of it.
        factorId = numerFactor.str
        factorWasMatched = True
        numerExpOf10 = numerExpOf10 + "(-1)"

        ' The powers are compared the same way as in a direct match, and the (-1) already added
        ' stays in the numerator remainder.
        numerExp = numerFactor.power.insideParen.getExpr(0).numerator.value.ToDouble
        denomExp = denomFactor.power.insideParen.getExpr(0).numerator.value.ToDouble
        If numerExp > denomExp Then
         numerExpOf10 = numerExpOf10 + numerFactor.getOpenParenType + numerFactor.insideParen.str + numerFactor.getCloseParenType + "^+" + CStr(numerExp - denomExp) + "^"
         commonFactor = denomFactor.getOpenParenType + numerFactor.insideParen.str + numerFactor.getCloseParenType + "^" + CStr(denomExp) + "^"
        ElseIf numerExp < denomExp Then
         denomExpOf10 = denomExpOf10 + denomFactor.getOpenParenType + denomFactor.insideParen.str + denomFactor.getCloseParenType + "^+" + CStr(denomExp - numerExp) + "^"
         commonFactor = numerFactor.getOpenParenType + numerFactor.insideParen.str + denomFactor.getCloseParenType + "^" + CStr(numerExp) + "^"
        Else
         commonFactor = numerFactor.str
        End If

        marked(denomFactor.id) = True
        usedFactor(numerFactor.id) = True
       End If
      End If
     End If
    Next
    ' A numerator factor that was not cancelled is copied into the numerator remainder once its
    ' scan of the denominator ends.
    If Not usedFactor(numerFactor.id) Then numerExpOf10 = numerExpOf10 + numerFactor.str
   Next
   For Each denomFactor In cExprTxt.denominator.getFactors
    If Not marked(denomFactor.id) Then
     denomExpOf10 = denomExpOf10 + denomFactor.str
    End If
   Next
  Else
   Return steps
  End If
  ' The coefficient fraction comes from the front-part simplification if there was one, which also
  ' counts as a match so a step is produced. Otherwise it is the front fraction, and failing that
  ' "1/1".
  If frontExprKeepOnDivideToOne.last <> "" Then
   reduceStepExpr = New ExprStr(frontExprKeepOnDivideToOne.last)
   factorWasMatched = True
  ElseIf cExprTxt.frontExpr.cleanFraction <> "" Then
   reduceStepExpr = New ExprStr(cExprTxt.frontExpr.cleanFraction)
  Else
   reduceStepExpr = New ExprStr("1/1")
  End If
  Dim numerHash As New Hashtable

  ' The crossout numerator marks the factor that matches commonFactor or factorId. A factor equal
  ' to the one just before it is not marked again.
  For Each numerFactor In cExprTxt.numerator.getFactors
   If Not numerFactor.str = lastNumeratorFactor And (numerFactor.insideParen.isEquivalentTo(New FactorStr(commonFactor).insideParen) Or numerFactor.insideParen.isEquivalentTo(New FactorStr(factorId).insideParen)) And Not initPowerId Then
    ' When the power agrees, the whole factor is wrapped in <X>…<x>. When it does not, only the
    ' power is wrapped, and initPowerId stops any later marking.
    If numerFactor.power.initStr.replaceFrontPlus = New FactorStr(commonFactor).power.initStr.replaceFrontPlus Or numerFactor.power.initStr.replaceFrontPlus = New FactorStr(factorId).power.initStr.replaceFrontPlus Then
     If numerFactor.power.initStr.replaceFrontPlus = New FactorStr(factorId).power.initStr.replaceFrontPlus And factorId <> "" Then
      startNumerStr = startNumerStr + "(-1)<X>" + numerFactor.str + "<x>"
     Else
      startNumerStr = startNumerStr + "<X>" + numerFactor.str + "<x>"
     End If
    Else
     If numerFactor.power.isNotOne Then
      startNumerStr = startNumerStr + numerFactor.factorStr + "^<X>" + numerFactor.power.str + "<x>^"
     Else
      startNumerStr = startNumerStr + numerFactor.factorStr
     End If
     initPowerId = True
    End If
   Else
    startNumerStr = startNumerStr + numerFactor.str
   End If
   lastNumeratorFactor = numerFactor.str
  Next
  For Each denomFactor In cExprTxt.denominator.getFactors
   ' And binds tighter than Or here. The first equivalent denominator factor is marked, and root
   ' factors equivalent to commonFactor are marked even after that.
   If denomFactor.insideParen.isEquivalentTo(New FactorStr(commonFactor).insideParen) And Not newPowerId Or denomFactor.isRootFactor And denomFactor.insideParen.isEquivalentTo(New FactorStr(commonFactor).insideParen) Then
    If denomFactor.power.initStr.replaceFrontPlus = New FactorStr(commonFactor).power.initStr.replaceFrontPlus Then
     newDenomStr = newDenomStr + "<X>" + denomFactor.str + "<x>"
    Else
     If denomFactor.power.isNotOne Then
      newDenomStr = newDenomStr + denomFactor.factorStr + "^<X>" + denomFactor.power.str + "<x>^"
     Else
      newDenomStr = newDenomStr + denomFactor.factorStr
     End If
    End If
    newPowerId = True
   Else
    newDenomStr = newDenomStr + denomFactor.str
   End If
  Next
  If factorWasMatched Then
   crossoutStep = cleanExpr(reduceStepExpr.numerator.str, startNumerStr, reduceStepExpr.denominator.str, newDenomStr)
   ' A coefficient numerator of -1 or 1 is dropped when numerator factors exist. It leaves only a
   ' "-", or the operator "*" or "+", in front of the crossout numerator, and any other
   ' coefficient is written out.
   If reduceStepExpr.numerator.isNegOne = "-1" And startNumerStr <> "" Then
    crossoutStep = "-" + startNumerStr + "/" + reduceStepExpr.denominator.str + newDenomStr
   ElseIf reduceStepExpr.numerator.isOne And startNumerStr <> "" Then
    If reduceStepExpr.oper = "*" Then
     crossoutStep = "*"
    Else
     crossoutStep = "+"
    End If
    crossoutStep = crossoutStep + startNumerStr + "/" + reduceStepExpr.denominator.str + newDenomStr
   Else
    crossoutStep = reduceStepExpr.numerator.str + startNumerStr + "/" + reduceStepExpr.denominator.str + newDenomStr
   End If
   Dim tutorialName As String = "Simplifying_Rational_Expressions.htm#Multiplication_and_Division"
   explanation = "Reduce the expression by canceling out the common factor of #" + commonFactor + "# from the numerator and denominator."
   steps.add(crossoutStep, explanation, 2, "", tutorialName, False, False, False)
   steps.setTutorialLastStep(3, tutorialName)
   ' reduceStepRemoved is what a caller reads back, as at the top of this method, to word its
   ' explanations.
   steps.reduceStepRemoved = commonFactor
   steps.saveCrossoutStep = crossoutStep

   ' The reduced step pairs the coefficient fraction with the leftover factors gathered above. The
   ' crossout step comes first, then this one.
   reducedExpr = cleanExpr(reduceStepExpr.numerator.str, numerExpOf10, reduceStepExpr.denominator.str, denomExpOf10)
   steps.add(reducedExpr, explanation, 2, "", tutorialName, False, False, False)
   steps.setTutorialLastStep(3, tutorialName)
   ' Replacing the shared cExprTxt is what lets the next call carry on from the reduced form.
   cExprTxt = New ComplexExprStr(reducedExpr)
  End If
 End If
 Return steps
End Function

''' <summary>
''' Takes the part after the slash of expr as an expression of its own, then takes the part after
''' the slash of that as denomNumer. Its shape decides which reciprocal is written.
''' </summary>
Private Function removeFractionOnce(ByVal expr As ComplexExprStr) As StepHolder
 Dim steps As New StepHolder(Nothing)
 Dim simpPolySteps As New StepHolder(Nothing)
 Dim numeratorDenom As ExprStr
 Dim denomNumer As ExprStr
 Dim num As Integer = 1
 Dim divStep As String
 Dim explanation As String

 numeratorDenom = New ExprStr(expr.denominator.str)
 denomNumer = New ExprStr(numeratorDenom.denominator.str)
 ' For a multiplied term, the leading operator is taken off the numerator and shown through
 ' startPoly.
 If expr.oper = "*" Then
  steps.startPoly = "*"
  divStep = expr.numerator.removeFrontOper + "/" + numeratorDenom.numerator.str + "*"
 Else
  divStep = expr.numerator.str + "/" + numeratorDenom.numerator.str + "*"
 End If
 ' When denomNumer is itself a fraction, the multiplier is multStr's numerator over denomNumer's
 ' numerator without its sign. A negative sign moves to the front of the multiplier instead.
 If denomNumer.isFraction Then
  Dim multStr As New ExprStr(denomNumer.denominator.str)
  If denomNumer.numerator.isNegative Then
   divStep = divStep + "-"
  End If
  divStep = divStep + multStr.numerator.str + "/" + denomNumer.numerator.removeFrontOper
  ' The explanation is shorter when the input text contains "{".
  If expr.initStr.charCount("{") > 0 Then
   explanation = "Dividing by a fraction is the same as multiplying by its reciprocal."
  Else
   explanation = "Remove the multi-level expression by breaking it into two expressions, one divided by the other.  Dividing by a fraction is the same as multiplying by its reciprocal."
  End If
  ' If multStr is itself a fraction, its denominator is shown after the step through endPoly.
  If multStr.isFraction Then
   steps.endPoly = "/" + multStr.denominator.str
  End If
  steps.add(divStep, explanation, 2, "", "", False, False, False)
  ' With a negative multiplier, the step is split into expressions. The first is held as display
  ' prefix and the second is simplified with ExprOper, and later work starts from its last step
  ' when it produced one.
  If denomNumer.numerator.isNegative Then
   Dim multByNegOne As New ComplexPolyStr(divStep)
   steps.startPoly = multByNegOne.getExpr(0).str + "*"
   Dim simplification = New ExprOper(multByNegOne.getExpr(1).str, probInfo, False, False, False, False, False, False, False, False, False, False, False, False, False, False).simplify
   steps.merge(simplification)
   If simplification.last <> "" Then divStep = steps.last
   steps.startPoly = ""
  End If
  ' The rewritten product is then simplified as a polynomial and its steps are appended.
  simpPolySteps = New PolyOper(divStep, probInfo).simplify
  steps.merge(simpPolySteps)
 Else
  ' A plain denomNumer is inverted as "1/" over its numerator.
  divStep = divStep + "1/" + denomNumer.numerator.str
  explanation = "Remove the multi-level expression by breaking it into two expressions, one divided by the other.  Dividing by a fraction is the same as multiplying by its reciprocal."
  steps.add(divStep, explanation, 2, "", "", False, False, False)
  simpPolySteps = New PolyOper(divStep, probInfo).simplify
  steps.merge(simpPolySteps)
 End If
 Return steps
End Function

''' <summary>
''' Each pass multiplies the first two factors and rebuilds the expression from the result. The loop
''' repeats while steps.merge(polyMult) returns True, and a pass that multiplies nothing leaves
''' polyMult as a new empty holder.
''' </summary>
Private Function multiplyFOILOnce(ByVal cmplxFactor As ComplexFactorStr) As StepHolder
 Dim cmplxExprTxt As ComplexFactorStr

 Dim steps As New StepHolder(Nothing)
 Dim polyMult As New StepHolder(Nothing)
 Dim FOILStepsBase As New StepHolder(Nothing)
 Dim FOIL As New ArrayList
 Dim firstOpenParen, firstCloseParen, explanation As String

 cmplxExprTxt = cmplxFactor
 explanation = "FOIL stands for <C>F<c>irst <C>O<c>uter <C>I<c>nner <C>L<c>ast, and is a method of multiplying two binomials.  Multiply the first two terms in each binomial group.  Next, multiply the outer terms in each group, followed by the inner terms.  Finally, multiply the last two terms in each group."
 Do
  polyMult = New StepHolder(Nothing)
  firstOpenParen = cmplxExprTxt.getFactor(0).getOpenParenType
  firstCloseParen = cmplxExprTxt.getFactor(0).getCloseParenType
  ' startPoly and endPoly frame the step with the front term and the factors from index 2 on, so
  ' only the product of the first two factors changes on screen.
  steps.startPoly = cmplxExprTxt.frontTerm.ToString + firstOpenParen
  steps.endPoly = firstCloseParen + cmplxExprTxt.getRemainingFactors(2)
  If cmplxExprTxt.factorCount > 1 Then
   ' Only factors with power one are multiplied, so a factor with a power ends the expansion.
   If Not cmplxExprTxt.getFactor(0).power.isNotOne And Not cmplxExprTxt.getFactor(1).power.isNotOne Then
    FOILStepsBase = multiplyPoly(cmplxExprTxt.getFactor(0), cmplxExprTxt.getFactor(1))
    Dim firstFactor As FactorStr = cmplxExprTxt.getFactor(0)
    Dim secondFactor As FactorStr = cmplxExprTxt.getFactor(1)
    ' Two one-term factors replace multiplyPoly's steps with a single "Multiply a by b" step.
    If cmplxExprTxt.getFactor(0).insideParen.numberOfTerms = 1 And cmplxExprTxt.getFactor(1).insideParen.numberOfTerms = 1 Then
     Dim FOILSingleStep = FOILStepsBase.last
     FOILStepsBase = New StepHolder(Nothing)
     If FOILSingleStep <> "" Then
      FOILStepsBase.add(FOILSingleStep, "Multiply #" + firstFactor.insideParen.str + "# by #" + secondFactor.insideParen.str + "# to get #" + FOILSingleStep + "#.", 2, "", "", False, False, False)
     End If
    End If
    If FOILStepsBase.last <> "" Then
     steps.merge(FOILStepsBase)
     ' The product is simplified, its steps are demoted to detail level 3, and cmplxExprTxt is
     ' rebuilt from the newest step for the next pass.
     polyMult = New PolyOper(FOILStepsBase.last, probInfo, False, _forceToSingle, False, False, _divideIt, False, False, False, True, False, False, False, False).simplify
     polyMult.changeDetailLevel(3, False)
     steps.merge(polyMult)
     cmplxExprTxt = New ComplexFactorStr(steps.last)
    End If
   End If
  Else
   polyMult = New StepHolder(Nothing)
  End If
 Loop While steps.merge(polyMult)
 Return steps
End Function

Private Function multiplyPolyValueOnce(ByVal complexFactor As ComplexFactorStr) As StepHolder
 Dim firstOpenParen, firstCloseParen As String
 Dim frontTermValue As TermStr
 Dim insideExpr As ExprStr
 Dim explanation As String
 Dim multByStep As PolyOper
 Dim hasMultFactor As Boolean
 Dim factor As FactorStr

 Dim addSteps As New StepHolder(Nothing)
 Dim singleStep As New StepHolder(Nothing)
 Dim multExpr As ExprStr
 Dim tempExpr As String
 Dim multTerm As String
 Dim polyValue1 As String
 Dim polyValue2 As String
 ' Works only on a single factor with power one whose front term is more than a bare "+". In every
 ' other case an empty holder comes back.
 If complexFactor.frontTerm.str <> "+" And complexFactor.factorCount = 1 Then
  factor = complexFactor.getFactor(0)
  If Not factor.power.isNotOne Then
   ' Multi-term contents that are not root or absolute-value factors are distributed. Each term is
   ' wrapped in the factor's own parenthesis type and preceded by the front term, with a "*" front
   ' term written as "+" and its absolute part.
   If factor.insideParen.numberOfTerms > 1 And Not factor.isRootFactor And Not factor.isAbsFactor Then
    For Each multExpr In complexFactor.getFactor(0).insideParen.getExprAll
     firstOpenParen = complexFactor.getFactor(0).getOpenParenType
     firstCloseParen = complexFactor.getFactor(0).getCloseParenType
     If complexFactor.frontTerm.oper = "*" Then
      tempExpr = tempExpr + "+" + complexFactor.frontTerm.absNoSign + firstOpenParen + multExpr.str + firstCloseParen
     Else
      tempExpr = tempExpr + complexFactor.frontTerm.addplus + firstOpenParen + multExpr.str + firstCloseParen
     End If
     ' The first two terms are kept for the alternative answer forms added below.
     If multExpr.id = 0 Then
      polyValue1 = multExpr.str
     Else
      If multExpr.id = 1 Then
       polyValue2 = multExpr.str
      End If
     End If
    Next
    hasMultFactor = True
    ' The explanation reads the numerator of the shared cExprTxt, not complexFactor, to decide
    ' whether to say -1.
    If cExprTxt.numerator.frontTerm.isNegOne Then
     multTerm = "-1"
    Else
     multTerm = complexFactor.frontTerm.str
    End If
    explanation = "Multiply #" + multTerm + "# by each term inside the parentheses #" + factor.str + "#."
    addSteps.startPoly = ""
    addSteps.endPoly = ""
    addSteps.add(tempExpr, explanation, 3, "", "", False, False, False)
    multByStep = New PolyOper(tempExpr, probInfo)
   Else
    If Not complexFactor.getFactor(0).isRootFactor And Not complexFactor.getFactor(0).isAbsFactor Then
     hasMultFactor = True
     frontTermValue = complexFactor.frontTerm
     insideExpr = complexFactor.getFactor(0).insideParen.getExpr(0)
     ' With a single term, the sign of the product follows the two signs. For example, a front
     ' term of -3 and an inside of 4 differ in sign, so tempExpr is "-" followed by both absolute
     ' parts joined by "*".
     If frontTermValue.isNegative Xor insideExpr.isNegative Then
      If frontTermValue.str = "-" Then
       tempExpr = "-" + insideExpr.absNoSign
       explanation = "Multiply #-1# by the #" + insideExpr.str + "# inside the parentheses."
      ElseIf insideExpr.str = "-" Then
       tempExpr = "-" + frontTermValue.absNoSign
       explanation = "Remove the parentheses."
      Else
       tempExpr = "-" + frontTermValue.absNoSign + "*" + insideExpr.absNoSign
       explanation = "Multiply #" + frontTermValue.str + "# by the #" + insideExpr.str + "# inside the parentheses."
      End If
      ' A product written as "-0" becomes "+0".
      If tempExpr = "-0" Then tempExpr = "+0"
     ElseIf frontTermValue.isNegative And insideExpr.isNegative Then
      tempExpr = frontTermValue.str + "*" + insideExpr.str
      explanation = "Multiply #" + frontTermValue.str + "# by the #" + insideExpr.str + "# inside the parentheses."
     Else
      ' When the front term has no magnitude part and is -1, the inside is written without its
      ' multiplication dots.
      If frontTermValue.absNoSign <> "" Then
       tempExpr = "+" + frontTermValue.absNoSign + "*" + insideExpr.absNoSign
       explanation = "Multiply #" + frontTermValue.str + "# by the #" + insideExpr.str + "# inside the parentheses."
      ElseIf frontTermValue.isNegOne Then
       tempExpr = "+" + insideExpr.removeMultDot.absNoSign
       explanation = "Multiply #-1# by the #" + insideExpr.str + "# inside the parentheses."
      End If
     End If
     singleStep.add(tempExpr, explanation, 3, "", "", False, False, False)
     multByStep = New PolyOper(tempExpr, probInfo)
     addSteps.startPoly = ""
     addSteps.endPoly = ""
    End If
   End If
   ' The PolyOper built above simplifies tempExpr. Its steps are demoted to level 3 and the last
   ' one is raised to level 2.
   If hasMultFactor Then
    singleStep.merge(multByStep.simplify)
    singleStep.changeDetailLevel(3, False)
    addSteps.merge(singleStep)
    addSteps.changeDetailLevelLastStep(2, False)
    ' In step-by-step test mode with at least two terms, three equivalent forms of the last step
    ' are added as alternatives, computed with a clone of probInfo, and the step is labelled
    ' "Distributive Property".
    If polyValue1 <> "" And polyValue2 <> "" And probInfo.isStepByStepTest Then
     Dim tempProbInfo = probInfo.clone(True)
     Dim simplification = New PolyOper(complexFactor.frontTerm.str + "(" + polyValue1 + ")", tempProbInfo).simplify
     Dim nameId As String = "Distributive Property"
     addSteps.addAltStepToLast(simplification.last + polyValue2)
     simplification = New PolyOper(complexFactor.frontTerm.str + "(" + polyValue1 + ")" + complexFactor.frontTerm.str + polyValue2, tempProbInfo).simplify
     addSteps.addAltStepToLast(simplification.last)
     simplification = New PolyOper(complexFactor.frontTerm.str + "(" + polyValue1 + ")" + New ExprStr(polyValue2).oper + complexFactor.frontTerm.absNoSign + polyValue2, tempProbInfo).simplify
     addSteps.addAltStepToLast(simplification.last)
     addSteps.addStepNameandIdToLast(nameId, 2, "Basic Algebraic Operations")
    End If
   End If
  End If
 End If
 Return addSteps
End Function

End Class
