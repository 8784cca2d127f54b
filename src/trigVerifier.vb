''' <summary>
''' Tries to prove a trigonometric identity, given as a "left=right" equation string, by rewriting
''' the left side through a fixed sequence of strategies until checkIfDone reports that the current
''' text matches the right side. Every strategy records its work as a StepHolder, and partial
''' results are merged together. Three fields are shared by all methods: cTrigEqTxt holds the
''' equation, cTrigTxt the left side being proven, and interTrigTxt the working text that most
''' helpers read and then replace with their newest step. Because of that shared state, call order
''' matters, and failing strategies restore cTrigTxt and cTrigEqTxt before the next one runs. When
''' every strategy fails, verify can retry once with the sides swapped.
''' </summary>
Public Class TrigVerifier
    ''' <summary>
    ''' Whole equation. subPhyConvertSimplify swaps its sides, and
    ''' simplifyThenConvertThenSimplifyEachSide replaces its right side. checkIfDone always compares
    ''' against this field's right side.
    ''' </summary>
    Private cTrigEqTxt As EquationStr
    ''' <summary>
    ''' Left side currently being proven. Strategies overwrite it with intermediate results and
    ''' restore it when they fail, so the next strategy in verify starts from the original text.
    ''' </summary>
    Private cTrigTxt As TrigPolyStr
    ''' <summary>
    ''' Working expression. Most helpers take their input from here and set it to their last step
    ''' when they change something, so a chain of helpers continues from the previous helper's
    ''' result.
    ''' </summary>
    Private interTrigTxt As TrigPolyStr
    ''' <summary>
    ''' When True, verify does not retry with swapped sides. Verifiers built inside verify and
    ''' factorVerify always pass True, which limits that recursion to one level.
    ''' </summary>
    Private _noRecursive As Boolean
    Private probInfo As ProblemInfo
    Private trigTemplates As New Hashtable()
    ''' <summary>
    ''' ins must contain an "=" so EquationStr can split it. interTrigTxt starts as its own copy of
    ''' the left side.
    ''' </summary>
    Public Sub New(ByVal ins As String, ByVal pInfo As ProblemInfo, ByVal noRecursive As Boolean)
        cTrigEqTxt = New EquationStr(ins)
        cTrigTxt = New TrigPolyStr(cTrigEqTxt.leftSide.str)
        _noRecursive = noRecursive
        interTrigTxt = New TrigPolyStr(cTrigTxt.str)
        probInfo = pInfo
    End Sub

    ''' <summary>
    ''' Renames the variables in eq.varList to consecutive letters starting at x, in list order. For
    ''' example, if varList is a then b, every a becomes x and every b becomes y. Positions come
    ''' from findVars, so only letters found as variables are rewritten.
    ''' </summary>
    Public Function changeToStandardVars(ByVal eq As EquationStr) As EquationStr
        Dim retText As String = eq.str
        Dim foundVars As ArrayList = eq.initStr.findVars
        Dim x As Integer
        Dim updateVar As String
        ' x begins at 0 because Integer locals default to zero, so the first variable maps to "x",
        ' the second to "y", and so on.
        For Each Str As String In eq.varList
            updateVar = Chr(Asc("x") + x)
            ' Each letter is renamed where it stood in eq, so function names and letters already
            ' renamed are not hit again.
            For Each found As MathString.FoundVar In foundVars
                ' found.pos is zero-based while Mid is one-based, hence the +1. Mid replaces
                ' exactly one character, so the string length never changes and the remaining
                ' positions stay valid.
                If found.letter = Str Then Mid(retText, found.pos + 1, 1) = updateVar
            Next
            x += 1
        Next
        Return New EquationStr(retText)

    End Function
    Public Function verify() As StepHolder
        ' Stays empty unless the swapped-side retry adds steps. Each strategy below is returned
        ' only when its last text matches, so an empty result means no proof was found.
        Dim retStep As New StepHolder(Nothing)
        'simplify enitre polynomial, as is
        Dim stepSoFar As StepHolder = basicSimplify()
        ' checkIfDone receives only the last step text and compares it against the right side of
        ' cTrigEqTxt.
        If (checkIfDone(stepSoFar.last)) Then
            Return stepSoFar
        End If
        
        'If the whole polynimial can't be simplified, try rationalizing a numerator or denominator
        '   if the polynomial has any
        '   Only check one term polys
        If (cTrigTxt.hasFraction) Then
            stepSoFar = rationalizeNumDen()
            If (checkIfDone(stepSoFar.last)) Then
                Return stepSoFar
            End If
        Else

            'Simplify, plug in pyth, convert to sin cos, plug in pyth (factor diff of two squares to get 1 - sin^2 ...)
            'Only one term poly
            stepSoFar = simplifySubInPhy()
            If (checkIfDone(stepSoFar.last)) Then
                Return stepSoFar
            End If
        End If
       

        'convert to sin/cos then simplify and plug in 1
        stepSoFar = simplifyThenConvertThenSimplify()
        
        If (checkIfDone(stepSoFar.last)) Then
            Return stepSoFar
        End If

        ' This strategy's last step is the simplified right side rather than a rewritten left
        ' side, so success is read from the problemComplete flag instead of from checkIfDone.
        stepSoFar = simplifyThenConvertThenSimplifyEachSide()
        If (stepSoFar.problemComplete) Then
            Return stepSoFar
        End If


        'If there is a sum or difference of complex fractions
        '   try simplifying and then rationalizing
        '   try rationalizing and then simplifying

        stepSoFar = sumDiffThenSimplifyorRationalize()
        If (checkIfDone(stepSoFar.last)) Then
            Return stepSoFar
        End If

        'Try simplifying rationalizing and then simplifying the denominator
        stepSoFar = simplifyRationalizeDenSimplify()
        If (checkIfDone(stepSoFar.last)) Then
            Return stepSoFar
        End If

        'convert to sin/cos and then simplify, plug in 1 simplify
        '   then rationalize the complex fraction
        '   then convert to sine cosine and then simplify from there
        stepSoFar = convertSimpRationalizeDouble()
        If (checkIfDone(stepSoFar.last)) Then
            Return stepSoFar
        End If

        stepSoFar = divideEach()
        If (checkIfDone(stepSoFar.last)) Then
            Return stepSoFar
        End If

        stepSoFar = divideEachByOneTerm()
        If (checkIfDone(stepSoFar.last)) Then
            Return stepSoFar
        End If
        stepSoFar = subInPyth()
        If (checkIfDone(stepSoFar.last)) Then
            Return stepSoFar
        End If

        'factor verification
        stepSoFar = factorVerify(cTrigTxt.str)
        If (checkIfDone(stepSoFar.last)) Then
            Return stepSoFar
        End If

        ' Builds the reversed equation "right=left" and passes True for noRecursive so the inner
        ' verifier cannot swap back again. Its steps are the only thing retStep can contain.
        If (Not _noRecursive) Then
            retStep.merge(New TrigVerifier(cTrigEqTxt.rightSide.str & "=" & cTrigEqTxt.leftSide.str, probInfo, True).verify())
        End If

        Return retStep
    End Function
    ''' <summary>
    ''' Swaps the equation's sides in the shared fields, then chains newSimplify, the Pythagorean
    ''' check, sin/cos conversion and a plain simplify, each continuing from interTrigTxt. When the
    ''' result does not match it returns an empty holder, but the swapped equation stays in
    ''' cTrigEqTxt and cTrigTxt.
    ''' </summary>
    Private Function subPhyConvertSimplify() As StepHolder

        Dim retStep As New StepHolder(Nothing)

        ' The swap must happen before cTrigTxt and interTrigTxt are rebuilt, because both are
        ' taken from the new left side.
        cTrigEqTxt = New EquationStr(cTrigEqTxt.rightSide.str & "=" & cTrigEqTxt.leftSide.str)
        cTrigTxt = New TrigPolyStr(cTrigEqTxt.leftSide.str)

        interTrigTxt = New TrigPolyStr(cTrigTxt.str)

        retStep.merge(newSimplify(False, False))

        retStep.merge(checkForPhythIden())

        retStep.merge(convertToSinCos())

        retStep.merge(regularSimplify())

        If (Not checkIfDone(retStep.last)) Then
            retStep = New StepHolder(Nothing)
        End If


        Return retStep
    End Function
    ''' <summary>
    ''' Simplifies interTrigTxt with default PolyOper settings. It does not update interTrigTxt, so
    ''' a caller that keeps chaining works from the older text.
    ''' </summary>
    Private Function regularSimplify() As StepHolder
        Dim retStep As New StepHolder(Nothing)

        retStep.merge(New PolyOper(interTrigTxt.str, probInfo).simplify())
        Return retStep
    End Function
    ''' <summary>
    ''' First tries a TrigPolyOper simplify plus minimize, then a restart with a different flag set,
    ''' then the two variants of simplify. It returns at the first match; otherwise it returns an
    ''' empty retStep and restores cTrigTxt.
    ''' </summary>
    Private Function basicSimplify() As StepHolder
        Dim retStep As New StepHolder(Nothing)
        Dim currStep As New StepHolder(Nothing)

        Dim orig As String = cTrigTxt.str
        Dim retPoly As TrigPolyStr
        interTrigTxt = New TrigPolyStr(cTrigTxt.str)
        currStep = New TrigPolyOper(interTrigTxt.str, probInfo, False, True, False, False, False, False).simplify()
        interTrigTxt = New TrigPolyStr(currStep.last)
        If (Not checkIfDone(currStep.last)) Then
            interTrigTxt = New TrigPolyStr(currStep.last)
            ' minimize reads interTrigTxt, which was just set to the simplify result, so cleanup
            ' continues from the simplified text.
            currStep.merge(minimize())
        End If

        If (checkIfDone(currStep.last)) Then
            retStep.merge(currStep)
            Return retStep
        End If


        ' Starts the second attempt from the original left side, discarding the first attempt's
        ' text.
        interTrigTxt = New TrigPolyStr(cTrigTxt.str)
        currStep = New TrigPolyOper(interTrigTxt.str, probInfo, False, False, False, False, True, False).simplify
        If (checkIfDone(currStep.last)) Then
            retStep.merge(currStep)
            Return retStep
        End If


        currStep.merge(minimize())
        ' When the final text does not match but the step before it did, the last step is dropped
        ' so the matching text becomes last. For example, with steps A, B, C where B matches, C is
        ' removed. The stepCount > 1 test keeps index stepCount - 2 at zero or above.
        If (Not checkIfDone(currStep.last)) Then
            If (currStep.stepCount > 1) Then
                If (checkIfDone(currStep.stepTextUnformat(currStep.stepCount - 2))) Then
                    currStep.removeLastStep()
                End If
            End If
        End If

        If (checkIfDone(currStep.last)) Then

            retStep.merge(currStep)
            ' Leaves interTrigTxt on the matching text for callers that keep working from it.
            If (retStep.last <> "") Then
                interTrigTxt = New TrigPolyStr(retStep.last)
            End If
            Return retStep
        End If

        ' Each simplify call resets interTrigTxt from cTrigTxt, so the False and True variants are
        ' independent tries. Their steps are returned directly, without retStep.
        currStep = simplify(False)
        If (checkIfDone(currStep.last)) Then
            Return currStep
        End If
        currStep = simplify(True)
        If (checkIfDone(currStep.last)) Then
            Return currStep
        End If

        ' retStep is still empty on this path, so the caller sees no steps and an unchanged left
        ' side.
        cTrigTxt = New TrigPolyStr(orig)
        Return retStep
    End Function
    ''' <summary>
    ''' Delegates to newSimplify, so it both reads and advances interTrigTxt.
    ''' </summary>
    Public Function newFactor(ByVal dontFactor As Boolean, Optional ByVal nosincos As Boolean = False) As StepHolder
        Dim currStep As New StepHolder(Nothing)
        Dim call1 As String
        Dim replacer As StepReplacer = New StepReplacer(False, True, "", False, False)
        Dim stepSoFar As New StepHolder(Nothing)

        currStep.merge(newSimplify(dontFactor, nosincos))

        Return currStep
    End Function
    ''' <summary>
    ''' The suffix letters give the dontFactor and nosincos arguments in that order. For example, TF
    ''' means factoring is suppressed and nosincos is False.
    ''' </summary>
    Public Function genericSubAndSimplifyTT() As StepHolder
        Return genericSubAndSimplify(True, True)
    End Function
    Public Function genericSubAndSimplifyTF() As StepHolder
        Return genericSubAndSimplify(True, False)
    End Function

    Public Function genericSubAndSimplifyFT() As StepHolder
        Return genericSubAndSimplify(False, True)
    End Function
    
   
    Public Function genericSubAndSimplifyFF() As StepHolder
        Return genericSubAndSimplify(False, False)
    End Function




    ''' <summary>
    ''' Hides complex subexpressions behind placeholder variables, simplifies the result as an
    ''' ordinary polynomial, and then puts the original text back. Depending on the right side's
    ''' term count and the dontFactor flag, it may add a TrigPolyOper pass and a factor-and-reduce
    ''' pass, each advancing interTrigTxt.
    ''' </summary>
    Public Function genericSubAndSimplify(ByVal dontFactor As Boolean, Optional ByVal nosincos As Boolean = False) As StepHolder
        Dim retStep As New StepHolder(Nothing)
        Dim call1 As String
        Dim replacer As StepReplacer = New StepReplacer(False, True, "", False, False)
        Dim currStep As New StepHolder(Nothing)

        ' replaceOutExpr returns the text with placeholders. replacer.used lists the placeholder
        ' names, and replacer(name) gives the text each one stands for.
        call1 = replacer.replaceOutExpr(interTrigTxt)
        currStep.merge(New PolyOper(call1, probInfo, False, False, False, False, False, False, dontFactor, _
            False, False, False, False, nosincos, False).simplify)
        Dim vari As String

        For Each vari In replacer.used
            ' Placeholders must be replaced in every recorded step before the text is reused, or
            ' later string comparisons would see placeholder names.
            currStep.replaceVarWithValue(vari, replacer(vari), "")
        Next
        retStep.merge(currStep)

        ' interTrigTxt advances only on a non-empty result that differs from the left side, so a
        ' no-op simplification leaves the working text unchanged.
        If (retStep.last <> cTrigTxt.str And retStep.last <> "") Then
            interTrigTxt = New TrigPolyStr(retStep.last)
        End If

        ' Runs only when the right side has two terms but the working text has collapsed to one.
        ' This gives the single term a chance to be re-expanded toward a two-term form.
        If (cTrigEqTxt.rightSide.numberOfTerms = 2 And interTrigTxt.numberOfTerms = 1) Then

            currStep = New TrigPolyOper(interTrigTxt.str, probInfo, False, True, False, True, False, False).simplify()
            interTrigTxt = New TrigPolyStr(currStep.last)
            retStep.merge(currStep)

        End If



        ' factorAndReduce is used only on single-term text, and only when the caller allows
        ' factoring.
        If (Not dontFactor And interTrigTxt.numberOfTerms = 1) Then

            currStep = New StepHolder(Nothing)
            currStep.merge(New TrigExprOper(interTrigTxt.str, probInfo, False, False, False, False).factorAndReduce())

            ' The factored steps are checked for the same placeholder names, so any that still
            ' appear are replaced with their text.
            For Each vari In replacer.used
                currStep.replaceVarWithValue(vari, replacer(vari), "")
            Next
            retStep.merge(currStep)

            If (retStep.last <> cTrigTxt.str And retStep.last <> "") Then
                interTrigTxt = New TrigPolyStr(retStep.last)
            End If


        End If

        Return retStep


    End Function
    ''' <summary>
    ''' Sets two flags on the shared ProblemInfo before converting. The flags stay set for every
    ''' later operation that uses the same ProblemInfo, including those in other strategies.
    ''' </summary>
    Public Function convertThenSimplifyThenFactorDiff() As StepHolder
        Dim retStep As New StepHolder(Nothing)
        probInfo.replacedDoubleAngle = True
        probInfo.insertedDoubleAngle = True
        retStep.merge(convertToSinCos())
        retStep.merge(newSimplify(False, False))

        Return retStep
    End Function
    ''' <summary>
    ''' A ladder of rewrites that each continue from interTrigTxt and are checked after every rung.
    ''' Accumulated steps are returned even on failure, so callers must test the last text
    ''' themselves.
    ''' </summary>
    Public Function simplifyThenConvertThenSimplify() As StepHolder
        Dim retStep As New StepHolder(Nothing)

        ' Resets the working text so this strategy does not inherit results from an earlier one.
        interTrigTxt = New TrigPolyStr(cTrigTxt.str)
        retStep.merge(genericSubAndSimplifyTF())
        If (checkIfDone(retStep.last)) Then
            Return retStep
        End If

        retStep.merge(convertToSinCos())
        retStep.merge(genericSubAndSimplifyTF())
        If (checkIfDone(retStep.last)) Then


            Return retStep
        End If
        ' The FF variant now allows factoring, which the earlier TF passes suppressed.
        retStep.merge(genericSubAndSimplifyFF())
        If (checkIfDone(retStep.last)) Then
            Return retStep
        End If

        ' Substitution starts from the newest text, not from cTrigTxt.
        retStep.merge(subInPyth(retStep.last))
        If (checkIfDone(retStep.last)) Then
            Return retStep
        End If

        ' Simplifies again after the Pythagorean substitution, followed by a second substitution
        ' round for identities that need two applications.
        retStep.merge(genericSubAndSimplifyFF())
        If (checkIfDone(retStep.last)) Then
            Return retStep
        End If
        retStep.merge(subInPyth(retStep.last))
        If (checkIfDone(retStep.last)) Then
            Return retStep
        End If

        'try multiplying out an complex expression and resimplifying
        retStep.merge(multiplyOutExpr())
        If (checkIfDone(retStep.last)) Then
            Return retStep
        End If


        Return retStep

    End Function
    ''' <summary>
    ''' Same ladder as simplifyThenConvertThenSimplify without the Pythagorean substitutions. When
    ''' nothing matched, it ends with a cleanup pass.
    ''' </summary>
    Public Function simpConvertSimpNoSub() As StepHolder
        Dim retStep As New StepHolder(Nothing)

        interTrigTxt = New TrigPolyStr(cTrigTxt.str)
        retStep.merge(genericSubAndSimplifyTF())
        If (checkIfDone(retStep.last)) Then
            Return retStep
        End If

        retStep.merge(convertToSinCos())
        If (checkIfDone(retStep.last)) Then


            Return retStep
        End If
        retStep.merge(genericSubAndSimplifyFF())
        If (checkIfDone(retStep.last)) Then
            Return retStep
        End If

        retStep.merge(multiplyOutExpr())
        If (checkIfDone(retStep.last)) Then
            Return retStep
        End If

        retStep.merge(minimize())
        Return retStep
    End Function
    ''' <summary>
    ''' Simplifies each side on its own and succeeds if the simplified left matches the simplified
    ''' right. Because checkIfDone reads cTrigEqTxt, the right side is replaced first. On failure
    ''' both cTrigTxt and cTrigEqTxt are restored.
    ''' </summary>
    Public Function simplifyThenConvertThenSimplifyEachSide() As StepHolder
        Dim retStep As New StepHolder(Nothing)
        Dim origLeft As String = cTrigTxt.str
        Dim sav As String = cTrigEqTxt.str

        Dim simpLeft As StepHolder = New PolyOper(cTrigTxt.str, probInfo).simplify()
        ' cTrigTxt temporarily holds the right side; it is used to simplify that side and to build
        ' the step suffix.
        cTrigTxt = New TrigPolyStr(cTrigEqTxt.rightSide.str)

        Dim simpRight As StepHolder = New PolyOper(cTrigTxt.str, probInfo).simplify()

        If (simpRight.last <> "") Then
            cTrigEqTxt = New EquationStr(cTrigEqTxt.leftSide.str & "=" & simpRight.last)
            If (checkIfDone(simpLeft.last)) Then
                ' startPoly and endPoly wrap each merged step, so every recorded step shows a
                ' whole equation. Left-side steps are followed by "=" and the original right side.
                ' Right-side steps are preceded by the simplified left side and "=".
                retStep.endPoly = "=" & cTrigTxt.str
                retStep.merge(simpLeft)
                retStep.startPoly = simpLeft.last & "="
                retStep.endPoly = ""
                retStep.merge(simpRight)
                retStep.problemComplete = True
                ' Labels carry the text before the strategy, followed by ";;;" or "," and the
                ' strategy name.
                retStep.labels.Add(cTrigTxt.str & ";;;simplifyBothSides")
                Return retStep
            End If
        End If

        cTrigTxt = New TrigPolyStr(origLeft)
        cTrigEqTxt = New EquationStr(sav)
        Return retStep
    End Function

    ''' <summary>
    ''' First rationalizes the denominator of a single-term left side and simplifies. If that fails,
    ''' it runs simpConvertSimpNoSub, then rationalizes and simplifies once more when the result is
    ''' a single term. Shared fields are restored unless the final working text matches.
    ''' </summary>
    Public Function simplifyRationalizeDenSimplify() As StepHolder
        Dim retStep As New StepHolder(Nothing)
        Dim sav As String = cTrigTxt.str
        Dim savEq As String = cTrigEqTxt.str

        Dim one As StepHolder
        If (cTrigTxt.numberOfTerms = 1) Then
            retStep.merge(New TrigExprOper(sav, probInfo, False, False, False, False).rationalizeDenominator())
            If (retStep.last <> "") Then
                cTrigTxt = New TrigPolyStr(retStep.last)
            End If
            retStep.merge(New TrigPolyOper(cTrigTxt.str, probInfo, True, False, False, False, False, False).simplify())
            interTrigTxt = New TrigPolyStr(retStep.last)
            If (checkIfDone(interTrigTxt.str)) Then
                Return retStep
            End If
        End If
        ' simpConvertSimpNoSub resets interTrigTxt from cTrigTxt, so cTrigTxt must hold the
        ' original text first.
        cTrigTxt = New TrigPolyStr(sav)
        retStep.merge(simpConvertSimpNoSub())
        If (retStep.last <> "") Then
            interTrigTxt = New TrigPolyStr(retStep.last)
            cTrigTxt = New TrigPolyStr(retStep.last)
        End If

        If (cTrigTxt.numberOfTerms = 1) Then
            retStep.merge(New TrigExprOper(cTrigTxt.str, probInfo, False, False, False, False).rationalizeDenominator())
            If (retStep.last <> "") Then

                cTrigTxt = New TrigPolyStr(retStep.last)
            End If
            retStep.merge(New TrigPolyOper(cTrigTxt.str, probInfo, True, False, False, False, False, False).simplify())
            interTrigTxt = New TrigPolyStr(retStep.last)
        End If
        If (Not checkIfDone(interTrigTxt.str)) Then
            cTrigTxt = New TrigPolyStr(sav)
            cTrigEqTxt = New EquationStr(savEq)
        End If
        Return retStep
    End Function
    ''' <summary>
    ''' Runs the simplify/convert ladder, then, for single-term results, rationalizes the
    ''' denominator, multiplies out and simplifies. Both fields are kept in step with the newest
    ''' text so each stage reads the previous stage's output.
    ''' </summary>
    Public Function convertSimpRationalizeDouble() As StepHolder
        Dim retStep As New StepHolder(Nothing)
        Dim sav As String = cTrigTxt.str
        Dim savEq As String = cTrigEqTxt.str

        retStep.merge(simplifyThenConvertThenSimplify())
        

        If (retStep.last <> "") Then
            interTrigTxt = New TrigPolyStr(retStep.last)
            cTrigTxt = New TrigPolyStr(retStep.last)
        End If

        If (cTrigTxt.numberOfTerms = 1) Then
            retStep.merge(New TrigExprOper(cTrigTxt.str, probInfo, False, False, False, False).rationalizeDenominator())
            If (retStep.last <> "") Then
                
                cTrigTxt = New TrigPolyStr(retStep.last)
                interTrigTxt = New TrigPolyStr(retStep.last)
            End If
            retStep.merge(multiplyOutExpr())
            If (retStep.last <> "") Then
                cTrigTxt = New TrigPolyStr(retStep.last)
                interTrigTxt = New TrigPolyStr(retStep.last)
            End If
            retStep.merge(New TrigPolyOper(interTrigTxt.str, probInfo, True, False, True, False, False, False).simplify())
            If (retStep.last <> "") Then
                cTrigTxt = New TrigPolyStr(retStep.last)
                interTrigTxt = New TrigPolyStr(retStep.last)
            End If
        End If
        ' Matching is judged from interTrigTxt, the last text written by the chain above.
        If (Not checkIfDone(interTrigTxt.str)) Then
            cTrigTxt = New TrigPolyStr(sav)
            cTrigEqTxt = New EquationStr(savEq)
        End If
        Return retStep
    End Function
    ''' <summary>
    ''' Multiplies out a single-term working text with placeholders hidden and restored. It does not
    ''' update interTrigTxt; callers do that from the returned last step.
    ''' </summary>
    Public Function multiplyOutExpr() As StepHolder
        Dim retStep As New StepHolder(Nothing)

        Dim call1 As String
        Dim replacer As StepReplacer = New StepReplacer(False, True, "", False, False)
        Dim currStep As New StepHolder(Nothing)
        If (interTrigTxt.numberOfTerms = 1) Then
            call1 = replacer.replaceOutExpr(interTrigTxt)
            currStep.merge(New ComplexExprOper(call1, probInfo, False, False, False, False, False, False, False, False, False, False, False).multiplyOutExpr(True, False))
            Dim vari As String

            For Each vari In replacer.used
                currStep.replaceVarWithValue(vari, replacer(vari), "")
            Next
            retStep.merge(currStep)
        End If
        If (retStep.last <> "") Then
            retStep.labels.Add(interTrigTxt.str & ",mulitplyOutExpr")
        End If
        Return retStep
    End Function
    ''' <summary>
    ''' Resets to the left side, converts to sin/cos, then simplifies with placeholders. When
    ''' dontFactorExpr is set and the text changed, two more TrigPolyOper passes follow. A cleanup
    ''' pass comes after that, and divideEach runs if there is still no match.
    ''' </summary>
    Public Function simplify(ByVal dontFactorExpr As Boolean) As StepHolder
        Dim retStep As New StepHolder(Nothing)
        Dim call1 As String
        Dim replacer As StepReplacer = New StepReplacer(False, True, "", False, False)
        Dim currStep As New StepHolder(Nothing)
        interTrigTxt = New TrigPolyStr(cTrigTxt.str)
        retStep.merge(convertToSinCos())
        call1 = replacer.replaceOutExpr(interTrigTxt)
        currStep.merge(New PolyOper(call1, probInfo, False, False, False, False, False, False, dontFactorExpr, _
                     False, True, False, False, False, False).simplify())

        Dim vari As String

        For Each vari In replacer.used
            currStep.replaceVarWithValue(vari, replacer(vari), "")
        Next

        If (currStep.last <> "") Then
            ' The label records the already converted text. Concatenating the Boolean adds "True"
            ' or "False", for example ";;;TVsimplifyTrue".
            retStep.labels.Add(interTrigTxt.str & ";;;TVsimplify" & dontFactorExpr)
        End If
        retStep.merge(currStep)
        ' The extra passes run only when factoring was suppressed and the result differs from the
        ' left side.
        If (dontFactorExpr And retStep.last <> cTrigTxt.str) Then

            currStep = New TrigPolyOper(retStep.last, probInfo, False, False, False, False, False, False).simplify()
            retStep.merge(currStep)
            interTrigTxt = New TrigPolyStr(retStep.last)
            retStep.merge(New TrigPolyOper(retStep.last, probInfo, False, False, True, False, False, False).simplify())
            interTrigTxt = New TrigPolyStr(retStep.last)
        End If
        retStep.merge(minimize())
        If (Not checkIfDone(retStep.last)) Then
            ' Passing the last text makes divideEach use it instead of cTrigTxt and mark its label
            ' as a last step.
            retStep.merge(divideEach(retStep.last))
        End If
        Return retStep
    End Function
    
    ''' <summary>
    ''' Works only on a single-term fraction, taken from ins or, when ins is empty, from cTrigTxt.
    ''' It divides with placeholders hidden, converts to sin/cos, then tries cleanup and a
    ''' placeholder simplify, returning as soon as a match appears.
    ''' </summary>
    Private Function divideEach(Optional ByVal ins As String = "") As StepHolder
        Dim retStep As New StepHolder(Nothing)
        Dim call1 As String
        Dim replacer As StepReplacer = New StepReplacer(False, True, "", False, False)
        Dim vari As String
        Dim intermText As String
        Dim temporaryStr As TrigPolyStr
        If (ins <> "") Then
            temporaryStr = New TrigPolyStr(ins)

        Else
            temporaryStr = New TrigPolyStr(cTrigTxt.str)
        End If
        If (temporaryStr.numberOfTerms = 1 And temporaryStr.hasFraction) Then


            interTrigTxt = New TrigPolyStr(temporaryStr.str)
            call1 = replacer.replaceOutExpr(New ComplexPolyStr(temporaryStr.str))
            retStep.merge(New ComplexPolyOper(call1, probInfo, False, False, True, False, False, False, False, False, False, _
                                    False, False).divideExpr(False))


            For Each vari In replacer.used
                retStep.replaceVarWithValue(vari, replacer(vari), "")
            Next
            If (retStep.last <> "") Then
                interTrigTxt = New TrigPolyStr(retStep.last)
                ' The label name tells whether the input came from a caller's last step or from
                ' the left side.
                If (ins <> "") Then
                    retStep.labels.Add(temporaryStr.str & ";;;divideEachLastStep")
                Else
                    retStep.labels.Add(temporaryStr.str & ";;;divideEach")
                End If

            End If
            retStep.merge(New TrigPolyOper(interTrigTxt.str, probInfo, False, False, False, _
                                                      False, False, False).convertToSinCos)
            If (retStep.last <> "") Then
                interTrigTxt = New TrigPolyStr(retStep.last)
                ' Saves the converted text before minimize changes it, so the simplify attempt
                ' below starts from the conversion rather than from the cleaned result.
                intermText = retStep.last
                retStep.merge(minimize())
                If (checkIfDone(retStep.last)) Then
                    Return retStep
                End If
                call1 = replacer.replaceOutExpr(New ComplexPolyStr(intermText))
                retStep.merge(New PolyOper(call1, probInfo, False, False, False, False, True, False, False, False, True, _
                                            False, False, False, False).simplify())


                For Each vari In replacer.used
                    retStep.replaceVarWithValue(vari, replacer(vari), "")
                Next
                If (retStep.last <> "") Then
                    interTrigTxt = New TrigPolyStr(retStep.last)
                End If
                retStep.merge(minimize())
                If (checkIfDone(retStep.last)) Then
                    Return retStep
                End If


            End If
            retStep.merge(minimize())
        End If
       
        Return retStep
    End Function
    ''' <summary>
    ''' For a single-term fraction whose numerator and denominator each consist of one parenthesized
    ''' factor with no trig factor, it converts every term inside the groups separately. The
    ''' numerator is done first and then the denominator.
    ''' </summary>
    Private Function convertToTanCot() As StepHolder
        Dim fract As TrigExprStr
        Dim retStep As New StepHolder(Nothing)
        Dim interStep As StepHolder
        Dim insert As String
        Dim currStep As New StepHolder(Nothing)
        Dim exprNum As ExprStr

        Dim exprDen As ExprStr

        If (interTrigTxt.numberOfTerms = 1) Then
            fract = New TrigExprStr(interTrigTxt.getExpr(0).str)
            If Not fract.numerator.hasTrigFactor And Not fract.denominator.hasTrigFactor Then
                If (fract.numerator.factorCount = 1 And fract.denominator.factorCount = 1) Then
                    ' Each recorded step is wrapped so it shows the whole fraction: the numerator
                    ' group is followed by ")/" and the denominator.
                    retStep.startPoly = "("
                    retStep.endPoly = ")/" & fract.denominator.str
                    For Each exprNum In fract.numerator.getFactor(0).insideParen.getExprAll()
                        currStep.endPoly = fract.numerator.getFactor(0).insideParen.getRemainingExpr(exprNum)
                        ' insert collects the terms already converted. Together with endPoly,
                        ' which holds the group's remaining terms, each step shows the full group
                        ' with one term rewritten.
                        currStep.startPoly = insert
                        interStep = New TrigExprOper(exprNum.str, probInfo, False, False, False, False).convertToTanCot()
                        currStep.merge(interStep)
                        If (interStep.last <> "") Then
                            insert = insert & interStep.last
                        Else
                            insert = insert & exprNum.str

                        End If
                    Next
                    retStep.merge(currStep)
                    ' The fraction is reparsed from the latest step so the denominator pass keeps
                    ' the converted numerator.
                    fract = New TrigExprStr(retStep.last)
                    retStep.startPoly = fract.numerator.str & "/("
                    retStep.endPoly = ")"
                    insert = ""
                    currStep = New StepHolder(Nothing)
                    For Each exprDen In fract.denominator.getFactor(0).insideParen.getExprAll()
                        currStep.endPoly = fract.denominator.getFactor(0).insideParen.getRemainingExpr(exprDen)
                        currStep.startPoly = insert
                        interStep = New TrigExprOper(exprDen.str, probInfo, False, False, False, False).convertToTanCot()
                        currStep.merge(interStep)
                        If (interStep.last <> "") Then
                            insert = insert & interStep.last
                        Else
                            insert = insert & exprDen.str
                        End If
                    Next
                    retStep.merge(currStep)

                End If
            End If
        End If
        If (retStep.last <> "") Then

            retStep.labels.Add(interTrigTxt.str & ",convertToTanCot")
        End If
        Return retStep
    End Function
    ''' <summary>
    ''' Converts interTrigTxt to sines and cosines. When that changes something, the step is labeled
    ''' and interTrigTxt advances, which is what lets calls chain.
    ''' </summary>
    Private Function convertToSinCos() As StepHolder
        Dim retStep As New StepHolder(Nothing)
        retStep.merge(New TrigPolyOper(interTrigTxt.str, probInfo, False, False, False, False, False, False).convertToSinCos())

        If (retStep.last <> "") Then
            retStep.labels.Add(interTrigTxt.str & ",convertToSinCos")
            interTrigTxt = New TrigPolyStr(retStep.last)
        End If

        Return retStep
    End Function
    ''' <summary>
    ''' Simplifies the left side, then tries Pythagorean substitution on it. The new left side is
    ''' kept only on a match; otherwise cTrigTxt is restored and an empty holder is returned.
    ''' </summary>
    Private Function simplifySubInPhy() As StepHolder
        Dim retStep As New StepHolder(Nothing)
        Dim orig As String
        Dim currStep As New StepHolder(Nothing)
        orig = cTrigTxt.str
        currStep.merge(New TrigPolyOper(cTrigTxt.str, probInfo, False, True, False, False, False, False).simplify())
        If (currStep.last <> "") Then
            ' subInPyth is called without an argument, so it reads cTrigTxt; the simplified text
            ' must be stored there first.
            cTrigTxt = New TrigPolyStr(currStep.last)

            currStep.merge(subInPyth())
            If (checkIfDone(currStep.last)) Then
                retStep.merge(currStep)
            Else
                cTrigTxt = New TrigPolyStr(orig)
            End If
        End If
        Return retStep
    End Function
    ''' <summary>
    ''' Rewrites sums or differences in the left side and then tries rationalizing. Success returns
    ''' the steps; failure returns an empty holder.
    ''' </summary>
    Private Function sumDiffThenSimplifyorRationalize() As StepHolder
        Dim retStep As New StepHolder(Nothing)
        Dim currStep As New StepHolder(Nothing)
        Dim savedTxt As String
        currStep.merge(New TrigPolyOper(cTrigTxt.str, probInfo, False, False, False, False, False, False).sumDiff())

        If (currStep.last <> "") Then
            savedTxt = cTrigTxt.str
            ' rationalizeNumDen reads cTrigTxt, so the rewritten text must be stored there before
            ' the call.
            cTrigTxt = New TrigPolyStr(currStep.last)
            currStep.merge(rationalizeNumDen())
            If (checkIfDone(currStep.last)) Then


                retStep.merge(currStep)
                Return retStep

            Else
                ' With no match, cTrigTxt is restored to savedTxt, so later strategies in verify
                ' start from the original left side.
                cTrigTxt = New TrigPolyStr(savedTxt)


            End If


        End If
        Return retStep
    End Function
    ''' <summary>
    ''' For a single fraction with one factor above and one below, it tries each placeholder
    ''' variable as a common divisor of every term. It simplifies both halves, restores the
    ''' placeholders, converts to tan/cot, and returns the first attempt that matches. An empty
    ''' holder means no divisor worked.
    ''' </summary>
    Private Function divideEachByOneTerm() As StepHolder
        Dim retStep As New StepHolder(Nothing)
        Dim leftSide As String
        Dim rightSide As String
        Dim partOne As PolyStr
        Dim partTwo As PolyStr
        Dim fractionBothSides As TrigExprStr
        Dim forReplace As String
        Dim insert As String
        Dim replacer As StepReplacer = New StepReplacer(False, True, "", False, False)
        Dim currStep As New StepHolder(Nothing)
        Dim leftStep As StepHolder
        Dim rightStep As StepHolder
        Dim expr As ComplexExprStr
        If (New PolyStr(cTrigTxt.str).numberOfTerms = 1) Then
            fractionBothSides = New TrigExprStr(cTrigTxt.str)
            If (fractionBothSides.numerator.factorCount = 1 And fractionBothSides.denominator.factorCount = 1) Then
                ' Placeholders reduce each parenthesized group to plain terms. Only groups that
                ' are not complex after this are divided.
                forReplace = replacer.replaceOutExpr(New ComplexExprStr(fractionBothSides.str))
                partOne = New ComplexExprStr(forReplace).numerator.getFactor(0).insideParen
                partTwo = New ComplexExprStr(forReplace).denominator.getFactor(0).insideParen


                If Not partOne.isComplex And Not partTwo.isComplex Then

                    For Each vari As String In replacer.used

                        currStep = New StepHolder(Nothing)
                        leftSide = ""
                        rightSide = ""
                        insert = "("
                        ' Term texts are joined as they stand. If the numerator terms were a and
                        ' +b and the divisor v, insert would start "(a/v+b/v)".
                        For Each term As ExprStr In partOne.getExprAll
                            insert = insert & term.str & "/" & vari
                            leftSide = leftSide & term.str & "/" & vari
                        Next
                        insert = insert & ")/("
                        For Each term2 As ExprStr In partTwo.getExprAll
                            insert = insert & term2.str & "/" & vari

                            rightSide = rightSide & term2.str & "/" & vari
                        Next

                        insert = insert & ")"
                        currStep.add(insert, "Divide each term in the expression by #" & vari & "#.", 1, "", "", False, False, False)
                        expr = New ComplexExprStr(insert)
                        currStep.endPoly = ")/" & expr.denominator.str
                        ' The wrapping lets numerator steps show the untouched denominator, and
                        ' denominator steps show the simplified numerator.
                        currStep.startPoly = "("


                        leftStep = New SimplePolyOper(leftSide, probInfo, False, False, True, False, False, False, False, _
                                                False, False, False, False, False).simplify()
                        currStep.merge(leftStep)
                        currStep.startPoly = "(" & leftStep.last & ")/("
                        currStep.endPoly = ")"
                        rightStep = New SimplePolyOper(rightSide, probInfo, False, False, True, False, False, False, False, _
                                          False, False, False, False, False).simplify()
                        currStep.merge(rightStep)
                        For Each varia As String In replacer.used
                            currStep.replaceVarWithValue(varia, replacer(varia), "")
                        Next
                        ' convertToTanCot reads interTrigTxt, so the rebuilt fraction is stored
                        ' there first.
                        interTrigTxt = New TrigPolyStr(currStep.last)
                        currStep.startPoly = ""
                        currStep.endPoly = ""
                        currStep.merge(convertToTanCot())
                        If (checkIfDone(currStep.last)) Then
                            currStep.labels.Add(cTrigTxt.str & ",divideEachByOneTerm")
                            Return currStep
                        End If


                    Next
                End If
            End If
        End If
        Return retStep
    End Function
    ''' <summary>
    ''' Factors the starting text and succeeds if that matches. Otherwise it simplifies, then runs a
    ''' non-recursive verifier on "factored=right". For a multi-term left side it also converts to
    ''' sin/cos and recurses on the converted text. Any failure returns an empty holder, discarding
    ''' partial steps.
    ''' </summary>
    Private Function factorVerify(ByVal starting As String) As StepHolder
        Dim retStep As New StepHolder(Nothing)
        interTrigTxt = New TrigPolyStr(starting)
        retStep = factor()
        If (retStep.last <> "" And cTrigTxt.str <> retStep.last) Then
            If (checkIfDone(retStep.last)) Then

                Return retStep
            Else
                retStep.merge(New PolyOper(retStep.last, probInfo, False, False, False, False, False, False, False, _
                                False, True, True, False, False, False).simplify())
                If Not (checkIfDone(retStep.last)) Then
                    ' The inner verifier has noRecursive True, so it will not swap sides or start
                    ' another chain of verifiers.
                    retStep.merge(New TrigVerifier(retStep.last & "=" & cTrigEqTxt.rightSide.str, probInfo, True).verify)
                    If (checkIfDone(retStep.last)) Then
                        Return retStep
                    End If
                Else

                    Return retStep
                End If

            End If

        End If
        If (cTrigTxt.numberOfTerms > 1) Then
            ' factor changed interTrigTxt, so it is reset to the left side before conversion.
            interTrigTxt = New TrigPolyStr(cTrigTxt.str)
            retStep = convertToSinCos()
            ' Recursion stops when conversion yields the starting text. For example, the outer
            ' call starts at L and converts to C; the inner call starts at C, converts L to C
            ' again, and the guard fails.
            If (retStep.last <> cTrigTxt.str And retStep.last <> "" And retStep.last <> starting) Then
                interTrigTxt = New TrigPolyStr(retStep.last)
                retStep.merge(factorVerify(retStep.last))
                If (checkIfDone(retStep.last)) Then
                    Return retStep
                End If
            End If
        End If

        Return New StepHolder(Nothing)
    End Function
    Private Function factorSubFactor() As StepHolder
        Dim retStep As New StepHolder(Nothing)
        Dim call1 As String
        Dim replacer As StepReplacer = New StepReplacer(False, False, "", False, False)
        Dim currStep As New StepHolder(Nothing)
        Dim interTemp As ComplexFactorStr


        interTrigTxt = New TrigPolyStr(cTrigTxt.str)
        currStep.merge(New PolyOper(interTrigTxt.str, probInfo).factor())
        If (currStep.last <> cTrigTxt.str And currStep.last <> "") Then
            interTrigTxt = New TrigPolyStr(currStep.last)
        End If
        currStep.merge(convertToSinCos())
        currStep.merge(New PolyOper(currStep.last, probInfo).factor())
        If (currStep.last <> cTrigTxt.str And currStep.last <> "") Then
            interTrigTxt = New TrigPolyStr(currStep.last)
        End If


        call1 = replacer.replaceOutExpr(interTrigTxt)

        interTemp = New ComplexFactorStr(call1)
        currStep.merge(New ComplexExprOper(call1, probInfo, False, False, True, False, False, False, False, False, False, False, False).simplify())

        Dim vari As String

        For Each vari In replacer.used
            currStep.replaceVarWithValue(vari, replacer(vari), "")
        Next

        Return currStep
    End Function

    'If the starting polynomial and the rightside have the same number of terms
    'then see if each term matches on both the left and the right
    Private Function checkIfDone(ByVal inPoly As String) As Boolean
        Dim fracts As Boolean
        Dim cRightStr As EquationStr
        Dim parCallText As String
        Dim replacer As StepReplacer = New StepReplacer(False, True, "", False, False)
        ' Strips the formatting markers used in step text, and turns the exponent markers into ^
        ' so they compare as plain expressions.
        inPoly = inPoly.Replace("<X>", "").Replace("<x>", "").Replace("<E>", "^").Replace("<e>", "^")
        parCallText = replacer.replaceOutExpr(New ComplexPolyStr(cTrigEqTxt.rightSide.str))


        Dim currStep As StepHolder
        Dim var As String
        If (Not New PolyStr(parCallText).isComplex) Then
            currStep = New SimplePolyOper(parCallText, probInfo, False, False, False, False, False, True, False, _
                                False, False, False, False, False).simplify()
        Else
            currStep = New ComplexExprOper(parCallText, probInfo, False, False, False, False, True, False, False, _
                                        False, False, False, False).simplifyInside(True)
        End If


        For Each var In replacer.used
            currStep.replaceVarWithValue(var, replacer(var), "")
        Next
        Dim first As TrigPolyStr

        If (currStep.last <> "") Then
            first = New TrigPolyStr(currStep.last)
        Else
            ' If the right side yields no simplification, a second PolyOper attempt is made only
            ' when the left side contains parentheses. Otherwise the raw right side is used.
            If (cTrigTxt.parenDepth > 0) Then
                currStep = New PolyOper(parCallText, probInfo, False, False, False, False, True, False, False, _
                                False, True, False, False, False, False).simplify()

                If (currStep.last <> "") Then
                    first = New TrigPolyStr(currStep.last)
                Else
                    first = New TrigPolyStr(cTrigEqTxt.rightSide.str)
                End If
            Else
                first = New TrigPolyStr(cTrigEqTxt.rightSide.str)
            End If
        End If
        parCallText = replacer.replaceOutExpr(New ComplexPolyStr(inPoly))

        If (Not New PolyStr(parCallText).isComplex) Then
            currStep = New SimplePolyOper(parCallText, probInfo, False, False, False, False, False, True, False, _
                                False, False, False, False, False).simplify()
        Else
            currStep = New ComplexExprOper(parCallText, probInfo, False, False, False, False, True, False, False, _
                                        False, False, False, False).simplifyInside(True)
        End If

        For Each var In replacer.used
            currStep.replaceVarWithValue(var, replacer(var), "")
        Next

        Dim second As TrigPolyStr
        If (currStep.last <> "") Then
            second = New TrigPolyStr(currStep.last)
        Else
            second = New TrigPolyStr(inPoly)
        End If
        Dim unRep As New StepReplacer
        ' Placeholdering both sides as one equation gives them shared names, so equal
        ' subexpressions become equal text.
        parCallText = unRep.replaceOutEq(New EquationStr(first.str & "=" & second.str))

        cRightStr = New EquationStr(parCallText)
        parCallText = cRightStr.leftSide.str & cRightStr.equal & cRightStr.rightSide.str
        Dim leftSbd As StepHolder
        Dim rightSbd As StepHolder
        ' fracts stays False unless this block sets it.
        If (cRightStr.leftSide.numberOfTerms = cRightStr.rightSide.numberOfTerms) Then
            leftSbd = New PolyOper(cRightStr.leftSide.str, probInfo).simplify()
            If (leftSbd.last <> "") Then
                parCallText = leftSbd.last
            Else
                parCallText = cRightStr.leftSide.str
            End If
            parCallText = parCallText & cRightStr.equal
            rightSbd = New PolyOper(cRightStr.rightSide.str, probInfo).simplify()
            If (rightSbd.last <> "") Then
                parCallText = parCallText & rightSbd.last
            Else
                parCallText = parCallText & cRightStr.rightSide.str
            End If
            cRightStr = New EquationStr(parCallText)
            ' A match means either the two texts agree after replaceFrontPlus, or the sides agree
            ' after this extra simplification.
            If (first.initStr.replaceFrontPlus() = second.initStr.replaceFrontPlus()) Then
                fracts = True
            ElseIf (cRightStr.leftSide.str = cRightStr.rightSide.str) Then
                fracts = True
            Else
                fracts = False
            End If
        End If
        Return fracts
    End Function
    
    ''' <summary>
    ''' Runs the Pythagorean identity check on interTrigTxt. It advances the working text and adds a
    ''' label only when the result is non-empty and differs from the left side.
    ''' </summary>
    Private Function checkForPhythIden() As StepHolder
        Dim retStep As New StepHolder(Nothing)
        Dim orig As String = interTrigTxt.str
        retStep.merge(New TrigPolyOper(interTrigTxt.str, probInfo, False, False, False, False, False, False).checkForPhythag())
        If (retStep.last <> cTrigTxt.str And retStep.last <> "") Then
            interTrigTxt = New TrigPolyStr(retStep.last)
            retStep.labels.Add(orig & ",checkForPhythIden")
        End If
        Return retStep
    End Function
    ''' <summary>
    ''' Works like the first part of genericSubAndSimplify, but trig subexpressions are not hidden
    ''' behind placeholders (noTrigSubVars). The label appends both flags; for example, False and
    ''' True give ";;;newSimplifyFalseTrue".
    ''' </summary>
    Public Function newSimplify(ByVal dontFactor As Boolean, Optional ByVal nosincos As Boolean = False) As StepHolder

        Dim retStep As New StepHolder(Nothing)
        Dim call1 As String
        Dim replacer As StepReplacer = New StepReplacer(False, False, "", False, False)
        Dim currStep As New StepHolder(Nothing)

        replacer.noTrigSubVars = True
        call1 = replacer.replaceOutExpr(interTrigTxt)

        currStep.merge(New PolyOper(call1, probInfo, False, False, False, False, False, False, dontFactor, _
            False, False, False, False, nosincos, False).simplify())
        Dim vari As String

        For Each vari In replacer.used
            currStep.replaceVarWithValue(vari, replacer(vari), "")
        Next
        retStep.merge(currStep)
        If (retStep.last <> cTrigTxt.str And retStep.last <> "") Then
            retStep.labels.Add(interTrigTxt.str & ";;;newSimplify" & dontFactor & nosincos)
            interTrigTxt = New TrigPolyStr(retStep.last)
           


        End If
        Return retStep
    End Function
    ''' <summary>
    ''' For each term index of the left side, it tries a Pythagorean substitution on that term, then
    ''' simplifies, cleans up and checks. It returns the first attempt that matches, otherwise the
    ''' last attempt's steps.
    ''' </summary>
    Private Function subInPyth(Optional ByVal ins As String = "") As StepHolder
        Dim retStep As New StepHolder(Nothing)
        Dim call1 As String
        Dim replacer As StepReplacer = New StepReplacer(False, True, "", False, False)
        Dim currStep As New StepHolder(Nothing)

        If (ins = "") Then
            interTrigTxt = New TrigPolyStr(cTrigTxt.str)
        Else
            interTrigTxt = New TrigPolyStr(ins)
        End If
        ' With two left-side terms the indices are 0 and 1. interTrigTxt is not reset between
        ' indices, so a later attempt acts on the text left by an earlier one.
        For i As Integer = 0 To cTrigTxt.numberOfTerms - 1
            ' Steps from an earlier failed index are discarded; only the current attempt's steps
            ' are kept.
            retStep = New StepHolder(Nothing)
            currStep = New TrigPolyOper(interTrigTxt.str, probInfo, False, False, False, False, False, False).subInPythag(i)
            If (currStep.last <> "") Then
                retStep.merge(currStep)
                If (ins <> "") Then
                    retStep.labels.Add(interTrigTxt.str & ";;;subInPythLastStep")
                Else
                    retStep.labels.Add(interTrigTxt.str & ";;;subInPyth")
                End If
                call1 = replacer.replaceOutExpr(New PolyStr(currStep.last))

                currStep = New PolyOper(call1, probInfo).simplify()
                If (currStep.last <> "") Then


                    Dim vari As String
                    For Each vari In replacer.used
                        currStep.replaceVarWithValue(vari, replacer(vari), "")
                    Next
                    retStep.merge(currStep)
                    interTrigTxt = New TrigPolyStr(currStep.last)
                End If
                retStep.merge(minimize())
                If (checkIfDone(retStep.last)) Then
                    Return retStep
                End If
            End If
        Next
        Return retStep
    End Function
    ''' <summary>
    ''' For a single-term fraction it first rationalizes the numerator, applies the Pythagorean
    ''' check, divides and cleans up. If that fails, it starts over by rationalizing the
    ''' denominator, applying the Pythagorean check and simplifying. When that simplification does
    ''' not match, dividing, cleanup and factoring rounds follow.
    ''' </summary>
    Private Function rationalizeNumDen() As StepHolder
        Dim retStep As New StepHolder(Nothing)

        If cTrigTxt.numberOfTerms = 1 And cTrigTxt.hasFraction Then
            retStep.merge(New TrigExprOper(cTrigTxt.str, probInfo, False, False, False, False).rationalizeNumerator())
            If retStep.last <> "" Then interTrigTxt = New TrigPolyStr(retStep.last)
            retStep.merge(New TrigExprOper(interTrigTxt.str, probInfo, False, False, False, False).checkForPhythag())
            If Not checkIfDone(retStep.last) Then
                retStep.merge(divideEach(retStep.last))
                retStep.merge(minimize())
                If Not checkIfDone(retStep.last) Then
                    interTrigTxt = New TrigPolyStr(cTrigTxt.str)
                    ' The numerator attempt is discarded, so only the denominator attempt's steps
                    ' are returned.
                    retStep = New StepHolder(Nothing)
                    retStep.merge(New TrigExprOper(cTrigTxt.str, probInfo, False, False, False, False).rationalizeDenominator())
                    If retStep.last <> "" Then interTrigTxt = New TrigPolyStr(retStep.last)
                    retStep.merge(New TrigExprOper(interTrigTxt.str, probInfo, False, False, False, False).checkForPhythag())
                    interTrigTxt = New TrigPolyStr(retStep.last)
                    If Not checkIfDone(retStep.last) Then
                        Dim denStep As StepHolder = New PolyOper(retStep.last, probInfo, False, False, False, _
                                                        False, True, False, False, False, True, False, False, False, False).simplify
                        ' When the simplified text already matches, it is merged as the final
                        ' step; otherwise further rounds continue from it.
                        If (Not checkIfDone(denStep.last)) Then
                            retStep.merge(denStep)
                            interTrigTxt = New TrigPolyStr(retStep.last)
                            retStep.merge(divideEach(denStep.last))
                            interTrigTxt = New TrigPolyStr(retStep.last)
                            retStep.merge(minimize())
                            interTrigTxt = New TrigPolyStr(retStep.last)
                            retStep.merge(factor())
                            If (Not checkIfDone(retStep.last)) Then
                                interTrigTxt = New TrigPolyStr(retStep.last)
                                retStep.merge(minimizeAll())
                                If (Not checkIfDone(retStep.last)) Then
                                    retStep.merge(factor())
                                End If
                            End If
                        Else
                            retStep.merge(denStep)

                        End If
                    End If
                End If
            End If
        End If
        Return retStep
    End Function

    ''' <summary>
    ''' Cleans each term on its own. startPoly holds the terms already processed and endPoly the
    ''' terms still untouched, so every recorded step shows the whole polynomial. For terms A and B,
    ''' cleaning A is shown before B, and cleaning B is shown after A's result.
    ''' </summary>
    Private Function minimize() As StepHolder
        Dim stepSoFar As New StepHolder(Nothing)
        Dim retStep As New StepHolder(Nothing)
        Dim insert As String
        For Each Expr As TrigExprStr In interTrigTxt.getExprAll
            stepSoFar = New TrigExprOper(Expr.str, probInfo, False, False, False, False).cleanup()
            retStep.startPoly = insert
            retStep.endPoly = interTrigTxt.getRemainingExpr(Expr)
            If stepSoFar.last <> "" Then
                retStep.labels.Add(interTrigTxt.str & ",minimize")
                retStep.merge(stepSoFar)


                ' Nothing concatenates as an empty string, so insert needs no initial value.
                insert = insert & stepSoFar.last
            Else
                insert = insert & Expr.str
            End If

        Next
        If retStep.last <> "" Then
            interTrigTxt = New TrigPolyStr(retStep.last)
        End If
        Return retStep
    End Function
    ''' <summary>
    ''' Same per-term scheme as minimize using cleanupAllNoDenom, but with one label added after all
    ''' terms instead of one per changed term.
    ''' </summary>
    Private Function minimizeAll() As StepHolder
        Dim stepSoFar As New StepHolder(Nothing)
        Dim retStep As New StepHolder(Nothing)
        Dim insert As String
        For Each Expr As TrigExprStr In interTrigTxt.getExprAll
            stepSoFar = New TrigExprOper(Expr.str, probInfo, False, False, False, False).cleanupAllNoDenom()
            retStep.startPoly = insert
            retStep.endPoly = interTrigTxt.getRemainingExpr(Expr)
            If stepSoFar.last <> "" Then

                retStep.merge(stepSoFar)


                insert = insert & stepSoFar.last
            Else
                insert = insert & Expr.str
            End If

        Next
        If retStep.last <> "" Then
            retStep.labels.Add(interTrigTxt.str & ",minimizeAll")
            interTrigTxt = New TrigPolyStr(retStep.last)
        End If
        Return retStep
    End Function
    ''' <summary>
    ''' Factors interTrigTxt as a plain polynomial, or, for a single complex term, with
    ''' factorAndReduce. A multi-term complex text is not factored here. Cleanup, sin/cos factoring
    ''' and the Pythagorean check follow in every case.
    ''' </summary>
    Private Function factor() As StepHolder
        Dim retStep As New StepHolder(Nothing)
        Dim retText As String
        ' Built with the default constructor, unlike the other helpers' replacers.
        Dim replacer As StepReplacer = New StepReplacer
        retText = replacer.replaceOutExpr(New ComplexPolyStr(interTrigTxt.str))
        If Not New PolyStr(retText).isComplex Then
            retStep.merge(New SimplePolyOper(retText, probInfo, False, False, True, False, False, False, False, False, False, False, False, False).factor())
            If retStep.last <> "" Then
                retStep.labels.Add(interTrigTxt.str & ",factor")
            End If
            Dim vari As String

            For Each vari In replacer.used
                retStep.replaceVarWithValue(vari, replacer(vari), "")
            Next
            If retStep.last <> "" Then interTrigTxt = New TrigPolyStr(retStep.last)
        ElseIf (interTrigTxt.numberOfTerms = 1) Then

            retStep.merge(New TrigExprOper(retText, probInfo, False, False, False, False).factorAndReduce())


            Dim vari As String

            For Each vari In replacer.used
                retStep.replaceVarWithValue(vari, replacer(vari), "")
            Next
            If retStep.last <> "" Then
                retStep.labels.Add(interTrigTxt.str & ",factorAndReduce")
            End If
            If retStep.last <> "" Then interTrigTxt = New TrigPolyStr(retStep.last)

        End If

        retStep.merge(minimize())
        'factor sins and cosines out
        retStep.merge(New ComplexFactorOper(interTrigTxt.str, probInfo, False, False).factor)
        retStep.merge(checkForPhythIden())
        ' Runs only when the working text has no sin or cos but the right side does. basicSimplify
        ' restarts from cTrigTxt, so its steps continue from the left side rather than from the
        ' factored text.
        If (Not interTrigTxt.hasSin And Not interTrigTxt.hasCos And (cTrigEqTxt.rightSide.hasSin Or cTrigEqTxt.rightSide.hasCos)) Then
            retStep.merge(convertToSinCos)
            retStep.merge(basicSimplify)
        End If
        Return retStep
    End Function
   
    
End Class
