''' <summary>
''' Common base of the math text classes (ExprBase, PolyBase, ComplexFactorStr, RootBase, AbsBase,
''' ValueStr, TermStr, FactorStr, PowStr, EquationStr ...). It wraps the text in a MathString that
''' subclasses and callers read and rewrite in place, and it answers the text queries (variables,
''' roots, logs, trig ...) that every string class shares.
''' </summary>
Public Class AlgStr

    ''' <summary>
    ''' The wrapped text. Subclasses rewrite it in place (_initStr.str = ...), so it is always the
    ''' same object that initStr hands out.
    ''' </summary>
    Protected _initStr As MathString

    ''' <summary>
    ''' Position tag set by the splitters: the term index in PolyBase.getExprAllStr, the factor
    ''' index in ComplexFactorStr.getFactors. 0 by default.
    ''' </summary>
    Public id As Integer

    Private _probInfo As ProblemInfo

    ''' <summary>
    ''' Problem settings handed to the operation classes that subclasses create. Never Nothing:
    ''' a fresh ProblemInfo is made on first use.
    ''' </summary>
    Friend ReadOnly Property probInfo() As ProblemInfo
        Get
            If _probInfo Is Nothing Then _probInfo = New ProblemInfo
            Return _probInfo
        End Get
    End Property

    ''' <summary>
    ''' The current text (the text of initStr).
    ''' </summary>
    Public ReadOnly Property str() As String
        Get
            Return _initStr.str
        End Get
    End Property

    ''' <summary>
    ''' The text, so that a string class joined into a string reads as its text
    ''' (SimplePolyOper.simplifyEachTerm: newPoly &amp; expr.ToString).
    ''' </summary>
    Public Overrides Function ToString() As String
        Return str
    End Function

    ''' <summary>
    ''' The live MathString that holds the text; callers change the text through initStr.str.
    ''' </summary>
    Public ReadOnly Property initStr() As MathString
        Get
            Return _initStr
        End Get
    End Property

    ''' <summary>
    ''' True when this text and other are the same coefficient (both texts without a leading "+"
    ''' are equal), as ExprStr.isEquivalentTo.
    ''' </summary>
    Default Public ReadOnly Property isEquivalentText(ByVal other As AlgStr) As Boolean
        Get
            If other.initStr.replaceFrontPlus = initStr.replaceFrontPlus Then Return True
            If str = "+" And other.initStr.replaceFrontPlus = "1" Then Return True
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The text with a "+" in front unless it already starts with "+", "-" or "*".
    ''' </summary>
    Public Function addplus() As String
        Return _initStr.addplus
    End Function

    ''' <summary>
    ''' The text without its leading operator ("+", "-" or "*").
    ''' </summary>
    Public Function removeFrontOper() As String
        If str <> "" AndAlso New MathChar(str.Chars(0)).isOperator Then Return str.Substring(1)
        Return str
    End Function

    ''' <summary>
    ''' The named constants in the text (e, i ...) in order of first appearance.
    ''' </summary>
    Public ReadOnly Property constantList() As ArrayList
        Get
            Dim constants As New ArrayList
            For Each letter As String In varList
                If MathString.isConstant(letter) Then constants.Add(letter)
            Next
            Return constants
        End Get
    End Property

    ''' <summary>
    ''' Distinct variable letters in order of first appearance, constants included.
    ''' </summary>
    Public ReadOnly Property varList() As ArrayList
        Get
            Dim vars As New ArrayList
            For Each found As MathString.FoundVar In _initStr.findVars
                If Not vars.Contains(found.letter) Then vars.Add(found.letter)
            Next
            Return vars
        End Get
    End Property

    ''' <summary>
    ''' varList without the named constants.
    ''' </summary>
    Public ReadOnly Property varListNoConstants() As ArrayList
        Get
            Dim vars As New ArrayList
            For Each letter As String In varList
                If Not MathString.isConstant(letter) Then vars.Add(letter)
            Next
            Return vars
        End Get
    End Property

    ''' <summary>
    ''' The index-th entry of varList, "" when there is none.
    ''' </summary>
    Public Function getVar(ByVal index As Integer) As String
        Dim vars As ArrayList = varList
        If index >= 0 And index < vars.Count Then Return CStr(vars(index))
        Return ""
    End Function

    ''' <summary>
    ''' Maximum bracket nesting depth of the text (0 = no brackets); an absolute value "|...|" is
    ''' a bracket too, its second bar closing it.
    ''' </summary>
    Public ReadOnly Property parenDepth() As Integer
        Get
            Dim depth, maxDepth As Integer
            Dim absDepths As New Stack(Of Integer)
            For Each c As Char In str
                Dim ch As New MathChar(c)
                If ch.isAbs AndAlso absDepths.Count > 0 AndAlso absDepths.Peek = depth Then
                    absDepths.Pop()
                    depth -= 1
                ElseIf ch.isOpenParen Or ch.isAbs Then
                    depth += 1
                    If ch.isAbs Then absDepths.Push(depth)
                    If depth > maxDepth Then maxDepth = depth
                ElseIf ch.isCloseParen Then
                    depth -= 1
                End If
            Next
            Return maxDepth
        End Get
    End Property

    ''' <summary>
    ''' The text with every occurrence of var replaced by value, bracketed as needed ("2x" at -3
    ''' gives "2(-3)"); flag (True only in ProofTop) brackets every value. The result is also
    ''' written into the text, as callers that substitute twice in a row rely on.
    ''' </summary>
    Public Function evaluate(ByVal var As String, ByVal value As String, Optional ByVal flag As Boolean = False) As String
        If var Is Nothing OrElse var = "" Then Return str
        If value Is Nothing Then value = ""
        Dim txt As String = str
        Dim positions As New ArrayList
        If var.Length = 1 Then
            For Each found As MathString.FoundVar In _initStr.findVars
                If found.letter = var Then positions.Add(found.pos)
            Next
        Else
            ' A name of several characters ("A", "n+1", "sin(+x)") is replaced wherever its text occurs.
            Dim pos As Integer = txt.IndexOf(var, StringComparison.Ordinal)
            Do While pos >= 0
                positions.Add(pos)
                pos = txt.IndexOf(var, pos + var.Length, StringComparison.Ordinal)
            Loop
        End If
        Dim result As String = ""
        Dim last As Integer
        For Each pos As Integer In positions
            result &= txt.Substring(last, pos - last) & valueToInsert(txt, pos, value, flag)
            last = pos + var.Length
        Next
        result &= txt.Substring(last)
        ' The text is rewritten in place, so a second evaluate on the same object substitutes into the
        ' result of the first.
        _initStr.str = result
        Return result
    End Function

    ''' <summary>
    ''' Numeric value of the (constant) text as a decimal string rounded to gRoundVar places,
    ''' with roots, e, pi, logs and trig functions evaluated. Text that is no number (variables,
    ''' i) is simplified with its fractions made decimal. The flag's meaning is not visible from
    ''' the callers (all pass False) and it is not used.
    ''' </summary>
    Public Function makeDecimalAndSimplify(Optional ByVal flag As Boolean = False) As String
        Try
            Return CStr(Math.Round(EvaluateExpression(evaluationForm(str)), gRoundVar))
        Catch ex As Exception
            ' Text that is not a number (a variable, an imaginary unit ...) is simplified with its
            ' fractions written as decimals instead, as ExprStr.convertToDec does.
            If initStr.hasDecimal Then Return New PolyOper(str, probInfo).simplify().last
            Return New PolyOper(str.Replace("/", ".0/"), probInfo).simplify().last
        End Try
    End Function

    ''' <summary>
    ''' Number of absolute-value groups that contain var.
    ''' </summary>
    Public Function varInABSCount(ByVal var As String) As Integer
        Dim groups As New ArrayList
        For Each found As MathString.FoundVar In _initStr.findVars
            If found.letter = var And found.absGroup >= 0 And Not groups.Contains(found.absGroup) Then groups.Add(found.absGroup)
        Next
        Return groups.Count
    End Function

    ''' <summary>
    ''' True when the text contains an absolute-value bar "|".
    ''' </summary>
    Public Function hasABS() As Boolean
        Return str.IndexOf("|"c) >= 0
    End Function

    ''' <summary>
    ''' True when the text contains a named constant (e, pi ...).
    ''' </summary>
    Public Function hasConstant() As Boolean
        Return constantList.Count > 0
    End Function

    Public Function hasCos() As Boolean
        Return hasTrig("cos")
    End Function

    Public Function hasSin() As Boolean
        Return hasTrig("sin")
    End Function

    Public Function hasTan() As Boolean
        Return hasTrig("tan")
    End Function

    ''' <summary>
    ''' True when the text contains a co-function (sec, csc or cot).
    ''' </summary>
    Public Function hasCoTrig() As Boolean
        Return hasTrig("sec") Or hasTrig("csc") Or hasTrig("cot")
    End Function

    ''' <summary>
    ''' True when the text contains the division sign "{".
    ''' </summary>
    Public Function hasDivision() As Boolean
        Return str.IndexOf("{"c) >= 0
    End Function

    ''' <summary>
    ''' True when the text contains a factorial "!".
    ''' </summary>
    Public Function hasFactorial() As Boolean
        Return str.IndexOf("!"c) >= 0
    End Function

    ''' <summary>
    ''' True when the text contains the imaginary unit i.
    ''' </summary>
    Public Function hasImag() As Boolean
        Return _initStr.hasImag
    End Function

    ''' <summary>
    ''' True when the text contains INFINITY.
    ''' </summary>
    Public Function hasInfinity() As Boolean
        Return str.IndexOf(Problem.INFINITY, StringComparison.Ordinal) >= 0
    End Function

    ''' <summary>
    ''' True when the text contains -INFINITY.
    ''' </summary>
    Public Function hasNegInfinity() As Boolean
        Return str.IndexOf(Problem.NEGATIVE_INFINITY, StringComparison.Ordinal) >= 0
    End Function

    ''' <summary>
    ''' True when the text contains a log factor ("@log...&amp;").
    ''' </summary>
    Public Function hasLog() As Boolean
        Return hasFunction("log") Or hasFunction("ln")
    End Function

    ''' <summary>
    ''' True when the text contains "log" or "ln" (raw input).
    ''' </summary>
    Public Function hasLogOrLn() As Boolean
        Return str.IndexOf("log", StringComparison.Ordinal) >= 0 Or str.IndexOf("ln", StringComparison.Ordinal) >= 0
    End Function

    ''' <summary>
    ''' True when the text contains a mixed number MIXED...ENDMIXED.
    ''' </summary>
    Public Function hasMixedNumber() As Boolean
        Return str.IndexOf("MIXED", StringComparison.Ordinal) >= 0
    End Function

    ''' <summary>
    ''' True when the text contains an opening bracket "(" or "[".
    ''' </summary>
    Public Function hasParen() As Boolean
        Return str.IndexOf("("c) >= 0 Or str.IndexOf("["c) >= 0
    End Function

    ''' <summary>
    ''' True when the text contains a percent sign "%".
    ''' </summary>
    Public Function hasPercent() As Boolean
        Return str.IndexOf("%"c) >= 0
    End Function

    ''' <summary>
    ''' True when the text contains a root mark "~".
    ''' </summary>
    Public Function hasRoot() As Boolean
        Return _initStr.hasRoot
    End Function

    ''' <summary>
    ''' True when the text contains placeholder letters that stand for roots.
    ''' </summary>
    Public Function hasRootSubVars() As Boolean
        Return hasSubVar(StepReplacer.ROOT_SUB_VARS)
    End Function

    ''' <summary>
    ''' True when the text contains placeholder letters that stand for trig sub-expressions.
    ''' </summary>
    Public Function hasTrigSubVars() As Boolean
        Return hasSubVar(StepReplacer.TRIG_SUB_VARS)
    End Function

    ''' <summary>
    ''' True when the text contains the Spanish spelling "sen" of sine.
    ''' </summary>
    Public Function hasSen() As Boolean
        Return str.IndexOf("sen", StringComparison.Ordinal) >= 0
    End Function

    ''' <summary>
    ''' True when the text contains a function group opened by "@".
    ''' </summary>
    Public Function hasSpecial() As Boolean
        Return str.IndexOf("@"c) >= 0
    End Function

    ''' <summary>
    ''' True when the text contains any trig function, or the trig function named by type.
    ''' </summary>
    Public Function hasTrig(Optional ByVal type As String = "") As Boolean
        For i As Integer = 0 To str.Length - 1
            Dim name As String = _initStr.functionNameAt(i)
            If name <> "" And name <> "log" And name <> "ln" And (type = "" Or name = type) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' True when the text contains any variable, or the variable var. Letters of function names,
    ''' markers and tags do not count.
    ''' </summary>
    Public Function hasVariable(Optional ByVal var As String = "") As Boolean
        Return _initStr.hasVariable(var)
    End Function

    ''' <summary>
    ''' hasVariable that ignores the named constants.
    ''' </summary>
    Public Function hasVariableNoConst(Optional ByVal var As String = "") As Boolean
        If var <> "" Then Return Not MathString.isConstant(var) And hasVariable(var)
        Return _initStr.hasVariableNoConst
    End Function

    ''' <summary>
    ''' True when the text has a variable other than the imaginary unit i.
    ''' </summary>
    Public Function hasVariableNoImag() As Boolean
        For Each letter As String In varList
            If letter <> "i" Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' True when a variable (or var) stands inside |...|.
    ''' </summary>
    Public Function hasVarInABS(Optional ByVal var As String = "") As Boolean
        For Each found As MathString.FoundVar In _initStr.findVars
            If found.absGroup >= 0 And (var = "" Or found.letter = var) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' True when a variable (or var) stands inside an exponent ^...^.
    ''' </summary>
    Public Function hasVarInExp(Optional ByVal var As String = "") As Boolean
        For Each found As MathString.FoundVar In _initStr.findVars
            If found.inExp And (var = "" Or found.letter = var) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' True when a variable (or var) stands under a root.
    ''' </summary>
    Public Function hasVarInRoot(Optional ByVal var As String = "") As Boolean
        For Each found As MathString.FoundVar In _initStr.findVars
            If found.inRoot And (var = "" Or found.letter = var) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' True when the text contains function notation (f(x)=...).
    ''' </summary>
    Public Function isFunction() As Boolean
        Return str.IndexOf("<O>", StringComparison.Ordinal) >= 0
    End Function

    ''' <summary>
    ''' True when the text is of degree 1 in its variable.
    ''' </summary>
    Public Function isLinear() As Boolean
        ' Every term (a product continued by "*" terms counts as one) has degree 0 or 1 in the
        ' variables, with no variable in an exponent, root, absolute value, function, powered group
        ' or denominator, and at least one term has degree 1.
        Dim foundLinear As Boolean
        Dim degree As Double
        For Each term As ComplexExprStr In New ComplexPolyStr(str).getExprAll
            If term.oper <> "*" Then degree = 0
            If New MathString(term.initStr.getDenominator).hasVariableNoConst Then Return False
            Dim numer As New MathString(term.initStr.getNumerator)
            If numer.hasVariableNoConst And (numer.str.IndexOf(")^", StringComparison.Ordinal) >= 0 Or numer.str.IndexOf("@"c) >= 0) Then Return False
            For Each found As MathString.FoundVar In numer.findVars
                If Not MathString.isConstant(found.letter) Then
                    If found.inExp Or found.inRoot Or found.absGroup >= 0 Then Return False
                    Dim pow As String = powerAfter(numer.str, found.pos)
                    If Not IsNumeric(pow) Then Return False
                    degree += CDbl(pow)
                End If
            Next
            If degree > 1 Then Return False
            If degree = 1 Then foundLinear = True
        Next
        Return foundLinear
    End Function

    ''' <summary>
    ''' True when the text contains a matrix.
    ''' </summary>
    Public Function isMatrix() As Boolean
        Return str.IndexOf("MATRIX", StringComparison.Ordinal) >= 0 Or str.IndexOf("<M>", StringComparison.Ordinal) >= 0
    End Function

    ''' <summary>
    ''' True when the text is a root term.
    ''' </summary>
    Public Function isRoot() As Boolean
        Return hasRoot()
    End Function

    ''' <summary>
    ''' True when this front expression is the same as other.
    ''' </summary>
    Public Function isSameAs(ByVal other As FrontExprStr) As Boolean
        Return coefficientText(initStr.replaceFrontPlus) = coefficientText(other.initStr.replaceFrontPlus)
    End Function

    ''' <summary>
    ''' True when the text already is a solution (answer) form.
    ''' </summary>
    Public Function isSolution() As Boolean
        ' Function notation applied to something other than a single letter ("<O>f,3<o>",
        ' "<O>f,<O>g,x<o><o>"): the input asks for a value, not for a function definition.
        Dim pos As Integer = str.IndexOf("<O>", StringComparison.Ordinal)
        Do While pos >= 0
            Dim comma As Integer = str.IndexOf(","c, pos)
            If comma < 0 Then Exit Do
            Dim close As Integer = str.IndexOf("<o>", comma, StringComparison.Ordinal)
            Dim arg As String = If(close > comma, str.Substring(comma + 1, close - comma - 1), str.Substring(comma + 1))
            If Not New MathChar(arg).isVariable Then Return True
            pos = str.IndexOf("<O>", pos + 3, StringComparison.Ordinal)
        Loop
        Return False
    End Function

    ''' <summary>
    ''' True when the function name (a code such as "sin" or "log", or a typed name) occurs in the text.
    ''' </summary>
    Private Function hasFunction(ByVal name As String) As Boolean
        For i As Integer = 0 To str.Length - 1
            If _initStr.functionNameAt(i) = name Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' True when one of the placeholder letters stands in the text as a variable.
    ''' </summary>
    Private Function hasSubVar(ByVal letters As String) As Boolean
        For Each letter As String In varList
            If letters.IndexOf(letter, StringComparison.Ordinal) >= 0 Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' A coefficient written for comparison: a bare sign or nothing stands for 1.
    ''' </summary>
    Private Shared Function coefficientText(ByVal txt As String) As String
        If txt = "" Or txt = "+" Then Return "1"
        If txt = "-" Then Return "-1"
        Return txt
    End Function

    ''' <summary>
    ''' The exponent written right after the letter at pos ("x^+2^" gives "+2"), "1" when none.
    ''' </summary>
    Private Shared Function powerAfter(ByVal txt As String, ByVal pos As Integer) As String
        If pos + 1 < txt.Length AndAlso txt.Chars(pos + 1) = "^" Then
            Dim close As Integer = txt.IndexOf("^"c, pos + 2)
            If close > pos + 1 Then Return txt.Substring(pos + 2, close - pos - 2)
        End If
        Return "1"
    End Function

    ''' <summary>
    ''' How evaluate writes value in place of a variable at pos: in brackets when flag is set, when
    ''' the value is more than an unsigned number or a single letter ("-3", "1/2", "x+1"), or when
    ''' it follows a coefficient or another factor ("2x" at 3 gives "2(3)"); otherwise as it is
    ''' ("+x" at 3 gives "+3", "x^+2^" at 3 gives "3^+2^").
    ''' </summary>
    Private Shared Function valueToInsert(ByVal txt As String, ByVal pos As Integer, ByVal value As String, ByVal flag As Boolean) As String
        Dim plain As String = New MathString(value).replaceFrontPlus
        Dim isSimple As Boolean = New MathChar(plain).isVariable
        If Not isSimple And plain <> "" Then
            isSimple = True
            For Each c As Char In plain
                If Not (Char.IsDigit(c) Or c = "."c) Then isSimple = False
            Next
        End If
        Dim afterFactor As Boolean
        If pos > 0 Then
            Dim before As Char = txt.Chars(pos - 1)
            afterFactor = Char.IsLetterOrDigit(before) Or before = "."c Or before = ")"c Or before = "]"c _
                Or before = "`"c Or before = ChrW(7) Or before = "!"c Or before = "~"c Or before = "&"c
        End If
        If flag Or Not isSimple Or afterFactor Then Return "(" & value & ")"
        Return plain
    End Function

    ''' <summary>
    ''' The text written for basEffects.EvaluateExpression: each term as "(numerator)/(denominator)",
    ''' factors joined by "*", e and pi ("`") as numbers, roots as powers, |...| as abs, functions
    ''' by name. Throws FormatException for anything that is not a number (a variable, i ...).
    ''' </summary>
    Private Shared Function evaluationForm(ByVal txt As String) As String
        Dim result As String = ""
        If txt = "" Then Throw New FormatException("empty")
        For Each term As ComplexExprStr In New ComplexPolyStr(txt).getExprAll
            Dim numer As String = term.initStr.getNumerator
            Dim oper As String = "+"
            If numer <> "" AndAlso New MathChar(numer.Chars(0)).isOperator Then
                oper = numer.Chars(0)
                numer = numer.Substring(1)
            End If
            If result = "" And oper = "*" Then Throw New FormatException(txt)
            Dim termTxt As String = "(" & productForm(numer) & ")"
            Dim denom As String = term.initStr.getDenominator
            If denom <> "" Then termTxt &= "/(" & evaluationForm(denom) & ")"
            result &= oper & termTxt
        Next
        Return result
    End Function

    ''' <summary>
    ''' One product without top-level operators ("2~;2;(3)~", "-3^+2^", "@log" ...) as factors joined
    ''' by "*".
    ''' </summary>
    Private Shared Function productForm(ByVal txt As String) As String
        Dim factors As New ArrayList
        Dim negative As Boolean
        Do While txt <> "" AndAlso (txt.Chars(0) = "-"c Or txt.Chars(0) = "+"c)
            If txt.Chars(0) = "-"c Then negative = Not negative
            txt = txt.Substring(1)
        Loop
        If negative Then factors.Add("(0-1)")
        Dim i As Integer
        Do While i < txt.Length
            Dim c As Char = txt.Chars(i)
            Dim factor As String
            If Char.IsDigit(c) Or c = "."c Then
                Dim start As Integer = i
                Do While i < txt.Length AndAlso (Char.IsDigit(txt.Chars(i)) Or txt.Chars(i) = "."c)
                    i += 1
                Loop
                ' Scientific notation "2.5E-3".
                If i < txt.Length - 1 AndAlso txt.Chars(i) = "E"c Then
                    i += 1
                    If txt.Chars(i) = "+"c Or txt.Chars(i) = "-"c Then i += 1
                    Do While i < txt.Length AndAlso Char.IsDigit(txt.Chars(i))
                        i += 1
                    Loop
                    factor = "(" & Double.Parse(txt.Substring(start, i - start), Globalization.CultureInfo.InvariantCulture).ToString("R", Globalization.CultureInfo.InvariantCulture) & ")"
                Else
                    factor = txt.Substring(start, i - start)
                End If
            ElseIf c = "e"c Then
                factor = "(" & Math.E.ToString("R", Globalization.CultureInfo.InvariantCulture) & ")"
                i += 1
            ElseIf c = "`"c Then
                factor = "(" & Math.PI.ToString("R", Globalization.CultureInfo.InvariantCulture) & ")"
                i += 1
            ElseIf c = "("c Or c = "["c Then
                Dim close As Integer = closingMark(txt, i)
                factor = "(" & evaluationForm(txt.Substring(i + 1, close - i - 1)) & ")"
                i = close + 1
            ElseIf c = "|"c Then
                Dim close As Integer = closingMark(txt, i)
                factor = "abs(" & evaluationForm(txt.Substring(i + 1, close - i - 1)) & ")"
                i = close + 1
            ElseIf c = "~"c Then
                ' "~;index;(radicand)~"; without an index the root is a square root.
                Dim close As Integer = closingMark(txt, i)
                Dim inside As String = txt.Substring(i + 1, close - i - 1)
                Dim index As String = "2"
                If inside.StartsWith(";", StringComparison.Ordinal) Then
                    Dim secondMark As Integer = inside.IndexOf(";"c, 1)
                    index = inside.Substring(1, secondMark - 1)
                    inside = inside.Substring(secondMark + 1)
                End If
                factor = "((" & evaluationForm(inside) & ")^(1/(" & evaluationForm(index) & ")))"
                i = close + 1
            ElseIf c = "@"c Then
                factor = functionForm(txt, i)
            Else
                Throw New FormatException(txt)
            End If
            ' An exponent, a factorial or a percent sign belongs to the factor just read.
            Do While i < txt.Length
                If txt.Chars(i) = "^"c Then
                    Dim close As Integer = closingMark(txt, i)
                    factor = "(" & factor & "^(" & evaluationForm(txt.Substring(i + 1, close - i - 1)) & "))"
                    i = close + 1
                ElseIf txt.Chars(i) = "!"c Then
                    factor = "fact(" & factor & ")"
                    i += 1
                ElseIf txt.Chars(i) = "%"c Then
                    factor = "(" & factor & "/100)"
                    i += 1
                Else
                    Exit Do
                End If
            Loop
            factors.Add(factor)
        Loop
        If factors.Count = 0 Then factors.Add("1")
        Return String.Join("*", CType(factors.ToArray(GetType(String)), String()))
    End Function

    ''' <summary>
    ''' A function group "@code[base][^power^](argument)&amp;" starting at pos, as EvaluateExpression
    ''' names it; pos moves past the closing "&amp;". A log without a base is base 10, "e" is ln.
    ''' </summary>
    Private Shared Function functionForm(ByVal txt As String, ByRef pos As Integer) As String
        Dim close As Integer = closingMark(txt, pos)
        Dim group As String = txt.Substring(pos + 1, close - pos - 1)
        pos = close + 1
        Dim code As String = group.Substring(0, 3)
        Dim rest As String = group.Substring(3)
        Dim base As String = ""
        If rest <> "" AndAlso rest.Chars(0) = ChrW(2) Then
            base = rest.Substring(1, rest.IndexOf(ChrW(3)) - 1)
            rest = rest.Substring(rest.IndexOf(ChrW(3)) + 1)
        End If
        Dim power As String = ""
        If rest.StartsWith("^", StringComparison.Ordinal) Then
            Dim powerEnd As Integer = closingMark(rest, 0)
            power = rest.Substring(1, powerEnd - 1)
            rest = rest.Substring(powerEnd + 1)
        End If
        If rest = "" Then Throw New FormatException(txt)
        Dim argument As String = "(" & evaluationForm(rest.Substring(1, closingMark(rest, 0) - 1)) & ")"
        Dim value As String
        Select Case code
            Case "log"
                If base = "" Then
                    value = "logtn" & argument
                ElseIf base = "e" Then
                    value = "log" & argument
                Else
                    value = "(log" & argument & "/log(" & evaluationForm(base) & "))"
                End If
            Case "sin", "cos", "tan", "sec", "csc", "cot", "asi", "aco", "ata"
                value = code & argument
            Case "sih"
                value = "sinh" & argument
            Case "coh"
                value = "cosh" & argument
            Case "tah"
                value = "tanh" & argument
            Case Else
                Throw New FormatException(txt)
        End Select
        If power <> "" Then value = "(" & value & "^(" & evaluationForm(power) & "))"
        Return value
    End Function

    ''' <summary>
    ''' Position of the mark that closes the one at pos: the matching bracket, or the next mark of
    ''' the same kind ("^", "~", "|", "&amp;") at the same bracket depth.
    ''' </summary>
    Private Shared Function closingMark(ByVal txt As String, ByVal pos As Integer) As Integer
        Dim open As Char = txt.Chars(pos)
        Dim closeCh As Char = open
        If open = "("c Then closeCh = ")"c
        If open = "["c Then closeCh = "]"c
        If open = "@"c Then closeCh = "&"c
        Dim depth, specials As Integer
        For i As Integer = pos + 1 To txt.Length - 1
            Dim ch As Char = txt.Chars(i)
            If depth = 0 And specials = 0 And ch = closeCh Then Return i
            If ch = "("c Or ch = "["c Then
                depth += 1
            ElseIf ch = ")"c Or ch = "]"c Then
                depth -= 1
            ElseIf ch = "@"c Then
                specials += 1
            ElseIf ch = "&"c Then
                specials -= 1
            End If
        Next
        Throw New FormatException(txt)
    End Function

    Public Sub New(ByVal inTxt As String)
        If inTxt Is Nothing Then inTxt = ""
        _initStr = New MathString(inTxt)
    End Sub

    Public Sub New()
        _initStr = New MathString("")
    End Sub

End Class
