' Handles the main window's commands for adding notebook pages (problem, graph, test, document) as
' MDI children, for signing students in and out, and for showing the explorer, help and glossary
' side panels. Each page is created by LoadFormSub and then listed by AddNodeExplorer: both number
' the new tag from the last node under the same category node, so they must run in that order for
' the page and its node to get the same tag. Selecting a node in TreeView1 activates the open page
' whose Tag equals the node's Tag. Each panel toggle updates its menu check and visibility, then
' re-runs the splitter and docking checks.
Imports System.IO.IsolatedStorage
Imports System.Security
Imports System.Security.Permissions
Imports System.Security.Policy
Imports System.Drawing.Text
Imports Microsoft.Win32
Imports System.Drawing.Drawing2D

Partial Public Class frmMainSolved
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Editing and arrow keys leave the text as typed, so Back or Delete can remove a suggested
    ''' tail without it being filled in again; Enter acts like a double-click on the list; any other
    ''' key runs the autocomplete.
    ''' </summary>
    Private Sub TextBox2_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyUp
        Select Case e.KeyCode
            Case Keys.Back, Keys.Up, Keys.Down, Keys.Right, Keys.Left, Keys.Delete
            Case Keys.Enter
                ListBox1_DoubleClick(sender, e)
            Case Else
                FindInList()
        End Select
    End Sub

    ''' <summary>
    ''' Autocompletes TextBox2 from ListBox1. For example, typing "gra" with an item "Graph Paper"
    ''' makes the text "gra" plus "ph Paper" and selects those 8 appended characters from position
    ''' 3, so the next key typed replaces them. The typed prefix keeps its own case. Despite its
    ''' name, SelLength holds the appended text, not a number. When FindString returns -1 (no item
    ''' starts with the text), nothing changes.
    ''' </summary>
    Public Sub FindInList()
        Dim LookCriteria As String, Selection As Object, TextFragment As String
        Dim SelStart As Integer, SelLength As String
        LookCriteria = TextBox2.Text
        SelStart = ListBox1.FindString(LookCriteria)
        If SelStart >= 0 Then
            Selection = ListBox1.Items(SelStart)
            TextFragment = CType(ListBox1, ListControl).GetItemText(Selection)
            SelLength = TextFragment.Substring(LookCriteria.Length)
            TextBox2.Text = LookCriteria + SelLength
            TextBox2.SelectionStart = LookCriteria.Length
            TextBox2.SelectionLength = SelLength.Length
            ListBox1.SelectedIndex = SelStart
        End If
    End Sub

    Private Sub MenuItem59_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem59.Click
        LoadNewNotebook()
    End Sub
    ''' <summary>
    ''' frmSelect is told whether pages are open. A WhichButtonClicked of 0 or less leaves
    ''' everything as it was. A positive value closes every page and renames the root node, using
    ''' "My Notebook" when the name box is blank. Values 1 to 4 then open a first page of that kind,
    ''' and any higher value opens none.
    ''' </summary>
    Private Sub LoadNewNotebook()
        Dim frmSelect As New frmSelect

        If MdiChildren.Length > 0 Then
            frmSelect.CallerHasChildren = True
        End If

        frmSelect.ShowDialog()

        If frmSelect.WhichButtonClicked > 0 Then
            CloseAllWindows()
            If frmSelect.TextBox1.Text <> "" Then
                TreeView1.Nodes(0).Text = frmSelect.TextBox1.Text
            Else
                TreeView1.Nodes(0).Text = "My Notebook"
            End If
            If frmSelect.WhichButtonClicked = 1 Then
                LoadNewProblem()
            ElseIf frmSelect.WhichButtonClicked = 2 Then
                LoadNewGraph()
            ElseIf frmSelect.WhichButtonClicked = 3 Then
                LoadNewTest()
            ElseIf frmSelect.WhichButtonClicked = 4 Then
                LoadNewDocument()
            End If
        End If
    End Sub

    Private Sub MenuItem21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem21.Click
        LoadNewProblem()
    End Sub
    Private Sub LoadNewProblem()
        ActiveControl = ActiveMdiChild ' the input box's LostFocus greys the page it leaves: Mono makes a new window active before its Load
        ' The page is created before its node is added. If the last Problem node is "Problem 2",
        ' the page is tagged "Problem 3" and the node added next also reads "Problem 3". In the
        ' other order the page would be one number ahead of its node, and selecting the node would
        ' find no page.
        LoadFormSub(New frmPaper, True, "Problem")
        AddNodeExplorer(0, 6, 7, "Problem")
        TextBox4.Focus()
    End Sub

    Private Sub MenuItem19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem19.Click
        LoadNewGraph()

    End Sub
    Public Sub LoadNewGraph()
        LoadFormSub(New frmGraph, True, "Graph", 1)
        AddNodeExplorer(1, 8, 9, "Graph")
    End Sub

    Private Sub MenuItem55_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem55.Click
        LoadNewTest()

    End Sub
    Private Sub LoadNewTest()
        ' The new test page is taken to be the last entry of MdiChildren. The main form and the
        ' page are repainted before SelectSubject runs.
        LoadFormSub(New frmPracticeTest, True, "Test", 2)
        AddNodeExplorer(2, 10, 11, "Test")
        Refresh()
        DirectCast(MdiChildren(MdiChildren.Length - 1), frmPracticeTest).Refresh()
        DirectCast(MdiChildren(MdiChildren.Length - 1), frmPracticeTest).SelectSubject()
    End Sub
    Private Sub MenuItem56_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem56.Click
        LoadNewDocument()

    End Sub
    Public Sub LoadNewDocument()
        LoadFormSub(New frmMathWord, True, "Document", 3)
        AddNodeExplorer(3, 12, 13, "Document")
    End Sub

    Private Sub MenuItem52_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem52.Click
        LoadNewData()
    End Sub
    ''' <summary>
    ''' Data can only be viewed with a student signed in. When no one is signed in, the user is
    ''' offered the sign-in dialog, and the data opens only if that dialog left CurrentUser
    ''' non-empty.
    ''' </summary>
    Private Sub LoadNewData()
        If CurrentUser = "" Then
            If FMsgBox("A student must be signed in to view data.  Would you like to sign in now?", MsgBoxStyle.YesNo, "View Data") = MsgBoxResult.Yes Then
                LoadSignIn()
                If CurrentUser <> "" Then
                    DoDataLoad()
                End If
            End If
        Else
            DoDataLoad()
        End If
    End Sub
    Private Sub DoDataLoad()
        Dim frmDB As New frmDB
        frmDB.Owner = Me
        frmDB.Tag = "Data"
        frmDB.Text = "Student Data"
        frmDB.ShowDialog()
    End Sub
#Region "Sign-In"
#Region "Sign-In"
    Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        LoadSignIn()
    End Sub
    Private Sub LoadSignIn()
        ' The login dialog is shown modally, not as an MDI page and without a tag. Whether anyone
        ' signed in is read afterwards from CurrentUser.
        LoadFormSub(New frmLogin, False, "", 0, True)

        If CurrentUser <> "" Then
            MenuItem12.Enabled = True
            LabelSignIn.Text = CurrentUser
            ' The link area spans the whole name, so all of it is clickable.
            LabelSignIn.LinkArea = New LinkArea(0, CurrentUser.Length)
            LabelSignIn.Visible = True
            PictureSignIn.Visible = True
            LoginButton.Text = "Sign Out"
            ToolTip1.SetToolTip(LoginButton, "Sign Out")
            ToolTip1.SetToolTip(PictureSignIn, CurrentUser + " is signed in.")
            Dim Indx As Integer
            ' While a student is signed in, the practice-test and print commands are disabled on
            ' every open page whose tag starts with "Test".
            For Indx = 0 To MdiChildren.Length - 1
                If MdiChildren(Indx).Tag.StartsWith("Test") Then
                    MultipleChoiceButton.Enabled = False
                    PrintTestButton.Enabled = False
                    DirectCast(MdiChildren(Indx), frmPracticeTest).MenuItem8.Enabled = False
                    DirectCast(MdiChildren(Indx), frmPracticeTest).MenuItem9.Enabled = False
                    DirectCast(MdiChildren(Indx), frmPracticeTest).IsPTEnabled = False
                End If
            Next
        End If

    End Sub

    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        LoadSignOut()
        ' The message is shown before CurrentUser is cleared, so it can still include the name.
        FMsgBox(CurrentUser + " has signed out successfully.", , "Sign Out", 3)
        CurrentUser = ""
    End Sub
    ''' <summary>
    ''' Resets only the visible sign-in controls. CurrentUser is left as it is, so each caller
    ''' clears it itself.
    ''' </summary>
    Private Sub LoadSignOut()
        MenuItem12.Enabled = False
        LabelSignIn.Visible = False
        PictureSignIn.Visible = False
        LoginButton.Text = "Sign In"
        ToolTip1.SetToolTip(LoginButton, "Sign In")
    End Sub


    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        CreateStudent()
    End Sub
    Private Sub CreateStudent()
        Cursor = Cursors.WaitCursor
        Dim frmLogin As New frmLogin
        frmLogin.IsCreating = True
        frmLogin.ShowDialog()
        Cursor = Cursors.Default
    End Sub

    Private Sub MenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem18.Click
        ' The user is captured before the delete dialog. If someone was signed in and the dialog
        ' left CurrentUser empty, the signed-in student was removed, so the sign-out state is
        ' applied.
        Dim LoggedUser As String = CurrentUser
        Cursor = Cursors.WaitCursor
        Dim frmLogin As New frmLogin
        frmLogin.IsDeleting = True
        frmLogin.ShowDialog()
        If LoggedUser.Length > 0 And CurrentUser = "" Then
            LoadSignOut()
            CurrentUser = ""
        End If
        Cursor = Cursors.Default

    End Sub
#End Region
#End Region

    ''' <summary>
    ''' WhichNode picks the category under root node 0: 0 Problem, 1 Graph, 2 Test, 3 Document. The
    ''' tag is TagName, a space and the last child's number plus one, so after "Graph 4" comes
    ''' "Graph 5", and an empty category starts at 1. The number follows the last node, not the
    ''' highest one. TagName must contain no space, because the number is read as the second
    ''' space-separated piece.
    ''' </summary>
    Private Sub AddNodeExplorer(ByVal WhichNode As Integer, ByVal ImageIndx As Integer, ByVal SelectedImageIndx As Integer, ByVal TagName As String, Optional ByVal NodeName As String = "")
        Dim NewNode As New TreeNode
        NewNode.ImageIndex = ImageIndx
        NewNode.SelectedImageIndex = SelectedImageIndx
        Dim LastNodeIndex As Integer = TreeView1.Nodes(0).Nodes(WhichNode).GetNodeCount(False)
        If LastNodeIndex > 0 Then
            Dim SplitTag() As String = Split(TreeView1.Nodes(0).Nodes(WhichNode).Nodes(LastNodeIndex - 1).Tag, " ")
            NewNode.Tag = TagName + " " + CStr(CInt(SplitTag(1)) + 1)
        Else
            NewNode.Tag = TagName + " 1"
        End If

        ' With no NodeName given, the node shows its tag, for example "Graph 5".
        If NodeName = "" Then
            NewNode.Text = NewNode.Tag
        Else
            NewNode.Text = NodeName
        End If
        TreeView1.Nodes(0).Nodes(WhichNode).Nodes.Add(NewNode)
        ' LastNodeIndex was counted before the Add, so it is now the new node's index. Selecting
        ' it raises AfterSelect, which activates the page just created under the same tag.
        TreeView1.SelectedNode = TreeView1.Nodes(0).Nodes(WhichNode).Nodes(LastNodeIndex)
        TreeView1.Nodes(0).Nodes(WhichNode).Expand()
    End Sub


    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        Dim Indx As Integer
        For Indx = 0 To MdiChildren.Length - 1
            ' Tags are compared as objects, and the first page that matches is activated. A node
            ' whose tag matches no open page does nothing.
            If e.Node.Tag = MdiChildren(Indx).Tag Then
                ActiveControl = ActiveMdiChild ' Mono raises the active page's Deactivate only while the page, not the tree, holds the focus
                ' A page left for a page being made (while a notebook opens, or from the toolbar) can keep a
                ' control it no longer holds the focus in. During Activate that control takes the focus back, and
                ' Mono then raises no Activated, so Mono's field for it is cleared, as Mono clears it when another
                ' page is chosen. Such a page was also scrolled while Mono kept it small: that offset changes once
                ' the page is full size again, and the page goes back to its top, as frmGraph_Shown puts it.
                Dim Scrolled As Point = MdiChildren(Indx).AutoScrollPosition
                ClearKeptControl(MdiChildren(Indx))
                MdiChildren(Indx).Activate()
                ' The scroll reset runs only under Mono, and only when activating the page moved
                ' its scroll offset.
                If Type.GetType("Mono.Runtime") IsNot Nothing AndAlso MdiChildren(Indx).AutoScrollPosition <> Scrolled Then MdiChildren(Indx).AutoScrollPosition = New Point(0, 0)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Only child nodes open help. The address is the parent's text plus ".htm", then "#" and the
    ''' node's text, with spaces turned into underscores. For example, parent "Graph Paper" and
    ''' child "Axis Labels" give "Graph_Paper.htm#Axis_Labels".
    ''' </summary>
    Private Sub TreeView3_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView3.AfterSelect
        Cursor = Cursors.WaitCursor
        If Not e.Node.Parent Is Nothing Then
            Dim HelpUrl As String = e.Node.Parent.Text.Replace(" ", "_") + ".htm"
            HelpUrl = HelpUrl + "#" + e.Node.Text.Replace(" ", "_")
            LaunchHelp(HelpUrl)
        End If
        Cursor = Cursors.Default
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        ShowAssistant()
    End Sub
    ''' <summary>
    ''' The fade direction is set opposite to the current check, and the check is flipped to match.
    ''' Enabling the assistant's Timer1 then starts the fade in that direction.
    ''' </summary>
    Public Sub ShowAssistant()
        If MenuItem5.Checked = True Then
            childAssistant.fadeIn = False
            MenuItem5.Checked = False
        Else
            childAssistant.fadeIn = True
            MenuItem5.Checked = True
        End If
        childAssistant.Timer1.Enabled = True

    End Sub

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    ''' <summary>
    ''' Optionally makes the form an MDI child, tags it and shows it, modally or not. The tag
    ''' numbering is the same as in AddNodeExplorer, so this must run before the matching node is
    ''' added. With an empty TagName, the form is left untagged.
    ''' </summary>
    Private Sub LoadFormSub(ByVal GetForm As Form, Optional ByVal IsMdiChild As Boolean = False, Optional ByVal TagName As String = "", Optional ByVal WhichNode As Integer = 0, Optional ByVal IsModal As Boolean = False)
        Cursor = Cursors.WaitCursor
        If IsMdiChild = True Then
            GetForm.MdiParent = Me

        End If
        If TagName <> "" Then
            Dim LastNodeIndex As Integer = TreeView1.Nodes(0).Nodes(WhichNode).GetNodeCount(False)
            If LastNodeIndex > 0 Then
                Dim SplitTag() As String = Split(TreeView1.Nodes(0).Nodes(WhichNode).Nodes(LastNodeIndex - 1).Tag, " ")
                GetForm.Tag = TagName + " " + CStr(CInt(SplitTag(1)) + 1)
            Else
                GetForm.Tag = TagName + " 1"
            End If


        End If
        ' Opening any page shows MainPanel and enables the save, print, layout and close-all
        ' commands. Nothing here disables them again.
        If IsMdiChild = True Then
            MainPanel.Visible = True
            PrintButton.Enabled = True
            SaveButton.Enabled = True
            MenuItem8.Enabled = True
            MenuItem54.Enabled = True
            MenuItem36.Enabled = True
            MenuItem24.Enabled = True
            MenuItem9.Enabled = True
            MenuItem15.Enabled = True
            MenuItem2.Enabled = True
            MenuItem10.Enabled = True

        End If
        If IsModal = True Then
            GetForm.ShowDialog()
        Else
            GetForm.Show()
        End If
        Cursor = Cursors.Default
    End Sub
#Region "Panels"
#Region "Close Windows"
#Region "Explorer"
    ''' <summary>
    ''' The menu's check tells whether the panel is showing. The same rule holds for the help and
    ''' glossary items below.
    ''' </summary>
    Private Sub MenuItem31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem31.Click
        If MenuItem31.Checked = True Then
            CloseExplorer()
        Else
            OpenExplorer()
        End If
    End Sub

    Private Sub MenuItem34_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem34.Click
        If MenuItem34.Checked = True Then
            CloseHelp()
        Else
            OpenHelp()
        End If
    End Sub

    Private Sub MenuItem38_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem38.Click
        If MenuItem38.Checked = True Then
            CloseGloss()
        Else
            OpenGloss()
        End If
    End Sub

    Private Sub MenuItem39_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem39.Click
        Dim frmCalculator As New frmCalculator
        frmCalculator.Show()
    End Sub

    Private Sub MenuItem32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem32.Click
        If MenuItem32.Checked = True Then
            MenuItem32.Checked = False
            ToolbarPanel.Visible = False
        Else
            MenuItem32.Checked = True
            ToolbarPanel.Visible = True
        End If
        ' Showing or hiding the toolbar changes the space left for the rest of the window, so the
        ' layout is recentred.
        CenterAll()
    End Sub

    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        CloseAllWindows()
    End Sub
    ''' <summary>
    ''' Each read of MdiChildren returns the current pages, and the list shrinks as pages close.
    ''' Counting down from the end keeps every index in range.
    ''' </summary>
    Private Sub CloseAllWindows()
        Dim Indx As Integer
        For Indx = MdiChildren.Length - 1 To 0 Step -1
            MdiChildren(Indx).Close()
        Next
    End Sub

    Private Sub CloseNotebook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseNotebook.Click
        CloseExplorer()
    End Sub
#End Region
    Private Sub CloseExplorer()
        MenuItem31.Checked = False
        PanelNotebook.Visible = False
        CheckCloseAll()
    End Sub
    Private Sub OpenExplorer()
        MenuItem31.Checked = True
        PanelNotebook.Visible = True
        CheckOpenAll()
    End Sub
    Private Sub CloseHelpTopics_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseHelpTopics.Click
        CloseHelp()
    End Sub
    Private Sub CloseHelp()
        MenuItem34.Checked = False
        PanelHelp.Visible = False
        CheckCloseAll()
    End Sub
    Private Sub OpenHelp()
        MenuItem34.Checked = True
        PanelHelp.Visible = True
        CheckOpenAll()
    End Sub
    Private Sub CloseGlossary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseGlossary.Click
        CloseGloss()
    End Sub
    Private Sub CloseGloss()
        MenuItem38.Checked = False
        PanelGlossary.Visible = False
        CheckCloseAll()
    End Sub
    Private Sub OpenGloss()
        MenuItem38.Checked = True
        PanelGlossary.Visible = True
        CheckOpenAll()
    End Sub
    ''' <summary>
    ''' The side-panel container and its splitter are hidden only once all three panels are hidden.
    ''' This reads the panels' Visible state, while CheckOpenAll reads the menu checks.
    ''' </summary>
    Private Sub CheckCloseAll()
        If Not PanelNotebook.Visible And Not PanelHelp.Visible And Not PanelGlossary.Visible Then
            PanelAll.Visible = False
            Splitter1.Visible = False
            CenterAll()
        End If
        PanelCheck()
        DockCheck()
    End Sub
    Private Sub CheckOpenAll()
        If MenuItem31.Checked = True Or MenuItem34.Checked = True Or MenuItem38.Checked = True Then
            PanelAll.Visible = True
            Splitter1.Visible = True
            CenterAll()
        End If
        PanelCheck()
        DockCheck()
    End Sub
    ''' <summary>
    ''' Splitter2 appears only when the notebook panel shares space with help or the glossary.
    ''' Splitter3 appears only when help and the glossary are both shown. For example, notebook plus
    ''' glossary shows Splitter2 alone.
    ''' </summary>
    Private Sub PanelCheck()
        Splitter2.Visible = False
        Splitter3.Visible = False
        If PanelNotebook.Visible = True And (PanelHelp.Visible = True Or PanelGlossary.Visible = True) Then
            Splitter2.Visible = True
        End If
        If PanelHelp.Visible = True And PanelGlossary.Visible = True Then
            Splitter3.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' The lowest shown panel fills: the glossary if checked, otherwise help, otherwise the
    ''' notebook. Other shown panels dock to the top, and unchecked panels get no docking. For
    ''' example, notebook and help shown give help Fill, notebook Top and glossary None. With
    ''' nothing checked, only the None settings apply.
    ''' </summary>
    Private Sub DockCheck()

        If MenuItem38.Checked Then
            PanelGlossary.Dock = DockStyle.Fill
            PanelHelp.Dock = DockStyle.Top
            PanelNotebook.Dock = DockStyle.Top
        ElseIf MenuItem34.Checked Then
            PanelGlossary.Dock = DockStyle.Top
            PanelHelp.Dock = DockStyle.Fill
            PanelNotebook.Dock = DockStyle.Top
        ElseIf MenuItem31.Checked Then
            PanelGlossary.Dock = DockStyle.Top
            PanelHelp.Dock = DockStyle.Top
            PanelNotebook.Dock = DockStyle.Fill
        End If
        If Not MenuItem38.Checked Then
            PanelGlossary.Dock = DockStyle.None
        End If
        If Not MenuItem34.Checked Then
            PanelHelp.Dock = DockStyle.None
        End If
        If Not MenuItem31.Checked Then
            PanelNotebook.Dock = DockStyle.None
        End If
        ' Mono's Dock setter gives a panel back its own height but leaves its window at the height
        ' it had while it filled the space (Windows resizes the window too), so it hid the panel
        ' docked after it. A change of width lays the panels out through their windows again.
        PanelAll.Width += 1
        PanelAll.Width -= 1
    End Sub

    Private Sub MenuItem25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem25.Click
        Me.Close()
    End Sub

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        SaveNotebook()
    End Sub

    Private Sub SaveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        ' The button is repainted before SaveNotebook runs.
        SaveButton.Refresh()
        SaveNotebook()
    End Sub

#End Region
#End Region

End Class
