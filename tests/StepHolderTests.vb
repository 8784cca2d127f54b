Imports algebra2Solved06

''' <summary>
''' The step model as the engines fill it: StepHolder.add and merge, and what StepResults hands to
''' the paper.
''' </summary>
Public Class StepHolderTests

    ''' <summary>
    ''' The two-argument add gives step 0 detail level 1, the lowest level, so it appears at every
    ''' detail the paper can choose.
    ''' </summary>
    <Fact>
    Public Sub TwoArgumentAddIsShownAtTheLowestDetail()
        Dim h As New StepHolder(Nothing)
        h.add("No Roots", "Since the expression has no variables it has no roots.")
        Assert.Equal(1, h.detailLevel(0))
    End Sub

    <Fact>
    Public Sub AStepEqualToTheLastIsDropped()
        Dim h As New StepHolder(Nothing)
        Assert.True(h.add("+x=2", "Solve.", 2))
        ' A step whose text equals the last one is refused even with a new explanation: add
        ' returns False and the count stays at 1.
        Assert.False(h.add("+x=2", "Again.", 2))
        Assert.Equal(1, h.stepCount)
    End Sub

    <Fact>
    Public Sub MergeKeepsTheFlagsOfEachStep()
        Dim inner As New StepHolder(Nothing)
        inner.add("+x=2", "First.", 2, "Given:")
        inner.add("+x=3", "Second.", 1, "Then:", "", True)
        inner.changeDetailLevelLastStep(3, "More detail.")
        inner.add("Check the answer.", "Text only.", 1)
        inner.setLastAsTextOnly()
        inner.add("+x=4", "Hidden.", 1)
        inner.setLastAsTestStepOnly()
        ' The outer holder already has one step, so each inner step at index i lands at index i+1
        ' after the merge.
        Dim outer As New StepHolder(Nothing)
        outer.add("+2x=4", "Start.", 1)
        outer.merge(inner)

        ' One outer step plus four inner steps gives five, and inner "+x=3" at index 1 is checked
        ' at index 2.
        Assert.Equal(5, outer.stepCount)
        Assert.Equal("Then:", outer.preStepText(2))
        Assert.True(outer(2).squeezeThereomStep)
        Assert.Equal(3, outer.detailLevel(2))
        ' The raised step keeps both explanations: level 3 gets the text given with
        ' changeDetailLevelLastStep, while level 1 still reads "Second.".
        Assert.Equal("More detail.", outer.explText(2, 3))
        Assert.Equal("Second.", outer.explText(2, 1))
        Assert.True(outer.textOnly(3))
        Assert.True(outer.testStep(4))
        ' last gives the text-only step, not the test-only "+x=4" that was added after it.
        Assert.Equal("Check the answer.", outer.last)
    End Sub

    <Fact>
    Public Sub MergeGivesEachAddedStepItsTutorial()
        Dim inner As New StepHolder(Nothing)
        inner.add("+x=2", "Same as the last.", 2)
        inner.add("+x=3", "Next.", 2)
        inner.setTutorialLastStep(2, "Solving_Equations.htm")
        Dim outer As New StepHolder(Nothing)
        outer.add("+x=2", "Start.", 2)
        ' Inner "+x=2" matches outer's last step and is dropped, so 1 + 2 - 1 = 2 steps, and inner
        ' "+x=3" keeps its level-2 tutorial at outer index 1.
        outer.merge(inner)
        Assert.Equal(2, outer.stepCount)
        Assert.Equal("Solving_Equations.htm", outer.tutorial(1, 2))
    End Sub

    <Fact>
    Public Sub MergeWithoutGraphInputKeepsTheGraph()
        Dim outer As New StepHolder(Nothing)
        outer.add("+y=2x+1", "Start.", 1)
        outer.graphInput = "y=2x+1"
        Dim inner As New StepHolder(Nothing)
        inner.add("+y=2x+1+0", "Next.", 1)
        ' The inner holder never sets graphInput, so the outer value stays after the merge.
        outer.merge(inner, True)
        Assert.Equal("y=2x+1", outer.graphInput)
    End Sub

    <Fact>
    Public Sub FactoringMergeCarriesWhatLeavesTheRadical()
        Dim inner As New FactoringStepHolder()
        inner.add("+36*2", "Find all the perfect root terms within the radical.", 3)
        inner.outTerm = "6"
        inner.insidefactor = "+2"
        Dim outer As New FactoringStepHolder()
        ' Under the radical, 36*2 means 6 moves out and 2 stays inside; the merge carries both
        ' values along with the step.
        outer.merge(inner)
        Assert.Equal("6", outer.outTerm)
        Assert.Equal("+2", outer.insidefactor)
        Assert.Equal("+36*2", outer.last)
    End Sub

    <Fact>
    Public Sub ResultsShowTheStepsOfTheChosenDetail()
        Dim h As New StepHolder(Nothing)
        h.add("x+1=3", "Start.", 1)
        h.add("A", "", 1) : h.setLastAsTextOnly()
        h.add("B", "", 1) : h.setLastAsTextOnly()
        h.add("x=3-1", "Subtract 1 from each side.", 2)
        h.add("x=2", "Simplify.", 1)
        h.add("y=1", "Aside.", 2)
        h.add("x=2", "Repeated.", 1)
        h.add("x=5", "Check.", 1) : h.setLastAsTestStepOnly()
        h.noGraphOverride = True
        Dim r As New StepResults(False, ProductInfo, h, 1, 0, False)
        ' stepCount counts the steps after the problem (step 0), so 2 means indices 0 to 2; the
        ' level-2 steps, the repeated "x=2" and the test-only "x=5" are not shown.
        Assert.Equal(2, r.stepCount)
        Assert.Equal("x+1=3", r.step(0))
        ' Consecutive text-only steps are joined into one shown step, each wrapped in <N>…<n>.
        Assert.Equal("A<N>B<n>", r.step(1))
        Assert.Equal("x=2", r.step(2))
        Assert.Equal("Simplify.", r.explText(2))
        ' A closing text run has no sub-steps (the deeper step belongs to "x=2").
        h = New StepHolder(Nothing)
        h.add("x+1=3", "Start.", 1)
        h.add("x=3-1", "Subtract 1 from each side.", 2)
        h.add("x=2", "Simplify.", 1)
        h.add("Done", "", 1) : h.setLastAsTextOnly()
        h.noGraphOverride = True
        r = New StepResults(False, ProductInfo, h, 1, 0, False)
        ' At detail 1 the hidden level-2 step "x=3-1" sits before "x=2" at index 1, so only that
        ' step has extra steps; "Done" at index 2 has none.
        Assert.True(r.hasExtraSteps(1))
        Assert.False(r.hasExtraSteps(2))
    End Sub

    ''' <summary>
    ''' A practice-test question gets the number of choices asked for, and a made-up choice keeps
    ''' the answer's exponents.
    ''' </summary>
    <Fact>
    Public Sub PracticeChoicesAreTheNumberAskedAndKeepExponents()
        Dim h As New StepHolder(Nothing)
        h.add("x=2", "Solve.", 1)
        h.noGraphOverride = True
        h.altAnswers = New ArrayList From {"x=3", "x=4", "x=5", "x=6"}
        ' Four alternatives are given but three are asked for, so exactly three come back.
        Assert.Equal(3, New StepResults(False, ProductInfo, h, 1, 3, True).altAnswers.Count)
        h = New StepHolder(Nothing)
        h.add("x<E>2<e>", "Simplify.", 1)
        h.noGraphOverride = True
        ' No alternatives are given here, so the one choice is made up, and it must keep the
        ' answer's exponent markup.
        Assert.Contains("<E>2<e>", CStr(New StepResults(False, ProductInfo, h, 1, 1, True).altAnswers(0)))
    End Sub

    ''' <summary>
    ''' As Problem hands an engine's steps to the paper: on a paper of more detail a step shows the
    ''' explanation staged for that level, or else its own.
    ''' </summary>
    <Fact>
    Public Sub EngineStepsKeepTheirExplanationsAtHigherDetail()
        Dim result As New StepHolder(Nothing)
        result.add("(+2x+3)(+x-4)", "", 1)
        result.merge(New PolyOper("+(+2x+3)(+x-4)", New ProblemInfo).simplify, True)
        Dim r As New StepResults(False, ProductInfo, result, 2, 3, False, True)
        ' (2x+3)(x-4) = 2x²-8x+3x-12 = 2x²-5x-12, written in the page notation.
        Assert.Equal("2x<E>2<e>-5x-12", r.answer)
        Assert.Equal("Simplify the FOIL expression by multiplying and combining all like terms.", r.explText(r.stepCount - 1))
        Assert.StartsWith("Remove the parentheses around the expression", r.explText(r.stepCount))
    End Sub

End Class
