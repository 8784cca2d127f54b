''' <summary>
''' Builds geometry proof steps for a quadrilateral and for its rectangle and square forms by
''' reading segments, angles and measures from the shared drawing (topDraw) and recording each
''' derived fact through topDraw.gD.addProofStep. Each addProofStep call returns a step id, and
''' later steps list earlier ids as a comma-separated dependency string, so every derivation forms a
''' chain. Each class's prove runs a fixed sequence in which findDiagonals must come first, because
''' diagonalsBisect and the rectangle's diagEq both need the two diagonals it stores. RectangleOper
''' and SquareOper add facts that depend on the figure's rectangleStep or squareStep, and each adds
''' an area derivation from the known side measures.
''' </summary>
Public Class QuadrilateralOper
    Inherits GeomOperBase
    ''' <summary>
    ''' Drawing that every lookup of a segment, angle or quadrilateral by id goes through.
    ''' </summary>
    Public topDraw As DrawingStr
    Public gd As DrawingData
    Public cQuadStr As QuadrilateralStr
    ''' <summary>
    ''' Only the three-argument constructor sets this to "quadrilateral", and proveIsParallelogram
    ''' and diagonalsBisect act only when it has that value. A subclass that sets "rectangle"
    ''' therefore skips both checks, and the perimeter text then names the rectangle.
    ''' </summary>
    Public type As String
    ''' <summary>
    ''' Leaves topDraw, cQuadStr and type unset, so the two-argument prove must be used to supply a
    ''' figure and a drawing.
    ''' </summary>
    Public Sub New(ByVal pInfo As ProblemInfo)
        MyBase.New()
        probInfo = pInfo
    End Sub
    ''' <summary>
    ''' Sets the drawing but no figure or type, so the parallelogram checks stay inactive unless
    ''' type is assigned later.
    ''' </summary>
    Public Sub New(ByRef topLevel As DrawingStr, ByVal pInfo As ProblemInfo)
        topDraw = topLevel
        probInfo = pInfo
    End Sub
    ''' <summary>
    ''' Points the figure at the same drawing and its data before any proof method reads it.
    ''' </summary>
    Public Sub New(ByRef quad As QuadrilateralStr, ByRef topLevel As DrawingStr, ByVal pInfo As ProblemInfo)
        topDraw = topLevel
        cQuadStr = quad
        cQuadStr.topLevel = topLevel
        cQuadStr.gd = topLevel.gD
        probInfo = pInfo
        type = "quadrilateral"
    End Sub
    ''' <summary>
    ''' Tries every ordered pair of the figure's angles. For each opposite pair it joins the two
    ''' vertex names and looks for a drawn segment with that key; an empty id means no diagonal is
    ''' drawn there. With opposite vertices A and C, the keys "_AC_" and "_CA_" are both tried, one
    ''' per order.
    ''' </summary>
    Public Sub findDiagonals()
        Dim anglestr1, anglestr2 As AngleStr
        Dim antgl1, antgl2 As String
        Dim segid, names As String
        For Each antgl1 In cQuadStr.angles
            anglestr1 = topDraw.angle(CInt(antgl1))
            For Each antgl2 In cQuadStr.angles
                anglestr2 = topDraw.angle(CInt(antgl2))
                If cQuadStr.areOpposite(anglestr1.id, anglestr2.id) Then
                    names = anglestr1.pivotPoint & anglestr2.pivotPoint
                    segid = topDraw.gD.getSegmentId("_" & names & "_")
                    If segid <> "" Then
                        cQuadStr.addDiagonal(segid)
                    End If
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' The order matters because diagonalsBisect reads the diagonal list that findDiagonals fills.
    ''' </summary>
    Public Sub prove()
        findDiagonals()
        proveIsParallelogram()
        diagonalsBisect()
        perimeter()
        sumOfAngles()
    End Sub
    ''' <summary>
    ''' Rebinds the figure and drawing so that the same sequence can run on a different figure
    ''' object, such as a rectangle.
    ''' </summary>
    Public Sub prove(ByRef quad As QuadrilateralStr, ByVal topL As DrawingStr)
        topDraw = topL
        cQuadStr = quad
        prove()
    End Sub
    ''' <summary>
    ''' Two sides that share no endpoint are treated as opposite. proveNot starts True and is
    ''' cleared by any opposite pair that is not known to be parallel, so it ends True only if every
    ''' checked pair is parallel.
    ''' </summary>
    Public Sub proveIsParallelogram()
        Dim count As Integer
        Dim proveNot As Boolean = True
        Dim steps As String
        Dim s1, s2 As String
        If type = "quadrilateral" Then
            ' The search stops after two opposite pairs, which relies on the first two sides
            ' listed being adjacent. With sides AB, BC, CD, DA the pairs checked are AB–CD, then
            ' BC–DA.
            For Each s1 In cQuadStr.sides
                For Each s2 In cQuadStr.sides
                    If s1 <> s2 Then
                        Dim segstr1 As SegmentStr = topDraw.segment(s1)
                        Dim segstr2 As SegmentStr = topDraw.segment(s2)
                        Dim share As Boolean = False
                        ' Any endpoint in common, in either order, makes the sides adjacent.
                        If segstr1.endPoint1 = segstr2.endPoint1 Or segstr1.endPoint1 = segstr2.endPoint2 Then
                            share = True
                        ElseIf segstr1.endPoint2 = segstr2.endPoint1 Or segstr1.endPoint2 = segstr2.endPoint2 Then
                            share = True
                        End If
                        If Not share Then
                            count += 1
                            If Not segstr1.checkParallel(segstr2.id) Then
                                proveNot = False
                            Else
                                'we know quadrilateral is a parallelogram if both pairs of opposite sides can be shown to be parallel.
                                'when count = 2 going through here, all 4 sides have been checked for parallelism
                                steps &= segstr1.parallelStepMin(segstr2.id) & ","
                            End If
                        End If
                        If count = 2 Then
                            Exit For
                        End If
                    End If

                Next
                If count = 2 Then
                    Exit For
                End If
            Next
            ' steps holds one parallel-step id per checked pair, each followed by a comma. The new
            ' step id is stored on the drawing's entry for this quadrilateral id.
            If proveNot Then
                Dim cConc, cSum, cRea As String

                cConc = cQuadStr.name & " is a parallelogram."
                cSum = "Definition of Parallelogram"
                cRea = "Since the opposite sides of the quadrilateral are parallel, the quadrilateral is a parallelogram."

                Dim step1 As String = topDraw.gD.addProofStep(cConc, cSum, cRea, steps)
                topDraw.quadrilateral(cQuadStr.id).makeParallelogram(step1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs only when exactly two diagonals were found. Each diagonal must bisect the other,
    ''' checked in both directions, and the two bisector step ids become the dependencies.
    ''' </summary>
    Public Sub diagonalsBisect()
        If cQuadStr.diagonal.Count = 2 Then
            Dim str1 As String = cQuadStr.diagonal(0)
            Dim str2 As String = cQuadStr.diagonal(1)
            If type = "quadrilateral" Then

                If (topDraw.segment(str1).checkBis(str2) And topDraw.segment(str2).checkBis(str1)) Then
                    Dim cons, szSumm, sRea As String
                    cons = cQuadStr.name & " is a parallelogram."
                    szSumm = "Diagonals of parallelogram bisect each other."
                    sRea = "Since the diagonals of quadrilateral " & cQuadStr.name & " bisect each other, the quadrilateral is a parallelogram."
                    Dim step1 As String = topDraw.gD.addProofStep(cons, szSumm, sRea, topDraw.segment(str1).bisectorStepMin(str2) & "," & topDraw.segment(str2).bisectorStepMin(str1))

                    topDraw.quadrilateral(cQuadStr.id).makeParallelogram(step1)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reads sides(0) to sides(3), so the figure must list four sides. One derivation is produced
    ''' for every combination of known side measures. For example, side measure counts of 2, 1, 1
    ''' and 1 give two combinations, which is four steps and two stored equations.
    ''' </summary>
    Public Sub perimeter()
        If cQuadStr.hasPerimeter = True Then
            For Each m1 As MeasureData In topDraw.segment(cQuadStr.sides(0)).measures
                For Each m2 As MeasureData In topDraw.segment(cQuadStr.sides(1)).measures
                    For Each m3 As MeasureData In topDraw.segment(cQuadStr.sides(2)).measures
                        For Each m4 As MeasureData In topDraw.segment(cQuadStr.sides(3)).measures
                            ' Holds the id returned by addProofStep so that it can be passed back
                            ' as the only dependency of the substitution step.
                            Dim lastStep As Object
                            Dim summary As String = "The perimeter of a " & type & " is equal to the sum of the lengths of all four sides."
                            Dim cons As String = "Perimeter=" & topDraw.segment(cQuadStr.sides(0)).nameMes
                            cons &= "+" & topDraw.segment(cQuadStr.sides(1)).nameMes
                            cons &= "+" & topDraw.segment(cQuadStr.sides(2)).nameMes
                            cons &= "+" & topDraw.segment(cQuadStr.sides(3)).nameMes
                            Dim rea As String = "Perimeter of a " & type
                            ' The formula step depends on the four measures used and on the step
                            ' that introduced the perimeter.
                            lastStep = topDraw.gD.addProofStep(cons, rea, summary, CInt(m1.stepId) & "," & CInt(m2.stepId) & "," & CInt(m3.stepId) & "," & CInt(m4.stepId) & "," & cQuadStr.perimStep)
                            cons = cQuadStr.perimeter & "=+" & m1.mval.str & "+" & m2.mval.str & "+" & m3.mval.str & "+" & m4.mval.str
                            rea = "Substitute"
                            summary = "Substitute the known values into the formula."
                            lastStep = topDraw.gD.addProofStep(cons, rea, summary, lastStep)

                            ' Stores the substituted equation on the figure together with the id
                            ' of the step that produced it.
                            cQuadStr.addEquation(cons, lastStep)

                        Next
                    Next
                Next
            Next
        End If
    End Sub
    ''' <summary>
    ''' Finds the one angle with no measure and solves for it from the angle sum of 360.
    ''' </summary>
    Private Sub sumOfAngles()
        Dim noId, step1 As String
        Dim remainingAngles As New ArrayList
        Dim equation As String
        Dim step2 As New ArrayList

        ' Angles with at least one measure go into remainingAngles. noId keeps the id of the last
        ' angle without one.
        For Each gAngle As String In cQuadStr.angles

            Dim tempAng As AngleStr = topDraw.angle(CInt(gAngle))
            If tempAng.measures.Count > 0 Then
                remainingAngles.Add(tempAng.id)
            Else
                noId = tempAng.id
            End If
        Next
        ' Proceeds only when exactly three angles are measured. If all four are known, or two or
        ' more are unknown, nothing is derived.
        If remainingAngles.Count = 3 Then
            Dim g1 As AngleStr = topDraw.angle(CInt(remainingAngles.Item(0)))
            Dim g2 As AngleStr = topDraw.angle(CInt(remainingAngles.Item(1)))
            Dim g3 As AngleStr = topDraw.angle(CInt(remainingAngles.Item(2)))
            Dim g4 As AngleStr = topDraw.angle(CInt(noId))

            ' Repeats the derivation for every combination of the three angles' measures.
            For Each m1 As MeasureData In g1.measures
                For Each m2 As MeasureData In g2.measures
                    For Each m3 As MeasureData In g3.measures
                        equation = "360=m" & g1.name & "+m" & g2.name & "+m" & g3.name & "+m" & g4.name
                        Dim summary As String = "The sum of the angles of a quadrilateral is #360#."
                        Dim rea As String = "Sum of Quadrilateral Angles"
                        step1 = topDraw.gD.addProofStep(equation, rea, summary, CInt(m1.stepId) & "," & CInt(m2.stepId) & "," & CInt(m3.stepId))
                        equation = "360=" & m1.mval.addplus() & m2.mval.addplus() & m3.mval.addplus() & "+m" & g4.name
                        step1 = topDraw.gD.addProofStep(equation, "Substitute", "Substitute in the known angle measures.", step1)
                        ' The unknown angle is written as x so that EquationOper can solve for it.
                        ' For measures 90, 90 and 100 the equation is 360=90+90+100+x, and its
                        ' solution 80 becomes the new measure.
                        equation = "360=" & m1.mval.addplus() & m2.mval.addplus() & m3.mval.addplus() & "+x"
                        Dim lEq As StepHolder
                        Dim eqstr As String
                        lEq = New EquationOper(equation, probInfo, "x", False, False, False, False, False, False).solve(False, False, False, False, False, False)
                        ' The value is taken from the right side of the solver's last equation
                        ' before x is renamed, so eqstr holds the solved value.
                        eqstr = New EquationStr(lEq.last).rightSide.str
                        ' Renames x to the angle's measure name in the solved steps so that the
                        ' recorded step names the real angle.
                        lEq.replaceVarWithValue("x", "m" & g4.name, "")
                        step1 = topDraw.gD.addProofStep(lEq.last, "Find m" & g4.name, "Find m" & g4.name, step1)
                        ' Records the solved measure on the unmeasured angle, with the final step
                        ' and the three source angles' ids and names.
                        topDraw.angle(CInt(noId)).addNewMeasure(eqstr, CInt(step1), g1.id & "," & g2.id & "," & g3.id, (g1.name & "," & g2.name & "," & g3.name))
                    Next
                Next
            Next
        End If
    End Sub
End Class
''' <summary>
''' Proves rectangle facts. It runs the quadrilateral sequence on the rectangle object, then adds
''' congruence, right-angle and area steps that depend on the rectangle's own step.
''' </summary>
Public Class RectangleOper
    Inherits ParallelogramOper
    ''' <summary>
    ''' Every method dereferences this field, so only the constructor that takes a rectangle
    ''' prepares the object for prove.
    ''' </summary>
    Private cReTxt As RectangleStr
    ''' <summary>
    ''' Sets no rectangle, so cReTxt is still Nothing here.
    ''' </summary>
    Public Sub New(ByRef topLevel As DrawingStr, ByVal pInfo As ProblemInfo)
        MyBase.New(topLevel, pInfo)
        If cReTxt IsNot Nothing Then cReTxt.topLevel = topLevel
        probInfo = pInfo
    End Sub
    Public Sub New(ByRef rect As RectangleStr, ByRef topLevel As DrawingStr, ByVal pInfo As ProblemInfo)
        MyBase.New(topLevel, pInfo)
        probInfo = pInfo
        topDraw = topLevel
        cReTxt = rect
        cReTxt.topLevel = topLevel
        cReTxt.gd = topLevel.gD
        ' Marks the type as "rectangle", so the inherited parallelogram checks are skipped and the
        ' perimeter text names a rectangle.
        type = "rectangle"
    End Sub
    ''' <summary>
    ''' Passes cReTxt to the two-argument prove, which binds it as the quadrilateral and finds its
    ''' diagonals, so diagEq can then read them.
    ''' </summary>
    Public Overloads Sub prove()
        prove(cReTxt, topDraw)
        diagEq()
        anglesCongruent()
        rightAngles()
        checkArea()
    End Sub
    ''' <summary>
    ''' Skips the step when the diagonals are already marked congruent or when two diagonals were
    ''' not found. Otherwise it records one step and marks each diagonal congruent to the other, in
    ''' both directions.
    ''' </summary>
    Public Sub diagEq()
        If Not cReTxt.diagCong Then
            If cReTxt.diagonal.Count = 2 Then
                Dim segstr1 As SegmentStr = topDraw.segment(CType(cReTxt.diagonal(0), String))
                Dim segstr2 As SegmentStr = topDraw.segment(CType(cReTxt.diagonal(1), String))

                Dim cons As String = segstr1.name & "@" & segstr2.name
                Dim rea As String = "Diagonals of a rectangle are congruent."
                Dim summary As String = "The diagonals of a rectangle are congruent."

                Dim diagStep As String = topDraw.gD.addProofStep(cons, rea, summary, cReTxt.rectangleStep)

                topDraw.segment(segstr1.id).setCongruent(segstr2.id, CInt(diagStep), topDraw)
                topDraw.segment(segstr2.id).setCongruent(segstr1.id, CInt(diagStep), topDraw)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Visits ordered pairs, so each pair of angles gets two steps; four angles give twelve steps.
    ''' anglesEquated is read only on entry, so setting it inside the loop stops later calls, not
    ''' this loop.
    ''' </summary>
    Public Sub anglesCongruent()
        If Not cReTxt.anglesEquated Then
            Dim searched As String
            For Each searched In cReTxt.angles
                Dim gAnt As String
                For Each gAnt In cReTxt.angles
                    If searched <> gAnt Then
                        Dim ant1, ant2 As String
                        ant1 = topDraw.angle(CInt(searched)).name
                        ant2 = topDraw.angle(CInt(gAnt)).name

                        Dim cons As String = ant1 & "@" & ant2
                        Dim reason As String = "The angles of a " & type & " are congruent."
                        Dim summary As String = "All four angles of a " & type & " are congruent."
                        Dim confStep As String = topDraw.gD.addProofStep(cons, reason, summary, cReTxt.rectangleStep)

                        topDraw.angle(CInt(gAnt)).setCongruent(searched, CInt(confStep), topDraw)
                        topDraw.angle(CInt(searched)).setCongruent(gAnt, CInt(confStep), topDraw)
                        cReTxt.anglesEquated = True
                    End If
                Next
            Next
        End If
    End Sub
    ''' <summary>
    ''' Adds a step only for an angle not already known to be right, and stores that step's id on
    ''' the angle.
    ''' </summary>
    Public Sub rightAngles()
        Dim gAnt As String
        For Each gAnt In cReTxt.angles
            If Not topDraw.angle(CInt(gAnt)).isRight Then
                Dim cons As String = topDraw.angle(CInt(gAnt)).name & " is a right angle."
                Dim reason As String = "A rectangle has 4 right angles."
                Dim summary As String = "A rectangle is a type of parallelogram where all four angles are right angles."
                Dim confStep As String = topDraw.gD.addProofStep(cons, reason, summary, cReTxt.rectangleStep)
                topDraw.angle(CInt(gAnt)).isRightStep = CInt(confStep)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Each pair of adjacent sides is met in both orders, and each measure combination yields three
    ''' steps. Adjacent sides AB and BC with one measure each therefore give two area derivations.
    ''' </summary>
    Public Sub checkArea()
        If cReTxt.hasArea Then
            For Each gSide As String In cReTxt.sides
                Dim gseg1 As SegmentStr = topDraw.segment(gSide)

                For Each gSide2 As String In cReTxt.sides
                    If gSide2 <> gSide Then
                        Dim gseg2 As SegmentStr = topDraw.segment(gSide2)
                        If cReTxt.areAdjacent(gseg1.id, gseg2.id) Then

                            'check that there are measures
                            If gseg1.measures.Count > 0 And gseg2.measures.Count > 0 Then

                                For Each lm1 As MeasureData In gseg1.measures
                                    For Each lm2 As MeasureData In gseg2.measures
                                        Dim equation, summary, rea As String
                                        Dim lastStep As String

                                        equation = "Area=Length*Width"
                                        summary = "Area of a Rectangle"
                                        rea = "The area of a rectangle is equal to the length times the width."

                                        ' Depends on both side measures and on the step that
                                        ' introduced the area.
                                        lastStep = topDraw.gD.addProofStep(equation, summary, rea, CInt(lm1.stepId) & "," & CInt(lm2.stepId) & "," & cReTxt.areaStep)

                                        equation = "Area=" & gseg1.nameMes & "*" & gseg2.nameMes

                                        lastStep = topDraw.gD.addProofStep(equation, "Replace", "Substitute the known values into the formula.", lastStep)
                                        ' The final form names the area and multiplies the two
                                        ' measured values. It is stored with its step through
                                        ' addEquation.
                                        equation = cReTxt.area & "=+(" & lm1.mval.str & ")(" & lm2.mval.str & ")"
                                        lastStep = topDraw.gD.addProofStep(equation, "Substitute", "Substitute the known values into the formula.", lastStep)
                                        cReTxt.addEquation(equation, lastStep)


                                    Next
                                Next
                            End If
                        End If
                    End If
                Next
            Next
        End If
    End Sub
