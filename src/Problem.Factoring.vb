' Builds step-by-step worked solutions for many kinds of problem, each by reading the problem text
' in probIn and returning a StepHolder filled from an operation class such as PolyOper,
' SimplePolyOper, SequenceOper, EquationOper or MatrixOper, with probInfo passed along. Most
' methods start an empty StepHolder, merge the operation's steps and return it; several first
' simplify and, when sh.last is non-empty, continue from that simplified text instead of probIn.
' Shared fields carry choices between calls: _derivVar, _implicitVar, _nth, _roundDig and quadrant
' are filled from a default, a random pick or a prompt on first use and then reused. The factoring
' methods run factorPreStep, split off a front term and its bracket, factor what is inside, and
' splice the result back with mergeInside. A few methods also rewrite probIn itself, so later
' calls see the changed text.
Imports System.Math

Partial Public Class Problem

#Region " Member Variables "

    ' General Variables

    ' Variables for certain problem types

    ' PUBLIC Variables
#End Region

    ' ********************************** START OF Variables Problem Types **********************************
#Region " Functions of All Zeros "
    ''' <summary>
    ''' Finds all zeros of the right side of an equation. The right side is simplified first, and
    ''' those steps are shown behind the left side and the equals sign. When simplification produced
    ''' a result, a new EquationStr is built from sh.last so that the zero search works on the
    ''' simplified form.
    ''' </summary>
    Public Function funcAllZeros() As StepHolder
        Dim sh As New StepHolder(Nothing)
        Dim equalStr As New EquationStr(probIn)
        ' The simplification steps are shown after the left side and the equals sign.
        sh.startPoly = equalStr.leftSide.str & equalStr.equal
        sh.merge(New PolyOper(equalStr.rightSide.str, probInfo).simplify)
        If sh.last <> "" Then
            ' Create a new equation out of the simplification of the problem.
            equalStr = New EquationStr(sh.last)
        End If
        ' The prefix is cleared after the simplification steps, so it is no longer set when the
        ' zero-finding steps are merged below.
        sh.startPoly = ""
        ' When the right side is still complex after simplification, no zeros are sought and only
        ' the simplification steps are returned.
        If equalStr.rightSide.isComplex = False Then
            ' Must have complex polynomial on right of equation.
            sh.merge(New SimplePolyOper(equalStr.rightSide.str, probInfo, False, False, False, False, False, False, False, False, False, False, False, False).allZeros)
        End If
        Return sh
    End Function
#End Region

#Region " Functions Rational Roots "
    ''' <summary>
    ''' Finds the real roots of the right side with the rational root method. The flow is the same
    ''' as funcAllZeros, except that no left-side prefix is set. The equation is rebuilt by joining
    ''' the original left side, the equals sign and sh.last, so sh.last is used here as the
    ''' simplified right side alone.
    ''' </summary>
    Public Function funcRealRoots() As StepHolder
        Dim sh As New StepHolder(Nothing)
        Dim equalStr As New EquationStr(probIn)
        sh.merge(New PolyOper(equalStr.rightSide.str, probInfo).simplify)
        If sh.last <> "" Then
            ' Create a new equation out of the simplification of the problem.
            equalStr = New EquationStr(equalStr.leftSide.str & equalStr.equal & sh.last)
        End If

        If equalStr.rightSide.isComplex = False Then
            ' Must have complex polynomial on right of equation.
            sh.merge(New SimplePolyOper(equalStr.rightSide.str, probInfo, False, False, False, False, False, False, False, False, False, False, False, False).finaRealRootsRRT(False))
        End If
        Return sh
    End Function
#End Region

    ''' <summary>
    ''' Holds the derivative variable as text. It can take either the bare variable or the "d/dx"
    ''' form offered by getDerivativeChoices, because derivative() strips the "d/d" prefix. An empty
    ''' value makes derivative() pick a default.
    ''' </summary>
    Public Property derivativeVar() As String
        Get
            Return _derivVar
        End Get
        Set(ByVal Value As String)
            _derivVar = Value
        End Set
    End Property

    ''' <summary>
    ''' True only for one of the derivative subjects listed in isDerivative and only when the
    ''' problem has more than one non-constant variable. With a single variable, derivative() can
    ''' choose it without asking.
    ''' </summary>
    Public ReadOnly Property needDerivativeVar() As Boolean
        Get
            If isDerivative() And New PolyStr(probIn).varListNoConstants.Count > 1 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

#Region " IsDerrivative "
    ''' <summary>
    ''' Matches subj.id against a fixed set of nine id strings. Any id outside the set, including an
    ''' empty one, gives False.
    ''' </summary>
    Public Function isDerivative() As Boolean
        If subj.id = "1105" Or subj.id = "2000" Or subj.id = "2005" Or subj.id = "2006" Or _
        subj.id = "2007" Or subj.id = "29" Or subj.id = "123" Or subj.id = "124" Or subj.id = "125" Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region

#Region " getDerivativeChoices "
    ''' <summary>
    ''' Returns one "d/d" entry per non-constant variable, in the order varListNoConstants gives
    ''' them. For variables x and y the list is "d/dx" and "d/dy". With no variables the list is
    ''' empty.
    ''' </summary>
    Public Function getDerivativeChoices() As ArrayList
        Dim choices As New ArrayList
        Dim varStr As String

        Dim derivativeVars As New ArrayList
        Dim iterator As String
        For Each iterator In New PolyStr(probIn).varListNoConstants
            choices.Add("d/d" & iterator)
        Next

        Return choices
    End Function
#End Region

#Region " Variables For Derivative "
    ''' <summary>
    ''' Returns the same variables as getDerivativeChoices, without the "d/d" prefix.
    ''' </summary>
    Public Function derivativeVars() As ArrayList
        Return New PolyStr(probIn).varListNoConstants
    End Function
#End Region

