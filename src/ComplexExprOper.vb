' Simplifies, factors, rewrites exponents and evaluates limits for an expression that may be a
' fraction containing roots or imaginary parts, step by step. The current expression lives in
' cExprTxt, and most methods rebuild it from the StepHolder's last step after each merge, so calls
' run in sequence on the latest form rather than on the constructor input. Work on the numerator
' or denominator alone is done by ComplexFactorOper, PolyOper, ExprOper or TrigExprOper and
' spliced back into the whole expression through the holder's startPoly and endPoly text. Flags
' fixed at construction suppress or force individual steps, and a few methods set a flag before
' delegating to simplify or divideOutExpr.
Partial Public Class ComplexExprOper
    Inherits ComplexRootPolyOper
    Implements IOperations
    ''' <summary>
    ''' The expression being worked on. It is replaced whenever a step produces a non-empty last
    ''' result, so its value depends on which methods have already run.
    ''' </summary>
    Dim cExprTxt As ComplexExprStr
    Dim _useFactoredForm As Boolean
    ''' <summary>
    ''' Switches from the constructor: _noMultiply blocks checkMultiplyOut, _divideIt makes factor
    ''' skip factorNumDen and is forced on for a moment inside evaluateExprLimit, and _noReduce is
    ''' the only flag passed on to ExprOper in simplify.
    ''' </summary>
    Dim _noMultiply, _divideIt, _noReduce, _forceToSingle As Boolean
    Dim _dontFactor, _noReorder, _noExpand, _noDoubleTriple As Boolean
    ''' <summary>
    ''' _noBreakUpExpand is not a constructor argument; simplifyForLimit sets it to True before
    ''' calling simplify and nothing here sets it back.
    ''' </summary>
    Dim _noMinimize, _noBreakUpExpand As Boolean
    ''' <summary>
    ''' _convertToRadical is set to True by convertToRadical and is not reset afterward, so later
    ''' calls on the same instance still see it.
    ''' </summary>
    Dim _convertToRadical, _noCheckMultiplyOut As Boolean
    Dim _forceDiffOfSquares, _multiplyIt As Boolean
    ''' <summary>
    ''' Parses inStr once into cExprTxt and copies the switches. probInfo is passed to every helper
    ''' operator this class creates. Flags without a parameter here (_useFactoredForm,
    ''' _convertToRadical, _noBreakUpExpand, _forceDiffOfSquares) start as False.
    ''' </summary>
    Public Sub New(ByVal inStr As String, ByVal pInfo As ProblemInfo, Optional ByVal noMultiply As Boolean = False, Optional ByVal divideIt As Boolean = False, Optional ByVal forceToSingle As Boolean = False, Optional ByVal noReduce As Boolean = False, Optional ByVal dontFactor As Boolean = False, Optional ByVal noReorder As Boolean = False, Optional ByVal noExpand As Boolean = False, Optional ByVal noDoubleTriple As Boolean = False, Optional ByVal noMinimize As Boolean = False, Optional ByVal noCheckMultiplyOut As Boolean = False, Optional ByVal multiplyIt As Boolean = False)
        cExprTxt = New ComplexExprStr(inStr)
        _noMultiply = noMultiply
        _divideIt = divideIt
        _forceToSingle = forceToSingle
        _noReduce = noReduce
        _dontFactor = dontFactor
        _noReorder = noReorder
        _noExpand = noExpand
        _noDoubleTriple = noDoubleTriple
        probInfo = pInfo
        _noMinimize = noMinimize
        _noCheckMultiplyOut = noCheckMultiplyOut
        _multiplyIt = multiplyIt
    End Sub

    Public Property useFactoredForm() As Boolean
        Get
            Return _useFactoredForm
        End Get
        Set(ByVal Value As Boolean)
            _useFactoredForm = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns an empty holder at once when _dontFactor is set. Otherwise a negative denominator is
    ''' parenthesised first, then fractions go through simplifyExpr and other expressions are
    ''' factored by ComplexFactorOper. A real expression is then offered to divideOutExpr, and if
    ''' that records a step the method stops there. Otherwise factorNumDen runs, unless _divideIt is
    ''' set.
    ''' </summary>
    Public Function factor() As StepHolder
        Dim retHold As New StepHolder(Nothing)
        If _dontFactor Then Return retHold
        retHold.merge(Me.addParenToNegDenom)
        If cExprTxt.isFraction() Then
            retHold.merge(Me.simplifyExpr)
        Else
            retHold.merge(New ComplexFactorOper(cExprTxt.str, probInfo, cExprTxt.isFraction, False).factor)
            ' An empty last means no factoring step was recorded, so cExprTxt keeps its current
            ' value.
            If retHold.last <> "" Then cExprTxt = New ComplexExprStr(retHold.last)
        End If
        If retHold.problemComplete Then Return retHold
        ' Dividing out is tried only when the expression has no imaginary part.
        If Not cExprTxt.hasImag Then
            Dim divOut As StepHolder = Me.divideOutExpr
            If divOut.last <> "" Then
                retHold.merge(divOut)
                Return retHold
            End If
        End If
        If Not _divideIt Then
            retHold.merge(Me.factorNumDen)
        End If
        Return retHold
    End Function
    ''' <summary>
    ''' Runs zero-numerator, percent, negative-denominator and root-combining checks first, then
    ''' goes down a root branch or a general branch. The remaining expression then has
    ''' subexpressions swapped for names by StepReplacer, is simplified, and has those names put
    ''' back into the recorded steps on every return path after the swap. Finally a leading -1 is
    ''' pulled out, roots are combined again, root powers are cleaned, and the last step is given
    ''' detail level 1.
    ''' </summary>
    Public Function simplify() As StepHolder Implements IOperations.simplify
        Dim retHold As New StepHolder(Nothing)
        Dim moreOper As Boolean
        Dim stepRep As New StepReplacer
        retHold.merge(Me.checkZeroNumerator())
        retHold.merge(Me.checkForPercent)
        retHold.merge(Me.addParenToNegDenom)
        retHold.merge(Me.combineMultipleSimilarRoots)
        ' For root expressions, a numerator and denominator radical with the same index are merged
        ' before factoring and multiplying out the numerator.
        If cExprTxt.hasRootFactor Then
            retHold.merge(Me.checkRootCombine)
            retHold.merge(Me.factor)
            retHold.merge(Me.multiplyOutNumer)
            retHold.merge(Me.combineMultipleSimilarRoots)
            ' A result with more than one term is returned as it stands, without the substitution
            ' stages below.
            If New PolyStr(cExprTxt.str).numberOfTerms > 1 Then
                Return retHold
            End If
        Else
            ' checkZeroNumerator runs before and after simplifyExpr, so a numerator that only
            ' becomes zero during simplification is also caught.
            retHold.merge(Me.checkZeroNumerator())
            retHold.merge(Me.simplifyExpr())
            retHold.merge(Me.checkZeroNumerator())
            retHold.merge(Me.removeNegOneInFront())
        End If
        If retHold.problemComplete Then
            Return retHold
        End If
        ' Kept so cExprTxt can be restored at the end if no step was recorded.
        Dim origExpr As String = cExprTxt.str
        ' replaceOutExpr returns the expression with parts replaced by names listed in
        ' stepRep.used; stepRep(name) gives back the value for each name.
        Dim replacedExpr As String = stepRep.replaceOutExpr(cExprTxt)
        cExprTxt = New ComplexExprStr(replacedExpr)
        Dim curUsed As String
        ' For a sum of several terms, only the names are put back into the recorded steps and the
        ' method returns.
        If New PolyStr(cExprTxt.str).numberOfTerms > 1 Then
            For Each curUsedVar As Object In stepRep.used
                curUsed = CStr(curUsedVar)
                retHold.replaceVarWithValue(curUsed, stepRep(curUsed), "")
            Next
            If retHold.last <> "" Then cExprTxt = New ComplexExprStr(retHold.last)
            Return retHold
        Else
            ' A real expression is handed to ExprOper, with _noReduce as the only switch taken
            ' from this instance.
            If Not cExprTxt.isComplex Then
                retHold.merge(New ExprOper(cExprTxt.str, probInfo, False, False, False, False, False, _noReduce, False, False, False, False, False, False, False, False).simplify)
            Else
                If Not moreOper Then
                    ' Fractions and root expressions are factored first; if that leaves several
                    ' terms or finishes the problem, names are restored and the method returns
                    ' early.
                    If cExprTxt.isFraction Or cExprTxt.hasRootFactor Then
                        retHold.merge(Me.factor)
                    End If
                    If New PolyStr(cExprTxt.str).numberOfTerms > 1 Or retHold.problemComplete Then
                        For Each curUsedVar As Object In stepRep.used
                            curUsed = CStr(curUsedVar)
                            retHold.replaceVarWithValue(curUsed, stepRep(curUsed), "")
                        Next
                        Return retHold
                    End If
                    retHold.merge(Me.simplifyExpr)
                End If
            End If
            For Each curUsedVar As Object In stepRep.used
                curUsed = CStr(curUsedVar)
                retHold.replaceVarWithValue(curUsed, stepRep(curUsed), "")
            Next
            If retHold.last <> "" Then cExprTxt = New ComplexExprStr(retHold.last)
            ' A division by zero stops the method here, after the substituted names have already
            ' been put back.
            If retHold.divideByZero Then
                Return retHold
            End If
            ' After names are restored the expression may no longer be complex, so ExprOper gets a
            ' second pass.
            If Not cExprTxt.isComplex Then
                retHold.merge(New ExprOper(cExprTxt.str, probInfo, False, False, False, False, False, _noReduce, False, False, False, False, False, False, False, False).simplify)
            End If
            ' With no recorded step the expression reverts to the form it had just before
            ' substitution, not to the substituted one.
            If retHold.last = "" Then
                cExprTxt = New ComplexExprStr(origExpr)
            Else
                cExprTxt = New ComplexExprStr(retHold.last)
            End If
            If retHold.problemComplete Then
                Return retHold
            End If
            retHold.merge(Me.pullOutNegOne())

            retHold.merge(Me.combineMultipleSimilarRoots)
            retHold.merge(Me.cleanAnyRootPowers)
            retHold.changeDetailLevelLastStep(1, False)
            Return retHold
        End If
    End Function
    ''' <summary>
    ''' Moves every numerator factor with a non-negative power across the fraction bar with its
    ''' exponent negated, written as base^-p^ with the exponent between ^ marks. Factors whose power
    ''' is already negative stay on the numerator side unchanged. The result is rebuilt as numerator
    ''' side, slash, original denominator, moved factors.
    ''' </summary>
    Public Function toNegExp() As StepHolder
        Dim retHold As New StepHolder(Nothing)
        Dim moved As Boolean
        Dim denomIns, numerIns, nextStr, totalStr As String
        For Each curFact As FactorStr In cExprTxt.numerator.getFactors
            If Not curFact.power.isNegative Then
                ' A single-term fraction factor is split. For (a/b)^2 the "(b)^-2^" part goes
                ' before the slash and "(a)^-2^" after the denominator, because (a/b)^2 equals
                ' b^-2 over a^-2. A numerator of one is dropped because its power adds nothing.
                If curFact.insideParen.numberOfTerms = 1 And curFact.insideParen.hasFraction Then
                    nextStr = curFact.insideParen.getExpr(0).denominator.str
                    If nextStr.StartsWith("(") And nextStr.EndsWith(")") Then
                        denomIns = denomIns & nextStr & "^-" & curFact.power.initStr.replaceFrontPlus & "^"
                    Else
                        denomIns = denomIns & "(" & nextStr & ")^-" & curFact.power.initStr.replaceFrontPlus & "^"
                    End If
                    If Not curFact.insideParen.getExpr(0).numerator.isOne Then
                        nextStr = curFact.insideParen.getExpr(0).numerator.str
                        If nextStr.StartsWith("(") And nextStr.EndsWith(")") Then
                            numerIns = numerIns & nextStr & "^-" & curFact.power.initStr.replaceFrontPlus & "^"
                        Else
                            numerIns = numerIns & "(" & nextStr & ")^-" & curFact.power.initStr.replaceFrontPlus & "^"
                        End If
                    End If
                Else
                    numerIns = numerIns & curFact.factorStr & "^-" & curFact.power.initStr.replaceFrontPlus & "^"
                End If
                moved = True
            Else
                denomIns = denomIns & curFact.str
            End If
        Next
        If moved Then
            totalStr = denomIns
            ' The slash and denominator are written only when the expression is already a fraction
            ' or something was moved into the denominator.
            If cExprTxt.isFraction Or numerIns <> "" Then
                totalStr = totalStr & "/" & cExprTxt.denominator.str & numerIns
            End If
            retHold.add(totalStr, "Convert all the positive exponents to negative exponents by flipping the sign of the exponent and moving them from the numerator to the denominator.", 2, "", "", False, False, False)
        End If
        ' The first pass decides the result whenever it moved at least one factor.
        If moved Then Return retHold
        moved = False
        Dim denomStr As String
        ' This second pass mirrors the first with the two accumulators swapped. It is reached only
        ' when no numerator factor had a non-negative power.
        For Each curFact As FactorStr In cExprTxt.numerator.getFactors
            If Not curFact.power.isNegative Then
                If curFact.insideParen.numberOfTerms = 1 And curFact.insideParen.hasFraction Then
                    denomStr = curFact.insideParen.getExpr(0).denominator.str
                    If denomStr.StartsWith("(") And denomStr.EndsWith(")") Then
                        numerIns = numerIns & denomStr & "^-" & curFact.power.initStr.replaceFrontPlus & "^"
                    Else
                        numerIns = numerIns & "(" & denomStr & ")^-" & curFact.power.initStr.replaceFrontPlus & "^"
                    End If
                    If Not curFact.insideParen.getExpr(0).numerator.isOne Then
                        denomStr = curFact.insideParen.getExpr(0).numerator.str
                        If denomStr.StartsWith("(") And denomStr.EndsWith(")") Then
                            denomIns = denomIns & denomStr & "^-" & curFact.power.initStr.replaceFrontPlus & "^"
                        Else
                            denomIns = denomIns & "(" & denomStr & ")^-" & curFact.power.initStr.replaceFrontPlus & "^"
                        End If
                    End If
                Else
                    denomIns = denomIns & curFact.factorStr & "^-" & curFact.power.initStr.replaceFrontPlus & "^"
                End If
                moved = True
            Else
                numerIns = numerIns & curFact.str
            End If
        Next
        If moved Then
            totalStr = denomIns
            If cExprTxt.isFraction Or numerIns <> "" Then
                totalStr = totalStr & "/" & cExprTxt.denominator.str & numerIns
            End If
            retHold.add(totalStr, "Convert all the positive exponents to negative exponents by flipping the sign of the exponent and moving them from the numerator to the denominator.", 2, "", "", False, False, False)
        End If
        Return retHold
    End Function

    ''' <summary>
    ''' Simplifies with _noBreakUpExpand set, passes a multi-term result to
    ''' PolyOper.simplifyForLimit, then regroups factors so those containing var come first. The
    ''' regrouped form is withVar/denomPowered times withoutVar/newOutDenom. Each front term and
    ''' factor of the numerator, and of the denominator when there is one, is sorted by whether it
    ''' contains var.
    ''' </summary>
    Public Function simplifyForLimit(ByVal var As String) As StepHolder Implements IOperations.simplifyForLimit
        Dim retHold As New StepHolder(Nothing)
        _noBreakUpExpand = True
        retHold.merge(Me.simplify)
        If New PolyStr(retHold.last).numberOfTerms > 1 Then
            retHold.merge(New PolyOper(retHold.last, probInfo).simplifyForLimit(var))
            If retHold.last <> "" Then cExprTxt = New ComplexExprStr(retHold.last)
        End If
        Dim newNumer As String = ""
        Dim newOutDenom As String
        Dim denomPowered As String = ""
        Dim withVar As String
        Dim withoutVar As String
        If cExprTxt.numerator.frontTerm.hasVariable(var) Then
            withVar = cExprTxt.numerator.frontTerm.str
        Else
            withoutVar = cExprTxt.numerator.frontTerm.str
        End If
        For Each curFact As FactorStr In cExprTxt.numerator.getFactors
            If curFact.hasVariable(var) Then
                withVar = withVar & curFact.str
            Else
                withoutVar = withoutVar & curFact.str
            End If
        Next
        If cExprTxt.isFraction Then
            If cExprTxt.denominator.frontTerm.hasVariable(var) Then
                denomPowered = cExprTxt.denominator.frontTerm.str
            Else
                newOutDenom = cExprTxt.denominator.frontTerm.str
            End If
            For Each curFact As FactorStr In cExprTxt.denominator.getFactors
                If curFact.hasVariable(var) Then
                    denomPowered = denomPowered & curFact.str
                Else
                    newOutDenom = newOutDenom & curFact.str
                End If
            Next
        End If
        If withVar <> "" Then
            newNumer = withVar & "/" & denomPowered
            newNumer = newNumer.TrimEnd("/"c)
            newNumer = newNumer & "*" & withoutVar & "/" & newOutDenom
            newNumer = newNumer.TrimEnd("/"c)
            newNumer = newNumer.TrimEnd("*"c)
            newNumer = newNumer.Replace("*/", "*1/")
            newNumer = newNumer.Replace("*+", "*")
            newNumer = newNumer.TrimEnd("*"c)
            retHold.add(newNumer, "Test3", 2, "", "", False, False, False)
        End If
        ' A further single simplification pass runs only when a "*" join survived the trimming.
        If newNumer.IndexOf("*") > 0 Then
            retHold.merge(New ComplexPolyOper(newNumer, probInfo, False, False, False, False, False, False, False, False, False, False, False).simplifyExpressionsOnce(False, False, False, ""))
        End If
        ' If nothing changed overall, an empty holder is returned so callers see no step.
        If retHold.last = cExprTxt.str Then retHold = New StepHolder(Nothing)
        Return retHold
    End Function
    ''' <summary>
    ''' Cleans extra parentheses in the numerator, then in the denominator. While the numerator is
    ''' processed, endPoly appends "/denominator" so each recorded step shows the whole fraction.
    ''' For the denominator, startPoly carries the already-cleaned numerator.
    ''' </summary>
    Public Function removeExtraParen() As StepHolder
        Dim retHold As New StepHolder(Nothing)
        If cExprTxt.isFraction Then
            retHold.endPoly = "/" & cExprTxt.denominator.str
        End If
        retHold.merge(New ComplexFactorOper(cExprTxt.numerator.str, probInfo, cExprTxt.isFraction, False).removeExtraParen)
        If Not retHold.last = "" Then cExprTxt = New ComplexExprStr(retHold.last)
        retHold.startPoly = cExprTxt.numerator.str & "/"
        retHold.endPoly = ""
        retHold.merge(New ComplexFactorOper(cExprTxt.denominator.str, probInfo, True, False).removeExtraParen)
        If Not retHold.last = "" Then cExprTxt = New ComplexExprStr(retHold.last)
        Return retHold
    End Function
    ''' <summary>
    ''' Sets _convertToRadical and then runs the full simplify. The flag stays set on this instance.
    ''' </summary>
    Public Function convertToRadical() As StepHolder
        Dim retHold As New StepHolder(Nothing)
        _convertToRadical = True
        retHold.merge(Me.simplify)
        Return retHold
    End Function
    ''' <summary>
    ''' Applies only when both numerator and denominator have exactly one factor and each contains a
    ''' root factor. The first numerator radical with the same index as a denominator radical is
    ''' merged into one radical of the quotient, written "~;index;(a/b)~". When the radicands are
    ''' equal, the pair cancels to "(+1)" instead. Non-one front terms and remaining denominator
    ''' factors are kept around it through startPoly and endPoly. The merged part is simplified by
    ''' PolyOper, and the method returns after that first match.
    ''' </summary>
    Public Function checkRootCombine() As StepHolder
        Dim retHold As New StepHolder(Nothing)
        Dim rootFact2 As RootExprStr
        Dim rootFact1 As RootExprStr
        Dim combineRootStr As String
        Dim oper As String
        If cExprTxt.numerator.hasRootFactor And cExprTxt.denominator.hasRootFactor And cExprTxt.denominator.factorCount = 1 And cExprTxt.numerator.factorCount = 1 Then
            For Each numerFact1 As FactorStr In cExprTxt.numerator.getFactors
                If numerFact1.isRootFactor Then
                    Dim denoms As String = ""
                    For Each denomFact1 As FactorStr In cExprTxt.denominator.getFactors
                        If denomFact1.isRootFactor Then
                            rootFact2 = New RootExprStr(numerFact1.str)
                            rootFact1 = New RootExprStr(denomFact1.str)
                            If rootFact2.index = rootFact1.index Then
                                retHold.startPoly = "~;" & rootFact2.index & ";("
                                combineRootStr = rootFact2.insideRootStr & "/" & rootFact1.insideRootStr
                                retHold.endPoly = ")~"
                                oper = "Combine the radical expressions in the numerator and denominator into a single expression."
                                If rootFact2.insideRootStr = rootFact1.insideRootStr Then
                                    retHold.startPoly = ""
                                    retHold.endPoly = ""
                                    combineRootStr = "(+1)"
                                    oper = "Reduce the expression by removing the #" & numerFact1.str & "# in the numerator and denominator."
                                End If
                                If Not cExprTxt.numerator.frontTerm.isOne Then
                                    retHold.startPoly = cExprTxt.numerator.frontTerm.str & retHold.startPoly
                                End If
                                If Not cExprTxt.denominator.frontTerm.isOne Then
                                    retHold.endPoly = retHold.endPoly & "/" & cExprTxt.denominator.frontTerm.str & denoms & cExprTxt.denominator.getRemainingFactors(denomFact1)
                                End If
                                retHold.add(combineRootStr, oper, 2, "", "", False, False, False)
                                retHold.merge(New PolyOper(combineRootStr, probInfo).simplify)
                                If retHold.last <> "" Then cExprTxt = New ComplexExprStr(retHold.last)
                                Return retHold
                            End If
                        Else
                            ' Non-root denominator factors met before a matching radical are
                            ' gathered so they can be written back into endPoly.
                            denoms = denoms & denomFact1.str
                        End If
                    Next
                End If
            Next
        End If
        Return retHold
    End Function
    ''' <summary>
    ''' With numerator "x" and denominator "-2" the step is x, the division symbol, then "(-2)". The
    ''' expression is replaced so later steps see the grouped divisor.
    ''' </summary>
    Public Function addParenToNegDenom() As StepHolder
        Dim retHold As New StepHolder(Nothing)
        If cExprTxt.denominator.frontTerm.isNegative Then
            Dim negFracStr As String = cExprTxt.numerator.str & cExprTxt.divSymbol & "(" & cExprTxt.denominator.str & ")"
            Dim oper As String = "Since the divisor is negative, group it with parentheses."
            retHold.add(negFracStr, oper, 2, "", "", False, False, False)
            cExprTxt = New ComplexExprStr(negFracStr)
        End If
        Return retHold
    End Function
    ''' <summary>
    ''' For a negative fraction, finds the first non-root or special numerator factor that has power
    ''' one and whose inner expression starts negative. It multiplies that factor's inside by -1
    ''' through PolyOper and writes a "+" in front, so the sign moves into the factor. fact collects
    ''' the factors passed over, so they stay in place in startPoly. If no numerator factor
    ''' qualifies, the denominator is searched the same way.
    ''' </summary>
    Public Function removeNegOneInFront() As StepHolder
        Dim retHold As New StepHolder(Nothing)
        If cExprTxt.isNegative And cExprTxt.isFraction Then
            Dim fact As String
            For Each numerFact1 As FactorStr In cExprTxt.numerator.getFactors
                If Not numerFact1.isRootFactor Or numerFact1.isSpecialFactor Then
                    If numerFact1.insideParen.getExpr(0).isNegative And Not numerFact1.power.isNotOne Then
                        retHold.startPoly = "+" & cExprTxt.numerator.frontTerm.removeFrontOper & fact & "("
                        retHold.endPoly = ")" & cExprTxt.numerator.getRemainingFactors(numerFact1) & "/" & cExprTxt.denominator.str
                        retHold.merge(New PolyOper("-1(" & numerFact1.insideParen.str & ")", probInfo).simplify)
                        cExprTxt = New ComplexExprStr(retHold.last)
                        Return retHold
                    Else
                        fact = fact & numerFact1.str
                    End If
                Else
                    fact = fact & numerFact1.str
                End If
            Next
            ' fact is cleared so the denominator search collects only denominator factors.
            fact = ""
            For Each denomFact1 As FactorStr In cExprTxt.denominator.getFactors
                If Not denomFact1.isRootFactor Or denomFact1.isSpecialFactor Then
                    If denomFact1.insideParen.getExpr(0).isNegative And Not denomFact1.power.isNotOne Then
                        retHold.startPoly = "+" & cExprTxt.numerator.removeFrontOper & "/" & cExprTxt.denominator.frontTerm.str & fact & "("
                        retHold.endPoly = ")" & cExprTxt.denominator.getRemainingFactors(denomFact1)
                        retHold.merge(New PolyOper("-1(" & denomFact1.insideParen.str & ")", probInfo).simplify)
                        cExprTxt = New ComplexExprStr(retHold.last)
                        Return retHold
                    Else
                        fact = fact & denomFact1.str
                    End If
                Else
                    fact = fact & denomFact1.str
                End If
            Next
        End If
        Return retHold
    End Function
    ''' <summary>
    ''' Does nothing for non-fractions or when _noMultiply is set. Otherwise it tries to multiply
    ''' out the numerator inside "+(...)/denominator", then the denominator inside
    ''' "numerator/(...)", refreshing cExprTxt between the two so the second wrap uses the updated
    ''' numerator.
    ''' </summary>
    Public Function checkMultiplyOut() As StepHolder
        Dim retHold As New StepHolder(Nothing)
        If cExprTxt.isFraction And Not _noMultiply Then
            retHold.startPoly = "+("
            retHold.endPoly = ")/" & cExprTxt.denominator.str
            retHold.merge(checkMultiplyOutOnce(cExprTxt.numerator, cExprTxt.denominator))
            If retHold.last <> "" Then cExprTxt = New ComplexExprStr(retHold.last)
            retHold.endPoly = ")"
            retHold.startPoly = cExprTxt.numerator.str & "/("
            retHold.merge(checkMultiplyOutOnce(cExprTxt.denominator, cExprTxt.numerator))
            If retHold.last <> "" Then cExprTxt = New ComplexExprStr(retHold.last)
        End If
        Return retHold
    End Function
    ''' <summary>
    ''' Applies only to a part with more than one factor. The product is formed with PolyOper, then
    ''' a trial fraction of that product over the other part, without its leading sign, is
    ''' simplified with extra PolyOper switches. The multiplied form is kept only if the trial
    ''' result's first numerator factor has exactly two terms inside its parentheses.
    ''' </summary>
    Public Function checkMultiplyOutOnce(ByVal cfact As ComplexFactorStr, ByVal otherFact As ComplexFactorStr) As StepHolder
        Dim retHold As New StepHolder(Nothing)
        If cfact.factorCount > 1 Then
            Dim numFac As Integer
            Dim firstOper As StepHolder = New PolyOper(cfact.str, probInfo).simplify
            Dim origExpr As String = "(" & firstOper.last & ")/(" & otherFact.removeFrontOper & ")"
            Dim testComplex As StepHolder = New PolyOper(origExpr, probInfo, False, False, False, False, False, False, True, False, True, False, False, False, False).simplify
            Dim newComplex As New ComplexExprStr(testComplex.last)
            numFac = newComplex.numerator.getFactor(0).insideParen.numberOfTerms
            If cfact.factorCount > 1 Then
                If numFac = 2 Then retHold.merge(firstOper)
            Else
                If newComplex.denominator.str <> otherFact.removeFrontOper Then
                    retHold.merge(firstOper)
                End If
            End If
        End If
        Return retHold
    End Function
    ''' <summary>
    ''' For a fraction, substitutes the limit and checks for an indeterminate form. If it is
    ''' indeterminate, the original expression is restored and either the numerator is rationalised,
    ''' when it has a root whose first factor has two terms, or polynomial division is tried when
    ''' numerator(var) exceeds denominator(var) and var is not in an exponent. A non-fraction goes
    ''' straight to evaluateExprLimit.
    ''' </summary>
    Public Function evaluateLimit(ByVal lim As String, ByVal var As String) As StepHolder
        Dim retHold As New StepHolder(Nothing)
        Dim origStr As ComplexExprStr = cExprTxt
        If cExprTxt.isFraction Then
            retHold.merge(Me.evaluateExprLimit(lim, var))
            If Not retHold.indeterminateForm Then retHold.merge(Me.checkIndeterminate)
            If retHold.indeterminateForm Then
                ' Substitution replaced cExprTxt, so the original is reloaded before another
                ' method is tried.
                cExprTxt = New ComplexExprStr(origStr.str)
                If cExprTxt.numerator.hasRootFactor Then
                    If cExprTxt.numerator.getFactor(0).insideParen.numberOfTerms = 2 Then
                        retHold.merge(Me.rationalizeNumerator(lim, var, False))
                    End If
                ElseIf Not cExprTxt.hasSpecial Then
                    If cExprTxt.numerator(var) > cExprTxt.denominator(var) And Not cExprTxt.hasVarInExp(var) Then
                        retHold.merge(Me.polyDiv)
                        ' If polyDiv records no step, the expression is multiplied out and divided
                        ' by its highest-order term instead.
                        If retHold.last <> "" Then
                            cExprTxt = New ComplexExprStr(retHold.last)
                            retHold.merge(New PolyOper(cExprTxt.str, probInfo).evaluateLimit(lim, var))
                        Else
                            retHold.merge(Me.multiplyOutExpr(False, False))
                            retHold.merge(Me.divideByHighestOrder(lim, var))
                            cExprTxt = New ComplexExprStr(retHold.last)
                            retHold.merge(Me.checkIndeterminate)
                        End If
                    End If
                End If
            Else
                ' Once var is gone, the constant result is simplified. A real result with a zero
                ' denominator becomes INFINITY, keeping the expression's sign operator.
                If Not cExprTxt.hasVariable(var) Then
                    retHold.merge(Me.simplifyExpr())
                    retHold.merge(Me.checkIndeterminate)
                    If Not retHold.indeterminateForm Then
                        If Not cExprTxt.isComplex And New ExprStr(cExprTxt.str).denominator.isZero Then
                            retHold.add(cExprTxt.oper & "INFINITY", "As the denominator approaches #0#, the expression approaches #INFINITY#.", 2, "", "", False, False, False)
                            cExprTxt = New ComplexExprStr(retHold.last)
                        Else
                            retHold.merge(New PolyOper(cExprTxt.str, probInfo).simplify)
                        End If
                    End If
                Else
                    ' If var is still present and the original contains trig functions, the
                    ' original is evaluated by TrigExprOper.
                    If origStr.hasTrig Then
                        Dim trigOp As New TrigExprOper(origStr.str, probInfo, False, False, False, False)
                        retHold.merge(trigOp.evaluateLimit(lim, var))
                    End If
                End If
            End If
        Else
            retHold.merge(Me.evaluateExprLimit(lim, var))
        End If
        Return retHold
    End Function
    ''' <summary>
    ''' Tries checkForAlternatingSeries first and goes on only if that records nothing. For a
    ''' fraction, the numerator limit is found inside "+(...)/denominator". A divide-by-zero there
    ''' is reported as an indeterminate form with the original expression restored. Otherwise the
    ''' denominator limit is found inside "numerator/..." and checked for an indeterminate form.
    ''' </summary>
    Private Function evaluateExprLimit(ByVal lim As String, ByVal var As String) As StepHolder
        Dim retHold As New StepHolder(Nothing)
        retHold.merge(checkForAlternatingSeries(lim, var))
        If retHold.last = "" Then
            Dim cfExpr2 As New ComplexExprStr(cExprTxt.str)
            If cExprTxt.isFraction Then
                retHold.startPoly = "+("
                retHold.endPoly = ")/" & cExprTxt.denominator.str
                retHold.merge(New ComplexFactorOper(cExprTxt.numerator.str, probInfo, cExprTxt.isFraction, False).evaluateLimit(lim, var))
                If Not retHold.last = "" Then cExprTxt = New ComplexExprStr(retHold.last)
                If retHold.divideByZero Then
                    retHold.indeterminateForm = True
                    cExprTxt = New ComplexExprStr(cfExpr2.str)
                    Return retHold
                End If
                retHold.startPoly = cExprTxt.numerator.str & "/"
                retHold.endPoly = ""
                retHold.merge(New ComplexFactorOper(cExprTxt.denominator.str, probInfo, cExprTxt.isFraction, False).evaluateLimit(lim, var))
                cExprTxt = New ComplexExprStr(retHold.last)
                retHold.merge(Me.checkIndeterminate)
                If retHold.indeterminateForm Then
                    ' retHold1 keeps the substitution steps as a backup. Outside precalculus they
                    ' are dropped from the new holder, but they come back if the later attempts
                    ' record nothing.
                    Dim retHold1 As StepHolder = retHold
                    If Not probInfo.pName.isPreCalculus Then
                        retHold = New StepHolder(Nothing)
                    End If
                    cExprTxt = New ComplexExprStr(cfExpr2.str)
                    If cExprTxt.numerator.hasRoot Then
                        retHold.merge(Me.rationalizeNumerator(lim, var, False))
                    Else
                        ' divideOutExpr runs with _divideIt forced on, and the caller's value is
                        ' restored right after.
                        Dim divOneOut As Boolean = _divideIt
                        _divideIt = True
                        Dim oneOut As StepHolder = Me.divideOutExpr
                        retHold.merge(oneOut)
                        _divideIt = divOneOut
                        ' The quotient is evaluated only if dividing out actually changed the
                        ' expression, compared after removing any leading plus. The ^+^ and ^-^
                        ' marks are removed from lim before PolyOper.evaluateLimit is called.
                        If oneOut.last <> "" And cfExpr2.initStr.replaceFrontPlus <> (New ComplexExprStr(oneOut.last).initStr.replaceFrontPlus) Then
                            retHold.merge(New PolyOper(retHold.last, probInfo).evaluateLimit(lim.Replace("^+^", "").Replace("^-^", ""), var))
                            retHold.indeterminateForm = False
                            retHold.merge(checkIndeterminate())
                        End If
                        If Not cExprTxt.hasTrig And Not cExprTxt.hasRoot Then
                            ' If numerator(var) exceeds denominator(var) and var is not in an
                            ' exponent, polynomial division is tried. When it gives nothing new,
                            ' the expression is multiplied out and divided by its highest-order
                            ' term.
                            If cExprTxt.numerator(var) > cExprTxt.denominator(var) And Not cExprTxt.hasVarInExp(var) Then
                                retHold.startPoly = ""
                                retHold.endPoly = ""
                                Dim retHold2 As StepHolder = Me.polyDiv
                                retHold.merge(Me.polyDiv)
                                If retHold.last <> "" And cExprTxt.str <> retHold.last Then
                                    cExprTxt = New ComplexExprStr(retHold.last)
                                    retHold.merge(New PolyOper(cExprTxt.str, probInfo).evaluateLimit(lim, var))
                                Else
                                    retHold.merge(Me.multiplyOutExpr(False, False))
                                    retHold.merge(Me.divideByHighestOrder(lim, var))
                                    cExprTxt = New ComplexExprStr(retHold.last)
                                    retHold.merge(Me.checkIndeterminate)
                                End If
                            End If
                            ' Fallback when the form is still indeterminate or no step came out:
                            ' the flag is cleared, then multiplying out and dividing by the
                            ' highest-order term is tried again.
                            If retHold.indeterminateForm Or retHold.last = "" Then
                                retHold.indeterminateForm = False
                                retHold.startPoly = ""
                                retHold.merge(Me.multiplyOutExpr(False, False))
                                retHold.merge(Me.divideByHighestOrder(lim, var))
                                cExprTxt = New ComplexExprStr(retHold.last)
                                retHold.merge(Me.checkIndeterminate)
                            End If
                        End If
                    End If
                    If retHold.last = "" Then retHold = retHold1
                End If
            Else
                ' A non-fraction has only its numerator part evaluated by ComplexFactorOper.
                retHold.merge(New ComplexFactorOper(cExprTxt.numerator.str, probInfo, cExprTxt.isFraction, False).evaluateLimit(lim, var))
            End If
        End If
        If retHold.last <> "" Then cExprTxt = New ComplexExprStr(retHold.last)
        Return retHold
    End Function
End Class
