Imports algebra2Solved06

''' <summary>
''' The Quadratic Equations (100, 102, 112, 252) and Complex Numbers (1500, 1501) topics through
''' Problem, as the page's Answer button runs a topic.
''' </summary>
<Collection("SolveTests")>
Public Class EngineQuadraticComplexTests

    <Theory>
    <InlineData("100", "2x<E>2<e>+3x-2=0", "x=<F>1/2<f>,-2")>
    <InlineData("112", "x<E>2<e>+6x-7=0", "x=1,-7")>
    <InlineData("102", "x<E>2<e>+x-12=0", "x=-4,3")>
    <InlineData("102", "(x-2)(x<E>2<e>-4)=0", "x=2,-2")>
    <InlineData("252", "x<E>2<e>-5x", "c=<F>25/4<f>")>
    <InlineData("1501", "<F>5/(2+i)<f>", "2-i")>
    <InlineData("1501", "<F>3i/(1+i)<f>", "<F>3(1+i)/2<f>")>
    Public Sub EachTopicEndsInItsAnswer(ByVal id As String, ByVal typed As String, ByVal answer As String)
        Dim prob As Problem = SolveTests.Solve(id, typed)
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
        Assert.Equal(answer, SolveTests.Solve(id, typed).results.answer)
    End Sub

    ''' <summary>
    ''' The denominator is rationalized once: the steps after it go on from the rationalized quotient
    ''' (ComplexExprOper.rationalizeImag), not from the quotient before it.
    ''' </summary>
    <Fact>
    Public Sub ConjugateIsUsedOnce()
        Dim res As StepResults = SolveTests.Solve("1501", "<F>(7-i<E>4<e>)<E>2<e>/(-2+i<E>3<e>)<f>").results
        Dim uses As Integer = 0
        For i As Integer = 0 To res.stepCount
            If res.stepText(i).Contains("*<F>-2+i/-2+i<f>") Then uses += 1
        Next
        Assert.Equal(1, uses)
        Assert.Equal("<F>36(-2+i)/5<f>", res.answer)
    End Sub

    ''' <summary>
    ''' The quadratic formula's answer line joins the two roots it solved (EquationOper.quadraticEquation);
    ''' complex roots are reduced too (StepReplacer leaves a bracket holding only i as it is).
    ''' </summary>
    <Theory>
    <InlineData("x<E>2<e>+x-1=0", "x=<F><R>5<r>-1/2<f>,<F>-<R>5<r>-1/2<f>")>
    <InlineData("x<E>2<e>-4>0", "x<-2 or x>2")>
    <InlineData("x<E>2<e>+2x+5=0", "x=-1+2i,-1-2i")>
    Public Sub QuadraticFormulaAnswerHoldsBothRoots(ByVal typed As String, ByVal answer As String)
        Assert.StartsWith(answer, SolveTests.Solve("100", typed).results.answer)
    End Sub

    ''' <summary>
    ''' The modulus of a purely imaginary number takes 0 for its real part (ComplexAbsExprOper.modulus).
    ''' </summary>
    <Theory>
    <InlineData("|3i|", "3")>
    <InlineData("|-i|", "1")>
    <InlineData("2|3i|", "6")>
    Public Sub ModulusOfAnImaginaryNumber(ByVal typed As String, ByVal answer As String)
        Assert.Equal(answer, SolveTests.Solve("1500", typed).results.answer)
    End Sub
End Class
