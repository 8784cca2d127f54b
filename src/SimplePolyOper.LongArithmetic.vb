' Builds step-by-step worked solutions, each returned as a new StepHolder of display strings (with
' inline markup) paired with explanation text. It covers testing a candidate root bound by
' synthetic division, finding the c that completes the square of a binomial, and long subtraction,
' addition and multiplication of the two terms held in the shared cPolyTxt. All methods read
' cPolyTxt and probInfo, and findSq also replaces cPolyTxt with its simplified form. The
' arithmetic methods keep digits in the column lists of an AlignedProb, redraw the layout after
' each column through drawAddSub or drawMult, and build the answer by prepending each column's
' digit to a running string.
Imports LybraVb
Partial Public Class SimplePolyOper
    Implements IOperations

    ''' <summary>
    ''' Returns the division steps plus a verdict only when r proves to be an upper or lower bound;
    ''' otherwise it returns an empty StepHolder, so callers can test the result for emptiness.
    ''' </summary>
    Public Function checkBounds(ByVal r As String) As StepHolder
        Dim firstLoop As Boolean
        Dim rb As New ExprStr(r)
        Dim first As Boolean
        Dim c As ExprStr
        Dim retSH As New StepHolder(Nothing)
        Dim bottom As Boolean = True

        Dim newQ As String = "(" & cPolyTxt.str & ")/("
        ' The divisor is the simplified form of (var-(r)), so r=-2 gives a divisor equivalent to
        ' x+2 rather than a double sign.
        newQ &= New PolyOper("(" & cPolyTxt.getVar(0) & "-(" & r & "))", probInfo).simplify.last & ")"

        retSH.add(newQ, "Try synthetic division for #c=" & r & "#.", 2)

        Dim dv As IOperations
        Dim sh As StepHolder
        dv = New ComplexExprOper(newQ, probInfo)
        sh = dv.synDiv

        ' The step two before the end of the synthetic division output is taken as the completed
        ' division layout.
        retSH.add(sh.stepTextUnformat(sh.stepCount - 2), "Complete the synthetic division.", 2)

        firstLoop = True
        bottom = True
        ' Assumes the copied step contains at least two ':' separators, with the bottom row in the
        ' third field. The row's "<y>" markers and commas are dropped so that it parses as a
        ' polynomial string.
        Dim q2 As String = retSH.last.Split(":")(2).Replace("<y>", "").Replace(",", "")

        ' Leading '+' and '0' characters are trimmed before parsing, so the bottom row starts at
        ' its first nonzero coefficient.
        Dim p As New PolyStr(q2.TrimStart("+").TrimStart("0"))
        ' firstLoop stays True only when no bottom-row coefficient is negative. bottom is cleared
        ' when two neighbouring coefficients have the same sign.
        For Each c In p.getExprAll
            If c.isNegative Then firstLoop = False
            ' The first coefficient (id 0) sets the expected sign. After that, first is flipped on
            ' every coefficient regardless of its actual sign, so each later term is checked
            ' against a strict alternation. For example, 1,-3,2 keeps bottom True, while 1,-3,-2
            ' clears it at the third term.
            If c.id = 0 Then
                first = Not c.isNegative
            ElseIf first Then
                If Not c.isNegative Then bottom = False
                first = False
            Else
                If c.isNegative Then bottom = False
                first = True
            End If
        Next

        ' Only one verdict is possible: the upper-bound test needs a non-negative r, and the
        ' lower-bound test needs a negative r.
        If firstLoop And Not rb.isNegative Then
            retSH.add("Upper Bound:" & r, "Since #" & r & ">0# and all of the signs in the bottom row of the synthetic division are positive, #" & r & "# is an upper bound for the real roots of the function.", 2)
        ElseIf bottom And rb.isNegative Then
            retSH.add("Lower Bound:" & r, "Since #" & r & "<0# and the signs in the bottom row of the synthetic division alternate sign, #" & r & "# is a lower bound for the real roots of the function.", 2)
        Else
            ' Replacing retSH discards the division steps too, so an inconclusive r leaves no
            ' partial output.
            retSH = New StepHolder(Nothing)
        End If

        Return retSH
    End Function

    ''' <summary>
    ''' Simplifies the current polynomial, then for a real binomial sets it equal to zero and reuses
    ''' EquationOper.completeTheSquare to find c.
    ''' </summary>
    Public Function findSq() As StepHolder

        Dim retSH As New StepHolder(Nothing)


        retSH.merge(New PolyOper(cPolyTxt.str, probInfo).simplify)

        ' cPolyTxt is overwritten with the simplified text, so later calls on this object see the
        ' simplified form.
        If retSH.last <> "" Then cPolyTxt = New PolyStr(retSH.last)

        If cPolyTxt.numberOfTerms = 2 And Not cPolyTxt.isComplex Then
            retSH.add(cPolyTxt.str & "+c", "Find a value for #c# by completing the square.", 2)
            retSH.add(cPolyTxt.str & "=+0", "To find the value of #c# that creates a perfect square trinomial, set the binomial equal to zero and complete the square.", 1)
            Dim eq As String
            Dim csSH As StepHolder
            Dim dv As IOperations
            dv = New EquationOper(cPolyTxt.str & "=+0", probInfo, cPolyTxt.getVar(0))
            csSH = dv.completeTheSquare(False)
            ' Steps are copied up to and including the first one flagged as the
            ' complete-the-square step; the remaining steps of the equation solve are not used.
            For i As Integer = 0 To csSH.stepCount - 1
                retSH.add(csSH(i))
                If csSH.compelteSquareStep(i) Then Exit For
            Next

            ' The right side of the last copied equation step is taken as the value of c.
            eq = (New EquationStr(retSH.last)).rightSide.str

            retSH.add("c=" & eq, "The value of #c# that creates a perfect square trinomial is #" & eq & "#.", 1)
        Else
            retSH.add("Need a binomial.", "Enter a binomial to find the perfect square trinomial.", 1)
        End If

        Return retSH
    End Function

    Public Function longSub() As StepHolder
        Dim retSH As New StepHolder(Nothing)
        Dim s As String
        Dim s2 As String = ""

        Dim doBorrow As Boolean
        Dim curTop As Double
        Dim btn, calc, cary, kp As String

        ' The terms are compared as Single values before any alignment; when the second is larger,
        ' only the refusal step is returned.
        If CSng(cPolyTxt.getExpr(1).str) > CSng(cPolyTxt.getExpr(0).str) Then
            retSH.add("Can not complete long subtraction.", "The absolute value of the number being subtracted can not be larger than the number being subtracted from.", 2)
            Return retSH
        End If

        Dim pa As AlignedProb


        pa = Me.alignDecimals(False)

        s = Me.drawAddSub(pa.top, pa.bot, pa.carry, s2, False, 0, pa.decimalInt, True, Nothing, False, 0)

        retSH.add(s, "Setup the subtraction problem in long subtraction format, placing the larger number on top of the smaller number.", 1)

        ' Column 0 is the rightmost column: each column's digit is prepended to s2, and borrowing
        ' reaches column i+1. Decimal-point columns are skipped.
        For i As Integer = 0 To pa.top.Count - 1
            If pa.top(i) <> "." Then
                ' A column with no bottom digit copies down its top digit, or the reduced carry
                ' value when an earlier borrow changed it.
                If pa.bot(i) = "" Then
                    If pa.carry(i) = "" Then
                        curTop = pa.top(i)
                    Else
                        curTop = pa.carry(i)
                    End If
                    kp = CStr(curTop)

                Else
                    ' The working top value is the carry entry when one exists, because a borrow
                    ' from this column already lowered it.
                    If pa.carry(i) = "" Then

                        curTop = CDbl(pa.top(i)) - CDbl(pa.bot(i))
                        kp = pa.top(i)
                    Else
                        kp = pa.carry(i)
                        curTop = CDbl(pa.carry(i)) - CDbl(pa.bot(i))
                    End If

                End If
                btn = kp
                doBorrow = False
                ' Worked borrow for 52-17 in column 0: 2-7=-5, so 10 is added and carry(0) becomes
                ' "12". carry(1) becomes 5-1=4 and the digit is 5. Column 1 then computes 4-1=3,
                ' giving "35".
                If curTop < 0 Then
                    doBorrow = True
                    curTop += 10
                    If pa.carry(i) = "" Then
                        pa.carry(i) = CStr(CDbl(pa.top(i)) + 10)
                        cary = pa.carry(i)

                    Else
                        pa.carry(i) = CStr(CDbl(pa.carry(i)) + 10)
                        cary = pa.carry(i)
                    End If
                    ' The neighbour's reduced value is derived from its top digit, not from its
                    ' existing carry entry.
                    pa.carry(i + 1) = CStr(CDbl(pa.top(i + 1)) - 1)
                    calc = pa.carry(i)
                    btn = pa.carry(i)
                Else
                    calc = kp
                End If


                ' calc becomes the inline working "top-bottom=digit" shown under the layout, or a
                ' blank when there is nothing to subtract.
                If pa.bot(i) = "" Then
                    calc = " "
                Else
                    calc = calc & "-" & pa.bot(i) & "=" & curTop
                End If


                ' When a borrow happened, an extra drawing of the borrow is added before the
                ' subtraction step for the same column.
                If doBorrow Then
                    s = Me.drawAddSub(pa.top, pa.bot, pa.carry, s2, True, i, pa.decimalInt, True, Nothing, False, 0)
                    retSH.add(s, "Borrow #10# from the digit in the next column to the left.  Add the borrowed #10# to #" & kp & "# to get #" & cary & "#.  Reduce the number that was borrowed from by #1# to get #" & pa.carry(i + 1) & "#.", 2)
                End If
                If i = pa.top.Count - 1 Then
                    ' A zero in the leftmost column is recorded as the placeholder 'V' rather than
                    ' 0, so it can be removed from the final answer.
                    If curTop = 0 Then
                        s2 = "V" & s2
                    Else
                        s2 = curTop & s2
                    End If
                Else
                    s2 = curTop & s2
                End If
                s = Me.drawAddSub(pa.top, pa.bot, pa.carry, s2, True, i, pa.decimalInt, True, Nothing, False, 0)
                retSH.add(s & "<N>" & calc & "<n>", "Subtract #" & pa.bot(i) & "# from #" & btn & "# to get #" & curTop & "#.", 1)
            End If

        Next
        ' Removing 'V' and converting through CDbl drops leading zeros. For 105-100, "V05" becomes
        ' 5.
        s2 = CStr(CDbl(s2.Replace("V", "")))
        retSH.add(s2, "The result of #" & cPolyTxt.str & "# is #" & s2 & "#.", 2)

        Return retSH
    End Function

    ''' <summary>
    ''' The result is built right to left, one digit per column. The decimal point is reinserted at
    ''' the end, based on the longest decimal part (maxDec).
    ''' </summary>
    Public Function longAddition() As StepHolder
        Dim retSH As New StepHolder(Nothing)
        Dim s As String
        Dim raw, lines As String
        Dim lineCount As Integer
        Dim s2 As String = ""
        Dim d As String
        Dim nextStep As Boolean
        Dim top As Double
        Dim result As String
        Dim pa As AlignedProb = Me.alignDecimals(False)

        s = Me.drawAddSub(pa.top, pa.bot, pa.carry, s2, False, 0, pa.decimalInt, False, Nothing, False, 0)
        d = "Setup the addition in long addition format, placing the larger number on top of the smaller number."
        If pa.maxDec <> 0 Then
            d &= "  Align the decimal points in each addend.  If the decimal portion of one term has more digits, add #0# to the end so they are of equal length."
        End If
        retSH.add(s, d, 1)


        For i As Integer = 0 To pa.top.Count - 1
            ' Only columns with a top digit are processed; the bottom digit and any incoming carry
            ' are added to it.
            If pa.top(i) <> "" Then
                If pa.bot(i) = "" Then
                    top = pa.top(i)
                    raw = pa.top(i)
                Else
                    top = CDbl(pa.top(i)) + CDbl(pa.bot(i))
                    raw = pa.top(i) & "+" & pa.bot(i)
                End If
                ' A trailing '+' in the working text is closed with "0", so the shown expression
                ' stays well formed.
                If raw.EndsWith("+") Then raw &= "0"
                ' Column 0 has no carry in, so its carry slot is never read.
                If i > 0 Then
                    If pa.carry(i) <> "" Then
                        top = top + CDbl(pa.carry(i))
                        raw &= "+" & pa.carry(i)
                    End If
                End If
                ' The displayed sum is captured before any carry adjustment. In a two-digit sum,
                ' the tens digit is shown plainly and the ones digit in the colour given by the
                ' <I> marker.
                result = top
                If result.Length() = 2 Then
                    raw &= "=<C>" & result.Chars(0) & "<c><C><I>" & Color.FromArgb(3, 33, 138).ToArgb & "<i>" & result.Chars(1) & "<c>"
                Else
                    raw &= "=<C><I>" & Color.FromArgb(3, 33, 138).ToArgb & "<i>" & result.Chars(0) & "<c>"
                End If
                nextStep = False
                ' A carry is only made while column i+1 is below the last carry index. Otherwise
                ' the whole sum, for example 12, is prepended to s2 unchanged. For 58+67: 8+7=15
                ' carries 1 and writes 5, then 5+6+1=12.
                If top >= 10 And i + 1 < pa.carry.Count - 1 Then nextStep = True : pa.carry(i + 1) = "1" : top = top - 10
                s2 = top & s2
                s = Me.drawAddSub(pa.top, pa.bot, pa.carry, s2, False, i, pa.decimalInt, False, Nothing, False, 0)
                ' When the working has only one term (a digit copied down), no inline calculation
                ' line is shown.
                If New EquationStr(raw).leftSide.numberOfTerms = 1 Then
                    raw = ""
                Else
                    raw = "<N>" & raw & "<n>"
                End If

                s &= "<N><B>-<b><n>" & raw
                If i = 0 Then
                    d = "Add the numbers together from the far right column."
                Else
                    If pa.carry(i) = "" Then
                        d = "Add the numbers together from the next column to the left."
                    Else

                        d = "Add the numbers together from the next column to the left, including the carry digit."
                    End If
                End If
                If nextStep Then d = d & "  Since the result is greater than #10#, carry the tens digit to the next column."
                retSH.add(s, d, 2)
            End If
        Next

        ' Walks the digit string from the right and inserts '.' after maxDec digits. With
        ' maxDec=2, "475" becomes "4.75"; with maxDec=0 no point is added.
        For i As Integer = s2.Length - 1 To 0 Step -1
            lines = s2.Chars(i) & lines
            lineCount += 1
            If lineCount = pa.maxDec Then lines = "." & lines
        Next

        s2 = lines
        retSH.add(s2, "The sum of #" & cPolyTxt.str & "# is #" & s2 & "#.", 1)

        Return retSH
    End Function

    ''' <summary>
    ''' Multiplies digit by digit into one partial-product line per bottom digit. It then shifts the
    ''' lines by place value, adds them column by column and places the decimal point from the total
    ''' number of decimal digits.
    ''' </summary>
    Public Function longMult() As StepHolder
        Dim retSH As New StepHolder(Nothing)
        Dim carLine, leng As Integer
        Dim lt, swapInt As Integer
        Dim top, topBot As String
        Dim result, d As String
        Dim lineCount As Integer

        Dim a1, hundredBot As String
        Dim pa As New AlignedProb
        Dim austr As New ArrayList

        pa.add1 = cPolyTxt.getExpr(0).initStr.replaceFrontPlus
        pa.add2 = cPolyTxt.getExpr(1).removeMultDot.str
        ' The longer factor is always placed on top; its whole and decimal counts are swapped
        ' along with it.
        If pa.add2.Length > pa.add1.Length Then
            a1 = pa.add1
            pa.add1 = pa.add2
            pa.add2 = a1
            swapInt = pa.add1whole
            pa.add1whole = pa.add2whole
            pa.add2whole = swapInt
            swapInt = pa.add1dec
            pa.add1dec = pa.add2dec
            pa.add2dec = swapInt
        End If

        ' Both lists are padded on the left with blanks, so each has add1.Length+add2.Length+1
        ' entries and the digits are right-aligned. Index 0 is always blank.
        For i As Integer = 1 To pa.add2.Length
            pa.top.Add("")
        Next
        For i As Integer = 1 To pa.add1.Length
            pa.bot.Add("")
        Next
        pa.top.Add("")
        pa.bot.Add("")
        For Each c As Char In pa.add1.ToCharArray
            pa.top.Add(CStr(c))
        Next

        For Each c As Char In pa.add2.ToCharArray
            If c <> "" Then
                pa.bot.Add(CStr(c))
                ' austr gets one slot per non-point digit of the bottom factor, each holding one
                ' partial-product line.
                If c <> "." Then austr.Add("")
            End If
        Next

        For i As Integer = 1 To pa.top.Count + 1
            pa.carry.Add("")
        Next
        Dim hbot As ArrayList = pa.bot.Clone
        ' Bottom digits are taken right to left, and the carries are cleared for each new partial
        ' line.
        For botIdx As Integer = hbot.Count - 1 To 0 Step -1
            top = ""
            hundredBot = hbot(botIdx)
            leng = 1
            For i As Integer = 0 To pa.carry.Count - 1
                pa.carry(i) = ""
            Next

            If hundredBot <> "" And hundredBot <> "." Then
                For i As Integer = pa.top.Count - 1 To 0 Step -1
                    topBot = pa.top(i)
                    If cPolyTxt.initStr.hasDecimal Then
                        ' The carry slot moves one place left for each top digit processed (leng
                        ' grows). When the input has a decimal point, the slot is one further
                        ' left.
                        carLine = pa.carry.Count - 1 - leng
                    Else
                        carLine = pa.carry.Count - leng
                    End If
                    If Not (topBot = "" Or topBot = ".") Then
                        result = CInt(hundredBot) * CInt(topBot)
                        d = "Multiply #" & hundredBot & "# by #" & topBot & "#"
                        If pa.carry(carLine) <> "" Then
                            result = CInt(result) + CInt(pa.carry(carLine))
                            d &= " and add the carried #" & pa.carry(carLine) & "#"
                        End If
                        d = d & " to get #" & result & "#."

                        ' A single digit times a single digit plus a carry is at most 89, so a
                        ' value above 9 always has exactly two characters. The tens digit is
                        ' carried unless the next top column to the left is blank, in which case
                        ' the whole value is written.
                        If (CInt(result) > 9) And Not pa.top(i - 1) = "" Then
                            pa.carry(carLine - 1) = CStr(result.Chars(0))
                            top = result.Chars(1) & top
                            d &= "  Place the ones digit (#" & result.Chars(1) & "#) in the result line and carry the tens digit (#" & result.Chars(0) & "#)."
                        Else
                            d &= "  Place the result in the next column in the result line.  There is one result line for each digit in #" & cPolyTxt.getExpr(1).str & "#."
                            top = result & top
                        End If
                        d &= "  There is one result line for each digit in the #" & cPolyTxt.getExpr(1).str & "#."

                        leng = leng + 1
                        austr(lt) = top
                        retSH.add(Me.drawMult(pa.top, pa.bot, pa.carry, "", False, leng, pa.decimalInt, False, austr, True, lt, ""), d, 2)
                    End If

                Next
                lt += 1
            End If

        Next
        ' Each partial line gets one more trailing "x" than the previous line, to shift it by
        ' place value. For 23×45, the lines are "115" and "92x".
        Dim lArr As New ArrayList
        For Each top In austr
            For i As Integer = 1 To lineCount
                top &= "x"
            Next
            lArr.Add(top)
            lineCount += 1
        Next
        Dim h, count1, count2 As Integer
        Dim jopString As String
        Dim cararr As String
        Dim sh As StepHolder
        cararr = ""
        topBot = ""

        If austr.Count > 1 Then
            ' Column i is counted from the right. Lines too short to reach it add nothing, and an
            ' "x" adds 0. For 23×45: 5+0=5, 1+2=3, then 1+9=10; the last line's leftmost column is
            ' reached, so the whole 10 is written, giving "1035".
            For i As Integer = 1 To (pa.add2.Length + pa.add1.Length)
                top = ""
                h = 0
                For Each cArr As String In lArr

                    count1 = cArr.Length - i
                    count2 = cArr.Length - i + 1

                    If count1 >= 0 Then
                        If cArr.Chars(count1) <> "x" And cArr.Chars(count1) <> "" Then
                            top = top & "+" & cArr.Chars(count1)
                        Else
                            top &= "+0"
                        End If
                    End If
                    If count2 >= 0 Then
                        If count2 <= cArr.Length - 1 Then
                            If cArr.Chars(count2) <> "x" And cArr.Chars(count2) <> "" Then
                                h += 1
                            End If
                        End If
                    End If
                Next
                If top <> "" Then

                    If cararr <> "" Then
                        top = top & "+" & cararr
                    End If
                    ' The column sum is evaluated by simplifying the "+a+b" text. The raw text is
                    ' used if simplification yields nothing.
                    sh = New PolyOper(top, probInfo).simplify
                    sh.removeFrontOper()
                    If sh.last = "" Then jopString = top Else jopString = sh.last

                    Dim botAdd As Integer = 0
                    If Not cPolyTxt.initStr.hasDecimal Then botAdd = 1
                    If i < (pa.add2.Length + pa.add1.Length + botAdd) Then
                        If CInt(jopString) > 9 Then
                            If count1 = 0 Then
                                d = "Add the numbers in each column.  In this case, add #" & top & "# to get #" & jopString & "#."
                                topBot = jopString & topBot
                            Else
                                cararr = jopString.Chars(0)
                                topBot = jopString.Chars(1) & topBot
                                d = "Add the numbers in each column.  In this case, add #" & top & "# to get #" & jopString & "#, then place the #" & jopString.Chars(1) & "# in the result line and carry the #" & jopString.Chars(0) & "#."
                            End If
                        Else
                            cararr = ""
                            topBot = jopString & topBot
                            d = "Add the numbers in each column.  In this case, add #" & top & "# to get #" & jopString & "#, then place the #" & jopString & "# in the result line."
                        End If
                    End If
                    topBot = topBot.Replace("+", "")
                    If New EquationStr(top).leftSide.numberOfTerms = 1 Then
                        top = ""
                    Else
                        top = "<N>" & top & "<n>"
                    End If
                    retSH.add(Me.drawMult(pa.top, pa.bot, pa.carry, "", False, leng, pa.decimalInt, False, austr, True, lt, topBot) & top, d, 2)

                End If

            Next
        Else
            ' With a single partial line, that line is already the product.
            topBot = CStr(austr.Item(0))
        End If

        ' The decimal places of the product equal the decimal digits of both factors added
        ' together.
        If pa.add1.IndexOf(".") >= 0 Then
            leng = pa.add1.Split(".")(1).Length
        Else
            leng = 0
        End If

        If pa.add2.IndexOf(".") >= 0 Then
            leng = leng + pa.add2.Split(".")(1).Length

        End If

        Dim finalResult As String = ""
        ' The point is inserted when exactly leng digits have been collected from the right.
        ' "1035" with leng 2 becomes "10.35"; the added '.' makes the length leng+1, so it is
        ' inserted only once.
        For i As Integer = topBot.Length - 1 To 0 Step -1
            finalResult = topBot.Chars(i) & finalResult
            If finalResult.Length = leng And leng <> 0 Then
                finalResult = "." & finalResult
            End If
        Next
        ' The start and end polynomials are cleared before the final answer step.
        retSH.endPoly = ""
        retSH.startPoly = ""
        If leng <> 0 Then
            d = "To find the number of decimal places needed in the answer, add the number of decimal places in the multiplier and multiplicand.  In this case, there is a total of #" & leng & "#, so the answer must have #" & leng & "# decimal places as well."
        Else
            d = "The result of #" & cPolyTxt.str & "# is #" & finalResult & "#."
        End If
        retSH.add(finalResult, d, 1)


        Return retSH
    End Function

End Class
