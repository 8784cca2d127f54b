''' <summary>
''' Solves a percent word problem given as a comma-separated string whose first item selects the
''' problem type and whose remaining items are the values. Only type "1" is handled; solve returns
''' an empty step holder for any other type. percentOf treats the items as percent, base and part,
''' solves for whichever one is "Q", and builds the answer from PolyOper's simplification steps. It
''' then substitutes the result back into a "percent of base = part" statement as the final step.
''' </summary>
Public Class WordProblems
    Dim type As String
    Dim vals As New ArrayList
    Dim probInfo As ProblemInfo
    Public Sub New(ByVal ins As String, ByVal pInfo As ProblemInfo)
        Dim t As Integer
        Dim s, v As String
        ' Every "+" is removed, not only the markers, so a value such as +25 is stored as 25.
        v = ins.Replace("<+V>", "").Replace("<+v>", "").Replace("+", "").Replace("<P>", "").Replace("<p>", "")
        type = Split(v, ",")(0)
        probInfo = pInfo
        ' The first item is stored as type and every later item goes into vals in order. percentOf
        ' reads vals(0) to vals(2), so it needs at least three values.
        For Each s In Split(v, ",")
            If t = 0 Then
                type = s
            Else
                vals.Add(s)
            End If
            t += 1
        Next
    End Sub

    Public Function solve() As StepHolder
        Dim sh As New StepHolder(Nothing)
        Select Case type
            Case "1"
                sh.merge(percentOf)
        End Select
        Return sh
    End Function

    ''' <summary>
    ''' Example: "Q,50,10" gives 10/50*100. If PolyOper reduces that to 20, the final step reads
    ''' "20% of 50=10". Multiplying by 100 lets the simplified number be written directly with a %
    ''' sign.
    ''' </summary>
    Private Function percentOf() As StepHolder
        Dim first As String
        Dim part1 As String
        Dim s, x As String
        Dim sh As New StepHolder(Nothing)
        x = ""
        If vals(0) = "Q" Then
            first = "?%"
            'mulitply b by 100 because of to substitution later
            part1 = vals(2) & "/" & vals(1) & "*100"
            s = first + "=" + part1
            x = "To find out what % #" & vals(2) & _
                    "# is of #" & vals(1) & "#, divide #" & _
                    vals(2) & "# by #" & vals(1) & "# and mulitply by #100#."
            sh.add(s, x, 2, , , , , False)
            ' startPoly keeps "?%=" in front of every merged simplification step. It is cleared
            ' before the substitution step so that step is shown without it.
            sh.startPoly = first + "="
            Dim ph As StepHolder = New PolyOper(part1, probInfo).simplify()
            sh.merge(ph)
            'sub back into original
            s = ph.last + "% of " & vals(1) & "=" & vals(2)
            sh.startPoly = ""
            sh.add(s, "Substitute the result back into the original expression.", 1, , , , , False)
        ElseIf vals(1) = "Q" Then
            first = "?"
            part1 = vals(2) & "/(" & vals(0) & "/100)"
            s = first + "=" + part1
            x = "To find the value that #" & vals(2) & "# is #" & _
                vals(0) & "%# of, divide #" & vals(2) & "# by #" & vals(0) & _
                "# and divide the percentage by #100# to convert it to a fraction."
            sh.add(s, x, 2, , , , , False)
            sh.startPoly = first + "="
            Dim ph As StepHolder = New PolyOper(part1, probInfo).simplify()
            sh.merge(ph)
            'sub back into original
            s = vals(0) & "% of " & ph.last & "=" & vals(2)
            sh.startPoly = ""
            sh.add(s, "Substitute the result back into the original expression.", 1, , , , , False)
        ElseIf vals(2) = "Q" Then
            first = "?"
            part1 = vals(0) & "/100*" & vals(1)
            s = first + "=" + part1
            x = "To find out what value is #" & vals(0) & "# of #" & vals(1) & _
                "#, convert the percent to a fraction by dividing by #100# and multiplying by #" & vals(1) & "#."
            sh.add(s, x, 2, , , , , False)
            sh.startPoly = first + "="
            Dim ph As StepHolder = New PolyOper(part1, probInfo).simplify()
            sh.merge(ph)
            'sub back into original
            s = vals(0) & "% of " & vals(1) & "=" & ph.last
            sh.startPoly = ""
            sh.add(s, "Substitute the result back into the original expression.", 1, , , , , False)
        End If

        Return sh
    End Function
End Class
