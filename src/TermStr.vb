''' <summary>
''' One product term without brackets or fraction: sign, numeric value, constants and variables
''' with caret powers, e.g. "-3x^2^y", "+4" or just "+".
''' </summary>
''' <remarks>
''' The text is read afresh on every call (callers rewrite it through initStr.str): the leading
''' operators and the number (with the exponent written right after it, "2^x^") make the value,
''' and everything after it is read as parts, each a variable letter with its own ^...^ power, or
''' some other piece (a tag, a marker word, a bracket group) that is kept as it is.
''' </remarks>
Public Class TermStr
    Inherits ExprBase

    ''' <summary>
    ''' One part of the term after its value: a variable letter with its power, or other text.
    ''' </summary>
    Private Class TermPart
        Public txt As String
        ''' <summary>The variable letter, "" for a part that is not a variable.</summary>
        Public letter As String = ""
        ''' <summary>The text between the carets after the letter, Nothing when none is written.</summary>
        Public power As String
    End Class

    ''' <summary>
    ''' Words that are markers and not variables (the longer forms first).
    ''' </summary>
    Private Shared ReadOnly markerWords() As String = {"ENDMIXED", "MIXED", "ENDMATRIX", "MATRIX", "ENDLIMIT", "LIMIT", _
        "ENDCOLOR", "COLOR", "INFINITY", "PLUSC", "DONTTOUCH"}

    ''' <summary>
    ''' The numeric coefficient with its sign ("+3"; "+1" or "-1" when no number is written),
    ''' possibly with a numeric exponent ("+2^x^").
    ''' </summary>
    Public ReadOnly Property value() As ValueStr
        Get
            Dim valueTxt As String = ""
            Dim parts As ArrayList = readTerm(valueTxt)
            Return New ValueStr(valueTxt)
        End Get
    End Property

    ''' <summary>
    ''' The variable part with powers, without the coefficient; "" for a pure number.
    ''' </summary>
    Public ReadOnly Property vars() As String
        Get
            Dim varsTxt As String = ""
            For Each part As TermPart In readTerm()
                varsTxt &= part.txt
            Next
            Return varsTxt
        End Get
    End Property

    ''' <summary>
    ''' The named-constant part of the term (e.g. "e^x^" in "3e^x^").
    ''' </summary>
    Public ReadOnly Property constant() As TermStr
        Get
            Dim constTxt As String = ""
            For Each part As TermPart In readTerm()
                If MathString.isConstant(part.letter) Then constTxt &= part.txt
            Next
            Return New TermStr(constTxt)
        End Get
    End Property

    ''' <summary>
    ''' Every variable occurrence in order, repeats included ("x^2^yx^3^" gives x, y, x).
    ''' </summary>
    Public ReadOnly Property fullVarList() As ArrayList
        Get
            Dim letters As New ArrayList
            For Each part As TermPart In readTerm()
                If part.letter <> "" Then letters.Add(part.letter)
            Next
            Return letters
        End Get
    End Property

    ''' <summary>
    ''' The term written as a multiplicand ("1" when trivial).
    ''' </summary>
    Public ReadOnly Property multiplyVer() As String
        Get
            ' A bare sign stands for 1: "+" and "" give "1", "-" gives "-1"; otherwise the text
            ' without its "*" and leading "+".
            If isOne() Then Return "1"
            If isNegOne() Then Return "-1"
            Return New MathString(str.TrimStart("*"c)).replaceFrontPlus
        End Get
    End Property

    ''' <summary>
    ''' The index-th constant letter of the term.
    ''' </summary>
    Public Function getConstant(ByVal index As Integer) As String
        Dim constants As New ArrayList
        For Each part As TermPart In readTerm()
            If MathString.isConstant(part.letter) And Not constants.Contains(part.letter) Then constants.Add(part.letter)
        Next
        If index >= 0 And index < constants.Count Then Return CStr(constants(index))
        Return ""
    End Function

    ''' <summary>
    ''' Exponent of the occurrence-th (1-based) appearance of var: "+1" for a bare variable, an empty/zero power when var is absent.
    ''' </summary>
    Public Function getPower(ByVal var As String, ByVal occurrence As Integer) As PowStr
        Dim found As Integer
        For Each part As TermPart In readTerm()
            If part.letter <> "" And part.letter = var Then
                found += 1
                If found = occurrence Then Return New PowStr(powerText(part))
            End If
        Next
        ' An absent variable has the power zero (PolyStr.exprOfPower looks up the constant term as
        ' "+0").
        Return New PowStr("+0")
    End Function

    ''' <summary>
    ''' The power of var written for re-insertion ("^+2^"), "" for power 1.
    ''' </summary>
    Public Function getPowerWithCarets(ByVal var As String) As String
        If Not hasVariableNotInExp(var) Then Return ""
        Dim pow As PowStr = getPower(var, 1)
        If Not pow.isNotOne Then Return ""
        Return "^" & pow.str & "^"
    End Function

    ''' <summary>
    ''' The largest exponent in the term.
    ''' </summary>
    Public Function getMaxPower() As Integer
        ' Only numeric exponents count; a term without variables gives 0.
        Dim maxPower As Double
        For Each part As TermPart In readTerm()
            If part.letter <> "" Then
                Dim pow As New PowStr(powerText(part))
                If pow.checkNumeric Then
                    If CDbl(pow.insideParen.str) > maxPower Then maxPower = CDbl(pow.insideParen.str)
                End If
            End If
        Next
        Return CInt(maxPower)
    End Function

    ''' <summary>
    ''' The term with var and its power removed (its coefficient with respect to var); may be a bare "-".
    ''' </summary>
    Public Function getExprExceptVar(ByVal var As String) As String
        ' The term as written, without var: "+x" gives "+", "-3xy" gives "-3y".
        Dim valueTxt As String = ""
        Dim frontTxt As String = ""
        Dim rest As String = ""
        For Each part As TermPart In readTerm(valueTxt, frontTxt)
            If Not (part.letter <> "" And part.letter = var) Then rest &= part.txt
        Next
        Return frontTxt & rest
    End Function

    ''' <summary>
    ''' Text of the variables (with powers) written before var.
    ''' </summary>
    Public Function getPrecedingVars(ByVal var As String) As String
        Dim before As String = ""
        For Each part As TermPart In readTerm()
            If part.letter <> "" And part.letter = var Then Exit For
            before &= part.txt
        Next
        Return before
    End Function

    ''' <summary>
    ''' The variable letters written before var.
    ''' </summary>
    Public Function getPreviousVars(ByVal var As String) As ArrayList
        Dim letters As New ArrayList
        For Each part As TermPart In readTerm()
            If part.letter <> "" And part.letter = var Then Exit For
            If part.letter <> "" Then letters.Add(part.letter)
        Next
        Return letters
    End Function

    ''' <summary>
    ''' Text written after var and its power.
    ''' </summary>
    Public Function getRemainingVars(ByVal var As String) As String
        Dim after As String = ""
        Dim foundVar As Boolean
        For Each part As TermPart In readTerm()
            If foundVar Then
                after &= part.txt
            ElseIf part.letter <> "" And part.letter = var Then
                foundVar = True
            End If
        Next
        Return after
    End Function

    ''' <summary>
    ''' True when some exponent (of var) is not a plain number.
    ''' </summary>
    Public Function hasComplexExp(Optional ByVal var As String = "") As Boolean
        For Each part As TermPart In readTerm()
            If part.letter <> "" And (var = "" Or part.letter = var) Then
                If New PowStr(powerText(part)).isComplex Then Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' True when the term has an exponent.
    ''' </summary>
    Public Function hasExp() As Boolean
        Return str.IndexOf("^") >= 0
    End Function

    ''' <summary>
    ''' True when some exponent (of var) is a fraction.
    ''' </summary>
    Public Function hasFracExp(Optional ByVal var As String = "") As Boolean
        For Each part As TermPart In readTerm()
            If part.letter <> "" And (var = "" Or part.letter = var) Then
                If New PowStr(powerText(part)).hasFracExp Then Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' True when some exponent is negative.
    ''' </summary>
    Public Function hasNegExp() As Boolean
        For Each part As TermPart In readTerm()
            If part.letter <> "" Then
                If New PowStr(powerText(part)).isNegative Then Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' True when var occurs as a base, not only inside an exponent.
    ''' </summary>
    Public Function hasVariableNotInExp(Optional ByVal var As String = "") As Boolean
        For Each part As TermPart In readTerm()
            If part.letter <> "" And (var = "" Or part.letter = var) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' True when both terms are the same up to formatting.
    ''' </summary>
    Public Function isEquivalentTo(ByVal other As TermStr) As Boolean
        ' Same text without a leading "+", or the same coefficient (a bare sign is 1) and the same
        ' variables with the same powers in any order.
        If other.initStr.replaceFrontPlus = initStr.replaceFrontPlus Then Return True
        Return comparisonForm() = other.comparisonForm()
    End Function

    ''' <summary>
    ''' True when multiplyVer can be used.
    ''' </summary>
    Public Function IsMultiplyable() As Boolean
        ' An empty term (no front term at all) has nothing to multiply.
        Return str <> ""
    End Function

    ''' <summary>
    ''' True when the term equals -1 ("-1" or "-").
    ''' </summary>
    Public Function isNegOne() As Boolean
        Return vars = "" And value.isNegOne
    End Function

    ''' <summary>
    ''' True when the term equals 1 ("+1", "1", "+" or "").
    ''' </summary>
    Public Function isOne() As Boolean
        Return vars = "" And value.isOne
    End Function

    ''' <summary>
    ''' isOne Or isNegOne.
    ''' </summary>
    Public Function isOneorIsNegOne() As Boolean
        Return isOne() Or isNegOne()
    End Function

    ''' <summary>
    ''' True when the coefficient and every exponent make a perfect index-th power.
    ''' </summary>
    Public Function isPerfectRoot(ByVal index As Integer) As Boolean
        ' The sign is not looked at (callers test it apart). The coefficient must have an exact
        ' index-th root (to 4 places, so 0.25 is a square), and every variable's exponent must be a
        ' whole multiple of index.
        If index <= 0 Then Return False
        Dim valueTxt As String = ""
        Dim parts As ArrayList = readTerm(valueTxt)
        Dim coef As Double
        If Not coefficientValue(valueTxt, coef) Then Return False
        coef = Math.Abs(coef)
        Dim root As Double = Math.Round(coef ^ (1 / index), 4)
        If Math.Abs(root ^ index - coef) > 0.000000001 Then Return False
        For Each part As TermPart In parts
            If part.letter = "" Then Return False
            Dim pow As New PowStr(powerText(part))
            If Not pow.checkNumeric Then Return False
            If CDbl(pow.insideParen.str) Mod index <> 0 Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' True when the term is 0 ("0", "+0", "-0").
    ''' </summary>
    Public Function isZero() As Boolean
        Return value.isZero
    End Function

    ''' <summary>
    ''' The coefficient (a bare sign is 1) and the variables with their powers, sorted, for
    ''' comparing terms written in another order.
    ''' </summary>
    Private Function comparisonForm() As String
        Dim valueTxt As String = ""
        Dim partTexts As New ArrayList
        For Each part As TermPart In readTerm(valueTxt)
            If part.letter <> "" Then
                partTexts.Add(part.letter & "^" & powerText(part) & "^")
            Else
                partTexts.Add(part.txt)
            End If
        Next
        partTexts.Sort()
        Dim coef As String = New MathString(valueTxt).replaceFrontPlus
        If coef = "" Then coef = "1"
        If coef = "-" Then coef = "-1"
        Return coef & "|" & String.Join("", CType(partTexts.ToArray(GetType(String)), String()))
    End Function

    ''' <summary>
    ''' The numeric value of the coefficient text; False when it is no plain number (it has an
    ''' exponent, a factorial ...). A bare sign or nothing is 1.
    ''' </summary>
    Private Shared Function coefficientValue(ByVal valueTxt As String, ByRef coef As Double) As Boolean
        Dim numTxt As String = valueTxt.TrimStart("+"c, "*"c)
        Dim negative As Boolean = numTxt.StartsWith("-")
        numTxt = numTxt.TrimStart("-"c)
        If numTxt = "" Then
            coef = 1
        ElseIf isPlainNumber(numTxt) Then
            coef = Double.Parse(numTxt, Globalization.CultureInfo.InvariantCulture)
        Else
            Return False
        End If
        If negative Then coef = -coef
        Return True
    End Function

    ''' <summary>
    ''' True for digits with at most one decimal point and an optional leading sign ("+2", "-0.5").
    ''' </summary>
    Friend Shared Function isPlainNumber(ByVal txt As String) As Boolean
        If txt Is Nothing Then Return False
        If txt.StartsWith("+") Or txt.StartsWith("-") Then txt = txt.Substring(1)
        If txt = "" Or txt = "." Then Return False
        Dim points As Integer
        For Each c As Char In txt
            If c = "."c Then
                points += 1
            ElseIf Not Char.IsDigit(c) Then
                Return False
            End If
        Next
        Return points <= 1
    End Function

    ''' <summary>
    ''' The power of a variable part as PowStr text: "+1" when none is written, a sign put in front
    ''' of an unsigned number or letter ("x^2^" gives "+2"); a bracketed power stays as written.
    ''' </summary>
    Private Shared Function powerText(ByVal part As TermPart) As String
        If part.power Is Nothing OrElse part.power = "" Then Return "+1"
        Dim first As New MathChar(part.power.Chars(0))
        If first.isOperator Or first.isOpenParen Then Return part.power
        Return "+" & part.power
    End Function

    ''' <summary>
    ''' Splits the term into its parts after the value.
    ''' </summary>
    Private Function readTerm() As ArrayList
        Dim valueTxt As String = ""
        Return readTerm(valueTxt)
    End Function

    ''' <summary>
    ''' Splits the term: valueTxt gets the value (the sign without "*", the number and an exponent
    ''' right after the number), the result lists the parts after it.
    ''' </summary>
    Private Function readTerm(ByRef valueTxt As String) As ArrayList
        Dim frontTxt As String = ""
        Return readTerm(valueTxt, frontTxt)
    End Function

    ''' <summary>
    ''' As readTerm(valueTxt), with frontTxt the text in front of the parts as it is written.
    ''' </summary>
    ''' <remarks>
    ''' A value without a written number is 1 with the term's sign ("+x" and "" give "+1" and "1",
    ''' "-x" gives "-1"): callers read it as a number (CDbl(value.abs), CDbl(value.numOnly) in the
    ''' GCF and reduce steps) and cut a "+1" to "+" themselves before they append a variable.
    ''' </remarks>
    Private Function readTerm(ByRef valueTxt As String, ByRef frontTxt As String) As ArrayList
        Dim txt As String = str
        Dim parts As New ArrayList
        Dim i As Integer
        Dim signTxt As String = ""
        Dim numTxt As String = ""
        ' Leading operators; "*" only joins the term to the one before and is not part of the value.
        Do While i < txt.Length AndAlso (New MathChar(txt.Chars(i)).isOperator Or txt.Chars(i) = "\"c)
            If txt.Chars(i) <> "*"c Then signTxt &= txt.Chars(i)
            i += 1
        Loop
        ' The number: digits and a decimal point, the "E" of scientific notation ("2.5E-3"), a
        ' factorial or percent sign after it.
        Do While i < txt.Length
            Dim c As Char = txt.Chars(i)
            If Char.IsDigit(c) Or c = "."c Then
                numTxt &= c
                i += 1
            ElseIf c = "E"c And numTxt <> "" And i + 1 < txt.Length AndAlso isScientificExponent(txt, i + 1) Then
                numTxt &= c & txt.Chars(i + 1)
                i += 2
            ElseIf (c = "!"c Or c = "%"c) And numTxt <> "" Then
                numTxt &= c
                i += 1
            Else
                Exit Do
            End If
        Loop
        ' An exponent right after the number belongs to the value ("2^x^").
        If numTxt <> "" And i < txt.Length AndAlso txt.Chars(i) = "^"c Then
            Dim closeAt As Integer = FactorStr.closingMark(txt, i)
            numTxt &= txt.Substring(i, closeAt - i + 1)
            i = closeAt + 1
        End If
        If numTxt = "" Then numTxt = "1"
        valueTxt = signTxt & numTxt
        frontTxt = txt.Substring(0, i)

        Do While i < txt.Length
            Dim part As New TermPart
            Dim start As Integer = i
            Dim c As New MathChar(txt.Chars(i))
            Dim word As String = markerAt(txt, i)
            If word <> "" Then
                i += word.Length
            ElseIf txt.Chars(i) = "<"c And i + 2 < txt.Length AndAlso txt.Chars(i + 2) = ">"c Then
                ' A display tag such as "<X>".
                i += 3
            ElseIf c.isVariable Then
                part.letter = c.str
                i += 1
                If i < txt.Length AndAlso txt.Chars(i) = "^"c Then
                    Dim closeAt As Integer = FactorStr.closingMark(txt, i)
                    part.power = txt.Substring(i + 1, Math.Max(closeAt - i - 1, 0))
                    i = closeAt + 1
                End If
            ElseIf c.isOpenParen Or c.isOpenSpecial Or c.isRoot Or c.isAbs Or c.isExponent Then
                ' A group is kept whole, with the power written after it.
                i = FactorStr.closingMark(txt, i) + 1
                If i < txt.Length AndAlso txt.Chars(i) = "^"c Then i = FactorStr.closingMark(txt, i) + 1
            Else
                i += 1
            End If
            If i > txt.Length Then i = txt.Length
            part.txt = txt.Substring(start, i - start)
            parts.Add(part)
        Loop
        Return parts
    End Function

    ''' <summary>
    ''' True when the text at pos continues a number as the exponent of scientific notation: a
    ''' digit, or a sign and a digit.
    ''' </summary>
    Private Shared Function isScientificExponent(ByVal txt As String, ByVal pos As Integer) As Boolean
        If Char.IsDigit(txt.Chars(pos)) Then Return True
        Return (txt.Chars(pos) = "+"c Or txt.Chars(pos) = "-"c) AndAlso pos + 1 < txt.Length AndAlso Char.IsDigit(txt.Chars(pos + 1))
    End Function

    ''' <summary>
    ''' The marker word (INFINITY, MIXED ...) that starts at pos, "" when none.
    ''' </summary>
    Private Shared Function markerAt(ByVal txt As String, ByVal pos As Integer) As String
        For Each word As String In markerWords
            If String.CompareOrdinal(txt, pos, word, 0, word.Length) = 0 And pos + word.Length <= txt.Length Then Return word
        Next
        Return ""
    End Function

    Public Sub New(ByVal txt As String)
        MyBase.New(txt)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

End Class