#Region " Functions - Rational Roots "
    ''' <summary>
    ''' Splits a system of equations into filled equations and the one that still holds the
    ''' "&lt;O&gt;" marker, then finds rational roots with the marked equation as the guess and the
    ''' filled ones as data.
    ''' </summary>
    Private Function functionRoots() As StepHolder
        Dim guessStr As String
        Dim sh As New StepHolder(Nothing)
        Dim equations As New EquationSystemStr(probIn)
        Dim equation As EquationStr
        Dim filledEquations As New ArrayList

        ' Get only filled equations
        For Each equation In equations.getAllEq
            ' Each equation holding the marker overwrites guessStr, so with several marked
            ' equations the last one is used.
            If equation.str.IndexOf("<O>") >= 0 Then

                ' This is an empty equation , so save it
                guessStr = equation.str
            Else

                ' This is a filled equation, so add it to a filled equations array
                filledEquations.Add(equation.str)
            End If
        Next

        sh.merge(New FunctionOper(guessStr, probInfo).rationalRoots(filledEquations))

        Return sh
    End Function
#End Region

    ''' <summary>
    ''' Completes the square for a perfect-square trinomial. Any "+c" or "+k" text is removed from
    ''' probIn, so "x^2+6x+c" becomes "x^2+6x". The change is stored back into probIn and stays for
    ''' later calls.
    ''' </summary>
    Public Function perfectTrinomial() As StepHolder
        Dim s As New StepHolder(Nothing)

        probIn = probIn.Replace("+c", "").Replace("+k", "")

        s.merge(New SimplePolyOper(probIn, probInfo, False, False, False, False, False, False, False, False, False, False, False, False).findSq)

        Return s
    End Function

    ''' <summary>
    ''' Rewrites with negative exponents only when the text parses as a complex expression.
    ''' Otherwise an empty StepHolder is returned.
    ''' </summary>
    Public Function toNegExp() As StepHolder
        Dim sh As New StepHolder(Nothing)
        Dim cex As New ComplexExprStr(probIn)

        If cex.isComplex Then
            sh.merge(New ComplexExprOper(probIn, probInfo, False, False, False, False, False, False, False, False, False, False, False).toNegExp)
        End If

        Return sh
    End Function

    Public Function funcPrime() As StepHolder
        Return New FunctionOper(probIn, probInfo).funcPrime
    End Function

    ' ********************************* END OF Variables Problem Types *********************************
    ' ========================================================================================
    ' ********************************* START OF Functions Problem Types *********************************
#Region " Parallel and Perpendicular Lines "
    ''' <summary>
    ''' Every "and" in the problem is turned into a comma, so "y=2x+1 and (1,3)" reaches
    ''' EquationPointOper as a comma-separated list. perpLinePoint below prepares its input the same
    ''' way.
    ''' </summary>
    Private Function paraLinePoint() As StepHolder
        Dim sh As New StepHolder(Nothing)
        sh.merge(New EquationPointOper(probIn.Replace("and", ","), probInfo).paraEq)
        Return sh
    End Function

    Private Function perpLinePoint() As StepHolder
        Dim sh As New StepHolder(Nothing)
        sh.merge(New EquationPointOper(probIn.Replace("and", ","), probInfo).perpEq)
        Return sh
    End Function
#End Region

#Region " Combine Rational Expressions "
    ''' <summary>
    ''' Combines rational expressions by simplifying the whole problem. Two of PolyOper's flags are
    ''' set to True here, and their meaning lies in PolyOper.
    ''' </summary>
    Private Function combine() As StepHolder
        Dim stepHolder As New StepHolder(Nothing)

        stepHolder.merge(New PolyOper(probIn, probInfo, False, True, False, False, False, False, False, False, True, False, False, False, False).simplify)

        Return stepHolder
    End Function
#End Region

#Region " Implicit Differentiation "
    ''' <summary>
    ''' Implicit differentiation needs at least two non-constant variables. With only one, a single
    ''' explanatory step is returned instead.
    ''' </summary>
    Private Function implicitDiff() As StepHolder
        Dim sh As New StepHolder(Nothing)
        Dim equation As New EquationStr(probIn)
        Dim possibleVars As New ArrayList
        If equation.varListNoConstants.Count > 1 Then
            ' Practice-test problems always reset _implicitVar to the first choice, replacing any
            ' earlier value. Normal problems keep a value set by the parent and fall back to the
            ' first choice only when it is blank.
            possibleVars = getImplicitChoices()

            ' If the _implicitVar variable is blank, set it based on the parent problem and the type of problem (practice test).
            If isPracticeTestProblem Then
                ' This is a practice test problem.
                '  Use the first variable.
                _implicitVar = possibleVars(0)
            Else
                ' This is a normal problem.
                If _implicitVar = "" Then
                    ' The parent didn't set the implicitVar, so use the first variable.
                    _implicitVar = possibleVars(0)
                End If
            End If

            sh.merge(New EquationOper(probIn, probInfo, _implicitVar, False, False, False, False, False, False).implicitDiff(_implicitVar))
        Else
            sh.add("Cannot implicitly differentiate.", "Since there is only one variable in this equation, it cannot be implicitly differentiated.", 2, "", "", False, False, False)
        End If

        Return sh
    End Function

#End Region

#Region " L'Hospital's Rule "
    ''' <summary>
    ''' Applies L'Hospital's rule to the limit in probIn.
    ''' </summary>
    Private Function lhospital() As StepHolder
        Dim sh As New StepHolder(Nothing)

        sh.merge(New LimitOper(probIn, probInfo).LHospitalsRule)

        Return sh
    End Function
#End Region

