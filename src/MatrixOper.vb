''' <summary>
''' Operations on one matrix.
''' </summary>
''' <remarks>
''' The matrix comes as "MATRIX1,2:3,4ENDMATRIX" (a scalar may stand in front, as MatrixExprStr
''' reads it). Each entry is held in the solver's notation with its sign ("+2", "-1/2"), and every
''' entry is worked out by PolyOper, so fractions, decimals and variables in entries all work.
''' Steps write the matrix back in the same notation, which cleanIt shows as "&lt;M&gt;...&lt;m&gt;".
''' </remarks>
Public Class MatrixOper
    ''' <summary>
    ''' Kept as given; the working grid g is read from it once, in the constructor.
    ''' </summary>
    Private _problemText As String
    Private probInfo As ProblemInfo
    ''' <summary>
    ''' The working grid of signed entries. rowReduce overwrites it in place and inverse replaces it
    ''' with the augmented grid, so after any reducing call this instance no longer holds the
    ''' original matrix.
    ''' </summary>
    Private g(,) As String

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problemText = problemText
        probInfo = pInfo
        ' Only the first matrix of the text is read, and a scalar in front of it is not applied to
        ' g.
        g = readGrid(New MatrixExprStr(problemText).matrix)
    End Sub

#Region " Entries and matrix text "
    ''' <summary>
    ''' The entries of m with their signs; an empty entry is 0.
    ''' </summary>
    Friend Shared Function readGrid(ByVal m As MatrixStr) As String(,)
        Dim grid(m.rowCount - 1, m.columnCount - 1) As String
        For r As Integer = 0 To m.rowCount - 1
            For c As Integer = 0 To m.columnCount - 1
                ' Each entry is stored signed, e.g. "3" becomes "+3" and an empty entry becomes
                ' "+0".
                grid(r, c) = signed(m.element(r, c).str)
            Next
        Next
        Return grid
    End Function

    ''' <summary>
    ''' The entry with a leading sign, "+0" when empty.
    ''' </summary>
    Friend Shared Function signed(ByVal s As String) As String
        s = s.Trim
        ' A lone "+" is treated as an empty entry, so it reads as zero.
        If s = "" Or s = "+" Then Return "+0"
        ' An entry that already has a sign comes back unchanged, so calling signed twice gives the
        ' same text, e.g. "-1/2" stays "-1/2".
        If s.StartsWith("+") Or s.StartsWith("-") Then Return s
        Return "+" & s
    End Function

    ''' <summary>
    ''' The entry as it is shown: without the leading "+".
    ''' </summary>
    Friend Shared Function shown(ByVal s As String) As String
        ' This undoes signed for display, so "+2" is shown as "2" and "-2" keeps its sign.
        Return New MathString(s).replaceFrontPlus
    End Function

    ''' <summary>
    ''' The entry as a factor of a product: negatives, fractions and sums go in parentheses.
    ''' </summary>
    Friend Shared Function factorShown(ByVal s As String) As String
        Dim d As String = shown(s)
        ' Parentheses are added for a leading minus, a slash, or a "+" or "-" after the first
        ' character (a sum). For example, "-3" becomes "(-3)", "1/2" becomes "(1/2)", "x+1"
        ' becomes "(x+1)", and "5" is left bare.
        If d.StartsWith("-") Or d.IndexOf("/") >= 0 Or d.IndexOf("+", 1) > 0 Or d.IndexOf("-", 1) > 0 Then Return "(" & d & ")"
        Return d
    End Function

    ''' <summary>
    ''' The entry as the second operand of a sum or difference: a negative goes in parentheses.
    ''' </summary>
    Friend Shared Function termShown(ByVal s As String) As String
        Dim d As String = shown(s)
        ' This is like factorShown, but a fraction stays bare, since it needs no parentheses after
        ' a "+" or "-". For example, a-(-2) keeps the parentheses but a-1/2 does not.
        If d.StartsWith("-") Or d.IndexOf("+", 1) > 0 Or d.IndexOf("-", 1) > 0 Then Return "(" & d & ")"
        Return d
    End Function

    Friend Shared Function isZero(ByVal s As String) As Boolean
        ' This is a text test, not a numeric one: only "0" and "-0" count as zero, so an
        ' unsimplified entry such as "0.0" counts as nonzero.
        Return shown(s) = "0" Or shown(s) = "-0"
    End Function

    Friend Shared Function isOne(ByVal s As String) As Boolean
        ' This is also a text test: only the exact text "1" counts, so "1.0" or "2/2" do not.
        Return shown(s) = "1"
    End Function

    ''' <summary>
    ''' The matrix text of a grid of entries (signed or already shown).
    ''' </summary>
    Friend Shared Function matrixText(ByVal grid(,) As String, Optional ByVal partition As Integer = 0) As String
        ' Rows are joined by ":" and entries by ",". For example, the grid +1,+2 / +3,+4 gives
        ' "MATRIX1,2:3,4ENDMATRIX", and with partition 2 it gives "MATRIX<2>1,2:3,4ENDMATRIX".
        Dim rows As New System.Text.StringBuilder
        For r As Integer = 0 To grid.GetLength(0) - 1
            If r > 0 Then rows.Append(":")
            For c As Integer = 0 To grid.GetLength(1) - 1
                If c > 0 Then rows.Append(",")
                ' Because shown strips the "+", a signed grid and a shown grid give the same text.
                rows.Append(shown(grid(r, c)))
            Next
        Next
        ' "<n>" in front of the entries draws the bar of an augmented matrix after column n.
        If partition > 0 Then Return "MATRIX<" & partition & ">" & rows.ToString & "ENDMATRIX"
        Return "MATRIX" & rows.ToString & "ENDMATRIX"
    End Function

    ''' <summary>
    ''' The simplified value of expr (solver notation), with its sign.
    ''' </summary>
    Friend Shared Function calc(ByVal expr As String, ByVal pInfo As ProblemInfo) As String
        ' When PolyOper gives no steps, the expression is already as simple as it gets and is
        ' returned as is.
        Dim ans As String = New PolyOper(expr, pInfo).simplify.last
        If ans = "" Then ans = expr
        ' The result is signed so it can be pasted straight into the next "+(...)" expression.
        Return signed(ans)
    End Function

    ''' <summary>
    ''' a*b worked out; a factor 0 or 1 needs no work.
    ''' </summary>
    Friend Shared Function product(ByVal a As String, ByVal b As String, ByVal pInfo As ProblemInfo) As String
        ' These shortcuts skip a PolyOper run, e.g. product("+1", "-3") returns "-3" at once. The
        ' zero and one tests are textual.
        If isZero(a) Or isZero(b) Then Return "+0"
        If isOne(a) Then Return signed(b)
        If isOne(b) Then Return signed(a)
        ' Each operand is parenthesised so its sign survives, e.g. "+(-2)*(+3)".
        Return calc("+(" & a & ")*(" & b & ")", pInfo)
    End Function

    ''' <summary>
    ''' The 2 by 2 determinant a*d-b*c worked out.
    ''' </summary>
    Private Function det2(ByVal a As String, ByVal b As String, ByVal c As String, ByVal d As String) As String
        ' For a=1, b=2, c=3, d=4 the products short-cut to "+4" and a calc of "+6", and the
        ' expression "+(+4)-(+6)" is then worked out.
        Return calc("+(" & product(a, d, probInfo) & ")-(" & product(b, c, probInfo) & ")", probInfo)
    End Function

    ''' <summary>
    ''' The grid without row skipR and column skipC.
    ''' </summary>
    Private Shared Function minor(ByVal grid(,) As String, ByVal skipR As Integer, ByVal skipC As Integer) As String(,)
        Dim n As Integer = grid.GetLength(0)
        Dim m As Integer = grid.GetLength(1)
        ' The result is one smaller in each dimension, so the grid needs at least 2 rows and 2
        ' columns.
        Dim sub1(n - 2, m - 2) As String
        Dim rr As Integer = 0
        For r As Integer = 0 To n - 1
            If r <> skipR Then
                Dim cc As Integer = 0
                For c As Integer = 0 To m - 1
                    If c <> skipC Then
                        sub1(rr, cc) = grid(r, c)
                        cc += 1
                    End If
                Next
                ' rr moves on only for rows that are kept, so the kept rows are packed together.
                rr += 1
            End If
        Next
        Return sub1
    End Function

    ''' <summary>
    ''' The determinant of a square grid, by expansion along the first row (no steps).
    ''' </summary>
    Private Function detValue(ByVal grid(,) As String) As String
        Dim n As Integer = grid.GetLength(0)
        ' The 1 by 1 and 2 by 2 base cases end the recursion. A 4 by 4 grid recurses through 3 by
        ' 3 minors down to det2.
        If n = 1 Then Return grid(0, 0)
        If n = 2 Then Return det2(grid(0, 0), grid(0, 1), grid(1, 0), grid(1, 1))
        Dim expr As String = ""
        For c As Integer = 0 To n - 1
            ' A zero entry in the first row adds nothing, so it is left out; when every entry is
            ' zero, the expression stays empty and the result is "+0".
            If Not isZero(grid(0, c)) Then
                ' The sign alternates by column, with even columns +, and each minor's value is
                ' computed recursively.
                expr &= IIf(c Mod 2 = 0, "+", "-") & "(" & grid(0, c) & ")*(" & detValue(minor(grid, 0, c)) & ")"
            End If
        Next
        If expr = "" Then Return "+0"
        ' A single calc works out the whole expansion.
        Return calc(expr, probInfo)
    End Function

    Private ReadOnly Property rowCount() As Integer
        Get
            Return g.GetLength(0)
        End Get
    End Property

    Private ReadOnly Property columnCount() As Integer
        Get
            Return g.GetLength(1)
        End Get
    End Property
