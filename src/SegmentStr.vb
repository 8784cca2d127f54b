' SegmentStr models one segment of a drawing, parsed from an insertion string, and records its
' relations to other segments: congruent, parallel, perpendicular, bisector, perpendicular
' bisector, midpoint and interior points, each tied to a proof step id. Given relations add a
' "Given" step through gD.addProofStep and store the returned id. Relations that arrive with a
' derived step id are merged with earlier ones, and identifyShortestUses decides which step is
' kept or reported when one relation has several steps. Most relations are stored by segment name
' and mapped back to ids with gD.getSegmentId. Methods that look up other segments need topLevel,
' which this class sets only in the three-argument constructor.
Option Strict Off
Option Explicit On
Imports System.Collections.Hashtable

'''The segment class was made just to easily access segment data such as length, angle or parallel proof step
Public Class SegmentStr
    Inherits GeomOperBase
    '_str is the internal string
    Private _str As String
    'the congruent to list stores the segment this segment is congruent to 
    'and alos the proof step id
    Private _con As New Hashtable
    'the parallel to list stores the segment this segment is parallel to
    'and also hte proof step id
    Private _par As New ArrayList
    'Part of line a parallel to - such as __2__@__1__->p1 
    Private _per As New ArrayList
    'Segments contained within this segment, _2__4__ = _inc:2 for example
    Private _inc As New ArrayList
    'angles bisected by this segment <a even though may not be explicit in the string
    Private _bis As New ArrayList
    'angles who are peripendicularly bisected by this segment < ; 
    Private _perpBis As New ArrayList
    'the end points: _end1 = _7__
    Private _end1 As String
    Private _end2 As String
    'the id of the segment, such as _279_ (this is a unique number different from all
    'others when assigned)
    Private _id As String
    'the name of the angle such as _PQ_ (there exists _PQ_ and _QP_ but _name can 
    'represent either
    Private _name As String
    'the string which symbolically represents the bisector of the angle created
    'by this segment and another, $ACB$
    Private _bisector As String
    'the assoctiated proof step id of the proof step that says what the bisector of this angle is
    Private _bisectorStep As String
    ''' <summary>
    ''' Proof step object exposed through the reason property; nothing else in this class reads it.
    ''' </summary>
    Private _reason As New ProofStep
    ''' <summary>
    ''' Midpoint name without underscores, filled by init's "mid" entry or by setMidpoint and
    ''' setMidpointGiven.
    ''' </summary>
    Private _mid As String
    ''' <summary>
    ''' Proof step id for _mid; the midStep property reads and writes it as a String, which Option
    ''' Strict Off converts.
    ''' </summary>
    Private _midStep As Integer

    Private _dontAddStep As Boolean

    ''' <summary>
    ''' topLevel is the actual DrawingStr that this segment is a part of
    ''' </summary>
    ''' <remarks></remarks>
    Public topLevel As DrawingStr
    ''' <summary>
    ''' Drawing data that owns the proof step list; used to add Given steps and to turn segment
    ''' names into ids.
    ''' </summary>
    Public gD As DrawingData
    Public _refStep As String
    ''' <summary>
    ''' Maps a single point name to its PointStr coordinates, filled from init's "end" entries and
    ''' read through the default property.
    ''' </summary>
    Public ends As New Hashtable

    ''' <summary>
    ''' MeasureData entries in insertion order; each entry's sequence number is its 1-based position
    ''' at the time it was added.
    ''' </summary>
    Public _measure As New ArrayList

    'so +_279%_ would contain the id of the second correction, its result is what is measured 
    '(i.e. the length of _279%_ is 13) and represents a clue, that _279_
    '(when uncorrected) is also 13
    Public segmentSumsIds As New ArrayList

    ''' <summary>
    ''' MeasureEquation entries; addEquation can keep more than one equivalent equation when a later
    ''' step is preferred.
    ''' </summary>
    Public mesEquations As New ArrayList

    Public Function equations() As ArrayList
        Return mesEquations
    End Function


    ''' <summary>
    ''' Appends equation with stepId unless an equivalent equation is already stored with a
    ''' preferred step. For each stored equation that EquationStr.isEquivalentTo reports as equal,
    ''' the two step ids go to identifyShortestUses. If the new step is chosen for any of them, the
    ''' new equation is added and the old one stays. For example, with "x=3" at step 7 and an
    ''' equivalent new equation at step 4, the new entry is added only if "4" comes back.
    ''' </summary>
    Public Function addEquation(ByVal equation As String, ByVal stepId As String)
        Dim newEq As New EquationStr(equation)
        Dim insert As Boolean
        Dim dup As Boolean
        ' The loop does not stop at the first match, so insert becomes true if the new step wins
        ' against any equivalent entry.
        For Each anEq As MeasureEquation In mesEquations
            Dim strEq As New EquationStr(anEq.equation)
            If strEq.isEquivalentTo(newEq) Then
                dup = True
                Dim us As New ArrayList
                us.Add(anEq.stepId)
                us.Add(stepId)
                Dim mins As String = identifyShortestUses(us, topLevel)
                If mins = stepId Then
                    insert = True
                End If
            End If
        Next
        ' A duplicate whose existing step was preferred adds nothing.
        If insert And dup Then
            mesEquations.Add(New MeasureEquation(equation, stepId))
        ElseIf Not dup Then
            mesEquations.Add(New MeasureEquation(equation, stepId))
        End If
    End Function

    ''' <summary>
    ''' Records a Given step for "this&lt;PAR&gt;other" and stores the pair on this segment only;
    ''' the other segment's parallel list is left untouched.
    ''' </summary>
    Public Sub setParallelGiven(ByVal id As Integer)
        Dim sp As New SegStepPair
        Dim seg As SegmentStr = topLevel.segment(id)
        Dim aCon As String = Me.name & "<PAR>" & seg.name
        ' The step id returned by addProofStep is what later checks and StepMin lookups report for
        ' this relation.
        Dim stepIdOfAccept As Integer = gD.addProofStep(aCon, "Given", "Given", "")
        sp.name = seg.name
        sp.stepId = stepIdOfAccept
        _par.Add(sp)
    End Sub

    Public Sub setPerpGiven(ByVal id As Integer)
        Dim seg As SegmentStr = topLevel.segment(id)
        Dim aCon As String = Me.name & "<PERP>" & seg.name
        Dim sp As New SegStepPair
        Dim stepIdOfAccept As Integer = gD.addProofStep(aCon, "Given", "Given", "")
        sp.name = seg.name
        sp.stepId = stepIdOfAccept
        _per.Add(sp)
    End Sub

    Public Sub setPerpBisectorGiven(ByVal id As Integer)
        Dim seg As SegmentStr = topLevel.segment(id)
        Dim aCon As String = seg.name & "is the perpendicular bisector of " & Me._name
        Dim sp As New SegStepPair
        Dim stepIdOfAccept As Integer = gD.addProofStep(aCon, "Given", "Given", "")
        sp.name = seg.name
        sp.stepId = stepIdOfAccept
        _perpBis.Add(sp)
    End Sub

    ''' <summary>
    ''' Sets the midpoint from a Given step; setMidpoint is the same but takes the reason,
    ''' explanation and uses of a derived step.
    ''' </summary>
    Public Sub setMidpointGiven(ByVal p As String)
        Dim dPlus As String = p & " is the midpoint of " & Me.name
        Dim stepId As Integer = gD.addProofStep(dPlus, "Given", "Given", "")
        midPoint = p
        midStep = stepId
    End Sub

    Public Sub setMidpoint(ByVal p As String, ByVal reason As String, ByVal expl As String, ByVal uses As String)
        Dim dPlus As String = p & " is the midpoint of " & Me.name
        Dim stepId As Integer = gD.addProofStep(dPlus, reason, expl, uses)
        midPoint = p
        midStep = stepId
    End Sub

    Public Sub setBisectorGiven(ByVal id As Integer)
        Dim seg As SegmentStr = topLevel.segment(id)
        Dim aCon As String = seg.name & " bisects " & Me._name
        Dim sp As New SegStepPair
        Dim stepIdOfAccept As Integer = gD.addProofStep(aCon, "Given", "Given", "")
        sp.name = seg.name
        sp.stepId = stepIdOfAccept
        _bis.Add(sp)
    End Sub

    ''' <summary>
    ''' Offers stepId as a proof that segment id bisects this one. It gathers every step already
    ''' stored for that segment name, adds the new one, and keeps the new pair only when
    ''' identifyShortestUses picks it. Otherwise it removes the last proof step from gD and returns
    ''' False. Callers must therefore have just added the step stepId refers to, or an unrelated
    ''' step would be removed.
    ''' </summary>
    Public Function setBisector(ByVal id As Integer, ByVal stepId As String) As Boolean
        Dim seg As SegmentStr = topLevel.segment(id)
        Dim sp As New SegStepPair
        Dim mins As String
        Dim steps As New ArrayList
        sp.name = seg.name
        sp.stepId = stepId
        For Each s As SegStepPair In _bis
            If s.name = seg.name Then
                steps.Add(s.stepId)
            End If
        Next
        steps.Add(stepId)
        mins = identifyShortestUses(steps, topLevel)
        If mins = stepId Then
            _bis.Add(sp)
            Return True
        Else
            topLevel.gD.removeLastProofStep()
            Return False
        End If
    End Function

    ''' <summary>
    ''' Pairs store names, so each name is turned into an id through gD before it is compared with
    ''' id.
    ''' </summary>
    Public Function checkBis(ByVal id As String) As Boolean
        For Each sp As SegStepPair In _bis
            If topLevel.gD.getSegmentId(sp.name) = id Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Skips only an exact repeat of name and step; the same segment with a different step adds
    ''' another entry, and perpBisectorStepMin later chooses among them.
    ''' </summary>
    Public Sub setPerpBisector(ByVal id As Integer, ByVal stepId As String)
        Dim seg As SegmentStr = topLevel.segment(id)
        Dim sp As New SegStepPair
        sp.name = seg.name
        sp.stepId = stepId
        Dim notInsert As Boolean
        For Each s As SegStepPair In _perpBis
            If s.name = seg.name And stepId = s.stepId Then
                notInsert = True
            End If
        Next
        If Not notInsert Then
            _perpBis.Add(sp)
        End If

    End Sub

    Public Sub setParallel(ByVal id As Integer, ByVal stepId As String)
        Dim seg As SegmentStr = topLevel.segment(id)
        Dim sp As New SegStepPair
        sp.name = seg.name
        sp.stepId = stepId
        Dim notInsert As Boolean
        For Each s As SegStepPair In _par
            If s.name = seg.name And stepId = s.stepId Then
                notInsert = True
            End If
        Next
        If Not notInsert Then
            _par.Add(sp)
        End If
    End Sub

    ''' <summary>
    ''' Same duplicate rule as setParallel; the result is True when a new pair was stored.
    ''' </summary>
    Public Function setPerp(ByVal id As Integer, ByVal stepid As String) As Boolean
        Dim seg As SegmentStr = topLevel.segment(id)
        Dim sp As New SegStepPair
        sp.name = seg.name
        sp.stepId = stepid
        Dim notInsert As Boolean
        For Each s As SegStepPair In _per
            If s.name = seg.name And stepid = s.stepId Then
                notInsert = True
            End If
        Next
        If Not notInsert Then
            _per.Add(sp)
        End If
        Return Not notInsert
    End Function

    Public Function checkParallel(ByVal id As String) As Boolean
        For Each sp As SegStepPair In _par
            If topLevel.gD.getSegmentId(sp.name) = id Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Function checkPerp(ByVal id As String) As Boolean
        For Each sp As SegStepPair In _per
            If topLevel.gD.getSegmentId(sp.name) = id Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Function checkPerpBis(ByVal id As String) As Boolean
        For Each sp As SegStepPair In _perpBis
            If topLevel.gD.getSegmentId(sp.name) = id Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Collects the ids of every segment in the drawing whose hasSegment accepts this one, meaning
    ''' this segment lies along it and shares an endpoint with it.
    ''' </summary>
    Public Function getContainedWithinIds() As ArrayList
        Dim addd As New ArrayList
        For Each s As SegmentStr In topLevel.segments
            If s.hasSegment(Me.topLevel.segment(Me.id)) Then
                addd.Add(s.id)
            End If
        Next
        Return addd
    End Function

    ''' <summary>
    ''' Requires one shared endpoint and the other endpoint of seg to be in this segment's interior
    ''' point list. Only the first matching endpoint branch is tested. For example, with this
    ''' segment A,B and inc holding C, seg A,C matches the first branch and C is found, so the
    ''' result is True. A segment never contains itself because equal ids are rejected first.
    ''' </summary>
    Public Function hasSegment(ByVal seg As SegmentStr) As Boolean
        'Return if seg is on this segment without matchin end points (inclusive)
        Dim retVal As Boolean
        If seg.id <> Me.id Then
            If Me.endPoint1 = seg.endPoint1 Then
                If Me.checkIfPointOnSegment(seg.endPoint2) Then
                    retVal = True
                End If
            ElseIf Me.endPoint1 = seg.endPoint2 Then
                If Me.checkIfPointOnSegment(seg.endPoint1) Then
                    retVal = True
                End If
            ElseIf Me.endPoint2 = seg.endPoint1 Then
                If Me.checkIfPointOnSegment(seg.endPoint2) Then
                    retVal = True
                End If
            ElseIf Me.endPoint2 = seg.endPoint2 Then
                If Me.checkIfPointOnSegment(seg.endPoint1) Then
                    retVal = True
                End If
            End If
        End If
        Return retVal
    End Function

    '********************************************Class Proceedures********************************************

    '''<summary>
    ''' Initializes and parses the insertion string (the string that came out of DrawZ)
    ''' </summary>

    Public Sub init(ByVal ins As String)
        ' Keeps the raw string, then strips the "[segment," prefix, every "]" and every "+" before
        ' splitting on commas.
        _str = ins
        Dim parts() As String
        Dim s As String
        Dim i As Integer

        Dim temp As String = ins
        temp = temp.Replace("[segment,", "").Replace("]", "").Replace("+", "")
        parts = temp.Split(",")
        ' The first two fields are the endpoints, kept in input order, while _name puts them in
        ' string order. For example, "[segment,Q,P]" gives _end1 Q, _end2 P and name "_PQ_", so
        ' both orders produce the same name.
        _end1 = parts(0)
        _end2 = parts(1)
        If _end1 > _end2 Then
            _name = "_" & _end2 & _end1 & "_"
        Else
            _name = "_" & _end1 & _end2 & "_"
        End If

        ' Each later field is kind:value or kind:value:stepId. A missing step id becomes -1, which
        ' triggers a new Given proof step for that relation.
        For i = 2 To parts.Length - 1
            s = parts(i)
            Dim val As String
            Dim what As String
            Dim id As Integer

            what = s.Split(":")(0)
            val = s.Split(":")(1)
            If s.Split(":").Length = 3 Then
                ' The third piece is converted to Integer implicitly under Option Strict Off, so
                ' it must be numeric.
                id = s.Split(":")(2)
            Else
                id = -1
            End If
            ' Values are wrapped in underscores to match segment names; inc, mid and end remove
            ' them again below.
            val = "_" & val & "_"

            If what = "con" Then
                Dim d As String
                If id = -1 Then
                    d = val & "@" & Me._name
                    id = gD.addProofStep(d, "Given", "Given", "")
                End If
                ' Hashtable.Add throws if the same congruent value appears twice in one insertion
                ' string.
                _con.Add(val, id)
            ElseIf what = "per" Then
                Dim d As String
                If id = -1 Then
                    d = Me._name & "<PERP>" & val
                    id = gD.addProofStep(d, "Given", "Given", "")
                End If
                _per.Add(makePair(val, id))
            ElseIf what = "bis" Then
                Dim d As String
                If id = -1 Then
                    d = val & "is the bisector of " & Me._name
                    id = gD.addProofStep(d, "Given", "Given", "")
                End If
                _bis.Add(makePair(val, id))
            ElseIf what = "perpbis" Then
                Dim d As String
                If id = -1 Then
                    d = val & "is the perpendicular bisector of " & Me._name
                    id = gD.addProofStep(d, "Given", "Given", "")
                End If
                _perpBis.Add(makePair(val, id))
            ElseIf what = "par" Then
                Dim d As String
                If id = -1 Then
                    d = val & "<PAR>" & Me._name
                    id = gD.addProofStep(d, "Given", "Given", "")
                End If
                _par.Add(makePair(val, id))
            ElseIf what = "inc" Then
                _inc.Add(val.Replace("_", ""))
            ElseIf what = "mid" Then
                val = val.Replace("_", "")
                Me._mid = val
                If id = -1 Then
                    Dim d As String = val & " is the midpoint of " & Me._name
                    id = gD.addProofStep(d, "Given", "Given", "")
                End If
                Me._midStep = id
            ElseIf what = "end" Then
                val = val.Replace("_", "")
                ' An end value is one character of point name followed by coordinates whose commas
                ' were written as semicolons, because commas separate the fields. For example,
                ' "end:A3;4" gives point "A" with location "3,4".
                Dim pt As String = val(0)
                Dim loc As String = val.Substring(1).Replace(";", ",")
                Me.ends.Add(pt, New PointStr(loc))
            End If


        Next
    End Sub

    ''' <summary>
    ''' Takes a bare endpoint pair such as "AB": the first two characters become the endpoints and
    ''' the whole string is wrapped as the name without sorting. topLevel is not set here.
    ''' </summary>
    Public Sub New(ByVal ins As String, ByRef dData As DrawingData)
        gD = dData
        _end1 = ins(0)
        _end2 = ins(1)
        _name = "_" & ins & "_"
    End Sub

    ''' <summary>
    ''' Sets only topLevel and gD; the endpoints, name and relations come from a later init call.
    ''' </summary>
    Public Sub New(ByVal segName As String, ByRef topDraw As DrawingStr, ByRef dData As DrawingData)
        topLevel = topDraw
        gD = dData
    End Sub

    ''' <summary>
    ''' Coordinates of an endpoint by its point name; an unknown name returns Nothing from the
    ''' Hashtable.
    ''' </summary>
    Default Public Property endPointXY(ByVal p As String) As PointStr
        Get
            Return ends(p)
        End Get
        Set(ByVal newVal As PointStr)
            ends(p) = newVal
        End Set
    End Property

    Public ReadOnly Property endPoint1() As String
        Get
            Return _end1
        End Get
    End Property

    Public ReadOnly Property endPoint2() As String
        Get
            Return _end2
        End Get
    End Property


    'A segment may be created by the sum of two or more segments, and that is recorded here
    Public Property segmentSums() As ArrayList
        Get
            Return segmentSumsIds
        End Get
        Set(ByVal newVal As ArrayList)
            segmentSumsIds = newVal
        End Set
    End Property

    'This can be a nontraditional numeric value (such as _2^4), as you'd like to
    ' measure everything only as a unit length from the provided)
    Public Sub addNewMeasure(ByVal val As String, ByVal stepId As Integer, ByVal angles As String, ByVal angleAddition As String)
        If stepId > topLevel.gD._proofSteps.Count - 1 Then
            Dim br As String = ""
        End If
        ' Repeated commas in the angle list collapse to one, and the sequence number is the count
        ' before adding plus one.
        _measure.Add(New MeasureData(val, stepId, angles.Replace(",,", ","), _measure.Count + 1, angleAddition))
    End Sub

    ''' <summary>
    ''' An index at or past the end returns a blank MeasureData instead of throwing.
    ''' </summary>
    Public ReadOnly Property measure(ByVal i As Integer) As MeasureData
        Get
            If i < _measure.Count Then
                Return _measure(i)
            Else
                Return New MeasureData("", "", "", "", "")
            End If
        End Get
    End Property

    Public ReadOnly Property measures() As ArrayList

        Get
            Return _measure
        End Get
    End Property

    ''' <summary>
    ''' Gathers the step ids of every measure whose PolyStr value is equivalent to mes and lets
    ''' identifyShortestUses choose one; stepIds stays empty when nothing matches.
    ''' </summary>
    Public Function findShortestMeasure(ByVal mes As String) As String
        Dim stepIds As New ArrayList
        For Each md As MeasureData In measures
            If md.mval.isEquivalentTo(New PolyStr(mes)) Then
                stepIds.Add(md.stepId)
            End If
        Next
        Dim shortest As String = identifyShortestUses(stepIds, topLevel)
        Return shortest
    End Function


    'The reflexive step proves that this segmentstr is actually this segmentstr (i.e. _35_ is _35_ )
    Public Property reflexiveStep() As String
        Get
            Return _refStep
        End Get
        Set(ByVal newVal As String)
            _refStep = newVal
        End Set
    End Property


    ''' <summary>
    ''' Direction in degrees from pivot to the other endpoint, in the range -180 to 180, with y
    ''' flipped so that angles grow upward. Atan covers only the right half-plane, so when the start
    ''' lies right of the end, PI is subtracted and the result is wrapped. For example, pivot (0,0)
    ''' and other (-1,-1) gives changeX -1 and changeY 1. Atan gives -45 degrees, which becomes -225
    ''' after the PI subtraction and 135 after wrapping. A vertical segment divides by zero into
    ''' Single infinity, and Atan turns that into plus or minus 90.
    ''' </summary>
    Public ReadOnly Property approxAngle(ByVal pivot As String) As Single
        Get

            Dim endd As String
            Dim startt As String
            If endPoint1 = pivot Then
                endd = endPoint2
                startt = endPoint1
            Else
                endd = endPoint1
                startt = endPoint2
            End If

            Dim changeX As Single = CSng(Me.endPointXY(endd).x.str) - CSng(Me.endPointXY(startt).x.str)
            Dim changeY As Single = -1 * (CSng(Me.endPointXY(endd).y.str) - CSng(Me.endPointXY(startt).y.str))
            Dim a As Single = System.Math.Atan(changeY / changeX)

            If CSng(Me.endPointXY(startt).x.str) > CSng(Me.endPointXY(endd).x.str) Then
                a = a - Math.PI
            End If

            If a < -Math.PI Then
                a = a + 2 * Math.PI
            End If

            If a > Math.PI Then
                a = a - 2 * Math.PI
            End If

            a = a * 180 / Math.PI

            Return a
        End Get
    End Property

    Public ReadOnly Property approxParallel(ByVal id As String) As Boolean
        Get
            Dim thisAngle As Single = Me.approxAngle(endPoint1)
            ' The other segment is measured from its endPoint2, so its direction may be reversed;
            ' the 180 test below makes that harmless.
            Dim compAngle As Single = Me.topLevel.segment(id).approxAngle(Me.topLevel.segment(id).endPoint2)
            'they are parallel
            Dim diff As Single = System.Math.Abs(thisAngle - compAngle)
            ' Accepts directions within 5 degrees, nearly opposite directions, or directions split
            ' by the wrap at plus or minus 180. For example, 10 and -172 differ by 182, which is
            ' within 5 of 180. Likewise 178 and -179 differ by 357, which is above 355.
            If diff < 5 Or System.Math.Abs(diff - 180) < 5 Or diff > 355 Then
                Return True
            End If
            Return False
        End Get
    End Property

    Public Property name() As String
        Get
            Return _name
        End Get
        Set(ByVal newVal As String)
            _name = newVal
        End Set
    End Property

    Public ReadOnly Property nameMes() As String
        Get
            Return _name.Replace("_", "")
        End Get
    End Property

    ''' <summary>
    ''' Finds the step ids stored for segment id in the parallel list and lets identifyShortestUses
    ''' pick the one to cite. perpStepMin, bisectorStepMin and perpBisectorStepMin follow the same
    ''' pattern on their own lists.
    ''' </summary>
    Public Function parallelStepMin(ByVal id As String) As String
        Dim steps As New ArrayList
        For Each s As SegStepPair In _par
            If topLevel.segment(id).name = s.name Then
                steps.Add(s.stepId)
            End If
        Next
        Return identifyShortestUses(steps, topLevel)
    End Function

    Public Function perpStepMin(ByVal id As String) As String
        Dim steps As New ArrayList
        For Each s As SegStepPair In _per
            If topLevel.segment(id).name = s.name Then
                steps.Add(s.stepId)
            End If
        Next
        Return identifyShortestUses(steps, topLevel)
    End Function

    Public Function bisectorStepMin(ByVal id As String) As String
        Dim steps As New ArrayList
        For Each s As SegStepPair In _bis
            If topLevel.segment(id).name = s.name Then
                steps.Add(s.stepId)
            End If
        Next
        Return identifyShortestUses(steps, topLevel)
    End Function

    Public ReadOnly Property biSector() As ArrayList
        Get
            Return _bis
        End Get
    End Property

    Public Function perpBisectorStepMin(ByVal id As String) As String
        Dim steps As New ArrayList
        For Each s As SegStepPair In _perpBis
            If topLevel.segment(id).name = s.name Then
                steps.Add(s.stepId)
            End If
        Next
        Return identifyShortestUses(steps, topLevel)
    End Function

    Public Function parallelTo() As ArrayList
        Return _par
    End Function

    Public Function perpBiSector() As ArrayList
        Return _perpBis
    End Function

    Public Property midPoint() As String
        Get
            Return _mid
        End Get
        Set(ByVal newVal As String)
            _mid = newVal
        End Set
    End Property

    Public Property midStep() As String
        Get
            Return _midStep
        End Get
        Set(ByVal NewVal As String)
            _midStep = NewVal
        End Set
    End Property

    ''' <summary>
    ''' True when an endpoint of either segment is in the other's interior point list, or when both
    ''' lists share a point. A shared endpoint alone does not count. The function name acts as the
    ''' result variable and starts False.
    ''' </summary>
    Public Function insersectsWithNoEndPoints(ByVal segId As String) As Boolean
        Dim b As SegmentStr = Me.topLevel.segment(segId)
        For Each s As String In Me.includesPoints
            If s = b.endPoint2 Or s = b.endPoint1 Then
                insersectsWithNoEndPoints = True
            End If
        Next
        For Each s As String In b.includesPoints
            If s = Me.endPoint2 Or s = Me.endPoint1 Then
                insersectsWithNoEndPoints = True
            End If
        Next
        For Each k As String In b.includesPoints
            For Each t As String In includesPoints
                If k = t Then
                    Return True
                End If
            Next
        Next
        Return insersectsWithNoEndPoints
    End Function

    Public Function insersectsWith(ByVal segId As String) As Boolean
        Dim b As SegmentStr = Me.topLevel.segment(segId)

        ' Unlike insersectsWithNoEndPoints, any shared endpoint counts; these two tests cover all
        ' four endpoint pairings.
        If b.endPoint1 = Me.endPoint1 Or b.endPoint2 = Me.endPoint2 Then
            insersectsWith = True
        ElseIf b.endPoint1 = Me.endPoint2 Or b.endPoint2 = Me.endPoint1 Then
            insersectsWith = True
        End If
        For Each s As String In Me.includesPoints
            If s = b.endPoint2 Or s = b.endPoint1 Then
                insersectsWith = True
            End If
        Next
        For Each s As String In b.includesPoints
            If s = Me.endPoint2 Or s = Me.endPoint1 Then
                insersectsWith = True
            End If
        Next
        For Each k As String In b.includesPoints
            For Each t As String In includesPoints
                If k = t Then
                    Return True
                End If
            Next
        Next
        Return insersectsWith
    End Function

    Public Function getMidPointStep() As Integer
        Return _midStep
    End Function

    Private Function makePair(ByVal n As String, ByVal stepId As Integer) As SegStepPair
        Dim sp As New SegStepPair
        sp.name = n
        sp.stepId = stepId
        Return sp
    End Function

    Public Function congruentTo() As Hashtable
        Return _con
    End Function

    ''' <summary>
    ''' Keys are segment names, so each key is turned into an id through gD before it is compared
    ''' with conId.
    ''' </summary>
    Public Function checkCongruent(ByVal conId As String) As Boolean
        Dim temp As String
        For Each temp In _con.Keys
            If conId = gD.getSegmentId(temp) Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Function perpTo() As ArrayList
        Return _per
    End Function
    Public ReadOnly Property includesPoints() As ArrayList
        Get
            Return _inc
        End Get
    End Property

    ''' <summary>
    ''' Skips points already listed so the interior list holds each point once.
    ''' </summary>
    Public Sub addPoint(ByVal p As String)
        If Not _inc.Contains(p) Then
            _inc.Add(p)
        End If
    End Sub

    Public Function checkIfPointOnSegment(ByVal p As String) As Boolean
        Dim temp As String
        For Each temp In _inc
            If temp = p Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Compares endpoints in stored order, so segments A,B and B,A differ here; the String overload
    ''' accepts either order.
    ''' </summary>
    Public Function isSameSegment(ByVal seg As SegmentStr) As Boolean
        If Me.endPoint1 = seg.endPoint1 And Me.endPoint2 = seg.endPoint2 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function isSameSegment(ByVal seg As String) As Boolean
        seg = seg.Replace("_", "")
        ' For example, "_BA_" becomes "BA" and matches a segment with endpoints A,B through the
        ' reversed concatenation.
        If Me.endPoint1 & Me.endPoint2 = seg Or Me.endPoint2 & Me.endPoint1 = seg Then
            Return True
        Else
            Return False
        End If
    End Function

    'If it is mesured then it is congruent to itself
    Public Function getCongruentStep(ByVal id As String) As Integer
        ' Looks the step up by the other segment's name. A missing key returns Nothing, which
        ' converts to 0, so the -1 set first is always replaced.
        Dim stepId As Integer = -1
        stepId = _con(topLevel.segment(id).name)
        Return stepId
    End Function


    ''' <summary>
    ''' Records that segment id is congruent to this one at stepId and returns True when stepId is
    ''' the value stored. A stepId of 0 stores nothing and returns False. The topLevel parameter
    ''' hides the field of the same name.
    ''' </summary>
    Public Function setCongruent(ByVal id As String, ByVal stepId As Integer, ByRef topLevel As DrawingStr) As Boolean
        'bool stepId should only be 0 when it is def being input into the hashtable
        Dim inserted As Boolean = False
        Dim problem As Boolean = False
        If stepId = 0 Then

        Else
            Dim s As String
            Dim al As New ArrayList
            For Each s In _con.Keys
                al.Add(s)
            Next
            Dim d As String = topLevel.segment(id).name
            ' If the name already has a step, identifyShortestUses chooses between the old and new
            ' ids and the winner is stored. For example, with "_AB_" at 12 and a new step 5, the
            ' entry becomes 5 and True is returned only if "5" is chosen.
            For Each t As String In al
                If d = t Then
                    Dim whoCares As New ArrayList
                    'if line already has a congruence in the hashtable
                    whoCares.Add(_con(t))
                    whoCares.Add(stepId)
                    Dim thisStep As String = identifyShortestUses(whoCares, topLevel)
                    _con(d) = thisStep
                    If thisStep = stepId Then
                        problem = True
                    End If
                    inserted = True
                End If
            Next

            'if not already congruent, just add it.
            If inserted <> True Then
                _con.Add(d, stepId)
                problem = True
            End If
        End If
        Return problem
    End Function

    Public Sub setCongruentGiven(ByVal id As String)
        Dim PSId As Integer
        ' Adds a Given step for "this@other" and stores it through setCongruent on this segment
        ' only.
        PSId = topLevel.gD.addProofStep(Me.name & "@" & topLevel.segment(id).name, "Given", "Given", "")
        Me.setCongruent(id, PSId, topLevel)
    End Sub

    Public Property id() As String
        Get
            Return _id
        End Get
        Set(ByVal newVal As String)
            _id = newVal
        End Set
    End Property
    'begin test code
    Public Property reason() As ProofStep
        Get
            Return _reason
        End Get
        Set(ByVal NewVal As ProofStep)
            _reason = NewVal
        End Set
    End Property
    'end test code
End Class
