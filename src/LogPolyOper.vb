''' <summary>
''' Operations on a polynomial whose terms hold logarithms.
''' </summary>
''' <remarks>
''' A log term is "front@log[ChrW(2) base ChrW(3)](inside)&amp;", base e for ln and no base for
''' base 10 (LogTermStr). Each step shows the whole polynomial, the terms not worked on as they
''' were.
''' </remarks>
Public Class LogPolyOper
    Private _problemText As String
    Private probInfo As ProblemInfo
    ' The terms of the polynomial, each with its sign.
    Private terms As New ArrayList

    Public Sub New(ByVal problemText As String, ByVal pInfo As ProblemInfo)
        _problemText = problemText
        probInfo = pInfo
        For Each t As ComplexExprStr In New ComplexPolyStr(problemText).getExprAll
            terms.Add(MatrixOper.signed(t.str))
        Next
    End Sub

    ''' <summary>
    ''' Joins the terms with no separator. This works because every term stored in terms carries its
    ''' own leading sign.
    ''' </summary>
    Private Function current() As String
        Return String.Join("", CType(terms.ToArray(GetType(String)), String()))
    End Function

    ''' <summary>
    ''' The single log factor of the term, or Nothing; front gets the coefficient before it.
    ''' </summary>
    Private Shared Function logFactor(ByVal term As String, ByRef front As String) As FactorStr
        ' Scans the factors of the term and keeps the only log factor. Zero log factors, or two or
        ' more, give Nothing, so a term such as a product of two logs is left alone by every
        ' operation.
        Dim cf As New ComplexFactorStr(term)
        Dim found As FactorStr = Nothing
        For i As Integer = 0 To cf.factorCount - 1
            If cf.getFactor(i).isLogFactor Then
                If Not found Is Nothing Then Return Nothing
                found = cf.getFactor(i)
            End If
        Next
        If found Is Nothing Then Return Nothing
        ' The rest of the term (a number or a bracket) is the coefficient of the log.
        Dim pos As Integer = term.IndexOf(found.beforeParen)
        If pos < 0 Then Return Nothing
        Dim rest As String = term.Remove(pos, logOf(found, found.insideParen.str).Length)
        ' A coefficient holding a division or another "@" group is not handled, so such a term
        ' counts as having no log factor.
        If rest.IndexOf("/") >= 0 Or rest.IndexOf("@") >= 0 Then Return Nothing
        front = rest
        Return found
    End Function

    ''' <summary>
    ''' The base of the log f: "10" for none, "e" for ln.
    ''' </summary>
    Private Shared Function baseOf(ByVal f As FactorStr) As String
        ' The base is the text between ChrW(2) and ChrW(3). When either mark is missing, or the
        ' close mark does not follow the open mark, the log is taken as base 10.
        Dim b As String = f.beforeParen
        Dim i As Integer = b.IndexOf(ChrW(2))
        Dim j As Integer = b.IndexOf(ChrW(3))
        If i >= 0 And j > i Then Return b.Substring(i + 1, j - i - 1)
        Return "10"
    End Function

    ''' <summary>
    ''' Rebuilds the same log (same base and closing text) around a new argument.
    ''' </summary>
    Private Shared Function logOf(ByVal f As FactorStr, ByVal inside As String) As String
        Return f.beforeParen & "(" & inside & ")" & f.afterParen
    End Function

    ''' <summary>
    ''' Accepts a plain number or one fraction a/b, after removing brackets and one leading "+". For
    ''' example "(-3/4)" gives -0.75. "2/3/4", a letter or a zero denominator give False.
    ''' </summary>
    Private Shared Function numberValue(ByVal s As String, ByRef v As Double) As Boolean
        s = s.Replace("(", "").Replace(")", "")
        If s.StartsWith("+") Then s = s.Substring(1)
        Dim parts() As String = s.Split("/"c)
        If parts.Length > 2 OrElse Not IsNumeric(parts(0)) OrElse (parts.Length = 2 AndAlso Not IsNumeric(parts(1))) Then Return False
        v = CDbl(parts(0))
        If parts.Length = 2 Then
            If CDbl(parts(1)) = 0 Then Return False
            v /= CDbl(parts(1))
        End If
        Return True
    End Function

    ''' <summary>
    ''' The coefficient front times k, written before a log.
    ''' </summary>
    Private Function times(ByVal front As String, ByVal k As String) As String
        ' An empty front, "+" or "-" stands for a coefficient of 1 or -1.
        Dim f As String = MatrixOper.shown(front)
        If f = "" Or f = "+" Then f = "1"
        If f = "-" Then f = "-1"
        Dim v As Double
        Dim kNum As Boolean = numberValue(k, v)
        ' When both parts are numbers, the product is worked out. For example a front of "-2" and
        ' a k of "3" are passed to MatrixOper.calc as the product of -2 and 3.
        If numberValue(f, v) And kNum Then Return MatrixOper.calc("+(" & MatrixOper.signed(f) & ")*(" & MatrixOper.signed(k) & ")", probInfo)
        If MatrixOper.shown(k) = "1" Then Return MatrixOper.signed(f)
        Dim kk As String = k
        ' A k that is not a number, or not already in brackets, is bracketed so it can follow a
        ' coefficient.
        If Not k.StartsWith("(") Then kk = "(" & MatrixOper.signed(k) & ")"
        If f = "1" Then Return IIf(kNum, MatrixOper.signed(k), "+" & kk)
        If f = "-1" Then Return IIf(kNum, MatrixOper.calc("-(" & MatrixOper.signed(k) & ")", probInfo), "-" & kk)
        Return MatrixOper.signed(f) & kk
    End Function

    ''' <summary>
    ''' Splits the argument of a log into its factors: base and power, and whether it divides.
    ''' False when the argument is not a product or quotient of factors (a sum, or a negative).
    ''' </summary>
    Private Shared Function splitFactors(ByVal inside As String, ByVal bases As ArrayList, ByVal powers As ArrayList, ByVal divides As ArrayList) As Boolean
        ' Splits a product or quotient into factors. For example "x^2^/y" gives bases x and y,
        ' powers "2" and "1", and divides False and True. Every factor after the "/" belongs to
        ' the denominator.
        Dim s As String = inside
        ' Only a leading "+" is dropped. A leading "-" reaches the final Else and gives False.
        If s.StartsWith("+") Then s = s.Substring(1)
        Dim inDen As Boolean = False
        Dim i As Integer = 0
        Do While i < s.Length
            Dim ch As Char = s.Chars(i)
            Dim base As String = ""
            If ch = "*"c Then
                i += 1
                Continue Do
            ElseIf ch = "/"c Then
                ' A second "/" gives False, so only one quotient is split.
                If inDen Then Return False
                inDen = True
                i += 1
                Continue Do
            ElseIf Char.IsDigit(ch) Or ch = "."c Then
                Dim j As Integer = i
                ' A run of digits and points is one factor, for example "12.5".
                Do While j < s.Length AndAlso (Char.IsDigit(s.Chars(j)) Or s.Chars(j) = "."c)
                    j += 1
                Loop
                base = s.Substring(i, j - i)
                i = j
            ElseIf Char.IsLetter(ch) Then
                ' Each letter is its own factor, so "xy" splits into x and y.
                base = ch
                i += 1
            ElseIf ch = "("c Or ch = "~"c Then
                Dim close As Char = IIf(ch = "("c, ")"c, "~"c)
                Dim depth As Integer = 0
                Dim j As Integer = i
                ' For "(" the scan stops when the depth returns to 0. For "~" it stops just past
                ' the ")" that closes the radicand, which must be followed by the closing "~".
                Do
                    If s.Chars(j) = "("c Then depth += 1
                    If s.Chars(j) = ")"c Then depth -= 1
                    j += 1
                Loop Until j >= s.Length OrElse (depth = 0 And (ch = "("c Or s.Chars(j - 1) = ")"c))
                If ch = "~"c Then
                    ' "~;n;(radicand)~": the radicand to the power 1/n.
                    If j >= s.Length OrElse s.Chars(j) <> "~"c Then Return False
                    ' rootTxt runs through the closing "~". Splitting "~;n;(r)~" on ";" leaves
                    ' "(r)~" as the third part, and its last character is dropped.
                    Dim rootTxt As String = s.Substring(i, j - i + 1)
                    Dim parts() As String = rootTxt.Split(";"c)
                    If parts.Length < 3 Then Return False
                    Dim radicand As String = parts(2).Substring(0, parts(2).Length - 1)
                    bases.Add(radicand)
                    powers.Add("1/" & parts(1))
                    divides.Add(inDen)
                    ' A root factor skips past its closing "~" and takes no "^" power after it.
                    i = j + 1
                    Continue Do
                End If
                base = s.Substring(i, j - i)
                i = j
            Else
                Return False
            End If
            Dim power As String = "1"
            If i < s.Length AndAlso s.Chars(i) = "^"c Then
                ' The power runs up to the next "^", so "x^3^" gives "3".
                Dim j As Integer = s.IndexOf("^", i + 1)
                If j < 0 Then Return False
                power = s.Substring(i + 1, j - i - 1)
                i = j + 1
            End If
            bases.Add(base)
            powers.Add(power)
            divides.Add(inDen)
        Loop
        ' An empty argument gives False.
        Return bases.Count > 0
    End Function

    ''' <summary>
    ''' Expands every log: the product and quotient rules, then the power rule, then the logs of
    ''' powers of their base are worked out. A log of a number that is not positive is undefined:
    ''' the last step says so and problemComplete is set.
    ''' </summary>
    Public Function expand() As StepHolder
        Dim sh As New StepHolder(Nothing)
        ' The terms after each rule.
        Dim split As New ArrayList
        Dim powered As New ArrayList
        Dim usedProduct, usedQuotient, usedPower As Boolean
        For Each term As String In terms
            Dim front As String = ""
            Dim f As FactorStr = logFactor(term, front)
            If f Is Nothing Then
                split.Add(term)
                powered.Add(term)
                Continue For
            End If
            Dim inside As String = f.insideParen.str
            Dim v As Double
            ' A numeric argument of zero or less stops the whole expansion with an "Undefined"
            ' step.
            If numberValue(inside, v) AndAlso v <= 0 Then
                sh.add("Undefined", "The logarithm of #" & MatrixOper.shown(inside) & "# is undefined, because the argument of a logarithm must be positive.", 1)
                sh.problemComplete = True
                Return sh
            End If
            Dim bases As New ArrayList, powers As New ArrayList, divides As New ArrayList
            ' An argument that cannot be split keeps its term unchanged in both lists.
            If Not splitFactors(inside, bases, powers, divides) Then
                split.Add(term)
                powered.Add(term)
                Continue For
            End If
            Dim s1 As String = ""
            Dim s2 As String = ""
            For i As Integer = 0 To bases.Count - 1
                Dim b As String = bases(i)
                Dim p As String = powers(i)
                ' Denominator factors are subtracted.
                Dim sign As String = IIf(divides(i), "-", "+")
                If divides(i) Then usedQuotient = True
                Dim arg As String = b
                If p <> "1" Then
                    arg = b & "^" & p & "^"
                    usedPower = True
                End If
                ' The base loses its outer brackets because logOf adds its own.
                If b.StartsWith("(") Then b = b.Substring(1, b.Length - 2)
                s1 &= sign & logOf(f, arg)
                Dim k As String = p
                ' A denominator factor's coefficient is the negated power. For example a power of
                ' "2" becomes "-2".
                If divides(i) Then k = MatrixOper.shown(MatrixOper.calc("-(" & MatrixOper.signed(p) & ")", probInfo))
                Dim coefTxt As String = times(front, k)
                ' A coefficient of ±1 is written as the sign alone, giving "+log" rather than
                ' "+1log".
                If coefTxt = "+1" Then coefTxt = "+"
                If coefTxt = "-1" Then coefTxt = "-"
                ' A fractional coefficient is bracketed. For example "+1/2" becomes "+(1/2)".
                If coefTxt.IndexOf("/") > 0 And Not coefTxt.EndsWith(")") Then coefTxt = coefTxt.Substring(0, 1) & "(" & coefTxt.Substring(1) & ")"
                s2 &= coefTxt & logOf(f, MatrixOper.signed(b))
            Next
            Dim denCount As Integer = 0
            For Each d As Boolean In divides
                If d Then denCount += 1
            Next
            ' The product rule counts as used when there are two or more numerator factors or two
            ' or more denominator factors. One numerator factor over one denominator factor uses
            ' only the quotient rule.
            If bases.Count - denCount > 1 Or denCount > 1 Then usedProduct = True
            Dim fr As String = MatrixOper.shown(front)
            ' A coefficient other than 1 multiplies the whole bracketed sum. For example a front
            ' of "3" gives "+3(...)".
            If fr <> "" And fr <> "+" Then
                If fr = "-" Then
                    s1 = "-(" & s1 & ")"
                Else
                    s1 = MatrixOper.signed(fr) & "(" & s1 & ")"
                End If
            End If
            split.Add(s1)
            powered.Add(s2)
        Next
        ' The product/quotient step is shown only when one of those rules applied.
        If usedProduct Or usedQuotient Then
            terms = split
            Dim rule As String
            If usedProduct And usedQuotient Then
                rule = "the product rule, #log(ab)=log(a)+log(b)#, and the quotient rule, #log(a/b)=log(a)-log(b)#,"
            ElseIf usedQuotient Then
                rule = "the quotient rule, #log(a/b)=log(a)-log(b)#,"
            Else
                rule = "the product rule, #log(ab)=log(a)+log(b)#,"
            End If
            sh.add(current, "Use " & rule & " to write the logarithm as a sum or difference of logarithms.", 1)
        End If
        ' Both branches rebuild terms from powered, re-split through ComplexPolyStr so each log
        ' becomes its own term for evaluateLogs. The power-rule step is shown only when a power
        ' was moved.
        If usedPower Or Not (usedProduct Or usedQuotient) Then
            terms = New ArrayList
            For Each t As String In powered
                For Each e As ComplexExprStr In New ComplexPolyStr(t).getExprAll
                    terms.Add(MatrixOper.signed(e.str))
                Next
            Next
            If usedPower Then sh.add(current, "Use the power rule of logarithms, #log(a^n^)=nlog(a)#, to move each exponent in front of its logarithm.", 1)
        Else
            terms = New ArrayList
            For Each t As String In powered
                For Each e As ComplexExprStr In New ComplexPolyStr(t).getExprAll
                    terms.Add(MatrixOper.signed(e.str))
                Next
            Next
        End If
        ' Runs even when no rule applied, so logs such as the log of 100 are still worked out.
        evaluateLogs(sh)
        Return sh
    End Function

    ''' <summary>
    ''' Replaces each log of a power of its base by the exponent: log_b(b^n)=n.
    ''' </summary>
    Private Sub evaluateLogs(ByVal sh As StepHolder)
        Dim expl As String = ""
        Dim changed As Boolean
        For i As Integer = 0 To terms.Count - 1
            Dim front As String = ""
            Dim f As FactorStr = logFactor(terms(i), front)
            If f Is Nothing Then Continue For
            Dim base As String = baseOf(f)
            Dim inside As String = MatrixOper.shown(f.insideParen.str)
            Dim value As String = ""
            Dim bv, iv As Double
            ' An argument equal to the base, bracketed or not, gives 1. Base 10 is compared as
            ' "10" because baseOf returns "10" for a log written with no base.
            If inside = base Or inside = "(" & base & ")" Then
                value = "1"
                expl &= " #" & base & "^1^=" & base & "#, so the logarithm of #" & base & "# with base #" & base & "# is #1#."
            ElseIf numberValue(base, bv) AndAlso numberValue(inside, iv) AndAlso bv > 0 AndAlso bv <> 1 AndAlso iv > 0 Then
                ' Change of base in doubles. For base 2 and argument 8, ln 8 / ln 2 = 3. For base
                ' 10 and argument 0.01, the result is -2.
                Dim power As Double = Math.Log(iv) / Math.Log(bv)
                ' Only results within 1e-9 of a whole number are replaced. Base 2 with argument 10
                ' is left as a log.
                If Math.Abs(power - Math.Round(power)) < 0.000000001 Then
                    value = CStr(CLng(Math.Round(power)))
                    expl &= " Since #" & base & "^" & value & "^=" & inside & "#, the logarithm of #" & inside & "# with base #" & base & "# is #" & value & "#."
                End If
            End If
            If value <> "" Then
                ' The coefficient is multiplied by the value, for example "+3" times "2" gives
                ' "+6".
                terms(i) = times(front, value)
                changed = True
            End If
        Next
        If changed Then
            Dim txt As String = current()
            ' A sum of numbers only is worked out.
            If New ExprStr(txt).hasVariable = False And txt.IndexOf("@") < 0 Then txt = MatrixOper.calc(txt, probInfo)
            sh.add(txt, ("Work out the logarithms of powers of their base." & expl).Trim, 1)
        End If
    End Sub

    ''' <summary>
    ''' Writes each log with the change of base formula as natural logs, log_b(u)=ln(u)/ln(b).
    ''' </summary>
    Public Function convertToLn() As StepHolder
        Dim sh As New StepHolder(Nothing)
        Dim changed As Boolean
        For i As Integer = 0 To terms.Count - 1
            Dim front As String = ""
            Dim f As FactorStr = logFactor(terms(i), front)
            If f Is Nothing Then Continue For
            Dim base As String = baseOf(f)
            ' Natural logs are already in base e and are left as they are.
            If base = "e" Then Continue For
            Dim ln As String = "@log" & ChrW(2) & "e" & ChrW(3)
            Dim fr As String = MatrixOper.shown(front)
            ' An empty front or "-" becomes "1" or "-1", so a written coefficient always comes
            ' before the "*".
            If fr = "" Or fr = "-" Then fr &= "1"
            ' The term becomes the coefficient times ln(argument), divided by ln(base). For
            ' example a front of "3", base 2 and argument x give 3·ln(x)/ln(2).
            terms(i) = MatrixOper.signed(fr) & "*" & ln & "(" & f.insideParen.str & ")&/" & ln & "(+" & base & ")&"
            changed = True
        Next
        If changed Then sh.add(current, "Use the change of base formula, #log<S>b<s>(u)=ln(u)/ln(b)#, to write each logarithm with base #e#.", 1)
        Return sh
    End Function

    ''' <summary>
    ''' Approximates each log of a number as a decimal (change of base), then works out the sum.
    ''' </summary>
    Public Function logApprox() As StepHolder
        Dim sh As New StepHolder(Nothing)
        Dim changed As Boolean
        For i As Integer = 0 To terms.Count - 1
            Dim front As String = ""
            Dim f As FactorStr = logFactor(terms(i), front)
            If f Is Nothing Then Continue For
            Dim bv, iv As Double
            Dim base As String = baseOf(f)
            ' Base e uses Math.E. Any other base must be numeric, otherwise the term is skipped.
            If base = "e" Then bv = Math.E Else If Not numberValue(base, bv) Then Continue For
            If Not numberValue(f.insideParen.str, iv) Then Continue For
            ' A non-positive argument, or a base that is not positive or equals 1, stops the
            ' approximation with an "Undefined" step.
            If iv <= 0 Or bv <= 0 Or bv = 1 Then
                sh.add("Undefined", "The logarithm of #" & MatrixOper.shown(f.insideParen.str) & "# is undefined, because the argument of a logarithm must be positive.", 1)
                sh.problemComplete = True
                Return sh
            End If
            ' Rounded to four places. For example base 2 with argument 10 gives 3.3219, which is
            ' then multiplied by the coefficient.
            terms(i) = times(front, CStr(Math.Round(Math.Log(iv) / Math.Log(bv), 4)))
            changed = True
        Next
        If changed Then
            sh.add(current, "Use a calculator to approximate each logarithm: #log<S>b<s>(u)=log(u)/log(b)#, rounded to four decimal places.", 1)
            ' The total is worked out only when no log remains, which happens when every log had
            ' numeric base and argument.
            If current.IndexOf("@") < 0 Then
                Dim total As String = MatrixOper.calc(current, probInfo)
                sh.add(total, "Combine the numbers.", 1)
            End If
        End If
        Return sh
    End Function
End Class
