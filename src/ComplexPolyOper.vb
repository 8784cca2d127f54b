''' <summary>
''' Turns a polynomial made of several expressions, held as text in cPolyTxt, into StepHolder lists
''' of explained steps. The steps cover simplifying, factoring, combining fractions, domains,
''' limits, derivatives and integrals. Most operations walk cPolyTxt.getExprAll, hand each term to
''' an expression-level operator such as ExprOper or ComplexExprOper, and frame that term's steps
''' with startPoly (terms already handled) and endPoly (the rest), so each step shows the whole
''' polynomial. cPolyTxt is shared state that nearly every method rebuilds from the last step after
''' a change, so the order of calls decides what later calls see. StepReplacer swaps parts of the
''' text for placeholder variables before a nested PolyOper works on it, and replaceVarWithValue
''' writes the real text back into the steps. Repeating passes call a "...Once" helper while merge
''' returns True, and most such helpers change one pair or group of terms per pass.
''' </summary>
Public Class ComplexPolyOper
    Inherits ComplexRootPolyOper
    Implements IPolyOperations

#Region "Declarations"
    ''' <summary>
    ''' The polynomial every method works on. Most methods read it and, after producing steps,
    ''' rebuild it from the StepHolder's last step, so each call starts from the result of the
    ''' previous one. When a call produces no step, the text is usually left as it was.
    ''' </summary>
    Friend cPolyTxt As ComplexPolyStr
    ''' <summary>
    ''' Set only through the noParen property. When True, simplifyPolyOper skips all three of its
    ''' removeParen passes.
    ''' </summary>
    Dim _noParen As Boolean
    ''' <summary>
    ''' Forwarded as the noMultiply argument of nested PolyOper and ComplexExprOper objects.
    ''' simplifyPolyOper also passes it as the dontMultiply argument of simplifyExpressions.
    ''' </summary>
    Friend _noMultiply As Boolean
    ''' <summary>
    ''' Passed as the dontMultiply argument to the ExprOper built in removeExtraParen and to the
    ''' PolyOper built in combineLogExpr; the constructor does not set it.
    ''' </summary>
    Private _dontMultiply As Boolean
    ''' <summary>
    ''' When True, setupRational adds no common-denominator step, so combineToSingle and
    ''' simplifyPolyOper get no rewrite to the LCD.
    ''' </summary>
    Private _noRational As Boolean
    ''' <summary>
    ''' When True, setupRational, combineExprOnce and the combine block in simplifyPolyOper keep
    ''' fractions apart. It is also forwarded to ExprOper, PolyOper and SimplePolyOper.
    ''' </summary>
    Friend _divideIt As Boolean
    ''' <summary>
    ''' ORed with the dividedIt flag of each per-term StepHolder from ExprOper, ComplexExprOper or
    ''' SimpleExprOper. No method here clears it, and once it is True, combineSimpleFractions does
    ''' nothing.
    ''' </summary>
    Friend _dividedItAlready As Boolean
    Private _orig As Boolean
    Private _noReorder As Boolean
    ''' <summary>
    ''' Lets setupRational and simplifyPolyOper combine fractions even when combineIt does not call
    ''' for it. factorPolyOper turns it off around its own simplify call and then puts the saved
    ''' value back.
    ''' </summary>
    Private _forceToSingle As Boolean
    ''' <summary>
    ''' Forwarded to the ExprOper, PolyOper and ComplexExprOper calls that take a factoring switch.
    ''' </summary>
    Private _dontFactor As Boolean
    ''' <summary>
    ''' Passed unchanged, together with _noDoubleTriple and _noMinimize, to the ExprOper of each
    ''' term in removeExtraParen and simplifyExpressionsOnce.
    ''' </summary>
    Private _noExpand As Boolean
    ''' <summary>
    ''' derivativeEach and findDomain set this to True before they simplify, and nothing sets it
    ''' back. Later calls on the same instance therefore also run with it on.
    ''' </summary>
    Private _noDoubleTriple As Boolean
    Private _noMinimize As Boolean
    ''' <summary>
    ''' Passed as the last argument of the ExprOper built for each term in simplifyExpressionsOnce.
    ''' </summary>
    Private _multiplyIt As Boolean
    ''' <summary>
    ''' Set by combineToSingle so that its simplify call skips the combine block of
    ''' simplifyPolyOper; combineToSingle then runs setupRational and combineExpr itself. It stays
    ''' True afterwards.
    ''' </summary>
    Private _dontCheckCombineIt As Boolean

#End Region

#Region "New"
    ''' <summary>
    ''' Only parses the text into cPolyTxt and stores the flags; no simplification happens until an
    ''' operation is called. probInfo is stored in the probInfo field and passed on to every nested
    ''' operator.
    ''' </summary>
    Public Sub New(ByVal inStr As String, ByVal pInfo As ProblemInfo, _
    Optional ByVal noMultiply As Boolean = False, _
    Optional ByVal noRational As Boolean = False, _
    Optional ByVal divideIt As Boolean = False, _
    Optional ByVal forceToSingle As Boolean = False, _
    Optional ByVal orig As Boolean = False, _
    Optional ByVal dontFactor As Boolean = False, _
    Optional ByVal noReorder As Boolean = False, _
    Optional ByVal noExpand As Boolean = False, _
    Optional ByVal noDoubleTriple As Boolean = False, _
    Optional ByVal noMinimize As Boolean = False, _
    Optional ByVal multiplyIt As Boolean = False)
        cPolyTxt = New ComplexPolyStr(inStr)
        _noMultiply = noMultiply
        _noRational = noRational
        _divideIt = divideIt
        _forceToSingle = forceToSingle
        _orig = orig
        _dontFactor = dontFactor
        _noReorder = noReorder
        _noExpand = noExpand
        _noDoubleTriple = noDoubleTriple
        _noMinimize = noMinimize
        probInfo = pInfo
        _multiplyIt = multiplyIt
    End Sub
#End Region

#Region "Get/Set"
    ''' <summary>
    ''' Must be set before simplify or multiply is called, because simplifyPolyOper reads _noParen
    ''' on each of its passes.
    ''' </summary>
    Public Property noParen() As Boolean
        Get
            Return _noParen
        End Get
        Set(ByVal value As Boolean)
            _noParen = value
        End Set
    End Property
#End Region

#Region "Operations"
#Region "Factor"

    ''' <summary>
    ''' Works in two stages on cPolyTxt. The first StepReplacer swaps parts of the text for
    ''' placeholder variables. If that changed anything, a fresh ComplexPolyOper simplifies the
    ''' placeholder form; otherwise factorPolyOper runs on the real text. The second stage repeats
    ''' the swap with a StepReplacer built with True, factors the placeholder form through a new
    ''' ComplexPolyOper, and puts the real text back.
    ''' </summary>
    Public Function factor() As StepHolder Implements IPolyOperations.factor


        Dim s As New StepHolder
        Dim varStr, varHold As String
        Dim sr As New StepReplacer
        ' The result differs from cPolyTxt.str only when the replacer found parts to stand in for,
        ' and that comparison picks the branch.
        varStr = sr.replaceOutExpr(cPolyTxt)
        If varStr <> cPolyTxt.str Then
            s.merge(New ComplexPolyOper(varStr, probInfo).simplify)
            For Each var As String In sr.used
                ' replaceVarWithValue writes the saved text back in place of each placeholder in
                ' the merged steps, so the displayed work shows the original sub-expressions.
                s.replaceVarWithValue(var, sr(var))
            Next
            ' Without a new step, cPolyTxt keeps its text, and the second stage below starts from
            ' the unchanged polynomial.
            If s.last <> "" Then cPolyTxt = New ComplexPolyStr(s.last)
        Else
            s.merge(factorPolyOper())
        End If

        ' The second stage reads cPolyTxt as the first stage left it, so its placeholders refer to
        ' the already simplified or factored text.
        sr = New StepReplacer(True)
        varStr = sr.replaceOutExpr(cPolyTxt)
        If varStr <> cPolyTxt.str Then
            s.merge(New ComplexPolyOper(varStr, probInfo).factor)
            For Each var As String In sr.used
                s.replaceVarWithValue(var, sr(var))
            Next
            cPolyTxt = New ComplexPolyStr(s.last)
        End If

        Return s

    End Function

#End Region

#Region "removeExtraParen"

    ''' <summary>
    ''' Hands each term to ExprOper.removeExtraParen with the instance flags and frames the per-term
    ''' steps so they display inside the whole polynomial. Afterwards, removeParen runs once over
    ''' the rebuilt cPolyTxt.
    ''' </summary>
    Public Function removeExtraParen() As StepHolder
        Dim s, se As New StepHolder
        Dim expStep As String
        For Each expr As ComplexExprStr In cPolyTxt.getExprAll
            se = New ExprOper(expr.str, probInfo, _dontMultiply, _
            _noRational, _divideIt, _forceToSingle, False, False, _
            _dontFactor, False, False, _noExpand, _noDoubleTriple, _
            _noMinimize).removeExtraParen()
            _dividedItAlready = _dividedItAlready Or se.dividedIt
            ' startPoly is the text of the terms already handled, in their new form if they
            ' changed. endPoly is what getRemainingExpr returns for this term, so a merged step
            ' shows as prefix + step + remainder. expStep starts as Nothing, which VB
            ' concatenation treats as an empty string.
            s.startPoly = expStep
            s.endPoly = cPolyTxt.getRemainingExpr(expr)
            ' An unchanged term is appended in its original form, so the prefix for the next term
            ' stays complete.
            If se.last <> "" Then
                expStep += se.last
            Else
                expStep += expr.str
            End If
            s.merge(se)
            ' A nested step that completes the problem ends the whole operation at once, without
            ' rebuilding cPolyTxt.
            If s.problemComplete Then Return s
        Next
        ' removeParen reads cPolyTxt, so the text must be updated from the per-term result first.
        If s.last <> "" Then cPolyTxt = New ComplexPolyStr(s.last)
        s.merge(removeParen)
        Return s

    End Function

#End Region

#Region "simplify"
    ''' <summary>
    ''' Same as simplifyIt without limit handling; the var argument is not read when forLimit is
    ''' False.
    ''' </summary>
    Public Function simplify() As StepHolder Implements IPolyOperations.simplify

        Return simplifyIt(False, "")

    End Function
#End Region

#Region "createComposite"
    ''' <summary>
    ''' Returns an empty StepHolder, so a caller gets no steps and cPolyTxt stays as it is.
    ''' </summary>
    Public Function createComposite() As StepHolder Implements IPolyOperations.createComposite
        Dim s As New StepHolder
        Return s
    End Function
#End Region

#Region "Multiply"
    ''' <summary>
    ''' Runs the same stages as simplifyIt with forLimit False, in this order: root cleanup,
    ''' multiplying root factors, one simplify pass per term, combining logarithms, then a
    ''' placeholder simplify or repeated simplifyPolyOper passes. A second placeholder pass and a
    ''' final cleanup follow, and the last step is raised to detail level 1.
    ''' </summary>
    Public Function multiply() As StepHolder Implements IPolyOperations.multiply

        Dim s As New StepHolder
        Dim varStr, firstStr, beginStr, endStr, varHold As String
        Dim iterateCount As Integer
        Dim sr2 As New StepReplacer
        Dim alts As ArrayList

        ' Root powers are cleaned and products of root factors multiplied before any per-term
        ' simplify, so later stages see the reduced radicals.
        s.merge(checkAllExprForRootExp())
        s.merge(checkRootMultiplication())

        ' dontMultiply True means each term is simplified without multiplying its factors out.
        s.merge(simplifyExpressionsOnce(True))
        If s.problemComplete Then Return s
        s.merge(combineLogExpr())

        If s.problemComplete Then Return s
        ' Kept so cPolyTxt can be rebuilt when the later stages produce no step at all.
        firstStr = cPolyTxt.str
        varStr = sr2.replaceOutExpr(cPolyTxt)
        ' isEquivalentTo, not a string comparison, decides whether the replacer actually took
        ' something out. If it did, PolyOper simplifies the placeholder form with its eleventh
        ' argument True.
        If Not New ComplexPolyStr(varStr).isEquivalentTo(cPolyTxt) Then
            s.merge(New PolyOper(varStr, probInfo, _noMultiply, , _
            _noRational, , _divideIt, , , , True).simplify)

            If s.problemComplete Then Return s
            cPolyTxt = New ComplexPolyStr(s.last)
        Else
            If s.last <> "" Then cPolyTxt = New ComplexPolyStr(s.last)
            Do
                iterateCount += 1
                If s.problemComplete Then Return s
                If iterateCount > 10 Then alts.Add(0)
            Loop Until Not s.merge(simplifyPolyOper) Or cPolyTxt.str = s.last And iterateCount < 10
            If s.problemComplete Then Return s
            ' An indeterminate form ends the method before the extra pass and before the
            ' placeholders are put back.
            If s.indeterminateForm Then Return s
            ' One more simplifyPolyOper pass runs after the loop, however the loop ended.
            s.merge(simplifyPolyOper)
        End If
        ' Puts the text of every placeholder from the first replacer back into the merged steps.
        For Each var As String In sr2.used
            s.replaceVarWithValue(var, sr2(var))
        Next
        s.merge(checkAllExprForRootExp())
        ' With no step at all, cPolyTxt goes back to the text saved before the placeholder stage.
        If s.last <> "" Then
            cPolyTxt = New ComplexPolyStr(s.last)
        Else
            cPolyTxt = New ComplexPolyStr(firstStr)
        End If


        ' The second replacer is built with True and given the current text as its third argument.
        ' Its placeholder form is simplified by PolyOper with _dontFactor as the ninth argument.
        sr2 = New StepReplacer(True, , cPolyTxt.str)
        varStr = sr2.replaceOutExpr(cPolyTxt)
        If Not New ComplexPolyStr(varStr).isEquivalentTo(cPolyTxt) Then
            s.merge(New PolyOper(varStr, probInfo, _
            _noMultiply, , _noRational, , , , _dontFactor, _
            , True).simplify)
            For Each var As String In sr2.used
                s.replaceVarWithValue(var, sr2(var))
            Next
            If s.last <> "" Then cPolyTxt = New ComplexPolyStr(s.last)
        End If
        For Each var As String In sr2.used
            s.replaceVarWithValue(var, sr2(var))
        Next
        If s.problemComplete Then Return s

        ' A second per-term simplify runs only when cPolyTxt still holds a logarithm or a root.
        If cPolyTxt.hasLog Or cPolyTxt.hasRoot Then
            s.merge(simplifyExpressionsOnce(True))
        End If
        If s.last <> "" Then
            cPolyTxt = New ComplexPolyStr(s.last)
        Else
            cPolyTxt = New ComplexPolyStr(firstStr)
        End If
        ' The final cleanup repeats log combining and both root passes on the result. A decimal in
        ' the text adds one more simplifyPolyOper pass.
        s.merge(combineLogExpr())
        s.merge(checkAllExprForRootExp())
        s.merge(checkRootMultiplication())
        If cPolyTxt.initStr.hasDecimal Then
            s.merge(simplifyPolyOper)
        End If
        ' The last step becomes a detail level 1 step, the level this class uses for its summary
        ' steps.
        s.changeDetailLevelLastStep(1)
        Return s
    End Function


#End Region

#Region "multiplyOutEach"

    ''' <summary>
    ''' Multiplies out each term's products through ComplexExprOper.multiplyOutExpr, frames the
    ''' steps by the handled prefix and the remainder, and rebuilds cPolyTxt once at the end.
    ''' </summary>
    Public Function multiplyOutEach() As StepHolder Implements IPolyOperations.multiplyOutEach
        Dim s, se As New StepHolder
        Dim expStep As String
        For Each expr As ComplexExprStr In cPolyTxt.getExprAll
            se = New ComplexExprOper(expr.str, probInfo). _
            multiplyOutExpr()
            s.startPoly = expStep
            s.endPoly = cPolyTxt.getRemainingExpr(expr)
            If se.last <> "" Then
                expStep += se.last
            Else
                expStep += expr.str
            End If
            s.merge(se)
            If s.problemComplete Then Return s
        Next
        If s.last <> "" Then cPolyTxt = New ComplexPolyStr(s.last)
        Return s

    End Function

#End Region

