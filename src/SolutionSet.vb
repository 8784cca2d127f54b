Option Explicit On

Imports System.Math
Imports System.Text.RegularExpressions

Public Class SolutionSet
    '6/1/06 at 11:37 pm.
    Private _left As String
    Private _right As String
    Private _leftIncl, _rightIncl As Boolean
    ''' <summary>
    ''' Numeric copies of the bound strings, used for every comparison. They keep about seven
    ''' significant digits.
    ''' </summary>
    Private _leftDbl, _rightDbl As Single
    Private _leftInner, _rightInner As String
    Private _leftInclInner, _rightInclInner As Boolean
    Private _leftDblInner, _rightDblInner As Single

    Private _var As String

    Private _noSolution As Boolean
    ''' <summary>
    ''' Filled only by getUnion when the two intervals are kept apart. Printed as extra "or" pieces.
    ''' </summary>
    Private additionalOrSets As New ArrayList 'right now this is just for setting rangeEnough value just enough.

    ''' <summary>
    ''' When this list has entries, the set is their "or" and its own bounds are not used by
    ''' getInequality.
    ''' </summary>
    Private sets As New ArrayList
    Public ReadOnly Property hasSets() As Boolean
        Get
            ' An empty list falls through and returns the default False.
            If sets.Count > 0 Then Return True
        End Get
    End Property

    Private probInfo As New ProblemInfo
    ''' <summary>
    ''' Leaves bounds and variable unset. getUnion and getIntersection use it as a container for
    ''' subsets.
    ''' </summary>
    Public Sub New()


    End Sub

    ''' <summary>
    ''' Bounds are taken as given. Callers set the inclusive flags afterwards, since both start out
    ''' False.
    ''' </summary>
    Public Sub New(ByVal left As String, ByVal right As String, ByVal var As String)
        _left = left
        _right = right
        Me._leftDbl = CSng(cleanVal(_left))
        Me._rightDbl = CSng(cleanVal(_right))
        _var = var
    End Sub
    Public Sub New(ByVal inEquality As String)
        'take in inequality as inEquality.
        If inEquality.IndexOf("or") > 0 Then
            Dim set1 As New SolutionSet(inEquality.Replace(" or ", "?").Split(CChar("?"))(0).Replace(" ", "").Replace("or", ""))
            sets.Add(set1)
            Dim orPieces() As String = inEquality.Replace(" or ", "?").Split(CChar("?"))
            For p As Integer = 1 To orPieces.Length - 1
                Dim set2 As New SolutionSet(orPieces(p).Replace(" ", "").Replace("or", ""))
                ' A later piece that parses to no solution is dropped.
                If set2._noSolution = False Then sets.Add(set2)
            Next
            _var = set1._var
        ElseIf inEquality.IndexOf("$") > 0 Then
            Dim tEquation As New EquationStr(inEquality)
            ' An input holding "$" becomes two subsets, var<right and var>right, kept as an "or"
            ' pair.
            Dim set1 As New SolutionSet(tEquation.getVar(0) & "<" & tEquation.rightSide.str)
            Dim set2 As New SolutionSet(tEquation.getVar(0) & ">" & tEquation.rightSide.str)
            sets.Add(set1)
            sets.Add(set2)
            _var = set1._var

        ElseIf inEquality.IndexOf("and") > 0 Then

            Dim strIn As String
            Dim subSet1, subSet2 As String
            strIn = inEquality.Replace(" ", "")
            'in theory, only a simple compound inequality would get here. 
            '6-1-06
            subSet1 = strIn.Replace("and", "?").Split(CChar("?"))(0)
            subSet2 = strIn.Replace("and", "?").Split(CChar("?"))(1)
            Dim tSet1 As SolutionSet
            Dim tSet2 As SolutionSet
            tSet1 = New SolutionSet(subSet1)
            tSet2 = New SolutionSet(subSet2)
            ' An "and" inequality is the intersection of its pieces, taken two at a time.
            Dim tSet3 As SolutionSet = tSet1.getIntersection(tSet2)
            Dim andPieces() As String = strIn.Replace("and", "?").Split(CChar("?"))
            For p As Integer = 2 To andPieces.Length - 1
                tSet3 = tSet3.getIntersection(New SolutionSet(andPieces(p)))
            Next

            ' The bounds go through the properties so the Single copies are recomputed.
            Me.leftBound = tSet3.leftBound
            Me.rightBound = tSet3.rightBound
            _leftIncl = tSet3.leftInclusive
            _rightIncl = tSet3.rightInclusive
            _var = tSet3._var
        Else
            'check if has double equal, one sided. multiinequality.str. 
            Dim bn As New MultiIneqStr(inEquality)

            ' A second operator marks a two-sided inequality. It is solved first, and the solved
            ' form is parsed again only when it differs from the input.
            If bn.equal2 <> "" Then
                Dim ml As New MultiInequalityOper(bn.str, bn.getVar(0), probInfo)
                Dim sol As String = ml.solve(False).last
                'now set the values of the inequality to be sol.
                If sol <> "" And Replace(sol, "<+", "<") <> bn.str Then

                    Dim ss As New SolutionSet(sol)
                    Me._left = ss.leftBound
                    Me._right = ss.rightBound
                    Me._leftIncl = ss.leftInclusive
                    Me._rightIncl = ss.rightInclusive
                    Me._var = ss._var
                Else
                    Me._left = bn.leftside.str
                    Me._right = bn.rightSide.str
                    _var = bn.getVar(0)
                    If InStr(bn.equal1, "=") > 0 Then
                        leftInclusive = True
                    End If
                    If InStr(bn.equal2, "=") > 0 Then
                        rightInclusive = True
                    End If
                End If
            Else
                Dim eq As New EquationStr(inEquality)

                Me._var = CStr(eq.varList()(0))

                ' Only <, <=, > and >= are handled. Any other operator leaves the bounds empty and
                ' yields no solution.
                If eq.equal = "<" Then
                    Me._left = "-Infinity"
                    Me._right = eq.rightSide.str
                ElseIf eq.equal = "<=" Then
                    Me._left = "-Infinity"
                    Me._right = eq.rightSide.str
                    Me._rightIncl = True
                ElseIf eq.equal = ">" Then
                    Me._left = eq.rightSide.str
                    Me._right = "Infinity"
                ElseIf eq.equal = ">=" Then
                    Me._left = eq.rightSide.str
                    Me._right = "Infinity"
                    Me._leftIncl = True
                End If
            End If

            ' _left and _right were written directly above, bypassing the property setters, so the
            ' Single copies must be refreshed here. An empty left bound means no operator branch
            ' matched, and the set is marked as having no solution.
            If _left <> "" Then
                Me._leftDbl = CSng(CStr(cleanVal(_left)))
                Me._rightDbl = CSng(CStr(cleanVal(_right)))
            Else
                _noSolution = True
            End If
        End If
    End Sub
    Private Function cleanVal(ByVal instr As String) As String
        'this function translates a variety of things 
        'into an infinity structure. and then a positive inf structure. 
        Dim exStr As New ExprStr(instr)
        ' Infinities become the sentinels ±9999999999 so they sort past any finite bound. Stored
        ' as Single they round to about ±1E10, so finite bounds must stay well inside that range.
        If instr = "-Infinity" Then Return -9999999999
        If instr = "Infinity" Then Return 9999999999

        cleanVal = exStr.makeDecimalAndSimplify()
        ' If simplifying gives nothing, the raw text is kept, and the CSng calls that follow throw
        ' unless that text is already numeric.
        If cleanVal = "" Then cleanVal = instr

    End Function
    Public ReadOnly Property opposite() As SolutionSet
        Get
            If Me.hasSets Then
                'have to consider the possibility of weird sets and messing up combining it.
                '7-8-06
                Dim visited As New Hashtable
                Dim pairSet As SolutionSet
                Dim setsIn As SolutionSet

                For x As Integer = 0 To sets.Count - 1
                    For a As Integer = 0 To sets.Count - 1

                        ' Only (x,a) is recorded, but both orders are tested, so each unordered
                        ' pair is handled once. With three subsets the pairs are (0,1), (0,2) and
                        ' (1,2).
                        If x <> a And Not visited(CStr(x) & CStr(a)) And Not visited(CStr(a) & CStr(x)) Then

                            ' Each complement is parsed again, so one printed with "or" becomes subsets.
                            Dim set1 As New SolutionSet(CType(sets(x), SolutionSet).opposite.getInequality)
                            Dim set2 As New SolutionSet(CType(sets(a), SolutionSet).opposite.getInequality)

                            ' By De Morgan, the complement of "A or B" is "not A and not B". Each
                            ' pair's intersection of complements is built, and the results are
                            ' intersected too. getIntersection is called on the side holding subsets.
                            If set2.hasSets Then pairSet = set2.getIntersection(set1) Else pairSet = set1.getIntersection(set2)
                            visited(CStr(x) & CStr(a)) = True
                            If setsIn Is Nothing Then
                                setsIn = pairSet
                            ElseIf setsIn.hasSets Then
                                setsIn = setsIn.getIntersection(pairSet)
                            Else
                                setsIn = pairSet.getIntersection(setsIn)
                            End If
                        End If

                    Next a

                Next x
                Return setsIn
            Else

                Dim tSet As New SolutionSet '6/5/06 7:42 pm.
                Dim tSet2 As New SolutionSet
                Dim tSetout As SolutionSet
                If _noSolution Or getInequality = "No Solution" Then
                    tSetout = New SolutionSet("-Infinity", "Infinity", _var)
                    Return tSetout
                ElseIf getInequality = "All Real Numbers" Then
                    ' Bounds in reverse order make the empty set.
                    Return New SolutionSet("Infinity", "-Infinity", _var)
                Else
                    Dim eq As New MultiIneqStr(Me.getInequality)
                    'so if the equality is single sided. then 
                    If eq.equal2 <> "" Then
                        ' changeEqual swaps strict and non-strict, so a boundary excluded from the
                        ' set is included in its complement. For 2<x<=5 the left piece becomes
                        ' x<=2.
                        Dim newIneq1 As String = eq.center.str & changeEqual(eq.equal1) & eq.leftside.str
                        Dim newIneq2 As String = eq.center.str & changeEqual(eq.flipEqual2) & eq.rightSide.str
                        tSet = New SolutionSet(newIneq1)
                        tSet2 = New SolutionSet(newIneq2)
                        Return tSet.getUnion(tSet2)
                    Else
                        Dim opEquality As New EquationStr(Me.getInequality)
                        ' A single point's complement is every other number, "$" (not equal).
                        Dim tInequality As String = opEquality.leftSide.str & IIf(opEquality.equal = "=", "$", changeEqual(opEquality.flipEqual)) & opEquality.rightSide.str
                        'That should do it...
                        Return New SolutionSet(tInequality)
                    End If
                End If

            End If

        End Get
    End Property
    ''' <summary>
    ''' Toggles strictness of an inequality sign. Any other operator, "=" included, returns Nothing.
    ''' </summary>
    Public Function changeEqual(ByVal ins As String) As String
        If ins = ">" Then
            Return ">="
        ElseIf ins = ">=" Then
            Return ">"
        ElseIf ins = "<" Then

            Return "<="
        ElseIf ins = "<=" Then
            Return "<"
        End If
    End Function
    ''' <summary>
    ''' The value is simplified to a decimal and tested against this object's single interval only.
    ''' </summary>
    Public Function valInsideSet(ByVal val As String) As Boolean

        Dim tVal As String
        Dim locSetInside As Boolean = True
        'first of all make sure that it is just a number here then.

        tVal = (New ComplexExprStr(val)).makeDecimalAndSimplify()
        'Now that should have made a decimal val out of this expression. maybe could use that in other places instead of this enough. 
        Return valInInterval(tVal)

    End Function

    Public ReadOnly Property getInequality() As String
        Get
            If Me.hasSets Then
                Dim tOut As String
                Dim inc As Integer
                ' Subsets are joined with " or ", and no separator follows the last one.
                For Each setI As SolutionSet In sets
                    inc += 1
                    If inc = sets.Count Then
                        tOut &= setI.getInequality
                    Else
                        tOut = tOut & setI.getInequality & " or "
                    End If
                Next


                Return tOut
            Else


                ' Infinity is recognised only by the exact text "-Infinity" or "Infinity".
                If leftBound = "-Infinity" Then
                    If Me._right = "Infinity" Then
                        ' Both ends unbounded.
                        getInequality = "All Real Numbers"
                    ElseIf _rightIncl Then
                        getInequality = _var & "<=" & Me._right
                    Else
                        getInequality = _var & "<" & Me._right
                    End If
                ElseIf rightBound = "Infinity" Then
                    If _leftIncl Then
                        getInequality = _var & ">=" & Me._left
                    Else
                        getInequality = _var & ">" & Me._left
                    End If
                ElseIf _leftDbl = _rightDbl Then
                    If _leftIncl And _rightIncl Then
                        getInequality &= _var & "=" & _leftDbl
                    Else
                        ' Equal bounds with an open end contain nothing. Callers test for this
                        ' exact text.
                        getInequality &= "No Solution"
                    End If

                ElseIf _leftDbl > _rightDbl Then
                    getInequality = "No Solution"
                Else
                    getInequality = Me._left
                    If _leftIncl Then
                        getInequality &= "<="
                    Else
                        getInequality &= "<"
                    End If
                    getInequality &= _var
                    If _rightIncl Then
                        getInequality &= "<="
                    Else
                        getInequality &= "<"
                    End If
                    getInequality &= _right
                End If
                If additionalOrSets.Count > 0 Then
                    For Each ss As SolutionSet In additionalOrSets
                        getInequality &= " or " & ss.getInequality
                    Next
                End If
            End If

        End Get
    End Property
    Public Function getSetNotation() As String
        'so presumably at this level, we can just get to it in a psuedo-numberline far away?
        ' I somehow feel this as a feet-strong tie to numbers. so this would be inappropriate for this. 
        'and now also getting into the way of having a bad design for beginning to work with actual set.
        'algebraic functions and set theory.
        If Me.sets.Count > 0 Then
            Dim strOut As String

            For i As Integer = 0 To sets.Count - 1
                Dim setI As SolutionSet = CType(sets(i), SolutionSet)

                ' Pieces are joined with a bare "U" and spaced afterwards. This relies on no piece
                ' holding an uppercase U, and "INFINITY" and "No Solution" have none.
                strOut &= setI.getSetNotation & "U"
            Next
            strOut = strOut.TrimEnd(CChar("U")).Replace("U", " U ")
            Return strOut

        ElseIf leftBound = "-Infinity" Then
            If Me._right = "Infinity" Then
                getSetNotation = "(-INFINITY,INFINITY)"
            ElseIf _rightIncl Then
                getSetNotation = "(-INFINITY," & Me._right & "]"
            Else
                getSetNotation = "(-INFINITY," & Me._right & ")"
            End If
        ElseIf rightBound = "Infinity" Then
            If _leftIncl Then
                getSetNotation = "[" & Me._left & "," & "INFINITY" & ")"
            Else
                getSetNotation = "(" & Me._left & "," & "INFINITY" & ")"
            End If

        ElseIf _leftDbl = _rightDbl Then
            If _leftIncl And _rightIncl Then
                getSetNotation &= _var & "=" & _leftDbl
            Else
                getSetNotation &= "No Solution"
            End If

        ElseIf _leftDbl > _rightDbl Then
            getSetNotation = "No Solution"
        Else

            If _leftIncl Then
                getSetNotation &= "[" & _left & ","
            Else
                getSetNotation &= "(" & _left & ","
            End If
            If _rightIncl Then
                getSetNotation &= _right & "]"
            Else
                getSetNotation &= _right & ")"
            End If

        End If
        '7-6-06 6:11 pm. Seems fine. i just changed the method for creating infinity.
        getSetNotation = getSetNotation.Replace("-+", "-").Replace("+-", "-").Replace("--", "+").Replace("++", "+")
        If additionalOrSets.Count > 0 Then
            For Each ss As SolutionSet In additionalOrSets
                getSetNotation &= " U " & ss.getSetNotation
            Next
        End If
    End Function
    'If the set has sets, then we need to do something different to get the opposite, 
    'and analyze it differently.
    '7/8/06
    Public Property leftBound() As String
        Get
            Return CStr(_left)
        End Get
        Set(ByVal Value As String)
            ' The setter keeps _leftDbl in step with _left. Writing _left directly leaves the
            ' numeric copy stale until it is recomputed.
            _left = CStr(Value)
            _leftDbl = CSng(CStr(cleanVal(_left)))
        End Set
    End Property
    Public Property rightBound() As String
        Get
            Return CStr(_right)
        End Get
        Set(ByVal Value As String)
            ' The setter keeps _rightDbl in step with _right, as leftBound does for the left side.
            _right = CStr(Value)
            _rightDbl = CSng(CStr(cleanVal(_right)))
        End Set
    End Property
    '3-4-07 12:05 am
    Public Property leftInnerBound() As String
        Get
            Return CStr(_leftInner)
        End Get
        Set(ByVal Value As String)
            _leftInner = CStr(Value)
            _leftDblInner = CSng(CStr(cleanVal(_leftInner)))
        End Set
    End Property
    Public Property rightInnerBound() As String
        Get
            Return CStr(_rightInner)
        End Get
        Set(ByVal Value As String)
            _rightInner = CStr(Value)
            _rightDblInner = CSng(CStr(cleanVal(_rightInner)))
        End Set
    End Property
    '3-4-07 end.
    Public ReadOnly Property leftDouble() As Double
        Get
            Return CDbl(_leftDbl)
        End Get
    End Property
    Public ReadOnly Property rightDouble() As Double
        Get
            Return CDbl(_rightDbl)
        End Get
    End Property

    Public Property leftInclusive() As Boolean
        Get
            Return CBool(_leftIncl)
        End Get
        Set(ByVal Value As Boolean)
            _leftIncl = CBool(Value)
        End Set
    End Property
    Public Property rightInclusive() As Boolean
        Get
            Return CBool(_rightIncl)
        End Get
        Set(ByVal Value As Boolean)
            _rightIncl = CBool(value)
        End Set
    End Property
    ''' <summary>
    ''' Compares against the Single bound copies. CDbl throws if v is not numeric.
    ''' </summary>
    Public Function valInInterval(ByVal v As String) As Boolean
        '5-30-06 5: 54 am.
        Dim locSetInside As Boolean = True
        Dim locSetOutside As Boolean = False

        If _leftIncl Then
            valInInterval = CDbl(v) >= _leftDbl
        Else
            valInInterval = CDbl(v) > _leftDbl
        End If
        If _rightIncl Then

            valInInterval = valInInterval And CDbl(v) <= _rightDbl
        Else
            valInInterval = valInInterval And CDbl(v) < _rightDbl
        End If
    End Function

    'this needs to see if i can get the right starts of it as well. an or set as well. 
    'these are both in a numberline way only dependent on the solution sets. 
    'There is one for if it has sets. otherwise the sets don't really come into play. 
    Public Function getUnion(ByVal solSet As SolutionSet) As SolutionSet
        '' 
        'This gets the UNION of 2 intervals--- need to base it also on the interval notation. 
        'got to think about when it should return negative infinity, positive infinity, etc... or when to move the left and right parts of the intervals to 
        'something else.
        '
        Dim common As Boolean
        Dim locLeftS, locRightS As String 'could include infinities
        Dim locLeftSIncl As Boolean, locRightSIncl As Boolean 'if -infinity is the start, then always set inclusive to false.
        If solSet.hasSets Or Me.hasSets Then 'then something is dependent on if the 
            'sets that have a set 
            Dim tHash As New Hashtable '6-20-06
            'right group of sets.... the one with the smallest value would have to be next... 

            Dim sets1, sets2 As New ArrayList
            Dim tSet As New SolutionSet
            tSet._var = _var
            If solSet.hasSets Then
                sets1 = solSet.sets
            Else
                sets1.Add(solSet)
            End If


            If Me.hasSets Then
                sets2 = sets
            Else
                sets2.Add(Me)
            End If

            'It's like an onion inside. 
            'I still think that I need to go through each and every possible combination of it to see if 
            'it fits in the right place until one does. 
            Dim pos As Integer
            ' Subsets are paired by equal index, not every combination. The loop stops at the end
            ' of the shorter list, and the remainder of the longer list is appended after it.
            Do
                Dim set1 As SolutionSet = CType(sets1.Item(pos), SolutionSet)
                Dim set2 As SolutionSet = CType(sets2.Item(pos), SolutionSet)
                '6/12/06 10. 54 pm.
                If set2.rightBound = "Infinity" And set1.leftBound = "-Infinity" Then
                    'I need to evaluate if it is a doubles, and then to evaluate the right answers for it. 
                    If set2.leftDouble < set1.rightDouble Then
                        tSet.leftBound = "-Infinity" : tSet.rightBound = "Infinity"
                        Return tSet
                    ElseIf set2.leftDouble > set1.rightDouble Then
                        tSet.sets.Add(set2)
                        tSet.sets.Add(set1)
                    ElseIf set2.leftDouble = set1.rightDouble Then
                        ' When the ends touch, the gap closes only if either side includes the
                        ' shared point.
                        If set2.leftInclusive Or set1.rightInclusive Then
                            tSet.leftBound = "-Infinity" : tSet.rightBound = "Infinity"
                            Return tSet
                        Else
                            tSet.sets.Add(set2)
                            tSet.sets.Add(set1)
                        End If
                    End If
                ElseIf set1.rightBound = "Infinity" And set2.leftBound = "-Infinity" Then


                    If set1.leftDouble < set2.rightDouble Then
                        tSet.leftBound = "-Infinity" : tSet.rightBound = "Infinity"
                        Return tSet
                    ElseIf set1.leftDouble > set2.rightDouble Then
                        tSet.sets.Add(set2)
                        tSet.sets.Add(set1)
                    ElseIf set1.leftDouble = set2.rightDouble Then
                        If set1.leftInclusive Or set2.rightInclusive Then
                            tSet.leftBound = "-Infinity" : tSet.rightBound = "Infinity"
                            Return tSet
                        Else
                            tSet.sets.Add(set2)
                            tSet.sets.Add(set1)
                        End If
                    End If
                ElseIf set1.rightBound = "Infinity" Then
                    'so if set 2's left side is in set two's range. then set one is greater and should be used all the time. 
                    'If If set two's left side is to right of set one's then.. this could be the same for infinity. as well.
                    If set2.leftDouble < set1.leftDouble And set2.rightDouble > set1.leftDouble Then 'as in the num
                        tSet.leftBound = set2.leftBound : tSet.rightBound = "Infinity" : tSet.leftInclusive = set2.leftInclusive
                        Return tSet 'then there is some contiguity... and one of them goes all the way through. 
                    ElseIf set2.rightDouble < set1.leftDouble Then ' does not have any overlap in this if set 2 is greater.
                        tSet.sets.Add(set2)
                        tSet.sets.Add(set1)
                    ElseIf set2.rightDouble = set1.leftDouble Then
                        If set2.rightInclusive Or set1.leftInclusive Then
                            tSet.leftBound = set2.leftBound : tSet.rightBound = "Infinity" : tSet.leftInclusive = set2.leftInclusive
                            Return tSet
                        Else
                            tSet.sets.Add(set2)
                            tSet.sets.Add(set1)
                        End If
                    ElseIf set2.leftDouble > set1.leftDouble Then 'then there is some kind of overlap and we should something, and then be able to equate set two with the
                        'overall set. but what should we be able to equate set one to?  Set one obviously, but somehow it has to 
                        'work its way back down, down, down the or hierarchy. 
                        'we should have a hold of the or set. so we should just set it to that one.
                        tSet.sets.Add(set1)
                    Else
                        tSet.sets.Add(set2)
                        tSet.sets.Add(set1)
                    End If

                ElseIf set1.leftBound = "-Infinity" Then
                    If set2.rightDouble > set1.rightDouble And set2.leftDouble < set1.leftDouble Then 'as in the number set with 
                        'but if set two's right is greater than the left of set 1, set one's. 
                        'then as long as it is greater than set one's left. 
                        'this works with a left one that is still includive. o
                        tSet.leftBound = set2.leftBound : tSet.rightBound = "Infinity"
                        Return tSet
                        'but should be there set2.leftBound?? or just set2's left, which could have to be the start. 
                    ElseIf set2.leftDouble > set1.rightDouble Then
                        tSet.sets.Add(set2)
                        tSet.sets.Add(set1)
                    ElseIf set2.rightDouble = set1.leftDouble Then
                        If set2.leftInclusive Or set1.rightInclusive Then
                            tSet.rightBound = set2.rightBound : tSet.leftBound = "-Infinity"
                            Return tSet
                        Else
                            tSet.sets.Add(set2)
                            tSet.sets.Add(set1)
                        End If
                    ElseIf set2.rightDouble < set1.rightDouble Then
                        tSet.sets.Add(set1)
                    Else
                        tSet.sets.Add(set2)
                        tSet.sets.Add(set1)
                    End If
                    'if sets 1 right is greater than sets 2 left and sets 1 left is less than sets 2 left. 
                    ' -Infinity, 1]=[1, Infinity
                ElseIf set2.rightBound = "Infinity" Then ' it is infinity ---------------------------------------------->
                    If set1.leftDouble < set2.leftDouble And set1.rightDouble > set2.leftDouble Then 'as in the num
                        'when set2 is greater than set one's left double and less than set one's right double, and set one's left is 
                        'smaller than set two's left. 
                        tSet.leftBound = set1.leftBound : tSet.rightBound = "Infinity" : tSet.leftInclusive = set1.leftInclusive
                        Return tSet
                    ElseIf set1.rightDouble < set2.leftDouble Then
                        tSet.sets.Add(set2)
                        tSet.sets.Add(set1)
                    ElseIf set1.rightDouble = set2.leftDouble Then
                        If set1.rightInclusive Or set2.leftInclusive Then
                            tSet.leftBound = set1.leftBound : tSet.rightBound = "Infinity" : tSet.leftInclusive = set1.leftInclusive
                            Return tSet
                        Else
                            tSet.sets.Add(set2)
                            tSet.sets.Add(set1)
                        End If
                    ElseIf set1.leftDouble > set2.leftDouble Then
                        tSet.sets.Add(set2)
                    Else 'if it escapes the other conditions and has to be the least if left.  4-15-07 set2. 
                        tSet.sets.Add(set2)
                        tSet.sets.Add(set1)
                    End If
                ElseIf set2.leftBound = "-Infinity" Then
                    If set1.rightDouble > set2.rightDouble And set1.leftDouble < set2.leftDouble Then
                        tSet.leftBound = set1.leftBound : tSet.rightBound = "Infinity"
                        Return tSet
                    ElseIf set1.leftDouble > set2.rightDouble Then
                        tSet.sets.Add(set2)
                        tSet.sets.Add(set1)
                    ElseIf set1.rightDouble = set2.leftDouble Then
                        If set1.leftInclusive Or set2.rightInclusive Then
                            tSet.rightBound = set1.rightBound : tSet.leftBound = "-Infinity"
                            Return tSet
                        Else
                            tSet.sets.Add(set2)
                            tSet.sets.Add(set1)
                        End If
                    ElseIf set1.rightDouble < set2.rightDouble Then
                        tSet.sets.Add(set2)
                    Else
                        tSet.sets.Add(set2)
                        tSet.sets.Add(set1)
                    End If
                End If

                pos += 1
            Loop Until pos > sets1.Count - 1 Or pos > sets2.Count - 1
            Dim x, y, z As Integer
            If pos <= sets1.Count - 1 Then
                For x = pos To sets1.Count - 1
                    tSet.sets.Add(sets1.Item(x))
                Next
            End If
            
            If pos <= sets2.Count - 1 Then
                For y = pos To sets2.Count - 1
                    tSet.sets.Add(sets2.Item(y))
                Next
            End If


            Return tSet


        Else

            If solSet.leftDouble < leftDouble Then
                If solSet.rightDouble < rightDouble Then
                    common = True
                    If solSet.rightDouble > rightDouble Then
                        rightBound = solSet.rightBound
                    End If
                End If
            ElseIf leftDouble < solSet.leftDouble Then
                If rightDouble < solSet.rightDouble Then
                    common = True
                    If solSet.leftDouble < leftDouble Then
                        Me.leftBound = solSet.leftBound
                    End If
                End If
            End If
            ' Here this interval is kept and solSet rides along as an extra "or" piece.
            ' getInequality and getSetNotation print it after the interval.
            If common Then
                getUnion = New SolutionSet(getInequality)
                getUnion.additionalOrSets.Add(solSet)
            Else
                ' Otherwise the union spans from the lower start to the higher end. For [1,5] with
                ' [2,3] this gives [1,5].
                If solSet.leftBound = "-Infinity" And solSet.rightDouble > leftDouble Then
                    locLeftS = "-Infinity" : locLeftSIncl = False
                ElseIf leftBound = "-Infinity" And rightDouble > solSet.leftDouble Then
                    locLeftS = "-Infinity" : locLeftSIncl = False
                ElseIf leftDouble < solSet.leftDouble Then
                    locLeftS = leftBound : locLeftSIncl = Me.leftInclusive
                Else
                    locLeftS = solSet.leftBound : locLeftSIncl = solSet.leftInclusive Or (leftInclusive And leftDouble = solSet.leftDouble)
                End If
                ' An open end at infinity is never inclusive.
                If solSet.rightBound = "Infinity" Or rightBound = "Infinity" Then
                    locRightS = "Infinity" : locRightSIncl = False
                ElseIf rightDouble > solSet.rightDouble Then
                    locRightS = Me.rightBound : locRightSIncl = Me.rightInclusive
                Else
                    locRightS = solSet.rightBound : locRightSIncl = solSet.rightInclusive Or (rightInclusive And rightDouble = solSet.rightDouble)
                End If
                getUnion = New SolutionSet(locLeftS, locRightS, _var)
                getUnion.leftInclusive = locLeftSIncl
                getUnion.rightInclusive = locRightSIncl
            End If

        End If
    End Function
    ''' <summary>
    ''' Returns the overlap of two sets. An empty overlap is still a set whose left bound exceeds
    ''' its right, which getInequality prints as "No Solution".
    ''' </summary>
    Public Function getIntersection(ByVal solSet As SolutionSet) As SolutionSet
        Dim locLeftS, locRightS As String 'could include infinities
        Dim locLeftSIncl As Boolean, locRightSIncl As Boolean 'if -infinity is the start, then always set inclusive to false.
        Dim tSet As SolutionSet
        'still has to account for the possibility that solSets has sets itself
        'but also has to account for this not. 
        If Me.sets.Count > 0 Then
            tSet = New SolutionSet
            If solSet.sets.Count > 0 Then 'I'd have to make sure that it has sets. 
                For i As Integer = 0 To sets.Count - 1
                    For a As Integer = 0 To solSet.sets.Count - 1
                        Dim set1 As SolutionSet = CType(sets.Item(i), SolutionSet)
                        Dim set2 As SolutionSet = CType(solSet.sets.Item(a), SolutionSet)

                        Dim arrLgSet As New SolutionSet
                        arrLgSet = set1.getIntersection(set2)
                        If arrLgSet.getInequality <> "No Solution" Then
                            tSet.sets.Add(arrLgSet)
                        End If

                        'this could really be for both ways. I mean it could just also work for the other
                        'way around as well. and we could revert back to the orig method of the first if it doesn't

                        'work back through the hierarchy. 6-21-06 7:14 pm.
                    Next a

                Next i
            Else
                For i As Integer = 0 To sets.Count - 1
                    Dim sets As SolutionSet = CType(Me.sets.Item(i), SolutionSet)
                    Dim lgSet As New SolutionSet

                    lgSet = sets.getIntersection(solSet)
                    If lgSet.getInequality <> "No Solution" Then
                        tSet.sets.Add(lgSet)
                    End If
                Next i
            End If
            Return tSet
        Else

            '7/8/06 8:03 pm.
            If solSet.leftBound = "-Infinity" And Me.leftBound = "-Infinity" Then
                locLeftS = solSet.leftBound : locLeftSIncl = False
            ElseIf leftBound = "-Infinity" Then
                locLeftS = solSet.leftBound : locLeftSIncl = solSet.leftInclusive
            ElseIf solSet.leftBound = "-Infinity" Then
                locLeftS = leftBound : locLeftSIncl = Me.leftInclusive
            ElseIf leftDouble > solSet.leftDouble Then
                locLeftS = leftBound : locLeftSIncl = leftInclusive
            Else
                ' At a shared bound an open end wins: [1,5) and (1,3] overlap in (1,3].
                locLeftS = solSet.leftBound : locLeftSIncl = solSet.leftInclusive And (leftInclusive Or leftDouble <> solSet.leftDouble)
            End If


            If solSet.rightBound = "Infinity" And Me.rightBound = "Infinity" Then
                locRightS = solSet.rightBound : locRightSIncl = False
            ElseIf rightBound = "Infinity" Then
                locRightS = solSet.rightBound : locRightSIncl = solSet.rightInclusive
            ElseIf solSet.rightBound = "Infinity" Then
                locRightS = Me.rightBound : locRightSIncl = Me.rightInclusive
            ElseIf Me.rightDouble < solSet.rightDouble Then
                locRightS = Me.rightBound : locRightSIncl = Me.rightInclusive
            Else
                locRightS = solSet.rightBound : locRightSIncl = solSet.rightInclusive And (rightInclusive Or rightDouble <> solSet.rightDouble)
            End If

            'Should this function also take the new problem array and then be able to add 
            'any solutionsSets it needs to there??

            'Big problem: I think at this point, we have to consider the pattern first as,
            'to where one number line goes into another...
            getIntersection = New SolutionSet(locLeftS, locRightS, _var)
            getIntersection.leftInclusive = locLeftSIncl
            getIntersection.rightInclusive = locRightSIncl
        End If
    End Function
End Class
