' Adds several polynomial routines to the class: one pass of combining a single pair of like terms
' with explained steps, multiplying two simple terms, checking a set of option flags, laying out
' two decimal numbers digit by digit for column addition, and finding upper and lower bounds.
' Expressions are passed around as strings and wrapped in PolyStr, ExprStr and TermStr objects to
' inspect them. Each routine records its work as steps in a StepHolder, and nested StepHolders are
' merged into it. The routines read the shared cPolyTxt and probInfo fields, and the bounds
' routine depends on allZeros running first to supply its zeros.
Partial Public Class SimplePolyOper
    Implements IOperations

#Region " Variables "

#Region "input from problem - may not always change"



#End Region
#End Region

#Region " Combine Like Terms once "
    ''' <summary>
    ''' Walks the terms of poly in order and stops at the first pair of like terms, so only one pair
    ''' is combined per call. Terms before the pair build up allTerms, which becomes the result
    ''' prefix. The terms not consumed become endPoly. If no pair is found and no zero is met, f
    ''' stays False and an empty StepHolder is returned.
    ''' </summary>
    Private Function combineLikeTermsOnce(ByVal poly As PolyStr) As StepHolder
        Dim simpStr As String
        Dim inc As Integer
        Dim termIndex As Integer
        ' VB array bounds are upper indexes, so these have numberOfTerms+1 slots, indexed by term
        ' id. boolClt marks the two combined terms for highlighting. cltDone marks every term
        ' already written into allTerms or combined, which keeps it out of the trailing remainder.
        Dim boolClt(poly.numberOfTerms) As Boolean
        Dim f As Boolean
        Dim combineFirstTerms As String
        Dim allTerms As String
        Dim ar As New ArrayList
        Dim sh As New StepHolder
        Dim cltDone(poly.numberOfTerms) As Boolean
        Dim message As String
        Dim addTerms As String
        Dim addStep As New ArrayList
        Dim seperateTerms As Boolean
        Dim s1 As String
        Dim sum As Double
        Dim innards As String
        Dim addstr4 As String
        Dim tempList As ArrayList
        Dim combineSeperateTerms As String
        Dim url As String
        Dim s4 As ExprStr
        Dim collectLike As String
        Dim term1 As ExprStr
        Dim term2 As ExprStr
        Dim newTerm1 As ExprStr
        Dim newTerm2 As ExprStr

        ' A polynomial holding both infinity and negative infinity is reported as indeterminate
        ' and marked complete, so no combining is attempted.
        If poly.hasInfinity And poly.hasNegInfinity Then
            sh.add("Indeterminate Form", "Infinity minus infinity is an indeterminate form.", 2)
            sh.indeterminateForm = True
            sh.problemComplete = True
            Return sh
        End If
        ar = poly.getExprAll
        ' The inner scan uses this shallow copy, and both loops look up a term's successor by
        ' position using term.id + 1. This assumes each id equals the term's index in the list.
        tempList = CType(ar.Clone, ArrayList)
        For Each term1 In ar
            seperateTerms = False
            ' A term followed by a "*" term is a factor of a product, so it is copied unchanged
            ' and never considered for combining.
            If term1.id < ar.Count - 1 Then
                term2 = CType(ar(term1.id + 1), ExprStr)
                If term2.oper = "*" Then
                    seperateTerms = True
                End If
            End If
            If seperateTerms Then
                allTerms += term1.str
            Else
                inc = 0
                ' A fraction with a zero numerator is written as "+0". Setting f guarantees that a
                ' step is produced on this pass, using the explanation set here.
                If term1.numerator.value.isZero And term1.isFraction Then
                    combineFirstTerms = "Any term with #0# in the numerator is equal to #0#.  In this case, #" & term1.str & "# is #0# because #0*" & term1.numerator.vars & "# is also #0#."
                    f = True
                    cltDone(term1.id) = True
                    allTerms = allTerms + "+0"
                Else

                    ' The zero check uses the problem polynomial cPolyTxt, not poly. When that has
                    ' more than one term, a single removal step is recorded and the method returns
                    ' at once. If what remains is a lone negative zero, as 0-0 leaves, a further
                    ' "+0" step follows.
                    If term1.isZero() And cPolyTxt.numberOfTerms > 1 Then
                        sh.startPoly = allTerms
                        combineFirstTerms = ("Remove the #0# from the polynomial; adding or subtracting #0# does not change the value of the expression.")
                        sh.add(cPolyTxt.getRemainingExpr(term1), combineFirstTerms, 3)
                        Dim tempPolyStr As New PolyStr(sh.last)
                        If tempPolyStr.numberOfTerms = 1 Then
                            If tempPolyStr.getExpr(0).isZero And tempPolyStr.getExpr(0).isNegative Then 'cause it's 0-0 and need to add f
                                sh.add("+0", combineFirstTerms, 3)
                            End If
                        End If
                        Return sh
                    End If

                    ' Only terms that are neither fractions nor roots can start a pair. Other
                    ' terms are appended to allTerms unchanged.
                    If term1.isFraction = False And term1.isRoot = False Then
                        seperateTerms = False
                        For Each term2 In tempList
                            seperateTerms = False
                            If term2.id < tempList.Count - 1 Then
                                s4 = CType(tempList(term2.id + 1), ExprStr)
                                If s4.oper = "*" Then
                                    seperateTerms = True
                                End If
                            End If

                            If seperateTerms = False And term2.isFraction = False And term2.isRoot = False Then

                                ' The variable parts are compared after normalising caret forms.
                                ' For example, "x^(2)^" becomes "x^2)^" and then "x^2^", and
                                ' "x^+2^" also becomes "x^2^", so both match "x^2^". inc counts
                                ' the eligible candidates scanned and termIndex counts the terms
                                ' already passed, and comparing them stops a term from pairing
                                ' with itself. Coefficients carrying exponents are excluded.
                                If term1.numerator.vars.Replace("^(", "^").Replace(")^", "^").Replace("^+", "^") = term2.numerator.vars.Replace("^(", "^").Replace(")^", "^").Replace("^+", "^") And inc <> termIndex And Not term1.numerator.value.hasExp And Not term2.numerator.value.hasExp Then
                                    ' The coefficients are added as Doubles. For 3x and -5x the
                                    ' sum is -2 and simpStr becomes "-2x". A sum of 1 or -1 drops
                                    ' the digit, giving "+x" or "-x". A sum of 0 leaves simpStr
                                    ' empty, so the reported result is "+0".
                                    sum = term1.numerator.value.ToDouble + term2.numerator.value.ToDouble

                                    Try
                                        ' Builds three alternative steps for step-by-step tests:
                                        ' the sum plus 10, the difference, and the product, each
                                        ' with the variable part attached. If a conversion throws,
                                        ' the Catch leaves fewer than three entries, and the later
                                        ' code that extends all three entries is then skipped.
                                        addStep.Add(allTerms & (New MathString(CStr(sum + 10)).addplus) & term1.numerator.vars)
                                        addStep.Add(allTerms & (New MathString(CStr(term1.numerator.value.ToDouble - term2.numerator.value.ToDouble)).addplus) & term1.numerator.vars)
                                        addStep.Add(allTerms & (New MathString(CStr(term1.numerator.value.ToDouble * CLng(term2.numerator.value.ToDouble))).addplus) & term1.numerator.vars)
                                    Catch
                                    End Try
                                    newTerm1 = New ExprStr(term1.str)
                                    newTerm2 = New ExprStr(term2.str)
                                    If sum <> 0 Then
                                        If sum = 1 And term1.numerator.vars <> "" Then
                                            simpStr = New MathString(term1.numerator.vars).addplus

                                        ElseIf sum = -1 And term1.numerator.vars <> "" Then
                                            simpStr = "-" & term1.numerator.vars
                                        Else
                                            simpStr = New MathString(CStr(sum) & term1.numerator.vars).addplus
                                        End If
                                    End If
                                    ' collectLike keeps the prefix that comes before the combined
                                    ' term, for use by the distributive-property steps below.
                                    collectLike = allTerms
                                    allTerms = allTerms & simpStr
                                    ' With variables, the sentence continues after "are like
                                    ' terms" in lower case and links to the algebraic-expressions
                                    ' page. For constants, the text uses a capitalised verb and
                                    ' links to the real-number page. A negative second coefficient
                                    ' is worded as a subtraction of its unsigned form, for example
                                    ' "subtract 5 from 3".
                                    If term1.numerator.vars <> "" Then

                                        url = "Simplifying_Algebraic_Expressions.htm"
                                        combineFirstTerms = "Since #" & term1.str & "# and #" & term2.str & "# are like terms, "
                                        url = "Simplifying_Algebraic_Expressions.htm"
                                        If term2.numerator.value.ToDouble >= 0 Then
                                            combineFirstTerms = combineFirstTerms & "add #" & term2.str & "# to #" & term1.str & "#"
                                        Else
                                            combineFirstTerms = combineFirstTerms & "subtract #" & term2.removeFrontOper & "# from #" & term1.str & "#"
                                        End If
                                    Else
                                        If term2.numerator.value.ToDouble >= 0 Then
                                            combineFirstTerms = combineFirstTerms & "Add #" & term2.str & "# to #" & term1.str & "#"
                                        Else
                                            combineFirstTerms = combineFirstTerms & "Subtract #" & term2.removeFrontOper & "# from #" & term1.str & "#"
                                        End If
                                        url = "Addition_and_Subtraction_of_Real_Numbers.htm"
                                    End If
                                    If simpStr = "" Then
                                        addTerms = "+0"
                                    Else : addTerms = simpStr
                                    End If
                                    addstr4 = simpStr
                                    combineFirstTerms = combineFirstTerms & " to get #" & addTerms & "#."
                                    f = True
                                    ' Both terms of the pair are flagged as consumed and
                                    ' highlighted before the inner scan exits.
                                    cltDone(term1.id) = True
                                    cltDone(term2.id) = True
                                    boolClt(term1.id) = True
                                    boolClt(term2.id) = True

                                End If
                                ' Leaving both loops here ensures only the first like pair found
                                ' is combined. Any later pairs are left for a following call.
                                If f Then Exit For
                                inc = inc + 1
                            End If
                        Next
                        If f Then Exit For
                        ' A term with no partner is carried into the prefix and appended to every
                        ' alternative step, so all candidate answers share the same leading terms.
                        allTerms += term1.ToString()
                        If addStep.Count = 3 Then
                            s1 = CType(addStep(0), String) + term1.str
                            addStep(0) = s1
                            s1 = CType(addStep(1), String) + term1.str
                            addStep(1) = s1
                            s1 = CType(addStep(2), String) + term1.str
                            addStep(2) = s1
                        End If

                        cltDone(term1.id) = True
                        termIndex = termIndex + 1
                    Else
                        allTerms += term1.str
                        If addStep.Count = 3 Then
                            s1 = CType(addStep(0), String) + term1.str
                            addStep(0) = s1
                            s1 = CType(addStep(1), String) + term1.str
                            addStep(1) = s1
                            s1 = CType(addStep(2), String) + term1.str
                            addStep(2) = s1
                        End If
                        cltDone(term1.id) = True
                    End If
                End If
            End If
        Next
        ' Rebuilds the whole polynomial with the two combined terms wrapped by TagInsert.addColor.
        ' This highlighted form is attached to the final "Remove the parentheses" step.
        For Each s4 In tempList
            If boolClt(s4.id) = True Then
                combineSeperateTerms += TagInsert.addColor(s4.str)
            Else
                combineSeperateTerms += s4.str
            End If
        Next
        ' Terms never consumed are joined using their initial strings. This becomes endPoly, so
        ' each displayed step shows the untouched remainder after the changed part.
        For Each s4 In tempList
            If Not cltDone(s4.id) Then
                innards += s4.initStr.addplus
            End If
        Next

        If f = True Then
            If allTerms = "" Then allTerms = "+0"
            ' For terms with variables, the explanation has three parts. First the common variable
            ' factor is pulled out as "+(coefficients)vars". Next the coefficients are added
            ' inside the parentheses. Finally the parentheses are removed.
            If newTerm1.hasVariable Then
                Dim a As String = "+(" & newTerm1.valueStr & newTerm2.valueStr & ")" & newTerm1.numerator.vars

                message = "According to the distributive property, for any numbers #a#, #b#, and #c#, #a(b+c)=ab+ac# and #(b+c)a=ba+ca#. Here, #" & newTerm1.numerator.vars & "# is a factor of both #" & newTerm1.numerator.str & "# and #" & newTerm2.numerator.str & "#."
                sh.endPoly = innards
                sh.add(collectLike & a, message, 3)

                ' When the signs differ, a single step explains signed integer addition and shows
                ' the sum, or "+0", inside the parentheses. When the signs agree, the coefficient
                ' sum is simplified by PolyOper. Its steps are framed by startPoly and endPoly so
                ' they appear inside the parentheses at detail level 3.
                If newTerm1.isNegative Xor newTerm2.isNegative Then
                    message = "To add integers with different signs, subtract their absolute values and give the result the same sign as the integer with the greater absolute value.  In this example, subtract the absolute values of #" & newTerm1.valueStr & "# and #" & newTerm2.valueStr & "# and give the result the same sign as the integer with the greater absolute value."
                    If addstr4 = "" Then
                        a = "+(" & New ExprStr("+0").valueStr & ")" & newTerm1.numerator.vars
                    Else : a = "+(" & New ExprStr(addstr4).valueStr & ")" & newTerm1.numerator.vars
                    End If
                    sh.add(collectLike & a, message, 3)
                Else
                    Dim tempStepHolder As New StepHolder()
                    tempStepHolder.startPoly = collectLike & "+("
                    tempStepHolder.endPoly = ")" & newTerm1.numerator.vars
                    tempStepHolder.merge(New PolyOper(newTerm1.valueStr & newTerm2.valueStr, probInfo.clone(True)).simplify)
                    tempStepHolder.changeDetailLevel(3, False)
                    sh.merge(tempStepHolder)
                End If

                ' The closing step carries the highlighted original and the help page. It is then
                ' moved to detail level 2 with the like-terms explanation as its text.
                sh.add(allTerms, "Remove the parentheses.", 3, combineSeperateTerms, url)
                sh.changeDetailLevelLastStep(2, combineFirstTerms)
            Else
                sh.endPoly = innards
                sh.add(allTerms, combineFirstTerms, 2)
            End If

            ' The alternative answers and the step name and hint are only attached in step-by-step
            ' test mode, and only when a last step exists.
            If addStep.Count > 0 And sh.last <> "" Then
                If probInfo.isStepByStepTest Then
                    Dim AddStepString As String = "Combining Like Terms"
                    sh.addAltSteps(addStep)
                    sh.addStepNameandIdToLast(AddStepString, 1, "Basic Algebra Operations")
                    sh.addHintToLast("Combine the like terms in the expression #" & cPolyTxt.str & "#.")
                End If
            End If
        End If
        Return sh
    End Function
