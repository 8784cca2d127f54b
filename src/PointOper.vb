''' <summary>
''' Operations on one point, e.g. (x,y) or (x,y)<N>m=slope<n> for the point-slope equation.
''' </summary>
Public Class PointOper
    Private _problemText As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problemText = problemText
        probInfo = pInfo
    End Sub

    ''' <summary>
    ''' The parts of the input: the point and what follows it ("_", "," or a line break apart).
    ''' </summary>
    Private Function parts() As ArrayList
        Dim list As New ArrayList
        ' An underscore is rewritten as a comma before EquationSystemStr splits the text, so it is
        ' read as a comma would be; each resulting equation's text becomes one part.
        For Each eq As EquationStr In New EquationSystemStr(_problemText.Replace("_", ",")).getAllEq
            list.Add(eq.str)
        Next
        Return list
    End Function

    Private Function thePoint() As PointStr
        For Each s As String In parts()
            ' The point is the first part with no equal sign whose text, front plus removed,
            ' starts with a bracket; with none, an empty PointStr stands for no point.
            If New EquationStr(s).equal = "" And New MathString(s).replaceFrontPlus.StartsWith("(") Then Return New PointStr(s)
        Next
        Return New PointStr("")
    End Function

    ''' <summary>
    ''' The last step is the equation of the line.
    ''' </summary>
    Public Function pointSlopeEquation() As StepHolder
        Dim answer As New StepHolder
        Dim p As PointStr = thePoint()
        Dim m As String = ""
        ' Every part is checked and later ones overwrite m: an equation gives its right side, e.g.
        ' "m=3" gives 3, and a part not starting with a bracket is taken whole.
        For Each s As String In parts()
            Dim e As New EquationStr(s)
            If e.equal = "=" Then
                m = e.rightSide.str
            ElseIf Not New MathString(s).replaceFrontPlus.StartsWith("(") Then
                m = s
            End If
        Next
        If p.str = "" Or m = "" Then Return answer
        ' A slope containing INFINITY or Undefined gives the vertical line x=x1 as the only step,
        ' without the point-slope formula or solving for y.
        If m.IndexOf("INFINITY") >= 0 Or m.IndexOf("Undefined") >= 0 Then
            answer.add("+x=" & p.x.str, "A line with an undefined slope is vertical: every point on it has #x=" & New MathString(p.x.str).replaceFrontPlus & "#.", 1)
        Else
            answer.add("y-y<S>1<s>=m(x-x<S>1<s>)", "Use the point-slope formula #y-y<S>1<s>=m(x-x<S>1<s>)#, where #m# is the slope and #(x<S>1<s>,y<S>1<s>)# is a point on the line.", 2)
            Dim ps As String = LineSegmentOper.pointSlopeText(p, m)
            answer.add(ps, "Substitute the slope #m=" & New MathString(m).replaceFrontPlus & "# and the point #" & LineSegmentOper.pointText(p) & "# into the point-slope formula.", 1)
            ' EquationOper solves the point-slope equation for y; its steps are merged only when
            ' it produced a last step, otherwise the point-slope form stays the final answer.
            Dim sh As StepHolder = New EquationOper(ps, probInfo, "y", False, False, False, False, False, False).solve(False, False, False, False, False, False)
            If sh.last <> "" Then
                sh.increaseDetailOneLevel(1, "Solve for #y# to write the equation in slope-intercept form #y=mx+b#.")
                answer.merge(sh)
            End If
        End If
        ' The graph input is the final equation and the point joined by an underscore, in both the
        ' vertical and the sloped case.
        answer.graphInput = answer.last & "_" & LineSegmentOper.pointText(p)
        answer.graphExpl = "The line #" & New MathString(answer.last).replaceFrontPlus & "# through the point #" & LineSegmentOper.pointText(p) & "#."
        Return answer
    End Function

    Public Function findQuadrant() As StepHolder
        Dim answer As New StepHolder
        Dim p As PointStr = thePoint()
        If p.str = "" Then Return answer
        Dim x As Double = EquationSystemOper.numValue(p.x.str)
        Dim y As Double = EquationSystemOper.numValue(p.y.str)
        ' A coordinate that numValue cannot turn into a number gives NaN, and then no step is
        ' produced.
        If Double.IsNaN(x) Or Double.IsNaN(y) Then Return answer
        Dim pt As String = LineSegmentOper.pointText(p)
        Dim result, expl As String
        ' The zero tests come first, so a point on an axis is never given a quadrant; the signs
        ' then pick it, e.g. (-3,-4) is III and (3,-4) falls through to IV.
        If x = 0 And y = 0 Then
            result = "Origin"
            expl = "The point #" & pt & "# is the origin, where the axes cross; it is in no quadrant."
        ElseIf x = 0 Then
            result = "y-axis"
            expl = "Since #x=0#, the point #" & pt & "# lies on the #y#-axis, not in a quadrant."
        ElseIf y = 0 Then
            result = "x-axis"
            expl = "Since #y=0#, the point #" & pt & "# lies on the #x#-axis, not in a quadrant."
        Else
            Dim q As String
            If x > 0 And y > 0 Then
                q = "I"
            ElseIf x < 0 And y > 0 Then
                q = "II"
            ElseIf x < 0 Then
                q = "III"
            Else
                q = "IV"
            End If
            result = "Quadrant " & q
            expl = "Since #x# is " & If(x > 0, "positive", "negative") & " and #y# is " & If(y > 0, "positive", "negative") & ", the point #" & pt & "# is in quadrant #" & q & "#."
        End If
        answer.add(result, expl, 1)
        answer.graphInput = pt
        answer.graphExpl = "The point #" & pt & "#."
        Return answer
    End Function

    ''' <summary>
    ''' (x,y) as (r,theta): r=sqrt(x^2+y^2) and the angle of the point from the positive x-axis, in
    ''' radians, or in degrees when inDegrees is set.
    ''' </summary>
    Public Function convertToPolar(ByVal inDegrees As Boolean) As StepHolder
        Dim answer As New StepHolder
        Dim p As PointStr = thePoint()
        If p.str = "" Then Return answer
        Dim x As Double = EquationSystemOper.numValue(p.x.str)
        Dim y As Double = EquationSystemOper.numValue(p.y.str)
        If Double.IsNaN(x) Or Double.IsNaN(y) Then Return answer
        answer.add("r=~;2;(x^2^+y^2^)~", "The distance of the point from the origin is #r=sqrt(x<E>2<e>+y<E>2<e>)#.", 2)
        Dim r As String = EquationSystemOper.simplifyInto(answer, probInfo, "r=", "~;2;((" & p.x.str & ")^2^+(" & p.y.str & ")^2^)~", "Find #r#.")
        ' Atan2 gives an angle in (-pi, pi]; adding 2pi to a negative one moves it into [0, 2pi),
        ' e.g. (0,-1) gives -pi/2 and then 3pi/2.
        Dim theta As Double = Math.Atan2(y, x)
        If theta < 0 Then theta += 2 * Math.PI
        Dim t As String
        If inDegrees Then
            t = EquationSystemOper.fracStr(theta * 180 / Math.PI)
        ElseIf Math.Abs(theta * 12 / Math.PI - Math.Round(theta * 12 / Math.PI)) < 0.000000001 Then
            ' A multiple of pi/12 is written exactly.
            Dim f As String = New MathString(EquationSystemOper.fracStr(theta / Math.PI)).replaceFrontPlus
            ' f is the angle over pi as a fraction; a backtick after the numerator marks the pi,
            ' so 3/2 becomes "3`/2".
            If f = "0" Then
                t = "0"
            ElseIf f.IndexOf("/") > 0 Then
                ' For numerator 1 the digit is dropped, so 1/2 gives "`/2"; the next line rewrites
                ' t with the full numerator whenever it is not 1, which also keeps digits such as
                ' the 1s in 11/12.
                t = f.Substring(0, f.IndexOf("/")).Replace("1", "") & "`" & f.Substring(f.IndexOf("/"))
                If f.Substring(0, f.IndexOf("/")) <> "1" Then t = f.Substring(0, f.IndexOf("/")) & "`" & f.Substring(f.IndexOf("/"))
            ElseIf f = "1" Then
                t = "`"
            Else
                t = f & "`"
            End If
        Else
            ' Any other angle is given in radians, rounded to four decimal places.
            t = Math.Round(theta, 4).ToString()
        End If
        answer.add(ChrW(7) & "=" & t, "The angle is measured from the positive #x#-axis to the point #" & LineSegmentOper.pointText(p) & "#, with #tan(" & ChrW(7) & ")=y/x#.", 1)
        answer.add("(" & New MathString(r).replaceFrontPlus & "," & New MathString(t).replaceFrontPlus & ")", "The point in polar coordinates is #(r," & ChrW(7) & ")#.", 1)
        Return answer
    End Function

    ''' <summary>
    ''' (r,theta) as (x,y): x=r*cos(theta), y=r*sin(theta).
    ''' </summary>
    Public Function convertToRect() As StepHolder
        Dim answer As New StepHolder
        Dim p As PointStr = thePoint()
        If p.str = "" Then Return answer
        ' r is read from the first coordinate and the angle from the second.
        Dim r As Double = EquationSystemOper.numValue(p.x.str)
        ' Each backtick in the angle becomes pi in round-trip format inside brackets, so "`/2"
        ' turns into "(3.14...)/2" before numValue reads it.
        Dim t As Double = EquationSystemOper.numValue(p.y.str.Replace("`", "(" & Math.PI.ToString("R") & ")"))
        If Double.IsNaN(r) Or Double.IsNaN(t) Then Return answer
        answer.add("x=r@cos(" & ChrW(7) & ")&<N>y=r@sin(" & ChrW(7) & ")&<n>", "Convert from polar coordinates with #x=r*cos(" & ChrW(7) & ")# and #y=r*sin(" & ChrW(7) & ")#.", 2)
        ' Rounding to ten places removes floating-point residue, e.g. cos(pi/2) comes out as a
        ' tiny nonzero value that becomes exactly 0.
        Dim x As String = EquationSystemOper.fracStr(Math.Round(r * Math.Cos(t), 10))
        Dim y As String = EquationSystemOper.fracStr(Math.Round(r * Math.Sin(t), 10))
        answer.add("x=" & x & "<N>y=" & y & "<n>", "Substitute #r# and #" & ChrW(7) & "# from #" & LineSegmentOper.pointText(p) & "#.", 1)
        answer.add("(" & New MathString(x).replaceFrontPlus & "," & New MathString(y).replaceFrontPlus & ")", "The point in rectangular coordinates.", 1)
        Return answer
    End Function
End Class
