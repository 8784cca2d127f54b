Imports System.Reflection
Imports System.Text.RegularExpressions
Imports algebra2Solved06

''' <summary>
''' The Example button: frmTopics lists the Algebra 2 chapters and their topics, and the chosen
''' topic's Example generates a problem of that topic's form, at the chosen difficulty, that the
''' solver can solve.
''' </summary>
<Collection("SolveTests")>
Public Class ExampleTests

    Private Shared Function Algebra2() As ProductName
        Return New ProductName(True) With {.isAlgebra2 = True}
    End Function

    Private Shared Sub Click(ByVal form As Form, ByVal name As String)
        Dim c As Control = form.Controls.Find(name, True)(0)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Loads the chooser as showing it would (but without a window, so no message loop), picks a
    ''' chapter and a topic and presses OK (or Cancel).
    ''' </summary>
    Private Shared Function Choose(ByVal chapter As Integer, ByVal topic As Integer, ByVal button As String, ByRef chapterCount As Integer, ByRef topicCount As Integer) As frmTopics
        Dim saved As ProductName = basEffects.ProductInfo
        basEffects.ProductInfo = Algebra2()
        Try
            Dim foo As New frmTopics()
            foo.Text = "Example Problem"
            GetType(Form).GetMethod("OnLoad", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(foo, New Object() {EventArgs.Empty})
            Dim chapters As ListBox = CType(foo.Controls.Find("ChapterList", True)(0), ListBox)
            Dim topics As ListBox = CType(foo.Controls.Find("TopicList", True)(0), ListBox)
            chapterCount = chapters.Items.Count
            chapters.SelectedIndex = chapter
            topicCount = topics.Items.Count
            topics.SelectedIndex = topic
            Click(foo, button)
            Return foo
        Finally
            basEffects.ProductInfo = saved
        End Try
    End Function

    <Fact>
    Public Sub OkReturnsTheChosenTopic()
        Dim chapterCount, topicCount As Integer
        Dim foo As frmTopics = Choose(1, 2, "OKButton", chapterCount, topicCount)
        Assert.Equal(13, chapterCount)
        ' Factoring Polynomials holds 213 to 220.
        Assert.Equal(8, topicCount)
        Assert.Equal(215, foo.SelectedSubject.id)
    End Sub

    <Fact>
    Public Sub CancelChoosesNothing()
        Dim chapterCount, topicCount As Integer
        Assert.Null(Choose(0, 0, "CancelButton1", chapterCount, topicCount).SelectedSubject)
    End Sub

    ''' <summary>
    ''' One topic per chapter, at each difficulty, the way the Example button puts it on the page
    ''' (frmPaper.ExampleProblem): the text goes into the problem box, the topic box offers the
    ''' topic, and the problem as the page passes it on (frmPaper.FixInput) has the topic's form
    ''' and solves.
    ''' </summary>
    <Theory>
    <InlineData(23, "^\(.+\)/\(.+\)$")>
    <InlineData(213, "^[^()=_]*[a-z][^()=_]*$")>
    <InlineData(103, "^\(-?\d+,-?\d+\),m=-?\d+$")>
    <InlineData(107, "^(?=.*\|)[^=]*=[^=]*$")>
    <InlineData(111, "^[^=]*/[^=]*=[^=]*$|^[^=]*=[^=]*/[^=]*$")>
    <InlineData(700, "^[^_=]+=[^_=]+_[^_=]+=[^_=]+$")>
    <InlineData(100, "^(?=.*(\^2|[a-z]\())[^=]*=[^=]*$")>
    <InlineData(252, "^\d*x\^2[-+]\d*x$")>
    <InlineData(6, "^[^<>]+[<>]=?[^<>]+[<>]=?[^<>]+$")>
    <InlineData(402, "^f\(x\)=[^_]*x[^_]*_x=-?\d+$")>
    <InlineData(1500, "^[-+*/()^0-9i]*i[-+*/()^0-9i]*$")>
    <InlineData(1102, "^[^=]*(log|ln)[^=]*=[^=]+$")>
    <InlineData(1301, "^M\[[-0-9,_]+\][-+]?M\[[-0-9,_]+\]$")>
    <InlineData(1001, "^[^=]*x\^2[^=]*=0$")>
    Public Sub ExampleOfEachChapterHasItsFormAndSolves(ByVal id As Integer, ByVal form As String)
        Dim page As New SolveTests() ' puts the program's resource files in place
        Dim onPage As MethodInfo = GetType(SolveTests).GetMethod("OnPage", BindingFlags.NonPublic Or BindingFlags.Static)
        Dim body As Action(Of frmMainSolved, frmPaper, List(Of String)) =
            Sub(main, paper, messages)
                For level As Integer = 1 To 3
                    Dim ex As New Example(New Subject(CStr(id), False, Algebra2()))
                    ex.complexity = level
                    Dim text As String = ex.generate()
                    Assert.Matches(form, text)
                    main.Controls.Find("TextBox4", True)(0).Text = text
                    main.PopulateSubjects()
                    Dim topic As Subject = Nothing
                    For Each subj As Subject In CType(main.Controls.Find("UserChoice1", True)(0), ComboBox).Items
                        If subj.id = id Or subj.userScreen = New Subject(CStr(id), False, Nothing).userScreen Then topic = subj
                    Next
                    Assert.True(topic IsNot Nothing, id & " is not offered for " & text)
                    topic.productInfo = Algebra2()
                    Dim prob As New Problem(paper.FixInput(text, True, False), 2, topic)
                    prob.solve()
                    Assert.True(prob.success And prob.results.stepCount > 0, id & " did not solve " & text)
                Next
            End Sub
        onPage.Invoke(Nothing, New Object() {body, Nothing})
    End Sub

    ''' <summary>
    ''' The difficulty sets the size: matrix addition uses level-by-level or one larger matrices.
    ''' </summary>
    <Theory>
    <InlineData(1)>
    <InlineData(2)>
    <InlineData(3)>
    Public Sub DifficultySetsTheProblemSize(ByVal level As Integer)
        Dim ex As New Example(New Subject("1301", False, Algebra2()))
        ex.complexity = level
        Dim first As String = Regex.Match(ex.generate(), "M\[([^\]]*)\]").Groups(1).Value
        Dim rows As Integer = first.Split("_"c).Length
        Assert.InRange(rows, level, level + 1)
    End Sub

    ''' <summary>
    ''' Styles that no Algebra 2 topic names, set on the subject directly: a square's perimeter
    ''' has equal sides, every triple-angle term names its function, and a right triangle with
    ''' one angle given has its right angle in the second place (C).
    ''' </summary>
    <Fact>
    Public Sub StyleGivesItsForm()
        Dim forms As New Dictionary(Of String, String) From {
            {"perim_square", "^A\[R,(\d+),\1\]$"},
            {"triple_angle_formula", "^(\+?\d*(sin|cos|tan)\(\d+[xyzT]\))+$"},
            {"find_angle_given_angle", "^T\[[\d.]*,90,[\d.]*,,,\]$"}}
        For Each style As String In forms.Keys
            For seed As Integer = 0 To 29
                Dim subj As New Subject("202", False, Algebra2())
                Dim data As Object = GetType(Subject).GetField("subjData", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(subj)
                data.GetType().GetField("_example", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(data, style)
                Dim ex As New Example(subj, seed) With {.complexity = 1 + seed Mod 3}
                Assert.Matches(forms(style), ex.generate())
            Next
        Next
    End Sub

End Class
