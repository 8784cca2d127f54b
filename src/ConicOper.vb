''' <summary>
''' Puts the equation of a conic section into standard form.
''' </summary>
''' <remarks>
''' The equation is read as Ax^2+Bxy+Cy^2+Dx+Ey+F=0: the coefficients come from the value of
''' left side minus right side at a few points, each worked out by PolyOper. The squared terms
''' name the conic; completing the square gives its standard form, from which its features
''' (center, vertices, foci, radius, asymptotes, directrix) are read.
''' </remarks>
Public Class ConicOper
    ''' <summary>
    ''' The equation as given. setupConic parses it and sends it to the graph, and addNew compares
    ''' each candidate step with it.
    ''' </summary>
    Private _problemText As String
    ''' <summary>
    ''' Passed to every MatrixOper.calc call made through calc.
    ''' </summary>
    Private probInfo As ProblemInfo

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problemText = problemText
        probInfo = pInfo
    End Sub

#Region " Exact numbers "
    ''' <summary>
    ''' An exact fraction n/d, d &gt; 0.
    ''' </summary>
    Private Class Q
        Public n As Long
        Public d As Long = 1

        ''' <summary>
        ''' Normalizes the fraction so its denominator is positive and it is in lowest terms;
        ''' sameAs, ToString, sqrtExact and coef all rely on this. For example, New Q(6, -4) flips
        ''' to -6/4, the gcd is 2, and the result is -3/2. A zero numerator over a positive
        ''' denominator reduces to 0/1.
        ''' </summary>
        Public Sub New(ByVal num As Long, ByVal den As Long)
            If den < 0 Then
                num = -num
                den = -den
            End If
            Dim g As Long = gcd(Math.Abs(num), den)
            ' gcd is 0 only when both parts are 0. Setting it to 1 keeps the divisions below from
            ' dividing by zero.
            If g = 0 Then g = 1
            n = num \ g
            d = den \ g
        End Sub

        ''' <summary>
        ''' Euclid's algorithm on non-negative inputs; gcd(0, b) returns b after one pass.
        ''' </summary>
        Private Shared Function gcd(ByVal a As Long, ByVal b As Long) As Long
            Do While b <> 0
                Dim t As Long = a Mod b
                a = b
                b = t
            Loop
            Return a
        End Function

        ''' <summary>
        ''' Reads "+3/2", "-4" or "0.25"; Nothing when the text is not a number.
        ''' </summary>
        Public Shared Function parse(ByVal s As String) As Q
            ' Brackets and a leading plus are dropped, so text such as "(+3/2)" coming back from
            ' calc reads as 3/2.
            s = s.Replace("(", "").Replace(")", "").Trim
            If s.StartsWith("+") Then s = s.Substring(1)
            Dim parts() As String = s.Split("/"c)
            ' Text such as "1/2/3" is not a single fraction.
            If parts.Length > 2 Then Return Nothing
            Dim num As Q = dec(parts(0))
            If num Is Nothing Then Return Nothing
            If parts.Length = 1 Then Return num
            Dim den As Q = dec(parts(1))
            ' A zero denominator gives Nothing rather than a fraction whose d is 0.
            If den Is Nothing OrElse den.n = 0 Then Return Nothing
            Return num.div(den)
        End Function

        ''' <summary>
        ''' Turns a decimal string into an exact fraction. Exponent forms are refused because the
        ''' digit count below would not give their scale.
        ''' </summary>
        Private Shared Function dec(ByVal s As String) As Q
            If s = "" Or Not IsNumeric(s) Or s.IndexOf("E") >= 0 Or s.IndexOf("e") >= 0 Then Return Nothing
            Dim den As Long = 1
            Dim p As Integer = s.IndexOf(".")
            If p >= 0 Then
                ' The denominator is 10 to the power of the number of digits after the point, and
                ' removing the point leaves the scaled numerator. "0.25" gives 25/100, reduced to
                ' 1/4; "-1.5" gives -15/10, which is -3/2.
                den = CLng(10 ^ (s.Length - p - 1))
                s = s.Remove(p, 1)
            End If
            Return New Q(CLng(s), den)
        End Function

        ''' <summary>
        ''' Cross-multiplies without reducing first; the constructor reduces the result.
        ''' </summary>
        Public Function add(ByVal o As Q) As Q
            Return New Q(n * o.d + o.n * d, d * o.d)
        End Function

        Public Function subt(ByVal o As Q) As Q
            Return New Q(n * o.d - o.n * d, d * o.d)
        End Function

        Public Function mul(ByVal o As Q) As Q
            Return New Q(n * o.n, d * o.d)
        End Function

        ''' <summary>
        ''' A negative numerator in the divisor makes the new denominator negative, and the
        ''' constructor moves that sign back to the numerator.
        ''' </summary>
        Public Function div(ByVal o As Q) As Q
            Return New Q(n * o.d, d * o.n)
        End Function

        Public Function neg() As Q
            Return New Q(-n, d)
        End Function

        Public ReadOnly Property isZero() As Boolean
            Get
                Return n = 0
            End Get
        End Property

        Public ReadOnly Property sign() As Integer
            Get
                Return Math.Sign(n)
            End Get
        End Property

        ''' <summary>
        ''' Comparing the two parts is enough only because every Q built by the constructor is
        ''' reduced, with d &gt; 0.
        ''' </summary>
        Public Function sameAs(ByVal o As Q) As Boolean
            Return n = o.n And d = o.d
        End Function

        ''' <summary>
        ''' The number as shown: "3", "-3/2".
        ''' </summary>
        Public Overrides Function ToString() As String
            If d = 1 Then Return CStr(n)
            Return n & "/" & d
        End Function

        ''' <summary>
        ''' The number with its sign, in the solver's notation.
        ''' </summary>
        Public Function signed() As String
            ' Zero and positive values get "+", so zero reads "+0".
            If n < 0 Then Return ToString()
            Return "+" & ToString()
        End Function

        ''' <summary>
        ''' Exact square root, or Nothing when the number is not the square of a fraction.
        ''' </summary>
        Public Function sqrtExact() As Q
            If n < 0 Then Return Nothing
            ' Because n/d is reduced, it is the square of a fraction exactly when n and d are both
            ' perfect squares. The rounded roots are checked by squaring back, so 9/4 gives 3/2,
            ' while 2 and 8/9 give Nothing.
            Dim rn As Long = CLng(Math.Round(Math.Sqrt(n)))
            Dim rd As Long = CLng(Math.Round(Math.Sqrt(d)))
            If rn * rn = n And rd * rd = d Then Return New Q(rn, rd)
            Return Nothing
        End Function
    End Class

    ''' <summary>
    ''' Shorthand for the integer constants in the formulas of setupConic.
    ''' </summary>
    Private Shared Function whole(ByVal n As Long) As Q
        Return New Q(n, 1)
    End Function
