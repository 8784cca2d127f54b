''' <summary>
''' Operations on the line segment between two points given by the user.
''' </summary>
Public Class LineSegmentOper
    ''' <summary>
    ''' Raw problem text, parsed again by points() on every call, so each public method works from
    ''' the same input independently.
    ''' </summary>
    Private _problemText As String
    ''' <summary>
    ''' Handed on to EquationSystemOper.simplifyInto and EquationOper for every simplify or solve
    ''' step.
    ''' </summary>
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problemText = problemText
        probInfo = pInfo
    End Sub

    ''' <summary>
    ''' The points of the input, in the order given.
    ''' </summary>
    Private Function points() As ArrayList
        Dim pts As New ArrayList
        ' Underscores, the separator the graphInput strings below put between points, become
        ' commas before EquationSystemStr splits the text into entries.
        For Each eq As EquationStr In New EquationSystemStr(_problemText.Replace("_", ",")).getAllEq
            Dim p As New PointStr(eq.str)
            ' An entry missing either coordinate is dropped, so the list can be shorter than the
            ' entry count; every caller uses only the first two points and returns an empty holder
            ' when fewer remain.
            If p.x.str <> "" And p.y.str <> "" Then pts.Add(p)
        Next
        Return pts
    End Function

    ''' <summary>
    ''' A value ready to follow a minus sign: a negative value is put in brackets.
    ''' </summary>
    Friend Shared Function wrap(ByVal v As String) As String
        Dim s As String = New MathString(v).replaceFrontPlus
        ' A negative value is bracketed so it can follow a sign, as in "x-(-3)" rather than
        ' "x--3".
        If s.StartsWith("-") Then Return "(" & s & ")"
        Return s
    End Function

    ''' <summary>
    ''' "-v" for the value v, written without a double sign: "-2" for 2, "+2" for -2, "" for 0.
    ''' </summary>
    Friend Shared Function minusValue(ByVal v As String) As String
        Dim s As String = New MathString(v).replaceFrontPlus
        If s = "0" Then Return ""
        If s.StartsWith("-") Then Return "+" & s.Substring(1)
        Return "-" & s
    End Function

    ''' <summary>
    ''' The point-slope form y-y1=m(x-x1).
    ''' </summary>
    Friend Shared Function pointSlopeText(ByVal p As PointStr, ByVal m As String) As String
        Dim slope As String = New MathString(m).replaceFrontPlus
        ' A fraction slope is bracketed so the whole fraction multiplies the bracket: p=(3,-4)
        ' with m="1/2" gives "+y+4=(1/2)(+x-3)".
        If slope.IndexOf("/") >= 0 Then slope = "(" & slope & ")"
        Return "+y" & minusValue(p.y.str) & "=" & slope & "(+x" & minusValue(p.x.str) & ")"
    End Function

    Friend Shared Function pointText(ByVal p As PointStr) As String
        Return "(" & New MathString(p.x.str).replaceFrontPlus & "," & New MathString(p.y.str).replaceFrontPlus & ")"
    End Function

    Public Function findMidpoint() As StepHolder
        Dim answer As New StepHolder
        Dim pts As ArrayList = points()
        If pts.Count < 2 Then Return answer
        Dim p1 As PointStr = pts(0), p2 As PointStr = pts(1)
        ' General formulas are added with 2 as the last argument, substituted and result steps
        ' with 1, the same pattern each method here follows.
        answer.add("M=((x<S>1<s>+x<S>2<s>)/2,(y<S>1<s>+y<S>2<s>)/2)", "The midpoint of a segment is the average of the #x# values and the average of the #y# values of its endpoints.", 2)
        ' Only the second operand is wrapped, since it follows "+"; for p1=(1,2) and p2=(-3,6)
        ' this gives "(1+(-3))/2" and "(2+6)/2".
        Dim xs As String = "(" & p1.x.str & "+" & wrap(p2.x.str) & ")/2"
        Dim ys As String = "(" & p1.y.str & "+" & wrap(p2.y.str) & ")/2"
        answer.add("M=(" & xs & "," & ys & ")", "Substitute the coordinates of #" & pointText(p1) & "# and #" & pointText(p2) & "#.", 1)
        ' simplifyInto receives answer and returns the simplified value, which is used to build
        ' the midpoint text.
        Dim xv As String = EquationSystemOper.simplifyInto(answer, probInfo, "x<S>M<s>=", xs, "Simplify the #x# coordinate of the midpoint.")
        Dim yv As String = EquationSystemOper.simplifyInto(answer, probInfo, "y<S>M<s>=", ys, "Simplify the #y# coordinate of the midpoint.")
        Dim mid As String = "(" & New MathString(xv).replaceFrontPlus & "," & New MathString(yv).replaceFrontPlus & ")"
        answer.add(mid, "The midpoint of the segment is #" & mid & "#.", 1)
        ' The two endpoints and the midpoint are joined with "_", the separator the graph input
        ' uses.
        answer.graphInput = pointText(p1) & "_" & pointText(p2) & "_" & mid
        answer.graphExpl = "The segment from #" & pointText(p1) & "# to #" & pointText(p2) & "# and its midpoint #" & mid & "#."
        Return answer
    End Function

    Public Function findDistance() As StepHolder
        Dim answer As New StepHolder
        Dim pts As ArrayList = points()
        If pts.Count < 2 Then Return answer
        Dim p1 As PointStr = pts(0), p2 As PointStr = pts(1)
        ' The formula is written in the same notation as the substituted step below, so the two
        ' steps differ only by the substitution.
        answer.add("d=~;2;((x<S>2<s>-x<S>1<s>)^2^+(y<S>2<s>-y<S>1<s>)^2^)~", "Use the distance formula to find the distance between the two points.", 2)
        ' Differences run second point minus first; p1=(1,2) and p2=(4,6) give
        ' "(4-1)^2^+(6-2)^2^".
        Dim inside As String = "(" & p2.x.str & "-" & wrap(p1.x.str) & ")^2^+(" & p2.y.str & "-" & wrap(p1.y.str) & ")^2^"
        answer.add("d=~;2;(" & inside & ")~", "Substitute the coordinates of #" & pointText(p1) & "# and #" & pointText(p2) & "# into the distance formula.", 1)
        ' The returned value is not needed here; the distance is given by the steps recorded in
        ' answer.
        EquationSystemOper.simplifyInto(answer, probInfo, "d=", "~;2;(" & inside & ")~", "Simplify to find the distance.")
        Return answer
    End Function

    Public Function findSlope() As StepHolder
        Dim answer As New StepHolder
        Dim pts As ArrayList = points()
        If pts.Count < 2 Then Return answer
        Dim p1 As PointStr = pts(0), p2 As PointStr = pts(1)
        answer.add("m=(y<S>2<s>-y<S>1<s>)/(x<S>2<s>-x<S>1<s>)", "The slope of the line through #(x<S>1<s>,y<S>1<s>)# and #(x<S>2<s>,y<S>2<s>)# is the change in #y# divided by the change in #x#.", 2)
        Dim subst As String = "(" & p2.y.str & "-" & wrap(p1.y.str) & ")/(" & p2.x.str & "-" & wrap(p1.x.str) & ")"
        answer.add("m=" & subst, "Substitute in the values of #x# and #y# from #" & pointText(p1) & "# and #" & pointText(p2) & "# into the slope formula.", 1)
        ' The numeric value of x2-x1 is compared with a small tolerance rather than exactly zero;
        ' for (2,1) and (2,5) it is 0, so the undefined step is added and the fraction is never
        ' simplified.
        If Math.Abs(EquationSystemOper.numValue(p2.x.str & "-" & wrap(p1.x.str))) < 0.000000001 Then
            answer.add("m=Undefined", "The change in #x# is #0#, so the line is vertical and its slope is undefined.", 1)
        Else
            EquationSystemOper.simplifyInto(answer, probInfo, "m=", subst, "Simplify to find the slope #m#.")
        End If
        answer.graphInput = pointText(p1) & "_" & pointText(p2)
        answer.graphExpl = "The slope is the change in #y# over the change in #x# between #" & pointText(p1) & "# and #" & pointText(p2) & "#."
        ' Set here and cleared again by lineThroughPoints after it merges these steps.
        answer.showSlope = True
        Return answer
    End Function

    ''' <summary>
    ''' The slope, then the line in point-slope form; with toSlopeIntercept also solved for y.
    ''' </summary>
    Private Function lineThroughPoints(ByVal toSlopeIntercept As Boolean) As StepHolder
        Dim answer As New StepHolder
        Dim pts As ArrayList = points()
        If pts.Count < 2 Then Return answer
        Dim p1 As PointStr = pts(0), p2 As PointStr = pts(1)
        ' The slope steps come first; findSlope parses the input again itself.
        answer.merge(findSlope())
        If answer.undefined Then
            ' A vertical line has no point-slope form, so the equation x=x1 is the final step.
            answer.add("+x=" & p1.x.str, "Since the slope is undefined, the line is vertical: every point on it has #x=" & New MathString(p1.x.str).replaceFrontPlus & "#.", 1)
        Else
            ' The slope is taken from the right side of the last step that findSlope added.
            Dim m As String = New EquationStr(answer.last).rightSide.str
            answer.add("y-y<S>1<s>=m(x-x<S>1<s>)", "Use the point-slope formula #y-y<S>1<s>=m(x-x<S>1<s>)# with the slope #m=" & New MathString(m).replaceFrontPlus & "# and the point #" & pointText(p1) & "#.", 2)
            Dim ps As String = pointSlopeText(p1, m)
            answer.add(ps, "Substitute the slope #m=" & New MathString(m).replaceFrontPlus & "# and the point #" & pointText(p1) & "# into the point-slope formula #y-y<S>1<s>=m(x-x<S>1<s>)#.", 1)
            If toSlopeIntercept Then
                ' The point-slope equation is solved for y; when the solver gives no final step,
                ' the point-slope form remains the answer.
                Dim sh As StepHolder = New EquationOper(ps, probInfo, "y", False, False, False, False, False, False).solve(False, False, False, False, False, False)
                If sh.last <> "" Then
                    sh.increaseDetailOneLevel(1, "Solve for #y# to write the equation in slope-intercept form #y=mx+b#.")
                    answer.merge(sh)
                End If
            End If
        End If
        ' answer.last is x=x1, the point-slope form or the solved form, depending on the branch
        ' taken.
        answer.graphInput = answer.last & "_" & pointText(p1) & "_" & pointText(p2)
        answer.graphExpl = "The line #" & New MathString(answer.last).replaceFrontPlus & "# through the points #" & pointText(p1) & "# and #" & pointText(p2) & "#."
        answer.showSlope = False
        Return answer
    End Function

    Public Function findEquationWithPoints() As StepHolder
        Return lineThroughPoints(True)
    End Function

    Public Function findPointSlopeEquation() As StepHolder
        Return lineThroughPoints(False)
    End Function

    ''' <summary>
    ''' The line by the two-point form y-y1=((y2-y1)/(x2-x1))(x-x1), solved for y.
    ''' </summary>
    Public Function twoPointEquation() As StepHolder
        Dim answer As New StepHolder
        Dim pts As ArrayList = points()
        If pts.Count < 2 Then Return answer
        Dim p1 As PointStr = pts(0), p2 As PointStr = pts(1)
        ' Checked before the fraction is built, so the two-point form is never written with a zero
        ' denominator.
        If Math.Abs(EquationSystemOper.numValue(p2.x.str & "-" & wrap(p1.x.str))) < 0.000000001 Then
            answer.add("+x=" & p1.x.str, "Both points have the same #x# value, so the line is vertical: #x=" & New MathString(p1.x.str).replaceFrontPlus & "#.", 1)
            Return answer
        End If
        answer.add("y-y<S>1<s>=((y<S>2<s>-y<S>1<s>)/(x<S>2<s>-x<S>1<s>))(x-x<S>1<s>)", "Use the two-point form of the equation of a line.", 2)
        ' For p1=(1,2) and p2=(3,8) this gives "+y-2=((8-2)/(3-1))(+x-1)".
        Dim eq As String = "+y" & minusValue(p1.y.str) & "=((" & p2.y.str & "-" & wrap(p1.y.str) & ")/(" & p2.x.str & "-" & wrap(p1.x.str) & "))(+x" & minusValue(p1.x.str) & ")"
        answer.add(eq, "Substitute the points #" & pointText(p1) & "# and #" & pointText(p2) & "# into the two-point form.", 1)
        ' Solving for y turns the two-point form into slope-intercept form; if no step results,
        ' the substituted equation stays last.
        Dim sh As StepHolder = New EquationOper(eq, probInfo, "y", False, False, False, False, False, False).solve(False, False, False, False, False, False)
        If sh.last <> "" Then
            sh.increaseDetailOneLevel(1, "Solve for #y# to write the equation in slope-intercept form #y=mx+b#.")
            answer.merge(sh)
        End If
        answer.graphInput = answer.last & "_" & pointText(p1) & "_" & pointText(p2)
        answer.graphExpl = "The line through the points #" & pointText(p1) & "# and #" & pointText(p2) & "#."
        Return answer
    End Function
End Class