#Region "Simplify For a Limit"
    ''' <summary>
    ''' Main simplification, used by simplify with forLimit False and by callers that need limit
    ''' handling. With forLimit True, the per-term passes and both placeholder passes call
    ''' simplifyForLimit(var) instead of simplify, so var must name the limit variable; otherwise
    ''' var is ignored. When the method returns normally, cPolyTxt holds the result and the last
    ''' step is at detail level 1.
    ''' </summary>
    Public Function simplifyIt(ByVal forLimit As Boolean, _
    ByVal var As String) As StepHolder

        Dim s As New StepHolder
        Dim varStr, firstStr, beginStr, endStr, varHold As String
        Dim iterateCount As Integer
        Dim sr2 As New StepReplacer
        Dim alts As ArrayList

        ' Root cleanup and root multiplication come first, so the per-term pass and the
        ' placeholder replacer see the reduced radicals.
        s.merge(checkAllExprForRootExp())
        s.merge(checkRootMultiplication())

        ' One pass over the terms with dontMultiply True and forLimit passed on; noReduce stays at
        ' its default.
        s.merge(simplifyExpressionsOnce(True, , forLimit))
        If s.problemComplete Then Return s
        s.merge(combineLogExpr())

        If s.problemComplete Then Return s
        ' Saved so cPolyTxt can be restored when no stage below produces a step.
        firstStr = cPolyTxt.str
        varStr = sr2.replaceOutExpr(cPolyTxt)
        ' PolyOper simplifies the placeholder form only when the replacer changed the polynomial.
        ' Otherwise the real text goes through repeated simplifyPolyOper passes.
        If Not New ComplexPolyStr(varStr).isEquivalentTo(cPolyTxt) Then
            If forLimit Then
                s.merge(New PolyOper(varStr, probInfo, _noMultiply, , _
                _noRational, , _divideIt, , , , True).simplifyForLimit(var))
            Else
                s.merge(New PolyOper(varStr, probInfo, _noMultiply, , _
                _noRational, , _divideIt, , , , True).simplify)
            End If

            If s.problemComplete Then Return s
            cPolyTxt = New ComplexPolyStr(s.last)
        Else
            If s.last <> "" Then cPolyTxt = New ComplexPolyStr(s.last)
            Do
                iterateCount += 1
                If s.problemComplete Then Return s
                If iterateCount > 10 Then alts.Add(0)
            Loop Until Not s.merge(simplifyPolyOper) Or cPolyTxt.str = s.last And iterateCount < 10
            If s.problemComplete Then Return s
            If s.indeterminateForm Then Return s
            s.merge(simplifyPolyOper)
        End If
        ' The loop variable is var2 because var is already the limit-variable parameter.
        For Each var2 As String In sr2.used
            s.replaceVarWithValue(var2, sr2(var2))
        Next
        ' The root check reads the terms with their radicals back in place of the placeholders.
        If s.last <> "" Then cPolyTxt = New ComplexPolyStr(s.last)
        s.merge(checkAllExprForRootExp())
        If s.last <> "" Then
            cPolyTxt = New ComplexPolyStr(s.last)
        Else
            cPolyTxt = New ComplexPolyStr(firstStr)
        End If


        ' Second placeholder pass: a StepReplacer built with True and given the current text. Its
        ' placeholder form is simplified by PolyOper with _dontFactor passed on, choosing
        ' simplifyForLimit when forLimit is set.
        sr2 = New StepReplacer(True, , cPolyTxt.str)
        varStr = sr2.replaceOutExpr(cPolyTxt)
        If Not New ComplexPolyStr(varStr).isEquivalentTo(cPolyTxt) Then
            If forLimit Then
                s.merge(New PolyOper(varStr, probInfo, _
                _noMultiply, , _noRational, , , , _dontFactor, _
                , True).simplifyForLimit(var))
            Else
                s.merge(New PolyOper(varStr, probInfo, _
                _noMultiply, , _noRational, , , , _dontFactor, _
                , True).simplify)
            End If
            For Each var2 As String In sr2.used
                s.replaceVarWithValue(var2, sr2(var2))
            Next
            If s.last <> "" Then cPolyTxt = New ComplexPolyStr(s.last)
        End If
        For Each var2 As String In sr2.used
            s.replaceVarWithValue(var2, sr2(var2))
        Next
        If s.problemComplete Then Return s

        ' Per-term simplify runs again only while a logarithm or a root remains, with the same
        ' forLimit choice.
        If cPolyTxt.hasLog Or cPolyTxt.hasRoot Then
            s.merge(simplifyExpressionsOnce(True, , forLimit))
        End If
        If s.last <> "" Then
            cPolyTxt = New ComplexPolyStr(s.last)
        Else
            cPolyTxt = New ComplexPolyStr(firstStr)
        End If
        s.merge(combineLogExpr())
        s.merge(checkAllExprForRootExp())
        s.merge(checkRootMultiplication())
        If cPolyTxt.initStr.hasDecimal Then
            s.merge(simplifyPolyOper)
        End If
        s.changeDetailLevelLastStep(1)
        Return s

    End Function

    ''' <summary>
    ''' Runs only one per-term pass, with dontMultiply False and each term's
    ''' ExprOper.simplifyForLimit(var). Unlike simplifyIt(True, var), there is no placeholder pass,
    ''' no log combining and no root cleanup.
    ''' </summary>
    Public Function simplifyForLimit _
    (ByVal var As String) As StepHolder Implements IPolyOperations.simplifyForLimit

        Dim s As New StepHolder
        s.merge(simplifyExpressionsOnce(False, , True, var))

        Return s
    End Function
#End Region

#Region "checkConvergent"
    ''' <summary>
    ''' Checks each term with ExprOper.checkConvergent(var, start, lim), frames the term steps
    ''' inside the whole polynomial, and rebuilds cPolyTxt from the last step.
    ''' </summary>
    Public Function checkConvergent(ByVal var As String, _
    ByVal start As String, ByVal lim As String) As StepHolder _
    Implements IPolyOperations.checkConvergent
        Dim se, s As New StepHolder
        Dim alts As New ArrayList
        Dim combineStep As String

        For Each expr As ComplexExprStr In cPolyTxt.getExprAll
            se = New ExprOper(expr.str, probInfo). _
            checkConvergent(var, start, lim)
            s.startPoly = combineStep
            s.endPoly = cPolyTxt.getRemainingExpr(expr)
            If se.last <> "" Then
                combineStep += se.last
            Else
                combineStep += expr.str
            End If
            s.merge(se)
            If s.problemComplete Then Return s
        Next
        If s.last <> "" Then cPolyTxt = New ComplexPolyStr(s.last)

        Return s
    End Function

#End Region

#Region "evaluateLimit"
    ''' <summary>
    ''' Evaluates the limit term by term, then decides on the whole. Each term's
    ''' ExprOper.evaluateLimit steps are raised one detail level and framed by the evaluated prefix
    ''' and the remainder. If an indeterminate form appears, the original text is restored and the
    ''' numerator may be rationalized. Otherwise, a combined result that differs from the input and
    ''' has no "Divi" text is evaluated again by PolyOper.
    ''' </summary>
    Public Function evaluateLimit(ByVal lim As String, ByVal var As String) As StepHolder Implements IPolyOperations.evaluateLimit
        Dim se, s As New StepHolder
        Dim combineStep As String
        ' Copy of the input taken before the loop; it restores cPolyTxt when an indeterminate form
        ' turns up.
        Dim limitStr As New ComplexPolyStr(cPolyTxt.str)
        Dim checkNum As ComplexExprStr
        Dim rootCount As Integer
        For Each expr As ComplexExprStr In cPolyTxt.getExprAll
            s.startPoly = combineStep
            s.endPoly = cPolyTxt.getRemainingExpr(expr)
            ' When the next term is joined by "*", the current term is a factor of a product. Its
            ' steps are therefore wrapped in parentheses: startPoly gets "(" and endPoly starts
            ' with ")".
            If expr.id + 1 < cPolyTxt.numberOfTerms Then
                If cPolyTxt.getExpr(expr.id + 1).oper = "*" Then
                    s.startPoly += "("
                    s.endPoly = ")" & s.endPoly
                End If
            End If
            se = New ExprOper(expr.str, probInfo).evaluateLimit(lim, var)
            se.increaseDetailOneLevel()

            ' Only a term that produced steps is merged; an unchanged term adds its own text to
            ' combineStep.
            If se.last <> "" Then
                s.merge(se)
                combineStep += se.last
            Else
                combineStep += expr.str
            End If
        Next
        ' Framing is cleared so later merges are not wrapped in the last term's prefix and
        ' remainder.
        s.startPoly = ""
        s.endPoly = ""
        If s.problemComplete Then Return s
        If s.indeterminateForm Then
            cPolyTxt = New ComplexPolyStr(limitStr.str)
            ' Rationalizing is chosen only when exactly one root is found. With two terms,
            ' rootCount counts the terms whose numerator has a root: one root term and one plain
            ' term give 1, two root terms give 2 and skip rationalizing. A single term with a root
            ' sets 1 directly.
            If cPolyTxt.numberOfTerms = 2 Then
                For Each checkNum In cPolyTxt.getExprAll
                    If checkNum.numerator.hasRoot Then rootCount += 1
                Next
            ElseIf cPolyTxt.numberOfTerms = 1 And cPolyTxt.hasRoot Then
                rootCount = 1
            End If
            If rootCount = 1 Then
                s.merge(rationalizeNumerator(lim, var))
            End If
        ElseIf combineStep <> cPolyTxt.str And _
        combineStep.IndexOf("Divi") < 0 Then
            ' A combined text that differs from the input and has no "Divi" in it goes to
            ' PolyOper.evaluateLimit for a whole-polynomial evaluation.
            s.merge(New PolyOper(combineStep, probInfo).evaluateLimit(lim, var))
        End If
        Return s
    End Function
#End Region

#Region "Derivative"
    ''' <summary>
    ''' Thin wrapper; all the work is in derivativeEach.
    ''' </summary>
    Public Function derivative(ByVal var As String, ByVal implicit As ImplicitInfo, _
    ByVal usedName As ArrayList, ByVal noFirstStep As Boolean) As StepHolder _
    Implements IPolyOperations.derivative
        Dim s As New StepHolder
        s.merge(derivativeEach(var, implicit, usedName, noFirstStep))
        Return s
    End Function
    ''' <summary>
    ''' Overload that keeps the introductory steps, because noFirstStep is False.
    ''' </summary>
    Public Function derivative(ByVal var As String, ByVal implicit As ImplicitInfo, _
    ByVal usedName As ArrayList) As StepHolder
        Return derivative(var, implicit, usedName, False)
    End Function

    ''' <summary>
    ''' Differentiates term by term using the sum rule. Without fractional exponents, the terms are
    ''' first simplified and products multiplied, which also rewrites cPolyTxt. For several terms a
    ''' sum-rule step is shown unless noFirstStep is set or the problem is implicit. Each term then
    ''' gets an intro step (unless noFirstStep), its ExprOper.derivative steps, and its result added
    ''' to combineStep, which becomes the final step and the new cPolyTxt.
    ''' </summary>
    Public Function derivativeEach(ByVal var As String, ByVal implicit As ImplicitInfo, _
    ByVal usedName As ArrayList, ByVal noFirstStep As Boolean) As StepHolder Implements IPolyOperations.derivativeEach
        Dim s, sd As New StepHolder
        Dim oneStep, combineStep As String
        ' Set before simplifying and left on; see the field.
        _noDoubleTriple = True
        If Not cPolyTxt.hasFracExp() Then
            s.merge(simplifyExpressions(True))
            s.merge(multiplyExpr())
        End If
        If cPolyTxt.numberOfTerms > 1 And _
        Not noFirstStep And _
        Not implicit.isImplicitProb Then
            For Each expr As ComplexExprStr In cPolyTxt.getExprAll
                ' Each piece is "+d/d", the variable, a space and the term text, one per term,
                ' joined into a single step.
                oneStep += _
                "+d/d" & var & " " & expr.str
            Next
            s.add(oneStep, "The derivative of a sum of expressions is equal" & _
            " to the sum of the derivative of each expression.  In other words, " & _
            "the property states that #(f+g)'=f'+g'#.", 2)
        End If
        For Each expr As ComplexExprStr In cPolyTxt.getExprAll
            If expr.id = 0 Then
                If cPolyTxt.numberOfTerms > 1 Then
                    oneStep = "Find the derivative of each expression, beginning" & _
                    " with #" & expr.str & "#."
                Else
                    oneStep = "Find the derivative of the expression."
                End If
            Else
                oneStep = "Next, find the derivative of #" & expr.str & "#."
            End If
            If noFirstStep = False Then
                s.add _
                ("d/d" & var & " " & expr.str, _
                oneStep, 2)
            End If
            sd = New ExprOper(expr.str, probInfo).derivative(var, implicit, usedName)
            s.merge(sd)
            Dim useStep As String
            ' When the last step contains "=", only the right side of that equation is added to
            ' the sum.
            If sd.last.IndexOf("=") >= 0 Then
                useStep = New EquationStr(sd.last).rightSide.str
            Else
                useStep = sd.last
            End If
            ' A zero derivative is dropped unless nothing has been collected yet. For terms +x^2
            ' and +5, the results +2x and +0 give +2x. For +5 and +x, they give +0+1, because the
            ' first zero is kept.
            If Not (New ExprStr(useStep).isZero And combineStep <> "") Then
                combineStep += useStep
            End If
        Next
        ' For several terms, a final step shows "d/d", the variable and the polynomial followed by
        ' "=" before the combined result. The framing is left set on s.
        If cPolyTxt.numberOfTerms > 1 Then
            s.startPoly = "d/d" & var & " " & cPolyTxt.str & "="
            s.add(combineStep, "The derivative of #" & cPolyTxt.str & "# is #" & combineStep & "#.", 1)
        End If
        ' cPolyTxt becomes the derivative, so further calls work on it.
        If s.last <> "" Then cPolyTxt = New ComplexPolyStr(s.last)
        Return s
    End Function


    ''' <summary>
    ''' Multiplies a two-term expression by its conjugate over itself and then evaluates the limit
    ''' of the result. It runs only when cPolyTxt has a fraction and two terms; otherwise an empty
    ''' StepHolder is returned. treh wraps the whole text in parentheses so it is read as one
    ''' expression with a numerator and a denominator.
    ''' </summary>
    Public Function rationalizeNumerator(ByVal lim As String, ByVal var As String) As StepHolder
        Dim sr As New StepHolder
        Dim treh As ComplexExprStr
        Dim rationStep, rationTinyStep As String
        If cPolyTxt.hasFraction Then
            Dim poly As New ComplexPolyStr(cPolyTxt.str)
            If poly.numberOfTerms = 2 Then
                treh = New ComplexExprStr("(" & cPolyTxt.str & ")")
                ' The conjugate keeps the first term and flips the sign of the second: terms +A
                ' and -B give +A+B, and terms +A and +B give +A-B.
                rationTinyStep &= poly.getExpr(0).str
                If poly.getExpr(1).isNegative Then
                    rationTinyStep &= "+" & poly.getExpr(1).absNoSign
                Else
                    rationTinyStep &= "-" & poly.getExpr(1).absNoSign
                End If
                ' The first step shows the expression times conjugate/conjugate. The second puts
                ' the conjugate beside both the numerator and the denominator.
                rationStep = "(" & cPolyTxt.str & ")*(" & rationTinyStep & ")/(" & _
                rationTinyStep & ")"
                sr.add(rationStep, "Rationalize the numerator.", 1)
                rationStep = treh.numerator.str & "(" & rationTinyStep & ")/" & _
                treh.denominator.str & "(" & rationTinyStep & ")"
                ' Multiplying out is shown at detail level 3 with its last step raised to level 1.
                ' The result is simplified, multiplied out again the same way, and finally passed
                ' to PolyOper.evaluateLimit.
                Dim ss As StepHolder = New ComplexExprOper(rationStep, probInfo).multiplyOutExpr(True)
                ss.changeDetailLevel(3)
                ss.changeDetailLevelLastStep(1)
                sr.merge(ss)
                If sr.last <> "" Then treh = New ComplexExprStr(sr.last)
                ' treh is rebuilt after each stage only when a step exists, so each stage starts
                ' from the latest form.
                sr.merge(New ComplexExprOper(treh.str, probInfo, True).simplify)
                If sr.last <> "" Then treh = New ComplexExprStr(sr.last)
                ss = New ComplexExprOper(treh.str, probInfo).multiplyOutExpr()
                ss.changeDetailLevel(3)
                ss.changeDetailLevelLastStep(1)
                sr.merge(ss)
                If sr.last <> "" Then treh = New ComplexExprStr(sr.last)
                If sr.last <> "" Then treh = New ComplexExprStr(sr.last)
                sr.merge(New PolyOper(treh.str, probInfo).evaluateLimit(lim, var))
            End If
        End If
        Return sr
    End Function

