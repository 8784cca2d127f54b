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
        Assert.Equal("+2T^2^+3T^2^+O", kinds(replaced))
        Assert.True(New ComplexPolyStr(replaced).hasTrigSubVars)
        Dim steps As StepHolder = New PolyOper(replaced, New ProblemInfo).simplify
        For Each name As String In sr.used
            steps.replaceVarWithValue(name, sr(name), "")
        Next
        Assert.Equal("+5@sin^+2^(x)&+|x-3|", steps.last)
    End Sub

    ''' <summary>
    ''' Letters a user types are never taken for placeholders: p^2-q^2 is still a difference of
    ''' squares.
    ''' </summary>
    <Fact>
    Public Sub UserLettersAreNotPlaceholders()
        Dim p As New PolyStr("+p^+2^-q^+2^+j+k+w+g+z+h+m+f+r+v+b+d+y+u")
        Assert.False(p.hasTrigSubVars Or p.hasRootSubVars)
        Assert.Equal("(+p-q)(+p+q)", New PolyOper("+p^+2^-q^+2^", New ProblemInfo).factor.last)
    End Sub

    ''' <summary>
    ''' A radical or absolute value swapped out of a term stays after the letters when the term is
    ''' arranged, so the simplified radical keeps its form 5x√(2x).
    ''' </summary>
    <Theory>
    <InlineData("+~;2;(+50x^+3^)~", "+5x~;2;(+2x)~")>
    <InlineData("+~;2;(+8)~+~;2;(+18)~", "+5~;2;(+2)~")>
    Public Sub RadicalsSimplifyThroughPlaceholders(expr As String, simplified As String)
        Assert.Equal(simplified, New PolyOper(expr, New ProblemInfo, False, False, False, True, False, False, False, False, True, False, False, False, False).simplify.last)
    End Sub

    ''' <summary>
    ''' The text with each placeholder shown by its kind: T trig, R radical, O other.
    ''' </summary>
    Private Shared Function kinds(ByVal text As String) As String
        Dim sb As New System.Text.StringBuilder
        For Each c As Char In text
            If StepReplacer.TRIG_SUB_VARS.IndexOf(c) >= 0 Then
                sb.Append("T")
            ElseIf StepReplacer.ROOT_SUB_VARS.IndexOf(c) >= 0 Then
                sb.Append("R")
            ElseIf StepReplacer.OTHER_SUB_VARS.IndexOf(c) >= 0 Then
                sb.Append("O")
            Else
                sb.Append(c)
            End If
        Next
        Return sb.ToString
    End Function

    <Theory>
    <InlineData("+3x^2^-x", False, "+3x^2^-x")>
    <InlineData("+2(x+1)+~;2;(x)~", False, "+2(x+1)+R")>
    <InlineData("+2(x+1)+~;2;(x)~", True, "+2O+R")>
    Public Sub ReplacerRules(text As String, secondPass As Boolean, replaced As String)
        Assert.Equal(replaced, kinds(New StepReplacer(secondPass).replaceOutExpr(New ComplexPolyStr(text))))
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

    ''' <summary>
    ''' The derivative of an absolute value of a complex number takes in the bars and the text
    ''' around them, not the inside alone.
    ''' </summary>
    <Theory>
    <InlineData("+x|+3i|", "+3")>
    <InlineData("+|+2i|+x", "+1")>
    Public Sub DerivativeOfAModulusKeepsItsFactors(expr As String, derivative As String)
        Assert.Equal(derivative, New ComplexAbsExprOper(expr, New ProblemInfo).derivative("x", New ImplicitInfo, New ArrayList).last)
    End Sub

    ''' <summary>
    ''' backSub solves for the variable unless told not to: the default call gets as far as the
    ''' explicit one, to writing the integral, which the calculus edition's IntegralStr does.
    ''' </summary>
    <Fact>
    Public Sub BackSubSolvesForTheVariableByDefault()
        Dim op As New RootExprOper("+~;2;(+x+1)~", New ProblemInfo)
        Assert.Throws(Of NotSupportedException)(Function() op.backSub(New ComplexExprStr("+~;2;(+x+1)~"), "x", "~;2;(+x+1)~", New IntegralStr, False))
    End Sub

    <Fact>
    Public Sub InterfaceCallReachesAMethodWithoutImplements()
        Dim dv As IOperations = New ComplexExprOper("(+x^2^-1)/(+x-1)", New ProblemInfo)
        Dim sh As StepHolder = dv.synDiv
        Assert.Equal(New ComplexExprOper("(+x^2^-1)/(+x-1)", New ProblemInfo).synDiv.last, sh.last)
        Assert.NotEqual("", sh.last)
        Assert.Equal(0, dv.sumDifference.stepCount)
    End Sub

    ''' <summary>
    ''' The trig verifiers rename each variable once, where it stands, and leave function names alone.
    ''' </summary>
    <Theory>
    <InlineData("+@cost&=+@tant&", "+@cosx&=+@tanx&")>
    <InlineData("+@siny&=+@cosx&", "+@sinx&=+@cosy&")>
    Public Sub TrigVerifiersRenameEachVariableOnce(eq As String, renamed As String)
        Assert.Equal(renamed, New TrigVerifier(eq, New ProblemInfo, True).changeToStandardVars(New EquationStr(eq)).str)
        Assert.Equal(renamed, New TrigVerifierNew(eq, New ProblemInfo, True, New MultiClassPerceptron(2)).changeToStandardVars(New EquationStr(eq)).str)
    End Sub

End Class
