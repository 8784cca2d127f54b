' Simplifies a single complex expression, meaning a product or fraction of factors that may hold
' roots, exponents and the imaginary unit, into explained steps collected in StepHolder objects.
' simplifyExpr drives the passes in a fixed order. Most passes read the shared field cExprTxt,
' record their steps, and then rebuild cExprTxt from their last step, so the next pass sees the
' updated expression. The driver stops early once the result has more than one term or a step
' marks the problem complete, and the flags _multiplyIt, _noMultiply and _noReduce switch groups
' of passes on or off. Roots in a denominator are removed with a matching radical or a binomial
' conjugate, and imaginary denominators with the complex conjugate. The arithmetic inside these
' passes is handed to PolyOper and fresh operator instances.
Imports LybraMath
Imports algebra2Solved06.FactorStr.factorType
Imports algebra2Solved06.ComplexFactorStr.ComplexFactorType
Partial Public Class ComplexExprOper
    Inherits ComplexRootPolyOper
    Implements IOperations

#Region " simplify "
    ''' <summary>
    ''' The passes run in a fixed order because each one relies on cExprTxt as the pass before left
    ''' it. After sub-expressions are swapped for variable names, every return goes through
    ''' restoreReplaced, so no recorded step keeps the placeholder names.
    ''' </summary>
    Private Function simplifyExpr() As StepHolder
        Dim hold As New StepHolder()
        Dim newvar As String
        Dim oldvariable As String
        Dim replace As New StepReplacer

        hold.merge(simplifyExponents())
        hold.merge(removeMultiFraction())
        ' Once the expression has become a sum, the division and reordering passes cannot treat it
        ' as one product, so the steps so far are returned.
        If New PolyStr(cExprTxt.str).numberOfTerms > 1 Then
            Return hold
        End If
        hold.merge(removeDivision())
        hold.merge(reorderFactor())

        hold.merge(removeMultiFraction())
        If New PolyStr(cExprTxt.str).numberOfTerms > 1 Then Return hold
        If hold.problemComplete Then Return hold
        hold.merge(removeParenFront())
        hold.merge(checkRootCombine())
        hold.merge(simplifyInside(False))
        hold.merge(checkZeroFactor())

        'FOIL
        If _multiplyIt Then
            ' Multiplying out happens only when _multiplyIt is set. Later passes work on the
            ' product this produces.
            hold.merge(multiplyOutExpr(False, False))
        End If

        hold.merge(removeMultiFraction())
        If New PolyStr(cExprTxt.str).numberOfTerms > 1 Then Return hold
        If hold.problemComplete Then Return hold

        hold.merge(removeNegativeExponent())
        hold.merge(removeMultiParen())
        hold.merge(removeMultiFraction())
        If hold.problemComplete Then Return hold
        hold.merge(simplifyInside(False))
        If hold.problemComplete Then Return hold
        hold.merge(removeParenFront())

        ''simplify complex numbers
        If Not _noMultiply Then
            ' Radical denominators are rationalized first, then imaginary ones. The term check
            ' reads hold.last, the newest step, rather than cExprTxt.
            hold.merge(rationalize())
            hold.merge(rationalizeImag())
            If New ComplexPolyStr(hold.last).numberOfTerms > 1 Then Return hold

            If Not cExprTxt.isFraction Then
                hold.merge(expandExp())
            Else
                hold.merge(expandExp())
            End If
        End If

        hold.merge(removeMultiParen())
        hold.merge(simplifyInside(False))
        hold.merge(removeParenFront())

        ' reduce and complexReduce run here and again after the sub-expression replacement, when
        ' the expression is shorter.
        If Not _noReduce Then
            hold.merge(reduce())
            hold.merge(complexReduce())
        End If

        hold.merge(simpleExpandExp())


        ' newvar keeps the text from before the replacement, so restoreReplaced can fall back to
        ' it when no step gets recorded. replaceOutExpr returns the expression with parts swapped
        ' for variable names, and cExprTxt is rebuilt from that text so the following passes work
        ' on the shorter form.
        newvar = cExprTxt.str
        oldvariable = replace.replaceOutExpr(cExprTxt)
        cExprTxt = New ComplexExprStr(oldvariable)
        hold.merge(checkZeroFactor())

        hold.merge(removeParenFront())

        ' An expression with no imaginary part needs none of the complex passes below, so the
        ' swapped parts are restored and the work ends.
        If Not cExprTxt.isComplex Then Return restoreReplaced(hold, replace, newvar)

        If Not _noReduce Then
            hold.merge(reduce())
            hold.merge(complexReduce())
        End If

        If hold.problemComplete Then Return restoreReplaced(hold, replace, newvar)

        If Not _noMultiply Then
        If Not cExprTxt.isFraction Then
            hold.merge(expandExp())
            hold.merge(multiplyPoly())
            If hold.problemComplete Then Return restoreReplaced(hold, replace, newvar)

            hold.merge(multiplyPolyValue())
            If hold.problemComplete Then Return restoreReplaced(hold, replace, newvar)
            Else
                hold.merge(expandExp())
            End If
        End If
        If hold.problemComplete Then Return restoreReplaced(hold, replace, newvar)
        hold.merge(removeMultipleOperators())

        ' This call is made for its effect. It restores the swapped parts in all steps and resets
        ' cExprTxt, so the final zero-factor and root-power passes see the full expression.
        restoreReplaced(hold, replace, newvar)

        hold.merge(checkZeroFactor())

        hold.merge(cleanAnyRootPowers())

        Return hold
    End Function

    ''' <summary>
    ''' Puts back every sub-expression the replacer swapped out, in all recorded steps. It then
    ''' rebuilds cExprTxt from the last step, or from newvar when no step was recorded. The same
    ''' holder is returned, so callers can return the result directly.
    ''' </summary>
    Private Function restoreReplaced(ByVal hold As StepHolder, ByVal replace As StepReplacer, ByVal newvar As String) As StepHolder
        For Each var As String In replace.used
            hold.replaceVarWithValue(var, replace(var), "")
        Next
        If hold.last <> "" Then
            cExprTxt = New ComplexExprStr(hold.last)
        Else : cExprTxt = New ComplexExprStr(newvar)
        End If
        Return hold
    End Function

    ''' <summary>
    ''' Splits a product fraction into numerator and denominator pieces and reduces them pair by
    ''' pair. For example, with numerator pieces {2, 3i} and denominator pieces {4}, suppose the
    ''' pair 2/4 simplifies to 1/2. The numerator 1 is dropped, 2 is appended to the denominator
    ''' list, and the rebuilt step is 3i/2.
    ''' </summary>
    Public Function complexReduce() As StepHolder
        Dim hold As New StepHolder
        Dim numerList As New ArrayList
        Dim denomList As New ArrayList
        Dim numerOnly As String
        Dim denomOnly As String
        Dim numerStr As String
        numerOnly = ""
        denomOnly = ""
        numerStr = ""
        Dim polyStep As StepHolder
        Dim exprE As ExprStr
        Dim c As Integer
        Dim d As Integer
        'if expr is a fraction and numerator and denominator are multiplied numbers
        If cExprTxt.isFraction Then
            ' The fraction is split only when at least one side has at most one factor. IndexOf
            ' above 0 requires a '*' after the first character, which means there is a product to
            ' split.
            If cExprTxt.numerator.factorCount <= 1 Or cExprTxt.denominator.factorCount <= 1 Then
                If cExprTxt.str.IndexOf("*") > 0 Then
                    numerList = getExpressions(cExprTxt.numerator)
                    denomList = getExpressions(cExprTxt.denominator)
                    Dim tempTempStr As String
                    ' VB evaluates a For bound once, when the loop starts. Pieces appended inside
                    ' the loop are therefore never paired themselves, but they do appear in later
                    ' rebuilt fractions.
                    For a As Integer = 0 To numerList.Count - 1
                        For b As Integer = 0 To denomList.Count - 1
                            'add to list, number and denominator.  Fully reduce this expr.
                            tempTempStr = numerList(a) & "/" & denomList(b)
                            ' The pair is skipped when it is the whole expression, since
                            ' simplifying it would only reproduce the input.
                            If tempTempStr <> cExprTxt.str Then
                                polyStep = New PolyOper(tempTempStr, probInfo).simplify
                                If polyStep.last <> "" Then
                                    ' numerOnly and denomOnly are rebuilt for each reduced pair,
                                    ' while the lists keep the pieces appended by earlier pairs.
                                    numerOnly = ""
                                    denomOnly = ""
                                    exprE = New ExprStr(polyStep.last)
                                    ' A reduced numerator of one adds nothing to a product, so it
                                    ' is dropped. A reduced denominator is kept only while the
                                    ' result is still a fraction.
                                    If Not exprE.numerator.isOne Then numerList.Add(exprE.numerator.str)
                                    If exprE.isFraction Then denomList.Add(exprE.denominator.str)
                                    ' Indexes a and b are the pair just reduced, so they are left
                                    ' out. Their reduced forms take their place at the end of the
                                    ' lists.
                                    For c = 0 To numerList.Count - 1
                                        If c <> a Then
                                            numerOnly &= numerList(c) & "*"
                                        End If
                                    Next
                                    numerOnly = numerOnly.TrimEnd("*"c)
                                    For d = 0 To denomList.Count - 1
                                        If d <> b Then
                                            denomOnly &= denomList(d) & "*"
                                        End If
                                    Next
                                    denomOnly = denomOnly.TrimEnd("*"c)
                                    ' A product of several pieces is wrapped in parentheses. When
                                    ' no numerator piece is left, the numerator becomes +1.
                                    If numerOnly <> "" Then
                                        If numerOnly.IndexOf("*") >= 0 Then
                                            numerStr = "(" & numerOnly & ")"
                                        Else
                                            numerStr = numerOnly
                                        End If
                                    Else : numerStr = "+1"
                                    End If
                                    If denomOnly <> "" Then
                                        If denomOnly.IndexOf("*") >= 0 Then
                                            numerStr &= "/(" & denomOnly & ")"
                                        Else
                                            numerStr &= "/" & denomOnly
                                        End If
                                    End If
                                    ' Each reduced pair adds its own step. The explanation is the
                                    ' level-2 text of the last step of that pair's simplification.
                                    hold.add(numerStr, polyStep.explText(polyStep.stepCount - 1, 2), 2)
                                End If
                            End If
                        Next
                    Next
                End If
            End If
        End If
        Return hold
    End Function

    ''' <summary>
    ''' Returns the pieces that complexReduce pairs up. With exactly one factor, the pieces are the
    ''' expressions inside its parentheses, with multiplication dots removed, but only when the term
    ''' count is one more than the number of '*' in the original text; otherwise the list is empty.
    ''' With zero or several factors, the whole text is the single piece.
    ''' </summary>
    Public Function getExpressions(ByVal cf As ComplexFactorStr) As ArrayList
        Dim coll As New ArrayList
        If cf.factorCount = 1 Then
            Dim polyE As PolyStr = cf.getFactor(0).insideParen
            If polyE.numberOfTerms = polyE.initStr.charCount("*") + 1 Then
                For Each eS As ExprStr In polyE.getExprAll
                    coll.Add(eS.removeMultDot.str)
                Next
            End If
        Else
            coll.Add(cf.str)
        End If
        Return coll
    End Function

    ''' <summary>
    ''' Cleans root powers in the numerator and the denominator in turn. endPoly and startPoly carry
    ''' the side that is not being changed, so each recorded step shows the whole fraction.
    ''' </summary>
    Public Function cleanAnyRootPowers() As StepHolder
        Dim hold As New StepHolder()
        Dim cleaning As StepHolder
        Dim cleanF As StepHolder
        ' A product already multiplied out into several terms is left to the polynomial's own
        ' root check (ComplexPolyOper.checkAllExprForRootExp), which keeps the other terms.
        If New ComplexPolyStr(cExprTxt.str).numberOfTerms > 1 Then Return hold
        ' The denominator text is appended to endPoly before the numerator steps are merged, so
        ' those steps read as full fractions.
        cleaning = cleanAnyRootPowersOnce(cExprTxt.numerator)
        If cExprTxt.isFraction Then hold.endPoly &= "/" & cExprTxt.denominator.str
        hold.merge(cleaning)
        ' For the denominator, the suffix is cleared and the prefix becomes the cleaned numerator
        ' followed by "/", or the original numerator when cleaning recorded nothing.
        If cExprTxt.isFraction Then
            hold.endPoly = ""
            If cleaning.last <> "" Then
                hold.startPoly = cleaning.last & "/"
            Else
                hold.startPoly = cExprTxt.numerator.str & "/"
            End If
            cleanF = cleanAnyRootPowersOnce(cExprTxt.denominator)
            hold.merge(cleanF)
        End If
        Return hold
    End Function

    ''' <summary>
    ''' Works only on a numerator with more than one factor, at least one of them a root. The
    ''' denominator goes in endPoly, and cExprTxt is rebuilt from the combined result.
    ''' </summary>
    Private Function combineMultipleSimilarRoots() As StepHolder
        Dim hold As New StepHolder
        If cExprTxt.numerator.factorCount > 1 And cExprTxt.numerator.hasRootFactor Then
            If cExprTxt.isFraction Then hold.endPoly = "/" & cExprTxt.denominator.str
            hold.merge(combineMultipleSimilarRoots(cExprTxt.numerator))
        End If
        If hold.last <> "" Then
            cExprTxt = New ComplexExprStr(hold.last)
        End If
        Return hold
    End Function
    ''' <summary>
    ''' Pairs a root factor with any other root factor of the same index, not just an adjacent one.
    ''' Each root involved must have an exponent of one. Factors checked before the first pair is
    ''' found are gathered in front, which becomes the step's prefix.
    ''' </summary>
    Private Function combineMultipleSimilarRoots(ByVal cFact As ComplexFactorStr) As StepHolder
        Dim hold As New StepHolder
        Dim newStr As String
        Dim front As String
        front = cFact.frontTerm.str
        For Each fact As FactorStr In cFact.getFactors
            If fact.isRootFactor And Not fact.power.isNotOne Then
                For Each fact2 As FactorStr In cFact.getFactors
                    ' Factors are compared by id rather than by text, so two equal roots such as
                    ' ~;2;(x)~~;2;(x)~ can still be paired.
                    If fact.id <> fact2.id Then
                        If fact2.isRootFactor And Not fact2.power.isNotOne Then
                            'find two consecutive roots with same index
                            Dim r1 As New RootTermStr(fact.str)
                            Dim r2 As New RootTermStr(fact2.str)
                            If r1.index = r2.index Then
                                ' Both radicands go under one root of the shared index; for
                                ' example, ~;2;(3)~ and ~;2;(x)~ give ~;2;(3*x)~. The method
                                ' returns after the first pair, so combining more roots takes
                                ' further calls.
                                newStr = "~;" & r1.index & ";(" & r1.insideRootParen & "*" & r2.insideRootParen & ")~"
                                hold.startPoly = front
                                hold.endPoly = cFact.getRemainingFactors(fact2)

                                hold.add(newStr, "Multiply #" & fact.str & "# by #" & fact2.str & "# to get #" & newStr & "#.", 2)
                                Return hold
                            End If
                        End If
                    End If
                Next
            Else : front &= fact.str
            End If
        Next
        Return hold
    End Function

    ''' <summary>
    ''' if fraction exponent is a fraction index of the base
    ''' then the entire radical is in the base so remove the radical
    ''' x^(1/2)^2=~;2;(x)~
    ''' </summary>
    ''' <param name="cfact"></param>
    Private Function cleanAnyRootPowersOnce(ByVal cfact As ComplexFactorStr) As StepHolder
        Dim hold As New StepHolder()
        Dim newF As StepHolder
        Dim changeStr As String
        Dim rootExpr As RootExprStr
        Dim expeStr As String
        Dim oldF As String
        Dim expl As String
        Dim newStr As String
        For Each fact As FactorStr In cfact.getFactors
            ' Only root factors with an exponent other than one are changed here.
            If fact.isRootFactor And fact.power.isNotOne Then
                rootExpr = New RootExprStr(fact.str)
                expeStr = fact.power.insideParen.getExpr(0).str
                ' When the exponent is a plain real number equal to the index, as in ~;3;(x)~
                ' raised to 3, the root and the power cancel and the radicand replaces the factor.
                If Not fact.power.isComplex AndAlso IsNumeric(expeStr) AndAlso CDbl(expeStr) = rootExpr.index Then
                    expl = "Raising a " & rootExpr.indexName & " root to the " & rootExpr.indexName & " power results in the expression inside the root."
                    newStr = cfact.frontTerm.str & rootExpr.insideRootStr
                    hold.add(newStr, expl, 2)
                Else
                    Dim fracStr As String

                    ' A radicand that has its own parentheses and does not end in an exponent is
                    ' used as it is. Otherwise it is wrapped in the factor's parenthesis
                    ' characters, so that ^+1/n^ applies to the whole radicand.
                    If New ExprStr(rootExpr.insideRootStr).hasParen And Not rootExpr.insideRootStr.EndsWith("^") Then
                        fracStr = rootExpr.insideRootStr & "^+1/" & rootExpr.index & "^"
                    Else
                        fracStr = fact.getOpenParenType() & rootExpr.insideRootStr & fact.getCloseParenType() & "^+1/" & rootExpr.index & "^"
                    End If

                    ' oldF shows the root already rewritten as a fractional exponent but still
                    ' carrying its original power. endPoly supplies the remaining factors.
                    oldF = cfact.frontTerm.str & fact.getOpenParenType & fracStr & fact.getCloseParenType & fact.formattedPower

                    hold.endPoly = cfact.getRemainingFactors(fact)
                    hold.add(oldF, "Convert the root factor to its equivalent fractional exponent.  For example, #" & fact.str & "#=#" & fracStr & "#.", 2)
                    hold.startPoly = cfact.frontTerm.str & fact.getOpenParenType & rootExpr.insideRootParen & fact.getCloseParenType & "^"
                    ' The new exponent is 1/index times the first expression of the old power,
                    ' simplified on its own; for example, index 3 and power 2 give +1/3*2.
                    ' startPoly, which ends in ^, and endPoly, with a leading ^, make this
                    ' exponent-only arithmetic display as the whole factor.
                    newF = New SimplePolyOper("+1/" & rootExpr.index & "*" & fact.power.insideParen.getExpr(0).absNoSign, probInfo, False, False, False, False, False, False, False, False, False, False, False, False).simplify
                    ' The exponent sub-steps go to detail level 3. The last step gets the
                    ' product-of-exponents explanation at levels 2 and 1.
                    newF.changeDetailLevel(3)
                    expl = "Raising an expression to an exponent is done by multiplying the exponents together.  Multiply the exponent of the radical #" & fact.power.str & "# and the equivalent fractional exponent of the radical factor (1/#" & rootExpr.index & "#."
                    newF.changeDetailLevelLastStep(2, expl)
                    hold.endPoly = "^" & hold.endPoly
                    hold.merge(newF)
                    hold.changeDetailLevelLastStep(1, expl)
                End If
            End If
        Next
        Return hold
    End Function

    ''' <summary>
    ''' Returns a new holder with no steps, so its merge in simplifyExpr records nothing.
    ''' </summary>
    Private Function removeMultipleOperators() As StepHolder
        Dim hold As New StepHolder
        Return hold
    End Function

    ''' <summary>
    ''' Removes nested parentheses on each side whose depth is above one, using the same prefix and
    ''' suffix framing as cleanAnyRootPowers so each step shows the full fraction.
    ''' </summary>
    Private Function removeMultiParen() As StepHolder
        Dim hold As New StepHolder
        Dim tempNumber As New StepHolder
        If cExprTxt.numerator.parenDepth > 1 Then
            If cExprTxt.isFraction Then hold.endPoly = "/" & cExprTxt.denominator.str
            tempNumber = removeMultiParenOnce(cExprTxt.numerator, True)
            hold.merge(tempNumber)

        End If


        ' The suffix from the numerator pass is cleared. The prefix uses the numerator's latest
        ' form, or the original numerator when the numerator pass recorded nothing.
        If cExprTxt.denominator.parenDepth > 1 Then
            hold.endPoly = ""
            If tempNumber.last <> "" Then
                hold.startPoly = tempNumber.last & "/"
            Else
                hold.startPoly = cExprTxt.numerator.str & "/"
            End If
            hold.merge(removeMultiParenOnce(cExprTxt.denominator, False))
        End If
        ' cExprTxt is rebuilt only when a step was recorded.
        If hold.last <> "" Then
            cExprTxt = New ComplexExprStr(hold.last)
        End If
        Return hold
    End Function