#End Region

#End Region

#Region "Helpers"


#Region "combineToSingle"
    ''' <summary>
    ''' Forces the polynomial into one fraction. simplify runs with simplifyPolyOper's own combine
    ''' block switched off, followed by the LCD rewrite and the numerator combination.
    ''' _dontCheckCombineIt stays True afterwards for this instance.
    ''' </summary>
    Public Function combineToSingle() As StepHolder
        Dim s As New StepHolder
        _dontCheckCombineIt = True
        s.merge(simplify)
        s.merge(setupRational)
        s.merge(combineExpr)
        Return s
    End Function
#End Region

#Region "Reduce Each Term"
    ''' <summary>
    ''' Reduces each term on its own, with no combining across terms: complex terms through
    ''' ComplexExprOper.reduce, the others through SimpleExprOper.reduce. The dividedIt flag from
    ''' each term is ORed into _dividedItAlready.
    ''' </summary>
    Public Function reduceEachTermOnly() As StepHolder
        Dim s, se As New StepHolder
        Dim expStep As String
        Dim alts As New ArrayList
        For Each expr As ComplexExprStr In cPolyTxt.getExprAll
            If expr.isComplex Then
                se = New ComplexExprOper(expr.str, probInfo).reduce()
            Else
                se = New SimpleExprOper(expr.str, probInfo).reduce
            End If
            _dividedItAlready = _dividedItAlready Or se.dividedIt
            s.startPoly = expStep
            s.endPoly = cPolyTxt.getRemainingExpr(expr)
            If se.last <> "" Then
                expStep += se.last
            Else
                expStep += expr.str
            End If
            s.merge(se)
            If s.problemComplete Then Return s
        Next
        If s.last <> "" Then cPolyTxt = New ComplexPolyStr(s.last)
        Return s
    End Function
#End Region

#Region "Check Root Multiplication"
    ''' <summary>
    ''' Repeats checkRootMultiplicationOnce while it adds steps, rebuilding cPolyTxt from the last
    ''' step before each pass. Each pass multiplies at most one pair, so a chain of three root
    ''' factors takes two successful passes.
    ''' </summary>
    Public Function checkRootMultiplication() As StepHolder
        Dim s As New StepHolder
        Dim iterateCount As Integer
        Dim alts As ArrayList

        Do
            ' On the first pass s has no step, so cPolyTxt is left as it is.
            If s.last <> "" Then cPolyTxt = New ComplexPolyStr(s.last)
            iterateCount += 1
            If iterateCount > 10 Then alts.Add(0)
        Loop While s.merge(checkRootMultiplicationOnce)
        Return s
    End Function
#End Region

#Region "Check Root Multiplication Once"
    ''' <summary>
    ''' Finds the first pair of neighbouring terms that both have a root factor and are joined by
    ''' "*", and multiplies them with multiplyRootExpr. startPoly collects the text of the terms
    ''' before the pair and endPoly what follows it. The method returns as soon as one product
    ''' succeeds.
    ''' </summary>
    Public Function checkRootMultiplicationOnce() As StepHolder
        Dim s As New StepHolder
        ' Starts empty, so the first term can never form a pair; it only becomes the candidate.
        Dim lastOperExpr As ComplexExprStr = New ComplexExprStr
        Dim se As New StepHolder
        For Each expr As ComplexExprStr In cPolyTxt.getExprAll
            If lastOperExpr.hasRootFactor And expr.hasRootFactor Then
                If expr.oper = "*" Then
                    s.endPoly = cPolyTxt.getRemainingExpr(expr)
                    ' The earlier term's operator is added to the prefix only when it is not "-"
                    ' and the current term is not negative.
                    If lastOperExpr.oper <> "-" And expr.isNegative = False Then
                        s.startPoly &= lastOperExpr.oper
                    End If
                    se = multiplyRootExpr(lastOperExpr, expr)
                    If se.last <> "" Then
                        s.merge(se)
                        s.startPoly &= se.last
                        lastOperExpr = New ComplexExprStr("")
                        Return s
                    Else
                        ' The pair could not be multiplied, so the earlier term moves into the
                        ' prefix and the current term becomes the new candidate; a later "*" can
                        ' still pair with it.
                        s.startPoly &= lastOperExpr.str
                        lastOperExpr = New ComplexExprStr(expr.str)
                    End If
                Else
                    s.startPoly &= lastOperExpr.str
                    lastOperExpr = New ComplexExprStr(expr.str)
                End If
            Else
                ' No root pair here, so the same hand-over as above happens. On the first term,
                ' the empty candidate adds nothing to the prefix.
                s.startPoly &= lastOperExpr.str
                lastOperExpr = New ComplexExprStr(expr.str)
            End If
        Next
        If s.last <> "" Then
            cPolyTxt = New ComplexPolyStr(s.last)
            s.startPoly = ""
            s.endPoly = ""
            s.merge(New PolyOper(cPolyTxt.str, probInfo).simplify())
        End If
        Return s
    End Function
#End Region

#Region "Check for Root Expressions to Evaluate"
    ''' <summary>
    ''' Cleans root powers in each term through ComplexExprOper.cleanAnyRootPowers. If any term
    ''' changed, PolyOper simplifies the whole rebuilt text with the framing cleared, so its steps
    ''' are shown on the whole polynomial. cPolyTxt then takes the last step.
    ''' </summary>
    Public Function checkAllExprForRootExp() As StepHolder
        Dim s, ss As New StepHolder
        Dim expStep As String
        For Each expr As ComplexExprStr In cPolyTxt.getExprAll
            ss = New ComplexExprOper(expr.str, probInfo).cleanAnyRootPowers()
            s.startPoly = expStep
            s.endPoly = cPolyTxt.getRemainingExpr(expr)
            If ss.last <> "" Then
                expStep += ss.last
            Else
                expStep += expr.str
            End If
            s.merge(ss)
        Next
        If s.last <> "" Then
            Dim svp As StepHolder = New PolyOper(s.last, probInfo).simplify
            s.startPoly = ""
            s.endPoly = ""
            ' The PolyOper steps are merged only when it produced any, so an already simple result
            ' keeps the per-term step as the last one.
            If svp.last <> "" Then s.merge(svp)
            cPolyTxt = New ComplexPolyStr(s.last)

        End If
        Return s
    End Function
#End Region

#Region "Factor the expressions outside the parenthesese"
    ''' <summary>
    ''' Factors out common bracket factors between terms. Each bracket factor with a variable, other
    ''' than trig, root, log or special factors, is replaced by a new single letter; for example,
    ''' 3(x+1)-5(x+1) becomes a plain polynomial in one letter that PolyOper can factor. The result
    ''' is kept only if factoring gives one term, after which the letters are replaced back and the
    ''' inside simplified. A single term or a fraction leaves the polynomial alone.
    ''' </summary>
    Public Function checkFactorOutPoly() As StepHolder
        Dim s As New StepHolder
        Dim poly As String
        Dim letterStr, foundOne As String
        Dim letters As New Hashtable
        Dim count As Integer
        If cPolyTxt.numberOfTerms > 1 Then
            Dim expStep As String
            ' A fraction stops the method before any replacement.
            If cPolyTxt.hasFraction Then Return s
            poly = cPolyTxt.str
            For Each expr As ComplexExprStr In cPolyTxt.getExprAll
                For Each fact As FactorStr In expr.numerator.getFactors
                    ' A number in brackets such as (+12) is left alone: its inside "+1" of (+1) would
                    ' also be replaced inside other numbers.
                    If fact.isTrigFactor = False And _
                    fact.isRootFactor = False And _
                    fact.isLogFactor = False And _
                    fact.isSpecialFactor = False And _
                    fact.insideParen.hasVariable Then
                        letterStr = Nothing
                        Do
                            ' count is shared across all factors, so each factor gets the next
                            ' capital letter from N onward. Letters already in the original text
                            ' are skipped; with an N in the text, the first factor gets O.
                            letterStr = Chr(78 + count)
                            count += 1
                        Loop Until cPolyTxt.initStr.charCount(letterStr) = 0
                        ' count only grows, so each key is new and Hashtable.Add never meets a
                        ' duplicate.
                        letters.Add(letterStr, fact.factorStr)
                        ' The whole factor text is replaced first; any remaining copy of its
                        ' inside text then becomes "+" followed by the letter.
                        poly = poly.Replace(fact.factorStr, letterStr)
                        poly = poly.Replace(fact.insideParen.str, "+" & letterStr)
                    End If
                Next
            Next
            ' Nothing is factored unless a replacement happened and the letter form has at most
            ' three terms.
            If poly <> cPolyTxt.str And _
            New PolyStr(poly).numberOfTerms <= 3 Then
                Dim checkIt As New PolyStr(poly)
                Dim factPoly As StepHolder = New PolyOper(poly, probInfo).factor()
                ' A factoring that does not end in one term is discarded, leaving s empty and
                ' cPolyTxt unchanged.
                If factPoly.last <> "" And _
                New PolyStr(factPoly.last).numberOfTerms = 1 Then
                    s.merge(factPoly)
                    Dim compChk As New ComplexFactorStr(s.last)
                    ' A front term other than one is stored in the StepHolder's saveFactor.
                    If compChk.frontTerm.isOne = False Then _
                    s.saveFactor = compChk.frontTerm.str
                    For Each key As String In letters.Keys
                        ' The letters are replaced by their bracket factors in the merged steps.
                        s.replaceVarWithValue(key, CStr(letters(key)))
                    Next
                    If s.last <> "" Then
                        cPolyTxt = New ComplexPolyStr(s.last)
                        ' ComplexExprOper.simplifyInside simplifies the inside of the restored
                        ' factors, and cPolyTxt follows the last step.
                        s.merge(New ComplexExprOper(cPolyTxt.str, probInfo).simplifyInside())
                        cPolyTxt = New ComplexPolyStr(s.last)
                    End If
                End If
            End If
        End If
        Return s
    End Function
#End Region

#Region "Factor the polynomial"
    ''' <summary>
    ''' Chooses how to factor. A multi-term polynomial with a variable first tries
    ''' checkFactorOutPoly and falls back to simplify; anything else is simplified. The result is
    ''' then factored as one expression if a single term remains, or by SimplePolyOper when the
    ''' terms are not complex. Complex multi-term results stay as simplified.
    ''' </summary>
    Public Function factorPolyOper() As StepHolder
        Dim s, sr As New StepHolder
        If cPolyTxt.numberOfTerms > 1 And _
        cPolyTxt.hasVariable Then
            s.merge(checkFactorOutPoly)
            If s.last = "" Then
                ' forceToSingle is turned off only for this simplify, so fractions are not merged
                ' into one before factoring; the saved value is restored right after.
                Dim realBool As Boolean = _forceToSingle
                _forceToSingle = False
                s.merge(simplify)
                _forceToSingle = realBool
            End If
        Else
            s.merge(simplify)
        End If
        If cPolyTxt.numberOfTerms = 1 Then
            sr = New ComplexExprOper(cPolyTxt.str, probInfo, _
            _noMultiply, , _forceToSingle).factor()
            If sr.last <> "" Then cPolyTxt = New ComplexPolyStr(sr.last)
            s.merge(sr)
        ElseIf Not cPolyTxt.isComplex Then
            s.merge(New SimplePolyOper(cPolyTxt.str, probInfo).factor)
        End If
        Return s

    End Function
#End Region

#Region "simplify polyOper"
    ''' <summary>
    ''' One simplification pass over the whole polynomial. The order is: remove brackets, cancel
    ''' common factors across products, multiply products, simplify each term, combine logarithms,
    ''' combine the simple terms, remove brackets, combine fractions over an LCD when called for,
    ''' remove brackets again, and hand over to SimplePolyOper once no complex term remains. The
    ''' early returns stop the pass as soon as the terms are no longer complex or a nested step
    ''' completes the problem.
    ''' </summary>
    Public Function simplifyPolyOper() As StepHolder
        Dim s As New StepHolder
        If Not _noParen Then s.merge(removeParen())
        If Not cPolyTxt.isComplex Then Return s
        ' Cancelling runs before multiplyExpr, so common factors between neighbouring products are
        ' removed while the terms are still separate.
        s.merge(cancelExpr())
        s.merge(multiplyExpr())
        s.merge(simplifyExpressions(_noMultiply))
        If Not cPolyTxt.isComplex Then Return s
        If s.problemComplete Then Return s
        s.merge(combineLogExpr)
        s.merge(combineSimpleFractions)

        If s.problemComplete Then Return s
        If Not _noParen Then s.merge(removeParen())
        If Not _dontCheckCombineIt Then
            ' VB And does not short-circuit, so combineIt is always evaluated here. Combining
            ' needs a fraction, complex terms, _divideIt off and more than one term, plus either
            ' combineIt or _forceToSingle.
            If (cPolyTxt.combineIt(_forceToSingle, _divideIt) Or _forceToSingle) And _
            cPolyTxt.hasFraction And _
            cPolyTxt.isComplex And _
            Not _divideIt And _
            cPolyTxt.numberOfTerms > 1 Then
                ' When saveCombineTestSteps holds a StepHolder, its steps are merged and cPolyTxt
                ' is rebuilt from them, instead of running multiplyExpr, setupRational and
                ' combineExpr.
                If cPolyTxt.saveCombineTestSteps Is Nothing Then
                    s.merge(multiplyExpr)
                    s.merge(setupRational)
                    s.merge(combineExpr)
                Else
                    s.merge(cPolyTxt.saveCombineTestSteps)
                    cPolyTxt = New ComplexPolyStr(s.last)
                End If
            End If
            If s.problemComplete Then Return s
        End If
        If Not _noParen Then s.merge(removeParen())
        ' When no complex term is left, SimplePolyOper finishes the pass, using _forceToSingle,
        ' _orig and _divideIt.
        If Not cPolyTxt.isComplex Then
            s.merge(New SimplePolyOper(cPolyTxt.str, probInfo, _forceToSingle, _
            _orig, _divideIt).simplify)
            If s.last <> "" Then cPolyTxt = New ComplexPolyStr(s.last)
        End If
        Return s
    End Function
#End Region

#Region "Combine All Logarithmic Expressions"

    ''' <summary>
    ''' Applies the product rule once per pass through combineLogExprOnce, rebuilding cPolyTxt
    ''' before each pass, until a pass adds nothing; three log terms of one base take two successful
    ''' passes. Any change is followed by PolyOper.factor on the result with the instance flags.
    ''' </summary>
    Public Function combineLogExpr() As StepHolder
        Dim s As New StepHolder
        Dim iterateCount As Integer
        Dim alts As ArrayList

        If cPolyTxt.hasLog Then
            Do
                If s.last <> "" Then cPolyTxt = New ComplexPolyStr(s.last)
                iterateCount += 1
                If iterateCount > 10 Then alts.Add(0)
            Loop While s.merge(combineLogExprOnce)
        End If
        If s.last <> "" Then
            s.merge(New PolyOper(s.last, probInfo, _dontMultiply, _forceToSingle, _
            _noRational, _orig, _divideIt, , _dontFactor, , True).factor())
            cPolyTxt = New ComplexPolyStr(s.last)
        End If
        Return s
    End Function
#End Region

