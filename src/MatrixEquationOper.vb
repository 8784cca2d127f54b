''' <summary>
''' Solves an equation of matrices.
''' </summary>
''' <remarks>
''' Each side is worked out as a matrix expression (MatrixPolyOper). The two matrices are then
''' equal when their corresponding entries are equal, and each of those equations that holds a
''' variable is solved by EquationOper.
''' </remarks>
Public Class MatrixEquationOper
    ''' <summary>
    ''' Holds the whole equation text; solve splits it into its two sides with EquationStr.
    ''' </summary>
    Private _problemText As String
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problemText = problemText
        probInfo = pInfo
    End Sub

    Public Function solve() As StepHolder
        Dim sh As New StepHolder(Nothing)
        sh.noGraphOverride = True
        Dim eq As New EquationStr(_problemText)
        Dim leftTxt As String = eq.leftSide.str
        Dim rightTxt As String = eq.rightSide.str

        ' The left side is worked out with the right side kept after it, then the right side.
        sh.endPoly = eq.equal & rightTxt
        ' If MatrixPolyOper gives no steps, last is "" and the side is kept as typed. "Undefined"
        ' from either side ends the solve with the steps gathered so far.
        Dim ls As StepHolder = New MatrixPolyOper(leftTxt).simplify
        sh.merge(ls)
        If ls.last = "Undefined" Then Return sh
        If ls.last <> "" Then leftTxt = ls.last
        ' endPoly is cleared before startPoly is set, so the right side's steps show only the
        ' simplified left side and the equals sign in front of them.
        sh.endPoly = ""
        sh.startPoly = leftTxt & eq.equal
        Dim rs As StepHolder = New MatrixPolyOper(rightTxt).simplify
        sh.merge(rs)
        sh.startPoly = ""
        If rs.last = "Undefined" Then Return sh
        If rs.last <> "" Then rightTxt = rs.last

        ' Only the first MATRIX...ENDMATRIX of each simplified side is read, so each side must
        ' simplify to a single matrix.
        Dim a(,) As String = MatrixOper.readGrid(New MatrixExprStr(leftTxt).matrix)
        Dim b(,) As String = MatrixOper.readGrid(New MatrixExprStr(rightTxt).matrix)
        ' Both dimensions must agree. For example, a 2 by 3 side against a 3 by 2 side ends at
        ' once with "No Solution".
        If a.GetLength(0) <> b.GetLength(0) Or a.GetLength(1) <> b.GetLength(1) Then
            sh.add("No Solution", "Matrices of different sizes are never equal.", 1)
            Return sh
        End If

        Dim eqs As New ArrayList
        For r As Integer = 0 To a.GetLength(0) - 1
            For c As Integer = 0 To a.GetLength(1) - 1
                ' A pair with a variable on either side becomes an equation. A pair of plain
                ' numbers passes only when calc returns exactly "+0" for their difference; any
                ' other result ends the solve.
                If New ExprStr(a(r, c)).hasVariable Or New ExprStr(b(r, c)).hasVariable Then
                    eqs.Add(MatrixOper.shown(a(r, c)) & "=" & MatrixOper.shown(b(r, c)))
                ElseIf MatrixOper.calc("+(" & a(r, c) & ")-(" & b(r, c) & ")", probInfo) <> "+0" Then
                    sh.add("No Solution", "The entries in row #" & r + 1 & "#, column #" & c + 1 & "# are different numbers, so the matrices can never be equal.", 1)
                    Return sh
                End If
            Next
        Next
        If eqs.Count = 0 Then
            sh.add("Always True", "The corresponding entries of the two matrices are equal, so the equation is always true.", 1)
            Return sh
        End If
        ' The equations are built from shown entries, so they carry no leading "+".
        sh.add(String.Join(", ", CType(eqs.ToArray(GetType(String)), String())), "Two matrices are equal when their corresponding entries are equal. Set each pair of entries with a variable equal.", 1)

        Dim answers As New ArrayList
        For Each e As String In eqs
            ' signed restores the leading "+" the solver notation needs, e.g. "x=3" becomes
            ' "+x=3".
            Dim es As New EquationStr(MatrixOper.signed(e))
            ' Each equation is solved only for the first variable in its varList.
            Dim var As String = CStr(es.varList(0))
            Dim steps As StepHolder = New EquationOper(es.str, probInfo, var, False, False, False, False, False, False).solve(False, False, False, False, False, False)
            ' Each entry equation's working moves to detail level 2 before it is merged into the
            ' combined solution.
            steps.changeDetailLevel(2, False)
            sh.merge(steps)
            ' When the solver gives no steps, the equation itself stands as that entry's answer.
            If steps.last <> "" Then answers.Add(New MathString(steps.last).replaceFrontPlus) Else answers.Add(e)
        Next
        sh.add(String.Join(", ", CType(answers.ToArray(GetType(String)), String())), "Solve each equation for its variable.", 1)
        Return sh
    End Function
End Class
