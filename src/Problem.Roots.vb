' Maps each problem kind to the code that solves it, within the Problem class. Most functions
' build a StepHolder, merge into it the steps from a solver object built from the shared problem
' text probIn (usually with probInfo), and return it. Some functions parse the input first: they
' split probIn on tags such as <N>, or sort the entries of a system into the main equation and a
' point, interval or x-value. equationInterval does the most work: it solves an equation, then
' steps each periodic solution through integer n, keeping each value that inInterval finds inside
' a closed interval. Several root and bound functions simplify first and then work on the holder's
' last step whenever that step is non-empty.
Imports Microsoft.VisualBasic
Imports System.Collections
Imports System.Math
Imports LybraVb

Partial Public Class Problem

    Private Function matrixBasis() As StepHolder
        Dim h As New StepHolder
        ' The result is whatever steps the matrix operator's basis routine produces, merged into
        ' an empty holder; this pattern repeats through most functions here.
        h.merge(New MatrixOper(probIn, probInfo).basis)
        Return h
    End Function

    Private Function matrixRank() As StepHolder
        Dim h As New StepHolder
        h.merge(New MatrixOper(probIn, probInfo).rank)
        Return h
    End Function

    Private Function intersection() As StepHolder
        Dim equs As New EquationSystemStr(probIn)
        ' The two entries of the system are joined into one string with the <Z>X<z> tag for the
        ' multi-inequality solver; union uses <Z>U<z>, and that tag is the only difference between
        ' the two. The system needs at least two entries, and its first unique variable is the one
        ' solved for.
        Dim s As String = equs(0).str & "<Z>X<z>" & equs(1).str
        Return New MultiInequalityOper(s, equs.uniqueVariables(0), probInfo).solve
    End Function

    Private Function union() As StepHolder
        Dim equs As New EquationSystemStr(probIn)
        Dim s As String
        s = equs(0).str & "<Z>U<z>" & equs(1).str
        Return New MultiInequalityOper(s, equs.uniqueVariables(0), probInfo).solve
    End Function

    Private Function matrixNullity() As StepHolder
        Dim h As New StepHolder
        h.merge(New MatrixOper(probIn, probInfo).nullity)
        Return h
    End Function

    Private Function matrixTransformProve() As StepHolder
        Dim h As New StepHolder
        h.merge(New LinearTransformation(probIn).prove)
        Return h
    End Function

    Private Function isetBasis() As StepHolder
        Dim h As New StepHolder
        h.merge(New VectorSet(probIn).basis)
        Return h
    End Function

    Private Function isetDim() As StepHolder
        Dim h As New StepHolder
        h.merge(New VectorSet(probIn).dimension)
        Return h
    End Function

    Private Function vectorInSet() As StepHolder

        Dim h As New StepHolder 'The step holder that is returned
        Dim setStr As String
        Dim matrixStr As String
        ' The input is the set, then an <N> tag, then the matrix: <N> becomes # and <n> tags are
        ' dropped, so Split gives the matrix at index 1 and the set at index 0. Without an <N>
        ' tag, Split returns a single element and index 1 throws.
        Dim newStr As String = probIn.Replace("<N>", "#").Replace("<n>", "")
        matrixStr = newStr.Split("#")(1)
        ' newStr is rebuilt from probIn the same way, so setStr comes from the same split as
        ' matrixStr.
        newStr = probIn.Replace("<N>", "#").Replace("<n>", "")
        setStr = newStr.Split("#")(0)
        Dim m As New MatrixStr(matrixStr)
        h.merge(New VectorSet(setStr).vectorInSet(m))
        Return h

    End Function


    Public Function seriesConverge() As StepHolder
        Dim h As New StepHolder
        h.merge(New SeriesOper(probIn, probInfo).checkDivergent)
        Return h
    End Function

    Private Function abcQuadratic() As StepHolder
        Dim h As New StepHolder
        ' Only the three Boolean flags differ from disQuadratic (True, True, False here and True,
        ' False, True there); the variable is the first one ExprStr finds in the input.
        h.merge(New EquationOper(probIn, probInfo, New ExprStr(probIn).getVar(0)).quadraticEquation(True, True, False))
        Return h
    End Function

    Private Function disQuadratic() As StepHolder
        Dim h As New StepHolder
        h.merge(New EquationOper(probIn, probInfo, New ExprStr(probIn).getVar(0)).quadraticEquation(True, False, True))
        Return h
    End Function

    Private Function expandTrig() As StepHolder
        Dim h As New StepHolder
        h.merge(New PolyOper(probIn, probInfo).simplify)
        Return h
    End Function

    Private Function correlation() As StepHolder
        Dim h As New StepHolder

        Return h
    End Function

    Private Function PVT() As StepHolder
        Dim h As New StepHolder
        h.merge(New PVTOper(probIn, probInfo).findMissing)
        Return h
    End Function

    Private Function solveGeom() As StepHolder
        Dim h As New StepHolder
        ' Geometry problems read the drawing data in _drawDat, not probIn; the variable passed is
        ' taken from the fixed expression "x", and isPracticeTestProblem is passed through.
        h.merge(New ProofTop(_drawDat, probInfo).solve(New ExprStr("x").getVar(0), False, isPracticeTestProblem))
        Return h
    End Function


    Private Function functionParabola() As StepHolder
        Dim h As New StepHolder
        Dim func As New FunctionStr(probIn)
        ' f(x)=... is restated as y= with the same right side, so the conic operator gets a
        ' y-equation; h.last, the step just added, is its input. functionVertex differs only by
        ' passing True to setupConic.
        h.add("y=" & New FunctionStr(probIn).rightSide.str, "Replace #" & func.leftSide.str & "# with #y# to find the properties of the parabola.")
        h.merge(New ConicOper(h.last, probInfo).setupConic(False))
        Return h
    End Function

    Private Function functionVertex() As StepHolder
        Dim h As New StepHolder
        Dim func As New FunctionStr(probIn)
        h.add("y=" & New FunctionStr(probIn).rightSide.str, "Replace #" & func.leftSide.str & "# with #y# to find the properties of the parabola.")
        h.merge(New ConicOper(h.last, probInfo).setupConic(True))
        Return h
    End Function

    Private Function rangeSet() As StepHolder
        Dim h As New StepHolder
        h.merge(New SequenceOper(probIn, probInfo).range(False))
        Return h
    End Function

    Private Function nullspaceSet() As StepHolder
        Dim h As New StepHolder

        ' Input that still contains MATRIX after PolyStr parsing is treated as a set of vectors;
        ' anything else as a set of polynomials.
        If New PolyStr(probIn).str.IndexOf("MATRIX") >= 0 Then
            'vectors
            h.merge(New VectorSet(probIn).nullspace)
        Else
            'polynomials
            h.merge(New PolynomialSet(probIn).findLinearDependence)
        End If

        Return h
    End Function

    Private Function linearDepSet() As StepHolder
        Dim h As New StepHolder

        If New PolyStr(probIn).str.IndexOf("MATRIX") >= 0 Then
            h.merge(New VectorSet(probIn).findLinearDependence)
        Else
            h.merge(New PolynomialSet(probIn).findLinearDependence)
        End If

        Return h
    End Function

    Private Function eqDerivative() As StepHolder
        Dim h As New StepHolder
        Dim op As New EquationStr(probIn)
        ' The variable comes from the right side only, so a dependent variable that appears only
        ' on the left is not picked.
        h.merge(New EquationOper(probIn, probInfo, op.rightSide.getVar(0)).derivative)
        Return h
    End Function

    Private Function nthDerivative() As StepHolder

        Dim h As New StepHolder
        ' CInt turns _nth into the derivative order and rounds a fractional value to an integer; a
        ' new ArrayList and ImplicitInfo are passed as empty starting arguments.
        h.merge(New PolyOper(probIn, probInfo).nthDerivative(CInt(_nth), New ExprStr(probIn).getVar(0), New ArrayList, New ImplicitInfo, False))
        Return h

    End Function

    Private Function eqNthDerivative() As StepHolder

        Dim h As New StepHolder
        h.merge(New EquationOper(probIn, probInfo, New ExprStr(probIn).getVar(0)).nthDerivative(CInt(_nth)))
        Return h

    End Function

    Private Function funcNthDerivative() As StepHolder

        Dim h As New StepHolder
        Dim var As String = getVarToUse()
        ' Only the order is passed; the function operator is given no variable here.
        h.merge(New FunctionOper(probIn, probInfo).nthDerivative(CInt(_nth)))
        Return h

    End Function

    Private Function referenceAngle() As StepHolder
        Dim h As New StepHolder
        'gets the reference angle for a certain angle
        Dim ua As String = Nothing
        ' The angle, and any unit in it, is read by ConversionOper from probIn; the supplement and
        ' complement functions below work the same way.
        h.merge(New ConversionOper(probIn, probInfo).referenceAngle())
        Return h

    End Function

    Private Function findSupplement() As StepHolder
        Dim h As New StepHolder
        'Find the supplement of the angle given in the expression
        Dim ua As String = Nothing
        h.merge(New ConversionOper(probIn, probInfo).supplement)
        Return h
    End Function

    Private Function findComplement() As StepHolder
        Dim h As New StepHolder
        'find the complement of the expression's angle
        Dim ua As String = Nothing
        h.merge(New ConversionOper(probIn, probInfo).complement)
        Return h

    End Function

    Private Function approxBasicRoot() As StepHolder


        Dim h As New StepHolder
        Dim approxAns As String
        Dim e As New ExprStr

        h.merge(New PolyOper(probIn, probInfo).simplify)

        ' If simplification produced a last step, that simplified form is approximated; otherwise
        ' the raw input is.
        If h.last <> "" Then e = New ExprStr(h.last) Else e = New ExprStr(probIn)

        ' A decimal step is added only for an expression with no non-constant variable and no
        ' imaginary part, so that CDbl gets a plain real value; otherwise the holder holds just
        ' the simplification steps.
        If Not e.hasVariableNoConst And Not e.hasImag Then

            ' Passing the value through CDbl and then CStr gives the Double's own text form, e.g.
            ' "0.50" becomes "0.5".
            approxAns = CStr(CDbl(e.makeDecimalAndSimplify(False)))
            h.add(approxAns, "The approximate value of #" & probIn & "# is #" & approxAns & "#.")

        End If

        Return h

    End Function

    Private Function gaussJordan() As StepHolder

        ' Returns the equation-system operator's holder as is, with True passed to solveGauss.
        Return New EquationSystemOper(probIn, probInfo).solveGauss(True)

    End Function

    Private Function findSq() As StepHolder
        Dim h As New StepHolder
        h.merge(New SimplePolyOper(probIn, probInfo).findSq())
        Return h
    End Function


    Private Function evaluateLimit() As StepHolder
        Dim h As New StepHolder
        h.merge(New LimitOper(probIn, probInfo).evaluateLimit(True))
        Return h
    End Function

    Private Function toDecimal() As StepHolder
        Dim h As New StepHolder
        Dim e As New ExprStr(probIn)
        Dim s As String = e.numerator.str

        h.merge(New PercentOper(probIn, probInfo).convertToDecimal())
        Return h
    End Function

    Private Function toFraction() As StepHolder

        Dim h As New StepHolder
        Dim e As New ExprStr(probIn)
        Dim s As String = e.numerator.str

        h.merge(New PercentOper(probIn, probInfo).convertToFraction(False))
        Return h

    End Function

    Private Function logApprox() As StepHolder
        Dim h As New StepHolder
        h.merge(New LogPolyOper(probIn, probInfo).logApprox())
        Return h
    End Function

    Private Function equationInterval() As StepHolder

        Dim h As New StepHolder
        Dim equs As New EquationSystemStr(probIn)
        Dim eqStr As String
        Dim intervalStr As String
        Dim low As String
        Dim high As String

        ' Each entry is sorted by type: if MultiIneqStr finds a second relation (equal2
        ' non-empty), the entry is the interval, and its outer sides become the decimal strings
        ' low and high; any other entry is the equation. If there are several of a kind, the last
        ' one is used.
        For Each e As EquationStr In equs.getAllEq
            Dim m As New MultiIneqStr(e.str)
            If m.equal2 <> "" Then
                intervalStr = e.str
                low = m.leftside.makeDecimalAndSimplify(False)
                high = m.rightSide.makeDecimalAndSimplify(False)
            Else
                eqStr = e.str
            End If
        Next

        Dim varName As String = New ExprStr(eqStr).getVar(0)
        h.merge(New EquationOper(eqStr, probInfo, varName).solve)
        Dim solved As New EquationStr(h.last)
        Dim sols As New ArrayList
        Dim nVals As New ArrayList

        ' The interval may be written either way round; if low parses as 6.28 and high as 0, they
        ' are swapped so that low holds the smaller bound.
        If CDbl(low) > CDbl(high) Then
            Dim temp As String = high
            high = low
            low = temp
        End If

        ' Solutions are expanded only when the solved equation's indexer returns True for the
        ' variable; otherwise sols stays empty and the answer is just the variable followed by =.
        If solved(varName) Then
            ' The right side lists general solutions separated by commas, each split at a
            ' backslash into a base and a period term; removing n from that term leaves the
            ' period. A solution without a backslash makes index 1 throw.
            For Each solStr As String In solved.rightSide.str.Split(","c)
                Dim periodDec As String = New ExprStr(solStr.Split("\"c)(1).Replace("n", "")).makeDecimalAndSimplify(False)
                Dim period As String = solStr.Split("\"c)(1).Replace("n", "")
                Dim baseDec As String = New ExprStr(solStr.Split("\"c)(0)).makeDecimalAndSimplify(False)
                Dim baseSol As String = solStr.Split("\"c)(0)

                ' The base solution (n=0) is kept if it lies in the interval, in simplified form
                ' when simplification returns a step.
                If inInterval(baseDec, low, high) Then
                    Dim simpStr As String = baseSol
                    Dim simp As StepHolder = New PolyOper(simpStr, probInfo).simplify
                    If simp.last <> "" Then simpStr = simp.last
                    sols.Add(simpStr)
                End If

                ' Whole periods are subtracted for n=-1, -2, ... up to 25 times, and the first
                ' value outside the interval ends this direction. Example: base 0.5, period 3.14
                ' and interval [-7,7] keep n=-1 (-2.64) and n=-2 (-5.78), then stop at n=-3
                ' (-8.92).
                For n As Integer = -1 To -25 Step -1
                    If inInterval(CStr(CDbl(baseDec) + n * CDbl(periodDec)), low, high) Then
                        ' The candidate is built as text from the base, n through addplus and the
                        ' period in brackets, then simplified when simplification returns a step.
                        Dim newSol As String = baseSol & New ExprStr(CStr(n)).addplus & "(" & period & ")"
                        Dim simpNew As StepHolder = New PolyOper(newSol, probInfo).simplify
                        If simpNew.last <> "" Then newSol = simpNew.last
                        sols.Add(newSol)
                        ' Negative n values are recorded without naming the general solution they
                        ' came from.
                        nVals.Add("#" & CStr(n) & "#")
                    Else
                        Exit For
                    End If
                Next

                For n As Integer = 1 To 25
                    If inInterval(CStr(CDbl(baseDec) + n * CDbl(periodDec)), low, high) Then
                        ' Going upward, the base and the period also pass through addplus, and
                        ' each recorded n names its general solution.
                        Dim newSol As String = New ExprStr(baseSol).addplus & New ExprStr(CStr(n)).addplus & "(" & New ExprStr(period).addplus & ")"
                        Dim simpNew As StepHolder = New PolyOper(newSol, probInfo).simplify
                        If simpNew.last <> "" Then newSol = simpNew.last
                        sols.Add(newSol)
                        nVals.Add("#" & CStr(n) & "# for #" & solStr & "#")
                    Else
                        Exit For
                    End If
                Next
            Next
        End If

        ' Every kept value is joined with commas after the variable and =, and TrimEnd drops the
        ' last comma; kept values a and b give x=a,b.
        Dim ansStr As String = varName & "="
        For Each s As String In sols
            ansStr = ansStr & s & ","
        Next
        ansStr = ansStr.TrimEnd(","c)

        Dim nStr As String = ""
        For Each s As String In nVals
            nStr = nStr & s & ","
        Next

        Dim explain As String
        ' The explanation lists the n values when any were found; otherwise it says only base
        ' solutions fall in the interval.
        If nStr <> "" Then
            nStr = nStr.TrimEnd(","c)
            explain = "Find the values of n that produce a value within the interval #" & intervalStr & "#.  In this case, #n=#" & nStr & " all produce solutions within the defined interval."
        Else
            explain = "Find the values of n that produce a value within the interval #" & intervalStr & "#.  In this case, the base solutions are the only solutions within the defined interval."
        End If

        h.add(ansStr, explain)
        Return h

    End Function

    ''' <summary>
    ''' All three strings become decimals through ExprStr before the comparison, so symbolic bounds
    ''' work, and both ends are inclusive: ans equal to high returns True. A value that doesn't
    ''' reduce to a number makes CDbl throw.
    ''' </summary>
    Public Function inInterval(ByVal ans As String, ByVal low As String, ByVal high As String) As Boolean
        'checks to see if the answer fits into the interval [low, high]
        Dim l As Double = CDbl(New ExprStr(low).makeDecimalAndSimplify(False))
        Dim h As Double = CDbl(New ExprStr(high).makeDecimalAndSimplify(False))
        Dim d As Double = CDbl(New ExprStr(ans).makeDecimalAndSimplify(False))

        If d >= l And d <= h Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function longDivision() As StepHolder
        Dim h As New StepHolder
        h.merge(New SimpleExprOper(probIn, probInfo).longDivision)
        Return h
    End Function

    Public Function findLCD() As StepHolder

        Dim h As New StepHolder
        Dim oP As New PolyStr(probIn)

        h.merge(New ComplexPolyOper(oP.str, probInfo).findLCD)
        Return h

    End Function

    Public Function findLCDList() As StepHolder
        Dim h As New StepHolder
        Dim oP As New PolyStr(probIn)
        ' Doubled signs are reduced, <n> is dropped, and each <N> separator becomes a comma and
        ' then a plus, so the listed terms reach the LCD routines as one sum. Commas already in
        ' the text also become plus signs. Complex expressions go to ComplexPolyOper.
        Dim newStr As String = oP.str.Replace("+-", "-").Replace("++", "+").Replace("<n>", "").Replace("<N>", ",").Replace(",", "+")

        If oP.isComplex = False Then
            h.merge(New SimplePolyOper(newStr, probInfo).getLCD)
        Else
            h.merge(New ComplexPolyOper(newStr, probInfo).findLCD)
        End If

        Return h

    End Function

    Public Function findLCM() As StepHolder

        Dim h As New StepHolder
        Dim oP As New PolyStr(probIn)
        ' Unlike findLCDList, <N> stays a comma here, so findLCM receives a comma-separated list.
        Dim newStr As String = oP.str.Replace("+-", "-").Replace("++", "+").Replace("<n>", "").Replace("<N>", ",")
        h.merge(New PolyOper(newStr, probInfo).findLCM)
        Return h

    End Function

    Public Function longAddition() As StepHolder
        Dim h As New StepHolder
        'Uses column addition to add polynomials
        h.merge(New SimplePolyOper(probIn, probInfo).longAddition)
        Return h
    End Function


    Public Function longSubtraction() As StepHolder
        Dim h As New StepHolder
        ' uses column subtraction to subtract polynomials
        h.merge(New SimplePolyOper(probIn, probInfo).longSub)
        Return h

    End Function

    Public Function longMultiplication() As StepHolder
        Dim h As New StepHolder
        'uses column multiplication to multiply polynomials
        h.merge(New SimplePolyOper(probIn, probInfo).longMult)
        Return h

    End Function

    Public Function complexSolutions() As StepHolder

        Dim h As New StepHolder

        ' The variable is the first one ExprStr finds in the whole input.
        h.merge(New EquationOper(probIn, probInfo, New ExprStr(probIn).getVar(0)).solveAllComplex)
        Return h

    End Function


    Public Function sumDiff() As StepHolder
        Dim h As New StepHolder

        ' Trigonometric input uses the sum and difference routine; any other input is just
        ' simplified.
        If New PolyStr(probIn).hasTrig Then
            h.merge(New TrigPolyOper(probIn, probInfo).sumDiff)
        Else
            h.merge(New PolyOper(probIn, probInfo).simplify)
        End If
        Return h
    End Function

    Public Property implicitVar() As String
        Get
            Return _implicitVar
        End Get
        Set(ByVal value As String)
            _implicitVar = value
        End Set
    End Property

    Public Function isImplicitDiff() As Boolean
        ' True only for subject id 120; the literal is converted with CDbl before it is compared
        ' with subj.id.
        If subj.id = CDbl("120") Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function getImplicitChoices() As ArrayList

        Dim h As New ArrayList
        Dim defaultStr As String

        Dim l As New ArrayList


        ' Each ordered pair of distinct non-constant variables becomes a label d{a}/d{b}. A pair
        ' with y on top becomes the default, and any later such pair overwrites it; all other
        ' pairs go to l. With the list x, y, t, the default ends up as dy/dt, and l holds dx/dy,
        ' dx/dt, dt/dx and dt/dy.
        For Each s1 As String In New PolyStr(probIn).varListNoConstants
            For Each s2 As String In New PolyStr(probIn).varListNoConstants
                If s1 <> s2 Then
                    If s1 = "y" Then
                        defaultStr = "d" & s1 & "/d" & s2
                    Else
                        l.Add("d" & s1 & "/d" & s2)
                    End If
                End If
            Next
        Next

        ' The default comes first in the result, then the rest in the order they were made.
        ' Without a y variable, defaultStr stays Nothing, which VB compares as equal to "", so
        ' nothing is added.
        If defaultStr <> "" Then
            h.Add(defaultStr)
        End If

        For Each s As String In l
            h.Add(s)
        Next

        Return h

    End Function


    Public Function realRoots() As StepHolder

        Dim h As New StepHolder
        Dim p As New PolyStr(probIn)

        ' Input with no variable gets a single No Roots step. Otherwise the polynomial is
        ' simplified, and finaRealRootsRRT runs on the simplified form if it is not complex.
        If p.hasVariable Then


            h.merge(New PolyOper(probIn, probInfo).simplify)
            If h.last <> "" Then p = New PolyStr(h.last)

            If p.isComplex = False Then
                h.merge(New SimplePolyOper(p.str, probInfo).finaRealRootsRRT)
            End If


        Else
            h.add("No Roots", "Since the expression has no variables it has no roots.")
        End If

        Return h

    End Function

    Private Function findInverse() As StepHolder
        Dim e As New EquationStr(probIn)
        Dim h As New StepHolder
        ' Only equations in exactly the two variables x and y are handled, with x as the variable;
        ' any other input returns an empty holder. findRange and eqDomain use the same test.
        If e.varList.Count = 2 And e.hasVariable("x") And e.hasVariable("y") Then
            h.merge(New EquationOper(probIn, probInfo, "x").inverse)
        End If

        Return h

    End Function

    Private Function findRange() As StepHolder
        Dim e As New EquationStr(probIn)
        Dim h As New StepHolder
        If e.varList.Count = 2 And e.hasVariable("x") And e.hasVariable("y") Then
            h.merge(New EquationOper(probIn, probInfo, "x").range)
        End If

        Return h
    End Function

    Private Function differenceQuotient() As StepHolder
        Dim h As New StepHolder
        h.merge(New FunctionOper(probIn, probInfo).differenceQuotient)
        Return h
    End Function

    Private Function diffQuotientEval() As StepHolder
        Dim h As New StepHolder
        h.merge(New FunctionOper(probIn, probInfo).differenceQuotientEval)
        Return h
    End Function

    Private Function orderedPairSolution() As StepHolder
        Dim h As New StepHolder
        Dim eq As String

        Dim e As New EquationSystemStr(probIn)
        ' The system must have exactly two unique variables. The entry that parses as an equation
        ' is the equation, and the other entry is read as the point.
        If e.uniqueVariables.Count = 2 Then
            Dim op As PointStr
            If e(0).initStr.isEquation Then
                eq = e(0).str
                op = New PointStr(e(1).str)
            Else
                eq = e(1).str
                op = New PointStr(e(0).str)
            End If
            Dim rStr As String
            Dim p As New PolyStr(eq)
            ' The x substitution is made first and its return value is not kept; rStr is taken
            ' from the y substitution on the same PolyStr.
            Call p.evaluate("x", op.x.str, False)
            rStr = p.evaluate("y", op.y.str, False)
            h.add(rStr, "Insert the values of #x=" & op.x.str & "# and #y=" & op.y.str & "# into the equation to find if the ordered pair is a solution.")
            h.merge(New EquationOper(rStr, probInfo, True).solve)
            ' The verdict depends on whether solving the substituted equation left the holder
            ' alwaysTrue or noSolution; the third message covers neither case.
            If h.alwaysTrue Then
                h.add("The ordered pair is a solution to the equation.", "Since the equation is always true when the values are used, the ordered pair is a solution.")
            ElseIf h.noSolution Then
                h.add("The ordered pair is not a solution to the equation.", "Since the equation is not true when the values are used, the ordered pair is not a solution.")
            Else
                h.add("The variables x and y are not in the equation.", "The variables x and y are not in the equation.")
            End If

        End If
        Return h
    End Function

    Private Function eqDomain() As StepHolder
        Dim e As New EquationStr(probIn)
        Dim h As New StepHolder
        If e.varList.Count = 2 And e.hasVariable("x") And e.hasVariable("y") Then
            h.merge(New EquationOper(probIn, probInfo, "x").domain)
        End If

        Return h
    End Function


    Private Function transKernel() As StepHolder
        Return New LinearTransformation(probIn).kernel
    End Function


    Private Function circleEquation() As StepHolder
        Dim h As New StepHolder
        h.merge(New EquationOper(probIn, probInfo, "").equationCircle())
        Return h
    End Function

    Private Function tangentCurveFunction() As StepHolder

        Dim h As New StepHolder
        Dim equ As New EquationSystemStr(probIn)
        Dim eqS As String
        Dim eqX As String
        For Each e As EquationStr In equ.getAllEq
            ' Any entry containing y is the curve, restated as y= with its right side. An entry
            ' without y whose x indexer is True gives the x-value through its right side. The
            ' tangent is found only when such an entry exists, and an empty PointStr is passed
            ' because the x-value is used.
            If e.hasVariable("y") Then
                eqS = "y=" & e.rightSide.str
            ElseIf e("x") Then
                eqX = e.str
            End If
        Next

        If eqX <> "" Then h.merge(New EquationOper(eqS, probInfo, "y").tangentToCurve(New EquationStr(eqX).rightSide.str, New PointStr("")))
        Return h

    End Function

    Private Function tangentCurve() As StepHolder

        Dim h As New StepHolder
        Dim equ As New EquationSystemStr(probIn)
        Dim eqS As String
        Dim eqX As String
        For Each e As EquationStr In equ.getAllEq
            If e.hasVariable("y") Then
                ' Same as tangentCurveFunction, except the curve equation is passed as written
                ' rather than restated as y=.
                eqS = e.str
            ElseIf e("x") Then
                eqX = e.str
            End If
        Next
        If eqX <> "" Then h.merge(New EquationOper(eqS, probInfo, "y").tangentToCurve(New EquationStr(eqX).rightSide.str, New PointStr("")))
        Return h

    End Function

    Private Function tangentCurvePoint() As StepHolder

        Dim h As New StepHolder
        Dim equ As New EquationSystemStr(probIn)
        Dim eqS As String
        Dim ptS As String
        For Each e As EquationStr In equ.getAllEq
            ' The entry that parses as an equation is the curve, and an entry with a comma after
            ' its first character is the point. The tangent is found only when a point exists,
            ' with "" passed for the x-value.
            If e.initStr.isEquation Then
                eqS = e.str
            ElseIf e.str.IndexOf(",") > 0 Then
                ptS = e.str
            End If
        Next
        If ptS <> "" Then h.merge(New EquationOper(eqS, probInfo, "y").tangentToCurve("", New PointStr(ptS)))
        Return h

    End Function

    Private Function numberOfProtons() As StepHolder
        Dim h As New StepHolder
        h.merge(New ElementOper(probIn, probInfo).numberOfProtons)
        Return h
    End Function

    Private Function numberOfElectrons() As StepHolder
        Dim h As New StepHolder
        h.merge(New ElementOper(probIn, probInfo).numberOfElectrons)
        Return h
    End Function

    Private Function numberOfNeutrons() As StepHolder
        Dim h As New StepHolder
        h.merge(New ElementOper(probIn, probInfo).numberOfNeutrons)
        Return h
    End Function

    Private Function massOfSingleAtom() As StepHolder
        Dim h As New StepHolder
        h.merge(New ElementOper(probIn, probInfo).massOfSingleAtom)
        Return h
    End Function

    Private Function massOfMolecule() As StepHolder
        Dim h As New StepHolder
        ' Unlike the element functions above, the mass comes from MoleculeOper, which reads the
        ' formula in probIn.
        h.merge(New MoleculeOper(probIn, probInfo).moleMass)
        Return h
    End Function


    Private Function massPercent() As StepHolder
        Dim h As New StepHolder
        h.merge(New MoleculeOper(probIn, probInfo).massPercent)
        Return h
    End Function

    Private Function balanceEquation() As StepHolder
        Dim h As New StepHolder
        h.merge(New ChemEquationOper(probIn, probInfo).balance)
        Return h

    End Function

    Private Function elecConfig() As StepHolder
        Dim h As New StepHolder
        h.merge(New ElementOper(probIn, probInfo).electronConfig)
        Return h
    End Function

    Private Function preRootSimp() As StepHolder
        Dim s As StepHolder
        Return s
    End Function

    Public Function upperLowerBounds() As StepHolder

        Dim h As New StepHolder
        Dim p As New FunctionStr(probIn)


        ' The function is first solved through FunctionOper. If that gives a last step, p is
        ' rebuilt from it, and bounds run on that form only when its right side is not complex.
        h.merge(New FunctionOper(probIn, probInfo).solve(False))
        If h.last <> "" Then
            p = New FunctionStr(h.last)
        End If
        If p.rightSide.isComplex = False Then
            h.merge(New FunctionOper(p.str, probInfo).bounds)
        End If


        Return h

    End Function

    Public Function maxRoots() As StepHolder

        Dim h As New StepHolder
        Dim p As New PolyStr(probIn)

        ' The input is simplified, and maxRoots runs on the simplified polynomial only when it is
        ' not complex; allZeros below does the same.
        h.merge(New PolyOper(probIn, probInfo).simplify)
        If h.last <> "" Then p = New PolyStr(h.last)
        If p.isComplex = False Then
            h.merge(New SimplePolyOper(p.str, probInfo).maxRoots)
        End If

        Return h

    End Function

    Public Function allZeros() As StepHolder

        Dim h As New StepHolder
        Dim p As New PolyStr(probIn)


        h.merge(New PolyOper(probIn, probInfo).simplify)
        If h.last <> "" Then p = New PolyStr(h.last)
        If p.isComplex = False Then
            h.merge(New SimplePolyOper(p.str, probInfo).allZeros)
        End If

        Return h

    End Function


    Public Function funcMaxRoots() As StepHolder

        Dim h As New StepHolder
        Dim f As New FunctionStr(probIn)

        ' startPoly holds the left side and = only while the right side is simplified, and is
        ' reset to "" afterward. h.last is then parsed as a FunctionStr, and maxRoots runs on its
        ' right side only when that side is not complex.
        h.startPoly = f.leftSide.str & "="
        h.merge(New PolyOper(f.rightSide.str, probInfo).simplify)
        If h.last <> "" Then f = New FunctionStr(h.last)
        h.startPoly = ""
        If f.rightSide.isComplex = False Then
            h.merge(New SimplePolyOper(f.rightSide.str, probInfo).maxRoots)
        End If

        Return h

    End Function


End Class
