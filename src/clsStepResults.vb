' Turns a StepHolder of solution steps into the list shown to the user at one detail level,
' together with graph settings and, for practice problems, wrong answers to offer as choices. The
' constructor filters and merges raw steps into several parallel ArrayLists that share one index
' per visible step. It also records in _actualStep where each entry came from in the holder, so
' hasExtraSteps and extraSteps can later look back for finer-detail steps. Decimals are rounded
' before filtering, and alternate answers are built last because they come from the final step.
' AreaCurveData carries area-between-curves intervals, and ProofStepHolder keeps proof steps
' paired with reasons.
Imports System.Text.RegularExpressions
Imports System.Threading

Public Class StepResults
    ''' <summary>
    ''' Highest detail level shown; steps with a larger detailLevel stay hidden in saveSteps.
    ''' </summary>
    Private _detail As Integer
    ''' <summary>
    ''' _preStepText, _steptext, _explText, _tutorial, _stepTextUnformat, _actualStep, _altSteps,
    ''' _topicId and _fillBlank are parallel lists with one entry per visible step at the same
    ''' index; the constructor always adds to all nine together.
    ''' </summary>
    Private _preStepText As New ArrayList
    Private _showIntersect As Boolean
    Private _showQuadrants As Boolean
    Private _steptext As New ArrayList
    Private _explText As New ArrayList
    Private _Text As New ArrayList
    Private _graphInput As String
    Private _graphExpl As String
    Private _tutorial As New ArrayList
    Private saveSteps As New StepHolder
    Private _stepTextUnformat As New ArrayList
    ''' <summary>
    ''' For each visible entry, the index in saveSteps of the step it came from.
    ''' </summary>
    Private _actualStep As New ArrayList
    Private _Success As Boolean
    Private _areaBetween As Boolean
    ''' <summary>
    ''' How many alternate answers createAltAnswers aims to end up with.
    ''' </summary>
    Private _numberOfAltAnswers As Integer
    Private _altAnswers As New ArrayList
    Private _ptProb As Boolean
    Private _showSlope As Boolean
    Private _areaData As New ArrayList
    Private _drawMode As Boolean
    Private _altSteps As New ArrayList
    Private _topicId As New ArrayList
    Private _fillBlank As New ArrayList
    Private probInfo As basEffects.ProductName

    ''' <summary>
    ''' Rounds every decimal literal in str to gRoundVar places. The regex first wraps each match in
    ''' "?" markers. The loop then toggles bracketStr at each marker, gathers the characters between
    ''' a pair and, at the closing marker, appends Math.Round of them; text outside markers is
    ''' copied unchanged. For example, with gRoundVar of 2, "x=3.14159" becomes "x=?3.14159?" and
    ''' then "x=3.14". Math.Round uses banker's rounding by default, so a midpoint goes to the even
    ''' digit. Strings without a decimal come back as they were.
    ''' </summary>
    Public Function roundDecimalStr(ByVal str As String) As String

        Dim regexObj As New Regex("([0-9]*\.[0-9]+)")


        Dim outStr As String = str

        If (regexObj.IsMatch(str)) Then
            outStr = regexObj.Replace(str, "?" + "$1" + "?")

            Dim newStr As String = ""

            Dim bracketStr As Boolean = False
            Dim tmpStr As String = ""


            For i = 0 To outStr.Length - 1
                If (outStr.Chars(i) = "?") Then
                    If (bracketStr) Then
                        bracketStr = False
                    Else
                        bracketStr = True
                    End If
                    If (bracketStr = False) Then
                        newStr = newStr + CStr(Math.Round(CDbl(tmpStr), gRoundVar))
                        tmpStr = ""
                    End If
                Else
                    If (bracketStr) Then
                        tmpStr = tmpStr + outStr.Chars(i)
                    Else
                        newStr = newStr + outStr.Chars(i)
                    End If
                End If
            Next

            If (newStr <> "") Then
                outStr = newStr
            End If

        End If

        Return outStr

    End Function

    ''' <summary>
    ''' Applies roundDecimalStr to each step's text unless the holder's noRounding flag is set, and
    ''' hands the same holder back.
    ''' </summary>
    Public Function roundDecimals(ByRef steps As StepHolder)
        Dim regexObj As New Regex("([0-9]*\.[0-9]+)")

        Dim newStep As probStep
        For i = 0 To steps.stepCount - 1
            If (steps.noRounding = False) Then
                newStep = steps.step(i)
                newStep.stepText = roundDecimalStr(newStep.stepText)

            End If
        Next
        Return steps
    End Function

    Public Sub New(ByVal dMode As Boolean, ByVal pn As ProductName, ByVal steps As StepHolder, ByVal detail As Integer, ByVal numOfAlts As Integer, ByVal ptProb As Boolean, Optional ByVal success As Boolean = True)
        probInfo = pn
        _ptProb = ptProb
        _numberOfAltAnswers = numOfAlts
        _detail = detail
        _Success = success
        _drawMode = dMode
        ' With an empty holder nothing is built, so the lists stay empty and stepCount reports -1;
        ' the area and graph-display flags below are copied in either case.
        If (steps.stepCount > 0) Then

            roundDecimals(steps)
            ' run through all steps and remove any steps that has the same step text
            ' as the previous step.  It may be that a step is the same under one topic, but
            ' the text may change under a different topic (for transformation steps)
            Dim removedStep As Integer = 0
            ' Collects consecutive text-only steps into one block. It starts as Nothing, which
            ' Visual Basic's = treats as equal to "", so the first text step is appended without a
            ' separator.
            Dim myStep As String
            For i = 0 To steps.stepCount - 1
                ' Only steps at or below the requested detail level and not marked testStep are
                ' shown; finer steps stay in the holder and are reached later through extraSteps.
                If steps.detailLevel(i) <= detail And Not steps.testStep(i) Then
                    Dim curStep As probStep = steps.step(i)
                    ' Text-only steps are not added on their own; each later one is wrapped in
                    ' "<N>" and "<n>" and appended to the pending block.
                    If (steps.textonly(i)) Then
                        ' if myStep is empty, then append the stepText
                        ' else, need to add a '<N>' and the step and then a '<n>'
                        If (myStep = "") Then
                            myStep = myStep & steps.stepTextUnformat(i)
                        Else
                            myStep = myStep & "<N>" & steps.stepTextUnformat(i) & "<n>"
                        End If
                    Else
                        ' A pending text block is flushed as its own entry before this step. Every
                        ' list gets a value so indexes stay aligned: empty strings, no alternate
                        ' steps, topicId -1 and fillBlank False. Its _actualStep is the index of
                        ' the step that ended the block.
                        If (myStep <> "") Then
                            Me._steptext.Add(myStep)
                            Me._stepTextUnformat.Add("")
                            Me._tutorial.Add("")
                            Me._preStepText.Add("")
                            Me._explText.Add("")
                            Me._actualStep.Add(i)
                            Me._altSteps.Add(New ArrayList)
                            Me._topicId.Add(-1)
                            Me._fillBlank.Add(False)
                        End If
                        myStep = ""

                        ' Outside geometry products the formatted text goes through
                        ' FTagRemoveOutsideParenBrack. Then every natural-log form written as log
                        ' base e, tagged or not, is rewritten as ln.
                        Dim tmpStep As String = steps.stepTextFormat(i)
                        If (ProductInfo.isGeometry = False) Then
                            tmpStep = (New clsFprint).FTagRemoveOutsideParenBrack(steps.stepTextFormat(i))
                        End If
                        tmpStep = tmpStep.Replace("log<S>e<s>(", "ln(").Replace("loge(", "ln(").Replace("log<S>e<s>", "ln")

                        ' The first kept step is always added; after that a step is added only
                        ' when its cleaned text differs from the last entry, which may be a
                        ' flushed text block. For example, texts "2x=4", "2x=4", "x=2" at allowed
                        ' levels yield two entries, and removedStep ends at 1.
                        If (Me._steptext.Count = 0) Then
                            Me._steptext.Add(tmpStep)
                            Me._stepTextUnformat.Add(steps.stepTextUnformat(i))
                            Me._tutorial.Add(steps.tutorial(i, detail))
                            Me._preStepText.Add(steps.preStepText(i))
                            Me._explText.Add(steps.explText(i, detail).Replace("log<S>e<s>", "ln").Replace("loge", "ln"))
                            Me._actualStep.Add(i)
                            Me._topicId.Add(steps.topicId(i))
                            Me._altSteps.Add(steps.altStepsFormat(i))
                            Me._fillBlank.Add(steps.fillInBlank(i))
                        ElseIf (Me._steptext.Count = 0 Or Not (tmpStep = Me._steptext(Me._steptext.Count - 1))) Then
                            Me._steptext.Add(tmpStep)
                            Me._stepTextUnformat.Add(steps.stepTextUnformat(i))
                            Me._tutorial.Add(steps.tutorial(i, detail))
                            Me._preStepText.Add(steps.preStepText(i))
                            Me._explText.Add(steps.explText(i, detail).Replace("log<S>e<s>", "ln").Replace("loge", "ln"))
                            Me._actualStep.Add(i)
                            Me._altSteps.Add(steps.altStepsFormat(i))
                            Me._topicId.Add(steps.topicId(i))
                            Me._fillBlank.Add(steps.fillInBlank(i))
                        Else
                            removedStep += 1
                        End If
                    End If
                End If
            Next
            ' A text block still pending after the last step becomes the final entry and points at
            ' the holder's last index.
            If (myStep <> "") Then
                Me._steptext.Add(myStep)
                Me._stepTextUnformat.Add("")
                Me._tutorial.Add("")
                Me._preStepText.Add("")
                Me._explText.Add("")
                Me._actualStep.Add(steps.stepCount - 1)
                Me._altSteps.Add(New ArrayList)
                Me._topicId.Add(-1)
                Me._fillBlank.Add(False)
            End If
            ' The holder is kept whole, including hidden finer steps, since hasExtraSteps and
            ' extraSteps walk it by the indexes stored in _actualStep.
            Me.saveSteps = steps

            ' Unless noGraphOverride is set, the holder's graph expression is converted with
            ' Example.changeToInputFormat; otherwise the graph input is left empty.
            If (steps.noGraphOverride = False) Then
                Dim graphInput As New Example
                _graphInput = graphInput.changeToInputFormat(steps.graphInput)
            Else
                _graphInput = ""
            End If

            ' Alternate answers are made only for ptProb problems and only after the steps are
            ' built, because createAltAnswers treats the last entry as the correct answer.
            If (_ptProb = True) Then
                _altAnswers = steps.altAnswers
                createAltAnswers()
            End If

        End If
        Me._areaData = steps.areaData
        Me._graphExpl = steps.graphExpl
        Me._showIntersect = steps.showIntersections
        Me._showQuadrants = steps.showQuadrants
        Me._showSlope = steps.showSlope

    End Sub
    ''' <summary>
    ''' Leaves every list empty and every flag False.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Keeps step 0 and each later step whose formatted text differs from the one before.
    ''' </summary>
    Public Function cleanUpExtraSteps(ByVal inSteps As StepHolder) As StepHolder
        Dim outSteps As New StepHolder
        For i = 0 To inSteps.stepCount - 1
            ' OrElse keeps index i - 1 from being read when i is 0.
            If i = 0 OrElse inSteps.stepTextFormat(i - 1) <> inSteps.stepTextFormat(i) Then
                outSteps.add(inSteps.step(i))
            End If
        Next
        Return outSteps
    End Function

    ''' <summary>
    ''' Returns the index of the last visible step, one less than the number of entries, so callers
    ''' loop from 0 to stepCount inclusive; an empty result gives -1.
    ''' </summary>
    Public ReadOnly Property stepCount() As Integer
        Get
            If (Not _steptext Is Nothing) Then
                Return Me._steptext.Count - 1
            Else
                Return 0
            End If
        End Get
    End Property
    Public ReadOnly Property success() As Boolean
        Get
            Return Me._Success
        End Get

    End Property
    Public Function [step](ByVal stepCount As Integer) As String
        Return stepText(stepCount)
    End Function
    ''' <summary>
    ''' Default property, so a StepResults can be indexed directly. Out-of-range indexes give ""
    ''' instead of throwing, and most per-step accessors below use the same bounds test against
    ''' _steptext.
    ''' </summary>
    Default Public ReadOnly Property stepText(ByVal stepCount As Integer) As String
        Get
            If (stepCount < _steptext.Count And stepCount >= 0) Then
                Return Me._steptext(stepCount)
            Else
                Return ""
            End If
        End Get
    End Property
    Public ReadOnly Property topicId(ByVal stepCount As Integer) As Integer
        Get
            If (stepCount < Me._steptext.Count And stepCount >= 0) Then
                Return _topicId(stepCount)
            Else
                Return -1
            End If
        End Get
    End Property
    ''' <summary>
    ''' Out-of-range indexes report True here, while the neighbouring accessors return empty or -1
    ''' defaults.
    ''' </summary>
    Public ReadOnly Property fillBlank(ByVal stepCount As Integer) As Boolean
        Get
            If (stepCount < Me._steptext.Count And stepCount >= 0) Then
                Return _fillBlank(stepCount)
            Else
                Return True
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns the stored list itself, so changes made by a caller show up in this object; an
    ''' out-of-range index gets a fresh empty list.
    ''' </summary>
    Public ReadOnly Property altSteps(ByVal stepCount As Integer) As ArrayList
        Get
            If (stepCount < Me._steptext.Count And stepCount >= 0) Then
                Return _altSteps(stepCount)
            Else
                Return New ArrayList

            End If
        End Get
    End Property
    Public ReadOnly Property stepTexUnformat(ByVal stepcount As Integer) As String
        Get
            If (stepcount < _steptext.Count And stepcount >= 0) Then
                Return Me._stepTextUnformat(stepcount)
            Else
                Return ""
            End If

        End Get
    End Property
    ''' <summary>
    ''' The full holder passed to the constructor, including steps hidden at this detail level.
    ''' </summary>
    Public ReadOnly Property steps() As StepHolder
        Get
            Return saveSteps
        End Get
    End Property


    Public ReadOnly Property tutorial(ByVal stepcount As Integer) As String

        Get
            If (Me._tutorial(stepcount) IsNot Nothing) Then
                Return Me._tutorial(stepcount)
            Else
                Return ""
            End If

        End Get
    End Property
    Public ReadOnly Property explText(ByVal stepcount As Integer) As String

        Get
            If (stepcount < Me._steptext.Count And stepcount >= 0) Then
                Return Me._explText(stepcount)
            Else
                Return ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' Gives the same text as explText for the same index.
    ''' </summary>
    Public ReadOnly Property hintText(ByVal stepcount As Integer) As String

        Get
            If (stepcount < Me._steptext.Count And stepcount >= 0) Then
                Dim tmpText As String = Me._explText(stepcount)
                Return tmpText
            Else
                Return ""
            End If
        End Get
    End Property
    Public Property drawMode() As Boolean
        Get
            Return Me._drawMode
        End Get
        Set(ByVal Value As Boolean)
            Me._drawMode = Value
        End Set
    End Property
    Public Function createPTProofSteps() As StepResults

    End Function

    ''' <summary>
    ''' Walks backward through the saved holder, starting one before the source step of the given
    ''' visible step. It continues while steps are finer than the current detail, counting those
    ''' exactly one level finer, and stops at a step at or below the current detail or at index 0.
    ''' It returns True for 1 to 19 such steps. For example, with detail 1 and levels 1, 2, 2, 1
    ''' where the visible step is source index 3, indices 2 and 1 are counted and the result is
    ''' True.
    ''' </summary>
    Public ReadOnly Property hasExtraSteps(ByVal stepCount As Integer) As Boolean
        Get
            Dim extraStep As Integer
            Dim outSteps As New StepHolder
            Dim stepNum As Integer = _actualStep(stepCount) - 1
            ' first, go back to see if there are any extra steps
            While (saveSteps.detailLevel(stepNum) > Me._detail)
                If (saveSteps.detailLevel(stepNum) = Me._detail + 1) Then
                    extraStep = extraStep + 1
                End If
                If (stepNum = 0) Then
                    Exit While
                Else
                    stepNum = stepNum - 1
                End If

            End While
            If (extraStep > 0 And extraStep < 20) Then
                Return True
            Else
                Return False
            End If

        End Get

    End Property
    Public ReadOnly Property graphInput() As String
        Get
            Return (_graphInput)
        End Get
    End Property
    Public ReadOnly Property graphExpl() As String
        Get
            Return (_graphExpl)
        End Get

    End Property
    Public ReadOnly Property showIntersections() As Boolean
        Get
            Return Me._showIntersect
        End Get

    End Property
    Public ReadOnly Property showQuadrants() As Boolean
        Get
            Return Me._showQuadrants
        End Get

    End Property
    Public ReadOnly Property isAreaBetween() As Boolean
        Get
            If (Me._areaData.Count > 0) Then
                Return True
            Else

            End If
        End Get

    End Property
    ''' <summary>
    ''' Returns the stored interval data, or a new empty AreaCurveData for an index past the end.
    ''' </summary>
    Public ReadOnly Property areaBetweenCurveData(ByVal interval As Integer) As AreaCurveData
        Get
            If (interval < Me._areaData.Count) Then
                Return Me._areaData(interval)
            Else
                Return New AreaCurveData
            End If
        End Get
    End Property
    Public ReadOnly Property areaIntervalCount() As Integer
        Get
            Return Me._areaData.Count
        End Get
    End Property
    Public ReadOnly Property showSlope() As Boolean
        Get
            Return Me._showSlope
        End Get

    End Property
    ''' <summary>
    ''' The final visible entry is treated as the answer; createAltAnswers uses it as the source for
    ''' generated alternates.
    ''' </summary>
    Public ReadOnly Property answer() As String
        Get
            If (Me._steptext.Count > 0) Then
                Return Me._steptext(Me._steptext.Count - 1)
            Else
                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property altAnswers() As ArrayList
        Get
            Return (Me._altAnswers)
        End Get
    End Property

    ''' <summary>
    ''' Builds a child result for the hidden steps that lead into a visible step. It walks back as
    ''' hasExtraSteps does, collecting steps one level finer. They are found newest first, so the
    ''' loop below adds them in reverse to restore order, then appends the visible step's own source
    ''' step. The child is built at detail + 1 with 3 alternate answers, so its constructor shows
    ''' exactly those finer steps; if none were found it wraps an empty holder.
    ''' </summary>
    Public ReadOnly Property extraSteps(ByVal stepCount As Integer) As StepResults

        Get
            Dim stepNum As Integer = _actualStep(stepCount) - 1, curStep As Integer
            Dim outSteps As StepHolder
            Dim extraStepList As New StepHolder, firstStep As probStep
            ' first, go back to see if there are any extra steps
            While (saveSteps.detailLevel(stepNum) > Me._detail)
                If (saveSteps.detailLevel(stepNum) = Me._detail + 1) Then
                    extraStepList.add(saveSteps.step(stepNum))
                End If
                If (stepNum = 0) Then
                    Exit While
                Else
                    stepNum = stepNum - 1
                End If

            End While
            outSteps = New StepHolder
            If (outSteps.stepCount > 0) Then
                outSteps.add(saveSteps.step(stepNum))
            End If

            For i = extraStepList.stepCount - 1 To 0 Step -1
                outSteps.add(extraStepList.step(i))
            Next
            If (outSteps.stepCount > 0) Then
                outSteps.add(saveSteps.step(_actualStep(stepCount)))
            End If

            Return New StepResults(_drawMode, Me.probInfo, outSteps, Me._detail + 1, 3, Me._ptProb, True)

        End Get

    End Property

    ''' <summary>
    ''' The graph window is fixed at -10 to 10 on both axes whatever the steps contain.
    ''' </summary>
    Public ReadOnly Property xMin() As Integer
        Get
            Return -10
        End Get
    End Property
    Public ReadOnly Property xMax() As Integer
        Get
            Return 10
        End Get
    End Property
    Public ReadOnly Property yMin() As Integer
        Get
            Return -10
        End Get
    End Property
    Public ReadOnly Property yMax() As Integer
        Get
            Return 10
        End Get
    End Property
    ''' <summary>
    ''' Compares two step strings from the front to find where they first differ, and from the back.
    ''' It then inserts "&lt;C&gt;" and "&lt;c&gt;" tags into lastStep around that range and
    ''' prefixes "Created:".
    ''' </summary>
    Private Function findPreStep(ByVal lastStep As String, ByVal curStep As String) As String
        Dim i, j As Integer
        Dim minLoc As Integer
        Dim index As Integer = 0

        For Each c As Char In lastStep.ToCharArray
            If (c <> curStep.Chars(index)) Then
                minLoc = index
                Exit For
            End If
            index = index + 1

        Next
        Dim curStepLen As Integer = curStep.Length - 1
        Dim lastStepLen As Integer = lastStep.Length - 1
        Dim maxLocCurStep As Integer = curStepLen
        Dim maxLocLastStep As Integer
        For index = lastStepLen To 0 Step -1
            If (lastStep.Chars(index) <> curStep.Chars(maxLocCurStep)) Then
                maxLocLastStep = index
                Exit For
            End If
        Next

        Dim tmpArray As String
        tmpArray = lastStep.Insert(minLoc, "<C>").Insert(maxLocLastStep + 2, "<c>")

        Return "Created:" + tmpArray


    End Function