#Region "Combine Logarithmic Expressions once"
    ''' <summary>
    ''' Finds the first pair of distinct log-only terms with the same base and power one and writes
    ''' them as one logarithm of a product or quotient. Only one pair is combined per call;
    ''' combineLogExpr repeats the call.
    ''' </summary>
    Public Function combineLogExprOnce() As StepHolder

        Dim s As New StepHolder
        Dim alts As New ArrayList
        Dim altStrs As New ArrayList

        For Each expr As ComplexExprStr In cPolyTxt.getExprAll()
            If expr.numerator.hasLogFactor And _
            Not expr.denominator.hasLogFactor Then
                Dim lt As New LogTermStr(expr.str)
                ' isNotOne False means the log term's power is one; only such terms take part.
                If Not lt.power.isNotOne Then
                    For Each se As ComplexExprStr In cPolyTxt.getExprAll
                        Dim lt2 As New LogTermStr(se.str)

                        If lt.hasLogFactor And lt2.hasLogFactor Then
                            If Not lt2.power.isNotOne Then
                                If lt.base = lt2.base And _
                                   expr.id <> se.id And _
                                   expr.isLogOnly And se.isLogOnly Then
                                    Dim divide As String
                                    Dim multiply As String
                                    Dim addIt As String
                                    Dim minusIt As String
                                    ' With A as the first term's inside and B as the second's, the
                                    ' signs decide the argument. Both negative give 1/(B)(A); only
                                    ' the first negative gives (B)/(A); only the second negative
                                    ' gives (A)/(B); neither negative gives (A)(B). The combined
                                    ' log is always written with a "+" sign.
                                    If se.frontExpr.isNegOne And expr.frontExpr.isNegOne Then
                                        divide = "1/(" & lt2.inside.str & ")(" & lt.inside.str & ")"
                                        multiply = "1/(" & lt2.inside.str & ")*(" & lt.inside.str & ")"
                                        addIt = "(" & lt2.inside.str & ")+(" & lt.inside.str & ")"
                                        minusIt = "(" & lt2.inside.str & ")/(" & lt.inside.str & ")"
                                    ElseIf expr.frontExpr.isNegOne Then
                                        divide = "(" & lt2.inside.str & ")/(" & lt.inside.str & ")"
                                        multiply = "1/(" & lt2.inside.str & ")*(" & lt.inside.str & ")"
                                        addIt = "(" & lt2.inside.str & ")+(" & lt.inside.str & ")"
                                        minusIt = "(" & lt2.inside.str & ")/(" & lt.inside.str & ")"
                                    ElseIf se.frontExpr.isNegOne Then
                                        divide = "(" & lt.inside.str & ")/(" & lt2.inside.str & ")"
                                        multiply = "1/(" & lt2.inside.str & ")*(" & lt.inside.str & ")"
                                        addIt = "(" & lt2.inside.str & ")+(" & lt.inside.str & ")"
                                        minusIt = "(" & lt2.inside.str & ")/(" & lt.inside.str & ")"
                                    Else
                                        divide = "(" & lt.inside.str & ")(" & lt2.inside.str & ")"
                                        multiply = "1/(" & lt2.inside.str & ")*(" & lt.inside.str & ")"
                                        addIt = "(" & lt2.inside.str & ")+(" & lt.inside.str & ")"
                                        minusIt = "(" & lt2.inside.str & ")/(" & lt.inside.str & ")"
                                    End If
                                    Dim simp As StepHolder
                                    ' removeParenFront tidies the leading bracket of the built
                                    ' argument when it produces a step.
                                    simp = New ComplexExprOper(divide, probInfo).removeParenFront()
                                    If simp.last <> "" Then divide = simp.last
                                    ' endPoly gets every other term while startPoly stays empty,
                                    ' so the combined logarithm is shown first, followed by the
                                    ' untouched terms.
                                    For Each se2 As ComplexExprStr In cPolyTxt.getExprAll
                                        If se2.id <> expr.id And se2.id <> se.id Then
                                            s.endPoly &= se2.str
                                        End If
                                    Next
                                    Dim addStr As String = _
                                       "+@log" & lt.baseWithMarks & _
                                       lt.getOpenParen
                                    addStr &= divide
                                    addStr &= lt.getCloseParen & "&"
                                    s.add(addStr, "Combine the logarithmic expressions using the product rule of logarithms.", 2)
                                    Dim stepName As String
                                    stepName = "Product Rule of Logarithms"
                                    s.addStepNameandIdToLast(stepName, 3, "Logarithms")
                                    ' Three other forms of the argument are attached with
                                    ' addAltStepToLast; they are built the same way whatever the
                                    ' signs.
                                    s.addAltStepToLast("+@log" & lt.baseWithMarks & _
                                         lt.getOpenParen & multiply & lt.getCloseParen & "&")
                                    s.addAltStepToLast("+@log" & lt.baseWithMarks & _
                                        lt.getOpenParen & addIt & lt.getCloseParen & "&")
                                    s.addAltStepToLast("+@log" & lt.baseWithMarks & _
                                        lt.getOpenParen & minusIt & lt.getCloseParen & "&")
                                    ' Returning here limits the call to one pair.
                                    Return s
                                End If
                            End If
                        End If
                    Next
                End If
            End If
        Next

        Return s
    End Function
#End Region

#Region "set up rational and combine expressions"
    ''' <summary>
    ''' Runs setupRational and then combineExpr on the current text, without the preceding simplify
    ''' or the flag change of combineToSingle.
    ''' </summary>
    Public Function rationalAndCombineTest() As StepHolder
        Dim s As New StepHolder
        s.merge(setupRational)
        s.merge(combineExpr)
        Return s
    End Function
#End Region

#Region "Factor the Expressions"
    ''' <summary>
    ''' Factors only the fraction terms, through ExprOper.factor with the given dontMultiply and
    ''' _noRational. Other terms are copied into the prefix so the framing stays correct.
    ''' </summary>
    Public Function factorExpr(ByVal dontMultiply As Boolean) As StepHolder
        Dim se, sa As New StepHolder
        Dim expStep As String
        Dim alts As New ArrayList
        For Each expr As ComplexExprStr In cPolyTxt.getExprAll
            If expr.isFraction Then
                se = New ExprOper(expr.str, probInfo, dontMultiply, _noRational). _
                factor()
                sa.startPoly = expStep
                sa.endPoly = cPolyTxt.getRemainingExpr(expr)
                If se.last <> "" Then
                    expStep += se.last
                Else
                    expStep += expr.str
                End If
                sa.merge(se)
                If sa.problemComplete Then Return sa
            Else
                expStep += expr.str
            End If
        Next
        If sa.last <> "" Then cPolyTxt = New ComplexPolyStr(sa.last)
        Return sa
    End Function

#End Region

#Region "Divide the Expressions"
    ''' <summary>
    ''' Divides out only fraction terms whose denominator has factorCount 0, through
    ''' ComplexExprOper.divideOutExpr with its fourth argument True. Other terms are copied into the
    ''' prefix.
    ''' </summary>
    Public Function divideExpr(ByVal dontMultiply As Boolean) As StepHolder
        Dim se, sa As New StepHolder
        Dim expStep As String
        Dim alts As New ArrayList
        For Each expr As ComplexExprStr In cPolyTxt.getExprAll
            If expr.isFraction And expr.denominator.factorCount = 0 Then
                se = New ComplexExprOper(expr.str, probInfo, , True). _
                divideOutExpr()
                sa.startPoly = expStep
                sa.endPoly = cPolyTxt.getRemainingExpr(expr)
                If se.last <> "" Then
                    expStep += se.last
                Else
                    expStep += expr.str
                End If
                sa.merge(se)
                If sa.problemComplete Then Return sa
            Else
                expStep += expr.str
            End If
        Next
        If sa.last <> "" Then cPolyTxt = New ComplexPolyStr(sa.last)
        Return sa
    End Function

#End Region