#End Region

#Region "rationalize"


    ''' <summary>
    ''' Calls rationalizeOnce repeatedly for as long as its merge reports new steps. cExprTxt is
    ''' refreshed from the newest step first, so each round works on the previous result. force is
    ''' passed straight through to rationalizeOnce.
    ''' </summary>
    Public Function rationalize(Optional ByVal force As Boolean = False) As StepHolder
        Dim hold As New StepHolder
        Do
            'set cExptTxt to most recent version as the loop progresses
            If hold.last <> "" Then
                cExprTxt = New ComplexExprStr(hold.last)
            End If
            If hold.problemComplete Then Return hold
            'make sure there is only one fraction as we can't rationalize more than one at a time
            If New ComplexPolyStr(hold.last).numberOfTerms > 1 Then Return hold
            Dim rateInfinityPrevent As Integer
            rateInfinityPrevent += 1
            If rateInfinityPrevent > 10 Then
                Dim recur As ArrayList
                recur.Add(0)
            End If
        Loop While hold.merge(rationalizeOnce(force))
        Return hold
    End Function

    ''' <summary>
    ''' The multiplier is shown as rational/rational between # marks, which is how the other
    ''' explanations mark math text.
    ''' </summary>
    Private Function getRationalizeExpl(ByVal rational As String) As String
        Dim holdStr As String
        holdStr = "To rationalize the denominator of a fraction, rewrite the fraction so that the new fraction has the same value as the original and has a rational denominator.  The factor to multiply by should be an expression that will eliminate the radical in the denominator.  In this case, the expression that will eliminate the radical in the denominator is #" & rational & "/" & rational & "#."
        Return holdStr
    End Function

    ''' <summary>
    ''' Rationalizes one radical factor of the denominator per call. A single root, or a
    ''' parenthesized single term, is multiplied by a matching radical. A two-term square-root group
    ''' is multiplied by its conjugate and reduced with the difference of squares. The new fraction
    ''' is simplified and cExprTxt is set to the last step.
    ''' </summary>
    Private Function rationalizeOnce(Optional ByVal force As Boolean = False) As StepHolder
        Dim hold As New StepHolder()
        Dim expl As String
        Dim periodStr As String = "Rationalizing_the_Denominator.htm"
        Dim denomCharFront As String
        Dim denomCharBack As String
        Dim rationalF As String
        Dim rationalE As String
        Dim rateDegree As String
        Dim rateInParen As Object, newS As String
        Dim newE As String
        Dim insideOldP As PolyStr
        Dim multI As ExprStr
        Dim insideOldP0 As Boolean
        Dim insideOldE0 As ExprStr, insideOldE1 As ExprStr
        Dim insideOldP2 As PolyStr
        Dim insideNewE As String
        Dim insideE2 As ExprStr
        Dim newNumer As String

        ' And binds tighter than Or in VB, so force alone is enough, and the calculus check
        ' applies only together with the root test.
        If cExprTxt.denominator.hasRoot And probInfo.pName.isCalculus = False Or force Then
            For Each fact As FactorStr In cExprTxt.denominator.getFactors
                If fact.hasRoot Then
                    ' The other denominator factors stay in the new denominator.
                    Dim otherDen As String = ""
                    For Each f As FactorStr In cExprTxt.denominator.getFactors
                        If f.id <> fact.id Then otherDen &= f.str
                    Next
                    Dim oldDegree As Integer = CInt(New RootExprStr(fact.str).index)
                    rateInParen = New RootExprStr(fact.str).insideRootParen
                    denomCharFront = fact.getOpenParenType
                    denomCharBack = fact.getCloseParenType
                    ' For index 2, the multiplier is the same square root. For index n, it is the
                    ' nth root of the radicand raised to n-1; for example, index 3 writes ^2^
                    ' inside ~;3;(...)~. Either way, the product under the root is the radicand
                    ' raised to the index.
                    If oldDegree = 2 Then
                        rateDegree = ""
                    Else
                        rateDegree = "^" & CStr(oldDegree - 1) & "^"
                    End If

                    ' A root factor, or a parenthesized single term, takes this one-term path. Two
                    ' terms with a square root take the conjugate path below. Other shapes record
                    ' nothing.
                    If fact.isRootFactor Or fact.insideParen.numberOfTerms = 1 Then
                        Dim rationalThing As String
                        Dim rationalExpl As String
                        If fact.isRootFactor Then
                            rationalThing = fact.str
                        ElseIf fact.insideParen.numberOfTerms = 1 Then
                            rationalThing = fact.insideParen.str
                        End If
                        rationalF = "~;" & CStr(oldDegree) & ";" & denomCharFront & rateInParen & denomCharBack & rateDegree & "~"
                        newS = cExprTxt.str & "*" & rationalF & "/" & rationalF
                        rationalExpl = getRationalizeExpl(rationalF)
                        hold.add(newS, rationalExpl, 1, "", periodStr)
                        hold.setTutorialLastStep(2, periodStr)
                        hold.setTutorialLastStep(1, periodStr)

                        insideOldP = New PolyStr(CStr(rateInParen))
                        ' A radicand with several terms, or with a negative sign, keeps its
                        ' parentheses in the new denominator. A single positive term is written
                        ' bare through removeFrontOper.
                        If insideOldP.numberOfTerms > 1 Or New ExprStr(insideOldP.str).isNegative Then
                            newE = denomCharFront & New TermStr(cExprTxt.numerator.str).removeMultDot.str & "*" & rationalF & denomCharBack
                            If cExprTxt.denominator.frontTerm.isOne = False Then
                                newE &= "/(" & cExprTxt.denominator.frontTerm.str & "*(" & insideOldP.str & "))" & otherDen
                            Else
                                newE &= "/" & "(" & insideOldP.str & ")" & otherDen
                            End If
                        Else
                            ' When the numerator is only a front term of one, the new numerator is
                            ' the multiplier alone. Otherwise the numerator text is joined to the
                            ' multiplier.
                            If cExprTxt.numerator.factorCount = 0 Then
                                If cExprTxt.numerator.frontTerm.isOne Then
                                    newE = denomCharFront & rationalF & denomCharBack
                                Else
                                    newE = denomCharFront & New TermStr(cExprTxt.numerator.str).removeMultDot.str & "*" & rationalF & denomCharBack
                                End If
                            Else
                                If cExprTxt.numerator.frontTerm.isOne And cExprTxt.numerator.frontTermOnly Then
                                    newE = denomCharFront & rationalF & denomCharBack
                                Else
                                    newE = denomCharFront & rationalF & denomCharBack & denomCharFront & cExprTxt.numerator.str & denomCharBack
                                End If
                            End If
                            ' A denominator coefficient other than one stays multiplied with the
                            ' radicand, and the other denominator factors follow it.
                            If cExprTxt.denominator.frontTerm.isOne = False Then
                                newE &= "/(" & cExprTxt.denominator.frontTerm.str & "*" & insideOldP.removeFrontOper & ")" & otherDen
                            Else : newE &= "/" & insideOldP.removeFrontOper & otherDen
                            End If
                        End If

                        ' When the expression's operator is *, the step is prefixed with * so that
                        ' operator stays in the displayed step.
                        If cExprTxt.oper = "*" Then hold.startPoly = "*"
                        hold.add(New MathString(newE).addplus, "To eliminate the radical from the denominator, multiply #" & rationalThing & "# by #" & rationalThing & "# to get #" & rateInParen & "#.", 2)
                        Dim simplifyN As StepHolder
                        simplifyN = New StepHolder
                        ' PolyOper simplifies the rationalized fraction, and its steps follow the
                        ' multiplication step.
                        simplifyN = New PolyOper(newE, probInfo).simplify
                        hold.merge(simplifyN)
                    ElseIf fact.insideParen.numberOfTerms = 2 And oldDegree = 2 Then
                        Dim RateThing As String
                        If fact.isRootFactor Then
                            RateThing = fact.str
                        ElseIf fact.insideParen.numberOfTerms = 1 Then
                            RateThing = fact.insideParen.str
                        End If
                        insideOldP2 = New PolyStr(fact.insideParen.str)
                        Dim denFront As String = IIf(cExprTxt.denominator.frontTerm.isOne, "", cExprTxt.denominator.frontTerm.str)
                        insideOldE0 = insideOldP2.getExpr(0)
                        insideOldE1 = insideOldP2.getExpr(1)
                        ' multI is the second term with its sign flipped, obtained by simplifying
                        ' -(term).
                        multI = New ExprStr(New PolyOper("-(" & insideOldE1.str & ")", probInfo).simplify.last)
                        rationalE = denomCharFront & insideOldE0.str & multI.str & denomCharBack
                        If cExprTxt.numerator.isOne = False Then
                            insideNewE = cExprTxt.numerator.str
                        Else
                            insideNewE = ""
                        End If
                        ' insideNewE is the difference-of-squares form of the denominator, keeping
                        ' the coefficient in front and the other factors after it.
                        insideNewE &= rationalE & "/" & denFront & denomCharFront & denomCharFront & insideOldE0.str & denomCharBack & "^2^-" & denomCharFront & insideOldE1.str & denomCharBack & "^2^" & denomCharBack & otherDen
                        If rationalE <> "" Then
                            newS = cExprTxt.str & "*" & rationalE & "/" & rationalE
                            expl = getRationalizeExpl(rationalE)
                            hold.add(newS, expl, 1, "", periodStr)
                            hold.setTutorialLastStep(2, periodStr)
                            hold.setTutorialLastStep(1, periodStr)
                            If cExprTxt.numerator.isOne = False Then
                                newE = cExprTxt.numerator.str
                            Else
                                newE = ""
                            End If
                            newE &= rationalE & "/" & cExprTxt.denominator.str & rationalE
                            hold.add(newE, "Multiply the rationalized expression by the original expression.", 3)
                            hold.add(insideNewE, "Use the difference of squares formula to factor #a^2^-b^2^=(a-b)(a+b)#.", 2)

                            ' Each term is squared on its own through PolyOper, so the denominator
                            ' becomes E0 squared minus E1 squared; for the example above, that
                            ' would give 4-3.
                            Dim newInsideOldE0 As New ExprStr(New PolyOper("(" & insideOldE0.str & ")^2^", probInfo).simplify.last)
                            Dim squareStep As StepHolder = New PolyOper("(" & insideOldE1.str & ")^2^", probInfo).simplify
                            Dim insideNewE1 As New ExprStr(squareStep.last)

                            If cExprTxt.numerator.isOne = False Then
                                newE = cExprTxt.numerator.str
                            Else
                                newE = ""
                            End If

                            newE &= rationalE & "/" & denFront & denomCharFront & newInsideOldE0.str & "-" & denomCharFront & insideNewE1.str & denomCharBack & denomCharBack & otherDen
                            hold.add(newE, "Square each of the expressions in the factored denominator.", 2, "", "", False, False, False)
                            ' A fresh ComplexExprOper with every option off multiplies the result
                            ' out. Its sub-steps are set to level 3, and only the last step
                            ' carries the summary at levels 2 and 1.
                            Dim newExpOper As New ComplexExprOper(newE, probInfo, False, False, False, False, False, False, False, False, False, False, False)
                            Dim cleanStep As StepHolder = newExpOper.multiplyOutExpr(False, False)
                            cleanStep.changeDetailLevel(3)
                            cleanStep.changeDetailLevelLastStep(2, "Simplify the rationalized expression.")
                            cleanStep.changeDetailLevelLastStep(1, "Simplify the rationalized expression.")
                            hold.merge(cleanStep)
                        End If
                    End If
                    ' Only the first root factor that produces steps is rationalized in each call;
                    ' rationalize calls again for the others.
                    If hold.last <> "" Then Exit For
                Else
                    newNumer &= fact.str
                End If
            Next
        End If
        ' cExprTxt is updated here so that rationalize and the later passes see the rationalized
        ' fraction.
        If hold.last <> "" Then
            cExprTxt = New ComplexExprStr(hold.last)
        End If
        Return hold
    End Function

    ''' <summary>
    ''' Multiplies top and bottom by the complex conjugate of the denominator. For example, 1/(3+2i)
    ''' is multiplied by (3-2i)/(3-2i), and the denominator product becomes 9+4, a real number.
    ''' </summary>
    Private Function rationalizeImag() As StepHolder
        Dim hold As StepHolder = New StepHolder
        Dim newNumer As String

        ' Only a denominator that contains i, has no variables other than constants, and is a
        ' single factor with one level of parentheses is handled. Its conjugate is built from the
        ' terms inside that factor.
        If cExprTxt.denominator.hasImag And cExprTxt.denominator.varListNoConstants.Count = 0 And cExprTxt.denominator.parenDepth = 1 And cExprTxt.denominator.factorCount = 1 Then

            Dim conjugate As PolyStr
            conjugate = cExprTxt.denominator.getFactor(0).insideParen.getComplexConj

            Dim realLast As String
            Dim newMath As StepHolder
            Dim newMath2 As StepHolder
            Dim rationalExpo As String

            rationalExpo = "Rationalize the denominator with the complex conjugate to remove the imaginary term from the denominator."
            realLast = cExprTxt.str & "*(" & conjugate.str & ")/(" & conjugate.str & ")"
            hold.add(realLast, rationalExpo, 2)
            newNumer = "Multiply the expressions."
            realLast = cExprTxt.numerator.str & "(" & conjugate.str & ")/" & cExprTxt.denominator.str & "(" & conjugate.str & ")"
            hold.add(realLast, newNumer, 3)
            realLast = cExprTxt.numerator.str & "(" & conjugate.str & ")/"
            ' PolyOper multiplies out only the denominator, since the product of conjugates is
            ' real. The numerator product is left to multiplyOutNumer on a fresh operator with all
            ' options off.
            newMath = New PolyOper(cExprTxt.denominator.str & "(" & conjugate.str & ")", probInfo).simplify
            realLast &= "(" & newMath.last & ")"
            newNumer = "Multiply out the complex conjugate factors in the denominator to remove the imaginary terms."
            hold.add(realLast, newNumer, 2)
            newMath2 = New ComplexExprOper(realLast, probInfo, False, False, False, False, False, False, False, False, False, False, False).multiplyOutNumer()
            ' The numerator sub-steps drop to level 3. The last step carries the summary at level
            ' 2 and the conjugate explanation at level 1.
            newMath2.changeDetailLevel(3)
            newMath2.changeDetailLevelLastStep(2, "Simplify the expression.")
            newMath2.changeDetailLevelLastStep(1, rationalExpo)
            hold.merge(newMath2)
            ' The later steps of simplifyExpr work on the rationalized expression.
            cExprTxt = New ComplexExprStr(hold.last)

        End If

        Return hold

    End Function

#End Region

End Class
