Imports System.IO
Imports System.Reflection
Imports algebra2Solved06
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6.Support

''' <summary>
''' Solving: Problem.solve runs the solver of the chosen topic (Problem.solveTmp) on the problem as
''' the page passes it (frmPaper.FixInput text), and the Answer button (frmPaper.SolveProblem)
''' shows the answer and the steps on the page.
''' </summary>
<Collection("SolveTests")>
Public Class SolveTests

    Private Shared Function Algebra2() As ProductName
        Return New ProductName(True) With {.isAlgebra2 = True}
    End Function

    ''' <summary>
    ''' The topic as the topic box holds it (getUserScreen makes it without a product) and the
    ''' problem as SolveProblem builds it. The chapters' engine tests solve through it too.
    ''' </summary>
    Friend Shared Function Solve(ByVal id As String, ByVal typed As String) As Problem
        Dim subj As New Subject(id, False, Nothing)
        subj.productInfo = Algebra2()
        Dim prob As New Problem(typed, 2, subj)
        prob.solve()
        Return prob
    End Function

    ''' <summary>
    ''' One problem per chapter whose engine is this program's own (not a stand-in), through the topic's solve
    ''' method: the last step is the answer at every detail level.
    ''' </summary>
    <Theory>
    <InlineData("202", "3x<E>2<e>-2x+1<N>x=2<n>", "9")>
    <InlineData("202", "x+1<N>x=x+1<n>", "No Solution")>
    <InlineData("23", "<F>(x<E>2<e>+5x+6)/(x+2)<f>", "x+3")>
    <InlineData("213", "x<E>2<e>+5x+6", "(x+3)(x+2)")>
    <InlineData("205", "<R>12x<E>3<e><r>", "2x<R>3x<r>")>
    <InlineData("207", "<F>(x<E>2<e>-4)/(x+2)<f>", "x-2")>
    <InlineData("252", "x<E>2<e>+6x", "c=9")>
    <InlineData("1104", "2<E>x<e>=8", "x=3")>
    <InlineData("802", "(1,2),(3,4)", "m=1")>
    <InlineData("6", "-3<2x+1<5", "-2<x<2")>
    <InlineData("1303", "<M>1,2:3,4<m>", "-2")>
    <InlineData("1001", "x<E>2<e>+y<E>2<e>=25", "center (0,0), radius 5")>
    <InlineData("107", "|2x-1|=5", "x=3,-2")>
    <InlineData("100", "x<E>2<e>-5x+6=0", "x=3,2")>
    <InlineData("303", "2x+3>7", "x>2")>
    <InlineData("1500", "(2+3i)(1-i)", "5+i")>
    Public Sub EachChaptersTopicSolvesItsProblem(ByVal id As String, ByVal typed As String, ByVal answer As String)
        Dim prob As Problem = Solve(id, typed)
        Assert.True(prob.success)
        For detail As Integer = 1 To 3
            prob.detail = detail
            Assert.Equal(answer, prob.results.answer)
            ' No step is shown twice.
            For i As Integer = 1 To prob.results.stepCount
                For j As Integer = 0 To i - 1
                    Assert.NotEqual(prob.results.stepText(j), prob.results.stepText(i))
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Inequalities and plus-or-minus: a value out of the domain opens only the bounds that are
    ''' that value, a repeated root keeps the sign, constant sides compare as numbers, and the minus
    ''' branch of a decimal keeps its sign.
    ''' </summary>
    <Theory>
    <InlineData("302", "<F>(x+2)/(x-2)<f><=0", "-2<=x<2")>
    <InlineData("302", "<F>(x-2.5)/(x-2)<f><=0", "2<x<=2.5")>
    <InlineData("302", "<F>(x+1)/(x<E>2<e>-2)<f>>=0", "-<R>2<r><x<=-1 or x><R>2<r>")>
    <InlineData("301", "x<E>3<e>-2<R>2<r>x<E>2<e>+2x>0", "0<x<<R>2<r> or x><R>2<r>")>
    <InlineData("100", "x<E>2<e>-2x+1>0", "x<1 or x>1")>
    <InlineData("303", "<F>1/2<f><<F>3/4<f>", "Always True")>
    <InlineData("102", "(x-0.5)<E>2<e>=4", "x=2.5,-1.5")>
    Public Sub InequalitiesAndPlusMinusKeepTheirBounds(ByVal id As String, ByVal typed As String, ByVal answer As String)
        Dim prob As Problem = Solve(id, typed)
        Assert.True(prob.success)
        Assert.Equal(answer, prob.results.answer)
    End Sub

    ''' <summary>
    ''' A problem its topic can't handle ends in the program's own messages, not an exception:
    ''' a solver that fails leaves success False (LoadingTimer_Tick's error message), and one that
    ''' finds nothing leaves only the problem, step 0 (nextStep's "no additional steps").
    ''' </summary>
    <Fact>
    Public Sub AProblemTheTopicCannotHandleEndsInTheProgramsMessage()
        ' A root index that never closes: reading the input fails.
        Assert.False(Solve("205", "~;3").success)
        Dim prob As Problem = Solve("23", "x+1")
        Assert.True(prob.success)
        Assert.Equal(0, prob.results.stepCount)
    End Sub

    ' ---- the Answer and Step buttons on the page ----

    Private Shared Function Find(ByVal parent As Control, ByVal name As String) As Control
        Return parent.Controls.Find(name, True)(0)
    End Function

    Private Shared Function Field(ByVal o As Object, ByVal name As String) As Object
        Return GetType(frmPaper).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(o)
    End Function

    Private Shared Sub Click(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Starts the program as StartTests does, opens a problem page and runs body on it. Message
    ''' boxes are read and closed, questions answered OK; whileCalculating runs while the
    ''' Calculating dialog is up.
    ''' </summary>
    Friend Shared Sub OnPage(ByVal body As Action(Of frmMainSolved, frmPaper, List(Of String)), Optional ByVal whileCalculating As Action(Of frmDialog) = Nothing)
        Dim main As frmMainSolved = CType(StartTests.CreateMainForm(), frmMainSolved)
        Dim messages As New List(Of String)
        Dim answer As New Timer With {.Interval = 100}
        AddHandler answer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms
                    If TypeOf f Is frmSelect Then
                        Find(f, "TextBox1").Text = "Algebra"
                        Click(Find(f, "ProblemButton"))
                        Exit For
                    ElseIf TypeOf f Is frmDialog AndAlso f.Visible Then
                        If Find(f, "DropDownList").Visible Then
                            Click(Find(f, "Button1")) ' a question (FDropDownBox): OK takes the choice it offers
                        ElseIf Find(f, "DisplayString").Visible Then
                            messages.Add(Find(f, "DisplayString").Text)
                            f.Close()
                        ElseIf whileCalculating IsNot Nothing Then
                            whileCalculating(CType(f, frmDialog))
                        End If
                        Exit For
                    End If
                Next
            End Sub
        answer.Start()
        Try
            main.Show()
            If main.MdiChildren.Length = 0 Then main.Menu.MenuItems(0).MenuItems(0).MenuItems(0).PerformClick() ' File > New > Notebook
            messages.Clear()
            body(main, CType(main.MdiChildren(0), frmPaper), messages)
        Finally
            answer.Stop()
            answer.Dispose()
            main.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Types the problem, picks the topic from the topic box and presses Answer.
    ''' </summary>
    Friend Shared Sub Answer(ByVal main As frmMainSolved, ByVal typed As String, ByVal topic As String)
        Find(main, "TextBox4").Text = typed
        main.PopulateSubjects()
        Dim box As ComboBox = CType(Find(main, "UserChoice1"), ComboBox)
        For i As Integer = 0 To box.Items.Count - 1
            If CType(box.Items(i), Subject).userScreen = topic Then box.SelectedIndex = i
        Next
        Click(Find(main, "AnswerButton"))
    End Sub

    ''' <summary>
    ''' Answer shows the first step after the problem and Step the rest one by one up to the check
    ''' mark; with answer-only on, Answer goes straight to the answer.
    ''' </summary>
    <Fact>
    Public Sub AnswerShowsTheFirstStepAndStepTheRestUpToTheAnswer()
        Dim savedDetail As Integer = gStepDetail
        Dim savedOnly As Boolean = gShowAnswerOnly
        Dim savedStepByStep As Boolean = gShowStepByStep
        Try
            OnPage(
                Sub(main, paper, messages)
                    gStepDetail = 1
                    gShowAnswerOnly = False
                    gShowStepByStep = True
                    Answer(main, "(x^2+5x+6)/(x+2)", "Divide using long division")
                    Dim prob As Problem = CType(Field(paper, "NewProb"), Problem)
                    Assert.True(paper.ClickedSolve)
                    Assert.Equal(1, Field(paper, "currentStep"))
                    Assert.True(Find(main, "StepButton").Enabled)
                    Assert.False(Find(main, "AnswerButton").Enabled)
                    Dim presses As Integer = 0
                    Do While Find(main, "StepButton").Enabled And presses < 50
                        paper.nextStep()
                        presses += 1
                    Loop
                    Assert.Equal(prob.results.stepCount - 1, presses)
                    Assert.Equal("x+3", prob.results.answer)
                    Assert.True(CType(Field(paper, "_CheckImage"), Control).Visible)

                    paper.GetType().GetMethod("DoErase", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(paper, {False, False})
                    gShowAnswerOnly = True
                    Answer(main, "x^2+5x+6", "Factor using any method")
                    Assert.Equal(CType(Field(paper, "NewProb"), Problem).results.stepCount, Field(paper, "currentStep"))
                    Assert.False(Find(main, "StepButton").Enabled)
                    Assert.Empty(messages)
                    ' Given back before the program closes: closing saves them for the next start.
                    gStepDetail = savedDetail
                    gShowAnswerOnly = savedOnly
                    gShowStepByStep = savedStepByStep
                End Sub)
        Finally
            gStepDetail = savedDetail
            gShowAnswerOnly = savedOnly
            gShowStepByStep = savedStepByStep
        End Try
    End Sub

    ''' <summary>
    ''' Cancel in the Calculating dialog stops a long solve: the page is given back and the solver
    ''' thread stops too.
    ''' </summary>
    <Fact>
    Public Sub CancelStopsALongSolve()
        OnPage(
            Sub(main, paper, messages)
                Dim started As DateTime = Now
                ' Adding six fractions takes the engine over a minute.
                Answer(main, "1/(x+1)+1/(x+2)+1/(x+3)+1/(x+4)+1/(x+5)+1/(x+6)", "Simplify")
                Assert.True((Now - started).TotalSeconds < 30)
                Assert.False(paper.ClickedSolve)
                Assert.Null(Field(paper, "NewProb"))
                Assert.True(Find(main, "AnswerButton").Enabled)
                Assert.Empty(messages)
                ' No solver left running: the process is idle.
                Dim cpu As TimeSpan = Process.GetCurrentProcess().TotalProcessorTime
                Threading.Thread.Sleep(2000)
                Assert.True((Process.GetCurrentProcess().TotalProcessorTime - cpu).TotalSeconds < 1)
            End Sub,
            Sub(dialog)
                If Find(dialog, "CancelCalc").Visible Then Click(Find(dialog, "CancelCalc"))
            End Sub)
    End Sub

    ''' <summary>
    ''' A word problem is split into words and math pieces (ProblemBreakdown, with markers) by the
    ''' translator's rules; a rule that merges three tags gives one piece.
    ''' </summary>
    <Theory>
    <InlineData("solve x=1,y=2", "solve @x=1@,@y=2@")>
    <InlineData("add 3 12/5", "add @3;12/5@")>
    <InlineData("x = 5", "@x=5@")>
    Public Sub AWordProblemIsSplitIntoItsMathPieces(ByVal typed As String, ByVal pieces As String)
        Dim saved As New ArrayList(gTranslations)
        Try
            gTranslations.Clear()
            gTranslations.Add("reduce;;VAR EQ EX;;x;;EQ")
            Assert.Equal(pieces, New WordProblemTranslator("reduce").breakdown(typed, True, False))
        Finally
            gTranslations.Clear()
            gTranslations.AddRange(saved)
        End Try
    End Sub

End Class

''' <summary>
''' The page tests run alone: the Cancel test measures the process's processor time.
''' </summary>
<CollectionDefinition("SolveTests", DisableParallelization:=True)>
Public Class SolveTestsCollection
End Class
