' These members check a typed answer string that uses single-letter tags written as "<X>"
' (uppercase letter opens, lowercase closes) and "_" as a segment separator, and they report
' problems through AddExplanation. InsertCTags walks the string with a stack of open "|", "(" and
' "[" and marks each mismatched character with "<C>"…"<c>". It also marks each "?" and then passes
' its result to CheckAllowed, which marks characters that are not in AllowedKeyString.
' CheckFinalString appends "?" to any segment that ends unfinished, so that a later InsertCTags
' call would mark it as a missing value. InsertAbs adds "(" after each opening "|" and ")" before
' each closing one, and AbsCleanup removes them again. CursorInTag tells whether a cursor position
' lies between a tag opener and its closer.
Partial Public Class clsFprint

    Private Function CheckAllowed(ByVal getString As String) As String
    'If the Answer contains a symbol that is not allowed in the problem then
    'mark it with question marks
        Dim AllowedStringStart As String, AllowedStartSplit() As String, AllowedStartPointer As Integer
        Dim AllowedChecker As Object, InputKeyPointer As Integer
        Dim ConvertedAnswer As String, UnallowedList As ArrayList, InputKeyUsed As Boolean
        Dim TotTagsNotClosed As Integer, UnallowedPointer As Integer, UnallowedUnder As Integer
        Dim AllowedPrPointer As Integer, AllowedPrSplit() As String

        ' When spaces are stripped, every index collected below refers to the space-free string,
        ' not to the caller's input.
        If allowSpaces = False Then
            ConvertedAnswer = getString.Replace(" ", "")
        Else
            ConvertedAnswer = getString
        End If

        ' Each semicolon-separated phrase is wrapped in "<K>"…"<k>" so the scan below skips its
        ' characters while the K counter is positive. The markers are only stripped at the end,
        ' after the "<C>" tags have been placed, so the recorded indices stay valid.
        If AllowedPhrases.Length > 0 Then
            AllowedPrSplit = AllowedPhrases.Split(";")
            For AllowedPrPointer = 0 To AllowedPrSplit.Length - 1
                ConvertedAnswer = ConvertedAnswer.Replace(AllowedPrSplit(AllowedPrPointer), "<K>" & AllowedPrSplit(AllowedPrPointer) & "<k>")
            Next
        End If

        ' The scan starts after the first entry of AllowedBegin (in list order) that the answer
        ' starts with, or after "&" plus that entry. For example, with "f=;y=" and answer "y=3x"
        ' the scan starts at index 2, so "y=" is never checked.
        AllowedStringStart = AllowedBegin
        AllowedStartSplit = AllowedStringStart.Split(";")

        ' Upper-case letters that count as tag letters when they sit between "<" and ">"; "I" and
        ' "K" are always included.
        AllowedChecker = AllTagStr & "IK"
        UnallowedList = New ArrayList 'This array list will hold any symbol that is not allowed
        InputKeyPointer = 0
        For AllowedStartPointer = 0 To AllowedStartSplit.Length - 1
            If ConvertedAnswer.StartsWith(AllowedStartSplit(AllowedStartPointer)) Then
                InputKeyPointer = InputKeyPointer + AllowedStartSplit(AllowedStartPointer).Length
                Exit For
            ElseIf ConvertedAnswer.StartsWith("&" & AllowedStartSplit(AllowedStartPointer)) Then
                InputKeyPointer = InputKeyPointer + AllowedStartSplit(AllowedStartPointer).Length + 1
                Exit For
            End If
        Next

        TotTagsNotClosed = 0
        For UnallowedPointer = InputKeyPointer To ConvertedAnswer.Length - 1
            If AllowedKeyString.IndexOf(ConvertedAnswer(UnallowedPointer)) = -1 Then
                InputKeyUsed = False
                ' A character is only taken as a tag letter when it has a "<" before it and a ">"
                ' after it. The bounds test keeps both neighbour lookups inside the string.
                If UnallowedPointer > 0 And UnallowedPointer + 1 < ConvertedAnswer.Length Then
                    If ConvertedAnswer(UnallowedPointer - 1) = "<" And ConvertedAnswer(UnallowedPointer + 1) = ">" Then
                        ' The letter is compared upper-cased so that closing letters such as "k"
                        ' match the list too.
                        If AllowedChecker.IndexOf(ConvertedAnswer.ToUpper()(UnallowedPointer)) > -1 Then
                            InputKeyUsed = True
                            ' "<K>" raises and "<k>" lowers the count, so characters inside an
                            ' allowed phrase are not flagged while it is above zero.
                            If ConvertedAnswer(UnallowedPointer) = "K" Then
                                TotTagsNotClosed = TotTagsNotClosed + 1
                            ElseIf ConvertedAnswer(UnallowedPointer) = "k" Then
                                TotTagsNotClosed = TotTagsNotClosed - 1
                            End If
                        End If
                    End If
                End If

                If InputKeyUsed = False And TotTagsNotClosed = 0 Then
                    AddExplanation(" - The key <C>" & ConvertedAnswer(UnallowedPointer) & "<c> is not recognized in this problem")
                    UnallowedList.Add(UnallowedPointer)
                End If
            End If
        Next

        ' Each pair of tags adds 6 characters, so the nth recorded index (counting from 0) is
        ' shifted by n*6; this works because the indices were collected in ascending order. "<c>"
        ' goes in after the character first so that inserting "<C>" before it does not move it.
        ' Example: indices 2 and 5 in "ab#de$" become "ab<C>#<c>de$", and "$" is then at 5+6=11.
        For UnallowedUnder = 0 To UnallowedList.Count - 1
            ConvertedAnswer = ConvertedAnswer.Insert(UnallowedList.Item(UnallowedUnder) + 1 + (UnallowedUnder * 6), "<c>")
            ConvertedAnswer = ConvertedAnswer.Insert(UnallowedList.Item(UnallowedUnder) + (UnallowedUnder * 6), "<C>")
        Next

        ConvertedAnswer = ConvertedAnswer.Replace("<K>", "").Replace("<k>", "")
        Return ConvertedAnswer
    End Function

    ''' <summary>
    ''' Splits the answer on "_" and appends "?" to each segment that ends unfinished or leaves "|",
    ''' "(" or "[" open. Counts restart after "=", "$" or a "&lt;"/"&gt;" that is not part of a tag,
    ''' so each side of a relation is judged on its own.
    ''' </summary>
    Public Function CheckFinalString(ByVal getString As String) As String
    'checks for incorrect statements that need a value between them
        Dim TotAbs As Integer, TotParen As Integer, TotBrack As Integer
        Dim ArrayPointer As Integer, PU As Integer, SplitArray() As String
        Dim ConvertedAnswer As String, NeedToAdd As Boolean

        ' A trailing "_" would give an empty last segment; adding "?" makes that segment a visible
        ' placeholder instead.
        If getString.EndsWith("_") Then getString += "?"
        SplitArray = getString.Split("_")

        For ArrayPointer = 0 To SplitArray.Length - 1
            TotAbs = 0
            TotParen = 0
            TotBrack = 0
            For PU = 0 To SplitArray(ArrayPointer).Length - 1
                If SplitArray(ArrayPointer)(PU) = "(" Then
                    TotParen = TotParen + 1
                ElseIf SplitArray(ArrayPointer)(PU) = ")" Then
                    TotParen = TotParen - 1
                ElseIf SplitArray(ArrayPointer)(PU) = "[" Then
                    TotBrack = TotBrack + 1
                ElseIf SplitArray(ArrayPointer)(PU) = "]" Then
                    TotBrack = TotBrack - 1
                ElseIf SplitArray(ArrayPointer)(PU) = "|" Then
                    TotAbs = TotAbs + 1
                ElseIf SplitArray(ArrayPointer)(PU) = "=" Then
                    TotAbs = 0
                    TotParen = 0
                    TotBrack = 0
                ElseIf SplitArray(ArrayPointer)(PU) = "$" Then
                    TotAbs = 0
                    TotParen = 0
                    TotBrack = 0
                ElseIf SplitArray(ArrayPointer)(PU) = ">" Then
                    If PU > 1 Then
                        If Me.TagStr.IndexOf(SplitArray(ArrayPointer)(PU - 1).ToString.ToUpper) = -1 Or _
                            SplitArray(ArrayPointer)(PU - 2) <> "<" Then
                            TotAbs = 0
                            TotParen = 0
                            TotBrack = 0
                        End If
                    Else
                        TotAbs = 0
                        TotParen = 0
                        TotBrack = 0
                    End If
                ElseIf SplitArray(ArrayPointer)(PU) = "<" Then
                    ' Mirror of the ">" test for a "<": the letter must follow it and ">" must be
                    ' two places on, and the length test keeps PU+2 in range.
                    If PU < SplitArray(ArrayPointer).Length - 2 Then
                        If Me.TagStr.IndexOf(SplitArray(ArrayPointer)(PU + 1).ToString.ToUpper) = -1 Or _
                            SplitArray(ArrayPointer)(PU + 2) <> ">" Then
                            TotAbs = 0
                            TotParen = 0
                            TotBrack = 0
                        End If
                    Else
                        TotAbs = 0
                        TotParen = 0
                        TotBrack = 0
                    End If
                End If
            Next
            NeedToAdd = False
            ' Only the first matching reason applies to a segment. ">=" and "<=" are listed
            ' because those segments end in "=", which is not itself in the list of trailing
            ' characters.
            If SplitArray(ArrayPointer).EndsWith(".") Then
                AddExplanation(" - Please enter a number after the decimal point")
                NeedToAdd = True
            ElseIf SplitArray(ArrayPointer).EndsWith("$") Or SplitArray(ArrayPointer).EndsWith("<") Or SplitArray(ArrayPointer).EndsWith(">") Or _
                SplitArray(ArrayPointer).EndsWith(":") Or SplitArray(ArrayPointer).EndsWith("+") Or SplitArray(ArrayPointer).EndsWith("-") Or _
                SplitArray(ArrayPointer).EndsWith("*") Or SplitArray(ArrayPointer).EndsWith("{") Or SplitArray(ArrayPointer).EndsWith(",") Or _
                SplitArray(ArrayPointer).EndsWith(">=") Or SplitArray(ArrayPointer).EndsWith("<=") Then
                NeedToAdd = True
            ElseIf (SplitArray(ArrayPointer).EndsWith("U") Or SplitArray(ArrayPointer).EndsWith("O")) And isChemistry = False Then
                NeedToAdd = True
            ElseIf TotAbs Mod 2 = 1 Then
                AddExplanation(" - The <C>|<c> needs a closing <C>|<c>")
                NeedToAdd = True
            ElseIf TotParen > 0 Then
                ' A single unclosed "(" is accepted, with no "?", when the segment contains "G[",
                ' "M[" or "P["; the empty Then branch is that acceptance.
                If TotParen = 1 And (SplitArray(ArrayPointer).IndexOf("G[") > -1 Or SplitArray(ArrayPointer).IndexOf("M[") > -1 _
                    Or SplitArray(ArrayPointer).IndexOf("P[") > -1) Then
                Else
                    AddExplanation(" - The <C>(<c> needs a closing <C>)<c>")
                    NeedToAdd = True
                End If
            ElseIf TotBrack > 0 Then
                If TotBrack = 1 And (SplitArray(ArrayPointer).IndexOf("G[") > -1 Or SplitArray(ArrayPointer).IndexOf("M[") > -1 _
                    Or SplitArray(ArrayPointer).IndexOf("P[") > -1) Then
                Else
                    ' Two unclosed "[" are also accepted when the segment starts with "B[" and
                    ' contains "M[".
                    If TotBrack = 2 And SplitArray(ArrayPointer).IndexOf("M[") > -1 And SplitArray(ArrayPointer).StartsWith("B[") Then
                    Else
                        AddExplanation(" - The <C>[<c> needs a closing <C>]<c>")
                        NeedToAdd = True
                    End If
                End If
            End If

            ' ConvertedAnswer starts as Nothing, which VB string concatenation treats as empty.
            ' The "_" separators are put back between segments.
            If NeedToAdd = True Then
                ConvertedAnswer += SplitArray(ArrayPointer) & "?"
            Else
                ConvertedAnswer += SplitArray(ArrayPointer)
            End If

            If ArrayPointer < SplitArray.Length - 1 Then ConvertedAnswer += "_"
        Next

        Return ConvertedAnswer
    End Function

    ''' <summary>
    ''' Adds "(" after every opening "|" and ")" before every closing one, telling them apart by
    ''' counting "|" since the last "_", "=", "$" or non-tag "&lt;"/"&gt;". Example: "|x|+2" becomes
    ''' "|(x)|+2". The loop reads position 0 before testing the length, so the input must be
    ''' non-empty.
    ''' </summary>
    Public Function InsertAbs(ByVal getString As String) As String
        Dim TotAbs As Integer, CurPointer As Integer
        Dim ConvertedAnswer As String
        'This function is used to automatically add parenthesis around the argument
        'of an absolute value when the "(" is not entered when inputting the expression
        ConvertedAnswer = getString
        CurPointer = 0
        TotAbs = 0
        Do
            If ConvertedAnswer(CurPointer) = "|" Then
                If TotAbs Mod 2 = 0 Then
                    ' Each pointer bump skips the character just inserted, so it is not scanned
                    ' again.
                    ConvertedAnswer = ConvertedAnswer.Insert(CurPointer + 1, "(")
                    CurPointer += 1
                Else
                    ConvertedAnswer = ConvertedAnswer.Insert(CurPointer, ")")
                    CurPointer += 1
                End If
                TotAbs += 1
            ElseIf ConvertedAnswer(CurPointer) = "<" Then
                If CurPointer < ConvertedAnswer.Length - 2 Then
                    If Me.TagStr.IndexOf(ConvertedAnswer(CurPointer + 1).ToString.ToUpper) = -1 Or _
                        ConvertedAnswer(CurPointer + 2) <> ">" Then TotAbs = 0
                Else
                    TotAbs = 0
                End If
            ElseIf ConvertedAnswer(CurPointer) = ">" Then
                If CurPointer > 1 Then
                    If Me.TagStr.IndexOf(ConvertedAnswer(CurPointer - 1).ToString.ToUpper) = -1 Or _
                        ConvertedAnswer(CurPointer - 2) <> "<" Then TotAbs = 0
                Else
                    TotAbs = 0
                End If
            ElseIf ConvertedAnswer(CurPointer) = "_" Or ConvertedAnswer(CurPointer) = "=" Or ConvertedAnswer(CurPointer) = "$" Then
                TotAbs = 0
            End If
            CurPointer += 1
        Loop Until CurPointer >= ConvertedAnswer.Length

        InsertAbs = ConvertedAnswer
    End Function

    ''' <summary>
    ''' Undoes InsertAbs. After an opening "|" it removes the next character whatever it is, and
    ''' before a closing "|" it removes a ")" if one is there. Example: "|(x)|" becomes "|x|". As in
    ''' InsertAbs, the input must be non-empty.
    ''' </summary>
    Public Function AbsCleanup(ByVal getString As String) As String
        'Remove multiple | signs
        Dim TotAbs As Integer, CurPointer As Integer
        Dim ConvertedAnswer As String

        ConvertedAnswer = getString
        CurPointer = 0
        TotAbs = 0
        Do
            If ConvertedAnswer(CurPointer) = "|" Then
                If TotAbs Mod 2 = 0 Then
                    ConvertedAnswer = ConvertedAnswer.Remove(CurPointer + 1, 1)
                Else
                    If ConvertedAnswer(CurPointer - 1) = ")" Then
                        ConvertedAnswer = ConvertedAnswer.Remove(CurPointer - 1, 1)
                        ' Stepping back keeps the pointer on the closing "|", which has moved one
                        ' place left.
                        CurPointer -= 1
                    End If
                End If
                TotAbs += 1
            ElseIf ConvertedAnswer.IndexOf("<N>") = CurPointer Then
                TotAbs = 0
                CurPointer += 2
            ElseIf ConvertedAnswer(CurPointer) = "=" Or ConvertedAnswer(CurPointer) = "$" Then
                TotAbs = 0
            ElseIf ConvertedAnswer(CurPointer) = ">" Then
                If CurPointer > 1 Then
                    If Me.TagStr.IndexOf(ConvertedAnswer(CurPointer - 1).ToString.ToUpper) = -1 Or _
                        ConvertedAnswer(CurPointer - 2) <> "<" Then TotAbs = 0
                Else
                    TotAbs = 0
                End If
            ElseIf ConvertedAnswer(CurPointer) = "<" Then
                If CurPointer < ConvertedAnswer.Length - 2 Then
                    If Me.TagStr.IndexOf(ConvertedAnswer(CurPointer + 1).ToString.ToUpper) = -1 Or _
                        ConvertedAnswer(CurPointer + 2) <> ">" Then TotAbs = 0
                Else
                    TotAbs = 0
                End If
            End If
            CurPointer += 1
        Loop Until CurPointer >= ConvertedAnswer.Length

        Return ConvertedAnswer
    End Function

    ''' <summary>
    ''' Checks pairing within each "_" segment, using TTags as a stack of open "|", "(" and "[" and
    ''' recording in SpotTags the position of each character at fault. It then wraps those
    ''' characters in "&lt;C&gt;"…"&lt;c&gt;" and passes the result to CheckAllowed. Each "?" is
    ''' expanded first, so all recorded positions refer to the expanded string.
    ''' </summary>
    Public Function InsertCTags(ByVal getString As String) As String
        Dim CurPointer As Integer, TotDecimals As Integer, TTags As ArrayList
        Dim ConvertedAnswer As String, LoopBack As Integer, SpotTags As ArrayList
        Dim TotAbs As Boolean, ParenInParen As Boolean 'For inserting tags for {|...|

        ConvertedAnswer = getString

        If ConvertedAnswer.IndexOf("?") > -1 Then
            ConvertedAnswer = ConvertedAnswer.Replace("?", "<C>?<c>")
            AddExplanation(" - A value is needed at <C>?<c>")
        End If

        TTags = New ArrayList
        TotAbs = False
        SpotTags = New ArrayList
        ParenInParen = False

        For CurPointer = 0 To ConvertedAnswer.Length - 1
            ' TotDecimals counts "." within one run of digits and dots; any other character resets
            ' it. In "1.2.3" the second "." (index 3) is flagged.
            If ConvertedAnswer(CurPointer) <> "." And Char.IsNumber(ConvertedAnswer(CurPointer)) = False Then TotDecimals = 0
            'Check for obvious error when the amount of characters do not compare
            If ConvertedAnswer(CurPointer) = "|" Then
                ' While TotAbs is True a "|" has been pushed and not popped, so the stack cannot
                ' be empty here. If a "(" or "[" is still open above it, the closing "|" is marked
                ' and the "|" stays on the stack.
                If TotAbs = True Then
                    TotAbs = False
                    If TTags.Item(TTags.Count - 1) <> "|" Then
                        AddExplanation(" - The <C>|<c> is outside the opening <C>|<c>")
                        SpotTags.Add(CurPointer)
                    Else
                        TTags.RemoveAt(TTags.Count - 1)
                    End If
                Else
                    TotAbs = True
                    TTags.Add("|")
                End If
            ElseIf ConvertedAnswer(CurPointer) = "(" Then
                ParenInParen = False
                ' A "(" right after an opening "|", or a ")" right before a closing "|", is not
                ' tracked. This lets the "|(x)|" form produced by InsertAbs pair as a single
                ' absolute value.
                If CurPointer > 0 Then If ConvertedAnswer(CurPointer - 1) = "|" And TotAbs = True Then ParenInParen = True
                If ParenInParen = False Then TTags.Add("(")
            ElseIf ConvertedAnswer(CurPointer) = ")" Then
                ParenInParen = False
                If CurPointer < ConvertedAnswer.Length - 1 Then If ConvertedAnswer(CurPointer + 1) = "|" And TotAbs = True Then ParenInParen = True
                If ParenInParen = False Then
                    If TTags.Count = 0 Then
                        AddExplanation(" - The <C>)<c> needs an opening <C>(<c>")
                        SpotTags.Add(CurPointer)
                    ElseIf TTags.Item(TTags.Count - 1) <> "(" Then
                        AddExplanation(" - The <C>)<c> needs an opening <C>(<c>")
                        SpotTags.Add(CurPointer)
                    Else
                        TTags.RemoveAt(TTags.Count - 1)
                    End If
                End If
            ElseIf ConvertedAnswer(CurPointer) = "[" Then
                TTags.Add("[")
            ElseIf ConvertedAnswer(CurPointer) = "]" Then
                If TTags.Count = 0 Then
                    AddExplanation(" - The <C>]<c> needs an opening <C>[<c>")
                    SpotTags.Add(CurPointer)
                ElseIf TTags.Item(TTags.Count - 1) <> "[" Then
                    AddExplanation(" - The <C>]<c> needs an opening <C>[<c>")
                    SpotTags.Add(CurPointer)
                Else
                    TTags.RemoveAt(TTags.Count - 1)
                End If
            ElseIf ConvertedAnswer(CurPointer) = "." Then
                TotDecimals += 1
                If TotDecimals > 1 Then
                    AddExplanation(" - There are too many decimal points in the expression")
                    SpotTags.Add(CurPointer)
                End If
            ElseIf ConvertedAnswer(CurPointer) = "=" Or ConvertedAnswer(CurPointer) = "$" Then
                ' An "=" or "$" with anything still open is marked once, and the stack is cleared
                ' so the right side is checked from scratch.
                If TTags.Count > 0 Then
                    AddExplanation(" - There are still open parenthesis, brackets, and/or absolute values on the left side of <C>" & ConvertedAnswer(CurPointer) & "<c>")
                    SpotTags.Add(CurPointer)
                    TTags.Clear()
                    TotAbs = False
                    ParenInParen = False
                End If
            ElseIf ConvertedAnswer(CurPointer) = ">" Then
                ' InStr is 1-based and returns 0 when the letter is not found, so a ">" not
                ' preceded by a TagStr letter counts as a relation. For "<" only the following
                ' letter is checked, not a closing ">".
                If CurPointer > 0 AndAlso (InStr(Me.TagStr, ConvertedAnswer(CurPointer - 1).ToString.ToUpper) = 0 And TTags.Count > 0) Then
                    AddExplanation(" - There are still open parenthesis, brackets, and/or absolute values on the left side of <C>><c>")
                    SpotTags.Add(CurPointer)
                    TTags.Clear()
                    TotAbs = False
                    ParenInParen = False
                End If
            ElseIf ConvertedAnswer(CurPointer) = "<" Then
                If CurPointer < ConvertedAnswer.Length - 1 Then
                    If InStr(Me.TagStr, ConvertedAnswer(CurPointer + 1).ToString.ToUpper) = 0 And TTags.Count > 0 Then
                        AddExplanation(" - There are still open parenthesis, brackets, and/or absolute values on the left side of <C><<c>")
                        SpotTags.Add(CurPointer)
                        TTags.Clear()
                        TotAbs = False
                        ParenInParen = False
                    End If
                End If
            ElseIf ConvertedAnswer(CurPointer) = "_" Then
                TotDecimals = 0
                TTags.Clear()
                TotAbs = False
                ParenInParen = False
            End If
        Next

        ' The same 6-characters-per-pair offset as in CheckAllowed applies, and it relies on
        ' SpotTags being in ascending order, which the forward scan ensures.
        For LoopBack = 0 To SpotTags.Count - 1
            'Then insert the <c></c> tags just before or after an error is made
            'must multiply for greater than or equal to one loop as the ConvertedAnswer
            'grows in size as more tags are inserted
            ConvertedAnswer = ConvertedAnswer.Insert(SpotTags.Item(LoopBack) + 1 + (LoopBack * 6), "<c>")
            ConvertedAnswer = ConvertedAnswer.Insert(SpotTags.Item(LoopBack) + (LoopBack * 6), "<C>")
        Next

        ' Drops a ")" left directly before a marked "|", so the marking shows on the "|" alone.
        ConvertedAnswer = ConvertedAnswer.Replace(")<C>|<c>", "<C>|<c>")

        ConvertedAnswer = CheckAllowed(ConvertedAnswer)

        Return ConvertedAnswer
    End Function

    ''' <summary>
    ''' Searches back from the cursor for the upper-cased WhatTag letter followed by "[" or "&gt;",
    ''' stopping at "]" or the lower-case letter. It then searches forward for the closer: "]" in
    ''' input mode, otherwise the lower-case letter, stopping at "[" or the upper-case letter.
    ''' Example: "S[12]", WhatTag "s", cursor 3, InputMode True gives opener 0 and closer 4, so the
    ''' result is True.
    ''' </summary>
    Public Function CursorInTag(ByVal getString As String, ByVal getPointerLoc As Integer, _
            ByVal InputMode As Boolean, ByVal WhatTag As String) As Boolean
    'Determines if the cursor is inside the 2006 input mode tags or the regular tags
        Dim BackPointer As Integer, ForwardPointer As Integer
        ' -1 means "not found", and a CPointer of -1 makes the final test fail. The function
        ' otherwise returns its default of False.
        Dim OPointer As Integer = -1, CPointer As Integer = -1

        For BackPointer = getPointerLoc - 1 To 0 Step -1
            ' BackPointer < Length-1 keeps the look at BackPointer+1 inside the string.
            If getString(BackPointer) = WhatTag.ToUpper And BackPointer < getString.Length - 1 Then
                If getString(BackPointer + 1) = "[" Or getString(BackPointer + 1) = ">" Then
                    OPointer = BackPointer
                    Exit For
                End If
            ElseIf getString(BackPointer) = "]" Then
                Exit For
            ElseIf getString(BackPointer) = WhatTag.ToLower Then
                Exit For
            End If
        Next

        If OPointer > -1 Then
            For ForwardPointer = getPointerLoc To getString.Length - 1
                If InputMode Then
                    If getString(ForwardPointer) = "]" Then
                        CPointer = ForwardPointer
                        Exit For
                    ElseIf getString(ForwardPointer) = "[" Then
                        Exit For
                    End If
                Else
                    If getString(ForwardPointer) = WhatTag.ToLower Then
                        CPointer = ForwardPointer
                        Exit For
                    ElseIf getString(ForwardPointer) = WhatTag.ToUpper Then
                        Exit For
                    End If
                End If
            Next
        End If

        ' The cursor may sit exactly on the closer but must be after the opener.
        If OPointer < getPointerLoc And getPointerLoc <= CPointer Then
            CursorInTag = True
        End If

    End Function

End Class
