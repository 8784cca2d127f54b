''' <summary>
''' Derives geometry facts about one segment of a drawing and writes each as a numbered proof step
''' whose uses list cites the earlier steps it rests on. Each fact is also stored on the segment and
''' angle entries held by topDraw, so later rules and later passes can build on it. prove is the
''' entry point and runs a fixed sequence of rules each turn: reflexive and transitive congruence,
''' midpoints, bisectors, sums, carried measures, right angles, vertical and alternate angles,
''' linear pairs and parallels. Rules mostly read from cSegmentStr but write through
''' topDraw.segment(cSegmentStr.id). The three angle-pair lists hold candidates only during one
''' parallel attempt.
''' </summary>
Public Class SegmentOper
    Inherits GeomOperBase
    Dim cSegmentStr As SegmentStr 'Variable to identify which segment you are currently dealing with
    ''' <summary>
    ''' Drawing whose segment and angle entries every rule reads and updates; new facts are written
    ''' through it rather than only into cSegmentStr.
    ''' </summary>
    Dim topDraw As DrawingStr
    ''' <summary>
    ''' Alternate interior angle pairs queued by setAlternateInt when temporary is True;
    ''' proveParallelOnce tests each pair for congruence.
    ''' </summary>
    Dim altIntAnglesCreated As New ArrayList
    ''' <summary>
    ''' Alternate exterior pairs queued by setAlternateExt in temporary mode, read by
    ''' proveParallelOnce after the interior pairs.
    ''' </summary>
    Dim altExtAnglesCreated As New ArrayList
    ''' <summary>
    ''' Corresponding angle pairs queued by setCorresponding in temporary mode, tried last by
    ''' proveParallelOnce.
    ''' </summary>
    Dim corrAnglesCreated As New ArrayList
    ''' <summary>
    ''' Only topDraw and cSegmentStr.topLevel are set here and no segment fields are filled in, so
    ''' prove, which reads cSegmentStr.id, needs the constructor that takes a segment.
    ''' </summary>
    Sub New(ByRef topLevel As DrawingStr)
        topDraw = topLevel
        cSegmentStr.topLevel = topLevel
    End Sub
    ''' <summary>
    ''' Binds the segment whose facts prove will derive and points its topLevel at the same drawing
    ''' the operator uses.
    ''' </summary>
    Sub New(ByRef seg As SegmentStr, ByRef topLevel As DrawingStr)
        cSegmentStr = seg
        cSegmentStr.topLevel = topLevel
        topDraw = topLevel
    End Sub
    ''' <summary>
    ''' Runs one pass of the rules for this segment. setupSameSegParallels runs only on turn 0, and
    ''' congruence equations only when turn is 3 or more. Order matters: findVerticalAngles runs
    ''' before findAlternateAngles because setupAlternateAngle reads each angle's oppAngle.
    ''' equalMeasuresCongruent runs a second time at the end so measures added by measureSum and
    ''' simpleCongMeas become congruences in the same pass.
    ''' </summary>
    Public Sub prove(ByVal turn As Integer)
        ' Makes the drawing's own entry for this segment refer back to the drawing before any rule
        ' calls into it.
        topDraw.segment(cSegmentStr.id).topLevel = topDraw
        If turn = 0 Then
            setupSameSegParallels()
        End If
        If turn >= 3 Then
            checkForCongruencyEquation()
        End If
        equalMeasuresCongruent()
        reflexiveProp()
        findVerticalAngles()
        findAlternateAngles()
        checkPerpBisector()
        checkMidpoint()
        checkBisector()
        checkPerpendicular()
        checkDoubleCongruent()
        findMidpoint()
        measureSum()
        simpleCongMeas()
        equalMeasuresCongruent()
        proveParallel()
        proveBisector()
        provePerpBisector()
        findAllStraightAnglesMadeUpByTwo()
    End Sub
    ''' <summary>
    ''' When a midpoint is recorded, states that the two halves are congruent and marks them
    ''' congruent both ways. Example: endpoints A and B with midpoint M give mid1 "AM", mid2 "MB"
    ''' and the expression "_AM_@_MB_", citing midStep.
    ''' </summary>
    Public Sub checkMidpoint()
        If cSegmentStr.midPoint <> "" Then

            Dim mid1 As String = cSegmentStr.endPoint1 + cSegmentStr.midPoint
            Dim mid2 As String = cSegmentStr.midPoint + cSegmentStr.endPoint2
            Dim cmt As String = cSegmentStr.midStep
            Dim lcmt As String = "The segments split by the midpoint are congruent."
            Dim expr As String = "_" + mid1 + "_@_" + mid2 + "_"
            Dim stepNum As Integer = topDraw.gD.addProofStep(expr, "Segment Midpoint Definition", lcmt, cmt)
            ' Segment ids are looked up by underscore-wrapped names such as "_AM_"; the definition
            ' step above is added even if either lookup then comes back empty.
            Dim id1 As String = "_" + cSegmentStr.endPoint1 + cSegmentStr.midPoint + "_"
            Dim id2 As String = "_" + cSegmentStr.midPoint + cSegmentStr.endPoint2 + "_"
            Dim s1i As String = topDraw.gD.getSegmentId(id1)
            Dim s2i As String = topDraw.gD.getSegmentId(id2)
            ' Both halves must resolve before anything is stored; each half gets the other as
            ' congruent with the same step number, so either can cite it.
            If s1i <> "" And s2i <> "" Then
                topDraw.segment(s1i).setCongruent(s2i, stepNum, topDraw)
                topDraw.segment(s2i).setCongruent(s1i, stepNum, topDraw)
                ' Clearing the drawing's stored midpoint marks this midpoint as handled, so the
                ' definition step is not written again by a later pass that reads that entry.
                topDraw.segment(cSegmentStr.id).midPoint = ""
            End If
        End If
    End Sub
    ''' <summary>
    ''' Looks for a midpoint when none is recorded: a two-part sum of this segment whose parts are
    ''' congruent means their shared endpoint splits it evenly.
    ''' </summary>
    Public Sub findMidpoint()
        If cSegmentStr.midPoint = "" Then

            Dim segmentSumGroup As ArrayList
            For Each segmentSumGroup In cSegmentStr.segmentSums
                If segmentSumGroup.Count = 2 Then
                    Dim s1id As String = segmentSumGroup(0)
                    Dim s2id As String = segmentSumGroup(1)
                    Dim sT1 As SegmentStr = topDraw.segment(s1id)
                    Dim sT2 As SegmentStr = topDraw.segment(s2id)

                    ' Example: this segment AB has the sum group [AM, MB]; AM.endPoint2 and
                    ' MB.endPoint1 are both M, so the third comparison picks M.
                    If sT1.checkCongruent(s2id) Then
                        Dim midP As String
                        ' The four endpoint comparisons find the point the two parts share; the
                        ' first match in this order wins.
                        If sT1.endPoint1 = sT2.endPoint1 Then
                            midP = sT1.endPoint1
                        ElseIf sT1.endPoint1 = sT2.endPoint2 Then
                            midP = sT1.endPoint1
                        ElseIf sT1.endPoint2 = sT2.endPoint1 Then
                            midP = sT1.endPoint2
                        ElseIf sT1.endPoint2 = sT2.endPoint2 Then
                            midP = sT1.endPoint2
                        End If
                        topDraw.segment(cSegmentStr.id).topLevel = topDraw
                        sT1.topLevel = topDraw
                        ' The midpoint step cites the congruence step of the two parts, turned
                        ' into text, and its explanation names both parts and the whole segment.
                        topDraw.segment(cSegmentStr.id).setMidpoint(midP, "Midpoint Theorem", "Since " + sT1.name + "@" + sT2.name + ", then " + midP + " must be the midpoint of " + cSegmentStr.name + ".", CStr(sT1.getCongruentStep(s2id)))
                    End If
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Marks an angle as right because two segments are perpendicular, citing uses. ang is a bare
    ''' three-point name such as "ABC", which becomes "&lt;ANGLE&gt;ABC" for the lookup. Unknown
    ''' angles and angles already marked right add no step, so repeated calls do not write
    ''' duplicates.
    ''' </summary>
    Public Sub addPerpStep(ByVal ang As String, ByVal uses As String)
        ang = "<ANGLE>" + ang
        Dim angId As String = topDraw.gD.getAngleId(ang)
        If angId <> "" Then
            If topDraw.angle(angId).isRight = False Then

                Dim expr As String = topDraw.angle(angId).name + " is a right angle."
                Dim lcmt As String = "Two perpendicular segments meet to form a right angle."
                ' The step number is kept in isRightStep so provePerpBisector can cite it later.
                topDraw.angle(angId).isRightStep = topDraw.gD.addProofStep(expr, "Perpendicular Line Definition", lcmt, uses)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Proves bisectors from congruent segments that share an endpoint. For each segment s
    ''' congruent to this one, point1 is the shared endpoint and point2 and point3 are the far ends.
    ''' If a segment joins point2 and point3 and passes through point1, point1 splits it into two
    ''' congruent pieces, so every other segment through point1 bisects it and each id from
    ''' getContainedWithinIds.
    ''' </summary>
    Sub proveBisector()
        For Each s As SegmentStr In topDraw.segments
            If topDraw.segment(cSegmentStr.id).checkCongruent(s.id) Then
                Dim point1, point2, point3, angId1 As String
                ' Example: this segment AM and s = MB are congruent; the third branch matches M,
                ' giving point1 M, point2 A, point3 B, and the lookup below becomes "_AB_".
                If cSegmentStr.endPoint1 = s.endPoint1 Then
                    point1 = cSegmentStr.endPoint1
                    point2 = cSegmentStr.endPoint2
                    point3 = s.endPoint2
                ElseIf cSegmentStr.endPoint1 = s.endPoint2 Then
                    point1 = cSegmentStr.endPoint1
                    point2 = cSegmentStr.endPoint2
                    point3 = s.endPoint1
                ElseIf cSegmentStr.endPoint2 = s.endPoint1 Then
                    point1 = cSegmentStr.endPoint2
                    point2 = cSegmentStr.endPoint1
                    point3 = s.endPoint2
                ElseIf cSegmentStr.endPoint2 = s.endPoint2 Then
                    point1 = cSegmentStr.endPoint2
                    point2 = cSegmentStr.endPoint1
                    point3 = s.endPoint1
                End If
                ' Every bisector step found from this pair cites the same congruence step.
                Dim use As String = CStr(topDraw.segment(cSegmentStr.id).getCongruentStep(s.id))
                angId1 = topDraw.gD.getSegmentId(("_" + point2 + point3 + "_"))
                If angId1 <> "" Then
                    If topDraw.segment(angId1).checkIfPointOnSegment(point1) Then
                        For Each s2 As SegmentStr In topDraw.segments
                            If s2.id <> angId1 Then
                                ' A segment qualifies when either endpoint is point1 or point1
                                ' lies on it; the segment being bisected is excluded by its id.
                                If s2.endPoint1 = point1 Or s2.endPoint2 = point1 Or s2.checkIfPointOnSegment(point1) Then

                                    setBisector(s2.id, angId1, use)
                                    ' Each id returned by getContainedWithinIds is treated as
                                    ' bisected by the same segment, citing the same step.
                                    For Each point As String In topDraw.segment(angId1).getContainedWithinIds()
                                        setBisector(s2.id, point, use)
                                    Next
                                End If
                            End If
                        Next
                    End If
                End If
            End If
        Next


    End Sub
    ''' <summary>
    ''' Writes a "bisects" step and records it on the bisected segment with the new step number as
    ''' text; bisectorId goes through CInt, so it must be a numeric string.
    ''' </summary>
    Sub setBisector(ByVal bisectorId As String, ByVal bisecteeId As String, ByVal uses As String)
        Dim lcmt, reason, expr, use As String
        topDraw.segment(bisecteeId).topLevel = topDraw
        expr = topDraw.segment(bisectorId).name + " bisects " + topDraw.segment(bisecteeId).name
        reason = "Bisector Theorem Converse"
        lcmt = "A segment that splits another segment into two congruent pieces is it's bisector."
        use = CStr(topDraw.gD.addProofStep(expr, reason, lcmt, uses))

        topDraw.segment(bisecteeId).setBisector(CInt(bisectorId), use)
    End Sub
    ''' <summary>
    ''' For each bisector recorded on this segment, finds the point where the two meet and the angle
    ''' names formed there; any of those angles already known to be right makes the bisector a
    ''' perpendicular bisector.
    ''' </summary>
    Sub provePerpBisector()
        For Each spite As SegStepPair In topDraw.segment(cSegmentStr.id).biSector
            Dim point1, point2, point3, point4, angId1, angId2, angId3, angId4, point As String
            ' spite.name is a segment name, turned into an id before use; the bisector step stored
            ' for that segment starts the uses list.
            Dim s2Id As String = topDraw.gD.getSegmentId(spite.name)
            Dim s2 As SegmentStr = topDraw.segment(s2Id)

            Dim use As String = topDraw.segment(cSegmentStr.id).bisectorStepMin(s2.id)
            If cSegmentStr.endPoint1 = s2.endPoint1 Then
                point = cSegmentStr.endPoint1
                point1 = cSegmentStr.endPoint2 + point + s2.endPoint2
            ElseIf cSegmentStr.endPoint1 = s2.endPoint2 Then
                point = cSegmentStr.endPoint1
                point1 = cSegmentStr.endPoint2 + point + s2.endPoint2
            ElseIf cSegmentStr.endPoint2 = s2.endPoint1 Then
                point = cSegmentStr.endPoint2
                point1 = cSegmentStr.endPoint2 + point + s2.endPoint2
            ElseIf cSegmentStr.endPoint2 = s2.endPoint2 Then
                point = cSegmentStr.endPoint2
                point1 = cSegmentStr.endPoint2 + point + s2.endPoint2
            Else
                ' When an endpoint of s2 lies on this segment, two angles are formed there.
                ' Example: this segment AB and s2 = MC with M on AB give point M, point1 "AMC" and
                ' point2 "BMC".
                If cSegmentStr.checkIfPointOnSegment(s2.endPoint1) Then
                    point = s2.endPoint1
                    point1 = cSegmentStr.endPoint1 + point + s2.endPoint2
                    point2 = cSegmentStr.endPoint2 + point + s2.endPoint2
                ElseIf cSegmentStr.checkIfPointOnSegment(s2.endPoint2) Then
                    point = s2.endPoint2
                    point1 = cSegmentStr.endPoint1 + point + s2.endPoint1
                    point2 = cSegmentStr.endPoint2 + point + s2.endPoint1
                Else
                    ' When the segments cross at a point inside s2, four angles are formed; the
                    ' last such point in s2.includesPoints that lies on this segment wins.
                    ' Example: AB and CD crossing at M give AMC, AMD, BMC and BMD.
                    Dim additionalPoint As String
                    For Each additionalPoint In s2.includesPoints
                        If cSegmentStr.checkIfPointOnSegment(additionalPoint) Then
                            point = additionalPoint
                            point1 = cSegmentStr.endPoint1 + point + s2.endPoint1
                            point2 = cSegmentStr.endPoint1 + point + s2.endPoint2
                            point3 = cSegmentStr.endPoint2 + point + s2.endPoint1
                            point4 = cSegmentStr.endPoint2 + point + s2.endPoint2
                        End If
                    Next
                End If
            End If
            ' Each right angle appends its isRightStep to use, so a later match also cites the
            ' earlier right-angle steps; setPerpBis may run up to four times for one pair.
            If point1 <> "" Then
                angId1 = topDraw.gD.getAngleId("<ANGLE>" + point1)
                If angId1 <> "" Then
                    If topDraw.angle(angId1).isRight Then
                        use = use + "," + CStr(topDraw.angle(angId1).isRightStep)
                        setPerpBis(cSegmentStr.id, s2.id, angId1, use)
                    End If
                End If
            End If
            If point2 <> "" Then
                angId2 = topDraw.gD.getAngleId("<ANGLE>" + point2)
                If angId2 <> "" Then
                    If topDraw.angle(angId2).isRight Then
                        use = use + "," + CStr(topDraw.angle(angId2).isRightStep)
                        setPerpBis(cSegmentStr.id, s2.id, angId2, use)
                    End If
                End If
            End If
            If point3 <> "" Then
                angId3 = topDraw.gD.getAngleId("<ANGLE>" + point3)
                If angId3 <> "" Then
                    If topDraw.angle(angId3).isRight Then
                        use = use + "," + CStr(topDraw.angle(angId3).isRightStep)
                        setPerpBis(cSegmentStr.id, s2.id, angId3, use)
                    End If
                End If
            End If
            If point4 <> "" Then
                angId4 = topDraw.gD.getAngleId("<ANGLE>" + point4)
                If angId4 <> "" Then
                    If topDraw.angle(angId4).isRight Then
                        use = use + "," + CStr(topDraw.angle(angId4).isRightStep)
                        setPerpBis(cSegmentStr.id, s2.id, angId4, use)
                    End If
                End If
            End If

        Next

    End Sub
    ''' <summary>
    ''' Writes the perpendicular-bisector step for bisId over segId and stores it on segId; bisId
    ''' goes through CInt, so it must be a numeric string.
    ''' </summary>
    Public Sub setPerpBis(ByVal segId As String, ByVal bisId As String, ByVal angId As String, ByVal uses As String)
        Dim lcmt, reason, expr, use As String
        expr = topDraw.segment(bisId).name + " is a perpendicular bisector of " + topDraw.segment(segId).name
        reason = "Definition of Perpendicular Bisector Converse"
        lcmt = "A segment that is perpendicular to another segment and also splits it into two congruent segments is a perpendicular bisector of the segment."
        use = CStr(topDraw.gD.addProofStep(expr, reason, lcmt, uses))
        topDraw.segment(segId).setPerpBisector(CInt(bisId), use)
    End Sub


    ''' <summary>
    ''' Returns the names, without the angle tag, of the angles formed where seg meets this segment,
    ''' so they can be marked right. Cases are tried in order: an endpoint of seg on this segment,
    ''' an endpoint of this segment on seg, then interior points, then a shared endpoint. Only
    ''' non-empty names are added, so the list holds zero to four entries.
    ''' </summary>
    Public Function getPerpAngles(ByVal seg As String) As ArrayList
        Dim ang1, ang2, ang3, ang4 As String
        Dim s2Id As String = topDraw.gD.getSegmentId(seg)
        Dim s2 As SegmentStr = topDraw.segment(s2Id)
        Dim pivId As String = cSegmentStr.id
        ' Example: this segment AB and seg = CD with C on AB give "DCA" and "DCB", the angles at C
        ' between DC and each half of AB.
        If topDraw.segment(pivId).checkIfPointOnSegment(s2.endPoint1) Then
            ang1 = s2.endPoint2 + s2.endPoint1 + topDraw.segment(pivId).endPoint1
            ang2 = s2.endPoint2 + s2.endPoint1 + topDraw.segment(pivId).endPoint2
        ElseIf topDraw.segment(pivId).checkIfPointOnSegment(s2.endPoint2) Then
            ang1 = s2.endPoint1 + s2.endPoint2 + topDraw.segment(pivId).endPoint1
            ang2 = s2.endPoint1 + s2.endPoint2 + topDraw.segment(pivId).endPoint2
        ElseIf s2.checkIfPointOnSegment(topDraw.segment(pivId).endPoint1) Then
            ang1 = s2.endPoint1 + topDraw.segment(pivId).endPoint1 + topDraw.segment(pivId).endPoint2
            ang2 = s2.endPoint2 + topDraw.segment(pivId).endPoint1 + topDraw.segment(pivId).endPoint2
        ElseIf s2.checkIfPointOnSegment(topDraw.segment(pivId).endPoint2) Then
            ang1 = s2.endPoint1 + topDraw.segment(pivId).endPoint2 + topDraw.segment(pivId).endPoint1
            ang2 = s2.endPoint2 + topDraw.segment(pivId).endPoint2 + topDraw.segment(pivId).endPoint1
        End If
        ' Reached when the endpoint cases found nothing. A point in seg.includesPoints that is an
        ' endpoint of this segment gives two angles, and one also listed in this segment's
        ' includesPoints gives four; later points overwrite earlier results.
        If ang1 = "" And ang2 = "" Then
            Dim point As String
            For Each point In s2.includesPoints
                Dim point2 As String
                If topDraw.segment(pivId).endPoint1 = point Then
                    ang1 = topDraw.segment(pivId).endPoint2 + point + s2.endPoint1
                    ang2 = topDraw.segment(pivId).endPoint2 + point + s2.endPoint2
                ElseIf topDraw.segment(pivId).endPoint2 = point Then
                    ang1 = topDraw.segment(pivId).endPoint1 + point + s2.endPoint1
                    ang2 = topDraw.segment(pivId).endPoint1 + point + s2.endPoint2
                End If

                For Each point2 In topDraw.segment(pivId).includesPoints
                    If point = point2 Then
                        ang1 = topDraw.segment(pivId).endPoint1 + point + s2.endPoint1
                        ang2 = topDraw.segment(pivId).endPoint1 + point + s2.endPoint2
                        ang3 = topDraw.segment(pivId).endPoint2 + point + s2.endPoint1
                        ang4 = topDraw.segment(pivId).endPoint2 + point + s2.endPoint2
                    End If
                Next
            Next
        End If
        ' Last resort for a shared endpoint, which gives one angle: seg CA and this segment AB
        ' give "CAB".
        If ang1 = "" And ang2 = "" Then
            If s2.endPoint1 = cSegmentStr.endPoint1 Then
                ang1 = s2.endPoint2 + s2.endPoint1 + cSegmentStr.endPoint2
            ElseIf s2.endPoint1 = cSegmentStr.endPoint2 Then
                ang1 = s2.endPoint2 + s2.endPoint1 + cSegmentStr.endPoint1
            ElseIf s2.endPoint2 = cSegmentStr.endPoint1 Then
                ang1 = s2.endPoint1 + s2.endPoint2 + cSegmentStr.endPoint2
            ElseIf s2.endPoint2 = cSegmentStr.endPoint2 Then
                ang1 = s2.endPoint1 + s2.endPoint2 + cSegmentStr.endPoint1
            End If
        End If
        Dim perpList As ArrayList = New ArrayList
        If ang1 <> "" Then
            perpList.Add(ang1)
        End If
        If ang2 <> "" Then
            perpList.Add(ang2)
        End If
        If ang3 <> "" Then
            perpList.Add(ang3)
        End If
        If ang4 <> "" Then
            perpList.Add(ang4)
        End If
        Return perpList
    End Function
    ''' <summary>
    ''' For each segment recorded as perpendicular to this one, marks every angle they form as
    ''' right, citing the perpendicular step stored with the pair.
    ''' </summary>
    Sub checkPerpendicular()
        If cSegmentStr.perpTo().Count > 0 Then
            Dim perpList As ArrayList = New ArrayList
            Dim spite As SegStepPair
            Dim ang1 As String
            For Each spite In cSegmentStr.perpTo()
                perpList = getPerpAngles(spite.name)
                For Each ang1 In perpList
                    addPerpStep(ang1, spite.stepId)
                Next
            Next
        End If
    End Sub
    ''' <summary>
    ''' Same as checkPerpendicular for perpendicular bisectors: each angle at the meeting point is
    ''' marked right, citing the bisector pair's step.
    ''' </summary>
    Sub checkPerpBisector()
        If cSegmentStr.perpBiSector().Count > 0 Then
            Dim perpList As New ArrayList
            Dim s2Id, perpAng As String
            For Each spite As SegStepPair In cSegmentStr.perpBiSector()
                s2Id = spite.name
                perpList = getPerpAngles(s2Id)
                For Each perpAng In perpList
                    addPerpStep(perpAng, spite.stepId)
                Next
            Next
        End If
    End Sub
    ''' <summary>
    ''' Tries to derive new congruences from each congruent partner by pairing every sum
    ''' decomposition of this segment with every decomposition of the partner that has the same
    ''' number of parts.
    ''' </summary>
    Sub checkForCongruencyEquation()

        For Each s2Id As String In cSegmentStr.congruentTo().Keys
            ' congruentTo keys are names, converted to ids before the segment is fetched.
            Dim s2 As SegmentStr = topDraw.segment(topDraw.gD.getSegmentId(s2Id))


            Dim ml1, ml2 As ArrayList
            For Each ml1 In cSegmentStr.segmentSums
                For Each ml2 In s2.segmentSums
                    If ml1.Count = ml2.Count Then

                        checkForCongruencyEquationOnce(s2.id, ml1, ml2)
                    End If

                Next 'for each ml2
            Next 'for Each ml1
        Next 's2id

    End Sub
    ''' <summary>
    ''' Cancels matched parts of two equal sums. Each part of l1 is checked for a congruent part of
    ''' l2; if exactly one part of l1 has none, its leftover partner in l2 must be equal to it, and
    ''' five steps lead to that congruence. Example: AD@EH with AD = AB+BD, EH = EF+FH and AB@EF
    ''' leaves BD and FH, ending in BD@FH.
    ''' </summary>
    Sub checkForCongruencyEquationOnce(ByVal segId As String, ByVal l1 As ArrayList, ByVal l2 As ArrayList)
        Dim s2 As SegmentStr = topDraw.segment(segId)
        Dim containsOne As Boolean = False
        Dim sId As Integer
        Dim uses As String = ""
        sId = 0
        Dim c1, c2 As Integer

        ' c1 and c2 are Integers filled from string ids, so ids must be numeric; they are turned
        ' back into text for every lookup below.
        c1 = 0 ' the index out side of the intial expression
        c2 = 0 ' the index outside of the final expression

        Dim lcmt, startExpr, expr1, expr2, cmt1, cmt2, sumUses As String
        Dim s11, s22 As String
        startExpr = "" 'what each side of the equation should look like at the start

        For Each segsId1 As String In l1
            containsOne = False
            For Each segsId2 As String In l2
                If topDraw.segment(segsId1).checkCongruent(segsId2) Then
                    containsOne = True
                    ' uses gathers the congruence step of each matched part, each followed by a
                    ' comma, for the cancellation step.
                    uses = uses + CStr(topDraw.segment(segsId1).getCongruentStep(segsId2)) + ","
                    Exit For 'break

                End If
            Next
            ' sId counts the parts of l1 with no congruent part in l2; c1 keeps the last of them.
            If Not containsOne Then
                c1 = segsId1
                sId = sId + 1
            End If
        Next
        ' With sId = 1, c2 becomes the last part of l2 that matches nothing in l1.
        If sId = 1 Then
            For Each segsId2 As String In l2
                containsOne = False
                For Each segsId1 As String In l1
                    If topDraw.segment(segsId1).checkCongruent(segsId2) Then
                        containsOne = True
                        Exit For
                    End If
                Next
                If Not containsOne Then
                    c2 = segsId2
                End If
            Next

            ' Each side puts "+" before every part, so two parts give the shape N=+P+Q, with N, P
            ' and Q the nameMes texts; startExpr joins both part lists as +P+Q=+R+S.
            expr1 = cSegmentStr.nameMes + "="
            For Each s11 In l1
                startExpr = startExpr + "+" + topDraw.segment(s11).nameMes
                expr1 = expr1 + "+" + topDraw.segment(s11).nameMes
            Next
            startExpr = startExpr + "="
            expr2 = s2.nameMes + "="
            For Each s22 In l2
                startExpr = startExpr + "+" + topDraw.segment(s22).nameMes
                expr2 = expr2 + "+" + topDraw.segment(s22).nameMes
            Next
            ' The two sum steps cite nothing; the equation of the sums cites both of them and the
            ' congruence of the whole segments.
            cmt1 = CStr(topDraw.gD.addProofStep(expr1, "Sum of Interior Segments", "The sum of the interior segments is equal to the measure of the segment itself.", ""))
            sumUses = cmt1
            cmt2 = CStr(topDraw.gD.addProofStep(expr2, "Sum of Interior Segments", "The sum of the interior segments is equal to the measure of the segment itself.", ""))
            sumUses = sumUses + "," + cmt2
            lcmt = "Since " + cSegmentStr.nameMes + "=" + s2.nameMes + ", the sum of the segments that make them up are equal."
            cmt1 = CStr(topDraw.gD.addProofStep(startExpr, "Segments Sum of Congruent Segments", lcmt, sumUses + "," + CStr(cSegmentStr.getCongruentStep(s2.id))))
            startExpr = topDraw.segment(CStr(c1)).nameMes + "=" + topDraw.segment(CStr(c2)).nameMes
            ' The cancellation cites the sum equation and every matched part's congruence; the
            ' final congruence step is stored both ways on c1 and c2.
            cmt1 = CStr(topDraw.gD.addProofStep(startExpr, "Remove equal measures from each side.", "Remove the congruent segments from each side of the equation since there measures are equal.", cmt1 + "," + uses))
            startExpr = topDraw.segment(CStr(c1)).name + "@" + topDraw.segment(CStr(c2)).name
            cmt1 = CStr(topDraw.gD.addProofStep(startExpr, "Segments with equal measures are congruent.", "Segments with equal measures are congruent.", cmt1))
            topDraw.segment(CStr(c1)).setCongruent(CStr(c2), cmt1, topDraw)
            topDraw.segment(CStr(c2)).setCongruent(CStr(c1), cmt1, topDraw)

        End If
    End Sub
    ''' <summary>
    ''' Carries measures across congruences: for each congruent segment s2 other than this one,
    ''' every measure of s2 whose anglesAddition tag this segment lacks is copied here through a
    ''' chain of steps.
    ''' </summary>
    Sub simpleCongMeas()
        ' The brackets let the keyword Set serve as a variable name.
        Dim [set] As Boolean

        For Each s2Id As String In topDraw.segment(cSegmentStr.id).congruentTo().Keys
            Dim s2 As SegmentStr = topDraw.segment(topDraw.gD.getSegmentId(s2Id))
            If s2.id <> cSegmentStr.id Then
                For Each m1 As MeasureData In s2.measures
                    Dim m2 As MeasureData
                    [set] = True
                    For Each m2 In cSegmentStr.measures
                        If m2.anglesAddition = m1.anglesAddition Then
                            [set] = False
                        End If
                    Next
                    ' Example: AB@CD, CD has a measure 2x+1 and AB already has 7. The steps are
                    ' the equality of the two measure names, the equation 7=2x+1 stored through
                    ' addEquation, and AB's new measure 2x+1.
                    If [set] Then
                        Dim eq As String
                        Dim lcmt As String
                        Dim rcmt As String
                        eq = cSegmentStr.nameMes + "=" + s2.nameMes
                        lcmt = "Since " + cSegmentStr.name + " is congruent to " + s2.name + ", the segment have equal measures."
                        rcmt = CStr(topDraw.gD.addProofStep(eq, "Congruent segments have equal measure.", lcmt, CStr(m1.stepId) + "," + CStr(cSegmentStr.getCongruentStep(s2.id))))
                        For Each m2 In topDraw.segment(cSegmentStr.id).measures
                            ' An equation is added only for an existing measure that is not
                            ' equivalent to the copied one, so equal values give no trivial
                            ' equation.
                            If m2.mval.isEquivalentTo(m1.mval) = False Then
                                eq = m2.mval.str + "=" + m1.mval.str
                                lcmt = "Equate the measures of congruent segments to form an equation."
                                Dim step1 As String = CStr(topDraw.gD.addProofStep(eq, "Congruent segments have equal measure.", lcmt, rcmt + "," + CStr(m2.stepId)))
                                topDraw.segment(cSegmentStr.id).addEquation(eq, step1)
                            End If
                        Next
                        eq = cSegmentStr.nameMes + "=" + m1.mval.str
                        lcmt = "Since " + s2.nameMes + "=" + cSegmentStr.nameMes + " and " + s2.nameMes + "=" + m1.mval.str + ", then " + cSegmentStr.nameMes + "=" + m1.mval.str + "."
                        rcmt = CStr(topDraw.gD.addProofStep(eq, "Congruent segments have equal measure.", lcmt, rcmt))
                        ' The copied measure keeps s2's anglesAddition tag, so the tag test above
                        ' skips it on the next pass.
                        topDraw.segment(cSegmentStr.id).addNewMeasure(m1.mval.str, CInt(rcmt), s2.id, m1.anglesAddition)
                    End If
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Applies segment addition to each sum decomposition. If every part has a measure, the first
    ''' measure of each part is summed, the sum is set equal to each existing measure of this
    ''' segment, and it becomes a new measure, simplified when PolyOper returns a form. A part with
    ''' no measure skips the whole group.
    ''' </summary>
    Sub measureSum()
        For Each segArr As ArrayList In cSegmentStr.segmentSums
            Dim expr, use, measVal, measures, measUses, lcmt As String
            Dim notSet As Boolean
            measUses = ""
            measures = ""
            expr = ""
            measVal = ""
            notSet = False
            ' expr collects "+" and the nameMes of each part, measures collects the part ids each
            ' followed by a comma, and measUses the step of each part's first measure.
            For Each measure As String In segArr
                Dim s1 As SegmentStr = topDraw.segment(measure)
                expr = expr + "+" + s1.nameMes
                measures = measures + measure + ","
                If s1.measures.Count > 0 Then
                    For Each meas As MeasureData In s1.measures

                        measUses = measUses + CStr(meas.stepId) + ","
                        measVal = measVal + meas.mval.addPlus()
                        ' Exit For keeps only the first measure of each part.
                        Exit For
                    Next
                Else
                    notSet = True
                    Exit For
                End If
            Next
            If notSet = False Then
                lcmt = "Since " + expr + " make up the interior of " + cSegmentStr.name + ", the sum of the their measures equals the measure of " + cSegmentStr.name + "."
                Dim addStep As String = CStr(topDraw.gD.addProofStep(cSegmentStr.nameMes + "=" + expr, "Segment Addition Property", lcmt, measUses))
                For Each meas As MeasureData In topDraw.segment(cSegmentStr.id).measures

                    expr = meas.mval.str + "=" + measVal
                    If measVal <> "" Then
                        ' An equation is stored only when EquationOper does not report it as
                        ' always true, so a sum that already matches a known measure adds none;
                        ' meas.mval.getVar(0) is the variable passed to it.
                        If New EquationOper(expr, probInfo, meas.mval.getVar(0), False, False, False, False, False, False).solve(False, False, False, False, False, False).alwaysTrue = False Then
                            addStep = CStr(topDraw.gD.addProofStep(expr, "Substitute in the known values of each measure to form an equation.", "Substitute the known values of each measure to form an equation.", addStep + "," + CStr(meas.stepId)))
                            topDraw.segment(cSegmentStr.id).addEquation(expr, addStep)
                        End If
                    End If
                Next
                ' The new measure step cites the last step written, which is the addition step or
                ' the last equation step.
                addStep = CStr(topDraw.gD.addProofStep(cSegmentStr.nameMes + "=" + measVal, "Substitute in the known  measures.", "The measure of " + cSegmentStr.name + " is equal to " + measVal + ".", addStep))
                ' When simplify gives a non-empty last form, it replaces measVal and a Simplify
                ' step citing the previous one is added.
                Dim tempS As StepHolder = New PolyOper(measVal, probInfo).simplify()
                If tempS.last <> "" Then
                    measVal = tempS.last
                    addStep = CStr(topDraw.gD.addProofStep(cSegmentStr.nameMes + "=" + measVal, "Simplify", "Simplify the measure of the segment.", addStep))

                End If
                ' The new measure records the comma-joined part ids as its source.
                topDraw.segment(cSegmentStr.id).addNewMeasure(measVal, CInt(addStep), measures, use)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Turns equal measures into congruence: every other segment not yet congruent to this one that
    ''' has a measure equivalent to one of this segment's gets a congruence step citing both measure
    ''' steps, stored both ways.
    ''' </summary>
    Sub equalMeasuresCongruent()
        If topDraw.segment(cSegmentStr.id).measures.Count > 0 Then
            For Each s1 As SegmentStr In topDraw.segments
                If cSegmentStr.checkCongruent(s1.id) = False Then
                    If s1.id <> cSegmentStr.id Then
                        If s1.measures.Count > 0 Then
                            For Each m1 As MeasureData In topDraw.segment(cSegmentStr.id).measures
                                For Each m2 As MeasureData In s1.measures
                                    If m1.mval.isEquivalentTo(m2.mval) Then
                                        Dim name, lcmt, rcmt, uses As String
                                        name = cSegmentStr.name + "@" + s1.name
                                        lcmt = "Segments with equal measures are congruent."
                                        rcmt = "If two segments have an equal measure, then they are congruent."
                                        uses = CStr(m1.stepId) + "," + CStr(m2.stepId)
                                        Dim conStep As String = CStr(topDraw.gD.addProofStep(name, lcmt, rcmt, uses))
                                        topDraw.segment(cSegmentStr.id).setCongruent(s1.id, conStep, topDraw)
                                        topDraw.segment(s1.id).setCongruent(cSegmentStr.id, conStep, topDraw)
                                    End If
                                Next
                            Next
                        End If
                    End If
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Uses each recorded bisector to split this segment into two congruent halves at the meeting
    ''' point, which is a point in both includesPoints lists or an endpoint of the bisector lying on
    ''' this segment.
    ''' </summary>
    Sub checkBisector()
        If topDraw.segment(cSegmentStr.id).biSector.Count > 0 Then
            For Each spite As SegStepPair In cSegmentStr.biSector
                Dim s2Id As String = spite.name

                Dim s2 As SegmentStr = topDraw.segment(topDraw.gD.getSegmentId(s2Id))

                ' Example: this segment AB and bisector CD both listing M give halves "AM" and
                ' "MB"; these lookups use names without underscores.
                For Each point1 As String In cSegmentStr.includesPoints
                    For Each point2 As String In s2.includesPoints
                        If point1 = point2 Then
                            Dim a As String = cSegmentStr.endPoint1 + point2
                            Dim b As String = point2 + cSegmentStr.endPoint2
                            Dim ai As String = topDraw.gD.getSegmentId(a)
                            Dim bi As String = topDraw.gD.getSegmentId(b)
                            ' The interior case skips halves already congruent; the endpoint cases
                            ' below instead rely on addBisector removing its step when nothing is
                            ' new.
                            If topDraw.segment(ai).checkCongruent(bi) = False Then
                                addBisector(ai, bi, s2.name, cSegmentStr.name)
                            End If
                        End If

                    Next
                Next
                ' Only one endpoint of s2 is used, and endPoint1 is checked first.
                If cSegmentStr.checkIfPointOnSegment(s2.endPoint1) Then
                    Dim a As String = cSegmentStr.endPoint1 + s2.endPoint1
                    Dim b As String = s2.endPoint1 + cSegmentStr.endPoint2
                    Dim ai As String = topDraw.gD.getSegmentId(a)
                    Dim bi As String = topDraw.gD.getSegmentId(b)
                    addBisector(ai, bi, s2.name, cSegmentStr.name)
                ElseIf cSegmentStr.checkIfPointOnSegment(s2.endPoint2) Then
                    Dim a As String = cSegmentStr.endPoint1 + s2.endPoint2
                    Dim b As String = s2.endPoint2 + cSegmentStr.endPoint2
                    Dim ai As String = topDraw.gD.getSegmentId(a)
                    Dim bi As String = topDraw.gD.getSegmentId(b)
                    addBisector(ai, bi, s2.name, cSegmentStr.name)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Writes the halves' congruence from the bisector definition, then gives each half a measure
    ''' equal to half of each measure of this segment. cmt is the bisector step stored for the
    ''' bisector, so every step here cites it.
    ''' </summary>
    Sub addBisector(ByVal s1id As String, ByVal s2id As String, ByVal bisectorName As String, ByVal bisecteeName As String)
        Dim expr As String = topDraw.segment(s1id).name + "@" + topDraw.segment(s2id).name
        Dim lcmt As String = bisectorName + " bisects " + bisecteeName + " into two congruent segments."
        Dim rcmt As String = "Segment Bisector Definition"
        Dim cmt As String = topDraw.segment(cSegmentStr.id).bisectorStepMin(topDraw.gD.getSegmentId(bisectorName))
        Dim bisectStep As String = CStr(topDraw.gD.addProofStep(expr, rcmt, lcmt, cmt))
        ' Or, unlike OrElse, calls setCongruent in both directions; if neither reports a change,
        ' the step just added is removed so no duplicate congruence stays in the proof.
        If topDraw.segment(s1id).setCongruent(s2id, bisectStep, topDraw) Or topDraw.segment(s2id).setCongruent(s1id, bisectStep, topDraw) Then

        Else
            topDraw.gD.removeLastProofStep()
        End If
        If cSegmentStr.measures.Count > 0 Then
            For Each meas As MeasureData In cSegmentStr.measures
                Dim nMeasVal As String
                Dim counter1, counter2 As Integer
                Dim s1T As SegmentStr = topDraw.segment(s1id)
                Dim s2T As SegmentStr = topDraw.segment(s2id)
                ' A measure with several terms or a fraction is wrapped before halving, so 2x+4
                ' becomes "(2x+4)/2" while 10 becomes "10/2".
                If meas.mval.numberOfTerms > 1 Or meas.mval.hasFraction Then
                    nMeasVal = "(" + meas.mval.str + ")/2"
                Else
                    nMeasVal = meas.mval.str + "/2"
                End If

                expr = s1T.nameMes + "=" + nMeasVal
                ' Each half gets its own step citing the bisector step and the whole segment's
                ' measure step.
                counter1 = topDraw.gD.addProofStep(expr, rcmt, lcmt, cmt + "," + CStr(meas.stepId))

                expr = s2T.nameMes + "=" + nMeasVal
                counter2 = topDraw.gD.addProofStep(expr, rcmt, lcmt, cmt + "," + CStr(meas.stepId))
                Dim tempS As StepHolder = New PolyOper(nMeasVal, probInfo).simplify()
                ' When simplify gives a form, each half gets a Simplify step citing its own
                ' earlier step.
                If tempS.last <> "" Then
                    nMeasVal = tempS.last

                    counter1 = topDraw.gD.addProofStep(s1T.nameMes + "=" + nMeasVal, "Simplify", "Simplify the expression.", CStr(counter1))
                    counter2 = topDraw.gD.addProofStep(s2T.nameMes + "=" + nMeasVal, "Simplify", "Simplify the expression.", CStr(counter2))
                End If
                topDraw.segment(s1id).topLevel = topDraw
                topDraw.segment(s2id).topLevel = topDraw
                ' Each half's measure records this segment's id as source and the tag "1/2 m" plus
                ' its name, e.g. "1/2 mAB" for AB.
                topDraw.segment(s1id).addNewMeasure((nMeasVal), CInt(counter1), cSegmentStr.id, "1/2 m" + cSegmentStr.name)
                topDraw.segment(s2id).addNewMeasure((nMeasVal), CInt(counter2), cSegmentStr.id, "1/2 m" + cSegmentStr.name)

            Next
        End If

    End Sub

    ''' <summary>
    ''' Applies the transitive property: for each s2 congruent to this segment and each s3 congruent
    ''' to s2, a congruence between this segment and s3 is written, citing both links. Example:
    ''' AB@CD and CD@EF give AB@EF.
    ''' </summary>
    Sub checkDoubleCongruent()
        Dim cStep As Integer
        Dim cGroup As New ArrayList
        Dim s3 As SegmentStr
        ' The keys are copied to cGroup first, so congruences added to this segment during the
        ' loop do not change what the outer loop walks.
        For Each s2 As String In cSegmentStr.congruentTo().Keys
            cGroup.Add(s2)
        Next
        Dim s2id As String

        For Each s2id In cGroup

            Dim s2 As SegmentStr = topDraw.segment(topDraw.gD.getSegmentId(s2id))
            s2.topLevel = topDraw
            Dim s3id As String
            For Each s3id In topDraw.segment(s2.id).congruentTo().Keys
                s3 = topDraw.segment(topDraw.gD.getSegmentId(s3id))
                s3.topLevel = topDraw
                ' s3 must differ from both s2 and this segment, and must not already be congruent
                ' to this segment.
                If s2.id <> s3.id And cSegmentStr.id <> s3.id Then
                    If topDraw.segment(cSegmentStr.id).checkCongruent(s3.id) = False Then
                        Dim expr As String = "Since " + cSegmentStr.name + "@" + s2.name + " and " + s2.name + "@" + s3.name + ", then " + cSegmentStr.name + "@" + s3.name + " by the transitive property."
                        Dim lcmt As String = CStr(topDraw.segment(s2.id).getCongruentStep(s3.id)) + "," + CStr(topDraw.segment(cSegmentStr.id).getCongruentStep(s2.id))
                        cStep = topDraw.gD.addProofStep(cSegmentStr.name + "@" + s3.name, "Transitive Property", expr, lcmt)
                        topDraw.segment(cSegmentStr.id).setCongruent(s3.id, cStep, topDraw)
                        topDraw.segment(s3.id).setCongruent(cSegmentStr.id, cStep, topDraw)
                    End If

                End If

            Next
        Next
    End Sub
    ''' <summary>
    ''' Writes linear pairs: for each point P inside this segment AB and each segment with an
    ''' endpoint at P whose other end is X, the angles APX and BPX lie along AB and are supplements.
    ''' </summary>
    Sub findAllStraightAnglesMadeUpByTwo()

        Dim angStr1, angStr2, angId1, angId2, seg As String
        For Each seg In cSegmentStr.includesPoints
            Dim s1 As SegmentStr
            For Each s1 In topDraw.segments
                If s1.endPoint1 = seg Then
                    angStr1 = "<ANGLE>" + cSegmentStr.endPoint1 + seg + s1.endPoint2
                    angStr2 = "<ANGLE>" + cSegmentStr.endPoint2 + seg + s1.endPoint2
                ElseIf s1.endPoint2 = seg Then
                    angStr1 = "<ANGLE>" + cSegmentStr.endPoint1 + seg + s1.endPoint1
                    angStr2 = "<ANGLE>" + cSegmentStr.endPoint2 + seg + s1.endPoint1
                End If

                ' Both names must resolve to angles, and the pair is written only when
                ' checkStraightAngle does not already report it; each angle then records the other
                ' as straight-angle partner and as linear pair.
                If angStr1 <> "" Then
                    angId1 = topDraw.gD.getAngleId(angStr1)
                    angId2 = topDraw.gD.getAngleId(angStr2)
                    If angId1 <> "" And angId2 <> "" Then
                        Dim ang1 As AngleStr = topDraw.angle(angId1)
                        Dim ang2 As AngleStr = topDraw.angle(angId2)
                        If ang1.checkStraightAngle(ang2.id) = False Then
                            Dim use As String = CStr(topDraw.gD.addProofStep(ang1.name + " and " + ang2.name + " are supplements", "Linear Pairs are Supplements", "Two angles that meet to form a straight angle are linear pairs and therefore are supplements.", ""))
                            ang1.addStraightAngle(angId2, use)
                            ang2.addStraightAngle(angId1, use)
                            ang1.addLinearPair(angId2)
                            ang2.addLinearPair(angId1)
                        End If
                    End If
                End If
            Next
        Next

    End Sub


    ''' <summary>
    ''' Returns True when a segment named p1+p2 exists and tp1 or tp2 lies on it.
    ''' </summary>
    Private Function checkTransversal(ByVal p1 As String, ByVal p2 As String, ByVal tp1 As String, ByVal tp2 As String)
        Dim transId As String = topDraw.gD.getSegmentId(p1 + p2)
        If transId <> "" Then
            If topDraw.segment(transId).checkIfPointOnSegment(tp2) Or topDraw.segment(transId).checkIfPointOnSegment(tp1) Then
                Return True
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Tries to prove this segment parallel to segid using the transversal through transversalP1
    ''' and transversalP2. The transversal must exist, and the attempt is dropped when either
    ''' transversal point lies on a segment joining an endpoint of each of the two segments.
    ''' Candidate angle pairs are queued with temporary set, and any congruent pair yields a
    ''' parallel step.
    ''' </summary>
    Private Sub proveParallelOnce(ByVal segid As String, ByVal transversalP1 As String, ByVal transversalP2 As String, Optional ByVal transId As String = "")
        Dim cmt1, expr, rcmt, lcmt As String
        Dim transversalSegid As String = topDraw.gD.getSegmentId("_" + transversalP1 + transversalP2 + "_")
        Dim s1 As SegmentStr = topDraw.segment(segid)
        If transversalSegid <> "" Then 'Make sure the transversal exists
            Dim found As Boolean = checkTransversal(s1.endPoint1, cSegmentStr.endPoint1, transversalP1, transversalP2)
            found = found Or checkTransversal(s1.endPoint1, cSegmentStr.endPoint2, transversalP1, transversalP2)
            found = found Or checkTransversal(s1.endPoint2, cSegmentStr.endPoint1, transversalP1, transversalP2)
            found = found Or checkTransversal(s1.endPoint2, cSegmentStr.endPoint2, transversalP1, transversalP2)

            If found = False Then
                Dim transIdT As String
                ' An explicit transId wins; otherwise the transversal is looked up by the plain
                ' name transversalP1 + transversalP2.
                If transId = "" Then
                    transIdT = findTransversal(transversalP1, transversalP2)
                Else
                    transIdT = transId
                End If

                If transIdT <> "" Then
                    ' The lists are cleared before each attempt, so pairs left by an earlier
                    ' attempt that exited early are never reused.
                    clearCreatedAngles()
                    topDraw.segment(s1.id).topLevel = topDraw
                    Dim ap As AnglePair
                    setupAlternateAngle(cSegmentStr.id, s1.id, transIdT, transversalP1, transversalP2, True)
                    ' Each congruent alternate interior pair adds a parallel step citing the
                    ' congruence and stores it both ways; the attempt ends once
                    ' identifyShortestUsesReturnNumberofSteps returns 1 for the new step,
                    ' otherwise later pairs may add further parallel steps.
                    For Each ap In altIntAnglesCreated
                        If topDraw.angle(ap.ang1Id).checkCongruent(ap.ang2Id) Then
                            lcmt = "If two lines are cut by a transversal and the alternate interior angles are congruent, the lines are parallel."
                            rcmt = "Alternate Interior Angles Converse"
                            expr = cSegmentStr.name + "<PAR>" + s1.name
                            cmt1 = CStr(topDraw.gD.addProofStep(expr, rcmt, lcmt, CStr(topDraw.angle(ap.ang1Id).getCongruentStep(ap.ang2Id))))
                            topDraw.segment(cSegmentStr.id).setParallel(CInt(s1.id), cmt1)
                            topDraw.segment(s1.id).setParallel(CInt(cSegmentStr.id), cmt1)
                            Dim newSteps As New ArrayList
                            newSteps.Add(cmt1)
                            Dim num As Integer = CInt(identifyShortestUsesReturnNumberofSteps(newSteps, topDraw))
                            If num = 1 Then
                                Exit Sub 'if this % shows parallel, then leave otherwise try next alt ext
                            End If
                        End If
                    Next
                    ' Same handling for alternate exterior pairs, reached only when no interior
                    ' pair ended the attempt.
                    For Each ap In altExtAnglesCreated
                        If topDraw.angle(ap.ang1Id).checkCongruent(ap.ang2Id) Then
                            lcmt = "If two lines are cut by a transversal and the alternate exterior angles are congruent, the lines are parallel."
                            expr = cSegmentStr.name + "<PAR>" + s1.name
                            rcmt = "Alternate Exterior Angles Converse"
                            cmt1 = CStr(topDraw.gD.addProofStep(expr, rcmt, lcmt, CStr(topDraw.angle(ap.ang1Id).getCongruentStep(ap.ang2Id))))
                            topDraw.segment(cSegmentStr.id).setParallel(CInt(s1.id), cmt1)
                            topDraw.segment(s1.id).setParallel(CInt(cSegmentStr.id), cmt1)
                            Dim newSteps As New ArrayList
                            newSteps.Add(cmt1)
                            Dim num As Integer = CInt(identifyShortestUsesReturnNumberofSteps(newSteps, topDraw))
                            If num = 1 Then
                                Exit Sub 'if this % shows parallel, then leave otherwise try next alt ext
                            End If
                        End If
                    Next
                    ' Corresponding pairs are tried last, with the same early exit.
                    For Each ap In corrAnglesCreated
                        If topDraw.angle(ap.ang1Id).checkCongruent(ap.ang2Id) Then
                            lcmt = "If two lines are cut by a transversal and the corresponding angles are congruent, the lines are parallel."
                            rcmt = "Corresponding Angles Converse"
                            expr = cSegmentStr.name + "<PAR>" + s1.name
                            cmt1 = CStr(topDraw.gD.addProofStep(expr, rcmt, lcmt, CStr(topDraw.angle(ap.ang1Id).getCongruentStep(ap.ang2Id))))
                            topDraw.segment(cSegmentStr.id).setParallel(CInt(s1.id), cmt1)
                            topDraw.segment(s1.id).setParallel(CInt(cSegmentStr.id), cmt1)
                            Dim newSteps As New ArrayList
                            newSteps.Add(cmt1)
                            Dim num As Integer = CInt(identifyShortestUsesReturnNumberofSteps(newSteps, topDraw))

                            If num = 1 Then
                                Exit Sub 'if this % shows parallel, then leave otherwise try next alt ext
                            End If
                        End If
                    Next
                    clearCreatedAngles()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' For each segment not yet parallel to this one and not crossing it, tries every endpoint
    ''' pairing as transversal points in both orders, then every pairing of included points, and for
    ''' those also every segment through both points as an explicit transversal.
    ''' </summary>
    Private Sub proveParallel()
        For Each s1 As SegmentStr In topDraw.segments
            If cSegmentStr.checkParallel(s1.id) = False Then
                If cSegmentStr.insersectsWith(s1.id) = False Then
                    proveParallelOnce(s1.id, s1.endPoint1, cSegmentStr.endPoint1)
                    proveParallelOnce(s1.id, cSegmentStr.endPoint1, s1.endPoint1)
                    proveParallelOnce(s1.id, s1.endPoint1, cSegmentStr.endPoint2)
                    proveParallelOnce(s1.id, cSegmentStr.endPoint2, s1.endPoint1)
                    proveParallelOnce(s1.id, s1.endPoint2, cSegmentStr.endPoint1)
                    proveParallelOnce(s1.id, cSegmentStr.endPoint1, s1.endPoint2)
                    proveParallelOnce(s1.id, s1.endPoint2, cSegmentStr.endPoint2)
                    proveParallelOnce(s1.id, cSegmentStr.endPoint2, s1.endPoint2)

                    For Each parallelPoint1 As String In cSegmentStr.includesPoints
                        For Each parallelPoint2 As String In s1.includesPoints
                            proveParallelOnce(s1.id, parallelPoint1, parallelPoint2)
                            proveParallelOnce(s1.id, parallelPoint2, parallelPoint1)
                            For Each trans As SegmentStr In topDraw.segments
                                If trans.checkIfPointOnSegment(parallelPoint1) And trans.checkIfPointOnSegment(parallelPoint2) Then
                                    proveParallelOnce(s1.id, parallelPoint1, parallelPoint2, trans.id)
                                End If
                            Next
                        Next
                    Next

                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' On the first turn, spreads each parallel fact to the pieces of both segments: sub-segments
    ''' of the other segment between its included points and endpoints, and pieces of this segment,
    ''' are made parallel with the same reason, explanation and uses as the original step. Example:
    ''' AB parallel to CD with E on CD gives AB parallel to EC and ED when those segments exist.
    ''' </summary>
    Private Sub setupSameSegParallels()
        ' The parallel list is copied first because createExtraParallel adds parallels to this
        ' segment while the loop runs.
        Dim parallelGoupCopy As New ArrayList
        For Each spite As SegStepPair In topDraw.segment(cSegmentStr.id).parallelTo()
            parallelGoupCopy.Add(spite)
        Next

        For Each spite2 As SegStepPair In parallelGoupCopy
            Dim s1id As String = topDraw.gD.getSegmentId(spite2.name)
            Dim s1 As SegmentStr = topDraw.segment(s1id)
            Dim s2id As String

            For Each point2 As String In s1.includesPoints
                s1id = topDraw.gD.getSegmentId(point2 + s1.endPoint1)
                createExtraParallel(cSegmentStr.id, s1id, spite2.stepId)
                For Each point3 As String In s1.includesPoints
                    If point2 <> point3 Then
                        s1id = topDraw.gD.getSegmentId(point2 + point3)
                        createExtraParallel(cSegmentStr.id, s1id, spite2.stepId)
                    End If
                Next
                s1id = topDraw.gD.getSegmentId(point2 + s1.endPoint2)
                createExtraParallel(cSegmentStr.id, s1id, spite2.stepId)
                For Each point3 As String In s1.includesPoints
                    If point2 <> point3 Then
                        s1id = topDraw.gD.getSegmentId(point2 + point3)
                        createExtraParallel(cSegmentStr.id, s1id, spite2.stepId)
                    End If
                Next
                'Yep, a no joke quadruple nested for loop
                For Each point1 As String In cSegmentStr.includesPoints
                    s2id = topDraw.gD.getSegmentId(point1 + cSegmentStr.endPoint1)
                    createExtraParallel(s2id, s1id, spite2.stepId)
                    s2id = topDraw.gD.getSegmentId(point1 + cSegmentStr.endPoint2)
                    createExtraParallel(s2id, s1id, spite2.stepId)
                    For Each point4 As String In cSegmentStr.includesPoints
                        If point4 <> point1 Then
                            s2id = topDraw.gD.getSegmentId(point1 + point4)
                            createExtraParallel(s2id, s1id, spite2.stepId)
                            For Each point3 As String In s1.includesPoints
                                If point2 <> point3 Then
                                    s1id = topDraw.gD.getSegmentId(point2 + point3)
                                    createExtraParallel(s2id, s1id, spite2.stepId)
                                End If
                            Next
                        End If
                    Next
                Next
            Next
        Next


    End Sub

    ''' <summary>
    ''' Adds a parallel step between two segments unless either already records the other, copying
    ''' reason, explanation and uses from step origStepId so the new fact rests on the same grounds;
    ''' s1id holds the new step number here, not a segment id.
    ''' </summary>
    Private Sub createExtraParallel(ByVal sid1 As String, ByVal sid2 As String, ByVal origStepId As String)
        Dim s1, s2 As SegmentStr
        s1 = topDraw.segment(sid1)
        s2 = topDraw.segment(sid2)
        If s1.checkParallel(sid2) = False And s2.checkParallel(sid1) = False Then
            Dim step1 As ProofStep = topDraw.gD.getProofStep(CInt(origStepId))
            Dim expression As String = s1.name + "<PAR>" + s2.name
            Dim s1id As String = CStr(topDraw.gD.addProofStep(expression, step1.reason, step1.explanation, step1.usesStr()))
            topDraw.segment(sid1).topLevel = topDraw
            topDraw.segment(sid2).topLevel = topDraw
            topDraw.segment(sid1).setParallel(CInt(sid2), s1id)
            topDraw.segment(sid2).setParallel(CInt(sid1), s1id)
        End If
    End Sub

    ''' <summary>
    ''' Empties all three lists of angle pairs queued in temporary mode.
    ''' </summary>
    Private Sub clearCreatedAngles()
        altIntAnglesCreated.Clear()
        altExtAnglesCreated.Clear()
        corrAnglesCreated.Clear()
    End Sub
    ''' <summary>
    ''' Writes the reflexive congruence once per segment; a non-empty reflexiveStep shows it is
    ''' already done, and the segment is then stored as congruent to itself.
    ''' </summary>
    Private Sub reflexiveProp()
        If topDraw.segment(cSegmentStr.id).reflexiveStep = "" Then
            Dim rstepS As String = CStr(topDraw.gD.addProofStep(cSegmentStr.name + "@" + cSegmentStr.name, "Reflexive Property", cSegmentStr.name + " is congruent to itself by the reflexive property.", ""))
            topDraw.segment(cSegmentStr.id).reflexiveStep = rstepS
            topDraw.segment(cSegmentStr.id).setCongruent(cSegmentStr.id, rstepS, topDraw)
        End If
    End Sub
    ''' <summary>
    ''' Scans the whole drawing, not just this segment: each pair of distinct segments where a point
    ''' included in one lies on the other gets its vertical angles set up at that point.
    ''' </summary>
    Private Sub findVerticalAngles()
        For Each seg1 As SegmentStr In topDraw.segments
            For Each point As String In seg1.includesPoints
                For Each seg2 As SegmentStr In topDraw.segments
                    If seg2.checkIfPointOnSegment(point) And seg2.id <> seg1.id Then
                        setupVerticalAngle(seg1.id, seg2.id, point)
                    End If
                Next
            Next
        Next
    End Sub
    ''' <summary>
    ''' At pivot P with seg1 = AB and seg2 = CD, the opposite pairs are APD with CPB and APC with
    ''' DPB. For each pair whose angles both exist, a Vertical Angles step with no uses is written
    ''' and oppAngle and oppAngleStep are stored by angle name; setupAlternateAngle later reads
    ''' oppAngle.
    ''' </summary>
    Private Sub setupVerticalAngle(ByVal seg1id As String, ByVal seg2id As String, ByVal pivot As String)
        Dim Cangs, lcmt, uses As String
        uses = ""
        Dim rstep As Integer
        Dim angle1Str, angle1Id, angle2Str, angle2Id As String
        Dim angle3Str, angle3Id, angle4Str, angle4Id As String
        angle1Str = "<ANGLE>" + topDraw.segment(seg1id).endPoint1 + pivot + topDraw.segment(seg2id).endPoint2
        angle2Str = "<ANGLE>" + topDraw.segment(seg2id).endPoint1 + pivot + topDraw.segment(seg1id).endPoint2
        angle1Id = topDraw.gD.getAngleId(angle1Str)
        angle2Id = topDraw.gD.getAngleId(angle2Str)
        angle3Str = "<ANGLE>" + topDraw.segment(seg1id).endPoint1 + pivot + topDraw.segment(seg2id).endPoint1
        angle4Str = "<ANGLE>" + topDraw.segment(seg2id).endPoint2 + pivot + topDraw.segment(seg1id).endPoint2
        angle3Id = topDraw.gD.getAngleId(angle3Str)
        angle4Id = topDraw.gD.getAngleId(angle4Str)

        If angle1Id <> "" And angle2Id <> "" Then
            angle1Str = topDraw.angle(angle1Id).name
            angle2Str = topDraw.angle(angle2Id).name
            ' If the first angle has no opposite, both get one; if only the second lacks one, only
            ' the second is updated; if both have one, nothing is written.
            If topDraw.angle(angle1Id).hasOpposite = False Then
                Cangs = angle1Str + " and " + angle2Str + " are vertical angles."
                lcmt = "The angles formed by two straight lines intersecting are vertical."
                rstep = topDraw.gD.addProofStep(Cangs, "Vertical Angles", lcmt, uses)
                topDraw.angle(angle1Id).oppAngle = angle2Str
                topDraw.angle(angle1Id).oppAngleStep = CStr(rstep)
                topDraw.angle(angle2Id).oppAngle = angle1Str
                topDraw.angle(angle2Id).oppAngleStep = CStr(rstep)
            ElseIf topDraw.angle(angle2Id).hasOpposite = False Then
                Cangs = angle1Str + " and " + angle2Str + " are vertical angles."
                lcmt = "The angles formed by two straight lines intersecting are vertical."
                rstep = topDraw.gD.addProofStep(Cangs, "Vertical Angles", lcmt, uses)

                topDraw.angle(angle2Id).oppAngle = angle1Str
                topDraw.angle(angle2Id).oppAngleStep = CStr(rstep)

            End If
        End If
        If angle3Id <> "" And angle4Id <> "" Then
            angle3Str = topDraw.angle(angle3Id).name
            angle4Str = topDraw.angle(angle4Id).name
            If topDraw.angle(angle3Id).hasOpposite = False Then
                Cangs = angle3Str + " and " + angle4Str + " are vertical angles."
                lcmt = "The angles formed by two straight lines intersecting are vertical."
                rstep = topDraw.gD.addProofStep(Cangs, "Vertical Angles", lcmt, uses)
                topDraw.angle(angle3Id).oppAngle = angle4Str
                topDraw.angle(angle3Id).oppAngleStep = CStr(rstep)
                topDraw.angle(angle4Id).oppAngle = angle3Str
                topDraw.angle(angle4Id).oppAngleStep = CStr(rstep)
            ElseIf topDraw.angle(angle4Id).hasOpposite = False Then
                Cangs = angle3Str + " and " + angle4Str + " are vertical angles."
                lcmt = "The angles formed by two straight lines intersecting are vertical."
                rstep = topDraw.gD.addProofStep(Cangs, "Vertical Angles", lcmt, uses)
                topDraw.angle(angle4Id).oppAngle = angle3Str
                topDraw.angle(angle4Id).oppAngleStep = CStr(rstep)

            End If
        End If


    End Sub
    ''' <summary>
    ''' Looks up the segment named p + p2 with no underscores; callers treat an empty result as no
    ''' transversal.
    ''' </summary>
    Private Function findTransversal(ByVal p As String, ByVal p2 As String) As String
        Dim transp As String = topDraw.gD.getSegmentId(p + p2)

        Return transp

    End Function
    ''' <summary>
    ''' For each segment parallel to this one, sets up permanent angle relations (temporary False)
    ''' for every transversal joining an included point of each, then for each of the four
    ''' endpoint-to-endpoint segments.
    ''' </summary>
    Private Sub findAlternateAngles()
        Dim s2idString, s1, s2, st, ang1Id, cmt, s1id As String
        For Each sgp As SegStepPair In topDraw.segment(cSegmentStr.id).parallelTo()
            s2idString = sgp.name
            s1id = topDraw.gD.getSegmentId(s2idString)
            For Each s1 In cSegmentStr.includesPoints 'For every point in s1 (the one in question)
                For Each s2 In topDraw.segment(s1id).includesPoints 'For every point in s2
                    ' The pair of points must resolve both as "_" + s1 + s2 + "_" and as the plain
                    ' name used by findTransversal.
                    st = topDraw.gD.getSegmentId("_" + s1 + s2 + "_")
                    If st <> "" Then 'If it represents a segment
                        ang1Id = findTransversal(s1, s2) 'ang1Id will be the segment that intersects segment 1 and 2
                        If ang1Id <> "" Then
                            setupAlternateAngle(cSegmentStr.id, s1id, ang1Id, s1, s2, False)
                        End If
                    End If

                Next
            Next

            cmt = topDraw.gD.getSegmentId(cSegmentStr.endPoint1 + topDraw.segment(s1id).endPoint1)
            If cmt <> "" Then
                setupAlternateAngle(cSegmentStr.id, s1id, cmt, cSegmentStr.endPoint1, topDraw.segment(s1id).endPoint1, False)
            End If
            cmt = topDraw.gD.getSegmentId(cSegmentStr.endPoint1 + topDraw.segment(s1id).endPoint2)
            If cmt <> "" Then
                setupAlternateAngle(cSegmentStr.id, s1id, cmt, cSegmentStr.endPoint1, topDraw.segment(s1id).endPoint2, False)
            End If
            cmt = topDraw.gD.getSegmentId(cSegmentStr.endPoint2 + topDraw.segment(s1id).endPoint1)
            If cmt <> "" Then
                setupAlternateAngle(cSegmentStr.id, s1id, cmt, cSegmentStr.endPoint2, topDraw.segment(s1id).endPoint1, False)
            End If
            cmt = topDraw.gD.getSegmentId(cSegmentStr.endPoint2 + topDraw.segment(s1id).endPoint2)
            If cmt <> "" Then
                setupAlternateAngle(cSegmentStr.id, s1id, cmt, cSegmentStr.endPoint2, topDraw.segment(s1id).endPoint2, False)
            End If
        Next
    End Sub
    ''' <summary>
    ''' With temporary set, only queues the pair for proveParallelOnce; otherwise writes an
    ''' alternate interior step unless checkAltInt already reports the pair, and records it on both
    ''' angles with that step.
    ''' </summary>
    Private Sub setAlternateInt(ByVal ang1 As String, ByVal ang2 As String, ByVal uses As String, ByVal temporary As Boolean)
        Dim ang3 As AnglePair
        Dim ang1T As AngleStr = topDraw.angle(ang1)
        Dim ang2T As AngleStr = topDraw.angle(ang2)
        Dim expr, reason As String
        expr = ang1T.name + " and " + ang2T.name + " are alternate interior angles."
        reason = "Alternate interior angles are two interior angles that lie on different parallel lines and on opposite sides of a transversal."
        ang3 = New AnglePair()
        ang3.ang1Id = ang1T.id
        ang3.ang2Id = ang2T.id
        ang3.temp = temporary
        If temporary = False Then
            If topDraw.angle(ang1T.id).checkAltInt(ang2T.id) = False Then
                Dim s1 As String = CStr(topDraw.gD.addProofStep(expr, "Alternate Interior Angles", reason, uses))
                topDraw.angle(ang1T.id).addAltIntAngle(ang2T.id, s1)
                topDraw.angle(ang2T.id).addAltIntAngle(ang1T.id, s1)
            End If
        Else
            altIntAnglesCreated.Add(ang3)
        End If


    End Sub
    ''' <summary>
    ''' Same as setAlternateInt for alternate exterior angles, using checkAltExt and
    ''' altExtAnglesCreated.
    ''' </summary>
    Private Sub setAlternateExt(ByVal ang1 As String, ByVal ang2 As String, ByVal uses As String, ByVal temporary As Boolean)
        Dim ang3 As AnglePair
        Dim ang1T As AngleStr = topDraw.angle(ang1)
        Dim ang2T As AngleStr = topDraw.angle(ang2)
        Dim expr, reason As String
        expr = ang1T.name + " and " + ang2T.name + " are alternate exterior angles."
        reason = "Alternate exterior angles are two exterior angles on opposite sides of a transversal which lie on different parallel lines."
        ang3 = New AnglePair()
        ang3.ang1Id = ang1T.id
        ang3.ang2Id = ang2T.id
        ang3.temp = temporary
        If temporary = False Then
            If topDraw.angle(ang1T.id).checkAltExt(ang2T.id) = False Then
                Dim s1 As String = CStr(topDraw.gD.addProofStep(expr, "Alternate Exterior Angles", reason, uses))
                topDraw.angle(ang1T.id).addAltExtAngle(ang2T.id, s1)
                topDraw.angle(ang2T.id).addAltExtAngle(ang1T.id, s1)
            End If
        Else
            altExtAnglesCreated.Add(ang3)
        End If
    End Sub
    ''' <summary>
    ''' Same pattern for corresponding angles using checkCorresponding; the queued pair lists ang2
    ''' first.
    ''' </summary>
    Private Sub setCorresponding(ByVal ang1 As String, ByVal ang2 As String, ByVal uses As String, ByVal temporary As Boolean)
        Dim ang1T As AngleStr = topDraw.angle(ang1)
        Dim ang2T As AngleStr = topDraw.angle(ang2)
        Dim expr, reason As String
        Dim ang3 As AnglePair
        ang3 = New AnglePair()
        ang3.ang1Id = ang2T.id
        ang3.ang2Id = ang1T.id
        ang3.temp = temporary
        If temporary = False Then
            expr = ang1T.name + " and " + ang2T.name + " are corresponding angles."
            reason = "Corresponding angles are located on the same side of the transversal, one interior angle and one exterior angle."
            If topDraw.angle(ang1T.id).checkCorresponding(ang2T.id) = False Then
                Dim s1 As String = CStr(topDraw.gD.addProofStep(expr, "Corresponding Angles", reason, uses))
                topDraw.angle(ang1T.id).addCorresponding(ang2T.id, s1)
                topDraw.angle(ang2T.id).addCorresponding(ang1T.id, s1)
            End If
        Else
            corrAnglesCreated.Add(ang3)
        End If


    End Sub
    Private Sub setSameSideInt(ByVal ang1 As String, ByVal ang2 As String, ByVal uses As String, ByVal temporary As Boolean)
        Dim ang3 As AnglePair
        Dim ang1T As AngleStr = topDraw.angle(ang1)
        Dim ang2T As AngleStr = topDraw.angle(ang2)
        Dim expr, reason As String
        expr = ang1T.name + " and " + ang2T.name + " are same side interior angles."
        reason = "Alternate interior angles are two interior angles that lie on different parallel lines and on opposite sides of a transversal."
        ang3 = New AnglePair()
        ang3.ang1Id = ang1T.id
        ang3.ang2Id = ang2T.id
        ang3.temp = temporary
        If temporary = False Then
            If topDraw.angle(ang1T.id).checkAltInt(ang2T.id) = False Then
                Dim s1 As String = CStr(topDraw.gD.addProofStep(expr, "Alternate Interior Angles", reason, uses))
                topDraw.angle(ang1T.id).addAltIntAngle(ang2T.id, s1)
                topDraw.angle(ang2T.id).addAltIntAngle(ang1T.id, s1)
            End If
        Else
            altIntAnglesCreated.Add(ang3)

        End If
    End Sub
    ''' <summary>
    ''' After the tag is removed, the first three characters are read as point names, so point names
    ''' are single characters here and a shorter name makes Chars throw.
    ''' </summary>
    Private Function verifyAngleIsOnTransversal(ByVal ang As String, ByVal s1 As String, ByVal s2 As String, ByVal transversal As String) As String
        Dim nAndle, ang1, ang2 As String
        Dim s As SegmentStr = topDraw.segment(transversal)
        Dim found As Boolean
        nAndle = ang.Replace("<ANGLE>", "")
        ang1 = topDraw.gD.getSegmentId("_" + nAndle.Chars(0) + nAndle.Chars(1) + "_")
        ang2 = topDraw.gD.getSegmentId("_" + nAndle.Chars(1) + nAndle.Chars(2) + "_")
        found = True
        If ang1 = s.id Or ang1 = s1 Or ang1 = s2 Then
            found = True
        ElseIf ang2 = s.id Or ang2 = s1 Or ang2 = s2 Then
            found = True
        ElseIf s.checkIfPointOnSegment(nAndle.Chars(0)) And s.checkIfPointOnSegment(nAndle.Chars(1)) Then
            found = True
        ElseIf s.checkIfPointOnSegment(nAndle.Chars(1)) And s.checkIfPointOnSegment(nAndle.Chars(2)) Then
            found = True
        End If
        If found = True Then
            Return ang
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Sets up angle relations for seg1 and seg2 cut by a transversal through p1 and p2: angles at
    ''' p1 have arms toward an end of seg1 and toward p2, angles at p2 toward an end of seg2 and p1.
    ''' Two alternate interior pairs are chosen from end-point ordering, corresponding pairs come
    ''' from vertical opposites, and opposites of each interior pair form alternate exterior pairs.
    ''' With temporary set, pairs are only queued.
    ''' </summary>
    Private Sub setupAlternateAngle(ByVal seg1id As String, ByVal seg2id As String, ByVal transversal As String, ByVal p1 As String, ByVal p2 As String, ByVal temporary As Boolean)
        Dim angle1Str, angle1Id, angle2Id As String
        Dim alt1, sameSide1, oppAngStr1, clcmt As String
        Dim pp1Str, pp2Str, innerpp1Str, innerpp2Str As String
        Dim pp1, pp2, innerpp1, innerpp2 As PointStr
        Dim vertAng1, vertAng2 As AngleStr
        Dim mainId, vertAngle2Id As String
        Dim vertAng1Id, vertAng2Id, vertAng3Id, vertAng4Id As String
        alt1 = ""
        angle1Str = ""
        sameSide1 = ""
        oppAngStr1 = ""
        Dim vertAng1s, vertAng2s As String

        clcmt = ""
        pp1Str = topDraw.segment(seg1id).endPoint1
        pp2Str = topDraw.segment(seg1id).endPoint2
        innerpp1Str = topDraw.segment(seg2id).endPoint1
        innerpp2Str = topDraw.segment(seg2id).endPoint2
        ' Indexing a segment by a point name yields that point's PointStr; its x and y fields are
        ' text parsed with CSng below, so non-numeric text throws InvalidCastException.
        pp1 = topDraw.segment(seg1id)(pp1Str)
        pp2 = topDraw.segment(seg1id)(pp2Str)
        innerpp1 = topDraw.segment(seg2id)(innerpp1Str)
        innerpp2 = topDraw.segment(seg2id)(innerpp2Str)



        angle1Str = verifyAngleIsOnTransversal("<ANGLE>" + pp1Str + p1 + p2, seg1id, seg2id, transversal)
        ' When the .x values of seg1's ends differ by less than 40, the .y values decide;
        ' otherwise the .x values. alt1 uses the seg2 end ordered opposite to pp1: if pp1's value
        ' is larger than pp2's, the smaller seg2 end is used, and the other way round. Equal
        ' values leave alt1 empty.
        If Math.Abs(CSng(pp2.x.str) - CSng(pp1.x.str)) < 40 Then
            If CSng(pp2.y.str) < CSng(pp1.y.str) Then
                If CSng(innerpp2.y.str) > CSng(innerpp1.y.str) Then
                    alt1 = "<ANGLE>" + innerpp1Str + p2 + p1
                Else
                    alt1 = "<ANGLE>" + innerpp2Str + p2 + p1

                End If
            ElseIf CSng(pp2.y.str) > CSng(pp1.y.str) Then
                If CSng(innerpp2.y.str) > CSng(innerpp1.y.str) Then
                    alt1 = "<ANGLE>" + innerpp2Str + p2 + p1
                Else
                    alt1 = "<ANGLE>" + innerpp1Str + p2 + p1

                End If
            End If
        Else
            If CSng(pp2.x.str) < CSng(pp1.x.str) Then
                If CSng(innerpp2.x.str) > CSng(innerpp1.x.str) Then
                    alt1 = "<ANGLE>" + innerpp1Str + p2 + p1
                Else
                    alt1 = "<ANGLE>" + innerpp2Str + p2 + p1
                End If
            ElseIf CSng(pp2.x.str) > CSng(pp1.x.str) Then
                ' Example with .x values A 0, B 100 for seg1 AB and C 0, D 100 for seg2 CD, and
                ' transversal points P and Q: pp2 is larger and D is the larger seg2 end, so alt1
                ' is "DQP", paired with "APQ".
                If CSng(innerpp2.x.str) > CSng(innerpp1.x.str) Then
                    alt1 = "<ANGLE>" + innerpp2Str + p2 + p1
                Else
                    alt1 = "<ANGLE>" + innerpp1Str + p2 + p1
                End If
            End If
        End If
        alt1 = verifyAngleIsOnTransversal(alt1, seg1id, seg2id, transversal)
        'GET THE IDS FOR THE TWO ANGLES
        angle1Id = topDraw.gD.getAngleId(angle1Str)
        angle2Id = topDraw.gD.getAngleId(alt1)
        ' The second pair starts from pp2: sameSide1 is the angle at p1 toward pp2, and oppAngStr1
        ' uses the seg2 end ordered opposite to pp2. In the example above these are "BPQ" and
        ' "CQP".
        sameSide1 = verifyAngleIsOnTransversal("<ANGLE>" + pp2Str + p1 + p2, seg1id, seg2id, transversal)


        If Math.Abs(CSng(pp2.x.str) - CSng(pp1.x.str)) < 40 Then
            If CSng(pp1.y.str) < CSng(pp2.y.str) Then
                If CSng(innerpp1.y.str) > CSng(innerpp2.y.str) Then
                    oppAngStr1 = "<ANGLE>" + innerpp2Str + p2 + p1
                Else
                    oppAngStr1 = "<ANGLE>" + innerpp1Str + p2 + p1
                End If
            ElseIf CSng(pp1.y.str) > CSng(pp2.y.str) Then
                If CSng(innerpp1.y.str) > CSng(innerpp2.y.str) Then
                    oppAngStr1 = "<ANGLE>" + innerpp1Str + p2 + p1

                Else
                    oppAngStr1 = "<ANGLE>" + innerpp2Str + p2 + p1
                End If
            End If
        Else
            If CSng(pp1.x.str) < CSng(pp2.x.str) Then
                If CSng(innerpp1.x.str) > CSng(innerpp2.x.str) Then
                    oppAngStr1 = "<ANGLE>" + innerpp2Str + p2 + p1
                Else
                    oppAngStr1 = "<ANGLE>" + innerpp1Str + p2 + p1
                End If
            ElseIf CSng(pp1.x.str) > CSng(pp2.x.str) Then
                If CSng(innerpp1.x.str) > CSng(innerpp2.x.str) Then
                    oppAngStr1 = "<ANGLE>" + innerpp1Str + p2 + p1

                Else
                    oppAngStr1 = "<ANGLE>" + innerpp2Str + p2 + p1
                End If
            End If
        End If
        oppAngStr1 = verifyAngleIsOnTransversal(oppAngStr1, seg1id, seg2id, transversal)


        'GET THE IDS FOR THE TWO ANGLES
        mainId = topDraw.gD.getAngleId(sameSide1)
        vertAngle2Id = topDraw.gD.getAngleId(oppAngStr1)


        ' First interior pair: marks it alternate interior, pairs each angle's vertical opposite
        ' with the other angle as corresponding, and repeats both for the ids in sameAngle.
        If angle1Id <> "" And angle2Id <> "" Then
            ' Every step from this pair cites the parallel step returned by parallelStepMin for
            ' the two segments.
            clcmt = topDraw.segment(seg1id).parallelStepMin(seg2id)
            vertAng1 = topDraw.angle(angle1Id)
            vertAng2 = topDraw.angle(angle2Id)


            vertAng1s = topDraw.gD.getAngleId(topDraw.angle(vertAng1.id).oppAngle)
            vertAng2s = topDraw.gD.getAngleId(topDraw.angle(vertAng2.id).oppAngle)
            Dim opp1, opp2 As AngleStr
            If vertAng1s <> "" Then
                opp1 = topDraw.angle(vertAng1s)
            End If
            If vertAng2s <> "" Then
                opp2 = topDraw.angle(vertAng2s)
            End If
            setAlternateInt(vertAng1.id, vertAng2.id, clcmt, temporary)
            If vertAng1s <> "" Then
                setCorresponding(opp1.id, vertAng2.id, clcmt, temporary)
            End If
            If vertAng2s <> "" Then
                setCorresponding(vertAng1.id, opp2.id, clcmt, temporary)
            End If
            For Each s As String In vertAng2.sameAngle
                setAlternateInt(vertAng1.id, s, clcmt, temporary)
                If vertAng1s <> "" Then
                    setCorresponding(opp1.id, s, clcmt, temporary)
                End If
                For Each s2 As String In vertAng1.sameAngle
                    setAlternateInt(s2, s, clcmt, temporary)
                Next
            Next
            For Each s As String In vertAng1.sameAngle
                setAlternateInt(s, vertAng2.id, clcmt, temporary)
                If vertAng2s <> "" Then
                    setCorresponding(s, opp2.id, clcmt, temporary)
                End If
            Next


            ' oppAngle holds a name, so the ids of the two opposites are looked up again; they
            ' feed the first exterior block below.
            vertAng1s = topDraw.angle(vertAng1.id).oppAngle
            vertAng2s = topDraw.angle(vertAng2.id).oppAngle
            If vertAng1s <> "" Then
                vertAng1Id = topDraw.gD.getAngleId(vertAng1s)
            End If
            If vertAng2s <> "" Then
                vertAng2Id = topDraw.gD.getAngleId(vertAng2s)
            End If
        End If
        ' Second interior pair, handled the same way; its opposites give vertAng3Id and
        ' vertAng4Id.
        If mainId <> "" And vertAngle2Id <> "" Then
            clcmt = topDraw.segment(seg1id).parallelStepMin(seg2id)
            Dim vertAng1c, vertAng2c As AngleStr
            vertAng1c = topDraw.angle(mainId)
            vertAng2c = topDraw.angle(vertAngle2Id)


            vertAng1s = topDraw.gD.getAngleId(topDraw.angle(vertAng1c.id).oppAngle)
            vertAng2s = topDraw.gD.getAngleId(topDraw.angle(vertAng2c.id).oppAngle)
            Dim opp1, opp2 As AngleStr
            If vertAng1s <> "" Then
                opp1 = topDraw.angle(vertAng1s)
            End If
            If vertAng2s <> "" Then
                opp2 = topDraw.angle(vertAng2s)
            End If
            setAlternateInt(vertAng1c.id, vertAng2c.id, clcmt, temporary)
            If vertAng1s <> "" Then
                setCorresponding(opp1.id, vertAng2c.id, clcmt, temporary)
            End If
            If vertAng2s <> "" Then
                setCorresponding(vertAng1c.id, opp2.id, clcmt, temporary)
            End If
            For Each s As String In vertAng1c.sameAngle
                setAlternateInt(s, vertAng2c.id, clcmt, temporary)
                If vertAng2s <> "" Then
                    setCorresponding(s, opp2.id, clcmt, temporary)
                End If
                For Each s2 As String In vertAng2c.sameAngle
                    setAlternateInt(s2, s, clcmt, temporary)
                Next
            Next
            For Each s As String In vertAng2c.sameAngle
                setAlternateInt(vertAng1c.id, s, clcmt, temporary)
                If vertAng1s <> "" Then
                    setCorresponding(opp1.id, s, clcmt, temporary)
                End If
            Next


            vertAng1s = topDraw.angle(vertAng1c.id).oppAngle
            vertAng2s = topDraw.angle(vertAng2c.id).oppAngle
            If vertAng1s <> "" Then
                vertAng3Id = topDraw.gD.getAngleId(vertAng1s)
            End If
            If vertAng2s <> "" Then
                vertAng4Id = topDraw.gD.getAngleId(vertAng2s)
            End If
        End If
        ' The opposites of the first interior pair are marked alternate exterior, and each is
        ' paired as corresponding with the vertical opposite of the other; ids in sameAngle are
        ' handled the same way.
        If vertAng1Id <> "" And vertAng2Id <> "" Then
            Dim vertAng1c1, vertAng2c2 As AngleStr
            vertAng1c1 = topDraw.angle(vertAng1Id)
            vertAng2c2 = topDraw.angle(vertAng2Id)


            vertAng1s = topDraw.gD.getAngleId(topDraw.angle(vertAng1c1.id).oppAngle)
            vertAng2s = topDraw.gD.getAngleId(topDraw.angle(vertAng2c2.id).oppAngle)
            Dim opp1, opp2 As AngleStr
            If vertAng1s <> "" Then
                opp1 = topDraw.angle(vertAng1s)
            End If
            If vertAng2s <> "" Then
                opp2 = topDraw.angle(vertAng2s)
            End If
            setAlternateExt(vertAng1c1.id, vertAng2c2.id, clcmt, temporary)
            If vertAng1s <> "" Then
                setCorresponding(opp1.id, vertAng2c2.id, clcmt, temporary)
            End If
            If vertAng2s <> "" Then
                setCorresponding(vertAng1c1.id, opp2.id, clcmt, temporary)
            End If
            For Each s As String In vertAng2c2.sameAngle
                setAlternateExt(vertAng1c1.id, s, clcmt, temporary)
                If vertAng1s <> "" Then
                    setCorresponding(s, opp1.id, clcmt, temporary)
                End If
                For Each s2 As String In vertAng1c1.sameAngle
                    setAlternateExt(s2, s, clcmt, temporary)
                Next
            Next
            For Each s As String In vertAng1c1.sameAngle
                setAlternateExt(s, vertAng2c2.id, clcmt, temporary)
                If vertAng2s <> "" Then
                    setCorresponding(s, opp2.id, clcmt, temporary)
                End If
            Next
        End If
        ' Same for the opposites of the second interior pair; clcmt here is the parallel step last
        ' read above.
        If vertAng3Id <> "" And vertAng4Id <> "" Then
            Dim vertAng1c2, vertAng2c2 As AngleStr
            vertAng1c2 = topDraw.angle(vertAng3Id)
            vertAng2c2 = topDraw.angle(vertAng4Id)


            vertAng1s = topDraw.gD.getAngleId(topDraw.angle(vertAng1c2.id).oppAngle)
            vertAng2s = topDraw.gD.getAngleId(topDraw.angle(vertAng2c2.id).oppAngle)
            Dim opp1, opp2 As AngleStr
            If vertAng1s <> "" Then
                opp1 = topDraw.angle(vertAng1s)
            End If
            If vertAng2s <> "" Then
                opp2 = topDraw.angle(vertAng2s)
            End If
            setAlternateExt(vertAng1c2.id, vertAng2c2.id, clcmt, temporary)
            If vertAng1s <> "" Then
                setCorresponding(opp1.id, vertAng2c2.id, clcmt, temporary)
            End If
            If vertAng2s <> "" Then
                setCorresponding(vertAng1c2.id, opp2.id, clcmt, temporary)
            End If
            For Each s As String In vertAng2c2.sameAngle
                setAlternateExt(vertAng1c2.id, s, clcmt, temporary)
                If vertAng1s <> "" Then
                    setCorresponding(opp1.id, s, clcmt, temporary)
                End If
                For Each s2 As String In vertAng1c2.sameAngle
                    setAlternateExt(s2, s, clcmt, temporary)
                Next
            Next
            For Each s As String In vertAng1c2.sameAngle
                setAlternateExt(s, vertAng2c2.id, clcmt, temporary)
                If vertAng2s <> "" Then
                    setCorresponding(s, opp2.id, clcmt, temporary)
                End If
            Next
        End If

    End Sub

End Class
