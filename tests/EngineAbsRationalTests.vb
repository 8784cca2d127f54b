Imports algebra2Solved06

''' <summary>
''' The chapters "Absolute Value and Radical Expressions" and "Rational Expressions and Equations"
''' through Problem, as the page's Answer button runs a topic, and the string rules they rest on.
''' </summary>
<Collection("SolveTests")>
Public Class EngineAbsRationalTests

    ''' <summary>
    ''' The final answer of each topic of the two chapters (text as the page passes it).
    ''' </summary>
    <Theory>
    <InlineData("204", "2+|2-3|", "3")>
    <InlineData("204", "|4-2|", "2")>
    <InlineData("204", "-|-12-4|+3", "-13")>
    <InlineData("107", "|2x+4|+x=6", "x=<F>2/3<f>,-10")>
    <InlineData("107", "2=3+|c+3|", "No Solution")>
    <InlineData("107", "2a=4|2a+3|", "No Solution")>
    <InlineData("107", "2=|x+3|+2", "x=-3")>
    <InlineData("107", "|2x-1|=((x+|3|))", "x=4,-<F>2/3<f>")>
    <InlineData("107", "|2x-1|=|x-0.5|", "x=0.5")>
    <InlineData("107", "|x-1|+|x-3|=2", "1<=x<=3")>
    <InlineData("107", "|x|+|x-3|=|x-1|+|x-2|", "x<=0 or x>=3")>
    <InlineData("205", "<R>32<r>", "4<R>2<r>")>
    <InlineData("205", "(1+<R>2<r>)<E>2<e>", "2<R>2<r>+3")>
    <InlineData("205", "<R><I>3<i>-0.008<r>", "-0.2")>
    <InlineData("206", "<F>(1+<R>2<r>)/(1-<R>2<r>)<f>", "-2<R>2<r>-3")>
    <InlineData("110", "<R>x+3<r>=5", "x=22")>
    <InlineData("110", "<R>x<r>=log(100)", "x=4")>
    <InlineData("206", "<F>3/<R>2<r><f>", "<F>3<R>2<r>/2<f>")>
    <InlineData("206", "<F><R>2<r>/(<R>2<r>+1)<f>", "-<R>2<r>+2")>
    <InlineData("206", "<F>1/((1+<R>2<r>)(1+<R>3<r>))<f>", "<F><R>6<r>-<R>2<r>-<R>3<r>+1/2<f>")>
    <InlineData("207", "<F>(4b-6)/(2b)<f>", "<F>2b-3/b<f>")>
    <InlineData("207", "<F>(x+1)<R>x-1<r>/((x+1)(x-1))<f>", "<F><R>x-1<r>/x-1<f>")>
    <InlineData("221", "<F>2/(x-2)<f>+<F>4/(x+1)<f>", "<F>6(x-1)/(x-2)(x+1)<f>")>
    <InlineData("111", "<F>9/(c+7)<f>=-<F>8/4<f>", "c=-<F>23/2<f>")>
    <InlineData("201", "<F>(9y<E>2<e>+9y-18)/(y-7)<f>", "y$7<N>(-<Z>I<z>,7) U (7,<Z>I<z>)<n>")>
    <InlineData("201", "<F>(6z-9)/(z)<f>", "z$0<N>(-<Z>I<z>,0) U (0,<Z>I<z>)<n>")>
    <InlineData("201", "<F>(6x<E>2<e>)/(4x)<f>", "x$0<N>(-<Z>I<z>,0) U (0,<Z>I<z>)<n>")>
    <InlineData("201", "<F>(x+1)/(x<E>2<e>-4)<f>", "x$2,x$-2<N>(-<Z>I<z>,-2) U (-2,2) U (2,<Z>I<z>)<n>")>
    <InlineData("201", "<F>1/<R>x-1<r><f>", "x$1,x>=1<N>(1,<Z>I<z>)<n>")>
    <InlineData("201", "<R>x-2<r>+<R>5-x<r>", "x>=2 and x<=5<N>[2,5]<n>")>
    <InlineData("201", "<R>x<E>2<e>-4<r>+<R>x<E>2<e>-9<r>", "x<=-2 or x>=2,x<=-3 or x>=3")>
    Public Sub EachTopicGivesItsAnswer(ByVal id As String, ByVal typed As String, ByVal answer As String)
        Dim prob As Problem = SolveTests.Solve(id, typed)
        Assert.True(prob.success)
        Assert.Equal(answer, prob.results.answer)
    End Sub

    ''' <summary>
    ''' An absolute value is a bracket: the factors after a number in front of it are kept
    ''' (6|2x+6|/3 reduces to 2|2x+6|, ComplexFactorStr.getRemainingFactors) and its inside is
    ''' simplified.
    ''' </summary>
    <Theory>
    <InlineData("|x-3|", 1)>
    <InlineData("+6|+2x+6|", 1)>
    <InlineData("|(x+1)|+|x|", 2)>
    <InlineData("(x+|x|)", 2)>
    Public Sub AbsoluteValueIsABracket(ByVal txt As String, ByVal depth As Integer)
        Assert.Equal(depth, New AlgStr(txt).parenDepth)
    End Sub

    ''' <summary>
    ''' Where two sets share a bound, their intersection keeps the open end, and a single point
    ''' with an open end is empty (findDomain joins a denominator and a root this way).
    ''' </summary>
    <Theory>
    <InlineData("x$1", "x>=1", "(1,INFINITY)")>
    <InlineData("x>=1", "x>1", "(1,INFINITY)")>
    <InlineData("x<=3", "x<3", "(-INFINITY,3)")>
    <InlineData("x<=2", "x>=2", "x=2")>
    Public Sub IntersectionAtASharedBound(ByVal a As String, ByVal b As String, ByVal setNotation As String)
        Assert.Equal(setNotation, New SolutionSet(a).getIntersection(New SolutionSet(b)).getSetNotation)
    End Sub

    ''' <summary>
    ''' A union with an "or" set merges a piece with a ray only where the point between them is in
    ''' one of the two, and the merged set keeps the piece's closed end.
    ''' </summary>
    <Theory>
    <InlineData("1<=x<3 or x>10", "x>3", "[1,3) U (3,INFINITY) U (10,INFINITY)")>
    <InlineData("x>3", "1<=x<3 or x>10", "(3,INFINITY) U [1,3) U (10,INFINITY)")>
    <InlineData("1<=x<=3 or x>10", "x>3", "[1,INFINITY)")>
    <InlineData("1<=x<3 or x>10", "x>2", "[1,INFINITY)")>
    <InlineData("x>2", "1<=x<3 or x>10", "[1,INFINITY)")>
    Public Sub UnionAtASharedBound(ByVal a As String, ByVal b As String, ByVal setNotation As String)
        Assert.Equal(setNotation, New SolutionSet(a).getUnion(New SolutionSet(b)).getSetNotation)
    End Sub

    ''' <summary>
    ''' "$" (not equal) is the relation findDomain hands to SolutionSet ("x$+2").
    ''' </summary>
    <Fact>
    Public Sub NotEqualIsARelation()
        Dim eq As New EquationStr("x$+2")
        Assert.Equal("$", eq.equal)
        Assert.Equal("x", eq.leftSide.str)
        Assert.Equal("+2", eq.rightSide.str)
    End Sub
End Class
