Imports algebra2Solved06

''' <summary>
''' The subject table (SubjectData.getSubjectData), the chapter menu built on it (Curriculum) and
''' the topics the topic box offers for a typed problem.
''' </summary>
Public Class SubjectDataTests

    Private Shared Function Algebra2() As ProductName
        Return New ProductName(True) With {.isAlgebra2 = True}
    End Function

    ''' <summary>
    ''' One SubjectData is reused over many ids: a child loads its parent first and then its own
    ''' record, and nothing is left from the subject loaded before, not even the fields
    ''' setSubjectData does not clear.
    ''' </summary>
    <Fact>
    Public Sub ChildAfterParentAndAfterAnotherSubjectKeepsNothingStale()
        Dim data As New SubjectData()
        data.setSubjectData("2")
        Assert.True(data.defaultTopic)
        data.setSubjectData("1102") ' loads "11", then "1102"
        Assert.Equal("log_equation", data.category)
        Assert.Equal("Logarithmic Equations", data.practiceTest)
        Assert.Equal("solve", data.solveMethod)
        Assert.False(data.defaultTopic)
        data.setSubjectData("4") ' one character: no parent
        Assert.Equal("function", data.category)
        Assert.Equal("Functions", data.practiceTest)
    End Sub

    ''' <summary>
    ''' Every Algebra 2 subject and its parent are in the registry that SubjectData.New probes,
    ''' and each is an Algebra 2 subject with a title, an example style and a solve method.
    ''' </summary>
    <Fact>
    Public Sub EveryAlgebra2SubjectAndItsParentAreRegistered()
        Dim menu As New ChapterMenu(Algebra2(), False)
        Assert.Equal(78, menu.subjects.Count)
        For Each id As Integer In menu.subjects.Keys
            Dim s As String = CStr(id)
            Assert.Contains(s, globalSubjIds.ToArray)
            If s.Length > 1 Then Assert.Contains(s.Substring(0, If(s.Length = 4, 2, 1)), globalSubjIds.ToArray)
            Dim subj As New Subject(s, False, Algebra2())
            Assert.Contains("alg2", subj.progName)
            Assert.NotEqual("", subj.title)
            Assert.NotEqual("", subj.exampleStyle)
            Assert.NotEqual("", subj.solveMethod)
        Next
        Assert.DoesNotContain("5000", globalSubjIds.ToArray)
    End Sub

    ''' <summary>
    ''' The chapter menu (frmTopics) lists the 13 chapters, each with its own topics by title.
    ''' </summary>
    <Fact>
    Public Sub ChapterMenuListsEachChaptersTopics()
        Dim menu As New ChapterMenu(Algebra2(), False)
        Dim chapters As ArrayList = menu.getChapterList()
        Assert.Equal(13, chapters.Count)
        Assert.Equal("Simplifying Polynomials", chapters(0))
        Assert.Equal("Conic Sections", chapters(12))
        Dim counts() As Integer = {11, 8, 6, 5, 4, 5, 4, 4, 9, 2, 7, 9, 4}
        Dim titles As New Hashtable
        For i As Integer = 0 To 12
            Dim topics As ArrayList = menu.getSubjectsForChapter(CStr(chapters(i)))
            Assert.Equal(counts(i), topics.Count)
            For Each subj As Subject In topics
                Assert.Equal(i + 1, menu.subjects(subj.id))
                titles.Add(subj.title, subj.id) ' titles are unique
            Next
        Next
        ' The practice test chooser hides 704.
        menu.practiceTest = True
        Assert.Equal(4, menu.getSubjectsForChapter("Systems of Equations").Count)
    End Sub

    ''' <summary>
    ''' The topic box for a problem of each chapter, typed as the problem page passes it on
    ''' (frmPaper.FixInput): the topics that fit it, best first, each action once.
    ''' </summary>
    <Theory>
    <InlineData("<F>(x<E>2<e>+5x+6)/(x+2)<f>", "Divide using synthetic division|Divide using long division|Find the domain|Simplify")>
    <InlineData("x<E>2<e>+5x+6", "Factor using any method|Simplify|Find the degree")>
    <InlineData("(1,2),(3,4)", "Find the slope|Find the equation of the line")>
    <InlineData("<R>12x<E>3<e><r>", "Simplify|Write with a rational exponent")>
    <InlineData("<F>1/x<f>+<F>1/(x+1)<f>=2", "Solve the equation")>
    <InlineData("2x+3y=6,x-y=1", "Solve by substitution|Solve by elimination|Solve by graphing|Solve using Cramer's rule|Solve using Gauss-Jordan elimination")>
    <InlineData("x+y-z=1,x-y+z=2,x+y+z=6", "Solve by substitution|Solve by elimination|Solve using Cramer's rule|Solve using Gauss-Jordan elimination")>
    <InlineData("x<E>2<e>-5x+6=0", "Solve the equation|Solve by completing the square|Solve using the quadratic formula|Solve by factoring")>
    <InlineData("9x(x+2)-40+2=2", "Solve the equation|Solve by completing the square|Solve using the quadratic formula|Solve by factoring")>
    <InlineData("<F>(x+1)/(x-1)<f>>0", "Solve the inequality")>
    <InlineData("-3<2x+1<5", "Solve the compound inequality")>
    <InlineData("<O>f,x<o>=2x+3", "Simplify the function|Find the domain|Find the range|Find the inverse function")>
    <InlineData("<F>(2+3i)/(1-i)<f>", "Simplify")>
    <InlineData("2<E>x<e>=8", "Solve the equation|Convert to logarithmic form")>
    <InlineData("<M>1,2:3,4<m>", "Find the determinant|Find the inverse matrix|Find the reduced row echelon form|Find the transpose")>
    <InlineData("x<E>2<e>+y<E>2<e>=25", "Solve the equation|Find the intercepts|Identify the conic section")>
    <InlineData("y=x<E>2<e>+2x+1", "Solve the equation|Find the intercepts|Identify the conic section")>
    <InlineData("2x+3y=6", "Solve the equation|Find the intercepts")>
    <InlineData("y<E>2<e>-5y+6=0", "Solve the equation|Solve by completing the square|Find the intercepts|Solve using the quadratic formula|Solve by factoring")>
    <InlineData("<R>18<r>", "Simplify|Write with a rational exponent")>
    <InlineData("<F>(x<E>2<e>-5x+6)/2<f>", "Divide using long division|Find the domain|Simplify")>
    Public Sub TopicBoxOffersTheTopicsThatFitTheTypedProblem(ByVal typed As String, ByVal topics As String)
        Dim menu As New ChapterMenu(Algebra2(), False)
        menu.probIn = typed
        Dim screens As New List(Of String)
        For Each subj As Subject In menu.getUserChoiceList()
            screens.Add(subj.userScreen)
        Next
        Assert.Equal(topics, String.Join("|", screens))
    End Sub
End Class