#Region " Derivative "
    ''' <summary>
    ''' Differentiates probIn with respect to _derivVar and returns dsh, not sh.
    ''' </summary>
    Private Function derivative() As StepHolder
        Dim equationStr As EquationStr
        Dim implicitInfo As New ImplicitInfo
        Dim sh As New StepHolder(Nothing)
        Dim dsh As New StepHolder(Nothing)
        Dim choices As New ArrayList
        Dim varS As String = ""

        ' When no variable was chosen, the first choice is used, and "x" is used when there are
        ' none. For choices "d/dx" and "d/dy", "d/dx" loses its d characters to give "/x", and
        ' getVar(0) takes x from it. The value is stored in _derivVar and reused by later calls.
        If _derivVar = "" Then
            choices = getDerivativeChoices()

            If choices.Count > 1 Then
                _derivVar = New ExprStr(choices(0).replace("d", "")).getVar(0)
            ElseIf choices.Count = 1 Then
                _derivVar = New ExprStr(choices(0).replace("d", "")).getVar(0)
            Else
                _derivVar = "x"
            End If
        Else
            ' A chosen value may be either "d/dx" or "x"; stripping the prefix turns both into
            ' "x".
            _derivVar = Me._derivVar.Replace("d/d", "")
        End If

        ' The derivative is taken as explicit, with an empty extra list.
        implicitInfo.isImplicitProb = False
        dsh.merge(New PolyOper(probIn, probInfo).derivative(_derivVar, implicitInfo, New ArrayList))
        ' When the last derivative step is a whole equation, one more step states just its right
        ' side as the derivative, with the math wrapped in # as in the other explanations in this
        ' file.
        equationStr = New EquationStr(dsh.last)
        If equationStr.initStr.isEquation Then
            dsh.add(equationStr.rightSide.str, "The derivative of #" & probIn & "# is #" & equationStr.rightSide.str & "#.", , , , , False)
        End If

        Return dsh
    End Function
#End Region

#Region " Addidtion Rule "
    ''' <summary>
    ''' Applies the addition rule, passing the mutuallyExclusive field to choose the form of the
    ''' rule.
    ''' </summary>
    Private Function additionRule() As StepHolder
        Dim sh As New StepHolder(Nothing)

        sh.merge(New ProbabilityFunc(probIn, probInfo).addition(mutuallyExclusive))

        Return sh
    End Function
#End Region

#Region " Multiplication Rule "
    Private Function multiplicationRule() As StepHolder
        Dim sh As New StepHolder(Nothing)

        ' The multiplication rule and the conditional probability below both take the dependent
        ' field.
        sh.merge(New ProbabilityFunc(probIn, probInfo).multiplication(dependent))

        Return sh
    End Function
#End Region

#Region " Conditional Probability "
    Private Function conditionalProb() As StepHolder
        Dim sh As New StepHolder(Nothing)

        sh.merge(New ProbabilityFunc(probIn, probInfo).conditional(dependent))

        Return sh
    End Function
#End Region

#Region " Volume Between the Curve "
    ''' <summary>
    ''' Finds the volume of revolution for a system of equations.
    ''' </summary>
    Private Function volumeBetweenTheCurve() As StepHolder
        Dim sh As New StepHolder(Nothing)
        Dim subtr As New EquationStr("")
        Dim eqSys As New EquationSystemStr(probIn)

        ' Find the bounds -> y-axis or x-axis, or an equation with a single variable
        Dim eqStr2 As EquationStr

        Dim choices As New ArrayList
        choices.Add("y-axis (x=0)")
        choices.Add("x-axis (y=0)")


        ' Candidate bounds are the two axes plus each equation with exactly one variable, cleaned
        ' for display.
        For Each eqStr2 In eqSys.getAllEq
            If eqStr2.varListNoConstants.Count = 1 Then
                choices.Add(New StepHolder(Nothing).cleanIt(eqStr2.str, False))
            End If
        Next

        ' The axis passed on to rotationalVolume is always y=0.
        subtr = New EquationStr("y=0")

        sh.merge(New EquationSystemOper(probIn, probInfo).rotationalVolume(subtr))

        Return sh
    End Function
#End Region

#Region " Newtons Method "
    ''' <summary>
    ''' Runs Newton's method only when exactly two equations are given; otherwise an empty
    ''' StepHolder is returned.
    ''' </summary>
    Private Function newtonsMethod() As StepHolder
        Dim sh As New StepHolder(Nothing)
        Dim eqSys As New EquationSystemStr(probIn)
        If eqSys.getAllEq.Count = 2 Then
            ' In the first equation, the "<O>+f,x<o>" text is replaced by y to give the function.
            ' The right side of the second equation is used as the starting value, and x is the
            ' variable.
            sh.merge(New EquationOper(eqSys(0).str.Replace("<O>+f,x<o>", "y"), probInfo, "x").newtonsMethod(eqSys(1).rightSide.str))
        End If
        Return sh
    End Function
#End Region

#Region "Other Trig Functions if some already given - System of Equations "
    ''' <summary>
    ''' The False flag asks for the other trig values; otherTrigIden passes True to ask for the
    ''' identity form instead.
    ''' </summary>
    Private Function otherTrig() As StepHolder
        Return New EquationSystemOper(probIn, probInfo).otherTrig(False)
    End Function

    Private Function otherTrigIden() As StepHolder
        Return New EquationSystemOper(probIn, probInfo).otherTrig(True)
    End Function
#End Region

#Region " Integral "
    ''' <summary>
    ''' Evaluates the integral; fundIntegral below uses the fundIntegral method of the same
    ''' operation class instead.
    ''' </summary>
    Private Function integral() As StepHolder
        Dim sh As New StepHolder(Nothing)

        sh.merge(New IntegralOper(probIn, probInfo, False).evaluate)

        Return sh
    End Function

    Private Function fundIntegral() As StepHolder
        Dim sh As New StepHolder(Nothing)

        sh.merge(New IntegralOper(probIn, probInfo, False).fundIntegral)

        Return sh
    End Function
#End Region

#Region " Divide Out "
    ''' <summary>
    ''' Divides out the expression, with the second ComplexExprOper flag set to True.
    ''' </summary>
    Private Function divideExpr() As StepHolder
        Dim sh As New StepHolder(Nothing)
        sh.merge(New ComplexExprOper(probIn, probInfo, False, True, False, False, False, False, False, False, False, False, False).divideOutExpr)
        Return sh
    End Function

#End Region

#Region " Change Equation to an Exponential and Logarithm "
    ''' <summary>
    ''' Converts a logarithmic equation to exponential form. This is done only when each side has
    ''' exactly one term and the equation contains a log; otherwise nothing is returned.
    ''' </summary>
    Private Function convertToExp() As StepHolder
        Dim equalStr As EquationStr
        Dim sh As New StepHolder(Nothing)

        equalStr = New EquationStr(probIn)
        If equalStr.leftSide.numberOfTerms = 1 And equalStr.rightSide.numberOfTerms = 1 Then
            ' In the Expression(x) to an Expression(y)
            If equalStr.hasLog Then
                sh.merge(New EquationOper(probIn, probInfo, "", False, False, False, False, False, False).convertToExp())
            End If
        End If

        Return sh
    End Function

    ''' <summary>
    ''' Converts to logarithmic form under the same one-term-per-side rule, but without the log
    ''' check.
    ''' </summary>
    Private Function convertToLog() As StepHolder
        Dim equalStr As EquationStr
        Dim sh As New StepHolder(Nothing)

        equalStr = New EquationStr(probIn)
        If equalStr.leftSide.numberOfTerms = 1 And equalStr.rightSide.numberOfTerms = 1 Then
            sh.merge(New EquationOper(probIn, probInfo, "", False, False, False, False, False, False).convertToLog())
        End If

        Return sh
    End Function
#End Region

#Region " Points of Domain and Range "
    ''' <summary>
    ''' Finds the domain and range of the given points; pointsInverse below finds their inverse.
    ''' </summary>
    Private Function pointsDomain() As StepHolder
        Dim sh As New StepHolder(Nothing)

        sh.merge(New SequenceOper(probIn, probInfo).domainRange)

        Return sh
    End Function
