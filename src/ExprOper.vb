''' <summary>
''' Routes one expression (a single term, possibly a fraction) to ComplexExprOper when it is
''' complex and to SimpleExprOper otherwise, the way PolyOper routes a polynomial.
''' </summary>
Public Class ExprOper
    Inherits OperBase

    Private _initStr As String
    Private probInfo As ProblemInfo
    Private _dontMultiply As Boolean
    Private _noRational As Boolean
    Private _divideIt As Boolean
    Private _forceToSingle As Boolean
    Private _noImag As Boolean
    Private _noReduce As Boolean
    Private _dontFactor As Boolean
    Private _makeDecimal As Boolean
    Private _noReorder As Boolean
    Private _noExpand As Boolean
    Private _noDoubleTriple As Boolean
    Private _noMinimize As Boolean
    Private _hasMultipleTerms As Boolean
    Private _multiplyIt As Boolean

    Public Sub New(ByVal initStr As String, ByVal pInfo As ProblemInfo, Optional ByVal dontMultiply As Boolean = False, Optional ByVal noRational As Boolean = False, Optional ByVal divideIt As Boolean = False, Optional ByVal forceToSingle As Boolean = False, Optional ByVal noImag As Boolean = False, Optional ByVal noReduce As Boolean = False, Optional ByVal dontFactor As Boolean = False, Optional ByVal makeDecimal As Boolean = False, Optional ByVal noReorder As Boolean = False, Optional ByVal noExpand As Boolean = False, Optional ByVal noDoubleTriple As Boolean = False, Optional ByVal noMinimize As Boolean = False, Optional ByVal hasMultipleTerms As Boolean = False, Optional ByVal multiplyIt As Boolean = False)
        MyBase.New()
        _initStr = initStr
        probInfo = pInfo
        _dontMultiply = dontMultiply
        _noRational = noRational
        _divideIt = divideIt
        _forceToSingle = forceToSingle
        _noImag = noImag
        _noReduce = noReduce
        _dontFactor = dontFactor
        _makeDecimal = makeDecimal
        _noReorder = noReorder
        _noExpand = noExpand
        _noDoubleTriple = noDoubleTriple
        _noMinimize = noMinimize
        _hasMultipleTerms = hasMultipleTerms
        _multiplyIt = multiplyIt
    End Sub

    Public Function simplify() As StepHolder
        ' A single logarithm of a power of its base is evaluated first (log2(8) is 3).
        Dim logSteps As StepHolder = New LogExprOper(_initStr, probInfo, False, False).simplify
        If logSteps.last <> "" AndAlso Not New ExprStr(logSteps.last).hasLog Then Return update(logSteps)
        ' An absolute value of a number (or a complex number) is evaluated (|2-3| is 1).
        If New ExprStr(_initStr).hasABS AndAlso New ComplexAbsExprStr(_initStr).insideAbs.str <> "" AndAlso Not New ComplexAbsExprStr(_initStr).insideAbs.hasVariableNoConst Then Return update(New ComplexAbsExprOper(_initStr, probInfo).simplify)
        If isComplex() Then Return update(complexOper.simplify)
        ' Text of several terms (a sum, not a product) is not one expression: it is simplified as a
        ' polynomial.
        For Each term As ExprStr In New PolyStr(_initStr).getExprAll
            If term.id > 0 And (term.oper = "+" Or term.oper = "-") Then Return update(New PolyOper(_initStr, probInfo).simplify)
        Next
        ' A number raised to a single log (10^log(x)^ is x) is simplified even where exponents are
        ' not expanded: SimpleExprOper reads a^log_a(b) only while it removes exponents.
        Dim ex As New ExprStr(_initStr)
        If _noExpand AndAlso Not ex.isFraction AndAlso ex.numerator.vars = "" AndAlso ex.numerator.value.hasExp AndAlso ex.numerator.value.power.hasLog Then
            Return update(New SimpleExprOper(_initStr, probInfo, _noReduce, _noImag, _makeDecimal, False).simplify)
        End If
        Return update(simpleOper.simplify)
    End Function

    Public Function factor() As StepHolder
        If isComplex() Then Return update(complexOper.factor)
        Return update(simpleOper.factor)
    End Function

    ''' <summary>
    ''' Only complex expressions have extra parentheses to remove.
    ''' </summary>
    Public Function removeExtraParen() As StepHolder
        If isComplex() Then Return update(complexOper.removeExtraParen)
        Return New StepHolder(Nothing)
    End Function

    Public Function simplifyForLimit(ByVal var As String) As StepHolder
        If isComplex() Then Return update(complexOper.simplifyForLimit(var))
        Return update(simpleOper.simplifyForLimit(var))
    End Function

    Public Function evaluateLimit(ByVal lim As String, ByVal var As String) As StepHolder
        If isComplex() Then Return update(complexOper.evaluateLimit(lim, var))
        Return update(simpleOper.evaluateLimit(lim, var))
    End Function

    Public Function checkConvergent(ByVal var As String, ByVal start As String, ByVal lim As String) As StepHolder
        If isComplex() Then Return update(complexOper.checkConvergent(var, start, lim))
        Return update(simpleOper.checkConvergent(var, start, lim))
    End Function

    Public Function derivative(ByVal var As String, ByVal implicit As ImplicitInfo, ByVal usedName As ArrayList) As StepHolder
        If isComplex() Then Return update(complexOper.derivative(var, implicit, usedName))
        Return update(simpleOper.derivative(var, implicit, usedName))
    End Function

    Public Function integrate(ByVal var As String, ByVal intStr As IntegralStr, ByVal noBar As Boolean) As StepHolder
        If isComplex() Then Return update(complexOper.integrate(var, intStr, noBar))
        Return update(simpleOper.integrate(var, intStr, noBar))
    End Function

    Public Function expandExpToExpr(ByVal pow As PowStr) As StepHolder
        If isComplex() Then Return update(complexOper.expandExpToExpr(pow))
        Return update(simpleOper.expandExpToExpr(pow))
    End Function

    ''' <summary>
    ''' Problem.convertToRadical hands over the whole problem: text of several terms ("2c*-c",
    ''' "2x^3*x^3+x^3/(-3x^3)") is simplified as a polynomial, as PolyOper does it, and so is a
    ''' complex term, whose brackets ("(2x^2)^3" gives "(8x^6)") PolyOper removes at the end.
    ''' </summary>
    Public Function convertToRadical() As StepHolder
        If New PolyStr(_initStr).numberOfTerms > 1 Then Return update(New PolyOper(_initStr, probInfo).simplify)
        If isComplex() Then Return update(New PolyOper(_initStr, probInfo).simplify)
        Return update(simpleOper.convertToRadical)
    End Function

    Private Function isComplex() As Boolean
        Return New ExprStr(_initStr).isComplex
    End Function

    ''' <summary>
    ''' ComplexExprOper has one flag, noMultiply, for multiplying out and for rationalizing. The
    ''' per-term passes of ComplexPolyOper always say dontMultiply, so rationalizing (3/~2 is
    ''' 3~2/2) is switched off only when noRational says so too, or when noExpand says the term is
    ''' to stay as it stands: simplifyInside simplifies a factor's one-term inside that way, and
    ''' multiplying it out there undoes the common factor just taken out ((-2(x+2))^2/9).
    ''' </summary>
    Private Function complexOper() As ComplexExprOper
        Return New ComplexExprOper(_initStr, probInfo, _dontMultiply And (_noRational Or _noExpand), _divideIt, _forceToSingle, _noReduce, _dontFactor, _noReorder, _noExpand, _noDoubleTriple, _noMinimize, _hasMultipleTerms, _multiplyIt)
    End Function

    Private Function simpleOper() As SimpleExprOper
        Return New SimpleExprOper(_initStr, probInfo, _noReduce, _noImag, _makeDecimal, _noExpand)
    End Function

    ''' <summary>
    ''' Like PolyOper, the expression held becomes the last step, when there is one.
    ''' </summary>
    Private Function update(ByVal steps As StepHolder) As StepHolder
        If steps.last <> "" Then _initStr = steps.last
        Return steps
    End Function
End Class
