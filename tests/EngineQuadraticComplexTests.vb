Imports algebra2Solved06

''' <summary>
''' The Quadratic Equations (100, 102, 112, 252) and Complex Numbers (1500, 1501) topics through
''' Problem, as the page's Answer button runs a topic.
''' </summary>
<Collection("SolveTests")>
Public Class EngineQuadraticComplexTests

    Private Shared Function Solve(ByVal id As String, ByVal typed As String) As Problem
        Dim subj As New Subject(id, False, Nothing)
        subj.productInfo = New ProductName(True) With {.isAlgebra2 = True}
        Dim prob As New Problem(typed, 2, subj)
        prob.solve()
        Return prob
    End Function

    <Theory>
    <InlineData("100", "2x<E>2<e>+3x-2=0", "x=<F>1/2<f>,-2")>
    <InlineData("112", "x<E>2<e>+6x-7=0", "x=1,-7")>
    <InlineData("102", "x<E>2<e>+x-12=0", "x=-4,3")>
    <InlineData("252", "x<E>2<e>-5x", "c=<F>25/4<f>")>
    <InlineData("1501", "<F>5/(2+i)<f>", "2-i")>
    Public Sub EachTopicEndsInItsAnswer(ByVal id As String, ByVal typed As String, ByVal answer As String)
        Dim prob As Problem = Solve(id, typed)
        Assert.True(prob.success)
        Assert.Equal(answer, prob.results.answer)
    End Sub

    ''' <summary>
    ''' A power of i (or of e) leaves its coefficient as it is: 2i^2 is -2, not (2^2)i^2 again and
    ''' again (SimpleExprOper.removeSimpleExpOnce).
    ''' </summary>
    <Theory>
    <InlineData("1500", "2i<E>2<e>", "-2")>
    <InlineData("1500", "3i*-i", "3")>
    <InlineData("1500", "(3-2i)<E>2<e>", "5-12i")>
    <InlineData("1501", "<F>(2+3i)/(1-i)<f>", "<F>-1+5i/2<f>")>
    <InlineData("1500", "2e<E>2<e>", "2e<E>2<e>")>
    Public Sub PowersOfConstantsKeepTheirCoefficient(ByVal id As String, ByVal typed As String, ByVal answer As String)
        Assert.Equal(answer, Solve(id, typed).results.answer)
    End Sub

    ''' <summary>
    ''' The quadratic formula's answer line joins the two roots it solved (EquationOper.quadraticEquation).
    ''' </summary>
    <Theory>
    <InlineData("x<E>2<e>+x-1=0", "x=<F><R>5<r>-1/2<f>,<F>-<R>5<r>-1/2<f>")>
    <InlineData("x<E>2<e>-4>0", "x<-2 or x>2")>
    Public Sub QuadraticFormulaAnswerHoldsBothRoots(ByVal typed As String, ByVal answer As String)
        Assert.StartsWith(answer, Solve("100", typed).results.answer)
    End Sub
End Class
