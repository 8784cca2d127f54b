''' <summary>
''' Arithmetic on an expression of matrices.
''' </summary>
''' <remarks>
''' The expression is a sum of terms, each a scalar (possibly none) times one or more matrices
''' ("+2MATRIX1,2:3,4ENDMATRIX-MATRIX5,6:7,8ENDMATRIX*MATRIX1,0:0,1ENDMATRIX"). Each term is
''' worked out first (products of matrices left to right, then the scalar), then the terms are
''' added or subtracted left to right. Every step shows the whole expression.
''' </remarks>
Public Class MatrixPolyOper
    Private _problemText As String
    ''' <summary>
    ''' Passed to every MatrixOper.calc and MatrixOper.product call made while simplifying.
    ''' </summary>
    Private probInfo As New ProblemInfo
    ' One entry per term: its sign ("+" or "-"), its scalar in the solver's notation ("" for
    ' none) and its matrices (String(,) grids of signed entries).
    Private signs As New ArrayList
    ''' <summary>
    ''' Kept parallel to signs and mats: index t in all three lists describes the same term, and
    ''' terms are removed from all three lists together.
    ''' </summary>
    Private scalars As New ArrayList
    Private mats As New ArrayList

    ''' <summary>
    ''' Only stores the text; the term lists are filled by parse, which simplify calls first.
    ''' </summary>
    Public Sub New(ByVal problemText As String)
        _problemText = problemText
    End Sub

    ''' <summary>
    ''' Splits the text into terms at the signs that stand outside brackets and matrices.
    ''' </summary>
    Private Function parse() As Boolean
        Dim txt As String = _problemText
        Dim sign As String = "+"
        Dim scalar As String = ""
        Dim termMats As New ArrayList
        Dim depth As Integer
        Dim i As Integer = 0
        Do While i < txt.Length
            ' A matrix is read as one factor and skipped whole, so signs and commas inside its
            ' entries, as in "MATRIX5,-6:7,8ENDMATRIX", never split a term. For
            ' "MATRIX1,2:3,4ENDMATRIX" at i = 0, endPos is 13, 22 characters are read and i
            ' becomes 22. Without a closing ENDMATRIX, endPos is set so that the rest of the text
            ' is read and the scan ends.
            If String.CompareOrdinal(txt, i, "MATRIX", 0, 6) = 0 Then
                Dim endPos As Integer = txt.IndexOf("ENDMATRIX", i)
                If endPos < 0 Then endPos = txt.Length - 9
                termMats.Add(MatrixOper.readGrid(New MatrixStr(txt.Substring(i, endPos + 9 - i))))
                i = endPos + 9
                Continue Do
            End If
            Dim ch As Char = txt.Chars(i)
            ' depth counts round brackets, so a sign inside a bracketed scalar such as "(1+2)"
            ' stays part of the scalar.
            If ch = "("c Then depth += 1
            If ch = ")"c Then depth -= 1
            ' A top-level sign closes the term gathered so far. A term with a scalar but no matrix
            ' means a number stands alone in the sum, and parse reports that by returning False.
            If (ch = "+"c Or ch = "-"c) And depth = 0 Then
                If scalar <> "" Or termMats.Count > 0 Then
                    If termMats.Count = 0 Then Return False
                    addTerm(sign, scalar, termMats)
                    sign = ch
                    scalar = ""
                    termMats = New ArrayList
                ElseIf ch = "-"c Then
                    If sign = "-" Then sign = "+" Else sign = "-"
                End If
            ElseIf Not (ch = "*"c And depth = 0) Then
                scalar &= ch
            End If
            i += 1
        Loop
        ' The last term needs a matrix too, so empty text or text ending in a scalar or a sign
        ' returns False.
        If termMats.Count = 0 Then Return False
        addTerm(sign, scalar, termMats)
        Return True
    End Function

    Private Sub addTerm(ByVal sign As String, ByVal scalar As String, ByVal termMats As ArrayList)
        signs.Add(sign)
        scalars.Add(scalar)
        mats.Add(termMats)
    End Sub

    ''' <summary>
    ''' The whole expression as it stands; term k (if not -1) is written with the matrix text
    ''' given instead of its own.
    ''' </summary>
    Private Function expression(ByVal k As Integer, ByVal replaceWith As String) As String
        Dim s As New System.Text.StringBuilder
        For t As Integer = 0 To signs.Count - 1
            ' The first term's sign is written only when it is "-", while later signs are always
            ' written; k = -1 matches no term and gives the plain expression.
            If t > 0 Or signs(t) = "-" Then s.Append(signs(t))
            If t = k Then
                s.Append(replaceWith)
            Else
                If scalars(t) <> "" Then s.Append(MatrixOper.factorShown(CStr(scalars(t))))
                For Each m As String(,) In CType(mats(t), ArrayList)
                    s.Append(MatrixOper.matrixText(m))
                Next
            End If
        Next
        Return s.ToString
    End Function

    Private Shared Function dims(ByVal m As String(,)) As String
        ' For example "2 by 3" for two rows and three columns.
        Return m.GetLength(0) & " by " & m.GetLength(1)
    End Function

    ''' <summary>
    ''' Adds the step with explanation expl at level 1 and "Simplify each entry." at level 2
    ''' (where the unsimplified step before it is shown too).
    ''' </summary>
    Private Sub addResult(ByVal sh As StepHolder, ByVal txt As String, ByVal expl As String)
        ' The level-2 text goes on the step just added (index stepCount - 1), and only when sh.add
        ' returns True.
        If sh.add(txt, expl, 1) Then sh.setExplanations(2, "Simplify each entry.", sh.stepCount - 1)
    End Sub

    Public Function simplify() As StepHolder
        Dim sh As New StepHolder(Nothing)
        sh.noGraphOverride = True
        ' Any parse failure is reported as a number added to or subtracted from a matrix.
        If Not parse() Then
            sh.add("Undefined", "A number cannot be added to or subtracted from a matrix.", 1)
            Return sh
        End If

        ' Each term: the products of its matrices, then its scalar.
        For t As Integer = 0 To signs.Count - 1
            Dim termMats As ArrayList = CType(mats(t), ArrayList)
            ' Multiplies the first two matrices of the term until one is left; the add/subtract
            ' loop below reads only the first matrix of each term.
            Do While termMats.Count > 1
                Dim a(,) As String = CType(termMats(0), String(,))
                Dim b(,) As String = CType(termMats(1), String(,))
                ' Inner sizes must match: a 2 by 3 matrix times a 2 by 2 matrix stops here, with 3
                ' columns against 2 rows.
                If a.GetLength(1) <> b.GetLength(0) Then
                    sh.add("Undefined", "The product of a " & dims(a) & " matrix and a " & dims(b) & " matrix is undefined: the number of columns of the first matrix (#" & a.GetLength(1) & "#) must equal the number of rows of the second (#" & b.GetLength(0) & "#).", 1)
                    Return sh
                End If
                ' sums keeps each entry's products written out for display, and prod holds the
                ' values. For row (1, 2) and column (5, 7), expr is "+(1)*(5)+(2)*(7)", which calc
                ' evaluates.
                Dim sums(a.GetLength(0) - 1, b.GetLength(1) - 1) As String
                Dim prod(a.GetLength(0) - 1, b.GetLength(1) - 1) As String
                For r As Integer = 0 To a.GetLength(0) - 1
                    For c As Integer = 0 To b.GetLength(1) - 1
                        Dim shownSum As String = ""
                        Dim expr As String = ""
                        For j As Integer = 0 To a.GetLength(1) - 1
                            If j > 0 Then shownSum &= "+"
                            shownSum &= MatrixOper.factorShown(a(r, j)) & "*" & MatrixOper.factorShown(b(j, c))
                            expr &= "+(" & a(r, j) & ")*(" & b(j, c) & ")"
                        Next
                        sums(r, c) = shownSum
                        prod(r, c) = MatrixOper.calc(expr, probInfo)
                    Next
                Next
                ' Matrices after the pair are appended unchanged, so the step still shows the rest
                ' of the term.
                Dim rest As String = ""
                For j As Integer = 2 To termMats.Count - 1
                    rest &= MatrixOper.matrixText(CType(termMats(j), String(,)))
                Next
                Dim front As String = ""
                If scalars(t) <> "" Then front = MatrixOper.factorShown(CStr(scalars(t)))
                sh.add(expression(t, front & MatrixOper.matrixText(sums) & rest), "Multiply each row of the first matrix by each column of the second: the entry in row #i#, column #j# is the sum of the products of the entries of row #i# of the first matrix and column #j# of the second.", 2)
                ' termMats is the same list held in mats(t), so replacing the pair with its
                ' product here is what expression(-1, "") then shows.
                termMats.RemoveAt(0)
                termMats(0) = prod
                addResult(sh, expression(-1, ""), "Multiply the matrices: the entry in row #i#, column #j# of the product is the sum of the products of the entries of row #i# of the first matrix and column #j# of the second.")
            Loop
            Dim sc As String = CStr(scalars(t))
            ' The scalar step runs when there is a scalar, and also when the first term has a
            ' leading minus but no scalar; there the scalar becomes 1 and then -1. Folding that
            ' minus into the entries and setting the sign to "+" leaves the add/subtract loop with
            ' a first term that carries no minus.
            If sc <> "" Or (t = 0 And signs(t) = "-") Then
                If sc = "" Then sc = "1"
                sc = MatrixOper.signed(sc)
                If signs(t) = "-" Then
                    sc = MatrixOper.calc("-(" & sc & ")", probInfo)
                    signs(t) = "+"
                End If
                Dim m(,) As String = CType(termMats(0), String(,))
                ' shownProd holds the written-out product for each entry, for display; prod holds
                ' the values.
                Dim shownProd(m.GetLength(0) - 1, m.GetLength(1) - 1) As String
                Dim prod(m.GetLength(0) - 1, m.GetLength(1) - 1) As String
                For r As Integer = 0 To m.GetLength(0) - 1
                    For c As Integer = 0 To m.GetLength(1) - 1
                        shownProd(r, c) = MatrixOper.factorShown(sc) & "*" & MatrixOper.factorShown(m(r, c))
                        prod(r, c) = MatrixOper.product(sc, m(r, c), probInfo)
                    Next
                Next
                sh.add(expression(t, MatrixOper.matrixText(shownProd)), "Multiply each entry of the matrix by #" & MatrixOper.shown(sc) & "#.", 2)
                ' Cleared so that expression stops writing the scalar once it has been multiplied
                ' into the entries.
                scalars(t) = ""
                termMats(0) = prod
                addResult(sh, expression(-1, ""), "Multiply each entry of the matrix by #" & MatrixOper.shown(sc) & "#.")
            End If
        Next

        ' The terms, added or subtracted left to right.
        Do While signs.Count > 1
            ' Each pass folds term 1 into term 0, so the terms combine left to right; after the
            ' loop above, every term holds one matrix at index 0.
            Dim a(,) As String = CType(CType(mats(0), ArrayList)(0), String(,))
            Dim b(,) As String = CType(CType(mats(1), ArrayList)(0), String(,))
            Dim minus As Boolean = (signs(1) = "-")
            Dim opName As String = IIf(minus, "subtract", "add")
            ' Both dimensions must match; for example, a 2 by 2 matrix and a 2 by 3 matrix stop
            ' here.
            If a.GetLength(0) <> b.GetLength(0) Or a.GetLength(1) <> b.GetLength(1) Then
                sh.add("Undefined", "Only matrices of the same size can be " & IIf(minus, "subtracted", "added") & ". The first is a " & dims(a) & " matrix and the second a " & dims(b) & " matrix.", 1)
                Return sh
            End If
            Dim shownSum(a.GetLength(0) - 1, a.GetLength(1) - 1) As String
            Dim sum(a.GetLength(0) - 1, a.GetLength(1) - 1) As String
            For r As Integer = 0 To a.GetLength(0) - 1
                For c As Integer = 0 To a.GetLength(1) - 1
                    shownSum(r, c) = MatrixOper.shown(a(r, c)) & signs(1) & MatrixOper.termShown(b(r, c))
                    ' Each entry is built as the text "+(a)-(b)" or "+(a)+(b)" and evaluated by
                    ' calc.
                    sum(r, c) = MatrixOper.calc("+(" & a(r, c) & ")" & signs(1) & "(" & b(r, c) & ")", probInfo)
                Next
            Next
            ' The two terms become one: the sum written as one matrix.
            signs.RemoveAt(1)
            ' scalars and mats lose the same index as signs, which keeps the three lists aligned.
            ' Removing before the step below lets expression(0, ...) show the pair as a single
            ' matrix of written-out sums.
            scalars.RemoveAt(1)
            mats.RemoveAt(1)
            ' The operation name with a capital first letter, for example "Subtract the
            ' corresponding entries of the matrices."
            Dim expl As String = Char.ToUpper(opName.Chars(0)) & opName.Substring(1) & " the corresponding entries of the matrices."
            sh.add(expression(0, MatrixOper.matrixText(shownSum)), expl, 2)
            Dim one As New ArrayList
            one.Add(sum)
            ' A new single-matrix list replaces term 0; its scalar is already empty after the
            ' scalar step.
            mats(0) = one
            addResult(sh, expression(-1, ""), expl)
        Loop
        ' When simplification succeeds, the last step (if any steps were added) is the expression
        ' reduced to one matrix.
        Return sh
    End Function
End Class
