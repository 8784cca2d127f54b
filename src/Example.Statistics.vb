' Builds random problem strings for statistics, arithmetic, precalculus, calculus, geometry and
' polynomial tasks, each returned in a compact text notation. The statistics helpers form a chain:
' a mean is generated first as a "name=value" string, then EquationStr pulls out its right side to
' scale the standard deviation and the x-range, so the mean must exist before the helpers that
' depend on it are called. Most numeric choices come from getRand or Rnd scaled by the shared
' complexity field. Pieces are joined with commas, underscores or bracketed "G[...]" tables.
' Several methods change shared fields (drawType, _ptProb, _noNegatives, _allowedTypes,
' complexity) that remain set after they return.
Partial Public Class Example

#Region "Parametric and Polar tasks"
    Public Sub generatePT()
        ' The flag is set before generate runs so generate can see it; it is not cleared here and
        ' stays True afterward.
        _ptProb = True
        exampleProb = generate()
    End Sub
#End Region

#Region "Stats tasks"
    Public Function probZnonStd() As String
        ' The result has the form "mu=m,sigma=s,range", and the range is built from the numeric
        ' parts of the other two strings.
        Dim xb, sd, range As String
        xb = getmu()
        sd = getsd(New EquationStr(xb).rightSide.str)
        range = getRange(New EquationStr(xb).rightSide.str, New EquationStr(sd).rightSide.str)
        Return xb & "," & sd & "," & range
    End Function

    ''' Returns problem string for problems asking to use Central Limit Theorem to calculate
    ''' Equation is always the mean of a sampling distribution
    Public Function clt() As String
        ' The standard deviation uses the large multiplier range, and n is drawn from 31 to 39, so
        ' every sample size is above 30.
        Dim xb, sdLarge, n, range As String
        xb = getmean()
        sdLarge = getsd(New EquationStr(xb).rightSide.str, True)
        n = "n=" & getRand(31, 39)
        range = getRange(New EquationStr(xb).rightSide.str, New EquationStr(sdLarge).rightSide.str)
        Return xb & "," & sdLarge & "," & n & "," & range
    End Function
#End Region

