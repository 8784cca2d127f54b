Imports algebra2Solved06

''' <summary>
''' The Factoring Polynomials chapter (topics 213-220: Problem.factorAny, factorGCF,
''' factorGrouping, factorTrinomial, factorTriSq, sumOfCubes, diffOfRoots over SimplePolyOper)
''' through Problem, as the page's Answer button runs a topic.
''' </summary>
<Collection("SolveTests")>
Public Class FactorTests

    Private Shared Function Steps(ByVal prob As Problem) As List(Of String)
        Dim st As New List(Of String)
        For i As Integer = 0 To prob.results.stepCount
            st.Add(prob.results.stepText(i))
        Next
        Return st
    End Function

    <Theory>
    <InlineData("213", "6a<E>2<e>c<E>2<e>+11acy+3y<E>2<e>", "(2ac+3y)(3ac+y)")>
    <InlineData("214", "6x<E>3<e>y-9x<E>2<e>y<E>2<e>+3xy", "3xy(2x<E>2<e>-3xy+1)")>
    <InlineData("215", "a<E>3<e>-4a<E>2<e>+3a-12", "(a<E>2<e>+3)(a-4)")>
    <InlineData("216", "x<E>2<e>-x-12", "(x+3)(x-4)")>
    <InlineData("217", "9c<E>2<e>+48c+64", "(3c+8)(3c+8)")>
    <InlineData("218", "b<E>3<e>+8", "(b+2)(b<E>2<e>-2b+4)")>
    <InlineData("219", "y<E>3<e>-64", "(y-4)(y<E>2<e>+4y+16)")>
    <InlineData("220", "c<E>2<e>-16", "(c-4)(c+4)")>
    Public Sub EachTopicFactorsItsProblem(ByVal id As String, ByVal typed As String, ByVal answer As String)
        Dim prob As Problem = SolveTests.Solve(id, typed)
        Assert.True(prob.success)
        Assert.Equal(answer, prob.results.answer)
    End Sub

    ''' <summary>
    ''' Dividing by a keeps the second variable on the roots: (ac+3y/2), not (ac+3/2).
    ''' </summary>
    <Fact>
    Public Sub TrinomialInTwoVariablesKeepsTheSecondVariableInTheSteps()
        Assert.Contains("(ac+<F>3y/2<f>)(ac+<F>y/3<f>)", Steps(SolveTests.Solve("216", "6a<E>2<e>c<E>2<e>+11acy+3y<E>2<e>")))
    End Sub

    ''' <summary>
    ''' Each variable of the last term is halved on its own power: b^2^c^2^ gives bc.
    ''' </summary>
    <Fact>
    Public Sub TrinomialWithTwoVariablesInTheLastTerm()
        Assert.Equal("(a<E>3<e>+3bc)(a<E>3<e>+3bc)", SolveTests.Solve("217", "a<E>6<e>+6a<E>3<e>bc+9b<E>2<e>c<E>2<e>").results.answer)
    End Sub

    ''' <summary>
    ''' After the GCF is factored out, the difference is factored inside it; the formula steps of
    ''' the bare problem are not wrapped in the GCF.
    ''' </summary>
    <Fact>
    Public Sub DifferenceAfterTheGCFShowsNoWrappedFormula()
        Dim prob As Problem = SolveTests.Solve("220", "2x<E>2<e>-50")
        Assert.Contains("(x-5)(x+5)", prob.results.answer)
        Assert.DoesNotContain(Steps(prob), Function(s) s.Contains("=(a-b)(a+b)"))
    End Sub

    ''' <summary>
    ''' A product factored inside the GCF's bracket keeps only its own brackets: 3(3c+4)(c-2), not
    ''' 3((3c+4)(c-2)); a leading "+" of the product is not left between them.
    ''' </summary>
    <Theory>
    <InlineData("216", "9c<E>2<e>-6c-24", "3(3c+4)(c-2)")>
    <InlineData("215", "4c<E>3<e>-12c<E>2<e>+14c-42", "2(2c<E>2<e>+7)(c-3)")>
    <InlineData("217", "2b<E>2<e>+8b+8", "2(b+2)(b+2)")>
    <InlineData("220", "2x<E>2<e>-50", "2(x-5)(x+5)")>
    Public Sub AProductInsideTheGCFKeepsOnlyItsOwnBrackets(ByVal id As String, ByVal typed As String, ByVal answer As String)
        Dim prob As Problem = SolveTests.Solve(id, typed)
        Assert.Equal(answer, prob.results.answer)
        Assert.DoesNotContain(Steps(prob), Function(s) s.Contains("(("))
    End Sub

    ''' <summary>
    ''' A run of variable names, as arrangePolyOnce passes it, needs every one of them.
    ''' </summary>
    <Theory>
    <InlineData("6x^3^y", "xy", True)>
    <InlineData("9x^2^y^2^", "xy", True)>
    <InlineData("3x^2^", "xy", False)>
    <InlineData("xb+1", "xb", True)>
    Public Sub HasVariableOfSeveralLetters(ByVal txt As String, ByVal var As String, ByVal has As Boolean)
        Assert.Equal(has, New MathString(txt).hasVariable(var))
    End Sub
End Class
