' Derives geometric facts about one angle of a drawing and writes each one as a numbered proof
' step in topDraw.gD, citing earlier steps through a comma-separated uses string. prove runs the
' rule methods in a fixed order and repeats some of them, so facts found late in a pass (a 90
' measure, a new congruence) feed the rules again. Every rule reads and updates angle and segment
' records reached by id through topDraw, and usually records a relation on both angles of a pair.
' Per-partner counters stored on the angle remember how many measures or congruences were already
' handled, so repeat calls only process new entries.
Imports LybraVb
''' <summary>
''' Each instance is bound to a single angle and its drawing, because the constructor sets both
''' fields and nothing else changes them.
''' </summary>
Public Class AngleOper
    Inherits GeomOperBase
    ''' <summary>
    ''' Drawing whose gD holds the proof steps and the id lookups for points, segments and angles.
    ''' Every rule method dereferences it.
    ''' </summary>
    Dim topDraw As DrawingStr
    ''' <summary>
    ''' Angle this instance reasons about. Methods read some properties directly from this object
    ''' and others through topDraw.angle(id), which fetches the angle again by its id.
    ''' </summary>
    Dim cAngleStr As AngleStr
    ''' <summary>
    ''' Leaves topDraw and cAngleStr unset. Every rule method dereferences them, so prove and the
    ''' rules need the two-argument constructor.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Stores the angle and the drawing, and links the angle back to the drawing so that its own
    ''' lookups resolve against the same drawing.
    ''' </summary>
    Public Sub New(ByVal ang As AngleStr, ByRef topLevel As DrawingStr)
        cAngleStr = ang
        cAngleStr.topDraw = topLevel
        topDraw = topLevel
    End Sub
    ''' <summary>
    ''' Runs one pass of all angle rules. The order matters: congruences found early (vertical,
    ''' corresponding, alternate) are spread by the transitive check, measures set later are turned
    ''' back into congruences and right angles, and perpendicular segments come last because they
    ''' need isRightStep.
    ''' </summary>
    Public Sub prove(ByVal n As Integer)
        ' Same-angle detection across different names for one angle runs only on the pass where n
        ' is 0.
        If n = 0 Then
            checkInterior()
        End If
        ' Complements can only be found once the angle is known to be right, so this runs again
        ' after the right-angle checks further down.
        findComplements()
        supplementsMeasure()
        checkDoubleCongruent()
        verticalAngles()
        corrAngles()
        altAngles()
        equalMeasuresCongruent()
        checkRightAngleMeasure()
        checkMultipleRight()
        ' Second transitive pass picks up congruences added since the first one by the vertical,
        ' corresponding, alternate, equal-measure and right-angle rules.
        checkDoubleCongruent()
        checkBisector()
        ' measureSum can add a numeric measure, so the 90-degree test is repeated right after it.
        measureSum()
        checkRightAngleMeasure()
        setRightAngleMeasure()
        findComplements()
        ' Copying measures between congruent angles and the congruent-supplements rule run only
        ' when n is above 0.
        If n > 0 Then
            simpleCongMeas()
            congruentMeasures()
            equateStraightAngle()
        End If
        checkForSupplements()
        ' The congruent-and-supplementary rule also runs only when n is above 0, after
        ' checkForSupplements has had a chance to add new straight-angle pairs.
        If n > 0 Then
            checkSuppAndCongThenRight()
        End If
        ' Final round: turn any 90 measure into a right angle, measures into congruences, and
        ' right angles into perpendicular segments.
        checkRightAngleMeasure()
        equalMeasuresCongruent()
        findPerpLinesFromRightAngles()
    End Sub

    ''' <summary>
    ''' When this angle is right, pairs it with every other right angle as congruent. The new step
    ''' cites the isRightStep of both angles.
    ''' </summary>
    Public Sub checkMultipleRight()
        If cAngleStr.isRight Then
            Dim tAngleStr As AngleStr
            Dim step2 As Integer
            For Each tAngleStr In topDraw.gD._angles
                ' The id test keeps the angle from being paired with itself.
                If tAngleStr.isRight And Not cAngleStr.id = tAngleStr.id Then
                    step2 = topDraw.gD.addProofStep(tAngleStr.name + "@" + cAngleStr.name, "Right Angles", "Since " + tAngleStr.name + " and " + cAngleStr.name + " are both right angles, they are congruent.", tAngleStr.isRightStep & "," & cAngleStr.isRightStep)
                    ' Congruence is always stored on both angles with the same step number, so
                    ' either side can later find it through getCongruentStep.
                    topDraw.angle(CType(cAngleStr.id, Integer)).setCongruent(tAngleStr.id, step2, topDraw)
                    topDraw.angle(CType(tAngleStr.id, Integer)).setCongruent(cAngleStr.id, step2, topDraw)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Finds other angles at the same vertex that describe the same geometric angle under different
    ''' point names, and makes them congruent with a step that cites nothing.
    ''' </summary>
    Public Sub checkInterior()
        Dim str2 As String
        Dim ang As AngleStr
        Dim sameangle As Boolean
        Dim step2 As Integer
        For Each ang In topDraw.gD._angles
            sameangle = False
            If ang.pivotPoint = cAngleStr.pivotPoint And Not ang.id = cAngleStr.id Then
                ' checkAnglesAreSame tests only whether the second angle's points lie along the
                ' first angle's sides, so it is called in both orders.
                sameangle = checkAnglesAreSame(ang, cAngleStr) Or checkAnglesAreSame(cAngleStr, ang)
                ' An already congruent pair is skipped, so repeated passes do not add a second
                ' Same Angle step.
                If sameangle And Not topDraw.angle(CType(ang.id, Integer)).checkCongruent(cAngleStr.id) Then
                    str2 = topDraw.angle(CType(ang.id, Integer)).name + " and " + cAngleStr.name + " both describe the same angle therefore they are congruent."
                    step2 = topDraw.gD.addProofStep(topDraw.angle(CType(ang.id, Integer)).name + "@" + cAngleStr.name, "Same Angle", str2, "")
                    topDraw.angle(CType(ang.id, Integer)).setCongruent(cAngleStr.id, step2, topDraw)
                    topDraw.angle(CType(cAngleStr.id, Integer)).setCongruent(ang.id, step2, topDraw)
                    ' The sameAngle lists filled here are what checkBisector walks to give the
                    ' bisector congruence to every alias of each half.
                    topDraw.angle(CType(cAngleStr.id, Integer)).addSameAngle(ang.id)
                    topDraw.angle(CType(ang.id, Integer)).addSameAngle(cAngleStr.id)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Applies one level of transitivity: if this angle is congruent to ang and ang is congruent to
    ''' ang2, this angle becomes congruent to ang2. For example, with A@B at step 4 and B@C at step
    ''' 7, a step for A@C is added with uses "7,4".
    ''' </summary>
    Public Sub checkDoubleCongruent()
        Dim ang As AngleStr
        Dim ang2 As AngleStr
        Dim s0 As String
        Dim step1 As Integer
        Dim uses As String
        Dim angcount As Integer
        Dim st As String
        Dim st2 As String
        angcount = topDraw.angle(CType(cAngleStr.id, Integer)).congruent.Count
        ' transitiveCheck returns the congruent-list size recorded at the last run, so the loops
        ' only run when the list has grown since then.
        If topDraw.angle(CType(cAngleStr.id, Integer)).transitiveCheck(cAngleStr.id) < angcount Then
            For Each ang In topDraw.angle(CType(cAngleStr.id, Integer)).congruent
                ang.topDraw = topDraw
                angcount = topDraw.angle(CType(ang.id, Integer)).congruent.Count
                ' Same gate per partner: ang's own congruent list is only scanned when it has
                ' grown since this angle last recorded it.
                If topDraw.angle(CType(cAngleStr.id, Integer)).transitiveCheck(ang.id) < angcount Then
                    For Each ang2 In topDraw.angle(CType(ang.id, Integer)).congruent
                        ang2.topDraw = topDraw
                        ' Skips the partner itself and the current angle, so no angle is made
                        ' congruent to itself.
                        If Not ang.id = ang2.id And Not cAngleStr.id = ang2.id Then
                            s0 = "Since " + cAngleStr.name + "@" + ang.name + " and " + ang.name + "@" + ang2.name + ", then " + cAngleStr.name + "@" + ang2.name + " by the transitive property."
                            uses = topDraw.angle(CType(ang.id, Integer)).getCongruentStep(ang2.id) & "," & topDraw.angle(CType(cAngleStr.id, Integer)).getCongruentStep(ang.id)
                            step1 = topDraw.gD.addProofStep(cAngleStr.name + "@" + ang2.name, "Transitive or Substitution Property", s0, uses)
                            st = topDraw.angle(CType(cAngleStr.id, Integer)).setCongruent(ang2.id, step1, topDraw)
                            st2 = topDraw.angle(CType(ang2.id, Integer)).setCongruent(cAngleStr.id, step1, topDraw)
                            ' setCongruent returns the step it kept. When both sides kept an
                            ' earlier step, the new step is unused and is removed, which works
                            ' only because it is the last step added.
                            If Not CType(st, Double) = step1 And Not CType(st2, Double) = step1 Then
                                topDraw.gD.removeLastProofStep()
                            End If
                        End If
                    Next
                    ' Stores ang's current congruent count so the next run skips ang unless it
                    ' gains new congruences.
                    topDraw.angle(CType(cAngleStr.id, Integer)).addTransitive(ang.id, topDraw.angle(CType(ang.id, Integer)).congruent.Count)
                End If
            Next
            ' Stores the current angle's own count last, after the loop may have added to it, so
            ' these additions alone do not retrigger the scan.
            topDraw.angle(CType(cAngleStr.id, Integer)).addTransitive(cAngleStr.id, topDraw.angle(CType(cAngleStr.id, Integer)).congruent.Count)
        End If
    End Sub

    ''' <summary>
    ''' For each bisecting segment of this angle, builds the two half-angles and records them as
    ''' congruent. It also records the pairing for every other name of either half found by
    ''' checkInterior.
    ''' </summary>
    Public Sub checkBisector()
        If topDraw.angle(CType(cAngleStr.id, Integer)).biSector.Count > 0 Then
            Dim cS1 As String
            Dim cS2 As String
            Dim alreadyDone As New ArrayList
            Dim aid As String
            Dim aid2 As String
            Dim aid3 As String
            Dim s As String
            Dim sgtPair As SegStepPair, sgt As SegmentStr
            For Each sgtPair In cAngleStr.biSector
                sgt = topDraw.segment(topDraw.gD.getSegmentId(sgtPair.name))
                ' The half-angle names use the segment's far endpoint. For angle ABC (left A,
                ' pivot B, right C) bisected by segment BD with B as endPoint1, the halves are DBA
                ' and DBC.
                If sgt.endPoint1 = cAngleStr.pivotPoint Then
                    cS1 = sgt.endPoint2 & cAngleStr.pivotPoint & cAngleStr.leftPoint
                    cS2 = sgt.endPoint2 & cAngleStr.pivotPoint & cAngleStr.rightPoint
                ElseIf sgt.endPoint2 = cAngleStr.pivotPoint Then
                    cS1 = sgt.endPoint1 & cAngleStr.pivotPoint & cAngleStr.rightPoint
                    cS2 = sgt.endPoint1 & cAngleStr.pivotPoint & cAngleStr.leftPoint
                End If
                ' The half-angles are looked up by name with the <ANGLE> prefix. The ids come back
                ' as strings and are converted back to integers when indexing topDraw.angle.
                aid = topDraw.gD.getAngleId("<ANGLE>" + cS1)
                aid2 = topDraw.gD.getAngleId("<ANGLE>" + cS2)
                createBisector(aid, aid2, sgt.id)
                ' Covers every combination: first half with the second half and its aliases, then
                ' each alias of the first half with the second half and its aliases.
                For Each s In topDraw.angle(CType(aid2, Integer)).sameAngle
                    createBisector(aid, s, sgt.id)
                Next
                For Each aid3 In topDraw.angle(CType(aid, Integer)).sameAngle
                    createBisector(aid3, aid2, sgt.id)
                    For Each s In topDraw.angle(CType(aid2, Integer)).sameAngle
                        createBisector(aid3, s, sgt.id)
                    Next
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Adds the bisector congruence between two half-angles, then gives each half half of every
    ''' measure known for the bisected angle.
    ''' </summary>
    Public Sub createBisector(ByVal ang1id As String, ByVal ang2id As String, ByVal segId As String)
        Dim ang1 As AngleStr, ang2 As AngleStr
        ang1 = topDraw.angle(CType(ang1id, Integer))
        ang2 = topDraw.angle(CType(ang2id, Integer))
        Dim s0 As String
        Dim m As String
        Dim uses, st, st2 As String
        s0 = ang1.name + "@" + ang2.name
        m = "Angle Bisector"
        st = "The angle bisector splits the given angle into two congruent angles."
        ' The congruence step cites whatever bisectorStepMin returns for this segment on the
        ' bisected angle, not the segment itself.
        uses = topDraw.angle(CType(Me.cAngleStr.id, Integer)).bisectorStepMin(segId)
        st2 = CStr(topDraw.gD.addProofStep(s0, m, st, uses))
        topDraw.angle(CType(ang1id, Integer)).setCongruent(ang2id, CType(st2, Integer), topDraw)
        topDraw.angle(CType(ang2id, Integer)).setCongruent(ang1id, CType(st2, Integer), topDraw)
        ' Reads measures from cAngleStr, the bisected angle, not from either half.
        If Me.cAngleStr.measures.Count > 0 Then
            Dim meas As MeasureData
            Dim str As String
            Dim lastStep1 As String
            Dim lastStep2 As String
            Dim ps As StepHolder
            For Each meas In Me.cAngleStr.measures
                ' Multi-term or fractional measures are wrapped in parentheses before halving, so
                ' 2x+10 becomes (2x+10)/2 rather than 2x+10/2; a single term like 80 becomes 80/2.
                If meas.mval.numberOfTerms > 1 Or meas.mval.hasFraction Then
                    str = "(" + meas.mval.str + ")/2"
                Else
                    str = meas.mval.str + "/2"
                End If
                s0 = "m" + ang1.name + "=" + str
                ' Each half gets its own step, citing the bisector uses plus the step that gave
                ' the bisected angle this measure.
                lastStep1 = CStr(topDraw.gD.addProofStep(s0, m, st, uses & "," & CStr(meas.stepId)))
                s0 = "m" + ang2.name + "=" + str
                lastStep2 = CStr(topDraw.gD.addProofStep(s0, m, st, uses & "," & CStr(meas.stepId)))
                ' When simplification returns a non-empty last form, a Simplify step follows on
                ' each half, and the simplified string is what gets stored.
                ps = New PolyOper(str, probInfo).simplify
                If Not ps.last = "" Then
                    str = ps.last
                    lastStep1 = CStr(topDraw.gD.addProofStep("m" + ang1.name + "=" + str, "Simplify", "Simplify the expression.", lastStep1))
                    lastStep2 = CStr(topDraw.gD.addProofStep("m" + ang2.name + "=" + str, "Simplify", "Simplify the expression.", lastStep2))
                End If
                ' Each half records the bisected angle as the source of the measure, with the
                ' description 1/2 m plus its name.
                topDraw.angle(CType(ang1id, Integer)).addNewMeasure(str, CType(lastStep1, Integer), Me.cAngleStr.id, "1/2 m" + Me.cAngleStr.name)
                topDraw.angle(CType(ang2id, Integer)).addNewMeasure(str, CType(lastStep2, Integer), Me.cAngleStr.id, "1/2 m" + Me.cAngleStr.name)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Marks this angle and its vertical (opposite) angle as congruent when an opposite angle was
    ''' recorded for it.
    ''' </summary>
    Public Sub verticalAngles()
        Dim s0 As String
        Dim st As String
        Dim oppAngleId As String
        If cAngleStr.hasOpposite Then
            oppAngleId = topDraw.gD.getAngleId(cAngleStr.oppAngle)
            s0 = cAngleStr.name + "@" + cAngleStr.oppAngle
            st = "Vertical angles are congruent."
            Dim uses As String
            ' The new step copies the uses of the step that recorded the opposite relation, so it
            ' cites the same evidence rather than that step itself.
            uses = topDraw.angle(CType(cAngleStr.id, Integer)).oppAngleStep
            uses = CType(topDraw.gD.addProofStep(s0, "Vertical Angles", st, topDraw.gD.getProofStep(CType(uses, Integer)).usesStr), String)
            topDraw.angle(CType(cAngleStr.id, Integer)).setCongruent(oppAngleId, CType(uses, Integer), topDraw)
            topDraw.angle(CType(oppAngleId, Integer)).setCongruent(cAngleStr.id, CType(uses, Integer), topDraw)
        End If
    End Sub

    ''' <summary>
    ''' Adds congruences for alternate interior and then alternate exterior angles. Each listed
    ''' partner carries the angle id and the step that established the relation.
    ''' </summary>
    Public Sub altAngles()
        Dim s0 As String
        Dim st As String
        Dim lastStep As Integer
        Dim uses As String
        If topDraw.angle(CType(cAngleStr.id, Integer)).hasAltInt Then
            Dim aielmtnt As AltIntExtData
            For Each aielmtnt In cAngleStr.altIntAngles
                ' As with vertical angles, the new step copies the uses of the recording step.
                uses = topDraw.gD.getProofStep(aielmtnt.stepId).usesStr
                s0 = cAngleStr.name + "@" + topDraw.angle(aielmtnt.angId).name
                st = "If two parallel lines are cut by a transversal, the alternate interior angles are congruent."
                lastStep = topDraw.gD.addProofStep(s0, "Alternate Interior Angles", st, uses)
                topDraw.angle(CType(cAngleStr.id, Integer)).setCongruent(CStr(aielmtnt.angId), lastStep, topDraw)
                topDraw.angle(aielmtnt.angId).setCongruent(cAngleStr.id, lastStep, topDraw)
            Next
        End If
        ' Same handling for alternate exterior angles, with its own statement and rule name.
        If topDraw.angle(CType(cAngleStr.id, Integer)).hasAltExt Then
            Dim aielmtnt As AltIntExtData
            For Each aielmtnt In cAngleStr.altExtAngles
                s0 = cAngleStr.name + "@" + topDraw.angle(aielmtnt.angId).name
                st = "If two parallel lines are cut by a transversal, the alternate exterior angles are congruent."
                uses = topDraw.gD.getProofStep(aielmtnt.stepId).usesStr
                lastStep = topDraw.gD.addProofStep(s0, "Alternate Exterior Angles", st, uses)
                topDraw.angle(CType(cAngleStr.id, Integer)).setCongruent(CStr(aielmtnt.angId), lastStep, topDraw)
                topDraw.angle(aielmtnt.angId).setCongruent(cAngleStr.id, lastStep, topDraw)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Adds congruences for corresponding angles recorded on this angle, copying the uses of the
    ''' step that established each relation.
    ''' </summary>
    Public Sub corrAngles()
        Dim s0 As String
        Dim st As String
        Dim lastStep As Integer
        Dim uses As String
        If cAngleStr.hasCorresponding Then
            Dim crosspoint As AltIntExtData
            For Each crosspoint In cAngleStr.corrAngles
                s0 = cAngleStr.name + "@" + topDraw.angle(crosspoint.angId).name
                st = "If two parallel lines are cut by a transversal, the corresponding angles are congruent."
                uses = topDraw.gD.getProofStep(crosspoint.stepId).usesStr
                lastStep = topDraw.gD.addProofStep(s0, "Corresponding Angles Postulate", st, uses)
                'Corresponding Angles Postulate: If 2 parallel lines are cut by a transversal, then they form 2 corresponding congruent angles.

                topDraw.angle(CType(cAngleStr.id, Integer)).setCongruent(CStr(crosspoint.angId), lastStep, topDraw)
                topDraw.angle(crosspoint.angId).setCongruent(cAngleStr.id, lastStep, topDraw)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Looks for angles whose numeric measures add up with this angle's to 180. It only runs when
    ''' this angle has at least one measure, and each other angle is rechecked only after gaining
    ''' measures.
    ''' </summary>
    Public Sub checkForSupplements()
        If topDraw.angle(CType(cAngleStr.id, Integer)).measures.Count > 0 Then
            Dim ang As AngleStr
            Dim isAngleCountMoreRecent As Boolean
            For Each ang In topDraw.angles
                isAngleCountMoreRecent = False
                ' supplementCheckCount holds how many of ang's measures were already checked, so
                ' an angle with no new measures is skipped.
                If ang.measures.Count > cAngleStr.supplementCheckCount(ang.id) Then
                    If topDraw.angle(CType(cAngleStr.id, Integer)).checkSuppAngle(ang.id) Then
                        ' A pair already known as supplementary and also a linear pair is left
                        ' alone, and its count is not updated either.
                        If topDraw.angle(CType(cAngleStr.id, Integer)).isLinearPair(ang.id) Then
                            isAngleCountMoreRecent = False
                        Else
                            isAngleCountMoreRecent = True
                        End If
                    Else
                        isAngleCountMoreRecent = True
                    End If
                    If isAngleCountMoreRecent Then
                        ' The other angle is passed first: its measures are scanned from the
                        ' recorded count on, while this angle's measures are always scanned in
                        ' full.
                        checkForSupplementsOnce(ang.id, cAngleStr.id, topDraw.angle(CType(cAngleStr.id, Integer)).supplementCheckCount(ang.id))
                        topDraw.angle(CType(cAngleStr.id, Integer)).addSuppCheck(ang.id, ang.measures.Count)
                    End If
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Compares measures of two different angles without variables and, when a sum simplifies to
    ''' +180, records the pair as supplementary. Among several ways to justify it, the shortest
    ''' justification is kept.
    ''' </summary>
    Public Sub checkForSupplementsOnce(ByVal ang1id As String, ByVal ang2id As String, ByVal startMeas As Integer)
        If Not ang1id = ang2id Then
            Dim step1 As Integer
            Dim ang1 As AngleStr
            Dim ang2 As AngleStr
            Dim usesHolder As New ArrayList
            Dim uses As String
            Dim meas1 As MeasureData, meas2 As MeasureData
            Dim v2 As String
            Dim ps As StepHolder
            Dim Httest As Hashtable
            Dim useStr As String
            Dim proofStr As String
            Dim s As String
            Dim lastStep As String
            Dim s0 As String
            ang1 = topDraw.angle(CType(ang1id, Integer))
            Dim found As Boolean
            ' Only ang1's measures from startMeas on are tried, so measures handled by an earlier
            ' call are not paired again.
            For step1 = startMeas To topDraw.angle(CType(ang1id, Integer)).measures.Count - 1
                meas1 = CType(topDraw.angle(CType(ang1id, Integer)).measures(step1), MeasureData)
                ang2 = topDraw.angle(CType(ang2id, Integer))
                If Not ang2.id = ang1id Then
                    found = False
                    For Each meas2 In ang2.measures
                        If Not meas1.mval.hasVariable And Not meas2.mval.hasVariable Then

                            ' The sum is built as text from ang1's measure and ang2's measure in
                            ' addplus form, then simplified. For measures 100 and 80, the pair
                            ' qualifies when the simplified result is exactly the string +180.
                            v2 = meas1.mval.str & meas2.mval.addplus
                            ps = New PolyOper(v2, probInfo).simplify
                            ' Each candidate is the pair of measure steps, for example "12,15",
                            ' which becomes the uses of the supplement step if chosen.
                            useStr = CStr(meas1.stepId) & "," & CStr(meas2.stepId)
                            If ps.last = "+180" Then
                                found = True
                                usesHolder.Add(useStr)
                            End If

                        End If
                    Next
                End If
            Next
            If found Then
                Httest = New Hashtable
                Dim uses0 As String
                Dim x As String
                Dim midIds As New ArrayList
                ' Any existing supplement step between the two angles joins the candidates, so a
                ' new step is only written if it beats the existing one.
                uses = topDraw.angle(CType(ang1id, Integer)).getSuppStep(ang2.id)
                If Not uses = "" Then
                    midIds.Add(uses)
                End If
                For Each x In usesHolder
                    ' Each candidate gets a temporary placeholder step so that
                    ' identifyShortestUses can compare it as a step number. Httest maps each
                    ' placeholder back to its uses string.
                    uses0 = CStr(topDraw.gD.addProofStep("test", "test", "test", x))
                    Httest.Add(uses0, x)
                    midIds.Add(uses0)
                Next
                Dim mid As String
                mid = Me.identifyShortestUses(midIds, topDraw)

                ' The returned step is either the existing supplement step or a placeholder. Only
                ' a placeholder leads to a real supplement step.
                If Not mid = uses Then
                    useStr = CType(Httest(mid), String)
                    ' Removes the placeholders, one removal per candidate. This relies on the
                    ' placeholders being the most recent steps, so no step may be added between
                    ' creating them and this loop.
                    For Each x In usesHolder
                        topDraw.gD.removeLastProofStep()
                    Next
                    proofStr = "Definition of Supplementary Angles"
                    s = "Since the measures of " + ang1.name + " and " + ang2.name + " sum to #180#, the angles are supplementary."
                    lastStep = CType(topDraw.gD.addProofStep(ang1.name + " and " + ang2.name + " are supplements", proofStr, s, useStr), String)
                    ' Only ang1 records the straight-angle pair here; ang2's own record depends on
                    ' other calls.
                    topDraw.angle(CType(ang1.id, Integer)).addStraightAngle(ang2.id, lastStep)
                Else

                    For Each x In usesHolder
                        topDraw.gD.removeLastProofStep()
                    Next
                End If


            End If
        End If

    End Sub

    ''' <summary>
    ''' When this angle is right, finds other angles at its vertex that share one ray with it and
    ''' whose other ray falls inside it. The two angles formed by that inner ray are recorded as
    ''' complements.
    ''' </summary>
    Public Sub findComplements()
        If topDraw.angle(CType(cAngleStr.id, Integer)).isRight Then
            Dim tAngleStr As AngleStr
            Dim ang1name As String
            Dim ang2name As String
            Dim midpoint As String
            For Each tAngleStr In topDraw.angles
                If tAngleStr.pivotPoint = cAngleStr.pivotPoint And Not tAngleStr.id = cAngleStr.id Then
                    If cAngleStr.id = "12" And tAngleStr.id = "14" Then
                        ' ang1name is cleared for each candidate; if none of the branches below
                        ' finds a shared ray, it stays empty and the candidate is skipped.
                        midpoint = ang1name
                    End If
                    ang1name = ""
                    ' Shared-endpoint case. For right angle ABC (left A, pivot B, right C) and
                    ' candidate ABD, the shared point is A, the inner ray ends at D, and the other
                    ' side is C.
                    If cAngleStr.leftPoint = tAngleStr.leftPoint Then
                        midpoint = cAngleStr.leftPoint
                        ang1name = tAngleStr.rightPoint
                        ang2name = cAngleStr.rightPoint
                    ElseIf cAngleStr.leftPoint = tAngleStr.rightPoint Then
                        midpoint = cAngleStr.leftPoint
                        ang1name = tAngleStr.leftPoint
                        ang2name = cAngleStr.rightPoint
                    ElseIf cAngleStr.rightPoint = tAngleStr.leftPoint Then
                        midpoint = cAngleStr.rightPoint
                        ang1name = tAngleStr.rightPoint
                        ang2name = cAngleStr.leftPoint
                    ElseIf cAngleStr.rightPoint = tAngleStr.rightPoint Then
                        midpoint = cAngleStr.rightPoint
                        ang1name = tAngleStr.leftPoint
                        ang2name = cAngleStr.leftPoint
                    ElseIf cAngleStr.side1.checkIfPointOnSegment(tAngleStr.leftPoint) Then
                        midpoint = tAngleStr.leftPoint
                        ang1name = tAngleStr.rightPoint
                        If cAngleStr.side2.endPoint2 = cAngleStr.pivotPoint Then
                            ang2name = cAngleStr.side2.endPoint1
                        Else
                            ang2name = cAngleStr.side2.endPoint2
                        End If
                    ElseIf cAngleStr.side1.checkIfPointOnSegment(tAngleStr.rightPoint) Then
                        midpoint = tAngleStr.rightPoint
                        ang1name = tAngleStr.leftPoint
                        If cAngleStr.side2.endPoint2 = cAngleStr.pivotPoint Then
                            ang2name = cAngleStr.side2.endPoint1
                        Else
                            ang2name = cAngleStr.side2.endPoint2
                        End If
                    ElseIf cAngleStr.leftPoint = tAngleStr.leftPoint Then
                        midpoint = cAngleStr.leftPoint
                        ang1name = tAngleStr.rightPoint
                        ang2name = cAngleStr.rightPoint
                    ElseIf cAngleStr.leftPoint = tAngleStr.rightPoint Then
                        midpoint = cAngleStr.leftPoint
                        ang1name = tAngleStr.leftPoint
                        ang2name = cAngleStr.rightPoint
                    ElseIf cAngleStr.rightPoint = tAngleStr.leftPoint Then
                        midpoint = cAngleStr.rightPoint
                        ang2name = cAngleStr.leftPoint
                        ang1name = tAngleStr.rightPoint
                    ElseIf cAngleStr.rightPoint = tAngleStr.rightPoint Then
                        midpoint = cAngleStr.rightPoint
                        ang2name = cAngleStr.leftPoint
                        ang1name = tAngleStr.leftPoint
                    ElseIf cAngleStr.side2.checkIfPointOnSegment(tAngleStr.leftPoint) Then
                        midpoint = tAngleStr.leftPoint
                        ang1name = tAngleStr.rightPoint
                        If cAngleStr.side1.endPoint2 = cAngleStr.pivotPoint Then
                            ang2name = cAngleStr.side1.endPoint1
                        Else
                            ang2name = cAngleStr.side1.endPoint2
                        End If
                    ElseIf cAngleStr.side2.checkIfPointOnSegment(tAngleStr.rightPoint) Then
                        midpoint = tAngleStr.rightPoint
                        ang1name = tAngleStr.leftPoint
                        If cAngleStr.side1.endPoint2 = cAngleStr.pivotPoint Then
                            ang2name = cAngleStr.side1.endPoint1
                        Else
                            ang2name = cAngleStr.side1.endPoint2
                        End If
                    End If
                    If Not ang1name = "" Then
                        tAngleStr.topDraw = topDraw
                        Dim seg As SegmentStr = topDraw.segment(topDraw.gD.getSegmentId(ang1name & tAngleStr.pivotPoint))
                        ' Direction of the candidate's inner ray, compared with this angle's two
                        ' bounds ang1 and ang2. All three values are wrapped from negative into
                        ' 0..360.
                        Dim angMeasure As Single = topDraw.angle(CType(tAngleStr.id, Integer)).getAngle(ang1name)
                        Dim v1 As Single = cAngleStr.ang1
                        Dim v2 As Single = cAngleStr.ang2
                        Dim found As Boolean = False
                        If v1 < 0 Then
                            v1 = v1 + 360
                        End If
                        If v2 < 0 Then
                            v2 = v2 + 360
                        End If
                        If angMeasure < 0 Then
                            angMeasure = angMeasure + 360
                        End If
                        ' Handles a right angle that straddles zero. With bounds 20 and 290, a ray
                        ' at 350 or 10 lies inside and one at 100 does not; exactly 0 fails the
                        ' strict comparison.
                        If v1 < 90 And v2 > 270 And v2 < 360 Then
                            If (angMeasure > 0 And angMeasure < v1) Or (angMeasure > v2 And angMeasure < 360) Then
                                found = True
                            End If

                        ElseIf v2 < 90 And v1 > 270 And v1 < 360 Then
                            If (angMeasure > 0 And angMeasure < v2) Or (angMeasure > v1 And angMeasure < 360) Then
                                found = True
                            End If

                        Else
                            ' Without wrap-around, the ray must lie strictly between ang1 and
                            ' ang2, which assumes ang1 is the smaller value.
                            If angMeasure > v1 And angMeasure < v2 Then
                                found = True
                            End If

                        End If
                        If found Then
                            ' The two complements are the angles from the shared point to the
                            ' inner ray and from the inner ray to the other side. In the ABC
                            ' example, these are ABD and CBD. Both must already exist as angles.
                            Dim ang1id As String = topDraw.gD.getAngleId(midpoint & tAngleStr.pivotPoint & ang1name)
                            Dim ang2id As String = topDraw.gD.getAngleId(ang2name & tAngleStr.pivotPoint & ang1name)
                            If Not ang1id = "" And Not ang2id = "" Then
                                Dim ang1 As AngleStr = topDraw.angle(CType(ang1id, Integer))
                                Dim ang2 As AngleStr = topDraw.angle(CType(ang2id, Integer))
                                Dim s As String = ang1.name + " and " + ang2.name + " are complements."
                                Dim proofStr As String = "Definition of Complementary Angles"
                                Dim usesStr As String = "Since " + ang1.name + " meet to form the right angle " + cAngleStr.name + ".  Any two angles whose measures sum to #90^o^# are complementary."
                                ' The complement step cites only the step that made this angle
                                ' right.
                                Dim step1 As String = CStr(topDraw.gD.addProofStep(s, proofStr, usesStr, CType(cAngleStr.isRightStep, String)))
                                ang1.addCompAngle(ang2id, step1)
                                ang2.addCompAngle(ang1id, step1)
                            End If
                        End If
                    End If
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Congruent supplements rule: if this angle and ang are supplements, oangstr and ang2 are
    ''' supplements, and one member of each pair is congruent to one member of the other, the two
    ''' remaining members are congruent.
    ''' </summary>
    Public Sub equateStraightAngle()
        Dim straightAng1 As IdStepPair
        Dim mstep As String
        Dim s0 As String
        Dim st As String
        Dim uses As String
        Dim ang_1 As AngleStr, ang_2 As AngleStr, ang_3 As AngleStr, ang_4 As AngleStr
        Dim lastStep As String
        For Each straightAng1 In cAngleStr.straightAnglePair
            mstep = straightAng1.id
            Dim ang As AngleStr = topDraw.angle(CType(mstep, Integer))
            Dim oangstr As AngleStr
            ' Every straight-angle pair in the drawing is compared against each of this angle's
            ' pairs.
            For Each oangstr In topDraw.angles
                Dim straightAngle As IdStepPair
                For Each straightAngle In oangstr.straightAnglePair
                    mstep = straightAngle.id
                    Dim ang2 As AngleStr = topDraw.angle(CType(mstep, Integer))

                    Dim m1id As String = ""
                    Dim m2id As String = ""
                    Dim m3id As String = ""
                    Dim m4id As String = ""
                    ' Picks which two angles are known congruent (m1, m2) and which two get the
                    ' new congruence (m3, m4). For example, if A supplements B, C supplements D
                    ' and A@C, then B@D is added.
                    If cAngleStr.checkCongruent(oangstr.id) Then
                        m1id = cAngleStr.id
                        m2id = oangstr.id
                        m3id = ang.id
                        m4id = ang2.id
                    ElseIf cAngleStr.checkCongruent(ang2.id) Then
                        m1id = cAngleStr.id
                        m2id = ang2.id
                        m3id = ang.id
                        m4id = oangstr.id

                    ElseIf ang.checkCongruent(oangstr.id) Then
                        m1id = ang.id
                        m2id = oangstr.id
                        m3id = cAngleStr.id
                        m4id = ang2.id
                    ElseIf ang.checkCongruent(ang2.id) Then
                        m1id = ang.id
                        m2id = ang2.id
                        m3id = cAngleStr.id
                        m4id = oangstr.id
                    End If
                    If Not m1id = "" Then
                        ang_1 = topDraw.angle(CType(m1id, Integer))
                        ang_2 = topDraw.angle(CType(m2id, Integer))
                        ang_3 = topDraw.angle(CType(m3id, Integer))
                        ang_4 = topDraw.angle(CType(m4id, Integer))
                        ' An already congruent remaining pair gets no new step.
                        If Not ang_3.checkCongruent(ang_4.id) Then
                            mstep = ang_3.name + "@" + ang_4.name
                            s0 = "Supplements of congruent angles are congruent."
                            st = "Since " + ang_1.name + " and " + ang_3.name + " are supplements, " + ang_2.name + " and " + ang_4.name + " are supplements, and " + ang_1.name + "@" + ang_2.name + ", then " + mstep + "."
                            ' The step cites both straight-angle steps and the existing congruence
                            ' step.
                            lastStep = CType(topDraw.gD.addProofStep(mstep, s0, st, straightAng1.stepId & "," & straightAngle.stepId & "," & CType(ang_1.getCongruentStep(ang_2.id), String)), String)
                            topDraw.angle(CType(ang_3.id, Integer)).setCongruent(ang_4.id, CType(lastStep, Integer), topDraw)
                            topDraw.angle(CType(ang_4.id, Integer)).setCongruent(ang_3.id, CType(lastStep, Integer), topDraw)

                        End If
                    End If
                Next
            Next
        Next
    End Sub
    'if an angle supplements itself then the angle is a right angle.
    Public Sub checkSuppAndCongThenRight()

        ' If this angle is congruent to its own supplement partner, both must be right. Each gets
        ' a step citing the straight-angle step and the congruence step.
        Dim s0 As String, s1 As String, s2 As String, s3 As String, s4 As String
        Dim pair As IdStepPair
        For Each pair In cAngleStr.straightAnglePair
            s1 = pair.id
            Dim ang1 As AngleStr = topDraw.angle(CType(s1, Integer))
            If topDraw.angle(CType(cAngleStr.id, Integer)).checkCongruent(s1) Then
                s2 = CType(topDraw.angle(CType(cAngleStr.id, Integer)).getCongruentStep(s1), String)
                s3 = "Congruent supplementary angles are right angles (CSAR)."
                s4 = "If two angles are both congruent and supplementary, they each must be right angles."
                s0 = cAngleStr.name + " is a right angle"
                Dim step1 As String = CStr(topDraw.gD.addProofStep(s0, s3, s4, pair.stepId & "," & s2))

                ' A first right-angle proof is stored directly; otherwise the old and new steps go
                ' to identifyShortestUses and its result replaces isRightStep.
                If Not topDraw.angle(CType(cAngleStr.id, Integer)).isRight Then
                    topDraw.angle(CType(cAngleStr.id, Integer)).isRightStep = CType(step1, Integer)
                Else
                    Dim nL As New ArrayList
                    nL.Add(topDraw.angle(CType(cAngleStr.id, Integer)).isRightStep)
                    nL.Add(step1)
                    Dim st As String = identifyShortestUses(nL, topDraw)

                    topDraw.angle(CType(cAngleStr.id, Integer)).isRightStep = CType(st, Integer)
                End If


                ' The partner gets its own right-angle step with the same uses and the same
                ' keep-or-replace handling.
                s0 = ang1.name + " is a right angle"
                step1 = CStr(topDraw.gD.addProofStep(s0, s3, s4, pair.stepId & "," & s2))
                If Not ang1.isRight Then
                    topDraw.angle(CType(ang1.id, Integer)).isRightStep = CType(step1, Integer)
                Else
                    Dim nL As New ArrayList
                    nL.Add(topDraw.angle(CType(ang1.id, Integer)).isRightStep)
                    nL.Add(step1)
                    Dim st As String = identifyShortestUses(nL, topDraw)
                    topDraw.angle(CType(ang1.id, Integer)).isRightStep = CType(st, Integer)
                End If

            End If
        Next
    End Sub
    ''' <summary>
    ''' Reports whether ang2 describes the same angle as ang1 at a shared vertex: each of ang2's
    ''' points must lie on one of ang1's sides, or equal that side's endpoint. The sides are looked
    ''' up as segments from ang1's points to the pivot.
    ''' </summary>
    Function checkAnglesAreSame(ByVal ang1 As AngleStr, ByVal ang2 As AngleStr) As Boolean
        Dim p1 As String = ang1.leftPoint
        Dim p2 As String = ang1.rightPoint
        If ang1.pivotPoint = ang2.pivotPoint Then
            ' Segment names use the _XY_ form. If either side is not a known segment, no match is
            ' possible.
            Dim seg1id As String = topDraw.gD.getSegmentId("_" + p1 + ang1.pivotPoint + "_")
            Dim seg2id As String = topDraw.gD.getSegmentId("_" + ang1.pivotPoint + p2 + "_")
            If Not seg1id = "" And Not seg2id = "" Then
                Dim seg1 As SegmentStr = topDraw.segment(seg1id)
                Dim seg2 As SegmentStr = topDraw.segment(seg2id)
                ' For angle ABC and candidate DBC with D on segment AB, D lies on the first side
                ' and C equals ang1's right point, so this returns True.
                If seg1.checkIfPointOnSegment(ang2.leftPoint) Then
                    If seg2.checkIfPointOnSegment(ang2.rightPoint) Or p2 = ang2.rightPoint Then
                        Return True
                    End If

                ElseIf seg1.checkIfPointOnSegment(ang2.rightPoint) Then
                    If seg2.checkIfPointOnSegment(ang2.leftPoint) Or p2 = ang2.leftPoint Then
                        Return True
                    End If
                ElseIf p1 = ang2.leftPoint Then
                    If seg2.checkIfPointOnSegment(ang2.rightPoint) Or p2 = ang2.rightPoint Then
                        Return True
                    End If
                ElseIf p1 = ang2.rightPoint Then
                    If seg2.checkIfPointOnSegment(ang2.leftPoint) Or p2 = ang2.leftPoint Then
                        Return True
                    End If
                End If

            End If
        End If
        ' Reached when no case matched; Nothing converts to False for a Boolean return.
        Return Nothing
    End Function
    ''' <summary>
    ''' For a right angle, marks its two sides perpendicular, along with the sub-segments through
    ''' points on those sides and every segment that contains either side.
    ''' </summary>
    Public Function findPerpLinesFromRightAngles()
        If topDraw.angle(CType(cAngleStr.id, Integer)).isRight Then
            Dim se1, se2 As String
            se1 = "_" & cAngleStr.leftPoint & cAngleStr.pivotPoint & "_"
            se2 = "_" & cAngleStr.rightPoint & cAngleStr.pivotPoint & "_"
            ' The base pair: the segment from the left point to the pivot against the one from the
            ' right point to the pivot.
            setPerp(se1, se2)
            Dim seg1 As SegmentStr = topDraw.segment(topDraw.gD.getSegmentId(se1))
            Dim seg2 As SegmentStr = topDraw.segment(topDraw.gD.getSegmentId(se2))
            Dim s As String
            Dim s2 As String
            ' Each point recorded on the first side gives a shorter segment to the pivot, paired
            ' with the second side and with each of its sub-segments.
            For Each s In seg1.includesPoints
                se1 = "_" & s & cAngleStr.pivotPoint & "_"
                se2 = "_" & cAngleStr.pivotPoint & cAngleStr.rightPoint & "_"
                setPerp(se1, se2)
                For Each s2 In seg2.includesPoints
                    se1 = "_" & s & cAngleStr.pivotPoint & "_"
                    se2 = "_" & cAngleStr.pivotPoint & s2 & "_"
                    setPerp(se1, se2)
                Next
            Next
            ' The full first side against each sub-segment of the second side.
            For Each s2 In seg2.includesPoints
                se1 = "_" & cAngleStr.leftPoint & cAngleStr.pivotPoint & "_"
                se2 = "_" & cAngleStr.pivotPoint & s2 & "_"
                setPerp(se1, se2)
            Next
            Dim segstr1 As SegmentStr
            Dim segstr2 As SegmentStr
            ' Any longer segment containing one side is paired with the other side and with every
            ' segment containing that other side, so extensions through the vertex are covered.
            For Each segstr1 In topDraw.segments
                If segstr1.hasSegment(seg1) Then
                    setPerp(segstr1.name, seg2.name)
                    For Each segstr2 In topDraw.segments
                        If segstr2.hasSegment(seg2) Then
                            setPerp(segstr1.name, segstr2.name)
                        End If
                    Next
                End If
                If segstr1.hasSegment(seg2) Then
                    setPerp(seg1.name, segstr1.name)
                    For Each segstr2 In topDraw.segments
                        If segstr2.hasSegment(seg1) Then
                            setPerp(segstr2.name, segstr1.name)
                        End If
                    Next

                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' Records two segments as perpendicular in both directions. The step cites the right-angle
    ''' step of this angle and is removed again if neither segment accepted it.
    ''' </summary>
    Function setPerp(ByVal seg1name As String, ByVal seg2name As String) As Boolean
        Dim st As String, proofStr As String, s0 As String
        Dim seg1 As SegmentStr = topDraw.segment(topDraw.gD.getSegmentId(seg1name))
        Dim seg2 As SegmentStr = topDraw.segment(topDraw.gD.getSegmentId(seg2name))
        Dim lastStep As Integer
        Dim s1 As Boolean, s2 As Boolean
        st = seg1.name & "<PERP>" & seg2.name
        proofStr = "Perpendicular Lines Definition Converse"
        s0 = "Two lines that meet to form a right angle are perpendicular."
        ' Both segments are linked to this drawing before their own setPerp runs.
        topDraw.segment(seg1.id).topLevel = topDraw
        topDraw.segment(seg2.id).topLevel = topDraw
        lastStep = topDraw.gD.addProofStep(st, proofStr, s0, CType(topDraw.angle(CType(Me.cAngleStr.id, Integer)).isRightStep, String))
        s1 = topDraw.segment(seg2.id).setPerp(CType(seg1.id, Integer), CType(lastStep, String))
        s2 = topDraw.segment(seg1.id).setPerp(CType(seg2.id, Integer), CType(lastStep, String))
        ' The step just added is removed when both setPerp calls returned False, which only works
        ' because nothing was added after it.
        If Not (s1 Or s2) Then
            topDraw.gD.removeLastProofStep()
        End If
    End Function

    ''' <summary>
    ''' For each supplement partner, turns each new measure of that partner into a measure of this
    ''' angle by solving 180 = partner measure + d.
    ''' </summary>
    Public Sub supplementsMeasure()
        Dim straightAng1 As IdStepPair
        Dim num As Integer
        For Each straightAng1 In cAngleStr.straightAnglePair
            Dim ang As AngleStr = topDraw.angle(CType(straightAng1.id, Integer))
            num = cAngleStr.suppMeasCheck(ang.id)
            ' A partner that is this same angle gets a threshold of 3 instead of the stored count,
            ' so that branch needs more than three measures before it runs.
            If ang.id = cAngleStr.id Then
                num = 3
            End If
            If ang.measures.Count > num Then
                Dim m1 As MeasureData
                Dim s0 As String, mstep As String, eq As String
                Dim ps As StepHolder
                ' The loop starts from the stored count, so partner measures handled by an earlier
                ' call are not solved again.
                For k As Integer = cAngleStr.suppMeasCheck(ang.id) To ang.measures.Count - 1
                    m1 = CType(ang.measures(k), MeasureData)
                    ' For a partner measure of 70, the equation is 180=70+d, solved for d. The
                    ' stored text then swaps d for m followed by this angle's name, and the same
                    ' is done for the solved form.
                    eq = "180=" & m1.mval.str & "+d"
                    ps = New EquationOper(eq, probInfo, "d", False, False, False, False, False, False).solve(False, False, False, False, False, False)
                    eq = eq.Replace("d", "m" & cAngleStr.name)
                    mstep = CType(topDraw.gD.addProofStep(eq, "Supplement's measures sum to 180<E>o<e>.", "Supplement's measures sum to 180<E>o<e>.", straightAng1.stepId), String)

                    mstep = CType(topDraw.gD.addProofStep(ps.last.Replace("d", "m" & cAngleStr.name), "Solve the equation for m" & cAngleStr.name & ".", "Solve the equation for m" & cAngleStr.name & ".", mstep), String)
                    ' The right side of the solved equation becomes the new measure, with the
                    ' partner recorded as its source.
                    s0 = New EquationStr(ps.last).rightSide.str
                    topDraw.angle(CType(cAngleStr.id, Integer)).addNewMeasure(s0, CType(mstep, Integer), ang.id, ang.name)
                Next
                ' Saves how many partner measures have been handled so the next call only takes
                ' new ones.
                topDraw.angle(CType(cAngleStr.id, Integer)).addSuppMeasureCheck(ang.id, ang.measures.Count)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Makes this angle congruent to any other angle holding an equivalent measure. The step cites
    ''' the steps of both measures.
    ''' </summary>
    Public Sub equalMeasuresCongruent()
        If topDraw.angle(CType(cAngleStr.id, Integer)).measures.Count > 0 Then
            Dim ang2 As AngleStr
            Dim alreadyCongruent As Boolean
            Dim m1 As MeasureData
            Dim m2 As MeasureData
            For Each ang2 In topDraw.angles
                If Not ang2.id = cAngleStr.id Then
                    alreadyCongruent = False
                    ' An existing congruence whose justification
                    ' identifyShortestUsesReturnNumberofSteps reports as 2 counts as already
                    ' settled, and the pair is skipped.
                    If topDraw.angle(CType(cAngleStr.id, Integer)).checkCongruent(ang2.id) Then
                        Dim uses As New ArrayList
                        uses.Add(topDraw.angle(CType(cAngleStr.id, Integer)).getCongruentStep(ang2.id))
                        Dim nums As Integer = CType(identifyShortestUsesReturnNumberofSteps(uses, topDraw), Integer)
                        If nums = 2 Then
                            alreadyCongruent = True
                        End If
                    End If
                    If Not alreadyCongruent Then
                        If ang2.measures.Count > 0 Then
                            Dim num As Integer = topDraw.angle(CType(cAngleStr.id, Integer)).eqMeasCheck(ang2.id)
                            Dim step1 As Integer
                            Dim step2 As Integer
                            ' The partner's measures are scanned from eqMeasCheck on, while all of
                            ' this angle's measures are tried against each of them.
                            If num < ang2.measures.Count Then
                                For step1 = 0 To topDraw.angle(CType(cAngleStr.id, Integer)).measures.Count - 1
                                    m1 = CType(topDraw.angle(CType(cAngleStr.id, Integer)).measures(step1), MeasureData)
                                    For step2 = num To ang2.measures.Count - 1
                                        m2 = CType(ang2.measures(step2), MeasureData)
                                        ' isEquivalentTo compares the measure expressions, so
                                        ' different text forms of the same value can still match.
                                        If m1.mval.isEquivalentTo(m2.mval) Then
                                            Dim st As String
                                            Dim proofStr As String
                                            Dim s0 As String
                                            s0 = cAngleStr.name + "@" + ang2.name
                                            proofStr = "Angles with equal measures are congruent."
                                            st = "If two angles have an equal measure, then they are congruent."
                                            Dim uses As String
                                            uses = CType(m1.stepId, String) + "," + CType(m2.stepId, String)
                                            Dim lastStep As String = CType(topDraw.gD.addProofStep(s0, proofStr, st, uses), String)
                                            topDraw.angle(CType(cAngleStr.id, Integer)).setCongruent(ang2.id, CType(lastStep, Integer), topDraw)
                                            topDraw.angle(CType(ang2.id, Integer)).setCongruent(cAngleStr.id, CType(lastStep, Integer), topDraw)
                                        End If
                                    Next
                                Next
                            End If
                        End If
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Uses each recorded list of angle ids that together fill this angle to build its measure as
    ''' the sum of their measures. It then equates that sum with every measure the angle already
    ''' has.
    ''' </summary>
    Public Sub measureSum()
        Dim sum As ArrayList
        Dim measureNames As String
        For Each sum In cAngleStr.angleSums
            Dim step1 As String = ""
            Dim usesList As String = ""
            Dim ids As String = ""
            Dim equationholder As String = ""
            Dim id As String = ""
            Dim measureOne As Boolean = False
            Dim measid As String
            ' Builds the name sum, for example +mABD+mDBC, and lists the part ids with a trailing
            ' comma as the source of the new measure.
            For Each measid In sum
                Dim ang As AngleStr = topDraw.angle(CType(measid, Integer))
                ids = ids + "+m" + ang.name
                usesList = usesList + measid + ","
                id = ang.id
                If ang.measures.Count > 0 Then
                    Dim meas As MeasureData
                    ' Only the first measure of each part is used; its step is cited and its
                    ' addplus form is appended to the sum.
                    For Each meas In ang.measures
                        step1 = step1 + CType(meas.stepId, String) + ","
                        equationholder = equationholder + meas.mval.addplus
                        Exit For
                    Next
                Else
                    ' If any part has no measure, the sum cannot be formed, and this list is
                    ' abandoned.
                    measureOne = True
                    Exit For
                End If
            Next
            If Not measureOne Then
                measureNames = ids
                Dim m As String
                Dim proofStr As String
                Dim s0 As String
                ' The angle's default indexer is asked about the last part's id, and that chooses
                ' between the Same Angle wording and the Angle Addition wording.
                If topDraw.angle(CType(cAngleStr.id, Integer))(id) Then
                    proofStr = "Same angles have equal measure."
                    s0 = "Since " + ids + " makes up the interior of " + cAngleStr.name + ", the measure of " + ids + " equals the measure of " + cAngleStr.name + "."
                Else
                    proofStr = "Angle Addition Property"
                    s0 = "Since " + ids + " make up the interior of " + cAngleStr.name + ", the sum of the their measure of angles equals the measure of " + _
                    cAngleStr.name + "."
                End If
                ' The chain is: measure equals the sum of names, then the sum of known measures is
                ' substituted in, then an optional Simplify step when the simplification returns a
                ' non-empty form.
                m = CStr(topDraw.gD.addProofStep("m" + cAngleStr.name + "=" + ids, proofStr, s0, step1))
                m = CStr(topDraw.gD.addProofStep("m" + cAngleStr.name + "=" + equationholder, "Substitute in the known  measures.", "The measure of " & cAngleStr.name & " is equal to " & ids & ".", m))
                Dim ps As StepHolder = New PolyOper(equationholder, probInfo, False, False, False, False, False, True, False, False, True, False, False, False, False).simplify
                If Not ps.last = "" Then
                    equationholder = ps.last
                    m = CStr(topDraw.gD.addProofStep("m" & cAngleStr.name & "=" & equationholder, "Simplify", "Simplify the measure of the angle.", m))
                End If

                ' Runs before the new measure is added, so the sum is never equated with itself.
                ' Each equation is solved for the existing measure's first variable and skipped
                ' when it always holds.
                Dim md As MeasureData
                For Each md In topDraw.angle(CType(cAngleStr.id, Integer)).measures
                    ids = md.mval.str & "=" & equationholder
                    If Not New EquationOper(ids, probInfo, md.mval.getVar(0), False, False, False, False, False, False).solve(False, False, False, False, False, False).alwaysTrue Then
                        m = CType(topDraw.gD.addProofStep(ids, "Equate multiple measures of the same angle.", "Equate the multiple measurements of the same angle in order to solve for the unknowns.", m & "," & CStr(md.stepId)), String)
                        topDraw.angle(CType(cAngleStr.id, Integer)).addEquation(ids, m)
                    End If
                Next

                ' Stores the sum last, with the part ids and name sum as its source.
                topDraw.angle(CType(cAngleStr.id, Integer)).addNewMeasure(equationholder, CType(m, Integer), usesList, measureNames)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Carries each new measure of a congruent angle over to this angle. It adds a proof chain, and
    ''' an equation when the two expressions differ.
    ''' </summary>
    Public Sub congruentMeasures()
        Dim ang1 As AngleStr
        Dim mv As MeasureData
        Dim meas As MeasureData
        Dim num As Integer
        Dim sts As ArrayList
        Dim st As String
        Dim c1 As String
        For Each ang1 In cAngleStr.congruent
            ' The default indexer of the congruent angle is asked about this angle's id; a True
            ' result skips the pair.
            If Not topDraw.angle(CType(ang1.id, Integer))(cAngleStr.id) Then
                num = cAngleStr.congMeasCheck(ang1.id)
                If ang1.measures.Count > num Then
                    sts = New ArrayList
                    ' Copies this angle's measures first, so the iteration works from the measures
                    ' present at the start even if addNewMeasure adds to that list inside the
                    ' loop.
                    For Each mv In Me.cAngleStr.measures
                        sts.Add(mv)
                    Next
                    ' The count is saved before the loop, so the measures scanned here are marked
                    ' handled even if no step is written for them.
                    topDraw.angle(CType(cAngleStr.id, Integer)).addCongMeasureCheck(ang1.id, ang1.measures.Count)
                    Dim atr As MeasureData
                    For Each atr In sts
                        For labelCount As Integer = num To ang1.measures.Count - 1
                            meas = CType(ang1.measures(labelCount), MeasureData)
                            ' Skips a pair already done and measures derived from the other
                            ' angle's side, so a measure is not copied back to where it came from.
                            If Not topDraw.angle(CType(cAngleStr.id, Integer)).checkCongruentMeasureDone(ang1.id, CType(atr.id, String), CType(meas.id, String)) And Not cAngleStr.hasAngleSet(meas.getAngleIdList) And Not cAngleStr.hasAngle(CType(ang1.id, Integer)) And Not ang1.hasAngleSet(cAngleStr.id) Then
                                Dim s0 As String = "m" + cAngleStr.name + "=m" + ang1.name
                                Dim proofStr As String = "Since " + cAngleStr.name + " is congruent to " + ang1.name + ", the angle measures are equal."
                                ' The first step cites the congruence step, the uses and steps of
                                ' both measures.
                                c1 = CType(topDraw.gD.addProofStep(s0, "Congruent angles have equal measure." _
                                , proofStr, cAngleStr.getCongruentStep(ang1.id) & "," & _
                                topDraw.gD.getProofStep(meas.stepId).usesStr & "," _
                                & topDraw.gD.getProofStep(atr.stepId).usesStr _
                                & "," & meas.stepId & "," & atr.stepId), String)
                                s0 = "m" + cAngleStr.name + "=" + meas.anglesAddition
                                proofStr = "Since m" + ang1.name + "=m" + cAngleStr.name + " and m" + cAngleStr.name + _
                                "=" + atr.anglesAddition + ", then " + ang1.name + "=" + atr.anglesAddition + "."
                                c1 = CType(topDraw.gD.addProofStep(s0, "Transitive or Substitution Property" _
                                , proofStr, c1), String)
                                ' When the two measure expressions are not equivalent, their
                                ' equality is kept as an equation on this angle for later solving.
                                If Not atr.mval.isEquivalentTo(meas.mval) Then
                                    s0 = atr.mval.str + "=" + meas.mval.str
                                    proofStr = "Equate the angle measures  of congruent angles to form an equation."
                                    st = CType(topDraw.gD.addProofStep(s0, "Congruent angles have equal measure.", proofStr, c1), String)
                                    topDraw.angle(CType(cAngleStr.id, Integer)).addEquation(s0, st)
                                End If

                                s0 = "m" + cAngleStr.name + "=" + meas.mval.str
                                proofStr = "The measure of " + cAngleStr.name + " is " + meas.mval.str + "."
                                c1 = CType(topDraw.gD.addProofStep(s0, "Congruent angles have equal measure.", proofStr, c1), String)
                                ' The copied measure keeps the source angle ids and description of
                                ' the congruent angle's measure. The done record stops the same
                                ' pair from repeating.
                                topDraw.angle(CType(cAngleStr.id, Integer)).addNewMeasure(meas.mval.str, CType(c1, Integer), meas.getAngleIdList, meas.anglesAddition)
                                topDraw.angle(CType(cAngleStr.id, Integer)).addCongruentMeasuresDone(New CongruentMeasuresDoneData(ang1.id, CType(atr.id, String), CType(meas.id, String)))
                            End If
                        Next
                    Next
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Applies only to an angle with no measures yet: it copies every new measure of each congruent
    ''' angle over through a two-step chain.
    ''' </summary>
    Public Sub simpleCongMeas()
        If cAngleStr.measures.Count = 0 Then
            Dim ang2 As AngleStr
            Dim num As Integer
            Dim m As MeasureData
            Dim s0 As String
            Dim proofStr As String
            Dim lastStep As String
            Dim c1 As String
            For Each ang2 In topDraw.angle(CType(cAngleStr.id, Integer)).congruent
                num = cAngleStr.simpCongMeasCheck(ang2.id)
                If ang2.measures.Count > num Then
                    If Not ang2.id = cAngleStr.id Then
                        Dim labelcount As Integer
                        ' Only measures past the stored count are copied, so each is copied once
                        ' per partner.
                        For labelcount = num To ang2.measures.Count - 1
                            m = CType(ang2.measures(labelcount), MeasureData)
                            s0 = "m" + cAngleStr.name + "=m" + ang2.name
                            proofStr = "Since " + cAngleStr.name + " is congruent to " + ang2.name + _
                            ", the angle measures are equal."
                            lastStep = CStr(topDraw.gD.addProofStep(s0, "Congruent angles have equal measure.", proofStr, _
                                CType(m.stepId, String) + "," & CType(cAngleStr.getCongruentStep(ang2.id), String)))
                            s0 = "m" + cAngleStr.name + "=" + m.mval.str
                            proofStr = "Since m" + ang2.name + "=m" + cAngleStr.name + " and m" + ang2.name + _
                                "=" + m.anglesAddition + ", then m" + cAngleStr.name + "=" + m.mval.str + "."
                            c1 = CType(topDraw.gD.addProofStep(s0, "Congruent angles have equal measure." _
                                , proofStr, CType(lastStep, String)), String)
                            topDraw.angle(CType(cAngleStr.id, Integer)).addNewMeasure(m.mval.str, CType(c1, Integer), ang2.id, m.anglesAddition)

                        Next
                    End If
                End If
                ' The count is stored for every congruent angle, including the angle itself and
                ' partners with no new measures.
                topDraw.angle(CType(cAngleStr.id, Integer)).addSimpCongMeasCheck(ang2.id, ang2.measures.Count)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Gives a right angle the measure 90 once, guarded by didRightMeasure. The step cites the
    ''' right-angle step, and the angle is its own source.
    ''' </summary>
    Public Sub setRightAngleMeasure()
        If Not topDraw.angle(CType(cAngleStr.id, Integer)).didRightMeasure And cAngleStr.isRight And Not cAngleStr.hasAngle(CType(cAngleStr.id, Integer)) Then
            Dim st As String = "m" + cAngleStr.name + "=+90"
            Dim proofStr As String = "A right angle has a measure of 90 degrees."
            Dim lastStep As String = CType(topDraw.gD.addProofStep(st, "Right Angle Definition", proofStr, CType(cAngleStr.isRightStep, String)), String)
            topDraw.angle(CType(cAngleStr.id, Integer)).addNewMeasure("90", CType(lastStep, Integer), cAngleStr.id, "m" + cAngleStr.name)
            topDraw.angle(CType(cAngleStr.id, Integer)).didRightMeasure = True
        End If
    End Sub
    ''' <summary>
    ''' Marks the angle right when any of its measures is equivalent to +90. If several measures
    ''' match, each adds a step and the last one becomes isRightStep.
    ''' </summary>
    Public Sub checkRightAngleMeasure()
        If Not topDraw.angle(CType(cAngleStr.id, Integer)).didRightMeasure And Not cAngleStr.isRight Then
            Dim meas As MeasureData
            Dim step0 As String
            Dim staterment As String
            Dim proof As String
            For Each meas In topDraw.angle(CType(cAngleStr.id, Integer)).measures
                ' isEquivalentTo compares expressions, so any measure form that equals 90
                ' qualifies.
                If meas.mval.isEquivalentTo(New PolyStr("+90")) Then
                    staterment = cAngleStr.name + " is a right angle."
                    proof = "Right Angle Definition"
                    step0 = "An angle that has a measure of 90^o^ is a right angle."
                    Dim uses As String = CStr(topDraw.gD.addProofStep(staterment, proof, step0, CStr(meas.stepId)))
                    topDraw.angle(CType(cAngleStr.id, Integer)).isRightStep = CType(uses, Integer)
                End If
            Next
        End If
    End Sub
End Class
