Imports algebra2Solved06

''' <summary>
''' The engines of the Linear Equations, Systems, Inequalities and Functions chapters
''' (LineSegmentOper, PointOper, EquationPointOper, EquationSystemOper, MultiInequalityOper,
''' FunctionOper, MultipleFunctionOper) through Problem, as the page's Answer button runs a topic.
''' </summary>
<Collection("SolveTests")>
Public Class EngineLinesSystemsTests

    <Theory>
    <InlineData("802", "(1,2),(3,4)", "m=1")>
    <InlineData("802", "(2,1),(2,5)", "m=Undefined")>
    <InlineData("801", "(1,2),(3,-4)", "y=-3x+5")>
    <InlineData("103", "(1,2),m=3", "y=3x-1")>
    <InlineData("808", "(1,2),y=3x+1", "y=3x-1")>
    <InlineData("809", "(1,2),x=3", "y=2")>
    <InlineData("808", "(5,6),-y=6", "y=6")>
    <InlineData("109", "5(-2y+2)=2", "No x-intercept, y=<F>4/5<f>")>
    Public Sub LinesThroughPoints(ByVal id As String, ByVal typed As String, ByVal answer As String)
        Dim prob As Problem = SolveTests.Solve(id, typed)
        Assert.True(prob.success)
        Assert.Equal(answer, prob.results.answer)
    End Sub

    ''' <summary>
    ''' Every method ends in the var=value system; a system without a single solution ends in the
    ''' words the callers test (StepHolder.noSolution and alwaysTrue).
    ''' </summary>
    <Theory>
    <InlineData("703", "2x+3y=12,x-y=1", "x=3<N>y=2<n>")>
    <InlineData("1310", "2x+3y=12,x-y=1", "x=3<N>y=2<n>")>
    <InlineData("1310", "x+y+z=6,x-y=1,2x+z=7", "Always True")>
    <InlineData("1310", "x+y=5,x+y=7", "No Solution")>
    <InlineData("700", "x+y=5,x-y=1", "x=3<N>y=2<n>")>
    <InlineData("701", "2x+3y=12,x-y=1", "x=3<N>y=2<n>")>
    <InlineData("701", "x+y=5,x+y=7", "No Solution")>
    <InlineData("704", "x+y=5,2x+2y=10", "Always True")>
    <InlineData("703", "x+y=5,2x+2y=7", "No Solution")>
    <InlineData("703", "-<F>2b/9<f>=2x+6<N>-5(b+2x)+4=-b<n>", "b=<F>153/13<f><N>x=-<F>56/13<f><n>")>
    Public Sub SystemsEndInTheirSolution(ByVal id As String, ByVal typed As String, ByVal answer As String)
        Dim prob As Problem = SolveTests.Solve(id, typed)
        Assert.True(prob.success)
        Assert.Equal(answer, prob.results.answer)
    End Sub

    <Fact>
    Public Sub EliminationCancelsAVariable()
        Dim sh As StepHolder = New EquationSystemOper("+2x+3y=+12,+x-y=+1", New ProblemInfo).solveAddition
        Assert.Contains("-5y=-10", sh.results.Cast(Of probStep).Select(Function(s) s.stepText))
    End Sub

    <Theory>
    <InlineData("-3<2x+1<7", "-2<x<3")>
    <InlineData("1<=-2x+3<5", "-1<x<=1")>
    <InlineData("x>1<Z>X<z>x<5", "1<x<5")>
    <InlineData("2x+1<-1<Z>U<z>x-3>0", "x<-1 or x>3")>
    <InlineData("x<E>2<e>-4>0<Z>U<z>x-1>=0", "x>=1 or x<-2")>
    <InlineData("x<E>2<e>-4>0<Z>U<z>x<E>2<e>-1>0", "x>1 or x<-1")>
    <InlineData("x<E>2<e>-4>0<Z>U<z>3<x<5", "x>2 or x<-2")>
    <InlineData("x<E>2<e>-8x+15>0<Z>U<z>1<=x<=2", "x<3 or x>5")>
    <InlineData("x>=3<Z>U<z>x<E>3<e>-12x<E>2<e>+44x-48>0", "x>2")>
    <InlineData("x>=1<Z>U<z>x>1", "x>=1")>
    <InlineData("x<=5<Z>U<z>x<5", "x<=5")>
    <InlineData("8>=-2x+2>=-4", "-3<=x<=3")>
    <InlineData("2<y<-3", "No Solution")>
    <InlineData("4<=c<=4", "c=4")>
    <InlineData("3<=a-4<=2", "No Solution")>
    <InlineData("-3>=z>=-2", "No Solution")>
    <InlineData("3>=z>-2", "-2<z<=3<N>(-2,3]<n>")>
    Public Sub CompoundInequalities(ByVal typed As String, ByVal answer As String)
        Dim prob As Problem = SolveTests.Solve("6", typed)
        Assert.True(prob.success)
        Assert.Equal(answer, prob.results.answer)
    End Sub

    ''' <summary>
    ''' SolutionSet reads a two-sided inequality through MultiInequalityOper.solve(False): the
    ''' quadratic inequality's interval and the solved form left as it is.
    ''' </summary>
    <Theory>
    <InlineData("x<E>2<e>-5x+6<0", "2<x<3")>
    <InlineData("x<E>2<e>-4>0", "x>2 or x<-2")>
    <InlineData("b<E>2<e>-12b+36>=0", "All Real Numbers")>
    <InlineData("x<E>2<e>-6x+9<=0", "x=3")>
    <InlineData("4b(3b+1)-8+2b+b<b", "<F>-<R>105<r>-3/12<f><b<<F><R>105<r>-3/12<f>")>
    Public Sub QuadraticInequalityGivesTheInterval(ByVal typed As String, ByVal answer As String)
        Assert.Equal(answer, SolveTests.Solve("301", typed).results.answer)
    End Sub

    ''' <summary>
    ''' An inequality whose variable cancels is always true or never true.
    ''' </summary>
    <Theory>
    <InlineData("2y-7<=2y-4", "Always True")>
    <InlineData("2y-7>=2y-4", "No Solution")>
    Public Sub InequalityWithoutItsVariable(ByVal typed As String, ByVal answer As String)
        Assert.Equal(answer, SolveTests.Solve("303", typed).results.answer)
    End Sub

    ''' <summary>
    ''' y>2x+1 on the page, y taken in "Which variable would you like to solve for?": it is
    ''' already solved, so the page ends on it with no steps and its graph, and the problem greyed
    ''' while the question box had the focus is drawn black again.
    ''' </summary>
    <Fact>
    Public Sub AnInequalityAlreadySolvedForTheChosenVariableEndsInItsGraph()
        SolveTests.OnPage(
            Sub(main, paper, messages)
                SolveTests.Answer(main, "y>2x+1", "Solve the inequality")
                Assert.True(paper.ClickedSolve)
                Assert.True(main.Controls.Find("GraphButton2", True)(0).Enabled)
                Assert.Equal(Drawing.Color.Black, paper.newfPrint.ForeColor)
                Assert.Empty(messages)
            End Sub)
    End Sub

    <Fact>
    Public Sub ASolvedIntervalIsLeftAsItIs()
        Assert.Equal(0, New MultiInequalityOper("-2<x<+3", "x", New ProblemInfo).solve(False).stepCount)
        Dim s As New SolutionSet("-4<+2x<+6")
        Assert.Equal("-2<x<3", s.getInequality)
    End Sub

    ''' <summary>
    ''' The complement of a set: a bound left out of the set is in its complement, and an empty
    ''' set's complement is every real number.
    ''' </summary>
    <Theory>
    <InlineData("x<5", "x>=5")>
    <InlineData("x>=-2", "x<-2")>
    <InlineData("x<-2 or x>2", "-2<=x<=2")>
    <InlineData("No Solution", "All Real Numbers")>
    <InlineData("2<y<-3", "All Real Numbers")>
    <InlineData("x<=2 and x>=2", "x<2 or x>2")>
    <InlineData("x<-5 or -1<x<1 or x>5", "-5<=x<=-1 or 1<=x<=5")>
    <InlineData("-5<x<-1 or 1<x<5", "x<=-5 or -1<=x<=1 or x>=5")>
    Public Sub ComplementOfASet(ByVal typed As String, ByVal answer As String)
        Assert.Equal(answer, New SolutionSet(typed).opposite.getInequality)
    End Sub

    <Fact>
    Public Sub TheComplementOfEveryNumberKeepsItsVariable()
        Assert.Equal("x<3", New SolutionSet("x>-Infinity").opposite.getUnion(New SolutionSet("x<3")).getInequality)
    End Sub

    <Fact>
    Public Sub EveryJoinedPieceIsRead()
        Assert.Equal("(-INFINITY,-5) U (-1,1) U (5,INFINITY)", New SolutionSet("x<-5 or -1<x<1 or x>5").getSetNotation)
        Assert.Equal("2<=x<=5", New SolutionSet("x>=1 and x<=5 and x>=2").getInequality)
    End Sub

    ''' <summary>
    ''' A square root is defined where its radicand is not negative, so the domain keeps the ends
    ''' where the radicand is zero.
    ''' </summary>
    <Fact>
    Public Sub TheDomainOfARootKeepsItsEnds()
        Assert.Equal("-2<=x<=2", SolveTests.Solve("201", "<R>-x<E>2<e>+4<r>").results.answer)
    End Sub

    <Theory>
    <InlineData("402", "<O>f,x<o>=2x+3,x=4", "<O>f,4<o>=11")>
    <InlineData("450", "<O>f,x<o>=2x+3,<O>g,x<o>=x<E>2<e>,(f+g)(x)", "(f+g)(x)=x<E>2<e>+2x+3")>
    <InlineData("1202", "<O>f,x<o>=2x+3,<O>g,x<o>=x<E>2<e>,f(g(x))", "f(g(x))=2x<E>2<e>+3")>
    <InlineData("1201", "<O>f,x<o>=2x+3,<O>g,x<o>=x<E>2<e>,f(g(2))", "f(g(2))=11")>
    <InlineData("1202", "<O>f,x<o>=2x+3<N><O>g,x<o>=x<E>2<e><n><N><O>fogmode,fog<o><n>", "<O>fogmode,fog<o>(x)=2x<E>2<e>+3")>
    <InlineData("450", "<O>f,x<o>=2x+1<N><O>g,x<o>=x-2<n><N>fg<n>", "(fg)(x)=2x<E>2<e>-3x-2")>
    <InlineData("420", "<O>f,x<o>=2x+3", "<O>f<E>-1<e>,x<o>=<F>x-3/2<f>")>
    <InlineData("420", "<O>f,x<o>=-<F>x/4<f>-3(x)<E>2<e>", "<O>f<E>-1<e>,x<o>=<F>-1+<R>-192x+1<r>/24<f>,<F>-1-<R>-192x+1<r>/24<f>")>
    Public Sub Functions(ByVal id As String, ByVal typed As String, ByVal answer As String)
        Dim prob As Problem = SolveTests.Solve(id, typed)
        Assert.True(prob.success)
        Assert.Equal(answer, prob.results.answer)
    End Sub
End Class
