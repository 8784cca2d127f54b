' Lays out the problem as typeset text on one or more paper pages (PictureBoxes in newPic), with a
' pencil window that follows the writing and toolbar state held on the MDI parent. Load builds the
' first page, the draw button and surface, optional geometry bitmaps and the insert box, then runs
' the activation handler to push this form's state into the parent. writePage renders text through
' newfPrint and handles overflow. In paper mode it adds a page; otherwise it lengthens the single
' page. writePage also rebuilds BuildStrHash, the table of pencil positions per caret index, which
' Paper_MouseDown uses to turn a click into a caret position. DoErase brings everything back to
' one page, and Activated and Deactivate swap per-form settings in and out of the parent's shared
' controls.
#Region "Imports"

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing
Imports System.Drawing.Text
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Drawing.Imaging
#End Region

Partial Public Class frmPaper
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Private Sub frmPaper_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The wood background is copied from the MDI parent, so this form must be opened as a
        ' child of frmMainSolved or the cast fails.
        Me.WoodImage.BackgroundImage = CType(Me.MdiParent, frmMainSolved).WoodImage.BackgroundImage
        If DEV_MODE Then Button1.Visible = True
        ' Activated returns early while BuildStr is Nothing, so this assignment is what lets the
        ' explicit activation call at the end of Load do its work.
        BuildStr = ""
        ' The word and pointer histories start with one empty entry at position 0, the same seed
        ' DoErase restores after a full erase.
        WordArrayList.Add("")
        PointerArrayList.Add(0)

        'Set size of Loadscreen to the proper size and make controls visible
        'and make invisible
        LoadScreen.Height = 112
        LoadScreen.Width = 216
        LoadScreen.DisplayString.Visible = False
        LoadScreen.DialogIcon.Visible = False
        LoadScreen.Button1.Visible = False
        LoadScreen.Button2.Visible = False
        LoadScreen.LoadingLabel.Visible = True
        LoadScreen.LoadingImage.Visible = True
        LoadScreen.FormBorderStyle = FormBorderStyle.None
        LoadScreen.GradientPanelXP1.BorderStyle = BorderStyle.FixedSingle
        LoadScreen.Cursor = Cursors.WaitCursor


        ' Text starts at X=60, Y=68, the same origin DoErase resets to and writePage uses for its
        ' offscreen caret measurements, so measured positions line up with the page.
        newfPrint.X = 60
        newfPrint.Y = 68
        newfPrint.AllowedBegin = ""
        newfPrint.AllowedKeyString = "1234567890abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ()[]./*+-^~,`|{<>=?:&_%!'$"
        newfPrint.AllowedPhrases = ""
        newfPrint.Explanation = ""
        ' Chemistry, finite math and economics problems also accept spaces; in chemistry mode the
        ' printer is flagged as well.
        If ProductInfo.isChemistry Then
            newfPrint.isChemistry = True
            newfPrint.allowSpaces = True
            newfPrint.AllowedKeyString &= " "
        ElseIf ProductInfo.isFiniteMath Or ProductInfo.isEconomics Then
            newfPrint.allowSpaces = True
            newfPrint.AllowedKeyString &= " "
        End If

        ' Paper mode adds a new page when text overflows; any other mode makes the single page
        ' taller instead (see writePage).
        If gProblemMode = enProblemMode.Paper Then
            PaperMode = True
        Else
            PaperMode = False
        End If
        ' addPage must run before anything below touches newPic(0): the header, the pencil
        ' position and the insert box placement all depend on it.
        Call addPage()

        newPic(0).Cursor = Cursors.Default

        'add invisible button for drawing with pencil on page
        Call AddDrawButton()
        Call AddDrawSurface()


        If PaperMode = False Then
            newPic(0).BorderStyle = BorderStyle.FixedSingle
        End If

        'set default font size
        If gProblemFontSize = enProblemFontSize.Large Then
            newfPrint.Font = New Font("GalmevexFont", 14)
        End If

        Me.Text = CStr(Me.Tag)
        Call paperHeader(Me.Text)

        ' ChildPencil is placed in screen coordinates, so the page-relative point (65, -35) is
        ' converted through the current page.
        Dim pt As New Point(65, -35)
        ChildPencil.Location = newPic(currentPage).PointToScreen(pt)
        If gShowPencil = True Then ChildPencil.Show()

        'Set up bitmap for GeometryMode  
        If ProductInfo.isGeometry Then
            DrawAreaBitmap = New Bitmap(DrawSurface.Width, DrawSurface.Height, Imaging.PixelFormat.Format16bppRgb565)
            DrawBitmap = New Bitmap(DrawSurface.Width, DrawSurface.Height, Imaging.PixelFormat.Format16bppRgb565)
            gr = Me.CreateGraphics

            Call PopulateLabels(ListBox8)
            LineButton.Selected = True
            DrawWhat = "Line"
            SwitchToDraw(False)
        Else
            'Don't show if user doesn't want to!
            If regKey.GetValue("QuickTipNewProb", False) = False Then
                SetWizText("You can view example problems by clicking the <C><I>" & System.Drawing.Color.FromArgb(3, 33, 138).ToArgb & "<i>Example<c> button on the toolbar.", "Entering_a_Problem.htm")
                AssistantText("<VBCRLF> <VBCRLF> " & WizText & " <VBCRLF> <VBCRLF> ", "Galmevex Assistant", False, 10, False)
                regKey.SetValue("QuickTipNewProb", True)
            End If
        End If


        ' The insert box is centred over the current page: with Left 100, page width 770 and box
        ' width 200, Left becomes 100 + 385 - 100 = 385.
        Controls.Add(QI)
        QI.WhichScreen = 1
        QI.SetupButtons()
        AddHandler QI.DragInsertBox.MouseDown, New MouseEventHandler(AddressOf DragInsertBox_MouseDown)
        AddHandler QI.DragInsertBox.MouseMove, New MouseEventHandler(AddressOf DragInsertBox_MouseMove)
        AddHandler QI.DragInsertBox.MouseUp, New MouseEventHandler(AddressOf DragInsertBox_MouseUp)
        QI.Left = newPic(currentPage).Left + (newPic(currentPage).Width / 2) - (QI.Width / 2)
        QI.Top = 180
        QI.BringToFront()
        frmPaper_Activated(Me, EventArgs.Empty) ' the activation that Mono raised before Load

    End Sub

    ''' <summary>
    ''' Drags a page after solving in paper mode. e.X and e.Y are relative to the page itself, which
    ''' moves with the mouse, so adding the change from the grab point keeps the grab point under
    ''' the cursor. Grabbed at (200,100) with the mouse now at (210,95): Left +10, Top -5.
    ''' </summary>
    Private Sub Paper_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If (e.Button And MouseButtons.Left) = MouseButtons.Left Then
            If ClickedSolve And PaperMode Then
                sender.Left = sender.Left + e.X - paperX
                sender.Top = sender.Top + e.Y - paperY
                Update()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lets other controls route a mouse press through the same caret-placement and drag logic as a
    ''' click on the page.
    ''' </summary>
    Public Sub PaperFocus(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Call Paper_MouseDown(sender, e)
    End Sub

    Private Sub Paper_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)


        If (e.Button And MouseButtons.Left) = MouseButtons.Left Then
            ' Pages and the insert box are only raised while not in drawing mode.
            If DrawButton.Visible = False Then
                sender.BringToFront()
                QI.BringToFront()
            End If

            ' Before solving, the click picks the caret index whose recorded pencil position in
            ' BuildStrHash is nearest by Manhattan distance, under 100 px. Clicking (120,80) with
            ' index 3 at (110,75) (distance 15) and index 4 at (140,75) (distance 25) selects 3.
            ' If no entry is within 100 px, PointerLocation keeps its previous value.
            If ClickedSolve = False Then
                Dim maxdistance As Integer = 100
                For i As Integer = 0 To BuildStrHash.Count - 1
                    If ((Math.Abs(BuildStrHash.Item(i).X - e.X) + Math.Abs(BuildStrHash.Item(i).y - e.Y)) < maxdistance) Then
                        maxdistance = CInt(Math.Abs(BuildStrHash.Item(i).X - e.X) + Math.Abs(BuildStrHash.Item(i).y - e.Y))
                        PointerLocation = i
                    End If
                Next


                CType(Me.MdiParent, frmMainSolved).TextBox4.SelectionStart = PointerLocation
                Call UpdateInput(CType(Me.MdiParent, frmMainSolved).TextBox4.Text, PointerLocation, True, False, False)
            End If
            ' The grab point is recorded on every left press, so a later drag in Paper_MouseMove
            ' measures from here.
            paperX = e.X
            paperY = e.Y

        End If

        ' After solving in computer mode, focus goes to the background; otherwise it returns to
        ' the parent's input box so typing continues.
        If ClickedSolve And PaperMode = False Then
            WoodImage.Focus()
        ElseIf CType(Me.MdiParent, frmMainSolved).TextBox4.Focus() = False Then
            CType(Me.MdiParent, frmMainSolved).TextBox4.Focus()
        End If
    End Sub

    ''' <summary>
    ''' ReDim Preserve sizes the array to currentPage + 1 entries, so callers must set currentPage
    ''' to the new index first, as writePage does. The page stays hidden while it is configured and
    ''' is shown only once it is placed and wired.
    ''' </summary>
    Private Sub addPage()
        ReDim Preserve newPic(currentPage) 'increment picture array
        newPic(currentPage) = New PictureBox()
        newPic(currentPage).Visible = False
        newPic(currentPage).Cursor = Cursors.SizeAll

        ' Every page gets the same paper image, a fixed size of 770 x 749, its own mouse handlers
        ' and the shared context menu.
        newPic(currentPage).BackgroundImage = PaperImage.Image


        newPic(currentPage).Size = New Drawing.Size(770, 749)

        CenterPageStart()
        Me.Controls.Add(newPic(currentPage))
        newPic(currentPage).BringToFront()
        AddHandler newPic(currentPage).MouseMove, New MouseEventHandler(AddressOf Paper_MouseMove)
        AddHandler newPic(currentPage).MouseDown, New MouseEventHandler(AddressOf Paper_MouseDown)


        newPic(currentPage).ContextMenu = Me.ContextMenu1

        newPic(currentPage).Visible = True

    End Sub

    Private Sub CenterPageStart()
        ' The first page is centred and clamped at 0: a 900 px wide form gives (900 - 770) / 2 -
        ' 13 = 52. Later pages cascade 25 px right and down from the previous page and get a
        ' header carrying a one-based page number.
        If currentPage = 0 Then
            newPic(currentPage).Location = New Point(Math.Max(0, ((Me.Width - newPic(0).Width) / 2) - 13), 0)
        Else
            newPic(currentPage).Location = New Point(newPic(currentPage - 1).Left + 25, newPic(currentPage - 1).Top + 25)
            Call paperHeader(Me.Text & " (Page " & currentPage + 1 & ")")
        End If
    End Sub

    Private Sub writePage(ByVal inputString As String, Optional ByVal skipLine As Boolean = True, Optional ByVal MoveThePencil As Boolean = False, Optional ByVal WigglePencil As Boolean = False)
        Dim gr As Graphics
        ' Overflow test: the height the new text needs plus the bottom of the last printed text is
        ' compared with the page height before anything is drawn.
        If CInt(newfPrint.returnVertical(inputString, newfPrint.Font) + newfPrint.saveBottomY) > newPic(currentPage).Height Then
            If PaperMode Then
                ' New page in paper mode: the print origin resets to (60,48), a blank is printed
                ' on the previous page, and the view scrolls toward the new writing position.
                currentPage += 1
                newfPrint.X = 60
                newfPrint.Y = 48
                newfPrint.fPrint(" ", newPic(currentPage - 1), False)
                Call addPage() 'increment picture array
                AutoScrollPosition = New Point(0, newfPrint.Y - 50)
                Me.Update()
            Else
                ' In computer mode the page grows by 391 px. The old background is drawn at the
                ' top and the scroll image below it, so a 749 px page becomes 1140 px.
                PaperBitmap = New Bitmap(PaperBitmap.Width, newPic(currentPage).Height + 391, Imaging.PixelFormat.Format32bppRgb)
                gr = Graphics.FromImage(PaperBitmap)
                gr.DrawImage(newPic(currentPage).BackgroundImage, 0, 0)
                gr.DrawImage(CompImageScroll.Image, 0, newPic(currentPage).Height)
                gr.Dispose()
                newPic(currentPage).Height = newPic(currentPage).Height + 391
                newPic(currentPage).BackgroundImage = PaperBitmap
            End If
        End If
        ' With skipLine False, the whole problem is redrawn from the left margin on a fresh
        ' background and header, and the pencil then moves to where printing ended.
        If skipLine = False Then
            newfPrint.X = 60
            If PaperMode Then
                newPic(currentPage).BackgroundImage = PaperImage.Image
            Else
                newPic(currentPage).BackgroundImage = CompImage.Image
            End If
            Call paperHeader(Me.Text)
            newfPrint.fPrint(" <N>" & inputString & " <n>", newPic(currentPage), PaperBitmap, False)
            If MoveThePencil Then Call movePencil(newfPrint.PencilX, newfPrint.PencilY, WigglePencil)

            ' The caret map is rebuilt only when BuildStr has changed since the last rebuild. For
            ' each index 0 through Length (so "x+1" gives 4 entries), a marker is inserted, the
            ' string is formatted by FixInput, and the marker becomes BlinkerStr. The text is
            ' printed offscreen from the page's start origin, and the pencil position is stored.
            ' Each rebuild prints the full string once per index.
            If MoveThePencil And BuildStrCpy <> BuildStr Then
                BuildStrCpy = BuildStr
                BuildStrHash.Clear()


                Dim tmps As String = BuildStr


                tmpfPrint.Font = newfPrint.Font
                Dim tmpGr As Graphics = Graphics.FromImage(TempBitmap)
                For i As Integer = 0 To BuildStr.Length
                    tmps = BuildStr.Insert(i, "&")
                    tmps = FixInput(tmps, False, True)
                    tmps = tmps.Replace("&", BlinkerStr)
                    tmpfPrint.X = 60
                    tmpfPrint.Y = 68
                    tmpfPrint.fPrint(" <N>" & tmps & " <n>", tmpGr, False)

                    tmpPnt.X = tmpfPrint.PencilX
                    tmpPnt.Y = tmpfPrint.PencilY
                    BuildStrHash.Add(i, tmpPnt)

                Next
                tmpGr.Dispose()
            End If

        Else
            ' With skipLine True, text is appended at the current print position, and hyperlinks
            ' in it are attached to the current page.
            newfPrint.HyperLinkLocation = newPic(currentPage)

            newfPrint.fPrint(inputString, newPic(currentPage), PaperBitmap, True)
        End If

        ' Invalidating the page is what makes the new drawing appear.
        newPic(currentPage).Invalidate()
    End Sub

    ''' <summary>
    ''' Draws a centred, bold title using its own printer, so newfPrint's position is untouched. The
    ''' X value is half the page width minus half the measured text width, then scaled by 0.985: a
    ''' 200 px title on a 770 px page gives (385 - 100) * 0.985 = 280.725.
    ''' </summary>
    Private Sub paperHeader(ByVal GetHeader As String)
        Dim gr As Graphics
        Dim tmpfPrint As New clsFprint
        tmpfPrint.Font = New Font("Arial", 18, FontStyle.Bold)
        gr = Me.CreateGraphics
        tmpfPrint.X = (newPic(currentPage).Width / 2) - (gr.MeasureString(GetHeader, tmpfPrint.Font, 1000, StringFormat.GenericTypographic).Width / 2)
        gr.Dispose()
        tmpfPrint.X *= 0.985
        tmpfPrint.Y = 20
        tmpfPrint.IsFormatted = False
        tmpfPrint.fPrint(GetHeader, newPic(currentPage), PaperBitmap, True)
    End Sub

    ''' <summary>
    ''' The wording follows the page count or drawing mode. FMsgBox can return Yes or Retry. Yes on
    ''' paper erases the whole problem; Retry on paper clears the pages but keeps the problem text.
    ''' In drawing mode both keep the problem, and only Yes also clears the drawing.
    ''' </summary>
    Public Sub EraseProblem()
        Dim response As MsgBoxResult
        Dim Question As String

        If currentPage = 0 Then
            Question = "paper?"
        Else
            Question = "papers?"
        End If

        If DrawSurface.Visible Then
            Question = "drawing?"
        End If

        response = FMsgBox("Would you like to erase the " & Question, MsgBoxStyle.YesNo, "Erase Problem", 0, ClickedSolve)

        If DrawSurface.Visible Then
            If response = MsgBoxResult.Yes Then
                Call DoErase(True, True)
                Call ClearDraw()
            ElseIf response = MsgBoxResult.Retry Then
                Call DoErase(True, True)
            End If
        Else
            If response = MsgBoxResult.Yes Then
                Call DoErase(False)
            ElseIf response = MsgBoxResult.Retry Then
                Call DoErase(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the form to a single blank page. LeaveProblem False also wipes the history lists,
    ''' the input text, the subject list and BuildStr. IsDrawMode leaves the pencil alone and shows
    ''' the drawing panels instead of focusing the input box.
    ''' </summary>
    Private Sub DoErase(ByVal LeaveProblem As Boolean, Optional ByVal IsDrawMode As Boolean = False)
        CType(Me.MdiParent, frmMainSolved).Cursor = Cursors.WaitCursor
        If gProblemMode = enProblemMode.Paper Then
            PaperMode = True
            newPic(0).BorderStyle = BorderStyle.None
        Else
            PaperMode = False
            newPic(0).BorderStyle = BorderStyle.FixedSingle
        End If

        'set default font size
        If gProblemFontSize = enProblemFontSize.Large Then
            newfPrint.Font = New Font("GalmevexFont", 14)
        Else
            newfPrint.Font = New Font("GalmevexFont", 12)
        End If

        ' Only a bitmap lengthened by computer-mode overflow is replaced with a fresh page-sized
        ' one, and the current page's height follows it.
        If PaperBitmap.Height > 770 Then
            PaperBitmap = New Bitmap(770, 749, Imaging.PixelFormat.Format32bppRgb)
            newPic(currentPage).Height = PaperBitmap.Height
        End If

        Dim i As Integer
        Dim ResetBindListAndTextBox As Boolean = False
        ' A full erase reseeds the histories with the same single empty entry Load creates.
        ' IsEditing is raised around clearing the text box.
        If LeaveProblem = False Then
            WordArrayList.Clear()
            PointerArrayList.Clear()
            UndoRedoLoc = 0
            DropDownIndex = 0
            PointerLocation = 0
            WordArrayList.Add("")
            PointerArrayList.Add(0)
            CType(Me.MdiParent, frmMainSolved).IsEditing = True
            CType(Me.MdiParent, frmMainSolved).TextBox4.Text = ""
            CType(Me.MdiParent, frmMainSolved).IsEditing = False
            CType(Me.MdiParent, frmMainSolved).SelectedSubject = Nothing

            CType(Me.MdiParent, frmMainSolved).UserChoice1.Items.Clear()

            BuildStr = ""
            ResetBindListAndTextBox = True
        End If

        'Control array reset
        AutoScrollPosition = New Point(0, 0)
        Me.Update()
        For i = 0 To currentPage
            newPic(i).Controls.Clear()
        Next

        For i = 1 To currentPage
            Me.Controls.Remove(newPic(i))
            newPic(i).Dispose()
        Next
        newPic(0).Cursor = Cursors.Default


        ' Solve state resets: step, graph and the parent's timer turn off, and solving and
        ' examples turn back on. The Is* flags are also updated so Activated restores the same
        ' state later.
        ClickedSolve = False
        CType(Me.MdiParent, frmMainSolved).StepButton.Enabled = False
        CType(Me.MdiParent, frmMainSolved).GraphButton2.Enabled = False

        CType(Me.MdiParent, frmMainSolved).Timer1.Enabled = False
        IsStepEnabled = False
        IsGraphEnabled = False

        CType(Me.MdiParent, frmMainSolved).ExampleButton.Enabled = True

        CType(Me.MdiParent, frmMainSolved).AnswerButton.Enabled = True
        CType(Me.MdiParent, frmMainSolved).UserChoice1.Enabled = True
        IsSolveEnabled = True

        ' Page and step counters go back to zero, and the print origin returns to (60,68),
        ' matching Load.
        currentPage = 0
        currentStep = 0
        newfPrint.X = 60
        newfPrint.Y = 68
        newfPrint.fPrint(" ", newPic(0), False)

        If PaperMode Then
            newPic(0).BackgroundImage = PaperImage.Image
        Else
            newPic(0).BackgroundImage = CompImage.Image
        End If
        ' Trims the array to the single surviving page after the others were disposed.
        ReDim Preserve newPic(0)
        newPic(0).Location = New Point(Math.Max(0, ((Me.Width - newPic(0).Width) / 2) - 13), 0)

        Call paperHeader(Me.Text)


        ' The pencil returns to its start position only on a full erase, where the text is empty.
        If ResetBindListAndTextBox Then
            Dim pt As New Point(65, -35)
            ChildPencil.Location = newPic(0).PointToScreen(pt)
        End If

        CheckImage.Visible = False

        If IsDrawMode = False Then
            CType(Me.MdiParent, frmMainSolved).TextBox4.ReadOnly = False
            IsReadOnly = False
            ChildPencil.SetPencilImageWrite()
            ChildPencil.fadeIn = True
            ChildPencil.Timer1.Enabled = True
        End If
        ' The page is redrawn from the current input box text, with an empty string after a full
        ' erase.
        Call UpdateInput(CType(Me.MdiParent, frmMainSolved).TextBox4.Text, PointerLocation, False, False, True)
        NewProb = Nothing


        ' Erasing cleared page 0's child controls, so the draw surface and draw button are added
        ' again.
        Call AddDrawSurface()

        If IsDrawMode = False Then
            Timer2.Enabled = True
            CType(Me.MdiParent, frmMainSolved).TextBox4.Focus()
            'Tooltip for QI
            If MenuItem25.Checked Then
                QI.Visible = True
                QI.BringToFront()
            End If
        Else
            GivenPanel.Visible = True
            DrawPanel.Visible = True
            GivenPanel.BringToFront()
            DrawPanel.BringToFront()
        End If

        Call AddDrawButton()


        Call CheckUndoRedo()

        CType(Me.MdiParent, frmMainSolved).Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' The pencil window is placed 10 px left of and 122 px above the print position, converted to
    ''' screen coordinates. Without a wiggle it is nudged 15 px right at once.
    ''' </summary>
    Private Sub movePencil(ByVal X As Single, ByVal Y As Single, ByVal WigglePencil As Boolean)
        Dim pt As New Point
        pt.X = X - 10
        pt.Y = Y - 122

        'Update pencil
        ChildPencil.Location = newPic(currentPage).PointToScreen(pt)

        'Wiggle Pencil when writing


        pencilMoveCount = 0
        If WigglePencil Then
            Timer1.Enabled = True
        Else
            ChildPencil.Left += 15
        End If


    End Sub


    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        pencilMoveCount += 1
        ' The wiggle lasts nine ticks: +3 px on ticks 1-3, -3 on 4-6, +3 on 7-9, with Top +1 each
        ' tick. The final +6 makes the net move +15 right and +9 down, so the horizontal offset
        ' matches the non-wiggle nudge.
        If pencilMoveCount <= 3 Or pencilMoveCount > 6 Then
            ChildPencil.Left += 3
        Else
            ChildPencil.Left -= 3
        End If
        ChildPencil.Top += 1

        If pencilMoveCount >= 9 Then
            ChildPencil.Left += 6
            Timer1.Enabled = False
        End If

    End Sub

    Private Sub frmPaper_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If BuildStr Is Nothing Then Exit Sub ' Mono activates an MDI child before its Load
        ' Restores this form's state into the parent's shared controls, which every paper child
        ' uses: font, menu, panel, input text, button states and wizard text. It is the
        ' counterpart of Deactivate.
        If gProblemFontSize = enProblemFontSize.Large Then
            newfPrint.Font = New Font("GalmevexFont", 14)
        Else
            newfPrint.Font = New Font("GalmevexFont", 12)
        End If

        CType(Me.MdiParent, frmMainSolved).MenuItem16.Visible = True

        CType(Me.MdiParent, frmMainSolved).MenuItem16.Enabled = True
        CType(Me.MdiParent, frmMainSolved).PaperPanel.Dock = DockStyle.Fill
        CType(Me.MdiParent, frmMainSolved).PaperPanel.Visible = True

        ' IsEditing is raised while the text box is loaded, the same way DoErase wraps its
        ' clearing.
        CType(Me.MdiParent, frmMainSolved).IsEditing = True
        CType(Me.MdiParent, frmMainSolved).TextBox4.Text = BuildStr

        CType(Me.MdiParent, frmMainSolved).IsEditing = False
        CType(Me.MdiParent, frmMainSolved).TextBox4.ReadOnly = IsReadOnly


        CType(Me.MdiParent, frmMainSolved).AnswerButton.Enabled = IsSolveEnabled

        ' Subjects are listed only when the formatted input is non-empty or a drawing is in
        ' progress; otherwise the selection and list are cleared.
        If FixInput(BuildStr, False, False) <> "" Or DrawSurface.Visible Then
            If DrawSurface.Visible Then
                CType(Me.MdiParent, frmMainSolved).PopulateSubjects(True)
            Else
                CType(Me.MdiParent, frmMainSolved).PopulateSubjects(False)
            End If
        Else
            CType(Me.MdiParent, frmMainSolved).SelectedSubject = Nothing
            CType(Me.MdiParent, frmMainSolved).UserChoice1.Items.Clear()
        End If


        'Set the index back to the old setting (since the paper 
        'dropped down box items are recalculated above
        If CType(Me.MdiParent, frmMainSolved).UserChoice1.Items.Count > 0 Then
            ' The saved index is reapplied only when the rebuilt list has items.
            CType(Me.MdiParent, frmMainSolved).UserChoice1.SelectedIndex = DropDownIndex
        End If
        CType(Me.MdiParent, frmMainSolved).UserChoice1.Enabled = IsSolveEnabled
        Call CheckUndoRedo()

        CType(Me.MdiParent, frmMainSolved).ExampleButton.Enabled = IsSolveEnabled


        CType(Me.MdiParent, frmMainSolved).StepButton.Enabled = IsStepEnabled
        CType(Me.MdiParent, frmMainSolved).GraphButton2.Enabled = IsGraphEnabled
        CType(Me.MdiParent, frmMainSolved).Timer1.Enabled = IsStepEnabled
        WizText = LastWizText
        WizHelp = LastWizHelp
        WizExtraSteps = LastWizExtraSteps
        Me.AutoScroll = True
        ' The pencil fades in only while the problem is still being entered and not drawn.
        If ClickedSolve = False And DrawSurface.Visible = False Then
            ChildPencil.fadeIn = True
            ChildPencil.Timer1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Saves the dropdown index and wizard text so Activated can restore them, hides the paper menu
    ''' and panel, and starts the pencil's fade-out.
    ''' </summary>
    Private Sub frmPaper_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        CType(Me.MdiParent, frmMainSolved).MenuItem16.Visible = False
        CType(Me.MdiParent, frmMainSolved).MenuItem16.Enabled = False
        CType(Me.MdiParent, frmMainSolved).PaperPanel.Visible = False
        DropDownIndex = CType(Me.MdiParent, frmMainSolved).UserChoice1.SelectedIndex
        LastWizText = WizText
        LastWizHelp = WizHelp
        LastWizExtraSteps = WizExtraSteps
        Me.AutoScroll = False
        ChildPencil.fadeIn = False 'set to fade out
        ChildPencil.Timer1.Enabled = True
    End Sub

#End Region

End Class
