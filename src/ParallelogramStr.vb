' Models quadrilaterals named by four vertex letters, plus a deduction of the last pentagon angle
' from the angle sum, for a geometry proof builder. QuadrilateralStr turns its name into angle and
' side ids through DrawingData. It keeps measure equations, congruent-triangle steps, diagonals,
' and area and perimeter together with the proof steps that produced them. Its make methods record
' a proof step and register a matching subclass object in the lists held by topLevel.gD. The
' subclasses add a step alias over the shared shapeStep plus progress flags, while PentagonOper
' writes sum, substitution and solution steps and the derived measure back to the drawing.
Imports LybraVb
''' <summary>
''' Letter order in the name fixes the corners: end1, end2, end3 and end4 go around the shape, so
''' end1 and end3 are opposite corners, as are end2 and end4.
''' </summary>
Public Class QuadrilateralStr
    Inherits GeomOperBase
    Dim _str As String
    Dim _name As String
    ''' <summary>
    ''' Maps a triangle name to the proof step id that made it congruent; setCongruent fills it, and
    ''' checkCongruent, congruent and getCongruentStep read it.
    ''' </summary>
    Dim _con As New Hashtable
    Dim _angles As New ArrayList
    Dim _pGramStep As String
    ''' <summary>
    ''' Keyed by segment and read through the default property diagStep.
    ''' </summary>
    Dim _diagStep As New Hashtable
    Public topLevel As DrawingStr
    Public gd As DrawingData
    Public _id As String
    Public _end1 As String
    Public _end2 As String
    Public _end3 As String
    Public _end4 As String
    Public _dia As New ArrayList
    Public _sides As New ArrayList
    Public originalStep As Integer
    Public _area As String
    ''' <summary>
    ''' A step of -1 means none recorded yet; hasArea and hasPerimeter only report true for a step
    ''' id above zero.
    ''' </summary>
    Public _areaStep As Integer = -1
    Public mesEquations As New ArrayList
    Public _perim As String
    Public _perimStep As Integer = -1

#Region " Procedures "

    ''' <summary>
    ''' The area, perimeter, congruence and registration members read topLevel, so they need this
    ''' form or a later assignment of topLevel.
    ''' </summary>
    Sub New(ByVal name As String, ByRef gData As DrawingData, ByRef topDraw As DrawingStr)
        gd = gData
        topLevel = topDraw
        _name = name
        init(name)
    End Sub

    ''' <summary>
    ''' Leaves topLevel unset, so members that read topLevel need it assigned before they are
    ''' called.
    ''' </summary>
    Sub New(ByVal name As String, ByRef gData As DrawingData)
        _name = name
        gd = gData
        init(name)

    End Sub

    ''' <summary>
    ''' Needs at least four characters, or Chars(3) throws IndexOutOfRangeException; characters past
    ''' the fourth are dropped from _name. gd must be set before the call because each angle and
    ''' side is resolved to an id through it.
    ''' </summary>
    Sub init(ByVal ins As String)
        Dim i As Integer
        _str = ins
        _end1 = _str.Chars(0)
        _end2 = _str.Chars(1)
        _end3 = _str.Chars(2)
        _end4 = _str.Chars(3)
        _name = _end1 & _end2 & _end3 & _end4
        _pGramStep = i
        ' For "ABCD" the angles come out as BAD, ABC, BCD and ADC, that is, the corners at A, B, C
        ' and D in that order.
        _angles.Add(gd.getAngleId("<ANGLE>" & _end2 & _end1 & _end4))
        _angles.Add(gd.getAngleId("<ANGLE>" & _end1 & _end2 & _end3))
        _angles.Add(gd.getAngleId("<ANGLE>" & _end2 & _end3 & _end4))
        _angles.Add(gd.getAngleId("<ANGLE>" & _end1 & _end4 & _end3))
        ' Sides are not stored in perimeter order: for "ABCD" they are AB, AD, BC, CD, so indexes
        ' 0 and 3 are opposite, as are 1 and 2.
        _sides.Add(gd.getSegmentId("_" & _end1 & _end2 & "_"))
        _sides.Add(gd.getSegmentId("_" & _end1 & _end4 & "_"))
        _sides.Add(gd.getSegmentId("_" & _end2 & _end3 & "_"))
        _sides.Add(gd.getSegmentId("_" & _end3 & _end4 & "_"))

    End Sub

    ReadOnly Property angles() As ArrayList
        Get
            Return _angles
        End Get
    End Property

