Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports algebra2Solved06

''' <summary>
''' Practice tests: the test page's rows become solved problems (frmDialog.CreatePT) and one
''' MCTestRecord per topic (frmPracticeTest.MakeTest), shown by frmTest, which scores the chosen
''' answers and records a signed-in student's score in the database that frmDB reads (a new file
''' per test, as in StudentDatabaseTests). Message boxes are answered with their first button.
''' </summary>
Public Class PracticeTestTests
    Implements IDisposable

    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "pt12-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly SavedConnection As String = ConnectionString
    Private ReadOnly SavedProduct As ProductName = ProductInfo
    Private ReadOnly Said As New List(Of String)

    Public Sub New()
        Directory.CreateDirectory(Folder)
        ConnectionString = "PROVIDER=Microsoft.Jet.OLEDB.4.0;DATA SOURCE=" & Folder & "\db.mdb;"
        CurrentUser = ""
        ProductInfo = New ProductName(True) With {.isAlgebra2 = True}
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        ConnectionString = SavedConnection
        ProductInfo = SavedProduct
        CurrentUser = ""
        Directory.Delete(Folder, True)
    End Sub

    ''' <summary>Runs the action while every message box it opens is answered (not the progress box).</summary>
    Private Sub Answering(ByVal action As Action)
        Dim timer As New Timer With {.Interval = 20}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                       Dim box As frmDialog = TryCast(f, frmDialog)
                                       If box Is Nothing OrElse box.DoPTOnLoad OrElse box.DialogResult <> DialogResult.None Then Continue For
                                       Said.Add(Find(box, "DisplayString").Text)
                                       box.Button1Clicked = True
                                       box.DialogResult = DialogResult.OK
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
    End Sub

    Private Shared Function Find(ByVal parent As Control, ByVal name As String) As Control
        Return parent.Controls.Find(name, True)(0)
    End Function

    Private Shared Sub Press(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>The radio buttons of question k (0-based) on the test's paper, a) first.</summary>
    Private Shared Function ChoicesOf(ByVal test As frmTest, ByVal k As Integer) As List(Of RadioButton)
        Dim all As List(Of RadioButton) = Find(test, "PaperImage").Controls.OfType(Of RadioButton)().ToList()
        Dim result As New List(Of RadioButton)
        Dim question As Integer = -1
        For Each b As RadioButton In all
            If CInt(b.Tag) = 0 Then question += 1
            If question = k Then result.Add(b)
        Next
        Return result
    End Function

    Private Shared Function Record(ByVal heading As String, ByVal ParamArray questions()() As String) As MCTestRecord
        Dim r As New MCTestRecord With {.Heading = heading}
        For Each q As String() In questions
            r.Questions.Add(q(0))
            r.Answers.Add(q(1))
            r.AltAnswers.Add(New ArrayList(q.Skip(2).ToArray()))
        Next
        Return r
    End Function

    Private Shared Function MultipleChoice(ByVal subject As String, ByVal ParamArray records() As MCTestRecord) As frmTest
        Dim test As New frmTest With {.TestVersion = 1, .TestSubject = subject, .TestDifficulty = "Beginner"}
        test.MCTestArrayList.AddRange(records)
        test.Show()
        Return test
    End Function

    ''' <summary>
    ''' A test of three Algebra 2 topics, made on a test page as the toolbar makes it: each record
    ''' holds its topic's five generated questions with the answers the solver gives them; the view
    ''' test shows them without choices, the multiple choice test with the answer among the choices.
    ''' </summary>
    <Fact>
    Public Sub CreatedTestHoldsEachTopicsSolvedQuestions()
        Dim ids() As Integer = {213, 23, 205}
        Using main As New frmMainSolved
            Dim page As New frmPracticeTest With {.MdiParent = main, .Tag = "Test 1"}
            GetType(Form).GetMethod("OnLoad", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(page, New Object() {EventArgs.Empty})
            For Each id As Integer In ids
                page.CreateNewRow(id, 4, 0)
            Next
            Answering(Sub() page.CreateTest())
            Assert.Empty(Said)

            page.MakeTest(2)
            Dim view As frmTest = page.OwnedForms.OfType(Of frmTest)().Last()
            Assert.Equal({"Factoring Using Any Method", "Long Division of Polynomials", "Simplifying Radicals"},
                         view.MCTestArrayList.Cast(Of MCTestRecord)().Select(Function(r) r.Heading).ToArray())
            Assert.Empty(Find(view, "PaperImage").Controls)
            For i As Integer = 0 To 2
                Dim r As MCTestRecord = view.MCTestArrayList(i)
                Assert.Equal(5, r.Questions.Count)
                Dim subj As New Subject(CStr(ids(i)), False, ProductInfo) With {.productInfo = ProductInfo}
                For q As Integer = 0 To 4
                    Dim again As New Problem(CStr(r.Questions(q)), gStepDetail, subj)
                    again.solve()
                    Assert.NotEqual("", CStr(r.Answers(q)))
                    Assert.Equal(again.results(again.results.stepCount), CStr(r.Answers(q)))
                Next
            Next

            page.MakeTest(1)
            Dim choice As frmTest = page.OwnedForms.OfType(Of frmTest)().Last()
            Assert.NotSame(view, choice)
            Dim k As Integer = 0
            For Each r As MCTestRecord In choice.MCTestArrayList
                For q As Integer = 0 To r.Questions.Count - 1
                    Dim buttons As List(Of RadioButton) = ChoicesOf(choice, k)
                    ' At most gMCOptions + 1 alternatives: a random question may have fewer distinct ones.
                    Assert.InRange(buttons.Count, 1, gMCOptions + 2)
                    Assert.Single(buttons, Function(b) b.AccessibleName.Substring(3) = CStr(r.Answers(q)))
                    k += 1
                Next
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Check scores the chosen answers (none chosen counts as wrong), marks the right choice green
    ''' and a wrong pick red, and shows the score.
    ''' </summary>
    <Theory>
    <InlineData("RRWN", 50)>
    <InlineData("RRRR", 100)>
    <InlineData("NNNW", 0)>
    Public Sub CheckScoresTheChosenAnswers(ByVal picks As String, ByVal score As Integer)
        Dim test As frmTest = MultipleChoice("Factoring Using Any Method",
            Record("Factoring Using Any Method", {"x<E>2<e>-9", "(x+3)(x-3)", "(x+9)(x-1)", "(x-3)(x-3)", "(x+2)(x-5)"},
                                                 {"x<E>2<e>+5x+6", "(x+2)(x+3)", "(x+1)(x+6)", "(x-2)(x-3)", "(x+5)(x+1)"}),
            Record("Simplifying Radicals", {"<R>18<r>", "3<R>2<r>", "2<R>3<r>", "9<R>2<r>", "6"},
                                           {"<R>12<r>", "2<R>3<r>", "3<R>2<r>", "4<R>3<r>", "6<R>2<r>"}))
        For k As Integer = 0 To 3
            Dim buttons As List(Of RadioButton) = ChoicesOf(test, k)
            Assert.Equal(4, buttons.Count)
            Dim right As RadioButton = buttons.Single(Function(b) b.AccessibleName.EndsWith(") " & CStr(CType(test.MCTestArrayList(k \ 2), MCTestRecord).Answers(k Mod 2))))
            If picks(k) <> "N"c Then
                ' The first pick is replaced by the second.
                Dim wrong As RadioButton = buttons.Last(Function(b) b IsNot right)
                Press(If(picks(k) = "R"c, wrong, right))
                Press(If(picks(k) = "R"c, right, wrong))
            End If
        Next
        Answering(Sub() Press(Find(test, "CheckButton")))

        Assert.Equal(score, test.Score)
        Assert.EndsWith("Score: " & score & "% (" & score \ 25 & "/4)", Find(test, "Label1").Text)
        Assert.Equal({"You answered " & score \ 25 & " out of 4 questions correctly, for a score of " & score & "%."}, Said.ToArray())
        Assert.True(test.Visible)
        For k As Integer = 0 To 3
            For Each b As RadioButton In ChoicesOf(test, k)
                Dim isRight As Boolean = b.AccessibleName.EndsWith(") " & CStr(CType(test.MCTestArrayList(k \ 2), MCTestRecord).Answers(k Mod 2)))
                Dim expected As Color = If(isRight, Color.FromArgb(144, 238, 144), If(b.Checked, Color.FromArgb(255, 160, 160), Color.White))
                Assert.Equal(expected.ToArgb(), b.BackColor.ToArgb())
            Next
        Next
    End Sub

    ''' <summary>
    ''' A signed-in student's checked test is recorded (the name and subject as given, quotes and
    ''' all), ends, and shows in the student data window with its breakdown and today's date.
    ''' </summary>
    <Fact>
    Public Sub SignedInStudentsScoreShowsInStudentData()
        Assert.True(ExecuteSQL("INSERT INTO Users (UserName) VALUES ('D''Arcy')"))
        Assert.True(ExecuteSQL("INSERT INTO UserNotes (UserName) VALUES ('D''Arcy')"))
        CurrentUser = "D'Arcy"
        Dim test As frmTest = MultipleChoice("Rational Expressions' Sums",
            Record("Rational Expressions' Sums", {"x<E>2<e>-9", "(x+3)(x-3)", "(x+9)(x-1)"}, {"<R>18<r>", "3<R>2<r>", "2<R>3<r>"}))
        Press(ChoicesOf(test, 0).Single(Function(b) b.AccessibleName.EndsWith(") (x+3)(x-3)")))
        Press(ChoicesOf(test, 1).Single(Function(b) b.AccessibleName.EndsWith(") 2<R>3<r>")))
        Answering(Sub() Press(Find(test, "CheckButton")))
        Assert.Equal({"You answered 1 out of 2 questions correctly, for a score of 50%."}, Said.ToArray())
        Assert.True(test.IsDisposed)

        Using data As New frmDB
            Answering(Sub() data.Show())
            Assert.Equal(1, Said.Count)
            Dim scores As DataGrid = Find(data, "DataGrid1")
            Assert.Equal("50 (1/2)", CStr(scores(0, 0)))
            Assert.Equal(Date.Today, CDate(scores(0, 1)).Date)
            Assert.Contains("Rational Expressions' Sums", CType(Find(data, "FlatComboBox1"), ComboBox).Items.Cast(Of String)())
            Assert.Equal("Beginner", GetDBData("SELECT UserSubjectDifficulty FROM UserRecords WHERE UserName = 'D''Arcy'")(0))
        End Using
    End Sub

End Class
