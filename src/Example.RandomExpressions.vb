' Builds random algebra problem strings (rational expressions, radicals, linear systems,
' logarithms, factored polynomials and matrices) whose shape depends on the complexity level. Most
' problem builders call defaults, set shared generation fields such as _maxCoef, _maxPower,
' _minTerms, _maxTerms, _numberOfVars, _noNegatives and _fracProb, register allowed format ids
' with createAllowed, fill vars through initVars, and finally call createPolyNew. createPolyNew
' calls createExprNew once per term. createExprNew takes a format from getFormat and has
' createTermNew fill it: uppercase letters A to H become coefficients, S becomes a radicand, i, j
' and k become variables from vars, and "!" becomes a factored form from createFactoredForm. Order
' matters: _numberOfVars must be set before initVars, and createAllowed must run before
' createPolyNew, because these steps share the vars list, the usedTypes counters and the random
' source r.
Partial Public Class Example

    '----------------------------------------------Global Variables------------------------------

#Region "Global Variables"

#End Region '----------------------------------------------------End Global Variables---------------

#Region "Geometry Problems"

    ''' <summary>
    ''' Joins `complexity` fractions with oper; the minimum is two. Each numerator is a binomial, or
    ''' a digit at complexity 1. The first denominator is a product of up to Me.complexity
    ''' binomials, and its leading binomial is kept in t. A later fraction whose denominator would
    ''' have more than one factor ends up with t alone, so that fraction shares a factor with the
    ''' first one. Trace at complexity 2: the first fraction might be "(x+4)/(simplified
    ''' (x-3)(x+5))", and a second one with cnt 2 becomes "+(x+2)/(x-3)".
    ''' </summary>
    Private Function rationalOperNew(ByVal oper As String) As String
        ' The local copy shadows the property so the loop count can be raised to 2 while
        ' Me.complexity keeps controlling factor counts and numerator form.
        Dim complexity As Integer = Me.complexity
        If Me.complexity = 1 Then complexity = 2
        Dim i2 As Integer
        Dim c As String
        Dim step1 As StepHolder
        Dim f As String
        Dim t As String
        Dim cnt As Integer
        For i2 = 1 To complexity
            c = ""
            f = ""
            ' Factor count for this denominator; at complexity 1 getRand(1,1) always returns 1.
            cnt = getRand(1, Me.complexity)
            For i = 1 To cnt 'terms in denom
                If i2 > 1 And i > 1 Then
                    c = t  'reuse existing term
                Else
                    c += "(x" & getPM() & getRand(1, 9) & ")"
                End If
                If i2 = 1 And i = 1 Then t = c
            Next
            If Me.complexity > 1 Then
                f = "(x" & getPM() & getRand(1, 9) & ")"
            Else
                f = getRand(1, 9)
            End If
            ' The denominator is expanded through PolyOper; if it yields nothing, the raw product
            ' of binomials is kept.
            step1 = New PolyOper(c, New ProblemInfo).simplify
            If step1.last <> "" Then c = "(" + step1.last + ")"
            ' The result accumulates in the implicit function variable, and only later fractions
            ' get the operator in front.
            If i2 = 1 Then
                rationalOperNew += f & "/" & c 'eg  3/(x-1)
            Else
                rationalOperNew += oper & f & "/" & c 'eg 3/(x-1) + 2/(x+1)
            End If
        Next
    End Function

    ''' <summary>
    ''' Configures the generator for each complexity level and builds one polynomial. If the result
    ''' contains no variable it calls itself again, and defaults() resets the settings on each
    ''' attempt.
    ''' </summary>
    Private Function rationalOper() As String
        'eg (3/(5x-1) + 2/(x+1))/(4/(x+1)) or 4/(x+1)
        defaults()
        ' The coefficient range grows with level, for example up to 6 at complexity 2.
        _maxCoef = 3 * _complexity



        _fracProb = 0
        _minTerms = 1

        If complexity = 1 Then
            _maxPower = 1
            _numberOfVars = 1
            _minTerms = 2
            _maxTerms = 2
            createAllowed(16, 1, 1)
            createAllowed(17, 1, 1)
            createAllowed(19, 1, 1)
            createAllowed(20, 1, 1)

        ElseIf complexity = 2 Then
            _minTerms = 2
            _maxTerms = 2
            _maxPower = 2
            createAllowed(16, 1, 2)
            createAllowed(17, 1, 2)
            createAllowed(18, 1, 2)
            createAllowed(19, 1, 2)
            createAllowed(20, 1, 2)
        Else
            _minTerms = 2
            _maxTerms = 2
            _maxPower = 2
            createAllowed(21, 1, 2)
            createAllowed(36, 1, 1)
            createAllowed(37, 1, 1)
            createAllowed(38, 1, 1)
            createAllowed(39, 1, 1)
            createAllowed(40, 1, 1)
            createAllowed(41, 1, 1)
            createAllowed(42, 1, 1)

        End If
        initVars()
        Dim ans As String = createPolyNew()
        Dim expr As New ExprStr(ans)
        ' Retries until ExprStr finds a variable; a constant answer is never returned.
        If Not expr.hasVariable Then
            Return rationalOper()
        Else
            Return ans
        End If

    End Function

    ''' <summary>
    ''' Builds a single-term expression to simplify. noInitVars lets a caller keep a vars list it
    ''' has already filled.
    ''' </summary>
    Private Function simpRational(Optional ByVal noInitVars As Boolean = False) As String  'simplify
        defaults()
        ' For example, coefficients go up to 10 at complexity 2.
        _maxCoef = 5 * _complexity

        _fracProb = 0
        _minTerms = 1
        _maxTerms = 1
        Dim extra As Integer
        If complexity = 1 Then
            _maxPower = 1
            _numberOfVars = 1
            createAllowed(101, 1, 1)
            ' Only complexity 1 sets extra, which is passed as factType. When the chosen format
            ' contains "!", createFactoredForm then uses its type 9 layout "B(Ai-C)", which has a
            ' common factor.
            extra = 9
        ElseIf complexity = 2 Then
            _maxPower = 1
            'Make both the numerator and denominator the same to simplify
            'eg (5x+3)/(25x+15)
            createAllowed(36, 1, 1)
            createAllowed(37, 1, 1)
            createAllowed(38, 1, 1)
            createAllowed(39, 1, 1)
            createAllowed(40, 1, 1)
            createAllowed(41, 1, 1)
            createAllowed(42, 1, 1)
        Else
            _maxPower = 4
            _numberOfVars = 2
            createAllowed(40, 1, 1)
            createAllowed(41, 1, 1)
            createAllowed(42, 1, 1)

        End If
        If Not noInitVars Then
            initVars()
        End If

        ' extra stays 0 at higher levels, so createFactoredForm picks a random type from 1 to 5.
        If extra > 0 Then
            Return createPolyNew(, , extra)
        Else
            Return createPolyNew()
        End If

    End Function


    ''' <summary>
    ''' Same setup pattern as simpRational, for radical-denominator problems. Here _noNegatives
    ''' makes getPM return "+" everywhere.
    ''' </summary>
    Private Function radicalDenom() As String
        defaults()
        _maxCoef = 8 * _complexity
        _fracProb = 0
        _minTerms = 1
        _maxTerms = 1
        _noNegatives = True

        If complexity = 1 Then
            _maxPower = 1
            _numberOfVars = 1
            createAllowed(44, 1, 1)
            createAllowed(45, 1, 1)
        ElseIf complexity = 2 Then
            _maxPower = 1
            createAllowed(46, 1, 1)
            createAllowed(47, 1, 1)
        Else
            _maxPower = 6
            _noNegatives = True
            createAllowed(48, 1, 1)
            createAllowed(49, 1, 1)
            createAllowed(50, 1, 1)
        End If

        initVars()
        Dim ans As String = createPolyNew()
        Return ans
    End Function

    Private Function simpRadical() As String
        defaults()
        _noNegatives = True
        _fracProb = 0
        _minTerms = 1
        _maxTerms = 1
        If complexity = 1 Then
            _maxCoef = 9
            _maxPower = 2
            _minOrder = 2
            ' With zero variables, initVars clears vars and adds none, so the level-1 radical
            ' formats get no letters.
            _numberOfVars = 0
            createAllowed(33, 1, 1)
        ElseIf complexity = 2 Then
            _maxCoef = 5
            _maxPower = 4
            _maxTerms = 2
            _numberOfVars = 2
            createAllowed(34, 1, 1)
            createAllowed(35, 1, 1)
        Else
            _maxCoef = 4
            _minTerms = 2
            _maxTerms = 3
            _maxPower = 8
            ' Three variables, drawn by getInitVar from x,y,z or a,b,c.
            _numberOfVars = 3  'xyz
            createAllowed(34, 1, 1)
            createAllowed(35, 1, 1)
        End If

        initVars()
        Dim ans As String = createPolyNew()
        Return ans
    End Function

    ''' <summary>
    ''' Two random two-variable linear equations, joined by the "&lt;N&gt;" marker and closed with
    ''' "&lt;n&gt;".
    ''' </summary>
    Private Function systems() As String
        defaults()
        _numberOfVars = 2
        _fracProb = 0
        initVars()
        Dim ans As String = linearEquationGeneral("=", 2) + "<N>" + linearEquationGeneral("=", 2) + "<n>"
        Dim expr3 As New EquationSystemStr(ans)
        ' A system that uses fewer than two distinct variables cannot be solved for both, so the
        ' function calls itself until EquationSystemStr counts at least two.
        If expr3.uniqueVariables().Count > 1 Then  'Need 2 different variables  to solve..
            Return ans
        Else
            Return systems()
        End If

    End Function
    Private Function systemsXY() As String
        defaults()
        _numberOfVars = 2
        ' Calls defaults but not initVars itself, then joins two linearEquation(True) results with
        ' the same markers as systems().
        Dim ans As String = linearEquation(True) & "<N>" & linearEquation(True) & "<n>"
        Return ans

    End Function

    ''' <summary>
    ''' Sets only these fields and does not call defaults or initVars, so any other settings and
    ''' vars stay as earlier calls left them.
    ''' </summary>
    Private Function systemsParallel() As String 'New
        'Given a line determine an equation that is  parallel
        _fracProb = 0
        _minTerms = 1
        _maxTerms = 1
        _noNegatives = True
        If complexity = 1 Then
            createAllowed(102, 1, 1)
            createAllowed(103, 1, 1)
            createAllowed(104, 1, 1)
            createAllowed(105, 1, 1)
        ElseIf complexity = 2 Then
            createAllowed(106, 1, 1)
            createAllowed(107, 1, 1)
            createAllowed(108, 1, 1)
            createAllowed(109, 1, 1)
        Else
            'general problem:
            '      2x-3y=  or 2x+3y= or1/2x -2/5y=
            '      3x       -y= 2   3x-y=2       2/3x     +4/5=
            createAllowed(110, 1, 1)
            createAllowed(111, 1, 1)
            createAllowed(112, 1, 1)
            createAllowed(113, 1, 1)
        End If
        Dim ans As String
        ' One in two: either an XY system or a polynomial built from the parallel-line formats
        ' registered above.
        If getRandBool() Then
            ans = systemsXY()
        Else
            ans = createPolyNew()
        End If
        Return ans
    End Function

    ''' <summary>
    ''' Same flow as systemsParallel, using a different set of format ids for each complexity.
    ''' </summary>
    Private Function systemsPerp() As String 'NEW
        'Given a line determine an equation that is  prependicular
        _fracProb = 0
        _minTerms = 1
        _maxTerms = 1
        _noNegatives = True
        If complexity = 1 Then
            createAllowed(114, 1, 1)
            createAllowed(115, 1, 1)
            createAllowed(116, 1, 1)
            createAllowed(117, 1, 1)
        ElseIf complexity = 2 Then
            createAllowed(118, 1, 1)
            createAllowed(119, 1, 1)
            createAllowed(120, 1, 1)
            createAllowed(121, 1, 1)

        Else
            createAllowed(122, 1, 1)
            createAllowed(123, 1, 1)
            createAllowed(124, 1, 1)
            createAllowed(125, 1, 1)

        End If
        Dim ans As String
        If getRandBool() Then
            ans = systemsXY()
        Else
            ans = createPolyNew()
        End If
        Return ans

    End Function

    ''' <summary>
    ''' Two independently generated points separated by a comma.
    ''' </summary>
    Private Function twoPoints() As String 'New
        Dim ans As String = point() + "," + point()
        Return ans

    End Function


#End Region

    '--------------------------------------------------------Logarithms ALG2--------------------------------

    Private Function simplifyLog() As String
        ' One term per complexity level; graph examples force one term below.
        _maxTerms = complexity
        _maxPower = 2
        ' Graph mode appends "x" to vars without clearing the list and skips initVars.
        If _graphExample Then
            _numberOfVars = 1
            _maxTerms = 1
            _noNegatives = True
            vars.Add("x")
        Else
            initVars()
        End If

        If complexity = 1 Then
            _maxCoef = 3
            createAllowed(144, 3, 1)
            createAllowed(145, 3, 1)

        ElseIf complexity = 2 Then
            createAllowed(144, 3, 1)
            createAllowed(145, 3, 1)
            createAllowed(146, 3, 1)
        Else
            createAllowed(145, 3, 1)
            createAllowed(146, 3, 1)
            createAllowed(147, 3, 1)

        End If
        Dim ans As String = createPolyNew()
        ' A coefficient of 1 can survive in front of "log", so "+1log(…)" is shown as "+log(…)".
        ans = ans.Replace("+1log", "+log")
        ans = ans.Replace("-1log", "-log")
        If _graphExample Then
            ans = "f(x)=" + ans
        End If
        Return ans
    End Function
    ''' <summary>
    ''' initVars runs before any field is changed here, so it uses whatever _numberOfVars is already
    ''' set.
    ''' </summary>
    Private Function expandLog() As String
        initVars()
        _fracProb = 0
        _maxTerms = complexity
        _noNegatives = True
        ' The exponent ceiling grows with level, for example 5 at complexity 2.
        _maxPower = 3 + complexity
        If complexity = 1 Then
            _maxCoef = 6
            createAllowed(144, 3, 1)
            createAllowed(145, 3, 1)
        ElseIf complexity = 2 Then
            createAllowed(144, 3, 1)
            createAllowed(145, 3, 1)
            createAllowed(146, 3, 1)
        Else
            createAllowed(145, 3, 1)
            createAllowed(146, 3, 1)
            createAllowed(147, 3, 1)
        End If
        Dim ans As String = createPolyNew()
        Return ans
    End Function

    ''' <summary>
    ''' Like expandLog, vars are filled first using the current _numberOfVars. _maxPower is then
    ''' overridden for each level.
    ''' </summary>
    Private Function logEquation() As String            'Solve for X  <format,value>(precedence,startid,count)
        initVars()
        _maxTerms = 1
        _maxPower = 2
        _noNegatives = True
        _fracProb = 0
        If complexity = 1 Then
            _maxCoef = 3
            _maxPower = 1
            '<X> Given no variable <#p0> with no log <||>
            createAllowed(150, 1, 1)
            '<X> Given <ax#p0> 'linear  approrpaite log
            createAllowed(151, 1, 1)
            createAllowed(152, 1, 1)
        ElseIf complexity = 2 Then
            _maxCoef = 5
            _maxPower = 1
            '<X> given <ax#p0,b> <a|x|#p0,b> 'linear of different log
            createAllowed(153, 1, 1)
            createAllowed(154, 1, 1)
            createAllowed(155, 1, 1)
            createAllowed(156, 1, 1)
            createAllowed(157, 1, 1)
            createAllowed(158, 1, 1)
            createAllowed(159, 1, 1)

        Else
            _maxCoef = 8
            _maxPower = 2
            createAllowed(153, 1, 1)
            createAllowed(154, 1, 1)
            createAllowed(155, 1, 1)
            createAllowed(156, 1, 1)
            createAllowed(157, 1, 1)
            createAllowed(158, 1, 1)
            createAllowed(159, 1, 1)
        End If
        Dim ans As String = createPolyNew()
        Return ans
    End Function

#Region "new functions"

    ''' <summary>
    ''' The xy mode appends x and y to the existing list. Otherwise the list is rebuilt with
    ''' _numberOfVars distinct letters and sorted, so for example a draw of y then a becomes
    ''' ["a","y"].
    ''' </summary>
    Private Sub initVars(Optional ByVal xy As Boolean = False)
        If xy Then
            vars.Add("x")
            vars.Add("y")

        Else
            vars.Clear()
            Dim i As Integer
            For i = 1 To _numberOfVars
                vars.Add(getInitVar())
            Next
            vars.Sort()
        End If
    End Sub


    ''' <summary>
    ''' Rows are separated by "_" and entries by ",". Each entry lies between 0 and _maxCoef, or is
    ''' "a±bi" when imag is set. With _maxCoef 5, createMatrix(2,2) might give "3,0_5,2".
    ''' </summary>
    Private Function createMatrix(ByVal r As Integer, ByVal c As Integer, Optional ByVal imag As Boolean = False) As String
        'createMatrix(2,2) = a,b,c,d
        Dim ii As Integer
        Dim jj As Integer
        Dim ans As String
        For ii = 1 To r
            For jj = 1 To c
                If Not imag Then
                    ans += getRand(_maxCoef) & ","
                Else
                    ans += getRand(_maxCoef) & getPM() & getRand(_maxCoef) & "i" & ","
                End If

            Next
            ' Removes the comma after each row's last entry before the row separator is added; the
            ' final separator is trimmed after the loop.
            ans = ans.TrimEnd(",")
            ans += "_"

        Next

        ans = ans.TrimEnd("_")
        Return ans

    End Function
    '------------------------------------------Master Polynomial --------------------------------------------
    '----------------------------------------------------------------------------------------------------------

    '<summary>This is the main polynomial function.  The default  is used for general expressions with integers or rational exponents

    Private Function createPolyNew(Optional ByVal abs As Boolean = False, Optional ByVal rad As Boolean = False, Optional ByVal factType As Integer = 0) As String
        ' Clears the per-format usage counters so the caps checked in getFormat apply to each new
        ' polynomial.
        Dim i As Integer
        For i = 0 To usedTypes.Count - 1
            usedTypes(i) = 0
        Next


        Dim absTermNum As Integer
        Dim radTermNum As Integer
        ' Term count is _minTerms plus 0 to (_maxTerms-_minTerms). If _maxTerms is below
        ' _minTerms, getRand returns 0 and the clamp brings the count down, for example min 2 and
        ' max 1 gives 1.
        Dim numOfTerms = getRand(0, _maxTerms - _minTerms) + _minTerms
        If numOfTerms > _maxTerms Then
            numOfTerms = _maxTerms
        End If

        ' getRand(numOfTerms) gives 0 to numOfTerms, so the chosen position ranges from 1 to
        ' numOfTerms+1.
        If abs Then absTermNum = getRand(numOfTerms) + 1
        If rad Then radTermNum = getRand(numOfTerms) + 1

        Dim term As String
        Dim ans As String    'main string to be returned
        Dim j As Integer

        For j = 1 To numOfTerms
            If absTermNum = j Then

                ' The absolute-value term is regenerated until it contains a variable, then
                ' wrapped in bars with a random sign.
                Do
                    term = createExprNew(factType)
                Loop Until New ExprStr(term).hasVariable
                ans += getPM() & "|" & term & "|"
            Else
                ans += createExprNew(factType)

            End If

        Next
        ' Terms carry their own signs, so joining them leaves pairs such as "+3x+-2", which become
        ' "+3x-2".
        ans = ans.Replace("+-", "-")
        ans = ans.Replace("-+", "-")
        ans = ans.Replace("--", "+")
        ans = ans.Replace("++", "+")
        Return ans
    End Function
    '-------------------------------------------------------createTermNew-------------------------------------
    '----------------------------------------------------------------------------------------------------------
    ' This actually creates an *Actual* polynomial term. It checks for controls such as coefficient
    ' whether the term contains vairables or not.
    '-----------

    Private Function hasVariable(ByVal format As String) As Boolean
        ' Returns True at the first lowercase ASCII letter and otherwise falls through to False.
        ' In a format this tells whether a character is a variable slot (i, j, k) rather than an
        ' uppercase coefficient slot.
        Dim ch As Char
        Dim i As Integer
        For i = 0 To format.Length - 1
            ch = format.Chars(i)
            If ch >= "a" And ch <= "z" Then
                Return True
            End If
        Next


    End Function

    ''' <summary>
    ''' Fills one random format. With probability _fracProb, and only if the term has no "/" yet, it
    ''' is divided by a positive coefficient, for example "3x^2" plus coefficient "-4" gives
    ''' "3x^2/4".
    ''' </summary>
    Private Function createExprNew(Optional ByVal factType As Integer = 0) As String
        Dim coef As String
        Dim format As String = getFormat() 'get random format for the poly expression such as aX+b
        Dim term As New TermStr(format)
        Dim curTerm As String = createTermNew(term, factType)
        ' With _fracProb 0, getRand(100) is never below 0, so no fraction is made.
        Dim isFrac As Boolean = getRandBool(_fracProb)
        If isFrac And InStr(curTerm, "/") <= 0 Then
            coef = getCoefNew(term.str, "A", False)
            Dim expr As New ExprStr(coef)
            coef = expr.absNoSign
            ' absNoSign can return an empty string, as the existing comment says for a coefficient
            ' of 1; a fresh value of at least 2 is used instead.
            If coef = "" Then 'turns out its 1x >1x
                coef = getRand(2, _maxCoef)
            End If
            curTerm = curTerm & "/" & coef

        End If
        Return curTerm
    End Function

    Private Function createTermNew(ByVal format As TermStr, Optional ByVal factType As Integer = 0) As String
        'return the appropriate term such as 3x or A(X/2)^3
        '---------------------------------------------------
        'format is a "A Format" like Ax^2 which is then populated with coefficients, exponents, variables, etc..
        'type is normally 0, except for factored forms such as "1(X-3)(X+3)" so  (A(X+B)(X+C)) which needs to be treated differently.

        Dim newFormat As String = format.str  'The starting format(eg Ax^2+Bx)

        Dim terms As String()
        Dim term As String
        Dim ch As Integer
        Dim newTerm As String
        Dim hasVar As Boolean
        ' Each coefficient letter found in the format gets one value. Replace swaps every copy of
        ' that letter, so repeated letters such as B in "(Di-B)+C(Di-B)" share the same number.
        For Each term In Split("A,B,C,D,E,F,G,H", ",")
            ch = InStr(format.str, term) ' We found a coefficient
            If ch > 0 Then
                hasVar = False
                ' InStr is 1-based, so Chars(ch) is the character right after the letter. The
                ' guard skips a letter at the end of the format, which leaves hasVar False.
                If ch <= format.str.Length - 1 Then

                    If hasVariable(format.str.Chars(ch)) Then
                        hasVar = True   'If the term is odd and has a variable
                    Else
                        hasVar = False
                    End If
                End If
                ' A coefficient directly followed by a variable slot comes from the smaller range
                ' in getCoefNew.
                newTerm = getCoefNew(format.str, term, hasVar)
                newFormat = newFormat.Replace(term, newTerm)
            End If
        Next
        'eg 3Si becomes  3(5)^2i
        If InStr(format.str, "S") <> 0 Then
            ' Radicand with a perfect-square factor: a² times b, for example a=3 and b=2 gives 18.
            Dim sqrt As String = (getRand(2, _maxCoef) ^ 2 * getRand(1, _maxCoef))
            newFormat = newFormat.Replace("S", sqrt)
        End If
        'At this point we have the overall format replace with the coeffeicents or terms
        'we place corresponding vars and exponents such as 5xy^3.  We are going through
        'each format to see if it qualifies.  A subject term must contain the variable and also
        'nott exceed the amount of variables permitted
        Dim coefs As String
        Dim curExpr As String      'keeps track of the tramsformed string
        coefs = ""
        terms = Split("i,j,k", ",")

        ' Each variable slot takes a random letter from vars that coefs, the string of letters
        ' already used, does not contain. The search gives up after 50 draws.
        For Each term In terms
            If InStr(format.str, term) > 0 Then
                Dim cnt As Integer

                Do                  'variable is already used, try again
                    newTerm = getVar() 'get random variable
                    If coefs.Length = _numberOfVars Then Exit Do
                    cnt = cnt + 1

                Loop Until InStr(coefs, newTerm) <= 0 Or cnt > 50
                ' Once as many letters are used as _numberOfVars allows, further slots become
                ' empty. With one variable, "Ai+Bj" then yields a variable term plus a constant.
                If coefs.Length = _numberOfVars Then newTerm = ""

                coefs = coefs & newTerm

                ' Exponents are added only when powers above 1 are allowed, and getPower may still
                ' return "" for a power of 1.
                If _maxPower > 1 And newTerm <> "" Then newTerm = newTerm & getPower()
                newFormat = newFormat.Replace(term, newTerm)
                ' A unit coefficient is removed in front of the variable, for example "+1x^2^"
                ' becomes "+x^2^".
                If newTerm <> "" Then newFormat = newFormat.Replace("-1" & newTerm, "-" & newTerm)
                If newTerm <> "" Then newFormat = newFormat.Replace("+1" & newTerm, "+" & newTerm)
            End If
        Next

        ' getCoefNew shortens ±1 to a bare sign. Where that sign lands before "/" or ")" or at the
        ' end, the 1 is restored. Signs right after "/" are removed, so denominators carry no sign.
        curExpr = newFormat.Replace("/-", "/").Replace("/+", "/").Replace("-/", "-1/").Replace("+/", "+1/")
        curExpr = curExpr.Replace("-)", "-1)").Replace("+)", "+1)") '-1s added before terms
        ' A shortened coefficient at the very end of the string gets its 1 back, for example
        ' "...-" becomes "...-1".
        If curExpr.EndsWith("-") Or curExpr.EndsWith("+") Then curExpr &= "1"
        curExpr = curExpr.Replace("~+", "~")
        ' A single pass over each doubled-sign pair left by signed coefficients.
        curExpr = curExpr.Replace("++", "+").Replace("+-", "-").Replace("-+", "-").Replace("--", "+")
        'eg coefficient can be 1x to 1x and we are not prepredto show exponents and the coefficeint need to be taken out. Simplify
        If InStr(curExpr, "!") > 0 Then
            ' "!" in a format is a slot for a whole factored form, and factType is passed on to
            ' choose its layout.
            Dim c As String = createFactoredForm(factType)

            curExpr = curExpr.Replace("!", c)
        End If

        ' A sign right after an opening absolute-value bar is dropped, for example "|+3x|" becomes
        ' "|3x|".
        curExpr = curExpr.Replace("|+", "|")
        Return curExpr

    End Function

    ''' <summary>
    ''' Fills a pattern-based factored layout through createTermNew, then expands it with PolyOper
    ''' unless noSimp is set. It returns the expansion, or the unexpanded fill if the expansion is
    ''' empty. Trace for type 2 at complexity 1 with x in vars: "(i+A)(i-B)" becomes "(x+3)(x-5)"
    ''' and is then expanded. It also records in _hasB and _bIsNegative whether the expression at
    ''' index 1 of the result has a variable and whether it is negative.
    ''' </summary>
    Private Function createFactoredForm(ByVal type As Integer, Optional ByVal noSimp As Boolean = False) As String
        '(Ax+b)(Cx+d)
        'Ex: x^2-5x+6= (x-3)(x-2)
        'Ex: x^2+5x+6=(x+3)(x+2)

        Dim format As String
        ' Some branches force _noNegatives True so the signs written in the pattern are the only
        ' ones. The saved value is restored at the end, but _maxPower changes made below are not
        ' restored.
        Dim saveNoNeg As Boolean = _noNegatives

        'Could run into a->-a, etc.
        If type = 0 Then
            ' getRand(4) gives 0 to 4, so type 0 becomes 1 to 5. Types 6 to 11 are used only when
            ' a caller passes them.
            type = getRand(4) + 1  'x^2+5x-6=(x+6)(x-1)
        End If
        If type = 1 Then
            If complexity = 1 Then  '(x+1)(x+2)  TYPE A
                format = "(i+A)(i+B)"
            ElseIf complexity = 2 Then
                format = "(Di+A)(Ci+B)"
            Else
                format = "(Dij+Ak)(Cij+Bk)"
            End If

        ElseIf type = 2 Then '(x+2)(x-7)   TYPE B
            If complexity = 1 Then
                format = "(i+A)(i-B)"
            ElseIf complexity = 2 Then
                format = "(Di+A)(Ci-B)"
            Else
                format = "(Dij+Ak)(Cij-Bk)"
            End If

        ElseIf type = 3 Then '(x-3)(x+2)
            If complexity = 1 Then
                format = "(i-A)(i+B)"
            ElseIf complexity = 2 Then
                format = "(Di-A)(Ci+B)"
            Else
                format = "(Dij-Ak)(Cij+Bk)"
            End If

        ElseIf type = 4 Then '(x-2)(x-1)
            If complexity = 1 Then
                format = "(i-A)(i-B)"
            ElseIf complexity = 2 Then
                format = "(Di-A)(Ci-B)"
            Else
                format = "(Dij-Ak)(Cij-Bk)"
            End If

        ElseIf type = 5 Then '(x+2)(x+1)
            If complexity = 1 Then
                format = "(i+A)(i+B)"
            ElseIf complexity = 2 Then
                format = "(Di+A)(Ci+B)"
            Else
                format = "(Dij+Ak)(Cij+Bk)"
            End If

        ElseIf type = 6 Then '(ax+b)(ax-b) Diff of squares
            ' Difference-of-squares layouts limit exponents so the squared pieces stay simple.
            If complexity = 1 Then
                _maxPower = 1
                format = "i^2^-(B)^2^" 'no X coefficients
            ElseIf complexity = 2 Then
                _maxPower = 1
                format = "(Ai)^2^-(B)^2^"
            Else
                _maxPower = 3
                format = "(Aij)^2^-(Bk)^2^"
            End If

        ElseIf type = 10 Then 'perfect square trinomial
            If complexity = 1 Then
                _maxPower = 1
                format = "(i+A)^2^"
            ElseIf complexity = 2 Then
                _maxPower = 1
                format = "(Bi+A)^2^"
            Else
                _maxPower = 3
                format = "(Aij+Bk)^2^"
            End If

        ElseIf type = 7 Then
            'Sum of cubes (A^3+B^3)=(A+B)(A^2-AB+B^2)
            _noNegatives = True
            ' Sum-of-cubes layouts. _noNegatives keeps B positive so the "+" in the pattern holds.
            If complexity = 1 Then
                _maxPower = 1
                format = "(i^3^+(B)^3^)" '"(x+1)(x^2-x+1)"
            ElseIf complexity = 2 Then
                format = "(Ai)^3^+(B)^3^" '"(2x+3)(4x^2-6x+9)"
                _maxPower = 1
            Else
                format = "(Aij)^3^+(Bk)^3^"
                _maxPower = 3

            End If

        ElseIf type = 8 Then
            'difference of cubes (A^3 - B^3) = (A-B)(A^2+AB+B^2)
            _noNegatives = True
            If complexity = 1 Then
                _maxPower = 1
                format = "(i^3^-(B)^3^)"
            ElseIf complexity = 2 Then
                format = "(Ai)^3^-(B)^3^"
                _maxPower = 1
            Else
                format = "(Aij)^3^-(Bk)^3^"
                _maxPower = 3

            End If

        ElseIf type = 9 Then
            'Factor out GCF. maxPower should be adjusted  ' A could be positive or negative B is unknown
            _noNegatives = True
            If _complexity = 1 Then
                format = "B(Ai-C)"
            ElseIf _complexity = 2 Then
                format = "Bi(Aj-C)"
            ElseIf _complexity = 3 Then
                format = "Bki(Aij-Ck)"
            End If
        ElseIf type = 11 Then 'Factor by grouping. Sometimes
            ' Each repeated letter gets one value, so the grouped binomial appears twice
            ' identically, for example "x^2(x-4)+3(x-4)".
            _noNegatives = True
            _maxPower = 1
            If _complexity = 1 Then
                format = "i^2^(i-B)+C(i-B)"
            ElseIf _complexity = 2 Then
                format = "Ai^2^(Di-B)+C(Di-B)"
            ElseIf _complexity = 3 Then
                format = "Ai^2^k(Dij-B)+C(Dij-B)"
            End If
        End If

        'If we find a variable equal to B then we know that the polynomial form should be (x+b) and run into x+b+c form
        'eg x^2-5x+6=(x-2)(x-3)
        Dim expand As String = createTermNew(New TermStr(format))
        ' A second sign cleanup on the filled pattern before it is simplified.
        expand = expand.Replace("++", "+").Replace("+-", "-").Replace("--", "+").Replace("-+", "-")
        Dim simplify As StepHolder = New StepHolder(Nothing)
        If Not noSimp Then
            simplify = New PolyOper(expand, probInfo).simplify 'factor means we are not expanding , only bringing down to one x
        End If

        ' With noSimp, simplify.last is read from an empty StepHolder, so the fallback at the end
        ' returns expand.
        Dim step1 As PolyStr = New PolyStr(simplify.last)
        If step1.getExpr(1).hasVariable Then
            _bIsNegative = step1.getExpr(1).isNegative
            _hasB = True
        Else
            _hasB = False
            _bIsNegative = False
        End If
        _noNegatives = saveNoNeg

        If simplify.last = "" Then
            Return expand
        Else
            Return simplify.last
        End If

    End Function

    ''' <summary>
    ''' Takes a type from 1 to 4 when given 0 and builds an expanded factored form. It then groups
    ''' two distinct random terms with createPreSimpForm and appends the other terms unchanged.
    ''' </summary>
    Private Function createPolyFactored(ByVal type As Integer) As String
        'Grouped to look like (ax2-b) and (cx-d) in final form to be easily factored
        'Returns a intermediate form such as (aX+b)(cX+d)

        If type = 0 Then type = getRand(1, 4)
        '(Ax+B)(Cx+D) then ax^2+bx+cx+d and (ax2+cx)+(bx+d)


        '(Ax+B)(Cx+D)
        Dim t1 As String 'two terms
        Dim t2 As String
        Dim factored As String = createFactoredForm(type)

        Dim po As PolyStr = New PolyStr(factored) 'get factored form terms
        ' Indices are zero-based, and ex.id is compared against them. The loop below needs at
        ' least two terms, or no second index can differ.
        Dim t1Index As Integer = getRand(1, po.numberOfTerms) - 1  'Get two random unique terms
        Dim t2Index As Integer
        Do
            t2Index = getRand(1, po.numberOfTerms) - 1
        Loop While t2Index = t1Index
        Dim t3 As String 'the other terms that are not the two chosed

        Dim ex As ExprStr
        For Each ex In po.getExprAll
            If ex.id = t1Index Then
                t1 = ex.str        'We found one of the two chosen terms
            ElseIf ex.id = t2Index Then
                t2 = ex.str        'We found the other to of the two chosen terms
            Else
                t3 += ex.str       'The other expression (for example could be +1 or -34x
            End If

        Next

        factored = createPreSimpForm(t1, t2) + t3
        Return factored
    End Function

    ''' <summary>
    ''' Tries to factor a GCF out of the two chosen terms. If that gives nothing, each term is split
    ''' into an equivalent pair by splitTerm.
    ''' </summary>
    Private Function createPreSimpForm(ByVal t1 As String, ByVal t2 As String) As String
        Dim preSimp As String = t1 + t2
        Dim simplify As StepHolder = New SimplePolyOper(t1 + t2, probInfo, False, False, False, False, False, False, False, False, False, False, False, False).factorGCF(False, False, "", False, False, "")
        If simplify.last <> "" Then
            preSimp = simplify.last
        Else
            preSimp = splitTerm(t1) + splitTerm(t2)
        End If
        Return preSimp
    End Function
    ''' <summary>
    ''' Coefficients above 3 are rewritten as one of three equivalent forms; smaller ones are
    ''' returned unchanged.
    ''' </summary>
    Private Function splitTerm(ByVal t1 As String) As String
        Dim ran As Integer = getRand(0, 2)
        Dim add As Integer
        Dim rest As Integer
        Dim ans As String
        Dim t As New TermStr(t1)
        Dim value As Integer = CInt(t.value.ToDouble)
        If value > 3 Then

            ' Sum split, for example 7x with add 2 gives "+5x+2x".
            If ran = 0 Then 'A + B + Cx
                add = getRand(1, value - 2)
                rest = value - add
                ans = "+" & rest & t.vars & "+" & add & t.vars

            ElseIf ran = 1 Then
                ' Difference split, for example 7x with add 2 gives "+9x-2x".
                add = getRand(1, value - 2)
                rest = value + add
                ans = "+" & rest & t.vars & "-" & add & t.vars

            ElseIf ran = 2 Then
                ' The loop ends on the largest proper divisor. For 12 that is i=6, so mult=2 and
                ' original=6, giving "+6x*2". A prime such as 7 keeps mult 1 and returns the term
                ' unchanged.
                Dim mult As Integer = 1
                Dim original As Integer
                For i = 2 To value - 1
                    If CInt(value / i) = value / i Then
                        mult = CInt(value / i)
                        original = i
                    End If
                Next
                original = value \ mult

                If mult <> "1" Then
                    If t.isNegative Then
                        ans = "-" & original & t.vars & "*" & mult
                    Else
                        ans = "+" & original & t.vars & "*" & mult
                    End If
                Else
                    ans = t.str
                End If
            End If
        Else
            ans = t1
        End If
        Return ans

    End Function
    ''' <summary>
    ''' Variable coefficients come from 1 to _maxCoef/3, rounded to an integer, for example 1 to 3
    ''' when _maxCoef is 9. Constant coefficients come from 2 to _maxCoef. Every result carries a
    ''' sign from getPM.
    ''' </summary>
    Private Function getCoefNew(ByVal curTerm As String, ByVal ch As String, ByVal hasVar As Boolean) As String
        Dim coef As String
        If hasVar Then
            coef = getPM() & getRand(1, _maxCoef / 3)  'verify minimum of two when new term called
        Else
            coef = getPM() & getRand(2, _maxCoef)
        End If

        ' A ±1 is shortened to a bare sign unless the whole format is just this letter, where the
        ' 1 has to stay visible.
        If curTerm <> ch Then
            If coef = "-1" Then
                coef = "-"
            ElseIf coef = "+1" Then
                coef = "+"
            End If

        End If
        Return coef
    End Function

    ''' <summary>
    ''' Picks a random allowed format and retries while that format has reached its usage cap. After
    ''' more than 100 draws the last pick is used anyway. The use is counted, and the format string
    ''' is looked up through the allowed type id.
    ''' </summary>
    Private Function getFormat() As String

        Dim index As Integer
        Dim i As Integer
        Do
            i = i + 1
            index = getRand(0, _allowedTypes.Count - 1)

        Loop Until usedTypes(index) < _maxForAllowedTypes(index) Or i > 100
        usedTypes(index) += 1

        Return formats(_allowedTypes(index))

    End Function
    Private Function getPower() As String
        Dim ep As String
        Dim mp As Integer = _maxPower
        If mp > _maxPower Then mp = _maxPower
        ' Negative exponents appear only when _allowNegExp is -1. Exponents are wrapped in carets,
        ' for example "^+3^".
        If _allowNegExp = -1 Then
            ep = "^" & getPM() & getRand(1, mp) & "^"
        Else 'only + exponents
            ep = "^" & "+" & getRand(1, mp) & "^"
        End If
        ' An exponent of +1 is dropped, so _maxPower 1 with positive exponents always gives "".
        If ep = "^+1^" Then ep = ""
        Return ep

    End Function

