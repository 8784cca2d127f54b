Partial Public Class SimplePolyOper
    Implements IOperations
    Private Function removeMultipleOper() As StepHolder
        'remove adding a negative: +- and subtracting a negative: --
        Dim msg, newPoly, oldPoly As String
        Dim holder As New StepHolder(Nothing) 'create an empty steps layer
        Dim grouped As Boolean
        For Each expr As ExprStr In cPolyTxt.getExprAll
            If expr.isFraction And expr.numerator.oper <> "" Then
                ' Exactly one negative sign gives a negative result, for example +-3/4 becomes
                ' -3/4. A multiplication keeps its * so the product is not turned into a
                ' subtraction.
                If expr.isNegative Xor expr.numerator.isNegative Then
                    'change adding a negative to subtracting a positive
                    If expr.oper = "*" Then
                        newPoly = "*-" & expr.numerator.removeFrontOper & "/" & expr.denominator.str
                    Else
                        newPoly = "-" & expr.numerator.removeFrontOper & "/" & expr.denominator.str
                    End If
                    msg = "Remove the consecutive operators from the expression #" & expr.str & "#."
                    ' startPoly is the part already rebuilt and endPoly is the unprocessed tail,
                    ' so each step shows the whole expression around the change.
                    holder.startPoly = oldPoly
                    holder.endPoly = cPolyTxt.getRemainingExpr(expr)
                    holder.add(newPoly, msg, 3, "", "", False, False, False)
                    ' A String that is still Nothing joins as an empty string, so the first pass
                    ' starts from nothing.
                    oldPoly = oldPoly & newPoly
                    grouped = True
                ElseIf expr.isNegative And expr.numerator.isNegative Then
                    'change subtraction of negative to adding positive
                    newPoly = "+" & expr.numerator.removeFrontOper & "/" & expr.denominator.str
                    msg = "Remove the consecutive operators from the expression #" & expr.str & "#."
                    holder.startPoly = oldPoly
                    holder.endPoly = cPolyTxt.getRemainingExpr(expr)
                    holder.add(newPoly, msg, 3, "", "", False, False, False)
                    oldPoly = oldPoly & newPoly
                    grouped = True
                Else
                    oldPoly = oldPoly & expr.str
                End If
            Else
                oldPoly = oldPoly & expr.str
            End If
        Next
        ' The summary step is added only when something changed. Start and end are cleared so it
        ' shows the full rebuilt expression.
        If grouped Then
            holder.startPoly = ""
            holder.endPoly = ""
            holder.add(oldPoly, "Remove all consecutive operators from the expression.", 1, "", "", False, False, False)
        End If
        Return holder
    End Function
    Public Property dontSimplifyTerms() As Boolean Implements IOperations.dontSimplifyTerms
        Get
            Return noTerms
        End Get
        Set(ByVal Value As Boolean)
            noTerms = Value
        End Set
    End Property
    Public Function identifyDegree(ByVal var As String) As StepHolder Implements IOperations.identifyDegree
        'identifies the degree of a polynomial function.

        Dim help As String
        Dim deg As Double
        Dim expr As ExprStr
        Dim varFound As String
        Dim holder As New StepHolder(Nothing)

        holder.merge(Me.simplifyPolyOper(False)) 'add simplified poly

        If holder.last <> "" Then cPolyTxt = New PolyStr(holder.last)
        ' Exponents that are not simple, or a variable in a denominator, mean the expression is
        ' not a polynomial and no degree is reported.
        If Not cPolyTxt.hasComplexExp And Not cPolyTxt.hasVarInDenom Then 'only poly allowed
            expr = cPolyTxt.getExpr(0) 'get the first expression for function f(var)

            'find the degree, sum exponents of highest order expression
            'only 1 expression allowed
            For Each varFound In expr.numerator.varListNoConstants()
                ' The exponents of every variable in the first expression are added together, so
                ' x^2y^3 has degree 5.
                deg = deg + cPolyTxt.getExpr(0).numerator.getPower(CChar(varFound), 1).insideParen.getExpr(0).numerator.value.ToDouble
            Next
            help = "Polynomials.htm#Degree_of_a_Term" 'help info
            holder.add(CStr(deg), "The degree of a polynomial is the sum of the exponents in the highest order term.  In this problem, the degree of the polynomial is #" & CStr(deg) & "# based on the exponents of #" & expr.str & "#.", 1, "", help, False, False, False)
            holder.setTutorialLastStep(2, help) 'set the tutorial step
            holder.setTutorialLastStep(1, help) 'set the tutorial step
        Else
            holder.add("Not a polynomial function.", "The degree cannot be determined because the function is not a polynomial.  A polynomial is an expression that is " & _
                "constructed from one or more variables and constants, using only the operations of addition, subtraction, multiplication, " & _
                "and constant positive whole number exponents.", 2, "", "", False, False, False)
        End If
        Return holder
    End Function
    Public Function getGCF(ByVal inPoly As PolyStr, Optional ByVal valOnly As Boolean = False, Optional ByVal varAndVal As String = "") As StepHolder
        'gets the greatest common factor of a list of polynomials, integers, variables, or any combo of the three
        '10x, 20, 60 returns 10.  16a^5/64a^4 returns a/4

        Dim expressions As System.Collections.ArrayList
        Dim term1, holder As TermStr
        Dim returnExpr As ExprStr
        Dim returnStr As String
        Dim x As Integer
        Dim steps As New StepHolder(Nothing)

        expressions = inPoly.getExprAll
        ' Numerators and denominators are folded pairwise into separate GCFs. With a single
        ' expression no step is added.
        If expressions.Count > 1 Then
            holder = getGCFofTwo(CType(CType(expressions(0), ExprStr).numerator, TermStr), CType(CType(expressions(1), ExprStr).numerator, TermStr))
            term1 = getGCFofTwo(CType(CType(expressions(0), ExprStr).denominator, TermStr), CType(CType(expressions(1), ExprStr).denominator, TermStr))
            For x = 2 To expressions.Count - 1
                holder = getGCFofTwo(holder, CType(CType(expressions(x), ExprStr).numerator, TermStr))
                term1 = getGCFofTwo(term1, CType(CType(expressions(x), ExprStr).denominator, TermStr))
            Next
            If varAndVal <> "" Then
                'if there's a variable and a value, then do NOT factor out the value
                returnStr = term1.value.str
                If term1.hasVariable(varAndVal) Then
                    returnStr = returnStr & varAndVal & term1.getPowerWithCarets(CChar(varAndVal))
                End If
                If returnStr <> "" Then returnStr = "/" & returnStr
                ' The numerator keeps its value and adds only the chosen variable's power. The
                ' denominator value gets that power only if it contains the variable.
                returnExpr = New ExprStr(holder.value.str & varAndVal & holder.getPowerWithCarets(CChar(varAndVal)) & returnStr)
            ElseIf valOnly Then
                returnExpr = New ExprStr(holder.value.str & "/" & term1.value.str)
            Else
                returnExpr = New ExprStr(holder.str & "/" & term1.str)
            End If
            returnExpr.cleanFraction()
            ' A GCF that is empty or 1 is not reported as a step.
            If returnExpr.str <> "+" And returnExpr.str <> "+/+" And returnExpr.str <> "+1" Then steps.add(returnExpr.str, "Find the greatest common factor.", 3, "", "", False, False, False)
        End If
        Return steps
    End Function
    Public Function getGCF(Optional ByVal valOnly As Boolean = False) As StepHolder Implements IOperations.getGCF
        getGCF = getGCF(cPolyTxt, valOnly, "")
    End Function
    Public Function getGCFVarInPowerForVal() As StepHolder
        Dim valStr As String

        ' At least two expressions are needed, since expression 1 is read directly. The rest are
        ' folded in one at a time.
        valStr = getGCFVarInPowerForValofTwo(cPolyTxt.getExpr(0).numerator.value, cPolyTxt.getExpr(1).numerator.value).str
        For x As Integer = 2 To cPolyTxt.getExprAll.Count - 1
            valStr = getGCFVarInPowerForValofTwo(New ValueStr(valStr), cPolyTxt.getExpr(x).numerator.value).str
        Next
        Return factorGCF(False, False, valStr, False, False, "")
    End Function
    Public Function getGCFVarInPowerForValofTwo(ByVal v1 As ValueStr, ByVal v2 As ValueStr) As TermStr
        'if the value of the terms are the same this function will get the variables in the power
        Dim gcfVar As TermStr = New TermStr()
        Dim powerStr As String
        Dim v1e, v2e As ExprStr


        'if the values are the same, get the vars in the power
        If Math.Abs(CDbl(v1.numOnly)) = Math.Abs(CDbl(v2.numOnly)) Then
            For Each v1e In CType(v1.power.insideParen.getExprAll, System.Collections.ArrayList)
                For Each v2e In CType(v2.power.insideParen.getExprAll, System.Collections.ArrayList)
                    If v1e.numerator.vars = v2e.numerator.vars Then
                        If v1e.numerator.value.ToDouble > v2e.numerator.value.ToDouble Then
                            If Not v2e.numerator.vars = "" And v2e.numerator.value.isOne Then
                                powerStr = powerStr & v2e.numerator.vars
                            Else
                                powerStr = powerStr & v2e.numerator.value.ToString & v2e.numerator.vars
                            End If
                        Else
                            If Not v2e.numerator.vars = "" And v2e.numerator.value.isOne Then
                                powerStr = powerStr & v2e.numerator.vars
                            Else
                                powerStr = powerStr & v1e.numerator.value.ToString & v2e.numerator.vars
                            End If
                        End If
                    End If
                Next v2e
            Next v1e
        End If
        If powerStr <> "" Then
            gcfVar = New TermStr(v1.numOnly & "^" & powerStr & "^")
        Else
            gcfVar = New TermStr("")
        End If
        Return gcfVar
    End Function
    Private Function getGCFofTwo(ByVal expr1 As TermStr, ByVal expr2 As TermStr) As TermStr
        Dim numPart As String
        Dim varPart As String
        Dim powPart As String
        Dim term1, term2 As ExprStr
        Dim perr1, perr2 As PowStr
        Dim varFound As String
        Dim holder As New StepHolder(Nothing)


        'start the GCD routine with the initial values
        numPart = CType(getGCFSimple(expr1.value.ToTermStr, expr2.value.ToTermStr), AlgStr).ToString
        For Each varFound In expr1.varList

            ' A variable counts only if it appears outside an exponent in both terms.
            If expr1.hasVariableNotInExp(varFound) Then
                If expr2.hasVariableNotInExp(varFound) Then
                    perr1 = New PowStr
                    perr2 = New PowStr
                    perr1 = expr1.getPower(CChar(varFound), 1)
                    perr2 = expr2.getPower(CChar(varFound), 1)
                    powPart = ""
                    'This for loop will find the common factors
                    For Each term1 In perr1.insideParen.getExprAll()
                        For Each term2 In perr2.insideParen.getExprAll()
                            'if the variables are the same, put the lowest in the powPart var
                            If term1.numerator.vars = term2.numerator.vars Then
                                ' Keep the lower of the two matching exponents, since a common
                                ' factor cannot exceed either one.
                                If term1.numerator.value.ToDouble > term2.numerator.value.ToDouble Then
                                    If Not term2.numerator.vars = "" And term2.numerator.value.isOne Then
                                        powPart = powPart & term2.numerator.vars
                                    Else
                                        powPart = powPart & term2.numerator.value.ToString & term2.numerator.vars
                                    End If
                                Else
                                    If Not term2.numerator.vars = "" And term2.numerator.value.isOne Then
                                        powPart = powPart & term2.numerator.vars
                                    Else
                                        powPart = powPart & term1.numerator.value.ToString & term2.numerator.vars
                                    End If
                                End If
                            End If
                        Next term2
                    Next term1
                    'create expr, enclose exponent with carats
                    varPart = varPart & varFound & "^" & New MathString(powPart).addplus & "^"
                End If
            End If
        Next varFound
        ' Drop a coefficient of 1 when variables remain, so the result reads x^2^ and not 1x^2^.
        If (numPart = "1") And varPart <> "" Then numPart = ""
        Return New TermStr("+" & numPart & varPart)
    End Function
    Private Function getGCFval(ByVal val1 As Double, ByVal val2 As Double) As Double
        If val2 = 0 Then
            Return val1
        Else
            ' Euclid's method. For 60 and 20 the call becomes (20, 0), which returns 20. A zero
            ' second argument returns the first value unchanged.
            Return getGCFval(val2, val1 Mod val2)
        End If
    End Function
    Private Function getGCFSimple(ByVal term1 As TermStr, ByVal expr2 As TermStr) As TermStr
        Dim numPart, varPart As String
        Dim var, var1 As String
        Dim exp2VarList As System.Collections.ArrayList = expr2.varList
        Dim GCFVarList As System.Collections.ArrayList


        GCFVarList = New System.Collections.ArrayList
        'no exponents, no decimals, no division
        If Not (term1.value.power.isNotOne Or expr2.value.power.isNotOne) And Not term1.value.isDecimal() And Not expr2.value.isDecimal() And Not term1.str = "\" And Not expr2.str = "\" Then
            numPart = CStr(getGCFval(CDbl(term1.value.abs), CDbl(expr2.value.abs)))
            'If the 2 expressions have variables in common get them
            For Each var In term1.varList
                If expr2.initStr.hasVariable(var) Then
                    GCFVarList.Add(var)
                End If
            Next var
            'List of variables found in both expressions, now need to sort them.  If not sorted
            'it comes out on the problem incorrectly.
            GCFVarList.Sort()
            For Each var1 In GCFVarList
                varPart = varPart & var1
            Next var1
        End If
        Return New TermStr(numPart & varPart)
    End Function
    Public Function findLCM() As StepHolder
        'finds the least common multiple of a list of expressions.  
        'Results can be either an integer or expression depending on the input.
        Dim list, tmpStr, oldExpr, invList As String
        Dim lcd, plist, cnvLCD As StepHolder
        Dim polys() As String
        Dim exprPoly As PolyStr
        Dim x, i As Integer
        Dim exprs As ExprStr
        Dim holder As New StepHolder(Nothing)

        lcd = getLCD(cPolyTxt) 'get the lowest common denominator of the problem
        list = cPolyTxt.str

        For Each expr As String In list.Split(","c) 'find the lcm of each expression
            exprPoly = New PolyStr(expr) 'temp holder for info
            plist = New StepHolder(Nothing) 'clear plist

            tmpStr = "" 'clear the string
            polys = cPolyTxt.str.Split(","c)
            ' For Each over strings gives no index, so x counts the items by hand. This collects
            ' the items after the current one, shown as the remaining part of the step.
            For i = x + 1 To polys.Length - 1
                'buildup a list of the remaining polynomials in their raw form
                tmpStr = tmpStr & "," & polys(i)
            Next
            tmpStr = tmpStr.TrimEnd(","c) 'remove the trailing ,

            'factor the expression for conversion to the lcd
            plist = New PolyOper(expr, probInfo).factor

            If plist.last <> "" Then
                'add messages for converting to lcd
                holder.startPoly = oldExpr
                holder.endPoly = tmpStr
                holder.merge(plist)
                'factor every poly in the list to reduce terms
                Dim refactored As StepHolder = New PolyOper(plist.last, probInfo).factor
                plist.merge(refactored)
                holder.merge(refactored) 'merge the new list into the liststeps list
                expr = plist.last 'replace the expression with the factored one
            End If
            oldExpr = oldExpr & expr & ","
            x += 1 'increment counter
        Next

        If holder.last <> "" Then
            'holder.last is updated in the previous for each loop
            cPolyTxt = New PolyStr(holder.last)
            'add the last lcm into the steps information
            holder.startPoly = "" 'clear
            holder.endPoly = "" 'clear
            ' The list is rebuilt from the factored items and run through findLCM again on a new
            ' PolyOper.
            holder.merge(New PolyOper(cPolyTxt.str, probInfo).findLCM)
        Else 'polynomials, no numeric denominators are handled here
            ' With no factoring step, the comma list becomes a sum and the doubled signs made by
            ' the join are merged. Each item becomes 1 over itself, so the LCD of the reciprocals
            ' is the LCM of the items. For 4 and 6 this is +1/4+1/6, which gives 12.
            Dim pp As New PolyStr(cPolyTxt.str.Replace(",", "+").Replace("+-", "-").Replace("++", "+"))
            For Each exprs In pp.getExprAll
                invList = invList & "+1/" & exprs.removeFrontOper
            Next
            'get the lcd
            cnvLCD = getLCD(New PolyStr(invList))
            holder.add(cnvLCD.last, "The LCM of #" & cPolyTxt.str & "# is #" & cnvLCD.last & "#.", 1, "", "", False, False, False)
        End If
        Return holder
    End Function
    Private Function getLCD(ByVal poly As PolyStr) As StepHolder
        ' gets the LCD for number list 
        Dim lcdHolder As TermStr
        Dim polyList As System.Collections.ArrayList
        Dim x As Integer
        Dim holdsteps As New StepHolder(Nothing)

        polyList = poly.getExprAll
        lcdHolder = New TermStr
        If polyList.Count > 1 Then
            lcdHolder = getLCDofTwo(CType(polyList(0).denominator, TermStr), CType(polyList(1).denominator, TermStr))
            For x = 2 To polyList.Count - 1
                lcdHolder = getLCDofTwo(lcdHolder, CType(polyList(x).denominator, TermStr))
            Next
            holdsteps.add(lcdHolder.str, "Find the least common denominator.", 3, "", "", False, False, False)
        End If
        Return holdsteps
    End Function
    Public Function getLCD() As StepHolder
        Return getLCD(cPolyTxt)
    End Function
    Private Function getLCDofTwo(ByVal term1 As TermStr, ByVal term2 As TermStr) As TermStr
        '' get the LCM from both the string numbers
        Dim varList1, varList2 As System.Collections.ArrayList
        Dim var1, var2 As String
        Dim tmp As String
        Dim hasFound As Boolean
        Dim sml, big As String
        Dim perr1, perr2 As PowStr
        Dim sml2, big2 As System.Collections.ArrayList
        Dim lcm As String
        Dim hash As Hashtable


        varList1 = New System.Collections.ArrayList
        varList2 = New System.Collections.ArrayList
        perr1 = New PowStr
        perr2 = New PowStr
        sml2 = New System.Collections.ArrayList
        big2 = New System.Collections.ArrayList
        hash = New Hashtable()
        varList1 = term1.varList
        varList2 = term2.varList

        For Each var1 In varList1
            perr1 = term1.getPower(CChar(var1), 1)
            perr2 = term2.getPower(CChar(var1), 1)
            sml = ""
            sml2 = perr2.insideParen.getExprAll 'reset with term2
            ' Enumerate a clone because matched parts are removed from sml2 inside the loop, and
            ' removing from an ArrayList while a For Each walks it throws an
            ' InvalidOperationException.
            big2 = CType(sml2.Clone, System.Collections.ArrayList)
            For Each expr1 As ExprStr In perr1.insideParen.getExprAll
                For Each expr2 As ExprStr In big2
                    If expr1.numerator.vars = expr2.numerator.vars Then
                        ' Keep the higher of two matching exponents. For 4x^2 and 6x^3 the
                        ' variable part is x^3, and the whole LCD is 12x^3.
                        If expr1.numerator.value.ToDouble > expr2.numerator.value.ToDouble Then
                            sml = sml & expr1.numerator.value.ToString & expr2.numerator.vars
                        Else
                            sml = sml & expr2.numerator.value.ToString & expr2.numerator.vars
                        End If
                        sml2.Remove(expr2)
                        hasFound = True
                    End If
                Next
                If Not hasFound Then
                    sml = sml & expr1.str
                End If
                hasFound = False
            Next

            ' These are term2 exponent parts that had no match in term1, so they are added to the
            ' exponent.
            For Each expr2 As ExprStr In sml2 'these values increase the exponent
                sml = sml & expr2.str
            Next
            'add the common weighted part
            If New PolyStr(sml).numberOfTerms > 1 Then
                sml = New PolyOper(sml, probInfo).simplify.last
            End If
            tmp = tmp & var1 & "^" & sml & "^"
            hash(var1) = True
        Next var1
        For Each var2 In varList2
            'add the variables found only in term2
            If CBool(Not hash(var2)) Then
                big = ""
                For Each tr2 As ExprStr In term2.getPower(CChar(var2), 1).insideParen.getExprAll
                    big = big & tr2.str
                Next tr2
                If big = "" Then
                    tmp = tmp & var2
                Else
                    tmp = tmp & var2 & "^" & big & "^"
                End If
            End If
        Next var2
        lcm = getLCDSimple(New PolyStr(term1.initStr.addplus & term2.initStr.addplus))
        ' A numeric LCM of 1 is dropped when there is a variable part.
        If New TermStr(lcm).isOne And Not tmp = "" Then
            Return New TermStr(tmp)
        Else
            Return New TermStr(lcm & tmp)
        End If
    End Function
    Private Function getLCDSimple(ByVal numberList As PolyStr) As String
        ' gets the LCM for number list 
        Dim big, LCM As Double
        Dim hasFound As Boolean
        Dim mainArray As New System.Collections.ArrayList
        Dim tmp As String
        Dim expr1 As ExprStr

        mainArray = numberList.getExprAll
        LCM = 1

        'get the largest number and the final possibility
        For Each expr1 In mainArray
            If expr1.numerator.value.ToDouble > big Then
                big = expr1.numerator.value.ToDouble
            End If
            LCM = LCM * expr1.numerator.value.ToDouble
        Next
        'start with each of the largest numbers from big to the final possibility, if a number doesn't divide evenly
        'go onto the next number, if every number divides evenly then you have your LCM
        For intVal As Long = CLng(big) To CLng(LCM) Step CLng(big)
            hasFound = True
            For Each expr1 In mainArray
                ' A quotient that differs from its rounded Long is not a whole number, so this
                ' candidate is not a common multiple.
                If CLng(intVal / expr1.numerator.value.ToDouble) <> intVal / expr1.numerator.value.ToDouble Then
                    hasFound = False
                End If
            Next
            If hasFound Then
                tmp = intVal.ToString
                Exit For
            End If
        Next
        Return tmp
    End Function
End Class
