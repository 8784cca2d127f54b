Imports System.Threading
Partial Public Class frmDialog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once from Timer1, after the dialog is shown. For each test row (TestTopic, TestDifficulty
    ''' 1 to 3, TestNumber 1 to 25) it generates that many examples of the topic and solves each as a
    ''' practice test problem, each on a thread of its own while the progress bar fills. NewProb and
    ''' ExampleProb hold the problems of all rows in row order; ProbTopic holds each row's title, as
    ''' MakeTest reads them. An example that does not solve is generated again (at most 3 tries).
    ''' </summary>
    Private Sub CreatePT()
        Dim count, probCount, tries As Integer
        Dim total As Integer = 0
        Dim k As Integer = 0
        For count = 0 To TestNumber.Count - 1
            total += TestNumber(count)
        Next
        ReDim exampleThread(total - 1)
        ReDim NewExample(total - 1)
        ReDim probThread(total - 1)
        ReDim NewProb(total - 1)
        ReDim ExampleProb(total - 1)
        ReDim ProbTopic(TestTopic.Count - 1)
        For count = 0 To TestTopic.Count - 1
            Dim subj As Subject = TestTopic(count)
            ' The rows' subjects are made without a product, and the solver reads it.
            subj.productInfo = ProductInfo
            ProbTopic(count) = subj.title
            For probCount = 1 To TestNumber(count)
                For tries = 1 To 3
                    NewExample(k) = New Example(subj)
                    NewExample(k).complexity = TestDifficulty(count)
                    exampleThread(k) = New Thread(AddressOf NewExample(k).generatePT)
                    RunThread(exampleThread(k))
                    ExampleProb(k) = NewExample(k).exampleProb
                    ' The example is in typed form; the solver and the test page take the tagged
                    ' form that the paper makes of typed input.
                    If Not NewExample(k).isDrawMode Then ExampleProb(k) = TagInput(ExampleProb(k))
                    NewProb(k) = New Problem(ExampleProb(k), gStepDetail, subj)
                    NewProb(k).isPracticeTestProblem = True
                    ' gMCOptions 0 to 4 stands for 2 to 6 choices: the answer and its alternatives.
                    NewProb(k).numberOfAltAnswers = gMCOptions + 1
                    probThread(k) = New Thread(AddressOf NewProb(k).solve)
                    RunThread(probThread(k))
                    If NewProb(k).success And NewProb(k).results.answer <> "" Then Exit For
                Next
                k += 1
                Progress.Width = CInt(ProgressBar.Width * k / total)
                Progress.Refresh()
            Next
        Next
        DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Starts the thread and keeps the dialog painted until it ends.
    ''' </summary>
    Private Sub RunThread(ByVal getThread As Thread)
        getThread.Start()
        While getThread.IsAlive
            Application.DoEvents()
            Thread.Sleep(5)
        End While
    End Sub

    ''' <summary>
    ''' The tags that frmPaper.FixInput(text, True, False) puts into typed input, for example
    ''' "x^2-9" becomes "x&lt;E&gt;2&lt;e&gt;-9". The allowed keys are the paper's.
    ''' </summary>
    Private Function TagInput(ByVal getString As String) As String
        Dim newfPrint As New clsFprint
        newfPrint.AllowedBegin = ""
        newfPrint.AllowedKeyString = "1234567890abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ()[]./*+-^~,`|{<>=?:&_%!'$"
        newfPrint.AllowedPhrases = ""
        newfPrint.Explanation = ""
        TagInput = newfPrint.CheckFinalString(getString)
        If TagInput = "" Then Exit Function
        TagInput = TagInput.Replace("sqrt", "~").Replace("sqr", "~")
        TagInput = TagInput.Replace("and", "O").Replace("or", "U").Replace("Pi", "`").Replace("pi", "`")
        TagInput = newfPrint.InsertCTags(newfPrint.InsertMTags(newfPrint.InsertETags(newfPrint.InsertRTags(newfPrint.InsertJTags(newfPrint.InsertFTags(newfPrint.InsertQMarks(newfPrint.InsertAbs(TagInput)), True, True)), True), True)))
        If TagInput = "" Then Exit Function
        TagInput = newfPrint.AbsCleanup(newfPrint.InsertNTags(newfPrint.InsertSTags(newfPrint.InsertOTags(TagInput, True))))
        TagInput = newfPrint.InsertSubscript(TagInput)
    End Function

End Class