#End Region

#Region " Inverse At a Point "
    Private Function pointsInverse() As StepHolder
        Dim sh As New StepHolder(Nothing)

        sh.merge(New SequenceOper(probIn, probInfo).inverse)

        Return sh
    End Function
#End Region

#Region " Vector Arithmetic "
    ''' <summary>
    ''' Simplifies vector arithmetic through VectorPoly.
    ''' </summary>
    Private Function vectorArith() As StepHolder
        Dim sh As New StepHolder(Nothing)

        sh.merge(New VectorPoly(probIn, probInfo).simplify)

        Return sh
    End Function
#End Region

#Region " GCF "
    ''' <summary>
    ''' Turns a list of numbers into a sum so that factoring it yields the GCF.
    ''' </summary>
    Private Function findGCF() As StepHolder
        Dim newStr As String
        ' Commas become "+", "<n>" is removed and "<N>" becomes "+", then doubled signs are
        ' tidied. For example "12,-18" becomes "12+-18" and then "12-18".
        newStr = probIn.Replace(",", "+").Replace("<n>", "").Replace("<N>", "+").Replace("+-", "-").Replace("++", "+")
        probIn = newStr
        ' The rewritten text is stored in probIn before factoring, so it stays changed for later
        ' calls.
        Return factGCF()
    End Function

    ''' <summary>
    ''' Factors out the GCF and then adds a final step that states the GCF.
    ''' </summary>
    Private Function factGCF() As StepHolder
        Dim sh As New StepHolder(Nothing)

        ' Complex polynomials go through factorAny. Others use SimplePolyOper.factor with one of
        ' its flags set to True.
        If New PolyStr(probIn).isComplex Then
            sh.merge(factorAny)
        Else
            sh.merge(New SimplePolyOper(probIn, probInfo, False, False, False, False, False, False, False, False, False, True, False, False).factor)
        End If

        ' The GCF is found in this order. First the saved factor is used when one is set.
        ' Otherwise the front term of the factored result is used, with -1 reported as "-1". A
        ' front term of 1 adds no step.
        If sh.last <> "" Then
            ' Then check to see if it was factored and add the common variable.
            If sh.saveFactor <> "" Then
                sh.add(sh.saveFactor, "The GCF (Greatest Common Factor) is the polynomial that was factored from each expression.", 1, "", "", False, False, False)
            Else
                ' Check for -1 which could still occur.
                ' First check if there is even a frontTerm of -1.
                Dim factoredStr As ComplexFactorStr = New ComplexFactorStr(sh.last)
                ' For a last step that reads 3(2x+3) with no saved factor, the front term is 3 and
                ' 3 is reported.
                If factoredStr.frontTerm.isNegOne Then
                    sh.add("-1", "The GCF (Greatest Common Factor) is the term in front of the factored expression.", 1, "", "", False, False, False)
                ElseIf Not factoredStr.frontTerm.isOne Then
                    sh.add(factoredStr.frontTerm.str, "The GCF (Greatest Common Factor) is the term in front of the factored expression.", 1, "", "", False, False, False)
                End If
            End If
        Else
            ' When factoring produced no steps at all, the GCF is stated as 1.
            sh.add("1", "Since there are no common prime factors, the GCF is #1#.", 2, "", "", False, False, False)
        End If
        Return sh
    End Function
#End Region

#Region " Descriptive Statistics "
    ''' <summary>
    ''' Each descriptive statistic below hands the whole data list in probIn to SequenceOper and
    ''' merges its steps.
    ''' </summary>
    Private Function mean() As StepHolder
        Dim sh As New StepHolder(Nothing)

        sh.merge(New SequenceOper(probIn, probInfo).mean)

        Return sh
    End Function

    Private Function geomMean() As StepHolder
        Dim sh As New StepHolder(Nothing)

        sh.merge(New SequenceOper(probIn, probInfo).geomMean)

        Return sh
    End Function

    Private Function rmsMean() As StepHolder
        Dim sh As New StepHolder(Nothing)

        sh.merge(New SequenceOper(probIn, probInfo).rmsMean)

        Return sh
    End Function

    Private Function median() As StepHolder
        Dim sh As New StepHolder(Nothing)

        ' median is called with False.
        sh.merge(New SequenceOper(probIn, probInfo).median(False))

        Return sh
    End Function

    Private Function arrange() As StepHolder
        Dim sh As New StepHolder(Nothing)

        sh.merge(New SequenceOper(probIn, probInfo).arrange)

        Return sh
    End Function

    Private Function mode() As StepHolder
        Dim sh As New StepHolder(Nothing)

        sh.merge(New SequenceOper(probIn, probInfo).mode)

        Return sh
    End Function

    Private Function skew() As StepHolder
        Dim sh As New StepHolder(Nothing)

        sh.merge(New SequenceOper(probIn, probInfo).skew)

        Return sh
    End Function

    Private Function variance() As StepHolder
        Dim sh As New StepHolder(Nothing)

        sh.merge(New SequenceOper(probIn, probInfo).variance)

        Return sh
    End Function
#End Region

#Region " Central Limit Theorem "
    ''' <summary>
    ''' Applies the central limit theorem through NormalDist.
    ''' </summary>
    Private Function clt() As StepHolder
        Dim sh As New StepHolder(Nothing)

        sh.merge(New NormalDist(probIn, probInfo).clt)

        Return sh
    End Function
#End Region

#Region " Discrete Random Variables "
    ''' <summary>
    ''' Computes the expected value of a discrete distribution. discreteVar and discreteStdev below
    ''' use the variance and standard deviation methods of the same StatDist object.
    ''' </summary>
    Private Function discreteEV() As StepHolder
        Dim sh As New StepHolder(Nothing)

        sh.merge(New StatDist(probIn, probInfo).discrete_ev)

        Return sh
    End Function

    Private Function discreteVar() As StepHolder
        Dim sh As New StepHolder(Nothing)

        sh.merge(New StatDist(probIn, probInfo).variance())

        Return sh
    End Function

    Private Function discreteStdev() As StepHolder
        Dim sh As New StepHolder(Nothing)

        sh.merge(New StatDist(probIn, probInfo).stddev)

        Return sh
    End Function
