Imports algebra2Solved06

''' <summary>
''' The chapter "Simplifying Polynomials" (evaluate, like terms, adding and multiplying,
''' dividing, LCD, long and synthetic division, degree, radicals and exponents) through Problem,
''' as the page's Answer button runs a topic.
''' </summary>
<Collection("SolveTests")>
Public Class SimplifyTests

    Private Shared Function Solve(ByVal id As String, ByVal typed As String) As Problem
        Dim subj As New Subject(id, False, Nothing)
        subj.productInfo = New ProductName(True) With {.isAlgebra2 = True}
        Dim prob As New Problem(typed, 2, subj)
        prob.solve()
        Return prob
    End Function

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
        Dim prob As Problem = Solve(id, typed)
        Assert.True(prob.success)
        Assert.Equal(answer, prob.results.answer)
    End Sub

    ''' <summary>
    ''' Dividing by a binomial leaves a quotient and remainder; the whole problem of several terms
    ''' is simplified for "Write in radical form"; a radical that comes out completely is not
    ''' written as a power; the root of 0 makes its term 0.
    ''' </summary>
    <Theory>
    <InlineData("211", "<F>(2-2x<E>2<e>-x)/(x-5)<f>", "-2x-11-<F>53/x-5<f>")>
    <InlineData("251", "2c*-c", "-2c<E>2<e>")>
    <InlineData("251", "2x<E>3<e>*x<E>3<e>+<F>x<E>3<e>/(-3x<E>3<e>)<f>", "2x<E>6<e>-<F>1/3<f>")>
    <InlineData("250", "<R>4<r>", "2")>
    <InlineData("250", "-2<R>0<r>", "0")>
    <InlineData("205", "-4<R>294b<E>4<e>a<E>2<e><r>-2<R>0a<E>2<e>b<E>3<e><r>", "-28ab<E>2<e><R>6<r>")>
    Public Sub MendedFaults(ByVal id As String, ByVal typed As String, ByVal answer As String)
        Dim prob As Problem = Solve(id, typed)
        Assert.True(prob.success)
        Assert.Equal(answer, prob.results.answer)
    End Sub
End Class
