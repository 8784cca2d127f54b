' Builds random problem strings for algebra topics such as factoring, linear, quadratic,
' absolute-value, radical and rational equations and inequalities, functions, polynomials and
' radical fractions. Each method follows the same sequence: set the shared generator fields from
' complexity, register the allowed term type codes with createAllowed, then call createPolyNew,
' createFactoredForm or createPolyFactored to produce the text. Most methods call defaults() and
' initVars first, so the values written after those calls are the ones the generator sees. Many
' methods parse the result with EquationStr or PolyStr or search it, and call themselves again
' until the required form appears.
Option Strict Off
Option Explicit On 
Imports System.Math

Partial Public Class Example


    ''' <summary>
    ''' Builds one single-term expression. Both the maximum power and the pair of type codes depend
    ''' on complexity, and each code gets weight 6. initVars runs here without defaults(), so any
    ''' settings not written below keep their earlier values.
    ''' </summary>
    Private Function distribProp() As String

        initVars(False)
        ' The coefficient cap grows by one per level: 11, 12 and 13 for complexities 1 to 3.
        _maxCoef = 10 + _complexity
        _minTerms = 1
        _maxTerms = 1
        _fracProb = 0

        If complexity = 1 Then
            _maxPower = 1
            _fracProb = 0
            createAllowed(2, 1, 6)
            createAllowed(3, 1, 6)
        ElseIf complexity = 2 Then
            _maxPower = 3
            createAllowed(4, 1, 6)
            createAllowed(5, 1, 6)
        Else
            _maxPower = 6
            createAllowed(7, 1, 6)
            createAllowed(6, 1, 6)
        End If

        Dim strPoly As String = createPolyNew(False, False, 0)

        Return strPoly

    End Function

    ''' <summary>
    ''' Builds a polynomial with at least four terms for combining like terms. The term ceiling
    ''' rises from 5 to 6 to 8 and the fraction chance from 0 to 0.1 to 0.5 as complexity goes up.
    ''' Each added type code may occur up to six times.
    ''' </summary>
    Private Function combineLike() As String

        initVars(False)
        ' For example, complexity 3 gives a coefficient cap of 12.
        _maxCoef = 4 * _complexity
        _minTerms = 4
        If complexity = 1 Then
            _maxPower = 1
            _maxTerms = 5
            createAllowed(1, 6, 1)
            createAllowed(0, 6, 1)
            _fracProb = 0
        ElseIf complexity = 2 Then
            _maxPower = 2
            _maxTerms = 6
            _fracProb = 0.1
            createAllowed(1, 6, 1)
            createAllowed(0, 6, 1)
            createAllowed(16, 6, 1)
        Else
            _maxPower = 2
            _maxTerms = 8
            _fracProb = 0.5
            createAllowed(1, 6, 1)
            createAllowed(0, 6, 1)
            createAllowed(16, 6, 1)
            createAllowed(17, 6, 1)

        End If

        combineLike = createPolyNew(False, False, 0)

    End Function

    ''' <summary>
    ''' Shared setup for every factoring generator. It fixes one term of power 1 over three
    ''' variables with no negatives and registers one type code.
    ''' </summary>
    Private Sub factoring()

        'General
        defaults()

        Me._maxTerms = 1
        Me._maxPower = 1
        Me._numberOfVars = 3
        Me._noNegatives = True

        ' For example, complexity 2 gives a coefficient cap of 8.
        Me._maxCoef = 4 * complexity

        createAllowed(43, 1, 1)

        ' initVars runs last so that it sees _numberOfVars = 3, which is set above.
        initVars(False)

    End Sub

    ''' <summary>
    ''' Picks a factored-form code from getRand(3) + 1 and builds that form on the shared factoring
    ''' setup.
    ''' </summary>
    Private Function factTrinomial() As String

        Dim expType As Integer

        factoring()
        expType = getRand(3) + 1
        factTrinomial = createFactoredForm(expType, False)

    End Function

    ''' <summary>
    ''' Passes code 0 to createFactoredForm, unlike the fixed codes passed by the factoring wrappers
    ''' that follow.
    ''' </summary>
    Private Function factAny() As String

        factoring()
        factAny = createFactoredForm(0, False)

    End Function

    ''' <summary>
    ''' The wrappers from here down to diffSquares differ only in the fixed code they pass to
    ''' createFactoredForm after factoring() has set up the state.
    ''' </summary>
    Private Function factGrouping() As String

        factoring()
        factGrouping = createFactoredForm(11, False)

    End Function

    Private Function triSquare() As String

        factoring()
        triSquare = createFactoredForm(10, False)

    End Function

    Private Function factGCF() As String

        factoring()
        factGCF = createFactoredForm(9, False)

    End Function

    Private Function sumCubes() As String

        factoring()
        sumCubes = createFactoredForm(7, False)


    End Function

    Private Function diffCubes() As String

        factoring()
        diffCubes = createFactoredForm(8, False)


    End Function

    Private Function diffSquares() As String

        factoring()
        diffSquares = createFactoredForm(6, False)


    End Function

    ''' <summary>
    ''' The xy flag is passed straight to initVars before the shared linear builder runs.
    ''' </summary>
    Private Function linearEquation(Optional ByVal xy As Boolean = False)

        defaults()
        initVars(xy)
        linearEquation = linearEquationGeneral("=", 2)

    End Function

    ''' <summary>
    ''' Builds a linear equation or inequality. Each complexity registers its own six type codes,
    ''' and the generator writes the relation as "%", which is then replaced by the equal argument.
    ''' This method does not call defaults(), so callers must prepare the variables themselves. A
    ''' complexity outside 1 to 3 registers no codes here.
    ''' </summary>
    Private Function linearEquationGeneral(ByVal equal As String, Optional ByVal varCounts As Integer = 2) As String

        If complexity = 1 Then
            _numberOfVars = varCounts
            _minTerms = 1
            _maxTerms = 1
            createAllowed(60, 1, 1)
            createAllowed(61, 1, 1)
            createAllowed(62, 1, 1)
            createAllowed(63, 1, 1)
            createAllowed(64, 1, 1)
            createAllowed(65, 1, 1)

        ElseIf complexity = 2 Then
            _numberOfVars = varCounts
            _maxTerms = 1
            createAllowed(66, 1, 1)
            createAllowed(67, 1, 1)
            createAllowed(68, 1, 1)
            createAllowed(69, 1, 1)
            createAllowed(70, 1, 1)
            createAllowed(71, 1, 1)

        ElseIf complexity = 3 Then
            _numberOfVars = varCounts
            _maxTerms = 1
            createAllowed(72, 1, 1)
            createAllowed(73, 1, 1)
            createAllowed(74, 1, 1)
            createAllowed(75, 1, 1)
            createAllowed(76, 1, 1)
            createAllowed(77, 1, 1)

        End If
        ' These settings apply at every level. _minTerms ends up as 2 even where the complexity 1
        ' branch set it to 1.
        _maxPower = 1
        ' The fraction chance is 0, 0.05 and 0.1 for complexities 1, 2 and 3.
        _fracProb = 0.05 * (complexity - 1)
        _minTerms = 2
        Dim strPoly As String = createPolyNew(False, False, 0)
        strPoly = strPoly.Replace("%", equal)


        ' When no "%" was produced, the relation is missing, so another attempt is made. Each
        ' retry registers the same six codes once more, so their weights stay equal to each other.
        If InStr(strPoly, equal) <= 0 Then Return linearEquationGeneral(equal, 2)
        ' Removes any minus signs left at the end of the string.
        Return strPoly.TrimEnd("-"c)

    End Function

    Private Function quadraticEquation()

        quadraticEquation = quadraticEquationGeneral("=", False)

    End Function

    ''' <summary>
    ''' Chooses the relation from getRand(3) + 1. quadraticEquationGeneral then runs its own
    ''' defaults() and initVars(True) after the initVars call made here.
    ''' </summary>
    Private Function quadraticIneq()

        Dim eqType As Integer = getRand(3) + 1
        Dim equal As String

        If eqType = 1 Then
            equal = ">"
        ElseIf eqType = 2 Then
            equal = "<"
        ElseIf eqType = 3 Then
            equal = "<="
        ElseIf eqType = 4 Then
            equal = ">="
        End If

        initVars(False)
        quadraticIneq = quadraticEquationGeneral(equal, False)

    End Function

    ''' <summary>
    ''' Assembles a quadratic equation or inequality in one variable. The sides are an extra term,
    ''' the split form of that term, and a factored quadratic from createPolyFactored. At complexity
    ''' 3 an additional term is appended unless noAddedBTerm is set. The vars list is narrowed to a
    ''' single variable first, so every generated piece uses the same letter.
    ''' </summary>
    Private Function quadraticEquationGeneral(ByVal equal As String, Optional ByVal noAddedBTerm As Boolean = False) As String

        Dim quadXStr As String
        Dim linXStr As String
        Dim extraTerm As String

        linXStr = splitTerm(extraTerm)
        defaults()
        _numberOfVars = 1
        _maxPower = 1
        _fracProb = 0.05 * (complexity - 1)
        _maxTerms = 2
        _minTerms = 1
        _maxCoef = 5 * complexity
        _minOrder = 2
        ' Type codes 0 and 1 each get weight 4 and may occur up to five times.
        createAllowed(0, 5, 4)
        createAllowed(1, 5, 4)
        initVars(True)
        ' This is set after initVars(True), so it holds for all the term generation that follows.
        _noNegatives = True

        If getRandBool() Then
            extraTerm = createTermNew(New TermStr("A"), 0)
            ' A constant names no variable: the list is narrowed to one drawn variable, so the
            ' terms generated later share it.
            Dim oneVar As String = getVar()
            vars.Clear()
            vars.Add(oneVar)
        Else
            ' For the variable term, the list is narrowed to the variable that the term itself
            ' contains, as read back by ExprStr.getVar(0).
            extraTerm = createTermNew(New TermStr("Ai"), 0)
            vars.Clear()
            vars.Add(New ExprStr(extraTerm).getVar(0))
        End If

        ' The split form of the extra term goes on the opposite side of the relation from the term
        ' itself.
        linXStr = splitTerm(extraTerm)

        ' A random choice decides whether the quadratic sits left of the relation (quadratic,
        ' extra term, relation, split form) or right of it (split form, relation, extra term,
        ' quadratic).
        If getRandBool() Then
            quadXStr = createPolyFactored(0)
            If complexity = 3 And Not noAddedBTerm Then
                ' The sign of the appended term follows _bIsNegative. Replace collapses the
                ' doubled sign that joining an explicit "-" or "+" with the generated term's own
                ' sign can produce.
                If _bIsNegative Then
                    quadXStr = quadXStr + createTermNew(New TermStr("-Ai"), 0).Replace("-+", "-")
                Else
                    quadXStr = quadXStr + createTermNew(New TermStr("+Ai"), 0).Replace("++", "+")
                End If
            End If

            quadXStr = quadXStr & extraTerm & equal & linXStr
        Else
            quadXStr = linXStr & equal & extraTerm & createPolyFactored(0)
            If complexity = 3 And Not noAddedBTerm Then
                If _bIsNegative Then
                    quadXStr = quadXStr + createTermNew(New TermStr("-Ai"), 0).Replace("-+", "-")
                Else
                    quadXStr = quadXStr + createTermNew(New TermStr("+Ai"), 0).Replace("++", "+")
                End If
            End If
        End If

        ' If the relation text is missing from the result, a fresh attempt is made with
        ' noAddedBTerm reset to False.
        If InStr(quadXStr, equal) <= 0 Then Return quadraticEquationGeneral(equal, False)

        Return quadXStr

    End Function

    ''' <summary>
    ''' Appends the type code prob times to _allowedTypes, maxOccur the same number of times to
    ''' _maxForAllowedTypes, and a zero the same number of times to usedTypes. This keeps the three
    ''' lists parallel by index. The repeat count therefore acts as a weight: createAllowed(0, 2, 2)
    ''' beside createAllowed(1, 2, 1) puts code 0 in twice and code 1 once.
    ''' </summary>
    Private Function createAllowed(ByVal type As Integer, ByVal maxOccur As Integer, ByVal prob As Integer)

        For i As Integer = 1 To prob
            _allowedTypes.Add(type)
            _maxForAllowedTypes.Add(maxOccur)
            usedTypes.Add(0)
        Next

    End Function

    ''' <summary>
    ''' Builds an absolute-value equation from two generated sides. It keeps the result only when
    ''' the first variable appears inside an absolute value and not on both sides at once; otherwise
    ''' it starts over.
    ''' </summary>
    Private Function absEquation() As String

        defaults()

        _numberOfVars = 1
        _maxPower = 1
        _maxCoef = 3 * _complexity

        _fracProb = 0.05 * (complexity - 1)

        ' Every branch below overwrites this term range, so only the per-complexity values take
        ' effect.
        _maxTerms = 2 + complexity
        _minTerms = 1
        _minOrder = 1

        If complexity = 1 Then
            _minTerms = 1
            _maxTerms = 2
            createAllowed(99, 1, 1)
            createAllowed(0, 4, 1)

            _noNegatives = True
        ElseIf complexity = 2 Then
            _minTerms = 1
            _maxTerms = 2
            createAllowed(78, 1, 1)
            createAllowed(99, 1, 1)
            createAllowed(0, 2, 2)
            createAllowed(1, 2, 1)

            _noNegatives = True
        Else
            _minTerms = 2
            _maxTerms = 2
            createAllowed(78, 1, 1)
            createAllowed(79, 1, 1)
            createAllowed(0, 4, 1)
            createAllowed(1, 4, 1)
            createAllowed(2, 1, 1)

        End If

        initVars(False)
        Dim strpoly As String

        If complexity = 3 Then
            ' Only complexity 3 passes True as the second createPolyNew argument, for both sides.
            strpoly = createPolyNew(False, True, 0) & "=" & createPolyNew(False, True, 0)
        Else
            If getRandBool() Then
                strpoly = createPolyNew(False, False, 0) & "=" & createPolyNew(False, False, 0)
            Else
                strpoly = createPolyNew(False, False, 0) & "=" & createPolyNew(False, False, 0)
            End If
        End If

        Dim ExprEquation As New EquationStr(strpoly)

        ' A string with no variable cannot be solved for one, so it is regenerated.
        If Not ExprEquation.hasVariable() Then
            Return absEquation()
        End If

        Dim strFirstVar As String = ExprEquation.varList.Item(0)
        If ExprEquation.varList.Count = 0 Then
            Return absEquation()
        ElseIf ExprEquation.leftSide.hasVarInABS(strFirstVar) And ExprEquation.rightSide.hasVarInABS(strFirstVar) Then
            Return absEquation()
        ElseIf ExprEquation.hasVarInABS(ExprEquation.varList.Item(0)) Then
            Return strpoly
        Else
            Return absEquation()
        End If


    End Function

    ''' <summary>
    ''' Produces an expression rather than an equation. Generation repeats until PolyStr reports at
    ''' least one absolute value.
    ''' </summary>
    Private Function simpleABS() As String

        defaults()
        _numberOfVars = 1
        _maxPower = 1
        _maxCoef = 4 * _complexity

        ' The fraction chance is 0, 0.15 and 0.3 across the three complexities.
        _fracProb = 0.15 * (complexity - 1)

        _maxTerms = 2 + complexity
        _minTerms = 1
        _minOrder = 1
        _noFrontPlus = True

        If complexity = 1 Then
            _minTerms = 1
            _maxTerms = 2
            createAllowed(80, 5, 1)
            createAllowed(0, 1, 1)

            _noNegatives = True
        ElseIf complexity = 2 Then
            ' Complexity 2 requires three or four terms, and complexity 3 requires four to six.
            _minTerms = 3
            _maxTerms = 4
            createAllowed(78, 2, 1)
            createAllowed(80, 2, 1)
            createAllowed(0, 1, 1)

            _noNegatives = True
        Else
            _minTerms = 4
            _maxTerms = 6
            createAllowed(78, 1, 1)
            createAllowed(79, 1, 1)
            createAllowed(80, 1, 1)
            createAllowed(0, 1, 1)
            createAllowed(1, 1, 1)
        End If

        initVars(False)
        Dim strpoly As String = createPolyNew(False, False, 0)

        Dim polySimpleABS As New PolyStr(strpoly)

        If polySimpleABS.hasABS Then
            Return strpoly
        Else
            Return simpleABS()
        End If


    End Function

    Private Function linearInequality() As String

        Dim eqType As Integer = getRand(4) + 1
        Dim equal As String

        If eqType = 1 Then
            equal = ">"
        ElseIf eqType = 2 Then
            equal = "<"
        ElseIf eqType = 3 Then
            equal = "<="
        Else
            equal = ">="
        End If


        initVars(True)
        linearInequality = linearEquationGeneral(equal, 2)

    End Function

    Private Function radicalEquation() As String

        radicalEquation = radicalEquationGeneral("=")

    End Function

    ''' <summary>
    ''' Mirrors absEquation with radicals. It needs the first variable under a root on exactly one
    ''' side, and the whole string may contain at most four "~" characters. Any other outcome starts
    ''' over with the same relation.
    ''' </summary>
    Private Function radicalEquationGeneral(ByVal equal As String) As String


        defaults()
        _numberOfVars = 1
        _maxPower = 1
        _maxCoef = 3 * _complexity

        _fracProb = 0.05 * (complexity - 1)

        _maxTerms = 2 + complexity
        _minTerms = 1
        _minOrder = 1

        If complexity = 1 Then
            _minTerms = 1
            _maxTerms = 2
            createAllowed(100, 1, 1)
            createAllowed(0, 4, 1)
            _noNegatives = True
        ElseIf complexity = 2 Then
            _minTerms = 1
            _maxTerms = 2
            createAllowed(10, 1, 1)
            ' Code 0 gets weight 2 against weight 1 for codes 10 and 1.
            createAllowed(0, 4, 2)
            createAllowed(1, 4, 1)
            _noNegatives = True
        Else
            _minTerms = 2
            _maxTerms = 2
            createAllowed(10, 1, 1)
            createAllowed(11, 1, 1)
            createAllowed(0, 4, 1)

        End If

        initVars(False)
        ' The relation goes between two independently generated sides, so the radical may end up
        ' on either side.
        Dim strpoly As String = createPolyNew(False, False, 0) & equal & createPolyNew(False, False, 0)

        Dim ExprEquation As New EquationStr(strpoly)

        If Not ExprEquation.hasVariable() Then
            Return radicalEquationGeneral(equal)
        End If

        Dim strFirstVar As String = ExprEquation.varList.Item(0)

        If ExprEquation.varList.Count = 0 Then
            Return radicalEquationGeneral(equal)
        ElseIf ExprEquation.leftSide.hasVarInRoot(strFirstVar) And ExprEquation.rightSide.hasVarInRoot(strFirstVar) Then
            Return radicalEquationGeneral(equal)
        ElseIf ExprEquation.hasVarInRoot(ExprEquation.varList.Item(0)) And ExprEquation.initStr.charCount("~") <= 4 Then
            Return strpoly
        Else
            Return radicalEquationGeneral(equal)
        End If

    End Function

    ''' <summary>
    ''' Does not call defaults() or initVars. It relies on the state left by the caller and appends
    ''' its one code to the existing allowed lists.
    ''' </summary>
    Private Function point() As String

        _maxTerms = 1
        _fracProb = 0
        createAllowed(12, 1, 1)

        point = createPolyNew(False, False, 0)

    End Function

    ''' <summary>
    ''' Builds a single term from one of seven codes, with three more added at complexity 3. The
    ''' coefficient cap is 5, 10 or 20 by level. Like point, it skips defaults().
    ''' </summary>
    Private Function lineSegment() As String

        _minTerms = 1
        _maxTerms = 1
        _fracProb = 0
        createAllowed(14, 1, 1)
        createAllowed(90, 1, 1)
        createAllowed(91, 1, 1)
        createAllowed(92, 1, 1)
        createAllowed(93, 1, 1)
        createAllowed(94, 1, 1)
        createAllowed(95, 1, 1)
        If _complexity = 1 Then
            _maxCoef = 5
        ElseIf _complexity = 2 Then
            _maxCoef = 10
        Else
            _maxCoef = 20
            createAllowed(96, 1, 1)
            createAllowed(97, 1, 1)
            createAllowed(98, 1, 1)
        End If
        lineSegment = createPolyNew(False, False, 0)

    End Function

    ''' <summary>
    ''' The number of variables equals complexity and is set before initVars so the variable list
    ''' matches. The result is prefixed with "f(x)=".
    ''' </summary>
    Private Function createSimpleFunction() As String

        defaults()
        _numberOfVars = complexity
        initVars(False)
        _maxCoef = 5 * _complexity

        If complexity = 1 Then
            _minTerms = 1
            _maxPower = 1
            _maxTerms = 2
            ' At complexity 1, codes 0 and 1 are equally weighted (6 each) but may occur at most 2
            ' and 4 times.
            createAllowed(0, 2, 6)
            createAllowed(1, 4, 6)
        ElseIf complexity = 2 Then
            _maxPower = 1
            _minTerms = 2
            _maxTerms = 3

            ' Complexity 2 weights the first four codes 6 each, against 1 each for the other nine.
            createAllowed(0, 4, 6)
            createAllowed(1, 4, 6)
            createAllowed(2, 4, 6)
            createAllowed(3, 4, 6)

            createAllowed(4, 1, 1)
            createAllowed(5, 1, 1)
            createAllowed(6, 1, 1)
            createAllowed(7, 1, 1)

            createAllowed(9, 1, 1)
            createAllowed(26, 1, 1)
            createAllowed(27, 1, 1)
            createAllowed(28, 1, 1)
            createAllowed(29, 1, 1)
        Else
            _minTerms = 2
            _maxTerms = 3
            _fracProb = 0.1

            createAllowed(4, 4, 4)
            createAllowed(5, 4, 4)
            createAllowed(6, 4, 4)
            createAllowed(7, 4, 4)

            createAllowed(9, 1, 1)
            createAllowed(26, 1, 2)
            createAllowed(27, 1, 2)
            createAllowed(28, 1, 2)
            createAllowed(29, 1, 2)

            createAllowed(31, 1, 2)
            createAllowed(32, 1, 2)

        End If

        Dim strPoly As String = createPolyNew(False, False, 0)
        createSimpleFunction = "f(x)=" & strPoly

    End Function

    ''' <summary>
    ''' Adds "x" to the variable list directly. It then calls polynomial(True), which skips its own
    ''' defaults() and initVars, so both this variable and _maxPower = 1 survive. The extra code 8
    ''' is registered there.
    ''' </summary>
    Private Function createFunction() As String

        defaults()
        _numberOfVars = 1

        vars.Add("x")
        _fracProb = 0
        _maxPower = 1
        Dim strpoly As String = polynomial(True)
        strpoly = "f(x)=" & strpoly

        createFunction = strpoly

    End Function

    ''' <summary>
    ''' The maximum number of terms equals complexity, from 1 to 3. Only complexity 3 adds code 26,
    ''' with weight 6, and a fraction chance of 0.2.
    ''' </summary>
    Private Function quadraticFunction() As String

        defaults()
        _numberOfVars = 1
        vars.Add("x")

        ' Code 4 has weight 2 here, twice that of codes 0 and 1.
        createAllowed(0, 1, 1)
        createAllowed(4, 1, 2)
        createAllowed(1, 1, 1)
        _maxTerms = complexity
        _maxPower = 1
        _maxCoef = 3 * complexity
        If complexity = 1 Then
            _fracProb = 0
        ElseIf complexity = 2 Then
            _fracProb = 0

        Else
            createAllowed(26, 5, 6)
            _fracProb = 0.2
        End If

        Dim strPoly As String = createPolyNew(False, False, 0)
        quadraticFunction = "f(x)=" & strPoly

    End Function

    ''' <summary>
    ''' Builds a function in x with a value at which to evaluate it, joined as "f(x)=...", "_x=" and
    ''' a number from getRand(_maxCoef). At complexities 1 and 2 the coefficient cap is left at
    ''' whatever defaults() set.
    ''' </summary>
    Private Function evalFunction() As String

        defaults()
        _numberOfVars = 1
        vars.Add("x")

        If complexity = 3 Then
            _maxPower = 2
            ' At complexity 3 the cap is 2 * 3 = 6.
            _maxCoef = 2 * complexity
        End If

        If complexity = 1 Then
            _minTerms = 2
            _maxPower = 1
            _maxTerms = 4
            _fracProb = 0.1
            createAllowed(0, 2, 6)
            createAllowed(1, 4, 6)


        ElseIf complexity = 2 Then
            _maxPower = 1
            _minTerms = 2
            _maxTerms = 3
            _fracProb = 0.3

            createAllowed(0, 4, 6)
            createAllowed(1, 4, 6)
            createAllowed(2, 4, 6)
            createAllowed(3, 4, 6)

            createAllowed(4, 1, 1)
            createAllowed(5, 1, 1)
            createAllowed(6, 1, 1)
            createAllowed(7, 1, 1)

            createAllowed(9, 1, 1)
            createAllowed(26, 1, 1)
            createAllowed(27, 1, 1)
            createAllowed(28, 1, 1)
            createAllowed(29, 1, 1)
        Else
            _maxPower = 2
            _minTerms = 2
            _maxTerms = 3
            _fracProb = 0.3

            createAllowed(4, 4, 4)
            createAllowed(5, 4, 4)
            createAllowed(6, 4, 4)
            createAllowed(7, 4, 4)

            createAllowed(9, 1, 1)
            createAllowed(26, 1, 2)
            createAllowed(27, 1, 2)
            createAllowed(28, 1, 2)
            createAllowed(29, 1, 2)

            createAllowed(31, 1, 2)
            createAllowed(32, 1, 2)

        End If

        Dim strPoly As String = createPolyNew(False, False, 0)
        If InStr(strPoly, "x") <= 0 Then Return evalFunction() ' a function of x
        strPoly = "f(x)=" & strPoly
        ' All three branches append the same suffix. The number is drawn with the coefficient cap
        ' current at that moment.
        If complexity = 1 Then
            strPoly = strPoly & "_x=" & getRand(_maxCoef)
        ElseIf complexity = 2 Then
            strPoly = strPoly & "_x=" & getRand(_maxCoef)
        Else
            strPoly = strPoly & "_x=" & getRand(_maxCoef)

        End If

        evalFunction = strPoly

    End Function

    ''' <summary>
    ''' Builds a compound inequality from one single-term template, replacing "%" with a randomly
    ''' chosen comparison. Each complexity registers three consecutive codes, with the range
    ''' shifting up by one per level. defaults() is not called here.
    ''' </summary>
    Private Function intervalIneq() As String

        _numberOfVars = 1
        initVars(False)
        _minTerms = 1
        _maxTerms = 1
        _maxPower = 1
        _maxCoef = 5 * complexity
        If complexity = 1 Then
            createAllowed(55, 1, 1)
            createAllowed(56, 1, 1)
            createAllowed(57, 1, 1)
        ElseIf complexity = 2 Then
            createAllowed(56, 1, 1)
            createAllowed(57, 1, 1)
            createAllowed(58, 1, 1)
        Else
            createAllowed(57, 1, 1)
            createAllowed(58, 1, 1)
            createAllowed(59, 1, 1)
        End If

        Dim strPoly As String = createPolyNew(False, False, 0)
        ' Both comparisons in the template come from the same "%", so "2%x%5" becomes "2<x<5" with
        ' matching directions.
        Dim intEq As Integer = getRand(3) + 1

        If intEq = 1 Then
            strPoly = strPoly.Replace("%", "<")
        ElseIf intEq = 2 Then
            strPoly = strPoly.Replace("%", ">")
        ElseIf intEq = 3 Then
            strPoly = strPoly.Replace("%", ">=")
        ElseIf intEq = 4 Then
            strPoly = strPoly.Replace("%", "<=")
        End If
        ' A lone variable in the middle ("2<x<5", from a coefficient of 1) is already solved, so
        ' another is drawn.
        If System.Text.RegularExpressions.Regex.IsMatch(strPoly, "[<>]=?\+?[a-z][<>]") Then Return intervalIneq()

        Return strPoly

    End Function

    ''' <summary>
    ''' Sets up a single variable, then asks polynomial(True) to keep that setup, which adds code 8
    ''' on top of the per-complexity codes.
    ''' </summary>
    Private Function finddegree() As String

        defaults()
        _numberOfVars = 1
        Dim strpoly As String
        initVars(False)
        strpoly = polynomial(True)
        Return strpoly

    End Function

    ''' <summary>
    ''' When noDefault is True, the caller's variables, and at complexity 3 the caller's _maxPower,
    ''' are kept. Code 8 is then registered with weight 2.
    ''' </summary>
    Private Function polynomial(Optional ByVal noDefault As Boolean = False) As String

        If Not noDefault Then
            defaults()
            _numberOfVars = complexity
            initVars(False)
        End If

        ' For example, complexity 2 gives a coefficient cap of 10.
        _maxCoef = 5 * _complexity


        If complexity = 1 Then
            _minTerms = 1
            _maxPower = 1
            _maxTerms = 2
            _fracProb = 0.1
            createAllowed(0, 2, 6)
            createAllowed(1, 4, 6)


        ElseIf complexity = 2 Then
            _maxPower = 1
            _minTerms = 2
            _maxTerms = 3
            _fracProb = 0.1

            createAllowed(0, 4, 6)
            createAllowed(1, 4, 6)
            createAllowed(2, 4, 6)
            createAllowed(3, 4, 6)

            createAllowed(4, 1, 1)
            createAllowed(5, 1, 1)
            createAllowed(6, 1, 1)
            createAllowed(7, 1, 1)

            createAllowed(9, 1, 1)
            createAllowed(26, 1, 1)
            createAllowed(27, 1, 1)
            createAllowed(28, 1, 1)
            createAllowed(29, 1, 1)
        Else
            If Not noDefault Then
                _maxPower = 2
            End If

            _minTerms = 2
            _maxTerms = 3
            _fracProb = 0.1

            createAllowed(4, 4, 4)
            createAllowed(5, 4, 4)
            createAllowed(6, 4, 4)
            createAllowed(7, 4, 4)

            createAllowed(9, 1, 1)
            createAllowed(26, 1, 2)
            createAllowed(27, 1, 2)
            createAllowed(28, 1, 2)
            createAllowed(29, 1, 2)

            createAllowed(31, 1, 2)
            createAllowed(32, 1, 2)

        End If
        If noDefault Then
            createAllowed(8, 1, 2)
        End If

        Dim strpoly As String = createPolyNew(False, False, 0)

        Return strpoly

    End Function

    ''' <summary>
    ''' Generates a dividend, then replaces the three allowed lists with fresh ones together, which
    ''' keeps them parallel. A divisor is then generated from code 89 alone. The result is
    ''' "(dividend)/(divisor)".
    ''' </summary>
    Private Function polyDivision() As String

        defaults()
        _numberOfVars = 1
        initVars(False)
        ' The coefficient cap is 5, 6 or 7 by level, and fractions are turned off for both
        ' polynomials.
        _maxCoef = 4 + _complexity
        _fracProb = 0
        Dim polyOrig As String
        Dim polyX As String
        If complexity = 1 Then
            _maxPower = 2
            _minTerms = 3
            _maxTerms = 3
            _minOrder = 2
            createAllowed(0, 1, 1)
            createAllowed(1, 4, 1)
            polyOrig = createPolyNew(False, False, 0)
            usedTypes = New ArrayList
            _maxForAllowedTypes = New ArrayList
            _allowedTypes = New ArrayList
            _minTerms = 2
            _minOrder = 1
            _maxTerms = 1
            _maxPower = 1
            createAllowed(89, 1, 1)
            polyX = createPolyNew(False, False, 0)
        ElseIf complexity = 2 Then
            _maxPower = 3
            _minTerms = 3
            _maxTerms = 4
            _minOrder = 2
            createAllowed(0, 1, 1)
            createAllowed(1, 6, 1)
            polyOrig = createPolyNew(False, False, 0)
            usedTypes = New ArrayList
            _maxForAllowedTypes = New ArrayList
            _allowedTypes = New ArrayList
            _minTerms = 2
            _minOrder = 1
            _maxTerms = 1
            _maxPower = 1
            createAllowed(89, 1, 1)
            polyX = createPolyNew(False, False, 0)
        Else
            ' Complexity 3 raises the dividend's minimum order to 4 and the divisor's maximum
            ' power to 2.
            _maxPower = 5
            _minTerms = 3
            _maxTerms = 4
            _minOrder = 4
            createAllowed(0, 1, 1)
            createAllowed(1, 6, 1)
            polyOrig = createPolyNew(False, False, 0)
            usedTypes = New ArrayList
            _maxForAllowedTypes = New ArrayList
            _allowedTypes = New ArrayList
            _minTerms = 2
            _minOrder = 2
            _maxTerms = 1
            _maxPower = 2
            createAllowed(89, 1, 1)
            polyX = createPolyNew(False, False, 0)


        End If

        Dim strPoly As String = "(" & polyOrig & ")" & "/" & "(" & polyX & ")"

        polyDivision = strPoly

    End Function

    ''' <summary>
    ''' Joins two createFactoredForm(0) results with an operator chosen by plusMinusType. The
    ''' variable count and maximum power (1, 2 or 5) rise with complexity.
    ''' </summary>
    Private Function polynomialOper() As String


        defaults()
        _maxCoef = 4 * _complexity
        _fracProb = 0.1
        Dim plusMinusType As Integer = getRand(2) + 1
        If complexity = 1 Then
            _numberOfVars = 1
            _minTerms = 2
            _maxTerms = 2
            _maxPower = 1
        ElseIf complexity = 2 Then
            _numberOfVars = 2
            _minTerms = 2
            _maxTerms = 3
            _maxPower = 2
        Else
            _numberOfVars = 3
            _minTerms = 2
            _maxTerms = 3
            _maxPower = 5
        End If
        initVars(False)
        Dim strpoly As String
        strpoly = "(" & createFactoredForm(0, False) & ")"

        If plusMinusType = 1 Then
            strpoly = strpoly & "+"
        ElseIf plusMinusType = 2 Then
            strpoly = strpoly & "*"
        ElseIf plusMinusType = 3 Then
            strpoly = strpoly & "-"
        End If

        strpoly = strpoly & "(" & createFactoredForm(0, False) & ")"
        Dim strpolyCombo As New PolyStr(strpoly)
        ' Counts the distinct non-constant variables across both operands. For example, at
        ' complexity 2 with _numberOfVars = 2, a result using x, y and z is regenerated.
        If strpolyCombo.varListNoConstants.Count > _numberOfVars Then
            Return polynomialOper()
        Else
            Return strpoly
        End If

    End Function

    ''' <summary>
    ''' Registers codes 51 and 52 before the branch. Complexities 2 and 3 add them again with codes
    ''' 53 and 54, giving 51 and 52 twice the weight of the others there. Complexity 1 allows one
    ''' term, 2 exactly two and 3 from two to four.
    ''' </summary>
    Private Function negExp() As String

        defaults()
        _maxCoef = 3 * _complexity
        _fracProb = 0
        _minTerms = 1
        _maxPower = 1
        _noNegatives = True
        initVars(False)
        createAllowed(51, 3, 1)
        createAllowed(52, 3, 1)

        If _complexity = 1 Then

            _maxTerms = 1

        ElseIf _complexity = 2 Then
            _minTerms = 2
            _maxTerms = 2
            createAllowed(51, 3, 1)
            createAllowed(52, 3, 1)

            createAllowed(53, 3, 1)
            createAllowed(54, 3, 1)
        Else

            _minTerms = 2
            _maxTerms = 4
            createAllowed(51, 3, 1)
            createAllowed(52, 3, 1)

            createAllowed(53, 3, 1)
            createAllowed(54, 3, 1)
        End If

        Dim strpoly As String = createPolyNew(False, False, 0)

        Return strpoly

    End Function

    ''' <summary>
    ''' Like point, this relies on state left by the caller and registers only code 15.
    ''' </summary>
    Private Function pointSlope() As String


        _maxTerms = 1
        _fracProb = 0
        createAllowed(15, 1, 1)

        Dim strpoly As String = createPolyNew(False, False, 0)

        pointSlope = strpoly

    End Function

    Private Function rationalEquation() As String

        rationalEquation = rationalEquationGeneral("=")

    End Function

    ''' <summary>
    ''' Chooses the relation from getRand(4) + 1, with every value that is not 1 to 3 mapping to
    ''' "&gt;=". rationalEquationGeneral then runs its own defaults() and initVars.
    ''' </summary>
    Private Function rationalIneq() As String

        Dim eqType As Integer = getRand(4) + 1
        Dim equal As String

        If eqType = 1 Then
            equal = ">"
        ElseIf eqType = 2 Then
            equal = "<"
        ElseIf eqType = 3 Then
            equal = "<="
        Else
            equal = ">="
        End If

        initVars(False)
        rationalIneq = rationalEquationGeneral(equal)

    End Function

    ''' <summary>
    ''' Builds one side from per-complexity rational codes. It then builds a single-term second
    ''' side, puts the two in random order around the relation, and retries when there is no
    ''' variable, or at complexity 3 when the parsed equation has zero paren depth.
    ''' </summary>
    Private Function rationalEquationGeneral(ByVal equal As String) As String

        defaults()
        _numberOfVars = 1
        _maxPower = 1
        _maxCoef = 5 * _complexity

        _fracProb = 0

        If complexity = 1 Then
            _minTerms = 2
            _maxTerms = 2
            ' Complexity 1 fixes the first side at exactly two terms. Complexities 2 and 3 allow
            ' one or two.
            createAllowed(16, 1, 1)
            createAllowed(20, 1, 1)
        ElseIf complexity = 2 Then
            _minTerms = 1
            _maxTerms = 2
            createAllowed(16, 1, 3)
            createAllowed(17, 1, 3)
            createAllowed(18, 1, 3)
            createAllowed(19, 1, 1)
            createAllowed(20, 1, 1)
        Else
            _minTerms = 1
            _maxTerms = 2
            createAllowed(18, 2, 5)
            createAllowed(19, 1, 2)
            createAllowed(20, 1, 2)
        End If

        initVars(False)
        Dim strPoly1 As String = createPolyNew(False, False, 0)
        Dim strPoly2 As String
        Dim strpoly As String

        ' The three allowed lists are cleared together here. The second side is then limited to one term drawn
        ' from types 16 and 0.
        _allowedTypes.Clear()
        _maxForAllowedTypes.Clear()
        usedTypes.Clear()
        createAllowed(16, 1, 2)
        createAllowed(0, 1, 2)
        _maxTerms = 1
        _minTerms = 1
        strPoly2 = createPolyNew(False, False, 0)

        If getRandBool() Then
            strpoly = strPoly1 & equal & strPoly2
        Else
            strpoly = strPoly2 & equal & strPoly1
        End If

        Dim rationalEq As New EquationStr(strpoly)
        If rationalEq.varList.Count = 0 Or (rationalEq.parenDepth = 0 And complexity = 3) Then
            Return rationalEquationGeneral(equal)
        Else
            Return strpoly
        End If

    End Function

    ''' <summary>
    ''' Builds a single term from product codes. Only complexity 1 sets the variable count (to 1);
    ''' higher levels use the count left by defaults(). The maximum power is 1, 2 or 6.
    ''' </summary>
    Private Function multiplyFOIL() As String

        defaults()

        _maxCoef = 3 * _complexity
        _fracProb = 0
        _minTerms = 1
        _maxTerms = 1

        If complexity = 1 Then
            _maxPower = 1
            _numberOfVars = 1
            createAllowed(26, 1, 1)
        ElseIf complexity = 2 Then
            _maxPower = 2
            createAllowed(26, 1, 1)
            createAllowed(27, 1, 1)
            createAllowed(28, 1, 1)
            createAllowed(29, 1, 1)
        Else
            _maxPower = 6
            createAllowed(30, 1, 1)
            createAllowed(31, 1, 1)
            createAllowed(32, 1, 1)

        End If
        initVars(False)

        Dim strpoly As String = createPolyNew(False, False, 0)

        Return strpoly

    End Function

    ''' <summary>
    ''' Builds root-calculation terms. Complexity 2 gives code 34 weight 4 against 1 for code 33.
    ''' Complexity 3 allows up to three terms with code 35 at weight 3.
    ''' </summary>
    Private Function calcRoots() As String

        defaults()

        _maxCoef = 3 * _complexity
        _fracProb = 0
        _minTerms = 1

        If complexity = 1 Then
            _maxPower = 1
            _maxTerms = 1
            _numberOfVars = 1
            createAllowed(33, 1, 1)
        ElseIf complexity = 2 Then
            _maxPower = 3
            _maxTerms = 1
            createAllowed(33, 1, 1)
            createAllowed(34, 1, 4)

        Else
            _maxPower = 6
            _maxTerms = 3
            createAllowed(34, 1, 1)
            createAllowed(35, 1, 3)
        End If
        initVars(False)

        Dim strpoly As String = createPolyNew(False, False, 0)

        Return strpoly


    End Function

    ''' <summary>
    ''' Builds a sum or difference of fractions, with oper placed between them. The number of
    ''' fractions is complexity, raised to at least 2. Each denominator is built from "(x±d)"
    ''' factors written side by side, then passed through PolyOper.simplify.
    ''' </summary>
    Private Function radicalOperNew(ByVal oper As String) As String

        Dim iComplexity As Integer = complexity
        ' At complexity 1 two fractions are still produced, so there is always something for oper
        ' to combine.
        If complexity = 1 Then iComplexity = 2
        Dim radicals As String
        Dim lead As String
        Dim simplifyAns As StepHolder
        Dim strRadical As String
        Dim numTerms As Integer
        Dim loop1 As Integer
        Dim loop2 As Integer
        Dim baseString As String


        For loop1 = 1 To iComplexity
            radicals = ""
            strRadical = ""
            baseString = ""
            numTerms = getRand(1, complexity)
            For loop2 = 1 To numTerms
                If loop1 > 1 And loop2 > 1 Then
                    radicals = baseString
                Else
                    radicals = radicals & "(x" & getPM() & getRand(1, 9) & ")"
                End If
                ' The first factor of the first fraction is stored in baseString. The reset at the
                ' top of each pass clears it again.
                If loop1 = 1 And loop2 = 1 Then
                    baseString = radicals

                End If
            Next
            ' The numerator is a binomial "(x±d)" above complexity 1 and a bare digit from 1 to 9
            ' at complexity 1.
            If complexity > 1 Then
                strRadical = "(x" & "" & getPM() & getRand(1, 9) & ")"
            Else
                strRadical = getRand(1, 9)
            End If
            Dim polySimplify As New PolyOper(radicals, New ProblemInfo())
            simplifyAns = polySimplify.simplify
            ' The simplified form replaces the raw factors only when its last step is non-empty,
            ' and it is wrapped in parentheses.
            If StrComp(simplifyAns.last, "") <> 0 Then
                radicals = "(" & simplifyAns.last & ")"
            End If
            ' lead starts as Nothing, which & treats as an empty string. The first fraction
            ' therefore has no leading operator, and each later fraction is prefixed by oper,
            ' giving a shape such as "4/(x+3)+7/(x-2)".
            If loop1 = 1 Then
                lead = lead & strRadical & "/" & radicals
            Else
                lead = lead & oper & strRadical & "/" & radicals
            End If


        Next

        radicalOperNew = lead

    End Function

End Class
