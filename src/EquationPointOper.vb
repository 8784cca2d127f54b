''' <summary>
''' The line through a point parallel or perpendicular to a given line ("line,point").
''' </summary>
Public Class EquationPointOper
    ''' <summary>
    ''' The raw problem text; readInput splits it again into the line and the point each time
    ''' lineThrough runs.
    ''' </summary>
    Private _problemText As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problemText = problemText
        probInfo = pInfo
    End Sub

    ''' <summary>
    ''' Reads the line and the point of the input, in either order.
    ''' </summary>
    Private Sub readInput(ByRef line As String, ByRef pt As PointStr)
        ' These empty defaults remain when the input has no line or no point, and lineThrough then
        ' returns an empty answer.
        line = ""
        pt = New PointStr("")
        ' "_" becomes "," so the line and the point split into separate pieces. A piece with a
        ' relation sign is taken as the line and a piece starting with "(" as the point; a later
        ' piece of the same kind replaces an earlier one.
        For Each eq As EquationStr In New EquationSystemStr(_problemText.Replace("_", ",")).getAllEq
            If eq.equal <> "" Then
                line = eq.str
            ElseIf New MathString(eq.str).replaceFrontPlus.StartsWith("(") Then
                pt = New PointStr(eq.str)
            End If
        Next
    End Sub

    Private Function lineThrough(ByVal perpendicular As Boolean) As StepHolder
        Dim answer As New StepHolder
        Dim line As String = ""
        Dim pt As PointStr = Nothing
        readInput(line, pt)
        If line = "" Or pt.str = "" Then Return answer
        Dim eq As New EquationStr(line)
        Dim ptText As String = LineSegmentOper.pointText(pt)
        Dim kind As String = If(perpendicular, "perpendicular", "parallel")
        ' A line with x but no y, such as "+x=3", is vertical and has no slope to ask EquationOper
        ' for.
        Dim vertical As Boolean = Not eq.hasVariable("y") And eq.hasVariable("x")
        Dim horizontal As Boolean = False
        Dim slopeSteps As New StepHolder
        Dim slope As String = ""
        If Not vertical Then
            Dim eo As New EquationOper(line, probInfo, "y", False, False, False, False, False, False)
            ' A horizontal line (slope 0) has no negative reciprocal; its parallel is horizontal too.
            horizontal = Not eq.hasVariable("x") And eq.hasVariable("y")
            If Not horizontal Then
                If perpendicular Then slopeSteps = eo.perpSlope Else slopeSteps = eo.paraSlope
                ' When the last slope step contains the word "slope" or is empty, no numeric slope
                ' came out, and only those steps are returned.
                If slopeSteps.last.IndexOf("slope") >= 0 Or slopeSteps.last = "" Then
                    answer.merge(slopeSteps)
                    Return answer
                End If
                ' The last slope step is read as an equation, and its right side is kept as the
                ' slope of the new line.
                slope = New EquationStr(slopeSteps.last).rightSide.str
            End If
        End If
        If vertical Or horizontal Then
            ' A line parallel to a vertical line, or perpendicular to a horizontal one, is
            ' vertical; a line perpendicular to a vertical line is horizontal.
            If vertical Xor perpendicular Then
                ' Example: perpendicular to "+x=3" through (1,2) gives True Xor True = False, so
                ' the else branch writes "+y=" with the point's y value.
                answer.add("+x=" & pt.x.str, "A line " & kind & " to #" & New MathString(line).replaceFrontPlus & "# is vertical, so every point on it has the #x# value of #" & ptText & "#.", 1)
            Else
                answer.add("+y=" & pt.y.str, "A line " & kind & " to #" & New MathString(line).replaceFrontPlus & "# is horizontal, so every point on it has the #y# value of #" & ptText & "#.", 1)
            End If
        Else
            answer.merge(slopeSteps)
            ' Point and slope are joined in the two-equation layout "point<N>m=slope<n>" so that
            ' PointOper can build the point-slope equation.
            Dim ps As StepHolder = New PointOper(pt.str & "<N>m=" & slope & "<n>", probInfo).pointSlopeEquation
            answer.merge(ps)
        End If
        ' graphInput joins the given line, the point and the resulting line with "_", the
        ' separator readInput turns back into ",".
        answer.graphInput = line & "_" & ptText & "_" & answer.last
        answer.graphExpl = "The line #" & New MathString(answer.last).replaceFrontPlus & "# through #" & ptText & "#, " & kind & " to #" & New MathString(line).replaceFrontPlus & "#."
        Return answer
    End Function

    Public Function paraEq() As StepHolder
        Return lineThrough(False)
    End Function

    Public Function perpEq() As StepHolder
        Return lineThrough(True)
    End Function
End Class
