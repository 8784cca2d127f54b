' Models a circle in a drawing purely through string labels: its center point, the points placed
' on it, and the ids of segments, tangents and congruent circles found for it. Points are
' registered with addPointOnCircle, and initialize then scans the owning drawing's segments to
' collect radii and chords by matching labels alone. Tangency and congruence facts are stored
' together with the proof step ids that justify them, and the Given variants first add a step to
' the drawing data. Members that read the topLevel field need the constructor that receives the
' drawing, or that field stays Nothing.
Imports System.math
Public Class CircleStr
    Inherits GeomOperBase
    Public topLevel As DrawingStr
    Private _str, _id As String
    ''' <summary>
    ''' Maps a tangent segment id to the proof step id that established it.
    ''' </summary>
    Private _tan As New Hashtable
    Private _rad As New ArrayList
    Private _dia As New ArrayList
    ''' <summary>
    ''' Entries are joined pairwise by arcs to build arc lookup keys, so each is expected to be a
    ''' point label.
    ''' </summary>
    Private _inc As New ArrayList
    Private _reason As New ProofStep
    Private _name, _center As String
    ''' <summary>
    ''' Labels of points lying on the circle; every on-circle test in this class is a lookup in this
    ''' list.
    ''' </summary>
    Dim points As New ArrayList
    Dim _radii As New ArrayList
    ''' <summary>
    ''' Keyed by the center label of each congruent circle, with the justifying step id (or a
    ''' combined result) as value.
    ''' </summary>
    Private _con As New Hashtable
    Private _chords As New ArrayList

    ''' <summary>
    ''' The circle name doubles as its center label, so a circle named O is centered at point O.
    ''' </summary>
    Sub New(ByVal circleName As String, ByRef topDraw As DrawingStr)
        topLevel = topDraw
        _name = circleName
        _center = circleName
    End Sub
    ''' <summary>
    ''' Leaves topLevel unset, so any member that reads it throws NullReferenceException until it is
    ''' assigned.
    ''' </summary>
    Sub New(ByVal circleName As String)
        _name = circleName
        _center = circleName
    End Sub
    Public Sub init(ByVal ins As String)
        Dim t_ang As String
        Dim id_num As String
        _str = ins
        Dim insCP As String = ins
        'ins = circle,A:BC,B:AC,C:AB
        insCP = insCP.Replace("[circle,", "").Replace("]", "").Replace("+", "")
        Dim ary As String() = insCP.Split(New Char() {","})

        For i As Integer = 0 To ary.Length - 1
            t_ang = ary(i)
            ' Text before the first colon is the id part; an entry with no colon makes
            ' Split(":")(1) throw IndexOutOfRangeException.
            id_num = t_ang.Split(":")(0)
            t_ang = t_ang.Split(":")(1)

        Next
        _inc.Sort()
    End Sub

    ''' <summary>
    ''' Radii and chords depend on points already registered through addPointOnCircle, so points
    ''' must be added before this runs.
    ''' </summary>
    Public Sub initialize()
        findRadii()
        findChords()
        findInscribedAngles()
        findInscribedQuads()
    End Sub
    Public Sub findInscribedAngles()

    End Sub
    Public Sub findInscribedQuads()

    End Sub

    Public Property name() As String
        Get
            ' The getter adds the tag while the setter stores the bare value, so after setting "O"
            ' this returns "<Z>CIRC<z>O"; proof step text uses this tagged form.
            Return "<Z>CIRC<z>" & _name
        End Get
        Set(ByVal Value As String)
            _name = Value
        End Set
    End Property
    Public ReadOnly Property arcs() As ArrayList
        Get
            Dim retList As New ArrayList
            Dim j, count As Integer

            ' Each unordered pair is visited once: j is the outer index (starting at the default
            ' 0), and only inner items with a later index are paired. Sorted entries A, B, C
            ' therefore give keys <AB>, <AC> and <BC>, which is n(n-1)/2 arcs in all.
            For Each se As String In _inc
                count = 0
                For Each d As String In _inc
                    If count > j Then
                        Dim anArc As ArcStr = topLevel.arc(topLevel.gD.getArcId("<" & se & d & ">"))
                        retList.Add(anArc)
                    End If
                    count += 1

                Next
                j += 1
            Next
            Return retList
        End Get
    End Property

    Public Property id() As String
        Get
            Return _id
        End Get
        Set(ByVal Value As String)
            _id = Value
        End Set
    End Property
    ''' <summary>
    ''' Builds a statement such as "&lt;segment name&gt; is tangent to &lt;Z&gt;CIRC&lt;z&gt;O",
    ''' records it as a Given proof step, and stores the new step id through addTangent.
    ''' </summary>
    Public Function addTangentGiven(ByVal id As String)
        Dim m, iid, reason, outSeg As String
        outSeg = topLevel.segment(id).name
        m = outSeg & " is tangent to " & name
        Dim newStep As String = topLevel.gD.addProofStep(m, "Given", "Given", "")
        addTangent(id, newStep)
    End Function

    ''' <summary>
    ''' A segment that is already recorded is ignored, so the earliest justification stays in place.
    ''' </summary>
    Public Function addTangent(ByVal id As String, ByVal stepId As String)
        'add id & stepId
        If Not _tan.ContainsKey(id) Then _tan.Add(id, stepId)

    End Function
    Public ReadOnly Property tangents() As Hashtable
        Get
            Return _tan
        End Get
    End Property

    Public Function checkCongruent(ByVal conId As String) As Boolean
        Dim s As String
        ' Compares the requested circle id with the circle id of each stored center key, because
        ' _con is keyed by center label rather than by id.
        For Each s In _con.Keys
            If conId = topLevel.gD.getCircleId(s) Then Return True
        Next
        Return False
    End Function
    Public Function getCongruentStep(ByVal id As String) As Integer
        Dim o As Integer = -1
        ' Looks up by the other circle's center, which is how setCongruent keys _con.
        o = _con.Item(topLevel.circle(id).center)
        Return o
    End Function
    Public Function congruent() As ArrayList
        Dim retList As New ArrayList
        Dim s, id As String
        For Each s In _con.Keys
            id = topLevel.gD.getCircleId(s)
            retList.Add(topLevel.circle(id))
        Next
        Return retList
    End Function
    ''' <summary>
    ''' The topLevel parameter shadows the field, so every lookup in this method uses the drawing
    ''' passed in.
    ''' </summary>
    Public Function setCongruent(ByVal id As String, ByVal stepId As Integer, ByRef topLevel As DrawingStr) As String
        Dim retStr As String = ""
        Dim got As Boolean
        Dim myCenter As String
        Dim conK As New ArrayList
        Dim s As String
        ' Keys are copied first because the loop below may overwrite _con entries, and changing a
        ' Hashtable while enumerating its Keys invalidates the enumerator.
        For Each s In _con.Keys
            conK.Add(s)
        Next

        myCenter = topLevel.circle(id).center
        For Each s In conK
            ' When this center is already recorded, the old and new step ids are passed together
            ' to identifyShortestUses, and its result replaces the stored value.
            If myCenter = s Then
                Dim anAl As New ArrayList
                anAl.Add(_con.Item(s))
                anAl.Add(stepId)
                retStr = identifyShortestUses(anAl, topLevel)
                _con.Item(myCenter) = retStr
                got = True
            End If
        Next
        ' This is the first congruence recorded with this center, so the step id is stored and
        ' also returned as text.
        If Not got Then
            _con.Add(myCenter, stepId)
            retStr = stepId
        End If
        Return retStr
    End Function
    Public Sub setCongruentGiven(ByVal id As String)
        ' The step text joins both tagged circle names with "@".
        Dim step1 As Integer = topLevel.gD.addProofStep(name & "@" & topLevel.circle(id).name, "Given", "Given", "")
        setCongruent(id, step1, topLevel)
    End Sub


    ''' <summary>
    ''' A segment counts as a chord only by both endpoint labels appearing in points; no coordinates
    ''' are involved.
    ''' </summary>
    Public Function checkIfChord(ByVal seg As SegmentStr) As Boolean
        'check each instance
        If checkPointOnCircle(seg.endPoint1) And checkPointOnCircle(seg.endPoint2) Then
            Return True
        End If
        Return False

    End Function
    Public Property center() As String
        Get
            Return _center
        End Get
        Set(ByVal Value As String)
            _center = Value
        End Set
    End Property
    Public Function checkIfSegmentIsRadius(ByVal seg As SegmentStr) As Boolean
        'check center
        If seg.endPoint1 = center Then
            If checkPointOnCircle(seg.endPoint2) Then Return True
        ElseIf seg.endPoint2 = center Then
            If checkPointOnCircle(seg.endPoint1) Then Return True
        End If
        Return False
    End Function
    Public Sub addPointOnCircle(ByVal p As String)
        points.Add(p)
    End Sub
    Public ReadOnly Property radii() As ArrayList
        Get
            Return _radii
        End Get
    End Property
    Public ReadOnly Property chords() As ArrayList
        Get
            Return _chords
        End Get
    End Property
    ''' <summary>
    ''' Scans every drawing segment, and the Contains check keeps repeated runs from adding a
    ''' segment id twice.
    ''' </summary>
    Public Sub findRadii()
        Dim got As Boolean
        For Each seg As SegmentStr In topLevel.segments
            got = False
            'Look for segments that have one endpoint at center and other on circle
            If seg.endPoint1 = _center And checkPointOnCircle(seg.endPoint2) Then
                got = True
            ElseIf seg.endPoint2 = _center And checkPointOnCircle(seg.endPoint1) Then
                got = True
            End If
            If got Then 'add to _radii...
                If Not _radii.Contains(seg.id) Then _radii.Add(seg.id)
            End If
        Next

    End Sub
    Public Sub findChords()
        Dim got As Boolean
        For Each seg As SegmentStr In topLevel.segments
            got = False
            'Look for segments that have both endpoints on circle
            If checkPointOnCircle(seg.endPoint1) And checkPointOnCircle(seg.endPoint2) Then
                If Not _chords.Contains(seg.id) Then _chords.Add(seg.id)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Performs a linear, exact and case-sensitive label match; with no registered points it
    ''' returns False for every label.
    ''' </summary>
    Public Function checkPointOnCircle(ByVal p As String) As Boolean
        Dim s As String
        For Each s In points
            If p = s Then Return True
        Next
        Return False
    End Function

End Class
