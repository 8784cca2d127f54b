Option Strict Off
Option Explicit On

Imports System
Imports System.IO
Imports System.Data
Imports System.Drawing
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.DateAndTime
Imports System.Windows.Forms

Partial Public Class frmMainSolved
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when the window handle is created: applies font smoothing, shows the splash screen
    ''' unless DEV_MODE is set, then makes sure regKey points to a writable per-product key under
    ''' HKEY_LOCAL_MACHINE before any setting is read. regKey is then read by LoadSettings and by
    ''' frmMainSolved_Load, whose per-product overrides of gRoundVar and gStepDetail only take
    ''' effect because they run after LoadSettings.
    ''' </summary>
    Private Sub frmMainSolved_HandleCreated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.HandleCreated
        Call frmFontSmooth()

        If DEV_MODE = False Then
            Dim sForm As New frmSplash
            sForm.Cursor = Cursors.WaitCursor
            ' ShowDialog blocks until the splash form closes, so the registry work below waits for
            ' it, and the wait cursor covers only the splash form.
            sForm.ShowDialog()
            sForm.Cursor = Cursors.Default
        End If
        regKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Galmevex\" & ProductInfo.exeName, True)
        ' OpenSubKey returns Nothing when the key is missing, as on a first run, so the product
        ' key is created under SOFTWARE.
        If regKey Is Nothing Then
            regKey = Registry.LocalMachine.OpenSubKey("SOFTWARE", True)
            ' CreateSubKey also creates the missing intermediate key. The handle it returns is
            ' closed at once, and the key is reopened with write access so that later SetValue
            ' calls work.
            regKey.CreateSubKey("Galmevex\" & ProductInfo.exeName).Close()
            regKey.Close()
            regKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Galmevex\" & ProductInfo.exeName, True)
        End If
        LoadSettings()
    End Sub
    ''' <summary>
    ''' Each GetValue returns the given default when the value has never been stored, so a fresh
    ''' registry yields the defaults shown. With Option Strict Off, the returned Object is converted
    ''' late-bound to each global's type, so a Boolean stored as the string "True" reads back as
    ''' True. If any read or conversion throws, the empty Catch stops loading at that point: that
    ''' setting and every one after it keeps its previous value, including the menu check marks.
    ''' </summary>
    Private Sub LoadSettings()
        Try
            gShowStepByStep = regKey.GetValue("ShowStepByStep", True)
            gShowPaperExplanation = regKey.GetValue("ShowPaperExplanation", True)
            gShowPencil = regKey.GetValue("ShowPencil", True)
            gStepDetail = regKey.GetValue("StepDetail", 1)
            gExampleDifficulty = regKey.GetValue("ExampleDifficulty", 1)
            gRoundVar = regKey.GetValue("RoundVar", 2)
            gProblemMode = regKey.GetValue("ProblemMode", 1)
            gProblemFontSize = regKey.GetValue("ProblemFontSize", 0)
            gAutomaticDrawLabel = regKey.GetValue("AutomaticDrawLabel", False)
            gShowAnswerOnly = regKey.GetValue("ShowAnswerOnly", False)

            gGraphInterval = regKey.GetValue("GraphInterval", 1)
            gGraphBackground = regKey.GetValue("GraphBackground", 0)
            gShowXYAxis = regKey.GetValue("ShowXYAxis", True)
            gShowIntersection = regKey.GetValue("ShowIntersection", False)
            gShowAreaBetweenCurve = regKey.GetValue("ShowAreaBetweenCurve", False)
            gShowQuadrants = regKey.GetValue("ShowQuadrants", False)
            gShowShadeGraph = regKey.GetValue("ShowShadeGraph", True)
            gLabelGrid = regKey.GetValue("LabelGrid", 0)
            gGridStep = regKey.GetValue("GridStep", 1)
            ' Colors are stored as ARGB integers. The default is the integer form of the built-in
            ' color, and Color.FromArgb turns the stored integer back into a Color.
            gGridColor = Color.FromArgb(regKey.GetValue("GridColor", Color.FromArgb(132, 214, 255).ToArgb))
            gGraphRoundVar = regKey.GetValue("GraphRoundVar", 2)
            gDataColor = Color.FromArgb(regKey.GetValue("DataColor", Color.FromArgb(33, 93, 198).ToArgb))
            gLabelGridPoints = regKey.GetValue("LabelGridPoints", True)
            gShowRegression = regKey.GetValue("ShowRegression", True)
            gShowGridScale = regKey.GetValue("ShowGridScale", True)
            gShowAverageGrid = regKey.GetValue("ShowAverageGrid", False)
            gGraphModeGrid = regKey.GetValue("GraphModeGrid", 0)
            gShowHorizontalGrid = regKey.GetValue("ShowHorizontalGrid", True)

            gTestDifficulty = regKey.GetValue("TestDifficulty", 1)
            gTestFont = regKey.GetValue("TestFont", 0)
            gTestFontSize = regKey.GetValue("TestFontSize", 0)
            gMCOptions = regKey.GetValue("MCOptions", 2)

            ' These menu check marks hold the stored visibility flags for the assistant, toolbar,
            ' notebook explorer, help contents and glossary. frmMainSolved_Load reads them later
            ' to fade in the assistant or close panels.
            MenuItem5.Checked = regKey.GetValue("ShowAssistant", True)
            MenuItem32.Checked = regKey.GetValue("ShowMainToolbar", True)
            ' The toolbar is hidden here directly. The other panels are closed later in
            ' frmMainSolved_Load, after the trees are filled.
            If MenuItem32.Checked = False Then ToolbarPanel.Visible = False

            MenuItem31.Checked = regKey.GetValue("ShowNotebook", True)
            MenuItem34.Checked = regKey.GetValue("ShowHelpContents", True)
            MenuItem38.Checked = regKey.GetValue("ShowGlossary", True)
        Catch ex As Exception

        End Try
    End Sub
