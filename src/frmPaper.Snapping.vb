' Snaps a cursor position to nearby drawing geometry in the shared AllObjects collection, trying
' three kinds of target in a fixed order. Labelled points come first, then sample points walked
' along Line objects, then the rim of Circle objects. A point or line snap records the object
' index in LastSnapLocation. A circle snap records the centre's label in OnCircle instead.
Partial Public Class frmPaper
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the snapped location, or the input coordinates unchanged when nothing is in range;
    ''' with earlyExit set, only labelled points are tried.
    ''' </summary>
    Private Function NearPoint(ByVal getX As Integer, ByVal getY As Integer, Optional ByVal earlyExit As Boolean = False) As System.Drawing.Point
        Dim PointClosest As New System.Drawing.Point
        PointClosest.X = getX
        PointClosest.Y = getY

        Dim iObj, iPoint, xLine1, yLine1, xLine2, yLine2, SlopeX, xTargetX, yTargetY, LineCircle As Integer
        Dim xSlopeX, xTarget, yTarget, yStepY, DistCenter, xCircle As Integer
        Dim ySlopeY, xStepX, xStep, yStep, walkX, walkY As Single

        For iObj = 0 To AllObjects.Count - 1
            For iPoint = 0 To AllObjects(iObj).Point.Length - 1
                ' Near means within 24 units on both axes, a square box; points with an empty
                ' label never attract the cursor.
                If Math.Abs(AllObjects(iObj).Point(iPoint).X - getX) < 25 And Math.Abs(AllObjects(iObj).Point(iPoint).Y - getY) < 25 Then
                    If Not AllObjects(iObj).PointLabel(iPoint) = "" Then
                        PointClosest.X = AllObjects(iObj).Point(iPoint).X
                        PointClosest.Y = AllObjects(iObj).Point(iPoint).Y
                        LastSnapLocation = iObj
                        Return PointClosest
                    End If
                End If
            Next
        Next

        If earlyExit Then Return PointClosest

        For iObj = 0 To AllObjects.Count - 1
            If Not AllObjects(iObj).Type = "Line" Then Continue For
            xLine1 = AllObjects(iObj).Point(0).X
            yLine1 = AllObjects(iObj).Point(0).Y
            xLine2 = AllObjects(iObj).Point(1).X
            yLine2 = AllObjects(iObj).Point(1).Y

            ' Reset for each line: SlopeX is the walk direction, the targets hold the best axis
            ' distances so far, and LineCircle is the 15-unit capture box.
            SlopeX = 1
            xTargetX = 15
            yTargetY = 15
            LineCircle = 15

            ' The walk runs along the longer axis one unit at a time and leaves out both
            ' endpoints. A zero-length line takes the Else branch, and its loop runs no times, so
            ' no division by zero occurs.
            If Math.Abs(xLine2 - xLine1) > Math.Abs(yLine2 - yLine1) Then
                If xLine1 > xLine2 Then SlopeX = -1
                For xSlopeX = (xLine1 + SlopeX) To xLine2 - SlopeX Step SlopeX
                    ' Multiplying the signed offset by SlopeX turns it into a distance, so the
                    ' slope over |dx| gives y in either direction.
                    ySlopeY = yLine1 + ((yLine2 - yLine1) / Math.Abs((xLine2 - xLine1)) * (xSlopeX - xLine1)) * SlopeX
                    xTarget = Math.Abs(getX - xSlopeX)
                    yTarget = Math.Abs(getY - ySlopeY)
                    If xTarget < LineCircle And yTarget < LineCircle Then
                        ' A sample is kept while either axis distance improves; the first in-box
                        ' sample that improves neither returns the best so far. Example: line
                        ' (0,0)-(10,5), cursor (4,3): x=4 gives distances 0,1; x=5 gives 1,0; x=6
                        ' gives 2,0, so (5,2) is returned.
                        If xTarget < xTargetX Or yTarget < yTargetY Then
                            xTargetX = xTarget
                            yTargetY = yTarget
                            PointClosest.X = xSlopeX
                            PointClosest.Y = ySlopeY
                        Else
                            LastSnapLocation = iObj
                            Return PointClosest
                        End If
                    End If
                Next
            Else
                If yLine1 > yLine2 Then SlopeX = -1
                For yStepY = yLine1 + SlopeX To yLine2 - SlopeX Step SlopeX
                    xStepX = xLine1 + ((xLine2 - xLine1) / Math.Abs((yLine2 - yLine1)) * (yStepY - yLine1)) * SlopeX
                    xTarget = Math.Abs(getX - xStepX)
                    yTarget = Math.Abs(getY - yStepY)
                    If yTarget < LineCircle And xTarget < LineCircle Then
                        If xTarget < xTargetX Or yTarget < yTargetY Then
                            xTargetX = xTarget
                            yTargetY = yTarget
                            PointClosest.X = xStepX
                            PointClosest.Y = yStepY
                        Else
                            LastSnapLocation = iObj
                            Return PointClosest
                        End If
                    End If
                Next
            End If
        Next

        For iObj = 0 To AllObjects.Count - 1
            If AllObjects(iObj).Type <> "Circle" Then Continue For
            ' DistCenter is Integer, so xCircle is whole units: negative inside the rim, positive
            ' outside.
            DistCenter = Math.Sqrt(((getX - AllObjects(iObj).Point(0).X) ^ 2) + ((getY - AllObjects(iObj).Point(0).Y) ^ 2))
            xCircle = DistCenter - AllObjects(iObj).Radius

            If Math.Abs(xCircle) < 25 Then
                ' These ratios aim the walk along the ray from the centre through the cursor.
                ' Example: offsets 6 in x and 3 in y give xStep 2 and yStep 0.5. The larger-offset
                ' axis then moves 1 per step, so the steps become 1 and 0.5.
                If AllObjects(iObj).Point(0).Y - getY = 0 Then
                    xStep = 0.1
                Else
                    xStep = Math.Abs((AllObjects(iObj).Point(0).X - getX) / (AllObjects(iObj).Point(0).Y - getY))
                End If
                If AllObjects(iObj).Point(0).X - getX = 0 Then
                    yStep = 0.1
                Else
                    yStep = Math.Abs((AllObjects(iObj).Point(0).Y - getY) / (AllObjects(iObj).Point(0).X - getX))
                End If
                If xStep < yStep Then
                    yStep = 1
                Else
                    xStep = 1
                End If
                ' Inside, the cursor is pushed away from the centre until it sits at least one
                ' unit outside the rim.
                If xCircle < 0 Then
                    While DistCenter - AllObjects(iObj).Radius < 1
                        If getX < AllObjects(iObj).Point(0).X Then
                            getX = getX - xStep
                        ElseIf getX > AllObjects(iObj).Point(0).X Then
                            getX = getX + xStep
                        End If
                        If getY < AllObjects(iObj).Point(0).Y Then
                            getY = getY - yStep
                        ElseIf getY > AllObjects(iObj).Point(0).Y Then
                            getY = getY + yStep
                        End If
                        DistCenter = Math.Sqrt(((getX - AllObjects(iObj).Point(0).X) ^ 2) + ((getY - AllObjects(iObj).Point(0).Y) ^ 2))
                    End While
                    PointClosest.X = getX
                    PointClosest.Y = getY
                    OnCircle = AllObjects(iObj).PointLabel(0)
                    Exit For
                ElseIf xCircle > 0 Then
                    walkX = getX
                    walkY = getY
                    While DistCenter - AllObjects(iObj).Radius > 1
                        If walkX < AllObjects(iObj).Point(0).X Then
                            walkX = walkX + xStep
                        ElseIf walkX > AllObjects(iObj).Point(0).X Then
                            walkX = walkX - xStep
                        End If
                        If walkY < AllObjects(iObj).Point(0).Y Then
                            walkY = walkY + yStep
                        ElseIf walkY > AllObjects(iObj).Point(0).Y Then
                            walkY = walkY - yStep
                        End If
                        getX = walkX
                        getY = walkY
                        DistCenter = Math.Sqrt(((getX - AllObjects(iObj).Point(0).X) ^ 2) + ((getY - AllObjects(iObj).Point(0).Y) ^ 2))
                    End While
                    PointClosest.X = getX
                    PointClosest.Y = getY
                    OnCircle = AllObjects(iObj).PointLabel(0)
                    Exit For
                Else
                    OnCircle = AllObjects(iObj).PointLabel(0)
                    Exit For
                End If
            End If
        Next

        ' Holds the circle snap, the best sample of a line walk that never turned worse, or the
        ' untouched input.
        Return PointClosest
    End Function

End Class