#End Region

#Region " Text of the steps "
    ''' <summary>
    ''' Every symbolic simplification in this class goes through MatrixOper.calc with the problem's
    ''' ProblemInfo.
    ''' </summary>
    Private Function calc(ByVal expr As String) As String
        Return MatrixOper.calc(expr, probInfo)
    End Function

    ''' <summary>
    ''' The square root of a positive number, as shown: exact when it can be, else the simplified
    ''' radical.
    ''' </summary>
    Private Function root(ByVal v As Q) As String
        Dim r As Q = v.sqrtExact
        If Not r Is Nothing Then Return r.ToString
        ' When no exact root exists, the solver's root notation with index 2 is built around the
        ' signed value, e.g. "+~;2;(+8)~", and calc simplifies it.
        Return MatrixOper.shown(calc("+~;2;(" & v.signed & ")~"))
    End Function

    ''' <summary>
    ''' c plus (or minus) the shown amount, simplified: "2+~;2;(+5)~" stays as a sum.
    ''' </summary>
    Private Function plus(ByVal c As Q, ByVal sign As String, ByVal amount As String) As String
        ' Used for vertex and focus coordinates, where the amount may be a radical. For example,
        ' c=2, sign "-" and amount "3" build "+(+2)-(+3)".
        Return MatrixOper.shown(calc("+(" & c.signed & ")" & sign & "(+" & amount & ")"))
    End Function

    ''' <summary>
    ''' "(var-h)" or just var when h is 0.
    ''' </summary>
    Private Shared Function shifted(ByVal var As String, ByVal h As Q) As String
        ' h=3 gives "(x-3)" and h=-3 gives "(x+3)", matching the (x-h) of the standard forms.
        If h.isZero Then Return var
        If h.sign > 0 Then Return "(" & var & "-" & h.ToString & ")"
        Return "(" & var & "+" & h.neg.ToString & ")"
    End Function

    ''' <summary>
    ''' A coefficient written before a letter or a bracket: "", "-", "3", "-1/2".
    ''' </summary>
    Private Shared Function coef(ByVal c As Q) As String
        ' A coefficient of 1 is left out and -1 becomes a bare minus. Fractions are bracketed so
        ' "(3/4)x" is not read as 3/(4x), and -1/2 gives "-(1/2)". Zero is not special-cased and
        ' gives "0".
        If c.n = 1 And c.d = 1 Then Return ""
        If c.n = -1 And c.d = 1 Then Return "-"
        If c.d <> 1 And c.sign < 0 Then Return "-(" & c.neg.ToString & ")"
        If c.d <> 1 Then Return "(" & c.ToString & ")"
        Return c.ToString
    End Function

    ''' <summary>
    ''' Adds the step unless it only repeats the equation as it was given.
    ''' </summary>
    Private Sub addNew(ByVal sh As StepHolder, ByVal txt As String, ByVal expl As String, ByVal level As Integer)
        ' Plus signs are dropped on both sides before comparing, so a step that differs from the
        ' input only in plus signs counts as a repeat.
        If txt.Replace("+", "") = _problemText.Replace("+", "") Then Return
        sh.add(txt, expl, level)
    End Sub

    ''' <summary>
    ''' " + c*txt" written after other terms: "+3x", "-x".
    ''' </summary>
    Private Shared Function nextTerm(ByVal c As Q, ByVal txt As String) As String
        ' A zero coefficient drops the whole term, so steps never show "+0x".
        If c.isZero Then Return ""
        ' An empty txt means a constant: 5 gives "+5" and -5 gives "-5".
        If txt = "" Then
            If c.sign > 0 Then Return "+" & c.ToString
            Return c.ToString
        End If
        ' With a letter, 3 gives "+3x", 1 gives "+x", -1 gives "-x", -3 gives "-3x" and -1/2 gives
        ' "-(1/2)x".
        Dim s As String = coef(c)
        If c.sign > 0 Then Return "+" & s & txt
        If s = "-" Then Return "-" & txt
        Return s & txt
    End Function

    ''' <summary>
    ''' The point (a,b) as shown.
    ''' </summary>
    Private Shared Function pt(ByVal a As String, ByVal b As String) As String
        Return "(" & a & "," & b & ")"
    End Function
