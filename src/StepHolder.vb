Imports System.Text

''' <summary>
''' Holds the steps of one problem in order, together with flags that merge carries over from
''' sub-problems. Last and the checks built on it skip one trailing test step.
''' </summary>
Public Class StepHolder
    Private localStep As New ArrayList
    Public _graphInput As String = ""
    Public _showQuadrants As Boolean
    Public _showIntersections As Boolean
    Public _finalValidate As Boolean
    Public formattedSteps As ArrayList
    Public _result As String = ""
    ''' <summary>
    ''' If problem completed then true
    ''' </summary>
    ''' 
    Public _complete As Boolean
    Public _noGraph As Boolean
    Public _graphExpl As String = ""
    Public startPoly As String = ""
    Public endPoly As String = ""
    Private cLastInside As String
    Dim _reduceRemoved As String
    Private _saveCrossout As String
    Private _iterationCount As String  'use for graph info
    ''' <summary>
    ''' Slots 1 to 3 hold explanations waiting for the next added step, one per detail level.
    ''' </summary>
    Private localExpl(3) As String
    Private localExplStep As Integer
    Private _nextPreStep As String = ""
    Public ReadOnly Property hasBar() As Boolean
        Get
            ' Last is the last property, since VB names are not case sensitive. It skips a
            ' trailing test step, and so do the other Last-based checks.
            If Last.IndexOf("<A>bar") >= 0 Then Return True Else Return False
        End Get
    End Property
    Private _dividedIt As Boolean
    Public Property dividedIt() As Boolean
        Get
            Return _dividedIt
        End Get
        Set(ByVal Value As Boolean)
            _dividedIt = Value
        End Set
    End Property
    Private _orig As String = ""

    Private _tutorial As String
    ''' <summary>
    ''' steps filled in with returnStepHolder. this version only returns simple steps, no alt steps or explanations
    ''' </summary>
    ''' 
    Default Public ReadOnly Property probStep(ByVal i As Integer) As probStep
        Get
            ' There is no bounds check. An index outside 0 to stepCount - 1 throws from ArrayList.
            Return localStep(i)
        End Get
    End Property
    Public Function [step](ByVal i As Integer) As probStep
        Return localStep(i)
    End Function
    Public _indeterminateForm As Boolean
    Public _showSlope As Boolean
    ''' <summary>
    ''' use the area if <area></area> is used
    ''' </summary>
    ''' <remarks></remarks>
    Public _areaData As New ArrayList
    Private altAnswer As New ArrayList
    Private _altFormat As String = ""
    Private _saveExpl As String
    ''' <summary>
    ''' store factors from method of 4 steps. so you can use it for validation later
    ''' </summary>
    ''' <remarks></remarks>
    Public _saveFactor As String = ""
    ''' <summary>
    ''' save ids of steps for validation method
    ''' </summary>
    ''' <remarks></remarks>
    Public _lastStepId As Integer 'uaed now for box and whisker
    Public _topDrawData As DrawingStr
    ''' <summary>
    ''' use to replace steps if user changes variable and to redo steps. currently used for matrix mult
    ''' </summary>
    Public _redoPTprob As Boolean
    Public removeStartPoly As Boolean
    Public noRounding As Boolean
    Public probInfo As ProductName
    Public labels As New ArrayList
    Public Property redoPTProb() As Boolean
        Get
            Return _redoPTprob
        End Get
        Set(ByVal Value As Boolean)
            _redoPTprob = Value
        End Set
    End Property
    Public Property topDrawData() As DrawingStr
        Get
            Return _topDrawData
        End Get
        Set(ByVal Value As DrawingStr)
            _topDrawData = Value
        End Set
    End Property
    Private _cantUseSub As Boolean
    Public Property cantUseSub() As Boolean
        Get
            If _cantUseSub Or Last.IndexOf("Can't use") >= 0 Then Return True Else Return False
        End Get
        Set(ByVal Value As Boolean)
            _cantUseSub = Value
        End Set
    End Property
    Public Property lastStepId() As Integer
        Get
            Return _lastStepId
        End Get
        Set(ByVal Value As Integer)
            _lastStepId = Value
        End Set
    End Property
    Public Property reduceStepRemoved() As String
        Get
            Return _reduceRemoved
        End Get
        Set(ByVal Value As String)
            _reduceRemoved = Value
        End Set
    End Property
    Public Property problemComplete() As Boolean
        Get
            Return _complete
        End Get

        Set(ByVal Value As Boolean)
            _complete = Value
        End Set
    End Property
    ''' <summary>
    ''' problem changed to a 0/0 form
    ''' </summary>
    Public Property indeterminateForm() As Boolean
        Get
            ' The getter also ORs in divideByZero and undefined, which read the text of Last.
            ' Setting this to False does not make it read False while the last step holds "Divi"
            ' or "Undefined".
            Return _indeterminateForm Or divideByZero Or undefined
        End Get
        Set(ByVal Value As Boolean)
            _indeterminateForm = Value
        End Set
    End Property
    Public Property showIntersections() As Boolean
        Get
            Return _showIntersections
        End Get
        Set(ByVal Value As Boolean)
            _showIntersections = Value
        End Set
    End Property

    ''' <summary>
    ''' show grid quadrants after function
    ''' </summary>
    Public Property showQuadrants() As Boolean
        Get
            Return _showQuadrants
        End Get
        Set(ByVal Value As Boolean)
            _showQuadrants = Value
        End Set
    End Property
    Public Property showSlope() As Boolean
        Get
            Return _showSlope
        End Get
        Set(ByVal Value As Boolean)
            _showSlope = Value
        End Set
    End Property
    ''' <summary>
    ''' save the GFC so you can assign letters to terms in homework. currently used in commas m&s
    ''' </summary>
    Public Property saveFactor() As String
        Get
            Return _saveFactor
        End Get
        Set(ByVal Value As String)
            _saveFactor = Value
        End Set
    End Property
    Public _leftLim As String
    ''' <summary>
    ''' set down the string where the limit is heading to.
    ''' </summary>
    Public Property leftHandLimit() As String
        Get
            Return _leftLim
        End Get
        Set(ByVal Value As String)
            _leftLim = Value
        End Set
    End Property
    Public _ignoreIntegralFrontTerm As Boolean
    ''' <summary>
    ''' dont show front terms saved such as -2(1/x+5x) when the integral is -2(1/x)+C
    ''' </summary>
    Public Property ignoreIntegralFrontTerm() As Boolean
        Get
            Return _ignoreIntegralFrontTerm
        End Get
        Set(ByVal Value As Boolean)
            _ignoreIntegralFrontTerm = Value
        End Set
    End Property
    Public Property areaData() As ArrayList
        Get
            Return _areaData
        End Get
        Set(ByVal Value As ArrayList)
            _areaData = Value
        End Set
    End Property
    Public Property graphExpl() As String
        Get
            Return _graphExpl
        End Get
        Set(ByVal Value As String)
            ' The setter cleans the explanation. merge assigns _graphExpl directly and then sets
            ' this property again at its end.
            _graphExpl = cleanExpl(Value)
        End Set
    End Property

    ''' <summary>
    ''' used to save high explanation for step before add is called(the next step)
    ''' </summary>
    ''' <remarks></remarks>
    ''' 
    Public Property saveExpl() As String
        Get
            Return _saveExpl
        End Get
        Set(ByVal Value As String)
            _saveExpl = Value
        End Set
    End Property
    ''' <summary>
    '''  array of string to get alt answer to show in print and etc
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property altAnswers() As ArrayList
        Get
            Return altAnswer
        End Get
        Set(ByVal Value As ArrayList)
            altAnswer = Value
        End Set
    End Property

    Public Property altFormat() As String
        Get
            Return _altFormat
        End Get
        Set(ByVal Value As String)
            _altFormat = Value
        End Set
    End Property

    Public WriteOnly Property setTutorial() As String
        Set(ByVal Value As String)
            _tutorial = Value
        End Set
    End Property
    Public Property tutorial(ByVal stepNumber As Integer, ByVal detail As Integer) As String
        Get
            ' Past the end this returns "". The setter ignores steps past the end. A negative
            ' index throws in both.
            If stepNumber < localStep.Count Then
                Dim ps As probStep = localStep(stepNumber)
                Return ps.tutorial(detail)

            Else
                Return ""
            End If
        End Get
        Set(ByVal Value As String)
            If stepNumber < stepCount Then
                Dim ps As probStep = localStep(stepNumber)
                ps.tutorial(detail) = Value
            End If
        End Set
    End Property
    Public ReadOnly Property divideByZero() As Boolean
        Get
            ' InStr is 1-based, so a result above 0 means found. "Divi" matches both "Division"
            ' and "Divide".
            If InStr(Last, "Divi") > 0 Then Return True Else Return False
        End Get
    End Property
    Public ReadOnly Property noSolution() As Boolean
        Get
            ' The IndexOf test already covers the two exact "No Solution" forms. The other phrases
            ' must match exactly.
            If Last = " No Solution" Or Last = "No Solution" Or Last = "No real number solutions" _
                Or Last = "No Convergance" Or Last = "No Algebraic Solution" Or Last.IndexOf("No Solution") >= 0 Then Return True Else Return False
        End Get
    End Property
    Public ReadOnly Property undefined() As Boolean
        Get
            If Last.IndexOf("Undefined") >= 0 Then Return True Else Return False
        End Get
    End Property
    Public ReadOnly Property alwaysTrue() As Boolean
        Get
            If Last.IndexOf("Always True") >= 0 Then Return True Else Return False
        End Get
    End Property

    Public Sub addAltStepToLast(ByVal altStepStr As String)
        If localStep.Count > 0 Then
            Dim ps As probStep = localStep(localStep.Count - 1)

            ' A step keeps at most three alternate steps. When it already holds three, the list is
            ' cleared before adding, so after a fourth call only that fourth one remains.
            If ps.altStep.Count = 3 Then ps.clearAltStep()
            ps.addAltStep(startPoly + altStepStr + endPoly)

        End If
    End Sub
    Public Sub addHintToLast(ByVal hintStr As String)
        If localStep.Count > 0 Then
            Dim ps As probStep = localStep(localStep.Count - 1)
            ps.addHintStep(hintStr)

        End If
    End Sub
    Public Sub addStepNameandIdToLast(ByVal stepName As String, ByVal stepTypeId As Integer, ByVal groupName As String)
        If Me.localStep.Count > 0 Then
            Dim newStep As probStep = Me.localStep(Me.localStep.Count - 1)
            newStep.stepName = stepName
            newStep.stepTypeId = stepTypeId

        End If
    End Sub
    Public Sub setLastAutoEnterStep()
        If Me.localStep.Count > 0 Then
            Dim newStep As probStep = Me.localStep(Me.localStep.Count - 1)
            ' fillInBlank reads -1 back as True through CBool, as it does any non-zero value.
            newStep.fillInBlank = -1
        End If
    End Sub
    ''' <summary>
    ''' format stepTxt to a string with every tag and symbol string val(no<> not cleaned)
    ''' </summary>
    ''' <param name="stepTxt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function formatFull(ByVal stepTxt As String) As String

        ' Plus signs are added before cleaning. The ln replacements run after cleaning because
        ' addInSubscript turns "@loge(" into "@log<S>e<s>(", so both the tagged and the untagged
        ' forms have to be mapped.
        Dim formatStep As String = cleanOutputStep((New Problem("")).addInitialPlusSigns(stepTxt))

        If Not ProductInfo.isGeometry Then formatStep = (New clsFprint).FTagRemoveOutsideParenBrack(formatStep)
        formatStep = formatStep.Replace("log<S>e<s>(", "ln(").Replace("loge(", "ln(").Replace("log<S>e<s>", "ln")
        Return formatStep

    End Function
    Public Sub addAltSteps(ByVal array As ArrayList)
        For i As Integer = 0 To array.Count - 1
            addAltStepToLast(CStr(array(i)))
        Next
    End Sub
    ''' <summary>
    ''' if problem is finall validated so it does not have to be done again
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property finalValidate() As Boolean
        Get
            Return _finalValidate
        End Get
        Set(ByVal Value As Boolean)
            _finalValidate = Value
        End Set
    End Property
    ''' <summary>
    ''' omit from substepes of a method. store it at the step level so it is done validation
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property saveCrossoutStep() As String
        Get
            Return _saveCrossout
        End Get
        Set(ByVal Value As String)
            _saveCrossout = Value
        End Set
    End Property

    ''' <summary>
    '''  use for iterations gfx, string will contain two iteration numbers as string 1.00+1.999
    ''' </summary>
    ''' <remarks></remarks>
    Public Property iterationCount() As Integer
        Get
            Return CInt(_iterationCount)
        End Get
        Set(ByVal Value As Integer)
            _iterationCount = CStr(Value)
        End Set
    End Property
    Public ReadOnly Property explText(ByVal stepNumber As Integer, ByVal detail As Integer) As String
        Get
            If stepNumber < localStep.Count Then
                Dim ps As probStep = localStep(stepNumber)

                ' Past the end this returns Nothing. VB compares Nothing equal to "", which the ""
                ' checks in changeDetailLevelLastStep rely on.
                Return ps.getExpl(detail)

            End If
        End Get
    End Property
    Public ReadOnly Property stepTextFormat(ByVal stepNumber As Integer) As String
        Get
            If stepNumber < localStep.Count Then
                Dim ps As probStep = localStep(stepNumber)
                Return cleanOutputStep(ps.stepText, ps.dontFormat)

            End If
        End Get

    End Property
    Public ReadOnly Property topicId(ByVal stepNumber As Integer) As Integer
        Get
            If stepNumber < localStep.Count Then
                Dim ps As probStep = localStep(stepNumber)
                Return ps.stepTypeId

            Else
                Return -1
            End If
        End Get
    End Property
    Public ReadOnly Property fillInBlank(ByVal stepNumber As Integer) As Boolean
        Get
            If stepNumber < localStep.Count Then
                Dim ps As probStep = localStep(stepNumber)
                Return CBool(ps.fillInBlank)

            Else
                Return False
            End If
        End Get
    End Property
    Public ReadOnly Property altStepsFormat(ByVal stepNumber As Integer) As ArrayList
        Get
            If stepNumber < localStep.Count Then
                Dim ps As probStep = localStep(stepNumber)

                Dim als As New ArrayList

                For Each altS As String In ps.altStep
                    ' Each alternate step is stripped of its front plus and then cleaned. A new
                    ' list is returned, and it is empty past the end.
                    als.Add(cleanOutputStep(stepRemovePlus(altS)))
                Next

                Return als
            Else
                Return New ArrayList
            End If
        End Get
    End Property
    Public ReadOnly Property altSteps(ByVal stepNumber As Integer) As ArrayList
        Get
            If stepNumber < localStep.Count Then
                Dim ps As probStep = localStep(stepNumber)

                Dim als As New ArrayList

                ' The result is a new list, so adding to or removing from it does not change the
                ' step's own list.
                For Each altS As String In ps.altStep
                    als.Add(altS)
                Next

                Return als
            Else
                Return New ArrayList
            End If
        End Get
    End Property
    Public ReadOnly Property stepName(ByVal stepNumber As Integer) As String
        Get
            If stepNumber < localStep.Count Then
                Dim ps As probStep = localStep(stepNumber)
                Return ps.stepName
            Else
                Return ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' get the stepTypeId which gives the type of step
    ''' </summary>
    ''' <param name="stepNumber"></param>
    ''' 
    Public ReadOnly Property stepTypeId(ByVal stepNumber As Integer) As Integer
        Get
            If stepNumber < localStep.Count Then
                Dim ps As probStep = localStep(stepNumber)

                Return ps.stepTypeId

            Else
                Return -1
            End If
        End Get
    End Property
    Public ReadOnly Property stepTypeGroup(ByVal stepNumber As Integer) As String
        Get
            If stepNumber < localStep.Count Then
                Dim ps As probStep = localStep(stepNumber)

                Return CStr(ps.stepTypeGroup)

            Else
                Return ""
            End If
        End Get
    End Property
    Public ReadOnly Property compelteSquareStep(ByVal stepNumber As Integer) As Boolean
        Get
            If stepNumber < localStep.Count Then
                Dim ps As probStep = localStep(stepNumber)
                Return ps.completeTheSquareStep
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' if true dont show the text step, show the attached explation though
    ''' </summary>
    ''' <param name="stepNumber"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property textOnly(ByVal stepNumber As Integer) As Boolean
        Get
            If stepNumber < localStep.Count Then
                Dim ps As probStep = localStep(stepNumber)

                Return ps.textOnly
            Else
                Return False
            End If
        End Get

    End Property
    Public ReadOnly Property testStep(ByVal stepNumber As Integer) As Boolean
        Get
            If stepNumber < localStep.Count Then
                Dim ps As probStep = localStep(stepNumber)

                Return ps.testStep
            End If
        End Get
    End Property
    Public Property stepTextUnformat(ByVal stepNumber As Integer) As String
        'use only for squeeze thm
        Get
            If stepNumber < localStep.Count Then
                Dim ps As probStep = localStep(stepNumber)
                Return ps.stepText
            End If
        End Get
        Set(ByVal Value As String)
            ' The setter has no bounds check, unlike the getter, which returns Nothing past the
            ' end.
            Dim ps As probStep = localStep(stepNumber)
            ps.stepText = Value
        End Set
    End Property
    ''' <summary>
    ''' text printed before this step
    ''' </summary>
    ''' <param name="stepNumber"></param>
    Public ReadOnly Property preStepText(ByVal stepNumber As Integer) As String

        Get
            If stepNumber < localStep.Count Then
                Dim ps As probStep = localStep(stepNumber)
                Return ps.prestepText
            End If

        End Get
    End Property
    Public Function hasStepThatNeedsParen() As Boolean
        For Each ps As probStep In localStep
            Dim ts As PolyStr = New PolyStr(ps.stepText)
            ' True as soon as any step has more than one term or a fraction. An empty holder gives
            ' False.
            If ts.numberOfTerms > 1 Or ts.hasFraction Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' get the last step or the orig.
    ''' is orig is nonempty then only grab last step if last not removed
    ''' </summary>
    ''' <param name="orig"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property last(ByVal orig As String) As String
        Get
            ' Only a trailing test step is skipped. Steps [A, T] with T a test step give A. [T]
            ' alone gives orig. [A, T1, T2] with T2 a test step gives T1, even when T1 is itself a
            ' test step.
            If localStep.Count = 0 Then Return orig
            Dim ps As probStep = localStep(localStep.Count - 1)
            If ps.testStep = False Then
                Return ps.stepText

            ElseIf localStep.Count >= 2 Then
                ps = localStep(localStep.Count - 2)
                Return ps.stepText
            Else
                Return orig
            End If
        End Get
    End Property

    ''' <summary>
    '''  return a last step if problem from answer if it reversed 2x=8 -> x=4
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' 
    Public Function rightSide() As String
        Dim es As New EquationStr(Last)
        Return es.RightSide.str
    End Function
    Public Function leftside() As String
        Dim es As New EquationStr(Last)
        Return es.LeftSide.str
    End Function
    Public Function equation() As EquationStr
        Dim es As New EquationStr(Last)
        Return es
    End Function
    Public ReadOnly Property last() As String
        Get

            ' This follows the same rule as last(orig), but returns "" where last(orig) would
            ' return orig.
            If localStep.Count = 0 Then Return ""
            Dim ps As probStep = localStep(localStep.Count - 1)
            If ps.testStep = False Then
                Return ps.stepText
            ElseIf localStep.Count >= 2 Then
                ps = localStep(localStep.Count - 2)
                Return ps.stepText
            Else
                Return ""
            End If
        End Get

    End Property

    Public ReadOnly Property detailLevel(ByVal stepNumber As Integer) As Integer
        Get

            If stepNumber < localStep.Count Then
                Dim ps As probStep = localStep(stepNumber)
                Return ps.detail
            End If
        End Get
    End Property

    Public ReadOnly Property stepCount() As Integer
        Get
            Return localStep.Count
        End Get
    End Property


    Public Property result() As String
        Get
            Return _result
        End Get
        Set(ByVal Value As String)
            _result = Value
        End Set
    End Property

    ''' <summary>
    ''' change the text of divide by zero steps to division by 0, since the error with 'last'
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub divideByZeroCleanup()

        Dim i As Integer

        ' The loop runs over a copy made by ToArray and counts i itself, because For Each gives no
        ' index. The first matching marker wins, so a step holding both "Divi" and "No Solution"
        ' becomes "Division by 0". The fixed texts let noSolution's exact comparisons match.
        For Each ps As probStep In localStep.ToArray
            If InStr(ps.stepText, "Divi") > 0 Then
                localStep(i).stepText = "Division by 0"
            ElseIf InStr(ps.stepText, "No Solution") > 0 Then
                localStep(i).stepText = "No Solution"
            ElseIf InStr(ps.stepText, "Undefined") > 0 Then
                localStep(i).stepText = "Undefined"
            ElseIf InStr(ps.stepText, "Indeterminate") > 0 Then
                localStep(i).stepText = "Indeterminate Form"
            ElseIf InStr(ps.stepText, "does not exist") > 0 Then
                localStep(i).stepText = "Limit does not exist."
            End If
            i = i + 1
        Next
    End Sub
    Public Sub addToLastStep(ByVal newStep As String)
        If stepCount > 0 Then
            ' With no steps, a new step is created at detail 2 with <N> tags removed and a fixed
            ' explanation.
            Me(stepCount - 1).stepText = (Me(stepCount - 1).stepText) & newStep
        Else
            add(newStep.Replace("<N>", "").Replace("<n>", ""), "Approximate the result.", 2)
        End If

    End Sub
    Private Sub presetExplanations(ByVal detailLevel As Integer, ByVal explanation As String)
        Dim expl As String = cleanExpl(explanation)
        ' localExpl has slots 0 to 3, so a detailLevel above 3 throws IndexOutOfRangeException,
        ' and add reads only slots 1 to 3. The stored count is the index the next added step will
        ' get.
        localExpl(detailLevel) = expl
        localExplStep = localStep.Count()

    End Sub
    Public Sub setExplanations(ByVal detailLevel As Integer, ByVal explanation As String, ByVal stepNumber As Integer)
        Dim curStep As probStep
        Dim expl As String = cleanExpl(explanation)
        If stepNumber >= 0 Then
            ' A negative stepNumber is ignored. There is no upper bound check.
            curStep = localStep(stepNumber)
            curStep.setExpl(expl, detailLevel)

        End If

    End Sub
    ''' <summary>
    ''' set the explanation for the next
    ''' </summary>
    ''' <param name="detailLevel"></param>
    ''' <param name="explanation"></param>
    ''' <remarks></remarks>
    Private Sub setExplanationLastStep(ByVal detailLevel As Integer, ByVal explanation As String)
        Dim curStep As probStep
        Dim expl As String = cleanExpl(explanation)
        If localStep.Count > 0 Then
            curStep = localStep(localStep.Count - 1)
            curStep.setExpl(expl, detailLevel)
        End If
    End Sub
    Public Sub setLastAsCompleteSquareStep()
        Dim ps As probStep
        If localStep.Count > 0 Then
            ps = localStep(localStep.Count - 1)
            ps.completeTheSquareStep = True
        End If
    End Sub
    ''' <summary>
    ''' sometimes the last step has no math, should only be text and steps after uses last js
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub setLastAsTextOnly()
        Dim ps As probStep
        If localStep.Count > 0 Then
            ps = localStep(localStep.Count - 1)
            ps.textOnly = True
        End If
    End Sub
    ''' <summary>
    ''' for intergraph input give expr.simplify so it has less form -6 instead of + 2 6*-1
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property graphInput() As String
        Get
            ' Reading strips the front plus. Writing strips the <Z> and <z> tags. A Nothing value
            ' is ignored and leaves the previous input in place.
            If Not _graphInput Is Nothing Then Return stepRemovePlus(_graphInput)
            Return ""
        End Get
        Set(ByVal Value As String)
            If Not Value Is Nothing Then _graphInput = Value.Replace("<Z>", "").Replace("<z>", "")
        End Set
    End Property
    Public Function clone() As StepHolder

        ' Only the steps are carried over. Flags, graph input, labels and explanations waiting in
        ' localExpl are not.
        Dim newStepHolder As New StepHolder(Nothing)
        For Each ps As probStep In localStep
            newStepHolder.add(ps)
        Next
        Return newStepHolder
    End Function
    ''' <summary>
    ''' this find the category of the input and formats it for use in graph.js
    ''' send the last step as input unless an input is given. if a cat of expr is given, pass it in and force this cat to be used.
    ''' </summary>
    ''' <param name="ins"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getGraphInput(Optional ByVal ins As String = "") As String

        Dim prtr As String = ""
        Dim oldInput As String = ""

        Dim curEqStr As EquationStr
        ' With no input this uses last, which skips a trailing test step.
        If ins <> "" Then curEqStr = New EquationStr(ins) Else curEqStr = New EquationStr(Me.last)
        Dim tempPi As New ProductName(True)
        Dim todr As New ChapterMenu(tempPi, False)

        todr.probIn = curEqStr.str

        oldInput = todr.findCategory(True)
        ' findCategory may return Nothing, and Nothing is treated as "".
        If oldInput Is Nothing Then oldInput = ""

        ' Points, segments and ",radical" pass through unchanged. A category that matches none of
        ' the branches returns "".
        If oldInput = "point" Or oldInput = "line_segment" Or oldInput = ",radical" Then
            prtr = curEqStr.str

        ElseIf oldInput = "inequality" Or oldInput.IndexOf("equation") >= 0 Or oldInput = "function" Or InStr(oldInput, "function") > 0 Or oldInput.IndexOf("trig_eq") >= 0 Then
            If InStr(curEqStr.str, "<O>f,x<o>") > 0 Then
                prtr = curEqStr.str.Replace("<O>f,x<o>", "f(x)")
            ElseIf InStr(curEqStr.str, "" & Chr(7)) > 0 And InStr(curEqStr.str, "<O>") > 0 Then
                ' The Chr(7) form is graphed only when an "<O>" tag is also present. Only the
                ' right side is used, written as f(T) with Chr(7) shown as T.
                prtr = "f(T)=" + curEqStr.RightSide.str.Replace("" & Chr(7), "T")

            ElseIf curEqStr.varListNoConstants.Count <= 2 And curEqStr.varListNoConstants.Count >= 1 And (curEqStr.hasVariable("y") Or curEqStr.hasVariable("x")) Then

                prtr = curEqStr.str
                Dim var As String
                For Each var In curEqStr.varListNoConstants
                    ' Any variable other than x or y empties the result, so nothing is graphed.
                    If var <> "x" And var <> "y" Then prtr = "" : Exit For
                    If var = "y" Then
                        If Not curEqStr.RightSide.hasVariable(var) And curEqStr.LeftSide.numberOfTerms = 1 Then
                            If curEqStr.LeftSide.getExpr(0).numerator.frontTerm.getPower(CChar(var), 1).isNotOne Then
                                prtr = "" : Exit For
                            End If
                        End If
                    End If
                Next
                'can't graph y=3, follow also would be 3y=3
            End If
        End If
        prtr = prtr.Replace("@", "").Replace("&", "") 'remove new graph indicators. they were added just to be usefull, for lin sys word probs mainly.

        ' A log with a Chr(2)/Chr(3) base marker is mapped to ln or log before the next line turns
        ' every remaining Chr(2) and Chr(3) into "^". Done the other way round, the log base would
        ' be read as an exponent.
        prtr = prtr.Replace("log" & Chr(2) & "e" & Chr(3), "ln").Replace("log" & Chr(2) & "10" & Chr(3), "log")
        prtr = prtr.Replace("" & Chr(2), "^").Replace("" & Chr(3), "^")
        Return prtr
    End Function

    ''' <summary>
    ''' remove last step whether or not it was a test step
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub removeLastStep()
        ' An empty holder throws ArgumentOutOfRangeException.
        localStep.RemoveAt(localStep.Count - 1)
    End Sub
    Public Sub removeATagsBar()
        Dim ip As New IntegralOper(New ProblemInfo)
        For Each ps As probStep In localStep
            If ps.stepText.IndexOf("bar") >= 0 Then
                ps.stepText = ip.removeAtagsBar(ps.stepText)

            End If
        Next
    End Sub
    Public Function removeATagsLast() As String
        Dim ip As New IntegralOper(New ProblemInfo)
        Dim lastStep As String = Last
        If Last.IndexOf("bar") >= 0 Then
            Dim ps As probStep = localStep(localStep.Count - 1)
            lastStep = ip.removeAtagsBar(lastStep)
        End If
        Return lastStep
    End Function
    ''' <summary>
    ''' changes the detail level of every explanation in the steps. 1+3 and 4+3 unless it is level 4 already then it stays 4.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub increaseDetailOneLevel()
        Dim detailLevel As Integer
        Dim newLocalStep As New ArrayList
        If localStep.Count > 0 Then
            Dim ps As probStep
            For Each ps In localStep
                ' Levels map 1 to 2 and 2 to 3, and 3 or higher maps to 3. The explanation is
                ' copied to the new level first.
                detailLevel = ps.detail + 1
                If detailLevel > 3 Then detailLevel = 3
                If detailLevel = 6 Then detailLevel = 5
                ps.setExpl(ps.getExpl(ps.detail), detailLevel)
                ps.detail = detailLevel
                newLocalStep.Add(ps)
            Next
            localStep = newLocalStep
        End If

    End Sub
    ''' <summary>
    ''' changes the detail level of every explanation in the steps this function differs from the previous in
    ''' that 4+3 unless it is level 4 already then it stays 4.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub increaseDetailOneLevel(ByVal lastDetail As Integer)
        Dim detailLevel As Integer
        Dim newLocalStep As New ArrayList
        If localStep.Count > 0 Then
            Dim ps As probStep
            For Each ps In localStep
                detailLevel = ps.detail + 1
                If detailLevel > 3 Then detailLevel = 3
                ' This overload keeps level 4 at 4. The last step then moves to lastDetail, and
                ' its explanation is filled only where that level is empty.
                If ps.detail = 4 Then detailLevel = 4
                ps.setExpl(ps.getExpl(ps.detail), detailLevel)
                ps.detail = detailLevel
                newLocalStep.Add(ps)
            Next
            localStep = newLocalStep
            Call changeDetailLevelLastStep(lastDetail, False) 'this does not change the explanation
        End If
    End Sub
    Public Sub increaseDetailOneLevel(ByVal lastDetail As Integer, ByVal lastExpl As String)
        Dim detailLevel As Integer
        Dim newLocalStep As New ArrayList
        lastExpl = cleanExpl(lastExpl)
        If localStep.Count > 0 Then
            Dim ps As probStep
            For Each ps In localStep
                If ps.detail = 4 Then
                    detailLevel = 4
                Else
                    detailLevel = ps.detail + 1
                    If detailLevel > 3 Then detailLevel = 3
                End If
                ps.setExpl(ps.getExpl(ps.detail), detailLevel)
                ps.detail = detailLevel
                newLocalStep.Add(ps)
            Next
            localStep = newLocalStep
            ' The explanation is set before the level change so the following call finds it
            ' non-empty and keeps it.
            setExplanationLastStep(lastDetail, lastExpl) 'this does change the explanation
            Call changeDetailLevelLastStep(lastDetail, False)
        End If
    End Sub
    Public Sub changeToHighSetMedLow(ByVal expl As String)
        ' Every step moves to level 3, except level 4 steps. The last step then ends at level 1,
        ' with expl set at levels 2 and 1.
        changeDetailLevel(3, False)
        changeDetailLevelLastStep(2, expl)
        changeDetailLevelLastStep(1, expl)


    End Sub
    ''' <summary>
    '''   set the detail level to the new one given by newDetail. If changeVeryHigh is false then very high steps are left as they are, if true they are changed.
    ''' </summary>
    ''' <param name="newDetail"></param>
    ''' <param name="changeVeryHigh"></param>
    ''' <remarks></remarks>
    Public Sub changeDetailLevel(ByVal newDetail As Integer, Optional ByVal changeVeryHigh As Boolean = False)
        Dim expl As String
        Dim newLocalStep As New ArrayList
        If localStep.Count > 0 Then
            Dim ps As probStep
            For Each ps In localStep
                ' An explanation already present at the target level is kept. Otherwise the
                ' current one is copied. The tutorial at the target level is always overwritten.
                If ps.getExpl(newDetail) <> "" Then expl = ps.getExpl(newDetail) Else expl = ps.getExpl(ps.detail)
                ps.setExpl(expl, newDetail)
                ps.tutorial(newDetail) = ps.tutorial(ps.detail)

                'watch out for ps.detail = newDetail causing pblem changing the expl. 
                'This code changes the expl before seting newDetail.
                If ps.detail = 4 And Not changeVeryHigh Then ps.detail = 4 Else ps.detail = newDetail
                newLocalStep.Add(ps)
            Next
            localStep = newLocalStep
        End If

    End Sub

    Public Sub changeDetailLevel(ByVal stepNumber As Integer, ByVal newDetail As Integer)

        If stepNumber >= 0 And stepNumber < localStep.Count Then
            Dim curStep As probStep
            Dim detailLevel As Integer
            curStep = localStep(stepNumber)
            detailLevel = curStep.detail
            ' Two Integer arguments select this overload, not the one with the Optional Boolean.
            ' The target explanation is always overwritten with the current one.
            curStep.setExpl(explText(stepNumber, detailLevel), newDetail)
            curStep.detail = newDetail
        End If

    End Sub
    Public Sub changeDetailLevel(ByVal stepNumber As Integer, ByVal newDetail As Integer, ByVal expl As String)

        If stepNumber >= 0 Then
            Dim curStep As probStep
            Dim detailLevel As Integer
            curStep = localStep(stepNumber)
            detailLevel = curStep.detail
            ' An empty expl copies the current explanation instead.
            If expl = "" Then curStep.setExpl(explText(stepNumber, detailLevel), newDetail) Else curStep.setExpl(expl, newDetail)
            curStep.detail = newDetail
        End If

    End Sub
    Public Sub setTutorialLastStep(ByVal detailLevel As Integer, ByVal tutorialstr As String)
        If stepCount > 0 Then
            tutorial(stepCount - 1, detailLevel) = tutorialstr
        End If
    End Sub
    ''' <summary>
    ''' set the new detail and expl for the last step
    ''' </summary>
    ''' <param name="newDetail"></param>
    ''' <remarks></remarks>
    Public Sub changeDetailLevelLastStep(ByVal newDetail As Integer, Optional ByVal changeVeryHigh As Boolean = False)
        Dim expl As String
        If localStep.Count > 0 Then
            Dim ps As probStep = localStep(localStep.Count - 1)

            ' Level 4 steps are left alone unless changeVeryHigh is True.
            If ps.detail <> 4 Or changeVeryHigh = True Then
                expl = explText(localStep.Count - 1, ps.detail)

                ps.detail = newDetail

                ' The old explanation is copied only when the target level is empty, Nothing or
                ' the literal text "Nothing".
                If explText(localStep.Count - 1, newDetail) = "" Or explText(localStep.Count - 1, newDetail) = "Nothing" Then ps.setExpl(expl, newDetail)

            End If
        End If
    End Sub
    ''' <summary>
    ''' set the new detail and expl for the last step
    ''' </summary>
    ''' <param name="newDetail"></param>
    ''' <remarks></remarks>
    Public Sub changeDetailLevelLastStepTutorial(ByVal newDetail As Integer, ByVal tutorialstr As String)

        changeDetailLevelLastStep(newDetail, False)

        If stepCount > 0 Then
            tutorial(stepCount - 1, newDetail) = tutorialstr
        End If
    End Sub
    ''' <summary>
    ''' set the new detail for the last and set expl for the last
    ''' </summary>
    ''' <param name="newDetail"></param>
    ''' <remarks></remarks>
    Public Sub changeDetailLevelLastStep(ByVal newDetail As Integer, ByVal expl As String)
        expl = cleanExpl(expl)
        ' The level changes first, which may copy the old explanation. The given expl then
        ' overwrites it.
        changeDetailLevelLastStep(newDetail, False)
        setExplanationLastStep(newDetail, expl)
    End Sub
    Public Sub changeDetailLevelLastStep(ByVal newDetail As Integer, ByVal expl As String, ByVal tutorialStr As String, Optional ByVal changeVeryHigh As Boolean = False)
        expl = cleanExpl(expl)
        changeDetailLevelLastStep(newDetail, changeVeryHigh)
        If stepCount > 0 Then
            tutorial(stepCount - 1, newDetail) = tutorialStr
        End If
        setExplanationLastStep(newDetail, expl)


    End Sub
    Public Function results() As ArrayList
        Return localStep
    End Function
    ''' <summary>
    ''' substitute the first variable with the second. Don't substitute other variables
    ''' </summary>
    ''' <param name="inStep"></param>
    ''' <param name="var"></param>
    ''' <param name="val"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function replaceVar(ByVal inStep As String, ByVal var As String, ByVal val As String, Optional ByVal expl As Boolean = False) As String
        ' Special factors, such as trig and log factors, take the first branch, which moves a
        ' power on var onto the function name. Plain values take the second branch.
        If InStr(inStep, var) > 0 And ((New FactorStr(val)).isSpecialFactor Or (New TrigTermStr(val)).type <> "") Then
            replaceVar = inStep
            Dim trigTerm As TrigTermStr
            Dim rgx As System.Text.RegularExpressions.Regex
            Dim logBase As String
            ' A value with no "@" is wrapped in "@" and "&" so that TrigTermStr can read it.
            If InStr(val, "@") <= 0 Then
                trigTerm = New TrigTermStr("@" + val + "&")
            ElseIf (New FactorStr(val)).isTrigFactor Then
                trigTerm = New TrigTermStr(val)
            ElseIf (New FactorStr(val)).isLogFactor Then
                trigTerm = New TrigTermStr(val)
                logBase = (New LogTermStr(val)).baseWithMarks
            Else
                trigTerm = New TrigTermStr("")
            End If
            'log2 works, don't replace. signGen handles negative in trig
            rgx = New System.Text.RegularExpressions.Regex(var + "\^([\+\-0-9\/\.\(\)]+)" + "\^")

            ' Each "var^exp^" is rewritten with the exponent placed on the function. The group
            ' accepts signs, digits, "/", "." and parentheses, so in "x^-2^" it captures "-2". var
            ' goes into the pattern unescaped, which means regex characters in var change the
            ' match. Outside the log branch logBase is Nothing, which concatenates as "".
            replaceVar = rgx.Replace(replaceVar, "@" + trigTerm.type + logBase + "^$1^" + trigTerm.insideWithParen + "&")


            ' Occurrences without an exponent are replaced afterwards as plain text.
            replaceVar = replaceVar.Replace(var, val)


        Else
            Dim iseab, strList, tstr, iseb As String
            Dim inArr As Boolean
            iseab = inStep
            strList = ""
            ' Color tags become brackets so the loop can find the highlighted parts.
            iseab = iseab.Replace("<C>", "[").Replace("<c>", "]")
            For Each iseb In iseab
                If iseb = "[" Then
                    inArr = True
                    tstr = ""
                ElseIf iseb = "]" And tstr <> "" Then
                    tstr = tstr.Replace(var, val)
                    strList = strList + tstr
                    inArr = False
                End If
                If inArr Then tstr = tstr + iseb Else strList = strList + iseb
            Next
            ' With expl set to True, only text inside color tags is substituted. "Let x =
            ' <C>x+1<c>" with x replaced by 2 gives "Let x = <C>2+1<c>".
            If expl Then
                replaceVar = strList.Replace("[", "<C>").Replace("]", "<c>")
            Else
                replaceVar = inStep.Replace(var, val)
            End If
        End If
    End Function
    ''' <summary>
    ''' for each step replace var with val. do same with explanation. In every step only replace var if the step has var is in the step itself.
    ''' </summary>
    ''' <param name="var"></param>
    ''' <param name="val"></param>
    ''' <remarks></remarks>
    Public Sub replaceVarWithValue(ByVal var As String, ByVal val As String, Optional ByVal qualifier As String = "")
        Dim curStep As probStep
        Dim newStepHolder As New ArrayList()
        Dim i As Integer
        ' Explanations receive the display form of val. Steps receive val as given.
        Dim valForExpl As String = stepRemovePlus(cleanOutputStep(val))

        ' saveFactor is substituted in both branches below.
        saveFactor = replaceVar(saveFactor, var, val)
        If New ExprStr(var).hasVariable Then 'var is letter not expr

            If localStep.Count > 0 Then


                For Each curStep In localStep

                    ' Steps that hold DONTTOUCH are kept unchanged.
                    If curStep.stepText.IndexOf("DONTTOUCH") < 0 Then
                        ' With a qualifier given, only squeeze theorem steps are changed.
                        If qualifier = "" Or (curStep.squeezeThereomStep) Then    'qualifier doesn not differentiate between two different qualifiers, like find B where A in too

                            ' "++" is collapsed before substitution.
                            curStep.stepText = replaceVar(curStep.stepText.Replace("++", "+"), var, val)  'val assumed to be basicpolystr
                            ' All five explanation levels are substituted.
                            For i = 1 To 5
                                curStep.setExpl(replaceVar(curStep.getExpl(i), var, valForExpl, True), i)
                            Next

                            newStepHolder.Add(curStep)
                        Else
                            newStepHolder.Add(curStep)
                        End If
                    Else
                        'no for loops above this. the dont touch tag was added to freez differnt parts
                        newStepHolder.Add(curStep)
                    End If
                Next
                localStep = newStepHolder

            End If

            If labels.Count > 0 Then
                Dim tl As New ArrayList
                For i = 0 To labels.Count - 1
                    tl.Add(replaceVar(CStr(labels(i)), var, valForExpl, True))
                Next
                ' labels is replaced by a new list rather than changed in place.
                labels = CType(tl.Clone, ArrayList)
            End If

        Else   'var is an expr

            If localStep.Count > 0 Then

                For Each curStep In localStep
                    If qualifier = "" Or (curStep.squeezeThereomStep) Then    'qualifier doesn not differentiate between two different qualifiers, like find B where A in too

                        Dim newStepStr, curStepStr, c, pc As String
                        newStepStr = ""
                        Dim coun As Integer = 0
                        pc = ""
                        curStepStr = ""

                        ' Characters are compared one at a time with a one-character lag, so only
                        ' a var of exactly one character matches here. A longer var is replaced
                        ' in the step text as a whole string below.
                        For Each c In curStep.stepText
                            curStepStr = pc
                            pc = c
                            If curStepStr = var Then
                                newStepStr = newStepStr + val
                                coun += 1
                            Else
                                newStepStr = newStepStr + curStepStr
                            End If
                        Next

                        ' The last character is still held in pc when the loop ends, and it is
                        ' written here.
                        If pc <> "" Then
                            If pc = var Then newStepStr = newStepStr + val Else newStepStr = newStepStr + pc
                        End If
                        If var.Length > 1 Then newStepStr = curStep.stepText.Replace(var, val)
                        curStep.stepText = newStepStr
                        For i = 1 To 5
                            curStep.setExpl(stepRemovePlus(replaceVar(curStep.getExpl(i), var, valForExpl)), i)
                        Next

                        newStepHolder.Add(curStep)
                    Else
                        newStepHolder.Add(curStep)
                    End If
                Next

                localStep = newStepHolder
            End If

        End If
    End Sub
    ''' <summary>
    ''' use to set the correct topic derivative instead of derivative of delta01
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub updateIntegralSteps(ByVal intst As IntegralStr)
        For Each ps As probStep In localStep
            ps.stepText = intst.form(ps.stepText, False)
        Next
    End Sub

    Public Sub updateSeriesSteps(ByVal ser As SeriesStr)
        For Each ps As probStep In localStep
            ps.stepText = ser.seriesSym(ps.stepText)
        Next
    End Sub
    Public Sub setSqueezetheoremSteps(ByVal val As Boolean)
        'set squeeze theorem true for beginning skipped area expimatin
        Dim newStepHolder As New ArrayList()
        For Each ps As probStep In localStep
            ps.squeezeThereomStep = val
            newStepHolder.Add(ps)
        Next
        localStep = newStepHolder
    End Sub
    ''' <summary>
    ''' format the step but don't use localCrossoput it is global
    ''' </summary>
    ''' <param name="ins"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function cleanOutputStep(ByVal ins As String, Optional ByVal dontFormat As Boolean = False) As String
        cleanOutputStep = ""
        If ins = "" Then Exit Function

        cleanOutputStep = cleanIt(ins, dontFormat)

    End Function
    ''' <summary>
    ''' if a log has a subscript but a <S> remove it.
    ''' </summary>
    ''' <param name="ins"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function addInSubscript(ByVal ins As String) As String
        If ins.IndexOf("log") >= 0 Then
            Dim rgx As New System.Text.RegularExpressions.Regex("")
            ' "@log2(" becomes "@log<S>2<s>(". "@log(" gets an empty subscript, which is removed
            ' again, and "@log10(" loses its subscript.
            Dim output As String = System.Text.RegularExpressions.Regex.Replace(ins, "@log([e0-9.]*)\(", "@log<S>$1<s>(")
            output = output.Replace("<S><s>", "")
            Return output.Replace("<S>10<s>", "")
        Else
            Return ins
        End If
    End Function
    Public Function cleanIt(ByVal ins As String, Optional ByVal dontFormat As Boolean = False) As String

        ' This turns the internal step notation into display tags. Empty text, or dontFormat set
        ' to True, comes back unchanged. The replacements run in a fixed order and several of them
        ' rely on earlier ones.
        Dim outstr As String = ins
        Dim crossOutStr As New StringBuilder 'used to build Crossout str

        If outstr <> "" And dontFormat = False Then

            outstr = addInSubscript(outstr)
            ' A "+" right after <a> is parked as PLUS so the "+" strips below leave it alone. PLUS
            ' becomes "+" again further down.
            outstr = outstr.Replace("<a>+", "<a>PLUS")
            outstr = outstr.Replace("PLUSCPLUSC", "PLUSC") ' a<c>+B<c>
            outstr = outstr.Replace("@asi", "@arcsin").Replace("@aco", "@arccos").Replace("@ata", "@arctan").Replace("@act", "@arccot").Replace("@ase", "@arcsec").Replace("@acs", "@arccsc")
            outstr = outstr.Replace("**", "*")
            outstr = outstr.Replace("(*", "(")
            'remove trig tags in gfc except for geom proof
            If (New FactorStr(outstr)).hasSpecial And Not ProductInfo.isGeometry Then
                ' Outside geometry the "@" and "&" marks of special factors are dropped. Geometry
                ' keeps "&" because removeSegment at the end turns pairs of "&" into arc tags.
                outstr = outstr.Replace("@", "").Replace("&", "")
            End If

            ' ENDCOLOR has to be replaced before COLOR. COLOR is part of ENDCOLOR, so the other
            ' order would leave "END<C>" behind.
            outstr = outstr.Replace("ENDCOLOR", "<c>")
            outstr = outstr.Replace("COLOR", "<C>")
            outstr = outstr.Replace("DONTTOUCH", "")
            ' Exponents of 1 are dropped before changeToExpTag builds exponent tags. "x^1^" ends
            ' as "x" and never as "x<E>1<e>".
            outstr = outstr.Replace("^+1^", "")
            outstr = outstr.Replace("^(+1)^", "")
            outstr = outstr.Replace("^1^", "")
            ' A bare "+" exponent is parked as PLUS so that "(+" and the similar strips below
            ' cannot remove it.
            outstr = outstr.Replace("^+^", "^PLUS^")
            outstr = outstr.Replace("(+", "(")
            outstr = outstr.Replace("*+", "*")
            outstr = outstr.Replace("**", "*")
            outstr = outstr.Replace("=+", "=")
            ' "<c>+" is doubled here so that the general ">+" strip further down removes only one
            ' of the two signs. "<c>+x" therefore ends as "<c>+x" and not as "<c>x". The same
            ' applies to "<x>+" on the next line.
            outstr = outstr.Replace("<c>+", "<c>++")
            outstr = outstr.Replace("<x>+", "<x>++")
            ' The subscript tags are parked as placeholders before the ">+" and "<+" strips, so a
            ' sign touching <S> or <s> survives those strips. The forms that carry a + are parked
            ' before the bare tags, because renaming the bare tags first would swallow the tag and
            ' lose the sign.
            outstr = outstr.Replace("<S>+", "SAVESUBOPEN1")
            outstr = outstr.Replace("+<S>", "SAVESUBOPEN2") 'exponent base first
            outstr = outstr.Replace("<s>+", "SAVESUBCLOSE1")
            outstr = outstr.Replace("+<s>", "SAVESUBCLOSE2") 'exponent base first

            outstr = outstr.Replace("<S>", "SAVESUBOPEN3")
            outstr = outstr.Replace("<s>", "SAVESUBCLOSE3")
            outstr = outstr.Replace(">+", ">")
            outstr = outstr.Replace("<+", "<")
            outstr = outstr.Replace("[+", "[")
            outstr = outstr.Replace(" +", " ")
            outstr = outstr.Replace(":+", ":")
            outstr = outstr.Replace("#+", "#")
            outstr = outstr.Replace("#*", "#")
            outstr = outstr.Replace("<N>+", "<N>")
            outstr = outstr.Replace("$+", "$")
            outstr = outstr.Replace("\+", "\")
            'output matrix
            Const mat As String = "MATRIX"
            If outstr.IndexOf(mat) >= 0 Then
                ' ENDMATRIX goes before MATRIX for the same reason. "MATRIX+" is reduced to
                ' "MATRIX" first so the tag does not keep a leading sign.
                outstr = outstr.Replace("ENDMATRIX", "<m>")
                outstr = outstr.Replace("MATRIX+", mat)
                outstr = outstr.Replace(mat, "<M>")
            End If
            ' ENDLIMIT goes before LIMIT, because LIMIT is contained in ENDLIMIT.
            outstr = outstr.Replace("ENDLIMIT", "<l>")
            outstr = outstr.Replace("LIMIT", "<L>")
            ' Proof text skips exponent and root tagging. A "<Y>" in the text skips only root
            ' tagging.
            If outstr.IndexOf("<Z>PROOF") < 0 Then
                If outstr.IndexOf("^") >= 0 Then outstr = changeToExpTag(outstr)
                If outstr.IndexOf("<Y>") < 0 Then
                    If outstr.IndexOf("~") >= 0 Then outstr = changeToRootTag(outstr)
                End If
            End If

            If outstr.IndexOf("E") > 0 Then outstr = addScientificTag(outstr)

            outstr = outstr.Replace(";<y>", "<y>")

            outstr = removeABSPlus(outstr)

            'E7 * * * converted to <E>7<e> and then # * is removed here
            outstr = outstr.Replace("<E>+", "<E>")

            Const strn As String = "MIXED"
            If outstr.IndexOf(strn) >= 0 Then
                ' ENDMIXED goes before MIXED, because MIXED is contained in ENDMIXED.
                outstr = outstr.Replace("ENDMIXED", "<j>")
                outstr = outstr.Replace(strn, "<J>")
            End If
            outstr = outstr.Replace("PLUS", "+")

            If outstr.IndexOf("SAVESUB") >= 0 Then
                ' Puts the subscript placeholders back. This has to come after every "+" strip
                ' that could touch them.
                outstr = outstr.Replace("SAVESUBOPEN1", "<S>+")
                outstr = outstr.Replace("SAVESUBOPEN2", "+<S>")
                outstr = outstr.Replace("SAVESUBCLOSE1", "<s>+")
                outstr = outstr.Replace("SAVESUBCLOSE2", "+<s>")
                outstr = outstr.Replace("SAVESUBOPEN3", "<S>")
                outstr = outstr.Replace("SAVESUBCLOSE3", "<s>")

            End If

            ' Scientific notation with a signed exponent becomes a power of ten. "1.5E+07" turns
            ' into "1.5TIMES10<E>+07<e>", then "1.5TIMES10<E>07<e>", and TIMES becomes "*" further
            ' down. "1.5E7" has no sign and is not matched.
            Dim rgx2 As New System.Text.RegularExpressions.Regex("([0-9]+\.[0-9]+)E([\+\-]+[0-9]+)")

            outstr = rgx2.Replace(outstr, "$1TIMES10<E>$2<e>").Replace("<E>+", "<E>")

            If outstr.IndexOf("<Z>PROOF") < 0 Then
                If outstr.IndexOf("<S>") >= 0 Then outstr = outstr
                ' Fraction, root and exponent grouping tags are adjusted only after all the tags
                ' above exist. Proof text is left out of this.
                If outstr.IndexOf("/") >= 0 Then outstr = gFprintForSolver.InsertFTags2(outstr)
                If outstr.IndexOf("<R>") >= 0 Then outstr = gFprintForSolver.RTagRemoveOutsideParenBrack(outstr)
                If outstr.IndexOf("<E>") >= 0 Then outstr = gFprintForSolver.ETagRemoveOutsideParenBrack(outstr) 'remove extra exp grouping symbols
            End If
            outstr = outstr.Replace("" & Chr(7), "<Z>T<z>") 'replace theta
            outstr = outstr.Replace(",+", ",")
            outstr = outstr.Replace("<I>2<i>", "") 'remove 2 after i

            outstr = outstr.Replace("INFINITY", "<Z>I<z>")
            outstr = outstr.Replace("PLUS", "+")
            outstr = outstr.Replace("MINUS", "-") 'premssub error
            ' "APPROX+" is replaced before "APPROX" so that the sign after the word is dropped
            ' together with it.
            outstr = outstr.Replace("APPROX+", "<Z>APPR<z>")
            outstr = outstr.Replace("APPROX", "<Z>APPR<z>")
            outstr = outstr.Replace("<a><A>", "<a>+<A>")
            outstr = outstr.Replace("" & Chr(2), "<S>")
            outstr = outstr.Replace("" & Chr(3), "<s>")
            outstr = outstr.Replace("<CARRY>", "<E>")
            outstr = outstr.Replace("<ANGLE>", "}")
            outstr = outstr.Replace("<TRIANGLE>", "<Z>TRI<z>")
            outstr = outstr.Replace("<PERP>", "<Z>PERP<z>")
            outstr = outstr.Replace("<PAR>", "<Z>PARA<z>") 'error in ts1 of line prob, when e pressed first operator creates this weird string
            outstr = outstr.Replace("CURLYOPEN", "<Z>{<z>")
            outstr = outstr.Replace("CURLYCLOSE", "<Z>}<z>")
            outstr = outstr.Replace("EXPONENTONE", "<E>1<e>")
            outstr = outstr.Replace("" & Chr(5), "?")

            ' ITALAMBDA is shortened to ITAL first so the LAMBDA replacement on the next line does
            ' not reach inside it.
            outstr = outstr.Replace("ITALAMBDA", "ITAL")
            outstr = outstr.Replace("LAMBDA", "<Z>L<z>")
            ' The short hyperbolic names are expanded by plain substring replacement, so any other
            ' text that holds these three letters is changed too.
            outstr = outstr.Replace("sih", "sinh")
            outstr = outstr.Replace("coh", "cosh")
            outstr = outstr.Replace("tah", "tanh")
            outstr = outstr.Replace("cth", "coth")
            outstr = outstr.Replace("seh", "sech")
            outstr = outstr.Replace("csh", "csch")
            'change the arc to an under dash for the geometry segment arc and bar for the segment itself
            outstr = outstr.Replace("TIMES", "*")
            If ProductInfo.isGeometry Then

                outstr = removeSegment(outstr)

            End If
        End If
        Return outstr
    End Function
    Public Function addScientificTag(ByVal str As String) As String
        Dim rmch As MathChar
        Dim outstr As String = str

        Return outstr
    End Function
    ''' <summary>
    ''' for geom change the segment marks to under and over arc.
    ''' </summary>
    ''' <param name="ins"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function removeSegment(ByVal ins As String) As String

        Dim aOpen As Boolean
        Dim uopen As Boolean
        removeSegment = ""
        ' "_" pairs become over tags and "&" pairs become arc tags, so "_AB_" becomes
        ' "<U>over,AB<u>". Text with neither mark is returned unchanged.
        If ins.IndexOf("_") >= 0 Or ins.IndexOf("&") >= 0 Then

            For Each d As String In ins
                If d = "_" Then
                    If Not uopen Then
                        removeSegment = removeSegment + "<U>over,"
                        uopen = True
                    ElseIf uopen Then
                        removeSegment = removeSegment + "<u>"
                        uopen = False
                    End If
                ElseIf d = "&" Then
                    If Not aOpen Then
                        removeSegment = removeSegment + "<U>arc,"
                        aOpen = True
                    ElseIf aOpen Then
                        removeSegment = removeSegment + "<u>"
                        aOpen = False
                    End If
                Else : removeSegment = removeSegment + d
                End If


            Next
        Else
            Return ins
        End If
    End Function

    Public Function cleanInput(ByVal ins As String) As String
        cleanInput = ins
        If ins <> "" Then

            ' Input gets a shorter form of the cleanIt steps, but exponent tagging, root tagging
            ' and fraction tags always run.
            cleanInput = cleanInput.Replace("^+1^", "")
            cleanInput = cleanInput.Replace("^1^", "")
            cleanInput = cleanInput.Replace("(+", "(")

            cleanInput = cleanInput.Replace("*+", "*")

            cleanInput = cleanInput.Replace("=+", "=")
            cleanInput = cleanInput.Replace("<c>+", "<c>++")
            cleanInput = cleanInput.Replace("<x>+", "<x>++")
            cleanInput = cleanInput.Replace(">+", ">")
            cleanInput = cleanInput.Replace("<+", "<")
            cleanInput = cleanInput.Replace("#+", "#")
            cleanInput = cleanInput.Replace("<N>+", "<N>")
            cleanInput = cleanInput.Replace("$+", "$")
            cleanInput = cleanInput.Replace("\+", "\")
            cleanInput = changeToExpTag(cleanInput)
            cleanInput = changeToRootTag(cleanInput)
            cleanInput = cleanInput.Replace("<E>+", "<E>")
            cleanInput = gFprintForSolver.InsertFTags2(cleanInput)
            cleanInput = cleanInput.Replace(",+", ",")
            cleanInput = cleanInput.Replace("<I>2<i>", "") 'remove 2 after i

        End If
    End Function

    Public Function roundDecimalStr(ByVal str As String) As String
        Dim numCount As String
        Dim inNum As Boolean
        Dim outpStr As String
        Dim counter As Integer
        outpStr = str

        Dim rp As New System.Text.RegularExpressions.Regex("([0-9]*\.[0-9]+)")

        ' Each decimal is enclosed in "?" marks. The loop toggles at every "?", so a "?" already
        ' in the text also toggles number mode.
        outpStr = rp.Replace(str, "?" + "$1" + "?")


        roundDecimalStr = ""
        inNum = False
        numCount = ""
        For counter = 0 To outpStr.Length - 1

            If outpStr(counter) = "?" Then
                If inNum Then inNum = False Else inNum = True
                If Not inNum Then

                    ' Math.Round uses round-half-to-even. With gRoundVar at 2, "2.3456" gives
                    ' "2.35".
                    roundDecimalStr = roundDecimalStr & Math.Round(CDbl(numCount), gRoundVar)
                    numCount = ""
                End If

            Else
                If Not inNum Then
                    roundDecimalStr = roundDecimalStr + outpStr(counter)
                Else
                    numCount = numCount + outpStr(counter)
                End If
            End If
        Next
        ' Empty input returns the original string.
        If roundDecimalStr <> "" Then outpStr = roundDecimalStr
        Return outpStr

    End Function
    Function cleanExpl(ByVal expl As String) As String
        Dim ps As Char
        Dim basin As Boolean
        Dim baseText As String
        Dim cleanStr As New StringBuilder
        If expl.IndexOf("#") >= 0 Then  'the # are used to set the baseline

            ' A sign right after "#" is dropped so the math part does not begin with an operator.
            expl = expl.Replace("#+", "#")
            expl = expl.Replace("#*", "#")
            For Each ps In expl

                ' Text between a pair of "#" is math. It is cleaned, its decimals are rounded, and
                ' it is wrapped in a color tag that closes with <c>. The "#" marks must come in
                ' pairs, or the text after the last one is not appended.
                If ps = "#" Then
                    If basin Then
                        basin = False
                    Else
                        basin = True
                    End If
                    If basin = False Then
                        Dim rgx As New System.Text.RegularExpressions.Regex("([0-9]*\.[0-9]+)")
                        If baseText <> "" Then
                            If rgx.IsMatch(baseText) Then

                                cleanStr.Append(roundDecimalStr(cleanOutputStep(baseText))).Append("<c>")
                            Else
                                cleanStr.Append(cleanOutputStep(baseText)).Append("<c>")
                            End If
                            baseText = ""
                        End If
                    Else
                        ' The opening tag carries the color as an ARGB integer.
                        cleanStr.Append("<C><I>").Append(Color.FromArgb(3, 33, 138).ToArgb).Append("<i>")
                    End If
                End If
                If ps <> "#" Then
                    If basin = True Then baseText = baseText + ps
                    If Not basin Then cleanStr.Append(ps)
                End If
            Next
            cleanExpl = cleanStr.ToString()
            cleanExpl = cleanExpl.Replace("#", "")
            cleanExpl = cleanExpl.Replace("<ANGLE>", "}")
            If ProductInfo.isGeometry Then cleanExpl = removeSegment(cleanExpl)
        Else
            cleanExpl = expl
        End If
    End Function
    Public Function cleanStep(ByVal inStep As String) As String
        Dim outputStr As String

        'remove nonformatted letter for output
        Dim calcString As String 'added to remove plus sign in front of steps
        If Not ProductInfo.isGeometry Then
            ' Outside geometry a "+" after "/" is dropped.
            calcString = inStep.Replace("/+", "/")
        Else : calcString = inStep
        End If

        calcString = calcString.Replace("#", "")
        calcString = calcString.Replace("^+1^", "")
        calcString = calcString.Replace("^(+1)^", "")
        calcString = calcString.Replace("^1^", "")
        calcString = calcString.Replace("++", "+")
        calcString = calcString.Replace("*+", "*")
        ' A bare minus before a fraction bar gets a 1, so "-/2" becomes "-1/2".
        calcString = calcString.Replace("-/", "-1/") 'ts1 both prob
        outputStr = calcString

        cleanStep = outputStr
    End Function
    Private Function removeABSPlus(ByVal inStr As String) As String
        removeABSPlus = inStr
        If inStr.IndexOf("|") >= 0 Then
            removeABSPlus = ""
            Dim prevMc, nextChar As New MathChar
            Dim absOpen(10) As Boolean
            Dim lp As Integer
            Dim b As Char
            For Each b In inStr
                prevMc = nextChar
                nextChar = New MathChar(b)
                If nextChar.isAbs Then
                    ' Bars are tracked per parenthesis depth. Depths 0 to 10 fit the array, and a
                    ' deeper nesting throws IndexOutOfRangeException.
                    If Not absOpen(lp) Then absOpen(lp) = True Else absOpen(lp) = False
                ElseIf nextChar.isOpenParen Then
                    lp += 1
                ElseIf nextChar.isCloseParen Then
                    lp -= 1
                End If
                ' A "+" right after an opening bar is dropped, so "|+x|" becomes "|x|".
                If prevMc.isAbs And absOpen(lp) Then
                    If nextChar.str <> "+" Then removeABSPlus += b
                Else
                    removeABSPlus += b
                End If
            Next

        End If

    End Function
    ''' <summary>
    ''' put the tag around an exponent
    ''' </summary>
    ''' <param name="inStr"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function changeToExpTag(ByVal inStr As String) As String
        Dim nextChar As New MathChar
        Dim parenCount As Integer
        Dim isExpOpen(10) As Boolean
        changeToExpTag = ""
        Dim b As Char
        For Each b In inStr
            nextChar = New MathChar(b)
            If nextChar.isExponent Then
                ' "^" marks pair up per parenthesis depth. "x^(y^2^)^" becomes
                ' "x<E>(y<E>2<e>)<e>". Depths above 10 throw.
                If isExpOpen(parenCount) Then isExpOpen(parenCount) = False Else isExpOpen(parenCount) = True
            ElseIf nextChar.isOpenParen Then
                parenCount += 1
            ElseIf nextChar.isCloseParen Then
                parenCount -= 1
            End If

            If nextChar.isExponent Then
                If isExpOpen(parenCount) Then changeToExpTag = changeToExpTag + "<E>" Else changeToExpTag = changeToExpTag + "<e>"
            Else
                changeToExpTag = changeToExpTag + b
            End If
        Next
    End Function
    ''' <summary>
    ''' change root symbol to a tag so it knows what is inside it and what is out. Only if the radical has radicals inside it. $^3&^(4) is from 3rd root
    ''' </summary>
    ''' <param name="inStr"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function changeToRootTag(ByVal inStr As String) As String
        Dim nextChar As New MathChar
        Dim isRootOpen(10) As Boolean
        Dim rootHasBaseOtherThan2(10) As Boolean ' so we know if base is varible whether to add <I>=;1&2+$ if base is 2
        changeToRootTag = ""
        Dim openParenCnt As Integer
        Dim ps As Char
        For Each ps In inStr
            nextChar = New MathChar(ps)

            If nextChar.isRoot Then
                ' Root marks pair up per parenthesis depth into <R> and <r>, in the same way as
                ' the exponent marks.
                If isRootOpen(openParenCnt) Then isRootOpen(openParenCnt) = False Else isRootOpen(openParenCnt) = True
            ElseIf nextChar.isOpenParen Then
                openParenCnt += 1
            ElseIf nextChar.isCloseParen Then
                openParenCnt -= 1

            ElseIf nextChar.str <> "/" Then
                rootHasBaseOtherThan2(openParenCnt) = True
            End If
            If nextChar.isRoot Then
                If isRootOpen(openParenCnt) Then
                    changeToRootTag = changeToRootTag + "<R>"
                Else
                    changeToRootTag = changeToRootTag + "<r>"
                End If


            ElseIf nextChar.str = ";" Then    'this marks the end also
                ' A ";" becomes <I> when the output so far ends with ">", and <i> otherwise.
                If Right(changeToRootTag, 1) = ">" Then changeToRootTag = changeToRootTag + "<I>" Else changeToRootTag = changeToRootTag + "<i>" 'beginning or end
            Else
                changeToRootTag = changeToRootTag + ps
            End If

        Next
    End Function
    Private Function removeParenRoot(ByVal inStr As String) As String
        Dim nextChar As New MathChar
        Dim isRootOpen(10) As Boolean
        Dim rootHasBaseOtherThan2(10) As Boolean ' so we know if base is varible whether to add <I>=;1&2+$ if base is 2
        removeParenRoot = ""
        Dim openParenCnt As Integer
        Dim ps As Char
        For Each ps In inStr
            nextChar = New MathChar(ps)

            If nextChar.isRoot Then
                If isRootOpen(openParenCnt) Then isRootOpen(openParenCnt) = False Else isRootOpen(openParenCnt) = True
            ElseIf nextChar.isOpenParen Then
                openParenCnt += 1
            ElseIf nextChar.isCloseParen Then
                openParenCnt -= 1

            ElseIf nextChar.str <> "/" Then
                rootHasBaseOtherThan2(openParenCnt) = True
            End If
            If nextChar.isRoot Then
                If isRootOpen(openParenCnt) Then
                    removeParenRoot = removeParenRoot + "<R>"
                Else
                    removeParenRoot = removeParenRoot + "<r>"
                End If


            ElseIf nextChar.str = ";" Then    'this marks the end also
                If Right(removeParenRoot, 1) = ">" Then removeParenRoot = removeParenRoot + "<I>" Else removeParenRoot = removeParenRoot + "<i>" 'beginning or end
            Else
                removeParenRoot = removeParenRoot + ps
            End If

        Next
    End Function
    Public Sub removeFrontOper()
        For Each ps As probStep In localStep
            ps.removeFrontOper()
        Next
    End Sub

    Public Sub replaceFrontPlus()
        For Each ps As probStep In localStep
            ps.replaceFrontPlus()
        Next
    End Sub
    Public Sub addQuestion(ByVal question As String, ByVal ans1 As String, ByVal ans2 As String, ByVal ans3 As String, _
            ByVal ans4 As String, ByVal correct As Integer)
        Dim lastStep As probStep
        lastStep = localStep(localStep.Count - 1)

    End Sub
    ''' <summary>
    ''' add a step given by nextStep onto the end of localStep
    ''' </summary>
    ''' <param name="nextStep">the next step to be added</param>
    ''' <param name="explanation">the current step explanation</param>
    ''' <param name="detailLevel">the current detail level at which the step is given</param>
    ''' <param name="preStep">the steps printed before</param>
    ''' <returns>true if sussessful, false otherwise</returns>
    ''' <remarks></remarks>
    Public Function add(ByVal nextStep As String, ByVal explanation As String, Optional ByVal detailLevel As Integer = 1, Optional ByVal preStep As String = "", Optional ByVal tutorial As String = "", Optional ByVal squeezetheoremStep As Boolean = False, Optional ByVal fromMerge As Boolean = False, Optional ByVal noFormat As Boolean = False) As Boolean
        ' Adds a step at the end. It returns False without adding when the cleaned text equals the
        ' current last step. Explanations stored by presetExplanations are attached to the new
        ' step.
        Dim lastStep As probStep
        Dim expl As String = cleanExpl(explanation)
        Dim newStep As probStep
        Dim endStep As New System.Text.StringBuilder
        ' startPoly and endPoly wrap every added step. The pre-step text is wrapped the same way.
        endStep.Append(startPoly).Append(nextStep).Append(endPoly)
        ' noFormat skips cleanStep. dontFormat is stored with the step so that stepTextFormat
        ' skips cleanIt for it later as well.
        If noFormat Then newStep = New probStep(endStep.ToString(), expl, detailLevel) Else _
            newStep = New probStep(cleanStep(endStep.ToString()), expl, detailLevel)
        newStep.squeezeTh = squeezetheoremStep
        newStep.dontFormat = noFormat
        If localStep.Count = 0 Then 'first step cant be duplicate of itself in detailed

            If preStep <> "" Then
                Dim ts As New System.Text.StringBuilder
                ts.Append(startPoly).Append(preStep).Append(endPoly)
                ' A count of -1 removes every "<c><C>", not just the first. The binary compare
                ' makes the match case sensitive.
                newStep.prestepText = cleanStep(Replace(ts.ToString(), "<c><C>", "", 1, -1, CompareMethod.Binary)) 'remove so the very first line does not pause and it moves the cursor to the next step
            End If
            localStep.Add(newStep)
            add = True

        Else
            lastStep = localStep(stepCount - 1)
            ' The comparison is made after cleanStep, so "x^1^" added right after "x" counts as a
            ' duplicate and is dropped.
            If lastStep.stepText <> newStep.stepText Then
                If preStep <> "" Then newStep._localPreStep = cleanStep(Replace(startPoly + preStep + endPoly, "<c><C>", "", 1, -1, CompareMethod.Binary)) 'remove so the very first line does not pause and it moves the cursor to the next step
                localStep.Add(newStep)
                cLastInside = nextStep
                add = True
            Else
                add = False
            End If
        End If


        If add = True Then
            'redo the expl for all other detail number, leave the explainaton of current detail number alone, it will be set if is exist
            If localExplStep = localStep.Count - 1 Then
                For i As Integer = 1 To 3
                    ' The level the step was added with is skipped, because that explanation came
                    ' in with the step. Empty text, Nothing and the literal text "Nothing" are not
                    ' applied. Applied slots are cleared.
                    If detailLevel <> i And localExpl(i) <> "" And Not localExpl(i) Is Nothing And localExpl(i) <> "Nothing" Then
                        Dim ps As probStep = localStep(localStep.Count - 1)
                        ps.setExpl(localExpl(i), i)
                        localExpl(i) = ""
                    End If
                Next
                localExplStep = 0
            End If
        End If
    End Function
    Public Sub add(ByVal nextStep As probStep)

        localStep.Add(nextStep)

    End Sub
    Public Function merge(ByVal newsteps As FactoringStepHolder) As Boolean
        Return merge(CType(newsteps, StepHolder))
    End Function
    ''' <summary>
    ''' does not remove plus from first term step
    ''' </summary>
    ''' <param name="newSteps"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function merge(ByVal newSteps As StepHolder) As Boolean

        'don't use newsteps.stepcount in this function it changes the final value
        If newSteps.stepCount > 0 Or newSteps.indeterminateForm Then
            'problrmcomplete is changed when steps are added, so put this before the merge. otherwise only the individual problemms will save the complete code
            _complete = newSteps._complete
            ' The flags fall into three groups. Some are overwritten: intersections, quadrants,
            ' noGraph, slope, graphExpl, altAnswer, altFormat, leftLim and noRounding. Some are
            ' OR'ed so a True is never lost: finalValidate, redoPT, ignoreIntegralFrontTerm,
            ' indeterminateForm and dividedIt. The rest are copied only when non-empty. The block
            ' also runs with no steps when newSteps is in an indeterminate form.
            _showIntersections = newSteps._showIntersections
            _showQuadrants = newSteps._showQuadrants
            _noGraph = newSteps._noGraph
            _showSlope = newSteps._showSlope
            _finalValidate = newSteps._finalValidate Or _finalValidate
            ' This stores the other holder's text directly. graphExpl is set again through its
            ' cleaning property at the end of merge.
            _graphExpl = newSteps._graphExpl
            ' altAnswer now refers to the same ArrayList as newSteps, not a copy of it.
            altAnswer = newSteps.altAnswers
            altFormat = newSteps.altFormat
            _leftLim = newSteps._leftLim
            _redoPTprob = newSteps._redoPTprob Or _redoPTprob
            _ignoreIntegralFrontTerm = newSteps._ignoreIntegralFrontTerm Or _ignoreIntegralFrontTerm
            noRounding = newSteps.noRounding
            If newSteps.saveFactor <> "" Then saveFactor = newSteps.saveFactor
            ' areaData entries are appended to the existing list, not replaced.
            If newSteps.areaData.Count > 0 Then
                For Each ad As AreaCurveData In newSteps.areaData
                    areaData.Add(ad)
                Next
            End If
            ' Both sides read divideByZero and undefined as well. Those text checks are therefore
            ' stored into _indeterminateForm here and stay True after the last step changes.
            indeterminateForm = newSteps.indeterminateForm Or indeterminateForm
            'when dividing fractions inside a prob and a zero denonminator is found
            dividedIt = dividedIt Or newSteps.dividedIt
            'intergraph needs to know if certain steps were removed bt this did not work
            'we save the step removed here and whenan ending xtra step is hit in TF the steps are backed up
            If newSteps._saveCrossout <> "" Then saveCrossoutStep = newSteps.saveCrossoutStep
            If newSteps._reduceRemoved <> "" Then reduceStepRemoved = newSteps.reduceStepRemoved
            ' strIndex is the step count before merging.
            Dim strIndex As Integer = stepCount
            merge = False

            If newSteps.stepCount <> 0 Then
                For i As Integer = 0 To newSteps.stepCount - 1
                    Dim j As Integer
                    ' Explanations for the levels other than the step's own are preset first, so
                    ' that add attaches them to the step it creates.
                    For j = 1 To 3
                        If newSteps.detailLevel(i) <> j Then
                            presetExplanations(j, newSteps.explText(i, j))
                        End If
                    Next
                    ' The raw step text is passed so that add cleans it once. merge becomes True
                    ' if at least one step was added. A step equal to the one before it is skipped
                    ' by add.
                    Dim added As Boolean = add(newSteps.stepTextUnformat(i), newSteps.explText(i, newSteps.detailLevel(i)), _
                  newSteps.detailLevel(i), newSteps.preStepText(i), newSteps.tutorial(i, newSteps.detailLevel(i)), newSteps(i).squeezeThereomStep, True, newSteps(i).dontFormat)
                    merge = merge Or added
                    'First check for test step becaus add sets textOnly
                    If newSteps.textOnly(i) Then setLastAsTextOnly()
                    If newSteps.testStep(i) Then
                        setLastAsTestStepOnly()
                    End If
                    If newSteps.altSteps(i).Count > 0 Then

                        Dim als As ArrayList = newSteps.altSteps(i)
                        For ii As Integer = 0 To als.Count - 1
                            Call addAltStepToLast(CStr(als(ii)))
                            'add the stepName. for fill in this is used to get the static text between the blanks
                            addStepNameandIdToLast(newSteps.stepName(i), newSteps.stepTypeId(i), newSteps.stepTypeGroup(i))
                        Next

                    End If
                    If newSteps.fillInBlank(i) Then setLastAutoEnterStep()
                    ' All three tutorial levels are copied to the step just added.
                    If added Then
                        For j = 1 To 3
                            tutorial(stepCount - 1, j) = newSteps.tutorial(i, j)
                        Next

                    End If


                Next
            End If
        End If
        'changed so steo of validteting exam will not replace prob steps
        If newSteps._graphInput <> "" Then graphInput = newSteps._graphInput
        ' This runs even when nothing was merged. The property setter cleans the text.
        graphExpl = newSteps.graphExpl

    End Function
    Public Sub New(Optional ByVal pn As ProductName = Nothing)
        probInfo = pn
    End Sub
    Public Function merge(ByVal newSteps As StepHolder, ByVal noFrontPlus As Boolean) As Boolean  'does not remove plus from first term step

        If newSteps.stepCount > 0 Then

            'problrmcomplete is changed when steps are added, so put this before the merge. otherwise only the individual problemms will save the complete code
            _complete = newSteps._complete
            _showIntersections = newSteps._showIntersections
            _showQuadrants = newSteps._showQuadrants
            _noGraph = newSteps._noGraph
            _showSlope = newSteps._showSlope
            _finalValidate = newSteps._finalValidate Or _finalValidate
            _graphExpl = newSteps._graphExpl
            altAnswer = newSteps.altAnswers
            altFormat = newSteps.altFormat
            _leftLim = newSteps._leftLim
            _redoPTprob = newSteps._redoPTprob Or _redoPTprob
            _ignoreIntegralFrontTerm = newSteps._ignoreIntegralFrontTerm Or _ignoreIntegralFrontTerm
            'reason molt. by fraction was not rounding question
            noRounding = newSteps.noRounding
            If newSteps.saveFactor <> "" Then saveFactor = newSteps.saveFactor
            indeterminateForm = newSteps.indeterminateForm Or indeterminateForm
            'when dividing fractions inside a prob and a zero denonminator is found
            dividedIt = dividedIt Or newSteps.dividedIt
            'intergraph needs to know if certain steps were removed bt this did not work
            'we save the step removed here and whenan ending xtra step is hit in TF the steps are backed up
            If newSteps.saveCrossoutStep <> "" Then saveCrossoutStep = newSteps.saveCrossoutStep
            If newSteps.reduceStepRemoved <> "" Then reduceStepRemoved = newSteps.reduceStepRemoved
            ' graphInput is taken from newSteps only when newSteps has graph input of its own.
            If newSteps._graphInput <> "" Then graphInput = newSteps._graphInput


            For i As Integer = 0 To newSteps.stepCount - 1
                ' The front plus is removed on newSteps itself through the stepTextUnformat
                ' setter, so the caller's holder is changed too. merge(newSteps) then copies the
                ' flags above a second time.
                newSteps.stepTextUnformat(i) = (New MathString(newSteps.stepTextUnformat(i))).replaceFrontPlus
            Next
            Return merge(newSteps)

        Else : Return False
        End If

    End Function
    Public Property noGraphOverride() As Boolean
        Get
            Return _noGraph
        End Get
        Set(ByVal Value As Boolean)
            _noGraph = Value
        End Set
    End Property
    ''' <summary>
    ''' add the steps in inSteps but multiply by the curExpr first
    ''' </summary>
    ''' <param name="inSteps"></param>
    ''' <param name="curExpr"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function merge(ByVal inSteps As StepHolder, ByVal curExpr As ComplexExprStr) As Boolean
        ' Returns False when inSteps.last is empty. That covers an empty holder and a holder whose
        ' only step is a test step.
        If inSteps.last <> "" Then 'a term was factoredout earlier
            Dim newSHldr As New StepHolder(Nothing)
            'HERE COPY everything from finals into next holder
            problemComplete = inSteps.problemComplete  'add steps needs this
            showIntersections = inSteps.showIntersections
            showQuadrants = inSteps.showQuadrants
            noGraphOverride = inSteps.noGraphOverride
            showSlope = inSteps.showSlope
            finalValidate = inSteps.finalValidate Or finalValidate
            graphExpl = inSteps.graphExpl
            altAnswer = inSteps.altAnswers
            altFormat = inSteps.altFormat
            dividedIt = dividedIt Or inSteps.dividedIt
            redoPTProb = inSteps.redoPTProb Or redoPTProb
            indeterminateForm = inSteps.indeterminateForm Or indeterminateForm
            ignoreIntegralFrontTerm = inSteps.ignoreIntegralFrontTerm Or ignoreIntegralFrontTerm
            noRounding = inSteps.noRounding
            If inSteps.saveCrossoutStep <> "" Then saveCrossoutStep = inSteps.saveCrossoutStep
            If inSteps.reduceStepRemoved <> "" Then reduceStepRemoved = inSteps.reduceStepRemoved
            If inSteps._graphInput <> "" Then graphInput = inSteps._graphInput
            Dim sstr As String

            Dim ps As New ExprStr
            Dim cexpr As ComplexExprStr
            For Each procs As probStep In inSteps.results
                ps = New ExprStr(procs.stepText)

                sstr = curExpr.numerator.getRemainingFactors(0)
                If sstr <> "" Then
                    ' The new numerator is built from curExpr's remaining factors. A step
                    ' numerator of "-1" only adds a minus, a numerator of 1 adds nothing, and any
                    ' other numerator is written in front.
                    If ps.numerator.str = "-1" Then   'this needed when taking a compExpr without a fromn term of 1 and when puttin -1 at same time
                        sstr = "-" + sstr
                    ElseIf ps.numerator.isOne Then
                        sstr = sstr 'just put in the terms, like if (-3z1^2-3z1), then just put that value in
                    Else
                        sstr = ps.numerator.str + sstr
                    End If
                Else
                    'if there is no more factors then than thats the front term
                    sstr = ps.numerator.str & sstr
                End If
                'find out if the denom matches else multiply them together
                If ps.isFraction Or curExpr.isFraction Then sstr = sstr & "/" & CType(ps.denominator, AlgStr).ToString & curExpr.denominator.getRemainingFactors(0)
                cexpr = New ComplexExprStr(sstr)
                Dim coupCexpr As ComplexExprStr = New ComplexExprStr(cexpr.cleanExpr())

                Dim strOper As String
                ' A negative curExpr multiplied in gives the operator "*-". Otherwise curExpr's
                ' own operator leads the step.
                If curExpr.oper = "*" And curExpr.isNegative Then
                    strOper = "*-"
                Else : strOper = curExpr.oper
                End If
                If CType(coupCexpr, ComplexExprStr).isFraction Then


                    sstr = strOper + coupCexpr.numerator.removeFrontOper + "/" + coupCexpr.denominator.str
                Else
                    sstr = strOper + coupCexpr.numerator.removeFrontOper
                End If


                ' The step's explanations for levels 1 to 3 are preset so the new step keeps them.
                For j As Integer = 1 To 3
                    newSHldr.presetExplanations(j, procs.getExpl(j))
                Next
                'save this explanation and reput into sub steps for each sub step

                newSHldr.problemComplete = inSteps.problemComplete
                ' Steps go through add on a new holder, so a step equal to the one before it is
                ' dropped before the merge below.
                newSHldr.add(sstr, procs.getExpl(procs.detail), procs.detail, , , procs.squeezeThereomStep)
            Next

            Dim n As New ExprStr(inSteps.last)
            Return merge(newSHldr)
        Else
            Return False
        End If


    End Function

    Public Sub setLastAsTestStepOnly()
        If localStep.Count > 0 Then
            Dim ps As probStep
            ps = localStep(localStep.Count - 1)
            ps.testStep = True

        End If
    End Sub
    Public Sub removePlus()
        For Each ps As probStep In localStep
            ps.stepText = stepRemovePlus(ps.stepText)
        Next

    End Sub
    Private Function stepRemovePlus(ByVal stepStr As String) As String
        stepRemovePlus = ""
        If stepStr <> "" Then
            ' Empty text returns "". A "+" is removed after opening tags, brackets, parentheses,
            ' "_" and "=", and at the front of the step.
            stepRemovePlus = stepStr.Replace("<E>+", "<E>")
            stepRemovePlus = stepRemovePlus.Replace("<R>+", "<R>")
            stepRemovePlus = (New MathString(stepRemovePlus)).replaceFrontPlus() ''do anytime exclusive to intergraph only

            stepRemovePlus = stepRemovePlus.Replace("[+", "[")
            stepRemovePlus = stepRemovePlus.Replace("(+", "(").Replace("_+", "_").Replace("=+", "=")

        End If
    End Function
End Class
