Imports algebra2Solved06

''' <summary>
''' The operation layer as Problem and the engines call it: evaluate (Problem.evaluate and the
''' limits), the placeholders of StepReplacer, ExprOper's routing and the IOperations defaults.
''' </summary>
Public Class OperBaseTests

    <Fact>
    Public Sub EvaluateSubstitutesWithoutSimplifying()
        Dim sh As StepHolder = New PolyOper("", New ProblemInfo).evaluate(New MathString("+x^2^+3@sin(x)&"), "x", "2")
        Assert.Equal("+(+2)^2^+3@sin(+2)&", sh.last)
        Assert.False(sh.divideByZero)
    End Sub

    <Theory>
    <InlineData("+1/(x-2)", "2", True)>
    <InlineData("+1/(x-2)", "3", False)>
    <InlineData("+x/(+x^2^-4)+1", "-2", True)>
    Public Sub EvaluateMarksDivisionByZero(expr As String, val As String, byZero As Boolean)
        Dim sh As StepHolder = New PolyOper("", New ProblemInfo).evaluate(New MathString(expr), "x", val)
        Assert.Equal(byZero, sh.divideByZero)
    End Sub

    <Fact>
    Public Sub ReplacedPartsComeBackIntoTheSteps()
        Dim sr As New StepReplacer
        Dim poly As New ComplexPolyStr("+2@sin^2^(x)&+3@sin^2^(x)&+|x-3|")
        Dim replaced As String = sr.replaceOutExpr(poly)
        Assert.Equal("+2p^2^+3p^2^+r", replaced)
        Dim steps As StepHolder = New PolyOper(replaced, New ProblemInfo).simplify
        For Each name As String In sr.used
            steps.replaceVarWithValue(name, sr(name), "")
        Next
        Assert.Equal("+5@sin^2^(x)&+|x-3|", steps.last)
    End Sub

    <Theory>
    <InlineData("+3x^2^-x", False, "+3x^2^-x")>
    <InlineData("+2(x+1)+~;2;(x)~", False, "+2(x+1)+z")>
    <InlineData("+2(x+1)+~;2;(x)~", True, "+2r+z")>
    Public Sub ReplacerRules(text As String, secondPass As Boolean, replaced As String)
        Assert.Equal(replaced, New StepReplacer(secondPass).replaceOutExpr(New ComplexPolyStr(text)))
    End Sub

    ''' <summary>
    ''' ExprOper gives what the engine for the kind of expression gives.
    ''' </summary>
    <Theory>
    <InlineData("+2x*3x", False)>
    <InlineData("+(x+1)/(x+1)", True)>
    Public Sub ExprOperRoutesByKind(expr As String, complex As Boolean)
        Dim info As New ProblemInfo
        Dim direct As StepHolder
        If complex Then direct = New ComplexExprOper(expr, info).simplify Else direct = New SimpleExprOper(expr, info).simplify
        Assert.NotEqual("", direct.last)
        Assert.Equal(direct.last, New ExprOper(expr, info, False, False, False, False, False, False, False, False, False, False, False, False, False, False).simplify.last)
    End Sub

    <Fact>
    Public Sub InterfaceCallReachesAMethodWithoutImplements()
        Dim dv As IOperations = New ComplexExprOper("(+x^2^-1)/(+x-1)", New ProblemInfo)
        Dim sh As StepHolder = dv.synDiv
        Assert.Equal(New ComplexExprOper("(+x^2^-1)/(+x-1)", New ProblemInfo).synDiv.last, sh.last)
        Assert.NotEqual("", sh.last)
        Assert.Equal(0, dv.sumDifference.stepCount)
    End Sub

End Class
