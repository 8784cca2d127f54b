''' <summary>
''' Builds explanation steps for a series parsed from the input string by SeriesStr, collecting them
''' in StepHolder objects. evaluate adds the term for each integer index from the lower to the upper
''' bound and hands the resulting sum to PolyOper for simplification. checkDivergent applies the
''' term test to infinite series: a term whose estimated limit is nonzero makes the series
''' divergent, while a zero or undecided limit passes the work on to PolyOper.checkConvergent.
''' evaluateInfiniteSum returns a holder with no steps added.
''' </summary>
Public Class SeriesOper

    Private cSeriesTxt As SeriesStr
    Private probInfo As ProblemInfo

    Public Sub New(ByVal ins As String, ByVal pInfo As ProblemInfo)
        Me.cSeriesTxt = New SeriesStr(ins)
        Me.probInfo = pInfo
    End Sub

    Public Function evaluate() As StepHolder
        Dim ch As New StepHolder(Nothing)
        ' The "+" after the "<a>" marker is dropped from the displayed start, and "=" is appended
        ' so the steps read as its result.
        ch.startPoly = cSeriesTxt.str.Replace("<a>+", "<a>") & "="

        ' sum begins as Nothing, which VB string concatenation treats as empty, so the first term
        ' is appended without a prefix.
        Dim sum As String
        ' Bounds must parse as integers. If lower exceeds upper, the loop never runs.
        For i As Integer = CInt(cSeriesTxt.lower) To CInt(cSeriesTxt.upper)
            sum &= cSeriesTxt.evaluate(CStr(i))
        Next
        ch.add(sum, "Expand the series for each value of #" & cSeriesTxt.var & "#.", 2, "", "", False, False, False)
        ' The simplification steps follow the expansion step within the same holder.
        ch.merge(New PolyOper(sum, Me.probInfo).simplify())
        Return ch
    End Function

    Public Function checkDivergent() As StepHolder
        Dim sh As New StepHolder(Nothing)
        ' Only the exact upper bound "INFINITY" counts as infinite.
        If cSeriesTxt.upper = "INFINITY" Then

            ' The header is used only by the zero-limit branch below.
            Dim header As String = "LIMIT" & cSeriesTxt.var & ":INFINITY," & cSeriesTxt.poly.str & "ENDLIMIT"

            sh.merge(New PolyOper(cSeriesTxt.poly.str, Me.probInfo).simplifyForLimit(cSeriesTxt.var))

            ' Later tests use the simplified term when simplification produced a step.
            If sh.last <> "" Then cSeriesTxt.poly = New ComplexPolyStr(sh.last)
            ' The limit is estimated from the single value at 20. A result that still holds a
            ' variable cannot be judged this way, so it goes to checkConvergent.
            Dim tempPoly As New PolyStr(New PolyStr(cSeriesTxt.poly.str).evaluate(cSeriesTxt.var, "20", False))

            If tempPoly.hasVariable Then
                sh.merge(New PolyOper(cSeriesTxt.poly.str, Me.probInfo).checkConvergent(cSeriesTxt.var, cSeriesTxt.lower, cSeriesTxt.upper))
            ElseIf Math.Round(CSng(tempPoly.makeDecimalAndSimplify(False)), 1) = 0 And cSeriesTxt.poly.hasVariable(cSeriesTxt.var) Or _
                    cSeriesTxt.poly.isZero() Then
                sh.add(header & "=+0", "Since the limit of #" & cSeriesTxt.poly.str & "# is #0#, there is a possiblity that the series converges but more proof is needed.", 1, "", "", False, False, False)
                sh.merge(New PolyOper(cSeriesTxt.poly.str, Me.probInfo).checkConvergent(cSeriesTxt.var, cSeriesTxt.lower, cSeriesTxt.upper))

            Else
                Dim newPoly As String
                ' sh.last is non-empty only when simplification produced a step, so the simplified
                ' form is shown in preference to the raw term.
                If sh.last <> "" Then
                    newPoly = sh.last
                Else
                    newPoly = cSeriesTxt.poly.str
                End If
                sh.add("LIMIT" & cSeriesTxt.var & ":" & "INFINITY" & "," & newPoly & "ENDLIMIT$0", "The limit of #" & newPoly & "# as #" & cSeriesTxt.var & "# approaches #" & "INFINITY" & "# does not equal #0#.", 2, "", "", False, False, False)
                sh.add("Divergent", "Since the limit of #" & cSeriesTxt.poly.str & "# as #" & cSeriesTxt.var & "# approaches #" & "INFINITY" & "# does not equal #0#, the series is divergent", 2, "", "", False, False, False)
            End If
        Else
            sh.add("Not an Infinite Series", "Since this is not an infinite series, convergence can not be determined.", 2, "", "", False, False, False)
        End If
        Return sh
    End Function

    Public Function evaluateInfiniteSum() As StepHolder
        Dim sh As New StepHolder(Nothing)
        Return sh
    End Function

End Class