#End Region

#Region " multiply simple terms "
    ''' <summary>
    ''' Multiplies two terms by combining their coefficients first and then building the variable
    ''' part. Shared variables get their exponents added, and variables found only in expr2 are
    ''' appended afterwards. An empty StepHolder is returned when the coefficients cannot be
    ''' combined, such as when fractional exponents appear on both sides without variables.
    ''' </summary>
    Private Function multiplySimpleTerms(ByVal expr1 As TermStr, ByVal expr2 As TermStr) As StepHolder
        Dim exprT1HasFrac As Boolean
        Dim exprT2HasFrac As Boolean
        Dim retVal As New StepHolder
        Dim combinedValue As String
        Dim combinedValue2 As TermStr
        Dim w As String
        Dim s3 As String
        Dim sum As String
        Dim power1 As PowStr
        Dim power2 As PowStr

        Dim localVar As String
        Dim tempStr As String
        Dim polyTemp As PolyStr
        Dim prevW As String
        Dim forbiddenVar As New Hashtable
        Dim _NDAS As StepHolder

        ' Every variable of expr2 starts out unmerged. It is flagged True once it has been folded
        ' into a matching variable of expr1, which stops it from being appended a second time.
        For Each localVar In expr2.varList
            forbiddenVar(localVar) = False
        Next
        If Not (expr1.str Is Nothing Or expr2.str Is Nothing) Then
            If expr1.initStr.hasVariable Or expr2.initStr.hasVariable Then
                If Not expr1.value.hasVarInExp And Not expr2.value.hasVarInExp And Not expr2.value.hasFracExp And Not expr1.value.hasFracExp Then

                    ' When both coefficients are plain numbers, they are multiplied.
                    ' ToValueRemoveOne drops a unit coefficient, so 3x times -2y starts from -6,
                    ' while 1x times 1y starts with no digit.
                    combinedValue = New TermStr(CStr(expr1.value.ToDouble * expr2.value.ToDouble)).value.ToValueRemoveOne.addplus

                ElseIf (expr1.value.hasVarInExp Or expr1.value.hasFracExp) And expr2.value.isOne Then
                    combinedValue = expr1.value.str
                    exprT1HasFrac = True
                ElseIf (expr2.value.hasVarInExp Or expr2.value.hasFracExp) And expr1.value.isOne Then
                    combinedValue = expr2.value.str
                    exprT2HasFrac = True

                ElseIf expr1.value.hasVarInExp And expr2.isNegOne Then
                    combinedValue = (New TermStr(CStr(-1 * CSng(expr1.value.numOnly))).value.ToValueRemoveOne.addplus & "^" & expr1.value.power.str & "^")
                ElseIf expr2.value.hasVarInExp And expr1.isNegOne Then
                    combinedValue = (New TermStr(CStr(-1 * CSng(expr2.value.numOnly))).value.ToValueRemoveOne.addplus & "^" & expr2.value.power.str & "^")
                ElseIf Math.Abs(CSng(expr1.value.numOnly)) = Math.Abs(CSng(expr2.value.numOnly)) And (expr1.value.hasExp Or expr2.value.hasExp) Then
                    If expr1.value.hasExp Then
                        s3 = s3 & expr1.value.power.addplus
                    Else : s3 = s3 & "+1"
                    End If
                    If expr2.value.hasExp Then
                        s3 = s3 & expr2.value.power.addplus
                    Else : s3 = s3 & "+1"
                    End If
                    s3 = New PolyOper(s3, probInfo).simplify.last
                    combinedValue = expr1.value.numOnly & "^(" & s3 & ")^"

                    exprT1HasFrac = True
                    exprT2HasFrac = True

                ElseIf Not (expr1.value.hasVarInExp Or expr2.value.hasVarInExp) And Not (expr1.value.hasFracExp Or expr2.value.hasFracExp) Then

                    combinedValue = New TermStr(CStr(expr1.value.ToDouble * expr2.value.ToDouble)).addplus
                Else

                    Return retVal
                End If
            Else
                If Not expr1.value.hasFracExp And Not expr2.value.hasFracExp Then
                    combinedValue = New TermStr(CStr(expr1.value.ToDouble * expr2.value.ToDouble)).addplus
                Else : Return retVal
                End If
            End If
            ' A coefficient of exactly "1" is left out, so the product starts directly with the
            ' variables.
            If combinedValue <> "1" Then w = combinedValue

            ' For each variable of expr1 that also appears in expr2 outside an exponent, the two
            ' powers are summed through PolyOper. For example, x^2^ times x^3^ yields "x^5^". A
            ' sum that has several terms or is complex is wrapped, as in "x^(a+2)^". Variables not
            ' in expr2 keep their own power.
            For Each localVar In expr1.fullVarList

                power1 = expr1.getPower(CChar(localVar), 1)
                retVal.endPoly = ""
                retVal.startPoly = ""
                If expr2.hasVariableNotInExp(localVar) Then
                    power2 = expr2.getPower(CChar(localVar), 1)
                    forbiddenVar(localVar) = True

                    tempStr = power1.initStr.addplus & power2.initStr.addplus
                    _NDAS = New PolyOper(tempStr, probInfo).simplify
                    If _NDAS.last <> "" Then
                        tempStr = _NDAS.last
                    End If
                    retVal.startPoly = w & localVar
                    If expr1.getRemainingVars(localVar) <> "" Then

                        retVal.endPoly += "*" & expr1.getRemainingVars(localVar)
                    End If

                    If expr2.getPreviousVars(localVar).Count > 0 Or expr2.getRemainingVars(localVar) <> "" Then
                        retVal.endPoly += "*"
                        For Each prevW In expr2.getPreviousVars(localVar)
                            If CBool(forbiddenVar(prevW)) = False Then
                                retVal.endPoly += prevW & expr2.getPowerWithCarets(CChar(prevW))

                            End If
                        Next
                        retVal.endPoly += expr2.getRemainingVars(localVar)
                    End If




                    ' Steps for exponent arithmetic go to detail level 3 if either exponent holds
                    ' a fraction, and to level 4 otherwise.
                    If power1.insideParen.hasFraction Or power2.insideParen.hasFraction Then
                        _NDAS.changeDetailLevel(3, False)
                    Else : _NDAS.changeDetailLevel(4, False)
                    End If

                    polyTemp = New PolyStr(_NDAS.last)
                    If polyTemp.numberOfTerms > 1 Or polyTemp.isComplex Then
                        retVal.startPoly += "^("
                        retVal.endPoly = ")^" & retVal.endPoly
                        w = w & localVar & "^(" & tempStr & ")^"
                    Else
                        retVal.startPoly += "^"
                        retVal.endPoly = "^" & retVal.endPoly
                        w = w & localVar & "^" & tempStr & "^"
                    End If

                Else
                    w = w & localVar & "^" & power1.str & "^"
                End If
            Next

        End If
        ' An exponential coefficient whose exponent contains a variable, and that was not already
        ' folded into combinedValue, is put in front of the unsigned remainder of the product.
        If expr1.value.hasVarInExp And Not exprT1HasFrac Then w = expr1.value.str & New ExprStr(w).absNoSign
        If expr2.value.hasVarInExp And Not exprT2HasFrac Then w = expr2.value.str & New ExprStr(w).absNoSign
        combinedValue2 = New TermStr(w)


        Dim varTemp As String
        ' Collects each variable of the product once, along with each expr2 variable that was
        ' never merged. Hashtable enumeration order is unspecified, so the order of variables in
        ' the output follows the table and not the input.
        Dim reverseHash As New Hashtable
        For Each varTemp In combinedValue2.fullVarList
            reverseHash(varTemp) = True
        Next
        For Each varTemp In expr2.fullVarList
            If Not CBool(forbiddenVar(varTemp)) Then reverseHash(varTemp) = True
        Next
        ' The coefficient begins the result. "+1" and "-1" are cut to their sign so the digit 1 is
        ' not printed before a variable.
        sum = combinedValue2.value.ToString
        For Each combinedValue In reverseHash.Keys

            If sum = "+1" Then sum = "+"
            If sum = "-1" Then sum = "-"
            ' A variable that appears only in expr2 takes expr2's power. Every other variable
            ' takes its power from the combined product.
            If Not CBool(forbiddenVar(combinedValue)) And expr2.hasVariableNotInExp(combinedValue) Then

                sum = sum & combinedValue & expr2.getPowerWithCarets(CChar(combinedValue))
            Else
                sum = sum & combinedValue & combinedValue2.getPowerWithCarets(CChar(combinedValue))
            End If
        Next
        Dim _OB As New StepHolder
        ' The assembled product is simplified unless it contains an imaginary part. A non-empty
        ' simplified result replaces it.
        If Not New ExprStr(sum).hasImag Then
            _OB = New SimpleExprOper(sum, probInfo, False, False, False, False).simplify
        End If
        If _OB.last <> "" Then sum = _OB.last


        retVal.startPoly = ""
        retVal.endPoly = ""
        ' A pure decimal number is normalised by converting it to Double and back, so "+2.50"
        ' becomes "2.5". If the conversion fails, the original text is kept.
        If New ExprStr(sum).initStr.hasDecimal And Not New ExprStr(sum).hasVariable Then
            tempStr = sum
            Try
                sum = CStr(CDbl(sum))
            Catch
                sum = tempStr
            End Try
        End If
        sum = New PolyStr(sum).addplus
        ' The product is recorded as one level-2 step naming both factors without multiplication
        ' dots.
        retVal.add(sum, "Multiply #" & expr1.removeMultDot.str & "# by #" & expr2.removeMultDot.str & "# to get #" & sum & "#.", 2)

        Return retVal

    End Function

