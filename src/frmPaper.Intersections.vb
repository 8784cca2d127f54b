Imports System.Math


Partial Public Class frmPaper
    Inherits System.Windows.Forms.Form

    'Drawing variables

    Private Sub RollBackPoint()
        'Removes the last selected point
        PointCount -= 1

        ' ReDim uses an upper bound, so each array keeps elements 0 to PointCount. When PointCount
        ' reaches -1, the arrays become empty.
        ReDim Preserve objPoint(PointCount)
        ReDim Preserve objPointLabel(PointCount)
        ReDim Preserve objOnCircle(PointCount)
    End Sub

    Private Function DrawBigEnough(ByVal getX1 As Integer, ByVal getY1 As Integer, ByVal getX2 As Integer, ByVal getY2 As Integer) As Boolean
        ' And binds tighter than Or, so this reads (Line and a side over 35) or CurrentRadius >
        ' 20, and the radius test passes whatever DrawWhat is. A line from (0,0) to (30,40) passes
        ' because 40 > 35. Neither operator short-circuits.
        If DrawWhat = "Line" And (Math.Abs(getX1 - getX2) > 35 Or Math.Abs(getY1 - getY2) > 35) Or CurrentRadius > 20 Then
            DrawBigEnough = True
        ElseIf DrawWhat = "Point" Then
            DrawBigEnough = True
        Else
            DrawBigEnough = False
            ' A shape that is too small drops the last selected point, the same way RollBackPoint
            ' does.
            PointCount -= 1
            ReDim Preserve objPoint(PointCount)
            ReDim Preserve objPointLabel(PointCount)
            ReDim Preserve objOnCircle(PointCount)
        End If
    End Function

    ''' <summary>
    ''' The moving line is the last entry in AllObjects, and the loop stops one entry short of it so
    ''' that it is not tested against itself.
    ''' </summary>
    Private Sub CheckForIntersections()
        'finds the intersections for a single object and then automatically adds them as new points

        'Check for intersactions
        Dim MoveLinePoint As Point = AllObjects(AllObjects.Count - 1).Point(0)      'Initial point of the moving line
        Dim MovePoint As Point = AllObjects(AllObjects.Count - 1).Point(1)          'Second point of the moving line
        Dim grYInt, mvYInt As Single                                      'Y intercepts for the two lines
        Dim grSlope, mvSlope As Single                                    'Slopes for the two lines
        Dim NewXInt, NewYInt As Single                                    'Coordinates where the lines intersect
        Dim i As Integer
        Dim MoveLableJunk As ArrayList = New ArrayList()
        Dim MovePointJunk As ArrayList = New ArrayList()
        Dim NewSegmentJunk As ArrayList = New ArrayList()
        Dim NewSeg, NewLabel As String

        For i = 0 To AllObjects.Count - 2
            If AllObjects(i).Type <> "Circle" Then
                Dim X_Coord As Integer
                Dim Y_Coord As Integer
                Dim GridLinePoint2 As Point = AllObjects(i).Point(0)
                X_Coord = GridLinePoint2.X               'Initial x coordinate of the grid line
                Y_Coord = GridLinePoint2.Y               'Initial y coordinate of the grid line
                Dim X_Coord_a As Integer                'Second x coordinate of the grid line
                Dim Y_Coord_a As Integer                'Second y coordinate of the grid line
                Dim GridLinePoint3 As Point = AllObjects(i).Point(1)
                X_Coord_a = GridLinePoint3.X
                Y_Coord_a = GridLinePoint3.Y
                ' Lines that share an endpoint with the moving line are skipped, so a segment is
                ' not split at its own endpoint.
                If Not (MoveLinePoint.Equals(GridLinePoint2)) And Not (MoveLinePoint.Equals(GridLinePoint3)) Then
                    If Not (MovePoint.Equals(GridLinePoint2)) And Not (MovePoint.Equals(GridLinePoint3)) Then
                        ' Vertical and horizontal lines are moved by 1 pixel so that no slope
                        ' divides by zero. Point is a value type, so the moved MovePoint stays
                        ' moved for the rest of the loop.
                        If (MovePoint.X = MoveLinePoint.X) Then
                            MovePoint.X = MovePoint.X + 1
                        End If
                        If (MovePoint.Y = MoveLinePoint.Y) Then
                            MovePoint.Y = MovePoint.Y + 1
                        End If
                        If (X_Coord_a = X_Coord) Then
                            X_Coord_a = X_Coord_a + 1
                        End If
                        If (Y_Coord_a = Y_Coord) Then
                            Y_Coord_a = Y_Coord_a + 1
                        End If
                        ' / on Integers gives a floating result, so (0,0) to (10,5) gives a slope
                        ' of 0.5 and not 0.
                        mvSlope = (MovePoint.Y - MoveLinePoint.Y) / (MovePoint.X - MoveLinePoint.X)
                        grSlope = (Y_Coord_a - Y_Coord) / (X_Coord_a - X_Coord)
                        mvYInt = MoveLinePoint.Y - (mvSlope * MoveLinePoint.X)
                        grYInt = Y_Coord - (grSlope * X_Coord)
                        'Making sure that the lines aren't parallel
                        If (mvSlope = grSlope) Then
                            mvSlope = mvSlope + 1
                        End If
                        If (mvYInt = grYInt) Then
                            mvYInt = mvYInt + 1
                        End If
                        'formulas finding the x and y coordinate of the point where the lines intersect
                        NewXInt = -(mvYInt - grYInt) / (mvSlope - grSlope)
                        NewYInt = mvYInt + (mvSlope * NewXInt)
                        'testing to see if the point is within the coordinate of the two lines
                        If (((MoveLinePoint.X - NewXInt) * (NewXInt - MovePoint.X) >= -100) And ((X_Coord - NewXInt) * (NewXInt - X_Coord_a) >= -100)) And ((MoveLinePoint.Y - NewYInt) * (NewYInt - MovePoint.Y) >= -100) And ((Y_Coord - NewYInt) * (NewYInt - Y_Coord_a) >= -100) Then
                            ' The crossing splits each of the two lines into two pieces. A piece
                            ' is added only when FindSegmentCircle does not already find it.
                            NewSeg = FindLabel(X_Coord, Y_Coord)
                            NewLabel = FindLabel(CInt(NewXInt), CInt(NewYInt))
                            If FindSegmentCircle(NewSeg, NewLabel, False) = False Then
                                CreatePoint(X_Coord, Y_Coord, NewSeg, True)
                                CreatePoint(CInt(NewXInt), CInt(NewYInt), NewLabel, True)
                                AddObject(True, NewSeg & FindLabel(X_Coord_a, Y_Coord_a), "Line", 0, "")
                            End If
                            NewSeg = FindLabel(X_Coord_a, Y_Coord_a)
                            NewLabel = FindLabel(CInt(NewXInt), CInt(NewYInt))
                            If FindSegmentCircle(NewSeg, NewLabel, False) = False Then
                                CreatePoint(CInt(NewXInt), CInt(NewYInt), NewLabel, True)
                                CreatePoint(X_Coord_a, Y_Coord_a, NewSeg, True)
                                AddObject(True, FindLabel(X_Coord, Y_Coord) & NewSeg, "Line", 0, "")
                            End If
                            NewSeg = FindLabel(MoveLinePoint.X, MoveLinePoint.Y)
                            NewLabel = FindLabel(CInt(NewXInt), CInt(NewYInt))
                            If FindSegmentCircle(NewSeg, NewLabel, False) = False Then
                                CreatePoint(MoveLinePoint.X, MoveLinePoint.Y, NewSeg, True)
                                CreatePoint(CInt(NewXInt), CInt(NewYInt), NewLabel, True)
                                AddObject(True, NewSeg & FindLabel(MovePoint.X, MovePoint.Y), "Line", 0, "")
                            End If
                            NewSeg = FindLabel(MovePoint.X, MovePoint.Y)
                            NewLabel = FindLabel(CInt(NewXInt), CInt(NewYInt))
                            ' Crossings on the moving line are collected here so that they can be
                            ' linked to each other after the loop.
                            MoveLableJunk.Add(NewLabel)
                            MovePointJunk.Add(New Point(CInt(NewXInt), CInt(NewYInt)))
                            NewSegmentJunk.Add(FindLabel(MoveLinePoint.X, MoveLinePoint.Y) & NewSeg)
                            If FindSegmentCircle(NewSeg, NewLabel, False) = False Then
                                CreatePoint(CInt(NewXInt), CInt(NewYInt), NewLabel, True)
                                CreatePoint(MovePoint.X, MovePoint.Y, NewSeg, True)
                                AddObject(True, FindLabel(MoveLinePoint.X, MoveLinePoint.Y) & NewSeg, "Line", 0, "")
                            End If
                        End If
                    End If
                End If
            End If
        Next
        Dim MoveLableJunk2 As ArrayList = New ArrayList()
        Dim MovePointJunk2 As ArrayList = New ArrayList()
        Dim NewSegmentJunk2 As ArrayList = New ArrayList()
        ' Duplicates are removed by label, keeping the first point and segment seen for each
        ' label.
        For i = 0 To MoveLableJunk.Count - 1
            If Not (MoveLableJunk2.Contains(MoveLableJunk(i))) Then
                MoveLableJunk2.Add(MoveLableJunk(i))
                MovePointJunk2.Add(MovePointJunk(i))
                NewSegmentJunk2.Add(NewSegmentJunk(i))
            End If
        Next
        ' The pair loop needs at least two distinct crossings. Each pair adds both points and the
        ' segment recorded for the j-th crossing.
        If MoveLableJunk2.Count > 1 Then
            For j As Integer = 0 To MoveLableJunk2.Count - 2
                For k As Integer = j + 1 To MoveLableJunk2.Count - 1
                    CreatePoint(CInt(MovePointJunk2(j).X), CInt(MovePointJunk2(j).Y), CStr(MoveLableJunk2(j)), True)
                    CreatePoint(CInt(MovePointJunk2(k).X), CInt(MovePointJunk2(k).Y), CStr(MoveLableJunk2(k)), True)
                    AddObject(True, CStr(NewSegmentJunk2(j)), "Line", 0, "")
                Next
            Next
        End If
    End Sub

    Private Sub CheckForIntersections2()
        'This finds the intersections of all objects with the object currently being drawn

        Dim LastIndex As Integer = AllObjects.Count - 2

        ' The object being drawn is at LastIndex + 1 when it is a line, but the circle case reads
        ' it from CurrentLoc.
        For i As Integer = 0 To LastIndex
            'goes through all objects to find their intersections with what's currently being drawn
            If ((DrawWhat = "Line" And AllObjects(i).Type = "Circle") Or (DrawWhat = "Circle" And AllObjects(i).Type = "Line")) Then
                Dim pt0, pt1, pt2 As Point
                Dim rad As Integer
                ' pt0 and pt1 are always the segment's ends and pt2 is always the circle's center,
                ' whichever of the two is being drawn.
                If DrawWhat = "Line" Then
                    'if the drawing object is a line the trace object is the circle
                    pt0 = AllObjects(LastIndex + 1).Point(0)
                    pt1 = AllObjects(LastIndex + 1).Point(1)
                    pt2 = AllObjects(i).Point(0)
                    rad = AllObjects(i).Radius
                Else
                    'if the drawing object id a circle the trace object is the line
                    pt0 = AllObjects(i).Point(0)
                    pt1 = AllObjects(i).Point(1)
                    pt2 = AllObjects(CurrentLoc).Point(0)
                    rad = AllObjects(CurrentLoc).Radius
                End If
                Dim num As Integer
                'num helps decide if there are no intersections, one intersection, or two intersections
                Dim int1X, int1Y, int2X, int2Y As Single
                num = LineCircleInt(pt2.X, pt2.Y, rad, pt0.X, pt0.Y, pt1.X, pt1.Y, int1X, int1Y, int2X, int2Y)
                If num > 0 Then
                    Dim newSeg, newLabel As String
                    newSeg = FindLabel(pt0.X, pt0.Y)
                    newLabel = FindLabel(CInt(int1X), CInt(int1Y))
                    If FindSegmentCircle(newSeg, newLabel, False) = False Then
                        CreatePoint(pt0.X, pt0.Y, newSeg, False)
                        CreatePoint(CInt(int1X), CInt(int1Y), newLabel, False)
                        AddObject(True, newSeg & FindLabel(pt1.X, pt1.Y), "Line", 0, "")
                    End If
                    newSeg = FindLabel(pt1.X, pt1.Y)
                    newLabel = FindLabel(CInt(int1X), CInt(int1Y))
                    If FindSegmentCircle(newSeg, newLabel, False) = False Then
                        If DrawWhat = "Line" Then
                            ' OnCircle is assigned before the CreatePoint calls and is not cleared
                            ' in this method, so it keeps the last circle's label afterwards.
                            OnCircle = AllObjects(i).PointLabel(0)
                        Else
                            OnCircle = AllObjects(CurrentLoc).PointLabel(0)
                        End If
                        CreatePoint(CInt(int1X), CInt(int1Y), newLabel, False)
                        CreatePoint(pt1.X, pt1.Y, newSeg, False)
                        AddObject(True, FindLabel(pt0.X, pt0.Y) & newSeg, "Line", 0, "")
                    End If
                    ' With two crossings, the segment is split into three pieces: pt0 to the
                    ' second crossing, the second crossing to the first, and the first crossing to
                    ' pt1.
                    If num > 1 Then
                        newSeg = FindLabel(pt0.X, pt0.Y)
                        newLabel = FindLabel(CInt(int2X), CInt(int2Y))
                        If FindSegmentCircle(newSeg, newLabel, False) = False Then
                            CreatePoint(pt0.X, pt0.Y, newSeg, False)
                            If DrawWhat = "Line" Then
                                OnCircle = AllObjects(i).PointLabel(0)
                            Else
                                OnCircle = AllObjects(CurrentLoc).PointLabel(0)
                            End If
                            CreatePoint(CInt(int2X), CInt(int2Y), newLabel, False)
                            AddObject(True, newSeg & FindLabel(pt1.X, pt1.Y), "Line", 0, "")
                        End If
                        newSeg = FindLabel(CInt(int2X), CInt(int2Y))
                        newLabel = FindLabel(CInt(int1X), CInt(int1Y))
                        If FindSegmentCircle(newSeg, newLabel, False) = False Then
                            CreatePoint(CInt(int2X), CInt(int2Y), newSeg, False)
                            CreatePoint(CInt(int1X), CInt(int1Y), newLabel, False)
                            AddObject(True, FindLabel(pt0.X, pt0.Y) & FindLabel(pt1.X, pt1.Y), "Line", 0, "")
                        End If
                        newLabel = FindLabel(pt1.X, pt1.Y)
                        If FindSegmentCircle(newSeg, newLabel, False) = False Then
                            CreatePoint(CInt(int2X), CInt(int2Y), newSeg, False)
                            CreatePoint(pt1.X, pt1.Y, newLabel, False)
                            AddObject(True, FindLabel(pt0.X, pt0.Y) & newLabel, "Line", 0, "")
                        End If
                    End If
                End If
            ElseIf (DrawWhat = "Circle" And AllObjects(i).Type = "Circle") Then
                Dim pt0, pt1 As Point
                Dim rad0, rad1 As Integer
                pt0 = AllObjects(i).Point(0)
                rad0 = AllObjects(i).Radius
                pt1 = AllObjects(CurrentLoc).Point(0)
                rad1 = AllObjects(CurrentLoc).Radius
                Dim num As Integer
                Dim int1X, int1Y, int2X, int2Y As Single
                num = CircleCircleInt(pt1.X, pt1.Y, rad1, pt0.X, pt0.Y, rad0, int1X, int1Y, int2X, int2Y)
                If num > 0 Then
                    Dim newLabel As String
                    newLabel = FindLabel(CInt(int1X), CInt(int1Y))
                    ' OnCircle names both circles, joined by " and ".
                    OnCircle = AllObjects(i).PointLabel(0) & " and " & AllObjects(CurrentLoc).PointLabel(0)
                    CreatePoint(CInt(int1X), CInt(int1Y), newLabel, False)
                    CreatePoint(CInt(int1X), CInt(int1Y), newLabel, False)
                    ' Both crossing points are always added, because CircleCircleInt returns 1
                    ' even when the circles only touch. In that case the two points are the same.
                    AddObject(True, "", "Point", 0, "")

                    newLabel = FindLabel(CInt(int2X), CInt(int2Y))
                    OnCircle = AllObjects(i).PointLabel(0) & " and " & AllObjects(CurrentLoc).PointLabel(0)
                    CreatePoint(CInt(int2X), CInt(int2Y), newLabel, False)
                    CreatePoint(CInt(int2X), CInt(int2Y), newLabel, False)
                    AddObject(True, "", "Point", 0, "")
                End If
            End If
        Next
    End Sub

    Private Function CircleCircleInt(ByVal x0 As Single, ByVal y0 As Single, ByVal r0 As Single, ByVal x1 As Single, ByVal y1 As Single, ByVal r1 As Single, ByRef xi As Single, ByRef yi As Single, ByRef xi_prime As Single, ByRef yi_prime As Single) As Integer
        'this function returns the intersection between the two circles of  circle0 (x0, y0, r0) and circle1 (x1, y1, r1)
        Dim Xd As Single
        Dim Yd As Single
        Dim D As Single
        Dim Diff As Single
        Dim a As Single
        Dim h As Single
        Dim x2 As Single
        Dim y2 As Single
        Dim rx As Single
        Dim ry As Single

        Xd = x1 - x0
        Yd = y1 - y0
        D = CSng(Sqrt(Yd * Yd + Xd * Xd))
        Diff = D - (r0 + r1)

        'don't just return 0 because they aren't perfectly tangent, see if its close and if so, make them
        If (Diff > -5 And Diff < 0) Then
            r0 = r0 + Diff / 2
            r1 = r1 + Diff / 2
        ElseIf (Diff < 5 And Diff > 0) Then
            r0 = r0 + Diff / 2
            r1 = r1 + Diff / 2
        End If

        If D > r0 + r1 Then Return (0)                   ' seperate, no intersection
        If D < Abs(r0 - r1) Then Return (0)             ' no intersection
        ' a is the distance from the center of circle0 to the chord's midpoint (x2, y2), along the
        ' line joining the centers. h is half the chord's length.
        a = (r0 * r0 - r1 * r1 + D * D) / (2.0# * D) ' dist circ0 to radical line

        x2 = x0 + Xd * a / D
        y2 = y0 + Yd * a / D

        h = CSng((Sqrt(r0 * r0 - a * a)))
        ' (rx, ry) is perpendicular to the line joining the centers, so adding and subtracting it
        ' gives the two ends of the chord.
        rx = -Yd * (h / D)
        ry = Xd * (h / D)
        xi = x2 + rx
        xi_prime = x2 - rx
        yi = y2 + ry
        yi_prime = y2 - ry

        ' Only 0 or 1 is ever returned, even when the two points differ, so callers that check for
        ' 1 must still read both points.
        Return (1)
    End Function

    Private Function LineCircleInt(ByVal cx As Single, ByVal cy As Single, ByVal radius As Single, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByRef ix1 As Single, ByRef iy1 As Single, ByRef ix2 As Single, ByRef iy2 As Single) As Integer
        'This function finds the points where the line segment and the circle meet and returns how many times they meet.
        'cx and cy are the x and y coordinate of the center of the circle. radius is the radius of the circle. x1 and y1
        'are the x and y coordinates of one of the end points of the segment and x2 and y2 are the x and y coordinates of the second end point of the
        'segment

        Dim dx As Single
        Dim dy As Single
        Dim A As Single
        Dim B As Single
        Dim C As Single
        Dim Mu As Single
        Dim D As Single
        Dim t As Single
        Dim dist As Integer

        ' The segment is x = x1 + u * dx, y = y1 + u * dy, with u = 0 at (x1, y1) and u = 1 at
        ' (x2, y2). A, B and C are the coefficients of the quadratic in u.
        dx = x2 - x1
        dy = y2 - y1
        A = dx * dx + dy * dy
        B = 2 * (dx * (x1 - cx) + dy * (y1 - cy))
        C = (x1 - cx) * (x1 - cx) + (y1 - cy) * (y1 - cy) - radius * radius

        D = (x1 - cx) * (x1 - cx) + (y1 - cy) * (y1 - cy) - (radius + 5) * (radius + 5)

        t = (B * B - 4 * A * D)

        Mu = (B * B - 4 * A * C)

        ' D holds C worked out for a circle whose radius is 5 larger, and t is that circle's
        ' discriminant. A segment that passes up to about 5 pixels outside the real circle still
        ' counts as touching it.
        If A <= 0.0000001 Or t < 0 Then ' The line segment has (almost) no length, or there is no real solution to the
            'quadratic formula even with a slightly larger circle, and therefore no intersection between the line and the circle
            dist = 0

        ElseIf Mu = 0 Then 'This situation represents that there is only one intersection (aka with the discriminant being 0 the quadratic formula only has 1 solution)
            ' D is reused here to hold the parameter u, not a discriminant.
            D = -B / (2 * A)
            ix1 = x1 + D * dx
            iy1 = y1 + D * dy
            dist = 1

        Else

            Dim mu_prime As Single

            ' When the segment misses the real circle (Mu < 0) but touches the enlarged one, the
            ' roots come from the enlarged circle.
            If (Mu < 0) Then
                mu_prime = t
            Else
                mu_prime = Mu
            End If
            D = (-B + Sqrt(mu_prime)) / (2 * A)

            ix1 = x1 + D * dx
            iy1 = y1 + D * dy

            D = (-B - Sqrt(mu_prime)) / (2 * A)
            'These values are recorded as either true or false below depending on if they fall between the two endpoints of the line
            ix2 = x1 + D * dx
            iy2 = y1 + D * dy

            Dim falseOrTrue1, falseOrTrue2 As Boolean

            falseOrTrue1 = False
            falseOrTrue2 = False

            ' A root counts only if it lies inside the box spanned by the two endpoints.
            If (ix1 >= x1 And ix1 <= x2) Or (ix1 <= x1 And ix1 >= x2) Then
                If (iy1 >= y1 And iy1 <= y2) Or (iy1 <= y1 And iy1 >= y2) Then
                    falseOrTrue1 = True
                End If
            End If

            If (ix2 >= x1 And ix2 <= x2) Or (ix2 <= x1 And ix2 >= x2) Then
                If (iy2 >= y1 And iy2 <= y2) Or (iy2 <= y1 And iy2 >= y2) Then
                    falseOrTrue2 = True
                End If
            End If

            If falseOrTrue1 And falseOrTrue2 Then
                ' Two roots closer than 50 pixels on both axes are merged into their midpoint and
                ' reported as a single crossing, but only while that midpoint lies less than 5
                ' pixels inside the circle (a near tangent). A real chord keeps both crossings.
                If Abs(ix1 - ix2) < 50 And Abs(iy1 - iy2) < 50 And radius - Sqrt(((ix1 + ix2) / 2 - cx) ^ 2 + ((iy1 + iy2) / 2 - cy) ^ 2) < 5 Then
                    ix1 = (ix1 + ix2) / 2
                    iy1 = (iy1 + iy2) / 2
                    dist = 1
                Else
                    dist = 2
                End If
            ElseIf falseOrTrue1 Then
                dist = 1
            ElseIf falseOrTrue2 Then
                ' Only the second root is on the segment, so it is moved into ix1 and iy1, which
                ' is where callers read a single crossing.
                ix1 = ix2
                iy1 = iy2
                dist = 1
            Else
                ' No Intersection between the line segment and the circle
            End If

        End If 'end of if A <= 0.0000001 Or t < 0

        Return dist

    End Function


End Class
