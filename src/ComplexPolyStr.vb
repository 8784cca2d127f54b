' Answers questions about a polynomial string one term at a time, and rebuilds strings from its
' terms. Almost every member walks the term list from getExprAll, which PolyBase builds once by
' splitting the text at top-level operators and then caches. The boolean checks ask each
' ComplexExprStr term for a property and combine the answers. The string builders join term
' strings and, where needed, pass the result to PolyOper or ComplexPolyOper to simplify it. The
' splitter gives each term a positional id, and getRemainingExpr and nextOper use it to find the
' terms after a given one.
Imports LybraVb
Public Class ComplexPolyStr
    Inherits PolyBase

    ''' <summary>
    ''' Filled only by combineIt, and only when combineToSingle gives a non-empty last step;
    ''' otherwise it keeps its earlier value.
    ''' </summary>
    Public saveCombineTestSteps As StepHolder

    Public Function hasFracExp() As Boolean
        For Each expr As ComplexExprStr In getExprAll()
            If expr.hasFracExp Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' The implicit return variable starts at 0, so a polynomial with no matching term returns 0.
    ''' </summary>
    Public Function numberOfTermsContainingVar(ByVal var As String) As Integer
        For Each expr As ComplexExprStr In getExprAll()
            If expr.hasVariable(var) Then
                numberOfTermsContainingVar += 1
            End If
        Next
    End Function

    ''' <summary>
    ''' Terms that contain var are each rebuilt through two PolyOper simplifications; other terms
    ''' are appended unchanged, keeping their leading operator. The results are joined in term
    ''' order.
    ''' </summary>
    Public Function evaluateNew(ByVal var As String, ByVal power As String, ByVal value As String) As String
        For Each expr As ComplexExprStr In getExprAll()
            If expr.hasVariable(var) Then
                Dim withoutVar, withVar As String
                ' The power is wrapped in carets because the term splitter treats a pair of carets
                ' as the bounds of an exponent.
                withoutVar = New PolyOper("(" & expr.str & "*u)/(" + var + "^" + power + "^)", probInfo).simplify().last
                withVar = New PolyOper("(" & expr.getExprExceptVar(var).str & ")(" + withoutVar + ")", probInfo).simplify().last
                evaluateNew += withVar
            Else
                evaluateNew += expr.str
            End If
        Next
    End Function


    ''' <summary>
    ''' Flattens the per-term root lists into one list, keeping term order and any duplicates.
    ''' </summary>
    Public Function identifyAllRootsInside() As ArrayList
        Dim results As New ArrayList
        For Each expr As ComplexExprStr In getExprAll()
            For Each aresult As String In expr.identifyAllRootsInside()
                results.Add(aresult)
            Next
        Next
        Return results
    End Function

    Public ReadOnly Property standardPolynomial() As Boolean
        Get
            ' VB's Or does not short-circuit, so every check runs even after one is true. The
            ' denominator test looks only at the first variable from getVar(0).
            If hasVarInDenom(getVar(0)) Or hasVarInRoot() Or hasSpecial Or hasTrig Or hasLog Or hasVarInExp() Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    ''' <summary>
    ''' whichOne counts from 1. The first "(" that brings the running depth to parenDepth-1 selects
    ''' group 1, the next one selects group 2, and so on. Characters are collected while the depth
    ''' stays at or above that level. At depth 1 or less the whole string is returned.
    ''' </summary>
    Public Function getInnerMinusOne(ByVal whichOne As Integer) As String
        Dim i As Integer
        Dim charCounter As Integer
        Dim oldDepth As Integer = Me.parenDepth
        If oldDepth <= 1 Then

            getInnerMinusOne = Me._initStr.str
        Else
            Dim parenCount As Integer
            For i = 1 To Me._initStr.str.Length - 1
                If _initStr.str.Substring(i, 1) = "(" Then
                    parenCount += 1
                ElseIf _initStr.str.Substring(i, 1) = ")" Then
                    parenCount -= 1
                End If

                ' Once the selected group has been collected, reaching the next group's opening
                ' paren ends the scan.
                If _initStr.str.Substring(i, 1) = "(" And parenCount = oldDepth - 1 And getInnerMinusOne <> "" Then

                    Exit For

                End If

                If _initStr.str.Substring(i, 1) = "(" And parenCount = oldDepth - 1 Then
                    charCounter += 1
                End If
                If parenCount >= oldDepth - 1 And whichOne = charCounter Then

                    getInnerMinusOne &= Me._initStr.str.Substring(i, 1)
                End If
            Next i
        End If
    End Function

    Public Function getExpr(ByVal which As Integer) As ComplexExprStr
        ' The index is zero-based, and ArrayList throws on an index past the last term.
        getExpr = getExprAll()(which)
    End Function

    Public Overloads Function getExprAll() As ArrayList
        Return getExprAllStr()
    End Function

    Public Function getRemainingExpr(ByVal startTerm As ComplexExprStr) As String
        Return getRemainingExpr(startTerm.id)
    End Function

    Public Function getExprWithoutVar(ByVal var As String) As String
        For Each expr As ComplexExprStr In getExprAll()
            getExprWithoutVar += expr.getExprExceptVar(var).str
        Next
    End Function

    ''' <summary>
    ''' Joins the strings of every term after the one whose id matches. It returns "" when that term
    ''' is last or when no term has that id.
    ''' </summary>
    Public Function getRemainingExpr(ByVal id As Integer) As String
        getRemainingExpr = ""
        Dim gotLastOper As Boolean
        For Each expr As ComplexExprStr In getExprAll()
            If expr.id = id Then
                gotLastOper = True
            ElseIf gotLastOper Then
                getRemainingExpr &= expr.str
            End If
        Next
    End Function

    Public Function removeABS() As String
        Dim absPairList As New ArrayList
        Dim j As Integer
        For j = 1 To _
        initStr.charCount("|") + initStr.charCount("(")
            absPairList.Add(False)
        Next
        Dim parenCount As Integer
        Dim exprTxt As String
        For Each c As Char In str.ToCharArray
            Dim curChar As New MathChar(c)

            If curChar.isOpenParen Then
                parenCount += 1
            ElseIf curChar.isCloseParen Then
                parenCount -= 1
            ElseIf curChar.isAbs Then
                ' absPairList is indexed by the current paren depth, so it holds one entry for
                ' each bar and each opening paren in the text.
                If absPairList(parenCount) = False Then
                    absPairList(parenCount) = True
                Else
                    absPairList(parenCount) = False
                End If
            End If
            ' A bar that turns its depth's slot on becomes "(" and the bar that turns it off
            ' becomes ")". For example, "|x|+1" becomes "(x)+1".
            If curChar.isAbs Then
                If CType(absPairList(parenCount), Boolean) Then
                    exprTxt &= "("
                Else
                    exprTxt &= ")"
                End If
            Else
                exprTxt &= curChar.str

            End If
        Next
        ' If removeParen produces nothing, the bracketed text is returned instead.
        Dim aress As String = New ComplexPolyOper(exprTxt, probInfo, False, False, False, False, False, False, False, False, False, False, False).removeParen.last
        If aress <> "" Then
            removeABS = aress
        Else
            removeABS = exprTxt
        End If
    End Function


    ''' <summary>
    ''' Builds a division string without simplifying it. When some term is complex and eachTerm is
    ''' False, the whole polynomial is divided once; otherwise each term is divided separately. For
    ''' example, "x+2" divided by "3" term by term gives "x/3+2/3", because term strings keep their
    ''' leading operator.
    ''' </summary>
    Public Function divideEachTerm(ByVal divexpr As ComplexExprStr, Optional ByVal eachTerm As Boolean = False) As String
        Dim steps As New StepHolder(Nothing)
        Dim tot As String


        If isComplex And Not eachTerm Then
            If numberOfTerms > 1 Then
                tot = "+(" & str & ")"

            Else
                tot = str
            End If
            If divexpr.isNegative Then
                ' Dividing by -1 is written as multiplying by -1; other negative divisors are
                ' wrapped in parentheses.
                If divexpr.str = "-1" Then
                    tot = tot & "*" & divexpr.str
                Else
                    tot &= "/(" & divexpr.str & ")"
                End If
            Else
                If divexpr.isFraction Then
                    tot &= "*" & divexpr.invert(True)
                Else
                    tot &= "/" & divexpr.absNoSign
                End If

            End If

        Else
            For Each expr As ComplexExprStr In getExprAll()

                ' When either side is a fraction, the term is multiplied by the inverted divisor
                ' instead of divided.
                If expr.isFraction Or divexpr.isFraction Then
                    If divexpr.isNegative Then
                        tot &= expr.addplus() & "*-" & divexpr.invert(True)


                    Else
                        tot &= expr.addplus() & "*" & divexpr.invert(True)

                    End If

                Else

                    If expr.isFraction Then
                        tot &= "(" & expr.str & ")"
                    Else
                        tot &= expr.str
                    End If
                    If divexpr.isNegative Then
                        If divexpr.str = "-1" Then
                            tot = tot & "*" & divexpr.str
                        Else
                            tot &= "/(" & divexpr.str & ")"
                        End If
                    Else
                        tot &= "/" & divexpr.absNoSign
                    End If
                End If

            Next
        End If
        divideEachTerm = tot
    End Function

    ''' <summary>
    ''' True only for a polynomial with exactly one term that is zero; isOne below follows the same
    ''' single-term rule.
    ''' </summary>
    Public Function isZero() As Boolean
        If numberOfTerms = 1 Then
            If getExpr(0).isZero() Then
                Return True
            End If
        End If
        Return False
    End Function

    Public Function isOne() As Boolean
        If numberOfTerms = 1 Then
            If getExpr(0).isOne() Then
                Return True
            End If
        End If
        Return False
    End Function

    Public Function everyTermIsLog() As Boolean
        Dim results As Boolean = True
        For Each term As ComplexExprStr In getExprAll()
            ' And does not short-circuit, so every term is checked. Because the splitter always
            ' yields at least one term, the True starting value never stands alone.
            results = results And term.hasLogFactor()
        Next
        Return results
    End Function

    ''' <summary>
    ''' Counts how often each trig name appears and keeps the highest. Because the comparison is
    ''' strict, a tie goes to whichever key the Hashtable lists first, and that order is not the
    ''' order of insertion. If no name appears, the result is Nothing.
    ''' </summary>
    Public Function mostUsedTrigFunc() As String
        Dim funcs As New Hashtable
        funcs.Add("sin", initStr.charCount("sin"))
        funcs.Add("cos", initStr.charCount("cos"))
        funcs.Add("tan", initStr.charCount("tan"))
        funcs.Add("sec", initStr.charCount("sec"))
        funcs.Add("csc", initStr.charCount("csc"))
        funcs.Add("cot", initStr.charCount("cot"))
        Dim mostUsedCount As Integer = 0
        Dim result As String

        For Each trigFunc As String In funcs.Keys
            If funcs.Item(trigFunc) > mostUsedCount Then
                result = trigFunc
                mostUsedCount = funcs.Item(trigFunc)
            End If
        Next
        Return result
    End Function

    Public ReadOnly Property isComplex() As Boolean
        Get
            For Each expr As ComplexExprStr In getExprAll()
                If expr.isComplex Then
                    Return True
                End If
            Next
            Return False
        End Get
    End Property

    Public ReadOnly Property hasPolyFactorsOnly() As Boolean
        Get
            For Each expr As ComplexExprStr In getExprAll()
                ' True as soon as any one complex term has no log, trig or root factor.
                If expr.isComplex And Not expr.hasLogFactor And Not expr.hasTrigFactor And Not expr.hasRootFactor Then
                    Return True
                End If
            Next
            Return False
        End Get
    End Property

    Public ReadOnly Property hasFraction() As Boolean
        Get
            For Each expr As ComplexExprStr In getExprAll()
                If expr.isFraction Then
                    Return True
                End If
            Next
            Return False
        End Get
    End Property

    Public ReadOnly Property fractionCount() As Integer
        Get
            For Each expr As ComplexExprStr In getExprAll()
                If expr.isFraction Then
                    fractionCount += 1
                End If
            Next
        End Get
    End Property

    ''' <summary>
    ''' True for a single non-fraction term whose numerator is one factor whose parenthesised
    ''' content is itself a single term.
    ''' </summary>
    Public ReadOnly Property singleTermInsideParen() As Boolean
        Get
            If numberOfTerms = 1 Then
                If Not getExpr(0).isFraction Then
                    If getExpr(0).numerator.factorCount = 1 Then
                        If getExpr(0).numerator.getFactor(0).insideParen.numberOfTerms = 1 Then
                            Return True
                        End If
                    End If
                End If
            End If
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Returns the operator of the term right after curExpr, matched by id. If curExpr is last or
    ''' not found, the getter ends without a value and returns Nothing.
    ''' </summary>
    Default Public ReadOnly Property nextOper(ByVal curExpr As ComplexExprStr) As String
        Get
            Dim gotLastOper As Boolean
            For Each expr As ComplexExprStr In getExprAll()
                If expr.id = curExpr.id Then
                    gotLastOper = True
                ElseIf gotLastOper Then
                    Return expr.oper
                End If
            Next
        End Get
    End Property

    Public ReadOnly Property isEquivalentTo(ByVal poly As ComplexPolyStr, Optional ByVal checkDec As Boolean = False) As Boolean
        Get
            Dim stra, strb As String
            ' Both sides are first compared as text, after replaceFrontPlus is applied.
            stra = poly.initStr.replaceFrontPlus
            strb = initStr.replaceFrontPlus
            Dim addedList As Boolean
            Dim deca As Double
            Dim decb As Double
            ' The numeric fallback is used only when neither side has a variable and checkDec is
            ' set. It then compares the two Doubles for exact equality.
            If Not poly.hasVariable And Not hasVariable And checkDec Then
                deca = poly.makeDecimalAndSimplify(False)
                decb = makeDecimalAndSimplify(False)
                addedList = True
            End If

            If stra = strb Then
                Return True ' "Is Equal"
            ElseIf deca = decb And checkDec And addedList Then
                Return True

            Else
                Return False ' "Is Not Equal"
            End If
        End Get
    End Property

    Public ReadOnly Property isEquivalentToNew(ByVal poly As ComplexPolyStr) As Boolean
        Get
            Dim b1 As New GraphEvaluate("y=" & poly.str.Replace("@", ""))
            Dim b2 As New GraphEvaluate("y=" & str.Replace("@", ""))
            Dim j As Integer
            ' Samples 21 points, from -100 to 100 in steps of 10, and requires exactly equal
            ' values at every point.
            For j = -100 To 100 Step 10

                If b1.evaluate(j) <> b2.evaluate(j) Then
                    Return False
                End If
            Next
            Return True
        End Get
    End Property

    Public Overloads Function hasVarInDenom() As Boolean
        For Each expr As ComplexExprStr In getExprAll()
            If expr.hasVarInDenom Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns the function's default, False, when no term matches; the has… checks below end the
    ''' same way.
    ''' </summary>
    Public Overloads Function hasVarInDenom(ByVal var As String) As Boolean
        For Each expr As ComplexExprStr In getExprAll()
            If expr.hasVarInDenom(var) Then
                Return True
            End If
        Next
    End Function

    Public Function hasRootInDenom() As Boolean
        For Each expr As ComplexExprStr In getExprAll()
            If expr.denominator.hasRoot Then
                Return True
            End If
        Next
    End Function

    Public Function hasRootTopLevel() As Boolean
        For Each expr As ComplexExprStr In getExprAll()
            If expr.denominator.hasRootFactor Or expr.numerator.hasRootFactor() Then
                Return True
            End If
        Next
    End Function

    Public Function hasVarInTrig(ByVal var As String) As Boolean
        For Each expr As ComplexExprStr In getExprAll()
            If expr.hasVarInTrig(var) Then
                Return True
            End If
        Next
    End Function

    Public Function hasSpecialInRoot() As Boolean
        For Each expr As ComplexExprStr In getExprAll()
            If expr.hasRootFactor Then
                ' Rebuilds the term as a RootExprStr to look for trig inside the root.
                Dim bexpr As New RootExprStr(expr.str)
                If bexpr.insideRoot.hasTrig Then
                    Return True
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Same test as hasFraction, but it keeps looping after the first fraction instead of
    ''' returning.
    ''' </summary>
    Public Function hasFractionExpr() As Boolean ' hasfraction is different.
        For Each expr As ComplexExprStr In getExprAll()
            If expr.isFraction Then
                hasFractionExpr = True
            End If
        Next
    End Function

    Public ReadOnly Property hasTrigExpr() As Boolean
        Get
            For Each expr As ComplexExprStr In getExprAll()
                If expr.hasTrigFactor Then
                    Return True
                End If
            Next
        End Get
    End Property

    ''' <summary>
    ''' Returns True right away when a single result is forced and there are several terms.
    ''' Otherwise it can only return True for a multi-term polynomial that has a fraction and no
    ''' root in a denominator.
    ''' </summary>
    Public Function combineIt(ByVal forceTosingle As Boolean, ByVal forceDivide As Boolean) As Boolean
        If forceTosingle And numberOfTerms > 1 Then

            Return True

        End If

        Dim getVarCheck As Boolean = hasVariable
        Dim factorCount As Integer
        Dim hasFactorsToBeDivided As Boolean
        If hasFraction And numberOfTerms > 1 And Not hasRootInDenom() Then

            For Each expr As ComplexExprStr In getExprAll()
                ' Any term with a denominator factor is enough to answer True.
                If expr.denominator.factorCount > 0 Then
                    Return True
                End If

                For Each fact As FactorStr In expr.numerator.getFactors()
                    If fact.insideParen.numberOfTerms > 1 Or fact.insideParen.hasParen Then

                        hasFactorsToBeDivided = True
                    End If
                    ' factorCount adds up the number of terms inside every numerator factor, to
                    ' compare later with the combined result.
                    factorCount += fact.insideParen.numberOfTerms
                Next
            Next
            If hasFactorsToBeDivided Then
                Dim temmm As New ComplexPolyOper(str, probInfo, False, False, False, True, False, False, False, False, False, False, False)
                Dim steps As StepHolder = temmm.combineToSingle
                If steps.last <> "" Then
                    saveCombineTestSteps = steps
                    Dim poly As New ComplexPolyStr(steps.last)
                    For Each expra As ComplexExprStr In poly.getExprAll
                        ' Starts from hasVariable and ANDs in divideItOut for every combined term.
                        ' Because And does not short-circuit, each divideItOut call runs. The
                        ' value is then negated.
                        getVarCheck = getVarCheck And expra.divideItOut(forceDivide)
                    Next
                    getVarCheck = Not getVarCheck
                    If poly.numberOfTerms = 1 Then
                        If poly.getExpr(0).numerator.factorCount = 1 Then
                            ' The result is also True when the combined single factor holds fewer
                            ' terms than the originals had in total.
                            If poly.getExpr(0).numerator.getFactor(0).insideParen.numberOfTerms < factorCount Then
                                getVarCheck = True
                            End If
                        End If
                    End If
                End If
            Else
                getVarCheck = False


            End If

        Else
            getVarCheck = False
        End If
        Return getVarCheck
    End Function 'CombineIt






    Sub New(ByVal inTxt As String)
        MyBase.New(inTxt)
    End Sub

    Sub New()
        MyBase.New()
    End Sub
End Class
