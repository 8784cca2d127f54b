' Lets the user build a practice test as rows on a paper-style page, up to eight subject rows,
' each with a problem-count combo, a difficulty combo and an erase button, and then generate and
' open the test. Row state is held in parallel collections (TestTopic and the NumberCombo,
' DifficultyCombo and EraseLineButton arrays), aligned by index, and each erase button's Tag holds
' its row index. UpdatePage redraws the header and every row starting at Y 80, while CreateNewRow
' draws only the new row below the last one. CreateTest copies the combo choices into TestNumber
' and TestDifficulty and gets the generated problems back from a dialog. MakeTest turns those
' problems into test records, and the parent's toolbar buttons, MenuItem8, MenuItem9 and
' IsPTEnabled together show whether a generated test exists.
Imports System.Drawing.Text
Public Class frmPracticeTest
    Inherits System.Windows.Forms.Form
    Public PrintHeader As String = ""
    Public PrintDiffNum As Boolean = True
    Public PrintFooter As Boolean = True
    Public PrintHeaderFirstPageOnly As Boolean = True
    ''' <summary>
    ''' Off-screen copy of the page that each fPrint call also draws into, alongside PaperImage.
    ''' </summary>
    Dim PaperBitmap As New Bitmap(666, 772, Imaging.PixelFormat.Format24bppRgb)
    ''' <summary>
    ''' Holds one Subject per row; index i matches NumberCombo(i), DifficultyCombo(i) and
    ''' EraseLineButton(i).
    ''' </summary>
    Public TestTopic As New ArrayList
    ''' <summary>
    ''' Filled by CreateTest with the 1-based difficulty of each row (combo index + 1, so 1 to 3).
    ''' </summary>
    Private TestDifficulty As New ArrayList
    ''' <summary>
    ''' Filled by CreateTest with each row's problem count (combo index + 1). MakeTest reads this
    ''' list and not the combos, so its loop sizes match the arrays the dialog produced.
    ''' </summary>
    Private TestNumber As New ArrayList
    ''' <summary>
    ''' Row printer whose Y value is the layout cursor for the rows. UpdatePage resets it, and each
    ''' UpdateCells call moves it down by 84.
    ''' </summary>
    Private newfPrint As New clsFprint
    ''' <summary>
    ''' NewProb and ExampleProb are flat arrays covering all rows in order. ProbTopic has one
    ''' heading per row. All three are set only by CreateTest.
    ''' </summary>
    Private NewProb() As Problem
    Private ProbTopic() As String
    Private ExampleProb() As String
    Public NumberCombo() As FlatComboBox.FlatComboBox
    Public DifficultyCombo() As FlatComboBox.FlatComboBox
    Private EraseLineButton() As Lybra.Forms.Controls.HoverGradientButton
    ''' <summary>
    ''' True only while a generated test exists. Activated copies it back onto the parent's shared
    ''' toolbar buttons, because those buttons are shared by all child windows.
    ''' </summary>
    Public IsPTEnabled As Boolean = False
    ''' <summary>
    ''' Guide text saved on Deactivate and restored on Activated, so each page keeps its own wizard
    ''' message.
    ''' </summary>
    Private LastWizText As String = ""
    Private LastWizHelp As String = ""
    Private LastWizExtraSteps As String = ""
    ''' <summary>
    ''' Smaller blue printer used for the "Number of Problems:" and "Difficulty:" labels under each
    ''' title.
    ''' </summary>
    Private newfPrint2 As New clsFprint

    Private Sub frmPracticeTest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        WoodImage.BackgroundImage = CType(MdiParent, frmMainSolved).WoodImage.BackgroundImage
        ' Centres the paper 13 pixels left of the middle and keeps it at X 0 or more. For example,
        ' a form 900 wide with paper 666 wide gives (900 - 666) / 2 - 13 = 104.
        PaperImage.Location = New Point(Math.Max(0, (Width - PaperImage.Width) / 2 - 13), 16)
        newfPrint2.Font = New Font("Arial", 12, FontStyle.Bold)
        newfPrint2.ForeColor = Color.FromArgb(122, 161, 230)
        newfPrint2.IsFormatted = False
        newfPrint.Font = New Font("Arial", 14, FontStyle.Bold)
        newfPrint.IsFormatted = False
        ' The form's Tag also identifies its tree node (see MenuItem2_Click), and it is shown as
        ' the initial title.
        Me.Text = Tag
        UpdatePage()
    End Sub
    Private Sub paperHeader()
        ' Uses a local printer so the 18-point header font and position leave the field's 14-point
        ' row settings alone.
        Dim newfPrint As New clsFprint
        Dim surface As Graphics
        newfPrint.Font = New Font("Arial", 18, FontStyle.Bold)
        surface = CreateGraphics()
        ' Centres the title: half the paper width minus half the measured text width. For a paper
        ' 666 wide and text 200 wide, X = 333 - 100 = 233, then the 0.985 factor below makes it
        ' about 229.5.
        newfPrint.X = CType(PaperImage.Width / 2 - surface.MeasureString(Text, newfPrint.Font, 1000, StringFormat.GenericTypographic()).Width / 2, Single)
        newfPrint.X = newfPrint.X * 0.985
        surface.Dispose()
        newfPrint.Y = 14
        newfPrint.IsFormatted = False
        newfPrint.fPrint(Text, PaperImage, PaperBitmap, True)
    End Sub
    
    ''' <summary>
    ''' Adds one subject row. NumberIndex and DifficultIndex are combo indexes, so NumberIndex 4
    ''' shows 5 problems. Adding a row makes any generated test out of date, so the test buttons and
    ''' menus are disabled first.
    ''' </summary>
    Public Sub CreateNewRow(ByVal GetSubjID As Integer, ByVal NumberIndex As Integer, ByVal DifficultIndex As Integer)
        Dim count As Integer
        Dim newSubj As Subject
        newSubj = New Subject(CStr(GetSubjID), False, Nothing)
        CType(MdiParent, frmMainSolved).MultipleChoiceButton.Enabled = False
        CType(MdiParent, frmMainSolved).PrintTestButton.Enabled = False
        MenuItem8.Enabled = False
        MenuItem9.Enabled = False
        IsPTEnabled = False
        ' The new row's index is TestTopic.Count - 1, and the three control arrays are grown to
        ' that same length so they stay aligned.
        TestTopic.Add(newSubj)
        ReDim Preserve NumberCombo(TestTopic.Count - 1)
        NumberCombo(TestTopic.Count - 1) = New FlatComboBox.FlatComboBox
        ReDim Preserve DifficultyCombo(TestTopic.Count - 1)
        DifficultyCombo(TestTopic.Count - 1) = New FlatComboBox.FlatComboBox
        ReDim Preserve EraseLineButton(TestTopic.Count - 1)
        EraseLineButton(TestTopic.Count - 1) = New Lybra.Forms.Controls.HoverGradientButton
        AddHandler EraseLineButton(TestTopic.Count - 1).Click, AddressOf EraseLine_Click
        With NumberCombo(TestTopic.Count - 1)
            .Visible = False
            .DropDownStyle = ComboBoxStyle.DropDownList
            .Cursor = Cursors.Hand
            .FlatComboStyle = FlatComboBox.FlatComboBox.styles.iOS
            ' Items are the numbers 1 to 25, so SelectedIndex + 1 is the count, as CreateTest
            ' relies on.
            For count = 1 To 25
                .Items.Add(count)
            Next
            .Font = New Font("Arial", 12, FontStyle.Bold)
            .Width = 50
            .ForeColor = Color.FromArgb(33, 93, 198)
            ' NumberIndex must be between 0 and 24, or setting SelectedIndex throws.
            .SelectedIndex = NumberIndex
        End With
        With DifficultyCombo(TestTopic.Count - 1)
            .Visible = False
            .DropDownStyle = ComboBoxStyle.DropDownList
            .Cursor = Cursors.Hand
            .FlatComboStyle = FlatComboBox.FlatComboBox.styles.iOS
            .Items.Add("Beginner")
            .Items.Add("Intermediate")
            .Items.Add("Advanced")
            .Font = New Font("Arial", 12, FontStyle.Bold)
            .Width = 125
            .ForeColor = Color.FromArgb(33, 93, 198)
            ' DifficultIndex must be 0, 1 or 2, matching the three items above.
            .SelectedIndex = DifficultIndex
        End With
        EraseLineButton(TestTopic.Count - 1).Size = EraseButton.Size
        EraseLineButton(TestTopic.Count - 1).Image = EraseButton.Image
        EraseLineButton(TestTopic.Count - 1).ImageAlign = ContentAlignment.MiddleCenter
        EraseLineButton(TestTopic.Count - 1).BorderNormal = False
        EraseLineButton(TestTopic.Count - 1).BorderHover = True
        EraseLineButton(TestTopic.Count - 1).Cursor = Cursors.Hand
        EraseLineButton(TestTopic.Count - 1).HoverColor1 = Color.White
        EraseLineButton(TestTopic.Count - 1).HoverColor2 = Color.FromArgb(193, 210, 238)
        EraseLineButton(TestTopic.Count - 1).ClickColor1 = Color.White
        EraseLineButton(TestTopic.Count - 1).ClickColor2 = Color.FromArgb(152, 181, 226)
        EraseLineButton(TestTopic.Count - 1).BackColor = Color.Transparent
        EraseLineButton(TestTopic.Count - 1).BackColor1 = Color.Transparent
        EraseLineButton(TestTopic.Count - 1).BackColor2 = Color.Transparent
        EraseLineButton(TestTopic.Count - 1).BorderHoverColor = Color.FromArgb(49, 106, 197)
        ' The Tag is the row index that EraseLine_Click uses to find this row in all four
        ' collections.
        EraseLineButton(TestTopic.Count - 1).Tag = TestTopic.Count - 1
        ToolTip1.SetToolTip(EraseLineButton(TestTopic.Count - 1), "Erase Line")
        PaperImage.Controls.Add(NumberCombo(TestTopic.Count - 1))
        PaperImage.Controls.Add(DifficultyCombo(TestTopic.Count - 1))
        PaperImage.Controls.Add(EraseLineButton(TestTopic.Count - 1))
        ' Draws only this row at the current newfPrint.Y, which the previous layout left just
        ' below the last row. This works only because UpdatePage or earlier calls have already
        ' placed the cursor there.
        UpdateRow(TestTopic.Count - 1)
        SetWizText("After you have selected one or more subjects, click <C><I>" & Color.FromArgb(3, 33, 138).ToArgb() & "<i>Create<c> on the toolbar.", "Taking_a_Test.htm")
        ' Eight rows is the cap. UpdatePage re-enables adding subjects once the count drops below
        ' 8.
        If TestTopic.Count = 8 Then
            CType(MdiParent, frmMainSolved).SubjectButton.Enabled = False
            MenuItem1.Enabled = False
            SetWizText("Only <C><I>" & Color.FromArgb(3, 33, 138).ToArgb() & "<i>" & TestTopic.Count & "<c> topics are allowed per test.", "Taking_a_Test.htm")
        End If
        WoodImage.Focus()
    End Sub
    Public Sub SelectSubject()
        Dim newfrmTopics As frmTopics
        CType(MdiParent, frmMainSolved).Cursor = Cursors.WaitCursor
        newfrmTopics = New frmTopics
        newfrmTopics.Text = "Create Test"
        newfrmTopics.DifficultyLevel.SelectedIndex = gTestDifficulty
        newfrmTopics.ShowDialog()
        If newfrmTopics.SelectedSubject IsNot Nothing Then
            ' Default combo index by product: 0 (1 problem) for geometry, 2 (3 problems) for
            ' chemistry, otherwise 4 (5 problems).
            Dim Getindex As Integer = 4
            If ProductInfo.isGeometry Then
                Getindex = 0
            ElseIf ProductInfo.isChemistry Then
                Getindex = 2
            End If
            CreateNewRow(newfrmTopics.SelectedSubject.id, Getindex, newfrmTopics.DifficultyLevel.SelectedIndex)
        End If
        newfrmTopics.Dispose()
        CType(MdiParent, frmMainSolved).Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Removes the row whose index is in the clicked button's Tag. Each array slot is cleared and
    ''' then compacted, which moves later rows down one index. For example, with rows 0, 1 and 2,
    ''' erasing row 1 leaves the old row 2 at index 1, and the loop below changes its Tag from 2 to
    ''' 1.
    ''' </summary>
    Private Sub EraseLine_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim count As Integer
        ' TestTopic is removed first so the indexes of all four collections stay in step.
        TestTopic.RemoveAt(sender.tag)
        PaperImage.Controls.Remove(NumberCombo(sender.tag))
        NumberCombo(sender.tag).Dispose()
        Array.Clear(NumberCombo, sender.tag, 1)
        ResyncArrays(NumberCombo)
        PaperImage.Controls.Remove(EraseLineButton(sender.tag))
        EraseLineButton(sender.tag).Dispose()
        Array.Clear(EraseLineButton, sender.tag, 1)
        ResyncArrays(EraseLineButton)
        PaperImage.Controls.Remove(DifficultyCombo(sender.tag))
        DifficultyCombo(sender.tag).Dispose()
        Array.Clear(DifficultyCombo, sender.tag, 1)
        ResyncArrays(DifficultyCombo)
        ' When the last remaining row is erased, the compaction leaves the arrays as Nothing, so
        ' this loop is skipped.
        If Not EraseLineButton Is Nothing Then
            For count = sender.tag To EraseLineButton.Length - 1
                EraseLineButton(count).Tag -= 1
            Next
        End If
        CType(MdiParent, frmMainSolved).MultipleChoiceButton.Enabled = False
        CType(MdiParent, frmMainSolved).PrintTestButton.Enabled = False
        MenuItem8.Enabled = False
        MenuItem9.Enabled = False
        IsPTEnabled = False
        SetWizText("After you have selected one or more subjects, click <C><I>" & Color.FromArgb(3, 33, 138).ToArgb() & "<i>Create<c> on the toolbar.", "Taking_a_Test.htm")
        ' Full redraw, because every row below the erased one moves up 84 pixels.
        UpdatePage()
    End Sub
    ''' <summary>
    ''' Copies the non-Nothing entries in order into a new array and replaces the caller's array
    ''' through ByRef. If every entry is Nothing, the array is never dimensioned and the caller gets
    ''' Nothing.
    ''' </summary>
    Private Sub ResyncArrays(ByRef getArray() As FlatComboBox.FlatComboBox)
        Dim arrCount As Integer
        Dim newArray() As FlatComboBox.FlatComboBox
        Dim newArrayCount As Integer = 0
        For arrCount = 0 To getArray.Length - 1
            If Not getArray(arrCount) Is Nothing Then
                ReDim Preserve newArray(newArrayCount)
                newArray(newArrayCount) = getArray(arrCount)
                newArrayCount += 1
            End If
        Next
        getArray = newArray
    End Sub
    ''' <summary>
    ''' Same compaction, for each of the other control array types.
    ''' </summary>
    Private Sub ResyncArrays(ByRef getArray() As Label)
        Dim arrCount As Integer
        Dim newArray() As Label
        Dim newArrayCount As Integer = 0
        For arrCount = 0 To getArray.Length - 1
            If Not getArray(arrCount) Is Nothing Then
                ReDim Preserve newArray(newArrayCount)
                newArray(newArrayCount) = getArray(arrCount)
                newArrayCount += 1
            End If
        Next
        getArray = newArray
    End Sub
    Private Sub ResyncArrays(ByRef getArray() As Lybra.Forms.Controls.HoverGradientButton)
        Dim arrCount As Integer
        Dim newArray() As Lybra.Forms.Controls.HoverGradientButton
        Dim newArrayCount As Integer = 0
        For arrCount = 0 To getArray.Length - 1
            If Not getArray(arrCount) Is Nothing Then
                ReDim Preserve newArray(newArrayCount)
                newArray(newArrayCount) = getArray(arrCount)
                newArrayCount += 1
            End If
        Next
        getArray = newArray
    End Sub
    Private Sub ResyncArrays(ByRef getArray() As Panel)
        Dim arrCount As Integer
        Dim newArray() As Panel
        Dim newArrayCount As Integer = 0
        For arrCount = 0 To getArray.Length - 1
            If Not getArray(arrCount) Is Nothing Then
                ReDim Preserve newArray(newArrayCount)
                newArray(newArrayCount) = getArray(arrCount)
                newArrayCount += 1
            End If
        Next
        getArray = newArray
    End Sub

    ''' <summary>
    ''' Draws one row and then refreshes the paper so the new text appears.
    ''' </summary>
    Private Sub UpdateRow(ByVal getIndex As Integer)
        UpdateCells(getIndex)
        PaperImage.Refresh()
    End Sub
    Private Function GetRomNum(ByVal getIndex As Integer) As String
        If getIndex + 1 = 1 Then Return "I"
        If getIndex + 1 = 2 Then Return "II"
        If getIndex + 1 = 3 Then Return "III"
        If getIndex + 1 = 4 Then Return "IV"
        If getIndex + 1 = 5 Then Return "V"
        If getIndex + 1 = 6 Then Return "VI"
        If getIndex + 1 = 7 Then Return "VII"
        If getIndex + 1 = 8 Then Return "VIII"
        If getIndex + 1 = 9 Then Return "IX"
        If getIndex + 1 = 10 Then Return "X"
    End Function
    ''' <summary>
    ''' Draws the title at the cursor Y and places the controls relative to it. With the cursor at
    ''' 80: the title is at 80, the labels at 109, the combos at top 105 and the erase button at 76.
    ''' The cursor then moves to 164 for the next row.
    ''' </summary>
    Private Sub UpdateCells(ByVal getIndex As Integer)
        newfPrint.X = 74
        Dim romNum As String = GetRomNum(getIndex)
        newfPrint.fPrint(romNum & ". " & TestTopic(getIndex).title, PaperImage, PaperBitmap, False)
        newfPrint2.Y = newfPrint.Y + 29
        newfPrint2.X = 95
        newfPrint2.fPrint("Number of Problems:", PaperImage, PaperBitmap, False)
        newfPrint2.X = 358
        newfPrint2.fPrint("Difficulty:", PaperImage, PaperBitmap, False)
        NumberCombo(getIndex).Left = 266
        NumberCombo(getIndex).Top = newfPrint.Y + 25
        NumberCombo(getIndex).Visible = True
        EraseLineButton(getIndex).Left = 36
        EraseLineButton(getIndex).Top = newfPrint.Y - 4
        EraseLineButton(getIndex).Visible = True
        DifficultyCombo(getIndex).Left = 439
        DifficultyCombo(getIndex).Top = newfPrint.Y + 25
        DifficultyCombo(getIndex).Visible = True
        newfPrint.Y += 84
    End Sub
    Private Sub UpdatePage()
        Dim CurrentCount As Integer
        ' Resets the paper to its blank background image before redrawing, so text from erased
        ' rows disappears.
        Me.PaperImage.BackgroundImage = Me.BufferPic.Image
        paperHeader()
        ' Row layout always starts at 80, under the header drawn by paperHeader.
        newfPrint.Y = 80
        If TestTopic.Count < 8 Then
            CType(MdiParent, frmMainSolved).SubjectButton.Enabled = True
            MenuItem1.Enabled = True
        End If
        For CurrentCount = 0 To TestTopic.Count - 1
            UpdateCells(CurrentCount)
        Next
    End Sub
    Public Sub EraseAll()
        If FMsgBox("Would you like to erase the entire test?", MsgBoxStyle.YesNo, "Erase Test", 0, False) = MsgBoxResult.Yes Then
            SetWizText("To create a test, you must first select one or more subjects by clicking <C><I>" & Color.FromArgb(3, 33, 138).ToArgb() & "<i>Subject<c> on the toolbar.", "Taking_a_Test.htm")
            ClearAll()
            UpdatePage()
        End If
    End Sub
    ''' <summary>
    ''' Disposes every row control and resets the collections. The arrays are set to Nothing, which
    ''' CreateNewRow's ReDim Preserve then treats as empty.
    ''' </summary>
    Private Sub ClearAll()
        TestTopic.Clear()
        TestDifficulty.Clear()
        TestNumber.Clear()
        ' The three arrays always have the same length, so one bound serves all of them.
        If Not NumberCombo Is Nothing Then
            For rowCount As Integer = 0 To NumberCombo.Length - 1
                NumberCombo(rowCount).Dispose()
                DifficultyCombo(rowCount).Dispose()
                EraseLineButton(rowCount).Dispose()
            Next
        End If
        NumberCombo = Nothing
        EraseLineButton = Nothing
        PaperImage.Controls.Clear()
        DifficultyCombo = Nothing
        CType(MdiParent, frmMainSolved).MultipleChoiceButton.Enabled = False
        CType(MdiParent, frmMainSolved).PrintTestButton.Enabled = False
        MenuItem8.Enabled = False
        MenuItem9.Enabled = False
        IsPTEnabled = False
    End Sub
    ''' <summary>
    ''' Generates the problems for the current rows. The parent's MultipleChoiceButton being enabled
    ''' is used as the sign that a test already exists, so the user is asked before replacing it.
    ''' </summary>
    Public Sub CreateTest()
        Dim dialogBox As frmDialog
        Dim count As Integer
        Dim secondcount As Integer
        If TestTopic.Count = 0 Then
            FMsgBox("To create a test, you must first select a subject.", MsgBoxStyle.OKOnly, "Create Test", 1, False)
            Exit Sub
        End If
        If CType(MdiParent, frmMainSolved).MultipleChoiceButton.Enabled Then
            If FMsgBox("A test has already been created, are you sure you would like to recreate the test?", MsgBoxStyle.YesNo, "Create Test", 0, False) = MsgBoxResult.No Then Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        dialogBox = New frmDialog
        dialogBox.Height = 112
        dialogBox.Width = 216
        dialogBox.DisplayString.Visible = False
        dialogBox.DialogIcon.Visible = False
        dialogBox.Button1.Visible = False
        dialogBox.Button2.Visible = False
        With dialogBox.LoadingLabel
            .Left += 15
        End With
        dialogBox.LoadingLabel.Text = "Creating..."
        dialogBox.LoadingLabel.Visible = True
        dialogBox.ProgressBar.Visible = True
        dialogBox.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        dialogBox.GradientPanelXP1.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
        dialogBox.Cursor = Cursors.WaitCursor
        ' Copies the combo choices as 1-based values. For example, Intermediate gives 2, and a
        ' count index of 4 gives 5.
        TestDifficulty.Clear()
        For count = 0 To DifficultyCombo.Length - 1
            TestDifficulty.Add(DifficultyCombo(count).SelectedIndex + 1)
        Next
        dialogBox.TestDifficulty = TestDifficulty
        TestNumber.Clear()
        For secondcount = 0 To NumberCombo.Length - 1
            TestNumber.Add(NumberCombo(secondcount).SelectedIndex + 1)
        Next
        dialogBox.TestNumber = TestNumber
        dialogBox.TestTopic = TestTopic
        dialogBox.DoPTOnLoad = True
        ' The dialog receives the three lists and DoPTOnLoad. After it closes, its NewProb,
        ' ProbTopic and ExampleProb arrays become this form's generated test.
        dialogBox.ShowDialog()
        NewProb = dialogBox.NewProb
        ProbTopic = dialogBox.ProbTopic
        ExampleProb = dialogBox.ExampleProb
        dialogBox.Dispose()
        ' Marks the test as available. Activated reapplies IsPTEnabled when the user switches back
        ' to this page.
        CType(MdiParent, frmMainSolved).MultipleChoiceButton.Enabled = True
        CType(MdiParent, frmMainSolved).PrintTestButton.Enabled = True
        MenuItem8.Enabled = True
        MenuItem9.Enabled = True
        IsPTEnabled = True
        SetWizText("Now that the test has been created, you can click on <C><I>" & Color.FromArgb(3, 33, 138).ToArgb() & "<i>View Test<c> or <C><I>" & Color.FromArgb(3, 33, 138).ToArgb() & "<i>Multiple Choice<c> on the toolbar.", "Taking_a_Test.htm")
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Builds a test window from the generated problems. whichTest 2 comes from MenuItem8 and 1
    ''' from MenuItem9. With a student signed in, version 1 is a locked modal test limited to one
    ''' subject.
    ''' </summary>
    Public Sub MakeTest(ByVal whichTest As Integer)
        Dim count As Integer
        Dim CurCount As Integer
        Dim newTest As frmTest
        If whichTest = 1 And CurrentUser <> vbNullString Then
            If TestTopic.Count > 1 Then
                FMsgBox("Only one subject can be selected for a test when a student is signed in.", MsgBoxStyle.OKOnly, CurrentUser & " is signed in", 1, False)
                Exit Sub
            End If
        End If
        count = 0
        newTest = New frmTest
        newTest.Owner = Me
        newTest.TestVersion = whichTest
        ' The subject and difficulty shown are taken from the first row only.
        newTest.TestSubject = TestTopic(0).title
        newTest.TestDifficulty = DifficultyCombo(0).Text
        ' The count index runs through the flat problem arrays across rows. For example, rows with
        ' 3 and 2 problems use indexes 0 to 2 for row 0 and 3 to 4 for row 1.
        For CurCount = 0 To TestTopic.Count - 1
            Dim newMCRecord As New MCTestRecord
            newMCRecord.Heading = ProbTopic(CurCount)
            For countpath As Integer = 1 To TestNumber(CurCount)
                Dim newStepResults As StepResults
                Dim Prob As String
                newStepResults = NewProb(count).results
                ' Problems marked "<Z>DRAW" keep the example text and add the underlined question
                ' and the problem text on new lines using the <VBCRLF> markup. Other problems use
                ' ptProb, or the example text when ptProb is empty.
                If ExampleProb(count).IndexOf("<Z>DRAW") > -1 Then
                    Prob = ExampleProb(count)
                    If NewProb(count).ptQuestion <> "" Then
                        Prob += " <VBCRLF>         <U>" & NewProb(count).ptQuestion & "<u>"
                    End If
                    If NewProb(count).ptProb <> "" Then
                        Prob += " <VBCRLF>         " & NewProb(count).ptProb & " <VBCRLF> "
                    End If
                    newMCRecord.Questions.Add(Prob)
                Else
                    If NewProb(count).ptProb <> "" Then
                        newMCRecord.Questions.Add(NewProb(count).ptProb)
                    Else
                        newMCRecord.Questions.Add(ExampleProb(count))
                    End If
                End If
                ' The answer is the step-results entry at index stepCount, with the alternative
                ' answers stored alongside it.
                newMCRecord.Answers.Add(newStepResults(newStepResults.stepCount))
                newMCRecord.AltAnswers.Add(newStepResults.altAnswers)
                count += 1
            Next
            newTest.MCTestArrayList.Add(newMCRecord)
        Next
        ' Anyone not signed in, and any version 2 test, gets a modeless window with the print
        ' button. Version 2 hides the check button and its menu item, and moves print into the
        ' gap.
        If CurrentUser = vbNullString Or whichTest = 2 Then
            If whichTest = 2 Then
                newTest.CheckButton.Visible = False
                newTest.MenuItem2.Visible = False
                newTest.PrintButton.Left = 526
                newTest.SeparatePanel.Left = 591
            End If
            newTest.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
            newTest.ShowInTaskbar = True
            newTest.GradientPanelXP1.BackColor2 = Color.FromArgb(214, 223, 247)
            newTest.Label1.ForeColor = Color.FromArgb(33, 93, 198)
            newTest.Label2.ForeColor = Color.FromArgb(33, 93, 198)
            newTest.Label2.Text = "Practice Test"
            newTest.Show()
            ' A signed-in student's test is used once: the buttons are disabled, so a new test
            ' must be created.
            If CurrentUser <> vbNullString Then
                CType(MdiParent, frmMainSolved).MultipleChoiceButton.Enabled = False
                CType(MdiParent, frmMainSolved).PrintTestButton.Enabled = False
                MenuItem8.Enabled = False
                MenuItem9.Enabled = False
                IsPTEnabled = False
            End If
        Else
            newTest.MenuItem4.Enabled = False
            newTest.MenuItem5.Enabled = False
            newTest.MenuItem6.Enabled = False
            newTest.MenuItem7.Enabled = False
            newTest.MenuItem1.Enabled = False
            newTest.Text = "Test"
            newTest.PrintButton.Visible = False
            newTest.SeparatePanel.Visible = False
            newTest.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            newTest.ShowDialog()
            CType(MdiParent, frmMainSolved).MultipleChoiceButton.Enabled = False
            CType(MdiParent, frmMainSolved).PrintTestButton.Enabled = False
            MenuItem8.Enabled = False
            MenuItem9.Enabled = False
            IsPTEnabled = False
        End If
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        CreateTest()
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        SelectSubject()
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        EraseAll()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Dim TestMenuText As String
        Dim count As Integer
        TestMenuText = FInputBox("Enter test name:", "Rename Test", 0, False, Text)
        ' A blank or whitespace-only name leaves the title unchanged.
        If TestMenuText.Trim = "" Then Exit Sub
        Text = TestMenuText
        ' Finds the node under the third child of the tree's root whose Tag matches this form's
        ' Tag and renames it. UpdatePage then redraws the paper header with the new title.
        For count = 0 To CType(MdiParent, frmMainSolved).TreeView1.Nodes(0).Nodes(2).GetNodeCount(False)
            Dim checkNode As TreeNode
            checkNode = CType(MdiParent, frmMainSolved).TreeView1.Nodes(0).Nodes(2).Nodes(count)
            If checkNode.Tag = Tag Then
                CType(MdiParent, frmMainSolved).TreeView1.Nodes(0).Nodes(2).Nodes(count).Text = Text
                Exit For
            End If
        Next
        UpdatePage()
    End Sub

    ''' <summary>
    ''' Removes this page's node from the tree, then lets the parent update its main panel.
    ''' </summary>
    Private Sub frmPracticeTest_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Dim count As Integer
        CType(MdiParent, frmMainSolved).TestPanel.Visible = False ' Mono raises no Deactivate for a page that closes
        For count = 0 To CType(MdiParent, frmMainSolved).TreeView1.Nodes(0).Nodes(2).GetNodeCount(False)
            Dim checkNode As TreeNode
            checkNode = CType(MdiParent, frmMainSolved).TreeView1.Nodes(0).Nodes(2).Nodes(count)
            If checkNode.Tag = Tag Then
                CType(MdiParent, frmMainSolved).TreeView1.Nodes(0).Nodes(2).Nodes.Remove(checkNode)
                Exit For
            End If
        Next
        CType(MdiParent, frmMainSolved).CheckMainPanel()
    End Sub

    ''' <summary>
    ''' Shows the parent's shared test toolbar and sets its buttons to this page's own state,
    ''' because several pages share them.
    ''' </summary>
    Private Sub frmPracticeTest_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        With CType(MdiParent, frmMainSolved)
            .TestPanel.Dock = DockStyle.Fill
            .TestPanel.Visible = True
        End With
        CType(MdiParent, frmMainSolved).MultipleChoiceButton.Enabled = IsPTEnabled
        CType(MdiParent, frmMainSolved).PrintTestButton.Enabled = IsPTEnabled
        MenuItem8.Enabled = IsPTEnabled
        MenuItem9.Enabled = IsPTEnabled
        ' An empty saved text means this is the first activation, so the starting guide message is
        ' shown.
        If LastWizText <> "" Then
            WizText = LastWizText
            WizHelp = LastWizHelp
            WizExtraSteps = LastWizExtraSteps
        Else
            SetWizText("To create a test, you must first select one or more subjects by clicking <C><I>" & Color.FromArgb(3, 33, 138).ToArgb() & "<i>Subject<c> on the toolbar.", "Taking_a_Test.htm")
        End If
        AutoScroll = True
    End Sub

    ''' <summary>
    ''' Hides the shared panel and saves the current guide text so Activated can restore it.
    ''' </summary>
    Private Sub frmPracticeTest_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        CType(MdiParent, frmMainSolved).TestPanel.Visible = False
        LastWizText = WizText
        LastWizHelp = WizHelp
        LastWizExtraSteps = WizExtraSteps
        AutoScroll = False
    End Sub

    Private Sub PaperImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PaperImage.Click
        WoodImage.Focus()
    End Sub

    ''' <summary>
    ''' Builds a three-line default header (product line, test title and today's date) and opens the
    ''' print options dialog with PrintWhat "PT".
    ''' </summary>
    Sub PrintIt()
        Dim newPrint As New frmPrint
        PrintHeader = "Galmevex - " + ProductInfo.exeName
        PrintHeader += Chr(13) + Chr(10) + Text
        PrintHeader += Chr(13) + Chr(10) + Date.Today
        newPrint.Owner = Me
        newPrint.PrintWhat = "PT"
        newPrint.TextBox1.Text = PrintHeader
        newPrint.CheckBox3.Checked = PrintDiffNum
        newPrint.ShowDialog()
    End Sub
    Sub DoPrint()
        GlobalPrintIt(PrintDocument1)
    End Sub
    Sub PrintPreview()
        GlobalPrintPreview(PrintDocument1)
    End Sub
    Sub PageSetup()
        GlobalPageSetup(PrintDocument1)
    End Sub

    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        GlobalBeginPrint()
    End Sub

    Private Sub PrintDocument1_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.EndPrint
        GlobalEndPrint()
    End Sub

    ''' <summary>
    ''' Prints the row list as text: a numbered title for each row, then the count and difficulty
    ''' when PrintDiffNum is set. Rows are separated by a blank line, and the list uses the row
    ''' printer's font and colour.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim count As Integer
        Dim printThis As String = ""
        For count = 0 To TestTopic.Count - 1
            printThis += GetRomNum(count) & ". " & TestTopic(count).Title
            If PrintDiffNum Then printThis += Chr(13) + Chr(10) & "    Number of Problems: " & NumberCombo(count).Text & "<T> <t>Difficulty: " & DifficultyCombo(count).Text
            If count < TestTopic.Count - 1 Then printThis += Chr(13) & Chr(10) & Chr(13) & Chr(10)
        Next
        GlobalPrintPage(sender, e, newfPrint.Font, newfPrint.ForeColor, printThis, Nothing, PrintHeader, PrintHeaderFirstPageOnly, PrintFooter, False)
    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        CType(MdiParent, frmMainSolved).ShowOptions(3)
    End Sub

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        MakeTest(2)
    End Sub

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        MakeTest(1)
    End Sub
    ''' <summary>
    ''' Same centring rule as the Load handler, to be called after the form is resized.
    ''' </summary>
    Public Sub CenterPage()
        PaperImage.Location = New Point(Math.Max(0, (Width - PaperImage.Width) / 2 - 13), 16)
    End Sub
End Class
