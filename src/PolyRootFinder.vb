''' <summary>
''' Numeric roots of a polynomial equation in one variable.
''' </summary>
Public Class PolyRootFinder
    Private _equation As String

    Public Sub New(ByVal equation As String)
        _equation = equation
    End Sub

    ''' <summary>
    ''' All roots by the Durand-Kerner iteration, as an ArrayList of ComplexNumber. The equation is
    ''' first brought to the form polynomial = 0 and simplified; its coefficients are then read
    ''' term by term.
    ''' </summary>
    Public Function durandKerner() As ArrayList
        Dim roots As New ArrayList
        Dim eq As New EquationStr(_equation)
        Dim var As String = eq.varListNoConstants(0)
        Dim poly As String = New PolyOper("(" & eq.leftSide.str & ")-(" & eq.rightSide.str & ")", New ProblemInfo).simplify.last("(" & eq.leftSide.str & ")-(" & eq.rightSide.str & ")")

        ' coef(k) is the coefficient of var^k.
        Dim coef(0) As Double
        Dim degree As Integer = 0
        For Each term As ExprStr In New PolyStr(poly).getExprAll
            Dim k As Integer = 0
            If term.numerator.hasVariable(var) Then k = CInt(term.numerator.getPower(var, 1).str)
            If k > degree Then
                ReDim Preserve coef(k)
                degree = k
            End If
            Dim c As Double = term.numerator.value.ToDouble
            If term.isFraction Then c = c / term.denominator.value.ToDouble
            coef(k) += c
        Next
        If degree < 1 Or coef(degree) = 0 Then Return roots

        ' Start from the powers of 0.4+0.9i and improve every root at once:
        ' z(i) = z(i) - p(z(i)) / (a(n) * prod(z(i) - z(j))).
        Dim re(degree - 1), im(degree - 1) As Double
        Dim sRe As Double = 1, sIm As Double = 0
        For i As Integer = 0 To degree - 1
            re(i) = sRe : im(i) = sIm
            Dim t As Double = sRe * 0.4 - sIm * 0.9
            sIm = sRe * 0.9 + sIm * 0.4
            sRe = t
        Next
        For iteration As Integer = 1 To 1000
            Dim change As Double = 0
            For i As Integer = 0 To degree - 1
                ' p(z) by Horner's rule.
                Dim pRe As Double = coef(degree), pIm As Double = 0
                For k As Integer = degree - 1 To 0 Step -1
                    Dim t As Double = pRe * re(i) - pIm * im(i) + coef(k)
                    pIm = pRe * im(i) + pIm * re(i)
                    pRe = t
                Next
                Dim prodRe As Double = coef(degree), prodIm As Double = 0
                For j As Integer = 0 To degree - 1
                    If j <> i Then
                        Dim t As Double = prodRe * (re(i) - re(j)) - prodIm * (im(i) - im(j))
                        prodIm = prodRe * (im(i) - im(j)) + prodIm * (re(i) - re(j))
                        prodRe = t
                    End If
                Next
                Dim den As Double = prodRe * prodRe + prodIm * prodIm
                Dim qRe As Double = (pRe * prodRe + pIm * prodIm) / den
                Dim qIm As Double = (pIm * prodRe - pRe * prodIm) / den
                re(i) -= qRe
                im(i) -= qIm
                change = Math.Max(change, Math.Abs(qRe) + Math.Abs(qIm))
            Next
            If change < 0.000000000001 Then Exit For
        Next
        For i As Integer = 0 To degree - 1
            roots.Add(New ComplexNumber(re(i), im(i)))
        Next
        Return roots
    End Function
End Class