#End Region

#Region " Determinant "
    ''' <summary>
    ''' The determinant, expanded along the first row. With flag True (the determinant is part of
    ''' a larger solution, e.g. Cramer's rule) the working moves to the highest detail level and
    ''' only the value stays at the lowest.
    ''' </summary>
    Public Function determinant(ByVal flag As Boolean) As StepHolder
        Dim sh As New StepHolder(Nothing)
        sh.noGraphOverride = True
        ' For a non-square matrix only "Undefined" is returned; no working is shown.
        If rowCount <> columnCount Then
            sh.add("Undefined", "Only a square matrix has a determinant. This matrix has #" & rowCount & "# rows and #" & columnCount & "# columns.", 1)
            Return sh
        End If
        Dim n As Integer = rowCount
        If n = 1 Then
            sh.add(shown(g(0, 0)), "The determinant of a 1 by 1 matrix is its only entry.", 1)
        ElseIf n = 2 Then
            ' For [[1,-2],[3,4]] this shows "1*4-(-2)*3".
            sh.add(factorShown(g(0, 0)) & "*" & factorShown(g(1, 1)) & "-" & factorShown(g(0, 1)) & "*" & factorShown(g(1, 0)), _
                "The determinant of a 2 by 2 matrix is the product of the entries on the main diagonal minus the product of the other two entries, #ad-bc#.", 1)
            ' For that matrix p1 is "+4" by the shortcut, p2 is the calc of (-2)*3, and the next
            ' steps show "4-(-6)" and then the difference.
            Dim p1 As String = product(g(0, 0), g(1, 1), probInfo)
            Dim p2 As String = product(g(0, 1), g(1, 0), probInfo)
            sh.add(shown(p1) & "-" & termShown(p2), "Multiply.", 2)
            sh.add(shown(calc("+(" & p1 & ")-(" & p2 & ")", probInfo)), "Subtract to find the determinant.", 1)
        Else
            Dim expansion As String = ""
            Dim values As String = ""
            Dim expr As String = ""
            For c As Integer = 0 To n - 1
                Dim sgn As String = IIf(c Mod 2 = 0, "+", "-")
                Dim sm(,) As String = minor(g, 0, c)
                Dim mv As String = detValue(sm)
                ' Only a 3 by 3 matrix shows each 2 by 2 minor written out as ad-bc; larger
                ' matrices show only the values of their minors.
                If n = 3 Then
                    expansion &= sgn & factorShown(g(0, c)) & "(" & factorShown(sm(0, 0)) & "*" & factorShown(sm(1, 1)) & "-" & factorShown(sm(0, 1)) & "*" & factorShown(sm(1, 0)) & ")"
                End If
                values &= sgn & factorShown(g(0, c)) & "(" & shown(mv) & ")"
                ' expr uses the signed entries and minor values, not the shown text, so calc gets
                ' solver notation.
                expr &= sgn & "(" & g(0, c) & ")*(" & mv & ")"
            Next
            Dim expl As String = "Expand along the first row: multiply each entry of the first row by the determinant of the matrix left when the entry's row and column are crossed out, with the signs alternating plus, minus, plus, and so on."
            If n = 3 Then
                sh.add(expansion, expl & " Each smaller determinant is #ad-bc#.", 1)
                sh.add(values, "Find the determinant of each 2 by 2 matrix.", 2)
            Else
                sh.add(values, expl, 1)
            End If
            sh.add(shown(calc(expr, probInfo)), "Multiply and combine the terms to find the determinant.", 1)
        End If
        If flag Then
            ' The loop stops before the last step, so only the final value stays at its level and
            ' all the working moves to level 3.
            For i As Integer = 0 To sh.stepCount - 2
                sh.changeDetailLevel(i, 3)
            Next
        End If
        Return sh
    End Function
#End Region

#Region " Row reduction "
    ''' <summary>
    ''' Row reduces g (Gauss-Jordan), a step for each row operation, taking pivots only in the
    ''' first pivotCols columns. Returns the number of pivots (the rank).
    ''' </summary>
    Private Function rowReduce(ByVal sh As StepHolder, ByVal pivotCols As Integer, ByVal partition As Integer) As Integer
        Dim r As Integer = 0
        ' Pivots are sought only in the first pivotCols columns, but every row operation spans all
        ' columns. This is how the constants column of an augmented matrix is carried along
        ' without getting a pivot.
        For c As Integer = 0 To pivotCols - 1
            ' Once every row holds a pivot, the remaining columns cannot get one.
            If r >= rowCount Then Exit For
            Dim p As Integer = -1
            ' The first nonzero entry from row r down is chosen, by the text test isZero, not by
            ' size.
            For i As Integer = r To rowCount - 1
                If Not isZero(g(i, c)) Then
                    p = i
                    Exit For
                End If
            Next
            ' A column with no nonzero entry at or below row r has no pivot, so r stays and the
            ' next column is tried on the same row.
            If p < 0 Then Continue For
            If p <> r Then
                For j As Integer = 0 To columnCount - 1
                    Dim t As String = g(r, j)
                    g(r, j) = g(p, j)
                    g(p, j) = t
                Next
                sh.add(matrixText(g, partition), "Swap row #" & r + 1 & "# and row #" & p + 1 & "#, so that the entry in row #" & r + 1 & "#, column #" & c + 1 & "# is not zero.", 1)
            End If
            ' piv is saved before the loop because g(r, c) turns into 1 partway through the
            ' division. Zero entries are skipped, since 0 divided by the pivot stays 0.
            If Not isOne(g(r, c)) Then
                Dim piv As String = g(r, c)
                For j As Integer = 0 To columnCount - 1
                    If Not isZero(g(r, j)) Then g(r, j) = calc("+(" & g(r, j) & ")/(" & piv & ")", probInfo)
                Next
                sh.add(matrixText(g, partition), "Divide row #" & r + 1 & "# by #" & shown(piv) & "#, so that its leading entry is #1#.", 1)
            End If
            ' Entries both above and below the pivot are cleared, which is what makes the result
            ' reduced rather than only echelon form.
            For i As Integer = 0 To rowCount - 1
                If i <> r AndAlso Not isZero(g(i, c)) Then
                    ' k is saved because g(i, c) is overwritten when j reaches c.
                    Dim k As String = g(i, c)
                    For j As Integer = 0 To columnCount - 1
                        ' Where the pivot row holds 0, subtracting k times 0 changes nothing, so
                        ' calc is skipped.
                        If Not isZero(g(r, j)) Then g(i, j) = calc("+(" & g(i, j) & ")-(" & k & ")*(" & g(r, j) & ")", probInfo)
                    Next
                    Dim times As String
                    Dim kAbs As String = shown(k).TrimStart("-"c)
                    If kAbs = "1" Then times = "row #" & r + 1 & "#" Else times = "#" & kAbs & "# times row #" & r + 1 & "#"
                    Dim expl As String
                    ' Subtracting a negative multiple is worded as adding, e.g. k=-3 gives "Add 3
                    ' times row 1 to row 2".
                    If shown(k).StartsWith("-") Then
                        expl = "Add " & times & " to row #" & i + 1 & "#"
                    Else
                        expl = "Subtract " & times & " from row #" & i + 1 & "#"
                    End If
                    sh.add(matrixText(g, partition), expl & ", so that the entry in row #" & i + 1 & "#, column #" & c + 1 & "# is #0#.", 1)
                End If
            Next
            ' r counts the pivots found, and that count is returned as the rank.
            r += 1
        Next
        Return r
    End Function

    ''' <summary>
    ''' The reduced row echelon form, by Gauss-Jordan elimination. With flag True the matrix is
    ''' the augmented matrix of a system of equations: its last column holds the constants, takes
    ''' no pivot and is drawn after a bar.
    ''' </summary>
    Public Function reducedRowEchelon(ByVal flag As Boolean) As StepHolder
        Dim sh As New StepHolder(Nothing)
        sh.noGraphOverride = True
        If flag Then
            ' The last column takes no pivot, and the bar is drawn before it.
            rowReduce(sh, columnCount - 1, columnCount - 1)
        Else
            rowReduce(sh, columnCount, 0)
        End If
        ' No steps means rowReduce made no change, so g is shown as it is.
        If sh.stepCount = 0 Then
            sh.add(matrixText(g, IIf(flag, columnCount - 1, 0)), "The matrix is already in reduced row echelon form: each leading entry is #1# and is the only nonzero entry in its column.", 1)
        Else
            ' The closing sentence is added to the last row operation's explanation rather than as
            ' a new step.
            sh.changeDetailLevelLastStep(1, sh.explText(sh.stepCount - 1, 1) & " The matrix is now in reduced row echelon form.")
        End If
        Return sh
    End Function

    Public Function transpose() As StepHolder
        Dim sh As New StepHolder(Nothing)
        sh.noGraphOverride = True
        ' The bounds are swapped, so a 2 by 3 grid gives a 3 by 2 grid.
        Dim t(columnCount - 1, rowCount - 1) As String
        For r As Integer = 0 To rowCount - 1
            For c As Integer = 0 To columnCount - 1
                t(c, r) = g(r, c)
            Next
        Next
        sh.add(matrixText(t), "Write each row of the matrix as a column: row #1# becomes column #1#, row #2# becomes column #2#, and so on.", 1)
        Return sh
    End Function
#End Region

#Region " Inverse "
    Public Function inverse() As StepHolder
        Dim sh As New StepHolder(Nothing)
        sh.noGraphOverride = True
        If rowCount <> columnCount Then
            sh.add("No Inverse", "Only a square matrix can have an inverse. This matrix has #" & rowCount & "# rows and #" & columnCount & "# columns.", 1)
            Return sh
        End If
        Dim n As Integer = rowCount
        ' Only a 2 by 2 matrix uses the adjugate formula; 1 by 1 and larger matrices go through
        ' Gauss-Jordan.
        If n = 2 Then
            Dim detSteps As StepHolder = determinant(False)
            ' The determinant's working drops to level 2, and its first step is given the
            ' explanation about finding the determinant.
            detSteps.changeDetailLevel(2, False)
            sh.merge(detSteps)
            sh.changeDetailLevel(0, 2, "Find the determinant of the matrix, #ad-bc#.")
            ' detSteps.last is shown text, so it is signed again before it is used in calc and
            ' isZero.
            Dim det As String = signed(detSteps.last)
            If isZero(det) Then
                sh.add("No Inverse", "Since the determinant is #0#, the matrix has no inverse.", 1)
                Return sh
            End If
            ' adj is [[d,-b],[-c,a]].
            Dim adj(1, 1) As String
            adj(0, 0) = g(1, 1)
            adj(1, 1) = g(0, 0)
            adj(0, 1) = calc("-(" & g(0, 1) & ")", probInfo)
            adj(1, 0) = calc("-(" & g(1, 0) & ")", probInfo)
            ' For example, a determinant of -2 gives the calc of "+1/(-2)".
            Dim oneOver As String = calc("+1/(" & det & ")", probInfo)
            sh.add("(" & shown(oneOver) & ")" & matrixText(adj), "The inverse of a 2 by 2 matrix is #1# over the determinant #" & shown(det) & "# times the matrix with the entries on the main diagonal switched and the signs of the other two entries changed.", 1)
            Dim inv(1, 1) As String
            For r As Integer = 0 To 1
                For c As Integer = 0 To 1
                    ' product's shortcuts keep a zero entry of adj at "+0" without a calc.
                    inv(r, c) = product(oneOver, adj(r, c), probInfo)
                Next
            Next
            sh.add(matrixText(inv), "Multiply each entry of the matrix by #" & shown(oneOver) & "#.", 1)
        Else
            ' Gauss-Jordan on the matrix with the identity matrix beside it.
            Dim aug(n - 1, 2 * n - 1) As String
            ' The left half is the matrix and the right half is the identity, "+1" on the diagonal
            ' and "+0" elsewhere.
            For r As Integer = 0 To n - 1
                For c As Integer = 0 To n - 1
                    aug(r, c) = g(r, c)
                    aug(r, n + c) = IIf(r = c, "+1", "+0")
                Next
            Next
            ' From here on, g is the augmented grid, so this instance keeps it after inverse
            ' returns.
            g = aug
            sh.add(matrixText(g, n), "Write the identity matrix to the right of the matrix. Row operations that turn the left side into the identity matrix turn the right side into the inverse.", 1)
            ' Pivots are sought only in the left n columns. Fewer than n pivots means the left
            ' side cannot become the identity.
            If rowReduce(sh, n, n) < n Then
                sh.add("No Inverse", "The left side cannot be reduced to the identity matrix, so the matrix has no inverse.", 1)
                Return sh
            End If
            Dim inv(n - 1, n - 1) As String
            For r As Integer = 0 To n - 1
                For c As Integer = 0 To n - 1
                    ' The inverse is the right half of each row, columns n to 2n-1.
                    inv(r, c) = g(r, n + c)
                Next
            Next
            sh.add(matrixText(inv), "The left side is the identity matrix, so the right side is the inverse.", 1)
        End If
        Return sh
    End Function
#End Region

#Region " Rank, basis and null space "
    ''' <summary>
    ''' The row reduction steps at detail level 2 and the rank (the number of pivots).
    ''' </summary>
    Private Function reduceForRank(ByVal sh As StepHolder) As Integer
        ' The steps go into a separate holder so that all of them can be moved to detail level 2
        ' before merging.
        Dim rs As New StepHolder(Nothing)
        Dim rk As Integer = rowReduce(rs, columnCount, 0)
        rs.changeDetailLevel(2, False)
        sh.merge(rs)
        Return rk
    End Function

    ''' <summary>
    ''' The columns that hold a leading 1 of the reduced matrix g.
    ''' </summary>
    Private Function pivotColumns() As ArrayList
        ' A column counts as a pivot column when row r holds 1 there and only zeros to its left; r
        ' then moves to the next row. This reads g, so callers reduce g first.
        Dim cols As New ArrayList
        Dim r As Integer = 0
        For c As Integer = 0 To columnCount - 1
            If r < rowCount AndAlso isOne(g(r, c)) Then
                Dim leading As Boolean = True
                For j As Integer = 0 To c - 1
                    If Not isZero(g(r, j)) Then leading = False
                Next
                If leading Then
                    cols.Add(c)
                    r += 1
                End If
            End If
        Next
        Return cols
    End Function

    Public Function rank() As StepHolder
        Dim sh As New StepHolder(Nothing)
        sh.noGraphOverride = True
        Dim rk As Integer = reduceForRank(sh)
        sh.add(CStr(rk), "The rank is the number of nonzero rows (leading #1#s) in the reduced row echelon form.", 1)
        Return sh
    End Function

    Public Function nullity() As StepHolder
        Dim sh As New StepHolder(Nothing)
        sh.noGraphOverride = True
        Dim rk As Integer = reduceForRank(sh)
        ' For example, 3 columns and rank 2 show "3-2" at level 2 and then 1.
        sh.add(columnCount & "-" & rk, "The nullity is the number of columns minus the rank, the number of nonzero rows in the reduced row echelon form.", 2)
        sh.add(CStr(columnCount - rk), "The nullity is the number of columns minus the rank.", 1)
        Return sh
    End Function

    ''' <summary>
    ''' A basis of the column space: the columns of the matrix that hold a pivot once reduced.
    ''' </summary>
    Public Function basis() As StepHolder
        Dim sh As New StepHolder(Nothing)
        sh.noGraphOverride = True
        ' The original is copied because reduceForRank overwrites g, while the basis is taken from
        ' the original columns.
        Dim orig(,) As String = CType(g.Clone, String(,))
        reduceForRank(sh)
        Dim vecs As New ArrayList
        For Each c As Integer In pivotColumns()
            ' Each basis vector is an n by 1 grid, so matrixText writes it as a column.
            Dim v(rowCount - 1, 0) As String
            For r As Integer = 0 To rowCount - 1
                v(r, 0) = orig(r, c)
            Next
            vecs.Add(matrixText(v))
        Next
        If vecs.Count = 0 Then
            sh.add("{}", "The matrix has no pivot columns, so the basis is empty.", 1)
        Else
            sh.add(String.Join(",", CType(vecs.ToArray(GetType(String)), String())), "The columns of the original matrix that hold a leading #1# in the reduced row echelon form are a basis of the column space.", 1)
        End If
        Return sh
    End Function

    ''' <summary>
    ''' The vectors that span the solutions of Ax=0, read from the reduced matrix g: one for each
    ''' column without a pivot.
    ''' </summary>
    Private Function nullVectors() As ArrayList
        Dim piv As ArrayList = pivotColumns()
        Dim vecs As New ArrayList
        ' Each column without a pivot is a free variable and yields one vector.
        For free As Integer = 0 To columnCount - 1
            If Not piv.Contains(free) Then
                Dim v(columnCount - 1, 0) As String
                For c As Integer = 0 To columnCount - 1
                    v(c, 0) = IIf(c = free, "+1", "+0")
                Next
                For i As Integer = 0 To piv.Count - 1
                    ' The i-th pivot belongs to row i, so the pivot variable is minus that row's
                    ' entry in the free column. For example, the reduced matrix [[1,2],[0,0]] has
                    ' pivot column 0, and free column 1 gives the vector (-2, 1).
                    v(CInt(piv(i)), 0) = calc("-(" & g(i, free) & ")", probInfo)
                Next
                vecs.Add(v)
            End If
        Next
        Return vecs
    End Function

    Public Function nullspace() As StepHolder
        Dim sh As New StepHolder(Nothing)
        sh.noGraphOverride = True
        reduceForRank(sh)
        Dim vecs As ArrayList = nullVectors()
        If vecs.Count = 0 Then
            ' With no free columns, the zero vector with one entry per column is the only
            ' solution.
            Dim z(columnCount - 1, 0) As String
            For c As Integer = 0 To columnCount - 1
                z(c, 0) = "+0"
            Next
            sh.add(matrixText(z), "Every column holds a leading #1#, so the only solution of #Ax=0# is the zero vector.", 1)
        Else
            Dim txt As New ArrayList
            For Each v As String(,) In vecs
                txt.Add(matrixText(v))
            Next
            sh.add(String.Join(",", CType(txt.ToArray(GetType(String)), String())), "Solve #Ax=0# from the reduced row echelon form: each column without a leading #1# is a free variable, and setting it to #1# and the others to #0# gives one vector of the basis of the null space.", 1)
        End If
        Return sh
    End Function
#End Region

#Region " Eigenvalues "
    ''' <summary>
    ''' The determinant of A-xI, in the variable x.
    ''' </summary>
    Public Function charEquation() As StepHolder
        Dim sh As New StepHolder(Nothing)
        sh.noGraphOverride = True
        If rowCount <> columnCount Then
            sh.add("Undefined", "Only a square matrix has a characteristic equation.", 1)
            Return sh
        End If
        Dim a(rowCount - 1, columnCount - 1) As String
        For r As Integer = 0 To rowCount - 1
            For c As Integer = 0 To columnCount - 1
                ' calc keeps x as a variable, so each diagonal entry becomes a polynomial such as
                ' "+3-x".
                If r = c Then a(r, c) = calc("+(" & g(r, c) & ")-x", probInfo) Else a(r, c) = g(r, c)
            Next
        Next
        sh.add("det" & matrixText(a), "Subtract #x# from each entry on the main diagonal: the characteristic equation is #det(A-xI)=0#.", 1)
        ' detValue expands with x in place, so the determinant is a polynomial, and "=0" turns it
        ' into the equation.
        sh.add(shown(detValue(a)) & "=0", "Find the determinant and set it equal to #0#.", 1)
        Return sh
    End Function

    Public Function eigenValues() As StepHolder
        Dim sh As StepHolder = charEquation()
        If sh.last = "Undefined" Then Return sh
        ' sh.last is shown text, so it is signed before it is passed to the equation solver, which
        ' solves for x.
        sh.merge(New EquationOper(signed(sh.last), probInfo, "x", False, False, False, False, False, False).solve(False, False, False, False, False, False))
        sh.noGraphOverride = True
        Return sh
    End Function

    ''' <summary>
    ''' For each eigenvalue, the null space of A minus the eigenvalue times I.
    ''' </summary>
    Public Function eigenVectors() As StepHolder
        Dim sh As StepHolder = eigenValues()
        If sh.last = "Undefined" Then Return sh
        Dim answer As New ArrayList
        ' The solver's answer is split at commas into parts such as "x=2". A part whose right side
        ' is empty or holds a variable is not used as an eigenvalue.
        For Each part As String In New MathString(sh.last).replaceFrontPlus.Split(","c)
            Dim eq As New EquationStr(signed(part.Trim))
            If eq.rightSide.str = "" Or eq.rightSide.hasVariable Then Continue For
            Dim lambda As String = signed(eq.rightSide.str)
            Dim a(rowCount - 1, columnCount - 1) As String
            For r As Integer = 0 To rowCount - 1
                For c As Integer = 0 To columnCount - 1
                    ' This builds A minus lambda times I, in the same way as charEquation but with
                    ' a number in place of x.
                    If r = c Then a(r, c) = calc("+(" & g(r, c) & ")-(" & lambda & ")", probInfo) Else a(r, c) = g(r, c)
                Next
            Next
            ' A new MatrixOper is reduced, so this instance's g keeps the original matrix for the
            ' next eigenvalue.
            Dim m As New MatrixOper(matrixText(a), probInfo)
            Dim ns As StepHolder = m.nullspace
            ns.changeDetailLevel(2, False)
            sh.add(matrixText(a), "For #x=" & shown(lambda) & "#, subtract #" & shown(lambda) & "# from each entry on the main diagonal and solve #(A-xI)v=0#.", 2)
            sh.merge(ns)
            answer.Add("x=" & shown(lambda) & ": " & New MathString(ns.last).replaceFrontPlus)
        Next
        ' When no eigenvalue is usable, no summary step is added, and the solver's last step stays
        ' last.
        If answer.Count > 0 Then sh.add(String.Join(", ", CType(answer.ToArray(GetType(String)), String())), "Each eigenvalue with the vectors that span its eigenvectors.", 1)
        sh.noGraphOverride = True
        Return sh
    End Function
#End Region

    ''' <summary>
    ''' The length of the vector: the square root of the sum of the squares of its entries (the
    ''' squares of their absolute values).
    ''' </summary>
    Public Function vectorNorm() As StepHolder
        Dim sh As New StepHolder(Nothing)
        sh.noGraphOverride = True
        Dim sum As String = ""
        Dim shownSum As String = ""
        For r As Integer = 0 To rowCount - 1
            For c As Integer = 0 To columnCount - 1
                ' sum holds the signed entries for calc, and shownSum holds the shown entries for
                ' display.
                sum &= "+|" & g(r, c) & "|^2^"
                shownSum &= "+|" & shown(g(r, c)) & "|^2^"
            Next
        Next
        sh.add("~;2;(" & shownSum & ")~", "The norm of a vector is the square root of the sum of the squares of the absolute values of its entries.", 1)
        ' The sum under the root is worked out once and is reused by the final simplification.
        Dim inside As String = calc(sum, probInfo)
        sh.add("~;2;(" & inside & ")~", "Square each entry and add.", 2)
        sh.add(shown(calc("+~;2;(" & inside & ")~", probInfo)), "Simplify the square root.", 1)
        Return sh
    End Function
End Class
