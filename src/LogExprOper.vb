''' <summary>
''' Operator for one expression that holds logarithms: factoring, simplifying, limits and the
''' rewriting of k*log(x) as log(x^k) used by equal-base log equations.
''' </summary>
Public Class LogExprOper
    Inherits ExprOperBase

    Private _initStr As String
    ' Every call passes False for both flags; their meaning is not visible from the callers.
    Private _flag1 As Boolean
    Private _flag2 As Boolean

    Public Sub New(ByVal initStr As String, ByVal pInfo As ProblemInfo, ByVal flag1 As Boolean, ByVal flag2 As Boolean)
        MyBase.New()
        _initStr = initStr
        probInfo = pInfo
        _flag1 = flag1
        _flag2 = flag2
    End Sub

    ''' <summary>
    ''' Factors the argument of each logarithm; an empty holder when no argument factors.
    ''' </summary>
    Public Function factor() As StepHolder
        Dim R As New StepHolder(Nothing)
        Dim newStr As String = _initStr
        For Each term As ComplexExprStr In New ComplexPolyStr(_initStr).getExprAll
            For i As Integer = 0 To term.numerator.factorCount - 1
                Dim f As FactorStr = term.numerator.getFactor(i)
                If f.isLogFactor Then
                    Dim fSteps As StepHolder = New PolyOper(f.insideParen.str, probInfo).factor
                    If fSteps.last <> "" And fSteps.last <> f.insideParen.str Then
                        newStr = newStr.Replace(f.str, logWith(f, fSteps.last))
                    End If
                End If
            Next
        Next
        If newStr <> _initStr Then
            R.add(newStr, "Factor the expression inside the logarithm.", 1)
            _initStr = newStr
        End If
        Return R
    End Function

    ''' <summary>
    ''' Simplifies the argument of a single logarithm; a number that is a whole power of the base
    ''' gives that power.
    ''' </summary>
    Public Function simplify() As StepHolder
        Dim R As New StepHolder(Nothing)
        Dim cf As New ComplexFactorStr(_initStr)
        If cf.factorCount = 1 AndAlso cf.getFactor(0).isLogFactor Then
            Dim f As FactorStr = cf.getFactor(0)
            Dim inside As String = f.insideParen.str
            Dim inSteps As StepHolder = New PolyOper(inside, probInfo).simplify
            If inSteps.last <> "" And inSteps.last <> inside Then
                inside = inSteps.last
                R.add(cf.frontTerm.str & logWith(f, inside), "Simplify the expression inside the logarithm.", 2)
            End If
            Dim base As String = logBase(f)
            If IsNumeric(base) And IsNumeric(inside) Then
                If CDbl(base) > 0 And CDbl(base) <> 1 And CDbl(inside) > 0 Then
                    Dim power As Double = Math.Log(CDbl(inside)) / Math.Log(CDbl(base))
                    If Math.Abs(power - Math.Round(power)) < 0.000000001 Then
                        Dim pStr As String = CStr(Math.Round(power))
                        R.add(New PolyOper(cf.frontTerm.str & "(" & pStr & ")", probInfo).simplify.last(pStr), "Since #" & base & "^" & pStr & "^=" & inside & "#, the logarithm is #" & pStr & "#.", 1)
                    End If
                End If
            End If
        End If
        If R.last <> "" Then _initStr = R.last
        Return R
    End Function

    ''' <summary>
    ''' The limit of a single logarithm: the limit of its argument, taken inside the logarithm. An
    ''' argument that approaches 0 gives -INFINITY and one that grows without bound INFINITY.
    ''' </summary>
    Public Function evaluateLimit(ByVal lim As String, ByVal var As String) As StepHolder
        Dim R As New StepHolder(Nothing)
        Dim cf As New ComplexFactorStr(_initStr)
        If cf.factorCount = 1 AndAlso cf.getFactor(0).isLogFactor Then
            Dim f As FactorStr = cf.getFactor(0)
            Dim inLim As String = New PolyOper(f.insideParen.str, probInfo).evaluateLimit(lim, var).last
            If inLim = "" Then inLim = f.insideParen.evaluate(var, lim, False)
            Dim inVal As String = New MathString(inLim).replaceFrontPlus
            If inVal = "0" Then
                R.add("-INFINITY", "As #" & var & "# approaches #" & lim & "#, the argument of the logarithm approaches #0#, so the logarithm approaches #-INFINITY#.", 1)
            ElseIf inVal = "INFINITY" Then
                R.add("+INFINITY", "As #" & var & "# approaches #" & lim & "#, the argument of the logarithm grows without bound, and so does the logarithm.", 1)
            Else
                R.add(cf.frontTerm.str & logWith(f, inLim), "Take the limit of the argument of the logarithm as #" & var & "# approaches #" & lim & "#.", 1)
                _initStr = R.last
                R.merge(simplify)
            End If
        End If
        Return R
    End Function

    ''' <summary>
    ''' Rewrites each k*log(x) as log(x^k).
    ''' </summary>
    Public Function pullInFactors(ByVal flag1 As Boolean, ByVal flag2 As Boolean) As StepHolder
        Dim R As New StepHolder(Nothing)
        Dim cf As New ComplexFactorStr(_initStr)
        If cf.factorCount = 1 AndAlso cf.getFactor(0).isLogFactor AndAlso cf.frontTerm.str <> "" AndAlso Not cf.frontTerm.isOne Then
            Dim f As FactorStr = cf.getFactor(0)
            Dim k As String = New MathString(cf.frontTerm.str).replaceFrontPlus
            R.add(logWith(f, "(" & f.insideParen.str & ")^" & k & "^"), "Use the power rule of logarithms, #k*log(x)=log(x^k^)#, to move the coefficient #" & k & "# inside the logarithm.", 1)
            _initStr = R.last
        End If
        Return R
    End Function

    ''' <summary>
    ''' The logarithm f with inside as its argument.
    ''' </summary>
    Private Function logWith(ByVal f As FactorStr, ByVal inside As String) As String
        Return f.beforeParen & f.getOpenParenType & inside & f.getCloseParenType & f.afterParen
    End Function

    ''' <summary>
    ''' The base of the logarithm f: the text between the base marks, "10" without them.
    ''' </summary>
    Private Function logBase(ByVal f As FactorStr) As String
        Dim b As String = f.beforeParen
        If b.IndexOf(ChrW(2)) >= 0 And b.IndexOf(ChrW(3)) > b.IndexOf(ChrW(2)) Then
            Return b.Substring(b.IndexOf(ChrW(2)) + 1, b.IndexOf(ChrW(3)) - b.IndexOf(ChrW(2)) - 1)
        End If
        Return "10"
    End Function
End Class
