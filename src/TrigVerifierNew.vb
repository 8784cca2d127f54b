' Proves a trigonometric identity by rewriting the equation's left side until it matches the right
' side, recording each rewrite as a step. verify asks a perceptron to score candidate
' transformations for the equation and tries them in ranked order. The first one that leaves a
' step ends the pass, and the loop stops when no transformation changes anything. Each
' transformation is a thin wrapper that hands the text to an operator class such as PolyOper,
' TrigPolyOper or TrigExprOper and returns a StepHolder. Many wrappers first swap sub-expressions
' for placeholder variables with a StepReplacer, run the operator, then put the originals back
' into every step. The methods share cTrigTxt, the accepted left side, and interTrigTxt, a working
' copy most of them read and overwrite; checkIfDone normalizes both sides the same way before
' comparing them.
Imports System.Windows.Forms
Imports System.Collections
Public Class TrigVerifierNew

    ''' <summary>
    ''' The whole equation. Only its right side is read as the target to match, and
    ''' simplifyBothSides may replace that right side.
    ''' </summary>
    Dim cTrigEqTxt As EquationStr
    ''' <summary>
    ''' Left side accepted so far. verify replaces it after each productive step, and comparing it
    ''' before and after a pass decides whether the loop continues.
    ''' </summary>
    Dim cTrigTxt As TrigPolyStr
    ''' <summary>
    ''' Working copy of the left side. Transformations that update it make their result the input of
    ''' later transformations. simplify and subInPyth reset it from cTrigTxt.
    ''' </summary>
    Dim interTrigTxt As TrigPolyStr
    Dim _noRecursive As Boolean
    Dim probInfo As ProblemInfo

    ''' <summary>
    ''' Maps normalized template equation strings to small integer ids; setupTemplates fills it.
    ''' </summary>
    Dim trigTemplates As New Hashtable

    ''' <summary>
    ''' Scores transformation labels for an equation. verify maps each label to a method call, so
    ''' label names must match the Case strings there.
    ''' </summary>
    Public pr As MultiClassPerceptron

    ''' <summary>
    ''' Parses the input as an equation and takes its left side as the starting text, with a
    ''' separate copy as the working text. Without a perceptron argument, a new one is built and its
    ''' weights are read from a fixed file. Passing one reuses an already loaded model.
    ''' </summary>
    Sub New(ByVal ins As String, ByVal pInfo As ProblemInfo, ByVal noRecursive As Boolean, Optional ByVal prin As MultiClassPerceptron = Nothing)
        cTrigEqTxt = New EquationStr(ins)
        cTrigTxt = New TrigPolyStr(cTrigEqTxt.leftSide.str)
        _noRecursive = noRecursive
        interTrigTxt = New TrigPolyStr(cTrigTxt.str)
        probInfo = pInfo

        If prin Is Nothing Then
            pr = New MultiClassPerceptron(2)
            pr.readWeights("C:\Users\jdoe\Desktop\Galmevex\Testing\trig_verify_weights.txt")
        Else
            pr = prin
        End If

    End Sub

    ''' <summary>
    ''' Renames variables in varList order to x, y and onward. For example, the first variable
    ''' becomes x (AscW("x") + 0) and the second becomes y. Each letter is renamed where it stood in
    ''' eq, so function names and letters already renamed stay as they are.
    ''' </summary>
    Function changeToStandardVars(ByVal eq As EquationStr) As EquationStr
        ' n is zero-based, so the third listed variable gets Chr(120 + 2), which is z.
        Dim n As Integer
        Dim stan, oldVar As String
        Dim ret As String = eq.str
        ' Positions come from the unchanged input. Each rename writes exactly one character, so
        ' these positions stay valid in ret after earlier renames.
        Dim foundVars As ArrayList = eq.initStr.findVars
        For Each oldVar In eq.varList()
            stan = Chr(AscW("x") + n)
            For Each found As MathString.FoundVar In foundVars
                ' found.pos is used as zero-based, while the Mid statement counts from 1, hence
                ' the + 1.
                If found.letter = oldVar Then Mid(ret, found.pos + 1, 1) = stan
            Next
            n += 1
        Next
        Return New EquationStr(ret)
    End Function

    ''' <summary>
    ''' Registers two identity templates under normalized keys, with ids 1 and 2. Hashtable.Add
    ''' throws ArgumentException on an existing key, so calling this twice on one instance fails.
    ''' createTemplate reads probInfo, which the constructor sets.
    ''' </summary>
    Sub setupTemplates()

        trigTemplates.Add(createTemplate("+@sinx&/(+1-@cotx&)-@cosx&/(+@tanx&-1)=+@sinx&+@cosx&"), 1)
        trigTemplates.Add(createTemplate("+@sin(+2x)&=+(+2@cot(+x)&)/(+1+(+@cot(+x)&)^+2^)"), 2)

    End Sub

    ''' <summary>
    ''' Turns an equation string into a template key. It strips redundant parentheses from each
    ''' side, renames variables to x, y and so on, and lets a StepReplacer swap out sub-expressions
    ''' in the result.
    ''' </summary>
    Function createTemplate(ByVal s As String) As String

        Dim sr As New StepReplacer(False, True)
        sr.noTrigSubVars = True
        Dim eq As New EquationStr(s)
        Dim left As String = New PolyOper(eq.leftSide.str, probInfo).removeExtraParen().last
        Dim right As String = New PolyOper(eq.rightSide.str, probInfo).removeExtraParen().last

        ' An empty last means removeExtraParen produced no step, so that side is kept as written.
        If left <> "" Then
            s = left
        Else
            s = eq.leftSide.str
        End If
        s += "="

        If right <> "" Then
            s += right
        Else
            s += eq.rightSide.str
        End If

        eq = New EquationStr(s)

        Return sr.replaceOutEq(changeToStandardVars(eq))

    End Function

    ''' <summary>
    ''' Drives the proof. Each pass tries labels in score order until one yields a step, then adopts
    ''' that step as the new left side. The loop ends when the last step matches the right side,
    ''' when a pass leaves cTrigTxt unchanged, or after 11 passes.
    ''' </summary>
    Function verify() As StepHolder

        Dim itters As Integer
        Dim ret As New StepHolder
        ' Taken again at the top of each pass. If cTrigTxt is the same at the end of the pass, the
        ' loop stops.
        Dim lastCTrigTxt As String = cTrigTxt.str

        ' While set, labels are drawn at random instead of in score order.
        Dim sumDiffFinished As Boolean
        ' Counts transformations that produced nothing, over the whole run. It is never reset, so
        ' once it passes 4, each later empty result ends its pass at once.
        Dim times As Integer
        Dim simps As New StepHolder
        Dim tryer As Integer

        Do
            lastCTrigTxt = cTrigTxt.str
            ' The perceptron scores the full equation text, not cTrigTxt alone. ls holds the score
            ' values in the order sortValues(True) returns them, and getKeyForVal maps each one
            ' back to its label.
            Dim ht As MyHashTable = pr.predict(cTrigEqTxt.str)
            Dim ls As ArrayList = ht.sortValues(True)
            Dim val As String
            For Each val In ls
                Dim rlabel As String = pr.labels.getKeyForVal(val)

                ' After the third empty result, the ranked label is ignored and a random one is
                ' used.
                If sumDiffFinished Then
                    rlabel = pr.labels.getRandomKey
                End If

                Select Case rlabel

                    Case "basicSimplify" : simps.merge(basicSimplify())
                    Case "newSimplifyFalseFalse" : simps.merge(newSimplify(False, False))
                    Case "newSimplifyTrueFalse" : simps.merge(newSimplify(True, False))
                    Case "newSimplifyFalseTrue" : simps.merge(newSimplify(False, True))
                    Case "newSimplifyTrueTrue" : simps.merge(newSimplify(True, True))
                    Case "checkForPhythIden" : simps.merge(checkForPhythIden)
                    Case "convertToSinCos" : simps.merge(convertToSinCos)
                    Case "convertToTanCot" : simps.merge(convertToTanCot)
                    Case "newFactorFalseFalse" : simps.merge(newFactor(False, False))
                    Case "newFactorTrueFalse" : simps.merge(newFactor(True, False))
                    Case "newFactorFalseTrue" : simps.merge(newFactor(False, True))
                    Case "newFactorTrueTrue" : simps.merge(newFactor(True, True))
                    Case "multiplyOutExpr" : simps.merge(multiplyOutExpr)
                    Case "subAndSimplifyFalseFalse" : simps.merge(subAndSimplify(False, False))
                    Case "subAndSimplifyTrueFalse" : simps.merge(subAndSimplify(True, False))
                    Case "subAndSimplifyFalseTrue" : simps.merge(subAndSimplify(False, True))
                    Case "subAndSimplifyTrueTrue" : simps.merge(subAndSimplify(True, True))
                    Case "simplifyBothSides" : simps.merge(simplifyBothSides)
                    Case "rationalizeDenominator" : simps.merge(rationalizeDen)
                    Case "rationalizeNumerator" : simps.merge(rationalizeNum)
                    Case "divideEach" : simps.merge(divideEach())
                    Case "divideEachByLastStep" : simps.merge(divideEach(simps.last))
                    Case "subInPyth" : simps.merge(subInPyth())
                    Case "subInPythLastStep" : simps.merge(subInPyth(simps.last))
                    Case "sumDiff" : simps.merge(sumDiff)
                    Case "minimize" : simps.merge(minimize)
                    Case "minimizeAll" : simps.merge(minimizeAll)
                    Case "divideEachByOneTerm" : simps.merge(divideEachByOneTerm())
                    Case "factor" : simps.merge(factor)
                    Case "factorAndReduce" : simps.merge(factorAndReduce)
                    Case "simplifyFalseFalse" : simps.merge(simplify(False, False))
                    Case "simplifyTrueFalse" : simps.merge(simplify(True, False))
                    Case "simplifyFalseTrue" : simps.merge(simplify(False, True))
                    Case "simplifyTrueTrue" : simps.merge(simplify(True, True))

                    Case "simplifyTrueFalseFalseFalseFalse" : simps.merge(regularSimplify(True, False, False, False, False))
                    Case "simplifyFalseTrueFalseFalseFalse" : simps.merge(regularSimplify(False, True, False, False, False))

                    Case "simplifyFalseFalseFalseFalseTrue" : simps.merge(regularSimplify(False, False, False, False, True))
                    Case "simplifyFalseFalseFalseFalseFalse" : simps.merge(regularSimplify(False, False, False, False, False))
                    ' An unknown label runs no transformation and adds no step.
                    Case Else : tryer = 1

                End Select

                ' simps gathers steps from every pass, so simps.last is the newest step in the
                ' whole run, not necessarily one from this call.
                If simps.last <> "" Then
                    If checkIfDone(simps.last) Then
                        Exit For
                    Else
                        ' The result becomes both the accepted left side and the working copy, and
                        ' at most one productive transformation runs per pass.
                        cTrigTxt = New TrigPolyStr(simps.last)
                        interTrigTxt = New TrigPolyStr(simps.last)
                        Exit For
                    End If
                Else
                    ' Worked trace: empty results 1 and 2 keep score order, 3 and 4 switch to
                    ' random labels, and 5 clears the flag and ends the pass.
                    times += 1
                    If times > 4 Then
                        sumDiffFinished = False
                        Exit For
                    ElseIf times > 2 Then
                        sumDiffFinished = True
                    End If
                End If

            Next

            itters += 1
            If itters > 10 Then
                Dim gg As New ArrayList
                gg.Add(0)
            End If

        Loop Until checkIfDone(simps.last) Or lastCTrigTxt = cTrigTxt.str Or itters > 10

        ' Steps are handed back only when the final step matches the right side. A failed proof
        ' yields an empty holder.
        If checkIfDone(simps.last) Then
            ret.merge(simps)
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Runs TrigPolyOper.simplify on the working copy with the given switches. It does not update
    ''' interTrigTxt; verify adopts the result.
    ''' </summary>
    Private Function regularSimplify(ByVal noSinCos As Boolean, ByVal noDoubleTriple As Boolean, ByVal divideIt As Boolean, ByVal noMinimize As Boolean, ByVal convertToSincCosOnly As Boolean) As StepHolder
        Dim ret As New StepHolder
        ret.merge(New TrigPolyOper(interTrigTxt.str, probInfo, False, noSinCos, noDoubleTriple, divideIt, noMinimize, convertToSincCosOnly).simplify)
        Return ret
    End Function

    ''' <summary>
    ''' Swaps sub-expressions of the working copy for placeholders, simplifies with PolyOper
    ''' (dontFactor and nosincos are passed through), then restores the originals. interTrigTxt is
    ''' not updated here.
    ''' </summary>
    Function newFactor(ByVal dontFactor As Boolean, Optional ByVal nosincos As Boolean = False) As StepHolder

        Dim ret As New StepHolder
        Dim newPoly As String
        Dim sr As New StepReplacer(False, True)

        Dim simp As New StepHolder
        newPoly = sr.replaceOutExpr(interTrigTxt)

        simp.merge(New PolyOper(newPoly, probInfo, False, False, False, False, False, False, dontFactor, False, False, False, False, nosincos).simplify)
        Dim var As String
        ' Puts each original sub-expression back into every recorded step, so the steps read in
        ' the problem's own terms.
        For Each var In sr.getUsed()
            simp.replaceVarWithValue(var, sr.getValue(var))
        Next

        ret.merge(simp)

        Return ret
    End Function

    Function factorAndReduce() As StepHolder
        Dim ret As New StepHolder

        ' Applies only when the working copy is a single term.
        If interTrigTxt.numberOfTerms = 1 Then

            Dim sr As New StepReplacer(False, True)
            Dim newPoly As String = sr.replaceOutExpr(interTrigTxt)

            Dim simp As New StepHolder
            simp.merge(New TrigExprOper(newPoly, probInfo).factorAndReduce())
            Dim var As String
            For Each var In sr.getUsed()
                simp.replaceVarWithValue(var, sr.getValue(var))
            Next

            ret.merge(simp)
            ' The working copy changes only when the result is non-empty and differs from the
            ' accepted left side.
            If ret.last <> cTrigTxt.str And ret.last <> "" Then
                interTrigTxt = New TrigPolyStr(ret.last)
            End If

        End If

        Return ret
    End Function

    ''' <summary>
    ''' regularSimplify with only noSinCos switched on.
    ''' </summary>
    Private Function basicSimplify() As StepHolder
        Dim ret As New StepHolder
        ret.merge(regularSimplify(True, False, False, False, False))
        Return ret
    End Function

    ''' <summary>
    ''' Same placeholder and PolyOper pipeline as newFactor, but it also adopts a new result into
    ''' the working copy.
    ''' </summary>
    Function subAndSimplify(ByVal dontFactor As Boolean, Optional ByVal nosincos As Boolean = False) As StepHolder
        Dim ret As New StepHolder

        Dim replacedWith, replacedFrom As String
        Dim simp As New StepHolder
        Dim sr As New StepReplacer(False, True)

        replacedWith = sr.replaceOutExpr(interTrigTxt)
        simp.merge(New PolyOper(replacedWith, probInfo, False, False, False, False, False, False, dontFactor, False, False, False, False, nosincos).simplify)
        Dim var As String
        For Each var In sr.getUsed()
            simp.replaceVarWithValue(var, sr.getValue(var))
        Next

        ret.merge(simp)

        If ret.last <> cTrigTxt.str And ret.last <> "" Then
            interTrigTxt = New TrigPolyStr(ret.last)
        End If

        Return ret
    End Function

    ''' <summary>
    ''' Divides a single fractional term, either the given text or, when ins is empty, the accepted
    ''' left side. Any other shape returns an empty holder.
    ''' </summary>
    Private Function divideEach(Optional ByVal ins As String = "") As StepHolder
        Dim ret As New StepHolder
        Dim sr As New StepReplacer(False, True)

        Dim cTryp As TrigPolyStr
        If ins <> "" Then
            cTryp = New TrigPolyStr(ins)
        Else
            cTryp = New TrigPolyStr(cTrigTxt.str)
        End If

        If cTryp.numberOfTerms = 1 And cTryp.hasFraction = True Then

            ' Sub-expressions are swapped for placeholders before dividing and restored in every
            ' step afterwards.
            Dim str As String = sr.replaceOutExpr(New ComplexPolyStr(cTryp.str))
            ret.merge(New ComplexPolyOper(str, probInfo, False, False, True, False, False, False, False, False, False, False, False).divideExpr(False))
            Dim var As String
            For Each var In sr.getUsed()
                ret.replaceVarWithValue(var, sr.getValue(var))
            Next
            If ret.last <> "" Then
                interTrigTxt = New TrigPolyStr(ret.last)
            End If

        End If

        Return ret

    End Function

    ''' <summary>
    ''' Converts a single fraction whose numerator and denominator are each one non-trig factor. The
    ''' parenthesized content of each is converted one expression at a time with TrigExprOper,
    ''' numerator first, then denominator. The working copy is not updated.
    ''' </summary>
    Private Function convertToTanCot() As StepHolder

        Dim cTryp As TrigExprStr
        Dim cExpr, cExpr2 As ExprStr
        Dim cPoly As String
        Dim ret As New StepHolder
        Dim cRet As New StepHolder
        Dim rett As New StepHolder

        If interTrigTxt.numberOfTerms = 1 Then
            cTryp = New TrigExprStr(interTrigTxt.getExpr(0).str)
            If cTryp.numerator.hasTrigFactor = False And cTryp.denominator.hasTrigFactor = False Then
                If cTryp.numerator.factorCount = 1 And cTryp.denominator.factorCount = 1 Then
                    ' Numerator steps are wrapped as "(" + numerator + ")/" + denominator, so each
                    ' recorded step shows the whole fraction.
                    ret.startPoly = "("
                    ret.endPoly = ")/" & cTryp.denominator.str
                    For Each cExpr In cTryp.numerator.getFactor(0).insideParen.getExprAll()
                        ' For each expression, the step prefix is the part already converted
                        ' (cPoly) and the suffix is what getRemainingExpr returns. Each step
                        ' therefore shows the whole numerator.
                        cRet.endPoly = cTryp.numerator.getFactor(0).insideParen.getRemainingExpr(cExpr)
                        cRet.startPoly = cPoly
                        rett = New TrigExprOper(cExpr.str, probInfo).convertToTanCot()
                        cRet.merge(rett)
                        If rett.last <> "" Then
                            ' A converted expression contributes its new form to the prefix; an
                            ' unconverted one contributes its original text.
                            cPoly += rett.last
                        Else
                            cPoly += cExpr.str
                        End If
                    Next
                    ret.merge(cRet)

                    ' Reparsed so the denominator pass wraps its steps around the converted
                    ' numerator.
                    If ret.last <> "" Then
                        cTryp = New TrigExprStr(ret.last)
                    End If
                    ' Denominator steps are wrapped as numerator + "/(" + denominator + ")". cPoly
                    ' and cRet are reset so nothing carries over from the numerator pass.
                    ret.startPoly = cTryp.numerator.str & "/("
                    ret.endPoly = ")"
                    cPoly = ""
                    cRet = New StepHolder
                    For Each cExpr2 In cTryp.denominator.getFactor(0).insideParen.getExprAll()
                        cRet.endPoly = cTryp.denominator.getFactor(0).insideParen.getRemainingExpr(cExpr2)
                        cRet.startPoly = cPoly
                        rett = New TrigExprOper(cExpr2.str, probInfo).convertToTanCot()
                        cRet.merge(rett)
                        If rett.last <> "" Then
                            cPoly += rett.last
                        Else
                            cPoly += cExpr2.str
                        End If
                    Next

                    ret.merge(cRet)

                End If
            End If
        End If

        Return ret

    End Function

    ''' <summary>
    ''' Rewrites the working copy in sine and cosine and adopts any result into it.
    ''' </summary>
    Private Function convertToSinCos() As StepHolder
        Dim ret As New StepHolder
        ret.merge(New TrigPolyOper(interTrigTxt.str, probInfo).convertToSinCos())
        If ret.last <> "" Then
            interTrigTxt = New TrigPolyStr(ret.last)
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Applies a Pythagorean identity check to the working copy. The result is adopted only if it
    ''' differs from the accepted left side.
    ''' </summary>
    Private Function checkForPhythIden() As StepHolder
        Dim ret As New StepHolder
        ret.merge(New TrigPolyOper(interTrigTxt.str, probInfo).checkForPhythag())
        If ret.last <> cTrigTxt.str And ret.last <> "" Then
            interTrigTxt = New TrigPolyStr(ret.last)
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Like subAndSimplify, but with a default StepReplacer that has noTrigSubVars set.
    ''' </summary>
    Function newSimplify(ByVal dontFactor As Boolean, Optional ByVal nosincos As Boolean = False) As StepHolder

        Dim ret As New StepHolder

        Dim newS As String
        Dim sr As New StepReplacer

        Dim simp As New StepHolder
        sr.noTrigSubVars = True
        newS = sr.replaceOutExpr(interTrigTxt)

        simp.merge(New PolyOper(newS, probInfo, False, False, False, False, False, False, dontFactor, False, False, False, False, nosincos).simplify)

        Dim var As String
        For Each var In sr.getUsed()
            simp.replaceVarWithValue(var, sr.getValue(var))
        Next

        ret.merge(simp)
        If ret.last <> cTrigTxt.str And ret.last <> "" Then
            interTrigTxt = New TrigPolyStr(ret.last)
        End If
        Return ret

    End Function

    ''' <summary>
    ''' Works on cTrigTxt directly and replaces it with the last sum/difference step. The returned
    ''' holder gets no steps, so verify sees this change only through cTrigTxt.
    ''' </summary>
    Private Function sumDiff() As StepHolder
        Dim ret As New StepHolder

        Dim sDp As New StepHolder
        sDp.merge(New TrigPolyOper(cTrigTxt.str, probInfo).sumDiff())
        If sDp.last <> "" Then
            Dim lastCTrigTxt As String = cTrigTxt.str
            cTrigTxt = New TrigPolyStr(sDp.last)
        End If

        Return ret
    End Function

    ''' <summary>
    ''' For each term index, substitutes a Pythagorean identity into that term, simplifies, restores
    ''' placeholders and minimizes. It returns as soon as a result matches the right side. ret is
    ''' rebuilt per index, so only the latest index's steps come back.
    ''' </summary>
    Private Function subInPyth(Optional ByVal ins As String = "") As StepHolder

        Dim ret As New StepHolder
        Dim newEq As String
        Dim sr As New StepReplacer(False, True)
        Dim sDp As New StepHolder
        If ins = "" Then
            ' The working copy restarts from the given text, or from the accepted left side, and
            ' then carries over between indexes.
            interTrigTxt = New TrigPolyStr(cTrigTxt.str)
        Else
            interTrigTxt = New TrigPolyStr(ins)
        End If

        ' The index range comes from cTrigTxt's term count even when ins is given.
        For n = 0 To cTrigTxt.numberOfTerms - 1
            ret = New StepHolder
            sDp = New TrigPolyOper(interTrigTxt.str, probInfo).subInPythag(n)

            If sDp.last <> "" Then
                ret.merge(sDp)
                newEq = sr.replaceOutExpr(New PolyStr(sDp.last))


                Dim simp As New StepHolder
                simp = New PolyOper(newEq, probInfo).simplify

                If simp.last <> "" Then
                    Dim var As String
                    For Each var In sr.getUsed()
                        simp.replaceVarWithValue(var, sr.getValue(var))
                    Next
                    ret.merge(simp)
                    interTrigTxt = New TrigPolyStr(simp.last)
                End If
                ' Minimizing reads and updates interTrigTxt, which was just set from the
                ' simplified result.
                ret.merge(minimize())
                If checkIfDone(ret.last) Then
                    Return ret
                End If
            End If
        Next

        Return ret
    End Function

    ''' <summary>
    ''' Only a single fractional left side is rationalized; the numerator form updates the working
    ''' copy.
    ''' </summary>
    Private Function rationalizeNum() As StepHolder

        Dim ret As New StepHolder
        If cTrigTxt.numberOfTerms = 1 And cTrigTxt.hasFraction Then
            ret.merge(New TrigExprOper(cTrigTxt.str, probInfo).rationalizeNumerator())
            If ret.last <> "" Then
                interTrigTxt = New TrigPolyStr(ret.last)
            End If
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Same as rationalizeNum but for the denominator.
    ''' </summary>
    Private Function rationalizeDen() As StepHolder

        Dim ret As New StepHolder
        If cTrigTxt.numberOfTerms = 1 And cTrigTxt.hasFraction Then
            ret.merge(New TrigExprOper(cTrigTxt.str, probInfo).rationalizeDenominator())
            If ret.last <> "" Then
                interTrigTxt = New TrigPolyStr(ret.last)
            End If
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Cleans up each expression of the working copy with TrigExprOper.cleanup and records steps
    ''' that show the whole polynomial. With expressions A, B and C, the step for B has A's cleaned
    ''' or original text before it and getRemainingExpr's result for B after it.
    ''' </summary>
    Private Function minimize() As StepHolder

        Dim cRet As StepHolder

        Dim ret As New StepHolder
        Dim cPoly As String
        Dim cTryp As TrigTermStr
        Dim cEx As TrigExprStr

        For Each cEx In interTrigTxt.getExprAll
            cRet = New TrigExprOper(cEx.str, probInfo).cleanup
            ret.startPoly = cPoly
            ret.endPoly = interTrigTxt.getRemainingExpr(cEx)
            If cRet.last <> "" Then
                ret.merge(cRet)
                cPoly += cRet.last
            Else
                cPoly += cEx.str
            End If
        Next

        ' A recorded result becomes the new working copy.
        If ret.last <> "" Then
            interTrigTxt = New TrigPolyStr(ret.last)
        End If

        Return ret

    End Function

    ''' <summary>
    ''' Factors the working copy after swapping out sub-expressions. A non-complex result is
    ''' factored as a simple polynomial. Otherwise only a single term is tried, with
    ''' factorAndReduce, and anything else returns empty.
    ''' </summary>
    Private Function factor() As StepHolder

        Dim ret As New StepHolder
        'Initial replacement on the polynomial
        Dim cSR As New StepReplacer

        Dim nPolyStr As String = cSR.replaceOutExpr(New ComplexPolyStr(interTrigTxt.str))
        Dim cTryp As TrigPolyStr
        Dim var As String

        If New PolyStr(nPolyStr).isComplex = False Then
            ret.merge(New SimplePolyOper(nPolyStr, probInfo, False, False, True, False, False, False, False, False, False, False, False, False).factor)
            For Each var In cSR.getUsed
                ret.replaceVarWithValue(var, cSR.getValue(var))
            Next
            If ret.last <> "" Then
                interTrigTxt = New TrigPolyStr(ret.last)
            End If
        Else
            If interTrigTxt.numberOfTerms = 1 Then
                ret.merge(New TrigExprOper(nPolyStr, probInfo).factorAndReduce)
                For Each var In cSR.getUsed
                    ret.replaceVarWithValue(var, cSR.getValue(var))
                Next
                If ret.last <> "" Then
                    interTrigTxt = New TrigPolyStr(ret.last)
                End If
            End If
        End If


        Return ret
    End Function

    ''' <summary>
    ''' For a single fraction with one factor above and one below, tries dividing every expression
    ''' of both by each placeholder in turn. Each attempt simplifies both sides, converts to tan/cot
    ''' and checks for completion. The first attempt that matches the right side is returned; if
    ''' none matches, an empty holder comes back and the attempts' steps are dropped.
    ''' </summary>
    Private Function divideEachByOneTerm(Optional ByVal ins As String = "") As StepHolder

        Dim cPoly As ComplexPolyStr
        Dim trigE As TrigExprStr
        Dim nPoly As String

        Dim ret As New StepHolder
        Dim newNum, newDenom As PolyStr

        Dim nStr As String
        Dim cPoly2 As PolyStr
        Dim cSR As New StepReplacer

        Dim newCret, newCret2 As StepHolder
        Dim simp As New StepHolder
        Dim ce As ComplexExprStr

        If ins = "" Then
            ins = cTrigTxt.str
        End If

        If New PolyStr(ins).numberOfTerms = 1 Then
            trigE = New TrigExprStr(ins)
            If trigE.numerator.factorCount = 1 And trigE.denominator.factorCount = 1 Then
                ' Every sub-expression the replacer swaps out becomes a candidate divisor key.
                nStr = cSR.replaceOutExpr(New ComplexExprStr(trigE.str))

                newNum = New ComplexExprStr(nStr).numerator.getFactor(0).insideParen
                newDenom = New ComplexExprStr(nStr).denominator.getFactor(0).insideParen

                ' Only plain polynomials inside both parentheses are divided term by term.
                If newNum.isComplex = False And newDenom.isComplex = False Then

                    Dim key As String
                    For Each key In cSR.getUsed()
                        simp = New StepHolder
                        Dim newPolyNum, newPolyDenom, middle As String
                        Dim cExpr As ExprStr
                        newPolyNum = ""
                        newPolyDenom = ""
                        ' middle is "(" plus each numerator expression followed by "/" and the
                        ' key, then ")/(" plus the same for the denominator, then ")".
                        middle = "("
                        For Each cExpr In newNum.getExprAll
                            newPolyNum += cExpr.str & "/" & key
                            middle += cExpr.str & "/" & key
                        Next
                        middle += ")/("

                        Dim cExpr2 As ExprStr
                        For Each cExpr2 In newDenom.getExprAll
                            newPolyDenom += cExpr2.str & "/" & key
                            middle += cExpr2.str & "/" & key
                        Next
                        middle += ")"

                        simp.add(middle, "Divide each term in the expression by #" & key & "#.")

                        ce = New ComplexExprStr(middle)

                        ' Numerator simplification steps are framed as "(" + numerator + ")/" +
                        ' the divided denominator.
                        simp.endPoly = ")/" & ce.denominator.str
                        simp.startPoly = "("
                        newCret = New SimplePolyOper(newPolyNum, probInfo).simplify
                        simp.merge(newCret)

                        ' Denominator steps are framed around the simplified numerator.
                        simp.startPoly = "(" & newCret.last & ")/("
                        simp.endPoly = ")"
                        newCret2 = New SimplePolyOper(newPolyDenom, probInfo).simplify

                        simp.merge(newCret2)

                        Dim var As String
                        For Each var In cSR.getUsed()
                            simp.replaceVarWithValue(var, cSR.getValue(var))
                        Next
                        ' The working copy must hold the divided fraction because convertToTanCot
                        ' reads interTrigTxt.
                        interTrigTxt = New TrigPolyStr(simp.last)

                        ' Frames are cleared so convertToTanCot's own wrapping is used unchanged.
                        simp.startPoly = ""
                        simp.endPoly = ""
                        simp.merge(convertToTanCot())

                        If checkIfDone(simp.last) Then
                            Return simp
                        End If
                    Next
                End If
            End If
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Decides whether inPoly equals the equation's right side. Both are normalized through
    ''' placeholder substitution and simplification, then compared as text. Only equal term counts
    ''' can give True.
    ''' </summary>
    Private Function checkIfDone(ByVal inPoly As String) As Boolean
        Dim eReplacing As String = inPoly
        Dim retVal As Boolean

        Dim newStr As String
        Dim cSR As New StepReplacer

        eReplacing = eReplacing.Replace("<X>", "").Replace("<x>", "").Replace("<E>", "^").Replace("<e>", "^")

        ' The right side is normalized with SimplePolyOper when it is not complex, otherwise with
        ' ComplexExprOper.simplifyInside.
        newStr = cSR.replaceOutExpr(New ComplexPolyStr(cTrigEqTxt.rightSide.str))
        Dim newCP As TrigPolyStr
        Dim var As String
        Dim simp As StepHolder

        If New PolyStr(newStr).isComplex = False Then
            simp = New SimplePolyOper(newStr, probInfo, False, False, False, False, False, True).simplify()
        Else
            simp = New ComplexExprOper(newStr, probInfo, False, False, False, False, True, False, False, False, False, False, False).simplifyInside(True)
        End If

        For Each var In cSR.getUsed
            simp.replaceVarWithValue(var, cSR.getValue(var))
        Next
        Dim teststr As String

        If simp.last <> "" Then
            newCP = New TrigPolyStr(simp.last)
        Else
            ' Fallback when the first simplification gave nothing. It only runs when cTrigTxt has
            ' parentheses, and then tries PolyOper with other switches; otherwise the right side
            ' is kept as written.
            If cTrigTxt.parenDepth > 0 Then
                simp = New PolyOper(newStr, probInfo, False, False, False, False, True, False, False, False, True, False, False, False).simplify()
                If simp.last <> "" Then
                    newCP = New TrigPolyStr(simp.last)
                Else
                    newCP = New TrigPolyStr(cTrigEqTxt.rightSide.str)
                End If
            Else
                newCP = New TrigPolyStr(cTrigEqTxt.rightSide.str)
            End If

        End If

        ' The candidate gets the same treatment, using the same replacer instance as the right
        ' side.
        newStr = cSR.replaceOutExpr(New ComplexPolyStr(inPoly))

        Dim newCP2 As TrigPolyStr

        If New PolyStr(newStr).isComplex = False Then
            simp = New SimplePolyOper(newStr, probInfo, False, False, False, False, False, True).simplify()
        Else
            simp = New ComplexExprOper(newStr, probInfo, False, False, False, False, True, False, False, False, False, False, False).simplifyInside(True)
        End If

        For Each var In cSR.getUsed
            simp.replaceVarWithValue(var, cSR.getValue(var))
        Next

        If simp.last <> "" Then
            newCP2 = New TrigPolyStr(simp.last)
        Else
            newCP2 = New TrigPolyStr(inPoly)
        End If

        Dim sr2 As New StepReplacer
        Dim newStrr As String
        ' Both normalized sides go through one replaceOutEq call, so they share one placeholder
        ' substitution.
        newStrr = sr2.replaceOutEq(New EquationStr(newCP.str & "=" & newCP2.str))
        Dim newEq As EquationStr = New EquationStr(newStrr)

        Dim lastEq As String = newEq.leftSide.str & newEq.equal & newEq.rightSide.str

        ' When term counts differ, retVal keeps its Boolean default of False.
        If newEq.leftSide.numberOfTerms = newEq.rightSide.numberOfTerms Then
            Dim leftS As StepHolder = New PolyOper(newEq.leftSide.str, probInfo).simplify

            If leftS.last <> "" Then
                lastEq = leftS.last
            Else
                lastEq = newEq.leftSide.str
            End If

            lastEq += newEq.equal

            Dim rightS As StepHolder = New PolyOper(newEq.rightSide.str, probInfo).simplify
            If rightS.last <> "" Then
                lastEq += rightS.last
            Else
                lastEq += newEq.rightSide.str
            End If
            newEq = New EquationStr(lastEq)
            ' Equal when the normalized forms match once replaceFrontPlus is applied, or when the
            ' re-simplified placeholder sides are identical.
            If newCP.initStr.replaceFrontPlus = newCP2.initStr.replaceFrontPlus Then
                retVal = True
            ElseIf newEq.leftSide.str = newEq.rightSide.str Then
                retVal = True
            Else
                retVal = False
            End If
        Else


        End If


        Return retVal
    End Function

    ''' <summary>
    ''' Multiplies out a single-term working copy through ComplexExprOper, restoring placeholders in
    ''' each step. The working copy is not updated.
    ''' </summary>
    Function multiplyOutExpr() As StepHolder

        Dim ret As New StepHolder
        Dim cSR As New StepReplacer

        Dim newPoly As String
        Dim closeRet As New StepHolder

        If interTrigTxt.numberOfTerms = 1 Then
            newPoly = cSR.replaceOutExpr(interTrigTxt)
            closeRet.merge(New ComplexExprOper(newPoly, probInfo).multiplyOutExpr(True))
            Dim var As String
            For Each var In cSR.getUsed()
                closeRet.replaceVarWithValue(var, cSR.getValue(var))
            Next
            ret.merge(closeRet)
        End If

        Return ret
    End Function

    ''' <summary>
    ''' Simplifies from the accepted left side with PolyOper, passing dontFactorExpr and
    ''' nodoubletriple through.
    ''' </summary>
    Function simplify(ByVal dontFactorExpr As Boolean, ByVal nodoubletriple As Boolean) As StepHolder
        Dim ret As New StepHolder

        Dim newStr As String
        ' Resetting here drops whatever the working copy held from earlier transformations.
        interTrigTxt = New TrigPolyStr(cTrigTxt.str)
        Dim cSR As New StepReplacer

        newStr = cSR.replaceOutExpr(interTrigTxt)
        Dim smallSH As New StepHolder

        smallSH.merge(New PolyOper(newStr, probInfo, False, False, False, False, False, False, dontFactorExpr, False, nodoubletriple).simplify)

        Dim var As String
        For Each var In cSR.getUsed()
            smallSH.replaceVarWithValue(var, cSR.getValue(var))
        Next

        ret.merge(smallSH)

        Return ret
    End Function

    ''' <summary>
    ''' Simplifies both sides and succeeds if the simplified left matches the simplified right. In
    ''' that case it returns left-side steps followed by right-side steps and marks the problem
    ''' complete. On any other outcome it restores cTrigTxt and cTrigEqTxt.
    ''' </summary>
    Function simplifyBothSides() As StepHolder

        Dim ret As New StepHolder
        Dim last As String = cTrigTxt.str
        Dim lastEq As String = cTrigEqTxt.str

        Dim d As StepHolder = New PolyOper(cTrigTxt.str, probInfo).simplify

        ' cTrigTxt temporarily holds the right side, so checkIfDone's parenthesis fallback reads
        ' the right side's depth. On success it stays this way.
        cTrigTxt = New TrigPolyStr(cTrigEqTxt.rightSide.str)

        Dim d2 As StepHolder = New PolyOper(cTrigTxt.str, probInfo).simplify

        If d2.last <> "" Then

            ' The equation takes the simplified right side, making it the target checkIfDone
            ' compares against.
            cTrigEqTxt = New EquationStr(cTrigEqTxt.leftSide.str & "=" & d2.last)

            If checkIfDone(d.last) = True Then
                ' Left steps are shown as "left = original right", then right steps as "simplified
                ' left = right".
                ret.endPoly = "=" & cTrigTxt.str
                ret.merge(d)
                ret.startPoly = d.last & "="
                ret.endPoly = ""
                ret.merge(d2)
                ret.problemComplete = True
                Return ret
            End If

        End If

        ' Restores both fields so a failed attempt leaves no trace.
        cTrigTxt = New TrigPolyStr(last)
        cTrigEqTxt = New EquationStr(lastEq)

        Return ret
    End Function

    ''' <summary>
    ''' Same per-expression framing as minimize, but cleans up each expression with
    ''' cleanupAllNoDenom.
    ''' </summary>
    Private Function minimizeAll() As StepHolder

        Dim cRet As StepHolder

        Dim ret As New StepHolder
        Dim cPoly As String
        Dim cTryp As TrigTermStr
        Dim cEx As TrigExprStr

        For Each cEx In interTrigTxt.getExprAll
            cRet = New TrigExprOper(cEx.str, probInfo).cleanupAllNoDenom
            ret.startPoly = cPoly
            ret.endPoly = interTrigTxt.getRemainingExpr(cEx)
            If cRet.last <> "" Then
                ret.merge(cRet)
                cPoly += cRet.last
            Else
                cPoly += cEx.str
            End If
        Next

        ' A recorded result becomes the new working copy.
        If ret.last <> "" Then
            interTrigTxt = New TrigPolyStr(ret.last)
        End If

        Return ret

    End Function

End Class
