''' <summary>
''' A whole math text in the internal notation, with the text queries the scanners and the string
''' classes need (numerator/denominator split, leading sign, safe substring ...). It derives from
''' MathChar, so str is the whole text and the character tests apply to it too.
''' </summary>
Public Class MathString
    Inherits MathChar

    ''' <summary>
    ''' The text with a "+" in front unless it already starts with "+", "-" or "*".
    ''' </summary>
    Public Function addplus() As String
        If _str = "" Then Return ""
        If New MathChar(_str.Chars(0)).isOperator Then Return _str
        Return "+" & _str
    End Function

    ''' <summary>
    ''' The text without one leading "+" ("+3x" gives "3x").
    ''' </summary>
    Public Function replaceFrontPlus() As String
        If _str.StartsWith("+", StringComparison.Ordinal) Then Return _str.Substring(1)
        Return _str
    End Function

    ''' <summary>
    ''' The text before the first top-level "/" or "{", sign kept, fraction marks removed.
    ''' </summary>
    Public Function getNumerator() As String
        Dim pos As Integer = fractionSplit()
        If pos < 0 Then Return withoutFracMarks(_str)
        Return withoutFracMarks(_str.Substring(0, pos))
    End Function

    ''' <summary>
    ''' The text after the first top-level "/" or "{"; "" when the text is not a fraction.
    ''' </summary>
    Public Function getDenominator() As String
        Dim pos As Integer = fractionSplit()
        If pos < 0 Then Return ""
        Return withoutFracMarks(_str.Substring(pos + 1))
    End Function

    ''' <summary>
    ''' True when the text contains a decimal point.
    ''' </summary>
    Public Function hasDecimal() As Boolean
        Return _str.IndexOf("."c) >= 0
    End Function

    ''' <summary>
    ''' True when the text contains "=".
    ''' </summary>
    Public Function hasEqual() As Boolean
        Return _str.IndexOf("="c) >= 0
    End Function

    ''' <summary>
    ''' True when the text contains an exponent "^".
    ''' </summary>
    Public Function hasExponent() As Boolean
        Return _str.IndexOf("^"c) >= 0
    End Function

    ''' <summary>
    ''' True when the text contains the imaginary unit i.
    ''' </summary>
    Public Function hasImag() As Boolean
        Return hasVariable("i")
    End Function

    ''' <summary>
    ''' True when the text contains a root mark "~".
    ''' </summary>
    Public Function hasRoot() As Boolean
        Return _str.IndexOf("~"c) >= 0
    End Function

    ''' <summary>
    ''' True when the text contains any variable, or the variable var (as AlgStr.hasVariable).
    ''' </summary>
    Public Function hasVariable(Optional ByVal var As String = "") As Boolean
        If var Is Nothing Then var = ""
        For Each found As FoundVar In findVars()
            If var = "" Or found.letter = var Then Return True
        Next
        ' A name of several letters (a placeholder such as "xb") is looked up as text. Otherwise it
        ' is a run of variables, such as "xy" for the variables of 6x^3^y (arrangePolyOnce), and
        ' every one of them must be there.
        If var.Length > 1 Then
            If _str.IndexOf(var, StringComparison.Ordinal) >= 0 Then Return True
            For Each letter As Char In var
                If Not hasVariable(CStr(letter)) Then Return False
            Next
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' hasVariable that ignores the named constants.
    ''' </summary>
    Public Function hasVariableNoConst() As Boolean
        For Each found As FoundVar In findVars()
            If Not isConstant(found.letter) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' True when the text is an equation or inequality (a relation sign at top level).
    ''' </summary>
    Public Function isEquation() As Boolean
        ' A relation sign outside brackets; display tags such as "<F>" or "<N>" are not relations.
        Dim depth As Integer
        For i As Integer = 0 To _str.Length - 1
            Dim ch As New MathChar(_str.Chars(i))
            If ch.isOpenParen Then
                depth += 1
            ElseIf ch.isCloseParen Then
                depth -= 1
            ElseIf tagLength(i) > 0 Then
                i += tagLength(i) - 1
            ElseIf ch.isEqual And depth = 0 Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' True when the text starts with "-".
    ''' </summary>
    Public Function isNegative() As Boolean
        Return _str.StartsWith("-", StringComparison.Ordinal)
    End Function

    ''' <summary>
    ''' Substring that does not throw when start or length run past the end of the text.
    ''' </summary>
    Public Function subString(ByVal start As Integer, ByVal length As Integer) As String
        If start < 0 Then start = 0
        If start >= _str.Length Or length <= 0 Then Return ""
        If start + length > _str.Length Then length = _str.Length - start
        Return _str.Substring(start, length)
    End Function

    ''' <summary>
    ''' One variable letter found in the text: the letter, its position and what encloses it.
    ''' </summary>
    Friend Class FoundVar
        Public letter As String
        Public pos As Integer
        Public inExp As Boolean
        Public inRoot As Boolean
        ''' <summary>Number of the |...| group (in order of the opening bars) holding it, -1 when none.</summary>
        Public absGroup As Integer = -1
    End Class

    ''' <summary>
    ''' Words that are markers, not letters of variables. Longer forms come first.
    ''' </summary>
    Private Shared ReadOnly markerWords() As String = {"ENDMIXED", "MIXED", "ENDMATRIX", "MATRIX", "ENDLIMIT", "LIMIT", _
        "ENDCOLOR", "COLOR", "INFINITY", "Infinity", "PLUSC", "DONTTOUCH"}

    ''' <summary>
    ''' Function names as typed (they count wherever they stand, "sinx" included) and the internal
    ''' three-letter codes written by Problem.addInitialPlusSigns (they count after "@" or before a
    ''' bracket, an exponent, a log base or a tag). Longer forms come first.
    ''' </summary>
    Private Shared ReadOnly functionNames() As String = {"arcsin", "arccos", "arctan", "arccot", "arcsec", "arccsc", _
        "sinh", "cosh", "tanh", "coth", "sech", "csch", _
        "sin", "cos", "tan", "cot", "sec", "csc", "sen", "log", "ln"}
    Private Shared ReadOnly functionCodes() As String = {"asi", "aco", "ata", "act", "ase", "acs", _
        "sih", "coh", "tah", "cth", "seh", "csh", "cis"}

    ''' <summary>
    ''' The named constants: e (Euler), i (imaginary unit) and "`" (pi).
    ''' </summary>
    Friend Shared Function isConstant(ByVal letter As String) As Boolean
        Return letter = "e" Or letter = "i" Or letter = "`"
    End Function

    ''' <summary>
    ''' Length of the display tag ("&lt;F&gt;", "&lt;N&gt;" ...) that starts at pos, 0 when none.
    ''' </summary>
    Private Function tagLength(ByVal pos As Integer) As Integer
        If pos + 2 < _str.Length AndAlso _str.Chars(pos) = "<" AndAlso _str.Chars(pos + 2) = ">" _
            AndAlso Char.IsLetter(_str.Chars(pos + 1)) Then Return 3
        Return 0
    End Function

    ''' <summary>
    ''' The function name or code that starts at pos, "" when none.
    ''' </summary>
    Friend Function functionNameAt(ByVal pos As Integer) As String
        For Each name As String In functionNames
            If startsAt(pos, name) Then Return name
        Next
        For Each name As String In functionCodes
            If startsAt(pos, name) Then
                If pos > 0 AndAlso _str.Chars(pos - 1) = "@" Then Return name
                If pos + name.Length < _str.Length Then
                    Dim nextCh As Char = _str.Chars(pos + name.Length)
                    If nextCh = "(" Or nextCh = "[" Or nextCh = "^" Or nextCh = "<" Or nextCh = ChrW(2) Then Return name
                End If
            End If
        Next
        Return ""
    End Function

    Private Function startsAt(ByVal pos As Integer, ByVal word As String) As Boolean
        Return pos + word.Length <= _str.Length AndAlso String.CompareOrdinal(_str, pos, word, 0, word.Length) = 0
    End Function

    ''' <summary>
    ''' Length of the text at pos that holds no variable letters: a marker word (MIXED, INFINITY ...),
    ''' a function name, a display tag or the "E" of scientific notation ("2.5E-3"); 0 otherwise.
    ''' </summary>
    Private Function skipLength(ByVal pos As Integer) As Integer
        Dim tag As Integer = tagLength(pos)
        If tag > 0 Then Return tag
        If Not Char.IsLetter(_str.Chars(pos)) Then Return 0
        For Each word As String In markerWords
            If startsAt(pos, word) Then Return word.Length
        Next
        Dim name As String = functionNameAt(pos)
        If name <> "" Then Return name.Length
        If _str.Chars(pos) = "E" And pos > 0 And pos < _str.Length - 1 Then
            Dim before As Char = _str.Chars(pos - 1)
            Dim after As Char = _str.Chars(pos + 1)
            If (Char.IsDigit(before) Or before = ".") And (Char.IsDigit(after) Or after = "+" Or after = "-") Then Return 1
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Every variable letter of the text in order, with its surroundings. Exponents (^...^), roots
    ''' (~...~) and absolute values (|...|) come in pairs of marks; a mark closes the open one
    ''' only at the bracket depth where that one opened, so "e^(x^2^)^" keeps x inside the outer
    ''' exponent.
    ''' </summary>
    Friend Function findVars() As ArrayList
        Dim found As New ArrayList
        Dim depth As Integer
        Dim expDepths As New Stack, rootDepths As New Stack, absDepths As New Stack, absGroups As New Stack
        Dim absCount As Integer
        Dim i As Integer
        Do While i < _str.Length
            Dim skip As Integer = skipLength(i)
            If skip > 0 Then
                i += skip
                Continue Do
            End If
            Dim ch As New MathChar(_str.Chars(i))
            If ch.isOpenParen Then
                depth += 1
            ElseIf ch.isCloseParen Then
                depth -= 1
            ElseIf ch.isExponent Then
                toggleMark(expDepths, depth)
            ElseIf ch.isRoot Then
                toggleMark(rootDepths, depth)
            ElseIf ch.isAbs Then
                If toggleMark(absDepths, depth) Then
                    absGroups.Push(absCount)
                    absCount += 1
                Else
                    absGroups.Pop()
                End If
            ElseIf ch.isVariable Then
                Dim aVar As New FoundVar
                aVar.letter = ch.str
                aVar.pos = i
                aVar.inExp = expDepths.Count > 0
                aVar.inRoot = rootDepths.Count > 0
                If absGroups.Count > 0 Then aVar.absGroup = CInt(absGroups.Peek())
                found.Add(aVar)
            End If
            i += 1
        Loop
        Return found
    End Function

    ''' <summary>
    ''' Opens a paired mark at depth, or closes it when the innermost open one is at this depth.
    ''' True when the mark opened.
    ''' </summary>
    Private Shared Function toggleMark(ByVal openDepths As Stack, ByVal depth As Integer) As Boolean
        If openDepths.Count > 0 AndAlso CInt(openDepths.Peek()) = depth Then
            openDepths.Pop()
            Return False
        End If
        openDepths.Push(depth)
        Return True
    End Function

    ''' <summary>
    ''' Position of the first "/" or "{" that splits the text into numerator and denominator, -1
    ''' when none. Brackets, exponents, roots, absolute values and @...&amp; groups are skipped, and
    ''' inside "&lt;F&gt;...&lt;f&gt;" marks only the outermost fraction splits.
    ''' </summary>
    Private Function fractionSplit() As Integer
        Dim depth, specialDepth, fracDepth As Integer
        Dim expDepths As New Stack, rootDepths As New Stack, absDepths As New Stack
        For i As Integer = 0 To _str.Length - 1
            Dim tag As New TagStr(subString(i, 3))
            If tag.isOpenFrac Then
                fracDepth += 1
                i += 2
                Continue For
            ElseIf tag.isCloseFrac Then
                fracDepth -= 1
                i += 2
                Continue For
            End If
            Dim ch As New MathChar(_str.Chars(i))
            If ch.isOpenParen Then
                depth += 1
            ElseIf ch.isCloseParen Then
                depth -= 1
            ElseIf ch.isOpenSpecial Then
                specialDepth += 1
            ElseIf ch.isCloseSpecial Then
                specialDepth -= 1
            ElseIf ch.isExponent Then
                toggleMark(expDepths, depth)
            ElseIf ch.isRoot Then
                toggleMark(rootDepths, depth)
            ElseIf ch.isAbs Then
                toggleMark(absDepths, depth)
            ElseIf (ch.str = "/" Or ch.isDivision) And depth = 0 And specialDepth = 0 And fracDepth <= 1 _
                And expDepths.Count = 0 And rootDepths.Count = 0 And absDepths.Count = 0 Then
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' The text without its outermost "&lt;F&gt;" and "&lt;f&gt;" marks; nested marks stay.
    ''' </summary>
    Private Shared Function withoutFracMarks(ByVal txt As String) As String
        Dim result As String = ""
        Dim fracDepth As Integer
        Dim i As Integer
        Do While i < txt.Length
            Dim tag As New TagStr(If(i + 3 <= txt.Length, txt.Substring(i, 3), ""))
            If tag.isOpenFrac Then
                fracDepth += 1
                If fracDepth > 1 Then result &= "<F>"
                i += 3
            ElseIf tag.isCloseFrac Then
                If fracDepth > 1 Then result &= "<f>"
                fracDepth -= 1
                i += 3
            Else
                result &= txt.Chars(i)
                i += 1
            End If
        Loop
        Return result
    End Function

    Public Sub New(ByVal txt As String)
        MyBase.New(txt)
    End Sub

End Class