End Class
Partial Public Class SquareOper
    Inherits RhombusOper
    ''' <summary>
    ''' Every method dereferences this field, so it must hold the square before prove runs.
    ''' </summary>
    Private cSqTxt As SquareStr
    Public Sub New(ByRef topLevel As DrawingStr, ByVal pInfo As ProblemInfo)
        MyBase.New(topLevel, pInfo)
        If cSqTxt IsNot Nothing Then cSqTxt.topLevel = topLevel
        probInfo = pInfo
    End Sub
    ''' <summary>
    ''' Runs the inherited rhombus proof first, then adds the square facts, each depending on
    ''' squareStep, and finally the area.
    ''' </summary>
    Public Overloads Sub prove()
        MyBase.prove()
        anglesCongruent()
        rightAngles()
        proveIsSquare()
        checkArea()
    End Sub
    ''' <summary>
    ''' Works like the rectangle version: ordered pairs give two steps per pair of angles, and the
    ''' flag only blocks later calls.
    ''' </summary>
    Public Sub anglesCongruent()
        If Not cSqTxt.anglesEquated Then
            Dim searched As String
            For Each searched In cSqTxt.angles
                Dim gAnt As String
                For Each gAnt In cSqTxt.angles
                    If searched <> gAnt Then
                        Dim ant1, ant2 As String
                        ant1 = topDraw.angle(CInt(searched)).name
                        ant2 = topDraw.angle(CInt(gAnt)).name

                        Dim cons As String = ant1 & "@" & ant2
                        Dim reason As String = "The angles of a square are congruent."
                        Dim summary As String = "A square is a type of rhombus where all four angles are right angles and therefore are congruent."
                        Dim confStep As String = topDraw.gD.addProofStep(cons, reason, summary, cSqTxt.squareStep)

                        topDraw.angle(CInt(gAnt)).setCongruent(searched, CInt(confStep), topDraw)
                        topDraw.angle(CInt(searched)).setCongruent(gAnt, CInt(confStep), topDraw)
                        cSqTxt.anglesEquated = True
                    End If
                Next
            Next
        End If
    End Sub
    ''' <summary>
    ''' Adds a right-angle step only for an angle not already known to be right, and stores its id
    ''' on the angle.
    ''' </summary>
    Public Sub rightAngles()
        Dim gAnt As String
        For Each gAnt In cSqTxt.angles
            If Not topDraw.angle(CInt(gAnt)).isRight Then
                Dim cons As String = topDraw.angle(CInt(gAnt)).name & " is a right angle."
                Dim reason As String = "A square has 4 right angles."
                Dim summary As String = "A square is a type of rhombus where all four angles are right angles."
                Dim confStep As String = topDraw.gD.addProofStep(cons, reason, summary, cSqTxt.squareStep)
                topDraw.angle(CInt(gAnt)).isRightStep = CInt(confStep)
            End If
        Next
    End Sub
    ''' <summary>
    ''' A single measured side is enough, so every measure of every side yields its own three-step
    ''' derivation.
    ''' </summary>
    Public Sub checkArea()
        If cSqTxt.hasArea Then
            For Each gSide As String In cSqTxt.sides
                Dim gseg1 As SegmentStr = topDraw.segment(gSide)
                For Each lm1 As MeasureData In gseg1.measures
                    Dim equation, summary, rea As String
                    Dim lastStep As String

                    equation = "Area=Length<E>2<e>"
                    summary = "Area of a Square"
                    rea = "The area of a square is equal to the length of one side squared."

                    ' Depends on the side measure used and on the step that introduced the area.
                    lastStep = topDraw.gD.addProofStep(equation, summary, rea, CInt(lm1.stepId) & "," & cSqTxt.areaStep)

                    equation = "Area=" & gseg1.nameMes & "<E>2<e>"

                    lastStep = topDraw.gD.addProofStep(equation, "Replace", "Substitute the known values into the formula.", lastStep)
                    equation = cSqTxt.area & "=+(" & lm1.mval.str & ")<E>2<e>"
                    ' summary is reused here to hold the form that addEquation stores, which
                    ' writes the square differently from the recorded step text.
                    summary = cSqTxt.area & "=+(" & lm1.mval.str & ")^+2^"
                    lastStep = topDraw.gD.addProofStep(equation, "Substitute", "Substitute the known values into the formula.", lastStep)
                    cSqTxt.addEquation(summary, lastStep)
                Next
            Next
        End If
    End Sub
End Class
