' Switches the paper form between writing and drawing modes, loads saved drawings and Given/Prove
' entries from delimited strings, and handles panel dragging, clearing, undo/redo and the first
' mouse press on the drawing surface. SwitchToDraw and SwitchToWrite mirror each other: one shows
' the drawing panels, locks the main text box and disables Timer2, and the other reverses this.
' SwitchToDraw saves the wizard text in PreDrawWizText so that SwitchToWrite can restore it. Undo
' and redo swap AllObjects with snapshots in AllObjectsState or LastObjectState, then
' UndoRedoClean redraws and refreshes the labels.
Imports vb = Microsoft.VisualBasic
Imports System
Imports System.Math
Imports System.Collections
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Imports Microsoft.Win32

Imports algebra2Solved06.basEffects


Partial Public Class frmPaper
    Inherits System.Windows.Forms.Form

#Region " Declarations "

#End Region

#Region " Windows Form Designer generated code "
#End Region

    ''' <summary>
    ''' Enters draw mode. DoPopulate lets a caller skip refreshing the parent's subject list.
    ''' </summary>
    Public Sub SwitchToDraw(Optional ByVal DoPopulate As Boolean = True)
        QI.Visible = False
        DrawButton1.Selected = True
        DrawButton1.Refresh()
        DrawButton2.Selected = False
        DrawButton2.Refresh()

        ' Each quick tip is shown only while its registry flag is unset, and the flag is then
        ' stored as True, so the tip appears once.
        If regKey.GetValue("QuickTipDraw", False) = False Then
            AssistantText("<VBCRLF> <VBCRLF> Use the mouse cursor to draw on the highlighted section of the paper, then add any <C><I>" & Drawing.Color.FromArgb(3, 33, 138).ToArgb & "<i>Given<c> and <C><I>" & Drawing.Color.FromArgb(3, 33, 138).ToArgb & "<i>Prove<c> information using the <C><I>" & Drawing.Color.FromArgb(3, 33, 138).ToArgb & "<i>Drawing Info<c> window.", "Galmevex Assistant", False, 9, False)
            regKey.SetValue("QuickTipDraw", True)
        End If

        DrawSurface.Visible = True
        DrawPanel.Visible = True
        GivenPanel.Visible = True
        ' The BringToFront calls stack the controls, so DrawButton, which is brought forward last,
        ' ends up on top, with DrawPanel below it and GivenPanel below that.
        GivenPanel.BringToFront()
        DrawPanel.BringToFront()
        DrawButton.BringToFront()

        ' The main text box and IsReadOnly stay locked while drawing, and SwitchToWrite unlocks
        ' them again.
        CType(MdiParent, frmMainSolved).TextBox4.ReadOnly = True
        IsReadOnly = True

        SolvedSpecific.ChildPencil.fadeIn = False
        SolvedSpecific.ChildPencil.Timer1.Enabled = True

        Timer2.Enabled = False

        ' WizText is captured before SetWizText replaces it. Swapping these two lines would make
        ' SwitchToWrite restore the draw-mode text.
        PreDrawWizText = WizText
        SetWizText("Use the mouse cursor to draw on the highlighted section of the paper, and add the <C><I>" & Drawing.Color.FromArgb(3, 33, 138).ToArgb & "<i>Given<c> information using the <C><I>" & Drawing.Color.FromArgb(3, 33, 138).ToArgb & "<i>Drawing Info<c> window.", "Entering_a_Problem.htm")

        ' The subject list is refreshed with True here, and SwitchToWrite passes False.
        If DoPopulate = True Then
            CType(MdiParent, frmMainSolved).PopulateSubjects(True)
        End If
    End Sub

    ''' <summary>
    ''' Handles the write-mode button. CheckUndoRedo runs after the switch so the undo buttons match
    ''' the current state.
    ''' </summary>
    Private Sub DrawButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DrawButton2.Click
        SwitchToWrite()

        CheckUndoRedo()

        If regKey.GetValue("QuickTipNewProb", False) = False Then
            SetWizText("You can view example problems by clicking the <C><I>" & Drawing.Color.FromArgb(3, 33, 138).ToArgb & "<i>Example<c> button on the toolbar.", "Entering_a_Problem.htm")
            ' Places the current WizText inside the assistant message, padded with line-break
            ' markers.
            AssistantText("<VBCRLF> <VBCRLF> " & WizText & " <VBCRLF> <VBCRLF> ", "Galmevex Assistant", False, 10, False)
            regKey.SetValue("QuickTipNewProb", True)
        End If

        If regKey.GetValue("QuickTipDrawButton", False) = False Then
            AssistantText("<VBCRLF> <VBCRLF> You can switch to <C><I>" & Drawing.Color.FromArgb(3, 33, 138).ToArgb & "<i>Draw Mode<c> by clicking on the <C><I>" & Drawing.Color.FromArgb(3, 33, 138).ToArgb & "<i>Draw<c> button in the <C><I>" & Drawing.Color.FromArgb(3, 33, 138).ToArgb & "<i>Input Mode<c> window. <VBCRLF> <VBCRLF> ", "Galmevex Assistant", False, 15, False)
            regKey.SetValue("QuickTipDrawButton", True)
        End If

    End Sub

    ''' <summary>
    ''' Reverses SwitchToDraw: it hides the drawing panels, unlocks the text box, fades the pencil
    ''' in, re-enables Timer2 and restores the saved wizard text.
    ''' </summary>
    Private Sub SwitchToWrite()

        ' QI comes back only when MenuItem25 is checked, although SwitchToDraw hides it every
        ' time.
        If MenuItem25.Checked = True Then
            QI.Visible = True
            QI.BringToFront()
        End If

        DrawButton1.Selected = False
        DrawButton1.Refresh()
        DrawButton2.Selected = True
        DrawButton2.Refresh()
        DrawSurface.Visible = False
        DrawPanel.Visible = False
        GivenPanel.Visible = False

        CType(MdiParent, frmMainSolved).TextBox4.ReadOnly = False
        IsReadOnly = False

        SolvedSpecific.ChildPencil.fadeIn = True
        SolvedSpecific.ChildPencil.Timer1.Enabled = True

        Timer2.Enabled = True

        CType(MdiParent, frmMainSolved).TextBox4.Focus()

        SetWizText(PreDrawWizText, "Entering_a_Problem.htm")

        CType(MdiParent, frmMainSolved).PopulateSubjects(False)
    End Sub

    ''' <summary>
    ''' Rebuilds one clsGeom from a record whose fields are split on ";;;". Field 0 holds "x,y"
    ''' points joined by ":", field 1 holds point labels joined by ":", fields 2 to 6 are scalar
    ''' properties, and field 7 holds OnCircle entries joined by ":". For example,
    ''' "10,20:30,40;;;A:B;;;…" gives Point(0)=(10,20), Point(1)=(30,40) and labels A and B. The
    ''' record needs at least eight fields, or indexing MainSplit fails.
    ''' </summary>
    Public Sub LoadDrawString(ByVal getString As String)
        Dim MainSplit() As String
        Dim i As Integer

        Dim TempObject As clsGeom = New clsGeom
        Dim PointSplit() As String
        Dim TempSplit() As String

        Dim OnCircleSplit() As String


        MainSplit = Split(getString, ";;;")

        PointSplit = Split(MainSplit(0), ":")
        For i = 0 To PointSplit.Length - 1
            TempSplit = Split(PointSplit(i), ",")
            ' ReDim Preserve grows each array by one slot per item and keeps the earlier entries.
            ' The string parts are converted implicitly to the Point coordinates.
            ReDim Preserve TempObject.Point(i)
            TempObject.Point(i) = New Point(TempSplit(0), TempSplit(1))
        Next

        TempSplit = Split(MainSplit(1), ":")
        For i = 0 To TempSplit.Length - 1
            ReDim Preserve TempObject.PointLabel(i)
            TempObject.PointLabel(i) = TempSplit(i)
        Next

        ' These assignments rely on implicit string conversion into the property types of clsGeom.
        TempObject.WithinSegment = MainSplit(2)
        TempObject.NoDraw = MainSplit(3)
        TempObject.Type = MainSplit(4)
        TempObject.Shape = MainSplit(5)
        TempObject.Radius = MainSplit(6)

        OnCircleSplit = Split(MainSplit(7), ":")
        For i = 0 To OnCircleSplit.Length - 1
            ReDim Preserve TempObject.OnCircle(i)
            TempObject.OnCircle(i) = OnCircleSplit(i)
        Next

        ' The finished object is appended to AllObjects, so calling this once per saved record
        ' rebuilds the drawing in order.
        AllObjects.Add(TempObject)
    End Sub

    ''' <summary>
    ''' Fills two parallel lists from ":"-separated entries. GivenList shows each entry with its
    ''' commas turned into spaces, and GivenCommaList keeps the raw text at the same index. For
    ''' example, "A,B:C,D" shows "A B" and "C D".
    ''' </summary>
    Public Sub LoadGiven(ByVal getString As String)
        ' Split on an empty string returns one empty element, so this early exit keeps a blank row
        ' out of both lists.
        If getString = "" Then
            Exit Sub
        End If
        Dim ComaSplit() As String
        Dim i As Integer

        ComaSplit = Split(getString, ":")
        For i = 0 To ComaSplit.Length - 1
            GivenList.Items.Add(ComaSplit(i).Replace(",", " "))
            GivenCommaList.Items.Add(ComaSplit(i))
        Next
    End Sub

    ''' <summary>
    ''' Works the same way as LoadGiven, but for ProveList and ProveCommaList.
    ''' </summary>
    Public Sub LoadProve(ByVal getString As String)
        If getString = "" Then
            Exit Sub
        End If
        Dim ComaSplit() As String
        Dim i As Integer

        ComaSplit = Split(getString, ":")
        For i = 0 To ComaSplit.Length - 1
            ProveList.Items.Add(ComaSplit(i).Replace(",", " "))
            ProveCommaList.Items.Add(ComaSplit(i))
        Next
    End Sub

