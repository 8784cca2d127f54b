' Marks how far each operand reaches in a linear math string by inserting paired tags: <F>…<f>
' around the two sides of each "/", <E>…<e> around each exponent after "^", and <R>…<r> around
' each radicand after "~". A radicand can also get an <I>…<i> index, split off at a ":". Each pass
' walks the string once and, at each operator, scans outward one character at a time. It keeps
' depth counters for parentheses, square brackets and the tag pairs it knows, and stops at the
' first unmatched closer or depth-zero operator. Tags from other passes are counted as balanced
' groups, so they limit where a later pass can stop.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms

Partial Public Class clsFprint
#Region "f tag - used by fprint to store string width"
    ''' <summary>
    ''' Wraps both sides of every "/" in &lt;F&gt; and &lt;f&gt;. A backward scan from the slash
    ''' finds where the numerator starts, and a forward scan finds where the denominator ends.
    ''' Example: "a+b/c-d" gets &lt;F&gt; after "+" and &lt;f&gt; before "-", giving
    ''' "a+&lt;F&gt;b/c&lt;f&gt;-d". The string goes through InsertAbs first and AbsCleanup last, so
    ''' both scans work on whatever InsertAbs returns.
    ''' </summary>
    Public Function InsertFTags2(ByVal getString As String) As String
        ' ECount tracks parentheses and RadicandCount tracks square brackets. Each registeredName
        ' counter tracks one tag pair: <R>/<r>, <E>/<e>, <C>/<c>, <X>/<x>, <S>/<s> and <J>/<j>,
        ' whatever the names suggest.
        Dim ECount, RadicandCount, registeredNameintegralCount, registeredNameintegraleCount, registeredNameintegralcCount, registeredNamemixedCount, registeredNameoverCount, registeredNameoverRadicandCount As Integer
        Dim I, J As Integer
        Dim Bool, bool1 As Boolean
        ' The Do loop reads Chars(I) before it tests the length, so empty input has to return
        ' here.
        If getString = "" Then Return ""
        getString = InsertAbs(getString)
        I = 0
        Do
            If getString.Chars(I) = "/" Then
                ' Counters are reset for each slash so that one fraction's scan cannot carry over
                ' into the next.
                ECount = 0
                bool1 = False
                registeredNameintegralCount = 0
                RadicandCount = 0
                registeredNameintegraleCount = 0
                registeredNamemixedCount = 0
                registeredNameintegralcCount = 0
                registeredNameoverCount = 0
                registeredNameoverRadicandCount = 0
                Bool = False
                ' Backward scan over the numerator. Going backwards, a lower-case closing tag
                ' raises its counter and the matching upper-case tag lowers it. A counter below
                ' zero means the slash sits inside that tag pair, so the numerator starts right
                ' after the opening tag.
                For J = I - 1 To 0 Step -1
                    If J - 2 >= 0 Then
                        ' IndexOf from J-2 returning J-2 means the three characters ending at J
                        ' form the tag; J-2 then skips the rest of it before Next steps on.
                        If getString.IndexOf("<R>", J - 2) = J - 2 Then
                            registeredNameoverRadicandCount = registeredNameoverRadicandCount - 1
                            If registeredNameoverRadicandCount < 0 Then
                                Bool = True
                            Else
                                J = J - 2
                                Continue For
                            End If
                        ElseIf getString.IndexOf("<r>", J - 2) = J - 2 Then
                            registeredNameoverRadicandCount = registeredNameoverRadicandCount + 1
                            J = J - 2
                            Continue For
                        ElseIf getString.IndexOf("<E>", J - 2) = J - 2 Then
                            registeredNameintegralCount = registeredNameintegralCount - 1
                            If registeredNameintegralCount < 0 Then
                                Bool = True
                            Else
                                J = J - 2
                                Continue For
                            End If
                        ElseIf getString.IndexOf("<e>", J - 2) = J - 2 Then
                            registeredNameintegralCount = registeredNameintegralCount + 1
                            J = J - 2
                            Continue For
                        ElseIf getString.IndexOf("<C>", J - 2) = J - 2 Then
                            registeredNameintegraleCount = registeredNameintegraleCount - 1
                            If registeredNameintegraleCount < 0 Then
                                Bool = True
                            Else
                                J = J - 2
                                Continue For
                            End If
                        ElseIf getString.IndexOf("<c>", J - 2) = J - 2 Then
                            registeredNameintegraleCount = registeredNameintegraleCount + 1
                            J = J - 2
                            Continue For
                        ElseIf getString.IndexOf("<X>", J - 2) = J - 2 Then
                            registeredNamemixedCount = registeredNamemixedCount - 1
                            If registeredNamemixedCount < 0 Then
                                Bool = True
                            Else
                                J = J - 2
                                Continue For
                            End If
                        ElseIf getString.IndexOf("<x>", J - 2) = J - 2 Then
                            registeredNamemixedCount = registeredNamemixedCount + 1
                            J = J - 2
                            Continue For
                        ElseIf getString.IndexOf("<S>", J - 2) = J - 2 Then
                            registeredNameintegralcCount = registeredNameintegralcCount - 1
                            If registeredNameintegralcCount < 0 Then
                                Bool = True
                            Else
                                J = J - 2
                                Continue For
                            End If
                        ElseIf getString.IndexOf("<s>", J - 2) = J - 2 Then
                            registeredNameintegralcCount = registeredNameintegralcCount + 1
                            J = J - 2
                            Continue For
                        ElseIf getString.IndexOf("<J>", J - 2) = J - 2 Then
                            registeredNameoverCount = registeredNameoverCount - 1
                            If registeredNameoverCount < 0 Then
                                Bool = True
                            Else
                                J = J - 2
                                Continue For
                            End If
                        ElseIf getString.IndexOf("<j>", J - 2) = J - 2 Then
                            registeredNameoverCount = registeredNameoverCount + 1
                            J = J - 2
                            Continue For
                        End If
                        ' Inserting at J+1 puts <F> just after the enclosing opening tag: "<R>x/y"
                        ' becomes "<R><F>x/y".
                        If Bool Then
                            getString = getString.Insert(J + 1, "<F>")
                            bool1 = True
                            Exit For
                        End If
                    End If
                    If J < 0 Then Exit For
                    ' A "(" or "[" with no matching closer inside the numerator is the group that
                    ' holds the fraction, so <F> goes right after it. Closers met on the way lower
                    ' the count, so a complete group such as "(a+b)" goes into the numerator
                    ' whole.
                    If getString.Chars(J) = "(" Then
                        ECount = ECount + 1
                        If ECount > 0 Then
                            getString = getString.Insert(J + 1, "<F>")
                            bool1 = True
                            Exit For
                        End If
                    ElseIf getString.Chars(J) = "[" Then
                        RadicandCount = RadicandCount + 1
                        If RadicandCount > 0 Then
                            getString = getString.Insert(J + 1, "<F>")
                            bool1 = True
                            Exit For
                        End If
                    ElseIf getString.Chars(J) = ")" Then
                        ECount = ECount - 1
                    ElseIf getString.Chars(J) = "]" Then
                        RadicandCount = RadicandCount - 1
                    ElseIf registeredNameintegralCount = 0 And registeredNameintegraleCount = 0 And registeredNameintegralcCount = 0 And registeredNamemixedCount = 0 And registeredNameoverCount = 0 And registeredNameoverRadicandCount = 0 And (InStr("+-*=<>\,:;${@ _", getString.Chars(J)) And (ECount = 0) And (RadicandCount = 0)) Then
                        ' An operator at index 0 gets <F> after it, and the loop ends anyway
                        ' because J is at its last value. A "-" right after "^" or "~" is a sign
                        ' inside an exponent or root, so the scan goes on past it.
                        If J = 0 Then
                            getString = getString.Insert(J + 1, "<F>")
                            bool1 = True
                        ElseIf getString.Chars(J) = "-" And (getString.Chars(J - 1) = "^" Or getString.Chars(J - 1) = "~") Then
                        ElseIf getString.Chars(J) = ":" Then
                            ' A ":" with a "~" in the three characters before it is treated as
                            ' part of a root index and passed over through TheEnd. A ":" at index
                            ' 2 or lower is also passed over, because J > 2 fails.
                            If J > 2 Then
                                If getString.Chars(J - 1) = "~" Or getString.Chars(J - 2) = "~" Or getString.Chars(J - 3) = "~" Then
                                    GoTo TheEnd
                                Else
                                    getString = getString.Insert(J + 1, "<F>")
                                    bool1 = True
                                    Exit For
                                End If
                            End If
                        Else
                            getString = getString.Insert(J + 1, "<F>")
                            bool1 = True
                            Exit For
                        End If
TheEnd:
                    End If
                Next J
                ' If no boundary was found, the numerator runs from the start of the string.
                If bool1 = False Then getString = getString.Insert(0, "<F>")
                I = I + 3
                ECount = 0
                bool1 = False
                registeredNameintegralCount = 0
                RadicandCount = 0
                registeredNameintegraleCount = 0
                registeredNamemixedCount = 0
                registeredNameintegralcCount = 0
                registeredNameoverCount = 0
                registeredNameoverRadicandCount = 0
                Bool = False
                ' The forward scan over the denominator mirrors the backward one. Upper-case tags
                ' open and lower-case tags close. A counter going below zero puts <f> before the
                ' closing tag of the pair that encloses the fraction.
                For J = I + 1 To getString.Length - 1
                    ' After J+2, Next moves J one more step, past the whole three-character tag.
                    If getString.IndexOf("<R>", J) = J Then
                        registeredNameoverRadicandCount = registeredNameoverRadicandCount + 1
                        J = J + 2
                        Continue For
                    ElseIf getString.IndexOf("<r>", J) = J Then
                        registeredNameoverRadicandCount = registeredNameoverRadicandCount - 1
                        If registeredNameoverRadicandCount < 0 Then
                            Bool = True
                        Else
                            J = J + 2
                            Continue For
                        End If
                    ElseIf getString.IndexOf("<E>", J) = J Then
                        registeredNameintegralCount = registeredNameintegralCount + 1
                        J = J + 2
                        Continue For
                    ElseIf getString.IndexOf("<e>", J) = J Then
                        registeredNameintegralCount = registeredNameintegralCount - 1
                        If registeredNameintegralCount < 0 Then
                            Bool = True
                        Else
                            J = J + 2
                            Continue For
                        End If
                    ElseIf getString.IndexOf("<C>", J) = J Then
                        registeredNameintegraleCount = registeredNameintegraleCount + 1
                        J = J + 2
                        Continue For
                    ElseIf getString.IndexOf("<c>", J) = J Then
                        registeredNameintegraleCount = registeredNameintegraleCount - 1
                        If registeredNameintegraleCount < 0 Then
                            Bool = True
                        Else
                            J = J + 2
                            Continue For
                        End If
                    ElseIf getString.IndexOf("<X>", J) = J Then
                        registeredNamemixedCount = registeredNamemixedCount + 1
                        J = J + 2
                        Continue For
                    ElseIf getString.IndexOf("<x>", J) = J Then
                        registeredNamemixedCount = registeredNamemixedCount - 1
                        If registeredNamemixedCount < 0 Then
                            Bool = True
                        Else
                            J = J + 2
                            Continue For
                        End If
                    ElseIf getString.IndexOf("<S>", J) = J Then
                        registeredNameintegralcCount = registeredNameintegralcCount + 1
                        J = J + 2
                        Continue For
                    ElseIf getString.IndexOf("<s>", J) = J Then
                        registeredNameintegralcCount = registeredNameintegralcCount - 1
                        If registeredNameintegralcCount < 0 Then
                            Bool = True
                        Else
                            J = J + 2
                            Continue For
                        End If
                    ElseIf getString.IndexOf("<J>", J) = J Then
                        registeredNameoverCount = registeredNameoverCount + 1
                        J = J + 2
                        Continue For
                    ElseIf getString.IndexOf("<j>", J) = J Then
                        registeredNameoverCount = registeredNameoverCount - 1
                        If registeredNameoverCount < 0 Then
                            Bool = True
                        Else
                            J = J + 2
                            Continue For
                        End If
                    End If
                    If Bool Then
                        getString = getString.Insert(J, "<f>")
                        bool1 = True
                        Exit For
                    ElseIf J > getString.Length - 1 Then
                        Exit For
                    ElseIf getString.Chars(J) = "(" Then
                        ECount = ECount + 1
                    ElseIf getString.Chars(J) = "[" Then
                        RadicandCount = RadicandCount + 1
                    ElseIf getString.Chars(J) = ")" Then
                        ECount = ECount - 1
                        If ECount < 0 Then
                            getString = getString.Insert(J, "<f>")
                            bool1 = True
                            Exit For
                        End If
                    ElseIf getString.Chars(J) = "]" Then
                        RadicandCount = RadicandCount - 1
                        If RadicandCount < 0 Then
                            getString = getString.Insert(J, "<f>")
                            bool1 = True
                            Exit For
                        End If
                    ElseIf registeredNameintegralCount = 0 And registeredNameintegraleCount = 0 And registeredNameintegralcCount = 0 And registeredNamemixedCount = 0 And registeredNameoverCount = 0 And registeredNameoverRadicandCount = 0 And (InStr("+-*=<>\,:;${@ _%", getString.Chars(J)) And (ECount = 0) And (RadicandCount = 0)) Then
                        If getString.Chars(J) = "-" And (getString.Chars(J - 1) = "^" Or getString.Chars(J - 1) = "~") Then
                        ElseIf getString.Chars(J) = "-" And J = I + 1 Then
                            'skip this as the character right before <f> has to be negative.
                        ElseIf getString.Chars(J) = ":" Then
                            ' As in the backward scan, a ":" within three characters after a "~"
                            ' is taken as a root index and does not end the denominator.
                            If J > 2 Then
                                If getString.Chars(J - 1) = "~" Or getString.Chars(J - 2) = "~" Or getString.Chars(J - 3) = "~" Then
                                Else
                                    getString = getString.Insert(J, "<f>")
                                    bool1 = True
                                    Exit For
                                End If
                            End If
                        Else
                            getString = getString.Insert(J, "<f>")
                            bool1 = True
                            Exit For
                        End If
                    End If
                Next J
                ' If no boundary was found, the denominator runs to the end of the string.
                If bool1 = False Then getString = getString.Insert(getString.Length, "<f>")
                I = I + 2
            End If
            I = I + 1
        Loop Until I >= getString.Length
        ' Runs of repeated tags are merged only when both "<F><F>" and "<f><f>" occur. Each
        ' Replace merges non-overlapping pairs, so three passes reduce a run of up to eight tags
        ' (8, 4, 2, 1) to one.
        If InStr(getString, "<F><F>") > 0 And InStr(getString, "<f><f>") > 0 Then
            For I = 0 To 2
                getString = getString.Replace("<F><F>", "<F>").Replace("<f><f>", "<f>")
            Next
        End If
        getString = AbsCleanup(getString)
        Return getString
    End Function
#End Region
#Region "Insert_E_Tags function"
    ''' <summary>
    ''' Wraps the exponent after every "^" in &lt;E&gt; and &lt;e&gt;. It scans forward from the
    ''' caret until it meets an unmatched closer, a separator, a depth-zero operator or a letter not
    ''' right after the caret. A parenthesised exponent is kept whole only when "(" is its first
    ''' character: "^(x+1)*2" gives "^&lt;E&gt;(x+1)&lt;e&gt;*2", while in "^2(x)" the "(" ends the
    ''' exponent after "2". When InsertQuestion is True, empty slots get "?". Carets and empty
    ''' &lt;E&gt;&lt;e&gt; pairs are then removed.
    ''' </summary>
    Public Function InsertETags(ByVal getString As String, Optional ByVal InsertQuestion As Boolean = True) As String
        ' registeredNameintegralcCount tracks "(" and innerParenCount tracks "[". The other
        ' counters track <R>/<r>, <F>/<f> and <I>/<i>, in that order of declaration after the
        ' first.
        Dim innerParenCount, registeredNameintegralCount, registeredNameintegralcCount, registeredNameintegraleCount, registeredNameoverStackCount As Integer
        Dim I, J, map As Integer
        Dim Bool1 As Boolean
        If getString = "" Then Return ""
        I = 0
        Do
            ' A caret in last position is not tagged here; it gets its placeholder later. The
            ' EndsWith test looks at the whole string, not at position I.
            If getString.Chars(I) = "^" And I < getString.Length - 1 And Not getString.EndsWith("^<e>") Then
                getString = getString.Insert(I + 1, "<E>")
                registeredNameintegralcCount = 0
                innerParenCount = 0
                Bool1 = False
                registeredNameintegraleCount = 0
                registeredNameintegralCount = 0
                registeredNameoverStackCount = 0
                I = I + 3
                For J = I + 1 To getString.Length - 1
                    ' <R> and <F> are not skipped, so J stays on their "<". After <I>, and after
                    ' <i> while its counter stays at zero or above, J jumps three places so the
                    ' character after the tag is tested in this same pass. When <i> drives the
                    ' counter negative, J stays on the tag and the test below ends the exponent
                    ' before "<i>".
                    If getString.IndexOf("<R>", J) = J Then
                        registeredNameintegralCount = registeredNameintegralCount + 1
                    ElseIf getString.IndexOf("<r>", J) = J Then
                        registeredNameintegralCount = registeredNameintegralCount - 1
                    ElseIf getString.IndexOf("<F>", J) = J Then
                        registeredNameintegraleCount = registeredNameintegraleCount + 1
                    ElseIf getString.IndexOf("<f>", J) = J Then
                        registeredNameintegraleCount = registeredNameintegraleCount - 1
                    ElseIf getString.IndexOf("<I>", J) = J Then
                        registeredNameoverStackCount = registeredNameoverStackCount + 1
                        J = J + 3
                    ElseIf getString.IndexOf("<i>", J) = J Then
                        registeredNameoverStackCount = registeredNameoverStackCount - 1
                        If registeredNameoverStackCount >= 0 Then J = J + 3
                    End If
                    ' "_", "," and ";" reset every counter, and all three are in the operator list
                    ' below, so the exponent always ends at one of them.
                    If getString.Chars(J) = "_" Or getString.Chars(J) = "," Or getString.Chars(J) = ";" Then
                        registeredNameintegralcCount = 0
                        innerParenCount = 0
                        registeredNameintegraleCount = 0
                        registeredNameintegralCount = 0
                        registeredNameoverStackCount = 0
                    End If
                    ' A "(" at paren depth one that is not the first character of the exponent
                    ' ends it, unless the exponent began with "[" and a bracket is still open, or
                    ' the "(" follows "|". A "(" in first position only adds depth, so its group
                    ' is kept whole.
                    If getString.Chars(J) = "(" Then
                        registeredNameintegralcCount = registeredNameintegralcCount + 1
                        If J > I + 1 And registeredNameintegralcCount = 1 And (getString.Chars(I + 1) <> "[" Or innerParenCount = 0) And getString.Chars(J - 1) <> "|" Then 'logic changed to disregard "|"
                            getString = getString.Insert(J, "<e>")
                            Bool1 = True
                            Exit For
                        End If
                    ElseIf getString.Chars(J) = ")" Then
                        registeredNameintegralcCount = registeredNameintegralcCount - 1
                        If registeredNameintegralcCount < 0 Then
                            getString = getString.Insert(J, "<e>")
                            Bool1 = True
                            Exit For
                        End If
                    ElseIf getString.Chars(J) = "[" Then
                        innerParenCount = innerParenCount + 1
                        If J > I + 1 And innerParenCount = 1 And (getString.Chars(I + 1) <> "(" Or registeredNameintegralcCount = 0) Then
                            getString = getString.Insert(J, "<e>")
                            Bool1 = True
                            Exit For
                        End If
                    ElseIf getString.Chars(J) = "]" Then
                        innerParenCount = innerParenCount - 1
                        If innerParenCount < 0 Then
                            getString = getString.Insert(J, "<e>")
                            Bool1 = True
                            Exit For
                        End If
                    ElseIf J = I + 1 And (getString.Chars(J) = "-" Or Char.IsLetter(getString.Chars(J)) Or getString.Chars(J) = "`") Then
                        'skip this as the character right before <e> must be negative number, letter or '(hidden multiplication sign used for a.m.tag)
                    ElseIf J = I + 2 And Char.IsLetter(getString.Chars(J)) And getString.Chars(J - 1) = "-" Then
                        'skip this as the character right before <e> must be negative number, letter or '(hidden multiplication sign used for a.m.tag)
                    ElseIf (registeredNameintegraleCount < 0 Or registeredNameoverStackCount < 0 Or registeredNameintegralCount < 0) Or ((Char.IsLetter(getString.Chars(J)) And getString.Chars(J - 1) <> "^") Or InStr("+-*=<>/\${@,; _`:", getString.Chars(J))) And registeredNameintegralcCount = 0 And innerParenCount = 0 Then
                        ' Reaching this point means a negative tag counter, a depth-zero operator
                        ' or a letter not right after "^" has ended the exponent. A leading "-",
                        ' letter or "`", and a letter right after a leading "-", were passed over
                        ' above. So "^-x+1" gives "^<E>-x<e>+1" and "^xy" gives "^<E>x<e>y".
                        getString = getString.Insert(J, "<e>")
                        ' When the exponent stops right before a letter and the character before
                        ' the new <e> is "?", that "?" is removed.
                        If Char.IsLetter(getString.Chars(J + 3)) Then If getString.Chars(J - 1) = "?" Then getString = getString.Remove(J - 1, 1)
                        Bool1 = True
                        Exit For
                    End If
                Next J
                ' If no stop was found, the exponent runs to the end of the string.
                If Bool1 = False Then getString = getString.Insert(getString.Length, "<e>")
            End If
            I = I + 1
        Loop Until I >= getString.Length
        ' Placeholder pass. An empty "<E><e>" after a caret becomes "<E>?<e>". A caret whose
        ' previous character is an operator or opening bracket gets "?" before it as its base. A
        ' caret right after "<r>" is left alone, since ">" is in the list but a root counts as a
        ' base. map holds the index past the inserted text, so the loop resumes after it.
        If InsertQuestion Then
            For I = 0 To getString.Length - 1
                ' Only carets with at least six characters after them are checked, which keeps
                ' Substring(I + 1, 6) in range.
                If getString.Length - 1 >= I + 6 Then
                    If getString.Chars(I) = "^" Then
                        map = I
                        If getString.Substring(I + 1, 6) = "<E><e>" Then
                            getString = getString.Insert(I + 4, "?")
                            map = map + 6
                        End If
                        If I > 0 Then
                            If InStr("+-*/.([<=$>", getString.Chars(I - 1)) Then
                                Bool1 = False
                                If I > 2 Then If getString.Substring(I - 3, 3) = "<r>" Then Bool1 = True
                                If Bool1 = False Then
                                    getString = getString.Insert(I, "?")
                                    map = map + 1
                                End If
                            End If
                        End If
                        I = map
                    End If
                End If
            Next I
            ' A lone minus as the exponent gets "?" after the sign. A trailing caret was never
            ' tagged by the main loop, so it gets a whole "<E>?<e>".
            getString = getString.Replace("<E>-<e>", "<E>-?<e>")
            If getString.EndsWith("^") Then getString = getString & "<E>?<e>"
        End If
        'do not replace "^" with "+"!
        Dim dummyString As String = getString.Replace("^", "").Replace("<E><e>", "")
        ' Carets are dropped because the tags now mark the exponents, and any empty <E><e> pairs
        ' still present are dropped too. With isChemistry set, a "?" between a trailing "+" or "-"
        ' and a ")" that ends an exponent is removed, along with an "&" after the ")".
        If isChemistry Then
            'for chemistry only
            dummyString = dummyString.Replace("+?)<e>", "+)<e>")
            dummyString = dummyString.Replace("+?)&<e>", "+)<e>")
            dummyString = dummyString.Replace("+?)&<e>", "+)<e>")
            dummyString = dummyString.Replace("-?)<e>", "-)<e>")
            dummyString = dummyString.Replace("-?)&<e>", "-)<e>")
            dummyString = dummyString.Replace("-?)&<e>", "-)<e>")
        End If
        dummyString = ETagRemoveOutsideParenBrack(dummyString)
        Return dummyString
    End Function
#End Region
#Region "Insert_R_Tags function"
    ''' <summary>
    ''' Wraps the radicand after every "~" in &lt;R&gt; and &lt;r&gt;. Unlike the exponent scan, a
    ''' parenthesis or bracket group anywhere in the radicand is kept whole. The radicand closes
    ''' right after the closer that brings depth back to zero: "~(x+1)+2" gives
    ''' "~&lt;R&gt;(x+1)&lt;r&gt;+2". Text before a ":" in the radicand is moved into
    ''' &lt;I&gt;…&lt;i&gt;, so "~3:x" gives "~&lt;R&gt;&lt;I&gt;3&lt;i&gt;x&lt;r&gt;".
    ''' </summary>
    Public Function InsertRTags(ByVal getString As String, Optional ByVal InsertQuestion As Boolean = True) As String
        ' EParenCount tracks "(" and registeredNameintegralCount tracks "[".
        ' registeredNamemixedCount tracks <F>/<f> and registeredNameoverStackCount tracks <I>/<i>.
        Dim EParenCount, registeredNameintegralCount, registeredNamemixedCount, registeredNameoverStackCount As Integer
        Dim I, HOld, why, LOld As Integer
        Dim hatString As String
        Dim Bool1 As Boolean
        If getString = "" Then Return ""
        I = 0
        Do
            ' A "~" in last position is left for the placeholder pass. While the whole string ends
            ' with "~<r>", no root is tagged.
            If getString.Chars(I) = "~" And I < getString.Length - 1 Then
                If getString.EndsWith("~<r>") Then
                Else
                    getString = getString.Insert(I + 1, "<R>")
                    registeredNameintegralCount = 0
                    EParenCount = 0
                    Bool1 = False
                    registeredNamemixedCount = 0
                    registeredNameoverStackCount = 0
                    I = I + 3
                    ' HOld and LOld mark where the radicand starts and, after the scan, where its
                    ' end tag goes; the index split below uses both.
                    HOld = I + 1
                    LOld = I + 1
                    ' After <I> or <i>, why jumps three places so the character after the tag is
                    ' tested in this same pass. ":" is not a stop character, so an index stays
                    ' inside the radicand until the split below.
                    For why = I + 1 To getString.Length - 1
                        If getString.IndexOf("<F>", why) = why Then
                            registeredNamemixedCount = registeredNamemixedCount + 1
                        ElseIf getString.IndexOf("<f>", why) = why Then
                            registeredNamemixedCount = registeredNamemixedCount - 1
                        ElseIf getString.IndexOf("<I>", why) = why Then
                            registeredNameoverStackCount = registeredNameoverStackCount + 1
                            why = why + 3
                        ElseIf getString.IndexOf("<i>", why) = why Then
                            registeredNameoverStackCount = registeredNameoverStackCount - 1
                            why = why + 3
                        End If
                        ' "_" and "," reset the counters, and both are in the stop list, so the
                        ' radicand always ends at them. ";" stops it too but does not reset
                        ' anything.
                        If getString.Chars(why) = "_" Or getString.Chars(why) = "," Then
                            registeredNameintegralCount = 0
                            EParenCount = 0
                            registeredNamemixedCount = 0
                            registeredNameoverStackCount = 0
                        End If
                        ' And binds tighter than Or. A ")" closing the outermost parenthesis with
                        ' no bracket open, or a "]" closing the outermost bracket with no
                        ' parenthesis open, puts <r> after the closer. That keeps the group inside
                        ' the radicand, and LOld records the closer's position.
                        If getString.Chars(why) = ")" And EParenCount = 1 And registeredNameintegralCount = 0 Or getString.Chars(why) = "]" And registeredNameintegralCount = 1 And EParenCount = 0 Then
                            getString = getString.Insert(why + 1, "<r>")
                            LOld = why
                            Bool1 = True
                            Exit For
                        End If
                        If getString.Chars(why) = "(" Then
                            EParenCount = EParenCount + 1
                        ElseIf getString.Chars(why) = ")" Then
                            EParenCount = EParenCount - 1
                            If EParenCount < 0 Then
                                getString = getString.Insert(why, "<r>")
                                LOld = why
                                Bool1 = True
                                Exit For
                            End If
                        ElseIf getString.Chars(why) = "[" Then
                            registeredNameintegralCount = registeredNameintegralCount + 1
                        ElseIf getString.Chars(why) = "]" Then
                            registeredNameintegralCount = registeredNameintegralCount - 1
                            If registeredNameintegralCount < 0 Then
                                getString = getString.Insert(why, "<r>")
                                LOld = why
                                Bool1 = True
                                Exit For
                            End If
                        ElseIf (why = I + 1 Or getString.Chars(why - 1) = ":" Or getString.Chars(why - 1) = "^") And getString.Chars(why) = "-" Then
                            'skip this as the character right before <r> must be negative
                        ElseIf (registeredNamemixedCount < 0 Or registeredNameoverStackCount < 0) Or (InStr("+-*=<>/\${@,; _", getString.Chars(why)) And EParenCount = 0 And registeredNameintegralCount = 0) Then
                            ' A minus at the start, or after ":" or "^", is a sign and was passed
                            ' over above. Otherwise a negative tag counter or a depth-zero
                            ' operator ends the radicand before the current character.
                            getString = getString.Insert(why, "<r>")
                            LOld = why
                            Bool1 = True
                            Exit For
                        End If
                    Next why
                    ' If no stop was found, <r> is appended and LOld points at its "<".
                    If Bool1 = False Then
                        getString = getString.Insert(getString.Length, "<r>")
                        LOld = getString.Length - 3
                    End If
                    hatString = ""
                    ' IndexOf searches the LOld - HOld characters from HOld, that is, only inside
                    ' this radicand. HOld moves past each "~" met on the way, so only the text
                    ' after the last "~" before the ":" becomes the index.
                    If getString.IndexOf(":", HOld, LOld - HOld) > -1 Then
                        For why = HOld To LOld
                            If getString.Chars(why) = ":" Then Exit For
                            If getString.Chars(why) = "~" Then
                                hatString = ""
                                HOld = why + 1
                            Else
                                hatString = hatString & getString.Chars(why)
                            End If
                        Next why
                        ' Removes the index text and its ":" and reinserts the text wrapped in
                        ' <I>…<i>. For "~<R>3:x<r>" this gives "~<R><I>3<i>x<r>".
                        getString = getString.Remove(HOld, hatString.Length + 1)
                        hatString = "<I>" & hatString & "<i>"
                        getString = getString.Insert(HOld, hatString)
                    End If
                End If
            End If
            I = I + 1
        Loop Until I >= getString.Length
        ' Placeholder pass. "?" goes into an empty radicand, after a lone minus, into a trailing
        ' "~", into an index with no radicand ("<i><r>") and into an empty index ("<I><i>").
        If InsertQuestion Then
            For I = 0 To getString.Length - 1
                If getString.Length - 1 >= I + 6 Then
                    If getString.Chars(I) = "~" And getString.Substring(I + 1, 6) = "<R><r>" Then
                        getString = getString.Insert(I + 4, "?")
                        I = I + 6
                    End If
                End If
            Next I
            getString = getString.Replace("<R>-<r>", "<R>-?<r>")
            If getString.EndsWith("~") Then getString = getString & "<R>?<r>"
            getString = getString.Replace("<i><r>", "<i>?<r>")
            getString = getString.Replace("<I><i>", "<I>?<i>")
        End If
        ' hatString is reused for the result. "~" characters and any empty <R><r> pairs are
        ' dropped before the final RTagRemoveOutsideParenBrack step.
        hatString = getString.Replace("~", "").Replace("<R><r>", "")
        hatString = RTagRemoveOutsideParenBrack(hatString)
        Return hatString
    End Function
#End Region
End Class