#End Region


    ''' <summary>
    ''' Rounds the number in probIn. For a practice-test problem, the place value is chosen at
    ''' random, the problem name is written from it, and up to three distinct alternative answers
    ''' are gathered from other place values.
    ''' </summary>
    Private Function rounding() As StepHolder
        Dim s As New StepHolder(Nothing)
        Dim dig As String

        ' This is an instance of advanced rounding , so only do 3 random
        '  rows of the BURN choices because it's enough
        Dim sh As New StepHolder(Nothing)

        ' Create arrayList to hold whether chosen
        Dim chosenArrayList As New ArrayList
        Dim i As Integer
        ' Each flag marks whether the place value at the same index in roundChoices has been used
        ' yet.
        For i = 1 To Me.roundChoices.Count
            chosenArrayList.Add(False)
        Next

        ' If this is a BURN problem, pick a random rounded version and mark it as chosen
        If _ptProb Then
            ' Seeds the random generator from the timer so that each run picks differently.
            Randomize()
            ' Rnd() is in [0, 1), so with four choices the value lies in [-0.5, 3.5). Converting
            ' to Integer rounds to the nearest index, 0 to 3, so the index always stays in range.
            Dim num As Integer = CType((Rnd() * (Me.roundChoices.Count) - 0.5), Integer)
            chosenArrayList(num) = True
            _roundDig = Me.roundChoices()(num)
            _ptProbName = "Round " & New ExprStr(probIn).initStr.replaceFrontPlus & " to the nearest " & _
            _roundDig.ToLower & "."
        End If

        ' A digit set earlier, or just picked above, is used as is. Only otherwise is FInputBox
        ' used to ask "What digit?", and the main answer comes from this digit.
        If _roundDig <> "" Then
            dig = _roundDig
        Else
            dig = FInputBox("What digit?", "", 1, False, 10)
        End If

        ' Do this for non-BURN problems and to get an answer
        s.merge(New NumberOper(probIn).round(dig))

        ' If a BURN problem, get 3 more answers
        If _ptProb Then
            Dim answer As String
            ' Alternatives are drawn until three distinct ones are found or every place value is
            ' used. The main choice was marked first, so it is never drawn again.
            Do
                ' This check comes before the inner loop. It guarantees that at least one unused
                ' index exists, so the inner draw always ends.
                If Not chosenArrayList.Contains(False) Then Exit Do
                Dim burnNum As Integer
                ' Redraws with the same in-range formula until an unused place value turns up.
                Do
                    burnNum = CType((Rnd() * (Me.roundChoices.Count) - 0.5), Integer)
                Loop Until Not chosenArrayList(burnNum)
                ' Place this in the array of done
                chosenArrayList(burnNum) = True
                ' Convert the choice to a string
                _roundDig = Me.roundChoices()(burnNum)

                ' Use that value to get another answer
                sh = New NumberOper(probIn).round(_roundDig)
                ' Any "+" is removed so that the alternative is compared and stored without the
                ' sign.
                answer = sh.last.Replace("+", "")
                ' Two different place values can round to the same text. A repeat is not added, so
                ' the loop keeps drawing until there are three distinct alternative answers or
                ' every place value has been used.
                If Not s.altAnswers.Contains(answer) Then
                    s.altAnswers.Add(answer)
                End If

            Loop Until s.altAnswers.Count >= 3
        End If

        Return s
    End Function

#Region " Matrices "
    ''' <summary>
    ''' The matrix methods pass probIn straight to MatrixOper. determinant and reducedRowEchelon are
    ''' called with False.
    ''' </summary>
    Private Function determinant() As StepHolder
        Return New MatrixOper(probIn, probInfo).determinant(False)
    End Function

    Private Function matrixInverse() As StepHolder
        Return New MatrixOper(probIn, probInfo).inverse
    End Function

    Private Function matrixEchelon() As StepHolder
        Return New MatrixOper(probIn, probInfo).reducedRowEchelon(False)
    End Function
#End Region

#Region " Estimate the Size of the Answer "
    ''' <summary>
    ''' Estimates the size of the answer. Problems containing a percent are skipped and give an
    ''' empty StepHolder.
    ''' </summary>
    Private Function estimate() As StepHolder
        Dim sh As New StepHolder(Nothing)
        Dim es As New ExprStr(probIn)
        If es.hasPercent = False Then
            sh.merge(New SimplePolyOper(probIn, probInfo, False, False, False, False, False, False, False, False, False, False, False, False).estimate)
        End If
        Return sh
    End Function
#End Region

#Region " Single Angle Trig Functions "
    ''' <summary>
    ''' Finds the other trig values of a single angle in a chosen quadrant.
    ''' </summary>
    Private Function singleTrig() As StepHolder
        Dim exprStr As ExprStr
        Dim sh As New StepHolder(Nothing)
        Dim quadrantL As New ArrayList

        ' When no quadrant was set, "1st Quadrant" is used and kept in the field for later calls.
        If quadrant = "" Then
            quadrantL = New ArrayList
            quadrantL.Add("1st Quadrant")
            quadrantL.Add("2nd Quadrant")
            quadrantL.Add("3rd Quadrant")
            quadrantL.Add("4th Quadrant")

            quadrant = quadrantL(0)
        End If

        exprStr = New ExprStr(probIn)
        If Not quadrant = "" Then
            ' Only the first character of the quadrant text is passed, so "3rd Quadrant" gives
            ' "3". The variable is the first one found in the problem.
            sh.merge(New EquationOper(probIn, probInfo, New ExprStr(probIn).getVar(0), False, False, False, False, False, False).otherTrigs(CStr(quadrant.Chars(0)), ""))
        End If

        Return sh
    End Function
#End Region

#Region " Approximate the Root of a Function "
    ''' <summary>
    ''' Approximates a root by solving x raised to the root's index minus the radicand, set equal to
    ''' zero, with Newton's method from 1.
    ''' </summary>
    Private Function approxRoot() As StepHolder
        Dim rt As New RootTermStr(probIn)
        Dim sh As New StepHolder(Nothing)
        Dim newProb As String
        ' For index 3 and radicand 10, the text is "x^3^-10=+0".
        newProb = "x^" & rt.index & "^-" & rt.insideRootParen & "=+0"
        ' This clears the sign pairs left when the radicand starts with a sign. A radicand of "-8"
        ' gives "^--8", which becomes "^+8".
        newProb = newProb.Replace("++", "+").Replace("-+", "-").Replace("--", "+")
        sh.add(newProb, "expl", 2, "", "", False, False, False)
        ' Newton's method starts from 1, with x as the variable.
        sh.merge(New EquationOper(newProb, probInfo, "x", False, False, False, False, False, False).newtonsMethod("1"))
        Return sh
    End Function