#Region "Individually Simplify the Expressions"
    ''' <summary>
    ''' Single-pass wrapper over simplifyExpressionsOnce.
    ''' </summary>
    Public Function simplifyExpressions(Optional ByVal dontMultiply As Boolean = False, _
        Optional ByVal noReduce As Boolean = False) As StepHolder
        Dim s As New StepHolder
        s.merge(simplifyExpressionsOnce(dontMultiply, noReduce))
        Return s
    End Function

    ''' <summary>
    ''' Simplifies each term through its own ExprOper with the instance flags, choosing
    ''' simplifyForLimit(var) when forLimit is set. hasMultipleTerms tells each ExprOper whether the
    ''' polynomial has more than one term. Steps are framed by the prefix and the remainder,
    ''' dividedIt is collected into _dividedItAlready, and cPolyTxt is rebuilt once at the end.
    ''' </summary>
    Public Function simplifyExpressionsOnce(ByVal dontMultiply As Boolean, _
    Optional ByVal noReduce As Boolean = False, Optional ByVal forLimit As Boolean = False, _
    Optional ByVal var As String = "") As StepHolder
        Dim se, sa As New StepHolder
        Dim expStep As String
        Dim alts As New ArrayList
        Dim hasMultipleTerms As Boolean
        If cPolyTxt.numberOfTerms > 1 Then hasMultipleTerms = True
        For Each expr As ComplexExprStr In cPolyTxt.getExprAll
            If forLimit Then
                se = New ExprOper(expr.str, probInfo, dontMultiply, _noRational, _
                            _divideIt, _forceToSingle, , noReduce, _
                            _dontFactor, , , _noExpand, _noDoubleTriple, _
                            _noMinimize, hasMultipleTerms, _multiplyIt).simplifyForLimit(var)
            Else
                se = New ExprOper(expr.str, probInfo, dontMultiply, _noRational, _
                            _divideIt, _forceToSingle, , noReduce, _
                            _dontFactor, , , _noExpand, _noDoubleTriple, _
                            _noMinimize, hasMultipleTerms, _multiplyIt).simplify()
            End If
            _dividedItAlready = _dividedItAlready Or se.dividedIt
            sa.startPoly = expStep
            sa.endPoly = cPolyTxt.getRemainingExpr(expr)
            If se.last <> "" Then
                expStep += se.last
            Else
                expStep += expr.str
            End If
            sa.merge(se)
            ' A completed problem returns before cPolyTxt is rebuilt.
            If sa.problemComplete Then Return sa
        Next
        If sa.last <> "" Then cPolyTxt = New ComplexPolyStr(sa.last)
        Return sa
    End Function
#End Region

#Region "Multiply the expressions when needed"
    ''' <summary>
    ''' Multiplies neighbouring products one pair per pass until a pass adds nothing. iterate starts
    ''' at -1, so it ends equal to the number of passes that added steps: one product gives 1, two
    ''' give 2. With two or more, the last step is relabeled as a level 1 summary that names the
    ''' original text.
    ''' </summary>
    Private Function multiplyExpr() As StepHolder
        Dim s As New StepHolder
        Dim iterate As Integer
        Dim orig As String = cPolyTxt.str
        Dim alts As ArrayList
        iterate = -1
        Do
            ' stepCount is used as a Boolean, so any non-zero count rebuilds cPolyTxt before the
            ' next pass.
            If s.stepCount Then cPolyTxt = New ComplexPolyStr(s.last)
            iterate += 1
            If iterate > 10 Then alts.Add(0)
        Loop While s.merge(multiplyExprOnce(cPolyTxt))
        If iterate > 1 Then
            s.changeDetailLevelLastStep(1, "Multiply all the factors separated by a #**# in #" & orig & "#.")
        End If
        Return s
    End Function
#End Region

#Region "Cancel all factors in all epxressions"
    ''' <summary>
    ''' Cancels common factors between neighbouring products one pair per pass, rebuilding cPolyTxt
    ''' between passes, then relabels the last step as a level 1 summary.
    ''' </summary>
    Private Function cancelExpr() As StepHolder
        Dim s As New StepHolder
        Dim iterate As Integer
        Dim orig As String = cPolyTxt.str
        Dim alts As ArrayList
        Do
            If s.stepCount Then cPolyTxt = New ComplexPolyStr(s.last)
            iterate += 1
            If iterate > 10 Then alts.Add(0)
        Loop While s.merge(cancelExprOnce(cPolyTxt))
        s.changeDetailLevelLastStep(1, "Cancel all common factors from the expressions.")
        Return s
    End Function
#End Region

#Region "Find Complex Trig Domain"
    ''' <summary>
    ''' Finds the real domain by collecting the conditions that make a term undefined: a variable
    ''' denominator equal to 0, a root's inside below 0, or a log's inside at or below 0. Each
    ''' condition is solved with EquationOper and the answers are sorted: excluded points into ht,
    ''' single inequalities into htNone, compound ones into htWDomGone. Excluded points and single
    ''' inequalities are intersected through SolutionSet into set notation, and the final step lists
    ''' the conditions with that set, or states all real numbers.
    ''' </summary>
    Public Function findDomain() As StepHolder
        Dim s As New StepHolder
        Dim varStr As String
        Dim listOfVarStr As String
        ' A polynomial without variables gets the all-real-numbers step, but the method still goes
        ' through the checks below.
        If Not cPolyTxt.hasVariableNoConst Then
            s.add("All real numbers.", "Since there are no variables in the expression, " & _
            "the domain is all real numbers.", 2)
        End If
        ' Log terms are expanded with LogPolyOper first; otherwise each term is simplified with
        ' dontMultiply and noReduce both True.
        If cPolyTxt.hasLog Then
            s.merge(New LogPolyOper(cPolyTxt.str, probInfo).expand())
        Else
            _noDoubleTriple = True
            s.merge(simplifyExpressions(True, True))
        End If
        Dim exprList As New ArrayList

        For Each expr As ComplexExprStr In cPolyTxt.getExprAll
            If expr.isFraction And expr.denominator.hasVariableNoConst Then
                ' After the first condition, each one is wrapped in <N>...<n> markers in the step
                ' text, while exprList holds the bare conditions to solve.
                If varStr <> "" Then
                    varStr &= "<N>" & expr.denominator.str & "=+0<n>"
                Else
                    varStr &= expr.denominator.str & "=+0"
                End If
                exprList.Add(expr.denominator.str & "=+0")
            End If
            If expr.hasVarInRoot Then
                For Each se As String In expr.identifyAllRootsInside()
                    If varStr <> "" Then
                        varStr &= "<N>" & se & "<+0<n>"
                    Else
                        varStr &= se & "<+0"
                    End If
                    ' A root condition already listed is not added to exprList again, though it is
                    ' still written into the step text.
                    If exprList.Contains(se & "<+0") = False Then
                        exprList.Add(se & "<+0")
                    End If
                Next
            End If
            ' Only a log factor in the numerator that contains the term's first variable is
            ' checked.
            If expr.numerator.hasVarInLogFactor(expr.getVar(0)) Then
                Dim lt As New LogTermStr(expr.numerator.str)
                If varStr <> "" Then
                    varStr &= "<N>" & lt.inside.str & "<=+0<n>"
                Else
                    varStr &= lt.inside.str & "<=+0"
                End If
                exprList.Add(lt.inside.str & "<=+0")
            End If
        Next

        If exprList.Count > 0 Then
            s.add(varStr, "The domain of an expression is all real numbers" & _
            " except for the regions where the expression is undefined.  This can" & _
            " occur where the denominator equals #0#, a square root is less than #0#, " & _
            "or a logarithm is less than or equal to #0#.  All of these are undefined" & _
            " and therefore are not part of the domain.", 1)
        End If


        listOfVarStr = ""
        Dim domainString As String
        Dim ht As New Hashtable
        Dim htNone As New Hashtable
        Dim htWDomGone As New Hashtable
        Dim MSSet As SolutionSet
        Dim domainCombine As SolutionSet
        For Each exprList2 As String In exprList
            Dim eq As New EquationStr(exprList2)
            s.add(exprList2, "Setup the equation to solve for #" & _
            eq.getVar(0) & "#.", 2)
            Dim domainStepFound As StepHolder
            ' Each condition is solved for its first non-constant variable. The solve steps are
            ' shown at detail level 3, with the last one at level 2.
            domainStepFound = _
            New EquationOper(exprList2, probInfo, eq.getVarNoConstants(0)). _
            solve(, , , True)
            domainStepFound.changeDetailLevel(3)

            domainStepFound.changeDetailLevelLastStep(2, "Solve the equation" & _
            " to find where the original expression is undefined.")

            If domainStepFound.last <> "" Then
                ' Answers containing <C> or the text "No" add nothing to the domain sets, but
                ' their steps are still merged below.
                If Not (InStr(domainStepFound.last, "<C>") > 0 Or _
                InStr(domainStepFound.last, "No") > 0) Then
                    Dim getOutStr As String = domainStepFound.last
                    ' Only the part before the first <N> marker is read.
                    If getOutStr.IndexOf("<N>") >= 0 Then _
                    getOutStr = getOutStr.Replace("<N>", "?").Split("?")(0)
                    Dim eq2 As New EquationStr(getOutStr)
                    If eq2.hasVariable And eq2.equalType = "=" Then
                        ' A comma in the answer means several equations. Each piece's right side
                        ' is added, comma-terminated, to the list in ht under its left side
                        ' (without a leading plus). Pieces with an imaginary part keep only their
                        ' real values.
                        If InStr(eq2.str, ",") > 0 Then
                            Dim breakUp() As String = eq2.str.Replace(" ", "").Replace(",", "?").Split("?")
                            For Each isolateNum As String In breakUp
                                Dim multiIneq As New EquationStr(isolateNum)
                                Dim outside As String
                                If multiIneq.leftSide.initStr.replaceFrontPlus <> "" Then
                                    outside = multiIneq.leftSide.initStr.replaceFrontPlus
                                End If
                                If multiIneq.hasImag = False Then
                                    ht(outside) &= multiIneq.rightSide.str & ","
                                Else
                                    For Each strm As String In multiIneq.rightSide.str.Split(",")
                                        If New ExprStr(strm).hasImag = False Then
                                            ht(multiIneq.leftSide.initStr.replaceFrontPlus) &= strm & ","
                                        End If
                                    Next
                                End If
                            Next
                        Else
                            If eq2.hasImag = False Then
                                ht(eq2.leftSide.initStr.replaceFrontPlus) &= eq2.rightSide.str & ","
                            Else
                                For Each strm As String In eq2.rightSide.str.Split(",")
                                    If New ExprStr(strm).hasImag = False Then
                                        ht(eq2.leftSide.initStr.replaceFrontPlus) &= strm & ","
                                    End If
                                Next
                            End If
                        End If

                    ElseIf eq2.equalType <> "=" And eq2.hasVariable Then
                        Dim eq11 As New EquationStr(eq2.str)
                        Dim outEq As String
                        ' An inequality answer marks where the expression is undefined, so
                        ' flipEqual turns each comparison into where it is defined: x<2 becomes
                        ' x>=2. Answers joined by " or " are flipped piece by piece, with double
                        ' inequalities flipped at both signs.
                        If eq2.str.IndexOf("or") > 0 Then
                            Dim outString As String = ""
                            For Each mult As String In eq2.str.Replace(" and ", "?").Replace(" or ", "?").Split("?")
                                Dim miq As New MultiIneqStr(mult)
                                If miq.equal2 <> "" Then
                                    outString &= miq.leftside.str & flipEqual(miq.equal1) & _
                                    miq.center.str & flipEqual(miq.equal2) & miq.rightSide.str & " or "
                                Else
                                    Dim eqm As New EquationStr(mult)
                                    outString &= eqm.leftSide.str & flipEqual(eqm.equal) & _
                                    eqm.rightSide.str & " or "
                                End If
                            Next
                            ' Strips the trailing " or " added after the last piece. The TrimEnd
                            ' calls remove the space, find no d, n or a, then remove r, o and the
                            ' space, so "x>=2 or " ends as "x>=2".
                            outString = outString.TrimEnd(" ").TrimEnd("d").TrimEnd("n").TrimEnd("a").TrimEnd(" ").TrimEnd(" ").TrimEnd("r").TrimEnd("o").TrimEnd(" ")
                            outEq = outString
                        Else
                            Dim symbol As String = flipEqual(eq2.equal)
                            outEq = eq11.leftSide.str & symbol & eq11.rightSide.str
                        End If
                        Dim msi As New MultiIneqStr(eq11.str)
                        If msi.hasImag = False Then
                            ' A single inequality is stored in htNone by variable. A compound one
                            ' becomes a SolutionSet in htWDomGone, keyed by the first variable of
                            ' its center and its text.
                            If msi.equal2 = "" Then
                                ' A second condition on the same variable joins the first with
                                ' " and ", which SolutionSet reads as their intersection.
                                If htNone(eq2.leftSide.initStr.replaceFrontPlus) <> "" Then htNone(eq2.leftSide.initStr.replaceFrontPlus) &= " and "
                                htNone(eq2.leftSide.initStr.replaceFrontPlus) &= outEq
                            Else
                                If eq2.str.IndexOf(" or ") > 0 Then
                                    Dim multiTot As New MultiIneqStr(eq11.str.Replace(" or ", "?").Split("?")(1))
                                    htWDomGone(multiTot.center.getVar(0) & "$" & eq2.str) = New SolutionSet(eq2.str)
                                Else
                                    htWDomGone(msi.center.getVar(0) & "$" & eq2.str) = New SolutionSet(eq2.str)
                                End If
                            End If
                        End If

                    End If
                End If
            Else
                ' With no answer from the solver, the condition's own right side is stored as an
                ' excluded value under its left side.
                ht(eq.leftSide.initStr.replaceFrontPlus) &= eq.rightSide.str & ","
            End If
            s.merge(domainStepFound)
        Next

        Dim s2 As String
        Dim varString As String

        For Each val As String In ht.Keys
            s2 = ht(val)

            ' Each list in ht ends with a comma, so a list with a value before its first comma
            ' goes through the split. For example, "2,-3," under x gives x$2 and x$-3, each added
            ' to listOfVarStr and intersected into MSSet.
            If s2.IndexOf(",") > 0 Then
                For Each s3 As String In s2.TrimEnd(",").Split(",")
                    Dim text As String = String.Concat(val, "$", s3)
                    listOfVarStr &= text & ","
                    If MSSet Is Nothing Then
                        MSSet = New SolutionSet(text)
                    Else
                        domainCombine = New SolutionSet(text)
                        MSSet = MSSet.getIntersection(domainCombine)
                    End If
                Next
            Else
                Dim text As String = String.Concat(val, "$", s2)
                If MSSet Is Nothing Then
                    MSSet = New SolutionSet(text)
                Else
                    MSSet = MSSet.getIntersection(New SolutionSet(text))
                End If
            End If

        Next

        ' Single inequalities are added to the list as their flipped text and are also intersected
        ' into MSSet.
        If htNone.Count > 0 Then
            For Each val As String In htNone.Keys
                listOfVarStr &= htNone(val) & ","
                If MSSet Is Nothing Then
                    MSSet = New SolutionSet(CStr(htNone(val)))
                Else
                    MSSet = MSSet.getIntersection(New SolutionSet(CStr(htNone(val))))
                End If
            Next
        End If
        ' Compound inequalities only add the inequality text of their SolutionSet's opposite to
        ' the list; they are not intersected into MSSet.
        For Each valu As String In htWDomGone.Keys
            Dim val As SolutionSet = CType(htWDomGone(valu), SolutionSet)
            listOfVarStr &= val.opposite.getInequality & ","
        Next
        listOfVarStr = listOfVarStr.TrimEnd(" ").TrimEnd(",")
        If MSSet IsNot Nothing Then
            domainString = MSSet.getSetNotation
        End If


        ' When any condition exists, the final step is the comma list, followed by the set
        ' notation in <N>...<n> if MSSet was built; graphInput is cleared first.
        If listOfVarStr <> "" Then
            s.graphInput = ""
            If domainString <> "" Then listOfVarStr &= "<N>" & domainString & "<n>"
            s.add(listOfVarStr, "The domain of the rational expression is all real numbers" & _
            " except where the expression is undefined.", 1)
        Else
            Dim nextVar, alternative As String
            Dim number As Integer = 1

            ' number starts at 1 and rises once per variable, so the alternative answer is the
            ' last variable with twice the final count; one variable x gives x$4.
            For Each val As String In cPolyTxt.varList
                number += 1
                alternative = String.Concat(val, "$", CStr(number * 2))
            Next
            s.altAnswers.Add(alternative)
            s.altFormat = alternative
            s.add("All real numbers", "The domain of the rational expression is all real numbers" & _
            " except where the expression is undefined.  In this case, there is no real" & _
            " number that makes the expression undefined.", 1)

        End If
        Return s

    End Function
#End Region

    ''' <summary>
    ''' Returns the complement of a comparison: &lt;= gives &gt;, &gt;= gives &lt;, &gt; gives &lt;=
    ''' and &lt; gives &gt;=. Any other input, including "=", returns Nothing.
    ''' </summary>
    Public Function flipEqual(ByVal eq As String) As String
        If eq = "<=" Then
            Return ">"
        ElseIf eq = ">=" Then
            Return "<"
        ElseIf eq = ">" Then
            Return "<="
        ElseIf eq = "<" Then
            Return ">="
        End If
    End Function

    ''' <summary>
    ''' Finds the LCM of a comma-separated list by taking the LCD of the reciprocals; for example,
    ''' 4,6 becomes +1/4+1/6, whose LCD equals the LCM of 4 and 6. Signs are kept on the
    ''' reciprocals. cPolyTxt is left holding the reciprocal sum, and only the last getLCD result is
    ''' shown, as one step.
    ''' </summary>
    Public Function findLCM() As StepHolder
        Dim s As New StepHolder
        Dim start As String = cPolyTxt.str
        Dim filter As String = cPolyTxt.str.Replace(",", "+")
        Dim poly As New ComplexPolyStr(filter)
        filter = ""
        For Each expr As ComplexExprStr In poly.getExprAll
            If expr.isNegative Then
                filter &= "-1/" & expr.absNoSign
            Else
                filter &= "+1/" & expr.initStr.replaceFrontPlus
            End If
        Next
        cPolyTxt = New ComplexPolyStr(filter)
        Dim getLCM As StepHolder = getLCD()
        s.add(getLCM.last, "The LCM of #" & start & "# is #" & getLCM.last & "#.", 2)
        Return s

    End Function
#Region "Combine All Like Terms"

    ''' <summary>
    ''' Combines the simple terms of a polynomial that also has complex fraction terms, leaving the
    ''' complex ones in place. Complex terms before the first simple term form the prefix, all
    ''' simple terms are gathered in order, and the complex terms after it form the remainder. For
    ''' terms A, b, C, d with A and C complex, the display is A, then the combined b and d, then C.
    ''' Nothing happens once _dividedItAlready is set.
    ''' </summary>
    Private Function combineSimpleFractions() As StepHolder
        Dim s As New StepHolder
        Dim simpleStep As String = ""
        Dim combineStep, origStep As String
        If cPolyTxt.hasFraction And cPolyTxt.isComplex And _
        Not _dividedItAlready Then
            For Each expr As ComplexExprStr In cPolyTxt.getExprAll
                If Not expr.isComplex And Not expr.hasFracExp Then
                    simpleStep &= expr.str
                ElseIf simpleStep = "" Then
                    origStep &= expr.str
                Else
                    combineStep &= expr.str
                End If
            Next
            s.startPoly = origStep
            s.endPoly = combineStep
            ' Runs only when the complex terms contain a fraction and at least one simple term
            ' exists. The simple terms go to PolyOper with its fourth and eleventh arguments True.
            If New ComplexPolyStr(origStep & combineStep).hasFraction And _
            simpleStep <> "" Then
                s.merge(New PolyOper(simpleStep, probInfo, , True, , , , , , , True).simplify)
                If s.last <> "" Then cPolyTxt = New ComplexPolyStr(s.last)
            End If
        End If
        Return s
    End Function
