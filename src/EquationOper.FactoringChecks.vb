Imports System.Math
Partial Public Class EquationOper


   '*******************************
   '*******************************
   'method.added.below.

   Public Function checkForDivideByFactors() As StepHolder
      Dim states As New StepHolder(Nothing)
      Dim dblTerm As String
      '****************************
      'try to divide each term on left-hand side by each factor in variable term (casio solutions).
      If cEqTxt.leftSide.numberOfTerms = 1 And cEqTxt.rightSide.hasVariable(var) = False Then
         Dim leftSideTerm As ComplexExprStr = cEqTxt.leftSide.getExpr(0)  'ex: ab.
         Dim constStr As String 'holds all terms without the variable. = a .
         If leftSideTerm.isFraction = False And leftSideTerm.numerator.hasVariable(var) Then
            ' A front term holding the variable starts the variable product; otherwise the front
            ' term starts the constant part.
            If leftSideTerm.numerator.frontTerm.hasVariable(var) Then
               dblTerm = leftSideTerm.numerator.frontTerm.str
            Else
               constStr = leftSideTerm.numerator.frontTerm.str
            End If
            For Each fact As FactorStr In leftSideTerm.numerator.getFactors
               If fact.hasVariable(var) Then
                  dblTerm &= fact.str
               Else
                  constStr &= fact.str
               End If
            Next
            ' The leading sign is stripped so that a term with no constant factors gives "", and
            ' then no division step is added.
            constStr = New ExprStr(constStr).removeFrontOper
            If constStr <> "" Then
               states.merge(divideEachTerm(New ComplexExprStr(constStr), "", True, False, False, False))
               If states.last <> "" Then
                  ' The reduced equation is solved by a new EquationOper with every option off,
                  ' and its last step becomes the current equation.
                  states.merge(New EquationOper(states.last, probInfo, var, False, False, False, False, False, False).solve(False, False, False, False, False, False))
               End If
               If states.last <> "" Then
                  cEqTxt = New EquationStr(states.last)
               End If
               ' The problem is marked complete only when the variable ends up isolated.
               If cEqTxt.isVariableSolved(var) Then
                  states.problemComplete = True
               End If
            End If
         End If
      End If
      Return states
   End Function

   Public Function checkForAlreadyFactored() As StepHolder
      Dim states As New StepHolder(Nothing)
      Dim factorList As New ArrayList

      'set eq = +0
      states.merge(swapSides)

      'if zero on right and factor term(s) on left, then solve by zero product law.
      If cEqTxt.leftSide.numberOfTerms = 1 And cEqTxt.rightSide.isZero And cEqTxt.leftSide.hasParen And Not cEqTxt.leftSide.hasFraction Then
         Dim leftExpr As ComplexFactorStr = cEqTxt.leftSide.getExpr(0).numerator  'ex: (x+4).
         ' Zero-product applies to several factors, or to a variable front term times at least one
         ' factor, as in x(x+4)=0.
         If leftExpr.factorCount > 1 Or (leftExpr.frontTerm.hasVariable And leftExpr.factorCount >= 1) Then
            'new piece of code is equivalent to treating each x value in the formula quadratic like any other variable as below.
            'the change is to treat all vars solving equaly to zero, and display each term as equaling zero.
            If leftExpr.frontTerm.hasVariable Then
               factorList.Add(leftExpr.frontTerm.str & "=+0")
            End If
            For Each fact As FactorStr In leftExpr.getFactors
               If fact.hasVariable Then factorList.Add(fact.str & "=+0")
            Next

            'trim empty string from left-hand side.
            Dim leftSide As String = ""
            If factorList.Count > 0 Then
               For Each f As String In factorList
                  If leftSide <> "" Then
                     ' Factor equations after the first are each wrapped in "<N>" and "<n>"
                     ' markers; the first one stands alone.
                     leftSide &= "<N>" & f & "<n>"
                  Else
                     leftSide = f
                  End If
               Next
            End If

            Dim solns As New ArrayList        'holds all solutions for variables in factorList found in seperate equations.
            Dim var_multList As New ArrayList 'holds all variables in factorList with their associated multiplicity.
            ' new code (10-9-08) for problems with multiplicity.
            Dim temp As String
            Dim solutions As New Hashtable 'key, value   key: is each base variable in factorList. value: holds list of values.
            Dim factor As String
            Dim power As String
            Dim num As Integer
            states.add(leftSide, "If any individual factor on the left-hand side of the equation is equal to #0#, the entire expression will be equal to #0#.", 1, "", "", False, False, False)
            For Each f As String In factorList
               Dim lhs As String
               ' num counts the factors already handled, so only the first one is worded "first".
               If num = 0 Then lhs = "first" Else lhs = "next"
               states.add(f, "Set the " & lhs & " factor equal to #0# and solve.", 2, "", "", False, False, False)
               'attempt to solve factor.
               Dim eqFact As New EquationStr(f) 'get factor to solve in equation form.
               Dim v As String
               ' A factor without the solving variable is solved for its own first variable
               ' instead.
               If eqFact.hasVariable(var) Then 'existing code.
                  v = var
               Else
                  v = eqFact.getVar(0)
               End If
               '#######################
               'most of the work will occur here: so replace old code.
               'solve factor equation.
               Dim sub_states As StepHolder = New EquationOper(f, probInfo, v, isolate, _noTrigPeriod, False, False, False, False).solve(False, False, False, False, False, False)
               ' eqFact keeps the plain "factor=+0" form unless the sub-solve ends in a usable
               ' result.
               If sub_states.last <> "" And Not sub_states.undefined And Not sub_states.noSolution Then
                  eqFact = New EquationStr(sub_states.last)
               End If
               states.merge(sub_states) 'add steps, etc.
               If Not sub_states.noSolution And Not sub_states.undefined Then
                  'create seperate list in case of equation that is true for all roots (ex: 9-9=0.
                  'new list added 12-20-08
                  Dim nonRepeatTerms As Boolean = False
                  ' A solved factor can give several comma-separated roots on its right side. Each
                  ' root is filed under the first variable of the solved left side.
                  For Each term As String In eqFact.rightSide.str.Split(",")
                     nonRepeatTerms = False
                     Dim key As String = eqFact.leftSide.getVar(0)
                     If solutions.Count > 0 And Not solutions(key) Is Nothing Then
                        'check for number in list and associated value for term where number = value.
                        'means number is already associated with the variable in the hashtable.
                        'in that case, change nonRepeatterms boolean to true so will not add value in either list.
                        For Each sol As String In solutions(key).Split(",")
                           ' Roots are compared after dropping a leading plus, so "+3" and "3"
                           ' count as the same root. A root already stored for this variable is
                           ' not added again to either list.
                           If New ExprStr(sol).initStr.replaceFrontPlus = New ExprStr(term).initStr.replaceFrontPlus Then
                              nonRepeatTerms = True
                           End If
                        Next
                     End If
                     If Not nonRepeatTerms Then
                        If _multiplicity Then
                           Dim fact2 As FactorStr = New FactorStr(f)
                           'minor changes 10-19-08
                           If fact2.power.isNotOne Then 'display in list of values equal to current factor.
                              factor = f
                              power = fact2.power.str
                              ' With multiplicity on, this entry reads "term with multiplicity: n,
                              ' ". factor and power keep the last factor whose power is not one,
                              ' and only that pair is quoted in the explanation below.
                              solutions(key) &= term & " with multiplicity: " & fact2.power.str & ", "
                              var_multList.Add(term)
                           Else  'add term to list only with no need for multiplicity.
                              solutions(key) &= term & ","
                              var_multList.Add(term)
                           End If
                        Else  'no multiplicity needed: treat each variable the same.
                           var_multList.Add(term)
                           solutions(key) &= term & ","
                        End If
                     End If
                  Next
               End If
               num += 1
               solns.Add(sub_states)
            Next

            'create single string for multiple solutions if listed, same as for first solve.
            temp = ""
            ' Hashtable enumeration order is not defined, so with several variables the order of
            ' the "var=values" groups in the final string can vary between runs; within one key
            ' the values keep the order they were found in.
            For Each k As String In solutions.Keys
               temp &= k & "=" & solutions(k) & " "
            Next
            ' Spaces are trimmed before the comma because each group ends in ", " or ",". For
            ' example "x=2,3, " becomes "x=2,3,", then "x=2,3".
            Dim solStr As String = temp.TrimEnd(" "c)
            solStr = solStr.TrimEnd(","c)
            Dim exp As String = "The final solution is all the values that make #" & cEqTxt.str & "# true."

            'if equation is equal to something other than equal ( > , etc.)
            If _multiplicity Then
               exp &= "  The multiplicity of a root is the number of times the root appears.  For example, a factor of #" & factor & "# has multiplicity of #" & power & "#."
            End If
            If var_multList.Count > 0 Then
               ' An inequality with more than one root becomes an interval set from
               ' findSolutionSet. The method returns early here, so noGraphOverride stays unset on
               ' this path.
               If var_multList.Count > 1 And cEqTxt.equal <> "=" Then
                  states.merge(findSolutionSet(cEqTxt.equal, var_multList, Nothing, Nothing))
                  states.problemComplete = True
                  Return states
               Else
                  states.add(solStr, exp, 1, "", "", False, False, False)
               End If
            End If

            states.noGraphOverride = True
            states.problemComplete = True
         Else
            'see if throwing out individual factors solves problem.
            If leftExpr.factorCount = 1 And Not leftExpr.hasLogFactor And Not leftExpr.hasTrigFactor Then
               ' A single parenthesized factor with more than one term inside is passed to
               ' solveByFactoring instead.
               If leftExpr.getFactor(0).insideParen.numberOfTerms > 1 Then
                  states.merge(solveByFactoring(False, ""))
               End If
            End If
         End If
      End If
      Return states
   End Function

   'x^2/2^x solved equal to one.
   'x^2-3*2^x=0.
   'x*(2)^(2x)-(2)^(2x+1)=0.
   'e^2x - 7e^x + 12 = 0.
   Public Function checkForExpSolution() As StepHolder
      Dim states As New StepHolder(Nothing)
      Dim factorList As New ArrayList
      If cEqTxt.leftSide.numberOfTerms = 1 Then
         Dim leftTerm As ComplexExprStr = cEqTxt.leftSide.getExpr(0)
         'if term on left is just one term and in exponent, solve.
         Dim eqTxt As String = cEqTxt.str 'reset to this value below if no solution.
         If leftTerm.numerator.hasVarInExp(var) And Not leftTerm.hasLog Then
            states.merge(simplifyLeftSide(False, False, False, False))
            states.merge(simplifyRightSide(False, False, False))
            leftTerm = cEqTxt.leftSide.getExpr(0) 'reset after simplify.
            If leftTerm.varListNoConstants.Count = 1 Then
               'isolate variable.
               If leftTerm.numFrontOnly Then 'numerical term multiplied by the exponent.
                  ' A base-10 front value takes the common log; other bases with the variable in
                  ' an exponent take the natural log.
                  If leftTerm.numerator.frontTerm.value.numOnly = "10" Then
                     states.merge(takeLogBothSides("10"))
                  ElseIf leftTerm.numerator.frontTerm.value.hasVarInExp Then
                     states.merge(takeLogBothSides("e"))
                  ElseIf leftTerm.numerator.frontTerm.constant.hasVarInExp Then
                     states.merge(takeLogBothSides("e"))
                  End If
               ElseIf leftTerm.numSingleFactOnly Then   '2e^2x.
                  Dim leftST As PolyStr = leftTerm.numerator.getFactor(0).insideParen
                  If leftST.hasVariableNoConst Then 'isolate exponent and expand as above.
                     states.merge(takeLogBothSides("e"))

                     'code to solve problems with same base factors in exponents.
                  Else
                     Dim expExp As StepHolder = New ComplexExprOper(leftTerm.str, probInfo, False, False, False, False, False, False, False, False, False, False, False).expandExp()
                     Dim expExpSolve As New StepHolder(Nothing)
                     If expExp.last <> "" Then
                        ' endPoly carries the equal sign and right side, so the expansion steps of
                        ' the left side are recorded as whole equations. It is cleared before the
                        ' solving steps are merged.
                        expExpSolve.endPoly = cEqTxt.equal & cEqTxt.rightSide.str
                        expExpSolve.merge(expExp)
                        expExpSolve.endPoly = ""
                        'simplify the equation.
                        expExpSolve.merge(New EquationOper(expExpSolve.last, probInfo, var, False, False, False, False, False, False).checkForEqualBaseSolution)
                        'now try to solve for the variable.
                        Dim eqCheck As New EquationStr(expExpSolve.last)
                        ' Steps from the expansion are kept only if one of the two solve attempts
                        ' isolates the variable; otherwise nothing from this branch reaches
                        ' states.
                        If eqCheck.isVariableSolved(var) Then
                           states.merge(expExpSolve)
                        Else
                           'if couldn't solve, try old code.
                           expExpSolve.merge(New EquationOper(expExpSolve.last, probInfo, var, False, False, False, False, False, False).solve(False, False, False, False, False, False))
                           If New EquationStr(expExpSolve.last).isVariableSolved(var) Then
                              states.merge(expExpSolve)
                           End If
                        End If
                     End If
                  End If
               Else                     ' x*2^x
                  'has factors not single, but vars total < 1. so lowest is one.
                  cEqTxt = New EquationStr(eqTxt) 'reset in case.
               End If
            ElseIf leftTerm.varListNoConstants.Count > 1 Then '>1
               states.merge(takeLogBothSides("e"))
            Else                 '<1
               cEqTxt = New EquationStr(eqTxt) 'reset to original.
            End If
         End If
      End If
      Return states 'ex: 3^x = 5.
   End Function

   Public Function checkForLogSolution() As StepHolder
      Dim states As New StepHolder(Nothing)
      Dim factorList As New ArrayList
      'if log return function was all a single term on the left side of the equation, reset equation and solve new
      'equation equivalent to old equation but without the log funciton.
      'ex: lnx = 4 : x = 4^e.
      'The log expression should equal a value and not have the variable.
      If cEqTxt.hasLog And cEqTxt.hasVariable(var) Then
         'already logged problems. so can only solve here.
         If cEqTxt.leftSide.numberOfTerms = 1 And cEqTxt.rightSide.numberOfTerms = 1 Then 'reset to true only if solution is found.
            Dim hasSolution As Boolean
            Dim leftTerm As ComplexExprStr = cEqTxt.leftSide.getExpr(0) 'ex: loga(x).
            Dim rightTerm As ComplexExprStr = cEqTxt.rightSide.getExpr(0)
            If leftTerm.numerator.hasVarInLogFactor(var) And leftTerm.hasVariable And leftTerm.isLogOnly Then
               Dim logStr As New LogTermStr(leftTerm.numerator.str)
               Dim logBase As String = logStr.base : If logBase = "" Then logBase = "10" ' a log written without a base is base 10
               'code change below added 5-23-08.
               If leftTerm.isNegative Then
                  'factor out negative.
                  states.merge(divideEachTerm(New ComplexExprStr("-1"), "", False, False, False, False))
                  leftTerm = cEqTxt.leftSide.getExpr(0) 'ex: loga(x).
                  rightTerm = cEqTxt.rightSide.getExpr(0)
               End If
               hasSolution = True
               'let both sides be exponents of base log.
               Dim temp As String
               If rightTerm.initStr.hasExponent() Or logStr.inside.hasLog Then
                  ' The "^" pairs delimit the exponent text. The right side is wrapped in parens
                  ' when it has its own exponent or the log argument holds a log, so the new base
                  ' raises the whole value. For example log2(x)=3 becomes 2^log2(x)^=2^3^.
                  temp = logBase & "^" & leftTerm.str & "^" & cEqTxt.equal & logBase & "^(" & rightTerm.str & ")^"
               Else
                  temp = logBase & "^" & leftTerm.str & "^" & cEqTxt.equal & logBase & "^" & rightTerm.str & "^"
               End If
               states.add(temp, "Let both sides of the equation be the exponent of base #" & logBase & "#.", 1, "", "", False, False, False)
               'simplify equation 'find change so do not have to call againn.
               cEqTxt = New EquationStr(states.last)
               ' endPoly appends "=right side" so each left-side simplify step is recorded as a
               ' full equation. startPoly does the same for the right side, and both are cleared
               ' afterwards.
               states.endPoly = cEqTxt.equal & cEqTxt.rightSide.str
               states.merge(New PolyOper(cEqTxt.leftSide.str, probInfo).simplify)
               cEqTxt = New EquationStr(states.last)
               states.startPoly = cEqTxt.leftSide.str & cEqTxt.equal
               states.endPoly = ""
               states.merge(New PolyOper(cEqTxt.rightSide.str, probInfo).simplify)
               states.startPoly = ""

               '**********************
               'solve new equation or multiple equations if required for each term.
               Dim eq2Strs As StepHolder = New EquationOper(states.last, probInfo, var, False, False, False, False, False, False).solve(False, False, False, False, False, False)
               'first record last step in equtions before merging eq2Strs.
               Dim pre As String = cEqTxt.str
               ' If the rewritten equation has no solution, cEqTxt keeps the exponent form while
               ' the steps are still merged.
               If Not eq2Strs.noSolution Then cEqTxt = New EquationStr(eq2Strs.last)
               states.merge(eq2Strs)
               '**********************
               If Not hasSolution Then
                  states.add("No Algebraic Solution", "This equation cannot be solved algebraically.", 1, "", "", False, False, False)
               End If
               states.problemComplete = True
            End If
         ElseIf cEqTxt.initStr.charCount("log") = 1 Then
            'if only one log in eq, convert to single variable and substitute after solution.
            Dim sr As New StepReplacer
            ' With exactly one log, that log is replaced by a single new variable, which is solved
            ' for and then substituted back.
            Dim eq2 As String = sr.replaceOutEq(cEqTxt) 'ex: loga(x) replaced with r = log()   Why?
            If sr.used.Count > 0 Then 'always 1 in this case.
               states.merge(New EquationOper(eq2, probInfo, CStr(sr.used(0)), False, False, False, False, False, False).solve(False, False, False, False, False, False))
               'substitute value for new variable for each log eq used.
               For Each t As String In sr.used
                  states.replaceVarWithValue(t, sr(t), "")
               Next
               ' If the substituted result still has the variable on its right side, every step
               ' from this path is discarded.
               If New EquationStr(states.last).rightSide.hasVariable(var) Then
                  states = New StepHolder(Nothing)
               End If
            End If
         End If
         If states.last <> "" Then
            cEqTxt = New EquationStr(states.last)
         End If
      End If
      Return states
   End Function

   ''' <summary>
   '''ex: 5^(x + 1) - 5^x = 150.
   '''ex: 2^(x+1) -2^x =12 is an example.
   '''ex: x^3 / 5^(x+1) / 5^x
   ''' </summary>
   ''' <remarks></remarks>
   Public Function checkForVarInExponentFactor() As StepHolder
      Dim states As New StepHolder(Nothing)
      Dim factorHolder As New StepHolder(Nothing)
      ' If no factoring steps are produced, the equation is restored from this text before
      ' returning, undoing moveSides.
      Dim oldEqTxt As String = cEqTxt.str
      Dim factor As Boolean = True
      states.merge(moveSides)

      'see if all terms are in an exponent of the sanme power with constant.
      If cEqTxt.leftSide.hasFraction Or cEqTxt.leftSide.isComplex Then
         factor = False
      End If

      Dim numList As String = ""
      Dim varList As String = ""
      For Each term As ComplexExprStr In cEqTxt.leftSide.getExprAll
         Dim frontTerm As TermStr = term.numerator.frontTerm
         'NOTE: THIS CODE ASSUMES VARIABLE HAS NO COEFFICIENT AND IS IN EXPONENT ORDINARILY.
         If frontTerm.value.hasVarInExp And Not frontTerm.hasVariableNotInExp Then
            numList &= frontTerm.value.numOnly & ","
            varList &= frontTerm.value.power.insideParen.str & ","
         Else
            factor = False
         End If
      Next

      If factor Then 'possible factoring problem
         numList = numList.TrimEnd(","c)
         varList = varList.TrimEnd(","c)

         Dim GCFCF As New ComplexFactorStr(New SimplePolyOper(cEqTxt.leftSide.str, probInfo, False, False, False, False, False, False, False, False, False, False, False, False).getGCFVarInPowerForVal.last)
         ' The common factor must be one factor whose parenthesized part has no variable. For
         ' example 5^(x+1)-5^x = 5^x(5-1) = 4*5^x.
         If GCFCF.str <> "" AndAlso GCFCF.factorCount = 1 Then
            'get variables and numbers to factor out.
            'code change below 3-25.
            If Not GCFCF.getFactor(0).insideParen.hasVariable Then 'factor cannot have variables.
               'also, hcf must be in parens to factor out.
               factorHolder.add(GCFCF.str, "Factor out #" & GCFCF.frontTerm.str & "# from the expression.", 2, "", "", False, False, False)
               'create ogirinal term for substitution into factor for hcf step.
               factorHolder.endPoly = cEqTxt.equal & cEqTxt.rightSide.str
               ' endPoly is set before the moveSides steps are merged, so those steps also show
               ' the right side.
               factorHolder.merge(states) 'substitutes terms this way b4 merge.
               'create new equation for next transformation.
               factorHolder.merge(New PolyOper(GCFCF.str, probInfo).simplify())
               factorHolder.endPoly = ""
               'try to solve factor equation.
               factorHolder.merge(New EquationOper(factorHolder.last, probInfo, var, False, False, False, False, False, False).solve(False, False, False, False, False, False))
            End If
         End If
      End If

      If factorHolder.last = "" Then cEqTxt = New EquationStr(oldEqTxt)
      ' Only the factoring steps are returned; the moveSides steps reach the caller only through
      ' factorHolder.
      Return factorHolder
   End Function

   'solve equations with exponents which are not all the same as in the checkExponential solution.
   ''' <summary>
   ''' ex: Factor these out of the equation.
   ''' 4^2x - 5*2^x + 6 = 0.
   ''' 2^x*3^(2x) - 185*6^x + 2^x*3^x = 0.
   '''```9^q^2 - 4(3^q^)+3 = 0; let w = 3^q, w^2 - 4 * w + 3. Factor = (w - 3)(w - 1). resub:
   ''' (3^q - 3)(3^q - 1) = 0.  So:  3^q = 3, 3^q = 1.  divide by common base (3^1 or 3^0) now
   ''' set exponents equal: q = 1, q = 0`.```
   ''' </summary>
   ''' <remarks></remarks>
   Public Function checkForExponentialFactoring() As StepHolder
      Dim states As New StepHolder(Nothing)
      ' GHOST stands in for the shared exponential, so a*E^2 + b*E + c is written as a*q^2 + b*q +
      ' c and factored as an ordinary quadratic.
      Const GHOST As String = "q"
      Dim firstTerm As New ExprStr
      Dim secondTerm As New ExprStr
      Dim cnt As Integer
      Dim modEquation As String
      Dim solnStr As String
      Dim factorAttempt As StepHolder
      Dim factorHolder As New StepHolder(Nothing)

      'if more than one term, convert any numerical terms to base of variable terms that are captured in an exponent
      'to variable with the power of one.
      'get list of variable terms in exponent.
      For Each term As ComplexExprStr In cEqTxt.leftSide.getExprAll
         If term.hasVarInExp Then
            cnt += 1
            If cnt = 1 Then
               firstTerm = New ExprStr(term.str)
            Else
               secondTerm = New ExprStr(term.str)
            End If
         End If
      Next

      'must have exactly 2 exponential terms, one variable.
      If cnt = 2 And cEqTxt.varListNoConstants.Count = 1 And Not firstTerm.hasVarInDenom _
         And Not secondTerm.hasVarInDenom And firstTerm.hasVarInExp(var) And _
         secondTerm.hasVarInExp(var) And Not cEqTxt.leftSide.hasFraction Then
         'check the base of both exponentials.
         Dim baseAdj As StepHolder = New PolyOper(firstTerm.absNoSign & "/" & secondTerm.absNoSign, probInfo).simplify
         Dim eq3 As ExprStr = New ExprStr(baseAdj.last)
         ' After first/second is simplified, its numerator constant must equal the second term's
         ' constant. In other words, the first exponential must be the square of the second, as in
         ' 4^x/2^x = 2^x with 4^x = (2^x)^2.
         If eq3.numerator.constant.str = secondTerm.numerator.constant.str Then
            'try to convert factors to base of the leading term in each exponent.
            'if both are numbers, covert to a common base, and factor.
            If firstTerm.numerator.constant.hasVarInExp _
               And secondTerm.numerator.constant.hasVarInExp Then

               If cEqTxt.leftSide.isComplex Then
                  factorHolder.merge(simplify(False, False))
                  If factorHolder.last <> "" Then
                     cnt = 0
                     For Each term As ComplexExprStr In cEqTxt.leftSide.getExprAll
                        If term.hasVarInExp Then
                           cnt += 1
                           If cnt = 1 Then
                              firstTerm = New ExprStr(term.str)
                           Else
                              secondTerm = New ExprStr(term.str)
                           End If
                        End If
                     Next
                  End If
               End If

               factorHolder.merge(setEqualToZero(True, False))
               'create single variable from problem as shortcut.
               'use a ghost var to create shortcut.
               If cEqTxt.leftSide.numberOfTerms = 3 Then
                  'set up equation to use quadratic formula or factoring, etc.
                  modEquation = firstTerm.numerator.value.str & GHOST & "^2^" & secondTerm.numerator.value.str & GHOST
                  modEquation &= cEqTxt.leftSide.getExpr(2).str
                  'only factor quadratic equations.
                  If Not New PolyStr(modEquation).isComplex Then
                     states.merge(factorHolder)
                     factorAttempt = New SimplePolyOper(modEquation, probInfo, False, False, False, False, False, False, False, False, False, False, False, False).factor()
                     If factorAttempt.last <> "" Then
                        ' The ghost is substituted back with the second term's exponential in
                        ' parens. For example (q-3)(q-1) becomes (3^x-3)(3^x-1).
                        modEquation = factorAttempt.last.Replace(GHOST, "(" & secondTerm.numerator.constant.str & ")")
                        states.endPoly = "=+0"
                        states.add(modEquation, "Factor the exponential expression.", 2, "", "", False, False, False)
                        'solve variable factors.
                        states.merge(New ComplexExprOper(modEquation, probInfo, True, False, False, False, False, False, False, False, False, False, False).simplify())
                        'now try to solve healthy factors as above. (new changes for case when variable is not being factored out.)
                        cEqTxt = New EquationStr(states.last)
                        Dim factors As New ComplexFactorStr(cEqTxt.leftSide.str) 'not necessarily factored out.
                        states.startPoly = ""
                        states.endPoly = ""
                        For Each f As FactorStr In factors.getFactors
                           states.add(f.insideParen.str & "=+0", "Set the factor of #" & f.str & "# equal to #0# and solve for #" & var & "#.", 2, "", "", False, False, False)
                           Dim f_states As StepHolder = New EquationOper(f.insideParen.str & "=+0", probInfo, var, False, False, False, False, False, False).solve(False, False, False, False, False, False)
                           Dim f_eq As New EquationStr(f_states.last)
                           states.merge(f_states)
                           ' A factor adds its root only when its solve has a solution and
                           ' isolates the variable. The problem is complete only if at least one
                           ' root was found.
                           If Not f_states.noSolution And f_eq.isVariableSolved(var) Then
                              solnStr &= f_eq.rightSide.str & ","
                           End If
                        Next
                        If solnStr <> "" Then
                           solnStr = solnStr.TrimEnd(","c)
                           states.add(var & "=" & solnStr, "The complete solution to the exponential equation is the set of solutions for each factor.", 2, "", "", False, False, False)
                           cEqTxt = New EquationStr(states.last)
                           states.problemComplete = True
                        End If
                     End If
                  End If
               End If
            End If
         End If
      End If
      Return states
   End Function
   ''' <summary>
   ''' ex: 5*e^(4t)*sin^2(3t)*cos(3t) - e^(4t)cos(3t) = 0.
   ''' ex: 2sin^2x - sinx = 1.
   ''' </summary>
   ''' <remarks></remarks>
   Public Function checkForTrigFactoring() As StepHolder
      Dim terms1, terms2 As ExprStr
      Dim cnt As Integer
      Dim states As New StepHolder(Nothing)
      terms1 = New ExprStr
      terms2 = New ExprStr
      Dim newFunctionState As New StepHolder(Nothing)
      Dim eqTxt As String = cEqTxt.str
      'set equation = +0 (12-17-07 .NET.) big change: was set equal to +terms norm. form.'
      If cEqTxt.hasVarInTrig(var) Then
         If Not cEqTxt.hasFractionExpr And Not cEqTxt.hasSpecialInRoot And _
            cEqTxt.initStr.charCount("@") > 1 And (cEqTxt.hasTrig Or cEqTxt.hasLog) Then
            'set up equation.
            newFunctionState.merge(setEqualToZero(True, True))
            If cEqTxt.hasLog Then
               newFunctionState.merge(New LogPolyOper(cEqTxt.leftSide.str, probInfo).expand)
               cEqTxt = New EquationStr(newFunctionState.last & "=+0")
            Else
               If newFunctionState.last <> "" Then
                  cEqTxt = New EquationStr(newFunctionState.last)
               End If
            End If

            'try to write trig functions other than sine and cosine as sines and cosines?
            'note:  REPLACES, BUT DOES NOT LIST REPLACEMENT STEP AS NEW STEP.
            'new feature added below 3-26-09
            Dim sr As New StepReplacer()
            ' Trig functions are swapped for plain variables so polynomial factoring can act on
            ' them. The swap itself is not listed as a step.
            sr.noTrigSubVars = True
            Dim leftSide As String = sr.replaceOutExpr(cEqTxt.leftSide)
            'try to factor again.
            states.endPoly = "=+0"
            Dim factorAttempt As StepHolder = New PolyOper(leftSide, probInfo, False, False, False, False, False, False, False, False, True, False, True, False, False).factor()
            If factorAttempt.last <> "" Then
               factorAttempt.merge(New PolyOper(factorAttempt.last, probInfo).factor)
               leftSide = factorAttempt.last
            End If
            Dim newLeft As New ComplexPolyStr(leftSide)
            ' Steps are kept only when factoring collapses the left side into a single product
            ' term.
            If factorAttempt.last <> "" And newLeft.numberOfTerms = 1 Then
               states.merge(factorAttempt)
               'replace variables.
               For Each t As String In sr.used
                  states.replaceVarWithValue(t, sr(t), "")
               Next
               newLeft = New ComplexPolyStr(New EquationStr(states.last).leftSide.str)
               'if double terms in a factor, factor out if one equalling zero, otherwise add to factors.
               If newLeft.getExpr(0).numerator.factorCount >= 1 Or newLeft.getExpr(0).numerator.frontTerm.hasVariable(var) Then
                  states.endPoly = ""

                  'make second equation.
                  'NEW CODE 3-23-09.
                  cEqTxt = New EquationStr(states.last)
                  'changed from checkForVarFactoring below.
                  states.merge(checkForAlreadyFactored)
                  cEqTxt = New EquationStr(states.last)
                  'make third equation factored equation and recursively call.
                  If Not cEqTxt.isVariableSolved(var) Then
                     states = New StepHolder(Nothing) 'remove old steps from trig replacement if not algebraic solutoin.
                     cEqTxt = New EquationStr(eqTxt)
                  End If
               Else
                  states = New StepHolder(Nothing) 'empty holder.
                  cEqTxt = New EquationStr(eqTxt)
               End If
            Else
               states.startPoly = ""
               states.endPoly = ""
               cEqTxt = New EquationStr(eqTxt)
            End If
         End If
         ' Any path that adds no steps leaves the original equation in place for the next
         ' strategy.
         If states.last = "" Then cEqTxt = New EquationStr(eqTxt)
      End If
      Return states        'case: no common factor, so return just first steps.
   End Function
   ''' <summary>
   ''' if > 1 trig functions in equation, sub in sin^2x + cos^2x + 1 for tan^2x etc. to reduce to one trig function.-See more.
   ''' This is an important function for 2 reasons: 1 - It helps solve various functions with multiple trig functions.
   ''' 2 - It serves as an imortant step in order to solve functions with multiple terms ans several trig functions in the pythagorean identitoies.
   ''' </summary>
   ''' <remarks></remarks>
   Public Function checkPhythagReplaceFactor() As StepHolder
      'check if > 1 trig function.
      Dim states As New StepHolder(Nothing)
      states.merge(setEqualToZero(True, False))
      states.endPoly = cEqTxt.equal & cEqTxt.rightSide.str
      ' The left side is simplified first so that mostUsedTrigFunc counts the simplified terms.
      states.merge(New TrigPolyOper(cEqTxt.leftSide.str, probInfo, False, False, False, False, False, False).simplify())
      If states.last <> "" Then
         cEqTxt = New EquationStr(states.last)
      End If
      states.endPoly = cEqTxt.equal & cEqTxt.rightSide.str
      ' The Pythagorean identity rewrites the other trig functions in terms of the most used one,
      ' leaving one trig function to solve for.
      states.merge(New TrigPolyOper(cEqTxt.leftSide.str, probInfo, False, False, False, False, False, False).subInPythag(cEqTxt.leftSide.mostUsedTrigFunc))

      If states.last <> "" Then
         'reset variable trig terms, etc. (only replacement, so do not list steps.)
         Dim sr As New StepReplacer()
         cEqTxt = New EquationStr(states.last)
         ' The remaining trig terms are replaced by variables for the simplify step and then
         ' substituted back, so only the simplified equation shows in the steps.
         Dim leftStr As String = sr.replaceOutExpr(cEqTxt.leftSide)
         states.merge(New PolyOper(leftStr, probInfo).simplify)
         states.endPoly = ""
         'substitute variables into equation.
         'note: check here to see if there are singularly differnt trig funcitons: sin, sin etc.
         For Each t As String In sr.used
            states.replaceVarWithValue(t, sr(t), "")
         Next
         'now try to solve new equation in terms of one trig function.
         states.merge(New EquationOper(states.last, probInfo, var, False, False, False, False, False, False).solve(False, False, False, False, False, False))
      End If

      Return states
   End Function
End Class
