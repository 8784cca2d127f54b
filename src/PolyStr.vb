''' <summary>
''' Treats a polynomial string as an ordered list of ExprStr terms and answers questions across
''' them. It reports which terms hold a variable, whether the whole is zero or one, its order and
''' quadratic coefficients, equivalence to another polynomial, its complex conjugate and the terms
''' of a given power. getExprAll builds the term list once from the base class's ComplexExprStr
''' list, and the other members reuse it. Each term keeps its source id, so getRemainingExpr and
''' getPrecedingExpr find a term by identity, not text. Heavier work goes to SimplePolyOper or
''' PolyOper, whose StepHolder result is read through its last step and parsed again.
''' </summary>
Public Class PolyStr : Inherits PolyBase
    ''' <summary>
    ''' Cached term list; it stays Nothing until getExprAll first runs, and convertFromTags does not
    ''' reset it.
    ''' </summary>
    Private _getExprAll As ArrayList
    Public Function hasVariableInMultipleTerms(ByVal var As String) As Boolean
        Dim foundCount As Integer
        For Each expr As ExprStr In getExprAll()
            If expr.hasVariable(var) Then foundCount += 1
        Next
        ' Two or more matching terms are needed; a single term holding var gives False.
        If foundCount > 1 Then Return True
        Return False
    End Function
    Public Function getExpr(ByVal which As Integer) As ExprStr
        ' An index past the last term yields an empty ExprStr instead of an exception.
        If which <= getExprAll.Count - 1 Then
            Return CType(getExprAll()(which), ExprStr)
        Else
            Return New ExprStr("")
        End If
    End Function
    Public Function getExprAll() As ArrayList
        If _getExprAll Is Nothing Then
            Dim exprAllList As New ArrayList
            Dim expr As New ExprStr
            ' Each ComplexExprStr is parsed again as an ExprStr from its string, and its id is
            ' copied so lookups by id still match the base list.
            Dim complexExprList As ArrayList = getExprAllStr()
            For i As Integer = 0 To complexExprList.Count - 1
                Dim complexExpr As ComplexExprStr = CType(complexExprList(i), ComplexExprStr)
                expr = New ExprStr(complexExpr.str)
                expr.id = complexExpr.id
                exprAllList.Add(expr)
            Next
            ' The stored list is a shallow clone that is returned directly, so every caller shares
            ' the same list and ExprStr objects.
            _getExprAll = CType(exprAllList.Clone, ArrayList)
        End If
        Return _getExprAll
    End Function
    Public Overridable ReadOnly Property isComplex() As Boolean
        Get
            For Each expr As ExprStr In getExprAll()
                If expr.isComplex Then Return True
            Next
            Return False
        End Get
    End Property
    Public Function isZero() As Boolean
        ' Only a single-term polynomial can be zero or one here; several terms are not simplified
        ' first.
        If Me.numberOfTerms = 1 Then
            If getExpr(0).isZero Then Return True
        End If
        Return False
    End Function
    Public Function isOne() As Boolean
        If Me.numberOfTerms = 1 Then
            If getExpr(0).isOne Then Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Concatenates the strings of every term after the one whose id matches startTerm; with no
    ''' match the result is empty.
    ''' </summary>
    Public Function getRemainingExpr(ByVal startTerm As ExprStr) As String
        Dim out As String = ""
        Dim bPast As Boolean
        For Each expr As ExprStr In getExprAll()
            If expr.id = startTerm.id Then
                bPast = True
            ElseIf bPast Then
                out += expr.str
            End If
        Next
        Return out
    End Function
    ''' <summary>
    ''' Concatenates the term strings before the matching id and returns at the match; with no match
    ''' every term is included.
    ''' </summary>
    Public Function getPrecedingExpr(ByVal startTerm As ExprStr) As String
        Dim out As String = ""
        Dim bPast As Boolean = True
        For Each expr As ExprStr In getExprAll()
            If expr.id = startTerm.id Then
                bPast = False
                Return out
            ElseIf bPast Then
                out += expr.str
            End If
        Next
        Return out
    End Function
    Public ReadOnly Property hasComplexExp() As Boolean
        Get
            Dim out As Boolean
            For Each expr As ExprStr In getExprAll()
                ' All terms are scanned; a complex exponent in either part of any term makes the
                ' result True, and hasNegExp and hasFracExp below fold their terms the same way.
                out = out Or expr.numerator.hasComplexExp Or expr.denominator.hasComplexExp
            Next
            Return out
        End Get
    End Property
    Public ReadOnly Property hasNegExp() As Boolean
        Get
            Dim out As Boolean
            For Each expr As ExprStr In getExprAll()
                out = out Or expr.hasNegExp
            Next
            Return out
        End Get
    End Property
    Public Function hasVarInDenom(ByVal var As String) As Boolean
        For Each expr As ExprStr In getExprAll()
            If expr.hasVarInDenom(var) Then Return True
        Next
        Return False
    End Function
    Public Function hasVarInDenom() As Boolean
        For Each expr As ExprStr In getExprAll()
            If expr.hasVarInDenom() Then Return True
        Next
        Return False
    End Function
    Public Function hasFracExp() As Boolean
        Dim out As Boolean
        For Each expr As ExprStr In getExprAll()
            out = out Or expr.hasFracExp
        Next
        Return out
    End Function
    ''' <summary>
    ''' Default property asking whether var's highest power is a non-zero even number, with more
    ''' than one term and no complex exponents; e.g. order 2 or 4 over three terms passes, order 3
    ''' does not.
    ''' </summary>
    Default Public ReadOnly Property isQuadratic(ByVal var As String) As Boolean
        Get
            If order(var) = 0 Then Return False
            If order(var) Mod 2 = 0 And numberOfTerms > 1 And Not hasComplexExp Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' Collects, without repeats, each quadratic variable in the first three terms' variable lists.
    ''' Variables are single characters (see CChar), so the result is one letter per variable, e.g.
    ''' xy. With none found the result stays Nothing, which VB compares equal to an empty string, as
    ''' isTrinomialFactorable relies on.
    ''' </summary>
    Public Function findQuadraticVar() As String
        Dim quadraticVars As String
        For Each var As String In getExpr(0).varList
            If isQuadratic(var) Then
                quadraticVars &= var
            End If
        Next
        If Me.numberOfTerms > 1 Then
            For Each var As String In getExpr(1).varList
                If isQuadratic(var) Then
                    If InStr(quadraticVars, var) <= 0 Then
                        quadraticVars &= var
                    End If
                End If
            Next
            If Me.numberOfTerms > 2 Then
                For Each var As String In getExpr(2).varList
                    If isQuadratic(var) Then
                        If InStr(quadraticVars, var) <= 0 Then
                            quadraticVars &= var
                        End If
                    End If
                Next
            End If
        End If

        Return quadraticVars
    End Function
    Public Function numberOfTermsContainingVar(ByVal var As String) As Integer
        Dim numTerms As Integer
        For Each expr As ExprStr In getExprAll()
            If expr.hasVariable(var) Then numTerms += 1
        Next
        Return numTerms
    End Function
    ''' <summary>
    ''' Rewrites the stored string with plus signs added by Problem; the term list already cached by
    ''' getExprAll is not rebuilt.
    ''' </summary>
    Public Sub convertFromTags()
        Me._initStr.str = New Problem(str).addInitialPlusSigns(str)
    End Sub
    ''' <summary>
    ''' forceCombine always returns True, and forceDivide returns False whenever a variable is
    ''' present. A multi-term polynomial is simplified to see what it collapses to, and a single
    ''' term returns False.
    ''' </summary>
    Public Function combineIt(ByVal forceCombine As Boolean, _
                ByVal forceDivide As Boolean) As Boolean
        If forceCombine Then Return True
        If forceDivide And Me.hasVariable Then Return False
        If numberOfTerms > 1 Then
            Dim simplePolyOperObj As StepHolder
            simplePolyOperObj = New SimplePolyOper(str, probInfo, True, False, False, False, False, False, False, False, False, False, False, False).simplify
            Dim sp As New ComplexPolyStr(simplePolyOperObj.last)
            ' If simplification leaves one term, combining is wanted only when that term would not
            ' then be divided out; if several terms remain, it is always wanted.
            If sp.numberOfTerms = 1 Then
                Dim sm As New ComplexExprStr(sp.str)
                If Not sm.divideItOut(forceDivide) Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return True
            End If
        End If
        Return False
    End Function
#Region "Trinomial Factoring functions"
    ''' <summary>
    ''' With quadratic variables present, every variable must be quadratic and each variable of the
    ''' first term must be among them. Otherwise the second term's power of the first variable must
    ''' be half the first term's power, e.g. powers 4 and 2 in a three-term sum.
    ''' </summary>
    Public Function isTrinomialFactorable() As Boolean
        Dim out As Boolean
        Dim quadraticVars As String = findQuadraticVar()
        If quadraticVars <> "" Then
            If Me.numberOfTerms = 3 And Not hasComplexExp And Me.hasVariable And Not hasFraction Then
                ' Matching the number of quadratic letters to varList.Count requires every
                ' variable of the polynomial to be quadratic.
                If quadraticVars.Length = Me.varList.Count Then
                    For Each variable As String In Me.getExpr(0).varList
                        ' out becomes True only inside the loop, so a first term without variables
                        ' returns False.
                        out = True
                        If InStr(quadraticVars, variable) <= 0 Then
                            Return False
                        End If
                    Next
                    Return out
                Else
                    Return False
                End If
            Else
                Return False
            End If

        Else
            If Not (Me.numberOfTerms = 3 And Not hasComplexExp And Me.hasVariable And Not hasFraction) Then Return False
            Dim var As String = getExpr(0).getVar(0)
            ' The first term's power is halved and simplified by PolyOper, then compared as a
            ' string with the second term's power.
            Dim b2 As ExprStr = New ExprStr(New PolyOper("(" & getExpr(0).numerator.getPower(CChar(var), 1).str & ")/2", probInfo).simplify.last)
            If getExpr(1).numerator.getPower(CChar(var), 1).insideParen.str <> b2.str Then Return False
            Return True
        End If
    End Function
    ''' <summary>
    ''' Highest power of var, returned as the stored power string; e.g. powers +2, +1 and +0 give
    ''' +2, with Val reading the numbers for comparison. A complex term returns 1000 at once,
    ''' complex or fractional powers are skipped, and if none qualify the result is Nothing.
    ''' </summary>
    Public ReadOnly Property order(ByVal var As String) As String
        Get
            Dim maxOrder As String
            Dim maxPow As PowStr
            For Each expr As ExprStr In getExprAll()
                If expr.isComplex Then Return "1000"
                maxPow = expr.numerator.getPower(CChar(var), 1)
                If Not maxPow.insideParen.isComplex Then
                    If Not maxPow.insideParen.getExpr(0).isFraction Then
                        If maxOrder Is Nothing OrElse Val(maxPow.insideParen.str) > Val(maxOrder) Then maxOrder = maxPow.insideParen.str
                    End If
                End If
            Next
            Return maxOrder
        End Get
    End Property
    Public ReadOnly Property a(ByVal var As String) As String
        Get
            Return getCoef(0, var)
        End Get
    End Property
    Public ReadOnly Property b(ByVal var As String) As String
        Get
            Return getCoef(1, var)
        End Get
    End Property
    Public ReadOnly Property c(ByVal var As String) As String
        Get
            ' With more than three terms, c is the concatenated text of the terms from index 2
            ' onward rather than a single number.
            If Me.numberOfTerms > 3 Then
                Dim out As String
                For i = 2 To Me.numberOfTerms - 1
                    out += getExpr(i).str
                Next
                Return out
            Else
                Return getCoef(2, var)
            End If
        End Get
    End Property
    Public ReadOnly Property hasFraction() As Boolean
        Get
            For Each expr As ExprStr In getExprAll()
                If expr.isFraction Then Return True
            Next
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Coefficient of one term of the padded quadratic: numerator value divided by denominator
    ''' value, e.g. 3 over 4 gives 0.75; an index above the term count gives 0. The Double reaches
    ''' a, b and c through implicit conversion to String.
    ''' </summary>
    Private Function getCoef(ByVal which As Integer, ByVal var As String) As Double
        Dim out As Double
        Dim denom As Double
        If which <= numberOfTerms Then
            out = makeQuadratic(var).getExpr(which).numerator.value.ToDouble
            denom = makeQuadratic(var).getExpr(which).denominator.value.ToDouble
        Else
            out = 0
            denom = 1
        End If
        Return out / denom
    End Function
    ''' <summary>
    ''' Pads a quadratic to three terms so a, b and c line up. Two terms get a zero constant when
    ''' the second is linear in var, or a +0x middle term otherwise. One term gets +0x+0, and a
    ''' non-quadratic gives an empty polynomial.
    ''' </summary>
    Private Function makeQuadratic(ByVal var As String) As PolyStr
        If Me.isQuadratic(var) Then
            If Me.numberOfTerms = 3 Then Return New PolyStr(str)
            If Me.numberOfTerms = 2 Then
                If getExpr(1).numerator.getPower(CChar(var), 1).str = "+1" Then
                    Return New PolyStr(getExpr(0).str & getExpr(1).str & "+0")
                Else
                    Return New PolyStr(getExpr(0).str & "+0x" & getExpr(1).str)
                End If
            Else
                Return New PolyStr(getExpr(0).str & "+0x+0")
            End If
        Else
            Return New PolyStr("")
        End If
    End Function
#End Region
    ''' <summary>
    ''' Cleaned strings are compared first. If they differ but both sides have the same term count
    ''' and no complex terms, each side is arranged by SimplePolyOper, stripped of a leading plus,
    ''' cleaned again and compared. An empty string is never equivalent.
    ''' </summary>
    Public ReadOnly Property isEquivalentTo(ByVal poly As PolyStr) As Boolean
        Get
            If str = "" Then Return False
            Dim newPoly As PolyStr = poly
            Dim cleanP As String = New StepHolder(Nothing).cleanIt(str, False)
            Dim cleanNewP As String = New StepHolder(Nothing).cleanIt(newPoly.str, False)
            If cleanP = cleanNewP Then Return True
            If newPoly.numberOfTerms = numberOfTerms Then
                If Not isComplex Then
                    If Not newPoly.isComplex Then
                        Dim p As StepHolder = _
                            New SimplePolyOper(str, probInfo, False, False, False, False, False, True, False, False, False, False, False, False).arrangePoly(False, True)
                        Dim np As StepHolder = _
                            New SimplePolyOper(newPoly.str, probInfo, False, False, False, False, False, True, False, False, False, False, False, False).arrangePoly(False, True)
                        ' An empty arrangement falls back to the original string, so the
                        ' comparison always has text.
                        If p.last <> "" Then
                            cleanP = New ExprStr(p.last).initStr.replaceFrontPlus
                        Else
                            cleanP = initStr.replaceFrontPlus
                        End If
                        If np.last <> "" Then
                            cleanNewP = New ExprStr(np.last).initStr.replaceFrontPlus
                        Else
                            cleanNewP = newPoly.initStr.replaceFrontPlus
                        End If
                        cleanP = New StepHolder(Nothing).cleanIt(cleanP, False)
                        cleanNewP = New StepHolder(Nothing).cleanIt(cleanNewP, False)
                        If cleanP = cleanNewP Then Return True
                    End If
                End If
            End If
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Keeps the real part and flips the sign of the i coefficient, e.g. real part 3 with
    ''' coefficient 4 becomes 3 followed by -4i. One- and two-term cases are split into real and
    ''' imaginary parts; longer ones are rewritten term by term through conjImagTerm. Without an
    ''' imaginary part the same string comes back in a new PolyStr.
    ''' </summary>
    Public Function getComplexConj() As PolyStr
        Dim newPoly As String
        Dim newImagExpr As New ExprStr
        Dim newRealExpr As ExprStr
        If hasImag Then
            If numberOfTerms = 2 Then
                For Each expr As ExprStr In getExprAll()
                    If expr.hasVariable("i") Then
                        newImagExpr = New ExprStr(expr.getExprExceptVar("i"))
                    Else
                        newRealExpr = expr
                    End If
                Next
            ElseIf numberOfTerms = 1 Then
                If hasVariable("i") Then
                    newImagExpr = New ExprStr(getExpr(0).getExprExceptVar("i"))
                    newRealExpr = New ExprStr("")
                Else
                    newImagExpr = New ExprStr("")
                    newRealExpr = getExpr(0)
                End If
            Else
                Dim conj As String = ""
                For Each expr As ExprStr In getExprAll()
                    If expr.hasVariable("i") Then
                        conj &= conjImagTerm(New ExprStr(expr.getExprExceptVar("i")))
                    Else
                        conj &= expr.str
                    End If
                Next
                Return New PolyStr(conj)
            End If
            ' A coefficient of 1 or -1 leaves only the flipped sign before i; any other
            ' coefficient is written as its absolute value after the flipped sign.
            Dim imOp As String
            If newImagExpr.isOne Then
                imOp = "-"
            ElseIf newImagExpr.isNegOne Then
                imOp = "+"
            ElseIf newImagExpr.isNegative Then
                imOp = "+" & newImagExpr.absNoSign
            Else
                imOp = "-" & newImagExpr.absNoSign
            End If
            newPoly = newRealExpr.str & imOp & "i"
        Else
            newPoly = str
        End If
        Return New PolyStr(newPoly)
    End Function
    Private Function conjImagTerm(ByVal coef As ExprStr) As String
        If coef.isOne Then Return "-i"
        If coef.isNegOne Then Return "+i"
        If coef.isNegative Then Return "+" & coef.absNoSign & "i"
        Return "-" & coef.absNoSign & "i"
    End Function
    ''' <summary>
    ''' Gathers the terms whose power of the first variable equals pow, ignoring a leading plus.
    ''' Several matches are merged by factoring out their GCF on that variable, and one match is
    ''' returned as is. No match gives a zero term carrying the requested power, or plain +0 for
    ''' power +0.
    ''' </summary>
    Public Function exprOfPower(ByVal pow As String) As ExprStr
        Dim out As String
        Dim var As String = getVar(0)
        For Each expr As ExprStr In getExprAll()
            If expr.numerator.getPower(CChar(var), 1).initStr.replaceFrontPlus = New MathString(pow).replaceFrontPlus Then
                out &= expr.str
            End If
        Next
        If New PolyStr(out).numberOfTerms > 1 Then
            Dim sp As StepHolder = New SimplePolyOper(out, probInfo, False, False, False, False, False, False, False, False, False, False, False, False).factorGCF(False, False, "", False, False, var)
            Return New ExprStr(sp.last)
        ElseIf out <> "" Then
            Return New ExprStr(out)
        Else
            If pow <> "+0" Then
                Return New ExprStr("+0" & var & "^" & pow & "^")
            Else
                Return New ExprStr("+0")
            End If
        End If

    End Function
    ''' <summary>
    ''' Splitting into terms waits until getExprAll is first called.
    ''' </summary>
    Public Sub New(ByVal inTxt As String)
        MyBase.new(inTxt)
    End Sub
    Public Sub New()

    End Sub
End Class
