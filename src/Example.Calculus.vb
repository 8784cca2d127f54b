' Builds random practice problems for algebra, pre-calculus and calculus as strings in the
' program's own notation, such as "I[...]" for integrals, "L[...]" for limits, carets around
' exponents and "_" between the parts of multi-part problems. Most generators set shared generator
' state first: they call defaults and initVars, set fields such as _numberOfVars, _maxTerms,
' _minTerms and _fracProb, and register entries with createAllowed. Only then do they call
' createPolyNew or polynomial, so that order must be kept. Many results pass through
' PolyOper.simplify, and its last step is used when it is not empty. Several methods call
' themselves again until the result contains a variable, and the rest pick at random from fixed
' lists, with the complexity field widening the numeric ranges.
Partial Public Class Example

    '--- these variables are used in the poly eq as limiters

#Region "Algebra 2"
    ''' <summary>
    ''' Builds a proportion from two random terms. Half the time the right side is the same ratio
    ''' scaled by a random multiplier, giving a true equality; for example, 3 and 4 with mult 2 give
    ''' "3:4=6:8". Otherwise the right side comes from ratio().
    ''' </summary>
    Private Function ratioEq() As String
        Dim answer As String = ""
        Dim firstNum, secondNum As String
        firstNum = getRand(1, 5 * complexity ^ 2)
        secondNum = getRand(1, 5 * complexity ^ 2)
        answer = firstNum & ":" & secondNum & "="
        Dim mult As Integer
        If getRandBool() Then
            mult = getRand(1, 5)
            ' CSng turns the string terms back into numbers so they can be scaled before being
            ' concatenated as text.
            answer &= CSng(firstNum) * mult & ":" & CSng(secondNum) * mult
            Return answer
        Else
            Return answer & ratio()
        End If
    End Function

#End Region

#Region "Calculus"

    ''' <summary>
    ''' Produces an indefinite integral in x as "I[expr,x]". It retries by recursion until the
    ''' simplified polynomial still contains a variable, because an integrand made only of constants
    ''' is rejected.
    ''' </summary>
    Private Function integral() As String

        Dim answer As String = ""
        ' Each call, including every retry, adds "x" to the shared vars list before generating.
        vars.Add("x")
        _numberOfVars = 1
        _maxCoef = 3 * complexity

        Dim integ As String = polynomial(True)

        Dim s As StepHolder = New PolyOper(integ, New ProblemInfo, False, False, False, False, True, False, False, False, True, False, False, False, False).simplify()
        ' An empty last step means simplify made no change, so the original polynomial is kept;
        ' otherwise the simplified form is used with its leading plus removed.
        If s.last <> "" Then integ = (New ExprStr(s.last)).initStr.replaceFrontPlus()
        If (New ExprStr(integ)).hasVariable Then
            answer = "I[" & integ & ",x]"
            Return answer
        Else
            Return integral()
        End If
    End Function

    ''' <summary>
    ''' Builds "I[low,high,expr,x]" with integer bounds in ascending order and a polynomial
    ''' integrand. It retries when the integrand has no variable or when its denominator contains
    ''' one.
    ''' </summary>
    Private Function definiteIntegral() As String
        Dim answer As String

        Dim intBound1, intBound2 As String

        ' getPM supplies the sign, and removing "+" leaves only negative bounds with an explicit
        ' sign, so CInt can parse both cases.
        intBound1 = (getPM() & getRand(complexity)).Replace("+", "")
        intBound2 = (getPM() & getRand(complexity)).Replace("+", "")

        answer = "I["
        ' Compares the bounds as integers rather than strings so the smaller one comes first; for
        ' example, "-3" and "2" give "I[-3,2". Equal bounds fall to the Else branch, and the order
        ' makes no difference there.
        If CInt(intBound1) > CInt(intBound2) Then
            answer &= intBound2 & "," & intBound1
        Else
            answer &= intBound1 & "," & intBound2
        End If

        vars.Add("x")
        _numberOfVars = 1
        _maxCoef = 3 * complexity
        ' Keeps x out of the denominator for this generation. The check further down still rejects
        ' any result whose denominator has a variable.
        _varInDenom = False

        Dim func As String = polynomial(True)

        Dim s As StepHolder = New PolyOper(func, probInfo).simplify
        If s.last <> "" Then func = s.last

        If Not (New ExprStr(func)).hasVariable Or (New ExprStr(func)).denominator.hasVariable Then
            Return definiteIntegral()
        Else
            answer &= "," & func & ",x]"
            Return answer
        End If


    End Function

    ''' <summary>
    ''' Picks one entry from a fixed list of integrands, using an index drawn by getRand with the
    ''' list size minus one as its bound, and wraps it as an integral in x.
    ''' </summary>
    Private Function subIntegral() As String
        Dim func As New ArrayList
        ' The exponent in this first entry is randomised, so it differs from call to call.
        func.Add("x(x^2^-1)^" & getRand(99) & "^")
        func.Add("sin(4x)")
        func.Add("1/(2x+1)^2^")
        func.Add("(x+3)/(x2+6x)^2^")
        func.Add("sec(aT)tan(aT)")
        Dim r As String = getRand(func.Count - 1)

        Return "I[" & func(r) & ",x]"

    End Function

    ''' <summary>
    ''' Generates "f(x)=poly" for a local extrema problem. It recurses until the simplified
    ''' polynomial has degree at least 2 in x, because a constant or linear function has no turning
    ''' point.
    ''' </summary>
    Private Function localMinMax() As String
        Dim answer As New ArrayList

        ' defaults() resets the generator settings before they are overridden below. Forcing
        ' _fracProb to 0 keeps fractional terms out of this problem.
        defaults()
        _numberOfVars = 1
        _maxTerms = complexity * 2
        _minTerms = 2
        _fracProb = 0
        vars.Add("x")

        createAllowed(0, 1, 3)
        createAllowed(1, 10, 1)

        Dim eq As String = createPolyNew(False, False, 0)

        Dim s As StepHolder = New PolyOper(eq, probInfo).simplify
        If s.last <> "" Then eq = s.last

        Dim r As PolyStr = New PolyStr(eq)
        ' PolyStr is built on the simplified equation, so cancelled terms do not inflate the
        ' order.
        If r.order("x") < 2 Then
            Return localMinMax()
        End If

        eq = "f(x)=" & eq
        Return eq

    End Function

    ''' <summary>
    ''' Sets up the generator for exactly one term whose form is limited to the createAllowed
    ''' entries registered here, then returns the raw result without simplifying it.
    ''' </summary>
    Private Function productRule() As String
        Dim answer As New ArrayList
        _numberOfVars = 1
        initVars(False)
        _maxTerms = 1
        _minTerms = 1
        _fracProb = 0
        createAllowed(175, 1, 1)
        createAllowed(176, 1, 1)
        createAllowed(177, 1, 1)
        createAllowed(178, 1, 1)
        createAllowed(179, 1, 1)
        Dim poly As String = createPolyNew(False, False, 0)

        Return poly

    End Function

    ''' <summary>
    ''' Follows the same single-term setup as productRule, but registers a different set of
    ''' createAllowed entries.
    ''' </summary>
    Private Function quotientRule() As String
        Dim answer As New ArrayList
        _numberOfVars = 1
        initVars(False)
        _maxTerms = 1
        _minTerms = 1
        _fracProb = 0
        createAllowed(180, 1, 1)
        createAllowed(181, 1, 1)
        createAllowed(182, 1, 1)
        createAllowed(183, 1, 1)
        createAllowed(184, 1, 1)
        Dim poly As String = createPolyNew(False, False, 0)

        Return poly

    End Function

    ''' <summary>
    ''' Follows the same single-term setup, with only two createAllowed entries registered.
    ''' </summary>
    Private Function chainRule() As String
        Dim answer As New ArrayList
        _numberOfVars = 1
        initVars(False)
        _maxTerms = 1
        _minTerms = 1
        _fracProb = 0
        createAllowed(185, 1, 1)
        createAllowed(186, 1, 1)
        Dim poly As String = createPolyNew(False, False, 0)

        Return poly

    End Function

    ''' <summary>
    ''' Wraps a random polynomial in a trig function. The bound for r is complexity*2-1, so higher
    ''' complexity reaches further along the sin, cos, tan, cot, sec, csc chain.
    ''' </summary>
    Private Function trigDeriv() As String
        Dim answer As New ArrayList

        ' r is drawn before defaults() runs, so it depends only on complexity and not on any
        ' settings reset below.
        Dim r As Integer = getRand(complexity * 2 - 1)


        defaults()
        _numberOfVars = 1
        initVars(True)
        _maxTerms = complexity
        _minTerms = 1
        _maxPower = complexity
        _fracProb = 0
        createAllowed(0, 1, 1)
        createAllowed(1, 1, 1)

        Dim poly As String = createPolyNew(False, False, 0)
        Dim trig As String

        If r = 0 Then trig = "sin"
        If r = 1 Then trig = "cos"
        If r = 2 Then trig = "tan"
        If r = 3 Then trig = "cot"
        If r = 4 Then trig = "sec"
        If r = 5 Then trig = "csc"

        poly = trig & "(" & poly & ")"
        ' Recurses when the wrapped polynomial came out constant, because a function with no
        ' variable in it would make a trivial derivative.
        If Not (New ExprStr(poly)).hasVariable Then
            Return trigDeriv()
        Else
            Return poly
        End If
    End Function

    ''' <summary>
    ''' Wraps a random polynomial in log, ln or squared log. Math.Min caps the bound at 2, so the
    ''' third form can only appear when complexity is 2 or more.
    ''' </summary>
    Private Function logDeriv() As String
        Dim answer As New ArrayList

        Dim r As Integer = getRand(Math.Min(complexity, 2))


        defaults()
        _numberOfVars = 1
        initVars(False)
        _maxTerms = complexity
        _minTerms = 1
        _maxPower = complexity
        _fracProb = 0

        createAllowed(0, 1, 1)
        createAllowed(1, 1, 1)

        Dim poly As String = createPolyNew(False, False, 0)
        Dim log As String

        If r = 0 Then log = "log"
        If r = 1 Then log = "ln"
        If r = 2 Then log = "log^2^"

        poly = log & "(" & poly & ")"
        ' Retries when the argument has no variable, in the same way as trigDeriv.
        If Not (New ExprStr(poly)).hasVariable Then
            Return logDeriv()
        Else
            Return poly
        End If
    End Function

    ''' <summary>
    ''' Builds an exponential expression with the power capped at 1. It adds a third createAllowed
    ''' entry only at complexity 3, and retries until a variable is present.
    ''' </summary>
    Private Function expDeriv() As String
        Dim answer As New ArrayList
        defaults()
        _numberOfVars = 1
        initVars(False)
        _maxPower = 1
        _maxTerms = complexity
        _minTerms = 1
        _fracProb = 0
        createAllowed(187, 1, 1)
        createAllowed(188, 1, 1)
        If complexity = 3 Then
            createAllowed(189, 1, 1)
        End If

        Dim poly As String = createPolyNew(False, False, 0)
        If Not (New ExprStr(poly)).hasVariable Then
            Return expDeriv()
        Else
            Return poly
        End If
    End Function

    ''' <summary>
    ''' Builds an equation in two variables for implicit differentiation. Both sides come from
    ''' separate createPolyNew calls that use the same settings, and each side has exactly
    ''' complexity terms because the minimum and maximum term counts are equal.
    ''' </summary>
    Private Function [implicit]() As String
        Dim answer As New ArrayList
        defaults()
        _numberOfVars = 2
        _varInDenom = False
        _maxTerms = complexity
        _minTerms = complexity
        initVars(True)
        createAllowed(190, 1, 1)
        createAllowed(191, 2, 5)

        Dim poly As String = createPolyNew(False, False, 0)
        poly &= "=" & createPolyNew(False, False, 0)
        Return poly

    End Function

    ''' <summary>
    ''' Builds two statements of the form "trigx=ratio" from one right triangle with random legs,
    ''' joined by "_". The hypotenuse comes from simplifying the expression built from the legs.
    ''' </summary>
    Private Function findTrigs() As String
        Dim answer As String = ""
        Dim prevTrig As Integer = -1

        Dim leg1, leg2 As String
        leg1 = getRand(1, 5)
        leg2 = getRand(1, 5)

        Dim hyp As String
        hyp = (New PolyOper("~(" & leg1 & "^2^+" & leg2 & "^2^)~", probInfo)).simplify.last
        Dim ratio As String

        For i As Integer = 1 To 2
            Dim r As Integer
            ' Redraws r until it differs from the previous pass, so the two statements come from
            ' different pairs: sin/csc, cos/sec or cot/tan.
            Do
                r = getRand(0, 2)
            Loop Until r <> prevTrig
            ' x chooses the function or its reciprocal within the chosen pair. For example, r=0
            ' with x=1 gives csc and hyp/leg1.
            Dim x = getRand(0, 1)

            Dim trig As String
            If r = 0 Then
                If x = 0 Then
                    trig = "sin"
                    ratio = leg1 & "/" & hyp
                ElseIf x = 1 Then
                    trig = "csc"
                    ratio = hyp & "/" & leg1
                End If

            ElseIf r = 1 Then
                If x = 0 Then
                    trig = "cos"
                    ratio = leg2 & "/" & hyp
                ElseIf x = 1 Then
                    trig = "sec"
                    ratio = hyp & "/" & leg2
                End If

            ElseIf r = 2 Then
                If x = 0 Then
                    trig = "cot"
                    ratio = leg2 & "/" & leg1
                ElseIf x = 1 Then
                    trig = "tan"
                    ratio = leg1 & "/" & leg2
                End If

            End If

            ' Simplifies the ratio so that a fraction such as 2/4 is reduced before output,
            ' falling back to the raw ratio when simplify returns nothing.
            Dim s As StepHolder = (New PolyOper(ratio, probInfo)).simplify
            If s.last <> "" Then ratio = s.last

            answer &= trig & "x=" & ratio & "_"


            prevTrig = r
        Next

        ' Removes the trailing "_" that the last pass appended.
        Return answer.TrimEnd("_")
    End Function

    ''' <summary>
    ''' Returns one limit problem, chosen at random, from a fixed list written in
    ''' "L[var:point,expr]" form.
    ''' </summary>
    Private Function lhospital() As String
        Dim ex As New ArrayList
        ex.Add("L[x:2,(x-2)/(x^2^-4)]")
        ex.Add("L[x:1,(x^2^+3x-4)/(x-1)]")
        ex.Add("L[x:-1,(x^6^-1)/(x^4^-1)]")
        ex.Add("L[x:0,(e^x^-1)/sin(x)]")
        ex.Add("L[x:1,(ln(x))/(x-1)]")
        ex.Add("L[x:`,tan(x)/x]")
        ex.Add("L[x:0,tan(x)/(x+sin(x))]")
        ex.Add("L[x:0,ln(x)/~;2;(x)~]")
        ex.Add("L[x:0,(sin(x)-x)/x^3^]")
        ex.Add("L[x:0,(e^(4x)^-1)/cos(x)]")
        ex.Add("L[x:0,(tan(x)-sin(x))/x^3^]")

        Dim prob As Integer
        prob = getRand(ex.Count - 1)
        Return CStr(ex.Item(prob))
    End Function

