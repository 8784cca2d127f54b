' Rewrites a markup string by turning letter-prefixed bracket groups such as "W[...]", "B[...]" or
' "T[...]" into paired angle-bracket tags. It also turns a semicolon that touches an "<F>...<f>"
' group into a comma and marks the arguments on either side with "<J>" and "<j>". Each function
' returns a new string and reads no state, except InsertOTags2, which checks the class's
' isChemistry flag. Some passes chain, so later passes see the tags that earlier ones made:
' InsertVTags ends by calling InsertVTags2, InsertZTags calls InsertZTags2 which calls
' InsertZTags3, and InsertGTags calls InsertGTags2 and then InsertGTags3. The group passes share
' one scheme: a position walks the string, and a group is converted only when the leftmost
' occurrence of its prefix sits at that position; the prefix and '[' become the opening tag and
' the closing ']' becomes the closing tag.
Partial Public Class clsFprint

    ''' <summary>
    ''' Turns each ';' into ',' and marks the text on its left with "&lt;J&gt;" and the text on its
    ''' right with "&lt;j&gt;". A left argument ends at an unmatched '(', '[' or "&lt;F&gt;", at an
    ''' operator, or at the string start. A right argument ends at an unmatched ')', ']' or
    ''' "&lt;f&gt;", at an operator, or at the string end. Example: "(a;&lt;F&gt;b&lt;f&gt;)"
    ''' becomes "(&lt;J&gt;a,&lt;F&gt;b&lt;f&gt;&lt;j&gt;)": the backward scan stops at '(', and the
    ''' forward scan passes over the whole "&lt;F&gt;b&lt;f&gt;" group before stopping at ')'.
    ''' </summary>
    Public Function InsertJTags(ByVal getString As String) As String
        Dim tempString As String
        Dim tempInt As Integer

        tempString = getString

        ' Only strings with a ';' directly before "<F>" or directly after "<f>" are processed; a
        ' string that holds "<f>;<F>" anywhere is returned unchanged.
        If (tempString.IndexOf(";<F>") = -1 And tempString.IndexOf("<f>;") = -1) Or tempString.IndexOf("<f>;<F>") > -1 Then
            Return tempString
        End If

        ' Position 0 is never tested. IndexOf(";") reports only the leftmost semicolon, so a ';'
        ' is handled only when the walk reaches the leftmost one still present; turning it into
        ' ',' lets the next one become leftmost. A ';' at index 0 therefore stops every
        ' conversion.
        tempInt = 0
        Do
            If tempInt > 0 Then
                If tempString.IndexOf(";") = tempInt Then
                    ' Returns early, with the semicolons converted so far and without the final
                    ' check at the end, in two cases. The first is when no ";<F>" remains from
                    ' here on and "<f>;" is either absent or is this very ';'. The second is when
                    ' "<f>;<F>" occurs from three characters back onward. IndexOf from tempInt - 3
                    ' returns -1 or a value of at least tempInt - 3, so "<= tempInt - 3" means
                    ' absent or exactly here. The tempInt > 2 guard keeps that start index
                    ' non-negative.
                    If tempInt > 2 AndAlso ((tempString.IndexOf(";<F>", tempInt) <= -1 And tempString.IndexOf("<f>;", tempInt - 3) <= tempInt - 3) Or tempString.IndexOf("<f>;<F>", tempInt - 3) >= tempInt - 3) Then
                        Return tempString
                    End If
                    ' Swapping one character for another keeps the length, so tempInt still marks
                    ' the separator for both scans.
                    tempString = tempString.Remove(tempInt, 1).Insert(tempInt, ",")
                    ' In the backward scan, each counter records how many groups closed by ')',
                    ' ']' or 'f' (read as the 'f' of "<f>") lie between here and the separator. An
                    ' opening '(', '[' or 'F' ends the left argument only when every counter is
                    ' zero; otherwise it just cancels one closer. Any 'f' or 'F' character counts.
                    Dim searchInt As Integer = tempInt - 1
                    Dim parensNum As Integer = 0
                    Dim bracketsNum As Integer = 0
                    Dim fNum As Integer = 0
                    Do
                        If tempString.Chars(searchInt) = ")" Then
                            parensNum += 1
                        ElseIf tempString.Chars(searchInt) = "(" Then
                            If parensNum = 0 And bracketsNum = 0 And fNum = 0 Then
                                ' "<J>" goes just after the opening bracket, so the bracket stays
                                ' outside the argument; adding 3 to tempInt keeps it on the ','.
                                tempString = tempString.Insert(searchInt + 1, "<J>")
                                tempInt += 3
                                Exit Do
                            End If
                            parensNum -= 1
                        ElseIf tempString.Chars(searchInt) = "]" Then
                            bracketsNum += 1
                        ElseIf tempString.Chars(searchInt) = "[" Then
                            If parensNum = 0 And bracketsNum = 0 And fNum = 0 Then
                                tempString = tempString.Insert(searchInt + 1, "<J>")
                                tempInt += 3
                                Exit Do
                            End If
                            bracketsNum -= 1
                        ElseIf tempString.Chars(searchInt) = "f" Then
                            fNum += 1
                        ElseIf tempString.Chars(searchInt) = "F" Then
                            If parensNum = 0 And bracketsNum = 0 And fNum = 0 Then
                                ' The offset searchInt + 2 skips the "F>" of "<F>", so the whole
                                ' opening tag stays outside the argument.
                                tempString = tempString.Insert(searchInt + 2, "<J>")
                                tempInt += 3
                                Exit Do
                            End If
                            fNum -= 1
                        ElseIf InStr("+-*{=$><", tempString.Chars(searchInt)) And parensNum = 0 And bracketsNum = 0 And fNum = 0 _
                            And tempString.IndexOf("<F>", searchInt) <> searchInt And Not (searchInt > 1 AndAlso tempString.IndexOf("<f>", searchInt - 2) = searchInt - 2) Then
                            ' The '<' of '<F>' and the '>' of '<f>' belong to the group and end no
                            ' argument; a '<' or '>' comparison sign does.
                            tempString = tempString.Insert(searchInt + 1, "<J>")
                            tempInt += 3
                            Exit Do
                        End If
                        ' If index 0 is reached with every counter at zero, the left argument runs
                        ' to the start and "<J>" is prefixed. If a counter is still nonzero, the
                        ' loop ends and no "<J>" is added for this separator.
                        If searchInt = 0 And parensNum = 0 And bracketsNum = 0 And fNum = 0 Then
                            tempString = tempString.Insert(searchInt, "<J>")
                            tempInt += 3
                            Exit Do
                        End If
                        searchInt -= 1
                    Loop While searchInt >= 0
                    ' In the forward scan the counters run negative: an opening '(', '[' or 'F'
                    ' subtracts and its closer adds back. A ')', ']' or 'f' met at zero therefore
                    ' closes the enclosing group and ends the right argument.
                    searchInt = tempInt + 1
                    parensNum = 0
                    bracketsNum = 0
                    fNum = 0
                    If searchInt < tempString.Length Then
                        Do
                            If tempString.Chars(searchInt) = ")" Then
                                If parensNum = 0 And bracketsNum = 0 And fNum = 0 Then
                                    tempString = tempString.Insert(searchInt, "<j>")
                                    ' searchInt + 2, plus the outer loop's +1, resumes the walk at
                                    ' the first character after the inserted "<j>".
                                    tempInt = searchInt + 2
                                    Exit Do
                                End If
                                parensNum += 1
                            ElseIf tempString.Chars(searchInt) = "(" Then
                                parensNum -= 1
                            ElseIf tempString.Chars(searchInt) = "]" Then
                                If parensNum = 0 And bracketsNum = 0 And fNum = 0 Then
                                    tempString = tempString.Insert(searchInt, "<j>")
                                    tempInt = searchInt + 2
                                    Exit Do
                                End If
                                bracketsNum += 1
                            ElseIf tempString.Chars(searchInt) = "[" Then
                                bracketsNum -= 1
                            ElseIf tempString.Chars(searchInt) = "f" Then
                                If parensNum = 0 And bracketsNum = 0 And fNum = 0 Then
                                    ' searchInt - 1 is the '<' of "<f>", so "<j>" lands before the
                                    ' whole closing tag.
                                    tempString = tempString.Insert(searchInt - 1, "<j>")
                                    tempInt = searchInt + 2
                                    Exit Do
                                End If
                                fNum += 1
                            ElseIf tempString.Chars(searchInt) = "F" Then
                                fNum -= 1
                            ElseIf InStr("+-*{=$", tempString.Chars(searchInt)) And parensNum = 0 And bracketsNum = 0 And fNum = 0 Then
                                tempString = tempString.Insert(searchInt, "<j>")
                                tempInt = searchInt + 2
                                Exit Do
                            End If
                            ' If the last character is reached with every counter at zero, the
                            ' right argument runs to the end and "<j>" is appended.
                            If searchInt = tempString.Length - 1 And parensNum = 0 And bracketsNum = 0 And fNum = 0 Then
                                tempString = tempString.Insert(tempString.Length, "<j>")
                                tempInt = searchInt + 2
                                Exit Do
                            End If
                            searchInt += 1
                        Loop While searchInt < tempString.Length
                    End If
                End If
            End If
            tempInt += 1
        Loop While tempInt < tempString.Length
        ' The result is kept only if at least one "<J>" and one "<j>" were added and no "<J>" sits
        ' directly before a ',' (an empty left argument); otherwise the untouched input is
        ' returned.
        If tempString.IndexOf("<J>") = -1 Or tempString.IndexOf("<j>") = -1 Or tempString.IndexOf("<J>,") > -1 Then
            tempString = getString
        End If
        Return tempString
    End Function

    ''' <summary>
    ''' Converts "W[...]" into "&lt;V&gt;...&lt;v&gt;" and changes each '?' inside into
    ''' "&lt;P&gt;Q&lt;p&gt;"; any '!' already inside gets the same expansion. It then runs
    ''' InsertVTags2 on the result. Example: "W[a?b]" becomes
    ''' "&lt;V&gt;a&lt;P&gt;Q&lt;p&gt;b&lt;v&gt;".
    ''' </summary>
    Public Function InsertVTags(ByVal getString As String) As String
        Dim tempString As String
        Dim tempInt As Integer
        Dim tempInt2 As Integer
        Dim tempBoolean As Boolean
        tempString = getString
        ' With no ']' anywhere, no group can close, so the input is returned; tempInt starts at 0
        ' because unassigned locals are zeroed.
        If tempString.IndexOf("]") = -1 Then Return tempString
        Do
            ' IndexOf finds the leftmost occurrence, so this test matches only when the walk
            ' stands exactly on the leftmost remaining "W[" or "W&[".
            If tempString.IndexOf("W[") = tempInt Or tempString.IndexOf("W&[") = tempInt Then
                tempBoolean = False
                ' For the "W&[" form tempInt steps past the '&'; in both forms it ends on the '['.
                ' The '&' survives in front of the tag, so "xW&[a]" becomes "x&<V>a<v>".
                If tempString.IndexOf("W&[") = tempInt Then
                    tempInt += 1
                    tempBoolean = True
                End If
                tempInt += 1
                ' The For bound is fixed on entry. The length stays the same during the scan
                ' because '?' is swapped one-for-one, and the string grows only just before Exit
                ' For.
                For tempInt2 = tempInt + 1 To tempString.Length - 1
                    If tempString.Chars(tempInt2) = "]" Then
                        If tempBoolean Then
                            ' Both branches remove two characters and insert three. The ']' found
                            ' at tempInt2 therefore moves to tempInt2 + 1, and the group text now
                            ' starts at tempInt + 2.
                            tempString = tempString.Remove(tempInt, 1).Remove(tempInt - 2, 1).Insert(tempInt - 1, "<V>")
                        Else
                            tempString = tempString.Remove(tempInt - 1, 2).Insert(tempInt - 1, "<V>")
                        End If
                        tempString = tempString.Remove(tempInt2 + 1, 1).Insert(tempInt2 + 1, "<v>")
                        ' Splices back the group text, which is tempInt2 - tempInt - 1 characters
                        ' long, after the '!' expansion; text outside the group is untouched.
                        tempString = tempString.Substring(0, tempInt + 2) & tempString.Substring(tempInt + 2, tempInt2 - tempInt - 1).Replace("!", "<P>Q<p>") & tempString.Substring(tempInt2 + 1)
                        tempInt += 5
                        Exit For
                    ElseIf tempString.Chars(tempInt2) = "?" Then
                        ' Each '?' met before the ']' becomes '!', which the splice then expands.
                        ' If no ']' follows, these marks stay and no tags are added.
                        tempString = tempString.Remove(tempInt2, 1).Insert(tempInt2, "!")
                    End If
                Next tempInt2
            End If
            tempInt += 1
        Loop While tempInt < tempString.Length
        tempString = InsertVTags2(tempString)
        Return tempString
    End Function

    ''' <summary>
    ''' Converts "N[...]" into "&lt;V&gt;sci,...&lt;v&gt;", but only when a ',' appears before the
    ''' closing ']'. Example: "N[3,4]" becomes "&lt;V&gt;sci,3,4&lt;v&gt;".
    ''' </summary>
    Public Function InsertVTags2(ByVal getString As String) As String
        Dim tempString As String
        Dim tempInt As Integer
        Dim tempInt2 As Integer
        Dim tempBoolean As Boolean
        Dim tempBoolean2 As Boolean
        tempString = getString
        If tempString.IndexOf("]") = -1 Then Return tempString
        Do
            If tempString.IndexOf("N[") = tempInt Or tempString.IndexOf("N&[") = tempInt Then
                tempBoolean = False
                If tempString.IndexOf("N&[") = tempInt Then
                    tempInt += 1
                    tempBoolean = True
                End If
                tempInt += 1
                tempBoolean2 = False
                For tempInt2 = tempInt + 1 To tempString.Length - 1
                    If tempString.Chars(tempInt2) = "]" Then
                        ' A group without a comma ends the whole pass: the string comes back with
                        ' only the earlier groups converted.
                        If Not tempBoolean2 Then Return tempString
                        If tempBoolean Then
                            ' "<V>sci," is seven characters replacing two, so the ']' moves from
                            ' tempInt2 to tempInt2 + 5.
                            tempString = tempString.Remove(tempInt, 1).Remove(tempInt - 2, 1).Insert(tempInt - 1, "<V>sci,")
                        Else
                            tempString = tempString.Remove(tempInt - 1, 2).Insert(tempInt - 1, "<V>sci,")
                        End If
                        tempString = tempString.Remove(tempInt2 + 5, 1).Insert(tempInt2 + 5, "<v>")
                        tempInt += 9
                        Exit For
                    ElseIf tempString.Chars(tempInt2) = "," Then
                        tempBoolean2 = True
                    End If
                Next tempInt2
            End If
            tempInt += 1
        Loop While tempInt < tempString.Length
        Return tempString
    End Function

    ''' <summary>
    ''' Converts "P[...]" into "&lt;W&gt;...&lt;w&gt;" and turns each '_' inside into ':'. It then
    ''' puts a '?' between "for" or ':' and a neighbouring tag or ':', across the whole string.
    ''' Example: "P[i_for]" becomes "&lt;W&gt;i:?for?&lt;w&gt;".
    ''' </summary>
    Public Function InsertWTags(ByVal getString As String) As String
        Dim tempString As String
        Dim tempInt As Integer
        Dim tempInt2 As Integer
        Dim tempBoolean As Boolean
        tempString = getString
        If tempString.IndexOf("]") = -1 Then Return tempString
        Do
            If tempString.IndexOf("P[") = tempInt Or tempString.IndexOf("P&[") = tempInt Then
                tempBoolean = False
                If tempString.IndexOf("P&[") = tempInt Then
                    tempInt += 1
                    tempBoolean = True
                End If
                tempInt += 1
                ' The scan starts right after '[', so every character of the group is checked
                ' for '_' or ']'.
                For tempInt2 = tempInt + 1 To tempString.Length - 1
                    If tempString.Chars(tempInt2) = "]" Then
                        If tempBoolean Then
                            tempString = tempString.Remove(tempInt, 1).Remove(tempInt - 2, 1).Insert(tempInt - 1, "<W>")
                        Else
                            tempString = tempString.Remove(tempInt - 1, 2).Insert(tempInt - 1, "<W>")
                        End If
                        ' Two characters became three before the ']', so it now sits at tempInt2 +
                        ' 1.
                        tempString = tempString.Remove(tempInt2 + 1, 1).Insert(tempInt2 + 1, "<w>")
                        tempInt += 5
                        Exit For
                    ElseIf tempString.Chars(tempInt2) = "_" Then
                        tempString = tempString.Remove(tempInt2, 1).Insert(tempInt2, ":")
                    End If
                Next tempInt2
            End If
            tempInt += 1
        Loop While tempInt < tempString.Length
        ' Handles a '_' left right after '<W>'. Example: 'P[_x]' ends as '<W>?:x<w>'.
        tempString = tempString.Replace("<W>_", "<W>?:")
        tempString = tempString.Replace(":<w>", ":?<w>")
        tempString = tempString.Replace("<W>:", "<W>?:")
        ' Each rule puts one '?' at a different join, so "a:for:b" becomes "a:?for?:b".
        tempString = tempString.Replace(":for", ":?for")
        tempString = tempString.Replace("for:", "for?:")
        tempString = tempString.Replace("for<w>", "for?<w>")
        tempString = tempString.Replace("<W>for", "<W>?for")
        Return tempString
    End Function

    ''' <summary>
    ''' Converts "B[...]" into "&lt;Z&gt;SET,...&lt;z&gt;", matching nested brackets and turning '_'
    ''' into ':', then passes the string to InsertZTags2. Example: "B[x[1]_y]" becomes
    ''' "&lt;Z&gt;SET,x[1]:y&lt;z&gt;": the inner '[' raises the depth to 1, its ']' brings it back
    ''' to 0, and the outer ']' takes it to -1.
    ''' </summary>
    Public Function InsertZTags(ByVal getString As String) As String
        Dim tempString As String
        Dim tempInt As Integer
        Dim tempInt2 As Integer
        Dim tempInt3 As Integer
        Dim tempBoolean As Boolean
        tempString = getString
        If tempString.IndexOf("]") = -1 Then Return tempString
        Do
            If tempString.IndexOf("B[") = tempInt Or tempString.IndexOf("B&[") = tempInt Then
                tempBoolean = False
                If tempString.IndexOf("B&[") = tempInt Then
                    tempInt += 1
                    tempBoolean = True
                End If
                tempInt2 = 0
                tempInt += 1
                For tempInt3 = tempInt + 1 To tempString.Length - 1
                    If tempString.Chars(tempInt3) = "[" Then
                        tempInt2 += 1
                    ElseIf tempString.Chars(tempInt3) = "]" Then
                        tempInt2 -= 1
                    End If
                    ' The group also ends when no ']' follows the current character, which covers
                    ' the last ']' in the string at any depth. Example: "B[[a]" ends at that ']'
                    ' with depth 0 and becomes "<Z>SET,[a<z>".
                    If (tempString.Chars(tempInt3) = "]" And tempInt2 = -1) _
                    Or tempString.Substring(tempInt3 + 1, tempString.Length - tempInt3 - 1).IndexOf("]") = -1 Then
                        If tempBoolean Then
                            tempString = tempString.Remove(tempInt, 1).Remove(tempInt - 2, 1).Insert(tempInt - 1, "<Z>SET,")
                        Else
                            tempString = tempString.Remove(tempInt - 1, 2).Insert(tempInt - 1, "<Z>SET,")
                        End If
                        ' "<Z>SET," replaces two characters with seven, so the end character moves
                        ' from tempInt3 to tempInt3 + 5.
                        tempString = tempString.Remove(tempInt3 + 5, 1).Insert(tempInt3 + 5, "<z>")
                        tempInt += 5
                        Exit For
                    ElseIf tempString.Chars(tempInt3) = "_" Then
                        tempString = tempString.Remove(tempInt3, 1)
                        tempString = tempString.Insert(tempInt3, ":")
                    End If
                Next tempInt3
            End If
            tempInt += 1
        Loop While tempInt < tempString.Length
        ' Catches any empty "B[]" still present after the walk.
        tempString = tempString.Replace("B[]", "<Z>SET,<z>")
        tempString = InsertZTags2(tempString)
        Return tempString
    End Function

    ''' <summary>
    ''' Applies the same nested-bracket conversion as InsertZTags to "C[...]", producing
    ''' "&lt;Z&gt;ISET,...&lt;z&gt;", then runs InsertZTags3.
    ''' </summary>
    Public Function InsertZTags2(ByVal getString As String) As String
        Dim tempString As String
        Dim tempInt As Integer
        Dim tempInt2 As Integer
        Dim tempInt3 As Integer
        Dim tempBoolean As Boolean
        tempString = getString
        If tempString.IndexOf("]") = -1 Then Return tempString
        Do
            If tempString.IndexOf("C[") = tempInt Or tempString.IndexOf("C&[") = tempInt Then
                tempBoolean = False
                If tempString.IndexOf("C&[") = tempInt Then
                    tempInt += 1
                    tempBoolean = True
                End If
                tempInt2 = 0
                tempInt += 1
                For tempInt3 = tempInt + 1 To tempString.Length - 1
                    If tempString.Chars(tempInt3) = "[" Then
                        tempInt2 += 1
                    ElseIf tempString.Chars(tempInt3) = "]" Then
                        tempInt2 -= 1
                    End If
                    If (tempString.Chars(tempInt3) = "]" And tempInt2 = -1) _
                    Or tempString.Substring(tempInt3 + 1, tempString.Length - tempInt3 - 1).IndexOf("]") = -1 Then
                        If tempBoolean Then
                            tempString = tempString.Remove(tempInt, 1).Remove(tempInt - 2, 1).Insert(tempInt - 1, "<Z>ISET,")
                        Else
                            tempString = tempString.Remove(tempInt - 1, 2).Insert(tempInt - 1, "<Z>ISET,")
                        End If
                        ' "<Z>ISET," is eight characters replacing two, so the end character
                        ' shifts by 6.
                        tempString = tempString.Remove(tempInt3 + 6, 1).Insert(tempInt3 + 6, "<z>")
                        tempInt += 6
                        Exit For
                    ElseIf tempString.Chars(tempInt3) = "_" Then
                        tempString = tempString.Remove(tempInt3, 1)
                        tempString = tempString.Insert(tempInt3, ":")
                    End If
                Next tempInt3
            End If
            tempInt += 1
        Loop While tempInt < tempString.Length
        tempString = tempString.Replace("C[]", "<Z>ISET,<z>")
        tempString = InsertZTags3(tempString)
        Return tempString
    End Function
    ''' <summary>
    ''' Applies the same conversion to "G[...]", giving "&lt;Z&gt;table,...&lt;z&gt;"; this last
    ''' pass of the chain has no empty-group replacement.
    ''' </summary>
    Public Function InsertZTags3(ByVal getString As String) As String
        Dim tempString As String
        Dim tempInt As Integer
        Dim tempInt2 As Integer
        Dim tempInt3 As Integer
        Dim tempBoolean As Boolean
        tempString = getString
        If tempString.IndexOf("]") = -1 Then Return tempString
        Do
            If tempString.IndexOf("G[") = tempInt Or tempString.IndexOf("G&[") = tempInt Then
                tempBoolean = False
                If tempString.IndexOf("G&[") = tempInt Then
                    tempInt += 1
                    tempBoolean = True
                End If
                tempInt2 = 0
                tempInt += 1
                For tempInt3 = tempInt + 1 To tempString.Length - 1
                    If tempString.Chars(tempInt3) = "[" Then
                        tempInt2 += 1
                    ElseIf tempString.Chars(tempInt3) = "]" Then
                        tempInt2 -= 1
                    End If
                    If (tempString.Chars(tempInt3) = "]" And tempInt2 = -1) _
                    Or tempString.Substring(tempInt3 + 1, tempString.Length - tempInt3 - 1).IndexOf("]") = -1 Then
                        If tempBoolean Then
                            tempString = tempString.Remove(tempInt, 1).Remove(tempInt - 2, 1).Insert(tempInt - 1, "<Z>table,")
                        Else
                            tempString = tempString.Remove(tempInt - 1, 2).Insert(tempInt - 1, "<Z>table,")
                        End If
                        ' Nine characters replace two, so the end character shifts by 7.
                        tempString = tempString.Remove(tempInt3 + 7, 1).Insert(tempInt3 + 7, "<z>")
                        tempInt += 7
                        Exit For
                    ElseIf tempString.Chars(tempInt3) = "_" Then
                        tempString = tempString.Remove(tempInt3, 1)
                        tempString = tempString.Insert(tempInt3, ":")
                    End If
                Next tempInt3
            End If
            tempInt += 1
        Loop While tempInt < tempString.Length
        Return tempString
    End Function

    ''' <summary>
    ''' Converts "R[...]" into "&lt;U&gt;over,...&lt;u&gt;". The ']' search starts two past the '[',
    ''' so the character right after '[' is never taken as the end. Example: "R[ab]" becomes
    ''' "&lt;U&gt;over,ab&lt;u&gt;".
    ''' </summary>
    Public Function InsertUTags(ByVal getString As String) As String
        Dim tempString As String
        Dim tempInt As Integer
        Dim tempInt2 As Integer
        Dim tempBoolean As Boolean
        tempString = getString
        If tempString.IndexOf("]") = -1 Then Return tempString
        Do
            If tempString.IndexOf("R[") = tempInt Or tempString.IndexOf("R&[") = tempInt Then
                tempBoolean = False
                If tempString.IndexOf("R&[") = tempInt Then
                    tempInt += 1
                    tempBoolean = True
                End If
                tempInt += 1
                For tempInt2 = tempInt + 2 To tempString.Length - 1
                    If tempString.Chars(tempInt2) = "]" Then
                        If tempBoolean Then
                            tempString = tempString.Remove(tempInt, 1).Remove(tempInt - 2, 1).Insert(tempInt - 1, "<U>over,")
                        Else
                            tempString = tempString.Remove(tempInt - 1, 2).Insert(tempInt - 1, "<U>over,")
                        End If
                        ' Eight characters replace two, so the ']' moves to tempInt2 + 6.
                        tempString = tempString.Remove(tempInt2 + 6, 1).Insert(tempInt2 + 6, "<u>")
                        tempInt += 10
                        Exit For
                    End If
                Next tempInt2
            End If
            tempInt += 1
        Loop While tempInt < tempString.Length
        Return tempString
    End Function


    ''' <summary>
    ''' Converts "T[...]" into "&lt;G&gt;...&lt;g&gt;" with the same '?' handling as InsertVTags. It
    ''' then adds "triangle," after each "&lt;G&gt;" and ",A,C,B" before each "&lt;g&gt;", and runs
    ''' InsertGTags2 and InsertGTags3. Example: "T[3,4,5]" becomes
    ''' "&lt;G&gt;triangle,3,4,5,A,C,B&lt;g&gt;".
    ''' </summary>
    Public Function InsertGTags(ByVal getString As String) As String
        Dim tempString As String
        Dim tempInt As Integer
        Dim tempInt2 As Integer
        Dim tempBoolean As Boolean
        tempString = getString
        If tempString.IndexOf("]") = -1 Then Return tempString
        Do
            If tempString.IndexOf("T[") = tempInt Or tempString.IndexOf("T&[") = tempInt Then
                tempBoolean = False
                If tempString.IndexOf("T&[") = tempInt Then
                    tempInt += 1
                    tempBoolean = True
                End If
                tempInt += 1
                For tempInt2 = tempInt + 1 To tempString.Length - 1
                    If tempString.Chars(tempInt2) = "]" Then
                        If tempBoolean Then
                            tempString = tempString.Remove(tempInt, 1).Remove(tempInt - 2, 1).Insert(tempInt - 1, "<G>")
                        Else
                            tempString = tempString.Remove(tempInt - 1, 2).Insert(tempInt - 1, "<G>")
                        End If
                        tempString = tempString.Remove(tempInt2 + 1, 1).Insert(tempInt2 + 1, "<g>")
                        tempString = tempString.Substring(0, tempInt + 2) & tempString.Substring(tempInt + 2, tempInt2 - tempInt - 1).Replace("!", "<P>Q<p>") & tempString.Substring(tempInt2 + 1)
                        tempInt += 5
                        Exit For
                    ElseIf tempString.Chars(tempInt2) = "?" Then
                        tempString = tempString.Remove(tempInt2, 1).Insert(tempInt2, "!")
                    End If
                Next tempInt2
            End If
            tempInt += 1
        Loop While tempInt < tempString.Length
        ' This runs before InsertGTags2 and InsertGTags3 create their own "<G>" tags. Only
        ' triangle groups, plus any "<G>" or "<g>" already in the input, get these additions.
        tempString = tempString.Replace("<G>", "<G>triangle,").Replace("<g>", ",A,C,B<g>")
        tempString = InsertGTags2(tempString)
        tempString = InsertGTags3(tempString)
        Return tempString
    End Function


    ''' <summary>
    ''' Converts "A[...]" into "&lt;G&gt;...&lt;g&gt;" and names the shape from its first letter.
    ''' Example: "A[R,3,4]" becomes "&lt;G&gt;area-rectangle,3,4&lt;g&gt;".
    ''' </summary>
    Public Function InsertGTags2(ByVal getString As String) As String
        Dim tempString As String
        Dim tempInt As Integer
        Dim tempInt2 As Integer
        Dim tempBoolean As Boolean
        tempString = getString
        If tempString.IndexOf("]") = -1 Then Return tempString
        Do
            If tempString.IndexOf("A[") = tempInt Or tempString.IndexOf("A&[") = tempInt Then
                tempBoolean = False
                If tempString.IndexOf("A&[") = tempInt Then
                    tempInt += 1
                    tempBoolean = True
                End If
                tempInt += 1
                For tempInt2 = tempInt + 1 To tempString.Length - 1
                    If tempString.Chars(tempInt2) = "]" Then
                        If tempBoolean Then
                            tempString = tempString.Remove(tempInt, 1).Remove(tempInt - 2, 1).Insert(tempInt - 1, "<G>")
                        Else
                            tempString = tempString.Remove(tempInt - 1, 2).Insert(tempInt - 1, "<G>")
                        End If
                        tempString = tempString.Remove(tempInt2 + 1, 1).Insert(tempInt2 + 1, "<g>")
                        tempInt += 5
                        Exit For
                    End If
                Next tempInt2
            End If
            tempInt += 1
        Loop While tempInt < tempString.Length
        ' Only R, C, T, P and Z followed by a comma are renamed. InsertGTags3 also looks for
        ' "<G>C," and "<G>P,", so these groups must become area names here, before the volume
        ' groups exist.
        tempString = tempString.Replace("<G>R,", "<G>area-rectangle,")
        tempString = tempString.Replace("<G>C,", "<G>area-circle,")
        tempString = tempString.Replace("<G>T,", "<G>area-triangle,")
        tempString = tempString.Replace("<G>P,", "<G>area-parallelogram,")
        tempString = tempString.Replace("<G>Z,", "<G>area-trapezoid,")
        Return tempString
    End Function


    ''' <summary>
    ''' Converts "V[...]" into "&lt;G&gt;...&lt;g&gt;" and names the solid from its first letter.
    ''' Example: "V[S,2]" becomes "&lt;G&gt;volume-sphere,2&lt;g&gt;".
    ''' </summary>
    Public Function InsertGTags3(ByVal getString As String) As String
        Dim tempString As String
        Dim tempInt As Integer
        Dim tempInt2 As Integer
        Dim tempBoolean As Boolean
        tempString = getString
        If tempString.IndexOf("]") = -1 Then Return tempString
        Do
            If tempString.IndexOf("V[") = tempInt Or tempString.IndexOf("V&[") = tempInt Then
                tempBoolean = False
                If tempString.IndexOf("V&[") = tempInt Then
                    tempInt += 1
                    tempBoolean = True
                End If
                tempInt += 1
                For tempInt2 = tempInt + 1 To tempString.Length - 1
                    If tempString.Chars(tempInt2) = "]" Then
                        If tempBoolean Then
                            tempString = tempString.Remove(tempInt, 1).Remove(tempInt - 2, 1).Insert(tempInt - 1, "<G>")
                        Else
                            tempString = tempString.Remove(tempInt - 1, 2).Insert(tempInt - 1, "<G>")
                        End If
                        tempString = tempString.Remove(tempInt2 + 1, 1).Insert(tempInt2 + 1, "<g>")
                        tempInt += 5
                        Exit For
                    End If
                Next tempInt2
            End If
            tempInt += 1
        Loop While tempInt < tempString.Length
        tempString = tempString.Replace("<G>B,", "<G>volume-box,")
        tempString = tempString.Replace("<G>C,", "<G>volume-cylinder,")
        tempString = tempString.Replace("<G>O,", "<G>volume-cone,")
        tempString = tempString.Replace("<G>P,", "<G>volume-pyramid,")
        tempString = tempString.Replace("<G>S,", "<G>volume-sphere,")
        Return tempString
    End Function


    ''' <summary>
    ''' Converts "L[...]" into "&lt;L&gt;...&lt;l&gt;" with nested-bracket matching. The depth count
    ''' begins two past the '[', so the first character inside is neither counted nor able to end
    ''' the group. Example: "L[a[b]c]" becomes "&lt;L&gt;a[b]c&lt;l&gt;".
    ''' </summary>
    Public Function InsertLTags(ByVal getString As String) As String
        Dim tempString As String
        Dim tempInt As Integer
        Dim tempInt2 As Integer
        Dim tempInt3 As Integer
        Dim tempBoolean As Boolean
        tempString = getString
        If tempString.IndexOf("]") = -1 Then Return tempString
        Do
            If tempString.IndexOf("L[") = tempInt Or tempString.IndexOf("L&[") = tempInt Then
                tempBoolean = False
                If tempString.IndexOf("L&[") = tempInt Then
                    tempInt += 1
                    tempBoolean = True
                End If
                tempInt2 = 0
                tempInt += 1
                For tempInt3 = tempInt + 2 To tempString.Length - 1
                    If tempString.Chars(tempInt3) = "[" Then
                        tempInt2 += 1
                    ElseIf tempString.Chars(tempInt3) = "]" Then
                        tempInt2 -= 1
                    End If
                    If (tempString.Chars(tempInt3) = "]" And tempInt2 = -1) _
                    Or tempString.Substring(tempInt3 + 1, tempString.Length - tempInt3 - 1).IndexOf("]") = -1 Then
                        If tempBoolean Then
                            tempString = tempString.Remove(tempInt, 1).Remove(tempInt - 2, 1).Insert(tempInt - 1, "<L>")
                        Else
                            tempString = tempString.Remove(tempInt - 1, 2).Insert(tempInt - 1, "<L>")
                        End If
                        ' Two characters became three, so the end character moves to tempInt3 + 1.
                        tempString = tempString.Remove(tempInt3 + 1, 1).Insert(tempInt3 + 1, "<l>")
                        tempInt += 5
                        Exit For
                    End If
                Next tempInt3
            End If
            tempInt += 1
        Loop While tempInt < tempString.Length
        ' A ':' touching either tag gets a '?' between them. The last four rules, applied anywhere
        ' in the string, drop a '?' that sits next to '+' or '-' inside an "<E>...<e>" pair.
        tempString = tempString.Replace("<L>:", "<L>?:").Replace(":<l>", ":?<l>")
        tempString = tempString.Replace("<E>-?<e>,", "<E>-<e>,")
        tempString = tempString.Replace("<E>?<e>+,", "<E>+<e>,")
        tempString = tempString.Replace("<E>?<e>+&,", "<E>+<e>&,")
        tempString = tempString.Replace("<E>+?<e>,", "<E>+<e>,")
        Return tempString
    End Function
    ''' <summary>
    ''' Converts "F[...]" into "&lt;O&gt;...&lt;o&gt;", with the ']' search starting two past the
    ''' '[' as in InsertUTags. When isChemistry is set, the input comes back unchanged. Example:
    ''' "F[ab]" becomes "&lt;O&gt;ab&lt;o&gt;".
    ''' </summary>
    Public Function InsertOTags2(ByVal getString As String) As String
        Dim tempString As String
        Dim tempInt As Integer
        Dim tempInt2 As Integer
        Dim tempBoolean As Boolean
        tempString = getString
        If Me.isChemistry Then Return tempString
        If tempString.IndexOf("]") = -1 Then Return tempString
        Do
            If tempString.IndexOf("F[") = tempInt Or tempString.IndexOf("F&[") = tempInt Then
                tempBoolean = False
                If tempString.IndexOf("F&[") = tempInt Then
                    tempInt += 1
                    tempBoolean = True
                End If
                tempInt += 1
                For tempInt2 = tempInt + 2 To tempString.Length - 1
                    If tempString.Chars(tempInt2) = "]" Then
                        If tempBoolean Then
                            tempString = tempString.Remove(tempInt, 1).Remove(tempInt - 2, 1).Insert(tempInt - 1, "<O>")
                        Else
                            tempString = tempString.Remove(tempInt - 1, 2).Insert(tempInt - 1, "<O>")
                        End If
                        tempString = tempString.Remove(tempInt2 + 1, 1).Insert(tempInt2 + 1, "<o>")
                        tempInt += 5
                        Exit For
                    End If
                Next tempInt2
            End If
            tempInt += 1
        Loop While tempInt < tempString.Length
        Return tempString
    End Function
End Class
