Imports algebra2Solved06

''' <summary>
''' FactorStr (one bracket, root, bar or function group with its power) and RootTermStr (one
''' radical term), as ComplexFactorStr, RootBase and the root steps read them.
''' </summary>
Public Class FactorStrTests

    ' beforeParen + open + insideParen + close + afterParen rebuilds the factor; a root's and a
    ' function's brackets are those around the radicand or argument.
    <Theory>
    <InlineData("(+x+1)^+2^", "", "(", "+x+1", ")", "^+2^", "+2")>
    <InlineData("[+x]^3^", "", "[", "+x", "]", "^3^", "+3")>
    <InlineData("~;3;(+x)~^+2^", "~;3;", "(", "+x", ")", "~^+2^", "+2")>
    <InlineData("|+x-3|", "", "|", "+x-3", "|", "", "+1")>
    <InlineData("@sin(+@cos(+x)&)&", "@sin", "(", "+@cos(+x)&", ")", "&", "+1")>
    <InlineData("@cos^+2^(+t)&", "@cos^+2^", "(", "+t", ")", "&", "+1")>
    <InlineData("(+x^(+2)^)(+y)", "", "(", "+x^(+2)^", ")", "(+y)", "+1")>
    Public Sub PartsOfAFactor(text As String, before As String, open As String, inside As String, close As String, after As String, power As String)
        Dim fact As New FactorStr(text)
        Assert.Equal(before, fact.beforeParen)
        Assert.Equal(open, fact.getOpenParenType)
        Assert.Equal(inside, fact.insideParen.str)
        Assert.Equal(close, fact.getCloseParenType)
        Assert.Equal(after, fact.afterParen)
        Assert.Equal(power, fact.power.str)
    End Sub

    <Theory>
    <InlineData("(+x+1)^+2^", "(+x+1)", "^+2^")>
    <InlineData("(+x+1)", "(+x+1)", "")>
    <InlineData("@sin(+x)&^2^", "@sin(+x)&", "^+2^")>
    Public Sub FactorWithoutItsPower(text As String, factor As String, power As String)
        Dim fact As New FactorStr(text)
        Assert.Equal(factor, fact.factorStr)
        Assert.Equal(power, fact.formattedPower)
    End Sub

    <Theory>
    <InlineData("~;2;(+x)~", True, False, False, False, False)>
    <InlineData("|+x|^+2^", False, True, False, False, False)>
    <InlineData("@sin(+x)&", False, False, True, True, False)>
    <InlineData("@log(+8)&", False, False, True, False, True)>
    <InlineData("(+x+1)", False, False, False, False, False)>
    <InlineData("x^+2^", False, False, False, False, False)>
    Public Sub KindOfFactor(text As String, root As Boolean, abs As Boolean, special As Boolean, trig As Boolean, log As Boolean)
        Dim fact As New FactorStr(text)
        Assert.Equal(root, fact.isRootFactor)
        Assert.Equal(abs, fact.isAbsFactor)
        Assert.Equal(special, fact.isSpecialFactor)
        Assert.Equal(trig, fact.isTrigFactor)
        Assert.Equal(log, fact.isLogFactor)
    End Sub

    ' ComplexFactorStr splits a product into its factors; their insides and powers drive
    ' hasFactor, the negative- and fractional-exponent checks, and RootBase reads a bracketed
    ' index through insideParen.
    <Fact>
    Public Sub FactorsOfAProduct()
        Dim product As New ComplexFactorStr("+2x(+x+1)^+1/2^(+x-3)^-1^")
        Assert.True(product.hasFactor(New FactorStr("(+x-3)")))
        Assert.False(product.hasFactor(New FactorStr("(+x+3)")))
        Assert.True(product.hasFracExp)
        Assert.True(product.hasNegExp)
        Assert.Equal(3.0, New RootExprStr("~;(3);(+8)~").index)
    End Sub

    ' RootTermStr: coefficient, radicand and what follows, and the root step built on them.
    <Fact>
    Public Sub RootTerm()
        Dim root As New RootTermStr("+3~;2;(+x+1)~y")
        Assert.Equal("+3", root.beforeRoot)
        Assert.Equal("+x+1", root.insideRoot.str)
        Assert.Equal("y", root.afterRoot)
        Assert.Equal("+5x~;2;(+2x)~", New RootTermOper("~;2;(+50x^+3^)~", New ProblemInfo, True, False).simplify().last)
    End Sub

End Class