#Region "PtAnswers"
    ''' <summary>
    ''' Fills altAnswers up to _numberOfAltAnswers. When none were supplied, the holder's alwaysTrue
    ''' and noSolution flags can each give one fixed text choice. Otherwise each generated answer
    ''' receives the one made before it, so it differs from that one, from the real answer and from
    ''' every entry already in the list.
    ''' </summary>
    Private Sub createAltAnswers()
        Dim generator As New Random
        If (altAnswers.Count = 0) Then
            If (saveSteps.alwaysTrue = True) Then
                altAnswers.Add("No Solution")
            ElseIf (saveSteps.noSolution) Then
                altAnswers.Add("Always True")
            End If
        End If

        If (altAnswers.Count = 0) Then
            Dim preAnswer As String = ""
            Dim expr As ExprStr
            Dim count As Integer = 0
            Randomize()
            expr = New ExprStr(answer)
            For i = 1 To Me._numberOfAltAnswers
                count = 0
                preAnswer = updateAltAnswer(preAnswer, answer)

                altAnswers.Add(preAnswer)
            Next
        ElseIf (altAnswers.Count > Me._numberOfAltAnswers) Then
            Dim tmpAnswer As ArrayList
            tmpAnswer = altAnswers.Clone
            altAnswers.Clear()
            For i = 1 To Me._numberOfAltAnswers
                altAnswers.Add(tmpAnswer(generator.Next(0, tmpAnswer.Count)))
            Next
        ElseIf (altAnswers.Count < Me._numberOfAltAnswers And saveSteps.altFormat <> "") Then
            Dim preAnswer As String = ""
            Randomize()
            For i = altAnswers.Count To Me._numberOfAltAnswers - 1
                preAnswer = updateAltAnswer(preAnswer, saveSteps.altFormat)
                altAnswers.Add(preAnswer)
            Next
        End If
        If (altAnswers.Count = 0) Then
            Dim tst = generator.Next
        End If

    End Sub
    ''' <summary>
    ''' Makes one wrong answer by rewriting answerStr. Every digit outside an
    ''' "&lt;E&gt;...&lt;e&gt;" exponent becomes a random digit from 2 to 9, and with even odds
    ''' every "+" becomes "-". It retries while the result equals inStr, the real answer or an
    ''' existing alternate, but stops after 21 attempts and returns the last one.
    ''' </summary>
    Private Function updateAltAnswer(ByVal inStr As String, ByVal answerStr As String) As String

        Dim generator As New Random
        Dim expr As ExprStr = New ExprStr(answerStr)

        Dim preAnswer As String = answerStr
        Dim addMinus As Boolean
        Dim successful As Boolean
        Dim letterCount As Integer = 0
        Dim currentOccurance As Integer = 0
        Dim numberExp As Boolean = False
        Dim newAltAnswer = ""
        Dim newChar As MathChar
        While checkValid(preAnswer, answerStr) = False Or preAnswer = inStr
            newAltAnswer = ""
            numberExp = False
            letterCount = 0
            If (generator.Next(0, 2) = 1) Then
                addMinus = True
            Else
                addMinus = False
            End If

            Thread.Sleep(50)
            'Preanswer is without scientific notation.
            Dim scinotregex As New Regex("\*10\<E\>([0-9]+)\<e\>")
            Dim scinotexp As String
            If (scinotregex.IsMatch(preAnswer)) Then
                scinotexp = (Regex.Split((scinotregex.Replace(preAnswer, "SPLIT" + "$1" + "SPLIT")), "SPLIT"))(1)
                preAnswer = scinotregex.Replace(preAnswer, "SCINOT")
            End If
            For Each c As Char In preAnswer.ToCharArray
                newChar = New MathChar(c)
                ' Checks the three characters starting here for exponent tags; digits are copied
                ' unchanged while numberExp is set.
                If (letterCount < preAnswer.Length - 3) Then
                    If (preAnswer.Substring(letterCount, 3) = "<E>") Then
                        numberExp = True
                    ElseIf (preAnswer.Substring(letterCount, 3) = "<e>") Then
                        numberExp = False
                    End If
                End If
                If c >= "0" And c <= "9" And numberExp = False Then
                    newAltAnswer = newAltAnswer & generator.Next(2, 10)
                ElseIf (c = "+" And addMinus) Then
                    newAltAnswer = newAltAnswer + "-"
                Else
                    newAltAnswer = newAltAnswer + c
                End If
                letterCount = letterCount + 1
            Next
            preAnswer = newAltAnswer.Replace("SCINOT", "*10<E>" + scinotexp + "<e>")
            ' Tidies sign pairs left by the swap: "-+" becomes "-" and "--" becomes "+". It drops
            ' a "+" right after "=" or ",", drops a sign after "/1", and turns "/0" before a sign
            ' into "/2" or "/6".
            preAnswer = preAnswer.Replace("-+", "-").Replace("--", "+")
            preAnswer = preAnswer.Replace("=+", "=")
            preAnswer = preAnswer.Replace(",+", ",")
            preAnswer = preAnswer.Replace("/1+", "/1")
            preAnswer = preAnswer.Replace("/1-", "/1")
            preAnswer = preAnswer.Replace("/0-", "/2-")
            preAnswer = preAnswer.Replace("/0+", "/6+")

            currentOccurance = currentOccurance + 1
            preAnswer = (New MathString(preAnswer)).replaceFrontPlus
            If (currentOccurance > 20) Then
                Exit While
            End If
        End While


        Return (preAnswer)
    End Function
    ''' <summary>
    ''' A candidate is valid only when it differs from the real answer and from every alternate
    ''' already stored.
    ''' </summary>
    Private Function checkValid(ByVal inStr As String, ByVal answerStr As String) As Boolean
        If (inStr = answerStr) Then
            Return (False)
        Else
            For Each curString As String In Me.altAnswers

                If (inStr = curString) Then
                    Return (False)
                End If
            Next
        End If
        Return True
    End Function
