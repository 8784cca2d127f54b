' Derives circle facts for one circle of a drawing and records each one as a numbered proof step.
' prove runs a fixed series of rules, and each rule scans the circle's arcs, radii, chords or
' tangents, or the drawing's segments and circles. When a relation follows from facts already
' recorded on those objects, the rule calls addProofStep with a conclusion, a justification text
' and the ids of the earlier steps it rests on. It then stores the returned step number on the
' objects through setCongruent, setPerp or setBisector. The checks checkCongruent, checkPerp and
' checkBis read those recorded relations, so they skip relations already recorded, and a fact
' added by one rule can feed a later rule in the same prove call.
Option Strict Off
Option Explicit On
Public Class CircleOper

    ''' <summary>
    ''' Circle whose theorems are derived; its topLevel is pointed at the same drawing as topDraw in
    ''' both constructors.
    ''' </summary>
    Private cCircleStr As CircleStr
    ''' <summary>
    ''' Drawing through which every segment, arc and circle is looked up by id, so updates land on
    ''' the drawing's own entries.
    ''' </summary>
    Private topDraw As DrawingStr
    Public gd As DrawingData

    ''' <summary>
    ''' Links the circle field to the drawing only; the circle's arcs, radii, chords and tangents
    ''' come from whatever CircleStr value the field holds.
    ''' </summary>
    Public Sub New(ByVal topLevel As DrawingStr)
        Me.topDraw = topLevel
        Me.cCircleStr.topLevel = topLevel

    End Sub

    Public Sub New(ByVal cirStr As CircleStr, ByRef topLevel As DrawingStr)
        Me.cCircleStr = cirStr
        Me.cCircleStr.topLevel = topLevel
        Me.topDraw = topLevel
    End Sub

    ''' <summary>
    ''' Order matters: chordsEquiFromCenterAreCongruent runs last so it can use the radius
    ''' congruences from radiiCongruent and the circle congruences from circlesCongruent recorded
    ''' earlier in this same call.
    ''' </summary>
    Public Sub prove()

        arcsEqual()
        radiusPerpToChord()
        radiiCongruent()
        circlesCongruent()
        tangentPerpToRadius()
        chordsEquiFromCenterAreCongruent()

    End Sub


    ''' <summary>
    ''' Pairs every arc of the circle with every other arc and, for each congruent pair whose chords
    ''' are not yet congruent, records the chords as congruent.
    ''' </summary>
    Private Sub arcsEqual()
        Dim arc1 As ArcStr
        Dim arc2 As ArcStr

        Dim stepCon As String
        Dim arc1Id As String
        Dim arc2Id As String

        Dim arguments As String()
        Dim conclusion As String
        Dim justification As String

        Dim chord1 As String
        Dim chord2 As String

        Dim chord1Id As String
        Dim chord2Id As String

        Dim result As Integer
        For Each arc1 In Me.cCircleStr.arcs
            For Each arc2 In Me.cCircleStr.arcs
                ' isCongruent signals congruence with a value of zero or more; the id test drops
                ' an arc paired with itself.
                If arc1.isCongruent(arc2) >= 0 And Not arc1.id = arc2.id Then 'arcs are congruent and not the same arc
                    arc1.topLevel = Me.topDraw

                    arc1Id = Me.topDraw.gD.getArcId(arc1.arcName)
                    arc2Id = Me.topDraw.gD.getArcId(arc2.arcName)

                    ' Each arc's chord is found by looking up a segment id from arcNameNoChar; an
                    ' empty id means the drawing has no such segment and the pair is skipped.
                    chord1 = Me.topDraw.gD.getSegmentId(arc1.arcNameNoChar)
                    chord2 = Me.topDraw.gD.getSegmentId(arc2.arcNameNoChar)

                    If Not chord1 = "" And Not chord2 = "" Then 'main end arc test
                        ' Each unordered pair is met twice; the reversed visit finds the chords
                        ' already congruent and adds no second step.
                        If Not Me.topDraw.segment(chord1).checkCongruent(chord2) Then 'chords not equal
                            justification = "Chords connected by congruent arcs are congruent."
                            ' Builds a conclusion such as "_AB_@_CD_" for names AB and CD, using
                            ' "@" for congruence as the other rules do.
                            arguments = New String() {"_", arc1.arcNameNoChar, "_@_", arc2.arcNameNoChar, "_"}
                            conclusion = String.Concat(arguments)
                            ' The arc congruence step becomes the prior-step reference of the new
                            ' step.
                            stepCon = CType(Me.topDraw.arc(arc1Id).getCongruentStep(arc2Id), String)

                            result = Me.topDraw.gD.addProofStep(conclusion, justification, justification, stepCon)

                            ' Recording the relation on both chords makes checkCongruent true from
                            ' either side.
                            Me.topDraw.segment(chord1).setCongruent(chord2, result, Me.topDraw)
                            Me.topDraw.segment(chord2).setCongruent(chord1, result, Me.topDraw)

                        End If
                    End If 'end main chord test 


                End If
            Next

        Next

    End Sub

    ''' <summary>
    ''' Compares every pair of drawing segments that the circle reports as radii and records each
    ''' pair not yet congruent.
    ''' </summary>
    Private Sub radiiCongruent()
        Dim radius1 As SegmentStr
        Dim radius2 As SegmentStr

        Dim conclusion As String
        Dim justification As String
        Dim arguments As String()

        Dim stepId As String

        For Each radius1 In Me.topDraw.segments
            If Me.cCircleStr.checkIfSegmentIsRadius(radius1) Then 'if radius 1 is a radius
                For Each radius2 In Me.topDraw.segments
                    ' The congruence guard makes the reversed order of a pair skip once the first
                    ' order has recorded it.
                    If Not radius1.id = radius2.id And Not radius1.checkCongruent(radius2.id) Then 'if not same segment and radii not congruent
                        If Me.cCircleStr.checkIfSegmentIsRadius(radius2) Then 'if radius 2 is a radius then they are congruent

                            conclusion = String.Concat(radius1.name, "@", radius2.name)
                            arguments = New String() {radius1.name, " and ", radius2.name, " are both radii of circle ", Me.cCircleStr.name, ", therefore they are congruent."}
                            justification = String.Concat(arguments)


                            ' The empty prior-step reference reflects that this step rests only on
                            ' the rule that radii are congruent; the returned step number is kept
                            ' as a string and converted back with CInt.
                            stepId = CType(Me.topDraw.gD.addProofStep(conclusion, "Radii of a circle are congruent.", justification, ""), String)

                            Me.topDraw.segment(radius1.id).setCongruent(radius2.id, CInt(stepId), Me.topDraw)
                            Me.topDraw.segment(radius2.id).setCongruent(radius1.id, CInt(stepId), Me.topDraw)

                        End If

                    End If

                Next
            End If

        Next

    End Sub

    Private Sub diameter()

    End Sub

    Private Sub radiusBisectsChord()

    End Sub

    Private Sub circlesCongruent()
        Call circlesCongRadiiCong()
    End Sub

    'if two circles have radii that are congruent then the circles are congruent
    Private Sub circlesCongRadiiCong()
        Dim radiusId1 As String
        Dim segment1 As SegmentStr

        Dim argument As String
        Dim conclusion As String
        Dim justification As String

        Dim circle2 As CircleStr
        Dim radiusId2 As String
        Dim segment2 As SegmentStr

        Dim stepId As String

        For Each radiusId1 In Me.cCircleStr.radii  ' for every radii of cCircleStr
            segment1 = Me.topDraw.segment(radiusId1)   'the segment of this radius
            segment1.topLevel = Me.topDraw

            For Each circle2 In Me.topDraw.circles
                ' Circles already congruent are skipped. The radius loop stops at the first
                ' matching radius pair of one circle2, so only one step is added.
                If Not Me.cCircleStr.checkCongruent(circle2.id) Then 'not congruent
                    If Not circle2.id = Me.cCircleStr.id Then 'not same circle
                        For Each radiusId2 In circle2.radii
                            segment2 = Me.topDraw.segment(radiusId2)
                            If segment2.checkCongruent(radiusId1) Then
                                conclusion = String.Concat(Me.cCircleStr.name, "@", circle2.name)
                                justification = "Circles with congruent radii are congruent."

                                argument = "Circles with congruent radii are congruent."
                                ' The step rests on the recorded congruence between the two radii.
                                stepId = CType(Me.topDraw.gD.addProofStep(conclusion, justification, argument, CType(segment1.getCongruentStep(segment2.id), String)), String)

                                ' Both circles get the relation, so the congruence test is true
                                ' for either side, and later radii of this circle skip circle2.
                                Me.topDraw.circle(Me.cCircleStr.id).setCongruent(circle2.id, CInt(stepId), Me.topDraw)

                                Me.topDraw.circle(circle2.id).setCongruent(Me.cCircleStr.id, CInt(stepId), Me.topDraw)
                                Exit For

                            End If

                        Next
                    End If

                End If
            Next

        Next

    End Sub

    ''' <summary>
    ''' For each tangent of the circle and each radius not yet perpendicular to it, records
    ''' perpendicularity when the two segments share an endpoint.
    ''' </summary>
    Private Sub tangentPerpToRadius()
        Dim tanId As String
        Dim tangent As SegmentStr
        Dim tangentId As String

        Dim rightAngle As Boolean
        Dim radiusId As String
        Dim radius As SegmentStr

        Dim argument As String
        Dim conclusion As String
        Dim justification As String

        Dim stepId As String
        ' tangents maps a tangent's segment id to the step reference that the new step cites.
        For Each tanId In Me.cCircleStr.tangents.Keys 'list of tangent ids
            tangent = Me.topDraw.segment(tanId) 'make tangent the segment form equal to tanId 
            For Each radiusId In Me.cCircleStr.radii 'for each radii id...
                If Not tangent.checkPerp(radiusId) Then 'if not perp
                    radius = Me.topDraw.segment(radiusId) ' make a radius of the segment
                    rightAngle = False
                    ' Any of the four endpoint pairings counts; e.g. tangent P–Q and radius O–P
                    ' match through radius.endPoint2 = tangent.endPoint1.
                    If radius.endPoint1 = tangent.endPoint1 Then 'if the endpoint 1 of the radius equals the first endpoint of the tangent...
                        rightAngle = True
                    ElseIf radius.endPoint2 = tangent.endPoint1 Then
                        rightAngle = True
                    ElseIf radius.endPoint1 = tangent.endPoint2 Then
                        rightAngle = True
                    ElseIf radius.endPoint2 = tangent.endPoint2 Then
                        rightAngle = True
                    End If

                    If rightAngle Then  'radius and tangent share an endpoint
                        conclusion = String.Concat(tangent.name, "<PERP>", radius.name)
                        justification = "Definition of a Tangent Line"
                        argument = "A tangent is a line, or line segment, that touches the perimeter of a circle at one point only and is perpendicular to the radius at that point."
                        stepId = CType(Me.topDraw.gD.addProofStep(conclusion, justification, argument, CType(Me.cCircleStr.tangents(tanId), String)), String)

                        ' setPerp takes the other segment's id as an Integer and the step id as a
                        ' string, so segment ids must be numeric strings.
                        Me.topDraw.segment(tangent.id).setPerp(CInt(radius.id), stepId)
                        Me.topDraw.segment(radius.id).setPerp(CInt(tangent.id), stepId)
                    End If
                End If

            Next


        Next

    End Sub

    ''' <summary>
    ''' Tests chord pairs inside this circle first, then pairs that span this circle and each circle
    ''' recorded as congruent to it.
    ''' </summary>
    Private Sub chordsEquiFromCenterAreCongruent()
        Me.chordsEquiFromCenterAreCongruent(Me.cCircleStr, Me.cCircleStr)

        Dim c2 As CircleStr
        For Each c2 In Me.cCircleStr.congruent()
            Me.chordsEquiFromCenterAreCongruent(Me.cCircleStr, c2)
        Next
    End Sub

    ''' <summary>
    ''' Two chords are congruent when each has a segment from one of its points to its circle's
    ''' center that is perpendicular to it, and those two segments are congruent.
    ''' </summary>
    Private Sub chordsEquiFromCenterAreCongruent(ByVal cir1 As CircleStr, ByVal cir2 As CircleStr)

        Dim chord1 As SegmentStr 'we have to test with both chord 1 and chord 2
        Dim chord1Id As String
        Dim chord2 As SegmentStr
        Dim chord2Id As String

        Dim radius1 As SegmentStr
        Dim radius1Id As String

        Dim radius2 As SegmentStr
        Dim radius2Id As String

        Dim pointId As String
        Dim pointId2 As String

        Dim conclusion As String
        Dim justification As String
        Dim argument As String

        Dim step1 As String
        Dim cong1 As String

        'find two chords
        For Each chord1Id In cir1.chords
            chord1 = Me.topDraw.segment(chord1Id)

            For Each pointId In chord1.includesPoints
                ' The segment is found only under the point id followed by the center id; an empty
                ' result means no such segment.
                radius1Id = Me.topDraw.gD.getSegmentId(pointId & cir1.center)
                If Not radius1Id = "" Then
                    radius1 = Me.topDraw.segment(radius1Id)

                    If radius1.checkPerp(chord1.id) Then
                        For Each chord2Id In cir2.chords
                            ' Excludes the same chord. Within one circle each pair is reached
                            ' in both orders; the second finds the chords already congruent.
                            If Not chord2Id = chord1Id Then

                                chord2 = Me.topDraw.segment(chord2Id)
                                For Each pointId2 In chord2.includesPoints

                                    radius2Id = Me.topDraw.gD.getSegmentId(pointId2 & cir2.center)
                                    If Not radius2Id = "" Then
                                        radius2 = Me.topDraw.segment(radius2Id)
                                        If radius2.checkPerp(chord2.id) Then

                                            ' The chord guard stops the same pair from being
                                            ' recorded again.
                                            If radius1.checkCongruent(radius2.id) And Not chord1.checkCongruent(chord2.id) Then

                                                justification = "In a circle or in congruent circles, if two chords are the same distance from the center, then they are congruent."
                                                conclusion = String.Concat(chord1.name, "@", chord2.name)

                                                argument = "Two chords equidistant from center are congruent."

                                                ' A step spanning two circles also cites the
                                                ' circles' congruence step; within one circle that
                                                ' reference is left out.
                                                If Not cir1.id = cir2.id Then
                                                    cong1 = String.Concat(CType(cir1.getCongruentStep(cir2.id), String), ",")
                                                Else
                                                    cong1 = ""
                                                End If
                                                ' Prior steps are joined with commas; e.g. circle
                                                ' step 4, perpendicular steps 7 and 9 and segment
                                                ' congruence step 11 give "4,7,9,11", or "7,9,11"
                                                ' within one circle.
                                                step1 = String.Concat(cong1, radius1.perpStepMin(chord1.id), ",", radius2.perpStepMin(chord2.id), ",", CType(radius1.getCongruentStep(radius2.id), String))

                                                ' cong1 is reused to hold the new step number.
                                                cong1 = CType(Me.topDraw.gD.addProofStep(conclusion, argument, justification, step1), String)

                                                Me.topDraw.segment(chord1.id).setCongruent(chord2.id, CInt(cong1), Me.topDraw)
                                                Me.topDraw.segment(chord2.id).setCongruent(chord1.id, CInt(cong1), Me.topDraw)

                                            End If


                                        End If
                                    End If
                                Next

                            End If
                        Next

                    End If
                End If

            Next

        Next

    End Sub


    ''' <summary>
    ''' For each radius of the circle and each drawing segment that the circle reports as a chord,
    ''' records that the radius bisects the chord when they are perpendicular.
    ''' </summary>
    Private Sub radiusPerpToChord()

        Dim radius As SegmentStr
        Dim radiusId As String
        Dim chord As SegmentStr

        Dim arguments As String()
        Dim conclusion As String
        Dim justification As String

        Dim arg1 As String
        Dim arg2 As String

        Dim stepId As String
        For Each radiusId In Me.cCircleStr.radii

            radius = Me.topDraw.segment(radiusId)
            For Each chord In Me.topDraw.segments

                If Me.cCircleStr.checkIfChord(chord) Then
                    ' checkBis keeps a chord already marked as bisected by this radius from
                    ' getting another step.
                    If chord.checkPerp(radius.id) And Not chord.checkBis(radius.id) Then


                        conclusion = String.Concat(radius.name, " bisects ", chord.name)
                        justification = "If a radius of a circle is perpendicular to a chord, then the radius bisects the chord."
                        arguments = New String() {"Since ", radius.name, "<PERP>", chord.name, ", ", radius.name, " bisects ", chord.name, "."}
                        arg1 = String.Concat(arguments)

                        ' The step cites the smallest recorded perpendicular step for this chord
                        ' and radius, as returned by perpStepMin.
                        arg2 = CType(Me.topDraw.gD.addProofStep(conclusion, arg1, justification, chord.perpStepMin(radius.id)), String)

                        ' Only the chord records the bisector; the radius gets no matching entry.
                        Me.topDraw.segment(chord.id).setBisector(CInt(radius.id), arg2)

                    End If
                End If

            Next


        Next

    End Sub

End Class
