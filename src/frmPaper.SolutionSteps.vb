' Drives the solution pages of a problem window inside its frmMainSolved parent. A timer polls the
' background solver thread, then nextStep writes solution steps onto the newPic pages one at a
' time. It tracks progress in currentStep and writes through the shared newfPrint pen, and when
' the last step is reached it places the check mark and may enable graphing. UpdateInput redraws
' the typed input with a caret marker and stores it in BuildStr, which nextStep later rewrites.
' The remaining members graph the problem, load an example, set menu and undo/redo states, and
' unhook the window from the parent when it closes.
Option Strict Off
Option Explicit On 

Imports System.Data.OleDb
Imports System.Math


Partial Public Class frmPaper
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

#End Region


    Private Sub frmPaper_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        CType(MdiParent, frmMainSolved).PaperPanel.Visible = False ' Mono raises no Deactivate for a page that closes
        CType(MdiParent, frmMainSolved).MenuItem16.Visible = False
        CType(MdiParent, frmMainSolved).MenuItem16.Enabled = False
        'see if there is any element in the window menu -looking for me
        Dim tn As TreeNode
        ' The loop bound is evaluated once, so Exit For after the removal is what keeps the loop
        ' from indexing past the end of the shrunken node collection.
        For it As Integer = 0 To CType(MdiParent, frmMainSolved).TreeView1.Nodes(0).Nodes(0).GetNodeCount(False) - 1
            tn = CType(MdiParent, frmMainSolved).TreeView1.Nodes(0).Nodes(0).Nodes(it)
            If tn.Tag = Me.Tag Then
                CType(MdiParent, frmMainSolved).TreeView1.Nodes(0).Nodes(0).Nodes.Remove(tn)
                Exit For
            End If
        Next
        CType(MdiParent, frmMainSolved).CheckMainPanel()
    End Sub

    ''' <summary>
    ''' Cascades pages 0 through currentPage at 25-pixel steps, so page 2 lands at (50, 50).
    ''' Bringing each one to the front in ascending order leaves the highest page on top.
    ''' </summary>
    Private Sub ArrangePapers()
        Dim zz As Integer
        ' Child positions in a scrolled container are relative to the current scroll offset, so
        ' scrolling home first makes the cascade start at the true origin.
        Me.AutoScrollPosition = New Point(0, 0)
        For zz = 0 To currentPage
            newPic(zz).Left = 0 + zz * 25
            newPic(zz).Top = 0 + zz * 25
            newPic(zz).BringToFront()
        Next zz
    End Sub

    ''' <summary>
    ''' Hands DrawingInfo, the form's list boxes and the given and prove lists to BuildDrawData in
    ''' one call.
    ''' </summary>
    Public Sub BuildDrawDataPaper()
        BuildDrawData(DrawingInfo, Me.ListBox1, Me.ListBox2, Me.ListBox3, Me.ListBox5, Me.ListBox6, Me.ListBox7, Me.ListBox8, Me.ListBox9, Me.ListBox10, Me.ListBox11, Me.ListBox12, Me.ListBox13, Me.ListBox14, Me.ListBox15, Me.GivenCommaList, Me.ProveCommaList)
    End Sub


    ''' <summary>
    ''' Disables itself on entry and re-enables only in the branches that keep polling. A finished
    ''' worker is checked first, so a result that arrives in time wins over the timeout and cancel
    ''' branches.
    ''' </summary>
    Private Sub LoadingTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LoadingTimer.Tick

        LoadingTimer.Enabled = False
        If CType(probThread.ThreadState, Threading.ThreadState) = Threading.ThreadState.Stopped Then
            LoadingTimer.Interval = 250
            If LoadScreen.Visible Then LoadScreen.Close() ' closing a dialog never shown disposes it
            ' On failure it shows the error box, then calls DoErase with True and whether the
            ' drawing surface is visible, the same call used by the timeout and cancel paths.
            If Not NewProb.success Then
                FMsgBox("An error occurred while calculating the answer.  Please check to make sure the input is valid.", MsgBoxStyle.OkOnly, "Error", 2, False)
                DoErase(True, DrawSurface.Visible)
            End If
        ElseIf Not LoadScreen.Visible Then
            ' The tick count restarts whenever the dialog is not visible, so the timeout counts
            ' only ticks taken while the dialog is up.
            LoadTimerCount = 0
            LoadingTimer.Interval = 5
            LoadingTimer.Enabled = True
            ' The cancel button is made visible before the dialog is posted, so it is already
            ' there when the dialog opens.
            LoadScreen.CancelCalc.Visible = True
            ' ShowDialog blocks this handler until the dialog closes, so the timer is re-armed
            ' first. Its later ticks then poll the worker while the dialog is up.
            ' Mono fires no tick of a timer whose handler is still running: the dialog opens after it.
            BeginInvoke(New MethodInvoker(Sub() If probThread.IsAlive Then LoadScreen.ShowDialog()))
        ElseIf LoadTimerCount >= 20000 Then
            probThread.Abort()
            ' The interval goes back to 250 for the next run. The timer is left disabled, which
            ' ends the polling.
            LoadingTimer.Interval = 250
            LoadScreen.Close()
            FMsgBox("A time-out occurred while calculating the answer.  Please check to make sure the input is valid.", MsgBoxStyle.OkOnly, "Error", 2, False)
            DoErase(True, DrawSurface.Visible)
        ElseIf LoadScreen.ClickedCancel Then
            ' The flag and label are reset so the dialog starts clean when it is shown again.
            LoadScreen.ClickedCancel = False
            LoadScreen.LoadingLabel.Text = "Calculating..."
            probThread.Abort()
            LoadingTimer.Interval = 250
            LoadScreen.Close()
            DoErase(True, DrawSurface.Visible)
        Else
            ' The worker is still running and nothing has ended the wait, so count one more tick
            ' and keep polling.
            LoadTimerCount = LoadTimerCount + 1
            LoadingTimer.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' Advances currentStep by one and writes that step on the current page. Step indexes run from
    ''' 0 to stepCount, and reaching stepCount ends the solution. When step-by-step mode is off, the
    ''' method calls itself until then, one step per call.
    ''' </summary>
    Public Sub nextStep()

        Dim x, y As Integer

        CType(MdiParent, frmMainSolved).Cursor = Cursors.WaitCursor

        newPic(currentPage).BringToFront()

        ' Setting currentStep to stepCount - 1 makes the increment below land directly on the
        ' final step.
        If gShowAnswerOnly Then
            'go directly to answer
            If NewProb.results.stepCount > 0 Then currentStep = NewProb.results.stepCount - 1
        End If

        x = 0
        y = 0
        If NewProb.results.stepCount > 0 Then
            currentStep = currentStep + 1
            ' For steps before the last one, this resets the pen to (60, 68) and the background
            ' image, then rewrites the header and the stored input. The final step, where
            ' currentStep equals stepCount, skips this reset and is written below what is already
            ' on the page.
            If NewProb.holdStepInPlace Then
                If currentStep < NewProb.results.stepCount Then
                    newfPrint.X = 60
                    newfPrint.Y = 68
                    If Me.PaperMode Then
                        Me.newPic(currentPage).BackgroundImage = Me.PaperImage.Image
                    Else
                        Me.newPic(currentPage).BackgroundImage = Me.CompImage.Image
                    End If
                    paperHeader(Me.Text)
                    writePage(FixInput(BuildStr, True, True), False, False, False)
                End If
            End If
            ' Two blank lines separate the step from the text above it.
            writePage(" ", True, False, False)
            writePage(" ", True, False, False)
            If gShowPaperExplanation Then
                newfPrint.ForeColor = Color.FromArgb(33, 93, 198)
                ' The wrap is measured against the page width. Explanation words are joined with
                ' spaces and checked with a margin of 60, against 10 for step lines.
                newfPrint.ObjectDimensions.X = newPic(0).Width
                newfPrint.X = 60
                Dim foo As New ArrayList
                Dim xx As Integer
                Dim mytemp As String = ""
                Dim myArr As String() = NewProb.results.explText(currentStep).Split(" "c)
                Dim g As Graphics = Graphics.FromImage(TempBitmap)
                For xx = 0 To myArr.Length - 1
                    If Not newfPrint.checkHorizontalFit(mytemp & myArr(xx), g, 60) Then
                        foo.Add(mytemp.Trim)
                        mytemp = ""
                    End If
                    mytemp = mytemp & myArr(xx) & " "
                Next
                g.Dispose()
                If mytemp <> "" Then foo.Add(mytemp.Trim)
                For xx = 0 To foo.Count - 1
                    writePage(CStr(foo(xx)), True, False, False)
                Next
                newfPrint.ForeColor = Color.Black
            End If
            ' Only step text free of the <N>/<n> markers and not starting with <Z>PROOF goes
            ' through problemSpacer and the wrap. Marked steps are handed to writePage whole.
            If NewProb.results.step(currentStep).IndexOf("<N>") = -1 And NewProb.results.step(currentStep).IndexOf("<n>") = -1 And Not NewProb.results.step(currentStep).StartsWith("<Z>PROOF") Then
                Dim myString As String = newfPrint.problemSpacer(NewProb.results.step(currentStep))
                'wordwrap the string & print
                newfPrint.ObjectDimensions.X = newPic(0).Width
                newfPrint.X = 60
                Dim foo As New ArrayList
                Dim xx As Integer
                Dim mytemp As String = ""
                Dim myArr As String() = myString.Split(" "c)
                Dim g As Graphics = Graphics.FromImage(TempBitmap)
                For xx = 0 To myArr.Length - 1
                    If Not newfPrint.checkHorizontalFit(mytemp & "" & myArr(xx), g, 10) Then
                        foo.Add(mytemp.Trim)
                        mytemp = ""
                    End If
                    ' Words are joined with no separator, and only an empty piece from a doubled
                    ' space adds one. For example, "a  b" becomes "a b", while "a b" becomes "ab".
                    ' Lines can break only at the split points.
                    If myArr(xx) = "" Then mytemp &= " " Else mytemp &= myArr(xx)
                Next
                g.Dispose()
                If mytemp <> "" Then foo.Add(mytemp.Trim)
                For xx = 0 To foo.Count - 1
                    writePage(CStr(foo(xx)), True, False, False)
                Next
                ' The pen position after the step is kept so the check mark can be placed beside
                ' it when this is the last step.
                x = CInt(newfPrint.X)
                y = CInt(newfPrint.Y)
            Else
                'New Method for all other problems
                writePage(NewProb.results.step(currentStep), True, False, False)
                x = CInt(newfPrint.X)
                y = CInt(newfPrint.Y)
            End If

            If gShowAnswerOnly Then
                SetWizText("To view all the step explanations, uncheck the option <C><I>" & Color.FromArgb(3, 33, 138).ToArgb & "<i>Show Answers Only<c>.", "")
            Else
                SetWizText(NewProb.results.explText(currentStep), "")
            End If
            WizExtraSteps = ""
            ' Extra steps are only collected into WizExtraSteps, and nothing here writes them on
            ' the page. Entries 0 through stepCount each add their explanation and their wrapped
            ' step, with blank lines between entries but not after the last.
            If NewProb.results.hasExtraSteps(currentStep) And Not gShowAnswerOnly Then

                Dim mysteps As StepResults = NewProb.results.extraSteps(currentStep)

                For xx As Integer = 0 To mysteps.stepCount
                    WizExtraSteps &= mysteps.explText(xx)
                    WizExtraSteps &= " <VBCRLF> "

                    Dim myString As String = newfPrint.problemSpacer(mysteps.step(xx))

                    ' The extra steps wrap at a fixed 568 pixels, and the width is set back to the
                    ' page width after each entry.
                    newfPrint.ObjectDimensions.X = 568
                    newfPrint.X = 60
                    Dim foo As New ArrayList
                    Dim zz As Integer
                    Dim mytemp As String = ""
                    Dim myArr As String() = myString.Split(" "c)
                    Dim g As Graphics = Graphics.FromImage(TempBitmap)
                    For zz = 0 To myArr.Length - 1
                        If Not newfPrint.checkHorizontalFit(mytemp & "" & myArr(zz), g, 10) Then
                            foo.Add(mytemp.Trim)
                            mytemp = ""
                        End If
                        If myArr(zz) = "" Then mytemp &= " " Else mytemp &= myArr(zz)
                    Next
                    g.Dispose()
                    If mytemp <> "" Then foo.Add(mytemp.Trim)
                    myString = ""
                    For zz = 0 To foo.Count - 1
                        ' Each wrapped line is wrapped in black color tags and joined to the next
                        ' with <VBCRLF>.
                        myString = myString & "<C><I>" & Color.Black.ToArgb & "<i>" & foo(zz) & "<c>"
                        If zz < foo.Count - 1 Then myString &= " <VBCRLF> "
                    Next
                    newfPrint.ObjectDimensions.X = newPic(0).Width
                    WizExtraSteps &= myString

                    If xx < mysteps.stepCount Then WizExtraSteps &= " <VBCRLF> <VBCRLF> "
                Next

            End If

            ' Update repaints at once rather than waiting for the message loop, which matters
            ' while nextStep recurses through every step.
            If newfPrint.Y + newPic(currentPage).Top + 50 > Me.Bottom Then
                Me.AutoScrollPosition = New Point(0, CInt(newfPrint.Y))
                Me.Update()
            End If
        Else
            SetWizText("It appears that no additional steps can be done using the topic <C><I>" & _
                                Color.FromArgb(3, 33, 138).ToArgb & "<i>" & _
                                CType(MdiParent, frmMainSolved).UserChoice1.Text & _
                                "<c>.", "Entering_a_Problem.htm")
            x = CInt(newfPrint.X)
            y = CInt(newfPrint.Y)
        End If

        ' The final step has been written, so the graph button may be enabled, the check mark is
        ' placed and further stepping is switched off.
        If currentStep = NewProb.results.stepCount Then
            If NewProb.results.graphInput.Trim <> "" Then
                IsGraphEnabled = True
                CType(MdiParent, frmMainSolved).GraphButton2.Enabled = IsGraphEnabled

                ' The registry flag is set after the tip is shown, so the tip appears only once.
                ' WizHelp is saved and restored so its help topic applies only to this tip.
                If regKey.GetValue("QuickTipNewProbGraph", False) = False Then
                    Dim oldWiz As String
                    oldWiz = WizHelp
                    WizHelp = "Entering_a_Problem.htm"
                    Dim mystring As String = "<VBCRLF> <VBCRLF> When the <C><I>" & Color.FromArgb(3, 33, 138).ToArgb & "<i>Graph<c> icon on the toolbar is enabled, you can click it to automatically create a graph of the problem. <VBCRLF> <VBCRLF> "
                    AssistantText(mystring, "Galmevex Assistant", False, 12, False)
                    WizHelp = oldWiz
                    regKey.SetValue("QuickTipNewProbGraph", True)
                End If
            End If

            CheckImage.Parent = newPic(currentPage)
            ' The check mark goes 5 pixels right of and 4 pixels above where the last step ended.
            CheckImage.Left = x + 5
            CheckImage.Top = y - 4
            If Me.PaperMode = False Then
                If newfPrint.Y > 400 Then
                    Me.AutoScrollPosition = New Point(0, CInt(newfPrint.Y))
                    Me.Update()
                End If
            End If
            CheckImage.BringToFront()
            CheckImage.Visible = True
            CType(Me.MdiParent, frmMainSolved).StepButton.Enabled = False
            CType(Me.MdiParent, frmMainSolved).Timer1.Enabled = False
            IsStepEnabled = False
        Else
            If Not gShowStepByStep Then
                nextStep()
            End If
        End If

        CType(MdiParent, frmMainSolved).Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Takes the last MDI child as the frmGraph, so LoadNewGraph must leave the new graph form last
    ''' in MdiChildren.
    ''' </summary>
    Public Sub GraphProblem()

        Dim myfrmMain As frmMainSolved = CType(MdiParent, frmMainSolved)
        myfrmMain.Cursor = Cursors.WaitCursor
        myfrmMain.LoadNewGraph()

        gShowQuadrants = NewProb.results.showQuadrants
        gShowIntersection = NewProb.results.showIntersections
        gShowAreaBetweenCurve = NewProb.results.isAreaBetween

        WizExtraSteps = ""
        SetWizText(NewProb.results.graphExpl, "")
        Dim strArr() As String
        ' Each underscore-separated part fills one graph slot, so a graphInput of "a_b" fills
        ' slots 0 and 1. Parts containing a comma switch on their intersection points, and only
        ' slot 0 can show the slope.
        strArr = Split(NewProb.results.graphInput, "_")
        Dim xx As Integer
        With CType(myfrmMain.MdiChildren(myfrmMain.MdiChildren.Length - 1), frmGraph)
            .CalledFromSolved = True
            For xx = 0 To strArr.Length - 1
                .NewPic(xx).Text = strArr(xx)
                .CurrentProb = xx
                If .NewPic(xx).Text.IndexOf(",") > -1 Then .ShowIntPoints(xx) = True
                .ProbEntry.Text = strArr(xx)
                .ProbEntry.SelectionStart = strArr(xx).Length

                If xx = 0 And NewProb.results.showSlope Then .DisplaySlope(0) = True

                .UpdateInput(strArr(xx), True)
            Next xx
            .Text = "Graph - " & Me.Text
            RenameNode(.Text, CStr(.Tag))
            ' AreaProb is handed over only for area-between problems.
            If gShowAreaBetweenCurve Then .AreaProb = NewProb
            .CreateGraph(False)

        End With

        myfrmMain.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Shows the topic picker modally with the stored difficulty selected. A Nothing subject means
    ''' none was picked, so only the picker is disposed. Complexity is the selected index plus one,
    ''' so index 0 becomes 1.
    ''' </summary>
    Public Sub ExampleProblem()


        CType(MdiParent, frmMainSolved).Cursor = Cursors.WaitCursor

        Dim foo As New frmTopics()
        foo.Text = "Example Problem"
        foo.DifficultyLevel.SelectedIndex = gExampleDifficulty
        foo.ShowDialog()
        If Not foo.SelectedSubject Is Nothing Then
            CType(MdiParent, frmMainSolved).Cursor = Cursors.WaitCursor
            Me.Refresh()
            Dim myExample As New Example(foo.SelectedSubject)
            myExample.complexity = foo.DifficultyLevel.SelectedIndex + 1
            If ProductInfo.isGeometry Then
                If myExample.isDrawMode Then
                    SwitchToDraw(True)
                    ClearDraw()

                    Dim mystring As String = myExample.generate()

                    Dim strArr() As String
                    ' In the generated drawing text, every part but the last two is a drawing
                    ' string, the second-to-last holds the givens and the last holds the statement
                    ' to prove. With 5 parts, parts 0 to 2 are drawn, 3 is loaded as given and 4
                    ' as prove.
                    strArr = Split(mystring, "<<SEP>>")

                    Dim x As Integer
                    For x = 0 To strArr.Length - 3
                        LoadDrawString(strArr(x))
                    Next

                    LoadGiven(strArr(strArr.Length - 2))
                    LoadProve(strArr(strArr.Length - 1))

                    UndoRedoClean()
                    CType(MdiParent, frmMainSolved).Cursor = Cursors.Default
                    ' This path returns early, so it disposes the picker and restores the cursor
                    ' itself.
                    foo.Dispose()
                    Exit Sub
                Else
                    SwitchToWrite()
                End If
            End If

            ' IsEditing is held True only while the generated text is put into TextBox4.
            CType(MdiParent, frmMainSolved).IsEditing = True
            CType(MdiParent, frmMainSolved).TextBox4.Text = myExample.generate()
            CType(MdiParent, frmMainSolved).TextBox4.SelectionStart = CType(MdiParent, frmMainSolved).TextBox4.Text.Length
            CType(MdiParent, frmMainSolved).IsEditing = False
            ' Redraws the example with the caret at its end, moving and wiggling the pencil.
            UpdateInput(CType(MdiParent, frmMainSolved).TextBox4.Text, CType(MdiParent, frmMainSolved).TextBox4.SelectionStart, True, False, True)

            CType(MdiParent, frmMainSolved).PopulateSubjects(False)
            Dim subj As Subject
            ' Selects the first topic that matches the chosen subject by id or by userScreen.
            For Each subj In CType(MdiParent, frmMainSolved).UserChoice1.Items
                If subj.id = foo.SelectedSubject.id Or subj.userScreen = foo.SelectedSubject.userScreen Then
                    CType(MdiParent, frmMainSolved).UserChoice1.SelectedItem = subj
                    Exit For
                End If
            Next
            UndoRedoUpdate()
        End If
        foo.Dispose()
        CType(MdiParent, frmMainSolved).Cursor = Cursors.Default
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        ArrangePapers()
    End Sub

    Private Sub ContextMenu1_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenu1.Popup
        CheckPopup()
    End Sub
    ''' <summary>
    ''' Copies undo/redo availability to the parent toolbar. In drawing mode it copies the form's
    ''' own buttons, after a solve both are off, and otherwise both follow UndoRedoLoc within
    ''' WordArrayList. With 3 entries, position 0 gives undo off and redo on, and position 2 gives
    ''' undo on and redo off.
    ''' </summary>
    Private Sub CheckUndoRedo()
        If DrawSurface.Visible = True And DrawButton.Visible = True Then
            CType(MdiParent, frmMainSolved).UndoButton2.Enabled = UndoButton.Enabled
            CType(MdiParent, frmMainSolved).RedoButton2.Enabled = RedoButton.Enabled
        Else
            If ClickedSolve = True Then
                CType(MdiParent, frmMainSolved).UndoButton2.Enabled = False
                CType(MdiParent, frmMainSolved).RedoButton2.Enabled = False
            Else
                If UndoRedoLoc = 0 Then
                    CType(MdiParent, frmMainSolved).UndoButton2.Enabled = False
                Else
                    CType(MdiParent, frmMainSolved).UndoButton2.Enabled = True
                End If
                If UndoRedoLoc >= WordArrayList.Count - 1 Then
                    CType(MdiParent, frmMainSolved).RedoButton2.Enabled = False
                Else
                    CType(MdiParent, frmMainSolved).RedoButton2.Enabled = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on every popup. It sets the solve-dependent items, enables arrange only when more than
    ''' one page exists, and resets the copy and export captions before the drawing check changes
    ''' them again.
    ''' </summary>
    Public Sub CheckPopup()
        If Me.ClickedSolve Then
            MenuItem6.Enabled = False
            MenuItem25.Enabled = False
            MenuItem16.Enabled = False
            MenuItem30.Enabled = True
            MenuItem31.Enabled = True
            MenuItem32.Enabled = True
        Else
            MenuItem6.Enabled = True
            MenuItem25.Enabled = True
            MenuItem16.Enabled = True
            MenuItem30.Enabled = False
            MenuItem31.Enabled = False
            MenuItem32.Enabled = False
        End If
        If currentPage > 0 Then
            MenuItem1.Enabled = True
        Else
            MenuItem1.Enabled = False
        End If
        MenuItem49.Text = "Copy Page to Clipboard"
        MenuItem50.Text = "Export Page Image..."
        MenuItem7.Enabled = True
        If Me.DrawSurface.Visible = True And Me.DrawButton.Visible = True Then
            MenuItem49.Text = "Copy Drawing to Clipboard"
            MenuItem50.Text = "Export Drawing Image..."
            MenuItem6.Enabled = False
            MenuItem7.Enabled = False
            MenuItem25.Enabled = False
            MenuItem48.Visible = True
            MenuItem52.Visible = True
            MenuItem47.Enabled = False
        Else
            MenuItem48.Visible = False
            MenuItem52.Visible = False
            MenuItem47.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' An empty string with a positive pointer is ignored. Only the pen's Y is reset, to 68.
    ''' GetPointer must lie within the string, or Insert throws.
    ''' </summary>
    Public Sub UpdateInput(ByVal GetString As String, ByVal GetPointer As Integer, Optional ByVal MoveThePencil As Boolean = True, Optional ByVal RemovePointer As Boolean = False, Optional ByVal WigglePencil As Boolean = True)
        Dim tempStr As String

        If GetString = "" And GetPointer > 0 Then
            Exit Sub
        End If
        newfPrint.Y = 68
        ' BuildStr keeps the raw input without the marker, which nextStep rewrites when it holds a
        ' step in place.
        BuildStr = GetString
        If RemovePointer Then
            tempStr = Me.FixInput(GetString, True, True)
        Else
            ' An "&" is inserted at the caret before FixInput so the caret position survives the
            ' formatting. It is then removed, or turned into BlinkerStr.
            GetString = GetString.Insert(GetPointer, "&")
            tempStr = Me.FixInput(GetString, False, True)
        End If
        If RemovePointer Then
            tempStr = tempStr.Replace("&", "")
        Else
            tempStr = tempStr.Replace("&", Me.BlinkerStr)
        End If

        'print new input
        Me.writePage(tempStr, False, MoveThePencil, WigglePencil)

        ' PointerLocation is read from the parent's TextBox4 rather than from GetPointer.
        Me.PointerLocation = CType(MdiParent, frmMainSolved).TextBox4.SelectionStart

    End Sub


End Class
