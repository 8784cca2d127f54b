' Toolbar, menu and panel handlers of the main MDI window, most of which pass a command straight
' to the active child page, cast to the page type that the button belongs to (frmPaper, frmGraph,
' frmMathWord or frmPracticeTest). Each EnabledChanged handler swaps the button's picture between
' an enabled and a disabled image in ImageList3. ShowOptions and CenterAll choose the page type
' from the prefix of the form's Tag ("Problem", "Graph", "Test", "Document"). Help, web and update
' commands open a frmBrowser window through LaunchWebsite. While the program runs, an
' Application.Idle handler copies menu states into the maximized page's menu bar, and on close the
' global settings and menu check marks are written to regKey.
Imports System.Drawing.Printing
Imports Microsoft.Win32

Imports Microsoft.VisualBasic.Compatibility

Partial Public Class frmMainSolved
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The button's caption decides the action. "Sign In" and "Sign Out" are the only captions
    ''' handled, so any other text makes the click do nothing.
    ''' </summary>
    Private Sub LoginButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LoginButton.Click
        LoginButton.Refresh()

        If LoginButton.Text = "Sign In" Then
            LoadSignIn()
        ElseIf LoginButton.Text = "Sign Out" Then
            LoadSignOut()
            ' The message is built before CurrentUser is cleared on the next line, so it still
            ' names the user who signed out. Swapping the two lines would show an empty name.
            FMsgBox(CurrentUser & " has signed out successfully.", MsgBoxStyle.OKOnly, "Sign Out", WaitLength.Long, False)
            CurrentUser = ""
        End If
    End Sub

    Private Sub ExampleButton_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExampleButton.EnabledChanged
        ' ImageList3 slots 15 and 16 also serve SubjectButton, so both buttons show the same
        ' enabled and disabled pictures.
        If ExampleButton.Enabled = True Then
            ExampleButton.Image = ImageList3.Images(15)
        Else
            ExampleButton.Image = ImageList3.Images(16)
        End If
    End Sub

    ''' <summary>
    ''' Like every handler below that casts ActiveMdiChild, this one assumes the active child is of
    ''' the cast type. The cast fails if a different page type is active, and the call fails if no
    ''' page is open.
    ''' </summary>
    Private Sub AnswerButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AnswerButton.Click
        AnswerButton.Refresh()
        ' TextBox4 holds the problem text that ShowOptions later passes to UpdateInput. Focus is
        ' returned to it before the page solves.
        TextBox4.Focus()
        CType(ActiveMdiChild, frmPaper).SolveProblem()
    End Sub

    Private Sub AnswerButton_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AnswerButton.EnabledChanged
        If AnswerButton.Enabled = True Then
            AnswerButton.Image = ImageList3.Images(2)
        Else
            AnswerButton.Image = ImageList3.Images(3)
        End If
    End Sub

    Private Sub ExampleButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExampleButton.Click
        ExampleButton.Refresh()
        CType(ActiveMdiChild, frmPaper).ExampleProblem()
    End Sub

    Private Sub ExampleButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExampleButton2.Click
        ExampleButton2.Refresh()
        ' ExampleButton2 belongs to the graph toolbar. The same method name is called here on
        ' frmGraph rather than on frmPaper.
        CType(ActiveMdiChild, frmGraph).ExampleProblem()
    End Sub

    ''' <summary>
    ''' Step, undo, redo and zoom act on MouseUp instead of Click. MouseUp is raised for any mouse
    ''' button, right or middle included, and is not raised when the button is pressed from the
    ''' keyboard.
    ''' </summary>
    Private Sub StepButton_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles StepButton.MouseUp
        StepButton.Refresh()
        CType(ActiveMdiChild, frmPaper).nextStep()
    End Sub

    Private Sub StepButton_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles StepButton.EnabledChanged
        If StepButton.Enabled = True Then
            StepButton.Image = ImageList3.Images(4)
        Else
            StepButton.Image = ImageList3.Images(5)
        End If
    End Sub

    Private Sub EraseButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EraseButton.Click
        EraseButton.Refresh()
        CType(ActiveMdiChild, frmPaper).EraseProblem()
    End Sub

    Private Sub GraphButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GraphButton2.Click
        GraphButton2.Refresh()
        CType(ActiveMdiChild, frmPaper).GraphProblem()
    End Sub

    Private Sub GraphButton2_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GraphButton2.EnabledChanged
        If GraphButton2.Enabled = True Then
            GraphButton2.Image = ImageList3.Images(6)
        Else
            GraphButton2.Image = ImageList3.Images(7)
        End If
    End Sub

    Private Sub UndoButton2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles UndoButton2.MouseUp
        UndoButton2.Refresh()
        CType(ActiveMdiChild, frmPaper).UndoWord()
    End Sub

    Private Sub RedoButton2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RedoButton2.MouseUp
        RedoButton2.Refresh()
        CType(ActiveMdiChild, frmPaper).RedoWord()
    End Sub

    ''' <summary>
    ''' The problem-page undo and redo buttons use the same slots (9/10 and 11/12) as the
    ''' document-page UndoButton and RedoButton further down.
    ''' </summary>
    Private Sub UndoButton2_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UndoButton2.EnabledChanged
        If UndoButton2.Enabled = True Then
            UndoButton2.Image = ImageList3.Images(9)
        Else
            UndoButton2.Image = ImageList3.Images(10)
        End If

    End Sub

    Private Sub RedoButton2_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RedoButton2.EnabledChanged
        If RedoButton2.Enabled = True Then
            RedoButton2.Image = ImageList3.Images(11)
        Else
            RedoButton2.Image = ImageList3.Images(12)
        End If

    End Sub

    Private Sub EditButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditButton.Click
        EditButton.Refresh()
        ' Both flags are passed as True. Their meaning lies inside frmMathWord.EditPaper.
        CType(ActiveMdiChild, frmMathWord).EditPaper(True, True)
    End Sub

    Private Sub UndoButton_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles UndoButton.MouseUp
        UndoButton.Refresh()
        CType(ActiveMdiChild, frmMathWord).UndoText()
    End Sub

    Private Sub RedoButton_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RedoButton.MouseUp
        RedoButton.Refresh()
        CType(ActiveMdiChild, frmMathWord).RedoText()
    End Sub

    Private Sub UndoButton_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UndoButton.EnabledChanged
        If UndoButton.Enabled = True Then
            UndoButton.Image = ImageList3.Images(9)
        Else
            UndoButton.Image = ImageList3.Images(10)
        End If

    End Sub

    Private Sub RedoButton_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RedoButton.EnabledChanged
        If RedoButton.Enabled = True Then
            RedoButton.Image = ImageList3.Images(11)
        Else
            RedoButton.Image = ImageList3.Images(12)
        End If

    End Sub

    Private Sub InsertButton2_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles InsertButton2.EnabledChanged
        If InsertButton2.Enabled = True Then
            InsertButton2.Image = ImageList3.Images(0)
        Else
            InsertButton2.Image = ImageList3.Images(1)
        End If
    End Sub

    Private Sub EraseButton2_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EraseButton2.EnabledChanged
        If EraseButton2.Enabled = True Then
            ' When enabled, this button borrows EraseButton's current picture instead of taking
            ' one from the image list. Only the disabled state uses slot 19.
            EraseButton2.Image = EraseButton.Image
        Else
            EraseButton2.Image = ImageList3.Images(19)
        End If
    End Sub

    Private Sub InsertButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles InsertButton2.Click
        InsertButton2.Refresh()
        CType(ActiveMdiChild, frmMathWord).QuickInsert()
    End Sub

    Private Sub EraseButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EraseButton2.Click
        EraseButton2.Refresh()
        CType(ActiveMdiChild, frmMathWord).EraseAll()
    End Sub

    Private Sub ColorButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColorButton.Click
        ColorButton.Refresh()
        CType(ActiveMdiChild, frmMathWord).SetWordColor()
    End Sub

    ''' <summary>
    ''' Both combo boxes share this handler, and it reads both of them each time, so changing either
    ''' one re-applies the pair. FlatComboBox3 gives the font by index (-1 when nothing is
    ''' selected). FlatComboBox2's text must convert to an Integer size, e.g. "12"; otherwise CInt
    ''' throws.
    ''' </summary>
    Private Sub FlatComboBox2_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlatComboBox2.SelectionChangeCommitted, FlatComboBox3.SelectionChangeCommitted
        CType(ActiveMdiChild, frmMathWord).SetFontNameSize(FlatComboBox3.SelectedIndex, CInt(FlatComboBox2.Text))
    End Sub

    Private Sub CreateTestButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CreateTestButton.Click
        CreateTestButton.Refresh()
        CType(ActiveMdiChild, frmPracticeTest).CreateTest()
    End Sub

    Private Sub MultipleChoiceButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MultipleChoiceButton.Click
        MultipleChoiceButton.Refresh()
        ' The multiple-choice button passes 1 and the print button below passes 2. MakeTest
        ' branches on this number.
        CType(ActiveMdiChild, frmPracticeTest).MakeTest(1)
    End Sub

    Private Sub MultipleChoiceButton_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MultipleChoiceButton.EnabledChanged
        If MultipleChoiceButton.Enabled = True Then
            MultipleChoiceButton.Image = ImageList3.Images(13)
        Else
            MultipleChoiceButton.Image = ImageList3.Images(14)
        End If
    End Sub

    Private Sub PrintTestButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintTestButton.Click
        PrintTestButton.Refresh()
        CType(ActiveMdiChild, frmPracticeTest).MakeTest(2)
    End Sub

    Private Sub PrintTestButton_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintTestButton.EnabledChanged
        If PrintTestButton.Enabled = True Then
            PrintTestButton.Image = ImageList3.Images(17)
        Else
            PrintTestButton.Image = ImageList3.Images(18)
        End If
    End Sub

    Private Sub SubjectButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SubjectButton.Click
        SubjectButton.Refresh()
        CType(ActiveMdiChild, frmPracticeTest).SelectSubject()
    End Sub

    ''' <summary>
    ''' This button shares ImageList3 slots 15 and 16 with ExampleButton.
    ''' </summary>
    Private Sub SubjectButton_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SubjectButton.EnabledChanged
        If SubjectButton.Enabled = True Then
            SubjectButton.Image = ImageList3.Images(15)
        Else
            SubjectButton.Image = ImageList3.Images(16)
        End If
    End Sub

    Private Sub EraseButton3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EraseButton3.Click
        EraseButton3.Refresh()
        CType(ActiveMdiChild, frmPracticeTest).EraseAll()
    End Sub

    Private Sub RefreshButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RefreshButton2.Click
        RefreshButton2.Refresh()
        CType(ActiveMdiChild, frmGraph).CreateGraph(False)
    End Sub

    Private Sub EraseButton4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EraseButton4.Click
        EraseButton4.Refresh()
        CType(ActiveMdiChild, frmGraph).EraseGraph()
    End Sub

    Private Sub ResetButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResetButton.Click
        ResetButton.Refresh()
        CType(ActiveMdiChild, frmGraph).ResetGraph()
    End Sub

    Private Sub InsertButton3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles InsertButton3.Click
        InsertButton3.Refresh()
        ' Focus is moved to the graph page's ProbEntry box only after QuickInsert has run on that
        ' same page, so typing continues in the entry box.
        CType(ActiveMdiChild, frmGraph).QuickInsert()
        CType(ActiveMdiChild, frmGraph).ProbEntry.Focus()
    End Sub

    Private Sub ZoomInButton_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ZoominButton.MouseUp
        ZoominButton.Refresh()
        CType(ActiveMdiChild, frmGraph).ZoomIn()
    End Sub

    Private Sub ZoomOutButton_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ZoomoutButton.MouseUp
        ZoomoutButton.Refresh()
        CType(ActiveMdiChild, frmGraph).ZoomOut(False)
    End Sub

    Private Sub MenuItem48_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem48.Click
        Dim AboutBox As New frmAbout

        With AboutBox
            ' The dialog's existing caption gets a space and the program's exe name appended, e.g.
            ' "About" becomes "About <exeName>".
            .Text = .Text & " " & ProductInfo.exeName
        End With

        AboutBox.ShowDialog()
    End Sub

    Private Sub MenuItem23_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem23.Click
        ShowOptions(1)
    End Sub

    ''' <summary>
    ''' The page-related settings are saved before the dialog opens because frmOptions writes the
    ''' globals directly. Comparing the saved values with the new ones afterwards is the only way to
    ''' tell whether the active problem page must be redrawn.
    ''' </summary>
    Public Sub ShowOptions(ByVal whichOption As Integer)
        Dim PreviousProblemMode As Integer = gProblemMode
        Dim PreviousFontSize As Integer = gProblemFontSize

        Dim OptionsMenu As New frmOptions
        OptionsMenu.WhichOption = whichOption
        OptionsMenu.ShowDialog()

        ' Nothing is applied when the dialog is closed without OK. The pencil's visibility is
        ' re-applied even when no page is open.
        If OptionsMenu.ClickOk = True Then
            ChildPencil.Visible = gShowPencil

            If Not ActiveMdiChild Is Nothing Then
                ' A graph page is always rebuilt after OK, whether or not any graph setting
                ' changed.
                If CType(ActiveMdiChild, Form).Tag.StartsWith("Graph") Then
                    CType(ActiveMdiChild, frmGraph).CreateGraph(False)
                ElseIf CType(ActiveMdiChild, Form).Tag.StartsWith("Problem") Then
                    ' A problem page is only changed while ClickedSolve is False, so a page that
                    ' has already been solved keeps its layout. Mode 1 is paper mode with no
                    ' border on newPic(0); any other value gives a single-line border.
                    If PreviousProblemMode <> gProblemMode And CType(ActiveMdiChild, frmPaper).ClickedSolve = False Then
                        If gProblemMode = 1 Then
                            CType(ActiveMdiChild, frmPaper).PaperMode = True
                            CType(ActiveMdiChild, frmPaper).newPic(0).BorderStyle = BorderStyle.None
                        Else
                            CType(ActiveMdiChild, frmPaper).PaperMode = False
                            CType(ActiveMdiChild, frmPaper).newPic(0).BorderStyle = BorderStyle.FixedSingle
                        End If

                        ' The page is re-rendered from TextBox4's text and caret position so the
                        ' new mode takes effect at once. If the mode and the font size both
                        ' changed, UpdateInput runs twice, once in each block.
                        CType(ActiveMdiChild, frmPaper).UpdateInput(TextBox4.Text, TextBox4.SelectionStart, False, False, False)
                    End If

                    If PreviousFontSize <> gProblemFontSize And CType(ActiveMdiChild, frmPaper).ClickedSolve = False Then
                        ' Font size setting 1 means 14 point and any other value means 12 point,
                        ' both in the GalmevexFont face. For example, changing the setting from 2
                        ' to 1 on an unsolved page makes newfPrint 14 point and re-renders the
                        ' page once.
                        If gProblemFontSize = 1 Then
                            CType(ActiveMdiChild, frmPaper).newfPrint.Font = New Font("GalmevexFont", 14)
                        Else
                            CType(ActiveMdiChild, frmPaper).newfPrint.Font = New Font("GalmevexFont", 12)
                        End If

                        CType(ActiveMdiChild, frmPaper).UpdateInput(TextBox4.Text, TextBox4.SelectionStart, False, False, False)
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub TreeView1_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles TreeView1.AfterLabelEdit
        ' e.Label is Nothing when the edit ends without a change. In that case the tree keeps its
        ' text and no window is renamed.
        If Not e.Label Is Nothing Then
            If e.Label.Trim = "" Then
                ' A blank or all-space label is refused, so the node keeps its old text and the
                ' window title is left as it was.
                e.CancelEdit = True
                Exit Sub
            Else
                ' Tree nodes are linked to page windows by equal Tag values. Only the first window
                ' with a matching Tag is renamed, and if no window matches, only the tree node
                ' shows the new name.
                For i As Integer = 0 To MdiChildren.Length - 1
                    If e.Node.Tag = MdiChildren(i).Tag Then
                        MdiChildren(i).Text = e.Label
                        Exit For
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub MenuItem69_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem69.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            ' The manual is expected at Resources\manual.pdf under the install folder and is shown
            ' in the program's own browser window.
            Dim installPath As String = VB6.GetPath()
            Dim btResources As String = installPath & "\Resources\manual.pdf"

            Dim newBrowse As New frmBrowser
            newBrowse.FlatComboBox6.Text = btResources
            newBrowse.Tag = ProductInfo.exeName & " User Guide"
            newBrowse.NavigateTo(btResources)
            newBrowse.Show()
        Catch ex As Exception
            FMsgBox("An error occurred while launching the manual.", MsgBoxStyle.OKOnly, "Error", WaitLength.Short, False)
        End Try

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub WebButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WebButton.Click
        WebButton.Refresh()
        LaunchWebsite("http://www.mathsolver.example", False, False)
    End Sub

    Private Sub MenuItem79_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem79.Click
        LaunchWebsite("http://www.mathsolver.example", False, False)
    End Sub

    Private Sub MenuItem80_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem80.Click
        ' The product flags are tested in this fixed order and the first True one picks the page.
        ' If none is True, nothing opens.
        If ProductInfo.isAlgebra Then
            LaunchWebsite("http://www.mathsolver.example/algebra.htm", False, False)
        ElseIf ProductInfo.isAlgebra1 Then
            LaunchWebsite("http://www.mathsolver.example/algebra_1.htm", False, False)
        ElseIf ProductInfo.isAlgebra2 Then
            LaunchWebsite("http://www.mathsolver.example/algebra_2.htm", False, False)
        ElseIf ProductInfo.isCollegeAlgebra Then
            LaunchWebsite("http://www.mathsolver.example/college_algebra.htm", False, False)
        ElseIf ProductInfo.isPreCalculus Then
            LaunchWebsite("http://www.mathsolver.example/precalculus.htm", False, False)
        ElseIf ProductInfo.isPreAlgebra Then
            LaunchWebsite("http://www.mathsolver.example/prealgebra.htm", False, False)
        ElseIf ProductInfo.isTrigonometry Then
            LaunchWebsite("http://www.mathsolver.example/trigonometry.htm", False, False)
        ElseIf ProductInfo.isCalculus Then
            LaunchWebsite("http://www.mathsolver.example/calculus.htm", False, False)
        ElseIf ProductInfo.isGeometry Then
            LaunchWebsite("http://www.mathsolver.example/geometry.htm", False, False)
        ElseIf ProductInfo.isBasicMath Then
            LaunchWebsite("http://www.mathsolver.example/basicmath.htm", False, False)
        ElseIf ProductInfo.isLinearAlgebra Then
            LaunchWebsite("http://www.mathsolver.example/linear_algebra.htm", False, False)
        ElseIf ProductInfo.isCalculus1 Then
            LaunchWebsite("http://www.mathsolver.example/calculus_1.htm", False, False)
        ElseIf ProductInfo.isCalculus2 Then
            LaunchWebsite("http://www.mathsolver.example/calculus_2.htm", False, False)
        ElseIf ProductInfo.isCollegeCalculus Then
            LaunchWebsite("http://www.mathsolver.example/college_calculus.htm", False, False)
        ElseIf ProductInfo.isFiniteMath Then
            LaunchWebsite("http://www.mathsolver.example/finite_math.htm", False, False)
        ElseIf ProductInfo.isChemistry Then
            LaunchWebsite("http://www.mathsolver.example/chemistry.htm", False, False)
        ElseIf ProductInfo.isStatistics Then
            LaunchWebsite("http://www.mathsolver.example/statistics.htm", False, False)
        ElseIf ProductInfo.isEconomics Then
            LaunchWebsite("http://www.mathsolver.example/economics.htm", False, False)
        End If
    End Sub

    Private Sub MenuItem83_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem83.Click
        ' Trial builds stop here with a message and never build the update address.
        If IS_TRIAL = True Then
            FMsgBox("This feature is not available in the free trial.", MsgBoxStyle.OKOnly, "Free Trial", WaitLength.Short, False)
        Else
            ' The digits are doubled and sent as the sta value in the query string. CDbl needs the
            ' stripped date text to be purely numeric.
            Dim tStartDate As String
            ' The short date text for the current culture has its slashes, dots and dashes stripped
            ' and is read as a number.
            Dim tDate As String = CStr(Today).Replace("/", "").Replace(".", "").Replace("-", "")
            tStartDate = CStr(CDbl(tDate) * 2)

            ' Each product edition has its own id value in the address. The flags are checked in
            ' the same order as in MenuItem80, and each update address passes CheckingUpdates =
            ' True, so LaunchWebsite does not show the browser's panels.
            If ProductInfo.isAlgebra Then
                LaunchWebsite("http://www.mathsolver.example/updates/default.aspx?id=603952?ver=" & gVersionNumber & "?sta=" & tStartDate, True, False)
            ElseIf ProductInfo.isAlgebra1 Then
                LaunchWebsite("http://www.mathsolver.example/updates/default.aspx?id=693224?ver=" & gVersionNumber & "?sta=" & tStartDate, True, False)
            ElseIf ProductInfo.isAlgebra2 Then
                LaunchWebsite("http://www.mathsolver.example/updates/default.aspx?id=912847?ver=" & gVersionNumber & "?sta=" & tStartDate, True, False)
            ElseIf ProductInfo.isCollegeAlgebra Then
                LaunchWebsite("http://www.mathsolver.example/updates/default.aspx?id=811251?ver=" & gVersionNumber & "?sta=" & tStartDate, True, False)
            ElseIf ProductInfo.isPreCalculus Then
                LaunchWebsite("http://www.mathsolver.example/updates/default.aspx?id=095847?ver=" & gVersionNumber & "?sta=" & tStartDate, True, False)
            ElseIf ProductInfo.isPreAlgebra Then
                LaunchWebsite("http://www.mathsolver.example/updates/default.aspx?id=239173?ver=" & gVersionNumber & "?sta=" & tStartDate, True, False)
            ElseIf ProductInfo.isTrigonometry Then
                LaunchWebsite("http://www.mathsolver.example/updates/default.aspx?id=987922?ver=" & gVersionNumber & "?sta=" & tStartDate, True, False)
            ElseIf ProductInfo.isCalculus Then
                LaunchWebsite("http://www.mathsolver.example/updates/default.aspx?id=196023?ver=" & gVersionNumber & "?sta=" & tStartDate, True, False)
            ElseIf ProductInfo.isGeometry Then
                LaunchWebsite("http://www.mathsolver.example/updates/default.aspx?id=774526?ver=" & gVersionNumber & "?sta=" & tStartDate, True, False)
            ElseIf ProductInfo.isBasicMath Then
                LaunchWebsite("http://www.mathsolver.example/updates/default.aspx?id=310304?ver=" & gVersionNumber & "?sta=" & tStartDate, True, False)
            ElseIf ProductInfo.isLinearAlgebra Then
                LaunchWebsite("http://www.mathsolver.example/updates/default.aspx?id=443976?ver=" & gVersionNumber & "?sta=" & tStartDate, True, False)
            ElseIf ProductInfo.isCalculus1 Then
                LaunchWebsite("http://www.mathsolver.example/updates/default.aspx?id=711427?ver=" & gVersionNumber & "?sta=" & tStartDate, True, False)
            ElseIf ProductInfo.isCalculus2 Then
                LaunchWebsite("http://www.mathsolver.example/updates/default.aspx?id=609091?ver=" & gVersionNumber & "?sta=" & tStartDate, True, False)
            ElseIf ProductInfo.isCollegeCalculus Then
                LaunchWebsite("http://www.mathsolver.example/updates/default.aspx?id=431781?ver=" & gVersionNumber & "?sta=" & tStartDate, True, False)
            ElseIf ProductInfo.isFiniteMath Then
                LaunchWebsite("http://www.mathsolver.example/updates/default.aspx?id=224225?ver=" & gVersionNumber & "?sta=" & tStartDate, True, False)
            ElseIf ProductInfo.isChemistry Then
                LaunchWebsite("http://www.mathsolver.example/updates/default.aspx?id=834344?ver=" & gVersionNumber & "?sta=" & tStartDate, True, False)
            ElseIf ProductInfo.isStatistics Then
                LaunchWebsite("http://www.mathsolver.example/updates/default.aspx?id=581539?ver=" & gVersionNumber & "?sta=" & tStartDate, True, False)
            ElseIf ProductInfo.isEconomics Then
                LaunchWebsite("http://www.mathsolver.example/updates/default.aspx?id=199225?ver=" & gVersionNumber & "?sta=" & tStartDate, True, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' CheckingUpdates and Registering only change how the browser window appears. Both default to
    ''' False, which gives a normal, visible browser with its panels shown.
    ''' </summary>
    Private Sub LaunchWebsite(ByVal getUrl As String, Optional ByVal CheckingUpdates As Boolean = False, Optional ByVal Registering As Boolean = False)
        Me.Cursor = Cursors.WaitCursor

        Dim newBrowse As New frmBrowser
        ' When registering, the browser window is owned by the main form and starts minimized, so
        ' it stays out of the user's way but closes along with its owner.
        If Registering Then
            newBrowse.Owner = Me
            newBrowse.WindowState = FormWindowState.Minimized
        End If

        newBrowse.FlatComboBox6.Text = getUrl
        If Not CheckingUpdates Then
            newBrowse.BrowserPanel.Visible = True
            newBrowse.PanelLoad.Visible = True
        End If

        ' This fixed Tag is given to every browser opened here, unlike the manual window, whose
        ' Tag carries the product name.
        newBrowse.Tag = "Galmevex Browser"
        newBrowse.NavigateTo(getUrl)
        newBrowse.Show()

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub LabelSignIn_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LabelSignIn.LinkClicked
        LoadSignIn()
    End Sub

    ''' <summary>
    ''' CheckPopup runs first so the page's own menu items are brought up to date before their
    ''' Enabled states are copied. Undo and redo follow the toolbar buttons instead. The pairs are
    ''' MenuItem35←MenuItem7, MenuItem30←MenuItem29, MenuItem46←MenuItem30, MenuItem50←MenuItem31
    ''' and MenuItem44←MenuItem6.
    ''' </summary>
    Private Sub MenuItem16_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem16.Popup
        CType(ActiveMdiChild, frmPaper).CheckPopup()
        MenuItem22.Enabled = UndoButton2.Enabled
        MenuItem28.Enabled = RedoButton2.Enabled
        MenuItem35.Enabled = CType(ActiveMdiChild, frmPaper).MenuItem7.Enabled
        MenuItem30.Enabled = CType(ActiveMdiChild, frmPaper).MenuItem29.Enabled
        MenuItem46.Enabled = CType(ActiveMdiChild, frmPaper).MenuItem30.Enabled
        MenuItem50.Enabled = CType(ActiveMdiChild, frmPaper).MenuItem31.Enabled
        MenuItem44.Enabled = CType(ActiveMdiChild, frmPaper).MenuItem6.Enabled
    End Sub

    ''' <summary>
    ''' Mono shows the menu bar of a maximized page from a copy of MainMenu1 that it makes once, when
    ''' the page is first maximized (Windows shows MainMenu1 itself), so later changes to MainMenu1
    ''' did not show. Whenever the program is idle, the copy takes MainMenu1's states again; the first
    ''' item of the copy is the page's own icon menu, and the window list is Mono's own. The copy
    ''' shows only while the page is maximized, so only then is it brought up to date.
    ''' </summary>
    Private Sub ShowMenuChanges(ByVal sender As Object, ByVal e As System.EventArgs)
        If ActiveMdiChild Is Nothing OrElse ActiveMdiChild.WindowState <> FormWindowState.Maximized Then Exit Sub
        ' WindowManager is a non-public Form property, read by reflection. MaximizedMenu is then
        ' resolved by late binding on the returned object, so both names must exist at run time or
        ' this line throws.
        Dim MenuCopy As Menu = GetType(Form).GetProperty("WindowManager", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(ActiveMdiChild).MaximizedMenu
        ' The offset is the number of items the copy holds in front of MainMenu1's items. For
        ' example, if the copy has 9 top-level items and MainMenu1 has 8, the offset is 1 and
        ' MainMenu1 item 0 maps to copy item 1, which skips the page's icon menu.
        CopyMenuStates(MainMenu1, MenuCopy, MenuCopy.MenuItems.Count - MainMenu1.MenuItems.Count)
    End Sub
    ''' <summary>
    ''' Items are matched by position, so the copy must have the same layout as Original from Offset
    ''' on. Submenus are entered with offset 0 because only the top level has extra leading items.
    ''' </summary>
    Private Sub CopyMenuStates(ByVal Original As Menu, ByVal MenuCopy As Menu, ByVal Offset As Integer)
        For Indx As Integer = 0 To Original.MenuItems.Count - 1
            MenuCopy.MenuItems(Indx + Offset).Visible = Original.MenuItems(Indx).Visible
            MenuCopy.MenuItems(Indx + Offset).Enabled = Original.MenuItems(Indx).Enabled
            MenuCopy.MenuItems(Indx + Offset).Checked = Original.MenuItems(Indx).Checked
            ' An MdiList item is not entered, because its child items are the window list that the
            ' copy builds itself and they do not line up with Original's children.
            If Not Original.MenuItems(Indx).MdiList Then CopyMenuStates(Original.MenuItems(Indx), MenuCopy.MenuItems(Indx + Offset), 0)
        Next
    End Sub

    Private Sub MenuItem22_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem22.Click
        CType(ActiveMdiChild, frmPaper).UndoWord()
    End Sub

    Private Sub MenuItem28_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem28.Click
        CType(ActiveMdiChild, frmPaper).RedoWord()
    End Sub

    Private Sub MenuItem30_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem30.Click
        CType(ActiveMdiChild, frmPaper).CopyProblem()
    End Sub

    Private Sub MenuItem46_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem46.Click
        CType(ActiveMdiChild, frmPaper).CopyAnswer()
    End Sub

    Private Sub MenuItem50_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem50.Click
        CType(ActiveMdiChild, frmPaper).CopyAll()
    End Sub

    Private Sub MenuItem44_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem44.Click
        CType(ActiveMdiChild, frmPaper).PasteProblem()
    End Sub

    Private Sub frmMainSolved_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' Detaching the idle handler stops ShowMenuChanges from running against a closed form.
        RemoveHandler Application.Idle, AddressOf ShowMenuChanges
        regKey.SetValue("ShowStepByStep", gShowStepByStep)
        regKey.SetValue("ShowPaperExplanation", gShowPaperExplanation)
        regKey.SetValue("ShowPencil", gShowPencil)
        regKey.SetValue("StepDetail", gStepDetail)
        regKey.SetValue("ExampleDifficulty", gExampleDifficulty)
        regKey.SetValue("RoundVar", gRoundVar)
        regKey.SetValue("ProblemMode", gProblemMode)
        regKey.SetValue("ProblemFontSize", gProblemFontSize)
        regKey.SetValue("AutomaticDrawLabel", gAutomaticDrawLabel)
        regKey.SetValue("ShowAnswerOnly", gShowAnswerOnly)
        regKey.SetValue("GraphInterval", gGraphInterval)
        regKey.SetValue("GraphBackground", gGraphBackground)
        regKey.SetValue("ShowXYAxis", gShowXYAxis)
        regKey.SetValue("ShowQuadrants", gShowQuadrants)
        regKey.SetValue("ShowShadeGraph", gShowShadeGraph)
        regKey.SetValue("LabelGrid", gLabelGrid)
        regKey.SetValue("GridStep", gGridStep)
        ' Color values are stored as their ARGB Integer because the registry has no Color type.
        ' The reader must rebuild them with Color.FromArgb.
        regKey.SetValue("GridColor", gGridColor.ToArgb)
        regKey.SetValue("GraphRoundVar", gGraphRoundVar)
        regKey.SetValue("DataColor", gDataColor.ToArgb)
        regKey.SetValue("LabelGridPoints", gLabelGridPoints)
        regKey.SetValue("ShowRegression", gShowRegression)
        regKey.SetValue("ShowGridScale", gShowGridScale)
        regKey.SetValue("ShowAverageGrid", gShowAverageGrid)
        regKey.SetValue("GraphModeGrid", gGraphModeGrid)
        regKey.SetValue("ShowHorizontalGrid", gShowHorizontalGrid)
        regKey.SetValue("TestDifficulty", gTestDifficulty)
        regKey.SetValue("TestFont", gTestFont)
        regKey.SetValue("TestFontSize", gTestFontSize)
        regKey.SetValue("MCOptions", gMCOptions)
        ' Panel and toolbar visibility is saved from the check marks of their menu items rather
        ' than from globals.
        regKey.SetValue("ShowAssistant", MenuItem5.Checked)
        regKey.SetValue("ShowMainToolbar", MenuItem32.Checked)
        regKey.SetValue("ShowNotebook", MenuItem31.Checked)
        regKey.SetValue("ShowHelpContents", MenuItem34.Checked)
        regKey.SetValue("ShowGlossary", MenuItem38.Checked)
        ' regKey is closed here, so no setting can be written through it after the main form has
        ' closed.
        regKey.Close()
    End Sub

    Private Sub Splitter1_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles Splitter1.SplitterMoved
        CenterAll()
    End Sub

    ''' <summary>
    ''' Each child window's type is chosen by its Tag prefix, and a window whose Tag matches none of
    ''' the four prefixes is not re-centered. The assignments below narrow Form to the page type
    ''' without an explicit cast, so a wrong Tag prefix on a window would throw here.
    ''' </summary>
    Private Sub CenterAll()
        For i As Integer = 0 To MdiChildren.Length - 1
            If MdiChildren(i).Tag.StartsWith("Problem") Then
                Dim Child As frmPaper
                Child = MdiChildren(i)
                Child.CenterPage()
            ElseIf MdiChildren(i).Tag.StartsWith("Graph") Then
                Dim Child As frmGraph
                Child = MdiChildren(i)
                Child.CenterPage()
            ElseIf MdiChildren(i).Tag.StartsWith("Test") Then
                Dim Child As frmPracticeTest
                Child = MdiChildren(i)
                Child.CenterPage()
            ElseIf MdiChildren(i).Tag.StartsWith("Document") Then
                Dim Child As frmMathWord
                Child = MdiChildren(i)
                Child.CenterPage()
            End If
        Next
    End Sub

End Class