#End Region

#Region "Global Functions"
    ''' <summary>
    ''' getRand(1) gives 0 or 1, so this is True one time in two.
    ''' </summary>
    Private Function getRandBool() As Boolean
        Dim ans As Integer
        ans = getRand(1)
        If ans = 0 Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' getRand(100) spans 101 values, so for example 0.5 is True for 0 to 49. 0 is never True, and
    ''' 1 is True for 100 of 101 values.
    ''' </summary>
    Private Function getRandBool(ByVal percentTrue As Single) As Boolean
        Dim ans As Integer
        ans = getRand(100)
        If ans < (percentTrue * 100) Then
            Return True
        Else
            Return False
        End If

    End Function


    Private Function getRand(ByVal max As Integer) As Integer

        Return getRand(0, max)

    End Function
    ''' <summary>
    ''' Both bounds are inclusive, since Random.Next excludes its upper bound. When max is not above
    ''' min, min is returned, for example getRand(5,3) gives 5.
    ''' </summary>
    Private Function getRand(ByVal min As Integer, ByVal max As Integer) As Integer
        If max <= min Then Return min
        Dim ans As Integer = r.Next(min, max + 1)
        Return ans

    End Function
    ''' <summary>
    ''' Uses the VB Rnd generator, not the shared r instance.
    ''' </summary>
    Private Function getRandProb() As Single

        Return Rnd()
    End Function

    ''' <summary>
    ''' Inclusive 0 to max, without the max&lt;=min guard of getRand.
    ''' </summary>
    Private Function getBasicRand(ByVal max As Integer) As Integer
        Return r.Next(0, max + 1)
    End Function

    ''' <summary>
    ''' Each call picks a letter group at random, stored in _group, then a letter from the first
    ''' three of that group: x,y,z or a,b,c. The loop redraws until the letter is not already in
    ''' vars, so one list can mix groups.
    ''' </summary>
    Private Function getInitVar() As String
        If getRandBool() Then
            _group = "x"
        Else
            _group = "a"
        End If

        Dim v As String
        Do
            v = Chr(getBasicRand(2) + Asc(_group))
        Loop Until Not vars.Contains(v) Or vars.Count = 0
        Return v
    End Function

    ''' <summary>
    ''' Random element of vars; repeats are possible, and callers such as createTermNew reject them.
    ''' </summary>
    Private Function getVar() As String
        Dim ans As String
        ans = vars(getBasicRand(vars.Count - 1))
        Return ans
    End Function


    ''' <summary>
    ''' `And` evaluates both operands, so a random draw is used even when _noNegatives forces "+".
    ''' </summary>
    Private Function getPM() As String
        If getRandBool() And Not _noNegatives Then
            Return "-"
        Else
            Return "+"
        End If

    End Function


#End Region '--------------------Global Functions-----------------------------------------------

End Class