#End Region

#Region " Properties and Methods "

    ReadOnly Property sides() As ArrayList
        Get
            Return _sides
        End Get
    End Property

    ''' <summary>
    ''' Two angles are opposite when their pivots differ and their outer points match in either
    ''' order. For example, BAD and BCD share B and D, and DAB against BCD matches through the
    ''' crossed branch.
    ''' </summary>
    Public Function areOpposite(ByVal ang1id As String, ByVal ang2id As String) As Boolean
        Dim aS1 As AngleStr
        Dim aS2 As AngleStr
        Dim ans As Boolean
        aS1 = topLevel.angle(ang1id)
        aS2 = topLevel.angle(ang2id)
        ans = False
        If aS1.pivotPoint <> aS2.pivotPoint Then
            If aS1.leftPoint = aS2.leftPoint Then
                If aS1.rightPoint = aS2.rightPoint Then
                    ans = True
                End If
            ElseIf aS1.leftPoint = aS2.rightPoint Then
                If aS1.rightPoint = aS2.leftPoint Then
                    ans = True
                End If
            End If
        End If
        Return ans
    End Function

    Public Function equations() As ArrayList
        Return mesEquations
    End Function


    ''' <summary>
    ''' Parses the new equation and compares it with each stored one. When an equivalent exists,
    ''' identifyShortestUses picks between the stored step and the new step.
    ''' </summary>
    Public Function addEquation(ByVal equation As String, ByVal stepId As String)
        Dim meq2 As MeasureEquation
        Dim eq As New EquationStr(equation)
        Dim hasEq As Boolean
        Dim ok As Boolean
        Dim eq2 As EquationStr
        Dim shortest As String
        Dim reg As ArrayList
        For Each meq2 In mesEquations
            eq2 = New EquationStr(meq2.equation)
            If eq2.isEquivalentTo(eq) Then
                hasEq = True
                reg = New ArrayList
                reg.Add(meq2.stepid)
                reg.Add(stepId)
                shortest = identifyShortestUses(reg, topLevel)
                If shortest = stepId Then
                    ok = True
                End If
            End If

        Next
        ' The equation is added when no equivalent exists, or when the new step wins against at
        ' least one equivalent; older equivalents are not removed.
        If (ok And hasEq) Or (Not hasEq) Then
            mesEquations.Add(New MeasureEquation(equation, stepId))
        End If
    End Function


    ''' <summary>
    ''' Sides are adjacent when they share any endpoint.
    ''' </summary>
    Public Function areAdjacent(ByVal sideId1 As String, ByVal sideId2 As String) As Boolean
        Dim ans As Boolean
        Dim s1 As SegmentStr
        Dim s2 As SegmentStr
        ans = False
        s1 = topLevel.segment(sideId1)
        s2 = topLevel.segment(sideId2)

        ' Passing the same side twice yields true, since it shares both endpoints with itself.
        If s1.endPoint1 = s2.endPoint1 Or s1.endPoint1 = s2.endPoint2 Then
            ans = True
        ElseIf s1.endPoint2 = s2.endPoint1 Or s1.endPoint2 = s2.endPoint2 Then
            ans = True
        End If
        Return ans
    End Function

    Public Property id() As String
        Get
            Return _id
        End Get
        Set(ByVal Value As String)
            _id = Value
        End Set
    End Property

    ''' <summary>
    ''' Converts each stored triangle name to an id through gd and compares it with conId; an empty
    ''' table yields False.
    ''' </summary>
    Public Function checkCongruent(ByVal conId As String) As Boolean
        For Each key As String In _con.Keys
            If conId = gd.getTriangleId(key) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns the stored names that match a triName in topLevel.triangles. A name is listed once
    ''' per matching triangle, and names with no match are left out.
    ''' </summary>
    ReadOnly Property congruent() As ArrayList
        Get
            Dim ans As New ArrayList
            Dim ts As TriStr
            For Each key As String In _con.Keys
                For Each ts In topLevel.triangles
                    If ts.triName = key Then
                        ans.Add(key)
                    End If
                Next
            Next
            Return ans
        End Get
    End Property

    ''' <summary>
    ''' Ignores an id that is already present, so the list holds no duplicates.
    ''' </summary>
    Sub addDiagonal(ByVal id As String)
        If _dia.Contains(id) = False Then
            _dia.Add(id)
        End If
    End Sub
    ReadOnly Property diagonal() As ArrayList
        Get
            Return _dia
        End Get
    End Property

#Region " Area, Perim"

    Public Property area() As String
        Get
            Return _area
        End Get
        Set(ByVal Value As String)
            _area = Value
        End Set
    End Property

    ''' <summary>
    ''' Step ids pass through these String properties into Integer fields, so the value must be
    ''' numeric text; the getter returns the number as text.
    ''' </summary>
    Public Property areaStep() As String
        Get
            Return _areaStep
        End Get
        Set(ByVal Value As String)
            _areaStep = Value
        End Set

    End Property

    Public Property perimeter() As String
        Get
            Return _perim
        End Get
        Set(ByVal Value As String)
            _perim = Value
        End Set
    End Property

    Public Property perimStep() As String
        Get
            Return _perimStep
        End Get
        Set(ByVal Value As String)
            _perimStep = Value
        End Set

    End Property

    ''' <summary>
    ''' Records the area and a "Given" proof step with no dependencies, then keeps that step id so
    ''' hasArea becomes true.
    ''' </summary>
    Public Sub setAreaGiven(ByVal areaIn As String, ByVal type As String)
        Dim id As String

        area = areaIn
        id = topLevel.gD.addProofStep("Area of " & name & "=" & area, "Given", "Given", "")
        areaStep = id
    End Sub

    ''' <summary>
    ''' Same pattern as setAreaGiven, for the perimeter.
    ''' </summary>
    Public Sub setPerimeterGiven(ByVal perIn As String, ByVal type As String)
        Dim id As String
        perimeter = perIn
        id = topLevel.gD.addProofStep("Perimeter of " & name & "=" & perIn, "Given", "Given", "")
        perimStep = id
    End Sub


    ReadOnly Property hasArea() As Boolean
        Get
            If _areaStep > 0 Then
                Return True
            Else : Return False
            End If
        End Get
    End Property

    ReadOnly Property hasPerimeter() As Boolean
        Get
            If _perimStep > 0 Then
                Return True
            Else : Return False
            End If
        End Get
    End Property

    ReadOnly Property name() As String
        Get
            Return _name
        End Get
    End Property

