Partial Public Class frmPaper
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the label of the first labelled point lying within 10 pixels of (Pt1, Pt2) on both
    ''' axes, also testing the swapped pair (Pt2, Pt1); returns an empty string if no labelled point
    ''' is close enough.
    ''' </summary>
    Private Function FindLabel(ByVal Pt1 As Integer, ByVal Pt2 As Integer) As String

        FindLabel = ""

        Dim maxDistance As Integer = 10

        Dim SelectedObjectIndex As Integer

        For SelectedObjectIndex = 0 To AllObjects.Count - 1
            Dim SelectedPointIndex As Integer
            For SelectedPointIndex = 0 To AllObjects(SelectedObjectIndex).Point.Length - 1
                ' And binds tighter than Or, so this reads as (direct match) Or (swapped match).
                ' For example, Pt1=100 and Pt2=50 match a point at (105,55) because both
                ' differences are 5. A difference of exactly 10 does not match, because the test
                ' is strict.
                If Math.Abs(Pt1 - AllObjects(SelectedObjectIndex).Point(SelectedPointIndex).X) < maxDistance _
                    And Math.Abs(Pt2 - AllObjects(SelectedObjectIndex).Point(SelectedPointIndex).Y) < maxDistance _
                    Or Math.Abs(Pt2 - AllObjects(SelectedObjectIndex).Point(SelectedPointIndex).X) < maxDistance _
                    And Math.Abs(Pt1 - AllObjects(SelectedObjectIndex).Point(SelectedPointIndex).Y) < maxDistance _
                Then
                    FindLabel = AllObjects(SelectedObjectIndex).PointLabel(SelectedPointIndex)
                    ' An unlabelled point that matches leaves the result empty, so the search goes
                    ' on to later points.
                    If FindLabel <> "" Then Exit Function
                End If
            Next
        Next
    End Function
    ''' <summary>
    ''' Returns True when an object matching the given labels already exists, so the caller can
    ''' avoid a duplicate. Identical non-empty labels count as a match straight away.
    ''' </summary>
    Private Function FindSegmentCircle(ByVal Lab1 As String, ByVal Lab2 As String, Optional ByVal LineToPoints As Boolean = False) As Boolean

        FindSegmentCircle = False

        If Lab1 = Lab2 And Lab1 <> "" Then
            FindSegmentCircle = True
        Else

            Dim SelectedObjectIndex As Integer

            If DrawWhat = "Point" And Not LineToPoints Then
                For SelectedObjectIndex = 0 To AllObjects.Count - 1
                    If AllObjects(SelectedObjectIndex).Type = "Point" Or AllObjects(SelectedObjectIndex).Type = "Line" Then
                        If Lab2 = "" Then
                            ' In point mode with only one label, any Point or Line that uses that
                            ' label at either end counts as existing.
                            If AllObjects(SelectedObjectIndex).PointLabel(0) = Lab1 Or AllObjects(SelectedObjectIndex).PointLabel(1) = Lab1 And Lab1 <> "" Then
                                FindSegmentCircle = True
                                Exit For
                            End If
                        End If
                    End If
                Next
            ElseIf (Lab1 & Lab2).Length = 1 Then
                'If the label is a single lettter, then return true if there's already a circle centered there
                For SelectedObjectIndex = 0 To AllObjects.Count - 1
                    If AllObjects(SelectedObjectIndex).Type = "Circle" Then
                        If AllObjects(SelectedObjectIndex).PointLabel(0) = Lab1 Or AllObjects(SelectedObjectIndex).PointLabel(1) = Lab1 Then
                            ' A circle on that centre counts as existing only if its radius is
                            ' within 30 of CurrentRadius. For example, an existing radius of 100
                            ' matches a current radius of 125 but not 130.
                            If Math.Abs(AllObjects(SelectedObjectIndex).radius - CurrentRadius) < 30 Then
                                FindSegmentCircle = True
                                Exit For
                            End If
                        End If
                    End If
                Next
            Else
                For SelectedObjectIndex = 0 To AllObjects.Count - 1

                    ' Segment labels match in either order, so AB and BA are treated as the same
                    ' pair.
                    If AllObjects(SelectedObjectIndex).PointLabel(0) = Lab1 And AllObjects(SelectedObjectIndex).PointLabel(1) = Lab2 _
                    Or AllObjects(SelectedObjectIndex).PointLabel(0) = Lab2 And AllObjects(SelectedObjectIndex).PointLabel(1) = Lab1 Then
                        ' A pair match is rejected if the object's type differs from DrawWhat, or
                        ' if the object has no shape while a shape is being drawn.
                        If AllObjects(SelectedObjectIndex).Type <> DrawWhat Then
                        ElseIf AllObjects(SelectedObjectIndex).Shape = "" And DrawShape <> "" Then
                        Else
                            FindSegmentCircle = True
                            Exit For
                        End If
                    End If
                Next
            End If
        End If

    End Function
    ' <summary>
    '  Adds a point to the object array
    ' </summary>
    ' <remarks></remarks>
    Private Sub CreatePoint(ByVal getX As Integer, ByVal getY As Integer, ByVal getLabel As String, Optional ByVal CheckIfNear As Boolean = False)

        'If user clicked near an existing point, set the coordinates to that point
        'This is crucial for snapping to points, because even if the user misses the point by a pixel, 
        'it should still use the existing object
        If CheckIfNear Then
            ' gtPoint is replaced by the NearPoint result, so the click snaps to an existing point
            ' when one is near.
            Dim gtPoint As Point
            Dim NP As New Point(getX, getY)
            gtPoint = NP
            gtPoint = NearPoint(getX, getY, False)
            getX = gtPoint.X
            getY = gtPoint.Y
        End If

        ' The three parallel arrays grow together to PointCount+1 entries, so index PointCount is
        ' the new slot and all three stay the same length.
        ReDim Preserve objPoint(PointCount)
        ReDim Preserve objPointLabel(PointCount)
        ReDim Preserve objOnCircle(PointCount)
        objPointLabel(PointCount) = getLabel
        objPoint(PointCount).X = getX
        objPoint(PointCount).Y = getY
        ' The pending OnCircle value belongs to this point only, so it is cleared right after use.
        objOnCircle(PointCount) = OnCircle
        OnCircle = ""
        PointCount += 1
    End Sub
    Private Sub AddObject(Optional ByVal NoDraw As Boolean = False, Optional ByVal WithinSegment As String = "", Optional ByVal Type As String = "Line", Optional ByVal Radius As Integer = 0, Optional ByVal Shape As String = "")
        ' Resetting PointCount makes the next CreatePoint rebuild the arrays from index 0. ReDim
        ' Preserve allocates new arrays, so the ones stored in Element below are not changed by
        ' later calls.
        PointCount = 0
        Dim Element As New clsGeom
        Element.Type = Type
        Element.Shape = Shape
        Element.Radius = Radius
        Element.Point = objPoint
        Element.OnCircle = objOnCircle
        Dim PointIndex As Integer

        For PointIndex = 0 To (objPointLabel).Length - 1
            ' Circles and points give a label only to their first point.
            If (Type = "Circle" Or Type = "Point") And PointIndex > 0 Then Continue For
            If objPointLabel(PointIndex) = "" Then
                ' When no labels remain, the method returns without adding the object.
                If ListBox8.Items.Count = 0 Then
                    Exit Sub
                End If

                ' In automatic mode, the first available label is taken and removed from the list.
                If gAutomaticDrawLabel Then
                    objPointLabel(PointIndex) = CStr(ListBox8.Items(0))
                    ListBox8.Items.RemoveAt(0)
                Else
                    Dim lstLabel As New ArrayList
                    For SelectedIndex As Integer = 0 To ListBox8.Items.Count - 1
                        lstLabel.Add(CStr(ListBox8.Items(SelectedIndex)))
                    Next
                    ' The label prompt opens 15 pixels left of and 12 pixels above the point,
                    ' converted to screen coordinates.
                    Dim PointToEdit As Point = New Point(objPoint(PointIndex).X - 15, objPoint(PointIndex).Y - 12)
                    PointToEdit = DrawSurface.PointToScreen(PointToEdit)
                    objPointLabel(PointIndex) = FDropDownBox("Enter Label", lstLabel, CStr(ListBox8.Items(0)), "", 1, True, PointToEdit.X, PointToEdit.Y)
                    ListBox8.Items.Remove(objPointLabel(PointIndex)(0))
                    Dim drwBrush1 As SolidBrush = New SolidBrush(Color.Black)
                    Dim drwBrush2 As SolidBrush = New SolidBrush(Color.FromArgb(33, 93, 198))
                    ' The point and its new label are drawn at once as a 10-pixel dot with the
                    ' text just below it.
                    gr.FillEllipse(drwBrush1, objPoint(PointIndex).X - 5, objPoint(PointIndex).Y - 5, 10, 10)
                    gr.DrawString(objPointLabel(PointIndex), geomFont, drwBrush2, objPoint(PointIndex).X - 5, objPoint(PointIndex).Y + 5)
                    drwBrush1.Dispose()
                    drwBrush2.Dispose()
                    DrawSurface.Refresh()
                End If
            End If
        Next

        Element.PointLabel = objPointLabel

        For SelectedIndex As Integer = 0 To ListBox5.Items.Count - 1
            ' Entries have the form "XY within ZW". If the given segment equals XY in either
            ' order, it is replaced by the containing segment ZW.
            Dim SegmentSplit() As String = Split(CStr(ListBox5.Items(SelectedIndex)), " within ")
            If SegmentSplit(1) <> "" And WithinSegment <> "" Then
                If SegmentSplit(0) = WithinSegment Or SegmentSplit(0) = _
                    WithinSegment.Substring(1, 1) & WithinSegment.Substring(0, 1) Then
                    WithinSegment = SegmentSplit(1)
                    Exit For
                End If
            End If
        Next

        Element.WithinSegment = WithinSegment

        Element.NoDraw = NoDraw
        ' The object is appended at the end, so FindLabel and FindSegmentCircle reach it last in
        ' their index-order scans.
        AllObjects.Add(Element)
    End Sub

End Class
