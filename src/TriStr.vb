''' <summary>
''' Models one triangle of a geometry drawing and the proof facts attached to it. A constructor
''' takes a three-letter string, looks up its three sides in the DrawingData, and stores that string
''' as a provisional name. init then fills in the side segments, the vertex letters, three angle
''' names and a canonical "&lt;TRIANGLE&gt;" name. That canonical name is the key that the
''' congruence and similarity tables, congruent, similar and isSameTriangle compare on. Proof steps
''' are created through gd, and the drawing's segments, angles and triangles are read through
''' topLevel. Only the three-argument constructor sets topLevel, so any other instance needs it
''' assigned before calling init or the members that use it.
''' </summary>
Public Class TriStr
    Private _str As String
    Private _segs As New ArrayList, _points As New ArrayList, _angles As New ArrayList
    Public name As String
    Public _sim As New Hashtable
    Public s1id, s2id, s3id, _median, _medianStep As String
    Private _con As New Hashtable
    Private _id As String
    Private _isosceles As Boolean
    Private _isoscelesStep As Integer
    Public topLevel As DrawingStr
    Public gd As DrawingData
    Public _isoSeg1, _isoSeg2, _isoAng1, _isoAng2 As String
    Private _equilateralstep As Integer
    Private _equilateral As Boolean
    Private rightTriStep As Integer = -1
    Private rightAngle As String
    Private mesEquations As New ArrayList
    Function equations() As ArrayList
        Return mesEquations
    End Function
    ''' <summary>
    ''' An equation is stored with its step only when no stored equation is equivalent to it under
    ''' EquationStr.isEquivalentTo, so restating a known relation adds nothing.
    ''' </summary>
    Function addEquation(ByVal equation As String, ByVal stepId As String)
        Dim newEquation As New EquationStr(equation)
        Dim isNew As Boolean
        For Each oldEquation As MeasureEquation In mesEquations
            Dim tempEq As New EquationStr(oldEquation.equation)
            If tempEq.isEquivalentTo(newEquation) Then
                isNew = True
            End If
        Next
        If Not isNew Then
            mesEquations.Add(New MeasureEquation(equation, stepId))
        End If
    End Function

    'triangle core drawing
    Sub init()
        ' Needs topLevel and the three side ids from the constructor, and hands the resolved
        ' segments to the overload below.
        init(topLevel.segment(s1id), topLevel.segment(s2id), topLevel.segment(s3id))
    End Sub
    ''' <summary>
    ''' Each call appends three segments and three angles to the lists. The endpoints must form
    ''' exactly three distinct one-character points, because the angle names index _points(0) to
    ''' _points(2).
    ''' </summary>
    Sub init(ByVal seg1 As SegmentStr, ByVal seg2 As SegmentStr, ByVal seg3 As SegmentStr)
        Dim _points2 As New Hashtable
        _segs.Add(seg1)
        _segs.Add(seg2)
        _segs.Add(seg3)

        _points2(seg1.endPoint1) = True
        _points2(seg1.endPoint2) = True
        name = ""
        ' Endpoints are concatenated and then split into characters, so every point name is a
        ' single character. Duplicates are dropped below, which keeps each vertex in the order it
        ' first appears.
        Dim points As String = seg1.endPoint2 + seg1.endPoint1 + seg2.endPoint2 + seg2.endPoint1 + seg3.endPoint1 + seg3.endPoint2
        Dim pa As Char() = points.ToCharArray
        For Each pt As Char In pa
            Dim p As String = pt & ""
            Dim exists As Boolean = False
            For Each s2 As String In _points
                If p = s2 Then
                    exists = True
                End If
            Next
            If exists = False Then
                _points.Add(p)
            End If
        Next
        ' Gives one angle per vertex, with the vertex in the middle. For points A, B, C the names
        ' are ABC (at B), BAC (at A) and ACB (at C).
        _angles.Add("<ANGLE>" & _points(0) & _points(1) & _points(2))
        _angles.Add("<ANGLE>" & _points(1) & _points(0) & _points(2))
        _angles.Add("<ANGLE>" & _points(0) & _points(2) & _points(1))

        Try
            _points2(seg2.endPoint1) = True
        Catch ex As Exception

        End Try
        Try
            _points2(seg2.endPoint2) = True
        Catch ex As Exception

        End Try

        Try
            _points2(seg3.endPoint1) = True
        Catch ex As Exception

        End Try
        Try
            _points2(seg3.endPoint2) = True
        Catch ex As Exception

        End Try
        ' Hashtable key order is arbitrary, so the letters are insertion-sorted to make the name
        ' independent of it. Keys B, A, C give "B", then "AB", then "ABC", and the name becomes
        ' "<TRIANGLE>ABC". Any side order for the same vertices gives the same name.
        For Each p As String In _points2.Keys
            If name = "" Then
                name = name + p
            ElseIf name.Length = 1 Then
                If p < name Then
                    name = p + name
                Else
                    name = name + p
                End If
            Else
                If p < name(0) Then
                    name = p + name
                ElseIf p > name(1) Then
                    name = name + p
                Else
                    name = name(0) + p + name(1)
                End If
            End If
        Next
        name = "<TRIANGLE>" + name
    End Sub
    Sub New(ByVal ins As String, ByRef gData As DrawingData, ByRef topDraw As DrawingStr)
        ' Sides are the segments named by letters 0-1, 1-2 and 0-2 of the input. The name stays
        ' the raw input until init replaces it.
        s1id = gData.getSegmentId(ins(0) + ins(1))
        s2id = gData.getSegmentId(ins(1) + ins(2))
        s3id = gData.getSegmentId(ins(0) + ins(2))
        _str = ins
        name = ins
        gd = gData
        topLevel = topDraw
    End Sub
    ''' <summary>
    ''' Leaves topLevel unset.
    ''' </summary>
    Sub New(ByVal ins As String, ByRef gData As DrawingData)
        _str = ins
        name = ins
        s1id = gData.getSegmentId(ins(0) + ins(1))
        s2id = gData.getSegmentId(ins(1) + ins(2))
        s3id = gData.getSegmentId(ins(0) + ins(2))
        gd = gData
    End Sub
    Public Property id() As String
        Get
            Return _id
        End Get
        Set(ByVal Value As String)
            _id = Value
        End Set
    End Property
    Public Property rightAngeId() As String
        Get
            Return rightAngle
        End Get
        Set(ByVal Value As String)
            rightAngle = Value
        End Set
    End Property
    ''' <summary>
    ''' A right triangle is recorded by storing its proof step here. The field starts at -1, and a
    ''' step of 0 or less reads as not right.
    ''' </summary>
    Public ReadOnly Property isRightTriangle()
        Get
            If rightTriStep > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    Public Property rightTriangleStep() As Integer
        Get
            Return rightTriStep
        End Get
        Set(ByVal Value As Integer)
            rightTriStep = Value
        End Set
    End Property
    ''' <summary>
    ''' _con is keyed by triangle name, so each key is turned into an id through gd before it is
    ''' compared with conId.
    ''' </summary>
    Function checkCongruent(ByVal conId As String) As Boolean
        For Each s As String In _con.Keys
            If conId = gd.getTriangleId(s) Then
                Return True
            End If
        Next
        Return False
    End Function
    Function checkSimilar(ByVal conId As String) As Boolean
        For Each s As String In _sim.Keys
            If conId = gd.getTriangleId(s) Then
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Returns the stored names that match a triangle currently in topLevel.triangles. A name
    ''' matching no triangle is left out, and a name matching several triangles is added once for
    ''' each match.
    ''' </summary>
    ReadOnly Property congruent() As ArrayList
        Get
            Dim cs As New ArrayList
            For Each c As String In _con.Keys
                For Each t As TriStr In topLevel.triangles
                    If t.triName = c Then
                        cs.Add(c)
                    End If
                Next
            Next
            Return cs
        End Get
    End Property
    ReadOnly Property similar() As ArrayList
        Get
            Dim cs As New ArrayList
            For Each c As String In _sim.Keys
                For Each t As TriStr In topLevel.triangles
                    If t.triName = c Then
                        cs.Add(c)
                    End If
                Next
            Next
            Return cs
        End Get
    End Property

    ReadOnly Property points() As ArrayList
        Get
            Return _points
        End Get
    End Property
    ''' <summary>
    ''' Builds the list on every read. An angle name that gd cannot resolve (an empty id) is
    ''' skipped, so the list can hold fewer than three angles.
    ''' </summary>
    ReadOnly Property angles() As ArrayList
        Get
            Dim ar As New ArrayList
            For Each s As String In _angles
                'check to see if exists already
                Dim b As String = gd.getAngleId(s)
                If b = "" Then
                    Dim _ar As New ArrayList
                    _ar.Add("")
                Else
                    ar.Add(topLevel.angle(CInt(b)))
                End If
            Next
            Return ar
        End Get
    End Property
    ''' <summary>
    ''' Index 0, 1 and 2 follow the order the segments were passed to init.
    ''' </summary>
    Default ReadOnly Property sides(ByVal sideNum As Integer) As SegmentStr
        Get
            Return CType(_segs(sideNum), SegmentStr)
        End Get
    End Property
    ReadOnly Property sidesArr() As ArrayList
        Get
            Return CType(_segs, ArrayList)
        End Get
    End Property
    ReadOnly Property triName() As String
        Get
            Return name
        End Get
    End Property
    ''' <summary>
    ''' Picks the first angle whose vertex is neither endpoint of the segment, which is the angle
    ''' opposite it. It returns Nothing when no such angle is found.
    ''' </summary>
    ReadOnly Property oppAngle(ByVal segId As String) As AngleStr
        Get
            Dim seg As SegmentStr = topLevel.segment(segId)
            For Each ang As AngleStr In angles
                If ang.pivotPoint <> seg.endPoint1 And ang.pivotPoint <> seg.endPoint2 Then
                    Return ang
                End If
            Next
        End Get
    End Property
    ''' <summary>
    ''' Mirror of oppAngle: returns the side that does not touch the angle's vertex, or Nothing if
    ''' none qualifies.
    ''' </summary>
    ReadOnly Property oppSide(ByVal angId As String) As SegmentStr
        Get
            Dim ang As AngleStr = topLevel.angle(CInt(angId))
            For Each seg As SegmentStr In sidesArr
                If ang.pivotPoint <> seg.endPoint1 And ang.pivotPoint <> seg.endPoint2 Then
                    Return seg
                End If
            Next
        End Get
    End Property
    Property isIsosceles() As Boolean
        Get
            Return _isosceles
        End Get
        Set(ByVal Value As Boolean)
            _isosceles = Value
        End Set
    End Property
    Property isIsoscelesStep() As Integer
        Get
            Return _isoscelesStep
        End Get
        Set(ByVal Value As Integer)
            _isoscelesStep = Value
        End Set
    End Property
    Property isEquilateral() As Boolean
        Get
            Return _equilateral
        End Get
        Set(ByVal Value As Boolean)
            _equilateral = Value
        End Set
    End Property
    Property isEquilateralStep() As Integer
        Get
            Return _equilateralstep
        End Get
        Set(ByVal Value As Integer)
            _equilateralstep = Value
        End Set
    End Property

    Property isoSeg1() As String
        Get
            Return _isoSeg1
        End Get
        Set(ByVal Value As String)
            _isoSeg1 = Value
        End Set
    End Property
    Property isoSeg2() As String
        Get
            Return _isoSeg2
        End Get
        Set(ByVal Value As String)
            _isoSeg2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Looks up the step by the other triangle's name. A missing entry comes back from the
    ''' Hashtable as Nothing and converts to 0, so the -1 is never returned.
    ''' </summary>
    Function getCongruentStep(ByVal id As String) As Integer
        Dim c As Integer = -1
        c = _con(topLevel.triangle(CInt(id)).name)
        Return c
    End Function
    Function getSimilarStep(ByVal id As String) As Integer
        Dim s As Integer = -1
        s = _sim(topLevel.triangle(CInt(id)).name)
        Return s
    End Function

    ''' <summary>
    ''' Adds a "Given" proof step naming the segment as a median, then keeps both the segment id and
    ''' the new step id.
    ''' </summary>
    Sub setMedianGiven(ByVal id As String)
        Dim stepId As String = gd.addProofStep(topLevel.segment(id).name + " is a median of " + triName, "Given", "Given", "")
        median = id
        medianStep = stepId
    End Sub
    Property median() As String
        Get
            Return _median
        End Get
        Set(ByVal Value As String)
            _median = Value
        End Set
    End Property
    Property medianStep() As String
        Get
            Return _medianStep
        End Get
        Set(ByVal Value As String)
            _medianStep = Value
        End Set
    End Property
    'related triangles
    Sub setCongruent(ByVal id As String, ByVal stepId As Integer, ByRef topLevel As DrawingStr)
        _con.Add(topLevel.triangle(CInt(id)).name, stepId)
    End Sub
    Sub setCongruentGiven(ByVal id As String, ByRef topLevel As DrawingStr)
        ' The proof statement is "<other name>@<this name>", and the step id that gd returns is
        ' converted to an Integer before it is stored.
        Dim stepId As String = gd.addProofStep(topLevel.triangle(CInt(id)).name + "@" + triName, "Given", "Given", "")
        setCongruent(id, CInt(stepId), topLevel)
    End Sub
    Sub setEquilateralGiven(ByVal id As String, ByRef topLevel As DrawingStr)
        ' The statement text names the triangle looked up by id, but the flag and step are stored
        ' on this instance.
        Dim stepId As String = gd.addProofStep(topLevel.triangle(CInt(id)).name + " is equaliateral", "Given", "Given", "")
        _equilateralstep = CInt(stepId)
        _equilateral = True
    End Sub
    ''' <summary>
    ''' Same keying and duplicate rule as setCongruent, stored in the similarity table.
    ''' </summary>
    Sub setSimilar(ByVal id As String, ByVal stepId As Integer, ByRef topLevel As DrawingStr)
        _sim.Add(topLevel.triangle(CInt(id)).name, stepId)
    End Sub
    ''' <summary>
    ''' Compares names only. After init both names are canonical, so ABC and CBA count as the same
    ''' triangle, but before init the raw constructor strings are compared.
    ''' </summary>
    Function isSameTriangle(ByVal tri As TriStr) As Boolean
        If triName = tri.triName Then
            Return True
        Else
            Return False
        End If
    End Function
End Class
