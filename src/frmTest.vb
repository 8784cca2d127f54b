Imports System.Data.OleDb
''' <summary>
''' A practice test made by frmPracticeTest.MakeTest: TestVersion 1 is the multiple choice test,
''' 2 the view-only test.
''' </summary>
Partial Public Class frmTest
    Inherits System.Windows.Forms.Form

    Public TestVersion As Integer
    Public TestSubject As String = ""
    Public TestDifficulty As String = ""
    ''' <summary>
    ''' One basEffects.MCTestRecord per topic (heading, questions, answers, alternative answers).
    ''' </summary>
    Public MCTestArrayList As New ArrayList

    ''' <summary>
    ''' Print options, set by frmPrint ("Test").
    ''' </summary>
    Public PrintHeader As String = ""
    Public PrintAnswerSheet As Boolean = False
    Public PrintFooter As Boolean = True
    Public PrintHeaderFirstPageOnly As Boolean = True

    ''' <summary>
    ''' Choices, RightChoice and ChoiceButton are parallel and flat over the questions of all
    ''' records in order: question k's choices (the answer among its alternatives), the index of
    ''' the answer in them, and its radio buttons (Tag = the choice index).
    ''' </summary>
    Private Choices As New ArrayList
    Private RightChoice As New ArrayList
    Private ChoiceButton As New ArrayList
    ''' <summary>
    ''' Last checked result: right answers out of the number of questions, and the percentage.
    ''' </summary>
    Public RightCount As Integer = 0
    Public QuestionCount As Integer = 0
    Public Score As Integer = 0
    Private ShowAnswers As Boolean = False
    Private IsChecked As Boolean = False
    Private TestFont As Font
    Private RomNum() As String = {"I", "II", "III", "IV", "V", "VI", "VII", "VIII", "IX", "X"}

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmTest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The signed-in student's test has no border and fills the screen.
        If FormBorderStyle = Windows.Forms.FormBorderStyle.None Then WindowState = FormWindowState.Maximized
        Label1.Text = TestSubject & " - " & TestDifficulty
        MakeChoices()
        UpdatePage()
    End Sub

    ''' <summary>
    ''' Puts each answer among at most gMCOptions + 1 of its alternatives (gMCOptions 0 to 4 gives 2
    ''' to 6 choices), at a random place. Empty and repeated alternatives are left out.
    ''' </summary>
    Private Sub MakeChoices()
        Dim generator As New Random
        Dim record As MCTestRecord
        Dim count As Integer
        Choices.Clear()
        RightChoice.Clear()
        For Each record In MCTestArrayList
            For count = 0 To record.Questions.Count - 1
                Dim choiceList As New ArrayList
                Dim alt As Object
                If Not record.AltAnswers(count) Is Nothing Then
                    For Each alt In record.AltAnswers(count)
                        If choiceList.Count = gMCOptions + 1 Then Exit For
                        If CStr(alt) <> "" And CStr(alt) <> record.Answers(count) And Not choiceList.Contains(CStr(alt)) Then choiceList.Add(CStr(alt))
                    Next
                End If
                Dim place As Integer = generator.Next(0, choiceList.Count + 1)
                choiceList.Insert(place, record.Answers(count))
                Choices.Add(choiceList)
                RightChoice.Add(place)
            Next
        Next
        QuestionCount = Choices.Count
    End Sub

    ''' <summary>
    ''' gTestFont 0 is typed and 1 handwritten; gTestFontSize 0 is normal and 1 large.
    ''' </summary>
    Private Sub SetTestFont()
        Dim size As Integer = 12
        If gTestFontSize = 1 Then size = 14
        If gTestFont = 0 Then
            TestFont = New Font("Microsoft Sans Serif", size)
        Else
            TestFont = New Font("GalmevexFont", size)
        End If
    End Sub

    ''' <summary>
    ''' Draws the whole test on the paper: the page is first laid out without drawing to find its
    ''' height, then drawn, and the radio buttons are placed beside the choices.
    ''' </summary>
    Public Sub UpdatePage()
        Dim count As Integer
        Dim height As Integer
        SetTestFont()
        Dim measure As New Bitmap(1, 1, Imaging.PixelFormat.Format32bppArgb)
        height = CInt(DrawTest(Graphics.FromImage(measure), False)) + 40
        Dim PaperBitmap As New Bitmap(PaperImage.Width, Math.Max(height, 300), Imaging.PixelFormat.Format32bppArgb)
        Dim gr As Graphics = Graphics.FromImage(PaperBitmap)
        gr.Clear(Color.White)
        PaperImage.Controls.Clear()
        ChoiceButton.Clear()
        For count = 0 To Choices.Count - 1
            ChoiceButton.Add(New ArrayList)
        Next
        DrawTest(gr, True)
        PaperImage.Height = PaperBitmap.Height
        PaperImage.Image = PaperBitmap
        CenterPage()
    End Sub

    ''' <summary>
    ''' Writes the headings, numbered questions and, on the multiple choice test, the lettered
    ''' choices; returns the Y below the last line. With placeButtons the radio buttons are made
    ''' (keeping an earlier selection) and coloured once the test is checked or the answers shown.
    ''' </summary>
    Private Function DrawTest(ByVal gr As Graphics, ByVal placeButtons As Boolean) As Single
        Dim headfPrint As New clsFprint
        Dim record As MCTestRecord
        Dim recordCount, count, choiceCount As Integer
        Dim k As Integer = 0
        Dim Y As Single = 24
        headfPrint.Font = New Font("Arial", 14, FontStyle.Bold)
        headfPrint.ForeColor = Color.FromArgb(33, 93, 198)
        headfPrint.IsFormatted = False
        For recordCount = 0 To MCTestArrayList.Count - 1
            record = MCTestArrayList(recordCount)
            headfPrint.X = 30
            headfPrint.Y = Y
            headfPrint.fPrint(RomNum(recordCount) & ". " & record.Heading, gr)
            Y += 40
            For count = 0 To record.Questions.Count - 1
                Y = WriteLine(gr, 44, Y, (k + 1) & ".  " & record.Questions(count))
                If TestVersion = 1 Then
                    For choiceCount = 0 To Choices(k).Count - 1
                        Y = WriteLine(gr, 100, Y, Chr(97 + choiceCount) & ")  " & Choices(k)(choiceCount))
                        If placeButtons Then PlaceButton(k, choiceCount, Y)
                    Next
                ElseIf ShowAnswers Then
                    Y = WriteLine(gr, 100, Y, "Answer:  " & record.Answers(count))
                End If
                Y += 14
                k += 1
            Next
            Y += 10
        Next
        Return Y
    End Function

    ''' <summary>
    ''' Writes one line (a question, choice or answer) at X, Y with clsFprint and returns the Y for
    ''' the next line; a &lt;VBCRLF&gt; in the text starts a new line.
    ''' </summary>
    Private Function WriteLine(ByVal gr As Graphics, ByVal X As Single, ByVal Y As Single, ByVal getStr As String) As Single
        Dim line As String
        For Each line In Split(getStr, "<VBCRLF>")
            Dim newfPrint As New clsFprint
            newfPrint.Font = TestFont
            newfPrint.ForeColor = Color.Black
            newfPrint.CheckLinks = False
            newfPrint.ObjectDimensions.X = PaperImage.Width - 20
            newfPrint.X = X
            newfPrint.Y = Y
            newfPrint.fPrint(" <N>" & line.Trim & "<n>", gr, False)
            Y = Math.Max(newfPrint.saveBottomY, Y) + TestFont.Size * 2.2
        Next
        Return Y
    End Function

    ''' <summary>
    ''' Puts the radio button of a choice to the left of its line, which ends at nextY.
    ''' </summary>
    Private Sub PlaceButton(ByVal k As Integer, ByVal choiceCount As Integer, ByVal nextY As Single)
        Dim newButton As New RadioButton
        newButton.Tag = choiceCount
        newButton.AccessibleName = Chr(97 + choiceCount) & ") " & Choices(k)(choiceCount)
        newButton.Size = New Size(16, 16)
        newButton.Location = New Point(78, CInt(nextY - TestFont.Size * 1.5 - 8))
        newButton.BackColor = Color.White
        newButton.Cursor = Cursors.Hand
        newButton.AutoCheck = False
        AddHandler newButton.Click, AddressOf Choice_Click
        ' A redraw keeps the student's earlier selection, the Checked state of the old buttons.
        If Not OldChecked Is Nothing Then newButton.Checked = (OldChecked(k) = choiceCount)
        If IsChecked Or ShowAnswers Then
            If choiceCount = RightChoice(k) Then
                newButton.BackColor = Color.FromArgb(144, 238, 144)
            ElseIf IsChecked And newButton.Checked Then
                newButton.BackColor = Color.FromArgb(255, 160, 160)
            End If
        End If
        ChoiceButton(k).Add(newButton)
        PaperImage.Controls.Add(newButton)
    End Sub

    Private OldChecked() As Integer

    ''' <summary>
    ''' Only one choice per question: the buttons of all questions share the paper, so each click
    ''' clears the other buttons of its own question.
    ''' </summary>
    Private Sub Choice_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim k As Integer
        Dim getButton As RadioButton
        For k = 0 To ChoiceButton.Count - 1
            If ChoiceButton(k).Contains(sender) Then
                For Each getButton In ChoiceButton(k)
                    getButton.Checked = getButton Is sender
                Next
                OldChecked = SelectedChoices()
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' The chosen choice index of every question, -1 where none is chosen.
    ''' </summary>
    Public Function SelectedChoices() As Integer()
        Dim k As Integer
        Dim getButton As RadioButton
        Dim result(ChoiceButton.Count - 1) As Integer
        For k = 0 To ChoiceButton.Count - 1
            result(k) = -1
            For Each getButton In ChoiceButton(k)
                If getButton.Checked Then result(k) = getButton.Tag
            Next
        Next
        Return result
    End Function

    ''' <summary>
    ''' Scores the chosen answers, marks the right choices green and wrong picks red, and shows the
    ''' score. A signed-in student's score is recorded, and that test then ends.
    ''' </summary>
    Public Sub CheckAnswers()
        Dim k As Integer
        Dim chosen() As Integer = SelectedChoices()
        RightCount = 0
        For k = 0 To chosen.Length - 1
            If chosen(k) = RightChoice(k) Then RightCount += 1
        Next
        QuestionCount = chosen.Length
        ' 17 of 20 gives 85; the percentage is rounded to a whole number.
        If QuestionCount > 0 Then Score = CInt(Math.Round(RightCount * 100 / QuestionCount))
        IsChecked = True
        OldChecked = chosen
        UpdatePage()
        Label1.Text = TestSubject & " - " & TestDifficulty & "   Score: " & Score & "% (" & RightCount & "/" & QuestionCount & ")"
        If CurrentUser <> vbNullString And TestVersion = 1 Then
            RecordScore()
            FMsgBox("You answered " & RightCount & " out of " & QuestionCount & " questions correctly, for a score of " & Score & "%.", MsgBoxStyle.OkOnly, CurrentUser & "'s Score", 1, False)
            Close()
        Else
            FMsgBox("You answered " & RightCount & " out of " & QuestionCount & " questions correctly, for a score of " & Score & "%.", MsgBoxStyle.OkOnly, "Score", 1, False)
        End If
    End Sub

    ''' <summary>
    ''' Adds the signed-in student's score to UserRecords, read by frmDB: the subject and difficulty
    ''' of the test, the score in percent, the breakdown ("17/20") and the date.
    ''' </summary>
    Private Sub RecordScore()
        Try
            Dim dbconn As New OleDbConnection(ConnectionString)
            dbconn.Open()
            Dim dbcomm As New OleDbCommand("INSERT INTO UserRecords (UserName, UserSubject, UserSubjectDifficulty, UserScore, UserScoreBreakdown, UserDate) VALUES (@UserName, @UserSubject, @UserSubjectDifficulty, @UserScore, @UserScoreBreakdown, @UserDate)", dbconn)
            dbcomm.Parameters.AddWithValue("@UserName", CurrentUser)
            dbcomm.Parameters.AddWithValue("@UserSubject", TestSubject)
            dbcomm.Parameters.AddWithValue("@UserSubjectDifficulty", TestDifficulty)
            dbcomm.Parameters.AddWithValue("@UserScore", Score)
            dbcomm.Parameters.AddWithValue("@UserScoreBreakdown", RightCount & "/" & QuestionCount)
            dbcomm.Parameters.AddWithValue("@UserDate", Now.ToString("yyyy-MM-dd HH:mm:ss"))
            dbcomm.ExecuteNonQuery()
            dbconn.Close()
        Catch ex As Exception
            FMsgBox("An error occurred while saving the score.", MsgBoxStyle.OkOnly, "Error", 2, False)
        End Try
    End Sub

    Public Sub CenterPage()
        PaperImage.Left = Math.Max(12, (WoodPanel.ClientSize.Width - PaperImage.Width) / 2)
    End Sub

    Private Sub frmTest_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        CenterPage()
    End Sub

    Private Sub CheckButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckButton.Click
        CheckAnswers()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        CheckAnswers()
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        ShowAnswers = Not ShowAnswers
        MenuItem1.Checked = ShowAnswers
        UpdatePage()
    End Sub

    Private Sub PrintButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintButton.Click
        PrintIt()
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        PrintIt()
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        PrintPreview()
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        PageSetup()
    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        CType(CType(Owner, frmPracticeTest).MdiParent, frmMainSolved).ShowOptions(3)
        UpdatePage()
    End Sub

    Sub PrintIt()
        Dim newPrint As New frmPrint
        ' The header holds three lines: the product name, the test title and today's date.
        PrintHeader = "Galmevex - " + ProductInfo.exeName
        PrintHeader += Chr(13) + Chr(10) + Label2.Text
        PrintHeader += Chr(13) + Chr(10) + Date.Today
        newPrint.Owner = Me
        newPrint.PrintWhat = "Test"
        newPrint.TextBox1.Text = PrintHeader
        newPrint.CheckBox3.Checked = PrintAnswerSheet
        newPrint.ShowDialog()
    End Sub

    Public Sub DoPrint()
        GlobalPrintIt(PrintDocument1)
    End Sub

    Public Sub PrintPreview()
        GlobalPrintPreview(PrintDocument1)
    End Sub

    Public Sub PageSetup()
        GlobalPageSetup(PrintDocument1)
    End Sub

    ''' <summary>
    ''' The printed test: headings, numbered questions and, on the multiple choice test, the lettered
    ''' choices; with PrintAnswerSheet an answer sheet follows on a new page.
    ''' </summary>
    Public Function PrintText() As String
        Dim record As MCTestRecord
        Dim recordCount, count, choiceCount As Integer
        Dim k As Integer = 0
        Dim printThis As String = ""
        Dim answerSheet As String = "Answer Sheet" & Chr(13) & Chr(10)
        For recordCount = 0 To MCTestArrayList.Count - 1
            record = MCTestArrayList(recordCount)
            printThis += RomNum(recordCount) & ". " & record.Heading & Chr(13) & Chr(10) & Chr(13) & Chr(10)
            answerSheet += Chr(13) & Chr(10) & RomNum(recordCount) & ". " & record.Heading & Chr(13) & Chr(10)
            For count = 0 To record.Questions.Count - 1
                printThis += (k + 1) & ". " & record.Questions(count) & Chr(13) & Chr(10)
                answerSheet += (k + 1) & ". "
                If TestVersion = 1 Then
                    For choiceCount = 0 To Choices(k).Count - 1
                        printThis += "      " & Chr(97 + choiceCount) & ") " & Choices(k)(choiceCount) & Chr(13) & Chr(10)
                    Next
                    answerSheet += Chr(97 + RightChoice(k)) & ") "
                End If
                answerSheet += record.Answers(count) & Chr(13) & Chr(10)
                printThis += Chr(13) & Chr(10)
                k += 1
            Next
        Next
        If PrintAnswerSheet Then printThis += "<PAGE>" & answerSheet
        Return printThis
    End Function

    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        GlobalBeginPrint()
    End Sub

    Private Sub PrintDocument1_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.EndPrint
        GlobalEndPrint()
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        GlobalPrintPage(sender, e, TestFont, Color.Black, PrintText(), Nothing, PrintHeader, PrintHeaderFirstPageOnly, PrintFooter, False)
    End Sub

End Class
