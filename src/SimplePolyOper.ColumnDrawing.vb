' Turns digit lists into tagged text layouts of column addition, subtraction and multiplication,
' and runs step-producing operations (estimation, limits, derivatives, integrals) on the
' polynomial held in cPolyTxt. The drawing functions build their layout by prepending or appending
' markup-tagged rows; most lists are read least-significant entry first. The step functions share
' one pattern. They loop over cPolyTxt.getExprAll, hand each expression to another operator class
' and merge its StepHolder. Before each merge they set startPoly and endPoly so the step shows the
' whole polynomial. Afterwards they replace cPolyTxt with the final result, so a later simplify
' call works on the new text.
Partial Public Class SimplePolyOper
    Implements IOperations
    ''' <summary>
    ''' Builds one string with a carry row, the first operand, an operator row with the second
    ''' operand, and the result row. Each list element is prepended, so index 0 of l1, l2 and carry
    ''' ends up rightmost. resChar counts result digits from the right and marks one for
    ''' highlighting. decimalInt is the index left of which a point is written.
    ''' </summary>
    Public Function drawAddSub(ByVal l1 As ArrayList, ByVal l2 As ArrayList, ByVal carry As ArrayList, ByVal res As String, ByVal xout As Boolean, ByVal resChar As Integer, ByVal decimalInt As Integer, Optional ByVal isSub As Boolean = False, Optional ByVal resultArray As ArrayList = Nothing, Optional ByVal noDecimalPoint As Boolean = False, Optional ByVal row As Integer = 0) As String
        Dim str_answer As String = "" 'holds the answer
        Dim carryCount As Integer
        Dim l2Count As Integer
        Dim tempCarry As String
        Dim tempL1 As String
        Dim l1Digits As String
        Dim indx As Integer
        Dim indx2 As Integer
        Dim tempRes As String
        Dim i As Integer
        Dim tempL2 As String
        Dim indx3 As Integer
        Dim countIndex As Integer
        Dim tempres2 As String
        Dim i4 As Integer
        Dim blanks As String
        Dim indx4 As Integer
        Dim carryCountDraw As Integer
        ' Subtraction wraps every carry slot in <Q> spans, and an empty slot still produces a
        ' blank "<Q> <q>" cell. Addition uses bare characters and a plain space for empty slots.
        If isSub Then
            'carry digit
            carryCount = 0
            For Each tempCarry In carry
                If tempCarry = "" Then
                    If carryCount = carry.Count - 1 Then
                        carryCount = l1.Count - 1
                    End If
                    str_answer = "<Q> <q>" & str_answer
                Else
                    ' The carry one column left of the highlighted result digit gets <C> tags;
                    ' with resChar 0, the carry at index 1 is coloured.
                    If resChar + 1 = carryCount Then
                        If tempCarry.Length = 1 Then
                            ' Only one "<B>2<b>" marker is added: the first non-empty carry met
                            ' (the rightmost) gets it, and later carries see the tag and skip it.
                            If str_answer.IndexOf("<B>") >= 0 Then
                                str_answer = "<Q><S><C>" & tempCarry & "<c><s><q>" & str_answer
                            Else
                                str_answer = "<B>2<b><Q><S><C>" & tempCarry & "<c><s><q>" & str_answer
                            End If
                        Else
                            If str_answer.IndexOf("<B>") >= 0 Then
                                str_answer = "<S><C>" & tempCarry & "<c><s>" & str_answer
                            Else
                                str_answer = "<B>2<b><S><C>" & tempCarry & "<c><s>" & str_answer
                            End If
                        End If
                    Else
                        If tempCarry.Length = 1 Then
                            If str_answer.IndexOf("<B>") >= 0 Then
                                str_answer = "<Q><S>" & tempCarry & "<s><q>" & str_answer
                            Else
                                str_answer = "<B>2<b><Q><S>" & tempCarry & "<s><q>" & str_answer
                            End If
                        Else
                            If str_answer.IndexOf("<B>") >= 0 Then
                                str_answer = "<S>" & tempCarry & "<s>" & str_answer
                            Else
                                str_answer = "<B>2<b><S>" & tempCarry & "<s>" & str_answer
                            End If
                        End If
                    End If
                End If
                carryCount += 1
            Next
            carryCount = 0
        Else
            'Add algorithm
            carryCount = 0
            For Each tempCarry In carry
                If tempCarry = "" Then
                    If carryCount = carry.Count - 1 Then
                        carryCount = l1.Count - 1
                    End If
                    str_answer = " " & str_answer
                Else

                    ''''''''THIS IS THE PLACE WHERE THE RED CARRY IS DISPLAYED IN ADITION PROBLEMS

                    If resChar + 1 = carryCount Then
                        str_answer = "<C>" & tempCarry & "<c>" & str_answer
                    Else
                        str_answer = tempCarry & "" & str_answer
                    End If
                End If
                carryCount += 1
            Next
            carryCount = 0
        End If
        ' Subtraction leaves its <Q> open here and closes it at the end. Addition gets wrapped in
        ' <Q>...<q> as a whole instead.
        If isSub Then
            str_answer = str_answer & "<Q><N>"
        Else
            str_answer = str_answer & "<N> "
        End If
        ' Uses carryCount as the index into both l1 and carry, so carry must have at least as many
        ' entries as l1. A digit with a carry above it is wrapped in <X> tags when xout is set.
        For Each tempL1 In l1
            If carry(carryCount) <> "" Then
                If xout Then
                    l1Digits = "<X>" & l1(carryCount) & "<x>" & l1Digits
                Else
                    l1Digits = l1(carryCount) & l1Digits
                End If
            Else
                l1Digits = l1(carryCount) & l1Digits
            End If
            ' The point goes in right after the digit at decimalInt is prepended, so decimalInt+1
            ' digits follow it. For example, l1 = {5,2,1} with decimalInt 1 gives "1.25".
            If carryCount = decimalInt Then
                l1Digits = "." & l1Digits
            End If
            carryCount += 1
        Next
        If isSub Then
            l1Digits = " " & l1Digits
        End If
        ' l2Count counts only non-empty second-operand entries. The operator row is then padded by
        ' l1.Count minus that count; with 3 entries in l1 and {4,""} in l2, that is 2 spaces.
        For Each tempL2 In l2
            If tempL2 <> "" Then
                l2Count += 1
            End If
        Next
        str_answer = str_answer & l1Digits & "<n>"
        If resultArray Is Nothing Then
            resultArray = New ArrayList
            resultArray.Add(res)
        End If
        str_answer = str_answer & "<N><U>"
        If isSub Then
            str_answer = str_answer & "-"
        Else
            str_answer = str_answer & "PLUS"
        End If
        If carryCountDraw = 0 Then
            For indx = 1 To l1.Count - l2Count
                str_answer = str_answer & " "
            Next
        End If
        tempRes = res
        countIndex = tempRes.Length 'Holds the number of digits regaurdless if there are blank spaces.
        tempres2 = ""
        ' Walks res from its last character to its first. tempRes.Length-1-indx2 is the distance
        ' from the right end. When that distance equals resChar, the character is wrapped with a
        ' colour tag carrying the ARGB integer of RGB(3,33,138). When it equals decimalInt, a
        ' point is placed before that character.
        For indx2 = tempRes.Length - 1 To 0 Step -1
            If tempRes.Length - 1 - indx2 = resChar Then
                tempres2 = "<C><I>" & CInt(Color.FromArgb(3, 33, 138).ToArgb) & "<i>" & tempRes(indx2) & "<c>" & tempres2
            Else
                tempres2 = tempRes(indx2) & tempres2
            End If
            If tempRes.Length - 1 - indx2 = decimalInt Then
                tempres2 = "." & tempres2
            End If
        Next
        ' The extra leading space for subtraction is counted in countIndex, so the padding below
        ' allows for it.
        If isSub Then
            countIndex = countIndex + 1
            tempres2 = " " & tempres2
        End If
        tempRes = tempres2
        ' An empty result still yields a one-space result row.
        If tempRes = "" Then
            tempRes = " "
        End If
        l1Digits = ""
        ' Reuses l1Digits to build the second operand, prepending each entry. The point is placed
        ' the same way as for l1 unless noDecimalPoint is set.
        For Each tempL2 In l2
            l1Digits = tempL2 & l1Digits
            If i = decimalInt And Not noDecimalPoint Then
                l1Digits = "." & l1Digits
            End If
            i += 1
        Next
        If carryCountDraw = 0 Then
            ' The loop runs from 0 inclusive, so it adds l1.Count-countIndex+1 spaces. For
            ' example, a 3-entry l1 and result "47" get 2 leading spaces. If the result is wider,
            ' nothing is added.
            For indx3 = 0 To l1.Count - countIndex
                tempRes = " " & tempRes
            Next
        Else
            For indx4 = 1 To l1.Count - countIndex - row
                tempRes = " " & tempRes
            Next
        End If
        If carryCountDraw = 0 Then
            ' Appends the second operand, closes the <U> span and operator row, then adds the
            ' result row.
            str_answer &= l1Digits & "<u><n><N>" & tempRes & "<n>"
        Else
            blanks = ""
            For i4 = 1 To row
                blanks &= " "
            Next
            str_answer &= "<u><n><N>" & tempRes & blanks & "<n>"
            str_answer = str_answer.Replace("<N><U><u><n>", "")
        End If
        ' Any "V" in the digit entries becomes a blank. None of the tags used here contain a V, so
        ' the markup is not touched.
        str_answer = str_answer.Replace("V", " ")
        carryCountDraw += 1
        If isSub Then
            str_answer &= "<q>"
        Else
            str_answer = "<Q>" & str_answer & "<q>"
        End If
        Return str_answer
    End Function

    ''' <summary>
    ''' Lays out long multiplication from top to bottom: carries, l1, "x" with l2, one row per
    ''' partial product in resultArray, then answer. Entries are read left to right here, not
    ''' reversed. resultArray must be supplied, because the For Each over Nothing throws.
    ''' </summary>
    Public Function drawMult(ByVal l1 As ArrayList, ByVal l2 As ArrayList, ByVal carry As ArrayList, ByVal res As String, ByVal xout As Boolean, ByVal resChar As Integer, ByVal decimalInt As Integer, Optional ByVal isSub As Boolean = False, Optional ByVal resultArray As ArrayList = Nothing, Optional ByVal noDecimalPoint As Boolean = False, Optional ByVal row As Integer = 0, Optional ByVal answer As String = "") As String
        Dim str_answer As String
        Dim str_l1 As String
        Dim hold As String
        Dim title As String
        Dim thisTitle As String
        Dim indx1 As Integer
        Dim blanks As String
        For indx1 = 0 To carry.Count - 1
            hold = carry(indx1)
            ' An extra space is added wherever l1 holds "." at the same index, so the carries stay
            ' above their digits across the decimal point.
            If hold = "" Then
                title &= " "
                If indx1 < l1.Count Then
                    If l1(indx1) = "." Then
                        title &= " "
                    End If
                End If
            Else
                title &= hold
                If indx1 < l1.Count Then
                    If l1(indx1) = "." Then
                        title &= " "
                    End If
                End If
            End If
        Next
        ' Removing "<b><B>" joins adjacent bold spans that carries may have placed side by side.
        title = title.Replace("<b><B>", "")
        str_answer &= "<Q>" & title & "<N> "
        Dim temp As String
        title = ""
        For indx1 = 0 To l1.Count - 1
            temp = l1(indx1)
            If temp = "" Then
                title &= " "
            Else
                title &= temp
            End If
        Next
        str_answer &= title & "<n><N><U>x"
        title = ""
        For indx1 = 0 To l2.Count - 1
            temp = l2(indx1)
            If temp = "" Then
                title &= " "
            Else
                title &= temp
            End If
        Next
        str_answer &= title & "<u><n>"
        Dim indx2 As Integer
        ' indx2 is the partial-product row number. Each row is padded on the left by
        ' l1.Count-length-indx2 spaces and on the right by indx2 spaces, so every later row shifts
        ' one column left. For example, with 4 entries in l1, row 0 "369" gets 1 leading space and
        ' row 1 "123" gets 0 leading and 1 trailing.
        For Each str_l1 In resultArray
            thisTitle = ""
            ' When an answer is given, the last partial-product row opens a <U> span. That span is
            ' closed on the same row before the answer row.
            If answer <> "" And indx2 = resultArray.Count - 1 Then
                thisTitle = thisTitle & "<N><U>"
            Else
                thisTitle &= "<N>"
            End If
            ' A bold "." or a plain space fills the first column, keeping rows the same width
            ' whether or not the problem has a decimal.
            If cPolyTxt.initStr.hasDecimal Then
                thisTitle &= "<B>.<b>"
            Else
                thisTitle &= " "
            End If
            blanks = ""
            For indx1 = 1 To l1.Count - str_l1.Length - indx2
                blanks &= " "
            Next
            thisTitle &= blanks & ""

            If str_l1 = "" Then

            Else
                thisTitle &= str_l1
            End If
            blanks = ""
            For indx1 = 1 To indx2
                blanks &= " "
            Next
            If blanks <> "" Then
                If str_l1 = "" Then
                    thisTitle &= blanks & ""
                Else
                    thisTitle &= blanks
                End If
            End If
            If answer <> "" And indx2 = resultArray.Count - 1 Then

                str_answer &= thisTitle & "<u><n>"
            Else
                str_answer &= thisTitle & "<n>"
            End If
            indx2 += 1
        Next
        blanks = ""
        ' Pads the answer row with l1.Count-answer.Length spaces plus one, to match the left
        ' column used by the rows above.
        For indx1 = 1 To l1.Count - answer.Length
            blanks &= " "
        Next
        blanks &= " "
        str_answer = str_answer.Replace("<b><B>", "")
        str_answer = str_answer & "<N>" & blanks & "" & answer & "<n><q>"
        Return str_answer
    End Function
    ''' <summary>
    ''' Builds a multiplication layout in which blank cells are filled with bold placeholder
    ''' characters. It lists carries first, then l1, and finally prepends l2 to the whole string.
    ''' Each non-empty resultArray entry becomes its own padded row.
    ''' </summary>
    Public Function drawMultold(ByVal l1 As ArrayList, ByVal l2 As ArrayList, ByVal carry As ArrayList, ByVal res As String, ByVal xout As Boolean, ByVal resChar As Integer, ByVal decimalInt As Integer, Optional ByVal isSub As Boolean = False, Optional ByVal resultArray As ArrayList = Nothing, Optional ByVal noDecimalPoint As Boolean = False, Optional ByVal row As Integer = 0) As String
        Dim str_answer As String 'holds the answer
        Dim carryCount As Integer
        Dim l2Count As Integer
        Dim tempCarry As String
        Dim tempL1 As String
        Dim l1Digits As String
        Dim tempL2 As String
        For Each tempCarry In carry
            If tempCarry = "" Then
                ' When the last carry is empty, its index is remapped to l1.Count-1. This keeps
                ' the l1 lookup below inside the list even when carry is longer than l1.
                If carryCount = carry.Count - 1 Then
                    carryCount = l1.Count - 1
                End If
                ' An empty carry slot shows the l1 entry at the same index in bold, or a bold "3"
                ' when that entry is empty too.
                If l1(carryCount) <> "" Then
                    str_answer = "<B>" & l1(carryCount) & "<b>" & str_answer
                Else
                    str_answer = "<B>3<b>" & str_answer
                End If
            Else
                If resChar + 1 = carryCount Then
                    If tempCarry.Length = 1 Then
                        str_answer = "<B>.<b><S><C>" & tempCarry & "<c><s>" & str_answer
                    Else
                        str_answer = "<S><C>" & tempCarry & "<c><s>" & str_answer

                    End If
                Else
                    If tempCarry.Length = 1 Then
                        str_answer = "<B>.<b><S>" & tempCarry & "<s>" & str_answer
                    Else
                        str_answer = "<S>" & tempCarry & "<s>" & str_answer
                    End If

                End If
            End If

            carryCount += 1
        Next
        carryCount = 0
        ' Joins adjacent bold spans so the placeholder runs become single tags.
        str_answer = str_answer.Replace("<b><B>", "")
        str_answer &= "<N><B>0<b>"
        For Each tempL1 In l1
            If carry(carryCount) <> "" Then
                If xout Then
                    l1Digits = "<X>" & l1(carryCount) & "<x>" & l1Digits
                Else
                    l1Digits = l1(carryCount) & l1Digits
                End If
            Else
                If l1(carryCount) <> "" Then
                    l1Digits = l1(carryCount) & l1Digits
                Else
                    l1Digits = "<B>3<b>" & l1Digits
                End If
            End If
            If carryCount = decimalInt Then
                l1Digits = "." & l1Digits
            End If
            carryCount += 1
        Next
        If isSub Then
            l1Digits = "<B>-<b>" & l1Digits
        End If
        For Each tempL2 In l2
            If tempL2 <> "" Then
                l2Count += 1
            End If
        Next
        l1Digits = l1Digits.Replace("<b><B>", "")
        str_answer = str_answer & l1Digits & "<n>"
        l1Digits = ""
        For Each tempL2 In l2
            If tempL2 <> "" Then
                l1Digits = l1Digits & tempL2
            Else
                l1Digits = l1Digits & "<B>3<b>"
            End If
        Next
        ' The second operand row is put in front of everything built so far.
        str_answer = l1Digits & str_answer
        If resultArray Is Nothing Then
            resultArray = New ArrayList
            resultArray.Add(res)
        End If
        Dim nextL1, tempRes, tempres2, blanks As String
        Dim carryCountDraw, countIndex, indx, indx2, indx3, indx4 As Integer
        ' Empty resultArray entries are skipped entirely. carryCountDraw counts the rows drawn, so
        ' only the first row takes the l2Count-based padding.
        For Each nextL1 In resultArray
            If nextL1 <> "" Then
                str_answer &= "<N><U>"

                If isSub Then
                    str_answer &= "-"
                End If
                If carryCountDraw = 0 Then
                    ' (1 And Not isSub) is 1 when isSub is False, since Not False is -1 and 1 And
                    ' -1 is 1, and 0 when it is True. Addition rows therefore get one more
                    ' placeholder.
                    For indx = 1 To l1.Count - l2Count + (1 And Not (isSub))
                        str_answer &= "<B>0<b>"
                    Next
                End If
                tempRes = nextL1
                countIndex = tempRes.Length 'Holds the number of digits regaurdless if there are blank spaces.
                tempres2 = ""
                For indx2 = tempRes.Length - 1 To 0 Step -1
                    If tempRes.Length - 1 - indx2 = resChar Then
                        tempres2 = "<C><I>" & CInt(Color.FromArgb(3, 33, 138).ToArgb) & "<i>" & tempRes(indx2) & "<c>" & tempres2
                    Else
                        tempres2 = tempRes(indx2) & tempres2
                    End If
                    If tempRes.Length - 1 - indx2 = decimalInt Then
                        tempres2 = "." & tempres2
                    End If
                Next
                If isSub Then
                    tempRes = "<B>-<b>" & tempres2
                Else
                    tempRes = tempres2
                End If
                If tempRes = "" Then
                    tempRes = "<B>0<b>"
                End If
                l1Digits = ""
                If carryCountDraw = 0 Then
                    For indx3 = 1 To l1.Count - countIndex
                        tempRes = "<B>0<b>" & tempRes
                    Next
                    If Not isSub Then
                        tempRes = "<B>0<b>" & tempRes
                    End If
                Else
                    ' Later rows are padded on the left by l1.Count-countIndex-row placeholders
                    ' and on the right by row placeholders.
                    For indx4 = 1 To l1.Count - countIndex - row
                        tempRes = "<B>0<b>" & tempRes
                    Next
                End If
                If carryCountDraw = 0 Then
                    str_answer &= l1Digits & "<u><n><N>" & tempRes & "<n>"
                Else
                    blanks = ""
                    For carryCount = 1 To row

                        blanks &= "<B>0<b>"
                    Next
                    str_answer &= "<u><n><N>" & tempRes & blanks & "<n>"
                    ' Drops an operator row that was opened and closed with nothing between.
                    str_answer = str_answer.Replace("<N><U><u><n>", "")
                End If
                carryCountDraw += 1
            End If
        Next
        str_answer = str_answer.Replace("<b><B>", "")
        Return str_answer
    End Function
    ''' <summary>
    ''' Returns the steps of simplify on the current polynomial in a new holder.
    ''' </summary>
    Public Function simplifyForLimit(ByVal var As String) As StepHolder
        Dim answer As New StepHolder(Nothing)
        answer.merge(simplify)
        Return answer
    End Function
    ''' <summary>
    ''' Front-end estimation; rounding runs only when the polynomial has neither fractions nor
    ''' variables.
    ''' </summary>
    Public Function estimate() As StepHolder
        Dim answer As New StepHolder(Nothing)
        Dim tempAnswer As StepHolder = New StepHolder(Nothing)
        Dim saveOriginal As String = cPolyTxt.str
        Dim divByStr As String
        Dim e As ExprStr
        Dim temp As String
        If Not cPolyTxt.hasFraction And Not cPolyTxt.hasVariable Then
            For Each e In cPolyTxt.getExprAll
                ' The rounding place is 10 to the power of (digits of the rounded value minus 2),
                ' and a minus sign counts as a digit. For example, "347.6" rounds to 348, 3
                ' digits, so the place is 10. "7" gives 0.1.
                divByStr = Math.Pow(10, CStr(Math.Round(CDbl(e.str), 0)).Length - 2)
                tempAnswer = New NumberOper(e.str).round(divByStr)
                ' temp holds the already-rounded text and getRemainingExpr the rest. This way each
                ' merged step shows the whole expression, not just the term being rounded.
                answer.startPoly = temp
                answer.endPoly = cPolyTxt.getRemainingExpr(e)
                If tempAnswer.last <> "" Then
                    answer.merge(tempAnswer)
                    temp &= tempAnswer.last
                Else
                    temp &= e.str
                End If
            Next
        End If
        ' cPolyTxt must be replaced before simplify, because simplify acts on cPolyTxt.
        ' saveOriginal keeps the pre-estimate text for the final step.
        If answer.last <> "" Then
            cPolyTxt = New PolyStr(answer.last)
        End If
        answer.startPoly = ""
        answer.merge(simplify)
        answer.add(saveOriginal & "APPROX" & answer.last, "The approximate value of #" & saveOriginal & "# found by front-end estimation.", 2, "", "", False, False, False)
        Return answer
    End Function
    ''' <summary>
    ''' Substitutes the limit value into each expression through ExprOper.evaluateLimit. The pieces
    ''' are joined the same way as in estimate, and cPolyTxt becomes the combined result.
    ''' </summary>
    Public Function evaluateEachExpr(ByVal lim As String, ByVal var As String) As StepHolder
        Dim answer As New StepHolder(Nothing)
        Dim tempAnswer As StepHolder
        Dim temp As String
        Dim e As ExprStr
        For Each e In cPolyTxt.getExprAll
            tempAnswer = New ExprOper(e.str, probInfo, False, False, False, False, False, False, False, False, False, False, False, False, False, False).evaluateLimit(lim, var)
            answer.startPoly = temp
            answer.endPoly = cPolyTxt.getRemainingExpr(e)
            If tempAnswer.last <> "" Then
                answer.merge(tempAnswer)
                temp &= tempAnswer.last
            Else
                temp &= e.str
            End If
        Next
        If answer.last <> "" Then
            cPolyTxt = New PolyStr(answer.last)
        End If

        Return answer
    End Function
    Public Function evaluateLimit(ByVal lim As String, ByVal var As String) As StepHolder
        Dim answer As New StepHolder(Nothing)
        Dim tempAnswer As StepHolder
        ' After this merge, cPolyTxt holds the substituted polynomial, which the infinity count
        ' below inspects.
        answer.merge(evaluateEachExpr(lim, var))
        Dim negInfinityCount As Integer
        Dim posInfinityCount As Integer
        Dim e As ExprStr
        For Each e In cPolyTxt.getExprAll
            If e.hasInfinity Then
                If e.isNegative Then
                    negInfinityCount += 1
                Else
                    posInfinityCount += 1
                End If
            End If
        Next
        ' The single-infinity cases are tested first because the ">0" branches would also match a
        ' count of 1. Two positive and no negative infinities fall to the third branch and give
        ' "+INFINITY".
        If posInfinityCount = 1 And negInfinityCount = 0 Then
            answer.add("+INFINITY", "#INFINITY# plus any defined expression is #INFINITY#.", 2, "", "", False, False, False)
        ElseIf negInfinityCount = 1 And posInfinityCount = 0 Then
            answer.add("-INFINITY", "#-INFINITY# plus any defined expression is #-INFINITY#.", 2, "", "", False, False, False)
        ElseIf posInfinityCount > 0 And negInfinityCount = 0 Then
            answer.add("+INFINITY", "#INFINITY# plus #INFINITY# is #INFINITY#.", 1, "", "", False, False, False)
        ElseIf negInfinityCount > 0 And posInfinityCount = 0 Then
            answer.add("-INFINITY", "#-INFINITY# plus #-INFINITY# is #-INFINITY#.", 1, "", "", False, False, False)
        ElseIf posInfinityCount > 0 And negInfinityCount > 0 Then
            answer.add(cPolyTxt.str & " is an indeterminate form.", "This is an indeterminate form, the value of infinity minus infinity is unknown.", 2, "", "", False, False, False)
            If saveEvaluatePoly.hasVariable(var) Then
                tempAnswer = New PolyOper(saveEvaluatePoly.str, probInfo).factor
                tempAnswer.changeDetailLevel(3, False)
                tempAnswer.changeDetailLevelLastStep(2, False)
                answer.merge(tempAnswer)
                If tempAnswer.last <> "" Then
                    answer.merge(New PolyOper(tempAnswer.last, probInfo).evaluateLimit(lim, var))
                Else
                    ' If factoring produced nothing, the limit is reported as nonexistent and
                    ' indeterminateForm is set.
                    answer.add("Limit does not exist.", "#INFINITY# minus #INFINITY# is an indeterminate form therefore the limit does not exist.", 1, "", "", False, False, False)
                    answer.indeterminateForm = True
                End If
            Else
                answer.indeterminateForm = True
            End If
        Else
            ' With no infinities, the substituted polynomial is simplified to give the limit.
            answer.merge(New PolyOper(cPolyTxt.str, probInfo).simplify)
        End If
        Return answer
    End Function
    Public Function derivative(ByVal var As String, ByVal implicit As ImplicitInfo, ByVal usedName As ArrayList) As StepHolder Implements IOperations.derivative
        Dim answer As New StepHolder(Nothing)
        Dim tempAnswer As New StepHolder(Nothing)
        Dim tempStr As String
        Dim stepStart As String
        Dim holdStepStart As String
        ' Sets _noRational before simplify runs.
        _noRational = True

        ' tempStr is the derivative prefix, "+dy/dx " for implicit problems or "+d/dx " otherwise.
        ' stepStart adds the current polynomial and "=" so each step reads as an equation.
        If implicit.isImplicitProb Then
            tempStr = "+d" & implicit.functionVar & "/d" & implicit.respectToVar & " "
            stepStart = tempStr & cPolyTxt.str & "="
        Else
            tempStr = "+d/d" & var & " "
            stepStart = "+d/d" & var & " " & cPolyTxt.str & "="
        End If
        answer.startPoly = stepStart
        answer.merge(simplify)
        answer.merge(simplify)
        Dim e As ExprStr
        Dim polyStr As String
        Dim eq As EquationStr
        Dim tempSimp As StepHolder
        ' polyStr accumulates the derivatives found so far. startPoly shows them after the prefix,
        ' and endPoly applies the prefix to the terms not yet differentiated.
        For Each e In cPolyTxt.getExprAll
            holdStepStart &= tempAnswer.last
            tempAnswer = New SimpleExprOper(e.str, probInfo, False, False, False, False).derivative(var, implicit, usedName)
            If New MathString(tempAnswer.last).isEquation Then
                answer.startPoly = ""
            Else
                answer.startPoly = stepStart & polyStr
            End If
            If tempAnswer.removeStartPoly Then
                answer.startPoly = ""
            End If
            If cPolyTxt.getRemainingExpr(e) <> "" Then
                answer.endPoly = tempStr & cPolyTxt.getRemainingExpr(e)
            Else
                answer.endPoly = ""
            End If
            ' When a term's derivative comes back as an equation, only its right side is added to
            ' polyStr.
            eq = New EquationStr(tempAnswer.last)
            If eq.initStr.isEquation Then
                polyStr &= eq.rightSide.str
            Else
                polyStr &= tempAnswer.last
            End If

            answer.merge(tempAnswer)
            ' A term that marks the problem complete ends the whole derivative with the steps
            ' gathered so far.
            If tempAnswer.problemComplete Then
                Return answer
            End If
        Next
        ' The joined term results are simplified again with dedicated flags; for an equation, only
        ' the right side is simplified.
        If answer.last <> "" Then
            answer.startPoly = stepStart
            answer.endPoly = ""
            If (New EquationStr(answer.last).initStr.isEquation) Then
                tempSimp = New PolyOper(New EquationStr(answer.last).rightSide.str, probInfo, False, False, True, False, False, False, False, False, True, False, False, False, False).simplify
            Else
                tempSimp = New PolyOper(answer.last, probInfo, False, False, True, False, False, False, False, False, True, False, False, False, False).simplify
            End If
            answer.merge(tempSimp)
            ' If that simplification added no step and there were several terms, a summary step
            ' with polyStr is added so the combined derivative still appears.
            If tempSimp.last = "" And cPolyTxt.numberOfTerms > 1 Then
                answer.add(polyStr, "The derivative of #" & cPolyTxt.str & "# is #" & polyStr & "#.", 1, "", "", False, False, False)
            End If
            cPolyTxt = New PolyStr(answer.last)
        End If


        Return answer

    End Function
    ''' <summary>
    ''' Integrates term by term through ExprOper. endPoly shows the remaining terms wrapped by
    ''' intStr, so each step displays the whole integral.
    ''' </summary>
    Public Function integrate(ByVal var As String, ByVal intStr As IntegralStr, ByVal noBar As Boolean) As StepHolder Implements IOperations.integrate
        Dim answer As New StepHolder(Nothing)
        Dim tempAnswer As New StepHolder(Nothing)
        Dim e As ExprStr
        Dim polyStr As String
        Dim eq As EquationStr
        For Each e In cPolyTxt.getExprAll

            'evaluate term.
            tempAnswer = New ExprOper(e.str, probInfo, False, False, False, False, False, False, False, False, False, False, False, False, False, False).integrate(var, intStr, noBar)
            If New MathString(tempAnswer.last).isEquation Then
                answer.startPoly = ""
            Else
                answer.startPoly = polyStr
            End If
            If cPolyTxt.getRemainingExpr(e) <> "" Then
                answer.endPoly = "+" & intStr(cPolyTxt.getRemainingExpr(e), False)
            Else
                answer.endPoly = ""
            End If
            eq = New EquationStr(tempAnswer.last)
            If eq.initStr.isEquation Then
                polyStr &= eq.rightSide.str
            Else
                polyStr &= tempAnswer.last
            End If


            ' For an indefinite integral (no upper bound), "PLUSC" is appended to endPoly.
            ' Multi-step term results also get an extra step explaining the constant, unless their
            ' text already contains it.
            If tempAnswer.stepCount > 1 And intStr.rangeHigh.str = "" Then
                answer.merge(tempAnswer)
                If tempAnswer.last.IndexOf("PLUSC") < 0 Then answer.endPoly &= "PLUSC"
                answer.add(tempAnswer.last, "The indefinite integral also has some unknown constant.  This can be proven by completing the opposite operation (derivative) in which #C# would go to #0#.  The value of #C# can be found in cases when an initial condition of the function is given.", 2, "", "", False, False, False)
            Else
                If intStr.rangeHigh.str = "" Then answer.endPoly &= "PLUSC"
                answer.merge(tempAnswer)
            End If


            ' A term that marks the problem complete ends the integration early with the steps
            ' gathered so far.
            If tempAnswer.problemComplete Then
                Return answer
            End If
        Next
        ' The summary is attached to the last step while cPolyTxt still holds the integrand; only
        ' then is cPolyTxt replaced by the result.
        answer.changeDetailLevelLastStep(1, "The indefinite integral of #" & cPolyTxt.str & "# is #" & answer.last & "#.")
        If answer.last <> "" Then
            cPolyTxt = New PolyStr(answer.last)
        End If


        Return answer

    End Function
End Class