#End Region

    ''' <summary>
    ''' When the polynomial has roots, swaps parts for placeholders with a StepReplacer built with
    ''' True. If the placeholder form is still complex, SimplePolyOper combines its like terms and
    ''' the real text is put back.
    ''' </summary>
    Private Function subForRootsAndCombineSimple() As StepHolder
        Dim s As New StepHolder
        If cPolyTxt.hasRoot Then
            Dim changeStr, varholder As String
            Dim sr As New StepReplacer(True)
            changeStr = sr.replaceOutExpr(cPolyTxt)
            If New PolyStr(changeStr).isComplex Then
                s.merge(New SimplePolyOper(changeStr, probInfo).combineLikeTerms())
                For Each var As String In sr.used
                    s.replaceVarWithValue(var, sr(var))
                Next
                If s.last <> "" Then cPolyTxt = New ComplexPolyStr(s.last)
            End If
        End If
        Return s
    End Function


    ''' <summary>
    ''' Groups terms for a conic form in this order: complex x terms whose first bracket has two
    ''' terms (such as a squared binomial), the remaining x terms simplified by PolyOper, the
    ''' matching y bracket terms, then the remaining y terms simplified. The framing places each
    ''' simplify between the other groups, and cPolyTxt takes the last step.
    ''' </summary>
    Public Function arrangePolyForConic() As StepHolder
        Dim s As New StepHolder
        Dim expStep As String = ""
        Dim combineStep, lastStep As String
        Dim psp As StepHolder
        Dim lastChange, lastStep2 As String
        Dim sp As StepHolder
        For Each expr As ComplexExprStr In cPolyTxt.getExprAll
            ' The first factor of each term's numerator is inspected; an inside with two terms is
            ' what marks a bracket term.
            Dim factor As PolyStr = expr.numerator.getFactor(0).insideParen
            If expr.hasVariable("x") Then
                If expr.isComplex And factor.numberOfTerms = 2 Then
                    combineStep &= expr.str
                Else
                    lastStep &= expr.str
                End If
            ElseIf expr.hasVariable("y") Then
                If expr.isComplex And factor.numberOfTerms = 2 Then
                    lastStep2 &= expr.str
                Else
                    lastChange &= expr.str
                End If
            End If
        Next
        s.startPoly = combineStep
        s.endPoly = lastStep2 & lastChange
        ' The plain x terms are simplified between the x bracket terms and all the y terms.
        psp = New PolyOper(lastStep, probInfo).simplify
        s.merge(psp)
        If psp.last <> "" Then
            s.startPoly &= psp.last
        Else
            s.startPoly &= lastStep
        End If
        ' The prefix now holds the x groups and the y bracket terms, and endPoly is cleared, so
        ' the plain y terms are simplified at the end.
        s.startPoly &= lastStep2
        s.endPoly = ""
        sp = New PolyOper(lastChange, probInfo).simplify
        s.merge(sp)
        If s.last <> "" Then cPolyTxt = New ComplexPolyStr(s.last)
        Return s
    End Function
    ''' <summary>
    ''' Multiplies the first pair of neighbouring terms joined by "*" and stops. Parts of the text
    ''' are first replaced by placeholders (a StepReplacer built with True) and put back in the
    ''' steps at the end. lastOneStep collects the terms before the pair for framing; a single-term
    ''' polynomial is left alone.
    ''' </summary>
    Private Function multiplyExprOnce(ByVal poly As ComplexPolyStr) As StepHolder
        Dim s As New StepHolder
        Dim lastOneStep As String
        Dim lastOperExpr As ComplexExprStr
        Dim se As New StepHolder
        Dim sr As New StepReplacer(True)
        Dim varStr, varHold As String
        If cPolyTxt.numberOfTerms > 1 Then
            varStr = sr.replaceOutExpr(poly)
            Dim newPoly As New ComplexPolyStr(varStr)
            For Each expr As ComplexExprStr In newPoly.getExprAll
                If expr.oper = "*" Then
                    If Not lastOperExpr Is Nothing Then
                        s.startPoly = lastOneStep
                        s.endPoly = poly.getRemainingExpr(expr)
                        s.merge(multiplyExprOnce(lastOperExpr, expr))
                        If s.last <> "" Then cPolyTxt = New ComplexPolyStr(s.last)
                        If s.stepCount > 1 Then s.changeDetailLevelLastStep(2)
                        Exit For
                    End If
                Else
                    If Not lastOperExpr Is Nothing Then lastOneStep &= lastOperExpr.str
                End If
                lastOperExpr = expr
            Next
            For Each var As String In sr.used
                s.replaceVarWithValue(var, sr(var))
            Next
        End If
        Return s
    End Function

    ''' <summary>
    ''' Finds the first term joined by "*" to a previous term and cancels common factors between
    ''' that pair, with framing that shows the terms before the pair and the remainder. One pair is
    ''' handled per call; cancelExpr repeats the call.
    ''' </summary>
    Private Function cancelExprOnce(ByVal poly As ComplexPolyStr) As StepHolder
        Dim s2 As New StepHolder
        Dim lastOperExpr As ComplexExprStr
        Dim s As New StepHolder
        Dim lastOneStep As String
        For Each expr As ComplexExprStr In poly.getExprAll
            If expr.oper = "*" Then
                s2.startPoly = lastOneStep
                s2.endPoly = poly.getRemainingExpr(expr)
                If Not lastOperExpr Is Nothing Then
                    s2.merge(cancelExprOnce(lastOperExpr, expr))
                    If s2.last <> "" Then cPolyTxt = New ComplexPolyStr(s2.last)
                    s2.changeDetailLevelLastStep(2)
                    Exit For
                End If
            Else
                If Not lastOperExpr Is Nothing Then lastOneStep &= lastOperExpr.str
            End If
            lastOperExpr = expr
        Next
        Return s2
    End Function

    ''' <summary>
    ''' Cancels factors between two multiplied expressions, in one of two directions. First, expr1's
    ''' numerator is tried against expr2's denominator: front terms through
    ''' SimplePolyOper.cancelTerms on "num*1/den", remaining factors through ComplexExprOper.reduce.
    ''' If nothing cancels and expr1 is a fraction, expr2's numerator is tried against expr1's
    ''' denominator the same way. Each direction adds a level 3 step with crossout markup from
    ''' setupCrossout and a level 2 step with the result.
    ''' </summary>
    Private Function cancelExprOnce _
    (ByVal expr1 As ComplexExprStr, ByVal expr2 As ComplexExprStr) As StepHolder
        Dim s As New StepHolder
        Dim crossoutMain, crossoutStr, oneStep As String
        Dim exs1, exs2 As ExprStr
        Dim ca As ExprStr
        Dim db As ExprStr
        Dim setCA As StepHolder = New SimplePolyOper(expr1.frontExpr.numerator.str & _
        "*1/" & expr2.frontExpr.denominator.str, probInfo). _
        cancelTerms
        If setCA.last <> "" Then
            ' saveCrossoutStep and last are split on "*": index 0 belongs to the expr1 side and
            ' index 1 to the expr2 side, matching the order of the text built for cancelTerms.
            exs1 = New ExprStr(Split(setCA.saveCrossoutStep, "*")(0))
            exs2 = New ExprStr(Split(setCA.saveCrossoutStep, "*")(1))
            ca = New ExprStr(Split(setCA.last, "*")(0))
            db = New ExprStr(Split(setCA.last, "*")(1))
        Else
            exs1 = expr1.frontExpr
            exs2 = expr2.frontExpr
            ca = expr1.frontExpr
            db = expr2.frontExpr
        End If
        crossoutStr = expr1.numerator.getRemainingFactors()
        ' The remaining-factor text is "num" or "num/den", so reduce sees both sides as one
        ' fraction. Without denominator factors in expr2, only the numerator is passed.
        If expr2.denominator.factorCount > 0 Then
            crossoutStr &= "/" & expr2.denominator.getRemainingFactors
        End If

        Dim setFact As StepHolder = New ComplexExprOper(crossoutStr, probInfo).reduce
        ' This direction adds steps only if the front terms or the remaining factors cancel.
        If setFact.last <> "" Or setCA.last <> "" Then
            Dim el2, el As ComplexExprStr
            If setFact.last <> "" Then
                el = New ComplexExprStr(setFact.last)
            Else
                el = New ComplexExprStr(crossoutStr)
            End If
            ' el2 holds the cancelled part (reduceStepRemoved), which the crossout markup and the
            ' message both use; el holds what remains.
            el2 = New ComplexExprStr(setFact.reduceStepRemoved)
            crossoutMain = exs1.numerator.str & _
            setupCrossout(expr1.numerator, el2.numerator, el.numerator)
            If expr1.isFraction Then _
            crossoutMain &= "/" & expr1.denominator.str
            crossoutMain &= expr2.numerator.str & "/"
            crossoutMain &= exs2.denominator.str & _
            setupCrossout(expr2.denominator, el2.numerator, el.denominator)
            s.add _
                (crossoutMain, "Cancel the common factor of #" & setCA.reduceStepRemoved _
                & el2.str & "# from the numerator of the first expression and denominator" _
                & " of the second expression.", 3)
            s.saveCrossoutStep = crossoutMain
            Dim ft, df, ft2, df2 As String
            Dim remainStr As String
            If setFact.last = "" Then
                remainStr = expr1.numerator.getRemainingFactors()
            Else
                remainStr = el.numerator.removeFrontOper
            End If
            ft = cleanFactor(ca.numerator, remainStr)

            df = cleanFactor(expr1.denominator.frontTerm, _
            expr1.denominator.getRemainingFactors())
            If df <> "" Then ft &= "/" & df
            ft2 = cleanFactor(expr2.numerator.frontTerm, _
            expr2.numerator.getRemainingFactors)
            ' The second numerator is appended after a "*" without its sign; an empty one becomes
            ' "*1".
            ft2 = "*" & New ExprStr(ft2).removeFrontOper
            If ft2.EndsWith("*") Then ft2 &= "1"
            ft &= ft2
            If setFact.last = "" Then
                remainStr = expr2.denominator.getRemainingFactors()
            Else
                remainStr = el.denominator.removeFrontOper()
            End If
            df2 = cleanFactor(db.denominator, remainStr)
            If df2 <> "" Then ft &= "/" & df2
            ' A numerator emptied by cancelling is written as 1: "-/" becomes "-1/", and after
            ' addplus "+/" becomes "+1/".
            ft = New MathString(ft.TrimStart("*"c).Replace("-/", "-1/")).addplus.Replace("+/", "+1/")

            s.add _
                (ft, "Cancel the common factor of #" & setCA.reduceStepRemoved & _
                el2.str & "# from the numerator of the first expression and " & _
                "denominator of the second expression.", 2)
        ElseIf expr1.isFraction Then
            Dim sn As StepHolder = New SimplePolyOper(expr2.frontExpr.numerator. _
                removeFrontOper & "*1/" & expr1.frontExpr.denominator.str, probInfo). _
                cancelTerms
            If sn.last <> "" Then
                ' Here the cancelTerms text was built as expr2 numerator * 1/expr1 denominator, so
                ' index 1 is the expr1 side and index 0 is the expr2 side.
                exs1 = New ExprStr(Split(sn.saveCrossoutStep, "*")(1))
                exs2 = New ExprStr(Split(sn.saveCrossoutStep, "*")(0))
                ca = New ExprStr(Split(sn.last, "*")(1))
                db = New ExprStr(Split(sn.last, "*")(0))
            Else
                exs1 = expr1.frontExpr
                exs2 = expr2.frontExpr
                ca = expr1.frontExpr
                db = expr2.frontExpr
            End If
            crossoutStr = expr2.numerator.getRemainingFactors & "/" & _
            expr1.denominator.getRemainingFactors()
            Dim setFact2 As StepHolder = _
            New ComplexExprOper(crossoutStr, probInfo).reduce()
            If setFact2.last <> "" Or sn.last <> "" Then
                Dim el2, el As ComplexExprStr
                If setFact2.last <> "" Then
                    el = New ComplexExprStr(setFact2.last)
                Else
                    el = New ComplexExprStr(crossoutStr)
                End If
                el2 = New ComplexExprStr(setFact2.reduceStepRemoved)
                oneStep = "Cancel the common factor of #" & sn.reduceStepRemoved & _
                el2.str & "# from the denominator of the first expression and " & _
                "the numerator of the second expression."
                crossoutMain = expr1.numerator.str
                crossoutMain &= "/" & exs1.denominator.str & setupCrossout _
                    (expr1.denominator, el2.numerator, el.denominator)
                crossoutMain &= "*" & exs2.numerator.removeFrontOper & _
                setupCrossout(expr2.numerator, el2.numerator, el.numerator)
                If expr2.isFraction Or exs2.isFraction Then _
                crossoutMain &= "/" & expr2.denominator.str
                s.add(crossoutMain, oneStep.Replace("Remove", "Cancel"), 3)
                s.saveCrossoutStep = crossoutMain
                Dim ft, ft2 As String
                ft = expr1.numerator.str
                Dim df1, df2, remainStr As String
                If setFact2.last = "" Then
                    remainStr = expr1.denominator.getRemainingFactors
                Else
                    remainStr = el.denominator.removeFrontOper()
                End If
                df1 = cleanFactor(ca.denominator, remainStr)
                If df1 <> "" Then ft &= "/" & df1
                If setFact2.last = "" Then
                    remainStr = expr2.numerator.getRemainingFactors
                Else
                    remainStr = el.numerator.removeFrontOper()
                End If
                ft2 = cleanFactor(db.numerator, remainStr)
                df2 = expr2.denominator.str
                ' An emptied second numerator becomes 1 when a denominator follows; a bare "*-"
                ' becomes -1 and a bare "*" becomes 1.
                If ft2 = "" And df2 <> "" Then ft2 = "1"
                If ft2 = "*-" Then ft2 = "-1"
                If ft2 = "*" Then ft2 = "1"
                If ft2 <> "" Then ft &= "*" & ft2
                If df2 <> "" Then ft &= "/" & df2
                ' A leading "*" is kept only when expr1 itself was joined to its predecessor by
                ' "*".
                If expr1.oper <> "*" Then ft = ft.TrimStart("*"c)
                ft = ft.Replace("**", "*").Replace("-/", "-1/").Replace("+/", "+1/")
                ft = New MathString(ft).addplus
                s.add _
                    (ft, oneStep, 2)
            End If
        End If
        Return s
    End Function

    ''' <summary>
    ''' Joins a front term with remaining factor text, dropping a front term of one, and dropping a
    ''' factor text of exactly "1" when the front term is kept. Front 3 with (x+1) gives 3(x+1);
    ''' front 3 with 1 gives 3; front 1 with (x+1) gives (x+1). Front 1 with nothing gives Nothing,
    ''' which VB compares equal to an empty string.
    ''' </summary>
    Public Function cleanFactor(ByVal ft As TermStr, ByVal fact As String) As String
        If ft.isOne = False And fact <> "" Then
            If fact = "1" Then
                cleanFactor &= ft.str
            Else
                cleanFactor &= ft.str & fact
            End If
        ElseIf fact <> "" Then
            cleanFactor &= fact
        ElseIf ft.isOne = False Then
            cleanFactor &= ft.str
        End If
        Return cleanFactor

    End Function

    ''' <summary>
    ''' Writes the factors of fact, adding crossout markup for those found in reduced. A factor
    ''' whose power equals the cancelled power, and is not one, is crossed together with its
    ''' exponent. With a different power, only the factor's own exponent is crossed, and the
    ''' cancelled power, if not one, is written after it. A power-one factor is crossed whole,
    ''' factors not in reduced are copied unchanged, and with no factors the result is Nothing.
    ''' </summary>
    Public Function setupCrossout(ByVal fact As ComplexFactorStr, _
    ByVal reduced As ComplexFactorStr, ByVal result As ComplexFactorStr) As String
        Dim al As New ArrayList
        For Each reducedFact As FactorStr In fact.getFactors
            If reduced.hasFactor(reducedFact) Then
                For Each factInBig As FactorStr In reduced.getFactors
                    If factInBig.insideParen.isEquivalentTo(reducedFact.insideParen) Then

                        If factInBig.power.str = reducedFact.power.str And _
                        factInBig.power.isNotOne Then
                            setupCrossout &= "<X>" & reducedFact.factorStr & _
                            "<E>" & reducedFact.power.removeFrontOper & _
                            "<e><x>"
                        Else
                            If reducedFact.power.isNotOne Then
                                setupCrossout &= reducedFact.factorStr & _
                                "<E><X>" & reducedFact.power.removeFrontOper & _
                                "<x>"
                                If factInBig.power.isNotOne Then
                                    setupCrossout &= "<E>" & factInBig.power.removeFrontOper & "<e>"
                                End If
                                setupCrossout &= "<e>"
                            Else
                                setupCrossout &= "<X>" & reducedFact.str & "<x>"
                            End If
                        End If
                    End If
                Next
            Else
                setupCrossout &= reducedFact.str
            End If
        Next
    End Function
#Region "Remove Extra or unneeded parenthesees"
    ''' <summary>
    ''' Removes brackets term by term through removeParenExpr, framing each term's steps inside the
    ''' polynomial. A term with more than one step gets a level 2 summary, and more than one step
    ''' overall gives a level 1 summary.
    ''' </summary>
    Public Function removeParen() As StepHolder
        Dim s, sr As New StepHolder
        Dim parenStep As String
        For Each expr As ComplexExprStr In cPolyTxt.getExprAll
            If expr.hasParen Then
                s.startPoly = parenStep
                s.endPoly = cPolyTxt.getRemainingExpr(expr)
                sr = removeParenExpr(expr)
                If sr.last <> "" Then
                    parenStep &= sr.last
                Else
                    parenStep &= expr.str
                End If
                If sr.stepCount > 1 Then _
                sr.changeDetailLevelLastStep _
                (2, "Remove the extra parentheses from the expression #" & _
                expr.str & "#.")
                s.merge(sr)
            Else
                parenStep &= expr.str
            End If
        Next
        If s.last <> "" Then cPolyTxt = New ComplexPolyStr(s.last)
        If s.stepCount > 1 Then _
        s.changeDetailLevelLastStep(1, "Remove the parentheses that are not needed from the expression.")
        Return s
    End Function
#End Region

#Region "Remove Extra or Unneeded Parentheses"
    ''' <summary>
    ''' Repeats removeParenOnce, one bracket per pass, until a pass adds nothing. The last step
    ''' feeds the next pass only when it is a single term; otherwise the earlier form is used again.
    ''' cPolyTxt(expr) is passed as the following operator, and removeParenOnce does nothing when
    ''' that is "*".
    ''' </summary>
    Private Function removeParenExpr(ByVal expr As ComplexExprStr) As StepHolder
        Dim s, sr As New StepHolder
        Dim inExpr As ComplexExprStr
        Dim iterate As Integer
        Dim alts As ArrayList
        Do
            If inExpr Is Nothing Then inExpr = expr
            If sr.stepCount > 0 Then
                If New PolyStr(sr.last).numberOfTerms = 1 Then
                    inExpr = New ComplexExprStr(sr.last)
                End If
            End If
            sr = removeParenOnce(inExpr, cPolyTxt(expr))
            iterate += 1
            If iterate > 20 Then alts.Add(0)
        Loop While s.merge(sr)
        Return s
    End Function

#End Region

#End Region