#End Region

#Region " Solve Triangles "
    ''' <summary>
    ''' Solves the triangle described in probIn, passing an empty string to solve.
    ''' </summary>
    Private Function solveTriangle() As StepHolder
        Dim sh As New StepHolder(Nothing)
        sh.merge(New TriangleOper(probIn, probInfo).solve(""))
        Return sh
    End Function
#End Region

#Region " Trig Exact Values "
#Region " Exact Trig Values "
    ''' <summary>
    ''' Finds exact trig values; trigUnitCircle below uses the unit-circle method of the same
    ''' TrigExprOper.
    ''' </summary>
    Private Function trigExact() As StepHolder
        Return New TrigExprOper(probIn, probInfo, False, False, False, False).exactValue
    End Function
#End Region

#Region " Trig Unit Circle "
    Private Function trigUnitCircle() As StepHolder
        Return New TrigExprOper(probIn, probInfo, False, False, False, False).unitCircle
    End Function
#End Region

#End Region

#Region " Trig Functions - Trig Form "
    ''' <summary>
    ''' Converts to trigonometric form after simplifying.
    ''' </summary>
    Private Function trigForm() As StepHolder
        Dim sh As New StepHolder(Nothing)
        sh.merge(New PolyOper(probIn, probInfo).simplify)
        ' A successful simplification replaces probIn, so the conversion and any later call work
        ' on the simplified text.
        If sh.last <> "" Then
            probIn = sh.last
        End If
        sh.merge(New TrigPolyOper(probIn, probInfo, False, False, False, False, False, False).convertToTrigForm)
        Return sh
    End Function
#End Region

#Region " Verifying Trig Identities "
    ''' <summary>
    ''' Tries to verify a trig identity. If the verifier produced no steps, a final step says it is
    ''' not an identity.
    ''' </summary>
    Private Function verifyTrig() As StepHolder
        Dim sh As New StepHolder(Nothing)
        sh.merge(New TrigVerifier(probIn, probInfo, False).verify)
        If sh.last = "" Then
            ' Not an identity
            sh.add("Not an Identity", "No method to prove the identity could be found.", 2, "", "", False, False, False)
        End If
        Return sh
    End Function

#End Region

    ''' <summary>
    ''' Converts degrees to radians; radToDeg does the reverse.
    ''' </summary>
    Private Function degToRad() As StepHolder
        Return New ConversionOper(probIn, probInfo).degreeToRadians
    End Function

    Private Function radToDeg() As StepHolder
        Return New ConversionOper(probIn, probInfo).radiansToDegrees
    End Function

    ''' <summary>
    ''' Rewrites the equation to solve for varToSolveFor, with "y" given to EquationOper as its
    ''' variable.
    ''' </summary>
    Private Function rewrite() As StepHolder
        Dim sh As New StepHolder(Nothing)
        sh.merge(New EquationOper(probIn, probInfo, "y", False, False, False, False, False, False).rewrite(varToSolveFor))
        Return sh
    End Function

    ''' <summary>
    ''' Identifies the polar graph in probIn.
    ''' </summary>
    Private Function polarGraph() As StepHolder
        Return New PolarOper(probIn, probInfo).identify
    End Function

    ' ------------ Sequence Based Problems -----------------
#Region " Find the Nth Sum or Term "
    ''' <summary>
    ''' A value of 0 in _nth means no term was chosen yet, so the user is asked. Once set, the value
    ''' is reused by every sequence method below.
    ''' </summary>
    Private Function findTheNthSum() As StepHolder
        Dim sh As New StepHolder(Nothing)
        If _nth = 0 Then
            ' Ask for how many terms, starting at 0, increments of 1.
            _nth = FInputBox("Please specify which term in the sequence to find (e.g. For a<S>8<s>, type 8).", "Sequences", 1, False, "")
        End If
        ' The value is converted with CInt before SequenceOper uses it.
        sh.merge(New SequenceOper(probIn, probInfo).findTheSumN(CInt(_nth), ""))
        Return sh
    End Function

    ''' <summary>
    ''' Finds the nth term. When _nth is still 0, the count comes from r.Next(2, 4) instead of a
    ''' prompt.
    ''' </summary>
    Private Function findTheNthTerm() As StepHolder
        Dim sh As New StepHolder(Nothing)
        If _nth = 0 Then ' Pick how many terms, starting at 2.
            _nth = r.Next(2, 4)
        End If
        sh.merge(New SequenceOper(probIn, probInfo).findTheNthTerm(CInt(_nth), ""))
        Return sh
    End Function

    ''' <summary>
    ''' The two "Given" methods below ask for the term in the same way and pass it to
    ''' findTheSumNGiven or findTheNthTermGiven.
    ''' </summary>
    Private Function findNthSumGiven() As StepHolder
        Dim sh As New StepHolder(Nothing)
        If _nth = 0 Then
            ' Ask for how many terms, starting at 0, increments of 1.
            _nth = FInputBox("Please specify which term in the sequence to find (e.g. For a<S>8<s>, type 8).", "Sequences", 1, False, "")
        End If
        sh.merge(New SequenceOper(probIn, probInfo).findTheSumNGiven(CInt(_nth)))
        Return sh
    End Function

    Private Function findNthTermGiven() As StepHolder
        Dim sh As New StepHolder(Nothing)
        If _nth = 0 Then ' Ask for how many terms, starting at 0, increments of 1.
            _nth = FInputBox("Please specify which term in the sequence to find (e.g. For a<S>8<s>, type 8).", "Sequences", 1, False, "")
        End If
        sh.merge(New SequenceOper(probIn, probInfo).findTheNthTermGiven(CInt(_nth)))
        Return sh
    End Function

    ''' <summary>
    ''' Identifies the kind of sequence.
    ''' </summary>
    Private Function identifySequence() As StepHolder
        Dim sh As New StepHolder(Nothing)
        sh.merge(New SequenceOper(probIn, probInfo).identifySequence)
        Return sh
    End Function
#End Region

    ''' <summary>
    ''' Finds local maxima and minima of the function.
    ''' </summary>
    Private Function localMaxMin() As StepHolder
        Dim sh As New StepHolder(Nothing)
        sh.merge(New FunctionOper(probIn, probInfo).minMaxFunc)
        Return sh
    End Function