#Region " Drag and Drop Code "

    ''' <summary>
    ''' One shared handler records the grab offset inside whichever of the three grips was pressed.
    ''' The move handlers then shift their panel by the difference from this offset.
    ''' </summary>
    Private Sub DragGivenBox_MouseDown(ByVal sender As Object, _
                               ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
                               DragGivenBox.MouseDown, _
                               DragDrawBox.MouseDown, _
                               DragModeBox.MouseDown

        ' The buttons are tested with a bitwise mask, so the left button counts even when other
        ' buttons are also held.
        If (e.Button And Windows.Forms.MouseButtons.Left) <> 0 Then
            AreaX = e.X
            AreaY = e.Y
        End If

    End Sub

    Private Sub DragGivenBox_MouseMove(ByVal sender As Object, _
                                      ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
                                      DragGivenBox.MouseMove

        If (e.Button And Windows.Forms.MouseButtons.Left) <> 0 Then
            ' AutoScroll stays off during the drag so that the form does not scroll or grow while
            ' the panel passes its edges. AdjustAllDrags turns it back on.
            AutoScroll = False
            ' The grip moves along with the panel, so e stays near AreaX and AreaY, and each move
            ' only adds the small drift since the last event.
            GivenPanel.Left = GivenPanel.Left + (e.X - AreaX)
            GivenPanel.Top = GivenPanel.Top + (e.Y - AreaY)
            Update()
        End If
    End Sub

    Private Sub DragGivenBox_MouseUp(ByVal sender As Object, _
                                    ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
                                     DragGivenBox.MouseUp

        AdjustAllDrags(GivenPanel)
    End Sub

    Private Sub DragDrawBox_MouseMove(ByVal sender As Object, _
                                      ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
                                      DragDrawBox.MouseMove

        If (e.Button And Windows.Forms.MouseButtons.Left) <> 0 Then
            AutoScroll = False
            DrawPanel.Left = DrawPanel.Left + (e.X - AreaX)
            DrawPanel.Top = DrawPanel.Top + (e.Y - AreaY)
            Update()
        End If

    End Sub

    Private Sub DragDrawBox_MouseUp(ByVal sender As Object, _
                   ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
                    DragDrawBox.MouseUp

        AdjustAllDrags(DrawPanel)
    End Sub

    Private Sub DragModeBox_MouseMove(ByVal sender As Object, _
                                      ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
                                      DragModeBox.MouseMove

        If (e.Button And Windows.Forms.MouseButtons.Left) <> 0 Then
            AutoScroll = False
            DrawButton.Left = DrawButton.Left + (e.X - AreaX)
            DrawButton.Top = DrawButton.Top + (e.Y - AreaY)
            Update()
        End If

    End Sub

    Private Sub DragModeBox_MouseUp(ByVal sender As Object, _
                                   ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
                                    DragModeBox.MouseUp

        AdjustAllDrags(DrawButton)
    End Sub

    ''' <summary>
    ''' Clamps a dragged band so that its corner lies between (0,0) and (ClientSize width−110,
    ''' height−22). For example, with a client width of 800, a Left of 750 becomes 690. The
    ''' upper-bound checks run last, so they win when the client area is smaller than these margins.
    ''' </summary>
    Private Sub AdjustAllDrags(ByVal HoverWhat As Lybra.Forms.Controls.HoverButtonBand)
        If HoverWhat.Left < 0 Then
            HoverWhat.Left = 0
        End If

        If HoverWhat.Top < 0 Then
            HoverWhat.Top = 0
        End If

        If HoverWhat.Left > Me.ClientSize.Width - 110 Then
            HoverWhat.Left = Me.ClientSize.Width - 110
        End If

        If HoverWhat.Top > Me.ClientSize.Height - 22 Then
            HoverWhat.Top = Me.ClientSize.Height - 22
        End If

        AutoScroll = True
    End Sub

    ''' <summary>
    ''' Called after every change to the drawing. It refreshes the subject list, brings the
    ''' undo/redo buttons up to date and returns keyboard focus to the surface.
    ''' </summary>
    Private Sub UpdateDrawTopics()
        CType(MdiParent, frmMainSolved).PopulateSubjects(True)
        CheckUndoRedo()
        DrawSurface.Focus()
    End Sub

    Private Sub ClearButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearButton.Click
        ClearDraw()
    End Sub

    ''' <summary>
    ''' Resets the drawing to empty. It restores the blank background from BufferPic, drops all
    ''' objects and undo snapshots, and clears every derived list and choice box.
    ''' </summary>
    Private Sub ClearDraw()
        DrawSurface.BackgroundImage = BufferPic.BackgroundImage

        AllObjects.Clear()
        AllObjectsState.Clear()
        LastObjectState.Clear()

        ' ReDim Preserve to 0 leaves each array with a single slot rather than removing the array.
        ReDim Preserve objPoint(0)
        ReDim Preserve objPointLabel(0)
        ReDim Preserve objOnCircle(0)

        PointCount = 0

        ListBox1.Items.Clear()
        ListBox2.Items.Clear()
        ListBox5.Items.Clear()
        ListBox6.Items.Clear()
        ListBox7.Items.Clear()
        ListBox9.Items.Clear()

        ListBox3.Items.Clear()
        ListBox10.Items.Clear()

        ListBox11.Items.Clear()
        ListBox12.Items.Clear()
        ListBox13.Items.Clear()
        ListBox14.Items.Clear()
        ListBox15.Items.Clear()

        GivenList.Items.Clear()
        GivenCommaList.Items.Clear()
        ProveList.Items.Clear()
        ProveCommaList.Items.Clear()

        Choice1.Items.Clear()
        Choice2.Items.Clear()
        Choice3.Items.Clear()
        Choice4.Items.Clear()
        Choice5.Items.Clear()

        ' Choice4 and Choice5 may have been disabled or restyled elsewhere, so they are put back
        ' to an editable, list-only state.
        Choice4.Enabled = True
        Choice5.Enabled = True
        Choice4.DropDownStyle = ComboBoxStyle.DropDownList

        ' Refills the label pool in ListBox8, now that no labels are in use.
        PopulateLabels(ListBox8)

        ' UndoCount 0 is the starting position, and both buttons are disabled because no snapshots
        ' are left.
        UndoCount = 0
        UndoButton.Enabled = False
        RedoButton.Enabled = False

        UpdateDrawTopics()
    End Sub

    Private Sub UndoButton_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles UndoButton.MouseUp
        UndoDraw()
    End Sub


    ''' <summary>
    ''' Loads the snapshot at the current UndoCount and then steps back. For example, with three
    ''' snapshots and UndoCount 2, AllObjects becomes snapshot 2 and UndoCount becomes 1.
    ''' </summary>
    Private Sub UndoDraw()
        RedoButton.Enabled = True

        AllObjects = AllObjectsState.Item(UndoCount)
        UndoCount = UndoCount - 1

        ' At −1 no earlier snapshot is left, so Undo is disabled.
        If UndoCount = -1 Then
            UndoButton.Enabled = False
        End If

        UndoRedoClean()
    End Sub

    Private Sub RedoButton_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RedoButton.MouseUp
        RedoDraw()
    End Sub

    ''' <summary>
    ''' Steps UndoCount forward and loads the snapshot one past it. From the top position it loads
    ''' LastObjectState, the newest drawing. For example, with three snapshots and UndoCount 1, it
    ''' becomes 2, the test 2&lt;2 fails, and LastObjectState is restored with Redo disabled.
    ''' </summary>
    Private Sub RedoDraw()
        UndoButton.Enabled = True

        UndoCount = UndoCount + 1

        If UndoCount < AllObjectsState.Count - 1 Then
            AllObjects = AllObjectsState.Item(UndoCount + 1)
        Else
            AllObjects = LastObjectState
            RedoButton.Enabled = False
        End If

        UndoRedoClean()
    End Sub

    ''' <summary>
    ''' Rebuilds the display after AllObjects has been swapped. It refills the label pool, redraws
    ''' everything and then removes the labels already in use.
    ''' </summary>
    Public Sub UndoRedoClean()
        Dim i As Integer

        PopulateLabels(ListBox8)

        DrawAll()

        ' The first character of each ListBox6 item is removed from ListBox8, so labels already in
        ' use cannot be picked again.
        For i = 0 To ListBox6.Items.Count - 1
            ListBox8.Items.Remove(ListBox6.Items.Item(i).Chars(0))
        Next

        UpdateDrawTopics()
    End Sub

    ''' <summary>
    ''' One handler serves all nine tool buttons. It clears every selection, marks the sender and
    ''' maps it to a DrawWhat/DrawShape pair.
    ''' </summary>
    Private Sub Object_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
                              PointButton.Click, LineButton.Click, _
                              CircleButton.Click, TriangleButton.Click, SquareButton.Click, _
                              RectangleButton.Click, RhombusButton.Click, ParallelButton.Click, TrapezoidButton.Click

        PointButton.Selected = False
        PointButton.Refresh()

        LineButton.Selected = False
        LineButton.Refresh()

        CircleButton.Selected = False
        CircleButton.Refresh()

        TriangleButton.Selected = False
        TriangleButton.Refresh()

        SquareButton.Selected = False
        SquareButton.Refresh()

        RectangleButton.Selected = False
        RectangleButton.Refresh()

        RhombusButton.Selected = False
        RhombusButton.Refresh()

        ParallelButton.Selected = False
        ParallelButton.Refresh()

        TrapezoidButton.Selected = False
        TrapezoidButton.Refresh()


        ' Sets Selected on the sender through late binding, which depends on every handled control
        ' exposing Selected.
        sender.Selected = True
        If PointButton.Selected = True Then
            DrawWhat = "Point"
            DrawShape = ""
        ElseIf LineButton.Selected = True Then
            DrawWhat = "Line"
            DrawShape = ""
        ElseIf CircleButton.Selected = True Then
            DrawWhat = "Circle"
            DrawShape = ""
        ElseIf TriangleButton.Selected = True Then
            ' All polygon tools draw with the Line tool, and DrawShape tells them apart. The
            ' triangle button produces a right triangle.
            DrawWhat = "Line"
            DrawShape = "Right Triangle"
        ElseIf SquareButton.Selected = True Then
            DrawWhat = "Line"
            DrawShape = "Square"
        ElseIf RectangleButton.Selected = True Then
            DrawWhat = "Line"
            DrawShape = "Rectangle"
        ElseIf RhombusButton.Selected = True Then
            DrawWhat = "Line"
            DrawShape = "Rhombus"
        ElseIf ParallelButton.Selected = True Then
            DrawWhat = "Line"
            DrawShape = "Parallelogram"
        ElseIf TrapezoidButton.Selected = True Then
            DrawWhat = "Line"
            DrawShape = "Trapezoid"
        End If

    End Sub

#End Region

#Region " Mouse Events "
    ''' <summary>
    ''' Starts a mouse gesture on the surface. Any press is ignored while ClickedSolve is set.
    ''' </summary>
    Private Sub DrawSurface_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DrawSurface.MouseDown

        If ClickedSolve = True Then Exit Sub

#Region " Right Mouse Click "
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim MakePoint As Point
            CurrentRadius = 0
            LastSnapLocation = -1
            SaveSnapLocation = -1
            ' LastSnapLocation is reset to −1 first so that the value read after NearPoint
            ' reflects only this call.
            MakePoint = NearPoint(e.X, e.Y, True)

            SaveSnapLocation = LastSnapLocation

            MouseDownX = MakePoint.X
            MouseDownY = MakePoint.Y


            ' A right-button gesture goes ahead only when the press snapped to something (index
            ' above −1). Otherwise the handler exits without marking the mouse as down.
            If SaveSnapLocation > -1 Then
                MouseIsDown = True
                MouseRightIsDown = True

                ' Removes the page's context menu so the right-button drag is not interrupted by a
                ' popup.
                newPic(currentPage).ContextMenu = Nothing

                ' Keeps the current image so that later drawing can start again from this
                ' background.
                BufferPic2.BackgroundImage = DrawSurface.BackgroundImage

            Else
                Exit Sub
            End If

        End If
#End Region

#Region " Left Mouse Click "
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim MakePoint As Point
            CurrentRadius = 0
            LastSnapLocation = -1
            SaveSnapLocation = -1
            ' A left press snaps with False instead of True, and then always creates a point at
            ' the snapped position.
            MakePoint = NearPoint(e.X, e.Y, False)

            SaveSnapLocation = LastSnapLocation


            MouseDownX = MakePoint.X
            MouseDownY = MakePoint.Y


            ' FindLabel supplies the label for the new point from the snapped coordinates.
            CreatePoint(MouseDownX, MouseDownY, FindLabel(MouseDownX, MouseDownY), False)


            MouseIsDown = True

            BufferPic2.BackgroundImage = DrawSurface.BackgroundImage
        End If

#End Region
    End Sub

#End Region

End Class
