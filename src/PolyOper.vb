' Routes algebra and calculus operations on an expression string to a specialised operator, chosen
' by the expression's shape. ComplexPolyOper handles expressions that ComplexPolyStr reports as
' complex and SimplePolyOper handles the rest, while TrigPolyOper, LogExprOper and
' ComplexFactorOper cover the trig, log and single-term factoring cases. Each operation gathers
' the helpers' StepHolder output into one step list. After most stages it rebuilds cPolyTxt from
' the last step, so later stages and later calls on the same instance work on the newest form.
' When a stage turns a simple expression complex, or the reverse, the matching operator runs next
' to finish the job. Instances built with the two-argument constructor also read and fill the
' shared gCompleted cache of factor and simplify steps, keyed by the starting string.
Imports algebra2Solved06.RegExpr

Public Class PolyOper
    Inherits OperBase
    Implements IPolyOperations

    ''' <summary>
    ''' The current expression. Most operations replace it with their latest result, so an instance
    ''' carries state across calls: calling multiply and then factor factors the multiplied form,
    ''' not the original text.
    ''' </summary>
    Private cPolyTxt As ComplexPolyStr
    Private _factorOpenParenType As String
    Public Property factorOpenParenType() As String
        Get
            ' An unset backing field is Nothing, which VB treats as equal to "", so an unassigned
            ' property yields the ordinary round bracket; the close-paren property below works the
            ' same way.
            If _factorOpenParenType = "" Then
                Return "("
            Else : Return _factorOpenParenType
            End If
        End Get
        Set(ByVal Value As String)
            _factorOpenParenType = Value
        End Set
    End Property
    Private _factorCloseParenType As String
    Public Property factorCloseParenType() As String
        Get
            If _factorCloseParenType = "" Then
                Return ")"
            Else : Return _factorCloseParenType
            End If
        End Get
        Set(ByVal Value As String)
            _factorCloseParenType = Value
        End Set
    End Property
    ''' <summary>
    ''' Option flags from the long constructor. They are passed positionally into helper
    ''' constructors, so each argument's position in those calls decides which helper option it
    ''' controls.
    ''' </summary>
    Private _forceToSingle As Boolean = False
    Private _orig As Boolean
    Private _divideIt As Boolean
    Private _dontMultiply As Boolean = False
    Private _noRational As Boolean
    Private _noArrange As Boolean
    Private _dontFactor As Boolean
    Private _noDiffOfSquares As Boolean
    Private _noDoubleTriple As Boolean
    Private _noMinimize As Boolean
    Private _noExpand As Boolean
    Private _forceArrange As Boolean
    Private _noSinCos As Boolean
    Private _multiplyOut As Boolean
    ''' <summary>
    ''' Set only by the two-argument constructor. When True, factor, multiply and simplifyIt look up
    ''' and store results in the gCompleted cache.
    ''' </summary>
    Private noVariables As Boolean = False
    Private probInfo As ProblemInfo

    ''' <summary>
    ''' Short form: every other option keeps its default. _noDoubleTriple is set True to match the
    ''' long constructor's default, and the cache is switched on through noVariables.
    ''' </summary>
    Public Sub New(ByVal initStr As String, ByVal pInfo As ProblemInfo)
        cPolyTxt = New ComplexPolyStr(initStr)
        noVariables = True
        _noDoubleTriple = True
        probInfo = pInfo
        checkStackTrace(300)
    End Sub

    ''' <summary>
    ''' VB overload resolution prefers the two-parameter constructor when only two arguments are
    ''' given, so this one is reached only when at least one optional argument is passed.
    ''' noVariables stays False here, so instances built this way never touch gCompleted.
    ''' </summary>
    Public Sub New(ByVal initStr As String, ByVal pInfo As ProblemInfo, Optional ByVal dontMultiply As Boolean = False, Optional ByVal forceToSingle As Boolean = False, Optional ByVal noRational As Boolean = False, Optional ByVal orig As Boolean = False, Optional ByVal divideIt As Boolean = False, Optional ByVal noArrange As Boolean = False, Optional ByVal dontFactor As Boolean = False, Optional ByVal noExpand As Boolean = False, Optional ByVal noDoubleTriple As Boolean = True, Optional ByVal noMinimize As Boolean = False, Optional ByVal forceArrange As Boolean = False, Optional ByVal noSinCos As Boolean = False, Optional ByVal multiplyOut As Boolean = False)
        MyBase.new()
        cPolyTxt = New ComplexPolyStr(initStr)
        _dontMultiply = dontMultiply
        _forceToSingle = forceToSingle
        _noRational = noRational
        _divideIt = divideIt
        _noArrange = noArrange
        _noMinimize = noMinimize
        _orig = orig
        _noSinCos = noSinCos
        _dontFactor = dontFactor
        _noDoubleTriple = noDoubleTriple
        _noExpand = noExpand
        _forceArrange = forceArrange
        _multiplyOut = multiplyOut
        probInfo = pInfo
    End Sub
    ''' <summary>
    ''' Compares the current call-stack depth with n; simplify passes 300 and integrate passes 100.
    ''' </summary>
    Public Sub checkStackTrace(ByVal n As Integer)
        Dim strTrace As New System.Diagnostics.StackTrace(True)
        Dim stackArray As ArrayList
        If strTrace.FrameCount > n Then : stackArray.Add(0)
        End If
    End Sub
    Public Sub checkFunctionDepth(ByVal n As Integer, ByVal func As String)
    End Sub
    ''' <summary>
    ''' Delegates to the complex or simple operator with every option False, whatever this
    ''' instance's flags are, and then adopts the last step as the new expression.
    ''' </summary>
    Public Function checkConvergent(ByVal var As String, ByVal start As String, ByVal lim As String) As StepHolder Implements IPolyOperations.checkConvergent
        Dim tempSteps As New StepHolder(Nothing)
        If cPolyTxt.isComplex Then
            tempSteps.merge(New ComplexPolyOper(cPolyTxt.str, probInfo, False, False, False, False, False, False, False, False, False, False, False).checkConvergent(var, start, lim))
        Else
            tempSteps.merge(New SimplePolyOper(cPolyTxt.str, probInfo, False, False, False, False, False, False, False, False, False, False, False, False).checkConvergent(var, start, lim))
        End If
        If tempSteps.last <> "" Then
            cPolyTxt = New ComplexPolyStr(tempSteps.last)
        End If
        Return tempSteps
    End Function
    ''' <summary>
    ''' Only a complex expression with nested parentheses is passed on; otherwise an empty
    ''' StepHolder comes back. Unlike most methods, this one does not update cPolyTxt with the
    ''' result.
    ''' </summary>
    Public Function removeExtraParen() As StepHolder Implements IOperations.removeExtraParen
        Dim outSteps As New StepHolder(Nothing)
        If cPolyTxt.isComplex And cPolyTxt.parenDepth > 0 Then
            outSteps = New ComplexPolyOper(cPolyTxt.str, probInfo, _dontMultiply, _noRational, _divideIt, _forceToSingle, _orig, _dontFactor, False, _noExpand, _noDoubleTriple, _noMinimize, False).removeExtraParen()
        End If
        Return outSteps
    End Function
    ''' <summary>
    ''' Factors the current expression. Expressions without variables are sent to simplify, single
    ''' complex terms go through factor-level helpers, and the rest go through the polynomial
    ''' operators, switching between complex and simple as the form changes.
    ''' </summary>
    Public Function factor() As StepHolder Implements IPolyOperations.factor
        Dim tempSteps As New StepHolder(Nothing)
        Dim ctr As Integer
        Dim origStr As String = cPolyTxt.str
        checkFunctionDepth(25, "factor")
        ' Cached factor steps for the same string are returned directly, with no further work.
        If noVariables Then
            If gCompleted.didFactor(cPolyTxt.str) Then
                tempSteps = gCompleted.getFactorSteps(cPolyTxt.str)
                Return tempSteps
            End If
        End If
        ' With no variable present there is nothing to factor, so the expression is simplified
        ' instead.
        If Not cPolyTxt.hasVariable Then
            tempSteps.merge(simplify())
            Return tempSteps
        End If

        If cPolyTxt.isComplex Then
            ' A single complex term with no fraction is factored as a product of factors rather
            ' than as a sum of terms.
            If cPolyTxt.numberOfTerms = 1 And Not cPolyTxt.hasFraction Then
                Dim tempCF As New ComplexFactorStr(cPolyTxt.str)
                ' An expression that is already one factor and counts as factored produces an
                ' empty StepHolder, which callers see as "no change".
                If tempCF.factorCount = 1 And tempCF.isFactored(cPolyTxt.hasFraction) Then
                    ' skip it
                    Return tempSteps
                ElseIf cPolyTxt.hasLog Then
                    tempSteps.merge(New LogExprOper(cPolyTxt.str, probInfo, False, False).factor())
                ElseIf Not tempCF.factorResult Is Nothing Then
                    tempSteps.merge(tempCF.factorResult)
                Else
                    tempSteps.merge(New ComplexFactorOper(cPolyTxt.str, probInfo, cPolyTxt.hasFraction, False).factor())
                End If
                ' A second factoring pass runs on the first result. Its steps are merged only when
                ' they change the final string, so a pass that returns the same text adds no
                ' repeated steps.
                If tempSteps.last <> "" Then
                    If cPolyTxt.hasLog Then
                        Dim tempSteps2 As StepHolder = New LogExprOper(tempSteps.last, probInfo, False, False).factor()
                        If tempSteps2.last <> tempSteps.last Then
                            tempSteps.merge(tempSteps2)
                        End If
                    Else
                        Dim tempSteps2 As StepHolder = New ComplexFactorOper(tempSteps.last, probInfo, cPolyTxt.hasFraction, False).factor()
                        If tempSteps2.last <> tempSteps.last Then
                            tempSteps.merge(tempSteps2)
                        End If
                    End If
                End If
            Else
                ' Multi-term complex case: of this instance's options, only _forceToSingle is
                ' passed on.
                Dim c As New ComplexPolyOper(cPolyTxt.str, probInfo, False, False, False, _forceToSingle, False, False, False, False, False, False, False)
                Dim stepsC As StepHolder = c.factor()
                tempSteps.merge(stepsC)
                If tempSteps.last <> "" Then
                    cPolyTxt = New ComplexPolyStr(tempSteps.last)
                End If
                ' If complex factoring reduced the expression to simple form, SimplePolyOper
                ' finishes it. Here cPolyTxt is rebuilt from the last step even when that step is
                ' empty.
                If Not cPolyTxt.isComplex Then
                    Dim s As New SimplePolyOper(cPolyTxt.str, probInfo, _forceToSingle, _orig, False, False, False, False, False, False, False, False, False, False)
                    tempSteps.merge(s.factor())
                    cPolyTxt = New ComplexPolyStr(tempSteps.last)
                End If
            End If
        Else
            ' Simple case. Whenever SimplePolyOper.factor yields a non-empty last step, factor is
            ' called again on that result. The recursion stops once a pass returns an empty last
            ' step, or the new form takes one of the earlier exits.
            Dim s As New SimplePolyOper(cPolyTxt.str, probInfo, _forceToSingle, _orig, False, False, False, _forceArrange, False, False, False, False, False, False)
            tempSteps.merge(s.factor())
            If tempSteps.last <> "" Then
                cPolyTxt = New ComplexPolyStr(tempSteps.last)
                tempSteps.merge(factor())
            End If
        End If
        Return tempSteps
    End Function

    ''' <summary>
    ''' Numeric equivalence test. Each variable of the current expression, not of startStr, gets one
    ''' random value that is substituted into both strings before they are evaluated. Example: with
    ''' x drawn as 3.2, "x^2-1" and "(x-1)(x+1)" both give 9.24, so the result is True.
    ''' </summary>
    Public Function checkIt(ByVal startStr As String, ByVal endStr As String) As Boolean
        ' Mixed numbers, imaginary parts and factorials are not evaluated, and such expressions
        ' always pass as True.
        If Not cPolyTxt.hasMixedNumber And Not cPolyTxt.hasImag And Not cPolyTxt.hasFactorial Then
            Dim testExpr As New GraphEvaluate
            Dim test As New Example
            Dim startExpr As String = testExpr.formatForEval(startStr)
            Dim endExpr As String = testExpr.formatForEval(endStr)
            For Each v As String In cPolyTxt.varList()
                ' Rnd returns a Single in [0,1), so each value lies in [0,10). The same value
                ' replaces the variable in both strings, and it is wrapped in parentheses so
                ' negative powers and products stay grouped.
                Dim rv As Single = Rnd() * 10
                startExpr = startExpr.Replace(v, "(" & rv & ")")
                endExpr = endExpr.Replace(v, "(" & rv & ")")
            Next
            Dim val1 As Double = basEffects.EvaluateExpression(startExpr)
            Dim val2 As Double = basEffects.EvaluateExpression(endExpr)
            ' Rounding to three decimals absorbs floating-point differences between algebraically
            ' equal forms.
            If System.Math.Round(val1, 3) <> System.Math.Round(val2, 3) Then
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Multiplies out the expression and then simplifies, alternating between the complex and
    ''' simple operators as the form changes. A final trig pass runs when the result differs from
    ''' the input.
    ''' </summary>
    Public Function multiply() As StepHolder Implements IPolyOperations.multiply
        Dim origStr As String = cPolyTxt.str
        Dim tempSteps As New StepHolder(Nothing)
        Dim steps As New StepHolder(Nothing)
        ' An expression already marked Undefined produces empty steps and is left alone.
        If cPolyTxt.str.IndexOf("Undefined") >= 0 Then
            Return tempSteps
        End If
        ' Uses the same cache entries as simplifyIt, keyed by the original string, so a stored
        ' result serves both methods.
        If noVariables Then
            If gCompleted.didSimplify(cPolyTxt.str) Then
                tempSteps = gCompleted.getSimplifySteps(origStr)
                Return tempSteps
            End If
        End If
        If cPolyTxt.isComplex Then
            Dim c As New ComplexPolyOper(cPolyTxt.str, probInfo, _dontMultiply, _noRational, _divideIt, _forceToSingle, _orig, _dontFactor, False, _noExpand, _noDoubleTriple, _noMinimize, _multiplyOut)
            steps = c.multiply()
            tempSteps.merge(steps)
            ' Early returns on completion or an indeterminate form leave cPolyTxt as it was before
            ' this stage.
            If tempSteps.problemComplete Then : Return tempSteps
            End If
            If tempSteps.indeterminateForm Then : Return tempSteps
            End If
            If tempSteps.last <> "" Then
                cPolyTxt = New ComplexPolyStr(tempSteps.last)
            End If
            ' Complex multiplication can yield a simple expression, which is then handed to the
            ' simple simplifier.
            If Not cPolyTxt.isComplex Then
                Dim s As New SimplePolyOper(cPolyTxt.str, probInfo, _forceToSingle, False, _divideIt, False, False, False, False, False, False, False, _noExpand, False)
                tempSteps.merge(s.simplify())
                If tempSteps.problemComplete Then
                    Return tempSteps
                End If
            End If
        Else
            ' A simple expression is simplified first. Only if that makes it complex is it
            ' multiplied, followed again by a simple simplify if the product turns simple.
            Dim tempSteps2 As New StepHolder(Nothing)
            Dim s As New SimplePolyOper(cPolyTxt.str, probInfo, _forceToSingle, _orig, _divideIt, False, False, False, _dontFactor, _noRational, False, False, _noExpand, False)
            ' The custom factor bracket characters reach only this first simple simplifier.
            s.factorCloseParenType = factorCloseParenType
            s.factorOpenParenType = factorOpenParenType
            tempSteps2 = s.simplify()
            tempSteps.merge(tempSteps2)
            If tempSteps.problemComplete Then
                Return tempSteps
            End If
            If tempSteps.last <> "" Then
                cPolyTxt = New ComplexPolyStr(tempSteps.last)
            End If

            If cPolyTxt.isComplex Then
                Dim s2 As New ComplexPolyOper(cPolyTxt.str, probInfo, _dontMultiply, _noRational, _divideIt, _forceToSingle, _orig, _dontFactor, False, _noExpand, False, False, _multiplyOut)
                steps = s2.multiply()
                tempSteps.merge(steps)
                If tempSteps.problemComplete Then
                    Return tempSteps
                End If
                If tempSteps.last <> "" Then
                    cPolyTxt = New ComplexPolyStr(tempSteps.last)
                End If
                If Not cPolyTxt.isComplex Then
                    Dim s3 As New SimplePolyOper(cPolyTxt.str, probInfo, _forceToSingle, _orig, _divideIt, False, False, False, _dontFactor, False, False, False, _noExpand, False)
                    tempSteps.merge(s3.simplify())
                    If tempSteps.problemComplete Then
                        Return tempSteps
                    End If
                End If
            End If
        End If
        ' Steps are cached before the trig pass below, keyed by the string the method started
        ' with.
        If noVariables Then
            gCompleted.addSimplifySteps(origStr, tempSteps)
        End If
        If tempSteps.last <> "" Then
            cPolyTxt = New ComplexPolyStr(tempSteps.last)
        End If
        ' The trig pass runs only when the result contains trig and actually differs from the
        ' input. An empty or unchanged result skips it.
        If cPolyTxt.hasTrigExpr And tempSteps.last <> "" And tempSteps.last <> origStr Then
            Dim ts As New TrigPolyOper(cPolyTxt.str, probInfo, True, probInfo.pName.isCalculus And Not cPolyTxt.hasCoTrig, _noDoubleTriple, _divideIt, _noMinimize, False)
            steps = ts.simplify()
            tempSteps.merge(steps)
        End If
        If tempSteps.last <> "" Then
            cPolyTxt = New ComplexPolyStr(tempSteps.last)
        End If
        Return tempSteps
    End Function
    ''' <summary>
    ''' Expressions containing "Divis" or "PLUSC" are returned with empty steps, untouched.
    ''' </summary>
    Public Function simplify() As StepHolder Implements IPolyOperations.simplify
        Dim outSteps As New StepHolder(Nothing)
        checkStackTrace(300)
        Dim origStr As String = cPolyTxt.str
        If cPolyTxt.str.IndexOf("Divis") < 0 And cPolyTxt.str.IndexOf("PLUSC") < 0 Then
            outSteps.merge(simplifyIt(False, ""))
        End If

        Return outSteps
    End Function
    ''' <summary>
    ''' forLimit picks the limit-specific variant of each helper, and var is passed only to those
    ''' variants. The stage order matches multiply, except that simplify takes the place of multiply
    ''' in the complex stages.
    ''' </summary>
    Public Function simplifyIt(ByVal forLimit As Boolean, ByVal var As String) As StepHolder
        Dim tempSteps As New StepHolder(Nothing)
        Dim steps As New StepHolder(Nothing)
        Dim origStr As String = cPolyTxt.str
        If cPolyTxt.str.IndexOf("Undefined") >= 0 Then
            Return tempSteps
        End If
        If noVariables Then
            If gCompleted.didSimplify(cPolyTxt.str) Then
                tempSteps = gCompleted.getSimplifySteps(origStr)
                Return tempSteps
            End If
        End If
        ' Trig expressions are handled entirely by TrigPolyOper and return from here. The fourth
        ' argument is True when _noSinCos is set, or for calculus problems without co-trig
        ' functions.
        If cPolyTxt.hasTrigExpr Then
            Dim ts As New TrigPolyOper(cPolyTxt.str, probInfo, True, _noSinCos Or (probInfo.pName.isCalculus And Not cPolyTxt.hasCoTrig), _noDoubleTriple, _divideIt, _noMinimize, False)
            If forLimit Then
                steps = ts.simplifyForLimit()
            Else
                steps = ts.simplify()
            End If
            tempSteps.merge(steps)
            ' Cache storage and the cPolyTxt update happen only when the trig result is not
            ' complete.
            If tempSteps.problemComplete Then : Return tempSteps
            End If
            If noVariables Then
                gCompleted.addSimplifySteps(origStr, tempSteps)
            End If
            If tempSteps.last <> "" Then
                cPolyTxt = New ComplexPolyStr(tempSteps.last)
            End If
            Return tempSteps
        End If
        ' Complex path. The result is re-examined, and a simple remainder goes to SimplePolyOper.
        If cPolyTxt.isComplex Then
            Dim c As New ComplexPolyOper(cPolyTxt.str, probInfo, _dontMultiply, _noRational, _divideIt, _forceToSingle, _orig, _dontFactor, False, _noExpand, _noDoubleTriple, _noMinimize, _multiplyOut)
            If forLimit Then
                steps = c.simplifyForLimit(var)
            Else
                steps = c.simplify()
            End If
            tempSteps.merge(steps)
            If tempSteps.problemComplete Then : Return tempSteps
            End If
            If tempSteps.indeterminateForm Then : Return tempSteps
            End If
            If tempSteps.last <> "" Then
                cPolyTxt = New ComplexPolyStr(tempSteps.last)
            End If
            If Not cPolyTxt.isComplex Then
                Dim s As New SimplePolyOper(cPolyTxt.str, probInfo, _forceToSingle, False, _divideIt, False, False, False, False, False, False, False, _noExpand, False)
                tempSteps.merge(s.simplify())
                If tempSteps.problemComplete Then
                    Return tempSteps
                End If
            End If
        Else
            ' Simple path: simplify once, and if the result becomes complex, run the complex
            ' operator and then, if needed, the simple one again.
            Dim tempSteps2 As New StepHolder(Nothing)
            Dim s As New SimplePolyOper(cPolyTxt.str, probInfo, _forceToSingle, _orig, _divideIt, False, False, False, _dontFactor, _noRational, False, False, _noExpand, False)
            s.factorCloseParenType = factorCloseParenType
            s.factorOpenParenType = factorOpenParenType
            If forLimit Then
                tempSteps2 = s.simplifyForLimit(var)
            Else
                tempSteps2 = s.simplify()
            End If
            tempSteps.merge(tempSteps2)
            If tempSteps.problemComplete Then
                Return tempSteps
            End If
            If tempSteps.last <> "" Then
                cPolyTxt = New ComplexPolyStr(tempSteps.last)
            End If
            If cPolyTxt.isComplex Then
                ' In limit mode each follow-up stage also uses its limit variant with the same
                ' var.
                If forLimit Then
                    steps = New ComplexPolyOper(cPolyTxt.str, probInfo, _dontMultiply, _noRational, _divideIt, _forceToSingle, _orig, _dontFactor, False, _noExpand, False, False, _multiplyOut).simplifyForLimit(var)
                Else
                    steps = New ComplexPolyOper(cPolyTxt.str, probInfo, _dontMultiply, _noRational, _divideIt, _forceToSingle, _orig, _dontFactor, False, _noExpand, False, False, _multiplyOut).simplify()
                End If
                tempSteps.merge(steps)
                If tempSteps.problemComplete Then
                    Return tempSteps
                End If
                If tempSteps.last <> "" Then
                    cPolyTxt = New ComplexPolyStr(tempSteps.last)
                End If
                If Not cPolyTxt.isComplex Then
                    Dim s2 As New SimplePolyOper(cPolyTxt.str, probInfo, _forceToSingle, _orig, _divideIt, False, False, False, _dontFactor, False, False, False, _noExpand, False)
                    If forLimit Then
                        tempSteps.merge(s2.simplifyForLimit(var))
                    Else
                        tempSteps.merge(s2.simplify())
                    End If
                    If tempSteps.problemComplete Then
                        Return tempSteps
                    End If
                End If
            End If
        End If
        If noVariables Then
            gCompleted.addSimplifySteps(origStr, tempSteps)
        End If
        If tempSteps.last <> "" Then
            cPolyTxt = New ComplexPolyStr(tempSteps.last)
        End If
        ' Because trig input already returned earlier, this pass runs only when the polynomial
        ' stages produced trig terms, and only when the result changed.
        If cPolyTxt.hasTrigExpr And tempSteps.last <> "" And tempSteps.last <> origStr Then
            Dim ts As New TrigPolyOper(cPolyTxt.str, probInfo, True, probInfo.pName.isCalculus And Not cPolyTxt.hasCoTrig, _noDoubleTriple, _divideIt, _noMinimize, False)
            steps = ts.simplify()
            tempSteps.merge(steps)
        End If
        If tempSteps.last <> "" Then
            cPolyTxt = New ComplexPolyStr(tempSteps.last)
        End If
        Return tempSteps
    End Function

    ''' <summary>
    ''' Runs a limit-mode simplification. If that leaves a single term, a normal simplification
    ''' follows on the updated expression, e.g. a quotient reduced to one term still gets ordinary
    ''' tidying.
    ''' </summary>
    Public Function simplifyForLimit(ByVal var As String) As StepHolder Implements IPolyOperations.simplifyForLimit
        Dim outSteps As New StepHolder(Nothing)
        outSteps.merge(simplifyIt(True, var))
        If New PolyStr(outSteps.last).numberOfTerms = 1 Then
            outSteps.merge(simplifyIt(False, var))
        End If
        Return outSteps
    End Function
    ''' <summary>
    ''' Interface form: reorders the arguments and always includes the first step (noFirstStep
    ''' False).
    ''' </summary>
    Public Function derivative(ByVal var As String, ByVal implicit As ImplicitInfo, ByVal usedName As ArrayList) As StepHolder Implements IPolyOperations.derivative
        Return derivative(var, usedName, implicit, False)
    End Function
    ''' <summary>
    ''' Differentiates with respect to var, or with respect to the implicit function variable for
    ''' implicit problems, and then simplifies only the right side of the resulting equation.
    ''' </summary>
    Public Function derivative(ByVal var As String, ByVal usedName As ArrayList, ByVal implicit As ImplicitInfo, ByVal noFirstStep As Boolean) As StepHolder
        Dim origStr As String = cPolyTxt.str
        Dim tempSteps As New StepHolder(Nothing)
        checkFunctionDepth(40, "derivative")
        If Not noFirstStep And Not implicit.isImplicitProb Then
        End If
        ' Any infinity yields a single Undefined step instead of a derivative.
        If cPolyTxt.hasInfinity Then
            ' can't process
            tempSteps.add("Undefined", "The derivative of infinity is undefined.", DrawBmp.termnodetype.noType)
            Return tempSteps
        ElseIf cPolyTxt.hasVariable(var) Or (implicit.isImplicitProb And cPolyTxt.hasVariable(implicit.functionVar)) Then
            If cPolyTxt.isComplex Then
                tempSteps.merge(New ComplexPolyOper(cPolyTxt.str, probInfo, False, False, False, False, False, False, False, False, False, False, False).derivative(var, implicit, usedName, noFirstStep))
            Else
                tempSteps.merge(New SimplePolyOper(cPolyTxt.str, probInfo, False, False, False, False, False, False, False, False, False, False, False, False).derivative(var, implicit, usedName))
            End If
            If tempSteps.last <> "" Then
                cPolyTxt = New ComplexPolyStr(tempSteps.last)
            End If
            ' StepReplacer swaps subexpressions out of the right side before simplifying, and
            ' afterwards each name in stmp.used is replaced in the simplified steps by its stored
            ' item.
            Dim stmp As New StepReplacer(True)
            Dim tempStr As String = stmp.replaceOutExpr(New EquationStr(tempSteps.last).rightSide)
            ' Positionally, this turns on noRational, dontFactor, noExpand and noDoubleTriple for
            ' the clean-up simplify, with multiplication and arrangement left enabled.
            Dim tempSteps2 As StepHolder = New PolyOper(tempStr, probInfo, False, False, True, False, False, False, True, True, True).simplify()
            For Each s As String In stmp.used
                tempSteps2.replaceVarWithValue(s, stmp.item(s))
            Next
            tempSteps.merge(tempSteps2)
            ' cPolyTxt is rebuilt from the last step without the empty check used elsewhere.
            cPolyTxt = New ComplexPolyStr(tempSteps.last)
        Else
            ' A constant's derivative is recorded as a "+0" step with an explanation.
            tempSteps.add("+0", "The derivative of a constant with respect to #" & var & "# is #0#.", DrawBmp.termnodetype.noType)
        End If

        Return tempSteps
    End Function
    ''' <summary>
    ''' Differentiates n times in succession, each pass working on the right side of the previous
    ''' result.
    ''' </summary>
    Public Function nthDerivative(ByVal n As Integer, ByVal var As String, ByVal usedName As ArrayList, ByVal implicit As ImplicitInfo, ByVal noFirstStep As Boolean) As StepHolder Implements IPolyOperations.nthDerivative
        Dim outSteps As New StepHolder(Nothing)
        Dim lastStep As New StepHolder(Nothing)
        ' A var of "e" is replaced with the expression's first variable from getVar(1).
        If var = "e" Then : var = cPolyTxt.getVar(1)
        End If
        For i As Integer = 1 To n
            Dim imp As New ImplicitInfo
            imp.isImplicitProb = False

            Dim startStr As String
            ' Passes after the first start from the previous derivative and label the step list
            ' with a higher-order heading. For example, on the second pass with x this becomes
            ' "d^2^/dx^2^ " followed by the original expression and "=", because cPolyTxt itself
            ' is never updated in this loop.
            If lastStep.last <> "" Then
                startStr = New EquationStr(lastStep.last).rightSide.initStr.replaceFrontPlus
                outSteps.startPoly = "d^" & i & "^/d" & var & "^" & i & "^ " & cPolyTxt.str & "="
            Else
                startStr = cPolyTxt.initStr.replaceFrontPlus
            End If
            outSteps.endPoly = ""
            ' Each pass uses a fresh two-argument PolyOper, so cache lookups are active, and runs
            ' as a non-implicit problem with a new usedName list.
            lastStep = New PolyOper(startStr, probInfo).derivative(var, imp, New ArrayList)
            outSteps.merge(lastStep)
        Next
        Return outSteps
    End Function
    ''' <summary>
    ''' Delegates the limit with every option False. An indeterminate or finished result returns at
    ''' once.
    ''' </summary>
    Public Function evaluateLimit(ByVal lim As String, ByVal var As String) As StepHolder Implements IPolyOperations.evaluateLimit
        Dim outSteps As New StepHolder(Nothing)
        If cPolyTxt.isComplex Then
            outSteps.merge(New ComplexPolyOper(cPolyTxt.str, probInfo, False, False, False, False, False, False, False, False, False, False, False).evaluateLimit(lim, var))
        Else
            outSteps.merge(New SimplePolyOper(cPolyTxt.str, probInfo, False, False, False, False, False, False, False, False, False, False, False, False).evaluateLimit(lim, var))
        End If
        If outSteps.indeterminateForm Then : Return outSteps
        End If

        If outSteps.problemComplete Then
            Return outSteps
        End If
        If outSteps.last <> "" Then
            cPolyTxt = New ComplexPolyStr(outSteps.last)
        End If
        ' When the substituted result has no variable left, it is simplified as a plain value by a
        ' cache-enabled instance.
        If Not cPolyTxt.hasVariable Then
            outSteps.merge(New PolyOper(cPolyTxt.str, probInfo).simplify())
        End If
        Return outSteps
    End Function
    Public Function combineToSingle() As StepHolder Implements IPolyOperations.combineToSingle
        Dim outSteps As New StepHolder(Nothing)
        Return outSteps
    End Function

    ''' <summary>
    ''' Delegates with default options; the result is returned without updating cPolyTxt.
    ''' </summary>
    Public Function findLCM() As StepHolder Implements IPolyOperations.findLCM
        Dim outSteps As New StepHolder(Nothing)
        If Not cPolyTxt.isComplex Then
            outSteps.merge(New SimplePolyOper(cPolyTxt.str, probInfo, False, False, False, False, False, False, False, False, False, False, False, False).findLCM)
        Else
            outSteps.merge(New ComplexPolyOper(cPolyTxt.str, probInfo, False, False, False, False, False, False, False, False, False, False, False).findLCM)
        End If
        Return outSteps
    End Function
    ''' <summary>
    ''' Simplifies repeatedly for as long as merge reports True on the new steps. Only a non-complex
    ''' result then has its degree identified.
    ''' </summary>
    Public Function findDegree(ByVal var As String) As StepHolder Implements IPolyOperations.findDegree
        Dim outSteps As New StepHolder(Nothing)
        Dim stackTrace As Integer
        Dim stackArray As ArrayList
        Do
            stackTrace += 1
            If stackTrace > 30 Then : stackArray.Add(0)
            End If
        Loop Until Not outSteps.merge(simplify())
        If Not cPolyTxt.isComplex Then
            outSteps.merge(New SimplePolyOper(cPolyTxt.str, probInfo, False, False, _divideIt, False, False, False, False, False, False, False, False, False).identifyDegree(var))
        End If
        Return outSteps
    End Function
    ''' <summary>
    ''' Integrates through the complex or simple operator, then simplifies a non-complex result
    ''' outside its integration markers.
    ''' </summary>
    Public Function integrate(ByVal var As String, ByVal intStr As IntegralStr, ByVal noBar As Boolean) As StepHolder Implements IPolyOperations.integrate
        Dim outSteps As New StepHolder(Nothing)
        checkStackTrace(100)
        checkFunctionDepth(25, "integrate")
        If cPolyTxt.isComplex Then
            outSteps.merge(New ComplexPolyOper(cPolyTxt.str, probInfo, False, False, False, False, False, False, False, False, False, False, False).integrate(var, intStr, noBar))
        Else
            outSteps.merge(New SimplePolyOper(cPolyTxt.str, probInfo, False, False, False, False, False, False, False, False, False, False, False, False).integrate(var, intStr, noBar))

        End If
        If outSteps.last <> "" Then
            If Not New PolyStr(outSteps.last).isComplex Then
                Dim tstr As String
                Dim ts As New StepHolder(Nothing)
                ' A scratch StepHolder holds a copy of the last step so removeATagsBar can strip
                ' tags and bars without changing outSteps.
                ts.add(outSteps.last, "sf", DrawBmp.termnodetype.noType)
                ts.removeATagsBar()
                tstr = ts.last
                ' PLUSC is moved out of the text into endPoly, because simplify returns empty
                ' steps for any string that contains PLUSC.
                If tstr.IndexOf("PLUSC") > 0 Then
                    tstr = tstr.Replace("PLUSC", "")
                    outSteps.endPoly = "PLUSC"
                End If
                ' A result of "Unknown" is left as it is and not simplified.
                If tstr <> "Unknown" Then
                    outSteps.merge(New PolyOper(tstr, probInfo).simplify())
                End If
            End If
        End If
        Return outSteps
    End Function
End Class
