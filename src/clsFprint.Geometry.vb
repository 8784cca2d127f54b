' Turns a serialized drawing string into geometry objects, derives geometric lists from them,
' draws them, and lays out limit notation. FDrawingInfo strips the string's wrapper and splits it
' into records on "<<SEP>>". Every record but the last two goes through fLoadDrawString into
' AllObjects, and the last two fill the given and prove lists. FCalcAll then rebuilds the
' ListBoxes and DrawingInfo from AllObjects. fDrawAll paints AllObjects on gr, so AllObjects must
' be loaded first; the text methods move the shared X and Y cursor as they write.
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D
Partial Public Class clsFprint

    ''' <summary>
    ''' Each record splits on ";;;" into at least eight fields, read by position. Field 0 holds
    ''' points as "x,y:x,y", field 1 holds matching labels split on ":", and field 7 holds a ":"
    ''' list; fewer fields raise an index exception.
    ''' </summary>
    Private Sub fLoadDrawString(ByVal getString As String)
        Dim dum As Integer
        Dim DrawGeom As New frmPaper.clsGeom()
        Dim tempOnCircle() As String
        Dim tempPoint() As String
        Dim tempPointLabel() As String
        Dim getAll() As String

        getAll = Split(getString, ";;;")

        tempPoint = Split(getAll(0), ":")

        For dum = 0 To tempPoint.Length - 1
            Dim temp() As String = Split(tempPoint(dum), ",")

            ' The array grows one slot per point, so Point and PointLabel end up the same length
            ' only if the record gives one label per point.
            ReDim Preserve DrawGeom.Point(dum)

            ' Moves each point down by the current Y. For example, "10,20" with Me.Y = 100 becomes
            ' Point(10, 120).
            temp(1) = CStr(CInt(temp(1)) + Me.Y)

            DrawGeom.Point(dum) = New Point(CInt(temp(0)), CInt(temp(1)))

            ' Keeps the largest Y seen, which is the point drawn furthest down the page.
            LowestY = Math.Max(LowestY, CInt(temp(1)))
        Next

        tempPointLabel = Split(getAll(1), ":")

        For dum = 0 To tempPointLabel.Length - 1
            ReDim Preserve DrawGeom.PointLabel(dum)
            DrawGeom.PointLabel(dum) = tempPointLabel(dum)
        Next

        DrawGeom.WithinSegment = getAll(2)
        DrawGeom.NoDraw = CBool(getAll(3))
        DrawGeom.Type = getAll(4)
        DrawGeom.Shape = getAll(5)
        DrawGeom.Radius = CInt(getAll(6)) 'for circle
        tempOnCircle = Split(getAll(7), ":")
        For dum = 0 To tempOnCircle.Length - 1
            ReDim Preserve DrawGeom.OnCircle(dum)
            DrawGeom.OnCircle(dum) = tempOnCircle(dum)
        Next

        Me.AllObjects.Add(DrawGeom)

    End Sub

    ''' <summary>
    ''' An empty string writes nothing, not even the "Given:" heading. Each entry goes on its own
    ''' line at X = 70, with its commas shown as spaces.
    ''' </summary>
    Private Sub fLoadGiven(ByVal getString As String, ByVal printIt As Boolean)

        Dim dum As Integer

        Dim temp() As String

        If getString = "" Then Exit Sub

        temp = Split(getString, ":")

        X = 70

        Me.fControl("<U>Given:<u>", printIt, False)

        For dum = 0 To temp.Length - 1
            'Skip 1 line first cuz 'Given:'
            Me.fControl("<N> <n>", printIt, False)
            X = 70
            Me.fControl(temp(dum).Replace(",", " "), printIt, False)
        Next

    End Sub

    Public Function FDrawingInfo(ByVal getStr As String) As DrawData

        Dim tempStr As String
        Dim getAll() As String
        Dim dum As Integer

        ' Drops the first 8 and last 3 characters; an input shorter than 11 characters throws.
        tempStr = getStr.Substring(8, getStr.Length - 11)

        getAll = Split(tempStr, "<<SEP>>")

        ' Cleared so repeated calls do not pile up objects from earlier drawings.
        Me.AllObjects.Clear()

        ' With 5 records, indices 0 to 2 become objects, 3 holds the givens and 4 holds the items
        ' to prove.
        For dum = 0 To getAll.Length - 3
            Me.fLoadDrawString(getAll(dum))
        Next

        Me.FCalcAll()

        Me.fLoadGiven2(getAll(getAll.Length - 2))
        Me.fLoadProve2(getAll(getAll.Length - 1))

        PopulateLabels(Me.ListBox8)

        ' Takes the first character of each ListBox6 entry and passes it to Remove on ListBox8.
        For dum = 0 To Me.ListBox6.Items.Count - 1
            Me.ListBox8.Items.Remove(Me.ListBox6.Items(dum).Chars(CInt(0)))
        Next

        ' Built again after the given and prove lists are loaded, so the returned DrawingInfo
        ' includes them.
        BuildDrawData(Me.DrawingInfo, Me.ListBox1, Me.ListBox2, Me.ListBox3, Me.ListBox5, Me.ListBox6, Me.ListBox7, Me.ListBox8, Me.ListBox9, Me.ListBox10, Me.ListBox11, Me.ListBox12, _
            Me.ListBox13, Me.ListBox14, Me.ListBox15, Me.GivenCommaList, Me.ProveCommaList)

        Return DrawingInfo

    End Function

    ''' <summary>
    ''' The order matters. Angles come from ListBox5, and triangles need both the segments in
    ''' ListBox1 and the angles in ListBox2. DrawingInfo is built before arcs, quadrilaterals and
    ''' polygons because those read it.
    ''' </summary>
    Private Sub FCalcAll()

        Dim dum As Integer
        Dim dum2 As Integer
        Dim allLabels As String
        Dim allWithin As String
        Dim allType As String

        Me.ListBox1.Items.Clear()
        Me.ListBox5.Items.Clear()
        Me.ListBox7.Items.Clear()

        For dum = 0 To AllObjects.Count - 1

            allLabels = ""
            allWithin = ""
            allType = ""
            ' Joins the object's point labels in order; labels A, B, C give "ABC". WithinSegment
            ' and Type are the same on each pass, so they are simply per-object values.
            For dum2 = 0 To AllObjects(dum).Point.Length - 1
                allLabels = allLabels & AllObjects(dum).PointLabel(dum2)
                allWithin = AllObjects(dum).WithinSegment
                allType = AllObjects(dum).Type
            Next

            AddSegmentsAndCircles(allLabels, allWithin, allType, Me.ListBox7, Me.ListBox1, Me.ListBox5)

        Next

        FindAngles(Me.ListBox5, Me.ListBox2)
        FindPoints(Me.ListBox6, Me.ListBox9, Me.AllObjects)
        FindTriangles(Me.ListBox1, Me.ListBox2, Me.ListBox3)

        BuildDrawData(Me.DrawingInfo, Me.ListBox1, Me.ListBox2, Me.ListBox3, Me.ListBox5, Me.ListBox6, Me.ListBox7, Me.ListBox8, Me.ListBox9, Me.ListBox10, Me.ListBox11, Me.ListBox12, _
            Me.ListBox13, Me.ListBox14, Me.ListBox15, Me.GivenCommaList, Me.ProveCommaList)


        FindArcs(Me.ListBox10, Me.ListBox7, ListBox9, Me.DrawingInfo)
        FindQuadrilaterals(Me.ListBox11, Me.DrawingInfo)
        FindPolygons(Me.ListBox12, Me.ListBox13, Me.ListBox14, Me.ListBox15, Me.DrawingInfo)

        FinalUpdates(Me.ListBox1, Me.ListBox10, Me.ListBox2, Me.ListBox3)

    End Sub

    ''' <summary>
    ''' Clears the list before the empty check, so an empty string leaves the list empty, not stale.
    ''' </summary>
    Private Sub fLoadGiven2(ByVal getString As String)

        Dim dum As Integer

        Dim temp() As String

        Me.GivenCommaList.Items.Clear()


        If getString = "" Then Exit Sub

        temp = Split(getString, ":")

        For dum = 0 To temp.Length - 1
            Me.GivenCommaList.Items.Add(temp(dum))
        Next

    End Sub

    Private Sub fLoadProve2(ByVal getString As String)

        Dim dum As Integer
        Dim temp() As String

        Me.ProveCommaList.Items.Clear()

        If getString = "" Then Exit Sub

        temp = Split(getString, ":")

        For dum = 0 To temp.Length - 1
            Me.ProveCommaList.Items.Add(temp(dum))
        Next

    End Sub

    ''' <summary>
    ''' Paints in three passes so dots cover lines and labels cover dots. NoDraw only suppresses
    ''' lines and circles; dots and labels are still drawn.
    ''' </summary>
    Private Sub fDrawAll()

        Dim dum As Integer
        Dim dum2 As Integer
        Dim circleHexDot As New System.Drawing.SolidBrush(Color.Black)
        Dim tinyFont As New System.Drawing.Font("Microsoft Sans Serif", 8)
        Dim MyPen As New System.Drawing.Pen(Color.Gray)
        Dim MyBrush As New System.Drawing.SolidBrush(Color.FromArgb(33, 93, 198))
        Dim allAlreadyDone As New ArrayList()

        For dum = 0 To Me.AllObjects.Count - 1
            For dum2 = 0 To Me.AllObjects(dum).Point.Length - 1
                ' A Line object is a polyline joining each point to the one before it. A Circle
                ' object treats each earlier point as a centre and the next point as lying on the
                ' rim.
                If dum2 > 0 And Me.AllObjects(dum).NoDraw = False Then
                    If Me.AllObjects(dum).Type = "Line" Then
                        Me.gr.DrawLine(MyPen, Me.AllObjects(dum).Point(dum2), Me.AllObjects(dum).Point(dum2 - 1))
                    ElseIf Me.AllObjects(dum).Type = "Circle" Then

                        ' The radius is the distance between the two points. A centre at (0,0)
                        ' with a rim point at (3,4) gives radius 5, so the bounding box is
                        ' (-5,-5,10,10).
                        Dim radius As Integer = CInt(Math.Sqrt(((Me.AllObjects(dum).Point(dum2 - 1).X - Me.AllObjects(dum).Point(dum2).X) ^ 2) + ((Me.AllObjects(dum).Point(dum2 - 1).Y - Me.AllObjects(dum).Point(dum2).Y) ^ 2)))

                        gr.DrawEllipse(MyPen, Me.AllObjects(dum).Point(dum2 - 1).X - radius, Me.AllObjects(dum).Point(dum2 - 1).Y - radius, radius * 2, radius * 2)

                    End If

                End If
            Next
        Next

        For dum = 0 To Me.AllObjects.Count - 1
            For dum2 = 0 To Me.AllObjects(dum).Point.Length - 1
                ' Circle points get no dot.
                If Me.AllObjects(dum).Type <> "Circle" Then
                    gr.FillEllipse(circleHexDot, Me.AllObjects(dum).Point(dum2).X - 5, Me.AllObjects(dum).Point(dum2).Y - 5, 10, 10)

                End If
            Next
        Next

        For dum = 0 To Me.AllObjects.Count - 1
            For dum2 = 0 To Me.AllObjects(dum).Point.Length - 1
                ' A label shared by several objects is drawn only once, at its first occurrence,
                ' offset 5 px left of and below the point.
                If allAlreadyDone.Contains(Me.AllObjects(dum).PointLabel(dum2)) = False Then
                    Me.gr.DrawString(Me.AllObjects(dum).PointLabel(dum2), tinyFont, MyBrush, Me.AllObjects(dum).Point(dum2).X - 5, Me.AllObjects(dum).Point(dum2).Y + 5)
                    allAlreadyDone.Add(Me.AllObjects(dum).PointLabel(dum2))
                End If
            Next
        Next

        circleHexDot.Dispose()
        tinyFont.Dispose()
        MyPen.Dispose()
        MyBrush.Dispose()

    End Sub


    ''' <summary>
    ''' Removes the "&lt;U&gt;over," and "&lt;Z&gt;" markup pairs, leaving the proof text.
    ''' </summary>
    Private Function CleanProofString(ByVal getStr As String) As String

        getStr = getStr.Replace("<U>over,", "").Replace("<u>", "")
        getStr = getStr.Replace("<Z>", "").Replace("<z>", "")
        Return getStr

    End Function

    Private Sub fLimit(ByVal getString As String, ByVal printIt As Boolean)

        Dim dum As Integer
        Dim temp() As String
        Dim getX As Single
        Dim getY As Single
        Dim tempWord() As String

        ' The appended comma makes the split end in an empty piece, which the loop below skips.
        ' For example, "a,b,c" gives temp(1) = "b,c": everything after the first comma is rejoined
        ' as the limit body.
        getString &= ","

        temp = getString.Split(CChar(","))

        For dum = 2 To temp.Length - 2
            temp(1) = temp(1) & "," & temp(dum)
        Next

        getY = Me.Y
        getX = Me.X

        ' InLimit is only set while printing and only when the text contains "|<p>".
        If getString.IndexOf("|<p>") > -1 And printIt = True Then Me.InLimit = True

        Me.fControl("lim", printIt, False)

        ' Drops the cursor below "lim" for the subscript; it drops further when the text has
        ' "<F>". The three bottom markers record how low the output has reached.
        If getString.IndexOf("<F>") > -1 Then
            Me.Y += gr.MeasureString(getString, Me.Font).Height * 0.6
        Else
            Me.Y += gr.MeasureString(getString, Me.Font).Height * 0.4
        End If

        Me.bottomY = Math.Max(Me.Y, bottomY)
        Me.saveBottomY = Math.Max(Me.Y, saveBottomY)
        Me.SaveRootBottomY = Math.Max(Me.Y, Me.SaveRootBottomY)

        Me.X = getX

        ' The appended ":" makes sure tempWord(1) exists. For example, "x:0" splits into "x", "0"
        ' and "".
        temp(0) = temp(0) & ":"

        tempWord = temp(0).Split(CChar(":"))

        If tempWord(0) = "" Then tempWord(0) = " "
        If tempWord(1) = "" Then tempWord(1) = " "

        If tempWord.Length = 1 Then

            Me.fControl("<S>" & tempWord(0) & "<s>", printIt, False)

        Else

            ' The arrow is built from three dashes overlapped by pulling X back 0.4 of a dash
            ' width each time, then a ">" head.
            Me.fControl("<S>" & tempWord(0) & "-<s>", printIt, False)
            Me.X -= Me.gr.MeasureString("-", Me.Font).Width * 0.4

            Me.fControl("<S>-<s>", printIt, False)
            Me.X -= Me.gr.MeasureString("-", Me.Font).Width * 0.4

            Me.fControl("<S>-<s>", printIt, False)

            If Me.Font.Name = "GalmevexFont" Then

                Me.X -= Me.gr.MeasureString("-", Me.Font).Width * 0.5
                Me.fControl("<S>>" & tempWord(1) & "<s>", printIt, False)

            Else

                ' With other fonts the ">" is nudged down by 0.04 of its height. That nudge is
                ' undone for the target text unless the target contains "I".
                Me.X -= Me.gr.MeasureString("-", Me.Font).Width * 0.7
                Me.Y += Me.gr.MeasureString(">", Me.Font).Height * 0.04
                Me.fControl("<S>><s>", printIt, False)

                If tempWord(1).IndexOf("I") > -1 Then
                Else
                    Me.Y -= Me.gr.MeasureString(">", Me.Font).Height * 0.04
                End If

                Me.fControl("<S>" & tempWord(1) & "<s>", printIt, False)

            End If

        End If

        ' Restores the baseline and leaves a small gap, then writes the limit body after the
        ' subscript.
        Me.Y = getY
        Me.X += Me.gr.MeasureString("-", Me.Font).Width * 0.4
        Me.fControl(temp(1), printIt, False)

    End Sub

End Class