#End Region

    ''' <summary>
    ''' Left side minus right side at x, y, worked out; Nothing when it is not a number.
    ''' </summary>
    Private Function valueAt(ByVal f As String, ByVal x As Integer, ByVal y As Integer) As Q
        ' Each x and y is replaced by a bracketed signed integer, so x=2, y=-1 turns "x^2" into
        ' "(+2)^2" and "y" into "(-1)". The calc result must parse as a plain fraction, so a
        ' leftover variable or an unresolved radical yields Nothing.
        Dim s As String = f.Replace("x", "(" & IIf(x < 0, "-", "+") & Math.Abs(x) & ")").Replace("y", "(" & IIf(y < 0, "-", "+") & Math.Abs(y) & ")")
        Return Q.parse(calc(s))
    End Function

    ''' <summary>
    ''' Names the conic, writes it in standard form and gives its features; with vertexOnly (a
    ''' parabola of a function) only its vertex.
    ''' </summary>
    Public Function setupConic(ByVal vertexOnly As Boolean) As StepHolder
        Dim sh As New StepHolder(Nothing)
        Dim eq As New EquationStr(_problemText)
        sh.graphInput = _problemText
        ' Moving everything to one side gives f, which is zero exactly on the graph. Its values at
        ' sample points yield the coefficients.
        Dim f As String = "+(" & eq.leftSide.str & ")-(" & eq.rightSide.str & ")"
        For Each v As String In eq.varList
            If v <> "x" And v <> "y" Then
                sh.add("Not a Conic Section", "The equation of a conic section in the plane has only the variables #x# and #y#.", 1)
                Return sh
            End If
        Next
        ' Ax^2+Bxy+Cy^2+Dx+Ey+F from the values at a few points.
        Dim F0 As Q = valueAt(f, 0, 0)
        ' Seven samples are taken: six fix the six coefficients, and the sample at (2,1) checks
        ' them.
        Dim fx1 As Q = valueAt(f, 1, 0)
        Dim fxm As Q = valueAt(f, -1, 0)
        Dim fy1 As Q = valueAt(f, 0, 1)
        Dim fym As Q = valueAt(f, 0, -1)
        Dim f11 As Q = valueAt(f, 1, 1)
        Dim f21 As Q = valueAt(f, 2, 1)
        ' A sample that is not a plain number means the expression is not a polynomial in x and y.
        If F0 Is Nothing Or fx1 Is Nothing Or fxm Is Nothing Or fy1 Is Nothing Or fym Is Nothing Or f11 Is Nothing Or f21 Is Nothing Then
            sh.add("Not a Conic Section", "The equation is not a polynomial equation of degree two in #x# and #y#, so it is not a conic section.", 1)
            Return sh
        End If
        ' Since f(1,0)=A+D+F and f(-1,0)=A-D+F, half their sum minus F is A and half their
        ' difference is D. The y samples give C and E the same way, and f(1,1)=A+B+C+D+E+F leaves
        ' B. For x^2+4y^2-2x-3=0: F=-3, f(1,0)=-4 and f(-1,0)=0 give A=1 and D=-2; f(0,±1)=1 gives
        ' C=4 and E=0; f(1,1)=0 gives B=0.
        Dim half As New Q(1, 2)
        Dim A As Q = fx1.add(fxm).mul(half).subt(F0)
        Dim D As Q = fx1.subt(fxm).mul(half)
        Dim C As Q = fy1.add(fym).mul(half).subt(F0)
        Dim E As Q = fy1.subt(fym).mul(half)
        Dim B As Q = f11.subt(A).subt(C).subt(D).subt(E).subt(F0)
        ' A polynomial of degree two takes the value 4A+2B+C+2D+E+F at (2,1).
        Dim check As Q = whole(4).mul(A).add(whole(2).mul(B)).add(C).add(whole(2).mul(D)).add(E).add(F0)
        ' A mismatch at (2,1) exposes terms the six samples cannot separate. For x^3 the fit gives
        ' D=1 and predicts 2, but f(2,1)=8. When A, B and C are all zero, the equation is linear.
        If Not check.sameAs(f21) Or (A.isZero And B.isZero And C.isZero) Then
            sh.add("Not a Conic Section", "The equation is not of degree two in #x# and #y#, so it is not a conic section.", 1)
            Return sh
        End If
        ' With an xy term, only the type is found, from the sign of B^2-4AC, and no standard form
        ' is written. For example, x^2+xy+y^2=1 gives 1-4=-3, an ellipse.
        If Not B.isZero Then
            Dim disc As Q = B.mul(B).subt(whole(4).mul(A).mul(C))
            Dim kind As String
            If disc.sign < 0 Then
                kind = "Ellipse"
            ElseIf disc.isZero Then
                kind = "Parabola"
            Else
                kind = "Hyperbola"
            End If
            sh.add(kind, "The equation has an #xy# term, so the conic is rotated. Its discriminant #B^2^-4AC=" & disc.ToString & "# is " & IIf(disc.sign < 0, "negative, so it is an ellipse.", IIf(disc.isZero, "zero, so it is a parabola.", "positive, so it is a hyperbola.")), 1)
            Return sh
        End If

        ' Here B is 0 and at least one of A and C is nonzero. A zero A means only y is squared, so
        ' the parabola is solved for x; a zero C means the reverse.
        If A.isZero Or C.isZero Then
            If A.isZero Then
                parabola(sh, "y", "x", C, E, D, F0, vertexOnly)
            Else
                parabola(sh, "x", "y", A, D, E, F0, vertexOnly)
            End If
        Else
            central(sh, A, C, D, E, F0)
        End If
        Return sh
    End Function

    ''' <summary>
    ''' A parabola a*sq^2+b*sq+lin*other+c=0 (sq the squared variable), solved for the other
    ''' variable and written as other=k(sq-h)^2+v.
    ''' </summary>
    Private Sub parabola(ByVal sh As StepHolder, ByVal sq As String, ByVal other As String, ByVal a As Q, ByVal b As Q, ByVal lin As Q, ByVal c As Q, ByVal vertexOnly As Boolean)
        ' Without a linear term in the other variable, the equation cannot be solved for that
        ' variable.
        If lin.isZero Then
            sh.add("Not a Parabola", "Only #" & sq & "# appears in the equation, so its graph is one or two lines, not a parabola.", 1)
            Return
        End If
        sh.add("Parabola", "Only one variable, #" & sq & "#, is squared, so the graph is a parabola.", 1)
        ' other = k*sq^2 + m*sq + n
        Dim k As Q = a.div(lin).neg
        ' Dividing a*sq^2+b*sq+lin*other+c=0 through by -lin gives other=k*sq^2+m*sq+n. For
        ' x^2-4x-y+1=0 (a=1, b=-4, lin=-1, c=1) this gives k=1, m=-4 and n=1.
        Dim m As Q = b.div(lin).neg
        Dim n As Q = c.div(lin).neg
        addNew(sh, other & "=" & coef(k) & sq & "^2^" & nextTerm(m, sq) & nextTerm(n, ""), "Solve the equation for #" & other & "#.", 1)
        ' The vertex is at sq=h with h=-(m/k)/2, and there other=v=n-k*h^2. In the example p=-4,
        ' h=2 and v=1-4=-3, giving y=(x-2)^2-3.
        Dim p As Q = m.div(k)
        Dim h As Q = p.mul(New Q(-1, 2))
        Dim v As Q = n.subt(k.mul(h).mul(h))
        ' With no linear sq term the square is already complete, so only the final standard form
        ' is shown.
        If Not m.isZero Then
            Dim sqHalf As Q = h.mul(h)
            ' When k is 1, factoring it out changes nothing, so that step is skipped.
            If Not (k.n = 1 And k.d = 1) Then
                sh.add(other & "=" & coef(k) & "(" & sq & "^2^" & nextTerm(p, sq) & ")" & nextTerm(n, ""), "Factor #" & k.ToString & "# out of the #" & sq & "# terms.", 2)
            End If
            ' sqHalf is h^2, the square of half of p. In the example it adds 4 inside the brackets
            ' and, since k is 1, subtracts 4 outside: y=(x^2-4x+4)+1-4.
            sh.add(other & "=" & coef(k) & "(" & sq & "^2^" & nextTerm(p, sq) & "+" & sqHalf.ToString & ")" & nextTerm(n, "") & nextTerm(k.mul(sqHalf).neg, ""), _
                "Complete the square: add #" & sqHalf.ToString & "#, the square of half the coefficient of #" & sq & "#, inside the parentheses, and subtract it times #" & k.ToString & "# outside.", 2)
        End If
        sh.add(other & "=" & coef(k) & shifted(sq, h) & "^2^" & nextTerm(v, ""), "Write the perfect square trinomial as a square and combine the numbers. The parabola is now in standard form #" & other & "=a(" & sq & "-h)^2^+k#.", 1)

        Dim vertex As String
        ' For sq "y" the roles swap: h is the y-coordinate and v is the x-coordinate.
        If sq = "x" Then vertex = pt(h.ToString, v.ToString) Else vertex = pt(v.ToString, h.ToString)
        If vertexOnly Then
            sh.add("vertex " & vertex, "The vertex of #" & other & "=a(" & sq & "-h)^2^+k# is at #" & sq & "=h#, #" & other & "=k#.", 1)
            Return
        End If
        ' The focal distance 1/(4k) is signed, so adding it moves toward the opening side. In the
        ' example, 1/4 gives focus (2,-11/4) and directrix y=-13/4.
        Dim dist As Q = New Q(1, 1).div(whole(4).mul(k))
        Dim focus, directrix, opens As String
        If sq = "x" Then
            focus = pt(h.ToString, v.add(dist).ToString)
            directrix = "y=" & v.subt(dist).ToString
            opens = IIf(k.sign > 0, "up", "down")
        Else
            focus = pt(v.add(dist).ToString, h.ToString)
            directrix = "x=" & v.subt(dist).ToString
            opens = IIf(k.sign > 0, "right", "left")
        End If
        sh.add("vertex " & vertex & ", axis " & sq & "=" & h.ToString & ", opens " & opens & ", focus " & focus & ", directrix " & directrix, _
            "The vertex is #" & vertex & "# and the axis of symmetry is #" & sq & "=" & h.ToString & "#. Since #a=" & k.ToString & "# is " & IIf(k.sign > 0, "positive", "negative") & ", the parabola opens " & opens & ". The focus and the directrix are #1/(4a)=" & dist.ToString & "# from the vertex, on either side.", 1)
    End Sub

    ''' <summary>
    ''' A circle, ellipse or hyperbola Ax^2+Cy^2+Dx+Ey+F=0.
    ''' </summary>
    Private Sub central(ByVal sh As StepHolder, ByVal A As Q, ByVal C As Q, ByVal D As Q, ByVal E As Q, ByVal F As Q)
        Dim kind As String
        ' A.sameAs(C) works because both fractions are reduced. Otherwise, equal signs give an
        ' ellipse and opposite signs give a hyperbola.
        If A.sameAs(C) Then
            kind = "Circle"
            sh.add(kind, "The #x^2^# and #y^2^# terms have the same coefficient, so the graph is a circle.", 1)
        ElseIf A.sign = C.sign Then
            kind = "Ellipse"
            sh.add(kind, "The #x^2^# and #y^2^# terms have different coefficients of the same sign, so the graph is an ellipse.", 1)
        Else
            kind = "Hyperbola"
            sh.add(kind, "The #x^2^# and #y^2^# terms have coefficients of opposite signs, so the graph is a hyperbola.", 1)
        End If

        ' Completing each square gives h=-D/(2A) and k=-E/(2C), and the right side becomes
        ' R=-F+A*h^2+C*k^2. For x^2+4y^2-2x-3=0 this gives h=1, k=0 and R=3+1+0=4, so
        ' (x-1)^2+4y^2=4.
        Dim px As Q = D.div(A)
        Dim py As Q = E.div(C)
        Dim h As Q = px.mul(New Q(-1, 2))
        Dim k As Q = py.mul(New Q(-1, 2))
        Dim R As Q = F.neg.add(A.mul(h).mul(h)).add(C.mul(k).mul(k))
        ' The grouping and completing steps appear only when a linear term exists; a variable with
        ' no linear term keeps its plain square.
        If Not D.isZero Or Not E.isZero Then
            Dim xg As String = IIf(D.isZero, coef(A) & "x^2^", coef(A) & "(x^2^" & nextTerm(px, "x") & ")")
            Dim yg As String = IIf(E.isZero, coef(C) & "y^2^", coef(C) & "(y^2^" & nextTerm(py, "y") & ")")
            ' A leading minus already joins the y group to the x group; otherwise a plus is
            ' needed.
            If Not yg.StartsWith("-") Then yg = "+" & yg
            sh.add(xg & yg & "=" & F.neg.ToString, "Group the #x# terms and the #y# terms, move the number to the right side and factor out the coefficients of #x^2^# and #y^2^#.", 2)
            Dim xc As String = IIf(D.isZero, coef(A) & "x^2^", coef(A) & "(x^2^" & nextTerm(px, "x") & "+" & h.mul(h).ToString & ")")
            Dim yc As String = IIf(E.isZero, coef(C) & "y^2^", coef(C) & "(y^2^" & nextTerm(py, "y") & "+" & k.mul(k).ToString & ")")
            If Not yc.StartsWith("-") Then yc = "+" & yc
            ' The right side starts at -F and gains A*h^2 or C*k^2 for each completed square, so
            ' it matches R.
            Dim rightSide As String = F.neg.ToString
            If Not D.isZero Then rightSide &= nextTerm(A.mul(h).mul(h), "")
            If Not E.isZero Then rightSide &= nextTerm(C.mul(k).mul(k), "")
            sh.add(xc & yc & "=" & rightSide, "Complete the square: inside each parentheses add the square of half the coefficient of the variable, and add the same amounts, times the factors in front, to the right side.", 2)
        End If
        Dim ys As String = coef(C) & shifted("y", k) & "^2^"
        If Not ys.StartsWith("-") Then ys = "+" & ys
        If Not D.isZero Or Not E.isZero Then
            sh.add(coef(A) & shifted("x", h) & "^2^" & ys & "=" & R.ToString, "Write each perfect square trinomial as a square and add the numbers on the right side.", 1)
        ElseIf kind = "Circle" Or R.isZero Then
            addNew(sh, coef(A) & "x^2^" & ys & "=" & R.ToString, "Move the number to the right side.", 1)
        End If

        ' When the right side is zero, opposite-sign squares summing to 0 give two lines, while
        ' same-sign squares leave only the center.
        If R.isZero Then
            If kind = "Hyperbola" Then
                sh.add("Two Lines", "The right side is #0#, so the graph is a pair of crossing lines through #" & pt(h.ToString, k.ToString) & "# (a degenerate hyperbola).", 1)
            Else
                sh.add("point " & pt(h.ToString, k.ToString), "The right side is #0#, so the only point of the graph is #" & pt(h.ToString, k.ToString) & "# (a degenerate " & kind.ToLower & ").", 1)
            End If
            Return
        End If
        ' The numbers under the squares once the right side is 1.
        Dim p As Q = R.div(A)
        ' p and s are the denominators once the right side is 1. If both are negative,
        ' positive-weighted squares would have to equal a negative number. A hyperbola always has
        ' one of each sign, so this case can only arise for circles and ellipses.
        Dim s As Q = R.div(C)
        If p.sign < 0 And s.sign < 0 Then
            sh.add("No Graph", "A sum of squares with positive coefficients cannot equal a negative number, so no point is on the graph.", 1)
            Return
        End If
        Dim center As String = pt(h.ToString, k.ToString)
        If kind = "Circle" Then
            If Not (A.n = 1 And A.d = 1) Then
                addNew(sh, shifted("x", h) & "^2^+" & shifted("y", k) & "^2^=" & p.ToString, "Divide both sides by #" & A.ToString & "#.", 1)
            End If
            ' For a circle, p is r^2; since A equals C, p also equals s.
            Dim radius As String = root(p)
            sh.add("center " & center & ", radius " & radius, "The standard form of a circle is #(x-h)^2^+(y-k)^2^=r^2^#, with center #(h,k)# and radius #r#. Here #r^2^=" & p.ToString & "#, so #r=" & radius & "#.", 1)
            Return
        End If
        ' Negative or fractional denominators are bracketed so the division reads correctly.
        Dim xs As String = shifted("x", h) & "^2^/" & IIf(p.d = 1 And p.sign > 0, p.ToString, "(" & p.ToString & ")")
        Dim yss As String = shifted("y", k) & "^2^/" & IIf(s.d = 1 And s.sign > 0, s.ToString, "(" & s.ToString & ")")
        If kind = "Ellipse" Then
            addNew(sh, xs & "+" & yss & "=1", "Divide both sides by #" & R.ToString & "# so that the right side is #1#.", 1)
            ' Compares p and s by cross-multiplying, which is valid because both denominators are
            ' positive. In the example p=4 and s=1, so the major axis is horizontal, a=2 and
            ' c^2=4-1=3.
            Dim horizontal As Boolean = (p.n * s.d > s.n * p.d)
            Dim a2 As Q = IIf(horizontal, p, s)
            Dim b2 As Q = IIf(horizontal, s, p)
            Dim aTxt As String = root(a2)
            Dim cTxt As String = root(a2.subt(b2))
            Dim vert, foci As String
            If horizontal Then
                vert = pt(plus(h, "-", aTxt), k.ToString) & " and " & pt(plus(h, "+", aTxt), k.ToString)
                foci = pt(plus(h, "-", cTxt), k.ToString) & " and " & pt(plus(h, "+", cTxt), k.ToString)
            Else
                vert = pt(h.ToString, plus(k, "-", aTxt)) & " and " & pt(h.ToString, plus(k, "+", aTxt))
                foci = pt(h.ToString, plus(k, "-", cTxt)) & " and " & pt(h.ToString, plus(k, "+", cTxt))
            End If
            sh.add("center " & center & ", vertices " & vert & ", foci " & foci, _
                "The larger number, #" & a2.ToString & "#, is under the #" & IIf(horizontal, "x", "y") & "# term, so the major axis is " & IIf(horizontal, "horizontal", "vertical") & " and #a=" & aTxt & "#. The vertices are #a# from the center #" & center & "# along the major axis, and the foci are #c# from it, where #c^2^=a^2^-b^2^=" & a2.subt(b2).ToString & "#.", 1)
        Else
            ' The positive square goes first.
            Dim opensSideways As Boolean = (p.sign > 0)
            ' The positive denominator is a^2 and the negated other is b^2, so both are positive
            ' and c^2=a^2+b^2.
            Dim a2 As Q = IIf(opensSideways, p, s)
            Dim b2 As Q = IIf(opensSideways, s.neg, p.neg)
            If opensSideways Then
                addNew(sh, xs & "-" & shifted("y", k) & "^2^/" & IIf(b2.d = 1, b2.ToString, "(" & b2.ToString & ")") & "=1", "Divide both sides by #" & R.ToString & "# so that the right side is #1#.", 1)
            Else
                addNew(sh, yss & "-" & shifted("x", h) & "^2^/" & IIf(b2.d = 1, b2.ToString, "(" & b2.ToString & ")") & "=1", "Divide both sides by #" & R.ToString & "# so that the right side is #1#.", 1)
            End If
            Dim aTxt As String = root(a2)
            Dim cTxt As String = root(a2.add(b2))
            Dim vert, foci, slope As String
            ' The asymptotes go through the center with slopes b/a (sideways) or a/b.
            If opensSideways Then
                vert = pt(plus(h, "-", aTxt), k.ToString) & " and " & pt(plus(h, "+", aTxt), k.ToString)
                foci = pt(plus(h, "-", cTxt), k.ToString) & " and " & pt(plus(h, "+", cTxt), k.ToString)
                ' The slope is built as a quotient of two square roots in the solver's notation
                ' and simplified once by calc. Each asymptote is y=±m(x-h)+k.
                slope = "~;2;(" & b2.signed & ")~/~;2;(" & a2.signed & ")~"
            Else
                vert = pt(h.ToString, plus(k, "-", aTxt)) & " and " & pt(h.ToString, plus(k, "+", aTxt))
                foci = pt(h.ToString, plus(k, "-", cTxt)) & " and " & pt(h.ToString, plus(k, "+", cTxt))
                slope = "~;2;(" & a2.signed & ")~/~;2;(" & b2.signed & ")~"
            End If
            Dim m As String = calc("+" & slope)
            ' nextTerm(h.neg) turns x into x-h. For center (1,2) this multiplies m by (+x-1) and
            ' appends +2.
            Dim asym1 As String = "y=" & MatrixOper.shown(calc("+(" & m & ")*(+x" & nextTerm(h.neg, "") & ")" & k.signed))
            Dim asym2 As String = "y=" & MatrixOper.shown(calc("-(" & m & ")*(+x" & nextTerm(h.neg, "") & ")" & k.signed))
            sh.add("center " & center & ", vertices " & vert & ", foci " & foci & ", asymptotes " & asym1 & " and " & asym2, _
                "The positive term is the #" & IIf(opensSideways, "x", "y") & "# term, so the hyperbola opens " & IIf(opensSideways, "left and right", "up and down") & " and #a=" & aTxt & "#. The vertices are #a# from the center #" & center & "#, the foci are #c# from it, where #c^2^=a^2^+b^2^=" & a2.add(b2).ToString & "#, and the asymptotes pass through the center with slopes #" & MatrixOper.shown(m) & "# and its opposite.", 1)
        End If
    End Sub
End Class