#Region "Rational Expressions"

    ''' <summary>
    ''' Rewrites every term over the LCD, ready for combineExpr. It runs only when the text has a
    ''' variable, _noRational and _divideIt are off, and either combineIt holds with more than one
    ''' term and a fraction, or _forceToSingle is set (And binds tighter than Or). Each term's
    ''' multiplier m is LCD/denominator simplified by a nested ComplexPolyOper; the term is shown
    ''' times m/m, then its numerator times m is simplified in place. The steps are kept only if
    ''' combineIt still holds at the end, and cPolyTxt then becomes the rewritten text.
    ''' </summary>
    Private Function setupRational() As StepHolder
        Dim s As New StepHolder
        Dim newRational, lcd As StepHolder
        Dim rat1, rat2, rat3 As StepHolder
        Dim al() As String
        Dim line1part1 As String
        Dim line1part2 As String
        Dim line1Pow As String
        ' These arrays are indexed by term id, with two spare slots.
        Dim newExpr(cPolyTxt.numberOfTerms + 1) As String
        Dim rationalStep As String
        Dim newExprStep As New StepHolder
        Dim newRat2, newRat3 As New ComplexExprStr
        Dim alTr2(cPolyTxt.numberOfTerms + 1) As String
        Dim alTr3(cPolyTxt.numberOfTerms + 1) As String
        Dim changeRational(cPolyTxt.numberOfTerms + 1) As Boolean
        Dim insideNum(cPolyTxt.numberOfTerms + 1) As String
        Dim numer, numerPar As String
        Dim rational(cPolyTxt.numberOfTerms + 1) As String
        Dim allLine1 As String
        Dim compSingle As New StepHolder
        Dim firstPart, secondPart As String
        Dim diSt As New StepHolder
        Dim setFact As Boolean
        Dim expStep As String
        Dim alts As New ArrayList
        Dim openParen, closeParen As String


        If cPolyTxt.hasVariable And Not _noRational Then
            If Not _divideIt Then
                If cPolyTxt.combineIt(_forceToSingle, _divideIt) And _
                   cPolyTxt.numberOfTerms > 1 And _
                   cPolyTxt.hasFraction Or _forceToSingle Then
                    Dim c1 As ComplexFactorStr
                    s.merge(simplifyExpressionsOnce(True))
                    ' c1 is the LCD, and its first factor's bracket type is reused for the rebuilt
                    ' numerators.
                    newRational = getLCD()
                    c1 = New ComplexFactorStr(newRational.last)
                    openParen = c1.getFactor(0).getOpenParenType()
                    closeParen = c1.getFactor(0).getCloseParenType()
                    ' A plain LCD (a number or a single term) has no bracket of its own.
                    If openParen = "" Then openParen = "(" : closeParen = ")"
                    For Each se As ComplexExprStr In cPolyTxt.getExprAll
                        If se.denominator.str <> "" Then
                            ' For example, with LCD x(x+1), a term +2/x gets multiplier (x+1) and
                            ' becomes +2/x*(x+1)/(x+1), with new numerator 2(x+1).
                            rationalStep = "+" & c1.str & "/" & _
                            se.denominator.str

                            rat1 = New ComplexPolyOper _
                            (rationalStep, probInfo, True). _
                            simplify()
                            rat1.increaseDetailOneLevel(2)
                            ' Crossout and cancel markers are removed from the simplified
                            ' multiplier before it is used as text, and a multiplier without
                            ' brackets is wrapped in them.
                            line1part1 = New PolyStr(rat1.last.Replace("<C>", "").Replace( _
                            "<c>", "").Replace("<X>", "").Replace("<x>", "")).initStr.replaceFrontPlus()
                            If New ExprStr(line1part1).hasParen = False Then line1part1 = _
                            "(" & line1part1 & ")"
                            alTr2(se.id) = line1part1
                            numer = line1part1
                        Else
                            ' A term without a denominator is multiplied by LCD/LCD, so its
                            ' multiplier is the whole LCD.
                            rationalStep = "+" & c1.str & "/" & c1.str
                            numer = c1.str
                        End If
                        newExpr(se.id) = se.str
                        ' A multiplier of one, in any of these spellings, leaves the term
                        ' unchanged.
                        If numer <> "+1" And numer <> "1" And numer <> "" And numer <> "(1)" Then
                            newExpr(se.id) = newExpr(se.id) & "*" & numer & "/" & numer
                            changeRational(se.id) = True
                            ' A bracketed multiplier is written beside the numerator; otherwise a
                            ' "*" goes between them.
                            If New MathChar(numer(0)).isOpenParen Then
                                insideNum(se.id) = se.numerator.removeFrontOper & numer
                            Else
                                insideNum(se.id) = se.numerator.removeFrontOper & "*" & numer
                            End If
                        Else
                            changeRational(se.id) = False
                            insideNum(se.id) = se.numerator.removeFrontOper
                        End If
                        allLine1 &= newExpr(se.id)
                    Next
                    rationalStep = "Multiply each term by a factor of #1#" & _
                    " that will equate all the denominators.  In this case, " & _
                    "all terms need a denominator of #" & newRational.last & "#."
                    For Each ex As ComplexExprStr In cPolyTxt.getExprAll
                        ' Only terms that have a denominator and a multiplier other than (1) get
                        ' an explanation sentence.
                        If alTr2(ex.id) <> "(1)" And alTr2(ex.id) IsNot Nothing Then
                            rationalStep += " The #" & ex.str & _
                            "# expression needs to be multiplied by #" & _
                            alTr2(ex.id) & "/" & alTr2(ex.id) & _
                            "# to make the denominator #" & newRational.last & "#."
                        End If
                    Next

                    Dim useLink As String = "Simplifying_Rational_Expressions.htm#Addition_and_Subtraction"

                    newExprStep.add _
                    (allLine1, rationalStep, 1, , useLink)
                    newExprStep.setTutorialLastStep(2, useLink)
                    newExprStep.setTutorialLastStep(3, useLink)

                    For Each exp As ComplexExprStr In cPolyTxt.getExprAll
                        ' Each term's numerator step is framed as the prefix, the operator and an
                        ' open bracket before it, and as the close bracket, "/LCD" and the m/m
                        ' forms of the later terms after it. The whole polynomial shows while one
                        ' numerator is worked.
                        newExprStep.endPoly = closeParen & _
                        "/" & c1.str
                        newExprStep.startPoly = expStep & exp.oper & _
                        openParen
                        For Each expa As ComplexExprStr In cPolyTxt.getExprAll
                            If expa.id > exp.id Then newExprStep.endPoly &= _
                                newExpr(expa.id)
                        Next
                        If changeRational(exp.id) Then
                            newExprStep.add _
                            (insideNum(exp.id), "Multiply the expression by a factor of #1#" & _
                            " to create the least common denominator (LCD) of #" & _
                            newRational.last & "#.", 2)
                            diSt = _
                                 New PolyOper(insideNum(exp.id), probInfo, True, , , , , , , , True). _
                                 simplify
                            diSt.increaseDetailOneLevel(2)
                            diSt.startPoly = exp.numerator.frontTerm.str
                            newExprStep.merge(diSt)
                            ' expStep gets the finished term (its new numerator over the LCD), so
                            ' the next term's prefix shows it.
                            If diSt.last <> "" Then
                                expStep &= exp.oper & openParen & _
                                diSt.last & closeParen & "/" & c1.str
                            Else
                                expStep &= exp.oper & insideNum(exp.id) _
                                & "/" & c1.str
                            End If
                        Else
                            expStep &= exp.str
                        End If

                    Next
                End If
            End If
        End If

        If newExprStep.last <> "" Then
            ' combineIt is checked again on the original text before the rewrite is committed to
            ' cPolyTxt and merged.
            If cPolyTxt.combineIt(_forceToSingle, _divideIt) Then
                cPolyTxt = New ComplexPolyStr(newExprStep.last)
                s.merge(newExprStep)
                s.changeDetailLevelLastStep(1)
            End If
        End If

        Return s
    End Function
#Region "Find LCD"
    ''' <summary>
    ''' Without fractions, the LCD is 1. Otherwise each term is simplified with multiplying allowed,
    ''' and getLCD runs on the result.
    ''' </summary>
    Public Function findLCD() As StepHolder
        Dim s As New StepHolder
        If cPolyTxt.hasFraction Then
            s.merge(simplifyExpressions(False))
            s.merge(getLCD)
        Else
            s.add("+1", "Since there are no fractions, and therefore no denominators," & _
            " the least common denominator is #1#.  Since this has no fractions, " & _
            "try to find the LCM of this set of expressions.", 2)
        End If
        Return s
    End Function


    ''' <summary>
    ''' Builds the LCD text in two parts. The denominator front terms that are not one go to
    ''' SimplePolyOper.getLCD as a sum of reciprocals. The bracket factors are kept in an ordered
    ''' dictionary keyed by their inside polynomial, with the power to use. Each factor is tested
    ''' against the stored keys by reducing factor/(key), and a factor that reduces against none
    ''' becomes a new key. The result is one step: the front part followed by each bracket factor
    ''' with its power.
    ''' </summary>
    Public Function getLCD() As StepHolder
        Dim s As StepHolder

        Dim simpStep As String
        Dim workPart As String
        Dim ht As New System.Collections.Specialized.OrderedDictionary
        Dim lcd As String
        Dim foundVar As Boolean
        Dim lanCD As String

        Dim elLan As New ArrayList
        For Each expr As ComplexExprStr In cPolyTxt.getExprAll
            If expr.denominator.frontTerm.isOne = False Then
                simpStep &= "+1/" & expr.denominator.frontTerm.str
            End If
            For Each fact As FactorStr In expr.denominator.getFactors
                For Each str As PolyStr In ht.Keys
                    foundVar = False

                    Dim testDiv As StepHolder = New ComplexExprOper( _
                    fact.str & "/(" & str.str & ")", probInfo).reduce
                    ' A non-empty reduce means the factor shares something with this key, so the
                    ' stored power is compared with the factor's power.
                    If testDiv.last <> "" Then
                        If ht(str) < fact.power.str Then
                            ht(str) = fact.power.insideParen.str
                            foundVar = True
                            ' Leave the key loop straight after writing ht(str). Assigning through
                            ' the dictionary indexer while enumerating its Keys invalidates the
                            ' enumerator, so one more MoveNext would throw
                            ' InvalidOperationException.
                            Exit For
                        Else
                            If ht(str) >= fact.power.insideParen.str Then
                                foundVar = True
                                Exit For
                            End If
                        End If
                    End If
                Next
                ' No stored key matched, so the factor's inside, with a leading plus, becomes a
                ' new key with its power.
                If foundVar = False Then
                    ht(New PolyStr(fact.insideParen.addplus)) = _
                    fact.power.insideParen.str
                End If
            Next
        Next

        s = New SimplePolyOper(simpStep, probInfo).getLCD

        Dim openType, closeType As String


        ' Square brackets are used for the factors only when the text has no more "(" than "[".
        If cPolyTxt.initStr.charCount("(") > cPolyTxt.initStr.charCount("[") Then
            openType = "("
            closeType = ")"
        Else
            openType = "["
            closeType = "]"
        End If

        ' The factors of the LCD come in the order the denominators give them.
        For Each poly3 As PolyStr In ht.Keys
            workPart &= openType & poly3.str & closeType & "^" & ht(poly3) & "^"
        Next

        ' A single front term is used directly: its denominator starts the LCD, and the
        ' SimplePolyOper result is not needed.
        If New PolyStr(simpStep).numberOfTerms = 1 Then
            lcd = New ExprStr(simpStep).denominator.str & workPart
        Else
            lcd = s.last & workPart
        End If

        Dim newSimpleStep As New StepHolder
        ' Only the single level 1 step is returned; the SimplePolyOper steps themselves are not
        ' included.
        If Not lcd Is Nothing Then
            newSimpleStep.add(lcd, "Find the LCD (least common denominator) of #" & cPolyTxt.str & "#.", 1)
        End If
        Return newSimpleStep
    End Function
#End Region