#End Region

#Region "Pre-Calculus"

    ''' <summary>
    ''' Returns a random integer as a string, from complexity up to 5*complexity^2. At complexity 2,
    ''' for example, the range runs from 2 to 20.
    ''' </summary>
    Private Function basicNumber() As String
        Return getRand(1 * complexity, 5 * complexity ^ 2)
    End Function

    Private Function expanded() As String
        ' The string results are converted to numbers when multiplied, and the product is
        ' converted back to a string. At complexity 1, for example, 2, 3 and 4 give "24".
        Dim answer As String = basicNumber() * basicNumber() * basicNumber()
        Return answer
    End Function

    Private Function linearOneVar() As String
        defaults()
        initVars(False)
        Return linearEquationGeneral("=", 1)
    End Function

    ''' <summary>
    ''' Chooses "&lt;" or "&gt;" with equal odds and builds a one-variable linear inequality.
    ''' </summary>
    Private Function linearIneqOneVar() As String
        defaults()
        initVars(False)
        If getRandBool() Then Return linearEquationGeneral("<", 1) Else Return linearEquationGeneral(">", 1)
    End Function

    ''' <summary>
    ''' Sets up a one-step addition or subtraction equation: a single term of power 1 in one
    ''' variable, with coefficients up to 5*complexity.
    ''' </summary>
    Private Function eqAddSub() As String
        defaults()
        initVars(False)
        _maxPower = 1
        _numberOfVars = 1
        _maxTerms = 1
        _fracProb = 0
        createAllowed(168, 1, 1)
        createAllowed(169, 1, 1)
        _maxCoef = 5 * complexity
        Return createPolyNew(False, False, 0)
    End Function

    ''' <summary>
    ''' Sets up a one-step multiplication or division equation. Half the time the sides are swapped,
    ''' so the unknown appears on either side.
    ''' </summary>
    Private Function eqMultDiv() As String
        defaults()
        initVars(False)
        _fracProb = 0
        _maxPower = 1
        _numberOfVars = 1
        _maxTerms = 1
        createAllowed(170, 1, 1)
        createAllowed(171, 1, 1)
        _maxCoef = 5 * complexity
        Dim eq As String = createPolyNew(False, False, 0)

        If getRandBool() Then
            Dim pe As New EquationStr(eq)
            eq = pe.rightSide.str & "=" & pe.leftSide.str
        End If
        ' Replaces a bare minus sign with an explicit -1 so that the coefficient is written out,
        ' whether it sits before "=" or at the end of the string.
        eq = eq.Replace("-=", "-1=")
        If eq.EndsWith("-") Then eq &= "1"

        Return eq
    End Function

    ''' <summary>
    ''' Builds two or three functions for a composition problem and names the order to apply them
    ''' in, such as "fog". complexity is lowered by one while the functions are built, so they stay
    ''' simpler, and is restored before the method returns.
    ''' </summary>
    Private Function composite() As String
        Dim answer As String
        Dim oldComp As Integer = complexity

        If complexity > 1 Then complexity -= 1

        Dim f As String = createFunction()
        ' createFunction labels its output f(x), so it is renamed for the second and third
        ' functions.
        Dim g As String = createFunction.Replace("f(x)", "g(x)")
        Dim h As String = createFunction.Replace("f(x)", "h(x)")

        ' The decision uses oldComp because complexity has already been lowered. Only the original
        ' level 3 brings in h and one of the six orderings of the three names.
        If oldComp < 3 Then
            If getRandBool() Then
                answer = f & "_" & g & "_fog"
            Else
                answer = f & "_" & g & "_gof"
            End If
        Else
            Dim x As Integer = getRand(1, 6)
            If x = 1 Then : answer = "fogoh"
            ElseIf x = 2 Then : answer = "fohog"
            ElseIf x = 3 Then : answer = "hogof"
            ElseIf x = 4 Then : answer = "hofog"
            ElseIf x = 5 Then : answer = "gofoh"
            ElseIf x = 6 Then : answer = "gohof"
            End If

            answer = f & "_" & g & "_" & h & "_" & answer
        End If

        complexity = oldComp
        Return answer
    End Function

    ''' <summary>
    ''' Builds two functions and one arithmetic combination, using the same temporary complexity
    ''' reduction as composite. The upper bound 1+oldComp widens the draw as complexity rises, and
    ''' any value of 4 or more falls to "f/g".
    ''' </summary>
    Private Function funcArithmetic() As String
        Dim answer As String
        Dim oldComp As Integer = complexity

        If complexity > 1 Then complexity -= 1

        Dim f As String = createFunction
        Dim g As String = createFunction.Replace("f(x)", "g(x)")

        Dim x As Integer
        x = getRand(1, 1 + oldComp)
        If x = 1 Then : answer = "f+g"
        ElseIf x = 2 Then : answer = "f-g"
        ElseIf x = 3 Then : answer = "fg"
        Else : answer = "f/g"
        End If

        answer = f & "_" & g & "_" & answer
        complexity = oldComp
        Return answer
    End Function

    ''' <summary>
    ''' Produces a radian angle as a fraction of the backtick marker, such as "`/6" or "2`/3". At
    ''' complexity 3 it may instead produce a plain decimal from Rnd()*10 with no marker. A leading
    ''' minus is possible only above complexity 1.
    ''' </summary>
    Private Function radToDeg() As String
        Dim top, bottom As String
        If complexity = 1 Then
            top = ""
            bottom = getRand(2, 12)
        ElseIf complexity = 2 Then
            top = getRand(1, 3)
            bottom = getRand(2, 12)
        Else
            If getRandBool() Then
                top = getRand(1, 3)
                bottom = getRand(2, 12)
            Else
                top = CDbl(Rnd() * 10)
                bottom = ""
            End If
        End If

        Dim answer As String
        If bottom = "" Then
            answer = top
        Else
            ' A numerator of "1" is left out so that "1`/6" is written as "`/6". At complexity 1,
            ' top is empty, which gives the same form.
            If top = "1" Then
                answer = "`/" & bottom
            Else
                answer = top & "`/" & bottom
            End If
        End If

        ' And does not short-circuit, so getRandBool is called even at complexity 1 and uses up a
        ' random draw.
        If getRandBool() And complexity > 1 Then answer = "-" & answer

        Return answer
    End Function

    ''' <summary>
    ''' Returns a degree angle that is a multiple of 30, 15 or 10, depending on complexity, and lies
    ''' between 0 and max. A max of 0 means 360. At complexity 1, for example, total is 12, and a
    ''' draw of 4 gives "120^o^".
    ''' </summary>
    Private Function degToRad(ByVal noNeg As Boolean, ByVal max As Integer) As String
        If max = 0 Then max = 360
        Dim total As Integer, answer As String
        If complexity = 1 Then
            total = max / 30
            answer = getRand(0, total) * 30
        ElseIf complexity = 2 Then
            total = max / 15
            answer = getRand(0, total) * 15
        Else
            total = max / 10
            answer = getRand(0, total) * 10
        End If

        ' The angle can be negative only when noNeg is False, the random flag comes up and
        ' complexity is above 1.
        If Not noNeg And getRandBool() And complexity > 1 Then answer = "-" & answer
        Return answer & "^o^"

    End Function

    ''' <summary>
    ''' Joins two random fractions around oper. The second fraction is passed through
    ''' removeFrontOper first, so any leading operator on it does not follow oper.
    ''' </summary>
    Private Function fractionOper(ByVal oper As String) As String
        Dim answer As String
        answer &= getFraction()
        answer &= oper
        answer &= (New ExprStr(getFraction())).removeFrontOper
        Return answer
    End Function

    ''' <summary>
    ''' Sets up a single-term, non-negative fraction with coefficients up to 4*complexity, based on
    ''' one createAllowed entry.
    ''' </summary>
    Private Function getFraction() As String
        defaults()
        initVars(False)
        _maxTerms = 1
        _maxCoef = 4 * complexity
        _fracProb = 0
        _noNegatives = True
        createAllowed(16, 1, 1)
        Dim s As String = createPolyNew(False, False, 0)
        Return s
    End Function

    ''' <summary>
    ''' Each call returns a new list of identities to verify, written as "left=right"; the caller
    ''' picks one entry at random.
    ''' </summary>
    Private Function verifyFundIden() As ArrayList
        Dim answer As New ArrayList

        answer.Add("(tan(x)*sin(x))/(sec^2^(x)-1)=cos(x)")
        answer.Add("(1-cos^2^(x))/cos(x)=sin(x)*tan(x)")
        answer.Add("(1+csc(x))/sec(x)=cos(x)+cot(x)")
        answer.Add("cot^2^(x)-cos^2^(x)=cot^2^(x)*cos^2^(x)")
        answer.Add("(cos(x)+sin(x))/(cos(x)-sin(x))=(1+tan(x))/(1-tan(x))")
        answer.Add("(cos(x)+sin(x))/(sec(x)+csc(x))=sin(x)*cos(x)")
        answer.Add("(tan^3^(x)-1)/(tan(x)-1)=sec^2^(x)+tan(x)")
        answer.Add("(tan(x)+cos(x))/sin(x)=sec(x)+cot(x)")
        answer.Add("sin(x)(csc(x)-sin(x))=cos^2^(x)")
        answer.Add("cos^2^(x)-sin^2^(x)=2cos^2^(x)-1")
        answer.Add("sec(x)/sin(x)-sin(x)/cos(x)=cot(x)")
        answer.Add("1/sec^2^(x)+1/csc^2^(x)=1")
        answer.Add("1/sin(x)-sin(x)=cot(x)*cos(x)")
        answer.Add("cos^2^(x)-sin^2^(x)=1-2sin^2^(x)")
        answer.Add("2sec^2^(x)-1=1+2tan^2^(x)")
        answer.Add("(1+cos(x))/sin(x)+sin(x)/(1+cos(x))=2csc(x)")
        answer.Add("(1-cos(x))/(1+cos(x))=(csc(x)-cot(x))^2^")
        answer.Add("(1-cos(x))/(1+cos(x))=sin^2^(x)/(1+cos(x))^2^")
        answer.Add("(sin(x)*sec(x))/tan(x)=1")
        answer.Add("tan(x)*sin(x)=sec(x)-cos(x)")

        Return answer
    End Function

    ''' <summary>
    ''' Builds a sum of linear terms for partial fractions. There are between 2 and complexity+1
    ''' terms, and a second createAllowed entry is added only at complexity 3. The sum is combined
    ''' by PolyOper before it is returned.
    ''' </summary>
    Private Function partialFractions() As String
        defaults()

        _maxTerms = complexity + 1
        _minTerms = 2

        _numberOfVars = 1
        _maxPower = 1
        initVars(False)

        createAllowed(173, complexity + 1, 1)
        If complexity = 3 Then createAllowed(174, complexity + 1, 1)

        Dim eq As String = createPolyNew(False, False, 0)

        eq = (New PolyOper(eq, probInfo, False, True, False, False, False, False, False, False, True, False, False, False, False)).simplify.last

        Return eq
    End Function

    ''' <summary>
    ''' Each call returns a new list of trig expressions; simpPhyIden draws one at random.
    ''' </summary>
    Private Function phyIdentities() As ArrayList
        Dim answer As New ArrayList

        answer.Add("sec^2^(x)-1")
        answer.Add("1-sin^2^(x)-1")
        answer.Add("(1-sin^2^(x))/cos(x)")
        answer.Add("cos(x)/(1-sin^2^(x))")
        answer.Add("1-cos^2^(x)-1")
        answer.Add("1+tan^2^(x)")
        answer.Add("(cos^2^(x)-1)(tan^2^(x)-1)")
        answer.Add("sin(x)+sin(x)*cot^2^(x)")
        answer.Add("(cos^2^(x))(1+tan^2^(x))")
        answer.Add("(1-sin^2^(x))*sec^2^(x)")
        answer.Add("(tan(x)*sin(x))/(sec^2^(x)-1)")
        answer.Add("(tan(x)*sin(x))/(sec^2^(x)-1)")

        Return answer
    End Function

    ''' <summary>
    ''' Each call returns a new list of expressions to rewrite in sine and cosine; simpTrigSinCos
    ''' draws one at random.
    ''' </summary>
    Private Function setupSimpTrigSinCos() As ArrayList
        Dim answer As New ArrayList
        answer.Add("cos(T)*tan(T)") '****with sin and cos***
        answer.Add("tan(x)/sin(x)") '****with sin and cos***
        answer.Add("cos(x)*csc(x)") '***with sin and cos***
        answer.Add("tan(x)/sin(x)") '***with sin and cos***
        answer.Add("sin(x)*cot(x)") '***with sin and cos***
        answer.Add("tan(x)*csc(x)") '***with sin and cos***
        answer.Add("(cos(x)*csc(x))/tan(x)") '***with sin and cos***
        answer.Add("tan(x)(sin(x)+cot(x)*cos(x))") '***with sin and cos***
        answer.Add("sin(x)*cot(x)+cos(x)*tan(x)") '***with sin and cos***
        answer.Add("sin(x)/csc(x)*cot(x)") '***with sin and cos***
        answer.Add("tan(x)/cos(x)*cot(x)") '***with sin and cos***

        Return answer
    End Function

    ''' <summary>
    ''' Each call returns a new list of expressions to simplify with the fundamental identities;
    ''' setupIdentities draws one at random.
    ''' </summary>
    Private Function fundIdentities() As ArrayList
        Dim answer As New ArrayList
        answer.Add("cos(x)/sin(x)*tan^3^(x)")
        answer.Add("cos(T)*tan(T)")
        answer.Add("tan(x)/sin(x)")
        answer.Add("cos(x)*csc(x)")
        answer.Add("sec(x)-sin(x)*tan(x)")
        answer.Add("(cos^2^(x)-1)(tan^2^(x)-1)")
        answer.Add("sin(x)+sin(x)*cot^2^(x)")
        answer.Add("(cos^2^(x))(1+tan^2^(x))")
        answer.Add("(1-sin^2^(x))*sec^2^(x)")
        answer.Add("cos(x)+tan(x)*sin(x)")
        answer.Add("(sec(x)-cos(x))/tan(x)")
        answer.Add("(tan(x)*sin(x))/(sec^2^(x)-1)")
        answer.Add("tan(x)(sin(x)+cot(x)*cos(x))")
        answer.Add("csc^2^(x)-cot^2^(x)")
        answer.Add("tan(x)*cos^2^(x)")
        answer.Add("(sin^2^(x)+cos^2^(x))/sin^2^(x)")
        answer.Add("tan(x)/sin(x)")
        answer.Add("sin(x)*cot(x)")
        answer.Add("tan(x)*csc(x)")
        answer.Add("(cos(x)*csc(x))/tan(x)")
        answer.Add("sin(x)*cos(x)*sec(x)*csc(x)")

        Return answer
    End Function

    ''' <summary>
    ''' Each call returns a new list of expressions; simpTrigInv draws one at random.
    ''' </summary>
    Private Function fundInvIdentities() As ArrayList
        Dim answer As New ArrayList
        answer.Add("cos(x)*csc(x)")
        answer.Add("sec(x)-sin(x)*tan(x)")
        answer.Add("sin(x)+sin(x)*cot^2^(x)")
        answer.Add("(1-sin^2^(x))*sec^2^(x)")
        answer.Add("(sec(x)-cos(x))/tan(x)")
        answer.Add("(tan(x)*sin(x))/(sec^2^(x)-1)")
        answer.Add("tan(x)(sin(x)+cot(x)*cos(x))")
        answer.Add("csc^2^(x)-cot^2^(x)")
        answer.Add("tan(x)*cos^2^(x)")
        answer.Add("(sin^2^(x)+cos^2^(x))/sin^2^(x)")
        answer.Add("tan(x)/sin(x)")
        answer.Add("sin(x)*cot(x)")
        answer.Add("tan(x)*csc(x)")
        answer.Add("(cos(x)*csc(x))/tan(x)")
        answer.Add("sin(x)*cos(x)*sec(x)*csc(x)")

        Return answer
    End Function

    ''' <summary>
    ''' Builds a comma-separated list of values from 1 to complexity*10. At the skipNum position it
    ''' adds a small value and then repeats the current value.
    ''' </summary>
    Private Function statsSeq() As String
        Dim num1 As String = getRand(3, 3 + complexity * 2)
        Dim skipNum As String = getRand(1, num1)
        Dim answer As String

        ' Advancing x inside the loop makes the next pass be skipped. With num1=5 and skipNum=2,
        ' for example, the output has 6 values; when skipNum equals num1, it has num1+2 values.
        For x As Integer = 1 To num1
            Dim holder As String = getRand(1, complexity * 10) & ","
            answer &= holder
            If x = CInt(skipNum) Then
                answer &= getRand(1, complexity * 1) & ","
                x += 1
                answer &= holder
            End If

        Next

        ' Removes the comma left after the last value.
        Return answer.TrimEnd(",")
    End Function

