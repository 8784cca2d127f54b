Imports algebra2Solved06

''' <summary>
''' PowStr: an exponent as the text between a pair of carets.
''' </summary>
Public Class PowStrTests

    ' Only a plain signed number is numeric; anything else (variables, several terms, a
    ' fraction) is complex, and no written power is the power one.
    <Theory>
    <InlineData("+2", True, False, True, True, False, False, True)>
    <InlineData("-3", True, False, True, False, False, True, False)>
    <InlineData("(+2)", True, False, True, True, False, False, True)>
    <InlineData("+1", True, False, False, False, False, False, False)>
    <InlineData("", False, False, False, False, False, False, False)>
    <InlineData("+0", True, False, True, False, True, False, True)>
    <InlineData("+1/2", False, True, True, False, False, False, False)>
    <InlineData("(+x+1)", False, True, True, False, False, False, False)>
    Public Sub KindOfExponent(text As String, numeric As Boolean, complex As Boolean, notOne As Boolean, squared As Boolean, zero As Boolean, negative As Boolean, even As Boolean)
        Dim pow As New PowStr(text)
        Assert.Equal(numeric, pow.checkNumeric)
        Assert.Equal(complex, pow.isComplex)
        Assert.Equal(notOne, pow.isNotOne)
        Assert.Equal(squared, pow.isSquared)
        Assert.Equal(zero, pow.isZero)
        Assert.Equal(negative, pow.isNegative)
        Assert.Equal(even, pow.isEven)
        Assert.Equal(numeric And Not even, pow.isOdd)
    End Sub

    ' Brackets count only when they enclose the whole exponent.
    <Theory>
    <InlineData("(+x+1)", "+x+1", "(", ")")>
    <InlineData("+2", "+2", "", "")>
    <InlineData("(+x)(+y)", "(+x)(+y)", "", "")>
    Public Sub BracketsAroundTheExponent(text As String, inside As String, open As String, close As String)
        Dim pow As New PowStr(text)
        Assert.Equal(inside, pow.insideParen.str)
        Assert.Equal(open, pow.getOpenParenType)
        Assert.Equal(close, pow.getCloseParenType)
    End Sub

    <Fact>
    Public Sub FractionalExponent()
        Assert.True(New PowStr("+1/2").hasFracExp)
        Assert.False(New PowStr("+2").hasFracExp)
    End Sub

End Class