#End Region


#End Region

#Region " Parallelogram "

    ''' <summary>
    ''' A segment with no entry returns Nothing, as Hashtable does for a missing key.
    ''' </summary>
    Default ReadOnly Property diagStep(ByVal segment As String) As String
        Get
            Return _diagStep(segment)
        End Get
    End Property

    ''' <summary>
    ''' A triangle with no stored step returns 0 rather than -1, because the missing Hashtable entry
    ''' is Nothing and converts to 0.
    ''' </summary>
    Public Function getCongruentStep(ByVal id As String) As Integer
        Dim step1 As Integer = -1
        step1 = _con.Item(topLevel.triangle(id).name)
        Return step1
    End Function

    ''' <summary>
    ''' The topLevel parameter shadows the field of the same name. Adding the same triangle name
    ''' twice throws ArgumentException from Hashtable.Add.
    ''' </summary>
    Public Sub setCongruent(ByVal id As String, ByVal stepId As Integer, ByRef topLevel As DrawingStr)
        _con.Add(topLevel.triangle(id).name, stepId)
    End Sub

    ''' <summary>
    ''' Each Given variant first writes a "Given" proof step and registers the shape under that
    ''' step; the variants without Given reuse a step id the caller already has.
    ''' </summary>
    Sub makeParallelogramGiven()
        Dim step1 As String
        Dim info As String
        Dim strTyp As String
        info = name & " is a parallelogram"
        strTyp = "Given"
        step1 = topLevel.gD.addProofStep(info, strTyp, strTyp, "")
        addParallelogram(name, step1)
    End Sub

    Sub makeParallelogram(ByVal stepid As String)
        addParallelogram(name, stepid)

    End Sub

    Sub makeTrapezoidGiven()
        Dim step1 As String
        Dim info As String
        Dim strTyp As String
        info = name & " is a trapezoid"
        strTyp = "Given"
        step1 = topLevel.gD.addProofStep(info, strTyp, strTyp, "")
        addTrapezoid(name, step1)
    End Sub

    Sub makeRhombusGiven()
        Dim step1 As String
        Dim info As String
        Dim strTyp As String
        info = name & " is a rhombus"
        strTyp = "Given"
        step1 = topLevel.gD.addProofStep(info, strTyp, strTyp, "")
        addRhombus(name, step1)
    End Sub
    Sub makeRhombus(ByVal stepId As String)
        addRhombus(name, stepId)

    End Sub

    Sub makeRectangleGiven()
        Dim step1 As String
        Dim info As String
        Dim strTyp As String
        info = name & " is a rectangle"
        strTyp = "Given"
        step1 = topLevel.gD.addProofStep(info, strTyp, strTyp, "")
        addRectangle(name, step1)
    End Sub
    Sub makeRectangle(ByVal stepId As String)
        addRectangle(name, stepId)

    End Sub

    Sub makeSquareGiven()
        Dim step1 As String
        Dim info As String
        Dim strTyp As String
        info = name & " is a square"
        strTyp = "Given"
        step1 = topLevel.gD.addProofStep(info, strTyp, strTyp, "")
        addSquare(name, step1)
    End Sub

    Sub makeSquare(ByVal stepId As String)
        addSquare(name, stepId)

    End Sub


    ''' <summary>
    ''' Builds a separate ParallelogramStr with the same name and drawing. It takes one past
    ''' topLevel.gD._lastid as its id and appends it to the parallelogram list of topLevel.gD; the
    ''' other add methods follow the same pattern for their own lists.
    ''' </summary>
    Sub addParallelogram(ByVal name As String, ByVal stepId As String)
        Dim pgram As New ParallelogramStr(name, gd, topLevel)
        pgram.id = CInt(topLevel.gD._lastid) + 1
        pgram.parallelogramStep = stepId
        topLevel.gD._pgram.Add(pgram)
    End Sub

    Sub addTrapezoid(ByVal name As String, ByVal stepId As String)
        Dim trap As New TrapezoidStr(name, gd, topLevel)
        trap.id = CInt(topLevel.gD._lastid) + 1
        trap.trapezoidStep = stepId
        topLevel.gD._traps.Add(trap)
    End Sub

    Sub addRhombus(ByVal name As String, ByVal stepId As String)
        Dim rhom As New RhombusStr(name, gd, topLevel)
        rhom.id = CInt(topLevel.gD._lastid) + 1
        rhom.rhombusStep = stepId
        topLevel.gD._rhombus.Add(rhom)
    End Sub

    Sub addRectangle(ByVal name As String, ByVal stepId As String)
        Dim rect As New RectangleStr(name, gd, topLevel)
        rect.id = CInt(topLevel.gD._lastid) + 1
        rect.rectangleStep = stepId
        topLevel.gD._rect.Add(rect)
    End Sub

    Sub addSquare(ByVal name As String, ByVal stepId As String)
        Dim sq As New SquareStr(name, gd, topLevel)
        sq.id = CInt(topLevel.gD._lastid) + 1
        sq.squareStep = stepId
        topLevel.gD._square.Add(sq)
    End Sub