#End Region
End Class
''' <summary>
''' Holds one interval of an area-between-curves problem: its lowEnd and highEnd bounds, the upper
''' and lower curve expressions in two formats each, and a direction string; StepResults hands these
''' out by index through areaBetweenCurveData.
''' </summary>
Public Class AreaCurveData
    Public lowEnd As Double
    Public highEnd As Double
    Public upperCurve As String
    Public lowerCurve As String
    Public lowerMyFormat As String
    Public upperMyFormat As String
    Public direction As String

End Class

''' <summary>
''' Keeps proof steps and their reasons in two parallel lists indexed alike, on top of the
''' StepHolder base.
''' </summary>
Public Class ProofStepHolder
    Inherits StepHolder
    Private _localProofStep As New ArrayList
    Private _localProofReason As New ArrayList

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Returns the most recent proof step, or "" when there is none.
    ''' </summary>
    Public ReadOnly Property last() As String
        Get
            If (_localProofStep.Count = 0) Then
                Return ""
            Else
                Return _localProofStep(_localProofStep.Count - 1)
            End If

        End Get
    End Property
    Public Overloads Function Add(ByVal nextStep As String, ByVal reason As String) As Boolean

    End Function

    ''' <summary>
    ''' Returns the proof step at position i, or "" for an index past the end.
    ''' </summary>
    Default Public ReadOnly Property stepText(ByVal i As Integer) As String
        Get
            If (i < _localProofStep.Count) Then
                Return (_localProofStep(i))
            Else
                Return ""
            End If

        End Get

    End Property
    ''' <summary>
    ''' Returns the reason stored at position i, or "" for an index past the end.
    ''' </summary>
    Public ReadOnly Property reasonText(ByVal i As Integer) As String
        Get
            If (i < _localProofReason.Count) Then
                Return (_localProofReason(i))
            Else
                Return ""
            End If
        End Get

    End Property
    ''' <summary>
    ''' Passes each step and reason of newSteps to add and ORs the results into the implicit return
    ''' value, so the result is True if any add returned True; Nothing or an empty holder gives
    ''' False.
    ''' </summary>
    Public Overloads Function merge(ByVal newSteps As ProofStepHolder) As Boolean
        If (newSteps Is Nothing = False) Then
            If (newSteps.stepCount = 0) Then

            Else
                For i = 0 To newSteps.stepCount - 1
                    merge = merge Or Me.add(newSteps(i), newSteps.reasonText(i))
                Next
            End If
        End If
    End Function
End Class
