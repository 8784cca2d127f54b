' Turns a parsed set of equations that describe a statistics problem into worked, step-by-step
' solutions held in StepHolder objects. The constructor sorts each equation into fields such as
' mean, sigma, n, a and the range. The public methods read those fields and build on each other's
' steps: clt, claimMean and pvalue merge zScoreMean, findArea merges zScore and then probZscore,
' and confidenceLevel merges maximumError. Every probability is either a numeric integral of the
' standard density (area) or a lookup in the hard-coded table behind probToZscore. The gamma,
' incomplete-beta and inverse-normal routines supply the inverse Student t values used for
' critical values. Only the constructor and approxBinomial write the fields; approxBinomial
' overwrites mean and sigma before calling zScore.
Imports LybraVb
Imports algebra2Solved06.MathStep
Imports algebra2Solved06.MathArea
Imports algebra2Solved06.PolyArea
Imports algebra2Solved06.EquationArea
Public Class NormalDist
    Private _str As String
    ''' <summary>
    ''' Problem context handed to every PolyOper and EquationOper that simplifies or solves an
    ''' expression.
    ''' </summary>
    Private _probInfo As ProblemInfo

    ''' <summary>
    ''' Population mean and standard deviation read by prob, zScore and findArea. They are filled
    ''' from right-side strings through implicit numeric conversion, and approxBinomial overwrites
    ''' them.
    ''' </summary>
    Private mean, sigma As Single
    ''' <summary>
    ''' The interval being asked about. When equal2 is non-empty it has two bounds (leftside and
    ''' rightSide); otherwise it has one bound in center, compared through equal1.
    ''' </summary>
    Private range As MultiIneqStr
    ''' <summary>
    ''' These are kept as strings but used in arithmetic and comparisons (n - 1, n &lt; 30, a / 2),
    ''' so each one must convert to a number before those methods run.
    ''' </summary>
    Private n, p, q, a As String
    ''' <summary>
    ''' Mean and standard deviation of the sampling distribution, used by zScoreMean when no
    ''' arguments are passed.
    ''' </summary>
    Private uxb, sxb As String
    'single sample
    Private x As Single
    'multiples sample
    Private xb As String
    ''' <summary>
    ''' Set from any equation whose text contains the letter b, and read only by sampleSize.
    ''' </summary>
    Private E As Single 'Maximum error
    ''' <summary>
    ''' Read only by tValueConf, as the degrees of freedom for the t lookup.
    ''' </summary>
    Private df As Single 'degrees of freedom
    'Strings
    Private xbf As String = "<U>over,x<u>"
    Private uxbf As String = "<Z>mu<z><S><U>over,x<u><s>"
    Private sxbf As String = "<Z>sigma<z><S><U>over,x<u><s>"
    ''' <summary>
    ''' Starts empty so that criticalT, claimMean and tValue can read its equal sign even when no
    ''' mean equation was given. A "&lt;" or "&gt;" in it selects the one-tailed branches.
    ''' </summary>
    Private meanEq As New EquationStr("")

    ''' <summary>
    ''' Used as the convergence and clamping tolerance in the incomplete-beta and t routines, for
    ''' example 128 * MachineEpsilon as the Newton stopping test.
    ''' </summary>
    Public Const MachineEpsilon As Double = 5.0E-16
    ''' <summary>
    ''' Returned in place of infinity when an inverse lies outside the representable range. Its
    ''' logarithm serves as an overflow guard.
    ''' </summary>
    Public Const MaxRealNumber As Double = 1.0E+300
    ''' <summary>
    ''' Its logarithm is the underflow cutoff: exponents below Math.Log(MinRealNumber) are treated
    ''' as zero.
    ''' </summary>
    Public Const MinRealNumber As Double = 1.0E-300

    Public Sub New(ByVal str As String, ByVal probInfo As ProblemInfo)
        _str = str
        _probInfo = probInfo

        ' Each equation is classified by its left side. The named sample keys (uxb, sxb, xb, x)
        ' are tried first; anything else falls to the variable tests in the Else branch. A later
        ' equation of the same kind overwrites an earlier one.
        Dim eqSys As New EquationSystemStr(str)
        For Each eq As EquationStr In eqSys.getAllEq
            ' A leading plus sign is stripped so that "+x" and "x" select the same case.
            Select Case eq.leftSide.initStr.replaceFrontPlus
                Case "uxb"
                    uxb = eq.rightSide.str
                    meanEq = New EquationStr(eq.str)
                Case "sxb"
                    sxb = eq.rightSide.str
                Case "xb"
                    xb = eq.rightSide.str
                Case "x"
                    ' x is a Single, so the right side is converted to a number here. An
                    ' inequality on x also becomes the range.
                    x = eq.rightSide.str
                    If eq.isInequality Then
                        range = New MultiIneqStr(eq.str)
                    End If

                Case Else
                    ' The tests run in a fixed priority, and only the first match is used. An
                    ' equation mentioning both u and s sets only mean, and any equation with x is
                    ' taken as a range before the n, a, v, p and q checks are reached.
                    If eq.hasVariable("u") Then
                        mean = eq.rightSide.str
                        meanEq = New EquationStr(eq.str)
                    ElseIf eq.hasVariable("s") Then
                        sigma = eq.rightSide.str
                    ElseIf eq.hasVariable("z") Then
                        range = New MultiIneqStr(eq.str)
                    ElseIf eq.hasVariable("x") Then
                        range = New MultiIneqStr(eq.str)
                    ElseIf eq.str.IndexOf("b") >= 0 Then
                        E = eq.rightSide.str
                    ElseIf eq.hasVariable("n") Then
                        n = eq.rightSide.str
                    ElseIf eq.hasVariable("a") Then
                        a = eq.rightSide.str
                    ElseIf eq.hasVariable("v") Then
                        df = eq.rightSide.str
                    ElseIf eq.hasVariable("p") Then
                        p = eq.rightSide.str
                        ' q is derived as the complement of p. For example, p = 0.3 gives q = 0.7;
                        ' a separate q equation later in the list replaces it.
                        q = 1 - CSng(p)
                    ElseIf eq.hasVariable("q") Then
                        q = eq.rightSide.str
                    End If

            End Select

        Next
    End Sub
#Region "CLT Normal"
    'Central Limit Theoreom for Normal Distribution
    'Experimental probability is within a certain range of the theoretical probability
    Public Function clt() As StepHolder
        ' With two bounds, each bound is turned into a z-score by zScoreMean and the probability
        ' is area(largeZ) - area(smallZ), both being cumulative areas from -10. With one bound,
        ' ">" takes 1 - area(z) and any other sign takes area(z). Each z is read back from
        ' rightSide right after its merge, so the merge must come first.
        Dim stepH As New StepHolder

        Dim smallZ, largeZ, prob As String
        If range.equal2 <> "" Then
            stepH.merge(zScoreMean(range.leftside.str, uxb, sigma, n))
            ' After the merge, rightSide holds the simplified z-score from zScoreMean's last step.
            smallZ = stepH.rightSide
            stepH.merge(zScoreMean(range.rightSide.str, uxb, sigma, n))
            largeZ = stepH.rightSide
            stepH.startPoly = "P(" & range.str & ")="
            ' prob is a String, so the Single difference is stored as text before being added as a
            ' step.
            prob = area(largeZ) - area(smallZ)
            stepH.add(prob, "Find the probability value for the range.")
        Else
            stepH.merge(zScoreMean(range.center.str, uxb, sigma, n))
            smallZ = stepH.rightSide
            stepH.startPoly = "P(" & range.str & ")="
            If range.equal1.IndexOf(">") >= 0 Then
                prob = 1 - area(smallZ)
            Else
                prob = area(smallZ)
            End If
            stepH.add(prob, "Find the probability value for the range.")
        End If

        Return stepH
    End Function

#End Region
    'Functions that deal with distributions: normal, t, chi, binomial
#Region "Distributions"
    'Problem:068
    'Objective: Find the probability for an event using a normal distribution.
    Public Function prob(ByVal x As Single) As Single
        ' Normal density at x for the mean and sigma fields. At x = mean it reduces to 1 /
        ' sqrt(2*pi*sigma^2).
        Return Math.Exp(-((x - mean) ^ 2) / (2 * sigma ^ 2)) / Math.Sqrt(sigma ^ 2 * 2 * Math.PI)
    End Function

    'Probability for standard normal distribution
    Public Function probz(ByVal z As Single) As Single
        ' Standard normal density, about 0.3989 at z = 0. Each area overload integrates this
        ' function.
        Return Math.Exp(-(z ^ 2) / 2) / Math.Sqrt(2 * Math.PI)

    End Function

    'PrbZ
    'Objective: Create the integrals and find the probability using the standard normal distribution.
    Public Function pvalue() As StepHolder
        ' The merged zScoreMean supplies z, and area(0, z) integrates the density from the centre
        ' to z. So z = 1.5 gives about 0.433, the area between the mean and the statistic.
        Dim stepH As New StepHolder

        stepH.merge(zScoreMean())
        Dim value As Single = area(0, stepH.rightSide)

        stepH.add("p-value=" & value, "The p-value is the probability of obtaining a test statistic at least as extreme as the one that was actually observed, assuming that the null hypothesis is true.")
        Return stepH
    End Function

    'class97
    Public Function criticalT() As StepHolder
        ' The sign in meanEq picks the tail. "<" and ">" use the whole a, while an equality claim
        ' halves it for a two-tailed test. The lookup uses n - 1 degrees of freedom. findTvalue
        ' returns the lower-tail quantile, so for a below 0.5 the t shown is negative; a = 0.05
        ' and n = 10 give about -1.833.
        Dim stepH As New StepHolder
        If meanEq.equal.IndexOf("<") >= 0 Then
            'find t
            Dim t As Single = findTvalue(a, n - 1)
            stepH.add("t=" & t,
                      "Find the t-value using a t-distribution table.  To prove the mean is less than #" & meanEq.rightSide.str & "#, use the one-tailed test.")
        ElseIf meanEq.equal.IndexOf(">") >= 0 Then
            'find t
            Dim t As Single = findTvalue(a, n - 1)
            stepH.add("t=" & t,
                      "Find the t-value using a t-distribution table.  To prove the mean is greater than #" & meanEq.rightSide.str & "#, use the one-tailed test.")
        Else
            Dim t As Single = findTvalue(a / 2, n - 1)
            stepH.add("t=" & t,
                      "Find the t-value using a t-distribution table.  To prove the mean is equal to #" & meanEq.rightSide.str & "#, use the two-tailed test.")
        End If

        Return stepH
    End Function
    'class98
    'Claim told that mean is greater than some value.  Test the claim.
    Public Function claimMean() As StepHolder
        ' Handles only one-sided claims: an equality claim goes straight to claimMeanTwo. The
        ' statistic comes from zScoreMean. The critical value comes from the inverse t with n - 1
        ' degrees of freedom when n is under 30, and from the z table otherwise. The final step
        ' compares the two in the direction of the claim.
        Dim stepH As New StepHolder

        'See if the claim is < or > a mean
        'If the claim is for an exact mean then go to claimTwoMean
        If (meanEq.equal.IndexOf(">") >= 0) Or (meanEq.equal.IndexOf("<") >= 0) Then
            stepH.merge(zScoreMean())
            Dim z As Single = stepH.rightSide
            'Find the critical value value
            Dim cv As Single
            Dim zt As String
            'T because the number is less than 30
            zt = "z"
            ' n is a string here, so the comparison converts it to a number. A sample of exactly
            ' 30 uses the table branch.
            If n < 30 Then
                zt = "t"
                'Still do not know how to find the t value without the lookup table or | n is < 30 .
                cv = InvStudentTDistribution(n - 1, a)
                'We take the absolute value b/c we don't know the negative
                If z > 0 Then
                    ' The critical value is mirrored to the positive side only when the statistic
                    ' is positive, so the comparison is made in the tail where z lies.
                    cv = Math.Abs(cv)
                End If
                stepH.add("z=" & cv,
                          "The critical value represents the t-score that provides a significance level of #<Z>alpha<z>=" & a &
                          "#.  Since #n<30#, use the t-distribution with #n-1=" & n - 1 & "# degrees of freedom.")

            Else
                ' probToZscore also returns a negative value for a below 0.5. For example, a =
                ' 0.025 gives -1.96, which becomes 1.96 when z is positive.
                cv = probToZscore(a)
                'Take the absolute values b/c we don't know the negative
                If z > 0 Then
                    cv = Math.Abs(cv)
                End If
                stepH.add("z=" & cv,
                          "The critical value represents the z-score that provides a significance level of #<Z>alpha<z>=" & a &
                          "#.  Since #n>=30#, use the normal distribution.")

            End If

            ' For a "<" claim, a statistic at or below the critical value supports the claim. For
            ' a ">" claim, one at or above it does.
            If meanEq.equal.IndexOf("<") >= 0 Then
                'The len must be smaller than the critical value
                If z <= cv Then
                    stepH.add(z & "<" & cv, "Since the " & zt & "-score of the test statistic is less than the critical value, there is sufficient evidence to support the hypothesis #" & meanEq.str & "#.", 1)
                Else
                    stepH.add(z & ">" & cv, "Since the " & zt & "-score of the test statistic is greater than the critical value, there is not sufficient evidence to support the hypothesis #" & meanEq.str & "#.", 1)
                End If
            Else
                If z >= cv Then
                    stepH.add(z & ">" & cv, "Since the " & zt & "-score of the test statistic is greater than the critical value, there is sufficient evidence to support the hypothesis #" & meanEq.str & "#.", 1)
                Else
                    stepH.add(z & "<" & cv, "Since the " & zt & "-score of the test statistic is less than the critical value, there is not sufficient evidence to support the hypothesis #" & meanEq.str & "#.", 1)
                End If
            End If
        Else
            stepH.merge(claimMeanTwo)
        End If

        Return stepH
    End Function

    'Claim told that mean is equal to some value.  Test the claim.
    Public Function claimMeanTwo() As StepHolder
        ' Exact-mean claim. For positive z, reaching the critical value picks the rejecting
        ' message. For z at or below zero, staying below it does.
        Dim stepH As New StepHolder
        ' Same flow as claimMean, but every lookup uses a / 2 because both tails count. For
        ' example, a = 0.05 looks up 0.025 and gets a z of -1.96, or 1.96 after the sign flip.
        stepH.merge(zScoreMean())
        Dim z As Single = stepH.rightSide

        'Find the critical value value
        Dim cv As Single
        Dim zTest As String
        Dim notGood, good As String


        ' The halved alpha is shown as its own step before the critical value is found.
        stepH.add("<Z>alpha<z><S>Two-Tail<s>=(<Z>alpha<z>)/2=" & a / 2, _
                  "Since the claim is for an exact value of the mean, use the two-tailed test.")
        'T because the number is less than 30
        zTest = "z"
        If n < 30 Then
            zTest = "t"
            'Still do not know how to find the t value without the lookup table or | n is < 30 .
            cv = InvStudentTDistribution(n - 1, a / 2)
            'We take the absolute value b/c we don't know the negative
            If z > 0 Then
                cv = Math.Abs(cv)
            End If
            stepH.add("z=" & cv, _
             "The critical value represents the z-score that provides a significance level of #<Z>alpha<z>=" & a & _
             "#, since #n<30# use the t-distribution with #n-1=" & n - 1 & "# degrees of freedom.")
        Else

            cv = probToZscore(a / 2)
            'Take the absolute values b/c we don't know the negative
            If z > 0 Then
                cv = Math.Abs(cv)
            End If

            stepH.add("z=" & cv, _
                      "The critical value represents the z-score that provides a significance level of #<Z>alpha<z>=" & a & _
                      "#, since #n>=30# use the normal distribution.")
        End If


        ' Both messages are built once and then chosen by the sign tests below, so the wording
        ' stays the same in both tails.
        notGood = "Since the " & zTest & "-score of the test statistic is greater than the critical value, there is not sufficient evidence to support the hypothesis."
        good = "Since the " & zTest & "-score of the test statistic is less than the critical value, there is sufficient evidence to support the hypothesis."

        'a>0 than < is good, > is not good
        'a<0 than > is good, < is not good
        If z > 0 Then
            'a is >0
            If z >= cv Then
                stepH.add(z & ">" & cv, notGood, 1)
            Else
                stepH.add(z & "<" & cv, good, 1)
            End If
        Else
            ' When z is at or below zero, cv stays negative. For example, z = -2.5 against cv =
            ' -1.96 falls below it and takes the notGood message.
            If z >= cv Then
                stepH.add(z & ">" & cv, good, 1)
            Else
                stepH.add(z & "<" & cv, notGood, 1)
            End If
        End If
        Return stepH
    End Function

    'Find the probability for an event using a t-distribution.

    Public Function tDistributionPDF(ByVal df As Integer, ByVal t As Single) As Single
        ' Student t density, built from the Double Gamma overload because (df + 1) / 2 is a
        ' floating division. For df = 1 and t = 0 it gives Gamma(1) / (sqrt(pi) * Gamma(0.5)),
        ' which is about 0.318.
        Return Gamma((df + 1) / 2) / (Math.Sqrt(df * Math.PI) * Gamma(df / 2)) * (1 + t ^ 2 / df) ^ ((-(df + 1)) / 2)
    End Function

    ''' <summary>
    ''' Approximates the z whose lower-tail standard normal probability is y0. Inputs at or below 0
    ''' return -MaxRealNumber, and inputs at or above 1 return +MaxRealNumber. The middle range uses
    ''' one rational approximation in y0 - 0.5, and the two tails use a transformed variable with
    ''' its own rational correction.
    ''' </summary>
    Public Function InvNormalDistribution(ByVal y0 As Double) As Double

        Dim expm2 As Double = 0.1353352832366127
        Dim s2pi As Double = 2.5066282746310007
        Dim z, w, x, y, t, z2, stan, stat As Double
        Dim code As Long

        If (y0 <= 0) Then
            InvNormalDistribution = -MaxRealNumber
            Exit Function
        End If
        If (y0 >= 1) Then
            InvNormalDistribution = MaxRealNumber
            Exit Function
        End If
        code = 1
        y = y0
        ' Upper-tail inputs are mirrored to 1 - y. Clearing code skips the final negation, so the
        ' mirrored result comes out positive.
        If (y > (1 - expm2)) Then
            y = 1 - y
            code = 0
        End If
        ' In the central region the sign comes directly from y - 0.5, so the function returns
        ' here. For example, y0 = 0.5 gives y = 0, z2 = 0 and x = 0.
        If (y > expm2) Then
            y = y - 0.5
            z2 = y * y

            ' Rational approximation for central region.

            stan = -59.96335010141079
            stan = 98.00107541859997 + z2 * stan
            stan = -56.67628574690703 + z2 * stan
            stan = 13.931260938727968 + z2 * stan
            stan = -1.2391658386738125 + z2 * stan

            stat = 1
            stat = 1.9544885833814176 + z2 * stat
            stat = 4.676279128988815 + z2 * stat
            stat = 86.36024213908905 + z2 * stat
            stat = -225.46268785411937 + z2 * stat
            stat = 200.26021238006066 + z2 * stat
            stat = -82.03722561683334 + z2 * stat
            stat = 15.90562251262117 + z2 * stat
            stat = -1.1833162112133 + z2 * stat

            x = y + (y * z2 * stan) / stat
            x = x * s2pi
            InvNormalDistribution = x
            Exit Function
        End If

        ' Rational approximation for tail region.

        x = Math.Sqrt(-2 * Math.Log(y))
        w = x - (Math.Log(x) / x)
        z = (1 / x)

        ' Two coefficient sets cover the near tail (x < 8) and the far tail.
        If (x < 8) Then
            stan = 4.0554489230596245
            stan = 31.525109459989388 + z * stan
            stan = 57.16281922464213 + z * stan
            stan = 44.08050738932008 + z * stan
            stan = 14.684956192885803 + z * stan
            stan = 2.1866330685079025 + z * stan
            stan = -0.1402560791713545 + z * stan
            stan = -0.03504246268278482 + z * stan
            stan = -0.0008574567851546854 + z * stan

            stat = 1
            stat = 15.779988325646675 + z * stat
            stat = 45.39076351288792 + z * stat
            stat = 41.3172038254672 + z * stat
            stat = 15.04253856929075 + z * stat
            stat = 2.504649462083094 + z * stat
            stat = -0.1421829228547878 + z * stat
            stat = -0.038080640769157834 + z * stat
            stat = -0.0009332594808954575 + z * stat

            x = z * stan / stat

        Else
            stan = 3.2377489177694603
            stan = 6.915228890689842 + z * stan
            stan = 3.9388102529247444 + z * stan
            stan = 1.3330346081580755 + z * stan
            stan = 0.2014853895491791 + z * stan
            stan = 0.012371663481782003 + z * stan
            stan = 0.00030158155350823543 + z * stan
            stan = 0.000002658069746867375 + z * stan
            stan = 0.000000006239745391849833 + z * stan

            stat = 1
            stat = 6.02427039364742 + z * stat
            stat = 3.6798356385616087 + z * stat
            stat = 1.3770209948908132 + z * stat
            stat = 0.21623699359449666 + z * stat
            stat = 0.01342040060885432 + z * stat
            stat = 0.00032801446468212774 + z * stat
            stat = 0.0000028924786474538064 + z * stat
            stat = 0.000000006790194080099813 + z * stat

            x = z * stan / stat

        End If

        ' The correction is taken off w to give a positive magnitude, which is negated for a
        ' lower-tail input (code = 1).
        x = w - x
        If (code <> 0) Then
            x = -x
        End If
        InvNormalDistribution = x
    End Function

    ''' <summary>
    ''' Finds x in [0, 1] such that IncompleteBeta(a, b, x) = y. It is written as a state machine:
    ''' MainLoopPos selects the next block, and the ihalve* states bisect a bracket [x0, x1] whose
    ''' values are [yl, yh]. The newt* states then refine the result by Newton steps. rflg = 1 means
    ''' a and b have been swapped and the target changed to 1 - y, so the result is flipped back at
    ''' the end.
    ''' </summary>
    Public Function InvIncompleteBeta(ByVal a As Double, ByVal b As Double, ByVal y As Double) As Double

        Dim aaa, bbb, y0, d, yyy, x, x0, x1, lgm, yp, di, dithresh, yl, yh, xt, s As Double
        Dim i, dir, rflg, nflg, MainLoopPos As Long
        Dim ihalve, ihalveCycle, newt, newtCycle, breakNewtCycle, breakIhalveCycle As Long

        i = 0

        ' The endpoints are returned exactly, without iterating.
        If (y = 0) Then
            InvIncompleteBeta = 0
            Exit Function
        End If
        If (y = 1) Then
            InvIncompleteBeta = 1
            Exit Function
        End If

        x0 = 0
        yl = 0
        x1 = 1
        yh = 1
        nflg = 0
        MainLoopPos = 0
        ' These are only state labels for MainLoopPos. The value 0 is reserved for the first pass
        ' that picks a starting point.
        ihalve = 1
        ihalveCycle = 2
        newt = 3
        newtCycle = 4
        breakNewtCycle = 5
        breakIhalveCycle = 6

        'If the starting value (the upper limit of the interval) is rejected,
        'the direction of travel is reversed.
        Do
            If (MainLoopPos = 0) Then
                ' When either parameter is at most 1, the search starts from a / (a + b) with a
                ' 1e-6 tolerance and goes straight to bisection.
                If ((a <= 1) Or (b <= 1)) Then
                    dithresh = 0.000001
                    rflg = 0
                    aaa = a
                    bbb = b
                    y0 = y
                    x = aaa / (aaa + bbb)
                    yyy = IncompleteBeta(aaa, bbb, x)
                    MainLoopPos = ihalve
                Else
                    dithresh = 0.0001
                    ' Otherwise a normal-quantile approximation gives the first x. For y above 0.5
                    ' the problem is mirrored so that the target stays in the lower half.
                    yp = -InvNormalDistribution(y)
                    If (y > 0.5) Then
                        rflg = 1
                        aaa = b
                        bbb = a
                        y0 = 1 - y
                        yp = -yp
                    Else
                        rflg = 0
                        aaa = a
                        bbb = b
                        y0 = y
                    End If
                    lgm = (yp * yp - 3) / 6
                    x = 2 / (1 / (2 * aaa - 1) + 1 / (2 * bbb - 1))
                    d = yp * Math.Sqrt(x + lgm) / x - (1 / (2 * bbb - 1) - 1 / (2 * aaa - 1)) * (lgm + 5 / 6 - 2 / (3 * x))
                    d = 2 * d
                    ' A very negative d would make exp(d) underflow, so the answer is taken as 0.
                    If (d < Math.Log(MinRealNumber)) Then
                        x = 0
                        Exit Do
                    End If
                    x = aaa / (aaa + bbb * Math.Exp(d))
                    yyy = IncompleteBeta(aaa, bbb, x)
                    yp = (yyy - y0) / y0
                    ' Newton steps are tried at once only if the first guess is within 20% of the
                    ' target. Otherwise bisection runs first.
                    If (Math.Abs(yp) < 0.2) Then
                        MainLoopPos = newt
                    Else
                        MainLoopPos = ihalve
                    End If
                End If
            ElseIf (MainLoopPos = ihalve) Then
                dir = 0
                di = 0.5
                i = 0
                MainLoopPos = ihalveCycle
            ElseIf (MainLoopPos = ihalveCycle) Then
                ' Bisection runs at most 100 passes (i = 0 to 99) before moving to
                ' breakIhalveCycle.
                If (i <= 99) Then
                    ' On pass 0 the x and yyy already computed are reused; later passes pick a new
                    ' point at fraction di of the bracket.
                    If (i <> 0) Then
                        x = x0 + di * (x1 - x0)
                        If (x = 1) Then
                            x = 1 - MachineEpsilon
                        End If
                        If (x = 0) Then
                            di = 0.5
                            x = x0 + di * (x1 - x0)
                            If (x = 0) Then
                                Exit Do
                            End If
                        End If
                        yyy = IncompleteBeta(aaa, bbb, x)
                        ' Bisection hands over to Newton when the bracket's relative width, or the
                        ' relative error in y, falls below dithresh.
                        yp = (x1 - x0) / (x1 + x0)
                        If (Math.Abs(yp) < dithresh) Then
                            MainLoopPos = newt
                            Continue Do
                        End If
                        yp = (yyy - y0) / y0
                        If (Math.Abs(yp) < dithresh) Then
                            MainLoopPos = newt
                            Continue Do
                        End If
                    End If
                    ' The value is below target, so the lower bound rises. dir counts moves in the
                    ' same direction. The first move interpolates, and repeated moves push di
                    ' towards 1 so the bracket closes faster. A change of direction resets di to
                    ' 0.5.
                    If (yyy < y0) Then
                        x0 = x
                        yl = yyy
                        If (dir < 0) Then
                            dir = 0
                            di = 0.5
                        ElseIf (dir > 3) Then
                            di = 1 - (1 - di) * (1 - di)
                        ElseIf (dir > 1) Then
                            di = 0.5 * di + 0.5
                        Else
                            di = (y0 - yyy) / (yh - yl)
                        End If
                        dir = dir + 1
                        ' Once the lower bound passes 0.75, the problem is mirrored (swap a and b,
                        ' target 1 - y, x becomes 1 - x) and the bracket is reset to [0, 1]. This
                        ' keeps the search in the lower part of the interval.
                        If (x0 > 0.75) Then
                            If (rflg = 1) Then
                                rflg = 0
                                aaa = a
                                bbb = b
                                y0 = y
                            Else
                                rflg = 1
                                aaa = b
                                bbb = a
                                y0 = 1 - y
                            End If
                            x = 1 - x
                            yyy = IncompleteBeta(aaa, bbb, x)
                            x0 = 0
                            yl = 0
                            x1 = 1
                            yh = 1
                            MainLoopPos = ihalve
                            Continue Do
                        End If
                    Else
                        ' The value is at or above target, so the upper bound falls. di shrinks on
                        ' repeated downward moves, mirroring the branch above.
                        x1 = x
                        If ((rflg = 1) And (x1 < MachineEpsilon)) Then
                            x = 0
                            Exit Do
                        End If
                        yh = yyy
                        If (dir > 0) Then
                            dir = 0
                            di = 0.5
                        ElseIf (dir < -3) Then
                            di = di * di
                        ElseIf (dir < -1) Then
                            di = 0.5 * di
                        Else
                            di = (yyy - y0) / (yh - yl)
                        End If
                        dir = dir - 1
                    End If
                    i = i + 1
                    MainLoopPos = ihalveCycle
                Else
                    MainLoopPos = breakIhalveCycle
                End If
            ElseIf (MainLoopPos = breakIhalveCycle) Then
                ' After 100 halvings without convergence, a lower bound stuck at 1 or an x at or
                ' below 0 ends the search at the edge. Otherwise Newton is tried.
                If (x0 >= 1) Then
                    x = 1 - MachineEpsilon
                    Exit Do
                End If
                If (x <= 0) Then
                    x = 0
                    Exit Do
                End If
                MainLoopPos = newt
            ElseIf (MainLoopPos = newt) Then
                ' nflg allows only one Newton phase. When control returns here after the fallback
                ' bisection, the current x is final.
                If (nflg <> 0) Then
                    Exit Do
                End If
                nflg = 1
                ' Log of the reciprocal beta function, computed once for use in the density below.
                ' s only receives the sign output of LnGamma.
                lgm = LnGamma(aaa + bbb, s) - LnGamma(aaa, s) - LnGamma(bbb, s)
                i = 0
                MainLoopPos = newtCycle
            ElseIf (MainLoopPos = newtCycle) Then
                ' At most 8 Newton steps; i = 0 reuses the yyy already in hand.
                If (i <= 7) Then
                    If (i <> 0) Then
                        yyy = IncompleteBeta(aaa, bbb, x)
                    End If
                    ' A value outside [yl, yh] is pulled back to the nearer bound. Otherwise the
                    ' bracket is tightened around x, so later steps stay inside it.
                    If (yyy < yl) Then
                        x = x0
                        yyy = yl
                    ElseIf (yyy > yh) Then
                        x = x1
                        yyy = yh
                    ElseIf (yyy < y0) Then
                        x0 = x
                        yl = yyy
                    Else
                        x1 = x
                        yh = yyy
                    End If
                    If ((x = 1) Or (x = 0)) Then
                        MainLoopPos = breakNewtCycle
                    Else
                        ' d is the log of the beta density at x. The Newton step divides the error
                        ' in y by that density.
                        d = (aaa - 1) * Math.Log(x) + (bbb - 1) * Math.Log(1 - x) + lgm
                        If (d < Math.Log(MinRealNumber)) Then
                            Exit Do
                        End If
                        If (d > Math.Log(MaxRealNumber)) Then
                            MainLoopPos = breakNewtCycle
                        Else
                            d = Math.Exp(d)
                            d = (yyy - y0) / d
                            xt = x - d
                            ' A step that would leave the bracket is replaced by a move part of
                            ' the way toward the bound it would pass. If even that would reach 0
                            ' or 1, Newton stops.
                            If (xt <= x0) Then
                                yyy = (x - x0) / (x1 - x0)
                                xt = x0 + 0.5 * yyy * (x - x0)
                                If (xt <= 0) Then
                                    MainLoopPos = breakNewtCycle
                                    Continue Do
                                End If
                            End If
                            If (xt >= x1) Then
                                yyy = (x1 - x) / (x1 - x0)
                                xt = x1 - 0.5 * yyy * (x1 - x)
                                If (xt >= 1) Then
                                    MainLoopPos = breakNewtCycle
                                    Continue Do
                                End If
                            End If
                            x = xt
                            ' Convergence is declared when the relative step is below 128 machine
                            ' epsilons.
                            If (Math.Abs(d / x) < 128 * MachineEpsilon) Then
                                Exit Do
                            End If
                            i = i + 1
                            MainLoopPos = newtCycle
                        End If
                    End If
                Else
                    MainLoopPos = breakNewtCycle
                End If
            ElseIf (MainLoopPos = breakNewtCycle) Then
                ' When Newton fails, bisection restarts with a much tighter tolerance. Because
                ' nflg is already set, the next arrival at newt ends the loop.
                dithresh = 256 * MachineEpsilon
                MainLoopPos = ihalve
            End If
        Loop

        ' The reflection is undone. A result at or below MachineEpsilon maps to 1 - MachineEpsilon
        ' rather than to exactly 1.
        If (rflg <> 0) Then
            If (x <= MachineEpsilon) Then
                x = 1 - MachineEpsilon
            Else
                x = 1 - x
            End If
        End If
        InvIncompleteBeta = x
    End Function

    Public Function Power(ByVal Base As Double, ByVal Exponent As Double) As Double
        ' Thin wrapper over Math.Pow, used by GammaStirF and the incomplete-beta prefactors.
        Power = Math.Pow(Base, Exponent)
    End Function

    ''' <summary>
    ''' Gamma function for Double arguments. When |x| &gt; 33, Stirling's formula from GammaStirF is
    ''' used, and negative x goes through the reflection formula with a sign based on the parity of
    ''' the integer part. Smaller x is shifted into [2, 3) by the recurrence, collecting factors in
    ''' z, and then a rational approximation is applied. For example, Gamma(5) steps 5 to 4 to 3 to
    ''' 2 with z = 4, 12, 24, and returns 24 when x reaches 2.
    ''' </summary>
    Public Function Gamma(ByVal x As Double) As Double

        Dim p, pp, q, qq, z As Double
        Dim i As Long
        Dim sgngam As Double

        sgngam = 1
        q = Math.Abs(x)

        If (q > 33) Then
            If (x < 0) Then
                p = Int(q)
                i = Math.Round(p)

                If ((i Mod 2) = 0) Then
                    sgngam = -1
                End If

                z = q - p
                If (z > 0.5) Then
                    p = p + 1
                    z = q - p
                End If

                z = q * Math.Sin(Math.PI * z)
                z = Math.Abs(z)
                z = Math.PI / (z * GammaStirF(q))
            Else
                z = GammaStirF(x)
            End If

            Gamma = sgngam * z
            Exit Function
        End If

        z = 1

        Do While (x >= 3)
            x = x - 1
            z = z * x
        Loop

        Do While (x < 0)

            ' Very close to a pole at zero, the remaining value is approximated directly by a
            ' first-order formula instead of dividing by a near-zero x.
            If (x > -0.000000001) Then
                Gamma = z / ((1 + 0.5772156649015329 * x) * x)
                Exit Function
            End If

            z = z / x
            x = x + 1
        Loop

        Do While (x < 2)
            If (x < 0.000000001) Then
                Gamma = z / ((1 + 0.5772156649015329 * x) * x)
                Exit Function
            End If

            z = z / x
            x = x + 1
        Loop

        If (x = 2) Then
            Gamma = z
            Exit Function
        End If

        ' x now lies in [0, 1), and the ratio pp / qq approximates Gamma on that shifted range.
        x = x - 2
        pp = 0.00016011952247675185
        pp = 0.0011913514700658638 + x * pp
        pp = 0.010421379756176158 + x * pp
        pp = 0.04763678004571372 + x * pp
        pp = 0.20744822764843598 + x * pp
        pp = 0.4942148268014971 + x * pp
        pp = 1.0 + x * pp

        qq = -0.000023158187332412014
        qq = 0.0005396055804933034 + x * qq
        qq = -0.004456419138517973 + x * qq
        qq = 0.011813978522206043 + x * qq
        qq = 0.035823639860549865 + x * qq
        qq = -0.23459179571824335 + x * qq
        qq = 0.0714304917030273 + x * qq
        qq = 1.0 + x * qq

        Gamma = z * pp / qq
    End Function

    ''' <summary>
    ''' Returns the t with lower-tail probability p for k degrees of freedom; p = 0.5 gives 0. For p
    ''' between 0.25 and 0.75 it inverts the incomplete beta with parameters (0.5, k/2) at |1 - 2p|
    ''' and recovers t = sqrt(k*z/(1 - z)). Other p are mirrored below 0.5, inverted with (k/2, 0.5)
    ''' at 2p, and signed by Rflg. Since p below 0.5 gives a negative t, callers take Math.Abs where
    ''' they need the upper critical value.
    ''' </summary>
    Public Function InvStudentTDistribution(ByVal k As Long, ByVal p As Double) As Double

        Dim t, rk, z As Double
        Dim Rflg As Long

        rk = k

        If (p > 0.25 And p < 0.75) Then
            If (p = 0.5) Then
                InvStudentTDistribution = 0
                Exit Function
            End If

            z = 1 - 2 * p
            z = InvIncompleteBeta(0.5, 0.5 * rk, Math.Abs(z))
            t = Math.Sqrt(rk * z / (1 - z))
            If (p < 0.5) Then
                t = -t
            End If

            InvStudentTDistribution = t
            Exit Function
        End If

        Rflg = -1

        If (p >= 0.5) Then
            p = 1 - p
            Rflg = 1
        End If

        z = InvIncompleteBeta(0.5 * rk, 0.5, 2 * p)
        ' A z this small would make k/z overflow, so the signed MaxRealNumber is returned instead.
        If ((MaxRealNumber * z) < rk) Then
            InvStudentTDistribution = Rflg * MaxRealNumber
            Exit Function
        End If

        t = Math.Sqrt(rk / z - rk)
        InvStudentTDistribution = Rflg * t
    End Function

    ''' <summary>
    ''' Returns the natural log of |Gamma(x)| and reports the sign through SgnGam. For x &lt; -34 it
    ''' recurses on -x with the reflection formula. For x &lt; 13 it shifts into [2, 3), keeping the
    ''' product in z, and adds a rational term. For larger x it uses Stirling's series, with fewer
    ''' correction terms from 1000 up and none above 1e8. For example, LnGamma(3) sets u = 2 and z =
    ''' 2 and returns ln 2.
    ''' </summary>
    Public Function LnGamma(ByVal x As Double, ByRef SgnGam As Double) As Double

        SgnGam = 1

        Dim A, B, C, p, q, u, w, z, LogPi, LS2Pi, Tmp As Double
        Dim i As Long

        LogPi = 1.1447298858494002
        LS2Pi = 0.9189385332046728

        If (x < -34) Then
            q = -x
            w = LnGamma(q, Tmp)
            p = Int(q)
            i = Math.Round(p)
            If ((i Mod 2) = 0) Then
                SgnGam = -1
            Else
                SgnGam = 1
            End If
            z = q - p
            If (z > 0.5) Then
                p = p + 1
                z = p - q
            End If

            z = q * Math.Sin(Math.PI * z)
            LnGamma = LogPi - Math.Log(z) - w
            Exit Function
        End If

        If (x < 13) Then
            z = 1
            p = 0
            u = x
            Do While (u >= 3)
                p = p - 1
                u = x + p
                z = z * u
            Loop

            Do While (u < 2)
                z = z / u
                p = p + 1
                u = x + p
            Loop


            ' The sign of Gamma follows the sign of the product collected while shifting.
            If (z < 0) Then
                SgnGam = -1
                z = -z
            Else
                SgnGam = 1
            End If

            If (u = 2) Then
                LnGamma = Math.Log(z)
                Exit Function
            End If

            p = p - 2
            x = x + p
            B = -1378.2515256912086
            B = -38801.631513463784 + x * B
            B = -331612.9927388712 + x * B
            B = -1162370.974927623 + x * B
            B = -1721737.0082083966 + x * B
            B = -853555.6642457654 + x * B

            C = 1.0
            C = -351.81570143652345 + x * C
            C = -17064.210665188115 + x * C
            C = -220528.59055385445 + x * C
            C = -1139334.4436798252 + x * C
            C = -2532523.0717758294 + x * C
            C = -2018891.4143353277 + x * C

            p = x * B / C
            LnGamma = Math.Log(z) + p
            Exit Function
        End If

        q = (x - 0.5) * Math.Log(x) - x + LS2Pi

        If (x > 100000000) Then
            LnGamma = q
            Exit Function
        End If

        p = 1 / (x * x)
        If (x >= 1000) Then
            q = q + ((0.0007936507936507938 * p - 0.002777777777777778) * p + 0.08333333333333333) / x
        Else
            A = 0.0008116141674705084
            A = -0.0005950619042843014 + p * A
            A = 0.0007936503404577169 + p * A
            A = -0.002777777777300997 + p * A
            A = 0.0833333333333332 + p * A
            q = q + A / x
        End If

        LnGamma = q


    End Function

    ''' <summary>
    ''' Stirling's approximation for Gamma(X), with a correction polynomial in 1/X; only Gamma calls
    ''' it, for |x| &gt; 33. Above 143.01608 the power X^(X - 0.5) is formed as v * (v / e^X), where
    ''' v = X^(X/2 - 0.25), so no single factor overflows before the division.
    ''' </summary>
    Private Function GammaStirF(ByVal X As Double) As Double
        Dim Y, w, v, Stir As Double

        w = 1 / X

        Stir = 0.0007873113957930937
        Stir = -0.00022954996161337813 + w * Stir
        Stir = -0.0026813261780578124 + w * Stir
        Stir = 0.0034722222160545866 + w * Stir
        Stir = 0.08333333333334822 + w * Stir
        w = 1 + w * Stir
        Y = Math.Exp(X)

        If (X > 143.01608) Then
            v = Power(X, 0.5 * X - 0.25)
            Y = v * (v / Y)
        Else
            Y = Power(X, X - 0.5) / Y
        End If

        GammaStirF = 2.5066282746310007 * Y * w

    End Function

    ''' <summary>
    ''' Evaluates one continued fraction for the incomplete beta, two partial terms per pass, using
    ''' the convergents pk / qk. It stops when the relative change falls below 3 machine epsilons,
    ''' or after 300 passes. It returns only the fraction; IncompleteBeta multiplies in the x^a
    ''' (1-x)^b / (a*B(a,b)) prefactor.
    ''' </summary>
    Private Function IncompleteBetaFE(ByVal a As Double, _
                                      ByVal b As Double, _
                                      ByVal x As Double, _
                                      ByVal big As Double, _
                                      ByVal biginv As Double) As Double
        Dim xk, pk, pkm1, pkm2, qk, qkm1, qkm2, k1, K2, k3, k4, k5, k6, k7, k8, r, T, Z, Thresh As Double
        Dim n As Long

        k1 = a
        K2 = a + b
        k3 = a
        k4 = a + 1
        k5 = 1
        k6 = b - 1
        k7 = k4
        k8 = a + 2

        pkm2 = 0
        qkm2 = 1
        pkm1 = 1
        qkm1 = 1
        Z = 1
        r = 1
        n = 0
        Thresh = 3.0 * MachineEpsilon

        Do
            xk = -(x * k1 * K2 / (k3 * k4))
            pk = pkm1 + pkm2 * xk
            qk = qkm1 + qkm2 * xk
            pkm2 = pkm1
            pkm1 = pk
            qkm2 = qkm1
            qkm1 = qk

            xk = x * k5 * k6 / (k7 * k8)
            pk = pkm1 + pkm2 * xk
            qk = qkm1 + qkm2 * xk
            pkm2 = pkm1
            pkm1 = pk
            qkm2 = qkm1
            qkm1 = qk

            If (qk <> 0) Then
                r = pk / qk
            End If

            If (r <> 0) Then
                T = Math.Abs((Z - r) / r)
                Z = r
            Else
                T = 1
            End If

            If (T < Thresh) Then
                Exit Do
            End If

            k1 = k1 + 1
            K2 = K2 + 1
            k3 = k3 + 2
            k4 = k4 + 2
            k5 = k5 + 1
            k6 = k6 - 1
            k7 = k7 + 2
            k8 = k8 + 2

            ' The recurrences are rescaled by big or biginv whenever the terms grow too large or
            ' too small. This keeps them in range and leaves the ratio pk / qk unchanged.
            If ((Math.Abs(qk) + Math.Abs(pk)) > big) Then
                pkm2 = pkm2 * biginv
                pkm1 = pkm1 * biginv
                qkm2 = qkm2 * biginv
                qkm1 = qkm1 * biginv
            End If

            If ((Math.Abs(qk) < biginv) Or (Math.Abs(pk) < biginv)) Then
                pkm2 = pkm2 * big
                pkm1 = pkm1 * big
                qkm2 = qkm2 * big
                qkm1 = qkm1 * big
            End If
            n = n + 1
        Loop While (n <> 300)

        IncompleteBetaFE = Z
    End Function

    ''' <summary>
    ''' Second continued fraction, written in x / (1 - x). IncompleteBeta uses it when (a + b - 2)x
    ''' - (a - 1) is not negative, and divides the result by 1 - x. The stopping rule and rescaling
    ''' match IncompleteBetaFE.
    ''' </summary>
    Private Function IncompleteBetaFE2(ByVal a As Double, _
                                       ByVal b As Double, _
                                       ByVal x As Double, _
                                       ByVal big As Double, _
                                       ByVal biginv As Double) As Double
        Dim xk, pk, pkm1, pkm2, qk, qkm1, qkm2, k1, K2, k3, k4, k5, k6, k7, k8, r, T, Z, Ans, Thresh As Double
        Dim n As Long

        k1 = a
        K2 = b - 1
        k3 = a
        k4 = a + 1
        k5 = 1
        k6 = a + b
        k7 = a + 1
        k8 = a + 2

        pkm2 = 0
        qkm2 = 1
        pkm1 = 1
        qkm1 = 1
        Z = x / (1 - x)
        Ans = 1
        r = 1
        n = 0
        Thresh = 3.0 * MachineEpsilon

        Do
            xk = -(Z * k1 * K2 / (k3 * k4))
            pk = pkm1 + pkm2 * xk
            qk = qkm1 + qkm2 * xk
            pkm2 = pkm1
            pkm1 = pk
            qkm2 = qkm1
            qkm1 = qk

            xk = Z * k5 * k6 / (k7 * k8)
            pk = pkm1 + pkm2 * xk
            qk = qkm1 + qkm2 * xk
            pkm2 = pkm1
            pkm1 = pk
            qkm2 = qkm1
            qkm1 = qk

            If (qk <> 0) Then
                r = pk / qk
            End If

            If (r <> 0) Then
                T = Math.Abs((Ans - r) / r)
                Ans = r
            Else
                T = 1
            End If

            If (T < Thresh) Then
                Exit Do
            End If

            k1 = k1 + 1
            K2 = K2 - 1
            k3 = k3 + 2
            k4 = k4 + 2
            k5 = k5 + 1
            k6 = k6 + 1
            k7 = k7 + 2
            k8 = k8 + 2

            If ((Math.Abs(qk) + Math.Abs(pk)) > big) Then
                pkm2 = pkm2 * biginv
                pkm1 = pkm1 * biginv
                qkm2 = qkm2 * biginv
                qkm1 = qkm1 * biginv
            End If

            If ((Math.Abs(qk) < biginv) Or (Math.Abs(pk) < biginv)) Then
                pkm2 = pkm2 * big
                pkm1 = pkm1 * big
                qkm2 = qkm2 * big
                qkm1 = qkm1 * big
            End If
            n = n + 1
        Loop While (n <> 300)

        IncompleteBetaFE2 = Ans
    End Function

    ''' <summary>
    ''' Power series for the incomplete beta, used when b*x &lt;= 1 and x &lt;= 0.95. Terms are
    ''' added until one falls to MachineEpsilon / a or below. The sum is then scaled by x^a / B(a,
    ''' b), directly when a + b is under MAXGAM and x^a stays in range, and through logarithms
    ''' otherwise, with underflow giving 0. For example, a = b = 1 and x = 0.3 give S = 1 and a
    ''' result of 0.3.
    ''' </summary>
    Private Function IncompleteBetaPS(ByVal a As Double, _
                                      ByVal b As Double, _
                                      ByVal x As Double, _
                                      ByVal MAXGAM As Double) As Double
        Dim SgnGam, S, T, V, W, Z, Y, BasicCutOff As Double
        Dim n As Long

        Z = 1 / a
        T = (1 - b) * x
        V = T / (a + 1)
        Y = V
        W = T
        n = 2
        S = 0
        BasicCutOff = MachineEpsilon * Z

        Do While (Math.Abs(V) > BasicCutOff)
            T = (n - b) * x / n
            W = W * T
            V = W / (a + n)
            S = S + V
            n = n + 1
        Loop

        S = S + Y
        S = S + Z

        T = a * Math.Log(x)
        If ((a + b) < MAXGAM And Math.Abs(T) < Math.Log(MaxRealNumber)) Then
            W = Gamma(a + b) / (Gamma(a) * Gamma(b))
            S = S * W * Power(x, a)
        Else
            W = LnGamma(a + b, SgnGam) - LnGamma(a, SgnGam) - LnGamma(b, SgnGam) + T + Math.Log(S)
            If (W < Math.Log(MinRealNumber)) Then
                S = 0
            Else
                S = Math.Exp(W)
            End If
        End If


        IncompleteBetaPS = S
    End Function

    'Incomplete beta integral
    Public Function IncompleteBeta(ByVal a As Double, ByVal b As Double, ByVal x As Double) As Double

        ' Regularized incomplete beta I_x(a, b); x = 0 gives 0 and x = 1 gives 1. Small b*x goes
        ' to the power series. Otherwise, for x above a / (a + b), the roles of a and b and of x
        ' and 1 - x are swapped (AsgB = 1) and the result is 1 minus the swapped value. In that
        ' case a value at or below EPS is reported as 1 - EPS. The sign of (a + b - 2)x - (a - 1)
        ' picks which continued fraction to use.
        Dim xc, sg, BigNumA, BigNumAInv, MAXGAM, MINLOG, MAXLOG, EPS, Y, w, Z As Double

        Dim AsgB As Long

        EPS = MachineEpsilon
        BigNumA = 4503599627370496.0
        BigNumAInv = 2.220446049250313E-16
        MAXGAM = 171.6243769563027
        MINLOG = Math.Log(MinRealNumber)
        MAXLOG = Math.Log(MaxRealNumber)

        If (x = 0) Then
            IncompleteBeta = 0
            Exit Function
        End If
        If (x = 1) Then
            IncompleteBeta = 1
            Exit Function
        End If

        AsgB = 0

        ' For example, IncompleteBeta(1, 1, 0.3) takes this branch and returns 0.3.
        If ((b * x <= 1) And (x <= 0.95)) Then
            IncompleteBeta = IncompleteBetaPS(a, b, x, MAXGAM)
            Exit Function
        End If

        w = 1 - x

        If (x > (a / (a + b))) Then
            AsgB = 1
            Y = a
            a = b
            b = Y
            xc = x
            x = w
        Else
            xc = w
        End If

        If ((AsgB = 1) And (b * x <= 1) And (x <= 0.95)) Then
            Y = IncompleteBetaPS(a, b, x, MAXGAM)
            If (Y <= EPS) Then
                IncompleteBeta = 1 - EPS
            Else
                IncompleteBeta = 1 - Y
            End If
            Exit Function
        End If

        sg = (a + b - 2) * x - (a - 1)

        If (sg < 0) Then
            w = IncompleteBetaFE(a, b, x, BigNumA, BigNumAInv)
        Else
            w = IncompleteBetaFE2(a, b, x, BigNumA, BigNumAInv) / xc
        End If

        sg = a * Math.Log(x)
        Y = b * Math.Log(xc)

        ' The prefactor is multiplied out directly only when Gamma(a + b) and both powers stay in
        ' range. Otherwise the result is formed in log space below.
        If (((a + b) < MAXGAM) And (Math.Abs(sg) < MAXLOG) And (Math.Abs(Y) < MAXLOG)) Then
            Y = Power(xc, b)
            Y = Y * Power(x, a)
            Y = Y / a
            Y = Y * w
            Y = Y * (Gamma(a + b) / (Gamma(a) * Gamma(b)))
            If (AsgB = 1) Then
                If (Y <= EPS) Then
                    IncompleteBeta = 1 - EPS
                Else
                    IncompleteBeta = 1 - Y
                End If
            Else
                IncompleteBeta = Y
            End If
            Exit Function
        End If

        sg = sg + Y + LnGamma(a + b, Z) - LnGamma(a, Z) - LnGamma(b, Z)
        sg = sg + Math.Log(w / a)

        If (sg < MINLOG) Then
            Y = 0
        Else
            Y = Math.Exp(sg)
        End If

        If (AsgB = 1) Then
            If (Y <= EPS) Then
                Y = 1 - EPS
            Else
                Y = 1 - Y
            End If
        End If

        IncompleteBeta = Y
    End Function

    ''' <summary>
    ''' Lower-tail Student t probability P(T &lt;= t) for k degrees of freedom; t = 0 gives 0.5. t
    ''' below -2 uses the incomplete beta at k / (k + t^2). Other t use |t| and a finite series:
    ''' arctangent-based for odd k, algebraic for even k. The result is then signed and mapped by
    ''' 0.5 + 0.5p. For example, k = 1 and t = 1 give p = 0.5 and a result of 0.75.
    ''' </summary>
    Public Function StudentTDistribution(ByVal k As Long, ByVal t As Double) As Double

        Dim z, rk, f, tz, p, xsqk, j, x As Double

        If (t = 0) Then
            StudentTDistribution = 0.5
            Exit Function
        End If

        If (t < -2) Then
            rk = k
            z = rk / (rk + t * t)
            StudentTDistribution = 0.5 * IncompleteBeta(0.5 * rk, 0.5, z)
            Exit Function
        End If

        If (t < 0) Then
            x = -t
        Else
            x = t
        End If

        rk = k
        z = 1 + (x * x) / rk

        If (k Mod 2) <> 0 Then
            xsqk = x / Math.Sqrt(rk)
            p = Math.Atan(xsqk)
            If (k > 1) Then
                f = 1
                tz = 1
                j = 3

                ' The series adds terms up to index k - 2 and stops early once a term is
                ' negligible relative to the running sum.
                Do While ((j <= (k - 2)) And ((tz / f) > MachineEpsilon))
                    tz = tz * ((j - 1) / (z * j))
                    f = f + tz
                    j = j + 2
                Loop
                p = p + f * xsqk / z
            End If

            p = p * 2 / Math.PI
        Else
            f = 1
            tz = 1
            j = 2

            Do While ((j <= (k - 2)) And ((tz / f) > MachineEpsilon))
                tz = tz * ((j - 1) / (z * j))
                f = f + tz
                j = j + 2
            Loop

            p = f * x / Math.Sqrt(z * rk)
        End If

        If (t < 0) Then
            p = -p
        End If

        StudentTDistribution = 0.5 + 0.5 * p

    End Function

    Public Function findTvalue(ByVal prob As Single, ByVal df As Integer) As Single
        ' Note the argument order: probability first here, but degrees of freedom first in
        ' InvStudentTDistribution. The result is the lower-tail quantile, so it is negative for
        ' prob below 0.5.
        Return InvStudentTDistribution(df, prob)
    End Function

    ''' <summary>
    ''' Integer overload that returns (n - 1)! as a running product. For example, n = 5 gives 4 * 3
    ''' * 2 = 24. Calls with Double arguments bind to the Double overload instead.
    ''' </summary>
    Public Function Gamma(ByVal n As Integer) As Integer
        'Fractorial function for t-distribution
        'Gamma(n) = (n-1)!
        'Gamma(n) = (n-1)*(n-2)*(n-3)...(1)
        Dim fact As Integer, i As Integer
        fact = n - 1
        i = fact - 1
        Do While i >= 2
            fact = fact * i
            i = i - 1
        Loop
        Return fact
    End Function

#End Region

#Region "Confidence Level"
    Public Function tValueConf(ByVal tails As Integer) As StepHolder
        Dim stepH As New StepHolder
        ' Uses the whole a as a lower-tail probability with the df field as the degrees of
        ' freedom.
        Dim t As Single = findTvalue(a, df)
        stepH.add("t=" & t, "Find the t-value for the given confidence level and degrees of freedom.  This is normally done using a table of t-values.", 2)

        Return stepH
    End Function

    'Calculates the t-value
    Public Function tValue() As StepHolder
        ' Computes the statistic with tScore, passing the sample fields when uxb is nonzero and
        ' using tScore's defaults otherwise. It then takes the critical value from the z table at
        ' a and compares the two in the direction of meanEq, as claimMean does.
        Dim stepH As New StepHolder

        If uxb <> 0 Then
            stepH.merge(tScore(xb, uxb, sxb, n))
        Else
            stepH.merge(tScore())
        End If

        Dim tv As Single = stepH.rightSide
        Dim cv As Single

        cv = probToZscore(a)


        stepH.add("z=" & cv, "The critical value represents the z-score that provides a significance level of #" & a & "#.", 2)
        If meanEq.equal.IndexOf("<") >= 0 Then
            'Compare the two values using less than
            If tv <= cv Then
                stepH.add(tv & "<" & cv, "Since the z-score of the test statistic is less than the critical value, there is sufficient evidence to support the hypothesis #" & meanEq.str & "#.", 1)
            Else
                stepH.add(tv & ">" & cv, "Since the z-score of the test statistic is greater than the critical value, there is not sufficient evidence to support the hypothesis #" & meanEq.str & "#.", 1)
            End If
        Else
            'use >
            If tv >= cv Then
                stepH.add(tv & ">" & cv, "Since the z-score of the test statistic is greater than the critical value, there is sufficient evidence to support the hypothesis #" & meanEq.str & "#.", 1)
            Else
                stepH.add(tv & "<" & cv, "Since the z-score of the test statistic is less than the critical value, there is not sufficient evidence to support the hypothesis #" & meanEq.str & "#.", 1)
            End If
        End If

        Return stepH
    End Function

    ''' <summary>
    ''' Normal approximation to a binomial: the mean is n*p and sigma is sqrt(n*p*q), each
    ''' simplified by PolyOper. The simplified results overwrite the mean and sigma fields, so later
    ''' zScore calls use them. For example, n = 100 and p = q = 0.5 give mean 50 and sigma 5.
    ''' </summary>
    Public Function approxBinomial() As StepHolder
        Dim stepH As New StepHolder
        stepH.add("<Z>mu<z>=np", "First, find the mean of the binomial distribution.", 2)
        stepH.startPoly = "<Z>mu<z>="
        Dim str As String = "(" & n & ")(" & p & ")"
        stepH.add(str, "Fill in the known values.", 2)

        Dim stepPoly As StepHolder = New PolyOper(str, _probInfo).simplify
        stepPoly.changeToHighSetMedLow("Simplify the expression.")

        mean = stepPoly.last
        stepH.merge(stepPoly)

        stepH.add("<Z>sigma<z>=~(npq)~", "Next, find the standard deviation of the binomial distribution.", 2)
        stepH.startPoly = "<Z>sigma<z>="
        str = "~((" & n & ")(" & p & ")(" & q & "))~"
        stepH.add(str, "Fill in the known values.", 2)
        stepPoly = New PolyOper(str, _probInfo).simplify
        stepPoly.changeToHighSetMedLow("Simplify the expression.")

        sigma = stepPoly.last
        stepH.merge(stepPoly)

        ' zScore runs after the fields are overwritten, so its default mean and sigma are the
        ' binomial ones.
        Dim stepHZ As StepHolder = zScore()
        Dim newEq As String = stepHZ.last

        Return stepH
    End Function

    'Find the z-score as normal / sqrt(normal (1-normal)/n)
    Public Function zProp() As StepHolder
        ' Proportion test. The sample proportion is x / n, and z = (p_sample - p) / sqrt(p*q/n),
        ' with a local q = 1 - p that hides the field. For example, x = 60, n = 100 and p = 0.5
        ' give 0.6 and z = 0.1 / 0.05 = 2.
        Dim stepH As New StepHolder
        Dim q As Single = 1 - p
        stepH.add("z=(p<S>sample<s>-p)/~(pq/n)~", "First, find the mean of the binomial distribution.", 2)
        stepH.startPoly = "p<S>sample<s>="
        stepH.add("x/n", "The population proportion is the number of true results (#x#) divided by the total samples (#n#).", 2)
        stepH.add(x & "/" & n, "Fill in the known values.", 2)
        ' rightSide is read before each new step, so every step builds on the value the previous
        ' step left.
        stepH.add(New PolyStr(stepH.rightSide).makeDecimalAndSimplify, "Simplify the expression.", 2)

        stepH.startPoly = "z="
        Dim stepPoly As New StepHolder
        stepH.add("(" & stepH.rightSide & "-(" & p & "))/~((" & p & "*" & q & ")/" & n & ")~", "Fill in the known values to find #z#.", 2)
        stepPoly.merge(New PolyOper(stepH.rightSide, _probInfo).simplify)
        stepPoly.changeToHighSetMedLow("Simplify the expression.")
        stepH.merge(stepPoly)

        Return stepH

    End Function

    ''' <summary>
    ''' Builds GRID markup: a header row of "z" and the hundredths 0 to 0.09, then rows from the
    ''' rounded quantile minus 0.2 to plus 0.2 in steps of 0.1, never starting below 0. Each cell is
    ''' area(0, row + column) to four places with the leading zero trimmed. For example, prob = 0.9
    ''' gives a quantile of about 1.28 and rows from 1.1 to 1.5.
    ''' </summary>
    Public Function createTable(Optional ByVal prob As Single = -1, Optional ByVal zscore As Single = -1) As StepHolder
        Dim stepH As New StepHolder
        Dim table As String
        table = "<Z>GRID,11,6,"
        Dim z As Single
        Dim newZ As Single
        z = prob
        newZ = Math.Round(InvNormalDistribution(prob), 2)

        'get area for lower
        table = table & "z,"
        For i As Single = 0 To 0.09 Step 0.01
            table = table & i & ","
        Next
        'get the area for larger
        Dim lZ As Single = Math.Round((newZ - 0.2), 1)
        Dim bZ As Single = Math.Round((newZ + 0.2), 1)
        If lZ < 0 Then
            lZ = 0
        End If
        For a As Single = lZ To bZ Step 0.1
            table = table & a & ","
            For b As Single = 0 To 0.09 Step 0.01
                ' TrimStart removes the leading zero, so 0.3413 is shown as .3413.
                table = table & CStr(Math.Round(area(0, a + b), 4)).TrimStart("0") & ","
            Next
        Next
        table = table & "<z>"

        stepH.add(table, "test", 1)

        Return stepH
    End Function
    'given a probability find the closest z value
    Public Function findZscore(ByVal prob As Single) As StepHolder
        Dim stepH As New StepHolder
        Dim zScore As Single
        ' The inverse normal is rounded to two decimals to match the precision of a printed table.
        zScore = Math.Round(InvNormalDistribution(prob), 2)
        stepH.add("z=" & zScore, "To find the z-score for the standard normal distribution that corresponds to the given probability, look up the values in a standard table and find the closest match.", 2)
        Return stepH
    End Function

    'Returns the zScore of a given probability.  The value is the nearest zScore that meets the perameters
    Public Function probToZscore(ByVal prob As Single) As Single
        ' Looks up z in the zScoreList table. Probabilities below 0.5 give a negative z; others
        ' are mirrored as 1 - prob and give a positive z. Column index i stands for the hundredths
        ' digit 9 - i. An exact match at four places returns that cell; a value between two
        ' neighbours in a row returns the nearer one. For example, 0.025 matches row "1.9" at
        ' index 3 and gives -1.96, and 0.975 gives +1.96. If nothing matches, 0 is returned.
        Dim tHash As Hashtable = zScoreList()
        Dim dir As Integer = 1 'positive
        'if less than .5 look for a negative z value
        If prob < 0.5 Then
            dir = -1
        Else
            prob = 1 - prob
        End If
        ' Rounding to four places matches the precision of the table entries, so Single noise such
        ' as 1 - 0.975 still matches exactly.
        prob = Math.Round(prob, 4)
        Dim returnVal As Single
        For Each zkey As String In tHash.Keys
            Dim str() As String = tHash(zkey)
            For i As Integer = 8 To 0 Step -1
                Dim value1 As Single = str(i)
                Dim value2 As Single = str(i + 1)
                If Math.Round(value1, 4) = Math.Round(prob, 4) Then
                    returnVal = Math.Round(CSng(zkey) + (9 - i) / 100, 4) * dir
                    Return returnVal
                End If
                If Math.Round(value2, 4) = Math.Round(prob, 4) Then
                    returnVal = Math.Round(CSng(zkey) + (9 - (i + 1)) / 100, 4) * dir
                    Return returnVal
                End If
                If prob > value1 And prob < value2 Then
                    'If math is closer to shorter interval
                    If (Math.Abs(prob - value1) > Math.Abs(prob - value2)) Then
                        returnVal = Math.Round(CSng(zkey) + (9 - (i + 1)) / 100, 4) * dir
                    Else
                        returnVal = Math.Round(CSng(zkey) + (9 - i) / 100, 4) * dir
                    End If
                    Return returnVal
                End If
            Next
        Next
        Return returnVal

    End Function
#End Region

#Region "Z-Score"

    'probabilty to Z-score
    'Z-score to probability
    'Interval to probability
    'Probability to interval
    'Probability to Z-score
    Public Function probZscore(ByVal interval As String) As StepHolder
        ' Two kinds of input. An interval "z1<z<z2" uses area(0, |z|) for each bound and combines
        ' them according to the signs of the bounds: for example, -1<z<1 gives 0.3413-(-0.3413) =
        ' 0.6826. Anything else is solved for its variable, and the cumulative area from -10 gives
        ' the probability for "<" or its complement for ">".
        Dim stepH As New StepHolder


        'This must have an interval between two z-scores
        Dim iq As MultiIneqStr = New MultiIneqStr(interval)

        If iq.equal2 <> "" Then
            Dim areaStr As String
            Dim smallA As Single = area(0, Math.Abs(CSng(iq.leftside.str)))
            Dim largeA As Single = area(0, Math.Abs(CSng(iq.rightSide.str)))

            stepH.add("z=" & iq.leftside.str & " has an area under the curve " & smallA, "Find the value in a look up table of the probability of a z-score of less than #" & smallA & "#.", 2)
            stepH.add("z=" & iq.rightSide.str & " has an area under the curve of " & largeA, "Find the value in a look up table of the probability of a z-score of less than #" & largeA & "#.", 2)

            stepH.startPoly = "Area="
            ' A negative bound contributes a negated area, so the difference always spans the
            ' interval even when it crosses zero.
            If iq.rightSide.initStr.isNegative Then
                areaStr = "-" & largeA
            Else
                areaStr = largeA
            End If
            If iq.leftside.initStr.isNegative Then
                areaStr = areaStr & "-(-" & smallA & ")"
            Else
                areaStr = areaStr & "-(" & smallA & ")"
            End If

            stepH.add(areaStr, "To find the area between the two z-scores, subtract the smaller z-score value from the larger one.  For any negative z-score, change the sign of the result to negative.", 2)
            stepH.merge(New PolyOper(areaStr, _probInfo).simplify)
        Else
            'probability or the interval needs to be solved for
            'EX: X<85 how to find z value
            Dim eq As New EquationStr(interval)
            Dim newSolve As New StepHolder
            newSolve.merge(New EquationOper(eq.str, _probInfo, eq.getVar(0), False).solve())
            stepH.merge(newSolve)

            ' area(-10, z) is the full lower-tail probability. For example, z = 1.5 gives about
            ' 0.933.
            Dim areaVal As Single = area(-10, eq.rightSide.str)
            If eq.equalType.IndexOf("<") >= 0 Then
                stepH.add("Area=" & areaVal, "The area under the normal curve for #" & eq.str & "#, equals the probability of the z-score range (#" & stepH.last & "#) occurring.", 2)
            ElseIf eq.equalType.IndexOf(">") >= 0 Then
                stepH.startPoly = "Area="
                stepH.add("1-" & areaVal, "The area under the normal curve for #" & eq.str & "#, equals the probability of the z-score range (#" & stepH.last & "#) occuring.  In this problem, subtract the result from #1# to find the probability of a z-score greater than #" & eq.str & "#.", 2)
                stepH.merge(New PolyOper("1-" & areaVal, _probInfo).simplify)
            End If
        End If


        Return stepH
    End Function

    Public Function zScoreToProb(ByVal zscore As Single) As Single
        ' Passes the argument to InvNormalDistribution, so it is treated as a lower-tail
        ' probability and the matching z is returned.
        Return InvNormalDistribution(zscore)
    End Function


    'returns an error model of the probability
    Public Function zScoreProbability(ByVal z As Single) As StepHolder
        Dim stepH As New StepHolder
        Dim prob As Single = zScoreToProb(z)
        ' The step value is the area from the centre to z, about 0.3413 for z = 1.
        stepH.add(area(0, z), " DFD ", 2)
        Return stepH
    End Function
    'Returns a list of values
    Public Function zScoreList() As Hashtable
        ' Keys are the tenths of z from "0.0" to "3.4". Each value is ten strings in ascending
        ' order, read by probToZscore with index i standing for hundredths digit 9 - i.
        Dim zlist As Hashtable = New Hashtable
        zlist.Add("3.4", "0.0002,0.0003,0.0003,0.0003,0.0003,0.0003,0.0003,0.0003,0.0003,0.0003".Split(","))
        zlist.Add("3.3", "0.0003,0.0004,0.0004,0.0004,0.0004,0.0004,0.0004,0.0005,0.0005,0.0005".Split(","))
        zlist.Add("3.2", "0.0005,0.0005,0.0005,0.0006,0.0006,0.0006,0.0006,0.0006,0.0007,0.0007".Split(","))
        zlist.Add("3.1", "0.0007,0.0007,0.0008,0.0008,0.0008,0.0008,0.0009,0.0009,0.0009,0.0010".Split(","))
        zlist.Add("3.0", "0.0010,0.0010,0.0011,0.0011,0.0011,0.0012,0.0012,0.0013,0.0013,0.0013".Split(","))
        zlist.Add("2.9", "0.0014,0.0014,0.0015,0.0015,0.0016,0.0016,0.0017,0.0018,0.0018,0.0019".Split(","))
        zlist.Add("2.8", "0.0019,0.0020,0.0021,0.0021,0.0022,0.0023,0.0023,0.0024,0.0025,0.0026".Split(","))
        zlist.Add("2.7", "0.0026,0.0027,0.0028,0.0029,0.0030,0.0031,0.0032,0.0033,0.0034,0.0035".Split(","))
        zlist.Add("2.6", "0.0036,0.0037,0.0038,0.0039,0.0040,0.0041,0.0043,0.0044,0.0045,0.0047".Split(","))
        zlist.Add("2.5", "0.0048,0.0049,0.0051,0.0052,0.0054,0.0055,0.0057,0.0059,0.0060,0.0062".Split(","))
        zlist.Add("2.4", "0.0064,0.0066,0.0068,0.0069,0.0071,0.0073,0.0075,0.0078,0.0080,0.0082".Split(","))
        zlist.Add("2.3", "0.0084,0.0087,0.0089,0.0091,0.0094,0.0096,0.0099,0.0102,0.0104,0.0107".Split(","))
        zlist.Add("2.2", "0.0110,0.0113,0.0116,0.0119,0.0122,0.0125,0.0129,0.0132,0.0136,0.0139".Split(","))
        zlist.Add("2.1", "0.0143,0.0146,0.0150,0.0154,0.0158,0.0162,0.0166,0.0170,0.0174,0.0179".Split(","))
        zlist.Add("2.0", "0.0183,0.0188,0.0192,0.0197,0.0202,0.0207,0.0212,0.0217,0.0222,0.0228".Split(","))
        zlist.Add("1.9", "0.0233,0.0239,0.0244,0.0250,0.0256,0.0262,0.0268,0.0274,0.0281,0.0287".Split(","))
        zlist.Add("1.8", "0.0294,0.0301,0.0307,0.0314,0.0322,0.0329,0.0336,0.0344,0.0351,0.0359".Split(","))
        zlist.Add("1.7", "0.0367,0.0375,0.0384,0.0392,0.0401,0.0409,0.0418,0.0427,0.0436,0.0446".Split(","))
        zlist.Add("1.6", "0.0455,0.0465,0.0475,0.0485,0.0495,0.0505,0.0516,0.0526,0.0537,0.0548".Split(","))
        zlist.Add("1.5", "0.0559,0.0571,0.0582,0.0594,0.0606,0.0618,0.0630,0.0643,0.0655,0.0668".Split(","))
        zlist.Add("1.4", "0.0681,0.0694,0.0708,0.0721,0.0735,0.0749,0.0764,0.0778,0.0793,0.0808".Split(","))
        zlist.Add("1.3", "0.0823,0.0838,0.0853,0.0869,0.0885,0.0901,0.0918,0.0934,0.0951,0.0968".Split(","))
        zlist.Add("1.2", "0.0985,0.1003,0.1020,0.1038,0.1056,0.1075,0.1093,0.1112,0.1131,0.1151".Split(","))
        zlist.Add("1.1", "0.1170,0.1190,0.1210,0.1230,0.1251,0.1271,0.1292,0.1314,0.1335,0.1357".Split(","))
        zlist.Add("1.0", "0.1379,0.1401,0.1423,0.1446,0.1469,0.1492,0.1515,0.1539,0.1562,0.1587".Split(","))
        zlist.Add("0.9", "0.1611,0.1635,0.1660,0.1685,0.1711,0.1736,0.1762,0.1788,0.1814,0.1841".Split(","))
        zlist.Add("0.8", "0.1867,0.1894,0.1922,0.1949,0.1977,0.2005,0.2033,0.2061,0.2090,0.2119".Split(","))
        zlist.Add("0.7", "0.2148,0.2177,0.2206,0.2236,0.2266,0.2296,0.2327,0.2358,0.2389,0.2420".Split(","))
        zlist.Add("0.6", "0.2451,0.2483,0.2514,0.2546,0.2578,0.2611,0.2643,0.2676,0.2709,0.2743".Split(","))
        zlist.Add("0.5", "0.2776,0.2810,0.2843,0.2877,0.2912,0.2946,0.2981,0.3015,0.3050,0.3085".Split(","))
        zlist.Add("0.4", "0.3121,0.3156,0.3192,0.3228,0.3264,0.3300,0.3336,0.3372,0.3409,0.3446".Split(","))
        zlist.Add("0.3", "0.3483,0.3520,0.3557,0.3594,0.3632,0.3669,0.3707,0.3745,0.3783,0.3821".Split(","))
        zlist.Add("0.2", "0.3859,0.3897,0.3936,0.3974,0.4013,0.4052,0.4090,0.4129,0.4168,0.4207".Split(","))
        zlist.Add("0.1", "0.4247,0.4286,0.4325,0.4364,0.4404,0.4443,0.4483,0.4522,0.4562,0.4602".Split(","))
        zlist.Add("0.0", "0.4641,0.4681,0.4721,0.4761,0.4801,0.4840,0.4880,0.4920,0.4960,0.5000".Split(","))

        Return zlist
    End Function
    'Converts from an X value to a "Z" value
    Public Function zscoreNonstd() As StepHolder
        ' The three locals start empty, so they always take the x, mean and sigma fields. Each
        ' bound of range becomes a z-score through zScore, and probZscore is then given a z
        ' inequality with the same operators, so the probability is found on the standard scale.
        Dim stepH As New StepHolder
        Dim meanin, sigmain, xin As String
        If xin = "" Then
            xin = x
        End If
        If meanin = "" Then
            meanin = mean
        End If
        If sigmain = "" Then
            sigmain = sigma
        End If

        If range.equal2 <> "" Then
            stepH.merge(zScore(range.leftside.str, meanin, sigmain))
            Dim smallZ As String = stepH.rightSide
            stepH.merge(zScore(range.rightSide.str, meanin, sigmain))
            Dim largeZ As String = stepH.rightSide
            stepH.merge(probZscore(smallZ & range.equal1 & "z" & range.equal2 & largeZ))
        Else
            stepH.merge(zScore(range.center.str, meanin, sigmain))
            Dim perfZ As String = stepH.rightSide
            stepH.merge(probZscore("z" & range.equal1 & perfZ))
        End If

        Return stepH
    End Function

    'There are two ways to submit values
    'Through numeric or variable imputs
    'If no imputs are given use the values the problem contained
    Public Function zScore(Optional ByVal xin As String = "", Optional ByVal meanIn As String = "", Optional ByVal sigmaIn As String = "") As StepHolder
        ' Standardizes a single value as (x - mean) / sigma. Any empty argument takes the field of
        ' the same name. For example, x = 85, mean = 70 and sigma = 10 give (85-(70))/10, which
        ' simplifies to 1.5. Without a usable sigma it falls back to zScoreMean when the
        ' sample-mean fields are set; otherwise it returns an empty holder.
        Dim stepH As New StepHolder
        If xin = "" Then
            xin = x
        End If
        If meanIn = "" Then
            meanIn = mean
        End If
        If sigmaIn = "" Then
            sigmaIn = sigma
        End If

        If xin <> "" And meanIn <> "" And sigmaIn <> "" And sigmaIn <> 0 Then
            'use single X to find Z score
            stepH.startPoly = "z="
            stepH.add("(x-<Z>mu<z>)/(<Z>sigma<z>)", "The z-score converts a non-standard distribution to a standard distribution in order to find the probability of an event.", 2)
            Dim stepT As StepHolder = New StepHolder
            stepT.add("(" & xin & "-(" & meanIn & "))/" & sigmaIn, "Fill in the known values.", 2)
            stepH.merge(stepT)
            Dim newStr As String = New PolyStr(stepT.last).makeDecimalAndSimplify
            stepH.add(newStr, "Simplify the expression.", 2)
        ElseIf xb <> "" And sxb <> "" And uxb <> "" Then
            stepH.merge(zScoreMean())


        End If

        Return stepH
    End Function

    'Finds the t-value of a given probability
    'the sampling distribution mean subtracted from the sample mean divided by the sampling distribution sd.
    'Note the use of samples
    Public Function tScore(Optional ByVal xbin As String = "", Optional ByVal meanIn As String = "", Optional ByVal sigmaIn As String = "", Optional ByVal nIn As String = "") As StepHolder
        ' t = (x-bar - mean) / (sigma / sqrt(n)), with empty arguments taken from xb, mean, sigma
        ' and n. The square root is computed numerically before insertion, so xb = 52, mean = 50,
        ' sigma = 4 and n = 16 give (52-(50))/(4/(4)), which is 2.
        Dim stepH As New StepHolder
        If xbin = "" Then
            xbin = xb
        End If
        If meanIn = "" Then
            meanIn = mean
        End If
        If sigmaIn = "" Then
            sigmaIn = sigma
        End If
        If nIn = "" Then
            nIn = n
        End If

        stepH.startPoly = "t="
        stepH.add("(" & xbf & "-<Z>mu<z>)/((<Z>sigma<z>)/~n~)", "If a distribution is essentially normal, but there are not enough samples to approximate the normal distribution, use the t-distribution.", 2)
        Dim stepT As StepHolder = New StepHolder
        stepT.add("(" & xbin & "-(" & meanIn & "))/(" & sigmaIn & "/(" & Math.Sqrt(nIn) & "))", "Fill in the known values.", 2)
        stepH.merge(stepT)

        'Solve the equation
        Dim stepPoly As StepHolder = New PolyOper(stepT.last, _probInfo).simplify
        stepPoly.changeToHighSetMedLow("Simplify")
        stepH.merge(stepPoly)

        Return stepH
    End Function
#End Region

#Region "Area"
    ''' <summary>
    ''' A non-empty range right side means two bounds: both become z-scores through zScore and are
    ''' passed to probZscore as a "&lt;z&lt;" interval. Otherwise the single bound is passed with
    ''' "&gt;" or "&lt;". The last step restates P(range) with the value probZscore left in
    ''' rightSide.
    ''' </summary>
    Public Function findArea() As StepHolder
        Dim stepH As New StepHolder
        Dim lowZstr As String
        Dim highZstr As String
        If range.rightSide.str <> "" Then
            'The range is between two values
            stepH.startPoly = "P(" & range.str & ")="
            stepH.add("P(" & range.rightSide.str & ")-P(" & range.leftside.str & ")", "The probability that the value falls inside the range is the probability of the larger value occurring minus the probability of the smaller value occuring.", 2)
            stepH.startPoly = ""

            stepH.merge(zScore(range.leftside.str, Me.mean, Me.sigma))
            lowZstr = stepH.rightSide

            stepH.merge(zScore(range.rightSide.str, Me.mean, Me.sigma))
            highZstr = stepH.rightSide

            stepH.merge(probZscore(lowZstr & "<z<" & highZstr))
        Else
            If range.equal1.IndexOf(">") >= 0 Then
                stepH.merge(zScore(range.center.str, Me.mean, Me.sigma))
                Dim zStr = stepH.rightSide
                stepH.merge(probZscore("z>" & zStr))
            Else
                stepH.merge(zScore(range.center.str, Me.mean, Me.sigma))
                Dim zStr = stepH.rightSide
                stepH.merge(probZscore("z<" & zStr))
            End If
        End If

        stepH.add("P(" & range.str & ")=" & stepH.rightSide, "The probability that the value lies in the given range is #" & stepH.rightSide & "#.", 2)
        Return stepH
    End Function
    'Returns the area of certain bounds.
    'based of of a list of delta X and the area
    Public Function area(ByVal x As Single, ByVal mean As Single, ByVal sigma As Single) As Single
        ' Left Riemann sum of the standard density from 0 to (x - mean) / sigma in 0.001 steps,
        ' with the function name used as the accumulator. A bound below the mean gives an empty
        ' loop and a result of 0. The Exit For check stops Single rounding from adding a step past
        ' the bound.
        Dim stepH As New StepHolder
        Dim zVal As Single
        For zVal = 0 To (x - mean) / sigma Step 0.001
            If zVal >= (x - mean) / sigma Then
                Exit For
            End If
            area = area + probz(zVal) * 0.001
        Next
    End Function

    'Returns the area of certain bounds.
    'based of of a list of delta X and the area
    Public Function area(ByVal z1 As Single, ByVal z As Single) As Single
        ' Same sum from z1 to z. For example, area(0, 1) is about 0.341, and z at or below z1
        ' gives 0.
        Dim stepH As New StepHolder
        Dim zVal As Single
        For zVal = z1 To z Step 0.001
            If zVal >= z Then
                Exit For
            End If
            area = area + probz(zVal) * 0.001
        Next
    End Function

    'Returns the area of certain bounds.
    'based of of a list of delta X and the area
    Public Function area(ByVal z As Single) As Single
        ' Cumulative probability from -10 to z, which takes up to about 10000 steps per call;
        ' area(0) is about 0.5.
        Dim stepH As New StepHolder
        Dim zVal As Single
        For zVal = -10 To z Step 0.001
            If zVal >= z Then
                Exit For
            End If
            area = area + probz(zVal) * 0.001
        Next
    End Function


#End Region


#Region "Confidence Level"
    ''' <summary>
    ''' z for a sample mean: (x-bar - mu) / (sigma / sqrt(n)). Empty string arguments take the xb,
    ''' uxb and sxb fields. The displayed step keeps the root markup, while the computed string
    ''' inserts the numeric square root of the field n. For example, 105, 100, 15 and n = 36 give
    ''' (105-(100))/(15/6), which is 2.
    ''' </summary>
    Public Function zScoreMean(Optional ByVal xbIn As String = "", Optional ByVal uxbIn As String = "", Optional ByVal sxbIn As String = "", Optional ByVal nIn As Single = 0) As StepHolder
        Dim stepH As New StepHolder

        If xbIn = "" Then
            xbIn = xb
        End If
        If uxbIn = "" Then
            uxbIn = uxb
        End If
        If sxbIn = "" Then
            sxbIn = sxb
        End If
        If n = "" Then
            nIn = n
        End If

        stepH.startPoly = "z="
        stepH.add("(" & xbf & "-" & uxbf & ")/((" & sxbf & ")/~n~)", "The z-score converts a non-standard distribution to a standard distribution in order to find the probability of an event.  For the z-score of the distribution of means, the standard deviation is divided by the square root of the sample size.", 2)

        Dim stepT As StepHolder = New StepHolder
        stepT.add("(" & xbIn & "-(" & uxbIn & "))/(" & sxbIn & "/~(" & n & ")~)", "Fill in the known values.", 2)
        stepH.merge(stepT)
        Dim number As String
        number = Math.Sqrt(n)
        Dim str As String = "(" & xbIn & "-(" & uxbIn & "))/(" & sxbIn & "/" & number & ")"
        Dim point As String = New PolyStr(str).makeDecimalAndSimplify
        stepH.add(point, "Simplify the expression.", 2)

        Return stepH


    End Function

    ''' <summary>
    ''' Standard error sigma / sqrt(n); plus signs are removed from n before it goes inside the root
    ''' markup. For example, sigma = 12 and n = 36 simplify to 2, and a decimal step follows.
    ''' </summary>
    Public Function errorMean() As StepHolder
        Dim stepH As New StepHolder
        stepH.startPoly = "<Z>sigma<z><S><Z>mu<z><s>="
        stepH.add("(<Z>sigma<z>)/~(n)~", "To find the standard error of the mean, divide the standard deviation by the number of samples using the Central Limit Theorem.", 2)
        Dim str As String = (sigma & "/(~" & n.Replace("+", "") & "~)")
        stepH.add(str, "Fill in the known values.", 2)

        Dim stepH2 As StepHolder = New PolyOper(str, _probInfo).simplify
        stepH2.add(New PolyStr(stepH2.last).makeDecimalAndSimplify, "Divide.", 2)

        stepH2.changeToHighSetMedLow("Simplify the result.")
        stepH.merge(stepH2)

        Return stepH

    End Function

    Public Function probErrorMean() As StepHolder
        Dim stepH As New StepHolder
        Dim stepEM As StepHolder = errorMean()

        Return stepH

    End Function

    ''' <summary>
    ''' E = critical value * sigma / sqrt(n). When n is 30 or less, the critical value is the t with
    ''' n - 1 degrees of freedom at a / 2; otherwise it is the table z at a / 2. Math.Abs is applied
    ''' because both lookups return a negative lower-tail value. For example, a = 0.05, n = 36 and
    ''' sigma = 12 give 1.96 * 12 / 6 = 3.92.
    ''' </summary>
    Public Function maximumError() As StepHolder
        Dim stepH As New StepHolder
        stepH.startPoly = "E="
        Dim z As String

        If n <= 30 Then
            stepH.add("(t<S><Z>alpha<z>/2<s><Z>sigma<z>)/~n~", "The formula provides the maximum error within a #1-<Z>alpha<z># confidence level.  Since there are less than #30# samples, use the t-distribution.", 2)
            z = CStr(Math.Abs(findTvalue(a / 2, n - 1)))
        Else
            stepH.add("(z<S><Z>alpha<z>/2<s><Z>sigma<z>)/~n~", "The formula provides the maximum error within a #1-<Z>alpha<z># confidence level.", 2)
            z = CStr(Math.Abs(probToZscore(a / 2)))
        End If


        ' replaceFrontPlus strips a leading plus from n so that the root markup holds a bare
        ' number.
        Dim str As String = z & "*" & sigma & "/~" & New MathString(n).replaceFrontPlus & "~"
        stepH.add(str, "Insert the known values into the formula.", 2)
        Dim stepPoly As String = New PolyStr(str).makeDecimalAndSimplify
        stepH.add(stepPoly, "Simplify the result.", 2)

        Return stepH
    End Function

    Public Function confidenceLevel() As StepHolder
        Dim stepH As New StepHolder
        stepH.merge(maximumError())
        ' After the merge, rightSide is the simplified maximum error E.
        Dim moe As String = stepH.rightSide
        stepH.add(xbf & "-E<<Z>mu<z><" & xbf & "PLUSE", "The confidence level is the range of values for the real mean based on the estimated mean and a degree of confidence.", 2)

        stepH.add(xb & "-" & moe & "<<Z>mu<z><" & xb & "+" & moe, "Insert the known values into the interval.", 2)
        ' Both ends are computed numerically. For example, x-bar = 50 and E = 3.92 give 46.08 < mu
        ' < 53.92.
        stepH.add(CSng(xb) - CSng(moe) & "<<Z>mu<z><" & CSng(xb) + CSng(moe), "Simplify the result.  The actual mean with a #1-<S>alpha<z># confidence level is within this interval.", 2)
        Return stepH
    End Function

    ''' <summary>
    ''' Minimum sample size from n = (z * sigma / E)^2, using the table z at a / 2 made positive,
    ''' then rounded up with Int + 1. For example, a = 0.05, sigma = 12 and E = 2 give 11.76^2 =
    ''' 138.2976, which becomes 139.
    ''' </summary>
    Public Function sampleSize() As StepHolder
        Dim stepH As New StepHolder

        'Find the sample size given the error
        stepH.add("E=(z<S><Z>alpha<z>/2<s><Z>sigma<z>)/~n~", "Use the formula involving both maxmium error (#E#) and sample size #n#.", 2)
        stepH.startPoly = "n="
        Dim str As String = "[(z<S><Z>alpha<z>/2<s><Z>sigma<z>)/E]^2^"

        'Create an eq for n.
        stepH.add(str, "Set up the formula to solve for #n# by rearranging the formula for the maximum error (#E#).", 2)
        Dim z As String = CStr(Math.Abs(probToZscore(a / 2)))
        str = "[(" & z & "*" & sigma & ")/" & E & "]^2^"

        stepH.add(str, "Insert the known values into the interval.", 2)

        Dim stepPoly As StepHolder = New StepHolder
        stepPoly.merge(New PolyOper(str, _probInfo).simplify)
        stepPoly.changeToHighSetMedLow("Simplify the result.")

        stepH.merge(stepPoly)
        stepH.add(Int(stepPoly.rightSide) + 1, "Round the result up to find the minimum sample size #n# that is required to reach the desired confidence level.", 2)

        Return stepH
    End Function
    ''' <summary>
    ''' Builds the same steps as confidenceLevel from maximumError, which itself switches to the t
    ''' value for small samples; only the alpha markup in the last message differs.
    ''' </summary>
    Public Function confidenceLevelSmall() As StepHolder
        Dim stepH As New StepHolder
        stepH.merge(maximumError())
        Dim moe As String = stepH.rightSide
        stepH.add(xbf & "-E<<Z>mu<z><" & xbf & "PLUSE", "The confidence level is the range of values for the real mean based on the estimated mean and a degree of confidence.", 2)

        stepH.add(xb & "-" & moe & "<<Z>mu<z><" & xb & "+" & moe, "Insert the known values into the interval.", 2)
        stepH.add(CSng(xb) - CSng(moe) & "<<Z>mu<z><" & CSng(xb) + CSng(moe), "Simplify the result.  The actual mean with a #1-<Z>alpha<z># confidence level is within this interval.", 2)
        Return stepH
    End Function
#End Region
End Class
