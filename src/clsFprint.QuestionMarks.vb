' Rewrites expression text so that missing operands become "?" placeholders, implied operators
' become "^" or "*", and bracketed constructs become paired tags. InsertQMarks scans the string
' once, records where an operand is missing, and inserts every "?" after the scan. The class
' member isChemistry switches between exponent handling and subscript handling. The tag inserters
' each turn a letter plus "[" and its matching "]" into an opening and closing tag pair.
' InsertMTags runs its own pass and then hands the result through a fixed chain of further
' inserters, and InsertATags ends by calling InsertATags2.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Math
Partial Public Class clsFprint
    
    ''' <summary>
    ''' Expects a non-empty string, because Chars(0) is read before any length check. Positions of
    ''' missing operands are collected during the scan and filled afterwards, so a "?" never
    ''' disturbs the indexes the scan is using.
    ''' </summary>
    Public Function InsertQMarks(ByVal getString As String) As String
        Dim temp As Boolean, skip As Boolean

        ' The return variable serves as the working string, and every edit reassigns it.
        InsertQMarks = getString

        ' Every listed name gets a "(" in front for the duration of the scan, and the loop near
        ' the end strips it again.
        Dim s As String = "sin;cos;tan;sec;cot;csc"
        Dim s2() As String = s.Split(";"c)
        Dim a2 As System.Collections.ArrayList

        For iJ As Integer = 0 To s2.Length - 1
            ' Replace also hits these names inside longer ones, so "sinh2" becomes "(sinh2".
            InsertQMarks = InsertQMarks.Replace(s2(iJ), "(" & s2(iJ))
        Next

        ' InStr gives a 1-based position or 0. Under Option Strict Off it is combined with the
        ' Boolean by bitwise And, where True is -1, so the test is nonzero only for a match
        ' outside chemistry mode. Example: "=5" becomes "?=5".
        If (InStr("UO", InsertQMarks.Chars(0)) And Not isChemistry) Then
            InsertQMarks = InsertQMarks.Insert(0, "?")
        ElseIf InStr("^<>=$*_{,:%!;", InsertQMarks.Chars(0)) Then
            InsertQMarks = InsertQMarks.Insert(0, "?")
        End If

        ' Holds insertion indexes for "?". Insertions made during the scan always land after every
        ' index already recorded, so the stored values stay valid until the fill loop.
        a2 = New System.Collections.ArrayList
        ' True while an absolute value bar is open. Each "|" toggles it, and any of "_", "=", "$",
        ' ">", "<" closes it.
        temp = False


        ' NEW Q'S ... THE SYMBOLS ) ] | - THEY ARE TO BE DEALT WITH "WITH CARE"
        Dim j As Integer = 0
        ' Length is re-read on every pass, so characters inserted at j+1 are scanned in turn.
        Do

            If InsertQMarks.Chars(j) = "|"c Then
                If temp Then
                    temp = False
                Else
                    temp = True
                End If
            ElseIf InsertQMarks.Chars(j) = "_"c Or InsertQMarks.Chars(j) = "="c Or _
                    InsertQMarks.Chars(j) = "$"c Or InsertQMarks.Chars(j) = ">"c Or InsertQMarks.Chars(j) = "<"c Then
                temp = False
            End If

            ' A letter or backtick that is not the last character and is followed by a digit
            ' normally takes "^" ("x2" becomes "x^2"), or in chemistry a bracketed subscript
            ' ("H2O" becomes "H[2]O").
            If (Char.IsLetter(InsertQMarks.Chars(j)) Or _
                InsertQMarks.Chars(j) = "`"c) And j < InsertQMarks.Length - 1 Then
                If Char.IsNumber(InsertQMarks.Chars(j + 1)) Then

                    skip = False

                    ' IndexOf(name, k) = k is true only when the name starts exactly at k. Here
                    ' this means j is the last letter of a three-letter function name, so "sin2"
                    ' is left alone. Requiring j > 1 keeps j-2 non-negative.
                    If j > 1 Then
                        If InsertQMarks.IndexOf("sin", j - 2) = j - 2 Or _
                            InsertQMarks.IndexOf("cos", j - 2) = j - 2 Or _
                            InsertQMarks.IndexOf("tan", j - 2) = j - 2 Or _
                            InsertQMarks.IndexOf("sec", j - 2) = j - 2 Or _
                            InsertQMarks.IndexOf("csc", j - 2) = j - 2 Or _
                            InsertQMarks.IndexOf("cot", j - 2) = j - 2 Or _
                            InsertQMarks.IndexOf("log", j - 2) = j - 2 Or _
                            InsertQMarks.IndexOf("for", j - 2) = j - 2 Then
                            skip = True
                        End If
                    End If

                    If Not skip Then
                        ' The same test for the four-letter hyperbolic names, which start at j-3,
                        ' so j must exceed 2.
                        If j > 2 Then
                            If InsertQMarks.IndexOf("sinh", j - 3) = j - 3 Or _
                                InsertQMarks.IndexOf("cosh", j - 3) = j - 3 Or _
                                InsertQMarks.IndexOf("tanh", j - 3) = j - 3 Or _
                                InsertQMarks.IndexOf("sech", j - 3) = j - 3 Or _
                                InsertQMarks.IndexOf("csch", j - 3) = j - 3 Or _
                                InsertQMarks.IndexOf("coth", j - 3) = j - 3 Then
                                skip = True
                            End If
                        End If

                        If Not isChemistry Then
                            ' Outside chemistry, a "U" or "O" followed by a digit is not changed.
                            If InsertQMarks.IndexOf("U", j) = j Or InsertQMarks.IndexOf("O", j) = j Then
                                skip = True
                            End If
                        End If

                    End If

                    If Not skip And j > 0 Then
                        ' The "n" of "ln" sits at j with the name starting at j-1.
                        If InsertQMarks.IndexOf("ln", j - 1) = j - 1 Then
                            skip = True
                        End If
                    End If


                    If Not skip Then
                        ' number directly after a letter, it's probably a subscript
                        ' but Chemistry...
                        If Not isChemistry Then
                            InsertQMarks = InsertQMarks.Insert(j + 1, "^")
                        Else
                            ' The "[" moves the digit to j+2, so the "]" at j+3 closes right after
                            ' that one digit.
                            InsertQMarks = InsertQMarks.Insert(j + 1, "[")
                            InsertQMarks = InsertQMarks.Insert(j + 3, "]")
                        End If
                    End If
                End If
                ' bracket; may become multiplication, unless last symbol on line
                ' absolute value bar - same idea, unless it was "opened"
            ElseIf InStr(")]", InsertQMarks.Chars(j)) _
                Or (InsertQMarks.Chars(j) = "|"c And Not temp) Then
                ' A closing ")" or "]", or a closing bar, right after an operator or opener has an
                ' empty operand before it. Example: "5+)" records the ")" index and later becomes
                ' "5+?)".
                If j > 0 Then
                    If InStr("*-+([<>=$,{;", InsertQMarks.Chars(j - 1)) Then
                        a2.Add(j)
                    End If
                End If

                If j < InsertQMarks.Length - 1 Then
                    ' Outside chemistry, a closer followed by a letter, "." or backtick takes "*",
                    ' so ")x" becomes ")*x". The exception is a following "U" or "O".
                    If InsertQMarks.Chars(j + 1) = "."c Or Char.IsLetter(InsertQMarks.Chars(j + 1)) Or InsertQMarks.Chars(j + 1) = "`"c Then

                        ' j minus the index of "sin^(" equals 6 when that text starts six
                        ' characters back, that is, when this ")" closes a one-character power
                        ' such as "(sin^(2)x". The "*" is then withheld. The j > 5 guard keeps j-6
                        ' non-negative.
                        If j > 5 AndAlso (j - InsertQMarks.IndexOf("sin^(", j - 6) = 6 Or _
                                j - InsertQMarks.IndexOf("cos^(", j - 6) = 6 Or _
                                j - InsertQMarks.IndexOf("tan^(", j - 6) = 6) Then
                        ElseIf Not isChemistry Then
                            If InsertQMarks.Chars(j + 1) <> "U" And InsertQMarks.Chars(j + 1) <> "O" Then
                                InsertQMarks = InsertQMarks.Insert(j + 1, "*")
                            End If
                        End If

                    ElseIf Char.IsNumber(InsertQMarks.Chars(j + 1)) Then
                        If Not isChemistry Then
                            InsertQMarks = InsertQMarks.Insert(j + 1, "^")
                        Else
                            If InsertQMarks.Chars(j) = ")"c Then
                                InsertQMarks = InsertQMarks.Insert(j + 1, "[")
                                InsertQMarks = InsertQMarks.Insert(j + 3, "]")
                            End If
                        End If
                    End If
                End If
            ElseIf (InStr("([", InsertQMarks.Chars(j)) _
                    Or (InsertQMarks.Chars(j) = "|"c And temp)) _
                    And j < InsertQMarks.Length - 1 Then
                ' An opener followed by an operator that needs a left operand gets "?" just inside
                ' it, so "(=" becomes "(?=".
                If InStr("*<>=$,{;", InsertQMarks.Chars(j + 1)) Then
                    a2.Add(j + 1)
                End If
            ElseIf InsertQMarks.Chars(j) = "."c Then
                ' A "." after a letter or one of "`:%!" gets "?" before it. Unless it is followed
                ' by a digit, "&", "?" or "R", it also gets "?" after it, so ".+" becomes ".?+".
                If j > 0 Then
                    If Char.IsLetter(InsertQMarks.Chars(j - 1)) Or _
                            InStr("`:%!", InsertQMarks.Chars(j - 1)) Then
                        a2.Add(j)
                    End If
                End If

                If j < InsertQMarks.Length - 1 Then
                    If Not Char.IsNumber(InsertQMarks.Chars(j + 1)) And _
                        InsertQMarks.Chars(j + 1) <> "&"c And _
                        InsertQMarks.Chars(j + 1) <> "?"c And _
                        InsertQMarks.Chars(j + 1) <> "R"c Then
                        a2.Add(j + 1)
                    End If
                End If
            ElseIf InStr("=$<>", InsertQMarks.Chars(j)) Then
                ' "<=" and ">=" are not split, and neither is "=>" in chemistry. Any other
                ' relation symbol after an operator or separator gets "?" before it, so "x+=3"
                ' becomes "x+?=3".
                If j > 0 Then
                    If InStr("><", InsertQMarks.Chars(j - 1)) And _
                        InsertQMarks.Chars(j) = "="c Then
                    ElseIf InStr("=", InsertQMarks.Chars(j - 1)) And _
                        InsertQMarks.Chars(j) = ">"c And isChemistry Then

                    ElseIf InStr("*+-=$<>{_,:;", InsertQMarks.Chars(j - 1)) Then
                        a2.Add(j)
                    End If
                End If
                If j < InsertQMarks.Length - 1 Then
                    ' A relation symbol followed by "*", "{", ",", ":" or ";" gets "?" after it,
                    ' so "=*" becomes "=?*".
                    If InStr("*{,:;", InsertQMarks.Chars(j + 1)) Then
                        a2.Add(j + 1)
                    End If
                End If

            ElseIf InsertQMarks.Chars(j) = "*"c Or InsertQMarks.Chars(j) = "{"c And j > 0 Then
                If InStr("*+-{_,:;", InsertQMarks.Chars(j - 1)) Then
                    a2.Add(j)
                End If
            ElseIf InsertQMarks.Chars(j) = "!"c Or InsertQMarks.Chars(j) = "%"c Then
                ' "!" or "%" after anything other than a letter, digit, "&", "?" or "." gets "?"
                ' before it. When a letter or digit follows, "?" goes after it, so "5%3" becomes
                ' "5%?3".
                If j > 0 Then
                    If Not Char.IsLetter(InsertQMarks.Chars(j - 1)) And _
                        Not Char.IsNumber(InsertQMarks.Chars(j - 1)) And _
                        InsertQMarks.Chars(j - 1) <> "&"c And _
                        InsertQMarks.Chars(j - 1) <> "?"c And _
                        InsertQMarks.Chars(j - 1) <> "."c Then
                        a2.Add(j)
                    End If
                End If
                If j < InsertQMarks.Length - 1 Then
                    If Char.IsLetter(InsertQMarks.Chars(j + 1)) Or _
                        Char.IsNumber(InsertQMarks.Chars(j + 1)) Then
                        a2.Add(j + 1)
                    End If
                End If
            End If

            j += 1
        Loop Until j >= (InsertQMarks.Length)

        ' Each earlier "?" shifts later positions by one, so entry j is offset by j. Recorded 2
        ' and 5 insert at 2 and 6. The Object item is added to j through late binding.
        For j = 0 To a2.Count - 1
            InsertQMarks = InsertQMarks.Insert(a2.Item(j) + j, "?")
        Next


        ' Replace does not match overlapping text, so one pass turns "___" into "_?__" and the
        ' second pass gives "_?_?_". The same holds for "," and ":".
        InsertQMarks = InsertQMarks.Replace("__", "_?_").Replace("__", "_?_")
        InsertQMarks = InsertQMarks.Replace(",,", ",?,").Replace(",,", ",?,")
        InsertQMarks = InsertQMarks.Replace("::", ":?:").Replace("::", ":?:")
        InsertQMarks = InsertQMarks.Replace(":,", ":?,")

        ' A trailing separator has a missing right operand.
        If InsertQMarks.EndsWith("_") Or InsertQMarks.EndsWith(",") Then
            InsertQMarks &= "?"
        End If

        ' This removes every "(" that directly precedes one of the six names.
        For j = 0 To s2.Length - 1
            InsertQMarks = InsertQMarks.Replace("(" & s2(j), s2(j))
        Next

        ' A function name directly followed by an arithmetic operator gets "?" as its missing
        ' argument, so "sin+1" becomes "sin?+1". Only these five names are covered.
        InsertQMarks = InsertQMarks.Replace("tan+", "tan?+").Replace("tan-", "tan?-").Replace("tan*", "tan?*").Replace("tan/", "tan?/")
        InsertQMarks = InsertQMarks.Replace("sin+", "sin?+").Replace("sin-", "sin?-").Replace("sin*", "sin?*").Replace("sin/", "sin?/")
        InsertQMarks = InsertQMarks.Replace("cos+", "cos?+").Replace("cos-", "cos?-").Replace("cos*", "cos?*").Replace("cos/", "cos?/")
        InsertQMarks = InsertQMarks.Replace("log+", "log?+").Replace("log-", "log?-").Replace("log*", "log?*").Replace("log/", "log?/")
        InsertQMarks = InsertQMarks.Replace("ln+", "ln?+").Replace("ln-", "ln?-").Replace("ln*", "ln?*").Replace("ln/", "ln?/")

    End Function

    ''' <summary>
    ''' Applies the chemistry subscript rules of InsertQMarks without adding "?" or "^". The input
    ''' must be non-empty because Chars(0) is read on the first pass.
    ''' </summary>
    Public Function ChemistryInsertSubscript(ByVal getString As String) As String


        ChemistryInsertSubscript = getString

        Dim j As Integer = 0
        Do

            If Char.IsLetter(ChemistryInsertSubscript.Chars(j)) And j < ChemistryInsertSubscript.Length - 1 Then
                If Char.IsNumber(ChemistryInsertSubscript.Chars(j + 1)) Then
                    ' number directly after a letter, it's probably a subscript
                    ChemistryInsertSubscript = ChemistryInsertSubscript.Insert(j + 1, "[")
                    ChemistryInsertSubscript = ChemistryInsertSubscript.Insert(j + 3, "]")
                End If
            ElseIf InStr(")]", ChemistryInsertSubscript.Chars(j)) Then
                If j < ChemistryInsertSubscript.Length - 1 Then
                    If Char.IsNumber(ChemistryInsertSubscript.Chars(j + 1)) Then
                        If ChemistryInsertSubscript.Chars(j) = ")"c Then
                            ChemistryInsertSubscript = ChemistryInsertSubscript.Insert(j + 1, "[")
                            ChemistryInsertSubscript = ChemistryInsertSubscript.Insert(j + 3, "]")
                        End If
                    End If
                End If
            End If

            j += 1
        Loop Until j >= (ChemistryInsertSubscript.Length)


        Return ChemistryInsertSubscript

    End Function

    ''' <summary>
    ''' Wraps every segment after the first "_" in "&lt;N&gt;" and "&lt;n&gt;", so "a_b_c" becomes
    ''' "a&lt;N&gt;b&lt;n&gt;&lt;N&gt;c&lt;n&gt;". An empty segment gives an empty pair, and input
    ''' without "_" is returned unchanged.
    ''' </summary>
    Public Function InsertNTags(ByVal getString As String) As String
        InsertNTags = getString

        If getString.IndexOf("_") > -1 Then
            Dim s As String = getString
            Dim s2() As String = s.Split("_"c)

            InsertNTags = s2(0)
            For j As Integer = 1 To s2.Length - 1
                InsertNTags &= "<N>" & s2(j) & "<n>"
            Next
        End If

    End Function

    ''' <summary>
    ''' Turns the "&lt;E&gt;" and "&lt;e&gt;" pair that follows "log" into "&lt;S&gt;" and
    ''' "&lt;s&gt;", so "log&lt;E&gt;10&lt;e&gt;x" becomes "log&lt;S&gt;10&lt;s&gt;x". Each letter
    ''' swap keeps the length the same.
    ''' </summary>
    Public Function InsertSTags(ByVal getString As String) As String
        Dim i As Integer = 0

        ' Only the first "&" position is kept. All "&" are removed for the scan, and one is
        ' restored at this index at the end.
        Dim iExp As Integer = getString.IndexOf("&")

        InsertSTags = getString.Replace("&", "")

        Do
            If InsertSTags.IndexOf("log<E>", i) = i Then
                ' i moves to the first character after "log<E>". The letter "E" therefore sits at
                ' i-2, and the "e" of the found "<e>" sits at j+1.
                i += 6

                For j As Integer = i To InsertSTags.Length - 1
                    If InsertSTags.IndexOf("<e>", j) = j Then
                        'remove E tag, insert S tag
                        InsertSTags = InsertSTags.Remove(i - 2, 1)
                        InsertSTags = InsertSTags.Insert(i - 2, "S")
                        'remove ending e tag and insert ending s tag
                        InsertSTags = InsertSTags.Remove(j + 1, 1)
                        InsertSTags = InsertSTags.Insert(j + 1, "s")

                        i = j + 2
                        Exit For
                    ElseIf InsertSTags.IndexOf("<E>", j) = j Then
                        i += 2
                        Exit For
                    End If
                Next
            End If
            i += 1
        Loop Until i >= InsertSTags.Length

        If iExp > -1 Then
            InsertSTags = InsertSTags.Insert(iExp, "&")
        End If

    End Function

    ''' <summary>
    ''' Replaces "S[" or "S&amp;[" and its matching "]" with "&lt;A&gt;" and "&lt;a&gt;", prefixes
    ''' "sum,", and passes the result to InsertATags2. Input without "]" returns unchanged and skips
    ''' InsertATags2.
    ''' </summary>
    Public Function InsertATags(ByVal getString As String) As String
        Dim i As Integer
        Dim isExp As Boolean
        Dim iLevel As Integer

        InsertATags = getString

        If InsertATags.IndexOf("]") = -1 Then

            Exit Function
        End If
        i = 0

        Do

            ' IndexOf with no start index finds only the first "S[" in the whole string. A later
            ' marker matches only after earlier ones have been replaced and i reaches it.
            If InsertATags.IndexOf("S[") = i Or InsertATags.IndexOf("S&[") = i Then
                If InsertATags.IndexOf("S&[") = i Then
                    i += 1
                    isExp = True
                Else
                    isExp = False
                End If

                iLevel = 0

                i += 1

                ' Nesting depth is counted from i+2. The closer is the "]" that brings the depth
                ' to -1, or the last remaining "]" when that never happens.
                For j As Integer = i + 2 To InsertATags.Length - 1
                    If InsertATags.Chars(j) = "["c Then
                        iLevel += 1
                    ElseIf InsertATags.Chars(j) = "]"c Then
                        iLevel -= 1
                    End If
                    If InsertATags.Chars(j) = "]"c And iLevel = -1 Or _
                        InsertATags.Substring(j + 1, InsertATags.Length - j - 1).IndexOf("]") = -1 Then
                        If isExp Then
                            ' Example: "S&[ab]" becomes "&<A>ab]". The "S" and "[" are dropped and
                            ' the "&" is kept. Both paths add one character before the closer, so
                            ' it now sits at j+1.
                            InsertATags = InsertATags.Remove(i, 1).Remove(i - 2, 1).Insert(i - 1, "<A>")

                        Else
                            InsertATags = InsertATags.Remove(i - 1, 2).Insert(i - 1, "<A>")

                        End If

                        InsertATags = InsertATags.Remove(j + 1, 1).Insert(j + 1, "<a>")

                        i += 5

                        Exit For
                    End If
                Next

            End If

            i += 1
        Loop Until i >= InsertATags.Length

        InsertATags = InsertATags.Replace("<A>", "<A>sum,")


        InsertATags = InsertATags2(InsertATags)


    End Function

    ''' <summary>
    ''' Does the same for "I[" and "I&amp;[" with the prefix "integral,", and fills a missing
    ''' integration variable. The body's second-to-last comma field, or its only field, is kept in
    ''' sVar. The next body is appended to that field.
    ''' </summary>
    Public Function InsertATags2(ByVal getString As String) As String
        Dim i As Integer
        Dim isExp As Boolean
        Dim iLevel As Integer
        Dim sVar As String

        sVar = ""

        InsertATags2 = getString

        If InsertATags2.IndexOf("]") = -1 Then

            Exit Function
        End If
        i = 0

        Do

            If InsertATags2.IndexOf("I[") = i Or InsertATags2.IndexOf("I&[") = i Then
                If InsertATags2.IndexOf("I&[") = i Then
                    i += 1
                    isExp = True
                Else
                    isExp = False
                End If

                iLevel = 0

                i += 1

                For j As Integer = i + 2 To InsertATags2.Length - 1
                    If InsertATags2.Chars(j) = "["c Then
                        iLevel += 1
                    ElseIf InsertATags2.Chars(j) = "]"c Then
                        iLevel -= 1
                    End If
                    If InsertATags2.Chars(j) = "]"c And iLevel = -1 Or _
                        InsertATags2.Substring(j + 1, InsertATags2.Length - j - 1).IndexOf("]") = -1 Then
                        sVar &= InsertATags2.Substring(i + 1, j - (i + 1))

                        Dim sLetters() As String = sVar.Split(","c)
                        ' Example: "I[x^2,x]" gives fields "x^2" and "x", so sVar becomes "x^2".
                        ' Max keeps the index at 0 for a single field.
                        sVar = sLetters(Max(0, sLetters.Length - 2))
                        If isExp Then
                            InsertATags2 = InsertATags2.Remove(i, 1).Remove(i - 2, 1).Insert(i - 1, "<A>")

                        Else
                            InsertATags2 = InsertATags2.Remove(i - 1, 2).Insert(i - 1, "<A>")

                        End If

                        ' With a single field, ",?" is added as a placeholder variable, so
                        ' "I[x^2]" becomes "<A>x^2,?<a>" before the prefix is added.
                        If sLetters.Length = 1 And sVar <> "?" Then
                            InsertATags2 = InsertATags2.Remove(j + 1, 1).Insert(j + 1, ",?<a>")
                        Else
                            InsertATags2 = InsertATags2.Remove(j + 1, 1).Insert(j + 1, "<a>")
                        End If

                        i += 5

                        Exit For
                    End If
                Next

            End If

            i += 1
        Loop Until i >= InsertATags2.Length

        ' This Replace also hits the "<A>sum," tags made by InsertATags. That is undone at the
        ' end, and a body that was only "?" loses its placeholder.
        InsertATags2 = InsertATags2.Replace("<A>", "<A>integral,")
        InsertATags2 = InsertATags2.Replace("<A>integral,?<a>", "<A>integral,<a>")

        If Not sVar = "" And Not sVar Is Nothing Then

            ' For each character C of AllTagStr, "<C>" and its lowercase form are removed, so the
            ' variable search sees only content.
            For iK As Integer = 0 To AllTagStr.Length - 1
                sVar = sVar.Replace("<" & AllTagStr.Chars(iK) & ">", "")
                sVar = sVar.Replace("<" & AllTagStr.Chars(iK).ToString.ToLower & ">", "")
            Next

            Dim sX As String = ""
            ' "x" wins if present. Otherwise the first letter other than "e", "i", "I" or "T" is
            ' used. Every "?<a>" in the string takes that letter, so "<A>integral,x^2,?<a>"
            ' becomes "<A>integral,x^2,x<a>".
            If sVar.IndexOf("x") > -1 Then
                sX = "x"
            Else
                For iK As Integer = 0 To sVar.Length - 1
                    If Char.IsLetter(sVar.Chars(iK)) And _
                        Not sVar.Chars(iK) = "e" And _
                        Not sVar.Chars(iK) = "i" And _
                        Not sVar.Chars(iK) = "I" And _
                        Not sVar.Chars(iK) = "T" Then
                        sX = sVar.Chars(iK)
                        Exit For
                    End If
                Next

            End If
            If sX <> "" Then
                InsertATags2 = InsertATags2.Replace("?<a>", sX & "<a>")
            End If

        End If


        InsertATags2 = InsertATags2.Replace("integral,sum", "sum")
        Return InsertATags2
    End Function

    ''' <summary>
    ''' Tags "M[" and "M&amp;[" bodies as "&lt;M&gt;" and "&lt;m&gt;" in the same way as
    ''' InsertATags. Input without "]" returns at once and skips the whole chain below.
    ''' </summary>
    Public Function InsertMTags(ByVal getString As String) As String
        Dim i As Integer
        Dim isExp As Boolean
        Dim iLevel As Integer

        InsertMTags = getString

        If InsertMTags.IndexOf("]") = -1 Then

            Exit Function
        End If
        i = 0

        Do

            If InsertMTags.IndexOf("M[") = i Or InsertMTags.IndexOf("M&[") = i Then
                If InsertMTags.IndexOf("M&[") = i Then
                    i += 1
                    isExp = True
                Else
                    isExp = False
                End If

                iLevel = 0

                i += 1

                For j As Integer = i + 2 To InsertMTags.Length - 1
                    If InsertMTags.Chars(j) = "["c Then
                        iLevel += 1
                    ElseIf InsertMTags.Chars(j) = "]"c Then
                        iLevel -= 1
                    End If
                    If InsertMTags.Chars(j) = "]"c And iLevel = -1 Or _
                        InsertMTags.Substring(j + 1, InsertMTags.Length - j - 1).IndexOf("]") = -1 Then
                        If isExp Then
                            InsertMTags = InsertMTags.Remove(i, 1).Remove(i - 2, 1).Insert(i - 1, "<M>")

                        Else
                            InsertMTags = InsertMTags.Remove(i - 1, 2).Insert(i - 1, "<M>")

                        End If

                        InsertMTags = InsertMTags.Remove(j + 1, 1).Insert(j + 1, "<m>")

                        i += 5

                        Exit For
                    ElseIf InsertMTags.Chars(j) = "_"c Then
                        InsertMTags = InsertMTags.Remove(j, 1)
                        InsertMTags = InsertMTags.Insert(j, ":")
                    End If
                Next

            End If

            i += 1
        Loop Until i >= InsertMTags.Length

        ' If a "B[" directly encloses an "<M>", ignoring "&", every "_" left in the string is
        ' dropped.
        If InsertMTags.Replace("&", "").IndexOf("B[<M>") > -1 Then
            InsertMTags = InsertMTags.Replace("_", "")

        End If


        ' The remaining tag passes run in this fixed order, each on the previous result.
        InsertMTags = InsertZTags(InsertMTags)

        InsertMTags = InsertLTags(InsertMTags)

        InsertMTags = InsertATags(InsertMTags)

        InsertMTags = InsertGTags(InsertMTags)

        InsertMTags = InsertVTags(InsertMTags)

        InsertMTags = InsertUTags(InsertMTags)

        InsertMTags = InsertWTags(InsertMTags)

    End Function

    ''' <summary>
    ''' Turns a "[" whose "]" comes one or two characters later into "&lt;S&gt;" and "&lt;s&gt;".
    ''' The one-character form needs a letter or ")" before it, and the two-character form needs a
    ''' letter. Example: "H[2]" becomes "H&lt;S&gt;2&lt;s&gt;".
    ''' </summary>
    Public Function InsertSubscript(ByVal getString As String) As String

        InsertSubscript = getString

        ' Starting at 1 keeps Chars(j - 1) in range.
        Dim i As Integer = 1
        Do
            For j As Integer = i To InsertSubscript.Length - 1

                If InsertSubscript.IndexOf("[", j) = j Then
                    If j + 2 < InsertSubscript.Length Then
                        If InsertSubscript.IndexOf("]", j) = j + 2 Then
                            If Char.IsLetter(InsertSubscript.Chars(j - 1)) Or InsertSubscript.Chars(j - 1) = ")"c Then
                                InsertSubscript = InsertSubscript.Remove(j, 1)
                                InsertSubscript = InsertSubscript.Insert(j, "<S>")
                                ' "<S>" replaced one character with three, so the closing "]"
                                ' moved from j+2 to j+4. In the two-character form it moves from
                                ' j+3 to j+5.
                                InsertSubscript = InsertSubscript.Remove(j + 4, 1).Insert(j + 4, "<s>")

                                ' i moves by a fixed amount, not to j, so the next inner pass may
                                ' rescan text already converted. That text no longer holds "[", so
                                ' it is not matched again.
                                i += 7
                                Exit For
                            End If
                        End If
                    End If
                    If j + 3 < InsertSubscript.Length Then
                        If InsertSubscript.IndexOf("]", j) = j + 3 Then
                            If Char.IsLetter(InsertSubscript.Chars(j - 1)) Then
                                InsertSubscript = InsertSubscript.Remove(j, 1)
                                InsertSubscript = InsertSubscript.Insert(j, "<S>")
                                InsertSubscript = InsertSubscript.Remove(j + 5, 1).Insert(j + 5, "<s>")

                                i += 8
                                Exit For
                            End If
                        End If
                    End If
                End If

            Next

            i += 1
        Loop Until i >= InsertSubscript.Length

    End Function
End Class
