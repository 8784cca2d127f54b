Imports System.Drawing
Imports System.Linq
Imports System.Reflection
Imports System.IO
Imports algebra2Solved06
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6.Support

''' <summary>
''' The start: My.Application creates frmMainSolved (Application.myapp), the form shows the splash,
''' reads its settings, builds its panels and opens the new-notebook dialog; choosing Problem opens
''' a page that draws what is typed into the main window's input box.
''' </summary>
Public Class StartTests

    Private Shared Function Find(ByVal parent As Control, ByVal name As String) As Control
        Return parent.Controls.Find(name, True)(0)
    End Function

    <Fact>
    Public Sub StartOpensTheMainWindowAndAProblemPage()
        Dim main As Form = CreateMainForm()
        Assert.IsType(Of frmMainSolved)(main)

        ' The dialogs that the start opens modally are answered from a timer: the new-notebook
        ' dialog gets a name and the Problem button; any other dialog is a failure and is closed.
        Dim unexpected As String = ""
        Dim answer As New Timer With {.Interval = 100}
        AddHandler answer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms
                    If TypeOf f Is frmSelect Then
                        Find(f, "TextBox1").Text = "Algebra"
                        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Find(f, "ProblemButton"), {EventArgs.Empty})
                        Exit For
                    ElseIf TypeOf f Is frmDialog Then
                        unexpected &= Find(f, "DisplayString").Text & " "
                        f.Close()
                        Exit For
                    End If
                Next
            End Sub
        answer.Start()
        Try
            main.Show()
            ' Load opens a notebook named on the command line: under the test host that is the
            ' host's own command line, which is no notebook.
            If Command() <> "" Then unexpected = unexpected.Replace("An error occurred while opening the Galmevex Notebook. ", "")
            Assert.Equal("", unexpected)
            If main.MdiChildren.Length = 0 Then main.Menu.MenuItems(0).MenuItems(0).MenuItems(0).PerformClick() ' File > New > Notebook

            ' Notebook explorer (InitializeComponentPart3), help contents and glossary.
            Dim notebook As TreeView = CType(Find(main, "TreeView1"), TreeView)
            Assert.Same(Find(main, "PanelNotebook"), notebook.Parent)
            Assert.Equal("Algebra", notebook.Nodes(0).Text)
            Assert.Equal("Problem 1", notebook.Nodes(0).Nodes(0).Nodes(0).Text)
            Assert.Equal(7, CType(Find(main, "TreeView3"), TreeView).Nodes.Count)
            Assert.Contains("Quadratic Formula", CType(Find(main, "ListBox1"), ListBox).Items.Cast(Of String))

            ' Typing in the input box draws the problem on the page, in the program's notation.
            Dim paper As frmPaper = CType(main.MdiChildren.Single(), frmPaper)
            Find(main, "TextBox4").Text = "2x^2+3x-5"
            Assert.Equal("", unexpected)
            Assert.Equal("2x^2+3x-5", paper.BuildStr)
            Assert.Equal("2x<E>2<e>+3x-5", paper.FixInput(paper.BuildStr))
            Dim page As Bitmap = CType(paper.newPic(0).BackgroundImage, Bitmap)
            Dim inked As Integer = 0
            For x As Integer = 60 To 300
                For y As Integer = 60 To 110
                    If page.GetPixel(x, y).GetBrightness < 0.5 Then inked += 1
                Next
            Next
            Assert.True(inked > 50, "nothing drawn where the input is written")
            ' Up with the caret at the end finds no fraction to move to; a typed "&" is dropped
            ' where it was typed.
            Dim input As TextBox = CType(Find(main, "TextBox4"), TextBox)
            input.SelectionStart = input.Text.Length
            main.GetType().GetMethod("TextBox4_KeyUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main, {input, New KeyEventArgs(Keys.Up)})
            Assert.Equal(9, input.SelectionStart)
            input.SelectionStart = 2
            input.SelectedText = "&"
            Assert.Equal("2x^2+3x-5", input.Text)
            Assert.Equal(2, input.SelectionStart)
        Finally
            answer.Stop()
            answer.Dispose()
            main.Close()
        End Try
    End Sub

    ''' <summary>
    ''' File > Save Notebook names the notebook after its file, and opening the file (as the program
    ''' does with a path on its command line) brings back both problem pages with their input, the
    ''' graph and the document; each page shows its own toolbar, then and in a new notebook.
    ''' </summary>
    <Fact>
    Public Sub ANotebookWithTwoProblemsIsSavedAndOpenedAgain()
        WithNotebookSavedAndOpened(False,
            Sub(main, notebook)
                Assert.Equal({"Problem 1", "Problem 2", "Graph 1", "Document 1"}, main.MdiChildren.Select(Function(p) p.Text))
                Assert.Equal({"2x+3=7", "x^2-5x+6=0"}, main.MdiChildren.OfType(Of frmPaper).Select(Function(p) p.BuildStr))

                ' Each page chosen in the Notebook Explorer shows its own toolbar, the graph at its top.
                notebook.Focus()
                notebook.SelectedNode = notebook.Nodes(0).Nodes(0).Nodes(0)
                Assert.True(Find(main, "PaperPanel").Visible)
                notebook.SelectedNode = notebook.Nodes(0).Nodes(1).Nodes(0)
                Assert.True(Find(main, "GraphPanel").Visible)
                Assert.False(Find(main, "PaperPanel").Visible)
                Assert.Equal(0, main.MdiChildren(2).AutoScrollPosition.Y)

                ' A new notebook shows its problem page's toolbar only: the others went with their pages.
                main.Menu.MenuItems(0).MenuItems(0).MenuItems(0).PerformClick() ' File > New > Notebook
                Assert.IsType(Of frmPaper)(main.MdiChildren.Single())
                Assert.True(Find(main, "PaperPanel").Visible)
                Assert.False(Find(main, "GraphPanel").Visible)
                Assert.False(Find(main, "DocPanel").Visible)
            End Sub)
    End Sub

    ''' <summary>
    ''' Closing a page in a notebook with every kind of page, opened from its file: the page shown
    ''' next shows only its own toolbar and menus.
    ''' </summary>
    <Fact>
    Public Sub AProblemPageClosedWithADocumentNextTakesItsEditMenuAlong()
        WithNotebookSavedAndOpened(True,
            Sub(main, notebook)
                notebook.SelectedNode = notebook.Nodes(0).Nodes(0).Nodes(1) ' Problem 2, with Document 1 behind it
                main.Menu.MenuItems(0).MenuItems(2).PerformClick() ' File > Close
                Assert.Equal("Document 1", main.ActiveMdiChild.Text)
                Assert.True(Find(main, "DocPanel").Visible)
                Assert.False(main.Menu.MenuItems(1).Visible) ' Edit
            End Sub)
    End Sub

    <Fact>
    Public Sub TheDocumentClosedAfterTheOpenShowsTheTestPageWithItsToolbar()
        WithNotebookSavedAndOpened(True,
            Sub(main, notebook)
                main.Menu.MenuItems(0).MenuItems(2).PerformClick() ' File > Close
                Assert.Equal("Test 1", main.ActiveMdiChild.Text)
                Assert.True(Find(main, "TestPanel").Visible)
            End Sub)
    End Sub

    ''' <summary>
    ''' Saves a new notebook of two problems, a graph, a test if asked, and a document, opens its file
    ''' and hands it on, Document 1 shown.
    ''' </summary>
    Private Shared Sub WithNotebookSavedAndOpened(ByVal withTest As Boolean, ByVal check As Action(Of Form, TreeView))
        Dim main As Form = CreateMainForm()
        Dim saved As String = Path.Combine(VB6.GetPath(), "Notebooks", "Save Test.bgx")
        File.Delete(saved)
        Dim click As Action(Of Control) = Sub(c) GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
        Dim messages As String = ""
        Dim answer As New Timer With {.Interval = 100}
        AddHandler answer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms
                    If TypeOf f Is frmSelect Then
                        Find(f, "TextBox1").Text = "Save Test"
                        click(Find(f, "ProblemButton"))
                        Exit For
                    ElseIf TypeOf f Is frmTopics Then
                        click(Find(f, "OKButton")) ' the first topic
                        Exit For
                    ElseIf f.Text = "Save Galmevex Notebook" Then
                        f.AcceptButton.PerformClick() ' the name it suggests
                        Exit For
                    ElseIf TypeOf f Is frmDialog AndAlso f.Visible Then
                        ' Yes closes the open notebook; any other message is a failure.
                        If Find(f, "Button1").Text <> "Yes" Then messages &= Find(f, "DisplayString").Text & " "
                        click(Find(f, "Button1"))
                        Exit For
                    End If
                Next
            End Sub
        answer.Start()
        Try
            main.Show()
            If main.MdiChildren.Length = 0 Then main.Menu.MenuItems(0).MenuItems(0).MenuItems(0).PerformClick() ' File > New > Notebook
            messages = ""
            Find(main, "TextBox4").Text = "2x+3=7"
            Find(main, "ProblemButton").Focus() ' as a click on the toolbar does
            click(Find(main, "ProblemButton"))
            Find(main, "TextBox4").Text = "x^2-5x+6=0"
            CType(main, frmMainSolved).LoadNewGraph()
            If withTest Then main.GetType().GetMethod("LoadNewTest", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main, Nothing)
            CType(main, frmMainSolved).LoadNewDocument()
            main.Menu.MenuItems(0).MenuItems(4).PerformClick() ' File > Save Notebook
            Dim notebook As TreeView = CType(Find(main, "TreeView1"), TreeView)
            Assert.Equal("Save Test", notebook.Nodes(0).Text)

            notebook.Nodes(0).Text = ""
            main.GetType().GetMethod("OpenNotebook", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main, {saved})
            For i As Integer = 1 To 10 ' the carets blink
                Application.DoEvents()
                Threading.Thread.Sleep(100)
            Next
            Assert.Equal("", messages)
            Assert.Equal("Save Test", notebook.Nodes(0).Text)
            Assert.Equal("Document 1", main.ActiveMdiChild.Text)
            check(main, notebook)
        Finally
            answer.Stop()
            answer.Dispose()
            main.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The startup object creates the main form as the framework does (OnCreateMainForm). Each
    ''' start stands for a new process: the shared pencil window that an earlier main window
    ''' closed with itself is made again. xunit runs a shadow copy of the program, so the files that
    ''' the start reads beside it are copied to where GetPath looks (as in HelpTests).
    ''' </summary>
    Friend Shared Function CreateMainForm() As Form
        For Each name As String In {"splash.bmp", "glossary.txt"}
            Dim target As String = Path.Combine(VB6.GetPath(), "Resources", name)
            Directory.CreateDirectory(Path.GetDirectoryName(target))
            If Not File.Exists(target) Then File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Resources", name), target)
        Next
        Dim pencil As FieldInfo = GetType(frmMainSolved).Assembly.GetType("algebra2Solved06.SolvedSpecific").GetField("ChildPencil")
        If CType(pencil.GetValue(Nothing), Form).IsDisposed Then pencil.SetValue(Nothing, New frmPencil)
        Dim appType As Type = GetType(frmMainSolved).Assembly.GetType("algebra2Solved06.My.MyApplication")
        Dim app As Object = Activator.CreateInstance(appType, True)
        appType.GetMethod("OnCreateMainForm", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app, Nothing)
        Return CType(appType.GetProperty("MainForm", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(app), Form)
    End Function

End Class
