' Builds randomly generated practice problems as encoded strings: conic equations, trigonometric
' functions and equations, right-triangle tuples, sequences and series, limits, matrix
' expressions, linear transformations, and exponential and complex-number expressions. Every
' function reads the shared complexity level and draws values through getRand, getRandBool and
' getPM. Some assemble their string directly. Others set shared generator fields such as
' _maxTerms, _maxPower, _fracProb, _noNegatives, vars and createAllowed entries, then call
' createPolyNew or createTermNew, so those fields must be set before that call. Several results
' are passed through EquationOper or PolyOper simplification, and the unsimplified text is kept
' when the simplifier returns an empty last step.
Imports Microsoft.VisualBasic

Partial Public Class Example

    ''' <summary>
    ''' Builds a second-degree equation one term at a time, turning each nonzero coefficient into a
    ''' TermStr joined with addplus. The constant term is appended unconditionally, and the left
    ''' side is closed with "=+0". When _graphExample is set, the whole assembled string is replaced
    ''' by a vertex-style form instead.
    ''' </summary>
    Private Function parabola() As String
        Dim aCoef, bCoef, cCoef, dCoef, eCoef As Integer
        Dim opStringA, opStringB, opStringC, opStringD, opStringE As String
        Dim str As String

        If getRandBool() Then
            aCoef = getRand(1, Me.complexity)
        Else
            aCoef = getRand(1, Me.complexity)
        End If

        ' Above complexity 1, both linear coefficients are drawn up to three times complexity. At
        ' complexity 1, the x coefficient is forced to 0 while the y coefficient still gets a
        ' small draw.
        If Me.complexity > 1 Then
            cCoef = getRand(1, Me.complexity * 3)
            dCoef = getRand(1, Me.complexity * 3)
        Else
            cCoef = 0
            dCoef = getRand(1, 3) ' a parabola needs its y term
        End If

        eCoef = getRand(1, Me.complexity * 4)


        ' A zero coefficient drops its term entirely instead of writing something like "0x". For
        ' example, cCoef is 0 at complexity 1, so no x term appears.
        If Not aCoef = 0 Then
            opStringA = CStr(aCoef) & "x^2^"
            str = str & (New TermStr(opStringA)).addplus
        End If

        If Not bCoef = 0 Then
            opStringB = CStr(bCoef) & "y^2^"
            str = str & (New TermStr(opStringB)).addplus
        End If

        If Not cCoef = 0 Then
            opStringC = CStr(cCoef) & "x"
            str = str & (New TermStr(opStringC)).addplus
        End If

        If Not dCoef = 0 Then
            opStringD = CStr(dCoef) & "y"
            str = str & (New TermStr(opStringD)).addplus
        End If

        opStringE = CStr(eCoef)
        str = str & (New TermStr(opStringE)).addplus

        str = str & "=+0"

        ' Graph mode discards everything built above. For example, if the draws are 2, "-", 1, "+"
        ' and 3, the result is "y=2(x-1)^2^+3". The other branch gives an x=(y...)^2^ form with no
        ' leading coefficient.
        If Me._graphExample Then
            If getRandBool() Then
                str = "y=" & CStr(getRand(2, 3)) & "(x" & getPM() & CStr(getRand(1, 3)) & ")^2^" & getPM() & CStr(getRand(1, 5))
            Else
                str = "x=(y" & getPM() & CStr(getRand(1, 3)) & ")^2^" & getPM() & CStr(getRand(1, 5))
            End If
        End If

        Return str
    End Function

    ''' <summary>
    ''' Picks an ellipse template by multiplying a draw from getRand(1, 2) by complexity, passes it
    ''' through createTermNew, and then simplifies it with EquationOper unless in graph mode.
    ''' </summary>
    Private Function ellipse() As String
        Dim opString As String
        Dim mainType As Integer
        mainType = getRand(1, 2) * complexity
        ' The shared _noNegatives flag is set before createTermNew runs and is not reset here, so
        ' it stays set for whatever is generated next.
        _noNegatives = True

        ' Graph mode forces template 4, the shifted form whose right side is just C.
        If _graphExample Then
            mainType = 4
        End If

        ' If the draw is 1 or 2, complexity 1 yields 1 or 2, complexity 2 yields 2 or 4, and
        ' complexity 3 yields 3 or 6. Any value not matched by the branches falls to the Else
        ' template with the E term.
        If mainType = 1 Then
            opString = "x^2^+By^2^=1"
        ElseIf mainType = 2 Then
            opString = "Ax^2^+By^2^=A*B"
        ElseIf mainType = 3 Then
            opString = "Ax^2^+y^2^=A"
        ElseIf mainType = 4 Then
            opString = "C(x-B)^2^+D(y-A)^2^=C"
        ElseIf mainType = 5 Then
            opString = "C(x-B)^2^+D(y-A)^2^/D=C*D"
        Else
            opString = "C(x-B)^2^+D(y-A)^2^/D-E=C*D-E"
        End If

        opString = createTermNew(New TermStr(opString), 0)

        ' StepHolder.last holds the final simplified step. An empty value means simplification
        ' produced nothing, so the createTermNew output is returned unchanged.
        If Not Me._graphExample Then
            Dim str As StepHolder = New EquationOper(opString, Me.probInfo, "x", False, False, False, False, False, False).simplify(True, False)
            If Not str.last = "" Then
                opString = str.last
            End If
        End If

        Return opString
    End Function

    ''' <summary>
    ''' Follows the same template, createTermNew, then simplify flow as ellipse, but with circle
    ''' templates where x and y share a coefficient.
    ''' </summary>
    Private Function circle() As String
        Dim opString As String
        Dim mainType As Integer
        mainType = getRand(1, 2) * complexity
        _noNegatives = True

        ' Graph mode limits the choice to the first three templates and sets the shared _maxCoef
        ' to four times complexity, for example 8 at complexity 2. That value is not reset
        ' afterwards.
        If _graphExample Then
            mainType = getRand(1, 3)
            _maxCoef = complexity * 4
        End If

        If mainType = 1 Then
            opString = "x^2^+y^2^=C"
        ElseIf mainType = 2 Then
            opString = "Ax^2^+Ay^2^=C"
        ElseIf mainType = 3 Then
            opString = "(x-B)^2^+(y-A)^2^=C"

        ElseIf mainType = 4 Then
            opString = "D(x-B)^2^+D(y-A)^2^=(C*D)^2^"
        ElseIf mainType = 5 Then
            opString = "(x-B)^2^+(y-A)^2^-E=C^2^"
        Else
            opString = "D(x-B)^2^+D(y-A)^2^-E=C*D^2^"
        End If

        opString = createTermNew(New TermStr(opString), 0)

        If Not Me._graphExample Then
            Dim str As StepHolder = New EquationOper(opString, Me.probInfo, "x", False, False, False, False, False, False).simplify(True, False)
            If Not str.last = "" Then
                opString = str.last
            End If
        End If

        Return opString
    End Function

    ''' <summary>
    ''' Selects a hyperbola template the same way ellipse does. In graph mode it sets _maxCoef to
    ''' complexity and uses simplifyRightSide instead of simplify. The last step is taken directly,
    ''' without the empty-result check that ellipse and circle use.
    ''' </summary>
    Private Function hyperbola() As String
        Dim opString As String
        Dim mainType As Integer
        mainType = getRand(1, 2) * complexity
        _noNegatives = True

        If _graphExample Then
            _maxCoef = complexity
        End If

        If mainType = 1 Then
            opString = "x^2^-By^2^=1"
        ElseIf mainType = 2 Then
            opString = "-Ax^2^+By^2^=A*B"
        ElseIf mainType = 3 Then
            opString = "Ax^2^-y^2^=A"
        ElseIf mainType = 4 Then
            opString = "C(x-B)^2^-D(y-A)^2^/D=C*D"
        ElseIf mainType = 5 Then
            opString = "-C(x-B)^2^+D(y-A)^2^/D=C*D"
        ElseIf mainType = 6 Then
            opString = "-C(x-B)^2^+D(y-A)^2^/D-E=C*D-E"
        End If

        opString = createTermNew(New TermStr(opString), 0)

        If Not Me._graphExample Then
            opString = New EquationOper(opString, Me.probInfo, "x", False, False, False, False, False, False).simplify(True, False).last
        Else
            opString = New EquationOper(opString, Me.probInfo, "x", False, False, False, False, False, False).simplifyRightSide(True, False, False).last
        End If

        Return opString
    End Function

    ''' <summary>
    ''' Returns "f(T)=" followed by a sin or cos of a multiple of T, with a shifted angle added only
    ''' when complexity exceeds 1.
    ''' </summary>
    Private Function trigFunction(ByVal sinOnly As Boolean, ByVal cosOnly As Boolean) As String
        Dim angleVar As String

        Dim coef As String = CStr(getRand(1, complexity * 4))
        angleVar = CStr(getRand(1, complexity * 4))


        Dim total As String
        ' radToDeg is called every time, but its result is used only in the complexity > 1 branch.
        Dim degrees As String = radToDeg()

        ' A coefficient or multiplier of 1 is blanked so the output reads "sin(T)" rather than
        ' "1sin(1T)". For example, coef "2" and angleVar "1" at complexity 1 give "f(T)=2sin(T)".
        If coef = "1" Then
            coef = ""
        End If

        If angleVar = "1" Then
            angleVar = ""
        End If

        ' cosOnly takes priority: if both flags are true the result is cos. sinOnly forces sin
        ' otherwise, and with neither flag set a coin flip decides.
        If (getRandBool() Or sinOnly) And Not cosOnly Then
            total = coef & "sin"
        Else
            total = coef & "cos"
        End If


        total = total & "(" & angleVar & "T"

        If complexity > 1 Then
            total = total & (New MathString(degrees)).addplus
        End If

        total = total & ")"

        Return "f(T)=" & total
    End Function

    ''' <summary>
    ''' Produces a trig term whose argument has an even multiplier and one of the letters x, y, z or
    ''' T. At complexity 3 it appends a second such term.
    ''' </summary>
    Private Function doubleAngle(Optional ByVal noRecursive As Boolean = False) As String
        Dim trigNum, trigCoef, angleCoeff As Single
        Dim coef As String
        Dim trigStr, total As String

        ' Doubling the draw keeps the argument multiplier even. For example, a draw of 3, trigCoef
        ' 1, angleCoeff 2 and trigNum 1 give "2sin(6x)".
        coef = CStr(2 * getRand(1, complexity))
        angleCoeff = getRand(1, 3 * complexity)
        trigNum = (getRand(1, 3))

        If trigNum = 1 Then
            trigStr = "sin"
        ElseIf trigNum = 2 Then
            trigStr = "cos"
        Else
            trigStr = "tan"
        End If

        trigCoef = getRand(1, 4)

        If trigCoef = 1 Then
            coef = coef & "x"
        ElseIf trigCoef = 2 Then
            coef = coef & "y"
        ElseIf trigCoef = 3 Then
            coef = coef & "z"
        Else
            coef = coef & "T"
        End If

        total = CStr(angleCoeff) & trigStr & "(" & coef & ")"

        ' The recursive call passes noRecursive True, so the nested call never recurses again and
        ' at most two terms are produced.
        If Me.complexity = 3 And noRecursive = False Then
            total = total & (New MathString(doubleAngle(True))).addplus
        End If

        Return total

    End Function

    ''' <summary>
    ''' Same construction as doubleAngle, except that the argument multiplier is three times the
    ''' draw. The optional second term at complexity 3 comes from doubleAngle(True).
    ''' </summary>
    Private Function tripleAngle(Optional ByVal noRecursive As Boolean = False) As String
        Dim trigNum, trigCoef, angleCoeff As Single
        Dim coef As String
        Dim trigStr, total As String

        coef = CStr(3 * getRand(1, complexity))
        angleCoeff = getRand(1, 3 * complexity)
        trigNum = (getRand(1, 3))

        If trigNum = 1 Then
            trigStr = "sin"
        ElseIf trigNum = 2 Then
            trigStr = "cos"
        Else
            trigStr = "tan"
        End If

        trigCoef = getRand(1, 4)

        If trigCoef = 1 Then
            coef = coef & "x"
        ElseIf trigCoef = 2 Then
            coef = coef & "y"
        ElseIf trigCoef = 3 Then
            coef = coef & "z"
        Else
            coef = coef & "T"
        End If

        total = CStr(angleCoeff) & trigStr & "(" & coef & ")"

        If Me.complexity = 3 And noRecursive = False Then
            total = total & (New MathString(doubleAngle(True))).addplus
        End If

        Return total

    End Function

    ''' <summary>
    ''' Returns a six-field "T[...]" tuple whose second field is fixed at 90. Exactly two of the
    ''' other five fields are filled, and the rest are left empty between commas.
    ''' </summary>
    Private Function rightTriangle() As String
        Dim sideA, sideB, sideC As Single
        Dim angleA, angleB As Single

        Dim total As String

        sideA = getRand(1, complexity * 4)
        sideC = getRand(1, complexity * 4)
        ' sideB is derived from the other two sides as the square root of the sum of their
        ' squares. For example, 3 and 4 give 5.
        sideB = CSng((sideA ^ 2 + sideC ^ 2) ^ 0.5)

        ' degToRad's text has "^o^" stripped so it parses as a number, and the draw repeats until
        ' the value is below 80.
        Do
            angleA = CSng(degToRad(True, 360).Replace("^o^", ""))
        Loop Until angleA < 80
        Do
            angleB = CSng(degToRad(True, 360).Replace("^o^", ""))
        Loop Until angleB < 80

        Dim a, b As Integer
        ' Redrawing until a and b differ guarantees that two distinct fields are filled.
        Do
            a = getRand(1, 5)
            b = getRand(1, 5)
        Loop Until a <> b

        ' Field order is angleA, 90, angleB, sideA, sideC, sideB. For example, a=1 and b=4 with
        ' angleA 30 and sideC 4 give "T[30,90,,,4,]".
        total = "T["
        If a = 1 Or b = 1 Then
            total = total & angleA
        End If
        total = total & ","
        total = total & "90" & ","

        If a = 2 Or b = 2 Then
            total = total & angleB
        End If
        total = total & ","

        If a = 3 Or b = 3 Then
            total = total & sideA
        End If
        total = total & ","

        If a = 4 Or b = 4 Then
            total = total & sideC
        End If
        total = total & ","

        If a = 5 Or b = 5 Then
            total = total & sideB
        End If
        total = total & "]"

        Return total
    End Function

    Private Function sideAndAngle() As Object

    End Function

    ''' <summary>
    ''' Returns the six-field triangle tuple with 90 and only one other angle filled, in either the
    ''' first or the third field.
    ''' </summary>
    Private Function findAngleGivenAngle() As Object
        Dim angle1, angle2 As Single
        Dim total As String
        ' Both loops also reject 0, so the given angle is nonzero and below 80. Both angles are
        ' drawn even though only one is used.
        Do
            angle1 = CSng(degToRad(True, 360).Replace("^o^", ""))
        Loop Until angle1 < 80 And Not angle1 = 0

        Do
            angle2 = CSng(degToRad(True, 360).Replace("^o^", ""))
        Loop Until angle2 < 80 And Not angle2 = 0

        total = "T["

        If getRandBool() Then
            total = total & angle1 & "," & "90" & ",,"
        Else
            total = total & "," & "90" & "," & angle2 & ","
        End If

        ' The appended ",,]" completes six fields in both branches. For example, angle1 40 gives
        ' "T[40,90,,,,]".
        total = total & ",,]"

        Return total

    End Function

    ''' <summary>
    ''' Returns the six-field triangle tuple with 90 plus two of the three lengths. hyp is computed
    ''' from the two legs.
    ''' </summary>
    Private Function findLengthTwoSides() As Object
        Dim side1, side2, hyp As Single
        Dim total As String
        side1 = getRand(1, complexity * 4)
        side2 = getRand(1, complexity * 4)
        hyp = (side1 ^ 2 + side2 ^ 2) ^ 0.5

        total = "T[,90,,"

        ' n=1 gives both legs, n=2 gives a leg and hyp, and any other value gives the other pair.
        ' For example, sides 3 and 4 with n=2 give "T[,90,,3,,5]". Legs such as 1 and 1 put a
        ' non-integer hyp into the text.
        Dim n As Integer = (getRand(0, 3))

        If n = 1 Then
            total = total & side1 & "," & side2 & ","
        ElseIf n = 2 Then
            total = total & side1 & "," & "," & hyp
        Else
            total = total & "," & side1 & "," & hyp
        End If

        total = total & "]"

        Return total
    End Function

    ''' <summary>
    ''' Builds an equation setting a trig function of a whole-number argument equal to a value,
    ''' writing the two sides in random order.
    ''' </summary>
    Private Function trigEquation() As String
        Dim a As String = getRand(0, 6)
        Dim oneNum As String
        Dim oneStr, b As String
        ' a holds its draw as a String, and each comparison converts it back to a number. Every
        ' value of 5 or more selects sec.
        If a = 0 Then
            oneStr = "sin"
        ElseIf a = 1 Then
            oneStr = "cos"
        ElseIf a = 2 Then
            oneStr = "tan"
        ElseIf a = 3 Then
            oneStr = "cot"
        ElseIf a = 4 Then
            oneStr = "csc"
        Else
            oneStr = "sec"
        End If

        b = getRand(1, Me.complexity)

        ' The fixed value table is used at complexity 1, and at complexity 2 unless the function
        ' is tan or cot. Otherwise the value comes from a further random draw.
        If complexity = 1 Or (complexity = 2 And Not (oneStr = "tan" Or oneStr = "cot")) Then
            Select Case getRand(0, 5)
                Case 0
                    oneNum = "~3"
                Case 1
                    oneNum = "1/2"
                Case 2
                    oneNum = "~3/2"
                Case 3
                    oneNum = "~3/3"
                Case Else
                    oneNum = "2~3/3"
            End Select
        Else
            oneNum = getRand(Rnd() * b, 2)
        End If

        ' The argument is the number b itself, so at complexity 1 it is "(1)", for example
        ' "sin(1)=1/2".
        oneStr = oneStr & "(" & b & ")"

        If getRandBool() Then
            oneStr = oneNum & "=" & oneStr
        Else
            oneStr = oneStr & "=" & oneNum
        End If

        trigEquation = oneStr

    End Function

    ''' <summary>
    ''' Like trigFunction, but picks sec, csc or cot for draws 1 to 3 and tan for anything else,
    ''' with the same complexity-dependent angle shift.
    ''' </summary>
    Private Function otherTrigFunction() As String
        Dim angleVar As String

        Dim coef As String = CStr(getRand(1, complexity * 4))
        angleVar = CStr(getRand(1, complexity * 4))


        Dim total As String
        Dim degrees As String = radToDeg()
        Dim trigType As Single = getRand(1, 4)

        If coef = 1 Then
            coef = ""
        End If

        If trigType = 1 Then
            total = coef & "sec"
        ElseIf trigType = 2 Then
            total = coef & "csc"
        ElseIf trigType = 3 Then
            total = coef & "cot"
        Else
            total = coef & "tan"
        End If


        total = total & "(" & angleVar & "T"

        If complexity > 1 Then
            total = total & (New MathString(degrees)).addplus
        End If

        total = total & ")"

        Return "f(T)=" & total
    End Function

    ''' <summary>
    ''' Picks one of sixteen fixed equations by index from getRand(trigEq.Count - 1).
    ''' </summary>
    Private Function complexTrigEq() As String
        Dim trigEq As New ArrayList
        trigEq.Add("4cos^2^(x)-1=0")
        trigEq.Add("2sin^2^(x)-sin(x)=0")
        trigEq.Add("3cos^2^(x)+2cos(x)-1=0")
        trigEq.Add("2cos^2^(x)-sin(x)-1=0")
        trigEq.Add("sin(x)/cos(x)=1")
        trigEq.Add("sin(x)-cos(x)=0")
        trigEq.Add("4sin^2^(x)-1=0")
        trigEq.Add("2cos^2^(x)-cos(x)=0")
        trigEq.Add("3sin^2^(x)+2sin(x)-1=0")
        trigEq.Add("2sin^2^(x)-cos(x)-1=0")
        trigEq.Add("cos(x)/sin(x)=1")
        trigEq.Add("cos(x)-sin(x)=0")
        trigEq.Add("4tan^2^(x)-1=0")
        trigEq.Add("2tan^2^(x)-tan(x)=0")
        trigEq.Add("3tan^2^(x)+2tan(x)-1=0")
        trigEq.Add("2tan^2^(x)-tan(x)-1=0")
        Return trigEq(getRand(trigEq.Count - 1))
    End Function

    ''' <summary>
    ''' Picks one of fifteen fixed linear trig equations and may swap its sides.
    ''' </summary>
    Private Function trigEqSinCos() As String
        Dim eqNum As Integer
        Dim trigEq As String
        Dim trigEqAry As New ArrayList
        trigEqAry.Add("2sin(x)-1=0")
        trigEqAry.Add("2sin(3x)-1=0")
        trigEqAry.Add("sin(x)+~2~=-sin(x)")
        trigEqAry.Add("~3~=2sin(x)")
        trigEqAry.Add("0=2sin(x)-~3~")
        trigEqAry.Add("sin(x)=-sin(x)+~3~")
        trigEqAry.Add("2cos(x)-1=0")
        trigEqAry.Add("2cos(3x)-1=0")
        trigEqAry.Add("cos(x)+~2~=-cos(x)")
        trigEqAry.Add("~3~=2cos(x)")
        trigEqAry.Add("0=2cos(x)-~3~")
        trigEqAry.Add("cos(x)=-cos(x)+~3~")
        trigEqAry.Add("tan(x)-~2~=1")
        trigEqAry.Add("tan(x)-~3~=1")
        trigEqAry.Add("2tan(x)-~2~=0")

        eqNum = (getRand(0, trigEqAry.Count - 1))
        trigEq = trigEqAry.Item(eqNum)

        ' The swap splits the equation with EquationStr and rejoins the sides reversed. For
        ' example, "2sin(x)-1=0" becomes "0=2sin(x)-1".
        If getRandBool() Then
            Dim str As EquationStr = New EquationStr(trigEq)
            trigEq = str.rightSide.str & "=" & str.leftSide.str
        End If

        Return trigEq
    End Function

    ''' <summary>
    ''' Returns a summation string "S[var=start,end,poly]" over a one-variable polynomial.
    ''' </summary>
    Private Function series() As String
        ' One variable is configured and initVars runs before polynomial is called, so the
        ' generated polynomial uses a single variable.
        _numberOfVars = 1
        initVars(False)
        Dim start As Single
        'pick random polynomial to use as the function
        Dim poly As String
        Dim polyStr As String
        ' The loop regenerates until simplification gives a non-empty result, so poly is never
        ' empty here.
        Do
            poly = New PolyOper(polynomial(True), probInfo).simplify.last
        Loop While poly = ""
        'x gets replaced by whatever the var is in the polynomial
        Dim sVar As String = CType(New PolyStr(poly).getVar(0), String)
        start = getRand(1, 3 * complexity)
        ' The end index is start plus a further draw. For example, variable x, start 2 and a draw
        ' of 3 give "S[x=2,5,...]".
        polyStr = "S[" & sVar & "=" & CStr(start) & "," & CStr(start + getRand(complexity)) & "," & poly & "]"
        Return polyStr
    End Function

    Private Function randSequence() As String
        If getRandBool() Then
            Return sequence(True)
        Else
            Return sequence(False)
        End If
    End Function

    ''' <summary>
    ''' Returns a comma-separated run of terms that are arithmetic when arith is True and geometric
    ''' otherwise. Each next term is computed by simplifying the previous term combined with the
    ''' step through PolyOper.
    ''' </summary>
    Private Function sequence(ByVal arith As Boolean) As String
        Dim com As String
        Dim commonDif As String
        Dim newTerm As String
        Dim newCommonDif As String
        Dim start As Integer
        Dim item As StepHolder

        ' At complexity 1 or 2, the step text comes from MathString.addplus of a whole number. At
        ' higher complexity it is a fraction simplified by PolyOper, keeping the raw fraction if
        ' simplification returns an empty step.
        If complexity = 1 Or complexity = 2 Then
            commonDif = (New MathString(CStr(getRand(1, 8)))).addplus
            newCommonDif = (New MathString(CStr(getRand(2, 4)))).addplus
        Else
            commonDif = CStr(getRand(1, 8)) & "/" & CStr(getRand(1, 10))
            item = (New PolyOper(commonDif, probInfo).simplify)
            If Not item.last = "" Then
                commonDif = item.last
            End If

            newCommonDif = CStr(getRand(1, 8)) & "/" & CStr(getRand(1, 10))
            item = (New PolyOper(newCommonDif, probInfo).simplify)
            If Not item.last = "" Then
                newCommonDif = item.last
            End If
        End If
        start = CInt(CStr(getRand(1, 8)) & ",")
        newTerm = CStr(start)
        com = com & (New MathString(CStr(start))).addplus & ","
        ' Adds 1+complexity terms after the start. In the arithmetic case the step text is
        ' appended right after the previous term, so its leading sign is what joins them. For
        ' example, start 3 and step "+2" at complexity 1 yield the terms 5 and 7.
        If arith Then
            For X As Integer = 1 To (1 + complexity)
                newTerm = (New PolyOper(newTerm & commonDif, probInfo).simplify.last)
                com = com & newTerm & ","
            Next
        Else
            For X As Integer = 1 To (1 + complexity)
                newTerm = (New PolyOper(newTerm & "*" & newCommonDif, probInfo).simplify.last)
                com = com & newTerm & ","
            Next
        End If
        ' Each term was written with a following comma, so the final trailing comma is removed.
        com = com.TrimEnd(",")

        Return com
    End Function

    ''' <summary>
    ''' Configures a single-variable polynomial and returns it from createPolyNew. The term bounds
    ''' scale with complexity, for example 2 to 4 terms at complexity 2.
    ''' </summary>
    Private Function derivative() As String
        createAllowed(0, 1, 1)
        createAllowed(1, 10, 1)
        _numberOfVars = 1
        initVars(False)

        _maxTerms = 2 * complexity
        _minTerms = complexity
        derivative = createPolyNew(False, False, 0)
    End Function

    ''' <summary>
    ''' Returns "L[x:point,expr]", where point is a numeric draw, or "-I" or "I" when toInfinity is
    ''' set, and expr comes from simpRational(True).
    ''' </summary>
    Private Function limit(ByVal toInfinity As Boolean) As String
        defaults()
        _numberOfVars = 1
        vars.Add("x")
        If toInfinity = False Then
            Dim random As String = CStr(getRand(5))
            limit = "L[x:" & random & "," & simpRational(True) & "]"
        Else

            If getRandBool() Then
                limit = "L[x:-I," & simpRational(True) & "]"
            Else
                limit = "L[x:I," & simpRational(True) & "]"
            End If
        End If
    End Function

    ''' <summary>
    ''' Multiplies two basicNumber results as Doubles and returns the product as text. For example,
    ''' 6 and 7 give "42".
    ''' </summary>
    Private Function primeFact() As String
        Return (CDbl(basicNumber()) * CDbl(basicNumber()))
    End Function

    ''' <summary>
    ''' Both operands are created with the same two size values, so their dimensions match and the
    ''' sum is defined.
    ''' </summary>
    Private Function matrixAdd() As String
        Dim matrix1, matrix2 As Integer
        Dim totalMatrix As String

        matrix1 = getRand(complexity, 1 + complexity)
        matrix2 = getRand(complexity, complexity + 1)

        totalMatrix = "M[" & createMatrix(matrix1, matrix2, False) & "]+M[" & createMatrix(matrix1, matrix2, False) & "]"

        Return totalMatrix

    End Function

    Private Function matrixSub() As String
        Dim matrix1, matrix2 As Integer
        Dim totalMatrix As String

        matrix1 = getRand(complexity, 1 + complexity)
        matrix2 = getRand(complexity, complexity + 1)

        totalMatrix = "M[" & createMatrix(matrix1, matrix2, False) & "]-M[" & createMatrix(matrix1, matrix2, False) & "]"

        Return totalMatrix

    End Function

    ''' <summary>
    ''' The second matrix swaps the two size values, so an m-by-n matrix is followed by an n-by-m
    ''' matrix and the product is defined.
    ''' </summary>
    Private Function matrixMult() As String
        Dim matrix1, matrix2 As Integer
        Dim totalMatrix As String

        matrix1 = getRand(complexity, 1 + complexity)
        matrix2 = getRand(complexity, complexity + 1)

        totalMatrix = "M[" & createMatrix(matrix1, matrix2, False) & "]M[" & createMatrix(matrix2, matrix1, False) & "]"

        Return totalMatrix

    End Function

    ''' <summary>
    ''' Prefixes one matrix with a scalar drawn between complexity and three times complexity.
    ''' </summary>
    Private Function matrixScalar() As String
        Dim matrix1, matrix2 As Integer
        Dim totalMatrix As String

        matrix1 = getRand(complexity, 1 + complexity)
        matrix2 = getRand(complexity, complexity + 1)

        totalMatrix = getRand(complexity, 3 * complexity) & "M[" & createMatrix(matrix1, matrix2, False) & "]"

        Return totalMatrix

    End Function

    ''' <summary>
    ''' Produces a single matrix whose second size value is drawn from a higher range than the
    ''' first.
    ''' </summary>
    Private Function matrixLinalg() As String
        Dim matrix1, matrix2 As Integer
        Dim totalMatrix As String

        matrix1 = getRand(complexity + 1, 2 * complexity)
        matrix2 = getRand(complexity + 2, 3 * complexity)

        totalMatrix = "M[" & createMatrix(matrix1, matrix2, False) & "]"

        Return totalMatrix

    End Function

    Private Function transform() As String
        Dim transformTotal As String
        Dim n As Integer = r.Next(2, 6)
        transformTotal = transformation(n)

        Return transformTotal
    End Function

    ''' <summary>
    ''' Appends "_M[...]" holding a matrix built with sizes 3 and 1 after the transformation string.
    ''' </summary>
    Private Function transformPlusVector() As String
        Dim transformTotal As String
        Dim n As Integer = r.Next(2, 6)
        transformTotal = transformation(n) & "_M[" & createMatrix(3, 1, False) & "]"
        Return transformTotal
    End Function

    ''' <summary>
    ''' Returns one of four fixed transformations, each followed by a target "M[...]" vector after a
    ''' comma.
    ''' </summary>
    Private Function preImage() As String

        Dim preCount As Integer
        Dim preItem As New ArrayList
        preItem.Add("T(M[x[1]_x[2]_x[3]])=M[2x[1]-x[2]+5x[3]_-4x[1]+2x[2]-10x[3]],M[2_3]")
        preItem.Add("T(M[x[1]_x[2]_x[3]])=M[2x[1]-x[2]+5x[3]_-4x[1]+2x[2]-10x[3]],M[4_-8]")
        preItem.Add("S(M[a_b_c])=M[a-2b-c_3a-b+2c_a+b+2c],M[-2_5_3]")
        preItem.Add("S(M[a_b_c])=M[a-2b-c_3a-b+2c_a+b+2c],M[-5_5_7]")
        preCount = r.Next(0, preItem.Count - 1)
        Return preItem(preCount)

    End Function
    ''' <summary>
    ''' Chooses the list of fixed transformations by n: six entries for 2, two for 3, and one each
    ''' for 4 and 5. An index drawn from that list is then returned.
    ''' </summary>
    Private Function transformation(ByVal n As Integer) As String

        Dim transformCount As Integer
        Dim transformItem As New ArrayList
        If n = 2 Then
            transformItem.Add("T(M[x[1]_x[2]_x[3]])=M[2x[1]-x[2]+5x[3]_-4x[1]+2x[2]-10x[3]]")
            transformItem.Add("T(M[x[1]_x[2]_x[3]])=M[2x[1]+x[3]_-4x[2]]")
            transformItem.Add("T(M[x[1]_x[2]_x[3]])=M[2x[1]-x[2]+5x[3]_-4x[1]+2x[2]-10x[3]]")
            transformItem.Add("T(M[x[1]_x[2]_x[3]])=M[2x[1]-x[2]+5x[3]_-4x[1]+2x[2]-10x[3]]")
            transformItem.Add("T(M[x[1]_x[2]_x[3]])=M[2x[1]-x[2]+5x[3]_-4x[1]+2x[2]-10x[3]]")
            transformItem.Add("T(M[x[1]_x[2]_x[3]])=M[2x[1]-x[2]+5x[3]_-4x[1]+2x[2]-10x[3]]")
        ElseIf n = 3 Then
            transformItem.Add("S(M[a_b_c])=M[a-2b-c_3a-b+2c_a+b+2c]")
            transformItem.Add("S(M[a_b_c])=M[a-2b-c_3a-b+2c_a+b+2c]")

        ElseIf n = 4 Then
            transformItem.Add("T(M[x[1]_x[2]_x[3]])=M[-x[1]+x[2]-3x[3]_-x[1]+2x[2]-4x[3]_x[1]+x[2]+x[3]_2x[1]+3x[2]+x[3]]")
        ElseIf n = 5 Then
            transformItem.Add("T(M[x[1]_x[2]_x[3]])=M[-x[1]+x[2]-3x[3]_-x[1]+2x[2]-4x[3]_x[1]+x[2]+x[3]_2x[1]+3x[2]+x[3]_x[1]+2x[3]]")
        End If
        transformCount = r.Next(0, transformItem.Count - 1)
        Return transformItem(transformCount)

    End Function

    ''' <summary>
    ''' Appends "_var=value" for each variable of a random polynomial, with a sign from getPM and a
    ''' numeric draw, and regenerates if the polynomial has no variable.
    ''' </summary>
    Private Function evaluate() As String
        Dim poly As String = polynomial(False)
        Dim getVars As PolyStr = New PolyStr(poly)

        For Each varItem As String In getVars.varList()
            poly = poly & "_" & varItem & "=" & getPM() & getRand(5)
        Next

        ' The recursion retries until a polynomial with at least one variable appears. A
        ' constant-only polynomial would give nothing to substitute.
        If Not getVars.hasVariable Then
            Return evaluate()
        Else
            Return poly
        End If
    End Function

    ''' <summary>
    ''' Configures one-term, power-1 generation with no negatives and no fractions, enables four
    ''' createAllowed codes, and returns createPolyNew's result.
    ''' </summary>
    Private Function expEquation() As String
        initVars(False)
        _maxTerms = 1
        _maxPower = 1
        _noNegatives = True
        _fracProb = 0
        createAllowed(164, 1, 1)
        createAllowed(165, 1, 1)
        createAllowed(166, 1, 1)
        createAllowed(167, 1, 1)

        Return createPolyNew(False, False, 0)
    End Function

    Private Function expExpr() As String
        _numberOfVars = 1
        ' Term count is complexity minus 1, raised to 1 when that is 0. For example, complexity 1
        ' gives 1 and complexity 3 gives 2.
        _maxTerms = complexity - 1

        If _maxTerms = 0 Then
            _maxTerms = 1
        End If

        _maxPower = 1
        _noNegatives = True
        _fracProb = 0

        initVars(False)
        createAllowed(160, 1, 1)
        createAllowed(161, 1, 1)
        createAllowed(162, 1, 1)
        createAllowed(163, 1, 1)
        Return createPolyNew(False, False, 0)
    End Function

    ''' <summary>
    ''' Adds "i" to vars and sets _maxCoef to four times complexity squared, for example 16 at
    ''' complexity 2, before building a single term.
    ''' </summary>
    Private Function complexNumber() As String
        vars.Add("i")
        vars.Add("i")
        _maxCoef = (complexity ^ 2) * 4
        _maxTerms = 1
        _fracProb = 0
        _maxPower = 1

        createAllowed(172, 1, 1)
        Return createPolyNew(False, False, 0)
    End Function

    ''' <summary>
    ''' Complexity 1 enables one set of six createAllowed codes and higher complexity enables
    ''' another. _maxPower grows as twice complexity.
    ''' </summary>
    Private Function complexoper() As String
        vars.Add("i")
        vars.Add("i")
        _maxCoef = 4 * _complexity
        _maxTerms = 1
        _fracProb = 0
        _maxPower = complexity * 2

        If complexity = 1 Then
            createAllowed(126, 1, 1)
            createAllowed(127, 1, 1)
            createAllowed(128, 1, 1)
            createAllowed(129, 1, 1)
            createAllowed(130, 1, 1)
            createAllowed(131, 1, 1)

        Else
            createAllowed(132, 1, 1)
            createAllowed(133, 1, 1)
            createAllowed(134, 1, 1)
            createAllowed(135, 1, 1)
            createAllowed(136, 1, 1)
            createAllowed(137, 1, 1)

        End If


        Return createPolyNew(False, False, 0)

    End Function

    ''' <summary>
    ''' Same setup as complexoper, but with two codes at complexity 1 and four otherwise.
    ''' </summary>
    Private Function complexRational() As String
        vars.Add("i")
        vars.Add("i")
        _maxCoef = 4 * _complexity
        _maxTerms = 1
        _fracProb = 0
        _maxPower = complexity * 2

        If complexity = 1 Then
            createAllowed(138, 1, 1)
            createAllowed(139, 1, 1)

        Else
            createAllowed(140, 1, 1)
            createAllowed(141, 1, 1)
            createAllowed(142, 1, 1)
            createAllowed(143, 1, 1)

        End If


        Return createPolyNew(False, False, 0)

    End Function

    ''' <summary>
    ''' Delegates to quadraticEquationGeneral with "=" and the second flag set to True.
    ''' </summary>
    Private Function solveFactoring() As String
        Return quadraticEquationGeneral("=", True)
    End Function

    ''' <summary>
    ''' Regenerates until the shared _hasB field is set after quadraticEquationGeneral returns. This
    ''' keeps drawing until that flag is true, with no limit on attempts.
    ''' </summary>
    Function completeSq() As String
        Dim retStr As String = quadraticEquationGeneral("=", False)

        If Not _hasB Then
            Return completeSq()
        End If

        Return retStr
    End Function

    ''' <summary>
    ''' Sets polynomial generation limits by complexity before createPolyNew. Higher levels raise
    ''' power to 2, add term minimums, fix the coefficient cap at 6 or 9, and enable three more
    ''' codes.
    ''' </summary>
    Private Function basicOper() As String
        initVars(False)
        _maxCoef = 4 + _complexity
        _fracProb = 0.1
        createAllowed(81, 4, 6)
        createAllowed(82, 4, 6)
        createAllowed(83, 4, 6)
        createAllowed(84, 4, 6)

        createAllowed(0, 1, 6)

        If complexity = 1 Then
            _maxPower = 1
            _maxTerms = 2
        ElseIf complexity = 2 Then
            _maxPower = 2
            _minTerms = 3
            _maxTerms = 4
            _maxCoef = 6
            createAllowed(85, 4, 6)
            createAllowed(86, 4, 6)
            createAllowed(87, 4, 6)

        Else
            _maxPower = 2
            _minTerms = 4
            _maxTerms = 6
            _maxCoef = 9
            createAllowed(85, 4, 6)
            createAllowed(86, 4, 6)
            createAllowed(87, 4, 6)

        End If
        basicOper = createPolyNew(False, False, 0)
    End Function

    ''' <summary>
    ''' Complexity 2 allows power 3, while complexity 3 sets power back to 2 but allows more terms,
    ''' a 0.5 fraction probability and two additional codes.
    ''' </summary>
    Private Function exponent() As String
        initVars(False)
        _maxCoef = 5 * _complexity
        _minTerms = 1
        createAllowed(85, 4, 6)
        createAllowed(86, 4, 6)
        createAllowed(87, 4, 6)

        createAllowed(88, 4, 6)

        If complexity = 1 Then
            _maxPower = 1
            _maxTerms = 1
            _fracProb = 0
        ElseIf complexity = 2 Then
            _maxPower = 3
            _maxTerms = 3
            _fracProb = 0.2
        Else
            _maxPower = 2
            _maxTerms = 4
            _fracProb = 0.5
            createAllowed(0, 1, 6)
            createAllowed(1, 1, 6)
        End If
        Return createPolyNew(False, False, 0)
    End Function

End Class