#End Region

    ''' <summary>
    ''' Each subclass step property (parallelogramStep, rhombusStep and the rest) reads and writes
    ''' this one value, so on a single object they all stay equal.
    ''' </summary>
    Public Property shapeStep() As Integer
        Get
            Return originalStep
        End Get
        Set(ByVal Value As Integer)
            originalStep = Value
        End Set
    End Property


End Class

''' <summary>
''' Adds the parallelogram step alias and two flags. The flags start False and have no logic here;
''' callers set and read them.
''' </summary>
Public Class ParallelogramStr
    Inherits QuadrilateralStr
    Dim _didPar As Boolean
    Dim _didOpp As Boolean

    Sub New(ByVal name As String, ByRef gData As DrawingData, ByRef topDraw As DrawingStr)
        MyBase.New(name, gData, topDraw)
    End Sub
    Sub New(ByVal name As String, ByRef gData As DrawingData)
        MyBase.New(name, gData)
    End Sub

    Public Property parallelogramStep() As Integer
        Get
            Return shapeStep
        End Get
        Set(ByVal Value As Integer)
            shapeStep = Value
        End Set
    End Property

    Public Property didParallel() As Boolean
        Get
            Return _didPar
        End Get
        Set(ByVal Value As Boolean)
            _didPar = Value
        End Set
    End Property

    Public Property didOppCong() As Boolean
        Get
            Return _didOpp
        End Get
        Set(ByVal Value As Boolean)
            _didOpp = Value
        End Set
    End Property