#End Region

#Region " check all variables are false "
    ''' <summary>
    ''' Returns True only when every flag listed is False. Any single True flag makes the result
    ''' False.
    ''' </summary>
    Public Function checkAllVariablesFalse() As Boolean
        Dim allFalse As Boolean
        allFalse = noTerms Or _forceToSingle Or _orig
        allFalse = allFalse Or _divideIt Or _noImag Or _noRational
        allFalse = allFalse Or _noReduce Or _forceArrange Or _dontFactor Or _makeDecimal Or _noExpand Or noSimp
        Return Not allFalse
    End Function
#End Region

#Region " align decimals "
    ''' <summary>
    ''' Lays out the first two terms of cPolyTxt for column addition. The digits are stored least
    ''' significant first in top and bot, and the decimal point is dropped. Zeros are added on the
    ''' side with fewer decimals so that the columns line up. For 12.5 and 3.75, top becomes 0,5,2,1
    ''' and bot becomes 5,7,3,"", with maxDec 2.
    ''' </summary>
    Public Function alignDecimals(Optional ByVal noAlign As Boolean = False) As AlignedProb
        Dim x As New AlignedProb
        Dim s1 As String
        Dim tempInt As Integer
        Dim i As Integer
        Dim carryString As String


        ' The first number has only its leading plus removed. The second has every "+", "*" and
        ' "-" stripped, so only its digits and point remain.
        x.add1 = cPolyTxt.getExpr(0).initStr.replaceFrontPlus
        x.add2 = cPolyTxt.getExpr(1).str.Replace("+", "").Replace("*", "").Replace("-", "")

        'first expression
        If x.add1.IndexOf(".") >= 0 Then
            x.add1dec = x.add1.Split("."c)(1).Length
            x.add1whole = x.add1.Split("."c)(0).Length
        Else
            x.add1dec = 0
            x.add1whole = x.add1.Length
        End If
        'second expression
        If x.add2.IndexOf(".") >= 0 Then
            x.add2dec = x.add2.Split("."c)(1).Length
            x.add2whole = x.add2.Split("."c)(0).Length
        Else
            x.add2dec = 0
            x.add2whole = x.add2.Length
        End If
        ' The numbers are swapped so that add1 has at least as many whole digits as add2. The
        ' whole-digit padding loop then pads bot, which is the shorter side.
        If x.add2whole > x.add1whole Then 'make sure x.add1 has at least as many whole digits as x.add2
            s1 = x.add1
            x.add1 = x.add2
            x.add2 = s1
            tempInt = x.add1whole
            x.add1whole = x.add2whole
            x.add2whole = tempInt
            tempInt = x.add1dec
            x.add1dec = x.add2dec
            x.add2dec = tempInt
        End If
        ' When noAlign is True, no decimal padding is added and maxDec stays 0, so decimalInt ends
        ' as -1.
        If Not noAlign Then
            'cause doesn't need to if reducing fraction, as easier to work with unaligned
            If x.add1dec > x.add2dec Then
                For i = 1 To x.add1dec - x.add2dec
                    x.bot.Add("0")
                Next
                x.maxDec = x.add1dec
            ElseIf x.add2dec > x.add1dec Then
                For i = 1 To x.add2dec - x.add1dec
                    x.top.Add("0")
                Next
                x.maxDec = x.add2dec
            Else
                x.maxDec = x.add2dec
            End If
        End If
        For i = x.add1.Length - 1 To 0 Step -1
            If x.add1(i) <> "." Then
                x.top.Add(CStr(x.add1(i)))
            End If
        Next
        ' The carry list gets one slot for each top digit, padding included, plus one extra slot
        ' for a carry out of the highest column.
        For Each carryString In x.top
            x.carry.Add("")
        Next
        x.carry.Add("")
        For i = x.add2.Length - 1 To 0 Step -1
            If x.add2(i) <> "." And x.add2(i) <> "-" Then
                x.bot.Add(CStr(x.add2(i)))
            End If
        Next
        For i = 1 To x.add1whole - x.add2whole
            x.bot.Add("")
        Next
        ' bot is padded with blanks to the length of top, so every column has an entry on both
        ' rows.
        If x.top.Count > x.bot.Count Then
            For i = 1 To x.top.Count - x.bot.Count
                x.bot.Add("")
            Next
        End If
        ' With digits stored least significant first, positions 0 through maxDec-1 are decimal
        ' places. decimalInt is the last of these; for example, maxDec 2 gives 1.
        x.decimalInt = x.maxDec - 1
        Return x

    End Function