#End Region

    ''' <summary>
    ''' Picks one entry at random from the list returned by fundIdentities, using the whole index
    ''' range.
    ''' </summary>
    Private Function setupIdentities() As String
        Dim col As ArrayList = fundIdentities()
        Dim r As Integer = getRand(0, col.Count - 1)
        Dim s As String = col.Item(r)
        Return s
    End Function

    ''' <summary>
    ''' Picks one identity to verify, in the same way.
    ''' </summary>
    Private Function setupVerifyIdentities() As String
        Dim col As ArrayList = verifyFundIden()
        Dim r As Integer = getRand(0, col.Count - 1)
        Dim s As String = col.Item(r)
        Return s
    End Function

    Private Function simpPhyIden() As String
        Dim col As ArrayList = phyIdentities()
        Dim r As Integer = getRand(0, col.Count - 1)
        Dim s As String = col.Item(r)
        Return s
    End Function

    Private Function simpTrigSinCos() As String
        Dim col As ArrayList = setupSimpTrigSinCos()
        Dim r As Integer = getRand(0, col.Count - 1)
        Dim s As String = col.Item(r)
        Return s
    End Function

    Private Function simpTrigInv() As String
        Dim col As ArrayList = fundInvIdentities()
        Dim r As Integer = getRand(0, col.Count - 1)
        Dim s As String = col.Item(r)
        Return s
    End Function

    ''' <summary>
    ''' Half the time it returns a Pythagorean-style expression, and otherwise a tangent or
    ''' cotangent term.
    ''' </summary>
    Private Function getRandTrig() As String
        Dim answer As String
        If getRandBool() Then answer = getPhyIdentity() Else answer = getTan() '*****phyindent doesn't give correct result

        Return answer
    End Function

    ''' <summary>
    ''' Chooses tan or cot with equal odds. Below complexity 3 the plain form is used, and at
    ''' complexity 3 the squared form. Each result begins with "+" so that it can be appended to a
    ''' longer expression.
    ''' </summary>
    Private Function getTan() As String
        Dim answer As String
        If getRandBool() Then
            If complexity < 3 Then : answer = "+tan(x)"
            Else : answer = "+tan^+2^(x)"
            End If
        Else
            If complexity < 3 Then : answer = "+cot(x)"
            Else : answer = "+cot^+2^(x)"
            End If
        End If

        Return answer
    End Function

    ''' <summary>
    ''' Two draws select one of nine expressions, three for each of the sin/cos, tan/sec and cot/csc
    ''' families. Any num2 other than 1 or 2 falls to the third form in its group, and each string
    ''' begins with "+" so that it can be appended.
    ''' </summary>
    Private Function getPhyIdentity() As String
        Dim num1, num2 As Single
        num1 = getRand(1, 3)
        num2 = getRand(1, 3)
        Dim answer As String
        If num1 = 1 Then : If num2 = 1 Then : answer = "+1-sin2(x)"
            ElseIf num2 = 2 Then : answer = "+1-cos2(x)"
            Else : answer = "+sin2(x)+cos2(x)"
            End If
        ElseIf num1 = 2 Then : If num2 = 1 Then : answer = "+1+tan2(x)"
            ElseIf num2 = 2 Then : answer = "+1-sec2(x)"
            Else : answer = "+sec2(x)-tan2(x)"
            End If
        Else : If num2 = 1 Then : answer = "+1+cot2(x)"
            ElseIf num2 = 2 Then : answer = "+1-csc2(x)"
            Else : answer = "+csc2(x)-cot2(x)"
            End If

        End If

        Return answer

    End Function

    ''' <summary>
    ''' Returns a polar circle "r=n" whose radius runs from 1 up to complexity*3+1.
    ''' </summary>
    Private Function polarCircle() As String
        Dim rad As Single = getRand(1, complexity * 3 + 1)
        Return ("r=" & rad)
    End Function

    ''' <summary>
    ''' Builds a limacon r=a±b cos(T) or r=a±b sin(T) from two independent coefficients. The sign
    ''' and the function are each chosen at random.
    ''' </summary>
    Private Function limacon() As String
        Dim num1, num2 As Single
        Dim answer As String
        num1 = getRand(1, complexity * 3 + 1)
        num2 = getRand(1, complexity * 3 + 1)

        Dim pm As String
        If getRandBool() Then
            pm = "-" & num2
        Else
            pm = "+" & num2

        End If

        If getRandBool() Then : answer = num1 & pm & "cos(T)"
        Else : answer = num1 & pm & "sin(T)"
        End If
        Return ("r=" & answer)
    End Function

    ''' <summary>
    ''' Uses the same coefficient twice, r=a-a cos(T) or r=a-a sin(T), so that the curve is a
    ''' cardioid rather than a general limacon.
    ''' </summary>
    Private Function cardiod() As String
        Dim num1 As Single
        Dim answer As String
        num1 = getRand(1, complexity * 3 + 1)

        If getRandBool() Then : answer = num1 & "-" & num1 & "cos(T)"
        Else : answer = num1 & "-" & num1 & "sin(T)"
        End If

        Return ("r=" & answer)
    End Function

    ''' <summary>
    ''' Builds a rose r=±a cos(nT) or r=±a sin(nT). When n is 1 the argument is written as plain "T"
    ''' and not as "1T".
    ''' </summary>
    Private Function rose() As String
        Dim num1, num3 As Single
        Dim answer As String, bf As String
        num1 = getRand(1, complexity * 3 + 1)
        num3 = getRand(1, complexity * 3 + 1)
        If getRandBool() Then
            bf = "-" & num1
        Else
            bf = num1
        End If

        If getRandBool() Then : If num3 = 1 Then : answer = bf & "cos(T)"
            Else : answer = bf & "cos(" & num3 & "T)"
            End If
        Else : If num3 = 1 Then : answer = bf & "sin(T)"
            Else : answer = bf & "sin(" & num3 & "T)"
            End If
        End If


        Return ("r=" & answer)
    End Function

End Class
