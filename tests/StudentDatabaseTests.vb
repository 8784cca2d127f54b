Imports System.IO
Imports System.Reflection
Imports algebra2Solved06

' Forms of tests on other threads interfere: Mono's ShowDialog disables every open form, and
' Application.OpenForms holds them all. So the test classes run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Student accounts and records go through basEffects.GetDBData/ExecuteSQL and frmDB's data
''' adapter to the database file that basEffects.ConnectionString names. Each test points it at
''' a new file in a folder of its own; the file is created with the program's schema when first
''' opened. The forms are driven as a person would: shown, typed into, clicked; their message
''' boxes are answered with the first button (OK or Yes) and their text is kept in Said.
''' </summary>
Public Class StudentDatabaseTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets a fresh class instance, so each test gets its own folder and database file.
    ''' The GUID in the "N" format keeps the name free of dashes and unique across runs.
    ''' </summary>
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "db15-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly SavedConnection As String = ConnectionString
    Private ReadOnly Said As New List(Of String)

    Public Sub New()
        Directory.CreateDirectory(Folder)
        ConnectionString = "PROVIDER=Microsoft.Jet.OLEDB.4.0;DATA SOURCE=" & Folder & "\db.mdb;"
        ' Clearing the signed-in student keeps a sign-in from an earlier test from reaching this
        ' one.
        CurrentUser = ""
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The shared state is restored before the folder and its database file are deleted.
        ConnectionString = SavedConnection
        CurrentUser = ""
        Directory.Delete(Folder, True)
    End Sub

    ''' <summary>Runs the action while every message box that it opens is answered.</summary>
    Private Sub Answering(ByVal action As Action)
        ' The timer ticks from the message loop, including the loop a modal ShowDialog runs. That
        ' is how a box gets answered while the action is still blocked inside it.
        Dim timer As New Timer With {.Interval = 20}
        AddHandler timer.Tick, Sub()
                                   ' A snapshot is taken because answering a box closes it, which
                                   ' changes OpenForms while the loop walks it.
                                   For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                       Dim box As frmDialog = TryCast(f, frmDialog)
                                       ' A box that already has a result may still be open on the
                                       ' next tick. Skipping it keeps its text from being recorded
                                       ' twice.
                                       If box Is Nothing OrElse box.DialogResult <> DialogResult.None Then Continue For
                                       Said.Add(Find(box, "DisplayString").Text)
                                       ' The box reports the first button as pressed, and setting
                                       ' DialogResult ends its ShowDialog.
                                       box.Button1Clicked = True
                                       box.DialogResult = DialogResult.OK
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            ' Disposing in Finally stops the ticks even when the action throws, so no answering
            ' timer outlives the action.
            timer.Dispose()
        End Try
    End Sub

    Private Shared Function Find(ByVal form As Form, ByVal name As String) As Control
        ' The search descends into nested containers and takes the first match. If no control has
        ' that name, indexing the empty array throws, and the test fails.
        Return form.Controls.Find(name, True)(0)
    End Function

    Private Shared Sub Press(ByVal form As Form, ByVal name As String)
        ' OnClick is protected, so reflection raises the control's Click handlers directly, as a
        ' real click would.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Find(form, name), New Object() {EventArgs.Empty})
    End Sub

    Private Function OpenLogin(Optional ByVal creating As Boolean = False, Optional ByVal deleting As Boolean = False) As frmLogin
        Dim login As New frmLogin
        login.IsCreating = creating
        login.IsDeleting = deleting
        ' Show runs under Answering because showing the login form may open message boxes.
        Answering(Sub() login.Show())
        Return login
    End Function

    Private Sub Create(ByVal name As String)
        Using login As frmLogin = OpenLogin(creating:=True)
            Find(login, "TextBox2").Text = name
            ' The create button's message, success or refusal, ends up in Said.
            Answering(Sub() Press(login, "CreateButton"))
        End Using
    End Sub

    Private Shared Function Rows(ByVal sql As String) As String()
        ' The rows come back as strings, so tests use this only for single-column queries.
        Return GetDBData(sql).Cast(Of String)().ToArray()
    End Function

    Private Shared Sub Record(ByVal name As String, ByVal subject As String, ByVal difficulty As String, ByVal score As Integer, ByVal breakdown As String)
        ' The breakdown is spliced in without added quotes. Callers pass "'8/10'" for text or
        ' "NULL" for a missing breakdown. The date is fixed, and a False from ExecuteSQL fails the
        ' test.
        Assert.True(ExecuteSQL("INSERT INTO UserRecords (UserName, UserSubject, UserSubjectDifficulty, UserScore, UserScoreBreakdown, UserDate) VALUES ('" &
                               name & "', '" & subject & "', '" & difficulty & "', " & score & ", " & breakdown & ", '2006-03-01 10:00:00')"))
    End Sub

    <Fact>
    Public Sub WithNoStudentsSignInOffersCreate()
        Using login As frmLogin = OpenLogin()
            Assert.True(Find(login, "CreateButton").Visible)
            Assert.False(Find(login, "FlatComboBox1").Visible)
        End Using
        ' Opening the login form alone is enough to create the database file, and no box is shown.
        Assert.True(File.Exists(Path.Combine(Folder, "db.mdb")))
        Assert.Empty(Said)
    End Sub

    <Fact>
    Public Sub CreatedStudentsAreListedForSignIn()
        Create("Bob")
        ' A notes row that a failed delete left behind does not stop the name.
        Assert.True(ExecuteSQL("INSERT INTO UserNotes (UserName) VALUES ('Ann')"))
        Create("Ann")
        Assert.Equal({"Bob has been created successfully!", "Ann has been created successfully!"}, Said.ToArray())
        ' Creating Ann after her leftover notes row still leaves exactly one notes row for her.
        Assert.Equal({"Ann"}, Rows("SELECT UserName FROM UserNotes WHERE UserName = 'Ann'"))
        Using login As frmLogin = OpenLogin()
            ' The names come out sorted: Ann is listed before Bob even though Bob was created
            ' first.
            Assert.Equal({"Ann", "Bob"}, CType(Find(login, "FlatComboBox1"), ComboBox).Items.Cast(Of String)().ToArray())
        End Using
    End Sub

    <Theory>
    <InlineData("Ann")>
    <InlineData(" ANN ")>
    Public Sub AnExistingNameIsRefused(ByVal again As String)
        Create("Ann")
        ' With " ANN ", the refusal shows that the name is compared trimmed and regardless of
        ' case. Either way, Users and UserNotes still hold one Ann.
        Create(again)
        Assert.Equal("This student already exists, please enter another name.", Said.Last())
        Assert.Equal({"Ann"}, Rows("SELECT UserName FROM Users"))
        Assert.Equal({"Ann"}, Rows("SELECT UserName FROM UserNotes"))
    End Sub

    <Fact>
    Public Sub SignInTakesTheChosenStudent()
        Create("Ann")
        Create("Bob")
        Using login As frmLogin = OpenLogin()
            ' The list is sorted Ann, Bob, so index 1 picks Bob.
            CType(Find(login, "FlatComboBox1"), ComboBox).SelectedIndex = 1
            Answering(Sub() Press(login, "HoverGradientButton1"))
        End Using
        Assert.Equal("Bob", CurrentUser)
        Assert.Equal("Bob has signed in successfully.", Said.Last())
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheStudentWithRecordsAndNotes()
        Create("Ann")
        Create("Bob")
        Record("Bob", "Polynomials", "Beginner", 80, "'8/10'")
        CurrentUser = "Bob"
        Using login As frmLogin = OpenLogin(deleting:=True)
            CType(Find(login, "FlatComboBox1"), ComboBox).SelectedItem = "Bob"
            Answering(Sub() Press(login, "HoverGradientButton1"))
        End Using
        Assert.Equal("Bob has been deleted.", Said.Last())
        Assert.Equal("", CurrentUser)
        Assert.Equal({"Ann"}, Rows("SELECT UserName FROM Users"))
        Assert.Empty(Rows("SELECT UserName FROM UserRecords"))
        Assert.Equal({"Ann"}, Rows("SELECT UserName FROM UserNotes"))
    End Sub

    ''' <summary>
    ''' The signed-in student's scores (a missing breakdown joins as empty text, as Jet's &amp;
    ''' does), their average and rank in the class, their subjects best first, one bar per score,
    ''' and the teacher's comment saved with Update.
    ''' </summary>
    <Fact>
    Public Sub StudentDataShowsScoresRankStrengthsAndGraphAndSavesComments()
        ' Worked numbers: Ann scores 90 and 60, so her average is 75. Bob's only score is 80, so
        ' Bob ranks first and Ann 2 of 2. Her strengths sort by score, so Polynomials (90) comes
        ' before Quadratics (60).
        Create("Ann")
        Create("Bob")
        Record("Ann", "Polynomials", "Beginner", 90, "'18/20'")
        Record("Ann", "Quadratics", "Advanced", 60, "NULL")
        Record("Bob", "Polynomials", "Beginner", 80, "'8/10'")
        CurrentUser = "Ann"
        Using data As New frmDB
            Answering(Sub() data.Show())
            Dim scores As DataGrid = Find(data, "DataGrid1")
            Assert.Equal("90 (18/20)", CStr(scores(0, 0)))
            Assert.Equal("60 ()", CStr(scores(1, 0)))
            Assert.Equal("Average: 75", Find(data, "AverageLabel").Text)
            Assert.Equal("Class Rank: 2/2", Find(data, "Label9").Text)
            Dim strengths As DataGrid = Find(data, "DataGrid3")
            Assert.Equal({"Polynomials", "Quadratics"}, {CStr(strengths(0, 0)), CStr(strengths(1, 0))})
            Dim bars As Control() = Find(data, "BarGraph").Controls.Cast(Of Control)().ToArray()
            Assert.Equal(2, bars.Length)
            ' Bar heights follow the scores: 60/90 times 3 is 2, so bars(1) is the 60 bar and
            ' bars(0) the 90 bar. The range allows for pixel rounding.
            Assert.InRange(bars(1).Height * 3 / bars(0).Height, 1.9, 2.1)
            Find(data, "TextBox2").Text = "Practise factoring."
            Answering(Sub() Press(data, "UpdateButton"))
        End Using
        Assert.Equal("Student comments have been updated successfully!", Said.Last())
        Assert.Equal({"Practise factoring."}, Rows("SELECT UserNote FROM UserNotes WHERE UserName = 'Ann'"))
    End Sub

    <Fact>
    Public Sub AfterAnAdminAStudentWhoIsNotSeesOnlyTheirOwnData()
        Create("Ann")
        Create("Bob")
        Assert.True(ExecuteSQL("UPDATE Users SET UserAdmin = 0 WHERE UserName = 'Bob'"))
        CurrentUser = "Ann"
        Using data As New frmDB
            Answering(Sub() data.Show())
            ' AdminButton is pressed as Ann without Answering, so no box is expected here.
            Press(data, "AdminButton")
            CurrentUser = "Bob"
            Answering(Sub() data.RefreshAll())
            Assert.False(Find(data, "FlatComboBox4").Visible)
            ' After the refresh as Bob, the admin-only chooser and panel are hidden again.
            Assert.False(Find(data, "PanelMain2").Visible)
        End Using
    End Sub

    <Fact>
    Public Sub RedrawingTheGraphDisposesTheOldBars()
        Create("Ann")
        Record("Ann", "Polynomials", "Beginner", 90, "'18/20'")
        CurrentUser = "Ann"
        Using data As New frmDB
            Answering(Sub() data.Show())
            Dim bars As Control() = Find(data, "BarGraph").Controls.Cast(Of Control)().ToArray()
            Answering(Sub() data.RefreshAll())
            Assert.True(bars.Single().IsDisposed)
        End Using
    End Sub

    ''' <summary>The printed score list holds every score, not only the rows the grid shows.</summary>
    <Fact>
    Public Sub PrintListsEveryScore()
        Create("Ann")
        For i As Integer = 1 To 30
            ' Scores run 1 to 30 with breakdowns such as "'30/30'", so the last record prints as
            ' "30 (30/30)".
            Record("Ann", "Polynomials", "Beginner", i, "'" & i & "/30'")
        Next
        CurrentUser = "Ann"
        ' The page-sized bitmap supplies the Graphics the print handler draws on, so no printer is
        ' involved.
        Using data As New frmDB, page As New Drawing.Bitmap(827, 1169), g As Drawing.Graphics = Drawing.Graphics.FromImage(page)
            Answering(Sub() data.Show())
            ' A preview controller keeps the document from sending anything to a printer.
            Dim doc As New Drawing.Printing.PrintDocument With {.PrintController = New Drawing.Printing.PreviewPrintController}
            GlobalBeginPrint()
            ' The page handler is private, so it is invoked by reflection. It gets 100-pixel
            ' margins inside the 827 by 1169 page.
            GetType(frmDB).GetMethod("PrintDocument1_PrintPage", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(data, {doc, New Drawing.Printing.PrintPageEventArgs(g, New Drawing.Rectangle(100, 100, 627, 969), New Drawing.Rectangle(0, 0, 827, 1169), New Drawing.Printing.PageSettings)})
            GlobalEndPrint()
        End Using
        ' The printed lines are read from basEffects' private shared list. Each score line carries
        ' a "<T>" marker after its text.
        Dim lines As ArrayList = GetType(frmDB).Assembly.GetType("algebra2Solved06.basEffects").GetField("printerArrayList", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Assert.Contains(lines.Cast(Of String)(), Function(l) l.StartsWith("30 (30/30)<T>"))
    End Sub

    <Fact>
    Public Sub DifficultyFilterAppliesToTheStudentAndClassAverages()
        Create("Ann")
        Create("Bob")
        Record("Ann", "Polynomials", "Beginner", 90, "'18/20'")
        Record("Ann", "Quadratics", "Advanced", 60, "'6/10'")
        Record("Bob", "Polynomials", "Beginner", 80, "'8/10'")
        CurrentUser = "Ann"
        Using data As New frmDB
            Answering(Sub() data.Show())
            ' With Beginner chosen, only Ann's 90 counts, giving 1 score and an average of 90. The
            ' class average takes Ann's 90 and Bob's 80, which is 85.
            CType(Find(data, "DifficultyLevel"), ComboBox).SelectedItem = "Beginner"
            Answering(Sub() data.RefreshAll())
            Assert.Equal("Total: 1 score(s)", Find(data, "Label17").Text)
            Assert.Equal("Average: 90", Find(data, "AverageLabel").Text)
            Assert.Equal(" -   Class Average: 85", Find(data, "ClassAverageLabel").Text)
        End Using
        ' The filtered load must not report a database error in any box.
        Assert.DoesNotContain("An error occurred while loading the database.", Said)
    End Sub

End Class