#Region "Controls"
    ''' <summary>
    ''' Builds the explorer tree: one root with four category children in a fixed order. frmPaper's
    ''' rename handler looks for problem nodes under Nodes(0).Nodes(0), so "Problems" must stay the
    ''' first child of the first root. The image indexes 0 to 4 select entries in TreeView1's image
    ''' list.
    ''' </summary>
    Private Sub FillExplorerTree()
        Dim FirstNode As TreeNode
        Dim SecondNode As TreeNode
        Dim ThirdNode As TreeNode
        Dim FourthNode As TreeNode
        Dim FifthNode As TreeNode

        ' BeginUpdate suppresses repainting until EndUpdate, so the tree draws once after all
        ' nodes are added.
        TreeView1.BeginUpdate()

        FirstNode = New TreeNode("My Notebook")
        FirstNode.ImageIndex = 0
        FirstNode.SelectedImageIndex = 0

        TreeView1.Nodes.Add(FirstNode)

        SecondNode = New TreeNode("Problems")
        SecondNode.ImageIndex = 1
        SecondNode.SelectedImageIndex = 1
        FirstNode.Nodes.Add(SecondNode)

        ThirdNode = New TreeNode("Graphs")
        ThirdNode.ImageIndex = 2
        ThirdNode.SelectedImageIndex = 2
        FirstNode.Nodes.Add(ThirdNode)

        FourthNode = New TreeNode("Tests")
        FourthNode.ImageIndex = 3
        FourthNode.SelectedImageIndex = 3
        FirstNode.Nodes.Add(FourthNode)

        FifthNode = New TreeNode("Documents")
        FifthNode.ImageIndex = 4
        FifthNode.SelectedImageIndex = 4
        FirstNode.Nodes.Add(FifthNode)

        TreeView1.Nodes(0).Expand()

        TreeView1.EndUpdate()
    End Sub
    ''' <summary>
    ''' All top-level topics are added before any subtopic because HelpTreeSubTopics finds its
    ''' parent by position. For example, index 0 is "Getting Started" and index 6 is "Options".
    ''' Reordering or inserting a topic shifts every subtopic under it to the wrong parent.
    ''' </summary>
    Private Sub FillHelpTree()
        TreeView3.BeginUpdate()

        Call HelpTreeTopics("Getting Started")
        Call HelpTreeTopics("Entering a Problem")
        Call HelpTreeTopics("Creating a Graph")
        Call HelpTreeTopics("Taking a Test")
        Call HelpTreeTopics("Creating a Document")
        Call HelpTreeTopics("Student Data")
        Call HelpTreeTopics("Options")

        Call HelpTreeSubTopics("Overview", 0)
        Call HelpTreeSubTopics("Main Toolbar", 0)
        Call HelpTreeSubTopics("Notebook", 0)
        Call HelpTreeSubTopics("Galmevex Assistant", 0)
        Call HelpTreeSubTopics("Notebook Explorer", 0)
        Call HelpTreeSubTopics("Help Contents", 0)
        Call HelpTreeSubTopics("Glossary", 0)
        Call HelpTreeSubTopics("Calculator", 0)

        Call HelpTreeSubTopics("Problem Toolbar", 1)
        Call HelpTreeSubTopics("Automatic Topic Selector", 1)
        Call HelpTreeSubTopics("Using the Keyboard", 1)
        Call HelpTreeSubTopics("Quick Insert", 1)

        Call HelpTreeSubTopics("Graph Toolbar", 2)
        Call HelpTreeSubTopics("The Graph Cell", 2)
        Call HelpTreeSubTopics("Using the Keyboard", 2)
        Call HelpTreeSubTopics("Quick Insert", 2)
        Call HelpTreeSubTopics("Graph Features", 2)

        Call HelpTreeSubTopics("Test Toolbar", 3)
        Call HelpTreeSubTopics("Document Toolbar", 4)
        Call HelpTreeSubTopics("Editing a Document", 4)
        Call HelpTreeSubTopics("Student Management", 5)
        Call HelpTreeSubTopics("Creating Data", 5)
        Call HelpTreeSubTopics("Viewing Data", 5)
        Call HelpTreeSubTopics("Problem Options", 6)
        Call HelpTreeSubTopics("Graph Options", 6)
        Call HelpTreeSubTopics("Test Options", 6)
        Call HelpTreeSubTopics("Data Options", 6)

        TreeView3.EndUpdate()
    End Sub
    ''' <summary>
    ''' Top-level help topics use image 5 for both the normal and selected states.
    ''' </summary>
    Private Sub HelpTreeTopics(ByVal TopicName As String)
        Dim SecondNode As TreeNode

        SecondNode = New TreeNode(TopicName)
        SecondNode.ImageIndex = 5
        SecondNode.SelectedImageIndex = 5
        TreeView3.Nodes.Add(SecondNode)
    End Sub
    ''' <summary>
    ''' NodeIndex must be an existing top-level index in TreeView3. Otherwise Nodes.Item throws.
    ''' Subtopics use image 6.
    ''' </summary>
    Private Sub HelpTreeSubTopics(ByVal TopicName As String, ByVal NodeIndex As Integer)
        Dim SecondNode As TreeNode

        SecondNode = New TreeNode(TopicName)
        SecondNode.ImageIndex = 6
        SecondNode.SelectedImageIndex = 6
        TreeView3.Nodes.Item(NodeIndex).Nodes.Add(SecondNode)
    End Sub

    ''' <summary>
    ''' Sets up the main window in a fixed order: title and product icon, the notebooks folder, the
    ''' trees, disabled commands, the glossary, the pencil and assistant, stored panel visibility,
    ''' then the registration loop and the trial check. The notebook from the command line, or a new
    ''' notebook, is loaded only at the end.
    ''' </summary>
    Private Sub frmMainSolved_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MainPanel.Height = 50
        If Type.GetType("Mono.Runtime") IsNot Nothing Then AddHandler Application.Idle, AddressOf ShowMenuChanges ' the menu copy that it updates is Mono's own
        Me.Text = "Galmevex - " & ProductInfo.exeName
        If IS_TRIAL Then Me.Text = Me.Text & " [FREE TRIAL]"

        ' Only the first true product flag applies. Each branch loads the matching embedded icon
        ' by its exact resource name. Some branches also override gRoundVar or gStepDetail, which
        ' replaces any value LoadSettings read for that product on every start.
        If ProductInfo.isAlgebra Then
            Me.Icon = New Icon(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("algebraSolved06.solve_algebra.ico"))
        ElseIf ProductInfo.isAlgebra1 Then
            Me.Icon = New Icon(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("algebra1Solved06.solve_algebra_1.ico"))
        ElseIf ProductInfo.isAlgebra2 Then
            Me.Icon = New Icon(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("algebra2Solved06.solve_algebra_2.ico"))
        ElseIf ProductInfo.isCollegeAlgebra Then
            Me.Icon = New Icon(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("collegeAlgebraSolved06.solve_algebra.ico"))
        ElseIf ProductInfo.isPreCalculus Then
            Me.Icon = New Icon(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("precalculusSolved06.solve_precalculus.ico"))
            gRoundVar = 4
        ElseIf ProductInfo.isPreAlgebra Then
            Me.Icon = New Icon(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("prealgebraSolved06.solve_prealgebra.ico"))
            gStepDetail = 2
        ElseIf ProductInfo.isTrigonometry Then
            Me.Icon = New Icon(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("trigonometrySolved06.solve_trigonometry.ico"))
            gRoundVar = 4
        ElseIf ProductInfo.isCalculus Then
            Me.Icon = New Icon(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("calculusSolved06.solve_calculus.ico"))
            gRoundVar = 4
        ElseIf ProductInfo.isGeometry Then
            Me.Icon = New Icon(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("geometrySolved06.solve_geometry.ico"))
        ElseIf ProductInfo.isBasicMath Then
            Me.Icon = New Icon(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("basicMathSolved06.solve_basicmath.ico"))
            gStepDetail = 2
        ElseIf ProductInfo.isLinearAlgebra Then
            Me.Icon = New Icon(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("linearAlgebraSolved06.solve_linear_algebra.ico"))
        ElseIf ProductInfo.isChemistry Then
            Me.Icon = New Icon(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("chemistrySolved06.solve_chemistry.ico"))
            gRoundVar = 3
        ElseIf ProductInfo.isStatistics Then
            Me.Icon = New Icon(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("statisticsSolved06.solve_statistics.ico"))
            gRoundVar = 4
        ElseIf ProductInfo.isFiniteMath Then
            Me.Icon = New Icon(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("finiteMathSolved06.solve_finite_math.ico"))
            gRoundVar = 2
        ElseIf ProductInfo.isEconomics Then
            Me.Icon = New Icon(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("economicsSolved06.solve_economics.ico"))
            gRoundVar = 2
        End If

        MenuItem48.Text = MenuItem48.Text & " " & ProductInfo.exeName & "..."
        MenuItem80.Text = ProductInfo.exeName & " Homepage"

        FlatComboBox2.SelectedIndex = 2
        FlatComboBox3.SelectedIndex = 0

        ' Dir returns an empty string when the folder does not exist, so the Notebooks folder
        ' under GetPath is created only when it is missing.
        If Dir(GetPath() & "\Notebooks", FileAttribute.Directory) = "" Then
            MkDir(GetPath() & "\Notebooks")
        End If

        Me.Cursor = Cursors.WaitCursor

        FillExplorerTree()
        FillHelpTree()

        ' Print, save and the listed menu commands start disabled.
        PrintButton.Enabled = False

        SaveButton.Enabled = False

        MenuItem36.Enabled = False
        MenuItem24.Enabled = False
        MenuItem8.Enabled = False
        MenuItem54.Enabled = False
        MenuItem9.Enabled = False
        MenuItem15.Enabled = False
        MenuItem2.Enabled = False
        MenuItem10.Enabled = False

        Me.Refresh()

        Try
            ' The whole glossary file is read in one call and split on CRLF, so GlossaryText
            ' alternates lines: a title at each even index and its description at the next odd
            ' index. If the file is missing or cannot be read, a message is shown and TextBox2
            ' reads "Not Found". GlossaryText is then left unset and the index list stays empty.
            Dim glos As Integer = FreeFile()
            FileOpen(glos, GetPath() & "\Resources\glossary.txt", OpenMode.Input)
            GlossaryText = Split(InputString(glos, LOF(glos)), vbCrLf)
            FileClose(glos)

            PopIndex()
        Catch ex As Exception
            FMsgBox("The glossary text file could not be found.", MsgBoxStyle.OkOnly, "", 2, False)
            TextBox2.Text = "Not Found"
        End Try

        ' MainForm is set before the pencil and assistant are shown.
        MainForm = Me

        ' The pencil is placed before it is shown, as the assistant is below: where a new page puts
        ' it (frmPaper_Load), over the work area, not in the corner of the screen over the menus.
        For Each workArea As Control In Controls
            If TypeOf workArea Is MdiClient Then ChildPencil.Location = workArea.PointToScreen(New Point(65, -35))
        Next
        ChildPencil.Owner = Me
        ChildPencil.Show()
        ' The background is cleared and refreshed, then set to the pencil image and refreshed
        ' again, so the window repaints with that image.
        ChildPencil.BackgroundImage = Nothing
        ChildPencil.Refresh()
        ChildPencil.BackgroundImage = ChildPencil.pencilDraw.Image
        ChildPencil.Refresh()
        ' The pencil is shown first and hidden afterwards if gShowPencil is False, so its window
        ' exists either way and can be toggled later.
        ChildPencil.Visible = gShowPencil

        childAssistant.Owner = Me
        ' The assistant is placed 50 pixels in from the right and bottom, using the main form's
        ' width and height.
        childAssistant.Left = Me.Width - childAssistant.Width - 50
        childAssistant.Top = Me.Height - childAssistant.Height - 50
        childAssistant.Show()
        childAssistant.BackgroundImage = Nothing
        childAssistant.Refresh()
        childAssistant.BackgroundImage = childAssistant.assistantBuffer.Image
        childAssistant.Refresh()

        ' The fade-in is started only when the stored ShowAssistant flag is set. The assistant's
        ' timer drives it.
        If MenuItem5.Checked Then
            childAssistant.fadeIn = True
            childAssistant.Timer1.Enabled = True
        End If

        ' Panels the user had turned off are closed according to the check marks restored by
        ' LoadSettings.
        If MenuItem31.Checked = False Then CloseExplorer()
        If MenuItem34.Checked = False Then CloseHelp()
        If MenuItem38.Checked = False Then CloseGloss()

        ' The registration loop runs only while REGISTER_ME is set and no SerReg value exists.
        ' Each Continue Do asks for the serial number again. An empty entry closes the form and
        ' leaves the loop. A successful check stores SerReg and leaves the loop.
        Do
            ' gPageisLoaded is cleared on every pass, so the wait below waits for the page
            ' launched on this pass rather than an earlier one.
            gPageisLoaded = False
            If REGISTER_ME And regKey.GetValue("SerReg") Is Nothing Then
                Dim reg As String
                reg = FInputBox("Please enter your serial number:", "Register", 0, False, "")

                ' A length of at least 15 characters guarantees that the character positions up to
                ' 12 read below exist.
                If reg.Length >= 15 Then
                    Call LaunchWebsite("http://www.galmevex.example/updates/register.aspx?id=" & reg, True, True)

                    ' This loop pumps messages with DoEvents until gPageisLoaded becomes True.
                    Do
                        Application.DoEvents()
                    Loop Until gPageisLoaded

                    Dim RegCode As String()
                    ' The verification result is the third piece when gSerialURL is split on
                    ' "?id=". For example, "a?id=b?id=C" gives three pieces, so regVer is "C".
                    ' With two pieces or fewer, the user is asked to type the number instead.
                    RegCode = Split(gSerialURL, "?id=")

                    Dim regVer As String
                    If RegCode.Length <= 2 Then
                        MsgBox("The software was unable to register online automatically; please make sure you are connected to the internet.  If you do not have an internet connection and/or wish to manually register, please contact the vendor to receive your verification number.", , "Verification")

                        regVer = FInputBox("Please enter the verification number:", "Verification", 0, False, "")

                        ' An empty manual entry closes the third owned form and asks for the
                        ' serial again.
                        If regVer = "" Then
                            OwnedForms(2).Close()
                            Continue Do
                        End If
                    Else
                        regVer = RegCode(2)
                    End If

                    ' "INVALID" and "USED" are literal answers in the returned text. Each shows
                    ' its own message and asks again.
                    If regVer = "INVALID" Then
                        OwnedForms(2).Close()
                        FMsgBox("The serial number is not valid.", MsgBoxStyle.OkOnly, "Invalid Serial Number", 2, False)

                        Continue Do
                    ElseIf regVer = "USED" Then
                        OwnedForms(2).Close()
                        FMsgBox("The serial number has already been used.", MsgBoxStyle.OkOnly, "Invalid Serial Number", 2, False)
                        Continue Do
                    End If

                    ' Three expected keys are built, for yesterday, today and tomorrow, so a
                    ' verification number that differs by one day still matches.
                    Dim nowDay As Date = Today
                    Dim nowDayPlus As Date = Today.AddDays(1)
                    Dim nowDayMinus As Date = Today.AddDays(-1)

                    Dim F1, F2, F3, M1, M2, C1, C2 As String
                    ' Each key joins single serial characters at fixed positions with the
                    ' two-digit month and the two-digit day. Only the month and day differ between
                    ' the three keys.
                    F1 = reg.Substring(4, 1)
                    F2 = reg.Substring(7, 1)
                    F3 = reg.Substring(1, 1)
                    M1 = Format(nowDay.Month, "00")
                    M2 = reg.Substring(12, 1)
                    C1 = Format(nowDay.Day, "00")
                    C2 = reg.Substring(11, 1)

                    Dim keyA As String = F1 & F2 & F3 & M1 & M2 & C1 & C2 & reg.Substring(3, 1)

                    F1 = reg.Substring(4, 1)
                    F2 = reg.Substring(7, 1)
                    F3 = reg.Substring(1, 1)
                    M1 = Format(nowDayPlus.Month, "00")
                    M2 = reg.Substring(12, 1)
                    C1 = Format(nowDayPlus.Day, "00")
                    C2 = reg.Substring(11, 1)

                    Dim keyB As String = F1 & F2 & F3 & M1 & M2 & C1 & C2 & reg.Substring(3, 1)

                    F1 = reg.Substring(4, 1)
                    F2 = reg.Substring(7, 1)
                    F3 = reg.Substring(1, 1)
                    M1 = Format(nowDayMinus.Month, "00")
                    M2 = reg.Substring(12, 1)
                    C1 = Format(nowDayMinus.Day, "00")
                    C2 = reg.Substring(11, 1)

                    Dim keyC As String = F1 & F2 & F3 & M1 & M2 & C1 & C2 & reg.Substring(3, 1)

                    If regVer = keyA Or regVer = keyB Or regVer = keyC Then
                        ' Any stored SerReg value, whatever it holds, makes the registration loop
                        ' exit at once on later starts.
                        regKey.SetValue("SerReg", True)
                        OwnedForms(2).Close()

                        Call FMsgBox("This product has been registered successfully.", MsgBoxStyle.OkOnly, "Success", 3, False)


                    Else
                        OwnedForms(2).Close()
                        FMsgBox("The serial number is not valid.", MsgBoxStyle.OkOnly, "Invalid Serial Number", 2, False)

                        Continue Do
                    End If
                    Exit Do
                ElseIf reg = "" Then
                    ' An empty serial entry closes the main form from inside Load, and the loop
                    ' ends.
                    Me.Close()
                    Exit Do
                End If
                ' This is reached only for a non-empty serial shorter than 15 characters. The
                ' message is shown and the loop asks again.
                FMsgBox("The serial number is not valid.", MsgBoxStyle.OkOnly, "Invalid Serial Number", 2, False)
            Else
                Exit Do
            End If

        Loop

        ' On the first trial run, the start date and the full trial length are stored. Each later
        ' start recomputes the remaining days as TRIAL_LENGTH minus the days since the start. For
        ' example, a length of 30 with 10 days elapsed gives 20.
        If IS_TRIAL = True Then
            Dim disableEdits As Boolean = False
            If regKey.GetValue("SysRegNoEdit") Is Nothing Then
                regKey.SetValue("SysRegNoEdit", Today)
                regKey.SetValue("SysRegNoEditD", TRIAL_LENGTH)
            End If

            Dim nEDate As Date = regKey.GetValue("SysRegNoEdit")

            Dim nEDays As Integer

            Dim difference As System.TimeSpan = Today.Subtract(nEDate)
            ' A start date later than today gives a negative difference. This sets the remaining
            ' days to 0 and moves the stored start date to a fixed earlier date, so later starts
            ' also compute zero or fewer days.
            If CInt(difference.TotalDays) < 0 Then
                nEDays = 0
                regKey.SetValue("SysRegNoEdit", CDate("1/1/2000"))
            Else
                difference = Today.Subtract(nEDate)
                nEDays = TRIAL_LENGTH - CInt(difference.TotalDays)
            End If

            ' The stored remaining count can only go down. A computed value above it zeroes both
            ' the stored count and nEDays. Otherwise the computed value replaces the stored one.
            ' For example, a stored 18 against a computed 20 becomes 0.
            If nEDays > regKey.GetValue("SysRegNoEditD") Then
                regKey.SetValue("SysRegNoEditD", 0)
                nEDays = 0
            Else
                regKey.SetValue("SysRegNoEditD", nEDays)
            End If

            If nEDays <= 0 Then
                nEDays = 0
                disableEdits = True
            End If

            If nEDays = 1 Then
                FMsgBox("There is 1 day remaining on your free trial.", MsgBoxStyle.OkOnly, "Free Trial", 1, False)
            Else
                FMsgBox("There are " & nEDays & " days remaining on your free trial.", MsgBoxStyle.OkOnly, "Free Trial", 1, False)
            End If

            ' When no days remain, the store page opens and the main form closes.
            If nEDays = 0 Then
                System.Diagnostics.Process.Start("http://www.galmevex.example/store.htm")
                Me.Close()
            End If
        End If

        ' Command returns the command-line arguments. Any non-empty argument text is passed to
        ' OpenNotebook as a single path. Without arguments, a new notebook is loaded.
        If Command() <> "" Then
            OpenNotebook(Command())
        Else
            LoadNewNotebook()
        End If


        Me.Cursor = Cursors.Default
    End Sub

    Private Function PopIndex() As Boolean
        Dim GlossaryTitle As Integer
        For GlossaryTitle = 0 To UBound(GlossaryText) Step 2
            ListBox1.Items.Add(GlossaryText(GlossaryTitle))
        Next GlossaryTitle
    End Function
    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        ClickGlossary()
    End Sub
    Public Sub ClickGlossary()
        Try

            Dim GlossaryDescription As String = GlossaryText((ListBox1.SelectedIndex * 2) + 1)
            ' Each <C> tag in the description gets the same blue ARGB color inserted that is used
            ' for the heading.
            GlossaryDescription = GlossaryDescription.Replace("<C>", "<C><I>" & System.Drawing.Color.FromArgb(3, 33, 138).ToArgb & "<i>")

            ' The heading is the title in upper case, underlined and colored, shown after two line
            ' breaks and followed by the description.
            AssistantText("<VBCRLF> <VBCRLF> <C><I>" & System.Drawing.Color.FromArgb(3, 33, 138).ToArgb & "<i><U>" & GlossaryText(ListBox1.SelectedIndex * 2).ToUpper & ":<u><c> " & GlossaryDescription, "Glossary", False, 0, True)

        Catch ex As Exception
            FMsgBox(ex.Message, MsgBoxStyle.OkOnly, "", 2, False)
        End Try
    End Sub
    Private Sub ListBox1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListBox1.KeyUp
        ' Enter takes the same path as a double-click. Any other key, such as an arrow that moves
        ' the selection, copies the selected item's text into TextBox2. The Text property is read
        ' late-bound through sender under Option Strict Off.
        If e.KeyCode = Keys.Enter Then
            ListBox1_DoubleClick(sender, e)
        Else
            TextBox2.Text = sender.Text
        End If

    End Sub
    ''' <summary>
    ''' A click copies the selected title into TextBox2, using the same late-bound read as the key
    ''' handler.
    ''' </summary>
    Private Sub ListBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Click
        TextBox2.Text = sender.Text
    End Sub

#End Region

End Class
