' Simplifies a polynomial string one stage at a time and records every change as a step, so the
' working can be shown. The caller builds the object with its option flags and calls simplify,
' which runs combineExpr, combineEqualBases and simplifyEachTerm, then hands the rest to
' simplifyPolyOper. The shared state is cPolyTxt, the current polynomial. Each stage reads it,
' merges its steps into a StepHolder and writes the last step back, so the next stage starts from
' the newest text. The arranging and fraction helpers use the same contract: the step results,
' with startPoly and endPoly set, are shown inside the full polynomial.
Imports algebra2Solved06.PolyOper
Imports System.Math

Partial Public Class SimplePolyOper
    Implements IOperations

    ''' <summary>
    ''' Working polynomial shared by every method; it is replaced by the newest step text after each
    ''' stage changes it.
    ''' </summary>
    Private cPolyTxt As PolyStr
    Private noTerms As Boolean
    Private TagInsert As New TagStr
    ''' <summary>
    ''' Opening bracket text for factors; an unset value gives "(" because Nothing compares equal to
    ''' "" in VB.
    ''' </summary>
    Property factorOpenParenType() As String
        Get
            If _factorOpenParenType = "" Then Return "(" Else Return _factorOpenParenType
        End Get
        Set(ByVal Value As String)
            _factorOpenParenType = Value
        End Set
    End Property
    ''' <summary>
    ''' Closing bracket text for factors; it falls back to ")" in the same way as the opening one.
    ''' </summary>
    Property factorCloseParenType() As String
        Get
            If _factorCloseParenType = "" Then Return ")" Else Return _factorCloseParenType
        End Get
        Set(ByVal Value As String)
            _factorCloseParenType = Value
        End Set
    End Property
    Private _factorOpenParenType As String
    Private _noImag As Boolean
    Private _noReduce As Boolean
    Private _noRational As Boolean
    Private _noExpand As Boolean
    Private _factorCloseParenType As String
    Private _orig As Boolean
    Private _divideIt As Boolean
    Private _forceArrange As Boolean
    Private _dontFactor As Boolean
    Private _dontCancel As Boolean
    Property dontCancel() As Boolean
        Get
            Return _dontCancel
        End Get
        Set(ByVal Value As Boolean)
            _dontCancel = Value
        End Set
    End Property
    Private _forceToSingle As Boolean
    Private _noArrange As Boolean
    Private saveEvaluatePoly As PolyStr
    Private _makeDecimal As Boolean
    Private noSimp As Boolean
    Private _inFraction As Boolean
    Private noVariables As Boolean = False
    Private probInfo As ProblemInfo
    ''' <summary>
    ''' Only stores the option flags and the problem info. initStr is parsed twice, into cPolyTxt
    ''' and into saveEvaluatePoly, so later changes to the working copy leave the saved one as it
    ''' was.
    ''' </summary>
    Public Sub New(ByVal initStr As String, ByVal pInfo As ProblemInfo, Optional ByVal forceToSingle As Boolean = False, Optional ByVal orig As Boolean = False, Optional ByVal divideIt As Boolean = False, Optional ByVal noImag As Boolean = False, Optional ByVal noReduce As Boolean = False, Optional ByVal forceArrange As Boolean = False, Optional ByVal dontFactor As Boolean = False, Optional ByVal noRational As Boolean = False, Optional ByVal makeDecimal As Boolean = False, Optional ByVal noSimpOnFactor As Boolean = False, Optional ByVal noExpand As Boolean = False, Optional ByVal inFraction As Boolean = False)
        cPolyTxt = New PolyStr(initStr)
        Me.noTerms = False
        Me._forceToSingle = forceToSingle
        Me._orig = orig
        Me._divideIt = divideIt
        Me._noImag = noImag
        Me._noRational = noRational
        Me.saveEvaluatePoly = New PolyStr(initStr)
        Me._noReduce = noReduce
        Me._forceArrange = forceArrange
        Me._dontFactor = dontFactor
        Me._makeDecimal = makeDecimal
        Me._noExpand = noExpand
        Me._inFraction = inFraction
        Me.noSimp = noSimpOnFactor
        Me.probInfo = pInfo
    End Sub
    Public Function simplify() As StepHolder Implements IOperations.simplify
        Const IS_NEGATIVE As Boolean = True
        Const DOES_NOT_HAVE_NEGATIVE As Boolean = False
        Dim simpStep As New StepHolder(Nothing)
        Dim newStep As String
        Dim replacer As New StepReplacer
        ' Division symbols are handled first; if that yields an indeterminate form, no further
        ' stage runs.
        simpStep.merge(checkForDivisionSymbol())
        If simpStep.indeterminateForm Then
            Return simpStep
        End If
        ' Mixed numbers skip expression combining and equal-base combining and go straight to term
        ' simplification.
        If Not cPolyTxt.hasMixedNumber Then
            If Not _divideIt Then
                ' When the combined result is complex, the steps so far are returned and no term
                ' simplification is done.
                simpStep.merge(combineExpr)
                If cPolyTxt.isComplex Then
                    Return simpStep
                End If
            End If
            'combine all expr with equal bases
            simpStep.merge(combineEqualBases)
        End If
        'simplify each term
        If Not Me.noTerms Then
            ' A variable in an exponent is passed as the noExpand argument, so terms like that are
            ' not expanded.
            simpStep.merge(simplifyEachTerm(cPolyTxt.hasVarInExp))
            If simpStep.problemComplete Then
                Return simpStep
            End If
        End If
        ' StepReplacer swaps sub-expressions out; if the text changed, the reduced form is
        ' simplified and each used key is put back into the steps afterward.
        newStep = replacer.replaceOutExpr(cPolyTxt)
        If Not cPolyTxt.isEquivalentTo(New PolyStr(newStep)) Then
            cPolyTxt = New PolyStr(newStep)
            ' IS_NEGATIVE is True, so True Or _noArrange always passes True on this branch; the
            ' other branch passes just _noArrange.
            simpStep.merge(simplifyPolyOper(IS_NEGATIVE Or _noArrange))
            Dim key As String
            For Each key In replacer.used
                simpStep.replaceVarWithValue(key, replacer(key), "")
            Next
        Else
            simpStep.merge(simplifyPolyOper(DOES_NOT_HAVE_NEGATIVE Or _noArrange))
        End If

        ' Syncs the working polynomial with the final step so later calls on this object see the
        ' simplified text.
        If simpStep.last <> "" Then cPolyTxt = New PolyStr(simpStep.last)
        Return simpStep
    End Function
    ''' <summary>
    ''' Repeats combineExprOnce until a pass adds no step. Before each new pass, cPolyTxt is
    ''' reloaded from the last step so passes build on each other.
    ''' </summary>
    Public Function combineExpr() As StepHolder
        Dim counter As Integer
        Dim combineStep As New StepHolder(Nothing)

        ' Runs only when divideIt is off and "*" is absent or sits only at position 0.
        If (Not _divideIt And cPolyTxt.str.IndexOf("*") <= 0) Then
            Do
                If combineStep.stepCount <> 0 Then cPolyTxt = New PolyStr(combineStep.last)
                counter = counter + 1
                If counter > 10 Then
                    Dim zeroHolder As ArrayList
                    zeroHolder.Add(0)
                End If
            Loop While combineStep.merge(combineExprOnce(cPolyTxt))
            ' Only the final combined result is marked at detail level 1 with a summary sentence;
            ' the intermediate passes keep their own levels.
            If combineStep.stepCount > 0 Then
                combineStep.changeDetailLevelLastStep(1, "Combine all similar expressions.")
            End If
        End If
        Return combineStep


    End Function
    ''' <summary>
    ''' Combines fraction terms over a common denominator, one group per pass. It applies only to
    ''' polynomials of two or more terms that contain a fraction, have no variable in an exponent,
    ''' and do not have noRational set.
    ''' </summary>
    Private Function simpleRational() As StepHolder
        Dim simpStep As New StepHolder(Nothing)
        Dim expr As ExprStr
        Dim testStep As New StepHolder(Nothing)
        Dim changed As Boolean
        Dim newStr As String
        Dim saveStr As String
        Dim counter As Integer
        If cPolyTxt.numberOfTerms > 1 And cPolyTxt.hasFraction And Not cPolyTxt.hasVarInExp And Not _noRational Then
            Do
                changed = False
                saveStr = ""
                If cPolyTxt.numberOfTerms > 1 Then
                    For Each expr In cPolyTxt.getExprAll()
                        ' A fraction with a fractional exponent is not grouped, so the next
                        ' fraction term is tried.
                        If expr.isFraction And Not expr.hasFracExp Then
                            testStep = simpleRationalGroups(expr) 'tests to see if any other expr are also fraction expr. and the same denom.
                            If testStep.last <> "" Then
                                simpStep.merge(testStep)
                                ' Only one group is combined per pass; the outer loop then rescans
                                ' the rewritten polynomial.
                                Exit For
                            Else  'no simple fractions found
                                saveStr = saveStr & expr.str
                            End If
                        Else
                            saveStr = saveStr & expr.str
                        End If
                    Next
                End If
                ' A pass counts as changed only when the newest step differs from the current
                ' text; this stops the loop once grouping reaches a fixed point.
                If simpStep.last <> "" And simpStep.last <> cPolyTxt.str Then
                    changed = True
                    cPolyTxt = New PolyStr(simpStep.last)
                End If
                counter += 1
                If counter > 10 Then
                    Dim zeroHolder As ArrayList
                    zeroHolder.Add(0)
                End If
            Loop While changed And Not _forceToSingle
        End If


        Return simpStep
    End Function

    ''' <summary>
    ''' Repeats combineLikeTermsOnce until nothing more combines, stopping early once a single term
    ''' is left. counter starts at -1 and is raised before each merge. Example: two passes that add
    ''' steps followed by one that adds none leave counter at 2, which gets the summary text; a
    ''' single successful pass leaves it at 1.
    ''' </summary>
    Public Function combineLikeTerms() As StepHolder
        Dim counter As Integer
        Dim combineStep As New StepHolder(Nothing)
        Dim saveStr As String = cPolyTxt.str
        counter = -1
        Do
            If combineStep.stepCount <> 0 Then cPolyTxt = New PolyStr(combineStep.last)
            ' A single term cannot combine with anything, so the loop ends before another pass is
            ' attempted.
            If cPolyTxt.numberOfTerms = 1 Then Exit Do

            counter = counter + 1
        Loop While combineStep.merge(combineLikeTermsOnce(cPolyTxt))
        If counter > 1 Then
            ' saveStr holds the polynomial as it was before combining, so the summary names the
            ' original.
            combineStep.changeDetailLevelLastStep(1, "Combine all similar terms in the polynomial #" & saveStr & "#.")
        Else
            combineStep.changeDetailLevelLastStep(1, False)
        End If
        If combineStep.last <> "" Then cPolyTxt = New PolyStr(combineStep.last)
        Return combineStep


    End Function
    ''' <summary>
    ''' Repeats cancelTermsOnce until no more terms cancel. The summary text is always set on the
    ''' last step, whatever the number of passes.
    ''' </summary>
    Public Function cancelTerms() As StepHolder
        Dim cancelStep As New StepHolder(Nothing)
        Dim saveStr As String = cPolyTxt.str
        Do
            If cancelStep.stepCount <> 0 Then cPolyTxt = New PolyStr(cancelStep.last)
        Loop While cancelStep.merge(cancelTermsOnce(cPolyTxt))
        cancelStep.changeDetailLevelLastStep(1, "Cancel out all the common terms in the polynomial #" & saveStr & "#.")
        Return cancelStep
    End Function
    ''' <summary>
    ''' Repeats multiplyTermsOnce until nothing changes. It uses the same counter rule as
    ''' combineLikeTerms, so the summary text appears only after two or more successful passes.
    ''' </summary>
    Public Function multiplyTerms() As StepHolder
        Dim counter As Integer
        Dim combineStep As New StepHolder(Nothing)
        Dim saveStr As String = cPolyTxt.str
        counter = -1
        Do
            If combineStep.stepCount <> 0 Then cPolyTxt = New PolyStr(combineStep.last)
            counter += 1
        Loop While combineStep.merge(multiplyTermsOnce(cPolyTxt))
        If counter > 1 Then
            combineStep.changeDetailLevelLastStep(1, "Multiply all terms in the polynomial #" & saveStr & "#.")
        Else
            combineStep.changeDetailLevelLastStep(1, False)
        End If
        Return combineStep
    End Function

    ''' <summary>
    ''' Simplifies each term separately through ExprOper. startPoly and endPoly are set around each
    ''' term so its steps show inside the whole polynomial: the text already processed before it,
    ''' and the terms after it.
    ''' </summary>
    Public Function simplifyEachTerm(Optional ByVal noExpand As Boolean = False) As StepHolder
        Dim simpStep As New StepHolder(Nothing)
        Dim termStep As New StepHolder(Nothing)
        Dim newPoly As String
        Dim expr As ExprStr
        Dim oper As String
        Dim newStep As String
        For Each expr In cPolyTxt.getExprAll()
            termStep = New ExprOper(expr.str, probInfo, False, False, False, _forceToSingle, _noImag, _noReduce, _dontFactor, _makeDecimal, False, _noExpand Or noExpand, False, False, False, False).simplify()
            simpStep.startPoly = newPoly
            If termStep.last = "" Then
                ' An unchanged term is carried over as it was, with its own operator.
                newPoly = newPoly & expr.ToString
            Else
                newStep = New ExprStr(New MathString(termStep.last).addplus).str
                ' This is true when the simplified result has no leading operator, because adding
                ' a plus then lengthens it by exactly one character. In that case the original
                ' term's operator (such as "*" or "-") is put back in front of the unsigned
                ' result.
                If New ExprStr(termStep.last).str = newStep.Remove(0, 1) Then
                    termStep.removeFrontOper()
                    oper = expr.oper
                    newPoly = newPoly & oper & New TermStr(termStep.last).absNoSign
                    simpStep.startPoly = simpStep.startPoly & oper
                    simpStep.endPoly = cPolyTxt.getRemainingExpr(expr)
                Else
                    ' The simplified result carries its own sign, so it is appended directly.
                    newPoly = newPoly & termStep.last
                    simpStep.endPoly = cPolyTxt.getRemainingExpr(expr)
                End If

                simpStep.merge(termStep)
                ' A term that finishes the whole problem ends the loop, and the partial steps are
                ' returned.
                If termStep.problemComplete Then
                    Return simpStep
                End If
            End If
        Next

        If simpStep.last <> "" Then cPolyTxt = New PolyStr(simpStep.last)
        Return simpStep

    End Function

    ''' <summary>
    ''' Decides whether reordering is allowed and records a single step only if arrangePolyOnce
    ''' actually changes the order. The change check ignores a leading plus sign.
    ''' </summary>
    Public Function arrangePoly(Optional ByVal forceDo As Boolean = False, Optional ByVal forceAlpha As Boolean = False) As StepHolder
        'just arranges terms in the polynomial in order - alphabetically and then into ascending numbers
        Dim arrangeStep As New StepHolder(Nothing)
        Dim newStep As String
        Dim hasVarInExp As Boolean
        Dim detailStr As String
        If cPolyTxt.numberOfTerms > 1 Then
            For Each v As String In cPolyTxt.varList
                ' And binds tighter than Or here. Ordering is held back by an uppercase variable
                ' from S to Z, a character with code 8 to 13, or any variable in an exponent.
                ' forceDo or forceArrange overrides this.
                If v <= "Z" And v >= "S" Or cPolyTxt.hasVarInExp Or (v >= Chr(8) And v <= Chr(13)) Then hasVarInExp = True
            Next
            If probInfo.pName.isCalculus Then
                ' For calculus problems, polynomials of one or two terms are left in their given
                ' order.
                If cPolyTxt.numberOfTerms <= 2 Then
                    hasVarInExp = True
                End If
            End If

            If Not hasVarInExp Or _forceArrange Or forceDo Then
                newStep = arrangePolyOnce(cPolyTxt, forceAlpha)
                If cPolyTxt.initStr.replaceFrontPlus <> New PolyStr(newStep).initStr.replaceFrontPlus Then
                    detailStr = "Reorder the polynomial #" & cPolyTxt.str & "# alphabetically from left to right, starting with the highest order term."
                    arrangeStep.add(newStep, detailStr, 3, "", "", False, False, False)
                    cPolyTxt = New PolyStr(newStep)
                End If
            End If
        End If

        Return arrangeStep
    End Function

    ''' <summary>
    ''' Produces an a+bi step only when there are exactly two terms, the first imaginary and the
    ''' second real; the two are swapped by joining their signed strings.
    ''' </summary>
    Private Function arrangeImag() As StepHolder
        Dim arrangeStep As New StepHolder(Nothing)
        If cPolyTxt.hasImag Then
            If cPolyTxt.numberOfTerms = 2 Then
                If cPolyTxt.getExpr(0).hasImag And Not cPolyTxt.getExpr(1).hasImag Then
                    Dim newEq As String = cPolyTxt.getExpr(1).str & cPolyTxt.getExpr(0).str
                    Dim detailStr As String = "Arrange the expression into the #a+bi# form of a complex number."
                    arrangeStep.add(newEq, detailStr, 2, "", "", False, False, False)
                End If
            End If
        End If
        Return arrangeStep
    End Function

    ''' <summary>
    ''' Orders terms by degree. First it finds the variable set of the term with the highest total
    ''' power. It then sorts every term containing those variables into power buckets: positive
    ''' powers are placed highest first, then negative powers by rising size. All remaining terms
    ''' are ordered recursively and appended.
    ''' </summary>
    Private Function arrangePolyOnce(ByVal poly As PolyStr, Optional ByVal forceAlpha As Boolean = False) As String
        Dim posList As ArrayList
        Dim negList As ArrayList
        Dim varStr As String
        Dim bestVars As String = ""
        posList = New ArrayList
        negList = New ArrayList
        Dim bestOper As String
        Dim tempStep As New StepHolder(Nothing)
        If Not _forceArrange Then
            ' Unless forceArrange is set, a mix of x, y, z with a, b, c is returned untouched.
            If (poly.hasVariable("x") Or poly.hasVariable("y") Or poly.hasVariable("z")) And (poly.hasVariable("a") Or poly.hasVariable("b") Or poly.hasVariable("c")) Then
                Return poly.str
            End If
        End If
        Dim maxPower As Double
        Dim highPower As Double
        Dim otherTerms As String
        Dim newPoly As String
        Dim power As Double
        Dim expr As ExprStr
        Dim varName As String
        Dim counter As Integer
        Dim termExpr As ExprStr
        Dim letter As String
        Dim posTerms As String
        Dim negTerms As String
        Dim posItem As String
        Dim negItem As String
        If poly.initStr.hasVariableNoConst And poly.numberOfTerms > 1 And Not poly.hasComplexExp Then
            For Each expr In poly.getExprAll()
                varStr = ""
                power = 0
                For Each varName In expr.numerator.varListNoConstants
                    ' The term's power is the sum of the exponents of all its non-constant
                    ' variables. Example: x^2*y gives 3 with varStr "xy".
                    power += expr.numerator.getPower(CChar(varName), 1).insideParen.getExpr(0).numerator.value.ToDouble
                    varStr &= varName
                Next
                If power > highPower Then
                    highPower = power
                    bestVars = varStr
                    bestOper = expr.oper
                ElseIf power = highPower And (bestOper = "-" And expr.oper = "+" Or forceAlpha) Then
                    If varStr.Length < bestVars.Length Then
                        bestVars = varStr
                        bestOper = expr.oper
                    ElseIf bestVars.Length = 0 Then
                        bestVars = varStr
                        bestOper = expr.oper
                    ElseIf varStr.Length = 1 And bestVars.Length = 1 And varStr < bestVars Then
                        bestVars = varStr
                        bestOper = expr.oper
                    End If
                End If
                If Abs(power) > maxPower Then maxPower = Abs(power)
            Next
            ' One bucket is made for each whole power from 0 to maxPower+1; CInt rounds
            ' non-integer powers to the nearest index.
            For counter = 0 To CInt(maxPower) + 1
                posList.Add("")
                negList.Add("")
            Next
            For Each termExpr In poly.getExprAll()
                power = 0
                For Each letter In bestVars.ToCharArray
                    power += termExpr.numerator.getPower(CChar(letter), 1).insideParen.getExpr(0).numerator.value.ToDouble
                Next
                ' Example: for +3x+x^2-5, bestVars is "x", so 3x goes in bucket 1, x^2 in bucket
                ' 2, and -5 (power 0) into otherTerms.
                If termExpr.numerator.initStr.hasVariable(bestVars) And power > 0 And Not termExpr.hasImag Then
                    posTerms = CStr(posList(CInt(power)))
                    posTerms &= termExpr.ToString
                    posList(CInt(power)) = posTerms
                ElseIf termExpr.numerator.initStr.hasVariable(bestVars) And power < 0 And Not termExpr.hasImag Then
                    negTerms = CStr(negList(CInt(Abs(power))))
                    negTerms &= termExpr.ToString
                    negList(CInt(Abs(power))) = negTerms
                Else
                    otherTerms &= termExpr.addplus
                End If
            Next
            For Each posItem In posList
                ' Prepending each bucket in rising index order puts the highest power first. In
                ' the example this gives x^2, then 3x, with -5 appended after them.
                newPoly = New ExprStr(posItem).addplus & newPoly
            Next
            For Each negItem In negList
                newPoly &= New ExprStr(negItem).addplus
            Next
            ' If no term was bucketed, the recursion would get the same polynomial again, so the
            ' original text is returned instead.
            If New PolyStr(otherTerms).numberOfTerms <> poly.numberOfTerms Then
                newPoly &= arrangePolyOnce(New PolyStr(otherTerms), False)
            Else
                newPoly = poly.str
            End If
        Else
            newPoly = poly.str
        End If
        Return newPoly
    End Function

    ''' <summary>
    ''' Reorders even where arrangePoly would normally decline, then factors the arranged result
    ''' with factorGCF.
    ''' </summary>
    Public Function arrangeAndFactorNegOne(ByVal forceAlpha As Boolean) As StepHolder
        Dim arrangeStep As New StepHolder(Nothing)
        arrangeStep.merge(arrangePoly(True, forceAlpha))
        arrangeStep.merge(factorGCF(False, False, "", False, True, ""))
        Return arrangeStep
    End Function

    ''' <summary>
    ''' Runs combineEqualBasesLoop repeatedly, reloading the working polynomial from the newest
    ''' step, until a pass adds no step.
    ''' </summary>
    Public Function combineEqualBases() As StepHolder
        Dim counter As Integer
        Dim combineStep As New StepHolder(Nothing)
        Dim zeroHolder As ArrayList
        Do
            If combineStep.last <> "" Then cPolyTxt = New PolyStr(combineStep.last)
            counter = counter + 1
            If counter > 10 Then zeroHolder.Add(0)
        Loop While combineStep.merge(combineEqualBasesLoop())
        Return combineStep
    End Function

    ''' <summary>
    ''' Scans terms in order, keeping the previous term, and merges the first product whose two
    ''' factors can share a base. It returns as soon as one pair produces a step. startStr gathers
    ''' the text before the pair, so the step is shown within the full polynomial.
    ''' </summary>
    Public Function combineEqualBasesLoop() As StepHolder
        Dim prevExpr As ExprStr
        Dim loopStep As New StepHolder(Nothing)
        prevExpr = New ExprStr("")
        Dim startStr As String
        Dim expr As ExprStr
        For Each expr In cPolyTxt.getExprAll()
            If expr.oper = "*" Then
                ' When both factors have a variable in the exponent, they are passed in reverse
                ' order, current before previous, and the loop returns at once.
                If expr.numerator.value.hasVarInExp And prevExpr.numerator.value.hasVarInExp Then
                    loopStep.startPoly = startStr
                    loopStep.endPoly = cPolyTxt.getRemainingExpr(expr)
                    loopStep.merge(combineEqualBasesOnce(expr, prevExpr))
                    Return loopStep
                End If
                ' Factors with the same numeric base, or either with a fractional exponent, are
                ' combined in their written order.
                If expr.numerator.value.numOnly = prevExpr.numerator.value.numOnly Then
                    loopStep.startPoly = startStr
                    loopStep.endPoly = cPolyTxt.getRemainingExpr(expr)
                    loopStep.merge(combineEqualBasesOnce(prevExpr, expr))
                ElseIf expr.numerator.value.hasFracExp Or prevExpr.numerator.value.hasFracExp Then
                    loopStep.startPoly = startStr
                    loopStep.endPoly = cPolyTxt.getRemainingExpr(expr)
                    loopStep.merge(combineEqualBasesOnce(prevExpr, expr))
                End If
            End If
            If loopStep.last <> "" Then Return loopStep
            startStr &= prevExpr.str
            prevExpr = New ExprStr(expr.str)
        Next
        Return loopStep
    End Function

    ''' <summary>
    ''' Rewrites two powers as powers of one shared base, adds their exponents, and simplifies the
    ''' sum. findGCR returns "base,k1,k2", the base and a multiplier for each exponent; "1,1,1" or
    ''' empty means no shared base was found, so no step is added.
    ''' </summary>
    Public Function combineEqualBasesOnce(ByVal expr1 As ExprStr, ByVal expr2 As ExprStr) As StepHolder
        Dim gcrStr As String
        Dim baseStep As New StepHolder(Nothing)
        If (expr1.hasVarInExp Or expr1.numerator.value.hasFracExp) And (expr2.hasVarInExp Or expr2.numerator.value.hasFracExp) Then
            gcrStr = New EquationOper("", probInfo, "", False, False, False, False, False, False).findGCR(expr1.numerator.value.numOnly, expr2.numerator.value.numOnly)
            If gcrStr <> "" And gcrStr <> "1,1,1" Then
                Dim combinedExp As String
                Dim equalBasesStr As String
                Dim baseStr As String
                Dim firstPowerExpr As ExprStr
                Dim firstPow As PowStr = expr1.numerator.value.power
                Dim secondPowerExpr As ExprStr
                Dim secondPow As PowStr = expr2.numerator.value.power
                ' Powers containing a log are left alone.
                If firstPow.hasLog Or secondPow.hasLog Then Return baseStep
                baseStr = gcrStr.Split(","c)(0)
                firstPowerExpr = New ExprStr(gcrStr.Split(","c)(1))
                secondPowerExpr = New ExprStr(gcrStr.Split(","c)(2))
                ' A multiplier of one keeps the first power as written, and its exponent starts
                ' the sum. Otherwise both texts become base^k1(original exponent). Example: with
                ' gcrStr "2,1,3" the first power is kept and the second becomes 2^3 times its own
                ' exponent.
                If firstPowerExpr.isOne Then
                    equalBasesStr = expr1.str
                    combinedExp = firstPow.insideParen.addplus
                Else
                    equalBasesStr = baseStr & "^" & firstPowerExpr.str & "(" & firstPow.insideParen.str & ")^"
                    combinedExp = firstPowerExpr.str & "(" & firstPow.insideParen.str & ")"
                End If
                If secondPowerExpr.isOne Then
                    equalBasesStr &= expr2.str
                    If secondPow.isNotOne Then
                        combinedExp &= secondPow.insideParen.addplus
                    Else
                        ' A second power with exponent one adds +1 to the exponent sum.
                        combinedExp &= "+1"
                    End If
                Else
                    If secondPow.isNotOne Then
                        combinedExp &= secondPowerExpr.addplus
                        equalBasesStr = equalBasesStr & "*" & New ExprStr(baseStr).removeFrontOper & "^" & secondPowerExpr.str
                        If secondPow.insideParen.str <> "" Then
                            combinedExp = combinedExp & "(" & secondPow.insideParen.str & ")"
                            equalBasesStr = equalBasesStr & "(" & secondPow.insideParen.str & ")^"
                        Else
                            equalBasesStr &= "^"
                        End If
                    Else
                        combinedExp &= secondPowerExpr.addplus
                        equalBasesStr = equalBasesStr & baseStr & "^" & secondPowerExpr.str & "^"
                    End If
                End If
                ' A sign directly before "/" has no numerator, so a 1 is inserted to keep the
                ' fraction readable.
                equalBasesStr = equalBasesStr.Replace("-/", "-1/").Replace("+/", "+1/")
                combinedExp = combinedExp.Replace("-/", "-1/").Replace("+/", "+1/")
                baseStep.add(equalBasesStr, "Create equivalent expressions in the equation that all have equal bases.", 1, "", "", False, False, False)
                ' The exponent sum is shown inside base^( ... ), and its own simplification steps
                ' in the next merge are shown the same way.
                baseStep.startPoly = baseStr & "^("
                baseStep.endPoly = ")^"
                baseStep.add(combinedExp, "Combine the exponents of each term with a base of #" & baseStr & "#.", 1, "", "", False, False, False)
                baseStep.merge(New PolyOper(combinedExp, probInfo).simplify())
            End If
        End If
        Return baseStep
    End Function

    ''' <summary>
    ''' Picks the fraction terms that combine with expr1 and passes them to simpleRationalOnce.
    ''' Terms before and after the group are kept as startPoly and endPoly. With forceToSingle, or a
    ''' variable in a denominator, the whole polynomial is one group.
    ''' </summary>
    Private Function simpleRationalGroups(ByVal expr1 As ExprStr) As StepHolder
        Dim groupStr As String
        Dim groupStep As New StepHolder(Nothing)
        Dim afterStr As String
        Dim beforeStr As String
        Dim expr As ExprStr
        Dim onceStep As StepHolder
        If _forceToSingle Or cPolyTxt.hasVarInDenom Then
            groupStr = cPolyTxt.str
        Else
            For Each expr In cPolyTxt.getExprAll()
                ' Terms join the group when both their numerator and denominator variables match
                ' expr1's. The rest are split by id into those before and those after expr1.
                If expr1.id <> expr.id And expr1.numerator.vars = expr.numerator.vars And expr1.denominator.vars = expr.denominator.vars Then
                    groupStr &= expr.ToString
                ElseIf expr.id > expr1.id Then
                    afterStr &= expr.ToString
                ElseIf expr.id < expr1.id Then
                    beforeStr &= expr.ToString
                End If
            Next
        End If
        If groupStr <> "" Then
            ' expr1 is added last; in the whole-polynomial case it is already included in the
            ' group.
            If Not _forceToSingle And Not cPolyTxt.hasVarInDenom Then groupStr &= expr1.addplus
            groupStep.startPoly = beforeStr
            groupStep.endPoly = afterStr
            groupStr = groupStr.Replace("{", "/")
            If New PolyStr(groupStr).combineIt(_forceToSingle, _divideIt) Then
                onceStep = simpleRationalOnce(New PolyStr(groupStr))
                groupStep.merge(onceStep)
                ' saveExpl carries the LCD computed by simpleRationalOnce, so the summary can name
                ' it.
                groupStep.changeDetailLevelLastStep(1, "Combine #" & groupStr & "# into a single expression by finding the least common denominator (LCD).  The LCD of #" & groupStr & "# is #" & onceStep.saveExpl & "#.")
            End If
        End If
        Return groupStep
    End Function

    ''' <summary>
    ''' Brings each fraction to the LCD in two stages. The first multiplies each term by
    ''' factor/factor. The second simplifies each product in place, then combines the results into
    ''' one expression.
    ''' </summary>
    Private Function simpleRationalOnce(ByVal poly As PolyStr) As StepHolder
        Dim detailStr As String
        Dim factorTerm As TermStr
        Dim factorStr As String
        Dim doneStr As String
        Dim lcdStr As String
        Dim onceStep As New StepHolder(Nothing)
        lcdStr = getLCD(poly).last
        Dim multStr As String
        Dim multPoly As PolyStr
        Dim pairStr As String
        Dim multStep As StepHolder
        Dim helpPage As String
        Dim expr As ExprStr
        Dim multExpr As ExprStr
        For Each expr In poly.getExprAll()
            factorStr = lcdStr
            If expr.isFraction Then
                factorStr = factorStr & "/" & expr.denominator.str
                ' The factor is LCD divided by the term's denominator, simplified. Example: with
                ' LCD 6, the term 1/2 gets 6/2 = 3 and is written as 1/2*3/3.
                factorTerm = New TermStr(New SimpleExprOper("+" & factorStr, probInfo, False, False, False, False).simplify().last)
            Else
                factorTerm = New TermStr(factorStr)
            End If
            multStr &= expr.str
            ' A factor of one adds nothing, so the term is left unmultiplied.
            If factorTerm.str <> "" And factorTerm.str <> "+1" And factorTerm.str <> "+" Then
                multStr = multStr & "*" & factorTerm.absNoSign & "/" & factorTerm.absNoSign
            End If
        Next
        detailStr = "To add fractions, the denominators must be equal.  The denominators can be made equal by finding the least common denominator (LCD).  In this case, the LCD is #" & lcdStr & "#.  Next, multiply each fraction by a factor of #1# that will create the LCD in each of the fractions."
        If Not poly.hasVariable Then helpPage = "Fractions.htm"
        onceStep.add(multStr, detailStr, 2, "", helpPage, False, False, False)
        multPoly = New PolyStr(multStr)
        For Each multExpr In multPoly.getExprAll()
            ' Each "*" term is joined to the term before it and simplified as one product with
            ' noReduce set. doneStr gathers the results so that later steps show the polynomial
            ' rewritten so far.
            If multExpr.oper = "*" Then
                pairStr &= multExpr.str
                onceStep.startPoly = doneStr
                onceStep.endPoly = multPoly.getRemainingExpr(multExpr)
                multStep = New SimplePolyOper(pairStr, probInfo, False, False, False, False, True, False, False, False, False, False, False, False).simplify()
                multStep.changeDetailLevel(3, False)
                onceStep.merge(multStep)
                doneStr &= multStep.last
                pairStr = ""
            Else
                If pairStr <> "" Then doneStr &= pairStr
                pairStr = multExpr.str
            End If
        Next
        onceStep.changeDetailLevelLastStep(2, "Complete the multiplication to produce a denominator of #" & lcdStr & "# in each expression.")
        ' The step result becomes the working polynomial before the combine pass.
        cPolyTxt = New PolyStr(onceStep.last)
        ' startPoly and endPoly are cleared because the combine step covers the whole polynomial,
        ' not one product.
        onceStep.startPoly = ""
        onceStep.endPoly = ""
        onceStep.merge(New SimplePolyOper(cPolyTxt.str, probInfo, _forceToSingle, False, False, False, False, False, False, False, False, False, False, False).combineExpr())
        onceStep.saveExpl = lcdStr
        Return onceStep
    End Function

End Class
