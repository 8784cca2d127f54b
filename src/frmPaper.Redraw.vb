' Repaints the geometry drawing and, when no mouse button is held, rebuilds the analysis lists and
' answer choices from it. DrawAll composites the clean backdrop from BufferPic onto DrawAreaBitmap
' through the shared gr graphics object. It then draws each object's lines or circles, its points,
' and each distinct label once, before showing the result on DrawSurface. While MouseIsDown is
' true, only the picture is updated. Otherwise the Find routines refill the list boxes, and
' UpdateGivenChoices rebuilds Choice1 from them.
Imports algebra2Solved03.GeometricEffects
Imports algebra2Solved01.Coordinates
Imports LybraVb
Imports algebra2Solved06.basEffects

Partial Public Class frmPaper
    Inherits System.Windows.Forms.Form

    Private Sub DrawAll()

        ' The backdrop is reset from the buffer first, so each redraw starts from the untouched
        ' image rather than the previous frame.
        DrawSurface.BackgroundImage = BufferPic.BackgroundImage
        ' While dragging, the list boxes keep their contents; they are rebuilt only once the mouse
        ' is released.
        If MouseIsDown = False Then
            ListBox1.Items.Clear()
            ListBox5.Items.Clear()
            ListBox7.Items.Clear()
        End If

        gr = Graphics.FromImage(DrawAreaBitmap)
        gr.DrawImage(DrawSurface.BackgroundImage, 0, 0)
        gr.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        Dim LinePen As Pen = New Pen(Color.Gray)

        ' Draw segments & circles
        Dim S As String
        Dim Wit, Typ As String
        Dim i, j, k, t, u As Integer
        ' For a Line, consecutive points k-1 and k are joined. For a Circle, point k-1 is the
        ' centre and its distance to point k is the radius. S joins the point labels, so labels A
        ' and B give "AB". With no points, S, Wit and Typ stay empty.
        For u = 0 To AllObjects.Count - 1
            S = ""
            Wit = ""
            Typ = ""
            For k = 0 To AllObjects(u).Point.Length - 1
                S = S & AllObjects(u).PointLabel(k)
                Wit = AllObjects(u).WithinSegment
                Typ = AllObjects(u).Type
                If (k > 0) And (AllObjects(u).NoDraw = False) Then
                    If AllObjects(u).Type = "Line" Then
                        gr.DrawLine(LinePen, AllObjects(u).Point(k), AllObjects(u).Point(k - 1))
                    ElseIf AllObjects(u).Type = "Circle" Then
                        ' Example: centre (100,100) and point (103,104) give t = 5, so the
                        ' bounding box is (95,95,10,10).
                        t = CInt(Math.Sqrt((AllObjects(u).Point(k - 1).X - AllObjects(u).Point(k).X) ^ 2 + (AllObjects(u).Point(k - 1).Y - AllObjects(u).Point(k).Y) ^ 2))
                        gr.DrawEllipse(LinePen, AllObjects(u).Point(k - 1).X - t, AllObjects(u).Point(k - 1).Y - t, t * 2, t * 2)
                    End If
                End If
            Next

            If MouseIsDown = False Then
                AddSegmentsAndCircles(S, Wit, Typ, ListBox7, ListBox1, ListBox5)
            End If
        Next

        ' Draw points
        Dim BrushDot As SolidBrush = New SolidBrush(Color.Black)
        For i = 0 To AllObjects.Count - 1
            For j = 0 To AllObjects(i).Point.Length - 1
                ' A 10-pixel dot is centred on each point; Circle objects get no dots.
                If AllObjects(i).Type <> "Circle" Then gr.FillEllipse(BrushDot, AllObjects(i).Point(j).X - 5, AllObjects(i).Point(j).Y - 5, 10, 10)
            Next
        Next

        ' Draw all point labels
        Dim BrushName As SolidBrush = New SolidBrush(Color.FromArgb(33, 93, 198))
        ' Counter holds labels already drawn, so a point shared by several objects is labelled
        ' once, at the first object listing it.
        Dim Counter As New ArrayList
        For i = 0 To AllObjects.Count - 1
            For j = 0 To AllObjects(i).Point.Length - 1
                If Counter.Contains(AllObjects(i).PointLabel(j)) = False Then
                    gr.DrawString(AllObjects(i).PointLabel(j), geomFont, BrushName, AllObjects(i).Point(j).X - 5, AllObjects(i).Point(j).Y + 5)
                    Counter.Add(AllObjects(i).PointLabel(j))
                End If
            Next
        Next
        LinePen.Dispose()
        BrushDot.Dispose()
        BrushName.Dispose()

        ' The routines share list boxes (ListBox2 goes to FindAngles, FindTriangles and
        ' FinalUpdates), so changing their order can change what each one reads.
        If MouseIsDown = False Then
            FindAngles(ListBox5, ListBox2)
            FindPoints(ListBox6, ListBox9, AllObjects)
            CheckShapes()
            FindTriangles(ListBox1, ListBox2, ListBox3)
            UpdateDrawTopics()
            FindArcs(ListBox10, ListBox7, ListBox9, DrawingInfo)
            FindQuadrilaterals(ListBox11, DrawingInfo)
            FindPolygons(ListBox12, ListBox13, ListBox14, ListBox15, DrawingInfo)
            FinalUpdates(ListBox1, ListBox10, ListBox2, ListBox3)
        End If

        ' The composited bitmap becomes the visible image; the next call starts again from
        ' BufferPic.
        DrawSurface.BackgroundImage = DrawAreaBitmap
        DrawSurface.Refresh()
        If MouseIsDown = False Then UpdateGivenChoices()
    End Sub


    Private Sub ResetOriginal(ByVal getStr As String, ByVal getChoice As FlatComboBox.FlatComboBox)
        ' A saved selection is restored only if it is still an item; Nothing or a vanished entry
        ' leaves the current selection as it is.
        If getStr IsNot Nothing Then If getChoice.Items.Contains(getStr) = True Then getChoice.SelectedItem = getStr
    End Sub


    ''' <summary>
    ''' Saves the five current selections, clears the boxes, refills Choice1 from the non-empty
    ''' lists, then restores what it can.
    ''' </summary>
    Private Sub UpdateGivenChoices()

        Dim Temp1 As String = Choice1.SelectedItem
        Dim Temp2 As String = Choice2.SelectedItem
        Dim Temp3 As String = Choice3.SelectedItem

        Dim Temp4 As String
        ' In editable DropDown mode the typed text is kept instead of a selected item.
        If Choice4.DropDownStyle = ComboBoxStyle.DropDown Then
            Temp4 = Choice4.Text
        Else
            Temp4 = Choice4.SelectedItem
        End If

        Dim Temp5 As String = Choice5.SelectedItem

        Choice1.Items.Clear()
        Choice2.Items.Clear()
        Choice3.Items.Clear()
        Choice4.Items.Clear()
        Choice5.Items.Clear()

        If ListBox1.Items.Count > 0 Then Choice1.Items.Add("Segment")
        If ListBox6.Items.Count > 0 Then Choice1.Items.Add("Point")
        If ListBox2.Items.Count > 0 Then Choice1.Items.Add("Angle")
        If ListBox10.Items.Count > 0 Then Choice1.Items.Add("Arc")
        If ListBox7.Items.Count > 0 Then Choice1.Items.Add("Circle")
        If ListBox3.Items.Count > 0 Then Choice1.Items.Add("Triangle")

        ' Only the first given entry that names a quadrilateral kind adds a choice. The matches
        ' are case-sensitive, and "square" is tested first, so an entry containing both "square"
        ' and "rectangle" gives Square.
        For i As Integer = 0 To GivenList.Items.Count - 1
            If GivenList.Items(i).IndexOf("square") > -1 Then
                Choice1.Items.Add("Square")
                Exit For
            ElseIf GivenList.Items(i).IndexOf("rectangle") > -1 Then
                Choice1.Items.Add("Rectangle")
                Exit For
            ElseIf GivenList.Items(i).IndexOf("rhombus") > -1 Then
                Choice1.Items.Add("Rhombus")
                Exit For
            ElseIf GivenList.Items(i).IndexOf("parallelogram") > -1 Then
                Choice1.Items.Add("Parallelogram")
                Exit For
            ElseIf GivenList.Items(i).IndexOf("trapezoid") > -1 Then
                Choice1.Items.Add("Trapezoid")
                Exit For
            End If
        Next
        If ListBox11.Items.Count > 0 Then Choice1.Items.Add("Quadrilateral")

        ' Defaults to the first entry; ResetOriginal below replaces it with the earlier choice
        ' when that choice is still present.
        If Choice1.Items.Count > 0 Then Choice1.SelectedIndex = 0

        ResetOriginal(Temp1, Choice1)
        ResetOriginal(Temp2, Choice2)
        ResetOriginal(Temp3, Choice3)
        If Choice4.DropDownStyle = ComboBoxStyle.DropDown Then
            Choice4.Text = Temp4
            ' The caret goes to the end of the restored text so the user can keep typing.
            Choice4.SelectionStart = Temp4.Length
        Else
            ResetOriginal(Temp4, Choice4)
        End If
        ResetOriginal(Temp5, Choice5)

    End Sub

End Class
