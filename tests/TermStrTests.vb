Imports algebra2Solved06

''' <summary>
''' TermStr: one product term read as value (sign, number and the exponent right after it) and
''' variable parts with their ^...^ powers, as the simplify, reduce, GCF and factoring steps read it.
''' </summary>
Public Class TermStrTests

    ' The engines that walk terms, as Problem calls them: like terms, FOIL, trinomial and cube
    ' factoring, reducing a monomial fraction, a number raised to a power.
    <Theory>
    <InlineData("+3x^+2^+2x-5x^+2^+7", False, "-2x^+2^+2x+7")>
    <InlineData("+(+2x+3)(+x-4)", False, "+2x^+2^-5x-12")>
    <InlineData("+(+4x^+3^y^+2^)/(+2xy)", False, "+2x^+2^y")>
    <InlineData("(+2)^+3^", False, "+8")>
    <InlineData("+6x^+2^+11x-10", True, "(2x+5)(3x-2)")>
    <InlineData("+x^+3^-8", True, "(+x-2)(+x^+2^+2x+4)")>
    Public Sub EnginesSimplifyAndFactorThroughTerms(text As String, factor As Boolean, expected As String)
        Dim oper As New PolyOper(text, New ProblemInfo)
        Assert.Equal(expected, If(factor, oper.factor(), oper.simplify()).last)
    End Sub

    ' The value keeps the sign; with no number written it is 1 with that sign (callers CDbl its
    ' abs and numOnly). An exponent right after the number belongs to the value.
    <Theory>
    <InlineData("-3x^+2^y", "-3", "x^+2^y")>
    <InlineData("+x", "+1", "x")>
    <InlineData("-", "-1", "")>
    <InlineData("", "1", "")>
    <InlineData("*3x", "3", "x")>
    <InlineData("+2^+x^", "+2^+x^", "")>
    <InlineData("+2.5E-3x", "+2.5E-3", "x")>
    <InlineData("+INFINITY", "+1", "INFINITY")>
    Public Sub ValueAndVars(text As String, value As String, vars As String)
        Dim term As New TermStr(text)
        Assert.Equal(value, term.value.str)
        Assert.Equal(vars, term.vars)
    End Sub

    ' getPower: the occurrence-th base occurrence; a bare letter is "+1", an absent one "+0", an
    ' unsigned power gets its "+".
    <Theory>
    <InlineData("+x^+2^yx^+3^", "x", 1, "+2")>
    <InlineData("+x^+2^yx^+3^", "x", 2, "+3")>
    <InlineData("+3xy", "y", 1, "+1")>
    <InlineData("+3y", "x", 1, "+0")>
    <InlineData("+2^+x^", "x", 1, "+0")>
    <InlineData("+x^2^", "x", 1, "+2")>
    Public Sub PowerOfAVariable(text As String, var As String, occurrence As Integer, power As String)
        Assert.Equal(power, New TermStr(text).getPower(var, occurrence).str)
    End Sub

    ' The pieces around a variable that the reduce and combine steps glue back together.
    <Theory>
    <InlineData("+3x^+2^yz", "y", "+3x^+2^z", "x^+2^", "z", "^+2^")>
    <InlineData("-x", "x", "-", "", "", "")>
    <InlineData("+x^+2^yx^+3^", "y", "+x^+2^x^+3^", "x^+2^", "x^+3^", "^+2^")>
    Public Sub PiecesAroundAVariable(text As String, var As String, except As String, before As String, after As String, xCarets As String)
        Dim term As New TermStr(text)
        Assert.Equal(except, term.getExprExceptVar(var))
        Assert.Equal(before, term.getPrecedingVars(var))
        Assert.Equal(after, term.getRemainingVars(var))
        Assert.Equal(xCarets, term.getPowerWithCarets("x"))
    End Sub

    <Fact>
    Public Sub RepeatsAndConstants()
        Dim term As New TermStr("+3e^+x^yx")
        Assert.Equal(New Object() {"e", "y", "x"}, term.fullVarList.ToArray())
        Assert.Equal("e^+x^", term.constant.str)
        Assert.Equal("+x", term.constant.getPower(term.constant.getConstant(0), 1).str)
        Assert.Equal(New Object() {"e", "y"}, term.getPreviousVars("x").ToArray())
        Assert.False(term.hasVariableNotInExp("z"))
    End Sub

    <Theory>
    <InlineData("+", True, False, False)>
    <InlineData("", True, False, False)>
    <InlineData("-1", False, True, False)>
    <InlineData("-x", False, False, False)>
    <InlineData("+0x", False, False, True)>
    Public Sub OneNegOneZero(text As String, one As Boolean, negOne As Boolean, zero As Boolean)
        Dim term As New TermStr(text)
        Assert.Equal(one, term.isOne)
        Assert.Equal(negOne, term.isNegOne)
        Assert.Equal(zero, term.isZero)
    End Sub

    ' The sign is left to the callers; the coefficient needs an exact root, every power a
    ' multiple of the index.
    <Theory>
    <InlineData("+x^+3^", 3, True)>
    <InlineData("-8", 3, True)>
    <InlineData("+0.25x^+4^", 2, True)>
    <InlineData("+50x^+3^", 2, False)>
    <InlineData("+4x^+3^", 2, False)>
    <InlineData("+x^+n^", 2, False)>
    <InlineData("+4", 0, False)>
    Public Sub PerfectRoot(text As String, index As Integer, perfect As Boolean)
        Assert.Equal(perfect, New TermStr(text).isPerfectRoot(index))
    End Sub

    <Theory>
    <InlineData("+x^+3^y^+5^", 5, False, False)>
    <InlineData("+x^+1/2^", 0, True, False)>
    <InlineData("+x^(+n+1)^", 0, True, False)>
    <InlineData("+x^-2^", 0, False, True)>
    Public Sub Exponents(text As String, maxPower As Integer, complex As Boolean, negative As Boolean)
        Dim term As New TermStr(text)
        Assert.Equal(maxPower, term.getMaxPower)
        Assert.Equal(complex, term.hasComplexExp("x"))
        Assert.Equal(negative, term.hasNegExp)
    End Sub

    <Theory>
    <InlineData("+", "1")>
    <InlineData("-", "-1")>
    <InlineData("*3x", "3x")>
    Public Sub MultiplyVersion(text As String, multiplicand As String)
        Assert.Equal(multiplicand, New TermStr(text).multiplyVer)
    End Sub

    <Fact>
    Public Sub EquivalentUpToFormatting()
        Assert.True(New TermStr("+yx^2^").isEquivalentTo(New TermStr("1x^+2^y")))
        Assert.False(New TermStr("+2xy").isEquivalentTo(New TermStr("+2x")))
    End Sub

End Class