End Class

''' <summary>
''' The rectangle flags are separate from the rhombus and square flags, because SquareStr descends
''' from RhombusStr and not from this class.
''' </summary>
Public Class RectangleStr
    Inherits ParallelogramStr

    Dim _diagCong As Boolean
    Dim _angEq As Boolean

    Sub New(ByVal name As String, ByRef gData As DrawingData, ByRef topDraw As DrawingStr)
        MyBase.New(name, gData, topDraw)
    End Sub
    Sub New(ByVal name As String, ByRef gData As DrawingData)
        MyBase.New(name, gData)
    End Sub
    Public Property rectangleStep() As Integer
        Get
            Return shapeStep
        End Get
        Set(ByVal Value As Integer)
            shapeStep = Value
        End Set
    End Property


    Public Property diagCong() As Boolean
        Get
            Return _diagCong
        End Get
        Set(ByVal Value As Boolean)
            _diagCong = Value
        End Set
    End Property
    Public Property anglesEquated() As Boolean
        Get
            Return _angEq
        End Get
        Set(ByVal Value As Boolean)
            _angEq = Value
        End Set
    End Property


End Class

''' <summary>
''' Inherits through RhombusStr and ParallelogramStr, so squareStep, rhombusStep and
''' parallelogramStep all share one value.
''' </summary>
Public Class SquareStr
    Inherits RhombusStr

    ''' <summary>
    ''' Holds its own angle flag, independent of the one in RectangleStr.
    ''' </summary>
    Dim _angEq As Boolean
    Sub New(ByVal name As String, ByRef gData As DrawingData, ByRef topDraw As DrawingStr)
        MyBase.New(name, gData, topDraw)
    End Sub
    Sub New(ByVal name As String, ByRef gData As DrawingData)
        MyBase.New(name, gData)
    End Sub
    Public Property squareStep() As Integer
        Get
            Return shapeStep
        End Get
        Set(ByVal Value As Integer)
            shapeStep = Value
        End Set
    End Property


    Public Property anglesEquated() As Boolean
        Get
            Return _angEq
        End Get
        Set(ByVal Value As Boolean)
            _angEq = Value
        End Set
    End Property

End Class

Public Class TrapezoidStr
    Inherits QuadrilateralStr
    Dim _didParBases As Boolean
    Sub New(ByVal name As String, ByRef gData As DrawingData, ByRef topDraw As DrawingStr)
        MyBase.New(name, gData, topDraw)
    End Sub
    Sub New(ByVal name As String, ByRef gData As DrawingData)
        MyBase.New(name, gData)
    End Sub

    Public Property trapezoidStep() As Integer
        Get
            Return shapeStep
        End Get
        Set(ByVal Value As Integer)
            shapeStep = Value
        End Set
    End Property

    ''' <summary>
    ''' Scans the sides in stored order and returns the first pair the segment reports as roughly
    ''' parallel, as [segment id, other side id], or an empty list if there is none. For "ABCD" with
    ''' AB parallel to CD, the first outer pass returns AB and CD.
    ''' </summary>
    ReadOnly Property bases() As ArrayList
        Get
            Dim ans As New ArrayList
            Dim seg As SegmentStr

            For Each s1 As String In sides
                seg = topLevel.segment(s1)
                For Each s2 As String In sides
                    If s1 <> s2 Then
                        If seg.approxParallel(s2) Then
                            ans.Add(seg.id)
                            ans.Add(s2)
                            Return ans
                        End If
                    End If
                Next
            Next
            Return ans
        End Get
    End Property

    Public Property didParallelBases() As Boolean
        Get
            Return _didParBases
        End Get
        Set(ByVal Value As Boolean)
            _didParBases = Value
        End Set
    End Property

