''' <summary>
''' Base of every operator that is used through IOperations or IPolyOperations. It implements
''' every interface member privately, so that a subclass implements only the members it has and
''' restates Implements IOperations for them; the others fall back to the defaults here.
''' </summary>
Public MustInherit Class OperBase
    Implements IPolyOperations

    ''' <summary>
    ''' Backing field of IOperations.dontSimplifyTerms; OperBase only stores it here.
    ''' </summary>
    Private _dontSimplifyTerms As Boolean

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Substitutes val for the variable var in str. The last step is the substituted expression,
    ''' not yet simplified.
    ''' </summary>
    Public Function evaluate(ByVal str As MathString, ByVal var As String, ByVal val As String) As StepHolder
        Dim R As New StepHolder(Nothing)
        ' The value goes in with its sign inside parentheses, as every term carries one: x with
        ' 2 gives (+2).
        If val <> "" AndAlso "+-".IndexOf(val.Chars(0)) < 0 Then val = "+" & val
        Dim newStr As String = replaceVariable(str.str, var, "(" & val & ")")
        ' This first step is the raw substitution; the check below may add a second step whose
        ' text is "Division by 0".
        R.add(newStr, "Replace #" & var & "# with #" & val & "#.", 1)

        ' A denominator that the value makes zero ends the evaluation, so that divideByZero tells
        ' the caller not to simplify.
        For Each term As ComplexExprStr In New ComplexPolyStr(newStr).getExprAll
            ' Only fractions whose denominator hasVariableNoConst reports False are evaluated, and
            ' only a numeric result of exactly 0 counts; the first such term stops the scan, so at
            ' most one division step is added.
            If term.isFraction AndAlso Not term.denominator.hasVariableNoConst Then
                Dim denVal As String = term.denominator.makeDecimalAndSimplify(False)
                If IsNumeric(denVal) AndAlso CDbl(denVal) = 0 Then
                    R.add("Division by 0", "The problem cannot be solved because the expression #" & newStr & "# has a #0# in the denominator.  Division by #0# is undefined.", 1)
                    Exit For
                End If
            End If
        Next
        Return R
    End Function

    ''' <summary>
    ''' txt with every occurrence of the variable var replaced by val. Function codes (the three
    ''' letters after "@"), one-letter tags such as "<F>" and upper-case words (INFINITY, PLUSC ...)
    ''' are not variables and stay as they are.
    ''' </summary>
    Private Function replaceVariable(ByVal txt As String, ByVal var As String, ByVal val As String) As String
        ' Walks txt once; at each position it first measures a protected run (function code, tag
        ' or upper-case word) and copies it whole, and only otherwise tries to match var by
        ' ordinal comparison.
        Dim sb As New System.Text.StringBuilder
        Dim i As Integer = 0
        Dim wordEnd As Integer
        While i < txt.Length
            If txt.Chars(i) = "@"c Then
                ' "@" plus its three-letter code is four characters, cut short at the end of the
                ' text.
                wordEnd = Math.Min(i + 4, txt.Length)
            ElseIf txt.Chars(i) = "<"c AndAlso i + 2 < txt.Length AndAlso Char.IsLetter(txt.Chars(i + 1)) AndAlso txt.Chars(i + 2) = ">"c Then
                wordEnd = i + 3
            Else
                wordEnd = i
                While wordEnd < txt.Length AndAlso Char.IsUpper(txt.Chars(wordEnd))
                    wordEnd += 1
                End While
                ' A single capital letter is not a word, so an upper-case variable such as X can
                ' still be replaced, while INFINITY or PLUSC is copied untouched.
                If wordEnd - i < 2 Then wordEnd = i
            End If
            ' A protected run is skipped as a whole, so a letter inside it, such as the s of the
            ' code in "@sin", is never taken for the variable s.
            If wordEnd > i Then
                sb.Append(txt, i, wordEnd - i)
                i = wordEnd
            ElseIf String.CompareOrdinal(txt, i, var, 0, var.Length) = 0 Then
                ' A variable already in its own parentheses, as in "@sin(x)&", gets no second pair.
                If i > 0 AndAlso txt.Chars(i - 1) = "("c AndAlso i + var.Length < txt.Length AndAlso txt.Chars(i + var.Length) = ")"c Then
                    sb.Append(val.Substring(1, val.Length - 2))
                Else
                    sb.Append(val)
                End If
                i += var.Length
            Else
                sb.Append(txt.Chars(i))
                i += 1
            End If
        End While
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Calls the public method of the same name on this object, for interface members that the
    ''' class does not implement; an empty StepHolder when the class has no such method.
    ''' </summary>
    Private Function forward(ByVal name As String, ByVal ParamArray args() As Object) As StepHolder
        ' CallByName binds late on Me, so a public method of the subclass with this name and a
        ' fitting argument list is what runs; a missing member gives an empty StepHolder, while
        ' any other exception, or a result that is not a StepHolder, still propagates.
        Try
            Return CType(CallByName(Me, name, CallType.Method, args), StepHolder)
        Catch ex As MissingMemberException
            Return New StepHolder(Nothing)
        End Try
    End Function

    ''' <summary>
    ''' The only member not forwarded: the flag is kept on the base object itself.
    ''' </summary>
    Private Property IOperations_dontSimplifyTerms() As Boolean Implements IOperations.dontSimplifyTerms
        Get
            Return _dontSimplifyTerms
        End Get
        Set(ByVal Value As Boolean)
            _dontSimplifyTerms = Value
        End Set
    End Property

    ''' <summary>
    ''' Each member below forwards to a public method named like the interface member, passing its
    ''' arguments in the same order.
    ''' </summary>
    Private Function IOperations_factor() As StepHolder Implements IOperations.factor
        Return forward("factor")
    End Function

    Private Function IOperations_simplify() As StepHolder Implements IOperations.simplify
        Return forward("simplify")
    End Function

    Private Function IOperations_simplifyForLimit(ByVal var As String) As StepHolder Implements IOperations.simplifyForLimit
        Return forward("simplifyForLimit", var)
    End Function

    Private Function IOperations_evaluateLimit(ByVal lim As String, ByVal var As String) As StepHolder Implements IOperations.evaluateLimit
        Return forward("evaluateLimit", lim, var)
    End Function

    ''' <summary>
    ''' IOperations.derivative and IPolyOperations.derivative both forward to "derivative", with
    ''' three and four arguments, so which public overload runs depends on the argument count.
    ''' </summary>
    Private Function IOperations_derivative(ByVal var As String, ByVal implicit As ImplicitInfo, ByVal usedName As ArrayList) As StepHolder Implements IOperations.derivative
        Return forward("derivative", var, implicit, usedName)
    End Function

    Private Function IOperations_checkConvergent(ByVal var As String, ByVal start As String, ByVal lim As String) As StepHolder Implements IOperations.checkConvergent
        Return forward("checkConvergent", var, start, lim)
    End Function

    Private Function IOperations_integrate(ByVal var As String, ByVal intStr As IntegralStr, ByVal noBar As Boolean) As StepHolder Implements IOperations.integrate
        Return forward("integrate", var, intStr, noBar)
    End Function

    Private Function IOperations_removeExtraParen() As StepHolder Implements IOperations.removeExtraParen
        Return forward("removeExtraParen")
    End Function

    Private Function IOperations_reduce() As StepHolder Implements IOperations.reduce
        Return forward("reduce")
    End Function

    ''' <summary>
    ''' The optional argument is always passed on explicitly, so the target method receives
    ''' forceArrange even when the caller left it out.
    ''' </summary>
    Private Function IOperations_simplifyInside(Optional ByVal forceArrange As Boolean = False) As StepHolder Implements IOperations.simplifyInside
        Return forward("simplifyInside", forceArrange)
    End Function

    Private Function IOperations_convertToExp() As StepHolder Implements IOperations.convertToExp
        Return forward("convertToExp")
    End Function

    Private Function IOperations_implicitDerivative(ByVal implicit As ImplicitInfo) As StepHolder Implements IOperations.implicitDerivative
        Return forward("implicitDerivative", implicit)
    End Function

    Private Function IOperations_simplifyPolyOper(ByVal noReorder As Boolean) As StepHolder Implements IOperations.simplifyPolyOper
        Return forward("simplifyPolyOper", noReorder)
    End Function

    Private Function IOperations_identifyDegree(ByVal var As String) As StepHolder Implements IOperations.identifyDegree
        Return forward("identifyDegree", var)
    End Function

    Private Function IOperations_getGCF(Optional ByVal valOnly As Boolean = False) As StepHolder Implements IOperations.getGCF
        Return forward("getGCF", valOnly)
    End Function

    Private Function IOperations_checkIndeterminate(ByVal str As String) As StepHolder Implements IOperations.checkIndeterminate
        Return forward("checkIndeterminate", str)
    End Function

    Private Function IOperations_inverseLimit(ByVal lim As String, ByVal var As String) As StepHolder Implements IOperations.inverseLimit
        Return forward("inverseLimit", lim, var)
    End Function

    Private Function IOperations_sumDifference() As StepHolder Implements IOperations.sumDifference
        Return forward("sumDifference")
    End Function

    Private Function IOperations_checkForPythagIdentity() As StepHolder Implements IOperations.checkForPythagIdentity
        Return forward("checkForPythagIdentity")
    End Function

    Private Function IOperations_multiplyOutExpr(ByVal numOnly As Boolean, ByVal denOnly As Boolean) As StepHolder Implements IOperations.multiplyOutExpr
        Return forward("multiplyOutExpr", numOnly, denOnly)
    End Function

    Private Function IOperations_subInPhy() As StepHolder Implements IOperations.subInPhy
        Return forward("subInPhy")
    End Function

    Private Function IOperations_synDiv() As StepHolder Implements IOperations.synDiv
        Return forward("synDiv")
    End Function

    Private Function IOperations_completeTheSquare(Optional ByVal dontTakeRoot As Boolean = False) As StepHolder Implements IOperations.completeTheSquare
        Return forward("completeTheSquare", dontTakeRoot)
    End Function

    Private Function IPolyOperations_multiply() As StepHolder Implements IPolyOperations.multiply
        Return forward("multiply")
    End Function

    Private Function IPolyOperations_derivative(ByVal var As String, ByVal implicit As ImplicitInfo, ByVal usedName As ArrayList, ByVal noFirstStep As Boolean) As StepHolder Implements IPolyOperations.derivative
        Return forward("derivative", var, implicit, usedName, noFirstStep)
    End Function

    Private Function IPolyOperations_derivativeEach(ByVal var As String, ByVal implicit As ImplicitInfo, ByVal usedName As ArrayList, ByVal noFirstStep As Boolean) As StepHolder Implements IPolyOperations.derivativeEach
        Return forward("derivativeEach", var, implicit, usedName, noFirstStep)
    End Function

    ''' <summary>
    ''' nthDerivative passes usedName before implicit, the reverse of derivative's order, so the
    ''' public method must accept them in this order.
    ''' </summary>
    Private Function IPolyOperations_nthDerivative(ByVal n As Integer, ByVal var As String, ByVal usedName As ArrayList, ByVal implicit As ImplicitInfo, ByVal noFirstStep As Boolean) As StepHolder Implements IPolyOperations.nthDerivative
        Return forward("nthDerivative", n, var, usedName, implicit, noFirstStep)
    End Function

    Private Function IPolyOperations_combineToSingle() As StepHolder Implements IPolyOperations.combineToSingle
        Return forward("combineToSingle")
    End Function

    Private Function IPolyOperations_findLCM() As StepHolder Implements IPolyOperations.findLCM
        Return forward("findLCM")
    End Function

    Private Function IPolyOperations_findDegree(ByVal var As String) As StepHolder Implements IPolyOperations.findDegree
        Return forward("findDegree", var)
    End Function

    Private Function IPolyOperations_integrateEach(ByVal var As String, ByVal intStr As IntegralStr, ByVal noBar As Boolean) As StepHolder Implements IPolyOperations.integrateEach
        Return forward("integrateEach", var, intStr, noBar)
    End Function

    Private Function IPolyOperations_createComposite() As StepHolder Implements IPolyOperations.createComposite
        Return forward("createComposite")
    End Function

    Private Function IPolyOperations_multiplyOutEach() As StepHolder Implements IPolyOperations.multiplyOutEach
        Return forward("multiplyOutEach")
    End Function

End Class
