' Builds "given" and "prove" statements from five cascading combo boxes: Choice1 picks a shape
' kind, Choice2 a name of that kind, Choice3 a relation, Choice4 a second kind or a typed value,
' and Choice5 a second name or a unit. Each change handler clears and refills the boxes after it,
' so one pick in Choice1 ripples through the Choice3 and Choice4 handlers. Statements are kept
' comma-joined in GivenCommaList or ProveCommaList, with a space-joined twin appended to GivenList
' or ProveList so both lists share indexes. Selecting a listed statement splits it back into
' fields and reselects the boxes. It also drags the insert box QI and centers the current page
' picture box.
#Region " Imports "

Imports System
Imports System.Collections
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports System.Security.Permissions
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging
Imports FlatComboBox

Imports Microsoft.VisualBasic

#End Region

Partial Public Class frmPaper
    Inherits System.Windows.Forms.Form

#Region " Global Declarations "

#End Region

#Region " Specifying Topics "

    ''' <summary>
    ''' Refills Choice2 with names of the chosen kind and lists the relations that kind allows. All
    ''' quadrilateral kinds draw names from ListBox11. Text matching no branch leaves Choice3 empty
    ''' and Choice2 unchanged.
    ''' </summary>
    Private Sub Choice1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Choice1.SelectedIndexChanged
        Choice3.Items.Clear()

        If Choice1.Text = "Angle" Then
            PopulateGivenChoices(ListBox2, Choice2)
            Choice3.Items.Add("is congruent to")
            Choice3.Items.Add("is a right angle")
            Choice3.Items.Add("is complementary with")
            Choice3.Items.Add("is supplementary with")
            Choice3.Items.Add("has a measure of")
        ElseIf Choice1.Text = "Arc" Then
            PopulateGivenChoices(ListBox10, Choice2)
            Choice3.Items.Add("is congruent to")
            Choice3.Items.Add("has a measure of")
            Choice3.Items.Add("has a length of")
        ElseIf Choice1.Text = "Circle" Then
            PopulateGivenChoices(ListBox7, Choice2)
            Choice3.Items.Add("is congruent to")
            Choice3.Items.Add("is tangent to")
        ElseIf Choice1.Text = "Point" Then
            PopulateGivenChoices(ListBox6, Choice2)
            Choice3.Items.Add("is the midpoint of")
        ElseIf Choice1.Text = "Segment" Then
            PopulateGivenChoices(ListBox1, Choice2)
            Choice3.Items.Add("is congruent to")
            Choice3.Items.Add("is parallel to")
            Choice3.Items.Add("is perpendicular to")
            Choice3.Items.Add("bisects")
            Choice3.Items.Add("is a perpendicular bisector of")
            Choice3.Items.Add("is the diameter of")
            Choice3.Items.Add("is tangent to")
            Choice3.Items.Add("is a median of")
            Choice3.Items.Add("has a length of")
        ElseIf Choice1.Text = "Triangle" Then
            PopulateGivenChoices(ListBox3, Choice2)
            Choice3.Items.Add("is congruent to")
            Choice3.Items.Add("is similar to")
            Choice3.Items.Add("is isosceles")
            Choice3.Items.Add("is equilateral")
            Choice3.Items.Add("is a right triangle")
        ElseIf Choice1.Text = "Quadrilateral" Then
            PopulateGivenChoices(ListBox11, Choice2)
            Choice3.Items.Add("is congruent to")
            Choice3.Items.Add("is a square")
            Choice3.Items.Add("is a rectangle")
            Choice3.Items.Add("is a rhombus")
            Choice3.Items.Add("is a parallelogram")
            Choice3.Items.Add("is a trapezoid")
            Choice3.Items.Add("has a perimeter of")
        ElseIf Choice1.Text = "Square" Then
            PopulateGivenChoices(ListBox11, Choice2)
            Choice3.Items.Add("is congruent to")
            Choice3.Items.Add("has a perimeter of")
            Choice3.Items.Add("has an area of")
        ElseIf Choice1.Text = "Rectangle" Then
            PopulateGivenChoices(ListBox11, Choice2)
            Choice3.Items.Add("is congruent to")
            Choice3.Items.Add("has a perimeter of")
            Choice3.Items.Add("has an area of")
        ElseIf Choice1.Text = "Rhombus" Then
            PopulateGivenChoices(ListBox11, Choice2)
            Choice3.Items.Add("is congruent to")
            Choice3.Items.Add("has a perimeter of")
            Choice3.Items.Add("has an area of")
        ElseIf Choice1.Text = "Parallelogram" Then
            PopulateGivenChoices(ListBox11, Choice2)
            Choice3.Items.Add("is congruent to")
            Choice3.Items.Add("has a perimeter of")
            Choice3.Items.Add("has an area of")
        ElseIf Choice1.Text = "Trapezoid" Then
            PopulateGivenChoices(ListBox11, Choice2)
            Choice3.Items.Add("is congruent to")
            Choice3.Items.Add("has a perimeter of")
            Choice3.Items.Add("has an area of")
        End If

        ' Clear left the index at -1, so setting 0 is a real change and raises
        ' Choice3_SelectedIndexChanged, which rebuilds Choice4 and Choice5.
        If Choice3.Items.Count > 0 Then Choice3.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Decides what the right side of a statement looks like. A measure gets a typed number plus
    ''' the unit "Degrees". A length, perimeter or area gets a typed number and no Choice5. Property
    ''' relations such as "is isosceles" take no second object and disable both boxes. All other
    ''' relations list the kind of object the relation targets.
    ''' </summary>
    Private Sub Choice3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Choice3.SelectedIndexChanged
        Dim tempOriginal As String

        ' The old Choice5 pick is captured before the clear below and handed to ResetOriginal once
        ' the lists are rebuilt.
        tempOriginal = CType(Choice5.SelectedItem, String)
        Choice4.Items.Clear()
        Choice5.Items.Clear()
        Choice4.Enabled = True
        Choice5.Enabled = True
        ' Pick-only is the default. Only numeric relations switch Choice4 to DropDown so a value
        ' can be typed.
        Choice4.DropDownStyle = ComboBoxStyle.DropDownList

        If Choice3.Text = "has a measure of" Then
            Choice5.Items.Add("Degrees")
            Choice5.SelectedIndex = 0
            Choice4.DropDownStyle = ComboBoxStyle.DropDown
            Choice4.Focus()
        ElseIf Choice3.Text = "has a length of" Or Choice3.Text = "has a perimeter of" Or Choice3.Text = "has an area of" Then
            Choice5.Enabled = False
            Choice4.DropDownStyle = ComboBoxStyle.DropDown
            Choice4.Focus()
        ElseIf Choice3.Text = "is isosceles" Or Choice3.Text = "is equilateral" Or Choice3.Text = "is a right angle" Or Choice3.Text = "is a right triangle" Or Choice3.Text = "is a square" Or Choice3.Text = "is a rectangle" Or Choice3.Text = "is a rhombus" Or Choice3.Text = "is a parallelogram" Or Choice3.Text = "is a trapezoid" Then
            Choice4.Enabled = False
            Choice5.Enabled = False
        Else
            If Choice1.Text = "Angle" Then
                Choice4.Items.Add("Angle")
            ElseIf Choice1.Text = "Arc" Then
                Choice4.Items.Add("Arc")
            ElseIf Choice1.Text = "Circle" Then
                Choice4.Items.Add("Circle")
            ElseIf Choice1.Text = "Point" Then
                ' "is the midpoint of" targets a segment, so a point's partner kind is Segment.
                Choice4.Items.Add("Segment")
            ElseIf Choice1.Text = "Segment" Then
                ' Segments relate to several kinds: circles for tangent or diameter, Angle or
                ' Segment for bisects, Triangle or Trapezoid for a median, and another segment
                ' otherwise.
                If Choice3.Text = "is tangent to" Or Choice3.Text = "is the diameter of" Then
                    Choice4.Items.Add("Circle")
                ElseIf Choice3.Text = "bisects" Then
                    Choice4.Items.Add("Angle")
                    Choice4.Items.Add("Segment")
                ElseIf Choice3.Text = "is a median of" Then
                    Choice4.Items.Add("Triangle")
                    Choice4.Items.Add("Trapezoid")
                Else
                    Choice4.Items.Add("Segment")
                End If
            ElseIf Choice1.Text = "Triangle" Then
                Choice4.Items.Add("Triangle")
            ElseIf Choice1.Text = "Quadrilateral" Then
                Choice4.Items.Add("Quadrilateral")
            ElseIf Choice1.Text = "Square" Then
                Choice4.Items.Add("Square")
            ElseIf Choice1.Text = "Rectangle" Then
                Choice4.Items.Add("Rectangle")
            ElseIf Choice1.Text = "Rhombus" Then
                Choice4.Items.Add("Rhombus")
            ElseIf Choice1.Text = "Parallelogram" Then
                Choice4.Items.Add("Parallelogram")
            ElseIf Choice1.Text = "Trapezoid" Then
                Choice4.Items.Add("Trapezoid")
            End If
        End If

        ' Selecting the first kind raises Choice4_SelectedIndexChanged, which fills Choice5 with
        ' names. In the typed-value cases Choice4 has no items, so Choice5 keeps "Degrees" or
        ' stays empty.
        If Choice4.Items.Count > 0 Then Choice4.SelectedIndex = 0
        ' Runs after the Choice4 handler has already refilled Choice5.
        ResetOriginal(tempOriginal, Choice5)
    End Sub

    ''' <summary>
    ''' Maps the kind in Choice4 to the list box holding names of that kind and loads those names
    ''' into Choice5.
    ''' </summary>
    Private Sub Choice4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Choice4.SelectedIndexChanged
        If Choice4.Text = "Angle" Then
            PopulateGivenChoices(ListBox2, Choice5)
        ElseIf Choice4.Text = "Arc" Then
            PopulateGivenChoices(ListBox10, Choice5)
        ElseIf Choice4.Text = "Circle" Then
            PopulateGivenChoices(ListBox7, Choice5)
        ElseIf Choice4.Text = "Point" Then
            PopulateGivenChoices(ListBox6, Choice5)
        ElseIf Choice4.Text = "Segment" Then
            PopulateGivenChoices(ListBox1, Choice5)
        ElseIf Choice4.Text = "Triangle" Then
            PopulateGivenChoices(ListBox3, Choice5)
        ElseIf Choice4.Text = "Quadrilateral" Then
            PopulateGivenChoices(ListBox11, Choice5)
        ElseIf Choice4.Text = "Square" Then
            PopulateGivenChoices(ListBox11, Choice5)
        ElseIf Choice4.Text = "Rectangle" Then
            PopulateGivenChoices(ListBox11, Choice5)
        ElseIf Choice4.Text = "Rhombus" Then
            PopulateGivenChoices(ListBox11, Choice5)
        ElseIf Choice4.Text = "Parallelogram" Then
            PopulateGivenChoices(ListBox11, Choice5)
        ElseIf Choice4.Text = "Trapezoid" Then
            PopulateGivenChoices(ListBox11, Choice5)
        End If
    End Sub

    ''' <summary>
    ''' Copies names from a list box into a combo box in one of three ways. For ListBox6, each entry
    ''' contributes only its first character. For ListBox10, each entry contributes its text before
    ''' the first space, with duplicates dropped, so "AB x" and "AB y" give one "AB". Any other list
    ''' is copied whole.
    ''' </summary>
    Private Sub PopulateGivenChoices(ByVal whichList As ListBox, ByVal whichChoice As FlatComboBox.FlatComboBox)
        'Put all shape names into choice box (triangle, quadrilateral, angle, etc.)
        Dim i As Integer
        Dim tempSplit() As String

        whichChoice.Items.Clear()
        For i = 0 To whichList.Items.Count - 1
            If whichList Is ListBox6 Then           'Point is treated differently.
                ' Substring(0, 1) needs each entry to have at least one character.
                whichChoice.Items.Add(whichList.Items(i).Substring(0, 1))
            ElseIf whichList Is ListBox10 Then      'Arc
                tempSplit = whichList.Items(i).Split(" ")
                If Not whichChoice.Items.Contains(tempSplit(0)) Then whichChoice.Items.Add(tempSplit(0))
            Else
                whichChoice.Items.Add(whichList.Items(i))
            End If
        Next

        ' Selecting the first item raises that combo box's own change handler, if it has one, so
        ' the cascade continues.
        If whichChoice.Items.Count > 0 Then whichChoice.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Walks AllObjects and gathers the first point label of each object whose Shape is set into
    ''' one running string, carried across objects. At four characters it records a quadrilateral
    ''' given. At three characters it records a right-triangle given, but only when the current
    ''' object's Shape is "Right Triangle". Shape is cleared once read, so every later x for that
    ''' object is skipped and a rerun does not count it again.
    ''' </summary>
    Private Sub CheckShapes()
        Dim i As Integer
        Dim x As Integer
        Dim tempPoints As String

        tempPoints = ""

        For i = 0 To AllObjects.Count - 1     'Check all objects
            For x = 0 To CType(AllObjects(i).PointLabel.Length - 1, Integer)     'Put together line containing points in shape
                If AllObjects(i).Shape <> "" Then
                    If x = 0 Then tempPoints = tempPoints & AllObjects(i).PointLabel(x)
                    If tempPoints.Length = 4 Then
                        ' The shape word comes from the object that completed the string. For
                        ' example, labels A, B, C, D with the last Shape "Square" give
                        ' "Quadrilateral,ABCD,is a square,,". The trailing commas fill the empty
                        ' fourth and fifth fields.
                        AutoGivenUpdate("Quadrilateral," & tempPoints & ",is a " & AllObjects(i).Shape.ToLower & ",,")
                        tempPoints = ""
                    ElseIf tempPoints.Length = 3 And AllObjects(i).Shape = "Right Triangle" Then
                        AutoGivenUpdate("Triangle," & tempPoints & ",is a right triangle,,")
                        tempPoints = ""
                    End If
                    AllObjects(i).Shape = ""
                End If
            Next x
        Next i
    End Sub

    ''' <summary>
    ''' Adds a given only when its comma form is not already listed. Unlike the Insert button, it
    ''' does not call UpdateGivenChoices.
    ''' </summary>
    Private Sub AutoGivenUpdate(ByVal getString As String)
        If Not GivenCommaList.Items.Contains(getString) Then
            GivenCommaList.Items.Add(getString)
            GivenList.Items.Add(getString.Replace(",", " "))
            UpdateDrawTopics()
        End If
    End Sub

    Private Sub InsertGivenButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertGivenButton.Click
        Dim tempString As String

        If Not CanAddGivenProve() Then Exit Sub

        ' Fields are joined with commas and split on commas when reselected, so only the typed
        ' fourth field may contain a comma.
        tempString = Choice1.Text & "," & Choice2.Text & "," & Choice3.Text & "," & Choice4.Text & "," & Choice5.Text  'Make comma delimited String.

        ' Both lists are appended together so GivenList indexes can be used to look up
        ' GivenCommaList.
        If Not GivenCommaList.Items.Contains(tempString) Then 'Add if not already present.
            GivenCommaList.Items.Add(tempString)

            GivenList.Items.Add(tempString.Replace(",", " "))
            UpdateDrawTopics()
            ' Only givens refresh the given choices. The prove handler below skips this call.
            UpdateGivenChoices()
        End If
    End Sub

    Private Sub InsertProveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertProveButton.Click
        Dim tempString As String

        If Not CanAddGivenProve() Then Exit Sub

        tempString = Choice1.Text & "," & Choice2.Text & "," & Choice3.Text & "," & Choice4.Text & "," & Choice5.Text  'Make comma delimited String.

        If Not ProveCommaList.Items.Contains(tempString) Then 'Add if not already present.
            ProveCommaList.Items.Add(tempString)
            ProveList.Items.Add(tempString.Replace(",", " "))
            UpdateDrawTopics()
        End If
    End Sub

    ''' <summary>
    ''' Choice1 and Choice2 are always required. Choice4 and Choice5 are required only while
    ''' enabled. For example, "is isosceles" disables both, so "Triangle,ABC,is isosceles,," passes.
    ''' </summary>
    Private Function CanAddGivenProve() As Boolean
        CanAddGivenProve = True

        If Choice1.Text = "" Or Choice2.Text = "" Then
            CanAddGivenProve = False
        ElseIf Choice5.Text = "" And Choice5.Enabled = True Then
            CanAddGivenProve = False
        ElseIf Choice4.Text = "" And Choice4.Enabled = True Then
            CanAddGivenProve = False
        End If
    End Function

    Private Sub GivenList_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GivenList.KeyUp
        If e.KeyCode = Keys.Delete Then 'Delete a topic
            If GivenList.SelectedIndex = -1 Then Exit Sub
            Dim temp As String
            ' The comma form is found by the display list's index, which relies on the two lists
            ' staying in the same order. Remove then deletes the first entry equal to that value.
            temp = GivenCommaList.Items.Item(GivenList.SelectedIndex)
            GivenCommaList.Items.Remove(temp)
            GivenList.Items.Remove(temp.Replace(",", " "))
            UpdateDrawTopics()
            UpdateGivenChoices()
        End If
    End Sub

    Private Sub ProveList_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ProveList.KeyUp
        If e.KeyCode = Keys.Delete Then
            If ProveList.SelectedIndex = -1 Then Exit Sub
            Dim temp As String
            temp = ProveCommaList.Items.Item(ProveList.SelectedIndex)
            ProveCommaList.Items.Remove(temp)
            ProveList.Items.Remove(temp.Replace(",", " "))
            UpdateDrawTopics()
        End If
    End Sub

    Private Sub GivenList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GivenList.SelectedIndexChanged
        ' A typed value containing commas splits into extra fields, which SelectGivenProve
        ' rejoins.
        If GivenList.SelectedIndex > -1 Then SelectGivenProve(GivenCommaList.Items(GivenList.SelectedIndex).Split(","))
    End Sub

    Private Sub ProveList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProveList.SelectedIndexChanged
        If ProveList.SelectedIndex > -1 Then SelectGivenProve(ProveCommaList.Items(ProveList.SelectedIndex).Split(","))
    End Sub

    ''' <summary>
    ''' The order matters. Setting Choice1 and then Choice3 fires the cascade, and the Choice3
    ''' handler sets Choice4's DropDownStyle, which decides how the fourth field is restored. In
    ''' DropDown mode, every piece from index 3 up to the second-to-last is rejoined. For example,
    ''' "Segment,AB,has a length of,3,5," splits into six pieces, and Join from index 3 with count 2
    ''' gives "3,5".
    ''' </summary>
    Private Sub SelectGivenProve(ByVal GetText() As String)
        Choice1.SelectedItem = GetText(0)
        Choice2.SelectedItem = GetText(1)
        Choice3.SelectedItem = GetText(2)
        If Choice4.DropDownStyle = ComboBoxStyle.DropDown Then
            Choice4.Text = String.Join(",", GetText, 3, GetText.Length - 4)
        Else
            Choice4.SelectedItem = GetText(3)
        End If
        ' The last piece always belongs to Choice5, so commas inside a typed value do not shift
        ' it.
        Choice5.SelectedItem = GetText(GetText.Length - 1)
    End Sub

#End Region

#Region " Insert Box "

    ''' <summary>
    ''' The left edge is half the spare form width minus 13, clamped at 0. For example, a form width
    ''' of 1000 and a page width of 800 give 87. The width comes from newPic(0), but the page moved
    ''' is newPic(currentPage).
    ''' </summary>
    Public Sub CenterPage()  'Place picturebox at center of Form.
        With newPic(currentPage)
            .Location = New System.Drawing.Point(Math.Max(0, ((Me.Width - newPic(0).Width) / 2) - 13), 0)
        End With
    End Sub

    ''' <summary>
    ''' Stores where inside the box the left button went down. The move handler measures
    ''' displacement from this point.
    ''' </summary>
    Private Sub DragInsertBox_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If (e.Button And MouseButtons.Left) <> 0 Then
            AreaX = e.X
            AreaY = e.Y
        End If
    End Sub

    ''' <summary>
    ''' Shifts QI by how far the pointer has moved from the stored grab point. Because e.X and e.Y
    ''' are relative to the dragged box, the grab point stays under the cursor. AutoScroll is off
    ''' during the drag, and Update repaints immediately.
    ''' </summary>
    Private Sub DragInsertBox_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If (e.Button And MouseButtons.Left) <> 0 Then
            AutoScroll = False
            QI.Left = QI.Left + e.X - AreaX
            QI.Top = QI.Top + e.Y - AreaY
            Me.Update()
        End If
    End Sub

    ''' <summary>
    ''' Keeps QI's top-left corner inside the client area, at least 110 pixels from the right edge
    ''' and 22 from the bottom, then restores the scrolling that was turned off during the drag.
    ''' </summary>
    Private Sub DragInsertBox_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If QI.Left < 0 Then QI.Left = 0
        If QI.Top < 0 Then QI.Top = 0
        If QI.Left > ClientSize.Width - 110 Then QI.Left = ClientSize.Width - 110
        If QI.Top > ClientSize.Height - 22 Then QI.Top = ClientSize.Height - 22
        AutoScroll = True
    End Sub

#End Region

End Class