End Class

''' <summary>
''' Adds flags for equal sides and perpendicular diagonals to the parallelogram behaviour.
''' </summary>
Public Class RhombusStr
    Inherits ParallelogramStr
    Dim _sideEq As Boolean
    Dim _diagPerp As Boolean

    Sub New(ByVal name As String, ByRef gData As DrawingData, ByRef topDraw As DrawingStr)
        MyBase.New(name, gData, topDraw)
    End Sub
    Sub New(ByVal name As String, ByRef gData As DrawingData)
        MyBase.New(name, gData)
    End Sub
    Public Property rhombusStep() As Integer
        Get
            Return shapeStep
        End Get
        Set(ByVal Value As Integer)
            shapeStep = Value
        End Set
    End Property

    Public Property sidesEquated() As Boolean
        Get
            Return _sideEq
        End Get
        Set(ByVal Value As Boolean)
            _sideEq = Value
        End Set
    End Property


    Public Property diagPerp() As Boolean
        Get
            Return _diagPerp
        End Get
        Set(ByVal Value As Boolean)
            _diagPerp = Value
        End Set
    End Property

End Class

''' <summary>
''' Holds one pentagon and the drawing it lives in; didSum makes the angle-sum deduction run at most
''' once per instance.
''' </summary>
Public Class PentagonOper
    Inherits GeomOperBase
    Public topDraw As DrawingStr
    Public didSum As Boolean
    Public gd As DrawingData
    Public type As String
    Public cPentStr As PentagonStr

    Sub New()
    End Sub

    Sub New(ByRef topLevel As DrawingStr)
        topDraw = topLevel
    End Sub

    ''' <summary>
    ''' Also points the pentagon at this drawing and its data, which its angle lookups need.
    ''' </summary>
    Sub New(ByRef pent As PentagonStr, ByRef topLevel As DrawingStr)
        topDraw = topLevel
        cPentStr = pent
        cPentStr.topLevel = topLevel
        cPentStr.gd = topLevel.gD
        type = "pentagon"
    End Sub


    Public Sub prove()
        sumOfAngles()
    End Sub

    ''' <summary>
    ''' Sets the drawing and pentagon but does not assign the pentagon's own topLevel or gd, as the
    ''' three-argument constructor does.
    ''' </summary>
    Public Sub prove(ByRef pent As PentagonStr, ByVal topL As DrawingStr)
        topDraw = topL
        cPentStr = pent
        prove()
    End Sub

