Imports algebra2Solved06

''' <summary>
''' The chapter "Simplifying Polynomials" (evaluate, like terms, adding and multiplying,
''' dividing, LCD, long and synthetic division, degree, radicals and exponents) through Problem,
''' as the page's Answer button runs a topic.
''' </summary>
<Collection("SolveTests")>
Public Class SimplifyTests

    <Theory>
    <InlineData("202", "2x<E>2<e>y<N>x=-1<n><N>y=3<n>", "6")>
    <InlineData("203", "x<E>2<e>+3x-2x<E>2<e>+5", "-x<E>2<e>+3x+5")>
    <InlineData("209", "(x<E>2<e>+3x)-(2x<E>2<e>-x+4)", "-x<E>2<e>+4x-4")>
    <InlineData("210", "(x+2)(x-3)", "x<E>2<e>-x-6")>
    <InlineData("212", "<F>3/(x<E>2<e>-4)<f>,<F>5/(x+2)<f>", "(x-2)(x+2)")>
    <InlineData("23", "<F>(-2-x-x<E>2<e>)/(x-4)<f>", "-x-5-<F>22/x-4<f>")>
    <InlineData("24", "<F>(x<E>3<e>-8)/(x-2)<f>", "x<E>2<e>+2x+4")>
    <InlineData("240", "4x<E>5<e>-x+2x<E>3<e>y<E>3<e>", "6")>
    <InlineData("250", "<R>18<r>", "3(2)<E><F>1/2<f><e>")>
    <InlineData("251", "x<E>3<e>*x<E>4<e>", "x<E>7<e>")>
    Public Sub EachTopicGivesItsAnswer(ByVal id As String, ByVal typed As String, ByVal answer As String)
        Dim prob As Problem = SolveTests.Solve(id, typed)
        Assert.True(prob.success)
        Assert.Equal(answer, prob.results.answer)
    End Sub

    ''' <summary>
    ''' Dividing by a binomial leaves a quotient and remainder; the whole problem of several terms
    ''' is simplified for "Write in radical form"; a radical that comes out completely is not
    ''' written as a power; the root of 0 makes its term 0. Several radicals are simplified
    ''' together and then each is written as a power; a one-term divisor divides each term; a
    ''' lone bracket is removed and a power of a product keeps its variable; the factors of an LCD
    ''' come in the order of the denominators. A fourth power is expanded by the binomial theorem,
    ''' whose coefficients come from factorials. Equal multiples of squared sec and tan (or csc and
    ''' cot) of opposite signs leave their common coefficient.
    ''' </summary>
    <Theory>
    <InlineData("211", "<F>(2-2x<E>2<e>-x)/(x-5)<f>", "-2x-11-<F>53/x-5<f>")>
    <InlineData("251", "2c*-c", "-2c<E>2<e>")>
    <InlineData("251", "2x<E>3<e>*x<E>3<e>+<F>x<E>3<e>/(-3x<E>3<e>)<f>", "2x<E>6<e>-<F>1/3<f>")>
    <InlineData("250", "<R>4<r>", "2")>
    <InlineData("250", "-2<R>0<r>", "0")>
    <InlineData("205", "-4<R>294b<E>4<e>a<E>2<e><r>-2<R>0a<E>2<e>b<E>3<e><r>", "-28ab<E>2<e><R>6<r>")>
    <InlineData("250", "<R>18<r>+<R>8<r>", "5(2)<E><F>1/2<f><e>")>
    <InlineData("211", "<F>(6x<E>3<e>+2x)/2<f>", "3x<E>3<e>+x")>
    <InlineData("251", "(2x<E>2<e>)<E>3<e>", "8x<E>6<e>")>
    <InlineData("251", "(2x)<E><F>1/2<f><e>", "x<E><F>1/2<f><e><R>2<r>")>
    <InlineData("212", "<F>11/(y-12)<f>,<F>y/(y+9)<f>,<F>13/(y-14)<f>", "(y-12)(y+9)(y-14)")>
    <InlineData("2", "(x+1)<E>4<e>", "x<E>4<e>+4x<E>3<e>+6x<E>2<e>+4x+1")>
    <InlineData("2", "3sec<E>2<e>(x)-3tan<E>2<e>(x)", "3")>
    <InlineData("2", "3csc<E>2<e>(x)-3cot<E>2<e>(x)", "3")>
    Public Sub MendedFaults(ByVal id As String, ByVal typed As String, ByVal answer As String)
        Dim prob As Problem = SolveTests.Solve(id, typed)
        Assert.True(prob.success)
        Assert.Equal(answer, prob.results.answer)
    End Sub

    ''' <summary>
    ''' Like terms whose second coefficient is positive are added, as the sum shows, even when the
    ''' first is negative.
    ''' </summary>
    ''' <summary>
    ''' Radicands keep their signs when roots are multiplied (ComplexRootPolyOper.multiplyInsideRoots):
    ''' one or three negatives under square roots leave a factor of i, and a cube root of a negative
    ''' stays negative.
    ''' </summary>
    <Theory>
    <InlineData("<R>-2<r>*<R>3<r>", "i<R>6<r>")>
    <InlineData("<R>-2<r>*<R>-3<r>*<R>-5<r>", "-i<R>30<r>")>
    <InlineData("<R><I>3<i>-2<r>*<R><I>3<i>4<r>", "-2")>
    <InlineData("<R><I>3<i>-2<r>*<R><I>3<i>-4<r>", "2")>
    Public Sub ProductsOfRootsOfNegatives(ByVal typed As String, ByVal answer As String)
        Assert.Equal(answer, SolveTests.Solve("205", typed).results.answer)
    End Sub

    ''' <summary>
    ''' A constant base of several terms under a decimal power is raised by its value
    ''' (ComplexFactorOper.expandFactor); a negative value, with no real power, is left.
    ''' </summary>
    <Theory>
    <InlineData("+(+1+2)^+1.5^", "+(5.19615242270663)")>
    <InlineData("+(+1-3)^+0.5^", "")>
    Public Sub ConstantSumsToADecimalPower(ByVal text As String, ByVal result As String)
        Assert.Equal(result, New ComplexFactorOper(text, New ProblemInfo, False).expandExp(False).last)
    End Sub

    <Fact>
    Public Sub LikeTermsWithAPositiveSecondTermAreAdded()
        Dim prob As Problem = SolveTests.Solve("203", "-3x+5x")
        Assert.Equal("2x", prob.results.answer)
        Assert.Contains("are like terms, add ", prob.results.explText(1))
    End Sub

    ''' <summary>
    ''' The simplification under every chapter: a numerator factored to a negative gets no lone
    ''' "+" in front, a result of several terms is not read as one expression, a number brought to
    ''' a plain LCD keeps its sign, and the rational roots test reads a leading coefficient of 1.
    ''' A common factor taken out inside a squared bracket is not multiplied back at once, so the
    ''' steps don't go back and forth.
    ''' </summary>
    <Theory>
    <InlineData("203", "<F>(2-2x)/2<f>", "-x+1")>
    <InlineData("203", "<F>2(x-6)/5<f>-8", "<F>2(x-26)/5<f>")>
    <InlineData("402", "<O>f,x<o>=-<F>3x/7<f>+<F>(-2x-4)<E>2<e>/9<f>+2(4+3x)<N>x=0<n>", "<O>f,0<o>=<F>88/9<f>")>
    <InlineData("221", "<F>(x-3)/(x<E>2<e>+4x-12)<f>+<F>(x+6)/(x-9)<f>", "<F>x<E>3<e>+11x<E>2<e>-45/(x+6)(x-2)(x-9)<f>")>
    Public Sub SharedSimplification(ByVal id As String, ByVal typed As String, ByVal answer As String)
        Dim prob As Problem = SolveTests.Solve(id, typed)
        Assert.True(prob.success)
        Assert.Equal(answer, prob.results.answer)
        For i As Integer = 2 To prob.results.stepCount
            Assert.NotEqual(prob.results.stepText(i - 2), prob.results.stepText(i))
        Next
    End Sub
End Class
