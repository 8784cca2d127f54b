''' <summary>
''' Simplifies, factors and rewrites a sum of trigonometric terms held as a TrigPolyStr, and records
''' each change as a StepHolder of displayed steps with labels. Most methods share one pattern: they
''' walk the terms of cTrigTxt, hand each term to TrigExprOper or ExprOper, join the rewritten terms
''' with the untouched ones, then reload cTrigTxt from the last step, so each call sees the result
''' of the one before. Polynomial work swaps trig subexpressions for plain variables with
''' StepReplacer, runs PolyOper, and then puts the original subexpressions back. simplify drives the
''' whole pipeline: Pythagorean and double-angle identities, polynomial simplification, factoring,
''' and a trial sin/cos rewrite that is kept only under the acceptance test. The option flags set at
''' construction choose which stages run, and probInfo carries problem settings and double-angle
''' markers across calls.
''' </summary>
Public Class TrigPolyOper
    ''' <summary>
    ''' Current expression. Most public methods both read it and replace it with their last step, so
    ''' the order of calls decides what each method works on. It stays Nothing when the object is
    ''' built with the one-argument constructor.
    ''' </summary>
    Private cTrigTxt As TrigPolyStr
    ''' <summary>
    ''' When True, simplify keeps a sin/cos rewrite only if checkSimpler approves it, and simplify
    ''' ends with a second minimize pass.
    ''' </summary>
    Dim _orig As Boolean
    Dim _noSinCos As Boolean
    ''' <summary>
    ''' Passed on to TrigExprOper. When True and the problem is not calculus, doubleAngles runs in
    ''' simplifyPoly and in phyIndentities.
    ''' </summary>
    Dim _noDoubleTriple As Boolean
    Dim _doubleAngles As Boolean
    Dim _divideIt As Boolean
    Dim _noMinimize As Boolean
    Dim _sinCosOnly As Boolean
    Dim probInfo As ProblemInfo

    ''' <summary>
    ''' Leaves cTrigTxt unset, so an instance built this way can only use members that never read
    ''' the expression.
    ''' </summary>
    Public Sub New(ByVal pInfo As ProblemInfo)
        probInfo = pInfo
    End Sub

    ''' <summary>
    ''' Parses inStr into cTrigTxt and stores the option flags that steer simplify and its helper
    ''' stages. Every flag defaults to False, which enables every stage.
    ''' </summary>
    Public Sub New(ByVal inStr As String, ByVal pInfo As ProblemInfo, Optional ByVal orig As Boolean = False, Optional ByVal noSinCos As Boolean = False, Optional ByVal noDoubleTriple As Boolean = False, Optional ByVal divideIt As Boolean = False, Optional ByVal noMinimize As Boolean = False, Optional ByVal convertToSincCosOnly As Boolean = False)
        cTrigTxt = New TrigPolyStr(inStr)
        probInfo = pInfo
        _orig = orig
        _noSinCos = noSinCos
        _noDoubleTriple = noDoubleTriple
        _divideIt = divideIt
        _noMinimize = noMinimize
        _sinCosOnly = convertToSincCosOnly
    End Sub

    ''' <summary>
    ''' Wraps simplify in a fresh StepHolder, so the caller gets the same steps and labels that
    ''' simplify produces.
    ''' </summary>
    Public Function simplifyForLimit() As StepHolder
        Dim steps As New StepHolder
        steps.merge(simplify())
        Return steps
    End Function

    ''' <summary>
    ''' Runs the full pipeline in this order: an optional minimize, Pythagorean passes, and
    ''' polynomial simplification twice unless _sinCosOnly is set. Then, while trig remains and the
    ''' problem is not complete, it factors and tries a sin/cos rewrite. textChange keeps the
    ''' starting text for the closing label.
    ''' </summary>
    Public Function simplify() As StepHolder
        Dim textChange As String = cTrigTxt.str
        ' sinCosFirst is always True here, so both simplifyPoly calls below skip the sin/cos
        ' conversion. doSinCosPhy is always False, so the later trial call converts to sine and
        ' cosine unless _noSinCos is set.
        Dim sinCosFirst As Boolean = True
        Dim doSinCosPhy As Boolean = False
        Dim returnStep As New StepHolder
        If _noMinimize = False Then
            returnStep.merge(minimize())
        End If
        ' The per-term Pythagorean check runs first, then the whole-expression identities that
        ' pair terms such as sin² and cos². Both reload cTrigTxt.
        returnStep.merge(checkForPhythag())
        returnStep.merge(phyIndentities())
        ' _sinCosOnly skips both polynomial passes, so only minimize and the identity passes run
        ' before the trig stage below.
        If Not _sinCosOnly Then
            returnStep.merge(simplifyPoly(sinCosFirst Or _noSinCos))
            ' The identities are applied again because polynomial simplification can bring
            ' matching squared terms together. For example, sin²x+cos²x may only appear after like
            ' terms combine.
            If Not returnStep.problemComplete Then
                returnStep.merge(phyIndentities())
                returnStep.merge(simplifyPoly(True))
            End If
        End If

        ' Nothing more is done once a stage marks the problem complete. Otherwise the later stages
        ' run only while trig functions remain.
        If returnStep.problemComplete Then
        ElseIf cTrigTxt.hasTrig Then
            returnStep.merge(phyIndentities())
            If cTrigTxt.hasTrig Then
                ' factorPoly receives True here, so its term simplification does not convert to
                ' sine and cosine.
                returnStep.merge(factorPoly(sinCosFirst Or _noSinCos))
                If Not returnStep.problemComplete Then
                    Dim savedStr As String
                    Dim sinCossteps As New StepHolder
                    ' savedStr lets the trial rewrite be undone. Its steps go into a separate
                    ' holder and reach returnStep only if the rewrite is accepted.
                    savedStr = cTrigTxt.str
                    ' Trial rewrite: with _noSinCos False, this converts to sine and cosine before
                    ' simplifying, then applies the identities again.
                    sinCossteps.merge(simplifyPoly(doSinCosPhy Or _noSinCos))
                    sinCossteps.merge(phyIndentities())
                    ' The rewrite is kept when checkSimpler prefers it. It is also kept when
                    ' sin/cos conversion is allowed, the text actually changed and _orig is False.
                    ' With _orig True, only checkSimpler decides.
                    If checkSimpler(savedStr, sinCossteps.last) Or ((Not _noSinCos) And (savedStr <> sinCossteps.last) And Not _orig) Then
                        returnStep.merge(sinCossteps)
                    Else
                        ' On rejection, cTrigTxt is rebuilt from the saved text, because the trial
                        ' stages had already replaced it.
                        cTrigTxt = New TrigPolyStr(savedStr)
                    End If
                    returnStep.merge(phyIndentities())
                    ' With _orig set, a final minimize pass runs unless minimizing or sin/cos
                    ' conversion is switched off.
                    If _orig Then
                        If _noMinimize = False And _noSinCos = False Then
                            returnStep.merge(minimize())
                        End If
                    End If
                End If
            End If
        End If


        ' A label is added only when some step was produced. It records the starting text together
        ' with the option flags.
        If returnStep.last <> "" Then
            returnStep.labels.Add(textChange & ";;;simplify!" & _noSinCos.ToString & "!" & _noDoubleTriple.ToString & "!" & _doubleAngles.ToString & "!" & _divideIt.ToString & "!" & _noMinimize.ToString & "!" & _sinCosOnly.ToString)
        End If
        Return returnStep
    End Function

    ''' <summary>
    ''' Simplifies each term with sin/cos conversion allowed, reloads cTrigTxt from that result,
    ''' then runs minimize on it. The reload is needed because simplifyExpressions does not write
    ''' its joined result back to cTrigTxt.
    ''' </summary>
    Public Function simpThenMinimize() As StepHolder
        Dim returnSteps As New StepHolder
        returnSteps.merge(simplifyExpressions(False))
        If returnSteps.last <> "" Then
            cTrigTxt = New TrigPolyStr(returnSteps.last)
        End If
        returnSteps.merge(minimize())
        Return returnSteps
    End Function
    ''' <summary>
    ''' Factors the expression as a polynomial. Trig subexpressions are replaced by plain variables,
    ''' PolyOper factors the result, and then every step has the variables swapped back for the
    ''' original subexpressions.
    ''' </summary>
    Public Function factor() As StepHolder
        Dim returnStep As New StepHolder
        Dim replacedStr As String
        Dim tempStep As New StepHolder
        Dim items As String
        Dim replacer As StepReplacer
        replacer = New StepReplacer
        replacedStr = replacer.replaceOutExpr(New ComplexPolyStr(cTrigTxt.str))
        tempStep.merge(New PolyOper(replacedStr, probInfo, False, False, False, False, False, True, False, False, True, False, False, False, False).factor())
        ' The substitution runs over every step in tempStep, not only the last one, so each
        ' displayed step shows trig functions rather than replacement variables.
        For Each items In replacer.used
            tempStep.replaceVarWithValue(items, replacer(items))
        Next
        ' cTrigTxt changes only when factoring produced a step. If nothing changed, an empty
        ' holder is returned.
        If tempStep.last <> "" Then
            returnStep.merge(tempStep)
            cTrigTxt = New TrigPolyStr(returnStep.last)
        End If
        Return returnStep
    End Function

    ''' <summary>
    ''' Builds a worked derivation of the trigonometric form of a+bi. It adds two explanatory steps,
    ''' then the modulus √(a²+b²) simplified by PolyOper, then the angle from the inverse tangent of
    ''' b/a, then the final substituted form. When both parts are zero it returns a holder built
    ''' from Nothing.
    ''' </summary>
    Public Function convertToTrigForm() As StepHolder
        Dim realStr As String
        Dim complexStr As String
        Dim myReal, myComplex As ExprStr
        Dim moduleStr As String
        Dim moduleDenom As String
        Dim argStr As String
        Dim argDenom As String
        Dim returnStep As New StepHolder
        Dim mysEq, mysEqLabel, myModule As String
        ' Chr(7) is the character these labels use to display the angle, as the accompanying label
        ' text states.
        mysEq = "z=a+bi=|z|(cos" & Chr(7) & "+isin" & Chr(7) & ")"
        mysEqLabel = "This is the trigonometric form of a complex number where #|z|# is the modulus and #" & Chr(7) & "# is the angle created on the complex plane."
        returnStep.add(mysEq, mysEqLabel, 1)
        mysEqLabel = "The modulus of a complex number is the distance from the origin on the complex plane."
        mysEq = "|z|=~(a^2^+b^2^)~ where z=a+bi"
        returnStep.add(mysEq, mysEqLabel, 2)
        ' startPoly puts |z|= in front of the modulus steps. It is later switched to the angle
        ' prefix, then cleared for the final step.
        returnStep.startPoly = "|z|="
        mysEq = "~;2;("
        ' A single term is either purely imaginary or purely real, and the missing part becomes
        ' +0. With two or more terms, the first is read as the real part and the second term's
        ' coefficient of i as the imaginary part.
        If cTrigTxt.numberOfTerms = 1 Then
            myComplex = New ExprStr(cTrigTxt.str)
            If myComplex.hasImag Then
                realStr = "+0"
                complexStr = cTrigTxt.getExpr(0).getExprExceptVar("i").initStr.replaceFrontPlus
            Else
                realStr = cTrigTxt.getExpr(0).initStr.replaceFrontPlus
                complexStr = "+0"
            End If
        Else

            realStr = cTrigTxt.getExpr(0).initStr.replaceFrontPlus
            complexStr = cTrigTxt.getExpr(1).getExprExceptVar("i").initStr.replaceFrontPlus
        End If
        myReal = New ExprStr(realStr)
        myComplex = New ExprStr(complexStr)
        ' Fractions, negatives and roots are put in parentheses before squaring, so b=-3 gives
        ' (-3)^2 rather than -3^2. moduleDenom builds the ratio b/a for the inverse tangent using
        ' the same rule.
        If myComplex.isFraction Or myComplex.isNegative Or myComplex.hasRoot Then
            mysEq = mysEq & "+(" & complexStr & ")^2^"
            moduleDenom = "+(" & complexStr & ")"
        Else
            mysEq = mysEq & "+" & complexStr & "^2^"
            moduleDenom = "+" & complexStr
        End If
        ' When the real part is zero, argDenom is set to a fixed angle and the inverse-tangent
        ' step below is skipped. When both parts are zero, there is no angle and nothing to show.
        If myReal.isZero Then
            If myComplex.isZero Then
                Return New StepHolder(Nothing)
            Else
                moduleDenom = moduleDenom & "/" & realStr
                argDenom = "`/2"
            End If
        ElseIf myReal.isFraction Or myReal.isNegative Or myReal.hasRoot Then
            mysEq = mysEq & "+(" & realStr & ")^2^"
            moduleDenom = moduleDenom & "/(" & realStr & ")"
        ElseIf Not myReal.isZero Then
            mysEq = mysEq & "+" & realStr & "^2^"
            moduleDenom = moduleDenom & "/" & realStr
        End If
        mysEq = mysEq & ")~"
        ' When one part is zero, the modulus expression is replaced by the nonzero part alone. For
        ' example, 0+5i uses 5 rather than the root of a sum of squares.
        If myReal.isZero Then
            mysEq = myComplex.str
        ElseIf myComplex.isZero Then
            mysEq = myReal.str
        End If
        returnStep.add(mysEq, "Substitute the actual values of #a=" & realStr & "# and #b=" & complexStr & "#.", 1)
        returnStep.merge(New PolyOper(mysEq, probInfo).simplify())
        ' The modulus is read as the right side of the last step, parsed as an equation.
        myModule = New EquationStr(returnStep.last).rightSide.str
        mysEq = "@ata(" & moduleDenom & ")&"
        mysEqLabel = "The angle of the point on the complex plane is the inverse tangent of the complex portion over the real portion."
        returnStep.startPoly = Chr(7) & "="
        returnStep.add(mysEq, mysEqLabel, 2)
        ' argDenom is empty unless the real part was zero. If it is empty, TanOper computes the
        ' inverse tangent from b and a; otherwise the fixed angle is added as the step.
        If argDenom = "" Then
            returnStep.merge(New TanOper(mysEq, probInfo).inverse(complexStr, realStr))
        Else
            returnStep.add(argDenom, "Since the argument is undefined, the value of #T# is #" & argDenom & "#.", 2)
        End If
        argStr = New EquationStr(returnStep.last).rightSide.str
        ' An argument of 0 is shown as 360.
        If argStr = "0" Then
            argStr = "360"
        End If
        ' A modulus of +1 is left out, giving cos θ + i sin θ with no leading factor and no outer
        ' parentheses.
        If myModule <> "+1" Then
            mysEq = myModule & "(@cos(" & argStr & ")&+i@sin(" & argStr & ")&)"
        Else
            mysEq = "+@cos(" & argStr & ")&+i@sin(" & argStr & ")&"
        End If
        returnStep.startPoly = ""
        returnStep.add(mysEq, "Substitute the values of #" & Chr(7) & "=" & argStr & "# and #|z|=" & myModule & "#.", 2)
        Return returnStep
    End Function

    ''' <summary>
    ''' Applies TrigExprOper's sum/difference rewrite to each term and builds newTxt from the
    ''' rewritten and unchanged terms. Unlike most of the other per-term passes, it does not reload
    ''' cTrigTxt at the end.
    ''' </summary>
    Public Function sumDiff() As StepHolder
        Dim cStep As New StepHolder
        Dim tempStep As StepHolder
        Dim newTxt As String 'this is to be modified with expanded polys
        Dim sinTerm, cosTerm As TrigExprStr
        For Each sinTerm In cTrigTxt.getExprAll()
            tempStep = New TrigExprOper(sinTerm.str, probInfo, False).sumDiff
            ' Before each merge, startPoly and endPoly are set to the text already processed and
            ' the terms after the current one. This gives each term's steps their surrounding
            ' context.
            cStep.startPoly = newTxt
            cStep.endPoly = cTrigTxt.getRemainingExpr(sinTerm)
            If tempStep.last <> "" Then
                ' Each changed term adds one label: the starting text of the whole expression
                ' followed by the sumDiff marker.
                cStep.labels.Add(cTrigTxt.str & ",sumDiff")
                newTxt = newTxt & tempStep.last
            Else
                newTxt = newTxt & sinTerm.str

            End If
            cStep.merge(tempStep)
            ' Stops at the first term whose steps complete the problem, leaving the later terms
            ' unprocessed.
            If cStep.problemComplete Then
                Return cStep
            End If
        Next
        Return cStep
    End Function

    ''' <summary>
    ''' Simplifies the expression as a polynomial with trig subexpressions swapped for variables,
    ''' puts them back, and reloads cTrigTxt. The returned steps come only from that simplification.
    ''' </summary>
    Public Function trigToRect() As StepHolder
        Dim cStep As New StepHolder
        Dim tempStep As StepHolder
        Dim sinTerm, cosTerm As TrigExprStr
        Dim replacedStr As String
        Dim counter As Integer
        Dim realCounter As Integer
        Dim items As String
        Dim cosPoly, sinPoly As String
        Dim replacer As StepReplacer
        Dim realPoly As PolyStr
        replacer = New StepReplacer
        replacedStr = replacer.replaceOutExpr(cTrigTxt)
        cStep.merge(New PolyOper(replacedStr, probInfo).simplify())
        For Each items In replacer.used
            cStep.replaceVarWithValue(items, replacer(items))
        Next
        If cStep.last <> "" Then
            cTrigTxt = New TrigPolyStr(cStep.last)
        End If
        For Each sinTerm In cTrigTxt.getExprAll()
            If sinTerm.hasImag Then
                sinPoly = sinPoly & sinTerm.getExprExceptVar("i")
                counter = counter + 1
            Else
                cosPoly = cosPoly & sinTerm.str
                realCounter = realCounter + 1
            End If
        Next
        Return cStep
    End Function

    ''' <summary>
    ''' Decides whether newStr is a better form than original. checkNew holds original and checkOrig
    ''' holds newStr; the tests below follow what each variable contains, not its name.
    ''' </summary>
    Public Function checkSimpler(ByVal original As String, ByVal newStr As String) As Boolean
        Dim checkNew As New TrigPolyStr(original)
        Dim checkOrig As New TrigPolyStr(newStr)
        Dim termCountNew As Integer
        Dim termCountOrig, variableCount, sqrtCount As Integer
        Dim cleanNew, cleanOrig As String
        Dim replNewCheck, replOrigCheck As StepReplacer
        replNewCheck = New StepReplacer
        replOrigCheck = New StepReplacer
        ' Each text gets its own replacer. The number of replacement-variable occurrences in a
        ' replaced text counts its trig subexpressions, so termCountNew belongs to newStr and
        ' termCountOrig to original.
        Dim newStrReplaced As String = replOrigCheck.replaceOutExpr(checkOrig)
        Dim originalReplaced As String = replNewCheck.replaceOutExpr(checkNew)
        Dim items2, items As String
        For Each items In replOrigCheck.used
            termCountNew = termCountNew + New MathString(newStrReplaced).charCount(items)
        Next
        For Each items2 In replNewCheck.used
            termCountOrig = termCountOrig + New MathString(originalReplaced).charCount(items2)
        Next
        Dim tempNew As StepReplacer
        tempNew = New StepReplacer
        ' Unlike the counting step above, one replacer is shared by both texts here, so their
        ' variables come from the same table before isEquivalentTo compares them.
        cleanNew = tempNew.replaceOutExpr(New PolyStr(newStr))
        cleanOrig = tempNew.replaceOutExpr(New PolyStr(original))
        ' Not simpler when the text is unchanged, when newStr has more trig subexpressions, or
        ' when both are the same polynomial after replacement. For example, 3 subexpressions in
        ' original against 4 in newStr returns False.
        If original = newStr Or termCountNew > termCountOrig Or (New PolyStr(cleanNew).isEquivalentTo(New PolyStr(cleanOrig))) Then
            Return False
        ElseIf checkNew.hasFraction And Not checkOrig.hasFraction Then
            Return True
        ElseIf Not checkNew.initStr.hasExponent And checkOrig.initStr.hasExponent And checkOrig.hasFraction Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Runs TrigExprOper's Pythagorean check on each term in turn, passing _noDoubleTriple, and
    ''' reloads cTrigTxt from the joined result.
    ''' </summary>
    Public Function checkForPhythag() As StepHolder
        Dim returnStep As New StepHolder
        Dim tempStep As StepHolder
        Dim tempStr As String
        Dim tempList As New ArrayList
        Dim sinTerm As TrigExprStr
        For Each sinTerm In cTrigTxt.getExprAll()
            tempStep = New TrigExprOper(sinTerm.str, probInfo, False, False, _noDoubleTriple, False).checkForPhythag()
            ' tempStr holds the terms already processed, rewritten or not. The
            ' remaining-expression text covers the terms after the current one.
            returnStep.startPoly = tempStr
            returnStep.endPoly = cTrigTxt.getRemainingExpr(sinTerm)
            If tempStep.last <> "" Then
                tempStr = tempStr & tempStep.last
            Else
                tempStr = tempStr & sinTerm.str
            End If
            returnStep.merge(tempStep)
            If returnStep.problemComplete Then
                Return returnStep
            End If
        Next
        ' Reached only when no term completed the problem. An early return leaves cTrigTxt
        ' unchanged.
        If returnStep.last <> "" Then
            cTrigTxt = New TrigPolyStr(returnStep.last)
        End If
        Return returnStep
    End Function

    ''' <summary>
    ''' Applies a Pythagorean substitution to the first term whose numerator has a trig factor. If
    ''' type is not empty, terms whose numerator has that trig function are skipped. Returns right
    ''' after the first substitution that produced a step, and never updates cTrigTxt.
    ''' </summary>
    Public Function subInPythag(ByVal type As String) As StepHolder
        Dim returnStep As New StepHolder
        Dim tempStep As StepHolder
        Dim tempStr As String
        Dim sinTerm As TrigExprStr
        For Each sinTerm In cTrigTxt.getExprAll
            returnStep.endPoly = cTrigTxt.getRemainingExpr(sinTerm)
            returnStep.startPoly = tempStr
            If sinTerm.numerator.hasTrigFactor Then
                If type = "" Or Not sinTerm.numerator.hasTrigFactor(type) Then
                    tempStep = New TrigExprOper(sinTerm.str, probInfo, False, False, False, False).subInPhy()
                    If tempStep.last <> "" Then
                        returnStep.merge(tempStep)
                        Return returnStep
                    Else
                        tempStr = tempStr & sinTerm.str
                    End If
                Else
                    tempStr = tempStr & sinTerm.str
                End If
            Else
                tempStr = tempStr & sinTerm.str
            End If
        Next
        Return returnStep
    End Function

    ''' <summary>
    ''' Tries to factor a sum of terms, then simplifies the factored product with TrigFactorOper.
    ''' The steps reach returnStep only when the result is accepted; otherwise the factoring steps
    ''' are dropped.
    ''' </summary>
    Public Function factorPoly(ByVal noSinCos As Boolean) As StepHolder
        Dim returnStep, tempStep As New StepHolder
        Dim [cStr] As String
        Dim replacer As New StepReplacer(False, True)

        ' Only sums of more than one term, with no fraction and no variable in an exponent, are
        ' tried.
        If cTrigTxt.numberOfTerms > 1 And Not cTrigTxt.hasFraction And Not cTrigTxt.hasVarInExp Then
            ' Each term is simplified first. Factoring then starts from that result if there is
            ' one, or from the current text otherwise.
            tempStep.merge(simplifyExpressions(noSinCos))
            If tempStep.last <> "" Then
                [cStr] = replacer.replaceOutExpr(New ComplexPolyStr(tempStep.last))
            Else
                [cStr] = replacer.replaceOutExpr(New ComplexPolyStr(cTrigTxt.str))
            End If
            tempStep.merge(New PolyOper([cStr], probInfo, False, False, False, False, False, True, False, False, True, False, False, False, False).factor)
            Dim items As String
            For Each items In replacer.used
                tempStep.replaceVarWithValue(items, replacer(items))
            Next
            Dim factor As New ComplexFactorStr(tempStep.last)
            If tempStep.last <> "" Then
                ' Accepted only when all of these hold: factoring gives a trig factor in front or
                ' more than one factor, the result is a single product, TrigFactorOper changes it,
                ' and the text inside its parentheses differs from the current expression.
                If factor.frontTerm.hasTrigSubVars Or factor.factorCount > 1 Then

                    Dim tempStr As String = tempStep.last
                    If New PolyStr(tempStr).numberOfTerms = 1 Then
                        Dim trigStep As StepHolder = New TrigFactorOper(tempStr, probInfo, True, _noDoubleTriple).simplify
                        Dim insidePoly As PolyStr = New FactorStr(trigStep.last).insideParen
                        If trigStep.last <> "" And insidePoly.str <> cTrigTxt.str Then
                            returnStep.merge(tempStep)
                            returnStep.merge(trigStep)
                            cTrigTxt = New TrigPolyStr(returnStep.last)
                        End If
                    End If
                End If
            End If
        End If
        Return returnStep
    End Function

    ''' <summary>
    ''' One round of simplification, with stages in this order: optional sin/cos conversion, the
    ''' Pythagorean check, double angles (when _noDoubleTriple is set outside calculus), moving
    ''' powers inward, a PolyOper simplify on the replaced-variable form, then per-term
    ''' simplification. Each stage sees the previous result through cTrigTxt, and the round ends
    ''' early if a stage completes the problem.
    ''' </summary>
    Public Function simplifyPoly(ByVal noSinCos As Boolean) As StepHolder
        Dim returnStep As New StepHolder
        Dim tempStep As StepHolder
        Dim [cStr] As String
        Dim replacer As New StepReplacer(False, True)

        If Not noSinCos Then
            returnStep.merge(convertToSinCos)
        End If
        returnStep.merge(checkForPhythag())
        If _noDoubleTriple And Not probInfo.pName.isCalculus Then
            returnStep.merge(doubleAngles())
        End If
        returnStep.merge(movePowerIn(noSinCos))
        If returnStep.problemComplete Then
            Return returnStep
        End If
        If returnStep.last <> "" Then
            cTrigTxt = New TrigPolyStr(returnStep.last)
        End If
        ' Replacement happens after the trig stages, so PolyOper sees the rewritten terms. The
        ' variables are put back only after both PolyOper passes.
        [cStr] = replacer.replaceOutExpr(New ComplexPolyStr(cTrigTxt.str))

        tempStep = New PolyOper([cStr], probInfo, False, False, False, False, _divideIt, True, False, False, True, False, False, False, False).simplify()
        If tempStep.last <> "" And tempStep.last <> cTrigTxt.str Then
            returnStep.merge(tempStep)
            ' The second PolyOper pass works on the first pass's last step, which is still in
            ' replaced-variable form.
            returnStep.merge(New PolyOper(returnStep.last, probInfo, False, False, False, False, _divideIt, True, False, False, True, False, False, False, False).simplify())
        End If
        Dim items As String
        ' Runs over every step in returnStep, so both the trig-stage steps and the PolyOper steps
        ' show the original subexpressions.
        For Each items In replacer.used
            returnStep.replaceVarWithValue(items, replacer(items))
        Next
        If returnStep.last <> "" Then
            cTrigTxt = New TrigPolyStr(returnStep.last)
        End If
        If returnStep.problemComplete Then
            Return returnStep
        End If
        ' cTrigTxt is reloaded after simplifyExpressions because that method does not write its
        ' joined per-term result back.
        returnStep.merge(simplifyExpressions(noSinCos))
        If returnStep.last <> "" Then
            cTrigTxt = New TrigPolyStr(returnStep.last)
        End If
        Return returnStep
    End Function

    ''' <summary>
    ''' Per-term pass that moves powers into the trig functions through TrigExprOper.movePowerIn. It
    ''' uses the same prefix and remainder handling and the same final reload as checkForPhythag.
    ''' </summary>
    Private Function movePowerIn(ByVal noSinCos As Boolean) As StepHolder
        Dim returnStep As New StepHolder
        Dim tempStep As StepHolder
        Dim tempStr As String
        Dim tempList As New ArrayList
        Dim sinTerm As TrigExprStr
        For Each sinTerm In cTrigTxt.getExprAll()
            tempStep = New TrigExprOper(sinTerm.str, probInfo, False, noSinCos).movePowerIn
            returnStep.startPoly = tempStr
            returnStep.endPoly = cTrigTxt.getRemainingExpr(sinTerm)
            If tempStep.last <> "" Then
                tempStr = tempStr & tempStep.last
            Else
                tempStr = tempStr & sinTerm.str
            End If
            returnStep.merge(tempStep)
            If returnStep.problemComplete Then
                Return returnStep
            End If
        Next
        If returnStep.last <> "" Then
            cTrigTxt = New TrigPolyStr(returnStep.last)
        End If
        Return returnStep
    End Function

    ''' <summary>
    ''' Runs checkForPhythag, then simplifies each term. Terms with a trig factor in the numerator
    ''' or denominator go to TrigExprOper with the option flags; all others go to ExprOper. The
    ''' joined result is not written back to cTrigTxt; callers reload it.
    ''' </summary>
    Public Function simplifyExpressions(ByVal noSinCos As Boolean) As StepHolder
        Dim returnStep As New StepHolder
        Dim tempStep As StepHolder
        Dim tempStr As String
        Dim tempList As New ArrayList
        returnStep.merge(checkForPhythag)
        Dim sinTerm As TrigExprStr
        For Each sinTerm In cTrigTxt.getExprAll()
            If sinTerm.numerator.hasTrigFactor Or sinTerm.denominator.hasTrigFactor Then
                tempStep = New TrigExprOper(sinTerm.str, probInfo, False, noSinCos, _noDoubleTriple, _noMinimize).simplify
            Else
                tempStep = New ExprOper(sinTerm.str, probInfo).simplify
            End If
            returnStep.startPoly = tempStr
            returnStep.endPoly = cTrigTxt.getRemainingExpr(sinTerm)
            If tempStep.last <> "" Then
                tempStr = tempStr & tempStep.last
            Else
                tempStr = tempStr & sinTerm.str
            End If
            returnStep.merge(tempStep)
            If returnStep.problemComplete Then
                Return returnStep
            End If
        Next
        Return returnStep
    End Function

    ''' <summary>
    ''' Per-term pass that rewrites trig functions in terms of sine and cosine. It uses the same
    ''' handling and final reload as checkForPhythag.
    ''' </summary>
    Public Function convertToSinCos() As StepHolder
        Dim returnStep As New StepHolder
        Dim tempStep As StepHolder
        Dim tempStr As String
        Dim tempList As New ArrayList
        Dim sinTerm As TrigExprStr
        For Each sinTerm In cTrigTxt.getExprAll()
            tempStep = New TrigExprOper(sinTerm.str, probInfo, False).convertToSinCos
            returnStep.startPoly = tempStr
            returnStep.endPoly = cTrigTxt.getRemainingExpr(sinTerm)
            If tempStep.last <> "" Then
                tempStr = tempStr & tempStep.last
            Else
                tempStr = tempStr & sinTerm.str
            End If
            returnStep.merge(tempStep)
            If returnStep.problemComplete Then
                Return returnStep
            End If
        Next
        If returnStep.last <> "" Then
            cTrigTxt = New TrigPolyStr(returnStep.last)
        End If
        Return returnStep
    End Function

    ''' <summary>
    ''' Repeats phyIndentitiesOnce while merge reports True, because each pass rewrites at most one
    ''' pair of terms and the new expression may allow another. Then, under the same condition as in
    ''' simplifyPoly, it repeats doubleAngles the same way.
    ''' </summary>
    Public Function phyIndentities() As StepHolder
        Dim counter As Integer
        Dim returnStep As New StepHolder
        Dim tempList0 As ArrayList
        Do
            counter = counter + 1
            If counter > 10 Then
                tempList0.Add(0)
            End If
        Loop While returnStep.merge(phyIndentitiesOnce)
        counter = 0
        Dim tempList As ArrayList
        If _noDoubleTriple And Not probInfo.pName.isCalculus Then
            Do
                counter = counter + 1
                If counter > 10 Then
                    tempList.Add(0)
                End If
            Loop While returnStep.merge(doubleAngles())
        End If
        Return returnStep
    End Function

    ''' <summary>
    ''' Scans the terms once and records the first squared sin, cos, tan, sec, csc and cot term,
    ''' plus constant terms. It then applies the first matching identity in a fixed order and writes
    ''' one step: the matched terms are replaced and the rest are appended unchanged.
    ''' </summary>
    Public Function phyIndentitiesOnce() As StepHolder
        Dim returnStep As New StepHolder
        Dim sin2ID, cos2ID, csc2ID, cot2ID, tan2ID, sec2ID, one, negone As Integer
        ' -1 marks a kind of term that was not found. Any other value is a term index used with
        ' getExpr.
        sin2ID = -1 : cos2ID = -1 : csc2ID = -1 : cot2ID = -1 : tan2ID = -1 : sec2ID = -1 : one = -1 : negone = -1
        Dim negativeSin2, negativeCos2, negativeCsc2, negativeCot2, negativeTan2, negativeSec2 As Boolean
        Dim replacementStr, replStr, tempStr1 As String
        Dim sinTermStr As String
        Dim sinTerm, cosTerm, cosTerm2, sinTerm2, sinTerm3, cotTerm, cotTerm2, cscTerm, cscTerm2, cscTerm3, tanTerm, tanTerm2, secTerm, secTerm2, secTerm3 As TrigExprStr
        Dim sinTermStr2 As TrigTermStr
        Dim cotStr, cscStr, secStr As String
        For Each sinTerm In cTrigTxt.getExprAll()
            ' A squared candidate must be a trig term whose oper is not "*", with exactly one trig
            ' factor in the numerator and none in the denominator. sinTermStr is overwritten by
            ' each candidate recorded.
            If sinTerm.hasTrig And sinTerm.oper <> "*" Then
                If sinTerm.numerator.trigTermCount = 1 And sinTerm.denominator.trigTermCount = 0 Then
                    sinTermStr2 = New TrigTermStr(sinTerm.numerator.str)
                    If sinTermStr2.isSin And sinTermStr2.power.isSquared And sin2ID < 0 Then
                        sin2ID = sinTerm.id
                        sinTermStr = sinTermStr2.insideWithParen
                        If sinTerm.isNegative Then negativeSin2 = True
                    ElseIf sinTermStr2.isCos And sinTermStr2.power.isSquared And cos2ID < 0 Then
                        sinTermStr = sinTermStr2.insideWithParen
                        cos2ID = sinTerm.id
                        If sinTerm.isNegative Then negativeCos2 = True
                    ElseIf sinTermStr2.isTan And sinTermStr2.power.isSquared And tan2ID < 0 Then
                        sinTermStr = sinTermStr2.insideWithParen
                        tan2ID = sinTerm.id
                        If sinTerm.isNegative Then negativeTan2 = True
                    ElseIf sinTermStr2.isSec And sinTermStr2.power.isSquared And sec2ID < 0 Then
                        sinTermStr = sinTermStr2.insideWithParen
                        sec2ID = sinTerm.id
                        If sinTerm.isNegative Then negativeSec2 = True
                    ElseIf sinTermStr2.isCsc And sinTermStr2.power.isSquared And csc2ID < 0 Then
                        sinTermStr = sinTermStr2.insideWithParen
                        csc2ID = sinTerm.id
                        If sinTerm.isNegative Then negativeCsc2 = True
                    ElseIf sinTermStr2.isCot And sinTermStr2.power.isSquared And cot2ID < 0 Then
                        sinTermStr = sinTermStr2.insideWithParen
                        cot2ID = sinTerm.id
                        If sinTerm.isNegative Then negativeCot2 = True
                    End If
                End If
            ElseIf sinTerm.isOne Then
                one = sinTerm.id
            ElseIf sinTerm.isNegOne Then
                negone = sinTerm.id
            ElseIf sinTerm.isNegative Then
                negone = sinTerm.id
            End If
        Next
        ' The argument text loses its leading plus before it goes into labels and replacements.
        sinTermStr = New ExprStr(sinTermStr).initStr.replaceFrontPlus
        ' sin² and cos² terms with equal absolute coefficients, equal arguments and the same sign
        ' collapse to their coefficient. sin²x+cos²x becomes +1, -sin²x-cos²x becomes -1, and
        ' 3sin²x+3cos²x becomes 3, taken from the sin² term.
        If compareTerms(sin2ID, cos2ID) And sin2ID >= 0 And cos2ID >= 0 And (((Not negativeSin2) And (Not negativeCos2)) Or (negativeSin2 And negativeCos2)) Then
            If cTrigTxt.getExpr(sin2ID).frontExpr.isOne Or cTrigTxt.getExpr(sin2ID).frontExpr.isNegOne Then
                If negativeSin2 Then
                    replStr = "-1"
                Else
                    replStr = "+1"
                End If
            Else
                replStr = cTrigTxt.getExpr(sin2ID).frontExpr.str
            End If
            replacementStr = replStr
            For Each sinTerm In cTrigTxt.getExprAll()
                If sinTerm.id <> sin2ID And sinTerm.id <> cos2ID Then
                    replacementStr = replacementStr & sinTerm.str
                End If
            Next
            If negativeSin2 Then
                tempStr1 = "Replace #-sin^2^" & sinTermStr & "-cos^2^" & sinTermStr & "# with #" & replStr & "# using the identity #sin^2^(x)+cos^2^(x)=1#."
            Else
                tempStr1 = "Replace #sin^2^" & sinTermStr & "+cos^2^" & sinTermStr & "# with #" & replStr & "# using the identity #sin^2^(x)+cos^2^(x)=1#."
            End If
            returnStep.add(replacementStr, tempStr1, 2)

        ElseIf sin2ID >= 0 And one >= 0 And negativeSin2 Then
            If cTrigTxt.getExpr(sin2ID).frontExpr.isNegOne Then
                replacementStr = "+@cos^+2^" & sinTermStr & "&"
                For Each sinTerm In cTrigTxt.getExprAll()
                    If (sinTerm.id <> sin2ID) And (sinTerm.id <> one) Then
                        replacementStr = replacementStr & sinTerm.str
                    End If
                Next
                returnStep.add(replacementStr, "Replace #1-sin^2^" & sinTermStr & "# with #cos^2^" & sinTermStr & "# using the identity #sin^2^x+cos^2^(x)=1#.", 2)
            End If
        ElseIf cos2ID >= 0 And one >= 0 And negativeCos2 Then
            If cTrigTxt.getExpr(cos2ID).frontExpr.isNegOne Then
                replacementStr = "+@sin^+2^" & sinTermStr & "&"
                For Each sinTerm In cTrigTxt.getExprAll()
                    If (sinTerm.id <> cos2ID) And (sinTerm.id <> one) Then
                        replacementStr = replacementStr & sinTerm.str
                    End If
                Next
                returnStep.add(replacementStr, "Replace #1-cos^2^" & sinTermStr & "# with #sin^2^" & sinTermStr & "# using the identity #sin^2^(x)+cos^2^(x)=1#.", 2)
            End If
        ElseIf tan2ID >= 0 And one >= 0 And Not negativeTan2 Then
            If cTrigTxt.getExpr(tan2ID).frontExpr.isOne Then
                replacementStr = "+@sec^+2^" & sinTermStr & "&"
                For Each sinTerm In cTrigTxt.getExprAll()
                    If (sinTerm.id <> tan2ID) And (sinTerm.id <> one) Then
                        replacementStr = replacementStr & sinTerm.str
                    End If
                Next
                returnStep.add(replacementStr, "Replace #1+tan^+2^" & sinTermStr & "# with #sec^2^" & sinTermStr & "# using the identity #sec^2^(x)=1+tan^+2^(x)#.", 2)
            End If
        ElseIf sec2ID >= 0 And negone >= 0 And Not negativeSec2 Then
            ' The ExprStr default member, given the absolute value of the constant, is the match
            ' test against the sec² coefficient.
            If cTrigTxt.getExpr(sec2ID).frontExpr(New ExprStr(cTrigTxt.getExpr(negone).frontExpr.abs())) Then
                If cTrigTxt.getExpr(sec2ID).frontExpr.isOne Then
                    replacementStr = "+@tan^+2^" & sinTermStr & "&"
                Else
                    replacementStr = cTrigTxt.getExpr(sec2ID).frontExpr.numerator.str & "@tan^+2^" & sinTermStr & "&"
                    If cTrigTxt.getExpr(sec2ID).frontExpr.isFraction() Then
                        replacementStr = replacementStr & "/" & cTrigTxt.getExpr(sec2ID).frontExpr.denominator.str
                    End If
                End If
                For Each sinTerm In cTrigTxt.getExprAll()
                    If (sinTerm.id <> sec2ID) And (sinTerm.id <> negone) Then
                        replacementStr = replacementStr & sinTerm.str
                    End If
                Next
                returnStep.add(replacementStr, "Replace #sec^+2^" & sinTermStr & "-1# with #tan^2^" & sinTermStr & "# using the identity #sec^2^(x)=1+tan^+2^(x)#.", 2)
            End If
        ElseIf compareTerms(tan2ID, sec2ID) And tan2ID >= 0 And sec2ID >= 0 And (negativeTan2 Xor negativeSec2) Then
            If negativeSec2 Then
                replacementStr = "-1"
                tempStr1 = "Replace #tan^2^" & sinTermStr & "-sec^2^" & sinTermStr & "# with #-1# using the identity #sec^2^(x)=1+tan^2^(x)#."
            Else
                replacementStr = "+1"
                tempStr1 = "Replace #sec^2^" & sinTermStr & "-tan^2^" & sinTermStr & "# with #1# using the identity #sec^2^(x)=1+tan^2^(x)#."

            End If
            If Not (cTrigTxt.getExpr(sec2ID).frontExpr.isOne Or cTrigTxt.getExpr(sec2ID).frontExpr.isNegOne) Then replacementStr = cTrigTxt.getExpr(sec2ID).frontExpr.str
            For Each sinTerm In cTrigTxt.getExprAll()
                If sinTerm.id <> sec2ID And sinTerm.id <> tan2ID Then
                    replacementStr = replacementStr & sinTerm.str
                End If
            Next
            returnStep.add(replacementStr, tempStr1, 2)
        ElseIf csc2ID >= 0 And negone >= 0 And Not negativeCsc2 Then
            If cTrigTxt.getExpr(csc2ID).frontExpr.isOne And cTrigTxt.getExpr(negone).frontExpr.isNegOne Then
                replacementStr = "+@cot^+2^" & sinTermStr & "&"
                For Each sinTerm In cTrigTxt.getExprAll()
                    If (sinTerm.id <> csc2ID) And (sinTerm.id <> negone) Then
                        replacementStr = replacementStr & sinTerm.str
                    End If
                Next
                returnStep.add(replacementStr, "Replace #csc^+2^" & sinTermStr & "-1# with #cot^2^" & sinTermStr & "# using the identity #csc^2^(x)=1+cot^+2^(x)#.", 2)
            End If
        ElseIf cot2ID >= 0 And one >= 0 And Not negativeCot2 Then
            If cTrigTxt.getExpr(cot2ID).frontExpr.isOne Then
                replacementStr = "+@csc^+2^" & sinTermStr & "&"
                For Each sinTerm In cTrigTxt.getExprAll()
                    If (sinTerm.id <> cot2ID) And (sinTerm.id <> one) Then
                        replacementStr = replacementStr & sinTerm.str
                    End If
                Next
                returnStep.add(replacementStr, "Replace #1+cot^+2^" & sinTermStr & "# with #csc^2^" & sinTermStr & "# using the identity #csc^2^(x)=1+cot^+2^(x)#.", 2)
            End If
        ElseIf compareTerms(csc2ID, cot2ID) And cot2ID >= 0 And csc2ID >= 0 And (negativeCot2 Xor negativeCsc2) Then
            If negativeCsc2 Then
                replacementStr = "-1"
                tempStr1 = "Replace #cot^2^" & sinTermStr & "-csc^2^" & sinTermStr & "# with #-1# using the identity #csc^2^(x)=1+cot^2^(x)#."
            Else
                replacementStr = "+1"
                tempStr1 = "Replace #csc^2^" & sinTermStr & "-cot^2^" & sinTermStr & "# with #1# using the identity #csc^2^(x)=1+cot^2^(x)#."
            End If
            If Not (cTrigTxt.getExpr(csc2ID).frontExpr.isOne Or cTrigTxt.getExpr(csc2ID).frontExpr.isNegOne) Then replacementStr = cTrigTxt.getExpr(csc2ID).frontExpr.str
            For Each sinTerm In cTrigTxt.getExprAll()
                If sinTerm.id <> csc2ID And sinTerm.id <> cot2ID Then
                    replacementStr = replacementStr & sinTerm.str
                End If
            Next
            returnStep.add(replacementStr, tempStr1, 2)
        End If
        ' At most one identity is applied per call. cTrigTxt is reloaded only when a step was
        ' added.
        If returnStep.last <> "" Then
            cTrigTxt = New TrigPolyStr(returnStep.last)
        End If
        Return returnStep
    End Function


    ''' <summary>
    ''' Applies one double-angle rewrite per call: 1-2sin²x to cos 2x, a 2 sin x cos x term to sin
    ''' 2x, or an opposite-signed sin²/cos² pair to ±cos 2x. Does nothing once probInfo reports a
    ''' replaced double angle, and marks probInfo when it inserts one.
    ''' </summary>
    Public Function doubleAngles() As StepHolder
        Dim returnStep As New StepHolder
        Dim tempStr, one, cos2, sin2, cot2, sin2ID, cos2ID, sin2ID2, cos2ID2, csc2ID, cot2ID, tan2ID, sec2ID, removed As Integer
        ' sin2 and cos2 are not squared-term indexes here: they hold the ids of a +1 and a -1
        ' constant term. removed holds the id of a 2 sin·cos product term. Every id starts at -1,
        ' meaning not found.
        sin2ID = -1 : cos2ID = -1 : csc2ID = -1 : cot2ID = -1 : tan2ID = -1 : sec2ID = -1 : one = -1 : cos2 = -1 : sin2 = -1 : removed = -1
        Dim negativeSin2, negativeCos2, negativeCsc2, negativeCot2, negativeTan2, negativeSec2 As Boolean

        Dim replacementStr, replStr1, tempStr1, radicalStr, triPlace, replQuadStr As String
        Dim sinTermStr As String
        Dim sinTerm, cosTerm, cosTerm2, sinTerm2, sinTerm3, cotTerm, cotTerm2, cscTerm, cscTerm2, cscTerm3, tanTerm, tanTerm2, secTerm, secTerm2, secTerm3, trigTerm As TrigExprStr
        Dim sinTermStr2 As TrigTermStr
        Dim cotStr, cscStr, secStr, replStr As String
        If probInfo.replacedDoubleAngle Then Return returnStep
        For Each sinTerm In cTrigTxt.getExprAll()
            If sinTerm.hasTrig And sinTerm.oper <> "*" Then
                ' A term with exactly two trig factors, one sine and one cosine, and a front term
                ' of absolute value 2 is a sin 2x candidate. Its argument is taken from the first
                ' factor.
                If sinTerm.numerator.trigTermCount = 2 And sinTerm.denominator.trigTermCount = 0 Then
                    If sinTerm.numerator.hasSin And sinTerm.numerator.hasCos Then
                        If sinTerm.numerator.frontTerm.absNoSign = "2" Then
                            removed = sinTerm.id
                            sinTermStr2 = New TrigTermStr(sinTerm.numerator.getFactor(0).str)
                            sinTermStr = sinTermStr2.insideWithParen
                        End If
                    End If
                ElseIf sinTerm.numerator.trigTermCount = 1 And sinTerm.denominator.trigTermCount = 0 Then
                    sinTermStr2 = New TrigTermStr(sinTerm.numerator.str)
                    If sinTermStr2.isSin And sinTermStr2.power.isSquared And sin2ID < 0 Then
                        sin2ID = sinTerm.id
                        sinTermStr = sinTermStr2.insideWithParen
                        If sinTerm.isNegative Then negativeSin2 = True
                    ElseIf sinTermStr2.isCos And sinTermStr2.power.isSquared And cos2ID < 0 Then
                        sinTermStr = sinTermStr2.insideWithParen
                        cos2ID = sinTerm.id
                        If sinTerm.isNegative Then negativeCos2 = True
                    ElseIf sinTermStr2.isTan And sinTermStr2.power.isSquared And tan2ID < 0 Then
                        sinTermStr = sinTermStr2.insideWithParen
                        tan2ID = sinTerm.id
                        If sinTerm.isNegative Then negativeTan2 = True
                    ElseIf sinTermStr2.isSec And sinTermStr2.power.isSquared And sec2ID < 0 Then
                        sinTermStr = sinTermStr2.insideWithParen
                        sec2ID = sinTerm.id
                        If sinTerm.isNegative Then negativeSec2 = True
                    ElseIf sinTermStr2.isCsc And sinTermStr2.power.isSquared And csc2ID < 0 Then
                        sinTermStr = sinTermStr2.insideWithParen
                        csc2ID = sinTerm.id
                        If sinTerm.isNegative Then negativeCsc2 = True
                    ElseIf sinTermStr2.isCot And sinTermStr2.power.isSquared And cot2ID < 0 Then
                        sinTermStr = sinTermStr2.insideWithParen
                        cot2ID = sinTerm.id
                        If sinTerm.isNegative Then negativeCot2 = True
                    End If
                End If
            ElseIf sinTerm.isOne Then
                sin2 = sinTerm.id
            ElseIf sinTerm.isNegOne Then
                cos2 = sinTerm.id
            End If
        Next
        sinTermStr = New ExprStr(sinTermStr).initStr.replaceFrontPlus
        ' When a squared sine with coefficient -2 and a +1 term are both present, both are replaced by cos of
        ' twice the argument. The argument is doubled by simplifying +2*x, which gives 2x.
        If sin2ID >= 0 AndAlso sin2 >= 0 AndAlso negativeSin2 AndAlso cTrigTxt.getExpr(sin2ID).numerator.frontTerm.absNoSign = "2" Then
            replStr1 = New PolyOper("+2*" & sinTermStr, probInfo).simplify.last
            replStr = "+@cos(" & replStr1 & ")&"
            replacementStr = replStr
            For Each sinTerm In cTrigTxt.getExprAll()
                If (sinTerm.id <> sin2ID) And (sinTerm.id <> sin2) Then
                    replacementStr = replacementStr & sinTerm.str
                End If
            Next
            tempStr1 = "Replace #1-2sin^+2^" & sinTermStr & "# with #" & replStr & "# using the identity #sin(2x)=2sin(x)cos(x)#."
            returnStep.add(replacementStr, tempStr1, 2)
        ElseIf removed >= 0 Then
            replStr1 = New PolyOper("+2*" & sinTermStr, probInfo).simplify.last
            replStr = cTrigTxt.getExpr(removed).numerator.frontTerm.oper & "@sin(" & replStr1 & ")&"
            radicalStr = "2@sin" & sinTermStr & "&@cos" & sinTermStr & "&"
            Dim replacer As New StepReplacer
            replQuadStr = replacer.replaceOutExpr(New ComplexExprStr(cTrigTxt.getExpr(removed).str & "/" & radicalStr))
            Dim replStep As StepHolder = New PolyOper(replQuadStr, probInfo, False, False, False, False, False, False, False, False, True, False, False, False, False).simplify()
            Dim radical, items As String
            Dim newCoeff As ExprStr
            For Each items In replacer.used
                replStep.replaceVarWithValue(items, replacer(items))
            Next
            newCoeff = New ExprStr(replStep.last)
            If Not newCoeff.isOne Then
                replStr = newCoeff.str & New ExprStr(replStr).initStr.replaceFrontPlus
            End If
            replacementStr = replStr
            For Each trigTerm In cTrigTxt.getExprAll
                If trigTerm.id <> removed Then
                    replacementStr = replacementStr & trigTerm.str
                End If
            Next
            tempStr1 = "Replace #2sin" & sinTermStr & "cos" & sinTermStr & "# with #" & replStr & "# using the identity #sin(2x)=2sin(x)cos(x)#."
            returnStep.add(replacementStr, tempStr1, 2)
        ElseIf compareTerms(sin2ID, cos2ID) And sin2ID >= 0 And cos2ID >= 0 And ((Not negativeSin2) And negativeCos2 Or negativeSin2 And Not negativeCos2) Then
            If cTrigTxt.getExpr(sin2ID).frontExpr.isOne Or cTrigTxt.getExpr(sin2ID).frontExpr.isNegOne Then
                If negativeSin2 Then
                    replStr = "+"
                Else
                    replStr = "-"
                End If
            Else
                replStr = cTrigTxt.getExpr(cos2ID).frontExpr.str
            End If
            replStr1 = New PolyOper("+2*" & sinTermStr, probInfo).simplify.last
            replacementStr = replStr & "@cos(" & replStr1 & ")&"
            For Each sinTerm In cTrigTxt.getExprAll()
                If (sinTerm.id <> sin2ID) And (sinTerm.id <> cos2ID) Then
                    replacementStr = replacementStr & sinTerm.str
                End If
            Next
            If negativeSin2 Then
                tempStr1 = "Replace #cos^2^" & sinTermStr & "-sin^2^" & sinTermStr & "# with #" & replStr & "# using the identity #cos^2^(x)-sin^2^(x)=cos(2x)#."
            Else
                tempStr1 = "Replace #sin^2^" & sinTermStr & "-cos^2^" & sinTermStr & "# with #" & replStr & "# using the identity #cos^2^(x)-sin^2^(x)=cos(2x)#."
            End If
            returnStep.add(replacementStr, tempStr1, 2)
        End If
        ' insertedDoubleAngle is set on the shared probInfo whenever a step was made, so the
        ' marker is visible outside this instance.
        If returnStep.last <> "" Then
            cTrigTxt = New TrigPolyStr(returnStep.last)
            probInfo.insertedDoubleAngle = True
        End If
        Return returnStep
    End Function

    ''' <summary>
    ''' True when both ids exist and the two terms have equal absolute coefficients and equivalent
    ''' trig arguments. Signs are ignored here, so +2sin²x and -2cos²x match, and callers check the
    ''' signs themselves.
    ''' </summary>
    Private Function compareTerms(ByVal t1 As Integer, ByVal t2 As Integer) As Boolean
        If t1 < 0 Or t2 < 0 Then
            Return False
        End If
        Dim trigTerm1, trigTerm2 As ComplexExprStr
        Dim trigStr1, trigStr2 As TrigTermStr
        trigTerm1 = cTrigTxt.getExpr(t1)
        trigTerm2 = cTrigTxt.getExpr(t2)
        trigStr1 = New TrigTermStr(trigTerm1.str)
        trigStr2 = New TrigTermStr(trigTerm2.str)
        ' The ExprStr default member, given another ExprStr, is the equality test for the two
        ' absolute coefficients.
        If (New ExprStr(trigTerm1.frontExpr.abs()))(New ExprStr(trigTerm2.frontExpr.abs())) And trigStr1.inside.isEquivalentTo(trigStr2.inside) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Per-term cleanup through TrigExprOper.cleanup. Unlike the other per-term passes, it merges
    ''' steps only for terms that changed, never stops early on a completed problem, and reloads
    ''' cTrigTxt when anything changed.
    ''' </summary>
    Private Function minimize() As StepHolder
        Dim returnStep As New StepHolder
        Dim tempStep As StepHolder
        Dim newTxt As String 'this is to be modified with expanded polys
        Dim sinTerm, cosTerm As TrigExprStr
        Dim sineTermStr2 As TrigTermStr
        For Each sinTerm In cTrigTxt.getExprAll()
            tempStep = New TrigExprOper(sinTerm.str, probInfo, False).cleanup
            returnStep.startPoly = newTxt
            returnStep.endPoly = cTrigTxt.getRemainingExpr(sinTerm)
            If tempStep.last <> "" Then
                returnStep.merge(tempStep)
                newTxt = newTxt & tempStep.last
            Else
                newTxt = newTxt & sinTerm.str
            End If
        Next
        If returnStep.last <> "" Then
            cTrigTxt = New TrigPolyStr(returnStep.last)
        End If
        Return returnStep
    End Function

End Class