#Region "Combine Same Denominators"
    ''' <summary>
    ''' Repeats combineExprOnce, rebuilding cPolyTxt between passes, until a pass adds nothing or a
    ''' step completes the problem.
    ''' </summary>
    Private Function combineExpr() As StepHolder
        Dim s As New StepHolder
        Dim iterate As Integer
        Dim alts As ArrayList
        Do
            If s.stepCount Then cPolyTxt = New ComplexPolyStr(s.last)
            If s.problemComplete Then Return s
            iterate += 1
            If iterate > 10 Then alts.Add(0)
        Loop While s.merge(combineExprOnce(cPolyTxt))
        Return s
    End Function

    ''' <summary>
    ''' Multiplies two neighbouring expressions into one fraction. createTermMultiply multiplies the
    ''' front terms as text, separately for numerators and denominators, and buildFactor joins each
    ''' product with the remaining factors of both sides. A level 3 step shows the unsimplified
    ''' product; PolyOper then simplifies the two front products in place, and ComplexExprOper
    ''' reduces the whole result.
    ''' </summary>
    Private Function multiplyExprOnce _
    (ByVal expr1 As ComplexExprStr, ByVal expr2 As ComplexExprStr) As StepHolder
        Dim s, s2 As New StepHolder
        Dim oneStep, combineStep, allSteps As String
        Dim cs, ds, snp1, snp2, cbf, df As New StepHolder
        Dim wh1 As ComplexExprStr
        Dim tm1, tm2, mp1, mp2, nm, dm As String
        nm = createTermMultiply(expr1.numerator.frontTerm, expr2.numerator.frontTerm.removeMultDot())
        dm = createTermMultiply(expr1.denominator.frontTerm, expr2.denominator.frontTerm.removeMultDot())


        Dim fn As ComplexFactorStr = buildFactor _
        (nm, expr1.numerator.getRemainingFactors, expr2.numerator.getRemainingFactors)
        Dim fd As ComplexFactorStr = buildFactor _
        (dm, expr1.denominator.getRemainingFactors, expr2.denominator.getRemainingFactors)
        combineStep = fn.addplus
        If nm = "-1" And fn.str <> "-" Then nm = "-"
        ' Any side containing "*" is bracketed before the "/", so the fraction bar covers the
        ' whole product, as in (2*x)/(3*y). A denominator of 1 leaves just the numerator and uses
        ' a different message.
        If fd.str <> "1" Then
            If fn.str.IndexOf("*") > 0 Then
                If InStr(fd.str, "*") > 0 Then
                    combineStep = "(" & fn.str & ")/(" & fd.str & ")"
                Else
                    combineStep = "(" & fn.str & ")/" & fd.str
                End If
            Else
                If InStr(fd.str, "*") > 0 Then
                    combineStep = fn.str & "/(" & fd.str & ")"
                Else
                    If fd.str <> "" Then
                        combineStep = fn.str & "/" & fd.str
                    End If
                End If
            End If
            oneStep = "Multiply the rational expressions to get #" & _
            combineStep & "#."
        Else
            oneStep = "Multiply #" & expr1.str & "# by #" & _
            expr2.removeMultDot().str & "# to get #" & combineStep & "#."
        End If
        combineStep = (expr1.oper & combineStep).Replace("++", "+").Replace("--", "-").Replace("+-", "-").Replace("/+", "/")
        s.add(combineStep, oneStep, 3)


        If nm <> "" Then _
        snp1 = New PolyOper(nm, probInfo).simplify()

        If dm <> "" Then _
        snp2 = New PolyOper(dm, probInfo).simplify()
        ' Framing for the numerator product: nothing before it, and its remaining factors plus the
        ' denominator after it.
        s.startPoly = ""
        s.endPoly = fn.getRemainingFactors

        If InStr(fd.str, "*") > 0 Then
            s.endPoly &= "/(" & fd.str & ")"

        Else
            If fd.str <> "1" Then
                s.endPoly &= "/" & fd.str
            End If
        End If
        ' A numerator front that simplifies to +1 next to other factors is shown as a text-only
        ' step instead, explaining either -1 times -1 or multiplication by 1.
        If fn.getRemainingFactors <> "" And snp1.last = "+1" Then
            s.endPoly = New ExprStr(s.endPoly).addplus
            snp1 = New StepHolder
            If expr1.isNegative And expr2.isNegative Then
                snp1.add _
                ("", "Multiply #-1# by #-1# to get #1#.", 3)
            Else
                snp1.add _
                ("", "Any expression multiplied by #1# is the expression.", 3)
            End If
        End If
        s.merge(snp1)
        ' The simplified denominator front product is framed inside "numerator/(" and ")",
        ' followed by the rest of the denominator factors.
        If snp2.last <> "" Then
            s.endPoly = ")" & fd.getRemainingFactors
            If snp1.last <> "" Then
                s.startPoly = snp1.last
                s.startPoly &= fn.getRemainingFactors & "/("
            Else
                If InStr(fn.str, "*") > 0 Then
                    s.startPoly = "(" & fn.str & ")/("
                Else
                    s.startPoly = fn.str & "/("
                End If
            End If
            s.merge(snp2)
        End If
        ' With the framing cleared, the whole product is reduced, so common factors between the
        ' numerator and denominator cancel.
        If s.last <> "" Then
            s.startPoly = ""
            s.endPoly = ""
            s.merge(New ComplexExprOper(s.last, probInfo).reduce)
        End If
        Return s

    End Function

    ''' <summary>
    ''' Joins a front product and two remaining-factor texts into one factor. A front of 1 is
    ''' dropped and -1 becomes a bare minus, and a multi-term rest is bracketed whenever something
    ''' stands beside it. Front 3 with rest1 x+1 gives 3(x+1); rest1 x+1 with rest2 x-1 gives
    ''' (x+1)(x-1); all empty gives 1. The result goes through arrangeFactors.
    ''' </summary>
    Private Function buildFactor(ByVal front As String, ByVal rest1 As String, ByVal rest2 As String) As ComplexFactorStr
        Dim ps1 As New PolyStr(rest1)
        Dim ps2 As New PolyStr(rest2)
        Dim finalStr As String
        If front = "1" Then front = ""
        If front = "-1" Then front = "-"
        If rest1 = "" Then
            If rest2 = "" Then
                If front = "" Then
                    finalStr = "1"
                Else
                    finalStr = front
                End If
            Else
                If ps2.numberOfTerms > 1 Then
                    If front = "" Then
                        finalStr = rest2
                    Else
                        finalStr = front & "(" & rest2 & ")"
                    End If
                Else
                    If front = "" Then
                        finalStr = rest2
                    Else
                        finalStr = front & rest2
                    End If
                End If
            End If
        Else
            If ps1.numberOfTerms > 1 Then
                If rest2 = "" Then
                    If front = "" Then
                        finalStr = rest1
                    Else
                        finalStr = front & "(" & rest1 & ")"
                    End If
                Else
                    If ps2.numberOfTerms > 1 Then
                        finalStr = front & "(" & rest1 & ")(" & rest2 & ")"
                    Else
                        finalStr = front & "(" & rest1 & ")" & rest2
                    End If
                End If
            Else
                If rest2 = "" Then
                    If front = "" Then
                        finalStr = rest1
                    Else
                        finalStr = front & rest1
                    End If
                Else
                    If ps2.numberOfTerms > 1 Then
                        finalStr = front & rest1 & "(" & rest2 & ")"
                    Else
                        finalStr = front & rest1 & rest2
                    End If
                End If
            End If
        End If
        ' A "*" is inserted between "~~" pairs and doubled "*" are merged; a lone "-" is written
        ' as -1.
        finalStr = finalStr.Replace("~~", "~*~")
        finalStr = finalStr.Replace("**", "*")
        If finalStr = "-" Then finalStr = "-1"
        Return arrangeFactors(New ComplexFactorStr(finalStr))
    End Function

    ''' <summary>
    ''' Reorders the factors of each piece: front term first, then every non-root factor, then the
    ''' root factors, with pieces joined by "*". A root factor written before a bracket factor
    ''' therefore moves after it.
    ''' </summary>
    Private Function arrangeFactors(ByVal cFact As ComplexFactorStr) As ComplexFactorStr
        Dim logStr, rootStr, newStr As String
        Dim simpleStr As String
        For Each ce As ComplexExprStr In New ComplexPolyStr(cFact.str).getExprAll
            logStr = ""
            rootStr = ""
            For Each fact As FactorStr In ce.numerator.getFactors
                If fact.isRootFactor Then
                    rootStr &= fact.str
                Else
                    logStr &= fact.str
                End If
            Next
            newStr &= ce.numerator.frontTerm.str & logStr & rootStr & "*"
        Next
        newStr = newStr.TrimEnd("*")
        newStr = newStr.Replace("**", "*")
        Return New ComplexFactorStr(newStr)
    End Function

    ''' <summary>
    ''' Multiplies two front terms as text, using their multiplyVer forms. When both are
    ''' multiplyable, a 1 is dropped: 3 and 4 give 3*4, 3 and 1 give 3, and 1 and 1 give an empty
    ''' string. A term that is not multiplyable is ignored, so the other term's form is returned
    ''' even if it is 1, and if neither is multiplyable the result is empty.
    ''' </summary>
    Private Function createTermMultiply _
    (ByVal term1 As TermStr, ByVal term2 As TermStr) As String
        If term1.IsMultiplyable Then
            If term2.IsMultiplyable Then
                If term1.multiplyVer <> "1" And _
                term2.multiplyVer <> "1" Then
                    createTermMultiply = term1.multiplyVer & "*" & _
                    term2.multiplyVer & ""
                Else
                    If term1.multiplyVer <> "1" Then
                        createTermMultiply = term1.multiplyVer
                    ElseIf term2.multiplyVer <> "1" Then
                        createTermMultiply = term2.multiplyVer
                    Else
                        createTermMultiply = ""
                    End If
                End If
            Else
                createTermMultiply = term1.multiplyVer
            End If
        Else
            If term2.IsMultiplyable Then
                createTermMultiply = term2.multiplyVer
            Else
                createTermMultiply = ""
            End If
        End If
    End Function

    ''' <summary>
    ''' Combines the numerators of terms over an equivalent denominator, one group per call. It
    ''' finds the first fraction term not joined by "*" that has a partner with an equivalent
    ''' denominator, then joins their numerators with those of any other terms over that denominator
    ''' and shows the sum over the shared denominator. Later terms with other denominators stay
    ''' after it. The numerator is simplified twice (ComplexPolyOper, then PolyOper), the last step
    ''' is relabeled, and the result is factored.
    ''' </summary>
    Private Function combineExprOnce(ByVal poly As ComplexPolyStr) As StepHolder
        Dim s As New StepHolder
        Dim ding As String
        Dim lastOneStep As String
        Dim sr2, sr3 As New StepHolder
        ' Marks the two partner terms by id, so the scan below does not add their numerators
        ' again.
        Dim deleteIt(poly.numberOfTerms + 1) As Boolean
        If poly.hasFraction Then
            If Not _divideIt Then
                If poly.combineIt(_forceToSingle, _divideIt) Then
                    For Each expr As ComplexExprStr In poly.getExprAll
                        If expr.isFraction And _
                        Not expr.oper = "*" Then
                            For Each expr2 As ComplexExprStr In poly.getExprAll
                                If expr.denominator.isEquivalent(expr2.denominator) And _
                                Not expr.id = expr2.id And _
                                Not _divideIt And Not expr2.oper = "*" Then
                                    ding = expr.numerator.addplus & expr2.numerator.addplus
                                    deleteIt(expr.id) = True
                                    deleteIt(expr2.id) = True
                                    ' The numerator sum is shown inside the term's bracket over
                                    ' its denominator, between the earlier terms and the later
                                    ' terms with other denominators.
                                    s.startPoly = lastOneStep & expr.getOpenParen
                                    s.endPoly = expr.getCloseParen & _
                                    "/" & expr.denominator.str
                                    For Each expr3 As ComplexExprStr In poly.getExprAll
                                        ' Later terms with a different denominator stay in the
                                        ' remainder, while terms with the same denominator join
                                        ' the numerator sum.
                                        If Not deleteIt(expr3.id) And Not expr.denominator.isEquivalent(expr3.denominator) And expr3.id > expr.id Then
                                            s.endPoly &= expr3.str
                                        ElseIf Not deleteIt(expr3.id) And expr.denominator.isEquivalent(expr3.denominator) Then
                                            ding &= expr3.numerator.addplus
                                        End If
                                    Next
                                    s.add _
                                        (ding, "The numerators of expressions that have equal denominators" & _
                                        " can be combined.  In this case, #" & expr.str & "# and #" & expr2.str & _
                                        "# have the same denominator of #" & expr.denominator.str & "#, so the" & _
                                        " numerators can be combined.", 1)
                                    sr2 = _
                                    New ComplexPolyOper(ding, probInfo).simplify
                                    ' The numerator simplify is shown at detail level 3 with a
                                    ' level 2 summary; its result then gets a further PolyOper
                                    ' simplify one level deeper.
                                    sr2.changeDetailLevel(3)
                                    sr2.changeDetailLevelLastStep(2, "Simplify the " & _
                                    "numerator of the expression.")
                                    s.merge(sr2)
                                    Dim compPS As String = ding
                                    If sr2.last <> "" Then
                                        If sr2.problemComplete Then
                                            s.merge(sr2)
                                            Return s
                                        End If
                                        compPS = sr2.last
                                        sr3 = New PolyOper(sr2.last, probInfo).simplify
                                        sr3.increaseDetailOneLevel(2)
                                        s.merge(sr3)
                                    End If
                                    If sr3.last <> "" Then _
                                    compPS = sr3.last
                                    If s.stepCount > 0 Then _
                                    s.changeDetailLevelLastStep _
                                    (1, "Combine all similar expressions in the polynomial.")
                                    ' Factoring the combined result ends the call; combineExpr
                                    ' decides whether another group remains.
                                    s.merge(New PolyOper(compPS, probInfo).factor)
                                    Return s

                                End If
                            Next
                        End If
                        lastOneStep &= expr.str
                    Next
                End If
            End If
        End If
        Return s
    End Function
#End Region

    ''' <summary>
    ''' Removes at most one unneeded bracket from a term and adds a level 3 step only when something
    ''' changed; nothing happens when the next operator is "*". In a fraction, a numerator that is a
    ''' single power-one bracket around one term, with coefficient 1 or -1, loses the bracket. Only
    ''' if that did not happen does a single positive power-one denominator bracket that is not a
    ''' root or absolute value lose its bracket. A non-fraction term joined by "+" loses a single
    ''' power-one bracket with coefficient 1.
    ''' </summary>
    Private Function removeParenOnce(ByVal expr As ComplexExprStr, ByVal nextOper As String) As StepHolder
        Dim s As New StepHolder
        Dim dont As Boolean
        Dim de As String
        Dim str As String

        If Not nextOper = "*" Then
            If expr.hasParen Then
                If expr.isFraction Then
                    Dim front As ComplexFactorStr = expr.numerator
                    If front.factorCount = 1 And _
                    front.frontTerm.isOne And _
                    front.frontTerm.vars = "" And _
                    Not front.hasInsideTerms Then
                        Dim front0 As FactorStr = front.getFactor(0)
                        If Not front0.isRootFactor And _
                        front0.power.str = "+1" And front0.insideParen.numberOfTerms = 1 Then
                            de = front0.insideParen.ToString
                            str = "Remove the parentheses from the numerator."
                            dont = True
                        Else
                            de = front.str
                        End If
                    ElseIf front.factorCount = 1 And _
                    front.frontTerm.isNegOne And _
                    front.frontTerm.vars = "" And Not front.hasInsideTerms Then
                        Dim front0 As FactorStr = front.getFactor(0)
                        If front0.power.str = "+1" And _
                        front0.insideParen.numberOfTerms = 1 And Not _
                        front0.isRootFactor Then
                            ' With a -1 coefficient, the inner term's sign is flipped: -(-x) gives
                            ' +x and -(x) gives -x.
                            If front0.insideParen.getExpr(0).oper = "-" Then
                                de = "+" & front0.insideParen.getExpr(0).absNoSign
                            Else
                                de = "-" & front0.insideParen.getExpr(0).absNoSign
                            End If
                            str = "Remove the parentheses from the numerator."
                            dont = True
                        Else
                            de = front.str
                        End If
                    Else
                        de = front.str
                    End If
                    If expr.oper = "*" Then de = "*" & de
                    de &= "/"
                    Dim denom As ComplexFactorStr = expr.denominator
                    If Not expr.isMultiLevel Then
                        If denom.factorCount = 1 And _
                        denom.frontTerm.isOne And _
                        Not dont And _
                        Not denom.hasInsideTerms And _
                        denom.frontTerm.vars = "" Then
                            Dim denom0 As FactorStr = denom.getFactor(0)
                            If Not denom0.insideParen.getExpr(0).isNegative And _
                            denom0.power.str = "+1" And _
                            denom0.insideParen.numberOfTerms = 1 And _
                            Not denom0.isRootFactor And Not denom0.isAbsFactor Then
                                de &= denom0.insideParen.str
                                str = "Remove the parentheses from the denominator."
                                dont = True
                            Else
                                de &= denom.str
                            End If
                        Else
                            de &= denom.str
                        End If
                    End If
                Else
                    Dim num As ComplexFactorStr = expr.numerator
                    If expr.oper = "+" And _
                    num.factorCount = 1 And _
                    num.frontTerm.isOne And _
                    Not num.hasInsideTerms And _
                    num.frontTerm.vars = "" Then
                        Dim numA As FactorStr = num.getFactor(0)
                        If numA.power.str = "+1" And _
                        Not numA.isRootFactor And Not numA.isAbsFactor And _
                        Not numA.insideParen.str = "+W+ABCDF" Then
                            ' addplus keeps a leading sign on the inside, so +(x) becomes +x.
                            de = numA.insideParen.addplus()
                            If expr.oper = "*" And New ExprStr(de).oper = "-" Then de = "*" & de
                            str = "Remove the parentheses around the expression #" & numA.insideParen.str & "#."
                            dont = True
                        Else
                            de = num.str
                        End If
                    Else
                        de = num.str
                    End If
                End If
                If dont Then s.add(de, str, 3)
            End If
        End If
        Return s
    End Function
#End Region

    ''' <summary>
    ''' Multiplies products out first when the text has a "*" and several terms, then integrates
    ''' term by term.
    ''' </summary>
    Public Function integrate(ByVal var As String, ByVal intStr As IntegralStr, _
    ByVal noBar As Boolean) As StepHolder Implements IPolyOperations.integrate
        Dim s As New StepHolder
        If cPolyTxt.initStr.charCount("*") > 0 And _
        cPolyTxt.numberOfTerms > 1 Then _
        s.merge(multiplyExpr)
        s.merge(integrateEach(var, intStr, noBar))
        Return s
    End Function

    ''' <summary>
    ''' Integrates each term and adds the results. Fraction terms with plain denominators are
    ''' divided out and products multiplied first, and the integral steps are updated for intStr.
    ''' For several terms, a sum-rule step shows each term's integral with its sign. A term whose
    ''' integral comes back empty becomes "Unknown" and marks the problem complete; otherwise the
    ''' results are joined, shown as one step when there are several terms, and stored in cPolyTxt.
    ''' </summary>
    Public Function integrateEach _
    (ByVal var As String, ByVal intStr As IntegralStr, ByVal noBar As Boolean) As StepHolder Implements IPolyOperations.integrateEach
        Dim s As New StepHolder
        Dim start As String
        Dim combineStep As String = ""
        s.merge(divideExpr(True))
        s.merge(multiplyExpr())
        s.updateIntegralSteps(intStr)
        For Each expr As ComplexExprStr In cPolyTxt.getExprAll
            ' Each term's integral is written on its absolute value, with the term's sign in
            ' front.
            If expr.isNegative Then
                start &= "-" & intStr(expr.abs, False)
            Else
                start &= "+" & intStr(expr.abs, False)
            End If
        Next
        If cPolyTxt.numberOfTerms <> 1 Then _
        s.add(start, "The integral of a sum of expressions is equal to the sum" & _
        " of the integrals of each expression.", 2)
        For Each ex As ComplexExprStr In cPolyTxt.getExprAll
            Dim expStep As String = "", oneStep As String
            Dim se As StepHolder = New ExprOper(ex.str, probInfo). _
            integrate(var, intStr, noBar)
            For Each exb As ComplexExprStr In cPolyTxt.getExprAll
                If exb.id > ex.id Then
                    If exb.isNegative Then
                        expStep &= "-" & intStr(exb.abs, False)
                    Else
                        expStep &= "+" & intStr(exb.abs, False)
                    End If
                End If
            Next
            s.merge(se)
            ' An equation result contributes only its right side.
            If New MathString(se.last).isEquation Then
                oneStep = New EquationStr(se.last).rightSide.str
            Else
                oneStep = se.last
            End If
            ' A PLUSC marker anywhere in the result is moved to its end.
            If oneStep.IndexOf("PLUSC") >= 0 Then oneStep = oneStep.Replace("PLUSC", "") & "PLUSC"
            If oneStep = "" Then
                oneStep = "Unknown"
                s.add(oneStep, "The integral of #" & ex.str & "# cannot be found.", 2)
                ' Setting problemComplete skips the final combined step, although the remaining
                ' terms are still integrated.
                s.problemComplete = True
            Else
                s.add(oneStep, "The integral of #" & ex.str & "# is #" & oneStep & "#.", 2)
            End If
            combineStep &= oneStep
        Next
        If Not s.last = "" And Not s.problemComplete Then
            Dim addIt1 As String
            addIt1 = combineStep
            If cPolyTxt.numberOfTerms > 1 Then
                s.startPoly = ""
                s.endPoly = ""
                s.add(addIt1, "The integral of #" & cPolyTxt.str & "# is #" & addIt1 & "#.", 2)
            End If
            cPolyTxt = New ComplexPolyStr(addIt1)
        End If
        Return s
    End Function

End Class