#Region " Factor Polynomials "
    ''' <summary>
    ''' Shared first stage for the factoring methods. A complex polynomial is simplified first. The
    ''' GCF is then factored from the simplified text, or from probIn when simplification gave no
    ''' steps.
    ''' </summary>
    Private Function factorPreStep() As StepHolder
        Dim sh As New StepHolder(Nothing)
        If New PolyStr(probIn).isComplex Then
            sh.merge(New PolyOper(probIn, probInfo).simplify)
        End If
        Dim prob As String
        ' A non-empty sh.last means simplification produced a result, and that result is what gets
        ' factored.
        If sh.last <> "" Then
            prob = sh.last

        Else
            prob = probIn
        End If
        sh.merge(New SimplePolyOper(prob, probInfo, False, False, False, False, False, False, False, False, False, False, False, False).factorGCF(True, False, "", False, False, ""))
        Return sh
    End Function

    ''' <summary>
    ''' Factors a trinomial after the pre-step.
    ''' </summary>
    Private Function factorTrinomial() As StepHolder
        Dim sh As New StepHolder(Nothing)
        Dim sh2 As StepHolder
        sh.merge(factorPreStep)
        Dim id As Boolean
        Dim prob As String
        Dim cexStr As ComplexExprStr
        Dim pStr As PolyStr

        ' id is True only when the pre-step produced no steps, so the factoring method gets the
        ' untouched problem.
        If sh.last <> "" Then
            prob = sh.last
            id = False
        Else
            prob = probIn
            id = True
        End If
        pStr = New PolyStr(prob)
        ' A complex result must be a single term with exactly one bracketed factor that is not a
        ' fraction. Anything else ends with the generic cannot-factor step.
        If pStr.isComplex Then
            If pStr.numberOfTerms = 1 Then
                cexStr = New ComplexExprStr(prob)
                If cexStr.numerator.factorCount = 1 And Not cexStr.isFraction Then
                    prob = New ComplexExprStr(prob).numerator.getFactor(0).insideParen.str
                    ' For "2(x^2+5x+6)", prob becomes "x^2+5x+6", startPoly becomes "2(" and
                    ' endPoly becomes ")". The inner factoring steps are then shown inside that
                    ' bracket.
                    sh.startPoly = cexStr.numerator.frontTerm.str & cexStr.numerator.getFactor(0).getOpenParenType
                    sh.endPoly = cexStr.numerator.getFactor(0).getCloseParenType
                Else
                    sh.merge(cannotFactor(""))
                    Return sh
                End If
            Else
                sh.merge(cannotFactor(""))
                Return sh
            End If
        Else
            prob = prob
        End If

        ' The inner factoring's steps are kept only when it produced a result. mergeInside then
        ' removes the doubled brackets.
        sh2 = New SimplePolyOper(prob, probInfo, False, False, False, False, False, False, False, False, False, False, False, False).factorTrinomial(id)
        If sh2.last <> "" Then
            ' Successful
            mergeInside(sh, sh2)
        Else
            ' Early failures above use the generic "specified" text. A failure here, and in the
            ' methods below, names the method where one is given.
            sh.merge(cannotFactor(""))
        End If
        Return sh
    End Function

    ''' <summary>
    ''' Builds a single cannot-factor step. An empty method name becomes "specified", while
    ''' cannotFactor("grouping") reads "cannot be factored using the grouping method."
    ''' </summary>
    Private Function cannotFactor(Optional ByVal method As String = "") As StepHolder
        Dim sh As New StepHolder(Nothing)
        If method = "" Then
            method = "specified"

        End If
        sh.add("The polynomial cannot be factored using the " & method & " method.", _
        "The polynomial cannot be factored using the " & method & " method.  Try a different method, or if you aren't sure, choose 'Factor using any method.'", 1, "", "", False, False, False)
        Return sh
    End Function

    ''' <summary>
    ''' Merges the factoring steps of the inside of a front term's bracket (startPoly "3(", endPoly
    ''' ")"). A step that is one product of bracketed factors keeps only its own brackets:
    ''' "3(" &amp; "(3c+4)(c-2)" &amp; ")" is written 3(3c+4)(c-2), not 3((3c+4)(c-2)).
    ''' </summary>
    Private Sub mergeInside(ByVal sh As StepHolder, ByVal inside As StepHolder)
        ' Only steps added by this merge are rewritten, starting at the count taken before it.
        Dim first As Integer = sh.stepCount
        sh.merge(inside)
        ' Without both a prefix and a suffix there is no bracket to collapse.
        If sh.startPoly = "" Or sh.endPoly = "" Then Return
        For i As Integer = first To sh.stepCount - 1
            Dim t As String = sh.stepTextUnformat(i)
            ' The length check ensures something lies between the prefix and the suffix.
            If t.StartsWith(sh.startPoly) And t.EndsWith(sh.endPoly) And t.Length > sh.startPoly.Length + sh.endPoly.Length Then
                ' The middle is cut out and any leading plus is removed. From "3((3c+4)(c-2))"
                ' this gives "(3c+4)(c-2)".
                Dim inner As String = New MathString(t.Substring(sh.startPoly.Length, t.Length - sh.startPoly.Length - sh.endPoly.Length)).replaceFrontPlus
                ' The middle is collapsed only when it is one non-fraction term with front term 1,
                ' that is, a product of bracketed factors.
                If New PolyStr(inner).numberOfTerms = 1 And New ComplexFactorStr(inner).frontTerm.isOne And Not New ComplexExprStr(inner).isFraction Then
                    ' Dropping the last character of startPoly removes its opening bracket. "3("
                    ' plus "(3c+4)(c-2)" gives "3(3c+4)(c-2)".
                    sh.stepTextUnformat(i) = sh.startPoly.Substring(0, sh.startPoly.Length - 1) & inner
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Factors out the GCF after simplifyIt. The simplified text is used when simplifyIt gave a
    ''' result; otherwise probIn is used.
    ''' </summary>
    Private Function factorGCF() As StepHolder
        Dim sh As New StepHolder(Nothing)
        sh.merge(simplifyIt)
        Dim f As SimplePolyOper

        If sh.last <> "" Then
            f = New SimplePolyOper(sh.last, probInfo, False, False, False, False, False, False, False, False, False, False, False, False)
        Else
            f = New SimplePolyOper(probIn, probInfo, False, False, False, False, False, False, False, False, False, False, False, False)
        End If
        sh.merge(f.factorGCF(True, False, "", False, False, ""))
        Return sh
    End Function


    ''' <summary>
    ''' Follows the same pre-step and bracket splitting as factorTrinomial, then applies the
    ''' sum-of-cubes method.
    ''' </summary>
    Private Function sumOfCubes() As StepHolder
        Dim sh As New StepHolder(Nothing)
        Dim sh2 As StepHolder
        sh.merge(factorPreStep)
        Dim id As Boolean
        Dim prob As String
        Dim cexStr As ComplexExprStr
        Dim pStr As PolyStr

        If sh.last <> "" Then
            prob = sh.last
            id = False
        Else
            prob = probIn
            id = True
        End If
        pStr = New PolyStr(prob)
        If pStr.isComplex Then
            If pStr.numberOfTerms = 1 Then
                cexStr = New ComplexExprStr(prob)
                If cexStr.numerator.factorCount = 1 And Not cexStr.isFraction Then
                    prob = New ComplexExprStr(prob).numerator.getFactor(0).insideParen.str
                    sh.startPoly = cexStr.numerator.frontTerm.str & cexStr.numerator.getFactor(0).getOpenParenType
                    sh.endPoly = cexStr.numerator.getFactor(0).getCloseParenType
                Else
                    sh.merge(cannotFactor(""))
                    Return sh
                End If
            Else
                sh.merge(cannotFactor(""))
                Return sh
            End If
        Else
            prob = prob
        End If

        ' id has the same meaning as in factorTrinomial, True only when the pre-step gave nothing.
        sh2 = New SimplePolyOper(prob, probInfo, False, False, False, False, False, False, False, False, False, False, False, False).factorSumOfCubes(id)
        If sh2.last <> "" Then
            ' Successful
            mergeInside(sh, sh2)
        Else
            sh.merge(cannotFactor("sum of cubes"))
        End If
        Return sh
    End Function

    ''' <summary>
    ''' Follows the same flow as factorTrinomial and calls the same factorTrinomial method. Only the
    ''' failure message, which names the perfect square trinomial method, differs.
    ''' </summary>
    Private Function factorTriSq() As StepHolder
        Dim sh As New StepHolder(Nothing)
        Dim sh2 As StepHolder
        sh.merge(factorPreStep)
        Dim id As Boolean
        Dim prob As String
        Dim cexStr As ComplexExprStr
        Dim pStr As PolyStr

        If sh.last <> "" Then
            prob = sh.last
            id = False
        Else
            prob = probIn
            id = True
        End If
        pStr = New PolyStr(prob)
        If pStr.isComplex Then
            If pStr.numberOfTerms = 1 Then
                cexStr = New ComplexExprStr(prob)
                If cexStr.numerator.factorCount = 1 And Not cexStr.isFraction Then
                    prob = New ComplexExprStr(prob).numerator.getFactor(0).insideParen.str
                    sh.startPoly = cexStr.numerator.frontTerm.str & cexStr.numerator.getFactor(0).getOpenParenType
                    sh.endPoly = cexStr.numerator.getFactor(0).getCloseParenType
                Else
                    sh.merge(cannotFactor(""))
                    Return sh
                End If
            Else
                sh.merge(cannotFactor(""))
                Return sh
            End If
        Else
            prob = prob
        End If

        sh2 = New SimplePolyOper(prob, probInfo, False, False, False, False, False, False, False, False, False, False, False, False).factorTrinomial(id)
        If sh2.last <> "" Then
            ' Successful
            mergeInside(sh, sh2)
        Else
            sh.merge(cannotFactor("perfect square trinomial"))
        End If
        Return sh
    End Function

    ''' <summary>
    ''' Follows the same flow as factorTrinomial, but factors by grouping.
    ''' </summary>
    Private Function factorGrouping() As StepHolder
        Dim sh As New StepHolder(Nothing)
        Dim sh2 As StepHolder
        sh.merge(factorPreStep)
        Dim id As Boolean
        Dim prob As String
        Dim cexStr As ComplexExprStr
        Dim pStr As PolyStr

        If sh.last <> "" Then
            prob = sh.last
            id = False
        Else
            prob = probIn
            id = True
        End If
        pStr = New PolyStr(prob)
        If pStr.isComplex Then
            If pStr.numberOfTerms = 1 Then
                cexStr = New ComplexExprStr(prob)
                If cexStr.numerator.factorCount = 1 And Not cexStr.isFraction Then
                    prob = New ComplexExprStr(prob).numerator.getFactor(0).insideParen.str
                    sh.startPoly = cexStr.numerator.frontTerm.str & cexStr.numerator.getFactor(0).getOpenParenType
                    sh.endPoly = cexStr.numerator.getFactor(0).getCloseParenType
                Else
                    sh.merge(cannotFactor(""))
                    Return sh
                End If
            Else
                sh.merge(cannotFactor(""))
                Return sh
            End If
        Else
            prob = prob
        End If

        sh2 = New SimplePolyOper(prob, probInfo, False, False, False, False, False, False, False, False, False, False, False, False).factorGrouping(id)
        If sh2.last <> "" Then
            ' Successful
            mergeInside(sh, sh2)
        Else
            sh.merge(cannotFactor("grouping"))
        End If
        Return sh
    End Function
#End Region

    ''' <summary>
    ''' Solves the combination or permutation problem through Probability.
    ''' </summary>
    Private Function solveCombPerm() As StepHolder
        Dim sh As New StepHolder(Nothing)
        sh.merge(New Probability(probIn, probInfo).solve)
        Return sh
    End Function

#Region " Probability Funcions of @NORM.DIST(x,mean,stdev,type) or @NORM.INV(prob,mean,std) "

    ''' <summary>
    ''' Finds the normal-distribution area for the values in probIn through NormalDist.findArea.
    ''' </summary>
    Private Function probNormDist() As StepHolder
        Dim sh As New StepHolder(Nothing)
        Dim pt As New NormalDist(probIn, probInfo)
        sh.merge(pt.findArea)
        Return sh
    End Function
#End Region

    ' ************************************ END OF Functions Problem Types ************************************
    ' ========================================================================================
End Class 'Problem
