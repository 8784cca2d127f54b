''' <summary>
''' Represents one algebraic term as a numerator and a denominator. Each part is a ComplexFactorStr
''' parsed lazily from the inherited initial string and then cached. Most members combine the two
''' parts to answer questions: whether the term is a fraction, one, minus one or zero, which root,
''' trig or log factors it holds, and where a variable sits. Members that build new strings
''' (inverting, cleaning, dropping a variable) return a string or a fresh ComplexExprStr and leave
''' this object unchanged. The exception is addFracMarkers, which writes its result back into the
''' initial string.
''' </summary>
Public Class ComplexExprStr : Inherits ExprBase
    Private _numerator As ComplexFactorStr
    Private _denominator As ComplexFactorStr
    ''' <summary>
    ''' Numerator roots come first, then denominator roots; duplicates are kept.
    ''' </summary>
    Public Function identifyAllRootsInside() As ArrayList
        Dim out As New ArrayList
        For Each num As String In numerator.identifyAllRootsInside
            out.Add(num)
        Next
        For Each den As String In denominator.identifyAllRootsInside
            out.Add(den)
        Next
        Return out
    End Function
#Region "trig replace"
    Public Function replaceTrig() As ComplexExprStr

    End Function
#End Region
    ''' <summary>
    ''' Builds a new expression from changeSignStr rather than flipping this one in place.
    ''' </summary>
    Public Function changeSign() As ComplexExprStr
        Return New ComplexExprStr(changeSignStr)
    End Function
    ''' <summary>
    ''' Any non-empty denominator string makes this a fraction, whatever that denominator holds.
    ''' </summary>
    Public ReadOnly Property isFraction() As Boolean
        Get
            If denominator.str <> "" Then Return True
            Return False
        End Get
    End Property
    Public ReadOnly Property strF() As String
        Get
            If isFraction Then
                Return str
            Else
                Return str
            End If
        End Get
    End Property
    ''' <summary>
    ''' A fraction is as wide as the longer of its two stacked part strings, e.g. a numerator string
    ''' of 7 characters over one of 3 gives 7; anything else uses the full string length.
    ''' </summary>
    Public Function getExprWidth() As Integer
        If Not isFraction Then
            Return str.Length
        Else
            If denominator.str.Length > numerator.str.Length Then
                Return denominator.str.Length
            Else
                Return numerator.str.Length
            End If
        End If
    End Function
    Public Function isNegOne() As Boolean
        ' Exactly minus one means both parts have no factors, the numerator front term is -1 and
        ' the denominator front term is 1; isOne below uses the same shape with a numerator front
        ' term of 1.
        If numerator.factorCount = 0 And numerator.frontTerm.isNegOne And denominator.factorCount = 0 And denominator.frontTerm.isOne Then Return True
        Return False
    End Function
    ''' <summary>
    ''' A multi-level expression takes its division symbol from a new expression parsed from the
    ''' denominator string; otherwise an empty MathChar is returned, so callers always get an
    ''' object.
    ''' </summary>
    Public Function checkMiddleDivision() As MathChar
        If isMultiLevel Then
            Dim out As New MathChar(New ComplexExprStr(denominator.str).divSymbol)
            Return out
        Else
            Return New MathChar("")
        End If
    End Function
    Public Function isOne() As Boolean
        If numerator.factorCount = 0 And numerator.frontTerm.isOne And denominator.factorCount = 0 And denominator.frontTerm.isOne Then Return True
        Return False
    End Function
    Public Function isZero() As Boolean
        ' A bare zero front term over 1 is zero, and so is a lone numerator factor over 1 whose
        ' parenthesised contents are themselves zero.
        If numerator.factorCount = 0 And numerator.frontTerm.isZero And denominator.factorCount = 0 And denominator.frontTerm.isOne Then
            Return True
        ElseIf numSingleFactOnly() AndAlso numerator.getFactor(0).insideParen.isZero Then
            Return True
        End If
        Return False
    End Function
    Public Function isLogOnly() As Boolean
        ' The string must both begin with @log, unsigned or signed, and end with &.
        If str.StartsWith("+@log") Or str.StartsWith("@log") Or str.StartsWith("-@log") Then
            If str.EndsWith("&") Then Return True
        End If
        Return False
    End Function
    Public Function hasFracExp() As Boolean
        Return numerator.hasFracExp() Or denominator.hasFracExp
    End Function
    ''' <summary>
    ''' Decides whether the denominator should be divided into the numerator. Every guard returns
    ''' False. The nested chain reaches True only for a complex expression over a denominator with
    ''' no factors, whose operator is not *, whose numerator has no root factor, and whose first
    ''' factor is a sum of more than one term raised to power one with no variable in the power.
    ''' </summary>
    Public Function divideItOut(ByVal forceDivide As Boolean) As Boolean
        If numerator.str.IndexOf("ABCDF") >= 0 Then Return False
        If numerator.hasFracExp Or denominator.hasFracExp Then Return False
        If Not isFraction Then
            Return False
        End If
        If denominator.hasRootSubVars Then Return False
        ' A numerator that is a single root factor passes this test, but the root check further in
        ' then leads to False, so only root-free numerators can reach True.
        If ((Not numerator.hasRootFactor()) Or (numerator.factorCount = 1 And numerator.hasRootFactor())) Then
            If Not isComplex Then Return False
            If Not isFraction Then Return False
            If denominator.factorCount = 0 Then
                If Not numerator.getFactor(0).power.hasVariable Then
                    If Not (oper = "*") Then
                        If Not numerator.hasRootFactor() Then
                            If numerator.getFactor(0).insideParen.numberOfTerms > 1 Then
                                If Not numerator.getFactor(0).power.isNotOne Then

                                    ' forceDivide overrides the last two checks; without it, any
                                    ' variable or root in the numerator keeps the fraction
                                    ' undivided, so a bracket of numbers divides but the same
                                    ' bracket with a variable does not.
                                    If forceDivide Then Return True
                                    If Not numerator.hasVariable Then
                                        If Not numerator.hasRoot Then
                                            Return True
                                        Else
                                            Return False
                                        End If
                                    Else
                                        Return False
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        Return False
    End Function
    Public Function hasTrigFactor() As Boolean
        If numerator.hasTrigFactor Or denominator.hasTrigFactor Then Return True
        Return False
    End Function
    Public Function hasLogFactor() As Boolean
        If numerator.hasLogFactor Or denominator.hasLogFactor Then Return True
        Return False
    End Function
    Public Function hasVarInLogFactor(ByVal var As String) As Boolean
        If Me.numerator.hasVarInLogFactor(var) Or Me.denominator.hasVarInLogFactor(var) Then Return True
        Return False
    End Function
    Public ReadOnly Property numerator() As ComplexFactorStr
        Get
            ' Parsed from _initStr on first access and cached; this class never clears the cache,
            ' so the parts reflect the string as it was when first read.
            If _numerator Is Nothing Then
                _numerator = New ComplexFactorStr(Me._initStr.getNumerator)
            End If
            Return _numerator
        End Get
    End Property
    Public ReadOnly Property denominator() As ComplexFactorStr
        Get
            ' Same lazy caching as numerator, using the denominator half of _initStr.
            If _denominator Is Nothing Then
                _denominator = New ComplexFactorStr(Me._initStr.getDenominator)
            End If
            Return _denominator
        End Get
    End Property
    Public Function getExprExceptVar(ByVal var As String) As ComplexExprStr
        Dim numStr As String = numerator.getExprExceptVar(var)
        Dim out As String = numStr
        If isFraction Then
            Dim denomStr As String = denominator.getExprExceptVar(var)
            ' The slash is added only when the denominator keeps some text after var is removed;
            ' otherwise the result is the numerator alone.
            If denomStr <> "" Then out = numStr & "/" & denomStr
        End If
        Return New ComplexExprStr(out)
    End Function
    Public Function hasVarInDenom() As Boolean
        If Me.denominator.hasVariable Then Return True
        Return False
    End Function
    Public Function hasVarInDenom(ByVal var As String) As Boolean
        If Me.denominator.hasVariable(var) Then Return True
        Return False
    End Function
    Public Function hasVarInTrig(ByVal var As String) As Boolean
        If Me.numerator.hasVarInTrigFactor(var) Or Me.denominator.hasVarInTrigFactor(var) Then Return True
        Return False
    End Function
    Public ReadOnly Property frontExpr() As FrontExprStr
        Get
            Dim out As String

            ' The two front terms are paired as num/den; a denominator front term alone gives
            ' +1/den, because concatenating onto the unset string adds nothing, and neither gives
            ' an empty string.
            If numerator.frontTerm.str <> "" Then
                out = numerator.frontTerm.str
                If denominator.frontTerm.str <> "" Then
                    out = out & "/" & denominator.frontTerm.str
                End If
            Else
                If denominator.frontTerm.str <> "" Then
                    out = out & "+1/" & denominator.frontTerm.str
                Else
                    out = ""
                End If
            End If
            Dim newFrontExpr As New FrontExprStr(out)
            Return newFrontExpr
        End Get
    End Property
    ''' <summary>
    ''' The four checks below mirror each other: one side must be only a front term or only a single
    ''' factor, while the other side is exactly 1 with no factors.
    ''' </summary>
    Public Function numFrontOnly() As Boolean
        If Me.numerator.frontTermOnly And Me.denominator.frontTerm.isOne And Me.denominator.factorCount = 0 Then Return True
        Return False
    End Function
    Public Function numSingleFactOnly() As Boolean
        If Me.numerator.singleFactorOnly And Me.denominator.frontTerm.isOne And Me.denominator.factorCount = 0 Then Return True
        Return False
    End Function
    Public Function denSingleFactOnly() As Boolean
        If Me.denominator.singleFactorOnly And Me.numerator.frontTerm.isOne And Me.numerator.factorCount = 0 Then Return True
        Return False
    End Function
    Public Function denFrontOnly() As Boolean
        If Me.denominator.frontTermOnly And Me.numerator.frontTerm.isOne And Me.numerator.factorCount = 0 Then Return True
        Return False
    End Function
    Public Function hasCombination() As Boolean
        ' Only a C after the first character counts, since position 0 fails the > 0 test;
        ' hasPermutation treats P the same way.
        If str.IndexOf("C") > 0 Then Return True
        Return False
    End Function
    Public Function hasPermutation() As Boolean
        If str.IndexOf("P") > 0 Then Return True
        Return False
    End Function
    ''' <summary>
    ''' An unmarked fraction is rebuilt as operator, unsigned numerator, slash and denominator,
    ''' stored in initStr and returned; anything else returns the current string.
    ''' </summary>
    Public Function addFracMarkers() As String
        If isFraction Then
            If Not hasFracMarks Then
                Dim newStr As String = oper & numerator.removeFrontOper & "/" & denominator.str
                Me.initStr.str = newStr
                Return newStr
            End If
        End If
        Return str
    End Function
    Public Function hasRootFactor() As Boolean
        Return numerator.hasRootFactor Or denominator.hasRootFactor
    End Function
    Public Function isOnlyRoot() As Boolean
        ' True for a lone root factor in the numerator over a denominator with no factors; front
        ' terms are not examined.
        If numerator.factorCount = 1 And numerator.hasRootFactor() Then
            If denominator.factorCount = 0 Then Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Swaps the parts but keeps the numerator's sign in front, and omits a trailing /1. For
    ''' example, sign - with unsigned numerator 2 and no denominator gives -1/2.
    ''' </summary>
    Public Function invert(Optional ByVal doAbs As Boolean = False) As String
        Dim out As String
        If denominator.str <> "" Then
            out = numerator.oper & denominator.str
            If Not numerator.removeFrontOper = "1" Then
                out = out & "/" & numerator.removeFrontOper
            End If
        Else
            If numerator.removeFrontOper <> "1" Then
                out = numerator.oper & "1" & "/" & numerator.removeFrontOper
            Else
                out = numerator.oper & "1"
            End If
        End If
        ' The swapped text is parsed again, and doAbs returns it without its sign through
        ' absNoSign.
        If doAbs Then
            Return New ComplexExprStr(out).absNoSign
        Else
            Return New ComplexExprStr(out).str
        End If
    End Function
    Public Function cleanExpr() As String
        If InStr(str, "<X>") > 0 Then Return str
        Dim cleanNum As String = numerator.prepFactor
        Dim cleanDenom As String = denominator.prepFactor
        ' A denominator that prepares to +1 is dropped, so a whole expression comes back without a
        ' /+1 tail.
        If cleanDenom = "+1" Then
            Return cleanNum
        Else
            Return cleanNum & "/" & cleanDenom
        End If
    End Function
    ''' <summary>
    ''' Accepts only one front term with coefficient 1 or -1, no fractional or variable exponent,
    ''' and exactly one variable to power one; e.g. -x passes while 2x fails.
    ''' </summary>
    Public Function isSimpleVarOnly() As Boolean
        If isComplex Or isFraction Then Return False
        Dim frontTerm As TermStr = numerator.frontTerm
        If frontTerm.value.hasFracExp Then Return False
        If frontTerm.value.hasVarInExp Then Return False
        If Math.Abs(frontTerm.value.ToDouble) <> 1 Then Return False
        If frontTerm.varList.Count <> 1 Then Return False
        If frontTerm.getPower(frontTerm.varList(0), 1).isNotOne Then Return False
        Return True
    End Function
    ''' <summary>
    ''' Same filters as isSimpleVarOnly, except the single variable's power must be squared.
    ''' </summary>
    Public Function isSimpleSquaredVarOnly() As Boolean
        If isComplex Or isFraction Then Return False
        Dim frontTerm As TermStr = numerator.frontTerm
        If frontTerm.value.hasFracExp Then Return False
        If frontTerm.value.hasVarInExp Then Return False
        If Math.Abs(frontTerm.value.ToDouble) <> 1 Then Return False
        If frontTerm.varList.Count <> 1 Then Return False
        Dim frontTermPow As PowStr = frontTerm.getPower(frontTerm.getVar(0), 1)
        If frontTermPow.isSquared Then Return True
        Return False
    End Function
    ''' <summary>
    ''' The text goes to the base class; the parts are parsed only when numerator or denominator is
    ''' first read.
    ''' </summary>
    Public Sub New(ByVal inTxt As String)
        MyBase.new(inTxt)
    End Sub
    Public Sub New()
    End Sub
End Class
