' Saves and loads the MDI pages of a notebook as a single text file, and keeps the main window in
' step with its pages. SaveNotebook writes one file: the product name on the first line, then the
' tree's notebook and section names, then four marked sections. Each page takes one line in its
' section, and its fields are joined by "<<SEP>>". OpenNotebook splits that layout back apart and
' rebuilds each page through LoadFormSub and AddNodeExplorer. The shared IsEditing flag lets code
' set TextBox4 without TextBox4_TextChanged rewriting the text or passing it on to the active
' page.
Imports System.Drawing.Imaging
Imports FlatComboBox
Imports Lybra.Forms.Controls
Imports LybraVb
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class frmMainSolved
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code"

#End Region


    Private Sub SaveNotebook()
        ' Stays 0 until FreeFile hands out a handle, and goes back to 0 after a normal close, so
        ' the Catch block only closes a file that is still open.
        Dim File As Integer = 0
        Try
            SaveFileDialog1.Filter = "Galmevex Notebook Files (.bgx)|*.bgx"
            SaveFileDialog1.DefaultExt = "bgx"
            SaveFileDialog1.Title = "Save Galmevex Notebook"
            SaveFileDialog1.InitialDirectory = VB6.GetPath() & "\Notebooks"
            ' The notebook's root tree node supplies the suggested file name, and the chosen name
            ' is written back to that node below.
            SaveFileDialog1.FileName = TreeView1.Nodes(0).Text
            Dim nReturnValue As Windows.Forms.DialogResult = SaveFileDialog1.ShowDialog
            If nReturnValue = Windows.Forms.DialogResult.OK Then
                Cursor = Cursors.WaitCursor
                TreeView1.Nodes(0).Text = IO.Path.GetFileName(SaveFileDialog1.FileName).Replace(".bgx", "") ' Mono writes the path with "/"
                File = FreeFile()
                FileOpen(File, SaveFileDialog1.FileName, OpenMode.Output)
                Dim ProblemString As String = ""
                Dim GraphString As String = ""
                Dim TestString As String = ""
                Dim DocString As String = ""
                Dim ChildIndex As Integer
                For ChildIndex = 0 To MdiChildren.Length - 1
                    ' Each child's Tag prefix chooses which of the four section strings it joins;
                    ' a child whose Tag matches none of the prefixes is not saved.
                    If MdiChildren(ChildIndex).Tag.StartsWith("Problem") Then
                        ' Pages of one kind are separated by CRLF, so each page ends up on its own
                        ' line, which is what OpenNotebook splits on.
                        If ProblemString <> "" Then
                            ProblemString = ProblemString & vbCrLf
                        End If
                        ProblemString = ProblemString & MdiChildren(ChildIndex).Text & "<<SEP>>"
                        ProblemString = ProblemString & CType(MdiChildren(ChildIndex), frmPaper).BuildStr & "<<SEP>>"
                        ProblemString = ProblemString & CType(MdiChildren(ChildIndex), frmPaper).DropDownIndex
                        ' Geometry builds extend the problem line to title, BuildStr, dropdown
                        ' index, draw-surface visibility, one field per drawn object, then the
                        ' Given list and the Prove list.
                        If ProductInfo.isGeometry Then
                            ProblemString = ProblemString & "<<SEP>>" & CType(MdiChildren(ChildIndex), frmPaper).DrawSurface.Visible & "<<SEP>>"
                            Dim p As Integer
                            ' Each object becomes fields joined by ";;;": the points, the point
                            ' labels, WithinSegment, NoDraw, Type, Shape, Radius and OnCircle.
                            ' Within the points, labels and OnCircle fields the items are joined
                            ' by ":". For example, two points and two labels give
                            ' "10,20:30,40;;;A:B;;;" followed by the remaining fields.
                            For p = 0 To CType(MdiChildren(ChildIndex), frmPaper).AllObjects.Count - 1
                                Dim thePoints As System.Drawing.Point() = CType(MdiChildren(ChildIndex), frmPaper).AllObjects(p).Point
                                Dim i As Integer
                                For i = 0 To thePoints.Length - 1
                                    ProblemString = ProblemString & thePoints(i).X & "," & thePoints(i).Y
                                    If i < thePoints.Length - 1 Then
                                        ProblemString = ProblemString & ":"
                                    End If
                                Next
                                ProblemString = ProblemString & ";;;"
                                Dim thePointLabels As String() = CType(MdiChildren(ChildIndex), frmPaper).AllObjects(p).PointLabel
                                For i = 0 To thePointLabels.Length - 1
                                    ProblemString = ProblemString & thePointLabels(i)
                                    If i < thePointLabels.Length - 1 Then
                                        ProblemString = ProblemString & ":"
                                    End If
                                Next
                                ProblemString = ProblemString & ";;;"
                                ProblemString = ProblemString & CType(MdiChildren(ChildIndex), frmPaper).AllObjects(p).WithinSegment & ";;;"
                                ProblemString = ProblemString & CType(MdiChildren(ChildIndex), frmPaper).AllObjects(p).NoDraw & ";;;"
                                ProblemString = ProblemString & CType(MdiChildren(ChildIndex), frmPaper).AllObjects(p).Type & ";;;"
                                ProblemString = ProblemString & CType(MdiChildren(ChildIndex), frmPaper).AllObjects(p).Shape & ";;;"
                                ProblemString = ProblemString & CType(MdiChildren(ChildIndex), frmPaper).AllObjects(p).Radius & ";;;"
                                Dim thePointOnCircle As String() = CType(MdiChildren(ChildIndex), frmPaper).AllObjects(p).OnCircle
                                For i = 0 To thePointOnCircle.Length - 1
                                    ProblemString = ProblemString & thePointOnCircle(i)
                                    If i < thePointOnCircle.Length - 1 Then
                                        ProblemString = ProblemString & ":"
                                    End If
                                Next
                                ' "<<SEP>>" goes only between objects, and the one after the loop
                                ' closes the object run, so OpenNotebook can find Given and Prove
                                ' as the last two fields.
                                If p < CType(MdiChildren(ChildIndex), frmPaper).AllObjects.Count - 1 Then
                                    ProblemString = ProblemString & "<<SEP>>"
                                End If
                            Next
                            ProblemString = ProblemString & "<<SEP>>"
                            Dim p2 As Integer
                            For p2 = 0 To CType(MdiChildren(ChildIndex), frmPaper).GivenCommaList.Items.Count - 1
                                ProblemString = ProblemString & CType(MdiChildren(ChildIndex), frmPaper).GivenCommaList.Items.Item(p2)
                                If p2 < CType(MdiChildren(ChildIndex), frmPaper).GivenCommaList.Items.Count - 1 Then
                                    ProblemString = ProblemString & ":"
                                End If
                            Next
                            ProblemString = ProblemString & "<<SEP>>"
                            For p2 = 0 To CType(MdiChildren(ChildIndex), frmPaper).ProveCommaList.Items.Count - 1
                                ProblemString = ProblemString & CType(MdiChildren(ChildIndex), frmPaper).ProveCommaList.Items.Item(p2)
                                If p2 < CType(MdiChildren(ChildIndex), frmPaper).ProveCommaList.Items.Count - 1 Then
                                    ProblemString = ProblemString & ":"
                                End If
                            Next
                        End If
                    ElseIf MdiChildren(ChildIndex).Tag.StartsWith("Graph") Then
                        If GraphString <> "" Then
                            GraphString = GraphString & vbCrLf
                        End If
                        GraphString = GraphString & MdiChildren(ChildIndex).Text & "<<SEP>>"
                        Dim i As Integer
                        For i = 0 To CType(MdiChildren(ChildIndex), frmGraph).ProbCount - 1
                            GraphString = GraphString & CType(MdiChildren(ChildIndex), frmGraph).NewPic(i).Text
                            If i < CType(MdiChildren(ChildIndex), frmGraph).ProbCount - 1 Then
                                GraphString = GraphString & "<<SEP>>"
                            End If
                        Next
                    ElseIf MdiChildren(ChildIndex).Tag.StartsWith("Test") Then
                        If TestString <> "" Then
                            TestString = TestString & vbCrLf
                        End If
                        TestString = TestString & MdiChildren(ChildIndex).Text & "<<SEP>>"
                        Dim i As Integer
                        ' Each topic is written as its id, the number combo index and the
                        ' difficulty combo index, joined by ";;". For example, topic 7 with
                        ' indexes 2 and 1 becomes "7;;2;;1".
                        For i = 0 To CType(MdiChildren(ChildIndex), frmPracticeTest).TestTopic.Count - 1
                            TestString = TestString & CType(MdiChildren(ChildIndex), frmPracticeTest).TestTopic(i).id & ";;" & CType(MdiChildren(ChildIndex), frmPracticeTest).NumberCombo(i).SelectedIndex & ";;" & CType(MdiChildren(ChildIndex), frmPracticeTest).DifficultyCombo(i).SelectedIndex
                            If i < CType(MdiChildren(ChildIndex), frmPracticeTest).TestTopic.Count - 1 Then
                                TestString = TestString & "<<SEP>>"
                            End If
                        Next
                    ElseIf MdiChildren(ChildIndex).Tag.StartsWith("Document") Then
                        If DocString <> "" Then
                            DocString = DocString & vbCrLf
                        End If
                        DocString = DocString & MdiChildren(ChildIndex).Text & "<<SEP>>"
                        ' CRLF is first turned into LF, so both CRLF and a lone LF end up as the
                        ' single "<VBCRLF>" marker, keeping the whole document on one line of the
                        ' file.
                        DocString = DocString & CType(MdiChildren(ChildIndex), frmMathWord).TextBox1.Text.Replace(vbCrLf, vbLf).Replace(vbLf, "<VBCRLF>")
                    End If
                Next
                ' The header line ends with a trailing "<<SEP>>". On load, splitting it therefore
                ' gives six items, and only the first five are used.
                Dim str As String = ProductInfo.exeName & vbCrLf & TreeView1.Nodes(0).Text & "<<SEP>>" & TreeView1.Nodes(0).Nodes(0).Text & "<<SEP>>" & _
                TreeView1.Nodes(0).Nodes(1).Text & "<<SEP>>" & TreeView1.Nodes(0).Nodes(2).Text & "<<SEP>>" & TreeView1.Nodes(0).Nodes(3).Text & "<<SEP>>" & vbCrLf & "/*/Problems/*/" & vbCrLf
                If ProblemString <> "" Then
                    str = str & ProblemString & vbCrLf
                End If
                str = str & "/*/Graphs/*/" & vbCrLf
                If GraphString <> "" Then
                    str = str & GraphString & vbCrLf
                End If
                str = str & "/*/Tests/*/" & vbCrLf
                If TestString <> "" Then
                    str = str & TestString & vbCrLf
                End If
                ' No CRLF follows the Documents marker unless documents follow it, so the file
                ' ends either with the marker or with the last document line.
                str = str & "/*/Documents/*/"
                If DocString <> "" Then
                    str = str & vbCrLf & DocString
                End If
                ' The whole file is written with a single Print call once every section string has
                ' been built, so an exception raised earlier leaves nothing written through this
                ' handle.
                Print(File, str)
                FileClose(File)
                File = 0
            End If
        Catch ex As Exception
            ' The nested Try keeps a failure while closing from hiding the error message shown
            ' next.
            If File <> 0 Then
                Try
                    FileClose(File)
                Catch
                End Try
            End If
            FMsgBox("An error occurred while saving the Galmevex Notebook.", MsgBoxStyle.OkOnly, "", 2, False)
        End Try
        ' Runs after both success and failure, which resets the wait cursor set above; it also
        ' runs when the dialog was cancelled.
        Cursor = Cursors.Default
    End Sub

    Private Sub MenuItem54_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem54.Click
        ' Closes only the active child, and throws if no child is active.
        ActiveMdiChild.Close()
    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        OpenNotebook()
    End Sub

    Private Sub OpenButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenButton.Click
        ' Repaints the button before the dialog and the load take over the UI thread.
        OpenButton.Refresh()
        OpenNotebook()
    End Sub

    ''' <summary>
    ''' When GetLocation is given, the dialog is skipped and that path is opened directly.
    ''' </summary>
    Private Sub OpenNotebook(Optional ByVal GetLocation As String = "")
        Try
            Dim FileLocation As Windows.Forms.DialogResult
            If GetLocation = "" Then
                OpenFileDialog1.Filter = "Galmevex Notebook Files (.bgx)|*.bgx"
                OpenFileDialog1.DefaultExt = "bgx"
                OpenFileDialog1.Title = "Open Galmevex Notebook"
                OpenFileDialog1.InitialDirectory = VB6.GetPath() & "\Notebooks"
                FileLocation = OpenFileDialog1.ShowDialog
            Else
                OpenFileDialog1.FileName = GetLocation
            End If
            ' When GetLocation is set, FileLocation keeps its default value, so the GetLocation
            ' test alone lets the load go ahead.
            If FileLocation = Windows.Forms.DialogResult.OK Or GetLocation <> "" Then
                Cursor = Cursors.WaitCursor
                If MdiChildren.Length > 0 Then
                    If FMsgBox("A notebook is currently open.  Would you like to close this notebook and open the saved one?", MsgBoxStyle.YesNo, "Open Notebook", 1, False) = MsgBoxResult.No Then
                        ' Exit Try skips the load but still reaches the cursor reset after End
                        ' Try.
                        Exit Try
                    End If
                End If
                Dim File As Integer = FreeFile()
                FileOpen(File, OpenFileDialog1.FileName, OpenMode.Input)
                ' Reads the whole file into one string using its length from LOF, then splits it
                ' on CRLF, matching the separator SaveNotebook writes between lines.
                Dim str As String = InputString(File, CInt(LOF(File)))
                Dim Lines() As String = Split(str, vbCrLf)
                FileClose(File)
                ' The first line is checked before CloseAllWindows is called, so opening a file
                ' that fails this check leaves the current notebook untouched.
                If Lines(0) <> ProductInfo.exeName Then
                    FMsgBox("This does not appear to be a valid " & ProductInfo.exeName & " Notebook.", MsgBoxStyle.OkOnly, "", 1, False)
                    Exit Try
                End If
                CloseAllWindows()
                ' Items 0 to 4 are the notebook name and the four section names written by
                ' SaveNotebook.
                Dim NameArray() As String = Split(Lines(1), "<<SEP>>")
                TreeView1.Nodes(0).Text = NameArray(0)
                TreeView1.Nodes(0).Nodes(0).Text = NameArray(1)
                TreeView1.Nodes(0).Nodes(1).Text = NameArray(2)
                TreeView1.Nodes(0).Nodes(2).Text = NameArray(3)
                TreeView1.Nodes(0).Nodes(3).Text = NameArray(4)
                ' Holds -1 until the first section marker is read, so any line before it creates
                ' no page. A marker line switches the kind of page built from the lines after it.
                Dim ObjectType As Integer = -1
                Dim i As Integer
                For i = 2 To Lines.Length - 1
                    If Lines(i) = "/*/Problems/*/" Then
                        ObjectType = 0
                    ElseIf Lines(i) = "/*/Graphs/*/" Then
                        ObjectType = 1
                    ElseIf Lines(i) = "/*/Tests/*/" Then
                        ObjectType = 2
                    ElseIf Lines(i) = "/*/Documents/*/" Then
                        ObjectType = 3
                    Else
                        If ObjectType = 0 Then
                            Dim ProblemArray() As String = Split(Lines(i), "<<SEP>>")
                            ' LoadFormSub adds the new child, and each block below then reaches it
                            ' as the last element of MdiChildren.
                            LoadFormSub(New frmPaper, True, "Problem", 0, False)
                            AddNodeExplorer(0, 6, 7, "Problem", ProblemArray(0))
                            CType(MdiChildren(MdiChildren.Length - 1), frmPaper).Text = ProblemArray(0)
                            CType(MdiChildren(MdiChildren.Length - 1), frmPaper).BuildStr = ProblemArray(1)
                            ' With IsEditing set, the TextBox4_TextChanged handler ignores the
                            ' following Text assignment, so the saved BuildStr is not cleaned up
                            ' or pushed into the page again.
                            IsEditing = True
                            TextBox4.Text = ProblemArray(1)
                            TextBox4.SelectionStart = TextBox4.Text.Length
                            CType(MdiChildren(MdiChildren.Length - 1), frmPaper).PointerLocation = TextBox4.SelectionStart
                            PopulateSubjects(False)
                            If UserChoice1.Items.Count > 0 Then
                                ' An index outside the rebuilt list falls back to 0. For example,
                                ' with 3 subjects and a saved index of 5, the first subject is
                                ' selected.
                                If UserChoice1.Items.Count <= CDbl(ProblemArray(2)) Then
                                    UserChoice1.SelectedIndex = 0
                                Else
                                    UserChoice1.SelectedIndex = CInt(ProblemArray(2))
                                End If
                            End If
                            IsEditing = False
                            TextBox4.Focus()
                            ' The fields follow SaveNotebook's layout: item 3 is visibility, then
                            ' the objects, then Given and Prove last. For example, two objects
                            ' give 8 items: objects at 4 and 5, Given at 6 and Prove at 7, so j
                            ' runs from 4 to 5.
                            If ProblemArray.Length > 3 And ProductInfo.isGeometry Then
                                If ProblemArray(3) = "True" Then
                                    CType(MdiChildren(MdiChildren.Length - 1), frmPaper).SwitchToDraw(True)
                                End If
                                If ProblemArray(4) <> "" Then
                                    Dim j As Integer
                                    For j = 4 To ProblemArray.Length - 3
                                        CType(MdiChildren(MdiChildren.Length - 1), frmPaper).LoadDrawString(ProblemArray(j))
                                    Next
                                    CType(MdiChildren(MdiChildren.Length - 1), frmPaper).LoadGiven(ProblemArray(ProblemArray.Length - 2))
                                    CType(MdiChildren(MdiChildren.Length - 1), frmPaper).LoadProve(ProblemArray(ProblemArray.Length - 1))
                                    ' Runs after all objects and lists are loaded, once the page
                                    ' has been rebuilt.
                                    CType(MdiChildren(MdiChildren.Length - 1), frmPaper).UndoRedoClean()
                                End If
                            End If
                            ' The page takes the focus before the next window is made, so the input box's
                            ' LostFocus greys this page: Mono makes a new window active before its Load.
                            CType(MdiChildren(MdiChildren.Length - 1), frmPaper).Focus()
                        ElseIf ObjectType = 1 Then
                            Dim GraphArray() As String = Split(Lines(i), "<<SEP>>")
                            LoadFormSub(New frmGraph, True, "Graph", 1, False)
                            AddNodeExplorer(1, 8, 9, "Graph", GraphArray(0))
                            CType(MdiChildren(MdiChildren.Length - 1), frmGraph).Text = (GraphArray(0))
                            Dim j As Integer
                            ' GraphArray(j) fills NewPic(j - 1), because item 0 is the title.
                            ' CurrentProb is set before UpdateInput so the input goes to that
                            ' entry. An entry containing a comma also turns on ShowIntPoints for
                            ' it.
                            For j = 1 To GraphArray.Length - 1
                                CType(MdiChildren(MdiChildren.Length - 1), frmGraph).NewPic(j - 1).Text = (GraphArray(j))
                                CType(MdiChildren(MdiChildren.Length - 1), frmGraph).CurrentProb = j - 1
                                If GraphArray(j).IndexOf(",") > -1 Then
                                    CType(MdiChildren(MdiChildren.Length - 1), frmGraph).ShowIntPoints(j - 1) = True
                                End If
                                CType(MdiChildren(MdiChildren.Length - 1), frmGraph).UpdateInput(GraphArray(j), True)
                            Next
                            ' The graph is drawn once, after every entry has been filled.
                            CType(MdiChildren(MdiChildren.Length - 1), frmGraph).CreateGraph(False)
                        ElseIf ObjectType = 2 Then
                            Dim TestArray() As String = Split(Lines(i), "<<SEP>>")
                            LoadFormSub(New frmPracticeTest, True, "Test", 2, False)
                            AddNodeExplorer(2, 10, 11, "Test", TestArray(0))
                            CType(MdiChildren(MdiChildren.Length - 1), frmPracticeTest).Text = (TestArray(0))
                            Dim j As Integer
                            For j = 1 To TestArray.Length - 1
                                Dim TestArray2() As String = Split(TestArray(j), ";;")
                                ' A test saved with no topics produces an empty item after the
                                ' title. This check skips it, so no row is built from blank
                                ' numbers.
                                If TestArray2(0).Trim <> "" Then
                                    CType(MdiChildren(MdiChildren.Length - 1), frmPracticeTest).CreateNewRow(CInt(TestArray2(0)), CInt(TestArray2(1)), CInt(TestArray2(2)))
                                End If
                            Next
                        ElseIf ObjectType = 3 Then
                            Dim DocArray() As String = Split(Lines(i), "<<SEP>>")
                            LoadFormSub(New frmMathWord, True, "Document", 3, False)
                            AddNodeExplorer(3, 12, 13, "Document", DocArray(0))
                            CType(MdiChildren(MdiChildren.Length - 1), frmMathWord).Text = (DocArray(0))
                            ' Turns each "<VBCRLF>" marker back into CRLF, which undoes the
                            ' encoding done in SaveNotebook.
                            CType(MdiChildren(MdiChildren.Length - 1), frmMathWord).TextBox1.Text = DocArray(1).Replace("<VBCRLF>", vbCrLf)
                        End If
                        ' Repaints after each loaded line so the pages show as they are built.
                        Me.Refresh()
                    End If
                Next
            End If
        Catch ex As Exception
            ' Any failure lands here, including a missing field or a failed number conversion.
            ' Pages already created before the failure stay open.
            FMsgBox("An error occurred while opening the Galmevex Notebook.", MsgBoxStyle.OkOnly, "", 2, False)
        End Try
        Cursor = Cursors.Default
    End Sub

    Public Sub CheckMainPanel()
        ' When exactly one child remains, the main panel is hidden, the page-related buttons and
        ' menu items are disabled, and the wizard text fields are cleared.
        If MdiChildren.Length = 1 Then
            MainPanel.Visible = False
            PrintButton.Enabled = False
            SaveButton.Enabled = False
            MenuItem8.Enabled = False
            MenuItem54.Enabled = False
            MenuItem36.Enabled = False
            MenuItem24.Enabled = False
            MenuItem9.Enabled = False
            MenuItem15.Enabled = False
            MenuItem2.Enabled = False
            MenuItem10.Enabled = False
            WizText = ""
            WizExtraSteps = ""
            WizHelp = ""
        End If
        ' Mono shows the page behind the closing one without raising its Activated if the page kept a control
        ' it no longer holds the focus in (see TreeView1_AfterSelect).
        For Each page As Form In MdiChildren
            ClearKeptControl(page)
        Next
    End Sub

    ''' <summary>
    ''' Where Mono runs, a page that doesn't hold the focus loses the control it kept: Mono raises no Activated
    ''' when that control takes the focus back, and clears its field itself when another page is chosen.
    ''' </summary>
    Private Sub ClearKeptControl(ByVal page As Form)
        ' Does anything only when the Mono.Runtime type can be found. It then uses reflection to
        ' set ContainerControl's non-public active_control field to Nothing on a page that does
        ' not contain the focus.
        If Type.GetType("Mono.Runtime") IsNot Nothing AndAlso Not page.ContainsFocus Then GetType(ContainerControl).GetField("active_control", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(page, Nothing)
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Any Tag other than "normal" switches the button back to "normal", so the image
        ' alternates between two images on each tick and the button blinks.
        If StepButton.Tag = "normal" Then
            StepButton.Tag = "bright"
            StepButton.Image = ImageList3.Images(4)
        Else
            StepButton.Tag = "normal"
            StepButton.Image = ImageList3.Images(8)
        End If
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        ' IsEditing blocks both loading code and this handler's own Text assignments from being
        ' processed. Each of those assignments raises TextChanged again.
        If Not IsEditing Then
            ' The code below casts the active child to frmPaper.
            If Not ActiveMdiChild Is Nothing Then
                If TextBox4.Text.IndexOf("&") > -1 Then
                    IsEditing = True
                    ' Keeps the caret in place when ampersands are removed by moving it back by
                    ' the number removed before it. For example, in "a&b&cd" with the caret at 4,
                    ' two are removed, so the text becomes "abcd" with the caret at 2.
                    Dim caret As Integer = TextBox4.SelectionStart
                    Dim before As String = TextBox4.Text.Substring(0, caret)
                    Dim removed As Integer = before.Length - before.Replace("&", "").Length
                    TextBox4.Text = TextBox4.Text.Replace("&", "")
                    TextBox4.SelectionStart = caret - removed
                    IsEditing = False
                End If
                If CType(ActiveMdiChild, frmPaper).newfPrint.allowSpaces = False Then
                    If TextBox4.Text.IndexOf(" ") > -1 Then
                        IsEditing = True
                        ' The caret goes to the first space's position. If CursorInTag reports
                        ' that position as inside an "M" tag, every space becomes a comma and the
                        ' caret moves one step further, past the comma. Otherwise every space is
                        ' removed. For example, "ab cd" outside a tag becomes "abcd" with the
                        ' caret at 2.
                        Dim same As Integer = TextBox4.Text.IndexOf(" ")
                        If CType(ActiveMdiChild, frmPaper).newfPrint.CursorInTag(TextBox4.Text, TextBox4.Text.IndexOf(" "), True, "M") = True Then
                            same += 1
                            TextBox4.Text = TextBox4.Text.Replace(" ", ",")
                        Else
                            TextBox4.Text = TextBox4.Text.Replace(" ", "")
                        End If
                        TextBox4.SelectionStart = same
                        IsEditing = False
                    End If
                End If
                ' The bracket handlers run for fifteen tag letters, and only when the page's
                ' BuildStr contains both "[" and "]".
                If CType(ActiveMdiChild, frmPaper).BuildStr.IndexOf("[") > -1 And CType(ActiveMdiChild, frmPaper).BuildStr.IndexOf("]") > -1 Then
                    HandleBracketUpdate("M")
                    HandleBracketUpdate("L")
                    HandleBracketUpdate("S")
                    HandleBracketUpdate("I")
                    HandleBracketUpdate("T")
                    HandleBracketUpdate("W")
                    HandleBracketUpdate("F")
                    HandleBracketUpdate("R")
                    HandleBracketUpdate("N")
                    HandleBracketUpdate("A")
                    HandleBracketUpdate("V")
                    HandleBracketUpdate("P")
                    HandleBracketUpdate("B")
                    HandleBracketUpdate("C")
                    HandleBracketUpdate("G")
                End If
                ' The page receives the text only after the ampersand, space and bracket cleanup,
                ' together with the caret position. UndoRedoUpdate is called after that.
                CType(ActiveMdiChild, frmPaper).UpdateInput(TextBox4.Text, TextBox4.SelectionStart, True, False, True)
                CType(ActiveMdiChild, frmPaper).UndoRedoUpdate()
            End If
        End If
    End Sub

End Class