#End Region

    ''' <summary>
    ''' Takes the comma-separated zeros from the last step produced by allZeros and runs checkBounds
    ''' twice on each. The first run replaces every backslash with "+" for the upper bound, and the
    ''' second with "-" for the lower bound. The labels are stripped from the results, the values
    ''' are joined, and a single summary step is added at level 1.
    ''' </summary>
    Public Function bounds() As StepHolder
        Dim result As New StepHolder
        Dim resultString As String
        Dim upResult As StepHolder
        Dim downResult As StepHolder
        Dim s As String
        Dim u As String
        Dim boundString As String


        result.merge(allZeros)
        ' An empty result, or one containing "Can't", means the zeros were not found. A failure
        ' step is then recorded and no bounds are checked.
        If result.last = "" Or result.last.IndexOf("Can't") >= 0 Then
            result.add("The bounds of this expression cannot be found.", "The bounds of this expression cannot be found.", 2)
            Return result
        End If

        For Each s In result.last.Split(","c)

            upResult = checkBounds(s.Replace("\", "+"))
            If upResult.last <> "" Then
                u = u & upResult.last.Replace("Upper Bound:", "").Replace("Upper Bounds:", "") & ","


            End If
            result.merge(upResult)

            downResult = checkBounds(s.Replace("\", "-"))
            If downResult.last <> "" Then
                resultString = resultString & downResult.last.Replace("Lower Bound:", "").Replace("Lower Bounds:", "") & ","

            End If
            result.merge(downResult)
        Next
        If u <> "" Then
            u = u.TrimEnd(","c)
            ' The plural label is chosen when the joined list contains a comma. For example, "3,5"
            ' gives "Upper Bounds: 3,5; " and "3" gives "Upper Bound: 3; ".
            If u.IndexOf(",") > 0 Then
                boundString = "Upper Bounds:"
            Else : boundString = "Upper Bound:"
            End If
            boundString = boundString & " " & u & "; "
        Else : boundString += "No Upper Bounds; "
        End If
        ' Lower bounds are appended after the upper part in the same way. "No Lower Bounds" is
        ' used when no lower check returned a result.
        If resultString <> "" Then
            resultString = resultString.TrimEnd(","c)
            If resultString.IndexOf(",") > 0 Then
                boundString = boundString & "Lower Bounds:"
            Else : boundString = boundString & "Lower Bound:"
            End If
            boundString = boundString & " " & resultString & ""
        Else : boundString = boundString & "No Lower Bounds"
        End If
        result.add(boundString, "The upper and lower bounds for #" & cPolyTxt.str & "# are #" & boundString & "#.", 1)
        Return result
    End Function
End Class
