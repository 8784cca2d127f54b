' Marks up an expression string with paired tags. It wraps function notation such as f(x) or f'(x)
' that stands before "=", "<" or ">" in <O>...<o>, and does the same for runs that alternate f/g/h
' with "o", adding "fogmode,". It brackets the numerator and denominator of every "/" in
' <F>...<f>. It can also wrap stray apostrophes in <C>...<c> and fill empty fraction parts with
' "?". The Remove functions only pass opening/closing marker pairs to FixParenBrack.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Math

Partial Public Class clsFprint

    ''' <summary>
    ''' Runs three passes in a fixed order: function notation, then f/g/h-o runs, then the
    ''' apostrophe check. The apostrophe check asks CursorInTag about "O", so it must see the tags
    ''' the first two passes added. The result then goes through InsertOTags2.
    ''' </summary>
    Public Function InsertOTags(ByVal getString As String, Optional ByVal InsertQuestion As Boolean = True) As String
        Dim Ans As String
        Dim NewAns As String
        Dim i As Integer
        Dim SuperScriptLvl As Integer
        Dim h As Integer
        Dim ParenBrackCount As Integer

        Dim CharCount1 As Integer
        Dim CharCountNumeratorStart As Integer
        Dim TagsEnded As Boolean
        Dim EnfOTagPresent As Boolean
        Dim SigDig2 As Boolean
        Dim BraceCount As Integer
        Dim CommandStart As String
        Dim StartOTagLoc As Integer
        Dim TempNewAns As String

        Ans = getString

        i = 0
        ' Looks for the pattern letter, optional apostrophes, "(", one letter, ")" right before a
        ' comparison character. The i >= 4 test leaves room for the shortest form "f(x)".
        Do
            If InStr("=<>", Ans.Chars(i)) And i >= 4 Then
                SigDig2 = False
                If i < Ans.Length - 2 Then
                    ' A comparison character followed by a TagStr letter (either case) and ">"
                    ' opens a tag such as "<X>", so it is not treated as an operator.
                    If (InStr(TagStr, Ans.Chars(i + 1)) Or InStr(TagStr.ToLower, Ans.Chars(i + 1))) And Ans.Chars(i + 2) = ">" Then
                        SigDig2 = True
                    End If
                End If
                If SigDig2 = False Then
                    If Ans.Chars(i - 1) = ")" Then
                        If Char.IsLetter(Ans.Chars(i - 2)) Then
                            If Ans.Chars(i - 3) = "(" Then
                                CommandStart = ""
                                ' Collects the apostrophes directly before "(" so primed forms
                                ' like f'(x) and f''(x) fit the pattern; CommandStart holds them.
                                For CharCount1 = i - 4 To 0 Step -1
                                    If Ans.Chars(CharCount1) = "'" Then
                                        CommandStart = CommandStart & "'"
                                    Else
                                        Exit For
                                    End If
                                Next
                                SigDig2 = False
                                ' A letter before the function letter means a longer name, e.g.
                                ' "ab(x)=" (i=5, Chars(0)="a"), which is left untagged.
                                If i > 4 + CommandStart.Length Then
                                    If Char.IsLetter(Ans.Chars(i - 5 - CommandStart.Length)) Then
                                        SigDig2 = True
                                    End If
                                End If
                                StartOTagLoc = (i - (CommandStart.Length))
                                If SigDig2 = False And StartOTagLoc > 3 Then
                                    If Char.IsLetter(Ans.Chars(StartOTagLoc - 4)) Then
                                        ' For "f'(x)=2" (i=5, one apostrophe) this removes "f'("
                                        ' and inserts "<O>f',", giving "<O>f',x)=2".
                                        Ans = Ans.Remove(StartOTagLoc - 4, 2 + CommandStart.Length).Insert(StartOTagLoc - 4, "<O>" & Ans.Chars(StartOTagLoc - 4) & CommandStart & ",")
                                        ' Each rewrite removes 2+n characters and inserts 5+n, a
                                        ' net gain of 3. The ")" that was at i-1 is therefore now
                                        ' at i+2 ("<O>f',x<o>=2").
                                        Ans = Ans.Remove(i + 2, 1).Insert(i + 2, "<o>")
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            i += 1
        Loop While i < Ans.Length

        CharCount1 = 0
        SuperScriptLvl = 0
        CharCountNumeratorStart = 0
        EnfOTagPresent = False
        ' Second pass: SuperScriptLvl counts a run that alternates an f/g/h letter with "o", and
        ' CharCountNumeratorStart marks where the run begins.
        Do
            ' After "<E>" or "<e>" the index moves onto the tag's ">", and that character is then
            ' handled by the branches below.
            If Ans.IndexOf("<E>", CharCount1) = CharCount1 Then
                EnfOTagPresent = True
                CharCount1 += 2
            Else
                If (Ans.IndexOf("<e>", CharCount1) = CharCount1) Then
                    EnfOTagPresent = False
                    CharCount1 += 2
                End If
            End If


            If CharCount1 >= Ans.Length Then
                Exit Do
            End If

            ' The SuperScriptLvl <> 1 test stops two f/g/h letters in a row from extending a run,
            ' so "fg" falls to the Else branch and resets.
            If InStr("fgh", Ans.Chars(CharCount1)) And SuperScriptLvl <> 1 Then
                SuperScriptLvl += 1
                If SuperScriptLvl = 1 Then
                    CharCountNumeratorStart = CharCount1
                End If
            ElseIf Ans.Chars(CharCount1) = "o" Then
                If SuperScriptLvl > 0 Then
                    SuperScriptLvl += 1

                    ' A doubled "o" ("oo") abandons the run.
                    If Ans.Chars(CharCount1 - 1) = "o" Then
                        SuperScriptLvl = 0
                        CharCountNumeratorStart = 0
                    End If
                End If
            Else
                ' While inside an <E>...<e> span, other characters neither close nor tag a pending
                ' run.
                If EnfOTagPresent = False Then
                    ' An odd count above 2 means the run began and ended on an f/g/h letter, e.g.
                    ' "fog(x)" gives 3. That yields "<O>fogmode,fog<o>(x)".
                    If SuperScriptLvl Mod 2 = 1 And SuperScriptLvl > 2 Then
                        Ans = Ans.Insert(CharCount1, "<o>")
                        Ans = Ans.Insert(CharCountNumeratorStart, "<O>fogmode,")
                        ' Together with the += 1 below, this skips the 14 inserted characters
                        ' ("<o>" plus "<O>fogmode,"), so the index lands back on the character
                        ' that ended the run.
                        CharCount1 += 13
                    End If
                    SuperScriptLvl = 0
                    CharCountNumeratorStart = 0
                End If
            End If

            CharCount1 += 1
        Loop While CharCount1 < Ans.Length

        ' A run that reaches the end of the string. It is tagged whether or not an earlier run was.
        If SuperScriptLvl Mod 2 = 1 And SuperScriptLvl > 2 Then
            Ans = Ans.Insert(CharCount1, "<o>")
            Ans = Ans.Insert(CharCountNumeratorStart, "<O>fogmode,")
        End If

        If InsertQuestion = True Then
            ' Third pass: each apostrophe that is not derivative notation and does not lie inside
            ' an O tag is reported and then wrapped.
            If Ans.IndexOf("'") > -1 Then
                Dim aList As ArrayList = New ArrayList
                Dim Ignore As Boolean
                For CharCount1 = 0 To Ans.Length - 1
                    If Ans.Chars(CharCount1) = "'" Then
                        Ignore = False
                        If CharCount1 > 0 And CharCount1 < Ans.Length - 1 Then
                            ' A letter or apostrophe before it and "(" or another apostrophe after
                            ' it is read as f'(x) or f''(x), so it is skipped.
                            If ((Char.IsLetter(Ans.Chars(CharCount1 - 1)) Or Ans.Chars(CharCount1 - 1) = "'")) And (Ans.Chars(CharCount1 + 1) = "(" Or Ans.Chars(CharCount1 + 1) = "'") Then
                                Ignore = True
                            End If
                        End If
                        If Ignore = False Then
                            If CursorInTag(Ans, CharCount1, False, "O") = False Then
                                AddExplanation(" - The key <C>'<c> is not recognized in this problem")
                                aList.Add(CharCount1)
                            End If
                        End If
                    End If
                Next
                For CharCount1 = 0 To aList.Count - 1
                    ' Each earlier wrap adds 6 characters, so the k-th recorded position shifts by
                    ' 6k. For positions 2 and 5 in "ab'cd'", the second apostrophe now sits at 11;
                    ' "<c>" goes in at 12 and then "<C>" at 11. Inserting "<c>" first keeps the
                    ' opening position valid.
                    Ans = Ans.Insert(aList.Item(CharCount1) + 1 + (CharCount1 * 6), "<c>")
                    Ans = Ans.Insert(aList.Item(CharCount1) + (CharCount1 * 6), "<C>")
                Next
            End If
        End If

        Ans = InsertOTags2(Ans)

        Return Ans
    End Function

    ''' <summary>
    ''' For each "/" it walks left to the numerator's start to insert "&lt;F&gt;", then right to the
    ''' denominator's end to insert "&lt;f&gt;". It then collapses doubled tags and, if asked, adds
    ''' "?" placeholders. Example: "3+1/2" becomes "3+&lt;F&gt;1/2&lt;f&gt;".
    ''' </summary>
    Public Function InsertFTags(ByVal getString As String, Optional ByVal InsertQuestion As Boolean = True, Optional ByVal InputMode As Boolean = False) As String
        Dim Ln As String
        Dim a As Integer
        Dim b As Integer
        Dim y As Integer
        Dim Paren As Integer
        Dim BraceCount As Integer
        Dim TagsEnded As Boolean

        Ln = getString

        ' An empty string is returned as is; the scan below reads Chars(0) unconditionally.
        If Ln = "" Then
            Return Ln
        End If

        '=================================================================
        'MAIN CODE TO INSERT '<F>' tag and end '<f>' tag
        '=================================================================
        a = 0
        Do
            ' getString grows while it is being scanned, so the loop test rereads its length on
            ' every pass.
            If getString.Chars(a) = "/" Then 'Find '/' symbol from front
                Paren = 0
                BraceCount = 0
                TagsEnded = False
                For b = a - 1 To 0 Step -1 'Look backwards from front symbol
                    ' "_", "," and ";" start a new group, so bracket depth found further out no
                    ' longer applies.
                    If getString.Chars(b) = "_" Or getString.Chars(b) = "," Or getString.Chars(b) = ";" Then
                        Paren = 0
                        BraceCount = 0
                    End If
                    If getString.Chars(b) = "(" Then
                        Paren += 1
                        ' An opener left unmatched while walking left encloses the fraction, so
                        ' the numerator starts just after it: "(1/2)" gives "(<F>1/2)".
                        If Paren > 0 Then
                            getString = getString.Insert(b + 1, "<F>")
                            TagsEnded = True
                            Exit For
                        End If
                    ElseIf getString.Chars(b) = "[" Then
                        BraceCount += 1
                        If BraceCount > 0 Then
                            getString = getString.Insert(b + 1, "<F>")
                            TagsEnded = True
                            Exit For
                        End If
                    ElseIf getString.Chars(b) = ")" Then
                        Paren = Paren - 1
                    ElseIf getString.Chars(b) = "]" Then
                        BraceCount = BraceCount - 1
                    ElseIf InStr("+-*=<>\,:;${@ _", getString.Chars(b)) > 0 And Paren = 0 And BraceCount = 0 Then
                        ' An operator at index 0 always puts "<F>" after it, before the "-" and
                        ' ":" exceptions are checked.
                        If b = 0 Then
                            getString = getString.Insert(b + 1, "<F>")
                            TagsEnded = True
                            Exit For
                        End If
                        ' A "-" after "^" or "~" is a sign, not a boundary, so the walk goes on.
                        If getString.Chars(b) = "-" And (getString.Chars(b - 1) = "^" Or getString.Chars(b - 1) = "~") Then
                            Continue For
                        End If
                        If getString.Chars(b) = ":" Then
                            If b > 2 Then
                                ' A ":" with "~" within three characters before it is not a
                                ' boundary. When b <= 2, a ":" is passed over without a decision.
                                If (getString.Chars(b - 1) = "~" Or getString.Chars(b - 2) = "~" Or getString.Chars(b - 3) = "~") Then
                                    Continue For
                                Else
                                    getString = getString.Insert(b + 1, "<F>")
                                    TagsEnded = True
                                    Exit For
                                End If
                            End If
                        Else
                            getString = getString.Insert(b + 1, "<F>")
                            TagsEnded = True
                            Exit For
                        End If
                    End If
                Next b
                If TagsEnded = False Then
                    ' With no boundary found, the numerator runs from the start of the string.
                    getString = getString.Insert(0, "<F>")
                End If
                ' The "<F>" was inserted before index a, so the slash now sits at a + 3.
                a = a + 3 'Step past the "<F>" tag and the slash symbol "/"
                '=================================================================
                'THIS CODE INSERTS THE "<f>" TAG
                '=================================================================
                Paren = 0
                BraceCount = 0
                TagsEnded = False
                For y = a + 1 To getString.Length - 1
                    If getString.Chars(y) = "_" Or getString.Chars(y) = "," Or getString.Chars(y) = ";" Then
                        Paren = 0
                        BraceCount = 0
                    End If
                    If InputMode = True Then
                        ' In input mode, a letter, backtick or "(" right after a digit ends the
                        ' denominator, as in "1/2x" giving "<F>1/2<f>x". The digit must not follow
                        ' "^" within two places, and at least one character must come before it.
                        If (Char.IsLetter(getString.Chars(y)) Or getString.Chars(y) = "`" Or getString.Chars(y) = "(") And Char.IsNumber(getString.Chars(y - 1)) And getString.Chars(y - 2) <> "^" And getString.Chars(y - 3) <> "^" Then
                            If y > a + 1 And Paren = 0 And BraceCount = 0 Then
                                getString = getString.Insert(y, "<f>")
                                TagsEnded = True
                                Exit For
                            End If
                        End If
                    End If
                    If getString.Chars(y) = "(" Then
                        Paren += 1
                    ElseIf getString.Chars(y) = "[" Then
                        BraceCount += 1
                    ElseIf getString.Chars(y) = ")" Then
                        Paren = Paren - 1
                        ' A closer that drops depth below zero belongs to an enclosing group, so
                        ' the denominator ends before it: "(<F>1/2)" gives "(<F>1/2<f>)".
                        If Paren < 0 Then
                            getString = getString.Insert(y, "<f>")
                            TagsEnded = True
                            Exit For
                        End If
                    ElseIf getString.Chars(y) = "]" Then
                        BraceCount = BraceCount - 1
                        If BraceCount < 0 Then
                            getString = getString.Insert(y, "<f>")
                            TagsEnded = True
                            Exit For
                        End If
                    ElseIf InStr("+-*=<>\,:;${@ _%", getString.Chars(y)) > 0 And Paren = 0 And BraceCount = 0 Then
                        If getString.Chars(y) = "-" And (getString.Chars(y - 1) = "^" Or getString.Chars(y - 1) = "~") Then
                            Continue For
                        End If
                        ' A "-" directly after the slash is the denominator's sign and is kept
                        ' inside it.
                        If getString.Chars(y) = "-" And y = a + 1 Then
                            Continue For
                        End If
                        If getString.Chars(y) = ":" Then
                            If y > 2 Then
                                If (getString.Chars(y - 1) = "~" Or getString.Chars(y - 2) = "~" Or getString.Chars(y - 3) = "~") Then
                                    Continue For
                                Else
                                    getString = getString.Insert(y, "<f>")
                                    TagsEnded = True
                                    Exit For
                                End If
                            End If
                        Else
                            getString = getString.Insert(y, "<f>")
                            TagsEnded = True
                            Exit For
                        End If
                    End If
                Next y
                If TagsEnded = False Then
                    ' With no boundary found, the denominator runs to the end of the string.
                    getString = getString.Insert(getString.Length, "<f>")
                End If
                '=================================================================
                a = a + 2 'Step past both the <F> and <f> tags
            End If
            a = a + 1
        Loop While a < getString.Length
        '=================================================================
        '=================================================================

        '=================================================================
        'HANDLES IF THE USER INSERTS "/ratio/" OR "/variable(/xxxx/" in
        'FTEXT
        '=================================================================
        y = 0
        Do
            ' Each pass halves a run of doubled tags, and three passes are made. The collapse
            ' happens only while both "<F><F>" and "<f><f>" are present.
            If InStr(getString, "<F><F>") > 0 And InStr(getString, "<f><f>") > 0 Then
                getString = getString.Replace("<F><F>", "<F>").Replace("<f><f>", "<f>")
            End If
            y += 1
        Loop While y <= 2

        '=================================================================
        'IF ONLY ONE SLASH EXISTS PLACE QUESTION MARK NEXT TO IT
        '=================================================================
        If InsertQuestion = True Then
            'replace <F>/ by <F>?/
            getString = getString.Replace("<F>/", "<F>?/")
            'replace /<f> by /?<f>

            getString = getString.Replace("/<f>", "/?<f>")
            'replace // by /?/
            y = 0

            Do
                ' Replace does not overlap matches, so "///" gives "/?//" on one pass and "/?/?/"
                ' on the next; hence the repeated passes.
                getString = getString.Replace("//", "/?/")
                y += 1
            Loop While y <= 2
        End If

        Return getString
    End Function


    ''' <summary>
    ''' Both the opening and closing markers passed in are either the slash or an F tag. No call
    ''' pairs "&lt;F&gt;" with "&lt;f&gt;".
    ''' </summary>
    Public Function FTagRemoveOutsideParenBrack(ByVal getString As String) As String
        'removes innapropiate XXxxxxx<F>( and )/xxxxxxxxx<f>
        Dim ExpectedString As String = getString


        'For FP: it changes from /(->(?/
        'e.g.:  3/xxxx<F>(5)/xxxxxxxXX-> 3/xxxx<F>?(5)/xxxxxxxxxx 
        Dim Index As Integer
        For Index = 0 To 1 ' This was placed here to make sure that the program picked up all possible F-Tag/()-brack pairs.
            ExpectedString = FixParenBrack(ExpectedString, "/(", ")/")
            ExpectedString = FixParenBrack(ExpectedString, "/[", "]/")
            ExpectedString = FixParenBrack(ExpectedString, "<F>(", ")/")
            ExpectedString = FixParenBrack(ExpectedString, "/(", ")<f>")
            ExpectedString = FixParenBrack(ExpectedString, "<F>[", "]/")
            ExpectedString = FixParenBrack(ExpectedString, "/[", "]<f>")
        Next

        Return ExpectedString

    End Function

    ''' <summary>
    ''' Pairs an &lt;i&gt; or &lt;R&gt; opener with an &lt;r&gt; closer, for both parentheses and
    ''' brackets.
    ''' </summary>
    Public Function RTagRemoveOutsideParenBrack(ByVal getString As String) As String
        'removes innapropiate <i>( and )<r>, <R>( and )<r>
        Dim ExpectedString As String = getString
        ExpectedString = FixParenBrack(ExpectedString, "<i>(", ")<r>")
        ExpectedString = FixParenBrack(ExpectedString, "<i>[", "]<r>")

        ExpectedString = FixParenBrack(ExpectedString, "<R>(", ")<r>")
        ExpectedString = FixParenBrack(ExpectedString, "<R>[", "]<r>")

        Return ExpectedString
    End Function

    ''' <summary>
    ''' Handles only the &lt;E&gt;/&lt;e&gt; pair, for both parentheses and brackets.
    ''' </summary>
    Public Function ETagRemoveOutsideParenBrack(ByVal getString As String) As String
        'removes innapropiate <E>( and )<e>
        Dim ExpectedString As String = getString
        ExpectedString = FixParenBrack(ExpectedString, "<E>(", ")<e>")
        ExpectedString = FixParenBrack(ExpectedString, "<E>[", "]<e>")

        Return ExpectedString
    End Function

End Class
