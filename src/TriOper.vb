' Derives proof steps for one triangle of a drawing and adds them to the drawing's shared proof
' list. prove runs a fixed sequence: median and Pythagorean setup, right, isosceles and
' equilateral classification, and angle-sum equations. It then applies the base-angle theorem and
' runs SSS, ASA, SAS, AAS and AA tests against every other triangle. Last, it derives part
' congruences for each congruent or similar triangle found. Each fact goes through
' gD.addProofStep, and the returned step id is stored with setCongruent, setSimilar or a triangle
' field, so later steps cite it in comma-separated step lists. Several methods read fields written
' by earlier ones, so the order inside prove matters.
Imports algebra2Solved06.DrawingData
Public Class TriOper
    Inherits GeomOperBase
    ''' <summary>
    ''' The triangle under examination. Its default indexer cTriTxt(0..2) yields its side segments,
    ''' and sidesArr, angles and points hold its parts; some methods read these fields directly and
    ''' others read the drawing's copy through topDraw.triangle(cTriTxt.id).
    ''' </summary>
    Private cTriTxt As TriStr
    ''' <summary>
    ''' Drawing that resolves ids to segments, angles and triangles and owns gD, where every proof
    ''' step is added and every name-to-id lookup is made.
    ''' </summary>
    Public topDraw As DrawingStr
    ''' <summary>
    ''' Stores the drawing and sets only topLevel on cTriTxt; none of the triangle's parts are
    ''' supplied here.
    ''' </summary>
    Public Sub New(ByRef topLevel As DrawingStr)
        topDraw = topLevel
        Me.cTriTxt.topLevel = topLevel

    End Sub
    ''' <summary>
    ''' Attaches the given triangle to the drawing and its gD, so the triangle's own members can
    ''' reach the shared proof list used by every method in this class.
    ''' </summary>
    Public Sub New(ByRef tri As TriStr, ByRef topLevel As DrawingStr)
        cTriTxt = tri
        cTriTxt.topLevel = topLevel
        cTriTxt.gd = topLevel.gD
        topDraw = topLevel
    End Sub
    ''' <summary>
    ''' Tries each congruence rule against tri in a fixed order. Every prover checks the triangle
    ''' congruence flag before adding its step, so at most the first rule that succeeds records the
    ''' proof. checkEquilateral sits here, so it runs once for each other triangle, not once per
    ''' triangle.
    ''' </summary>
    Private Sub proveCongruent(ByVal tri As TriStr)
        proveSSS(tri)
        proveASA(tri)
        proveSAS(tri)
        proveAAS(tri)
        checkEquilateral()

    End Sub
    ''' <summary>
    ''' Ranks three congruent angle pairs by the step count that
    ''' identifyShortestUsesReturnNumberofSteps gives for each pair's congruence steps. It then
    ''' returns three DoublePairs ordered by those counts. Pair 1's count selects the combination of
    ''' pairs 1 and 2, pair 2's selects pairs 2 and 3, and pair 3's selects pairs 1 and 3. Example:
    ''' counts 4, 2, 3 sort to 2, 3, 4, giving (2,3), then (1,3), then (1,2).
    ''' </summary>
    Public Function findShortestPair(ByVal id11 As String, ByVal id12 As String, ByVal id21 As String, ByVal id22 As String, ByVal id31 As String, ByVal id32 As String) As ArrayList
        'compares three pairs of angles and returns an ArrayList of the pairs with the minimum number of steps between them
        Dim t1, t2, t3 As Integer
        Dim usedShort1, usedShort2, usedShort3 As Boolean
        Dim dPair As DoublePair = New DoublePair
        Dim pairList As ArrayList = New ArrayList
        Dim sortNum As ArrayList
        Dim ht As Hashtable

        ' The step strings from getCongruentStep are turned into integers so they can be sorted.
        t1 = CInt(identifyShortestUsesReturnNumberofSteps(topDraw.angle(id11).getCongruentStep(id12), topDraw))
        t2 = CInt(identifyShortestUsesReturnNumberofSteps(topDraw.angle(id21).getCongruentStep(id22), topDraw))
        t3 = CInt(identifyShortestUsesReturnNumberofSteps(topDraw.angle(id31).getCongruentStep(id32), topDraw))

        ht = New Hashtable
        sortNum = New ArrayList
        sortNum.Add(t1)
        sortNum.Add(t2)
        sortNum.Add(t3)
        ' Ascending sort; the loop then walks the counts from smallest to largest and maps each
        ' back to the pair it came from.
        sortNum.Sort()
        Dim s As Integer
        For Each s In sortNum
            ' The usedShort flags handle ties. With counts 2, 2, 5, the first 2 takes pair 1 and
            ' the second 2 skips pair 1 and takes pair 2, so every count yields exactly one entry.
            If t1 = s And usedShort1 = False Then
                dPair = Me.createDoublePair(id11, id12, id21, id22)
                pairList.Add(dPair)
                usedShort1 = True
            ElseIf t2 = s And usedShort2 = False Then
                dPair = Me.createDoublePair(id21, id22, id31, id32)
                pairList.Add(dPair)
                usedShort2 = True
            ElseIf t3 = s And usedShort3 = False Then
                dPair = Me.createDoublePair(id11, id12, id31, id32)
                pairList.Add(dPair)
                usedShort3 = True

            End If
        Next

        Return pairList


    End Function
    ''' <summary>
    ''' Bundles two congruent angle pairs, as (id11 with id12) and (id21 with id22), with the
    ''' congruence steps of both pairs joined by a comma in uses, ready to be cited in a triangle
    ''' congruence step.
    ''' </summary>
    Private Function createDoublePair(ByVal id11 As String, ByVal id12 As String, ByVal id21 As String, ByVal id22 As String) As DoublePair

        Dim ud As String

        Dim dPair As DoublePair = New DoublePair
        dPair.id1_1 = id11
        dPair.id1_2 = id12
        dPair.id2_1 = id21
        dPair.id2_2 = id22


        ' Steps are read from the first id of each pair toward the second, the same direction the
        ' callers use for checkCongruent.
        ud = Me.topDraw.angle(dPair.id1_1).getCongruentStep(dPair.id1_2)
        ud += "," & Me.topDraw.angle(dPair.id2_1).getCongruentStep(dPair.id2_2)


        dPair.uses = ud
        Return dPair

    End Function
    ''' <summary>
    ''' Proves SSS by matching every side of cTriTxt to a congruent side of tri. The congruence is
    ''' recorded only when all three sides match and the triangles are not already marked congruent.
    ''' The statement is the two triangle names joined by "@". The cited steps are each side pair's
    ''' congruence step.
    ''' </summary>
    Private Sub proveSSS(ByVal tri As TriStr)
        Dim err, s, cName As String
        Dim exists As Boolean
        Dim numSides As Integer
        Dim sideStep As String
        Dim usedSides As ArrayList = New ArrayList
        Dim alreadyCong As ArrayList = New ArrayList

        numSides = 0
        Dim side, tSide As SegmentStr
        ' Matching is first-come. Each side takes the first unused congruent side of tri and is
        ' never re-paired, so the outcome depends on the order of sidesArr.
        For Each side In Me.cTriTxt.sidesArr

            exists = False 'assume side is not congruent to any triangle side, set true if a match is found
            For Each tSide In tri.sidesArr
                'first check is to keep from using the same side twice in SSS
                'second check is to make sure the the sides aren't already set as congruent -- this keeps the sss rule from being cited repetitively
                If usedSides.Contains(tSide.id) = False And usedSides.Contains(side.id) = False Then
                    If topDraw.segment(side.id).checkCongruent(tSide.id) Then
                        exists = True
                        ' Each step is followed by a comma, so sideStep ends with a trailing comma
                        ' when it is cited.
                        sideStep += topDraw.segment(side.id).getCongruentStep(tSide.id) & ","
                        usedSides.Add(tSide.id)
                        usedSides.Add(side.id)
                        Exit For

                    End If
                End If
            Next
            If exists Then
                numSides += 1
            End If
        Next

        If numSides = 3 Then
            exists = True
            err = "The triangles are congruent by SSS (all 3 sides congruent)."
            cName = "SSS Triangle Congruence Theorem"

            ' Marks both directions. The reverse direction is set only if it is not already
            ' recorded, so a triangle already linked from the other side does not get a second
            ' link.
            If exists = True And Me.topDraw.triangle(Me.cTriTxt.id).checkCongruent(tri.id) = False Then
                s = Me.topDraw.gD.addProofStep(Me.cTriTxt.triName & "@" & tri.triName, cName, err, sideStep)
                Me.topDraw.triangle(Me.cTriTxt.id).setCongruent(tri.id, s, Me.topDraw)
                If Me.topDraw.triangle(tri.id).checkCongruent(cTriTxt.id) = False Then
                    Me.topDraw.triangle(tri.id).setCongruent(cTriTxt.id, s, Me.topDraw)
                End If

            End If
        End If

    End Sub
    ''' <summary>
    ''' Proves ASA. Matching works like SSS, but on angles. The first two matched angle pairs become
    ''' a DoublePair. If a third pair matches, findShortestPair ranks all three combinations. Each
    ''' candidate combination is then tested for a congruent included side, and the first one that
    ''' passes records the triangle congruence.
    ''' </summary>
    Private Sub proveASA(ByVal tri As TriStr)
        Dim err, s, sideStep, cName, ang1, ang2, ang3, ang4, uses As String
        Dim ns As Integer
        Dim exists As Boolean
        Dim usedAngs As ArrayList = New ArrayList
        Dim alreadyCong As ArrayList = New ArrayList
        Dim dPair As DoublePair
        Dim dList As ArrayList
        Dim eqStr As String
        Dim seqLines As String
        Dim addedAngs As ArrayList = New ArrayList
        Dim cList As ArrayList = New ArrayList
        Dim dpList As ArrayList = New ArrayList


        Dim dp As DoublePair

        ns = 0
        Dim ang, tAng As AngleStr
        For Each ang In Me.cTriTxt.angles
            exists = False

            For Each tAng In tri.angles

                If usedAngs.Contains(tAng.id) = False And usedAngs.Contains(ang.id) = False Then
                    If topDraw.angle(ang.id).checkCongruent(tAng.id) Then

                        ' Reached when a third congruent angle pair is found. This branch neither
                        ' marks the angles used nor leaves the inner loop, so each further
                        ' congruent angle of tri repeats the ranking with the latest ids.
                        If ns = 2 Then
                            dList = Me.findShortestPair(ang1, ang2, ang3, ang4, ang.id, tAng.id)
                            For Each dp In dList
                                ang1 = dp.id1_1
                                ang2 = dp.id1_2
                                ang3 = dp.id2_1
                                ang4 = dp.id2_2
                                uses = dp.uses
                                ' Inserting each result at index 0 reverses the order
                                ' findShortestPair returned. It also places the ranked
                                ' combinations ahead of the pair built from the first two matches.
                                dpList.Insert(0, dp)

                            Next

                        Else

                            exists = True
                            uses += Me.topDraw.angle(ang.id).getCongruentStep(tAng.id) & ","

                            If ang1 = "" Then
                                ang1 = ang.id
                                ang2 = tAng.id
                            Else
                                ang3 = ang.id
                                ang4 = tAng.id
                            End If

                            usedAngs.Add(tAng.id)
                            usedAngs.Add(ang.id)
                            ' ang4 is filled only on the second match, so this DoublePair always
                            ' holds the first two matched angle pairs.
                            If ang4 <> "" Then

                                dPair = Me.createDoublePair(ang1, ang2, ang3, ang4)
                                dpList.Add(dPair)

                            End If
                            Exit For

                        End If
                    End If
                End If
            Next

            If exists Then
                ns += 1
            End If
        Next
        Dim d As DoublePair
        Dim ng As SidePairCong

        ' At least two angle pairs must match before any included side is examined. The loop stops
        ' at the first DoublePair whose included sides are congruent.
        If ns >= 2 Then
            For Each d In dpList
                uses = d.uses
                ' Argument order matters. The two angles of cTriTxt (id1_1, id2_1) give the
                ' included side in this triangle, and the two angles of tri (id1_2, id2_2) give it
                ' in the other.
                ng = Me.checkSharedSideCong(d.id1_1, d.id1_2, d.id2_1, d.id2_2)
                If ng.congruent = True Then
                    sideStep += Me.topDraw.segment(ng.side1).name & "@" & Me.topDraw.segment(ng.side2).name
                    err = Me.cTriTxt.triName & "@" & tri.triName
                    cName = "ASA Triangle Congruence Theorem"
                    eqStr = "If two angles and their included side are congruent to their corresponding parts in another triangle, " + _
                            "then the triangles are congruent.  The 'included' side is the side that is shared by the two angles."

                    ' The cited steps are the two angle congruences from the DoublePair plus the
                    ' side congruence, so the step list shows every fact ASA needs.
                    uses += "," & Me.topDraw.segment(ng.side1).getCongruentStep(ng.side2)
                    If Me.topDraw.triangle(Me.cTriTxt.id).checkCongruent(tri.id) = False Then

                        seqLines = Me.topDraw.gD.addProofStep(Me.cTriTxt.triName & "@" & tri.triName, cName, eqStr, uses)

                        Me.topDraw.triangle(Me.cTriTxt.id).setCongruent(tri.id, seqLines, Me.topDraw)
                        If Me.topDraw.triangle(tri.id).checkCongruent(cTriTxt.id) = False Then

                            Me.topDraw.triangle(tri.id).setCongruent(cTriTxt.id, seqLines, Me.topDraw)
                        End If
                    End If
                    Exit For


                End If
            Next

        End If
    End Sub
    ''' <summary>
    ''' Finds the side shared by angles a11 and a21, and the side shared by a12 and a22, by
    ''' comparing their side ids. It then reports whether those two sides are congruent. The first
    ''' match is taken in the order side1/side1, side1/side2, side2/side1, side2/side2. If either
    ''' pair of angles shares no side, the result is not congruent.
    ''' </summary>
    Private Function checkSharedSideCong(ByVal a11 As String, ByVal a12 As String, ByVal a21 As String, ByVal a22 As String) As SidePairCong
        'checks the shared sides of a given pair of angles for congruence using ids as given
        Dim s1 As SidePairCong = New SidePairCong
        Dim side1, side2 As String
        If topDraw.angle(a11).side1.id = topDraw.angle(a21).side1.id Then
            side1 = topDraw.angle(a11).side1.id
        ElseIf topDraw.angle(a11).side1.id = topDraw.angle(a21).side2.id Then
            side1 = topDraw.angle(a11).side1.id
        ElseIf topDraw.angle(a11).side2.id = topDraw.angle(a21).side1.id Then
            side1 = topDraw.angle(a11).side2.id
        ElseIf topDraw.angle(a11).side2.id = topDraw.angle(a21).side2.id Then
            side1 = topDraw.angle(a11).side2.id
        End If
        If topDraw.angle(a12).side1.id = topDraw.angle(a22).side1.id Then
            side2 = topDraw.angle(a12).side1.id
        ElseIf topDraw.angle(a12).side1.id = topDraw.angle(a22).side2.id Then
            side2 = topDraw.angle(a12).side1.id
        ElseIf topDraw.angle(a12).side2.id = topDraw.angle(a22).side1.id Then
            side2 = topDraw.angle(a12).side2.id
        ElseIf topDraw.angle(a12).side2.id = topDraw.angle(a22).side2.id Then
            side2 = topDraw.angle(a12).side2.id
        End If
        s1.side1 = side1
        s1.side2 = side2


        ' An unassigned String is Nothing, which Visual Basic compares equal to "", so this also
        ' catches pairs of angles for which no shared side was found.
        If side1 <> "" And side2 <> "" Then
            If topDraw.segment(side1).checkCongruent(side2) Then
                s1.congruent = True

            Else
                s1.congruent = False
            End If
        Else
            s1.congruent = False
        End If
        Return s1
    End Function
    ''' <summary>
    ''' Proves SAS. Two sides of each triangle are paired first-come, as in SSS. The angle formed by
    ''' each triangle's two matched sides is then looked up, and congruence is recorded only if
    ''' those included angles are congruent.
    ''' </summary>
    Private Sub proveSAS(ByVal tri As TriStr)
        Dim err, s, cName, eqStr As String
        Dim exists As Boolean
        Dim sideStr1, sideStr2 As String
        Dim s1AngleStr, s2AngleStr, s1Pair1, s1Pair2 As String
        Dim t1, t2 As String
        Dim usedSides As ArrayList = New ArrayList
        Dim alreadyCong As ArrayList = New ArrayList
        Dim SAS_sides As SegmentStr()
        Dim numSides As Integer
        Dim sideStep As String
        Dim newPt As String

        Dim side, tSide As SegmentStr
        For Each side In Me.cTriTxt.sidesArr

            exists = False
            For Each tSide In tri.sidesArr
                'first check is to keep from using the same side twice
                'second check is to make sure the the sides aren't already set as congruent -- this keeps the rule from being cited repetitively
                If usedSides.Contains(tSide.id) = False And usedSides.Contains(side.id) = False Then
                    If topDraw.segment(side.id).checkCongruent(tSide.id) Then
                        exists = True
                        sideStep += topDraw.segment(side.id).getCongruentStep(tSide.id) & ","
                        ' The first and second matches of this triangle go to sideStr1 and
                        ' sideStr2, and those of tri go to s1Pair1 and s1Pair2. The exact count
                        ' test below keeps three matches from reaching the angle check.
                        If sideStr1 = "" Then
                            sideStr1 = side.id

                        Else
                            sideStr2 = side.id

                        End If
                        If s1Pair1 = "" Then
                            s1Pair1 = tSide.id
                        Else
                            s1Pair2 = tSide.id

                        End If

                        usedSides.Add(tSide.id)
                        usedSides.Add(side.id)
                        Exit For
                    End If
                End If
            Next

            If exists Then
                numSides += 1
            End If
        Next


        If numSides = 2 Then
            'only proceed if the two sides are congruent
            SAS_sides = New SegmentStr() {topDraw.segment(sideStr1), topDraw.segment(sideStr2), topDraw.segment(s1Pair1), topDraw.segment(s1Pair2)}
            'two sides exist and are congruent, now check the included angles
            'remove duplicate from the strings, then see if the strings are congruent
            t1 = Me.removeDuplicate(SAS_sides(0).endPoint2 & SAS_sides(0).endPoint1 & SAS_sides(1).endPoint1 & SAS_sides(1).endPoint2)
            ' The endpoints of the two sides are concatenated so that their shared point appears
            ' twice. removeDuplicate moves that point to the middle, which gives the
            ' vertex-centred name that getAngleId expects after the "<ANGLE>" prefix.
            t2 = Me.removeDuplicate(SAS_sides(2).endPoint2 & SAS_sides(2).endPoint1 & SAS_sides(3).endPoint1 & SAS_sides(3).endPoint2)
            s1AngleStr = topDraw.gD.getAngleId("<ANGLE>" & t1)
            s2AngleStr = topDraw.gD.getAngleId("<ANGLE>" & t2)
            ' getAngleId yields an empty id when no angle has that name, and the check stops there
            ' rather than looking up a missing angle.
            If s1AngleStr <> "" And s2AngleStr <> "" Then
                If topDraw.angle(s1AngleStr).checkCongruent(s2AngleStr) Then
                    err = Me.cTriTxt.triName & "@" & tri.triName
                    cName = "SAS Triangle Congruence Theorem"
                    eqStr = "If two sides are congruent and their included angle is congruent to the corresponding parts of another triangle, then the triangles are congruent."
                    ' The included angle's congruence step is added to the two side steps, so the
                    ' proof cites side, side and angle.
                    sideStep += "," & Me.topDraw.angle(s1AngleStr).getCongruentStep(s2AngleStr)
                    If Me.topDraw.triangle(Me.cTriTxt.id).checkCongruent(tri.id) = False Then

                        newPt = Me.topDraw.gD.addProofStep(Me.cTriTxt.triName & "@" & tri.triName, cName, eqStr, sideStep)
                        Me.topDraw.triangle(Me.cTriTxt.id).setCongruent(tri.id, newPt, Me.topDraw)
                        Me.topDraw.triangle(tri.id).setCongruent(Me.cTriTxt.id, newPt, Me.topDraw)
                    End If
                End If
            End If


        End If
    End Sub
    ''' <summary>
    ''' Proves AAS. Two angle pairs are matched first-come with used-tracking. Then each side of
    ''' cTriTxt is checked for any congruent side of tri, without tracking. Congruence is recorded
    ''' only with exactly two matched angle pairs and exactly one side of cTriTxt that has a
    ''' congruent partner; where that side lies relative to the angles is not examined.
    ''' </summary>
    Private Sub proveAAS(ByVal tri As TriStr)

        Dim err, s, cName, sideStep, ang1, ang2, ang3, ang4, ss1, ss2 As String
        Dim eqStr, seqLines As String
        Dim exists, existsS As Boolean
        Dim ns, nss As Integer
        Dim aEqs As ArrayList = New ArrayList
        Dim usedAngs As ArrayList = New ArrayList
        Dim sideCong As ArrayList = New ArrayList

        ns = 0
        Dim ang, sAng As AngleStr
        For Each ang In Me.cTriTxt.angles

            exists = False
            For Each sAng In tri.angles

                If usedAngs.Contains(sAng.id) = False And usedAngs.Contains(ang.id) = False Then
                    If topDraw.angle(ang.id).checkCongruent(sAng.id) Then

                        exists = True
                        sideStep += Me.topDraw.angle(ang.id).getCongruentStep(sAng.id) & ","

                        If ang1 = "" Then
                            ang1 = ang.id
                            ang2 = sAng.id
                        Else
                            ang3 = ang.id
                            ang4 = sAng.id
                        End If

                        usedAngs.Add(sAng.id)
                        usedAngs.Add(ang.id)
                        Exit For
                    End If
                End If
            Next

            If exists Then
                ns += 1
            End If
        Next
        Dim side, sSide As SegmentStr
        ' Sides are not marked used here, and ss1 and ss2 keep only the last matching pair, which
        ' is the side step cited again below.
        For Each side In Me.cTriTxt.sidesArr

            existsS = False
            For Each sSide In tri.sidesArr
                If topDraw.segment(side.id).checkCongruent(sSide.id) Then
                    existsS = True
                    sideStep += Me.topDraw.segment(side.id).getCongruentStep(sSide.id) & ","
                    ss1 = sSide.id
                    ss2 = side.id
                    Exit For
                End If
            Next

            If existsS Then
                nss += 1
            End If
        Next
        ' nss must be exactly 1. If two or more sides of cTriTxt have congruent partners, AAS is
        ' not applied here, even when two angles match.
        If ns = 2 And nss = 1 Then
            err = Me.cTriTxt.triName & "@" & tri.triName
            cName = "AAS Triangle Congruence Theorem"
            eqStr = "If two angles and their adjacent side are congruent to the corresponding parts in another triangle, then the triangles are congruent."
            sideStep += "," & Me.topDraw.segment(ss1).getCongruentStep(ss2)
            If Me.topDraw.triangle(Me.cTriTxt.id).checkCongruent(tri.id) = False Then
                seqLines = Me.topDraw.gD.addProofStep(Me.cTriTxt.triName & "@" & tri.triName, cName, eqStr, sideStep)
                Me.topDraw.triangle(Me.cTriTxt.id).setCongruent(tri.id, seqLines, Me.topDraw)
                Me.topDraw.triangle(tri.id).setCongruent(Me.cTriTxt.id, seqLines, Me.topDraw)

            End If


        End If

    End Sub
    ''' <summary>
    ''' Turns four point letters from two segments that share a point into a three-letter angle name
    ''' with the shared point in the middle. For example, "ABBC" gives dupChar B, then A starts "AB"
    ''' and C is appended, giving "ABC". Each point is assumed to be one character, and exactly one
    ''' is repeated.
    ''' </summary>
    Private Function removeDuplicate(ByVal ang As String) As String
        'AABC
        'BAAC
        'BAAc
        Dim ms As MathString = New MathString(ang)
        Dim dupChar, s As String
        Dim t As Char
        Dim g As Char
        ' The last character that charCount reports more than once is taken as the shared point.
        For Each t In ang.ToCharArray
            If ms.charCount(t) > 1 Then
                dupChar = t
            End If
        Next
        ' The first non-shared character is placed before the shared point. The remaining
        ' non-shared characters follow in their original order, and both copies of the shared
        ' point are skipped.
        For Each g In ang.ToCharArray
            If g <> dupChar Then
                If s = "" Then
                    s = g & dupChar
                Else
                    s += g
                End If
            End If
        Next
        Return s
    End Function
    ''' <summary>
    ''' Applies AA similarity. Counting stops once two angles of cTriTxt each have some congruent
    ''' angle in tri. The steps from every side match and angle match found along the way are cited.
    ''' </summary>
    Private Sub proveSimilar(ByVal tri As TriStr)
        'AA Theorem - two angles of one triangle congruent to two angles of the other
        Dim s As String
        Dim sOrA As Integer
        Dim numSides As Integer
        Dim sim As Boolean
        Dim err As String
        Dim nTri As Boolean
        Dim sideStep As String

        Dim side, tSide As SegmentStr
        Dim ang, tAng As AngleStr
        For Each side In Me.cTriTxt.sidesArr
            nTri = False
            For Each tSide In tri.sidesArr
                If topDraw.segment(side.id).checkCongruent(tSide.id) Then
                    nTri = True
                    sideStep += topDraw.segment(side.id).getCongruentStep(tSide.id) & ","
                    Exit For
                End If
            Next
            If nTri Then
                numSides += 1
            End If
        Next
        ' Angles of tri are not marked used, so two angles of cTriTxt can both match the same
        ' angle of tri.
        For Each ang In Me.cTriTxt.angles
            nTri = False
            For Each tAng In tri.angles
                If topDraw.angle(ang.id).checkCongruent(tAng.id) Then
                    nTri = True
                    sideStep += topDraw.angle(ang.id).getCongruentStep(tAng.id) & ","
                    Exit For
                End If
            Next
            If nTri Then
                sOrA += 1
            End If
            If sOrA = 2 Then
                Exit For
            End If
        Next

        If sOrA = 2 Then
            sim = True
            err = "To show that two triangles are similar, it is sufficient to show that two angles of one triangle are congruent to two angles of the other triangle."
            s = "AA Similarity Theorem"
        End If
        If sim = True And topDraw.triangle(Me.cTriTxt.id).checkSimilar(tri.id) = False Then
            ' The statement joins the triangle names with the "<Z>SIM<z>" marker rather than "@",
            ' which keeps similarity statements apart from congruence statements.
            Dim newPt As Integer = Me.topDraw.gD.addProofStep(Me.cTriTxt.triName & "<Z>SIM<z>" & tri.triName, s, err, sideStep)
            Me.topDraw.triangle(Me.cTriTxt.id).setSimilar(tri.id, newPt, Me.topDraw)
            Me.topDraw.triangle(tri.id).setSimilar(Me.cTriTxt.id, newPt, Me.topDraw)

        End If
    End Sub
    ''' <summary>
    ''' Writes Pythagorean equations for a right triangle. The hypotenuse is the side opposite the
    ''' recorded right angle, and the legs are the sides opposite the other two angles. One proof
    ''' step and one triangle equation are added for every combination of recorded side measures.
    ''' </summary>
    Private Sub phythagEq()

        Dim s, err, sIl, compSide As String
        Dim ang, ang1, ang2 As String
        Dim lc, lc1, lc2 As String
        Dim ang_1 As AngleStr
        Dim sMes1, sMes2 As MeasureData
        Dim lastStep As String
        Dim sMes3 As MeasureData
        'only use in a right triangle
        If Me.cTriTxt.isRightTriangle Then
            'get hyp
            ang = Me.cTriTxt.oppSide(Me.cTriTxt.rightAngeId).id
            ' nameMes supplies the side label used in the symbolic equation, and id is kept
            ' separately so its measures can be read from the drawing.
            compSide = Me.cTriTxt.oppSide(Me.cTriTxt.rightAngeId).nameMes
            ' The two non-right angles are visited in list order. The first one's opposite side
            ' fills leg 1 and the second's fills leg 2.
            For Each ang_1 In Me.cTriTxt.angles
                If ang_1.id <> Me.cTriTxt.rightAngeId Then
                    If ang1 = "" Then
                        ang1 = Me.cTriTxt.oppSide(ang_1.id).id
                        lc1 = Me.cTriTxt.oppSide(ang_1.id).nameMes
                    Else
                        ang2 = Me.cTriTxt.oppSide(ang_1.id).id
                        lc2 = Me.cTriTxt.oppSide(ang_1.id).nameMes
                    End If
                End If
            Next
            lc = compSide & "^2^=" & lc1 & "^2^+" & lc2 & "^2^"
            err = "Since this is a right triangle, use the Pythagorean Theorem to form an equation involving the unknowns."
            s = "Pythagorean Theorem"
            ' The three nested loops form the Cartesian product of measures. For example, 2
            ' hypotenuse measures and 1 and 3 leg measures give 6 steps. A side with no measures
            ' produces none.
            For Each sMes1 In Me.topDraw.segment(ang).measures
                For Each sMes2 In Me.topDraw.segment(ang1).measures
                    For Each sMes3 In Me.topDraw.segment(ang2).measures

                        ' Cites the right-triangle step together with the step that established
                        ' each of the three measures used.
                        lastStep = Me.topDraw.gD.addProofStep(lc, s, err, Me.cTriTxt.rightTriangleStep & "," & sMes1.stepId & "," & sMes2.stepId & "," & sMes3.stepId)
                        sIl = "(" & sMes1.mval.str & ")^+2^=" & "+(" & sMes2.mval.str & ")^+2^+" & "(" & sMes3.mval.str & ")^+2^"
                        Me.topDraw.triangle(Me.cTriTxt.id).addEquation(sIl, lastStep)
                    Next
                Next
            Next

        End If
    End Sub
    ''' <summary>
    ''' Records the triangle as right when one of its angles is flagged right, citing that angle's
    ''' step. The resulting step id and the right angle's id are what phythagEq later uses for the
    ''' hypotenuse and its citation. If several angles are flagged, each adds a step and the last
    ''' one wins.
    ''' </summary>
    Private Sub checkIfRightTriangle()
        Dim err, s, lastStep, s1 As String
        Dim ang As AngleStr
        If Not Me.cTriTxt.isRightTriangle Then
            For Each ang In Me.cTriTxt.angles
                If ang.isRight Then
                    s1 = Me.cTriTxt.triName & " is a right triangle."
                    err = "Since " & Me.cTriTxt.triName & " contains a right angle, it is a right triangle."
                    s = "Definition of Right Triangle"
                    lastStep = Me.topDraw.gD.addProofStep(s1, s, err, ang.isRightStep)


                    Me.topDraw.triangle(Me.cTriTxt.id).rightTriangleStep = lastStep
                    Me.cTriTxt.rightAngeId = ang.id
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Runs every congruence rule between cTriTxt and each other triangle in the drawing. Each
    ''' triangle is first attached to the drawing and its gD, as the second constructor does.
    ''' </summary>
    Private Sub findCongruentTriangles()
        Dim tri As TriStr
        For Each tri In Me.topDraw.triangles
            If tri.id <> Me.cTriTxt.id Then
                tri.topLevel = Me.topDraw
                tri.gd = Me.topDraw.gD
                proveCongruent(tri)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Runs the AA similarity test between cTriTxt and each other triangle, after attaching each
    ''' one to the drawing and its gD.
    ''' </summary>
    Private Sub findSimilarTriangles()
        Dim tri As TriStr
        For Each tri In Me.topDraw.triangles
            If tri.id <> Me.cTriTxt.id Then
                tri.topLevel = Me.topDraw
                tri.gd = Me.topDraw.gD
                proveSimilar(tri)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Marks the triangle isosceles from its first congruent side pair, checking in the order
    ''' (0,1), (0,2), (1,2). If no side pair matches, it falls back to the first congruent angle
    ''' pair. Only the side-based path records isoSeg1 and isoSeg2, which checkIsIsosleces needs.
    ''' </summary>
    Private Sub checkForIsosleces()
        Dim s, s1, side1, side2 As String
        Dim p1, p2, s2 As String
        Dim position As Integer
        If Me.cTriTxt.isIsosceles = False Then
            ' cTriTxt(i) is a side segment. Congruence is checked on the drawing's segment, and
            ' the step is read from the triangle's own side object.
            If topDraw.segment(Me.cTriTxt(0).id).checkCongruent(Me.cTriTxt(1).id) Then
                s1 = "Since " & Me.cTriTxt(0).name & "@" & Me.cTriTxt(1).name & ", the triangle is isosceles.  An isosceles triangle is a type of acute triangle where " + _
                     "2 sides and their opposing angles are congruent."
                s2 = Me.cTriTxt(0).getCongruentStep(Me.cTriTxt(1).id)
                side1 = Me.cTriTxt(0).id
                side2 = Me.cTriTxt(1).id

            ElseIf topDraw.segment(Me.cTriTxt(0).id).checkCongruent(Me.cTriTxt(2).id) Then
                s1 = "Since " & Me.cTriTxt(0).name & "@" & Me.cTriTxt(2).name & ", the triangle is isosceles.  An isosceles triangle is a type of acute triangle where " + _
                     "2 sides and their opposing angles are congruent."
                s2 = Me.cTriTxt(0).getCongruentStep(Me.cTriTxt(2).id)
                side1 = Me.cTriTxt(0).id
                side2 = Me.cTriTxt(2).id
            ElseIf topDraw.segment(Me.cTriTxt(1).id).checkCongruent(Me.cTriTxt(2).id) Then
                s1 = "Since " & Me.cTriTxt(1).name & "@" & Me.cTriTxt(2).name & ", the triangle is isosceles.  An isosceles triangle is a type of acute triangle where " + _
                     "2 sides and their opposing angles are congruent."
                s2 = Me.cTriTxt(1).getCongruentStep(Me.cTriTxt(2).id)
                side1 = Me.cTriTxt(1).id
                side2 = Me.cTriTxt(2).id
            End If
            If s1 <> "" Then
                s = Me.cTriTxt.name & " is isosceles."
                position = Me.topDraw.gD.addProofStep(s, "Isosceles Triangle Definition", s1, s2)
                Me.topDraw.triangle(Me.cTriTxt.id).isIsosceles = True
                Me.topDraw.triangle(Me.cTriTxt.id).isIsoscelesStep = position
                ' The two congruent legs are stored so that checkIsIsosleces can find their common
                ' endpoint, the apex.
                Me.topDraw.triangle(Me.cTriTxt.id).isoSeg1 = side1
                Me.topDraw.triangle(Me.cTriTxt.id).isoSeg2 = side2
            End If
        End If

        ' The flag is read from the drawing's triangle, so a side-based result just recorded above
        ' skips this angle-based fallback.
        If Me.topDraw.triangle(Me.cTriTxt.id).isIsosceles = False Then
            If topDraw.angle(Me.cTriTxt.angles(0).id).checkCongruent(Me.cTriTxt.angles(1).id) Then
                s1 = "Since " & Me.cTriTxt.angles(0).name & "@" & Me.cTriTxt.angles(1).name & ", the triangle is isosceles.  An isosceles a type of acute triangle where " + _
                    "2 sides and their opposing angles are congruent."
                s2 = Me.cTriTxt.angles(0).getCongruentStep(Me.cTriTxt.angles(1).id)
                p1 = Me.cTriTxt.angles(0).id
                p2 = Me.cTriTxt.angles(1).id
            ElseIf topDraw.angle(Me.cTriTxt.angles(0).id).checkCongruent(Me.cTriTxt.angles(2).id) Then
                s1 = "Since " & Me.cTriTxt.angles(0).name & "@" & Me.cTriTxt.angles(2).name & ", the triangle is isosceles.  An isosceles a type of acute triangle where " + _
                     "2 sides and their opposing angles are congruent."
                s2 = Me.cTriTxt.angles(0).getCongruentStep(Me.cTriTxt.angles(2).id)
                p1 = Me.cTriTxt.angles(0).id
                p2 = Me.cTriTxt.angles(2).id
            ElseIf topDraw.angle(Me.cTriTxt.angles(1).id).checkCongruent(Me.cTriTxt.angles(2).id) Then
                s1 = "Since " & Me.cTriTxt.angles(1).name & "@" & Me.cTriTxt.angles(2).name & ", the triangle is isosceles.  An isosceles a type of acute triangle where " + _
                     "2 sides and their opposing angles are congruent."
                s2 = Me.cTriTxt.angles(1).getCongruentStep(Me.cTriTxt.angles(2).id)
                p1 = Me.cTriTxt.angles(1).id
                p2 = Me.cTriTxt.angles(2).id
            End If
            If s1 <> "" Then
                s = Me.cTriTxt.name & " is isosceles."
                position = Me.topDraw.gD.addProofStep(s, "Isosceles Triangle Definition", s1, s2)
                Me.topDraw.triangle(Me.cTriTxt.id).isIsosceles = True
                Me.topDraw.triangle(Me.cTriTxt.id).isIsoscelesStep = position
            End If
        End If

    End Sub
    ''' <summary>
    ''' For a triangle already flagged equilateral, adds the three side congruences that follow from
    ''' the definition, each citing isEquilateralStep. The side congruence tests decide whether the
    ''' three steps are added again each time this runs.
    ''' </summary>
    Private Sub checkEquilateral()
        Dim s1 As String
        If Me.cTriTxt.isEquilateral Then
            ' Any one of the three side pairs not yet known congruent is enough to add all three
            ' steps.
            If Not topDraw.segment(Me.cTriTxt(0).id).checkCongruent(Me.cTriTxt(1).id) Or Not topDraw.segment(Me.cTriTxt(0).id).checkCongruent(Me.cTriTxt(2).id) Or Not topDraw.segment(Me.cTriTxt(1).id).checkCongruent(Me.cTriTxt(2).id) Then
                s1 = "Since " & Me.cTriTxt.name & " is equilateral, 3 sides of the triangle are congruent to one another."
                Dim s2 As String
                Dim s3 As String = Me.cTriTxt.isEquilateralStep
                If s1 <> "" Then
                    s2 = Me.cTriTxt(0).name & "@" & Me.cTriTxt(1).name
                    Dim lastStep As Integer = Me.topDraw.gD.addProofStep(s2, "Equilateral Triangle Definition", s1, s3)
                    Me.cTriTxt(0).setCongruent(Me.cTriTxt(1).id, lastStep, Me.topDraw)
                    s2 = Me.cTriTxt(0).name & "@" & Me.cTriTxt(2).name
                    lastStep = Me.topDraw.gD.addProofStep(s2, "Equilateral Triangle Definition", s1, s3)
                    Me.cTriTxt(0).setCongruent(Me.cTriTxt(2).id, lastStep, Me.topDraw)
                    s2 = Me.cTriTxt(1).name & "@" & Me.cTriTxt(2).name
                    lastStep = Me.topDraw.gD.addProofStep(s2, "Equilateral Triangle Definition", s1, s3)
                    Me.cTriTxt(1).setCongruent(Me.cTriTxt(2).id, lastStep, Me.topDraw)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Flags the triangle equilateral when all three side pairs are congruent, citing the three
    ''' congruence steps. The step id is saved as isEquilateralStep for checkEquilateral to cite.
    ''' </summary>
    Private Sub checkForEquilateral()
        Dim lastStep, s1, s2 As String
        If Me.cTriTxt.isEquilateral = False Then
            If topDraw.segment(Me.cTriTxt(0).id).checkCongruent(Me.cTriTxt(1).id) And topDraw.segment(Me.cTriTxt(1).id).checkCongruent(Me.cTriTxt(2).id) And topDraw.segment(Me.cTriTxt(0).id).checkCongruent(Me.cTriTxt(2).id) Then
                s1 = "Since all 3 sides of the triangle are congruent to one another, the triangle is equilateral."
                s2 = Me.cTriTxt(0).getCongruentStep(Me.cTriTxt(1).id) & "," & Me.cTriTxt(1).getCongruentStep(Me.cTriTxt(2).id) & "," & Me.cTriTxt(0).getCongruentStep(Me.cTriTxt(2).id)

            End If
            If s1 <> "" Then
                lastStep = Me.cTriTxt.name & " is equilateral."
                lastStep = Me.topDraw.gD.addProofStep(lastStep, "Equilateral Triangle Definition", s1, s2)
                Me.topDraw.triangle(Me.cTriTxt.id).isEquilateral = True
                Me.topDraw.triangle(Me.cTriTxt.id).isEquilateralStep = lastStep

            End If
        End If
        If Me.topDraw.triangle(Me.cTriTxt.id).isEquilateral = False Then

        End If

    End Sub

    ''' <summary>
    ''' Applies the base-angle theorem. The apex is the endpoint shared by the two recorded
    ''' congruent legs, and the two angles not pivoted at the apex are the base angles. They are set
    ''' congruent in both directions if not already. For example, legs AB and AC give apex A, and
    ''' the angles at B and C.
    ''' </summary>
    Private Sub checkIsIsosleces()
        Dim s2, s1, s3 As String
        Dim position As Integer
        Dim angId1, angId2, pt As String
        Dim ang1 As AngleStr
        Dim sides1 As SegmentStr
        Dim sides2 As SegmentStr
        ' Requires isoSeg1, so an isosceles result reached only through angles never triggers this
        ' step.
        If Me.topDraw.triangle(Me.cTriTxt.id).isIsosceles = True And cTriTxt.isoSeg1 <> "" Then
            sides1 = Me.topDraw.segment(cTriTxt.isoSeg1)
            sides2 = Me.topDraw.segment(cTriTxt.isoSeg2)
            ' All four endpoint pairings are tried, since either leg may store the apex as
            ' endPoint1 or endPoint2.
            If sides1.endPoint1 = sides2.endPoint1 Then
                pt = sides1.endPoint1
            ElseIf sides1.endPoint1 = sides2.endPoint2 Then
                pt = sides1.endPoint1
            ElseIf sides1.endPoint2 = sides2.endPoint2 Then
                pt = sides1.endPoint2
            ElseIf sides1.endPoint2 = sides2.endPoint1 Then
                pt = sides1.endPoint2
            End If
            For Each ang1 In Me.cTriTxt.angles
                If ang1.pivotPoint <> pt Then
                    If angId1 = "" Then
                        angId1 = ang1.id
                    Else
                        angId2 = ang1.id
                    End If
                End If
            Next
            If topDraw.angle(angId1).checkCongruent(angId2) = False Then
                s1 = topDraw.angle(angId1).name & "@" & topDraw.angle(angId2).name
                s2 = "Angles opposite congruent sides in an isosceles triangle are congruent."
                s3 = Me.cTriTxt.isIsoscelesStep
                position = Me.topDraw.gD.addProofStep(s1, "Isosceles Triangle Base-Angle Theorem", s2, s3)
                topDraw.angle(angId1).setCongruent(angId2, position, Me.topDraw)
                topDraw.angle(angId2).setCongruent(angId1, position, Me.topDraw)
            End If
        End If
    End Sub
    ''' <summary>
    ''' For each triangle name in cTriTxt.similar, resolves its id through gD and, when the
    ''' similarity is confirmed, applies setupAllSim.
    ''' </summary>
    Private Sub resultOfSimilarity()
        Dim id As Integer
        For Each cId As String In Me.cTriTxt.similar
            id = CInt(Me.topDraw.gD.getTriangleId(cId))
            If topDraw.triangle(Me.cTriTxt.id).checkSimilar(id) Then
                setupAllSim(id)
            End If
        Next
    End Sub
    ''' <summary>
    ''' For each triangle name in cTriTxt.congruent, resolves its id through gD and, when the
    ''' congruence is confirmed, applies setupAllCons to derive part congruences.
    ''' </summary>
    Private Sub resultOfCongruency()
        Dim id As Integer
        For Each cId As String In Me.cTriTxt.congruent
            id = CInt(Me.topDraw.gD.getTriangleId(cId))
            If topDraw.triangle(Me.cTriTxt.id).checkCongruent(id) Then
                setupAllCons(id)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Derives CPCTC facts from the congruence of cTriTxt and triId. Angles opposite congruent
    ''' sides are set congruent, then sides opposite congruent angles. Each new fact cites the
    ''' triangle congruence step and is recorded in both directions.
    ''' </summary>
    Private Sub setupAllCons(ByVal triId As String)
        Dim eqStr1 As String = "(Corresponding Parts of Congruent Triangles are Congruent)"
        Dim eqStr2, sideStep, lastStep As String
        Dim i As Integer
        Dim t1 As TriStr = Me.topDraw.triangle(triId)
        Dim s1, s2 As SegmentStr
        Dim a1, a2 As AngleStr
        For Each s1 In Me.cTriTxt.sidesArr
            For Each s2 In t1.sidesArr
                Dim ss1, ss2 As String
                ' Any congruent side pair across the two triangles is treated as corresponding,
                ' and a side shared by both triangles counts as congruent to itself.
                If topDraw.segment(s1.id).checkCongruent(s2.id) Or s1.id = s2.id Then
                    ss1 = t1.oppAngle(s2.id).id
                    ss2 = Me.cTriTxt.oppAngle(s1.id).id
                    ' The empty Then branch means nothing is added when the opposite angles are
                    ' already congruent.
                    If Me.topDraw.angle(ss1).checkCongruent(ss2) Then
                    Else
                        sideStep = topDraw.angle(ss1).name & "@" & topDraw.angle(ss2).name
                        eqStr2 = "Angles opposite congruent sides in congruent triangles are congruent " + eqStr1 + "."
                        lastStep = Me.cTriTxt.getCongruentStep(t1.id)
                        i = Me.topDraw.gD.addProofStep(sideStep, "CPCTC", eqStr2, lastStep)
                        topDraw.angle(ss1).setCongruent(ss2, i, Me.topDraw)
                        topDraw.angle(ss2).setCongruent(ss1, i, Me.topDraw)
                    End If

                End If
            Next
        Next

        ' This pass runs after the side pass, so angle congruences added above can produce more
        ' side congruences here.
        For Each a1 In Me.cTriTxt.angles
            For Each a2 In t1.angles
                'choose congruent angles from within the two triangles
                If Me.topDraw.angle(a1.id).checkCongruent(a2.id) Then
                    Dim as1, as2 As String
                    as1 = t1.oppSide(a2.id).id
                    as2 = Me.cTriTxt.oppSide(a1.id).id

                    ' Skips the case where both opposite sides are the same segment, which would
                    ' otherwise record a segment as congruent to itself.
                    If as1 <> as2 Then
                        If topDraw.segment(as1).checkCongruent(as2) Then
                        Else
                            sideStep = topDraw.segment(as1).name & "@" & Me.topDraw.segment(as2).name
                            eqStr2 = "Sides opposite congruent angles in congruent triangles are congruent " + eqStr1 + "."
                            lastStep = Me.cTriTxt.getCongruentStep(t1.id)
                            i = Me.topDraw.gD.addProofStep(sideStep, "CPCTC", eqStr2, lastStep)
                            topDraw.segment(as1).setCongruent(as2, i, Me.topDraw)
                            topDraw.segment(as2).setCongruent(as1, i, Me.topDraw)
                        End If
                    End If
                End If
            Next
        Next

    End Sub
    ''' <summary>
    ''' For a similar triangle, sets the sides opposite each congruent angle pair congruent. It acts
    ''' only when the two triangles are also marked congruent, and it cites their congruence step
    ''' under the CASTC reason.
    ''' </summary>
    Private Sub setupAllSim(ByVal triId As String)
        Dim i As Integer
        Dim s, eqStr2, sideStep As String
        Dim t1 As TriStr = Me.topDraw.triangle(triId)
        Dim a1 As AngleStr
        Dim a2 As AngleStr
        For Each a1 In Me.cTriTxt.angles
            For Each a2 In t1.angles
                'choose congruent angles from within the two triangles
                If Me.topDraw.angle(a1.id).checkCongruent(a2.id) Then
                    Dim as1, as2 As String
                    as1 = t1.oppSide(a2.id).id
                    as2 = Me.cTriTxt.oppSide(a1.id).id

                    ' Both tests are needed: the sides must be different segments, and the
                    ' triangles must be congruent, not only similar.
                    If as1 <> as2 And topDraw.triangle(Me.cTriTxt.id).checkCongruent(t1.id) Then
                        If topDraw.segment(as1).checkCongruent(as2) Then
                        Else
                            sideStep = topDraw.segment(as1).name & "@" & Me.topDraw.segment(as2).name
                            eqStr2 = "Corresponding angles in similar triangles are congruent (CASTC)."
                            s = Me.cTriTxt.getCongruentStep(t1.id)

                            i = Me.topDraw.gD.addProofStep(sideStep, "CASTC", eqStr2, s)
                            topDraw.segment(as1).setCongruent(as2, i, Me.topDraw)
                            topDraw.segment(as2).setCongruent(as1, i, Me.topDraw)
                        End If
                    End If
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' For a triangle with a recorded median, states that the median splits the opposite side into
    ''' two congruent segments, citing medianStep. For example, triangle ABC with median AD gives
    ''' addedPt D and base points B and C, so segments "_BD_" and "_CD_" are looked up.
    ''' </summary>
    Private Sub medianSetup()
        Dim ss1, ss2, eqStr2, sideStep As String
        Dim s1 As SegmentStr
        Dim i As Integer
        Dim param As ArrayList
        Dim addedPt, lt As String
        If Me.cTriTxt.median <> "" Then
            param = New ArrayList
            s1 = topDraw.segment(Me.cTriTxt.median)
            ' A point matching either end of the median yields the median's other endpoint, the
            ' foot. The points off the median are the two base vertices.
            For Each lt In Me.cTriTxt.points

                If lt = s1.endPoint1 Then
                    addedPt = s1.endPoint2

                ElseIf lt = s1.endPoint2 Then
                    addedPt = s1.endPoint1

                Else
                    param.Add(lt)

                End If

            Next
            ' Exactly two vertices must lie off the median, so the segment names are built only
            ' for a well-formed median.
            If param.Count = 2 Then
                lt = "_" & param(0) & addedPt & "_"
                ss1 = Me.topDraw.gD.getSegmentId(lt)
                lt = "_" & param(1) & addedPt & "_"
                ss2 = Me.topDraw.gD.getSegmentId(lt)

                If topDraw.segment(ss1).checkCongruent(ss2) = False Then

                    sideStep = topDraw.segment(ss1).name & "@" & topDraw.segment(ss2).name
                    eqStr2 = "The median of a triangle bisects the side into two congruent segments."
                    i = Me.topDraw.gD.addProofStep(sideStep, "Triangle Median Definition", eqStr2, Me.cTriTxt.medianStep)
                    topDraw.segment(ss1).setCongruent(ss2, i, Me.topDraw)
                    topDraw.segment(ss2).setCongruent(ss1, i, Me.topDraw)
                End If
            End If



        End If

    End Sub
    ''' <summary>
    ''' Uses the 180-degree angle sum. With two measured angles, it solves for the third, once for
    ''' each combination of their measures. With all three measured, it records an equation for each
    ''' combination that still contains a variable.
    ''' </summary>
    Private Sub sumOfAngles()
        'find unknown angle
        Dim unknownAng, s1, lastStep As String
        Dim unknowns As ArrayList
        Dim as1, as2, as3 As AngleStr
        Dim knowns As ArrayList
        Dim e1, e2 As MeasureData
        Dim sh As StepHolder
        Dim a1, a2, a3 As AngleStr
        Dim m1, m2, m3 As MeasureData
        Dim s2 As String
        unknowns = New ArrayList
        knowns = New ArrayList
        ' unknownAng keeps the last angle without measures; when exactly two are measured, this is
        ' the single unknown angle.
        For Each as1 In Me.cTriTxt.angles
            If as1.measures.Count > 0 Then
                knowns.Add(as1.id)
            Else
                unknownAng = as1.id
            End If
        Next
        If knowns.Count = 2 Then
            as1 = topDraw.angle(knowns(0))
            as2 = topDraw.angle(knowns(1))
            as3 = topDraw.angle(unknownAng)
            For Each e1 In as1.measures
                For Each e2 In as2.measures
                    s1 = "180=m" & as1.name & "+m" & as2.name & "+m" & as3.name
                    ' Three steps are chained, each citing the previous one: the general sum
                    ' statement, the substitution of the known measures, then the solved value.
                    lastStep = Me.topDraw.gD.addProofStep(s1, "Sum of Triangle Angles", "The sum of the angles of a triangle is #180#.", e1.stepId & "," & e2.stepId)
                    s1 = "180=" & e1.mval.addplus & e2.mval.addplus & "+m" & as3.name
                    lastStep = Me.topDraw.gD.addProofStep(s1, "Substitute", "Substitute in the known angle measures.", lastStep)
                    s1 = "180=" & e1.mval.addplus & e2.mval.addplus & "+x"
                    ' The unknown measure is replaced by x so that EquationOper can solve it. x is
                    ' then swapped back to the angle's measure name in the displayed steps.
                    Dim eo As EquationOper = New EquationOper(s1, Me.probInfo, "x", False, False, False, False, False, False)
                    sh = eo.solve(False, False, False, False, False, False)
                    ' The right side of the final equation in the solution steps is taken as the
                    ' new measure's value.
                    s2 = New EquationStr(sh.last).rightSide.str
                    sh.replaceVarWithValue("x", "m" & as3.name, "")
                    lastStep = Me.topDraw.gD.addProofStep(sh.last, "Find m" & as3.name, "Find m" & as3.name, lastStep)
                    ' The new measure records its step and the ids and names of the two angles it
                    ' was derived from.
                    Me.topDraw.angle(unknownAng).addNewMeasure(s2, lastStep, as1.id & "," & as2.id, as1.name & "," & as2.name)

                Next
            Next
        ElseIf knowns.Count = 3 Then
            a1 = topDraw.angle(knowns(0))
            a2 = topDraw.angle(knowns(1))
            a3 = topDraw.angle(knowns(2))
            For Each m1 In a1.measures
                For Each m2 In a2.measures
                    For Each m3 In a3.measures
                        ' Fully numeric combinations are skipped, since only an equation
                        ' containing a variable can be added to the triangle's equations.
                        If m1.mval.hasVariable Or m2.mval.hasVariable Or m3.mval.hasVariable Then
                            s1 = "180=m" & a1.name & "+m" & a2.name & "+m" & a3.name
                            lastStep = Me.topDraw.gD.addProofStep(s1, "Sum of Triangle Angles", "The sum of the angles of a triangle is #180#.", m1.stepId & "," & m2.stepId & "," & m3.stepId)
                            s1 = "180=" & m1.mval.addplus & m2.mval.addplus & m3.mval.addplus
                            lastStep = Me.topDraw.gD.addProofStep(s1, "Substitute", "Substitute in the known angle measures.", lastStep)
                            Me.topDraw.triangle(Me.cTriTxt.id).addEquation(s1, lastStep)
                        End If
                    Next
                Next
            Next
        End If

    End Sub
    ''' <summary>
    ''' Runs the derivations for cTriTxt in a fixed order. checkIsIsosleces relies on the legs
    ''' recorded by checkForIsosleces, and checkEquilateral, called inside the congruence tests,
    ''' relies on the flag from checkForEquilateral. resultOfCongruency and resultOfSimilarity act
    ''' on the links recorded by the two find methods before them.
    ''' </summary>
    Public Sub prove()
        Me.medianSetup()
        Me.phythagEq()
        Me.checkIfRightTriangle()
        Me.checkForIsosleces()
        Me.checkForEquilateral()
        Me.sumOfAngles()
        Me.checkIsIsosleces()
        Me.findCongruentTriangles()
        Me.findSimilarTriangles()
        Me.resultOfCongruency()
        Me.resultOfSimilarity()
    End Sub

End Class