#Region " Angle Sum "
    ''' <summary>
    ''' Derives a pentagon angle from the 540-degree sum once four angles have measures, recording
    ''' each derivation as proof steps.
    ''' </summary>
    Private Sub sumOfAngles()
        Const anglesum As String = "540=m"

        Dim s As String
        Dim ang As AngleStr
        Dim knownAngles As ArrayList = New ArrayList
        Dim unkAngle As String
        Dim eq1 As String
        Dim a0 As AngleStr
        Dim a1 As AngleStr
        Dim a2 As AngleStr
        Dim a3 As AngleStr
        Dim unknown As AngleStr
        Dim m0 As MeasureData
        Dim m1 As MeasureData
        Dim m2 As MeasureData
        Dim m3 As MeasureData
        Dim ans As String
        Dim strArr As ArrayList = New ArrayList
        Dim strStep As String
        Dim st1 As StepHolder
        Dim m4 As MeasureData
        If didSum = False Then
            didSum = True
            ' An angle with measures joins knownAngles; otherwise it becomes unkAngle, and a later
            ' unmeasured angle replaces an earlier one.
            For Each s In cPentStr.angles
                ang = topDraw.angle(s)
                If ang.measures.Count > 0 Then
                    knownAngles.Add(ang.id)
                Else : unkAngle = ang.id
                End If
            Next
            ' unkAngle starts as Nothing, which VB's = treats as equal to "". When every angle is
            ' measured, the fifth known angle is used as the unknown; this index needs five
            ' entries.
            If unkAngle = "" Then
                unkAngle = knownAngles(4)
            End If

            ' With two or more unmeasured angles, fewer than four are known and nothing is done.
            If knownAngles.Count >= 4 Then
                a0 = topDraw.angle(knownAngles(0))
                a1 = topDraw.angle(knownAngles(1))
                a2 = topDraw.angle(knownAngles(2))
                a3 = topDraw.angle(knownAngles(3))
                unknown = topDraw.angle(unkAngle)
                ' Loops over every combination of recorded measures of the first four known
                ' angles, so two measures on one angle produce two derivations.
                For Each m0 In a0.measures
                    For Each m1 In a1.measures
                        For Each m2 In a2.measures
                            For Each m3 In a3.measures
                                ' For unknown angle E the equation reads "540=mA+mB+mC+mD+mE"
                                ' before each plus becomes " PLUS ".
                                eq1 = anglesum & a0.name & "+m" & a1.name & "+m" & a2.name & "+m" & a3.name & "+m" & unknown.name
                                eq1 = eq1.Replace("+", " PLUS ")
                                ' The sum step cites the four measure steps it combines, joined
                                ' with commas.
                                strStep = topDraw.gD.addProofStep(eq1, "Sum of Pentagon Angles", "The sum of the angles of a pentagon is #540#.", m0.stepId & "," & m1.stepId & "," & m2.stepId & "," & m3.stepId)
                                ' The check is repeated for each combination, so once the unknown
                                ' has a measure, later combinations take the equation branch.
                                If topDraw.angle(unkAngle).measures.Count = 0 Then
                                    eq1 = "540=" & m0.mval.addplus & m1.mval.addplus & m2.mval.addplus & m3.mval.addplus & "+m" & unknown.name
                                    eq1 = eq1.Replace("+", " PLUS ")
                                    strStep = topDraw.gD.addProofStep(eq1, "Substitute", "Substitute in the known angle measures.", strStep)
                                    ' Solves for the placeholder q; for example, known measures
                                    ' 100, 110, 120 and 90 give q = 540 − 420 = 120.
                                    eq1 = "540=" & m0.mval.addplus & m1.mval.addplus & m2.mval.addplus & m3.mval.addplus & "+q"
                                    st1 = New EquationOper(eq1, probinfo, "q", False, False, False, False, False, False).solve(False, False, False, False, False, False)
                                    ' The right side of the solver's last step is taken as the
                                    ' value. q is then renamed to the angle's measure so the final
                                    ' proof step reads in terms of the angle.
                                    ans = New EquationStr(st1.last).rightSide.str
                                    st1.replaceVarWithValue("q", "m" & unknown.name, "")
                                    strStep = topDraw.gD.addProofStep(st1.last, "Find m" & unknown.name, "Find m" & unknown.name, strStep)
                                    ' Stores the value on the unknown angle under the final step,
                                    ' which must be numeric for CInt. The first two known angles
                                    ' are passed as its sources.
                                    topDraw.angle(unkAngle).addNewMeasure(ans, CInt(strStep), a0.id & "," & a1.id, a0.name & "," & a1.name)
                                Else
                                    ' The unknown already has measures, so each five-value sum is
                                    ' stored as an equation on that angle instead of as a new
                                    ' measure.
                                    For Each m4 In unknown.measures

                                        eq1 = "540=" & m0.mval.addplus & m1.mval.addplus & m2.mval.addplus & m3.mval.addplus & m4.mval.addplus
                                        topDraw.angle(unkAngle).addEquation(eq1, strStep)

                                    Next
                                End If

                            Next
                        Next
                    Next
                Next
            End If
        End If

    End Sub
#End Region

End Class
