' Holds the per-topic options and checks of a Problem, and runs the solver under a time limit.
' Topic checks compare the subject's ID or solve method against fixed values. Choice lists such as
' composition orders, rotation axes and rounding places pair with properties that store the
' selected value. solve runs solveTmp on a worker thread and records whether it timed out. The
' shared changeToTag and changeOnce turn plain problem text into tagged text through the shared
' gFprintForSolver, whose settings are reset on every call.
Imports System.Threading
Imports LybraVb


Partial Public Class Problem

    '****** variables to solve the problem and step generation

    Public Property ptProb() As String
        Get
            Return _ptProbName
        End Get
        Set(ByVal value As String)
            _ptProbName = value
        End Set
    End Property

    Property nthTerm() As Integer
        Get
            ' _nth is kept as text, so the value goes through CInt when read and CStr when
            ' written.
            Return CInt(_nth)
        End Get
        Set(ByVal Value As Integer)
            _nth = CStr(Value)
        End Set
    End Property


    Property numberOfAltAnswers() As Integer
        Get
            Return _numberOfAltAnswers
        End Get
        Set(ByVal Value As Integer)
            _numberOfAltAnswers = Value
        End Set
    End Property


    Property isPracticeTestProblem() As Boolean
        Get
            Return _ptProb
        End Get
        Set(ByVal Value As Boolean)
            _ptProb = Value
        End Set
    End Property


    Public Function isVolume() As Boolean
        If subj.ID = "1206" Then Return True Else Return False
    End Function

    Public Function isFunctionComposition() As Boolean
        If subj.ID = "1230" Or subj.ID = "1231" Then Return True Else Return False
    End Function

    Public Function funcCompositeChoices() As ArrayList
        Dim l As New ArrayList
        Dim f1 As FunctionStr
        Dim f2 As FunctionStr
        ' Signs are added to probIn before it is split into equations, and the first two equations
        ' are read as functions, so probIn needs at least two of them.
        Dim es As New EquationSystemStr(addInitialPlusSigns(probIn))

        f1 = New FunctionStr(es.at(0).str)
        f2 = New FunctionStr(es.at(1).str)

        ' Both orders are offered, and each uses the first function's variable: with f(x) and g(x)
        ' the list is "f(g(x))" and then "g(f(x))".
        l.Add(f1.funcName & "(" & f2.funcName & "(" & f1.var & "))")
        l.Add(f2.funcName & "(" & f1.funcName & "(" & f1.var & "))")


        ' For this subject a prime is appended to each choice, so "f(g(x))" becomes "f(g(x))'".
        If subj.ID = "1231" Then
            l(0) &= "'"
            l(1) &= "'"
        End If

        Return l
    End Function


    Property functionComposite() As String
        Get
            Return _funcComp
        End Get
        Set(ByVal value As String)
            _funcComp = value
        End Set
    End Property

    Function rotateAxisChoices() As ArrayList
        Dim al As New ArrayList
        ' The two choices are the equations of the two coordinate axes.
        al.Add("x=0")
        al.Add("y=0")

        Return al
    End Function

    Property rotateAxis() As String
        Get
            Return _rotateAxis
        End Get
        Set(ByVal value As String)
            _rotateAxis = value
        End Set
    End Property

    Function isRounding() As Boolean
        If _subj.ID = "2401" Then Return True Else Return False
    End Function

    Public Function roundChoices() As ArrayList
        Dim al As New ArrayList
        ' Places run from the largest to the smallest, and the list order is the order the choices
        ' are shown in.
        al.Add("Thousand")
        al.Add("Hundred")
        al.Add("Ten")
        al.Add("Whole Number")
        al.Add("Tenth")
        al.Add("Hundreth")
        al.Add("Thousandth")

        Return al
    End Function

    Public Property roundDigit() As String
        Get
            Return _roundDig
        End Get
        Set(ByVal Value As String)
            _roundDig = Value
        End Set
    End Property

    Public Function isAllTrig() As Boolean
        If subj.ID = "1950" Or subj.ID = "33" Then Return True Else Return False
    End Function


    Public Function isRewriteFunction() As Boolean
        If subj.ID = "130" Then Return True Else Return False
    End Function

    Public Function isAverageValue() As Boolean
        If subj.ID = "412" Then Return True Else Return False
    End Function

    Public Function isConfidenceLevel() As Boolean

    End Function

    Public Property averageValueRange() As String
        Get
            Return avgValRange
        End Get
        Set(ByVal value As String)
            avgValRange = value
        End Set
    End Property

    ReadOnly Property holdStepInPlace() As Boolean
        Get
            ' True for synthetic or polynomial division solve methods and for four fixed subject
            ' IDs, whatever the method is.
            If subj.solveMethod = "syn_div" Or subj.solveMethod = "poly_div" Or subj.ID = 3200 Or subj.ID = 3201 Or _
                subj.ID = 3202 Or subj.ID = 3203 Then
                Return True
            Else : Return False
            End If
        End Get
    End Property


    Public Property productInfo() As basEffects.ProductName
        Get
            Return prodInfo
        End Get
        Set(ByVal value As basEffects.ProductName)
            prodInfo = value
        End Set
    End Property


    Function solveTemplate(ByVal topic As String, ByVal template As String) As StepHolder
        Dim sh As New StepHolder(Nothing)

        ' Only "rateDistanceRate" is dispatched, and any other topic returns the empty holder made
        ' above.
        Select Case topic
            Case "rateDistanceRate" : sh.merge(distRateTime(template))
        End Select


        Return sh
    End Function

    Function distRateTime(ByVal template As String) As StepHolder
        Dim sh As New StepHolder(Nothing)


        Return sh
    End Function


    ''' <summary>
    ''' Runs solveTmp on a worker thread and waits at most 1000000 ms in DEV_MODE, 7000 ms when
    ''' IS_SYVILIN is set, and 100000 ms otherwise.
    ''' </summary>
    Public Sub solve()
        Dim t As New Thread(AddressOf solveTmp)
        t.Start()
        Dim done As Boolean
        Try
        If DEV_MODE Then
            done = t.Join(1000000)
        Else
            If IS_SYVILIN Then
                done = t.Join(7000)
            Else
                done = t.Join(100000)
            End If
        End If
        Catch ex As ThreadAbortException
            ' Cancel on the page aborts the thread waiting here; the worker stops with it.
            t.Abort()
        End Try

        ' After a timeout the worker is aborted and then joined, so solve returns only once the
        ' worker has ended.
        If Not done Then
            timeOut = True
            t.Abort()
            t.Join()
        Else
            timeOut = False
        End If
    End Sub

    'used when solving problems but not making steps.  
    'Like in polyDiv
    Shared Function changeToTag(ByVal ins As String, Optional ByVal wi As WordInfo = Nothing) As String
        Dim s As String = ""
        ' Empty input returns at once, before any breakdown.
        If ins = "" Then Return ""
        ' Each word from the breakdown is converted on its own and followed by a space, and the
        ' trailing space is trimmed at the end.
        For Each w As WordInfo In New ProblemBreakdown(ins, False).breakdownWords()
            s &= changeOnce(w) & " "
        Next
        ' Every capital T in the joined result is wrapped in <Z> and <z> markers, including any T
        ' that came from the word conversion.
        s = s.Replace("T", "<Z>T<z>")
        Return s.TrimEnd(" "c)
    End Function

    ''' <summary>
    ''' The font is created once and shared by every changeOnce call instead of being made on each
    ''' call.
    ''' </summary>
    Private Shared ReadOnly changeOnceFont As New Font("Microsoft Sans Serif", 12)

    Shared Function changeOnce(ByVal w As WordInfo) As String
        Dim s As String = ""

        ' Words that are not problem text are appended unchanged.
        If w.isProblem Then
            ' gFprintForSolver is shared, so its allowed keys, phrases and font are set again on
            ' each call so earlier settings do not carry over.
            gFprintForSolver.AllowedBegin = ""
            gFprintForSolver.AllowedKeyString = "1234567890abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ()[]./*+-^~,`|{<>=?:&_%!;"
            gFprintForSolver.AllowedPhrases = ""
            gFprintForSolver.Explanation = ""
            gFprintForSolver.Font = changeOnceFont

            Dim newS As String

            Dim ss As String = w.text

            ' "sqrt" becomes the single character "~" before tagging, and "~" is among the allowed
            ' keys set above.
            ss = ss.Replace("sqrt", "~")

            ' The calls run from the inside out: absolute values, then question marks, F, J, R, E,
            ' M and finally C tags.
            Dim b As String = gFprintForSolver.InsertCTags(gFprintForSolver.InsertMTags(gFprintForSolver.InsertETags(gFprintForSolver.InsertRTags( _
                        gFprintForSolver.InsertJTags(gFprintForSolver.InsertFTags(gFprintForSolver.InsertQMarks(gFprintForSolver.InsertAbs(ss)) _
                        , True, True)), True), True)))
            newS = b
            ' The later passes run only on a non-empty result, and AbsCleanup comes last to match
            ' InsertAbs, which comes first.
            If newS <> "" Then
                newS = gFprintForSolver.InsertOTags(newS, True)
                newS = gFprintForSolver.InsertSTags(newS)
                newS = gFprintForSolver.InsertNTags(newS)
                newS = gFprintForSolver.AbsCleanup(newS)
            End If
            s &= newS
        Else
            s &= w.text
        End If

        Return s
    End Function

End Class
