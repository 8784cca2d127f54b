Imports algebra2Solved06

''' <summary>
''' The text layer under every string class: MathChar/MathString tests and splits, and the AlgStr
''' queries, read through the existing classes (PolyStr, ExprStr, ComplexExprStr ...) as the
''' program reads them.
''' </summary>
Public Class AlgStrTests

    ' MathChar: "*" starts a product term, a sign after "*" or "/" stays in its term, the "E" of
    ' scientific notation does not split, "<" (like "=") is a relation that ends a term.
    <Theory>
    <InlineData("+2*-3+x", 3)>
    <InlineData("+x/-2+1", 2)>
    <InlineData("+2.5E-3x+1", 2)>
    <InlineData("+x<+3", 3)>
    <InlineData("+x^+2^-(+x-1)", 2)>
    Public Sub TermsSplitAtOperatorsAndRelations(text As String, terms As Integer)
        Assert.Equal(terms, New PolyStr(text).numberOfTerms)
    End Sub

    ' MathString.getNumerator/getDenominator: the first "/" or "{" outside brackets, exponents,
    ' roots, bars and function groups; the sign stays on top, fraction marks go.
    <Theory>
    <InlineData("-2/5", "-2", "5")>
    <InlineData("+<F>3/4<f>", "+3", "4")>
    <InlineData("+x^+1/2^/3", "+x^+1/2^", "3")>
    <InlineData("+(x+1)/(x-1)", "+(x+1)", "(x-1)")>
    <InlineData("+a/b/c", "+a", "b/c")>
    <InlineData("8{2", "8", "2")>
    <InlineData("+~;2;(+x/2)~", "+~;2;(+x/2)~", "")>
    <InlineData("+|+x/2|/3", "+|+x/2|", "3")>
    <InlineData("+@sin(+x/2)&/3", "+@sin(+x/2)&", "3")>
    Public Sub FractionSplitsAtTheFirstTopLevelSlash(text As String, numer As String, denom As String)
        Dim expr As New ComplexExprStr(text)
        Assert.Equal(numer, expr.numerator.str)
        Assert.Equal(denom, expr.denominator.str)
    End Sub

    <Fact>
    Public Sub MultiLevelFractionKeepsTheRestBelow()
        Assert.True(New ExprStr("+a/b/c").isMultiLevel)
        Assert.False(New ExprStr("+a/b").isMultiLevel)
    End Sub

    <Theory>
    <InlineData("3x", "+3x", "3x")>
    <InlineData("-2", "-2", "2")>
    <InlineData("*x", "*x", "x")>
    <InlineData("/4", "+/4", "/4")>
    Public Sub SignsOfATerm(text As String, withPlus As String, withoutOper As String)
        Assert.Equal(withPlus, New ExprStr(text).addplus)
        Assert.Equal(withoutOper, New ExprStr(text).removeFrontOper)
    End Sub

    ' varList: letters in order of first appearance, constants (e, i, pi "`") included; function
    ' codes, markers, display tags and the scientific "E" are no variables.
    <Theory>
    <InlineData("+@sin(+x)&+y", "x,y", "x,y")>
    <InlineData("+@cos^+2^(+t)&-@tan(+t)&", "t", "t")>
    <InlineData("+@log" & ChrW(2) & "e" & ChrW(3) & "(+x)&", "e,x", "x")>
    <InlineData("+3i+e^+x^-`", "i,e,x,`", "x")>
    <InlineData("+2.5E-3x", "x", "x")>
    <InlineData("+LIMITn:INFINITY,+1/n^+2^ENDLIMIT", "n", "n")>
    <InlineData("x<E>2<e>+y<S>1<s>", "x,y", "x,y")>
    <InlineData("MATRIX+1,+2ENDMATRIX", "", "")>
    Public Sub VariablesOfAText(text As String, vars As String, noConstants As String)
        Dim poly As New ComplexPolyStr(text)
        Assert.Equal(vars, String.Join(",", CType(poly.varList.ToArray(GetType(String)), String())))
        Assert.Equal(noConstants, String.Join(",", CType(poly.varListNoConstants.ToArray(GetType(String)), String())))
        Assert.Equal(noConstants <> "", poly.hasVariableNoConst)
    End Sub

    <Fact>
    Public Sub GetVarIsEmptyWithoutVariables()
        Assert.Equal("", New ExprStr("+3/4").getVar(0))
        Assert.Equal("y", New PolyStr("+x+y").getVar(1))
    End Sub

    ' Where a variable stands: exponents, roots and bars come in pairs, and a pair closes only at
    ' the bracket depth where it opened.
    <Theory>
    <InlineData("+e^(+x^+2^)^", "x", True, False, False)>
    <InlineData("+x^+2^+3^+y^", "x", False, False, False)>
    <InlineData("+2x+~;2;(+y)~", "y", False, True, False)>
    <InlineData("+2x+~;2;(+y)~", "x", False, False, False)>
    <InlineData("+|+x-3|+y", "x", False, False, True)>
    <InlineData("+|+x-3|+y", "y", False, False, False)>
    Public Sub VariablePlaces(text As String, var As String, inExp As Boolean, inRoot As Boolean, inAbs As Boolean)
        Dim poly As New PolyStr(text)
        Assert.Equal(inExp, poly.hasVarInExp(var))
        Assert.Equal(inRoot, poly.hasVarInRoot(var))
        Assert.Equal(inAbs, poly.hasVarInABS(var))
    End Sub

    <Fact>
    Public Sub AbsoluteValueGroupsHoldingAVariable()
        Assert.Equal(2, New ComplexPolyStr("+|+x|+|+x-1|+|+y|").varInABSCount("x"))
    End Sub

    <Theory>
    <InlineData("+@sin(+x)&", True, False, False)>
    <InlineData("+@sec(+x)&+1", True, False, True)>
    <InlineData("+@log(+x)&", False, True, False)>
    <InlineData("sin(x)+ln(x)", True, True, False)>
    <InlineData("sinx", True, False, False)>
    <InlineData("+2ata", False, False, False)>
    Public Sub FunctionQueries(text As String, trig As Boolean, log As Boolean, coTrig As Boolean)
        Dim poly As New ComplexPolyStr(text)
        Assert.Equal(trig, poly.hasTrig)
        Assert.Equal(log, poly.hasLog)
        Assert.Equal(coTrig, poly.hasCoTrig)
    End Sub

    ' isLinear: degree 1 in the variables, none in an exponent, root, function or denominator.
    <Theory>
    <InlineData("+2x+1", True)>
    <InlineData("+2x+3y-1", True)>
    <InlineData("+x^+2^+1", False)>
    <InlineData("+xy+1", False)>
    <InlineData("+x*x", False)>
    <InlineData("+2/x", False)>
    <InlineData("+@sin(+x)&", False)>
    <InlineData("+3", False)>
    Public Sub LinearText(text As String, linear As Boolean)
        Assert.Equal(linear, New ComplexPolyStr(text).isLinear)
    End Sub

    <Theory>
    <InlineData("+x=+2", True)>
    <InlineData("+x<+3", True)>
    <InlineData("<F>1/2<f>x", False)>
    <InlineData("+(+x=+1)", False)>
    Public Sub EquationNeedsATopLevelRelation(text As String, equation As Boolean)
        Assert.Equal(equation, New MathString(text).isEquation)
    End Sub

    ' evaluate brackets the value where the plain text would change the meaning.
    <Theory>
    <InlineData("+2x^+2^+x-1", "x", "-3", "+2(-3)^+2^+(-3)-1")>
    <InlineData("+x+y", "x", "+3", "+3+y")>
    <InlineData("+yx", "x", "3", "+y(3)")>
    <InlineData("+@sin(+x)&", "x", "1/2", "+@sin(+(1/2))&")>
    <InlineData("+n/2", "n", "n+1", "+(n+1)/2")>
    Public Sub EvaluateSubstitutes(text As String, var As String, value As String, result As String)
        Assert.Equal(result, New PolyStr(text).evaluate(var, value, False))
    End Sub

    ' Problem.checkPoint substitutes x and then y into the same object and shows the second result.
    <Fact>
    Public Sub EvaluateRewritesTheText()
        Dim p As New PolyStr("+x+y")
        Call p.evaluate("x", "+1", False)
        Assert.Equal("+1+(-2)", p.evaluate("y", "-2", False))
        Assert.Equal("+1+(-2)", p.str)
    End Sub

    <Theory>
    <InlineData("+3/4", 0.75)>
    <InlineData("+~;2;(+2)~", 1.41)>
    <InlineData("+2~;3;(+8)~", 4)>
    <InlineData("+e", 2.72)>
    <InlineData("+@log(+100)&", 2)>
    <InlineData("-3^+2^+(+1+2)(+3)", 0)>
    <InlineData("+2*-3", -6)>
    <InlineData("+|+1-3|", 2)>
    Public Sub DecimalValue(text As String, value As Double)
        Dim saved As Integer = basEffects.gRoundVar
        basEffects.gRoundVar = 2
        Try
            Assert.Equal(value, CDbl(New ExprStr(text).makeDecimalAndSimplify(False)))
        Finally
            basEffects.gRoundVar = saved
        End Try
    End Sub

    ' The default member compares two coefficients as TrigPolyOper does.
    <Fact>
    Public Sub DefaultMemberComparesCoefficients()
        Assert.True((New ExprStr("+3"))(New ExprStr("3")))
        Assert.True((New ExprStr("+"))(New ExprStr("1")))
        Assert.False((New ExprStr("-3"))(New ExprStr("3")))
    End Sub

    <Theory>
    <InlineData("<O>f,x<o>=x^2", True, False)>
    <InlineData("<O>f,x<o>=x^2,<O>f,3<o>", True, True)>
    <InlineData("x=3", False, False)>
    Public Sub FunctionNotation(text As String, isFunction As Boolean, isSolution As Boolean)
        Dim poly As New ComplexPolyStr(text)
        Assert.Equal(isFunction, poly.isFunction)
        Assert.Equal(isSolution, poly.isSolution)
    End Sub

    ' The engines read terms, factors and roots through this layer (PolyOper as Problem calls it);
    ' an ExprStr joined into a string reads as its text.
    <Theory>
    <InlineData("+3x^+2^+2x-5x^+2^+7", "-2x^+2^+2x+7")>
    <InlineData("+(+2x+3)(+x-4)", "+2x^+2^-5x-12")>
    <InlineData("+(+4x^+3^y^+2^)/(+2xy)", "+2x^+2^y")>
    Public Sub EnginesSimplifyThroughTheLayer(text As String, result As String)
        Assert.Equal(result, New PolyOper(text, New ProblemInfo).simplify().last)
    End Sub

    <Theory>
    <InlineData("+6x^+2^+11x-10", "(2x+5)(3x-2)")>
    <InlineData("+x^+3^-8", "(+x-2)(+x^+2^+2x+4)")>
    Public Sub EnginesFactorThroughTheLayer(text As String, result As String)
        Assert.Equal(result, New PolyOper(text, New ProblemInfo).factor().last)
    End Sub

End Class