#Region "Addition tasks"

    ''' <summary>
    ''' Wraps drawType, the same field that the angle-drawing methods set to True.
    ''' </summary>
    Public Property isDrawMode() As Boolean
        Get
            Return drawType
        End Get
        Set(ByVal value As Boolean)
            drawType = value
        End Set
    End Property

    Private Function permutation() As String
        ' Both ends scale with complexity; at complexity 2, n falls between 3 and 10, and r is
        ' then drawn from 2 up to n-1, so r stays below n.
        Dim n As Integer = getRand(complexity * 3 - 3, complexity * 5)
        Dim r As Integer = getRand(2, n - 1)
        Return n & "P" & r
    End Function
    Private Function combination() As String
        Dim n As Integer = getRand(complexity * 3 - 3, complexity * 5)
        Dim r As Integer = getRand(2, n - 1)
        Return n & "C" & r
    End Function
    Private Function areaDist() As String
        Dim xb, sd, range As String
        ' Removing "xbar" turns "muxbar=12.5" into "mu=12.5", so the output is labeled as a
        ' population mean.
        xb = getmean().Replace("xbar", "")
        sd = getsd(xb)
        Return xb & "," & sd & "," & getRange(New EquationStr(xb).rightSide.str, New EquationStr(sd).rightSide.str)
    End Function
    ''' <summary>
    ''' Builds a two-row table "G[x,a1,...,ak_y,b1,...,bk]" with k values in each row, where the x
    ''' values and y values come from separate random bands.
    ''' </summary>
    Private Function table() As String
        Dim sumup As String = "G["
        ' Each band starts at complexity times 2 to 10 and is widened by another such step; at
        ' complexity 1, min could be 4 and max 4 to 14.
        Dim min As Integer = complexity * getRand(2, 10)
        Dim max As Integer = min + complexity * getRand(2, 10)
        Dim min2 As Integer = complexity * getRand(2, 10)
        Dim max2 As Integer = min2 + complexity * getRand(2, 10)
        ' The row length grows on both sides with complexity; complexity 2 gives 4 to 10 values.
        Dim numTerms As Integer = getRand(6 - complexity, 8 + complexity)
        Dim i As Integer
        'print x values
        sumup &= "x,"
        For i = 1 To numTerms
            sumup &= getRand(min, max) & ","
        Next
        ' Removes the trailing comma before the "_y," separator is added.
        sumup = sumup.TrimEnd(",")
        sumup &= "_y,"
        For i = 1 To numTerms
            sumup &= getRand(min2, max2) & ","
        Next
        sumup = sumup.TrimEnd(",") & "]"
        Return sumup
    End Function
    ''' <summary>
    ''' Builds f(x) as x raised to an even multiple of 2 or to a multiple of 3, with an optional
    ''' signed constant added.
    ''' </summary>
    Private Function oddEven() As String
        Dim sumup As String
        If getRandBool() Then
            ' The caret pair brackets the exponent, so at complexity 2 the exponent is one of 2,
            ' 4, 6 or 8.
            sumup = "x^" & getRand(1, complexity * 2) * 2 & "^"    'x^{2n}
        Else
            sumup = "x^" & getRand(1, complexity) * 3 & "^"    'x^{3n}
        End If
        If getRandBool() Then
            sumup &= getPM() & getRand(1, 9)
        End If
        Return "f(x)=" & sumup

    End Function
    Private Function setPlusVector() As String
        ' The dimension is drawn from 3 up; a draw of 4 is moved to 3, so a 4-wide set never
        ' appears.
        Dim dimension As Integer = getRand(3, 6)
        If dimension = 4 Then dimension = 3 'make sure we dont have a 4x4 matrix in set for plus vector
        ' The vectorSet text is relabeled from B to C and its "S=" prefix is dropped before a
        ' column matrix of the same height is appended after "_M[".
        Dim sumup As String = vectorSet(dimension).Replace("B", "C").Replace("S=", "")
        sumup &= "_M[" & createMatrix(dimension, 1, False) & "]"
        Return sumup
    End Function
    ''' <summary>
    ''' Builds a discrete probability table "G[x,...,_P(x),...]" whose probabilities add up to the
    ''' whole, with x values that rise from left to right.
    ''' </summary>
    Private Function distrib() As String
        Dim RandomP As Single
        Dim s As String
        Dim total As Single = 1
        Dim prob As New ArrayList
        Dim termRand As New ArrayList
        ' Assigning to Integer rounds the product, so the first x value lies between 0 and 10
        ' times complexity.
        Dim numerator As Integer = Rnd() * 10 * complexity
        ' Each draw is rounded to one decimal between 0 and 0.4, and it is kept only if it is at
        ' least 0.1 and no larger than what remains; for example, after 0.4 and 0.3 are accepted,
        ' about 0.3 remains and drawing continues until at most 0.2 is left.
        Do While total > 0.2
            RandomP = CSng(Math.Round(Rnd() * 0.4, 1))
            If RandomP >= 0.1 And RandomP <= total Then

                termRand.Add(numerator)
                prob.Add(RandomP)

                ' Each accepted value moves x up by 1 to 4 times complexity plus 1, so the x
                ' values strictly increase.
                numerator += CInt(Rnd() * 4 * complexity + 1)
                total = total - RandomP
            End If
        Loop
        ' What remains becomes the last probability, so the column sums to one; a remainder below
        ' 0.1 is not added.
        If total >= 0.1 Then
            termRand.Add(numerator)
            prob.Add(total)
        End If
        s = "G[x,"
        ' Each stored Integer is converted to text as it is assigned to the String loop variable.
        For Each t As String In termRand
            s &= t & ","
        Next
        s = s.TrimEnd(",") & "_P(x),"

        For Each p As String In prob
            s &= p & ","
        Next
        s = s.TrimEnd(",") & "]"
        Return s
    End Function

    Private Function num() As String
        ' Operands run from 100 to 1000 times complexity.
        Return getRand(complexity * 100, complexity * 1000)
    End Function
    Private Function addition() As String
        Return num() & "+" & num()
    End Function
    Private Function subtraction() As String
        Dim Num1 As String = num()
        ' The second operand is at most Num1 minus 10, so the difference is never negative.
        Return Num1 & "-" & getRand(10, Num1 - 10)
    End Function
    Private Function multiplication() As String
        Return num() & "*" & num()
    End Function

#End Region

#Region "Precalc Tasks"
    Private Function slopeYint() As String
        Dim m, b As Integer
        m = getRand(10)
        b = getRand(10)
        Return "m=" & m & "_b=" & b
    End Function
    Private Function division() As String
        Dim num1 As String = num()
        ' The "{" marks the divisor, which is capped at one fifth of the dividend, so the quotient
        ' is at least 5.
        Dim num2 As String = num1 & "{" & getRand(10, num1 / 5)
        Return num2
    End Function
    Private Function diffQuotient() As String
        Dim problem = ""
        ' A function is simplified and drawn again until the result still contains a variable;
        ' when simplify produces no final step, the unsimplified text is kept.
        Do
            problem = createFunction()
            Dim step1 As StepHolder = New PolyOper(New EquationStr(problem).rightSide.str, probInfo).simplify()
            If step1.last <> "" Then
                problem = step1.last
            End If
        Loop Until New ExprStr(problem).hasVariable
        Return "f(x)=" & problem
    End Function

#End Region

#Region "Methods to create statistics problems"
    Private Function sigman() As String
        Return getN(False) & "," & getsd(Rnd() * complexity * 10)
    End Function
    Private Function tvalueConf() As String
        ' A small sample of 10 to 29 is drawn, and its "n" label is replaced with "v".
        Dim problem As String = getN(True).Replace("n", "v") & "," & geta()
        Return problem
    End Function
    Private Function claimMean(ByVal twoTails As Boolean, ByVal small As Boolean) As String
        Dim xb, n, sd, s, claim As String
        xb = getxb()
        Dim e As New EquationStr(xb)
        If twoTails = False Then
            ' Each direction is chosen with roughly equal odds; a two-tailed claim always uses
            ' "=".
            If Rnd() * 10 > 5 Then
                ' The claimed value is 90% to 100% of the sample mean; for example, xbar=20 with a
                ' factor of 0.95 gives "muxbar>19".
                claim = "muxbar>" & Math.Round(e.rightSide.str * (Rnd() * 0.1 + 0.9), 2)
            Else
                claim = "muxbar<" & Math.Round(e.rightSide.str * (Rnd() * 0.1 + 0.9), 2)
            End If
        Else
            claim = "muxbar=" & Math.Round(e.rightSide.str * (Rnd() * 0.1 + 0.9), 2)
        End If

        ' The deviation is computed from the sample mean and relabeled as the standard deviation
        ' of the sample mean.
        sd = getsd(e.rightSide.str).Replace("sigma", "sigmaxbar")
        If small = True Then
            n = getN(True)
        Else
            n = getN(False)
        End If
        s = geta()
        ' The fields appear in a fixed order: mean, claim, deviation, sample size, alpha.
        Return xb & "," & claim & "," & sd & "," & n & "," & s

    End Function

    ''' <summary>
    ''' There is no declared return type, so the result is an Object holding a Single rounded to two
    ''' decimals between min and max.
    ''' </summary>
    Private Function getRandDec(ByVal min As Single, ByVal max As Single)

        Dim num As Single = Math.Round(Rnd() * (max - min) + min, 2)
        Return num

    End Function

    Private Function probZscore() As String

        ' Picks one of five forms. Forms 0 and 1 produce the same strict two-sided interval, so
        ' that shape appears twice as often as each of the others.
        Dim type As Integer = Int(Rnd() * 5)
        Dim problem As String
        If type = 0 Then
            problem = getRandDec(-3, 0) & "<z<" & getRandDec(0, 3)
        ElseIf type = 1 Then
            problem = getRandDec(-3, 0) & "<z<" & getRandDec(0, 3)
        ElseIf type = 2 Then
            problem = getRandDec(-2, 1) & "<z<=" & getRandDec(1, 3)
        ElseIf type = 3 Then
            problem = getRandDec(-3, 0) & "<=z<" & getRandDec(0, 3)
        ElseIf type = 4 Then
            problem = getRandDec(0, 1) & "<=z<=" & getRandDec(1, 3)
        End If

        Return problem
    End Function

    Private Function usx() As String
        Dim mu As String = getmu()
        Dim Fmu As Double = New EquationStr(mu).rightSide.str
        Dim sigma As String = getsd(mu)
        Dim Fsigma As Double = New EquationStr(sigma).rightSide.str

        ' x falls within complexity standard deviations of mu; for example, mu=50, sigma=12.1 and
        ' complexity 2 give bounds 25.8 to 74.2.
        Dim x As String = getRand(Fmu - Fsigma * complexity, Fmu + Fsigma * complexity)
        Return mu & "," & sigma & ",x=" & x
    End Function
    Private Function sampleSize() As String
        Dim xb As String = getxb()
        Return getE(xb) & "," & getsd(xb) & "," & geta()
    End Function
    ''' <summary>
    ''' Uses 5% of the sample mean, rounded to two decimals, so xbar=40 gives E=2.
    ''' </summary>
    Private Function getE(ByVal xb As String) As String
        Return "E=" & Math.Round(CSng(New EquationStr(xb).rightSide.str) * 0.05, 2)
    End Function
    ''' <summary>
    ''' Small samples run from 10 to 29 and large ones from 31 upward, so 30 is never produced.
    ''' </summary>
    Private Function getN(ByVal small As Boolean) As String
        Dim n As String
        If small = True Then
            n = "n=" & getRand(10, 29)
        Else
            n = "n=" & getRand(31, 50 * complexity)
        End If
        Return n
    End Function
    Private Function getxb() As String
        ' Dividing by 100 gives a value from 0.1 up to 10 times complexity squared; at complexity
        ' 2 the largest is 40. getmu and getmean use the same formula and differ only in the
        ' label.
        Dim xb As String = getRand(10, 1000 * complexity ^ 2) / 100
        Return "xbar=" & xb
    End Function

    Private Function getmu() As String
        Dim xb As String = getRand(10, 1000 * complexity ^ 2) / 100
        Return "mu=" & xb
    End Function

    Private Function getmean() As String
        Dim xb As String = getRand(10, 1000 * complexity ^ 2) / 100
        Return "muxbar=" & xb
    End Function
    ''' <summary>
    ''' Sigma is k times 0.121 times the mean, with k from 1 to 4, or 1 to 5 when large; a mean of
    ''' 20 with k=3 gives sigma=7.26.
    ''' </summary>
    Private Function getsd(ByVal xb As String, Optional ByVal large As Boolean = False) As String
        Dim s As String
        If large = True Then
            s = "sigma=" & Math.Round(getRand(1, 5) * 0.121 * (New EquationStr(xb).rightSide.str), 2)
        Else
            s = "sigma=" & Math.Round(getRand(1, 4) * 0.121 * (New EquationStr(xb).rightSide.str), 2)
        End If
        Return s
    End Function


    ''' <summary>
    ''' Both arguments are numeric strings, and they are converted implicitly when used in
    ''' arithmetic.
    ''' </summary>
    Private Function getRange(ByVal xb As String, ByVal s As String) As String
        Dim rand As Integer = Int(Rnd() * 3)
        ' Using a third of sigma keeps the bounds near the mean; xb=30, s=9 and complexity 2 give
        ' a window of 24 to 36.
        s = s / 3
        If rand = 0 Then 'unbounded region
            Return "x>" & getRandDec(xb - s * complexity, xb + s * complexity)
        ElseIf rand = 1 Then 'bounded region
            ' The lower bound is drawn below the mean and the upper bound above it, so the
            ' interval always contains the mean.
            Return getRandDec(xb - s * complexity, xb) & "<x<" & getRandDec(xb, xb + s * complexity)
        ElseIf rand = 2 Then 'unbounded region
            Return "x<" & getRandDec(xb - s * complexity, xb + s * complexity)
        End If
    End Function
    Private Function approxBinomial() As String
        Dim n As String = getN(True)

        ' p is rounded to two decimals between 0 and 1, and x is n scaled by a fresh random
        ' fraction, so x lies between 0 and n.
        Dim p As String = Math.Round(Rnd(), 2)
        Dim q As Single
        q = Math.Round(CSng(New EquationStr(n).rightSide.str) * Rnd())

        Return n & ",p=" & p & ",x=" & q
    End Function
    Private Function geta() As String
        ' Each of the three significance levels has its own branch, and the number is written as
        ' text with a leading dot.
        Dim rand As Integer = getRand(1, 3)
        Dim alpha As String
        If rand = 1 Then
            alpha = ".01"
        ElseIf rand = 2 Then
            alpha = ".05"
        ElseIf rand = 3 Then
            alpha = ".10"
        End If
        Return "alpha=" & alpha
    End Function
    Private Function maxError(ByVal small As Boolean) As String
        Dim xb As String = getxb()
        Return getN(small) & "," & xb & "," & getsd(xb) & "," & geta()
    End Function
    Private Function criticalt() As String
        Dim u As String = getmean()
        ' The mean is only a source of a number; just its right side appears, after the inequality
        ' symbol.
        Dim n As String = getRand(5, 25)
        Dim line As String
        Dim a As String = geta()
        ' The tail ",n=...,alpha=..." is built first, and the chosen inequality and value are
        ' added in front of it.
        line = ",n=" & n & "," & a
        Dim dir = getRand(1, 3)
        If dir = 1 Then
            line = "u<=" & New EquationStr(u).rightSide.str & line
        ElseIf dir = 2 Then
            line = "u>=" & New EquationStr(u).rightSide.str & line
        ElseIf dir = 3 Then
            line = "u=" & New EquationStr(u).rightSide.str & line
        End If
        Return line

    End Function
#End Region

#Region "Calculus Problems"
    Private Function seriesGeom() As String
        Dim seriesList As New ArrayList
        seriesList.Add("S[n=1,I,2(3/4)^(n-1)^]")
        seriesList.Add("S[n=1,I,5^n^/8^n^]")
        seriesList.Add("S[n=1,I,(3^n^+2^n^)/6^n^]")
        seriesList.Add("S[n=1,I,4^(n+1)^/5^n^]")

        ' The entry is chosen by an index drawn from the list's last position; the other
        ' fixed-list methods below use the same pattern.
        Dim rand As Integer = getRand(seriesList.Count - 1)
        Return seriesList(rand)
    End Function
    Private Function seriesDiv() As String
        Dim seriesList As New ArrayList
        seriesList.Add("S[n=1,I,1/n+2^n]")
        seriesList.Add("S[n=1,I,n/(n+1)]")
        seriesList.Add("S[n=1,I,(2n+3)/(5n+1)]")
        seriesList.Add("S[n=1,I,n/(n+1)]")

        Dim rand As Integer = getRand(seriesList.Count - 1)
        Return seriesList(rand)
    End Function
    Private Function seriesInt() As String
        Dim sumup As String = ""
        Return sumup

    End Function
    Private Function seriesComp() As String
        Dim sumup As String = ""
        Return sumup

    End Function
    Private Function seriesAlt() As String
        Dim sumup As String = ""
        Return sumup

    End Function
    Private Function seriesRatio() As String
        Dim sumup As String = ""
        Return sumup

    End Function
    Private Function seriesRoot() As String
        Dim sumup As String = ""
        Return sumup

    End Function
    Private Function intByParts() As String
        Dim partsList As New ArrayList
        ' In each entry the text after the last comma inside "I[...]" is x.
        partsList.Add("I[xe^(2x),x]")
        partsList.Add("I[xsin(4x),x]")
        partsList.Add("I[x^2cos(3x),x]")
        partsList.Add("I[xlnx,x]")

        Dim rand As Integer = getRand(partsList.Count - 1)
        Return partsList(rand)
    End Function
    Private Function trigInt() As String
        Dim list As New ArrayList
        list.Add("I[cos^4x,x]")
        list.Add("I[tan^2xsecx,x]")
        list.Add("I[sec^4x,x]")
        list.Add("I[sin^4xcos^3^x,x]")

        Dim rand As Integer = getRand(list.Count - 1)
        Return list(rand)

    End Function
    Private Function trigSub() As String
        Dim list As New ArrayList
        list.Add("I[x/~(1-x^2^)~,x]")
        list.Add("I[~(1-4x^2^)~,x]")
        list.Add("I[1/~(9+x^2^)~,x]")
        list.Add("I[~(x^2^+1)~,x]")

        Dim rand As Integer = getRand(list.Count - 1)
        Return list(rand)

    End Function
    Private Function intPartial() As String
        Dim list As New ArrayList
        list.Add("I[(x^3^+x)/(x-1),x]")
        list.Add("I[(x^2^+2x-1)/(2x^3^+3x^2^-2x),x]")
        list.Add("I[(x+5)/(x^2^+x-2),x]")
        list.Add("I[(x^2^+1)/(x^2^-1),x]")

        Dim rand As Integer = getRand(list.Count - 1)
        Return list(rand)
    End Function
    Private Function systemsParam() As String
        Dim list As New ArrayList
        ' The x(t) and y(t) parts of each entry are separated by an underscore.
        list.Add("x(t)=3t+5_y(t)=5t^2")
        list.Add("x(t)=3t+5/3_y(t)=5t-6")
        list.Add("x(t)=t-1/2_y(t)=t+6")

        Dim rand As Integer = getRand(list.Count - 1)
        Return list(rand)
    End Function

#End Region

#Region "Functions made to create the probAB"
    Private Function probAB() As String
        ' The two probabilities are drawn independently and rounded to two decimals.
        Dim sum As String = "P(A)=" & Math.Round(Rnd(), 2) & ",P(B)=" & Math.Round(Rnd(), 2)
        Return sum

    End Function
#End Region

    Private Function linePoint() As String
        Dim sum As String = CStr(linearEquation(True))
        ' _allowedTypes is replaced with an empty list after the line is built and before point()
        ' runs, so the point is generated under a fresh list.
        _allowedTypes = New ArrayList
        sum &= "_" & point()
        Return sum
    End Function

    Private Function binomial() As String

        ' _noNegatives is raised only while the squared term is created, and it is cleared before
        ' the linear term.
        _noNegatives = True
        Dim sum As String = createTermNew(New TermStr("Ax^2^"), 0)
        _noNegatives = False
        sum &= createTermNew(New TermStr("Ax"), 0)
        Return sum
    End Function

    Private Function verticalAngles() As String
        ' Setting drawType marks the output as a drawing. The string is split by <<SEP>> into
        ' segment records that start with "x1,y1:x2,y2" and labels. Pieces through E name their
        ' parent line (AB, CD), and the last section lists the given facts, separated by colons.
        drawType = True
        Dim sum As String = "141,71:440,165;;;A:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>148,178:436,59;;;C:D;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>141,71:292,118;;;A:E;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>292,118:440,165;;;E:B;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>148,178:292,118;;;C:E;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>292,118:436,59;;;E:D;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>Angle,AEC,has a measure of,2x+1,Degrees:Angle,BED,has a measure of,x+3,Degrees<<SEP>>"
        Return sum
    End Function
    Private Function suppAngles() As String
        drawType = True
        Dim rand As Integer = getRand(1, 2)
        Dim sum As String
        ' Both variants use the same figure; the first adds a supplementary statement after an
        ' empty section, and the second gives 30 degrees and asks for x.
        If rand = 1 Then
            sum = "104,92:397,91;;;A:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>186,39:335,149;;;C:D;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>104,92:257,91;;;A:E;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>257,91:397,91;;;E:B;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>186,39:257,91;;;C:E;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>257,91:335,149;;;E:D;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>><<SEP>>Angle,AEC,is supplementary with,Angle,BEC"
        Else
            sum = "104,92:397,91;;;A:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>186,39:335,149;;;C:D;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>104,92:257,91;;;A:E;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>257,91:397,91;;;E:B;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>186,39:257,91;;;C:E;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>257,91:335,149;;;E:D;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>Angle,AEC,has a measure of,30,Degrees:Angle,BEC,has a measure of,x,Degrees<<SEP>>"
        End If
        Return sum
    End Function
    Private Function compAngles() As String
        drawType = True
        Dim rand As Integer = getRand(1, 2)
        Dim sum As String
        ' The first variant draws a third line FG through E with a right angle at BEF; the second
        ' adds ray EF and asks for AEC, given FEC is 25 degrees.
        If rand = 1 Then
            sum = "170,123:400,109;;;A:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>223,55:342,184;;;C:D;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>170,123:280,116;;;A:E;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>280,116:400,109;;;E:B;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>223,55:280,116;;;C:E;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>280,116:342,184;;;E:D;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>271,44:293,204;;;F:G;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>271,44:280,116;;;F:E;;;FG;;;True;;;Line;;;;;;0;;;:<<SEP>>280,116:293,204;;;E:G;;;FG;;;True;;;Line;;;;;;0;;;:<<SEP>>Angle,BEF,is a right angle,,<<SEP>>Angle,BED,is complementary with,Angle,DEG"
        Else
            sum = "158,125:365,112;;;A:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>243,44:372,200;;;C:D;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>158,125:302,116;;;A:E;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>302,116:365,112;;;E:B;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>243,44:302,116;;;C:E;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>302,116:372,200;;;E:D;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>302,116:296,32;;;E:F;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>Angle,AEF,is a right angle,,:Angle,FEC,has a measure of,25,Degrees:Angle,AEC,has a measure of,x,Degrees<<SEP>>"
        End If
        Return sum
    End Function
    Private Function angleBisector() As String
        drawType = True
        Dim rand As Integer = getRand(1, 2)
        Dim sum As String
        ' The first variant gives DAC as 40 degrees in its closing section; the second asks for
        ' DAC as x.
        If rand = 1 Then
            sum = "190,145:359,39;;;A:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>190,145:384,212;;;A:C;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>190,145:434,114;;;A:D;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>Angle,BAC,has a measure of,80,Degrees:Segment,AD,bisects,Angle,BAC<<SEP>>Angle,DAC,has a measure of,40,Degrees"
        Else
            sum = "190,145:359,39;;;A:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>190,145:384,212;;;A:C;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>190,145:434,114;;;A:D;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>Angle,BAC,has a measure of,80,Degrees:Segment,AD,bisects,Angle,BAC:Angle,DAC,has a measure of,x,Degrees<<SEP>>"
        End If
        Return sum
    End Function

    Private Function usingPerpAngles() As String
        drawType = True
        Dim Sum As String = "240,42:261,199;;;A:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>141,117:378,96;;;C:D;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>240,42:249,107;;;A:E;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>249,107:261,199;;;E:B;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>141,117:249,107;;;C:E;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>249,107:378,96;;;E:D;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>197,65:308,160;;;F:G;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>197,65:249,107;;;F:E;;;FG;;;True;;;Line;;;;;;0;;;:<<SEP>>249,107:308,160;;;E:G;;;FG;;;True;;;Line;;;;;;0;;;:<<SEP>>Angle,AEF,has a measure of,30,Degrees:Angle,DEG,has a measure of,x,Degrees:Segment,AB,is perpendicular to,Segment,CD<<SEP>>"
        Return Sum
    End Function

    Private Function polyRoots(Optional giveRoots As Boolean = False) As String
        ' factoring() runs first; complexity is then forced to 1 and x becomes the only variable,
        ' and these values remain set after this method returns.
        factoring()
        complexity = 1
        Dim numFactors As Integer = 2 + getRand(2)
        _fracProb = 0
        _numberOfVars = 1
        _maxTerms = 1
        vars = New ArrayList
        vars.Add("x")
        createAllowed(192, 1, 1)
        createAllowed(193, 1, 1)
        Dim problem As String
        Dim roots As String
        ' Three factors of the form (x±k), with k from 1 to 9, are multiplied by concatenation and
        ' then expanded by PolyOper.
        For i As Integer = 1 To 3
            Dim factor As String = "(x" & getPM() & getRand(1, 9) & ")"
            problem &= factor
            ' roots is set only once, from the first factor, so when giveRoots is set a single
            ' solved root follows the underscore.
            If giveRoots And roots = "" Then roots = New EquationOper(factor & "=+0", probInfo, New ExprStr(factor).getVar(0)).solve().last
        Next
        problem = New PolyOper(problem, probInfo).simplify().last

        If giveRoots Then problem &= "_" & roots
        Return problem
    End Function

End Class
