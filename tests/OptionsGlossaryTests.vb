Imports System.Linq
Imports System.Reflection
Imports System.IO
Imports Microsoft.Win32
Imports algebra2Solved06

''' <summary>
''' The Options dialog (its OK checks and ApplyOptions, the main window's save on close and read
''' at start, Reset Quick Tips) and the glossary (search box, definition window, its links).
''' The main window is built but not started; the settings go to a key of their own, so that a
''' running copy of the program keeps its own.
''' </summary>
Public Class OptionsGlossaryTests
    Implements IDisposable

    Private ReadOnly main As New frmMainSolved
    Private ReadOnly dialogs As New List(Of String)
    Private ReadOnly answer As New Timer With {.Interval = 100}
    Private Const KeyName As String = "SOFTWARE\Galmevex\OptionsGlossaryTests"
    ' The program's own settings and key, given back when the test ends.
    Private ReadOnly saved As Object() = {regKey, gStepDetail, gRoundVar, gShowAnswerOnly, gShowStepByStep, gProblemFontSize}

    Public Sub New()
        MainForm = main
        regKey = Registry.CurrentUser.CreateSubKey(KeyName)
        ' Every message box is answered with its first button (Yes / OK) and its text kept.
        AddHandler answer.Tick,
            Sub()
                For Each box As frmDialog In Application.OpenForms.OfType(Of frmDialog)().ToList()
                    dialogs.Add(CType(Ctl(box, "DisplayString"), Label).Text)
                    Click(CType(Ctl(box, "Button1"), Control))
                Next
            End Sub
        answer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        answer.Dispose()
        For Each f As Form In Application.OpenForms.OfType(Of frmExplain)().ToList()
            f.Close()
        Next
        main.Dispose()
        Registry.CurrentUser.DeleteSubKeyTree(KeyName, False)
        regKey = saved(0) : gStepDetail = saved(1) : gRoundVar = saved(2) : gShowAnswerOnly = saved(3) : gShowStepByStep = saved(4) : gProblemFontSize = saved(5)
    End Sub

    Private Shared Sub Click(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>A control of a form, reached through its Friend WithEvents property.</summary>
    Private Shared Function Ctl(ByVal owner As Object, ByVal name As String) As Object
        Return owner.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(owner)
    End Function

    Private Shared Sub Run(ByVal target As Object, ByVal name As String, ParamArray args As Object())
        target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Sub

    ''' <summary>Opens Options on the Problem tab, lets change set its controls, and presses OK.</summary>
    Private Shared Function OkWith(ByVal change As Action(Of frmOptions)) As frmOptions
        Dim options As New frmOptions With {.WhichOption = 1}
        options.Show()
        change(options)
        Click(CType(Ctl(options, "ButtonOK"), Control))
        Return options
    End Function

    <Fact>
    Public Sub OkAppliesTheProblemOptionsAndTheySurviveARestart()
        gStepDetail = 1 : gRoundVar = 2 : gShowAnswerOnly = False : gShowStepByStep = True : gProblemFontSize = 0
        Dim options As frmOptions = OkWith(
            Sub(o)
                Ctl(o, "DetailCombo").SelectedIndex = 2
                Ctl(o, "RoundVarText").Text = "4"
                Ctl(o, "PaperFontSizeCombo").SelectedIndex = 1
                Ctl(o, "CheckShowAnswerOnly").Checked = True
            End Sub)
        Assert.True(options.ClickOk)
        Assert.Empty(dialogs)
        ' Answer only clears step-by-step, so both are applied together.
        Assert.Equal({2, 4, 1}, {gStepDetail, gRoundVar, gProblemFontSize})
        Assert.True(gShowAnswerOnly)
        Assert.False(gShowStepByStep)

        ' Closing the main window writes them; the next start reads them back.
        Run(main, "frmMainSolved_Closed", main, EventArgs.Empty)
        gStepDetail = 1 : gRoundVar = 2 : gShowAnswerOnly = False : gShowStepByStep = True : gProblemFontSize = 0
        regKey = Registry.CurrentUser.OpenSubKey(KeyName, True)
        Run(main, "LoadSettings")
        Assert.Equal({2, 4, 1}, {gStepDetail, gRoundVar, gProblemFontSize})
        Assert.True(gShowAnswerOnly)
        Assert.False(gShowStepByStep)
    End Sub

    <Theory>
    <InlineData("9", True)>
    <InlineData("10", False)>
    <InlineData("2.5", False)>
    <InlineData("-1", False)>
    <InlineData("x+", False)>
    <InlineData("99999999999", False)>
    Public Sub RoundingDigitsMustBeAWholeNumberFrom0To9(ByVal digits As String, ByVal accepted As Boolean)
        gRoundVar = 2
        Dim options As frmOptions = OkWith(Sub(o) Ctl(o, "RoundVarText").Text = digits)
        Assert.Equal(accepted, options.ClickOk)
        Assert.Equal(If(accepted, CInt(digits), 2), gRoundVar)
        If accepted Then
            Assert.Empty(dialogs)
        Else
            ' Nothing is applied, the reason is shown, and the dialog stays open.
            Assert.Equal({"Rounding Digits must be an integer greater than or equal to 0, and less than 10."}, dialogs.ToArray())
            Assert.True(options.Visible)
            options.Close()
        End If
    End Sub

    <Fact>
    Public Sub ResetQuickTipsShowsEveryTipAgain()
        regKey.SetValue("QuickTipDivision", True)
        regKey.SetValue("QuickTipNewProb", True)
        regKey.SetValue("ShowPencil", True)
        Dim options As New frmOptions With {.WhichOption = 0}
        options.Show()
        Click(CType(Ctl(options, "QuickTipsButton"), Control))
        options.Close()
        Assert.Single(dialogs)
        ' The tips read False as "not shown yet"; other settings stay as they were.
        Assert.Equal(False, CBool(regKey.GetValue("QuickTipDivision")))
        Assert.Equal(False, CBool(regKey.GetValue("QuickTipNewProb")))
        Assert.Equal(True, CBool(regKey.GetValue("ShowPencil")))
    End Sub

    Private Sub LoadGlossary()
        GlossaryText = Split(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Resources", "glossary.txt")), vbCrLf)
        Run(main, "PopIndex")
    End Sub

    <Theory>
    <InlineData("poly", "polynomial", "Polynomial")>
    <InlineData("QUAD", "QUADratic Equation", "Quadratic Equation")>
    <InlineData("zz", "zz", Nothing)>
    Public Sub TypingInTheGlossaryBoxCompletesTheTerm(ByVal typed As String, ByVal shown As String, ByVal selected As String)
        LoadGlossary()
        Dim box As TextBox = CType(Ctl(main, "TextBox2"), TextBox)
        box.Text = typed
        main.FindInList()
        Assert.Equal(shown, box.Text)
        Assert.Equal(selected, CStr(CType(Ctl(main, "ListBox1"), ListBox).SelectedItem))
        ' The completed tail is selected, so the next key replaces it.
        Assert.Equal(shown.Length - typed.Length, box.SelectionLength)
    End Sub

    <Fact>
    Public Sub TheDefinitionFitsItsWindowAndItsGlossaryWordsOpenTheirOwn()
        LoadGlossary()
        CType(Ctl(main, "TextBox2"), TextBox).Text = "polynomial"
        main.FindInList()
        main.ClickGlossary()
        Dim definition As frmExplain = Application.OpenForms.OfType(Of frmExplain)().Single()
        Assert.Contains("POLYNOMIAL:", definition.ExplainText)
        ' The text is wrapped to the window it is shown in.
        Dim area As PictureBox = CType(Ctl(definition, "ExplainArea"), PictureBox)
        Assert.InRange(area.Width, 1, definition.ClientSize.Width)

        Dim link As LinkLabel = area.Controls.OfType(Of LinkLabel)().First(Function(l) CStr(l.Tag).ToLower = "monomial")
        Dim clicked As New LinkLabel.Link()
        link.GetType().GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(link, {New LinkLabelLinkClickedEventArgs(clicked)})
        Assert.Contains(Application.OpenForms.OfType(Of frmExplain)(), Function(f) f.ExplainText.Contains("MONOMIAL:"))
        Assert.Empty(dialogs)
    End Sub

End Class

''' <summary>
''' From the program's start: the pencil waits over the work area, not over the menus, and what
''' Options sets shows in the next problem solved (detail, answer only, font size).
''' </summary>
<Collection("SolveTests")>
Public Class OptionsFromStartTests

    Private Const KeyName As String = "SOFTWARE\Galmevex\OptionsFromStartTests"

    Private Shared Function Find(ByVal parent As Control, ByVal name As String) As Control
        Return parent.Controls.Find(name, True)(0)
    End Function

    Private Shared Sub Click(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub TheNextSolvedProblemShowsWhatOptionsSet()
        Dim saved As Object() = Nothing
        Dim main As frmMainSolved = CType(StartTests.CreateMainForm(), frmMainSolved)
        Dim pencil As Form = CType(GetType(frmMainSolved).Assembly.GetType("algebra2Solved06.SolvedSpecific").GetField("ChildPencil").GetValue(Nothing), Form)
        Dim pencilAtStart As Drawing.Point = Drawing.Point.Empty
        Dim answer As New Timer With {.Interval = 100}
        AddHandler answer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms
                    If TypeOf f Is frmSelect Then
                        pencilAtStart = pencil.Location
                        Find(f, "TextBox1").Text = "Algebra"
                        Click(Find(f, "ProblemButton"))
                        Exit For
                    ElseIf TypeOf f Is frmOptions AndAlso f.Visible Then
                        CType(Find(f, "DetailCombo"), ComboBox).SelectedIndex = 2
                        CType(Find(f, "PaperFontSizeCombo"), ComboBox).SelectedIndex = 1
                        CType(Find(f, "CheckShowAnswerOnly"), CheckBox).Checked = True
                        Click(Find(f, "ButtonOK"))
                        Exit For
                    ElseIf TypeOf f Is frmDialog AndAlso f.Visible AndAlso Find(f, "DisplayString").Visible Then
                        f.Close()
                        Exit For
                    End If
                Next
            End Sub
        answer.Start()
        Try
            main.Show()
            ' The settings the start read are given back at the end, and the window writes its own
            ' to a key of the test's, so that the program's settings stay as they were.
            saved = {gStepDetail, gShowAnswerOnly, gShowStepByStep, gShowPaperExplanation, gProblemFontSize, regKey}
            regKey = Registry.CurrentUser.CreateSubKey(KeyName)
            If main.MdiChildren.Length = 0 Then main.Menu.MenuItems(0).MenuItems(0).MenuItems(0).PerformClick() ' File > New > Notebook
            Dim paper As frmPaper = CType(main.MdiChildren(0), frmPaper)
            Assert.False(pencilAtStart.IsEmpty, "the pencil sits in the corner of the screen")
            Assert.True(main.RectangleToScreen(main.ClientRectangle).Contains(pencilAtStart), pencilAtStart.ToString)

            main.ShowOptions(1)
            SolveTests.Answer(main, "x^2+5x+6", "Factor using any method")
            Dim prob As Problem = CType(GetType(frmPaper).GetField("NewProb", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(paper), Problem)
            ' High detail, straight to the answer, in the large font.
            Assert.Equal(3, prob.detail)
            Assert.Equal(prob.results.stepCount, GetType(frmPaper).GetField("currentStep", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(paper))
            Assert.False(Find(main, "StepButton").Enabled)
            Assert.Equal(14, paper.newfPrint.Font.Size)
        Finally
            answer.Stop()
            answer.Dispose()
            main.Close()
            Registry.CurrentUser.DeleteSubKeyTree(KeyName, False)
            If saved IsNot Nothing Then gStepDetail = saved(0) : gShowAnswerOnly = saved(1) : gShowStepByStep = saved(2) : gShowPaperExplanation = saved(3) : gProblemFontSize = saved(4) : regKey = saved(5)
        End Try
    End Sub

End Class
