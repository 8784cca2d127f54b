''' <summary>
''' Solves a compound or two-sided inequality, or two inequalities joined by <Z>X<z>
''' (intersection) or <Z>U<z> (union). The last step is the solution interval.
''' </summary>
Public Class MultiInequalityOper
    Private _problemText As String
    ''' <summary>
    ''' May be empty; solvePart and solveTwoSided then take a variable from the inequality itself.
    ''' </summary>
    Private _var As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal var As String, ByVal pInfo As ProblemInfo)
        _problemText = problemText
        _var = var
        probInfo = pInfo
    End Sub

    ''' <summary>
    ''' Solves the inequality. With start set (the problem itself, not a part of another solve)
    ''' the solution is also given as graph input.
    ''' </summary>
    Public Function solve(Optional ByVal start As Boolean = False) As StepHolder
        Dim answer As New StepHolder
        Dim txt As String = _problemText
        ' The joining marks come in either letter case once the input has been converted.
        Dim joins() As String = {"<Z>X<z>", "<Z>x<z>", "<Z>U<z>", "<Z>u<z>"}
        ' The first mark in this list that appears in the text is used, not the leftmost one in
        ' the text. It must stand after position 0, so there is a first inequality. Everything
        ' after the mark goes to the second part.
        For Each j As String In joins
            Dim pos As Integer = txt.IndexOf(j)
            If pos > 0 Then
                ' A "+" just before the mark is trimmed off the first part. ToUpper turns both
                ' "<Z>X<z>" and "<Z>x<z>" into "<Z>X<Z>", so either case of X means intersection,
                ' and U means union.
                answer.merge(solveJoined(txt.Substring(0, pos).TrimEnd("+"c), txt.Substring(pos + j.Length), j.ToUpper = "<Z>X<Z>"))
                If start Then setGraph(answer)
                Return answer
            End If
        Next
        Dim mi As New MultiIneqStr(txt)
        ' With no second relation sign, the text is a single inequality.
        If mi.equal2 = "" Then
            answer.merge(solvePart(txt))
        Else
            answer.merge(solveTwoSided(mi))
            ' An interval already solved for its variable is given in interval notation, with the
            ' smaller value first.
            If start And answer.stepCount = 0 Then
                Dim l As String = New MathString(mi.leftside.str).replaceFrontPlus, r As String = New MathString(mi.rightSide.str).replaceFrontPlus
                Dim r1 As String = mi.equal1, r2 As String = mi.equal2
                ' A first relation starting with ">" is read right to left. For "5>x>=-2" the
                ' sides swap to l = "-2" and r = "5", r1 becomes "<=" and r2 becomes "<", so the
                ' interval is "[-2,5)".
                If r1.StartsWith(">") Then
                    Dim t As String = l
                    l = r : r = t
                    t = r1
                    r1 = EquationStr.mirrorRelation(r2) : r2 = EquationStr.mirrorRelation(t)
                End If
                ' "<=" includes the bound and gives a square bracket; any other relation gives a
                ' round one.
                Dim interval As String = If(r1 = "<=", "[", "(") & l & "," & r & If(r2 = "<=", "]", ")")
                answer.add(l & r1 & New MathString(mi.center.str).replaceFrontPlus & r2 & r & "<N>" & interval & "<n>", "The inequality is already solved.  In interval notation the solution is #" & interval & "#.", 1)
                ' The graph input is the inequality without the interval notation.
                answer.graphInput = l & r1 & New MathString(mi.center.str).replaceFrontPlus & r2 & r
                answer.graphExpl = "The solution set #" & answer.graphInput & "#."
                Return answer
            End If
        End If
        If start Then setGraph(answer)
        Return answer
    End Function

    Private Sub setGraph(ByVal answer As StepHolder)
        ' No graph is set when there is no last step, or when the answer is flagged as having no
        ' solution or as always true.
        If answer.last <> "" And Not answer.noSolution And Not answer.alwaysTrue Then
            answer.graphInput = New MathString(answer.last).replaceFrontPlus
            answer.graphExpl = "The solution set #" & New MathString(answer.last).replaceFrontPlus & "#."
        End If
    End Sub

    ''' <summary>
    ''' One inequality, solved by EquationOper (a two-sided one by this class).
    ''' </summary>
    Private Function solvePart(ByVal ineq As String) As StepHolder
        ' A two-sided text is passed on to solveTwoSided.
        If New MultiIneqStr(ineq).equal2 <> "" Then Return solveTwoSided(New MultiIneqStr(ineq))
        Dim v As String = _var
        Dim e As New EquationStr(ineq)
        ' The variable is _var unless it is empty or absent from the inequality; then the first
        ' variable found is used. If no variable is found, _var is kept.
        If (v = "" Or Not e.hasVariable(v)) And e.varListNoConstants.Count > 0 Then v = CStr(e.varListNoConstants(0))
        Return New EquationOper(ineq, probInfo, v, False, False, False, False, False, False).solve(False, False, False, True, False, False)
    End Function

    Private Function solveJoined(ByVal first As String, ByVal second As String, ByVal intersect As Boolean) As StepHolder
        Dim answer As New StepHolder
        Dim sols(1) As String
        Dim parts() As String = {first, second}
        For i As Integer = 0 To 1
            ' Each part is made to begin with a sign before it is solved.
            If Not parts(i).StartsWith("+") And Not parts(i).StartsWith("-") Then parts(i) = "+" & parts(i)
            Dim sh As StepHolder = solvePart(parts(i))
            ' A part that yields no last step is taken as its own solution, for example an
            ' inequality already written as x<3.
            sols(i) = If(sh.last <> "", sh.last, parts(i))
            ' Only parts that produced steps are merged, each passed through
            ' increaseDetailOneLevel with a heading that names which inequality it solves.
            If sh.stepCount > 0 Then
                sh.increaseDetailOneLevel(1, "Solve the " & If(i = 0, "first", "second") & " inequality.")
                answer.merge(sh)
            End If
        Next
        ' Both solution texts become SolutionSet objects; their intersection or union, written
        ' back as an inequality, is the last step.
        Dim set1 As New SolutionSet(New MathString(sols(0)).replaceFrontPlus)
        Dim set2 As New SolutionSet(New MathString(sols(1)).replaceFrontPlus)
        Dim result As String
        If intersect Then
            result = set1.getIntersection(set2).getInequality
            answer.add(result, "The solution is the intersection of the two solution sets: the values that satisfy both inequalities.", 1)
        Else
            result = set1.getUnion(set2).getInequality
            answer.add(result, "The solution is the union of the two solution sets: the values that satisfy either inequality.", 1)
        End If
        Return answer
    End Function

    ''' <summary>
    ''' left REL1 center REL2 right: with a linear center and constant sides, the same operation is
    ''' done on all three parts; otherwise the two inequalities are solved apart and intersected.
    ''' </summary>
    Private Function solveTwoSided(ByVal mi As MultiIneqStr) As StepHolder
        Dim answer As New StepHolder
        Dim left As String = mi.leftside.str, center As String = mi.center.str, right As String = mi.rightSide.str
        Dim rel1 As String = mi.equal1, rel2 As String = mi.equal2
        Dim var As String = _var
        ' Without a given variable, the first variable of the center is used.
        If var = "" And mi.center.varListNoConstants.Count > 0 Then var = CStr(mi.center.varListNoConstants(0))
        ' Both outer parts must be free of variables for the method that works on all three parts
        ' at once.
        Dim sidesConstant As Boolean = Not New ComplexPolyStr(left).hasVariableNoConst And Not New ComplexPolyStr(right).hasVariableNoConst
        ' Already solved: nothing to do (an empty interval such as 2<x<-3 or -3>x>2 is still checked
        ' below).
        If sidesConstant And New MathString(center).replaceFrontPlus = var AndAlso EquationSystemOper.numValue(left) * If(rel1.StartsWith(">"), -1, 1) < EquationSystemOper.numValue(right) * If(rel1.StartsWith(">"), -1, 1) Then Return answer

        ' The center is evaluated at 0, 1 and 2: d is its value at 0, and c and c2 are its rise to
        ' 1 and to 2. It counts as linear when c2 is twice c and c is not 0, within 1e-9. For
        ' "3x+1", d = 1, c = 3 and c2 = 6, so it is linear; for "x^2", c = 1 and c2 = 4, so it is
        ' not.
        Dim d As Double = EquationSystemOper.numValue(New ComplexPolyStr(center).evaluate(var, "+0", False))
        Dim c As Double = EquationSystemOper.numValue(New ComplexPolyStr(center).evaluate(var, "+1", False)) - d
        Dim c2 As Double = EquationSystemOper.numValue(New ComplexPolyStr(center).evaluate(var, "+2", False)) - d
        Dim linear As Boolean = Not Double.IsNaN(c) And Not Double.IsNaN(c2) AndAlso Math.Abs(c2 - 2 * c) < 0.000000001 And Math.Abs(c) > 0.000000001
        ' Variables on the outer sides, a non-linear center, or a center with other than one
        ' variable all lead to solving the two inequalities separately and intersecting them.
        If Not sidesConstant Or Not linear Or mi.center.varListNoConstants.Count <> 1 Then
            ' Two inequalities: left REL1 center and center REL2 right.
            answer.add(left & rel1 & center & "<Z>X<z>" & center & rel2 & right, "Split the compound inequality into two inequalities that must both hold.", 2)
            answer.merge(solveJoined(left & rel1 & center, center & rel2 & right, True))
            Return answer
        End If

        Dim dStr As String = EquationSystemOper.fracStr(d)
        ' A nonzero constant d in the center is taken from all three parts, which leaves c times
        ' the variable in the center. For "2x-4", d = -4 and the explanation reads "Add #4# to
        ' each part".
        If Math.Abs(d) > 0.000000001 Then
            left = EquationSystemOper.simplifyInto(New StepHolder, probInfo, "", "(" & left & ")-(" & dStr & ")", "")
            right = EquationSystemOper.simplifyInto(New StepHolder, probInfo, "", "(" & right & ")-(" & dStr & ")", "")
            center = New ComplexPolyStr(EquationSystemOper.simplifyInto(New StepHolder, probInfo, "", "(" & center & ")-(" & dStr & ")", "")).str
            Dim verb As String
            If d > 0 Then
                verb = "Subtract #" & New MathString(dStr).replaceFrontPlus & "# from"
            Else
                verb = "Add #" & New MathString(dStr).replaceFrontPlus.TrimStart("-"c) & "# to"
            End If
            answer.add(left & rel1 & center & rel2 & right, verb & " each part of the compound inequality.", 1)
        End If
        ' Dividing by c leaves the variable alone in the center; a negative c flips both
        ' relations.
        If Math.Abs(c - 1) > 0.000000001 Then
            Dim cText As String = EquationSystemOper.fracStr(c)
            left = EquationSystemOper.simplifyInto(New StepHolder, probInfo, "", "(" & left & ")/(" & cText & ")", "")
            right = EquationSystemOper.simplifyInto(New StepHolder, probInfo, "", "(" & right & ")/(" & cText & ")", "")
            Dim expl As String = "Divide each part of the compound inequality by #" & New MathString(cText).replaceFrontPlus & "#."
            If c < 0 Then
                rel1 = EquationStr.mirrorRelation(rel1)
                rel2 = EquationStr.mirrorRelation(rel2)
                expl &= "  Since #" & New MathString(cText).replaceFrontPlus & "# is negative, flip the inequality signs."
            End If
            answer.add(left & rel1 & var & rel2 & right, expl, 1)
            ' For -6<-2x<=4, c = -2 gives "3>x>=-2", which this block rewrites as "-2<=x<3". This
            ' rewrite runs only when dividing, so with c = 1 a ">" form is kept.
            If rel1.StartsWith(">") Then
                ' Written again with the smaller value on the left.
                Dim t As String = left
                left = right
                right = t
                t = rel1
                rel1 = EquationStr.mirrorRelation(rel2)
                rel2 = EquationStr.mirrorRelation(t)
                answer.add(left & rel1 & var & rel2 & right, "Rewrite the inequality with the smaller value on the left.", 2)
            End If
        End If
        left = New MathString(left).replaceFrontPlus
        right = New MathString(right).replaceFrontPlus
        Dim lv As Double = EquationSystemOper.numValue(left), rv As Double = EquationSystemOper.numValue(right)
        ' With ">" relations both bounds are negated, so lv > rv means an empty set in either
        ' direction: "5>x>7" gives -5 and -7, so there is no solution.
        If rel1.StartsWith(">") Then lv = -lv : rv = -rv
        ' Equal bounds give an empty set when either relation is strict, as in 2<=x<2; when both
        ' relations include the bound, they give the single value x = 2.
        If Not Double.IsNaN(lv) And Not Double.IsNaN(rv) AndAlso (lv > rv Or (lv = rv And (rel1.IndexOf("=") < 0 Or rel2.IndexOf("=") < 0))) Then
            answer.add("No Solution", "No number lies between #" & New MathString(left).replaceFrontPlus & "# and #" & New MathString(right).replaceFrontPlus & "# in that order, so there is no solution.", 1)
        ElseIf Not Double.IsNaN(lv) And lv = rv Then
            answer.add(var & "=" & left, "Both bounds are #" & left & "# and both include it, so #" & var & "# can only be #" & left & "#.", 1)
        ElseIf answer.last <> left & rel1 & var & rel2 & right Then
            answer.add(left & rel1 & var & rel2 & right, "The solution of the compound inequality.", 1)
        End If
        Return answer
    End Function
End Class
