''' <summary>
''' Holds one angle of a geometry drawing for a proof builder: its three-letter name, the facts
''' known about it, and the proof step behind each fact. The facts are congruences, right-angle
''' status, bisectors, measures, equations and related angles such as linear, straight,
''' complementary, opposite, alternate and corresponding. init parses a bracketed spec string and
''' asks the shared DrawingData to add Given steps. Callers then add derived facts together with
''' their step ids. When one fact arrives by more than one step, identifyShortestUses chooses which
''' step is kept. The sides and ray directions are derived from the name and looked up lazily
''' through topDraw and gd, and a set of per-angle counters lets callers skip pairwise checks that
''' were already done.
''' </summary>
Public Class AngleStr
    Inherits algebra2Solved06.GeomOperBase
    ''' <summary>
    ''' The raw spec string exactly as it was passed to init.
    ''' </summary>
    Private _str As String
    ''' <summary>
    ''' Maps the name of each congruent angle to the step that shows the congruence; a spec entry
    ''' with no step stores -1.
    ''' </summary>
    Private _con As New Hashtable()  'Congruency
    Private _name As String
    Private _id As String
    ''' <summary>
    ''' SegStepPair entries keyed by segment name; one segment can appear with several different
    ''' steps.
    ''' </summary>
    Private _bis As New ArrayList  'Angle bisection
    ''' <summary>
    ''' Proof step that makes this a right angle; -1 means the angle is not known to be right, which
    ''' is what isRight tests.
    ''' </summary>
    Private _isRightStep As Integer = -1
    Private gd As DrawingData
    ''' <summary>
    ''' An empty string means there is no opposite angle, and hasOpposite relies on that.
    ''' </summary>
    Private _oppAngle As String = ""
    Private _oppAngleStep As String

    Private _sameAngle As New ArrayList  'Does this angle share a letter with another, meaning that they can stack hypotenuses?

    ''' <summary>
    ''' The drawing that owns every angle and segment. side1, side2, congruent and the step pickers
    ''' read through it, so it must be set before they are used; the name-only constructor leaves it
    ''' unset.
    ''' </summary>
    Public topDraw As algebra2Solved06.DrawingStr

    Public _altIntAngle As String
    Public _altIntAngleStep As String
    Public _altExtAngle As String
    Public _altExtAngleStep As String
    ''' <summary>
    ''' MeasureData entries for this angle. addNewMeasure keeps at most one entry for each
    ''' equivalent value that it adds.
    ''' </summary>
    Private _measure As New ArrayList

    Private _side1 As algebra2Solved06.SegmentStr
    Private _side2 As algebra2Solved06.SegmentStr

    ''' <summary>
    ''' Directions of the two sides as seen from the pivot; they are recomputed on every read of
    ''' ang1 and ang2.
    ''' </summary>
    Private _ang1, _ang2 As Single

    ''' <summary>
    ''' These hold AltIntExtData entries (angle id plus step); of the three lists, only the
    ''' corresponding list rejects a repeated angle id.
    ''' </summary>
    Private _altIntAngles As New ArrayList
    Private _altExtAngles As New ArrayList
    Private _corrAngles As New ArrayList
    ''' <summary>
    ''' IdStepPair entries for angles that form a straight angle with this one; checkStraightAngle,
    ''' checkSuppAngle and getSuppStep all read this list.
    ''' </summary>
    Private _straightAnglePair As New ArrayList
    Private _didRightMes As Boolean
    Private _compAnglePair As New ArrayList
    Private _didPerp As Boolean
    'Counters so that these checks are only done once
    Private _didSuppCheck As New System.Collections.Hashtable
    Private _measSumCheck As New System.Collections.Hashtable
    Private _transitiveCheck As New System.Collections.Hashtable
    Private _didSuppMes As New System.Collections.Hashtable
    Private _congMeasCheck As New System.Collections.Hashtable
    ''' <summary>
    ''' Unlike the other lists, this one is Nothing until angleSums is assigned.
    ''' </summary>
    Private angleSumIds As ArrayList
    Private _eqMeasCheck As New System.Collections.Hashtable 'Are these two angles in the same equation?
    Private anglesSumToCreate As New ArrayList
    Private mesEquations As New ArrayList
    Private linearPair As New ArrayList
    ''' <summary>
    ''' CongruentMeasuresDoneData records, searched by checkCongruentMeasureDone.
    ''' </summary>
    Private congMeasureDone As New ArrayList
    Private simpCongMeasure As New Hashtable


    ''' <summary>
    ''' Passes -1 as the id to init, which forwards it to addNewMeasure for a val entry.
    ''' </summary>
    Public Sub New(ByVal ins As String, ByRef gData As DrawingData, ByRef topLevel As DrawingStr)
        gd = gData
        topDraw = topLevel
        init(ins, -1)
    End Sub


    ''' <summary>
    ''' Sets only gd and the name; no facts are parsed and topDraw is not assigned.
    ''' </summary>
    Public Sub New(ByVal angName As String, ByRef gData As DrawingData, Optional ByVal i As Integer = 0)
        gd = gData

        _name = "<ANGLE>" + angName
    End Sub

    ''' <summary>
    ''' Example: for the spec "[angle,A,B,C,val:30]" the name becomes "&lt;ANGLE&gt;ABC", and a
    ''' Given step "m&lt;ANGLE&gt;ABC=30" is added and stored as a measure.
    ''' </summary>
    Public Sub init(ByVal ins As String, ByVal id As Integer)
        _str = ins

        Dim temp As String = ins
        ' Strips the tag and the closing bracket, leaving a comma list such as "A,B,C,val:30".
        temp = temp.Replace("[angle,", "").Replace("]", "")

        Dim parts() As String
        parts = temp.Split(",")
        ' The first three fields are the points in the order side point, pivot, side point. Any
        ' "+" signs are removed from the name.
        _name = "<ANGLE>" + parts(0) + parts(1) + parts(2)
        _name = _name.Replace("+", "")
        ' Each later field has the form key:value or key:value:step. The value part is required
        ' because index 1 of the split is always read, and a step that is not a number fails the
        ' Integer conversion.
        For i As Integer = 3 To parts.Length - 1
            Dim op As String = parts(i)
            Dim pt As String = op.Split(":")(0)
            Dim vl As String = op.Split(":")(1)
            Dim stp As Integer
            If op.Split(":").Length = 3 Then
                stp = op.Split(":")(2)
            Else
                stp = -1
            End If

            pt = pt.Replace("+", "")

            ' For a con entry, the value is the other angle's name.
            If pt = "con" Then
                _con.Add(vl, stp)
            ElseIf pt = "right" Then
                ' A right entry that has no step of its own becomes a new Given step.
                If stp = -1 Then
                    Dim step1 As String = _name + " is a right angle."
                    stp = gd.addProofStep(step1, "Given", "Given", "")
                End If
                _isRightStep = stp
            ElseIf pt = "val" Then
                ' A val entry always gets a fresh Given step, even when the spec supplies one, and
                ' that step is then offered to addNewMeasure.
                stp = gd.addProofStep("m" + _name + "=" + vl, "Given", "Given", "")
                addNewMeasure(vl, stp, id, "m" + name)
            End If

        Next

    End Sub

    Public Property angleSums() As ArrayList
        Get
            Return angleSumIds
        End Get
        Set(ByVal Value As ArrayList)
            angleSumIds = Value
        End Set
    End Property
    ''' <summary>
    ''' Gathers the step of every stored measure whose value is equivalent to mes as a PolyStr, then
    ''' lets identifyShortestUses choose one of those steps.
    ''' </summary>
    Public Function findShortestMeasure(ByVal mes As String) As String
        Dim meStps As New ArrayList
        For Each md As MeasureData In measures
            If md.mval.isEquivalentTo(New PolyStr(mes)) Then meStps.Add(md.stepId)
        Next

        Dim fin As String = identifyShortestUses(meStps, topDraw)
        Return fin

    End Function
    ''' <summary>
    ''' When this is true, name returns only the pivot letter (for ABC, "&lt;ANGLE&gt;B").
    ''' pivotPoint, leftPoint and rightPoint still read the full _name.
    ''' </summary>
    Private _useSingleLetter As Boolean
    Public Property useSingleLetter() As Boolean
        Get
            Return _useSingleLetter
        End Get
        Set(ByVal Value As Boolean)
            _useSingleLetter = Value
        End Set
    End Property

    ''' <summary>
    ''' Stores each partner id only once; isLinearPair is a plain membership test.
    ''' </summary>
    Public Function addLinearPair(ByVal aid As String)
        If Not linearPair.Contains(aid) Then linearPair.Add(aid)
    End Function

    Public Function isLinearPair(ByVal aid As String)
        If linearPair.Contains(aid) Then Return True Else Return False

    End Function

    Public Function equations() As ArrayList
        Return mesEquations
    End Function
    ''' <summary>
    ''' Skips an equation whose equivalent form is already stored, so the step stored first for that
    ''' equation is kept.
    ''' </summary>
    Public Function addEquation(ByVal equation As String, ByVal stepId As String)
        Dim eq As New EquationStr(equation)
        Dim present As Boolean
        For Each eq1 As MeasureEquation In mesEquations
            Dim eqe As New EquationStr(eq1.equation)
            If eqe.isEquivalentTo(eq) Then present = True
        Next
        If Not present Then mesEquations.Add(New MeasureEquation(equation, stepId))

    End Function

    ''' <summary>
    ''' The y difference is taken as pivot minus point, so upward counts as positive when y grows
    ''' downward. A vertical ray makes rep zero, and Atan2 then gives 90 or -90 degrees.
    ''' </summary>
    Public Function getAngle(ByVal point As String) As Single
        'This is a directional angle that takes the first point as the beginning of the ray and hence 0 degrees
        Dim rep, op As Double
        ' Uses side1 when the point ends it; any other point is treated as lying on side2.
        If side1.endPoint1 = point Or side1.endPoint2 = point Then
            rep = CSng(CDbl(side1(point).x.str) - CSng(side1(pivotPoint).x.str))
            op = CSng(side2(pivotPoint).y.str) - CSng(side1(point).y.str)
        Else
            rep = CSng(side2(point).x.str) - CSng(side2(pivotPoint).x.str)
            op = CSng(side2(pivotPoint).y.str) - CSng(side2(point).y.str)
        End If
        ' Example: with the pivot at (0,0) and the point at (10,-10), rep is 10 and op is 10,
        ' giving 45 degrees. A point at (-10,0) gives 180.
        Dim ang As Single = System.Math.Atan2(op, rep)
        If ang < -Math.PI Then ang = ang + 2 * Math.PI
        If ang > Math.PI Then ang = ang - 2 * Math.PI
        ang = ang * 180 / Math.PI

        Return ang
    End Function

    ''' <summary>
    ''' Passes on whichever endpoint of the side is not the pivot.
    ''' </summary>
    Public Function getAngle(ByVal side As SegmentStr) As Single
        If side.endPoint1 = pivotPoint Then
            Return getAngle(side.endPoint2)
        Else
            Return getAngle(side.endPoint1)
        End If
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
    ''' Shadows the base member so that useSingleLetter can shorten the displayed name.
    ''' </summary>
    Public Shadows Property name() As String
        Get
            If _useSingleLetter Then
                Return "<ANGLE>" + pivotPoint
            Else
                Return _name
            End If
        End Get
        Set(ByVal Value As String)
            _name = Value
        End Set
    End Property
    Public ReadOnly Property isRight() As Boolean
        Get
            If _isRightStep >= 0 Then Return True Else Return False
        End Get
    End Property
    Public Property didRightMeasure() As Boolean
        Get
            Return _didRightMes
        End Get
        Set(ByVal Value As Boolean)
            _didRightMes = Value
        End Set
    End Property
    Public Property didPerp() As Boolean
        Get
            Return _didPerp
        End Get
        Set(ByVal Value As Boolean)
            _didPerp = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads the direction afresh from side1 on every access, so it follows any change to the
    ''' segment.
    ''' </summary>
    Public ReadOnly Property ang1() As Single
        Get
            _ang1 = side1.approxAngle(pivotPoint)

            Return _ang1
        End Get
    End Property
    Public ReadOnly Property ang2() As Single
        Get
            _ang2 = side2.approxAngle(pivotPoint)

            Return _ang2
        End Get
    End Property

    Public Sub addCongruentMeasuresDone(ByVal done As CongruentMeasuresDoneData)
        congMeasureDone.Add(done)
    End Sub

    ''' <summary>
    ''' Returns True only when angle id and both measure ids all match one stored record.
    ''' </summary>
    Public Function checkCongruentMeasureDone(ByVal angId As String, ByVal cAngleMesId As String, ByVal angMesId As String)
        For Each cm As CongruentMeasuresDoneData In congMeasureDone
            If cm.angId = angId And cm.cAngleMesId = cAngleMesId And cm.angMes = angMesId Then Return True
        Next
        Return False

    End Function

    Public Function angIsInBetween(ByVal ang As Single) As Boolean

        ' Both side directions and ang are moved into the range 0..360 and rounded to whole
        ' degrees, so a direction of -90 becomes 270.
        Dim ang1n, ang2n As Single
        If ang1 < 0 Then ang1n = 360 + ang1 Else ang1n = ang1
        If ang2 < 0 Then ang2n = 360 + ang2 Else ang2n = ang2
        If ang < 0 Then ang = 360 + ang
        ang1n = Math.Round(ang1n, 0)
        ang2n = Math.Round(ang2n, 0)
        ang = Math.Round(ang, 0)
        ' When the sides are less than 180 apart, the interior is the plain range between them.
        ' Exact matches with either side are excluded.
        If Math.Abs(ang1n - ang2n) < 180 Then
            If ang > ang1n And ang < ang2n Then Return True
            If ang > ang2n And ang < ang1n Then Return True
        Else
            If (ang1n > 180 And ang1n < 360) And (ang2n > 0 And ang2n < 180) Then
                If ang < 360 And ang > ang1n Or (ang < ang2n And ang > 0) Then Return True

            End If
            If (ang2n > 180 And ang2n < 360) And (ang1n > 0 And ang1n < 180) Then
                If ang < 360 And ang > ang2n Or ang < ang1n And ang > 0 Then Return True

            End If

        End If
        Return False

    End Function


    ''' <summary>
    ''' Adds the id only if it is not already recorded.
    ''' </summary>
    Public Function addSameAngle(ByVal id As String) As ArrayList

        If Not _sameAngle.Contains(id) Then _sameAngle.Add(id)

    End Function

    Public ReadOnly Property sameAngle() As ArrayList
        Get
            Return _sameAngle
        End Get
    End Property

    ''' <summary>
    ''' Default indexer, so writing anAngle(aId) tests whether aId was recorded by addSameAngle.
    ''' </summary>
    Default Public ReadOnly Property isSameAngle(ByVal aId As String) As Boolean
        Get
            If _sameAngle.Contains(aId) Then Return True Else Return False
        End Get
    End Property
    ''' <summary>
    ''' ORs the result of every stored measure onto the implicit False of the function result. It is
    ''' True if any measure includes checkId, and False when there are no measures.
    ''' </summary>
    Public Function hasAngle(ByVal checkId As Integer) As Boolean
        For Each md As MeasureData In measures
            hasAngle = hasAngle Or md.hasAngle(checkId)
        Next

    End Function

    ''' <summary>
    ''' Works the same way as hasAngle, but matches a whole list of angles.
    ''' </summary>
    Public Function hasAngleSet(ByVal angleList As String) As Boolean
        For Each md As MeasureData In measures
            hasAngleSet = hasAngleSet Or md.hasAngleSet(angleList)

        Next


    End Function

    Public ReadOnly Property straightAnglePair() As ArrayList
        Get
            Return _straightAnglePair
        End Get
    End Property

    Public Function checkStraightAngle(ByVal aid As String) As Boolean
        For Each p As IdStepPair In _straightAnglePair
            If p.id = aid Then checkStraightAngle = True
        Next
    End Function

    ''' <summary>
    ''' Only the first step recorded for an aid is kept: any existing entry with the same aid,
    ''' whatever its step, marks the new one as present.
    ''' </summary>
    Public Sub addStraightAngle(ByVal aid As String, ByVal stepId As String)
        Dim present As Boolean = False
        For Each p As IdStepPair In _straightAnglePair
            If p.stepId = stepId And p.id = aid Then
                present = True

            End If
            If p.id = aid Then
                present = True
            End If

        Next
        If Not present Then
            Dim p As New IdStepPair
            p.id = aid
            p.stepId = stepId
            _straightAnglePair.Add(p)
        End If
    End Sub

    ''' <summary>
    ''' Keeps one entry per aid, following the same rule as addStraightAngle.
    ''' </summary>
    Public Sub addCompAngle(ByVal aid As String, ByVal stepId As String)
        Dim present As Boolean = False
        For Each p As IdStepPair In _compAnglePair
            If p.stepId = stepId And p.id = aid Then
                present = True

            End If
            If p.id = aid Then
                present = True
            End If

        Next
        If Not present Then
            Dim p As New IdStepPair
            p.id = aid
            p.stepId = stepId
            _compAnglePair.Add(p)
        End If

    End Sub

    Public Function checkCompAngle(ByVal aid As String) As Boolean

        For Each p As IdStepPair In _compAnglePair
            If p.id = aid Then checkCompAngle = True
        Next
    End Function

    ''' <summary>
    ''' Reads the same list as checkStraightAngle, so the two return the same answer.
    ''' </summary>
    Public Function checkSuppAngle(ByVal aid As String) As Boolean
        For Each p As IdStepPair In _straightAnglePair
            If p.id = aid Then checkSuppAngle = True
        Next
    End Function

    ''' <summary>
    ''' Collects the steps stored for aid and lets identifyShortestUses choose. Because addCompAngle
    ''' keeps one entry per aid, the list holds at most one step.
    ''' </summary>
    Public Function getCompStep(ByVal aid As String) As String
        Dim ids As New ArrayList
        For Each p As IdStepPair In _compAnglePair
            If p.id = aid Then
                ids.Add(p.stepId)
            End If
        Next
        Dim acStep As String = identifyShortestUses(ids, topDraw)
        Return acStep
    End Function
    Public Function getSuppStep(ByVal aid As String) As String

        Dim ids As New ArrayList
        For Each p As IdStepPair In _straightAnglePair
            If p.id = aid Then
                ids.Add(p.stepId)
            End If
        Next
        Dim acStep As String = identifyShortestUses(ids, topDraw)
        Return acStep
    End Function

    ''' <summary>
    ''' Stores the new step through the drawing's angle registry under this angle's id, so id must
    ''' be set and registered with topDraw.
    ''' </summary>
    Public Sub setRightAngleGiven()
        Dim acStep As String = topDraw.gD.addProofStep(name + " is a right angle.", "Given", "Given", "")
        topDraw.angle(id).isRightStep = acStep

    End Sub

    ''' <summary>
    ''' Adds a new Given step and a new entry on every call. The sentence uses _name, so
    ''' useSingleLetter does not affect it.
    ''' </summary>
    Public Sub setBisectorGiven(ByVal id As Integer)
        Dim bisSeg As SegmentStr = topDraw.segment(id)
        Dim sentence As String = bisSeg.name + " bisects " + Me._name
        Dim acStep As Integer = gd.addProofStep(sentence, "Given", "Given", "")
        Dim sub0 As New SegStepPair
        sub0.name = bisSeg.name
        sub0.stepId = acStep
        _bis.Add(sub0)

    End Sub

    ''' <summary>
    ''' Skips only an exact repeat of both segment name and step, so one segment can gather several
    ''' steps for bisectorStepMin to choose from.
    ''' </summary>
    Public Sub setBisector(ByVal id As Integer, ByVal stepId As String)
        Dim bisSeg As SegmentStr = topDraw.segment(id)

        Dim sub0 As New SegStepPair
        sub0.name = bisSeg.name
        sub0.stepId = stepId
        Dim present As Boolean
        For Each p As SegStepPair In _bis
            If p.name = bisSeg.name And stepId = p.stepId Then present = True

        Next
        If Not present Then _bis.Add(sub0)

    End Sub

    ''' <summary>
    ''' Matches by the segment's name as looked up through topDraw, and returns the default False
    ''' when nothing matches.
    ''' </summary>
    Public Function checkBis(ByVal id As String) As Boolean
        For Each p As SegStepPair In _bis
            If topDraw.segment(id).name = p.name Then Return True

        Next
    End Function

    Public Function supplementCheckCount(ByVal aid As String) As Integer
        If _didSuppCheck(aid) Is Nothing Then Return 0 Else Return _didSuppCheck(aid)
    End Function

    Public Function addSuppCheck(ByVal aid As String, ByVal measC As Integer)
        If _didSuppCheck.ContainsKey(aid) Then _didSuppCheck(aid) = measC Else _didSuppCheck.Add(aid, measC)
    End Function

    Public Function measureSumCheck(ByVal aid As String) As Integer
        If _measSumCheck(aid) Is Nothing Then Return 0 Else Return _measSumCheck(aid)

    End Function

    Public Function addTransitive(ByVal aid As String, ByVal measC As Integer)
        If _transitiveCheck.ContainsKey(aid) Then _transitiveCheck(aid) = measC Else _transitiveCheck.Add(aid, measC)

    End Function
    Public Function transitiveCheck(ByVal aid As String) As Integer
        If _transitiveCheck(aid) Is Nothing Then Return 0 Else Return _transitiveCheck(aid)
    End Function

    ''' <summary>
    ''' Adds a new entry; unlike the other counter setters, it does not overwrite an existing one.
    ''' </summary>
    Public Function addMeasureSum(ByVal aid As String, ByVal measC As Integer)
        _measSumCheck.Add(aid, measC)

    End Function

    Public Function eqMeasCheck(ByVal aid As String) As Integer
        If _eqMeasCheck(aid) Is Nothing Then Return 0 Else Return _eqMeasCheck(aid)
    End Function
    Public Function addEqMeasureCheck(ByVal aid As String, ByVal measC As Integer)
        If _eqMeasCheck.ContainsKey(aid) Then _eqMeasCheck(aid) = measC Else _eqMeasCheck.Add(aid, measC)

    End Function

    Public Function congMeasCheck(ByVal aid As String) As Integer
        If _congMeasCheck(aid) Is Nothing Then Return 0 Else Return _congMeasCheck(aid)
    End Function
    Public Function addCongMeasureCheck(ByVal aid As String, ByVal measC As Integer)
        If _congMeasCheck.ContainsKey(aid) Then _congMeasCheck(aid) = measC Else _congMeasCheck.Add(aid, measC)

    End Function

    Public Function simpCongMeasCheck(ByVal aid As String) As Integer
        If simpCongMeasure(aid) Is Nothing Then Return 0 Else Return simpCongMeasure(aid)
    End Function
    Public Function addSimpCongMeasCheck(ByVal aid As String, ByVal measC As Integer)
        If simpCongMeasure.ContainsKey(aid) Then simpCongMeasure(aid) = measC Else simpCongMeasure.Add(aid, measC)

    End Function

    Public Function suppMeasCheck(ByVal aid As String) As Integer
        If _didSuppMes(aid) Is Nothing Then Return 0 Else Return _didSuppMes(aid)
    End Function
    Public Function addSuppMeasureCheck(ByVal aid As String, ByVal measC As Integer)
        If _didSuppMes.ContainsKey(aid) Then _didSuppMes(aid) = measC Else _didSuppMes.Add(aid, measC)

    End Function

    ''' <summary>
    ''' An empty val is ignored. Otherwise the new step competes with the steps of every stored
    ''' measure that has an equivalent value.
    ''' </summary>
    Public Sub addNewMeasure(ByVal val As String, ByVal stepId As Integer, ByVal angles As String, ByVal angleAddition As String)
        If val <> "" Then
            Dim meStp As New ArrayList
            Dim meId As New ArrayList
            For Each md As MeasureData In _measure
                If md.mval.isEquivalentTo(New PolyStr(val)) Then
                    meStp.Add(md.stepId)
                    meId.Add(md.id)
                End If
            Next

            meStp.Add(stepId)
            Dim fstp As String = identifyShortestUses(meStp, topDraw)
            ' The equivalent older entries are removed and the new one appended only if the new
            ' step wins; otherwise the list is left unchanged. Example: with 30 stored at step 4
            ' and 30 arriving at step 9, the step-4 entry is replaced only if identifyShortestUses
            ' returns 9.
            If CDbl(fstp) = stepId Then

                Dim newMeas As New ArrayList
                For Each md As MeasureData In _measure
                    If Not meId.Contains(md.id) Then
                        newMeas.Add(md)

                    End If
                Next
                ' The id is one more than the count before any removal, and ",," in the angle list
                ' is collapsed to ",".
                newMeas.Add(New MeasureData(val, stepId, angles.Replace(",,", ","), _measure.Count + 1, angleAddition))
                _measure = newMeas.Clone
            End If


        End If

    End Sub
    Public ReadOnly Property measure(ByVal i As Integer) As MeasureData
        Get
            ' An index past the end returns an empty MeasureData instead of failing.
            If i < _measure.Count Then Return _measure(i) Else Return New MeasureData("", "")
        End Get
    End Property

    Public ReadOnly Property measures() As ArrayList
        Get
            Return _measure

        End Get
    End Property

    Public ReadOnly Property hasOpposite() As Boolean
        Get
            If _oppAngle <> "" Then Return True Else Return False
        End Get
    End Property
    Public ReadOnly Property hasAltInt() As Boolean
        Get
            If altIntAngles.Count > 0 Then Return True Else Return False
        End Get
    End Property
    Public ReadOnly Property hasAltExt() As Boolean
        Get
            If altExtAngles.Count > 0 Then Return True Else Return False
        End Get
    End Property
    Public ReadOnly Property hasCorresponding() As Boolean
        Get
            If corrAngles.Count > 0 Then Return True Else Return False
        End Get
    End Property

    Public Property oppAngle() As String
        Get
            Return _oppAngle
        End Get
        Set(ByVal Value As String)
            _oppAngle = Value

        End Set
    End Property
    Public Property oppAngleStep() As String
        Get
            Return _oppAngleStep
        End Get
        Set(ByVal Value As String)
            _oppAngleStep = Value
        End Set
    End Property

    ''' <summary>
    ''' Gathers every step that names the segment with this id and lets identifyShortestUses choose
    ''' among them.
    ''' </summary>
    Public Function bisectorStepMin(ByVal id As String) As String
        Dim ids As New ArrayList
        For Each p As SegStepPair In _bis
            If topDraw.segment(id).name = p.name Then ids.Add(p.stepId)
        Next
        Dim acStep As String = identifyShortestUses(ids, topDraw)
        Return acStep
    End Function

    Public ReadOnly Property biSector() As ArrayList
        Get
            Return _bis
        End Get
    End Property

    Public Sub addAltIntAngle(ByVal angId As String, ByVal stepId As String)
        Dim aied As New AltIntExtData
        aied.angId = angId
        aied.stepId = stepId

        _altIntAngles.Add(aied)
    End Sub

    Public Sub addAltExtAngle(ByVal angId As String, ByVal stepId As String)

        Dim aied As New AltIntExtData
        aied.angId = angId
        aied.stepId = stepId

        _altExtAngles.Add(aied)
    End Sub
    Public Sub addCorresponding(ByVal angId As String, ByVal stepId As String)

        Dim aied As New AltIntExtData
        aied.angId = angId
        aied.stepId = stepId
        ' Rejects an angle id that is already listed, whatever its step.
        If Not checkCorresponding(angId) Then _corrAngles.Add(aied)

    End Sub

    Public Function checkCorresponding(ByVal angid As String) As Boolean
        For Each md As AltIntExtData In _corrAngles

            If md.angId = angid Then Return True
        Next
    End Function

    Public Function checkAltInt(ByVal angid As String) As Boolean
        For Each md As AltIntExtData In _altIntAngles
            If md.angId = angid Then Return True
        Next

    End Function
    Public Function checkAltExt(ByVal angid As String) As Boolean

        For Each md As AltIntExtData In _altExtAngles
            If md.angId = angid Then Return True
        Next
    End Function
    Public ReadOnly Property altIntAngles() As ArrayList
        Get
            Return _altIntAngles
        End Get
    End Property

    Public ReadOnly Property altExtAngles() As ArrayList
        Get
            Return _altExtAngles
        End Get
    End Property
    Public ReadOnly Property corrAngles() As ArrayList
        Get
            Return _corrAngles
        End Get
    End Property


    ''' <summary>
    ''' Found through the segment id built from the pivot and the left point, then cached for later
    ''' reads.
    ''' </summary>
    Public ReadOnly Property side1() As SegmentStr
        Get
            If _side1 Is Nothing Then
                Dim segId As String = gd.getSegmentId(pivotPoint + leftPoint)
                _side1 = topDraw.segment(segId)
            End If
            Return _side1
        End Get
    End Property
    Public ReadOnly Property side2() As SegmentStr
        Get
            If _side2 Is Nothing Then _side2 = topDraw.segment(gd.getSegmentId(pivotPoint + rightPoint))
            Return _side2
        End Get
    End Property

    Public Property isRightStep() As Integer
        Get
            Return _isRightStep
        End Get
        Set(ByVal Value As Integer)
            _isRightStep = Value
        End Set
    End Property

    ''' <summary>
    ''' The middle character of the name. All three point getters assume each point is one
    ''' character, because they index the name directly.
    ''' </summary>
    Public ReadOnly Property pivotPoint() As String
        Get
            Return _name.Replace("<ANGLE>", "").Chars(1)
        End Get
    End Property

    Public ReadOnly Property leftPoint() As String
        Get
            Return _name.Replace("<ANGLE>", "").Chars(0)
        End Get
    End Property

    Public ReadOnly Property rightPoint() As String
        Get
            Return _name.Replace("<ANGLE>", "").Chars(2)
        End Get
    End Property

    ''' <summary>
    ''' Compares ids rather than names, by mapping each stored name through gd.getAngleId. Returns
    ''' the default False when nothing matches.
    ''' </summary>
    Public Function checkCongruent(ByVal conId As String) As Boolean
        For Each key As String In _con.Keys

            If conId = gd.getAngleId(key) Then Return True

        Next
    End Function

    ''' <summary>
    ''' Looks up by the other angle's current name, so that name must match the key stored by init
    ''' or setCongruent.
    ''' </summary>
    Public Function getCongruentStep(ByVal id As String) As Integer
        Dim a As Integer = -1
        a = _con(topDraw.angle(id).name)
        Return a
    End Function

    ''' <summary>
    ''' Turns each stored name into an angle id through gd and then into an AngleStr from topDraw.
    ''' </summary>
    Public Function congruent() As ArrayList

        Dim angs As New ArrayList
        For Each key As String In _con.Keys
            Dim id As String = gd.getAngleId(key)
            angs.Add(topDraw.angle(CInt(id)))

        Next

        Return angs

    End Function


    Public Function setCongruent(ByVal id As String, ByVal stepId As Integer, ByRef topLevel As DrawingStr) As String
        Dim cont As Boolean
        Dim acStep As String = ""
        Dim keys As New ArrayList
        ' The keys are copied first because the loop below writes into _con, and a Hashtable
        ' cannot be changed while its Keys are being enumerated.
        For Each key As String In _con.Keys
            keys.Add(key)
        Next
        Dim angName As String = topLevel.angle(id).name
        For Each key As String In keys
            If angName = key Then
                Dim stps As New ArrayList
                stps.Add(_con(key))
                stps.Add(CStr(stepId))
                ' For an angle already stored, the stored step and the new step compete, and the
                ' winner replaces the stored value and is returned.
                acStep = identifyShortestUses(stps, topLevel)
                _con(angName) = acStep
                cont = True
            End If
        Next
        ' An angle not yet stored is added with the given step, and that step is returned.
        If Not cont Then
            _con.Add(angName, stepId)
            acStep = stepId

        End If
        Return acStep

    End Function


    Public Sub setCongruentGiven(ByVal id As String)
        ' The Given sentence joins this angle's name and the other angle's name with "@".
        ' setCongruent may keep an earlier step instead of the new one.
        Dim acStep As Integer = topDraw.gD.addProofStep(name + "@" + topDraw.angle(id).name, "Given", "Given", "")
        Me.setCongruent(id, acStep, topDraw)
    End Sub


End Class
